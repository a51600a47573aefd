' Finds the route segment nearest to a point by dropping a perpendicular from the point onto each
' pair of consecutive route points and keeping the closest foot that lands inside its segment. The
' results come back through the ByRef parameters, and the return value tells whether any segment
' qualified. Coordinates are taken relative to the map's OrtaPt, except when the points'
' hedef_epsg is 4326.
Imports ObjLib
Imports System.Math
Imports Tao.OpenGl

Namespace EnhProfil
Partial Public Class EnhProfil

    Shared Function GetClosestSegment(seciliGuzergah As MapGuzergah, pt0 As Vector, ByRef intSecPt As Vector, ByRef enyakinindex As Integer, ByRef enyakin As Double, EnhObj As Object, BoundControl As Boolean) As Boolean

        Dim ort As Object = AppSession.ActiveDoc1.Map.OrtaPt
        ' Moves the point into the same OrtaPt-relative frame as the segment ends.
        pt0 = pt0 - CType(ort, Vector)

        enyakin = 100000000000.0
        enyakinindex = 0
        ' This sentinel is checked at the end to tell whether any segment matched.
        intSecPt.X = -1000000000.0

        ' Each pass pairs point i-1 with point i, so enyakinindex holds the segment's end index.
        ' With fewer than two points the loop does not run, and the function returns False.
        For i As Integer = 1 To seciliGuzergah.myPtIDs.Count - 1
            Dim seg_pt1 As MapNokta = getPt(seciliGuzergah.myPtIDs(i - 1))
            Dim seg_pt2 As MapNokta = getPt(seciliGuzergah.myPtIDs(i))


            If Not seg_pt1 Is Nothing And Not seg_pt2 Is Nothing Then
                Dim sp1 As Vector = New Vector(seg_pt1.utmCoord.X, seg_pt1.utmCoord.Y, 0.0) - CType(ort, Vector)
                Dim sp2 As Vector = New Vector(seg_pt2.utmCoord.X, seg_pt2.utmCoord.Y, 0.0) - CType(ort, Vector)

                If seg_pt1.NoktaEnt.hedef_epsg = 4326 Then
                    sp1 = New Vector(seg_pt1.NoktaEnt._x, seg_pt1.NoktaEnt._y, 0.0)
                    sp2 = New Vector(seg_pt2.NoktaEnt._x, seg_pt2.NoktaEnt._y, 0.0)
                End If

                ' The half-width of the band grows with zoom, and the added 0.1 keeps it above
                ' zero.
                Dim t0 As Double = AppSession.ActiveMainform1.ActiveMapWindow_Renamed.GetZoom() + 0.1
                Dim segdir As Vector = (sp2 - sp1).norm()
                Dim segdirPer As Vector = segdir.crossProduct(segdir, New Vector(0.0, 0.0, 1.0))

                Dim sgpt11 As Vector = sp1 + segdirPer * t0
                Dim sgpt12 As Vector = sp1 - segdirPer * t0

                Dim sgpt21 As Vector = sp2 - segdirPer * t0
                Dim sgpt22 As Vector = sp2 + segdirPer * t0

                Dim tquad As Vector() = {sgpt11, sgpt12, sgpt21, sgpt22}
                Dim testpt As Vector = pt0
                ' A 4326 route is measured in its points' own frame, so the point is not shifted either.
                If seg_pt1.NoktaEnt.hedef_epsg = 4326 Then testpt = pt0 + CType(ort, Vector)

                ' When BoundControl is False, every segment is projected without the band test.
                If AppSession.TestPtinPolygon(tquad, testpt) Or BoundControl = False Then

                    Dim Div As Double = (Pow(sp2.Y - sp1.Y, 2) + Pow(sp2.X - sp1.X, 2))
                    ' Example: sp1 (0,0), sp2 (10,0), testpt (3,4) gives Div=100 and IntX=-0.4, so
                    ' the foot is (3,0).
                    Dim IntX As Double = ((sp2.Y - sp1.Y) * (testpt.X - sp1.X) - (sp2.X - sp1.X) * (testpt.Y - sp1.Y)) / Div
                    Dim pX As Double = testpt.X - IntX * (sp2.Y - sp1.Y)
                    Dim pY As Double = testpt.Y + IntX * (sp2.X - sp1.X)
                    Dim intSecPoint As New Vector(pX, pY, 0.0)


                    Dim l As Double = (sp2 - sp1).Lenght()
                    Dim l1 As Double = (intSecPoint - sp1).Lenght()
                    Dim l2 As Double = (intSecPoint - sp2).Lenght()

                    ' The foot lies on the segment only when l1+l2 equals l. In the example,
                    ' 3+7=10. Coincident points make Div zero, the values become NaN, and this
                    ' test fails.
                    If Abs(l - (l1 + l2)) < 0.001 Then
                        Dim enKsa As Double = (testpt - New Vector(pX, pY, 0.0)).Lenght()


                        ' Because the test is strict, a tie keeps the earlier segment.
                        If enKsa < enyakin Then
                            enyakin = enKsa
                            enyakinindex = i
                            intSecPt = New Vector(pX, pY, 0.0)
                        End If
                    End If
                End If
            End If
        Next

        If intSecPt.X <> -1000000000.0 Then
            Return True
        End If

        Return False
    End Function

End Class
End Namespace
