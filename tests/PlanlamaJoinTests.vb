Imports System.Reflection
Imports Planlama

''' <summary>
''' The Planlama tab as the start joins it: the tab and its catalogues, the ice-load region, the
''' underlay toggle and the project folder window, run from the main window's controls.
''' </summary>
Public Class PlanlamaJoinTests

    ''' <summary>A control of a form by its designer name (most are Friend).</summary>
    Private Shared Function Uye(ByVal form As Object, ByVal ad As String) As Object
        Return form.GetType().GetProperty(ad, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(form)
    End Function

    Private Shared Function Kontrol(ByVal ad As String) As Object
        Return Uye(classplanlama.PlanlamaTab, ad)
    End Function

    ''' <summary>A click on the ice-load map at (x, y), as the map's MouseDown handler receives it.</summary>
    Private Shared Sub HaritayaTikla(ByVal form As BuzYukuBolge, ByVal harita As Bitmap, ByVal x As Integer, ByVal y As Integer)
        CType(Uye(form, "PictureBox1"), PictureBox).Image = harita
        form.GetType().GetMethod("PictureBox2_MouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {Uye(form, "PictureBox2"), New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    ''' <summary>
    ''' Drives the modal windows a click opens: message boxes are closed (their text kept), any
    ''' other modal form is handed to the given action. Runs on the WinForms timer, which the
    ''' modal loops pump.
    ''' </summary>
    Private NotInheritable Class PencereSurucu
        Implements IDisposable
        Private ReadOnly zamanlayici As New Timer With {.Interval = 100}
        Public ReadOnly Mesajlar As New List(Of String)

        Public Sub New(Optional ByVal formIcin As Action(Of Form) = Nothing)
            AddHandler zamanlayici.Tick, Sub()
                                             For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                                 If f.GetType().Name = "MessageBoxForm" Then
                                                     Mesajlar.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                                     f.Close()
                                                 ElseIf f.Modal AndAlso formIcin IsNot Nothing Then
                                                     formIcin(f)
                                                 End If
                                             Next
                                         End Sub
            zamanlayici.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            zamanlayici.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' The start builds the Planlama page in MainTab: the edition gate leaves four of its five
    ''' panels (EnhEngel only in the DAHILFK/PLANLAMA editions), and the shipped MV, LV and aerial
    ''' catalogues are read with their sections, resistances, currents and wind diameters.
    ''' </summary>
    <Fact>
    Public Sub Start_BuildsThePlanlamaPageAndReadsTheCableCatalogues()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim mainTab As TabControl = anaForm.GetType().GetProperty("MainTab", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(anaForm)

        Dim sayfa As TabPage = Kontrol("TabPlanlama")
        Assert.Contains(sayfa, mainTab.TabPages.Cast(Of TabPage)())
        Assert.Equal(4, sayfa.Controls.OfType(Of CustomPanel)().Count())
        Assert.DoesNotContain(classplanlama.PanelPlanEnhEngel, sayfa.Controls.Cast(Of Control)())
        ' The panels stand side by side, so each one's buttons can be clicked.
        Dim paneller = sayfa.Controls.OfType(Of CustomPanel)().ToList()
        Assert.All(paneller.Skip(1), Sub(p) Assert.Equal(paneller(paneller.IndexOf(p) - 1).Right, p.Left))

        Dim og = classplanlama.Kablolar_katalog_og.Values.Single(Function(k) k.TipAdi = "NA2XSY" AndAlso k.KesitAdi = "3X95")
        Assert.Equal(95.0, og.Kesit)
        Assert.Equal(3, og.FazSayisi)
        Assert.Equal(gerilimtip.Alcak_Gerilim_20, og.gerilim)
        Assert.Equal(0.32, og.Direnc20_derece, 6)
        Assert.Equal(225.0, og.AkimTasimaToprak.X)
        Assert.Equal(2, classplanlama.Kablolar_katalog_og.Values.Where(Function(k) k.KesitAdi = "3X150").Count())
        Dim ag = classplanlama.Kablolar_katalog_ag.Values.Single(Function(k) k.KesitAdi = "3X35+16")
        Assert.Equal(35.0, ag.Kesit)
        Assert.Equal(0.524, ag.Direnc20_derece, 6)
        Assert.Equal(gerilimtip.Alcak_gerilimsiz, ag.gerilim)
        Dim aer = classplanlama.Kablolar_katalog_aer.Values.Single(Function(k) k.KesitAdi = "3X35+54")
        Assert.Equal(35.0, aer.Kesit)
        Assert.Equal(115.0, aer.AkimTasimaHava.Z)
        Assert.Equal(28.0, aer.Dw)
        Assert.Contains(classplanlama.KanalTipleri, Function(k) k(0) = "Kanal 4" AndAlso k(4) = "100")
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' The price book is read from the shipped tab-separated list (code page 1254): a row with
    ''' seven or more columns is a material with its unit price and labour prices, keyed by code.
    ''' </summary>
    <Fact>
    Public Sub PriceBook_ReadsMaterialsWithTheirPrices()
        Dim kitap As New BirimFiyat_tedas_2021()
        kitap.ReadBirimFiyat()

        Dim malzemeler = kitap.publiccollection.Cast(Of malzeme)().ToList()
        Assert.Equal(8, malzemeler.Count)
        Dim trafo As malzeme = kitap.publiccollection("30.100.1001")
        Assert.Equal("Trafo 34,5/0,4 kV 100 kVA", trafo.Malzemeadi)
        Assert.Equal(310000.0, trafo.Fiyat_malzeme)
        Assert.Equal(14000.0, trafo.Montaj1)
        Assert.Equal(6000.0, trafo.Montaj3)
        Assert.Equal("NYY 3x35+16 mm² kablo", CType(kitap.publiccollection("20.200.1001"), malzeme).Malzemeadi)
        Assert.True(kitap.publiccollection_categori.Contains("10.100"))
    End Sub

    ''' <summary>
    ''' The ice-load region from the main window: the region button opens the map, a click on it
    ''' gives the region of the clicked colour, which goes into the zone box; the save button makes
    ''' it the planning region.
    ''' </summary>
    <Fact>
    Public Sub IceLoadRegion_PickedOnTheMapIsSavedAsThePlanningRegion()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim harita As New Bitmap(20, 20)
        Using g = Graphics.FromImage(harita)
            g.Clear(Color.FromArgb(100, 40, 40))
        End Using
        Using surucu As New PencereSurucu(Sub(f)
                                             Dim bolge = TryCast(f, BuzYukuBolge)
                                             If bolge IsNot Nothing Then HaritayaTikla(bolge, harita, 5, 5)
                                         End Sub)
            CType(Kontrol("Button1"), ToolStripButton).PerformClick()
        End Using
        Assert.Equal("3", CType(Kontrol("ComboBox1"), ToolStripComboBox).Text)

        CType(Kontrol("Button6"), ToolStripButton).PerformClick()

        Assert.Equal(3, classplanlama.BuzyukuBolge)
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' The map's colours give the regions: dark red is region 4, the reds 3 and 2, the light
    ''' colours region 1, a saturated red (R 200-249, G under 100) region 4.
    ''' </summary>
    <Theory>
    <InlineData(30, 0, 4)>
    <InlineData(100, 40, 3)>
    <InlineData(140, 40, 2)>
    <InlineData(220, 50, 4)>
    <InlineData(220, 150, 1)>
    <InlineData(255, 120, 3)>
    <InlineData(255, 230, 1)>
    Public Sub IceLoadRegion_FollowsTheMapColour(ByVal r As Integer, ByVal g As Integer, ByVal bolge As Integer)
        Using harita As New Bitmap(4, 4), form As New BuzYukuBolge()
            Using gr = Graphics.FromImage(harita)
                gr.Clear(Color.FromArgb(r, g, 0))
            End Using
            HaritayaTikla(form, harita, 1, 1)
            Assert.Equal(bolge, form.RegionCode)
        End Using
    End Sub

    ''' <summary>
    ''' "Çizim Göster" beside "Harita Göster": unchecking it hides the underlays (locked layers),
    ''' checking it shows them again; the other layers stay as they are.
    ''' </summary>
    <Fact>
    Public Sub UnderlayToggle_HidesAndShowsTheLockedLayers()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim doc = anaForm.Document
        Dim altlik As New Layers("Altlik", New AciColor(8), False, True, True, doc.LineTypes(1))
        doc.Layers.Add("Altlik", altlik)
        Dim dugme = classplanlama.PlanlamaTab.ToolimarAltlik
        Assert.True(dugme.Checked)

        dugme.PerformClick()
        Assert.False(dugme.Checked)
        Assert.False(altlik.IsVisible)
        Assert.True(doc.Layers("0").IsVisible)

        dugme.PerformClick()
        Assert.True(dugme.Checked)
        Assert.True(altlik.IsVisible)
        anaForm.Dispose()
    End Sub

    ''' <summary>The folders item opens the project folder window docked on the left of the main window.</summary>
    <Fact>
    Public Sub ProjectFolders_DockTheFolderWindowOnTheLeft()
        Dim klasor = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_projeler")
        IO.Directory.CreateDirectory(klasor)
        SaveSetting("PLANLAMA", "DosyaYolu", "DosyaYolu", klasor)
        Dim anaForm = TalnoDex.Program.Baslat()
        Using surucu As New PencereSurucu()
            CType(Kontrol("FoldersMenuItem"), ToolStripMenuItem).PerformClick()
        End Using

        Dim pencere = classplanlama.PlanFolderForm
        Assert.Equal(WeifenLuo.WinFormsUI.Docking.DockState.DockLeft, pencere.DockState)
        Assert.Same(anaForm.GetType().GetProperty("停靠管理面板").GetValue(anaForm), pencere.DockPanel)
        Assert.Equal("DosyaYolu", anaForm.Document.Baslik)
        anaForm.Dispose()
    End Sub

    ''' <summary>The WGS84 point item opens the point form on the document's system (5254: the fourth entry); its drawing button reads "Çiz".</summary>
    <Fact>
    Public Sub Wgs84PointItem_OpensThePointFormOnTheDocumentsSystem()
        Dim anaForm = TalnoDex.Program.Baslat()
        anaForm.Document.CoordinateSystem = 5254
        Dim hedef As Integer = -1, ciz As String = Nothing
        Using surucu As New PencereSurucu(Sub(f)
                                             If Not TypeOf f Is FormNoktaEkle Then Return
                                             hedef = CType(Uye(f, "YeniKoordinat"), ComboBox).SelectedIndex
                                             ciz = CType(Uye(f, "Button1"), Button).Text
                                             f.Close()
                                         End Sub)
            CType(Kontrol("Wgs84PointMenuItem"), ToolStripMenuItem).PerformClick()
        End Using
        Assert.Equal(3, hedef)
        Assert.Equal("Çiz", ciz)
        anaForm.Dispose()
    End Sub

    ''' <summary>Clicks the tab's item and picks the file in the main window's dialog it opens (Mono's file name box and open/save button).</summary>
    Private Shared Sub DosyaSecerekTikla(ByVal anaForm As Object, ByVal dialogAdi As String, ByVal dosya As String, ByVal oge As String)
        Dim dialog = Uye(anaForm, dialogAdi)
        Dim alan = Function(ad As String) GetType(FileDialog).GetField(ad, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog)
        Using surucu As New PencereSurucu(Sub(f)
                                             If f IsNot alan("form") Then Return
                                             CType(alan("fileNameComboBox"), ComboBox).Text = dosya
                                             CType(alan("openSaveButton"), Button).PerformClick()
                                         End Sub)
            CType(Kontrol(oge), ToolStripMenuItem).PerformClick()
        End Using
    End Sub

    ''' <summary>
    ''' The tab's DXF items go through the main window's DXF Al and DXF Ver: the import reads a file's
    ''' line type scale, the export writes it in its header and stops, as DXF Ver does, at the VPORT
    ''' table's hidden member.
    ''' </summary>
    <Fact>
    Public Sub DxfItems_GoThroughTheMainWindowsDxf()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_planlama.dxf")
        IO.File.WriteAllLines(dosya, {"  0", "SECTION", "  2", "HEADER", "  9", "$LTSCALE", " 40", "2", "  0", "ENDSEC", "  0", "EOF"})
        DosyaSecerekTikla(anaForm, "DxfOpenFileDialog", dosya, "DxfMenuItem2")
        Assert.Equal(2.0, anaForm.Document.Properties.DrawingUnits_LTscale)

        Dim cikti = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_planlama_out.dxf")
        IO.File.Delete(cikti)
        Assert.Throws(Of MissingMemberException)(Sub() DosyaSecerekTikla(anaForm, "DxfSaveFileDialog", cikti, "DxfMenuItem"))
        Assert.Equal("2", IO.File.ReadAllLines(cikti)(79))
        anaForm.Dispose()
    End Sub

    ''' <summary>A transformer item starts its cable: the "Kablolama" layer becomes current and the polyline drawn next lies on it.</summary>
    <Fact>
    Public Sub TransformerItem_DrawsItsCableOnTheCablingLayer()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim doc = anaForm.Document
        CType(Kontrol("Tr3304kvMenuItem"), ToolStripMenuItem).PerformClick()
        Assert.Equal(EntityType.ModuleKablolar800, doc.CurrentStateType)

        doc.NoktaTiklandi(New Vector(0, 0))
        doc.NoktaTiklandi(New Vector(10, 5))
        doc.NoktaTiklandi(New Vector(10, 5), sag:=True)
        Dim kablo = Runtime.InteropServices.GCHandle.FromIntPtr(doc.Layers("Kablolama").CollectionEntities.Single()).Target
        Assert.IsType(Of PolyLineObj)(kablo)
        anaForm.Dispose()
    End Sub

    ''' <summary>A building item sets its drawing mode and colour object (770), then asks the document for Density, which it lacks.</summary>
    <Fact>
    Public Sub BuildingItem_SetsItsModesAndGoesOnToDensity()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim hata = Assert.Throws(Of MissingMemberException)(Sub() CType(Kontrol("Im38033kvMenuItem"), ToolStripMenuItem).PerformClick())
        Assert.Contains("Density", hata.Message)
        Assert.Equal(770, CInt(Class1.ActiveDoc1.ColorObject))
        anaForm.Dispose()
    End Sub

    ''' <summary>Opening the project folder window turns on the labels of the polylines on the visible layers.</summary>
    <Fact>
    Public Sub ProjectFolders_ShowThePolylineLabels()
        Dim klasor = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_projeler")
        IO.Directory.CreateDirectory(klasor)
        SaveSetting("PLANLAMA", "DosyaYolu", "DosyaYolu", klasor)
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim doc = anaForm.Document
        Dim pl As New PolyLineObj(EntityType.PolyLine, Class1.GetGlID(), {New PolylineVertex With {.Location = New Vector(0, 0)}, New PolylineVertex With {.Location = New Vector(5, 5)}}, False, doc.Layers("0"), New AciColor(256), False, doc.LineTypes(1))
        anaForm.Show()
        Using surucu As New PencereSurucu()
            CType(Kontrol("FoldersMenuItem"), ToolStripMenuItem).PerformClick()
            Application.DoEvents()
        End Using
        Assert.True(pl.ShowLabel)
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' At start the conductor history menu is rebuilt from the nine saved slots (label, flags, count,
    ''' ..., arrangement in field 8): a slot whose cable count will not read is left out, and the
    ''' slots after it still give their items.
    ''' </summary>
    <Fact>
    Public Sub ConductorHistory_SkipsAnUnreadableSlotAndReadsTheNextOnes()
        Dim klasor = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_projeler")
        IO.Directory.CreateDirectory(klasor)
        SaveSetting(Localization.UiStrings.AppName, AppNames.BeklemeYeri, "ProjectFolder", klasor)
        Dim uygulama = Localization.UiStrings.SettingsAppName, bolum = Localization.UiStrings.HistorySection, anahtar = Localization.UiStrings.HistoryKeyPrefix
        For i = 0 To 9
            SaveSetting(uygulama, bolum, anahtar & i, "")
        Next
        SaveSetting(uygulama, bolum, anahtar & 1, ";False;False;;Cu;iki;400;0;3x35;NYY;TT;Toprak;1")
        SaveSetting(uygulama, bolum, anahtar & 2, ";False;False;;Cu;1;400;0;4x16;NYY;TT;Toprak;1")
        classplanlama.iletken_history.Clear()

        Dim anaForm = TalnoDex.Program.Baslat()
        Dim tertipler = classplanlama.PlanlamaTab.ToolStripButtonIletken.DropDownItems.OfType(Of ToolStripMenuItem)().
            Where(Function(o) TypeOf o.Tag Is iletken_history_type).Select(Function(o) CType(o.Tag, iletken_history_type).ComboIletkenTertibi)
        Assert.Equal({"4x16"}, tertipler.ToArray())
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' Ctrl+V in the pole's material list pastes copied rows with their own status (the last field
    ''' of a row), not the status combo's current choice.
    ''' </summary>
    <Fact>
    Public Sub PoleMaterialList_PasteKeepsTheCopiedStatus()
        Dim anaForm = TalnoDex.Program.Baslat()
        Using form As New DirekProperty(), evet As New Timer With {.Interval = 100}
            AddHandler evet.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.DialogResult = DialogResult.Yes)
            evet.Start()
            Clipboard.SetText("SecilenMalzemeKopyala|A;Demir;10;2;1|")
            GetType(DirekProperty).GetMethod("PasteItems", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, Nothing)
            Dim satir = CType(Uye(form, "TraversListView"), ListView).Items.Cast(Of ListViewItem)().Single()
            Assert.Equal("2", satir.SubItems(3).Text)
            Assert.Equal("1", satir.SubItems(4).Text)
        End Using
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' A file node of the project folder window unchecked and checked again: the unload takes the
    ''' file's entities out, its layer stays, and the second check loads the file again.
    ''' </summary>
    <Fact>
    Public Sub ProjectFolders_FileCheckedAgainAfterItsUnloadIsLoadedAgain()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim doc = anaForm.Document
        Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_hat.tdx")
        Dim ad = "hat" & Localization.UiStrings.GK & dosya
        Dim kaynak = New AttributeStructureShort With {.Name = Localization.UiStrings.brl, .DefaultValue = dosya}
        doc.Layers.Add(ad, New Layers(ad, New AciColor(1), False, False, True, doc.LineTypes(1)))
        Dim pl As New PolyLineObj(EntityType.PolyLine, Class1.GetGlID(), {New PolylineVertex With {.Location = New Vector(0, 0)}, New PolylineVertex With {.Location = New Vector(5, 5)}}, False, doc.Layers(ad), New AciColor(256), False, doc.LineTypes(1))
        pl.AddAttribute(kaynak)
        Call New SaveFileClass1().SaveFile(dosya, doc, ad, False)
        doc.Layers.Remove(ad)
        Dim dugum As New TreeNode("hat") With {.Tag = dosya, .Checked = True}
        Dim yuklenen = Function() doc.Layers(ad).CollectionEntities.Select(Function(h) CType(Runtime.InteropServices.GCHandle.FromIntPtr(h).Target, PolyLineObj)).ToList()
        Using surucu As New PencereSurucu()
            classplanlama.PlanFolderForm.nodealtcheck(dugum)
            ' The reader here leaves the entities' attributes out; the loaded line gets its file's.
            yuklenen().Single().AddAttribute(kaynak)
            dugum.Checked = False
            classplanlama.PlanFolderForm.nodealtcheck(dugum)
            Assert.Empty(yuklenen())
            dugum.Checked = True
            classplanlama.PlanFolderForm.nodealtcheck(dugum)
        End Using
        Assert.Single(yuklenen())
        anaForm.Dispose()
    End Sub
End Class
