<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PointStylesForm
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxPointSize = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RadioButtonRelative = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAbsolute = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Location = New System.Drawing.Point(83, 343)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(164, 343)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 232)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Point Size"
        '
        'TextBoxPointSize
        '
        Me.TextBoxPointSize.Location = New System.Drawing.Point(82, 229)
        Me.TextBoxPointSize.Name = "TextBoxPointSize"
        Me.TextBoxPointSize.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxPointSize.TabIndex = 3
        Me.TextBoxPointSize.Text = "40"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(188, 232)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "%"
        '
        'RadioButtonRelative
        '
        Me.RadioButtonRelative.AutoSize = True
        Me.RadioButtonRelative.Location = New System.Drawing.Point(15, 282)
        Me.RadioButtonRelative.Name = "RadioButtonRelative"
        Me.RadioButtonRelative.Size = New System.Drawing.Size(155, 17)
        Me.RadioButtonRelative.TabIndex = 5
        Me.RadioButtonRelative.Text = "Point size relative to page"
        Me.RadioButtonRelative.UseVisualStyleBackColor = True
        '
        'RadioButtonAbsolute
        '
        Me.RadioButtonAbsolute.AutoSize = True
        Me.RadioButtonAbsolute.Checked = True
        Me.RadioButtonAbsolute.Location = New System.Drawing.Point(15, 305)
        Me.RadioButtonAbsolute.Name = "RadioButtonAbsolute"
        Me.RadioButtonAbsolute.Size = New System.Drawing.Size(146, 17)
        Me.RadioButtonAbsolute.TabIndex = 6
        Me.RadioButtonAbsolute.TabStop = True
        Me.RadioButtonAbsolute.Text = "Use absolute point size"
        Me.RadioButtonAbsolute.UseVisualStyleBackColor = True
        '
        'PointStylesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(261, 378)
        Me.Controls.Add(Me.RadioButtonAbsolute)
        Me.Controls.Add(Me.RadioButtonRelative)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxPointSize)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "PointStylesForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Set Point Style"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxPointSize As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RadioButtonRelative As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAbsolute As System.Windows.Forms.RadioButton
End Class
