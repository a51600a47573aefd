Imports System.Reflection
Imports System.Runtime.InteropServices
Imports EnhProfil

''' <summary>
''' The overhead-line profile part as the main window runs it: a small line of four map points with
''' elevations and four poles, read from an ENH project file, with the profile's ground line
''' measured along it; then the ribbon's commands on it.
''' </summary>
Public Class EnhJoinTests

    ''' <summary>
    ''' ENH > open of a file whose route string carries the ExpDep marker: the import goes through
    ''' and the route holds the file's four points.
    ''' </summary>
    <Fact>
    Public Sub EnhFile_RouteWithItsMarker_IsRead()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim dosya = KucukHatDosyasi(anaForm)
        IO.File.WriteAllText(dosya, IO.File.ReadAllText(dosya).Replace("</ENH>", "<PajHatStr>ExpDep|1|2|3|4|</PajHatStr></ENH>"))
        anaForm.EnhIslem.setcadenhac(dosya)
        Assert.Equal(4, anaForm.Document.MapGuzergahlari.Single().myPtIDs.Count)
        Assert.Equal(4, CizimdekiDirekler(anaForm.Document).Count)
        anaForm.Dispose()
    End Sub

    ''' <summary>ENH > open of a file without a project number stops with its message and keeps the drawing's routes.</summary>
    <Fact>
    Public Sub EnhFile_WithoutProjectNumber_KeepsTheRoutes()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim dosya = KucukHatDosyasi(anaForm)
        IO.File.WriteAllText(dosya, IO.File.ReadAllText(dosya).Replace("<ProjeIDs>15</ProjeIDs>", ""))
        Dim guzergah As New MapGuzergah With {.myPtIDs = New List(Of Integer) From {1, 2}}
        anaForm.Document.MapGuzergahlari.Add(guzergah)
        PencereyiAc(anaForm)
        Using kapatici As New MesajKapatici
            anaForm.EnhIslem.setcadenhac(dosya)
            Assert.Single(kapatici.Metinler)
        End Using
        Assert.Same(guzergah, anaForm.Document.MapGuzergahlari.Single())
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' ENH > conductor template with a custom template whose average span is not a number: OK raises
    ''' nothing and leaves the dialog open.
    ''' </summary>
    <Fact>
    Public Sub TemplateMenu_CustomSpanNotANumber_OkKeepsTheDialogOpen()
        Dim anaForm = TalnoDex.Program.Baslat()
        anaForm.EnhIslem.setcadenhac(KucukHatDosyasi(anaForm))
        PencereyiAc(anaForm)
        Oge(anaForm, "EnhSablonMenu").PerformClick()
        Dim pencere = Application.OpenForms.OfType(Of FormSablon)().Single()
        CType(pencere.Controls.Find("CheckBox1", True).Single(), CheckBox).Checked = True
        pencere.Controls.Find("TextAort", True).Single().Text = "abc"
        CType(pencere.Controls.Find("ButtonOK", True).Single(), Button).PerformClick()
        Assert.True(pencere.Visible)
        pencere.Close()
        anaForm.Dispose()
    End Sub

    ''' <summary>Answers the part's message boxes (Yes or No) and keeps their texts.</summary>
    Private Class MesajKapatici
        Implements IDisposable
        Public ReadOnly Metinler As New List(Of String)
        Public Cevap As DialogResult = DialogResult.Yes
        Private WithEvents Zaman As New Timer With {.Interval = 100}

        Public Sub New()
            Zaman.Start()
        End Sub

        Private Sub Zaman_Tick(sender As Object, e As EventArgs) Handles Zaman.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                Dim alan = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                If alan Is Nothing Then Continue For
                Metinler.Add(CStr(alan.GetValue(f)))
                f.DialogResult = Cevap
                f.Close()
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Zaman.Dispose()
        End Sub
    End Class

    Private Shared Function Oge(ByVal sekme As Object, ByVal ad As String) As ToolStripItem
        Return CType(sekme.GetType().GetProperty(ad, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase).GetValue(sekme), ToolStripItem)
    End Function

    ''' <summary>Shows the main window, as the commands' dialogs need an open window to return to.</summary>
    Private Shared Sub PencereyiAc(ByVal anaForm As TalnoDex.MainForm)
        anaForm.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' ENH > open as the user does it: the path typed in the menu's file dialog, then Return. The
    ''' window is drawn after the file is read; an error in a handler or in drawing is returned.
    ''' </summary>
    Private Shared Function MenudenAc(ByVal anaForm As TalnoDex.MainForm, ByVal dosya As String) As Exception
        Dim hata As Exception = Nothing
        Dim yakala As Threading.ThreadExceptionEventHandler = Sub(s, e) hata = e.Exception
        AddHandler Application.ThreadException, yakala
        PencereyiAc(anaForm)
        Dim onceki = Application.OpenForms.Cast(Of Form)().ToList()
        Using zaman As New Timer With {.Interval = 100}
            AddHandler zaman.Tick, Sub()
                                       Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso Not onceki.Contains(f))
                                       If dlg Is Nothing Then Return
                                       ' Mono's file dialog first says when the folder it opens in is missing (a new machine's Desktop).
                                       If dlg.GetType().Name = "MessageBoxForm" Then
                                           onceki.Add(dlg)
                                           dlg.Close()
                                           Return
                                       End If
                                       zaman.Stop()
                                       ' The name box has the focus; Return presses the accept button.
                                       dlg.ActiveControl.Text = dosya
                                       dlg.AcceptButton.PerformClick()
                                   End Sub
            zaman.Start()
            Oge(anaForm, "EnhAcMenu").PerformClick()
        End Using
        anaForm.Refresh()
        Application.DoEvents()
        RemoveHandler Application.ThreadException, yakala
        Return hata
    End Function

    Private Shared Function CizimdekiDirekler(ByVal doc As TalnoDex.DrawingDocument) As List(Of Direk)
        Return doc.ITK.Select(Function(h) GCHandle.FromIntPtr(h).Target).OfType(Of Direk)().ToList()
    End Function

    ''' <summary>
    ''' The small line: an ENH project file with four points (elevations 100, 104, 98 and 101 m, at 0,
    ''' 80, 170 and 260 m along the line) and four 12 m poles on the conductor template
    ''' "2_Swallow_100" (Swallow, region 2, average span 100 m), read by the part's reader; the
    ''' profile's ground points are the file's points, measured by the profile's own code.
    ''' </summary>
    Private Shared Function KucukHat(ByVal anaForm As TalnoDex.MainForm, Optional ByVal direkSayisi As Integer = 4) As ENH_profil
        Dim doc = anaForm.Document
        anaForm.EnhIslem.setcadenhac(KucukHatDosyasi(anaForm, direkSayisi))

        ' The profile's constructor reads its line type scale through a hidden name, so the profile
        ' is made empty and given what the constructor gives it.
        Dim sifir As Layers = doc.Layers("0")
        Dim profil As New ENH_profil With {.Type = EntityType.ENH_Profile, .ID = Class1.GetGlID(), ._Layer = sifir, ._Color = New AciColor(256), ._LineTypeScale = 1, ._LineWeight = LineWeight.ByLayer, .ProjeBilgi = New ProjeBilgiTip}
        profil.Handle = GCHandle.ToIntPtr(GCHandle.Alloc(profil))
        sifir.CollectionEntities.Add(profil.Handle)
        doc.Dr = profil
        profil.KotPtler = doc.MapNoktalari.Values.OrderBy(Function(m) m.ID).Select(Function(m) New KotPtStructure With {.utm = New Vector(m.NoktaEnt._x, m.NoktaEnt._y, 0), .z = m.NoktaEnt._z, .label = m.NoktaEnt.label, .Kotmapid = m.NoktaEnt.ID}).ToArray()
        profil.KotNoktalariniUTMyeCevir()
        Return profil
    End Function

    ''' <summary>The small line's ENH project file (srid 0, or the coordinate system given; points kept, or converted from kaynak to hedef), with its template in place.</summary>
    Private Shared Function KucukHatDosyasi(ByVal anaForm As TalnoDex.MainForm, Optional ByVal direkSayisi As Integer = 4, Optional ByVal srid As Integer = 0, Optional ByVal kaynak As Integer = 0, Optional ByVal hedef As Integer = 0, Optional ByVal aralik As Double = 1) As String
        Dim doc = anaForm.Document
        ' The point entity takes the solid line type by name; a new drawing holds only CONTINUOUS.
        doc.CizgiTipleri.Add(New CizgiTipi With {.name = "SOLID", .LineTypeScale = 1, .id = 2}, "SOLID")
        Dim sifir As Layers = doc.Layers("0")
        Dim sablon As New Enhsablon(0, New Vector(0, 0, 0), sifir, New AciColor(256), LineWeight.ByLayer, iletkentip.Swallow, 2, 100, 1, 1, 0) With {.Name = "2_Swallow_100"}
        EnhProfil.EnhProfil.enhSablonCollection.Add(sablon, sablon.Name)
        anaForm.SablonPaneli.SablonListesi.Yenile()
        anaForm.SablonPaneli.SablonListesi.SelectedIndex = 0

        Dim noktalar = {(0, 100), (80, 104), (170, 98), (260, 101)}
        Dim xml As New Text.StringBuilder("<ENH><ProjeBilgileri><srid>" & srid & "</srid><ProjeIDs>15</ProjeIDs><ProjeAdi>Deneme hatti</ProjeAdi></ProjeBilgileri><NoktaList>")
        For i = 0 To noktalar.Length - 1
            xml.AppendFormat("<Nokta><ProjeID>N{0}</ProjeID><ID>{0}</ID><Tag>Direk</Tag><nDD_MapX>{1}</nDD_MapX><nDD_MapY>4400000</nDD_MapY><nDD_Alt>{2}</nDD_Alt><Srid_kaynak>{3}</Srid_kaynak><Srid_hedef>{4}</Srid_hedef></Nokta>", i + 1, 500000 + aralik * noktalar(i).Item1, noktalar(i).Item2, kaynak, hedef)
        Next
        xml.Append("</NoktaList>")
        For i = 0 To direkSayisi - 1
            xml.AppendFormat("<direkList><X>{0}</X><Y>20</Y><SablonAdi>2_Swallow_100</SablonAdi><DirekTip>12/500</DirekTip></direkList>", i * 60)
        Next
        xml.Append("</ENH>")
        Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "enh_kucuk_hat.xml")
        IO.File.WriteAllText(dosya, xml.ToString())
        Return dosya
    End Function

    ''' <summary>
    ''' ENH > open: the project's points (with their elevations) and poles come into the drawing, and
    ''' the profile measures its ground points along the line from the lowest level rounded down.
    ''' </summary>
    <Fact>
    Public Sub EnhFile_LoadsPointsAndPoles_AndTheProfileMeasuresItsGroundLine()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim profil = KucukHat(anaForm)
        Dim doc = anaForm.Document

        Assert.Equal("Deneme hatti", doc.ProjeBilgileri.ProjeAdi)
        Assert.Equal({100.0, 104.0, 98.0, 101.0}, doc.MapNoktalari.Values.OrderBy(Function(m) m.ID).Select(Function(m) m.NoktaEnt._z).ToArray())
        Dim direkler = CizimdekiDirekler(doc)
        Assert.Equal(4, direkler.Count)
        Assert.All(direkler, Sub(d)
                                 Assert.Equal(12.0, d.DirekBoyu)
                                 Assert.Equal("2_Swallow_100", d.SablonEgrisi.Name)
                             End Sub)
        ' 10 * Int(98 / 10) - 10: the base level sits 10 m under the lowest level rounded down.
        Assert.Equal(80.0, profil.TabiiZeminKotuBaslangic)
        Assert.Equal(104.0, profil.TabiiZeminKotuMax)
        Assert.Equal({0.0, 80.0, 170.0, 260.0}, profil.KotPtler.Select(Function(k) k.BastanMesafe).ToArray())
        Assert.Equal({20.0, 24.0, 18.0, 21.0}, profil.KotPtler.Select(Function(k) k.Gercek_Coord.Y).ToArray())
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' ENH > open through the menu: the file's points and poles are in the drawing and the window
    ''' draws them (the file has no route, so no route line).
    ''' </summary>
    <Fact>
    Public Sub EnhOpenMenu_TheWindowDrawsWhatTheFileHolds()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim hata = MenudenAc(anaForm, KucukHatDosyasi(anaForm))
        Assert.Null(hata)
        Assert.Equal(4, anaForm.Document.MapNoktalari.Count)
        Assert.Equal(4, CizimdekiDirekler(anaForm.Document).Count)
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' ENH > open of a file in a coordinate system: the drawing takes it, the status line names it,
    ''' and the grid (the snap/grid dialog's setting) is shown; File > Yeni clears the status line's name.
    ''' </summary>
    <Fact>
    Public Sub EnhOpenMenu_AFileWithACoordinateSystemOpens()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim hata = MenudenAc(anaForm, KucukHatDosyasi(anaForm, srid:=32636))
        Assert.Null(hata)
        Dim doc = anaForm.Document
        Assert.Equal(32636, doc.SRID)
        Assert.True(doc.GridVisible)
        Assert.NotEmpty(doc.defaultCRSShow)
        Assert.Equal(doc.defaultCRSShow, anaForm.GL_RulerPanel.Items("KoordinatSistemiLabel").Text)
        Assert.Equal(4, CizimdekiDirekler(doc).Count)
        anaForm.YeniBelge()
        Assert.True(String.IsNullOrEmpty(anaForm.GL_RulerPanel.Items("KoordinatSistemiLabel").Text))
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' ENH > open of a file in EPSG 5254: Planlama's WGS84 point form converts to the drawing's
    ''' system, so it opens on that system's entry (the fourth).
    ''' </summary>
    <Fact>
    Public Sub EnhOpenMenu_ThePlanlamaPointFormTakesTheFilesSystem()
        Dim anaForm = TalnoDex.Program.Baslat()
        Assert.Null(MenudenAc(anaForm, KucukHatDosyasi(anaForm, srid:=5254)))
        Dim secilen As Integer = -1
        Using zaman As New Timer With {.Interval = 100}
            AddHandler zaman.Tick, Sub()
                                       Dim f = Application.OpenForms.OfType(Of Planlama.FormNoktaEkle)().FirstOrDefault()
                                       If f Is Nothing Then Return
                                       secilen = CType(f.Controls.Find("YeniKoordinat", True).Single(), ComboBox).SelectedIndex
                                       f.Close()
                                   End Sub
            zaman.Start()
            Oge(Planlama.classplanlama.PlanlamaTab, "Wgs84PointMenuItem").PerformClick()
        End Using
        Assert.Equal(3, secilen)
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' ENH > open of a file whose points go from EPSG 5254 to WGS 84: the points come in converted
    ''' (in 1e-8 degrees, the map's origin 0 and scales 1) and keep their elevations.
    ''' </summary>
    <Fact>
    Public Sub EnhOpenMenu_PointsToWgs84ComeInConverted()
        Dim anaForm = TalnoDex.Program.Baslat()
        Assert.Null(MenudenAc(anaForm, KucukHatDosyasi(anaForm, srid:=4326, kaynak:=5254, hedef:=4326)))
        Dim noktalar = anaForm.Document.MapNoktalari.Values.OrderBy(Function(m) m.ID).Select(Function(m) m.NoktaEnt).ToList()
        ' Easting 500000 lies on TM30's central meridian (30°E); northing 4400000 is near 39.7°N.
        Assert.InRange(noktalar(0)._x, 3000000000.0 - 1, 3000000000.0 + 1)
        Assert.InRange(noktalar(0)._y, 3900000000.0, 4000000000.0)
        Assert.True(noktalar(1)._x > noktalar(0)._x)
        Assert.Equal({100.0, 104.0, 98.0, 101.0}, noktalar.Select(Function(p) p._z).ToArray())
        anaForm.Dispose()
    End Sub

    ''' <summary>What the screen shows of the view (the GL frame is only on the screen).</summary>
    Private Shared Function GorunumEkrani(ByVal gorunum As Control) As Bitmap
        Dim ekran As New Bitmap(gorunum.ClientSize.Width, gorunum.ClientSize.Height)
        Using g = Graphics.FromImage(ekran)
            g.CopyFromScreen(gorunum.PointToScreen(Point.Empty), Point.Empty, ekran.Size)
        End Using
        Return ekran
    End Function

    ''' <summary>ENH > open of points without poles, then "Tümünü Göster": the view draws the points.</summary>
    <Fact>
    Public Sub EnhOpenMenu_TheViewDrawsThePoints()
        Dim anaForm = TalnoDex.Program.Baslat()
        Assert.Null(MenudenAc(anaForm, KucukHatDosyasi(anaForm, direkSayisi:=0)))
        Oge(anaForm, "ZoomExtentsButton").PerformClick()
        Dim gorunum = anaForm.View
        gorunum.Refresh()
        ' What the screen shows in the view: some pixel is not the black background.
        Using ekran = GorunumEkrani(gorunum)
            Assert.True(Enumerable.Range(0, ekran.Width * ekran.Height).Any(Function(i) ekran.GetPixel(i Mod ekran.Width, i \ ekran.Width).ToArgb() <> Color.Black.ToArgb()))
        End Using
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' ENH > open of points 16 to 18 units apart, "Tümünü Göster", then the wheel up to 15 px per unit
    ''' (the points' labels turn on).
    ''' </summary>
    Private Shared Function YakindanAc() As TalnoDex.MainForm
        Dim anaForm = TalnoDex.Program.Baslat()
        Assert.Null(MenudenAc(anaForm, KucukHatDosyasi(anaForm, direkSayisi:=0, aralik:=0.2)))
        Oge(anaForm, "ZoomExtentsButton").PerformClick()
        Dim gorunum = anaForm.View, vp = anaForm.Document.SeciliSayfa.activeViewPort
        Do While vp.ScaleFactor.X < 15
            GetType(Control).GetMethod("OnMouseWheel", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(gorunum, {New MouseEventArgs(MouseButtons.None, 0, gorunum.Width \ 2, gorunum.Height \ 2, 120)})
        Loop
        Return anaForm
    End Function

    ''' <summary>
    ''' ENH > open of points 16 to 18 units apart, zoomed with the wheel to 15 px per unit: the points'
    ''' labels turn on and stop at their text style. The view draws the dots, shows the message once in the
    ''' status line, and draws a line placed afterwards.
    ''' </summary>
    <Fact>
    Public Sub EnhOpenMenu_PointLabelsThatFailLeaveTheViewDrawing()
        Dim anaForm = YakindanAc(), gorunum = anaForm.View
        Dim mesajlar As New List(Of String), hata As Exception = Nothing
        AddHandler gorunum.KomutMesaji, Sub(m) mesajlar.Add(m)
        Dim yakala As Threading.ThreadExceptionEventHandler = Sub(s, e) hata = e.Exception
        AddHandler Application.ThreadException, yakala
        gorunum.Refresh()
        gorunum.Refresh()
        Assert.Null(hata)
        Assert.Equal(mesajlar.Single(), Oge(anaForm, "KomutLabel").Text)
        anaForm.Document.KomutBaslat(TalnoDex.DrawingDocument.Komut.Cizgi)
        anaForm.Document.NoktaTiklandi(New Vector(500025, 4399995))
        anaForm.Document.NoktaTiklandi(New Vector(500025, 4400005))
        gorunum.Refresh()
        Assert.Null(hata)
        RemoveHandler Application.ThreadException, yakala
        Assert.Single(mesajlar.Where(Function(m) m = mesajlar(0)))
        ' What the screen shows: the dot at 500016 and the line at 500025.
        Using ekran = GorunumEkrani(gorunum)
            For Each x In {500016, 500025}
                Dim p = Point.Round(gorunum.WorldToScreen(New Vector(x, 4400000)))
                Assert.True(Enumerable.Range(0, 9).Any(Function(i) ekran.GetPixel(p.X + i \ 3 - 1, p.Y + i Mod 3 - 1).ToArgb() <> Color.Black.ToArgb()))
            Next
        End Using
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' The same file at 15 px per unit, the point at 500016 selected and Düzen > Taşı from it: the
    ''' preview of the point, whose label fails, raises nothing, and the second click moves the point.
    ''' </summary>
    <Fact>
    Public Sub EnhOpenMenu_MovingAPointWhoseLabelFails_PreviewsAndMovesIt()
        Dim anaForm = YakindanAc(), gorunum = anaForm.View, doc = anaForm.Document
        Dim nokta = doc.MapNoktalari.Values.Single(Function(m) m.ID = 2).NoktaEnt
        Dim hata As Exception = Nothing
        Dim yakala As Threading.ThreadExceptionEventHandler = Sub(s, e) hata = e.Exception
        AddHandler Application.ThreadException, yakala
        doc.NoktaTiklandi(New Vector(500016, 4400000))
        doc.KomutBaslat(TalnoDex.DrawingDocument.Komut.Tasi)
        doc.NoktaTiklandi(New Vector(500016, 4400000))
        doc.FareHareket(New Vector(500020, 4400000))
        gorunum.Refresh()
        RemoveHandler Application.ThreadException, yakala
        Assert.Null(hata)
        doc.NoktaTiklandi(New Vector(500020, 4400000))
        Assert.Equal(500020.0, nokta._x)
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' ENH > open of points at 500000, 500008, 500017 and 500026, a line drawn over them at y + 6, at
    ''' the zoom "Tümünü Göster" gives: a click picks a point by its place, and a window takes a point
    ''' whose place lies inside it; a click away from them opens a window.
    ''' </summary>
    <Fact>
    Public Sub EnhOpenMenu_PointsArePickedByTheirPlace()
        Dim anaForm = TalnoDex.Program.Baslat(), doc = anaForm.Document
        Assert.Null(MenudenAc(anaForm, KucukHatDosyasi(anaForm, direkSayisi:=0, aralik:=0.1)))
        Oge(anaForm, "ZoomExtentsButton").PerformClick()
        Dim p = doc.MapNoktalari.Values.OrderBy(Function(m) m.ID).Select(Function(m) m.NoktaEnt).ToArray()
        doc.KomutBaslat(TalnoDex.DrawingDocument.Komut.Cizgi)
        doc.NoktaTiklandi(New Vector(500000, 4400006))
        doc.NoktaTiklandi(New Vector(500030, 4400006))
        doc.KomutIptal()
        Dim cizgi = doc.Layers("0").CollectionEntities.Select(Function(h) GCHandle.FromIntPtr(h).Target).OfType(Of Line)().Single()
        Dim secilen = Function(x As Double, y As Double)
                          doc.ClearSelection()
                          doc.NoktaTiklandi(New Vector(x, y))
                          Return doc.SelectedObjects.Entities.ToArray()
                      End Function

        Assert.Equal({p(1)}, secilen(500008, 4400000))
        Assert.Equal({cizgi}, secilen(500012, 4400005.8))
        ' Left to right over P2's place: the first click is on empty space and opens the window.
        Assert.Empty(secilen(500006, 4399997))
        doc.NoktaTiklandi(New Vector(500010, 4400003))
        Assert.Equal({p(1)}, doc.SelectedObjects.Entities.ToArray())
        ' Right to left between P2 and P3, touching nothing.
        Assert.Empty(secilen(500014, 4399997))
        doc.NoktaTiklandi(New Vector(500011, 4400003))
        Assert.Empty(doc.SelectedObjects.Entities)
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' ENH > conductor template: the dialog opens on the first pole and its template; OK gives the
    ''' pole the crossarm arrangement chosen and closes the dialog.
    ''' </summary>
    <Fact>
    Public Sub TemplateMenu_OpensOnAPoleAndItsTemplate_OkAppliesIt()
        Dim anaForm = TalnoDex.Program.Baslat()
        anaForm.EnhIslem.setcadenhac(KucukHatDosyasi(anaForm))
        PencereyiAc(anaForm)
        Oge(anaForm, "EnhSablonMenu").PerformClick()
        Dim pencere = Application.OpenForms.OfType(Of FormSablon)().Single()
        Dim direk = CizimdekiDirekler(anaForm.Document).First()
        Assert.Same(direk, pencere.MyDirek)
        Assert.Same(direk.SablonEgrisi, pencere.SablonObject)
        Assert.Equal("Swallow", pencere.Controls.Find("Combo_iletken_kesit", True).Single().Text)
        CType(pencere.Controls.Find("ComboTraversTesis", True).Single(), ComboBox).SelectedIndex = 2
        CType(pencere.Controls.Find("ButtonOK", True).Single(), Button).PerformClick()
        Assert.Equal(2, direk.Direk_iletken_Tesis_Durumu)
        Assert.False(pencere.Visible)
        Assert.Same(pencere, anaForm.FormSablon)
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' "Move Up" runs no get-poles: unregistered, no path passes the demo gate, so the poles stay
    ''' and nothing is asked.
    ''' </summary>
    <Fact>
    Public Sub MoveUpButton_GetsNoPolesPastTheDemoGate()
        Dim anaForm = TalnoDex.Program.Baslat()
        KucukHat(anaForm)
        PencereyiAc(anaForm)
        Using kapatici As New MesajKapatici
            Oge(EnhProfil.EnhProfil.ENHTabForm, "ToolStripButton3").PerformClick()
            Assert.Empty(kapatici.Metinler)
        End Using
        Assert.Equal(4, CizimdekiDirekler(anaForm.Document).Count)
        anaForm.Dispose()
    End Sub

    ''' <summary>The ribbon shows the ENH page whole: its toolbar fits in the page MainTab gives it.</summary>
    <Fact>
    Public Sub MainTab_ShowsTheWholeEnhPage()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim arac = EnhProfil.EnhProfil.ENHTabForm.ToolstripEnh
        Dim sayfalar = anaForm.Controls("MainTab").DisplayRectangle
        Assert.True(arac.Bottom <= sayfalar.Height, arac.Bottom & " > " & sayfalar.Height)
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' The Tn menu item: the template report window lists the conductor tensions of the template
    ''' (state-change equation) for its nine states.
    ''' </summary>
    <Fact>
    Public Sub TnMenu_ShowsTheTemplateTensionsInAWindow()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim profil = KucukHat(anaForm)
        ' The profile orders its poles when it regenerates (the pass stops later, at the profile
        ' scale the pole drawing reads through a hidden name).
        Try
            profil.regen()
        Catch ex As MissingMemberException
        End Try
        Dim sekme = EnhProfil.EnhProfil.ENHTabForm
        Using New MesajKapatici
            Oge(sekme, "TnToolStripMenuItem").PerformClick()
        End Using
        Dim rapor = Application.OpenForms.Cast(Of Form)().SelectMany(Function(f) f.Controls.OfType(Of TextBox)()).Single()
        For Each deger In {"342.53 m", "516.45 m", "115.67 m", "87.48 m", "230.38 m", "182.63 m", "102.53 m", "61.15 m", "78.38 m"}
            Assert.Contains(deger.Replace(".", Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator), rapor.Text)
        Next
        rapor.FindForm().Close()
        anaForm.Dispose()
    End Sub

    ''' <summary>The delete button asks first; Yes removes every pole from the drawing, No keeps them.</summary>
    <Fact>
    Public Sub DeleteButton_RemovesThePolesOnlyWhenConfirmed()
        Dim anaForm = TalnoDex.Program.Baslat()
        KucukHat(anaForm)
        PencereyiAc(anaForm)
        Dim sil = Oge(EnhProfil.EnhProfil.ENHTabForm, "ToolStripSil")
        Using kapatici As New MesajKapatici With {.Cevap = DialogResult.No}
            sil.PerformClick()
            Assert.Single(kapatici.Metinler)
        End Using
        Assert.Equal(4, CizimdekiDirekler(anaForm.Document).Count)
        Using New MesajKapatici With {.Cevap = DialogResult.Yes}
            sil.PerformClick()
        End Using
        Assert.Empty(CizimdekiDirekler(anaForm.Document))
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' Unregistered, the program is the demo: refresh (the scales the profile panel gives) stops at
    ''' the demo message and leaves the profile's scale as it was.
    ''' </summary>
    <Fact>
    Public Sub DemoGate_StopsTheRefreshBeforeTheScalesChange()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim profil = KucukHat(anaForm)
        PencereyiAc(anaForm)
        Assert.True(anaForm.DemoSurum)
        anaForm.ProfilPaneli.OlcekYatay = 2
        Using kapatici As New MesajKapatici
            Dim yenile = Oge(EnhProfil.EnhProfil.ENHTabForm, "ToolStripYenile")
            yenile.PerformClick()
            Assert.Single(kapatici.Metinler)
            Assert.Contains(ProjectText.TextResources.lB, kapatici.Metinler(0))
        End Using
        Assert.Equal(1.0, profil.YatayOlcek)
        anaForm.Dispose()
    End Sub

    ''' <summary>In the demo a profile keeps its first five poles; the others leave the drawing.</summary>
    <Fact>
    Public Sub DemoGate_ProfileKeepsFivePoles()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim profil = KucukHat(anaForm, 6)
        ' The first pass collects the poles; the second keeps five. Each pass stops later, at the
        ' profile scale the pole drawing reads through a hidden name.
        For i = 1 To 2
            Try
                profil.regen()
            Catch ex As MissingMemberException
            End Try
        Next
        Assert.Equal(5, profil.Direkler.Count)
        Assert.Equal(5, CizimdekiDirekler(anaForm.Document).Count)
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' Ice load per metre: a region coefficient times the square root of the conductor diameter,
    ''' region 1 only above 600 m (or under the ice voltage case), region 2 and 3 heavier higher up.
    ''' </summary>
    <Fact>
    Public Sub IceLoad_FollowsRegionAndAltitude()
        Dim liste As New EnhMontajListesi
        Dim iletken As New Enhsablon With {.D = 16}
        Assert.Equal(0.0, liste.GetBuzYuku(iletken, 1, 2, 500))
        Assert.Equal(0.8, liste.GetBuzYuku(iletken, 1, 2, 700), 9)
        Assert.Equal(0.8, liste.GetBuzYuku(iletken, 1, 5, 100), 9)
        Assert.Equal(0.8, liste.GetBuzYuku(iletken, 2, 2, 900), 9)
        Assert.Equal(1.2, liste.GetBuzYuku(iletken, 2, 2, 901), 9)
        Assert.Equal(2.0, liste.GetBuzYuku(iletken, 3, 2, 2000), 9)
        Assert.Equal(4.8, liste.GetBuzYuku(iletken, 5, 2, 0), 9)
        Assert.Equal(0.0, liste.GetBuzYuku(iletken, 6, 2, 0))
    End Sub

    ''' <summary>
    ''' Wind load per metre: pressure coefficient by diameter band, 53 daN/m² at 20 m, times the
    ''' diameter; spans of 200 m and more are reduced by 0.6 + 80 / span.
    ''' </summary>
    <Fact>
    Public Sub WindLoad_ReducedForLongSpans()
        Dim liste As New EnhMontajListesi
        Assert.Equal(1.2 * 53 * 10 * 0.001, liste.GetRuzgarYuku(New Enhsablon With {.D = 10}, 2, 150), 9)
        Assert.Equal(1.1 * 53 * 14 * 0.001, liste.GetRuzgarYuku(New Enhsablon With {.D = 14}, 2, 150), 9)
        Assert.Equal(0.8 * 1.0 * 53 * 16 * 0.001, liste.GetRuzgarYuku(New Enhsablon With {.D = 16}, 2, 400), 9)
    End Sub

    ''' <summary>
    ''' The stringing table solves x³ + a·x² − c = 0 for the catenary parameter x (the sag of a span
    ''' being span² / 8x): the positive root in both the one-root and the three-root case.
    ''' </summary>
    <Fact>
    Public Sub SagCubic_GivesThePositiveRoot()
        Dim liste As New EnhMontajListesi
        ' (x - 1000)(x² + ...) : x³ - 500·x² - 5·10⁸ = 0 has its one real root at x = 1000.
        Dim x = liste.solveequation(-500, 0, -500000000.0, 0)
        Assert.Equal(1000.0, x, 6)
        Assert.Equal(1.25, 100 ^ 2 / (8 * x), 9)
        ' x³ - 7x + 6 = (x - 1)(x - 2)(x + 3): three real roots, the first positive one is taken.
        Assert.Equal(1.0, liste.solveequation(0, -7, 6, 0), 6)
    End Sub

    ''' <summary>
    ''' The profile orders its poles along the line by X: of two poles a fifth of a unit apart, the
    ''' nearer one comes first, whichever the drawing holds first.
    ''' </summary>
    <Fact>
    Public Sub PoleList_OrdersPolesCloserThanHalfAUnit()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim profil = KucukHat(anaForm)
        Dim direkler = CizimdekiDirekler(anaForm.Document)
        For i = 0 To direkler.Count - 1
            direkler(i).HesaplamaYapildi = True
            direkler(i).StartPt = New Vector(100 + 100 * i, 20, 0)
        Next
        direkler(0).StartPt = New Vector(60.3, 20, 0)
        direkler(1).StartPt = New Vector(60.1, 20, 0)
        profil.regen_direkListesi()
        Assert.Same(direkler(1), profil.Direkler(0))
        Assert.Same(direkler(0), profil.Direkler(1))
        Assert.Equal(1, direkler(0).DirekNo)
        anaForm.Dispose()
    End Sub

End Class
