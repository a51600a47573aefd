Imports Tao.OpenGl

''' <summary>The view members that ObjLib's dialogs call.</summary>
Partial Public Class DrawingView

    ''' <summary>The layers the view shows (LineWeightForm walks their entities).</summary>
    Public ReadOnly Property BHsLayers As IEnumerable(Of Layers)
        Get
            Return Document.Layers.Values
        End Get
    End Property

    ''' <summary>The drawing surface (PointStylesForm: Cv.Page.Size).</summary>
    Public ReadOnly Property Page As DrawingView
        Get
            Return Me
        End Get
    End Property

    ''' <summary>The view's geographic display options (the property window reads ShowGeoInfo for lengths).</summary>
    Public ReadOnly Property GeoOptions As DrawingView
        Get
            Return Me
        End Get
    End Property
    ''' <summary>Whether lengths are shown as distances on the earth (through the map's geo reference).</summary>
    Public ShowGeoInfo As Boolean

    ''' <summary>
    ''' After a pick, with the fillet or chamfer tab in front of the ribbon, the two lines picked are
    ''' joined (DrawingDocument.KoseIsle); without "multiple" the tab is closed after one.
    ''' </summary>
    Private Sub KoseSekmesi_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
        If Document Is Nothing OrElse e.Button <> MouseButtons.Left Then Return
        Dim ana = TryCast(ActiveMainform1, MainForm)
        If ana Is Nothing OrElse ana.MainTab.SelectedTab Is Nothing Then Return
        Dim sayfa As TabPage = ana.MainTab.SelectedTab
        Dim pah As Boolean = sayfa.Name = "TabChamfer"
        If Not pah AndAlso sayfa.Name <> "TabFillet" Then Return
        If Document.KoseIsle(pah) AndAlso Not If(pah, ChamferMultiple, FilletMultiple) Then
            If pah Then ChamferTabPageRemove(sayfa) Else FilletTabPageRemove(sayfa)
        End If
    End Sub

    ''' <summary>
    ''' Called by OnPaint before the entities: with GridVisible, the grid's lines at GridGap over the visible
    ''' area, every GridGap.Z-th one brighter; none when they would lie closer than a few pixels.
    ''' </summary>
    Private Sub IzgaraCiz()
        Dim d = Document
        Dim vp = Gorunum
        If Not d.GridVisible OrElse d.GridGap.X * vp.ScaleFactor.X < 6 OrElse d.GridGap.Y * vp.ScaleFactor.Y < 6 Then Return
        Dim kalin As Integer = Math.Max(1, CInt(d.GridGap.Z))
        Dim r As RectangleF = vp.ScreenRect
        Gl.glBegin(Gl.GL_LINES)
        For i As Long = CLng(Math.Ceiling(r.Left / d.GridGap.X)) To CLng(Math.Floor(r.Right / d.GridGap.X))
            IzgaraRengi(i Mod kalin = 0)
            Gl.glVertex2d(i * d.GridGap.X, r.Top)
            Gl.glVertex2d(i * d.GridGap.X, r.Bottom)
        Next
        For j As Long = CLng(Math.Ceiling(r.Top / d.GridGap.Y)) To CLng(Math.Floor(r.Bottom / d.GridGap.Y))
            IzgaraRengi(j Mod kalin = 0)
            Gl.glVertex2d(r.Left, j * d.GridGap.Y)
            Gl.glVertex2d(r.Right, j * d.GridGap.Y)
        Next
        Gl.glEnd()
    End Sub

    Private Shared Sub IzgaraRengi(ByVal kalin As Boolean)
        If kalin Then Gl.glColor3f(0.35F, 0.35F, 0.35F) Else Gl.glColor3f(0.18F, 0.18F, 0.18F)
    End Sub

    ''' <summary>Pixels per drawing unit (a dimension hides its arrows when they would come out too small).</summary>
    Public ReadOnly Property ZoomFactor As Vector
        Get
            Return Document.SeciliSayfa.activeViewPort.ScaleFactor
        End Get
    End Property

End Class
