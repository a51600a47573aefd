' Creates text labels around a placed symbol by building TextObj instances from the symbol's
' attribute values. Size, the horizontal scale factor, the line style and the text style are read
' from the active main form and document through late-bound CallByName calls. Each label follows
' the same steps: construct it at the origin, scale it, measure its bounding box, then set its
' origin, type, id and colour and regenerate it. The first branch stacks up to five labels on the
' symbol's side, offset by multiples of the font size. The second branch places labels by the
' symbol's TypeAlt.
Imports ama

Partial Public Class BlockInsert
    Inherits Entity

    ''' <summary>
    ''' Some empty or placeholder attribute values are replaced, and the replacement is written back
    ''' to insertsembol's attributes. Other reads use this instance's own Attributes rather than
    ''' insertsembol's.
    ''' </summary>
    Public Sub direk_etiket_ekle(ByVal insertsembol As BlockInsert)
        Dim sembolkoduetiket As String = amq.BH
        ' The TextObj objects below take this value as their X scale, which stretches each label
        ' horizontally without changing its height.
        Dim dpiRatio As Double = CallByName(CallByName(ActiveMainform1, amq.CD, CallType.Get), amq.afU, CallType.Get)
        ' When the symbol has no attribute under this key, the label code keeps the default set on
        ' the line above. Every later branch keys off this code.
        If insertsembol.Attributes.ContainsKey(amq.afu) = True Then
            sembolkoduetiket = insertsembol.Attributes(amq.afu).DefaultValue
        End If
        ' This whole branch needs the symbol to have this attribute, and it assumes the keys read
        ' below (number, name and so on) exist too.
        If insertsembol.Attributes.ContainsKey(amq.afV) = True Then
            Dim direkno As Integer = insertsembol.Attributes(amq.yO).DefaultValue
            Dim OriginOfText As Vector = insertsembol.Origin
            Dim directionOfText As New Vector(1, 0, 0)
            Dim SembolBoyut As Double = CallByName(CallByName(ActiveMainform1, amq.CD, CallType.Get), amq.afv, CallType.Get)
            Dim Cbasli As TextStylesInfo = CallByName(CallByName(ActiveDoc1, amq.Cj, CallType.Get), amq.Bi, CallType.Get, CallByName(ActiveDoc1, amq.bc, CallType.Get))
            Dim cizgi As Object = CallByName(CallByName(ActiveDoc1, amq.Cy, CallType.Get), amq.cH, CallType.Get, amq.cb)
            Dim direkedi As String = insertsembol.Attributes(amq.afV).DefaultValue
            If direkedi = amq.afW Then
                direkedi = amq.afw
            End If
            Dim Temptext As TextObj = Nothing
            Dim Boyutfont As Double = SembolBoyut
            ' The type label is skipped for this code. Only the number label and later labels are
            ' drawn.
            If sembolkoduetiket <> amq.afx Then
                ' Each label is built at the zero vector because its final origin depends on its
                ' own width, which is known only after BBoxupdate.
                Temptext = New TextObj(New Vector(0, 0, 0), 769, GetGlID(), insertsembol._Layer, New AciColor(CShort(256)), cizgi, LineWeight.ByLayer, Cbasli, CSng(SembolBoyut), direkedi, New Vector(0, 0, 0), False)
                Temptext.Scale = New Vector(dpiRatio, 1, 1)
                Temptext.BBoxupdate()
                'Direk Kabın adıokunsun
                If sembolkoduetiket = amq.afX Then
                    Temptext.EtiketTipi = EtiketType.KabinTipi

                    ' The two-character prefix that picks the format comes from this instance's
                    ' Attributes, not from insertsembol.
                    Dim sembolbuyukharf As String = Attributes(amq.wy).DefaultValue
                    ' The value is split on single spaces, so repeated spaces produce empty
                    ' entries that still count toward v.Count.
                    Dim v() = direkedi.Split(" "c)
                    Dim direkedi1harf As String = Left(sembolbuyukharf, 2)

                    ' When the prefix matches no case, direkedi keeps the name read from the
                    ' symbol.
                    Select Case direkedi1harf
                        Case amq.LG
                            ' Each case reads a word only when the value has enough words for
                            ' its highest index; otherwise the fallback text is used.
                            If v.Count > 5 Then
                                direkedi = amq.afY + v(5)
                            Else
                                direkedi = amq.afy

                            End If

                        ' Example: an eight-word value gives the prefix, word 2, the separator,
                        ' word 8 and the suffix. A seven-word value gives the fallback text.
                        Case amq.Lf
                            If v.Count > 7 Then
                                direkedi = amq.afZ + v(1) + amq.EX + v(7) + amq.afz
                            Else
                                direkedi = amq.aGA

                            End If


                        Case amq.LF
                            If v.Count > 5 Then
                                direkedi = amq.aGa + v(1) + amq.EX + v(5)
                            Else
                                direkedi = amq.aGB

                            End If

                        Case amq.Le
                            If v.Count > 3 Then
                                direkedi = amq.aGb + v(3)
                            Else
                                direkedi = amq.aGC

                            End If

                        Case amq.LE
                            If v.Count > 3 Then
                                direkedi = amq.aGc + v(3)
                            Else
                                direkedi = amq.aGD
                            End If
                        Case amq.Ld
                            If v.Count > 2 Then
                                direkedi = amq.afZ + v(1) + amq.EX + v(2)
                            Else
                                direkedi = amq.aGA
                            End If

                        Case amq.LD
                            If v.Count > 2 Then
                                direkedi = amq.aGd + v(1) + amq.EX + v(2)
                            Else
                                direkedi = amq.aGE
                            End If

                        Case amq.Lc

                            If v.Count > 1 Then
                                direkedi = v(1)
                            Else
                                direkedi = amq.afW
                            End If
                    End Select
                    ' The points are reset before the text changes, then regen runs before
                    ' BBoxupdate so the measured width fits the rewritten text.
                    Temptext.Points = New Vector(3) {}
                    Temptext.textStr = direkedi
                    Temptext.regen()
                    Temptext.BBoxupdate()
                End If


                ' Split always returns at least one element, so index 0 is valid even for an empty
                ' name. A prefix with no case leaves the name unchanged.
                If sembolkoduetiket = amq.aGe Then
                    Dim sembolbuyukharf As String = Attributes(amq.wy).DefaultValue

                    Dim tmpdirekedi As String = direkedi

                    Select Case sembolbuyukharf
                        Case amq.aGF
                            direkedi = tmpdirekedi.Split(" "c)(0) + amq.aGi
                        Case amq.aGf
                            direkedi = tmpdirekedi.Split(" "c)(0) + amq.aGi
                        Case amq.aGG
                            direkedi = tmpdirekedi.Split(" "c)(0) + amq.aGJ
                        Case amq.aGg
                            direkedi = tmpdirekedi.Split(" "c)(0) + amq.aGJ
                        Case amq.aGH
                            direkedi = tmpdirekedi.Split(" "c)(0) + amq.aGj
                        Case amq.aGh
                            direkedi = tmpdirekedi.Split(" "c)(0) + amq.aGK
                        Case amq.aGI
                            direkedi = tmpdirekedi.Split(" "c)(0) + amq.aGk

                    End Select

                    Temptext.Points = New Vector(3) {}
                    Temptext.textStr = direkedi
                    Temptext.regen()
                    Temptext.BBoxupdate()


                End If

                ' The label is shifted left by half its width so it is centred on the symbol
                ' origin, then moved 2 font sizes along the negated crossProduct vector. Example:
                ' width 40 and size 10 give origin minus (20,0,0) plus 20 times that vector.
                Temptext.Origin = OriginOfText - (directionOfText * Temptext.BOundingBox.Width * 0.5) + 2 * Boyutfont * directionOfText.crossProduct(directionOfText, New Vector(0, 0, 1)) * -1
                ' The text is set again because direkedi may have been rewritten by either format
                ' branch above.
                Temptext.textStr = direkedi
                Temptext.TypeAlt = 769
                Temptext.Uniqid = direkno
                Temptext.EtiketTipi = EtiketType.DirekTipi
                Temptext._Color = insertsembol._Color
                Temptext.BBoxupdate()
                Temptext.regen()
                Temptext = Nothing
            End If
            'Direk no
            direkedi = insertsembol.Attributes(amq.aGL).DefaultValue

            ' check if pano adı numaradan küçük ise ve eğer boş ise otomatik olarak boşluk atayalım. bu okuma sorunu yaşatıyor.
            ' pano adı direk noda iç içe geçiyor.
            If direkedi = amq.BH Then
                direkedi = amq.aGl
                Dim tmpAttr = insertsembol.Attributes(amq.aGL)
                tmpAttr.DefaultValue = direkedi
                insertsembol.Attributes(amq.aGL) = tmpAttr
            End If

            Temptext = New TextObj(New Vector(0, 0, 0), 769, GetGlID(), insertsembol._Layer, New AciColor(256), cizgi, LineWeight.ByLayer, Cbasli, SembolBoyut, direkedi, New Vector(0, 0, 0), False)
            Temptext.Scale = New Vector(dpiRatio, 1, 1)
            Temptext.BBoxupdate()
            ' Halving the size here also shrinks the offsets of every later label in this branch,
            ' because they all use Boyutfont.
            If sembolkoduetiket = amq.afx Then
                Boyutfont = Boyutfont / 2
            End If
            ' Only 0.4 of the width is subtracted, so the number label sits slightly right of
            ' centre. Example: width 50 moves it 20 left instead of 25. The offset of 4 font sizes
            ' sets it apart from the type label.
            Temptext.Origin = OriginOfText - (directionOfText * Temptext.BOundingBox.Width * 0.4) + 4 * Boyutfont * directionOfText.crossProduct(directionOfText, New Vector(0, 0, 1)) * -1
            Temptext.textStr = direkedi
            Temptext.TypeAlt = 769
            Temptext.Uniqid = direkno
            Temptext.EtiketTipi = EtiketType.DirekNo
            Temptext._Color = insertsembol._Color
            Temptext.BBoxupdate()
            Temptext.regen()
            Temptext = Nothing

            ' A power label is drawn for five codes only. For afx the value comes from a different
            ' attribute key.
            If (sembolkoduetiket = amq.aGM) Or (sembolkoduetiket = amq.aGm) Or (sembolkoduetiket = amq.aGN) Or (sembolkoduetiket = amq.afX) Or (sembolkoduetiket = amq.afx) Then
                If sembolkoduetiket <> amq.afx Then
                    direkedi = insertsembol.Attributes(amq.aGn).DefaultValue
                    ' An empty value or the BW value is replaced by a default and written back
                    ' into the symbol's attribute.
                    If direkedi = amq.BH Or direkedi = amq.BW Then
                        direkedi = amq.fe
                        Dim tmpAttr = insertsembol.Attributes(amq.aGn)
                        tmpAttr.DefaultValue = direkedi
                        insertsembol.Attributes(amq.aGn) = tmpAttr

                    End If
                Else
                    direkedi = insertsembol.Attributes(amq.wX).DefaultValue
                    If direkedi = amq.BH Or direkedi = amq.BW Then
                        direkedi = amq.fe
                        Dim tmpAttr = insertsembol.Attributes(amq.wX)
                        tmpAttr.DefaultValue = direkedi
                        insertsembol.Attributes(amq.wX) = tmpAttr

                    End If

                End If


                Temptext = New TextObj(New Vector(0, 0, 0), 769, GetGlID(), insertsembol._Layer, New AciColor(256), cizgi, LineWeight.ByLayer, Cbasli, SembolBoyut, direkedi, New Vector(0, 0, 0), False)
                Temptext.Scale = New Vector(dpiRatio, 1, 1)
                ' The width is measured with the suffix attached, and the suffix is then dropped,
                ' so centring is based on the longer string. Example: widths 30 with suffix and 24
                ' without shift the shorter text 15 left, not 12.
                Temptext.textStr = direkedi + amq.aGO
                Temptext.BBoxupdate()
                ' A factor of -4.5 puts this label on the opposite side of the origin from the
                ' type and number labels.
                Temptext.Origin = OriginOfText - (directionOfText * Temptext.BOundingBox.Width * 0.5) + -4.5 * Boyutfont * directionOfText.crossProduct(directionOfText, New Vector(0, 0, 1)) * -1
                Temptext.textStr = direkedi

                Temptext.TypeAlt = 769
                Temptext.Uniqid = direkno
                Temptext.EtiketTipi = EtiketType.TrGucu
                Temptext._Color = insertsembol._Color
                Temptext.BBoxupdate()
                Temptext.regen()
                Temptext = Nothing
            End If

            ' The length label for this code comes from this instance's Attributes. Val returns 0
            ' for non-numeric text, so such values never pass the check against 150.
            If sembolkoduetiket = amq.aGo Then

                Dim direkuzunluğusembol As String = amq.BH
                Dim direkuzunlukvar As Boolean = False
                If Attributes.ContainsKey(amq.aGP) = True Then
                    If Attributes.ContainsKey(amq.aGp) Then
                        If Val(Attributes(amq.aGp).DefaultValue) > 150 Then
                            direkuzunluğusembol = Attributes(amq.aGP).DefaultValue
                            direkedi = amq.aGQ + direkuzunluğusembol + amq.aGq
                            direkuzunlukvar = True
                        End If
                    End If
                End If


                ' The length label is drawn only when the length check above passes.
                If direkuzunlukvar Then
                ' The label reuses the TrGucu tag and the -4.5 offset of the power label above.
                Temptext = New TextObj(New Vector(0, 0, 0), 769, GetGlID(), insertsembol._Layer, New AciColor(256), cizgi, LineWeight.ByLayer, Cbasli, SembolBoyut, direkedi, New Vector(0, 0, 0), False)
                Temptext.Scale = New Vector(dpiRatio, 1, 1)

                Temptext.textStr = direkedi
                Temptext.BBoxupdate()
                Temptext.Origin = OriginOfText - (directionOfText * Temptext.BOundingBox.Width * 0.5) + -4.5 * Boyutfont * directionOfText.crossProduct(directionOfText, New Vector(0, 0, 1)) * -1
                Temptext.textStr = direkedi
                Temptext.TypeAlt = 769
                Temptext.Uniqid = direkno
                Temptext.EtiketTipi = EtiketType.TrGucu
                Temptext._Color = insertsembol._Color
                Temptext.BBoxupdate()
                Temptext.regen()
                Temptext = Nothing


                End If
            End If
            ' This block runs for any label code whenever this instance has the attribute. It also
            ' reads the aGR key, which must exist.
            If Attributes.ContainsKey(amq.aGp) Then
                Dim direkuzunluğusembol As String = Attributes(amq.aGp).DefaultValue
                Dim direkagirligisembol As String = Attributes(amq.aGR).DefaultValue
                ' Empty strings are swapped for the BW value before the implicit String-to-Double
                ' conversions below.
                If direkuzunluğusembol = amq.BH Then
                    direkuzunluğusembol = amq.BW
                End If
                If direkagirligisembol = amq.BH Then
                    direkagirligisembol = amq.BW

                End If
                Dim direkuzunluğu As Double = direkuzunluğusembol
                Dim direkagirligi As Double = direkagirligisembol

                ' The combined text is built from the converted numbers, so numeric text is
                ' reformatted by CStr.
                Dim direkedi1 = CStr(direkuzunluğu) + amq.aGr + CStr(direkagirligi) + amq.aGS
                Temptext = New TextObj(New Vector(0, 0, 0), 769, GetGlID(), insertsembol._Layer, New AciColor(256), cizgi, LineWeight.ByLayer, Cbasli, SembolBoyut, direkedi1, New Vector(0, 0, 0), False)
                Temptext.Scale = New Vector(dpiRatio, 1, 1)

                Temptext.textStr = direkedi1
                Temptext.BBoxupdate()
                ' A factor of -6.5 places this label below the -4.5 labels on the same side.
                Temptext.Origin = OriginOfText - (directionOfText * Temptext.BOundingBox.Width * 0.5) + -6.5 * Boyutfont * directionOfText.crossProduct(directionOfText, New Vector(0, 0, 1)) * -1
                Temptext.TypeAlt = 769
                Temptext.Uniqid = direkno
                Temptext.EtiketTipi = EtiketType.Tr_v1_v2
                Temptext._Color = insertsembol._Color
                Temptext.BBoxupdate()
                Temptext.regen()
                Temptext = Nothing

                ' Below 150, an empty or BW value is written back to the symbol as a default.
                ' Otherwise the suffix is appended to the local string only.
                If direkuzunluğu < 150 Then
                    direkedi = insertsembol.Attributes(amq.aGn).DefaultValue
                    If direkedi = amq.BH Or direkedi = amq.BW Then
                        direkedi = amq.fe
                        Dim tmpAttr = insertsembol.Attributes(amq.aGn)
                        tmpAttr.DefaultValue = direkedi
                        insertsembol.Attributes(amq.aGn) = tmpAttr

                    Else
                        direkedi = direkedi + amq.aGO

                    End If

                End If


            End If

        End If
        ' This branch is separate from the first one. A symbol with the afV attribute and this
        ' code goes through both branches.
        If sembolkoduetiket = amq.aGs Then

            ' Val gives 0 for a missing or non-numeric number instead of throwing.
            Dim direknosembol As Integer = Val(insertsembol.Attributes(amq.yO).DefaultValue)
            Dim cizgi As Object = CallByName(CallByName(ActiveDoc1, amq.Cy, CallType.Get), amq.cH, CallType.Get, amq.cb)
            Dim Cbasli As TextStylesInfo = CallByName(CallByName(ActiveDoc1, amq.Cj, CallType.Get), amq.Bi, CallType.Get, CallByName(ActiveDoc1, amq.bc, CallType.Get))
            Dim Temptext As TextObj

            Dim OriginOfText As Vector = insertsembol.Origin
            ' The text direction is a unit vector from the symbol's Z rotation in degrees.
            ' Example: 90 gives roughly (0,1,0). TypeAlt values other than 500, 504 and 502 create
            ' no label.
            Dim directionOfText As New Vector(Math.Cos(insertsembol.Angle.Z * Math.PI / 180), Math.Sin(insertsembol.Angle.Z * Math.PI / 180), 0)
            Select Case insertsembol.TypeAlt

                Case 500
                    ' A fixed size of 3 is used here instead of the form setting used by the first
                    ' branch.
                    Dim bOYUT As Double = 3
                    Dim direkedi As Object = insertsembol.Attributes(amq.wX).DefaultValue

                    Temptext = New TextObj(New Vector(0, 0, 0), 769, GetGlID(), insertsembol._Layer, New AciColor(256), cizgi, LineWeight.ByLayer, Cbasli, bOYUT, direkedi, New Vector(0, 0, 0), False)
                    Temptext.Scale = New Vector(dpiRatio, 1, 1)

                    ' Measuring the text with the suffix attached makes the bounding box include
                    ' it, and the plain text is restored after positioning.
                    Temptext.textStr = direkedi & amq.aGT
                    Temptext.BBoxupdate()

                    ' The origin moves 25 units along the symbol direction, and 12 units plus half
                    ' the text height along the negated crossProduct vector. Example: height 4
                    ' gives an offset of 14.
                    Temptext.Origin = OriginOfText + (directionOfText * 25) - ((12 + Temptext.BOundingBox.Height / 2!) * directionOfText.crossProduct(directionOfText, New Vector(0, 0, 1))) * -1
                    ' The label takes the symbol's rotation so it stays aligned with the rotated
                    ' offsets.
                    Temptext.Angle.Z = insertsembol.Angle.Z
                    Temptext.textStr = direkedi
                    Temptext.TypeAlt = 769
                    Temptext.Uniqid = direknosembol
                    Temptext.EtiketTipi = EtiketType.PrizGucu
                    Temptext._Color = insertsembol._Color
                    Temptext.BBoxupdate()
                    Temptext.regen()
                    Temptext = Nothing
                    Exit Sub

                Case 504
                    Dim bOYUT As Double = 15
                    Dim armaturcizgi As Layers = insertsembol._Layer
                    ' The CallByName result is used as a condition. When it is true, the label
                    ' goes on a layer fetched by the same key instead of the symbol's layer.
                    If CallByName(CallByName(CallByName(ActiveDoc1, amq.Cx, CallType.Get), amq.CW, CallType.Get), amq.qj, CallType.Get, amq.aGt) Then
                        armaturcizgi = CallByName(CallByName(CallByName(ActiveDoc1, amq.Cx, CallType.Get), amq.CW, CallType.Get), amq.cH, CallType.Get, amq.aGt)
                    End If
                    Dim direkedi As Object = insertsembol.Attributes(amq.wX).DefaultValue

                    Temptext = New TextObj(New Vector(0, 0, 0), 769, GetGlID(), armaturcizgi, New AciColor(256), cizgi, LineWeight.ByLayer, Cbasli, bOYUT, direkedi, New Vector(0, 0, 0), False)
                    Temptext.Scale = New Vector(dpiRatio, 1, 1)

                    Temptext.textStr = direkedi & amq.aGT
                    Temptext.BBoxupdate()
                    ' The label is placed 25 units up in world Y and centred horizontally,
                    ' whatever the symbol's rotation. Here the text keeps its suffix.
                    Temptext.Origin = OriginOfText + New Vector(0, 25, 0) - New Vector((Temptext.BOundingBox.Width) / 2!, 0, 0)
                    Temptext.Angle.Z = 0
                    Temptext.TypeAlt = 769
                    Temptext.Uniqid = direknosembol
                    Temptext.EtiketTipi = EtiketType.ArmGucu
                    Temptext._Color = insertsembol._Color
                    Temptext.BBoxupdate()
                    Temptext.regen()
                    Temptext = Nothing
                    Exit Sub

                Case 502
                    Dim bOYUT As Double = 14
                    ' The symbol's bounding box is refreshed first because both labels below are
                    ' placed from it.
                    insertsembol.BBoxupdate()
                    Dim direkedi As Object = insertsembol.Attributes(amq.aGL).DefaultValue
                    Temptext = New TextObj(New Vector(0, 0, 0), 769, GetGlID(), insertsembol._Layer, New AciColor(256), cizgi, LineWeight.ByLayer, Cbasli, bOYUT, direkedi, New Vector(0, 0, 0), False)
                    Temptext.Scale = New Vector(dpiRatio, 1, 1)
                    Temptext.BBoxupdate()
                    ' The name label is centred above the symbol's box, 2.5 text heights above its
                    ' top edge. Example: box (0,0,100,40) and text 30x10 give origin (35,65).
                    Temptext.Origin = New Vector(insertsembol.BOundingBox.X, insertsembol.BOundingBox.Y, 0) + New Vector(insertsembol.BOundingBox.Width / 2! - Temptext.BOundingBox.Width / 2!, insertsembol.BOundingBox.Height + Temptext.BOundingBox.Height * (5 / 2), 0)
                    Temptext.Angle.Z = 0
                    Temptext.textStr = direkedi
                    Temptext.TypeAlt = 769
                    Temptext.Uniqid = direknosembol
                    Temptext.EtiketTipi = EtiketType.PanoAdi
                    Temptext._Color = insertsembol._Color
                    Temptext.BBoxupdate()
                    Temptext.regen()
                    Temptext = Nothing
                    ' The second label reads a different attribute and reuses bOYUT and the same
                    ' layer.
                    direkedi = insertsembol.Attributes(amq.wX).DefaultValue

                    Temptext = New TextObj(New Vector(0, 0, 0), 769, GetGlID(), insertsembol._Layer, New AciColor(256), cizgi, LineWeight.ByLayer, Cbasli, bOYUT, direkedi, New Vector(0, 0, 0), False)
                    Temptext.Scale = New Vector(dpiRatio, 1, 1)

                    Temptext.textStr = direkedi & amq.aGT
                    Temptext.BBoxupdate()

                    ' A factor of 1 puts the power label one text height above the box, below the
                    ' name label. With the numbers above, it lands at Y 50 and the name label at Y
                    ' 65.
                    Temptext.Origin = New Vector(insertsembol.BOundingBox.X, insertsembol.BOundingBox.Y, 0) + New Vector(insertsembol.BOundingBox.Width / 2! - Temptext.BOundingBox.Width / 2!, insertsembol.BOundingBox.Height + Temptext.BOundingBox.Height * 1, 0)
                    Temptext.Angle.Z = 0
                    Temptext.TypeAlt = 769
                    Temptext.Uniqid = direknosembol
                    Temptext.EtiketTipi = EtiketType.PanoGucu
                    Temptext._Color = insertsembol._Color
                    Temptext.BBoxupdate()
                    Temptext.regen()
                    Temptext = Nothing

            End Select

        End If

    End Sub

End Class
