' Adds a missing elevation point under each interior pole that has none, then threads that point
' into the first route and rebuilds the pole and sub-profile data from it. DirekOlmayanNoktaEkle
' finds the two pole points whose profile X brackets a pole's X. It interpolates a plan position
' and elevation between them, creates a point entity and a map point, and hands the entity to
' GuzergahPtEkle_nokta, which snaps it onto the closest route segment and inserts its ID into the
' route. After each insertion the pole point list is rebuilt from the route and recalculated, and
' the scan starts over with freshly read data. Option Compare Text makes the label comparisons
' made with = and <> case-insensitive.
Option Compare Text

Imports System.Math
Imports System.Runtime.InteropServices
Imports Drafting
Imports ObjLib
Imports ProjectText

Namespace EnhProfil
    Partial Public Class EnhProfil

        ''' <summary>
        ''' Horizontal profile scale: a pole's profile X divided by this gives a distance comparable
        ''' with the pole points' distances; at 0 the Double division yields infinity or NaN rather
        ''' than an error.
        ''' </summary>
        Public Shared YatayOlcek As Double
        ''' <summary>
        ''' Vertical profile scale: GuzergahPtEkle_nokta divides the passed profile Y by this before
        ''' adding the origin Z to get the stored elevation.
        ''' </summary>
        Public Shared DikeyOlcek As Double

        ''' <summary>
        ''' Each outer pass scans the poles in order and adds at most one point, for the first
        ''' interior pole whose point cannot be matched; a pass that adds nothing ends the method,
        ''' and the number of passes is capped at the pole count.
        ''' </summary>
        Public Shared Sub DirekOlmayanNoktaEkle()
            ' Nothing to do without pole data.
            If CallByName(AppSession.ActiveDoc1, TextResources.PolesMember(), CallType.Get) Is Nothing Then Exit Sub
            Dim kotNoktalari As Object
            ' Profile origin; pole-point UTM values are made relative to it by subtraction, and
            ' the new map point is made absolute again by adding it back.
            Dim enhObj = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.DrawingMember(), CallType.Get), TextResources.ProfileMember(), CallType.Get), TextResources.OriginMember(), CallType.Get)
            ' With no route yet the current profile is redrawn first; the later route steps run
            ' only when a route exists.
            If CallByName(CallByName(AppSession.ActiveDoc1, TextResources.RoutesMember(), CallType.Get), TextResources.CountMember(), CallType.Get) = 0 Then
                ProfileDrawer.RefreshProfile(CallByName(AppSession.ActiveMainform1, TextResources.CurrentProfileMember(), CallType.Get))
            End If

            For i = 0 To CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.PolesMember(), CallType.Get), TextResources.PoleListMember(), CallType.Get), TextResources.CountMember(), CallType.Get) - 1
                ' Re-read on every pass because an earlier pass may have replaced the pole points
                ' after inserting a new point.
                kotNoktalari = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.PolesMember(), CallType.Get), TextResources.PolePointsMember(), CallType.Get)
                Dim eklendi As Boolean = False

                For Each seciliDirek As Direk In CallByName(CallByName(AppSession.ActiveDoc1, TextResources.PolesMember(), CallType.Get), TextResources.PoleListMember(), CallType.Get)

                    'nokta var mı kontrol
                    Dim noktavarmı As Boolean = False
                    ' A pole whose point label equals the unset label counts as having no point;
                    ' otherwise its point must match a pole point within 0.01 in both UTM X and Y,
                    ' so a difference of 0.005 matches and 0.02 does not.
                    If seciliDirek.SomeNokta.label <> TextResources.UnsetPointLabel() Then
                        'kotlu nokta girilmişmi
                        For Each nokta As KotPtStructure In kotNoktalari
                            If Abs(nokta.utm.X - seciliDirek.SomeNokta.utm.X) < 0.01 AndAlso
                                 Abs(nokta.utm.Y - seciliDirek.SomeNokta.utm.Y) < 0.01 Then
                                noktavarmı = True
                                Exit For
                            End If
                        Next
                    End If

                    ' Only interior poles are filled: with five poles, DirekNo 1 to 3 qualify,
                    ' while 0 and 4 are skipped.
                    Dim dirkeleri = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.PolesMember(), CallType.Get), TextResources.PoleListMember(), CallType.Get)
                    'Eğer nokta yoksa eklemesi gerekir
                    If Not noktavarmı And seciliDirek.DirekNo > 0 And seciliDirek.DirekNo < CallByName(dirkeleri, TextResources.CountMember(), CallType.Get) - 1 Then

                        Dim ilkNokta As Vector
                        Dim ikinciNokta As Vector

                        ' The search below takes the first pole point at or beyond this X, so the
                        ' pair j-1 and j brackets the pole when the points run in increasing
                        ' profile X.
                        Dim x_coord_direkx = seciliDirek.StartPt.X

                        Dim bulundu As Boolean = False
                        Dim paftayeri As New Vector
                        For j = 0 To CallByName(kotNoktalari, TextResources.PointCountMember(), CallType.Get) - 1
                            If x_coord_direkx <= CallByName(CallByName(kotNoktalari(j), TextResources.ProfilePointMember(), CallType.Get), TextResources.ProfileXMember(), CallType.Get) Then
                                ilkNokta = CallByName(kotNoktalari(j - 1), TextResources.UtmMember(), CallType.Get) - enhObj
                                ilkNokta.Z = CallByName(kotNoktalari(j - 1), TextResources.ElevationMember(), CallType.Get)
                                ikinciNokta = CallByName(kotNoktalari(j), TextResources.UtmMember(), CallType.Get) - enhObj
                                ikinciNokta.Z = CallByName(kotNoktalari(j), TextResources.ElevationMember(), CallType.Get)
                                bulundu = True

                                Dim oncekiMesafe As Double = CallByName(kotNoktalari(j - 1), TextResources.DistanceMember(), CallType.Get)
                                Dim sonrakiMesafe As Double = CallByName(kotNoktalari(j), TextResources.DistanceMember(), CallType.Get)
                                Dim aralik = sonrakiMesafe - oncekiMesafe
                                ' Fraction of the way from the earlier point to the later one:
                                ' pole X 250 with YatayOlcek 1 and distances 200 and 300 gives
                                ' (250 - 200) / 100 = 0.5.
                                Dim YatayOran = ((x_coord_direkx / (YatayOlcek)) - oncekiMesafe) / (sonrakiMesafe - oncekiMesafe)

                                ' Z is cleared so the direction used for the plan position ignores
                                ' the height difference.
                                Dim kenar = ikinciNokta - ilkNokta
                                kenar.Z = 0
                                Dim normalisKenar = kenar.norm()
                                ' The plan position is offset from the earlier point along
                                ' kenar.norm(), scaled by the fraction times the distance gap, 0.5
                                ' × 100 = 50 in the example; elevations 10 and 20 give a Z of 15.
                                paftayeri = ilkNokta + normalisKenar * YatayOran * aralik
                                ' The elevation is interpolated between the two points by the same fraction.
                                paftayeri.Z = ilkNokta.Z + (ikinciNokta.Z - ilkNokta.Z) * YatayOran
                                Exit For
                            End If

                        Next

                        If bulundu Then
                            ' Drawing settings and the elevation layer are gathered for the new
                            ' point entity.
                            Dim cizgiTip As CizgiTipi = CType(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.DrawingMember(), CallType.Get), TextResources.LineTypeMember(), CallType.Get), CizgiTipi)
                            Dim cizgiKalinligi As LineWeight = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.DrawingMember(), CallType.Get), TextResources.LineWeightMember(), CallType.Get)
                            Dim RenkObj As New AciColor(256)

                            Dim layr = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.DrawingMember(), CallType.Get), TextResources.LayersMember(), CallType.Get), TextResources.LayerItemMember(), CallType.Get, TextResources.ElevationLayerName())

                            ' Without existing map points no point is created, since the first map
                            ' point supplies the EPSG codes copied onto the new entity.
                            If CallByName(CallByName(AppSession.ActiveDoc1, TextResources.MapPointsMember(), CallType.Get), TextResources.CountMember(), CallType.Get) > 0 Then
                                Dim kotmap = CType(CallByName(AppSession.ActiveDoc1, TextResources.MapPointsMember(), CallType.Get), Dictionary(Of String, MapNokta)).First.Value
                                'yeni kotnoktası yaratalım
                                Dim yenikot = kotmap.NoktaEnt
                                ' The fresh global ID becomes the entity ID and part of the label,
                                ' and through the label it also becomes the map-points dictionary
                                ' key.
                                Dim pntID = AppSession.GetGlID()
                                Dim kotpntEnt As PointEnt = New PointEnt(paftayeri, 0, pntID, CType(layr, Layers), RenkObj, cizgiKalinligi)
                                kotpntEnt.kaynak_epsg = yenikot.kaynak_epsg
                                kotpntEnt.hedef_epsg = yenikot.hedef_epsg

                                kotpntEnt.label = TextResources.NewPointLabelPrefix() & pntID
                                kotpntEnt.BBoxupdate()
                                kotpntEnt.regen()

                                Dim yenimapNOkta As New MapNokta()
                                yenimapNOkta.NoktaEnt = kotpntEnt
                                yenimapNOkta.Tip = PointKind.Kot
                                ' The map point keeps the absolute UTM position, while the entity
                                ' stays in origin-relative coordinates.
                                yenimapNOkta.utmCoord = paftayeri + CType(enhObj, Vector)
                                ' Add on the map-points Dictionary throws if the label key is
                                ' already present.
                                CallByName(CallByName(AppSession.ActiveDoc1, TextResources.MapPointsMember(), CallType.Get), TextResources.AddMember(), CallType.Method, kotpntEnt.label, yenimapNOkta)
                                Dim secilipolyline As MapGuzergah = Nothing
                                If CallByName(CallByName(AppSession.ActiveDoc1, TextResources.RoutesMember(), CallType.Get), TextResources.CountMember(), CallType.Get) > 0 Then
                                    ' Only the first route is used; the 0 argument is passed
                                    ' through CallByName as the collection index.
                                    secilipolyline = CType(CallByName(AppSession.ActiveDoc1, TextResources.RoutesMember(), CallType.Get, 0), MapGuzergah)

                                    ' The pole's profile Y is the elevation source:
                                    ' GuzergahPtEkle_nokta divides it by DikeyOlcek and adds the
                                    ' origin Z.
                                    GuzergahPtEkle_nokta(secilipolyline, kotpntEnt,
                                                         enhObj, seciliDirek.StartPt.Y)

                                    ' The route collection is refilled, then the edited route is
                                    ' added back to it.
                                    CallByName(CallByName(AppSession.ActiveDoc1, TextResources.RoutesMember(), CallType.Get), TextResources.FillRoutesMember(), CallType.Method)
                                    CallByName(CallByName(AppSession.ActiveDoc1, TextResources.RoutesMember(), CallType.Get), TextResources.AddMember(), CallType.Method, secilipolyline)

                                    Dim kot_pts As New List(Of KotPtStructure)
                                    ' Pole points are rebuilt in route order from route 0's IDs;
                                    ' IDs with no map point are skipped, and X and Y are made
                                    ' absolute by adding the origin offsets.
                                    Dim secPolyIdx As MapGuzergah = CType(CallByName(AppSession.ActiveDoc1, TextResources.RoutesMember(), CallType.Get, 0), MapGuzergah)
                                    For Each p In secPolyIdx.myPtIDs
                                        Dim pt = getPt(p)
                                        If Not pt Is Nothing Then
                                            Dim mappt As New KotPtStructure With {
                                                    .utm = New Vector(CDbl(pt.NoktaEnt._x + CallByName(enhObj, TextResources.OriginXMember(), CallType.Get)), CDbl(pt.NoktaEnt._y + CallByName(enhObj, TextResources.OriginYMember(), CallType.Get)), 0),
                                                    .z = pt.utmCoord.Z,
                                                    .label = pt.NoktaEnt.label,
                                                    .Kotmapid = pt.NoktaEnt.ID
                                                }
                                            kot_pts.Add(mappt)

                                        End If
                                    Next
                                    ' Recalculate runs after the new list is assigned, so it works
                                    ' on the rebuilt points.
                                    CallByName(CallByName(AppSession.ActiveDoc1, TextResources.PolesMember(), CallType.Get), TextResources.KotPointsMember(), CallType.Let, kot_pts.ToArray())

                                    CallByName(CallByName(AppSession.ActiveDoc1, TextResources.PolesMember(), CallType.Get), TextResources.RecalculateMember(), CallType.Method)

                                    ' The new label shows up in the rebuilt list only if
                                    ' GuzergahPtEkle_nokta inserted the ID into the route; when
                                    ' found, that entry becomes the pole's point.
                                    Dim paftayeriKesinMi As Boolean = False
                                    For cntr = 0 To kot_pts.Count - 1
                                        If kot_pts(cntr).label = yenimapNOkta.NoktaEnt.label Then
                                            seciliDirek.SomeNokta = kot_pts(cntr)
                                            paftayeriKesinMi = True
                                            Exit For
                                        End If
                                    Next

                                    ' When the point was not inserted, the whole method stops
                                    ' after a message; the pole number shown is DirekNo + 1 unless
                                    ' ayirimvar is set, in which case DirekNo is shown unchanged.
                                    If Not paftayeriKesinMi Then
                                        If Not ayirimvar Then
                                            MsgBox(seciliDirek.DirekNo + 1 & TextResources.PointNotPlacedMessage())
                                        Else
                                            MsgBox(seciliDirek.DirekNo & TextResources.PointNotPlacedMessage())
                                        End If
                                        Exit Sub
                                    End If


                                    'Altprofile hatlarını ekleyelim.
                                    Dim altProfilePoly As PolyLineObj = Nothing
                                    ' Entities are held as GCHandle pointers and resolved back to
                                    ' objects; Exit For leaves only the entity loop, so the Is
                                    ' Nothing test keeps the first matching polyline when later
                                    ' layers are still scanned.
                                    For Each katman As Layers In CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.DrawingMember(), CallType.Get), TextResources.LayersMember(), CallType.Get), TextResources.LayerListMember(), CallType.Get)
                                        For Each ent In katman.CollectionEntities
                                            Dim tnt = CType(GCHandle.FromIntPtr(ent).Target, Entity)
                                            Select Case tnt.Type
                                                Case EntityType.PolyLine
                                                    If altProfilePoly Is Nothing AndAlso tnt.TypeAlt = EntityType.enh_guzergah Then
                                                        altProfilePoly = tnt
                                                        Exit For
                                                    End If
                                            End Select

                                        Next
                                    Next

                                    If Not altProfilePoly Is Nothing Then
                                        Dim koord As New List(Of PolylineVertex)
                                        ' The sub-profile polyline is rebuilt from the route's
                                        ' point IDs using the entities' origin-relative X and Y
                                        ' with Z set to 0; IDs without a map point are skipped.
                                        For Q = 0 To secilipolyline.myPtIDs.Count - 1
                                            Dim mappt = getPt(secilipolyline.myPtIDs(Q))
                                            If Not mappt Is Nothing Then
                                                Dim newVert As New PolylineVertex
                                                newVert.Location = New Vector(mappt.NoktaEnt._x, mappt.NoktaEnt._y, 0)
                                                koord.Add(newVert)
                                            End If
                                        Next
                                        altProfilePoly.Points = koord.ToArray

                                        altProfilePoly._Color = New AciColor(1.0F, 1.0F, 0.0F)
                                        altProfilePoly._alpha = 0.5
                                        altProfilePoly._LineWeight = LineWeight.lineWeight80
                                        ' The redraw, vertex and bounding-box refreshes run after
                                        ' both the vertices and the style have been replaced.
                                        altProfilePoly.regen()
                                        altProfilePoly.regenVertex()
                                        altProfilePoly.BBoxupdate()
                                        koord = Nothing
                                    Else
                                        MsgBox(TextResources.NoSubProfileMessage())
                                        ' Without a sub-profile polyline the profile is redrawn
                                        ' from the pole data instead, but the pass still counts as
                                        ' having added a point.
                                        ProfileDrawer.RefreshProfile(CallByName(AppSession.ActiveDoc1, TextResources.PolesMember(), CallType.Get))
                                    End If

                                    ' Only this path sets eklendi, so a point created while no
                                    ' route exists does not start another pass.
                                    eklendi = True
                                End If
                            End If

                        End If

                        ' A placed point ends this pass, so the outer loop makes another pass;
                        ' otherwise the scan goes on to later poles.
                        If eklendi Then Exit For
                    End If

                Next

                ' A pass that placed nothing ends the passes.
                If Not eklendi Then Exit For
            Next
        End Sub

        ''' <summary>
        ''' Snaps a point entity onto the closest segment of the route and inserts its ID there,
        ''' unless the route already holds the ID or the label contains either excluded marker.
        ''' </summary>
        Public Shared Sub GuzergahPtEkle_nokta(ByRef seciliGuzergah As MapGuzergah, ByVal pent As PointEnt, ByVal EnhObj As Object, ByVal kotz As Double)

            Dim enObj = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.DrawingMember(), CallType.Get), TextResources.ProfileMember(), CallType.Get), TextResources.OriginMember(), CallType.Get)

            If Not seciliGuzergah.myPtIDs.Contains(pent.ID) Then
                If Not pent.label.Contains(TextResources.ExcludedLabelMarker1()) And Not pent.label.Contains(TextResources.ExcludedLabelMarker2()) Then

                    Dim newnt = getPt(pent.ID)
                    Dim pentcoor As New Vector

                    ' Points without a map entry, or with target EPSG 4326, use the entity's own X
                    ' and Y; all others use their map point's UTM X and Y.
                    If newnt Is Nothing Or pent.hedef_epsg = 4326 Then
                        pentcoor = New Vector(pent._x, pent._y, 0)
                    Else
                        pentcoor = New Vector(newnt.utmCoord.X, newnt.utmCoord.Y, 0)
                    End If


                    'Aradaki en yakın parçayı bulup burasını değiştirirsek isabet yüksek olabiliyor.
                    Dim kesimNokta As Vector
                    Dim index As Integer
                    Dim yeniz As Double

                    ' GetClosestSegment fills kesimNokta, index and yeniz through its output
                    ' arguments; nothing changes when it returns False.
                    If GetClosestSegment(seciliGuzergah, New Vector(pentcoor.X, pentcoor.Y, 0),
                                         kesimNokta, index, yeniz, EnhObj, True) Then

                        ' The point is added only when yeniz is below the MaxOffset setting;
                        ' otherwise the route is left unchanged and the caller reports the pole as
                        ' not placed.
                        If yeniz < CallByName(CallByName(AppSession.ActiveMainform1, TextResources.SettingsMember(), CallType.Get), TextResources.MaxOffsetMember(), CallType.Get) Then
                            'ekleme yapalım.
                            pent.Selected = False

                            ' Labels with either fixed marker keep their position; all others are
                            ' moved to the point found on the route and refreshed.
                            If Not pent.label.Contains(TextResources.FixedLabelMarker1()) And Not pent.label.Contains(TextResources.FixedLabelMarker2()) Then
                                pent._x = kesimNokta.X
                                pent._y = kesimNokta.Y
                                pent.BBoxupdate()
                                pent.regen()
                            End If

                            ' This runs for fixed-label points too; for example, kotz 500 with
                            ' DikeyOlcek 10 and origin Z 100 gives 500 / 10 + 100 = 150.
                            pent._z = kotz / DikeyOlcek + CallByName(EnhObj, TextResources.OriginZMember(), CallType.Get)
                            ' The ID is inserted at the index from GetClosestSegment, which sets
                            ' its place in the route's point order.
                            seciliGuzergah.myPtIDs.Insert(index, pent.ID)

                        End If
                    End If
                End If
            End If

        End Sub

    End Class
End Namespace
