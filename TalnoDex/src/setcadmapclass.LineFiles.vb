' Imports line-based map data files into the active drawing, and supports web map styling and
' selection export. Each import routine names a layer after the file, creating it with the next
' MaxLayerID when absent. It then reads the file line by line in code page 1254 (Windows Turkish).
' It converts each latitude/longitude pair to UTM easting and northing with DotNetCoords,
' subtracts a horizontal and vertical shift, and builds one entity per record with an id from
' GetGlID. The web section builds Google map style query strings and tile-type fragments from
' shared flags. The last function walks visible, unfrozen layers and turns selected block origins
' back into scaled coordinates.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Math
Imports System.Net.NetworkInformation

Imports ObjLib
Imports System.IO


Partial Public Class setcadmapclass

    ''' <summary>
    ''' Reads a comma-separated file whose records are either two-point lines tagged "AGG" or
    ''' multi-vertex polylines tagged "P". Records with any other tag in field 0 are skipped.
    ''' </summary>
    Public Sub OpenAGHAT(PATH1 As String)
        Dim count1 As Long = 0
        Dim reader As System.IO.StreamReader
        Dim stream1 As System.IO.FileStream
        Dim s1(), s11 As String
        Dim s2 As String
        Dim drMini As New Vector(yatayKaydir, dikeyKaydir, 0) ' merkez kaydırma değişkenleri values
        ' Raw coordinate fields hold integers scaled by 10^8, so 2912345678 becomes 29.12345678
        ' degrees after this factor.
        Dim olcek As Double = (0.00000001)
        Dim lineTypek As CizgiTipi = ActiveDoc1.lineTypes.bylayer
        Dim layer1 As Layers = Nothing

        Dim aad As String
        aad = System.IO.Path.GetFileNameWithoutExtension(PATH1)

        ' The layer key is the file name without extension, so re-importing the same file adds
        ' entities to the existing layer instead of creating a second one.
        If ActiveDoc1.layers.IsKeyStr(aad) = False Then
            layer1 = New Layers(aad, New AciColor(CShort(3)), False, False, True, lineTypek, LineWeight.Default)
            ' MaxLayerID is raised before it is read, so the new layer gets the next unused id and
            ' later layers keep counting from it.
            ActiveDoc1.MaxLayerID += 1
            layer1.GlID = CInt(ActiveDoc1.MaxLayerID)
            ActiveDoc1.layers.addKeyValue(layer1, layer1.Name)
        Else
            layer1 = ActiveDoc1.layers.PickMapStringProvider(aad)
        End If


        Dim satirs As New List(Of String)
        stream1 = New System.IO.FileStream(PATH1, IO.FileMode.Open)
        reader = New System.IO.StreamReader(stream1, System.Text.Encoding.GetEncoding(1254))
        Dim SecimTipi As Integer
        Dim ek_onay As Boolean
        While reader.Peek >= 0
            ' A limit of -1 keeps every field, including empty ones, so field positions stay
            ' fixed. A line with fewer fields than a case reads throws IndexOutOfRangeException.
            s1 = Split(reader.ReadLine, ",", -1)
            count1 = count1 + 1
            Select Case s1(0)
                Case "AGG"
                    ActiveDoc1.Selecting = True
                    s1(1).Replace(".", ",")
                    s1(2).Replace(".", ",")
                    s1(3).Replace(".", ",")
                    s1(4).Replace(".", ",")

                    ' Val always reads a period as the decimal point whatever the system culture,
                    ' and returns 0 for text with no leading number.
                    Dim cx1 As Double = Val(s1(1)) * olcek
                    Dim cy1 As Double = Val(s1(2)) * olcek

                    ' LatLng takes latitude first, so field 2 is latitude and field 1 is
                    ' longitude.
                    Dim coordLatLong As New DotNetCoords.LatLng(cy1, cx1)
                    Dim utm As DotNetCoords.UTMRef = coordLatLong.ToUtmRef()
                    Dim v01 As Vector = New Vector(utm.Easting, utm.Northing, 0)

                    ' The UTM point is moved by the class-level shift so drawing coordinates stay
                    ' small near the working area.
                    Dim v0 As Vector = New Vector(v01.X - yatayKaydir, v01.Y - dikeyKaydir)
                    cx1 = Val(s1(3)) * olcek
                    cy1 = Val(s1(4)) * olcek

                    Dim coordLatLong2 As New DotNetCoords.LatLng(cy1, cx1)
                    Dim utm2 As DotNetCoords.UTMRef = coordLatLong2.ToUtmRef()
                    Dim v02 As Vector = New Vector(utm2.Easting, utm2.Northing, 0)

                    Dim v = New Vector(v02.X - yatayKaydir, v02.Y - dikeyKaydir)
                    Dim gl1 As Integer

                    ' Each entity gets its own id from GetGlID before construction.
                    gl1 = GetGlID()
                    Dim sencop1 = New Line(v0, v, 1, gl1, layer1, New AciColor(256), lineTypek)
                    sencop1.regen()

                Case "P"
                    ek_onay = False
                    SecimTipi = 0

                    ' Field 1 gives the vertex count n. The vertex array has exactly n slots,
                    ' filled in file order by sdx0.
                    Dim say10 = CInt(s1(1))
                    Dim ild10(say10 - 1) As PolylineVertex
                    Dim sdx0 = 0
                    ' Vertex pairs start at field 32, longitude then latitude. For n = 3 the loop
                    ' runs i = 32, 34, 36 and reads fields 32 to 37.
                    For i = 32 To 32 + say10 * 2 - 1 Step 2
                        s1(i).Replace(".", ",")
                        s1(i + 1).Replace(".", ",")

                        Dim cx1 As Double = Val(s1(i)) * olcek
                        Dim cy1 As Double = Val(s1(i + 1)) * olcek

                        Dim coordLatLong As New DotNetCoords.LatLng(cy1, cx1)
                        Dim utm As DotNetCoords.UTMRef = coordLatLong.ToUtmRef()
                        Dim v01 As Vector = New Vector(utm.Easting, utm.Northing, 0)

                        ild10(sdx0).Location = New Vector(v01.X - yatayKaydir, v01.Y - dikeyKaydir)
                        sdx0 = sdx0 + 1
                    Next

                    Dim gl1 As Integer
                    gl1 = GetGlID()


                    Dim sencop2 = New PolyLineObj(EntityType.PolyLine, gl1, ild10, ek_onay, layer1, New AciColor(256), False, lineTypek)
                    ' When field 6 equals "Kapali", OzelRenk is set to 1 before regen, so the flag
                    ' is in place when the polyline is regenerated.
                    If s1(6) = "Kapali" Then
                        sencop2.OzelRenk = 1
                    End If
                    sencop2.regen()
                    sencop2 = Nothing
            End Select
        End While

        stream1.Close()
        reader.Close()

    End Sub
    ''' <summary>
    ''' Reads comma-separated "TRS" records, each giving one position in fields 1 and 2. It inserts
    ''' the block named by SembolAdi there, using scale 1 and no rotation.
    ''' </summary>
    Public Sub open_OGAGTRAFO(PATH1 As String, SembolAdi As String)
        Dim count1 As Long = 0

        Dim reader As System.IO.StreamReader
        Dim stream1 As System.IO.FileStream
        Dim s1(), s11 As String
        Dim s2 As String
        ' These locals share the names of the class-level shift values and hide them inside this
        ' method. Positions from this import are therefore offset by these fixed numbers, not by
        ' the current shift.
        Dim yatayKaydir As Double = 345306
        Dim dikeyKaydir As Double = 4523266
        Dim drMini As New Vector(yatayKaydir, dikeyKaydir, 0) ' merkez kaydırma değişkenleri values
        Dim olcek As Double = (0.00000001)
        Dim lineTypek As CizgiTipi = ActiveDoc1.LineTypes.ByLayer
        Dim layer1 As Layers = Nothing

        Dim aad As String
        aad = System.IO.Path.GetFileNameWithoutExtension(PATH1)

        If ActiveDoc1.layers.IsKeyStr(aad) = False Then
            ' New layers from this import are created magenta, with the W60 line weight.
            layer1 = New Layers(aad, New AciColor(1.0F, 0.0F, 1.0F), False, False, True, lineTypek, LineWeight.W60)
            ActiveDoc1.MaxLayerID += 1
            layer1.GlID = CInt(ActiveDoc1.MaxLayerID)
            ActiveDoc1.layers.addKeyValue(layer1, layer1.Name)
        Else
            layer1 = ActiveDoc1.layers.PickMapStringProvider(aad)
        End If


        Dim satirs As New List(Of String)
        stream1 = New System.IO.FileStream(PATH1, IO.FileMode.Open)
        reader = New System.IO.StreamReader(stream1, System.Text.Encoding.GetEncoding(1254))
        Dim SecimTipi As Integer
        Dim ek_onay As Boolean
        While reader.Peek >= 0
            s1 = Split(reader.ReadLine, ",", -1)
            count1 = count1 + 1
            Select Case s1(0)
                Case "TRS"
                    ActiveDoc1.Selecting = True
                    s1(1).Replace(".", ",")
                    s1(2).Replace(".", ",")
                    s1(3).Replace(".", ",")
                    s1(4).Replace(".", ",")

                    Dim cx1 As Double = Val(s1(1)) * olcek
                    Dim cy1 As Double = Val(s1(2)) * olcek

                    Dim coordLatLong As New DotNetCoords.LatLng(cy1, cx1)
                    Dim utm As DotNetCoords.UTMRef = coordLatLong.ToUtmRef()
                    Dim v01 As Vector = New Vector(utm.Easting, utm.Northing, 0)

                    Dim v0 As Vector = New Vector(v01.X - yatayKaydir, v01.Y - dikeyKaydir)
                    Dim gl1 As Integer

                    gl1 = GetGlID()
                    ' FixScale is set before regen so the insert is regenerated with it.
                    Dim sencop2 As New BlockInsert(v0, New Vector(1, 1, 1), New Vector(0, 0, 0), SembolAdi, gl1, layer1, New AciColor(256), lineTypek, -1)
                    sencop2.FixScale = 4
                    sencop2.regen()

            End Select
        End While

        stream1.Close()
        reader.Close()

    End Sub
    ''' <summary>
    ''' Reads semicolon-separated rows. Field 1 is a point count, fields 3 and 4 are a coordinate
    ''' pair, and colors1 colours every point created.
    ''' </summary>
    Public Sub OpenTASKS(PATH1 As String, colors1 As AciColor)
        Dim drMini As New Vector(yatayKaydir, dikeyKaydir, 0) ' merkez kaydırma değişkenleri values

        Dim lineTypek As CizgiTipi = ActiveDoc1.lineTypes.bylayer
        Dim layer1 As Layers = Nothing

        Dim aad As String
        aad = System.IO.Path.GetFileNameWithoutExtension(PATH1)

        If ActiveDoc1.layers.IsKeyStr(aad) = False Then
            layer1 = New Layers(aad, New AciColor(CShort(3)), False, False, True, lineTypek, 211)
            ActiveDoc1.MaxLayerID += 1
            layer1.GlID = CInt(ActiveDoc1.MaxLayerID)
            ActiveDoc1.layers.addKeyValue(layer1, layer1.Name)
        End If
        ' The layer is looked up after the optional creation, so both new and existing layers are
        ' used the same way.
        Dim MPuse As Object = ActiveDoc1.layers.PickMapStringProvider(aad)

        Dim satirs As New List(Of String)
        Dim stream1 As System.IO.FileStream = New System.IO.FileStream(PATH1, IO.FileMode.Open)
        Dim reader As System.IO.StreamReader = New System.IO.StreamReader(stream1, System.Text.Encoding.GetEncoding(1254))
        While reader.Peek >= 0
            ' A non-numeric field 1 gives 0 through Val, so only the single base point is drawn
            ' for that row.
            Dim s1 As String() = Split(reader.ReadLine, ";", -1)
            Dim point_num As Integer = CInt(Val(s1(1)))

            ' Rows with an empty field 3 produce no points.
            If s1(3) <> "" Then
                ' Assigning a string to Double converts with the current culture, unlike Val in
                ' the other importers. Text that cannot be parsed throws.
                Dim cx1 As Double = s1(3)
                Dim cy1 As Double = s1(4)

                ' Here field 3 goes in as latitude and field 4 as longitude, the opposite field
                ' order to the comma-separated importers.
                Dim coordLatLong As New DotNetCoords.LatLng(cx1, cy1)
                Dim utm As DotNetCoords.UTMRef = coordLatLong.ToUtmRef()
                Dim v01 As Vector = New Vector(utm.Easting, utm.Northing, 0) - drMini
                ' After the shift, the point is rotated about the Z axis by 1.2 degrees (about
                ' 0.0209 radians).
                Dim v11 As Vector = RotateVectorEksende(v01, New Vector(0, 0, 1), Math.PI / 180 * 1.2)
                Dim gl1 As Integer
                gl1 = GetGlID()
                Dim pnte = New PointEnt(v11, 0, gl1, MPuse, colors1, -1)
                pnte.regen()

                ' Extra points are scattered at random offsets of 0 to 100 in X and Y, and 1 in Z,
                ' from the base point. A count of 4 draws the base point plus three scattered
                ' ones; counts of 0 or 1 draw only the base point.
                For ii = 2 To point_num
                    Dim v1 = v11 + New Vector(100 * Rnd(), 100 * Rnd(), 1)
                    gl1 = GetGlID()
                    Dim pnte1 = New PointEnt(v1, 0, gl1, MPuse, colors1, -1)
                    pnte1.regen()
                Next
            End If

        End While
        stream1.Close()
        reader.Close()

    End Sub

#Region "Web Stilleri"

#Region "Web Map Url Functions"

    ''' <summary>
    ''' Rebuilds the shared style_string for the road map provider from the shared visibility flags
    ''' and MapStyle. Titles other than "GoogleRoadMap" leave it untouched.
    ''' </summary>
    Public Shared Sub MapUrlUpdate(MapProvider1 As MapProviderClass)
        ' Nothing is changed when no network interface is available.
        If (NetworkInterface.GetIsNetworkAvailable()) Then

            Try
                Select Case MapProvider1.Title

                    Case "GoogleRoadMap"
                        ' TileTextureIds is cleared before the style string is rebuilt.
                        TileTextureIds.Clear()

                        ' Starting from an empty string means each call reflects only the current
                        ' flags, never an earlier call's fragments.
                        style_string = ("")
                        If (Not style_roads) Then
                            style_string += ("&style=element:geometry%7Cvisibility:off")
                        End If

                        If (Not style_Landmarks) Then
                            style_string += ("&style=feature:landmark%7Celement:geometry%7Cvisibility:off")
                        End If

                        If (Not style_labels) Then
                            style_string += ("&style=element:labels%7Cvisibility:off")
                        End If

                        ' Each theme appends a fixed run of style parameters, where %7C is the
                        ' URL-encoded pipe separator. "standard" and unmatched names add nothing
                        ' beyond the visibility fragments.
                        Select Case MapStyle
                            Case "standard"
                            Case "subtle-gray"
                                style_string += ("&style=feature:water%7Celement:geometry%7Cvisibility:on%7Clightness:100%7Csaturation:100|lightness:-11)&style=feature:landscape%7Celement:geometry%7Clightness:65%7Cvisibility:on&style=feature:poi%7Celement:geometry%7Clightness:51%7Cvisibility:simplified&style=feature:road.highway%7Celement:geometry%7Csaturation:-100%7Clightness:30%7Cvisibility:on&style=feature:road.arterial%7Celement:geometry%7Csaturation:-100%7Clightness:40%7Cvisibility:on&style=feature:road.local%7Celement:geometry%7Csaturation:-100%7Clightness:52%7Cvisibility:on&style=feature:transit%7Csaturation:-100%7Clightness:37%7Cvisibility:on&style=feature:administrative.province%7Cvisibility:off&style=feature:water%7Celement:labels%7Csaturation:-100%7Clightness:-25%7Cvisibility:on&style=feature:landscape%7Celement:labels%7Csaturation:-100|lightness:14")
                            Case "at-night"
                                style_string += ("&style=element:geometry%7Ccolor:0x242f3e&style=element:labels.text.stroke%7Ccolor:0x242f3e&style=element:labels.text.fill%7Ccolor:0x746855&style=feature:administrative.locality%7Celement:labels.text.fill%7Ccolor:0xd59563&style=feature:poi%7Celement:labels.text.fill%7Ccolor:0xd59563&style=feature:poi.park%7Celement:geometry%7Ccolor:0x263c3f&style=feature:poi.park%7Celement:labels.text.fill%7Ccolor:0x6b9a76&style=feature:road%7Celement:geometry%7Ccolor:0x38414e&style=feature:road%7Celement:geometry.stroke%7Ccolor:0x212a37&style=feature:road%7Celement:labels.text.fill%7Ccolor:0x9ca5b3&style=feature:road.highway%7Celement:geometry%7Ccolor:0x746855&style=feature:road.highway%7Celement:geometry.stroke%7Ccolor:0x1f2835&style=feature:road.highway%7Celement:labels.text.fill%7Ccolor:0xf3d19c&style=feature:transit%7Celement:geometry%7Ccolor:0x2f3948&style=feature:transit.station%7Celement:labels.text.fill%7Ccolor:0xd59563&style=feature:water%7Celement:geometry%7Ccolor:0x17263c&style=feature:water%7Celement:labels.text.fill%7Ccolor:0x515c6d&style=feature:water%7Celement:labels.text.stroke%7Ccolor:0x17263c")
                            Case "black-white"
                                style_string += ("&style=element:geometry%7Ccolor:0x212121&style=element:labels.icon%7Cvisibility:off&style=element:labels.text.fill%7Ccolor:0x757575&style=element:labels.text.stroke%7Ccolor:0x212121&style=feature:administrative%7Celement:geometry%7Ccolor:0x757575&style=feature:administrative.country%7Celement:labels.text.fill%7Ccolor:0x9e9e9e&style=feature:administrative.locality%7Celement:labels.text.fill%7Ccolor:0xbdbdbd&style=feature:poi%7Celement:labels.text.fill%7Ccolor:0x757575&style=feature:poi.park%7Celement:geometry%7Ccolor:0x181818&style=feature:poi.park%7Celement:labels.text.fill%7Ccolor:0x616161&style=feature:poi.park%7Celement:labels.text.stroke%7Ccolor:0x1b1b1b&style=feature:road%7Celement:geometry.fill%7Ccolor:0x2c2c2c&style=feature:road%7Celement:labels.text.fill%7Ccolor:0x8a8a8a&style=feature:road.arterial%7Celement:geometry%7Ccolor:0x373737&style=feature:road.highway%7Celement:geometry%7Ccolor:0x3c3c3c&style=feature:road.highway.controlled_access%7Celement:geometry%7Ccolor:0x4e4e4e&style=feature:road.local%7Celement:labels.text.fill%7Ccolor:0x616161&style=feature:transit%7Celement:labels.text.fill%7Ccolor:0x757575&style=feature:water%7Celement:geometry%7Ccolor:0x000000&style=feature:water%7Celement:labels.text.fill%7Ccolor:0x3d3d3d")
                            Case Global.Resources.StringTable.CachedText267()
                                style_string += (Global.Resources.StringTable.CachedText272())
                            Case Global.Resources.StringTable.CachedText268()
                                style_string += (Global.Resources.StringTable.CachedText273())
                            Case Else
                        End Select

                End Select

            Catch e As Exception
            End Try

        End If


    End Sub

    Public Shared Sub MapGetUrl(ActiveMapProvider As MapProviderClass)
    End Sub

    ''' <summary>
    ''' Returns a tile-type URL fragment chosen by the shared MapProvider value, not by the
    ''' parameter. Providers not listed get an empty string.
    ''' </summary>
    Private Shared Function BuildMapUrl(ByVal d As MapProviderClass) As String
        Dim lat As Double, lng As Double
        setcadmapclass.PixelXYToLatLong(panx, pany, CInt(zoom), lat, lng)
        Dim NW = ""
        ' The three listed Google providers share "!2e2", and "GoogleTerrain" gets "!2e4".
        Select Case MapProvider
            Case "GoogleCharts", "GoogleSatellite", "GoogleHybrid"
                NW = "!2e2"

            Case "GoogleTerrain"
                NW = "!2e4"

        End Select
        Return NW
    End Function

#End Region

#End Region
    ''' <summary>
    ''' Returns the origins of selected block inserts on visible, unfrozen layers as scaled
    ''' coordinates. The first selected block whose name contains "skyuass_nw" always comes first
    ''' when one exists.
    ''' </summary>
    Public Shared Function Map_get_selected_points() As List(Of Vector)
        Dim selpts As New List(Of Vector)

        ' The first pass looks only for a block name containing "skyuass_nw" and stops at the
        ' first match. If several are selected, only the one met first in layer and entity order
        ' is kept.
        For Each lay1 As Layers In ActiveDoc1.layers.collect
            If lay1.IsVisible And lay1.isFrozen = False Then
                For Each eptr In lay1.CollectionEntities
                    ' Layer collections hold GCHandle pointers, and FromIntPtr recovers the entity
                    ' object each one refers to.
                    Dim obj1 As Entity = GCHandle.FromIntPtr(eptr).Target

                    If obj1.Selected = True And obj1.Type = EntityType.Block Then
                        Dim bi = CType(obj1, BlockInsert)
                        ' Drawing coordinates are divided by the axis scale, the kaydirvec shift
                        ' is added back, and the result is divided by 10^8. This is the inverse of
                        ' the 10^-8 factor the importers apply.
                        Dim x = (bi.origin.X / yatayscale + kaydirvec.x) / 100000000
                        Dim y = (bi.origin.y / dikeyscale + kaydirvec.y) / 100000000
                        Dim origin_new As New Vector(x, y)
                        If bi.blok1.name.contains("skyuass_nw") Then
                            selpts.Add(origin_new)
                            GoTo c8
                        End If
                    End If
                Next
            End If


        Next
' Reached either by the jump after a match or by falling through when no "skyuass_nw" block is
' selected. In the second case the list holds only ordinary blocks.
c8:
        For Each lay1 As Layers In ActiveDoc1.layers.collect
            If lay1.IsVisible And lay1.isFrozen = False Then
                For Each eptr In lay1.CollectionEntities
                    Dim obj1 As Entity = GCHandle.FromIntPtr(eptr).Target

                    If obj1.Selected = True And obj1.Type = EntityType.Block Then
                        Dim bi = CType(obj1, BlockInsert)
                        ' Blocks whose name contains "skyuass_nw" are excluded here, so none of
                        ' them appears twice. Extra selected ones beyond the first do not appear
                        ' at all.
                        If Not bi.blok1.name.contains("skyuass_nw") Then
                            Dim x = (bi.origin.X / yatayscale + kaydirvec.x) / 100000000
                            Dim y = (bi.origin.y / dikeyscale + kaydirvec.y) / 100000000
                            Dim origin_new As New Vector(x, y)
                            selpts.Add(origin_new)
                        End If
                    End If
                Next
            End If
        Next
        ' An empty list means no block on a visible, unfrozen layer was selected.
        Return selpts
    End Function

End Class
