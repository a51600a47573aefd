Imports Tao.OpenGl

''' <summary>
''' The web map under the drawing: the view draws it before the entities and hands it the wheel
''' (zoom level) and middle-button drags (pan). setcadmapclass keeps the map state (pan in pixels at
''' the zoom level, tile textures); when one of its steps fails, the map is switched off and
''' HaritaHatasi tells why.
''' </summary>
Partial Public Class DrawingView

    ''' <summary>The map overlay, when one is loaded, and whether it is shown.</summary>
    Public Harita As setcadmapclass
    Public HaritaAcik As Boolean
    Private haritaSurukleme As Point

    Public Event HaritaHatasi(ByVal mesaj As String)

    ''' <summary>The view's camera as the map moves it: eye is the negated world point at the centre.</summary>
    Public ReadOnly Property camera As DrawingView
        Get
            Return Me
        End Get
    End Property
    Public Property eye As Vector
        Get
            Dim orta = ScreenToWorld(New Point(ClientSize.Width \ 2, ClientSize.Height \ 2))
            Return New Vector(-orta.X, -orta.Y, 0)
        End Get
        Set(ByVal value As Vector)
            Dim vp = Document.SeciliSayfa.activeViewPort
            vp.PanPt = New Vector(-value.X - ClientSize.Width / 2 / vp.ScaleFactor.X, -value.Y + ClientSize.Height / 2 / vp.ScaleFactor.Y, 0)
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Draws the map tiles in map pixels about the view centre (setcadmapclass.map_paint), under the
    ''' entities drawn next.
    ''' </summary>
    Private Sub HaritaCiz()
        If Not HaritaAcik Then Return
        Gl.glMatrixMode(Gl.GL_PROJECTION)
        Gl.glPushMatrix()
        Gl.glLoadIdentity()
        Gl.glOrtho(-ClientSize.Width / 2, ClientSize.Width / 2, -ClientSize.Height / 2, ClientSize.Height / 2, -1, 1)
        Gl.glMatrixMode(Gl.GL_MODELVIEW)
        Gl.glPushMatrix()
        Gl.glLoadIdentity()
        HaritaAdimi(AddressOf setcadmapclass.map_paint)
        Gl.glDisable(Gl.GL_TEXTURE_2D)
        Gl.glPopMatrix()
        Gl.glMatrixMode(Gl.GL_PROJECTION)
        Gl.glPopMatrix()
        Gl.glMatrixMode(Gl.GL_MODELVIEW)
    End Sub

    ''' <summary>Runs one map step; a failure switches the map off and is reported.</summary>
    Private Sub HaritaAdimi(ByVal adim As Action)
        Try
            adim()
        Catch ex As Exception
            HaritaAcik = False
            RaiseEvent HaritaHatasi(ex.Message)
        End Try
    End Sub

    ''' <summary>The wheel changes the map's zoom level about the cursor.</summary>
    Private Sub HaritaTekerlek(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseWheel
        If Not HaritaAcik Then Return
        HaritaAdimi(Sub() Harita.map_zoom(e.X, e.Y, If(e.Delta > 0, 1, -1), -10000000, 0))
    End Sub

    Private Sub HaritaBas(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        If Not HaritaAcik OrElse e.Button <> MouseButtons.Middle Then Return
        haritaSurukleme = e.Location
        HaritaAdimi(Sub() setcadmapclass.map_mouse_down(e))
    End Sub

    ''' <summary>
    ''' At the end of a middle-button drag the map pans by the same screen pixels, moves the view's
    ''' camera to its new centre and asks for the tiles now in sight.
    ''' </summary>
    Private Sub HaritaBirak(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
        If Not HaritaAcik OrElse e.Button <> MouseButtons.Middle Then Return
        setcadmapclass.panx -= e.X - haritaSurukleme.X
        setcadmapclass.pany -= e.Y - haritaSurukleme.Y
        HaritaAdimi(Sub()
                        setcadmapclass.map_mouse_pan()
                        setcadmapclass.map_mouse_up(e)
                    End Sub)
    End Sub

End Class
