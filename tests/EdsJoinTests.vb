Imports System.Reflection
Imports System.Windows.Forms
Imports galneza
Imports TalnoDex

''' <summary>
''' The EDS part (galneza) run from the main window on a small network drawn with the program's
''' own entities: a transformer and three poles (blocks of TypeAlt 761) joined by three lines
''' (polylines of TypeAlt 756).
''' </summary>
Public Class EdsJoinTests

    ''' <summary>
    ''' Load flow with bus numbers that are not 1 to the bus count (slack bus 4, load bus 9): it
    ''' solves to the same load bus voltage as the feeder numbered 1 and 2 in
    ''' LoadFlow_NewtonRaphsonSolvesATwoBusFeederAndTheReportShowsTheFlow.
    ''' </summary>
    <Fact>
    Public Sub LoadFlow_BusNumbersOtherThanOneToNSolveTheSameFeeder()
        Baslat()
        Try
            IkiBaraliHatCiz(4, 9)
            PowerAnaliz.Nodeler = New List(Of PlanlamaNodes) From {New PlanlamaNodes, New PlanlamaNodes With {.Bagli_tr_cbs_Kodlari = New List(Of String) From {"TR2"}}}
            PowerAnaliz.TrafoYukProfili = New Dictionary(Of String, YukProfili) From {{"TR2", New YukProfili With {.p = {1000.0}, .q = {500.0}, .p_uretim = {0.0}, .q_uretim = {0.0}}}}
            PowerAnaliz.LossReport = New LossReport With {.MinMaxV = New Vector(0) {}, .LineLoss = New Vector(0) {}, .TrLoss = New Vector(0) {}}
            Dim pa As New PowerAnaliz With {.Trafolistesi = New List(Of BlockInsert)}

            pa.PrepareData()
            pa.newtonRaphson(0, 10, 1)

            Assert.Empty(mesajlar)
            Assert.Equal(9.7946, pa.Buss(2).V, 4)
        Finally
            Bitir()
        End Try
    End Sub

    ''' <summary>
    ''' Load flow of a 10 kV chain slack - 2 - 3 (1 + 2j Ω per line) carrying 4 MW + 2 Mvar at each
    ''' load bus, close to the feeder's limit: the Newton-Raphson iteration still solves it within
    ''' its ten passes, to voltages that satisfy V2 = V1 - Z·(I2 + I3) and V3 = V2 - Z·I3.
    ''' </summary>
    <Fact>
    Public Sub LoadFlow_AHeavilyLoadedChainSolvesWithinThePassLimit()
        Baslat()
        Try
            IkiBaraliHatCiz(1, 2, 3)
            PowerAnaliz.Nodeler = New List(Of PlanlamaNodes) From {New PlanlamaNodes, New PlanlamaNodes With {.Bagli_tr_cbs_Kodlari = New List(Of String) From {"TR2"}}, New PlanlamaNodes With {.Bagli_tr_cbs_Kodlari = New List(Of String) From {"TR3"}}}
            Dim profil = Function() New YukProfili With {.p = {4000.0}, .q = {2000.0}, .p_uretim = {0.0}, .q_uretim = {0.0}}
            PowerAnaliz.TrafoYukProfili = New Dictionary(Of String, YukProfili) From {{"TR2", profil()}, {"TR3", profil()}}
            PowerAnaliz.LossReport = New LossReport With {.MinMaxV = New Vector(0) {}, .LineLoss = New Vector(0) {}, .TrLoss = New Vector(0) {}}
            Dim pa As New PowerAnaliz With {.Trafolistesi = New List(Of BlockInsert)}

            pa.PrepareData()
            pa.newtonRaphson(0, 10, 1)

            Assert.Empty(mesajlar)
            Dim v2 = Numerics.Complex.FromPolarCoordinates(pa.Buss(2).V, pa.Buss(2).Theta)
            Dim v3 = Numerics.Complex.FromPolarCoordinates(pa.Buss(3).V, pa.Buss(3).Theta)
            Dim s As New Numerics.Complex(4, 2)
            Dim z As New Numerics.Complex(1, 2)
            Dim i2 = Numerics.Complex.Conjugate(s / v2)
            Dim i3 = Numerics.Complex.Conjugate(s / v3)
            Assert.True((10 - z * (i2 + i3) - v2).Magnitude < 0.000001)
            Assert.True((v2 - z * i3 - v3).Magnitude < 0.000001)
            Assert.InRange(pa.solvedIterationNo, 3, 10)
        Finally
            Bitir()
        End Try
    End Sub

    ''' <summary>
    ''' Transformer loss of one hour: a 160 kVA unit (no-load 0.52 kW, copper 2.55 kW) carrying
    ''' 100 kW, rated 160·0.65·0.95 = 98.8, loses 0.52 kW in the core and 2.55·(100 / 98.8)² kW in
    ''' the copper.
    ''' </summary>
    <Fact>
    Public Sub TransformerLoss_CopperLossGrowsWithTheSquareOfTheLoading()
        Baslat()
        Try
            trafo.Attributes(App2.AttributeKeys.DeviceType) = Oznitelik(App2.AttributeKeys.DeviceType, App2.AttributeKeys.Enerjinakli)
            trafo.Attributes(App2.AttributeKeys.idkey) = Oznitelik(App2.AttributeKeys.idkey, "TR2")
            trafo.Attributes(App2.AttributeKeys.SulamalıGuc) = Oznitelik(App2.AttributeKeys.SulamalıGuc, "160")
            PowerAnaliz.TrafoYukProfili = New Dictionary(Of String, YukProfili) From {{"TR2", New YukProfili With {.p = {100.0}, .q = {0.0}}}}
            PowerAnaliz.LossReport = New LossReport With {.TrLoss = New Vector(0) {}}
            Dim pa As New PowerAnaliz With {.Trafolistesi = New List(Of BlockInsert) From {trafo}}

            pa.Yukakisi_trafo(0)

            Assert.Equal(0.52, PowerAnaliz.LossReport.TrLoss(0).X, 6)
            Assert.Equal(2.55 * (100 / 98.8) ^ 2, PowerAnaliz.LossReport.TrLoss(0).Y, 6)
        Finally
            Bitir()
        End Try
    End Sub

    Private anaForm As MainForm
    Private trafo As BlockInsert
    Private ReadOnly direkler As New List(Of BlockInsert)
    Private ReadOnly hatlar As New List(Of PolyLineObj)
    Private ReadOnly mesajlar As New List(Of String)
    Private formaIs As Action(Of Form)
    Private hata As Exception
    Private kapatici As Timer

    Private Shared Function Oznitelik(ad As String, deger As Object) As AttributeStructureShort
        Return New AttributeStructureShort With {.Name = ad, .DefaultValue = deger}
    End Function

    ''' <summary>Starts the program, draws the network and closes the message boxes that open (keeping their text).</summary>
    Private Sub Baslat()
        anaForm = Program.Baslat()
        Dim doc = anaForm.Document
        Dim hatKatmani As New Layers("EDS_HAT", New AciColor(7), False, False, True, doc.LineTypes(1), LineWeight.Default1) With {.GlID = 2}
        Dim direkKatmani As New Layers("EDS_DIREK", New AciColor(7), False, False, True, doc.LineTypes(1), LineWeight.Default1) With {.GlID = 3}
        doc.Layers.Add(hatKatmani.Name, hatKatmani)
        doc.Layers.Add(direkKatmani.Name, direkKatmani)
        For Each ad In {"TRAFO", "DIREK"}
            Dim b As New Block With {.Name = ad, .Scale = New Vector(1, 1, 1)}
            b.AddEntity(New Line(New Vector(-1, -1), New Vector(1, 1), 0, 0, doc.Layers("0"), New AciColor(256), doc.LineTypes(1)), New Vector(0, 0))
            doc.Blocks.Add(b, ad)
        Next
        Dim yerles = Function(ad As String, x As Double)
                         Dim bi As New BlockInsert(New Vector(x, 0), New Vector(1, 1, 1), New Vector(0, 0, 0), ad, Class1.GetGlID(), direkKatmani, New AciColor(256), doc.LineTypes(1), LineWeight.ByLayer)
                         bi.TypeAlt = 761
                         bi.Attributes = New Dictionary(Of String, AttributeStructureShort) From {{"Anahtar", Oznitelik("Anahtar", ad & bi.ID)}}
                         Return bi
                     End Function
        trafo = yerles("TRAFO", 0)
        For i = 1 To 3
            Dim d = yerles("DIREK", 40 * i)
            d.Attributes.Add("No", Oznitelik("No", ""))
            direkler.Add(d)
        Next
        Dim noktalar = {trafo.Origin, direkler(0).Origin, direkler(1).Origin, direkler(2).Origin}
        For i = 0 To 2
            Dim hat As New PolyLineObj(0, Class1.GetGlID(), {New PolylineVertex With {.Location = noktalar(i)}, New PolylineVertex With {.Location = noktalar(i + 1)}}, False, hatKatmani, New AciColor(256), False, doc.LineTypes(1))
            hat.TypeAlt = 756
            hat.Attributes = New Dictionary(Of String, AttributeStructureShort)
            hatlar.Add(hat)
        Next
        kapatici = New Timer With {.Interval = 50}
        AddHandler kapatici.Tick, AddressOf FormlariKapat
        kapatici.Start()
    End Sub

    Private Sub FormlariKapat(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse Not f.Modal Then Continue For
            Dim metin = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If metin IsNot Nothing Then
                mesajlar.Add(CStr(metin.GetValue(f)))
            ElseIf formaIs IsNot Nothing Then
                Dim is1 = formaIs
                formaIs = Nothing
                Try
                    is1(f)
                Catch ex As Exception
                    hata = ex
                End Try
            End If
            If f.Visible Then f.Close()
        Next
    End Sub

    ''' <summary>
    ''' Draws the two-bus feeder of the load-flow tests as load-flow elements: the slack bus numbered
    ''' slack (named -1) and the load bus numbered yuk (named -2), 100 apart, and a line of R 1, X 2
    ''' between them; with ucuncu, a second load bus of that number (named -3) 100 further on, on a
    ''' like line from yuk.
    ''' </summary>
    Private Sub IkiBaraliHatCiz(slack As Integer, yuk As Integer, Optional ucuncu As Integer = 0)
        Dim doc = anaForm.Document
        doc.TextStyles.Add("Sc", doc.TextStyles("Standard"))
        Dim katman = hatlar(0)._Layer
        Dim eleman = Sub(tip As Integer, a As Vector, b As Vector, veri As Dictionary(Of String, String))
                         Dim t As New TransmissionObj(3, Class1.GetGlID(), {New PolylineVertex With {.Location = a}, New PolylineVertex With {.Location = b}}, False, katman, New AciColor(256), False, doc.LineTypes(1))
                         t.TypeAlt = tip
                         t.xDataNew = veri
                     End Sub
        Dim bara = Function(no As Integer, sira As Integer, tur As BusType) New Dictionary(Of String, String) From {
            {"no", CStr(no)}, {"Name", dil.dilOku.SahHane & "-" & sira}, {"BusType", CStr(CInt(tur))}, {"FinalV", "0"}, {"FinalAngle", "0"},
            {"MaxVar", "0"}, {"MinVar", "0"}, {"ShG", "0"}, {"ShB", "0"}}
        eleman(10, New Vector(0, 100), New Vector(0, 104), bara(slack, 1, BusType.Slack))
        eleman(10, New Vector(100, 100), New Vector(100, 104), bara(yuk, 2, BusType.LoadBus))
        eleman(EntityType.ACLINE, New Vector(0, 102), New Vector(100, 102), New Dictionary(Of String, String) From {
            {"bus1", CStr(slack)}, {"bus2", CStr(yuk)}, {"Status", "True"}, {"R", "1"}, {"X", "2"}, {"B", "0"}, {"Ratio", "0"}})
        If ucuncu = 0 Then Return
        eleman(10, New Vector(200, 100), New Vector(200, 104), bara(ucuncu, 3, BusType.LoadBus))
        eleman(EntityType.ACLINE, New Vector(100, 102), New Vector(200, 102), New Dictionary(Of String, String) From {
            {"bus1", CStr(yuk)}, {"bus2", CStr(ucuncu)}, {"Status", "True"}, {"R", "1"}, {"X", "2"}, {"B", "0"}, {"Ratio", "0"}})
    End Sub

    Private Sub Bitir()
        kapatici.Stop()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f IsNot anaForm AndAlso Not TypeOf f Is WeifenLuo.WinFormsUI.Docking.DockContent Then f.Close()
        Next
        anaForm.Dispose()
        If hata IsNot Nothing Then Throw hata
    End Sub

    ''' <summary>A button or menu item of the EDS page by its designer name.</summary>
    Private Shared Function Oge(ad As String) As ToolStripItem
        Dim f = edsClass.tabedasformNew
        Dim bul As Func(Of ToolStripItemCollection, ToolStripItem) =
            Function(ogeler)
                For Each o As ToolStripItem In ogeler
                    If o.Name = ad Then Return o
                    Dim alt = TryCast(o, ToolStripDropDownItem)
                    If alt IsNot Nothing Then
                        Dim b = bul(alt.DropDownItems)
                        If b IsNot Nothing Then Return b
                    End If
                Next
                Return Nothing
            End Function
        For Each ts In {f.ToolStripSetting, f.ToolStripDraw, f.ToolStripCalc, f.ToolStripEdsMetraj}
            Dim bulunan = bul(ts.Items)
            If bulunan IsNot Nothing Then Return bulunan
        Next
        Throw New ArgumentException(ad)
    End Function

    ''' <summary>A control of a dialog by its field name.</summary>
    Private Shared Function Denetim(Of T As Control)(f As Form, ad As String) As T
        Return CType(f.GetType().GetProperty(ad, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(f), T)
    End Function

    ''' <summary>
    ''' Pole numbering: the settings toolbar's numbering button (NumberBlockAttributes) numbers every
    ''' pole that carries a No attribute D1, D2, D3 in layer and drawing order, leaves the transformer
    ''' (no No) alone and opens the batch-attribute dialog.
    ''' </summary>
    <Fact>
    Public Sub Numbering_PolesGetConsecutiveNumbersAndTheBatchDialogOpens()
        Baslat()
        Try
            Assert.Contains(DirectCast(edsClass.PanelEdsSettings.Parent, TabPage), Ctl(Of TabControl)(anaForm, "MainTab").TabPages.Cast(Of TabPage))

            Oge("btnScale").PerformClick()

            Assert.Equal({"D1", "D2", "D3"}, direkler.Select(Function(d) CStr(d.Attributes("No").DefaultValue)).ToArray())
            Assert.False(trafo.Attributes.ContainsKey("No"))
            Assert.Single(Application.OpenForms.OfType(Of FormTopluIslem)())
        Finally
            Bitir()
        End Try
    End Sub

    ''' <summary>
    ''' Bulk load on a line (FormTopluYuk through edsClass.showLoadForm), under the Turkish culture the
    ''' program runs under: "12,5" kW is stored as 12.5, a blank reactive power as 100 and the
    ''' diversity in percent as a fraction.
    ''' </summary>
    <Fact>
    Public Sub BulkLoad_StoresPowerDiversityAndDefaultReactivePowerOnTheLine()
        Baslat()
        Try
            formaIs = Sub(f)
                          Denetim(Of TextBox)(f, "TextAktifGuc").Text = "12,5"
                          Denetim(Of TextBox)(f, "TextReaktifGuc").Text = ""
                          Denetim(Of ComboBox)(f, "ComboDiversite").Text = "80"
                          Denetim(Of Button)(f, "Button1").PerformClick()
                      End Sub

            KulturIle("tr-TR", Sub() edsClass.showLoadForm(hatlar(1)))
            If hata IsNot Nothing Then Throw hata

            Dim yuk As EdsHatBagliBilgi = hatlar(1).Attributes("TopluYukTanim").DefaultValue
            Assert.Equal(12.5, yuk.TopluYuk_P)
            Assert.Equal(100.0, yuk.TopluYuk_R)
            Assert.Equal(0.8, yuk.TopluYuk_diversite, 9)
            Assert.False(hatlar(0).Attributes.ContainsKey("TopluYukTanim"))
        Finally
            Bitir()
        End Try
    End Sub

    ''' <summary>
    ''' The EDS menu ("Shp Layer") and the other drop-downs (the two point-reading and draw-mode
    ''' menus, short circuit, coordinate lists) open without a box: their parents run no handler.
    ''' </summary>
    <Fact>
    Public Sub EdsMenu_TheDropDownsOpenWithoutABox()
        Baslat()
        Try
            For Each ad In {"ToolStripDropDownButton4", "ToolStripDropDownButton1", "ToolStripDropDownButton2", "ToolStripMenuItem5", "ToolStripMenuItem11"}
                Oge(ad).PerformClick()
            Next

            Assert.Empty(mesajlar)
        Finally
            Bitir()
        End Try
    End Sub

    ''' <summary>
    ''' Settings and mode: OK in the settings dialog with no new-installation layers puts the project
    ''' in the existing-installation state (EskiVektorselects 1, window map) and shows and unlocks every
    ''' layer, a hidden and locked one included.
    ''' </summary>
    <Fact>
    Public Sub Settings_OkShowsAndUnlocksTheLayersOfTheExistingInstallation()
        Baslat()
        Try
            Dim katman = hatlar(0)._Layer
            katman.IsVisible = False
            katman.IsLocked = True
            formaIs = Sub(f) Denetim(Of Button)(f, "ButtonOK").PerformClick()

            Oge("btnSetProjection").PerformClick()

            Assert.Equal(1, anaForm.ProjeAyarlari.EskiVektorselects)
            Assert.Equal(HesaplaTipi.pencere, anaForm.ProjeAyarlari.mapdeneme)
            Assert.True(katman.IsVisible)
            Assert.False(katman.IsLocked)
        Finally
            Bitir()
        End Try
    End Sub

    ''' <summary>
    ''' Settings, copy to the new installation: the two numbered polylines of a layer of the existing
    ''' installation are copied to the new installation's layer of the same name, the two copies of
    ''' a shared number 5 under two numbers.
    ''' </summary>
    <Fact>
    Public Sub Settings_CopyToNewCopiesTheLayerAndGivesASharedNumberTwo()
        Baslat()
        Try
            Dim doc = anaForm.Document
            Dim katman = Function(ad As String)
                             Dim k As New Layers(ad, New AciColor(7), False, False, True, doc.LineTypes(1), LineWeight.Default1)
                             doc.Layers.Add(ad, k)
                             Return k
                         End Function
            Dim mevcut = katman("mdlScriptstr02485")
            Dim yeni = katman("mdlScriptstr01116")
            For i = 0 To 1
                Dim p As New PolyLineObj(0, Class1.GetGlID(), {New PolylineVertex With {.Location = New Vector(0, i * 10)}, New PolylineVertex With {.Location = New Vector(50, i * 10)}}, False, mevcut, New AciColor(256), False, doc.LineTypes(1))
                p.TypeAlt = EntityType.PolyLine
                p.Attributes = New Dictionary(Of String, AttributeStructureShort) From {{"mdlScriptstr02486", Oznitelik("mdlScriptstr02486", 5)}}
            Next
            formaIs = Sub(f) Denetim(Of Button)(f, "ButtonCopyToNew").PerformClick()

            Oge("btnSetProjection").PerformClick()

            Dim numaralar = yeni.CollectionEntities.Select(Function(h) CInt(CType(Runtime.InteropServices.GCHandle.FromIntPtr(h).Target, Entity).Attributes("mdlScriptstr02486").DefaultValue)).ToList()
            Assert.Equal(2, numaralar.Count)
            Assert.NotEqual(numaralar(0), numaralar(1))
            Assert.True(mevcut.IsLocked)
        Finally
            Bitir()
        End Try
    End Sub

    ''' <summary>
    ''' Demo gate: without a licence the pole list (BuildAndCopyReport) shows the demo message and
    ''' copies nothing.
    ''' </summary>
    <Fact>
    Public Sub DemoGate_ThePoleListShowsTheDemoMessageAndCopiesNothing()
        Baslat()
        Try
            Clipboard.SetText("önce")

            Oge("ToolStripMenuItem1").PerformClick()

            Assert.Single(mesajlar)
            Assert.Equal("önce", Clipboard.GetText())
        Finally
            Bitir()
        End Try
    End Sub

    ''' <summary>
    ''' Colouring (FormRenk): voltage colouring and the energy path set their flags, and "none" drops
    ''' both line colourings but keeps the energy path.
    ''' </summary>
    <Fact>
    Public Sub Colouring_OptionsSetAndClearTheColouringFlags()
        Baslat()
        Try
            Class1.eds_renk_enum = 0
            Oge("btnDuzenle").PerformClick()
            Dim f = Application.OpenForms.OfType(Of FormRenk)().Single()

            Denetim(Of RadioButton)(f, "RadioVoltage").Checked = True
            Denetim(Of CheckBox)(f, "CheckEnergyPath").Checked = True
            Assert.Equal(eds_renk.Gerilim Or eds_renk.EnerjiYolu, Class1.eds_renk_enum)
            Denetim(Of RadioButton)(f, "RadioCurrent").Checked = True
            Assert.Equal(eds_renk.Akim Or eds_renk.EnerjiYolu, Class1.eds_renk_enum)
            Denetim(Of RadioButton)(f, "RadioNone").Checked = True
            Assert.Equal(eds_renk.EnerjiYolu, Class1.eds_renk_enum)
        Finally
            Bitir()
        End Try
    End Sub

    ''' <summary>
    ''' Load flow: a 10 kV slack bus feeding a 1 MW + 0.5 Mvar load through a 1 + 2j Ω line, drawn as
    ''' load-flow elements (TransmissionObj bars and a line), solved by PowerAnaliz (PrepareData, then
    ''' the Newton-Raphson iteration) and reported by the load-flow button of the calculation panel,
    ''' which "Ekle" (the data dialog) enables. The load bus voltage satisfies V2 = V1 - Z·conj(S/V2),
    ''' and the line loss is three times |S/V2|²·R.
    ''' </summary>
    <Fact>
    Public Sub LoadFlow_NewtonRaphsonSolvesATwoBusFeederAndTheReportShowsTheFlow()
        Baslat()
        Try
            ' The calculation strip, in its panel on the EDS page: "Ekle" opens the data dialog, and
            ' closing it with transformer load profiles loaded enables the load-flow button (OpenDataForm).
            edsClass.TrafoYukProfili = New Dictionary(Of String, YukProfili) From {{"TR2", New YukProfili With {.p = {1000.0}, .q = {500.0}, .p_uretim = {0.0}, .q_uretim = {0.0}}}}
            anaForm.Show()
            Ctl(Of TabControl)(anaForm, "MainTab").SelectedTab = DirectCast(edsClass.PanelEdsSettings.Parent, TabPage)
            Dim ekle = Oge("btnAdd")
            Assert.True(ekle.Visible AndAlso ekle.Enabled)
            ekle.PerformClick()
            Dim yukAkisi = Oge("btnJoin")
            Assert.True(yukAkisi.Visible AndAlso yukAkisi.Enabled)
            ' The load-flow elements below can't be drawn (their sheet scale is not given): the window
            ' is not drawn again.
            anaForm.Hide()

            IkiBaraliHatCiz(1, 2)
            PowerAnaliz.Nodeler = New List(Of PlanlamaNodes) From {New PlanlamaNodes, New PlanlamaNodes With {.Bagli_tr_cbs_Kodlari = New List(Of String) From {"TR2"}}}
            ' NetworkPlanner hands the profiles on to PowerAnaliz.
            PowerAnaliz.TrafoYukProfili = edsClass.TrafoYukProfili
            PowerAnaliz.LossReport = New LossReport With {.MinMaxV = New Vector(0) {}, .LineLoss = New Vector(0) {}, .TrLoss = New Vector(0) {}}
            Dim pa As New PowerAnaliz With {.Trafolistesi = New List(Of BlockInsert)}
            edsClass.PowerFlowObj = pa

            pa.PrepareData()
            pa.newtonRaphson(0, 10, 1)
            pa.YukAkisi(0)

            Dim v1 As New Numerics.Complex(10, 0)
            Dim v2 = Numerics.Complex.FromPolarCoordinates(pa.Buss(2).V, pa.Buss(2).Theta)
            Dim s As New Numerics.Complex(1, 0.5)
            Dim z As New Numerics.Complex(1, 2)
            Assert.True((v1 - z * Numerics.Complex.Conjugate(s / v2) - v2).Magnitude < 0.0001)
            Assert.Equal(9.7946, pa.Buss(2).V, 4)
            Assert.InRange(pa.solvedIterationNo, 3, 10)
            Dim akim = s.Magnitude / pa.Buss(2).V
            Assert.Equal(3 * akim ^ 2 * 1, Math.Abs(PowerAnaliz.LossReport.LineLoss(0).Y), 4)

            yukAkisi.PerformClick()
            If hata IsNot Nothing Then Throw hata
            ' The report window shows PowerFlowResultSTR: the flow table of the solved hour, with the
            ' sending-end flow |V1·I| rounded to two decimals.
            Assert.Contains(CStr(Math.Round(s.Magnitude * v1.Magnitude / pa.Buss(2).V, 2)), pa.PowerFlowResultSTR)
        Finally
            Bitir()
        End Try
    End Sub

    ''' <summary>
    ''' A panel of the EDS page pressed on its background and dragged 40 px down (CustomPanel's own mouse
    ''' handlers, the cursor moved on the screen): the float preview shows while the button is held, and
    ''' on release the panel's toolstrip floats in a window of its own below the panel.
    ''' </summary>
    <Fact>
    Public Sub PanelDraggedDown_ItsToolstripFloatsInAWindow()
        Baslat()
        Try
            anaForm.Show()
            Dim panel = edsClass.PanelEdsSettings
            Ctl(Of TabControl)(anaForm, "MainTab").SelectedTab = DirectCast(panel.Parent, TabPage)
            Application.DoEvents()
            Dim fare = Sub(olay As String, yer As Point)
                           Cursor.Position = yer
                           GetType(Control).GetMethod(olay, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(panel, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                       End Sub
            Dim bas = panel.PointToScreen(New Point(20, panel.Height - 5))
            fare("OnMouseDown", bas)
            fare("OnMouseMove", bas + New Size(0, 40))
            Assert.True(anaForm.pnlMenuHolder.Visible)
            fare("OnMouseUp", bas + New Size(0, 40))
            Dim pencere = TryCast(edsClass.tabedasformNew.ToolStripSetting.Parent, Form)
            Assert.NotNull(pencere)
            Assert.True(pencere.Visible AndAlso pencere.Top > bas.Y)
            Assert.False(anaForm.pnlMenuHolder.Visible)
        Finally
            Bitir()
        End Try
    End Sub

    Private Shared Function Ctl(Of T)(o As Object, ad As String) As T
        Return CType(o.GetType().GetField("_" & ad, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o), T)
    End Function

End Class
