' Draws a plan view of one profile into the active document from the data on an ENH_profil. It
' looks up layers, a linetype and a text style first. It then draws circles and labels for the
' KotPtler points, an outline for each symbol, the route through e.Direkler with a marker, labels
' and angle dimension at each entry, and per-span polygons, rectangles and measurements. Last it
' fills a table at fixed coordinates near x 880 to 1100. Every plan coordinate is shifted by one
' reference point p0, and the single list pointlist is reused as the vertex buffer for every
' polyline, so it must be emptied before each new shape.
Option Compare Text

Imports EnhProfil
Imports ObjLib
Imports ObjLib.AppSession
Imports ProjectText

Namespace Drafting
    Partial Module ProfileDrawer
        ''' <summary>
        ''' Nothing is returned; the output is the set of entities created here and in the
        ''' DrawLabel, DrawScaledLabel, DrawLine and AddAngularDimension calls, all built on the
        ''' layers and style looked up below.
        ''' </summary>
        Public Sub ExportProfilePoints(ByVal e As ENH_profil)
            Dim vertexObj As Object
            ' Each layer handle is read through the same chain of three late-bound property reads
            ' on ActiveDoc1, and only the final key argument changes from one lookup to the next.
            Dim Hat_layer = CallByName(CallByName(CallByName(ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.Fv(), CallType.Get, TextResources.[On]())
            Dim Topo_profilNoktalari_layer = CallByName(CallByName(CallByName(ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.Fv(), CallType.Get, TextResources.OO())
            Dim Direk_layer = CallByName(CallByName(CallByName(ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.Fv(), CallType.Get, TextResources.Oo())
            Dim Kamulastirma_layer = CallByName(CallByName(CallByName(ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.Fv(), CallType.Get, TextResources.OP())
            CallByName(CallByName(CallByName(ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.Fv(), CallType.Get, TextResources.Op())
            Dim Direk_text_layer = CallByName(CallByName(CallByName(ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.Fv(), CallType.Get, TextResources.OQ())
            Dim Topo_kottext_layer = CallByName(CallByName(CallByName(ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.Fv(), CallType.Get, TextResources.Oq())
            Dim Topo_kottext_position_layer = CallByName(CallByName(CallByName(ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.Fv(), CallType.Get, TextResources.OR())

            ' If there are no KotPtler points, p0 stays at the origin and only the +500 shift
            ' below applies, so a shape at (600, 20) is drawn at (100, 20).
            Dim p0 As Vector = New Vector(0, 0, 0)

            ' p0 takes Y and Z from the first point and X from the largest X of all points. For
            ' example, X values 100, 250, 180 with first Y 40 give p0 = (250, 40) before the
            ' shift.
            If e.KotPtler.Count > 0 Then
                p0 = e.KotPtler(0).utm
                For i = 0 To e.KotPtler.Count - 1
                    If e.KotPtler(i).utm.X > p0.X Then p0.X = e.KotPtler(i).utm.X
                Next
            End If
            ' Pushing the reference 500 units further in X puts every shifted point at least 500
            ' units left of the plan origin. With the example above, a point at X 250 lands at
            ' -500.
            p0.X += 500
            ' This linetype and the text style on the next line are passed to every entity and
            ' label created in this method.
            Dim dikeycizgitipo = CallByName(CallByName(ActiveDoc1, TextResources.FY(), CallType.Get), TextResources.Fy(), CallType.Get, TextResources.FZ())
            Dim textstyle35 = CallByName(CallByName(ActiveDoc1, TextResources.FX(), CallType.Get), TextResources.Fv(), CallType.Get, TextResources.Fx())

            Dim aci As AciColor = New AciColor(256)
            Dim pointlist As New List(Of PolylineVertex)
            ' This test is the same as Count > 0. With no points, the loop is skipped and no
            ' circles are drawn.
            If e.KotPtler.Count - 1 >= 0 Then
                For n = 0 To e.KotPtler.Count - 1
                    Dim pcir = (e.KotPtler(n).utm - p0)
                    Dim r = 0.4
                    ' Each point becomes a filled, bordered circle of radius 0.4 at its shifted
                    ' plan position. Z is forced to 0 so the plan stays flat whatever the survey
                    ' elevation.
                    Dim cir As New Circle(4, GetGlID, New Vector(pcir.X, pcir.Y, 0), r, Topo_profilNoktalari_layer, aci, dikeycizgitipo) With {._Filled = True, ._Fillcolor = New AciColor(1, 1, 1), ._Border = True}
                    cir.BBoxupdate()
                    cir.regen()
                    ' The label sits 2 units to the right of the circle centre, so text of the
                    ' given size clears the 0.4 radius marker.
                    DrawLabel(e.KotPtler(n).label, pcir.X + 2, pcir.Y, 1, 0, Topo_kottext_position_layer, aci, dikeycizgitipo, textstyle35)
                Next
            End If
            'yatay plan layerında kottext atılıyor. bklara denk gelecek şekilde kesişme hattına atılıyor.
            For n = 0 To e.enhsembollist.Count - 1
                Dim sym = e.enhsembollist(n)

                ' The symbol's points are shifted by the same p0 as everything else, so the
                ' outline lines up with the circles and the route.
                For k = 0 To sym.Points.Count - 1
                    Dim p = sym.Points(k).Location - p0
                    vertexObj = New PolylineVertex
                    CallByName(vertexObj, TextResources.[Or](), CallType.Set, New Vector(p.X, p.Y, 0))
                    pointlist.Add(CType(vertexObj, PolylineVertex))
                Next
                ' The outline is built with the closed flag set, from whatever pointlist holds at
                ' this moment, so the Clear at the end of each iteration is what keeps one
                ' symbol's vertices out of the next.
                Dim pp As New PolyLineObj(0, GetGlID, pointlist.ToArray, True, Topo_kottext_layer, aci, False, dikeycizgitipo)

                pp.BBoxupdate()
                pp.regen()
                ' The label goes at the midpoint of the first and second-to-last vertices. For 5
                ' vertices that is between vertices 0 and 3. This indexing needs at least two
                ' points; with one point the index Count - 2 is -1 and the call fails.
                DrawLabel(sym.KesisimhatiAdi, (pointlist(0).Location.X + pointlist(pointlist.Count - 2).Location.X) / 2, (pointlist(0).Location.Y + pointlist(pointlist.Count - 2).Location.Y) / 2, 4, 0, Topo_kottext_layer, aci, dikeycizgitipo, textstyle35)
                pointlist.Clear()
            Next

            Dim TabloDikey_layer = CallByName(CallByName(CallByName(ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.Fv(), CallType.Get, TextResources.OS())
            Dim montajSayfasi As New EnhMontajListesi

            ' Everything to do with e.Direkler, including the table, runs only when KotPtler is
            ' non-empty, because p0 is only meaningful then.
            If e.KotPtler.Length > 0 Then
                Dim direkler = e.Direkler
                ' Emptied here because the symbol loop leaves pointlist empty only if it ran at
                ' least once.
                pointlist.Clear()
                ' One vertex per entry, in list order with Z dropped, gives an open polyline
                ' (closed flag False) for the route through all positions.
                For di = 0 To direkler.Count - 1
                    Dim dn = direkler(di).SomeNokta.utm
                    dn.Z = 0
                    vertexObj = New PolylineVertex
                    CallByName(vertexObj, TextResources.[Or](), CallType.Set, New Vector(dn.X, dn.Y, 0) - p0)
                    pointlist.Add(CType(vertexObj, PolylineVertex))
                Next
                Dim hat As New PolyLineObj(0, GetGlID, pointlist.ToArray, False, Hat_layer, aci, False, dikeycizgitipo)
                hat.BBoxupdate()
                hat.regen()
                pointlist.Clear()
                Dim temelToplam As Double = 0
                Dim kamulastirmaToplam As Double = 0
                Dim kamulastirmaCiz As Boolean = True
                For di = 0 To direkler.Count - 1
                    Dim direk = direkler(di)
                    Dim dp = direk.SomeNokta.utm
                    dp.Z = 0
                    Dim pd = dp - p0
                    Dim cesit = CallByName(direk.TipProje, TextResources.GX(), CallType.Get)
                    ' Three kinds of TipProje get a square with crossed diagonals; every other
                    ' kind gets an approximated circle. Both markers use half-size 1.3, so they
                    ' are the same size on the plan.
                    If cesit = DirekCesitType.Kafes OrElse cesit = DirekCesitType.Demir OrElse cesit = DirekCesitType.Celik Then
                        pointlist.Clear()
                        vertexObj = New PolylineVertex
                        ' The square is 2.6 by 2.6 around pd, listed corner by corner and repeated
                        ' at the first corner so the outline returns to its start.
                        CallByName(vertexObj, TextResources.[Or](), CallType.Set, New Vector(pd.X - 1.3, pd.Y - 1.3, 0))
                        pointlist.Add(CType(vertexObj, PolylineVertex))
                        vertexObj = New PolylineVertex
                        CallByName(vertexObj, TextResources.[Or](), CallType.Set, New Vector(pd.X + 1.3, pd.Y - 1.3, 0))
                        pointlist.Add(CType(vertexObj, PolylineVertex))
                        vertexObj = New PolylineVertex
                        CallByName(vertexObj, TextResources.[Or](), CallType.Set, New Vector(pd.X + 1.3, pd.Y + 1.3, 0))
                        pointlist.Add(CType(vertexObj, PolylineVertex))
                        vertexObj = New PolylineVertex
                        CallByName(vertexObj, TextResources.[Or](), CallType.Set, New Vector(pd.X - 1.3, pd.Y + 1.3, 0))
                        pointlist.Add(CType(vertexObj, PolylineVertex))
                        vertexObj = New PolylineVertex
                        CallByName(vertexObj, TextResources.[Or](), CallType.Set, New Vector(pd.X - 1.3, pd.Y - 1.3, 0))
                        pointlist.Add(CType(vertexObj, PolylineVertex))
                        Dim kare As New PolyLineObj(0, GetGlID, pointlist.ToArray, True, Direk_layer, aci, True, dikeycizgitipo)
                        kare.BBoxupdate()
                        kare.regen()
                        pointlist.Clear()
                        ' The cross is traced bottom-left, top-right, bottom-right, top-left. Its
                        ' segments are both diagonals, and the edges joining them fall on the
                        ' square's right and left sides.
                        pointlist.Clear()
                        vertexObj = New PolylineVertex
                        CallByName(vertexObj, TextResources.[Or](), CallType.Set, New Vector(pd.X - 1.3, pd.Y - 1.3, 0))
                        pointlist.Add(CType(vertexObj, PolylineVertex))
                        vertexObj = New PolylineVertex
                        CallByName(vertexObj, TextResources.[Or](), CallType.Set, New Vector(pd.X + 1.3, pd.Y + 1.3, 0))
                        pointlist.Add(CType(vertexObj, PolylineVertex))
                        vertexObj = New PolylineVertex
                        CallByName(vertexObj, TextResources.[Or](), CallType.Set, New Vector(pd.X + 1.3, pd.Y - 1.3, 0))
                        pointlist.Add(CType(vertexObj, PolylineVertex))
                        vertexObj = New PolylineVertex
                        CallByName(vertexObj, TextResources.[Or](), CallType.Set, New Vector(pd.X - 1.3, pd.Y + 1.3, 0))
                        pointlist.Add(CType(vertexObj, PolylineVertex))
                        Dim capraz As New PolyLineObj(0, GetGlID, pointlist.ToArray, True, Direk_layer, aci, True, dikeycizgitipo)
                        capraz.BBoxupdate()
                        capraz.regen()
                        pointlist.Clear()
                    Else
                        pointlist.Clear()
                        Dim aciDeger As Double = 0
                        ' The angle starts at 0 and grows by pi/16 while it stays at or below
                        ' 2*pi. That gives 32 steps and 32 or 33 vertices, depending on how the
                        ' accumulated floating sum compares with 2*pi at the end. Subtracting the
                        ' sine walks the circle clockwise.
                        Do
                            Dim cx = pd.X + 1.3 * Math.Cos(aciDeger)
                            Dim cy = pd.Y - 1.3 * Math.Sin(aciDeger)
                            vertexObj = New PolylineVertex
                            CallByName(vertexObj, TextResources.[Or](), CallType.Set, New Vector(cx, cy, 0))
                            pointlist.Add(CType(vertexObj, PolylineVertex))
                            aciDeger += Math.PI / 16
                        Loop While aciDeger <= 2 * Math.PI
                        Dim daire As New PolyLineObj(0, GetGlID, pointlist.ToArray, True, Direk_layer, aci, True, dikeycizgitipo)
                        daire.BBoxupdate()
                        daire.regen()
                        pointlist.Clear()
                    End If
                    ' When ayirimvar is False the shown number is DirekNo + 1, so DirekNo 0 is
                    ' labelled 1. Otherwise DirekNo is printed unchanged.
                    If Not EnhProfil.EnhProfil.ayirimvar Then
                        DrawLabel(CStr(direk.DirekNo + 1), pd.X + 6, pd.Y + 0, 3, 0, Direk_text_layer, aci, dikeycizgitipo, textstyle35)
                    Else
                        DrawLabel(CStr(direk.DirekNo), pd.X + 6, pd.Y + 0, 3, 0, Direk_text_layer, aci, dikeycizgitipo, textstyle35)
                    End If
                    ' The type text goes 6 units above the number label, both 6 units right of the
                    ' marker centre.
                    DrawLabel(direk.DirekTipi, pd.X + 6, pd.Y + 6, 3, 0, Direk_text_layer, aci, dikeycizgitipo, textstyle35)
                    ' Angles are dimensioned only at entries that have both a previous and a next
                    ' neighbour, so the first and last entries get none.
                    If di > 0 Then
                        Dim onceki = direkler(di - 1).SomeNokta.utm
                        Dim simdiki = direk.SomeNokta.utm
                        onceki.Z = 0
                        simdiki.Z = 0
                        Dim oncekiYon = (onceki - simdiki).norm()
                        If di < direkler.Count - 1 Then
                            Dim sonraki = direkler(di + 1).SomeNokta.utm
                            sonraki.Z = 0
                            Dim sonrakiYon = (sonraki - simdiki).norm()
                            ' The second argument is 50 times the sum of the two norm()
                            ' directions, a point along the bisector of the turn. If the
                            ' directions are (-1, 0) and (0, 1), it is (-50, 50). The positions
                            ' passed here are unshifted, and p0 goes in separately.
                            AddAngularDimension(p0, 10 * (oncekiYon * 10 + sonrakiYon * 10) / 2, onceki, simdiki, sonraki, direk.DirekAci, Direk_text_layer)
                        End If
                    End If
                    ' All per-span drawing and table rows depend on a next entry, so the last
                    ' entry contributes only its marker and labels.
                    If di < direkler.Count - 1 Then
                        Dim sonrakiDirek = direkler(di + 1)
                        Dim sn = sonrakiDirek.SomeNokta.utm
                        sn.Z = 0
                        Dim snPd = sn - p0
                        ' Adding 90 to the angle between +X and the span direction turns the span
                        ' measurement labels across the span rather than along it.
                        Dim yaziAcisi = GetAngle(New Vector(1, 0, 0), (snPd - pd).norm()) + 90
                        ' The per-span polygon and table row need KamulastirmaPointsUtm. Later
                        ' code reads indices 0 through 7, so at least eight points are expected.
                        If kamulastirmaCiz AndAlso direk.KamulastirmaPointsUtm IsNot Nothing Then
                            For Each kp In direk.KamulastirmaPointsUtm
                                Dim kpd = kp - p0
                                vertexObj = New PolylineVertex
                                CallByName(vertexObj, TextResources.[Or](), CallType.Set, New Vector(kpd.X, kpd.Y, 0))
                                pointlist.Add(CType(vertexObj, PolylineVertex))
                            Next
                            Dim kamPoly As New PolyLineObj(0, GetGlID, pointlist.ToArray, True, Kamulastirma_layer, aci, False, dikeycizgitipo)
                            kamPoly.BBoxupdate()
                            kamPoly.regen()
                            ' Points 1 and 6, and 2 and 5, are joined by straight lines across the
                            ' polygon, splitting it into three bands.
                            DrawLine(1, pointlist(1).Location, pointlist(6).Location, Kamulastirma_layer, aci, dikeycizgitipo)
                            DrawLine(1, pointlist(2).Location, pointlist(5).Location, Kamulastirma_layer, aci, dikeycizgitipo)
                            Dim yaziBoyu = 0.7
                            ' Each crossing line is labelled twice with half its length, at the
                            ' quarter points between each end and the midpoint. For ends (0, 0)
                            ' and (0, 10), yarim1 = 5 and the labels sit at (0, 2.5) and (0, 7.5).
                            Dim yarim1 = (pointlist(1).Location - pointlist(6).Location).Lenght() / 2
                            Dim orta = (pointlist(1).Location + pointlist(6).Location) / 2
                            Dim yaziNokta = (pointlist(1).Location + orta) / 2
                            DrawLabel(CStr(Math.Round(yarim1, 2)), yaziNokta.X, yaziNokta.Y, yaziBoyu, yaziAcisi, Kamulastirma_layer, aci, dikeycizgitipo, textstyle35)
                            yaziNokta = (pointlist(6).Location + orta) / 2
                            DrawLabel(CStr(Math.Round(yarim1, 2)), yaziNokta.X, yaziNokta.Y, yaziBoyu, yaziAcisi, Kamulastirma_layer, aci, dikeycizgitipo, textstyle35)
                            Dim yarim2 = (pointlist(2).Location - pointlist(5).Location).Lenght() / 2
                            orta = (pointlist(2).Location + pointlist(5).Location) / 2
                            yaziNokta = (pointlist(2).Location + orta) / 2
                            DrawLabel(CStr(Math.Round(yarim2, 2)), yaziNokta.X, yaziNokta.Y, yaziBoyu, yaziAcisi, Kamulastirma_layer, aci, dikeycizgitipo, textstyle35)
                            yaziNokta = (pointlist(5).Location + orta) / 2
                            DrawLabel(CStr(Math.Round(yarim2, 2)), yaziNokta.X, yaziNokta.Y, yaziBoyu, yaziAcisi, Kamulastirma_layer, aci, dikeycizgitipo, textstyle35)
                            ' Points 3 and 4 get the same half-length labels even though no line
                            ' is drawn between them here.
                            Dim yarim3 = (pointlist(3).Location - pointlist(4).Location).Lenght() / 2
                            orta = (pointlist(3).Location + pointlist(4).Location) / 2
                            yaziNokta = (pointlist(3).Location + orta) / 2
                            DrawLabel(CStr(Math.Round(yarim3, 2)), yaziNokta.X, yaziNokta.Y, yaziBoyu, yaziAcisi, Kamulastirma_layer, aci, dikeycizgitipo, textstyle35)
                            yaziNokta = (pointlist(4).Location + orta) / 2
                            DrawLabel(CStr(Math.Round(yarim3, 2)), yaziNokta.X, yaziNokta.Y, yaziBoyu, yaziAcisi, Kamulastirma_layer, aci, dikeycizgitipo, textstyle35)
                            pointlist.Clear()
                            ' The rectangle is axis-aligned and centred on pd, with full size
                            ' TemelGenisligiEn by TemelGenisligiBoy. For 4 by 2, the corners are
                            ' pd ± (2, 1).
                            Dim yarimEn = direk.TemelGenisligiEn / 2
                            Dim yarimBoy = direk.TemelGenisligiBoy / 2
                            Dim k1 = pd + New Vector(-yarimEn, -yarimBoy, 0)
                            Dim k2 = pd + New Vector(yarimEn, -yarimBoy, 0)
                            Dim k3 = pd + New Vector(yarimEn, yarimBoy, 0)
                            Dim k4 = pd + New Vector(-yarimEn, yarimBoy, 0)
                            Dim vertex = New PolylineVertex
                            vertex.Location = New Vector(k1.X, k1.Y, 0)
                            pointlist.Add(vertex)
                            vertex = New PolylineVertex
                            vertex.Location = New Vector(k2.X, k2.Y, 0)
                            pointlist.Add(vertex)
                            vertex = New PolylineVertex
                            vertex.Location = New Vector(k3.X, k3.Y, 0)
                            pointlist.Add(vertex)
                            vertex = New PolylineVertex
                            vertex.Location = New Vector(k4.X, k4.Y, 0)
                            pointlist.Add(vertex)
                            Dim temelPoly As New PolyLineObj(0, GetGlID, pointlist.ToArray, True, Direk_layer, aci, False, dikeycizgitipo)
                            temelPoly.BBoxupdate()
                            temelPoly.regen()
                            pointlist.Clear()
                            If Not EnhProfil.EnhProfil.ayirimvar Then
                                ' Each table row sits 6 units below the previous one, starting at
                                ' y = -276 for di = 0. Values tied to the span itself are drawn 3
                                ' units lower, between two rows.
                                DrawScaledLabel(CStr(direk.DirekNo + 1), 885, -276 - di * 6, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                            Else
                                DrawScaledLabel(CStr(direk.DirekNo), 885, -276 - di * 6, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                            End If
                            ' Span values are written only for di < Count - 2, so the span into
                            ' the last entry gets no width or area row, and its areas are left out
                            ' of kamulastirmaToplam.
                            If di < direkler.Count - 2 Then
                                DrawScaledLabel(CStr(Math.Round(direk.DirekSagAciklik, 2)), 897, -276 - di * 6 - 3, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                            End If
                            DrawScaledLabel(direk.DirekTipi, 912, -276 - di * 6, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                            ' The TipProje property is read late-bound with the entry passed as
                            ' the argument. Its X, Y and Z are printed joined by two resource
                            ' separators, and only Z is added to temelToplam.
                            Dim temel As Vector = CType(CallByName(direk.TipProje, TextResources.Os(), CallType.Get, direk), Vector)
                            DrawScaledLabel(CStr(temel.X) & TextResources.lR() & CStr(temel.Y) & TextResources.Ez() & CStr(temel.Z), 933, -276 - di * 6, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                            temelToplam += temel.Z
                            Dim pay As Integer = 2
                            ' The half-width comes from TraversBoyuAlt, or from TraversBoyu when
                            ' TraversBoyuAlt is 0, divided by 100 and then halved. 300 gives 1.5.
                            Dim traversYarim = direk.TraversBoyuAlt / 100 / 2
                            If direk.TraversBoyuAlt = 0 Then
                                traversYarim = direk.TraversBoyu / 100 / 2
                            End If
                            Dim sonrakiTraversYarim = sonrakiDirek.TraversBoyuAlt / 100 / 2
                            If sonrakiDirek.TraversBoyuAlt = 0 Then
                                sonrakiTraversYarim = sonrakiDirek.TraversBoyu / 100 / 2
                            End If
                            DrawScaledLabel(CStr(2 * traversYarim), 955, -276 - di * 6, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                            ' pay adds 2 on each side. With traversYarim 1.5, the column at 955
                            ' shows 3 and the column at 972 shows 2 * (1.5 + 2) = 7.
                            DrawScaledLabel(CStr(2 * (traversYarim + pay)), 972, -276 - di * 6, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                            If di < direkler.Count - 2 Then
                                ' mesafe is the chord 1–6 minus this entry's full width, split
                                ' over both sides. A chord of 10 and width 3 give 3.5, and the
                                ' next column shows 2 * (1.5 + 3.5) = 10, the chord again. The
                                ' unshifted points are fine here because only the length is used.
                                Dim mesafe = ((direk.KamulastirmaPointsUtm(1) - direk.KamulastirmaPointsUtm(6)).Lenght() - 2 * traversYarim) / 2
                                DrawScaledLabel(CStr(Math.Round(mesafe, 2)), 988, -276 - di * 6 - 3, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                                DrawScaledLabel(CStr(Math.Round(2 * (traversYarim + mesafe), 2)), 1002, -276 - di * 6 - 3, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                                ' The far chord 2–5 is measured the same way against the next
                                ' entry's width.
                                mesafe = ((direk.KamulastirmaPointsUtm(2) - direk.KamulastirmaPointsUtm(5)).Lenght() - 2 * sonrakiTraversYarim) / 2
                                DrawScaledLabel(CStr(Math.Round(mesafe, 2)), 1017, -276 - di * 6 - 3, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                                DrawScaledLabel(CStr(Math.Round(2 * (sonrakiTraversYarim + mesafe), 2)), 1032, -276 - di * 6 - 3, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                                ' One four-vertex polyline is reused for three slices of the
                                ' eight-point polygon: 0-1-6-7, 1-2-5-6 and 2-3-4-5. After each
                                ' reassignment, regenVertex runs before CalcAreaNowell reads the
                                ' area.
                                Dim alan As New PolyLineObj()
                                alan.Points = New PolylineVertex(3) {}
                                alan.Points(0).Location = direk.KamulastirmaPointsUtm(0)
                                alan.Points(1).Location = direk.KamulastirmaPointsUtm(1)
                                alan.Points(2).Location = direk.KamulastirmaPointsUtm(6)
                                alan.Points(3).Location = direk.KamulastirmaPointsUtm(7)
                                alan.regenVertex()
                                Dim temel1 As Vector = CType(CallByName(direk.TipProje, TextResources.Os(), CallType.Get, direk), Vector)
                                ' Half of this entry's TipProje Z is taken from the near slice.
                                ' Half of the next entry's Z is taken from the far slice below.
                                ' For slices 40, 100 and 40 with Z values 4 and 6, the results are
                                ' 38, 100 and 37, totalling 175.
                                Dim alan1 = alan.CalcAreaNowell() - temel1.Z / 2
                                alan.Points(0).Location = direk.KamulastirmaPointsUtm(1)
                                alan.Points(1).Location = direk.KamulastirmaPointsUtm(2)
                                alan.Points(2).Location = direk.KamulastirmaPointsUtm(5)
                                alan.Points(3).Location = direk.KamulastirmaPointsUtm(6)
                                alan.regenVertex()
                                Dim alan2 = alan.CalcAreaNowell()
                                alan.Points(0).Location = direk.KamulastirmaPointsUtm(2)
                                alan.Points(1).Location = direk.KamulastirmaPointsUtm(3)
                                alan.Points(2).Location = direk.KamulastirmaPointsUtm(4)
                                alan.Points(3).Location = direk.KamulastirmaPointsUtm(5)
                                alan.regenVertex()
                                Dim temel2 As Vector = CType(CallByName(sonrakiDirek.TipProje, TextResources.Os(), CallType.Get, sonrakiDirek), Vector)
                                Dim alan3 = alan.CalcAreaNowell() - temel2.Z / 2
                                Dim alanToplam = alan1 + alan2 + alan3
                                DrawScaledLabel(CStr(Math.Round(alan1, 2)), 1047, -276 - di * 6 - 3, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                                DrawScaledLabel(CStr(Math.Round(alan2, 2)), 1062, -276 - di * 6 - 3, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                                DrawScaledLabel(CStr(Math.Round(alan3, 2)), 1077, -276 - di * 6 - 3, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                                DrawScaledLabel(CStr(Math.Round(alanToplam, 2)), 1092, -276 - di * 6 - 3, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                                kamulastirmaToplam += alanToplam
                            End If
                        End If
                    End If
                Next
                If kamulastirmaCiz Then
                    ' The totals row sits one row step below the last written row. For 5 entries,
                    ' rows run from -276 to -294, the closing line is at -296 and the totals are
                    ' at -302.
                    DrawScaledLabel(TextResources.OT(), 896, -272 - (direkler.Count - 1) * 6 - 6, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(CStr(Math.Round(temelToplam, 2)), 932, -272 - (direkler.Count - 1) * 6 - 6, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(CStr(Math.Round(kamulastirmaToplam, 2)), 1093, -272 - (direkler.Count - 1) * 6 - 6, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    ' The headers and grid are drawn with colour index 7 instead of the 256 used
                    ' for the plan entities. The title on the next line gets its own AciColor.
                    aci = New AciColor(7)
                    ' The header cells occupy y -254 to -270, between the grid lines at -250 and
                    ' -272, and their x positions match the value columns written in the loop.
                    DrawLabel(TextResources.Ot(), 880, -247, 3, 0, TabloDikey_layer, New AciColor(0, 0, 1), dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.eC(), 885, -265, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.Fh(), 885, -269, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.eC(), 897, -260, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.OU(), 897, -264, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.Ou(), 897, -270, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.eC(), 912, -265, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.Fk(), 912, -269, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.OV(), 932, -258, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.Ov(), 932, -262, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.OW(), 932, -266, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.Ow(), 932, -270, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.kY(), 955, -262, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.OX(), 955, -266, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.Ox(), 955, -270, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.OY(), 972, -265, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.Oy(), 972, -270, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.OZ(), 988, -262, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.Oz(), 988, -266, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.oA(), 988, -270, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.oa(), 1003, -262, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.oB(), 1003, -266, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.Oy(), 1003, -270, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.OZ(), 1017, -262, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.Oz(), 1017, -266, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.ob(), 1017, -270, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.oC(), 1032, -262, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.oc(), 1032, -266, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.Oy(), 1032, -270, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.oD(), 1047, -258, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.OW(), 1047, -262, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.od(), 1047, -266, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.oE(), 1047, -270, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.oe(), 1062, -258, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.OW(), 1062, -262, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.oF(), 1062, -266, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.oE(), 1062, -270, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.[of](), 1077, -258, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.OW(), 1077, -262, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.oG(), 1077, -266, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.oE(), 1077, -270, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.og(), 1070, -254, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.OT(), 1092, -266, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    DrawScaledLabel(TextResources.oE(), 1092, -270, 2, 0, 1, TabloDikey_layer, aci, dikeycizgitipo, textstyle35)
                    ' The two horizontal lines at -250 and -272 enclose the header block. The
                    ' vertical lines run down to the closing line, whose y depends on the number
                    ' of entries.
                    DrawLine(1, New Vector(880, -250, 0), New Vector(1100, -250, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    DrawLine(1, New Vector(880, -272, 0), New Vector(1100, -272, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    DrawLine(1, New Vector(880, -250, 0), New Vector(880, -272 - (direkler.Count - 1) * 6, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    DrawLine(1, New Vector(890, -250, 0), New Vector(890, -272 - (direkler.Count - 1) * 6, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    DrawLine(1, New Vector(905, -250, 0), New Vector(905, -272 - (direkler.Count - 1) * 6, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    DrawLine(1, New Vector(920, -250, 0), New Vector(920, -272 - (direkler.Count - 1) * 6, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    DrawLine(1, New Vector(945, -250, 0), New Vector(945, -272 - (direkler.Count - 1) * 6, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    DrawLine(1, New Vector(965, -250, 0), New Vector(965, -272 - (direkler.Count - 1) * 6, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    DrawLine(1, New Vector(980, -250, 0), New Vector(980, -272 - (direkler.Count - 1) * 6, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    DrawLine(1, New Vector(995, -250, 0), New Vector(995, -272 - (direkler.Count - 1) * 6, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    DrawLine(1, New Vector(1010, -250, 0), New Vector(1010, -272 - (direkler.Count - 1) * 6, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    DrawLine(1, New Vector(1025, -250, 0), New Vector(1025, -272 - (direkler.Count - 1) * 6, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    DrawLine(1, New Vector(1040, -250, 0), New Vector(1040, -272 - (direkler.Count - 1) * 6, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    ' These three dividers start at -260 rather than -250, so the top of the block
                    ' above them stays undivided for the heading placed at x 1070, y -254.
                    DrawLine(1, New Vector(1055, -260, 0), New Vector(1055, -272 - (direkler.Count - 1) * 6, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    DrawLine(1, New Vector(1070, -260, 0), New Vector(1070, -272 - (direkler.Count - 1) * 6, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    DrawLine(1, New Vector(1085, -260, 0), New Vector(1085, -272 - (direkler.Count - 1) * 6, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    DrawLine(1, New Vector(1100, -250, 0), New Vector(1100, -272 - (direkler.Count - 1) * 6, 0), TabloDikey_layer, aci, dikeycizgitipo)
                    ' The closing line sits at -272 - (Count - 1) * 6, the same depth used by
                    ' every vertical line above.
                    DrawLine(1, New Vector(880, -272 - (direkler.Count - 1) * 6, 0), New Vector(1100, -272 - (direkler.Count - 1) * 6, 0), TabloDikey_layer, aci, dikeycizgitipo)
                End If
            End If
        End Sub
    End Module
End Namespace
