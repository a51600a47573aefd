Namespace Planlama
Partial Class PlanlamaTab
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlanlamaTab))
        Me.TabScriptPlanlama = New System.Windows.Forms.TabControl()
        Me.TabPlanlama = New System.Windows.Forms.TabPage()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripGuzergahLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripMetraj = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AllMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectedAreaMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectedObjectsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator64 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SearchOnMapMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.FoldersMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripOlcu = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripAlan = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripYerlerim = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton21 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripGuzergah = New System.Windows.Forms.ToolStripDropDownButton()
        Me.GuzergahMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MergeSelectedRoutesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.YanProfilMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator86 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem43 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem44 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator88 = New System.Windows.Forms.ToolStripSeparator()
        Me.AutoPointMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.OtomatikGuzergahCizMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.HideRouteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.PointMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripEngel = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripStart = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSome = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripKazik = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripCross = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripFinish = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip5 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButton3 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuildingDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.BuildingMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.Im38033kvMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Im15433kvMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.Im33158kvMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Im33105kvMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Im3363kvMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Im15863kvMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransformerDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.Tr3304kvMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tr15804kvMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tr10504kvMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tr6304KvMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButtonBox = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonAyd = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonAG = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonOG = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonENH = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonNode = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDropDownButton4 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DropDownButton4 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.MenuItemThirtyOne = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemThirtyTwo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ProtectionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OperationsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MapDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.NewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExistingMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator94 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonIletken = New System.Windows.Forms.ToolStripSplitButton()
        Me.DirectConductorSettingMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator124 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonKm = New System.Windows.Forms.ToolStripButton()
        Me.ChannelButton = New System.Windows.Forms.ToolStripButton()
        Me.DropDownButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboDatum = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.TooLComboCoordinat = New System.Windows.Forms.ToolStripComboBox()
        Me.Label4 = New System.Windows.Forms.ToolStripLabel()
        Me.ComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.Button1 = New System.Windows.Forms.ToolStripButton()
        Me.Button6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSepHarita = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolButtonHarita = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolHaritaCheckButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolimarAltlik = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripImport = New System.Windows.Forms.ToolStripDropDownButton()
        Me.DxfMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DwgMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NcnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KmlMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KmzMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExternalReferenceMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PointCloudMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColladaModelMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.Wgs84PointMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripExport = New System.Windows.Forms.ToolStripDropDownButton()
        Me.DxfMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DxfDrawingExchangeFormatMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NcnNoktaMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KmlGoogleEarthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolButtonThree = New System.Windows.Forms.ToolStripButton()
        Me.TabScriptPlanlama.SuspendLayout()
        Me.TabPlanlama.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        Me.ToolStrip5.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabScriptPlanlama
        '
        Me.TabScriptPlanlama.Controls.Add(Me.TabPlanlama)
        Me.TabScriptPlanlama.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabScriptPlanlama.Location = New System.Drawing.Point(0, 0)
        Me.TabScriptPlanlama.Name = "TabScriptPlanlama"
        Me.TabScriptPlanlama.SelectedIndex = 0
        Me.TabScriptPlanlama.Size = New System.Drawing.Size(1370, 225)
        Me.TabScriptPlanlama.TabIndex = 1
        '
        'TabPlanlama
        '
        Me.TabPlanlama.BackColor = System.Drawing.Color.Silver
        Me.TabPlanlama.Controls.Add(Me.ToolStrip3)
        Me.TabPlanlama.Controls.Add(Me.ToolStrip4)
        Me.TabPlanlama.Controls.Add(Me.ToolStrip5)
        Me.TabPlanlama.Controls.Add(Me.ToolStrip1)
        Me.TabPlanlama.Controls.Add(Me.ToolStrip2)
        Me.TabPlanlama.Location = New System.Drawing.Point(4, 22)
        Me.TabPlanlama.Name = "TabPlanlama"
        Me.TabPlanlama.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPlanlama.Size = New System.Drawing.Size(1362, 199)
        Me.TabPlanlama.TabIndex = 1
        Me.TabPlanlama.Text = "Poligonizasyon"
        '
        'ToolStrip3
        '
        Me.ToolStrip3.AutoSize = False
        Me.ToolStrip3.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton1, Me.ToolStripGuzergahLabel, Me.ToolStripMetraj, Me.ToolStripOlcu, Me.ToolStripAlan, Me.ToolStripButton7, Me.ToolStripSeparator4, Me.ToolStripYerlerim, Me.ToolStripSeparator6, Me.ToolStripButton2, Me.ToolStripButton21})
        Me.ToolStrip3.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip3.Location = New System.Drawing.Point(65, 105)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(223, 78)
        Me.ToolStrip3.TabIndex = 237
        Me.ToolStrip3.Text = "ToolStrip4"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.AutoSize = False
        Me.ToolStripDropDownButton1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7})
        Me.ToolStripDropDownButton1.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!)
        Me.ToolStripDropDownButton1.ForeColor = System.Drawing.Color.Black
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Margin = New System.Windows.Forms.Padding(-75, 40, 0, 2)
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(75, 32)
        Me.ToolStripDropDownButton1.Text = "Ölçüm"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(238, 22)
        Me.ToolStripMenuItem5.Text = "Managment"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(238, 22)
        Me.ToolStripMenuItem6.Text = "Options"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(238, 22)
        Me.ToolStripMenuItem7.Text = "Help"
        '
        'ToolStripGuzergahLabel
        '
        Me.ToolStripGuzergahLabel.Name = "ToolStripGuzergahLabel"
        Me.ToolStripGuzergahLabel.Size = New System.Drawing.Size(0, 0)
        '
        'ToolStripMetraj
        '
        Me.ToolStripMetraj.AutoSize = False
        Me.ToolStripMetraj.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripMetraj.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllMenuItem, Me.SelectedAreaMenuItem, Me.SelectedObjectsMenuItem, Me.ToolStripSeparator64, Me.ToolStripMenuItem2, Me.ToolStripSeparator2, Me.SearchOnMapMenuItem, Me.ToolStripSeparator3, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripSeparator8, Me.ToolStripMenuItem15, Me.ToolStripMenuItem16, Me.Separator2, Me.FoldersMenuItem})
        Me.ToolStripMetraj.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!)
        Me.ToolStripMetraj.ForeColor = System.Drawing.Color.Black
        Me.ToolStripMetraj.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMetraj.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripMetraj.Margin = New System.Windows.Forms.Padding(5, 5, 0, 2)
        Me.ToolStripMetraj.Name = "ToolStripMetraj"
        Me.ToolStripMetraj.Size = New System.Drawing.Size(100, 32)
        Me.ToolStripMetraj.Text = "Sabit Noktalar"
        '
        'AllMenuItem
        '
        Me.AllMenuItem.Name = "AllMenuItem"
        Me.AllMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.AllMenuItem.Text = "Sabit Nokta Göster"
        '
        'SelectedAreaMenuItem
        '
        Me.SelectedAreaMenuItem.Name = "SelectedAreaMenuItem"
        Me.SelectedAreaMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.SelectedAreaMenuItem.Text = "Sabit Nokta Gizle"
        '
        'SelectedObjectsMenuItem
        '
        Me.SelectedObjectsMenuItem.Name = "SelectedObjectsMenuItem"
        Me.SelectedObjectsMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.SelectedObjectsMenuItem.Text = "Test"
        '
        'ToolStripSeparator64
        '
        Me.ToolStripSeparator64.Name = "ToolStripSeparator64"
        Me.ToolStripSeparator64.Size = New System.Drawing.Size(189, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(192, 22)
        Me.ToolStripMenuItem2.Text = "DK Dosyasından Ekle"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(189, 6)
        '
        'SearchOnMapMenuItem
        '
        Me.SearchOnMapMenuItem.Name = "SearchOnMapMenuItem"
        Me.SearchOnMapMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.SearchOnMapMenuItem.Text = "DK Dosyasından Ekle"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(189, 6)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Checked = True
        Me.ToolStripMenuItem3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(192, 22)
        Me.ToolStripMenuItem3.Text = "Nokta Göster"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Checked = True
        Me.ToolStripMenuItem4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(192, 22)
        Me.ToolStripMenuItem4.Text = "Hizalama Noktası Göster"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(189, 6)
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(192, 22)
        Me.ToolStripMenuItem15.Text = "Güzergah Göster/Gizle"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(192, 22)
        Me.ToolStripMenuItem16.Text = "3 Boyutlu Göster"
        '
        'Separator2
        '
        Me.Separator2.Name = "Separator2"
        Me.Separator2.Size = New System.Drawing.Size(189, 6)
        '
        'FoldersMenuItem
        '
        Me.FoldersMenuItem.Name = "FoldersMenuItem"
        Me.FoldersMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.FoldersMenuItem.Text = ""
        '
        'ToolStripOlcu
        '
        Me.ToolStripOlcu.AutoSize = False
        Me.ToolStripOlcu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripOlcu.Font = New System.Drawing.Font("Arial Unicode MS", 7.0!)
        Me.ToolStripOlcu.ForeColor = System.Drawing.Color.Black
        Me.ToolStripOlcu.Image = CType(resources.GetObject("ToolStripOlcu.Image"), System.Drawing.Image)
        Me.ToolStripOlcu.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolStripOlcu.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripOlcu.ImageTransparentColor = System.Drawing.Color.Maroon
        Me.ToolStripOlcu.Margin = New System.Windows.Forms.Padding(-100, 40, 0, 2)
        Me.ToolStripOlcu.Name = "ToolStripOlcu"
        Me.ToolStripOlcu.Size = New System.Drawing.Size(30, 35)
        Me.ToolStripOlcu.Tag = "100"
        Me.ToolStripOlcu.Text = "Test"
        Me.ToolStripOlcu.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripOlcu.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripAlan
        '
        Me.ToolStripAlan.AutoSize = False
        Me.ToolStripAlan.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripAlan.Font = New System.Drawing.Font("Arial Unicode MS", 7.0!)
        Me.ToolStripAlan.ForeColor = System.Drawing.Color.Black
        Me.ToolStripAlan.Image = CType(resources.GetObject("ToolStripAlan.Image"), System.Drawing.Image)
        Me.ToolStripAlan.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripAlan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripAlan.Margin = New System.Windows.Forms.Padding(1, 40, 0, 2)
        Me.ToolStripAlan.Name = "ToolStripAlan"
        Me.ToolStripAlan.Size = New System.Drawing.Size(30, 35)
        Me.ToolStripAlan.Tag = "100"
        Me.ToolStripAlan.Text = "Alan"
        Me.ToolStripAlan.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripAlan.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.AutoSize = False
        Me.ToolStripButton7.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripButton7.Font = New System.Drawing.Font("Arial Unicode MS", 7.0!)
        Me.ToolStripButton7.ForeColor = System.Drawing.Color.Black
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Margin = New System.Windows.Forms.Padding(1, 40, 0, 2)
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(40, 35)
        Me.ToolStripButton7.Tag = "100"
        Me.ToolStripButton7.Text = "Metraj"
        Me.ToolStripButton7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripButton7.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.AutoSize = False
        Me.ToolStripSeparator4.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ToolStripSeparator4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripSeparator4.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 60)
        '
        'ToolStripYerlerim
        '
        Me.ToolStripYerlerim.AutoSize = False
        Me.ToolStripYerlerim.Image = CType(resources.GetObject("ToolStripYerlerim.Image"), System.Drawing.Image)
        Me.ToolStripYerlerim.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripYerlerim.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripYerlerim.Name = "ToolStripYerlerim"
        Me.ToolStripYerlerim.Size = New System.Drawing.Size(50, 72)
        Me.ToolStripYerlerim.Text = "Paftalar"
        Me.ToolStripYerlerim.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripYerlerim.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.AutoSize = False
        Me.ToolStripSeparator6.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ToolStripSeparator6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripSeparator6.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 60)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.AutoSize = False
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(50, 72)
        Me.ToolStripButton2.Text = "Km Dosyasına Geçme Analizi"
        Me.ToolStripButton2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton21
        '
        Me.ToolStripButton21.AutoSize = False
        Me.ToolStripButton21.Image = CType(resources.GetObject("ToolStripButton21.Image"), System.Drawing.Image)
        Me.ToolStripButton21.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton21.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton21.Name = "ToolStripButton21"
        Me.ToolStripButton21.Size = New System.Drawing.Size(50, 72)
        Me.ToolStripButton21.Text = "Scan "
        Me.ToolStripButton21.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripButton21.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStrip4
        '
        Me.ToolStrip4.AutoSize = False
        Me.ToolStrip4.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip4.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton2, Me.ToolStripGuzergah, Me.ToolStripEngel, Me.ToolStripStart, Me.ToolStripSome, Me.ToolStripKazik, Me.ToolStripCross, Me.ToolStripFinish})
        Me.ToolStrip4.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip4.Location = New System.Drawing.Point(885, 13)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.Size = New System.Drawing.Size(137, 78)
        Me.ToolStrip4.TabIndex = 236
        Me.ToolStrip4.Text = "ToolStrip4"
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.AutoSize = False
        Me.ToolStripDropDownButton2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem8, Me.ToolStripMenuItem9, Me.ToolStripMenuItem10})
        Me.ToolStripDropDownButton2.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!)
        Me.ToolStripDropDownButton2.ForeColor = System.Drawing.Color.Black
        Me.ToolStripDropDownButton2.Image = CType(resources.GetObject("ToolStripDropDownButton2.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton2.Margin = New System.Windows.Forms.Padding(-75, 40, 0, 2)
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        Me.ToolStripDropDownButton2.Size = New System.Drawing.Size(75, 32)
        Me.ToolStripDropDownButton2.Text = "Ölçüm"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(238, 22)
        Me.ToolStripMenuItem8.Text = "Managment"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(238, 22)
        Me.ToolStripMenuItem9.Text = "Options"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(238, 22)
        Me.ToolStripMenuItem10.Text = "Help"
        '
        'ToolStripGuzergah
        '
        Me.ToolStripGuzergah.AutoSize = False
        Me.ToolStripGuzergah.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GuzergahMenuItem, Me.MergeSelectedRoutesMenuItem, Me.YanProfilMenuItem, Me.ToolStripSeparator86, Me.ToolStripMenuItem19, Me.ToolStripSeparator10, Me.ToolStripMenuItem43, Me.ToolStripMenuItem44, Me.ToolStripSeparator88, Me.AutoPointMenuItem, Me.Separator15, Me.OtomatikGuzergahCizMenuItem, Me.ToolStripSeparator5, Me.ToolStripMenuItem14, Me.ToolStripSeparator7, Me.ToolStripSeparator9, Me.HideRouteMenuItem, Me.Separator14, Me.PointMenuItem})
        Me.ToolStripGuzergah.Image = Global.App.Symbols.ResourceAccessor.Image110
        Me.ToolStripGuzergah.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripGuzergah.Margin = New System.Windows.Forms.Padding(5, 5, 0, 2)
        Me.ToolStripGuzergah.Name = "ToolStripGuzergah"
        Me.ToolStripGuzergah.Size = New System.Drawing.Size(65, 35)
        Me.ToolStripGuzergah.Tag = "100"
        Me.ToolStripGuzergah.Text = "Araçlar"
        Me.ToolStripGuzergah.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'GuzergahMenuItem
        '
        Me.GuzergahMenuItem.Image = Global.App.Symbols.ResourceAccessor.Image110
        Me.GuzergahMenuItem.Name = "GuzergahMenuItem"
        Me.GuzergahMenuItem.Size = New System.Drawing.Size(282, 22)
        Me.GuzergahMenuItem.Text = "Seçim Aracı (ESC İle Çık)"
        '
        'MergeSelectedRoutesMenuItem
        '
        Me.MergeSelectedRoutesMenuItem.Image = CType(resources.GetObject("MergeSelectedRoutesMenuItem.Image"), System.Drawing.Image)
        Me.MergeSelectedRoutesMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.MergeSelectedRoutesMenuItem.Name = "MergeSelectedRoutesMenuItem"
        Me.MergeSelectedRoutesMenuItem.Size = New System.Drawing.Size(282, 22)
        Me.MergeSelectedRoutesMenuItem.Text = "Nokta Listele"
        '
        'YanProfilMenuItem
        '
        Me.YanProfilMenuItem.Name = "YanProfilMenuItem"
        Me.YanProfilMenuItem.Size = New System.Drawing.Size(282, 22)
        Me.YanProfilMenuItem.Text = "Nokta Ötele veya Çevir"
        '
        'ToolStripSeparator86
        '
        Me.ToolStripSeparator86.Name = "ToolStripSeparator86"
        Me.ToolStripSeparator86.Size = New System.Drawing.Size(279, 6)
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Image = Global.App.Symbols.ResourceAccessor.Image106
        Me.ToolStripMenuItem19.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(282, 22)
        Me.ToolStripMenuItem19.Text = "3 Boyutlu Görünüm"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(279, 6)
        '
        'ToolStripMenuItem43
        '
        Me.ToolStripMenuItem43.Image = Global.App.Symbols.ResourceAccessor.Image062
        Me.ToolStripMenuItem43.Name = "ToolStripMenuItem43"
        Me.ToolStripMenuItem43.Size = New System.Drawing.Size(282, 22)
        Me.ToolStripMenuItem43.Text = "Metraj Değerlerini Göster"
        '
        'ToolStripMenuItem44
        '
        Me.ToolStripMenuItem44.Image = Global.App.Symbols.ResourceAccessor.Image108
        Me.ToolStripMenuItem44.Name = "ToolStripMenuItem44"
        Me.ToolStripMenuItem44.Size = New System.Drawing.Size(282, 22)
        Me.ToolStripMenuItem44.Text = "Metraj Düzenleyici"
        '
        'ToolStripSeparator88
        '
        Me.ToolStripSeparator88.Name = "ToolStripSeparator88"
        Me.ToolStripSeparator88.Size = New System.Drawing.Size(279, 6)
        '
        'AutoPointMenuItem
        '
        Me.AutoPointMenuItem.Name = "AutoPointMenuItem"
        Me.AutoPointMenuItem.Size = New System.Drawing.Size(282, 22)
        Me.AutoPointMenuItem.Text = "Geçme Analizi"
        '
        'Separator15
        '
        Me.Separator15.Name = "Separator15"
        Me.Separator15.Size = New System.Drawing.Size(279, 6)
        '
        'OtomatikGuzergahCizMenuItem
        '
        Me.OtomatikGuzergahCizMenuItem.Image = Global.App.Symbols.ResourceAccessor.Image107
        Me.OtomatikGuzergahCizMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OtomatikGuzergahCizMenuItem.Name = "OtomatikGuzergahCizMenuItem"
        Me.OtomatikGuzergahCizMenuItem.Size = New System.Drawing.Size(282, 22)
        Me.OtomatikGuzergahCizMenuItem.Text = "Seçim Aracının Modunu Değiştir"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(279, 6)
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Image = CType(resources.GetObject("ToolStripMenuItem14.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem14.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(282, 22)
        Me.ToolStripMenuItem14.Text = ""
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(279, 6)
        Me.ToolStripSeparator7.Visible = False
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(279, 6)
        '
        'HideRouteMenuItem
        '
        Me.HideRouteMenuItem.Name = "HideRouteMenuItem"
        Me.HideRouteMenuItem.Size = New System.Drawing.Size(282, 22)
        Me.HideRouteMenuItem.Text = "Yapı Kontrolü"
        '
        'Separator14
        '
        Me.Separator14.Name = "Separator14"
        Me.Separator14.Size = New System.Drawing.Size(279, 6)
        '
        'PointMenuItem
        '
        Me.PointMenuItem.Name = "PointMenuItem"
        Me.PointMenuItem.Size = New System.Drawing.Size(282, 22)
        Me.PointMenuItem.Text = "Joint Bbox Listesi"
        '
        'ToolStripEngel
        '
        Me.ToolStripEngel.AutoSize = False
        Me.ToolStripEngel.Image = CType(resources.GetObject("ToolStripEngel.Image"), System.Drawing.Image)
        Me.ToolStripEngel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripEngel.Margin = New System.Windows.Forms.Padding(1, 5, 0, 2)
        Me.ToolStripEngel.Name = "ToolStripEngel"
        Me.ToolStripEngel.Size = New System.Drawing.Size(55, 35)
        Me.ToolStripEngel.Tag = "100"
        Me.ToolStripEngel.Text = "Engeller"
        Me.ToolStripEngel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripStart
        '
        Me.ToolStripStart.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStart.Image = Global.App.Symbols.ResourceAccessor.Image125
        Me.ToolStripStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripStart.Margin = New System.Windows.Forms.Padding(-115, 45, 0, 2)
        Me.ToolStripStart.Name = "ToolStripStart"
        Me.ToolStripStart.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripStart.Tag = "road_bbox"
        Me.ToolStripStart.Text = "Start"
        '
        'ToolStripSome
        '
        Me.ToolStripSome.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSome.Image = Global.App.Symbols.ResourceAccessor.Image124
        Me.ToolStripSome.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSome.Margin = New System.Windows.Forms.Padding(0, 45, 0, 2)
        Me.ToolStripSome.Name = "ToolStripSome"
        Me.ToolStripSome.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripSome.Tag = "alias"
        Me.ToolStripSome.Text = "Some"
        '
        'ToolStripKazik
        '
        Me.ToolStripKazik.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripKazik.Image = Global.App.Symbols.ResourceAccessor.Image067
        Me.ToolStripKazik.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripKazik.Margin = New System.Windows.Forms.Padding(0, 45, 0, 2)
        Me.ToolStripKazik.Name = "ToolStripKazik"
        Me.ToolStripKazik.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripKazik.Tag = "blm_unv_ei"
        Me.ToolStripKazik.Text = "Kazık"
        '
        'ToolStripCross
        '
        Me.ToolStripCross.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripCross.Image = Global.App.Symbols.ResourceAccessor.Image018
        Me.ToolStripCross.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripCross.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripCross.Margin = New System.Windows.Forms.Padding(0, 45, 0, 2)
        Me.ToolStripCross.Name = "ToolStripCross"
        Me.ToolStripCross.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripCross.Tag = "yes"
        Me.ToolStripCross.Text = "Cross"
        '
        'ToolStripFinish
        '
        Me.ToolStripFinish.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripFinish.Image = Global.App.Symbols.ResourceAccessor.Image034
        Me.ToolStripFinish.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripFinish.Margin = New System.Windows.Forms.Padding(0, 45, 0, 2)
        Me.ToolStripFinish.Name = "ToolStripFinish"
        Me.ToolStripFinish.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripFinish.Tag = "station"
        Me.ToolStripFinish.Text = "Finish"
        '
        'ToolStrip5
        '
        Me.ToolStrip5.AutoSize = False
        Me.ToolStrip5.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip5.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton3, Me.BuildingDropDownButton, Me.TransformerDropDownButton, Me.ToolStripButtonBox, Me.ToolStripButtonAyd, Me.ToolStripButtonAG, Me.ToolStripButtonOG, Me.ToolStripButtonENH, Me.ToolStripButtonNode, Me.ToolStripDropDownButton4, Me.DropDownButton4, Me.ToolButtonThree, Me.MapDropDownButton, Me.ToolStripSeparator94, Me.ToolStripButtonIletken, Me.ToolStripSeparator124, Me.ToolStripButtonKm, Me.ChannelButton, Me.DropDownButton1})
        Me.ToolStrip5.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip5.Location = New System.Drawing.Point(351, 105)
        Me.ToolStrip5.Name = "ToolStrip5"
        Me.ToolStrip5.Size = New System.Drawing.Size(381, 78)
        Me.ToolStrip5.TabIndex = 235
        Me.ToolStrip5.Text = "ToolStrip1"
        '
        'ToolStripDropDownButton3
        '
        Me.ToolStripDropDownButton3.AutoSize = False
        Me.ToolStripDropDownButton3.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripDropDownButton3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem11, Me.ToolStripMenuItem12, Me.ToolStripMenuItem13})
        Me.ToolStripDropDownButton3.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!)
        Me.ToolStripDropDownButton3.ForeColor = System.Drawing.Color.Black
        Me.ToolStripDropDownButton3.Image = CType(resources.GetObject("ToolStripDropDownButton3.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton3.Margin = New System.Windows.Forms.Padding(-75, 40, 0, 2)
        Me.ToolStripDropDownButton3.Name = "ToolStripDropDownButton3"
        Me.ToolStripDropDownButton3.Size = New System.Drawing.Size(75, 32)
        Me.ToolStripDropDownButton3.Text = "Ölçüm"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(238, 22)
        Me.ToolStripMenuItem11.Text = "Managment"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(238, 22)
        Me.ToolStripMenuItem12.Text = "Options"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(238, 22)
        Me.ToolStripMenuItem13.Text = "Help"
        '
        'BuildingDropDownButton
        '
        Me.BuildingDropDownButton.AutoSize = False
        Me.BuildingDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BuildingMenuItem, Me.FirstSeparator, Me.Im38033kvMenuItem, Me.Im15433kvMenuItem, Me.SecondSeparator, Me.Im33158kvMenuItem, Me.Im33105kvMenuItem, Me.Im3363kvMenuItem, Me.Im15863kvMenuItem})
        Me.BuildingDropDownButton.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BuildingDropDownButton.Image = Global.App.Symbols.ResourceAccessor.Image064
        Me.BuildingDropDownButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BuildingDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BuildingDropDownButton.Margin = New System.Windows.Forms.Padding(5, 5, 0, 2)
        Me.BuildingDropDownButton.Name = "BuildingDropDownButton"
        Me.BuildingDropDownButton.Size = New System.Drawing.Size(35, 35)
        Me.BuildingDropDownButton.Text = "Çizimler"
        Me.BuildingDropDownButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BuildingDropDownButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BuildingMenuItem
        '
        Me.BuildingMenuItem.Name = "BuildingMenuItem"
        Me.BuildingMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.BuildingMenuItem.Text = "Default Layer (0)"
        '
        'FirstSeparator
        '
        Me.FirstSeparator.Name = "FirstSeparator"
        Me.FirstSeparator.Size = New System.Drawing.Size(152, 6)
        '
        'Im38033kvMenuItem
        '
        Me.Im38033kvMenuItem.Name = "Im38033kvMenuItem"
        Me.Im38033kvMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.Im38033kvMenuItem.Text = "Layer Aç"
        '
        'Im15433kvMenuItem
        '
        Me.Im15433kvMenuItem.Name = "Im15433kvMenuItem"
        Me.Im15433kvMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.Im15433kvMenuItem.Text = "Layer Gizle"
        '
        'SecondSeparator
        '
        Me.SecondSeparator.Name = "SecondSeparator"
        Me.SecondSeparator.Size = New System.Drawing.Size(152, 6)
        '
        'Im33158kvMenuItem
        '
        Me.Im33158kvMenuItem.Name = "Im33158kvMenuItem"
        Me.Im33158kvMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.Im33158kvMenuItem.Text = "Layer Aktif Et"
        '
        'Im33105kvMenuItem
        '
        Me.Im33105kvMenuItem.Name = "Im33105kvMenuItem"
        Me.Im33105kvMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.Im33105kvMenuItem.Text = "Layer Pasif Et"
        '
        'Im3363kvMenuItem
        '
        Me.Im3363kvMenuItem.Name = "Im3363kvMenuItem"
        Me.Im3363kvMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.Im3363kvMenuItem.Text = "Layer Boyut Sil"
        '
        'Im15863kvMenuItem
        '
        Me.Im15863kvMenuItem.Name = "Im15863kvMenuItem"
        Me.Im15863kvMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.Im15863kvMenuItem.Text = "Layer Boyut Göster"
        '
        'TransformerDropDownButton
        '
        Me.TransformerDropDownButton.AutoSize = False
        Me.TransformerDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Tr3304kvMenuItem, Me.Tr15804kvMenuItem, Me.Tr10504kvMenuItem, Me.Tr6304KvMenuItem})
        Me.TransformerDropDownButton.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TransformerDropDownButton.Image = Global.App.Symbols.ResourceAccessor.Image138
        Me.TransformerDropDownButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TransformerDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TransformerDropDownButton.Margin = New System.Windows.Forms.Padding(0, 5, 0, 2)
        Me.TransformerDropDownButton.Name = "TransformerDropDownButton"
        Me.TransformerDropDownButton.Size = New System.Drawing.Size(30, 35)
        Me.TransformerDropDownButton.Text = "Parsel"
        Me.TransformerDropDownButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Tr3304kvMenuItem
        '
        Me.Tr3304kvMenuItem.Name = "Tr3304kvMenuItem"
        Me.Tr3304kvMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.Tr3304kvMenuItem.Text = "Parsel Göster"
        '
        'Tr15804kvMenuItem
        '
        Me.Tr15804kvMenuItem.Name = "Tr15804kvMenuItem"
        Me.Tr15804kvMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.Tr15804kvMenuItem.Text = "Parsel Göster"
        '
        'Tr10504kvMenuItem
        '
        Me.Tr10504kvMenuItem.Name = "Tr10504kvMenuItem"
        Me.Tr10504kvMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.Tr10504kvMenuItem.Text = ""
        '
        'Tr6304KvMenuItem
        '
        Me.Tr6304KvMenuItem.Name = "Tr6304KvMenuItem"
        Me.Tr6304KvMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.Tr6304KvMenuItem.Text = "Parsel Gizle"
        '
        'ToolStripButtonBox
        '
        Me.ToolStripButtonBox.AutoSize = False
        Me.ToolStripButtonBox.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ToolStripButtonBox.Image = Global.App.Symbols.ResourceAccessor.Image104
        Me.ToolStripButtonBox.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonBox.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonBox.Margin = New System.Windows.Forms.Padding(0, 5, 0, 2)
        Me.ToolStripButtonBox.Name = "ToolStripButtonBox"
        Me.ToolStripButtonBox.Size = New System.Drawing.Size(30, 35)
        Me.ToolStripButtonBox.Text = ""
        Me.ToolStripButtonBox.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButtonAyd
        '
        Me.ToolStripButtonAyd.AutoSize = False
        Me.ToolStripButtonAyd.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ToolStripButtonAyd.Image = Global.App.Symbols.ResourceAccessor.Image004
        Me.ToolStripButtonAyd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonAyd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonAyd.Margin = New System.Windows.Forms.Padding(0, 5, 0, 2)
        Me.ToolStripButtonAyd.Name = "ToolStripButtonAyd"
        Me.ToolStripButtonAyd.Size = New System.Drawing.Size(30, 35)
        Me.ToolStripButtonAyd.Text = ""
        Me.ToolStripButtonAyd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButtonAG
        '
        Me.ToolStripButtonAG.AutoSize = False
        Me.ToolStripButtonAG.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ToolStripButtonAG.Image = Global.App.Symbols.ResourceAccessor.Image025
        Me.ToolStripButtonAG.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonAG.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripButtonAG.Margin = New System.Windows.Forms.Padding(-125, 40, 0, 2)
        Me.ToolStripButtonAG.Name = "ToolStripButtonAG"
        Me.ToolStripButtonAG.Size = New System.Drawing.Size(35, 35)
        Me.ToolStripButtonAG.Text = ""
        Me.ToolStripButtonAG.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButtonOG
        '
        Me.ToolStripButtonOG.AutoSize = False
        Me.ToolStripButtonOG.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ToolStripButtonOG.Image = Global.App.Symbols.ResourceAccessor.Image029
        Me.ToolStripButtonOG.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonOG.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripButtonOG.Margin = New System.Windows.Forms.Padding(0, 40, 0, 2)
        Me.ToolStripButtonOG.Name = "ToolStripButtonOG"
        Me.ToolStripButtonOG.Size = New System.Drawing.Size(30, 35)
        Me.ToolStripButtonOG.Text = ""
        Me.ToolStripButtonOG.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButtonENH
        '
        Me.ToolStripButtonENH.AutoSize = False
        Me.ToolStripButtonENH.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ToolStripButtonENH.Image = Global.App.Symbols.ResourceAccessor.Image027
        Me.ToolStripButtonENH.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonENH.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripButtonENH.Margin = New System.Windows.Forms.Padding(0, 40, 0, 2)
        Me.ToolStripButtonENH.Name = "ToolStripButtonENH"
        Me.ToolStripButtonENH.Size = New System.Drawing.Size(30, 35)
        Me.ToolStripButtonENH.Text = ""
        Me.ToolStripButtonENH.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButtonNode
        '
        Me.ToolStripButtonNode.AutoSize = False
        Me.ToolStripButtonNode.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ToolStripButtonNode.Image = Global.App.Symbols.ResourceAccessor.Image099
        Me.ToolStripButtonNode.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonNode.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripButtonNode.Margin = New System.Windows.Forms.Padding(0, 40, 0, 2)
        Me.ToolStripButtonNode.Name = "ToolStripButtonNode"
        Me.ToolStripButtonNode.Size = New System.Drawing.Size(30, 35)
        Me.ToolStripButtonNode.Text = ""
        Me.ToolStripButtonNode.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripDropDownButton4
        '
        Me.ToolStripDropDownButton4.AutoSize = False
        Me.ToolStripDropDownButton4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem20, Me.ToolStripMenuItem21, Me.ToolStripMenuItem22})
        Me.ToolStripDropDownButton4.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ToolStripDropDownButton4.Image = CType(resources.GetObject("ToolStripDropDownButton4.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripDropDownButton4.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolStripDropDownButton4.Margin = New System.Windows.Forms.Padding(0, 5, 0, 2)
        Me.ToolStripDropDownButton4.Name = "ToolStripDropDownButton4"
        Me.ToolStripDropDownButton4.Size = New System.Drawing.Size(40, 35)
        Me.ToolStripDropDownButton4.Text = ""
        Me.ToolStripDropDownButton4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Image = Global.App.Symbols.ResourceAccessor.Image114
        Me.ToolStripMenuItem20.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem20.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(115, 22)
        Me.ToolStripMenuItem20.Text = ""
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Image = Global.App.Symbols.ResourceAccessor.Image112
        Me.ToolStripMenuItem21.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem21.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(115, 22)
        Me.ToolStripMenuItem21.Text = ""
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Image = Global.App.Symbols.ResourceAccessor.Image113
        Me.ToolStripMenuItem22.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem22.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(115, 22)
        Me.ToolStripMenuItem22.Text = ""
        '
        'DropDownButton4
        '
        Me.DropDownButton4.AutoSize = False
        Me.DropDownButton4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemThirtyOne, Me.MenuItemThirtyTwo, Me.ThirdSeparator, Me.ProtectionMenuItem, Me.OperationsMenuItem})
        Me.DropDownButton4.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DropDownButton4.Image = CType(resources.GetObject("DropDownButton4.Image"), System.Drawing.Image)
        Me.DropDownButton4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DropDownButton4.ImageTransparentColor = System.Drawing.Color.White
        Me.DropDownButton4.Margin = New System.Windows.Forms.Padding(0, 5, 0, 2)
        Me.DropDownButton4.Name = "DropDownButton4"
        Me.DropDownButton4.Size = New System.Drawing.Size(40, 35)
        Me.DropDownButton4.Text = ""
        Me.DropDownButton4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'MenuItemThirtyOne
        '
        Me.MenuItemThirtyOne.Image = CType(resources.GetObject("MenuItemThirtyOne.Image"), System.Drawing.Image)
        Me.MenuItemThirtyOne.ImageTransparentColor = System.Drawing.Color.White
        Me.MenuItemThirtyOne.Name = "MenuItemThirtyOne"
        Me.MenuItemThirtyOne.Size = New System.Drawing.Size(153, 22)
        Me.MenuItemThirtyOne.Text = ""
        '
        'MenuItemThirtyTwo
        '
        Me.MenuItemThirtyTwo.Image = CType(resources.GetObject("MenuItemThirtyTwo.Image"), System.Drawing.Image)
        Me.MenuItemThirtyTwo.ImageTransparentColor = System.Drawing.Color.White
        Me.MenuItemThirtyTwo.Name = "MenuItemThirtyTwo"
        Me.MenuItemThirtyTwo.Size = New System.Drawing.Size(153, 22)
        Me.MenuItemThirtyTwo.Text = ""
        '
        'ThirdSeparator
        '
        Me.ThirdSeparator.Name = "ThirdSeparator"
        Me.ThirdSeparator.Size = New System.Drawing.Size(150, 6)
        '
        'ProtectionMenuItem
        '
        Me.ProtectionMenuItem.Image = CType(resources.GetObject("ProtectionMenuItem.Image"), System.Drawing.Image)
        Me.ProtectionMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ProtectionMenuItem.Name = "ProtectionMenuItem"
        Me.ProtectionMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.ProtectionMenuItem.Text = ""
        '
        'OperationsMenuItem
        '
        Me.OperationsMenuItem.Image = CType(resources.GetObject("OperationsMenuItem.Image"), System.Drawing.Image)
        Me.OperationsMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.OperationsMenuItem.Name = "OperationsMenuItem"
        Me.OperationsMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.OperationsMenuItem.Text = ""
        '
        'MapDropDownButton
        '
        Me.MapDropDownButton.AutoSize = False
        Me.MapDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewMenuItem, Me.ExistingMenuItem})
        Me.MapDropDownButton.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MapDropDownButton.Image = CType(resources.GetObject("MapDropDownButton.Image"), System.Drawing.Image)
        Me.MapDropDownButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MapDropDownButton.ImageTransparentColor = System.Drawing.Color.White
        Me.MapDropDownButton.Margin = New System.Windows.Forms.Padding(0, 40, 0, 2)
        Me.MapDropDownButton.Name = "MapDropDownButton"
        Me.MapDropDownButton.Size = New System.Drawing.Size(40, 35)
        Me.MapDropDownButton.Text = ""
        Me.MapDropDownButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'NewMenuItem
        '
        Me.NewMenuItem.Name = "NewMenuItem"
        Me.NewMenuItem.Size = New System.Drawing.Size(111, 22)
        Me.NewMenuItem.Text = ""
        '
        'ExistingMenuItem
        '
        Me.ExistingMenuItem.Name = "ExistingMenuItem"
        Me.ExistingMenuItem.Size = New System.Drawing.Size(111, 22)
        Me.ExistingMenuItem.Text = ""
        '
        'ToolStripSeparator94
        '
        Me.ToolStripSeparator94.AutoSize = False
        Me.ToolStripSeparator94.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ToolStripSeparator94.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripSeparator94.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ToolStripSeparator94.Name = "ToolStripSeparator94"
        Me.ToolStripSeparator94.Size = New System.Drawing.Size(6, 60)
        '
        'ToolStripButtonIletken
        '
        Me.ToolStripButtonIletken.AutoSize = False
        Me.ToolStripButtonIletken.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripButtonIletken.DropDownButtonWidth = 20
        Me.ToolStripButtonIletken.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DirectConductorSettingMenuItem, Me.Separator13})
        Me.ToolStripButtonIletken.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!)
        Me.ToolStripButtonIletken.ForeColor = System.Drawing.Color.Black
        Me.ToolStripButtonIletken.Image = CType(resources.GetObject("ToolStripButtonIletken.Image"), System.Drawing.Image)
        Me.ToolStripButtonIletken.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolStripButtonIletken.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonIletken.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripButtonIletken.Name = "ToolStripButtonIletken"
        Me.ToolStripButtonIletken.Size = New System.Drawing.Size(70, 70)
        Me.ToolStripButtonIletken.Tag = "yes"
        Me.ToolStripButtonIletken.Text = "İletken"
        Me.ToolStripButtonIletken.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'DirectConductorSettingMenuItem
        '
        Me.DirectConductorSettingMenuItem.Image = CType(resources.GetObject("DirectConductorSettingMenuItem.Image"), System.Drawing.Image)
        Me.DirectConductorSettingMenuItem.Name = "DirectConductorSettingMenuItem"
        Me.DirectConductorSettingMenuItem.Size = New System.Drawing.Size(95, 22)
        Me.DirectConductorSettingMenuItem.Tag = "CONECTION"
        Me.DirectConductorSettingMenuItem.Text = "Ground"
        '
        'Separator13
        '
        Me.Separator13.Name = "Separator13"
        Me.Separator13.Size = New System.Drawing.Size(92, 6)
        Me.Separator13.Tag = "CONECTION"
        '
        'ToolStripSeparator124
        '
        Me.ToolStripSeparator124.AutoSize = False
        Me.ToolStripSeparator124.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ToolStripSeparator124.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripSeparator124.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.ToolStripSeparator124.Name = "ToolStripSeparator124"
        Me.ToolStripSeparator124.Size = New System.Drawing.Size(6, 60)
        '
        'ToolStripButtonKm
        '
        Me.ToolStripButtonKm.AutoSize = False
        Me.ToolStripButtonKm.BackColor = System.Drawing.Color.Silver
        Me.ToolStripButtonKm.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!)
        Me.ToolStripButtonKm.ForeColor = System.Drawing.Color.Black
        Me.ToolStripButtonKm.Image = Global.App.Symbols.ResourceAccessor.Image068
        Me.ToolStripButtonKm.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonKm.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripButtonKm.Margin = New System.Windows.Forms.Padding(1, 1, 0, 2)
        Me.ToolStripButtonKm.Name = "ToolStripButtonKm"
        Me.ToolStripButtonKm.Size = New System.Drawing.Size(80, 20)
        Me.ToolStripButtonKm.Tag = "KM_DOSYASINA"
        Me.ToolStripButtonKm.Text = "Km Dosyaları"
        '
        'ChannelButton
        '
        Me.ChannelButton.AutoSize = False
        Me.ChannelButton.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!)
        Me.ChannelButton.Image = CType(resources.GetObject("ChannelButton.Image"), System.Drawing.Image)
        Me.ChannelButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ChannelButton.ImageTransparentColor = System.Drawing.Color.White
        Me.ChannelButton.Margin = New System.Windows.Forms.Padding(-80, 22, 0, 2)
        Me.ChannelButton.Name = "ChannelButton"
        Me.ChannelButton.Size = New System.Drawing.Size(80, 20)
        Me.ChannelButton.Text = "Chainage ON"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.AutoSize = False
        Me.DropDownButton1.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!)
        Me.DropDownButton1.Image = CType(resources.GetObject("DropDownButton1.Image"), System.Drawing.Image)
        Me.DropDownButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DropDownButton1.ImageTransparentColor = System.Drawing.Color.White
        Me.DropDownButton1.Margin = New System.Windows.Forms.Padding(-80, 45, 0, 2)
        Me.DropDownButton1.Name = "DropDownButton1"
        Me.DropDownButton1.Size = New System.Drawing.Size(80, 20)
        Me.DropDownButton1.Text = "Stationing"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripComboDatum, Me.ToolStripButton3, Me.ToolStripLabel2, Me.TooLComboCoordinat, Me.Label4, Me.ComboBox1, Me.Button1, Me.Button6, Me.ToolStripSepHarita, Me.ToolButtonHarita, Me.ToolHaritaCheckButton, Me.ToolimarAltlik})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(106, 13)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(314, 78)
        Me.ToolStrip1.TabIndex = 234
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.AutoSize = False
        Me.ToolStripLabel1.Margin = New System.Windows.Forms.Padding(1, 7, 0, 2)
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(46, 15)
        Me.ToolStripLabel1.Text = "Datum:"
        Me.ToolStripLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripComboDatum
        '
        Me.ToolStripComboDatum.AutoSize = False
        Me.ToolStripComboDatum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboDatum.DropDownWidth = 200
        Me.ToolStripComboDatum.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ToolStripComboDatum.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!)
        Me.ToolStripComboDatum.Items.AddRange(New Object() {"yes", "ED50", "ED50 Using Clark 1866 Spheroid", "ED50 Using GRS 1980 Spheroid", "ED50 Using Sphere Spheroid"})
        Me.ToolStripComboDatum.Margin = New System.Windows.Forms.Padding(2, 4, 1, 0)
        Me.ToolStripComboDatum.Name = "ToolStripComboDatum"
        Me.ToolStripComboDatum.Size = New System.Drawing.Size(80, 21)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Enabled = False
        Me.ToolStripButton3.Image = Global.App.Symbols.ResourceAccessor.Image141
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Margin = New System.Windows.Forms.Padding(0, 5, 0, 2)
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(66, 20)
        Me.ToolStripButton3.Text = "Degis(F9)"
        Me.ToolStripButton3.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Margin = New System.Windows.Forms.Padding(-192, 32, 0, 2)
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(42, 15)
        Me.ToolStripLabel2.Text = "Yapışık:"
        Me.ToolStripLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TooLComboCoordinat
        '
        Me.TooLComboCoordinat.AutoSize = False
        Me.TooLComboCoordinat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TooLComboCoordinat.DropDownWidth = 200
        Me.TooLComboCoordinat.Enabled = False
        Me.TooLComboCoordinat.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.TooLComboCoordinat.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!)
        Me.TooLComboCoordinat.Items.AddRange(New Object() {"Latitude / Longitude", "Longitude / Latitude", "Latitude N DMS Longitude E DMS", "Latitude N DD Longitude E DD", "Geocentric X Y Z", "UTM CONECTION", "UTM ED50", "UTM ED50 Using Clark 1866 Spheroid", "UTM ED50 Using GRS 1980 Spheroid", "UTM ED50 Using Sphere Spheroid", "UTM WGS84", "UTM WGS84 Using Clark 1866 Spheroid", "UTM WGS84 Using GRS 1980 Spheroid", "UTM WGS84 Using Sphere Spheroid", "ED50/3-degree GK 30", "ED50/3-degree GK 33", "ED50/3-degree GK 36", "ED50/3-degree GK 39", "ED50/3-degree GK 42", "ED50/3-degree GK 45"})
        Me.TooLComboCoordinat.Margin = New System.Windows.Forms.Padding(3, 28, 1, 0)
        Me.TooLComboCoordinat.Name = "TooLComboCoordinat"
        Me.TooLComboCoordinat.Size = New System.Drawing.Size(146, 21)
        '
        'Label4
        '
        Me.Label4.AutoSize = False
        Me.Label4.Margin = New System.Windows.Forms.Padding(-193, 55, 0, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 15)
        Me.Label4.Text = "Zone:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ComboBox1.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.ComboBox1.Margin = New System.Windows.Forms.Padding(0, 52, 1, 0)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(75, 23)
        '
        'Button1
        '
        Me.Button1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Button1.Margin = New System.Windows.Forms.Padding(0, 53, 0, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(23, 20)
        Me.Button1.Text = "Button1"
        '
        'Button6
        '
        Me.Button6.AutoSize = False
        Me.Button6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Button6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Button6.Margin = New System.Windows.Forms.Padding(0, 53, 0, 2)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(23, 20)
        Me.Button6.Text = "4.5°"
        '
        'ToolStripSepHarita
        '
        Me.ToolStripSepHarita.AutoSize = False
        Me.ToolStripSepHarita.Margin = New System.Windows.Forms.Padding(30, 0, 0, 0)
        Me.ToolStripSepHarita.Name = "ToolStripSepHarita"
        Me.ToolStripSepHarita.Size = New System.Drawing.Size(6, 90)
        '
        'ToolButtonHarita
        '
        Me.ToolButtonHarita.AutoSize = False
        Me.ToolButtonHarita.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolButtonHarita.Enabled = False
        Me.ToolButtonHarita.Font = New System.Drawing.Font("Arial Unicode MS", 7.0!)
        Me.ToolButtonHarita.ForeColor = System.Drawing.Color.Black
        Me.ToolButtonHarita.Image = CType(resources.GetObject("ToolButtonHarita.Image"), System.Drawing.Image)
        Me.ToolButtonHarita.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolButtonHarita.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolButtonHarita.Margin = New System.Windows.Forms.Padding(1, 4, 0, 2)
        Me.ToolButtonHarita.Name = "ToolButtonHarita"
        Me.ToolButtonHarita.Size = New System.Drawing.Size(100, 30)
        Me.ToolButtonHarita.Tag = "100"
        Me.ToolButtonHarita.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolHaritaCheckButton
        '
        Me.ToolHaritaCheckButton.AutoSize = False
        Me.ToolHaritaCheckButton.Font = New System.Drawing.Font("Arial Unicode MS", 7.0!)
        Me.ToolHaritaCheckButton.ForeColor = System.Drawing.Color.Black
        Me.ToolHaritaCheckButton.Image = Global.App.Symbols.ResourceAccessor.Image013
        Me.ToolHaritaCheckButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolHaritaCheckButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolHaritaCheckButton.Margin = New System.Windows.Forms.Padding(-100, 35, 0, 2)
        Me.ToolHaritaCheckButton.Name = "ToolHaritaCheckButton"
        Me.ToolHaritaCheckButton.Size = New System.Drawing.Size(100, 20)
        Me.ToolHaritaCheckButton.Text = "Harita Göster"
        Me.ToolHaritaCheckButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolHaritaCheckButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'ToolimarAltlik
        '
        Me.ToolimarAltlik.AutoSize = False
        Me.ToolimarAltlik.Checked = True
        Me.ToolimarAltlik.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolimarAltlik.Font = New System.Drawing.Font("Arial Unicode MS", 7.0!)
        Me.ToolimarAltlik.ForeColor = System.Drawing.Color.Black
        Me.ToolimarAltlik.Image = Global.App.Symbols.ResourceAccessor.Image013
        Me.ToolimarAltlik.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolimarAltlik.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolimarAltlik.Margin = New System.Windows.Forms.Padding(-100, 55, 0, 2)
        Me.ToolimarAltlik.Name = "ToolimarAltlik"
        Me.ToolimarAltlik.Size = New System.Drawing.Size(100, 20)
        Me.ToolimarAltlik.Text = "Çizim Göster"
        Me.ToolimarAltlik.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolimarAltlik.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'ToolStrip2
        '
        Me.ToolStrip2.AutoSize = False
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripImport, Me.ToolStripExport})
        Me.ToolStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip2.Location = New System.Drawing.Point(5, 13)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(88, 78)
        Me.ToolStrip2.TabIndex = 233
        Me.ToolStrip2.Text = "ToolStrip1"
        '
        'ToolStripImport
        '
        Me.ToolStripImport.AutoSize = False
        Me.ToolStripImport.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DxfMenuItem2, Me.DwgMenuItem, Me.NcnMenuItem, Me.KmlMenuItem, Me.KmzMenuItem, Me.ToolStripSeparator1, Me.ToolStripMenuItem17, Me.ToolStripMenuItem1, Me.Separator12, Me.ExternalReferenceMenuItem, Me.PointCloudMenuItem, Me.ColladaModelMenuItem, Me.Separator17, Me.Wgs84PointMenuItem})
        Me.ToolStripImport.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!)
        Me.ToolStripImport.ForeColor = System.Drawing.Color.Black
        Me.ToolStripImport.Image = CType(resources.GetObject("ToolStripImport.Image"), System.Drawing.Image)
        Me.ToolStripImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripImport.Margin = New System.Windows.Forms.Padding(5, 5, 0, 2)
        Me.ToolStripImport.Name = "ToolStripImport"
        Me.ToolStripImport.Size = New System.Drawing.Size(75, 32)
        Me.ToolStripImport.Text = "Ayarlar"
        '
        'DxfMenuItem2
        '
        Me.DxfMenuItem2.Name = "DxfMenuItem2"
        Me.DxfMenuItem2.Size = New System.Drawing.Size(255, 22)
        Me.DxfMenuItem2.Text = "Managment"
        '
        'DwgMenuItem
        '
        Me.DwgMenuItem.Name = "DwgMenuItem"
        Me.DwgMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.DwgMenuItem.Text = "Default Settings"
        '
        'NcnMenuItem
        '
        Me.NcnMenuItem.Name = "NcnMenuItem"
        Me.NcnMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.NcnMenuItem.Text = "Options"
        '
        'KmlMenuItem
        '
        Me.KmlMenuItem.Name = "KmlMenuItem"
        Me.KmlMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.KmlMenuItem.Text = "Help"
        '
        'KmzMenuItem
        '
        Me.KmzMenuItem.Name = "KmzMenuItem"
        Me.KmzMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.KmzMenuItem.Text = "ExtentBn"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(252, 6)
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(255, 22)
        Me.ToolStripMenuItem17.Text = "Işık Aktif"
        Me.ToolStripMenuItem17.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(255, 22)
        Me.ToolStripMenuItem1.Text = "ExtentBn"
        '
        'Separator12
        '
        Me.Separator12.Name = "Separator12"
        Me.Separator12.Size = New System.Drawing.Size(252, 6)
        '
        'ExternalReferenceMenuItem
        '
        Me.ExternalReferenceMenuItem.Enabled = False
        Me.ExternalReferenceMenuItem.Name = "ExternalReferenceMenuItem"
        Me.ExternalReferenceMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.ExternalReferenceMenuItem.Text = "2D Drawing"
        '
        'PointCloudMenuItem
        '
        Me.PointCloudMenuItem.Enabled = False
        Me.PointCloudMenuItem.Name = "PointCloudMenuItem"
        Me.PointCloudMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.PointCloudMenuItem.Text = "MOBALESE SU"
        '
        'ColladaModelMenuItem
        '
        Me.ColladaModelMenuItem.Enabled = False
        Me.ColladaModelMenuItem.Name = "ColladaModelMenuItem"
        Me.ColladaModelMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.ColladaModelMenuItem.Text = ""
        '
        'Separator17
        '
        Me.Separator17.Name = "Separator17"
        Me.Separator17.Size = New System.Drawing.Size(252, 6)
        '
        'Wgs84PointMenuItem
        '
        Me.Wgs84PointMenuItem.Name = "Wgs84PointMenuItem"
        Me.Wgs84PointMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.Wgs84PointMenuItem.Text = ""
        '
        'ToolStripExport
        '
        Me.ToolStripExport.AutoSize = False
        Me.ToolStripExport.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DxfMenuItem, Me.DxfDrawingExchangeFormatMenuItem, Me.NcnNoktaMenuItem, Me.KmlGoogleEarthMenuItem, Me.ToolStripMenuItem18})
        Me.ToolStripExport.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!)
        Me.ToolStripExport.ForeColor = System.Drawing.Color.Black
        Me.ToolStripExport.Image = CType(resources.GetObject("ToolStripExport.Image"), System.Drawing.Image)
        Me.ToolStripExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripExport.Margin = New System.Windows.Forms.Padding(-75, 40, 0, 2)
        Me.ToolStripExport.Name = "ToolStripExport"
        Me.ToolStripExport.Size = New System.Drawing.Size(75, 32)
        Me.ToolStripExport.Text = "Ölçüm"
        '
        'DxfMenuItem
        '
        Me.DxfMenuItem.Name = "DxfMenuItem"
        Me.DxfMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.DxfMenuItem.Text = ""
        '
        'DxfDrawingExchangeFormatMenuItem
        '
        Me.DxfDrawingExchangeFormatMenuItem.Name = "DxfDrawingExchangeFormatMenuItem"
        Me.DxfDrawingExchangeFormatMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.DxfDrawingExchangeFormatMenuItem.Text = "Managment"
        '
        'NcnNoktaMenuItem
        '
        Me.NcnNoktaMenuItem.Name = "NcnNoktaMenuItem"
        Me.NcnNoktaMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.NcnNoktaMenuItem.Text = "Options"
        '
        'KmlGoogleEarthMenuItem
        '
        Me.KmlGoogleEarthMenuItem.Name = "KmlGoogleEarthMenuItem"
        Me.KmlGoogleEarthMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.KmlGoogleEarthMenuItem.Text = "Help"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(238, 22)
        Me.ToolStripMenuItem18.Text = ""
        '
        'ToolButtonThree
        '
        Me.ToolButtonThree.AutoSize = False
        Me.ToolButtonThree.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ToolButtonThree.Image = CType(resources.GetObject("ToolButtonThree.Image"), System.Drawing.Image)
        Me.ToolButtonThree.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolButtonThree.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolButtonThree.Margin = New System.Windows.Forms.Padding(-80, 40, 0, 2)
        Me.ToolButtonThree.Name = "ToolButtonThree"
        Me.ToolButtonThree.Size = New System.Drawing.Size(40, 35)
        Me.ToolButtonThree.Text = ""
        Me.ToolButtonThree.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'PlanlamaTab
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1370, 315)
        Me.Controls.Add(Me.TabScriptPlanlama)
        Me.Name = "PlanlamaTab"
        Me.Text = "PlanlamaTab"
        Me.TabScriptPlanlama.ResumeLayout(False)
        Me.TabPlanlama.ResumeLayout(False)
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.ToolStrip5.ResumeLayout(False)
        Me.ToolStrip5.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
