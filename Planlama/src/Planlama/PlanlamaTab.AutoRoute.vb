' Builds a route automatically from the point entities on visible, unfrozen layers, and can also
' append one point to an existing route. otomatik_guzergah_ciz takes or creates the first route in
' ActiveDoc1.MapGuzergahs and clears its point IDs. It then collects points and a route polyline
' and fills the IDs in fixed stages: start points, finish points, the nearest-neighbour chain from
' GuzergahPtEkle_Some, then GuzergahPtEkle_Point2, redrawing the polyline after each stage. The
' order matters because GuzergahPtEkle_Some reads index 0 as the start and index 1 as the finish.
' Both entry points end by updating the route list and redrawing the current map.
Imports System.Runtime.InteropServices
Imports ObjLib
Imports ObjLib.DocumentHost

Namespace Planlama
Partial Class PlanlamaTab
    Inherits System.Windows.Forms.Form

    Sub otomatik_guzergah_ciz()

        ' Adds layer_guzergah to the document only when it is missing, so repeated runs do not add
        ' it again.
        If Not ActiveDoc1 Is Nothing AndAlso ActiveDoc1.Document.Layers().IsItemInList(layer_guzergah) = False Then
            classplanlama.addLayer(layer_guzergah, New AciColor(1, 1, 0), LineWeight.W70,
                     ActiveDoc1.getTypeValue(1))
        End If

        If Not ActiveDoc1 Is Nothing Then

            Dim curMap = ActiveMainform1.CurrentMap
            Dim selTool = ActiveMainform1.selectedTool

            ' The three collections are created together, and only when the route list is missing,
            ' so an existing PointsHashTable and MapEngels are kept across runs.
            If ActiveDoc1.MapGuzergahs Is Nothing Then
                ActiveDoc1.MapGuzergahs = New List(Of MapGuzergah)
                ActiveDoc1.PointsHashTable = New Dictionary(Of String, MapNokta)
                ActiveDoc1.MapEngels = New List(Of MapEngel)
            End If

            ActiveDoc1.MapGuzergahs.clearEntLists()


            'yeni olustur / veya olanı update et.
            '1- Secili olani olustur/yada update et.
            Dim seciliGuzergah As MapGuzergah = Nothing

            ' An existing first route is reused with its IDs cleared, so the stages below rebuild
            ' it from scratch; otherwise the current map is asked for a selected route, and a
            ' route it yields with no points stops the run.
            If ActiveDoc1.MapGuzergahs.Count > 0 Then
                seciliGuzergah = ActiveDoc1.MapGuzergahs(0)
                seciliGuzergah.myPtIDs.Clear()
            Else
                curMap.getSecilen_guzergah_current()
                If ActiveDoc1.MapGuzergahs.Count > 0 Then
                    seciliGuzergah = ActiveDoc1.MapGuzergahs(0)
                    If seciliGuzergah.myPtIDs.Count = 0 Then
                        MsgBox("Sectiginiz yolda nokta bulunmamaktadir. ")
                        Exit Sub
                    End If
                    seciliGuzergah.myPtIDs.Clear()
                Else
                    ' No route exists at all, so a fresh one with an empty ID list is registered
                    ' through ayisiraVer.
                    seciliGuzergah = New MapGuzergah
                    seciliGuzergah.myPtIDs = New List(Of Integer)()
                    ActiveDoc1.MapGuzergahs.ayisiraVer(seciliGuzergah)
                End If
            End If


            '2 - filtreye uygun nokta layerları sec
            'layerlarda dolas. filtreye uyanlar ekle.
            Dim seciliGuzergahEnt As PolyLineObj = Nothing
            Dim seciliEntler = ActiveDoc1.Document.Selection.Entities
            Dim secilinoktalarList = New List(Of PointEnt)

            ' Only visible, unfrozen layers are scanned, so points on hidden or frozen layers
            ' never join the route.
            For Each mylayer As Layers In ActiveDoc1.Document.Layers.CollectionLayers
                If mylayer.IsVisible = True And mylayer.isFrozen = False Then
                    For Each entPtr As IntPtr In mylayer.CollectionEntities
                        ' Layer entities are held as GCHandle pointers; the handle's Target gives
                        ' back the managed entity object.
                        Dim entHandle As GCHandle = GCHandle.FromIntPtr(entPtr)
                        Dim myEnt As Entity = entHandle.Target
                        Select Case myEnt.Type
                            Case EntityType.Point 'point
                                secilinoktalarList.Add(myEnt)

                            Case EntityType.PolyLine

                                ' Only the first route-type polyline found is kept; later ones are
                                ' ignored.
                                If seciliGuzergahEnt Is Nothing Then
                                    If myEnt.TypeAlt = EntityType.enh_guzergah Or myEnt.TypeAlt = EntityType.enh_guzergah Then
                                        seciliGuzergahEnt = myEnt
                                    End If
                                End If


                        End Select
                    Next
                End If
            Next
            ' With no route polyline on the scanned layers, GetYeniGuzergahEnt supplies one for
            ' this route.
            If seciliGuzergahEnt Is Nothing Then
                seciliGuzergahEnt = GetYeniGuzergahEnt(seciliGuzergah)
            End If

            seciliGuzergah.PolylineObj = seciliGuzergahEnt

            ' Every point whose label contains the start text is added, in layer order; zero start
            ' points ends the run at the check below.
            GuzergahPtEkle_Bas(seciliGuzergah, secilinoktalarList) 'yol.
            seciliGuzergah_update(seciliGuzergah, seciliGuzergahEnt) 'cizgi

            If seciliGuzergah.myPtIDs.Count = 0 Then
                MsgBox("Cizgilere bağlanarak basi olusturmali. ")
                Exit Sub
            End If

            ' Finish points are appended after the start points, so with exactly one start point
            ' index 1 is the first finish found; with two start points index 1 is a start and the
            ' check below rejects the route.
            GuzergahPtEkle_Bit(seciliGuzergah, secilinoktalarList) 'yol.
            seciliGuzergah_update(seciliGuzergah, seciliGuzergahEnt) 'cizgi

            ' The second ID must be a finish-labelled point, else no finish was found.
            If seciliGuzergah.myPtIDs.Count < 2 OrElse
                Not secilinoktalarList.Exists(Function(p) p.ID = seciliGuzergah.myPtIDs(1) AndAlso p.label.Contains("Bitir")) Then
                MsgBox("Cizgilere bağlanarak sonu olusturmali.")
                Exit Sub
            End If
            ' Replaces the ID list with the start, the ordered intermediate points and the finish;
            ' any start or finish IDs beyond the first two are dropped.
            GuzergahPtEkle_Some(seciliGuzergah, secilinoktalarList, curMap) 'yol.
            seciliGuzergah_update(seciliGuzergah, seciliGuzergahEnt) 'cizgi

            GuzergahPtEkle_Point2(seciliGuzergah, secilinoktalarList, curMap)
            seciliGuzergah_update(seciliGuzergah, seciliGuzergahEnt)

            ActiveDoc1.MapGuzergahs.updateGuzergah1(seciliGuzergah)

            ' Index 0 matches the route taken from position 0 of the list above.
            ActiveDoc1.MapGuzergahs.ilkyapVegeceriyap1(0, seciliGuzergah)

            curMap.updateCizim1()
            secilinoktalarList = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Appends one point to the first existing route through GuzergahPtEkle_nokta and redraws it.
    ''' Nothing happens when there is no route or no polyline is passed, and a route without points
    ''' shows a message and stops.
    ''' </summary>
    Sub guzergaha_yeni_pt_ekle(ByVal seciliGuzergahEnt As PolyLineObj, point1 As PointEnt)


        If Not ActiveDoc1 Is Nothing AndAlso ActiveDoc1.Document.Layers().IsItemInList(layer_guzergah) = False Then
            classplanlama.addLayer(layer_guzergah, New AciColor(1, 1, 0), LineWeight.W70,
                     ActiveDoc1.getTypeValue(1))
        End If

        If Not ActiveDoc1 Is Nothing Then

            Dim curMap = ActiveMainform1.CurrentMap
            Dim selTool = ActiveMainform1.selectedTool

            Dim seciliGuzergah As MapGuzergah = Nothing

            If Not ActiveDoc1.MapGuzergahs Is Nothing AndAlso ActiveDoc1.MapGuzergahs.Count > 0 Then
                seciliGuzergah = ActiveDoc1.MapGuzergahs(0)
                If seciliGuzergah.myPtIDs.Count = 0 Then
                    MsgBox("Sectiginiz yolda nokta bulunmamaktadir. ")
                    Exit Sub
                End If
            End If

            Dim seciliEntler = ActiveDoc1.Document.Selection.Entities
            Dim secilinoktalarList = New List(Of PointEnt)

            If Not seciliGuzergah Is Nothing Then
                If Not seciliGuzergahEnt Is Nothing Then
                    GuzergahPtEkle_nokta(seciliGuzergah, point1, curMap)
                    seciliGuzergah_update(seciliGuzergah, seciliGuzergahEnt)

                    ActiveDoc1.MapGuzergahs.updateGuzergah1(seciliGuzergah)

                    ActiveDoc1.MapGuzergahs.ilkyapVegeceriyap1(0, seciliGuzergah)

                    curMap.updateCizim1()
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Adds every unlisted point whose label contains the start text, clears its selection and
    ''' links the entity to its record from getPt; does nothing when the route has no polyline.
    ''' </summary>
    Sub GuzergahPtEkle_Bas(ByVal seciliGuzergah As MapGuzergah, ByVal secilinoktalarList As List(Of PointEnt))

        If Not seciliGuzergah.PolylineObj Is Nothing Then

            For Each secilipt In secilinoktalarList
                If Not seciliGuzergah.myPtIDs.Contains(secilipt.ID) Then
                    If secilipt.label.Contains("Başlangıç") Then
                        secilipt.Selected = False
                        getPt(secilipt.ID).NoktaEnt = secilipt

                        seciliGuzergah.myPtIDs.Add(secilipt.ID)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same as the start stage but for finish-labelled points, and without the polyline check.
    ''' </summary>
    Sub GuzergahPtEkle_Bit(ByVal seciliGuzergah As MapGuzergah, ByVal secilinoktalarList As List(Of PointEnt))

        For Each secilipt In secilinoktalarList
            If Not seciliGuzergah.myPtIDs.Contains(CInt(secilipt.ID)) Then
                If secilipt.label.Contains("Bitir") Then
                    secilipt.Selected = False
                    getPt(secilipt.ID).NoktaEnt = secilipt
                    seciliGuzergah.myPtIDs.Add(secilipt.ID)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Orders intermediate points by a greedy nearest-neighbour walk: from the start it repeatedly
    ''' jumps to the closest unvisited "Diger" point, then ends with the finish. Example: start
    ''' (0,0), A(3,4), B(10,0): A is 5 away and B 10, so A is taken; from A, B is about 8.06 away,
    ''' giving start, A, B, finish.
    ''' </summary>
    Sub GuzergahPtEkle_Some(ByVal seciliGuzergah As MapGuzergah, ByVal secilinoktalarList As List(Of PointEnt),
                            ByVal EnhObj As Object)

        Dim bas_ptID As Integer = seciliGuzergah.myPtIDs(0)
        Dim bit_ptID As Integer = seciliGuzergah.myPtIDs(1)
        Dim moving_ptID As Integer = bas_ptID

        Dim moving_pt = getPt(moving_ptID)
        Dim coord_xy_moving_pt As Vector = New Vector()
        ' Points in EPSG 4326 use the entity's own x and y, others the stored UTM coordinates, so
        ' each distance uses whichever plane each point reports.
        If moving_pt Is Nothing Or moving_pt.NoktaEnt.hedef_epsg = 4326 Then
            coord_xy_moving_pt = New Vector(moving_pt.NoktaEnt._x, moving_pt.NoktaEnt._y, 0)
        Else
            coord_xy_moving_pt = New Vector(moving_pt.utmCoord.X, moving_pt.utmCoord.Y, 0)
        End If

        Dim myID_list As List(Of Integer) = New List(Of Integer)()
        Dim secilipt As PointEnt
        Dim _FoundNearestPt As Boolean
        Dim selected_pt As MapNokta
        Dim length As Double
        Dim min_mesafe As Double


        myID_list.Add(bas_ptID)

        While Not moving_pt Is Nothing
            selected_pt = Nothing
            ' A very large starting minimum lets the first candidate always win.
            min_mesafe = 1000000000000000
            _FoundNearestPt = False
            For Each secilipt In secilinoktalarList
                If Not myID_list.Contains(secilipt.ID) Then

                    ' The current point and the finish are never candidates; the finish is added
                    ' once, after the walk.
                    If secilipt.ID = moving_ptID Or
                        secilipt.ID = bit_ptID Then Continue For

                    If secilipt.label.Contains("Diger") Then 'guzergah nokta 2

                        Dim pt = getPt(secilipt.ID)
                        Dim coord_xy_pt As Vector = New Vector()
                        If pt Is Nothing Or secilipt.hedef_epsg = 4326 Then
                            coord_xy_pt = New Vector(secilipt._x, secilipt._y, 0)
                        Else
                            coord_xy_pt = New Vector(pt.utmCoord.X, pt.utmCoord.Y, 0)
                        End If

                        ' Plain planar Euclidean distance, with no geodesic correction.
                        length = Math.Sqrt((coord_xy_pt.X - coord_xy_moving_pt.X) ^ 2 + (coord_xy_pt.Y - coord_xy_moving_pt.Y) ^ 2)

                        If length < min_mesafe Then
                            min_mesafe = length
                            selected_pt = pt
                            _FoundNearestPt = True
                        End If

                    End If
                End If
            Next


            ' The walk stops when no unvisited "Diger" point remains; each pass adds one point, so
            ' it runs at most once per candidate.
            If _FoundNearestPt = False Then
                Exit While
            Else
                moving_pt = selected_pt
            End If

            If Not moving_pt Is Nothing Then
                If Not myID_list.Contains(moving_pt.NoktaEnt.ID) Then
                    myID_list.Add(moving_pt.NoktaEnt.ID)
                End If
            End If
            ' A Nothing record from getPt for the nearest point also ends the walk, leaving that
            ' point out of the route.
            If moving_pt Is Nothing Then
                Exit While
            ElseIf moving_pt.NoktaEnt.hedef_epsg = 4326 Then
                coord_xy_moving_pt = New Vector(moving_pt.NoktaEnt._x, moving_pt.NoktaEnt._y, 0)
            Else
                coord_xy_moving_pt = New Vector(moving_pt.utmCoord.X, moving_pt.utmCoord.Y, 0)
            End If
        End While

        myID_list.Add(bit_ptID)

        ' The route's ID list is replaced by the new list rather than edited in place.
        seciliGuzergah.myPtIDs = myID_list
        myID_list = Nothing

    End Sub

End Class
End Namespace
