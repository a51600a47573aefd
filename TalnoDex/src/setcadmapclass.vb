' Sets up a tiled map background for the drawing and turns bitmaps into blocks of the active
' document. The class keeps the shared map state (center coordinates, zoom, pixel pan, scales and
' the provider lists), reads tile and elevation providers from an INI file, and makes a named
' block from an image in the images folder. objeata is the entry point. With no active document it
' runs MapLoad, which computes the pan from the center and zoom, fills the provider collections
' and then picks a provider name. With a document it only makes sure the image layer exists.
' Almost all state is Shared, so every instance reads and changes the same map settings.
Imports ObjLib
Imports ObjLib.DrawingSession
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Tao.OpenGl
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json.Linq

Imports DotNetCoords

Partial Public Class setcadmapclass

    ''' <summary>
    ''' Equatorial radius in metres and the Web Mercator bounds. Latitudes beyond ±85.05112878 do
    ''' not fit the square world map of that projection.
    ''' </summary>
    Private Const EarthRadius = 6378137.0
    Const MinLatitude = -85.05112878
    Const MaxLatitude = 85.05112878
    Const MinLongitude = -180.0
    Const MaxLongitude = 180.0
    ''' <summary>
    ''' X holds the latitude and Y the longitude, which is the order MapLoad reads them in.
    ''' </summary>
    Public Shared centerLatLng As New ObjLib.Vector(36.885928097120846, 30.66957950592041, 0)

    ''' <summary>
    ''' These start at the center coordinates, but MapLoad resets both to zero.
    ''' </summary>
    Public Shared yatayKaydir As Double = centerLatLng.Y 'konum Longitude
    Public Shared dikeyKaydir As Double = centerLatLng.X 'konum Latitute
    ''' <summary>
    ''' Both coordinates are scaled by 10^8 with the axes swapped, so X here is the longitude and Y
    ''' the latitude. The field has no As clause, so its declared type is Object.
    ''' </summary>
    Public Shared kaydirvec = New ObjLib.Vector(centerLatLng.Y * 100000000, centerLatLng.X * 100000000, 0)
    Public Shared yatayscale As Double = 0.0008444696691502796
    Public Shared dikeyscale As Double = 0.0011114474086275338

    Public Shared _MapColorAlpha As Double = 1.0
    Public Shared MapSize As Double

    Public Shared zoom As Double = 16.0
    Public Shared Zoom_prev As Double
    Public glmapid As Integer

    Private Shared _utmZone As Integer = 34
    Private Shared _lastMousePoint As Point
    Public Shared panx As Integer
    Public Shared pany As Integer
    Private Shared GridOriginX As Integer
    Private Shared GridOriginY As Integer
    Private Shared TileTextureIds As New Dictionary(Of String, Integer)
    Public Shared style_roads As Boolean = True
    Public Shared style_Landmarks As Boolean = True
    Public Shared style_labels As Boolean = True
    Public Shared TileSize As Integer = 256
    Public Shared ActiveMapProvider As MapProviderClass
    Public Shared ActiveElevationProvider As MapElevationClass
    Public Shared MapProvider As String

    Public Shared MapProviderClassCollection As New Collection
    Public Shared MapElevationClassCollection As New Collection
    Public Shared MapStyle As String
    Public Shared style_string As String
    Public Shared MapZoomMin As Double
    Public Shared MapZoomMax As Double
    Private Shared _idleWorkers As New List(Of BackgroundWorker)()
    Private Shared _mapIndex As Integer
    Private Shared _statusLabel As Label
    Private Shared _tileWorkers As New List(Of BackgroundWorker)()
    Public Shared zoomlayerVisible As Boolean = False
    Public Shared wgsutmKareler As New List(Of wgsUtmKare)

    Public Shared mapUtmRefresh As Boolean
    Public Shared map_pixel_refx As Long
    Public Shared map_pixel_refy As Long
    Private _pointIndex As Integer

    Private Shared _addressBox As TextBox
    Private Shared _toolStrip As ToolStrip
    Private Shared _resultGrid As DataGridView
    Private Shared _ownerForm As Form
    Public Shared RouteArray As MapRouteData = New MapRouteData

    ''' <summary>
    ''' Stores the main form and, when a document is passed, copies its viewport scale into
    ''' scaleFactor. The branch after that tests the ActiveDoc1 field, not the argument. Any
    ''' exception is discarded, so a failure partway, for example a missing MapProviders.ini, leaves
    ''' the state only partly set.
    ''' </summary>
    Public Sub objeata(ActiveDocument1 As Object, mainform1 As Object)
        Try

            ActiveMainform1 = mainform1

            If Not ActiveDocument1 Is Nothing Then
                scaleFactor = ActiveDocument1.ActiveDocument.ActiveViewPort.ModelViewportStruct.Scale
            End If

            If (ActiveDoc1 Is Nothing) Then
                MapLoad()
            Else
                MapLoaddocument()
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Pre-increments the shared counter, so the first call after _entryLimit is 0 returns 1.
    ''' </summary>
    Private Function NextSequence() As Integer
        _entryLimit += 1
        Return _entryLimit
    End Function

    ''' <summary>
    ''' Resets the layer alpha and offsets, derives the pan from the fixed center, and loads the
    ''' providers before a provider name is set.
    ''' </summary>
    Sub MapLoad()

        _MapColorAlpha = 1.0
        yatayKaydir = 0
        dikeyKaydir = 0


        Dim latitude = centerLatLng.X
        Dim longitude = centerLatLng.Y
        ' CInt rounds halves to even: a zoom of 16.5 becomes 16 and 17.5 becomes 18.
        Dim zoomLevel = CInt(zoom)


        LatLongToPixelXY(latitude, longitude, zoomLevel, panx, pany)


        LoadMapProviders()
        MapProvider = "360 City Maps"
        glmapid = GetGlID()

    End Sub
    Public Sub MapLoaddocument()

        Dim AttributeStruc As New AttributeStructure
        AttributeStruc.Type = 50
        ' Layers.Item is used as a Boolean existence test, so the layer is only created once per
        ' document.
        If ActiveDoc1.Layers.Item("Valrato_image") = False Then

            AttributeStruc = New AttributeStructure
            AttributeStruc.Name = "Valrato_image"
            AttributeStruc.DefaultValue = "Valrato_image"
            AttributeStruc.Promt = "g"
            AttributeStruc.TextStyle = ActiveDoc1.TextStyles.Item("Standard")
            AttributeStruc.TextJustification = 0
            AttributeStruc.TextHeight = 30.0
            AttributeStruc.TextRotation = 0.0
            AttributeStruc.Invisible = False
            AttributeStruc.Verify = False
            AttributeStruc.Lock = False
            AttributeStruc.Constant = False
            AttributeStruc.InsertPt.X = 60.0
            AttributeStruc.InsertPt.Y = 168.0
            AttributeStruc.InsertPt.Z = 0.0

            ActiveDoc1.Layers.Add(AttributeStruc, "Valrato_image")

        End If
    End Sub
    ''' <summary>
    ''' Parses MapProviders.ini line by line. A line starting with "[" opens a map provider record
    ''' and one starting with "{" opens an elevation record. The lines after it are key:value pairs,
    ''' matched case-sensitively.
    ''' </summary>
    Sub LoadMapProviders()
        MapProviderClassCollection.Clear()
        MapElevationClassCollection.Clear()
        Dim comProviders As New Collection
        ' The file is opened before the Try, so a missing file throws to the caller with nothing
        ' to close. The text is decoded with Windows code page 1254.
        Dim fs As New FileStream(Application.StartupPath & "\MapProviders.ini", FileMode.Open, FileAccess.Read)
        Dim filereader As New StreamReader(fs, System.Text.Encoding.GetEncoding(1254))
        Try

        Dim mapprovider As MapProviderClass = Nothing
        Dim elevationprovider As MapElevationClass = Nothing

        Do While filereader.Peek >= 0
            Dim satiroku = filereader.ReadLine
            Select Case Left(satiroku, 1)
                Case "["
                    mapprovider = New MapProviderClass
                    Continue Do
                Case "{"
                    elevationprovider = New MapElevationClass
                    Continue Do
            End Select

            If Not mapprovider Is Nothing Then
                ' Lines without a matching key are ignored. A matching key with no colon has no
                ' sonuc(1) and throws.
                Dim sonuc = satiroku.Split(":")
                Dim anaBaslik = sonuc(0)
                Select Case anaBaslik
                    Case "title"
                        mapprovider.Title = sonuc(1)
                    Case "urlformat"
                        mapprovider.urlformat = sonuc(1)
                        If sonuc.Count > 2 Then
                            mapprovider.urlformat = sonuc(1) & ":" & sonuc(2)
                        End If
                    Case "domain"
                        mapprovider.domain = sonuc(1)
                        If sonuc.Count > 2 Then
                            mapprovider.domain = sonuc(1) & ":" & sonuc(2)

                        End If
                    Case "subdomains"
                        mapprovider.subdomains = sonuc(1)
                    Case "Credits"
                        mapprovider.Credits = sonuc(1)
                    Case "minzoom"
                        ' These string values are converted implicitly to the property types. Text
                        ' that is not a number throws.
                        mapprovider.minZoomLevel = sonuc(1)
                    Case "maxzoom"
                        mapprovider.maxZoomLevel = sonuc(1)
                    Case "apiKey"
                        mapprovider.apiKey = sonuc(1)
                    Case "MapType"
                        mapprovider.MapType = sonuc(1)
                        ' A map type of "g" is stored as "a", so both load under the same
                        ' collection key suffix.
                        If mapprovider.MapType = "g" Then
                            mapprovider.MapType = "a"

                        End If

                    ' This key closes the record: the provider renders its tile string, is stored
                    ' and is cleared. Keys after it are ignored until the next "[", and a record
                    ' without this key is never added.
                    Case "apikeyrequired"
                        If sonuc(1) = "yes" Then
                            mapprovider.apikeyrequired = True
                        Else
                            mapprovider.apikeyrequired = False
                        End If
                        mapprovider.TileStringRender()
                        ' The key is "Title MapType". A duplicate key makes Collection.Add raise
                        ' an error, which ends the load; the Finally block still closes the file.
                        MapProviderClassCollection.Add(mapprovider, mapprovider.Title & " " & mapprovider.MapType, Nothing, Nothing)
                        mapprovider = Nothing

                End Select
            End If

            If Not elevationprovider Is Nothing Then

                Dim sonuc = satiroku.Split(":")
                Dim anaBaslik = sonuc(0)
                Select Case anaBaslik

                    Case "title"
                        elevationprovider.Title = sonuc(1)
                    Case "domain"
                        ' The elevation domain is the whole URL prefix the request is built on, so
                        ' every piece after the key is joined back (scheme, host, port and path).
                        elevationprovider.domain = String.Join(":", sonuc, 1, sonuc.Length - 1)
                    Case "apiKey"
                        elevationprovider.apiKey = sonuc(1)
                    Case "apikeyrequired"
                        If sonuc(1) = "yes" Then
                            elevationprovider.apikeyrequired = True
                        Else
                            elevationprovider.apikeyrequired = False
                        End If

                        ' Elevation providers are keyed by title alone, and "apikeyrequired"
                        ' likewise has to be their last key.
                        MapElevationClassCollection.Add(elevationprovider, elevationprovider.Title, Nothing, Nothing)
                        elevationprovider = Nothing
                End Select
            End If


        Loop

        Finally
        ' The reader is closed before the stream it wraps.
        filereader.Close()
        fs.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Builds a block named after an image file. It loads the bitmap into a temporary OpenGL
    ''' texture, resets the image placement state, moves every current entity of the document into a
    ''' new block with a fixed height of scale, and then releases the texture and bitmap. Errors are
    ''' shown in a message box.
    ''' </summary>
    Public Sub imagesLoad(resimadi As String, scale As Double)
        Try

            ActiveDoc1.Entities.DeselectAll(True)
            If Not ActiveDoc1.Layers.Item("Valrato_image") Then
                Dim AttributeStruc As New AttributeStructure
                AttributeStruc.Type = 50

                AttributeStruc = New AttributeStructure
                AttributeStruc.Name = "Valrato_image"
                AttributeStruc.DefaultValue = "Valrato_image"
                AttributeStruc.Promt = "Valrato_image"
                AttributeStruc.TextStyle = ActiveDoc1.TextStyles.Item("Standard")
                AttributeStruc.TextJustification = 0
                AttributeStruc.TextHeight = 30.0
                AttributeStruc.TextRotation = 0.0
                AttributeStruc.Invisible = False
                AttributeStruc.Verify = False
                AttributeStruc.Lock = False
                AttributeStruc.Constant = False
                AttributeStruc.InsertPt.X = 60.0
                AttributeStruc.InsertPt.Y = 168.0
                AttributeStruc.InsertPt.Z = 0.0

                ActiveDoc1.Layers.Add(AttributeStruc, "Valrato_image")

            End If
            ' The existence check uses the name as passed, before the folder and extension are
            ' trimmed further down.
            If ActiveDoc1.Block.Item(resimadi) = False Then


                Dim installedImage As New InstalledImageStructure
                installedImage.imageName = resimadi

                Dim image As New Bitmap(Application.StartupPath & "\images\" & resimadi)
                ' The rows are flipped vertically because OpenGL texture rows start at the bottom.
                image.RotateFlip(RotateFlipType.RotateNoneFlipY)
                installedImage.image = image
                If ActiveDoc1.TileList.Item(installedImage.imageName) = False Then

                    installedImage.ID = GetTextureID()

                    Gl.glGenTextures(1, installedImage.ID)

                    ActiveDoc1.TileList.Add(installedImage, installedImage.imageName)

                    LoadTexture(image, installedImage.ID)

                End If


                activeImage = installedImage.imageName
                ' Index 0 is left unused. The placeholder frame runs from (-22,-22) to (22,22).
                Dim vtxLst(2) As PolylineVertex

                vtxLst(1).Location = New Vector(-22, -22, 0)
                vtxLst(2).Location = New Vector(22, 22, 0)
                ActiveDoc1.ImageVrtxList = vtxLst
                ImageScaleFix = False
                ImageOrigin = New Vector(0, 0, 0)

                ImageScale = 1.0
                ImageRatio = True
                ' The division is floating point, so an 800×600 image gives 1.333.
                imageWidt_Height = image.Width / image.Height
                Dim newpt1 = ActiveDoc1.ImageVrtxList(1)
                Dim newpt2 = ActiveDoc1.ImageVrtxList(2)


                Dim newbllok As New Block

                ' "images\park.jpg" becomes "park". Names with other extensions keep them, and a
                ' path like "images\a\b.jpg" yields "a".
                If resimadi.Contains("images\") Then

                    resimadi = resimadi.Split("\")(1)
                    If resimadi.Contains(".jpg") Then
                        resimadi = resimadi.Split(".")(0)
                    End If


                End If

                newbllok.Name = resimadi
                If ActiveDoc1.Block.Item(resimadi) Then

                    Dim blokhandle = ActiveDoc1.Block.Item(resimadi).Handle


                Else


                    newbllok.Origin = New Vector(0.0, 0.0, 0)

                    ' Entities are stored as GCHandle pointers. Each one is unwrapped and moved
                    ' into the block, dropped from its layer, and its event items are removed.
                    For Each entPtr As IntPtr In ActiveDoc1.Entities

                        Dim entHandle As GCHandle = GCHandle.FromIntPtr(entPtr)
                        Dim ent1 As Entity = entHandle.Target
                        newbllok.AddEntity(ent1, New Vector(0, 0, 0))
                        ent1._Layer.CollectionEntities.Remove(ent1.Handle)

                        For Each evt1 As EventItem In ActiveDoc1.Blocks.CollectionOfEventItem
                            If evt1.ObjeID = ent1.Handle Then

                                ActiveDoc1.Blocks.CollectionOfEventItem.Remove(evt1.index.ToString)
                            End If
                        Next
                    Next


                    ' With Fixscale set, the block keeps the height passed in as scale.
                    newbllok.Fixscale = True
                    newbllok.FixsHeight = scale

                    newbllok.Draw()
                    newbllok.bboxupdate()
                    ActiveDoc1.Block.Add(newbllok, newbllok.Name)
                End If


                ActiveDoc1.Entities.DeselectAll(True)

                ' The texture and bitmap are only needed while the block is built, so they are
                ' freed here.
                ActiveDoc1.TileList.Remove(installedImage.imageName)
                Gl.glDeleteTextures(1, installedImage.ID)
                image.Dispose()
                installedImage = Nothing

            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

End Class
