Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading
Imports ObjLib
Imports System.ComponentModel
Imports System.Drawing
Imports System.Web.Script.Serialization
Imports DotNetCoords
Imports Tao.OpenGl
Imports System.Web
Imports Newtonsoft.Json
Imports System.IO
Imports Resources

Partial Public Class setcadmapclass_itrf

    Public Shared wgsutmKareler As New List(Of wgsUtmKare)
    Private Const EarthRadius As Double = 6378137.0
    Private Const MinMercatorLatitude As Double = -85.05112878

    Private Const MaxMercatorLatitude As Double = 85.05112878
    Private Const MinLongitude As Double = -180
    Shared TileCorners As New Dictionary(Of String, Vector())
    Public Shared MapProviderClassCollection As New Collection
    Public Shared MapElevationClassCollection As New Collection
    Shared PendingWorkers As New List(Of BackgroundWorker)
    Public Shared centerLatLng As New Vector(36.885928097120846, 30.66957950592041, 0)
    Public Shared yatayKaydir As Double = centerLatLng.Y
    Public Shared dikeyKaydir As Double = centerLatLng.X
    Public Shared kaydirvec As Object = New Vector(centerLatLng.Y * 100000000.0, centerLatLng.X * 100000000.0, 0)
    Public Shared yatayscale As Double = 0.0008444696691502796
    Public Shared dikeyscale As Double = 0.001111447408627534
    Shared DefaultTileIndex As Integer = 34
    Public Shared zoom As Double = 16
    Public Shared MapGlNoCollection As New Dictionary(Of String, Integer)
    Public Shared style_roads As Boolean = True
    Public Shared style_Landmarks As Boolean = True
    Public Shared style_labels As Boolean = True
    Public Shared TileSize As Integer = 256
    Shared ActiveWorkers As New List(Of BackgroundWorker)
    Public Shared zoomlayerVisible As Boolean = False
    Public Shared RouteArray As MapRouteData
    Public Shared MapSize As Double
    Public Shared Zoom_prev As Double
    Public glmapid As Integer
    Public Shared panx As Integer
    Public Shared pany As Integer
    Public Shared CenterTileX As Integer
    Public Shared CenterTileY As Integer
    Public Shared ActiveMapProvider As MapProviderClass
    Public Shared ActiveElevationProvider As MapElevationClass
    Public Shared MapProvider As String
    Public Shared MapStyle As String
    Public Shared style_string As String
    Public Shared MapZoomMin As Double
    Public Shared MapZoomMax As Double
    Shared ActiveTileCount As Integer
    Shared StatusLabel As Label
    Public Shared mapUtmRefresh As Boolean
    Public Shared map_pixel_refx As Long
    Public Shared map_pixel_refy As Long

    Dim _pendingRefreshes As Integer

    Public Shared Sub map_mouse_up(e As Object)

    End Sub

    Public Sub objeata(ActiveDocument1 As Object, mainform1 As Object)
        Try
            DrawingSession.ActiveMainform1 = mainform1

            If ActiveDocument1 IsNot Nothing Then DrawingSession.scaleFactor = CDbl(CallByName(CallByName(CallByName(CallByName(ActiveDocument1, StringTable.CachedText29(), CallType.Get), StringTable.CachedText30(), CallType.Get), StringTable.CachedText31(), CallType.Get), StringTable.CachedText32(), CallType.Get))

            If DrawingSession.ActiveDoc1 Is Nothing Or MapProvider Is Nothing Then
                MapLoad()
            Else
                MapLoaddocument()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Function NextSequence() As Integer
        _sequence += 1
        Return _sequence
    End Function

    Public Sub MapLoad()
        yatayKaydir = 0
        dikeyKaydir = 0
        LatLongToPixelXY(centerLatLng.X, centerLatLng.Y, zoom, panx, pany)
        LoadMapProviders()
        MapProvider = StringTable.CachedText33()
        glmapid = DrawingSession.GetGlID()
    End Sub

    Public Sub MapLoaddocument()
        Dim attr As AttributeStructure
        attr = New AttributeStructure
        attr.Type = 50
        If CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText34(), CallType.Get), StringTable.CachedText35(), CallType.Get, StringTable.CachedText36()) = False Then
            attr = New AttributeStructure
            attr.Name = StringTable.CachedText36()
            attr.DefaultValue = StringTable.CachedText37()
            attr.Promt = StringTable.CachedText12()
            attr.TextStyle = CType(CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText38(), CallType.Get), StringTable.CachedText39(), CallType.Get, StringTable.CachedText40()), TextStylesInfo)
            attr.TextJustification = 0
            attr.TextHeight = 30
            attr.TextRotation = 0
            attr.Invisible = False
            attr.Verify = False
            attr.Lock = False
            attr.Constant = False
            attr.InsertPt.X = 60
            attr.InsertPt.Y = 168
            attr.InsertPt.Z = 0
            CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText34(), CallType.Get), StringTable.CachedText41(), CallType.Method, attr, StringTable.CachedText36())
        End If
    End Sub

    Public Shared Sub LoadMapProviders()
        MapProviderClassCollection.Clear()
        MapElevationClassCollection.Clear()
        Dim fs As New FileStream(Application.StartupPath + StringTable.CachedText42(), FileMode.Open)
        Dim reader As New StreamReader(fs, Encoding.GetEncoding(1254))
        Try
        Dim provider As MapProviderClass = Nothing
        Dim elevation As MapElevationClass = Nothing
        While reader.Peek() >= 0
            Dim line As String = reader.ReadLine()
            Dim first As String = Left(line, 1)
            Select Case first
                Case StringTable.CachedText43()
                    provider = New MapProviderClass()
                Case StringTable.CachedText44()
                    elevation = New MapElevationClass()
                Case Else
                    If provider IsNot Nothing Then
                        Dim parts As String() = line.Split(":"c)
                        Dim key As String = parts(0)
                        Select Case key
                            Case StringTable.CachedText45()
                                provider.Title = parts(1)
                            Case StringTable.CachedText46()
                                If parts.Count() > 1 Then
                                    provider.urlformat = parts(1)
                                    If parts.Count() > 2 Then
                                        provider.urlformat = parts(1) & StringTable.CachedText55() & parts(2)
                                    End If
                                End If
                            Case StringTable.CachedText47()
                                provider.domain = parts(1)
                                If parts.Count() > 2 Then
                                    provider.domain = parts(1) & StringTable.CachedText55() & parts(2)
                                End If
                            Case StringTable.CachedText48()
                                provider.subdomains = parts(1)
                            Case StringTable.CachedText49()
                                provider.Credits = parts(1)
                            Case StringTable.CachedText50()
                                provider.minZoomLevel = CInt(parts(1))
                            Case StringTable.CachedText51()
                                provider.maxZoomLevel = CInt(parts(1))
                            Case StringTable.CachedText52()
                                provider.apiKey = parts(1)
                            Case StringTable.CachedText53()
                                provider.MapType = parts(1)
                                If provider.MapType = StringTable.CachedText12() Then
                                    provider.MapType = StringTable.CachedText56()
                                End If
                            Case StringTable.CachedText54()
                                If parts(1) = StringTable.CachedText57() Then
                                    provider.apikeyrequired = True
                                Else
                                    provider.apikeyrequired = False
                                End If
                                provider.TileStringRender()
                                MapProviderClassCollection.Add(provider, provider.Title & StringTable.CachedText58() & provider.MapType)
                                provider = Nothing
                        End Select
                    End If

                    If elevation IsNot Nothing Then
                        Dim fields As String() = line.Split(":"c)
                        Dim fieldKey As String = fields(0)
                        Select Case fieldKey
                            Case StringTable.CachedText45()
                                elevation.Title = fields(1)
                            Case StringTable.CachedText47()
                                elevation.domain = fields(1)
                                If fields.Count() > 2 Then
                                    elevation.domain = fields(1) & StringTable.CachedText55() & fields(2)
                                End If
                            Case StringTable.CachedText52()
                                elevation.apiKey = fields(1)
                            Case StringTable.CachedText54()
                                If fields(1) = StringTable.CachedText57() Then
                                    elevation.apikeyrequired = True
                                Else
                                    elevation.apikeyrequired = False
                                End If
                                MapElevationClassCollection.Add(elevation, elevation.Title)
                                elevation = Nothing
                        End Select
                    End If
            End Select
        End While
        Finally
        reader.Close()
        fs.Close()
        End Try
    End Sub

    Public Sub imagesLoad(resimadi As String, scale As Double)
        Try
            CallByName(CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText29(), CallType.Get), StringTable.CachedText59(), CallType.Get), StringTable.CachedText60(), CallType.Method)
            If CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText61(), CallType.Get), StringTable.CachedText62(), CallType.Get, resimadi) = False Then
                Dim imageInfo As InstalledImageStructure
                imageInfo = New InstalledImageStructure
                imageInfo.imageName = resimadi
                Dim bmp As Bitmap = CType(Image.FromFile(Application.StartupPath & StringTable.CachedText63() & resimadi), Bitmap)
                bmp.RotateFlip(RotateFlipType.Rotate180FlipX)
                imageInfo.image = bmp
                If CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText64(), CallType.Get), StringTable.CachedText35(), CallType.Get, imageInfo.imageName) = False Then
                    imageInfo.ID = DrawingSession.GetTextureID()
                    Gl.glGenTextures(1, imageInfo.ID)
                    CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText64(), CallType.Get), StringTable.CachedText65(), CallType.Method, imageInfo, imageInfo.imageName)
                    LoadTexture(bmp, imageInfo.ID)
                End If
                DrawingSession.activeImage = imageInfo.imageName
                Dim vertices(2) As PolylineVertex
                vertices(1).Location = New Vector(-22, -22, 0)
                vertices(2).Location = New Vector(22, 22, 0)
                CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText66(), CallType.Let, vertices)
                DrawingSession.ImageScaleFix = False
                DrawingSession.ImageOrigin = New Vector(0, 0, 0)
                DrawingSession.ImageScale = 1
                DrawingSession.ImageRatio = True
                DrawingSession.imageWidt_Height = bmp.Width / bmp.Height
                Dim selection As Object = CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText67(), CallType.Get)
                CallByName(CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText29(), CallType.Get), StringTable.CachedText59(), CallType.Get), StringTable.CachedText65(), CallType.Method, selection)
                Dim imageBlock As New Block()
                If resimadi.Contains(StringTable.CachedText68()) Then
                    resimadi = resimadi.Split("\"c)(1)
                    If resimadi.Contains(StringTable.CachedText19()) Then
                        resimadi = resimadi.Split("."c)(0)
                    End If
                End If
                imageBlock.Name = resimadi
                If CBool(CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText61(), CallType.Get), StringTable.CachedText69(), CallType.Get, imageBlock.Name)) Then
                    Exit Sub
                End If
                imageBlock.Origin = New Vector(0, 0, 0)
                For Each ptr As IntPtr In CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText29(), CallType.Get), StringTable.CachedText59(), CallType.Get)
                    Dim gch As GCHandle = GCHandle.FromIntPtr(ptr)
                    Dim ent As Entity = CType(gch.Target, Entity)
                    imageBlock.AddEntity(ent, New Vector(0, 0, 0))
                    ent._Layer.CollectionEntities.Remove(ent.Handle)
                    For Each evt As EventItem In CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText29(), CallType.Get), StringTable.CachedText70(), CallType.Get)
                        If evt.ObjeID = ent.Handle Then
                            CallByName(CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText29(), CallType.Get), StringTable.CachedText70(), CallType.Get), StringTable.CachedText71(), CallType.Method, evt.index.ToString())
                        End If
                    Next
                Next
                imageBlock.Fixscale = True
                imageBlock.FixsHeight = scale
                imageBlock.Draw()
                imageBlock.bboxupdate()
                CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText61(), CallType.Get), StringTable.CachedText65(), CallType.Method, imageBlock, imageBlock.Name)
                CallByName(CallByName(CallByName(DrawingSession.ActiveDoc1, StringTable.CachedText29(), CallType.Get), StringTable.CachedText59(), CallType.Get), StringTable.CachedText60(), CallType.Method)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
