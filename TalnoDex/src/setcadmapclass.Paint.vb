' Draws map tiles with OpenGL behind the drawing, converts between WGS-84 degrees and Web Mercator
' pixel coordinates, steps the zoom while keeping the cursor point fixed, and imports line and
' polyline records from a text file into a layer. The members share state: zoom, Zoom_prev, panx,
' pany, map_pixel_refx/refy and the TileTextureIds cache. map_zoom updates zoom, Zoom_prev and the
' pan. Map_paint_overlays_KameraAyari sets the view transform and fills map_pixel_refx/refy, which
' map_GetRealPixelCoordFromWGS84 reads, so it must run first. map_paint draws cached tiles for the
' current zoom and falls back to Zoom_prev tiles while new ones are missing.
Imports ObjLib
Imports System.Math
Imports System.Text
Imports Tao.OpenGl
Imports Resources
Partial Public Class setcadmapclass
    ''' <summary>
    ''' Walks a grid of tile indices around GridOriginX/GridOriginY and draws each tile as two
    ''' textured triangles. The texture is looked up in TileTextureIds by a key built from
    ''' MapProvider, x, y and zoom joined by a separator string.
    ''' </summary>
    Public Shared Sub map_paint()
        ' Tile count per axis at this zoom, e.g. zoom 3 gives 8 tiles with valid indices 0..7.
        Dim maksparca# = Pow(2, zoom)
        ' A late-bound property of the active document, divided by TileSize, gives the half-range
        ' of columns to visit. For example, 1024 / 256 = 4 visits 9 columns, and the Integer
        ' target rounds the quotient.
        Dim yarimekranparca% = CallByName(CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText73(), CallType.Get),
                                                     StringTable.CachedText74(), CallType.Get),
                                          StringTable.CachedText75(), CallType.Get) / TileSize + 0
        ' Adding 256 before dividing widens the row half-range by one tile at a TileSize of 256,
        ' e.g. (768 + 256) / 256 = 4.
        Dim yarimekranparca2% = (CallByName(CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText73(), CallType.Get),
                                                       StringTable.CachedText74(), CallType.Get),
                                            StringTable.CachedText77(), CallType.Get) + 256) / TileSize + 0
        Dim kamera_max_uzaklik_icinde As Boolean = True
        Dim olcu# = TileSize
        Dim ofsetx# = panx
        Dim ofsety# = pany
        Gl.glEnable(Gl.GL_BLEND)

        ' A late-bound main-form value scales red, green and blue equally to dim or brighten the
        ' tiles; alpha stays 1.
        Dim actmen_map_int# = CallByName(CallByName(DrawingSession.ActiveMainform1, StringTable.CachedText87(), CallType.Get),
                                         StringTable.CachedText100(), CallType.Get)
        Gl.glColor4f(1 * actmen_map_int, 1 * actmen_map_int, 1 * actmen_map_int, 1.0F)
        ' sart is the z used for most tile vertices. It is -0.1 by default and 0.1 when the stored
        ' setting (GetSetting returns its default if unset) contains a given text.
        Dim sart! = -0.1
        If GetSetting(StringTable.CachedText101(), StringTable.CachedText102(), StringTable.CachedText103(), StringTable.CachedText104()) _
            .Contains(StringTable.CachedText105()) Then sart = 0.1
        Gl.glDisable(Gl.GL_TEXTURE_2D)
        Gl.glLineWidth(1.0F)
        Gl.glPolygonMode(Gl.GL_FRONT, Gl.GL_FILL)
        Gl.glEnable(Gl.GL_TEXTURE_2D)
        Dim tileX, tileY As Integer
        Dim cterx, cterY, lxzoom As Integer
        For x = GridOriginX - yarimekranparca To GridOriginX + yarimekranparca
            For y = GridOriginY - yarimekranparca2 To GridOriginY + yarimekranparca2
                ' Indices outside 0..2^zoom-1 are skipped, so the grid never wraps or draws
                ' negative tiles.
                If x > -1 And x < maksparca And y > -1 And y < maksparca Then
                    ' World position of the tile: columns grow right and rows grow downward
                    ' because y is negated. Pan is subtracted, e.g. x = 5, TileSize 256, panx =
                    ' 1000 gives 280.
                    Dim posx = x * olcu - ofsetx
                    Dim posy = -y * olcu + ofsety
                    Dim str As String = MapProvider & StringTable.CachedText89() & x & StringTable.CachedText89() & y & StringTable.CachedText89() & zoom
                    If TileTextureIds.ContainsKey(str) Then
                        Dim texid = TileTextureIds(str)
                        Gl.glEnable(Gl.GL_TEXTURE_2D)
                        Gl.glBindTexture(Gl.GL_TEXTURE_2D, texid)
                        ' Two triangles make the quad. The first and last vertex sit at z 0 and
                        ' the rest at sart.
                        Gl.glBegin(Gl.GL_TRIANGLES)
                        Gl.glTexCoord2f(0, 0)
                        Gl.glVertex3f(posx, posy, 0)
                        Gl.glTexCoord2f(1, 0)
                        Gl.glVertex3f(posx + olcu, posy, sart)
                        Gl.glTexCoord2f(1, 1)
                        Gl.glVertex3f(posx + olcu, posy + olcu, sart)
                        Gl.glTexCoord2f(1, 1)
                        Gl.glVertex3f(posx + olcu, posy + olcu, sart)
                        Gl.glTexCoord2f(0, 1)
                        Gl.glVertex3f(posx, posy + olcu, sart)
                        Gl.glTexCoord2f(0, 0)
                        Gl.glVertex3f(posx, posy, 0)
                        Gl.glEnd()
                        Gl.glDisable(Gl.GL_TEXTURE_2D)
                    Else
                        If kamera_max_uzaklik_icinde Then
                            ' Missing tiles get a placeholder only above zoom 1 and only right
                            ' after a zoom change, built from textures cached at Zoom_prev.
                            If zoom > 1 And Not zoom = Zoom_prev Then
                                Dim u As String
                                ' Zoom-in case, treating Zoom_prev as one level coarser. The
                                ' parent is (floor(x/2), floor(y/2)) and tileX/tileY (0 or 1) pick
                                ' the quadrant. For example, x = 13, y = 6 gives parent (6, 3) and
                                ' quadrant (1, 0).
                                If zoom > Zoom_prev Then
                                    cterx = Math.Floor(x / 2)
                                    cterY = Math.Floor(y / 2)
                                    tileX = x - (cterx * 2)
                                    tileY = y - (cterY * 2)
                                    u = MapProvider & StringTable.CachedText89() & cterx & StringTable.CachedText89() & cterY & StringTable.CachedText89() & Zoom_prev
                                    If TileTextureIds.ContainsKey(u) Then
                                        lxzoom = TileTextureIds(u)

                                        Gl.glEnable(Gl.GL_TEXTURE_2D)
                                        Gl.glBindTexture(Gl.GL_TEXTURE_2D, lxzoom)
                                        ' Selects the quadrant's half of the parent texture. u
                                        ' runs tileX*0.5 to +0.5, and v is flipped so tileY = 0
                                        ' takes v 0.5..1 and tileY = 1 takes v 0..0.5.
                                        Dim texstartx = tileX * 0.5
                                        Dim texendx = tileX * 0.5 + 0.5
                                        Dim texendx2 = tileX * 0.5 + 0.5
                                        Dim texstartx2 = tileX * 0.5
                                        Dim texstarty = 1 - (tileY * 0.5 + 0.5)
                                        Dim texstarty2 = 1 - (tileY * 0.5 + 0.5)
                                        Dim texendy = texstarty + 0.5
                                        Dim texendy2 = texstarty + 0.5
                                        Gl.glBegin(Gl.GL_TRIANGLES)
                                        Gl.glTexCoord2f(texstartx, texstarty)
                                        Gl.glVertex3f(posx, posy, sart)
                                        Gl.glTexCoord2f(texendx, texstarty2)
                                        Gl.glVertex3f(posx + olcu, posy, sart)
                                        Gl.glTexCoord2f(texendx2, texendy)
                                        Gl.glVertex3f(posx + olcu, posy + olcu, sart)
                                        Gl.glTexCoord2f(texendx2, texendy)
                                        Gl.glVertex3f(posx + olcu, posy + olcu, sart)
                                        Gl.glTexCoord2f(texstartx2, texendy2)
                                        Gl.glVertex3f(posx, posy + olcu, 0)
                                        Gl.glTexCoord2f(texstartx, texstarty)
                                        Gl.glVertex3f(posx, posy, 0)
                                        Gl.glEnd()
                                        Gl.glDisable(Gl.GL_TEXTURE_2D)
                                    End If
                                Else
                                    ' Zoom-out case. The four finer tiles at Zoom_prev are
                                    ' (2x,2y), (2x+1,2y), (2x,2y+1) and (2x+1,2y+1), e.g. x = 3, y
                                    ' = 2 gives columns 6..7 and rows 4..5.
                                    cterx = x * 2
                                    cterY = y * 2
                                    Dim s1 As String = MapProvider & StringTable.CachedText89() & cterx & StringTable.CachedText89() & cterY & StringTable.CachedText89() & Zoom_prev
                                    Dim s2 As String = MapProvider & StringTable.CachedText89() & (cterx + 1) & StringTable.CachedText89() & cterY & StringTable.CachedText89() & Zoom_prev
                                    Dim s3 As String = MapProvider & StringTable.CachedText89() & cterx & StringTable.CachedText89() & (cterY + 1) & StringTable.CachedText89() & Zoom_prev
                                    Dim s4 As String = MapProvider & StringTable.CachedText89() & (cterx + 1) & StringTable.CachedText89() & (cterY + 1) & StringTable.CachedText89() & Zoom_prev
                                    ' texid is set once outside the loop. A child missing from the
                                    ' cache therefore reuses the last texture found in an earlier
                                    ' pass, or texture 0 if none was found.
                                    Dim texid As Integer = 0
                                    For k = 0 To 3
                                        Dim ofsetxy As Double
                                        Dim ofsetxy2 As Double
                                        ' Each case places one child in a quarter of the tile. Row
                                        ' 2y goes in the upper half (ofsetxy2 = olcu/2) because
                                        ' rows grow downward, and the odd column goes in the right
                                        ' half.
                                        Select Case k
                                            Case 0
                                                If TileTextureIds.ContainsKey(s1) Then texid = TileTextureIds(s1)
                                                ofsetxy = 0
                                                ofsetxy2 = olcu / 2
                                            Case 1
                                                If TileTextureIds.ContainsKey(s2) Then texid = TileTextureIds(s2)
                                                ofsetxy = olcu / 2
                                                ofsetxy2 = olcu / 2
                                            Case 2
                                                If TileTextureIds.ContainsKey(s3) Then texid = TileTextureIds(s3)
                                                ofsetxy = 0
                                                ofsetxy2 = 0
                                            Case 3
                                                If TileTextureIds.ContainsKey(s4) Then texid = TileTextureIds(s4)
                                                ofsetxy = olcu / 2
                                                ofsetxy2 = 0
                                        End Select
                                        Gl.glEnable(Gl.GL_TEXTURE_2D)
                                        Gl.glBindTexture(Gl.GL_TEXTURE_2D, texid)
                                        Gl.glBegin(Gl.GL_TRIANGLES)
                                        Gl.glTexCoord2f(0, 0)
                                        Gl.glVertex3f(posx + ofsetxy, posy + ofsetxy2, sart)
                                        Gl.glTexCoord2f(1, 0)
                                        Gl.glVertex3f(posx + ofsetxy + (olcu / 2), posy + ofsetxy2, sart)
                                        Gl.glTexCoord2f(1, 1)
                                        Gl.glVertex3f(posx + ofsetxy + (olcu / 2), posy + ofsetxy2 + (olcu / 2), sart)
                                        Gl.glTexCoord2f(1, 1)
                                        Gl.glVertex3f(posx + ofsetxy + (olcu / 2), posy + ofsetxy2 + (olcu / 2), sart)
                                        Gl.glTexCoord2f(0, 1)
                                        Gl.glVertex3f(posx + ofsetxy, posy + ofsetxy2 + (olcu / 2), sart)
                                        Gl.glTexCoord2f(0, 0)
                                        Gl.glVertex3f(posx + ofsetxy, posy + ofsetxy2, 0)
                                        Gl.glEnd()
                                        Gl.glDisable(Gl.GL_TEXTURE_2D)
                                    Next
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Next
        Gl.glEnd()
        Gl.glDisable(Gl.GL_TEXTURE_2D)
    End Sub
    ''' <summary>
    ''' Computes the pixel of centerLatLng at the current zoom into map_pixel_refx/refy. It then
    ''' resets the modelview, scales by 2 over two late-bound screen sizes so pixels map to
    ''' normalized device units, and translates by the reference minus the pan.
    ''' </summary>
    Public Shared Sub Map_paint_overlays_KameraAyari()
        Dim ekran As Object = CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText29(), CallType.Get),
                                         StringTable.CachedText30(), CallType.Get)
        ' centerLatLng.X is passed as latitude and .Y as longitude, and zoom is rounded by CInt.
        LatLongToPixelXY(centerLatLng.X, centerLatLng.Y, CInt(zoom), map_pixel_refx, map_pixel_refy)
        Gl.glLoadIdentity()
        Gl.glScalef(2 / CallByName(ekran, StringTable.CachedText75(), CallType.Get),
                    2 / CallByName(ekran, StringTable.CachedText107(), CallType.Get), 1)
        Gl.glTranslated(map_pixel_refx - panx, -map_pixel_refy + pany, 0)
    End Sub
    ''' <summary>
    ''' Returns a point in the view's pixel frame relative to map_pixel_refx/refy, so
    ''' Map_paint_overlays_KameraAyari must have run at the same zoom. Note the call takes lat
    ''' before lng. Y is negated because Mercator pixel rows grow downward, and +256 matches the 256
    ''' offset used with pany.
    ''' </summary>
    Public Shared Function map_GetRealPixelCoordFromWGS84(lng As Double, lat As Double) As Vector
        Dim pikselx, piksely As Long
        LatLongToPixelXY(lat, lng, CInt(zoom), pikselx, piksely)
        Return New Vector(pikselx - map_pixel_refx, -piksely + map_pixel_refy + 256, 0)
    End Function
    ''' <summary>
    ''' Steps the zoom by i around screen point (x, y) when dx1 is the sentinel -10000000; any other
    ''' dx1 only runs the pan handler and refreshmap. It returns False when the step would cross
    ''' MapZoomMin or MapZoomMax, and True otherwise.
    ''' </summary>
    Public Function map_zoom(x As Integer, y As Integer, ByVal i As Double,
                 ByVal dx1 As Double, ByVal dy1 As Double) As Boolean
        ' Comparing a number with Nothing tests for 0, so an unset maximum becomes 19; values
        ' above 21 are capped.
        If MapZoomMax = Nothing Then MapZoomMax = 19
        If MapZoomMax > 21 Then MapZoomMax = 21

        If dx1 = -10000000 Then
            If i > 0 Then
                ' The empty Then branch lets the step proceed when zoom + 1 stays within the
                ' maximum.
                If zoom + 1 <= MapZoomMax Then
                Else
                    map_zoom = False
                    Exit Function
                End If
            Else
                If zoom - 1 < MapZoomMin Then
                    map_zoom = False
                    Exit Function
                End If
            End If
            ' Zoom_prev is kept for map_paint's placeholder tiles.
            Zoom_prev = zoom
            zoom += i
            Dim cl1 As Vector
            Dim cl2 As Vector
            ' cl1 is the geographic point at the pan reference pixel (panx, pany + 256) at the old
            ' zoom, with latitude stored in X and longitude in Y.
            PixelXYToLatLong(panx, pany + 256, Zoom_prev, cl1.X, cl1.Y)
            ' cl2 is the point under the cursor, offset from the screen centre by half of two
            ' late-bound document sizes.
            PixelXYToLatLong(panx + x - (CallByName(CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText73(), CallType.Get),
                                                                StringTable.CachedText74(), CallType.Get),
                                                     StringTable.CachedText75(), CallType.Get) / 2),
                             pany + y + 256 - (CallByName(CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText73(), CallType.Get),
                                                                     StringTable.CachedText74(), CallType.Get),
                                                          StringTable.CachedText77(), CallType.Get) / 2),
                             Zoom_prev, cl2.X, cl2.Y)
            Dim merkezref1x, merkezref1y As Long
            LatLongToPixelXY(cl1.X, cl1.Y, Zoom_prev, merkezref1x, merkezref1y)
            Dim merkezref2x, merkezref2y As Long
            LatLongToPixelXY(cl2.X, cl2.Y, Zoom_prev, merkezref2x, merkezref2y)
            ' Pixel offset d between the cursor point and the pan reference at the old zoom.
            Dim merkezref As Vector = New Vector(merkezref2x - merkezref1x, merkezref2y - merkezref1y)
            LatLongToPixelXY(cl1.X, cl1.Y, zoom, merkezref1x, merkezref1y)
            If Zoom_prev < zoom Then
                panx = merkezref1x + merkezref.X
                pany = merkezref1y - 256 + merkezref.Y
            Else
                panx = merkezref1x - merkezref.X / 2
                pany = merkezref1y - 256 - merkezref.Y / 2
            End If
            map_mouse_pan()
            refreshmap()
        Else
            map_mouse_pan()
            refreshmap()
        End If
        Return True
    End Function
    ''' <summary>
    ''' Divides a late-bound main-form value by the map width in pixels at zoom1 (2^zoom1 * 256),
    ''' then applies a fixed linear scale and offset. For example, zoom1 = 0 and a value of 128 give
    ''' 0.5 * 30,000,000 - 17,251,773.2 = -2,251,773.2.
    ''' </summary>
    Public Shared Function GetUtmX(ByVal zoom1 As Integer) As Double
        Dim s = Pow(2, zoom1)
        Return CDbl(CallByName(CallByName(DrawingSession.ActiveMainform1, StringTable.CachedText87(), CallType.Get),
                               StringTable.CachedText97(), CallType.Get) / (s * 256)) * 60 * 500000 - 17000000 - 250000 - 1773.2
    End Function
#Region "google"
    ''' <summary>
    ''' Limits d to [e, f]; if e &gt; f the result is f.
    ''' </summary>
    Private Shared Function Clamp(ByVal d As Double, ByVal e As Double, ByVal f As Double) As Double
        Return Math.Min(Math.Max(d, e), f)
    End Function
    ''' <summary>
    ''' Map width in pixels as TileSize shifted left by the level, e.g. 256 &lt;&lt; 3 = 2048. With
    ''' a TileSize of 256, levels up to 22 fit the Integer result.
    ''' </summary>
    Public Shared Function MapSizeCalc(levelOfDetail As Integer) As Integer
        Return CUInt(TileSize) << levelOfDetail
    End Function
    ''' <summary>
    ''' Determines the ground resolution (in meters per pixel) at a specified
    ''' latitude and level of detail.
    ''' </summary>
    ''' <param name="latitude">Latitude (in degrees) at which to measure the
    ''' ground resolution.</param>
    ''' <param name="levelOfDetail">Level of detail, from 1 (lowest detail)
    ''' to 23 (highest detail).</param>
    ''' <returns>The ground resolution, in meters per pixel.</returns>
    Public Function GroundResolution(ByVal latitude As Double, ByVal levelOfDetail As Integer) As Double
        ' Clamping to the Mercator latitude limit keeps the cosine positive. At the equator and
        ' level 0 with 256-pixel tiles, this gives 2π·6378137 / 256 ≈ 156543 m per pixel.
        latitude = Clamp(latitude, -85.05112878, 85.05112878)
        Return Math.Cos(latitude * Math.PI / 180) * 2 * Math.PI * 6378137 / MapSizeCalc(levelOfDetail)
    End Function
    ''' <summary>
    ''' Determines the map scale at a specified latitude, level of detail,
    ''' and screen resolution.
    ''' </summary>
    ''' <param name="latitude">Latitude (in degrees) at which to measure the
    ''' map scale.</param>
    ''' <param name="levelOfDetail">Level of detail, from 1 (lowest detail)
    ''' to 23 (highest detail).</param>
    ''' <param name="screenDpi">Resolution of the screen, in dots per inch.</param>
    ''' <returns>The map scale, expressed as the denominator N of the ratio 1 : N.</returns>
    Public Function MapScale(ByVal latitude As Double, ByVal levelOfDetail As Integer, ByVal screenDpi As Integer) As Double
        ' 0.0254 converts inches to meters. For example, 1 m per pixel at 96 dpi gives a scale of
        ' about 1 : 3780.
        Return GroundResolution(latitude, levelOfDetail) * screenDpi / 0.0254
    End Function
    ''' <summary>
    ''' Converts a point from latitude/longitude WGS-84 coordinates (in degrees)
    ''' into pixel XY coordinates at a specified level of detail.
    ''' </summary>
    ''' <param name="latitude">Latitude of the point, in degrees.</param>
    ''' <param name="longitude">Longitude of the point, in degrees.</param>
    ''' <param name="levelOfDetail">Level of detail, from 1 (lowest detail)
    ''' to 23 (highest detail).</param>
    ''' <param name="pixelX">Output parameter receiving the X coordinate in pixels.</param>
    ''' <param name="pixelY">Output parameter receiving the Y coordinate in pixels.</param>
    Public Shared Sub LatLongToPixelXY(ByVal latitude As Double, ByVal longitude As Double, ByVal levelOfDetail As Integer, ByRef pixelX As Long, ByRef pixelY As Long)
        ' Inputs are clamped first, so out-of-range coordinates map to the nearest edge pixel
        ' instead of failing.
        latitude = Clamp(latitude, -85.05112878, 85.05112878)
        longitude = Clamp(longitude, -180, 180)
        Dim x = (longitude + 180) / 360
        Dim sinLatitude = Math.Sin(latitude * Math.PI / 180)
        ' The Mercator y fraction is 0.5 at the equator and falls toward 0 going north.
        Dim y = 0.5 - Math.Log((1 + sinLatitude) / (1 - sinLatitude)) / (4 * Math.PI)
        Dim mapSize As UInteger = MapSizeCalc(levelOfDetail)
        ' Clamping to mapSize - 1 keeps longitude 180 inside the last pixel. For example, lat 0,
        ' lon 0 at level 1 (mapSize 512) gives pixel (256, 256).
        pixelX = CLng(Clamp(x * mapSize, 0, mapSize - 1))
        pixelY = CLng(Clamp(y * mapSize, 0, mapSize - 1))
    End Sub
    ''' <summary>
    ''' Converts a pixel from pixel XY coordinates at a specified level of detail
    ''' into latitude/longitude WGS-84 coordinates (in degrees).
    ''' </summary>
    ''' <param name="pixelX">X coordinate of the point, in pixels.</param>
    ''' <param name="pixelY">Y coordinates of the point, in pixels.</param>
    ''' <param name="levelOfDetail">Level of detail, from 1 (lowest detail)
    ''' to 23 (highest detail).</param>
    ''' <param name="latitude">Output parameter receiving the latitude in degrees.</param>
    ''' <param name="longitude">Output parameter receiving the longitude in degrees.</param>
    Public Shared Sub PixelXYToLatLong(pixelX As Integer, pixelY As Integer, levelOfDetail As Integer,
                                       ByRef latitude As Double, ByRef longitude As Double)
        ' Inverse of LatLongToPixelXY, centred so x and y run from -0.5 to 0.5. For example, pixel
        ' (256, 256) at level 1 gives x = y = 0, so latitude 90 - 360·atan(1)/π = 0 and longitude
        ' 0.
        Dim mapSize As Double = MapSizeCalc(levelOfDetail)
        Dim x = (Clamp(pixelX, 0, mapSize - 1) / mapSize) - 0.5
        Dim y = 0.5 - (Clamp(pixelY, 0, mapSize - 1) / mapSize)
        latitude = 90 - 360 * Math.Atan(Math.Exp(-y * 2 * Math.PI)) / Math.PI
        longitude = 360 * x
    End Sub
    ''' <summary>
    ''' Converts pixel XY coordinates into tile XY coordinates of the tile containing
    ''' the specified pixel.
    ''' </summary>
    ''' <param name="pixelX">Pixel X coordinate.</param>
    ''' <param name="pixelY">Pixel Y coordinate.</param>
    ''' <param name="tileX">Output parameter receiving the tile X coordinate.</param>
    ''' <param name="tileY">Output parameter receiving the tile Y coordinate.</param>
    Public Sub PixelXYToTileXY(pixelX As Integer, pixelY As Integer, ByRef tileX As Integer, ByRef tileY As Integer)
        ' Floor division, so pixel -1 falls in tile -1 and pixel 255 in tile 0 with 256-pixel
        ' tiles.
        tileX = CInt(Math.Floor(pixelX / TileSize))
        tileY = CInt(Math.Floor(pixelY / TileSize))
    End Sub
    ''' <summary>
    ''' Converts tile XY coordinates into pixel XY coordinates of the upper-left pixel
    ''' of the specified tile.
    ''' </summary>
    ''' <param name="tileX">Tile X coordinate.</param>
    ''' <param name="tileY">Tile Y coordinate.</param>
    ''' <param name="pixelX">Output parameter receiving the pixel X coordinate.</param>
    ''' <param name="pixelY">Output parameter receiving the pixel Y coordinate.</param>
    Public Shared Sub TileXYToPixelXY(tileX As Integer, tileY As Integer, ByRef pixelX As Integer, ByRef pixelY As Integer)
        ' Returns the top-left pixel of the tile, e.g. tile (2, 3) gives (512, 768) with 256-pixel
        ' tiles.
        pixelX = tileX * TileSize
        pixelY = tileY * TileSize
    End Sub


#End Region
    ''' <summary>
    ''' Reads a Windows-1254 text file line by line, splits each line by a separator and switches on
    ''' the first field. "%%C" records become Line entities, "VERPOLY" records become open
    ''' polylines, and all others are skipped. Every entity goes on a layer named after the file,
    ''' which is created when absent or otherwise taken from the document.
    ''' </summary>
    Public Sub OpenOGHAT(PATH1 As String)
        Dim aralikoku% = 0
        Dim topsay As Long = 0
        ' NO1Sayisi is 1 here, so the multiplications below leave coordinates unchanged.
        Dim NO1Sayisi As Double = aralikoku + 1
        Dim kl1 = CType(DrawingSession.ActiveDoc1.CizgiTipiF, CizgiTipi)
        Dim lay As Layers = Nothing
        Dim laystring As String = IO.Path.GetFileNameWithoutExtension(PATH1)
        If LayerExists(DrawingSession.ActiveDoc1, laystring) = False Then
            ' A new layer takes the incremented LayerCount as its GlID, so the count must be
            ' raised before it is assigned.
            lay = New Layers(laystring, New AciColor(5), False, False, True, kl1, -2, True)
            DrawingSession.ActiveDoc1.LayerCount += 1
            lay.GlID = DrawingSession.ActiveDoc1.LayerCount
            DrawingSession.ActiveDoc1.AddLayer(lay)
        Else
            lay = DrawingSession.ActiveDoc1.layers.PickMapStringProvider(laystring)
        End If
        Dim istr As New List(Of String)
        Dim readdata As String()
        Dim fs As New IO.FileStream(PATH1, IO.FileMode.Open)
        Dim rd As New IO.StreamReader(fs, Encoding.GetEncoding(1254))
        Try
        ' Peek returns -1 at end of stream, which ends the loop.
        While rd.Peek >= 0
            readdata = Split(rd.ReadLine, StringTable.CachedText111())
            topsay += 1
            Select Case readdata(0)
                ' Fields 1-4 are x1, y1, x2, y2. Their separator is replaced and they are read
                ' with the current culture's decimal sign.
                Case "%%C"
                    DrawingSession.ActiveDoc1.aciF = 1
                    readdata(1) = readdata(1).Replace(StringTable.CachedText19(), StringTable.CachedText18())
                    readdata(2) = readdata(2).Replace(StringTable.CachedText19(), StringTable.CachedText18())
                    readdata(3) = readdata(3).Replace(StringTable.CachedText19(), StringTable.CachedText18())
                    readdata(4) = readdata(4).Replace(StringTable.CachedText19(), StringTable.CachedText18())
                    ' A record with fewer than five fields, or a number the current culture cannot
                    ' parse, raises an exception out of the loop; Finally still closes the file.
                    Dim ax As Double = CDbl(readdata(1))
                    Dim ay As Double = CDbl(readdata(2))
                    Dim x1 As New Vector(ax, ay)
                    ' Each point is shifted by kaydirvec, then scaled per axis. For example, (105,
                    ' 210) with kaydirvec (100, 200) and scales 2 and 3 gives (10, 30).
                    x1 -= kaydirvec
                    x1.X *= yatayscale
                    x1.Y *= dikeyscale
                    Dim bx As Double = CDbl(readdata(3)) * NO1Sayisi
                    ay = CDbl(readdata(4)) * NO1Sayisi
                    Dim x2 As New Vector(bx, ay)
                    x2 -= kaydirvec
                    x2.X *= yatayscale
                    x2.Y *= dikeyscale
                    Dim id As Integer = DrawingSession.GetGlID()
                    ' AciColor(256) is the AutoCAD Color Index value for ByLayer, so the entity
                    ' takes its colour from lay.
                    Dim ln As New Line(x1, x2, 1, id, lay, New AciColor(256), kl1)
                    ln.regen()
                Case "VERPOLY"
                    Dim kapalimi As Boolean = False
                    Dim izgaracizgisi As Boolean = False
                    Dim sayi As Integer = 0
                    ' Field 1 holds the vertex count and the coordinate pairs start at field 41.
                    If readdata.Length < 2 Then Exit Select
                    Dim vertex_sayi As Integer = CInt(readdata(1))
                    If vertex_sayi < 0 OrElse vertex_sayi > (readdata.Length - 41) \ 2 Then Exit Select
                    ' A count of 0 makes an empty array and the loop below does not run.
                    Dim pt(vertex_sayi - 1) As PolylineVertex
                    For i = 41 To 41 + vertex_sayi * 2 - 1 Step 2
                        readdata(i) = readdata(i).Replace(StringTable.CachedText19(), StringTable.CachedText18())
                        readdata(i + 1) = readdata(i + 1).Replace(StringTable.CachedText19(), StringTable.CachedText18())
                        Dim ax As Double = CDbl(readdata(i)) * NO1Sayisi
                        Dim ay As Double = CDbl(readdata(i + 1)) * NO1Sayisi
                        Dim x1 As New Vector(ax, ay)
                        x1 -= kaydirvec
                        x1.X *= yatayscale
                        x1.Y *= dikeyscale
                        pt(sayi).Location = x1
                        sayi += 1
                    Next
                    Dim id As Integer = DrawingSession.GetGlID()
                    Dim plin As New PolyLineObj(EntityType.PolyLine, id, pt, kapalimi, lay, New AciColor(256), izgaracizgisi, kl1)
                    ' OzelRenk is set to 1 when field 6 reads "MESH".
                    If readdata(6) = "MESH" Then plin.OzelRenk = 1
                    plin.regen()
                    plin = Nothing
                Case Else
            End Select
        End While
        Finally
            ' Runs on success or failure so the file handle is released.
            fs.Close()
            rd.Close()
        End Try
    End Sub

End Class
