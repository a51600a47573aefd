Imports ProjectText

Namespace EnhProfil
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BaslikForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NeighborhoodTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DistrictCombo = New System.Windows.Forms.ComboBox()
        Me.ProvinceCombo = New System.Windows.Forms.ComboBox()
        Me.ProjectNameTextBox = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DesignerNameTextBox = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NoteTextBox = New System.Windows.Forms.TextBox()
        Me.YearTextBox = New System.Windows.Forms.TextBox()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CompanyTaxOfficeTextBox = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CompanyTaxNoTextBox = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CompanyContactTextBox = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CompanyAddressTextBox = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CompanyTextBox = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ControlUnitTextBox = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ControlInstitutionCombo = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ProjectNoTextBox = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.DesignerTitleTextBox = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.DesignerRoomNoTextBox = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.DesignerChamberNoTextBox = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ElectricalEngineerChamberNoTextBox = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ElectricalEngineerRoomNoTextBox = New System.Windows.Forms.TextBox()
        Me.ElectricalEngineerTitleTextBox = New System.Windows.Forms.TextBox()
        Me.ElectricalEngineerNameTextBox = New System.Windows.Forms.TextBox()
        Me.MapEngineerChamberNoTextBox = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.MapEngineerRoomNoTextBox = New System.Windows.Forms.TextBox()
        Me.MapEngineerTitleTextBox = New System.Windows.Forms.TextBox()
        Me.MapEngineerNameTextBox = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BrowseLogoButton = New System.Windows.Forms.Button()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ApproverInstitutionCombo = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ApproverUnitTextBox = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GalvanizedSteelCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.InsulatorMaterialCombo = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.RegionTemplateCombo = New System.Windows.Forms.ComboBox()
        Me.ProjectTypeCombo = New System.Windows.Forms.ComboBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.VerticalScaleCombo = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.HorizontalScaleCombo = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label1.Location = New System.Drawing.Point(51, 82)
        Me.Label1.Name = TextResources.bP()
        Me.Label1.Size = New System.Drawing.Size(23, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = TextResources.bp()
        '
        'NeighborhoodTextBox
        '
        Me.NeighborhoodTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.NeighborhoodTextBox.Location = New System.Drawing.Point(77, 130)
        Me.NeighborhoodTextBox.Name = TextResources.bQ()
        Me.NeighborhoodTextBox.Size = New System.Drawing.Size(218, 21)
        Me.NeighborhoodTextBox.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 133)
        Me.Label3.Name = TextResources.bq()
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = TextResources.bR()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label2.Location = New System.Drawing.Point(35, 109)
        Me.Label2.Name = TextResources.br()
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = TextResources.bS()
        '
        'DistrictCombo
        '
        Me.DistrictCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DistrictCombo.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DistrictCombo.FormattingEnabled = True
        Me.DistrictCombo.Location = New System.Drawing.Point(76, 106)
        Me.DistrictCombo.Name = TextResources.bs()
        Me.DistrictCombo.Size = New System.Drawing.Size(218, 21)
        Me.DistrictCombo.TabIndex = 2
        '
        'ProvinceCombo
        '
        Me.ProvinceCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProvinceCombo.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ProvinceCombo.FormattingEnabled = True
        Me.ProvinceCombo.Location = New System.Drawing.Point(77, 79)
        Me.ProvinceCombo.Name = TextResources.bT()
        Me.ProvinceCombo.Size = New System.Drawing.Size(217, 21)
        Me.ProvinceCombo.TabIndex = 1
        '
        'ProjectNameTextBox
        '
        Me.ProjectNameTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ProjectNameTextBox.Location = New System.Drawing.Point(77, 17)
        Me.ProjectNameTextBox.Name = TextResources.bt()
        Me.ProjectNameTextBox.Size = New System.Drawing.Size(216, 21)
        Me.ProjectNameTextBox.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 24)
        Me.Label4.Name = TextResources.bU()
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = TextResources.bu()
        '
        'DesignerNameTextBox
        '
        Me.DesignerNameTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DesignerNameTextBox.Location = New System.Drawing.Point(92, 114)
        Me.DesignerNameTextBox.Name = TextResources.bV()
        Me.DesignerNameTextBox.Size = New System.Drawing.Size(95, 21)
        Me.DesignerNameTextBox.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label5.Location = New System.Drawing.Point(99, 96)
        Me.Label5.Name = TextResources.bv()
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = TextResources.bW()
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label6.Location = New System.Drawing.Point(41, 114)
        Me.Label6.Name = TextResources.bw()
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = TextResources.bX()
        '
        'NoteTextBox
        '
        Me.NoteTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.NoteTextBox.Location = New System.Drawing.Point(76, 43)
        Me.NoteTextBox.Multiline = True
        Me.NoteTextBox.Name = TextResources.bx()
        Me.NoteTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NoteTextBox.Size = New System.Drawing.Size(217, 32)
        Me.NoteTextBox.TabIndex = 13
        '
        'YearTextBox
        '
        Me.YearTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.YearTextBox.Location = New System.Drawing.Point(236, 59)
        Me.YearTextBox.Name = TextResources.bY()
        Me.YearTextBox.Size = New System.Drawing.Size(123, 21)
        Me.YearTextBox.TabIndex = 6
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(624, 501)
        Me.SaveButton.Name = TextResources.by()
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 10
        Me.SaveButton.Text = TextResources.bZ()
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(543, 501)
        Me.CancelButton.Name = TextResources.bz()
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 11
        Me.CancelButton.Text = TextResources.CA()
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.White
        Me.GroupBox4.Controls.Add(Me.CompanyTaxOfficeTextBox)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.CompanyTaxNoTextBox)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.CompanyContactTextBox)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.CompanyAddressTextBox)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.CompanyTextBox)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(326, 119)
        Me.GroupBox4.Name = TextResources.Ca()
        Me.GroupBox4.Size = New System.Drawing.Size(373, 157)
        Me.GroupBox4.TabIndex = 12
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = TextResources.CB()
        '
        'CompanyTaxOfficeTextBox
        '
        Me.CompanyTaxOfficeTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CompanyTaxOfficeTextBox.Location = New System.Drawing.Point(144, 124)
        Me.CompanyTaxOfficeTextBox.Name = TextResources.Cb()
        Me.CompanyTaxOfficeTextBox.Size = New System.Drawing.Size(219, 21)
        Me.CompanyTaxOfficeTextBox.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label10.Location = New System.Drawing.Point(55, 126)
        Me.Label10.Name = TextResources.CC()
        Me.Label10.Size = New System.Drawing.Size(85, 13)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = TextResources.Cc()
        '
        'CompanyTaxNoTextBox
        '
        Me.CompanyTaxNoTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CompanyTaxNoTextBox.Location = New System.Drawing.Point(144, 98)
        Me.CompanyTaxNoTextBox.Name = TextResources.CD()
        Me.CompanyTaxNoTextBox.Size = New System.Drawing.Size(219, 21)
        Me.CompanyTaxNoTextBox.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label9.Location = New System.Drawing.Point(78, 100)
        Me.Label9.Name = TextResources.Cd()
        Me.Label9.Size = New System.Drawing.Size(60, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = TextResources.CE()
        '
        'CompanyContactTextBox
        '
        Me.CompanyContactTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CompanyContactTextBox.Location = New System.Drawing.Point(144, 72)
        Me.CompanyContactTextBox.Name = TextResources.Ce()
        Me.CompanyContactTextBox.Size = New System.Drawing.Size(219, 21)
        Me.CompanyContactTextBox.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label8.Location = New System.Drawing.Point(10, 74)
        Me.Label8.Name = TextResources.CF()
        Me.Label8.Size = New System.Drawing.Size(127, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = TextResources.Cf()
        '
        'CompanyAddressTextBox
        '
        Me.CompanyAddressTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CompanyAddressTextBox.Location = New System.Drawing.Point(144, 46)
        Me.CompanyAddressTextBox.Name = TextResources.CG()
        Me.CompanyAddressTextBox.Size = New System.Drawing.Size(219, 21)
        Me.CompanyAddressTextBox.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label7.Location = New System.Drawing.Point(81, 48)
        Me.Label7.Name = TextResources.Cg()
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = TextResources.CH()
        '
        'CompanyTextBox
        '
        Me.CompanyTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CompanyTextBox.Location = New System.Drawing.Point(144, 20)
        Me.CompanyTextBox.Name = TextResources.Ch()
        Me.CompanyTextBox.Size = New System.Drawing.Size(219, 21)
        Me.CompanyTextBox.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label11.Location = New System.Drawing.Point(64, 22)
        Me.Label11.Name = TextResources.CI()
        Me.Label11.Size = New System.Drawing.Size(74, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = TextResources.Ci()
        '
        'ControlUnitTextBox
        '
        Me.ControlUnitTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ControlUnitTextBox.Location = New System.Drawing.Point(77, 50)
        Me.ControlUnitTextBox.Name = TextResources.CJ()
        Me.ControlUnitTextBox.Size = New System.Drawing.Size(216, 21)
        Me.ControlUnitTextBox.TabIndex = 20
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label14.Location = New System.Drawing.Point(19, 53)
        Me.Label14.Name = TextResources.Cj()
        Me.Label14.Size = New System.Drawing.Size(45, 13)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = TextResources.CK()
        '
        'ControlInstitutionCombo
        '
        Me.ControlInstitutionCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ControlInstitutionCombo.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ControlInstitutionCombo.FormattingEnabled = True
        Me.ControlInstitutionCombo.Items.AddRange(New Object() {TextResources.Ck(), TextResources.CL(), TextResources.Cl(), TextResources.CM(), TextResources.Cm(), TextResources.CN(), TextResources.Cn(), TextResources.CO(), TextResources.Co(), TextResources.CP(), TextResources.Cp(), TextResources.CQ(), TextResources.Cq(), TextResources.CR(), TextResources.Cr(), TextResources.CS(), TextResources.Cs(), TextResources.CT(), TextResources.Ct(), TextResources.CU(), TextResources.Cu(), TextResources.CV()})
        Me.ControlInstitutionCombo.Location = New System.Drawing.Point(77, 23)
        Me.ControlInstitutionCombo.Name = TextResources.Cv()
        Me.ControlInstitutionCombo.Size = New System.Drawing.Size(216, 21)
        Me.ControlInstitutionCombo.TabIndex = 18
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label15.Location = New System.Drawing.Point(30, 26)
        Me.Label15.Name = TextResources.CW()
        Me.Label15.Size = New System.Drawing.Size(34, 13)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = TextResources.Cw()
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label16.Location = New System.Drawing.Point(9, 62)
        Me.Label16.Name = TextResources.CX()
        Me.Label16.Size = New System.Drawing.Size(65, 13)
        Me.Label16.TabIndex = 21
        Me.Label16.Text = TextResources.Cx()
        '
        'ProjectNoTextBox
        '
        Me.ProjectNoTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ProjectNoTextBox.Location = New System.Drawing.Point(236, 33)
        Me.ProjectNoTextBox.Name = TextResources.CY()
        Me.ProjectNoTextBox.Size = New System.Drawing.Size(122, 21)
        Me.ProjectNoTextBox.TabIndex = 23
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label17.Location = New System.Drawing.Point(141, 40)
        Me.Label17.Name = TextResources.Cy()
        Me.Label17.Size = New System.Drawing.Size(69, 13)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = TextResources.CZ()
        '
        'DesignerTitleTextBox
        '
        Me.DesignerTitleTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DesignerTitleTextBox.Location = New System.Drawing.Point(193, 115)
        Me.DesignerTitleTextBox.Name = TextResources.Cz()
        Me.DesignerTitleTextBox.Size = New System.Drawing.Size(66, 21)
        Me.DesignerTitleTextBox.TabIndex = 25
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label18.Location = New System.Drawing.Point(189, 97)
        Me.Label18.Name = TextResources.cA()
        Me.Label18.Size = New System.Drawing.Size(52, 13)
        Me.Label18.TabIndex = 24
        Me.Label18.Text = TextResources.ca()
        '
        'DesignerRoomNoTextBox
        '
        Me.DesignerRoomNoTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DesignerRoomNoTextBox.Location = New System.Drawing.Point(264, 115)
        Me.DesignerRoomNoTextBox.Name = TextResources.cB()
        Me.DesignerRoomNoTextBox.Size = New System.Drawing.Size(45, 21)
        Me.DesignerRoomNoTextBox.TabIndex = 27
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label19.Location = New System.Drawing.Point(255, 97)
        Me.Label19.Name = TextResources.cb()
        Me.Label19.Size = New System.Drawing.Size(54, 13)
        Me.Label19.TabIndex = 26
        Me.Label19.Text = TextResources.cC()
        '
        'DesignerChamberNoTextBox
        '
        Me.DesignerChamberNoTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DesignerChamberNoTextBox.Location = New System.Drawing.Point(315, 115)
        Me.DesignerChamberNoTextBox.Name = TextResources.cc()
        Me.DesignerChamberNoTextBox.Size = New System.Drawing.Size(44, 21)
        Me.DesignerChamberNoTextBox.TabIndex = 29
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label20.Location = New System.Drawing.Point(305, 97)
        Me.Label20.Name = TextResources.cD()
        Me.Label20.Size = New System.Drawing.Size(54, 13)
        Me.Label20.TabIndex = 28
        Me.Label20.Text = TextResources.cd()
        '
        'ElectricalEngineerChamberNoTextBox
        '
        Me.ElectricalEngineerChamberNoTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ElectricalEngineerChamberNoTextBox.Location = New System.Drawing.Point(315, 141)
        Me.ElectricalEngineerChamberNoTextBox.Name = TextResources.cE()
        Me.ElectricalEngineerChamberNoTextBox.Size = New System.Drawing.Size(44, 21)
        Me.ElectricalEngineerChamberNoTextBox.TabIndex = 34
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label21.Location = New System.Drawing.Point(15, 140)
        Me.Label21.Name = TextResources.ce()
        Me.Label21.Size = New System.Drawing.Size(65, 13)
        Me.Label21.TabIndex = 31
        Me.Label21.Text = TextResources.cF()
        '
        'ElectricalEngineerRoomNoTextBox
        '
        Me.ElectricalEngineerRoomNoTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ElectricalEngineerRoomNoTextBox.Location = New System.Drawing.Point(264, 141)
        Me.ElectricalEngineerRoomNoTextBox.Name = TextResources.cf()
        Me.ElectricalEngineerRoomNoTextBox.Size = New System.Drawing.Size(45, 21)
        Me.ElectricalEngineerRoomNoTextBox.TabIndex = 33
        '
        'ElectricalEngineerTitleTextBox
        '
        Me.ElectricalEngineerTitleTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ElectricalEngineerTitleTextBox.Location = New System.Drawing.Point(193, 141)
        Me.ElectricalEngineerTitleTextBox.Name = TextResources.cG()
        Me.ElectricalEngineerTitleTextBox.Size = New System.Drawing.Size(66, 21)
        Me.ElectricalEngineerTitleTextBox.TabIndex = 32
        '
        'ElectricalEngineerNameTextBox
        '
        Me.ElectricalEngineerNameTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ElectricalEngineerNameTextBox.Location = New System.Drawing.Point(92, 140)
        Me.ElectricalEngineerNameTextBox.Name = TextResources.cg()
        Me.ElectricalEngineerNameTextBox.Size = New System.Drawing.Size(95, 21)
        Me.ElectricalEngineerNameTextBox.TabIndex = 30
        '
        'MapEngineerChamberNoTextBox
        '
        Me.MapEngineerChamberNoTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MapEngineerChamberNoTextBox.Location = New System.Drawing.Point(315, 167)
        Me.MapEngineerChamberNoTextBox.Name = TextResources.cH()
        Me.MapEngineerChamberNoTextBox.Size = New System.Drawing.Size(44, 21)
        Me.MapEngineerChamberNoTextBox.TabIndex = 39
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label22.Location = New System.Drawing.Point(12, 166)
        Me.Label22.Name = TextResources.ch()
        Me.Label22.Size = New System.Drawing.Size(68, 13)
        Me.Label22.TabIndex = 36
        Me.Label22.Text = TextResources.cI()
        '
        'MapEngineerRoomNoTextBox
        '
        Me.MapEngineerRoomNoTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MapEngineerRoomNoTextBox.Location = New System.Drawing.Point(264, 167)
        Me.MapEngineerRoomNoTextBox.Name = TextResources.ci()
        Me.MapEngineerRoomNoTextBox.Size = New System.Drawing.Size(45, 21)
        Me.MapEngineerRoomNoTextBox.TabIndex = 38
        '
        'MapEngineerTitleTextBox
        '
        Me.MapEngineerTitleTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MapEngineerTitleTextBox.Location = New System.Drawing.Point(193, 167)
        Me.MapEngineerTitleTextBox.Name = TextResources.cJ()
        Me.MapEngineerTitleTextBox.Size = New System.Drawing.Size(66, 21)
        Me.MapEngineerTitleTextBox.TabIndex = 37
        '
        'MapEngineerNameTextBox
        '
        Me.MapEngineerNameTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MapEngineerNameTextBox.Location = New System.Drawing.Point(92, 166)
        Me.MapEngineerNameTextBox.Name = TextResources.cj()
        Me.MapEngineerNameTextBox.Size = New System.Drawing.Size(95, 21)
        Me.MapEngineerNameTextBox.TabIndex = 35
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label23.Location = New System.Drawing.Point(162, 66)
        Me.Label23.Name = TextResources.cK()
        Me.Label23.Size = New System.Drawing.Size(47, 13)
        Me.Label23.TabIndex = 40
        Me.Label23.Text = TextResources.ck()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.BrowseLogoButton)
        Me.GroupBox1.Controls.Add(Me.LogoPictureBox)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.DesignerNameTextBox)
        Me.GroupBox1.Controls.Add(Me.YearTextBox)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.MapEngineerChamberNoTextBox)
        Me.GroupBox1.Controls.Add(Me.ProjectNoTextBox)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.MapEngineerRoomNoTextBox)
        Me.GroupBox1.Controls.Add(Me.DesignerTitleTextBox)
        Me.GroupBox1.Controls.Add(Me.MapEngineerTitleTextBox)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.MapEngineerNameTextBox)
        Me.GroupBox1.Controls.Add(Me.DesignerRoomNoTextBox)
        Me.GroupBox1.Controls.Add(Me.ElectricalEngineerChamberNoTextBox)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.ElectricalEngineerRoomNoTextBox)
        Me.GroupBox1.Controls.Add(Me.DesignerChamberNoTextBox)
        Me.GroupBox1.Controls.Add(Me.ElectricalEngineerTitleTextBox)
        Me.GroupBox1.Controls.Add(Me.ElectricalEngineerNameTextBox)
        Me.GroupBox1.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(326, 288)
        Me.GroupBox1.Name = TextResources.cL()
        Me.GroupBox1.Size = New System.Drawing.Size(373, 197)
        Me.GroupBox1.TabIndex = 41
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = TextResources.cl()
        '
        'BrowseLogoButton
        '
        Me.BrowseLogoButton.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BrowseLogoButton.Location = New System.Drawing.Point(6, 80)
        Me.BrowseLogoButton.Name = TextResources.cM()
        Me.BrowseLogoButton.Size = New System.Drawing.Size(51, 23)
        Me.BrowseLogoButton.TabIndex = 42
        Me.BrowseLogoButton.Text = TextResources.cm()
        Me.BrowseLogoButton.UseVisualStyleBackColor = True
        Me.BrowseLogoButton.Visible = False
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LogoPictureBox.Location = New System.Drawing.Point(6, 33)
        Me.LogoPictureBox.Name = TextResources.cN()
        Me.LogoPictureBox.Size = New System.Drawing.Size(51, 46)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LogoPictureBox.TabIndex = 41
        Me.LogoPictureBox.TabStop = False
        Me.LogoPictureBox.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.ProjectNameTextBox)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.ProvinceCombo)
        Me.GroupBox2.Controls.Add(Me.NoteTextBox)
        Me.GroupBox2.Controls.Add(Me.DistrictCombo)
        Me.GroupBox2.Controls.Add(Me.NeighborhoodTextBox)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 119)
        Me.GroupBox2.Name = TextResources.cn()
        Me.GroupBox2.Size = New System.Drawing.Size(308, 163)
        Me.GroupBox2.TabIndex = 42
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = TextResources.cO()
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.ControlInstitutionCombo)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.ControlUnitTextBox)
        Me.GroupBox3.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(12, 372)
        Me.GroupBox3.Name = TextResources.co()
        Me.GroupBox3.Size = New System.Drawing.Size(308, 109)
        Me.GroupBox3.TabIndex = 43
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = TextResources.cP()
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.White
        Me.GroupBox5.Controls.Add(Me.ApproverInstitutionCombo)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.ApproverUnitTextBox)
        Me.GroupBox5.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(12, 288)
        Me.GroupBox5.Name = TextResources.cp()
        Me.GroupBox5.Size = New System.Drawing.Size(308, 78)
        Me.GroupBox5.TabIndex = 44
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = TextResources.cQ()
        '
        'ApproverInstitutionCombo
        '
        Me.ApproverInstitutionCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ApproverInstitutionCombo.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ApproverInstitutionCombo.FormattingEnabled = True
        Me.ApproverInstitutionCombo.Items.AddRange(New Object() {TextResources.Ck(), TextResources.CL(), TextResources.Cl(), TextResources.CM(), TextResources.Cm(), TextResources.CN(), TextResources.Cn(), TextResources.CO(), TextResources.Co(), TextResources.CP(), TextResources.Cp(), TextResources.CQ(), TextResources.Cq(), TextResources.CR(), TextResources.Cr(), TextResources.CS(), TextResources.Cs(), TextResources.CT(), TextResources.Ct(), TextResources.CU(), TextResources.Cu(), TextResources.CV()})
        Me.ApproverInstitutionCombo.Location = New System.Drawing.Point(78, 20)
        Me.ApproverInstitutionCombo.Name = TextResources.cq()
        Me.ApproverInstitutionCombo.Size = New System.Drawing.Size(217, 21)
        Me.ApproverInstitutionCombo.TabIndex = 18
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label12.Location = New System.Drawing.Point(35, 24)
        Me.Label12.Name = TextResources.cR()
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = TextResources.Cw()
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label13.Location = New System.Drawing.Point(24, 51)
        Me.Label13.Name = TextResources.cr()
        Me.Label13.Size = New System.Drawing.Size(45, 13)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = TextResources.CK()
        '
        'ApproverUnitTextBox
        '
        Me.ApproverUnitTextBox.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ApproverUnitTextBox.Location = New System.Drawing.Point(78, 47)
        Me.ApproverUnitTextBox.Name = TextResources.cS()
        Me.ApproverUnitTextBox.Size = New System.Drawing.Size(217, 21)
        Me.ApproverUnitTextBox.TabIndex = 20
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.GalvanizedSteelCheckBox)
        Me.GroupBox6.Controls.Add(Me.Label28)
        Me.GroupBox6.Controls.Add(Me.InsulatorMaterialCombo)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Controls.Add(Me.Label26)
        Me.GroupBox6.Controls.Add(Me.RegionTemplateCombo)
        Me.GroupBox6.Controls.Add(Me.ProjectTypeCombo)
        Me.GroupBox6.Font = New System.Drawing.Font(TextResources.cs(), 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox6.Name = TextResources.cT()
        Me.GroupBox6.Size = New System.Drawing.Size(501, 101)
        Me.GroupBox6.TabIndex = 45
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = TextResources.ct()
        '
        'GalvanizedSteelCheckBox
        '
        Me.GalvanizedSteelCheckBox.AutoSize = True
        Me.GalvanizedSteelCheckBox.Enabled = False
        Me.GalvanizedSteelCheckBox.Location = New System.Drawing.Point(203, 77)
        Me.GalvanizedSteelCheckBox.Name = TextResources.cU()
        Me.GalvanizedSteelCheckBox.Size = New System.Drawing.Size(235, 17)
        Me.GalvanizedSteelCheckBox.TabIndex = 5
        Me.GalvanizedSteelCheckBox.Text = TextResources.cu()
        Me.GalvanizedSteelCheckBox.UseVisualStyleBackColor = True
        Me.GalvanizedSteelCheckBox.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font(TextResources.cs(), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label28.Location = New System.Drawing.Point(7, 77)
        Me.Label28.Name = TextResources.cV()
        Me.Label28.Size = New System.Drawing.Size(64, 13)
        Me.Label28.TabIndex = 4
        Me.Label28.Text = TextResources.cv()
        '
        'InsulatorMaterialCombo
        '
        Me.InsulatorMaterialCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.InsulatorMaterialCombo.Font = New System.Drawing.Font(TextResources.cs(), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.InsulatorMaterialCombo.FormattingEnabled = True
        Me.InsulatorMaterialCombo.Items.AddRange(New Object() {TextResources.cW(), TextResources.cw()})
        Me.InsulatorMaterialCombo.Location = New System.Drawing.Point(77, 74)
        Me.InsulatorMaterialCombo.Name = TextResources.cX()
        Me.InsulatorMaterialCombo.Size = New System.Drawing.Size(106, 21)
        Me.InsulatorMaterialCombo.TabIndex = 3
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font(TextResources.cs(), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label27.Location = New System.Drawing.Point(34, 49)
        Me.Label27.Name = TextResources.cx()
        Me.Label27.Size = New System.Drawing.Size(37, 13)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = TextResources.cY()
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font(TextResources.cs(), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label26.Location = New System.Drawing.Point(19, 22)
        Me.Label26.Name = TextResources.cy()
        Me.Label26.Size = New System.Drawing.Size(52, 13)
        Me.Label26.TabIndex = 1
        Me.Label26.Text = TextResources.cZ()
        '
        'RegionTemplateCombo
        '
        Me.RegionTemplateCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RegionTemplateCombo.Font = New System.Drawing.Font(TextResources.cs(), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RegionTemplateCombo.FormattingEnabled = True
        Me.RegionTemplateCombo.Items.AddRange(New Object() {TextResources.cz(), TextResources.DA(), TextResources.Da(), TextResources.DB(), TextResources.Db(), TextResources.DC(), TextResources.Dc(), TextResources.DD(), TextResources.Dd(), TextResources.DE(), TextResources.De(), TextResources.DF(), TextResources.Df(), TextResources.DG(), TextResources.Dg()})
        Me.RegionTemplateCombo.Location = New System.Drawing.Point(77, 46)
        Me.RegionTemplateCombo.Name = TextResources.DH()
        Me.RegionTemplateCombo.Size = New System.Drawing.Size(344, 21)
        Me.RegionTemplateCombo.TabIndex = 0
        '
        'ProjectTypeCombo
        '
        Me.ProjectTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProjectTypeCombo.Font = New System.Drawing.Font(TextResources.cs(), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ProjectTypeCombo.FormattingEnabled = True
        Me.ProjectTypeCombo.Items.AddRange(New Object() {TextResources.Da()})
        Me.ProjectTypeCombo.Location = New System.Drawing.Point(77, 19)
        Me.ProjectTypeCombo.Name = TextResources.Dh()
        Me.ProjectTypeCombo.Size = New System.Drawing.Size(415, 21)
        Me.ProjectTypeCombo.TabIndex = 0
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.White
        Me.GroupBox7.Controls.Add(Me.VerticalScaleCombo)
        Me.GroupBox7.Controls.Add(Me.Label25)
        Me.GroupBox7.Controls.Add(Me.HorizontalScaleCombo)
        Me.GroupBox7.Controls.Add(Me.Label24)
        Me.GroupBox7.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(519, 4)
        Me.GroupBox7.Name = TextResources.DI()
        Me.GroupBox7.Size = New System.Drawing.Size(180, 109)
        Me.GroupBox7.TabIndex = 46
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = TextResources.Di()
        '
        'VerticalScaleCombo
        '
        Me.VerticalScaleCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VerticalScaleCombo.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VerticalScaleCombo.FormattingEnabled = True
        Me.VerticalScaleCombo.Items.AddRange(New Object() {TextResources.DJ(), TextResources.Dj(), TextResources.DK(), TextResources.Dk(), TextResources.DL(), TextResources.Dl()})
        Me.VerticalScaleCombo.Location = New System.Drawing.Point(51, 69)
        Me.VerticalScaleCombo.Name = TextResources.DM()
        Me.VerticalScaleCombo.Size = New System.Drawing.Size(81, 21)
        Me.VerticalScaleCombo.TabIndex = 20
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label25.Location = New System.Drawing.Point(4, 72)
        Me.Label25.Name = TextResources.Dm()
        Me.Label25.Size = New System.Drawing.Size(48, 13)
        Me.Label25.TabIndex = 19
        Me.Label25.Text = TextResources.DN()
        '
        'HorizontalScaleCombo
        '
        Me.HorizontalScaleCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HorizontalScaleCombo.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.HorizontalScaleCombo.FormattingEnabled = True
        Me.HorizontalScaleCombo.Items.AddRange(New Object() {TextResources.DJ(), TextResources.Dn(), TextResources.Dj(), TextResources.[DO](), TextResources.[Do]()})
        Me.HorizontalScaleCombo.Location = New System.Drawing.Point(51, 42)
        Me.HorizontalScaleCombo.Name = TextResources.DP()
        Me.HorizontalScaleCombo.Size = New System.Drawing.Size(81, 21)
        Me.HorizontalScaleCombo.TabIndex = 18
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font(TextResources.bo(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label24.Location = New System.Drawing.Point(4, 45)
        Me.Label24.Name = TextResources.Dp()
        Me.Label24.Size = New System.Drawing.Size(43, 13)
        Me.Label24.TabIndex = 17
        Me.Label24.Text = TextResources.DQ()
        '
        'BaslikForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(710, 533)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Font = New System.Drawing.Font(TextResources.cs(), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = TextResources.Dq()
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = TextResources.Dq()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DistrictCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ProvinceCombo As System.Windows.Forms.ComboBox
    Friend WithEvents NeighborhoodTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ProjectNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DesignerNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents YearTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CompanyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents NoteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CompanyTaxOfficeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CompanyTaxNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CompanyContactTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CompanyAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ControlUnitTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ControlInstitutionCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ProjectNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents DesignerTitleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents DesignerRoomNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents DesignerChamberNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ElectricalEngineerChamberNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ElectricalEngineerRoomNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ElectricalEngineerTitleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ElectricalEngineerNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MapEngineerChamberNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents MapEngineerRoomNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MapEngineerTitleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MapEngineerNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BrowseLogoButton As System.Windows.Forms.Button
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents ApproverInstitutionCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ApproverUnitTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents ProjectTypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents RegionTemplateCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents VerticalScaleCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents HorizontalScaleCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents InsulatorMaterialCombo As System.Windows.Forms.ComboBox
    Friend WithEvents GalvanizedSteelCheckBox As System.Windows.Forms.CheckBox
End Class
End Namespace
