' Streams web map tiles into OpenGL textures for the drawing view and keeps the texture cache
' bounded. refreshmap picks a zoom from the drawing scale, converts the view's reference point to
' latitude/longitude and finds the center tile. For each in-range tile around that center that has
' no texture yet, it stores the tile's four corners, in document coordinates, in TileCorners and
' starts a BackgroundWorker to download the tile. Backgroundwork_dowork fetches and flips the
' image and tags it with its cache key; Backgroundwork_complated uploads it through
' map_add_texture into MapGlNoCollection and redraws once no worker is busy. The clear routines
' dispose idle workers and delete textures, either by a size estimate or unconditionally.
Imports System.Net
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports ObjLib
Imports Tao.OpenGl


Partial Public Class setcadmapclass_itrf


    ''' <summary>
    ''' Holds the location of the last mouse-down passed to map_mouse_down.
    ''' </summary>
    Private Shared MouseDownPoint As Point

    Sub map_mouse_pt_kaydet(e As Object)
        Dim latx_a As Double
        Dim latx_b As Double
        ' e is late-bound, so at run time it must expose X and Y. The mouse position is taken
        ' relative to the view center, shifted by panx/pany with 256 added to Y, and converted at
        ' the current zoom into latx_a and latx_b.
        PixelXYToLatLong(panx + e.X - (DrawingSession.ActiveDoc1.agktabiiBodyopenGlControl.MainView.Width / 2), pany + e.Y - (DrawingSession.ActiveDoc1.agktabiiBodyopenGlControl.MainView.Height / 2) + 256, zoom, latx_a, latx_b)


    End Sub


    Shared Sub map_mouse_pan()


    End Sub
    Shared Sub map_mouse_down(e As Object)
        ' e is late-bound and must expose a Location that converts to Point.
        MouseDownPoint = e.Location


    End Sub


    Public Shared Sub clear_all_process()
        Try


            PendingWorkers.Clear()

            For Each BackgroundWorker_clear In ActiveWorkers.ToList

                ' Idle workers are always collected. Once more than 200 are tracked, busy ones are
                ' collected too. Because Or does not short-circuit, IsBusy is read in both cases.
                If Not BackgroundWorker_clear.IsBusy Or ActiveWorkers.Count > 200 Then
                    PendingWorkers.Add(BackgroundWorker_clear)
                End If
            Next

            For Each bw1 As BackgroundWorker In PendingWorkers.ToList

                ActiveWorkers.Remove(bw1)
                ' With its handlers removed, a worker that is still busy delivers no result to
                ' Backgroundwork_complated, so its tile never becomes a texture.
                RemoveHandler bw1.RunWorkerCompleted, AddressOf Backgroundwork_complated
                RemoveHandler bw1.DoWork, AddressOf Backgroundwork_dowork

                bw1.Dispose()
                bw1 = Nothing

            Next
            ' Each texture counts 0.065536 toward the limit. For example, with a cache size of
            ' 100, 1525 tiles (99.94) are kept, while 1526 tiles (100.008) trigger a full purge.
            If (MapGlNoCollection.Count * 0.256 * 0.256) > (DrawingSession.ActiveMainform1.map_texture_cache_size.Value) Then

                For Each imagekey As String In MapGlNoCollection.Keys

                    Dim i As Int32 = MapGlNoCollection.Item(imagekey)


                    ' Deleting textures needs the thread that owns the current GL context, the
                    ' same one map_add_texture uploads on.
                    Gl.glDeleteTextures(1, i)

                Next
                MapGlNoCollection.Clear()
                ' Corners are cleared together with the textures, so refreshmap rebuilds both when
                ' it requests the tile again.
                TileCorners.Clear()

            End If
        Catch ex As Exception

        End Try

    End Sub
    Public Shared Sub clear_all_process_reset()
        Try


            PendingWorkers.Clear()

            For Each BackgroundWorker_clear In ActiveWorkers.ToList

                If Not BackgroundWorker_clear.IsBusy Or ActiveWorkers.Count > 200 Then
                    PendingWorkers.Add(BackgroundWorker_clear)
                End If
            Next

            For Each bw1 As BackgroundWorker In PendingWorkers.ToList

                ActiveWorkers.Remove(bw1)
                RemoveHandler bw1.RunWorkerCompleted, AddressOf Backgroundwork_complated
                RemoveHandler bw1.DoWork, AddressOf Backgroundwork_dowork

                bw1.Dispose()
                bw1 = Nothing

            Next


            ' Unlike clear_all_process, this deletes every texture regardless of the cache size
            ' setting.
            For Each imagekey As String In MapGlNoCollection.Keys

                Dim i As Int32 = MapGlNoCollection.Item(imagekey)


                Gl.glDeleteTextures(1, i)

            Next
            MapGlNoCollection.Clear()
            TileCorners.Clear()


        Catch ex As Exception

        End Try

    End Sub
    Public Shared Sub refreshmap()

        If DrawingSession.ActiveDoc1.agktabiiBodyopenGlControl.MainView.Vector_Grid = False Then
            ' With the grid off, no tiles are requested; only idle workers are purged, and
            ' textures are deleted only if over the size limit.
            clear_all_process()
            Exit Sub
        End If
        If Not DrawingSession.ActiveDoc1.MapgraphicsKomut Then

            ' A zero MapZoomMax is treated as unset and becomes 22 before zoom is clamped.
            If MapZoomMax = 0 Then MapZoomMax = 22

            If zoom > MapZoomMax Then zoom = MapZoomMax

            If (DrawingSession.ActiveDoc1.DocCoordinateSystem <> 0 And DrawingSession.ActiveDoc1.DocCoordinateSystem <> 4326) Then
                If DrawingSession.ActiveDoc1.MainView.ObjectDrawingFrame.Vector_Grid = True Then


                    Dim zoom1 As Integer = 14
                    ' The first matching case wins, so a boundary such as 0.0153 gives 10, not 11.
                    ' A negative scale matches no case and keeps 14.
                    Select Case DrawingSession.scaleFactor
                        Case 0 To 0.0153 : zoom1 = 10
                        Case 0.0153 To 0.028 : zoom1 = 11
                        Case 0.028 To 0.06 : zoom1 = 12
                        Case 0.06 To 0.11 : zoom1 = 13
                        Case 0.11 To 0.24 : zoom1 = 14
                        Case 0.24 To 0.49 : zoom1 = 15
                        Case 0.49 To 0.97 : zoom1 = 16
                        Case 0.97 To 1.85 : zoom1 = 17
                        Case 1.85 To 3.9 : zoom1 = 18
                        Case 3.9 To 14 : zoom1 = 19
                        Case Is > 14 : zoom1 = 20
                    End Select
                    ' The zoom in use is saved in Zoom_prev before the scale-derived value
                    ' replaces it.
                    Zoom_prev = zoom

                    zoom = zoom1
                    Dim coordin As Object = DrawingSession.ActiveDoc1.DocCoordinateSystem
                    Dim coordin1 As Integer = 4326

                    Dim point1 As Object = DrawingSession.ActiveDoc1.enVector3 + DrawingSession.ActiveDoc1.MainView.ObjectDrawingFrame.ActiveVector

                    Dim point1_e As Double() = {point1.X, point1.Y}

                    ' The point goes from the document system to 4326. Element 0 is used as X
                    ' (longitude) and element 1 as Y (latitude).
                    Dim latlonvector As Double() = coord_ozel.ConvertCoord(coordin, coordin1, point1_e, New Double(0) {})

                    Dim latlong As New Vector(latlonvector(0), latlonvector(1), 0)


                    Dim pixelvalue1 As Long
                    Dim pixelvalue2 As Long
                    LatLongToPixelXY(latlong.Y, latlong.X, zoom1, pixelvalue1, pixelvalue2)
                    CenterTileX = CInt(Math.Floor(pixelvalue1 / 256))
                    ' Example: pixels (70000, 50000) give CenterTileX = floor(273.4) = 273 and
                    ' CenterTileY = floor((50000-256)/256) + 1 = 194 + 1 = 195, the same as
                    ' floor(50000/256).
                    CenterTileY = CInt(Math.Floor((pixelvalue2 - 256) / 256) + 1)
                    If ActiveMapProvider Is Nothing Then
                        MapTypeChange(Resources.StringTable.CachedText86(), False)

                    End If
                End If
            End If

            ' The Integer is converted to Boolean, so the tile pass runs only when CenterTileX is
            ' nonzero.
            If CenterTileX Then

                ' The active vector is the origin that every tile corner below is made relative
                ' to.
                Dim coordin As Object = DrawingSession.ActiveDoc1.MainView.ObjectDrawingFrame.ActiveVector

                If ActiveElevationProvider Is Nothing Then

                    Try
                        MapElevationChange(DrawingSession.ActiveMainform1.TabPage5.controlbutton(1).[Text], False)
                    Catch ex As Exception

                    End Try
                End If


#Region "Opengl refresh map"


                ' Tiles per axis at this zoom. Indices from 0 to MapSize-1 are valid.
                Dim MapSize As Double = System.Math.Pow(2, zoom)

                Dim url1 As String = ""

                ' Example with TileSize 256: a 1280-wide view gives CInt(4.5) = 4, because of
                ' banker's rounding, so 9 columns. A 768-high view gives 3, so 7 rows.
                Dim width2 As Integer = CInt((DrawingSession.ActiveDoc1.agktabiiBodyopenGlControl.MainView.Width / TileSize) / 2 + 2)
                Dim height2 As Integer = CInt(((DrawingSession.ActiveDoc1.agktabiiBodyopenGlControl.MainView.Height + 256) / TileSize) / 2 + 1)

                If ActiveMapProvider IsNot Nothing Then
                    MapGetUrl(ActiveMapProvider)
                    Dim step1 As Integer = 0
                    ' step1 cycles from 0 to GetSubdomains-1 across in-range tiles. If
                    ' GetSubdomains is 0 or 1, it stays 0.
                    Dim Subdomainlenght As Integer = ActiveMapProvider.GetSubdomains

                    Dim i As Integer = CenterTileX - width2
                    Do While (i <= CenterTileX + width2)
                        Dim j As Integer = CenterTileY - height2
                        Do While (j <= CenterTileY + height2)
                            If i > -1 And i < MapSize And j > -1 And j < MapSize Then
                                url1 = ActiveMapProvider.GetTileString(step1.ToString, CInt(zoom), i, j)

                                ' The texture key includes the provider, but the corner key does
                                ' not, so TileCorners entries are shared by all providers for the
                                ' same CRS, tile and zoom.
                                Dim genericKeystring As Object = DrawingSession.ActiveDoc1.DocCoordinateSystem & Resources.StringTable.CachedText89() & MapProvider & Resources.StringTable.CachedText89() & i & Resources.StringTable.CachedText89() & j & Resources.StringTable.CachedText89() & zoom
                                Dim genericKeystring1 As Object = DrawingSession.ActiveDoc1.DocCoordinateSystem & Resources.StringTable.CachedText89() & i & Resources.StringTable.CachedText89() & j & Resources.StringTable.CachedText89() & zoom

                                ' A tile whose download is still running has no texture yet and
                                ' gets another worker on the next refresh. map_add_texture drops
                                ' any later copy through its own key check.
                                If Not MapGlNoCollection.ContainsKey(genericKeystring) Then


                                    Dim x = i * 256
                                    ' x is the tile's left pixel edge and y is one tile below its
                                    ' top edge, so y-256 is the top.
                                    Dim y = j * 256 + 256
                                    Dim v = New Vector(3) {}
                                    Dim p1, p2 As Double

                                    Dim j_t As Integer = 0
                                    Do

                                        ' Corners are filled in the order top-left, top-right,
                                        ' bottom-right, bottom-left.
                                        Select Case j_t
                                            Case 0 : PixelXYToLatLong(x, y - 256, CInt(zoom), p1, p2)
                                            Case 1 : PixelXYToLatLong(x + 256, y - 256, CInt(zoom), p1, p2)
                                            Case 2 : PixelXYToLatLong(x + 256, y, CInt(zoom), p1, p2)
                                            Case 3 : PixelXYToLatLong(x, y, CInt(zoom), p1, p2)
                                        End Select
                                        Dim coordin1 As Integer = 4326

                                        Dim point1 As Object = DrawingSession.ActiveDoc1.DocCoordinateSystem

                                        ' PixelXYToLatLong yields (latitude, longitude), so the
                                        ' pair is swapped into the (X, Y) order used by the
                                        ' earlier conversion.
                                        Dim point1_e As Double() = {p2, p1}

                                        Dim latlonvector As Double() = coord_ozel.ConvertCoord(coordin1, point1, point1_e, New Double(0) {})
                                        ' Corners are stored relative to the active vector
                                        ' captured above.
                                        v(j_t).X = latlonvector(0) - coordin.x
                                        v(j_t).Y = latlonvector(1) - coordin.y

                                        j_t = j_t + 1
                                    Loop While j_t < 4

                                    If Not TileCorners.ContainsKey(genericKeystring1) Then
                                        TileCorners.Add(genericKeystring1, v)
                                    End If


                                    Dim ucret6 As String() = {genericKeystring, url1}

                                    Dim bwItem As New BackgroundWorker
                                    ' The worker stays in ActiveWorkers, even after completing,
                                    ' until a clear routine removes it.
                                    ActiveWorkers.Add(bwItem)

                                    bwItem.WorkerSupportsCancellation = True

                                    AddHandler bwItem.RunWorkerCompleted, AddressOf Backgroundwork_complated
                                    AddHandler bwItem.DoWork, AddressOf Backgroundwork_dowork

                                    ' The argument array is {texture cache key, tile URL}, which
                                    ' Backgroundwork_dowork reads by index.
                                    bwItem.RunWorkerAsync(ucret6)

                                End If

                                step1 = step1 + 1
                                If step1 >= Subdomainlenght Then
                                    step1 = 0
                                End If
                            End If
                            j = j + 1
                        Loop
                        i = i + 1
                    Loop

                End If

#End Region


            End If
        End If


    End Sub

    ''' <summary>
    ''' RunWorkerCompleted is raised through the SynchronizationContext captured by RunWorkerAsync.
    ''' When refreshmap runs on the UI thread, the GL upload therefore happens there.
    ''' </summary>
    Public Shared Sub Backgroundwork_complated(sender As Object, e As RunWorkerCompletedEventArgs)

        If e.Result IsNot Nothing Then
            map_add_texture(CType(e.Result, Bitmap))
            ' glTexImage2D has already copied the pixels, so the bitmap can be released.
            CType(e.Result, Bitmap).Dispose()
        End If

            Dim threadIsAlive As Integer = 0

            For Each BackgroundWorker_clear In ActiveWorkers.ToList

                If BackgroundWorker_clear.IsBusy Then
                    threadIsAlive = threadIsAlive + 1
                End If
            Next
            ' The redraw happens only after the last tracked worker finishes, so a batch of
            ' downloads causes one refresh.
            If threadIsAlive = 0 Then

                DrawingSession.ActiveDoc1.request_refresh_notupdatebuffer()
                DrawingSession.ActiveDoc1.UpdateDrawing()
            End If

    End Sub


    ''' <summary>
    ''' Any exception, non-image content or other status leaves e.Result as Nothing, and the
    ''' completion handler then adds no texture.
    ''' </summary>
    Public Shared Sub Backgroundwork_dowork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)

        ' Index 0 is the cache key and index 1 is the URL.
        Dim ucret7 As String() = e.Argument


        Dim request As HttpWebRequest

        Try

            request = HttpWebRequest.Create(ucret7(1))

            request.UserAgent = Resources.StringTable.CachedText94()
            request.Timeout = 10000
            request.ReadWriteTimeout = 10000

            Dim response As HttpWebResponse


            ' GetResponse throws for error statuses and timeouts. The Catch below swallows these,
            ' leaving no result.
            response = request.GetResponse
            Using response

            If response.StatusCode = HttpStatusCode.OK OrElse response.StatusCode = HttpStatusCode.MovedPermanently OrElse response.StatusCode = HttpStatusCode.Found Then
                If response.ContentType.StartsWith(Resources.StringTable.CachedText95(), StringComparison.OrdinalIgnoreCase) Then

                    Using stream = response.GetResponseStream

                        Dim originalImage As Bitmap = New Bitmap(stream)
                        ' Rows are flipped vertically to match OpenGL's bottom-up texture row
                        ' order.
                        originalImage.RotateFlip(RotateFlipType.RotateNoneFlipY)

                        ' The tag carries the cache key to map_add_texture on the completion
                        ' thread.
                        originalImage.Tag = ucret7(0)


                        e.Result = originalImage
                        originalImage = Nothing
                    End Using

                End If
            End If
            End Using

        Catch ex As Exception
        End Try

    End Sub

    Public Shared Sub map_add_texture(image1 As Bitmap)

        If image1 IsNot Nothing Then

            Dim genericKeystring As String = image1.Tag

            ' The key check makes repeated downloads of the same tile harmless: only the first
            ' upload is kept.
            If Not MapGlNoCollection.ContainsKey(genericKeystring) Then

                ' Resim dosyasindan getir
                Dim rectangle1 As New Rectangle(0, 0, 256, 256)
                ' The lock requires the image to be at least 256×256, and only that top-left area
                ' is uploaded. Format32bppArgb is stored as B, G, R, A bytes in memory, hence
                ' GL_BGRA below.
                Dim bitmapData As BitmapData = image1.LockBits(rectangle1, ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
                Dim texture(0) As Integer
                Gl.glGenTextures(1, texture(0))
                Gl.glEnable(Gl.GL_TEXTURE_2D)
                Gl.glBindTexture(Gl.GL_TEXTURE_2D, texture(0))
                Gl.glTexImage2D(Gl.GL_TEXTURE_2D, 0, Gl.GL_RGBA, 256, 256, 0, Gl.GL_BGRA, Gl.GL_UNSIGNED_BYTE, bitmapData.Scan0)

                Gl.glTexEnvf(Gl.GL_TEXTURE_ENV, Gl.GL_TEXTURE_ENV_MODE, Gl.GL_REPLACE)
                ' The second call replaces the first, leaving GL_MODULATE. This mode is
                ' texture-unit state, not state stored with this texture.
                Gl.glTexEnvf(Gl.GL_TEXTURE_ENV, Gl.GL_TEXTURE_ENV_MODE, Gl.GL_MODULATE)

                Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_MAG_FILTER, Gl.GL_LINEAR)
                ' A linear minification filter keeps the texture complete without mipmaps.
                ' Clamping to the edge avoids sampling wrapped texels at tile seams.
                Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_MIN_FILTER, Gl.GL_LINEAR)
                Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_WRAP_S, Gl.GL_CLAMP_TO_EDGE)
                Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_WRAP_T, Gl.GL_CLAMP_TO_EDGE)

                image1.UnlockBits(bitmapData)
                Gl.glDisable(Gl.GL_TEXTURE_2D)
                ' The GL texture name is kept under the key until a clear routine deletes it.
                MapGlNoCollection.Add(genericKeystring, CInt(texture(0)))
                image1 = Nothing
                bitmapData = Nothing
                rectangle1 = Nothing

            End If
        End If

    End Sub

End Class
