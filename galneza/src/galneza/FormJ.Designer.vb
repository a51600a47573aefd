Imports App.Drawing

Namespace galneza
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormJ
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
        Me.LeftLabel = New System.Windows.Forms.Label()
        Me.LeftComboBox = New System.Windows.Forms.ComboBox()
        Me.DoubleSidedCheckBox = New System.Windows.Forms.CheckBox()
        Me.FactorGroupBox = New System.Windows.Forms.GroupBox()
        Me.RightComboBox = New System.Windows.Forms.ComboBox()
        Me.RightLabel = New System.Windows.Forms.Label()
        Me.StyleGroupBox = New System.Windows.Forms.GroupBox()
        Me.CommercialRadio = New System.Windows.Forms.RadioButton()
        Me.AdvancedRadio = New System.Windows.Forms.RadioButton()
        Me.MediumRadio = New System.Windows.Forms.RadioButton()
        Me.LowRadio = New System.Windows.Forms.RadioButton()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.FactorGroupBox.SuspendLayout()
        Me.StyleGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'LeftLabel
        '
        Me.LeftLabel.AutoSize = True
        Me.LeftLabel.Location = New System.Drawing.Point(7, 48)
        Me.LeftLabel.Name = App2.AttributeKeys.LeftLabelName()
        Me.LeftLabel.Size = New System.Drawing.Size(53, 13)
        Me.LeftLabel.TabIndex = 13
        Me.LeftLabel.Text = App2.AttributeKeys.LeftLabelText()
        '
        'LeftComboBox
        '
        Me.LeftComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LeftComboBox.FormattingEnabled = True
        Me.LeftComboBox.Location = New System.Drawing.Point(87, 45)
        Me.LeftComboBox.Name = App2.AttributeKeys.LeftComboBoxName()
        Me.LeftComboBox.Size = New System.Drawing.Size(346, 21)
        Me.LeftComboBox.TabIndex = 12
        '
        'DoubleSidedCheckBox
        '
        Me.DoubleSidedCheckBox.AutoSize = True
        Me.DoubleSidedCheckBox.Checked = True
        Me.DoubleSidedCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DoubleSidedCheckBox.Location = New System.Drawing.Point(360, 22)
        Me.DoubleSidedCheckBox.Name = App2.AttributeKeys.DoubleSidedCheckBoxName()
        Me.DoubleSidedCheckBox.Size = New System.Drawing.Size(73, 17)
        Me.DoubleSidedCheckBox.TabIndex = 14
        Me.DoubleSidedCheckBox.Text = App2.AttributeKeys.DoubleSidedCheckBoxText()
        Me.DoubleSidedCheckBox.UseVisualStyleBackColor = True
        '
        'FactorGroupBox
        '
        Me.FactorGroupBox.Controls.Add(Me.RightComboBox)
        Me.FactorGroupBox.Controls.Add(Me.DoubleSidedCheckBox)
        Me.FactorGroupBox.Controls.Add(Me.RightLabel)
        Me.FactorGroupBox.Controls.Add(Me.LeftComboBox)
        Me.FactorGroupBox.Controls.Add(Me.LeftLabel)
        Me.FactorGroupBox.Location = New System.Drawing.Point(12, 12)
        Me.FactorGroupBox.Name = App2.AttributeKeys.FactorGroupBoxName()
        Me.FactorGroupBox.Size = New System.Drawing.Size(442, 101)
        Me.FactorGroupBox.TabIndex = 15
        Me.FactorGroupBox.TabStop = False
        Me.FactorGroupBox.Text = App2.AttributeKeys.FactorGroupBoxText()
        '
        'RightComboBox
        '
        Me.RightComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RightComboBox.FormattingEnabled = True
        Me.RightComboBox.Location = New System.Drawing.Point(87, 72)
        Me.RightComboBox.Name = App2.AttributeKeys.RightComboBoxName()
        Me.RightComboBox.Size = New System.Drawing.Size(346, 21)
        Me.RightComboBox.TabIndex = 15
        Me.RightComboBox.Visible = False
        '
        'RightLabel
        '
        Me.RightLabel.AutoSize = True
        Me.RightLabel.Enabled = False
        Me.RightLabel.Location = New System.Drawing.Point(7, 75)
        Me.RightLabel.Name = App2.AttributeKeys.RightLabelName()
        Me.RightLabel.Size = New System.Drawing.Size(57, 13)
        Me.RightLabel.TabIndex = 16
        Me.RightLabel.Text = App2.AttributeKeys.RightLabelText()
        Me.RightLabel.Visible = False
        '
        'StyleGroupBox
        '
        Me.StyleGroupBox.Controls.Add(Me.CommercialRadio)
        Me.StyleGroupBox.Controls.Add(Me.AdvancedRadio)
        Me.StyleGroupBox.Controls.Add(Me.MediumRadio)
        Me.StyleGroupBox.Controls.Add(Me.LowRadio)
        Me.StyleGroupBox.Location = New System.Drawing.Point(12, 120)
        Me.StyleGroupBox.Name = App2.AttributeKeys.StyleGroupBoxName()
        Me.StyleGroupBox.Size = New System.Drawing.Size(442, 54)
        Me.StyleGroupBox.TabIndex = 16
        Me.StyleGroupBox.TabStop = False
        Me.StyleGroupBox.Text = App2.AttributeKeys.StyleGroupBoxText()
        '
        'CommercialRadio
        '
        Me.CommercialRadio.AutoSize = True
        Me.CommercialRadio.Location = New System.Drawing.Point(206, 20)
        Me.CommercialRadio.Name = App2.AttributeKeys.CommercialRadioName()
        Me.CommercialRadio.Size = New System.Drawing.Size(51, 17)
        Me.CommercialRadio.TabIndex = 3
        Me.CommercialRadio.Text = App2.AttributeKeys.CommercialRadioText()
        Me.CommercialRadio.UseVisualStyleBackColor = True
        '
        'AdvancedRadio
        '
        Me.AdvancedRadio.AutoSize = True
        Me.AdvancedRadio.Location = New System.Drawing.Point(126, 20)
        Me.AdvancedRadio.Name = App2.AttributeKeys.AdvancedRadioName()
        Me.AdvancedRadio.Size = New System.Drawing.Size(63, 17)
        Me.AdvancedRadio.TabIndex = 2
        Me.AdvancedRadio.Text = App2.AttributeKeys.AdvancedRadioText()
        Me.AdvancedRadio.UseVisualStyleBackColor = True
        '
        'MediumRadio
        '
        Me.MediumRadio.AutoSize = True
        Me.MediumRadio.Checked = True
        Me.MediumRadio.Location = New System.Drawing.Point(64, 20)
        Me.MediumRadio.Name = App2.AttributeKeys.MediumRadioName()
        Me.MediumRadio.Size = New System.Drawing.Size(45, 17)
        Me.MediumRadio.TabIndex = 1
        Me.MediumRadio.TabStop = True
        Me.MediumRadio.Text = App2.AttributeKeys.MediumRadioText()
        Me.MediumRadio.UseVisualStyleBackColor = True
        '
        'LowRadio
        '
        Me.LowRadio.AutoSize = True
        Me.LowRadio.Location = New System.Drawing.Point(10, 20)
        Me.LowRadio.Name = App2.AttributeKeys.LowRadioName()
        Me.LowRadio.Size = New System.Drawing.Size(37, 17)
        Me.LowRadio.TabIndex = 0
        Me.LowRadio.Text = App2.AttributeKeys.LowRadioText()
        Me.LowRadio.UseVisualStyleBackColor = True
        '
        'CancelBtn
        '
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Image = ImageResources.CancelIcon
        Me.CancelBtn.Location = New System.Drawing.Point(379, 186)
        Me.CancelBtn.Name = App2.AttributeKeys.CancelButtonName()
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 17
        Me.CancelBtn.Text = App2.AttributeKeys.CancelButtonText()
        Me.CancelBtn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Image = ImageResources.OkIcon
        Me.OkButton.Location = New System.Drawing.Point(298, 186)
        Me.OkButton.Name = App2.AttributeKeys.OkButtonName()
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 18
        Me.OkButton.Text = App2.AttributeKeys.OkButtonText()
        Me.OkButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'FormJ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(478, 221)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.StyleGroupBox)
        Me.Controls.Add(Me.FactorGroupBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = App2.AttributeKeys.FormJName()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = App2.AttributeKeys.FormJText()
        Me.FactorGroupBox.ResumeLayout(False)
        Me.FactorGroupBox.PerformLayout()
        Me.StyleGroupBox.ResumeLayout(False)
        Me.StyleGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LeftLabel As Label
    Friend WithEvents LeftComboBox As ComboBox
    Friend WithEvents DoubleSidedCheckBox As CheckBox
    Friend WithEvents FactorGroupBox As GroupBox
    Friend WithEvents RightComboBox As ComboBox
    Friend WithEvents RightLabel As Label
    Friend WithEvents StyleGroupBox As GroupBox
    Friend WithEvents CommercialRadio As RadioButton
    Friend WithEvents AdvancedRadio As RadioButton
    Friend WithEvents MediumRadio As RadioButton
    Friend WithEvents LowRadio As RadioButton
    Friend WithEvents CancelBtn As Button
    Friend WithEvents OkButton As Button
End Class
End Namespace
