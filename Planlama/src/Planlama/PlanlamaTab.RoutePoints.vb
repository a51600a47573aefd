' Snaps map points onto the segments of a route and keeps the route's ordered point-ID list, and
' the yellow polyline drawn from it, in step. Both insertion paths test a segment the same way: a
' rectangle reaching PointAlpha + 0.1 to each side of the segment filters candidates, the
' perpendicular foot on the segment line is computed, and the foot counts only if it lies between
' the two endpoints. GuzergahPtEkle_Point2 gathers matching points along every segment, while
' GuzergahPtEkle_nokta inserts one point through GetClosestSegment. Every ID lookup goes through
' getPt. The polyline builders read myPtIDs only when called, so a new order shows only after they
' run again.
Imports System.Data.SqlTypes
Imports System.Drawing.Imaging
Imports System.Math
Imports System.Security.Cryptography
Imports ObjLib

Namespace Planlama
Partial Public Class PlanlamaTab
    Inherits System.Windows.Forms.Form


#Region "Guzergah"

    ''' <summary>
    ''' Moves every Diger-type map point lying in a segment's band onto that segment, then rebuilds
    ''' myPtIDs as each segment's start ID followed by its captured points in increasing distance
    ''' from that start, ending with the route's last ID.
    ''' </summary>
    Sub GuzergahPtEkle_Point2(ByVal seciliGuzergah As MapGuzergah, ByVal secilinoktalarList As List(Of PointEnt), ByVal EnhObj As Object)
        ' The Fd and ZD offsets of this object relate the entity coordinates (_x, _y) to utmCoord;
        ' the write-back below keeps utmCoord equal to _x, _y plus this offset.
        Dim confObj = ActiveDoc1.Config.TemelAyar.Vector3TanimsizAlanlandir

        Dim Selectedindexes As New List(Of List(Of MapNokta))

        ' Builds one list per segment, so Selectedindexes ends with myPtIDs.Count - 1 entries.
        For pti As Integer = 1 To seciliGuzergah.myPtIDs.Count - 1

            Dim pt1 = getPt(seciliGuzergah.myPtIDs.Item(pti - 1))
            Dim pt2 = getPt(seciliGuzergah.myPtIDs.Item(pti))
            If pt1 IsNot Nothing And pt2 IsNot Nothing Then
                Dim p1 As New Vector(pt1.utmCoord.X, pt1.utmCoord.Y, 0)
                Dim p2 As New Vector(pt2.utmCoord.X, pt2.utmCoord.Y, 0)
                ' The frame is chosen from the first endpoint only: for EPSG 4326 the raw entity
                ' coordinates are used instead of utmCoord.
                If pt1.NoktaEnt.hedef_epsg = 4326 Then
                    p1 = New Vector(pt1.NoktaEnt._x, pt1.NoktaEnt._y, 0)
                    p2 = New Vector(pt2.NoktaEnt._x, pt2.NoktaEnt._y, 0)
                End If
                Dim alpha As Double = ActiveMainform1.MapObjelerAyar.PointAlpha + 0.1

                Dim dir = p2 - p1
                Dim dirnorm = dir.norm()

                ' Crossing the unit direction with the Z axis gives the unit normal in the XY
                ' plane, which sets the band's sideways extent.
                Dim dirDikNorm = dirnorm.crossProduct(dirnorm, New Vector(0, 0, 1))

                Dim p11 = p1 + dirDikNorm * alpha
                Dim p21 = p1 - dirDikNorm * alpha
                Dim p12 = p2 - dirDikNorm * alpha
                Dim p22 = p2 + dirDikNorm * alpha

                ' The corners run p1+n, p1-n, p2-n, p2+n, so they trace the rectangle's outline in
                ' order, as a polygon test needs.
                Dim dizi = {p11, p21, p12, p22}

                Dim slindexes As New List(Of MapNokta)

                For Each pt As MapNokta In ActiveDoc1.MapData.getPointList
                    Dim tpr = pt.Tip
                    If tpr = enhNoktaTip.Diger Then

                        Dim k As New Vector

                        If pt.NoktaEnt.hedef_epsg = 4326 Then
                            k = New Vector(pt.NoktaEnt._x, pt.NoktaEnt._y, 0)
                        Else
                            k = New Vector(pt.utmCoord.X, pt.utmCoord.Y, 0)
                        End If

                        If DocumentHost.TestPtinPolygon(dizi, k) Then

                            ' Perpendicular foot of k on the line p1-p2, e.g. p1=(0,0), p2=(10,0),
                            ' k=(3,2): rvalue = (0*3 - 10*2)/100 = -0.2, giving snx = 3 and sny =
                            ' 2 + (-0.2)*10 = 0, so the foot is (3,0).
                            Dim rvalue As Double = ((p2.Y - p1.Y) * (k.X - p1.X) _
                                        - (p2.X - p1.X) * (k.Y - p1.Y)) _
                                        / ((p2.Y - p1.Y) ^ 2 + (p2.X - p1.X) ^ 2)
                            Dim snx As Double = k.X - rvalue * (p2.Y - p1.Y)
                            Dim sny As Double = k.Y + rvalue * (p2.X - p1.X)

                            Dim intsecPt As New Vector(snx, sny, 0)

                            dir = p2 - p1
                            Dim dirLenght = dir.Lenght
                            dir = intsecPt - p1
                            Dim dirLenght1 = dir.Lenght
                            dir = intsecPt - p2
                            Dim dirLenght2 = dir.Lenght

                            ' The foot lies on the segment only when its distances to both ends
                            ' add up to the segment length, within 0.001.
                            If Abs(dirLenght - (dirLenght1 + dirLenght2)) < 0.001 Then
                                ' For 4326 points the foot is in entity coordinates, so the offset
                                ' is added first; the two lines below then put it back into _x, _y
                                ' and leave utmCoord shifted by the offset.
                                If pt.NoktaEnt.hedef_epsg = 4326 Then
                                    snx += confObj.Fd
                                    sny += confObj.ZD
                                End If
                                pt.NoktaEnt._x = snx - confObj.Fd
                                pt.NoktaEnt._y = sny - confObj.ZD
                                pt.utmCoord.X = snx
                                pt.utmCoord.Y = sny

                                slindexes.Add(pt)
                            End If
                        End If
                    End If
                Next

                Selectedindexes.Add(slindexes)

            Else
                ' An empty list keeps each entry aligned with its segment start, which the jk
                ' counter below reads by position.
                Selectedindexes.Add(New List(Of MapNokta))
            End If

        Next

        Dim alllistindex As New List(Of Integer)
        Dim jk = 0
        For Each lst In Selectedindexes
            ' jk walks the segment start IDs in order. Each start is added even when getPt cannot
            ' find it.
            Dim id1 = seciliGuzergah.myPtIDs.Item(jk)
            Dim pt1 = getPt(id1)
            jk += 1
            alllistindex.Add(id1)
            If Not pt1 Is Nothing Then
                Dim ene = 0.0
                For i As Integer = 0 To lst.Count - 1
                    ' Each pass picks the nearest point still farther from the start than the
                    ' previous pick, so the points come out sorted by distance along the segment.
                    Dim enYakinMesafe As Double = 10000000
                    Dim indexsir As MapNokta = Nothing
                    For i2 As Integer = 0 To lst.Count - 1
                        Dim ds = Math.Sqrt((lst.Item(i2).utmCoord.X - pt1.utmCoord.X) ^ 2 + (lst.Item(i2).utmCoord.Y - pt1.utmCoord.Y) ^ 2)
                        ' Because the lower bound is strict, a point at exactly the same distance
                        ' as the previous pick is not picked again.
                        If ds <= enYakinMesafe And ds > ene Then
                            enYakinMesafe = ds
                            indexsir = lst.Item(i2)
                        End If
                    Next
                    If Not indexsir Is Nothing Then
                        ene = enYakinMesafe
                        alllistindex.Add(indexsir.NoktaEnt.ID)
                    End If
                Next
            End If
        Next

        ' The loop above only adds segment starts, so the final route ID is appended here. This
        ' needs myPtIDs to hold at least one ID.
        alllistindex.Add(seciliGuzergah.myPtIDs.Item(seciliGuzergah.myPtIDs.Count - 1))

        ' Points captured here keep their moved coordinates even though only the ID list is
        ' replaced.
        seciliGuzergah.myPtIDs = alllistindex

    End Sub

    ''' <summary>
    ''' Inserts a single point into the route when it is not already there and its label has neither
    ''' "White" nor "Black".
    ''' </summary>
    Sub GuzergahPtEkle_nokta(ByVal seciliGuzergah As MapGuzergah, ByVal pent As PointEnt, ByVal EnhObj As Object)
        Dim confObj = ActiveDoc1.Config.TemelAyar.Vector3TanimsizAlanlandir
        Dim farkRes As Vector
        Dim enyakinindex As Integer
        Dim enyakin As Double

        If Not seciliGuzergah.myPtIDs.Contains(pent.ID) AndAlso (Not pent.label.Contains("White") And Not pent.label.Contains("Black")) Then

            Dim pt = getPt(pent.ID)

            Dim k As New Vector

            ' With no matching map point, or in 4326, the entity's own coordinates serve as the
            ' query point.
            If pt Is Nothing Or pent.hedef_epsg = 4326 Then
                k = New Vector(pent._x, pent._y, 0)
            Else
                k = New Vector(pt.utmCoord.X, pt.utmCoord.Y, 0)
            End If

            ' BoundControl True limits the search to segments whose band contains the point.
            If GetClosestSegment(seciliGuzergah, New Vector(k.X, k.Y, 0), farkRes, enyakinindex, enyakin, EnhObj, True) Then
                ' This cut-off is tighter than the PointAlpha + 0.1 band used inside
                ' GetClosestSegment.
                If enyakin < ActiveMainform1.MapObjelerAyar.PointAlpha Then
                    pent.Selected = False
                    ' Points labelled "Maviisikai" or "Broadcast" join the route but keep their
                    ' own position; others are snapped to the foot.
                    If Not pent.label.Contains("Maviisikai") And Not pent.label.Contains("Broadcast") Then
                        pent._x = farkRes.X
                        pent._y = farkRes.Y
                        pent.BBoxupdate()
                        pent.regen()
                    End If

                    ' enyakinindex is the end index of the closest segment, so Insert places the
                    ' point between its two ends: IDs [A,B,C] with segment B-C (index 2) become
                    ' [A,B,P,C].
                    seciliGuzergah.myPtIDs.Insert(enyakinindex, pent.ID)
                End If


            End If
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the polyline from the entity coordinates of each route ID it can find. It creates
    ''' the entity when the ByRef argument is Nothing and otherwise replaces its vertices in place.
    ''' </summary>
    Sub seciliGuzergah_update(ByVal seciliGuzergah As MapGuzergah, ByRef seciliGuzergahEnt As PolyLineObj)

        Dim lstvertex As New List(Of PolylineVertex)
        For i As Integer = 0 To seciliGuzergah.myPtIDs.Count - 1
            Dim mapnokta = Me.getPt(seciliGuzergah.myPtIDs.Item(i))

            If mapnokta IsNot Nothing Then

                Dim vertex As New PolylineVertex
                vertex.Location = New Vector(mapnokta.NoktaEnt._x, mapnokta.NoktaEnt._y)

                lstvertex.Add(vertex)
            End If
        Next

        If seciliGuzergahEnt Is Nothing Then
            seciliGuzergahEnt = New PolyLineObj
            Dim id = GetGlID()
            seciliGuzergahEnt = New PolyLineObj(3, id, lstvertex.ToArray, False, ActiveDoc1.Config.Layers.CreateNew("Guzergahlar"), New AciColor(256S), False, ActiveDoc1.CizgiTur(1), LineWeight.ByLineW80)
            seciliGuzergahEnt.TypeAlt = EntityType.enh_guzergah
        Else
            seciliGuzergahEnt.Points = lstvertex.ToArray
        End If

        ' Colour, transparency and weight are set in both branches, so an existing entity also
        ' gets the route look back.
        seciliGuzergahEnt._Color = New AciColor(1.0F, 1.0F, 0.0F)
        seciliGuzergahEnt._alpha = 0.5
        seciliGuzergahEnt._LineWeight = LineWeight.ByLineW80

        ' Regenerating after the points change, then updating the bounding box, lets the drawing
        ' and its extent follow the new vertex list.
        seciliGuzergahEnt.regen()
        seciliGuzergahEnt.regenVertex()
        seciliGuzergahEnt.BBoxupdate()
        lstvertex = Nothing
    End Sub
    ''' <summary>
    ''' Same vertex building and styling as seciliGuzergah_update, but it always returns a new
    ''' entity with a fresh ID on the "Guzergahlar" layer.
    ''' </summary>
    Function GetYeniGuzergahEnt(ByVal seciliGuzergah As MapGuzergah) As PolyLineObj
        Dim lstvertex As New List(Of PolylineVertex)
        For i As Integer = 0 To seciliGuzergah.myPtIDs.Count - 1

            Dim mapnokta = Me.getPt(seciliGuzergah.myPtIDs.Item(i))

            If mapnokta IsNot Nothing Then

                Dim vertex As New PolylineVertex
                vertex.Location = New Vector(mapnokta.NoktaEnt._x, mapnokta.NoktaEnt._y)
                lstvertex.Add(vertex)
            End If
        Next

        Dim seciliGuzergahEnt As New PolyLineObj
        Dim id1 = GetGlID()
        seciliGuzergahEnt = New PolyLineObj(3, id1, lstvertex.ToArray, False, ActiveDoc1.Config.Layers.CreateNew("Guzergahlar"), New AciColor(256S), False, ActiveDoc1.CizgiTur(1), LineWeight.ByLineW80)
        seciliGuzergahEnt.TypeAlt = EntityType.enh_guzergah

        seciliGuzergahEnt._Color = New AciColor(1.0F, 1.0F, 0.0F)
        seciliGuzergahEnt._alpha = 0.5
        seciliGuzergahEnt._LineWeight = LineWeight.ByLineW80

        seciliGuzergahEnt.regen()
        seciliGuzergahEnt.regenVertex()
        seciliGuzergahEnt.BBoxupdate()
        lstvertex = Nothing

        Return seciliGuzergahEnt
    End Function

    ''' <summary>
    ''' Linear search of the map's point list by ID. It returns the first match, or Nothing, so
    ''' callers looping over a route scan the whole list once per ID.
    ''' </summary>
    Function getPt(ByVal id As String) As MapNokta
        For Each ptmap As MapNokta In ActiveDoc1.MapData.getPointList
            If ptmap.NoktaEnt.ID = id Then
                Return ptmap
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Finds the route segment nearest to pt0 and returns the foot point, the segment's end index
    ''' and the distance through the ByRef arguments. It returns True only if some segment accepted
    ''' the point.
    ''' </summary>
    Function GetClosestSegment(ByVal seciliGuzergah As MapGuzergah, ByVal pt0 As Vector, ByRef intSecPt As Vector, ByRef enyakinindex As Integer, ByRef enyakin As Double, ByVal EnhObj As Object, ByVal BoundControl As Boolean) As Boolean
        Dim ww = ActiveDoc1.Config.TemelAyar.Vector3TanimsizAlanlandir
        ' Both the query point and the route points are shifted by the same offset, so the
        ' returned intSecPt is in the shifted frame. For 4326 routes neither is shifted.
        Dim pt01 = pt0 - CType(ww, Vector)

        ' These start values act as sentinels: any real distance beats enyakin, and an unchanged
        ' intSecPt.X means no segment matched.
        enyakin = 100000000000.0
        enyakinindex = 0

        intSecPt.X = -1000000000

        For i As Integer = 1 To seciliGuzergah.myPtIDs.Count - 1
            Dim ptob1 = getPt(seciliGuzergah.myPtIDs.Item(i - 1))
            Dim ptob2 = getPt(seciliGuzergah.myPtIDs.Item(i))

            If ptob1 IsNot Nothing And ptob2 IsNot Nothing Then

                Dim p0 As Vector = New Vector(ptob1.utmCoord.X, ptob1.utmCoord.Y, 0) - CType(ww, Vector)
                Dim p1 As Vector = New Vector(ptob2.utmCoord.X, ptob2.utmCoord.Y, 0) - CType(ww, Vector)

                pt01 = pt0 - CType(ww, Vector)
                ' The frame follows the segment's first point, and pt01 is reset each pass because
                ' segments may differ in EPSG.
                If ptob1.NoktaEnt.hedef_epsg = 4326 Then
                    p0 = New Vector(ptob1.NoktaEnt._x, ptob1.NoktaEnt._y, 0)
                    p1 = New Vector(ptob2.NoktaEnt._x, ptob2.NoktaEnt._y, 0)
                    pt01 = pt0
                End If

                Dim alpha As Double = ActiveMainform1.MapObjelerAyar.PointAlpha + 0.1


                Dim dir = p1 - p0
                Dim dirnorm = dir.norm()

                Dim dirDikNorm = dirnorm.crossProduct(dirnorm, New Vector(0, 0, 1))

                Dim p11b = p0 + dirDikNorm * alpha
                Dim p21b = p0 - dirDikNorm * alpha
                Dim p12b = p1 - dirDikNorm * alpha
                Dim p22b = p1 + dirDikNorm * alpha

                Dim dizi = {p11b, p21b, p12b, p22b}


                ' With BoundControl False the band test is skipped and every segment whose foot
                ' lies within its ends competes.
                If DocumentHost.TestPtinPolygon(dizi, pt01) Or Not BoundControl Then

                    Dim rvalue As Double = ((p1.Y - p0.Y) * (pt01.X - p0.X) _
                                            - (p1.X - p0.X) * (pt01.Y - p0.Y)) _
                                            / ((p1.Y - p0.Y) ^ 2 + (p1.X - p0.X) ^ 2)


                    Dim snx As Double = pt01.X - rvalue * (p1.Y - p0.Y)
                    Dim sny As Double = pt01.Y + rvalue * (p1.X - p0.X)

                    Dim projectedPt As New Vector(snx, sny, 0)

                    dir = p1 - p0
                    Dim dirLenght = dir.Lenght
                    dir = projectedPt - p0
                    Dim dirLenght1 = dir.Lenght
                    dir = projectedPt - p1
                    Dim dirLenght2 = dir.Lenght

                    If Abs(dirLenght - (dirLenght1 + dirLenght2)) < 0.001 Then

                        dir = pt01 - New Vector(snx, sny, 0)
                        ' Despite its name this is the actual distance, so callers can compare it
                        ' directly with PointAlpha.
                        Dim closestdistsquare = dir.Lenght

                        ' The strict comparison keeps the earlier segment when two give the same
                        ' distance.
                        If closestdistsquare < enyakin Then
                            enyakin = closestdistsquare
                            enyakinindex = i
                            intSecPt = New Vector(snx, sny, 0)
                        End If
                    End If

                End If
            End If
        Next

        ' Any accepted foot overwrites intSecPt, so the sentinel still standing here means no
        ' segment qualified.
        If intSecPt.X = -1000000000 Then
            Return False
        Else
            Return True
        End If
    End Function
#End Region


End Class
End Namespace
