' Draws web-map raster tiles as textured quads under the drawing, and sets up the pixel frame that
' overlays use. map_paint walks a window of tile indices around CenterTileX/CenterTileY at the
' current zoom. For each tile it looks up a GL texture name in MapGlNoCollection and corner
' geometry in TileCorners, using string keys built from the document owner, the provider, the
' indices and the zoom. A tile with no texture yet borrows imagery from the Zoom_prev level, and
' the provider credits are drawn last. Map_paint_overlays_KameraAyari refreshes
' map_pixel_refx/refy, and map_GetRealPixelCoordFromWGS84 measures points from that pixel.
Imports ObjLib
Imports Tao.OpenGl
Imports System.Math

Partial Public Class setcadmapclass_itrf
    ''' <summary>
    ''' GroundResolution multiplies a latitude by PI and divides it by this value to turn degrees
    ''' into radians for Cos.
    ''' </summary>
    Private Const HalfTurnDegrees As Double = 180

    ''' <summary>
    ''' Does nothing unless the active document's GR is set. Textured quads go down first, then the
    ''' credits, so the credit text ends up on top of the tiles.
    ''' </summary>
    Public Shared Sub map_paint()
        ' Number of tiles per side at this zoom. Valid indices run from 0 to mapsize - 1, so zoom
        ' 3 gives 8 tiles with indices 0..7.
        Dim mapsize As Double = 2 ^ zoom
        If Not ActiveDoc1.GR_IsNothing Then
            ' Half-width of the tile window, rounded when assigned to Integer. With AlnorenMap_sx
            ' 1000 and TileSize 256: 1000/256/2 + 2 = 3.95, which becomes 4, so 9 columns are
            ' visited.
            Dim tilenumx As Integer = ActiveDoc1.pan_x.View.AlnorenMap_sx / TileSize / 2 + 2
            ' Half-height of the window, with 256 added to the view height before dividing. With
            ' AlnorenMap_sx 600 and TileSize 256: 856/256/2 + 1 = 2.67, which becomes 3, giving 7
            ' rows.
            Dim tilenumy As Integer = (ActiveDoc1.pan_x.View.AlnorenMap_sy + 256) / TileSize / 2 + 1
            ' Never reassigned in this method, so the fallback drawing for tiles that are not
            ' loaded stays enabled for every tile.
            Dim drawline As Boolean = True

            gl.glEnable(gl.GL_BLEND)
            Dim map_color As Double = ActiveMainform1.MapOptions.maptransparen
            ' Scales the red, green and blue of the current color by maptransparen while alpha
            ' stays at 1. A value of 0.5 gives a mid-grey color.
            gl.glColor4f(1 * map_color, 1 * map_color, 1 * map_color, 1)
            gl.glDisable(gl.GL_TEXTURE_2D)
            gl.glLineWidth(1.0F)
            gl.glPolygonMode(gl.GL_FRONT, gl.GL_FILL)
            gl.glEnable(gl.GL_TEXTURE_2D)
            Dim altitude = -0.1
            ' The tile plane sits at z = -0.1, or at +0.1 when the stored 3dmapdraw setting
            ' contains "Checked".
            If GetSetting(appname, "setc", "3dmapdraw", "").Contains("Checked") Then altitude = 0.1
            ' Visits every index pair in the window, including pairs outside the map. The test
            ' below filters those out.
            For ti = CenterTileX - tilenumx To CenterTileX + tilenumx
                For tj = CenterTileY - tilenumy To CenterTileY + tilenumy

                    ' Skips indices outside 0..mapsize-1. These occur near the map edges, for
                    ' example when CenterTileX is 1 and the window reaches -3.
                    If ti > -1 And ti < mapsize And tj > -1 And tj < mapsize Then
                        ' The texture key includes MapProvider but the corner key does not. Tile
                        ' geometry is shared across providers, while textures are cached per
                        ' provider.
                        Dim texKey As String = ActiveDoc1.xowner & "" & MapProvider & "" & (ti) & "" & (tj) & "" & zoom  ''All Textures in provider cache
                        Dim polKey As String = ActiveDoc1.xowner & "" & (ti) & "" & (tj) & "" & zoom
                        If MapGlNoCollection.ContainsKey(texKey) Then

                            Dim mapGlReferenno = MapGlNoCollection.Item(texKey)

                            If TileCorners.ContainsKey(polKey) Then
                                Dim poly As Vector() = TileCorners.Item(polKey)
                                gl.glEnable(gl.GL_TEXTURE_2D)
                                ' The corners are fed in reverse order, 3, 2, 1, 0, with texture
                                ' corners (0,0), (1,0), (1,1), (0,1). So poly(3) takes texture
                                ' origin and poly(1) the opposite corner.
                                gl.glBindTexture(gl.GL_TEXTURE_2D, mapGlReferenno)

                                gl.glBegin(gl.GL_POLYGON)
                                gl.glTexCoord2f(0.0F, 0.0F)
                                gl.glVertex3f(poly(3).X, poly(3).Y, altitude)
                                gl.glTexCoord2f(1.0F, 0.0F)
                                gl.glVertex3f(poly(2).X, poly(2).Y, altitude)
                                gl.glTexCoord2f(1.0F, 1.0F)
                                gl.glVertex3f(poly(1).X, poly(1).Y, altitude)
                                gl.glTexCoord2f(0.0F, 1.0F)
                                gl.glVertex3f(poly(0).X, poly(0).Y, altitude)
                                gl.glEnd()
                                gl.glDisable(gl.GL_TEXTURE_2D)
                            End If
                        Else
                            ' The tile's own texture is missing here. The code draws imagery from
                            ' the previous zoom level instead, if that imagery is cached.
                            If drawline = True Then
                                Dim firstTile As Vector() = Nothing
                                Dim z1, z2 As Integer
                                ' Borrowing only happens right after a zoom change and only above
                                ' zoom 1. Otherwise a missing tile is simply left empty.
                                If zoom > 1 And zoom <> Zoom_prev Then

                                    If zoom > Zoom_prev Then
                                        ' After zooming in, the parent tile at Zoom_prev is
                                        ' (Floor(ti/2), Floor(tj/2)). For ti 5 and tj 8 that is
                                        ' (2, 4).
                                        z1 = Floor(ti / 2)
                                        z2 = Floor(tj / 2)
                                        Dim mg As UInteger = 0
                                        texKey = ActiveDoc1.xowner & "" & MapProvider & "" & (z1) & "" & (z2) & "" & (Zoom_prev)
                                        polKey = ActiveDoc1.xowner & "" & (z1) & "" & (z2) & "" & (Zoom_prev)
                                        ' If the parent texture is not cached, mg stays 0 and
                                        ' texture name 0 is bound, but the parent quads are still
                                        ' drawn whenever its corners exist.
                                        If MapGlNoCollection.ContainsKey(texKey) Then
                                            mg = MapGlNoCollection.Item(texKey)
                                        End If
                                        If TileCorners.ContainsKey(polKey) Then

                                            Dim poly As Vector() = TileCorners.Item(polKey)
                                            gl.glEnable(gl.GL_TEXTURE_2D)
                                            gl.glBindTexture(gl.GL_TEXTURE_2D, mg)
                                            ' These are the edge midpoints plus the centre. The
                                            ' centre is taken on the diagonal from corner 0 to
                                            ' corner 2. With poly(0) (0,256) and poly(2) (256,0),
                                            ' the centre is (128,128).
                                            Dim point05_1_05 = (poly(0) + poly(1)) / 2
                                            Dim point1_05_05 = (poly(1) + poly(2)) / 2
                                            Dim point05_0_05 = (poly(2) + poly(3)) / 2
                                            Dim point0_05_05 = (poly(3) + poly(0)) / 2
                                            Dim point05_05_5 = (poly(0) + poly(2)) / 2
                                            ' Splits the parent tile into four quads, each mapped
                                            ' to its own quarter of the texture. The whole parent
                                            ' area is painted, not only the part that covers tile
                                            ' (ti, tj). This quad is the corner-0 quarter, with
                                            ' texture x 0..0.5 and y 0.5..1.
                                            gl.glBegin(gl.GL_POLYGON)
                                            gl.glTexCoord2f(0.0F, 1.0F)
                                            gl.glVertex3f(poly(0).X, poly(0).Y, altitude)
                                            gl.glTexCoord2f(0.5F, 1.0F)
                                            gl.glVertex3f(point05_1_05.X, point05_1_05.Y, altitude)
                                            gl.glTexCoord2f(0.5F, 0.5F)
                                            gl.glVertex3f(point05_05_5.X, point05_05_5.Y, altitude)
                                            gl.glTexCoord2f(0.0F, 0.5F)
                                            gl.glVertex3f(point0_05_05.X, point0_05_05.Y, altitude)
                                            gl.glEnd()
                                            ''Bottom Right
                                            gl.glBegin(gl.GL_POLYGON)
                                            gl.glTexCoord2f(0.5F, 1.0F)
                                            gl.glVertex3f(point05_1_05.X, point05_1_05.Y, altitude)
                                            gl.glTexCoord2f(1.0F, 1.0F)
                                            gl.glVertex3f(poly(1).X, poly(1).Y, altitude)
                                            gl.glTexCoord2f(1.0F, 0.5F)
                                            gl.glVertex3f(point1_05_05.X, point1_05_05.Y, altitude)
                                            gl.glTexCoord2f(0.5F, 0.5F)
                                            gl.glVertex3f(point05_05_5.X, point05_05_5.Y, altitude)
                                            gl.glEnd()

                                            ''Top Right
                                            gl.glBegin(gl.GL_POLYGON)
                                            gl.glTexCoord2f(0.5F, 0.5F)
                                            gl.glVertex3f(point05_05_5.X, point05_05_5.Y, altitude)
                                            gl.glTexCoord2f(1.0F, 0.5F)
                                            gl.glVertex3f(point1_05_05.X, point1_05_05.Y, altitude)
                                            gl.glTexCoord2f(1.0F, 0.0F)
                                            gl.glVertex3f(poly(2).X, poly(2).Y, altitude)
                                            gl.glTexCoord2f(0.5F, 0.0F)
                                            gl.glVertex3f(point05_0_05.X, point05_0_05.Y, altitude)
                                            gl.glEnd()

                                            ''Top Left
                                            gl.glBegin(gl.GL_POLYGON)
                                            gl.glTexCoord2f(0.0F, 0.5F)
                                            gl.glVertex3f(point0_05_05.X, point0_05_05.Y, altitude)
                                            gl.glTexCoord2f(0.5F, 0.5F)
                                            gl.glVertex3f(point05_05_5.X, point05_05_5.Y, altitude)
                                            gl.glTexCoord2f(0.5F, 0.0F)
                                            gl.glVertex3f(point05_0_05.X, point05_0_05.Y, altitude)
                                            gl.glTexCoord2f(0.0F, 0.0F)
                                            gl.glVertex3f(poly(3).X, poly(3).Y, altitude)
                                            gl.glEnd()


                                            gl.glDisable(gl.GL_TEXTURE_2D)
                                        End If

                                    Else ''Zoom out
                                        ' After zooming out, tile (ti, tj) covers four Zoom_prev
                                        ' tiles. For ti 3 and tj 5 these are (6,10), (7,10),
                                        ' (6,11) and (7,11).
                                        z1 = ti * 2
                                        z2 = tj * 2
                                        Dim basePolKey As String = ActiveDoc1.xowner & "" & (z1) & "" & (z2) & "" & (Zoom_prev)
                                        Dim altPolKey As String = ActiveDoc1.xowner & "" & (z1 + 1) & "" & (z2) & "" & (Zoom_prev)
                                        Dim altPolKey1 As String = ActiveDoc1.xowner & "" & (z1) & "" & (z2 + 1) & "" & (Zoom_prev)
                                        Dim altPolKey2 As String = ActiveDoc1.xowner & "" & (z1 + 1) & "" & (z2 + 1) & "" & (Zoom_prev)

                                        Dim altTexKey3 As String = ActiveDoc1.xowner & "" & MapProvider & "" & (z1) & "" & (z2) & "" & (Zoom_prev)
                                        Dim altTexKey5 As String = ActiveDoc1.xowner & "" & MapProvider & "" & (z1 + 1) & "" & (z2) & "" & (Zoom_prev)
                                        Dim altTexKey4 As String = ActiveDoc1.xowner & "" & MapProvider & "" & (z1) & "" & (z2 + 1) & "" & (Zoom_prev)
                                        Dim altTexKey6 As String = ActiveDoc1.xowner & "" & MapProvider & "" & (z1 + 1) & "" & (z2 + 1) & "" & (Zoom_prev)

                                        Dim mgInt As Integer = 0
                                        ' Each pass picks one of the four child tiles and looks up
                                        ' its texture and its corners. Each child is drawn with
                                        ' its own full texture, using the same corner-to-texture
                                        ' mapping as a loaded tile.
                                        For q4zoomTillithird = 0 To 3
                                            Select Case q4zoomTillithird
                                                Case 0
                                                    If MapGlNoCollection.ContainsKey(altTexKey3) Then

                                                        mgInt = MapGlNoCollection.Item(altTexKey3)


                                                    End If
                                                    If TileCorners.ContainsKey(basePolKey) Then

                                                        firstTile = TileCorners.Item(basePolKey)

                                                    End If
                                                Case 1
                                                    If MapGlNoCollection.ContainsKey(altTexKey5) Then

                                                        mgInt = MapGlNoCollection.Item(altTexKey5)


                                                    End If
                                                    If TileCorners.ContainsKey(altPolKey) Then
                                                        firstTile = TileCorners.Item(altPolKey)

                                                    End If
                                                Case 2
                                                    If MapGlNoCollection.ContainsKey(altTexKey4) Then

                                                        mgInt = MapGlNoCollection.Item(altTexKey4)


                                                    End If
                                                    If TileCorners.ContainsKey(altPolKey1) Then
                                                        firstTile = TileCorners.Item(altPolKey1)

                                                    End If
                                                Case 3
                                                    If MapGlNoCollection.ContainsKey(altTexKey6) Then

                                                        mgInt = MapGlNoCollection.Item(altTexKey6)


                                                    End If
                                                    If TileCorners.ContainsKey(altPolKey2) Then
                                                        firstTile = TileCorners.Item(altPolKey2)

                                                    End If
                                            End Select
                                            ' A child with no cached corners is skipped. A child
                                            ' with corners but no texture is drawn with texture
                                            ' name 0.
                                            If firstTile IsNot Nothing Then
                                                gl.glEnable(gl.GL_TEXTURE_2D)
                                                gl.glBindTexture(gl.GL_TEXTURE_2D, mgInt)

                                                gl.glBegin(gl.GL_POLYGON)
                                                gl.glTexCoord2f(0.0F, 1.0F)
                                                gl.glVertex3f(firstTile(0).X, firstTile(0).Y, altitude)
                                                gl.glTexCoord2f(1.0F, 1.0F)
                                                gl.glVertex3f(firstTile(1).X, firstTile(1).Y, altitude)
                                                gl.glTexCoord2f(1.0F, 0.0F)
                                                gl.glVertex3f(firstTile(2).X, firstTile(2).Y, altitude)
                                                gl.glTexCoord2f(0.0F, 0.0F)
                                                gl.glVertex3f(firstTile(3).X, firstTile(3).Y, altitude)
                                                gl.glEnd()
                                                gl.glDisable(gl.GL_TEXTURE_2D)
                                            End If
                                            ' Reset after every pass. Otherwise a child with no
                                            ' corners would redraw the previous child's quad with
                                            ' stale values.
                                            firstTile = Nothing
                                            mgInt = 0

                                        Next

                                    End If
                                End If
                            End If

                        End If
                    End If
                Next
            Next
            gl.glDisable(gl.GL_TEXTURE_2D)
            ' With no provider set, MapTypeChange is asked for "Google Satellite". The credits
            ' below are drawn only if that call leaves ActiveMapProvider set.
            If ActiveMapProvider Is Nothing Then
                MapTypeChange("Google Satellite", False)
            End If
            If ActiveMapProvider IsNot Nothing Then
                Dim motherx As Double = scaleFactor
                Dim gfg = ActiveDoc1.pan_x.View.Extents


                With DrawingSession.TextObj
                    .textStr = ActiveMapProvider.Credits
                    ' Dividing by scaleFactor keeps the credit text the same size on screen. At
                    ' scaleFactor 3, a size of 15 becomes 5 drawing units.
                    .FontSize = 15 / motherx
                    .BBoxupdate()

                End With
                ' Places the credits 5 screen units right of and 10 up from the view's minimum
                ' corner, converted to drawing units the same way as the font size.
                Dim cog = gfg.minpoint_x + 5 / motherx
                Dim tox = gfg.minpoint_y + 10 / motherx
                Dim Credits_vector As New Vector(cog, tox, 0)

                ' The push and pop around DrawText keep any transform it applies from leaking into
                ' later drawing.
                gl.glPushMatrix()
                DrawText(ActiveMapProvider.Credits, Credits_vector, 0)
                gl.glPopMatrix()
            End If
        End If
    End Sub

    Public Shared Sub Map_paint_overlays_KameraAyari()
        ' Held as Object, so AlnorenMap_sx and Vb are resolved late-bound at run time from
        ' whatever CenterMap_For_Overlay returns.
        Dim GL_MatrixAyar As Object = ActiveDoc1.setcadmapclass.CenterMap_For_Overlay()
        ' Stores the map-center pixel at the current zoom in map_pixel_refx/refy.
        ' map_GetRealPixelCoordFromWGS84 subtracts this pixel, so it must be refreshed after a
        ' zoom or center change.
        LatLongToPixelXY(centerLatLng.X, centerLatLng.Y, zoom, map_pixel_refx, map_pixel_refy)
        ' Resets whichever matrix is current, so the scale and translate below replace the
        ' previous transform rather than adding to it.
        gl.glLoadIdentity()
        ' Scale is issued before translate, so vertices are first shifted by the reference pixel
        ' minus the pan, then scaled so the view width spans 2 units. With AlnorenMap_sx 1000,
        ' one pixel becomes 0.002 units.
        gl.glScalef(2 / GL_MatrixAyar.AlnorenMap_sx, 2 / GL_MatrixAyar.Vb, 1)
        gl.glTranslated(map_pixel_refx - panx, -map_pixel_refy + pany, 0)

    End Sub
    ''' <summary>
    ''' Returns a point in the pixel frame that is relative to map_pixel_refx/refy at the current
    ''' zoom. Note that lat is passed before lng to LatLongToPixelXY.
    ''' </summary>
    Public Shared Function map_GetRealPixelCoordFromWGS84(ByVal lng As Double, ByVal lat As Double) As Vector
        Dim pixelX, pixelY As Long
        LatLongToPixelXY(lat, lng, zoom, pixelX, pixelY)
        ' Y is flipped and shifted by 256. With pixel (1000, 500) and reference (900, 600), the
        ' result is (100, -500 + 600 + 256) = (100, 356).
        Return New Vector(pixelX - map_pixel_refx, -pixelY + map_pixel_refy + 256, 0)
    End Function
    Public Function map_zoom(ByVal x As Integer, ByVal y As Integer, ByVal i As Double, ByVal dx1 As Double, ByVal dy1 As Double) As Boolean
        Dim suppresseventback As Boolean = False

        Return suppresseventback
    End Function
    ''' <summary>
    ''' Divides MapOptions.r01 by the full map width in pixels (256 × 2^zoom1), then applies a fixed
    ''' scale and offset. With r01 256 at zoom 0: 1 × 60 × 500000 − 17000000 − 250000 − 1773.2 =
    ''' 12748226.8.
    ''' </summary>
    Public Shared Function GetUtmX(ByVal zoom1 As Integer) As Double
        Dim mapsize As Double = 2 ^ zoom1
        Return CDbl(ActiveMainform1.MapOptions.r01 / ((mapsize) * 256)) * 60 * 500000 - 17000000 - 250000 - 1773.2
    End Function
    ''' <summary>
    ''' Limits value to the range minValue..maxValue. If minValue is larger than maxValue, the
    ''' result is maxValue.
    ''' </summary>
    Private Shared Function Clamp(ByVal value As Double, ByVal minValue As Double, ByVal maxValue As Double) As Double
        Return Min(Max(value, minValue), maxValue)
    End Function
    ''' <summary>
    ''' Map width in pixels: TileSize doubled once per level. With TileSize 256, level 3 gives 2048.
    ''' Once the shifted value exceeds Integer.MaxValue, the conversion on return throws
    ''' OverflowException unless overflow checks are off.
    ''' </summary>
    Public Shared Function MapSizeCalc(ByVal levelOfDetail As Integer) As Integer
        Return CUInt(TileSize) << levelOfDetail
    End Function
    ''' <summary>
    ''' Ground distance covered by one map pixel at the given latitude and level: the equator length
    ''' times cos(latitude), divided by the map's pixel width.
    ''' </summary>
    Public Function GroundResolution(ByVal latitude As Double, ByVal levelOfDetail As Integer) As Double
        ' Clamped to the Web Mercator latitude limit, so inputs at or beyond the poles give the
        ' value for ±85.05112878 degrees.
        latitude = Clamp(latitude, -85.05112878, 85.05112878)
        ' 6378137 is the WGS84 equatorial radius in metres. At latitude 0 and level 1 with
        ' TileSize 256: 2π × 6378137 / 512 ≈ 78271.5 metres per pixel.
        Return Cos(latitude * PI / HalfTurnDegrees) * 2 * PI * 6378137 / MapSizeCalc(levelOfDetail)
    End Function

End Class
