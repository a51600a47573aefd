''' <summary>
''' File > Import DXF and File > Export DXF: DxfLib's reader (DxfMain.opendxf) reads a file into the
''' active document, its writer (DxfSave2007.dxfSaveModule) writes the document. The Planlama tab's
''' DXF items run the same two.
''' </summary>
Partial Public Class MainForm

    Friend WithEvents DxfAlMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DxfVerMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DxfOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents DxfSaveFileDialog As System.Windows.Forms.SaveFileDialog
    ''' <summary>The property window, when one is open (the DXF reader refreshes it after a read).</summary>
    Public dlgProperty As Object

    Private Sub DxfOlustur()
        Me.DxfAlMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DxfVerMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DxfOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.DxfSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        '
        'DxfAlMenu
        '
        Me.DxfAlMenu.Name = "DxfAlMenu"
        Me.DxfAlMenu.Text = "DXF &Al..."
        '
        'DxfVerMenu
        '
        Me.DxfVerMenu.Name = "DxfVerMenu"
        Me.DxfVerMenu.Text = "DXF &Ver..."
        '
        'DxfOpenFileDialog
        '
        Me.DxfOpenFileDialog.Filter = "DXF (*.dxf)|*.dxf|Tüm dosyalar|*.*"
        '
        'DxfSaveFileDialog
        '
        Me.DxfSaveFileDialog.Filter = "DXF (*.dxf)|*.dxf"
        Me.DxfSaveFileDialog.DefaultExt = "dxf"
        Me.DosyaMenu.DropDownItems.Insert(Me.DosyaMenu.DropDownItems.IndexOf(Me.CikisMenu), Me.DxfVerMenu)
        Me.DosyaMenu.DropDownItems.Insert(Me.DosyaMenu.DropDownItems.IndexOf(Me.DxfVerMenu), Me.DxfAlMenu)
    End Sub

    ''' <summary>
    ''' Reads a DXF file into the active document (no reprojection) and shows what it read. Returns
    ''' the reader's entity count.
    ''' </summary>
    Public Function DxfAl(ByVal dosya As String) As Integer
        View.MakeCurrent()
        Dim toplam As Integer
        Dim okuyucu As New DxfLib.DxfMain()
        okuyucu.opendxf(dosya, Me, _doc, ProgressBar1, toplam, False, 0, 0)
        _doc.Regen()
        _doc.ZoomExtents()
        Return toplam
    End Function

    ''' <summary>Writes the whole document (not only the selection) as a DXF file, without reprojection.</summary>
    Public Sub DxfVer(ByVal dosya As String)
        View.MakeCurrent()
        Dim toplam As Integer
        Dim yazici As New DxfLib.DxfSave2007()
        yazici.dxfSaveModule(dosya, Me, _doc, ProgressBar1, toplam, False, 0, 0, False)
    End Sub

    ''' <summary>
    ''' The Planlama tab's DXF items, which the part gives no handler: its import item
    ''' (DxfMenuItem2) runs DXF Al, its two export items (DxfMenuItem, DxfDrawingExchangeFormatMenuItem)
    ''' DXF Ver. The items are found by their designer names in the tab's import strip, which
    ''' CustomPanel.initialSize brings to the front of the import panel.
    ''' </summary>
    Private Sub PlanlamaDxfBagla()
        Dim ogeler = Planlama.classplanlama.PanelPlanlamaImport.Controls.OfType(Of ToolStrip)().First().Items.OfType(Of ToolStripDropDownItem)().SelectMany(Function(d) d.DropDownItems.Cast(Of ToolStripItem)()).ToList()
        AddHandler ogeler.Single(Function(o) o.Name = "DxfMenuItem2").Click, AddressOf DxfAlMenu_Click
        For Each ad In {"DxfMenuItem", "DxfDrawingExchangeFormatMenuItem"}
            AddHandler ogeler.Single(Function(o) o.Name = ad).Click, AddressOf DxfVerMenu_Click
        Next
    End Sub

    Private Sub DxfAlMenu_Click(sender As Object, e As EventArgs) Handles DxfAlMenu.Click
        If DxfOpenFileDialog.ShowDialog(Me) = DialogResult.OK Then DxfAl(DxfOpenFileDialog.FileName)
    End Sub

    Private Sub DxfVerMenu_Click(sender As Object, e As EventArgs) Handles DxfVerMenu.Click
        If DxfSaveFileDialog.ShowDialog(Me) = DialogResult.OK Then DxfVer(DxfSaveFileDialog.FileName)
    End Sub

End Class
