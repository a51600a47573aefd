' Prepares the active drawing document for profile drafting: it makes sure a custom line type
' exists, creates a fixed set of styled layers, strips four ENH entity kinds from every layer,
' builds a hatch from a polyline outline, and re-links the document's profile and route data
' before the map is refreshed. Document members are reached by name through CallByName, with each
' name supplied by a TextResources function, so the shared state is the document held in
' AppSession.ActiveDoc1. ApplyLayerStyles relies on CreateStyledLayer, and both add only what is
' missing, so a repeat call leaves existing line types and layers unchanged. Layer entities are
' stored as IntPtr values that are turned back into objects through GCHandle.
Option Compare Text

Imports System.Runtime.InteropServices
Imports ObjLib
Imports EnhProfil
Imports ProjectText

Namespace Drafting
    Partial Module ProfileDrawer

        ''' <summary>
        ''' Builds the document's layer set in a fixed order: first it resolves two line types,
        ''' creating the second one when absent, then it passes each layer's name, line type, color
        ''' and weight to CreateStyledLayer.
        ''' </summary>
        Private Sub ApplyLayerStyles()
            ' Without an active document there is no line-type or layer table to work on, so
            ' nothing is done.
            If AppSession.ActiveDoc1 Is Nothing = True Then Exit Sub

            Dim BaslikKatmanintypebase As CizgiTipi
            Dim Basliklineztip2 As CizgiTipi

            ' The base line type is looked up by name in the document's line-type table and is
            ' used by most of the layers below.
            BaslikKatmanintypebase = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.FY(), CallType.Get), TextResources.Fy(), CallType.Get, TextResources.oY())

            Dim parastrtype As CizgiTipi
            ' The custom line type is built only when the table reports that no entry with this
            ' name exists, so an existing definition is never replaced.
            If CallByName(CallByName(AppSession.ActiveDoc1, TextResources.FY(), CallType.Get), TextResources.oy(), CallType.Get, TextResources.nh()) = False Then
                parastrtype = New CizgiTipi
                parastrtype.name = TextResources.nh()
                parastrtype.LineTypeScale = 1
                parastrtype.description = TextResources.oZ()
                ' The segment collection has to exist before CizgiTipiStringSegmentEkle fills it
                ' from the pattern string with the 0.3 argument.
                parastrtype.segments = New Collection

                '  true ise cizgi 0 ise bosluk
                LineTypeForm.CizgiTipiStringSegmentEkle(TextResources.oz(), 0.3, parastrtype.segments)
                ' The total pattern length is the sum of the absolute segment lengths, so gaps
                ' count as much as dashes; segments of 0.3 and -0.1, for example, would give 0.4.
                For Each oy As CizgiTipiSegType In parastrtype.segments
                    parastrtype.Lenght += Math.Abs(oy.length)
                Next

                ' The new id is one more than the value read from the table's LH member; a value
                ' of 5 gives id 6.
                parastrtype.id = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.FY(), CallType.Get), TextResources.LH(), CallType.Get) + 1

                ' The definition is stored under its own name, and that same name is used to read
                ' it back further down.
                CallByName(CallByName(AppSession.ActiveDoc1, TextResources.FY(), CallType.Get), TextResources.Ea(), CallType.Method, parastrtype, TextResources.nh())
                parastrtype = Nothing
            End If

            ' The custom line type is read back after the creation step, so this lookup works
            ' whether the type was just added or already existed.
            Basliklineztip2 = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.FY(), CallType.Get), TextResources.Fy(), CallType.Get, TextResources.nh())

            Dim MyLayerPropertiesColor As AciColor

            ' RGB colors are given as fractions from 0 to 1, so each 0–255 component is divided by
            ' 255; 202 / 255, for example, is about 0.792.
            MyLayerPropertiesColor = New AciColor(202 / 255, 232 / 255, 240 / 255)
            ' The weight is either a plain number or LineWeight.Default1, and it is passed
            ' straight through to the new layer.
            CreateStyledLayer(TextResources.ov(), BaslikKatmanintypebase, MyLayerPropertiesColor, 15)

            MyLayerPropertiesColor = New AciColor(158 / 255, 211 / 255, 226 / 255)
            CreateStyledLayer(TextResources.oW(), BaslikKatmanintypebase, MyLayerPropertiesColor, 20)

            MyLayerPropertiesColor = New AciColor(117 / 255, 195 / 255, 217 / 255)
            CreateStyledLayer(TextResources.ow(), BaslikKatmanintypebase, MyLayerPropertiesColor, 25)
            MyLayerPropertiesColor = New AciColor(115 / 255, 192 / 255, 215 / 255)
            CreateStyledLayer(TextResources.oX(), BaslikKatmanintypebase, MyLayerPropertiesColor, 30)

            ' This layer, like the others built with New AciColor(7S), uses the Short overload
            ' instead of RGB fractions.
            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.Lv(), BaslikKatmanintypebase, MyLayerPropertiesColor, 30)

            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.oU(), BaslikKatmanintypebase, MyLayerPropertiesColor, 30)

            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.ou(), BaslikKatmanintypebase, MyLayerPropertiesColor, LineWeight.Default1)

            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.oV(), BaslikKatmanintypebase, MyLayerPropertiesColor, LineWeight.Default1)

            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.OS(), BaslikKatmanintypebase, MyLayerPropertiesColor, LineWeight.Default1)

            MyLayerPropertiesColor = New AciColor(7S)
            ' Layers from this point that receive Basliklineztip2 are drawn with the custom line
            ' type created above.
            CreateStyledLayer(TextResources.oK(), Basliklineztip2, MyLayerPropertiesColor, 25)

            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.PA(), Basliklineztip2, MyLayerPropertiesColor, 35)

            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.oI(), Basliklineztip2, MyLayerPropertiesColor, 35)

            MyLayerPropertiesColor = New AciColor(0, 0, 1)
            CreateStyledLayer(TextResources.Lt(), BaslikKatmanintypebase, MyLayerPropertiesColor, 30)

            MyLayerPropertiesColor = New AciColor(0, 0, 1)
            CreateStyledLayer(TextResources.oi(), BaslikKatmanintypebase, MyLayerPropertiesColor, 35)

            MyLayerPropertiesColor = New AciColor(0.5, 0.5, 1)
            CreateStyledLayer(TextResources.oJ(), Basliklineztip2, MyLayerPropertiesColor, 35)

            MyLayerPropertiesColor = New AciColor(1, 0, 1)
            CreateStyledLayer(TextResources.oj(), Basliklineztip2, MyLayerPropertiesColor, 30)

            MyLayerPropertiesColor = New AciColor(204 / 255, 204 / 255, 204 / 255)
            CreateStyledLayer(TextResources.ol(), BaslikKatmanintypebase, MyLayerPropertiesColor, LineWeight.Default1)
            MyLayerPropertiesColor = New AciColor(0, 1, 1)
            CreateStyledLayer(TextResources.oM(), BaslikKatmanintypebase, MyLayerPropertiesColor, LineWeight.Default1)

            'renkli aci olmayacak
            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.oO(), BaslikKatmanintypebase, MyLayerPropertiesColor, LineWeight.Default1)

            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.eC(), BaslikKatmanintypebase, MyLayerPropertiesColor, 40)

            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.om(), BaslikKatmanintypebase, MyLayerPropertiesColor, LineWeight.Default1)

            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.on(), BaslikKatmanintypebase, MyLayerPropertiesColor, LineWeight.Default1)


            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.Pa(), BaslikKatmanintypebase, MyLayerPropertiesColor, LineWeight.Default1)


            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.oo(), BaslikKatmanintypebase, MyLayerPropertiesColor, LineWeight.Default1)

            'renkli aci olmayacak
            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.oP(), BaslikKatmanintypebase, MyLayerPropertiesColor, LineWeight.Default1)

            MyLayerPropertiesColor = New AciColor(0, 0, 1)
            CreateStyledLayer(TextResources.On(), BaslikKatmanintypebase, MyLayerPropertiesColor, 35)

            'renkli aci olmayacak
            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.Op(), BaslikKatmanintypebase, MyLayerPropertiesColor, LineWeight.Default1)

            MyLayerPropertiesColor = New AciColor(1, 1, 1)
            CreateStyledLayer(TextResources.OO(), BaslikKatmanintypebase, MyLayerPropertiesColor, LineWeight.Default1)

            MyLayerPropertiesColor = New AciColor(0, 0, 1)
            CreateStyledLayer(TextResources.OR(), BaslikKatmanintypebase, MyLayerPropertiesColor, LineWeight.Default1)

            'renkli aci olmayacak
            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.Oo(), BaslikKatmanintypebase, MyLayerPropertiesColor, 30)
            MyLayerPropertiesColor = New AciColor(0.5, 0.5, 0.5)
            CreateStyledLayer(TextResources.OP(), Basliklineztip2, MyLayerPropertiesColor, 30)

            MyLayerPropertiesColor = New AciColor(1, 0, 0)
            CreateStyledLayer(TextResources.OQ(), BaslikKatmanintypebase, MyLayerPropertiesColor, LineWeight.Default1)

            MyLayerPropertiesColor = New AciColor(1, 0, 1)
            CreateStyledLayer(TextResources.Oq(), BaslikKatmanintypebase, MyLayerPropertiesColor, LineWeight.Default1)


            MyLayerPropertiesColor = New AciColor(1, 0, 0)
            CreateStyledLayer(TextResources.ok(), Basliklineztip2, MyLayerPropertiesColor, 35)


            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.FW(), BaslikKatmanintypebase, MyLayerPropertiesColor, 35)

            MyLayerPropertiesColor = New AciColor(7S)
            CreateStyledLayer(TextResources.Fw(), BaslikKatmanintypebase, MyLayerPropertiesColor, 35)
        End Sub

        ''' <summary>
        ''' Adds one layer to the document's layer table only when no layer with that name exists,
        ''' so a name that is already present keeps its current color, line type and weight.
        ''' </summary>
        Private Sub CreateStyledLayer(KatmanIsim As String, katmanType As CizgiTipi, kmlineig As AciColor, lneweigth As LineWeight)

            If CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.oL(), CallType.Get, KatmanIsim) = False Then
                Dim ilkkatman As New Layers(KatmanIsim, kmlineig, False, False, True, katmanType, lneweigth, True)
                ' The document counter is raised first and then read back, so each new layer gets
                ' the next number; a counter of 41 becomes 42, and 42 becomes the layer's GlID.
                CallByName(AppSession.ActiveDoc1, TextResources.PB(), CallType.Let, CallByName(AppSession.ActiveDoc1, TextResources.PB(), CallType.Get) + 1)
                ilkkatman.GlID = CallByName(AppSession.ActiveDoc1, TextResources.PB(), CallType.Get)
                ilkkatman.LineKalinlikAyarla(lneweigth)
                ' The layer is stored under its own name, which is the key the existence check
                ' above looks up.
                CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.Ea(), CallType.Method, ilkkatman.Name, ilkkatman)
            End If
        End Sub

        ''' <summary>
        ''' Removes every entity of the four ENH kinds (AraziSembol, Direk, Profile, Sablon) from
        ''' each layer's entity collection and leaves every other kind in place.
        ''' </summary>
        Private Sub RemoveFlaggedEntities()
            For Each mylayer As Layers In CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.fP(), CallType.Get)
                Dim yenilines As ArrayList = New ArrayList
                ' Each key is an IntPtr made from a GCHandle, and FromIntPtr recovers the entity
                ' object it points to.
                For Each mykey As IntPtr In mylayer.CollectionEntities
                    Dim myentity As Entity
                    Dim hpntr As GCHandle = GCHandle.FromIntPtr(mykey)
                    myentity = hpntr.Target

                    ' In this pass only the handles are collected, so the collection is not
                    ' changed while it is being enumerated.
                    Select Case myentity.Type
                        Case EntityType.ENH_AraziSembol
                            yenilines.Add(myentity.Handle)
                        Case EntityType.ENH_Direk
                            yenilines.Add(myentity.Handle)
                        Case EntityType.ENH_Profile
                            yenilines.Add(myentity.Handle)
                        Case EntityType.ENH_Sablon
                            yenilines.Add(myentity.Handle)
                    End Select
                Next

                ' Removal happens after the scan ends, taking the collected handles one by one; a
                ' layer with no matching entities is left as it was.
                For i As Integer = 0 To yenilines.Count - 1
                    mylayer.CollectionEntities.Remove(yenilines(i))

                Next
                yenilines = Nothing
            Next

        End Sub

        ''' <summary>
        ''' Turns a polyline outline into a hatch. The outline points are stored relative to the
        ''' hatch origin at the polyline's bounding-box center, and then the hatch's regions, bounds
        ''' and geometry are computed.
        ''' </summary>
        Public Sub CreateHatchFromPolyline(plnln As PolyLineObj, KtLayer As Layers, KtAci As AciColor, KtType As CizgiTipi)

            ' The bounding box has to be current, because the origin below is derived from it.
            plnln.BBoxupdate()
            plnln.regen()
            Dim hatch1 As Hatch
            ' The origin is the bounding-box center; a box at X 10, Y 20 with width 4 and height 6
            ' gives (12, 23, 0).
            Dim vect1 As New Vector(plnln.BOundingBox.X + plnln.BOundingBox.Width / 2, plnln.BOundingBox.Y + plnln.BOundingBox.Height / 2, 0)
            Dim Vertekslerm(0) As PolylineVertex
            ' The hatch starts with a new GlID and a one-element vertex array, and its boundary
            ' comes only from the segment added below.
            hatch1 = New Hatch(EntityType.Hatch, AppSession.GetGlID(), New Vector(0, 0, 0), Vertekslerm, KtLayer, KtAci, KtType, TextResources.Pb(), 0, 0.5, LineWeight.ByLayer)

            hatch1.Origin = vect1

            Dim yenisegment As New SegmentlerStr
            yenisegment.Obje = plnln
            yenisegment.GroupNo = 0
            yenisegment.SecimID = 1
            yenisegment.points = New Collection

            ' Vertex locations are copied from index 1 through Count - 1 of vertexler into the
            ' segment's point list.
            For i = 1 To plnln.vertexler.Count - 1
                yenisegment.points.Add(plnln.vertexler(i).Location)
            Next
            ' The segment is stored under its SecimID text, which is "1".
            hatch1.Segments.Add(yenisegment, yenisegment.SecimID.ToString)

            For segIndex = 1 To hatch1.Segments.Count
                Dim rr As SegmentlerStr = hatch1.Segments(segIndex)
                Dim plln As Entity = rr.Obje
                ' A polyline source has its vertices regenerated before it is written back to the
                ' segment.
                If plln.Type = EntityType.PolyLine Then
                    Dim newplln As PolyLineObj = plln

                    newplln.regenVertex()

                    plln = newplln

                End If

                ' The writes go through CallByName on the item held in Segments rather than
                ' through rr, so the change is made on the stored item.
                CallByName(hatch1.Segments(segIndex), TextResources.PC(), CallType.Let, plln)
                Dim Points1 As New Collection
                For pointIndex = 1 To rr.points.Count
                    ' Each point is moved into origin-relative coordinates; with origin (12, 23,
                    ' 0), the point (14, 20, 0) becomes (2, -3, 0).
                    Points1.Add(CType(rr.points(pointIndex), Vector) - hatch1.Origin)
                Next
                CallByName(hatch1.Segments(segIndex), TextResources.Pc(), CallType.Let, Points1)
                Points1 = Nothing

            Next
            ' Segments is assigned back to itself, which runs its property setter with the updated
            ' collection.
            hatch1.Segments = hatch1.Segments

            ' A scale of zero is replaced with 5 before the regions are computed.
            If hatch1.HatchScale = 0 Then hatch1.HatchScale = 5

            ' Regions are found from the segments first, and only then sorted, bounded and
            ' regenerated, in that order.
            hatch1.HatchRegionBul(False)


            hatch1.HatchRegionSirala()
            hatch1.BBoxupdate()

            hatch1.regen()

        End Sub

        ''' <summary>
        ''' Restores the document's profile and route data and then refreshes the map; any exception
        ''' along the way is reported in a message box instead of being passed on.
        ''' </summary>
        Public Sub RebuildProfileMap()
            If AppSession.ActiveDoc1 Is Nothing Then Exit Sub

            ' The map view is fetched from the main form once and is used both for point lookups
            ' and by UpdateRouteMap.
            Dim mapView As Object = CallByName(AppSession.ActiveMainform1, TextResources.gh(), CallType.Get)
            If AppSession.ActiveDoc1 Is Nothing Then Exit Sub

            Try
                ' Profile recovery runs only when the document has no profile set in its Dr
                ' member.
                If CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get) Is Nothing Then
                    CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.PD(), CallType.Method, 2, 4)
                    CallByName(AppSession.ActiveDoc1, TextResources.Pd(), CallType.Method)

                    ' Exit For leaves only the inner loop, so each later layer that holds a
                    ' profile overwrites the value; the result is the first profile found in the
                    ' last such layer.
                    For Each profileLayer As Layers In CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.fP(), CallType.Get)
                        For Each entityKey As IntPtr In profileLayer.CollectionEntities
                            Dim entityHandle As GCHandle = GCHandle.FromIntPtr(entityKey)
                            Dim layerEntity As Entity = entityHandle.Target
                            If layerEntity.Type = EntityType.ENH_Profile Then
                                Dim profile As ENH_profil = layerEntity
                                CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Let, profile)
                                Exit For
                            End If
                        Next
                    Next
                End If

                ' The coordinate system is taken from the first route, and only when the route
                ' collection is not empty.
                If CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LG(), CallType.Get), TextResources.Jr(), CallType.Get) > 0 Then
                    Dim route As MapGuzergah = CallByName(AppSession.ActiveDoc1, TextResources.LG(), CallType.Get, 0)
                    For Each pointId As Integer In route.myPtIDs
                        ' Point ids are checked in order, and the first one the map view resolves
                        ' supplies kaynak_epsg; ids that do not resolve are skipped.
                        Dim mapPoint As MapNokta = CallByName(mapView, TextResources.PE(), CallType.Get, pointId)
                        If mapPoint IsNot Nothing Then
                            CallByName(AppSession.ActiveDoc1, TextResources.Pe(), CallType.Let, mapPoint.NoktaEnt.kaynak_epsg)
                            Exit For
                        End If
                    Next
                End If

                ' These three method calls run on every rebuild, after the profile and coordinate
                ' steps above.
                CallByName(CallByName(AppSession.ActiveDoc1, TextResources.fo(), CallType.Get), TextResources.la(), CallType.Method)
                CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Lg(), CallType.Get), TextResources.la(), CallType.Method)
                CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.Lu(), CallType.Get), TextResources.lA(), CallType.Method)

                ' When routes exist, the layers are scanned for a polyline whose TypeAlt is
                ' enh_guzergah; no Exit For is used, so the last match is the one kept.
                If CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LG(), CallType.Get), TextResources.Jr(), CallType.Get) > 0 Then
                    Dim routeLine As PolyLineObj = Nothing
                    For Each routeLayer As Layers In CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.fP(), CallType.Get)
                        For Each entityKey As IntPtr In routeLayer.CollectionEntities
                            Dim entityHandle As GCHandle = GCHandle.FromIntPtr(entityKey)
                            Dim layerEntity As Entity = entityHandle.Target
                            If layerEntity.Type = EntityType.PolyLine Then
                                If layerEntity.TypeAlt = EntityType.enh_guzergah Then
                                    routeLine = layerEntity
                                End If
                            End If
                        Next
                    Next

                    ' If no route polyline was found, the la method is called on the route
                    ' collection.
                    If routeLine Is Nothing Then
                        CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LG(), CallType.Get), TextResources.la(), CallType.Method)
                    End If
                End If

                ' The map is refreshed only after the profile and route state above has been
                ' settled.
                UpdateRouteMap(mapView)
                CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Sub

    End Module
End Namespace
