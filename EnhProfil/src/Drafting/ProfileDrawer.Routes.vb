Option Compare Text

Imports ObjLib
Imports ProjectText

Namespace Drafting
    Partial Module ProfileDrawer

        ''' <summary>
        ''' Refreshes a profile: its ground points are worked out again (level base, point lookup
        ''' by ID, numbering) and it is regenerated. Anything that is not a profile is ignored.
        ''' </summary>
        Public Sub RefreshProfile(ByVal profile As Object)
            Dim e As EnhProfil.ENH_profil = TryCast(profile, EnhProfil.ENH_profil)
            If e Is Nothing Then Exit Sub
            e.KotNoktalariniUTMyeCevir()
            e.regen()
        End Sub

        ''' <summary>
        ''' Redraws the document's routes: each route line is rebuilt through the points its IDs
        ''' name, in route order, and regenerated. IDs with no point are skipped.
        ''' </summary>
        Public Sub UpdateRoutes(ByVal owner As EnhProfil.EnhProfil)
            Routes = AppSession.ActiveDoc1.GuzergahListesi
            If Routes Is Nothing Then Exit Sub
            For Each route As MapGuzergah In Routes
                If route.PolylineObj Is Nothing OrElse route.myPtIDs Is Nothing Then Continue For
                Dim koord As New List(Of PolylineVertex)
                For Each ptId As Integer In route.myPtIDs
                    Dim mappt As MapNokta = EnhProfil.EnhProfil.getPt(CStr(ptId))
                    If mappt IsNot Nothing Then
                        Dim newVert As New PolylineVertex
                        newVert.Location = New Vector(mappt.NoktaEnt._x, mappt.NoktaEnt._y, 0)
                        koord.Add(newVert)
                    End If
                Next
                route.PolylineObj.Points = koord.ToArray
                route.PolylineObj.regenVertex()
                route.PolylineObj.regen()
                route.PolylineObj.BBoxupdate()
            Next
        End Sub

        ''' <summary>
        ''' Fills the profile's point lookups again after the document's point list was cleared:
        ''' every point of every route is looked up in the map view by its ID and entered by ID
        ''' (PointsById) and by its label (PointsByName, the document's point dictionary). The
        ''' route and obstacle lists are taken from the document.
        ''' </summary>
        Public Sub UpdateRouteMap(ByVal mapView As Object)
            If mapView Is Nothing Then Exit Sub
            Routes = AppSession.ActiveDoc1.GuzergahListesi
            PointsByName = AppSession.ActiveDoc1.EnhMapNoktalar
            Obstacles = AppSession.ActiveDoc1.EngelListesi
            If PointsById Is Nothing Then PointsById = New Dictionary(Of Integer, MapNokta)
            If Routes Is Nothing OrElse PointsByName Is Nothing Then Exit Sub
            For Each route As MapGuzergah In Routes
                If route.myPtIDs Is Nothing Then Continue For
                For Each pointId As Integer In route.myPtIDs
                    Dim mapPoint As MapNokta = CallByName(mapView, TextResources.PE(), CallType.Get, pointId)
                    If mapPoint Is Nothing Then Continue For
                    PointsById(mapPoint.NoktaEnt.ID) = mapPoint
                    PointsByName(mapPoint.NoktaEnt.label) = mapPoint
                Next
            Next
        End Sub

    End Module
End Namespace
