' Builds the map tile background for the drawing view. mapScreenRectHesapla converts two opposite
' corners of the view through MapView into a rectangle. map_paint_utm walks the tiles around
' GridOriginX/GridOriginY at the current zoom, converts each tile's pixel corners to
' latitude/longitude and then through PlanlamaObj into drawing coordinates, and compiles textured
' quads into one OpenGL display list. It shares zoom, TileSize, MapProvider, TileTextureIds and
' _MapColorAlpha with the rest of the class, and the list only shows once a caller runs it.
Imports Tao.OpenGl
Imports ObjLib
Imports System.Math
Partial Public Class setcadmapclass

    Public Shared Function mapScreenRectHesapla() As RectangleF
        Dim cLatTop As Double
        Dim cLatBottom As Double
        Dim cLonLeftEdge As Double
        Dim cLonRightEdge As Double
        ' The two calls use points half a drawing width to each side of vb: with width 800 they
        ' are vb-400 and vb+400, at heights va and va+DrawingHeight. Each call fills the two out
        ' variables.
        DrawingSession.ActiveMainform1.MapView.sa(DrawingSession.ActiveMainform1.MapView.vb + 0 - DrawingSession.ActiveDoc1.ActiveLayout.View.DrawingWidth / 2, DrawingSession.ActiveMainform1.MapView.va + 0, DrawingSession.ActiveMainform1.MapView.tc, cLatTop, cLonLeftEdge)
        DrawingSession.ActiveMainform1.MapView.sa(DrawingSession.ActiveMainform1.MapView.vb + DrawingSession.ActiveDoc1.ActiveLayout.View.DrawingWidth - DrawingSession.ActiveDoc1.ActiveLayout.View.DrawingWidth / 2, DrawingSession.ActiveMainform1.MapView.va + DrawingSession.ActiveDoc1.ActiveLayout.View.DrawingHeight, DrawingSession.ActiveMainform1.MapView.tc, cLatBottom, cLonRightEdge)
        ' The Double values are narrowed to Single by RectangleF.
        Return New RectangleF(cLonLeftEdge, cLatBottom, cLonRightEdge - cLonLeftEdge, cLatTop - cLatBottom)
    End Function

    Public Shared Sub map_paint_utm(ByVal PlanlamaObj As Object)

        Dim u2 As Integer = DrawingSession.ActiveDoc1.Sistem
        ' At zoom 3 this is 8 tiles per axis, so valid indices are 0 to 7.
        Dim tileCount As Double = 2 ^ zoom
        ' These are tile counts on each side of the grid origin. With width 1024 and TileSize 256,
        ' fz is 4, so i covers 9 columns. The height gets an extra 256 pixels before dividing.
        Dim fz As Integer = CInt(DrawingSession.ActiveDoc1.ActiveLayout.View.DrawingWidth / TileSize + 0)
        Dim fz1 As Integer = CInt((DrawingSession.ActiveDoc1.ActiveLayout.View.DrawingHeight + 256) / TileSize + 0)

        Dim tileImageSize As Double = TileSize

        Dim cLonLeftEdge As Double = panx
        Dim cLatTop As Double = pany

        Gl.glEnable(Gl.GL_BLEND)
        ' This colour is set before glNewList, so it takes effect at once and is not recorded in
        ' the list.
        Gl.glColor3f(1.0F * _MapColorAlpha, 1.0F * _MapColorAlpha, 1.0F * _MapColorAlpha)
        Dim pntlist As New List(Of Vector)

        Gl.glDisable(Gl.GL_TEXTURE_2D)

        Gl.glLineWidth(1)

        Gl.glPolygonMode(Gl.GL_FRONT, Gl.GL_FILL)
        ' Deleting and recompiling the same list id replaces the previous tile set. GL_COMPILE
        ' records the calls without drawing them.
        Gl.glDeleteLists(-30908478, 1)
        Gl.glNewList(-30908478, Gl.GL_COMPILE)

        Gl.glEnable(Gl.GL_TEXTURE_2D)

        Dim lat, lon As Double
        Dim NormalVec0 As Object
        NormalVec0 = DrawingSession.ActiveDoc1.ActiveLayout.View.ViewNormal
        Dim vr, vu, va, vd As Object

        For i As Integer = GridOriginX - fz To GridOriginX + fz
            For j As Integer = GridOriginY - fz1 To GridOriginY + fz1
                ' Indices outside 0 to tileCount-1 are skipped at the edges of the world grid.
                If (i > -1) And (i < tileCount) And (j > -1) And (j < tileCount) Then
                    Dim tileLeft As Double = i * tileImageSize
                    Dim tileTop As Double = (j) * tileImageSize

                    PixelXYToLatLong(tileLeft, tileTop, zoom, lat, lon)
                    vr = PlanlamaObj.gv(4326, u2, New Vector(lat, lon, 0), NormalVec0)

                    PixelXYToLatLong(tileLeft + tileImageSize, tileTop, zoom, lat, lon)
                    vu = PlanlamaObj.gv(4326, u2, New Vector(lat, lon, 0), NormalVec0)

                    PixelXYToLatLong(tileLeft + tileImageSize, tileTop - tileImageSize, zoom, lat, lon)
                    vd = PlanlamaObj.gv(4326, u2, New Vector(lat, lon, 0), NormalVec0)

                    PixelXYToLatLong(tileLeft, tileTop - tileImageSize, zoom, lat, lon)
                    va = PlanlamaObj.gv(4326, u2, New Vector(lat, lon, 0), NormalVec0)

                    ' The key must match the one used when textures were stored. A tile with no
                    ' texture yet is left out, with no placeholder.
                    Dim skUrl As String = MapProvider & "/" & i & "/" & j & "/" & zoom
                    Dim ski As Integer
                    If TileTextureIds.ContainsKey(skUrl) Then
                        ski = TileTextureIds(skUrl)

                        Gl.glEnable(Gl.GL_TEXTURE_2D)
                        Gl.glBindTexture(Gl.GL_TEXTURE_2D, ski)
                        ' The quad is drawn as two triangles that share the vr–vd diagonal. Only
                        ' the ag and ai parts are used, with z fixed at 0.
                        Gl.glBegin(Gl.GL_TRIANGLES)
                        Gl.glTexCoord2f(0.0F, 0.0F)
                        Gl.glVertex3f(vr.ag, vr.ai, 0)
                        Gl.glTexCoord2f(1.0F, 0.0F)
                        Gl.glVertex3f(vu.ag, vu.ai, 0)
                        Gl.glTexCoord2f(1.0F, 1.0F)
                        Gl.glVertex3f(vd.ag, vd.ai, 0)
                        Gl.glTexCoord2f(1.0F, 1.0F)
                        Gl.glVertex3f(vd.ag, vd.ai, 0)
                        Gl.glTexCoord2f(0.0F, 1.0F)
                        Gl.glVertex3f(va.ag, va.ai, 0)
                        Gl.glTexCoord2f(0.0F, 0.0F)
                        Gl.glVertex3f(vr.ag, vr.ai, 0)
                        Gl.glEnd()
                        Gl.glDisable(Gl.GL_TEXTURE_2D)
                    End If

                End If
            Next
        Next
        ' Texturing is off at the end of the list, so running the list leaves it disabled.
        Gl.glDisable(Gl.GL_TEXTURE_2D)
        Gl.glEndList()

    End Sub


End Class
