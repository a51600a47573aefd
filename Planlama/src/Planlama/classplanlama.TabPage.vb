' Builds the planning tab page and loads the settings that the planning tools read from shared
' fields. TabPageAdd creates a fresh PlanlamaTab and fills its map drop-down from the layer
' panel's visible layers. It then sizes, styles and adds the five tool panels, drops some of them
' depending on the product name, and attaches the page to the caller's tab control. Last, it
' copies stored "Kmk" settings into shared fields and enables or disables the metraj tools
' depending on whether the stored project folder exists.
Imports ObjLib
Imports Localization.UiStrings
Imports App.Symbols
Imports System.IO

Namespace Planlama
Partial Public Class classplanlama


    ''' <summary>
    ''' MainTab is declared without a type, so TabPages is resolved at run time on whatever object
    ''' the caller passes. The page is added to it only after its panels are final, and the settings
    ''' are loaded only after that.
    ''' </summary>
    Public Shared Sub TabPageAdd(MainTab)

        ' Every later reference in this method goes through this shared field, so calling
        ' TabPageAdd again replaces the earlier tab object instead of reusing it.
        PlanlamaTab = New PlanlamaTab()
        Dim TabPage = PlanlamaTab.TabPlanlama


        '--Haritalar--
        islemyapma = True
        ' islemyapma stays True while the items are listed and goes back to False before the click
        ' handler is attached and before LayerSec receives it.
        PlanlamaTab.ToolButtonHarita.DropDownItems.Clear()

        For Each level In DocumentHost.ActiveMainform1.LayerPanel.gorunenleri

            ' A level whose Harita equals planHarita is listed by map name alone; any other is
            ' listed as map and object name joined by a backslash, e.g. Harita "A" with Objname
            ' "B" gives "A\B".
            If level.Harita = planHarita Then
                PlanlamaTab.ToolButtonHarita.DropDownItems.Add(level.Harita)
            Else
                PlanlamaTab.ToolButtonHarita.DropDownItems.Add(level.Harita & "\" & level.Objname)
            End If

        Next

        islemyapma = False
        AddHandler PlanlamaTab.ToolButtonHarita.DropDownItemClicked, AddressOf DropDownHandlers.Instance.HandleToolItemClicked

        ' The button starts on "LEVEL-0", and that text is what LayerSec gets a few lines below.
        PlanlamaTab.ToolButtonHarita.Text = "LEVEL-0"
        PlanlamaTab.ToolHaritaCheckButton.Enabled = False

        layerleriekle()

        DocumentHost.ActiveMainform1.LayerPanel.LayerSec(PlanlamaTab.ToolButtonHarita.Text, islemyapma)
        DocumentHost.ActiveMainform1.LayerPanel.panellist()
        ' Selecting index 0 on an empty combo would throw, so the first coordinate entry is chosen
        ' only when the list has items.
        If PlanlamaTab.TooLComboCoordinat.Items.Count > 0 Then
            PlanlamaTab.TooLComboCoordinat.SelectedIndex = 0
        End If

        ' Each panel is paired with its own tool strip and given a caption and a tag name;
        ' PanelTagValidate below is called with the same tag string.
        PanelPlanlamaImport.initialSize(PlanlamaTab.ToolStrip2(), 0, 97, "Import", "PanelPlanlamaImport", Global.My.Resources.Image026)
        PanelPlanProjection.initialSize(PlanlamaTab.ToolStrip1(), 0, 97, "Projection", "PanelProjection", Global.My.Resources.Image026)
        PanelPlanSemboller.initialSize(PlanlamaTab.ToolStrip5(), 0, 97, "Semboller", "PanelPlanSemboller", Global.My.Resources.Image026)
        PanelPlanEnhEngel.initialSize(PlanlamaTab.ToolStrip4(), 0, 97, "EnhEngel", "PanelPlanEnhEngel", Global.My.Resources.Image026)
        PanelPlanMetraj.initialSize(PlanlamaTab.ToolStrip3(), 0, 97, "Metraj", "PanelPlanMetraj", Global.My.Resources.Image026)

        PanelPlanlamaImport.PanelTagValidate("PanelPlanlamaImport")
        PanelPlanProjection.PanelTagValidate("PanelProjection")
        PanelPlanEnhEngel.PanelTagValidate("PanelPlanEnhEngel")
        PanelPlanMetraj.PanelTagValidate("PanelPlanMetraj")

        ' The page is cleared first so it holds exactly these panels in this order.
        TabPage.Controls.Clear()

        With TabPage.Controls
            .Add(PanelPlanlamaImport)
            .Add(PanelPlanProjection)
            .Add(PanelPlanSemboller)
            .Add(PanelPlanEnhEngel)
            .Add(PanelPlanMetraj)
        End With

        ' For each strip the width grows by 200 before GetToolStripImage runs, so the background
        ' image is built for the widened size; reversing the two steps would size the image to the
        ' old width.
        PlanlamaTab.ToolStrip2().Renderer = DocumentHost.ColorClass
        PlanlamaTab.ToolStrip2().Width = PlanlamaTab.ToolStrip2().Width + 200
        PlanlamaTab.ToolStrip2().BackgroundImage = GetToolStripImage(PlanlamaTab.ToolStrip2().Width, PlanlamaTab.ToolStrip2().Height)
        PlanlamaTab.ToolStrip1().Renderer = DocumentHost.ColorClass
        PlanlamaTab.ToolStrip1().Width = PlanlamaTab.ToolStrip1().Width + 200
        PlanlamaTab.ToolStrip1().BackgroundImage = GetToolStripImage(PlanlamaTab.ToolStrip1().Width, PlanlamaTab.ToolStrip1().Height)
        PlanlamaTab.ToolStrip5().Renderer = DocumentHost.ColorClass
        PlanlamaTab.ToolStrip5().Width = PlanlamaTab.ToolStrip5().Width + 200
        PlanlamaTab.ToolStrip5().BackgroundImage = GetToolStripImage(PlanlamaTab.ToolStrip5().Width, PlanlamaTab.ToolStrip5().Height)
        PlanlamaTab.ToolStrip4().Renderer = DocumentHost.ColorClass
        PlanlamaTab.ToolStrip4().Width = PlanlamaTab.ToolStrip4().Width + 200
        PlanlamaTab.ToolStrip4().BackgroundImage = GetToolStripImage(PlanlamaTab.ToolStrip4().Width, PlanlamaTab.ToolStrip4().Height)
        PlanlamaTab.ToolStrip3().Renderer = DocumentHost.ColorClass
        PlanlamaTab.ToolStrip3().Width = PlanlamaTab.ToolStrip3().Width + 200
        PlanlamaTab.ToolStrip3().BackgroundImage = GetToolStripImage(PlanlamaTab.ToolStrip3().Width, PlanlamaTab.ToolStrip3().Height)

        ' The first product name removes two panels and disables the metraj strip and
        ' ToolStripButton21. The next two names keep all five panels. Any other name removes only
        ' PanelPlanEnhEngel. Removed panels have already been sized and styled above.
        Select Case My.Application.Info.ProductName
            Case "EPLANLAMA"
                TabPage.Controls.Remove(PanelPlanSemboller)
                TabPage.Controls.Remove(PanelPlanEnhEngel)
                PlanlamaTab.ToolStripMetraj.Enabled = False
                PlanlamaTab.ToolStripButton21.Enabled = False
            Case "DAHILFK", "PLANLAMA"
            Case Else
                TabPage.Controls.Remove(PanelPlanEnhEngel)
        End Select

        MainTab.TabPages.Add(TabPage)

        ' panellerResize runs after the page is in the tab control.
        DocumentHost.panellerResize(TabPage)


        '-Setting------------------------------------------------------------------------
        Dim kmkyol As String = GetSetting(AppName, "KMK", "Folder", CaptionNames.CurrentDwgPath)
        Dim kmkdosya As String = GetSetting(AppName, "KMK", "KmkFile", "")

        ' A folder F and file K give F\K; when no file name is stored, the current drawing path is
        ' passed to bfGuncelle instead.
        Dim destinyol = kmkyol & "\" & kmkdosya

        If String.IsNullOrEmpty(kmkdosya) Then destinyol = DocumentHost.CurrentDwgPath
        bfGuncelle(destinyol)

        ' GetSetting returns a string, which is converted to the field's type here; the same value
        ' is shown in ComboBox1 further down.
        BuzyukuBolge = GetSetting(AppName, "KMK", "BuyuklukBolge", 2)

        ' tesistipi is reset to 0 on every call, not read from settings.
        tesistipi = 0

        ' The block size is read before the cable and channel lists are loaded.
        DocumentHost.ecw_imageBlockSize = GetSetting(AppName, "KMK", "ecw_imageBlockSize", 256)
        kablolari_yukle()
        KanallariYukle()

        ' Each of the three span limits (defaults 45, 25 and 150) has a companion Esit flag that
        ' defaults to True.
        MaxAgHavaiHatMesafesi = GetSetting(AppName, "Kmk", "MaxAgHavaiHatMesafesi", 45)
        MaxAgHavaiHatMesafesiEsit = GetSetting(AppName, "Kmk", "MaxAgHavaiHatMesafesiEsit", True)

        MaxAydHavaiHatMesafesi = GetSetting(AppName, "Kmk", "MaxAydHavaiHatMesafesi", 25)
        MaxAydHavaiHatMesafesiEsit = GetSetting(AppName, "Kmk", "MaxAydHavaiHatMesafesiEsit", True)

        MaxEnhHavaiHatMesafesi = GetSetting(AppName, "Kmk", "MaxEnhHavaiHatMesafesi", 150)
        MaxEnhHavaiHatMesafesiEsit = GetSetting(AppName, "Kmk", "MaxEnhHavaiHatMesafesiEsit", True)

        ' The fallback values here are class symbols and are used unchanged when nothing is
        ' stored.
        TraversAgMinTasiyici = GetSetting(AppName, "Kmk", "TraversAgMinTasiyici", aB)
        TraversAgMinDurdurucu = GetSetting(AppName, "Kmk", "TraversAgMinDurdurucu", aC)

        TraversOgMinTasiyici = GetSetting(AppName, "Kmk", "TraversOgMinTasiyici", aD)
        TraversOgMinDurdurucu = GetSetting(AppName, "Kmk", "TraversOgMinDurdurucu", aE)
        TraversOgMinNihayet = GetSetting(AppName, "Kmk", "TraversOgMinNihayet", aC)

        DirekOgMinDirekBoyu = GetSetting(AppName, "Kmk", "DirekOgMinDirekBoyu", 11)

        IzolatorAgMinTasiyici = GetSetting(AppName, "Kmk", "IzolatorAgMinTasiyici", aF)
        IzolatorAgMinNihayet = GetSetting(AppName, "Kmk", "IzolatorAgMinNihayet", aF)

        IzolatorMalzCesidi = GetSetting(AppName, "Kmk", "IzolatorMalzCesidi", 0)
        IzolatorDuzeni = GetSetting(AppName, "Kmk", "IzolatorDuzeni", 0)
        OgJamperAtlama = GetSetting(AppName, "Kmk", "OgJamper2003Atlamali", True)
        AerNotrKatsayi = GetSetting(AppName, "Kmk", "AerNotrKatsayi", 10)

        ' A stored value containing "Sel" becomes aD, and one containing "Aer" becomes aE. The
        ' second test runs on the result of the first.
        If TraversOgMinTasiyici.Contains("Sel") Then TraversOgMinTasiyici = aD
        If TraversOgMinTasiyici.Contains("Aer") Then TraversOgMinTasiyici = aE

        AgMinBetonDurdurucu = GetSetting(AppName, "Kmk", "AgMinBetonDurdurucu", 6)
        AgMinBetonNihayet = GetSetting(AppName, "Kmk", "AgMinBetonNihayet", 8)

        AgMinPotans = GetSetting(AppName, "Kmk", "AgMinPotans", 5)

        IzolatorSistipi = GetSetting(AppName, "Kmk", "IzolatorSistipi", 0)
        DigitSayisi = GetSetting(AppName, "Kmk", "DigitSayisi", 1)
        SembolOlcek = GetSetting(AppName, "Kmk", "SembolOlcek", 1)

        aer50uzeriK1 = GetSetting(AppName, "Kmk", "aer50uzeriK1", 1)


        MinPotansBoyu = GetSetting(AppName, "Kmk", "MinPotansBoyu", 50)


        MinAgDemirTraversBoyu = GetSetting(AppName, "Kmk", "MinAgDemirTraversBoyu", 80)
        MinAgDemirTraversNihayetBoyu = GetSetting(AppName, "Kmk", "MinAgDemirTraversNihayetBoyu", 100)


        MinAgDemirDirek = GetSetting(AppName, "Kmk", "MinAgDemirDirek", aG)
        MinAgDemirDirekBransman = GetSetting(AppName, "Kmk", "MinAgDemirDirekBransman", aj)
        MinAgDemirDirekNihayet = GetSetting(AppName, "Kmk", "MinAgDemirDirekNihayet", aj)

        MinOgDemirDirek = GetSetting(AppName, "Kmk", "MinOgDemirDirek", aI)
        MinOgDemirDirekBransman = GetSetting(AppName, "Kmk", "MinOgDemirDirekBransman", aK)
        MinOgDemirDirekNihayet = GetSetting(AppName, "Kmk", "MinOgDemirDirekNihayet", aK)

        MinAgAgacDirek = GetSetting(AppName, "Kmk", "MinAgAgacDirek", aZ)
        MinOgAgacDirek = GetSetting(AppName, "Kmk", "MinOgAgacDirek", aL)
        MinOgDemirDirekPotansli = GetSetting(AppName, "Kmk", "MinOgDemirDirekPotansli", aN)

        AgTepeTolerans = GetSetting(AppName, "Kmk", "AgTepeTolerans", 0)

        RealTimeDrawing = GetSetting(AppName, "Kmk", "Realtimedrawing", False)

        RealTimeNumber = GetSetting(AppName, "Kmk", "RealtimeNumber", False)


        PlanlamaTab.ComboBox1.Text = BuzyukuBolge

        CheckBoxKorumaVar = GetSetting(AppName, "Kmk", "CheckBoxKorumaVar", True)
        CheckAtipiDaire = GetSetting(AppName, "Kmk", "CheckAtipiDaire", False)
        ComboTextWidthFactor = GetSetting(AppName, "Kmk", "ComboTextWidthFactor", 0.5)
        ComboEnhTrTravers = GetSetting(AppName, "Kmk", "ComboEnhTrTravers", aU)
        ComboToprakTemas = GetSetting(AppName, "Kmk", "ComboToprakTemas", 6)
        HavaiiletkenEtiketSabit = GetSetting(AppName, "Kmk", "HavaiiletkenEtiketSabit", True)
        YeraltiletkenEtiketSabit = GetSetting(AppName, "Kmk", "YeraltiletkenEtiketSabit", False)

        MaxMesafeSinirla = GetSetting(AppName, "Kmk", "MaxMesafeSinirla", False)

        ' If reading either value throws, the exception is discarded and any assignment after the
        ' failing one is skipped, so TaslakOsnapModu keeps its earlier value when TaslakMesafeModu
        ' fails.
        Try
            TaslakMesafeModu = GetSetting(AppName, "Kmk", "TaslakModu", True)
            TaslakOsnapModu = GetSetting(AppName, "Kmk", "TaslakosnapModu", False)
        Catch ex As Exception
        End Try

        '------projectfolderload-----------------------
        Dim mPath = GetSetting(AppName, AppNames.BeklemeYeri, "ProjectFolder", "LEVEL-0")
        ' "LEVEL-0" is both the default and the marker for an unset folder. The startup path plus
        ' StartPathMP is saved and read back so later runs find a real path.
        If mPath = "LEVEL-0" Then
            SaveSetting(AppName, AppNames.BeklemeYeri, "ProjectFolder", Application.StartupPath & CaptionNames.StartPathMP)
            mPath = GetSetting(AppName, AppNames.BeklemeYeri, "ProjectFolder", Application.StartupPath & CaptionNames.StartPathMP)
        End If
        ' When the folder is missing, the Km and metraj buttons are disabled with an explanatory
        ' tooltip. The other branch does not re-enable ToolStripMetraj, so a product-based disable
        ' above still holds.
        If Not Directory.Exists(mPath) Then
            'metraja izin verme
            PlanlamaTab.ToolStripButtonKm.Enabled = False

            PlanlamaTab.ToolStripButtonKm.ToolTipText = CaptionNames.NoDefaultF
            PlanlamaTab.ToolStripMetraj.Enabled = False
            PlanlamaTab.ToolStripMetraj.ToolTipText = CaptionNames.NoDefaultF

        Else
            ' The history and engel menus are rebuilt only when the project folder exists, and
            ' ToolStripButtonIletken's Tag is cleared in the same case.
            CableTools.RebuildHistoryMenu()
            BuildEngelMenu()
            PlanlamaTab.ToolStripButtonIletken.Tag = Nothing
        End If

    End Sub


End Class
End Namespace
