''' <summary>
''' The text-style manager (FontImport): each document is handed to it, and the Düzen page's button
''' opens it.
''' </summary>
Partial Public Class MainForm

    Friend WithEvents YaziStiliButton As System.Windows.Forms.ToolStripButton
    ''' <summary>The text-style manager; BelgeAta hands it every document.</summary>
    Public ReadOnly YaziStilleri As New FontImport.FontImportClass

    Private Sub FontsOlustur()
        Me.YaziStiliButton = New System.Windows.Forms.ToolStripButton()
        '
        'YaziStiliButton
        '
        Me.YaziStiliButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.YaziStiliButton.Name = "YaziStiliButton"
        Me.YaziStiliButton.Text = "Yazı Stilleri"
        Me.DuzenToolStrip.Items.Add(Me.YaziStiliButton)
    End Sub

    Private Sub YaziStiliButton_Click(sender As Object, e As EventArgs) Handles YaziStiliButton.Click
        YaziStilleri.showFontImport(DuzenToolStrip.PointToScreen(New Point(YaziStiliButton.Bounds.Left, YaziStiliButton.Bounds.Bottom)))
    End Sub

End Class
