' Builds a grid of symbol buttons from the SymbolImages image list when the control loads, and
' sends the text of a clicked button to classplanlama after clearing its MalzemeAttributeList.
' Mouse entry or focus entry moves focus to the strip.
Imports System.Windows.Forms

Namespace Planlama
Public Class SembolBox

    Public Sub New()
        InitializeComponent()

    End Sub

    Private Sub Fill_Com_Malzeme(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Turning off AutoSize and using Dock Fill with Flow layout lets the fixed-size buttons
        ' wrap across the whole control.
        SymbolToolStrip.AutoSize = False
        SymbolToolStrip.Items.Clear()
        SymbolToolStrip.Dock = DockStyle.Fill
        SymbolToolStrip.LayoutStyle = ToolStripLayoutStyle.Flow

        Dim tbEsyaListesi As ToolStripButton
        Dim FontElemanList As Font

        FontElemanList = New System.Drawing.Font(SymbolToolStrip.Font.FontFamily, 7)
        ' All buttons share this 7-point font, so it is disposed with the control rather than per
        ' button.
        AddHandler Me.Disposed, Sub(s As Object, ev As EventArgs) FontElemanList.Dispose()

        For i As Integer = 0 To SymbolImages.Images.Count - 1
            tbEsyaListesi = New ToolStripButton
            tbEsyaListesi.AutoSize = False
            ' The image key becomes the button text, and that text is what a click passes on as
            ' the symbol name.
            tbEsyaListesi.Text = SymbolImages.Images.Keys(i)
            tbEsyaListesi.Image = SymbolImages.Images(i)
            tbEsyaListesi.Size = New System.Drawing.Size(85, 24)
            tbEsyaListesi.TextImageRelation = TextImageRelation.ImageBeforeText
            tbEsyaListesi.Font = FontElemanList
            tbEsyaListesi.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            tbEsyaListesi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft

            SymbolToolStrip.Items.Add(tbEsyaListesi)
        Next

    End Sub

    ''' <summary>
    ''' Holds the text of the last clicked symbol. It is set only after the command call returns.
    ''' </summary>
    Dim Sembolx As String

    Private Sub ToolsSembol_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles SymbolToolStrip.ItemClicked

        classplanlama.MalzemeAttributeList.Clear()
        classplanlama.kabin_sembol_komut(e.ClickedItem.Text)
        Sembolx = e.ClickedItem.Text
    End Sub

    Private Sub ToolsSembol_Enter(sender As Object, e As EventArgs) Handles SymbolToolStrip.Enter
        Me.SymbolToolStrip.Focus()
    End Sub


    Private Sub ToolsSembol_MouseEnter(sender As Object, e As EventArgs) Handles SymbolToolStrip.MouseEnter
        Me.SymbolToolStrip.Focus()
    End Sub


    Private Sub SembolBox_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
        Me.SymbolToolStrip.Focus()
    End Sub
End Class
End Namespace
