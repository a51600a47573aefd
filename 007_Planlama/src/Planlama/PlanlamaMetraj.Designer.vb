Namespace Planlama
Partial Class PlanlamaMetraj
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    Public WithEvents ComboBolge As System.Windows.Forms.ToolStripComboBox
    Public WithEvents ComboTrBolgesi As System.Windows.Forms.ToolStripComboBox

    Private _components As System.ComponentModel.IContainer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlanlamaMetraj))
        SetPanelPicture(New System.Windows.Forms.Panel)
        SetPictureKesif(New System.Windows.Forms.PictureBox)
        SetPanel2(New System.Windows.Forms.Panel)
        SetTabControl1(New System.Windows.Forms.TabControl)
        SetTabPage1(New System.Windows.Forms.TabPage)
        SetTreeView1(New System.Windows.Forms.TreeView)
        SetTabPage3(New System.Windows.Forms.TabPage)
        SetGroupBox4(New System.Windows.Forms.GroupBox)
        SetLabel5(New System.Windows.Forms.Label)
        SetTextBoxAgacNakliye(New System.Windows.Forms.TextBox)
        SetLabel10(New System.Windows.Forms.Label)
        SetButton1(New System.Windows.Forms.Button)
        SetGroupBox1(New System.Windows.Forms.GroupBox)
        SetLabel4(New System.Windows.Forms.Label)
        SetTextBoxBetonNakliye(New System.Windows.Forms.TextBox)
        SetLabel2(New System.Windows.Forms.Label)
        SetTabPage2(New System.Windows.Forms.TabPage)
        SetListViewPozMalzemeler(New System.Windows.Forms.ListView)
        SetColumnHeader3(New System.Windows.Forms.ColumnHeader)
        SetValueColumn(New System.Windows.Forms.ColumnHeader)
        SetColumnHeader4(New System.Windows.Forms.ColumnHeader)
        SetColumnHeader5(New System.Windows.Forms.ColumnHeader)
        SetNameColumn(New System.Windows.Forms.ColumnHeader)
        SetSplitter2(New System.Windows.Forms.Splitter)
        SetPropertyGrid1(New System.Windows.Forms.PropertyGrid)
        SetToolStrip2(New System.Windows.Forms.ToolStrip)
        SetToolStripComboBox1(New System.Windows.Forms.ToolStripComboBox)
        SetStatusStrip1(New System.Windows.Forms.StatusStrip)
        SetToolStripStatusLabel1(New System.Windows.Forms.ToolStripStatusLabel)
        SetSplitter1(New System.Windows.Forms.Splitter)
        SetToolStrip1(New System.Windows.Forms.ToolStrip)
        SetLabelMiktar(New System.Windows.Forms.ToolStripLabel)
        SetTextBoxMetraj(New System.Windows.Forms.ToolStripTextBox)
        SetLabelMetrajMiktar(New System.Windows.Forms.ToolStripLabel)
        SetCheckBoxCiftDirek(New System.Windows.Forms.ToolStripButton)
        SetCheckBoxBuyukAralikli(New System.Windows.Forms.ToolStripButton)
        SetToolStripSeparator1(New System.Windows.Forms.ToolStripSeparator)
        SetComboBoxHesaplamaYontem(New System.Windows.Forms.ToolStripComboBox)
        SetFirstLabel(New System.Windows.Forms.ToolStripLabel)
        SetToolStripSeparator2(New System.Windows.Forms.ToolStripSeparator)
        SetButtonEkle(New System.Windows.Forms.ToolStripButton)
        SetToolStripSeparator4(New System.Windows.Forms.ToolStripSeparator)
        SetComboBoxYil(New System.Windows.Forms.ToolStripComboBox)
        SetComboBoxSehir(New System.Windows.Forms.ToolStripComboBox)
        Me.ComboBolge = New System.Windows.Forms.ToolStripComboBox
        SetToolStripSeparator3(New System.Windows.Forms.ToolStripSeparator)
        SetStartDateComboBox(New System.Windows.Forms.ToolStripComboBox)
        SetEndDateComboBox(New System.Windows.Forms.ToolStripComboBox)
        SetFourthSeparator(New System.Windows.Forms.ToolStripSeparator)
        SetRefreshButton(New System.Windows.Forms.ToolStripButton)
        SetThirdSeparator(New System.Windows.Forms.ToolStripSeparator)
        SetToolStripButton2(New System.Windows.Forms.ToolStripButton)
        SetToolStripButton1(New System.Windows.Forms.ToolStripButton)
        SetApplyButton(New System.Windows.Forms.ToolStripButton)
        SetFirstSeparator(New System.Windows.Forms.ToolStripSeparator)
        SetSecondLabel(New System.Windows.Forms.ToolStripLabel)
        Me.ComboTrBolgesi = New System.Windows.Forms.ToolStripComboBox
        SetSecondSeparator(New System.Windows.Forms.ToolStripSeparator)
        SetContextMenuStrip1(New System.Windows.Forms.ContextMenuStrip(Me._components))
        SetSilToolStripMenuItem(New System.Windows.Forms.ToolStripMenuItem)
        GetPanelPicture().SuspendLayout()
        CType(GetPictureKesif(), System.ComponentModel.ISupportInitialize).BeginInit()
        GetPanel2().SuspendLayout()
        GetTabControl1().SuspendLayout()
        GetTabPage1().SuspendLayout()
        GetTabPage3().SuspendLayout()
        GetGroupBox4().SuspendLayout()
        GetGroupBox1().SuspendLayout()
        GetTabPage2().SuspendLayout()
        GetToolStrip2().SuspendLayout()
        GetStatusStrip1().SuspendLayout()
        GetToolStrip1().SuspendLayout()
        GetContextMenuStrip1().SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelPicture
        '
        GetPanelPicture().Controls.Add(GetPictureKesif())
        GetPanelPicture().Dock = System.Windows.Forms.DockStyle.Fill
        GetPanelPicture().Location = New System.Drawing.Point(311, 52)
        GetPanelPicture().Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        GetPanelPicture().Name = "Panel1"
        GetPanelPicture().Size = New System.Drawing.Size(848, 479)
        GetPanelPicture().TabIndex = 63
        '
        'PictureKesif
        '
        GetPictureKesif().BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        GetPictureKesif().Location = New System.Drawing.Point(0, 71)
        GetPictureKesif().Name = "PictureBox1"
        GetPictureKesif().Size = New System.Drawing.Size(248, 181)
        GetPictureKesif().TabIndex = 61
        GetPictureKesif().TabStop = False
        '
        'Panel2
        '
        GetPanel2().Controls.Add(GetTabControl1())
        GetPanel2().Controls.Add(GetToolStrip2())
        GetPanel2().Controls.Add(GetStatusStrip1())
        GetPanel2().Dock = System.Windows.Forms.DockStyle.Left
        GetPanel2().Location = New System.Drawing.Point(0, 52)
        GetPanel2().Name = "Panel3"
        GetPanel2().Size = New System.Drawing.Size(304, 479)
        GetPanel2().TabIndex = 64
        '
        'TabControl1
        '
        GetTabControl1().Controls.Add(GetTabPage1())
        GetTabControl1().Controls.Add(GetTabPage3())
        GetTabControl1().Controls.Add(GetTabPage2())
        GetTabControl1().Dock = System.Windows.Forms.DockStyle.Fill
        GetTabControl1().Location = New System.Drawing.Point(0, 25)
        GetTabControl1().Name = "TabControl"
        GetTabControl1().SelectedIndex = 0
        GetTabControl1().Size = New System.Drawing.Size(304, 432)
        GetTabControl1().TabIndex = 3
        '
        'TabPage1
        '
        GetTabPage1().Controls.Add(GetTreeView1())
        GetTabPage1().Location = New System.Drawing.Point(4, 22)
        GetTabPage1().Name = "tpTrl"
        GetTabPage1().Padding = New System.Windows.Forms.Padding(3)
        GetTabPage1().Size = New System.Drawing.Size(296, 406)
        GetTabPage1().TabIndex = 0
        GetTabPage1().Text = "Transmission Lines"
        GetTabPage1().UseVisualStyleBackColor = True
        '
        'TreeView1
        '
        GetTreeView1().Dock = System.Windows.Forms.DockStyle.Fill
        GetTreeView1().Location = New System.Drawing.Point(3, 3)
        GetTreeView1().Name = "treeViewTrl"
        GetTreeView1().Size = New System.Drawing.Size(290, 400)
        GetTreeView1().TabIndex = 0
        '
        'TabPage3
        '
        GetTabPage3().Controls.Add(GetGroupBox4())
        GetTabPage3().Controls.Add(GetButton1())
        GetTabPage3().Controls.Add(GetGroupBox1())
        GetTabPage3().Location = New System.Drawing.Point(4, 22)
        GetTabPage3().Name = "tpNokta"
        GetTabPage3().Size = New System.Drawing.Size(296, 406)
        GetTabPage3().TabIndex = 2
        GetTabPage3().Text = "Points"
        GetTabPage3().UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        GetGroupBox4().Controls.Add(GetLabel5())
        GetGroupBox4().Controls.Add(GetTextBoxAgacNakliye())
        GetGroupBox4().Controls.Add(GetLabel10())
        GetGroupBox4().Location = New System.Drawing.Point(8, 70)
        GetGroupBox4().Name = "GroupBox2"
        GetGroupBox4().Size = New System.Drawing.Size(181, 56)
        GetGroupBox4().TabIndex = 15
        GetGroupBox4().TabStop = False
        GetGroupBox4().Text = "Arc"
        '
        'Label5
        '
        GetLabel5().AutoSize = True
        GetLabel5().Location = New System.Drawing.Point(140, 22)
        GetLabel5().Name = "Label11"
        GetLabel5().Size = New System.Drawing.Size(21, 13)
        GetLabel5().TabIndex = 12
        GetLabel5().Text = "m²"
        '
        'TextBoxAgacNakliye
        '
        GetTextBoxAgacNakliye().Location = New System.Drawing.Point(48, 19)
        GetTextBoxAgacNakliye().Name = "txtMetraj"
        GetTextBoxAgacNakliye().Size = New System.Drawing.Size(86, 20)
        GetTextBoxAgacNakliye().TabIndex = 10
        '
        'Label10
        '
        GetLabel10().AutoSize = True
        GetLabel10().Location = New System.Drawing.Point(6, 22)
        GetLabel10().Name = "Label15"
        GetLabel10().Size = New System.Drawing.Size(39, 13)
        GetLabel10().TabIndex = 9
        GetLabel10().Text = "Area :"
        '
        'Button1
        '
        GetButton1().Location = New System.Drawing.Point(114, 132)
        GetButton1().Name = "btnApply"
        GetButton1().Size = New System.Drawing.Size(75, 23)
        GetButton1().TabIndex = 14
        GetButton1().Text = "Apply "
        GetButton1().UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        GetGroupBox1().Controls.Add(GetLabel4())
        GetGroupBox1().Controls.Add(GetTextBoxBetonNakliye())
        GetGroupBox1().Controls.Add(GetLabel2())
        GetGroupBox1().Location = New System.Drawing.Point(8, 12)
        GetGroupBox1().Name = "GroupBox4"
        GetGroupBox1().Size = New System.Drawing.Size(181, 52)
        GetGroupBox1().TabIndex = 13
        GetGroupBox1().TabStop = False
        GetGroupBox1().Text = "Select Lines"
        '
        'Label4
        '
        GetLabel4().AutoSize = True
        GetLabel4().Location = New System.Drawing.Point(140, 22)
        GetLabel4().Name = "Label12"
        GetLabel4().Size = New System.Drawing.Size(21, 13)
        GetLabel4().TabIndex = 12
        GetLabel4().Text = "m²"
        '
        'TextBoxBetonNakliye
        '
        GetTextBoxBetonNakliye().Location = New System.Drawing.Point(48, 19)
        GetTextBoxBetonNakliye().Name = "txtSum"
        GetTextBoxBetonNakliye().Size = New System.Drawing.Size(86, 20)
        GetTextBoxBetonNakliye().TabIndex = 10
        '
        'Label2
        '
        GetLabel2().AutoSize = True
        GetLabel2().Location = New System.Drawing.Point(3, 22)
        GetLabel2().Name = "Label23"
        GetLabel2().Size = New System.Drawing.Size(39, 13)
        GetLabel2().TabIndex = 9
        GetLabel2().Text = "Area :"
        '
        'TabPage2
        '
        GetTabPage2().Controls.Add(GetListViewPozMalzemeler())
        GetTabPage2().Controls.Add(GetSplitter2())
        GetTabPage2().Controls.Add(GetPropertyGrid1())
        GetTabPage2().Location = New System.Drawing.Point(4, 22)
        GetTabPage2().Name = "TabPage1"
        GetTabPage2().Padding = New System.Windows.Forms.Padding(3)
        GetTabPage2().Size = New System.Drawing.Size(296, 406)
        GetTabPage2().TabIndex = 1
        GetTabPage2().Text = "Stations"
        GetTabPage2().UseVisualStyleBackColor = True
        '
        'ListViewPozMalzemeler
        '
        GetListViewPozMalzemeler().BackColor = System.Drawing.Color.White
        GetListViewPozMalzemeler().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {GetColumnHeader3(), GetValueColumn(), GetColumnHeader4(), GetColumnHeader5(), GetNameColumn()})
        GetListViewPozMalzemeler().Dock = System.Windows.Forms.DockStyle.Fill
        GetListViewPozMalzemeler().FullRowSelect = True
        GetListViewPozMalzemeler().GridLines = True
        GetListViewPozMalzemeler().HideSelection = False
        GetListViewPozMalzemeler().Location = New System.Drawing.Point(3, 3)
        GetListViewPozMalzemeler().Name = "listProfile"
        GetListViewPozMalzemeler().Size = New System.Drawing.Size(290, 267)
        GetListViewPozMalzemeler().Sorting = System.Windows.Forms.SortOrder.Ascending
        GetListViewPozMalzemeler().TabIndex = 60
        GetListViewPozMalzemeler().UseCompatibleStateImageBehavior = False
        GetListViewPozMalzemeler().View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        GetColumnHeader3().Text = "Station"
        '
        'ValueColumn
        '
        GetValueColumn().Text = "x"
        '
        'ColumnHeader4
        '
        GetColumnHeader4().Text = "y"
        GetColumnHeader4().Width = 100
        '
        'ColumnHeader5
        '
        GetColumnHeader5().Text = "z"
        '
        'NameColumn
        '
        GetNameColumn().Text = "Id"
        GetNameColumn().Width = 37
        '
        'Splitter2
        '
        GetSplitter2().Dock = System.Windows.Forms.DockStyle.Bottom
        GetSplitter2().Location = New System.Drawing.Point(3, 270)
        GetSplitter2().Name = "Splitter2"
        GetSplitter2().Size = New System.Drawing.Size(290, 3)
        GetSplitter2().TabIndex = 64
        GetSplitter2().TabStop = False
        '
        'PropertyGrid1
        '
        GetPropertyGrid1().Dock = System.Windows.Forms.DockStyle.Bottom
        GetPropertyGrid1().HelpVisible = False
        GetPropertyGrid1().Location = New System.Drawing.Point(3, 273)
        GetPropertyGrid1().Name = "propGridStation"
        GetPropertyGrid1().Size = New System.Drawing.Size(290, 130)
        GetPropertyGrid1().TabIndex = 63
        GetPropertyGrid1().ToolbarVisible = False
        '
        'ToolStrip2
        '
        GetToolStrip2().Items.AddRange(New System.Windows.Forms.ToolStripItem() {GetToolStripComboBox1()})
        GetToolStrip2().Location = New System.Drawing.Point(0, 0)
        GetToolStrip2().Name = "treeMnuStation"
        GetToolStrip2().Size = New System.Drawing.Size(304, 25)
        GetToolStrip2().TabIndex = 4
        GetToolStrip2().Text = "treeMnuStation"
        '
        'ToolStripComboBox1
        '
        GetToolStripComboBox1().DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        GetToolStripComboBox1().DropDownWidth = 580
        GetToolStripComboBox1().FlatStyle = System.Windows.Forms.FlatStyle.Standard
        GetToolStripComboBox1().Font = New System.Drawing.Font("Calibri", 8.0!)
        GetToolStripComboBox1().Name = "cmbLimitTransparency"
        GetToolStripComboBox1().Size = New System.Drawing.Size(275, 25)
        '
        'StatusStrip1
        '
        GetStatusStrip1().Items.AddRange(New System.Windows.Forms.ToolStripItem() {GetToolStripStatusLabel1()})
        GetStatusStrip1().Location = New System.Drawing.Point(0, 457)
        GetStatusStrip1().Name = "StatusBar"
        GetStatusStrip1().Size = New System.Drawing.Size(304, 22)
        GetStatusStrip1().TabIndex = 2
        GetStatusStrip1().Text = "StatusBar"
        '
        'ToolStripStatusLabel1
        '
        GetToolStripStatusLabel1().Name = "lblStatus"
        GetToolStripStatusLabel1().Size = New System.Drawing.Size(289, 17)
        GetToolStripStatusLabel1().Spring = True
        GetToolStripStatusLabel1().Text = "Ready"
        '
        'Splitter1
        '
        GetSplitter1().Location = New System.Drawing.Point(304, 52)
        GetSplitter1().Name = "Splitter1"
        GetSplitter1().Size = New System.Drawing.Size(7, 479)
        GetSplitter1().TabIndex = 65
        GetSplitter1().TabStop = False
        '
        'ToolStrip1
        '
        GetToolStrip1().AutoSize = False
        GetToolStrip1().BackColor = System.Drawing.SystemColors.Control
        GetToolStrip1().GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        GetToolStrip1().Items.AddRange(New System.Windows.Forms.ToolStripItem() {GetLabelMiktar(), GetTextBoxMetraj(), GetLabelMetrajMiktar(), GetCheckBoxCiftDirek(), GetCheckBoxBuyukAralikli(), GetToolStripSeparator1(), GetComboBoxHesaplamaYontem(), GetToolStripLabel2(), GetToolStripSeparator2(), GetButtonEkle(), GetToolStripSeparator4(), GetComboBoxYil(), GetComboBoxSehir(), Me.ComboBolge, GetToolStripSeparator3(), GetStartDateComboBox(), GetEndDateComboBox(), GetFourthSeparator(), GetRefreshButton(), GetThirdSeparator(), GetToolStripButton2(), GetToolStripButton1(), GetApplyButton(), GetFirstSeparator(), GetSecondLabel(), Me.ComboTrBolgesi, GetSecondSeparator()})
        GetToolStrip1().LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        GetToolStrip1().Location = New System.Drawing.Point(0, 0)
        GetToolStrip1().Name = "ToolStrip1"
        GetToolStrip1().Size = New System.Drawing.Size(1159, 52)
        GetToolStrip1().TabIndex = 66
        GetToolStrip1().Text = "ToolStrip1"
        '
        'LabelMiktar
        '
        GetLabelMiktar().ForeColor = System.Drawing.Color.Black
        GetLabelMiktar().Margin = New System.Windows.Forms.Padding(5, 7, 0, 2)
        GetLabelMiktar().Name = "ToolStripLabel1"
        GetLabelMiktar().Size = New System.Drawing.Size(44, 15)
        GetLabelMiktar().Text = "Area :"
        '
        'TextBoxMetraj
        '
        GetTextBoxMetraj().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        GetTextBoxMetraj().Font = New System.Drawing.Font("Calibri", 8.0!)
        GetTextBoxMetraj().Margin = New System.Windows.Forms.Padding(1, 5, 1, 0)
        GetTextBoxMetraj().Name = "txtSearchText"
        GetTextBoxMetraj().Size = New System.Drawing.Size(60, 22)
        '
        'LabelMetrajMiktar
        '
        GetLabelMetrajMiktar().AutoSize = False
        GetLabelMetrajMiktar().ForeColor = System.Drawing.Color.Black
        GetLabelMetrajMiktar().Margin = New System.Windows.Forms.Padding(0, 7, 0, 2)
        GetLabelMetrajMiktar().Name = "ToolStripLabel2"
        GetLabelMetrajMiktar().Size = New System.Drawing.Size(30, 15)
        GetLabelMetrajMiktar().Text = "Find"
        '
        'CheckBoxCiftDirek
        '
        GetCheckBoxCiftDirek().AutoSize = False
        GetCheckBoxCiftDirek().Enabled = False
        GetCheckBoxCiftDirek().ForeColor = System.Drawing.Color.White
        GetCheckBoxCiftDirek().ImageTransparentColor = System.Drawing.Color.Magenta
        GetCheckBoxCiftDirek().Margin = New System.Windows.Forms.Padding(-110, 30, 0, 2)
        GetCheckBoxCiftDirek().Name = "btnSearch"
        GetCheckBoxCiftDirek().Size = New System.Drawing.Size(50, 20)
        GetCheckBoxCiftDirek().Text = "Search"
        '
        'CheckBoxBuyukAralikli
        '
        GetCheckBoxBuyukAralikli().Enabled = False
        GetCheckBoxBuyukAralikli().ForeColor = System.Drawing.Color.White
        GetCheckBoxBuyukAralikli().ImageTransparentColor = System.Drawing.Color.Magenta
        GetCheckBoxBuyukAralikli().Margin = New System.Windows.Forms.Padding(0, 30, 0, 2)
        GetCheckBoxBuyukAralikli().Name = "btnSearchOptions"
        GetCheckBoxBuyukAralikli().Size = New System.Drawing.Size(54, 19)
        GetCheckBoxBuyukAralikli().Text = "Options"
        '
        'ToolStripSeparator1
        '
        GetToolStripSeparator1().AutoSize = False
        GetToolStripSeparator1().Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        GetToolStripSeparator1().Name = "ToolStripSeparator1"
        GetToolStripSeparator1().Size = New System.Drawing.Size(6, 50)
        '
        'ComboBoxHesaplamaYontem
        '
        GetComboBoxHesaplamaYontem().DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        GetComboBoxHesaplamaYontem().FlatStyle = System.Windows.Forms.FlatStyle.Standard
        GetComboBoxHesaplamaYontem().Font = New System.Drawing.Font("Calibri", 8.0!)
        GetComboBoxHesaplamaYontem().Items.AddRange(New Object() {"Daily Works", "Rural Works", "Unit-Price Adjustment", "XS Works"})
        GetComboBoxHesaplamaYontem().Margin = New System.Windows.Forms.Padding(1, 3, 1, 0)
        GetComboBoxHesaplamaYontem().Name = "cmbKategori"
        GetComboBoxHesaplamaYontem().Size = New System.Drawing.Size(120, 21)
        '
        'ToolStripLabel2
        '
        GetToolStripLabel2().AutoSize = False
        GetToolStripLabel2().Margin = New System.Windows.Forms.Padding(-120, 32, 0, 2)
        GetToolStripLabel2().Name = "ToolStripLabel6"
        GetToolStripLabel2().Size = New System.Drawing.Size(120, 15)
        GetToolStripLabel2().Text = "Works"
        '
        'ToolStripSeparator2
        '
        GetToolStripSeparator2().AutoSize = False
        GetToolStripSeparator2().Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        GetToolStripSeparator2().Name = "ToolStripSeparator2"
        GetToolStripSeparator2().Size = New System.Drawing.Size(6, 50)
        '
        'ButtonEkle
        '
        GetButtonEkle().AutoSize = False
        GetButtonEkle().BackColor = System.Drawing.SystemColors.Control
        GetButtonEkle().Image = CType(resources.GetObject("btnXuTarama.Image"), System.Drawing.Image)
        GetButtonEkle().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        GetButtonEkle().ImageTransparentColor = System.Drawing.Color.Magenta
        GetButtonEkle().Margin = New System.Windows.Forms.Padding(5, 3, 0, 2)
        GetButtonEkle().Name = "btnXuTarama"
        GetButtonEkle().Size = New System.Drawing.Size(70, 48)
        GetButtonEkle().Text = "Transmission Lines"
        '
        'ToolStripSeparator4
        '
        GetToolStripSeparator4().AutoSize = False
        GetToolStripSeparator4().Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        GetToolStripSeparator4().Name = "ToolStripSeparator3"
        GetToolStripSeparator4().Size = New System.Drawing.Size(6, 50)
        '
        'ComboBoxYil
        '
        GetComboBoxYil().DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        GetComboBoxYil().FlatStyle = System.Windows.Forms.FlatStyle.Standard
        GetComboBoxYil().Font = New System.Drawing.Font("Calibri", 8.0!)
        GetComboBoxYil().Items.AddRange(New Object() {"Add to new Tr"})
        GetComboBoxYil().Margin = New System.Windows.Forms.Padding(1, 3, 1, 0)
        GetComboBoxYil().Name = "btnBack"
        GetComboBoxYil().Size = New System.Drawing.Size(140, 21)
        '
        'ComboBoxSehir
        '
        GetComboBoxSehir().AutoSize = False
        GetComboBoxSehir().DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        GetComboBoxSehir().DropDownWidth = 110
        GetComboBoxSehir().FlatStyle = System.Windows.Forms.FlatStyle.Standard
        GetComboBoxSehir().Items.AddRange(New Object() {"Station", "Major Works Works", "Incomes/liabilities", "14,1-14,2-Retaining Wall", "14.3-Bridge", "14.4-G/L Valves etc.", "14.5-Manholes", "14.6-Night Security Booth", "15.1-In the street", "15.2-In the field", "16.1-Minor Electromechanic Material", "16.2-Winter Brace", "17.1-Concrete Sleepers", "17.2-Wooden Sleeper", "17.3-Bolt-screw-bar-steel", "17.4-Insulator", "17.5-Grounding Material", "18-Metering Enclosure", "19.1-", "Structures", "20.1-Telecommunications batch", "20.2-Accessory of Telecommunications batch", "21.1-System Reconstruct", "21.2-New Construction", "21.3-Consumer System Install", "22.2-Temporary Power Supply (CEBS)", "24.1-Reocnstruct-New Construction", "24.2-Consumer System", "25.1-Pre-Needls", "25.5-Master Switchboard", "25.6-Tubular Stand", "Oto 01-Self-Standing Auto Pole", "Oto 02-Mast Konsol", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""})
        GetComboBoxSehir().Margin = New System.Windows.Forms.Padding(-141, 25, 1, 0)
        GetComboBoxSehir().Name = "txtNewTr"
        GetComboBoxSehir().Size = New System.Drawing.Size(98, 23)
        '
        'ComboBolge
        '
        Me.ComboBolge.AutoSize = False
        Me.ComboBolge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBolge.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ComboBolge.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboBolge.Items.AddRange(New Object() {"North", "Central", "South"})
        Me.ComboBolge.Margin = New System.Windows.Forms.Padding(1, 25, 1, 0)
        Me.ComboBolge.Name = "ComboBolge"
        Me.ComboBolge.Size = New System.Drawing.Size(40, 23)
        '
        'ToolStripSeparator3
        '
        GetToolStripSeparator3().AutoSize = False
        GetToolStripSeparator3().Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        GetToolStripSeparator3().Name = "ToolStripSeparator4"
        GetToolStripSeparator3().Size = New System.Drawing.Size(6, 50)
        '
        'StartDateComboBox
        '
        GetStartDateComboBox().DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        GetStartDateComboBox().FlatStyle = System.Windows.Forms.FlatStyle.Standard
        GetStartDateComboBox().Items.AddRange(New Object() {"Select"})
        GetStartDateComboBox().Margin = New System.Windows.Forms.Padding(1, 3, 1, 0)
        GetStartDateComboBox().Name = "txtCaliSum"
        GetStartDateComboBox().Size = New System.Drawing.Size(140, 23)
        '
        'EndDateComboBox
        '
        GetEndDateComboBox().DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        GetEndDateComboBox().FlatStyle = System.Windows.Forms.FlatStyle.Standard
        GetEndDateComboBox().Items.AddRange(New Object() {"Select", "Calibration", "Format", "Cross Section", "Reach from Longitudinal Profile", "Reach from Plan"})
        GetEndDateComboBox().Margin = New System.Windows.Forms.Padding(-141, 27, 1, 0)
        GetEndDateComboBox().Name = "txtNokta"
        GetEndDateComboBox().Size = New System.Drawing.Size(140, 23)
        '
        'FourthSeparator
        '
        GetFourthSeparator().AutoSize = False
        GetFourthSeparator().Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        GetFourthSeparator().Name = "ToolStripSeparator5"
        GetFourthSeparator().Size = New System.Drawing.Size(6, 50)
        '
        'RefreshButton
        '
        GetRefreshButton().AutoSize = False
        GetRefreshButton().Image = CType(resources.GetObject("btnLimit.Image"), System.Drawing.Image)
        GetRefreshButton().ImageTransparentColor = System.Drawing.Color.Magenta
        GetRefreshButton().Name = "btnLimit"
        GetRefreshButton().Size = New System.Drawing.Size(40, 48)
        GetRefreshButton().Text = "Signs"
        GetRefreshButton().TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ThirdSeparator
        '
        GetThirdSeparator().AutoSize = False
        GetThirdSeparator().Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        GetThirdSeparator().Name = "ToolStripSeparator6"
        GetThirdSeparator().Size = New System.Drawing.Size(6, 50)
        '
        'ToolStripButton2
        '
        GetToolStripButton2().AutoSize = False
        GetToolStripButton2().BackColor = System.Drawing.SystemColors.Control
        GetToolStripButton2().Image = CType(resources.GetObject("btnLock.Image"), System.Drawing.Image)
        GetToolStripButton2().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        GetToolStripButton2().ImageTransparentColor = System.Drawing.Color.Magenta
        GetToolStripButton2().Margin = New System.Windows.Forms.Padding(5, 3, 0, 2)
        GetToolStripButton2().Name = "btnLock"
        GetToolStripButton2().Size = New System.Drawing.Size(40, 48)
        GetToolStripButton2().Text = "Unlocked"
        GetToolStripButton2().TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton1
        '
        GetToolStripButton1().AutoSize = False
        GetToolStripButton1().BackColor = System.Drawing.SystemColors.Control
        GetToolStripButton1().Image = CType(resources.GetObject("btnTransparency.Image"), System.Drawing.Image)
        GetToolStripButton1().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        GetToolStripButton1().ImageTransparentColor = System.Drawing.Color.Magenta
        GetToolStripButton1().Margin = New System.Windows.Forms.Padding(1, 3, 0, 2)
        GetToolStripButton1().Name = "btnTransparency"
        GetToolStripButton1().Size = New System.Drawing.Size(40, 48)
        GetToolStripButton1().Text = "Select"
        GetToolStripButton1().TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ApplyButton
        '
        GetApplyButton().AutoSize = False
        GetApplyButton().BackColor = System.Drawing.SystemColors.Control
        GetApplyButton().Image = CType(resources.GetObject("btnHidden.Image"), System.Drawing.Image)
        GetApplyButton().ImageTransparentColor = System.Drawing.Color.Magenta
        GetApplyButton().Margin = New System.Windows.Forms.Padding(1, 3, 0, 2)
        GetApplyButton().Name = "btnHidden"
        GetApplyButton().Size = New System.Drawing.Size(40, 48)
        GetApplyButton().Text = "Show All"
        GetApplyButton().TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'FirstSeparator
        '
        GetFirstSeparator().AutoSize = False
        GetFirstSeparator().Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        GetFirstSeparator().Name = "ToolStripSeparator7"
        GetFirstSeparator().Size = New System.Drawing.Size(6, 50)
        '
        'SecondLabel
        '
        GetSecondLabel().AutoSize = False
        GetSecondLabel().Margin = New System.Windows.Forms.Padding(3, 5, 0, 2)
        GetSecondLabel().Name = "lbltr"
        GetSecondLabel().Size = New System.Drawing.Size(98, 15)
        GetSecondLabel().Text = "Tr. Bölgesi"
        '
        'ComboTrBolgesi
        '
        Me.ComboTrBolgesi.AutoSize = False
        Me.ComboTrBolgesi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTrBolgesi.DropDownWidth = 110
        Me.ComboTrBolgesi.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ComboTrBolgesi.Items.AddRange(New Object() {"Station", "Major Works Works", "Incomes/liabilities", "14,1-14,2-Retaining Wall", "14.3-Bridge", "14.4-G/L Valves etc.", "14.5-Manholes", "14.6-Night Security Booth", "15.1-In the street", "15.2-In the field", "16.1-Minor Electromechanic Material", "16.2-Winter Brace", "17.1-Concrete Sleepers", "17.2-Wooden Sleeper", "17.3-Bolt-screw-bar-steel", "17.4-Insulator", "17.5-Grounding Material", "18-Metering Enclosure", "19.1-", "Structures", "20.1-Telecommunications batch", "20.2-Accessory of Telecommunications batch", "21.1-System Reconstruct", "21.2-New Construction", "21.3-Consumer System Install", "22.2-Temporary Power Supply (CEBS)", "24.1-Reocnstruct-New Construction", "24.2-Consumer System", "25.1-Pre-Needls", "25.5-Master Switchboard", "25.6-Tubular Stand", "Oto 01-Self-Standing Auto Pole", "Oto 02-Mast Konsol", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""})
        Me.ComboTrBolgesi.Margin = New System.Windows.Forms.Padding(-98, 22, 1, 0)
        Me.ComboTrBolgesi.Name = "ComboTrBolgesi"
        Me.ComboTrBolgesi.Size = New System.Drawing.Size(98, 23)
        '
        'SecondSeparator
        '
        GetSecondSeparator().AutoSize = False
        GetSecondSeparator().Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        GetSecondSeparator().Name = "ToolStripSeparator8"
        GetSecondSeparator().Size = New System.Drawing.Size(6, 50)
        '
        'ContextMenuStrip1
        '
        GetContextMenuStrip1().Items.AddRange(New System.Windows.Forms.ToolStripItem() {GetSilToolStripMenuItem()})
        GetContextMenuStrip1().Name = "contextMenuProject"
        GetContextMenuStrip1().Size = New System.Drawing.Size(87, 26)
        '
        'SilToolStripMenuItem
        '
        GetSilToolStripMenuItem().Name = "mnuItemProperty"
        GetSilToolStripMenuItem().Size = New System.Drawing.Size(86, 22)
        GetSilToolStripMenuItem().Text = "Layer"
        '
        'PlanlamaMetraj
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1159, 531)
        Me.Controls.Add(GetPanelPicture())
        Me.Controls.Add(GetSplitter1())
        Me.Controls.Add(GetPanel2())
        Me.Controls.Add(GetToolStrip1())
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "PlanlamaMetraj"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Metraj Hesaplama"
        GetPanelPicture().ResumeLayout(False)
        CType(GetPictureKesif(), System.ComponentModel.ISupportInitialize).EndInit()
        GetPanel2().ResumeLayout(False)
        GetPanel2().PerformLayout()
        GetTabControl1().ResumeLayout(False)
        GetTabPage1().ResumeLayout(False)
        GetTabPage3().ResumeLayout(False)
        GetGroupBox4().ResumeLayout(False)
        GetGroupBox4().PerformLayout()
        GetGroupBox1().ResumeLayout(False)
        GetGroupBox1().PerformLayout()
        GetTabPage2().ResumeLayout(False)
        GetToolStrip2().ResumeLayout(False)
        GetToolStrip2().PerformLayout()
        GetStatusStrip1().ResumeLayout(False)
        GetStatusStrip1().PerformLayout()
        GetToolStrip1().ResumeLayout(False)
        GetToolStrip1().PerformLayout()
        GetContextMenuStrip1().ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
