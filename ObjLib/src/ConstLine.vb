' Models an infinite construction line by two defining points, StartPt and EndPt, which fix only
' its position and direction; every drawing, box and print path extends it 10000 units along the
' unit direction. OpenGL drawing picks one of three routes: immediate lines for continuous
' linetypes, a display list, or drawalt, while regen rebuilds the dashed geometry through the
' shared DrawLine helper. Edits come in pairs: Move, Rotate, MoveGrip and Mirror only draw a
' preview, while MoveEnd, RotateEnd and MirrorEnd change the points and then refresh the bounding
' box and regen. The property-grid accessors at the end write a coordinate, record a transaction
' and refresh.
Imports System.Drawing.Drawing2D
Imports Tao.OpenGl

Public Class ConstLine
    Inherits Entity

    ''' <summary>
    ''' Only the direction EndPt minus StartPt and the points' position matter for the drawn line;
    ''' the two points are not its ends.
    ''' </summary>
    Public StartPt, EndPt As Vector
    Public OzelRenk As Integer
    Public Select1 As Boolean
    Public select2 As Boolean
    ' Type of a construction line (XLINE, 42) and of a ray (41), as the file records store them.
    Private Enum ObjectNames
        RayLine = EntityType.Ray
        line = EntityType.XLine
    End Enum
    Sub New()

    End Sub
    ''' <summary>
    ''' The constructor always sets Type to the XLine value, so a ray is never produced here, and it
    ''' sets the entity's own linetype scale to 1.
    ''' </summary>
    Sub New(ByVal StartPt As Vector, ByVal EndPt As Vector, ByVal Tp As Integer, ByVal ID As Integer, ByVal LayerName As Layers, ByVal colors As AciColor, ByVal CizgiTip As CizgiTipi, ByVal lineweight1 As LineWeight)
        Me.StartPt = StartPt : Me.EndPt = EndPt

        Me.Type = ObjectNames.line

        Me.ID = ID
        Me._Layer = LayerName : Me._Color = colors : Me.MyLineType = CizgiTip : Me._LineTypeScale = 1
        Me._LineWeight = lineweight1
        ' Every new construction line is registered when it is built.
        InitEntity(Me)
    End Sub
    ''' <summary>
    ''' The effective dash scale is the entity's scale times the linetype's own scale, with 0
    ''' replaced by 1 so dashes never collapse. With StartPt (0,0) and EndPt (3,4), UV is (0.6,0.8)
    ''' and the dashed span runs from (-6000,-8000) to (6003,8004).
    ''' </summary>
    Public Sub kesiklicizgigenerate()
        Dim lnsc As Double = _LineTypeScale * MyLineType.LineTypeScale
        If lnsc = 0 Then lnsc = 1
        ' chy and chz are set before every DrawLine call, here and in drawalt and Print.
        chy = 1 : chz = 0
        Dim UV As Vector = (EndPt - StartPt).norm
        DrawLine(Me, StartPt - 10000.0 * UV, EndPt + 10000.0 * UV, Me.MyLineType, lnsc)
    End Sub
    ''' <summary>
    ''' A missing linetype falls back to the document's LineTypes(1), and the layer is reset to "0"
    ''' along with it. Dashed geometry is built only when the linetype has segments, because
    ''' continuous lines are drawn directly in Draw.
    ''' </summary>
    Overrides Sub regen()
        If MyLineType Is Nothing Then
            MyLineType = Class1.ActiveDoc1.LineTypes(1)
            _Layer = Class1.ActiveDoc1.drawing1.layers.Item("0")
        End If
        If MyLineType.segments.Count > 0 Then
            kesiklicizgigenerate()
        End If
    End Sub
    Sub glBasla()
        ' Mode 1 is GL_LINES in OpenGL, matching the GL.GL_LINES calls used elsewhere.
        Tao.OpenGl.Gl.glBegin(1)
    End Sub

    Sub glBitir()
        Tao.OpenGl.Gl.glEnd()
    End Sub
    ''' <summary>
    ''' The box is the extent of the two points 10000 units either side of StartPt; Z is not used.
    ''' For StartPt (5,2) with direction (1,0), the points are (-9995,2) and (10005,2), giving X
    ''' -9995, Y 2, width 20000 and height 0.01.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        Dim pt1, pt2, pt3 As Vector

        pt1.X = 1.0E+11
        pt1.Y = 1.0E+11

        Dim uvc As Vector = (EndPt - StartPt).norm
        pt2 = New Vector((StartPt.X - uvc.X * 10000), StartPt.Y - uvc.Y * 10000, 0.0)
        pt3 = New Vector((StartPt.X + uvc.X * 10000), StartPt.Y + uvc.Y * 10000, 0.0)
        If pt2.X < pt3.X Then pt1.X = pt2.X Else pt1.X = pt3.X
        If pt2.Y < pt3.Y Then
            pt1.Y = pt2.Y
        Else
            pt1.Y = pt3.Y
        End If

        Dim System1 As Double = Math.Abs((pt2.X - pt3.X))
        Dim System2 As Double = Math.Abs((pt2.Y - pt3.Y))
        ' A horizontal or vertical line has zero extent on one axis, so spans under 0.001 become
        ' 0.01, which keeps the box from being flat.
        If System1 < 1.0E-03 Then System1 = 0.01
        If System2 < 1.0E-03 Then System2 = 0.01

        Me.BOundingBox.X = pt1.X
        Me.BOundingBox.Y = pt1.Y
        Me.BOundingBox.Width = System1
        Me.BOundingBox.Height = System2

    End Sub
    Overrides Sub Draw()
        If Me.MyLineType.segments.Count = 0 Then
            GL.glBegin(GL.GL_LINES)
            Dim normLizedvec As Vector = (EndPt - StartPt).norm
            GL.glVertex3d(StartPt.X - (10000 * normLizedvec.X), StartPt.Y - (10000 * normLizedvec.Y), 0.0)
            GL.glVertex3d(StartPt.X + (10000 * normLizedvec.X), StartPt.Y + (10000 * normLizedvec.Y), 0.0)
            GL.glEnd()
        Else
            ' The integer ID is tested as a Boolean: any nonzero ID is taken as the name of a
            ' compiled OpenGL display list, and zero falls through to drawing directly.
            If Me.ID Then
                GL.glCallList(ID)
            Else
                drawalt()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike kesiklicizgigenerate, both drawn ends here are measured from StartPt, giving a span
    ''' of 20000 centred on it.
    ''' </summary>
    Overrides Sub drawalt()
        Dim V As Vector = EndPt - StartPt
        Dim uv1 As Vector = V.norm
        Dim pt1 As Vector = StartPt - 10000.0 * uv1
        Dim pt2 As Vector = StartPt + 10000.0 * uv1
        Dim lt1 As CizgiTipi = MyLineType
        ' A ByLayer linetype is resolved to the layer's linetype, so the segment test below uses
        ' the pattern that is actually drawn.
        If MyLineType.name = comm.TypeByLayer Then lt1 = Me._Layer.LineType
        If lt1.segments.Count = 0 Then
            GL.glBegin(GL.GL_LINES)
            GL.glVertex3d(pt1.X, pt1.Y, 0.0)
            GL.glVertex3d(pt2.X, pt2.Y, 0.0)
            GL.glEnd()
        Else
            Dim lnsc As Double = Me.LinetypeScale * lt1.LineTypeScale
            If lnsc = 0 Then lnsc = 1
            chy = 1 : chz = 0
            DrawLine(Me, pt1, pt2, lt1, lnsc)
        End If
    End Sub
    ''' <summary>
    ''' Preview only: the line is drawn shifted by dx and dy, while the stored points stay untouched
    ''' until MoveEnd. dz is not applied here.
    ''' </summary>
    Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        GL.glBegin(GL.GL_LINES)
        Dim uvc As Vector = (EndPt - StartPt).norm
        GL.glVertex3d(StartPt.X - uvc.X * 10000 + dx, StartPt.Y - uvc.Y * 10000 + dy, 0.0)
        GL.glVertex3d(StartPt.X + uvc.X * 10000 + dx, StartPt.Y + uvc.Y * 10000 + dy, 0.0)
        GL.glEnd()
    End Sub
    Public Overrides Function GetList() As String
        Return "Line"
    End Function

    ''' <summary>
    ''' Commits the move by shifting both points on all three axes; the direction does not change,
    ''' so the line only translates.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)

        StartPt.X = StartPt.X + dx : StartPt.Y = StartPt.Y + dy : StartPt.Z = StartPt.Z + dz
        EndPt.X = EndPt.X + dx : EndPt.Y = EndPt.Y + dy : EndPt.Z = EndPt.Z + dz

    End Sub

    ''' <summary>
    ''' Preview only; nothing is stored. Grip 0 translates the whole line by the offset from StartPt
    ''' to the cursor, and grip 1 keeps StartPt and aims the line at the cursor. A ray is drawn from
    ''' its start outward only, while a construction line is extended past both points.
    ''' </summary>
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)

        Select Case GripNo

            Case 0
                Dim result As Vector = StartPt
                ' The offset uses only X and Y, so the preview stays in the Z = 0 plane.
                Dim dx As Double = rawcoord.X - result.X, dy As Double = rawcoord.Y - result.Y
                Select Case Me.Type
                    Case ObjectNames.RayLine
                        Dim uv1 As Vector = (EndPt - StartPt).norm
                        GL.glBegin(GL.GL_LINES)
                        GL.glVertex3d(StartPt.X + dx, StartPt.Y + dy, 0.0)
                        GL.glVertex3d(EndPt.X + (10000 * uv1.X) + dx, EndPt.Y + (10000 * uv1.Y) + dy, 0.0)
                        GL.glEnd()
                    Case ObjectNames.line
                        Dim uvc As Vector = (EndPt - StartPt).norm
                        GL.glBegin(GL.GL_LINES)
                        GL.glVertex3d((StartPt.X - uvc.X * 10000) + dx, StartPt.Y - uvc.Y * 10000 + dy, 0.0)
                        GL.glVertex3d((EndPt.X + uvc.X * 10000) + dx, EndPt.Y + uvc.Y * 10000 + dy, 0.0)
                        GL.glEnd()
                End Select

            Case 1
                ' The new direction runs from StartPt to the raw cursor point, so the preview
                ' pivots about StartPt.
                Dim uvc As Vector = (rawcoord - StartPt).norm
                Select Case Me.Type
                    Case ObjectNames.RayLine
                        GL.glBegin(GL.GL_LINES)
                        GL.glVertex3d(StartPt.X, StartPt.Y, 0.0)
                        GL.glVertex3d(rawcoord.X + uvc.X * 10000, rawcoord.Y + uvc.Y * 10000, 0.0)
                        GL.glEnd()
                    Case ObjectNames.line
                        GL.glBegin(GL.GL_LINES)
                        GL.glVertex3d((StartPt.X - uvc.X * 10000), StartPt.Y - uvc.Y * 10000, 0.0)
                        GL.glVertex3d(rawcoord.X + uvc.X * 10000, rawcoord.Y + uvc.Y * 10000, 0.0)
                        GL.glEnd()
                End Select

        End Select

    End Sub
    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)

    End Sub
    ''' <summary>
    ''' Preview of a rotation: each point is moved so p1 is the origin, turned by RotateVectorAxis
    ''' with EksenPt2 and Aci, then moved back. Only the segment between the two turned points is
    ''' drawn, not the extended line.
    ''' </summary>
    Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)

        Dim p2 As Vector = StartPt - p1
        Dim p3 As Vector = EndPt - p1
        p2 = RotateVectorAxis(p2, EksenPt2, Aci) + p1
        p3 = RotateVectorAxis(p3, EksenPt2, Aci) + p1

        GL.glBegin(GL.GL_LINES)
        GL.glVertex3f(p2.X, p2.Y, p2.Z)
        GL.glVertex3f(p3.X, p3.Y, p3.Z)
        GL.glEnd()

    End Sub
    ''' <summary>
    ''' Commits the same rotation as Rotate into StartPt and EndPt, then rebuilds the box and the
    ''' dashed geometry from the new points.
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
    ''' Only sFactor.X is used, on all three axes, so the scaling is uniform about p1. Each point
    ''' keeps its direction from p1 and has its distance multiplied: with p1 at the origin, StartPt
    ''' (2,0,0) and factor 3, the length 2 and unit (1,0,0) give (6,0,0).
    ''' </summary>
    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)

        Dim vector1 As Vector = (StartPt - p1).norm
        Dim vector2 As Vector = (EndPt - p1).norm
        Dim X As Double = (StartPt - p1).Lenght
        Dim Y As Double = (EndPt - p1).Lenght
        StartPt = p1 + (X * New Vector(vector1.X * sFactor.X, vector1.Y * sFactor.X, vector1.Z * sFactor.X))
        EndPt = p1 + (Y * New Vector(vector2.X * sFactor.X, vector2.Y * sFactor.X, vector2.Z * sFactor.X))
        regen()
        BBoxupdate()
    End Sub
    ''' <summary>
    ''' Preview of a reflection across the axis through p1 and p2. Each point is projected onto the
    ''' axis with r = dot(P-p1, d)/dot(d,d), where d = p2-p1. It then steps past the foot ix, along
    ''' the direction from P to ix, by norm2 of their gap. With axis (0,0,0)-(1,0,0), StartPt
    ''' (2,3,0) gives r = 2 and ix (2,0,0), and with norm2 as the length the result is (2,-3,0). If
    ''' p1 equals p2, the denominator is zero.
    ''' </summary>
    Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim startpt1 As Vector = Me.StartPt

        Dim r As Double = ((startpt1.X - p1.X) * (p2.X - p1.X) + (startpt1.Y - p1.Y) * (p2.Y - p1.Y) + (startpt1.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        Dim ix As New Vector(p1.X + r * (p2.X - p1.X), p1.Y + r * (p2.Y - p1.Y), p1.Z + r * (p2.Z - p1.Z))
        Dim X As Double = (startpt1 - ix).norm2()
        Dim pvector As Vector = ((ix - startpt1).norm)
        Dim pt1 As Vector = ix + (pvector * X)

        Dim endpt1 As Vector = Me.EndPt
        r = ((endpt1.X - p1.X) * (p2.X - p1.X) + (endpt1.Y - p1.Y) * (p2.Y - p1.Y) + (endpt1.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        ix = New Vector(p1.X + r * (p2.X - p1.X), p1.Y + r * (p2.Y - p1.Y), p1.Z + r * (p2.Z - p1.Z))
        X = (endpt1 - ix).norm2()
        pvector = (ix - endpt1).norm
        Dim pt2 As Vector = ix + (pvector * X)
        ' Stippling is switched off so the preview shows as a solid line whatever pattern was
        ' active before.
        Gl.glDisable(Gl.GL_LINE_STIPPLE)
        GL.glBegin(GL.GL_LINES)
        GL.glVertex3f(pt1.X, pt1.Y, pt1.Z)
        GL.glVertex3f(pt2.X, pt2.Y, pt2.Z)
        GL.glEnd()

    End Sub
    ''' <summary>
    ''' Applies the same projection and reflection as Mirror, but stores the results in StartPt and
    ''' EndPt, then regenerates and updates the box.
    ''' </summary>
    Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim startpt1 As Vector = Me.StartPt
        Dim r As Double = ((startpt1.X - p1.X) * (p2.X - p1.X) + (startpt1.Y - p1.Y) * (p2.Y - p1.Y) + (startpt1.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        Dim ix As New Vector(p1.X + r * (p2.X - p1.X), p1.Y + r * (p2.Y - p1.Y), p1.Z + r * (p2.Z - p1.Z))
        Dim X As Double = (startpt1 - ix).norm2()
        Dim pvector As Vector = ((ix - startpt1).norm)
        StartPt = ix + (pvector * X)

        Dim endpt1 As Vector = Me.EndPt
        r = ((endpt1.X - p1.X) * (p2.X - p1.X) + (endpt1.Y - p1.Y) * (p2.Y - p1.Y) + (endpt1.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        ix = New Vector(p1.X + r * (p2.X - p1.X), p1.Y + r * (p2.Y - p1.Y), p1.Z + r * (p2.Z - p1.Z))
        X = (endpt1 - ix).norm2()
        pvector = (ix - endpt1).norm
        EndPt = ix + (pvector * X)

        Me.regen()
        BBoxupdate()

    End Sub

    ''' <summary>
    ''' Draws a red 5-pixel marker: grip number 1 is StartPt and 2 is EndPt, and any other number
    ''' draws nothing. MoveGrip numbers its grips 0 and 1 instead.
    ''' </summary>
    Sub gripDraw(ByVal gripno As Integer)
        GL.glColor3f(1.0F, 0.0F, 0.0F)
        GL.glPointSize(5.0F)
        GL.glBegin(GL.GL_POINTS)

        Select Case gripno
            Case 1
                GL.glVertex3f(Me.StartPt.X, Me.StartPt.Y, Me.StartPt.Z)
            Case 2
                GL.glVertex3f(Me.EndPt.X, Me.EndPt.Y, Me.EndPt.Z)
        End Select

        GL.glEnd()
    End Sub

    ''' <summary>
    ''' MemberwiseClone makes a shallow copy, so any reference-type fields are shared between the
    ''' two entities.
    ''' </summary>
    Overrides Sub Clone(ByRef Obj As Entity)
        Obj = Me.MemberwiseClone()
    End Sub
    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)


    End Sub
    Overrides Sub LineWeightUpdate()

        UpdateEntityLineWeight(Me, Me._Layer, Me._LineWeight)

    End Sub

    ''' <summary>
    ''' Printing goes through GDI+. Each point is scaled and then offset by the pan, and Y is
    ''' negated because screen Y grows downward. Dashed output uses the same scale rule as
    ''' kesiklicizgigenerate and the Graphics overload of DrawLine.
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As System.Drawing.Graphics, ByVal pen1 As System.Drawing.Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)

        Dim uvc As Vector = EndPt - StartPt
        Dim uv1 As Vector = uvc.norm
        Dim x1, x2, y1, y2 As Single
        If Me.MyLineType.segments.Count = 0 Then
            x1 = ((StartPt.X - 10000 * uv1.X) * scale1.X) - Panpt.X
            y1 = ((StartPt.Y - 10000 * uv1.Y) * scale1.Y) - Panpt.Y
            x2 = ((EndPt.X + 10000 * uv1.X) * scale1.X) - Panpt.X
            y2 = ((EndPt.Y + 10000 * uv1.Y) * scale1.Y) - Panpt.Y
            Gr.DrawLine(pen1, x1, -y1, x2, -y2)
        Else
            Dim lnsc As Double = _LineTypeScale * Me.MyLineType.LineTypeScale
            If lnsc = 0 Then lnsc = 1
            chy = 1 : chz = 0
            DrawLine(StartPt - 10000.0 * uv1, EndPt + 10000.0 * uv1, Me.MyLineType, lnsc, Gr, pen1, Panpt, scale1)
        End If

    End Sub


    ''' <summary>
    ''' Fills the list in a fixed order: colour index, layer, linetype, linetype scale and
    ''' lineweight. SetProperties reads back by the same indexes.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As ArrayList)

        Dim pr As New ArrayList
        pr.Add(Me._Color.Index) : pr.Add(Me.Layer) : pr.Add(Me.MyLineType)
        pr.Add(Me.LinetypeScale) : pr.Add(Me._LineWeight)
        Prop = pr

    End Sub

    ''' <summary>
    ''' An entry equal to comm.MultiPleselect marks a value that differs across a multiple
    ''' selection, so that property is left unchanged. The list needs at least five entries.
    ''' </summary>
    Public Overrides Sub SetProperties(ByVal Prop As Collections.ArrayList)

        If Prop(0).ToString <> comm.MultiPleselect Then Me._Color.Index = Prop(0)
        If Prop(1).ToString <> comm.MultiPleselect Then Me.Layer = Prop(1)
        If Prop(2).ToString <> comm.MultiPleselect Then Me.MyLineType = Prop(2)
        If Prop(3).ToString <> comm.MultiPleselect Then Me.LinetypeScale = Prop(3)
        If Prop(4).ToString <> comm.MultiPleselect Then Me._LineWeight = Prop(4)

    End Sub
    ''' <summary>
    ''' The getter rounds to 4 decimals, so 1.23456 shows as 1.2346. The setter writes the
    ''' coordinate, records a transaction with an empty selection entry, then updates the box before
    ''' regen so both use the new point.
    ''' </summary>
    <System.ComponentModel.DisplayName("  Start X"), System.ComponentModel.Category("Geometry"), System.ComponentModel.DefaultValue("1.0"), System.ComponentModel.ReadOnly(False)>
    Public Property Start_X() As Double
        Get
            Return Math.Round(StartPt.X, 4)
        End Get
        Set(value As Double)
            StartPt.X = value
            Class1.ActiveDoc1.AcTransactions.Add() 'add this entity
            Dim sG1 As New SecimInfo
            Class1.ActiveDoc1.AcTransactions.AddEnt2Select(sG1) 'add this entity
            BBoxupdate()
            regen()
        End Set
    End Property

    <System.ComponentModel.DisplayName("  Start Y"), System.ComponentModel.Category("Geometry"), System.ComponentModel.DefaultValue("1.0"), System.ComponentModel.ReadOnly(False)>
    Public Property Start_Y() As Double
        Get
            Return Math.Round(StartPt.Y, 4)
        End Get
        Set(value As Double)
            StartPt.Y = value
            Class1.ActiveDoc1.AcTransactions.Add() 'add this entity
            Dim sG1 As New SecimInfo
            Class1.ActiveDoc1.AcTransactions.AddEnt2Select(sG1) 'add this entity
            BBoxupdate()
            regen()
        End Set
    End Property

    ''' <summary>
    ''' The Z setters update the box first and then call Denemee instead of regen.
    ''' </summary>
    <System.ComponentModel.DisplayName("  Start Z"), System.ComponentModel.Category("Geometry"), System.ComponentModel.DefaultValue("1.0"), System.ComponentModel.ReadOnly(False)>
    Public Property Start_Z() As Double
        Get
            Return Math.Round(StartPt.Z, 4)
        End Get
        Set(value As Double)
            StartPt.Z = value : BBoxupdate()
            Class1.ActiveDoc1.AcTransactions.Add() 'add this entity
            Dim sG1 As New SecimInfo
            Class1.ActiveDoc1.AcTransactions.AddEnt2Select(sG1) 'add this entity
            Class1.ActiveDoc1.Denemee()
        End Set
    End Property
    <System.ComponentModel.DisplayName(" End X"), System.ComponentModel.Category("Geometry"), System.ComponentModel.DefaultValue("1.0"), System.ComponentModel.ReadOnly(False)>
    Public Property End_X() As Double
        Get
            Return Math.Round(EndPt.X, 4)
        End Get
        Set(value As Double)
            EndPt.X = value
            Class1.ActiveDoc1.AcTransactions.Add() 'add this entity
            Dim sG1 As New SecimInfo
            Class1.ActiveDoc1.AcTransactions.AddEnt2Select(sG1) 'add this entity
            BBoxupdate()
            regen()
        End Set
    End Property

    <System.ComponentModel.DisplayName(" End Y"), System.ComponentModel.Category("Geometry"), System.ComponentModel.DefaultValue("1.0"), System.ComponentModel.ReadOnly(False)>
    Public Property End_Y() As Double
        Get
            Return Math.Round(EndPt.Y, 4)
        End Get
        Set(value As Double)
            EndPt.Y = value
            Class1.ActiveDoc1.AcTransactions.Add() 'add this entity
            Dim sG1 As New SecimInfo
            Class1.ActiveDoc1.AcTransactions.AddEnt2Select(sG1) 'add this entity
            BBoxupdate()
            regen()
        End Set
    End Property

    <System.ComponentModel.DisplayName(" End Z"), System.ComponentModel.Category("Geometry"), System.ComponentModel.DefaultValue("1.0"), System.ComponentModel.ReadOnly(False)>
    Public Property End_Z() As Double
        Get
            Return Math.Round(EndPt.Z, 4)
        End Get
        Set(value As Double)
            EndPt.Z = value : BBoxupdate()
            Class1.ActiveDoc1.AcTransactions.Add() 'add this entity
            Dim sG1 As New SecimInfo
            Class1.ActiveDoc1.AcTransactions.AddEnt2Select(sG1) 'add this entity
            Class1.ActiveDoc1.Denemee()
        End Set
    End Property
    ''' <summary>
    ''' The getter measures the angle between the X axis and the line's direction. The setter takes
    ''' degrees and keeps StartPt and the length, rebuilding EndPt in the XY plane at StartPt's Z.
    ''' For StartPt (1,1,0), EndPt (4,5,0) and 90, the length 5 gives EndPt at about (1,6,0), after
    ''' which the view is redrawn and refreshed.
    ''' </summary>
    <System.ComponentModel.DisplayName("Angle"), System.ComponentModel.Category("Geometry Size"), System.ComponentModel.DefaultValue("1.0"), System.ComponentModel.ReadOnly(False)>
    Public Property Angle() As Double
        Get
            Return Math.Round(GetAngle(New Vector(1, 0, 0), (EndPt - StartPt).norm), 4)
        End Get
        Set(value As Double)
            Dim l1 As Double = (StartPt - EndPt).Lenght
            Dim uv1 As Vector = (EndPt - StartPt).norm
            Dim ang1 As Double = (value * Math.PI) / 180
            Me.EndPt = StartPt + l1 * (New Vector(Math.Cos(ang1), Math.Sin(ang1), 0))
            BBoxupdate()
            regen() : Class1.ActiveDoc1.Redraw(False) : Class1.ActiveDoc1.RefreshView()
        End Set
    End Property
End Class
