Imports Localization

Namespace Planlama
Partial Class DirekProperty
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Planlama.DirekProperty))
        Me.TraversTab = New System.Windows.Forms.TabPage
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.LabelAdet = New System.Windows.Forms.Label
        Me.ComboMalzAdet = New System.Windows.Forms.ComboBox
        Me.ComboMalzTesisDurumu = New System.Windows.Forms.ComboBox
        Me.LabelTesis = New System.Windows.Forms.Label
        Me.MaterialLabel = New System.Windows.Forms.Label
        Me.MaterialCategoryCombo = New System.Windows.Forms.ComboBox
        Me.TraversListView = New System.Windows.Forms.ListView
        Me.MaterialColumn2 = New System.Windows.Forms.ColumnHeader
        Me.MaterialColumn1 = New System.Windows.Forms.ColumnHeader
        Me.TraversColumn4 = New System.Windows.Forms.ColumnHeader
        Me.TraversColumn5 = New System.Windows.Forms.ColumnHeader
        Me.TraversColumn6 = New System.Windows.Forms.ColumnHeader
        Me.TraversPresentCheck = New System.Windows.Forms.CheckBox
        Me.PotansPresentCheck = New System.Windows.Forms.CheckBox
        Me.DirekTab = New System.Windows.Forms.TabPage
        Me.GroupPanoTopluGuc = New System.Windows.Forms.GroupBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.TextPanoDiversite = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.TextPanoMevcutGuc = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextPanoTopluGuc = New System.Windows.Forms.TextBox
        Me.DirekTypeGroup = New System.Windows.Forms.GroupBox
        Me.Button12 = New System.Windows.Forms.Button
        Me.KesitKofreLabel = New System.Windows.Forms.Label
        Me.KofreLabelGuc = New System.Windows.Forms.Label
        Me.KofreTextGuc = New System.Windows.Forms.TextBox
        Me.DirekKindCombo = New System.Windows.Forms.ComboBox
        Me.LengthCombo = New System.Windows.Forms.ComboBox
        Me.KofreKesitLabel = New System.Windows.Forms.Label
        Me.PicturePano = New System.Windows.Forms.PictureBox
        Me.GroupArmaturAci = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboArmaturAci = New System.Windows.Forms.ComboBox
        Me.ComboKonsolAci = New System.Windows.Forms.ComboBox
        Me.GroupMuf = New System.Windows.Forms.GroupBox
        Me.RadioMufDikey = New System.Windows.Forms.RadioButton
        Me.RadioMufYatay = New System.Windows.Forms.RadioButton
        Me.CheckMuf = New System.Windows.Forms.CheckBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.CheckKafes = New System.Windows.Forms.CheckBox
        Me.CheckAciOrtay = New System.Windows.Forms.CheckBox
        Me.GroupBoxKabloPayi = New System.Windows.Forms.GroupBox
        Me.TextKabloPayi = New System.Windows.Forms.TextBox
        Me.GroupMulkiyet = New System.Windows.Forms.GroupBox
        Me.DirekNoTextBox = New System.Windows.Forms.TextBox
        Me.GroupBoxDurdurucu = New System.Windows.Forms.GroupBox
        Me.StopperCheck = New System.Windows.Forms.CheckBox
        Me.GroupIzolatorTertibi = New System.Windows.Forms.GroupBox
        Me.ComboSisTipi = New System.Windows.Forms.ComboBox
        Me.ComboizolatMalzSol = New System.Windows.Forms.ComboBox
        Me.ComboIzolatorTertipSol = New System.Windows.Forms.ComboBox
        Me.GroupBoxBuzYukuBolge = New System.Windows.Forms.GroupBox
        Me.ComboBoxBuzYukuBolge = New System.Windows.Forms.ComboBox
        Me.GroupBoxAgTravers = New System.Windows.Forms.GroupBox
        Me.CheckAgHatDurdurucu = New System.Windows.Forms.CheckBox
        Me.PotansGroup = New System.Windows.Forms.GroupBox
        Me.CheckOgKonsol = New System.Windows.Forms.CheckBox
        Me.CheckKonsol = New System.Windows.Forms.CheckBox
        Me.ComboPotansBoyu = New System.Windows.Forms.ComboBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.ComboPotansIlaveYuk = New System.Windows.Forms.ComboBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.SectionalizerGroup = New System.Windows.Forms.GroupBox
        Me.ComboSeksiyonerBoyu = New System.Windows.Forms.ComboBox
        Me.SectionalizerPresentCheck = New System.Windows.Forms.CheckBox
        Me.GroupNot = New System.Windows.Forms.GroupBox
        Me.StatusCodeCombo = New System.Windows.Forms.ComboBox
        Me.FacilityStatusGroup = New System.Windows.Forms.GroupBox
        Me.OwnershipCombo = New System.Windows.Forms.ComboBox
        Me.FacilityCombo = New System.Windows.Forms.ComboBox
        Me.GroupBoxGenel = New System.Windows.Forms.GroupBox
        Me.DirekTipCombo = New System.Windows.Forms.ComboBox
        Me.AutoTipCheck = New System.Windows.Forms.CheckBox
        Me.TextBoxId = New System.Windows.Forms.TextBox
        Me.MainTabControl = New System.Windows.Forms.TabControl
        Me.TrafoTab = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LabelTeias = New System.Windows.Forms.Label
        Me.ComboTrafoGerilim2 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ComboTrafoGerilim = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.TrafoPowerCombo = New System.Windows.Forms.ComboBox
        Me.TextBoxSk = New System.Windows.Forms.TextBox
        Me.TrafoPowerLabel = New System.Windows.Forms.Label
        Me.TextTeias = New System.Windows.Forms.ComboBox
        Me.LabelSk = New System.Windows.Forms.Label
        Me.TechnicalGroup = New System.Windows.Forms.GroupBox
        Me.TextTrafoUr = New System.Windows.Forms.ComboBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.ComboBoxTrafoPk = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextTrafoUk = New System.Windows.Forms.ComboBox
        Me.ComboTrafoCinsi = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Comboimalyili = New System.Windows.Forms.ComboBox
        Me.TrafoWindingTypeCombo = New System.Windows.Forms.ComboBox
        Me.TrafoWindingLabel = New System.Windows.Forms.Label
        Me.TraversLabel = New System.Windows.Forms.Label
        Me.ConnectionGroupCombo = New System.Windows.Forms.ComboBox
        Me.ConnectionGroupLabel = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.LoadGroup = New System.Windows.Forms.GroupBox
        Me.TextTrafoDiversite = New System.Windows.Forms.ComboBox
        Me.ConnectedLoadTextBox = New System.Windows.Forms.TextBox
        Me.PotentialLoadTextBox = New System.Windows.Forms.TextBox
        Me.ConnectedLoadLabel = New System.Windows.Forms.Label
        Me.PotentialLoadLabel = New System.Windows.Forms.Label
        Me.PotentialLoadUnitLabel = New System.Windows.Forms.Label
        Me.PowerFactorLabel = New System.Windows.Forms.Label
        Me.PowerFactorTextBox = New System.Windows.Forms.TextBox
        Me.TabSalt = New System.Windows.Forms.TabPage
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Combobox22 = New System.Windows.Forms.Label
        Me.ComboBox24 = New System.Windows.Forms.ComboBox
        Me.ComboBox23 = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.CheckSokakCikisi = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.PanelCikisKablolari = New System.Windows.Forms.Panel
        Me.ComboCikisSayisi = New System.Windows.Forms.ComboBox
        Me.OkButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.ButtonResetCommand = New System.Windows.Forms.Button
        Me.ButtonTemplateDirek = New System.Windows.Forms.Button
        Me.ButtonTemplate = New System.Windows.Forms.Button
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.KopyalaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.YapistirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.SilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TraversTab.SuspendLayout()
        Me.DirekTab.SuspendLayout()
        Me.GroupPanoTopluGuc.SuspendLayout()
        Me.DirekTypeGroup.SuspendLayout()
        CType(Me.PicturePano, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupArmaturAci.SuspendLayout()
        Me.GroupMuf.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBoxKabloPayi.SuspendLayout()
        Me.GroupMulkiyet.SuspendLayout()
        Me.GroupBoxDurdurucu.SuspendLayout()
        Me.GroupIzolatorTertibi.SuspendLayout()
        Me.GroupBoxBuzYukuBolge.SuspendLayout()
        Me.GroupBoxAgTravers.SuspendLayout()
        Me.PotansGroup.SuspendLayout()
        Me.SectionalizerGroup.SuspendLayout()
        Me.GroupNot.SuspendLayout()
        Me.FacilityStatusGroup.SuspendLayout()
        Me.GroupBoxGenel.SuspendLayout()
        Me.MainTabControl.SuspendLayout()
        Me.TrafoTab.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TechnicalGroup.SuspendLayout()
        Me.LoadGroup.SuspendLayout()
        Me.TabSalt.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TraversTab
        '
        Me.TraversTab.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TraversTab.Controls.Add(Me.Button3)
        Me.TraversTab.Controls.Add(Me.Button1)
        Me.TraversTab.Controls.Add(Me.Button2)
        Me.TraversTab.Controls.Add(Me.LabelAdet)
        Me.TraversTab.Controls.Add(Me.ComboMalzAdet)
        Me.TraversTab.Controls.Add(Me.ComboMalzTesisDurumu)
        Me.TraversTab.Controls.Add(Me.LabelTesis)
        Me.TraversTab.Controls.Add(Me.MaterialLabel)
        Me.TraversTab.Controls.Add(Me.MaterialCategoryCombo)
        Me.TraversTab.Controls.Add(Me.TraversListView)
        Me.TraversTab.Location = New System.Drawing.Point(4, 23)
        Me.TraversTab.Name = UiStrings.pO()
        Me.TraversTab.Size = New System.Drawing.Size(328, 400)
        Me.TraversTab.TabIndex = 1
        Me.TraversTab.Text = UiStrings.po()
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(247, 366)
        Me.Button3.Name = UiStrings.pP()
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 66
        Me.Button3.Text = UiStrings.pp()
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject(UiStrings.pQ()), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(102, 366)
        Me.Button1.Name = UiStrings.pq()
        Me.Button1.Size = New System.Drawing.Size(139, 22)
        Me.Button1.TabIndex = 65
        Me.Button1.Text = UiStrings.pR()
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(4, 366)
        Me.Button2.Name = UiStrings.pr()
        Me.Button2.Size = New System.Drawing.Size(92, 22)
        Me.Button2.TabIndex = 64
        Me.Button2.Text = UiStrings.pS()
        Me.Button2.UseVisualStyleBackColor = True
        '
        'LabelAdet
        '
        Me.LabelAdet.AutoSize = True
        Me.LabelAdet.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelAdet.Location = New System.Drawing.Point(49, 15)
        Me.LabelAdet.Name = UiStrings.pT()
        Me.LabelAdet.Size = New System.Drawing.Size(40, 13)
        Me.LabelAdet.TabIndex = 63
        Me.LabelAdet.Text = UiStrings.pt()
        Me.LabelAdet.Visible = False
        '
        'ComboMalzAdet
        '
        Me.ComboMalzAdet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboMalzAdet.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboMalzAdet.FormattingEnabled = True
        Me.ComboMalzAdet.Items.AddRange(New Object() {UiStrings.FE(), UiStrings.HU(), UiStrings.Hu(), UiStrings.HV(), UiStrings.Hv(), UiStrings.HW(), UiStrings.pU(), UiStrings.pu(), UiStrings.hH(), UiStrings.KI(), UiStrings.pV(), UiStrings.pv(), UiStrings.pW(), UiStrings.pw(), UiStrings.pX(), UiStrings.px(), UiStrings.pY(), UiStrings.py(), UiStrings.pZ(), UiStrings.ol(), UiStrings.pz(),
            UiStrings.QA(), UiStrings.Qa(), UiStrings.QB(), UiStrings.nf(), UiStrings.Qb(), UiStrings.QC(), UiStrings.Qc(), UiStrings.QD(), UiStrings.Qd(), UiStrings.QE(), UiStrings.[in](), UiStrings.Nj(), UiStrings.Qe(), UiStrings.QF(), UiStrings.Kh(), UiStrings.Qf(), UiStrings.QG(), UiStrings.Qg(), UiStrings.nG(), UiStrings.QH(), UiStrings.Qh(), UiStrings.QI(), UiStrings.Qi(), UiStrings.QJ(), UiStrings.Qj(), UiStrings.QK(), UiStrings.Qk(), UiStrings.QL(), UiStrings.ng(), UiStrings.Ql(),
            UiStrings.QM(), UiStrings.Qm(), UiStrings.QN(), UiStrings.Qn(), UiStrings.QO(), UiStrings.Qo(), UiStrings.QP(), UiStrings.Qp(), UiStrings.oM(), UiStrings.QQ(), UiStrings.Qq(), UiStrings.nH(), UiStrings.QR(), UiStrings.om(), UiStrings.Qr(), UiStrings.QS(), UiStrings.Qs(), UiStrings.QT(), UiStrings.[oN](), UiStrings.Qt(), UiStrings.QU(), UiStrings.Qu(), UiStrings.QV(), UiStrings.[on](), UiStrings.Qv(), UiStrings.QW(), UiStrings.Qw(), UiStrings.QX(), UiStrings.nh(), UiStrings.Qx(), UiStrings.QY(), UiStrings.Qy(), UiStrings.QZ(), UiStrings.Qz(),
            UiStrings.qA(), UiStrings.qa(), UiStrings.qB(), UiStrings.qb(), UiStrings.qC(), UiStrings.qc(), UiStrings.qD(), UiStrings.qd(), UiStrings.qE(), UiStrings.qe(), UiStrings.qF(), UiStrings.qf(), UiStrings.qG(), UiStrings.qg(), UiStrings.nI()})
        Me.ComboMalzAdet.Location = New System.Drawing.Point(91, 12)
        Me.ComboMalzAdet.Name = UiStrings.qH()
        Me.ComboMalzAdet.Size = New System.Drawing.Size(65, 21)
        Me.ComboMalzAdet.TabIndex = 62
        Me.ComboMalzAdet.Visible = False
        '
        'ComboMalzTesisDurumu
        '
        Me.ComboMalzTesisDurumu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboMalzTesisDurumu.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboMalzTesisDurumu.FormattingEnabled = True
        Me.ComboMalzTesisDurumu.Items.AddRange(New Object() {UiStrings.qh(), UiStrings.qI(), UiStrings.qi(), UiStrings.qJ(), UiStrings.qj()})
        Me.ComboMalzTesisDurumu.Location = New System.Drawing.Point(197, 12)
        Me.ComboMalzTesisDurumu.Name = UiStrings.qK()
        Me.ComboMalzTesisDurumu.Size = New System.Drawing.Size(130, 21)
        Me.ComboMalzTesisDurumu.TabIndex = 60
        Me.ComboMalzTesisDurumu.Visible = False
        '
        'LabelTesis
        '
        Me.LabelTesis.AutoSize = True
        Me.LabelTesis.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelTesis.Location = New System.Drawing.Point(162, 15)
        Me.LabelTesis.Name = UiStrings.qk()
        Me.LabelTesis.Size = New System.Drawing.Size(35, 13)
        Me.LabelTesis.TabIndex = 61
        Me.LabelTesis.Text = UiStrings.og()
        Me.LabelTesis.Visible = False
        '
        'MaterialLabel
        '
        Me.MaterialLabel.AutoSize = True
        Me.MaterialLabel.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MaterialLabel.Location = New System.Drawing.Point(6, 39)
        Me.MaterialLabel.Name = UiStrings.qL()
        Me.MaterialLabel.Size = New System.Drawing.Size(83, 13)
        Me.MaterialLabel.TabIndex = 59
        Me.MaterialLabel.Text = UiStrings.ql()
        '
        'MaterialCategoryCombo
        '
        Me.MaterialCategoryCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MaterialCategoryCombo.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MaterialCategoryCombo.FormattingEnabled = True
        Me.MaterialCategoryCombo.Items.AddRange(New Object() {UiStrings.qM(), UiStrings.qm(), UiStrings.qN(), UiStrings.qn(), UiStrings.qO(), UiStrings.qo(), UiStrings.qP(), UiStrings.qp(), UiStrings.qQ(), UiStrings.qq(), UiStrings.qR(), UiStrings.qr()})
        Me.MaterialCategoryCombo.Location = New System.Drawing.Point(91, 36)
        Me.MaterialCategoryCombo.Name = UiStrings.qS()
        Me.MaterialCategoryCombo.Size = New System.Drawing.Size(236, 21)
        Me.MaterialCategoryCombo.TabIndex = 58
        '
        'TraversListView
        '
        Me.TraversListView.BackColor = System.Drawing.SystemColors.Window
        Me.TraversListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.MaterialColumn2, Me.MaterialColumn1, Me.TraversColumn4, Me.TraversColumn5, Me.TraversColumn6})
        Me.TraversListView.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TraversListView.FullRowSelect = True
        Me.TraversListView.HideSelection = False
        Me.TraversListView.Location = New System.Drawing.Point(6, 63)
        Me.TraversListView.Name = UiStrings.qs()
        Me.TraversListView.Size = New System.Drawing.Size(325, 297)
        Me.TraversListView.TabIndex = 57
        Me.TraversListView.UseCompatibleStateImageBehavior = False
        Me.TraversListView.View = System.Windows.Forms.View.Details
        '
        'MaterialColumn2
        '
        Me.MaterialColumn2.Text = UiStrings.qT()
        Me.MaterialColumn2.Width = 50
        '
        'MaterialColumn1
        '
        Me.MaterialColumn1.Text = UiStrings.qt()
        Me.MaterialColumn1.Width = 79
        '
        'TraversColumn4
        '
        Me.TraversColumn4.Text = UiStrings.qU()
        Me.TraversColumn4.Width = 51
        '
        'TraversColumn5
        '
        Me.TraversColumn5.Text = UiStrings.qu()
        Me.TraversColumn5.Width = 33
        '
        'TraversColumn6
        '
        Me.TraversColumn6.Text = UiStrings.qV()
        Me.TraversColumn6.Width = 53
        '
        'TraversPresentCheck
        '
        Me.TraversPresentCheck.AutoSize = True
        Me.TraversPresentCheck.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TraversPresentCheck.Location = New System.Drawing.Point(88, 53)
        Me.TraversPresentCheck.Name = UiStrings.qv()
        Me.TraversPresentCheck.Size = New System.Drawing.Size(41, 17)
        Me.TraversPresentCheck.TabIndex = 56
        Me.TraversPresentCheck.Text = UiStrings.qW()
        Me.TraversPresentCheck.UseVisualStyleBackColor = True
        '
        'PotansPresentCheck
        '
        Me.PotansPresentCheck.AutoSize = True
        Me.PotansPresentCheck.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PotansPresentCheck.Location = New System.Drawing.Point(6, 13)
        Me.PotansPresentCheck.Name = UiStrings.qw()
        Me.PotansPresentCheck.Size = New System.Drawing.Size(59, 17)
        Me.PotansPresentCheck.TabIndex = 55
        Me.PotansPresentCheck.Text = UiStrings.qX()
        Me.PotansPresentCheck.UseVisualStyleBackColor = True
        '
        'DirekTab
        '
        Me.DirekTab.BackColor = System.Drawing.Color.White
        Me.DirekTab.Controls.Add(Me.GroupPanoTopluGuc)
        Me.DirekTab.Controls.Add(Me.DirekTypeGroup)
        Me.DirekTab.Controls.Add(Me.GroupArmaturAci)
        Me.DirekTab.Controls.Add(Me.GroupMuf)
        Me.DirekTab.Controls.Add(Me.GroupBox5)
        Me.DirekTab.Controls.Add(Me.GroupBoxKabloPayi)
        Me.DirekTab.Controls.Add(Me.GroupMulkiyet)
        Me.DirekTab.Controls.Add(Me.GroupBoxDurdurucu)
        Me.DirekTab.Controls.Add(Me.GroupIzolatorTertibi)
        Me.DirekTab.Controls.Add(Me.GroupBoxBuzYukuBolge)
        Me.DirekTab.Controls.Add(Me.GroupBoxAgTravers)
        Me.DirekTab.Controls.Add(Me.PotansGroup)
        Me.DirekTab.Controls.Add(Me.SectionalizerGroup)
        Me.DirekTab.Controls.Add(Me.GroupNot)
        Me.DirekTab.Controls.Add(Me.FacilityStatusGroup)
        Me.DirekTab.Controls.Add(Me.GroupBoxGenel)
        Me.DirekTab.Location = New System.Drawing.Point(4, 23)
        Me.DirekTab.Name = UiStrings.qx()
        Me.DirekTab.Padding = New System.Windows.Forms.Padding(3)
        Me.DirekTab.Size = New System.Drawing.Size(328, 400)
        Me.DirekTab.TabIndex = 0
        Me.DirekTab.Text = UiStrings.qY()
        '
        'GroupPanoTopluGuc
        '
        Me.GroupPanoTopluGuc.Controls.Add(Me.Label18)
        Me.GroupPanoTopluGuc.Controls.Add(Me.TextPanoDiversite)
        Me.GroupPanoTopluGuc.Controls.Add(Me.Label17)
        Me.GroupPanoTopluGuc.Controls.Add(Me.TextPanoMevcutGuc)
        Me.GroupPanoTopluGuc.Controls.Add(Me.Label10)
        Me.GroupPanoTopluGuc.Controls.Add(Me.TextPanoTopluGuc)
        Me.GroupPanoTopluGuc.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupPanoTopluGuc.Location = New System.Drawing.Point(330, 271)
        Me.GroupPanoTopluGuc.Name = UiStrings.qZ()
        Me.GroupPanoTopluGuc.Size = New System.Drawing.Size(144, 96)
        Me.GroupPanoTopluGuc.TabIndex = 98
        Me.GroupPanoTopluGuc.TabStop = False
        Me.GroupPanoTopluGuc.Text = UiStrings.qz()
        Me.GroupPanoTopluGuc.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label18.Location = New System.Drawing.Point(5, 69)
        Me.Label18.Name = UiStrings.RA()
        Me.Label18.Size = New System.Drawing.Size(56, 13)
        Me.Label18.TabIndex = 49
        Me.Label18.Text = UiStrings.Ra()
        '
        'TextPanoDiversite
        '
        Me.TextPanoDiversite.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextPanoDiversite.Location = New System.Drawing.Point(88, 65)
        Me.TextPanoDiversite.Name = UiStrings.RB()
        Me.TextPanoDiversite.Size = New System.Drawing.Size(51, 21)
        Me.TextPanoDiversite.TabIndex = 48
        Me.TextPanoDiversite.Text = UiStrings.Rb()
        Me.TextPanoDiversite.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label17.Location = New System.Drawing.Point(5, 23)
        Me.Label17.Name = UiStrings.RC()
        Me.Label17.Size = New System.Drawing.Size(80, 13)
        Me.Label17.TabIndex = 47
        Me.Label17.Text = UiStrings.Rc()
        '
        'TextPanoMevcutGuc
        '
        Me.TextPanoMevcutGuc.Enabled = False
        Me.TextPanoMevcutGuc.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextPanoMevcutGuc.Location = New System.Drawing.Point(88, 19)
        Me.TextPanoMevcutGuc.Name = UiStrings.RD()
        Me.TextPanoMevcutGuc.Size = New System.Drawing.Size(51, 21)
        Me.TextPanoMevcutGuc.TabIndex = 46
        Me.TextPanoMevcutGuc.Text = UiStrings.Rd()
        Me.TextPanoMevcutGuc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label10.Location = New System.Drawing.Point(5, 46)
        Me.Label10.Name = UiStrings.RE()
        Me.Label10.Size = New System.Drawing.Size(82, 13)
        Me.Label10.TabIndex = 45
        Me.Label10.Text = UiStrings.Re()
        '
        'TextPanoTopluGuc
        '
        Me.TextPanoTopluGuc.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextPanoTopluGuc.Location = New System.Drawing.Point(88, 42)
        Me.TextPanoTopluGuc.Name = UiStrings.RF()
        Me.TextPanoTopluGuc.Size = New System.Drawing.Size(51, 21)
        Me.TextPanoTopluGuc.TabIndex = 44
        Me.TextPanoTopluGuc.Text = UiStrings.Rd()
        Me.TextPanoTopluGuc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DirekTypeGroup
        '
        Me.DirekTypeGroup.BackColor = System.Drawing.Color.White
        Me.DirekTypeGroup.Controls.Add(Me.Button12)
        Me.DirekTypeGroup.Controls.Add(Me.KesitKofreLabel)
        Me.DirekTypeGroup.Controls.Add(Me.KofreLabelGuc)
        Me.DirekTypeGroup.Controls.Add(Me.KofreTextGuc)
        Me.DirekTypeGroup.Controls.Add(Me.DirekKindCombo)
        Me.DirekTypeGroup.Controls.Add(Me.LengthCombo)
        Me.DirekTypeGroup.Controls.Add(Me.KofreKesitLabel)
        Me.DirekTypeGroup.Controls.Add(Me.PicturePano)
        Me.DirekTypeGroup.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DirekTypeGroup.Location = New System.Drawing.Point(5, 68)
        Me.DirekTypeGroup.Name = UiStrings.Rf()
        Me.DirekTypeGroup.Size = New System.Drawing.Size(170, 109)
        Me.DirekTypeGroup.TabIndex = 67
        Me.DirekTypeGroup.TabStop = False
        Me.DirekTypeGroup.Text = UiStrings.RG()
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.White
        Me.Button12.FlatAppearance.BorderSize = 0
        Me.Button12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button12.Font = New System.Drawing.Font(UiStrings.Rg(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Button12.Image = Global.App.Symbols.ResourceAccessor.Image101()
        Me.Button12.Location = New System.Drawing.Point(147, 84)
        Me.Button12.Name = UiStrings.RH()
        Me.Button12.Size = New System.Drawing.Size(16, 19)
        Me.Button12.TabIndex = 107
        Me.Button12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button12.UseVisualStyleBackColor = False
        '
        'KesitKofreLabel
        '
        Me.KesitKofreLabel.AutoSize = True
        Me.KesitKofreLabel.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KesitKofreLabel.Location = New System.Drawing.Point(9, 70)
        Me.KesitKofreLabel.Name = UiStrings.Rh()
        Me.KesitKofreLabel.Size = New System.Drawing.Size(34, 13)
        Me.KesitKofreLabel.TabIndex = 46
        Me.KesitKofreLabel.Text = UiStrings.RI()
        '
        'KofreLabelGuc
        '
        Me.KofreLabelGuc.AutoSize = True
        Me.KofreLabelGuc.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KofreLabelGuc.Location = New System.Drawing.Point(27, 44)
        Me.KofreLabelGuc.Name = UiStrings.Ri()
        Me.KofreLabelGuc.Size = New System.Drawing.Size(61, 13)
        Me.KofreLabelGuc.TabIndex = 43
        Me.KofreLabelGuc.Text = UiStrings.RJ()
        Me.KofreLabelGuc.Visible = False
        '
        'KofreTextGuc
        '
        Me.KofreTextGuc.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KofreTextGuc.Location = New System.Drawing.Point(100, 40)
        Me.KofreTextGuc.Name = UiStrings.Rj()
        Me.KofreTextGuc.Size = New System.Drawing.Size(66, 21)
        Me.KofreTextGuc.TabIndex = 42
        Me.KofreTextGuc.Text = UiStrings.Rd()
        Me.KofreTextGuc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.KofreTextGuc.Visible = False
        '
        'DirekKindCombo
        '
        Me.DirekKindCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DirekKindCombo.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DirekKindCombo.FormattingEnabled = True
        Me.DirekKindCombo.Location = New System.Drawing.Point(12, 16)
        Me.DirekKindCombo.Name = UiStrings.RK()
        Me.DirekKindCombo.Size = New System.Drawing.Size(154, 21)
        Me.DirekKindCombo.TabIndex = 9
        '
        'LengthCombo
        '
        Me.LengthCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LengthCombo.DropDownWidth = 300
        Me.LengthCombo.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LengthCombo.FormattingEnabled = True
        Me.LengthCombo.Location = New System.Drawing.Point(12, 40)
        Me.LengthCombo.Name = UiStrings.Rk()
        Me.LengthCombo.Size = New System.Drawing.Size(154, 22)
        Me.LengthCombo.TabIndex = 41
        '
        'KofreKesitLabel
        '
        Me.KofreKesitLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.KofreKesitLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KofreKesitLabel.Location = New System.Drawing.Point(10, 83)
        Me.KofreKesitLabel.Name = UiStrings.RL()
        Me.KofreKesitLabel.Size = New System.Drawing.Size(156, 21)
        Me.KofreKesitLabel.TabIndex = 106
        Me.KofreKesitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PicturePano
        '
        Me.PicturePano.Location = New System.Drawing.Point(12, 64)
        Me.PicturePano.Name = UiStrings.Rl()
        Me.PicturePano.Size = New System.Drawing.Size(154, 50)
        Me.PicturePano.TabIndex = 108
        Me.PicturePano.TabStop = False
        Me.PicturePano.Visible = False
        '
        'GroupArmaturAci
        '
        Me.GroupArmaturAci.BackColor = System.Drawing.Color.White
        Me.GroupArmaturAci.Controls.Add(Me.Label16)
        Me.GroupArmaturAci.Controls.Add(Me.Label1)
        Me.GroupArmaturAci.Controls.Add(Me.ComboArmaturAci)
        Me.GroupArmaturAci.Controls.Add(Me.ComboKonsolAci)
        Me.GroupArmaturAci.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupArmaturAci.Location = New System.Drawing.Point(330, 188)
        Me.GroupArmaturAci.Name = UiStrings.RM()
        Me.GroupArmaturAci.Size = New System.Drawing.Size(144, 77)
        Me.GroupArmaturAci.TabIndex = 97
        Me.GroupArmaturAci.TabStop = False
        Me.GroupArmaturAci.Text = UiStrings.Rm()
        Me.GroupArmaturAci.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 51)
        Me.Label16.Name = UiStrings.RN()
        Me.Label16.Size = New System.Drawing.Size(49, 14)
        Me.Label16.TabIndex = 80
        Me.Label16.Text = UiStrings.Rn()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 24)
        Me.Label1.Name = UiStrings.Oy()
        Me.Label1.Size = New System.Drawing.Size(43, 14)
        Me.Label1.TabIndex = 79
        Me.Label1.Text = UiStrings.RO()
        '
        'ComboArmaturAci
        '
        Me.ComboArmaturAci.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboArmaturAci.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboArmaturAci.FormattingEnabled = True
        Me.ComboArmaturAci.Items.AddRange(New Object() {UiStrings.fB(), UiStrings.FE(), UiStrings.HU(), UiStrings.Hu(), UiStrings.HV(), UiStrings.Hv(), UiStrings.HW(), UiStrings.pU(), UiStrings.pu(), UiStrings.hH(), UiStrings.KI(), UiStrings.pV(), UiStrings.pv(), UiStrings.pW(), UiStrings.pw(), UiStrings.pX(), UiStrings.px(), UiStrings.pY(), UiStrings.py(), UiStrings.pZ(), UiStrings.ol(), UiStrings.pz(),
            UiStrings.QA(), UiStrings.Qa(), UiStrings.QB(), UiStrings.nf(), UiStrings.Qb(), UiStrings.QC(), UiStrings.Qc(), UiStrings.QD(), UiStrings.Qd(), UiStrings.QE(), UiStrings.[in](), UiStrings.Nj(), UiStrings.Qe(), UiStrings.QF(), UiStrings.Kh(), UiStrings.Qf(), UiStrings.QG(), UiStrings.Qg(), UiStrings.nG(), UiStrings.QH(), UiStrings.Qh(), UiStrings.QI(), UiStrings.Qi(), UiStrings.QJ(), UiStrings.Qj(), UiStrings.QK(), UiStrings.Qk(), UiStrings.QL(), UiStrings.ng(), UiStrings.Ql(),
            UiStrings.QM(), UiStrings.Qm(), UiStrings.QN(), UiStrings.Qn(), UiStrings.QO(), UiStrings.Qo(), UiStrings.QP(), UiStrings.Qp(), UiStrings.oM(), UiStrings.QQ(), UiStrings.Qq(), UiStrings.nH(), UiStrings.QR(), UiStrings.om(), UiStrings.Qr(), UiStrings.QS(), UiStrings.Qs(), UiStrings.QT(), UiStrings.[oN](), UiStrings.Qt(), UiStrings.QU(), UiStrings.Qu(), UiStrings.QV(), UiStrings.[on](), UiStrings.Qv(), UiStrings.QW(), UiStrings.Qw(), UiStrings.QX(), UiStrings.nh(), UiStrings.Qx(), UiStrings.QY(), UiStrings.Qy(), UiStrings.QZ(), UiStrings.Qz(),
            UiStrings.qA(), UiStrings.qa(), UiStrings.qB(), UiStrings.qb(), UiStrings.qC(), UiStrings.qc(), UiStrings.qD(), UiStrings.qd(), UiStrings.qE(), UiStrings.qe(), UiStrings.qF(), UiStrings.qf(), UiStrings.qG(), UiStrings.qg(), UiStrings.nI(),
            UiStrings.Ro(), UiStrings.RP(), UiStrings.Rp(), UiStrings.RQ(), UiStrings.Rq(), UiStrings.RR(), UiStrings.Rr(), UiStrings.RS(), UiStrings.Rs(), UiStrings.RT(), UiStrings.Rt(), UiStrings.RU(), UiStrings.Ru(), UiStrings.RV(), UiStrings.Rv(), UiStrings.RW(), UiStrings.Rw(), UiStrings.RX(), UiStrings.Rx(), UiStrings.RY(), UiStrings.Ry(), UiStrings.RZ(), UiStrings.Rz(),
            UiStrings.rA(), UiStrings.ni(), UiStrings.ra(), UiStrings.rB(), UiStrings.rb(), UiStrings.rC(), UiStrings.rc(), UiStrings.rD(), UiStrings.rd(), UiStrings.rE(), UiStrings.re(), UiStrings.rF(), UiStrings.rf(), UiStrings.rG(), UiStrings.rg(), UiStrings.rH(), UiStrings.rh(), UiStrings.rI(), UiStrings.ri(), UiStrings.rJ(), UiStrings.rj(), UiStrings.rK(), UiStrings.rk(), UiStrings.rL(), UiStrings.rl(), UiStrings.rM(), UiStrings.oO(), UiStrings.rm(),
            UiStrings.rN(), UiStrings.rn(), UiStrings.rO(), UiStrings.ro(), UiStrings.rP(), UiStrings.rp(), UiStrings.rQ(), UiStrings.rq(), UiStrings.nJ(), UiStrings.rR(), UiStrings.rr(), UiStrings.rS(), UiStrings.rs(), UiStrings.rT(), UiStrings.rt(), UiStrings.rU(), UiStrings.ru(), UiStrings.rV(), UiStrings.rv(), UiStrings.rW(), UiStrings.rw(), UiStrings.rX(), UiStrings.rx(), UiStrings.rY(), UiStrings.ry(), UiStrings.rZ(), UiStrings.rz(), UiStrings.SA(), UiStrings.oo()})
        Me.ComboArmaturAci.Location = New System.Drawing.Point(57, 45)
        Me.ComboArmaturAci.Name = UiStrings.Sa()
        Me.ComboArmaturAci.Size = New System.Drawing.Size(58, 21)
        Me.ComboArmaturAci.TabIndex = 78
        '
        'ComboKonsolAci
        '
        Me.ComboKonsolAci.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboKonsolAci.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboKonsolAci.FormattingEnabled = True
        Me.ComboKonsolAci.Items.AddRange(New Object() {UiStrings.fB(), UiStrings.FE(), UiStrings.HU(), UiStrings.Hu(), UiStrings.HV(), UiStrings.Hv(), UiStrings.HW(), UiStrings.pU(), UiStrings.pu(), UiStrings.hH(), UiStrings.KI(), UiStrings.pV(), UiStrings.pv(), UiStrings.pW(), UiStrings.pw(), UiStrings.pX(), UiStrings.px(), UiStrings.pY(), UiStrings.py(), UiStrings.pZ(), UiStrings.ol(), UiStrings.pz(),
            UiStrings.QA(), UiStrings.Qa(), UiStrings.QB(), UiStrings.nf(), UiStrings.Qb(), UiStrings.QC(), UiStrings.Qc(), UiStrings.QD(), UiStrings.Qd(), UiStrings.QE(), UiStrings.[in](), UiStrings.Nj(), UiStrings.Qe(), UiStrings.QF(), UiStrings.Kh(), UiStrings.Qf(), UiStrings.QG(), UiStrings.Qg(), UiStrings.nG(), UiStrings.QH(), UiStrings.Qh(), UiStrings.QI(), UiStrings.Qi(), UiStrings.QJ(), UiStrings.Qj(), UiStrings.QK(), UiStrings.Qk(), UiStrings.QL(), UiStrings.ng(), UiStrings.Ql(),
            UiStrings.QM(), UiStrings.Qm(), UiStrings.QN(), UiStrings.Qn(), UiStrings.QO(), UiStrings.Qo(), UiStrings.QP(), UiStrings.Qp(), UiStrings.oM(), UiStrings.QQ(), UiStrings.Qq(), UiStrings.nH(), UiStrings.QR(), UiStrings.om(), UiStrings.Qr(), UiStrings.QS(), UiStrings.Qs(), UiStrings.QT(), UiStrings.[oN](), UiStrings.Qt(), UiStrings.QU(), UiStrings.Qu(), UiStrings.QV(), UiStrings.[on](), UiStrings.Qv(), UiStrings.QW(), UiStrings.Qw(), UiStrings.QX(), UiStrings.nh(), UiStrings.Qx(), UiStrings.QY(), UiStrings.Qy(), UiStrings.QZ(), UiStrings.Qz(),
            UiStrings.qA(), UiStrings.qa(), UiStrings.qB(), UiStrings.qb(), UiStrings.qC(), UiStrings.qc(), UiStrings.qD(), UiStrings.qd(), UiStrings.qE(), UiStrings.qe(), UiStrings.qF(), UiStrings.qf(), UiStrings.qG(), UiStrings.qg(), UiStrings.nI(),
            UiStrings.Ro(), UiStrings.RP(), UiStrings.Rp(), UiStrings.RQ(), UiStrings.Rq(), UiStrings.RR(), UiStrings.Rr(), UiStrings.RS(), UiStrings.Rs(), UiStrings.RT(), UiStrings.Rt(), UiStrings.RU(), UiStrings.Ru(), UiStrings.RV(), UiStrings.Rv(), UiStrings.RW(), UiStrings.Rw(), UiStrings.RX(), UiStrings.Rx(), UiStrings.RY(), UiStrings.Ry(), UiStrings.RZ(), UiStrings.Rz(),
            UiStrings.rA(), UiStrings.ni(), UiStrings.ra(), UiStrings.rB(), UiStrings.rb(), UiStrings.rC(), UiStrings.rc(), UiStrings.rD(), UiStrings.rd(), UiStrings.rE(), UiStrings.re(), UiStrings.rF(), UiStrings.rf(), UiStrings.rG(), UiStrings.rg(), UiStrings.rH(), UiStrings.rh(), UiStrings.rI(), UiStrings.ri(), UiStrings.rJ(), UiStrings.rj(), UiStrings.rK(), UiStrings.rk(), UiStrings.rL(), UiStrings.rl(), UiStrings.rM(), UiStrings.oO(), UiStrings.rm(),
            UiStrings.rN(), UiStrings.rn(), UiStrings.rO(), UiStrings.ro(), UiStrings.rP(), UiStrings.rp(), UiStrings.rQ(), UiStrings.rq(), UiStrings.nJ(), UiStrings.rR(), UiStrings.rr(), UiStrings.rS(), UiStrings.rs(), UiStrings.rT(), UiStrings.rt(), UiStrings.rU(), UiStrings.ru(), UiStrings.rV(), UiStrings.rv(), UiStrings.rW(), UiStrings.rw(), UiStrings.rX(), UiStrings.rx(), UiStrings.rY(), UiStrings.ry(), UiStrings.rZ(), UiStrings.rz(), UiStrings.SA(), UiStrings.oo()})
        Me.ComboKonsolAci.Location = New System.Drawing.Point(57, 18)
        Me.ComboKonsolAci.Name = UiStrings.SB()
        Me.ComboKonsolAci.Size = New System.Drawing.Size(58, 21)
        Me.ComboKonsolAci.TabIndex = 77
        '
        'GroupMuf
        '
        Me.GroupMuf.Controls.Add(Me.RadioMufDikey)
        Me.GroupMuf.Controls.Add(Me.RadioMufYatay)
        Me.GroupMuf.Controls.Add(Me.CheckMuf)
        Me.GroupMuf.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupMuf.Location = New System.Drawing.Point(177, 188)
        Me.GroupMuf.Name = UiStrings.Sb()
        Me.GroupMuf.Size = New System.Drawing.Size(147, 90)
        Me.GroupMuf.TabIndex = 96
        Me.GroupMuf.TabStop = False
        Me.GroupMuf.Text = UiStrings.SC()
        Me.GroupMuf.Visible = False
        '
        'RadioMufDikey
        '
        Me.RadioMufDikey.Image = CType(resources.GetObject(UiStrings.Sc()), System.Drawing.Image)
        Me.RadioMufDikey.Location = New System.Drawing.Point(77, 38)
        Me.RadioMufDikey.Name = UiStrings.SD()
        Me.RadioMufDikey.Size = New System.Drawing.Size(67, 49)
        Me.RadioMufDikey.TabIndex = 76
        Me.RadioMufDikey.UseVisualStyleBackColor = True
        '
        'RadioMufYatay
        '
        Me.RadioMufYatay.Checked = True
        Me.RadioMufYatay.Image = CType(resources.GetObject(UiStrings.Sd()), System.Drawing.Image)
        Me.RadioMufYatay.Location = New System.Drawing.Point(9, 39)
        Me.RadioMufYatay.Name = UiStrings.SE()
        Me.RadioMufYatay.Size = New System.Drawing.Size(67, 48)
        Me.RadioMufYatay.TabIndex = 75
        Me.RadioMufYatay.TabStop = True
        Me.RadioMufYatay.UseVisualStyleBackColor = True
        '
        'CheckMuf
        '
        Me.CheckMuf.AutoSize = True
        Me.CheckMuf.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckMuf.Location = New System.Drawing.Point(14, 18)
        Me.CheckMuf.Name = UiStrings.Se()
        Me.CheckMuf.Size = New System.Drawing.Size(52, 17)
        Me.CheckMuf.TabIndex = 74
        Me.CheckMuf.Text = UiStrings.SF()
        Me.CheckMuf.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CheckKafes)
        Me.GroupBox5.Controls.Add(Me.CheckAciOrtay)
        Me.GroupBox5.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(186, 281)
        Me.GroupBox5.Name = UiStrings.Sf()
        Me.GroupBox5.Size = New System.Drawing.Size(138, 45)
        Me.GroupBox5.TabIndex = 95
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = UiStrings.SG()
        '
        'CheckKafes
        '
        Me.CheckKafes.AutoSize = True
        Me.CheckKafes.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckKafes.Location = New System.Drawing.Point(10, 19)
        Me.CheckKafes.Name = UiStrings.Sg()
        Me.CheckKafes.Size = New System.Drawing.Size(53, 17)
        Me.CheckKafes.TabIndex = 74
        Me.CheckKafes.Text = UiStrings.SH()
        Me.CheckKafes.UseVisualStyleBackColor = True
        '
        'CheckAciOrtay
        '
        Me.CheckAciOrtay.AutoSize = True
        Me.CheckAciOrtay.Checked = True
        Me.CheckAciOrtay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckAciOrtay.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckAciOrtay.Location = New System.Drawing.Point(66, 19)
        Me.CheckAciOrtay.Name = UiStrings.Sh()
        Me.CheckAciOrtay.Size = New System.Drawing.Size(66, 17)
        Me.CheckAciOrtay.TabIndex = 73
        Me.CheckAciOrtay.Text = UiStrings.SI()
        Me.CheckAciOrtay.UseVisualStyleBackColor = True
        '
        'GroupBoxKabloPayi
        '
        Me.GroupBoxKabloPayi.BackColor = System.Drawing.Color.White
        Me.GroupBoxKabloPayi.Controls.Add(Me.TextKabloPayi)
        Me.GroupBoxKabloPayi.Font = New System.Drawing.Font(UiStrings.Si(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxKabloPayi.Location = New System.Drawing.Point(254, 140)
        Me.GroupBoxKabloPayi.Name = UiStrings.SJ()
        Me.GroupBoxKabloPayi.Size = New System.Drawing.Size(69, 41)
        Me.GroupBoxKabloPayi.TabIndex = 93
        Me.GroupBoxKabloPayi.TabStop = False
        Me.GroupBoxKabloPayi.Text = UiStrings.Sj()
        '
        'TextKabloPayi
        '
        Me.TextKabloPayi.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TextKabloPayi.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextKabloPayi.Location = New System.Drawing.Point(6, 17)
        Me.TextKabloPayi.Name = UiStrings.SK()
        Me.TextKabloPayi.Size = New System.Drawing.Size(54, 20)
        Me.TextKabloPayi.TabIndex = 91
        Me.TextKabloPayi.Text = UiStrings.fB()
        '
        'GroupMulkiyet
        '
        Me.GroupMulkiyet.BackColor = System.Drawing.Color.White
        Me.GroupMulkiyet.Controls.Add(Me.DirekNoTextBox)
        Me.GroupMulkiyet.Font = New System.Drawing.Font(UiStrings.Si(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupMulkiyet.Location = New System.Drawing.Point(177, 25)
        Me.GroupMulkiyet.Name = UiStrings.Sk()
        Me.GroupMulkiyet.Size = New System.Drawing.Size(146, 43)
        Me.GroupMulkiyet.TabIndex = 83
        Me.GroupMulkiyet.TabStop = False
        Me.GroupMulkiyet.Text = UiStrings.SL()
        '
        'DirekNoTextBox
        '
        Me.DirekNoTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DirekNoTextBox.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DirekNoTextBox.Location = New System.Drawing.Point(14, 17)
        Me.DirekNoTextBox.Name = UiStrings.Sl()
        Me.DirekNoTextBox.Size = New System.Drawing.Size(123, 20)
        Me.DirekNoTextBox.TabIndex = 24
        '
        'GroupBoxDurdurucu
        '
        Me.GroupBoxDurdurucu.Controls.Add(Me.StopperCheck)
        Me.GroupBoxDurdurucu.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxDurdurucu.Location = New System.Drawing.Point(7, 281)
        Me.GroupBoxDurdurucu.Name = UiStrings.SM()
        Me.GroupBoxDurdurucu.Size = New System.Drawing.Size(87, 45)
        Me.GroupBoxDurdurucu.TabIndex = 90
        Me.GroupBoxDurdurucu.TabStop = False
        Me.GroupBoxDurdurucu.Text = UiStrings.Sm()
        '
        'StopperCheck
        '
        Me.StopperCheck.AutoSize = True
        Me.StopperCheck.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.StopperCheck.Location = New System.Drawing.Point(8, 19)
        Me.StopperCheck.Name = UiStrings.SN()
        Me.StopperCheck.Size = New System.Drawing.Size(76, 17)
        Me.StopperCheck.TabIndex = 73
        Me.StopperCheck.Text = UiStrings.Sn()
        Me.StopperCheck.UseVisualStyleBackColor = True
        '
        'GroupIzolatorTertibi
        '
        Me.GroupIzolatorTertibi.BackColor = System.Drawing.Color.White
        Me.GroupIzolatorTertibi.Controls.Add(Me.ComboSisTipi)
        Me.GroupIzolatorTertibi.Controls.Add(Me.ComboizolatMalzSol)
        Me.GroupIzolatorTertibi.Controls.Add(Me.ComboIzolatorTertipSol)
        Me.GroupIzolatorTertibi.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupIzolatorTertibi.Location = New System.Drawing.Point(5, 140)
        Me.GroupIzolatorTertibi.Name = UiStrings.SO()
        Me.GroupIzolatorTertibi.Size = New System.Drawing.Size(170, 83)
        Me.GroupIzolatorTertibi.TabIndex = 89
        Me.GroupIzolatorTertibi.TabStop = False
        Me.GroupIzolatorTertibi.Text = UiStrings.So()
        '
        'ComboSisTipi
        '
        Me.ComboSisTipi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSisTipi.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboSisTipi.FormattingEnabled = True
        Me.ComboSisTipi.Items.AddRange(New Object() {UiStrings.SP(), UiStrings.Sp()})
        Me.ComboSisTipi.Location = New System.Drawing.Point(90, 47)
        Me.ComboSisTipi.Name = UiStrings.SQ()
        Me.ComboSisTipi.Size = New System.Drawing.Size(67, 21)
        Me.ComboSisTipi.TabIndex = 12
        '
        'ComboizolatMalzSol
        '
        Me.ComboizolatMalzSol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboizolatMalzSol.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboizolatMalzSol.FormattingEnabled = True
        Me.ComboizolatMalzSol.Items.AddRange(New Object() {UiStrings.Sq(), UiStrings.SR()})
        Me.ComboizolatMalzSol.Location = New System.Drawing.Point(8, 20)
        Me.ComboizolatMalzSol.Name = UiStrings.Sr()
        Me.ComboizolatMalzSol.Size = New System.Drawing.Size(76, 21)
        Me.ComboizolatMalzSol.TabIndex = 7
        '
        'ComboIzolatorTertipSol
        '
        Me.ComboIzolatorTertipSol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboIzolatorTertipSol.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboIzolatorTertipSol.FormattingEnabled = True
        Me.ComboIzolatorTertipSol.Location = New System.Drawing.Point(90, 20)
        Me.ComboIzolatorTertipSol.Name = UiStrings.SS()
        Me.ComboIzolatorTertipSol.Size = New System.Drawing.Size(67, 21)
        Me.ComboIzolatorTertipSol.TabIndex = 5
        '
        'GroupBoxBuzYukuBolge
        '
        Me.GroupBoxBuzYukuBolge.BackColor = System.Drawing.Color.White
        Me.GroupBoxBuzYukuBolge.Controls.Add(Me.ComboBoxBuzYukuBolge)
        Me.GroupBoxBuzYukuBolge.Font = New System.Drawing.Font(UiStrings.Si(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxBuzYukuBolge.Location = New System.Drawing.Point(177, 140)
        Me.GroupBoxBuzYukuBolge.Name = UiStrings.Ss()
        Me.GroupBoxBuzYukuBolge.Size = New System.Drawing.Size(71, 42)
        Me.GroupBoxBuzYukuBolge.TabIndex = 87
        Me.GroupBoxBuzYukuBolge.TabStop = False
        Me.GroupBoxBuzYukuBolge.Text = UiStrings.ST()
        '
        'ComboBoxBuzYukuBolge
        '
        Me.ComboBoxBuzYukuBolge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxBuzYukuBolge.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboBoxBuzYukuBolge.FormattingEnabled = True
        Me.ComboBoxBuzYukuBolge.Items.AddRange(New Object() {UiStrings.FE(), UiStrings.HU(), UiStrings.Hu(), UiStrings.HV(), UiStrings.Hv()})
        Me.ComboBoxBuzYukuBolge.Location = New System.Drawing.Point(14, 17)
        Me.ComboBoxBuzYukuBolge.Name = UiStrings.St()
        Me.ComboBoxBuzYukuBolge.Size = New System.Drawing.Size(52, 21)
        Me.ComboBoxBuzYukuBolge.TabIndex = 5
        '
        'GroupBoxAgTravers
        '
        Me.GroupBoxAgTravers.Controls.Add(Me.CheckAgHatDurdurucu)
        Me.GroupBoxAgTravers.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxAgTravers.Location = New System.Drawing.Point(97, 281)
        Me.GroupBoxAgTravers.Name = UiStrings.SU()
        Me.GroupBoxAgTravers.Size = New System.Drawing.Size(86, 45)
        Me.GroupBoxAgTravers.TabIndex = 86
        Me.GroupBoxAgTravers.TabStop = False
        Me.GroupBoxAgTravers.Text = UiStrings.Su()
        '
        'CheckAgHatDurdurucu
        '
        Me.CheckAgHatDurdurucu.AutoSize = True
        Me.CheckAgHatDurdurucu.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckAgHatDurdurucu.Location = New System.Drawing.Point(8, 19)
        Me.CheckAgHatDurdurucu.Name = UiStrings.SV()
        Me.CheckAgHatDurdurucu.Size = New System.Drawing.Size(76, 17)
        Me.CheckAgHatDurdurucu.TabIndex = 73
        Me.CheckAgHatDurdurucu.Text = UiStrings.Sn()
        Me.CheckAgHatDurdurucu.UseVisualStyleBackColor = True
        '
        'PotansGroup
        '
        Me.PotansGroup.BackColor = System.Drawing.Color.White
        Me.PotansGroup.Controls.Add(Me.CheckOgKonsol)
        Me.PotansGroup.Controls.Add(Me.CheckKonsol)
        Me.PotansGroup.Controls.Add(Me.ComboPotansBoyu)
        Me.PotansGroup.Controls.Add(Me.Label27)
        Me.PotansGroup.Controls.Add(Me.ComboPotansIlaveYuk)
        Me.PotansGroup.Controls.Add(Me.PotansPresentCheck)
        Me.PotansGroup.Controls.Add(Me.TraversPresentCheck)
        Me.PotansGroup.Controls.Add(Me.Label28)
        Me.PotansGroup.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PotansGroup.Location = New System.Drawing.Point(7, 326)
        Me.PotansGroup.Name = UiStrings.Sv()
        Me.PotansGroup.Size = New System.Drawing.Size(236, 71)
        Me.PotansGroup.TabIndex = 77
        Me.PotansGroup.TabStop = False
        '
        'CheckOgKonsol
        '
        Me.CheckOgKonsol.AutoSize = True
        Me.CheckOgKonsol.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckOgKonsol.Location = New System.Drawing.Point(6, 53)
        Me.CheckOgKonsol.Name = UiStrings.SW()
        Me.CheckOgKonsol.Size = New System.Drawing.Size(75, 17)
        Me.CheckOgKonsol.TabIndex = 62
        Me.CheckOgKonsol.Text = UiStrings.Sw()
        Me.CheckOgKonsol.UseVisualStyleBackColor = True
        '
        'CheckKonsol
        '
        Me.CheckKonsol.AutoSize = True
        Me.CheckKonsol.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckKonsol.Location = New System.Drawing.Point(6, 33)
        Me.CheckKonsol.Name = UiStrings.SX()
        Me.CheckKonsol.Size = New System.Drawing.Size(74, 17)
        Me.CheckKonsol.TabIndex = 61
        Me.CheckKonsol.Text = UiStrings.Sx()
        Me.CheckKonsol.UseVisualStyleBackColor = True
        Me.CheckKonsol.Visible = False
        '
        'ComboPotansBoyu
        '
        Me.ComboPotansBoyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPotansBoyu.Enabled = False
        Me.ComboPotansBoyu.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboPotansBoyu.FormattingEnabled = True
        Me.ComboPotansBoyu.Items.AddRange(New Object() {UiStrings.ng(), UiStrings.nI(), UiStrings.oO(), UiStrings.nj()})
        Me.ComboPotansBoyu.Location = New System.Drawing.Point(184, 12)
        Me.ComboPotansBoyu.Name = UiStrings.SY()
        Me.ComboPotansBoyu.Size = New System.Drawing.Size(50, 21)
        Me.ComboPotansBoyu.TabIndex = 57
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(127, 15)
        Me.Label27.Name = UiStrings.Sy()
        Me.Label27.Size = New System.Drawing.Size(55, 14)
        Me.Label27.TabIndex = 59
        Me.Label27.Text = UiStrings.SZ()
        '
        'ComboPotansIlaveYuk
        '
        Me.ComboPotansIlaveYuk.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPotansIlaveYuk.Enabled = False
        Me.ComboPotansIlaveYuk.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboPotansIlaveYuk.FormattingEnabled = True
        Me.ComboPotansIlaveYuk.Items.AddRange(New Object() {UiStrings.fB(), UiStrings.FE(), UiStrings.HU(), UiStrings.Hu(), UiStrings.HV(), UiStrings.Hv(), UiStrings.HW(), UiStrings.pU(), UiStrings.pu(), UiStrings.hH(), UiStrings.KI(), UiStrings.pV(), UiStrings.pv(), UiStrings.pW(), UiStrings.pw(), UiStrings.pX(), UiStrings.px(), UiStrings.pY(), UiStrings.py(), UiStrings.pZ(), UiStrings.ol(), UiStrings.pz(),
            UiStrings.QA(), UiStrings.Qa(), UiStrings.QB(), UiStrings.nf(), UiStrings.Qb(), UiStrings.QC(), UiStrings.Qc(), UiStrings.QD(), UiStrings.Qd(), UiStrings.QE(), UiStrings.[in](), UiStrings.Nj(), UiStrings.Qe(), UiStrings.QF(), UiStrings.Kh(), UiStrings.Qf(), UiStrings.QG(), UiStrings.Qg(), UiStrings.nG(), UiStrings.QH(), UiStrings.Qh(), UiStrings.QI(), UiStrings.Qi(), UiStrings.QJ(), UiStrings.Qj(), UiStrings.QK(), UiStrings.Qk(), UiStrings.QL(), UiStrings.ng(), UiStrings.Ql(),
            UiStrings.QM(), UiStrings.Qm(), UiStrings.QN(), UiStrings.Qn(), UiStrings.QO(), UiStrings.Qo(), UiStrings.QP(), UiStrings.Qp(), UiStrings.oM(), UiStrings.QQ(), UiStrings.Qq(), UiStrings.nH(), UiStrings.QR(), UiStrings.om(), UiStrings.Qr(), UiStrings.QS(), UiStrings.Qs(), UiStrings.QT(), UiStrings.[oN](), UiStrings.Qt(), UiStrings.QU(), UiStrings.Qu(), UiStrings.QV(), UiStrings.[on](), UiStrings.Qv(), UiStrings.QW(), UiStrings.Qw(), UiStrings.QX(), UiStrings.nh(), UiStrings.Qx(), UiStrings.QY(), UiStrings.Qy(), UiStrings.QZ(), UiStrings.Qz(),
            UiStrings.qA(), UiStrings.qa(), UiStrings.qB(), UiStrings.qb(), UiStrings.qC(), UiStrings.qc(), UiStrings.qD(), UiStrings.qd(), UiStrings.qE(), UiStrings.qe(), UiStrings.qF(), UiStrings.qf(), UiStrings.qG(), UiStrings.qg(), UiStrings.nI(),
            UiStrings.Ro(), UiStrings.RP(), UiStrings.Rp(), UiStrings.RQ(), UiStrings.Rq(), UiStrings.RR(), UiStrings.Rr(), UiStrings.RS(), UiStrings.Rs(), UiStrings.RT(), UiStrings.Rt(), UiStrings.RU(), UiStrings.Ru(), UiStrings.RV(), UiStrings.Rv(), UiStrings.RW(), UiStrings.Rw(), UiStrings.RX(), UiStrings.Rx(), UiStrings.RY(), UiStrings.Ry(), UiStrings.RZ(), UiStrings.Rz(),
            UiStrings.rA(), UiStrings.ni(), UiStrings.ra(), UiStrings.rB(), UiStrings.rb(), UiStrings.rC(), UiStrings.rc(), UiStrings.rD(), UiStrings.rd(), UiStrings.rE(), UiStrings.re(), UiStrings.rF(), UiStrings.rf(), UiStrings.rG(), UiStrings.rg(), UiStrings.rH(), UiStrings.rh(), UiStrings.rI(), UiStrings.ri(), UiStrings.rJ(), UiStrings.rj(), UiStrings.rK(), UiStrings.rk(), UiStrings.rL(), UiStrings.rl(), UiStrings.rM(), UiStrings.oO(), UiStrings.rm(),
            UiStrings.rN(), UiStrings.rn(), UiStrings.rO(), UiStrings.ro(), UiStrings.rP(), UiStrings.rp(), UiStrings.rQ(), UiStrings.rq(), UiStrings.nJ(), UiStrings.rR(), UiStrings.rr(), UiStrings.rS(), UiStrings.rs(), UiStrings.rT(), UiStrings.rt(), UiStrings.rU(), UiStrings.ru(), UiStrings.rV(), UiStrings.rv(), UiStrings.rW(), UiStrings.rw(), UiStrings.rX(), UiStrings.rx(), UiStrings.rY(), UiStrings.ry(), UiStrings.rZ(), UiStrings.rz(), UiStrings.SA(), UiStrings.oo(),
            UiStrings.Sz(), UiStrings.sA(), UiStrings.sa(), UiStrings.sB(), UiStrings.sb(), UiStrings.sC(), UiStrings.sc(), UiStrings.sD(), UiStrings.sd(), UiStrings.sE(), UiStrings.se(), UiStrings.sF(), UiStrings.sf(), UiStrings.sG(), UiStrings.sg(), UiStrings.sH(), UiStrings.sh(), UiStrings.sI(), UiStrings.si(), UiStrings.nj(), UiStrings.sJ(), UiStrings.sj(), UiStrings.sK(), UiStrings.sk(), UiStrings.sL(), UiStrings.sl(), UiStrings.sM(), UiStrings.sm(),
            UiStrings.sN(), UiStrings.sn(), UiStrings.sO(), UiStrings.so(), UiStrings.sP(), UiStrings.sp(), UiStrings.sQ(), UiStrings.sq(), UiStrings.sR(), UiStrings.sr(), UiStrings.sS(), UiStrings.oP(), UiStrings.ss(), UiStrings.sT(), UiStrings.st(), UiStrings.sU(), UiStrings.su(), UiStrings.sV(), UiStrings.sv(), UiStrings.sW(), UiStrings.sw(), UiStrings.sX(), UiStrings.sx(), UiStrings.sY(), UiStrings.sy(), UiStrings.sZ(), UiStrings.sz(),
            UiStrings.TA(), UiStrings.Ta(), UiStrings.TB(), UiStrings.Tb(), UiStrings.op(), UiStrings.TC(), UiStrings.Tc(), UiStrings.TD(), UiStrings.Td(), UiStrings.TE(), UiStrings.Te(), UiStrings.TF(), UiStrings.Tf(), UiStrings.TG(), UiStrings.nK(), UiStrings.Tg(), UiStrings.TH(), UiStrings.Th(), UiStrings.TI(), UiStrings.Ti(), UiStrings.TJ(), UiStrings.Tj(), UiStrings.TK(), UiStrings.Tk(), UiStrings.TL(), UiStrings.Tl(), UiStrings.TM(), UiStrings.Tm(), UiStrings.TN(), UiStrings.Tn(), UiStrings.HZ(),
            UiStrings.[TO](), UiStrings.[To](), UiStrings.TP(), UiStrings.oQ(), UiStrings.Tp(), UiStrings.TQ(), UiStrings.Tq(), UiStrings.TR(), UiStrings.Tr(), UiStrings.TS(), UiStrings.Ts(), UiStrings.TT(), UiStrings.Tt(), UiStrings.TU(), UiStrings.Tu(), UiStrings.TV(), UiStrings.Tv(), UiStrings.TW(), UiStrings.Tw(), UiStrings.TX(), UiStrings.Tx(), UiStrings.TY(), UiStrings.Ty(), UiStrings.TZ(), UiStrings.Tz(),
            UiStrings.tA(), UiStrings.ta(), UiStrings.tB(), UiStrings.tb(), UiStrings.tC(), UiStrings.tc(), UiStrings.tD(), UiStrings.td(), UiStrings.oq()})
        Me.ComboPotansIlaveYuk.Location = New System.Drawing.Point(184, 34)
        Me.ComboPotansIlaveYuk.Name = UiStrings.tE()
        Me.ComboPotansIlaveYuk.Size = New System.Drawing.Size(50, 21)
        Me.ComboPotansIlaveYuk.TabIndex = 58
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(80, 37)
        Me.Label28.Name = UiStrings.te()
        Me.Label28.Size = New System.Drawing.Size(102, 14)
        Me.Label28.TabIndex = 60
        Me.Label28.Text = UiStrings.Hz()
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SectionalizerGroup
        '
        Me.SectionalizerGroup.BackColor = System.Drawing.Color.White
        Me.SectionalizerGroup.Controls.Add(Me.ComboSeksiyonerBoyu)
        Me.SectionalizerGroup.Controls.Add(Me.SectionalizerPresentCheck)
        Me.SectionalizerGroup.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SectionalizerGroup.Location = New System.Drawing.Point(246, 326)
        Me.SectionalizerGroup.Name = UiStrings.tF()
        Me.SectionalizerGroup.Size = New System.Drawing.Size(78, 71)
        Me.SectionalizerGroup.TabIndex = 81
        Me.SectionalizerGroup.TabStop = False
        Me.SectionalizerGroup.Text = UiStrings.nP()
        Me.SectionalizerGroup.Visible = False
        '
        'ComboSeksiyonerBoyu
        '
        Me.ComboSeksiyonerBoyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSeksiyonerBoyu.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboSeksiyonerBoyu.FormattingEnabled = True
        Me.ComboSeksiyonerBoyu.Items.AddRange(New Object() {UiStrings.tf(), UiStrings.tG()})
        Me.ComboSeksiyonerBoyu.Location = New System.Drawing.Point(6, 39)
        Me.ComboSeksiyonerBoyu.Name = UiStrings.tg()
        Me.ComboSeksiyonerBoyu.Size = New System.Drawing.Size(69, 21)
        Me.ComboSeksiyonerBoyu.TabIndex = 77
        Me.ComboSeksiyonerBoyu.Visible = False
        '
        'SectionalizerPresentCheck
        '
        Me.SectionalizerPresentCheck.AutoSize = True
        Me.SectionalizerPresentCheck.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SectionalizerPresentCheck.Location = New System.Drawing.Point(6, 19)
        Me.SectionalizerPresentCheck.Name = UiStrings.tH()
        Me.SectionalizerPresentCheck.Size = New System.Drawing.Size(15, 14)
        Me.SectionalizerPresentCheck.TabIndex = 76
        Me.SectionalizerPresentCheck.UseVisualStyleBackColor = True
        '
        'GroupNot
        '
        Me.GroupNot.BackColor = System.Drawing.Color.White
        Me.GroupNot.Controls.Add(Me.StatusCodeCombo)
        Me.GroupNot.Font = New System.Drawing.Font(UiStrings.Si(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupNot.Location = New System.Drawing.Point(5, 229)
        Me.GroupNot.Name = UiStrings.th()
        Me.GroupNot.Size = New System.Drawing.Size(170, 49)
        Me.GroupNot.TabIndex = 82
        Me.GroupNot.TabStop = False
        Me.GroupNot.Text = UiStrings.tI()
        '
        'StatusCodeCombo
        '
        Me.StatusCodeCombo.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.StatusCodeCombo.DropDownWidth = 300
        Me.StatusCodeCombo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.StatusCodeCombo.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.StatusCodeCombo.FormattingEnabled = True
        Me.StatusCodeCombo.Items.AddRange(New Object() {UiStrings.SP(), UiStrings.ti(), UiStrings.tJ(), UiStrings.tj(), UiStrings.tK(), UiStrings.tk(), UiStrings.tL(), UiStrings.tl()})
        Me.StatusCodeCombo.Location = New System.Drawing.Point(11, 15)
        Me.StatusCodeCombo.Name = UiStrings.tM()
        Me.StatusCodeCombo.Size = New System.Drawing.Size(152, 21)
        Me.StatusCodeCombo.TabIndex = 42
        '
        'FacilityStatusGroup
        '
        Me.FacilityStatusGroup.BackColor = System.Drawing.Color.White
        Me.FacilityStatusGroup.Controls.Add(Me.OwnershipCombo)
        Me.FacilityStatusGroup.Controls.Add(Me.FacilityCombo)
        Me.FacilityStatusGroup.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FacilityStatusGroup.Location = New System.Drawing.Point(177, 68)
        Me.FacilityStatusGroup.Name = UiStrings.tm()
        Me.FacilityStatusGroup.Size = New System.Drawing.Size(146, 70)
        Me.FacilityStatusGroup.TabIndex = 68
        Me.FacilityStatusGroup.TabStop = False
        Me.FacilityStatusGroup.Text = UiStrings.tN()
        '
        'OwnershipCombo
        '
        Me.OwnershipCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OwnershipCombo.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.OwnershipCombo.FormattingEnabled = True
        Me.OwnershipCombo.Items.AddRange(New Object() {UiStrings.gD(), UiStrings.tn()})
        Me.OwnershipCombo.Location = New System.Drawing.Point(14, 44)
        Me.OwnershipCombo.Name = UiStrings.tO()
        Me.OwnershipCombo.Size = New System.Drawing.Size(123, 21)
        Me.OwnershipCombo.TabIndex = 52
        '
        'FacilityCombo
        '
        Me.FacilityCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FacilityCombo.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FacilityCombo.FormattingEnabled = True
        Me.FacilityCombo.Items.AddRange(New Object() {UiStrings.oD(), UiStrings.od(), UiStrings.oE(), UiStrings.oe(), UiStrings.oF(), UiStrings.[to](), UiStrings.tP(), UiStrings.po()})
        Me.FacilityCombo.Location = New System.Drawing.Point(14, 20)
        Me.FacilityCombo.Name = UiStrings.tp()
        Me.FacilityCombo.Size = New System.Drawing.Size(123, 21)
        Me.FacilityCombo.TabIndex = 5
        '
        'GroupBoxGenel
        '
        Me.GroupBoxGenel.BackColor = System.Drawing.Color.White
        Me.GroupBoxGenel.Controls.Add(Me.DirekTipCombo)
        Me.GroupBoxGenel.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxGenel.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxGenel.Location = New System.Drawing.Point(6, 25)
        Me.GroupBoxGenel.Name = UiStrings.tQ()
        Me.GroupBoxGenel.Size = New System.Drawing.Size(169, 43)
        Me.GroupBoxGenel.TabIndex = 79
        Me.GroupBoxGenel.TabStop = False
        Me.GroupBoxGenel.Text = UiStrings.tq()
        '
        'DirekTipCombo
        '
        Me.DirekTipCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DirekTipCombo.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DirekTipCombo.FormattingEnabled = True
        Me.DirekTipCombo.Items.AddRange(New Object() {UiStrings.gI(), UiStrings.gi(), UiStrings.gj(), UiStrings.gJ(), UiStrings.er(), UiStrings.eu(), UiStrings.eR(), UiStrings.eS(), UiStrings.et(), UiStrings.BP(), UiStrings.aD()})
        Me.DirekTipCombo.Location = New System.Drawing.Point(11, 16)
        Me.DirekTipCombo.Name = UiStrings.tR()
        Me.DirekTipCombo.Size = New System.Drawing.Size(74, 21)
        Me.DirekTipCombo.TabIndex = 49
        '
        'AutoTipCheck
        '
        Me.AutoTipCheck.Appearance = System.Windows.Forms.Appearance.Button
        Me.AutoTipCheck.FlatAppearance.BorderSize = 0
        Me.AutoTipCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AutoTipCheck.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.AutoTipCheck.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AutoTipCheck.ImageKey = UiStrings.tr()
        Me.AutoTipCheck.Location = New System.Drawing.Point(293, 2)
        Me.AutoTipCheck.Name = UiStrings.tS()
        Me.AutoTipCheck.Size = New System.Drawing.Size(27, 24)
        Me.AutoTipCheck.TabIndex = 12
        Me.AutoTipCheck.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.AutoTipCheck.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.AutoTipCheck.UseVisualStyleBackColor = True
        '
        'TextBoxId
        '
        Me.TextBoxId.BackColor = System.Drawing.Color.White
        Me.TextBoxId.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBoxId.Location = New System.Drawing.Point(220, 24)
        Me.TextBoxId.Name = UiStrings.ts()
        Me.TextBoxId.Size = New System.Drawing.Size(97, 20)
        Me.TextBoxId.TabIndex = 25
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.DirekTab)
        Me.MainTabControl.Controls.Add(Me.TraversTab)
        Me.MainTabControl.Controls.Add(Me.TrafoTab)
        Me.MainTabControl.Controls.Add(Me.TabSalt)
        Me.MainTabControl.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MainTabControl.Location = New System.Drawing.Point(2, 6)
        Me.MainTabControl.Multiline = True
        Me.MainTabControl.Name = UiStrings.tT()
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(336, 427)
        Me.MainTabControl.TabIndex = 0
        '
        'TrafoTab
        '
        Me.TrafoTab.Controls.Add(Me.GroupBox1)
        Me.TrafoTab.Controls.Add(Me.TechnicalGroup)
        Me.TrafoTab.Controls.Add(Me.Label3)
        Me.TrafoTab.Controls.Add(Me.TextBoxId)
        Me.TrafoTab.Controls.Add(Me.LoadGroup)
        Me.TrafoTab.Location = New System.Drawing.Point(4, 23)
        Me.TrafoTab.Name = UiStrings.tt()
        Me.TrafoTab.Size = New System.Drawing.Size(328, 400)
        Me.TrafoTab.TabIndex = 9
        Me.TrafoTab.Text = UiStrings.tU()
        Me.TrafoTab.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LabelTeias)
        Me.GroupBox1.Controls.Add(Me.ComboTrafoGerilim2)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.ComboTrafoGerilim)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.TrafoPowerCombo)
        Me.GroupBox1.Controls.Add(Me.TextBoxSk)
        Me.GroupBox1.Controls.Add(Me.TrafoPowerLabel)
        Me.GroupBox1.Controls.Add(Me.TextTeias)
        Me.GroupBox1.Controls.Add(Me.LabelSk)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 50)
        Me.GroupBox1.Name = UiStrings.tu()
        Me.GroupBox1.Size = New System.Drawing.Size(317, 103)
        Me.GroupBox1.TabIndex = 96
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = UiStrings.qY()
        '
        'LabelTeias
        '
        Me.LabelTeias.AutoSize = True
        Me.LabelTeias.Location = New System.Drawing.Point(0, 22)
        Me.LabelTeias.Name = UiStrings.tV()
        Me.LabelTeias.Size = New System.Drawing.Size(51, 14)
        Me.LabelTeias.TabIndex = 99
        Me.LabelTeias.Text = UiStrings.tv()
        Me.LabelTeias.Visible = False
        '
        'ComboTrafoGerilim2
        '
        Me.ComboTrafoGerilim2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTrafoGerilim2.FormattingEnabled = True
        Me.ComboTrafoGerilim2.Location = New System.Drawing.Point(117, 75)
        Me.ComboTrafoGerilim2.Name = UiStrings.tW()
        Me.ComboTrafoGerilim2.Size = New System.Drawing.Size(77, 22)
        Me.ComboTrafoGerilim2.TabIndex = 96
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(-1, 78)
        Me.Label5.Name = UiStrings.tw()
        Me.Label5.Size = New System.Drawing.Size(115, 14)
        Me.Label5.TabIndex = 97
        Me.Label5.Text = UiStrings.tX()
        '
        'ComboTrafoGerilim
        '
        Me.ComboTrafoGerilim.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTrafoGerilim.FormattingEnabled = True
        Me.ComboTrafoGerilim.Location = New System.Drawing.Point(117, 47)
        Me.ComboTrafoGerilim.Name = UiStrings.tx()
        Me.ComboTrafoGerilim.Size = New System.Drawing.Size(77, 22)
        Me.ComboTrafoGerilim.TabIndex = 94
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(15, 50)
        Me.Label15.Name = UiStrings.tY()
        Me.Label15.Size = New System.Drawing.Size(99, 14)
        Me.Label15.TabIndex = 95
        Me.Label15.Text = UiStrings.ty()
        '
        'TrafoPowerCombo
        '
        Me.TrafoPowerCombo.FormattingEnabled = True
        Me.TrafoPowerCombo.Items.AddRange(New Object() {UiStrings.fB(), UiStrings.nf(), UiStrings.nG(), UiStrings.ng(), UiStrings.nH(), UiStrings.nh(), UiStrings.nI(), UiStrings.ni(), UiStrings.nJ(), UiStrings.nj(), UiStrings.nK(), UiStrings.nk(), UiStrings.nL()})
        Me.TrafoPowerCombo.Location = New System.Drawing.Point(117, 19)
        Me.TrafoPowerCombo.Name = UiStrings.tZ()
        Me.TrafoPowerCombo.Size = New System.Drawing.Size(77, 22)
        Me.TrafoPowerCombo.TabIndex = 66
        '
        'TextBoxSk
        '
        Me.TextBoxSk.BackColor = System.Drawing.Color.White
        Me.TextBoxSk.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBoxSk.Location = New System.Drawing.Point(270, 19)
        Me.TextBoxSk.Name = UiStrings.tz()
        Me.TextBoxSk.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxSk.TabIndex = 89
        Me.TextBoxSk.Text = UiStrings.UA()
        Me.TextBoxSk.Visible = False
        '
        'TrafoPowerLabel
        '
        Me.TrafoPowerLabel.AutoSize = True
        Me.TrafoPowerLabel.Location = New System.Drawing.Point(47, 22)
        Me.TrafoPowerLabel.Name = UiStrings.Ua()
        Me.TrafoPowerLabel.Size = New System.Drawing.Size(67, 14)
        Me.TrafoPowerLabel.TabIndex = 67
        Me.TrafoPowerLabel.Text = UiStrings.UB()
        '
        'TextTeias
        '
        Me.TextTeias.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TextTeias.FormattingEnabled = True
        Me.TextTeias.Items.AddRange(New Object() {UiStrings.Bx(),
            UiStrings.Ub(), UiStrings.UC(), UiStrings.Uc(), UiStrings.UD(), UiStrings.Ud(), UiStrings.UE(), UiStrings.Ue(), UiStrings.UF(), UiStrings.Uf(), UiStrings.UG(), UiStrings.Ug(), UiStrings.UH(), UiStrings.Uh(), UiStrings.UI(), UiStrings.Ui(), UiStrings.UJ(), UiStrings.Uj(), UiStrings.UK(), UiStrings.Uk(), UiStrings.UL(), UiStrings.Ul(), UiStrings.UM(), UiStrings.Um(), UiStrings.UN(), UiStrings.Un(), UiStrings.UO(), UiStrings.Uo(), UiStrings.UP(), UiStrings.Up(), UiStrings.UQ(), UiStrings.Uq(), UiStrings.UR(), UiStrings.Ur(), UiStrings.US(), UiStrings.Us(), UiStrings.UT(), UiStrings.Ut(), UiStrings.UU(), UiStrings.Uu(), UiStrings.UV(), UiStrings.Uv(), UiStrings.UW(), UiStrings.Uw(), UiStrings.UX(), UiStrings.Ux(), UiStrings.UY(), UiStrings.Uy(), UiStrings.UZ(), UiStrings.Uz(),
            UiStrings.uA(), UiStrings.ua(), UiStrings.uB(), UiStrings.ub(), UiStrings.uC(), UiStrings.uc(), UiStrings.uD(), UiStrings.ud(), UiStrings.uE(), UiStrings.ue(), UiStrings.uF(), UiStrings.uf(), UiStrings.uG(), UiStrings.ug(), UiStrings.uH(), UiStrings.uh(), UiStrings.uI(), UiStrings.ui(), UiStrings.uJ(), UiStrings.uj(), UiStrings.uK(), UiStrings.uk(), UiStrings.uL(), UiStrings.ul(), UiStrings.uM(), UiStrings.um(), UiStrings.uN(), UiStrings.un(), UiStrings.uO(), UiStrings.uo(), UiStrings.uP(), UiStrings.up(), UiStrings.uQ(), UiStrings.uq(), UiStrings.uR(), UiStrings.ur(), UiStrings.uS(), UiStrings.us(), UiStrings.uT(), UiStrings.ut(), UiStrings.uU(), UiStrings.uu(), UiStrings.uV(), UiStrings.uv(), UiStrings.uW(), UiStrings.uw(), UiStrings.uX(), UiStrings.ux(), UiStrings.uY(), UiStrings.uy(), UiStrings.uZ(), UiStrings.uz(),
            UiStrings.VA(), UiStrings.Va(), UiStrings.VB(), UiStrings.Vb(), UiStrings.VC(), UiStrings.Vc(), UiStrings.VD(), UiStrings.Vd(), UiStrings.VE(), UiStrings.Ve(), UiStrings.VF(), UiStrings.Vf(), UiStrings.VG(), UiStrings.Vg(), UiStrings.VH(), UiStrings.Vh(), UiStrings.VI(), UiStrings.Vi(), UiStrings.VJ(), UiStrings.Vj(), UiStrings.VK(), UiStrings.Vk(), UiStrings.VL(), UiStrings.Vl(), UiStrings.VM(), UiStrings.Vm(), UiStrings.VN(), UiStrings.Vn(), UiStrings.VO(), UiStrings.Vo(), UiStrings.VP(), UiStrings.Vp(), UiStrings.VQ(), UiStrings.Vq(), UiStrings.VR(), UiStrings.Vr(), UiStrings.VS(), UiStrings.Vs(), UiStrings.VT(), UiStrings.Vt(), UiStrings.VU(), UiStrings.Vu(), UiStrings.VV(), UiStrings.Vv(), UiStrings.VW(), UiStrings.Vw(), UiStrings.VX(), UiStrings.Vx(), UiStrings.VY(), UiStrings.Vy(), UiStrings.VZ(), UiStrings.Vz(),
            UiStrings.vA(), UiStrings.va(), UiStrings.vB(), UiStrings.vb(), UiStrings.vC(), UiStrings.vc(), UiStrings.vD(), UiStrings.vd(), UiStrings.vE(), UiStrings.ve(), UiStrings.vF(), UiStrings.vf(), UiStrings.vG(), UiStrings.vg(), UiStrings.vH(), UiStrings.vh(), UiStrings.vI(), UiStrings.vi(), UiStrings.vJ(), UiStrings.vj(), UiStrings.vK(), UiStrings.vk(), UiStrings.vL(), UiStrings.vl(), UiStrings.vM(), UiStrings.vm(), UiStrings.vN(), UiStrings.vn(), UiStrings.vO(), UiStrings.vo(), UiStrings.vP(), UiStrings.vp(), UiStrings.vQ(), UiStrings.vq(), UiStrings.vR(), UiStrings.vr(), UiStrings.vS(), UiStrings.vs(), UiStrings.vT(), UiStrings.vt(), UiStrings.vU(), UiStrings.vu(), UiStrings.vV(), UiStrings.vv(), UiStrings.vW(), UiStrings.vw(), UiStrings.vX(), UiStrings.vx(), UiStrings.vY(), UiStrings.vy(), UiStrings.vZ(), UiStrings.vz(),
            UiStrings.WA(), UiStrings.Wa(), UiStrings.WB(), UiStrings.Wb(), UiStrings.WC(), UiStrings.Wc(), UiStrings.WD(), UiStrings.Wd(), UiStrings.WE(), UiStrings.We(), UiStrings.WF(), UiStrings.Wf(), UiStrings.WG(), UiStrings.Wg(), UiStrings.WH(), UiStrings.Wh(), UiStrings.WI(), UiStrings.Wi(), UiStrings.WJ(), UiStrings.Wj(), UiStrings.WK(), UiStrings.Wk(), UiStrings.WL(), UiStrings.Wl(), UiStrings.WM(), UiStrings.Wm(), UiStrings.WN(), UiStrings.Wn(), UiStrings.WO(), UiStrings.Wo(), UiStrings.WP(), UiStrings.Wp(), UiStrings.WQ(), UiStrings.Wq(), UiStrings.WR(), UiStrings.Wr(), UiStrings.WS(), UiStrings.Ws(), UiStrings.WT(), UiStrings.Wt(), UiStrings.WU(), UiStrings.Wu(), UiStrings.WV(), UiStrings.Wv(), UiStrings.WW(), UiStrings.Ww(), UiStrings.WX(), UiStrings.Wx(), UiStrings.WY(), UiStrings.Wy(), UiStrings.WZ(), UiStrings.Wz(),
            UiStrings.wA(), UiStrings.wa(), UiStrings.wB(), UiStrings.wb(), UiStrings.wC(), UiStrings.wc(), UiStrings.wD(), UiStrings.wd(), UiStrings.wE(), UiStrings.we(), UiStrings.wF(), UiStrings.wf(), UiStrings.wG(), UiStrings.wg(), UiStrings.wH(), UiStrings.wh(), UiStrings.wI(), UiStrings.wi(), UiStrings.wJ(), UiStrings.wj(), UiStrings.wK(), UiStrings.wk(), UiStrings.wL(), UiStrings.wl(), UiStrings.wM(), UiStrings.wm(), UiStrings.wN(), UiStrings.wn(), UiStrings.wO(), UiStrings.wo(), UiStrings.wP(), UiStrings.wp(), UiStrings.wQ(), UiStrings.wq(), UiStrings.wR(), UiStrings.wr(), UiStrings.wS(), UiStrings.ws(), UiStrings.wT(), UiStrings.wt(), UiStrings.wU(), UiStrings.wu(), UiStrings.wV(), UiStrings.wv(), UiStrings.wW(), UiStrings.ww(), UiStrings.wX(), UiStrings.wx(), UiStrings.wY(), UiStrings.wy(), UiStrings.wZ(), UiStrings.wz(),
            UiStrings.XA(), UiStrings.Xa(), UiStrings.XB(), UiStrings.Xb(), UiStrings.XC(), UiStrings.Xc(), UiStrings.XD(), UiStrings.Xd(), UiStrings.XE(), UiStrings.Xe(), UiStrings.XF(), UiStrings.Xf(), UiStrings.XG(), UiStrings.Xg(), UiStrings.XH(), UiStrings.Xh(), UiStrings.XI(), UiStrings.Xi(), UiStrings.XJ(), UiStrings.Xj(), UiStrings.XK(), UiStrings.Xk(), UiStrings.XL(), UiStrings.Xl(), UiStrings.XM(), UiStrings.Xm(), UiStrings.XN(), UiStrings.Xn(), UiStrings.XO(), UiStrings.Xo(), UiStrings.XP(), UiStrings.Xp(), UiStrings.XQ(), UiStrings.Xq(), UiStrings.XR(), UiStrings.Xr(), UiStrings.XS(), UiStrings.Xs(), UiStrings.XT(), UiStrings.Xt(), UiStrings.XU(), UiStrings.Xu(), UiStrings.XV(), UiStrings.Xv(), UiStrings.XW(), UiStrings.Xw(), UiStrings.XX(), UiStrings.Xx(), UiStrings.XY(), UiStrings.Xy(), UiStrings.XZ(), UiStrings.Xz(),
            UiStrings.xA(), UiStrings.xa(), UiStrings.xB(), UiStrings.xb(), UiStrings.xC(), UiStrings.xc(), UiStrings.xD(), UiStrings.xd(), UiStrings.xE(), UiStrings.xe(), UiStrings.xF(), UiStrings.xf(), UiStrings.xG(), UiStrings.xg(), UiStrings.xH(), UiStrings.xh(), UiStrings.xI(), UiStrings.xi(), UiStrings.xJ(), UiStrings.xj(), UiStrings.xK(), UiStrings.xk(), UiStrings.xL(), UiStrings.xl(), UiStrings.xM(), UiStrings.xm(), UiStrings.xN(), UiStrings.xn(), UiStrings.xO(), UiStrings.xo(), UiStrings.xP(), UiStrings.xp(), UiStrings.xQ(), UiStrings.xq(), UiStrings.xR(), UiStrings.xr(), UiStrings.xS(), UiStrings.xs(), UiStrings.xT(), UiStrings.xt(), UiStrings.xU(), UiStrings.xu(), UiStrings.xV(), UiStrings.xv(), UiStrings.xW(), UiStrings.xw(), UiStrings.xX(), UiStrings.xx(), UiStrings.xY(), UiStrings.xy(), UiStrings.xZ(), UiStrings.xz(),
            UiStrings.YA(), UiStrings.Ya(), UiStrings.YB(), UiStrings.Yb(), UiStrings.YC(), UiStrings.Yc(), UiStrings.YD(), UiStrings.Yd(), UiStrings.YE(), UiStrings.Ye(), UiStrings.YF(), UiStrings.Yf(), UiStrings.YG(), UiStrings.Yg(), UiStrings.YH(), UiStrings.Yh(), UiStrings.YI(), UiStrings.Yi(), UiStrings.YJ(), UiStrings.Yj(), UiStrings.YK(), UiStrings.Yk(), UiStrings.YL(), UiStrings.Yl(), UiStrings.YM(), UiStrings.Ym(), UiStrings.YN(), UiStrings.Yn(), UiStrings.YO(), UiStrings.Yo(), UiStrings.YP(), UiStrings.Yp(), UiStrings.YQ(), UiStrings.Yq(), UiStrings.YR(), UiStrings.Yr(), UiStrings.YS(), UiStrings.Ys(), UiStrings.YT(), UiStrings.Yt(), UiStrings.YU(), UiStrings.Yu(), UiStrings.YV(), UiStrings.Yv(), UiStrings.YW(), UiStrings.Yw(), UiStrings.YX(), UiStrings.Yx(), UiStrings.YY(), UiStrings.Yy(), UiStrings.YZ(), UiStrings.Yz(),
            UiStrings.yA(), UiStrings.ya(), UiStrings.yB(), UiStrings.yb(), UiStrings.yC(), UiStrings.yc(), UiStrings.yD(), UiStrings.yd(), UiStrings.yE(), UiStrings.ye(), UiStrings.yF(), UiStrings.yf(), UiStrings.yG(), UiStrings.yg(), UiStrings.yH(), UiStrings.yh(), UiStrings.yI(), UiStrings.yi(), UiStrings.yJ(), UiStrings.yj(), UiStrings.yK(), UiStrings.yk(), UiStrings.yL(), UiStrings.yl(), UiStrings.yM(), UiStrings.ym(), UiStrings.yN(), UiStrings.yn(), UiStrings.yO(), UiStrings.yo(), UiStrings.yP(), UiStrings.yp(), UiStrings.yQ(), UiStrings.yq(), UiStrings.yR(), UiStrings.yr(), UiStrings.yS(), UiStrings.ys(), UiStrings.yT(), UiStrings.yt(), UiStrings.yU(), UiStrings.yu(), UiStrings.yV(), UiStrings.yv(), UiStrings.yW(), UiStrings.yw(), UiStrings.yX(), UiStrings.yx(), UiStrings.yY(), UiStrings.yy(), UiStrings.yZ(), UiStrings.yz(),
            UiStrings.ZA(), UiStrings.Za(), UiStrings.ZB(), UiStrings.Zb(), UiStrings.ZC(), UiStrings.Zc(), UiStrings.ZD(), UiStrings.Zd(), UiStrings.ZE(), UiStrings.Ze(), UiStrings.ZF(), UiStrings.Zf(), UiStrings.ZG(), UiStrings.Zg(), UiStrings.ZH(), UiStrings.Zh(), UiStrings.ZI(), UiStrings.Zi(), UiStrings.ZJ(), UiStrings.Zj(), UiStrings.ZK(), UiStrings.Zk(), UiStrings.ZL(), UiStrings.Zl(), UiStrings.ZM(), UiStrings.Zm(), UiStrings.ZN(), UiStrings.Zn(), UiStrings.ZO(), UiStrings.Zo(), UiStrings.ZP(), UiStrings.Zp(), UiStrings.ZQ(), UiStrings.Zq(), UiStrings.ZR(), UiStrings.Zr(), UiStrings.ZS(), UiStrings.Zs(), UiStrings.ZT(), UiStrings.Zt(), UiStrings.ZU(), UiStrings.Zu(), UiStrings.ZV(), UiStrings.Zv(), UiStrings.ZW(), UiStrings.Zw(), UiStrings.ZX(), UiStrings.Zx(), UiStrings.ZY(), UiStrings.Zy(), UiStrings.ZZ(), UiStrings.Zz(),
            UiStrings.zA(), UiStrings.za(), UiStrings.zB(), UiStrings.zb(), UiStrings.zC(), UiStrings.zc(), UiStrings.zD(), UiStrings.zd(), UiStrings.zE(), UiStrings.ze(), UiStrings.zF(), UiStrings.zf(), UiStrings.zG(), UiStrings.zg(), UiStrings.zH(), UiStrings.zh(), UiStrings.zI(), UiStrings.zi(), UiStrings.zJ(), UiStrings.zj(), UiStrings.zK(), UiStrings.zk(), UiStrings.zL(), UiStrings.zl(), UiStrings.zM(), UiStrings.zm(), UiStrings.zN(), UiStrings.zn(), UiStrings.zO(), UiStrings.zo(), UiStrings.zP(), UiStrings.zp(), UiStrings.zQ(), UiStrings.zq(), UiStrings.zR(), UiStrings.zr(), UiStrings.zS(), UiStrings.zs(), UiStrings.zT(), UiStrings.zt(), UiStrings.zU(), UiStrings.zu(), UiStrings.zV(), UiStrings.zv(), UiStrings.zW(), UiStrings.zw(), UiStrings.zX(), UiStrings.zx(), UiStrings.zY(), UiStrings.zy(), UiStrings.zZ(), UiStrings.zz(),
            UiStrings.aAA(), UiStrings.aAa(), UiStrings.aAB(), UiStrings.aAb(), UiStrings.aAC(), UiStrings.aAc(), UiStrings.aAD(), UiStrings.aAd(), UiStrings.aAE(), UiStrings.aAe(), UiStrings.aAF(), UiStrings.aAf(), UiStrings.aAG(), UiStrings.aAg(), UiStrings.aAH(), UiStrings.aAh(), UiStrings.aAI(), UiStrings.aAi(), UiStrings.aAJ(), UiStrings.aAj(), UiStrings.aAK(), UiStrings.aAk(), UiStrings.aAL(), UiStrings.aAl(), UiStrings.aAM(), UiStrings.aAm(), UiStrings.aAN(), UiStrings.aAn(), UiStrings.aAO(), UiStrings.aAo(), UiStrings.aAP(), UiStrings.aAp(), UiStrings.aAQ(), UiStrings.aAq(), UiStrings.aAR(), UiStrings.aAr(), UiStrings.aAS(), UiStrings.aAs(), UiStrings.aAT(), UiStrings.aAt(), UiStrings.aAU(), UiStrings.aAu(), UiStrings.aAV(), UiStrings.aAv(), UiStrings.aAW(), UiStrings.aAw(), UiStrings.aAX(), UiStrings.aAx(), UiStrings.aAY(), UiStrings.aAy(), UiStrings.aAZ(), UiStrings.aAz(),
            UiStrings.aaA(), UiStrings.aaa(), UiStrings.aaB(), UiStrings.aab(), UiStrings.aaC(), UiStrings.aac(), UiStrings.aaD(), UiStrings.aad(), UiStrings.aaE(), UiStrings.aae(), UiStrings.aaF(), UiStrings.aaf(), UiStrings.aaG(), UiStrings.aag(), UiStrings.aaH(), UiStrings.aah(), UiStrings.aaI(), UiStrings.aai(), UiStrings.aaJ(), UiStrings.aaj(), UiStrings.aaK(), UiStrings.aak(), UiStrings.aaL(), UiStrings.aal(), UiStrings.aaM(), UiStrings.aam(), UiStrings.aaN(), UiStrings.aan(), UiStrings.aaO(), UiStrings.aao(), UiStrings.aaP(), UiStrings.aap(), UiStrings.aaQ(), UiStrings.aaq(), UiStrings.aaR(), UiStrings.aar(), UiStrings.aaS(), UiStrings.aas(), UiStrings.aaT(), UiStrings.aat(), UiStrings.aaU(), UiStrings.aau(), UiStrings.aaV(), UiStrings.aav(), UiStrings.aaW(), UiStrings.aaw(), UiStrings.aaX(), UiStrings.aax(), UiStrings.aaY(), UiStrings.aay(), UiStrings.aaZ(), UiStrings.aaz(),
            UiStrings.aBA(), UiStrings.aBa(), UiStrings.aBB(), UiStrings.aBb(), UiStrings.aBC(), UiStrings.aBc(), UiStrings.aBD(), UiStrings.aBd(), UiStrings.aBE(), UiStrings.aBe(), UiStrings.aBF(), UiStrings.aBf(), UiStrings.aBG(), UiStrings.aBg(), UiStrings.aBH(), UiStrings.aBh(), UiStrings.aBI(), UiStrings.aBi(), UiStrings.aBJ(), UiStrings.aBj(), UiStrings.aBK(), UiStrings.aBk(), UiStrings.aBL(), UiStrings.aBl(), UiStrings.aBM(), UiStrings.aBm(), UiStrings.aBN(), UiStrings.aBn(), UiStrings.aBO(), UiStrings.aBo(), UiStrings.aBP(), UiStrings.aBp(), UiStrings.aBQ(), UiStrings.aBq(), UiStrings.aBR(), UiStrings.aBr(), UiStrings.aBS(), UiStrings.aBs(), UiStrings.aBT(), UiStrings.aBt(), UiStrings.aBU(), UiStrings.aBu(), UiStrings.aBV(), UiStrings.aBv(), UiStrings.aBW(), UiStrings.aBw(), UiStrings.aBX(), UiStrings.aBx(), UiStrings.aBY(), UiStrings.aBy(), UiStrings.aBZ(), UiStrings.aBz(),
            UiStrings.abA(), UiStrings.aba(), UiStrings.abB(), UiStrings.abb(), UiStrings.abC(), UiStrings.abc(), UiStrings.abD(), UiStrings.abd(), UiStrings.abE(), UiStrings.abe(), UiStrings.abF(), UiStrings.abf(), UiStrings.abG(), UiStrings.abg(), UiStrings.abH(), UiStrings.abh(), UiStrings.abI(), UiStrings.abi(), UiStrings.abJ(), UiStrings.abj(), UiStrings.abK(), UiStrings.abk(), UiStrings.abL(), UiStrings.abl(), UiStrings.abM(), UiStrings.abm(), UiStrings.abN(), UiStrings.abn(), UiStrings.abO(), UiStrings.abo(), UiStrings.abP(), UiStrings.abp(), UiStrings.abQ(), UiStrings.abq(), UiStrings.abR(), UiStrings.abr(), UiStrings.abS(), UiStrings.abs(), UiStrings.abT(), UiStrings.abt(), UiStrings.abU(), UiStrings.abu(), UiStrings.abV(), UiStrings.abv(), UiStrings.abW(), UiStrings.abw(), UiStrings.abX(), UiStrings.abx(), UiStrings.abY(), UiStrings.aby(), UiStrings.abZ(), UiStrings.abz(),
            UiStrings.aCA(), UiStrings.aCa(), UiStrings.aCB(), UiStrings.aCb(), UiStrings.aCC(), UiStrings.aCc(), UiStrings.aCD(), UiStrings.aCd(), UiStrings.aCE(), UiStrings.aCe(), UiStrings.aCF(), UiStrings.aCf(), UiStrings.aCG(), UiStrings.aCg(), UiStrings.aCH(), UiStrings.aCh(), UiStrings.aCI(), UiStrings.aCi(), UiStrings.aCJ(), UiStrings.aCj(), UiStrings.aCK(), UiStrings.aCk(), UiStrings.aCL(), UiStrings.aCl(), UiStrings.aCM(), UiStrings.aCm(), UiStrings.aCN(), UiStrings.aCn(), UiStrings.aCO(), UiStrings.aCo(), UiStrings.aCP(), UiStrings.aCp(), UiStrings.aCQ(), UiStrings.aCq(), UiStrings.aCR(), UiStrings.aCr(), UiStrings.aCS(), UiStrings.aCs(), UiStrings.aCT(), UiStrings.aCt(), UiStrings.aCU(), UiStrings.aCu(), UiStrings.aCV(), UiStrings.aCv(), UiStrings.aCW(), UiStrings.aCw(), UiStrings.aCX(), UiStrings.aCx(), UiStrings.aCY(), UiStrings.aCy(), UiStrings.aCZ(), UiStrings.aCz(),
            UiStrings.acA(), UiStrings.aca(), UiStrings.acB(), UiStrings.acb(), UiStrings.acC(), UiStrings.acc(), UiStrings.acD(), UiStrings.acd(), UiStrings.acE(), UiStrings.ace(), UiStrings.acF(), UiStrings.acf(), UiStrings.acG(), UiStrings.acg(), UiStrings.acH(), UiStrings.ach(), UiStrings.acI(), UiStrings.aci(), UiStrings.acJ(), UiStrings.acj(), UiStrings.acK(), UiStrings.ack(), UiStrings.acL(), UiStrings.acl(), UiStrings.acM(), UiStrings.acm(), UiStrings.acN(), UiStrings.acn(), UiStrings.acO(), UiStrings.aco(), UiStrings.acP(), UiStrings.acp(), UiStrings.acQ(), UiStrings.acq(), UiStrings.acR(), UiStrings.acr(), UiStrings.acS(), UiStrings.acs(), UiStrings.acT(), UiStrings.act(), UiStrings.acU(), UiStrings.acu(), UiStrings.acV(), UiStrings.acv(), UiStrings.acW(), UiStrings.acw(), UiStrings.acX(), UiStrings.acx(), UiStrings.acY(), UiStrings.acy(), UiStrings.acZ(), UiStrings.acz(),
            UiStrings.aDA(), UiStrings.aDa(), UiStrings.aDB(), UiStrings.aDb(), UiStrings.aDC(), UiStrings.aDc(), UiStrings.aDD(), UiStrings.aDd(), UiStrings.aDE(), UiStrings.aDe(), UiStrings.aDF(), UiStrings.aDf(), UiStrings.aDf(), UiStrings.aDG(), UiStrings.aDg(), UiStrings.aDH(), UiStrings.aDh(), UiStrings.aDI(), UiStrings.aDi(), UiStrings.aDJ(), UiStrings.aDj(), UiStrings.aDK(), UiStrings.aDk(), UiStrings.aDL(), UiStrings.aDl(), UiStrings.aDM(), UiStrings.aDm(), UiStrings.aDN(), UiStrings.aDn(), UiStrings.aDO(), UiStrings.aDo(), UiStrings.aDP(), UiStrings.aDp(), UiStrings.aDQ(), UiStrings.aDq(), UiStrings.aDR(), UiStrings.aDr(), UiStrings.aDS(), UiStrings.aDs(), UiStrings.aDT(), UiStrings.aDt(), UiStrings.aDU(), UiStrings.aDu(), UiStrings.aDV(), UiStrings.aDv(), UiStrings.aDW(), UiStrings.aDw(), UiStrings.aDX(), UiStrings.aDx(), UiStrings.aDY(), UiStrings.aDy(), UiStrings.aDZ(), UiStrings.aDz(),
            UiStrings.adA(), UiStrings.ada(), UiStrings.adB(), UiStrings.adb(), UiStrings.adC(), UiStrings.adc(), UiStrings.adD(), UiStrings.add(), UiStrings.adE(), UiStrings.ade(), UiStrings.adF(), UiStrings.adf(), UiStrings.adG(), UiStrings.adg(), UiStrings.adH(), UiStrings.adh(), UiStrings.adI(), UiStrings.adi(), UiStrings.adJ(), UiStrings.adj(), UiStrings.adK(), UiStrings.adk(), UiStrings.adL(), UiStrings.adl(), UiStrings.adM(), UiStrings.adm(), UiStrings.adN(), UiStrings.adn(), UiStrings.adO(), UiStrings.ado(), UiStrings.adP(), UiStrings.adp(), UiStrings.adQ(), UiStrings.adq(), UiStrings.adR(), UiStrings.adr(), UiStrings.adS(), UiStrings.ads(), UiStrings.adT(), UiStrings.adt(), UiStrings.adU(), UiStrings.adu(), UiStrings.adV(), UiStrings.adv(), UiStrings.adW(), UiStrings.adw(), UiStrings.adX(), UiStrings.adx(), UiStrings.adY(), UiStrings.ady(), UiStrings.adZ(), UiStrings.adz(),
            UiStrings.aEA(), UiStrings.aEa(), UiStrings.aEB(), UiStrings.aEb(), UiStrings.aEC(), UiStrings.aEc(), UiStrings.aED(), UiStrings.aEd(), UiStrings.aEE(), UiStrings.aEe(), UiStrings.aEF(), UiStrings.aEf(), UiStrings.aEG(), UiStrings.aEg(), UiStrings.aEH(), UiStrings.aEh(), UiStrings.aEI(), UiStrings.aEi(), UiStrings.aEJ(), UiStrings.aEj(), UiStrings.aEK(), UiStrings.aEk(), UiStrings.aEL(), UiStrings.aEl(), UiStrings.aEM(), UiStrings.aEm(), UiStrings.aEN(), UiStrings.aEn(), UiStrings.aEO(), UiStrings.aEo(), UiStrings.aEP(), UiStrings.aEp(), UiStrings.aEQ(), UiStrings.aEq(), UiStrings.aER(), UiStrings.aEr(), UiStrings.aES(), UiStrings.aEs(), UiStrings.aET(), UiStrings.aEt(), UiStrings.aEU(), UiStrings.aEu(), UiStrings.aEV(), UiStrings.aEv(), UiStrings.aEW(), UiStrings.aEw(), UiStrings.aEX(), UiStrings.aEx(), UiStrings.aEY(), UiStrings.aEy(), UiStrings.aEZ(), UiStrings.aEz(),
            UiStrings.aeA(), UiStrings.aea(), UiStrings.aeB(), UiStrings.aeb(), UiStrings.aeC(), UiStrings.aec(), UiStrings.aeD(), UiStrings.aed(), UiStrings.aeE(), UiStrings.aee(), UiStrings.aeF(), UiStrings.aef(), UiStrings.aeG(), UiStrings.aeg(), UiStrings.aeH(), UiStrings.aeh(), UiStrings.aeI(), UiStrings.aei(), UiStrings.aeJ(), UiStrings.aej(), UiStrings.aeK(), UiStrings.aek(), UiStrings.aeL(), UiStrings.ael(), UiStrings.aeM(), UiStrings.aem(), UiStrings.aeN(), UiStrings.aen(), UiStrings.aeO(), UiStrings.aeo(), UiStrings.aeP(), UiStrings.aep(), UiStrings.aeQ(), UiStrings.aeq(), UiStrings.aeR(), UiStrings.aer(), UiStrings.aeS(), UiStrings.aes(), UiStrings.aeT(), UiStrings.aet(), UiStrings.aeU(), UiStrings.aeu(), UiStrings.aeV(), UiStrings.aev(), UiStrings.aeW(), UiStrings.aew(), UiStrings.aeX(), UiStrings.aex(), UiStrings.aeY(), UiStrings.aey(), UiStrings.aeZ(), UiStrings.aez(),
            UiStrings.aFA(), UiStrings.aFa(), UiStrings.aFB(), UiStrings.aFb(), UiStrings.aFC(), UiStrings.aFc(), UiStrings.aFD(), UiStrings.aFd(), UiStrings.aFE(), UiStrings.aFe(), UiStrings.aFF(), UiStrings.aFf(), UiStrings.aFG(), UiStrings.aFg(), UiStrings.aFH(), UiStrings.aFh(), UiStrings.aFI(), UiStrings.aFi(), UiStrings.aFJ(), UiStrings.aFj(), UiStrings.aFK(), UiStrings.aFk(), UiStrings.aFL(), UiStrings.aFl(), UiStrings.aFM(), UiStrings.aFm(), UiStrings.aFN(), UiStrings.aFn(), UiStrings.aFO(), UiStrings.aFo(), UiStrings.aFP(), UiStrings.aFp(), UiStrings.aFQ(), UiStrings.aFq(), UiStrings.aFR(), UiStrings.aFr(), UiStrings.aFS(), UiStrings.aFs(), UiStrings.aFT(), UiStrings.aFt(), UiStrings.aFU(), UiStrings.aFu(), UiStrings.aFV(), UiStrings.aFv(), UiStrings.aFW(), UiStrings.aFw(), UiStrings.aFX(), UiStrings.aFx(), UiStrings.aFY(), UiStrings.aFy(), UiStrings.aFZ(), UiStrings.aFz(),
            UiStrings.afA(), UiStrings.afa(), UiStrings.afB(), UiStrings.afb(), UiStrings.afC(), UiStrings.afc(), UiStrings.afD(), UiStrings.afd(), UiStrings.afE(), UiStrings.afe(), UiStrings.afF(), UiStrings.aff(), UiStrings.afG(), UiStrings.afg(), UiStrings.afH(), UiStrings.afh(), UiStrings.afI(), UiStrings.afi(), UiStrings.afJ(), UiStrings.afJ(), UiStrings.afj(), UiStrings.afK(), UiStrings.afk(), UiStrings.afL(), UiStrings.afl(), UiStrings.afM(), UiStrings.afm(), UiStrings.afN(), UiStrings.afn(), UiStrings.afO(), UiStrings.afo(), UiStrings.afP(), UiStrings.afp(), UiStrings.afQ(), UiStrings.afq(), UiStrings.afR(), UiStrings.afr(), UiStrings.afS(), UiStrings.afs(), UiStrings.afT(), UiStrings.aft(), UiStrings.afU(), UiStrings.afu(), UiStrings.afV(), UiStrings.afv(), UiStrings.afW(), UiStrings.afw(), UiStrings.afX(), UiStrings.afx(), UiStrings.afY(), UiStrings.afy(), UiStrings.afZ(), UiStrings.afz(),
            UiStrings.aGA(), UiStrings.aGa(), UiStrings.aGB(), UiStrings.aGb(), UiStrings.aGC(), UiStrings.aGc(), UiStrings.aGD(), UiStrings.aGd(), UiStrings.aGE(), UiStrings.aGe(), UiStrings.aGF(), UiStrings.aGf(), UiStrings.aGG(), UiStrings.aGg(), UiStrings.aGH(), UiStrings.aGh(), UiStrings.aGI(), UiStrings.aGi(), UiStrings.aGJ(), UiStrings.aGj(), UiStrings.aGK(), UiStrings.aGk(), UiStrings.aGL(), UiStrings.aGl(), UiStrings.aGM(), UiStrings.aGm(), UiStrings.aGN(), UiStrings.aGn(), UiStrings.aGO(), UiStrings.aGo(), UiStrings.aGP(), UiStrings.aGp(), UiStrings.aGQ(), UiStrings.aGq(), UiStrings.aGR(), UiStrings.aGr(), UiStrings.aGS(), UiStrings.aGs(), UiStrings.aGT(), UiStrings.aGt(), UiStrings.aGU(), UiStrings.aGu(), UiStrings.aGV(), UiStrings.aGv(), UiStrings.aGW(), UiStrings.aGw(), UiStrings.aGX(), UiStrings.aGx(), UiStrings.aGY(), UiStrings.aGy(), UiStrings.aGZ(), UiStrings.aGz(),
            UiStrings.agA(), UiStrings.aga(), UiStrings.agB(), UiStrings.agb(), UiStrings.agC(), UiStrings.agc(), UiStrings.agD(), UiStrings.agd(), UiStrings.agE(), UiStrings.age(), UiStrings.agF(), UiStrings.agf(), UiStrings.agG(), UiStrings.agg(), UiStrings.agH(), UiStrings.agh(), UiStrings.agI(), UiStrings.agi(), UiStrings.agJ(), UiStrings.agj(), UiStrings.agK(), UiStrings.agk(), UiStrings.agL(), UiStrings.agl(), UiStrings.agM(), UiStrings.agm(), UiStrings.agN(), UiStrings.agn(), UiStrings.agO(), UiStrings.ago(), UiStrings.agP(), UiStrings.agp(), UiStrings.agQ(), UiStrings.agq(), UiStrings.agR(), UiStrings.agr(), UiStrings.agS(), UiStrings.ags(), UiStrings.agT(), UiStrings.agt(), UiStrings.agU(), UiStrings.agu(), UiStrings.agV(), UiStrings.agv(), UiStrings.agW(), UiStrings.agw(), UiStrings.agX(), UiStrings.agx(), UiStrings.agY(), UiStrings.agy(), UiStrings.agZ(), UiStrings.agz(),
            UiStrings.aHA(), UiStrings.aHa(), UiStrings.aHB(), UiStrings.aHb(), UiStrings.aHC(), UiStrings.aHc(), UiStrings.aHD(), UiStrings.aHd(), UiStrings.aHE(), UiStrings.aHe(), UiStrings.aHF(), UiStrings.aHf(), UiStrings.aHG(), UiStrings.aHg(), UiStrings.aHH(), UiStrings.aHh(), UiStrings.aHI(), UiStrings.aHi(), UiStrings.aHJ(), UiStrings.aHj(), UiStrings.aHK(), UiStrings.aHk(), UiStrings.aHL(), UiStrings.aHl(), UiStrings.aHM(), UiStrings.aHm(), UiStrings.aHN(), UiStrings.aHn(), UiStrings.aHO(), UiStrings.aHo(), UiStrings.aHP(), UiStrings.aHp(), UiStrings.aHQ(), UiStrings.aHq(), UiStrings.aHR(), UiStrings.aHr(), UiStrings.aHS(), UiStrings.aHs(), UiStrings.aHT(), UiStrings.aHt(), UiStrings.aHU(), UiStrings.aHu(), UiStrings.aHV(), UiStrings.aHv(), UiStrings.aHW(), UiStrings.aHw(), UiStrings.aHX(), UiStrings.aHx(), UiStrings.aHY(), UiStrings.aHy(), UiStrings.aHZ(), UiStrings.aHz(),
            UiStrings.ahA(), UiStrings.aha(), UiStrings.ahB(), UiStrings.ahb(), UiStrings.ahC(), UiStrings.ahc(), UiStrings.ahD(), UiStrings.ahd(), UiStrings.ahE(), UiStrings.ahe(), UiStrings.ahF(), UiStrings.ahf(), UiStrings.ahG(), UiStrings.ahg(), UiStrings.ahH(), UiStrings.ahh(), UiStrings.ahI(), UiStrings.ahi(), UiStrings.ahJ(), UiStrings.ahj(), UiStrings.ahK(), UiStrings.ahk(), UiStrings.ahL(), UiStrings.ahl(), UiStrings.ahM(), UiStrings.ahm(), UiStrings.ahN(), UiStrings.ahn(), UiStrings.ahO(), UiStrings.aho(), UiStrings.ahP(), UiStrings.ahp(), UiStrings.ahQ(), UiStrings.ahq(), UiStrings.ahR(), UiStrings.ahr(), UiStrings.ahS(), UiStrings.ahs(), UiStrings.ahT(), UiStrings.aht(), UiStrings.ahU(), UiStrings.ahu(), UiStrings.ahV(), UiStrings.ahv(), UiStrings.ahW(), UiStrings.ahw(), UiStrings.ahX(), UiStrings.ahx(), UiStrings.ahY(), UiStrings.ahy(), UiStrings.ahZ(), UiStrings.ahz(),
            UiStrings.aIA(), UiStrings.aIa(), UiStrings.aIB(), UiStrings.aIb(), UiStrings.aIC(), UiStrings.aIc(), UiStrings.aID(), UiStrings.aId(), UiStrings.aIE(), UiStrings.aIe(), UiStrings.aIF(), UiStrings.aIf(), UiStrings.aIG(), UiStrings.aIg(), UiStrings.aIH(), UiStrings.aIh(), UiStrings.aII(), UiStrings.aIi(), UiStrings.aIJ(), UiStrings.aIj(), UiStrings.aIK(), UiStrings.aIk(), UiStrings.aIL(), UiStrings.aIl(), UiStrings.aIM(), UiStrings.aIm(), UiStrings.aIN(), UiStrings.aIn(), UiStrings.aIO(), UiStrings.aIo(), UiStrings.aIP(), UiStrings.aIp(), UiStrings.aIQ(), UiStrings.aIq(), UiStrings.aIR(), UiStrings.aIr(), UiStrings.aIS(), UiStrings.aIs(), UiStrings.aIT(), UiStrings.aIt(), UiStrings.aIU(), UiStrings.aIu(), UiStrings.aIV(), UiStrings.aIv(), UiStrings.aIW(), UiStrings.aIw(), UiStrings.aIX(), UiStrings.aIx(), UiStrings.aIY(), UiStrings.aIy(), UiStrings.aIZ(), UiStrings.aIz(),
            UiStrings.aiA(), UiStrings.aia(), UiStrings.aiB(), UiStrings.aib(), UiStrings.aiC(), UiStrings.aic(), UiStrings.aiD(), UiStrings.aid(), UiStrings.aiE(), UiStrings.aie(), UiStrings.aiF(), UiStrings.aif(), UiStrings.aiG(), UiStrings.aig(), UiStrings.aiH(), UiStrings.aih(), UiStrings.aiI(), UiStrings.aii(), UiStrings.aiJ(), UiStrings.aij(), UiStrings.aiK(), UiStrings.aik(), UiStrings.aiL(), UiStrings.ail(), UiStrings.aiM(), UiStrings.aim(), UiStrings.aiN(), UiStrings.ain(), UiStrings.aiO(), UiStrings.aio(), UiStrings.aiP(), UiStrings.aip(), UiStrings.aiQ(), UiStrings.aiq(), UiStrings.aiR(), UiStrings.air(), UiStrings.aiS(), UiStrings.ais(), UiStrings.aiT(), UiStrings.ait(), UiStrings.aiU(), UiStrings.aiu(), UiStrings.aiV(), UiStrings.aiv(), UiStrings.aiW(), UiStrings.aiw(), UiStrings.aiX(), UiStrings.aix(), UiStrings.aiY(), UiStrings.aiy(), UiStrings.aiZ(), UiStrings.aiz()})
        Me.TextTeias.Location = New System.Drawing.Point(53, 18)
        Me.TextTeias.Name = UiStrings.aJA()
        Me.TextTeias.Size = New System.Drawing.Size(158, 22)
        Me.TextTeias.TabIndex = 100
        Me.TextTeias.Visible = False
        '
        'LabelSk
        '
        Me.LabelSk.AutoSize = True
        Me.LabelSk.Location = New System.Drawing.Point(213, 21)
        Me.LabelSk.Name = UiStrings.aJa()
        Me.LabelSk.Size = New System.Drawing.Size(56, 14)
        Me.LabelSk.TabIndex = 90
        Me.LabelSk.Text = UiStrings.aJB()
        Me.LabelSk.Visible = False
        '
        'TechnicalGroup
        '
        Me.TechnicalGroup.Controls.Add(Me.TextTrafoUr)
        Me.TechnicalGroup.Controls.Add(Me.Label29)
        Me.TechnicalGroup.Controls.Add(Me.ComboBoxTrafoPk)
        Me.TechnicalGroup.Controls.Add(Me.Label4)
        Me.TechnicalGroup.Controls.Add(Me.TextTrafoUk)
        Me.TechnicalGroup.Controls.Add(Me.ComboTrafoCinsi)
        Me.TechnicalGroup.Controls.Add(Me.Label14)
        Me.TechnicalGroup.Controls.Add(Me.Label13)
        Me.TechnicalGroup.Controls.Add(Me.Comboimalyili)
        Me.TechnicalGroup.Controls.Add(Me.TrafoWindingTypeCombo)
        Me.TechnicalGroup.Controls.Add(Me.TrafoWindingLabel)
        Me.TechnicalGroup.Controls.Add(Me.TraversLabel)
        Me.TechnicalGroup.Controls.Add(Me.ConnectionGroupCombo)
        Me.TechnicalGroup.Controls.Add(Me.ConnectionGroupLabel)
        Me.TechnicalGroup.Location = New System.Drawing.Point(6, 159)
        Me.TechnicalGroup.Name = UiStrings.aJb()
        Me.TechnicalGroup.Size = New System.Drawing.Size(156, 226)
        Me.TechnicalGroup.TabIndex = 46
        Me.TechnicalGroup.TabStop = False
        Me.TechnicalGroup.Text = UiStrings.aJC()
        '
        'TextTrafoUr
        '
        Me.TextTrafoUr.FormattingEnabled = True
        Me.TextTrafoUr.Items.AddRange(New Object() {UiStrings.HV(), UiStrings.aJc(), UiStrings.Hv(), UiStrings.HW()})
        Me.TextTrafoUr.Location = New System.Drawing.Point(64, 167)
        Me.TextTrafoUr.Name = UiStrings.aJD()
        Me.TextTrafoUr.Size = New System.Drawing.Size(87, 22)
        Me.TextTrafoUr.TabIndex = 100
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(27, 170)
        Me.Label29.Name = UiStrings.aJd()
        Me.Label29.Size = New System.Drawing.Size(31, 14)
        Me.Label29.TabIndex = 99
        Me.Label29.Text = UiStrings.aJE()
        '
        'ComboBoxTrafoPk
        '
        Me.ComboBoxTrafoPk.FormattingEnabled = True
        Me.ComboBoxTrafoPk.Items.AddRange(New Object() {UiStrings.FE(), UiStrings.HU(), UiStrings.Hu(), UiStrings.HV(), UiStrings.Hv(), UiStrings.HW(), UiStrings.pU(), UiStrings.pu(), UiStrings.pu(), UiStrings.KI()})
        Me.ComboBoxTrafoPk.Location = New System.Drawing.Point(64, 195)
        Me.ComboBoxTrafoPk.Name = UiStrings.aJe()
        Me.ComboBoxTrafoPk.Size = New System.Drawing.Size(87, 22)
        Me.ComboBoxTrafoPk.TabIndex = 98
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 198)
        Me.Label4.Name = UiStrings.aJF()
        Me.Label4.Size = New System.Drawing.Size(43, 14)
        Me.Label4.TabIndex = 97
        Me.Label4.Text = UiStrings.aJf()
        '
        'TextTrafoUk
        '
        Me.TextTrafoUk.FormattingEnabled = True
        Me.TextTrafoUk.Items.AddRange(New Object() {UiStrings.HV(), UiStrings.aJc(), UiStrings.Hv(), UiStrings.HW()})
        Me.TextTrafoUk.Location = New System.Drawing.Point(64, 139)
        Me.TextTrafoUk.Name = UiStrings.aJG()
        Me.TextTrafoUk.Size = New System.Drawing.Size(87, 22)
        Me.TextTrafoUk.TabIndex = 96
        '
        'ComboTrafoCinsi
        '
        Me.ComboTrafoCinsi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTrafoCinsi.FormattingEnabled = True
        Me.ComboTrafoCinsi.Items.AddRange(New Object() {UiStrings.aJg(), UiStrings.aJH(), UiStrings.aJh(), UiStrings.aJI(), UiStrings.aJi()})
        Me.ComboTrafoCinsi.Location = New System.Drawing.Point(64, 24)
        Me.ComboTrafoCinsi.Name = UiStrings.aJJ()
        Me.ComboTrafoCinsi.Size = New System.Drawing.Size(87, 22)
        Me.ComboTrafoCinsi.TabIndex = 92
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(26, 27)
        Me.Label14.Name = UiStrings.aJj()
        Me.Label14.Size = New System.Drawing.Size(33, 14)
        Me.Label14.TabIndex = 93
        Me.Label14.Text = UiStrings.aJK()
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(14, 85)
        Me.Label13.Name = UiStrings.aJk()
        Me.Label13.Size = New System.Drawing.Size(45, 14)
        Me.Label13.TabIndex = 91
        Me.Label13.Text = UiStrings.aJL()
        '
        'Comboimalyili
        '
        Me.Comboimalyili.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Comboimalyili.FormattingEnabled = True
        Me.Comboimalyili.Items.AddRange(New Object() {UiStrings.aJl(), UiStrings.aJM(), UiStrings.aJm(), UiStrings.aJN(), UiStrings.aJn(), UiStrings.aJO(), UiStrings.aJo(), UiStrings.aJP(), UiStrings.aJp(), UiStrings.aJQ(), UiStrings.aJq(), UiStrings.aJR(), UiStrings.aJr(), UiStrings.aJS(), UiStrings.aJs(), UiStrings.aJT(), UiStrings.aJt(), UiStrings.aJU(), UiStrings.aJu(), UiStrings.aJV(), UiStrings.aJv(), UiStrings.aJW(), UiStrings.aJw(), UiStrings.aJX(), UiStrings.aJx(), UiStrings.aJY(), UiStrings.aJy(), UiStrings.aJZ(), UiStrings.aJz(),
            UiStrings.ajA(), UiStrings.aja(), UiStrings.ajB(), UiStrings.ajb(), UiStrings.ajC(), UiStrings.ajc(), UiStrings.ajD(), UiStrings.ajd(), UiStrings.ajE(), UiStrings.aje(), UiStrings.ajF(), UiStrings.ajf(), UiStrings.ajG(), UiStrings.ajg(), UiStrings.ajH(), UiStrings.ajh(), UiStrings.ajI(), UiStrings.aji(), UiStrings.ajJ(), UiStrings.ajj(), UiStrings.ajK(), UiStrings.ajk(), UiStrings.CK(), UiStrings.ajL(), UiStrings.ajl(), UiStrings.ajM(), UiStrings.Ck(), UiStrings.ajm(), UiStrings.ajN(), UiStrings.ajn(), UiStrings.ajO(), UiStrings.ajo(), UiStrings.ajP(), UiStrings.ajp(), UiStrings.ajQ(), UiStrings.ajq(), UiStrings.ajR(), UiStrings.ajr(), UiStrings.ajS(), UiStrings.ajs(), UiStrings.ajT(), UiStrings.ajt(), UiStrings.ajU(), UiStrings.aju(), UiStrings.ajV(), UiStrings.ajv(), UiStrings.ajW(), UiStrings.ajw(), UiStrings.ajX(), UiStrings.ajx(), UiStrings.ajY(), UiStrings.ajy(), UiStrings.ajZ(), UiStrings.ajz(),
            UiStrings.aKA(), UiStrings.aKa(), UiStrings.aKB(), UiStrings.aKb(), UiStrings.aKC(), UiStrings.aKc(), UiStrings.aKD(), UiStrings.aKd()})
        Me.Comboimalyili.Location = New System.Drawing.Point(64, 82)
        Me.Comboimalyili.Name = UiStrings.aKE()
        Me.Comboimalyili.Size = New System.Drawing.Size(87, 22)
        Me.Comboimalyili.TabIndex = 90
        '
        'TrafoWindingTypeCombo
        '
        Me.TrafoWindingTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TrafoWindingTypeCombo.FormattingEnabled = True
        Me.TrafoWindingTypeCombo.Location = New System.Drawing.Point(64, 53)
        Me.TrafoWindingTypeCombo.Name = UiStrings.aKe()
        Me.TrafoWindingTypeCombo.Size = New System.Drawing.Size(87, 22)
        Me.TrafoWindingTypeCombo.TabIndex = 88
        '
        'TrafoWindingLabel
        '
        Me.TrafoWindingLabel.AutoSize = True
        Me.TrafoWindingLabel.Location = New System.Drawing.Point(5, 56)
        Me.TrafoWindingLabel.Name = UiStrings.oC()
        Me.TrafoWindingLabel.Size = New System.Drawing.Size(54, 14)
        Me.TrafoWindingLabel.TabIndex = 89
        Me.TrafoWindingLabel.Text = UiStrings.aKF()
        '
        'TraversLabel
        '
        Me.TraversLabel.AutoSize = True
        Me.TraversLabel.Location = New System.Drawing.Point(27, 142)
        Me.TraversLabel.Name = UiStrings.aKf()
        Me.TraversLabel.Size = New System.Drawing.Size(32, 14)
        Me.TraversLabel.TabIndex = 88
        Me.TraversLabel.Text = UiStrings.aKG()
        '
        'ConnectionGroupCombo
        '
        Me.ConnectionGroupCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ConnectionGroupCombo.FormattingEnabled = True
        Me.ConnectionGroupCombo.Items.AddRange(New Object() {UiStrings.aKg(), UiStrings.aKH(), UiStrings.aKh(), UiStrings.aKI(), UiStrings.aKi(), UiStrings.aKJ(), UiStrings.aKj(), UiStrings.aKK(), UiStrings.aKk(), UiStrings.aKL(), UiStrings.aKl(), UiStrings.aKM()})
        Me.ConnectionGroupCombo.Location = New System.Drawing.Point(64, 110)
        Me.ConnectionGroupCombo.Name = UiStrings.aKm()
        Me.ConnectionGroupCombo.Size = New System.Drawing.Size(87, 22)
        Me.ConnectionGroupCombo.TabIndex = 76
        '
        'ConnectionGroupLabel
        '
        Me.ConnectionGroupLabel.AutoSize = True
        Me.ConnectionGroupLabel.Location = New System.Drawing.Point(4, 113)
        Me.ConnectionGroupLabel.Name = UiStrings.aKN()
        Me.ConnectionGroupLabel.Size = New System.Drawing.Size(55, 14)
        Me.ConnectionGroupLabel.TabIndex = 77
        Me.ConnectionGroupLabel.Text = UiStrings.aKn()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(159, 27)
        Me.Label3.Name = UiStrings.oG()
        Me.Label3.Size = New System.Drawing.Size(59, 14)
        Me.Label3.TabIndex = 88
        Me.Label3.Text = UiStrings.aKO()
        '
        'LoadGroup
        '
        Me.LoadGroup.Controls.Add(Me.TextTrafoDiversite)
        Me.LoadGroup.Controls.Add(Me.ConnectedLoadTextBox)
        Me.LoadGroup.Controls.Add(Me.PotentialLoadTextBox)
        Me.LoadGroup.Controls.Add(Me.ConnectedLoadLabel)
        Me.LoadGroup.Controls.Add(Me.PotentialLoadLabel)
        Me.LoadGroup.Controls.Add(Me.PotentialLoadUnitLabel)
        Me.LoadGroup.Controls.Add(Me.PowerFactorLabel)
        Me.LoadGroup.Controls.Add(Me.PowerFactorTextBox)
        Me.LoadGroup.Location = New System.Drawing.Point(166, 159)
        Me.LoadGroup.Name = UiStrings.aKo()
        Me.LoadGroup.Size = New System.Drawing.Size(157, 226)
        Me.LoadGroup.TabIndex = 48
        Me.LoadGroup.TabStop = False
        Me.LoadGroup.Text = UiStrings.aKP()
        '
        'TextTrafoDiversite
        '
        Me.TextTrafoDiversite.FormattingEnabled = True
        Me.TextTrafoDiversite.Items.AddRange(New Object() {UiStrings.nI(), UiStrings.qe(), UiStrings.qC(), UiStrings.Qz(), UiStrings.nh(), UiStrings.[on](), UiStrings.[oN](), UiStrings.om(), UiStrings.oM(), UiStrings.Qn(), UiStrings.ng(), UiStrings.QJ(), UiStrings.nG(), UiStrings.QF(), UiStrings.Qd()})
        Me.TextTrafoDiversite.Location = New System.Drawing.Point(103, 46)
        Me.TextTrafoDiversite.Name = UiStrings.aKp()
        Me.TextTrafoDiversite.Size = New System.Drawing.Size(51, 22)
        Me.TextTrafoDiversite.TabIndex = 87
        Me.TextTrafoDiversite.Text = UiStrings.nI()
        '
        'ConnectedLoadTextBox
        '
        Me.ConnectedLoadTextBox.Enabled = False
        Me.ConnectedLoadTextBox.Location = New System.Drawing.Point(106, 74)
        Me.ConnectedLoadTextBox.Name = UiStrings.aKQ()
        Me.ConnectedLoadTextBox.Size = New System.Drawing.Size(51, 20)
        Me.ConnectedLoadTextBox.TabIndex = 82
        Me.ConnectedLoadTextBox.Visible = False
        '
        'PotentialLoadTextBox
        '
        Me.PotentialLoadTextBox.Location = New System.Drawing.Point(106, 98)
        Me.PotentialLoadTextBox.Name = UiStrings.aKq()
        Me.PotentialLoadTextBox.Size = New System.Drawing.Size(51, 20)
        Me.PotentialLoadTextBox.TabIndex = 83
        Me.PotentialLoadTextBox.Visible = False
        '
        'ConnectedLoadLabel
        '
        Me.ConnectedLoadLabel.AutoSize = True
        Me.ConnectedLoadLabel.Location = New System.Drawing.Point(0, 101)
        Me.ConnectedLoadLabel.Name = UiStrings.aKR()
        Me.ConnectedLoadLabel.Size = New System.Drawing.Size(101, 14)
        Me.ConnectedLoadLabel.TabIndex = 81
        Me.ConnectedLoadLabel.Text = UiStrings.aKr()
        Me.ConnectedLoadLabel.Visible = False
        '
        'PotentialLoadLabel
        '
        Me.PotentialLoadLabel.AutoSize = True
        Me.PotentialLoadLabel.Location = New System.Drawing.Point(61, 22)
        Me.PotentialLoadLabel.Name = UiStrings.aKS()
        Me.PotentialLoadLabel.Size = New System.Drawing.Size(37, 14)
        Me.PotentialLoadLabel.TabIndex = 84
        Me.PotentialLoadLabel.Text = UiStrings.aKs()
        '
        'PotentialLoadUnitLabel
        '
        Me.PotentialLoadUnitLabel.AutoSize = True
        Me.PotentialLoadUnitLabel.Location = New System.Drawing.Point(20, 77)
        Me.PotentialLoadUnitLabel.Name = UiStrings.aKT()
        Me.PotentialLoadUnitLabel.Size = New System.Drawing.Size(81, 14)
        Me.PotentialLoadUnitLabel.TabIndex = 80
        Me.PotentialLoadUnitLabel.Text = UiStrings.aKt()
        Me.PotentialLoadUnitLabel.Visible = False
        '
        'PowerFactorLabel
        '
        Me.PowerFactorLabel.AutoSize = True
        Me.PowerFactorLabel.Location = New System.Drawing.Point(33, 46)
        Me.PowerFactorLabel.Name = UiStrings.aKU()
        Me.PowerFactorLabel.Size = New System.Drawing.Size(65, 14)
        Me.PowerFactorLabel.TabIndex = 86
        Me.PowerFactorLabel.Text = UiStrings.aKu()
        '
        'PowerFactorTextBox
        '
        Me.PowerFactorTextBox.Location = New System.Drawing.Point(103, 19)
        Me.PowerFactorTextBox.Name = UiStrings.aKV()
        Me.PowerFactorTextBox.Size = New System.Drawing.Size(51, 20)
        Me.PowerFactorTextBox.TabIndex = 85
        '
        'TabSalt
        '
        Me.TabSalt.BackColor = System.Drawing.Color.White
        Me.TabSalt.Controls.Add(Me.GroupBox7)
        Me.TabSalt.Controls.Add(Me.Label21)
        Me.TabSalt.Controls.Add(Me.CheckSokakCikisi)
        Me.TabSalt.Controls.Add(Me.Label9)
        Me.TabSalt.Controls.Add(Me.PanelCikisKablolari)
        Me.TabSalt.Controls.Add(Me.ComboCikisSayisi)
        Me.TabSalt.Location = New System.Drawing.Point(4, 23)
        Me.TabSalt.Name = UiStrings.aKv()
        Me.TabSalt.Size = New System.Drawing.Size(328, 400)
        Me.TabSalt.TabIndex = 10
        Me.TabSalt.Text = UiStrings.aKW()
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.White
        Me.GroupBox7.Controls.Add(Me.Button4)
        Me.GroupBox7.Controls.Add(Me.Label7)
        Me.GroupBox7.Controls.Add(Me.Combobox22)
        Me.GroupBox7.Controls.Add(Me.ComboBox24)
        Me.GroupBox7.Controls.Add(Me.ComboBox23)
        Me.GroupBox7.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(9, 8)
        Me.GroupBox7.Name = UiStrings.aKw()
        Me.GroupBox7.Size = New System.Drawing.Size(310, 59)
        Me.GroupBox7.TabIndex = 75
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = UiStrings.aKX()
        '
        'Button4
        '
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Image = Global.App.Symbols.ResourceAccessor.Image101()
        Me.Button4.Location = New System.Drawing.Point(166, 33)
        Me.Button4.Name = UiStrings.aKx()
        Me.Button4.Size = New System.Drawing.Size(16, 19)
        Me.Button4.TabIndex = 117
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 15)
        Me.Label7.Name = UiStrings.aKY()
        Me.Label7.Size = New System.Drawing.Size(291, 16)
        Me.Label7.TabIndex = 117
        Me.Label7.Text = UiStrings.aKy()
        '
        'Combobox22
        '
        Me.Combobox22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Combobox22.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Combobox22.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Combobox22.Location = New System.Drawing.Point(6, 32)
        Me.Combobox22.Name = UiStrings.aKZ()
        Me.Combobox22.Size = New System.Drawing.Size(177, 21)
        Me.Combobox22.TabIndex = 104
        Me.Combobox22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBox24
        '
        Me.ComboBox24.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox24.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboBox24.FormattingEnabled = True
        Me.ComboBox24.Items.AddRange(New Object() {UiStrings.aKz(), UiStrings.akA(), UiStrings.aka(), UiStrings.akB(), UiStrings.akb(), UiStrings.akC(), UiStrings.akc(), UiStrings.akD(), UiStrings.akd(), UiStrings.akE(), UiStrings.ake(), UiStrings.akF(), UiStrings.akf(), UiStrings.akG()})
        Me.ComboBox24.Location = New System.Drawing.Point(189, 31)
        Me.ComboBox24.Name = UiStrings.akg()
        Me.ComboBox24.Size = New System.Drawing.Size(55, 22)
        Me.ComboBox24.TabIndex = 99
        '
        'ComboBox23
        '
        Me.ComboBox23.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox23.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboBox23.FormattingEnabled = True
        Me.ComboBox23.Items.AddRange(New Object() {UiStrings.Hu(), UiStrings.Hv(), UiStrings.KI(), UiStrings.pX(), UiStrings.px(), UiStrings.pY(), UiStrings.py(), UiStrings.pZ(), UiStrings.ol(), UiStrings.pz(), UiStrings.QA(), UiStrings.Qa(), UiStrings.QB(), UiStrings.nf(), UiStrings.Qb(), UiStrings.QC(), UiStrings.Qc(), UiStrings.QD(), UiStrings.Qd()})
        Me.ComboBox23.Location = New System.Drawing.Point(248, 31)
        Me.ComboBox23.Name = UiStrings.akH()
        Me.ComboBox23.Size = New System.Drawing.Size(49, 22)
        Me.ComboBox23.TabIndex = 102
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(11, 95)
        Me.Label21.Name = UiStrings.akh()
        Me.Label21.Size = New System.Drawing.Size(316, 13)
        Me.Label21.TabIndex = 89
        Me.Label21.Text = UiStrings.aKy()
        '
        'CheckSokakCikisi
        '
        Me.CheckSokakCikisi.AutoSize = True
        Me.CheckSokakCikisi.Font = New System.Drawing.Font(UiStrings.qy(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckSokakCikisi.Location = New System.Drawing.Point(166, 74)
        Me.CheckSokakCikisi.Name = UiStrings.akI()
        Me.CheckSokakCikisi.Size = New System.Drawing.Size(102, 18)
        Me.CheckSokakCikisi.TabIndex = 0
        Me.CheckSokakCikisi.Text = UiStrings.aki()
        Me.CheckSokakCikisi.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(17, 73)
        Me.Label9.Name = UiStrings.akJ()
        Me.Label9.Size = New System.Drawing.Size(64, 14)
        Me.Label9.TabIndex = 109
        Me.Label9.Text = UiStrings.akj()
        '
        'PanelCikisKablolari
        '
        Me.PanelCikisKablolari.AutoScroll = True
        Me.PanelCikisKablolari.AutoScrollMinSize = New System.Drawing.Size(0, 100)
        Me.PanelCikisKablolari.BackColor = System.Drawing.Color.White
        Me.PanelCikisKablolari.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCikisKablolari.Location = New System.Drawing.Point(9, 111)
        Me.PanelCikisKablolari.Name = UiStrings.akK()
        Me.PanelCikisKablolari.Size = New System.Drawing.Size(310, 278)
        Me.PanelCikisKablolari.TabIndex = 115
        '
        'ComboCikisSayisi
        '
        Me.ComboCikisSayisi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCikisSayisi.FormattingEnabled = True
        Me.ComboCikisSayisi.Items.AddRange(New Object() {UiStrings.Bx(), UiStrings.HV(), UiStrings.Hv(), UiStrings.HW(), UiStrings.pU(), UiStrings.pu(), UiStrings.hH(), UiStrings.KI(), UiStrings.pV(), UiStrings.pv()})
        Me.ComboCikisSayisi.Location = New System.Drawing.Point(87, 72)
        Me.ComboCikisSayisi.Name = UiStrings.akk()
        Me.ComboCikisSayisi.Size = New System.Drawing.Size(64, 22)
        Me.ComboCikisSayisi.TabIndex = 116
        '
        'OkButton
        '
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OkButton.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.OkButton.Image = Global.App.Symbols.ResourceAccessor.Image002()
        Me.OkButton.Location = New System.Drawing.Point(172, 440)
        Me.OkButton.Name = UiStrings.os()
        Me.OkButton.Size = New System.Drawing.Size(79, 27)
        Me.OkButton.TabIndex = 43
        Me.OkButton.Text = UiStrings.akL()
        Me.OkButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CancelButton.Image = Global.App.Symbols.ResourceAccessor.Image017()
        Me.CancelButton.Location = New System.Drawing.Point(257, 440)
        Me.CancelButton.Name = UiStrings.[or]()
        Me.CancelButton.Size = New System.Drawing.Size(79, 27)
        Me.CancelButton.TabIndex = 44
        Me.CancelButton.Text = UiStrings.akl()
        Me.CancelButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'ButtonResetCommand
        '
        Me.ButtonResetCommand.Image = CType(resources.GetObject(UiStrings.akM()), System.Drawing.Image)
        Me.ButtonResetCommand.Location = New System.Drawing.Point(13, 436)
        Me.ButtonResetCommand.Name = UiStrings.akm()
        Me.ButtonResetCommand.Size = New System.Drawing.Size(31, 27)
        Me.ButtonResetCommand.TabIndex = 46
        Me.ButtonResetCommand.UseVisualStyleBackColor = True
        '
        'ButtonTemplateDirek
        '
        Me.ButtonTemplateDirek.Image = CType(resources.GetObject(UiStrings.akN()), System.Drawing.Image)
        Me.ButtonTemplateDirek.Location = New System.Drawing.Point(50, 439)
        Me.ButtonTemplateDirek.Name = UiStrings.akn()
        Me.ButtonTemplateDirek.Size = New System.Drawing.Size(23, 20)
        Me.ButtonTemplateDirek.TabIndex = 48
        Me.ButtonTemplateDirek.UseVisualStyleBackColor = True
        Me.ButtonTemplateDirek.Visible = False
        '
        'ButtonTemplate
        '
        Me.ButtonTemplate.Image = CType(resources.GetObject(UiStrings.akO()), System.Drawing.Image)
        Me.ButtonTemplate.Location = New System.Drawing.Point(50, 457)
        Me.ButtonTemplate.Name = UiStrings.ako()
        Me.ButtonTemplate.Size = New System.Drawing.Size(23, 20)
        Me.ButtonTemplate.TabIndex = 49
        Me.ButtonTemplate.UseVisualStyleBackColor = True
        Me.ButtonTemplate.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KopyalaToolStripMenuItem, Me.YapistirToolStripMenuItem, Me.ToolStripMenuItem1, Me.SilToolStripMenuItem})
        Me.ContextMenuStrip1.Name = UiStrings.akP()
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(117, 76)
        '
        'KopyalaToolStripMenuItem
        '
        Me.KopyalaToolStripMenuItem.Image = CType(resources.GetObject(UiStrings.akp()), System.Drawing.Image)
        Me.KopyalaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.KopyalaToolStripMenuItem.Name = UiStrings.akQ()
        Me.KopyalaToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.KopyalaToolStripMenuItem.Text = UiStrings.akq()
        '
        'YapistirToolStripMenuItem
        '
        Me.YapistirToolStripMenuItem.Image = CType(resources.GetObject(UiStrings.akR()), System.Drawing.Image)
        Me.YapistirToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.YapistirToolStripMenuItem.Name = UiStrings.akr()
        Me.YapistirToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.YapistirToolStripMenuItem.Text = UiStrings.akS()
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = UiStrings.aks()
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(113, 6)
        '
        'SilToolStripMenuItem
        '
        Me.SilToolStripMenuItem.Image = CType(resources.GetObject(UiStrings.akT()), System.Drawing.Image)
        Me.SilToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SilToolStripMenuItem.Name = UiStrings.akt()
        Me.SilToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.SilToolStripMenuItem.Text = UiStrings.akU()
        '
        'DirekProperty
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(339, 476)
        Me.ControlBox = False
        Me.Controls.Add(Me.AutoTipCheck)
        Me.Controls.Add(Me.ButtonTemplate)
        Me.Controls.Add(Me.ButtonTemplateDirek)
        Me.Controls.Add(Me.ButtonResetCommand)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.MainTabControl)
        Me.Controls.Add(Me.OkButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = UiStrings.aku()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = UiStrings.HT()
        Me.TraversTab.ResumeLayout(False)
        Me.TraversTab.PerformLayout()
        Me.DirekTab.ResumeLayout(False)
        Me.GroupPanoTopluGuc.ResumeLayout(False)
        Me.GroupPanoTopluGuc.PerformLayout()
        Me.DirekTypeGroup.ResumeLayout(False)
        Me.DirekTypeGroup.PerformLayout()
        CType(Me.PicturePano, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupArmaturAci.ResumeLayout(False)
        Me.GroupArmaturAci.PerformLayout()
        Me.GroupMuf.ResumeLayout(False)
        Me.GroupMuf.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBoxKabloPayi.ResumeLayout(False)
        Me.GroupBoxKabloPayi.PerformLayout()
        Me.GroupMulkiyet.ResumeLayout(False)
        Me.GroupMulkiyet.PerformLayout()
        Me.GroupBoxDurdurucu.ResumeLayout(False)
        Me.GroupBoxDurdurucu.PerformLayout()
        Me.GroupIzolatorTertibi.ResumeLayout(False)
        Me.GroupBoxBuzYukuBolge.ResumeLayout(False)
        Me.GroupBoxAgTravers.ResumeLayout(False)
        Me.GroupBoxAgTravers.PerformLayout()
        Me.PotansGroup.ResumeLayout(False)
        Me.PotansGroup.PerformLayout()
        Me.SectionalizerGroup.ResumeLayout(False)
        Me.SectionalizerGroup.PerformLayout()
        Me.GroupNot.ResumeLayout(False)
        Me.FacilityStatusGroup.ResumeLayout(False)
        Me.GroupBoxGenel.ResumeLayout(False)
        Me.MainTabControl.ResumeLayout(False)
        Me.TrafoTab.ResumeLayout(False)
        Me.TrafoTab.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TechnicalGroup.ResumeLayout(False)
        Me.TechnicalGroup.PerformLayout()
        Me.LoadGroup.ResumeLayout(False)
        Me.LoadGroup.PerformLayout()
        Me.TabSalt.ResumeLayout(False)
        Me.TabSalt.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
