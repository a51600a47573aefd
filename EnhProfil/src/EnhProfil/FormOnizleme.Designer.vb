Namespace EnhProfil
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOnizleme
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
        Me.ProgressBarControl = New System.Windows.Forms.ProgressBar()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ProgressBarControl
        '
        Me.ProgressBarControl.Location = New System.Drawing.Point(12, 38)
        Me.ProgressBarControl.Name = ProjectText.TextResources.gl()
        Me.ProgressBarControl.Size = New System.Drawing.Size(434, 23)
        Me.ProgressBarControl.TabIndex = 0
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(12, 9)
        Me.StatusLabel.Name = ProjectText.TextResources.bP()
        Me.StatusLabel.Size = New System.Drawing.Size(39, 13)
        Me.StatusLabel.TabIndex = 1
        Me.StatusLabel.Text = ProjectText.TextResources.bP()
        '
        'FormOnizleme
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(458, 87)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.ProgressBarControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = ProjectText.TextResources.gM()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ProjectText.TextResources.gm()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBarControl As System.Windows.Forms.ProgressBar
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
End Class
End Namespace
