' Represents a two-point line entity of the drawing and keeps its geometry, OpenGL drawing,
' printing and property-grid editing together. Edits come in pairs: a preview method (Move,
' MoveGrip, Rotate, Mirror) only emits temporary GL_LINES vertices, while the matching End method
' changes StartPt and EndPt, with RotateEnd, MirrorEnd and MoveGripEnd then refreshing the
' bounding box and display list. regen compiles a display list under the entity's ID when the line
' type has dash segments, and Draw replays it, or draws a solid segment directly when there are no
' segments. GetProperties and SetProperties exchange the same five-entry list, and vboHazirlik
' packs endpoints and color into shared vertex buffers.
Imports Tao.OpenGl
Imports System.Drawing.Drawing2D
Public Class Line
    Inherits Entity

    Public StartPt As Vector
    Public EndPt As Vector

    Public Select1 As Boolean
    Public select2 As Boolean
    Dim A As Vector
    ' GetList texts, and the marker of a property that differs across a multi-selection.
    Private Const nesne As String = "nesne"
    Private Const layerS As String = "layerS"
    Private Const virgul As String = ","
    Private Const derece As String = "°"
    Private Const Multiple As String = "*VARIES*"
    Public Sub New()

    End Sub
    Public Sub New(ByVal StartPt As Vector, ByVal EndPt As Vector, Tp As Integer, ID As Integer, ByVal LayerName As Layers, ByVal colors As AciColor, ByVal CizgiTip As CizgiTipi, Optional ByVal lineweight1 As LineWeight = LineWeight.ByLayer)
        Me.StartPt = StartPt
        Me.EndPt = EndPt
        Me.Type = EntityType.Line
        Me.TypeAlt = Tp
        Me.ID = ID
        Me._Layer = LayerName
        Me._Color = colors
        Me.MyLineType = CizgiTip
        ' A new line starts with a line type scale of 1, so drawalt and Print multiply only by the
        ' line type's own scale.
        Me._LineTypeScale = 1
        Me._LineWeight = lineweight1

        ' The entity is registered only after all fields are set, because registration reads them.
        InitEntity(Me)
    End Sub

    ''' <summary>
    ''' glBasla and glBitir open and close one GL_LINES batch; a caller must pair them and emit
    ''' vertices in twos between them.
    ''' </summary>
    Public Sub glBasla()
        Gl.glBegin(Gl.GL_LINES)
    End Sub

    Public Sub glBitir()
        Gl.glEnd()
    End Sub

    ''' <summary>
    ''' Builds an axis-aligned box from the smaller X and Y of the two endpoints and the absolute
    ''' extents. For a horizontal line from (0,0) to (5,0), the box is X=0, Y=0, Width=5, and Height
    ''' becomes 1 instead of 0.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        Dim pt As Vector
        pt.X = 1.0E+11
        pt.Y = 1.0E+11
        If StartPt.X < EndPt.X Then
            pt.X = StartPt.X
        Else
            pt.X = EndPt.X
        End If
        If StartPt.Y < EndPt.Y Then
            pt.Y = StartPt.Y
        Else
            pt.Y = EndPt.Y
        End If
        Dim w As Double = Math.Abs(StartPt.X - EndPt.X)
        Dim H As Double = Math.Abs(StartPt.Y - EndPt.Y)
        ' A near-zero extent is widened to 1 so horizontal or vertical lines still have a box with
        ' area.
        If (w < 0.001) Then
            w = 1
        End If
        If (H < 0.001) Then
            H = 1
        End If
        BOundingBox.X = pt.X
        BOundingBox.Y = pt.Y
        BOundingBox.Width = w
        BOundingBox.Height = H
    End Sub
    ''' <summary>
    ''' A line type without segments is drawn solid at once. Otherwise an ID of 0 has no display
    ''' list and is drawn directly, and any other ID replays the list that regen compiled.
    ''' </summary>
    Public Overrides Sub Draw()
        If MyLineType.segments.Count = 0 Then
            Gl.glBegin(Gl.GL_LINES)
            Gl.glVertex3d(StartPt.X, StartPt.Y, 0)
            Gl.glVertex3d(EndPt.X, EndPt.Y, 0)
            Gl.glEnd()
            Exit Sub
        End If
        If ID = 0 Then
            drawalt()
        Else
            Gl.glCallList(ID)
        End If

    End Sub
    Public Overrides Sub drawalt()
        Dim CizgiTip As CizgiTipi = MyLineType

        ' When the entity's own line type is the plain one named by objListesi.DuzCizgi, the
        ' layer's line type is used instead.
        If MyLineType.name = objListesi.DuzCizgi Then
            CizgiTip = _Layer.LineType
        End If

        If CizgiTip.segments.Count = 0 Then
            Gl.glBegin(Gl.GL_LINES)
            Gl.glVertex3d(StartPt.X, StartPt.Y, 0)
            Gl.glVertex3d(EndPt.X, EndPt.Y, 0)
            Gl.glEnd()
            Exit Sub
        End If
        ' A zero scale is reset to 1 on the entity itself, so the change persists after this call.
        If LinetypeScale = 0 Then LinetypeScale = 1
        ' The dash length combines the entity's scale with the line type's scale; for example 2
        ' times 0.5 gives 1. A zero product falls back to 1.
        Dim LTS = LinetypeScale * CizgiTip.LineTypeScale
        If LTS = 0 Then LTS = 1
        ' Every dashed draw path in this class sets chy to 1 and chz to 0
        ' before calling DrawLine.
        chy = 1
        chz = 0
        DrawLine(Me, StartPt, EndPt, CizgiTip, LTS)


    End Sub
    ''' <summary>
    ''' Preview only: draws the line shifted by dx and dy without touching StartPt or EndPt. MoveEnd
    ''' applies the shift.
    ''' </summary>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)

        Gl.glBegin(Gl.GL_LINES)
        Gl.glVertex3f(StartPt.X + dx, StartPt.Y + dy, 0)
        Gl.glVertex3f(EndPt.X + dx, EndPt.Y + dy, 0)
        Gl.glEnd()

    End Sub

    ''' <summary>
    ''' Applies the shift to both endpoints, including Z, but does not refresh the bounding box or
    ''' display list itself.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)

        StartPt.X += dx
        StartPt.Y += dy
        StartPt.Z += dz
        EndPt.X += dx
        EndPt.Y += dy
        EndPt.Z += dz

    End Sub

    ''' <summary>
    ''' Preview of a grip drag. Grips 1 and 2 are the start and end points: the dragged one follows
    ''' rawcoord and the other stays. Grip 3 is the midpoint and translates the whole line.
    ''' </summary>
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
        Select Case GripNo
            Case 1
                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex3d(EndPt.X, EndPt.Y, 0)
                Gl.glVertex3d(rawcoord.X, rawcoord.Y, 0)
                Gl.glEnd()
            Case 2
                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex3d(StartPt.X, StartPt.Y, 0)
                Gl.glVertex3d(rawcoord.X, rawcoord.Y, 0)
                Gl.glEnd()
            Case 3

                ' The offset from the current midpoint to the cursor is added to both ends. For
                ' ends (0,0) and (4,0) and a cursor at (2,3), the preview runs from (0,3) to
                ' (4,3).
                Dim A0 As Vector = (StartPt + EndPt) / 2
                Dim deltaX As Double = rawcoord.X - A0.X
                Dim deltaY As Double = rawcoord.Y - A0.Y

                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex3d(StartPt.X + deltaX, StartPt.Y + deltaY, 0)
                Gl.glVertex3d(EndPt.X + deltaX, EndPt.Y + deltaY, 0)
                Gl.glEnd()

        End Select

    End Sub

    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
        Select Case GripNo
            Case 1

                ' The offset is computed before StartPt is overwritten, because the undo entry
                ' stores the change from the old position.
                Dim deltaX As Double = rawcoord.X - StartPt.X
                Dim deltaY As Double = rawcoord.Y - StartPt.Y
                Dim deltaZ As Double = rawcoord.Z - StartPt.Z
                ActiveDoc1.OV.Add(Me, New Vector(deltaX, deltaY, deltaZ), Nothing, UndoRedoEvent.StartPt, ActiveDoc1.OV.Sira)

                ' rawcoord is taken as the new point, so Pt is not used for the final position.
                StartPt = rawcoord
                MoveEnd(0, 0, 0)
                BBoxupdate()
                regen()

            Case 2

                Dim deltaX As Double = rawcoord.X - EndPt.X
                Dim deltaY As Double = rawcoord.Y - EndPt.Y
                Dim deltaZ As Double = rawcoord.Z - EndPt.Z
                ActiveDoc1.OV.Add(Me, New Vector(deltaX, deltaY, deltaZ), Nothing, UndoRedoEvent.EndPt, ActiveDoc1.OV.Sira)

                EndPt = rawcoord
                MoveEnd(0, 0, 0)
                BBoxupdate()
                regen()


            Case 3
                ' Grip 3 moves both ends by the offset from the old midpoint, in all three axes,
                ' keeping length and direction.
                Dim deltaX As Double = rawcoord.X - (StartPt.X + EndPt.X) / 2
                Dim deltaY As Double = rawcoord.Y - (StartPt.Y + EndPt.Y) / 2
                Dim deltaz As Double = rawcoord.Z - (StartPt.Z + EndPt.Z) / 2
                Dim StartPt0 As New Vector(StartPt.X + deltaX, StartPt.Y + deltaY, StartPt.Z + deltaz)
                Dim EndPt0 As New Vector(EndPt.X + deltaX, EndPt.Y + deltaY, EndPt.Z + deltaz)
                StartPt = StartPt0
                EndPt = EndPt0
                MoveEnd(0, 0, 0)
                BBoxupdate()
                regen()

                ' Here the undo entry is recorded after the move, using the offset computed from
                ' the old midpoint.
                ActiveDoc1.OV.Add(Me, New Vector(deltaX, deltaY, deltaz), Nothing, UndoRedoEvent.Tasi, ActiveDoc1.OV.Sira)

        End Select
    End Sub

    ''' <summary>
    ''' Builds a comma-separated description: layer name, both endpoints, length, and the angle from
    ''' the +X axis followed by a degree sign.
    ''' </summary>
    Public Overrides Function GetList() As String

        Dim _list As String = nesne + layerS + _Layer.Name + virgul _
         + "Start Point: " + StartPt.ToString() + virgul _
         &
         "End Point: " + EndPt.ToString() + virgul _
         &
         "Length: " & (EndPt - StartPt).Lenght() & virgul _
         &
         "Angle: " & GetAngle(New Vector(1, 0, 0), (EndPt - StartPt).norm()) & derece
        Return _list
    End Function

    ''' <summary>
    ''' Recompiles the display list under ID. It does nothing for solid line types or an ID of 0,
    ''' the cases where Draw does not replay a list. A missing line type is first replaced by the
    ''' document's line type 1.
    ''' </summary>
    Public Overrides Sub regen()
        If MyLineType Is Nothing Then
            MyLineType = ActiveDoc1.get_LineType(1)
        End If
        If MyLineType.segments.Count = 0 Then
            Exit Sub
        End If
        If ID = 0 Then
            Exit Sub
        End If
        ' The old list is deleted before glNewList reuses the same ID, and drawalt's output is
        ' compiled rather than drawn.
        Gl.glDeleteLists(ID, 1)
        Gl.glNewList(ID, Gl.GL_COMPILE)
        drawalt()
        Gl.glEndList()

    End Sub
    ''' <summary>
    ''' Preview only: both endpoints are shifted so p1 is the origin, rotated by RotateVectorAxis
    ''' with EksenPt2 and Aci, shifted back, and drawn without being stored.
    ''' </summary>
    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        Dim p11 As Vector = StartPt - p1
        Dim p22 As Vector = EndPt - p1
        p11 = RotateVectorAxis(p11, EksenPt2, Aci) + p1
        p22 = RotateVectorAxis(p22, EksenPt2, Aci) + p1
        Gl.glBegin(Gl.GL_LINES)
        Gl.glVertex3f(p11.X, p11.Y, 0)
        Gl.glVertex3f(p22.X, p22.Y, 0)
        Gl.glEnd()
    End Sub

    ''' <summary>
    ''' Same rotation as Rotate, but the results replace StartPt and EndPt before the box and
    ''' display list are rebuilt.
    ''' </summary>
    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        Dim p11 As Vector = StartPt - p1
        Dim p22 As Vector = EndPt - p1
        StartPt = RotateVectorAxis(p11, EksenPt2, Aci) + p1
        EndPt = RotateVectorAxis(p22, EksenPt2, Aci) + p1
        BBoxupdate()
        regen()
    End Sub

    ''' <summary>
    ''' Each endpoint becomes p1 plus its distance from p1 times its unit direction times sFactor.X.
    ''' Only the X component of sFactor is used, so scaling is uniform. With p1 at (0,0), StartPt at
    ''' (2,0) and factor 3, the new StartPt is (6,0).
    ''' </summary>
    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)

        Dim normP1 As Vector = (StartPt - p1).norm()
        Dim normP2 As Vector = (EndPt - p1).norm()
        Dim deltaP1 As Double = (StartPt - p1).Lenght()
        Dim deltaP2 As Double = (EndPt - p1).Lenght()

        StartPt = p1 + deltaP1 * New Vector(normP1.X * sFactor.X, normP1.Y * sFactor.X, normP1.Z * sFactor.X)
        EndPt = p1 + deltaP2 * New Vector(normP2.X * sFactor.X, normP2.Y * sFactor.X, normP2.Z * sFactor.X)

        regen()

        BBoxupdate()


    End Sub


    ''' <summary>
    ''' Preview of a reflection across the line through p1 and p2. The local EndPt shadows the
    ''' field, so the field is reached through Me.EndPt further down.
    ''' </summary>
    Public Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)
        'projeciton dot product
        Dim EndPt As Vector = StartPt
        ' uu is the projection parameter (pt-p1)·(p2-p1)/|p2-p1|², and p is the foot of the
        ' perpendicular on the mirror line. p1 and p2 must differ, or the denominator is zero.
        Dim uu As Double = ((EndPt.X - p1.X) * (p2.X - p1.X) + (EndPt.Y - p1.Y) * (p2.Y - p1.Y) + (EndPt.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        Dim p As New Vector(p1.X + uu * (p2.X - p1.X), p1.Y + uu * (p2.Y - p1.Y), p1.Z + uu * (p2.Z - p1.Z))

        Dim delta As Double = (EndPt - p).norm2()

        Dim normLine As Vector = (p - EndPt).norm()

        ' The point moves from the foot p along the direction from the point toward p, by the
        ' norm2 of its offset. Mirroring (3,2) across the line through (0,0) and (1,0) gives foot
        ' (3,0) and result (3,-2).
        EndPt = p + normLine * delta


        Dim MirrorC1 As Vector = EndPt

        'projeciton dot product
        EndPt = Me.EndPt
        uu = ((EndPt.X - p1.X) * (p2.X - p1.X) + (EndPt.Y - p1.Y) * (p2.Y - p1.Y) + (EndPt.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        p = New Vector(p1.X + uu * (p2.X - p1.X), p1.Y + uu * (p2.Y - p1.Y), p1.Z + uu * (p2.Z - p1.Z))

        delta = (EndPt - p).norm2()

        normLine = (p - EndPt).norm()

        Dim MirrorC2 As Vector = p + normLine * delta


        ' Stipple is disabled so the preview is drawn solid whatever the current pattern is.
        Gl.glDisable(Gl.GL_LINE_STIPPLE)
        Gl.glBegin(Gl.GL_LINES)
        Gl.glVertex3f(MirrorC1.X, MirrorC1.Y, 0)
        Gl.glVertex3f(MirrorC2.X, MirrorC2.Y, 0)
        Gl.glEnd()

    End Sub

    ''' <summary>
    ''' Applies the same projection-based reflection as Mirror to both endpoints. StartPt can be
    ''' overwritten first because the second point is read from Me.EndPt, not from the reflected
    ''' result.
    ''' </summary>
    Public Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
        'projeciton dot product
        Dim EndPt As Vector = StartPt
        Dim uu As Double = ((EndPt.X - p1.X) * (p2.X - p1.X) + (EndPt.Y - p1.Y) * (p2.Y - p1.Y) + (EndPt.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        Dim p As New Vector(p1.X + uu * (p2.X - p1.X), p1.Y + uu * (p2.Y - p1.Y), p1.Z + uu * (p2.Z - p1.Z))
        Dim delta As Double = (EndPt - p).norm2()
        Dim normLine As Vector = (p - EndPt).norm()
        StartPt = p + normLine * delta

        EndPt = Me.EndPt
        uu = ((EndPt.X - p1.X) * (p2.X - p1.X) + (EndPt.Y - p1.Y) * (p2.Y - p1.Y) + (EndPt.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        p = New Vector(p1.X + uu * (p2.X - p1.X), p1.Y + uu * (p2.Y - p1.Y), p1.Z + uu * (p2.Z - p1.Z))
        delta = (EndPt - p).norm2()
        normLine = (p - EndPt).norm()

        Me.EndPt = p + normLine * delta
        regen()
        BBoxupdate()
    End Sub


    ''' <summary>
    ''' Draws one red 5-pixel point for grip 1 (start) or grip 2 (end). Any other number draws an
    ''' empty point batch.
    ''' </summary>
    Public Sub gripDraw(ByVal gripno As Integer)


        Gl.glColor3f(1, 0, 0)
        Gl.glPointSize(5)
        Gl.glBegin(Gl.GL_POINTS)
        Select Case gripno
            Case 1

                Gl.glVertex3f(StartPt.X, StartPt.Y, 0)

            Case 2

                Gl.glVertex3f(EndPt.X, EndPt.Y, 0)

        End Select
        Gl.glEnd()
    End Sub


    Public Overrides Sub Clone(ByRef Obj As Entity)

        ' MemberwiseClone makes a shallow copy, so fields holding references point to the same
        ' objects in both entities.
        Obj = MemberwiseClone()


    End Sub


    Public Overrides Sub EkrandaCizim(PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)

    End Sub

    ''' <summary>
    ''' Applies the weight through UpdateEntityLineWeight, then redraws dashed lines with the
    ''' entity's own line type, without the layer substitution that drawalt makes.
    ''' </summary>
    Public Overrides Sub LineWeightUpdate()
        UpdateEntityLineWeight(Me, _Layer, CInt(_LineWeight))

        If MyLineType.segments.Count > 0 Then

            Dim LTS = _LineTypeScale * MyLineType.LineTypeScale
            If LTS = 0 Then LTS = 1
            chy = 1
            chz = 0
            DrawLine(Me, StartPt, EndPt, MyLineType, LTS)

        End If
    End Sub


    ''' <summary>
    ''' Maps drawing coordinates to the page as coordinate times scale minus pan, and negates Y
    ''' because the Graphics Y axis points down. StartPt (10,5) with scale (2,2) and pan (4,0) gives
    ''' x1=16 and y1=10, drawn at (16,-10).
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        If MyLineType.segments.Count = 0 Then
            Dim x1 As Single = StartPt.X * scale1.X - Panpt.X
            Dim y1 As Single = StartPt.Y * scale1.Y - Panpt.Y
            Dim x2 As Single = EndPt.X * scale1.X - Panpt.X
            Dim y2 As Single = EndPt.Y * scale1.Y - Panpt.Y
            Gr.DrawLine(pen1, x1, -y1, x2, -y2)
            Exit Sub
        End If

        ' Dashed printing uses the DrawLine overload that draws into Gr, with the same scale rule
        ' as drawalt.
        Dim LTS = _LineTypeScale * MyLineType.LineTypeScale
        If LTS = 0 Then LTS = 1
        chy = 1
        chz = 0
        DrawLine(StartPt, EndPt, MyLineType, LTS, Gr, pen1, Panpt, scale1)


    End Sub

    ''' <summary>
    ''' The order is color index, layer, line type, line type scale, line weight; SetProperties
    ''' reads entries by these same positions.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As ArrayList)
        Dim ListProp As New ArrayList

        ListProp.Add(_Color.Index)
        ListProp.Add(Layer)
        ListProp.Add(MyLineType)
        ListProp.Add(LinetypeScale)
        ListProp.Add(_LineWeight)
        Prop = ListProp
    End Sub
    Public Overrides Sub SetProperties(ByVal Prop As ArrayList)
        ' An entry equal to Multiple leaves that property unchanged.
        If Prop(0).ToString <> Multiple Then _Color = New AciColor(CType(CInt(Int(Prop(0))), Short))
        If Prop(1).ToString <> Multiple Then Layer = Prop(1)
        If Prop(2).ToString <> Multiple Then MyLineType = Prop(2)
        If Prop(3).ToString <> Multiple Then LinetypeScale = Prop(3)
        If Prop(4).ToString <> Multiple Then _LineWeight = Prop(4)
    End Sub
    ''' <summary>
    ''' Writes six doubles at offset tt into both arrays: start XYZ and end XYZ, with the same RGB
    ''' for both vertices. For tt=12, slots 12 to 17 are filled and ttyeni returns 18, the next free
    ''' slot, so each array needs at least tt+6 entries.
    ''' </summary>
    Public Sub vboHazirlik(verticesArray As Double(), colorArray As Double(), ByVal tt As Integer, ByRef ttyeni As Integer)

        verticesArray(tt) = StartPt.X
        verticesArray(tt + 1) = StartPt.Y
        verticesArray(tt + 2) = StartPt.Z
        verticesArray(tt + 3) = EndPt.X
        verticesArray(tt + 4) = EndPt.Y
        verticesArray(tt + 5) = EndPt.Z
        Dim gl_r As Double
        Dim gl_g As Double
        Dim gl_b As Double
        ' Color index 256 takes the RGB from the layer's color instead of the entity's own color.
        If _Color.Index = 256 Then
            gl_r = _Layer.color.gl_r
            gl_g = _Layer.color.gl_g
            gl_b = _Layer.color.gl_b
        Else
            gl_r = Color.gl_r
            gl_g = Color.gl_g
            gl_b = Color.gl_b
        End If

        colorArray(tt) = gl_r
        colorArray(tt + 1) = gl_g
        colorArray(tt + 2) = gl_b

        colorArray(tt + 3) = gl_r
        colorArray(tt + 4) = gl_g
        colorArray(tt + 5) = gl_b

        ttyeni = tt + 6
    End Sub


#Region "Properties"
    <System.ComponentModel.DisplayName("  Start X")>
    <System.ComponentModel.Category("Geometry")>
    <System.ComponentModel.DefaultValue("1.0")>
    <System.ComponentModel.ReadOnly(False)>
    Public Property Start_X As Double
        Get
            Dim pt As Object = ActiveDoc1.Drawing.Coordinates.ZeroPoint
            Return Math.Round(StartPt.X, 4)
        End Get
        Set(value As Double)
            ' The setter stores the typed value minus the X of the document's zero point, and then
            ' recompiles before refreshing the box.
            Dim pt As Object = ActiveDoc1.Drawing.Coordinates.ZeroPoint
            StartPt.X = value - pt.X
            regen()
            BBoxupdate()
        End Set
    End Property

    <System.ComponentModel.DisplayName("  Start Y")>
    <System.ComponentModel.Category("Geometry")>
    <System.ComponentModel.DefaultValue("1.0")>
    <System.ComponentModel.ReadOnly(False)>
    Public Property Start_Y As Double
        Get
            Dim pt As Object = ActiveDoc1.Drawing.Coordinates.ZeroPoint
            Return Math.Round(StartPt.Y, 4)
        End Get
        Set(value As Double)
            ' Same conversion as Start_X, using the zero point's Y.
            Dim pt As Object = ActiveDoc1.Drawing.Coordinates.ZeroPoint
            StartPt.Y = value - pt.Y
            regen()
            BBoxupdate()
        End Set
    End Property

    <System.ComponentModel.DisplayName("  Start Z")>
    <System.ComponentModel.Category("Geometry")>
    <System.ComponentModel.DefaultValue("1.0")>
    <System.ComponentModel.ReadOnly(False)>
    Public Property Start_Z As Double
        Get
            Return Math.Round(StartPt.Z, 4)
        End Get
        Set(value As Double)
            StartPt.Z = value
            BBoxupdate()
        End Set
    End Property
    <System.ComponentModel.DisplayName(" End X")>
    <System.ComponentModel.Category("Geometry")>
    <System.ComponentModel.DefaultValue("1.0")>
    <System.ComponentModel.ReadOnly(False)>
    Public Property End_X As Double
        Get
            Return Math.Round(EndPt.X, 4)
        End Get
        Set(value As Double)
            EndPt.X = value
            BBoxupdate()
        End Set
    End Property
    <System.ComponentModel.DisplayName(" End Y")>
    <System.ComponentModel.Category("Geometry")>
    <System.ComponentModel.DefaultValue("1.0")>
    <System.ComponentModel.ReadOnly(False)>
    Public Property End_Y As Double
        Get
            Return Math.Round(EndPt.Y, 4)
        End Get
        Set(value As Double)
            EndPt.Y = value
            BBoxupdate()
        End Set
    End Property
    <System.ComponentModel.DisplayName(" End Z")>
    <System.ComponentModel.Category("Geometry")>
    <System.ComponentModel.DefaultValue("1.0")>
    <System.ComponentModel.ReadOnly(False)>
    Public Property End_Z As Double
        Get
            Return Math.Round(EndPt.Z, 4)
        End Get
        Set(value As Double)
            EndPt.Z = value
            BBoxupdate()
        End Set
    End Property
    ''' <summary>
    ''' Delta_X, Delta_Y and Delta_Z show absolute extents rounded to 4 decimals; their setters
    ''' discard the value.
    ''' </summary>
    <System.ComponentModel.DisplayName("Delta X")>
    <System.ComponentModel.Category("Geometry Size")>
    <System.ComponentModel.DefaultValue("1.0")>
    <System.ComponentModel.ReadOnly(True)>
    Public Property Delta_X As Double
        Get
            Return Math.Round(Math.Abs(EndPt.X - StartPt.X), 4)
        End Get
        Set(value As Double)
        End Set
    End Property
    <System.ComponentModel.DisplayName("Delta Y")>
    <System.ComponentModel.Category("Geometry Size")>
    <System.ComponentModel.DefaultValue("1.0")>
    <System.ComponentModel.ReadOnly(True)>
    Public Property Delta_Y As Double
        Get
            Return Math.Round(Math.Abs(EndPt.Y - StartPt.Y), 4)
        End Get
        Set(value As Double)
        End Set
    End Property
    <System.ComponentModel.DisplayName("Delta Z")>
    <System.ComponentModel.Category("Geometry Size")>
    <System.ComponentModel.DefaultValue("1.0")>
    <System.ComponentModel.ReadOnly(True)>
    Public Property Delta_Z As Double
        Get
            Return Math.Round(Math.Abs(EndPt.Z - StartPt.Z), 4)
        End Get
        Set(value As Double)
        End Set
    End Property
    <System.ComponentModel.DisplayName("Lenght")>
    <System.ComponentModel.Category("Geometry Size")>
    <System.ComponentModel.DefaultValue("1.0")>
    <System.ComponentModel.ReadOnly(False)>
    Public Property Lenght As Double
        Get
            ' Without geographic info the length is the plain distance between the endpoints,
            ' rounded to 4 decimals.
            If ActiveDoc1.View.GeoOptions.ShowGeoInfo = False Then
                Return Math.Round((EndPt - StartPt).Lenght(), 4)
            Else
                ' With geographic info both endpoints are converted to latitude and longitude
                ' through GeoReference's scale and origin, and the distance comes from
                ' LatLng.Distance times 1000.
                Dim startLng As Double = (StartPt.X / ActiveMainform1.GeoReference.ScaleX + ActiveMainform1.GeoReference.Origin.Longitude) / 100000000
                Dim startLat As Double = (StartPt.Y / ActiveMainform1.GeoReference.ScaleY + ActiveMainform1.GeoReference.Origin.Latitude) / 100000000
                Dim geographicCoordinates As New DotNetCoords.LatLng(startLat, startLng, 0)

                Dim endLng As Double = (EndPt.X / ActiveMainform1.GeoReference.ScaleX + ActiveMainform1.GeoReference.Origin.Longitude) / 100000000
                Dim endLat As Double = (EndPt.Y / ActiveMainform1.GeoReference.ScaleY + ActiveMainform1.GeoReference.Origin.Latitude) / 100000000
                Dim geographicCoordinates2 As New DotNetCoords.LatLng(endLat, endLng, 0)

                Return geographicCoordinates.Distance(geographicCoordinates2) * 1000
            End If
        End Get
        Set(value As Double)
            ' Negative lengths are ignored. The start point and direction are kept, and only EndPt
            ' moves; for ends (0,0) and (3,4), a value of 10 puts EndPt at (6,8).
            If value >= 0 Then
                Dim CurDirection As Vector = (EndPt - StartPt).norm()
                EndPt = StartPt + value * CurDirection
                regen()
                BBoxupdate()
            End If
        End Set
    End Property

    <System.ComponentModel.DisplayName("Angle")>
    <System.ComponentModel.Category("Geometry Size")>
    <System.ComponentModel.DefaultValue("1.0")>
    <System.ComponentModel.ReadOnly(False)>
    Public Property Angle As Double
        Get
            ' The angle is measured from the +X axis to the line's direction with GetAngle and
            ' rounded to 4 decimals.
            Return Math.Round(GetAngle(New Vector(1, 0, 0), (EndPt - StartPt).norm()), 4)
        End Get
        Set(value As Double)
            ' Degrees are converted to radians and EndPt is placed at the current length from
            ' StartPt in the XY plane. A 5-long line set to 90 degrees gets EndPt at StartPt plus
            ' (0,5,0), apart from floating-point rounding of the cosine.
            Dim curLenght As Double = (EndPt - StartPt).Lenght()
            Dim campi As Double = value * Math.PI / 180
            EndPt = StartPt + curLenght * New Vector(Math.Cos(campi), Math.Sin(campi), 0)
            regen()
            BBoxupdate()
        End Set
    End Property
#End Region

End Class
