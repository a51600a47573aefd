Namespace EnhProfil
Partial Class EnhTab
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EnhTab))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabENHProfile = New System.Windows.Forms.TabPage
        Me.ToolstripEnh = New System.Windows.Forms.ToolStrip
        Me.ToolStripSettings = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel7 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripComboTipProje = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripComboSablon = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripLabel6 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripFonksiyon = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripDirekBoy = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripButtonDirekAl = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripYenile = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel8 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSil = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel9 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripGotur = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripExport = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel10 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripDropDownButton4 = New System.Windows.Forms.ToolStripDropDownButton
        Me.OtomatikDirekYerlestirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripLabel12 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton
        Me.TnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AkrToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparatorMenu1 = New System.Windows.Forms.ToolStripSeparator
        Me.DirekDagitimListesiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DirekKoordinatListesiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SehimCetveliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AgawHesabiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AmaxDfdsHesaplariToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripLabel11 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.TabControl1.SuspendLayout()
        Me.TabENHProfile.SuspendLayout()
        Me.ToolstripEnh.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabENHProfile)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1370, 182)
        Me.TabControl1.TabIndex = 0
        '
        'TabENHProfile
        '
        Me.TabENHProfile.BackColor = System.Drawing.Color.Silver
        Me.TabENHProfile.Controls.Add(Me.ToolstripEnh)
        Me.TabENHProfile.Location = New System.Drawing.Point(4, 22)
        Me.TabENHProfile.Name = "TabENHProfile"
        Me.TabENHProfile.Padding = New System.Windows.Forms.Padding(3)
        Me.TabENHProfile.Size = New System.Drawing.Size(1362, 156)
        Me.TabENHProfile.TabIndex = 1
        Me.TabENHProfile.Text = "ENH CutComm"
        '
        'ToolstripEnh
        '
        Me.ToolstripEnh.AutoSize = False
        Me.ToolstripEnh.BackColor = System.Drawing.SystemColors.Control
        Me.ToolstripEnh.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolstripEnh.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSettings, Me.ToolStripLabel7, Me.ToolStripSeparator5, Me.ToolStripLabel3, Me.ToolStripComboTipProje, Me.ToolStripLabel5, Me.ToolStripComboSablon, Me.ToolStripLabel6, Me.ToolStripFonksiyon, Me.ToolStripLabel4, Me.ToolStripDirekBoy, Me.ToolStripButtonDirekAl, Me.ToolStripLabel2, Me.ToolStripSeparator2, Me.ToolStripYenile, Me.ToolStripLabel8, Me.ToolStripSeparator4, Me.ToolStripSil, Me.ToolStripLabel9, Me.ToolStripSeparator3, Me.ToolStripButton3, Me.ToolStripGotur, Me.ToolStripLabel1, Me.ToolStripSeparator1, Me.ToolStripExport, Me.ToolStripLabel10, Me.ToolStripSeparator8, Me.ToolStripDropDownButton4, Me.ToolStripLabel12, Me.ToolStripSeparator6, Me.ToolStripDropDownButton2, Me.ToolStripLabel11, Me.ToolStripSeparator7, Me.ToolStripButton1})
        Me.ToolstripEnh.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolstripEnh.Location = New System.Drawing.Point(37, 21)
        Me.ToolstripEnh.Name = "ToolstripEnh"
        Me.ToolstripEnh.Size = New System.Drawing.Size(1178, 93)
        Me.ToolstripEnh.TabIndex = 216
        Me.ToolstripEnh.Text = "ToolStrip6"
        '
        'ToolStripSettings
        '
        Me.ToolStripSettings.AutoSize = False
        Me.ToolStripSettings.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripSettings.ForeColor = System.Drawing.Color.Black
        Me.ToolStripSettings.Image = Global.Drafting.ButtonImages.OK
        Me.ToolStripSettings.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSettings.Margin = New System.Windows.Forms.Padding(5, 5, 0, 2)
        Me.ToolStripSettings.Name = "ToolStripSettings"
        Me.ToolStripSettings.Size = New System.Drawing.Size(60, 61)
        Me.ToolStripSettings.Text = "I-Section"
        Me.ToolStripSettings.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripLabel7
        '
        Me.ToolStripLabel7.AutoSize = False
        Me.ToolStripLabel7.BackgroundImage = Global.Drafting.ButtonImages.Serit
        Me.ToolStripLabel7.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel7.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel7.Margin = New System.Windows.Forms.Padding(-65, 70, 0, 2)
        Me.ToolStripLabel7.Name = "ToolStripLabel7"
        Me.ToolStripLabel7.Size = New System.Drawing.Size(65, 20)
        Me.ToolStripLabel7.Text = "Beam"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.AutoSize = False
        Me.ToolStripSeparator5.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ToolStripSeparator5.Margin = New System.Windows.Forms.Padding(-2, 0, 0, 0)
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 100)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel3.Margin = New System.Windows.Forms.Padding(3, 7, 0, 2)
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(26, 15)
        Me.ToolStripLabel3.Text = "Type"
        '
        'ToolStripComboTipProje
        '
        Me.ToolStripComboTipProje.AutoSize = False
        Me.ToolStripComboTipProje.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboTipProje.Enabled = False
        Me.ToolStripComboTipProje.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ToolStripComboTipProje.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.ToolStripComboTipProje.Items.AddRange(New Object() {"HEA", "HEAA", "HEB", "HEM", "IPB", "IPE", "IPEa", "IPEO", "IPEV", "CH", "LD", "UNP", "UPE", "Plaque(PL)", "Angle (L)", "FlatBar(FL)", "RoundBar(RO)", "Tube(RH,SH)"})
        Me.ToolStripComboTipProje.Margin = New System.Windows.Forms.Padding(1, 5, 1, 0)
        Me.ToolStripComboTipProje.Name = "ToolStripComboTipProje"
        Me.ToolStripComboTipProje.Size = New System.Drawing.Size(345, 21)
        Me.ToolStripComboTipProje.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel5.Margin = New System.Windows.Forms.Padding(-375, 37, 0, 2)
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Size = New System.Drawing.Size(40, 15)
        Me.ToolStripLabel5.Text = "Section"
        '
        'ToolStripComboSablon
        '
        Me.ToolStripComboSablon.AutoSize = False
        Me.ToolStripComboSablon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboSablon.Enabled = False
        Me.ToolStripComboSablon.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ToolStripComboSablon.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.ToolStripComboSablon.Margin = New System.Windows.Forms.Padding(0, 35, 1, 0)
        Me.ToolStripComboSablon.Name = "ToolStripComboSablon"
        Me.ToolStripComboSablon.Size = New System.Drawing.Size(160, 21)
        '
        'ToolStripLabel6
        '
        Me.ToolStripLabel6.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel6.Margin = New System.Windows.Forms.Padding(0, 37, 0, 2)
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        Me.ToolStripLabel6.Size = New System.Drawing.Size(41, 15)
        Me.ToolStripLabel6.Text = "Format"
        '
        'ToolStripFonksiyon
        '
        Me.ToolStripFonksiyon.AutoSize = False
        Me.ToolStripFonksiyon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripFonksiyon.Enabled = False
        Me.ToolStripFonksiyon.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ToolStripFonksiyon.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.ToolStripFonksiyon.Items.AddRange(New Object() {"All", "BoNo", "any", "none"})
        Me.ToolStripFonksiyon.Margin = New System.Windows.Forms.Padding(0, 35, 1, 0)
        Me.ToolStripFonksiyon.Name = "ToolStripFonksiyon"
        Me.ToolStripFonksiyon.Size = New System.Drawing.Size(40, 21)
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel4.Margin = New System.Windows.Forms.Padding(0, 37, 0, 2)
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(30, 15)
        Me.ToolStripLabel4.Text = "Side"
        '
        'ToolStripDirekBoy
        '
        Me.ToolStripDirekBoy.AutoSize = False
        Me.ToolStripDirekBoy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripDirekBoy.Enabled = False
        Me.ToolStripDirekBoy.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ToolStripDirekBoy.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.ToolStripDirekBoy.Items.AddRange(New Object() {"All", "BoNo", "any", "none"})
        Me.ToolStripDirekBoy.Margin = New System.Windows.Forms.Padding(0, 35, 1, 0)
        Me.ToolStripDirekBoy.Name = "ToolStripDirekBoy"
        Me.ToolStripDirekBoy.Size = New System.Drawing.Size(60, 21)
        '
        'ToolStripButtonDirekAl
        '
        Me.ToolStripButtonDirekAl.AutoSize = False
        Me.ToolStripButtonDirekAl.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripButtonDirekAl.Enabled = False
        Me.ToolStripButtonDirekAl.ForeColor = System.Drawing.Color.Black
        Me.ToolStripButtonDirekAl.Image = Global.Drafting.ButtonImages.Flip
        Me.ToolStripButtonDirekAl.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonDirekAl.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonDirekAl.Margin = New System.Windows.Forms.Padding(5, 5, 0, 2)
        Me.ToolStripButtonDirekAl.Name = "ToolStripButtonDirekAl"
        Me.ToolStripButtonDirekAl.Size = New System.Drawing.Size(50, 61)
        Me.ToolStripButtonDirekAl.Text = "Flip"
        Me.ToolStripButtonDirekAl.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.AutoSize = False
        Me.ToolStripLabel2.BackColor = System.Drawing.Color.Red
        Me.ToolStripLabel2.BackgroundImage = Global.Drafting.ButtonImages.Serit
        Me.ToolStripLabel2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripLabel2.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel2.Margin = New System.Windows.Forms.Padding(-432, 70, 0, 2)
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(433, 20)
        Me.ToolStripLabel2.Text = "Flip"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.AutoSize = False
        Me.ToolStripSeparator2.Margin = New System.Windows.Forms.Padding(-2, 0, 0, 0)
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 100)
        '
        'ToolStripYenile
        '
        Me.ToolStripYenile.AutoSize = False
        Me.ToolStripYenile.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripYenile.ForeColor = System.Drawing.Color.Black
        Me.ToolStripYenile.Image = Global.Drafting.ButtonImages.Array
        Me.ToolStripYenile.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripYenile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripYenile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripYenile.Margin = New System.Windows.Forms.Padding(5, 5, 0, 2)
        Me.ToolStripYenile.Name = "ToolStripYenile"
        Me.ToolStripYenile.Size = New System.Drawing.Size(60, 61)
        Me.ToolStripYenile.Text = "Array"
        Me.ToolStripYenile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripYenile.ToolTipText = "Serial produces along beam"
        '
        'ToolStripLabel8
        '
        Me.ToolStripLabel8.AutoSize = False
        Me.ToolStripLabel8.BackgroundImage = Global.Drafting.ButtonImages.Serit
        Me.ToolStripLabel8.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel8.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel8.Margin = New System.Windows.Forms.Padding(-67, 70, 0, 2)
        Me.ToolStripLabel8.Name = "ToolStripLabel8"
        Me.ToolStripLabel8.Size = New System.Drawing.Size(70, 20)
        Me.ToolStripLabel8.Text = "Array"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.AutoSize = False
        Me.ToolStripSeparator4.Margin = New System.Windows.Forms.Padding(-2, 0, 0, 0)
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 100)
        '
        'ToolStripSil
        '
        Me.ToolStripSil.AutoSize = False
        Me.ToolStripSil.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripSil.ForeColor = System.Drawing.Color.Black
        Me.ToolStripSil.Image = CType(resources.GetObject("ToolStripSil.Image"), System.Drawing.Image)
        Me.ToolStripSil.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripSil.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSil.Margin = New System.Windows.Forms.Padding(5, 5, 0, 2)
        Me.ToolStripSil.Name = "ToolStripSil"
        Me.ToolStripSil.Size = New System.Drawing.Size(40, 61)
        Me.ToolStripSil.Text = "Draw"
        Me.ToolStripSil.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripSil.ToolTipText = "Draw on Profile"
        '
        'ToolStripLabel9
        '
        Me.ToolStripLabel9.AutoSize = False
        Me.ToolStripLabel9.BackgroundImage = Global.Drafting.ButtonImages.Serit
        Me.ToolStripLabel9.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel9.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel9.Margin = New System.Windows.Forms.Padding(-47, 70, 0, 2)
        Me.ToolStripLabel9.Name = "ToolStripLabel9"
        Me.ToolStripLabel9.Size = New System.Drawing.Size(50, 20)
        Me.ToolStripLabel9.Text = "Draw"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.AutoSize = False
        Me.ToolStripSeparator3.Margin = New System.Windows.Forms.Padding(-2, 0, 0, 0)
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 100)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.AutoSize = False
        Me.ToolStripButton3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripButton3.ForeColor = System.Drawing.Color.Black
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Margin = New System.Windows.Forms.Padding(0, 5, 0, 2)
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(80, 61)
        Me.ToolStripButton3.Text = "Move Up"
        Me.ToolStripButton3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButton3.ToolTipText = "Move Up Selected Command"
        '
        'ToolStripGotur
        '
        Me.ToolStripGotur.AutoSize = False
        Me.ToolStripGotur.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripGotur.ForeColor = System.Drawing.Color.Black
        Me.ToolStripGotur.Image = CType(resources.GetObject("ToolStripGotur.Image"), System.Drawing.Image)
        Me.ToolStripGotur.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripGotur.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripGotur.Margin = New System.Windows.Forms.Padding(0, 5, 0, 2)
        Me.ToolStripGotur.Name = "ToolStripGotur"
        Me.ToolStripGotur.Size = New System.Drawing.Size(80, 61)
        Me.ToolStripGotur.Text = "Move Down"
        Me.ToolStripGotur.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripGotur.ToolTipText = "Move Up Selected Command"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.AutoSize = False
        Me.ToolStripLabel1.BackgroundImage = Global.Drafting.ButtonImages.Serit
        Me.ToolStripLabel1.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel1.Margin = New System.Windows.Forms.Padding(-160, 70, 0, 2)
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(160, 20)
        Me.ToolStripLabel1.Text = "Move Up- Down"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AutoSize = False
        Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(-2, 0, 0, 0)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 100)
        '
        'ToolStripExport
        '
        Me.ToolStripExport.AutoSize = False
        Me.ToolStripExport.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripExport.ForeColor = System.Drawing.Color.Black
        Me.ToolStripExport.Image = CType(resources.GetObject("ToolStripExport.Image"), System.Drawing.Image)
        Me.ToolStripExport.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripExport.Margin = New System.Windows.Forms.Padding(5, 5, 0, 2)
        Me.ToolStripExport.Name = "ToolStripExport"
        Me.ToolStripExport.Size = New System.Drawing.Size(80, 61)
        Me.ToolStripExport.Text = "Open Spiral"
        Me.ToolStripExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripExport.ToolTipText = "Open Spiral TabBar"
        '
        'ToolStripLabel10
        '
        Me.ToolStripLabel10.AutoSize = False
        Me.ToolStripLabel10.BackgroundImage = Global.Drafting.ButtonImages.Serit
        Me.ToolStripLabel10.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel10.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel10.Margin = New System.Windows.Forms.Padding(-87, 70, 0, 2)
        Me.ToolStripLabel10.Name = "ToolStripLabel10"
        Me.ToolStripLabel10.Size = New System.Drawing.Size(88, 20)
        Me.ToolStripLabel10.Text = "TabBar"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.AutoSize = False
        Me.ToolStripSeparator8.Margin = New System.Windows.Forms.Padding(-2, 0, 0, 0)
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 100)
        Me.ToolStripSeparator8.Visible = False
        '
        'ToolStripDropDownButton4
        '
        Me.ToolStripDropDownButton4.AutoSize = False
        Me.ToolStripDropDownButton4.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripDropDownButton4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OtomatikDirekYerlestirToolStripMenuItem})
        Me.ToolStripDropDownButton4.ForeColor = System.Drawing.Color.Black
        Me.ToolStripDropDownButton4.Image = CType(resources.GetObject("ToolStripDropDownButton4.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripDropDownButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton4.Margin = New System.Windows.Forms.Padding(5, 5, 0, 2)
        Me.ToolStripDropDownButton4.Name = "ToolStripDropDownButton4"
        Me.ToolStripDropDownButton4.Size = New System.Drawing.Size(50, 61)
        Me.ToolStripDropDownButton4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripDropDownButton4.ToolTipText = "Open Spiral TabBar"
        Me.ToolStripDropDownButton4.Visible = False
        '
        'OtomatikDirekYerlestirToolStripMenuItem
        '
        Me.OtomatikDirekYerlestirToolStripMenuItem.Name = "OtomatikDirekYerlestirToolStripMenuItem"
        Me.OtomatikDirekYerlestirToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.OtomatikDirekYerlestirToolStripMenuItem.Text = "Pictures"
        '
        'ToolStripLabel12
        '
        Me.ToolStripLabel12.AutoSize = False
        Me.ToolStripLabel12.BackgroundImage = Global.Drafting.ButtonImages.Serit
        Me.ToolStripLabel12.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel12.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel12.Margin = New System.Windows.Forms.Padding(-57, 70, 0, 2)
        Me.ToolStripLabel12.Name = "ToolStripLabel12"
        Me.ToolStripLabel12.Size = New System.Drawing.Size(58, 20)
        Me.ToolStripLabel12.Text = "Image"
        Me.ToolStripLabel12.Visible = False
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.AutoSize = False
        Me.ToolStripSeparator6.Margin = New System.Windows.Forms.Padding(-2, 0, 0, 0)
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 100)
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.AutoSize = False
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TnToolStripMenuItem, Me.AkrToolStripMenuItem, Me.ToolStripSeparatorMenu1, Me.DirekDagitimListesiToolStripMenuItem, Me.DirekKoordinatListesiToolStripMenuItem, Me.SehimCetveliToolStripMenuItem, Me.AgawHesabiToolStripMenuItem, Me.AmaxDfdsHesaplariToolStripMenuItem})
        Me.ToolStripDropDownButton2.Image = CType(resources.GetObject("ToolStripDropDownButton2.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton2.Margin = New System.Windows.Forms.Padding(0, 5, 0, 2)
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        Me.ToolStripDropDownButton2.Size = New System.Drawing.Size(90, 45)
        Me.ToolStripDropDownButton2.Text = "3D Views"
        Me.ToolStripDropDownButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TnToolStripMenuItem
        '
        Me.TnToolStripMenuItem.Name = "TnToolStripMenuItem"
        Me.TnToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.TnToolStripMenuItem.Text = "Overview 1"
        '
        'AkrToolStripMenuItem
        '
        Me.AkrToolStripMenuItem.Name = "AkrToolStripMenuItem"
        Me.AkrToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.AkrToolStripMenuItem.Text = "Overview 2"
        '
        'ToolStripSeparatorMenu1
        '
        Me.ToolStripSeparatorMenu1.Name = "ToolStripSeparatorMenu1"
        Me.ToolStripSeparatorMenu1.Size = New System.Drawing.Size(188, 6)
        '
        'DirekDagitimListesiToolStripMenuItem
        '
        Me.DirekDagitimListesiToolStripMenuItem.Name = "DirekDagitimListesiToolStripMenuItem"
        Me.DirekDagitimListesiToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.DirekDagitimListesiToolStripMenuItem.Text = "Overview 360°"
        '
        'DirekKoordinatListesiToolStripMenuItem
        '
        Me.DirekKoordinatListesiToolStripMenuItem.Name = "DirekKoordinatListesiToolStripMenuItem"
        Me.DirekKoordinatListesiToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.DirekKoordinatListesiToolStripMenuItem.Text = "View Up (X axis+)"
        '
        'SehimCetveliToolStripMenuItem
        '
        Me.SehimCetveliToolStripMenuItem.Name = "SehimCetveliToolStripMenuItem"
        Me.SehimCetveliToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.SehimCetveliToolStripMenuItem.Text = "View Right (Y axis+)"
        '
        'AgawHesabiToolStripMenuItem
        '
        Me.AgawHesabiToolStripMenuItem.Name = "AgawHesabiToolStripMenuItem"
        Me.AgawHesabiToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.AgawHesabiToolStripMenuItem.Text = "View Down (X axis-)"
        '
        'AmaxDfdsHesaplariToolStripMenuItem
        '
        Me.AmaxDfdsHesaplariToolStripMenuItem.Name = "AmaxDfdsHesaplariToolStripMenuItem"
        Me.AmaxDfdsHesaplariToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.AmaxDfdsHesaplariToolStripMenuItem.Text = "View Left (Y axis-) "
        '
        'ToolStripLabel11
        '
        Me.ToolStripLabel11.AutoSize = False
        Me.ToolStripLabel11.BackgroundImage = Global.Drafting.ButtonImages.Serit
        Me.ToolStripLabel11.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel11.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel11.Margin = New System.Windows.Forms.Padding(-90, 70, 0, 2)
        Me.ToolStripLabel11.Name = "ToolStripLabel11"
        Me.ToolStripLabel11.Size = New System.Drawing.Size(88, 20)
        Me.ToolStripLabel11.Text = "3D Views"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.AutoSize = False
        Me.ToolStripSeparator7.Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 100)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.AutoSize = False
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(40, 81)
        Me.ToolStripButton1.Text = "Exit"
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'EnhTab
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1370, 258)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "EnhTab"
        Me.Text = "EnhTab"
        Me.TabControl1.ResumeLayout(False)
        Me.TabENHProfile.ResumeLayout(False)
        Me.ToolstripEnh.ResumeLayout(False)
        Me.ToolstripEnh.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabENHProfile As System.Windows.Forms.TabPage
    Public WithEvents ToolstripEnh As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripComboSablon As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButtonDirekAl As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripYenile As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Public WithEvents ToolStripDirekBoy As System.Windows.Forms.ToolStripComboBox
    Public WithEvents ToolStripComboTipProje As System.Windows.Forms.ToolStripComboBox
    Public WithEvents ToolStripFonksiyon As System.Windows.Forms.ToolStripComboBox

End Class
End Namespace
