' Writes one polyline entity to a DXF stream as an LWPOLYLINE record, adding extra geometry first
' for certain subtypes. Filled polylines outside subtypes 300–400 go to filledpoly instead.
' Subtypes 300–399, except 328, also get a centred text label. The Salt_icmal_tablosu subtype is
' replaced by a drawn table built from block inserts inside its bounding box, and four planning
' subtypes get short end ticks. The normal path writes the common entity data and then the vertex
' count, closed flag, widths, and the coordinates and bulges of each vertex, shifted by the layout
' insert base unless SkipDocOffset is set.
Imports System.Math
Imports App.Text
Imports ObjLib
Imports ObjLib.DocumentHost


Namespace DxfLib
Partial Public Class DxfSave2007

    '*****************************************************************************************************************

    Sub dxfsaveEntities_LWPOLYLINE(ByVal file As System.IO.StreamWriter, ByVal Ent1 As ObjLib.Entity)

        ' Ent1 must really be a PolyLineObj, because this implicit conversion throws at run time
        ' for any other entity class.
        Dim poly As ObjLib.PolyLineObj = Ent1
        Dim pCount As Integer = poly.Points.Count
        ' An empty polyline writes nothing, not even helper geometry, so every later use of
        ' Points(0) has at least one vertex to read.
        If pCount = 0 Then Exit Sub

        ' A filled polyline is handed to filledpoly unless its subtype lies in 300–400 inclusive;
        ' subtypes in that range fall through to the label and outline path.
        If poly._Filled AndAlso (Ent1.TypeAlt < 300 Or Ent1.TypeAlt > 400) Then
            filledpoly(file, Ent1, poly)
            Exit Sub
        End If

        '*** yaz
        If Ent1.TypeAlt <> 0 AndAlso Ent1.TypeAlt = 328 Then

        Else
            ' The label position is the average of all vertex locations, e.g. vertices (0,0),
            ' (10,0), (10,4) and (0,4) give (5,2).
            If Ent1.TypeAlt <> 0 AndAlso Ent1.TypeAlt >= 300 AndAlso Ent1.TypeAlt <= 399 Then
                Dim ikimerk As New Vector
                For i As Integer = 0 To poly.Points.Count - 1
                    ikimerk += poly.Points(i).Location
                Next
                ikimerk = ikimerk / poly.Points.Count

                Dim tstyle As ObjLib.TextStylesInfo = ObjLib.DocumentHost.ActiveDoc1.StyleManager.Item(StringTable.GetString49())
                ' Etiket is read as three pipe-separated fields: caption, a numeric side value and
                ' a third field. A value equal to one stored string is first replaced by a
                ' default, and fewer than three fields or a non-numeric second field would throw
                ' here.
                If poly.Etiket = StringTable.GetString4() Then poly.Etiket = StringTable.GetString777()
                Dim tetik As Double = CDbl(poly.Etiket.Split("|")(1))
                Dim etiket As String = poly.Etiket.Split("|")(0)
                Dim degis As String = poly.Etiket.Split("|")(2)
                ' When the caption field matches the stored string, a fixed caption is chosen by
                ' subtype; subtypes not listed keep the value as it was.
                If etiket = StringTable.GetString4() Then
                    Select Case Ent1.TypeAlt
                        Case 302 : etiket = "Kol Profil"
                        Case 320 : etiket = "Termolin"
                        Case 310 : etiket = "Kapı Kanadı"
                        Case 316 : etiket = "Kapı Pervazı"
                        Case 301 : etiket = "K.Kesidi Serbest"
                        Case 321 : etiket = "Taban Eşiği"
                        Case 303 : etiket = "K.Kesidi  Sinklinaz"
                        Case 304 : etiket = "K.Kesidi Omega"
                        Case 313 : etiket = "Taban Kanatı"
                        Case 312 : etiket = "Orta Kanat"
                        Case 309 : etiket = "Kuşak Profil"
                        Case 314 : etiket = "Panel"
                        Case 306 : etiket = "Tuğla-Çuval"
                        Case 307 : etiket = "Sıva"
                        Case 311 : etiket = "Panjur"
                        Case 322 : etiket = "Dikme"
                        Case 308 : etiket = "Pencere"
                        Case 323 : etiket = "Konsol"
                        Case 324 : etiket = "Duvar"
                        Case 325 : etiket = "Zarf"
                        Case 326 : etiket = "Kol"
                        Case 327 : etiket = "L profil"
                    End Select
                End If
                ' A nonzero side value is appended to the caption, e.g. tetik 3.5 adds "
                ' Yan={3.5}".
                If tetik <> 0.0 Then etiket += "  Yan={" & tetik & "}"

                ' The label becomes a separate TEXT entity with the polyline's layer, colour,
                ' linetype and weight, and it is written before the polyline itself.
                Dim eText As New TextObj(ikimerk, 7, 0, poly._Layer, poly._Color, poly.MyLineType, poly._LineWeight, tstyle, 2.0, etiket, _
                                                New Vector(0.0, 0.0, 0.0), Nothing)
                dxfsaveEntities_TEXT(file, eText)

            End If
        End If
        ' For this subtype the first vertex is the lower-left corner of a fixed 190 by 280 frame
        ' drawn as four lines, and the branch ends with Exit Sub, so no LWPOLYLINE is written for
        ' it.
        If Ent1.TypeAlt <> 0 AndAlso Ent1.TypeAlt = EntityType.Salt_icmal_tablosu Then
            Dim bx_X As Double = poly.Points(0).Location.X
            Dim bx_Y As Double = poly.Points(0).Location.Y
            ' One Line object is reused for every segment, so each dxfsaveEntities_LINE call has
            ' to happen before its endpoints are overwritten.
            Dim lines As New ObjLib.Line
            lines._Layer = poly._Layer
            lines._Color = poly._Color
            lines.MyLineType = poly.MyLineType

            lines.StartPt = New Vector(bx_X, bx_Y)
            lines.EndPt = New Vector(bx_X + 190.0, bx_Y)
            dxfsaveEntities_LINE(file, lines)
            lines.StartPt = New Vector(bx_X + 190.0, bx_Y)
            lines.EndPt = New Vector(bx_X + 190.0, bx_Y + 280.0)
            dxfsaveEntities_LINE(file, lines)
            lines.StartPt = New Vector(bx_X + 190.0, bx_Y + 280.0)
            lines.EndPt = New Vector(bx_X, bx_Y + 280.0)
            dxfsaveEntities_LINE(file, lines)
            lines.StartPt = New Vector(bx_X, bx_Y + 280.0)
            lines.EndPt = New Vector(bx_X, bx_Y)
            dxfsaveEntities_LINE(file, lines)

            Dim l1 As New List(Of String)

            Dim txts As New List(Of TextObj)
            ' Scans every visible, unfrozen layer of the layout returned by a late-bound property;
            ' each handle in CollectionEntities is a GCHandle pointer turned back into its entity.
            For Each l2 As ObjLib.Layers In CallByName(ObjLib.DocumentHost.ActiveDoc1.LayoutCol, StringTable.GetString18(), CallType.Get).LayerCol
                If l2.IsVisible And Not l2.isFrozen Then

                    For Each andH As IntPtr In l2.CollectionEntities
                        Dim DerefhndEnt As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(andH)
                        Dim ent11 As ObjLib.Entity = DerefhndEnt.Target
                        Select Case ent11.Type
                            Case EntityType.Insert
                                Dim ins As ObjLib.BlockInsert = ent11
                                ' A row comes only from an insert whose bounding box lies inside
                                ' the polyline's box, whose block FixsHeight exceeds 80900 and
                                ' which has an OZL attribute.
                                If poly.BOundingBox.Contains(ins.BOundingBox) Then
                                    If ins.blok1.FixsHeight > 80900.0 Then
                                        If Not ins.Attributes Is Nothing AndAlso ins.Attributes.ContainsKey("OZL") Then

                                            Dim deg As String = CStr(ins.Attributes.Item("OZL").DefaultValue)
                                            Dim cal As ObjLib.HesaplaTipi = 0
                                            ' The calculation kind comes from the first of these
                                            ' substrings found in the insert's layer name, tested
                                            ' in order; a layer name with none of them leaves it
                                            ' 0.
                                            If ins._Layer.Name.Contains("Cam") Then cal = ObjLib.HesaplaTipi.HesaplaTipiAluminyum Else If ins._Layer.Name.Contains("Kap") Then cal = ObjLib.HesaplaTipi.HesaplaTipiKapı Else If ins._Layer.Name.Contains("Alu") Then cal = ObjLib.HesaplaTipi.HesaplaTipiKapı Else If ins._Layer.Name.Contains("Kpk") Then cal = ObjLib.HesaplaTipi.HesaplaTipiKapı Else If ins._Layer.Name.Contains("Pan") Then cal = ObjLib.HesaplaTipi.HesaplaTipiPanjur Else If ins._Layer.Name.Contains("Pnj") Then cal = ObjLib.HesaplaTipi.HesaplaTipiPanjur
                                            ' GetPrimerMalz turns the OZL default value into a
                                            ' detail record, and a record equal to the stored
                                            ' string is dropped. Later tab splitting reads field 4
                                            ' as the appended kind, so the detail record must
                                            ' supply fields 0 to 3.
                                            Dim detay As String = poly.GetPrimerMalz(deg)
                                            If detay <> StringTable.GetString4() Then l1.Add(detay & StringTable.GetString811() & cal)
                                        End If

                                    End If
                                End If
                        End Select
                    Next
                End If
            Next
            ' Builds distinct keys from field 0 plus the calculation kind, keeping the order in
            ' which each key first appears.
            Dim l11 As New List(Of String)
            For i As Integer = 0 To l1.Count - 1
                Dim a() As String = l1.Item(i).Split(ControlChars.Tab)
                If Not l11.Contains(a(0) & StringTable.GetString812() & a(4)) Then l11.Add(a(0) & StringTable.GetString812() & a(4))

            Next

            'ORDER DATAS
            Dim l12 As New List(Of String)
            ' For each key, sums field 3 over the matching records and keeps the last matching
            ' record; a zero or non-numeric quantity counts as 1, so quantities 2 and blank give a
            ' total of 3.
            For Each str As String In l11
                Dim say As Integer = 0
                Dim sonA As String = StringTable.GetString4()

                For k As Integer = 0 To l1.Count - 1
                    Dim a() As String = l1.Item(k).Split(ControlChars.Tab)
                    Dim sp As Integer = CInt(Val(a(3)))
                    If sp = 0 Then sp = 1
                    If str = a(0) & StringTable.GetString812() & a(4) Then
                        say += sp
                        sonA = l1.Item(k)
                    End If
                Next
                ' The total is appended as a new last field, which becomes field 5 and is read
                ' below as Adet.
                l12.Add(sonA & StringTable.GetString811() & say)
            Next
            l11 = Nothing

            l1 = l12
            l12 = Nothing


            ' Moves the table origin 10 right and 5 units up per row plus 10, so the bottom row
            ' ends 10 above the frame base; e.g. 4 rows put the origin 30 above the corner and the
            ' last row rule 10 above it.
            bx_X = bx_X + 10.0
            '// change Height of BOX 
            bx_Y = bx_Y + (l1.Count * 5) + 10.0

            ' Two header rules lie 10 and 20 above the origin, and the table is 171 units wide.
            lines.StartPt = New Vector(bx_X, bx_Y + 10.0)
            lines.EndPt = New Vector(bx_X + 171, bx_Y + 10)
            dxfsaveEntities_LINE(file, lines)
            lines.StartPt = New Vector(bx_X, bx_Y + 20)
            lines.EndPt = New Vector(bx_X + 171, bx_Y + 20)
            dxfsaveEntities_LINE(file, lines)
            '/////////////
            Dim Texts As New ObjLib.TextObj
            Texts._Layer = poly._Layer
            Texts._Color = poly._Color
            Texts.Angle.Z = 0.0
            Texts.FontSize = 2
            ' One title is written in the top band and six column headings in the lower header
            ' band at x offsets 2, 35, 94, 142, 151 and 161.
            Texts.textStr = StringTable.GetString813()
            Texts.Origin = New Vector(bx_X + 65, bx_Y + 13)
            dxfsaveEntities_TEXT(file, Texts)
            Texts.textStr = StringTable.GetString814()
            Texts.Origin = New Vector(bx_X + 2, bx_Y + 3)
            dxfsaveEntities_TEXT(file, Texts)
            Texts.textStr = StringTable.GetString815()
            Texts.Origin = New Vector(bx_X + 35, bx_Y + 3)
            dxfsaveEntities_TEXT(file, Texts)
            Texts.textStr = StringTable.GetString816()
            Texts.Origin = New Vector(bx_X + 94, bx_Y + 3)
            dxfsaveEntities_TEXT(file, Texts)
            Texts.FontSize = 2
            Texts.textStr = StringTable.GetString817()
            Texts.Origin = New Vector(bx_X + 142, bx_Y + 3)
            dxfsaveEntities_TEXT(file, Texts)
            Texts.textStr = StringTable.GetString818()
            Texts.Origin = New Vector(bx_X + 151, bx_Y + 3)
            dxfsaveEntities_TEXT(file, Texts)
            Texts.textStr = StringTable.GetString819()
            Texts.Origin = New Vector(bx_X + 161, bx_Y + 3)
            dxfsaveEntities_TEXT(file, Texts)

            ' Row i lies between rules 5(i) and 5(i+1) below the origin, and its text sits 1 unit
            ' above the lower rule.
            For i As Integer = 0 To l1.Count - 1
                Dim a() As String = l1.Item(i).Split(ControlChars.Tab)

                lines.StartPt = New Vector(bx_X, bx_Y - ((i + 1) * 5))
                lines.EndPt = New Vector(bx_X + 171, bx_Y - ((i + 1) * 5))
                dxfsaveEntities_LINE(file, lines)

                Texts.FontSize = 2
                Texts.textStr = a(0)
                Texts.Origin = New Vector(bx_X + 1, bx_Y - ((i + 1) * 5) + 1)
                dxfsaveEntities_TEXT(file, Texts)
                Texts.FontSize = 2
                Texts.textStr = a(1)
                Texts.Origin = New Vector(bx_X + 9, bx_Y - ((i + 1) * 5) + 1)
                dxfsaveEntities_TEXT(file, Texts)
                Texts.FontSize = 1
                Texts.textStr = a(2)
                Texts.Origin = New Vector(bx_X + 77, bx_Y - ((i + 1) * 5) + 1)
                dxfsaveEntities_TEXT(file, Texts)
                If a(3).Trim = StringTable.GetString4() Then a(3) = StringTable.GetString20()
                ' Adet is the summed quantity from field 5; a zero total is shown as 1.
                Dim Adet As Integer = CInt(a(5))
                If Adet = 0 Then Adet = 1
                ' The count goes into one of three columns chosen by calculation kind: 0 at offset
                ' 144, 6 at 153 and 4 at 163. Any other kind prints no count.
                Select Case CInt(a(4))
                    Case 0
                        Texts.FontSize = 2
                        Texts.textStr = Adet
                        Texts.Origin = New Vector(bx_X + 144, bx_Y - ((i + 1) * 5) + 1)
                        dxfsaveEntities_TEXT(file, Texts)
                    Case 6
                        Texts.FontSize = 2
                        Texts.textStr = Adet
                        Texts.Origin = New Vector(bx_X + 153, bx_Y - ((i + 1) * 5) + 1)
                        dxfsaveEntities_TEXT(file, Texts)
                    Case 4
                        Texts.FontSize = 2
                        Texts.textStr = Adet
                        Texts.Origin = New Vector(bx_X + 163, bx_Y - ((i + 1) * 5) + 1)
                        dxfsaveEntities_TEXT(file, Texts)
                End Select
            Next

            ' This rule separates the header bands from the first row; the rows themselves were
            ' closed off by the per-row rules above.
            lines.StartPt = New Vector(bx_X, bx_Y)
            lines.EndPt = New Vector(bx_X + 171, bx_Y)
            dxfsaveEntities_LINE(file, lines)

            ' The outer verticals at 0 and 171 run the full height from the title band down, while
            ' the inner dividers at 7, 74, 140, 150 and 160 start at the lower header band.
            lines.StartPt = New Vector(bx_X, bx_Y + 20)
            lines.EndPt = New Vector(bx_X, bx_Y - (l1.Count * 5))
            dxfsaveEntities_LINE(file, lines)
            lines.StartPt = New Vector(bx_X + 7, bx_Y + 10)
            lines.EndPt = New Vector(bx_X + 7, bx_Y - (l1.Count * 5))
            dxfsaveEntities_LINE(file, lines)

            lines.StartPt = New Vector(bx_X + 74, bx_Y + 10)
            lines.EndPt = New Vector(bx_X + 74, bx_Y - (l1.Count * 5))
            dxfsaveEntities_LINE(file, lines)
            lines.StartPt = New Vector(bx_X + 140, bx_Y + 10)
            lines.EndPt = New Vector(bx_X + 140, bx_Y - (l1.Count * 5))
            dxfsaveEntities_LINE(file, lines)
            lines.StartPt = New Vector(bx_X + 150, bx_Y + 10)
            lines.EndPt = New Vector(bx_X + 150, bx_Y - (l1.Count * 5))
            dxfsaveEntities_LINE(file, lines)
            lines.StartPt = New Vector(bx_X + 160, bx_Y + 10)
            lines.EndPt = New Vector(bx_X + 160, bx_Y - (l1.Count * 5))
            dxfsaveEntities_LINE(file, lines)
            lines.StartPt = New Vector(bx_X + 171, bx_Y + 20)
            lines.EndPt = New Vector(bx_X + 171, bx_Y - (l1.Count * 5))
            dxfsaveEntities_LINE(file, lines)

            l1 = Nothing

            Exit Sub
        End If

        ' Four planning subtypes get a 4-unit tick across each end, perpendicular to the end
        ' segment, drawn before the polyline; this branch does not exit, so the polyline is still
        ' written.
        If Ent1.TypeAlt <> 0 AndAlso (Ent1.TypeAlt = EntityType.planlama_kanal_toprak Or Ent1.TypeAlt = EntityType.planlama_kanal_tuvanen Or Ent1.TypeAlt = EntityType.planlama_yatay_delgi Or Ent1.TypeAlt = EntityType.planlama_yon_yatay_delgi) Then
            Dim poly0 As ObjLib.PolyLineObj = Ent1
            ' Both end segments are needed, so a single-vertex polyline gets no ticks.
            If poly0.Points.Count > 1 Then
                Dim v As Vector = poly0.Points(1).Location - poly0.Points(0).Location
                Dim sp0 As Vector = v.norm
                v = poly0.Points(poly0.Points.Count - 1).Location - poly0.Points(poly0.Points.Count - 2).Location
                Dim sp1 As Vector = v.norm
                ' Crossing a unit in-plane direction with +Z gives a unit perpendicular in the XY
                ' plane, and each tick spans -2 to +2 along it, centred on the end vertex.
                Dim spk0 As Vector = sp0.crossProduct(sp0, New Vector(0, 0, 1))
                Dim spk1 As Vector = sp0.crossProduct(sp1, New Vector(0, 0, 1))
                Dim sp00 As Vector = poly0.Points(0).Location
                Dim sp01 As Vector = poly0.Points(poly0.Points.Count - 1).Location

                Dim lines As New ObjLib.Line
                lines._Layer = poly._Layer
                lines._Color = poly._Color
                lines.MyLineType = poly.MyLineType

                lines.StartPt = New Vector(sp00.X + spk0.X * -2.0, sp00.Y + spk0.Y * -2.0, 0.0)
                lines.EndPt = New Vector(sp00.X + spk0.X * 2.0, sp00.Y + spk0.Y * 2.0, 0.0)
                dxfsaveEntities_LINE(file, lines)

                ' A fresh Line is built for the second tick with the same layer, colour and
                ' linetype.
                lines = New ObjLib.Line
                lines._Layer = poly._Layer
                lines._Color = poly._Color
                lines.MyLineType = poly.MyLineType
                lines.StartPt = New Vector(sp01.X + spk1.X * -2.0, sp01.Y + spk1.Y * -2.0, 0.0)
                lines.EndPt = New Vector(sp01.X + spk1.X * 2.0, sp01.Y + spk1.Y * 2.0, 0.0)
                dxfsaveEntities_LINE(file, lines)
            End If
        End If

        Dim Newplace As Vector
        dxfSaveEntities_common(file, Ent1, StringTable.GetString141())
        ' Unless SkipDocOffset is set, every vertex is shifted by the layout's InsertBase, which
        ' is fetched through a late-bound property.
        If Not SkipDocOffset Then
            Dim oo As Vector = CallByName(ObjLib.DocumentHost.ActiveDoc1.layouts, StringTable.GetString166(), CallType.Get).InsertBase

            Newplace = oo
        End If
        file.WriteLine("0")
        file.WriteLine("LWPOLYLINE")

        ' Group 90 holds the vertex count and group 70 the flags, where 1 marks a closed polyline.
        file.WriteLine("90")
        file.WriteLine(poly.Points.Count)

        file.WriteLine("70")
        If poly.Closed Then
            file.WriteLine("1")
        Else
            file.WriteLine("0")
        End If

        ' Group 43, a single constant width, is written only when every vertex's StartWidth equals
        ' the first one; e.g. widths 0.5, 0.5 and 0.5 give one 43 entry of 0.5. Otherwise each
        ' vertex gets its own 40/41 start and end width pair, and EndWidth is not checked for the
        ' constant case.
        Dim firstWidth As Double = poly.Points(0).StartWidth
        Dim b As Boolean = False
        For i As Integer = 1 To poly.Points.Count - 1
            If poly.Points(i).StartWidth <> firstWidth Then
                b = True
                Exit For
            End If
        Next
        If b = False Then
            file.WriteLine("43")
            file.WriteLine(Replace(firstWidth.ToString, StringTable.GetString95(), "."))
        End If

        For i As Integer = 0 To poly.Points.Count - 1
            ' The custom projection is applied after the offset, and only when the offset itself
            ' applies.
            Dim p As Vector = poly.Points(i).Location + Newplace
            If Not SkipDocOffset AndAlso AppHelpers.CoordinateTransform.IsCustomProjection = True Then p = AppHelpers.CoordinateTransform.TransformCoordinate(p)

            file.WriteLine("10")   '10=X
            file.WriteLine(Replace(p.X.ToString, StringTable.GetString95(), "."))
            file.WriteLine("20")    '20=Y
            file.WriteLine(Replace(p.Y.ToString, StringTable.GetString95(), "."))


            ' Group 42 is written only for a nonzero bulge, because an omitted bulge reads as a
            ' straight segment to the next vertex.
            If poly.Points(i).Bulge <> 0 Then
                file.WriteLine("42")     '42=Bulge
                file.WriteLine(Replace(poly.Points(i).Bulge.ToString, StringTable.GetString95(), "."))
            End If
            If b = True Then
                file.WriteLine("40")
                file.WriteLine(Replace(poly.Points(i).StartWidth.ToString, StringTable.GetString95(), "."))
                file.WriteLine("41")
                file.WriteLine(Replace(poly.Points(i).EndWidth.ToString, StringTable.GetString95(), "."))
            End If

        Next i

    End Sub


End Class
End Namespace
