Imports Tao.OpenGl
Imports System.Runtime.InteropServices

''' <summary>
''' The viewport: an OpenGL control that shows the document's active page through the page's active
''' ViewPortStructure (ScaleFactor = pixels per drawing unit, PanPt = world point at the top-left
''' corner). It draws every visible layer's entities with their own Draw, zooms on the wheel about the
''' cursor and pans while the middle button is held.
''' </summary>
Public Class DrawingView
    Inherits OpenTK.GLControl

    Public Document As DrawingDocument
    Private panBasla As Point
    Private panYapiliyor As Boolean

    ''' <summary>The world point under the mouse, updated on every move.</summary>
    Public MouseWorld As Vector

    Public Event WorldMouseMove(ByVal pt As Vector)

    Public Sub New()
        MyBase.New(OpenTK.Graphics.GraphicsMode.Default)
        Me.BackColor = Color.Black
    End Sub

    ''' <summary>The view's orientation (the header section saves its axes); the drawing view looks down Z.</summary>
    Public ReadOnly Property ActiveView As DrawingView
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property X_positive_Direction As Vector
        Get
            Return New Vector(1, 0, 0)
        End Get
    End Property
    Public ReadOnly Property Y_positive_Direction As Vector
        Get
            Return New Vector(0, 1, 0)
        End Get
    End Property
    Public ReadOnly Property Normal_Direction As Vector
        Get
            Return New Vector(0, 0, 1)
        End Get
    End Property

    ''' <summary>The world point at the centre of the view, and the view style (0, plan), as the header saves them.</summary>
    Public ReadOnly Property CameraLocationX As Double
        Get
            Return ScreenToWorld(New Point(ClientSize.Width \ 2, ClientSize.Height \ 2)).X
        End Get
    End Property
    Public ReadOnly Property CameraLocationY As Double
        Get
            Return ScreenToWorld(New Point(ClientSize.Width \ 2, ClientSize.Height \ 2)).Y
        End Get
    End Property
    Public ViewStyle As Integer
    ''' <summary>Creates the window handle (and with it the GL context) and makes the context current.</summary>
    Public Sub BaglamiHazirla()
        If Not IsHandleCreated Then CreateHandle()
        MakeCurrent()
    End Sub

    Private ReadOnly Property Gorunum As ViewPortStructure
        Get
            If Document Is Nothing Then Return Nothing
            Return Document.SeciliSayfa.activeViewPort
        End Get
    End Property

    Public Function ScreenToWorld(ByVal p As Point) As Vector
        Dim vp = Gorunum
        Return New Vector(vp.PanPt.X + p.X / vp.ScaleFactor.X, vp.PanPt.Y - p.Y / vp.ScaleFactor.Y, 0)
    End Function

    Public Function WorldToScreen(ByVal v As Vector) As PointF
        Dim vp = Gorunum
        Return New PointF(CSng((v.X - vp.PanPt.X) * vp.ScaleFactor.X), CSng((vp.PanPt.Y - v.Y) * vp.ScaleFactor.Y))
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If DesignMode OrElse Document Is Nothing Then Return
        MakeCurrent()
        Dim vp = Gorunum
        vp.width = Math.Max(1, ClientSize.Width)
        vp.Height = Math.Max(1, ClientSize.Height)
        ' The entities size their markers and labels by it (pixels per drawing unit), as setcadmapclass sets it for its view.
        Class1.scaleFactor = vp.ScaleFactor.X
        vp.ScreenRect = New RectangleF(CSng(vp.PanPt.X), CSng(vp.PanPt.Y - vp.Height / vp.ScaleFactor.Y), CSng(vp.width / vp.ScaleFactor.X), CSng(vp.Height / vp.ScaleFactor.Y))
        Gl.glViewport(0, 0, CInt(vp.width), CInt(vp.Height))
        Gl.glMatrixMode(Gl.GL_PROJECTION)
        Gl.glLoadIdentity()
        Gl.glOrtho(vp.PanPt.X, vp.PanPt.X + vp.width / vp.ScaleFactor.X, vp.PanPt.Y - vp.Height / vp.ScaleFactor.Y, vp.PanPt.Y, -1000000.0, 1000000.0)
        Gl.glMatrixMode(Gl.GL_MODELVIEW)
        Gl.glLoadIdentity()
        Gl.glClearColor(0, 0, 0, 1)
        Gl.glClear(Gl.GL_COLOR_BUFFER_BIT Or Gl.GL_DEPTH_BUFFER_BIT)
        HaritaCiz()
        IzgaraCiz()
        For Each lay As Layers In Document.Layers.Values
            If Not lay.IsVisible OrElse lay.isFrozen Then Continue For
            For Each h As IntPtr In lay.CollectionEntities.ToArray()
                Dim ent As Entity = TryCast(GCHandle.FromIntPtr(h).Target, Entity)
                If ent Is Nothing Then Continue For
                Dim renk As AciColor = If(ent._Color Is Nothing OrElse ent._Color.Index = 256, lay.color, ent._Color)
                Gl.glColor3f(renk.gl_r, renk.gl_g, renk.gl_b)
                EntityCiz(ent)
            Next
        Next
        EditCiz()
        SwapBuffers()
    End Sub

    ''' <summary>
    ''' Draws one entity (Draw), or with onizleme its command preview (Move, Rotate, Mirror, MoveGrip). One
    ''' that fails is left out and the others are drawn; its message goes to the status line once, not again
    ''' while the same one repeats on every paint.
    ''' </summary>
    Friend Sub EntityCiz(ByVal ent As Entity, Optional ByVal onizleme As Action = Nothing)
        Try
            If onizleme Is Nothing Then ent.Draw() Else onizleme()
        Catch ex As Exception
            If ex.Message = sonCizimHatasi Then Return
            sonCizimHatasi = ex.Message
            KomutMesajiGoster(ex.Message)
        End Try
    End Sub
    Private sonCizimHatasi As String

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        Invalidate()
    End Sub

    ''' <summary>Zooms about the cursor: the world point under it stays under it.</summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        If Document Is Nothing Then Return
        Dim vp = Gorunum
        Dim once = ScreenToWorld(e.Location)
        Dim k As Double = If(e.Delta > 0, 1.25, 0.8)
        vp.ScaleFactor = New Vector(vp.ScaleFactor.X * k, vp.ScaleFactor.Y * k, vp.ScaleFactor.Z * k)
        vp.PanPt = New Vector(once.X - e.X / vp.ScaleFactor.X, once.Y + e.Y / vp.ScaleFactor.Y, 0)
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button = MouseButtons.Middle Then
            panBasla = e.Location
            panYapiliyor = True
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If e.Button = MouseButtons.Middle Then panYapiliyor = False
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If Document Is Nothing Then Return
        If panYapiliyor Then
            Dim vp = Gorunum
            vp.PanPt = New Vector(vp.PanPt.X - (e.X - panBasla.X) / vp.ScaleFactor.X, vp.PanPt.Y + (e.Y - panBasla.Y) / vp.ScaleFactor.Y, 0)
            panBasla = e.Location
            Invalidate()
        End If
        MouseWorld = ScreenToWorld(e.Location)
        RaiseEvent WorldMouseMove(MouseWorld)
    End Sub

    ''' <summary>Fits the bounding boxes of all visible entities into the view with a small margin.</summary>
    Public Sub ZoomExtents()
        If Document Is Nothing Then Return
        Dim kutu As RectangleF = Document.Extents()
        If kutu.IsEmpty Then kutu = New RectangleF(0, 0, 100, 100)
        Dim vp = Gorunum
        Dim w As Double = Math.Max(1, ClientSize.Width), h As Double = Math.Max(1, ClientSize.Height)
        Dim olcek As Double = 0.9 * Math.Min(w / Math.Max(kutu.Width, 0.000001), h / Math.Max(kutu.Height, 0.000001))
        vp.ScaleFactor = New Vector(olcek, olcek, olcek)
        Dim mx As Double = kutu.X + kutu.Width / 2, my As Double = kutu.Y + kutu.Height / 2
        vp.PanPt = New Vector(mx - w / 2 / olcek, my + h / 2 / olcek, 0)
        Invalidate()
    End Sub

End Class
