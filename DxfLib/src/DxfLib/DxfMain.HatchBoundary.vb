Option Strict Off
Option Explicit On

Imports ObjLib
Imports App.Text
Imports System
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace DxfLib
Partial Public Class DxfMain
    ''' <summary>
    ''' Reads hatch boundary paths until numPaths of them have been counted or a record with group
    ''' code 0 is reached, and returns them as one Collection of SegmentlerStr. A polyline path
    ''' becomes a single entry, while an edge path adds one entry per line, arc, ellipse or spline
    ''' edge. All entries of one path share the same GroupNo, which is the path's 1-based position.
    ''' The reader is left on the first record this method did not consume.
    ''' </summary>
    Public Function ReadHatchBoundaryPaths(ByVal numPaths As Integer) As Collection
        ' Moves past the record that was current on entry, so the loop starts on the record after
        ' it.
        readRecord()
        ReadHatchBoundaryPaths = New Collection()
        Dim pntNum As Integer = 0
        ' pntNum counts paths as they are read. A polyline path counts only when it produced
        ' points, and an edge path counts as soon as its 93 record is seen.
        Do While _groupCode <> 0 And pntNum < numPaths
            Select Case _groupCode
                Case 92
                    ' Val gives 0 for text that is not a number, so such a flag has no Polyline
                    ' bit and goes to the Else branch.
                    Dim pathTypeFlag As ObjLib.HatchBoundaryPathTypeFlag = Val(_recordValue)
                    If pathTypeFlag.HasFlag(HatchBoundaryPathTypeFlag.Polyline) Then
                        Dim plobj As New PolyLineObj
                        plobj.Type = EntityType.PolyLine
                        ' The path is marked closed here whatever closed value
                        ' ReadEdgePolylineBoundaryPath reads from the file.
                        plobj._Closed = True
                        ' ReadEdgePolylineBoundaryPath consumes the whole path, including a
                        ' trailing 97 record, so no readRecord is needed in this branch.
                        plobj.Points = ReadEdgePolylineBoundaryPath()
                        ' An empty vertex list adds nothing and leaves pntNum unchanged, so the
                        ' loop keeps looking for numPaths paths.
                        If plobj.Points.Count > 0 Then
                            pntNum += 1
                            ' vertexler is read just below, so regenVertex has to run after Points
                            ' is set.
                            plobj.regenVertex()
                            Dim segmentlerst As New SegmentlerStr
                            segmentlerst.Obje = plobj
                            segmentlerst.GroupNo = pntNum
                            ' SecimID is Count + 1 taken just before the Add, so the keys run "1",
                            ' "2", "3" in insertion order. ReadEdgeBoundaryPath uses the same rule
                            ' on the same collection. Collection.Add throws if a key is already
                            ' present.
                            segmentlerst.SecimID = ReadHatchBoundaryPaths.Count + 1
                            segmentlerst.points = New Collection
                            ' points receives the regenerated vertexler locations from index 1 to
                            ' Count - 1, not the raw points read from the file.
                            For i As Integer = 1 To plobj.vertexler.Count - 1
                                segmentlerst.points.Add(plobj.vertexler(i).Location)
                            Next
                            ReadHatchBoundaryPaths.Add(segmentlerst, segmentlerst.SecimID.ToString)

                        End If
                        plobj = Nothing
                    Else
                        ' A path without the Polyline bit is an edge path. Only its flag record is
                        ' consumed here, and its 93 edge-count record is handled on the next pass.
                        readRecord()
                    End If
                Case 93
                    ' Val gives 0 for a non-numeric count, and ReadEdgeBoundaryPath then reads one
                    ' record and no edges. The Double is converted to the Integer parameter under
                    ' Option Strict Off, which rounds a fraction to the nearest even integer.
                    Dim numEdges As Double = Val(_recordValue)
                    ' pntNum is raised before the edges are read, so every edge of this path
                    ' receives this value as its GroupNo.
                    pntNum += 1
                    ReadEdgeBoundaryPath(numEdges, ReadHatchBoundaryPaths, pntNum)
                Case Else
                    readRecord()
            End Select
        Loop
    End Function

    ''' <summary>
    ''' Reads numedges edges of one hatch path and appends one SegmentlerStr per line, arc, ellipse
    ''' or spline edge to segmentler, tagging each with GroupNo. Each branch starts on the edge-type
    ''' record and reads the edge's values by position, without checking their group codes except in
    ''' the spline branch. Each branch then ends with a readRecord that leaves the reader on the
    ''' next edge's type record. An unknown edge type consumes one record and adds nothing.
    ''' </summary>
    Public Sub ReadEdgeBoundaryPath(ByVal numedges As Integer, ByVal segmentler As Collection, ByVal GroupNo As Integer)

        ' Steps from the edge-count record onto the first edge-type record.
        readRecord()
        Dim pntlist(0) As ObjLib.PolylineVertex
        For i As Integer = 1 To numedges
            Dim edgeTypeData As Double = Val(_recordValue)
            ' Line edge. The four values are taken in the order start X, start Y, end X, end Y,
            ' and Z is set to 0.
            If edgeTypeData = 1 Then
                readRecord()
                Dim sX As Double = ParseDouble(_recordValue)
                readRecord()
                Dim sY As Double = ParseDouble(_recordValue)
                readRecord()
                Dim eX As Double = ParseDouble(_recordValue)
                readRecord()
                Dim eY As Double = ParseDouble(_recordValue)
                ' Moves onto the next edge's type record.
                readRecord()
                Dim Line1 As New ObjLib.Line
                Line1.Type = EntityType.Line
                Line1.StartPt = New ObjLib.Vector(sX, sY, 0)
                Line1.EndPt = New ObjLib.Vector(eX, eY, 0)
                Dim segmentlerst As New SegmentlerStr
                segmentlerst.Obje = Line1
                segmentlerst.GroupNo = GroupNo
                segmentlerst.SecimID = segmentler.Count + 1
                segmentlerst.points = New Collection
                ' A line edge's points are just its two ends.
                segmentlerst.points.Add(Line1.StartPt)
                segmentlerst.points.Add(Line1.EndPt)
                segmentler.Add(segmentlerst, segmentlerst.SecimID.ToString)

                Line1 = Nothing
            ElseIf edgeTypeData = 2 Then
                ' Arc edge. The values are read as center X, center Y, radius, start angle and end
                ' angle in degrees, then the counterclockwise flag.
                readRecord()
                Dim cX As Double = ParseDouble(_recordValue)
                readRecord()
                Dim cY As Double = ParseDouble(_recordValue)
                readRecord()
                Dim rad As Double = ParseDouble(_recordValue)
                readRecord()
                Dim sA As Double = ParseDouble(_recordValue)
                readRecord()
                Dim eA As Double = ParseDouble(_recordValue)
                readRecord()
                Dim ccw As Integer = Val(_recordValue)
                readRecord()

                Dim Arc1 As New ObjLib.Arc
                Arc1.Type = EntityType.Arc
                Arc1.Center = New Vector(cX, cY, 0)
                ' A clockwise arc is mirrored: each angle becomes 2π minus the other, so it is
                ' stored as a sweep from start up to end. For sA = 30 and eA = 90 with ccw = 0,
                ' start becomes 2π − π/2 = 3π/2 (270°) and end becomes 2π − π/6 = 11π/6 (330°).
                If ccw <> 0 Then
                    Arc1._StartAngle = sA * Math.PI / 180
                    Arc1._EndAngle = eA * Math.PI / 180
                Else
                    Arc1._StartAngle = 2 * Math.PI - (eA * Math.PI / 180)
                    Arc1._EndAngle = 2 * Math.PI - (sA * Math.PI / 180)
                End If
                Arc1._Radius = rad

                ' Keeps end above start so the sweep is positive. For a counterclockwise arc from
                ' 300° to 60°, start is 5.236 and end becomes 1.047 + 6.283 = 7.330, a 120° sweep.
                If Arc1._StartAngle > Arc1._EndAngle Then
                    Arc1._EndAngle += (2 * Math.PI)
                End If
                Dim segmentlerst As New SegmentlerStr
                segmentlerst.Obje = Arc1
                segmentlerst.GroupNo = GroupNo
                segmentlerst.SecimID = segmentler.Count + 1
                segmentlerst.points = New Collection
                ' The shared segmentsayisi is set to 32 for the sampling below and put back to its
                ' old value once the points are built, so other code keeps its own setting.
                Dim eskisegmentsayisi As Integer = ObjLib.DocumentHost.segmentsayisi
                ObjLib.DocumentHost.segmentsayisi = 32
                ' The sweep is split into segmentsayisi equal steps. A 90° arc gives a step of
                ' (π/2)/32 ≈ 0.0491 radians.
                Dim intervalAng As Double = Math.Abs(Arc1._StartAngle - Arc1._EndAngle) / ObjLib.DocumentHost.segmentsayisi
                ' Samples from the start angle up to one step short of the end, and the end point
                ' is added after the loop. Because the counter is a Double, rounding can change
                ' the number of samples by one.
                For j As Double = Arc1._StartAngle To Arc1._EndAngle - intervalAng Step intervalAng
                    Dim pX As Double = Arc1.Center.X + Arc1._Radius * Math.Cos(j)
                    Dim pY As Double = Arc1.Center.Y + Arc1._Radius * Math.Sin(j)
                    segmentlerst.points.Add(New ObjLib.Vector(pX, pY, 0))
                Next
                ' The last point is computed from _EndAngle itself, so the sampled arc ends
                ' exactly there. Together with the loop this gives about 33 points for 32 steps.
                Dim epX As Double = Arc1.Center.X + Arc1._Radius * Math.Cos(Arc1._EndAngle)
                Dim epY As Double = Arc1.Center.Y + Arc1._Radius * Math.Sin(Arc1._EndAngle)
                segmentlerst.points.Add(New ObjLib.Vector(epX, epY, 0))
                ObjLib.DocumentHost.segmentsayisi = eskisegmentsayisi
                segmentler.Add(segmentlerst, segmentlerst.SecimID.ToString)
                Arc1 = Nothing
            ElseIf edgeTypeData = 3 Then
                readRecord()
                Dim cX As Double = ParseDouble(_recordValue)
                readRecord()
                Dim cY As Double = ParseDouble(_recordValue)
                readRecord()
                Dim majorX As Double = ParseDouble(_recordValue)
                readRecord()
                Dim majorY As Double = ParseDouble(_recordValue)
                readRecord()
                Dim ratio As Double = ParseDouble(_recordValue)
                readRecord()
                Dim sA As Double = ParseDouble(_recordValue)
                readRecord()
                Dim eA As Double = ParseDouble(_recordValue)
                readRecord()
                Dim ccw As Boolean = (Val(_recordValue) <> 0)
                readRecord()

                Dim ellipse As New ObjLib.Ellipse
                ellipse.Type = EntityType.Ellipse
                ellipse.m_center = New ObjLib.Vector(cX, cY, 0)
                ' The Ellipse object keeps a doubled major-axis vector and a halved ratio, and v1
                ' and v2 below undo this. For a major axis (10, 0) and ratio 0.5, m_MajorAxisPt is
                ' (20, 0) and Ratio is 0.25, giving v1 = 10 and v2 = 10 × 0.25 × 2 = 5.
                ellipse.m_MajorAxisPt = New ObjLib.Vector(majorX, majorY, 0) * 2
                ellipse.Ratio = ratio / 2
                ' Clockwise angles are mirrored in the same way as in the arc branch.
                If ccw Then
                    ellipse.m_startAngle = sA * Math.PI / 180
                    ellipse.m_endAngle = eA * Math.PI / 180
                Else
                    ellipse.m_startAngle = 2 * Math.PI - (eA * Math.PI / 180)
                    ellipse.m_endAngle = 2 * Math.PI - (sA * Math.PI / 180)
                End If
                Dim v As Vector = ellipse.m_MajorAxisPt
                Dim v1 As Double = ellipse.m_MajorAxisPt.Lenght / 2
                Dim v2 As Double = v1 * ellipse.Ratio * 2

                ' The rotation terms use angle 0 (sine 0, cosine 1), so eX2 = v2·cos t and eY2 =
                ' v1·sin t. With v1 = 10, v2 = 5 and t = 90°, the point is (0, 10).
                Dim SinRoS As Double = Math.Sin(0)
                Dim CosRoS As Double = Math.Cos(0)

                Dim sinR As Double = Math.Sin(ellipse.m_startAngle)
                Dim cosR As Double = Math.Cos(ellipse.m_startAngle)

                Dim eX2 As Double = (v2 * cosR) * CosRoS - (v1 * sinR) * SinRoS
                Dim eY2 As Double = (v2 * cosR) * SinRoS + (v1 * sinR) * CosRoS
                ' The start angle is replaced by the angle GetAngle reports between the +X axis
                ' and that point. The result is treated as degrees and converted to radians, and
                ' the major-axis direction plays no part in it.
                Dim enang As Double = ObjLib.DocumentHost.GetAngle(New Vector(1, 0, 0), New Vector(eX2, eY2, 0))

                ellipse.m_startAngle = enang * Math.PI / 180

                sinR = Math.Sin(ellipse.m_endAngle)
                cosR = Math.Cos(ellipse.m_endAngle)

                eX2 = (v2 * cosR) * CosRoS - (v1 * sinR) * SinRoS
                eY2 = (v2 * cosR) * SinRoS + (v1 * sinR) * CosRoS

                ' The end angle is converted the same way.
                enang = ObjLib.DocumentHost.GetAngle(New Vector(1, 0, 0), New Vector(eX2, eY2, 0))
                ellipse.m_endAngle = enang * Math.PI / 180

                ' Keeps end above start, as in the arc branch.
                If ellipse.m_endAngle < ellipse.m_startAngle Then
                    ellipse.m_endAngle += (2 * Math.PI)
                End If
                ' segmentsayisi is 64 only around ellipse.regenVertex and is restored right after.
                Dim eskisegmentsayisi As Integer = ObjLib.DocumentHost.segmentsayisi
                ObjLib.DocumentHost.segmentsayisi = 64
                ellipse.regenVertex()
                ObjLib.DocumentHost.segmentsayisi = eskisegmentsayisi
                Dim plobj As New PolyLineObj
                plobj.Type = EntityType.PolyLine
                ' Points is sized to the ellipse vertex count. Each entry is reset to its default
                ' value before Location is set, so width and bulge start at their defaults.
                ReDim plobj.Points(ellipse.vertexler.Count - 1)
                For j As Integer = 0 To ellipse.vertexler.Count - 1
                    plobj.Points(j) = Nothing
                    plobj.Points(j).Location = ellipse.vertexler(j)
                Next
                plobj.regenVertex()
                Dim segmentlerst As New SegmentlerStr
                segmentlerst.Obje = plobj
                segmentlerst.GroupNo = GroupNo
                segmentlerst.SecimID = segmentler.Count + 1
                segmentlerst.points = New Collection
                ' points holds the ellipse vertices themselves, from index 0 on.
                For j As Integer = 0 To ellipse.vertexler.Count - 1
                    segmentlerst.points.Add(ellipse.vertexler(j))
                Next

                segmentler.Add(segmentlerst, segmentlerst.SecimID.ToString)
                plobj = Nothing
            ElseIf edgeTypeData = 4 Then
                ' Spline edge. Five header values are read by position, and the fourth and fifth
                ' set how many knot and control-point records are expected.
                readRecord()
                Dim NumOfControlPts As Double = Val(_recordValue)
                readRecord()
                Dim isPeriod As Boolean = (Val(_recordValue) <> 0)
                readRecord()
                Dim rational As Boolean = (Val(_recordValue) <> 0)
                readRecord()
                Dim NumOfKnots As Double = Val(_recordValue)
                Dim n As Double
                readRecord()
                Dim NumOfCtlPoints As Double = Val(_recordValue)
                readRecord()
                ' Knot records are stepped over while their group code is 40, and any other code
                ' ends the loop early. The spline below is built from the control points alone.
                For n = 1 To NumOfKnots
                    If _groupCode <> 40 Then Exit For
                    Dim knotVals As Double = ParseDouble(_recordValue)
                    readRecord()
                Next
                Dim cpts As New ArrayList
                ' A control point has to start with group code 10. Its Y value is taken by
                ' position, and a following group code 42 weight is consumed if present. Any other
                ' code ends the loop, so a short list yields fewer points.
                For n = 1 To NumOfCtlPoints
                    If _groupCode <> 10 Then Exit For
                    Dim ctlptX As Double = ParseDouble(_recordValue)
                    readRecord()
                    Dim ctlptY As Double = ParseDouble(_recordValue)
                    readRecord()
                    If _groupCode = 42 Then
                        Dim weight As Double = ParseDouble(_recordValue)
                        readRecord()
                    End If
                    cpts.Add(New Vector(ctlptX, ctlptY, 0))
                Next
                Dim Spline1 As New ObjLib.Spline
                Spline1.Type = EntityType.Spline
                Spline1.TypeAlt = 1

                ' With no control points this gives an empty array.
                ReDim Spline1.Points(cpts.Count - 1)
                For iasa As Integer = 0 To cpts.Count - 1
                    Spline1.Points(iasa) = Nothing
                    Spline1.Points(iasa).Location = CType(cpts(iasa), ObjLib.Vector)
                Next
                ' The sampled spline vertices, not the control points, become the polyline points
                ' and the entry's points.
                Spline1.regenVertex()
                Dim plobj As New PolyLineObj
                plobj.Type = EntityType.PolyLine
                ReDim plobj.Points(Spline1.vertexler.Count - 1)
                For j As Integer = 0 To Spline1.vertexler.Count - 1
                    plobj.Points(j) = Nothing
                    plobj.Points(j).Location = Spline1.vertexler(j)
                Next
                Dim segmentlerst As New SegmentlerStr
                segmentlerst.Obje = plobj
                segmentlerst.GroupNo = GroupNo
                segmentlerst.points = New Collection
                For j As Integer = 0 To Spline1.vertexler.Count - 1
                    segmentlerst.points.Add(Spline1.vertexler(j))
                Next
                ' SecimID is set just before the Add, so it still equals the new 1-based position.
                segmentlerst.SecimID = segmentler.Count + 1
                segmentler.Add(segmentlerst, segmentlerst.SecimID.ToString)
                plobj = Nothing
            Else
                readRecord()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reads one polyline boundary path and returns its vertices. The bulge flag, closed value and
    ''' vertex count are read by position. Vertices are then read while records carry group code 10,
    ''' each as X, Y and, when the bulge flag is set, a bulge taken by position. The result is
    ''' shorter than the count, or empty, when a vertex does not start with code 10.
    ''' </summary>
    Public Function ReadEdgePolylineBoundaryPath() As ObjLib.PolylineVertex()
        ' Called on the path-type record; this moves to the bulge-flag record.
        readRecord()
        Dim hasBulge As Boolean = (Val(_recordValue) <> 0)
        Dim bulge As Double = 0.0#
        readRecord()
        ' The closed value is read to step past it, since ReadHatchBoundaryPaths marks the path
        ' closed on its own.
        Dim isClosed As Double = Val(_recordValue)
        readRecord()
        Dim NumOfVertex As Double = Val(_recordValue)
        readRecord()
        Dim vertexList As New List(Of ObjLib.PolylineVertex)
        Dim i As Double
        For i = 0 To NumOfVertex - 1
            If _groupCode <> 10 Then Exit For
            Dim Xpt As Double = ParseDouble(_recordValue)
            readRecord()
            Dim Ypt As Double = ParseDouble(_recordValue)
            readRecord()
            bulge = 0
            If hasBulge Then
                bulge = ParseDouble(_recordValue)
                readRecord()
            End If
            ' The vertex is reset to its default, so its widths are zero and its bulge is 0 when
            ' the flag is off.
            Dim vertex As ObjLib.PolylineVertex = Nothing
            vertex.Location = New ObjLib.Vector(Xpt, Ypt, 0)
            vertex.Bulge = bulge
            vertexList.Add(vertex)
        Next
        Dim pntList() As ObjLib.PolylineVertex = vertexList.ToArray()
        ' Consumes the count record so the caller resumes on the record after it. The records that
        ' follow are left to the caller's Case Else.
        If _groupCode = 97 Then 'num of source boundary objects
            Dim num_source_boundary As Integer = Val(_recordValue)
            readRecord()
        End If
        ReadEdgePolylineBoundaryPath = pntList
    End Function
    ''' <summary>
    ''' Reads a POINT entity up to the next group code 0 record and builds one PointEnt from it,
    ''' taking layer and colour from Ent1. Inside a block it is stored in the current block by
    ''' handle. Outside a block it is shifted when the document setting below applies and is given
    ''' the current GroupNumber. With _useOffset it is also shifted by minus BasePoint and added to
    ''' Entities.
    ''' </summary>
    Public Sub ReadEntity_Point(ByVal Ent1 As ObjLib.Line, ByVal BlockAktif As Boolean)
        Dim p1 As ObjLib.Vector
        ' sz starts at 1 and is passed as the last PointEnt argument, so a point without a code 39
        ' record gets 1.
        Dim sz As Double = 1

        readRecord()
        ' Group codes are accepted in any order, and coordinates missing from the file keep their
        ' default value in p1.
        Do While (_groupCode <> 0)
            Select Case _groupCode
                Case 10
                    p1.X = ParseDouble(_recordValue)
                    readRecord()
                Case 20
                    p1.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 30
                    p1.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 39 ' Thickness (optional; default = 0)
                    sz = ParseDouble(_recordValue)
                    readRecord()
                ' Code 1001 starts extended data. The collection is created on first use and is
                ' kept in _extendedData across entities, and 1000 and 1040 values are appended as
                ' text.
                Case 1001
                    If _extendedData Is Nothing Then _extendedData = New Collection
                    readRecord()
                Case 1000
                    _extendedData.Add(_recordValue)
                    readRecord()
                Case 1040
                    _extendedData.Add(_recordValue)
                    readRecord()
                Case Else
                    readRecord()
            End Select
        Loop
        ' A new id is taken here even inside a block, where it is then replaced by 0.
        Dim gid As Integer = ObjLib.DocumentHost.GetGlID()
        Dim clr As ObjLib.AciColor = Ent1._Color
        If BlockAktif Then
            gid = 0
        End If
        ' Reprojection applies outside blocks, or inside when _useOffset is set, and only when a
        ' custom projection is on. It happens before any offset shift.
        If (Not BlockAktif Or _useOffset) AndAlso AppHelpers.CoordinateTransform.IsCustomProjection Then
            p1 = AppHelpers.CoordinateTransform.TransformCoordinate(p1)
        End If
        Dim r As New ObjLib.PointEnt(p1, 1, gid, Ent1._Layer, clr, sz)

        If _useOffset Then 'eger blok okunuyorsa
            r.MoveEnd(-BasePoint.X, -BasePoint.Y, 0)
            Entities.Add(r)
        End If
        ' Inside a block the point is regenerated, its bounding box is updated, and its handle is
        ' added to the block's Objects.
        If BlockAktif Then
            r.regen()
            r.BBoxupdate()
            _currentBlock.Objects.Add(r.Handle)
        Else
            ' Outside a block, a value reached through four late-bound property reads on Document
            ' is tested. When it is nonzero, the point is moved by the negated values of two other
            ' properties read through the same first three steps.
            If CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString167(), CallType.Get) <> 0 Then
                r.MoveEnd(-CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString168(), CallType.Get), -CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString169(), CallType.Get), 0)
            End If
        End If
        Dim lblen As Double = r._x
        If BlockAktif = False Then r.GroupNo = GroupNumber

        r = Nothing
    End Sub
    ''' <summary>
    ''' Reads a 3DFACE entity and turns its four corners into up to four Line edges: p1→p2, p2→p3,
    ''' p3→p4 and p4→p1. Edges whose two ends are equal are skipped. Any exception is shown in a
    ''' message box and not rethrown, and the reader is left wherever it stopped.
    ''' </summary>
    Public Sub ReadEntity_3DFACE(ByVal Ent1 As ObjLib.Line, ByVal BlockAktif As Boolean)
        Dim p2 As ObjLib.Vector
        Dim p1 As ObjLib.Vector
        Dim p3 As ObjLib.Vector
        Dim p4 As ObjLib.Vector
        Try
            readRecord()
            Do While (_groupCode <> 0)
                Select Case _groupCode
                    Case 10
                        p1.X = ParseDouble(_recordValue)
                        readRecord()
                    Case 20
                        p1.Y = ParseDouble(_recordValue)
                        readRecord()
                    Case 30
                        p1.Z = ParseDouble(_recordValue)
                        readRecord()
                    Case 11
                        p2.X = ParseDouble(_recordValue)
                        readRecord()
                    Case 21
                        p2.Y = ParseDouble(_recordValue)
                        readRecord()
                    Case 31
                        p2.Z = ParseDouble(_recordValue)
                        readRecord()
                    Case 12
                        p3.X = ParseDouble(_recordValue)
                        readRecord()
                    Case 22
                        p3.Y = ParseDouble(_recordValue)
                        readRecord()
                    Case 32
                        p3.Z = ParseDouble(_recordValue)
                        readRecord()
                    Case 13
                        p4.X = ParseDouble(_recordValue)
                        readRecord()
                    Case 23
                        p4.Y = ParseDouble(_recordValue)
                        readRecord()
                    Case 33
                        p4.Z = ParseDouble(_recordValue)
                        readRecord()
                    Case 39 ' Thickness (optional; default = 0)
                        Dim sz As Double = ParseDouble(_recordValue)
                        readRecord()
                    Case 1001
                        If _extendedData Is Nothing Then _extendedData = New Collection
                        readRecord()
                    Case 1000
                        _extendedData.Add(_recordValue)
                        readRecord()
                    Case 1040
                        _extendedData.Add(_recordValue)
                        readRecord()
                    Case Else
                        readRecord()
                End Select
            Loop
            Dim gid As Integer = ObjLib.DocumentHost.GetGlID()
            Dim clr As ObjLib.AciColor = Ent1._Color
            Dim corners() As ObjLib.Vector = {p1, p2, p3, p4}
            For k As Integer = 0 To 3
                Dim pa As ObjLib.Vector = corners(k)
                ' Mod 4 wraps the last corner back to the first. For a triangle saved with p3 =
                ' p4, the edge p3→p4 is skipped and three lines remain: p1→p2, p2→p3 and p4→p1.
                Dim pb As ObjLib.Vector = corners((k + 1) Mod 4)
                If pa.X = pb.X AndAlso pa.Y = pb.Y AndAlso pa.Z = pb.Z Then Continue For
                ' Outside blocks, or with _useOffset, a line is built only when Ent1.owner equals
                ' _currentOwner or _currentOwner equals a fixed table string. The edge at k = 0
                ' reuses gid and later edges take new ids.
                If BlockAktif = False Or _useOffset = True Then
                    If Ent1.owner = _currentOwner Or _currentOwner = StringTable.GetString4() Then
                        Dim line1 As New ObjLib.Line(pa, pb, 1, If(k = 0, gid, ObjLib.DocumentHost.GetGlID()), Ent1._Layer, clr, Ent1.MyLineType, Ent1._LineWeight)
                        line1._LineTypeScale = Ent1._LineTypeScale
                    End If
                Else
                    ' Inside a block the line is built field by field instead of through the
                    ' constructor.
                    Dim lin As New ObjLib.Line
                    lin.StartPt = pa
                    lin.EndPt = pb
                    lin._Layer = Ent1._Layer
                    lin.MyLineType = Ent1.MyLineType
                    lin._LineTypeScale = Ent1._LineTypeScale
                    lin._LineWeight = Ent1._LineWeight
                    lin._Color = clr
                    Dim ehandle As GCHandle = Nothing
                    ' GCHandle.Alloc makes a normal handle that keeps lin reachable, and its
                    ' IntPtr is the Handle the block stores. Setting ehandle to Nothing clears the
                    ' local only and does not free the handle.
                    ehandle = GCHandle.Alloc(lin)
                    lin.Handle = GCHandle.ToIntPtr(ehandle)
                    ehandle = Nothing
                    lin.Type = EntityType.Line
                    lin.BBoxupdate()

                    _currentBlock.Objects.Add(lin.Handle)
                    lin = Nothing
                End If
            Next
        Catch eqqwqw As Exception
            MsgBox(eqqwqw.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads an LWPOLYLINE entity into a vertex array and builds one PolyLineObj from it. The
    ''' object is then stored as in ReadEntity_Point: by handle in the current block, or with the
    ''' document-level shift and GroupNumber outside blocks. When _useOffset is set it also gets a
    ''' BasePoint shift and an Entities entry. Codes 40, 41 and 42 attach to the vertex read last,
    ''' so they take effect only after that vertex's 20 record.
    ''' </summary>
    Public Sub ReadEntity_lwPolyLine(ByVal Ent1 As ObjLib.Line, ByVal BlockAktif As Boolean)

        readRecord()
        Dim wdt As Double
        Dim Xpt As Double
        Dim vC As Integer = 0
        Dim tPoint As New ObjLib.PolylineVertex
        Dim closed As Boolean = False
        ' pntlist starts with one slot and grows by doubling, and vC is the number of vertices
        ' filled.
        Dim pntlist(0) As ObjLib.PolylineVertex
        Dim countGiven As Boolean = False
        Dim hasElevation As Boolean = False
        Do While (_groupCode <> 0)
            Select Case _groupCode
                Case 38
                    Dim Elevation As Double = ParseDouble(_recordValue)
                    readRecord()
                Case 39
                    Dim thck As Double = ParseDouble(_recordValue)
                    readRecord()
                Case 43
                    ' Code 43 is a constant width applied to vertices read after it, and a later
                    ' 40 or 41 overrides it for one vertex.
                    wdt = ParseDouble(_recordValue)
                    readRecord()
                Case 40
                    If vC > 0 Then pntlist(vC - 1).StartWidth = ParseDouble(_recordValue)
                    readRecord()
                Case 41
                    If vC > 0 Then pntlist(vC - 1).EndWidth = ParseDouble(_recordValue)
                    readRecord()
                Case 70
                    Dim polylineflags As ObjLib.PolylineFlag = Val(_recordValue)
                    ' closed is set from the IsClosed bit alone.
                    If polylineflags.HasFlag(ObjLib.PolylineFlag.IsClosed) Then
                        closed = True
                    End If
                    Dim flag As Double = Val(_recordValue)
                    '1 = Closed; 128 = Plinegen
                    If flag <> 0 Then
                        If flag <> 1 Then
                            If flag <> 2 Then
                                If flag <> 4 Then
                                    If flag <> 8 Then
                                        If flag <> 16 Then
                                            If flag <> 32 Then
                                                If flag <> 64 Then
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    readRecord()
                Case 90
                    ' Code 90 empties the array, and the doubling below then grows it from length
                    ' 0 to 1.
                    ReDim pntlist(-1)
                    countGiven = True
                    readRecord()
                Case 10
                    ' X is held until the matching 20 record arrives, which creates the vertex.
                    Xpt = ParseDouble(_recordValue)
                    readRecord()
                Case 20
                    Dim Ypt As Double = ParseDouble(_recordValue)
                    tPoint = Nothing
                    tPoint.Location = New ObjLib.Vector(Xpt, Ypt, 0)
                    If wdt <> 0 Then
                        tPoint.StartWidth = wdt
                        tPoint.EndWidth = wdt
                    End If
                    If vC >= pntlist.Length Then
                        ' Growth doubles the length: 0→1, 1→2, 2→4, 4→8.
                        ReDim Preserve pntlist(Math.Max(2 * pntlist.Length, 1) - 1)
                    End If
                    pntlist(vC) = tPoint
                    vC += 1
                    readRecord()
                Case 42
                    If vC > 0 Then pntlist(vC - 1).Bulge = ParseDouble(_recordValue)
                    readRecord()
                Case Else
                    readRecord()
            End Select
        Loop
        ' Trims the array to exactly vC entries. For three vertices after a 90 record, the length
        ' goes 0, 1, 2, 4 and the trim leaves 3. With a 90 record and no vertices it leaves an
        ' empty array.
        If vC > 0 OrElse countGiven Then
            ReDim Preserve pntlist(vC - 1)
        End If
        Dim gid As Integer = ObjLib.DocumentHost.GetGlID()
        Dim clr As ObjLib.AciColor = Ent1._Color
        If BlockAktif Then
            gid = 0
        End If
        ' Reprojection uses the same condition as in ReadEntity_Point and is applied to each
        ' vertex location.
        If (Not BlockAktif Or _useOffset) AndAlso AppHelpers.CoordinateTransform.IsCustomProjection Then
            For i As Integer = 0 To pntlist.Count - 1
                pntlist(i).Location = AppHelpers.CoordinateTransform.TransformCoordinate(pntlist(i).Location)
            Next
        End If
        Dim plobj As New PolyLineObj(EntityType.PolyLine, gid, pntlist, closed, Ent1._Layer, clr, False, Ent1.MyLineType, Ent1._LineWeight)
        plobj._LineTypeScale = Ent1._LineTypeScale

        If _useOffset Then 'eger blok okunuyorsa
            plobj.MoveEnd(-BasePoint.X, -BasePoint.Y, 0)
            Entities.Add(plobj)
        End If
        If BlockAktif Then
            plobj.regen()
            plobj.BBoxupdate()
            _currentBlock.Objects.Add(plobj.Handle)
        Else
            ' This is the same late-bound test and shift as in ReadEntity_Point.
            If CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString167(), CallType.Get) <> 0 Then
                plobj.MoveEnd(-CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString168(), CallType.Get), -CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString169(), CallType.Get), 0)
            End If
        End If
        If BlockAktif = False Then plobj.GroupNo = GroupNumber
        plobj = Nothing
    End Sub
End Class
End Namespace
