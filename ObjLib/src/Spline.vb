' Models a spline drawing entity whose control points in Points are turned into a sampled curve in
' vertexler by regenVertex, using a cubic spline when TypeAlt is 0 and a B-spline when it is 1.
' drawalt renders vertexler as dashes, a filled polygon or a line strip, and regen records that
' output into the OpenGL display list named by ID, which Draw replays. Move, Rotate and Mirror
' only draw a transformed preview, while MoveEnd, RotateEnd, MirrorEnd and ScaleEnd rewrite
' Points. The rotate, mirror and scale ends then rebuild the curve, box and list through
' regenVertex, BBoxupdate and regen. Print sends the same curve to a System.Drawing Graphics, and
' SplineTypeList supplies the spline type names shown in the property grid.
Imports System.ComponentModel
Imports System.Drawing
Imports Tao.OpenGl

Public Class Spline
    Inherits Entity
    ''' <summary>
    ''' When true, regenVertex and Kesikli_drawPolyline add a copy of the first control point at the
    ''' end, so the curve returns to its start.
    ''' </summary>
    Public _Closed As Boolean
    Public _Border, _Filled As Boolean
    Public _Fillcolor As New AciColor
    ''' <summary>
    ''' Control points edited by the user; every geometric change ends up here, and vertexler is
    ''' derived from them.
    ''' </summary>
    Public Points() As PolylineVertex
    Dim A As Double
    ' The line type name that defers to the layer's, the LIST text, and the marker of a property
    ' that differs across a multi-selection.
    Private Const propBylayer As String = "ByLayer"
    Private Const Spline_getlist As String = "Spline_getlist"
    Private Const Multiple As String = "*VARIES*"
    Public Polygon As Boolean
    ''' <summary>
    ''' Sampled curve points produced by regenVertex and read by the drawing, preview and print
    ''' methods; it holds one empty slot until the first regenVertex.
    ''' </summary>
    Public vertexler(0) As Vector
    Public OzelRenk As Integer
    ''' <summary>
    ''' Copied from Class1.segmentsayisi at construction and passed as the segment count by
    ''' GetFontBezierPt; EkrandaCizim raises it to 128 only while it calls regenVertex.
    ''' </summary>
    Public SegmentSayisi As Integer

    Sub New()

    End Sub
    ''' <summary>
    ''' The Type argument is not used, since Type is always set to EntityType.Spline. InitEntity is
    ''' called last, after every field it might read has been assigned.
    ''' </summary>
    Sub New(ByVal Type As Integer, ByVal ID As Integer, ByVal Points() As PolylineVertex, ByVal Closed As Boolean, ByVal LayerName As Layers, ByVal colors As AciColor, ByVal PolygonMode As Boolean, ByVal CizgiTip As CizgiTipi, ByVal lineweight1 As LineWeight)
        Me.Type = EntityType.Spline
        Me.ID = ID

        _Closed = Closed
        Me.Points = Points

        _Layer = LayerName
        _Color = colors
        MyLineType = CizgiTip
        Polygon = PolygonMode
        _LineTypeScale = 1

        _LineWeight = lineweight1
        SegmentSayisi = Class1.segmentsayisi

        _Fillcolor = New AciColor(256)

        InitEntity(Me)
    End Sub
    ''' <summary>
    ''' The box covers the control points in X and Y only, not the sampled curve. Either side under
    ''' 0.001 is widened to 0.01; for example, points all on y = 5 give H = 0, stored as 0.01. When
    ''' Points is Nothing, the previous box is kept.
    ''' </summary>
    Public Overrides Sub BBoxupdate()

        If Points Is Nothing = False Then
            Dim pmax = New Vector, pmin = New Vector
            pmin.X = 100000000000.0
            pmin.Y = 100000000000.0
            pmax.X = -100000000000.0
            pmax.Y = -100000000000.0
            For i = 0 To Points.Count - 1
                If Points(i).Location.X < pmin.X Then
                    pmin.X = Points(i).Location.X
                End If
                If Points(i).Location.Y < pmin.Y Then
                    pmin.Y = Points(i).Location.Y
                End If
                If Points(i).Location.X > pmax.X Then
                    pmax.X = Points(i).Location.X
                End If
                If Points(i).Location.Y > pmax.Y Then
                    pmax.Y = Points(i).Location.Y
                End If
            Next
            Dim W As Double = Math.Abs(pmin.X - pmax.X)
            Dim H As Double = Math.Abs(pmin.Y - pmax.Y)
            If W < 0.001 Then W = 0.01
            If H < 0.001 Then H = 0.01

            BOundingBox.X = pmin.X
            BOundingBox.Y = pmin.Y
            BOundingBox.Width = W
            BOundingBox.Height = H
        End If
    End Sub
    Public Overrides Sub Draw()
        ' For an Integer, Nothing is 0, so a nonzero ID replays the compiled display list and zero
        ' draws immediately through drawalt.
        If ID <> Nothing Then
            Gl.glCallList(ID)
        Else
            Me.drawalt()
        End If
        ' Highlights a selected spline with a stippled cyan open strip through its control points,
        ' not through the curve, and skips this in color-drawing mode.
        If Me.Selected = True AndAlso Class1.ColorDrawing = False Then
            Gl.glEnable(Gl.GL_LINE_STIPPLE)
            Gl.glLineStipple(2, 43690)
            Gl.glColor3f(0.0!, 1.0!, 1.0!)

            Gl.glBegin(Gl.GL_LINE_STRIP)
            For i As Integer = 0 To Points.Count - 1
                Gl.glVertex2f(Points(i).Location.X, Points(i).Location.Y)
            Next
            Gl.glEnd()
            Gl.glDisable(Gl.GL_LINE_STIPPLE)
        End If
    End Sub
    ''' <summary>
    ''' Renders vertexler with OpenGL calls; when regen calls it, the calls are recorded into the
    ''' display list instead of drawn.
    ''' </summary>
    Public Overrides Sub drawalt()
        Dim cizgitipi As CizgiTipi
        cizgitipi = MyLineType
        ' A ByLayer line type is replaced by the layer's line type before the dash check.
        If MyLineType.name = propBylayer Then cizgitipi = _Layer.LineType
        If cizgitipi.segments.Count > 0 Then
            ' The entity scale is multiplied by the type's own scale, and a product of 0 is
            ' treated as 1; for example, 2 × 0.5 draws dashes at scale 1.
            Dim lscale As Double = LinetypeScale * cizgitipi.LineTypeScale
            If lscale = 0 Then
                lscale = 1
            End If
            chy = 1
            chz = 0

            ' Each consecutive pair of curve points is passed to DrawLine as one dashed segment,
            ' so n points give n - 1 calls.
            For i As Integer = 0 To vertexler.Count - 2
                DrawLine(Me, vertexler(i), vertexler(i + 1), cizgitipi, lscale)
            Next
        Else
            If Me._Filled = True Then
                Gl.glBegin(Gl.GL_POLYGON)
                ' The polygon uses every point but the last one; GL_POLYGON joins the final vertex
                ' back to the first by itself.
                For i As Integer = 0 To vertexler.Count - 2
                    Gl.glVertex3f(vertexler(i).X, vertexler(i).Y, vertexler(i).Z)
                Next
                Gl.glEnd()
            Else
                Gl.glBegin(Gl.GL_LINE_STRIP)
                For i As Integer = 0 To vertexler.Count - 1
                    Gl.glVertex3f(vertexler(i).X, vertexler(i).Y, vertexler(i).Z)
                Next
                ' An open strip has no closing edge, so a closed spline repeats the first point at
                ' the end.
                If Me._Closed = True Then
                    Gl.glVertex3f(vertexler(0).X, vertexler(0).Y, vertexler(0).Z)
                End If
                Gl.glEnd()
            End If
        End If
    End Sub
    ''' <summary>
    ''' glBasla and glBitir bracket a caller's vertices, opening a polygon when filled and separate
    ''' line pairs otherwise.
    ''' </summary>
    Public Sub glBasla()
        If Me._Filled = True Then
            Gl.glBegin(Gl.GL_POLYGON)
        Else
            Gl.glBegin(Gl.GL_LINES)
        End If

    End Sub
    Public Sub glBitir()
        Gl.glEnd()
    End Sub
    ''' <summary>
    ''' Rebuilds the curve and then re-records the display list. A spline with no line type first
    ''' receives defaults from the active document.
    ''' </summary>
    Public Overrides Sub regen()
        If Me.MyLineType Is Nothing Then
            MyLineType = Class1.ActiveDoc1.MyCiziklayer(1)
            _Layer = Class1.ActiveDoc1.Layers.Current.Item("")
        End If
        regenVertex()
        If ID <> Nothing Then
            ' The old list is deleted and recompiled under the same ID, so Draw picks up the new
            ' curve without any change to ID. With ID zero, only vertexler is refreshed.
            Gl.glDeleteLists(ID, 1)
            Gl.glNewList(ID, Gl.GL_COMPILE)
            drawalt()
            Gl.glEndList()
        End If
    End Sub
    Public Sub regenVertex()
        ' The segment count starts from Class1.segmentsayisi. It drops to 4 for an entity without
        ' a list ID when the document's VertexSegmentNo is 0, and also when it is 0 itself. It
        ' never exceeds the global value; for example, global 16, ID 0 and VertexSegmentNo 0 give
        ' 4.
        Dim segn As Integer = Class1.segmentsayisi
        If ID = Nothing And Class1.ActiveDoc1.VertexSegmentNo = 0 Then segn = 4
        If segn = Nothing Then segn = 4
        If segn > Class1.segmentsayisi Then segn = Class1.segmentsayisi
        Dim vertexData(Points.Count - 1) As Vector
        ' A closed spline needs one extra slot for the repeated first point, so n control points
        ' become n + 1 curve inputs.
        If _Closed = True Then
            ReDim vertexData(Points.Count)
        End If


        For i As Integer = 0 To Points.Count - 1
            vertexData(i) = New Vector(Points(i).Location.X, Points(i).Location.Y, Points(i).Location.Z)
        Next
        If _Closed = True Then
            vertexData(Points.Count) = New Vector(Points(0).Location.X, Points(0).Location.Y, Points(0).Location.Z)
        End If
        ' TypeAlt 0 fits a cubic spline through the points. TypeAlt 1 builds a B-spline of order
        ' at most 4, so 3 inputs use order 3. Any other value leaves vertexler as it was.
        Select Case TypeAlt
            Case 0
                vertexler = Global.A.Geometry.CubicSplineCurve(vertexData, segn)
            Case 1
                Dim ssay As Integer = vertexData.Count
                If ssay > 4 Then ssay = 4

                vertexler = Global.A.Geometry.BSplineCurve(vertexData, ssay, segn)

        End Select


    End Sub
    ''' <summary>
    ''' Splits Ptler into cubic Bezier pieces that share endpoints: 0–3, 3–6 and so on. A piece is
    ''' only formed when a full four points remain, so 7 points give two pieces and 9 points still
    ''' give two.
    ''' </summary>
    Function GetQubicBezierPoints(Ptler() As Vector, ByVal limiter As Integer) As Vector()
        Dim BPtler As New List(Of Vector)
        Dim delPt As Double = 1 / limiter
        Dim veribit As Integer = Ptler.Count - 1
        For i As Integer = 0 To Ptler.Count - 1 Step 3
            If i + 3 > Ptler.Count - 1 Then Exit For

            ' j runs from 0 to 1 in steps of 1/limiter; the Exit For stops it at 1 despite the
            ' upper bound of 2. With limiter 4, j is 0, 0.25, 0.5, 0.75 and 1, so each piece adds
            ' five points and shared endpoints appear twice.
            For j As Double = 0 To 2 Step delPt
                If j > 1 Then Exit For

                ' The four cubic Bernstein weights (1-j)³, 3(1-j)²j, 3(1-j)j² and j³ blend the
                ' four control points.
                Dim PtFx As Vector = Math.Pow(1 - j, 3) * Ptler(i) + 3 * Math.Pow(1 - j, 2) * j * Ptler(i + 1) + 3 * Math.Pow(1 - j, 1) * Math.Pow(j, 2) * Ptler(i + 2) + Math.Pow(j, 3) * Ptler(i + 3)
                BPtler.Add(PtFx)
            Next
        Next
        Return BPtler.ToArray
    End Function
    ''' <summary>
    ''' Gives the same open B-spline as TypeAlt 1 in regenVertex, but uses this instance's
    ''' SegmentSayisi and adds no closing point.
    ''' </summary>
    Function GetFontBezierPt(ByVal PicPt() As Vector) As Vector()
        Dim Ssay As Integer = PicPt.Count

        If Ssay > 4 Then Ssay = 4

        Return Global.A.Geometry.BSplineCurve(PicPt, Ssay, SegmentSayisi)

    End Function
    Public Sub kesiklicizgigenerate()
        Me.Kesikli_drawPolyline(MyLineType)
    End Sub
    ''' <summary>
    ''' Builds a cubic spline of the control points into the local vertexler2, which only the filled
    ''' branch draws. The dashed branch walks the stored vertexler, starting at its second point.
    ''' </summary>
    Public Sub Kesikli_drawPolyline(ByVal CizgiTip1 As CizgiTipi)
        Dim vertexData(Points.Count - 1) As Vector
        If _Closed = True Then
            ReDim vertexData(Points.Count)
        End If
        For i As Integer = 0 To Points.Count - 1
            vertexData(i) = New Vector(Points(i).Location.X, Points(i).Location.Y, Points(i).Location.Z)
        Next
        If _Closed = True Then
            vertexData(Points.Count) = New Vector(Points(0).Location.X, Points(0).Location.Y, Points(0).Location.Z)
        End If

        Dim vertexler2() As Vector = Global.A.Geometry.CubicSplineCurve(vertexData, Class1.segmentsayisi)

        If _Filled = True Then
            Gl.glBegin(Gl.GL_POLYGON)
            For i As Integer = 0 To vertexler2.Count - 2
                Gl.glVertex3f(vertexler2(i).X, vertexler2(i).Y, vertexler2(i).Z)
            Next
            Gl.glEnd()
        Else
            Dim cizgitipi As CizgiTipi
            cizgitipi = Me.MyLineType
            Dim lscale As Double
            lscale = LinetypeScale * MyLineType.LineTypeScale
            If lscale = 0 Then
                lscale = 1
            End If
            chy = 1
            chz = 0


            For i As Integer = 1 To vertexler.Count - 2
                DrawLine(Me, vertexler(i), vertexler(i + 1), cizgitipi, lscale)
            Next

        End If

    End Sub


    ''' <summary>
    ''' Drag preview only: it draws the curve offset by dx, dy and dz without changing any field.
    ''' When vertexler is Nothing, it falls back to a two-point line from the first two control
    ''' points.
    ''' </summary>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        If vertexler Is Nothing Then
            ReDim vertexler(1)
            vertexler(0) = Points(0).Location
            vertexler(1) = Points(1).Location
        End If
        Gl.glBegin(Gl.GL_LINE_STRIP)
        For i As Integer = 0 To vertexler.Count - 2
            Gl.glVertex3f(vertexler(i).X + dx, vertexler(i).Y + dy, vertexler(i).Z + dz)
            Gl.glVertex3f(vertexler(i + 1).X + dx, vertexler(i + 1).Y + dy, vertexler(i + 1).Z + dz)
        Next
        ' Closes the preview by joining the last curve point back to the first.
        If _Closed = True Then
            Gl.glVertex3f(vertexler(vertexler.Count - 1).X + dx, vertexler(vertexler.Count - 1).Y + dy, vertexler(vertexler.Count - 1).Z + dz)
            Gl.glVertex3f(vertexler(0).X + dx, vertexler(0).Y + dy, vertexler(0).Z + dz)
        End If
        Gl.glEnd()
    End Sub

    Public Overrides Function GetList() As String
        Return Spline_getlist
    End Function

    ''' <summary>
    ''' Only the control points shift here; vertexler, the box and the display list change when
    ''' regenVertex, BBoxupdate and regen next run.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        For i As Integer = 0 To Points.Count - 1
            Points(i).Location.X = Points(i).Location.X + dx
            Points(i).Location.Y = Points(i).Location.Y + dy
            Points(i).Location.Z = Points(i).Location.Z + dz
        Next
    End Sub
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
        Dim dX As Double
        Dim dY As Double
        Dim dZ As Double
        ' Grip 0 drags the whole spline, and the offset from Pt to rawcoord is previewed through
        ' Move.
        If GripNo = 0 Then
            dX = rawcoord.X - Pt.X
            dY = rawcoord.Y - Pt.Y
            dZ = rawcoord.Z - Pt.Z

            Move(dX, dY, dZ)
        Else

            ' Other grips preview a reshaped copy. Grip n maps to Points(n - 1), that point is
            ' replaced by rawcoord, and the copy's curve is rebuilt, drawn and dropped, leaving
            ' this spline unchanged.
            Dim VSpline As New Spline

            VSpline.TypeAlt = (TypeAlt)
            ReDim VSpline.Points(Points.Count - 1)
            For i As Integer = 0 To Points.Count - 1

                VSpline.Points(i).Location = New Vector(Points(i).Location.X, Points(i).Location.Y, Points(i).Location.Z)
            Next
            GripNo -= 1

            VSpline.Points(GripNo).Location = rawcoord

            VSpline.SegmentSayisi = 8
            ' The copy has ID 0 and _Closed False, so its preview is open, and it gets 4 segments
            ' whenever the document's VertexSegmentNo is 0.
            VSpline.regenVertex()
            VSpline.Move(0, 0, 0)
            VSpline = Nothing
        End If
    End Sub
    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)

    End Sub
    ''' <summary>
    ''' Preview only, drawn from the second curve point onwards. Each point is shifted so p1 becomes
    ''' the origin, rotated by Aci about EksenPt2 through RotateVectorAxis, and shifted back.
    ''' </summary>
    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        Dim PVector As Vector
        Gl.glBegin(Gl.GL_LINE_STRIP)
        For i As Integer = 1 To vertexler.Count - 1

            PVector = vertexler(i)
            PVector -= p1
            PVector = RotateVectorAxis(PVector, EksenPt2, Aci)
            PVector += p1

            Gl.glVertex3f(PVector.X, PVector.Y, PVector.Z)

        Next
        Gl.glEnd()

    End Sub
    ''' <summary>
    ''' Applies the same rotation about p1 to the control points and then rebuilds the curve, the
    ''' box and the display list, in that order.
    ''' </summary>
    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)


        Dim PVector As Vector
        For i As Integer = 0 To Points.Count - 1
            PVector = New Vector
            PVector = Points(i).Location
            PVector -= p1
            PVector = RotateVectorAxis(PVector, EksenPt2, Aci)
            PVector += p1
            Points(i).Location = PVector

            PVector = Nothing

        Next
        regenVertex()
        BBoxupdate()
        regen()
    End Sub
    ''' <summary>
    ''' Previews the mirror of the control points across the line from p1 to p2, repeating the first
    ''' point when closed; stippling is turned off first so the preview is solid.
    ''' </summary>
    Public Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)
        Gl.glDisable(Gl.GL_LINE_STIPPLE)

        Gl.glBegin(Gl.GL_LINE_STRIP)
        Dim vect As Vector
        For i As Integer = 0 To Points.Count
            Dim pt As Vector
            If i <> Points.Count Then
                pt = Points(i).Location
            Else
                If _Closed = False Then Exit For
                pt = Points(0).Location
            End If
            ' u is the projection parameter of pt on the line: (pt − p1)·(p2 − p1) divided by |p2
            ' − p1|². For example, p1 = (0,0,0), p2 = (1,0,0) and pt = (2,3,0) give u = 2 and the
            ' foot point vect = (2,0,0).
            Dim u As Double = ((pt.X - p1.X) * (p2.X - p1.X) + (pt.Y - p1.Y) * (p2.Y - p1.Y) + (pt.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
            vect = New Vector
            vect = New Vector()
            vect.X = p1.X + u * (p2.X - p1.X)
            vect.Y = p1.Y + u * (p2.Y - p1.Y)
            vect.Z = p1.Z + u * (p2.Z - p1.Z)
            Dim dist As Double = (pt - vect).norm2
            Dim uvect As Vector = (vect - pt).norm
            ' The output point lies beyond the foot, dist along the unit direction from pt towards
            ' the foot, on the side of the line opposite pt.
            Dim linecutpt As Vector = vect + uvect * dist
            Gl.glVertex3f(linecutpt.X, linecutpt.Y, linecutpt.Z)
        Next

        Gl.glEnd()
    End Sub
    ''' <summary>
    ''' Writes the same mirrored positions into the control points, then regenerates the curve, box
    ''' and display list.
    ''' </summary>
    Public Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)


        Dim vect As Vector
        For i As Integer = 0 To Points.Count - 1
            Dim pt As Vector
            pt = Points(i).Location

            Dim u As Double = ((pt.X - p1.X) * (p2.X - p1.X) + (pt.Y - p1.Y) * (p2.Y - p1.Y) + (pt.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
            vect = New Vector
            vect = New Vector()
            vect.X = p1.X + u * (p2.X - p1.X)
            vect.Y = p1.Y + u * (p2.Y - p1.Y)
            vect.Z = p1.Z + u * (p2.Z - p1.Z)
            Dim dist As Double = (pt - vect).norm2

            Dim uvect As Vector = (vect - pt).norm
            Dim linecutpt As Vector = vect + uvect * dist

            Points(i).Location.X = linecutpt.X
            Points(i).Location.Y = linecutpt.Y
            Points(i).Location.Z = linecutpt.Z
        Next
        regenVertex()
        BBoxupdate()
        regen()
    End Sub
    ''' <summary>
    ''' Each point's offset from p1 is split into its unit direction and its norm2. Only sFactor.X
    ''' is applied, on all three axes of the direction, so the scaling is uniform about p1.
    ''' </summary>
    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)


        For i As Integer = 0 To Points.Count - 1

            Dim uvect As Vector = (Points(i).Location - p1).norm
            Dim dvect As Vector = p1 + (Points(i).Location - p1).norm2 * (New Vector(uvect.X * sFactor.X, uvect.Y * sFactor.X, uvect.Z * sFactor.X))
            Points(i).Location = New Vector(dvect.X, dvect.Y, dvect.Z)

        Next
        regenVertex()
        BBoxupdate()
        regen()


    End Sub
    ''' <summary>
    ''' Marks one control point with a red 5-pixel dot. Here gripno indexes Points directly, whereas
    ''' MoveGrip treats grip 0 as the whole entity.
    ''' </summary>
    Sub gripDraw(ByVal gripno As Integer)
        Gl.glColor3f(1.0!, 0.0!, 0.0!)
        Gl.glPointSize(5)
        Gl.glBegin(Gl.GL_POINTS)
        Gl.glVertex3f(Points(gripno).Location.X, Points(gripno).Location.Y, Points(gripno).Location.Z)
        Gl.glEnd()
    End Sub
    Public Overrides Sub Clone(ByRef Obj As Entity)

        Dim NewLine As New Spline
        ' MemberwiseClone copies every field by reference, so Points is then replaced by a new
        ' array of new Location vectors. Editing the clone's control points does not move the
        ' original, but vertexler and _Fillcolor stay shared.
        NewLine = Me.MemberwiseClone

        ReDim NewLine.Points(Me.Points.Count - 1)
        For i As Integer = 0 To Me.Points.Count - 1
            NewLine.Points(i).Location = New Vector
            NewLine.Points(i).Location.X = Me.Points(i).Location.X
            NewLine.Points(i).Location.Y = Me.Points(i).Location.Y
            NewLine.Points(i).Location.Z = Me.Points(i).Location.Z

        Next

        Obj = NewLine
    End Sub
    ''' <summary>
    ''' Live preview while points are being picked. The entries after the first are copied down one
    ''' slot with Z set to 0 and shown as yellow dots, and the mouse point becomes the last entry;
    ''' four picked entries give P1, P2, P3 and the mouse. This replaces Points.
    ''' </summary>
    Public Overrides Sub EkrandaCizim(PolyPoints() As PolylineVertex, newMousePt As Vector)
        If PolyPoints.Count > 1 Then
            Gl.glColor3f(1.0!, 1.0!, 0.0!)
            Gl.glPointSize(3)
            Dim prepts(PolyPoints.Count - 1) As PolylineVertex
            For i As Integer = 1 To PolyPoints.Count - 1

                prepts(i - 1).Location = New Vector(PolyPoints(i).Location.X, PolyPoints(i).Location.Y, 0)

                Gl.glBegin(Gl.GL_POINTS)
                Gl.glVertex3d(PolyPoints(i).Location.X, PolyPoints(i).Location.Y, 0)
                Gl.glEnd()
            Next

            prepts(PolyPoints.Count - 1).Location = newMousePt

            Me.Points = prepts

            Dim pres As Integer
            ' SegmentSayisi is saved and set to 128 for this regenVertex, then restored so the
            ' stored entity keeps its own count.
            pres = SegmentSayisi
            SegmentSayisi = 128
            regenVertex()
            SegmentSayisi = pres
            Gl.glColor3f(1.0!, 1.0!, 1.0!)
            Move(0, 0, 0)
        End If
    End Sub
    ''' <summary>
    ''' Takes the line weight from the layer where needed and recompiles the display list so the new
    ''' weight is drawn.
    ''' </summary>
    Public Overrides Sub LineWeightUpdate()
        UpdateEntityLineWeight(Me, _Layer, _LineWeight)
        regen()
    End Sub
    Public Overrides Sub Print(Gr As Graphics, pen1 As Pen, Panpt As Vector, scale1 As Vector)
        If Me.MyLineType.segments.Count = 0 Then
            ' The array holds count − 1 points because copying starts at the second curve point.
            ' Each point is scaled per axis, has Panpt subtracted, and has Y negated because
            ' Graphics Y grows downward; for example, (10,5) with scale (2,2) and pan (4,0)
            ' becomes (16,−10).
            Dim pts(vertexler.Count - 2) As PointF
            For i As Integer = 1 To vertexler.Count - 1
                Dim sx As Single = vertexler(i).X * scale1.X - Panpt.X
                Dim sy As Single = vertexler(i).Y * scale1.Y - Panpt.Y

                pts(i - 1) = New PointF(sx, -sy)
            Next
            If Me._Filled = False Then
                Gr.DrawLines(pen1, pts)
            Else
                ' A filled spline is painted with a solid brush in the pen's color instead of
                ' being outlined.
                Gr.FillPolygon(New SolidBrush(pen1.Color), pts)
            End If
        Else
            Dim lscale As Double = _LineTypeScale * MyLineType.LineTypeScale
            If lscale = 0 Then
                lscale = 1
            End If
            chy = 1
            chz = 0
            For i As Integer = 1 To vertexler.Count - 2
                DrawLine(vertexler(i), vertexler(i + 1), MyLineType, lscale, Gr, pen1, Panpt, scale1)
            Next
        End If

    End Sub
    ''' <summary>
    ''' The order color index, layer, line type, line type scale and line weight is the order
    ''' SetProperties reads back, so both must change together.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As ArrayList)
        Dim EntityProperties As New ArrayList
        EntityProperties.Add(_Color.Index)
        EntityProperties.Add(Me.Layer)
        EntityProperties.Add(MyLineType)
        EntityProperties.Add(LinetypeScale)
        EntityProperties.Add(_LineWeight)
        Prop = EntityProperties
    End Sub
    ''' <summary>
    ''' Prop must hold at least five entries in GetProperties order.
    ''' </summary>
    Public Overrides Sub SetProperties(ByVal Prop As ArrayList)
        ' An entry equal to Multiple is left unchanged.
        If Prop(0).ToString <> Multiple Then _Color.Index = Prop(0)
        If Prop(1).ToString <> Multiple Then Me.Layer = Prop(1)
        If Prop(2).ToString <> Multiple Then MyLineType = Prop(2)
        If Prop(3).ToString <> Multiple Then LinetypeScale = Prop(3)
        If Prop(4).ToString <> Multiple Then _LineWeight = Prop(4)
    End Sub
    ''' <summary>
    ''' Setting this rebuilds the curve with or without the repeated first point, then refreshes the
    ''' box.
    ''' </summary>
    <System.ComponentModel.DisplayName("Closed")>
    <System.ComponentModel.Category("Misc")>
    Public Property MlClosed As Boolean
        Set(value As Boolean)
            _Closed = value
            regen()
            BBoxupdate()
        End Set
        Get
            Return _Closed
        End Get
    End Property
    ''' <summary>
    ''' Maps the names offered by SplineTypeList onto TypeAlt. A typed name matching neither case
    ''' leaves TypeAlt as it was but still regenerates. The getter reports any TypeAlt other than 1
    ''' as "Cubic Bezier".
    ''' </summary>
    <System.ComponentModel.DisplayName("Spline Type")>
    <System.ComponentModel.TypeConverter(GetType(SplineTypeList))>
    <System.ComponentModel.Category("Spline Type")>
    <System.ComponentModel.DefaultValue("")>
    <System.ComponentModel.Description("Spline Type")>
    Public Property _splinetype As String
        Set(value As String)
            Select Case value
                Case "Cubic Bezier"
                    TypeAlt = 0
                Case "Font"
                    TypeAlt = 1
            End Select
            regen()
            BBoxupdate()
        End Set
        Get
            Dim itd As String = ""
            Select Case TypeAlt
                Case 0
                    itd = "Cubic Bezier"
                Case 1
                    itd = "Font"
                Case Else
                    itd = "Cubic Bezier"
            End Select
            Return itd
        End Get
    End Property
End Class

''' <summary>
''' Supplies the two spline type names for the Spline Type property's drop-down, in the order they
''' are added.
''' </summary>
Public Class SplineTypeList
    Inherits StringConverter
    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean

        ' Return true to indicate support for a selection list in Properties
        Return True
    End Function
    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection

        Dim providers As New Collection

        ' Populate the collection
        providers.Add("Cubic Bezier")
        ' These strings must match the Case labels in the _splinetype setter, or choosing them has
        ' no effect on TypeAlt.
        providers.Add("Font")
        Return New StandardValuesCollection(providers)
    End Function
    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean

        ' Return false to indicate that the user may also enter values on their own
        Return False
    End Function
    Public Shared selectedProvider As Integer
End Class
