Imports WeifenLuo.WinFormsUI.Docking

''' <summary>
''' The main window: the File menu, the ribbon tab control MainTab (the parts add their pages to it),
''' the DockPanel the parts call 停靠管理面板, and the drawing view docked in it as the document.
''' </summary>
Public Class MainForm

    Public WithEvents View As New DrawingView With {.Dock = DockStyle.Fill}
    Private ReadOnly CizimPenceresi As New DockContent With {.Text = "Çizim", .CloseButtonVisible = False}
    Private _doc As DrawingDocument
    ''' <summary>The web-map overlay, when one is loaded.</summary>
    Public Map As Object
    ''' <summary>The project-information window, when one is open.</summary>
    Public projebilgiForm As Object

    Public Sub New()
        InitializeComponent()
        EditOlustur()
        DxfOlustur()
        FontsOlustur()
        DialogsOlustur()
        CizimPenceresi.Controls.Add(View)
        ' Docked before any handle exists, so the view's window (and its GL context) is made once,
        ' in its final place.
        CizimPenceresi.Show(停靠管理面板, DockState.Document)
    End Sub

    ''' <summary>A ribbon page wider than the window scrolls sideways, so its last items can be reached.</summary>
    Private Sub MainTab_ControlAdded(sender As Object, e As ControlEventArgs) Handles MainTab.ControlAdded
        CType(e.Control, TabPage).AutoScroll = True
    End Sub

    ''' <summary>
    ''' A page shown again starts at its left end and is laid out anew: Mono keeps a hidden page's panels
    ''' scrolled but its scroll bar at 0, and measures the page before its panels count as visible.
    ''' </summary>
    Private Sub MainTab_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MainTab.SelectedIndexChanged
        MainTab.SelectedTab.AutoScrollPosition = Point.Empty
        MainTab.SelectedTab.PerformLayout()
    End Sub

    Public ReadOnly Property ActiveViewport As DrawingView
        Get
            Return View
        End Get
    End Property

    ''' <summary>The pole project type of an overhead-line project, when one is set.</summary>
    Public ProjectType_Direk As Object

    Public ReadOnly Property Document As DrawingDocument
        Get
            Return _doc
        End Get
    End Property

    ''' <summary>Starts an empty document and hands it to the parts (Class1's holders).</summary>
    Public Sub YeniBelge()
        BelgeAta(New DrawingDocument(View))
    End Sub

    Private Sub BelgeAta(ByVal doc As DrawingDocument)
        _doc = doc
        View.Document = doc
        Class1.DegerAta(doc, Me, View, doc.CizgiTipleri.Values.ToArray())
        YaziStilleri.ObjeAta(doc)
        ' The status line names the document's own coordinate system (none for a new drawing).
        update_coord_system_labels(doc.defaultCRSShow, False)
        Text = "TalnoDex - " & If(doc.FileName = "", "Yeni", IO.Path.GetFileName(doc.FileName))
        View.Invalidate()
    End Sub

    ''' <summary>Reads a native drawing file into a new document (SaveFileClass1, the fuller reader).</summary>
    Public Sub BelgeAc(ByVal dosya As String)
        Dim onceki As DrawingDocument = _doc
        Dim doc As New DrawingDocument(View) With {.FileName = dosya}
        BelgeAta(doc)
        View.MakeCurrent()
        Dim okuyucu As New SaveFileClass1()
        Try
            okuyucu.OpenFile(dosya, doc, ProgressBar1.ProgressBar)
        Catch
            ' A file the reader refuses leaves the drawing that was open in place; its error goes on.
            BelgeAta(onceki)
            Throw
        End Try
        ' The file keeps no current layer or line type: layer "0" and CONTINUOUS (else the first) become
        ' current, as in a new document.
        For Each sayfa As SayfaStructure In doc.Sayfalar.Values
            sayfa.ActiveLayerIndex = If(sayfa.LayerCollection.ContainsKey("0"), sayfa.LayerCollection("0"), sayfa.LayerCollection.Values.FirstOrDefault())
            sayfa.ActiveLineType = If(doc.CizgiTipleri.ContainsKey(DrawingDocument.ContinuousName), doc.CizgiTipleri(DrawingDocument.ContinuousName), doc.CizgiTipleri.Values.FirstOrDefault())
        Next
        BelgeAta(doc)
        doc.ZoomExtents()
    End Sub

    ''' <summary>Writes the document in the native format (the same class that reads it back).</summary>
    Public Sub BelgeKaydet(ByVal dosya As String)
        View.MakeCurrent()
        Dim yazici As New SaveFileClass1()
        yazici.SaveFile(dosya, _doc, "", False)
        _doc.FileName = dosya
        BelgeAta(_doc)
    End Sub

    Private Sub YeniMenu_Click(sender As Object, e As EventArgs) Handles YeniMenu.Click
        YeniBelge()
    End Sub

    Private Sub AcMenu_Click(sender As Object, e As EventArgs) Handles AcMenu.Click
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then BelgeAc(OpenFileDialog1.FileName)
    End Sub

    Private Sub KaydetMenu_Click(sender As Object, e As EventArgs) Handles KaydetMenu.Click
        If _doc.FileName = "" Then
            FarkliKaydetMenu_Click(sender, e)
        Else
            BelgeKaydet(_doc.FileName)
        End If
    End Sub

    Private Sub FarkliKaydetMenu_Click(sender As Object, e As EventArgs) Handles FarkliKaydetMenu.Click
        If SaveFileDialog1.ShowDialog(Me) = DialogResult.OK Then BelgeKaydet(SaveFileDialog1.FileName)
    End Sub

    Private Sub CikisMenu_Click(sender As Object, e As EventArgs) Handles CikisMenu.Click
        Close()
    End Sub

    Private Sub ZoomExtentsButton_Click(sender As Object, e As EventArgs) Handles ZoomExtentsButton.Click
        _doc.ZoomExtents()
    End Sub

    Private Sub View_WorldMouseMove(ByVal pt As Vector) Handles View.WorldMouseMove
        KoordinatLabel.Text = String.Format("{0:0.000}, {1:0.000}", pt.X, pt.Y)
    End Sub

End Class
