' Keeps text labels linked to a block insert in step with its attributes, and handles grip
' dragging and rotation of the block. The label refresh searches the visible, unfrozen layers
' named like the block's layer. It picks text labels whose Uniqid matches an id stored on the
' block and rewrites them from an attribute string. Grip 0 moves the block by its origin, grips 1
' and 2 move it by an offset chosen from the block name, and higher grips only draw a temporary
' attribute preview. Rotate draws a preview and restores Origin and Angle, and RotateEnd then
' applies the same origin and angle change and refreshes bounds and drawing.
Imports System.Runtime.InteropServices
Imports Tao.OpenGl
Imports ObjLib.DataType
Partial Public Class BlockInsert
    Inherits Entity

    ''' <summary>
    ''' üstünde bir arma varsa onun etiketini yeniden düzenler
    ''' </summary>
    Public Sub direk_etiket_armatur_guncelle()
        ' Nothing happens unless the block has attributes including the uniqid key; the id matched
        ' below is then read from the armtipiid attribute as an Int64.
        If Not Attributes Is Nothing Then
            If Attributes.ContainsKey(IDmaneger.uniqid) Then
                Dim armid = CType(Attributes(IDmaneger.armtipiid).DefaultValue, Int64)
                Dim sc As Double
                Double.TryParse(ActiveMainform1.KatsayiTextBox1.Text, sc)
                ' Only layers that are visible, not frozen and named like this block's own layer
                ' are searched, so labels on other or hidden layers keep their text.
                For Each Layer As Layers In ActiveDoc1.LayerManeger.CollectionList.Values
                    If Layer.IsVisible And Layer.isFrozen = False Then
                        If Layer.Name = Me._Layer.Name Then
                            For Each objID As IntPtr In Layer.CollectionEntities
                                ' Layers store their entities as GCHandle pointers; each handle is
                                ' turned back into its target object, and a null target is
                                ' skipped.
                                Dim ObjHandle As GCHandle = GCHandle.FromIntPtr(objID)
                                Dim acEnt As ObjLib.Entity = CType(ObjHandle.Target, ObjLib.Entity)
                                If Not acEnt Is Nothing Then
                                    Select Case acEnt.Type
                                        Case EntityType.[Text]
                                            If acEnt.TypeAlt = EntityType.planlama_text_etiket Then
                                                Dim newtxt As ObjLib.TextObj = CType(acEnt, TextObj)
                                                ' A label belongs to this block when its Uniqid,
                                                ' converted with CLng, equals the armtipiid value;
                                                ' every matching label is refreshed, not just the
                                                ' first.
                                                If CLng(newtxt.Uniqid) = armid Then
                                                    Select Case newtxt.EtiketTipi
                                                        Case EtiketType.ArmGucu
                                                            Dim text = CType(Attributes(IDmaneger.armourid).DefaultValue, String)
                                                            ' The new text starts as IDmaneger.bosstringid and
                                                            ' is only replaced when one of the unit or amper
                                                            ' rules below matches; otherwise the label is set to
                                                            ' that value.
                                                            Dim newıd As String = IDmaneger.bosstringid
                                                            Dim yaz = text
                                                            ' With a pipe, the part after the first pipe is
                                                            ' used, falling back to the part before it when the
                                                            ' second part equals bosstringid; for example "A|B"
                                                            ' gives "B".
                                                            If text.Contains("|") Then
                                                                yaz = text.Split("|")(1)
                                                                If yaz = IDmaneger.bosstringid Then yaz = text.Split("|")(0)
                                                            End If
                                                            ' The semicolon fields are examined only when the
                                                            ' chosen part contains nameparam. Each field holding
                                                            ' x0100mark or x0125mark runs the same checks, but
                                                            ' those checks read yaz rather than the field, so
                                                            ' repeated matches give the same result.
                                                            If yaz.Contains(IDmaneger.nameparam) Then
                                                                Dim idler = yaz.Split(";")
                                                                For Each id As String In idler
                                                                    If id.Contains(IDmaneger.x0100mark) Or id.Contains(IDmaneger.x0125mark) Then
                                                                        If yaz.Contains(IDmaneger.unitparam) = True Then
                                                                            ' The unit is the second semicolon field of yaz,
                                                                            ' mapped to its matching id; a unit with no case
                                                                            ' leaves newıd unchanged.
                                                                            Dim unıt = yaz.Split(";")(1)
                                                                            Select Case unıt
                                                                                Case IDmaneger.jouleunit
                                                                                    newıd = IDmaneger.joulewatthour
                                                                                Case IDmaneger.wsunit
                                                                                    newıd = IDmaneger.wswatthour
                                                                                Case IDmaneger.kwhunit
                                                                                    newıd = IDmaneger.kwkilowatthour
                                                                                Case IDmaneger.mwhunit
                                                                                    newıd = IDmaneger.megawatthour
                                                                                Case IDmaneger.GwhUnit
                                                                                    newıd = IDmaneger.gigawatthour
                                                                                Case IDmaneger.w2unit
                                                                                    newıd = IDmaneger.watthour2
                                                                            End Select
                                                                        ElseIf yaz.Contains(IDmaneger.Djoule) Then
                                                                            ' When Djoule is present instead of unitparam, the
                                                                            ' second field goes through this smaller table.
                                                                            Dim unıt = yaz.Split(";")(1)
                                                                            Select Case unıt
                                                                                Case IDmaneger.Djoulewatthour
                                                                                    newıd = IDmaneger.Djoulehour
                                                                                Case IDmaneger.DjouleGwhUnit
                                                                                    newıd = IDmaneger.gigawatthour
                                                                                Case IDmaneger.DjoulewattHour2
                                                                                    newıd = IDmaneger.watthour2
                                                                            End Select
                                                                        ElseIf yaz.Contains(IDmaneger.x0B0B) AndAlso idler(2).Contains(IDmaneger.amperparam) Then
                                                                            ' The amper text is cut from the third field between
                                                                            ' the first "(" and the next space; a field "C (16
                                                                            ' A)" yields "16" followed by IDmaneger.amper.
                                                                            newıd = idler(2).Split("(")(1).Split(" ")(0) + IDmaneger.amper
                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                            newtxt.textStr = newıd
                                                            ' The label takes the block's layer object before
                                                            ' its bounds are recomputed.
                                                            newtxt._Layer = Me._Layer
                                                            newtxt.BBoxupdate2()
                                                            newtxt.BBoxupdate()
                                                            newtxt.textStr = newıd
                                                    End Select


                                                    ' These run for every matching label whatever its
                                                    ' EtiketTipi, so labels of other types are
                                                    ' re-bounded and regenerated with unchanged text.
                                                    newtxt.BBoxupdate()
                                                    newtxt.regen()
                                                End If

                                            End If

                                    End Select


                                End If

                            Next
                        End If
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Grip 0 is the insertion point, grips 1 and 2 sit at fixed offsets that depend on the block
    ''' name, and higher numbers stand for attributes. For grips 1 and 2 the incoming Pt is replaced
    ''' when the name has a case and used as the offset otherwise.
    ''' </summary>
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
        Select Case GripNo
            Case 0
                ' Move gets the difference between rawcoord and the current origin on every axis.
                Me.Move(rawcoord.X - Me.Origin.X, rawcoord.Y - Me.Origin.Y, rawcoord.Z - Me.Origin.Z)
            Case 1
                With Me
                    Select Case .blok1.Name
                        Case IDmaneger.TSAdress, IDmaneger.TDzone, IDmaneger.TSarea, IDmaneger.TSCircuit, IDmaneger.TSCable, IDmaneger.TSCabel, IDmaneger.TSCablebox, IDmaneger.TSControlCabinet, IDmaneger.TSJunctionBox, IDmaneger.TSEndbox, IDmaneger.TSEndclosure
                            Pt = New Vector(19, 0, 0)
                        Case IDmaneger.SABreaker, IDmaneger.SAbreakerhigh
                            Pt = New Vector(25, 0, 0)
                        Case IDmaneger.Capacitorbank, IDmaneger.AydinlatmaPoligonu, IDmaneger.AydinlatmaArmaturu, IDmaneger.Compensationcoil
                            Pt = New Vector(0, -20, 0)
                        Case IDmaneger.Busbar, IDmaneger.Insulator
                            Pt = New Vector(0, -2.0, 0)
                        Case IDmaneger.trafo, IDmaneger.Transformerbox
                            Pt = New Vector(0, -8.5, 0)
                        Case IDmaneger.switchbox
                            Pt = New Vector(0, -10.0, 0)
                    End Select
                End With

                ' Move gets the delta that would put origin plus Pt on the pointer in X and Y,
                ' while Z follows the origin alone. Example: origin (0,0,0), Pt (19,0,0) and
                ' rawcoord (100,50,0) give a move of (81,50,0).
                Me.Move(rawcoord.X - Me.Origin.X - Pt.X, rawcoord.Y - Me.Origin.Y - Pt.Y, rawcoord.Z - Me.Origin.Z)
            Case 2
                With Me
                    ' Grip 2 uses its own table; Compensationcoil and switchbox have no case here,
                    ' so they keep the caller's Pt.
                    Select Case .blok1.Name
                        Case IDmaneger.TSAdress, IDmaneger.TDzone, IDmaneger.TSarea, IDmaneger.TSCircuit, IDmaneger.TSCable, IDmaneger.TSCabel
                            Pt = New Vector(9.5, -35, 0)
                        Case IDmaneger.TSCablebox, IDmaneger.TSControlCabinet
                            Pt = New Vector(19, -30, 0)
                        Case IDmaneger.SABreaker, IDmaneger.SAbreakerhigh
                            Pt = New Vector(25, 0, 0)
                        Case IDmaneger.Capacitorbank, IDmaneger.AydinlatmaPoligonu, IDmaneger.AydinlatmaArmaturu
                            Pt = New Vector(0, -20, 0)
                        Case IDmaneger.Busbar, IDmaneger.Insulator
                            Pt = New Vector(0, -2.0, 0)
                        Case IDmaneger.trafo, IDmaneger.Transformerbox
                            Pt = New Vector(0, -8.5, 0)
                        Case IDmaneger.TSEndbox, IDmaneger.TSEndclosure
                            Pt = New Vector(0, -30, 0)
                    End Select
                End With

                Me.Move(rawcoord.X - Me.Origin.X - Pt.X, rawcoord.Y - Me.Origin.Y - Pt.Y, rawcoord.Z - Me.Origin.Z)
            Case Else
                If Not Attributes Is Nothing Then
                    Dim attriborj As ObjLib.TextObj = New ObjLib.TextObj
                    ' Grip n refers to the attribute at index n-1 in Attributes.Values, so grip 3
                    ' is the third attribute; a grip past the last attribute draws nothing.
                    For i As Integer = 0 To Attributes.Values.Count - 1
                        If i = GripNo - 1 Then
                            Dim attri As AttributeStructureShort = Attributes.Values.ElementAtOrDefault(i)
                            ' The style is looked up by attribute name, and its style, rotation
                            ' and height are then read without a check.
                            Dim textstyle As AttributeStructure = CType(ActiveDoc1.AttributeManeger.TryGetTextStyle(attri.Name), AttributeStructure)
                            attriborj.textStr = attri.DefaultValue
                            attriborj.TextStyle = textstyle.TextStyle
                            Dim ins = attri.InsertPt
                            ' The preview angle is the style's Z rotation added to the block's
                            ' angle, and the scale uses absolute values so a mirrored block does
                            ' not flip the text.
                            attriborj.Angle = New Vector(0, 0, textstyle.TextRotation) + Me.Angle
                            attriborj.Height = textstyle.TextHeight
                            attriborj.Origin = rawcoord
                            attriborj.Scale = New Vector(Math.Abs(Me.Scale.X), Math.Abs(Me.Scale.Y), 1)
                            attriborj.drawalt()
                            ' Only the temporary TextObj is drawn and moved; the attribute itself
                            ' is not changed here.
                            attriborj.Origin = ins
                            Exit For
                        End If
                    Next i
                    attriborj = Nothing
                End If
        End Select


    End Sub

    ''' <summary>
    ''' Grips 0 to 2 already moved the block in MoveGrip, so this end step does nothing, and
    ''' attribute grips stay a preview only.
    ''' </summary>
    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
    End Sub

    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        ' These copies are what the Finally block restores after the preview draw.
        Dim Origin1 As Vector = New Vector(Me.Origin.X, Me.Origin.Y, Me.Origin.Z)

        Dim Angle1 As Vector = New Vector(Me.Angle.X, Me.Angle.Y, Me.Angle.Z)
        ' The origin is measured from the pivot p1, rotated by Aci with EksenPt2 as the axis
        ' argument of RotateVectorAxis, then shifted back by p1.
        Dim originFromPivot = Me.Origin - p1

        Me.Origin = RotateVectorAxis(originFromPivot, EksenPt2, Aci) + p1


        ' Aci is in radians and Angle in degrees, so Aci = π/2 adds 90; a block with X scale of
        ' zero or below turns the other way.
        If Me.Scale.X > 0 Then
            Me.Angle = New Vector(Me.Angle.X, Me.Angle.Y, Me.Angle.Z + (Aci * 180 / Math.PI))
        Else
            Me.Angle = New Vector(Me.Angle.X, Me.Angle.Y, Me.Angle.Z - (Aci * 180 / Math.PI))
        End If


        Gl.glPushMatrix()
        Gl.glTranslated(Me.Origin.X, Me.Origin.Y, Me.Origin.Z)
        ' A non-zero fixscale draws the block at a uniform scale of fixscale divided by bxKatsayi,
        ' e.g. 2 / 4 = 0.5, instead of its own Scale.
        If fixscale <> 0.0 Then
            Gl.glScalef(fixscale / ActiveDoc1.Ayarlar.KatsayiClass.Katsayilar.bxKatsayi, fixscale / ActiveDoc1.Ayarlar.KatsayiClass.Katsayilar.bxKatsayi, fixscale / ActiveDoc1.Ayarlar.KatsayiClass.Katsayilar.bxKatsayi)
        Else
            Gl.glScalef(CType(Me.Scale.X, Single), CType(Me.Scale.Y, Single), CType(Me.Scale.Z, Single))
        End If

        ' OpenGL applies the last call to vertices first, so the drawing is rotated around Z, then
        ' Y, then X, then scaled and moved to the origin.
        Gl.glRotated(Me.Angle.X, 1.0, 0.0, 0.0)
        Gl.glRotated(Me.Angle.Y, 0.0, 1.0, 0.0)
        Gl.glRotated(Me.Angle.Z, 0.0, 0.0, 1.0)
        Try
            Me.Draw()
        Finally
            Gl.glPopMatrix()
            ' The rotation above is only a preview. Origin and Angle are put back to their copies
            ' (also when Draw fails) so the block stays unchanged until RotateEnd applies the same
            ' rotation.
            Me.Origin = Origin1
            Me.Angle = Angle1
        End Try
    End Sub

    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)

        ' The pivot and axis math is the same as in Rotate, so the committed origin matches the
        ' preview.
        Dim originFromPivot = Me.Origin - p1

        Me.Origin = RotateVectorAxis(originFromPivot, EksenPt2, Aci) + p1


        ' This commits the rotation that Rotate only previewed, then refreshes the bounds and the
        ' drawing.
        ' As in Rotate, a block with negative X scale takes the angle with the opposite sign.
        If Me.Scale.X > 0 Then
            Me.Angle.Z += (Aci * 180 / Math.PI)
        Else
            Me.Angle.Z -= (Aci * 180 / Math.PI)
        End If

        Me.BBoxupdate()
        Me.regen()
    End Sub


End Class
