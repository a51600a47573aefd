' Models a ray for an OpenGL drawing editor. StartPt is the origin and EndPt only sets the
' direction, so the drawing code stretches that direction by 10000 units rather than storing a far
' point. Move, Rotate, Mirror and MoveGrip only draw a temporary preview line in immediate-mode
' OpenGL. MoveEnd, RotateEnd, MirrorEnd and ScaleEnd change the stored points, and all but MoveEnd
' then rebuild the bounding box. Plain line types are drawn directly; patterned ones go through
' DrawLine with a combined scale, on screen or into a Graphics for printing, while property-grid
' properties expose the coordinates and angle.
Imports DotSpatial.Projections.Transforms
Imports Tao.OpenGl
Imports PropertyGridEx
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms.DataGridViewCell
Imports ObjLib.ObjLib

Public Class RayLine
    Inherits Entity
    ''' <summary>
    ''' Origin of the ray; every preview, box and print computation measures from here.
    ''' </summary>
    Public StartPt As Vector
    ''' <summary>
    ''' Only the direction EndPt - StartPt matters for the drawn ray; its distance from StartPt is
    ''' kept solely so Angle can preserve the length.
    ''' </summary>
    Public EndPt As Vector
    Public OzelRenk As Int32
    Public Select1, select2 As Boolean
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Tp is not read; Type is always set to EntityType.Ray, and the line type scale starts at 1.
    ''' InitEntity runs last so it sees every field already assigned.
    ''' </summary>
    Public Sub New(StartPt As Vector, EndPt As Vector, Tp As Integer, ID As Integer, LayerName As Layers, colors As AciColor, CizgiTip As CizgiTipi, lineweight1 As LineWeight)
        Me.StartPt = StartPt
        Me.EndPt = EndPt
        Me.Type = EntityType.Ray
        Me.ID = ID
        Me._Layer = LayerName
        Me._Color = colors
        Me.MyLineType = CizgiTip
        Me._LineTypeScale = 1
        Me._LineWeight = lineweight1
        InitEntity(Me)
    End Sub

    Sub kesiklicizgigenerate()
        ' Uses the _LineTypeScale field directly, whereas drawalt reads the LinetypeScale property
        ' for the same product.
        Dim ztp As Double = _LineTypeScale * MyLineType.LineTypeScale
        ' If either scale factor is zero, the product falls back to 1 so DrawLine never gets a
        ' zero scale.
        If ztp = 0 Then ztp = 1
        ' chy and chz are shared values set to the same pair before each DrawLine call in this
        ' class.
        chy = 1
        chz = 0
        Dim vs As Vector = (EndPt - StartPt).norm
        ' The far end is EndPt plus 10000 along the direction, so the pattern runs from StartPt
        ' through EndPt and beyond.
        DrawLine(Me, StartPt, EndPt + 10000 * vs, MyLineType, ztp)
    End Sub


    ''' <summary>
    ''' glBasla and glBitir must be called as a pair around vertex calls, since glBegin opens a
    ''' GL_LINES batch that only glEnd closes.
    ''' </summary>
    Sub glBasla()
        Tao.OpenGl.Gl.glBegin(Gl.GL_LINES)
    End Sub
    Sub glBitir()
        Tao.OpenGl.Gl.glEnd()
    End Sub

    Public Overrides Sub BBoxupdate()
        ' The 1.0E+11 start values are always overwritten by the comparisons below, because each
        ' axis takes one of the two endpoints.
        Dim LowerLeft As New Vector(1.0E+11, 1.0E+11, 0)
        Dim SagUst As Vector
        Dim vektor As Vector = (EndPt - StartPt).norm
        ' The box spans from StartPt to the point 10000 along the direction; EndPt itself and all
        ' Z values are ignored.
        SagUst = New Vector(StartPt.x + 10000 * vektor.x, StartPt.y + 10000 * vektor.y, 0)
        If StartPt.x < SagUst.x Then
            LowerLeft.x = StartPt.x
        Else
            LowerLeft.x = SagUst.x
        End If

        If StartPt.y < SagUst.y Then
            LowerLeft.y = StartPt.y
        Else
            LowerLeft.y = SagUst.y
        End If

        Dim Width = Math.Abs(StartPt.x - SagUst.x)
        Dim Height = Math.Abs(StartPt.y - SagUst.y)
        ' A ray along an axis has zero extent on the other axis; for StartPt (0,0) and EndPt (5,0)
        ' the Y difference is 0, so Height becomes 0.01 and the box never collapses to a line.
        If Width < 0.001 Then Width = 0.01
        If Height < 0.001 Then Height = 0.01
        Me.BOundingBox.X = CSng(LowerLeft.x)
        Me.BOundingBox.Y = CSng(LowerLeft.y)
        Me.BOundingBox.Width = CSng(Width)
        Me.BOundingBox.Height = CSng(Height)
    End Sub


    Public Overrides Sub Draw() 'Sonradan eklendi
        ' A line type with no segments is solid and is drawn as one GL_LINES pair; patterned types
        ' use the display list named by the entity's ID, or drawalt when ID is 0.
        If MyLineType.segments.Count = 0 Then
            Gl.glBegin(Gl.GL_LINES)
            Dim vektor As Vector = (EndPt - StartPt).norm
            Gl.glVertex3d(StartPt.x, StartPt.y, 0)
            Gl.glVertex3d(StartPt.x + 10000 * vektor.x, StartPt.y + 10000 * vektor.y, 0)
            Gl.glEnd()
        Else
            If Me.ID <> 0 Then
                Gl.glCallList(Me.ID)
            Else
                Me.drawalt()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the same StartPt-to-far-point segment as Draw, but for patterned types it hands it to
    ''' DrawLine instead of a display list.
    ''' </summary>
    Public Overrides Sub drawalt()
        Dim newp1, newp2 As New Vector
        Dim Vektor As Vector = EndPt - StartPt
        Dim VektorBirim As Vector = Vektor.norm
        newp1 = StartPt
        newp2 = StartPt + 10000 * VektorBirim

        If MyLineType.segments.Count = 0 Then
            Gl.glBegin(Gl.GL_LINES)
            Gl.glVertex3d(newp1.x, newp1.y, 0)
            Gl.glVertex3d(newp2.x, newp2.y, 0)
            Gl.glEnd()
        Else
            Dim ztp As Double = LinetypeScale * MyLineType.LineTypeScale
            If ztp = 0 Then ztp = 1
            chy = 1
            chz = 0
            DrawLine(Me, newp1, newp2, MyLineType, ztp)
        End If
    End Sub

    ''' <summary>
    ''' Preview only: draws the ray shifted by (dx, dy) and leaves StartPt and EndPt unchanged; dz
    ''' is ignored and Z is drawn as 0.
    ''' </summary>
    Public Overrides Sub Move(dx As Double, dy As Double, dz As Double)
        Dim vs As Vector = (EndPt - StartPt).norm

        Gl.glBegin(Gl.GL_LINES)
        Gl.glVertex3d(StartPt.x + dx, StartPt.y + dy, 0)
        Gl.glVertex3d(StartPt.x + 10000 * vs.x + dx, StartPt.y + 10000 * vs.y + dy, 0)
        Gl.glEnd()
    End Sub

    Public Overrides Function GetList() As String
        Return ""
    End Function


    ''' <summary>
    ''' Commits a move by adding the same offset to both points, which keeps the direction
    ''' unchanged.
    ''' </summary>
    Public Overrides Sub MoveEnd(dx As Double, dy As Double, dz As Double)
        StartPt.x += dx
        StartPt.y += dy
        StartPt.Z += dz
        EndPt.x += dx
        EndPt.y += dy
        EndPt.Z += dz
    End Sub

    ''' <summary>
    ''' Preview only. Grip 0 shifts the whole line by the offset from StartPt to rawcoord; grip 1
    ''' keeps StartPt and aims the line at rawcoord. For Type 41 the line starts at the (shifted)
    ''' start, for Type 42 it is also extended 10000 backwards. Other Type values draw nothing, and
    ''' Pt is not read.
    ''' </summary>
    Public Overrides Sub MoveGrip(GripNo As Integer, Pt As Vector, rawcoord As Vector)
        Dim basnoktasi As Vector
        Dim dx As Double, dy As Double
        Select Case GripNo
            Case 0
                basnoktasi = Me.StartPt
                dx = rawcoord.x - basnoktasi.x
                dy = rawcoord.y - basnoktasi.y
                Select Case Me.Type
                    Case 41
                        Dim vs As Vector = (EndPt - StartPt).norm
                        Gl.glBegin(Gl.GL_LINES)
                        Gl.glVertex3d(StartPt.x + dx, StartPt.y + dy, 0)
                        ' The preview end is taken from EndPt, not StartPt, so it reaches 10000
                        ' beyond EndPt in the ray's direction.
                        Gl.glVertex3d(EndPt.x + 10000 * vs.x + dx, EndPt.y + 10000 * vs.y + dy, 0)
                        Gl.glEnd()
                    Case 42
                        Dim vs As Vector = (EndPt - StartPt).norm
                        Gl.glBegin(Gl.GL_LINES)
                        Gl.glVertex3d(StartPt.x - 10000 * vs.x + dx, StartPt.y - 10000 * vs.y + dy, 0)
                        Gl.glVertex3d(EndPt.x + 10000 * vs.x + dx, EndPt.y + 10000 * vs.y + dy, 0)
                        Gl.glEnd()
                End Select
            Case 1
                ' The new direction comes from StartPt toward the cursor, so the preview follows
                ' the mouse rather than the stored EndPt.
                Dim vs As Vector = (rawcoord - StartPt).norm
                Select Case Me.Type

                    Case 41
                        Gl.glBegin(Gl.GL_LINES)
                        Gl.glVertex3d(StartPt.x, StartPt.y, 0)
                        Gl.glVertex3d(rawcoord.x + 10000 * vs.x, rawcoord.y + 10000 * vs.y, 0)
                        Gl.glEnd()
                    Case 42
                        Gl.glBegin(Gl.GL_LINES)
                        Gl.glVertex3d(StartPt.x - 10000 * vs.x, StartPt.y - 10000 * vs.y, 0)
                        Gl.glVertex3d(rawcoord.x + 10000 * vs.x, rawcoord.y + 10000 * vs.y, 0)
                        Gl.glEnd()
                End Select
        End Select
    End Sub
    Public Overrides Sub MoveGripEnd(GripNo As Integer, Pt As Vector, rawcoord As Vector)

    End Sub

    ''' <summary>
    ''' Preview only: both points are rotated as offsets from p1 by RotateVectorAxis and shifted
    ''' back by p1, and the new direction is taken between the rotated points.
    ''' </summary>
    Public Overrides Sub Rotate(p1 As Vector, EksenPt2 As Vector, Aci As Double)
        Dim VecStartPt As Vector = StartPt - p1
        Dim VecEndPt As Vector = EndPt - p1
        VecStartPt = RotateVectorAxis(VecStartPt, EksenPt2, Aci) + p1
        Dim vs As Vector = (RotateVectorAxis(VecEndPt, EksenPt2, Aci) + p1 - VecStartPt).norm
        Gl.glBegin(Gl.GL_LINES)
        Gl.glVertex3d(VecStartPt.x, VecStartPt.y, 0)
        Gl.glVertex3d(VecStartPt.x + 10000 * vs.x, VecStartPt.y + 10000 * vs.y, 0)
        Gl.glEnd()
    End Sub

    ''' <summary>
    ''' Commit counterpart of Rotate; both stored points are replaced, then the box is rebuilt so
    ''' selection matches the new direction.
    ''' </summary>
    Public Overrides Sub RotateEnd(p1 As Vector, EksenPt2 As Vector, Aci As Double)
        Dim VecStartPt As Vector = StartPt - p1
        Dim VecEndPt As Vector = EndPt - p1
        StartPt = RotateVectorAxis(VecStartPt, EksenPt2, Aci) + p1
        EndPt = RotateVectorAxis(VecEndPt, EksenPt2, Aci) + p1
        BBoxupdate()
    End Sub

    ''' <summary>
    ''' Each point's offset from p1 is split into Lenght and direction and rebuilt with the
    ''' direction multiplied by sFactor.x on all three axes, so only the X factor of sFactor is used
    ''' and scaling is uniform.
    ''' </summary>
    Public Overrides Sub ScaleEnd(p1 As Vector, sFactor As Vector)
        Dim vec1 As Vector = (StartPt - p1).norm
        Dim vec2 As Vector = (EndPt - p1).norm
        Dim Lenght1 As Double = (StartPt - p1).Lenght
        Dim Lenght2 As Double = (EndPt - p1).Lenght
        StartPt = p1 + Lenght1 * New Vector(vec1.x * sFactor.x, vec1.y * sFactor.x, vec1.z * sFactor.x)
        EndPt = p1 + Lenght2 * New Vector(vec2.x * sFactor.x, vec2.y * sFactor.x, vec2.z * sFactor.x)
        ' regen only acts when MyLineType is Nothing, assigning a default line type and layer
        ' before the box is rebuilt.
        Me.regen()
        BBoxupdate()
    End Sub

    ''' <summary>
    ''' Preview only: reflects both points across the axis through p1 and p2 and draws the segment
    ''' between them, not the extended ray.
    ''' </summary>
    Public Overrides Sub Mirror(p1 As Vector, p2 As Vector)
        Dim a As Vector = Me.StartPt
        Dim K, t, s As Double
        '---- formul----
        K = ((a.X - p1.X) * (p2.X - p1.X) + (a.Y - p1.Y) * (p2.Y - p1.Y) + (a.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        t = p1.X + K * (p2.X - p1.X)
        s = p1.Y + K * (p2.Y - p1.Y)
        Dim w As Double = p1.Z + K * (p2.Z - p1.Z)
        Dim t1 As Vector = New Vector(t, s, w)
        Dim Lenght As Double = (a - t1).norm2
        Dim dosyon As Vector = (t1 - a).norm
        ' Moving from the foot t1 onward along the a-to-t1 direction by the value in Lenght places
        ' the image on the far side of the axis.
        Dim nPos As Vector = t1 + dosyon * Lenght
        '-----------
        a = Me.EndPt
        '----Decleare formul----
        K = ((a.X - p1.X) * (p2.X - p1.X) + (a.Y - p1.Y) * (p2.Y - p1.Y) + (a.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        t = p1.X + K * (p2.X - p1.X)
        s = p1.Y + K * (p2.Y - p1.Y)
        w = p1.Z + K * (p2.Z - p1.Z)
        t1 = New Vector(t, s, w)

        Lenght = (a - t1).norm2
        dosyon = (t1 - a).norm
        Dim nPos2 As Vector = t1 + dosyon * Lenght      'Asıl noktadan uzaklaşacağı kadar kendisine ekliyoruz bu vektörü
        '----------------------
        Gl.glDisable(Gl.GL_LINE_STIPPLE)
        Gl.glBegin(Gl.GL_LINES)
        Gl.glVertex3f(nPos.X, nPos.Y, nPos.Z)
        Gl.glVertex3f(nPos2.X, nPos2.Y, nPos2.Z)
        Gl.glEnd()
    End Sub

    ''' <summary>
    ''' Commit counterpart of Mirror using the same projection steps, storing the reflected points
    ''' and then rebuilding the bounding box.
    ''' </summary>
    Public Overrides Sub MirrorEnd(p1 As Vector, p2 As Vector)
        With Me
            Dim a As Vector = .StartPt
            Dim K, t, s As Double
            '---- formul----
            K = ((a.X - p1.X) * (p2.X - p1.X) + (a.Y - p1.Y) * (p2.Y - p1.Y) + (a.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
            t = p1.X + K * (p2.X - p1.X)
            s = p1.Y + K * (p2.Y - p1.Y)
            Dim w As Double = p1.Z + K * (p2.Z - p1.Z)
            Dim t1 As Vector = New Vector(t, s, w)
            Dim Lenght As Double = (a - t1).norm2
            Dim dosyon As Vector = (t1 - a).norm
            .StartPt = t1 + dosyon * Lenght
            '-----------
            a = .EndPt
            '----Decleare formul----
            K = ((a.X - p1.X) * (p2.X - p1.X) + (a.Y - p1.Y) * (p2.Y - p1.Y) + (a.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
            t = p1.X + K * (p2.X - p1.X)
            s = p1.Y + K * (p2.Y - p1.Y)
            w = p1.Z + K * (p2.Z - p1.Z)
            t1 = New Vector(t, s, w)

            Lenght = (a - t1).norm2
            dosyon = (t1 - a).norm
            .EndPt = t1 + dosyon * Lenght      'Asıl noktadan uzaklaşacağı kadar kendisine ekliyoruz bu vektörü
            '----------------------
            Me.BBoxupdate()
        End With
    End Sub

    ''' <summary>
    ''' Draws a single red 5-pixel point at StartPt for grip 1 or EndPt for grip 2; any other number
    ''' emits an empty point batch.
    ''' </summary>
    Public Sub gripDraw(ByVal gripno As Integer)
        Gl.glColor3f(1, 0, 0)
        Gl.glPointSize(5)
        Gl.glBegin(Gl.GL_POINTS)
        Select Case gripno
            Case 1
                Gl.glVertex3f(StartPt.X, StartPt.Y, StartPt.Z)
            Case 2
                Gl.glVertex3f(EndPt.X, EndPt.Y, EndPt.Z)
        End Select
        Gl.glEnd()
    End Sub

    Public Overrides Sub Clone(ByRef Obj As Entity)
        ' MemberwiseClone is a shallow copy, so any reference-typed fields end up shared between
        ' the copy and this ray.
        Obj = CType(Me.MemberwiseClone(), RayLine)
    End Sub

    Public Overrides Sub EkrandaCizim(PolyPoints() As PolylineVertex, newMousePt As Vector)
    End Sub
    Public Overrides Sub LineWeightUpdate()
        ' The line weight is passed as its integer value together with the entity's layer.
        UpdateEntityLineWeight(Me, _Layer, CInt(_LineWeight))
    End Sub
#Region "Regens"

    Public Overrides Sub regen()
        ' Only a missing line type triggers the defaults; an entity that already has one keeps its
        ' layer as well.
        If Me.MyLineType Is Nothing Then
            MyLineType = ActiveDoc1.Linetypeler(1)
            _Layer = CType(ActiveDoc1.Katman.Oid.Item(""), Layers)
        End If
    End Sub

#End Region

#Region "Print"

    ''' <summary>
    ''' Points are scaled per axis, then shifted by Panpt, and Y is negated for the Graphics
    ''' surface; for StartPt.y = 10, scale1.Y = 2 and Panpt.Y = 5 the drawn Y is -15.
    ''' </summary>
    Public Overrides Sub Print(Gr As Drawing.Graphics, pen1 As Drawing.Pen, Panpt As Vector, scale1 As Vector)
        Dim fpoint1, fpoint2 As PointF
        Dim vektor As Vector = EndPt - StartPt
        Dim VekBirim As Vector = vektor.norm
        If MyLineType.segments.Count = 0 Then
            fpoint1.X = StartPt.x * scale1.X - Panpt.X
            fpoint1.Y = StartPt.y * scale1.Y - Panpt.Y

            ' The printed far end is 10000 beyond EndPt, while Draw places it 10000 from StartPt.
            fpoint2.X = (EndPt.x + 10000 * VekBirim.x) * scale1.X - Panpt.X
            fpoint2.Y = (EndPt.y + 10000 * VekBirim.y) * scale1.Y - Panpt.Y

            Gr.DrawLine(pen1, fpoint1.X, -fpoint1.Y, fpoint2.X, -fpoint2.Y)
        Else
            Dim ztp As Double = _LineTypeScale * MyLineType.LineTypeScale
            If ztp = 0 Then ztp = 1
            chy = 1
            chz = 0
            DrawLine(StartPt, EndPt + 10000 * VekBirim, MyLineType, ztp, Gr, pen1, Panpt, scale1)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The list order is fixed: color index, layer, line type, line type scale, line weight;
    ''' SetProperties reads the same five positions.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As Collections.ArrayList)
        Dim MyProp = New Collections.ArrayList
        MyProp.Add(_Color.Index)
        MyProp.Add(Me.Layer)
        MyProp.Add(Me.MyLineType)
        MyProp.Add(Me.LinetypeScale)
        MyProp.Add(Me._LineWeight)
        Prop = MyProp
    End Sub
    Public Overrides Sub SetProperties(Prop As Collections.ArrayList)
        ' An item whose text is empty leaves that property unchanged, so a caller can update a
        ' subset; the list must still hold all five items.
        If Prop.Item(0).ToString <> "" Then _Color.Index = CShort(Prop.Item(0))
        If Prop.Item(1).ToString <> "" Then Layer = CStr(Prop.Item(1))
        If Prop.Item(2).ToString <> "" Then MyLineType = CType(Prop.Item(2), CizgiTipi)
        If Prop.Item(3).ToString <> "" Then LinetypeScale = CDbl(Prop.Item(3))
        If Prop.Item(4).ToString <> "" Then _LineWeight = CType(Prop.Item(4), LineWeight)
    End Sub

    <DisplayName("  Start X")>
    <CategoryAttribute("Geometry")>
    <DefaultValue("1.0")>
    <[ReadOnly](False)>
    Public Property Start_X() As Double
        Get
            ' The displayed value is rounded to 4 places; the stored coordinate keeps full
            ' precision.
            Return Math.Round(StartPt.X, 4)
        End Get
        Set(value As Double)
            ' Each X or Y setter rebuilds the box first, then calls regen.
            StartPt.X = value
            BBoxupdate()
            regen()
        End Set
    End Property
    <DisplayName("  Start Y")>
    <CategoryAttribute("Geometry")>
    <DefaultValue("1.0")>
    <[ReadOnly](False)>
    Public Property Start_Y() As Double
        Get
            Return Math.Round(StartPt.Y, 4)
        End Get

        Set(value As Double)
            StartPt.Y = value
            BBoxupdate()
            regen()
        End Set
    End Property
    <DisplayName("  Start Z")>
    <CategoryAttribute("Geometry")>
    <DefaultValue("1.0")>
    <[ReadOnly](False)>
    Public Property Start_Z() As Double
        Get
            Return Math.Round(StartPt.Z, 4)
        End Get

        Set(value As Double)
            ' Z setters skip regen and instead reset the drag blocks, redraw the bounding box for
            ' a fresh SecimInfo and refresh the document.
            StartPt.Z = value
            BBoxupdate()
            ActiveDoc1.Surukle.Slimresetblocks()
            Dim Secim1 As New SecimInfo
            ActiveDoc1.Surukle.DrawBoundingBox(Secim1)
            ActiveDoc1.Refresh()
        End Set
    End Property

    <DisplayName(" End X")>
    <CategoryAttribute("Geometry")>
    <DefaultValue("1.0")>
    <[ReadOnly](False)>
    Public Property End_X() As Double
        Get
            Return Math.Round(EndPt.X, 4)
        End Get
        Set(value As Double)
            EndPt.X = value
            BBoxupdate()
            regen()
        End Set
    End Property
    <DisplayName(" End Y")>
    <CategoryAttribute("Geometry")>
    <DefaultValue("1.0")>
    <[ReadOnly](False)>
    Public Property End_Y() As Double
        Get
            Return Math.Round(EndPt.Y, 4)
        End Get
        Set(value As Double)
            EndPt.Y = value
            BBoxupdate()
            regen()
        End Set
    End Property
    <DisplayName(" End Z")>
    <CategoryAttribute("Geometry")>
    <DefaultValue("1.0")>
    <[ReadOnly](False)>
    Public Property End_Z() As Double
        Get
            Return Math.Round(EndPt.Z, 4)
        End Get
        Set(value As Double)
            EndPt.Z = value
            BBoxupdate()
            ActiveDoc1.Surukle.Slimresetblocks()
            Dim Secim1 As New SecimInfo
            ActiveDoc1.Surukle.DrawBoundingBox(Secim1)
            ActiveDoc1.Refresh()
        End Set
    End Property
    <DisplayName("Angle")>
    <CategoryAttribute("Geometry Size")>
    <DefaultValue("1.0")>
    <[ReadOnly](False)>
    Public Property Angle() As Double
        Get
            Dim Vektor1 As Vector = New Vector(1.0, 0.0, 0.0)
            Dim Vektor2 As Vector = EndPt - StartPt
            ' The getter returns the angle in radians rounded to 4 places, so reading Angle and
            ' writing it back need not give the same direction.
            Dim angle1 As Double = GetAngle(Vektor1, Vektor2.norm) * Math.PI / 180 'In radian
            Return Math.Round(angle1, 4)
        End Get
        Set(value As Double)
            ' The setter takes degrees, keeps the current length and places EndPt in a plane of
            ' StartPt's Z; StartPt (0,0,0) and EndPt (3,4,0) with 90 give EndPt of about (0,5,0).
            Dim Lenght1 As Double = (StartPt - EndPt).Lenght
            Dim Vektor2 As Vector = (EndPt - StartPt).norm
            Dim newangle As Double = value * Math.PI / 180
            EndPt = StartPt + Lenght1 * New Vector(Math.Cos(newangle), Math.Sin(newangle), 0)
            BBoxupdate()
            regen()
        End Set
    End Property

End Class
