''' <summary>
''' The option pages whose controls FormOptions' code drives (display, selection and grips, files, drafting
''' aids, profiles); InitializeComponent builds only the General/Symbols/Text/Views/Points pages. Texts the
''' code does not set hold the control's name.
''' </summary>
Partial Public Class FormOptions
    Inherits System.Windows.Forms.Form

    Friend WithEvents Drop_Box1_Add_row As System.Windows.Forms.Button
    Friend WithEvents Drop_Box1_Rename As System.Windows.Forms.Button
    Friend WithEvents Drop_Box1_Delete As System.Windows.Forms.Button
    Friend WithEvents TabPageProfil As System.Windows.Forms.TabPage
    Friend WithEvents FlowPanelProfil As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TabPageEkran As System.Windows.Forms.TabPage
    Friend WithEvents FlowPanelEkran As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TabPageSecim As System.Windows.Forms.TabPage
    Friend WithEvents FlowPanelSecim As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TabPageDosya As System.Windows.Forms.TabPage
    Friend WithEvents FlowPanelDosya As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TabPageCizim As System.Windows.Forms.TabPage
    Friend WithEvents FlowPanelCizim As System.Windows.Forms.FlowLayoutPanel

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeOptionPages()
        Me.TabPageProfil = New System.Windows.Forms.TabPage() With {.Name = "TabPageProfil", .Text = "Profiller", .UseVisualStyleBackColor = True}
        Me.FlowPanelProfil = New System.Windows.Forms.FlowLayoutPanel() With {.Name = "FlowPanelProfil", .Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True}
        Me.TabPageProfil.Controls.Add(Me.FlowPanelProfil)
        Me.TabControlOptions.Controls.Add(Me.TabPageProfil)
        Me.TabPageEkran = New System.Windows.Forms.TabPage() With {.Name = "TabPageEkran", .Text = "Ekran", .UseVisualStyleBackColor = True}
        Me.FlowPanelEkran = New System.Windows.Forms.FlowLayoutPanel() With {.Name = "FlowPanelEkran", .Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True}
        Me.TabPageEkran.Controls.Add(Me.FlowPanelEkran)
        Me.TabControlOptions.Controls.Add(Me.TabPageEkran)
        Me.TabPageSecim = New System.Windows.Forms.TabPage() With {.Name = "TabPageSecim", .Text = "Seçim", .UseVisualStyleBackColor = True}
        Me.FlowPanelSecim = New System.Windows.Forms.FlowLayoutPanel() With {.Name = "FlowPanelSecim", .Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True}
        Me.TabPageSecim.Controls.Add(Me.FlowPanelSecim)
        Me.TabControlOptions.Controls.Add(Me.TabPageSecim)
        Me.TabPageDosya = New System.Windows.Forms.TabPage() With {.Name = "TabPageDosya", .Text = "Dosya", .UseVisualStyleBackColor = True}
        Me.FlowPanelDosya = New System.Windows.Forms.FlowLayoutPanel() With {.Name = "FlowPanelDosya", .Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True}
        Me.TabPageDosya.Controls.Add(Me.FlowPanelDosya)
        Me.TabControlOptions.Controls.Add(Me.TabPageDosya)
        Me.TabPageCizim = New System.Windows.Forms.TabPage() With {.Name = "TabPageCizim", .Text = "Çizim Yardımcıları", .UseVisualStyleBackColor = True}
        Me.FlowPanelCizim = New System.Windows.Forms.FlowLayoutPanel() With {.Name = "FlowPanelCizim", .Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True}
        Me.TabPageCizim.Controls.Add(Me.FlowPanelCizim)
        Me.TabControlOptions.Controls.Add(Me.TabPageCizim)
        Me.CbColorTheme = New System.Windows.Forms.ComboBox() With {.Name = "CbColorTheme", .Width = 150}
        Me.CbColorTheme.Items.AddRange(New Object() {"0", "1"})
        Me.CheckAutoRasterPerform = New System.Windows.Forms.CheckBox() With {.Name = "CheckAutoRasterPerform", .Text = "CheckAutoRasterPerform", .AutoSize = True}
        Me.CheckAutoSave = New System.Windows.Forms.CheckBox() With {.Name = "CheckAutoSave", .Text = "CheckAutoSave", .AutoSize = True}
        Me.CheckAutotrackFullScreen = New System.Windows.Forms.CheckBox() With {.Name = "CheckAutotrackFullScreen", .Text = "CheckAutotrackFullScreen", .AutoSize = True}
        Me.CheckAutotrackInfo = New System.Windows.Forms.CheckBox() With {.Name = "CheckAutotrackInfo", .Text = "CheckAutotrackInfo", .AutoSize = True}
        Me.CheckAutotrackPolar = New System.Windows.Forms.CheckBox() With {.Name = "CheckAutotrackPolar", .Text = "CheckAutotrackPolar", .AutoSize = True}
        Me.CheckBoundaryBoxOnGroup = New System.Windows.Forms.CheckBox() With {.Name = "CheckBoundaryBoxOnGroup", .Text = "CheckBoundaryBoxOnGroup", .AutoSize = True}
        Me.CheckBoxGripsShowBoundaryBoxGroups = New System.Windows.Forms.CheckBox() With {.Name = "CheckBoxGripsShowBoundaryBoxGroups", .Text = "CheckBoxGripsShowBoundaryBoxGroups", .AutoSize = True}
        Me.CheckBoxGripsShowSingleGroups = New System.Windows.Forms.CheckBox() With {.Name = "CheckBoxGripsShowSingleGroups", .Text = "CheckBoxGripsShowSingleGroups", .AutoSize = True}
        Me.CheckBoxGripsTipsShow = New System.Windows.Forms.CheckBox() With {.Name = "CheckBoxGripsTipsShow", .Text = "CheckBoxGripsTipsShow", .AutoSize = True}
        Me.CheckDispAutoTrackInfo = New System.Windows.Forms.CheckBox() With {.Name = "CheckDispAutoTrackInfo", .Text = "CheckDispAutoTrackInfo", .AutoSize = True}
        Me.CheckDispFullScreenVec = New System.Windows.Forms.CheckBox() With {.Name = "CheckDispFullScreenVec", .Text = "CheckDispFullScreenVec", .AutoSize = True}
        Me.CheckDisplayHighligtimageframe = New System.Windows.Forms.CheckBox() With {.Name = "CheckDisplayHighligtimageframe", .Text = "CheckDisplayHighligtimageframe", .AutoSize = True}
        Me.CheckDisplayShowTextBoundary = New System.Windows.Forms.CheckBox() With {.Name = "CheckDisplayShowTextBoundary", .Text = "CheckDisplayShowTextBoundary", .AutoSize = True}
        Me.CheckDisplaySolidFill = New System.Windows.Forms.CheckBox() With {.Name = "CheckDisplaySolidFill", .Text = "CheckDisplaySolidFill", .AutoSize = True}
        Me.CheckDispPolatTracVec = New System.Windows.Forms.CheckBox() With {.Name = "CheckDispPolatTracVec", .Text = "CheckDispPolatTracVec", .AutoSize = True}
        Me.CheckDraftingDisplaySnapAperture = New System.Windows.Forms.CheckBox() With {.Name = "CheckDraftingDisplaySnapAperture", .Text = "CheckDraftingDisplaySnapAperture", .AutoSize = True}
        Me.CheckDraftingMagnet = New System.Windows.Forms.CheckBox() With {.Name = "CheckDraftingMagnet", .Text = "CheckDraftingMagnet", .AutoSize = True}
        Me.CheckDraftingMarker = New System.Windows.Forms.CheckBox() With {.Name = "CheckDraftingMarker", .Text = "CheckDraftingMarker", .AutoSize = True}
        Me.CheckDspPrintArea = New System.Windows.Forms.CheckBox() With {.Name = "CheckDspPrintArea", .Text = "CheckDspPrintArea", .AutoSize = True}
        Me.CheckDsPrBackground = New System.Windows.Forms.CheckBox() With {.Name = "CheckDsPrBackground", .Text = "CheckDsPrBackground", .AutoSize = True}
        Me.CheckDwgDxfFileOpen = New System.Windows.Forms.CheckBox() With {.Name = "CheckDwgDxfFileOpen", .Text = "CheckDwgDxfFileOpen", .AutoSize = True}
        Me.CheckExplodeDimention = New System.Windows.Forms.CheckBox() With {.Name = "CheckExplodeDimention", .Text = "CheckExplodeDimention", .AutoSize = True}
        Me.CheckExportExplodeBlock = New System.Windows.Forms.CheckBox() With {.Name = "CheckExportExplodeBlock", .Text = "CheckExportExplodeBlock", .AutoSize = True}
        Me.CheckFileExportExplodeBlock = New System.Windows.Forms.CheckBox() With {.Name = "CheckFileExportExplodeBlock", .Text = "CheckFileExportExplodeBlock", .AutoSize = True}
        Me.CheckFileExportExplodeDimention = New System.Windows.Forms.CheckBox() With {.Name = "CheckFileExportExplodeDimention", .Text = "CheckFileExportExplodeDimention", .AutoSize = True}
        Me.CheckFileSafetyAutomaticSave = New System.Windows.Forms.CheckBox() With {.Name = "CheckFileSafetyAutomaticSave", .Text = "CheckFileSafetyAutomaticSave", .AutoSize = True}
        Me.CheckFileSafetyBackup = New System.Windows.Forms.CheckBox() With {.Name = "CheckFileSafetyBackup", .Text = "CheckFileSafetyBackup", .AutoSize = True}
        Me.CheckGripsGrip = New System.Windows.Forms.CheckBox() With {.Name = "CheckGripsGrip", .Text = "CheckGripsGrip", .AutoSize = True}
        Me.CheckGripSingleGripOnGroup = New System.Windows.Forms.CheckBox() With {.Name = "CheckGripSingleGripOnGroup", .Text = "CheckGripSingleGripOnGroup", .AutoSize = True}
        Me.CheckGripsTips = New System.Windows.Forms.CheckBox() With {.Name = "CheckGripsTips", .Text = "CheckGripsTips", .AutoSize = True}
        Me.CheckLayoutSheet = New System.Windows.Forms.CheckBox() With {.Name = "CheckLayoutSheet", .Text = "CheckLayoutSheet", .AutoSize = True}
        Me.CheckPanZoomRasterimage = New System.Windows.Forms.CheckBox() With {.Name = "CheckPanZoomRasterimage", .Text = "CheckPanZoomRasterimage", .AutoSize = True}
        Me.CheckPerformFill = New System.Windows.Forms.CheckBox() With {.Name = "CheckPerformFill", .Text = "CheckPerformFill", .AutoSize = True}
        Me.CheckPerformHighlight = New System.Windows.Forms.CheckBox() With {.Name = "CheckPerformHighlight", .Text = "CheckPerformHighlight", .AutoSize = True}
        Me.CheckSaveEvery30Minute = New System.Windows.Forms.CheckBox() With {.Name = "CheckSaveEvery30Minute", .Text = "CheckSaveEvery30Minute", .AutoSize = True}
        Me.CheckSelectAfterCommand = New System.Windows.Forms.CheckBox() With {.Name = "CheckSelectAfterCommand", .Text = "CheckSelectAfterCommand", .AutoSize = True}
        Me.CheckSelectObjectGroup = New System.Windows.Forms.CheckBox() With {.Name = "CheckSelectObjectGroup", .Text = "CheckSelectObjectGroup", .AutoSize = True}
        Me.CheckSelectObjectGrouping = New System.Windows.Forms.CheckBox() With {.Name = "CheckSelectObjectGrouping", .Text = "CheckSelectObjectGrouping", .AutoSize = True}
        Me.CheckShiftEdit = New System.Windows.Forms.CheckBox() With {.Name = "CheckShiftEdit", .Text = "CheckShiftEdit", .AutoSize = True}
        Me.CheckShowTxtBndry = New System.Windows.Forms.CheckBox() With {.Name = "CheckShowTxtBndry", .Text = "CheckShowTxtBndry", .AutoSize = True}
        Me.CheckSlctCurrentLayer = New System.Windows.Forms.CheckBox() With {.Name = "CheckSlctCurrentLayer", .Text = "CheckSlctCurrentLayer", .AutoSize = True}
        Me.CheckSnapMagnet = New System.Windows.Forms.CheckBox() With {.Name = "CheckSnapMagnet", .Text = "CheckSnapMagnet", .AutoSize = True}
        Me.CheckSnapMark = New System.Windows.Forms.CheckBox() With {.Name = "CheckSnapMark", .Text = "CheckSnapMark", .AutoSize = True}
        Me.CheckSnpApershow = New System.Windows.Forms.CheckBox() With {.Name = "CheckSnpApershow", .Text = "CheckSnpApershow", .AutoSize = True}
        Me.CheckUnselectEntityAftr = New System.Windows.Forms.CheckBox() With {.Name = "CheckUnselectEntityAftr", .Text = "CheckUnselectEntityAftr", .AutoSize = True}
        Me.cmbBrowseBtn = New System.Windows.Forms.Button() With {.Name = "cmbBrowseBtn", .Text = "cmbBrowseBtn"}
        Me.CmbColorOption1 = New System.Windows.Forms.ComboBox() With {.Name = "CmbColorOption1", .Width = 150}
        Me.CmbColorOption2 = New System.Windows.Forms.ComboBox() With {.Name = "CmbColorOption2", .Width = 150}
        Me.CmbColorOption3 = New System.Windows.Forms.ComboBox() With {.Name = "CmbColorOption3", .Width = 150}
        Me.CmbColorOption4 = New System.Windows.Forms.ComboBox() With {.Name = "CmbColorOption4", .Width = 150}
        Me.CmbColorOption5 = New System.Windows.Forms.ComboBox() With {.Name = "CmbColorOption5", .Width = 150}
        Me.CmbGrip_ON_Grip = New System.Windows.Forms.ComboBox() With {.Name = "CmbGrip_ON_Grip", .Width = 150}
        Me.CmbGrip_ON_Grip.Items.AddRange(New Object() {"CmbGrip_ON_Grip"})
        Me.CmbGrip_ON_HowerColor = New System.Windows.Forms.ComboBox() With {.Name = "CmbGrip_ON_HowerColor", .Width = 150}
        Me.CmbGrip_ON_Sel_Gp = New System.Windows.Forms.ComboBox() With {.Name = "CmbGrip_ON_Sel_Gp", .Width = 150}
        Me.CmbGripLineColor = New System.Windows.Forms.ComboBox() With {.Name = "CmbGripLineColor", .Width = 150}
        Me.cmbGripLineColorONHover = New System.Windows.Forms.ComboBox() With {.Name = "cmbGripLineColorONHover", .Width = 150}
        Me.cmbGripLineColorONHover.Items.AddRange(New Object() {"cmbGripLineColorONHover"})
        Me.CmbGripOptGripColor = New System.Windows.Forms.ComboBox() With {.Name = "CmbGripOptGripColor", .Width = 150}
        Me.CmbGripOptGripHighlight = New System.Windows.Forms.ComboBox() With {.Name = "CmbGripOptGripHighlight", .Width = 150}
        Me.CmbGripOptSelectControl1 = New System.Windows.Forms.ComboBox() With {.Name = "CmbGripOptSelectControl1", .Width = 150}
        Me.CmbGripOptSelectControl2 = New System.Windows.Forms.ComboBox() With {.Name = "CmbGripOptSelectControl2", .Width = 150}
        Me.CmbGripOptSelectionCondition = New System.Windows.Forms.ComboBox() With {.Name = "CmbGripOptSelectionCondition", .Width = 150}
        Me.CmbGripOptTips = New System.Windows.Forms.ComboBox() With {.Name = "CmbGripOptTips", .Width = 150}
        Me.CmbGripOptTipsBG = New System.Windows.Forms.ComboBox() With {.Name = "CmbGripOptTipsBG", .Width = 150}
        Me.CmbGripSelectCrossingColor = New System.Windows.Forms.ComboBox() With {.Name = "CmbGripSelectCrossingColor", .Width = 150}
        Me.CmbGripSelectSelectionColor = New System.Windows.Forms.ComboBox() With {.Name = "CmbGripSelectSelectionColor", .Width = 150}
        Me.CmbSlctAreaColor = New System.Windows.Forms.ComboBox() With {.Name = "CmbSlctAreaColor", .Width = 150}
        Me.CmbSlctSelectColor = New System.Windows.Forms.ComboBox() With {.Name = "CmbSlctSelectColor", .Width = 150}
        Me.Combo_Solid_Color_BOrder = New System.Windows.Forms.ComboBox() With {.Name = "Combo_Solid_Color_BOrder", .Width = 150}
        Me.Combo_Solid_Color_BOrder2 = New System.Windows.Forms.ComboBox() With {.Name = "Combo_Solid_Color_BOrder2", .Width = 150}
        Me.Combo_Solid_Color_BOrder3 = New System.Windows.Forms.ComboBox() With {.Name = "Combo_Solid_Color_BOrder3", .Width = 150}
        Me.Combo_Solid_Color_Box_Alpha = New System.Windows.Forms.ComboBox() With {.Name = "Combo_Solid_Color_Box_Alpha", .Width = 150}
        Me.Combo_Solid_Grip_Border = New System.Windows.Forms.ComboBox() With {.Name = "Combo_Solid_Grip_Border", .Width = 150}
        Me.Combo_Solid_Grip_Hover = New System.Windows.Forms.ComboBox() With {.Name = "Combo_Solid_Grip_Hover", .Width = 150}
        Me.Combo_Solid_Grip_Selected = New System.Windows.Forms.ComboBox() With {.Name = "Combo_Solid_Grip_Selected", .Width = 150}
        Me.Combo_Solid_Grip_Unselected = New System.Windows.Forms.ComboBox() With {.Name = "Combo_Solid_Grip_Unselected", .Width = 150}
        Me.ComboColorThemeSelect = New System.Windows.Forms.ComboBox() With {.Name = "ComboColorThemeSelect", .Width = 150}
        Me.ComboFileExportSaveas = New System.Windows.Forms.ComboBox() With {.Name = "ComboFileExportSaveas", .Width = 150}
        Me.ComboFileSave = New System.Windows.Forms.ComboBox() With {.Name = "ComboFileSave", .Width = 150}
        Me.ComboSelectionColor = New System.Windows.Forms.ComboBox() With {.Name = "ComboSelectionColor", .Width = 150}
        Me.ComboWindowCrossSelectionColor = New System.Windows.Forms.ComboBox() With {.Name = "ComboWindowCrossSelectionColor", .Width = 150}
        Me.ComboWindowSelectionAreaOpacity = New System.Windows.Forms.ComboBox() With {.Name = "ComboWindowSelectionAreaOpacity", .Width = 150}
        Me.ComboWindowSelectionColor = New System.Windows.Forms.ComboBox() With {.Name = "ComboWindowSelectionColor", .Width = 150}
        Me.DisplayRestoreAll = New System.Windows.Forms.Button() With {.Name = "DisplayRestoreAll", .Text = "DisplayRestoreAll"}
        Me.DisplayRestoreContext = New System.Windows.Forms.Button() With {.Name = "DisplayRestoreContext", .Text = "DisplayRestoreContext"}
        Me.Drive_BlutoothText = New System.Windows.Forms.TextBox() With {.Name = "Drive_BlutoothText", .Width = 100}
        Me.GlobalSettings_Window = New System.Windows.Forms.ListBox() With {.Name = "GlobalSettings_Window", .Size = New System.Drawing.Size(150, 80)}
        Me.Grip_Sel_Tab_control = New System.Windows.Forms.TabControl() With {.Name = "Grip_Sel_Tab_control", .Size = New System.Drawing.Size(200, 60)}
        Me.GroupBoxAutoTrack = New System.Windows.Forms.GroupBox() With {.Name = "GroupBoxAutoTrack", .Text = "GroupBoxAutoTrack"}
        Me.GroupBoxExport = New System.Windows.Forms.GroupBox() With {.Name = "GroupBoxExport", .Text = "GroupBoxExport"}
        Me.GroupBoxFileOpen = New System.Windows.Forms.GroupBox() With {.Name = "GroupBoxFileOpen", .Text = "GroupBoxFileOpen"}
        Me.GroupBoxFileSafety = New System.Windows.Forms.GroupBox() With {.Name = "GroupBoxFileSafety", .Text = "GroupBoxFileSafety"}
        Me.GroupBoxSnapAperture = New System.Windows.Forms.GroupBox() With {.Name = "GroupBoxSnapAperture", .Text = "GroupBoxSnapAperture"}
        Me.GroupBoxSnapSettings = New System.Windows.Forms.GroupBox() With {.Name = "GroupBoxSnapSettings", .Text = "GroupBoxSnapSettings"}
        Me.GroupBoxVisualEffects = New System.Windows.Forms.GroupBox() With {.Name = "GroupBoxVisualEffects", .Text = "GroupBoxVisualEffects"}
        Me.LabelCrossingSelectionColor = New System.Windows.Forms.Label() With {.Name = "LabelCrossingSelectionColor", .Text = "LabelCrossingSelectionColor", .AutoSize = True}
        Me.LabelExportSaveAs = New System.Windows.Forms.Label() With {.Name = "LabelExportSaveAs", .Text = "LabelExportSaveAs", .AutoSize = True}
        Me.LabelFileExtention = New System.Windows.Forms.Label() With {.Name = "LabelFileExtention", .Text = "LabelFileExtention", .AutoSize = True}
        Me.LabelNumberofFilesOpened = New System.Windows.Forms.Label() With {.Name = "LabelNumberofFilesOpened", .Text = "LabelNumberofFilesOpened", .AutoSize = True}
        Me.LabelObjectLimitPalet = New System.Windows.Forms.Label() With {.Name = "LabelObjectLimitPalet", .Text = "LabelObjectLimitPalet", .AutoSize = True}
        Me.LabelObjSelectionLimitGrip = New System.Windows.Forms.Label() With {.Name = "LabelObjSelectionLimitGrip", .Text = "LabelObjSelectionLimitGrip", .AutoSize = True}
        Me.LabelSaveAs = New System.Windows.Forms.Label() With {.Name = "LabelSaveAs", .Text = "LabelSaveAs", .AutoSize = True}
        Me.LabelSaveEveryMinute = New System.Windows.Forms.Label() With {.Name = "LabelSaveEveryMinute", .Text = "LabelSaveEveryMinute", .AutoSize = True}
        Me.LabelSelectionAreaOpacity = New System.Windows.Forms.Label() With {.Name = "LabelSelectionAreaOpacity", .Text = "LabelSelectionAreaOpacity", .AutoSize = True}
        Me.LabelSelectionColor = New System.Windows.Forms.Label() With {.Name = "LabelSelectionColor", .Text = "LabelSelectionColor", .AutoSize = True}
        Me.LabelWindowSelectionColor = New System.Windows.Forms.Label() With {.Name = "LabelWindowSelectionColor", .Text = "LabelWindowSelectionColor", .AutoSize = True}
        Me.lbl1 = New System.Windows.Forms.Label() With {.Name = "lbl1", .Text = "lbl1", .AutoSize = True}
        Me.lbl10 = New System.Windows.Forms.Label() With {.Name = "lbl10", .Text = "lbl10", .AutoSize = True}
        Me.lbl11 = New System.Windows.Forms.Label() With {.Name = "lbl11", .Text = "lbl11", .AutoSize = True}
        Me.lbl2 = New System.Windows.Forms.Label() With {.Name = "lbl2", .Text = "lbl2", .AutoSize = True}
        Me.lbl3 = New System.Windows.Forms.Label() With {.Name = "lbl3", .Text = "lbl3", .AutoSize = True}
        Me.lbl4 = New System.Windows.Forms.Label() With {.Name = "lbl4", .Text = "lbl4", .AutoSize = True}
        Me.lbl5 = New System.Windows.Forms.Label() With {.Name = "lbl5", .Text = "lbl5", .AutoSize = True}
        Me.lbl6 = New System.Windows.Forms.Label() With {.Name = "lbl6", .Text = "lbl6", .AutoSize = True}
        Me.lbl7 = New System.Windows.Forms.Label() With {.Name = "lbl7", .Text = "lbl7", .AutoSize = True}
        Me.lbl8 = New System.Windows.Forms.Label() With {.Name = "lbl8", .Text = "lbl8", .AutoSize = True}
        Me.lbl9 = New System.Windows.Forms.Label() With {.Name = "lbl9", .Text = "lbl9", .AutoSize = True}
        Me.listboxContexts = New System.Windows.Forms.ListBox() With {.Name = "listboxContexts", .Size = New System.Drawing.Size(150, 80)}
        Me.listboxContexts.Items.AddRange(New Object() {"Model Space", "Layout", "Block Editor", "Command Line", "Print Preview"})
        Me.ListSetConfig = New System.Windows.Forms.ListBox() With {.Name = "ListSetConfig", .Size = New System.Drawing.Size(150, 80)}
        Me.Name_Global_Settings1 = New System.Windows.Forms.Label() With {.Name = "Name_Global_Settings1", .Text = "Name_Global_Settings1", .AutoSize = True}
        Me.OPGridTopicList = New System.Windows.Forms.ListBox() With {.Name = "OPGridTopicList", .Size = New System.Drawing.Size(150, 80)}
        Me.OPGridTopicList.Items.AddRange(New Object() {"Model Space", "Layout", "Block Editor", "Command Line", "Print Preview"})
        Me.Panel12 = New System.Windows.Forms.Panel() With {.Name = "Panel12", .Size = New System.Drawing.Size(40, 40)}
        Me.Panel3 = New System.Windows.Forms.Panel() With {.Name = "Panel3", .Size = New System.Drawing.Size(40, 40)}
        Me.Panel5 = New System.Windows.Forms.Panel() With {.Name = "Panel5", .Size = New System.Drawing.Size(40, 40)}
        Me.Panel6 = New System.Windows.Forms.Panel() With {.Name = "Panel6", .Size = New System.Drawing.Size(40, 40)}
        Me.Panel9 = New System.Windows.Forms.Panel() With {.Name = "Panel9", .Size = New System.Drawing.Size(40, 40)}
        Me.pic1 = New System.Windows.Forms.ComboBox() With {.Name = "pic1", .Width = 150}
        Me.pic10 = New System.Windows.Forms.ComboBox() With {.Name = "pic10", .Width = 150}
        Me.pic11 = New System.Windows.Forms.ComboBox() With {.Name = "pic11", .Width = 150}
        Me.pic2 = New System.Windows.Forms.ComboBox() With {.Name = "pic2", .Width = 150}
        Me.pic3 = New System.Windows.Forms.ComboBox() With {.Name = "pic3", .Width = 150}
        Me.pic4 = New System.Windows.Forms.ComboBox() With {.Name = "pic4", .Width = 150}
        Me.pic5 = New System.Windows.Forms.ComboBox() With {.Name = "pic5", .Width = 150}
        Me.pic6 = New System.Windows.Forms.ComboBox() With {.Name = "pic6", .Width = 150}
        Me.pic7 = New System.Windows.Forms.ComboBox() With {.Name = "pic7", .Width = 150}
        Me.pic8 = New System.Windows.Forms.ComboBox() With {.Name = "pic8", .Width = 150}
        Me.pic9 = New System.Windows.Forms.ComboBox() With {.Name = "pic9", .Width = 150}
        Me.PictureGripPrev = New System.Windows.Forms.PictureBox() With {.Name = "PictureGripPrev"}
        Me.PictureSelectPixBox = New System.Windows.Forms.PictureBox() With {.Name = "PictureSelectPixBox"}
        Me.ScrollBarCrossSize = New System.Windows.Forms.HScrollBar() With {.Name = "ScrollBarCrossSize", .Width = 150}
        Me.ScrollBarGripSize = New System.Windows.Forms.HScrollBar() With {.Name = "ScrollBarGripSize", .Width = 150}
        Me.ScrollBoxSize = New System.Windows.Forms.HScrollBar() With {.Name = "ScrollBoxSize", .Width = 150}
        Me.ScrollPickBoxSize = New System.Windows.Forms.HScrollBar() With {.Name = "ScrollPickBoxSize", .Width = 150}
        Me.ScrollSnpApertureSize = New System.Windows.Forms.HScrollBar() With {.Name = "ScrollSnpApertureSize", .Width = 150}
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer() With {.Name = "SplitContainer1", .Size = New System.Drawing.Size(420, 290)}
        Me.TextArcCreaseSeg = New System.Windows.Forms.TextBox() With {.Name = "TextArcCreaseSeg", .Width = 100}
        Me.TextBoxFileSafetyExtention = New System.Windows.Forms.TextBox() With {.Name = "TextBoxFileSafetyExtention", .Width = 100}
        Me.TextBoxFileSafetySaveMinutes = New System.Windows.Forms.TextBox() With {.Name = "TextBoxFileSafetySaveMinutes", .Width = 100}
        Me.TextBoxNumberRecentlyFiles = New System.Windows.Forms.TextBox() With {.Name = "TextBoxNumberRecentlyFiles", .Width = 100}
        Me.TextBoxObjectSelectionLimitGrip = New System.Windows.Forms.TextBox() With {.Name = "TextBoxObjectSelectionLimitGrip", .Width = 100}
        Me.TextDspAppearThres = New System.Windows.Forms.TextBox() With {.Name = "TextDspAppearThres", .Width = 100}
        Me.TextDspCrossSize = New System.Windows.Forms.TextBox() With {.Name = "TextDspCrossSize", .Width = 100}
        Me.TextObjectLimitProperty = New System.Windows.Forms.TextBox() With {.Name = "TextObjectLimitProperty", .Width = 100}
        Me.TextPolyCurveSeg = New System.Windows.Forms.TextBox() With {.Name = "TextPolyCurveSeg", .Width = 100}
        Me.TrackBarApertureSize = New System.Windows.Forms.TrackBar() With {.Name = "TrackBarApertureSize"}
        Me.txtBackupExt = New System.Windows.Forms.TextBox() With {.Name = "txtBackupExt", .Width = 100}
        Me.txtBackupPath = New System.Windows.Forms.TextBox() With {.Name = "txtBackupPath", .Width = 100}
        Me.txtFile_ConvPath = New System.Windows.Forms.TextBox() With {.Name = "txtFile_ConvPath", .Width = 100}
        Me.txtGripObjSlctLimit = New System.Windows.Forms.TextBox() With {.Name = "txtGripObjSlctLimit", .Width = 100}
        Me.txtProfileName2 = New System.Windows.Forms.TextBox() With {.Name = "txtProfileName2", .Width = 100}
        Me.txtRecentFile = New System.Windows.Forms.TextBox() With {.Name = "txtRecentFile", .Width = 100}
        Me.txtSlctObjectLimit = New System.Windows.Forms.TextBox() With {.Name = "txtSlctObjectLimit", .Width = 100}
        Me.txtTimeToSave = New System.Windows.Forms.TextBox() With {.Name = "txtTimeToSave", .Width = 100}
        Me.UpDown2 = New System.Windows.Forms.NumericUpDown() With {.Name = "UpDown2"}
        Me.UpDown4 = New System.Windows.Forms.NumericUpDown() With {.Name = "UpDown4"}
        Me.UpDown5 = New System.Windows.Forms.NumericUpDown() With {.Name = "UpDown5"}
        Me.UpDown6 = New System.Windows.Forms.NumericUpDown() With {.Name = "UpDown6"}
        Me.Drop_Box1_Add_row = New System.Windows.Forms.Button() With {.Name = "Drop_Box1_Add_row", .Text = "Drop_Box1_Add_row"}
        Me.Drop_Box1_Rename = New System.Windows.Forms.Button() With {.Name = "Drop_Box1_Rename", .Text = "Drop_Box1_Rename"}
        Me.Drop_Box1_Delete = New System.Windows.Forms.Button() With {.Name = "Drop_Box1_Delete", .Text = "Drop_Box1_Delete"}
        Me.lbl1.Location = New System.Drawing.Point(5, 5)
        Me.pic1.Location = New System.Drawing.Point(5, 2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pic1)
        Me.lbl2.Location = New System.Drawing.Point(5, 30)
        Me.pic2.Location = New System.Drawing.Point(5, 27)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pic2)
        Me.lbl3.Location = New System.Drawing.Point(5, 55)
        Me.pic3.Location = New System.Drawing.Point(5, 52)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pic3)
        Me.lbl4.Location = New System.Drawing.Point(5, 80)
        Me.pic4.Location = New System.Drawing.Point(5, 77)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pic4)
        Me.lbl5.Location = New System.Drawing.Point(5, 105)
        Me.pic5.Location = New System.Drawing.Point(5, 102)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl5)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pic5)
        Me.lbl6.Location = New System.Drawing.Point(5, 130)
        Me.pic6.Location = New System.Drawing.Point(5, 127)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl6)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pic6)
        Me.lbl7.Location = New System.Drawing.Point(5, 155)
        Me.pic7.Location = New System.Drawing.Point(5, 152)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl7)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pic7)
        Me.lbl8.Location = New System.Drawing.Point(5, 180)
        Me.pic8.Location = New System.Drawing.Point(5, 177)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl8)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pic8)
        Me.lbl9.Location = New System.Drawing.Point(5, 205)
        Me.pic9.Location = New System.Drawing.Point(5, 202)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl9)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pic9)
        Me.lbl10.Location = New System.Drawing.Point(5, 230)
        Me.pic10.Location = New System.Drawing.Point(5, 227)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl10)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pic10)
        Me.lbl11.Location = New System.Drawing.Point(5, 255)
        Me.pic11.Location = New System.Drawing.Point(5, 252)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl11)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pic11)
        Me.FlowPanelEkran.Controls.Add(Me.CbColorTheme)
        Me.FlowPanelEkran.Controls.Add(Me.CheckAutoRasterPerform)
        Me.FlowPanelDosya.Controls.Add(Me.CheckAutoSave)
        Me.FlowPanelCizim.Controls.Add(Me.CheckAutotrackFullScreen)
        Me.FlowPanelCizim.Controls.Add(Me.CheckAutotrackInfo)
        Me.FlowPanelCizim.Controls.Add(Me.CheckAutotrackPolar)
        Me.FlowPanelEkran.Controls.Add(Me.CheckBoundaryBoxOnGroup)
        Me.FlowPanelSecim.Controls.Add(Me.CheckBoxGripsShowBoundaryBoxGroups)
        Me.FlowPanelSecim.Controls.Add(Me.CheckBoxGripsShowSingleGroups)
        Me.FlowPanelSecim.Controls.Add(Me.CheckBoxGripsTipsShow)
        Me.FlowPanelCizim.Controls.Add(Me.CheckDispAutoTrackInfo)
        Me.FlowPanelCizim.Controls.Add(Me.CheckDispFullScreenVec)
        Me.FlowPanelEkran.Controls.Add(Me.CheckDisplayHighligtimageframe)
        Me.FlowPanelEkran.Controls.Add(Me.CheckDisplayShowTextBoundary)
        Me.FlowPanelSecim.Controls.Add(Me.CheckDisplaySolidFill)
        Me.FlowPanelCizim.Controls.Add(Me.CheckDispPolatTracVec)
        Me.FlowPanelCizim.Controls.Add(Me.CheckDraftingDisplaySnapAperture)
        Me.FlowPanelCizim.Controls.Add(Me.CheckDraftingMagnet)
        Me.FlowPanelCizim.Controls.Add(Me.CheckDraftingMarker)
        Me.FlowPanelEkran.Controls.Add(Me.CheckDspPrintArea)
        Me.FlowPanelEkran.Controls.Add(Me.CheckDsPrBackground)
        Me.FlowPanelDosya.Controls.Add(Me.CheckDwgDxfFileOpen)
        Me.FlowPanelDosya.Controls.Add(Me.CheckExplodeDimention)
        Me.FlowPanelDosya.Controls.Add(Me.CheckExportExplodeBlock)
        Me.FlowPanelDosya.Controls.Add(Me.CheckFileExportExplodeBlock)
        Me.FlowPanelDosya.Controls.Add(Me.CheckFileExportExplodeDimention)
        Me.FlowPanelDosya.Controls.Add(Me.CheckFileSafetyAutomaticSave)
        Me.FlowPanelDosya.Controls.Add(Me.CheckFileSafetyBackup)
        Me.FlowPanelSecim.Controls.Add(Me.CheckGripsGrip)
        Me.FlowPanelSecim.Controls.Add(Me.CheckGripSingleGripOnGroup)
        Me.FlowPanelSecim.Controls.Add(Me.CheckGripsTips)
        Me.FlowPanelEkran.Controls.Add(Me.CheckLayoutSheet)
        Me.FlowPanelEkran.Controls.Add(Me.CheckPanZoomRasterimage)
        Me.FlowPanelEkran.Controls.Add(Me.CheckPerformFill)
        Me.FlowPanelEkran.Controls.Add(Me.CheckPerformHighlight)
        Me.FlowPanelDosya.Controls.Add(Me.CheckSaveEvery30Minute)
        Me.FlowPanelSecim.Controls.Add(Me.CheckSelectAfterCommand)
        Me.FlowPanelSecim.Controls.Add(Me.CheckSelectObjectGroup)
        Me.FlowPanelSecim.Controls.Add(Me.CheckSelectObjectGrouping)
        Me.FlowPanelSecim.Controls.Add(Me.CheckShiftEdit)
        Me.FlowPanelEkran.Controls.Add(Me.CheckShowTxtBndry)
        Me.FlowPanelSecim.Controls.Add(Me.CheckSlctCurrentLayer)
        Me.FlowPanelCizim.Controls.Add(Me.CheckSnapMagnet)
        Me.FlowPanelCizim.Controls.Add(Me.CheckSnapMark)
        Me.FlowPanelCizim.Controls.Add(Me.CheckSnpApershow)
        Me.FlowPanelSecim.Controls.Add(Me.CheckUnselectEntityAftr)
        Me.FlowPanelDosya.Controls.Add(Me.cmbBrowseBtn)
        Me.FlowPanelEkran.Controls.Add(Me.CmbColorOption1)
        Me.FlowPanelEkran.Controls.Add(Me.CmbColorOption2)
        Me.FlowPanelEkran.Controls.Add(Me.CmbColorOption3)
        Me.FlowPanelEkran.Controls.Add(Me.CmbColorOption4)
        Me.FlowPanelEkran.Controls.Add(Me.CmbColorOption5)
        Me.FlowPanelSecim.Controls.Add(Me.CmbGrip_ON_Grip)
        Me.FlowPanelSecim.Controls.Add(Me.CmbGrip_ON_HowerColor)
        Me.FlowPanelSecim.Controls.Add(Me.CmbGrip_ON_Sel_Gp)
        Me.FlowPanelSecim.Controls.Add(Me.CmbGripLineColor)
        Me.FlowPanelSecim.Controls.Add(Me.cmbGripLineColorONHover)
        Me.FlowPanelSecim.Controls.Add(Me.CmbGripOptGripColor)
        Me.FlowPanelSecim.Controls.Add(Me.CmbGripOptGripHighlight)
        Me.FlowPanelSecim.Controls.Add(Me.CmbGripOptSelectControl1)
        Me.FlowPanelSecim.Controls.Add(Me.CmbGripOptSelectControl2)
        Me.FlowPanelSecim.Controls.Add(Me.CmbGripOptSelectionCondition)
        Me.FlowPanelSecim.Controls.Add(Me.CmbGripOptTips)
        Me.FlowPanelSecim.Controls.Add(Me.CmbGripOptTipsBG)
        Me.FlowPanelSecim.Controls.Add(Me.CmbGripSelectCrossingColor)
        Me.FlowPanelSecim.Controls.Add(Me.CmbGripSelectSelectionColor)
        Me.FlowPanelSecim.Controls.Add(Me.CmbSlctAreaColor)
        Me.FlowPanelSecim.Controls.Add(Me.CmbSlctSelectColor)
        Me.FlowPanelSecim.Controls.Add(Me.Combo_Solid_Color_BOrder)
        Me.FlowPanelSecim.Controls.Add(Me.Combo_Solid_Color_BOrder2)
        Me.FlowPanelSecim.Controls.Add(Me.Combo_Solid_Color_BOrder3)
        Me.FlowPanelSecim.Controls.Add(Me.Combo_Solid_Color_Box_Alpha)
        Me.FlowPanelSecim.Controls.Add(Me.Combo_Solid_Grip_Border)
        Me.FlowPanelSecim.Controls.Add(Me.Combo_Solid_Grip_Hover)
        Me.FlowPanelSecim.Controls.Add(Me.Combo_Solid_Grip_Selected)
        Me.FlowPanelSecim.Controls.Add(Me.Combo_Solid_Grip_Unselected)
        Me.FlowPanelSecim.Controls.Add(Me.ComboColorThemeSelect)
        Me.FlowPanelDosya.Controls.Add(Me.ComboFileExportSaveas)
        Me.FlowPanelDosya.Controls.Add(Me.ComboFileSave)
        Me.FlowPanelSecim.Controls.Add(Me.ComboSelectionColor)
        Me.FlowPanelSecim.Controls.Add(Me.ComboWindowCrossSelectionColor)
        Me.FlowPanelSecim.Controls.Add(Me.ComboWindowSelectionAreaOpacity)
        Me.FlowPanelSecim.Controls.Add(Me.ComboWindowSelectionColor)
        Me.FlowPanelEkran.Controls.Add(Me.DisplayRestoreAll)
        Me.FlowPanelEkran.Controls.Add(Me.DisplayRestoreContext)
        Me.FlowPanelProfil.Controls.Add(Me.Drive_BlutoothText)
        Me.FlowPanelProfil.Controls.Add(Me.GlobalSettings_Window)
        Me.FlowPanelSecim.Controls.Add(Me.Grip_Sel_Tab_control)
        Me.FlowPanelCizim.Controls.Add(Me.GroupBoxAutoTrack)
        Me.FlowPanelDosya.Controls.Add(Me.GroupBoxExport)
        Me.FlowPanelDosya.Controls.Add(Me.GroupBoxFileOpen)
        Me.FlowPanelDosya.Controls.Add(Me.GroupBoxFileSafety)
        Me.FlowPanelCizim.Controls.Add(Me.GroupBoxSnapAperture)
        Me.FlowPanelCizim.Controls.Add(Me.GroupBoxSnapSettings)
        Me.FlowPanelEkran.Controls.Add(Me.GroupBoxVisualEffects)
        Me.FlowPanelSecim.Controls.Add(Me.LabelCrossingSelectionColor)
        Me.FlowPanelDosya.Controls.Add(Me.LabelExportSaveAs)
        Me.FlowPanelDosya.Controls.Add(Me.LabelFileExtention)
        Me.FlowPanelDosya.Controls.Add(Me.LabelNumberofFilesOpened)
        Me.FlowPanelSecim.Controls.Add(Me.LabelObjectLimitPalet)
        Me.FlowPanelSecim.Controls.Add(Me.LabelObjSelectionLimitGrip)
        Me.FlowPanelDosya.Controls.Add(Me.LabelSaveAs)
        Me.FlowPanelEkran.Controls.Add(Me.LabelSaveEveryMinute)
        Me.FlowPanelSecim.Controls.Add(Me.LabelSelectionAreaOpacity)
        Me.FlowPanelSecim.Controls.Add(Me.LabelSelectionColor)
        Me.FlowPanelSecim.Controls.Add(Me.LabelWindowSelectionColor)
        Me.FlowPanelEkran.Controls.Add(Me.listboxContexts)
        Me.FlowPanelProfil.Controls.Add(Me.ListSetConfig)
        Me.FlowPanelProfil.Controls.Add(Me.Name_Global_Settings1)
        Me.FlowPanelEkran.Controls.Add(Me.OPGridTopicList)
        Me.FlowPanelSecim.Controls.Add(Me.Panel12)
        Me.FlowPanelSecim.Controls.Add(Me.Panel3)
        Me.FlowPanelCizim.Controls.Add(Me.Panel5)
        Me.FlowPanelCizim.Controls.Add(Me.Panel6)
        Me.FlowPanelCizim.Controls.Add(Me.Panel9)
        Me.FlowPanelSecim.Controls.Add(Me.PictureGripPrev)
        Me.FlowPanelSecim.Controls.Add(Me.PictureSelectPixBox)
        Me.FlowPanelEkran.Controls.Add(Me.ScrollBarCrossSize)
        Me.FlowPanelSecim.Controls.Add(Me.ScrollBarGripSize)
        Me.FlowPanelCizim.Controls.Add(Me.ScrollBoxSize)
        Me.FlowPanelSecim.Controls.Add(Me.ScrollPickBoxSize)
        Me.FlowPanelCizim.Controls.Add(Me.ScrollSnpApertureSize)
        Me.FlowPanelEkran.Controls.Add(Me.SplitContainer1)
        Me.FlowPanelEkran.Controls.Add(Me.TextArcCreaseSeg)
        Me.FlowPanelDosya.Controls.Add(Me.TextBoxFileSafetyExtention)
        Me.FlowPanelDosya.Controls.Add(Me.TextBoxFileSafetySaveMinutes)
        Me.FlowPanelDosya.Controls.Add(Me.TextBoxNumberRecentlyFiles)
        Me.FlowPanelSecim.Controls.Add(Me.TextBoxObjectSelectionLimitGrip)
        Me.FlowPanelEkran.Controls.Add(Me.TextDspAppearThres)
        Me.FlowPanelEkran.Controls.Add(Me.TextDspCrossSize)
        Me.FlowPanelSecim.Controls.Add(Me.TextObjectLimitProperty)
        Me.FlowPanelEkran.Controls.Add(Me.TextPolyCurveSeg)
        Me.FlowPanelCizim.Controls.Add(Me.TrackBarApertureSize)
        Me.FlowPanelDosya.Controls.Add(Me.txtBackupExt)
        Me.FlowPanelDosya.Controls.Add(Me.txtBackupPath)
        Me.FlowPanelDosya.Controls.Add(Me.txtFile_ConvPath)
        Me.FlowPanelSecim.Controls.Add(Me.txtGripObjSlctLimit)
        Me.FlowPanelProfil.Controls.Add(Me.txtProfileName2)
        Me.FlowPanelDosya.Controls.Add(Me.txtRecentFile)
        Me.FlowPanelSecim.Controls.Add(Me.txtSlctObjectLimit)
        Me.FlowPanelDosya.Controls.Add(Me.txtTimeToSave)
        Me.FlowPanelSecim.Controls.Add(Me.UpDown2)
        Me.FlowPanelSecim.Controls.Add(Me.UpDown4)
        Me.FlowPanelCizim.Controls.Add(Me.UpDown5)
        Me.FlowPanelCizim.Controls.Add(Me.UpDown6)
        Me.FlowPanelProfil.Controls.Add(Me.Drop_Box1_Add_row)
        Me.FlowPanelProfil.Controls.Add(Me.Drop_Box1_Rename)
        Me.FlowPanelProfil.Controls.Add(Me.Drop_Box1_Delete)
    End Sub

End Class
