' Converts between latitude/longitude, pixel and tile coordinates on a Web Mercator tile grid, and
' imports colon-separated line, polyline and symbol records from text files into the active
' drawing. The three importers follow one pattern. Each fetches the document's line type through
' CallByName and adds a layer named after the file if none exists. It then reads the file line by
' line in code page 1254 and dispatches on the first field. Every record becomes an entity with a
' fresh GlID from DrawingSession.GetGlID and is regenerated at once. OpenOGHAT reads projected
' coordinates, while the other two read scaled latitude/longitude and project them to UTM.
Imports System.IO
Imports ObjLib
Imports DotNetCoords

Partial Public Class setcadmapclass_itrf


    Public Function MapScale(ByVal latitude As Double, ByVal levelOfDetail As Integer, ByVal screenDpi As Integer) As Double
        ' Dividing dpi by 0.0254 metres per inch gives screen dots per metre, so the result is the
        ' scale denominator. For example, 1 m per pixel at 96 dpi gives about 3779.5, i.e.
        ' 1:3779.5.
        Return GroundResolution(latitude, levelOfDetail) * screenDpi / 0.0254
    End Function

    Public Shared Sub LatLongToPixelXY(ByVal latitude As Double, ByVal longitude As Double, ByVal levelOfDetail As Integer, ByRef pixelX As Long, ByRef pixelY As Long)
        ' Beyond about ±85.0511 degrees the Mercator y value runs past the square map, and at ±90
        ' the log below would divide by zero.
        latitude = Clamp(latitude, -85.05112878, 85.05112878)
        longitude = Clamp(longitude, -180, HalfTurnDegrees)
        Dim x As Double = (longitude + HalfTurnDegrees) / 360
        Dim sinLatitude As Double = Math.Sin(latitude * Math.PI / HalfTurnDegrees)
        ' This is the Mercator y, normalised so the equator lands at 0.5. For example, latitude 0
        ' gives sinLatitude 0 and log(1) = 0, so y = 0.5 and pixelY is the middle row, mapSize/2.
        Dim y As Double = 0.5 - Math.Log((1 + sinLatitude) / (1 - sinLatitude)) / (4 * Math.PI)
        Dim mapSize As UInteger = CUInt(MapSizeCalc(levelOfDetail))
        ' CLng rounds to the nearest pixel. The clamp keeps both results
        ' inside 0..mapSize-1, even at longitude 180.
        pixelX = CLng(Clamp(x * mapSize, 0, mapSize - 1))
        pixelY = CLng(Clamp(y * mapSize, 0, mapSize - 1))
    End Sub

    Public Shared Sub PixelXYToLatLong(ByVal pixelX As Integer, ByVal pixelY As Integer, ByVal levelOfDetail As Integer, ByRef latitude As Double, ByRef longitude As Double)
        Dim mapSize As Double = MapSizeCalc(levelOfDetail)
        ' Clamping first keeps x in -0.5 up to just under 0.5. The longitude below therefore stays
        ' in -180 up to just under 180.
        Dim x As Double = (Clamp(pixelX, 0, mapSize - 1) / mapSize) - 0.5
        Dim y As Double = 0.5 - (Clamp(pixelY, 0, mapSize - 1) / mapSize)
        ' This inverts the Mercator y. The centre row gives y = 0, Atan(Exp(0)) = π/4, and 90 - 90
        ' = 0 degrees latitude.
        latitude = 90 - 360 * Math.Atan(Math.Exp(-y * 2 * Math.PI)) / Math.PI
        longitude = 360 * x
    End Sub

    Public Sub PixelXYToTileXY(ByVal pixelX As Integer, ByVal pixelY As Integer, ByRef tileX As Integer, ByRef tileY As Integer)
        ' Integer division truncates, so pixels 0 to TileSize-1 fall in tile 0. Negative pixels
        ' truncate toward zero rather than down.
        tileX = pixelX \ TileSize
        tileY = pixelY \ TileSize
    End Sub

    Public Shared Sub TileXYToPixelXY(ByVal tileX As Integer, ByVal tileY As Integer, ByRef pixelX As Integer, ByRef pixelY As Integer)
        ' The result is the top-left pixel of the tile, not the pixel that was passed to
        ' PixelXYToTileXY.
        pixelX = tileX * TileSize
        pixelY = tileY * TileSize
    End Sub

    Public Sub OpenOGHAT(ByVal PATH1 As String)
        Dim SKALA As Double = 1
        'CİZGİ TİPİNİ BELİRLİYORUM
        Dim cizgitipi As CizgiTipi = CallByName(CallByName(DrawingSession.ActiveDoc1, Resources.StringTable.CachedText29(), CallType.Get), Resources.StringTable.CachedText108(), CallType.Get)
        Dim lyr As Layers = Nothing
        Dim layerCatch As String = System.IO.Path.GetFileNameWithoutExtension(PATH1)
        ' A new layer is built only when no layer carries the file's base name. LayerSayisi is
        ' incremented first so the layer's GlID equals the updated count.
        If CallByName(DrawingSession.ActiveDoc1, Resources.StringTable.CachedText29(), CallType.Get).layers.LayerExist(layerCatch) = False Then
            lyr = New Layers(layerCatch, New AciColor(5), False, False, True, cizgitipi, 60, True)
            DrawingSession.ActiveDoc1.LayerSayisi += 1
            lyr.GlID = DrawingSession.ActiveDoc1.LayerSayisi
            CallByName(DrawingSession.ActiveDoc1, Resources.StringTable.CachedText29(), CallType.Get).layers.AddLayer(lyr, lyr.Name)
        End If

        ' The reader decodes with code page 1254. The Finally block below closes the stream and
        ' reader even when parsing throws.
        Dim fs As New FileStream(PATH1, FileMode.Open)
        Dim sr As New StreamReader(fs, System.Text.Encoding.GetEncoding(1254))
        Try

        While sr.Peek >= 0
            Dim field() As String = Split(sr.ReadLine, ":")

            ' Record types other than LINE and LWPOLYLINE are skipped silently.
            Select Case field(0)
                Case "LINE"
                    DrawingSession.ActiveDoc1.currentcoordinatetype = 1
                    ' CDbl parses using the current culture. Replacing '.' with ',' means the
                    ' numbers parse when the culture uses a decimal comma.
                    field(1) = field(1).Replace(".", ",")
                    field(2) = field(2).Replace(".", ",")
                    field(3) = field(3).Replace(".", ",")
                    field(4) = field(4).Replace(".", ",")
                    Dim p1 As New Vector(CDbl(field(1)), CDbl(field(2)), 0)
                    ' Each point is shifted by kaydirvec and then scaled per axis by yatayscale
                    ' and dikeyscale, in that order.
                    Dim ptemp1 As Vector = p1 - kaydirvec
                    ptemp1.X *= yatayscale
                    ptemp1.Y *= dikeyscale
                    Dim p2 As New Vector(CDbl(field(3)) * SKALA, CDbl(field(4)) * SKALA, 0)
                    Dim ptemp2 As Vector = p2 - kaydirvec
                    ptemp2.X *= yatayscale
                    ptemp2.Y *= dikeyscale
                    Dim glid As Integer
                    ' A new GlID is taken for every entity, so each record uses up exactly one ID.
                    glid = DrawingSession.GetGlID()
                    Dim lin As New Line(ptemp1, ptemp2, 1, glid, lyr, New AciColor(256), cizgitipi, -1)
                    lin.regen()

                Case "LWPOLYLINE"
                    Dim kapalimi As Boolean = False
                    Dim DOBJ As Boolean = False
                    Dim AP As Integer = 0
                    Dim VNO As Integer = CInt(field(1))
                    ' field(1) holds the vertex count. A count of 0 creates an empty array and the
                    ' loop below does not run.
                    Dim ptslist(VNO - 1) As PolylineVertex
                    ' Vertex pairs start at field 41, x then y. For example, VNO = 3 reads fields
                    ' 41/42, 43/44 and 45/46.
                    For i = 41 To 41 + (VNO * 2) - 1 Step 2
                        field(i) = field(i).Replace(".", ",")
                        field(i + 1) = field(i + 1).Replace(".", ",")
                        Dim p2 As New Vector(CDbl(field(i)) * SKALA, CDbl(field(i + 1)) * SKALA, 0)
                        Dim p1a As Vector = p2 - kaydirvec
                        p1a.X *= yatayscale
                        p1a.Y *= dikeyscale
                        ptslist(AP).Location = p1a
                        AP += 1
                    Next
                    Dim glid As Integer
                    glid = DrawingSession.GetGlID()
                    Dim poly As New PolyLineObj(3, glid, ptslist, kapalimi, lyr, New AciColor(256), DOBJ, cizgitipi, -1)
                    ' A "1" in field 6 sets OzelRenk on the polyline before it is regenerated.
                    If field(6) = "1" Then poly.OzelRenk = 1
                    poly.regen()
                    poly = Nothing
            End Select
        End While
        Finally
        fs.Close()
        sr.Close()
        End Try
    End Sub

    Public Sub OpenAGHAT(ByVal PATH1 As String)
        Dim SKALA As Double = 0.00000001
        'CİZGİ TİPİNİ BELİRLİYORUM
        Dim cizgitipi As CizgiTipi = CallByName(CallByName(DrawingSession.ActiveDoc1, Resources.StringTable.CachedText29(), CallType.Get), Resources.StringTable.CachedText108(), CallType.Get)
        Dim lyr As Layers = Nothing
        Dim layerCatch As String = System.IO.Path.GetFileNameWithoutExtension(PATH1)
        If CallByName(DrawingSession.ActiveDoc1, Resources.StringTable.CachedText29(), CallType.Get).layers.LayerExist(layerCatch) = False Then
            lyr = New Layers(layerCatch, New AciColor(3), False, False, True, cizgitipi, -3, True)
            DrawingSession.ActiveDoc1.LayerSayisi += 1
            lyr.GlID = DrawingSession.ActiveDoc1.LayerSayisi
            CallByName(DrawingSession.ActiveDoc1, Resources.StringTable.CachedText29(), CallType.Get).layers.AddLayer(lyr, lyr.Name)
        End If

        Dim fs As New FileStream(PATH1, FileMode.Open)
        Dim sr As New StreamReader(fs, System.Text.Encoding.GetEncoding(1254))
        Try

        While sr.Peek >= 0
            Dim field() As String = Split(sr.ReadLine, ":")

            Select Case field(0)
                Case "LINE1"
                    DrawingSession.ActiveDoc1.currentcoordinatetype = 1
                    field(1).Replace(".", ",")
                    field(2).Replace(".", ",")
                    field(3).Replace(".", ",")
                    field(4).Replace(".", ",")
                    ' Val always reads '.' as the decimal point and ignores culture. Field 2 is
                    ' latitude and field 1 is longitude, both multiplied by SKALA. For example,
                    ' 4100000000 becomes 41 degrees.
                    Dim LL As New LatLng(Val(field(2)) * SKALA, Val(field(1)) * SKALA)
                    ' DotNetCoords projects the point to UTM. Easting and northing, minus
                    ' yatayKaydir and dikeyKaydir, become the drawing coordinates.
                    Dim UT As UTMRef = LL.ToUtmRef
                    Dim UTT As New Vector(UT.Easting, UT.Northing, 0)
                    Dim ptemp1 As New Vector(UTT.X - yatayKaydir, UTT.Y - dikeyKaydir, 0)

                    LL = New LatLng(Val(field(4)) * SKALA, Val(field(3)) * SKALA)
                    UT = LL.ToUtmRef
                    UTT = New Vector(UT.Easting, UT.Northing, 0)
                    Dim ptemp2 As New Vector(UTT.X - yatayKaydir, UTT.Y - dikeyKaydir, 0)

                    Dim glid As Integer
                    glid = DrawingSession.GetGlID()
                    Dim lin As New Line(ptemp1, ptemp2, 1, glid, lyr, New AciColor(256), cizgitipi, 60)
                    lin.regen()

                Case "LWPOLYLINE1"
                    Dim kapalimi As Boolean = False
                    Dim DOBJ As Boolean = False
                    Dim AP As Integer = 0
                    Dim VNO As Integer = CInt(field(1))
                    Dim ptslist(VNO - 1) As PolylineVertex
                    ' Vertex pairs start at field 32, longitude first and latitude second. Each
                    ' vertex is projected to UTM and shifted the same way as LINE1 points.
                    For i = 32 To 32 + (VNO * 2) - 1 Step 2
                        field(i).Replace(".", ",")
                        field(i + 1).Replace(".", ",")
                        Dim LL As New LatLng(Val(field(i + 1)) * SKALA, Val(field(i)) * SKALA)
                        Dim UT As UTMRef = LL.ToUtmRef
                        Dim UTT As New Vector(UT.Easting, UT.Northing, 0)
                        Dim p1a As New Vector(UTT.X - yatayKaydir, UTT.Y - dikeyKaydir, 0)
                        ptslist(AP).Location = p1a
                        AP += 1
                    Next
                    Dim glid As Integer
                    glid = DrawingSession.GetGlID()
                    Dim poly As New PolyLineObj(3, glid, ptslist, kapalimi, lyr, New AciColor(256), DOBJ, cizgitipi, -1)
                    If field(6) = "1" Then poly.OzelRenk = 1
                    poly.regen()
                    poly = Nothing
            End Select
        End While
        Finally
        fs.Close()
        sr.Close()
        End Try
    End Sub

    Public Sub open_OGAGTRAFO(ByVal PATH1 As String, ByVal SembolAdi As String)
        ' These local offsets replace the class's yatayKaydir and dikeyKaydir for symbol
        ' placement.
        Dim KayVecX As Double = 345306
        Dim KayVecy As Double = 4523266
        Dim SKALA As Double = 0.00000001
        'CİZGİ TİPİNİ BELİRLİYORUM
        Dim cizgitipi As CizgiTipi = CallByName(CallByName(DrawingSession.ActiveDoc1, Resources.StringTable.CachedText29(), CallType.Get), Resources.StringTable.CachedText108(), CallType.Get)
        Dim lyr As Layers = Nothing
        Dim layerCatch As String = System.IO.Path.GetFileNameWithoutExtension(PATH1)
        If CallByName(DrawingSession.ActiveDoc1, Resources.StringTable.CachedText29(), CallType.Get).layers.LayerExist(layerCatch) = False Then
            lyr = New Layers(layerCatch, New AciColor(1, 0, 1), False, False, True, cizgitipi, 60, True)
            DrawingSession.ActiveDoc1.LayerSayisi += 1
            lyr.GlID = DrawingSession.ActiveDoc1.LayerSayisi
            CallByName(DrawingSession.ActiveDoc1, Resources.StringTable.CachedText29(), CallType.Get).layers.AddLayer(lyr, lyr.Name)
        End If

        Dim fs As New FileStream(PATH1, FileMode.Open)
        Dim sr As New StreamReader(fs, System.Text.Encoding.GetEncoding(1254))
        Try

        While sr.Peek >= 0
            Dim field() As String = Split(sr.ReadLine, ":")

            Select Case field(0)
                Case "OG_AG_TRAFO"
                    DrawingSession.ActiveDoc1.currentcoordinatetype = 1
                    field(1).Replace(".", ",")
                    field(2).Replace(".", ",")
                    field(3).Replace(".", ",")
                    field(4).Replace(".", ",")
                    ' As in OpenAGHAT, field 2 is latitude and field 1 is longitude, scaled by
                    ' SKALA before UTM projection.
                    Dim LL As New LatLng(Val(field(2)) * SKALA, Val(field(1)) * SKALA)
                    Dim UT As UTMRef = LL.ToUtmRef
                    Dim UTT As New Vector(UT.Easting, UT.Northing, 0)
                    Dim ptemp1 As New Vector(UTT.X - KayVecX, UTT.Y - KayVecy, 0)

                    Dim glid As Integer
                    glid = DrawingSession.GetGlID()
                    ' The symbol is inserted by the name in SembolAdi, with unit scale (1,1,1) and
                    ' a zero vector as the third argument.
                    Dim lin As New BlockInsert(ptemp1, New Vector(1, 1, 1), New Vector(0, 0, 0), SembolAdi, glid, lyr, New AciColor(256), cizgitipi, -1)
                    ' fixscale is set before regen so the regenerated block already uses it.
                    lin.fixscale = 4
                    lin.regen()

            End Select
        End While
        Finally
        fs.Close()
        sr.Close()
        End Try
    End Sub

End Class
