' Draws one profile drawing for an ENH_profil: a layered background grid, then a set of marks for
' each crossing symbol. The ground points in KotPtler form a polyline, and each symbol's start and
' end route distances are intersected with it to find a level at each end. Those levels, the
' symbol's h and its Max_izinverilen_DuseyMesafe then fill one list of lower/upper point pairs,
' and every type-specific branch reads its shapes and labels from that list. The layers, text
' style and line type are fetched first through late-bound calls and shared by all drawing steps.
' The vertices list and the col colour are also shared and rewritten as the method goes.
Imports EnhProfil
Imports ObjLib
Imports ProjectText

Namespace Drafting
Partial Module ProfileDrawer

    ''' <summary>
    ''' Every drawing Y is multiplied by hsc and every drawing X by vsc, so a route distance d lands
    ''' at X = d*vsc and an elevation z at Y = (z - TabiiZeminKotuBaslangic)*hsc.
    ''' </summary>
    Private Sub DrawProfile2(ByVal e As ENH_profil)
        ' Each new vertex is held as Object so that its VertexLocation can be set by name through
        ' CallByName before it is cast back to PolylineVertex.
        Dim f As Object
        Dim hsc As Double = e.DikeyOlcek
        Dim vsc As Double = e.YatayOlcek
        Dim labelMaxY As Double = 0.5 'noktanın altında kalacak hat yüksekliği
        ' At least one point is needed, because maxX reads the last one; with a single point the
        ' intersection loops below do not run.
        Dim kotpts As KotPtStructure() = e.KotPtler
        ' col is reused throughout: the grid lines take this value, and each symbol then
        ' overwrites it several times.
        Dim col As New AciColor(256)
        ' One list is reused for every polyline and is cleared before and after each shape, so no
        ' vertices carry over from one shape to the next.
        Dim vertices As New List(Of PolylineVertex)
        ' Each layer comes from reading the layer table off the active document and calling its
        ' add method with a layer name, all by member names held in TextResources; a wrong name
        ' only shows up at run time.
        Dim baseLayer As Object = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerTableOwner, CallType.Get), TextResources.LayerTable, CallType.Get), TextResources.AddMethod, CallType.Get, TextResources.BaseLines)
        Dim baseNoSymfLayer As Object = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerTableOwner, CallType.Get), TextResources.LayerTable, CallType.Get), TextResources.AddMethod, CallType.Get, TextResources.B3NoSymbol)
        Dim baseNamesflayer As Object = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerTableOwner, CallType.Get), TextResources.LayerTable, CallType.Get), TextResources.AddMethod, CallType.Get, TextResources.B3Names)
        Dim axesLayer As Object = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerTableOwner, CallType.Get), TextResources.LayerTable, CallType.Get), TextResources.AddMethod, CallType.Get, TextResources.Axes)
        ' The text style and the line type are fetched the same way; cta is passed to every line,
        ' polyline and label in this method.
        Dim nameTextstyle As Object = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.TextStyleTable, CallType.Get), TextResources.AddMethod, CallType.Get, TextResources.IText)
        Dim cta As Object = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LineTypeTable, CallType.Get), TextResources.LineTypeAddMethod, CallType.Get, TextResources.CenterLine)
        Dim B1, B2, B3, B4 As Object
        ' B1 to B4 receive the four grid densities chosen in the loop below.
        B1 = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerTableOwner, CallType.Get), TextResources.LayerTable, CallType.Get), TextResources.AddMethod, CallType.Get, TextResources.B1Lines)
        B2 = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerTableOwner, CallType.Get), TextResources.LayerTable, CallType.Get), TextResources.AddMethod, CallType.Get, TextResources.B2Lines)
        B3 = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerTableOwner, CallType.Get), TextResources.LayerTable, CallType.Get), TextResources.AddMethod, CallType.Get, TextResources.B3Lines)
        B4 = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerTableOwner, CallType.Get), TextResources.LayerTable, CallType.Get), TextResources.AddMethod, CallType.Get, TextResources.B4Lines)

        'profil çerçevesi
        Dim templatePointReal As New Vector(-114, -141, 0) 'enh profil 0 kot noktasının proje template i üzerindeki gerçek yerleşim noktası
        ' The Double result is rounded into an Integer. For example, a last X of 200.6 gives 200.6
        ' + 15 = 215.6, which becomes 216.
        Dim maxX As Integer = kotpts(kotpts.Count - 1).Gercek_Coord.X + 15
        ' With _gridOriginY 0 this is 0 + 20 = 20.
        Dim maxY As Integer = _gridOriginY + 20
        'grid ekleme
        Dim strokesLayer As Layers
        ' The grid is drawn four times with steps 1, 5, 10 and 50 from the same origin, so a
        ' coarse line is also drawn by each finer pass that reaches its position. For example X =
        ' -64 (-114 + 50) appears on all four layers.
        For k As Integer = 1 To 4
            Dim gridstroke As Integer = 1
            strokesLayer = Nothing
            Select Case k
                Case 1
                    gridstroke = 1
                    strokesLayer = B1
                Case 2
                    gridstroke = 5
                    strokesLayer = B2
                Case 3
                    gridstroke = 10
                    strokesLayer = B3
                Case 4
                    gridstroke = 50
                    strokesLayer = B4
            End Select
            ' The last line is the last step not past maxX. For example, with maxX 216 and step 50
            ' the grid stops at -114 + 300 = 186.
            For i As Double = templatePointReal.X To maxX Step gridstroke
                ' Vertical grid lines run from the template's bottom Y of -141 up to maxY.
                Dim p1 As New Vector(i, templatePointReal.Y, 0)
                Dim p11 As New Vector(i, maxY, 0)
                Dim line As New ObjLib.Line(p1, p11, 0, AppSession.GetGlID, strokesLayer, col, cta, LineWeight.ByLayer)
                ' Each new entity has its bounding box updated and is then regenerated; the same
                ' pair of calls follows every entity created in this method.
                line.BBoxupdate()
                line.regen()
            Next
            ' Horizontal rows also start at -141. With maxY 20 and step 50 they fall at -141, -91,
            ' -41 and 9.
            For i As Double = templatePointReal.Y To maxY Step gridstroke
                Dim p1 As New Vector(templatePointReal.X, i, 0)
                Dim p11 As New Vector(maxX, i, 0)
                Dim line As New ObjLib.Line(p1, p11, 0, AppSession.GetGlID, strokesLayer, col, cta, LineWeight.ByLayer)
                line.BBoxupdate()
                line.regen()
            Next
        Next
        'enh sembol çizimleri
        For i2 As Integer = 0 To e.enhsembollist.Count - 1
            Dim es As Enh_sembol = e.enhsembollist(i2)
            ' Symbols whose start distance equals 100000000, or whose TypeAlt is 315, are not
            ' drawn.
            If es.GuzergahBastanMesafe1 <> 100000000 And es.TypeAlt <> 315 Then
                ' The colour is reset to grey for each symbol, because the previous symbol left it
                ' white or at colour 7.
                col = New AciColor(0.5, 0.5, 0.5)
                Dim index As Double = 0
                Dim indexOK As Boolean = False
                indexOK = True
                ' The ground segments are lifted by index*hsc before intersecting, so each level
                ' found comes out index (0.5) higher than the plain ground at that point.
                index = labelMaxY
                Dim gmesafe As Double = es.GuzergahBastanMesafe1
                Dim gmesafe2 As Double = es.GuzergahBastanMesafe2
                Dim kot As Double = es.Kot
                Dim jUstLimitKotu As Double = e.TabiiZeminKotuBaslangic
                Dim lines(1) As Vector, linesnoformation(1) As Vector
                ' The two levels are set to 0 for each symbol, so if no segment matches the
                ' level is 0.
                Dim ustlimidikeykotu As Double = 0, ustlimidikeykotu2 As Double = 0, intpointz As Double
                Dim intPoint As Vector, parralelExtrakt As Boolean
                ' A vertical probe at X = gmesafe*vsc, reaching from -10000 to 10000, finds the
                ' ground segment below the symbol's start.
                linesnoformation(0) = New Vector(gmesafe * vsc, 10000, 0)
                linesnoformation(1) = New Vector(gmesafe * vsc, -10000, 0)
                ' The loop walks the segments in order and stops at the first intersection inside
                ' the segment bounds. It converts that Y back to an elevation; for example Y 25
                ' with hsc 10 and base 100 gives 102.5.
                For j As Integer = 0 To kotpts.Count - 2
                    lines(0) = kotpts(j).Gercek_Coord + New Vector(0, index, 0) * hsc
                    lines(1) = kotpts(j + 1).Gercek_Coord + New Vector(0, index, 0) * hsc
                    If AppSession.intersection_line_line_no_bbox(lines(0), lines(1), linesnoformation(0), linesnoformation(1), intPoint, parralelExtrakt) Then
                        If AppSession.IntersectionBoundControl(lines(0), lines(1), linesnoformation(0), linesnoformation(1), intPoint) Then
                            intpointz = (intPoint.Y / hsc) + e.TabiiZeminKotuBaslangic
                            ustlimidikeykotu = intpointz
                            Exit For
                        End If
                    End If
                Next
                ' The same search is run at the end distance gmesafe2 and fills ustlimidikeykotu2.
                linesnoformation(0) = New Vector(gmesafe2 * vsc, 10000, 0)
                linesnoformation(1) = New Vector(gmesafe2 * vsc, -10000, 0)
                For j As Integer = 0 To kotpts.Count - 2
                    lines(0) = kotpts(j).Gercek_Coord + New Vector(0, index, 0) * hsc
                    lines(1) = kotpts(j + 1).Gercek_Coord + New Vector(0, index, 0) * hsc
                    If AppSession.intersection_line_line_no_bbox(lines(0), lines(1), linesnoformation(0), linesnoformation(1), intPoint, parralelExtrakt) Then
                        If AppSession.IntersectionBoundControl(lines(0), lines(1), linesnoformation(0), linesnoformation(1), intPoint) Then
                            intpointz = (intPoint.Y / hsc) + e.TabiiZeminKotuBaslangic
                            ustlimidikeykotu2 = intpointz
                            Exit For
                        End If
                    End If
                Next
                ' The span is marked beneath the profile at fixed drawing Y values: a slanted tick
                ' at each end runs from Y -108 to -112 over 10*vsc, joined by a line at -110. With
                ' vsc 1 and gmesafe 40, a tick runs from (45,-108) to (35,-112).
                Dim p21 As New Vector(((gmesafe + 5) * vsc), -108, 0)
                Dim p22 As New Vector(((gmesafe - 5) * vsc), -112, 0)
                Dim line2 As New ObjLib.Line(p21, p22, 0, AppSession.GetGlID, baseNoSymfLayer, col, cta, LineWeight.ByLayer)
                line2.BBoxupdate()
                line2.regen()
                Dim p23 As New Vector(((gmesafe2 + 5) * vsc), -108, 0)
                Dim p24 As New Vector(((gmesafe2 - 5) * vsc), -112, 0)
                Dim line3 As New ObjLib.Line(p23, p24, 0, AppSession.GetGlID, baseNoSymfLayer, col, cta, LineWeight.ByLayer)
                line3.BBoxupdate()
                line3.regen()
                Dim p25 As New Vector(((gmesafe) * vsc), -110, 0)
                Dim p26 As New Vector(((gmesafe2) * vsc), -110, 0)
                Dim line4 As New ObjLib.Line(p25, p26, 0, AppSession.GetGlID, baseNoSymfLayer, col, cta, LineWeight.ByLayer)
                line4.BBoxupdate()
                line4.regen()

                ' Both end levels are raised by h, and the AltCizgiY values add the allowed
                ' vertical distance on top. For example, level 102.5 with h 1 and Max 2 gives
                ' 103.5 and 105.5.
                ustlimidikeykotu += es.h
                ustlimidikeykotu2 += es.h
                Dim AltCizgiY1 As Double = ustlimidikeykotu + es.Max_izinverilen_DuseyMesafe
                Dim AltCizgiY2 As Double = ustlimidikeykotu2 + es.Max_izinverilen_DuseyMesafe
                ' The list holds points in pairs: an even index is a lower point and the following
                ' odd index its upper point. The start pair comes first, then one pair per ground
                ' point inside the span, then the end pair, so the count is always even and at
                ' least 4.
                Dim isaretlproleveri As New List(Of Vector)
                Dim isaretlproleverip As New Vector
                'templatePointReal hem 0 noktasını veriyor 0 noktasının bulunduğu projecti draw alanı kordinatını veriyor gerçek değer olarak.

                'creating two polylines
                '1 soldaki polyline
                isaretlproleverip = New Vector(es.GuzergahBastanMesafe1 * vsc, ((ustlimidikeykotu - e.TabiiZeminKotuBaslangic) * hsc), 0)
                isaretlproleveri.Add(isaretlproleverip)
                isaretlproleverip = New Vector(es.GuzergahBastanMesafe1 * vsc, ((AltCizgiY1 - e.TabiiZeminKotuBaslangic) * hsc), 0)
                isaretlproleveri.Add(isaretlproleverip)
                ' The range is inclusive, so a ground point lying exactly at either end distance
                ' adds a pair at the same X as that end pair.
                For i As Integer = 0 To kotpts.Count - 1
                    If kotpts(i).BastanMesafe >= es.GuzergahBastanMesafe1 AndAlso kotpts(i).BastanMesafe <= es.GuzergahBastanMesafe2 Then
                        Dim offset As Double
                        offset = index
                        If Not indexOK Then offset = 0 'profilin draw alanına düşmesi için kotpt noktasının yeri kullanıyor label,ın üstte kalması için offset ekleniyor.
                        ' For example z 101, h 1, base 100, offset 0.5 and hsc 10 give a lower Y
                        ' of (101+1-100+0.5)*10 = 25, and with Max 2 the upper Y is 45. The offset
                        ' matches the index already carried into the end levels by the lifted
                        ' segments.
                        isaretlproleverip = New Vector(kotpts(i).BastanMesafe * vsc, (((kotpts(i).z + es.h) - e.TabiiZeminKotuBaslangic + offset) * hsc), 0)
                        isaretlproleveri.Add(isaretlproleverip)
                        isaretlproleverip = New Vector(kotpts(i).BastanMesafe * vsc, (((kotpts(i).z + es.h + es.Max_izinverilen_DuseyMesafe) - e.TabiiZeminKotuBaslangic + offset) * hsc), 0)
                        isaretlproleveri.Add(isaretlproleverip)
                    End If
                Next
                '2 sağdaki polyline
                isaretlproleverip = New Vector(es.GuzergahBastanMesafe2 * vsc, ((ustlimidikeykotu2 - e.TabiiZeminKotuBaslangic) * hsc), 0)
                isaretlproleveri.Add(isaretlproleverip)
                isaretlproleverip = New Vector(es.GuzergahBastanMesafe2 * vsc, ((AltCizgiY2 - e.TabiiZeminKotuBaslangic) * hsc), 0)
                isaretlproleveri.Add(isaretlproleverip)

                vertices.Clear()
                ' This is h in drawing units; subtracting it from a point removes the h added
                ' above. With h 1 and hsc 10 it is 10, so a Y of 25 becomes 15.
                Dim labelMaxYReal As Double = es.h * hsc
                Select Case es.TypeAlt
                    ' These types get a closed, filled band: lower points forward, then upper
                    ' points backward, all lowered by labelMaxYReal. A count of 6 gives the order
                    ' 0,2,4,5,3,1, so the outline runs along the bottom and returns along the top
                    ' without crossing. The border is white and the fill grey.
                    Case 306, 307, 317, 318
                        col = New AciColor(1, 1, 1) 'white
                        For k As Integer = 0 To isaretlproleveri.Count - 1 Step 2
                            Dim vertex2 = isaretlproleveri(k)
                            f = New PolylineVertex
                            CallByName(f, TextResources.VertexLocation, CallType.Let, New Vector(vertex2.X, vertex2.Y - labelMaxYReal, 0))
                            vertices.Add(CType(f, PolylineVertex))
                        Next
                        For k As Integer = (isaretlproleveri.Count - 1) To 1 Step -2
                            Dim vertex2 = isaretlproleveri(k)
                            f = New PolylineVertex
                            CallByName(f, TextResources.VertexLocation, CallType.Let, New Vector(vertex2.X, vertex2.Y - labelMaxYReal, 0))
                            vertices.Add(CType(f, PolylineVertex))
                        Next
                        Dim ply As New PolyLineObj(0, AppSession.GetGlID, vertices.ToArray, True, baseLayer, col, True, cta, LineWeight.ByLayer) With {._Fillcolor = New AciColor(0.5, 0.5, 0.5), ._Filled = True, ._Border = True}
                        ply.BBoxupdate()
                        ply.regen()
                        vertices.Clear()
                    Case 305
                        ' Only the start's lower point is passed, not lowered; labelMaxYReal is
                        ' handed over as its own argument.
                        DrawTickMarks(isaretlproleveri(0), vsc, hsc, labelMaxYReal, baseLayer, New AciColor(0, 1, 1), cta)
                    Case 314
                        ' Only k = 0 and k = Count-2 do anything, so the first and last lower
                        ' points are each lowered by labelMaxYReal and passed on.
                        For k As Integer = 0 To isaretlproleveri.Count - 2 Step 2
                            If k = 0 Or k = isaretlproleveri.Count - 2 Then
                                Dim isaretlenmisnokta As Vector
                                If k = 0 Or k > isaretlproleveri.Count - 3 Then
                                    isaretlenmisnokta = New Vector(isaretlproleveri(k).x, isaretlproleveri(k).y - labelMaxYReal, 0)
                                Else
                                    isaretlenmisnokta = New Vector(isaretlproleveri(k).x, isaretlproleveri(k).y - labelMaxYReal, 0)
                                End If
                                DrawTickMarks(isaretlenmisnokta, vsc, hsc, labelMaxYReal, baseLayer, New AciColor(0, 1, 1), cta)
                            End If
                        Next
                    Case 308, 311, 319
                        ' Only the start end is marked here: an open stroke from the start level
                        ' down by labelMaxYReal, then a filled rectangle 2*vsc wide, centred on
                        ' the start X and rising from the start level by Max. With vsc 1 and X 40
                        ' it spans 39 to 41.
                        col = New AciColor(0.5, 0.5, 0.5) 'grey
                        '1 sol sınır
                        f = New PolylineVertex
                        CallByName(f, TextResources.VertexLocation, CallType.Let, New Vector(isaretlproleveri(0).X, ((ustlimidikeykotu - e.TabiiZeminKotuBaslangic) * hsc), 0))
                        vertices.Add(CType(f, PolylineVertex))
                        f = New PolylineVertex
                        CallByName(f, TextResources.VertexLocation, CallType.Let, New Vector(isaretlproleveri(0).X, ((ustlimidikeykotu - e.TabiiZeminKotuBaslangic) * hsc) - labelMaxYReal, 0))
                        vertices.Add(CType(f, PolylineVertex))
                        ' ply is declared here and reused for the rectangle below.
                        Dim ply As New PolyLineObj(0, AppSession.GetGlID, vertices.ToArray, False, baseLayer, col, False, cta, LineWeight.ByLayer)
                        ply.BBoxupdate()
                        ply.regen()
                        vertices.Clear()

                        f = New PolylineVertex
                        CallByName(f, TextResources.VertexLocation, CallType.Let, New Vector(isaretlproleveri(0).X - 1 * vsc, ((ustlimidikeykotu - e.TabiiZeminKotuBaslangic) * hsc), 0))
                        vertices.Add(CType(f, PolylineVertex))
                        f = New PolylineVertex
                        CallByName(f, TextResources.VertexLocation, CallType.Let, New Vector(isaretlproleveri(0).X + 1 * vsc, ((ustlimidikeykotu - e.TabiiZeminKotuBaslangic) * hsc), 0))
                        vertices.Add(CType(f, PolylineVertex))
                        f = New PolylineVertex
                        CallByName(f, TextResources.VertexLocation, CallType.Let, New Vector(isaretlproleveri(0).X + 1 * vsc, ((ustlimidikeykotu - e.TabiiZeminKotuBaslangic + es.Max_izinverilen_DuseyMesafe) * hsc), 0))
                        vertices.Add(CType(f, PolylineVertex))
                        f = New PolylineVertex
                        CallByName(f, TextResources.VertexLocation, CallType.Let, New Vector(isaretlproleveri(0).X - 1 * vsc, ((ustlimidikeykotu - e.TabiiZeminKotuBaslangic + es.Max_izinverilen_DuseyMesafe) * hsc), 0))
                        vertices.Add(CType(f, PolylineVertex))
                        ply = New PolyLineObj(0, AppSession.GetGlID, vertices.ToArray, True, baseLayer, col, True, cta, LineWeight.ByLayer) With {._Fillcolor = New AciColor(0.5, 0.5, 0.5), ._Filled = True, ._Border = True}
                        ply.BBoxupdate()
                        ply.regen()
                        vertices.Clear()
                End Select

                'akma işareti için yaz
                Dim acta As String = TextResources.ICtnYukseklik + CStr(es.h) + TextResources.Vn
                Dim icta As String = TextResources.ActaYukseklik + CStr(es.Max_izinverilen_DuseyMesafe) + TextResources.Vn
                col = New AciColor(1, 1, 1)

                ' All three labels take X at the midpoint between the first and last points, e.g.
                ' 40 and 80 give 60. Their Y counts down from the start's lower point minus
                ' labelMaxYReal: the name at -25, acta at -25 moved 1 to the right, and icta at
                ' -21 moved 1 to the right.
                Dim akmakisim As ObjLib.TextObj = DrawLabel(es.KesisimhatiAdi, (isaretlproleveri(0).X + isaretlproleveri(isaretlproleveri.Count - 1).X) / 2, isaretlproleveri(0).Y - labelMaxYReal - 25, 0.7, 90, baseNamesflayer, col, cta, nameTextstyle)
                Dim akmakotis As ObjLib.TextObj = DrawLabel(acta, (isaretlproleveri(0).X + isaretlproleveri(isaretlproleveri.Count - 1).X) / 2 + 1, isaretlproleveri(0).Y - labelMaxYReal - 23 - 2, 0.7, 90, baseNamesflayer, col, cta, nameTextstyle)
                Dim akmaicomp As ObjLib.TextObj = DrawLabel(icta, (isaretlproleveri(0).X + isaretlproleveri(isaretlproleveri.Count - 1).X) / 2 + 1, isaretlproleveri(0).Y - labelMaxYReal - 21, 0.7, 90, baseNamesflayer, col, cta, nameTextstyle)

                ' The outline is drawn for every type except 308 and 311, so 319 gets both the
                ' rectangle and the outline. Its vertex order is first lower, first upper, the
                ' inner uppers, last upper, last lower, then the inner lowers back to index 0. A
                ' count of 6 gives 0,1,3,5,4,2,0, and a count of 4 gives 0,1,3,2,0 because the
                ' first inner loop does not run. Unlike the band above, these points are not
                ' lowered by labelMaxYReal.
                If es.TypeAlt <> 308 And es.TypeAlt <> 311 Then
                    vertices.Clear()
                    f = New PolylineVertex
                    CallByName(f, TextResources.VertexLocation, CallType.Let, New Vector(isaretlproleveri(0).X, isaretlproleveri(0).Y, 0))
                    vertices.Add(CType(f, PolylineVertex))
                    f = New PolylineVertex
                    CallByName(f, TextResources.VertexLocation, CallType.Let, New Vector(isaretlproleveri(1).X, isaretlproleveri(1).Y, 0))
                    vertices.Add(CType(f, PolylineVertex))
                    For k As Integer = 3 To (isaretlproleveri.Count - 3) Step 2
                        f = New PolylineVertex
                        CallByName(f, TextResources.VertexLocation, CallType.Let, New Vector(isaretlproleveri(k).X, isaretlproleveri(k).Y, 0))
                        vertices.Add(CType(f, PolylineVertex))
                    Next
                    f = New PolylineVertex
                    CallByName(f, TextResources.VertexLocation, CallType.Let, New Vector(isaretlproleveri(isaretlproleveri.Count - 1).X, isaretlproleveri(isaretlproleveri.Count - 1).Y, 0))
                    vertices.Add(CType(f, PolylineVertex))
                    f = New PolylineVertex
                    CallByName(f, TextResources.VertexLocation, CallType.Let, New Vector(isaretlproleveri(isaretlproleveri.Count - 2).X, isaretlproleveri(isaretlproleveri.Count - 2).Y, 0))
                    vertices.Add(CType(f, PolylineVertex))
                    For k As Integer = (isaretlproleveri.Count - 4) To 0 Step -2
                        f = New PolylineVertex
                        CallByName(f, TextResources.VertexLocation, CallType.Let, New Vector(isaretlproleveri(k).X, isaretlproleveri(k).Y, 0))
                        vertices.Add(CType(f, PolylineVertex))
                    Next
                    ' Colour 7 set here stays in col for the hatch and for the route label below.
                    col = New AciColor(7)
                    ' The polyline is created open, but its last vertex repeats the first, so the
                    ' shape handed to the hatch is closed.
                    Dim ply As New PolyLineObj(0, AppSession.GetGlID, vertices.ToArray, False, baseLayer, col, False, cta, LineWeight.ByLayer)
                    ply.BBoxupdate()
                    ply.regen()
                    CreateHatchFromPolyline(ply, baseLayer, col, cta)
                End If
                ' The route section name is centred between gmesafe and gmesafe2 at Y -114. It
                ' takes colour 7 when the outline was drawn and white from the earlier reset
                ' otherwise.
                Dim AkmaGuzergahKesimText As ObjLib.TextObj = DrawLabel(es.KesisimhatiAdi, ((gmesafe + gmesafe2) / 2 * vsc), -114, 1, 90, baseNamesflayer, col, cta, nameTextstyle)
                'gmesafe kesitin baslangıcı gmesafe2 kesitin bitişi
            End If
        Next

    End Sub

End Module
End Namespace
