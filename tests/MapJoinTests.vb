Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports TalnoDex

''' <summary>
''' The web map as the program joins it: started by Program.Baslat (providers from MapProviders.ini),
''' run from the main window's map tool strip against the local map services (stubs/MapServer).
''' </summary>
Public Class MapJoinTests

    Private Shared sunucu As MapServer.HaritaSunucusu

    ''' <summary>The local map services, started once for the tests that call them.</summary>
    Private Shared Sub SunucuHazir()
        If sunucu IsNot Nothing Then Return
        sunucu = New MapServer.HaritaSunucusu(MapServer.HaritaSunucusu.VarsayilanPort, MapServer.HaritaSunucusu.VarsayilanIzgara)
        sunucu.Baslat()
    End Sub

    ''' <summary>Starts the program as Main does, before any document exists, so the map loads its providers.</summary>
    Private Shared Function Baslat() As MainForm
        ' The program reads MapProviders.ini from the start folder, here the test host's.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MapProviders.ini"),
                     IO.Path.Combine(Application.StartupPath, "MapProviders.ini"), True)
        Class1.ActiveDoc1 = Nothing
        Return Program.Baslat()
    End Function

    Private Shared Function Arac(anaForm As MainForm, ad As String) As ToolStripItem
        Dim cubuk = CType(anaForm.Controls.Find("MapToolStrip", True).Single(), ToolStrip)
        Dim ogeler = cubuk.Items.Cast(Of ToolStripItem)().Concat(cubuk.Items.OfType(Of ToolStripDropDownItem)().SelectMany(Function(d) d.DropDownItems.Cast(Of ToolStripItem)()))
        Return ogeler.Single(Function(o) o.Name = ad)
    End Function

    Private Shared Function Durum(anaForm As MainForm) As String
        Return CType(anaForm.Controls.Find("StatusStrip1", True).Single(), StatusStrip).Items("HaritaDurumLabel").Text
    End Function

    ''' <summary>Closes the message boxes that open until the returned timer is disposed.</summary>
    Private Shared Function MesajlariKapat() As Timer
        Dim once As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso Not once.Contains(x)).ToList()
                                   f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function Nesneler(lay As Layers) As List(Of Object)
        Return lay.CollectionEntities.Select(Function(h) GCHandle.FromIntPtr(h).Target).ToList()
    End Function

    ''' <summary>The start reads the providers; picking the map type makes that provider the map's.</summary>
    <Fact>
    Public Sub Start_LoadsProvidersAndMapTypeSelectsOne()
        Dim anaForm = Baslat()
        Try
            Dim tur = CType(Arac(anaForm, "ToolStripComboBoxMapType"), ToolStripComboBox)
            Assert.Equal({"Yerel,Yol"}, tur.Items.Cast(Of String)().ToArray())
            Assert.Equal("Google", setcadmapclass.ActiveElevationProvider.Title)
            Assert.Equal("http://127.0.0.1:18093/maps/api/elevation/", setcadmapclass.ActiveElevationProvider.domain)

            tur.SelectedIndex = 0

            Assert.Equal("Yerel", setcadmapclass.ActiveMapProvider.Title)
            Assert.Equal("127.0.0.1:18093", setcadmapclass.ActiveMapProvider.domain)
            Assert.Equal("Yerel,Yol", anaForm.Document.SnapModeOption)
        Finally
            anaForm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Yükseklik gives a selected polyline's vertices the provider's heights; Profil draws distance
    ''' (metres along the line) against height, with a vertical line at each vertex.
    ''' </summary>
    <Fact>
    Public Sub Elevation_FillsVertexHeightsAndProfileDrawsDistanceAgainstHeight()
        SunucuHazir()
        Dim anaForm = Baslat()
        Try
            Dim doc = anaForm.Document
            Dim sifir As Layers = doc.Layers("0")
            Dim kose(2) As PolylineVertex
            kose(0).Location = New Vector(0, 0)
            kose(1).Location = New Vector(400, 0)
            kose(2).Location = New Vector(800, 300)
            Dim hat As New PolyLineObj(EntityType.PolyLine, Class1.GetGlID(), kose, False, sifir, New AciColor(256), False, doc.CurrentLinetype)
            hat.Selected = True
            Using kapatici = MesajlariKapat()
                Arac(anaForm, "YukseklikButton").PerformClick()
                Assert.Equal({127.0, 238.0, 148.0}, hat.Points.Select(Function(p) p.Location.Z).ToArray())
                Arac(anaForm, "ProfilButton").PerformClick()
            End Using
            Dim yeni = Nesneler(sifir).Skip(1).ToList()
            Dim profil = yeni.OfType(Of PolyLineObj).Single()
            Dim beklenen = {New Vector(0, 127), New Vector(421.269, 238), New Vector(938.515, 148)}
            For i = 0 To 2
                Assert.Equal(beklenen(i).X, profil.Points(i).Location.X, 3)
                Assert.Equal(beklenen(i).Y, profil.Points(i).Location.Y, 6)
            Next
            Assert.Equal(beklenen.Select(Function(v) v.X).ToArray(), yeni.OfType(Of Line).Select(Function(l) Math.Round(l.StartPt.X, 3)).ToArray())
        Finally
            anaForm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rota asks for a route through the selected symbols (start marker first): metres and seconds
    ''' come back summed over the legs, the status line shows km|min and the route is drawn on its layer.
    ''' </summary>
    <Fact>
    Public Sub Route_ThroughSelectedSymbolsGivesDistanceTimeAndLine()
        SunucuHazir()
        Dim anaForm = Baslat()
        Try
            Dim doc = anaForm.Document
            Dim sifir As Layers = doc.Layers("0")
            Dim sembol As New Block With {.Name = "DIREK", .Scale = New Vector(1, 1, 1)}
            sembol.AddEntity(New Line(New Vector(0, 0), New Vector(1, 0), 0, 0, sifir, New AciColor(256), doc.CurrentLinetype), New Vector(0, 0))
            doc.Blocks.Add(sembol, sembol.Name)
            For Each p In {New Vector(0, 0), New Vector(400, 300), New Vector(800, 0)}
                Dim bi As New BlockInsert(p, New Vector(1, 1, 1), New Vector(0, 0, 0), "DIREK", Class1.GetGlID(), sifir, New AciColor(256), doc.CurrentLinetype, LineWeight.ByLayer)
                bi.Selected = True
            Next

            ' The reply's numbers are read with a comma decimal sign, as in Turkish.
            KulturIle("tr-TR", Sub() Arac(anaForm, "RotaButton").PerformClick())

            Dim rota = anaForm.aMap.getRoute
            Assert.Equal(1034.0, rota.setDistance)
            Assert.Equal(74.0, rota.setTime)
            Assert.Equal("Rota: 1,03|1,23", Durum(anaForm))
            Dim cizgi = Nesneler(doc.Layers("MAP_LAYER")).OfType(Of PolyLineObj).Single()
            Dim uclar = {cizgi.Points.First().Location, cizgi.Points.Last().Location}
            Assert.Equal(0, uclar(0).X, 0)
            Assert.Equal(0, uclar(0).Y, 0)
            Assert.Equal(800, uclar(1).X, 0)
            Assert.Equal(0, uclar(1).Y, 0)
        Finally
            anaForm.Dispose()
        End Try
    End Sub

    ''' <summary>The KML export writes each polyline vertex as longitude, latitude and height.</summary>
    <Fact>
    Public Sub Kml_WritesVerticesAsLongitudeLatitude()
        Dim anaForm = Baslat()
        Try
            Dim doc = anaForm.Document
            Dim kose(1) As PolylineVertex
            kose(0).Location = New Vector(0, 0, 12)
            kose(1).Location = New Vector(400, 300, 0)
            Dim hat As New PolyLineObj(EntityType.PolyLine, Class1.GetGlID(), kose, False, doc.Layers("0"), New AciColor(256), False, doc.CurrentLinetype)
            Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_harita.kml")
            IO.File.Delete(dosya)

            KulturIle("", Sub() setcadmapclass.SaveMapCoordtoKML(dosya))

            Dim metin = IO.File.ReadAllText(dosya)
            Assert.Contains("30.6695795059204", metin)
            Assert.Contains("36.8859280971208", metin)
            Assert.Contains("30.674316206534", metin)
            Assert.Contains("36.8886272801651", metin)
        Finally
            anaForm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' AG hat: "AGG" lines and "P" polylines, coordinates as degrees × 1e8 (longitude first), come in
    ''' on a layer named after the file at their UTM eastings and northings; "Kapali" marks a polyline.
    ''' </summary>
    <Fact>
    Public Sub LowVoltageLines_ReadAsUtmOnTheFilesLayer()
        Dim anaForm = Baslat()
        Try
            Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "aghat_deneme.txt")
            Dim ara = String.Join(",", Enumerable.Range(2, 30).Select(Function(i) If(i = 6, "Kapali", "-")))
            IO.File.WriteAllLines(dosya, {"AGG,3066960000,3688590000,3067860000,3688690000",
                                          "P,2," & ara & ",3066960000,3688590000,3067050000,3688700000"})

            anaForm.HaritaIceAktar(Arac(anaForm, "AghatMenu"), dosya)

            Dim gelen = Nesneler(anaForm.Document.Layers("aghat_deneme"))
            Dim hat = gelen.OfType(Of Line).Single()
            Assert.Equal(292324.61, hat.StartPt.X, 2)
            Assert.Equal(4084750.8, hat.StartPt.Y, 2)
            Assert.Equal(293129.48, hat.EndPt.X, 2)
            Assert.Equal(4084842.2, hat.EndPt.Y, 2)
            Dim pl = gelen.OfType(Of PolyLineObj).Single()
            Assert.Equal(292407.81, pl.Points(1).Location.X, 2)
            Assert.Equal(4084870.89, pl.Points(1).Location.Y, 2)
            Assert.Equal(1, pl.OzelRenk)
        Finally
            anaForm.Dispose()
        End Try
    End Sub

    ''' <summary>The same AG hat file imported twice: the second run draws its entities on the layer the first made.</summary>
    <Fact>
    Public Sub LowVoltageLines_SecondImportAddsToTheFilesLayer()
        Dim anaForm = Baslat()
        Try
            Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "aghat_iki.txt")
            Dim ara = String.Join(",", Enumerable.Range(2, 30).Select(Function(i) "-"))
            IO.File.WriteAllLines(dosya, {"AGG,3066960000,3688590000,3067860000,3688690000",
                                          "P,2," & ara & ",3066960000,3688590000,3067050000,3688700000"})

            anaForm.HaritaIceAktar(Arac(anaForm, "AghatMenu"), dosya)
            anaForm.HaritaIceAktar(Arac(anaForm, "AghatMenu"), dosya)

            Dim gelen = Nesneler(anaForm.Document.Layers("aghat_iki"))
            Assert.Equal(2, gelen.OfType(Of Line).Count())
            Assert.Equal(2, gelen.OfType(Of PolyLineObj).Count())
        Finally
            anaForm.Dispose()
        End Try
    End Sub

    ''' <summary>OG/AG trafo: each "TRS" record inserts the symbol at its UTM point less the importer's own shift.</summary>
    <Fact>
    Public Sub Transformers_InsertSymbolAtShiftedUtm()
        Dim anaForm = Baslat()
        Try
            Dim doc = anaForm.Document
            doc.Blocks.Add(New Block With {.Name = "TRAFO", .Scale = New Vector(1, 1, 1)}, "TRAFO")
            Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "trafo_deneme.txt")
            IO.File.WriteAllLines(dosya, {"TRS,3020000000,4085000000,0,0", "XX,1,2,3,4"})

            anaForm.HaritaIceAktar(Arac(anaForm, "TrafoMenu"), dosya, "TRAFO")

            Dim bi = Nesneler(doc.Layers("trafo_deneme")).Cast(Of BlockInsert).Single()
            Assert.Equal("TRAFO", bi.BlockName)
            Assert.Equal(-81337.08, bi.Origin.X, 2)
            Assert.Equal(2613.78, bi.Origin.Y, 2)
        Finally
            anaForm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Görev noktaları: ";" records with latitude and longitude in the current culture's number form;
    ''' the UTM point is turned 1.2 degrees about the origin; a record with no latitude is skipped.
    ''' </summary>
    <Fact>
    Public Sub Tasks_RotatedUtmPointsInCultureNumbers()
        Dim anaForm = Baslat()
        Try
            Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "gorev_deneme.txt")
            IO.File.WriteAllLines(dosya, {"1;1;A;40,85;30,2", "2;1;B;;"})

            KulturIle("tr-TR", Sub() anaForm.HaritaIceAktar(Arac(anaForm, "TasksMenu"), dosya))

            Dim nokta = Nesneler(anaForm.Document.Layers("gorev_deneme")).Cast(Of PointEnt).Single()
            Assert.Equal(169128.16, nokta._x, 2)
            Assert.Equal(4530415.33, nokta._y, 2)
        Finally
            anaForm.Dispose()
        End Try
    End Sub

    ''' <summary>A quadkey names one tile: a digit a level, bit 1 for x and bit 2 for y; other digits are refused.</summary>
    <Fact>
    Public Sub QuadKey_DecodesToTileAndLevel()
        Dim saglayici As New MapProviderClass
        Dim x, y, seviye As Integer
        saglayici.QuadKeyToTileXY("213", x, y, seviye)
        Assert.Equal({3, 5, 3}, {x, y, seviye})
        saglayici.QuadKeyToTileXY("", x, y, seviye)
        Assert.Equal({0, 0, 0}, {x, y, seviye})
        Assert.Throws(Of ArgumentException)(Sub() saglayici.QuadKeyToTileXY("14", x, y, seviye))
    End Sub

    ''' <summary>An encoded route polyline decodes to latitude, longitude pairs in degrees.</summary>
    <Fact>
    Public Sub RoutePolyline_DecodesToDegrees()
        Dim d = setcadmapclass.decodePolyline("_p~iF~ps|U_ulLnnqC_mqNvxq`@")
        Assert.Equal({38.5, -120.2, 40.7, -120.95, 43.252, -126.453}, d.Select(Function(v) Math.Round(v, 5)).ToArray())
        Assert.Null(setcadmapclass.decodePolyline(""))
    End Sub

    ''' <summary>An OG hat file's record, its fields split on the importer's separator.</summary>
    Private Shared Function OgKayit(ParamArray alanlar As String()) As String
        Return String.Join(Global.Resources.StringTable.CachedText111(), alanlar)
    End Function

    ''' <summary>OG hat: a "VERPOLY" record's vertex numbers in the culture's form keep their fraction, and
    ''' the same file imported again draws on the layer the first run made.</summary>
    <Fact>
    Public Sub OgLines_CultureNumbersAndASecondImportOnTheFilesLayer()
        Dim anaForm = Baslat()
        Try
            Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "oghat_kesir.txt")
            Dim ara = Enumerable.Range(2, 39).Select(Function(i) "-")
            IO.File.WriteAllLines(dosya, {OgKayit({"VERPOLY", "2"}.Concat(ara).Concat({"3066960000", "3688590000", "3066960100,5", "3688590000"}).ToArray())})

            KulturIle("tr-TR", Sub() anaForm.HaritaIceAktar(Arac(anaForm, "OghatMenu"), dosya))
            KulturIle("tr-TR", Sub() anaForm.HaritaIceAktar(Arac(anaForm, "OghatMenu"), dosya))

            Dim pl = Nesneler(anaForm.Document.Layers("oghat_kesir")).OfType(Of PolyLineObj).ToList()
            Assert.Equal(2, pl.Count)
            Assert.Equal(100.5 * setcadmapclass.yatayscale, pl(0).Points(1).Location.X - pl(0).Points(0).Location.X, 6)
        Finally
            anaForm.Dispose()
        End Try
    End Sub

    ''' <summary>A coordinate file (latitude, longitude a line) in the culture's number form becomes a polyline at those degrees.</summary>
    <Fact>
    Public Sub CoordinateFile_ReadsCultureNumbersIntoPolyline()
        Dim anaForm = Baslat()
        Try
            Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "koordinat_deneme.txt")
            Dim ayrac = Global.Resources.StringTable.CachedText119()
            IO.File.WriteAllLines(dosya, {"36,886" & ayrac & "30,67", "36,887" & ayrac & "30,671"})

            KulturIle("tr-TR", Sub() setcadmapclass.ConvertMapCoordtoPolyline(dosya))

            Dim pl = Nesneler(anaForm.Document.Layers("0")).OfType(Of PolyLineObj).Single()
            Assert.Equal(100000 * setcadmapclass.yatayscale, pl.Points(1).Location.X - pl.Points(0).Location.X, 6)
            Assert.Equal(100000 * setcadmapclass.dikeyscale, pl.Points(1).Location.Y - pl.Points(0).Location.Y, 6)
        Finally
            anaForm.Dispose()
        End Try
    End Sub

End Class
