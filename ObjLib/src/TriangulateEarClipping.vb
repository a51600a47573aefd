''' <summary>
''' Triangulates planar contours by ear clipping and returns triangles as references to contour
''' vertices, not coordinates. Both methods pick the region with the largest RegionArea as the outer
''' boundary and wrap its points in PtOzel records that carry a running unique index. They reverse
''' that list when CalcNormalPolygon reports a negative Z. Triangulate uses only that region, while
''' Triangulate_with_region first splices every other region into it through a bridge to the nearest
''' available vertex, giving one merged ring. Both then cut off convex corners with no points inside
''' until three points remain, and convert the triozel corners into TriangleEski records.
''' </summary>
Public Class TriangulateEarClipping
    ' Goes between the numbers of a vertex key (contour, child contour, vertex).
    Private Const seperator As String = "seperator"


    ''' <summary>
    ''' Keeps the full PtOzel corners of each cut triangle until the end, so the vertex and contour
    ''' numbers are still there when the output is built.
    ''' </summary>
    Structure triozel
        Dim corner1 As PtOzel
        Dim corner2 As PtOzel
        Dim corner3 As PtOzel
    End Structure
    ''' <summary>
    ''' Uses only the largest-area region, so any other region in the collection is ignored. Returns
    ''' Nothing when that region has more than 1000 vertices. Otherwise it returns at most n - 2
    ''' triangles for n vertices: each ear adds one triangle and removes one vertex, and collinear
    ''' corners are removed without adding a triangle.
    ''' </summary>
    Public Shared Function Triangulate(ByVal regions As Collection) As List(Of TriangleEski)

        Dim norm As Vector
        Dim ponits_ As New ArrayList
        Dim ozelnoktalar As New List(Of PtOzel)
        Dim ft As Integer = 0

        ' The collection is 1-based, hence 1 To Count. Any real area beats the starting value, and
        ' on equal areas the first region found is kept.
        Dim bounded_area As Double = -10000000
        Dim bounded_region As Integer = 1
        For i As Integer = 1 To regions.Count
            Dim regionError As reginfo = regions.Item(i)
            If regionError.RegionArea > bounded_area Then
                bounded_region = i
                bounded_area = regionError.RegionArea
            End If
        Next

        ' Runs once, for the chosen region only. VertexNo is the point's position in SegmentPtler.
        ' The index taken from ft is unique and is what the clipping loop uses to remove points.
        For i As Integer = bounded_region To bounded_region
            Dim regionError As reginfo = regions.Item(i)
            norm = norm.CalcNormalPolygon(regionError.SegmentPtler)
            For k As Integer = 0 To regionError.SegmentPtler.Count - 1
                Dim OzelNokta As New PtOzel
                OzelNokta.pt = regionError.SegmentPtler(k)
                OzelNokta.ContourNo = regionError.RegionNo
                OzelNokta.ChildContourNo = regionError.ChildRegionNo
                OzelNokta.VertexNo = k
                OzelNokta.index = ft
                ft += 1
                ozelnoktalar.Add(OzelNokta)
            Next
            ' Reversing after numbering keeps each point's own VertexNo: points 0,1,2,3 become the
            ' sequence 3,2,1,0 with their labels unchanged.
            If (norm.Z < 0.0) Then
                ozelnoktalar.Reverse()
            End If
        Next

        ' Callers get Nothing here, not an empty list, and must check for it.
        If ozelnoktalar.Count > 1000 Then
            Return Nothing
        End If
        ' This ArrayList is the working ring that shrinks as corners are removed, while
        ' ozelnoktalar stays whole.
        For Each vec As PtOzel In ozelnoktalar
            ponits_.Add(vec)
        Next


        Dim normal As Vector
        Dim indexesto_remove As New ArrayList
        Dim triangles As New List(Of triozel)
        Dim control As Integer = 0
        Do While ponits_.Count >= 3
            indexesto_remove.Clear()
            Dim j, k As PtOzel

            ' When exactly three points are left, they form the last triangle and clipping ends.
            For i As Integer = 0 To ponits_.Count - 1
                If ponits_.Count = 3 Then
                    Dim triangle As New triozel()


                    triangle.corner1 = CType(ponits_.Item(0), PtOzel)
                    triangle.corner2 = CType(ponits_.Item(1), PtOzel)
                    triangle.corner3 = CType(ponits_.Item(2), PtOzel)
                    triangles.Add(triangle)

                    Exit Do

                End If
                ' VB fixes the For limit when the pass starts. After removals the ring is shorter,
                ' so this guard ends the pass once i runs past its new end.
                If i > ponits_.Count - 1 Then Exit For
                Dim iOzelNokta As PtOzel = CType(ponits_.Item(i), PtOzel)

                ' The corner wraps around the ring. With 5 points, i = 3 gives j = item 4 and k =
                ' item 0, and i = 4 gives j = item 0 and k = item 1.
                If i + 1 < ponits_.Count Then
                    j = CType(ponits_.Item(i + 1), PtOzel)
                    If i + 2 < ponits_.Count Then
                        k = CType(ponits_.Item(i + 2), PtOzel)
                    Else
                        k = CType(ponits_.Item(0), PtOzel)
                    End If
                Else
                    j = CType(ponits_.Item(0), PtOzel)
                    k = CType(ponits_.Item(1), PtOzel)
                End If

                ' Because the ring runs in positive-Z order, the sign of this corner normal's Z
                ' separates convex corners from reflex ones.
                normal = normal.CalcNormal(iOzelNokta.pt, j.pt, k.pt)

                ' A Z smaller than 0.01 in size counts as a straight corner: j is dropped and no
                ' triangle is made. Values that small are caught here, so the ElseIf only admits Z
                ' of 0.01 or more. A corner with Z of -0.01 or less is reflex and is left for a
                ' later pass.
                If System.Math.Abs(normal.Z) < 0.01 Then
                    indexesto_remove.Add(j.index)

                ElseIf normal.Z > -0.000001 Then

                    Dim npts(2) As Vector
                    npts(0) = iOzelNokta.pt
                    npts(1) = j.pt
                    npts(2) = k.pt
                    Dim triangledışındami As Boolean = False
                    ' Each remaining point is tested against the corner triangle, and any True
                    ' result rejects this corner as an ear.
                    For m As Integer = 0 To ponits_.Count - 1
                        If Class1.TestPtinPolygon(npts, ponits_.Item(m).pt) = True Then
                            triangledışındami = True


                            Exit For
                        End If
                    Next
                    ' An accepted ear removes its middle point j and records the triangle in i, j,
                    ' k order.
                    If triangledışındami = False Then
                        indexesto_remove.Add(j.index)
                        Dim new_triangle As New triozel()
                        new_triangle.corner1 = iOzelNokta
                        new_triangle.corner2 = j
                        new_triangle.corner3 = k
                        triangles.Add(new_triangle)
                    End If

                End If
                ' Points are removed by their unique index, not by coordinates or VertexNo, so the
                ' bridge copies made in Triangulate_with_region are removed one at a time.
                ' Rebuilding the list keeps the ring order.
                If indexesto_remove.Count > 0 Then
                    Dim newPtls As New ArrayList

                    For Each pv As PtOzel In ponits_


                        If Not (indexesto_remove.Contains(pv.index)) Then
                            newPtls.Add(pv)
                        End If
                    Next
                    ponits_ = newPtls
                    newPtls = Nothing
                    ' This restarts the scan on the shortened ring; the Next then moves i to 1
                    ' before the next corner is checked.
                    i = 0

                    ' Fewer than three points cannot form a triangle, so control goes straight to
                    ' building the output.
                    If ponits_.Count < 3 Then GoTo FinishTriangulation


                    indexesto_remove.Clear()
                End If

            Next
            ' control counts passes over the whole run and is never reset. With 5 points left and
            ' no ear found, it reaches 6 at the end of the seventh pass and the loop stops,
            ' keeping the triangles found so far.
            If control > ponits_.Count Then
                Exit Do

            Else
                control += 1
            End If

        Loop

FinishTriangulation:
        ponits_ = Nothing
        ' Coordinates and index are dropped. Each corner becomes VertexNo, ContourNo and
        ' ChildContourNo, so a bridge copy maps back to the same source vertex as the point it
        ' copies.
        Dim michTriangles As New List(Of TriangleEski)
        For Each iTriangle As triozel In triangles
            Dim tri As New TriangleEski


            tri.P1 = iTriangle.corner1.VertexNo
            tri.P2 = iTriangle.corner2.VertexNo
            tri.P3 = iTriangle.corner3.VertexNo

            tri.P1_Obj = iTriangle.corner1.ContourNo
            tri.P2_Obj = iTriangle.corner2.ContourNo
            tri.P3_Obj = iTriangle.corner3.ContourNo

            tri.P1_child_Obj = iTriangle.corner1.ChildContourNo
            tri.P2_child_Obj = iTriangle.corner2.ChildContourNo
            tri.P3_child_Obj = iTriangle.corner3.ChildContourNo

            michTriangles.Add(tri)
        Next

        Return michTriangles
    End Function

    ''' <summary>
    ''' Treats the largest-area region as the outer boundary and every other region as a hole joined
    ''' into it by a bridge. This method has no 1000-vertex limit.
    ''' </summary>
    Public Shared Function Triangulate_with_region(ByVal regions As Collection) As List(Of TriangleEski)
        Dim michTriangles As New List(Of TriangleEski)

        Dim norm As Vector
        Dim holeNormal As Vector

        Dim ponits_ As New ArrayList
        Dim ozelnoktalar As New List(Of PtOzel)
        Dim ft As Integer = 0

        Dim bounded_area As Double = -10000000
        Dim bounded_region As Integer = 1
        For i As Integer = 1 To regions.Count
            Dim regionError As reginfo = regions.Item(i)
            If regionError.RegionArea > bounded_area Then
                bounded_region = i
                bounded_area = regionError.RegionArea
            End If
        Next
        ' sıracandidate is the bridge end's position in the merged ozelnoktalar list, and
        ' sıracandidate2 is its position in the current hole's list.
        Dim sıracandidate, sıracandidate2 As Integer

        For i As Integer = bounded_region To bounded_region
            Dim regionError As reginfo = regions.Item(i)
            norm = norm.CalcNormalPolygon(regionError.SegmentPtler)
            For k As Integer = 0 To regionError.SegmentPtler.Count - 1
                Dim OzelNokta As New PtOzel
                OzelNokta.pt = regionError.SegmentPtler(k)
                OzelNokta.ContourNo = regionError.RegionNo
                OzelNokta.ChildContourNo = regionError.ChildRegionNo
                OzelNokta.VertexNo = k
                OzelNokta.index = ft
                ft += 1
                ozelnoktalar.Add(OzelNokta)
            Next
            If (norm.Z < 0.0) Then
                ozelnoktalar.Reverse()
            End If
        Next
        ' Holds the key strings of vertices already used as bridge ends, so a later hole cannot
        ' bridge through the same vertex again.
        Dim ByteArray_degistokenlı As New ArrayList

        ' Holes are merged in collection order. Because ozelnoktalar grows with each merge, a
        ' later hole can bridge to a vertex of an earlier hole.
        For i As Integer = 1 To regions.Count
            If i <> bounded_region Then
                Dim regionBağlanacak As reginfo = regions.Item(i)
                Dim byteListesignlı As New ArrayList
                For k As Integer = 0 To regionBağlanacak.SegmentPtler.Count - 1
                    Dim OzelNokta As New PtOzel
                    OzelNokta.pt = regionBağlanacak.SegmentPtler(k)
                    OzelNokta.ContourNo = regionBağlanacak.RegionNo
                    OzelNokta.ChildContourNo = regionBağlanacak.ChildRegionNo
                    OzelNokta.VertexNo = k
                    OzelNokta.index = ft
                    ft += 1
                    byteListesignlı.Add(OzelNokta)
                Next
                holeNormal = holeNormal.CalcNormalPolygon(regionBağlanacak.SegmentPtler)

                ' The hole is first put in the same positive-Z order as the outer ring; the splice
                ' below then walks it backwards.
                If (holeNormal.Z < 0.0) Then
                    byteListesignlı.Reverse()
                End If
                ' This is a brute-force search for the closest unused pair of hole point and
                ' merged-ring point, checking every pair. minDistance starts large enough that the
                ' first distance found replaces it.
                Dim minDistance As Double = 1000000000000
                For j As Integer = 0 To byteListesignlı.Count - 1
                    If Not ByteArray_degistokenlı.Contains(byteListesignlı(j).ContourNo & seperator & byteListesignlı(j).ChildContourNo & seperator & byteListesignlı(j).VertexNo) Then

                        For k As Integer = 0 To ozelnoktalar.Count - 1
                            If Not ByteArray_degistokenlı.Contains(ozelnoktalar(k).ContourNo & seperator & ozelnoktalar(k).ChildContourNo & seperator & ozelnoktalar(k).VertexNo) Then
                                Dim vec1 As Vector
                                vec1 = ozelnoktalar(k).pt - CType(byteListesignlı(j).pt, Vector)
                                Dim distance As Double = vec1.Lenght
                                If distance < minDistance Then
                                    sıracandidate = k
                                    sıracandidate2 = j
                                    minDistance = distance

                                End If
                            End If

                        Next
                    End If
                Next

                ' regbitis is declared as Object, so the member accesses on it below are
                ' late-bound.
                Dim regbaslar As PtOzel = ozelnoktalar(sıracandidate)

                Dim regbitis As Object = byteListesignlı(sıracandidate2)
                ByteArray_degistokenlı.Add(regbaslar.ContourNo & seperator & regbaslar.ChildContourNo & seperator & regbaslar.VertexNo)
                ByteArray_degistokenlı.Add(regbitis.ContourNo & seperator & regbitis.ChildContourNo & seperator & regbitis.VertexNo)
                ' Inserts the hole points from the bridge point down to 0 and then from the last
                ' point back toward the bridge, each after the previous one. This walks the hole
                ' in reverse list order, starting at its bridge point.
                For p As Integer = sıracandidate2 To 0 Step -1
                    ozelnoktalar.Insert(sıracandidate + 1, byteListesignlı(p))
                    sıracandidate += 1
                Next
                For p As Integer = byteListesignlı.Count - 1 To sıracandidate2 + 1 Step -1
                    ozelnoktalar.Insert(sıracandidate + 1, byteListesignlı(p))
                    sıracandidate += 1
                Next

                ' The two bridge ends are copied with fresh index values, so the ring passes
                ' through them twice and the bridge closes as two edges.
                Dim yeniregbaslar As New PtOzel
                yeniregbaslar.pt = regbaslar.pt
                yeniregbaslar.ContourNo = regbaslar.ContourNo
                yeniregbaslar.ChildContourNo = regbaslar.ChildContourNo
                yeniregbaslar.VertexNo = regbaslar.VertexNo
                yeniregbaslar.index = ft
                ft += 1
                ozelnoktalar.Insert(sıracandidate + 1, yeniregbaslar)
                Dim yeniregbitis As New PtOzel
                yeniregbitis.pt = regbitis.pt
                yeniregbitis.ContourNo = regbitis.ContourNo
                yeniregbitis.ChildContourNo = regbitis.ChildContourNo
                yeniregbitis.VertexNo = regbitis.VertexNo
                yeniregbitis.index = ft
                ft += 1
                ' Inserted at the same slot, the hole-end copy comes before the outer copy. With
                ' outer point O5 and hole H0..H3 bridged at H1, the ring reads O5, H1, H0, H3, H2,
                ' H1', O5', O6.
                ozelnoktalar.Insert(sıracandidate + 1, yeniregbitis)
            End If
        Next

        ' The key list is only needed while bridging and is released before clipping.
        ByteArray_degistokenlı = Nothing


        ' From here on, clipping and conversion work as in Triangulate, but on the merged ring.
        For Each vec As PtOzel In ozelnoktalar
            ponits_.Add(vec)
        Next


        Dim normal As Vector
        Dim indexesto_remove As New ArrayList
        Dim triangles As New List(Of triozel)
        Dim control As Integer = 0
        Do While ponits_.Count >= 3
            indexesto_remove.Clear()
            Dim j, k As PtOzel

            For i As Integer = 0 To ponits_.Count - 1
                If ponits_.Count = 3 Then
                    Dim triangle As New triozel()


                    triangle.corner1 = CType(ponits_.Item(0), PtOzel)
                    triangle.corner2 = CType(ponits_.Item(1), PtOzel)
                    triangle.corner3 = CType(ponits_.Item(2), PtOzel)
                    triangles.Add(triangle)

                    Exit Do

                End If
                If i > ponits_.Count - 1 Then Exit For
                Dim iOzelNokta As PtOzel = CType(ponits_.Item(i), PtOzel)

                If i + 1 < ponits_.Count Then
                    j = CType(ponits_.Item(i + 1), PtOzel)
                    If i + 2 < ponits_.Count Then
                        k = CType(ponits_.Item(i + 2), PtOzel)
                    Else
                        k = CType(ponits_.Item(0), PtOzel)
                    End If
                Else
                    j = CType(ponits_.Item(0), PtOzel)
                    k = CType(ponits_.Item(1), PtOzel)
                End If

                normal = normal.CalcNormal(iOzelNokta.pt, j.pt, k.pt)

                If System.Math.Abs(normal.Z) < 0.01 Then
                    indexesto_remove.Add(j.index)

                ElseIf normal.Z > -0.000001 Then

                    Dim npts(2) As Vector
                    npts(0) = iOzelNokta.pt
                    npts(1) = j.pt
                    npts(2) = k.pt
                    Dim triangledışındami As Boolean = False
                    For m As Integer = 0 To ponits_.Count - 1
                        If Class1.TestPtinPolygon(npts, ponits_.Item(m).pt) = True Then
                            triangledışındami = True


                            Exit For
                        End If
                    Next
                    If triangledışındami = False Then
                        indexesto_remove.Add(j.index)
                        Dim new_triangle As New triozel()
                        new_triangle.corner1 = iOzelNokta
                        new_triangle.corner2 = j
                        new_triangle.corner3 = k
                        triangles.Add(new_triangle)
                    End If

                End If
                If indexesto_remove.Count > 0 Then
                    Dim newPtls As New ArrayList

                    For Each pv As PtOzel In ponits_


                        If Not (indexesto_remove.Contains(pv.index)) Then
                            newPtls.Add(pv)
                        End If
                    Next
                    ponits_ = newPtls
                    newPtls = Nothing
                    i = 0

                    If ponits_.Count < 3 Then GoTo FinishTriangulation


                    indexesto_remove.Clear()
                End If

            Next
            ' This is the same pass limit as in Triangulate: control is never reset, so clipping
            ' stops once it exceeds the number of remaining points.
            If control > ponits_.Count Then

                Exit Do

            Else
                control += 1
            End If

        Loop

FinishTriangulation:
        ponits_ = Nothing


        ' Bridge copies carry their source point's numbers, so triangles touching a bridge refer
        ' back to the original outer or hole vertex.
        For Each iTriangle As triozel In triangles
            Dim tri As New TriangleEski


            tri.P1 = iTriangle.corner1.VertexNo
            tri.P2 = iTriangle.corner2.VertexNo
            tri.P3 = iTriangle.corner3.VertexNo

            tri.P1_Obj = iTriangle.corner1.ContourNo
            tri.P2_Obj = iTriangle.corner2.ContourNo
            tri.P3_Obj = iTriangle.corner3.ContourNo

            tri.P1_child_Obj = iTriangle.corner1.ChildContourNo
            tri.P2_child_Obj = iTriangle.corner2.ChildContourNo
            tri.P3_child_Obj = iTriangle.corner3.ChildContourNo

            michTriangles.Add(tri)
        Next
        Return michTriangles
    End Function

End Class
