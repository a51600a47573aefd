Namespace galneza
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRenk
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
        Me.RadioNone = New System.Windows.Forms.RadioButton()
        Me.RadioVoltage = New System.Windows.Forms.RadioButton()
        Me.RadioCurrent = New System.Windows.Forms.RadioButton()
        Me.CheckEnergyPath = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'RadioNone
        '
        Me.RadioNone.AutoSize = True
        Me.RadioNone.Checked = True
        Me.RadioNone.Location = New System.Drawing.Point(12, 23)
        Me.RadioNone.Name = "RadioNone"
        Me.RadioNone.Size = New System.Drawing.Size(44, 17)
        Me.RadioNone.TabIndex = 0
        Me.RadioNone.TabStop = True
        Me.RadioNone.Text = "Yok"
        Me.RadioNone.UseVisualStyleBackColor = True
        '
        'RadioVoltage
        '
        Me.RadioVoltage.AutoSize = True
        Me.RadioVoltage.Location = New System.Drawing.Point(12, 46)
        Me.RadioVoltage.Name = "RadioGerilim"
        Me.RadioVoltage.Size = New System.Drawing.Size(98, 17)
        Me.RadioVoltage.TabIndex = 1
        Me.RadioVoltage.Text = "Gerilim Hatları"
        Me.RadioVoltage.UseVisualStyleBackColor = True
        '
        'RadioCurrent
        '
        Me.RadioCurrent.AutoSize = True
        Me.RadioCurrent.Location = New System.Drawing.Point(12, 69)
        Me.RadioCurrent.Name = "RadioAkim"
        Me.RadioCurrent.Size = New System.Drawing.Size(90, 17)
        Me.RadioCurrent.TabIndex = 2
        Me.RadioCurrent.Text = "Akım Hatları"
        Me.RadioCurrent.UseVisualStyleBackColor = True
        '
        'CheckEnergyPath
        '
        Me.CheckEnergyPath.AutoSize = True
        Me.CheckEnergyPath.Location = New System.Drawing.Point(13, 100)
        Me.CheckEnergyPath.Name = "CheckEnerjiYolu"
        Me.CheckEnergyPath.Size = New System.Drawing.Size(76, 17)
        Me.CheckEnergyPath.TabIndex = 3
        Me.CheckEnergyPath.Text = "Enerji Yolu"
        Me.CheckEnergyPath.UseVisualStyleBackColor = True
        '
        'FormRenk
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(120, 129)
        Me.Controls.Add(Me.CheckEnergyPath)
        Me.Controls.Add(Me.RadioCurrent)
        Me.Controls.Add(Me.RadioVoltage)
        Me.Controls.Add(Me.RadioNone)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormRenk"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FormRenk"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RadioNone As RadioButton
    Friend WithEvents RadioVoltage As RadioButton
    Friend WithEvents RadioCurrent As RadioButton
    Friend WithEvents CheckEnergyPath As CheckBox
End Class
End Namespace
