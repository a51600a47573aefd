Partial Class ThemeColorPicker
    Inherits System.Windows.Forms.UserControl

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        'ThemeColorPicker
        Me.Name = ama.ThemeColorPickerStr
        Me.ResumeLayout(False)

    End Sub

End Class
