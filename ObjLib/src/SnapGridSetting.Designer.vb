<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SnapGridSetting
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SnapGridSetting))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabGrid = New System.Windows.Forms.TabPage()
        Me.CheckBoxSnapToGridNodes = New System.Windows.Forms.CheckBox()
        Me.CheckBoxShowGrid = New System.Windows.Forms.CheckBox()
        Me.GroupBoxGridSpacing = New System.Windows.Forms.GroupBox()
        Me.LabelGridBoldType = New System.Windows.Forms.Label()
        Me.BoldLineEvery = New System.Windows.Forms.DomainUpDown()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.LabelBoldLineEvery = New System.Windows.Forms.Label()
        Me.LabelGridYSpacing = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.LabelGridType = New System.Windows.Forms.Label()
        Me.LabelGridXSpacing = New System.Windows.Forms.Label()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.GroupBoxSnapSpacing = New System.Windows.Forms.GroupBox()
        Me.LabelSnapYSpacing = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.LabelSnapXSpacing = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TabPolar = New System.Windows.Forms.TabPage()
        Me.GroupBoxPolarAngleMeasurement = New System.Windows.Forms.GroupBox()
        Me.RadioButtonRelativetoLastSegment = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAbsolute = New System.Windows.Forms.RadioButton()
        Me.GroupBoxPolarAngleSetting = New System.Windows.Forms.GroupBox()
        Me.LabelAdditionalAngle = New System.Windows.Forms.CheckBox()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.ButtonNew = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ComboIncreamentAngles = New System.Windows.Forms.ComboBox()
        Me.LabelIncreamentAngle = New System.Windows.Forms.Label()
        Me.CheckBoxPolarTrackingOn = New System.Windows.Forms.CheckBox()
        Me.TabSnap = New System.Windows.Forms.TabPage()
        Me.ObjectSnapTrackingOn = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonClearAll = New System.Windows.Forms.Button()
        Me.ButtonSelectAll = New System.Windows.Forms.Button()
        Me.CheckEnd = New System.Windows.Forms.CheckBox()
        Me.CheckParallel = New System.Windows.Forms.CheckBox()
        Me.CheckApparent = New System.Windows.Forms.CheckBox()
        Me.CheckTangent = New System.Windows.Forms.CheckBox()
        Me.CheckPerpendicular = New System.Windows.Forms.CheckBox()
        Me.CheckExtention = New System.Windows.Forms.CheckBox()
        Me.checkQuadrant = New System.Windows.Forms.CheckBox()
        Me.CheckNearest = New System.Windows.Forms.CheckBox()
        Me.CheckInsertion = New System.Windows.Forms.CheckBox()
        Me.CheckIntersection = New System.Windows.Forms.CheckBox()
        Me.CheckNode = New System.Windows.Forms.CheckBox()
        Me.CheckCenter = New System.Windows.Forms.CheckBox()
        Me.CheckMid = New System.Windows.Forms.CheckBox()
        Me.CheckObjectSnapOn = New System.Windows.Forms.CheckBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabGrid.SuspendLayout()
        Me.GroupBoxGridSpacing.SuspendLayout()
        Me.GroupBoxSnapSpacing.SuspendLayout()
        Me.TabPolar.SuspendLayout()
        Me.GroupBoxPolarAngleMeasurement.SuspendLayout()
        Me.GroupBoxPolarAngleSetting.SuspendLayout()
        Me.TabSnap.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabGrid)
        Me.TabControl1.Controls.Add(Me.TabPolar)
        Me.TabControl1.Controls.Add(Me.TabSnap)
        Me.TabControl1.Location = New System.Drawing.Point(11, 9)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(455, 315)
        Me.TabControl1.TabIndex = 0
        '
        'TabGrid
        '
        Me.TabGrid.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabGrid.Controls.Add(Me.CheckBoxSnapToGridNodes)
        Me.TabGrid.Controls.Add(Me.CheckBoxShowGrid)
        Me.TabGrid.Controls.Add(Me.GroupBoxGridSpacing)
        Me.TabGrid.Controls.Add(Me.GroupBoxSnapSpacing)
        Me.TabGrid.Location = New System.Drawing.Point(4, 22)
        Me.TabGrid.Name = "TabGrid"
        Me.TabGrid.Padding = New System.Windows.Forms.Padding(3)
        Me.TabGrid.Size = New System.Drawing.Size(447, 289)
        Me.TabGrid.TabIndex = 0
        Me.TabGrid.Text = "Snap && Grid"
        '
        'CheckBoxSnapToGridNodes
        '
        Me.CheckBoxSnapToGridNodes.AutoSize = True
        Me.CheckBoxSnapToGridNodes.Location = New System.Drawing.Point(15, 16)
        Me.CheckBoxSnapToGridNodes.Name = "CheckBoxSnapToGridNodes"
        Me.CheckBoxSnapToGridNodes.Size = New System.Drawing.Size(136, 17)
        Me.CheckBoxSnapToGridNodes.TabIndex = 3
        Me.CheckBoxSnapToGridNodes.Text = "Snap To Grid Nodes"
        Me.CheckBoxSnapToGridNodes.UseVisualStyleBackColor = True
        '
        'CheckBoxShowGrid
        '
        Me.CheckBoxShowGrid.AutoSize = True
        Me.CheckBoxShowGrid.Location = New System.Drawing.Point(242, 16)
        Me.CheckBoxShowGrid.Name = "CheckBoxShowGrid"
        Me.CheckBoxShowGrid.Size = New System.Drawing.Size(94, 17)
        Me.CheckBoxShowGrid.TabIndex = 4
        Me.CheckBoxShowGrid.Text = "Show Grid"
        Me.CheckBoxShowGrid.UseVisualStyleBackColor = True
        '
        'GroupBoxGridSpacing
        '
        Me.GroupBoxGridSpacing.Controls.Add(Me.LabelGridBoldType)
        Me.GroupBoxGridSpacing.Controls.Add(Me.BoldLineEvery)
        Me.GroupBoxGridSpacing.Controls.Add(Me.ComboBox4)
        Me.GroupBoxGridSpacing.Controls.Add(Me.LabelBoldLineEvery)
        Me.GroupBoxGridSpacing.Controls.Add(Me.LabelGridYSpacing)
        Me.GroupBoxGridSpacing.Controls.Add(Me.TextBox5)
        Me.GroupBoxGridSpacing.Controls.Add(Me.LabelGridType)
        Me.GroupBoxGridSpacing.Controls.Add(Me.LabelGridXSpacing)
        Me.GroupBoxGridSpacing.Controls.Add(Me.ComboBox3)
        Me.GroupBoxGridSpacing.Controls.Add(Me.TextBox6)
        Me.GroupBoxGridSpacing.Location = New System.Drawing.Point(15, 144)
        Me.GroupBoxGridSpacing.Name = "GroupBoxGridSpacing"
        Me.GroupBoxGridSpacing.Size = New System.Drawing.Size(406, 139)
        Me.GroupBoxGridSpacing.TabIndex = 1
        Me.GroupBoxGridSpacing.TabStop = False
        Me.GroupBoxGridSpacing.Text = "Grid Spacing"
        '
        'LabelGridBoldType
        '
        Me.LabelGridBoldType.AutoSize = True
        Me.LabelGridBoldType.Location = New System.Drawing.Point(195, 77)
        Me.LabelGridBoldType.Name = "LabelGridBoldType"
        Me.LabelGridBoldType.Size = New System.Drawing.Size(54, 13)
        Me.LabelGridBoldType.TabIndex = 12
        Me.LabelGridBoldType.Text = "Bold Type"
        '
        'BoldLineEvery
        '
        Me.BoldLineEvery.Items.Add("30")
        Me.BoldLineEvery.Items.Add("29")
        Me.BoldLineEvery.Items.Add("28")
        Me.BoldLineEvery.Items.Add("27")
        Me.BoldLineEvery.Items.Add("26")
        Me.BoldLineEvery.Items.Add("25")
        Me.BoldLineEvery.Items.Add("24")
        Me.BoldLineEvery.Items.Add("23")
        Me.BoldLineEvery.Items.Add("22")
        Me.BoldLineEvery.Items.Add("21")
        Me.BoldLineEvery.Items.Add("20")
        Me.BoldLineEvery.Items.Add("19")
        Me.BoldLineEvery.Items.Add("18")
        Me.BoldLineEvery.Items.Add("17")
        Me.BoldLineEvery.Items.Add("16")
        Me.BoldLineEvery.Items.Add("15")
        Me.BoldLineEvery.Items.Add("14")
        Me.BoldLineEvery.Items.Add("13")
        Me.BoldLineEvery.Items.Add("12")
        Me.BoldLineEvery.Items.Add("11")
        Me.BoldLineEvery.Items.Add("10")
        Me.BoldLineEvery.Items.Add("9")
        Me.BoldLineEvery.Items.Add("8")
        Me.BoldLineEvery.Items.Add("7")
        Me.BoldLineEvery.Items.Add("6")
        Me.BoldLineEvery.Items.Add("5")
        Me.BoldLineEvery.Items.Add("4")
        Me.BoldLineEvery.Items.Add("3")
        Me.BoldLineEvery.Items.Add("2")
        Me.BoldLineEvery.Items.Add("1")
        Me.BoldLineEvery.Location = New System.Drawing.Point(109, 92)
        Me.BoldLineEvery.Name = "BoldLineEvery"
        Me.BoldLineEvery.Size = New System.Drawing.Size(53, 20)
        Me.BoldLineEvery.TabIndex = 18
        Me.BoldLineEvery.Text = "5"
        Me.BoldLineEvery.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"Square", "Triangular"})
        Me.ComboBox4.Location = New System.Drawing.Point(282, 69)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(106, 21)
        Me.ComboBox4.TabIndex = 11
        '
        'LabelBoldLineEvery
        '
        Me.LabelBoldLineEvery.AutoSize = True
        Me.LabelBoldLineEvery.Location = New System.Drawing.Point(14, 94)
        Me.LabelBoldLineEvery.Name = "LabelBoldLineEvery"
        Me.LabelBoldLineEvery.Size = New System.Drawing.Size(83, 13)
        Me.LabelBoldLineEvery.TabIndex = 17
        Me.LabelBoldLineEvery.Text = "Bold Line Every"
        '
        'LabelGridYSpacing
        '
        Me.LabelGridYSpacing.AutoSize = True
        Me.LabelGridYSpacing.Location = New System.Drawing.Point(14, 68)
        Me.LabelGridYSpacing.Name = "LabelGridYSpacing"
        Me.LabelGridYSpacing.Size = New System.Drawing.Size(79, 13)
        Me.LabelGridYSpacing.TabIndex = 15
        Me.LabelGridYSpacing.Text = "Grid Snap Type"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(109, 68)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(54, 20)
        Me.TextBox5.TabIndex = 14
        Me.TextBox5.Text = "10"
        '
        'LabelGridType
        '
        Me.LabelGridType.AutoSize = True
        Me.LabelGridType.Location = New System.Drawing.Point(195, 42)
        Me.LabelGridType.Name = "LabelGridType"
        Me.LabelGridType.Size = New System.Drawing.Size(34, 13)
        Me.LabelGridType.TabIndex = 10
        Me.LabelGridType.Text = "Angle"
        '
        'LabelGridXSpacing
        '
        Me.LabelGridXSpacing.AutoSize = True
        Me.LabelGridXSpacing.Location = New System.Drawing.Point(14, 42)
        Me.LabelGridXSpacing.Name = "LabelGridXSpacing"
        Me.LabelGridXSpacing.Size = New System.Drawing.Size(79, 13)
        Me.LabelGridXSpacing.TabIndex = 13
        Me.LabelGridXSpacing.Text = "Grid X Spacing"
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"Square", "Triangular"})
        Me.ComboBox3.Location = New System.Drawing.Point(282, 42)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(106, 21)
        Me.ComboBox3.TabIndex = 9
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(109, 42)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(54, 20)
        Me.TextBox6.TabIndex = 12
        Me.TextBox6.Text = "10"
        '
        'GroupBoxSnapSpacing
        '
        Me.GroupBoxSnapSpacing.Controls.Add(Me.LabelSnapYSpacing)
        Me.GroupBoxSnapSpacing.Controls.Add(Me.TextBox2)
        Me.GroupBoxSnapSpacing.Controls.Add(Me.LabelSnapXSpacing)
        Me.GroupBoxSnapSpacing.Controls.Add(Me.TextBox1)
        Me.GroupBoxSnapSpacing.Location = New System.Drawing.Point(15, 47)
        Me.GroupBoxSnapSpacing.Name = "GroupBoxSnapSpacing"
        Me.GroupBoxSnapSpacing.Size = New System.Drawing.Size(406, 88)
        Me.GroupBoxSnapSpacing.TabIndex = 0
        Me.GroupBoxSnapSpacing.TabStop = False
        Me.GroupBoxSnapSpacing.Text = "Snap Spacing"
        '
        'LabelSnapYSpacing
        '
        Me.LabelSnapYSpacing.AutoSize = True
        Me.LabelSnapYSpacing.Location = New System.Drawing.Point(14, 55)
        Me.LabelSnapYSpacing.Name = "LabelSnapYSpacing"
        Me.LabelSnapYSpacing.Size = New System.Drawing.Size(87, 13)
        Me.LabelSnapYSpacing.TabIndex = 9
        Me.LabelSnapYSpacing.Text = "Snap Y Spacing"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(109, 55)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(77, 20)
        Me.TextBox2.TabIndex = 8
        Me.TextBox2.Text = "10"
        '
        'LabelSnapXSpacing
        '
        Me.LabelSnapXSpacing.AutoSize = True
        Me.LabelSnapXSpacing.Location = New System.Drawing.Point(14, 29)
        Me.LabelSnapXSpacing.Name = "LabelSnapXSpacing"
        Me.LabelSnapXSpacing.Size = New System.Drawing.Size(87, 13)
        Me.LabelSnapXSpacing.TabIndex = 7
        Me.LabelSnapXSpacing.Text = "Snap X Spacing"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(109, 29)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(77, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "10"
        '
        'TabPolar
        '
        Me.TabPolar.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPolar.Controls.Add(Me.GroupBoxPolarAngleMeasurement)
        Me.TabPolar.Controls.Add(Me.GroupBoxPolarAngleSetting)
        Me.TabPolar.Controls.Add(Me.CheckBoxPolarTrackingOn)
        Me.TabPolar.Location = New System.Drawing.Point(4, 22)
        Me.TabPolar.Name = "TabPolar"
        Me.TabPolar.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPolar.Size = New System.Drawing.Size(447, 289)
        Me.TabPolar.TabIndex = 1
        Me.TabPolar.Text = "Polar Tracking"
        '
        'GroupBoxPolarAngleMeasurement
        '
        Me.GroupBoxPolarAngleMeasurement.Controls.Add(Me.RadioButtonRelativetoLastSegment)
        Me.GroupBoxPolarAngleMeasurement.Controls.Add(Me.RadioButtonAbsolute)
        Me.GroupBoxPolarAngleMeasurement.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxPolarAngleMeasurement.Location = New System.Drawing.Point(216, 34)
        Me.GroupBoxPolarAngleMeasurement.Name = "GroupBoxPolarAngleMeasurement"
        Me.GroupBoxPolarAngleMeasurement.Size = New System.Drawing.Size(216, 218)
        Me.GroupBoxPolarAngleMeasurement.TabIndex = 6
        Me.GroupBoxPolarAngleMeasurement.TabStop = False
        Me.GroupBoxPolarAngleMeasurement.Text = "Polar Angle Measurement"
        '
        'RadioButtonRelativetoLastSegment
        '
        Me.RadioButtonRelativetoLastSegment.AutoSize = True
        Me.RadioButtonRelativetoLastSegment.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButtonRelativetoLastSegment.Location = New System.Drawing.Point(16, 51)
        Me.RadioButtonRelativetoLastSegment.Name = "RadioButtonRelativetoLastSegment"
        Me.RadioButtonRelativetoLastSegment.Size = New System.Drawing.Size(137, 17)
        Me.RadioButtonRelativetoLastSegment.TabIndex = 3
        Me.RadioButtonRelativetoLastSegment.Text = "Relative to Last Segment"
        Me.RadioButtonRelativetoLastSegment.UseVisualStyleBackColor = True
        '
        'RadioButtonAbsolute
        '
        Me.RadioButtonAbsolute.AutoSize = True
        Me.RadioButtonAbsolute.Checked = True
        Me.RadioButtonAbsolute.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButtonAbsolute.Location = New System.Drawing.Point(16, 25)
        Me.RadioButtonAbsolute.Name = "RadioButtonAbsolute"
        Me.RadioButtonAbsolute.Size = New System.Drawing.Size(65, 17)
        Me.RadioButtonAbsolute.TabIndex = 2
        Me.RadioButtonAbsolute.TabStop = True
        Me.RadioButtonAbsolute.Text = "Absolute"
        Me.RadioButtonAbsolute.UseVisualStyleBackColor = True
        '
        'GroupBoxPolarAngleSetting
        '
        Me.GroupBoxPolarAngleSetting.Controls.Add(Me.LabelAdditionalAngle)
        Me.GroupBoxPolarAngleSetting.Controls.Add(Me.ButtonDelete)
        Me.GroupBoxPolarAngleSetting.Controls.Add(Me.ButtonNew)
        Me.GroupBoxPolarAngleSetting.Controls.Add(Me.ListBox1)
        Me.GroupBoxPolarAngleSetting.Controls.Add(Me.ComboIncreamentAngles)
        Me.GroupBoxPolarAngleSetting.Controls.Add(Me.LabelIncreamentAngle)
        Me.GroupBoxPolarAngleSetting.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxPolarAngleSetting.Location = New System.Drawing.Point(16, 34)
        Me.GroupBoxPolarAngleSetting.Name = "GroupBoxPolarAngleSetting"
        Me.GroupBoxPolarAngleSetting.Size = New System.Drawing.Size(194, 218)
        Me.GroupBoxPolarAngleSetting.TabIndex = 5
        Me.GroupBoxPolarAngleSetting.TabStop = False
        Me.GroupBoxPolarAngleSetting.Text = "Polar Angle Setting"
        '
        'LabelAdditionalAngle
        '
        Me.LabelAdditionalAngle.AutoSize = True
        Me.LabelAdditionalAngle.Location = New System.Drawing.Point(16, 82)
        Me.LabelAdditionalAngle.Name = "LabelAdditionalAngle"
        Me.LabelAdditionalAngle.Size = New System.Drawing.Size(107, 17)
        Me.LabelAdditionalAngle.TabIndex = 6
        Me.LabelAdditionalAngle.Text = "Additional Angle"
        Me.LabelAdditionalAngle.UseVisualStyleBackColor = True
        '
        'ButtonDelete
        '
        Me.ButtonDelete.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonDelete.Enabled = False
        Me.ButtonDelete.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonDelete.Location = New System.Drawing.Point(133, 133)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(55, 21)
        Me.ButtonDelete.TabIndex = 5
        Me.ButtonDelete.Text = "Delete"
        Me.ButtonDelete.UseVisualStyleBackColor = False
        '
        'ButtonNew
        '
        Me.ButtonNew.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonNew.Enabled = False
        Me.ButtonNew.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonNew.Location = New System.Drawing.Point(133, 106)
        Me.ButtonNew.Name = "ButtonNew"
        Me.ButtonNew.Size = New System.Drawing.Size(55, 21)
        Me.ButtonNew.TabIndex = 4
        Me.ButtonNew.Text = "Add"
        Me.ButtonNew.UseVisualStyleBackColor = False
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(17, 105)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(106, 95)
        Me.ListBox1.TabIndex = 3
        '
        'ComboIncreamentAngles
        '
        Me.ComboIncreamentAngles.FormattingEnabled = True
        Me.ComboIncreamentAngles.Items.AddRange(New Object() {"90", "45", "30", "22.5", "18", "15", "10", "5"})
        Me.ComboIncreamentAngles.Location = New System.Drawing.Point(16, 47)
        Me.ComboIncreamentAngles.Name = "ComboIncreamentAngles"
        Me.ComboIncreamentAngles.Size = New System.Drawing.Size(111, 21)
        Me.ComboIncreamentAngles.TabIndex = 1
        Me.ComboIncreamentAngles.Text = "45"
        '
        'LabelIncreamentAngle
        '
        Me.LabelIncreamentAngle.AutoSize = True
        Me.LabelIncreamentAngle.Location = New System.Drawing.Point(13, 27)
        Me.LabelIncreamentAngle.Name = "LabelIncreamentAngle"
        Me.LabelIncreamentAngle.Size = New System.Drawing.Size(92, 13)
        Me.LabelIncreamentAngle.TabIndex = 0
        Me.LabelIncreamentAngle.Text = "Increment Angles"
        '
        'CheckBoxPolarTrackingOn
        '
        Me.CheckBoxPolarTrackingOn.AutoSize = True
        Me.CheckBoxPolarTrackingOn.Location = New System.Drawing.Point(16, 11)
        Me.CheckBoxPolarTrackingOn.Name = "CheckBoxPolarTrackingOn"
        Me.CheckBoxPolarTrackingOn.Size = New System.Drawing.Size(127, 17)
        Me.CheckBoxPolarTrackingOn.TabIndex = 4
        Me.CheckBoxPolarTrackingOn.Text = "Polar Tracking On"
        Me.CheckBoxPolarTrackingOn.UseVisualStyleBackColor = True
        '
        'TabSnap
        '
        Me.TabSnap.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabSnap.Controls.Add(Me.ObjectSnapTrackingOn)
        Me.TabSnap.Controls.Add(Me.GroupBox7)
        Me.TabSnap.Controls.Add(Me.CheckObjectSnapOn)
        Me.TabSnap.Location = New System.Drawing.Point(4, 22)
        Me.TabSnap.Name = "TabSnap"
        Me.TabSnap.Size = New System.Drawing.Size(447, 289)
        Me.TabSnap.TabIndex = 2
        Me.TabSnap.Text = "Object Snaps"
        '
        'ObjectSnapTrackingOn
        '
        Me.ObjectSnapTrackingOn.AutoSize = True
        Me.ObjectSnapTrackingOn.Location = New System.Drawing.Point(184, 15)
        Me.ObjectSnapTrackingOn.Name = "ObjectSnapTrackingOn"
        Me.ObjectSnapTrackingOn.Size = New System.Drawing.Size(174, 17)
        Me.ObjectSnapTrackingOn.TabIndex = 7
        Me.ObjectSnapTrackingOn.Text = "Object Snap Tracking On"
        Me.ObjectSnapTrackingOn.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox7.Controls.Add(Me.Label9)
        Me.GroupBox7.Controls.Add(Me.Label10)
        Me.GroupBox7.Controls.Add(Me.Label11)
        Me.GroupBox7.Controls.Add(Me.Label12)
        Me.GroupBox7.Controls.Add(Me.Label13)
        Me.GroupBox7.Controls.Add(Me.Label14)
        Me.GroupBox7.Controls.Add(Me.Label7)
        Me.GroupBox7.Controls.Add(Me.Label6)
        Me.GroupBox7.Controls.Add(Me.Label5)
        Me.GroupBox7.Controls.Add(Me.Label4)
        Me.GroupBox7.Controls.Add(Me.Label3)
        Me.GroupBox7.Controls.Add(Me.Label2)
        Me.GroupBox7.Controls.Add(Me.Label1)
        Me.GroupBox7.Controls.Add(Me.ButtonClearAll)
        Me.GroupBox7.Controls.Add(Me.ButtonSelectAll)
        Me.GroupBox7.Controls.Add(Me.CheckEnd)
        Me.GroupBox7.Controls.Add(Me.CheckParallel)
        Me.GroupBox7.Controls.Add(Me.CheckApparent)
        Me.GroupBox7.Controls.Add(Me.CheckTangent)
        Me.GroupBox7.Controls.Add(Me.CheckPerpendicular)
        Me.GroupBox7.Controls.Add(Me.CheckExtention)
        Me.GroupBox7.Controls.Add(Me.checkQuadrant)
        Me.GroupBox7.Controls.Add(Me.CheckNearest)
        Me.GroupBox7.Controls.Add(Me.CheckInsertion)
        Me.GroupBox7.Controls.Add(Me.CheckIntersection)
        Me.GroupBox7.Controls.Add(Me.CheckNode)
        Me.GroupBox7.Controls.Add(Me.CheckCenter)
        Me.GroupBox7.Controls.Add(Me.CheckMid)
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(9, 43)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(429, 238)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Object Snap on"
        '
        'Label9
        '
        Me.Label9.Image = CType(resources.GetObject("Label9.Image"), System.Drawing.Image)
        Me.Label9.Location = New System.Drawing.Point(166, 170)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(18, 18)
        Me.Label9.TabIndex = 66
        Me.Label9.Visible = False
        '
        'Label10
        '
        Me.Label10.Image = CType(resources.GetObject("Label10.Image"), System.Drawing.Image)
        Me.Label10.Location = New System.Drawing.Point(166, 140)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(18, 18)
        Me.Label10.TabIndex = 65
        Me.Label10.Visible = False
        '
        'Label11
        '
        Me.Label11.Image = CType(resources.GetObject("Label11.Image"), System.Drawing.Image)
        Me.Label11.Location = New System.Drawing.Point(166, 111)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(18, 18)
        Me.Label11.TabIndex = 64
        '
        'Label12
        '
        Me.Label12.Image = CType(resources.GetObject("Label12.Image"), System.Drawing.Image)
        Me.Label12.Location = New System.Drawing.Point(166, 83)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(18, 18)
        Me.Label12.TabIndex = 63
        '
        'Label13
        '
        Me.Label13.Image = CType(resources.GetObject("Label13.Image"), System.Drawing.Image)
        Me.Label13.Location = New System.Drawing.Point(166, 55)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(18, 18)
        Me.Label13.TabIndex = 62
        '
        'Label14
        '
        Me.Label14.Image = CType(resources.GetObject("Label14.Image"), System.Drawing.Image)
        Me.Label14.Location = New System.Drawing.Point(166, 30)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(18, 18)
        Me.Label14.TabIndex = 61
        '
        'Label7
        '
        Me.Label7.Image = CType(resources.GetObject("Label7.Image"), System.Drawing.Image)
        Me.Label7.Location = New System.Drawing.Point(22, 199)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(18, 18)
        Me.Label7.TabIndex = 60
        '
        'Label6
        '
        Me.Label6.Image = CType(resources.GetObject("Label6.Image"), System.Drawing.Image)
        Me.Label6.Location = New System.Drawing.Point(22, 170)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(18, 18)
        Me.Label6.TabIndex = 59
        '
        'Label5
        '
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.Location = New System.Drawing.Point(22, 141)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(18, 18)
        Me.Label5.TabIndex = 58
        '
        'Label4
        '
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.Location = New System.Drawing.Point(22, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(18, 18)
        Me.Label4.TabIndex = 57
        '
        'Label3
        '
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.Location = New System.Drawing.Point(22, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(18, 18)
        Me.Label3.TabIndex = 56
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(22, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(18, 18)
        Me.Label2.TabIndex = 55
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(22, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(18, 18)
        Me.Label1.TabIndex = 54
        '
        'ButtonClearAll
        '
        Me.ButtonClearAll.Location = New System.Drawing.Point(325, 63)
        Me.ButtonClearAll.Name = "ButtonClearAll"
        Me.ButtonClearAll.Size = New System.Drawing.Size(98, 23)
        Me.ButtonClearAll.TabIndex = 53
        Me.ButtonClearAll.Text = "Clear All"
        Me.ButtonClearAll.UseVisualStyleBackColor = True
        '
        'ButtonSelectAll
        '
        Me.ButtonSelectAll.Location = New System.Drawing.Point(325, 34)
        Me.ButtonSelectAll.Name = "ButtonSelectAll"
        Me.ButtonSelectAll.Size = New System.Drawing.Size(98, 23)
        Me.ButtonSelectAll.TabIndex = 52
        Me.ButtonSelectAll.Text = "Select All"
        Me.ButtonSelectAll.UseVisualStyleBackColor = True
        '
        'CheckEnd
        '
        Me.CheckEnd.AutoSize = True
        Me.CheckEnd.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CheckEnd.FlatAppearance.BorderSize = 0
        Me.CheckEnd.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.CheckEnd.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DeepSkyBlue
        Me.CheckEnd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DodgerBlue
        Me.CheckEnd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckEnd.Location = New System.Drawing.Point(53, 31)
        Me.CheckEnd.Name = "CheckEnd"
        Me.CheckEnd.Size = New System.Drawing.Size(69, 17)
        Me.CheckEnd.TabIndex = 51
        Me.CheckEnd.Text = "Endpoint"
        Me.CheckEnd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckEnd.UseVisualStyleBackColor = True
        '
        'CheckParallel
        '
        Me.CheckParallel.AutoSize = True
        Me.CheckParallel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CheckParallel.FlatAppearance.BorderSize = 0
        Me.CheckParallel.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.CheckParallel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DeepSkyBlue
        Me.CheckParallel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DodgerBlue
        Me.CheckParallel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckParallel.Location = New System.Drawing.Point(197, 171)
        Me.CheckParallel.Name = "CheckParallel"
        Me.CheckParallel.Size = New System.Drawing.Size(60, 17)
        Me.CheckParallel.TabIndex = 50
        Me.CheckParallel.Text = "Mid Line"
        Me.CheckParallel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckParallel.UseVisualStyleBackColor = True
        Me.CheckParallel.Visible = False
        '
        'CheckApparent
        '
        Me.CheckApparent.AutoSize = True
        Me.CheckApparent.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CheckApparent.FlatAppearance.BorderSize = 0
        Me.CheckApparent.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.CheckApparent.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DeepSkyBlue
        Me.CheckApparent.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DodgerBlue
        Me.CheckApparent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckApparent.Location = New System.Drawing.Point(197, 143)
        Me.CheckApparent.Name = "CheckApparent"
        Me.CheckApparent.Size = New System.Drawing.Size(127, 17)
        Me.CheckApparent.TabIndex = 48
        Me.CheckApparent.Text = "Parallel"
        Me.CheckApparent.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckApparent.UseVisualStyleBackColor = True
        Me.CheckApparent.Visible = False
        '
        'CheckTangent
        '
        Me.CheckTangent.AutoSize = True
        Me.CheckTangent.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CheckTangent.FlatAppearance.BorderSize = 0
        Me.CheckTangent.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.CheckTangent.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DeepSkyBlue
        Me.CheckTangent.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DodgerBlue
        Me.CheckTangent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckTangent.Location = New System.Drawing.Point(197, 87)
        Me.CheckTangent.Name = "CheckTangent"
        Me.CheckTangent.Size = New System.Drawing.Size(66, 17)
        Me.CheckTangent.TabIndex = 46
        Me.CheckTangent.Text = "Mid Point"
        Me.CheckTangent.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckTangent.UseVisualStyleBackColor = True
        '
        'CheckPerpendicular
        '
        Me.CheckPerpendicular.AutoSize = True
        Me.CheckPerpendicular.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CheckPerpendicular.FlatAppearance.BorderSize = 0
        Me.CheckPerpendicular.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.CheckPerpendicular.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DeepSkyBlue
        Me.CheckPerpendicular.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DodgerBlue
        Me.CheckPerpendicular.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckPerpendicular.Location = New System.Drawing.Point(197, 59)
        Me.CheckPerpendicular.Name = "CheckPerpendicular"
        Me.CheckPerpendicular.Size = New System.Drawing.Size(91, 17)
        Me.CheckPerpendicular.TabIndex = 22
        Me.CheckPerpendicular.Text = "Tangent"
        Me.CheckPerpendicular.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckPerpendicular.UseVisualStyleBackColor = True
        '
        'CheckExtention
        '
        Me.CheckExtention.AutoSize = True
        Me.CheckExtention.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CheckExtention.FlatAppearance.BorderSize = 0
        Me.CheckExtention.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.CheckExtention.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DeepSkyBlue
        Me.CheckExtention.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DodgerBlue
        Me.CheckExtention.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckExtention.Location = New System.Drawing.Point(53, 200)
        Me.CheckExtention.Name = "CheckExtention"
        Me.CheckExtention.Size = New System.Drawing.Size(72, 17)
        Me.CheckExtention.TabIndex = 21
        Me.CheckExtention.Text = "Snap Up"
        Me.CheckExtention.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckExtention.UseVisualStyleBackColor = True
        '
        'checkQuadrant
        '
        Me.checkQuadrant.AutoSize = True
        Me.checkQuadrant.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.checkQuadrant.FlatAppearance.BorderSize = 0
        Me.checkQuadrant.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.checkQuadrant.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DeepSkyBlue
        Me.checkQuadrant.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DodgerBlue
        Me.checkQuadrant.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.checkQuadrant.Location = New System.Drawing.Point(53, 144)
        Me.checkQuadrant.Name = "checkQuadrant"
        Me.checkQuadrant.Size = New System.Drawing.Size(70, 17)
        Me.checkQuadrant.TabIndex = 20
        Me.checkQuadrant.Text = "Center"
        Me.checkQuadrant.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.checkQuadrant.UseVisualStyleBackColor = True
        '
        'CheckNearest
        '
        Me.CheckNearest.AutoSize = True
        Me.CheckNearest.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CheckNearest.FlatAppearance.BorderSize = 0
        Me.CheckNearest.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.CheckNearest.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DeepSkyBlue
        Me.CheckNearest.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DodgerBlue
        Me.CheckNearest.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckNearest.Location = New System.Drawing.Point(197, 115)
        Me.CheckNearest.Name = "CheckNearest"
        Me.CheckNearest.Size = New System.Drawing.Size(63, 17)
        Me.CheckNearest.TabIndex = 14
        Me.CheckNearest.Text = "Extension"
        Me.CheckNearest.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckNearest.UseVisualStyleBackColor = True
        '
        'CheckInsertion
        '
        Me.CheckInsertion.AutoSize = True
        Me.CheckInsertion.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CheckInsertion.FlatAppearance.BorderSize = 0
        Me.CheckInsertion.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.CheckInsertion.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DeepSkyBlue
        Me.CheckInsertion.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DodgerBlue
        Me.CheckInsertion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckInsertion.Location = New System.Drawing.Point(197, 31)
        Me.CheckInsertion.Name = "CheckInsertion"
        Me.CheckInsertion.Size = New System.Drawing.Size(66, 17)
        Me.CheckInsertion.TabIndex = 10
        Me.CheckInsertion.Text = "Quadrent"
        Me.CheckInsertion.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckInsertion.UseVisualStyleBackColor = True
        '
        'CheckIntersection
        '
        Me.CheckIntersection.AutoSize = True
        Me.CheckIntersection.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CheckIntersection.FlatAppearance.BorderSize = 0
        Me.CheckIntersection.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.CheckIntersection.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DeepSkyBlue
        Me.CheckIntersection.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DodgerBlue
        Me.CheckIntersection.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckIntersection.Location = New System.Drawing.Point(53, 171)
        Me.CheckIntersection.Name = "CheckIntersection"
        Me.CheckIntersection.Size = New System.Drawing.Size(81, 17)
        Me.CheckIntersection.TabIndex = 8
        Me.CheckIntersection.Text = "Snap Side"
        Me.CheckIntersection.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckIntersection.UseVisualStyleBackColor = True
        '
        'CheckNode
        '
        Me.CheckNode.AutoSize = True
        Me.CheckNode.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CheckNode.FlatAppearance.BorderSize = 0
        Me.CheckNode.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.CheckNode.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DeepSkyBlue
        Me.CheckNode.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DodgerBlue
        Me.CheckNode.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckNode.Location = New System.Drawing.Point(53, 116)
        Me.CheckNode.Name = "CheckNode"
        Me.CheckNode.Size = New System.Drawing.Size(52, 17)
        Me.CheckNode.TabIndex = 6
        Me.CheckNode.Text = "Track"
        Me.CheckNode.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckNode.UseVisualStyleBackColor = True
        '
        'CheckCenter
        '
        Me.CheckCenter.AutoSize = True
        Me.CheckCenter.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CheckCenter.FlatAppearance.BorderSize = 0
        Me.CheckCenter.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.CheckCenter.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DeepSkyBlue
        Me.CheckCenter.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DodgerBlue
        Me.CheckCenter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckCenter.Location = New System.Drawing.Point(53, 88)
        Me.CheckCenter.Name = "CheckCenter"
        Me.CheckCenter.Size = New System.Drawing.Size(57, 17)
        Me.CheckCenter.TabIndex = 4
        Me.CheckCenter.Text = "Near"
        Me.CheckCenter.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckCenter.UseVisualStyleBackColor = True
        '
        'CheckMid
        '
        Me.CheckMid.AutoSize = True
        Me.CheckMid.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CheckMid.FlatAppearance.BorderSize = 0
        Me.CheckMid.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.CheckMid.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DeepSkyBlue
        Me.CheckMid.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DodgerBlue
        Me.CheckMid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckMid.Location = New System.Drawing.Point(53, 60)
        Me.CheckMid.Name = "CheckMid"
        Me.CheckMid.Size = New System.Drawing.Size(66, 17)
        Me.CheckMid.TabIndex = 2
        Me.CheckMid.Text = "Apparent"
        Me.CheckMid.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckMid.UseVisualStyleBackColor = True
        '
        'CheckObjectSnapOn
        '
        Me.CheckObjectSnapOn.AutoSize = True
        Me.CheckObjectSnapOn.Location = New System.Drawing.Point(17, 15)
        Me.CheckObjectSnapOn.Name = "CheckObjectSnapOn"
        Me.CheckObjectSnapOn.Size = New System.Drawing.Size(123, 17)
        Me.CheckObjectSnapOn.TabIndex = 5
        Me.CheckObjectSnapOn.Text = "Object Snap On"
        Me.CheckObjectSnapOn.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(312, 330)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(72, 27)
        Me.ButtonOK.TabIndex = 1
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(390, 330)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(72, 27)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'SnapGridSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(471, 365)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SnapGridSetting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Document Setting"
        Me.TabControl1.ResumeLayout(False)
        Me.TabGrid.ResumeLayout(False)
        Me.TabGrid.PerformLayout()
        Me.GroupBoxGridSpacing.ResumeLayout(False)
        Me.GroupBoxGridSpacing.PerformLayout()
        Me.GroupBoxSnapSpacing.ResumeLayout(False)
        Me.GroupBoxSnapSpacing.PerformLayout()
        Me.TabPolar.ResumeLayout(False)
        Me.TabPolar.PerformLayout()
        Me.GroupBoxPolarAngleMeasurement.ResumeLayout(False)
        Me.GroupBoxPolarAngleMeasurement.PerformLayout()
        Me.GroupBoxPolarAngleSetting.ResumeLayout(False)
        Me.GroupBoxPolarAngleSetting.PerformLayout()
        Me.TabSnap.ResumeLayout(False)
        Me.TabSnap.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabGrid As System.Windows.Forms.TabPage
    Friend WithEvents TabPolar As System.Windows.Forms.TabPage
    Friend WithEvents TabSnap As System.Windows.Forms.TabPage
    Friend WithEvents LabelGridBoldType As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGridType As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxShowGrid As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSnapToGridNodes As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxGridSpacing As System.Windows.Forms.GroupBox
    Friend WithEvents LabelBoldLineEvery As System.Windows.Forms.Label
    Friend WithEvents LabelGridYSpacing As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents LabelGridXSpacing As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxSnapSpacing As System.Windows.Forms.GroupBox
    Friend WithEvents LabelSnapYSpacing As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents LabelSnapXSpacing As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxPolarAngleMeasurement As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonRelativetoLastSegment As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAbsolute As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxPolarAngleSetting As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonNew As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ComboIncreamentAngles As System.Windows.Forms.ComboBox
    Friend WithEvents LabelIncreamentAngle As System.Windows.Forms.Label
    Friend WithEvents CheckBoxPolarTrackingOn As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckObjectSnapOn As System.Windows.Forms.CheckBox
    Friend WithEvents CheckNearest As System.Windows.Forms.CheckBox
    Friend WithEvents CheckInsertion As System.Windows.Forms.CheckBox
    Friend WithEvents CheckIntersection As System.Windows.Forms.CheckBox
    Friend WithEvents CheckNode As System.Windows.Forms.CheckBox
    Friend WithEvents CheckCenter As System.Windows.Forms.CheckBox
    Friend WithEvents CheckMid As System.Windows.Forms.CheckBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents CheckExtention As System.Windows.Forms.CheckBox
    Friend WithEvents checkQuadrant As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPerpendicular As System.Windows.Forms.CheckBox
    Friend WithEvents ObjectSnapTrackingOn As System.Windows.Forms.CheckBox
    Friend WithEvents BoldLineEvery As System.Windows.Forms.DomainUpDown
    Friend WithEvents LabelAdditionalAngle As System.Windows.Forms.CheckBox
    Friend WithEvents CheckParallel As System.Windows.Forms.CheckBox
    Friend WithEvents CheckApparent As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTangent As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEnd As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonClearAll As System.Windows.Forms.Button
    Friend WithEvents ButtonSelectAll As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
