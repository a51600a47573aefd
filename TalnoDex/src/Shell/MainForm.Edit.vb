''' <summary>
''' The drawing commands on the "Çizim" page, the editing commands and undo/redo on the "Düzen" page, and
''' the command prompt in the status bar. Each button's Tag is the document command it starts.
''' </summary>
Partial Class MainForm

    ''' <summary>
    ''' Each command button's Tag holds the DrawingDocument.Komut it starts, set by Buton in
    ''' EditOlustur, and KomutButonu_Click reads that Tag back.
    ''' </summary>
    Friend WithEvents CizgiButton As ToolStripButton
    Friend WithEvents IsinButton As ToolStripButton
    Friend WithEvents SonsuzCizgiButton As ToolStripButton
    Friend WithEvents CokluCizgiButton As ToolStripButton
    Friend WithEvents DikdortgenButton As ToolStripButton
    Friend WithEvents EgriButton As ToolStripButton
    Friend WithEvents DaireButton As ToolStripButton
    Friend WithEvents YayButton As ToolStripButton
    Friend WithEvents ElipsButton As ToolStripButton
    Friend WithEvents TasiButton As ToolStripButton
    Friend WithEvents KopyalaButton As ToolStripButton
    Friend WithEvents DondurButton As ToolStripButton
    Friend WithEvents OlcekleButton As ToolStripButton
    Friend WithEvents AynalaButton As ToolStripButton
    Friend WithEvents SilButton As ToolStripButton
    Friend WithEvents GeriAlButton As ToolStripButton
    Friend WithEvents YineleButton As ToolStripButton
    ''' <summary>
    ''' Shows the latest prompt the view raises through KomutMesaji; Spring lets it take the status
    ''' strip's free width.
    ''' </summary>
    Friend WithEvents KomutLabel As ToolStripStatusLabel

    ''' <summary>
    ''' Makes a text-only button that carries its command in Tag, so one Click handler can serve
    ''' every drawing and editing button.
    ''' </summary>
    Private Shared Function Buton(ByVal ad As String, ByVal metin As String, ByVal komut As DrawingDocument.Komut) As ToolStripButton
        Return New ToolStripButton With {.Name = ad, .Text = metin, .Tag = komut, .DisplayStyle = ToolStripItemDisplayStyle.Text}
    End Function

    ''' <summary>Builds the command buttons and the prompt label (called from the constructor).</summary>
    Private Sub EditOlustur()
        CizgiButton = Buton("CizgiButton", "Çizgi", DrawingDocument.Komut.Cizgi)
        IsinButton = Buton("IsinButton", "Işın", DrawingDocument.Komut.Isin)
        SonsuzCizgiButton = Buton("SonsuzCizgiButton", "Sonsuz Çizgi", DrawingDocument.Komut.SonsuzCizgi)
        CokluCizgiButton = Buton("CokluCizgiButton", "Çoklu Çizgi", DrawingDocument.Komut.CokluCizgi)
        DikdortgenButton = Buton("DikdortgenButton", "Dikdörtgen", DrawingDocument.Komut.Dikdortgen)
        EgriButton = Buton("EgriButton", "Eğri", DrawingDocument.Komut.Egri)
        DaireButton = Buton("DaireButton", "Daire", DrawingDocument.Komut.Daire)
        YayButton = Buton("YayButton", "Yay", DrawingDocument.Komut.Yay)
        ElipsButton = Buton("ElipsButton", "Elips", DrawingDocument.Komut.Elips)
        TasiButton = Buton("TasiButton", "Taşı", DrawingDocument.Komut.Tasi)
        KopyalaButton = Buton("KopyalaButton", "Kopyala", DrawingDocument.Komut.Kopyala)
        DondurButton = Buton("DondurButton", "Döndür", DrawingDocument.Komut.Dondur)
        OlcekleButton = Buton("OlcekleButton", "Ölçekle", DrawingDocument.Komut.Olcekle)
        AynalaButton = Buton("AynalaButton", "Aynala", DrawingDocument.Komut.Aynala)
        ' Sil, Geri Al and Yinele get Komut.Yok as their Tag and are not in KomutButonu_Click's
        ' Handles list. Their own handlers call the document directly, so their Tag is never read.
        SilButton = Buton("SilButton", "Sil", DrawingDocument.Komut.Yok)
        GeriAlButton = Buton("GeriAlButton", "Geri Al", DrawingDocument.Komut.Yok)
        YineleButton = Buton("YineleButton", "Yinele", DrawingDocument.Komut.Yok)
        KomutLabel = New ToolStripStatusLabel With {.Name = "KomutLabel", .Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
        ' AddRange appends, so the drawing buttons come after whatever CizimToolStrip already
        ' holds, with the separator dividing them from those items.
        CizimToolStrip.Items.AddRange(New ToolStripItem() {New ToolStripSeparator(), CizgiButton, IsinButton, SonsuzCizgiButton, CokluCizgiButton, DikdortgenButton, EgriButton, DaireButton, YayButton, ElipsButton})
        ' The separator splits the five transform commands and Sil from undo and redo.
        DuzenToolStrip.Items.AddRange(New ToolStripItem() {TasiButton, KopyalaButton, DondurButton, OlcekleButton, AynalaButton, SilButton, New ToolStripSeparator(), GeriAlButton, YineleButton})
        StatusStrip1.Items.Add(KomutLabel)
    End Sub

    ''' <summary>
    ''' This one handler serves the fourteen command buttons. A new command button must be added to
    ''' this Handles list, and given its Komut as Tag, before clicking it starts anything.
    ''' </summary>
    Private Sub KomutButonu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CizgiButton.Click, IsinButton.Click, SonsuzCizgiButton.Click,
            CokluCizgiButton.Click, DikdortgenButton.Click, EgriButton.Click, DaireButton.Click, YayButton.Click, ElipsButton.Click,
            TasiButton.Click, KopyalaButton.Click, DondurButton.Click, OlcekleButton.Click, AynalaButton.Click
        ' Casting the sender to ToolStripItem rather than ToolStripButton lets any item that
        ' carries a Komut Tag use this handler.
        _doc.KomutBaslat(CType(CType(sender, ToolStripItem).Tag, DrawingDocument.Komut))
        ' Moves focus back to the view after the click, so keyboard input goes to the drawing
        ' instead of staying on the tool strip.
        View.Focus()
    End Sub

    Private Sub SilButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SilButton.Click
        _doc.DeleteSelected()
    End Sub

    Private Sub GeriAlButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GeriAlButton.Click
        _doc.Undo()
    End Sub

    Private Sub YineleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles YineleButton.Click
        _doc.Redo()
    End Sub

    ''' <summary>Starts placing the document's ActiveDrawObject (a part sets it and the block or next type first).</summary>
    Public Sub BtnAddEntites()
        ' TurunKomutu picks the command that matches the active object's type. ActiveDrawObject
        ' must be set before this call.
        _doc.KomutBaslat(DrawingDocument.TurunKomutu(_doc.ActiveDrawObject))
    End Sub

    ''' <summary>
    ''' The view sends the current command's prompt text here, and each message replaces the one
    ''' before it.
    ''' </summary>
    Private Sub View_KomutMesaji(ByVal metin As String) Handles View.KomutMesaji
        KomutLabel.Text = metin
    End Sub

End Class
