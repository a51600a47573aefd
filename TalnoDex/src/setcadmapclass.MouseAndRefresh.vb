' Downloads map tiles around the current pan position, turns them into OpenGL textures for the
' active document, and keeps the camera and the pixel pan offsets (panx, pany) in step. The mouse
' and pan handlers compute the tile grid origin from panx and pany. refreshmap then walks the
' visible tile range and starts one BackgroundWorker per tile that is not yet in TileTextureIds;
' each worker fetches and flips the image over HTTP. The completed handler uploads the image
' through map_add_texture and redraws once no worker is busy. The worker lists and the texture
' dictionary are shared state, and the two clear routines trim them.
Imports System.Runtime.InteropServices
Imports Tao.OpenGl
Imports System.Net
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Threading
Imports System.IO
Imports ObjLib
Imports ObjLib.DrawingSession
Imports TalnoDex.MainForm
Imports DotNetCoords.Formats
Imports DotNetCoords


Imports System.Web.Script.Serialization
Partial Public Class setcadmapclass

    ''' <summary>
    ''' Converts the pan offsets into tile indices before requesting tiles, with Y one tile past the
    ''' floor. For example, with a TileSize of 256, panx 1000 and pany 600 give an origin of 3, 3.
    ''' </summary>
    Public Shared Sub map_mouse_up(ByVal e)
        GridOriginX = Math.Floor(panx / TileSize)
        GridOriginY = CInt(Math.Floor(pany / TileSize) + 1)
        refreshmap()
        ActiveDoc1.Redraw()
        ActiveDoc1.ZoomExtents()
    End Sub
    Public Sub map_mouse_pt_kaydet(ByVal e)
        Dim ptx, pty As Double

        ' Measures the mouse point from the view centre by taking off half the pixel width and
        ' height. It adds 256 on Y, the same offset map_mouse_pan uses before PixelXYToLatLong.
        PixelXYToLatLong(panx + e.X - (ActiveDoc1.Maps.PixelData.Width / 2), pany + e.Y - (ActiveDoc1.Maps.PixelData.Height / 2) + (256), zoom, ptx, pty)
    End Sub
    Public Shared Sub map_mouse_pan()
        If ActiveDoc1 Is Nothing Then Exit Sub

        GridOriginX = Math.Floor(panx / TileSize)
        GridOriginY = CInt(Math.Floor(pany / TileSize) + 1)


        Dim pt As Vector

        ' The value written to pt.X feeds the vertical axis below and pt.Y feeds the horizontal
        ' one.
        PixelXYToLatLong(panx, pany + (256), zoom, pt.X, pt.Y)
        Dim yatayptX As Double
        Dim dikeyptY As Double

        ' Scene coordinate = (value × 100000000 − kaydirvec) × axis scale.
        yatayptX = (pt.Y * 100000000 - kaydirvec.X) * yatayscale
        dikeyptY = (pt.X * 100000000 - kaydirvec.Y) * dikeyscale



        Dim pos = ActiveDoc1.view1.camera.eye

        ' The eye is placed at the negated scene point.
        pos.X = -yatayptX
        pos.Y = -dikeyptY
        ActiveDoc1.view1.camera.eye = pos

        Dim gozierkenx, gozierkeny, zoomscale As Double
        Dim pixelX, pixelY As Long

        If Not ActiveDoc1 Is Nothing Then
            ' Inverts the mapping above: divide by the scale, add the shift back, divide by
            ' 100000000.
            gozierkenx = (((((((-ActiveDoc1.view1.camera.eye.X) / yatayscale) + kaydirvec.x)) / 100000000)))
            gozierkeny = (((((((-ActiveDoc1.view1.camera.eye.Y) / dikeyscale) + kaydirvec.y)) / 100000000)))
            LatLongToPixelXY(gozierkeny, gozierkenx, zoom, pixelX, pixelY)
            panx = pixelX
            ' Subtracting 256 undoes the offset added before PixelXYToLatLong, so panx and pany
            ' are rebuilt from the camera just placed.
            pany = pixelY - 256


            GridOriginX = Math.Floor(panx / TileSize)
            GridOriginY = CInt(Math.Floor(pany / TileSize) + 1)


            zoomscale = gozierkeny

            ' Picks dikeyscale by band of gozierkeny; for example, 41 falls in the above-40 band.
            ' At 20 or below, the scale is left unchanged. The camera was placed before this step,
            ' so a new scale only affects the next pan.
            If zoomscale > 48 Then
                dikeyscale = 0.0013
            ElseIf zoomscale > 46 Then
                dikeyscale = 0.00125
            ElseIf zoomscale > 44 Then
                dikeyscale = 0.0012
            ElseIf zoomscale > 42 Then
                dikeyscale = 0.00111144744
            ElseIf zoomscale > 40 Then
                dikeyscale = 0.001111447408627534
            ElseIf zoomscale > 38 Then
                dikeyscale = 0.001080723704313767
            ElseIf zoomscale > 36 Then
                dikeyscale = 0.001050183850824416
            ElseIf zoomscale > 20 Then
                dikeyscale = 0.00105
            End If

        End If
    End Sub
    Public Shared Sub map_mouse_down(ByVal e)
        ' Kept for later mouse handling.
        _lastMousePoint = e.Location

    End Sub
    Public Shared Sub clear_all_process()

        ' Any exception is swallowed, so a failure part way leaves the lists and textures partly
        ' cleared.
        Try

            ' Idle workers are gathered into a separate list first, so _tileWorkers is not changed
            ' while it is being enumerated. Busy workers stay in _tileWorkers and keep running.
            _idleWorkers.Clear()

            For Each localThread As BackgroundWorker In _tileWorkers
                If Not localThread.IsBusy Then
                    _idleWorkers.Add(localThread)
                End If
            Next

            For Each localThread As BackgroundWorker In _idleWorkers
                _tileWorkers.Remove(localThread)
                RemoveHandler localThread.RunWorkerCompleted, AddressOf Backgroundwork_complated
                RemoveHandler localThread.DoWork, AddressOf Backgroundwork_dowork
                localThread.Dispose()
                localThread = Nothing

            Next

            ' Count × 0.256 × 0.256 is the texture pixel total in millions, at 256 by 256 per
            ' tile. For example, 200 tiles give 13.1, so the textures are deleted when the combo
            ' index is 13 or less and kept at 14 or more.
            If TileTextureIds.Count * 0.256 * 0.256 > ActiveMainform1.ToolStripComboBox1.SelectedIndex Then
                For Each key As String In TileTextureIds.Keys
                    Dim temp As Integer = TileTextureIds(key)
                    Gl.glDeleteTextures(1, temp)

                Next
                TileTextureIds.Clear()
            End If
        Catch ex As Exception

        End Try
    End Sub


    Public Shared Sub clear_all_process_reset()

        Try

            ' Same worker cleanup as clear_all_process, but every texture is deleted regardless of
            ' count.
            _idleWorkers.Clear()

            For Each localThread As BackgroundWorker In _tileWorkers
                If Not localThread.IsBusy Then
                    _idleWorkers.Add(localThread)
                End If
            Next

            For Each localThread As BackgroundWorker In _idleWorkers
                _tileWorkers.Remove(localThread)
                RemoveHandler localThread.RunWorkerCompleted, AddressOf Backgroundwork_complated
                RemoveHandler localThread.DoWork, AddressOf Backgroundwork_dowork
                localThread.Dispose()
                localThread = Nothing

            Next

            For Each key As String In TileTextureIds.Keys
                Dim temp As Integer = TileTextureIds(key)
                Gl.glDeleteTextures(1, temp)

            Next
            TileTextureIds.Clear()

        Catch ex As Exception

        End Try

    End Sub
    Public Shared Sub refreshmap()


        ' Comparing Width with False is true when the width is zero; nothing can be drawn, so only
        ' cleanup runs.
        If (ActiveDoc1.Maps.PixelData.Width = False) Then
            clear_all_process()
            Exit Sub
        End If

        ' In perspective mode no tiles are requested.
        If ActiveDoc1.perspective Then
        Else

            ' Zero is treated as unset and replaced by 22.
            If MapZoomMax = 0 Then
                MapZoomMax = 22
            End If
            If zoom > MapZoomMax Then
                Exit Sub
            Else

            End If

            ActiveDoc1.PixelX = panx
            ActiveDoc1.PixelY = pany
            ActiveDoc1.Zoom = zoom


            ' A zero grid origin X stops here, before any clearing or request.
            If GridOriginX = 0 Then
                Exit Sub
            Else

            End If
            clear_all_process()
            ' Tiles per axis at this zoom; for example, zoom 3 gives 8, so valid indices are 0 to
            ' 7.
            Dim vals As Double = 2 ^ zoom
            Dim url As String = ""
            Dim xmin As Integer = GridOriginX
            Dim ymin As Integer = GridOriginY
            Dim xx As Integer = GridOriginX
            Dim yy As Integer = GridOriginY
            ' Half the view in tiles on each side of the origin, rounded by the Integer
            ' conversion. Height gets the same extra 256 used for the pan offset.
            Dim xmax As Integer = ActiveDoc1.Maps.PixelData.Width / TileSize / 2 + 0
            Dim ymax As Integer = (ActiveDoc1.Maps.PixelData.Height + 256) / TileSize / 2 + 0


            If Not (ActiveMapProvider Is Nothing) Then

                MapGetUrl(ActiveMapProvider)
                Dim subdomainindex As Integer = 0
                Dim subdomaincount As Integer = ActiveMapProvider.GetSubdomains()


                For i As Integer = xmin - xmax To xmin + xmax
                    For j As Integer = ymin - ymax To ymin + ymax
                        ' Tiles outside the world grid are skipped, so near the edges fewer tiles
                        ' are requested.
                        If (i > -1 And i < vals) AndAlso (j > -1 And j < vals) Then
                            url = ActiveMapProvider.GetTileString(CStr(subdomainindex), zoom, i, j)
                            ' Cache key. For tile 5, 7 at zoom 4 it is the provider followed by
                            ' n5n7n4, the same string later stored on the bitmap Tag.
                            Dim quadStr As String = MapProvider & "n" & i & "n" & j & "n" & zoom

                            If Not TileTextureIds.ContainsKey(quadStr) Then
                                ' Element 0 is the cache key and element 1 the URL, read back in
                                ' that order by Backgroundwork_dowork.
                                Dim randomString() As String = New String(1) {}
                                randomString(0) = quadStr
                                randomString(1) = url


                                Dim localWorker As New BackgroundWorker()

                                _tileWorkers.Add(localWorker)

                                localWorker.WorkerSupportsCancellation = True


                                AddHandler localWorker.RunWorkerCompleted, AddressOf Backgroundwork_complated
                                AddHandler localWorker.DoWork, AddressOf Backgroundwork_dowork

                                localWorker.RunWorkerAsync(randomString)

                            End If

                            ' Subdomains are used in rotation and advance for every in-range tile,
                            ' cached or not.
                            subdomainindex = subdomainindex + 1

                            If subdomainindex >= subdomaincount Then
                                subdomainindex = 0
                            End If

                        End If
                    Next
                Next


            End If
        End If
    End Sub
    Public Shared Sub Backgroundwork_complated(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)


        ' Result is Nothing when the download failed or was not an image; then neither upload nor
        ' redraw happens.
        If Not e.Result Is Nothing Then

            ' The bitmap is disposed once its pixels have been copied into a texture.
            Using tileBitmap As Bitmap = DirectCast(e.Result, Bitmap)
                map_add_texture(tileBitmap)
            End Using
            Dim workcount As Integer = 0

            ' Redraw and ZoomExtents run only when no worker is busy, so one batch of tiles leads
            ' to one redraw.
            For Each localThread As BackgroundWorker In _tileWorkers
                If localThread.IsBusy Then
                    workcount += 1
                End If
            Next


            If workcount = 0 Then
                ActiveDoc1.Redraw()
                ActiveDoc1.ZoomExtents()
            End If

        End If

    End Sub
    Public Shared Sub Backgroundwork_dowork(ByVal sender As Object, ByVal e As DoWorkEventArgs)


        Dim randomString() As String = DirectCast(e.Argument, String())
        Dim resp As HttpWebResponse = Nothing
        Try

            ' Each request gives up after 10 seconds to connect or to read.
            Dim req As HttpWebRequest = DirectCast(HttpWebRequest.Create(randomString(1)), HttpWebRequest)
            req.UserAgent = "Map your own way with Alnoren 3d modelling software map plugin"
            req.Timeout = 10000
            req.ReadWriteTimeout = 10000
            'make request for tile

            resp = DirectCast(req.GetResponse(), HttpWebResponse)
            ' Besides 200, the 301 and 302 codes are accepted, as long as the body is an image.
            If resp.StatusCode = HttpStatusCode.OK OrElse resp.StatusCode = HttpStatusCode.MovedPermanently OrElse resp.StatusCode = HttpStatusCode.Found Then
                'see if its an image
                If resp.ContentType.StartsWith("image", StringComparison.OrdinalIgnoreCase) Then


                    Using tileStream As Stream = resp.GetResponseStream()

                        Dim ret As New Bitmap(tileStream)
                        ' Rotate180FlipX equals a vertical flip. It puts the tile's bottom row
                        ' first in memory, matching OpenGL's bottom-up texture rows.
                        ret.RotateFlip(RotateFlipType.Rotate180FlipX)
                        ' The Tag carries the cache key to map_add_texture.
                        ret.Tag = randomString(0)


                        ' Setting Result is the only success path; any exception leaves it
                        ' Nothing.
                        e.Result = ret
                        ret = Nothing
                    End Using

                    Return
                End If
            End If
        Catch generatedExceptionName As Exception
            'generic error ( timeout, no connection, servers down )
            'so we exit silently like whatever happened, happens all the time
        Finally
            ' The response is closed on every path, including after a failure.
            If resp IsNot Nothing Then
                resp.Close()
            End If
        End Try

    End Sub
    Public Shared Sub map_add_texture(ByVal image1 As Bitmap)
        If Not image1 Is Nothing Then
            Dim quadStr As String = CStr(image1.Tag)

            ' A key already present is skipped, so a tile fetched twice gets one texture.
            If Not TileTextureIds.ContainsKey(quadStr) Then

                ' Lock bitmap image to memory for Gl.glTexImage2d command
                Dim rect As Rectangle = New Rectangle(0, 0, 256, 256)
                ' Precondition: the tile is at least 256 by 256. Format32bppArgb is stored in
                ' memory in BGRA order, which is why GL_BGRA_EXT is passed below.
                Dim data As BitmapData = image1.LockBits(rect, ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)





                ' glGenTextures writes the new name into texid by reference.
                Dim texid As Integer = 0

                ' Generate the texid variable to point to Gl.glTexImage2d
                Gl.glGenTextures(1, texid)

                ' Enable texture capabilities, typically overrides any settings above
                Gl.glEnable(Gl.GL_TEXTURE_2D)

                ' Bind to the new texture ID
                Gl.glBindTexture(Gl.GL_TEXTURE_2D, texid)

                ' Create the bitmap image to memory   

                Gl.glTexImage2D(Gl.GL_TEXTURE_2D, 0, Gl.GL_RGBA, 256, 256, 0, Gl.GL_BGRA_EXT, Gl.GL_UNSIGNED_BYTE, data.Scan0)

                ' Color will only be replaced by texture
                Gl.glTexEnvf(Gl.GL_TEXTURE_ENV, Gl.GL_TEXTURE_ENV_MODE, Gl.GL_REPLACE)

                ' Texture will be modulated with underlying color ( GL_DECAL is same, but no alpha values )
                Gl.glTexEnvf(Gl.GL_TEXTURE_ENV, Gl.GL_TEXTURE_ENV_MODE, Gl.GL_MODULATE)

                ' When magnifying, use linear filter
                Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_MAG_FILTER, Gl.GL_LINEAR)
                ' When minifying, use linear filter
                Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_MIN_FILTER, Gl.GL_LINEAR)

                ' Texture will clamp in the S direction
                Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_WRAP_S, Gl.GL_CLAMP_TO_EDGE)
                ' Texture will clamp in the T direction
                Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_WRAP_T, Gl.GL_CLAMP_TO_EDGE)


                ' UnlockBits comes after glTexImage2D because the pixels are read from data.Scan0
                ' during that call. Of the two glTexEnvf settings above, the later one, MODULATE,
                ' is the one in effect.
                image1.UnlockBits(data)
                ' Texturing is turned off again once the upload is done; the texture stays bound.
                Gl.glDisable(Gl.GL_TEXTURE_2D)
                ' Place the texture on the dictionary
                TileTextureIds.Add(quadStr, texid)

                image1 = Nothing
                data = Nothing
                rect = Nothing
            End If
        End If
    End Sub
End Class
