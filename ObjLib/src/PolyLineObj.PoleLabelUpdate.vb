' Refreshes the text, size, rotation, position and colour of the label entities linked to a
' polyline, so they follow its current points and attributes. direk_etiket_guncelle reads a link
' id and display options from Attributes and picks one of three layouts from TypeAlt. It then
' scans the entities on the polyline's own layer, turning each stored GCHandle pointer back into
' an Entity. Only TextObj labels whose Uniqid equals the stored id are changed, and EtiketTipi
' decides which text each one gets. Placement geometry comes from regenVertex and GetUzunlukAci,
' or, for the paired-load layout, from the polyline's longest segment.
Imports System.Xml.Serialization
Imports ama

Partial Public Class PolyLineObj
    Inherits Entity

    Public Sub direk_etiket_guncelle()
        ' Both guards must pass, because every layout reads Points(1) and the amq.yO id. With
        ' fewer than two points, or with no id, nothing is changed.
        If Points.Count >= 2 Then
            If Attributes.ContainsKey(amq.yO) Then
                ' When this flag ends up True, every branch keeps the labels' height, angle and
                ' origin as they are and rewrites only text and colour. The value read from
                ' amq.aKS can be raised to True by the add-in checks below, but never lowered.
                Dim yaziyolunduzlesitir As Boolean = False
                If Attributes.ContainsKey(amq.aKS) Then yaziyolunduzlesitir = Attributes(amq.aKS).DefaultValue
                ' When amq.Xg is present, its value picks the add-in that forces the flag. A value
                ' equal to amq.aKs consults the Vatman add-in, and any other value consults the
                ' Imalat add-in. If the chosen add-in is inactive, the amq.aKS value stands.
                If Attributes.ContainsKey(amq.Xg) Then
                    If Attributes(amq.Xg).DefaultValue = amq.aKs Then
                        If ActiveMainform1.AnaEklentilerim.AktifEklenti_Vatman Then yaziyolunduzlesitir = True
                    Else
                        If ActiveMainform1.AnaEklentilerim.AktifEklenti_Imalat Then yaziyolunduzlesitir = True
                    End If
                End If
                ' Single-label layout: a P label is anchored at the second point, Points(1). Its
                ' angle is never set here, so it does not follow the polyline's direction.
                If TypeAlt = ObjectType.EtiketTopluYuk Then
                    Dim tempEtiketId As Long = Attributes(amq.yO).DefaultValue
                    Dim tempFontHeight As Double = ActiveMainform1.AnaEklentilerim.GetFontHeightforgivenScale
                    Dim tempinsertP As Vector = Points(1).Location
                    Dim tempetiketmi As Integer = -1
                    ' tempetiketmi * referanceX is (-1)·(-1,0,0) = (1,0,0). The origin below is
                    ' therefore moved back half the label width along X. Example: insert x = 10
                    ' and width 4 give origin x = 8.
                    Dim referanceX As Vector = New Vector(-1 * 1, 0, 0)

                    ' Only the polyline's own layer is searched, and only while it is visible and
                    ' not frozen. Labels on a hidden or frozen layer keep their old text and
                    ' position.
                    For Each ediLayer As Layers In ActiveDoc1.pEntities.Layers.Values
                        If ediLayer.IsVisible = True And ediLayer.isFrozen = False Then
                            If Not ediLayer.Name = _Layer.Name Then
                                Continue For
                            End If
                            For Each enta As IntPtr In ediLayer.CollectionEntities
                                ' Layer collections hold GCHandle pointers. FromIntPtr recovers
                                ' the handle and Target the object, and DirectCast throws if that
                                ' object is not an Entity.
                                Dim objGch_ As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(enta)
                                Dim obj As Entity
                                obj = DirectCast(objGch_.Target, Entity)
                                Select Case obj.Type
                                    Case ObjectType.etiket
                                        If obj.TypeAlt = ObjectType.ve_etiket_pKesit Then
                                            Dim etiket As TextObj = obj
                                            Dim yaziStr As String = etiket.textStr
                                            Dim yaziyukseklik As Double = tempFontHeight * 1.5
                                            ' Several labels can share the polyline's id, and
                                            ' EtiketTipi tells them apart. Uniqid goes through
                                            ' CInt before it is compared with the Long id.
                                            If CInt(etiket.Uniqid) = tempEtiketId Then
                                                Select Case etiket.EtiketTipi
                                                    Case EtiketType.P
                                                        If Attributes.ContainsKey(amq.aEL) Then
                                                            ' If the stored value is Nothing, a new
                                                            ' EdsHatBagliBilgi supplies TopluYuk_P, so the label
                                                            ' still receives text.
                                                            Dim EtA As EdsHatBagliBilgi = If(Attributes(amq.aEL).DefaultValue, New EdsHatBagliBilgi)
                                                            etiket.textStr = EtA.TopluYuk_P & amq.aKU
                                                            If yaziyolunduzlesitir = False Then
                                                                etiket.Height = tempFontHeight
                                                                etiket.BBoxupdate2()
                                                                etiket.BBoxupdate()
                                                                ' The second term shifts the label perpendicular to
                                                                ' referanceX, along its cross product with +Z, by
                                                                ' 1.5 times the scale font height. Because
                                                                ' tempetiketmi * -1 is 1, that shift is subtracted
                                                                ' once.
                                                                etiket.Origin = tempinsertP - (tempetiketmi * referanceX * etiket.BOundingBox.Width * 0.5) - yaziyukseklik * referanceX.crossProduct(referanceX, New Vector(0, 0, 1)) * tempetiketmi * -1
                                                            End If
                                                            etiket.BBoxupdate2()
                                                            etiket.BBoxupdate()
                                                        End If
                                                End Select
                                                ' This runs for every label with the matching id,
                                                ' including any whose EtiketTipi matched no case.
                                                ' Each of them therefore takes the polyline's colour
                                                ' and is regenerated.
                                                etiket.BBoxupdate()

                                                etiket._Color = _Color
                                                etiket.regen()

                                            End If
                                        End If
                                End Select
                            Next
                        End If
                    Next
                End If
                ' Depth layout: a Kesit label shows the amq.aKu value and an Uzunluk label shows
                ' the measured distance. Both are laid along the first segment, Points(0) to
                ' Points(1), on opposite sides of it.
                If TypeAlt = ObjectType.EtiketAcizlikKoduDerinlik Or TypeAlt = ObjectType.EtiketAcizlikKoduDerinligiAntre Then
                    If Attributes.ContainsKey(amq.aKu) Then
                        Dim KesitDederi As String = Attributes(amq.aKu).DefaultValue
                        If Attributes.ContainsKey(amq.yO) Then
                            ' Values are shown by default, and amq.aHF can switch them off. Even
                            ' then, labels are sized and placed from their real text and only
                            ' afterwards blanked to amq.BH, so turning values back on does not
                            ' move them.
                            Dim kesitdegerinigoster As Boolean = True
                            If Attributes.ContainsKey(amq.aHF) Then
                                kesitdegerinigoster = Attributes(amq.aHF).DefaultValue
                                Dim kaplamadegerinigoster As Boolean = Attributes(amq.aHf).DefaultValue
                            End If
                            Dim tempEtiketId As Long = Attributes(amq.yO).DefaultValue
                            Dim tempFontHeight As Double = ActiveMainform1.AnaEklentilerim.GetFontHeightforgivenScale
                            Dim projectdistance As Double = 0
                            ' regenVertex runs before GetUzunlukAci, so the direction, angle, side
                            ' sign and distance used below reflect the current points.
                            regenVertex()
                            Dim uzunlukOrtasi As Vector
                            Dim tempangle As Double
                            Dim tempRot As Integer
                            ' After this call, uzunlukOrtasi serves as the line direction and
                            ' tempangle as the label rotation. tempRot is the multiplier for both
                            ' offsets, and projectdistance is the length that is displayed.
                            GetUzunlukAci(uzunlukOrtasi, tempangle, tempRot, projectdistance)
                            Dim tempinsertP As Vector = Points(0).Location
                            Dim tempinsertP2 As Vector = Points(1).Location

                            For Each ediLayer As Layers In ActiveDoc1.pEntities.Layers.Values
                                If ediLayer.IsVisible = True And ediLayer.isFrozen = False Then
                                    If Not ediLayer.Name = _Layer.Name Then
                                        Continue For
                                    End If
                                    For Each en As IntPtr In ediLayer.CollectionEntities
                                        Dim objGch_ As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(en)
                                        Dim obj As Entity
                                        obj = DirectCast(objGch_.Target, Entity)
                                        Select Case obj.Type
                                            Case ObjectType.etiket
                                                If obj.TypeAlt = ObjectType.ve_etiket_pKesit Then
                                                    Dim etiket As TextObj = obj
                                                    Dim yaziStr As String = etiket.textStr
                                                    ' The gap from the line is 0.7 times the label's own
                                                    ' FontSize, not the scale font height that is
                                                    ' assigned to Height.
                                                    Dim yaziyukseklik As Double = etiket.FontSize * 0.7
                                                    If CInt(etiket.Uniqid) = tempEtiketId Then
                                                        Select Case etiket.EtiketTipi
                                                            Case EtiketType.Kesit

                                                                ' Height and text are set before the bounding-box
                                                                ' refresh, so the width read next matches the new
                                                                ' size and string. The angle is applied only after
                                                                ' that width is read.
                                                                If yaziyolunduzlesitir = False Then etiket.Height = tempFontHeight
                                                                etiket.textStr = KesitDederi
                                                                etiket.BBoxupdate2()
                                                                etiket.BBoxupdate()
                                                                Dim etiketgenislik As Double = etiket.BOundingBox.Width
                                                                If yaziyolunduzlesitir = False Then etiket.Angle.Z = tempangle
                                                                etiket.BBoxupdate2()
                                                                etiket.BBoxupdate()
                                                                ' The origin starts at the segment midpoint and
                                                                ' moves back by half the label width along direction
                                                                ' times tempRot. It is then shifted perpendicular by
                                                                ' yaziyukseklik, along the cross product with +Z,
                                                                ' times -tempRot. Example: points (0,0,0) and
                                                                ' (10,0,0), direction (1,0,0), tempRot 1 and width 4
                                                                ' give an along-line x of 5 - 2 = 3.
                                                                If yaziyolunduzlesitir = False Then etiket.Origin = ((tempinsertP + tempinsertP2) / 2) - (tempRot * uzunlukOrtasi * etiketgenislik * 0.5) + (yaziyukseklik * uzunlukOrtasi.crossProduct(uzunlukOrtasi, New Vector(0, 0, 1))) * tempRot * -1
                                                                If Not kesitdegerinigoster Then etiket.textStr = amq.BH
                                                            Case EtiketType.Uzunluk
                                                                yaziyukseklik = etiket.FontSize * 1.5
                                                                ' Math.Round to one decimal, then implicit
                                                                ' conversion to String. For example, 12.34 shows as
                                                                ' 12.3, with the decimal separator of the current
                                                                ' culture.
                                                                etiket.textStr = Math.Round(projectdistance, 1)
                                                                If yaziyolunduzlesitir = False Then etiket.Height = tempFontHeight
                                                                etiket.BBoxupdate2()
                                                                etiket.BBoxupdate()
                                                                Dim etiketgenislik As Double = etiket.BOundingBox.Width
                                                                If yaziyolunduzlesitir = False Then etiket.Angle.Z = tempangle
                                                                etiket.BBoxupdate2()
                                                                etiket.BBoxupdate()
                                                                ' The perpendicular term has the opposite sign to
                                                                ' the Kesit case and uses a factor of 1.5 instead of
                                                                ' 0.7. The length text therefore sits on the other
                                                                ' side of the line from the section text.
                                                                If yaziyolunduzlesitir = False Then etiket.Origin = ((tempinsertP + tempinsertP2) / 2) - (tempRot * uzunlukOrtasi * etiketgenislik * 0.5) - yaziyukseklik * uzunlukOrtasi.crossProduct(uzunlukOrtasi, New Vector(0, 0, 1)) * tempRot * -1
                                                                ' The text is written again after placement and only
                                                                ' then blanked when values are hidden. The position
                                                                ' always comes from the numeric text.
                                                                etiket.textStr = Math.Round(projectdistance, 1)
                                                                If Not kesitdegerinigoster Then etiket.textStr = amq.BH
                                                        End Select

                                                        etiket.BBoxupdate()
                                                        etiket._Color = _Color
                                                        etiket.regen()
                                                    End If
                                                End If
                                        End Select

                                    Next
                                End If
                            Next
                        End If
                    End If

                End If

                ' Paired-load layout: the name from amq.XE, wrapped with counts from a split
                ' attribute and bracketed by calculation type, becomes the section text. Both
                ' labels are laid along the polyline's longest segment rather than its first.
                If TypeAlt = ObjectType.EtiketTopluYukCiftli Then
                    If Attributes.ContainsKey(amq.yO) Then
                        Dim kesitdegerinigoster As Boolean = True
                        If Attributes.ContainsKey(amq.aHF) Then kesitdegerinigoster = Attributes(amq.aHF).DefaultValue : Dim kaplamadegerinigoster As Boolean = Attributes(amq.aHf).DefaultValue

                        Dim EkipmanAdi As String = Attributes(amq.Xd).DefaultValue
                        Dim EtiketAdi As String = Attributes(amq.Xg).DefaultValue
                        Dim DiametersStr As String = Attributes(amq.Xd).DefaultValue
                        ' These reads do not test ContainsKey, so this layout assumes that amq.Xd,
                        ' amq.Xg, amq.wz and amq.XE are all present.
                        Dim tempEtiketId As Long = Attributes(amq.yO).DefaultValue
                        Dim hesapTipi As HesaplaTipi
                        hesapTipi = Attributes(amq.wz).DefaultValue
                        Dim EtiketAdismp As String = Attributes(amq.XE).DefaultValue
                        Dim tempFontHeight As Double = ActiveMainform1.AnaEklentilerim.GetFontHeightforgivenScale
                        ' This sets the number of decimals for the displayed length, and
                        ' Math.Round only accepts 0 to 15 digits.
                        Dim EtiketAdiIlk As Integer = ActiveMainform1.AnaEklentilerim.UzunlukOndalikBasamak
                        Dim ilk As Integer = 0
                        Dim ikinci As Integer = 0
                        ' Only the first key containing amq.Bl, in enumeration order, is used;
                        ' Exit For stops the scan even when neither split shape matches. With 4
                        ' parts the fourth one wraps the name once when above 0. With more than 6 parts the
                        ' third and seventh wrap it when above 0. With 5 or 6 parts the name is
                        ' unchanged.
                        For Each kvp In Attributes
                            If kvp.Key.Contains(amq.Bl) Then
                                Dim empty() = kvp.Value.DefaultValue.ToString.Split("|")
                                If empty.Count = 4 Then
                                    ' Val reads only the leading number of the part, so
                                    ' non-numeric text gives 0 and adds no wrap. The Double result
                                    ' is stored in an Integer.
                                    ikinci = Val(empty(3))
                                    If ikinci > 0 Then EtiketAdismp = ikinci & amq.Zm & EtiketAdismp & amq.ZN
                                End If
                                If empty.Count > 6 Then
                                    ilk = Val(empty(2))
                                    If empty(6).Contains(amq.aKv) Then
                                        ikinci = 0
                                    Else
                                        ' Unlike the parts read through Val, this seventh part is
                                        ' converted to Integer directly. It must be numeric text
                                        ' unless it contains amq.aKv, which forces 0.
                                        ikinci = empty(6)
                                    End If
                                    If ilk > 0 Then EtiketAdismp = ilk & amq.Zm & EtiketAdismp & amq.ZN
                                    ' The seventh-part count wraps outside the third-part count.
                                    ' Example: name N with ilk 2 and ikinci 3 becomes 3, amq.Zm,
                                    ' 2, amq.Zm, N, amq.ZN, amq.ZN joined in that order.
                                    If ikinci > 0 Then EtiketAdismp = ikinci & amq.Zm & EtiketAdismp & amq.ZN
                                End If
                                Exit For
                            End If
                        Next
                        Dim projectdistance As Double = 0
                        regenVertex()
                        Dim uzunlukOrtasi As Vector
                        Dim tempangle As Double
                        Dim tempRot As Integer
                        ' The length label keeps projectdistance from this call. The direction,
                        ' angle and side sign from the same call are recomputed below from the
                        ' longest segment.
                        GetUzunlukAci(uzunlukOrtasi, tempangle, tempRot, projectdistance)
                        Dim tempinsertP As Vector = Points(0).Location
                        Dim tempinsertP2 As Vector = Points(1).Location
                        ' This finds the longest segment, and the strict comparison keeps the
                        ' earliest one on ties. Example: points (0,0), (3,0), (3,10) have segments
                        ' of length 3 and 10, so (3,0) to (3,10) is used. With only two points,
                        ' the first segment stays.
                        Dim distancemax As Double = 0
                        For vertexindex As Integer = 1 To Points.Count - 1
                            Dim tempVec As Vector = Points(vertexindex).Location - Points(vertexindex - 1).Location
                            Dim raydisstance As Double = tempVec.Lenght
                            If raydisstance > distancemax Then
                                distancemax = raydisstance
                                Dim enindex As Double = vertexindex - 1
                                tempinsertP = Points(vertexindex - 1).Location
                                tempinsertP2 = Points(vertexindex).Location
                            End If
                        Next
                        Dim direction As Vector = tempinsertP2 - tempinsertP
                        uzunlukOrtasi = direction.norm
                        ' GetAngle measures the segment direction from +X, and the comparisons
                        ' below treat its result as degrees.
                        tempangle = GetAngle(New Vector(1, 0, 0), uzunlukOrtasi)
                        tempRot = 1
                        ' Angles strictly between 90 and 270 get 180 added and tempRot set to -1,
                        ' while exactly 90 or 270 are not flipped. Example: a segment from (10,0)
                        ' to (0,0) that GetAngle puts at 180 becomes 360 with tempRot -1. tempRot
                        ' * uzunlukOrtasi is then (1,0,0), so the origin x is 5 - width/2 and the
                        ' flipped label stays centred on the midpoint.
                        If tempangle > 90 And tempangle < 270 Then tempangle += 180 : tempRot = -1
                        For Each ediLayer As Layers In ActiveDoc1.pEntities.Layers.Values
                            If ediLayer.IsVisible = True And ediLayer.isFrozen = False Then
                                If Not ediLayer.Name = _Layer.Name Then
                                    Continue For
                                End If
                                For Each en2 As IntPtr In ediLayer.CollectionEntities
                                    Dim objGch_ As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(en2)
                                    Dim obj As Entity
                                    obj = DirectCast(objGch_.Target, Entity)
                                    Select Case obj.Type
                                        Case ObjectType.etiket
                                            If obj.TypeAlt = ObjectType.ve_etiket_pKesit Then
                                                Dim etiket As TextObj = obj
                                                Dim yaziStr As String = etiket.textStr
                                                ' Each amq.Bl in the name is replaced by amq.aKW
                                                ' before the calculation-type bracketing is added.
                                                Dim MetinDegeri As String = EtiketAdismp.Replace(amq.Bl, amq.aKW)
                                                Dim yaziyukseklik As Double = etiket.FontSize * 0.7
                                                If CInt(etiket.Uniqid) = tempEtiketId Then
                                                    Select Case etiket.EtiketTipi
                                                        Case EtiketType.Kesit

                                                            Dim KesitDederi As String = amq.BH

                                                            ' The suffix defaults to amq.BH. It becomes amq.aKX
                                                            ' only when amq.aKw is present and holds True, and a
                                                            ' Nothing value keeps the default.
                                                            If Attributes.ContainsKey(amq.aKw) Then
                                                                Dim js As AttributeStructureShort = Attributes(amq.aKw)
                                                                If js.DefaultValue IsNot Nothing Then
                                                                    If js.DefaultValue = True Then KesitDederi = amq.aKX
                                                                End If
                                                            End If
                                                            ' Only MalzemeMontaj and Montaj leave the name
                                                            ' unbracketed. Any type not listed falls to the same
                                                            ' amq.BK and amq.BL bracketing as Yakinda and
                                                            ' Ilerde.
                                                            Select Case hesapTipi
                                                                Case HesaplaTipi.MalzemeMontaj,
                                                                     HesaplaTipi.Montaj
                                                                    MetinDegeri = MetinDegeri
                                                                Case HesaplaTipi.Mevcut
                                                                    MetinDegeri = amq.Zm & MetinDegeri & amq.ZN
                                                                Case HesaplaTipi.DemontajdanMontaj
                                                                    MetinDegeri = amq.Jb & MetinDegeri & amq.Rb
                                                                Case HesaplaTipi.Yakinda,
                                                                     HesaplaTipi.Ilerde
                                                                    MetinDegeri = amq.BK & MetinDegeri & amq.BL
                                                                Case Else
                                                                    MetinDegeri = amq.BK & MetinDegeri & amq.BL
                                                            End Select
                                                            If yaziyolunduzlesitir = False Then etiket.Height = tempFontHeight
                                                            ' The bracketed name and the suffix are joined
                                                            ' before the bounding box is refreshed, so the width
                                                            ' used for centring covers the whole string.
                                                            etiket.textStr = MetinDegeri & KesitDederi
                                                            etiket.BBoxupdate2()
                                                            etiket.BBoxupdate()
                                                            Dim etiketgenislik As Double = etiket.BOundingBox.Width
                                                            If yaziyolunduzlesitir = False Then etiket.Angle.Z = tempangle
                                                            etiket.BBoxupdate2()
                                                            etiket.BBoxupdate()
                                                            ' This uses the same placement rule as the depth
                                                            ' layout's section label. Here the midpoint,
                                                            ' direction, angle and tempRot all come from the
                                                            ' longest segment.
                                                            If yaziyolunduzlesitir = False Then etiket.Origin = ((tempinsertP + tempinsertP2) / 2) - (tempRot * uzunlukOrtasi * etiketgenislik * 0.5) + (yaziyukseklik * uzunlukOrtasi.crossProduct(uzunlukOrtasi, New Vector(0, 0, 1))) * tempRot * -1
                                                            If Not kesitdegerinigoster Then etiket.textStr = amq.BH
                                                        Case EtiketType.Uzunluk
                                                            yaziyukseklik = etiket.FontSize * 1.5

                                                            ' The length is rounded to the configured number of
                                                            ' decimals instead of one. For example, with 2
                                                            ' decimals, 12.347 shows as 12.35.
                                                            etiket.textStr = Math.Round(projectdistance, EtiketAdiIlk)
                                                            If yaziyolunduzlesitir = False Then etiket.Height = tempFontHeight

                                                            etiket.BBoxupdate2()
                                                            etiket.BBoxupdate()
                                                            Dim etiketgenislik As Double = etiket.BOundingBox.Width
                                                            If yaziyolunduzlesitir = False Then etiket.Angle.Z = tempangle
                                                            etiket.BBoxupdate2()
                                                            etiket.BBoxupdate()
                                                            If yaziyolunduzlesitir = False Then etiket.Origin = ((tempinsertP + tempinsertP2) / 2) - (tempRot * uzunlukOrtasi * etiketgenislik * 0.5) - yaziyukseklik * uzunlukOrtasi.crossProduct(uzunlukOrtasi, New Vector(0, 0, 1)) * tempRot * -1
                                                            ' The text is written again after placement and
                                                            ' blanked only afterwards when amq.aHF hides values.
                                                            etiket.textStr = Math.Round(projectdistance, EtiketAdiIlk)
                                                            If Not kesitdegerinigoster Then etiket.textStr = amq.BH
                                                    End Select

                                                    ' Every label with the matching id, whatever its
                                                    ' EtiketTipi, takes the polyline's colour and is
                                                    ' regenerated after its text and position are set.
                                                    etiket.BBoxupdate()
                                                    etiket._Color = _Color
                                                    etiket.regen()
                                                End If
                                            End If
                                    End Select
                                Next
                            End If
                        Next
                    End If
                End If

            End If
        End If
    End Sub

End Class
