<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuickSearchForm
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
        Me.ComboApplyTo = New System.Windows.Forms.ComboBox()
        Me.ComboObjectType = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ListBoxProperties = New System.Windows.Forms.ListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboOperator = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboValue = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBoxApply = New System.Windows.Forms.GroupBox()
        Me.RadioExclude = New System.Windows.Forms.RadioButton()
        Me.Radioinclude = New System.Windows.Forms.RadioButton()
        Me.CheckAppend = New System.Windows.Forms.CheckBox()
        Me.GroupBoxApply.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 29)
        Me.Label1.Name = UiStrings.Label1Name()
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = UiStrings.Label1Text()
        '
        'ComboApplyTo
        '
        Me.ComboApplyTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboApplyTo.FormattingEnabled = True
        Me.ComboApplyTo.Items.AddRange(New Object() {UiStrings.ApplyToItem()})
        Me.ComboApplyTo.Location = New System.Drawing.Point(87, 26)
        Me.ComboApplyTo.Name = UiStrings.ComboApplyToName()
        Me.ComboApplyTo.Size = New System.Drawing.Size(187, 21)
        Me.ComboApplyTo.TabIndex = 1
        '
        'ComboObjectType
        '
        Me.ComboObjectType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboObjectType.FormattingEnabled = True
        Me.ComboObjectType.Items.AddRange(New Object() {UiStrings.ObjectType1(), UiStrings.ObjectType2(), UiStrings.ObjectType3(), UiStrings.ObjectType4(), UiStrings.ObjectType5(), UiStrings.ObjectType6(), UiStrings.ObjectType7(), UiStrings.ObjectType8()})
        Me.ComboObjectType.Location = New System.Drawing.Point(87, 53)
        Me.ComboObjectType.Name = UiStrings.ComboObjectTypeName()
        Me.ComboObjectType.Size = New System.Drawing.Size(187, 21)
        Me.ComboObjectType.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 56)
        Me.Label2.Name = UiStrings.Label2Name()
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = UiStrings.Label2Text()
        '
        'ListBoxProperties
        '
        Me.ListBoxProperties.FormattingEnabled = True
        Me.ListBoxProperties.Items.AddRange(New Object() {UiStrings.CommonProperty1(), UiStrings.CommonProperty2(), UiStrings.CommonProperty3(), UiStrings.CommonProperty4()})
        Me.ListBoxProperties.Location = New System.Drawing.Point(87, 93)
        Me.ListBoxProperties.Name = UiStrings.ListBoxPropertiesName()
        Me.ListBoxProperties.Size = New System.Drawing.Size(187, 186)
        Me.ListBoxProperties.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 93)
        Me.Label3.Name = UiStrings.Label3Name()
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = UiStrings.Label3Text()
        '
        'ComboOperator
        '
        Me.ComboOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboOperator.FormattingEnabled = True
        Me.ComboOperator.Items.AddRange(New Object() {UiStrings.Operator1(), UiStrings.Operator2(), UiStrings.Operator3(), UiStrings.Operator4(), UiStrings.Operator5()})
        Me.ComboOperator.Location = New System.Drawing.Point(87, 287)
        Me.ComboOperator.Name = UiStrings.ComboOperatorName()
        Me.ComboOperator.Size = New System.Drawing.Size(187, 21)
        Me.ComboOperator.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(27, 290)
        Me.Label4.Name = UiStrings.Label4Name()
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = UiStrings.Label4Text()
        '
        'ComboValue
        '
        Me.ComboValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboValue.FormattingEnabled = True
        Me.ComboValue.Location = New System.Drawing.Point(87, 317)
        Me.ComboValue.Name = UiStrings.ComboValueName()
        Me.ComboValue.Size = New System.Drawing.Size(187, 21)
        Me.ComboValue.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(41, 320)
        Me.Label5.Name = UiStrings.Label5Name()
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = UiStrings.Label5Text()
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Location = New System.Drawing.Point(118, 499)
        Me.Button1.Name = UiStrings.Button1Name()
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = UiStrings.Button1Text()
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Location = New System.Drawing.Point(199, 499)
        Me.Button2.Name = UiStrings.Button2Name()
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 11
        Me.Button2.Text = UiStrings.Button2Text()
        Me.Button2.UseVisualStyleBackColor = False
        '
        'GroupBoxApply
        '
        Me.GroupBoxApply.Controls.Add(Me.RadioExclude)
        Me.GroupBoxApply.Controls.Add(Me.Radioinclude)
        Me.GroupBoxApply.Location = New System.Drawing.Point(25, 362)
        Me.GroupBoxApply.Name = UiStrings.GroupBoxApplyName()
        Me.GroupBoxApply.Size = New System.Drawing.Size(249, 76)
        Me.GroupBoxApply.TabIndex = 12
        Me.GroupBoxApply.TabStop = False
        Me.GroupBoxApply.Text = UiStrings.GroupBoxApplyText()
        '
        'RadioExclude
        '
        Me.RadioExclude.AutoSize = True
        Me.RadioExclude.Location = New System.Drawing.Point(21, 47)
        Me.RadioExclude.Name = UiStrings.RadioExcludeName()
        Me.RadioExclude.Size = New System.Drawing.Size(158, 17)
        Me.RadioExclude.TabIndex = 1
        Me.RadioExclude.Text = UiStrings.RadioExcludeText()
        Me.RadioExclude.UseVisualStyleBackColor = True
        '
        'Radioinclude
        '
        Me.Radioinclude.AutoSize = True
        Me.Radioinclude.Checked = True
        Me.Radioinclude.Location = New System.Drawing.Point(21, 24)
        Me.Radioinclude.Name = UiStrings.RadioincludeName()
        Me.Radioinclude.Size = New System.Drawing.Size(155, 17)
        Me.Radioinclude.TabIndex = 0
        Me.Radioinclude.TabStop = True
        Me.Radioinclude.Text = UiStrings.RadioincludeText()
        Me.Radioinclude.UseVisualStyleBackColor = True
        '
        'CheckAppend
        '
        Me.CheckAppend.AutoSize = True
        Me.CheckAppend.Location = New System.Drawing.Point(25, 452)
        Me.CheckAppend.Name = UiStrings.CheckAppendName()
        Me.CheckAppend.Size = New System.Drawing.Size(173, 17)
        Me.CheckAppend.TabIndex = 13
        Me.CheckAppend.Text = UiStrings.CheckAppendText()
        Me.CheckAppend.UseVisualStyleBackColor = True
        '
        'QuickSearchForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(302, 536)
        Me.Controls.Add(Me.CheckAppend)
        Me.Controls.Add(Me.GroupBoxApply)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ComboValue)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ComboOperator)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ListBoxProperties)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboObjectType)
        Me.Controls.Add(Me.ComboApplyTo)
        Me.Controls.Add(Me.Label1)
        Me.Name = UiStrings.FormName()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = UiStrings.FormText()
        Me.GroupBoxApply.ResumeLayout(False)
        Me.GroupBoxApply.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboApplyTo As System.Windows.Forms.ComboBox
    Friend WithEvents ComboObjectType As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ListBoxProperties As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboOperator As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboValue As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBoxApply As System.Windows.Forms.GroupBox
    Friend WithEvents RadioExclude As System.Windows.Forms.RadioButton
    Friend WithEvents Radioinclude As System.Windows.Forms.RadioButton
    Friend WithEvents CheckAppend As System.Windows.Forms.CheckBox
End Class
