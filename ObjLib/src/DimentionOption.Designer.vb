<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DimentionOption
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
        Me.SimpleOpenGlControl1 = New OpenTK.GLControl()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabMain = New System.Windows.Forms.TabPage()
        Me.LabelPreview = New System.Windows.Forms.Label()
        Me.ButtonSetCurrent = New System.Windows.Forms.Button()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.ButtonNew = New System.Windows.Forms.Button()
        Me.LabelCurrentDimStyle = New System.Windows.Forms.Label()
        Me.LabelCurDimStyle = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.LabelName = New System.Windows.Forms.Label()
        Me.LabelStyles = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.TabLines = New System.Windows.Forms.TabPage()
        Me.GroupBoxArrowHeads = New System.Windows.Forms.GroupBox()
        Me.LabelArrowHeadsArrowSize = New System.Windows.Forms.Label()
        Me.TextArrowSize = New System.Windows.Forms.TextBox()
        Me.LabelArrowHeadsLeader = New System.Windows.Forms.Label()
        Me.ComboLeader = New System.Windows.Forms.ComboBox()
        Me.LabelArrowHeads2 = New System.Windows.Forms.Label()
        Me.ComboArrow2 = New System.Windows.Forms.ComboBox()
        Me.LabelArrowHeads1 = New System.Windows.Forms.Label()
        Me.ComboArrow1 = New System.Windows.Forms.ComboBox()
        Me.GroupBoxCenterMarksForCircles = New System.Windows.Forms.GroupBox()
        Me.RadioButtonCenterMarkLine = New System.Windows.Forms.RadioButton()
        Me.RadioButtonCenterMarkMark = New System.Windows.Forms.RadioButton()
        Me.RadioButtonCenterMarkNone = New System.Windows.Forms.RadioButton()
        Me.LabelCenterMarkSize = New System.Windows.Forms.Label()
        Me.TextCenterSize = New System.Windows.Forms.TextBox()
        Me.GroupBoxExtentionLines = New System.Windows.Forms.GroupBox()
        Me.LabelExtentionLinesExtent = New System.Windows.Forms.Label()
        Me.TextExtLineExtent = New System.Windows.Forms.TextBox()
        Me.LabelExtentionLinesOffsetFromOrigin = New System.Windows.Forms.Label()
        Me.TextExtLineOffset = New System.Windows.Forms.TextBox()
        Me.LabelExtentionLinesLineWeight = New System.Windows.Forms.Label()
        Me.ComboExLineWeight = New System.Windows.Forms.ComboBox()
        Me.LabelExtentionLinesColor = New System.Windows.Forms.Label()
        Me.ComboDimExLineColor = New System.Windows.Forms.ComboBox()
        Me.GroupBoxDimentionLines = New System.Windows.Forms.GroupBox()
        Me.LabelDimentionLinesLineweight = New System.Windows.Forms.Label()
        Me.ComboLineWeight = New System.Windows.Forms.ComboBox()
        Me.LabelDimentionLinesColor = New System.Windows.Forms.Label()
        Me.ComboDimLineColor = New System.Windows.Forms.ComboBox()
        Me.TabText = New System.Windows.Forms.TabPage()
        Me.GroupBoxTextPlacement = New System.Windows.Forms.GroupBox()
        Me.LabelTextPlacementOffsetFromDimline = New System.Windows.Forms.Label()
        Me.TextBoxTextOffset = New System.Windows.Forms.TextBox()
        Me.GroupBoxTextPlacementAligment = New System.Windows.Forms.Label()
        Me.ComboTextRotation = New System.Windows.Forms.ComboBox()
        Me.GroupBoxTextPlacementVertical = New System.Windows.Forms.Label()
        Me.ComboTextVertical = New System.Windows.Forms.ComboBox()
        Me.GroupBoxTextAppearance = New System.Windows.Forms.GroupBox()
        Me.LabelTextTextHeight = New System.Windows.Forms.Label()
        Me.TextBoxTextHeight = New System.Windows.Forms.TextBox()
        Me.LabelTextTextColor = New System.Windows.Forms.Label()
        Me.ComboTextColor = New System.Windows.Forms.ComboBox()
        Me.LabelTextTextStyle = New System.Windows.Forms.Label()
        Me.ComboTextStyle = New System.Windows.Forms.ComboBox()
        Me.TabUnits = New System.Windows.Forms.TabPage()
        Me.LabelOverallScale = New System.Windows.Forms.Label()
        Me.TextUnitOverallScale = New System.Windows.Forms.TextBox()
        Me.GroupBoxAngularDimention = New System.Windows.Forms.GroupBox()
        Me.CheckBoxAngularSupress = New System.Windows.Forms.CheckBox()
        Me.LabelAngularPrecision = New System.Windows.Forms.Label()
        Me.ComboAngularPrecision = New System.Windows.Forms.ComboBox()
        Me.LabelAngularUnitFormat = New System.Windows.Forms.Label()
        Me.ComboAngularUnit = New System.Windows.Forms.ComboBox()
        Me.GroupBoxUnitTextAppearance = New System.Windows.Forms.GroupBox()
        Me.CheckBoxTextSupress = New System.Windows.Forms.CheckBox()
        Me.LabelUnitMeasurementScale = New System.Windows.Forms.Label()
        Me.TextUnitMeasurementScale = New System.Windows.Forms.TextBox()
        Me.LabelUnitSuffix = New System.Windows.Forms.Label()
        Me.TextUnitSuffix = New System.Windows.Forms.TextBox()
        Me.LabelUnitPrefix = New System.Windows.Forms.Label()
        Me.TextUnitPrefix = New System.Windows.Forms.TextBox()
        Me.LabelUnitDecimalSeperator = New System.Windows.Forms.Label()
        Me.ComboUnitDecimalSep = New System.Windows.Forms.ComboBox()
        Me.LabelUnitRoundOff = New System.Windows.Forms.Label()
        Me.TextUnitRoundOff = New System.Windows.Forms.TextBox()
        Me.LabelUnitPrecision = New System.Windows.Forms.Label()
        Me.TextUnitPrecision = New System.Windows.Forms.ComboBox()
        Me.LabelUnitUnitFormat = New System.Windows.Forms.Label()
        Me.TextUnitFormat = New System.Windows.Forms.ComboBox()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabMain.SuspendLayout()
        Me.TabLines.SuspendLayout()
        Me.GroupBoxArrowHeads.SuspendLayout()
        Me.GroupBoxCenterMarksForCircles.SuspendLayout()
        Me.GroupBoxExtentionLines.SuspendLayout()
        Me.GroupBoxDimentionLines.SuspendLayout()
        Me.TabText.SuspendLayout()
        Me.GroupBoxTextPlacement.SuspendLayout()
        Me.GroupBoxTextAppearance.SuspendLayout()
        Me.TabUnits.SuspendLayout()
        Me.GroupBoxAngularDimention.SuspendLayout()
        Me.GroupBoxUnitTextAppearance.SuspendLayout()
        Me.SuspendLayout()
        '
        'SimpleOpenGlControl1
        '
        Me.SimpleOpenGlControl1.BackColor = System.Drawing.Color.Black
        Me.SimpleOpenGlControl1.Location = New System.Drawing.Point(220, 29)
        Me.SimpleOpenGlControl1.Name = "SimpleOpenGlControl1"
        Me.SimpleOpenGlControl1.Size = New System.Drawing.Size(210, 173)
        Me.SimpleOpenGlControl1.TabIndex = 3
        Me.SimpleOpenGlControl1.VSync = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabMain)
        Me.TabControl1.Controls.Add(Me.TabLines)
        Me.TabControl1.Controls.Add(Me.TabText)
        Me.TabControl1.Controls.Add(Me.TabUnits)
        Me.TabControl1.Location = New System.Drawing.Point(12, 9)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(467, 359)
        Me.TabControl1.TabIndex = 0
        '
        'TabMain
        '
        Me.TabMain.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabMain.Controls.Add(Me.LabelPreview)
        Me.TabMain.Controls.Add(Me.SimpleOpenGlControl1)
        Me.TabMain.Controls.Add(Me.ButtonSetCurrent)
        Me.TabMain.Controls.Add(Me.ButtonDelete)
        Me.TabMain.Controls.Add(Me.ButtonNew)
        Me.TabMain.Controls.Add(Me.LabelCurrentDimStyle)
        Me.TabMain.Controls.Add(Me.LabelCurDimStyle)
        Me.TabMain.Controls.Add(Me.TextBox1)
        Me.TabMain.Controls.Add(Me.LabelName)
        Me.TabMain.Controls.Add(Me.LabelStyles)
        Me.TabMain.Controls.Add(Me.ListBox1)
        Me.TabMain.Location = New System.Drawing.Point(4, 22)
        Me.TabMain.Name = "TabMain"
        Me.TabMain.Padding = New System.Windows.Forms.Padding(3)
        Me.TabMain.Size = New System.Drawing.Size(459, 333)
        Me.TabMain.TabIndex = 0
        Me.TabMain.Text = "Main"
        '
        'LabelPreview
        '
        Me.LabelPreview.AutoSize = True
        Me.LabelPreview.Location = New System.Drawing.Point(306, 13)
        Me.LabelPreview.Name = "LabelPreview"
        Me.LabelPreview.Size = New System.Drawing.Size(45, 13)
        Me.LabelPreview.TabIndex = 21
        Me.LabelPreview.Text = "Preview"
        '
        'ButtonSetCurrent
        '
        Me.ButtonSetCurrent.Location = New System.Drawing.Point(361, 291)
        Me.ButtonSetCurrent.Name = "ButtonSetCurrent"
        Me.ButtonSetCurrent.Size = New System.Drawing.Size(82, 25)
        Me.ButtonSetCurrent.TabIndex = 9
        Me.ButtonSetCurrent.Text = "Set Current"
        Me.ButtonSetCurrent.UseVisualStyleBackColor = True
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Location = New System.Drawing.Point(361, 260)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(82, 25)
        Me.ButtonDelete.TabIndex = 8
        Me.ButtonDelete.Text = "Delete"
        Me.ButtonDelete.UseVisualStyleBackColor = True
        '
        'ButtonNew
        '
        Me.ButtonNew.Location = New System.Drawing.Point(361, 229)
        Me.ButtonNew.Name = "ButtonNew"
        Me.ButtonNew.Size = New System.Drawing.Size(82, 25)
        Me.ButtonNew.TabIndex = 7
        Me.ButtonNew.Text = "New"
        Me.ButtonNew.UseVisualStyleBackColor = True
        '
        'LabelCurrentDimStyle
        '
        Me.LabelCurrentDimStyle.AutoSize = True
        Me.LabelCurrentDimStyle.Location = New System.Drawing.Point(121, 291)
        Me.LabelCurrentDimStyle.Name = "LabelCurrentDimStyle"
        Me.LabelCurrentDimStyle.Size = New System.Drawing.Size(50, 13)
        Me.LabelCurrentDimStyle.TabIndex = 5
        Me.LabelCurrentDimStyle.Text = "Standard"
        '
        'LabelCurDimStyle
        '
        Me.LabelCurDimStyle.AutoSize = True
        Me.LabelCurDimStyle.Location = New System.Drawing.Point(12, 291)
        Me.LabelCurDimStyle.Name = "LabelCurDimStyle"
        Me.LabelCurDimStyle.Size = New System.Drawing.Size(86, 13)
        Me.LabelCurDimStyle.TabIndex = 4
        Me.LabelCurDimStyle.Text = "Current Dim Style:"
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Location = New System.Drawing.Point(15, 239)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(199, 20)
        Me.TextBox1.TabIndex = 3
        '
        'LabelName
        '
        Me.LabelName.AutoSize = True
        Me.LabelName.Location = New System.Drawing.Point(12, 223)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(38, 13)
        Me.LabelName.TabIndex = 2
        Me.LabelName.Text = "Name"
        '
        'LabelStyles
        '
        Me.LabelStyles.AutoSize = True
        Me.LabelStyles.Location = New System.Drawing.Point(12, 9)
        Me.LabelStyles.Name = "LabelStyles"
        Me.LabelStyles.Size = New System.Drawing.Size(38, 13)
        Me.LabelStyles.TabIndex = 1
        Me.LabelStyles.Text = "Styles"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(15, 29)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(199, 173)
        Me.ListBox1.TabIndex = 0
        '
        'TabLines
        '
        Me.TabLines.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabLines.Controls.Add(Me.GroupBoxArrowHeads)
        Me.TabLines.Controls.Add(Me.GroupBoxCenterMarksForCircles)
        Me.TabLines.Controls.Add(Me.GroupBoxExtentionLines)
        Me.TabLines.Controls.Add(Me.GroupBoxDimentionLines)
        Me.TabLines.Location = New System.Drawing.Point(4, 22)
        Me.TabLines.Name = "TabLines"
        Me.TabLines.Size = New System.Drawing.Size(459, 333)
        Me.TabLines.TabIndex = 1
        Me.TabLines.Text = "Lines"
        '
        'GroupBoxArrowHeads
        '
        Me.GroupBoxArrowHeads.Controls.Add(Me.LabelArrowHeadsArrowSize)
        Me.GroupBoxArrowHeads.Controls.Add(Me.TextArrowSize)
        Me.GroupBoxArrowHeads.Controls.Add(Me.LabelArrowHeadsLeader)
        Me.GroupBoxArrowHeads.Controls.Add(Me.ComboLeader)
        Me.GroupBoxArrowHeads.Controls.Add(Me.LabelArrowHeads2)
        Me.GroupBoxArrowHeads.Controls.Add(Me.ComboArrow2)
        Me.GroupBoxArrowHeads.Controls.Add(Me.LabelArrowHeads1)
        Me.GroupBoxArrowHeads.Controls.Add(Me.ComboArrow1)
        Me.GroupBoxArrowHeads.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxArrowHeads.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxArrowHeads.Location = New System.Drawing.Point(236, 206)
        Me.GroupBoxArrowHeads.Name = "GroupBoxArrowHeads"
        Me.GroupBoxArrowHeads.Size = New System.Drawing.Size(213, 124)
        Me.GroupBoxArrowHeads.TabIndex = 12
        Me.GroupBoxArrowHeads.TabStop = False
        Me.GroupBoxArrowHeads.Text = "Arrow Heads"
        '
        'LabelArrowHeadsArrowSize
        '
        Me.LabelArrowHeadsArrowSize.AutoSize = True
        Me.LabelArrowHeadsArrowSize.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelArrowHeadsArrowSize.Location = New System.Drawing.Point(13, 102)
        Me.LabelArrowHeadsArrowSize.Name = "LabelArrowHeadsArrowSize"
        Me.LabelArrowHeadsArrowSize.Size = New System.Drawing.Size(58, 13)
        Me.LabelArrowHeadsArrowSize.TabIndex = 19
        Me.LabelArrowHeadsArrowSize.Text = "Arrow Size"
        '
        'TextArrowSize
        '
        Me.TextArrowSize.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextArrowSize.Location = New System.Drawing.Point(110, 99)
        Me.TextArrowSize.Name = "TextArrowSize"
        Me.TextArrowSize.Size = New System.Drawing.Size(87, 20)
        Me.TextArrowSize.TabIndex = 18
        '
        'LabelArrowHeadsLeader
        '
        Me.LabelArrowHeadsLeader.AutoSize = True
        Me.LabelArrowHeadsLeader.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelArrowHeadsLeader.Location = New System.Drawing.Point(13, 74)
        Me.LabelArrowHeadsLeader.Name = "LabelArrowHeadsLeader"
        Me.LabelArrowHeadsLeader.Size = New System.Drawing.Size(43, 13)
        Me.LabelArrowHeadsLeader.TabIndex = 17
        Me.LabelArrowHeadsLeader.Text = "Leader"
        '
        'ComboLeader
        '
        Me.ComboLeader.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboLeader.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboLeader.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboLeader.FormattingEnabled = True
        Me.ComboLeader.Items.AddRange(New Object() {"Closed Filled", "Closed", "Closed Blank", "Dot", "Oblique", "Open Dot", "None"})
        Me.ComboLeader.Location = New System.Drawing.Point(91, 71)
        Me.ComboLeader.Name = "ComboLeader"
        Me.ComboLeader.Size = New System.Drawing.Size(106, 21)
        Me.ComboLeader.TabIndex = 16
        '
        'LabelArrowHeads2
        '
        Me.LabelArrowHeads2.AutoSize = True
        Me.LabelArrowHeads2.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelArrowHeads2.Location = New System.Drawing.Point(13, 46)
        Me.LabelArrowHeads2.Name = "LabelArrowHeads2"
        Me.LabelArrowHeads2.Size = New System.Drawing.Size(28, 13)
        Me.LabelArrowHeads2.TabIndex = 13
        Me.LabelArrowHeads2.Text = "Second"
        '
        'ComboArrow2
        '
        Me.ComboArrow2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboArrow2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboArrow2.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboArrow2.FormattingEnabled = True
        Me.ComboArrow2.Items.AddRange(New Object() {"Closed Filled", "Closed", "Closed Blank", "Dot", "Oblique", "Open Dot", "None"})
        Me.ComboArrow2.Location = New System.Drawing.Point(91, 44)
        Me.ComboArrow2.Name = "ComboArrow2"
        Me.ComboArrow2.Size = New System.Drawing.Size(106, 21)
        Me.ComboArrow2.TabIndex = 12
        '
        'LabelArrowHeads1
        '
        Me.LabelArrowHeads1.AutoSize = True
        Me.LabelArrowHeads1.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelArrowHeads1.Location = New System.Drawing.Point(12, 19)
        Me.LabelArrowHeads1.Name = "LabelArrowHeads1"
        Me.LabelArrowHeads1.Size = New System.Drawing.Size(24, 13)
        Me.LabelArrowHeads1.TabIndex = 11
        Me.LabelArrowHeads1.Text = "First"
        '
        'ComboArrow1
        '
        Me.ComboArrow1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboArrow1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboArrow1.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboArrow1.FormattingEnabled = True
        Me.ComboArrow1.Items.AddRange(New Object() {"Closed Filled", "Closed", "Closed Blank", "Dot", "Oblique", "Open Dot", "None"})
        Me.ComboArrow1.Location = New System.Drawing.Point(91, 17)
        Me.ComboArrow1.Name = "ComboArrow1"
        Me.ComboArrow1.Size = New System.Drawing.Size(106, 21)
        Me.ComboArrow1.TabIndex = 10
        '
        'GroupBoxCenterMarksForCircles
        '
        Me.GroupBoxCenterMarksForCircles.Controls.Add(Me.RadioButtonCenterMarkLine)
        Me.GroupBoxCenterMarksForCircles.Controls.Add(Me.RadioButtonCenterMarkMark)
        Me.GroupBoxCenterMarksForCircles.Controls.Add(Me.RadioButtonCenterMarkNone)
        Me.GroupBoxCenterMarksForCircles.Controls.Add(Me.LabelCenterMarkSize)
        Me.GroupBoxCenterMarksForCircles.Controls.Add(Me.TextCenterSize)
        Me.GroupBoxCenterMarksForCircles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxCenterMarksForCircles.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxCenterMarksForCircles.Location = New System.Drawing.Point(3, 246)
        Me.GroupBoxCenterMarksForCircles.Name = "GroupBoxCenterMarksForCircles"
        Me.GroupBoxCenterMarksForCircles.Size = New System.Drawing.Size(221, 84)
        Me.GroupBoxCenterMarksForCircles.TabIndex = 2
        Me.GroupBoxCenterMarksForCircles.TabStop = False
        Me.GroupBoxCenterMarksForCircles.Text = "Center Marks For Circles"
        '
        'RadioButtonCenterMarkLine
        '
        Me.RadioButtonCenterMarkLine.AutoSize = True
        Me.RadioButtonCenterMarkLine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButtonCenterMarkLine.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RadioButtonCenterMarkLine.Location = New System.Drawing.Point(12, 62)
        Me.RadioButtonCenterMarkLine.Name = "RadioButtonCenterMarkLine"
        Me.RadioButtonCenterMarkLine.Size = New System.Drawing.Size(44, 17)
        Me.RadioButtonCenterMarkLine.TabIndex = 16
        Me.RadioButtonCenterMarkLine.Text = "Line"
        Me.RadioButtonCenterMarkLine.UseVisualStyleBackColor = True
        '
        'RadioButtonCenterMarkMark
        '
        Me.RadioButtonCenterMarkMark.AutoSize = True
        Me.RadioButtonCenterMarkMark.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButtonCenterMarkMark.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RadioButtonCenterMarkMark.Location = New System.Drawing.Point(12, 40)
        Me.RadioButtonCenterMarkMark.Name = "RadioButtonCenterMarkMark"
        Me.RadioButtonCenterMarkMark.Size = New System.Drawing.Size(48, 17)
        Me.RadioButtonCenterMarkMark.TabIndex = 15
        Me.RadioButtonCenterMarkMark.Text = "Mark"
        Me.RadioButtonCenterMarkMark.UseVisualStyleBackColor = True
        '
        'RadioButtonCenterMarkNone
        '
        Me.RadioButtonCenterMarkNone.AutoSize = True
        Me.RadioButtonCenterMarkNone.Checked = True
        Me.RadioButtonCenterMarkNone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButtonCenterMarkNone.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RadioButtonCenterMarkNone.Location = New System.Drawing.Point(12, 20)
        Me.RadioButtonCenterMarkNone.Name = "RadioButtonCenterMarkNone"
        Me.RadioButtonCenterMarkNone.Size = New System.Drawing.Size(50, 17)
        Me.RadioButtonCenterMarkNone.TabIndex = 14
        Me.RadioButtonCenterMarkNone.TabStop = True
        Me.RadioButtonCenterMarkNone.Text = "None"
        Me.RadioButtonCenterMarkNone.UseVisualStyleBackColor = True
        '
        'LabelCenterMarkSize
        '
        Me.LabelCenterMarkSize.AutoSize = True
        Me.LabelCenterMarkSize.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelCenterMarkSize.Location = New System.Drawing.Point(101, 44)
        Me.LabelCenterMarkSize.Name = "LabelCenterMarkSize"
        Me.LabelCenterMarkSize.Size = New System.Drawing.Size(30, 13)
        Me.LabelCenterMarkSize.TabIndex = 13
        Me.LabelCenterMarkSize.Text = "Size"
        '
        'TextCenterSize
        '
        Me.TextCenterSize.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextCenterSize.Location = New System.Drawing.Point(137, 41)
        Me.TextCenterSize.Name = "TextCenterSize"
        Me.TextCenterSize.Size = New System.Drawing.Size(78, 20)
        Me.TextCenterSize.TabIndex = 12
        '
        'GroupBoxExtentionLines
        '
        Me.GroupBoxExtentionLines.Controls.Add(Me.LabelExtentionLinesExtent)
        Me.GroupBoxExtentionLines.Controls.Add(Me.TextExtLineExtent)
        Me.GroupBoxExtentionLines.Controls.Add(Me.LabelExtentionLinesOffsetFromOrigin)
        Me.GroupBoxExtentionLines.Controls.Add(Me.TextExtLineOffset)
        Me.GroupBoxExtentionLines.Controls.Add(Me.LabelExtentionLinesLineWeight)
        Me.GroupBoxExtentionLines.Controls.Add(Me.ComboExLineWeight)
        Me.GroupBoxExtentionLines.Controls.Add(Me.LabelExtentionLinesColor)
        Me.GroupBoxExtentionLines.Controls.Add(Me.ComboDimExLineColor)
        Me.GroupBoxExtentionLines.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxExtentionLines.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxExtentionLines.Location = New System.Drawing.Point(3, 100)
        Me.GroupBoxExtentionLines.Name = "GroupBoxExtentionLines"
        Me.GroupBoxExtentionLines.Size = New System.Drawing.Size(222, 139)
        Me.GroupBoxExtentionLines.TabIndex = 1
        Me.GroupBoxExtentionLines.TabStop = False
        Me.GroupBoxExtentionLines.Text = "Extension Lines"
        '
        'LabelExtentionLinesExtent
        '
        Me.LabelExtentionLinesExtent.AutoSize = True
        Me.LabelExtentionLinesExtent.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelExtentionLinesExtent.Location = New System.Drawing.Point(8, 114)
        Me.LabelExtentionLinesExtent.Name = "LabelExtentionLinesExtent"
        Me.LabelExtentionLinesExtent.Size = New System.Drawing.Size(121, 13)
        Me.LabelExtentionLinesExtent.TabIndex = 13
        Me.LabelExtentionLinesExtent.Text = "Extend Beyond Dim Lines"
        '
        'TextExtLineExtent
        '
        Me.TextExtLineExtent.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextExtLineExtent.Location = New System.Drawing.Point(164, 113)
        Me.TextExtLineExtent.Name = "TextExtLineExtent"
        Me.TextExtLineExtent.Size = New System.Drawing.Size(51, 20)
        Me.TextExtLineExtent.TabIndex = 12
        '
        'LabelExtentionLinesOffsetFromOrigin
        '
        Me.LabelExtentionLinesOffsetFromOrigin.AutoSize = True
        Me.LabelExtentionLinesOffsetFromOrigin.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelExtentionLinesOffsetFromOrigin.Location = New System.Drawing.Point(8, 87)
        Me.LabelExtentionLinesOffsetFromOrigin.Name = "LabelExtentionLinesOffsetFromOrigin"
        Me.LabelExtentionLinesOffsetFromOrigin.Size = New System.Drawing.Size(89, 13)
        Me.LabelExtentionLinesOffsetFromOrigin.TabIndex = 11
        Me.LabelExtentionLinesOffsetFromOrigin.Text = "Offset From Origin"
        '
        'TextExtLineOffset
        '
        Me.TextExtLineOffset.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextExtLineOffset.Location = New System.Drawing.Point(164, 86)
        Me.TextExtLineOffset.Name = "TextExtLineOffset"
        Me.TextExtLineOffset.Size = New System.Drawing.Size(51, 20)
        Me.TextExtLineOffset.TabIndex = 10
        '
        'LabelExtentionLinesLineWeight
        '
        Me.LabelExtentionLinesLineWeight.AutoSize = True
        Me.LabelExtentionLinesLineWeight.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelExtentionLinesLineWeight.Location = New System.Drawing.Point(9, 62)
        Me.LabelExtentionLinesLineWeight.Name = "LabelExtentionLinesLineWeight"
        Me.LabelExtentionLinesLineWeight.Size = New System.Drawing.Size(61, 13)
        Me.LabelExtentionLinesLineWeight.TabIndex = 7
        Me.LabelExtentionLinesLineWeight.Text = "Lineweight"
        '
        'ComboExLineWeight
        '
        Me.ComboExLineWeight.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboExLineWeight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboExLineWeight.FormattingEnabled = True
        Me.ComboExLineWeight.Location = New System.Drawing.Point(82, 59)
        Me.ComboExLineWeight.Name = "ComboExLineWeight"
        Me.ComboExLineWeight.Size = New System.Drawing.Size(134, 21)
        Me.ComboExLineWeight.TabIndex = 6
        '
        'LabelExtentionLinesColor
        '
        Me.LabelExtentionLinesColor.AutoSize = True
        Me.LabelExtentionLinesColor.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelExtentionLinesColor.Location = New System.Drawing.Point(9, 35)
        Me.LabelExtentionLinesColor.Name = "LabelExtentionLinesColor"
        Me.LabelExtentionLinesColor.Size = New System.Drawing.Size(34, 13)
        Me.LabelExtentionLinesColor.TabIndex = 5
        Me.LabelExtentionLinesColor.Text = "Color"
        '
        'ComboDimExLineColor
        '
        Me.ComboDimExLineColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboDimExLineColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDimExLineColor.FormattingEnabled = True
        Me.ComboDimExLineColor.Location = New System.Drawing.Point(82, 32)
        Me.ComboDimExLineColor.Name = "ComboDimExLineColor"
        Me.ComboDimExLineColor.Size = New System.Drawing.Size(134, 21)
        Me.ComboDimExLineColor.TabIndex = 4
        '
        'GroupBoxDimentionLines
        '
        Me.GroupBoxDimentionLines.Controls.Add(Me.LabelDimentionLinesLineweight)
        Me.GroupBoxDimentionLines.Controls.Add(Me.ComboLineWeight)
        Me.GroupBoxDimentionLines.Controls.Add(Me.LabelDimentionLinesColor)
        Me.GroupBoxDimentionLines.Controls.Add(Me.ComboDimLineColor)
        Me.GroupBoxDimentionLines.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxDimentionLines.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxDimentionLines.Location = New System.Drawing.Point(3, 11)
        Me.GroupBoxDimentionLines.Name = "GroupBoxDimentionLines"
        Me.GroupBoxDimentionLines.Size = New System.Drawing.Size(223, 83)
        Me.GroupBoxDimentionLines.TabIndex = 0
        Me.GroupBoxDimentionLines.TabStop = False
        Me.GroupBoxDimentionLines.Text = "Dimension Lines"
        '
        'LabelDimentionLinesLineweight
        '
        Me.LabelDimentionLinesLineweight.AutoSize = True
        Me.LabelDimentionLinesLineweight.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelDimentionLinesLineweight.Location = New System.Drawing.Point(9, 56)
        Me.LabelDimentionLinesLineweight.Name = "LabelDimentionLinesLineweight"
        Me.LabelDimentionLinesLineweight.Size = New System.Drawing.Size(61, 13)
        Me.LabelDimentionLinesLineweight.TabIndex = 3
        Me.LabelDimentionLinesLineweight.Text = "Lineweight"
        '
        'ComboLineWeight
        '
        Me.ComboLineWeight.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboLineWeight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboLineWeight.FormattingEnabled = True
        Me.ComboLineWeight.Location = New System.Drawing.Point(82, 54)
        Me.ComboLineWeight.Name = "ComboLineWeight"
        Me.ComboLineWeight.Size = New System.Drawing.Size(135, 21)
        Me.ComboLineWeight.TabIndex = 2
        '
        'LabelDimentionLinesColor
        '
        Me.LabelDimentionLinesColor.AutoSize = True
        Me.LabelDimentionLinesColor.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelDimentionLinesColor.Location = New System.Drawing.Point(9, 29)
        Me.LabelDimentionLinesColor.Name = "LabelDimentionLinesColor"
        Me.LabelDimentionLinesColor.Size = New System.Drawing.Size(34, 13)
        Me.LabelDimentionLinesColor.TabIndex = 1
        Me.LabelDimentionLinesColor.Text = "Color"
        '
        'ComboDimLineColor
        '
        Me.ComboDimLineColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboDimLineColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDimLineColor.FormattingEnabled = True
        Me.ComboDimLineColor.Location = New System.Drawing.Point(82, 27)
        Me.ComboDimLineColor.Name = "ComboDimLineColor"
        Me.ComboDimLineColor.Size = New System.Drawing.Size(135, 21)
        Me.ComboDimLineColor.TabIndex = 0
        '
        'TabText
        '
        Me.TabText.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabText.Controls.Add(Me.GroupBoxTextPlacement)
        Me.TabText.Controls.Add(Me.GroupBoxTextAppearance)
        Me.TabText.Location = New System.Drawing.Point(4, 22)
        Me.TabText.Name = "TabText"
        Me.TabText.Size = New System.Drawing.Size(459, 333)
        Me.TabText.TabIndex = 2
        Me.TabText.Text = "Text"
        '
        'GroupBoxTextPlacement
        '
        Me.GroupBoxTextPlacement.Controls.Add(Me.LabelTextPlacementOffsetFromDimline)
        Me.GroupBoxTextPlacement.Controls.Add(Me.TextBoxTextOffset)
        Me.GroupBoxTextPlacement.Controls.Add(Me.GroupBoxTextPlacementAligment)
        Me.GroupBoxTextPlacement.Controls.Add(Me.ComboTextRotation)
        Me.GroupBoxTextPlacement.Controls.Add(Me.GroupBoxTextPlacementVertical)
        Me.GroupBoxTextPlacement.Controls.Add(Me.ComboTextVertical)
        Me.GroupBoxTextPlacement.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxTextPlacement.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxTextPlacement.Location = New System.Drawing.Point(15, 159)
        Me.GroupBoxTextPlacement.Name = "GroupBoxTextPlacement"
        Me.GroupBoxTextPlacement.Size = New System.Drawing.Size(210, 171)
        Me.GroupBoxTextPlacement.TabIndex = 3
        Me.GroupBoxTextPlacement.TabStop = False
        Me.GroupBoxTextPlacement.Text = "Text Placement"
        '
        'LabelTextPlacementOffsetFromDimline
        '
        Me.LabelTextPlacementOffsetFromDimline.AutoSize = True
        Me.LabelTextPlacementOffsetFromDimline.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelTextPlacementOffsetFromDimline.Location = New System.Drawing.Point(10, 92)
        Me.LabelTextPlacementOffsetFromDimline.Name = "LabelTextPlacementOffsetFromDimline"
        Me.LabelTextPlacementOffsetFromDimline.Size = New System.Drawing.Size(96, 13)
        Me.LabelTextPlacementOffsetFromDimline.TabIndex = 9
        Me.LabelTextPlacementOffsetFromDimline.Text = "Offset From Dim Line"
        '
        'TextBoxTextOffset
        '
        Me.TextBoxTextOffset.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBoxTextOffset.Location = New System.Drawing.Point(137, 89)
        Me.TextBoxTextOffset.Name = "TextBoxTextOffset"
        Me.TextBoxTextOffset.Size = New System.Drawing.Size(57, 20)
        Me.TextBoxTextOffset.TabIndex = 8
        '
        'GroupBoxTextPlacementAligment
        '
        Me.GroupBoxTextPlacementAligment.AutoSize = True
        Me.GroupBoxTextPlacementAligment.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxTextPlacementAligment.Location = New System.Drawing.Point(10, 61)
        Me.GroupBoxTextPlacementAligment.Name = "GroupBoxTextPlacementAligment"
        Me.GroupBoxTextPlacementAligment.Size = New System.Drawing.Size(50, 13)
        Me.GroupBoxTextPlacementAligment.TabIndex = 7
        Me.GroupBoxTextPlacementAligment.Text = "Alignment"
        '
        'ComboTextRotation
        '
        Me.ComboTextRotation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTextRotation.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboTextRotation.FormattingEnabled = True
        Me.ComboTextRotation.Items.AddRange(New Object() {"Horizontal", "Aligned"})
        Me.ComboTextRotation.Location = New System.Drawing.Point(89, 59)
        Me.ComboTextRotation.Name = "ComboTextRotation"
        Me.ComboTextRotation.Size = New System.Drawing.Size(106, 21)
        Me.ComboTextRotation.TabIndex = 6
        '
        'GroupBoxTextPlacementVertical
        '
        Me.GroupBoxTextPlacementVertical.AutoSize = True
        Me.GroupBoxTextPlacementVertical.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxTextPlacementVertical.Location = New System.Drawing.Point(9, 34)
        Me.GroupBoxTextPlacementVertical.Name = "GroupBoxTextPlacementVertical"
        Me.GroupBoxTextPlacementVertical.Size = New System.Drawing.Size(45, 13)
        Me.GroupBoxTextPlacementVertical.TabIndex = 5
        Me.GroupBoxTextPlacementVertical.Text = "Vertical"
        '
        'ComboTextVertical
        '
        Me.ComboTextVertical.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTextVertical.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboTextVertical.FormattingEnabled = True
        Me.ComboTextVertical.Items.AddRange(New Object() {"Centered", "Above"})
        Me.ComboTextVertical.Location = New System.Drawing.Point(88, 32)
        Me.ComboTextVertical.Name = "ComboTextVertical"
        Me.ComboTextVertical.Size = New System.Drawing.Size(106, 21)
        Me.ComboTextVertical.TabIndex = 4
        '
        'GroupBoxTextAppearance
        '
        Me.GroupBoxTextAppearance.Controls.Add(Me.LabelTextTextHeight)
        Me.GroupBoxTextAppearance.Controls.Add(Me.TextBoxTextHeight)
        Me.GroupBoxTextAppearance.Controls.Add(Me.LabelTextTextColor)
        Me.GroupBoxTextAppearance.Controls.Add(Me.ComboTextColor)
        Me.GroupBoxTextAppearance.Controls.Add(Me.LabelTextTextStyle)
        Me.GroupBoxTextAppearance.Controls.Add(Me.ComboTextStyle)
        Me.GroupBoxTextAppearance.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxTextAppearance.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxTextAppearance.Location = New System.Drawing.Point(15, 14)
        Me.GroupBoxTextAppearance.Name = "GroupBoxTextAppearance"
        Me.GroupBoxTextAppearance.Size = New System.Drawing.Size(210, 139)
        Me.GroupBoxTextAppearance.TabIndex = 2
        Me.GroupBoxTextAppearance.TabStop = False
        Me.GroupBoxTextAppearance.Text = "Text Appearance"
        '
        'LabelTextTextHeight
        '
        Me.LabelTextTextHeight.AutoSize = True
        Me.LabelTextTextHeight.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelTextTextHeight.Location = New System.Drawing.Point(10, 92)
        Me.LabelTextTextHeight.Name = "LabelTextTextHeight"
        Me.LabelTextTextHeight.Size = New System.Drawing.Size(63, 13)
        Me.LabelTextTextHeight.TabIndex = 9
        Me.LabelTextTextHeight.Text = "Text Height"
        '
        'TextBoxTextHeight
        '
        Me.TextBoxTextHeight.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBoxTextHeight.Location = New System.Drawing.Point(137, 89)
        Me.TextBoxTextHeight.Name = "TextBoxTextHeight"
        Me.TextBoxTextHeight.Size = New System.Drawing.Size(57, 20)
        Me.TextBoxTextHeight.TabIndex = 8
        '
        'LabelTextTextColor
        '
        Me.LabelTextTextColor.AutoSize = True
        Me.LabelTextTextColor.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelTextTextColor.Location = New System.Drawing.Point(10, 61)
        Me.LabelTextTextColor.Name = "LabelTextTextColor"
        Me.LabelTextTextColor.Size = New System.Drawing.Size(57, 13)
        Me.LabelTextTextColor.TabIndex = 7
        Me.LabelTextTextColor.Text = "Text Color"
        '
        'ComboTextColor
        '
        Me.ComboTextColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboTextColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTextColor.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboTextColor.FormattingEnabled = True
        Me.ComboTextColor.Location = New System.Drawing.Point(89, 59)
        Me.ComboTextColor.Name = "ComboTextColor"
        Me.ComboTextColor.Size = New System.Drawing.Size(106, 21)
        Me.ComboTextColor.TabIndex = 6
        '
        'LabelTextTextStyle
        '
        Me.LabelTextTextStyle.AutoSize = True
        Me.LabelTextTextStyle.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelTextTextStyle.Location = New System.Drawing.Point(9, 34)
        Me.LabelTextTextStyle.Name = "LabelTextTextStyle"
        Me.LabelTextTextStyle.Size = New System.Drawing.Size(55, 13)
        Me.LabelTextTextStyle.TabIndex = 5
        Me.LabelTextTextStyle.Text = "Text Style"
        '
        'ComboTextStyle
        '
        Me.ComboTextStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTextStyle.Font = New System.Drawing.Font("Avenir LT Std Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboTextStyle.FormattingEnabled = True
        Me.ComboTextStyle.Location = New System.Drawing.Point(88, 32)
        Me.ComboTextStyle.Name = "ComboTextStyle"
        Me.ComboTextStyle.Size = New System.Drawing.Size(106, 21)
        Me.ComboTextStyle.TabIndex = 4
        '
        'TabUnits
        '
        Me.TabUnits.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabUnits.Controls.Add(Me.LabelOverallScale)
        Me.TabUnits.Controls.Add(Me.TextUnitOverallScale)
        Me.TabUnits.Controls.Add(Me.GroupBoxAngularDimention)
        Me.TabUnits.Controls.Add(Me.GroupBoxUnitTextAppearance)
        Me.TabUnits.Location = New System.Drawing.Point(4, 22)
        Me.TabUnits.Name = "TabUnits"
        Me.TabUnits.Size = New System.Drawing.Size(459, 333)
        Me.TabUnits.TabIndex = 3
        Me.TabUnits.Text = "Units"
        '
        'LabelOverallScale
        '
        Me.LabelOverallScale.AutoSize = True
        Me.LabelOverallScale.Location = New System.Drawing.Point(281, 249)
        Me.LabelOverallScale.Name = "LabelOverallScale"
        Me.LabelOverallScale.Size = New System.Drawing.Size(74, 13)
        Me.LabelOverallScale.TabIndex = 20
        Me.LabelOverallScale.Text = "Overall Scale"
        '
        'TextUnitOverallScale
        '
        Me.TextUnitOverallScale.Location = New System.Drawing.Point(389, 246)
        Me.TextUnitOverallScale.Name = "TextUnitOverallScale"
        Me.TextUnitOverallScale.Size = New System.Drawing.Size(57, 20)
        Me.TextUnitOverallScale.TabIndex = 19
        Me.TextUnitOverallScale.Text = "1"
        '
        'GroupBoxAngularDimention
        '
        Me.GroupBoxAngularDimention.Controls.Add(Me.CheckBoxAngularSupress)
        Me.GroupBoxAngularDimention.Controls.Add(Me.LabelAngularPrecision)
        Me.GroupBoxAngularDimention.Controls.Add(Me.ComboAngularPrecision)
        Me.GroupBoxAngularDimention.Controls.Add(Me.LabelAngularUnitFormat)
        Me.GroupBoxAngularDimention.Controls.Add(Me.ComboAngularUnit)
        Me.GroupBoxAngularDimention.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxAngularDimention.Location = New System.Drawing.Point(10, 232)
        Me.GroupBoxAngularDimention.Name = "GroupBoxAngularDimention"
        Me.GroupBoxAngularDimention.Size = New System.Drawing.Size(210, 98)
        Me.GroupBoxAngularDimention.TabIndex = 4
        Me.GroupBoxAngularDimention.TabStop = False
        Me.GroupBoxAngularDimention.Text = "Angular Dimension"
        Me.GroupBoxAngularDimention.Visible = False
        '
        'CheckBoxAngularSupress
        '
        Me.CheckBoxAngularSupress.AutoSize = True
        Me.CheckBoxAngularSupress.Checked = True
        Me.CheckBoxAngularSupress.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxAngularSupress.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxAngularSupress.Location = New System.Drawing.Point(13, 72)
        Me.CheckBoxAngularSupress.Name = "CheckBoxAngularSupress"
        Me.CheckBoxAngularSupress.Size = New System.Drawing.Size(122, 17)
        Me.CheckBoxAngularSupress.TabIndex = 10
        Me.CheckBoxAngularSupress.Text = "Zero Suppression"
        Me.CheckBoxAngularSupress.UseVisualStyleBackColor = True
        '
        'LabelAngularPrecision
        '
        Me.LabelAngularPrecision.AutoSize = True
        Me.LabelAngularPrecision.Location = New System.Drawing.Point(10, 48)
        Me.LabelAngularPrecision.Name = "LabelAngularPrecision"
        Me.LabelAngularPrecision.Size = New System.Drawing.Size(53, 13)
        Me.LabelAngularPrecision.TabIndex = 7
        Me.LabelAngularPrecision.Text = "Precision"
        '
        'ComboAngularPrecision
        '
        Me.ComboAngularPrecision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAngularPrecision.FormattingEnabled = True
        Me.ComboAngularPrecision.Items.AddRange(New Object() {"0", "0.0", "0.00", "0.000", "0.0000", "0.00000", "0.000000", "0.0000000", "0.00000000"})
        Me.ComboAngularPrecision.Location = New System.Drawing.Point(89, 46)
        Me.ComboAngularPrecision.Name = "ComboAngularPrecision"
        Me.ComboAngularPrecision.Size = New System.Drawing.Size(106, 21)
        Me.ComboAngularPrecision.TabIndex = 6
        '
        'LabelAngularUnitFormat
        '
        Me.LabelAngularUnitFormat.AutoSize = True
        Me.LabelAngularUnitFormat.Location = New System.Drawing.Point(9, 21)
        Me.LabelAngularUnitFormat.Name = "LabelAngularUnitFormat"
        Me.LabelAngularUnitFormat.Size = New System.Drawing.Size(61, 13)
        Me.LabelAngularUnitFormat.TabIndex = 5
        Me.LabelAngularUnitFormat.Text = "Unit Format"
        '
        'ComboAngularUnit
        '
        Me.ComboAngularUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAngularUnit.FormattingEnabled = True
        Me.ComboAngularUnit.Items.AddRange(New Object() {"Decimal Degrees", "Deg/Min/Sec", "Grads", "Radians"})
        Me.ComboAngularUnit.Location = New System.Drawing.Point(88, 19)
        Me.ComboAngularUnit.Name = "ComboAngularUnit"
        Me.ComboAngularUnit.Size = New System.Drawing.Size(106, 21)
        Me.ComboAngularUnit.TabIndex = 4
        '
        'GroupBoxUnitTextAppearance
        '
        Me.GroupBoxUnitTextAppearance.Controls.Add(Me.CheckBoxTextSupress)
        Me.GroupBoxUnitTextAppearance.Controls.Add(Me.LabelUnitMeasurementScale)
        Me.GroupBoxUnitTextAppearance.Controls.Add(Me.TextUnitMeasurementScale)
        Me.GroupBoxUnitTextAppearance.Controls.Add(Me.LabelUnitSuffix)
        Me.GroupBoxUnitTextAppearance.Controls.Add(Me.TextUnitSuffix)
        Me.GroupBoxUnitTextAppearance.Controls.Add(Me.LabelUnitPrefix)
        Me.GroupBoxUnitTextAppearance.Controls.Add(Me.TextUnitPrefix)
        Me.GroupBoxUnitTextAppearance.Controls.Add(Me.LabelUnitDecimalSeperator)
        Me.GroupBoxUnitTextAppearance.Controls.Add(Me.ComboUnitDecimalSep)
        Me.GroupBoxUnitTextAppearance.Controls.Add(Me.LabelUnitRoundOff)
        Me.GroupBoxUnitTextAppearance.Controls.Add(Me.TextUnitRoundOff)
        Me.GroupBoxUnitTextAppearance.Controls.Add(Me.LabelUnitPrecision)
        Me.GroupBoxUnitTextAppearance.Controls.Add(Me.TextUnitPrecision)
        Me.GroupBoxUnitTextAppearance.Controls.Add(Me.LabelUnitUnitFormat)
        Me.GroupBoxUnitTextAppearance.Controls.Add(Me.TextUnitFormat)
        Me.GroupBoxUnitTextAppearance.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxUnitTextAppearance.Location = New System.Drawing.Point(10, 11)
        Me.GroupBoxUnitTextAppearance.Name = "GroupBoxUnitTextAppearance"
        Me.GroupBoxUnitTextAppearance.Size = New System.Drawing.Size(210, 215)
        Me.GroupBoxUnitTextAppearance.TabIndex = 3
        Me.GroupBoxUnitTextAppearance.TabStop = False
        Me.GroupBoxUnitTextAppearance.Text = "Text Appearance"
        '
        'CheckBoxTextSupress
        '
        Me.CheckBoxTextSupress.AutoSize = True
        Me.CheckBoxTextSupress.Checked = True
        Me.CheckBoxTextSupress.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxTextSupress.Location = New System.Drawing.Point(12, 195)
        Me.CheckBoxTextSupress.Name = "CheckBoxTextSupress"
        Me.CheckBoxTextSupress.Size = New System.Drawing.Size(125, 17)
        Me.CheckBoxTextSupress.TabIndex = 19
        Me.CheckBoxTextSupress.Text = "Zero Suppression"
        Me.CheckBoxTextSupress.UseVisualStyleBackColor = True
        Me.CheckBoxTextSupress.Visible = False
        '
        'LabelUnitMeasurementScale
        '
        Me.LabelUnitMeasurementScale.AutoSize = True
        Me.LabelUnitMeasurementScale.Location = New System.Drawing.Point(11, 172)
        Me.LabelUnitMeasurementScale.Name = "LabelUnitMeasurementScale"
        Me.LabelUnitMeasurementScale.Size = New System.Drawing.Size(102, 13)
        Me.LabelUnitMeasurementScale.TabIndex = 18
        Me.LabelUnitMeasurementScale.Text = "Measurement Scale"
        '
        'TextUnitMeasurementScale
        '
        Me.TextUnitMeasurementScale.Location = New System.Drawing.Point(146, 169)
        Me.TextUnitMeasurementScale.Name = "TextUnitMeasurementScale"
        Me.TextUnitMeasurementScale.Size = New System.Drawing.Size(49, 20)
        Me.TextUnitMeasurementScale.TabIndex = 17
        '
        'LabelUnitSuffix
        '
        Me.LabelUnitSuffix.AutoSize = True
        Me.LabelUnitSuffix.Location = New System.Drawing.Point(11, 148)
        Me.LabelUnitSuffix.Name = "LabelUnitSuffix"
        Me.LabelUnitSuffix.Size = New System.Drawing.Size(36, 13)
        Me.LabelUnitSuffix.TabIndex = 16
        Me.LabelUnitSuffix.Text = "Suffix"
        '
        'TextUnitSuffix
        '
        Me.TextUnitSuffix.Location = New System.Drawing.Point(119, 145)
        Me.TextUnitSuffix.Name = "TextUnitSuffix"
        Me.TextUnitSuffix.Size = New System.Drawing.Size(76, 20)
        Me.TextUnitSuffix.TabIndex = 15
        '
        'LabelUnitPrefix
        '
        Me.LabelUnitPrefix.AutoSize = True
        Me.LabelUnitPrefix.Location = New System.Drawing.Point(10, 123)
        Me.LabelUnitPrefix.Name = "LabelUnitPrefix"
        Me.LabelUnitPrefix.Size = New System.Drawing.Size(36, 13)
        Me.LabelUnitPrefix.TabIndex = 14
        Me.LabelUnitPrefix.Text = "Prefix"
        '
        'TextUnitPrefix
        '
        Me.TextUnitPrefix.Location = New System.Drawing.Point(119, 120)
        Me.TextUnitPrefix.Name = "TextUnitPrefix"
        Me.TextUnitPrefix.Size = New System.Drawing.Size(76, 20)
        Me.TextUnitPrefix.TabIndex = 13
        '
        'LabelUnitDecimalSeperator
        '
        Me.LabelUnitDecimalSeperator.AutoSize = True
        Me.LabelUnitDecimalSeperator.Location = New System.Drawing.Point(10, 71)
        Me.LabelUnitDecimalSeperator.Name = "LabelUnitDecimalSeperator"
        Me.LabelUnitDecimalSeperator.Size = New System.Drawing.Size(95, 13)
        Me.LabelUnitDecimalSeperator.TabIndex = 12
        Me.LabelUnitDecimalSeperator.Text = "Decimal Separator"
        '
        'ComboUnitDecimalSep
        '
        Me.ComboUnitDecimalSep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboUnitDecimalSep.FormattingEnabled = True
        Me.ComboUnitDecimalSep.Items.AddRange(New Object() {"'.' Period", "',' Comma", "' ' Space"})
        Me.ComboUnitDecimalSep.Location = New System.Drawing.Point(111, 69)
        Me.ComboUnitDecimalSep.Name = "ComboUnitDecimalSep"
        Me.ComboUnitDecimalSep.Size = New System.Drawing.Size(84, 21)
        Me.ComboUnitDecimalSep.TabIndex = 11
        '
        'LabelUnitRoundOff
        '
        Me.LabelUnitRoundOff.AutoSize = True
        Me.LabelUnitRoundOff.Location = New System.Drawing.Point(10, 98)
        Me.LabelUnitRoundOff.Name = "LabelUnitRoundOff"
        Me.LabelUnitRoundOff.Size = New System.Drawing.Size(57, 13)
        Me.LabelUnitRoundOff.TabIndex = 9
        Me.LabelUnitRoundOff.Text = "Round Off"
        Me.LabelUnitRoundOff.Visible = False
        '
        'TextUnitRoundOff
        '
        Me.TextUnitRoundOff.Location = New System.Drawing.Point(119, 95)
        Me.TextUnitRoundOff.Name = "TextUnitRoundOff"
        Me.TextUnitRoundOff.Size = New System.Drawing.Size(76, 20)
        Me.TextUnitRoundOff.TabIndex = 8
        Me.TextUnitRoundOff.Visible = False
        '
        'LabelUnitPrecision
        '
        Me.LabelUnitPrecision.AutoSize = True
        Me.LabelUnitPrecision.Location = New System.Drawing.Point(10, 46)
        Me.LabelUnitPrecision.Name = "LabelUnitPrecision"
        Me.LabelUnitPrecision.Size = New System.Drawing.Size(53, 13)
        Me.LabelUnitPrecision.TabIndex = 7
        Me.LabelUnitPrecision.Text = "Precision"
        '
        'TextUnitPrecision
        '
        Me.TextUnitPrecision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TextUnitPrecision.FormattingEnabled = True
        Me.TextUnitPrecision.Items.AddRange(New Object() {"0", "0.0", "0.00", "0.000", "0.0000", "0.00000", "0.000000", "0.0000000", "0.00000000"})
        Me.TextUnitPrecision.Location = New System.Drawing.Point(111, 44)
        Me.TextUnitPrecision.Name = "TextUnitPrecision"
        Me.TextUnitPrecision.Size = New System.Drawing.Size(84, 21)
        Me.TextUnitPrecision.TabIndex = 6
        '
        'LabelUnitUnitFormat
        '
        Me.LabelUnitUnitFormat.AutoSize = True
        Me.LabelUnitUnitFormat.Location = New System.Drawing.Point(9, 21)
        Me.LabelUnitUnitFormat.Name = "LabelUnitUnitFormat"
        Me.LabelUnitUnitFormat.Size = New System.Drawing.Size(61, 13)
        Me.LabelUnitUnitFormat.TabIndex = 5
        Me.LabelUnitUnitFormat.Text = "Unit Format"
        '
        'TextUnitFormat
        '
        Me.TextUnitFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TextUnitFormat.FormattingEnabled = True
        Me.TextUnitFormat.Items.AddRange(New Object() {"Scientific", "Decimal", "Engineering", "Architectural", "Fractional"})
        Me.TextUnitFormat.Location = New System.Drawing.Point(111, 19)
        Me.TextUnitFormat.Name = "TextUnitFormat"
        Me.TextUnitFormat.Size = New System.Drawing.Size(83, 21)
        Me.TextUnitFormat.TabIndex = 4
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(325, 374)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(74, 25)
        Me.ButtonOK.TabIndex = 1
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(405, 374)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(74, 25)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'DimentionOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(485, 405)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DimentionOption"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "DimentionOption"
        Me.TabControl1.ResumeLayout(False)
        Me.TabMain.ResumeLayout(False)
        Me.TabMain.PerformLayout()
        Me.TabLines.ResumeLayout(False)
        Me.GroupBoxArrowHeads.ResumeLayout(False)
        Me.GroupBoxArrowHeads.PerformLayout()
        Me.GroupBoxCenterMarksForCircles.ResumeLayout(False)
        Me.GroupBoxCenterMarksForCircles.PerformLayout()
        Me.GroupBoxExtentionLines.ResumeLayout(False)
        Me.GroupBoxExtentionLines.PerformLayout()
        Me.GroupBoxDimentionLines.ResumeLayout(False)
        Me.GroupBoxDimentionLines.PerformLayout()
        Me.TabText.ResumeLayout(False)
        Me.GroupBoxTextPlacement.ResumeLayout(False)
        Me.GroupBoxTextPlacement.PerformLayout()
        Me.GroupBoxTextAppearance.ResumeLayout(False)
        Me.GroupBoxTextAppearance.PerformLayout()
        Me.TabUnits.ResumeLayout(False)
        Me.TabUnits.PerformLayout()
        Me.GroupBoxAngularDimention.ResumeLayout(False)
        Me.GroupBoxAngularDimention.PerformLayout()
        Me.GroupBoxUnitTextAppearance.ResumeLayout(False)
        Me.GroupBoxUnitTextAppearance.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SimpleOpenGlControl1 As OpenTK.GLControl
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabMain As System.Windows.Forms.TabPage
    Friend WithEvents ButtonSetCurrent As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonNew As System.Windows.Forms.Button
    Friend WithEvents LabelCurrentDimStyle As System.Windows.Forms.Label
    Friend WithEvents LabelCurDimStyle As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents LabelStyles As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents TabLines As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxArrowHeads As System.Windows.Forms.GroupBox
    Friend WithEvents LabelArrowHeadsArrowSize As System.Windows.Forms.Label
    Friend WithEvents TextArrowSize As System.Windows.Forms.TextBox
    Friend WithEvents LabelArrowHeadsLeader As System.Windows.Forms.Label
    Friend WithEvents ComboLeader As System.Windows.Forms.ComboBox
    Friend WithEvents LabelArrowHeads2 As System.Windows.Forms.Label
    Friend WithEvents ComboArrow2 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelArrowHeads1 As System.Windows.Forms.Label
    Friend WithEvents ComboArrow1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxCenterMarksForCircles As System.Windows.Forms.GroupBox
    Friend WithEvents LabelCenterMarkSize As System.Windows.Forms.Label
    Friend WithEvents TextCenterSize As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxExtentionLines As System.Windows.Forms.GroupBox
    Friend WithEvents LabelExtentionLinesOffsetFromOrigin As System.Windows.Forms.Label
    Friend WithEvents TextExtLineOffset As System.Windows.Forms.TextBox
    Friend WithEvents LabelExtentionLinesLineWeight As System.Windows.Forms.Label
    Friend WithEvents ComboExLineWeight As System.Windows.Forms.ComboBox
    Friend WithEvents LabelExtentionLinesColor As System.Windows.Forms.Label
    Friend WithEvents ComboDimExLineColor As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxDimentionLines As System.Windows.Forms.GroupBox
    Friend WithEvents LabelDimentionLinesLineweight As System.Windows.Forms.Label
    Friend WithEvents ComboLineWeight As System.Windows.Forms.ComboBox
    Friend WithEvents LabelDimentionLinesColor As System.Windows.Forms.Label
    Friend WithEvents ComboDimLineColor As System.Windows.Forms.ComboBox
    Friend WithEvents TabText As System.Windows.Forms.TabPage
    Friend WithEvents TabUnits As System.Windows.Forms.TabPage
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBoxTextPlacement As System.Windows.Forms.GroupBox
    Friend WithEvents LabelTextPlacementOffsetFromDimline As System.Windows.Forms.Label
    Friend WithEvents TextBoxTextOffset As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxTextPlacementAligment As System.Windows.Forms.Label
    Friend WithEvents ComboTextRotation As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxTextPlacementVertical As System.Windows.Forms.Label
    Friend WithEvents ComboTextVertical As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxTextAppearance As System.Windows.Forms.GroupBox
    Friend WithEvents LabelTextTextHeight As System.Windows.Forms.Label
    Friend WithEvents TextBoxTextHeight As System.Windows.Forms.TextBox
    Friend WithEvents LabelTextTextColor As System.Windows.Forms.Label
    Friend WithEvents ComboTextColor As System.Windows.Forms.ComboBox
    Friend WithEvents LabelTextTextStyle As System.Windows.Forms.Label
    Friend WithEvents ComboTextStyle As System.Windows.Forms.ComboBox
    Friend WithEvents LabelOverallScale As System.Windows.Forms.Label
    Friend WithEvents TextUnitOverallScale As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxAngularDimention As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxAngularSupress As System.Windows.Forms.CheckBox
    Friend WithEvents LabelAngularPrecision As System.Windows.Forms.Label
    Friend WithEvents ComboAngularPrecision As System.Windows.Forms.ComboBox
    Friend WithEvents LabelAngularUnitFormat As System.Windows.Forms.Label
    Friend WithEvents ComboAngularUnit As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxUnitTextAppearance As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxTextSupress As System.Windows.Forms.CheckBox
    Friend WithEvents LabelUnitMeasurementScale As System.Windows.Forms.Label
    Friend WithEvents TextUnitMeasurementScale As System.Windows.Forms.TextBox
    Friend WithEvents LabelUnitSuffix As System.Windows.Forms.Label
    Friend WithEvents TextUnitSuffix As System.Windows.Forms.TextBox
    Friend WithEvents LabelUnitPrefix As System.Windows.Forms.Label
    Friend WithEvents TextUnitPrefix As System.Windows.Forms.TextBox
    Friend WithEvents LabelUnitDecimalSeperator As System.Windows.Forms.Label
    Friend WithEvents ComboUnitDecimalSep As System.Windows.Forms.ComboBox
    Friend WithEvents LabelUnitRoundOff As System.Windows.Forms.Label
    Friend WithEvents TextUnitRoundOff As System.Windows.Forms.TextBox
    Friend WithEvents LabelUnitPrecision As System.Windows.Forms.Label
    Friend WithEvents TextUnitPrecision As System.Windows.Forms.ComboBox
    Friend WithEvents LabelUnitUnitFormat As System.Windows.Forms.Label
    Friend WithEvents TextUnitFormat As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButtonCenterMarkLine As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonCenterMarkMark As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonCenterMarkNone As System.Windows.Forms.RadioButton
    Friend WithEvents LabelExtentionLinesExtent As System.Windows.Forms.Label
    Friend WithEvents TextExtLineExtent As System.Windows.Forms.TextBox
    Friend WithEvents LabelPreview As System.Windows.Forms.Label
End Class
