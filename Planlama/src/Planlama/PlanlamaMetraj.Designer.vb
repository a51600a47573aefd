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
        Me.Panelpicture = New System.Windows.Forms.Panel
        Me.PictureKesif = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBoxAgacNakliye = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBoxBetonNakliye = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.ListViewPozMalzemeler = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ValueColumn = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.NameColumn = New System.Windows.Forms.ColumnHeader
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.Labelmiktar = New System.Windows.Forms.ToolStripLabel
        Me.TextBoxMetraj = New System.Windows.Forms.ToolStripTextBox
        Me.LabelMetrajMiktar = New System.Windows.Forms.ToolStripLabel
        Me.CheckBoxCiftDirek = New System.Windows.Forms.ToolStripButton
        Me.CheckBoxBuyukAralikli = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ComboBoxHesaplamaYontem = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.FirstLabel = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ButtonEkle = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ComboBoxYil = New System.Windows.Forms.ToolStripComboBox
        Me.ComboBoxSehir = New System.Windows.Forms.ToolStripComboBox
        Me.ComboBolge = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.StartDateComboBox = New System.Windows.Forms.ToolStripComboBox
        Me.EndDateComboBox = New System.Windows.Forms.ToolStripComboBox
        Me.FourthSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.RefreshButton = New System.Windows.Forms.ToolStripButton
        Me.ThirdSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ApplyButton = New System.Windows.Forms.ToolStripButton
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.SecondLabel = New System.Windows.Forms.ToolStripLabel
        Me.ComboTrBolgesi = New System.Windows.Forms.ToolStripComboBox
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.SilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Panelpicture.SuspendLayout()
        CType(Me.PictureKesif, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelPicture
        '
        Me.Panelpicture.Controls.Add(Me.PictureKesif)
        Me.Panelpicture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panelpicture.Location = New System.Drawing.Point(311, 52)
        Me.Panelpicture.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Panelpicture.Name = "Panel1"
        Me.Panelpicture.Size = New System.Drawing.Size(848, 479)
        Me.Panelpicture.TabIndex = 63
        '
        'PictureKesif
        '
        Me.PictureKesif.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PictureKesif.Location = New System.Drawing.Point(0, 71)
        Me.PictureKesif.Name = "PictureBox1"
        Me.PictureKesif.Size = New System.Drawing.Size(248, 181)
        Me.PictureKesif.TabIndex = 61
        Me.PictureKesif.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TabControl1)
        Me.Panel2.Controls.Add(Me.ToolStrip2)
        Me.Panel2.Controls.Add(Me.StatusStrip1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 52)
        Me.Panel2.Name = "Panel3"
        Me.Panel2.Size = New System.Drawing.Size(304, 479)
        Me.Panel2.TabIndex = 64
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 25)
        Me.TabControl1.Name = "TabControl"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(304, 432)
        Me.TabControl1.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TreeView1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "tpTrl"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(296, 406)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Transmission Lines"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Location = New System.Drawing.Point(3, 3)
        Me.TreeView1.Name = "treeViewTrl"
        Me.TreeView1.Size = New System.Drawing.Size(290, 400)
        Me.TreeView1.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox4)
        Me.TabPage3.Controls.Add(Me.Button1)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "tpNokta"
        Me.TabPage3.Size = New System.Drawing.Size(296, 406)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Points"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.TextBoxAgacNakliye)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 70)
        Me.GroupBox4.Name = "GroupBox2"
        Me.GroupBox4.Size = New System.Drawing.Size(181, 56)
        Me.GroupBox4.TabIndex = 15
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Arc"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(140, 22)
        Me.Label5.Name = "Label11"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "m²"
        '
        'TextBoxAgacNakliye
        '
        Me.TextBoxAgacNakliye.Location = New System.Drawing.Point(48, 19)
        Me.TextBoxAgacNakliye.Name = "txtMetraj"
        Me.TextBoxAgacNakliye.Size = New System.Drawing.Size(86, 20)
        Me.TextBoxAgacNakliye.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 22)
        Me.Label10.Name = "Label15"
        Me.Label10.Size = New System.Drawing.Size(39, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Area :"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(114, 132)
        Me.Button1.Name = "btnApply"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Apply "
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TextBoxBetonNakliye)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 12)
        Me.GroupBox1.Name = "GroupBox4"
        Me.GroupBox1.Size = New System.Drawing.Size(181, 52)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Lines"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(140, 22)
        Me.Label4.Name = "Label12"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "m²"
        '
        'TextBoxBetonNakliye
        '
        Me.TextBoxBetonNakliye.Location = New System.Drawing.Point(48, 19)
        Me.TextBoxBetonNakliye.Name = "txtSum"
        Me.TextBoxBetonNakliye.Size = New System.Drawing.Size(86, 20)
        Me.TextBoxBetonNakliye.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 22)
        Me.Label2.Name = "Label23"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Area :"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ListViewPozMalzemeler)
        Me.TabPage2.Controls.Add(Me.Splitter2)
        Me.TabPage2.Controls.Add(Me.PropertyGrid1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage1"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(296, 406)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Stations"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ListViewPozMalzemeler
        '
        Me.ListViewPozMalzemeler.BackColor = System.Drawing.Color.White
        Me.ListViewPozMalzemeler.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ValueColumn, Me.ColumnHeader4, Me.ColumnHeader5, Me.NameColumn})
        Me.ListViewPozMalzemeler.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewPozMalzemeler.FullRowSelect = True
        Me.ListViewPozMalzemeler.GridLines = True
        Me.ListViewPozMalzemeler.HideSelection = False
        Me.ListViewPozMalzemeler.Location = New System.Drawing.Point(3, 3)
        Me.ListViewPozMalzemeler.Name = "listProfile"
        Me.ListViewPozMalzemeler.Size = New System.Drawing.Size(290, 267)
        Me.ListViewPozMalzemeler.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListViewPozMalzemeler.TabIndex = 60
        Me.ListViewPozMalzemeler.UseCompatibleStateImageBehavior = False
        Me.ListViewPozMalzemeler.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Station"
        '
        'ValueColumn
        '
        Me.ValueColumn.Text = "x"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "y"
        Me.ColumnHeader4.Width = 100
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "z"
        '
        'NameColumn
        '
        Me.NameColumn.Text = "Id"
        Me.NameColumn.Width = 37
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(3, 270)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(290, 3)
        Me.Splitter2.TabIndex = 64
        Me.Splitter2.TabStop = False
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PropertyGrid1.HelpVisible = False
        Me.PropertyGrid1.Location = New System.Drawing.Point(3, 273)
        Me.PropertyGrid1.Name = "propGridStation"
        Me.PropertyGrid1.Size = New System.Drawing.Size(290, 130)
        Me.PropertyGrid1.TabIndex = 63
        Me.PropertyGrid1.ToolbarVisible = False
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox1})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "treeMnuStation"
        Me.ToolStrip2.Size = New System.Drawing.Size(304, 25)
        Me.ToolStrip2.TabIndex = 4
        Me.ToolStrip2.Text = "treeMnuStation"
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.DropDownWidth = 580
        Me.ToolStripComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ToolStripComboBox1.Font = New System.Drawing.Font("Calibri", 8.0!)
        Me.ToolStripComboBox1.Name = "cmbLimitTransparency"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(275, 25)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 457)
        Me.StatusStrip1.Name = "StatusBar"
        Me.StatusStrip1.Size = New System.Drawing.Size(304, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusBar"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "lblStatus"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(289, 17)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.Text = "Ready"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(304, 52)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(7, 479)
        Me.Splitter1.TabIndex = 65
        Me.Splitter1.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Labelmiktar, Me.TextBoxMetraj, Me.LabelMetrajMiktar, Me.CheckBoxCiftDirek, Me.CheckBoxBuyukAralikli, Me.ToolStripSeparator1, Me.ComboBoxHesaplamaYontem, Me.ToolStripLabel2, Me.ToolStripSeparator2, Me.ButtonEkle, Me.ToolStripSeparator4, Me.ComboBoxYil, Me.ComboBoxSehir, Me.ComboBolge, Me.ToolStripSeparator3, Me.StartDateComboBox, Me.EndDateComboBox, Me.FourthSeparator, Me.RefreshButton, Me.ThirdSeparator, Me.ToolStripButton2, Me.ToolStripButton1, Me.ApplyButton, Me.FirstSeparator, Me.SecondLabel, Me.ComboTrBolgesi, Me.SecondSeparator})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1159, 52)
        Me.ToolStrip1.TabIndex = 66
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'LabelMiktar
        '
        Me.Labelmiktar.ForeColor = System.Drawing.Color.Black
        Me.Labelmiktar.Margin = New System.Windows.Forms.Padding(5, 7, 0, 2)
        Me.Labelmiktar.Name = "ToolStripLabel1"
        Me.Labelmiktar.Size = New System.Drawing.Size(44, 15)
        Me.Labelmiktar.Text = "Area :"
        '
        'TextBoxMetraj
        '
        Me.TextBoxMetraj.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxMetraj.Font = New System.Drawing.Font("Calibri", 8.0!)
        Me.TextBoxMetraj.Margin = New System.Windows.Forms.Padding(1, 5, 1, 0)
        Me.TextBoxMetraj.Name = "txtSearchText"
        Me.TextBoxMetraj.Size = New System.Drawing.Size(60, 22)
        '
        'LabelMetrajMiktar
        '
        Me.LabelMetrajMiktar.AutoSize = False
        Me.LabelMetrajMiktar.ForeColor = System.Drawing.Color.Black
        Me.LabelMetrajMiktar.Margin = New System.Windows.Forms.Padding(0, 7, 0, 2)
        Me.LabelMetrajMiktar.Name = "ToolStripLabel2"
        Me.LabelMetrajMiktar.Size = New System.Drawing.Size(30, 15)
        Me.LabelMetrajMiktar.Text = "Find"
        '
        'CheckBoxCiftDirek
        '
        Me.CheckBoxCiftDirek.AutoSize = False
        Me.CheckBoxCiftDirek.Enabled = False
        Me.CheckBoxCiftDirek.ForeColor = System.Drawing.Color.White
        Me.CheckBoxCiftDirek.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CheckBoxCiftDirek.Margin = New System.Windows.Forms.Padding(-110, 30, 0, 2)
        Me.CheckBoxCiftDirek.Name = "btnSearch"
        Me.CheckBoxCiftDirek.Size = New System.Drawing.Size(50, 20)
        Me.CheckBoxCiftDirek.Text = "Search"
        '
        'CheckBoxBuyukAralikli
        '
        Me.CheckBoxBuyukAralikli.Enabled = False
        Me.CheckBoxBuyukAralikli.ForeColor = System.Drawing.Color.White
        Me.CheckBoxBuyukAralikli.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CheckBoxBuyukAralikli.Margin = New System.Windows.Forms.Padding(0, 30, 0, 2)
        Me.CheckBoxBuyukAralikli.Name = "btnSearchOptions"
        Me.CheckBoxBuyukAralikli.Size = New System.Drawing.Size(54, 19)
        Me.CheckBoxBuyukAralikli.Text = "Options"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AutoSize = False
        Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 50)
        '
        'ComboBoxHesaplamaYontem
        '
        Me.ComboBoxHesaplamaYontem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxHesaplamaYontem.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ComboBoxHesaplamaYontem.Font = New System.Drawing.Font("Calibri", 8.0!)
        Me.ComboBoxHesaplamaYontem.Items.AddRange(New Object() {"Daily Works", "Rural Works", "Unit-Price Adjustment", "XS Works"})
        Me.ComboBoxHesaplamaYontem.Margin = New System.Windows.Forms.Padding(1, 3, 1, 0)
        Me.ComboBoxHesaplamaYontem.Name = "cmbKategori"
        Me.ComboBoxHesaplamaYontem.Size = New System.Drawing.Size(120, 21)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.AutoSize = False
        Me.ToolStripLabel2.Margin = New System.Windows.Forms.Padding(-120, 32, 0, 2)
        Me.ToolStripLabel2.Name = "ToolStripLabel6"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(120, 15)
        Me.ToolStripLabel2.Text = "Works"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.AutoSize = False
        Me.ToolStripSeparator2.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 50)
        '
        'ButtonEkle
        '
        Me.ButtonEkle.AutoSize = False
        Me.ButtonEkle.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonEkle.Image = CType(resources.GetObject("btnXuTarama.Image"), System.Drawing.Image)
        Me.ButtonEkle.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonEkle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonEkle.Margin = New System.Windows.Forms.Padding(5, 3, 0, 2)
        Me.ButtonEkle.Name = "btnXuTarama"
        Me.ButtonEkle.Size = New System.Drawing.Size(70, 48)
        Me.ButtonEkle.Text = "Transmission Lines"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.AutoSize = False
        Me.ToolStripSeparator4.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ToolStripSeparator4.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 50)
        '
        'ComboBoxYil
        '
        Me.ComboBoxYil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxYil.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ComboBoxYil.Font = New System.Drawing.Font("Calibri", 8.0!)
        Me.ComboBoxYil.Items.AddRange(New Object() {"Add to new Tr"})
        Me.ComboBoxYil.Margin = New System.Windows.Forms.Padding(1, 3, 1, 0)
        Me.ComboBoxYil.Name = "btnBack"
        Me.ComboBoxYil.Size = New System.Drawing.Size(140, 21)
        '
        'ComboBoxSehir
        '
        Me.ComboBoxSehir.AutoSize = False
        Me.ComboBoxSehir.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSehir.DropDownWidth = 110
        Me.ComboBoxSehir.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ComboBoxSehir.Items.AddRange(New Object() {"Station", "Major Works Works", "Incomes/liabilities", "14,1-14,2-Retaining Wall", "14.3-Bridge", "14.4-G/L Valves etc.", "14.5-Manholes", "14.6-Night Security Booth", "15.1-In the street", "15.2-In the field", "16.1-Minor Electromechanic Material", "16.2-Winter Brace", "17.1-Concrete Sleepers", "17.2-Wooden Sleeper", "17.3-Bolt-screw-bar-steel", "17.4-Insulator", "17.5-Grounding Material", "18-Metering Enclosure", "19.1-", "Structures", "20.1-Telecommunications batch", "20.2-Accessory of Telecommunications batch", "21.1-System Reconstruct", "21.2-New Construction", "21.3-Consumer System Install", "22.2-Temporary Power Supply (CEBS)", "24.1-Reocnstruct-New Construction", "24.2-Consumer System", "25.1-Pre-Needls", "25.5-Master Switchboard", "25.6-Tubular Stand", "Oto 01-Self-Standing Auto Pole", "Oto 02-Mast Konsol", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""})
        Me.ComboBoxSehir.Margin = New System.Windows.Forms.Padding(-141, 25, 1, 0)
        Me.ComboBoxSehir.Name = "txtNewTr"
        Me.ComboBoxSehir.Size = New System.Drawing.Size(98, 23)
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
        Me.ToolStripSeparator3.AutoSize = False
        Me.ToolStripSeparator3.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.ToolStripSeparator3.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 50)
        '
        'StartDateComboBox
        '
        Me.StartDateComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StartDateComboBox.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.StartDateComboBox.Items.AddRange(New Object() {"Select"})
        Me.StartDateComboBox.Margin = New System.Windows.Forms.Padding(1, 3, 1, 0)
        Me.StartDateComboBox.Name = "txtCaliSum"
        Me.StartDateComboBox.Size = New System.Drawing.Size(140, 23)
        '
        'EndDateComboBox
        '
        Me.EndDateComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EndDateComboBox.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.EndDateComboBox.Items.AddRange(New Object() {"Select", "Calibration", "Format", "Cross Section", "Reach from Longitudinal Profile", "Reach from Plan"})
        Me.EndDateComboBox.Margin = New System.Windows.Forms.Padding(-141, 27, 1, 0)
        Me.EndDateComboBox.Name = "txtNokta"
        Me.EndDateComboBox.Size = New System.Drawing.Size(140, 23)
        '
        'FourthSeparator
        '
        Me.FourthSeparator.AutoSize = False
        Me.FourthSeparator.Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.FourthSeparator.Name = "ToolStripSeparator5"
        Me.FourthSeparator.Size = New System.Drawing.Size(6, 50)
        '
        'RefreshButton
        '
        Me.RefreshButton.AutoSize = False
        Me.RefreshButton.Image = CType(resources.GetObject("btnLimit.Image"), System.Drawing.Image)
        Me.RefreshButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RefreshButton.Name = "btnLimit"
        Me.RefreshButton.Size = New System.Drawing.Size(40, 48)
        Me.RefreshButton.Text = "Signs"
        Me.RefreshButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ThirdSeparator
        '
        Me.ThirdSeparator.AutoSize = False
        Me.ThirdSeparator.Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.ThirdSeparator.Name = "ToolStripSeparator6"
        Me.ThirdSeparator.Size = New System.Drawing.Size(6, 50)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.AutoSize = False
        Me.ToolStripButton2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripButton2.Image = CType(resources.GetObject("btnLock.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Margin = New System.Windows.Forms.Padding(5, 3, 0, 2)
        Me.ToolStripButton2.Name = "btnLock"
        Me.ToolStripButton2.Size = New System.Drawing.Size(40, 48)
        Me.ToolStripButton2.Text = "Unlocked"
        Me.ToolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.AutoSize = False
        Me.ToolStripButton1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripButton1.Image = CType(resources.GetObject("btnTransparency.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Margin = New System.Windows.Forms.Padding(1, 3, 0, 2)
        Me.ToolStripButton1.Name = "btnTransparency"
        Me.ToolStripButton1.Size = New System.Drawing.Size(40, 48)
        Me.ToolStripButton1.Text = "Select"
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ApplyButton
        '
        Me.ApplyButton.AutoSize = False
        Me.ApplyButton.BackColor = System.Drawing.SystemColors.Control
        Me.ApplyButton.Image = CType(resources.GetObject("btnHidden.Image"), System.Drawing.Image)
        Me.ApplyButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ApplyButton.Margin = New System.Windows.Forms.Padding(1, 3, 0, 2)
        Me.ApplyButton.Name = "btnHidden"
        Me.ApplyButton.Size = New System.Drawing.Size(40, 48)
        Me.ApplyButton.Text = "Show All"
        Me.ApplyButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'FirstSeparator
        '
        Me.FirstSeparator.AutoSize = False
        Me.FirstSeparator.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.FirstSeparator.Name = "ToolStripSeparator7"
        Me.FirstSeparator.Size = New System.Drawing.Size(6, 50)
        '
        'SecondLabel
        '
        Me.SecondLabel.AutoSize = False
        Me.SecondLabel.Margin = New System.Windows.Forms.Padding(3, 5, 0, 2)
        Me.SecondLabel.Name = "lbltr"
        Me.SecondLabel.Size = New System.Drawing.Size(98, 15)
        Me.SecondLabel.Text = "Tr. Bölgesi"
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
        Me.SecondSeparator.AutoSize = False
        Me.SecondSeparator.Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.SecondSeparator.Name = "ToolStripSeparator8"
        Me.SecondSeparator.Size = New System.Drawing.Size(6, 50)
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SilToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "contextMenuProject"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(87, 26)
        '
        'SilToolStripMenuItem
        '
        Me.SilToolStripMenuItem.Name = "mnuItemProperty"
        Me.SilToolStripMenuItem.Size = New System.Drawing.Size(86, 22)
        Me.SilToolStripMenuItem.Text = "Layer"
        '
        'PlanlamaMetraj
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1159, 531)
        Me.Controls.Add(Me.Panelpicture)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "PlanlamaMetraj"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Metraj Hesaplama"
        Me.Panelpicture.ResumeLayout(False)
        CType(Me.PictureKesif, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
