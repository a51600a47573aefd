' Places a map-tracked block, decodes encoded polylines and uploads bitmaps as OpenGL textures for
' the map view of setcadmapclass. MapTypeChange and MapElevationChange choose the active tile or
' elevation provider by name, and MapTypeChange then refreshes the tiles and redraws ActiveDoc1.
' ConvertPolylineToMapCoord and MapCalculateLenght turn polyline vertices back into map
' coordinates through yatayscale, dikeyscale and kaydirvec, and list them in a tool window.
' Map_konum_guncelle goes the other way: it converts latitude and longitude to UTM, subtracts the
' drawing offsets and rotates the result with RotateVectorEksende before redrawing. These methods
' share ActiveDoc1, ActiveMainform1 and the _toolStrip and _addressBox fields.
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Math
Imports System.Windows.Forms
Imports Tao.OpenGl
Imports DotNetCoords
Imports ObjLib

Partial Public Class setcadmapclass
    Private _infoText As New ObjLib.TextObj
    Dim _entryLimit As Integer = 12000
    ''' <summary>
    ''' Each row is one two-column coordinate pair. The last row lies close to the first, so the
    ''' rows trace a nearly closed outline.
    ''' </summary>
    Public KocaeliKarasu(,) As Double = {{-59274.7310149963, 34232.5854909892}, {-59332.5158638781, 32262.6635532464}, {-60374.7681317527, 29423.2519257866}, {-57826.3985412154, 25832.3675543954}, {-56436.3787645587, 26237.7899834234}, {-54698.8540437379, 25716.5325746731}, {-54293.4316088797, 24963.6052064781}, {-52787.5768508349, 24152.760348422}, {-52497.9893973648, 23341.9154903659}, {-51745.0620183424, 23341.9154903659}, {-50586.7122044618, 22415.2356525876}, {-50123.3722789096, 20619.793466892}, {-47111.6627628201, 17839.7539535568}, {-47575.0026883723, 16970.9916056396}, {-48965.022465029, 16970.9916056396}, {-49949.6198068275, 17550.1665042511}, {-49949.3017680586, 18534.355527097}, {-50991.4985484658, 17781.0194061637}, {-52034.0133809583, 18302.276814914}, {-51918.1783995702, 16912.2570582464}, {-52613.1882878986, 16390.9996494961}, {-51049.4160391598, 14653.4749536616}, {-51165.5690726332, 12974.2765004267}, {-50296.8067122227, 12453.0190916764}, {-48848.6813423053, 12685.008542985}, {-48848.6813423053, 11989.9986646512}, {-45141.9619378874, 12511.2560734015}, {-42130.0643326316, 11237.3912431854}, {-37322.0281002053, 11469.6150860365}, {-34715.2317460972, 11874.9501740408}, {-34574.5962090029, 9209.93463439697}, {-32431.9138457658, 7067.28221009295}, {-27972.2670623256, 7009.3647202318}, {-25365.9799810943, 7356.8696593987}, {-22701.7754091689, 7820.20957828789}, {-21427.5906139003, 8746.88941606627}, {-22528.2877162159, 9789.69848656344}, {-21254.1029209473, 11063.8832635087}, {-20327.616025293, 12512.3803208096}, {-19400.8643772249, 13613.0790880155}, {-18995.3701588054, 14424.1908604241}, {-16968.186214357, 15756.5604960914}, {-17084.0211957451, 16683.2403338698}, {-17779.0310840734, 17436.1677020647}, {-16620.9478337535, 17436.4610065311}, {-16794.4337422749, 18420.7650297042}, {-15288.507227478, 18478.9503429346}, {-14941.0022833138, 19868.9700996021}, {-14130.1574135974, 20506.0624880748}, {-13319.5795602076, 20622.190758908}, {-12798.2508533819, 21433.3038814869}, {-12914.08583477, 22475.8186989876}, {-14071.197245656, 21911.4835676213}, {-15055.5455103375, 21911.0763821591}, {-15518.8854358898, 22548.1687706318}, {-15287.4645502306, 23417.3383040111}, {-15866.8885211454, 23996.9199402248}, {-16793.5683722498, 24170.6724098083}, {-17720.2482233543, 23939.0024503637}, {-16967.3208443319, 25097.3522475866}, {-18878.5980372348, 25271.1047171701}, {-21079.4626836079, 25213.1872273089}, {-22643.4209941888, 25386.6899121571}, {-24265.2968086913, 25502.2755619217}, {-26118.6565109002, 25676.0280315051}, {-27682.6148479345, 25849.5316259093}, {-29246.5731981946, 26023.035675092}, {-30463.0266175145, 26138.6226891912}, {-31505.7275779753, 26370.0451377884}, {-32895.9936872202, 26486.2864863065}, {-34402.0341334161, 26659.7919129895}, {-35386.6314752146, 27181.0493217399}, {-36603.1446462036, 27992.300113915}, {-37993.1644228603, 28571.4750125265}, {-39556.936671599, 29440.2373604437}, {-40599.6367524261, 29845.4132145165}, {-41700.0690756127, 30656.2580725726}, {-43321.7588150455, 31235.4329711841}, {-45290.9534986424, 31409.1854407675}, {-46912.8284996307, 31640.6092800308}, {-48592.6210045324, 31872.0335740661}, {-50677.3478358432, 32218.4808811656}, {-52762.7499286064, 32739.249180297}, {-54789.8621028974, 32970.9191397416}, {-56875.9556780691, 33432.1544993584}, {-58150.8876693861, 33720.7818676563}, {-59135.6718432004, 34068.0479234948}}
    Private _loadedNames As New List(Of String)
    Public GlTextureId As Integer = 0

    ''' <summary>
    ''' Reads the encoded-polyline format. Each character minus 63 gives a 6-bit value: the low 5
    ''' bits carry data and bit 0x20 means another chunk follows. Chunks are joined from least
    ''' significant upward, and each decoded value is a signed delta added to the running latitude
    ''' or longitude.
    ''' </summary>
    Public Shared Function decodePolyline(polyline As String) As System.Collections.ObjectModel.Collection(Of Double)

        ' Null or empty input gives Nothing rather than an empty collection, so callers must test
        ' for Nothing.
        If polyline Is Nothing OrElse polyline = "" Then
            Return Nothing
        End If

        Dim currentChar As Char() = polyline.ToCharArray()

        Dim resulte As Global.System.Collections.ObjectModel.Collection(Of Double) = New Global.System.Collections.ObjectModel.Collection(Of Double)()

        Dim index As Integer = 0
        ' decode each character
        Dim lat As Integer = 0, lng As Integer = 0
        Dim b As Integer
        Dim shift As Integer
        Dim result As Integer
        While index < currentChar.Length
            ' Enlem coordinat'i ayrıştırma
            result = 0
            shift = 0
            ' The chunks are ORed in at shifts of 0, 5, 10 and so on. For example, "_" (95 - 63 =
            ' 32) adds nothing and continues, and "A" (65 - 63 = 2) ends the value with a result
            ' of 2.
            Do
                index += 1
                b = AscW(currentChar(index - 1)) - 63
                result = result Or ((b And &H1F) << shift)
                shift += 5
            Loop While b >= &H20 AndAlso index < currentChar.Length
            ' A latitude that uses up the string is dropped, so the collection never holds a
            ' latitude without its longitude.
            If index >= currentChar.Length Then
                Exit While
            End If
            ' The low bit carries the sign. For "A@", the result 2 gives 2 >> 1 = +1 and the
            ' result 1 gives Not 0 = -1, so the output is 0.00001, -0.00001.
            lat += If((result And 1) = 1, Not (result >> 1), result >> 1)
            ' Boylam coordinat'i ayrıştırma
            result = 0
            shift = 0
            Do
                index += 1
                b = AscW(currentChar(index - 1)) - 63
                result = result Or ((b And &H1F) << shift)
                shift += 5
            Loop While b >= &H20 AndAlso index < currentChar.Length
            ' Unlike the latitude check, a longitude that ends exactly on the last character is
            ' kept. The pair is dropped only when the string ends while a continuation bit is
            ' still set.
            If index >= currentChar.Length AndAlso b >= &H20 Then
                Exit While
            End If
            lng += If((result And 1) = 1, Not (result >> 1), result >> 1)

            ' The result is a flat list that alternates latitude and longitude, in degrees: the
            ' encoded form counts 1E-05 degree steps (the Integer sums hold no finer step at
            ' Turkey's latitudes and longitudes).
            resulte.Add(Convert.ToDouble(lat) / 100000.0)
            resulte.Add(Convert.ToDouble(lng) / 100000.0)

        End While

        Return resulte

    End Function

    ''' <summary>
    ''' Moves the first Insert block on a visible, unfrozen layer to the next of eight fixed
    ''' positions, then closes the undo record and redraws the document.
    ''' </summary>
    Sub Map_konum_guncelle()
        Dim _CoordinateConversion As New CoordinateConversion
        _CoordinateConversion.utm2LatLon_(utmzone() & 345302.44 & "," & 4523267.96)
        Dim latlongd = New DotNetCoords.UTMRef(36, "N"c, 345302.44, 4523267.96).ToLatLng()

        ' The array is String, so each Double is turned into text here and turned back into a
        ' number when it is assigned to lat and lng below. Each row holds latitude, then
        ' longitude.
        Dim coordxxxx(7, 1) As String

        coordxxxx(0, 0) = 40.734235
        coordxxxx(0, 1) = 30.326465

        coordxxxx(1, 0) = 40.734345
        coordxxxx(1, 1) = 30.329009

        coordxxxx(2, 0) = 40.734454
        coordxxxx(2, 1) = 30.330831

        coordxxxx(3, 0) = 40.734016
        coordxxxx(3, 1) = 30.332942

        coordxxxx(4, 0) = 40.733647
        coordxxxx(4, 1) = 30.334891

        coordxxxx(5, 0) = 40.733464
        coordxxxx(5, 1) = 30.336556

        coordxxxx(6, 0) = 40.733223
        coordxxxx(6, 1) = 30.339014

        coordxxxx(7, 0) = 40.733188
        coordxxxx(7, 1) = 30.340167

        ' Each call advances one row. A call that finds the index at 7 moves it to 8 and wraps it
        ' to 0, so eight calls complete one cycle.
        _pointIndex += 1
        If _pointIndex = 8 Then _pointIndex = 0

        ' The search stops at the first Insert entity found, so at most one block moves per call.
        For Each catlayer As ObjLib.Layers In ActiveDoc1.Drawing.LayerTable.Layers
            If catlayer.IsVisible And Not catlayer.isFrozen Then
                For Each objentt2 In catlayer.CollectionEntities

                    ' The layer stores each entity as a GCHandle IntPtr. FromIntPtr recovers the
                    ' object, and the handle is not freed here because the layer keeps ownership
                    ' of it.
                    Dim pnt As GCHandle = GCHandle.FromIntPtr(objentt2)
                    Dim objentt As ObjLib.Entity = pnt.Target

                    If objentt.Type = EntityType.Insert Then
                        Dim blockenty As BlockInsert = objentt
                        Dim NesneRequest As System.Net.WebRequest
                        Dim NesneResponse As System.Net.WebResponse
                        Dim NesneStream As IO.Stream
                        Dim NesneReader As IO.StreamReader
                        ' The reply is expected as at least two space-separated fields, otherwise
                        ' Split(...)(1) throws. A reply slower than 1000 ms makes GetResponse
                        ' throw a WebException, and nothing here catches it.
                        NesneRequest = System.Net.WebRequest.Create(MapServerAddress)
                        NesneRequest.Timeout = 1000
                        NesneResponse = NesneRequest.GetResponse
                        NesneStream = NesneResponse.GetResponseStream
                        NesneReader = New IO.StreamReader(NesneStream)
                        Dim NesneIcerik = NesneReader.ReadToEnd
                        NesneReader.Close()
                        NesneResponse.Close()

                        Dim mapserverken = NesneIcerik
                        Dim lat = Val(mapserverken.Split({" "c})(0))
                        Dim lng = Val(mapserverken.Split({" "c})(1))

                        ' The position actually used is the coordxxxx row picked by _pointIndex.
                        lat = coordxxxx(_pointIndex, 0)
                        lng = coordxxxx(_pointIndex, 1)

                        ' latLon2UTM_ returns a drawing-space vector, and subtracting yatayKaydir
                        ' and dikeyKaydir moves it into the document's shifted origin.
                        Dim pos_or As ObjLib.Vector = _CoordinateConversion.latLon2UTM_(lat, lng)
                        blockenty.Origin = pos_or - New ObjLib.Vector(yatayKaydir, dikeyKaydir, 0)

                        ' Rotates 1.2 degrees (about 0.020944 rad) counterclockwise about the Z
                        ' axis. The pivot is the shifted origin, because this step runs after the
                        ' offset is subtracted.
                        blockenty.Origin = RotateVectorEksende(blockenty.Origin, New ObjLib.Vector(0, 0, 1), 1.2 / 180 * PI)

                        blockenty.BBoxupdate()
                        blockenty.Draw()
                        blockenty.Regen()

                        ' The jump leaves both loops at once, which keeps the update to a single
                        ' block.
                        GoTo KonumGuncellendi
                    End If
                Next
            End If
        Next

KonumGuncellendi:
        _CoordinateConversion = Nothing


        ' These steps run even when no Insert is found, so the view still zooms to extents and
        ' redraws.
        ActiveDoc1.EndUndoRecord()
        ActiveDoc1.PreView(False)
        ActiveDoc1.ZoomExtents()
        ActiveDoc1.Draw()

    End Sub
    ''' <summary>
    ''' Uploads the bitmap into the OpenGL texture name id, replacing whatever image that name held
    ''' before. A current GL context is required.
    ''' </summary>
    Sub LoadTexture(Image As Bitmap, ByVal id As Integer)

        If Image IsNot Nothing Then
            Dim Rect1 As New Rectangle(0, 0, Image.Width, Image.Height)
            ' In memory, Format32bppArgb is stored as B, G, R, A bytes on little-endian machines,
            ' which is why the upload below declares GL_BGRA.
            Dim bmd As BitmapData = Image.LockBits(Rect1, ImageLockMode.[ReadOnly], System.Drawing.Imaging.PixelFormat.Format32bppArgb)

            ' The name is deleted and then bound again, so the same id is reused for the new
            ' image.
            Gl.glDeleteTextures(1, id)
            Gl.glEnable(Gl.GL_TEXTURE_2D)
            Gl.glBindTexture(Gl.GL_TEXTURE_2D, id)
            Gl.glTexImage2D(Gl.GL_TEXTURE_2D, 0, Gl.GL_RGBA, Image.Width, Image.Height, 0, Gl.GL_BGRA, Gl.GL_UNSIGNED_BYTE, bmd.Scan0)
            Gl.glTexEnvf(Gl.GL_TEXTURE_ENV, Gl.GL_TEXTURE_ENV_MODE, Gl.GL_REPLACE)
            ' Only the last GL_TEXTURE_ENV_MODE setting takes effect, so texels are multiplied by
            ' the current color.
            Gl.glTexEnvf(Gl.GL_TEXTURE_ENV, Gl.GL_TEXTURE_ENV_MODE, Gl.GL_MODULATE)
            Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_MAG_FILTER, Gl.GL_LINEAR)
            ' A linear minification filter needs no mipmaps, so the single level uploaded above
            ' makes a complete texture. The default mipmap filter would leave it unusable.
            Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_MIN_FILTER, Gl.GL_LINEAR)

            ' Unlocking is only done after glTexImage2D, because GL copies the pixels from Scan0
            ' during that call.
            Image.UnlockBits(bmd)
            ' This clears only the local parameter. The caller's Bitmap is neither released nor
            ' disposed here.
            Image = Nothing
            bmd = Nothing
            Rect1 = Nothing
            Gl.glDisable(Gl.GL_TEXTURE_2D)

        End If
    End Sub


    ''' <summary>
    ''' Rotates Pt about an axis through the origin with direction EksenPt2 by RotationAngle
    ''' radians. The expanded formula assumes the axis is a unit vector.
    ''' </summary>
    Shared Function RotateVectorEksende(Pt As ObjLib.Vector, EksenPt2 As ObjLib.Vector, RotationAngle As Double) As ObjLib.Vector
        Dim RotatedPt As ObjLib.Vector = Nothing

        Dim x, y, z As Double
        Dim l, m, n As Double
        'Pt to calculate as a 3 dim vector (x,y,z)
        x = Pt.X
        y = Pt.Y
        z = Pt.Z
        'Vector to rotate the point about (l,m,n)
        l = EksenPt2.X
        m = EksenPt2.Y
        n = EksenPt2.Z
        'Rotation Equations for a Point about a Arbitrary Line in 3-D 

        Dim ipC, ipU, ipV, ipW As Double 'inner product 
        Dim cosinus, sinus As Double
        ipU = l * x
        ipV = m * y
        ipW = n * z

        ipC = ipU + ipV + ipW
        cosinus = Cos(RotationAngle)
        sinus = Sin(RotationAngle)

        ' With axis (0,0,1), the three lines reduce to X = x·cos − y·sin, Y = x·sin + y·cos and Z
        ' = z. So (1,0,0) turned by PI/2 becomes (0,1,0).
        RotatedPt.X = l * (ipC) + (x * (m * m + n * n) - l * (ipV + ipW)) * cosinus + (-n * y + m * z) * sinus
        RotatedPt.Y = m * (ipC) + (y * (l * l + n * n) - m * (ipU + ipW)) * cosinus + (n * x - l * z) * sinus
        RotatedPt.Z = n * (ipC) + (z * (l * l + m * m) - n * (ipU + ipV)) * cosinus + (-m * x + l * y) * sinus

        Return RotatedPt
    End Function

    ''' <summary>
    ''' The divisor halves with each zoom level, so the result doubles per level. Zoom 1 gives
    ''' 2.6395135 / 78271.517 ≈ 3.372E-05, and zoom 2 gives about 6.744E-05.
    ''' </summary>
    Function mapzoomscale() As Double
        Return 2.6395135 / (78271.517 / (2 ^ (ActiveMainform1.MapControl.Zoom - 1)))
    End Function

    Sub sembolekletr()


    End Sub
    Public Shared Sub map_resize()

    End Sub

    ''' <summary>
    ''' Makes the provider whose "Title,MapType" key equals mapname active, then rebuilds its tile
    ''' strings and URL and repaints. Nothing happens when there is no document or when islemyapma
    ''' is True.
    ''' </summary>
    Public Shared Sub MapTypeChange(mapname As String, islemyapma As Boolean)

        If ActiveDoc1 IsNot Nothing Then
            If islemyapma = False Then
                MapProvider = mapname
                ' MapNone, MapNear and the hybrid key all resolve to the same hybrid provider.
                If MapProvider = MapNone Or MapProvider = MapGoogleEngHybrid Or MapProvider = MapNear Then
                    MapProvider = MapGoogleEngHybrid
                End If
                For Each mpclass As MapProviderClass In MapProviderClassCollection
                    ' Only the first provider whose key matches is applied. If none matches,
                    ' MapProvider still changes but the active provider and the view stay as they
                    ' were.
                    If mpclass.Title & "," & mpclass.MapType = MapProvider Then
                        ActiveDoc1.SnapModeOption = mpclass.Title & "," & mpclass.MapType

                        ActiveMainform1.MapToolStrip.ToolStripComboBoxMapType.ComboBox.Text = ActiveDoc1.SnapModeOption
                        ' The second assignment overwrites the first, so the combo box shows
                        ' MapNone wherever the key contains MapGoogleEngHybrid.
                        ActiveMainform1.MapToolStrip.ToolStripComboBoxMapType.ComboBox.Text = ActiveDoc1.SnapModeOption.Replace(MapGoogleEngHybrid, MapNone)

                        ActiveMapProvider = mpclass

                        ActiveMapProvider.TileStringRender()
                        MapUrlUpdate(ActiveMapProvider)

                        refreshmap()
                        map_paint()

                        ActiveDoc1.PreView(False)
                        ActiveDoc1.ZoomExtents()
                        ActiveDoc1.Draw()
                        Exit For
                    End If
                Next
                ' This tests the raw mapname rather than MapProvider, so it applies even when no
                ' provider matched.
                If mapname = "st" Then
                    MapZoomMax = 23
                    '23 verildiğinde maksimum zoom seviyesi sınırlanmış oluyor
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Selects the first elevation provider whose Title equals mapname. With no match, or when
    ''' islemyapma is True, ActiveElevationProvider keeps its previous value.
    ''' </summary>
    Public Shared Sub MapElevationChange(mapname As String, islemyapma As Boolean)

        If islemyapma = False Then
            For Each mpclass As MapElevationClass In MapElevationClassCollection
                If mpclass.Title = mapname Then
                    ActiveElevationProvider = mpclass

                    Exit For
                End If
            Next
        End If

    End Sub



    ''' <summary>
    ''' For entity type 3 (a PolyLineObj), opens a tool window that lists every vertex as a map
    ''' coordinate. For any other type it shows nothing and returns Nothing.
    ''' </summary>
    Public Shared Function ConvertPolylineToMapCoord(SelectedObj As Entity)
        Select Case SelectedObj.Type
            Case 3
                Dim frm As New Form
                frm.Text = "Çizgi Koordinatları"
                frm.FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
                frm.StartPosition = FormStartPosition.Manual

                ' The _toolStrip and _addressBox fields are replaced on every call, so they always
                ' point at the most recently opened window.
                _toolStrip = New ToolStrip
                frm.Controls.Add(_toolStrip)


                Dim tbt_cpy As New ToolStripButton
                tbt_cpy.Text = "Kopyala"
                Dim tsb As New ToolStripButton
                tsb.Text = "Print"
                _toolStrip.Items.AddRange(New ToolStripItem() {tbt_cpy, tsb})


                _addressBox = New TextBox
                _addressBox.Multiline = True
                _addressBox.Dock = DockStyle.Fill
                frm.Controls.Add(_addressBox)

                Dim drwln As PolyLineObj = SelectedObj
                For ik = 0 To drwln.Points.Count - 1
                    Dim p1 As Vector = drwln.Points(ik).Location

                    ' This maps drawing units back to map units: divide by the scale, add the
                    ' offset, then divide by 1E+08 (degrees, as decodePolyline gives).
                    Dim ptx As Object = (p1.X / yatayscale + kaydirvec.X) / 100000000
                    Dim pty As Object = (p1.Y / dikeyscale + kaydirvec.Y) / 100000000

                    ' Each line is written Y first, then Ayrac, then X. A polyline with no points
                    ' leaves the box empty.
                    _addressBox.AppendText(pty.ToString.Replace(DoubleDot, VirgulPng) & Ayrac & ptx.ToString.Replace(DoubleDot, VirgulPng) & Environment.NewLine)
                Next
                AddHandler _toolStrip.MouseEnter, AddressOf ConvertPolylineToMapCoordstMouseEnter
                AddHandler tbt_cpy.Click, AddressOf c2
                AddHandler tsb.Click, AddressOf c2copy


                ' WinForms docks controls from the back of the z-order forward. Sending the strip
                ' to the back lets it take the top edge first, so the Fill text box gets the rest
                ' of the window instead of sitting under the strip.
                _toolStrip.SendToBack()
                _addressBox.BringToFront()
                frm.Location = Cursor.Position
                ' Keeps the window on the primary screen vertically. With a screen height of 1080
                ' and a form height of 300, a cursor at Y = 900 exceeds 780, so Top becomes 680.
                If frm.Location.Y > Screen.PrimaryScreen.Bounds.Height - frm.Height Then
                    frm.Top = Screen.PrimaryScreen.Bounds.Height - frm.Height - 100
                End If
                ' The window is modeless and owned by the main form, so the method returns right
                ' after showing it.
                frm.Show(ActiveMainform1)
        End Select
    End Function
    ''' <summary>
    ''' Lists the polyline's vertices like ConvertPolylineToMapCoord and adds a final line with the
    ''' summed distance between consecutive vertices.
    ''' </summary>
    Public Shared Function MapCalculateLenght(SelectedObj As Entity)
        Select Case SelectedObj.Type
            Case 3
                Dim frm As New Form
                frm.Text = "Çizgi Koordinatları"
                frm.FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
                frm.StartPosition = FormStartPosition.Manual

                _toolStrip = New ToolStrip
                frm.Controls.Add(_toolStrip)


                Dim tbt_cpy As New ToolStripButton
                tbt_cpy.Text = "Kopyala"
                _toolStrip.Items.AddRange(New ToolStripItem() {tbt_cpy})

                _addressBox = New TextBox
                _addressBox.Multiline = True
                _addressBox.Dock = DockStyle.Fill
                _addressBox.ScrollBars = ScrollBars.Vertical
                frm.Controls.Add(_addressBox)

                Dim toplampath As Double
                Dim drwln As PolyLineObj = SelectedObj
                Dim prows As Vector
                For ik = 0 To drwln.Points.Count - 1
                    Dim p1 As Vector = drwln.Points(ik).Location
                    Dim ptx As Object = (p1.X / yatayscale + kaydirvec.X) / 100000000
                    Dim pty As Object = (p1.Y / dikeyscale + kaydirvec.Y) / 100000000
                    Dim z = p1.Z
                    _addressBox.AppendText(pty.ToString.Replace(DoubleDot, VirgulPng) & Ayrac & ptx.ToString.Replace(DoubleDot, VirgulPng) & Environment.NewLine)

                    Dim mesafe As Double
                    ' The first vertex adds no distance. For vertices A, B and C, the total is
                    ' d(A,B) + d(B,C), and a single vertex gives 0.
                    If ik > 0 Then
                        Dim polarco As New DotNetCoords.LatLng(prows.Y, prows.X)
                        mesafe = polarco.Distance(New DotNetCoords.LatLng(pty, ptx))

                        toplampath += mesafe
                    End If
                    ' The previous vertex is stored as (X, Y, Z), which is (longitude, latitude,
                    ' z), so it is read back as LatLng(Y, X). Z is kept but plays no part in the
                    ' distance.
                    prows = New Vector(ptx, pty, z)
                Next

                ' The total line has no trailing newline and is printed with a ".km." suffix.
                _addressBox.AppendText("Toplam Uzunluk" & Ayrac & toplampath.ToString.Replace(DoubleDot, VirgulPng) & ".km.")
                AddHandler _toolStrip.MouseEnter, AddressOf ConvertPolylineToMapCoordstMouseEnter
                AddHandler tbt_cpy.Click, AddressOf c2

                _toolStrip.SendToBack()
                _addressBox.BringToFront()
                frm.Location = Cursor.Position
                If frm.Location.Y > Screen.PrimaryScreen.Bounds.Height - frm.Height Then
                    frm.Top = Screen.PrimaryScreen.Bounds.Height - frm.Height - 100
                End If
                frm.Show(ActiveMainform1)
        End Select
    End Function
End Class
