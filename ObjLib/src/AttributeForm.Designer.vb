<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AttributeForm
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
        Me.GroupBoxInsertionPoint = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBoxZ = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBoxY = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxX = New System.Windows.Forms.TextBox()
        Me.CheckBoxSpecifyOnScreen = New System.Windows.Forms.CheckBox()
        Me.GroupBoxMode = New System.Windows.Forms.GroupBox()
        Me.CheckBoxConstant = New System.Windows.Forms.CheckBox()
        Me.CheckBoxLockPosition = New System.Windows.Forms.CheckBox()
        Me.CheckBoxVerify = New System.Windows.Forms.CheckBox()
        Me.CheckBoxInvisible = New System.Windows.Forms.CheckBox()
        Me.GroupBoxAttribute = New System.Windows.Forms.GroupBox()
        Me.AttributeLabelDefault = New System.Windows.Forms.Label()
        Me.AttributeDefaultValue = New System.Windows.Forms.TextBox()
        Me.AttributeLabelPropmt = New System.Windows.Forms.Label()
        Me.AttributePrompt = New System.Windows.Forms.TextBox()
        Me.AttributeLabelTag = New System.Windows.Forms.Label()
        Me.GroupBoxTextSettings = New System.Windows.Forms.GroupBox()
        Me.TextBoxRotation = New System.Windows.Forms.TextBox()
        Me.TextBoxHeight = New System.Windows.Forms.TextBox()
        Me.ComboTextStyle = New System.Windows.Forms.ComboBox()
        Me.LabelRotation = New System.Windows.Forms.Label()
        Me.LabelTextHeight = New System.Windows.Forms.Label()
        Me.LabelTextStyle = New System.Windows.Forms.Label()
        Me.ButtonNew = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ComboAttributeName = New System.Windows.Forms.TextBox()
        Me.ComboJustification = New System.Windows.Forms.ComboBox()
        Me.LabelJustification = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPageAttributes = New System.Windows.Forms.TabPage()
        Me.LabelSelectedAttributeTag = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabPageProperties = New System.Windows.Forms.TabPage()
        Me.GroupBoxInsertionPoint.SuspendLayout()
        Me.GroupBoxMode.SuspendLayout()
        Me.GroupBoxAttribute.SuspendLayout()
        Me.GroupBoxTextSettings.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPageAttributes.SuspendLayout()
        Me.TabPageProperties.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxInsertionPoint
        '
        Me.GroupBoxInsertionPoint.Controls.Add(Me.Label7)
        Me.GroupBoxInsertionPoint.Controls.Add(Me.TextBoxZ)
        Me.GroupBoxInsertionPoint.Controls.Add(Me.Label6)
        Me.GroupBoxInsertionPoint.Controls.Add(Me.TextBoxY)
        Me.GroupBoxInsertionPoint.Controls.Add(Me.Label5)
        Me.GroupBoxInsertionPoint.Controls.Add(Me.TextBoxX)
        Me.GroupBoxInsertionPoint.Controls.Add(Me.CheckBoxSpecifyOnScreen)
        Me.GroupBoxInsertionPoint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxInsertionPoint.Location = New System.Drawing.Point(3, 156)
        Me.GroupBoxInsertionPoint.Name = My.Resources.GFunctions.AFWorldPoint
        Me.GroupBoxInsertionPoint.Size = New System.Drawing.Size(152, 143)
        Me.GroupBoxInsertionPoint.TabIndex = 23
        Me.GroupBoxInsertionPoint.TabStop = False
        Me.GroupBoxInsertionPoint.Text = My.Resources.GFunctions.InsPt
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 99)
        Me.Label7.Name = My.Resources.GFunctions.ALEspecZ
        Me.Label7.Size = New System.Drawing.Size(17, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = My.Resources.GFunctions.Z
        '
        'TextBoxZ
        '
        Me.TextBoxZ.Enabled = False
        Me.TextBoxZ.Location = New System.Drawing.Point(37, 96)
        Me.TextBoxZ.Name = My.Resources.GFunctions.ALEspecTBZ
        Me.TextBoxZ.Size = New System.Drawing.Size(97, 20)
        Me.TextBoxZ.TabIndex = 16
        Me.TextBoxZ.Text = My.Resources.GFunctions.__
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 73)
        Me.Label6.Name = My.Resources.GFunctions.ALEspecY
        Me.Label6.Size = New System.Drawing.Size(17, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = My.Resources.GFunctions.Y
        '
        'TextBoxY
        '
        Me.TextBoxY.Enabled = False
        Me.TextBoxY.Location = New System.Drawing.Point(37, 70)
        Me.TextBoxY.Name = My.Resources.GFunctions.ALEspecTBY
        Me.TextBoxY.Size = New System.Drawing.Size(97, 20)
        Me.TextBoxY.TabIndex = 14
        Me.TextBoxY.Text = My.Resources.GFunctions.__
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 47)
        Me.Label5.Name = My.Resources.GFunctions.ALEspecX
        Me.Label5.Size = New System.Drawing.Size(17, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = My.Resources.GFunctions.X
        '
        'TextBoxX
        '
        Me.TextBoxX.Enabled = False
        Me.TextBoxX.Location = New System.Drawing.Point(37, 44)
        Me.TextBoxX.Name = My.Resources.GFunctions.ALEspecTBX
        Me.TextBoxX.Size = New System.Drawing.Size(97, 20)
        Me.TextBoxX.TabIndex = 12
        Me.TextBoxX.Text = My.Resources.GFunctions.__
        '
        'CheckBoxSpecifyOnScreen
        '
        Me.CheckBoxSpecifyOnScreen.AutoSize = True
        Me.CheckBoxSpecifyOnScreen.Checked = True
        Me.CheckBoxSpecifyOnScreen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxSpecifyOnScreen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBoxSpecifyOnScreen.Location = New System.Drawing.Point(18, 21)
        Me.CheckBoxSpecifyOnScreen.Name = My.Resources.GFunctions.ALSpecPant
        Me.CheckBoxSpecifyOnScreen.Size = New System.Drawing.Size(117, 18)
        Me.CheckBoxSpecifyOnScreen.TabIndex = 0
        Me.CheckBoxSpecifyOnScreen.Text = My.Resources.GFunctions.ALMSpec
        Me.CheckBoxSpecifyOnScreen.UseVisualStyleBackColor = True
        '
        'GroupBoxMode
        '
        Me.GroupBoxMode.Controls.Add(Me.CheckBoxConstant)
        Me.GroupBoxMode.Controls.Add(Me.CheckBoxLockPosition)
        Me.GroupBoxMode.Controls.Add(Me.CheckBoxVerify)
        Me.GroupBoxMode.Controls.Add(Me.CheckBoxInvisible)
        Me.GroupBoxMode.Location = New System.Drawing.Point(6, 6)
        Me.GroupBoxMode.Name = My.Resources.GFunctions.AFGroupBoxMode
        Me.GroupBoxMode.Size = New System.Drawing.Size(152, 144)
        Me.GroupBoxMode.TabIndex = 24
        Me.GroupBoxMode.TabStop = False
        Me.GroupBoxMode.Text = My.Resources.GFunctions.AFMode
        '
        'CheckBoxConstant
        '
        Me.CheckBoxConstant.AutoSize = True
        Me.CheckBoxConstant.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBoxConstant.Location = New System.Drawing.Point(11, 50)
        Me.CheckBoxConstant.Name = My.Resources.GFunctions.ALCBConstant
        Me.CheckBoxConstant.Size = New System.Drawing.Size(74, 18)
        Me.CheckBoxConstant.TabIndex = 4
        Me.CheckBoxConstant.Text = My.Resources.GFunctions.AFConstant
        Me.CheckBoxConstant.UseVisualStyleBackColor = True
        '
        'CheckBoxLockPosition
        '
        Me.CheckBoxLockPosition.AutoSize = True
        Me.CheckBoxLockPosition.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBoxLockPosition.Location = New System.Drawing.Point(11, 98)
        Me.CheckBoxLockPosition.Name = My.Resources.GFunctions.ALCBLockPosition
        Me.CheckBoxLockPosition.Size = New System.Drawing.Size(96, 18)
        Me.CheckBoxLockPosition.TabIndex = 3
        Me.CheckBoxLockPosition.Text = My.Resources.GFunctions.AFLockPosition
        Me.CheckBoxLockPosition.UseVisualStyleBackColor = True
        '
        'CheckBoxVerify
        '
        Me.CheckBoxVerify.AutoSize = True
        Me.CheckBoxVerify.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBoxVerify.Location = New System.Drawing.Point(11, 74)
        Me.CheckBoxVerify.Name = My.Resources.GFunctions.ActCbVerify
        Me.CheckBoxVerify.Size = New System.Drawing.Size(58, 18)
        Me.CheckBoxVerify.TabIndex = 2
        Me.CheckBoxVerify.Text = My.Resources.GFunctions.AFVerf
        Me.CheckBoxVerify.UseVisualStyleBackColor = True
        '
        'CheckBoxInvisible
        '
        Me.CheckBoxInvisible.AutoSize = True
        Me.CheckBoxInvisible.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBoxInvisible.Location = New System.Drawing.Point(11, 26)
        Me.CheckBoxInvisible.Name = My.Resources.GFunctions.ALCBInvisible
        Me.CheckBoxInvisible.Size = New System.Drawing.Size(70, 18)
        Me.CheckBoxInvisible.TabIndex = 1
        Me.CheckBoxInvisible.Text = My.Resources.GFunctions.AFHidFlag
        Me.CheckBoxInvisible.UseVisualStyleBackColor = True
        '
        'GroupBoxAttribute
        '
        Me.GroupBoxAttribute.Controls.Add(Me.ComboAttributeName)
        Me.GroupBoxAttribute.Controls.Add(Me.AttributeLabelDefault)
        Me.GroupBoxAttribute.Controls.Add(Me.AttributeDefaultValue)
        Me.GroupBoxAttribute.Controls.Add(Me.AttributeLabelPropmt)
        Me.GroupBoxAttribute.Controls.Add(Me.AttributePrompt)
        Me.GroupBoxAttribute.Controls.Add(Me.AttributeLabelTag)
        Me.GroupBoxAttribute.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxAttribute.Location = New System.Drawing.Point(164, 6)
        Me.GroupBoxAttribute.Name = My.Resources.GFunctions.AFGroupBoxAtt
        Me.GroupBoxAttribute.Size = New System.Drawing.Size(272, 109)
        Me.GroupBoxAttribute.TabIndex = 25
        Me.GroupBoxAttribute.TabStop = False
        Me.GroupBoxAttribute.Text = My.Resources.GFunctions.AFNAtt
        '
        'AttributeLabelDefault
        '
        Me.AttributeLabelDefault.AutoSize = True
        Me.AttributeLabelDefault.Location = New System.Drawing.Point(11, 81)
        Me.AttributeLabelDefault.Name = My.Resources.GFunctions.ALDefVal
        Me.AttributeLabelDefault.Size = New System.Drawing.Size(44, 13)
        Me.AttributeLabelDefault.TabIndex = 17
        Me.AttributeLabelDefault.Text = My.Resources.GFunctions.DefVal
        '
        'AttributeDefaultValue
        '
        Me.AttributeDefaultValue.Location = New System.Drawing.Point(93, 79)
        Me.AttributeDefaultValue.Name = My.Resources.GFunctions.ALDefvaBox
        Me.AttributeDefaultValue.Size = New System.Drawing.Size(144, 20)
        Me.AttributeDefaultValue.TabIndex = 16
        '
        'AttributeLabelPropmt
        '
        Me.AttributeLabelPropmt.AutoSize = True
        Me.AttributeLabelPropmt.Location = New System.Drawing.Point(11, 55)
        Me.AttributeLabelPropmt.Name = My.Resources.GFunctions.ALPromt
        Me.AttributeLabelPropmt.Size = New System.Drawing.Size(43, 13)
        Me.AttributeLabelPropmt.TabIndex = 15
        Me.AttributeLabelPropmt.Text = My.Resources.GFunctions.Promt
        '
        'AttributePrompt
        '
        Me.AttributePrompt.Location = New System.Drawing.Point(93, 53)
        Me.AttributePrompt.Name = My.Resources.GFunctions.ALPromtBox
        Me.AttributePrompt.Size = New System.Drawing.Size(144, 20)
        Me.AttributePrompt.TabIndex = 14
        '
        'AttributeLabelTag
        '
        Me.AttributeLabelTag.AutoSize = True
        Me.AttributeLabelTag.Location = New System.Drawing.Point(11, 29)
        Me.AttributeLabelTag.Name = My.Resources.GFunctions.AFLTag
        Me.AttributeLabelTag.Size = New System.Drawing.Size(29, 13)
        Me.AttributeLabelTag.TabIndex = 13
        Me.AttributeLabelTag.Text = My.Resources.GFunctions.Tag
        '
        'GroupBoxTextSettings
        '
        Me.GroupBoxTextSettings.Controls.Add(Me.TextBoxRotation)
        Me.GroupBoxTextSettings.Controls.Add(Me.TextBoxHeight)
        Me.GroupBoxTextSettings.Controls.Add(Me.ComboTextStyle)
        Me.GroupBoxTextSettings.Controls.Add(Me.ComboJustification)
        Me.GroupBoxTextSettings.Controls.Add(Me.LabelRotation)
        Me.GroupBoxTextSettings.Controls.Add(Me.LabelTextHeight)
        Me.GroupBoxTextSettings.Controls.Add(Me.LabelTextStyle)
        Me.GroupBoxTextSettings.Controls.Add(Me.LabelJustification)
        Me.GroupBoxTextSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxTextSettings.Location = New System.Drawing.Point(164, 124)
        Me.GroupBoxTextSettings.Name = My.Resources.GFunctions.AFGroupTextSet
        Me.GroupBoxTextSettings.Size = New System.Drawing.Size(272, 175)
        Me.GroupBoxTextSettings.TabIndex = 26
        Me.GroupBoxTextSettings.TabStop = False
        Me.GroupBoxTextSettings.Text = My.Resources.GFunctions.AFTextSetGP
        '
        'TextBoxRotation
        '
        Me.TextBoxRotation.Location = New System.Drawing.Point(93, 79)
        Me.TextBoxRotation.Name = My.Resources.GFunctions.AFTBR
        Me.TextBoxRotation.Size = New System.Drawing.Size(114, 20)
        Me.TextBoxRotation.TabIndex = 21
        Me.TextBoxRotation.Text = My.Resources.GFunctions.__
        '
        'TextBoxHeight
        '
        Me.TextBoxHeight.Location = New System.Drawing.Point(93, 53)
        Me.TextBoxHeight.Name = My.Resources.GFunctions.AFTBH
        Me.TextBoxHeight.Size = New System.Drawing.Size(114, 20)
        Me.TextBoxHeight.TabIndex = 20
        Me.TextBoxHeight.Text = My.Resources.GFunctions.__
        '
        'ComboTextStyle
        '
        Me.ComboTextStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTextStyle.FormattingEnabled = True
        Me.ComboTextStyle.Location = New System.Drawing.Point(93, 26)
        Me.ComboTextStyle.Name = My.Resources.GFunctions.AFTBTS
        Me.ComboTextStyle.Size = New System.Drawing.Size(114, 21)
        Me.ComboTextStyle.TabIndex = 19
        '
        'LabelRotation
        '
        Me.LabelRotation.AutoSize = True
        Me.LabelRotation.Location = New System.Drawing.Point(10, 82)
        Me.LabelRotation.Name = My.Resources.GFunctions.AF4All
        Me.LabelRotation.Size = New System.Drawing.Size(50, 13)
        Me.LabelRotation.TabIndex = 17
        Me.LabelRotation.Text = My.Resources.GFunctions.AFRotlabel
        '
        'LabelTextHeight
        '
        Me.LabelTextHeight.AutoSize = True
        Me.LabelTextHeight.Location = New System.Drawing.Point(10, 56)
        Me.LabelTextHeight.Name = My.Resources.GFunctions.AFTHLabel
        Me.LabelTextHeight.Size = New System.Drawing.Size(63, 13)
        Me.LabelTextHeight.TabIndex = 16
        Me.LabelTextHeight.Text = My.Resources.GFunctions.TH
        '
        'LabelTextStyle
        '
        Me.LabelTextStyle.AutoSize = True
        Me.LabelTextStyle.Location = New System.Drawing.Point(10, 29)
        Me.LabelTextStyle.Name = My.Resources.GFunctions.AFlabelTS
        Me.LabelTextStyle.Size = New System.Drawing.Size(55, 13)
        Me.LabelTextStyle.TabIndex = 15
        Me.LabelTextStyle.Text = My.Resources.GFunctions.TStyle
        '
        'ButtonNew
        '
        Me.ButtonNew.Location = New System.Drawing.Point(321, 349)
        Me.ButtonNew.Name = My.Resources.GFunctions.AFButtonNew
        Me.ButtonNew.Size = New System.Drawing.Size(76, 28)
        Me.ButtonNew.TabIndex = 27
        Me.ButtonNew.Text = My.Resources.GFunctions.OK
        Me.ButtonNew.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(403, 349)
        Me.ButtonCancel.Name = My.Resources.GFunctions.AFButtonCancel
        Me.ButtonCancel.Size = New System.Drawing.Size(76, 28)
        Me.ButtonCancel.TabIndex = 28
        Me.ButtonCancel.Text = My.Resources.GFunctions.Canc
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ComboAttributeName
        '
        Me.ComboAttributeName.Location = New System.Drawing.Point(93, 26)
        Me.ComboAttributeName.Name = My.Resources.GFunctions.ALAtttext
        Me.ComboAttributeName.Size = New System.Drawing.Size(144, 20)
        Me.ComboAttributeName.TabIndex = 18
        '
        'ComboJustification
        '
        Me.ComboJustification.FormattingEnabled = True
        Me.ComboJustification.Location = New System.Drawing.Point(228, 29)
        Me.ComboJustification.Name = My.Resources.GFunctions.ATSComboJust
        Me.ComboJustification.Size = New System.Drawing.Size(114, 21)
        Me.ComboJustification.TabIndex = 18
        Me.ComboJustification.Visible = False
        '
        'LabelJustification
        '
        Me.LabelJustification.AutoSize = True
        Me.LabelJustification.Location = New System.Drawing.Point(225, 13)
        Me.LabelJustification.Name = My.Resources.GFunctions.ATSLabelJust
        Me.LabelJustification.Size = New System.Drawing.Size(65, 13)
        Me.LabelJustification.TabIndex = 14
        Me.LabelJustification.Text = My.Resources.GFunctions.Justify
        Me.LabelJustification.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPageAttributes)
        Me.TabControl1.Controls.Add(Me.TabPageProperties)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = My.Resources.GFunctions.AFTabControl
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(470, 331)
        Me.TabControl1.TabIndex = 29
        '
        'TabPageAttributes
        '
        Me.TabPageAttributes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPageAttributes.Controls.Add(Me.Label9)
        Me.TabPageAttributes.Controls.Add(Me.TextBox1)
        Me.TabPageAttributes.Controls.Add(Me.ListView1)
        Me.TabPageAttributes.Controls.Add(Me.LabelSelectedAttributeTag)
        Me.TabPageAttributes.Controls.Add(Me.Label2)
        Me.TabPageAttributes.Controls.Add(Me.Label3)
        Me.TabPageAttributes.Controls.Add(Me.Label8)
        Me.TabPageAttributes.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAttributes.Name = My.Resources.GFunctions.AFTabPageAtt
        Me.TabPageAttributes.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageAttributes.Size = New System.Drawing.Size(462, 305)
        Me.TabPageAttributes.TabIndex = 0
        Me.TabPageAttributes.Text = My.Resources.GFunctions.AFTabPageAtt
        '
        'LabelSelectedAttributeTag
        '
        Me.LabelSelectedAttributeTag.AutoSize = True
        Me.LabelSelectedAttributeTag.Location = New System.Drawing.Point(49, 30)
        Me.LabelSelectedAttributeTag.Name = My.Resources.GFunctions.AFLDefualtAttList
        Me.LabelSelectedAttributeTag.Size = New System.Drawing.Size(28, 13)
        Me.LabelSelectedAttributeTag.TabIndex = 36
        Me.LabelSelectedAttributeTag.Text = My.Resources.GFunctions.__
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(128, 269)
        Me.TextBox1.Name = My.Resources.GFunctions.AFSelectedAttTextBox
        Me.TextBox1.Size = New System.Drawing.Size(315, 20)
        Me.TextBox1.TabIndex = 38
        '
        'ListView1
        '
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(6, 46)
        Me.ListView1.Name = My.Resources.GFunctions.AFListViewListAtt
        Me.ListView1.Size = New System.Drawing.Size(437, 206)
        Me.ListView1.TabIndex = 37
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 30)
        Me.Label2.Name = My.Resources.GFunctions.AFLTagAttList
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = My.Resources.GFunctions.Tag
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(49, 6)
        Me.Label3.Name = My.Resources.GFunctions.AFLDefaultBlockName
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = My.Resources.GFunctions.__
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 6)
        Me.Label8.Name = My.Resources.GFunctions.AFLAttList
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = My.Resources.GFunctions.AFLAlist
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label9.Location = New System.Drawing.Point(76, 272)
        Me.Label9.Name = My.Resources.GFunctions.AFLSelectedAttTag
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 41
        Me.Label9.Text = My.Resources.GFunctions.__
        '
        'TabPageProperties
        '
        Me.TabPageProperties.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPageProperties.Controls.Add(Me.GroupBoxMode)
        Me.TabPageProperties.Controls.Add(Me.GroupBoxInsertionPoint)
        Me.TabPageProperties.Controls.Add(Me.GroupBoxAttribute)
        Me.TabPageProperties.Controls.Add(Me.GroupBoxTextSettings)
        Me.TabPageProperties.Location = New System.Drawing.Point(4, 22)
        Me.TabPageProperties.Name = My.Resources.GFunctions.AFNTabProperties
        Me.TabPageProperties.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageProperties.Size = New System.Drawing.Size(462, 305)
        Me.TabPageProperties.TabIndex = 1
        Me.TabPageProperties.Text = My.Resources.GFunctions.AFTProperties
        '
        'AttributeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(496, 389)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ButtonNew)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = My.Resources.GFunctions.Afname
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = My.Resources.GFunctions.Afname
        Me.GroupBoxInsertionPoint.ResumeLayout(False)
        Me.GroupBoxInsertionPoint.PerformLayout()
        Me.GroupBoxMode.ResumeLayout(False)
        Me.GroupBoxMode.PerformLayout()
        Me.GroupBoxAttribute.ResumeLayout(False)
        Me.GroupBoxAttribute.PerformLayout()
        Me.GroupBoxTextSettings.ResumeLayout(False)
        Me.GroupBoxTextSettings.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageAttributes.ResumeLayout(False)
        Me.TabPageAttributes.PerformLayout()
        Me.TabPageProperties.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxInsertionPoint As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBoxZ As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBoxY As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxX As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxSpecifyOnScreen As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxMode As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxVerify As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxInvisible As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxAttribute As System.Windows.Forms.GroupBox
    Friend WithEvents AttributeLabelDefault As System.Windows.Forms.Label
    Friend WithEvents AttributeDefaultValue As System.Windows.Forms.TextBox
    Friend WithEvents AttributeLabelPropmt As System.Windows.Forms.Label
    Friend WithEvents AttributePrompt As System.Windows.Forms.TextBox
    Friend WithEvents AttributeLabelTag As System.Windows.Forms.Label
    Friend WithEvents GroupBoxTextSettings As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxRotation As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxHeight As System.Windows.Forms.TextBox
    Friend WithEvents ComboTextStyle As System.Windows.Forms.ComboBox
    Friend WithEvents LabelRotation As System.Windows.Forms.Label
    Friend WithEvents LabelTextHeight As System.Windows.Forms.Label
    Friend WithEvents LabelTextStyle As System.Windows.Forms.Label
    Friend WithEvents ButtonNew As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ComboAttributeName As System.Windows.Forms.TextBox
    Friend WithEvents ComboJustification As System.Windows.Forms.ComboBox
    Friend WithEvents LabelJustification As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPageAttributes As System.Windows.Forms.TabPage
    Friend WithEvents TabPageProperties As System.Windows.Forms.TabPage
    Friend WithEvents LabelSelectedAttributeTag As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxConstant As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxLockPosition As System.Windows.Forms.CheckBox
End Class
