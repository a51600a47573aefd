' Manages the active document's layers through an owner-drawn ListView. layerupdate builds one row
' per entry of ActiveDoc1.mainviewport.layersDoc and gives each cell a GetStr key as its text.
' Listview1_DrawSubItem reads that key to decide whether to paint an icon, a color swatch, a
' linetype name or a lineweight sample. Listview1_MouseUp hit-tests the selected row's cell bounds
' to toggle flags, open the color and linetype pickers, show ComboLineWeight, or show TextOverlay
' for renaming on a second click on the name cell. Toolbar handlers apply the same changes to
' every selected row and add, delete, save or load layers, and listviewbuttoncheck enables them by
' selection count. The current layer is kept in ActiveDoc1.layout.activeViewportDoc.
Imports System.ComponentModel
Imports System.Windows.Forms.ListView
Imports System.IO
Imports System.Runtime.InteropServices

Public Class LayerForm
    ' The empty text: the rename box and the search box are cleared to it, a blank name is refused
    ' against it, and the owner-drawn combo items hold it.
    Private Const BYBLAYER As String = ""
    ''' <summary>
    ''' Name of a linetype left out of the linetype picker in Listview1_MouseUp, together with
    ''' Class1.AngleDefaultText.
    ''' </summary>
    Private Const ContinuosText As String = "CONTINUOUS"
    ' Position and size at the last close, used when the form is opened again.
    Private Shared formlocationX, formlocationY, formWidth, formHeight As Integer
    ' Text constants whose value is not in the repository hold their own name.
    Private Const BYBLACK As String = "BYBLACK"

    ''' <summary>
    ''' Last mouse position over Listview1, written by Listview1_MouseMove. The DoubleClick handler
    ''' reads it because a plain EventArgs carries no position.
    ''' </summary>
    Dim mouse_dokunuyor As Vector = New Vector
    ''' <summary>
    ''' Counts clicks on the same row in Listview1_MouseUp. A count of 2 on the name cell opens the
    ''' rename box, and the count then goes back to 0. Toolbar handlers also reset it to 0, so a
    ''' toolbar action never counts toward a rename.
    ''' </summary>
    Public SatirTiklamaSay As Integer = 0
    ''' <summary>
    ''' Index of the row clicked last. A click on a different row restarts SatirTiklamaSay, so only
    ''' two clicks on one row in a row open the rename box.
    ''' </summary>
    Public SonTiklananSatir As Integer = 0
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub
    ''' <summary>
    ''' Sets up texts, the lineweight combo, the form bounds and the layer rows. If there is no
    ''' current layer, the first value of layersDoc becomes current; if layersDoc is Nothing as
    ''' well, the form stays unfilled.
    ''' </summary>
    Private Sub layerform_load(sender As Object, e As EventArgs) Handles MyBase.Load
        If ActiveDoc1.layout.activeViewportDoc Is Nothing Then
            If ActiveDoc1.layersDoc Is Nothing Then Exit Sub
            ActiveDoc1.layout.activeViewportDoc = ActiveDoc1.layersDoc.Values(0)
        End If
        ' This text acts as the search placeholder: TextBoxSearch_GotFocus clears it and the Leave
        ' and LostFocus handlers put it back.
        Me.TextBoxSearch.Text = GetStr(01875)
        Me.DefaultLayer.Text = GetStr(01876) & ": " & ActiveDoc1.layout.activeViewportDoc.Name
        Me.ToolStripButtonNew.Text = GetStr(01877)
        Me.ToolStripButtonCurrent.Text = GetStr(01879)
        Me.ToolStripButtonDelete.Text = GetStr(01878)
        Me.ToolStripButtonOrder.Text = GetStr(01880)
        Me.ToolStripButtonNew.ToolTipText = GetStr(01881)
        Me.ToolStripButtonCurrent.ToolTipText = GetStr(01883)
        Me.ToolStripButtonDelete.ToolTipText = GetStr(01882)
        Me.ToolStripButtonOrder.ToolTipText = GetStr(01884)
        Me.Text = GetStr(01885)

        ' Fills the combo with 24 placeholder items because it is owner-drawn and each item is
        ' painted from its index. The 24 entries match Cases 1 to 24 in
        ' ComboLineWeight_SelectedIndexChanged, where SelectedIndex 0..23 becomes 1..24.
        Me.ComboLineWeight.Items.Clear()
        Dim i As Integer = 1
        Do
            Me.ComboLineWeight.Items.Add(BYBLAYER)
            i = i + 1
        Loop While i <= 24
        ' Saved bounds are used only when both X and Y are nonzero, so a form last closed at X = 0
        ' reopens centered. Example of centering: a main form 1200 wide and this form 800 wide
        ' give X = 600 - 400 = 200.
        If (formlocationX <> 0) And (formlocationY <> 0) Then
            Me.Location = New System.Drawing.Point(formlocationX, formlocationY)
            Me.Width = formWidth
            Me.Height = formHeight
        Else
            Me.Location = New System.Drawing.Point((ActiveMainform1.Width / 2) - (Me.Width / 2), (ActiveMainform1.Height / 2) - (Me.Height / 2))
        End If
        LineWeightListGuncelle()
        LineWeightForm.GetdefaultWeightStr(LineWeightForm.getdefaultweightIndex)
        Call layerupdate()
        ' Selecting and scrolling to row 0 then clearing the selection leaves the list scrolled to
        ' the top with nothing selected. listviewbuttoncheck then enables only New and Order. Row
        ' 0 must exist, so the layer table must not be empty here.
        Me.Listview1.MultiSelect = True
        Me.Listview1.Items.Item(0).Selected = True
        Me.Listview1.Items.Item(0).EnsureVisible()
        Me.Listview1.SelectedItems.Clear()
        listviewbuttoncheck()
    End Sub
    ''' <summary>
    ''' Rebuilds the columns and every row from mainviewport.layersDoc; nothing happens if that
    ''' table is Nothing. Each subitem after the first holds a GetStr key rather than a value, and
    ''' Listview1_DrawSubItem dispatches on that key. Cell 1 draws the name, 2 visibility, 3 frozen,
    ''' 4 locked, 5 color, 6 linetype, 7 lineweight and 8 plot. Listview1_MouseUp hit-tests the same
    ''' cell positions, so the array order here and the column widths must stay in step with it.
    ''' </summary>
    Public Sub layerupdate()
        Me.Listview1.SuspendLayout()
        Me.Listview1.Items.Clear()

        If Not (ActiveDoc1.mainviewport.layersDoc Is Nothing) Then
            Me.Listview1.Columns.Clear()
            Me.Listview1.SuspendLayout()
            Me.Listview1.Columns.Add(GetStr(01886)) 'simge
            Me.Listview1.Columns.Add(GetStr(00013)) 'isim
            Me.Listview1.Columns.Add(GetStr(01887)) 'görünürlük
            Me.Listview1.Columns.Add(GetStr(01888)) 'donmuş
            Me.Listview1.Columns.Add(GetStr(01889)) 'kilitli
            Me.Listview1.Columns.Add(GetStr(01890)) 'renk
            Me.Listview1.Columns.Add(GetStr(01891)) 'çizgi tipi
            Me.Listview1.Columns.Add(GetStr(01892)) 'çizgi kalınlığı
            Me.Listview1.Columns.Add(GetStr(01893))
            Me.Listview1.Columns.Item(0).Width = 40
            Me.Listview1.Columns.Item(1).Width = 140
            Me.Listview1.Columns.Item(2).Width = 40
            Me.Listview1.Columns.Item(3).Width = 50
            Me.Listview1.Columns.Item(4).Width = 45
            Me.Listview1.Columns.Item(5).Width = 100
            Me.Listview1.Columns.Item(6).Width = 80
            Me.Listview1.Columns.Item(7).Width = 120
            Me.Listview1.Columns.Item(8).Width = 30
            Me.Listview1.BackColor = Color.White
            Me.Listview1.Items.Clear()
            ' The row text and Tag both hold the layer name. Handlers look the layer up by the row
            ' text, and DrawSubItem compares the Tag with the current layer's name.
            For Each pair As Layers In ActiveDoc1.mainviewport.layersDoc.Values
                Dim lstItem1 As ListViewItem = New ListViewItem( _
                        New String() {pair.Name, GetStr(01894), GetStr(01895), GetStr(01896), GetStr(01897), GetStr(01898), GetStr(01899), GetStr(017), GetStr(01893)}, -1)
                lstItem1.Tag = pair.Name
                ' Naming cell 0 with GetStr(01900) is how DrawSubItem recognizes the icon cell
                ' that shows whether the row is the current layer.
                lstItem1.SubItems.Item(0).Name = GetStr(01900)
                Me.Listview1.Items.Add(lstItem1)
            Next
            Me.Listview1.ResumeLayout()
            Me.ToolStripStatusLabel1.Text = GetStr(01901) & ": " & ActiveDoc1.mainviewport.layersDoc.Values.Count
        End If


    End Sub
    ''' <summary>
    ''' Keeps the search box 20 pixels from the right edge and stretches the status label. For
    ''' example, a form width of 900 and a box width of 200 give Left = 680. Any error raised while
    ''' placing them is ignored.
    ''' </summary>
    Private Sub layerform_resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        On Error Resume Next
        Me.TextBoxSearch.Left = Me.Width - Me.TextBoxSearch.Width - 20
        Me.ToolStripStatusLabel1.Width = Me.StatusStrip1.Width - 20
    End Sub
    Private Sub Listview1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Listview1.MouseMove
        mouse_dokunuyor.X = e.Location.X()
        mouse_dokunuyor.Y = e.Location.Y()
    End Sub
    ''' <summary>
    ''' Adds a layer named BYBLAYER followed by the smallest counter not yet used as a key. If the
    ''' keys for counters 1 and 2 exist, the loop stops at 3. The new layer gets color 7, the
    ''' linetype stored under Class1.AngleDefaultText, LineWeight.Default1 and the next GlID. The
    ''' list is then rebuilt, and the new row is selected and scrolled to the top.
    ''' </summary>
    Private Sub ToolStripButtonNew_Click(sender As Object, e As EventArgs) Handles ToolStripButtonNew.Click
        Dim tamamlandi As Boolean = True
        Dim sayac As Integer = 0
        Do While tamamlandi
            sayac = sayac + 1
            If ActiveDoc1.mainviewport.layers.ContainsKey(BYBLAYER & sayac) = False Then
                tamamlandi = False
                Exit Do
            End If
        Loop
        Dim s As CizgiTipi = ActiveDoc1.CizgiTipi.Item(Class1.AngleDefaultText)
        Dim Layer1 As New Layers(BYBLAYER & sayac, New AciColor(7), False, False, True, s, LineWeight.Default1, True)
        ' GlID is a document-wide counter: it is incremented before assignment so each new layer
        ' gets a value one above the last one handed out.
        ActiveDoc1.GlID += 1
        Layer1.GlID = ActiveDoc1.GlID
        Layer1.Owner = ActiveDoc1.mainviewport.Name

        ActiveDoc1.mainviewport.layers.AddEditTable(BYBLAYER & sayac, Layer1)
        Layer1.LineKalinlikAyarla(LineWeight.Default1)
        Call layerupdate()
        Me.Listview1.SelectedItems.Clear()
        Dim layername As String = Layer1.Name
        ' Rows are matched by their text because layerupdate rebuilt every ListViewItem, so no
        ' earlier item reference is still in the list.
        For Each lvItem As ListViewItem In Listview1.Items
            If lvItem.Text = layername Then
                lvItem.Selected = True
                Me.Listview1.TopItem = lvItem
                Exit For
            End If
        Next
        Layer1 = Nothing
        'Yeni layerı seçili yap
        listviewbuttoncheck()
    End Sub

    ''' <summary>
    ''' Renames the selected layer to the text in TextOverlay. Blank text after trimming, a name
    ''' that is already a key (including the unchanged name) and BYBLACK are refused without change.
    ''' The dictionary is keyed by name, so the entry is removed under the old key and added again
    ''' under the new one, with Owner reset to the main viewport.
    ''' </summary>
    Sub layeradguncelle() ' layer ismini düzenler ismin ayna register nesnesini tekrar oluşturur eskisini siler
        Try

            Dim Dic As Dictionary(Of String, Layers) = ActiveDoc1.mainviewport.layers
            If TextOverlay.Text.Trim = BYBLAYER Or Dic.ContainsKey(TextOverlay.Text) Then Exit Sub 'Trim() fonksiyonu boşlukları siliyor
            If TextOverlay.Text = BYBLACK Then Return

            ' Needs at least one selected row; otherwise the SelectedItems(0) access throws and
            ' the Catch shows the message.
            Dim tmpStr As String = Listview1.SelectedItems(0).Text ' tıklanan üzerindeki item'i alır.
            Dim Liste As Dictionary(Of String, Layers).ValueCollection = Dic.Values
            Dim k As Integer = 0
            For Each kvp As Layers In Liste
                k = k + 1
                If kvp.Name = tmpStr And kvp.Name <> BYBLACK Then
                    Dic.Remove(tmpStr) 'eski layeri sil
                    kvp.Name = TextOverlay.Text
                    kvp.Owner = ActiveDoc1.mainviewport.Name
                    Dic.Add(kvp.Name, kvp) 'yeni ismiyle aynı kvp'yi yaz 
                    ' Leaving the loop right after changing the dictionary matters. Continuing to
                    ' enumerate its Values after Remove/Add would throw InvalidOperationException
                    ' on the next step.
                    Exit For
                End If
            Next
            Listview1.SelectedItems(0).Text = TextOverlay.Text
            Listview1.SelectedItems(0).Selected = True
            TextOverlay.Text = BYBLAYER
            TextOverlay.Visible = False
            layerupdate()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the rename box commits a non-blank entry and always clears and hides the box. A
    ''' refused name is therefore simply dropped.
    ''' </summary>
    Private Sub TextOverlay_LostFocus(sender As Object, e As EventArgs) Handles TextOverlay.LostFocus ' layer ismini düzenle
        If TextOverlay.Text <> BYBLAYER Then layeradguncelle()
        TextOverlay.Text = BYBLAYER
        TextOverlay.Visible = False
    End Sub

    Private Sub ToolStripButtonDelete_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDelete.Click
        secilenlayerlersil()
        SatirTiklamaSay = 0
    End Sub

    ''' <summary>
    ''' Deletes the selected layers one by one, after a Yes/No prompt whose default button is No. A
    ''' layer named BYBLACK stops the whole run with a message, and answering No also stops it.
    ''' History is recorded only when every selected layer was handled. The lookup uses
    ''' mainviewport.layers, and a row text missing from that dictionary throws
    ''' KeyNotFoundException.
    ''' </summary>
    Public Sub secilenlayerlersil()
        If Listview1.SelectedItems.Count > 0 Then
            For Each lvItem As ListViewItem In Listview1.SelectedItems
                Dim clayer1 As Layers = ActiveDoc1.mainviewport.layers.Item(lvItem.Text)
                If clayer1.Name = BYBLACK Then
                    MsgBox(GetStr(01902) & clayer1.Name & GetStr(01903) & GetStr(01904))
                    Exit Sub
                End If

                If MsgBox(GetStr(01902) & clayer1.Name & GetStr(01903) & GetStr(01905), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, GetStr(01906)) = MsgBoxResult.Yes Then
                    ' LayerSil frees the entity handles first; the entry is then removed from
                    ' layout.layers by name and the rows are rebuilt.
                    LayerSil(clayer1)
                    ActiveDoc1.layout.layers.Remove(clayer1.Name)
                    Call layerupdate()
                Else
                    Exit Sub
                End If
            Next
            ActiveDoc1.EventAddToHistory("Delete Layer")
        End If
    End Sub

    ''' <summary>
    ''' Paints one entry as a color swatch plus label for the ACI index e.Index + 1. Indexes 2 to 9
    ''' get GetStr labels, index 1 gets none, and anything from 10 up keeps the number itself; for
    ''' example, e.Index 11 is labelled 12.
    ''' </summary>
    Private Sub Listview1_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs)
        Dim LayerColor As Color = New Color()
        LayerColor = New Color()
        Dim LayerfontWidth As Single = 0
        Dim LayerFontname As FontFamily = Nothing
        Dim tmpStr As String = BYBLAYER
        LayerFontname = FontFamily.GenericSansSerif
        LayerfontWidth = 8
        Dim LayerFont As Font
        Dim sayac As Integer = e.Index
        tmpStr = e.Index + 1
        Select Case e.Index + 1
            Case 1
                tmpStr = ""
            Case 2
                tmpStr = GetStr(01907)
            Case 3
                tmpStr = GetStr(01908)
            Case 4
                tmpStr = GetStr(01909)
            Case 5
                tmpStr = GetStr(01910)
            Case 6
                tmpStr = GetStr(01911)
            Case 7
                tmpStr = GetStr(01912)
            Case 8
                tmpStr = GetStr(01913)
            Case 9
                tmpStr = GetStr(01914)
        End Select

        LayerFont = New Font(LayerFontname, LayerfontWidth, FontStyle.Regular)
        Dim acicolor1 As AciColor = New AciColor(e.Index + 1)
        LayerColor = Color.FromArgb((acicolor1.R), (acicolor1.G), (acicolor1.B))

        e.DrawBackground()

        ' The swatch is a square whose side is the item height minus 5, placed 15 pixels in. The
        ' label starts 22 pixels past the swatch width.
        Dim i As Rectangle = New Rectangle(15, e.Bounds.Top + 2, e.Bounds.Height - 5, e.Bounds.Height - 5)
        e.Graphics.FillRectangle(New SolidBrush(LayerColor), i)
        e.Graphics.DrawRectangle(Pens.Black, i)

        LayerFont = New Font(LayerFontname, LayerfontWidth, FontStyle.Regular)
        e.Graphics.DrawString(tmpStr, LayerFont, Brushes.Black, New RectangleF(e.Bounds.X + i.Width + 22, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height))
        e.DrawFocusRectangle()
        LayerFont = Nothing
    End Sub

    ''' <summary>
    ''' Ends any entity edit in progress on the current layer before the form goes away.
    ''' </summary>
    Private Sub LayerForm_closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ActiveDoc1.EntityEditStop(ActiveDoc1.layout.activeViewportDoc, Nothing)
    End Sub
    ''' <summary>
    ''' Stores the bounds in the Shared fields so the next LayerForm instance opens at the same
    ''' place and size.
    ''' </summary>
    Private Sub LayerForm_closed(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        formlocationX = Me.Left
        formlocationY = Me.Top
        formWidth = Me.Width
        formHeight = Me.Height
    End Sub
    ''' <summary>
    ''' Draws combo item i as the weight code i + 3. CizgiKalinlikCiz receives s and w, and whatever
    ''' text and width they hold after the call become the label and the sample line's pen width.
    ''' Example: w = 2 with EkranKalinlikAyari = 1 gives a pen of 2 * 1.68 / 2.645833333 ≈ 1.27.
    ''' </summary>
    Private Sub ComboLineWeight_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles ComboLineWeight.DrawItem
        Dim LayerFont As Font
        Dim LayerFontname As FontFamily = Nothing
        LayerFontname = FontFamily.GenericSansSerif

        e.DrawBackground()
        Dim s As String = BYBLAYER
        Dim w As Single = 1
        LineWeightForm.CizgiKalinlikCiz(e.Index + 3, s, w)
        Dim p1 As New Pen(Color.Black, w * EkranKalinlikAyari * 1.68 / 2.645833333)
        LayerFont = New Font(LayerFontname, 8, FontStyle.Regular)
        e.Graphics.DrawLine(p1, New Point(e.Bounds.X + 5, e.Bounds.Y + (e.Bounds.Height / 2)), (New Point(e.Bounds.X + 40, e.Bounds.Y + (e.Bounds.Height / 2))))
        LayerFont.Dispose()
        LayerFont = New Font(LayerFontname, 8, FontStyle.Regular)
        e.Graphics.DrawString(s, LayerFont, Brushes.Black, New RectangleF(e.Bounds.X + 50, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height))
        LayerFont.Dispose()
        p1.Dispose()

    End Sub
    ''' <summary>
    ''' Applies the chosen weight to the first selected row's layer and pushes it to each entity on
    ''' that layer, then hides the combo. Setting SelectedIndex in Listview1_MouseUp also raises
    ''' this event, so that code has to make the combo visible only after setting the index.
    ''' </summary>
    Private Sub ComboLineWeight_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboLineWeight.SelectedIndexChanged
        Dim layer1 As Layers = ActiveDoc1.mainviewport.layers.Item(Listview1.SelectedItems(0).Text)
        Dim intIndex As Integer
        ' The Cases are shifted by one from the combo index: index 0 → 1 (ByLayer), index 4 → 5
        ' (Weight15), index 23 → 24 (Weight211).
        intIndex = ComboLineWeight.SelectedIndex + 1
        Select Case intIndex
            Case 0
                layer1.MyLineweight = LineWeight.ByBlock
            Case 1
                layer1.MyLineweight = LineWeight.ByLayer
            Case 2
                layer1.MyLineweight = LineWeight.Weight005
            Case 3
                layer1.MyLineweight = LineWeight.Weight009
            Case 4
                layer1.MyLineweight = LineWeight.Weight0013
            Case 5
                layer1.MyLineweight = LineWeight.Weight15
            Case 6
                layer1.MyLineweight = LineWeight.Weight018
            Case 7
                layer1.MyLineweight = LineWeight.Weight020
            Case 8
                layer1.MyLineweight = LineWeight.Weight25
            Case 9
                layer1.MyLineweight = LineWeight.Weight30
            Case 10
                layer1.MyLineweight = LineWeight.Weight35
            Case 11
                layer1.MyLineweight = LineWeight.Weight040
            Case 12
                layer1.MyLineweight = LineWeight.Weight050
            Case 13
                layer1.MyLineweight = LineWeight.Weight053
            Case 14
                layer1.MyLineweight = LineWeight.Weight060
            Case 15
                layer1.MyLineweight = LineWeight.Weight070
            Case 16
                layer1.MyLineweight = LineWeight.Weight080
            Case 17
                layer1.MyLineweight = LineWeight.Weight090
            Case 18
                layer1.MyLineweight = LineWeight.Weight100
            Case 19
                layer1.MyLineweight = LineWeight.Weight106
            Case 20
                layer1.MyLineweight = LineWeight.Weight120
            Case 21
                layer1.MyLineweight = LineWeight.Weight140
            Case 22
                layer1.MyLineweight = LineWeight.Weight158
            Case 23
                layer1.MyLineweight = LineWeight.Weight200
            Case 24
                layer1.MyLineweight = LineWeight.Weight211
        End Select
        layer1.LineKalinlikAyarla(layer1._LineWeight)
        ' CollectionEntities holds GCHandle pointers; FromIntPtr(...).Target gets back the entity.
        ' The handles must still be allocated, which stops being true after LayerSil.
        For Each obje1 As IntPtr In layer1.CollectionEntities
            Dim ent As Entity = CType(GCHandle.FromIntPtr(obje1).Target, Entity)
            ent._LineWeight = layer1._LineWeight
            ent.LineWeightUpdate()
            ent.regen()
        Next
        ComboLineWeight.Visible = False

    End Sub
    ''' <summary>
    ''' Moving focus to the toolbar takes it away from TextOverlay, so an open rename is committed
    ''' by its LostFocus handler before a toolbar button acts.
    ''' </summary>
    Private Sub ToolStrip1_MouseEnter(sender As Object, e As EventArgs) Handles ToolStrip1.MouseEnter
        Me.ToolStrip1.Focus()
    End Sub
    Private Sub ToolStripButtonOrder_Click(sender As Object, e As EventArgs) Handles ToolStripButtonOrder.Click
        Dim LayerOrderForm1 As New LayerOrder()
        LayerOrderForm1.Text = GetStr(01915)
        LayerOrderForm1.ShowDialog()
    End Sub
    ''' <summary>
    ''' Makes the layout layer named by the selected row's second cell current and records it in
    ''' history. Nothing happens when CurrentLayerDoc equals BYBLAYER or no row is selected; each of
    ''' those cases shows a message.
    ''' </summary>
    Private Sub ToolStripCurrent_Click(sender As Object, e As EventArgs)
        If ActiveDoc1.CurrentLayerDoc = BYBLAYER Then MsgBox(GetStr(01916)) : Exit Sub
        If Me.Listview1.SelectedItems.Count = 0 Then MsgBox(GetStr(01917)) : Exit Sub
        Dim FilenameWithoutExtension As String = System.IO.Path.GetDirectoryName(ActiveDoc1.CurrentLayerDoc)
        Dim explayername As String = Listview1.SelectedItems.Item(0).SubItems.Item(1).Text
        If explayername <> BYBLAYER Then
            ActiveDoc1.layout.activeViewportDoc = ActiveDoc1.layout.layers.Item(explayername)
            ActiveDoc1.EventAddToHistory(GetStr(01918))
        End If
    End Sub

    ''' <summary>
    ''' Rows are painted cell by cell in Listview1_DrawSubItem; this handler leaves the row itself
    ''' undrawn.
    ''' </summary>
    Private Sub ListViewlayers_DrawItem(sender As Object, e As System.Windows.Forms.DrawListViewItemEventArgs) Handles Listview1.DrawItem
    End Sub


    ''' <summary>
    ''' Paints one cell from the layer named by the row text. Nothing is drawn when the document,
    ''' the viewport or the layer table is missing, or when the name is not a key, which can happen
    ''' while rows are being rebuilt. Errors in a cell are swallowed so painting the other cells
    ''' goes on.
    ''' </summary>
    Private Sub Listview1_DrawSubItem(sender As Object, e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles Listview1.DrawSubItem
        If Not ActiveDoc1 Is Nothing Then
            If Not ActiveDoc1.mainviewport Is Nothing Then
                If Not ActiveDoc1.mainviewport.layersDoc Is Nothing Then
                    Try
                        If ActiveDoc1.mainviewport.layers.ContainsKey(e.Item.Text) = False Then
                            Exit Sub
                        End If
                        Dim clayer As Layers = ActiveDoc1.mainviewport.layers.Item(e.Item.Text)
                        'Ekrana item'ın subitem'ında yazan yazıyı yazdır.

                        If e.Item.Selected Then

                            ' Selected rows are filled with RGB(51, 153, 255) before the cell
                            ' content is drawn on top.
                            Dim listviews As Rectangle = New Rectangle(e.Bounds.X, e.Bounds.Top, e.Bounds.Width, e.Bounds.Height)
                            e.Graphics.FillRectangle(New SolidBrush(System.Drawing.Color.FromArgb(51, 153, 255)), listviews)

                        End If
                        If e.SubItem.Name = GetStr(01900) Then

                            ' The Tag holds the layer name, so only the current layer's row gets
                            ' CakRelSign; every other row gets CheckMark. Both are centered with
                            ' the CheckMark size: a cell 40 wide with a 16-wide image gives an X
                            ' offset of 12.
                            If e.Item.Tag = ActiveDoc1.layout.activeViewportDoc.Name Then
                                Dim celliconoffset As System.Drawing.Point
                                Dim cellx As Integer
                                Dim celly As Integer
                                celliconoffset.X = (e.Bounds.Width / 2) - (My.Resources.CheckMark.Width / 2)
                                cellx = celliconoffset.X + e.Bounds.Left
                                celliconoffset.Y = (e.Bounds.Height / 2) - (My.Resources.CheckMark.Height / 2)
                                celly = celliconoffset.Y + e.Bounds.Top
                                e.Graphics.DrawImage(My.Resources.CakRelSign, cellx, celly)
                            Else
                                Dim celliconoffset As System.Drawing.Point
                                Dim cellx As Integer
                                Dim celly As Integer
                                celliconoffset.X = (e.Bounds.Width / 2) - (My.Resources.CheckMark.Width / 2)
                                cellx = celliconoffset.X + e.Bounds.Left
                                celliconoffset.Y = (e.Bounds.Height / 2) - (My.Resources.CheckMark.Height / 2)
                                celly = celliconoffset.Y + e.Bounds.Top
                                e.Graphics.DrawImage(My.Resources.CheckMark, cellx, celly)
                            End If
                        End If


                        ' Dispatch is on the GetStr key that layerupdate put in each cell. The
                        ' cells never show that text; each branch paints the layer's own value.
                        Select Case e.SubItem.Text
                            Case GetStr(01894)
                                Dim Output As String = clayer.Name
                                ' For a layer linked to a file, the name holds Class1.sepToRef and
                                ' a path, and only the text before the first "|" is shown.
                                If Output.Contains(Class1.sepToRef) Then
                                    Output = Output.Split("|")(0)
                                End If
                                e.Graphics.DrawString(Output, Me.Listview1.Font, Brushes.Black, New RectangleF(e.Bounds.X + 2, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height))

                            Case GetStr(01895)
                                If clayer.IsVisible = True Then
                                    Dim celliconoffset As System.Drawing.Point
                                    Dim cellx As Integer
                                    Dim celly As Integer
                                    celliconoffset.X = (e.Bounds.Width / 2) - (My.Resources.ShowIcon16.Width / 2)
                                    cellx = celliconoffset.X + e.Bounds.Left
                                    celliconoffset.Y = (e.Bounds.Height / 2) - (My.Resources.ShowIcon16.Height / 2)
                                    celly = celliconoffset.Y + e.Bounds.Top
                                    e.Graphics.DrawImage(My.Resources.onD, cellx, celly)
                                Else
                                    Dim celliconoffset As System.Drawing.Point
                                    Dim cellx As Integer
                                    Dim celly As Integer
                                    celliconoffset.X = (e.Bounds.Width / 2) - (My.Resources.offD.Width / 2)
                                    cellx = celliconoffset.X + e.Bounds.Left
                                    celliconoffset.Y = (e.Bounds.Height / 2) - (My.Resources.offD.Height / 2)
                                    celly = celliconoffset.Y + e.Bounds.Top
                                    e.Graphics.DrawImage(My.Resources.offD, cellx, celly)
                                End If

                            Case GetStr(01896)
                                If clayer.isFrozen = True Then

                                    Dim celliconoffset As System.Drawing.Point
                                    Dim cellx As Integer
                                    Dim celly As Integer
                                    celliconoffset.X = (e.Bounds.Width / 2) - (My.Resources.onF.Width / 2)
                                    cellx = celliconoffset.X + e.Bounds.Left
                                    celliconoffset.Y = (e.Bounds.Height / 2) - (My.Resources.onF.Height / 2)
                                    celly = celliconoffset.Y + e.Bounds.Top
                                    e.Graphics.DrawImage(My.Resources.offF, cellx, celly)
                                Else

                                    Dim celliconoffset As System.Drawing.Point
                                    Dim cellx As Integer
                                    Dim celly As Integer
                                    celliconoffset.X = (e.Bounds.Width / 2) - (My.Resources.offF.Width / 2)
                                    cellx = celliconoffset.X + e.Bounds.Left
                                    celliconoffset.Y = (e.Bounds.Height / 2) - (My.Resources.offF.Height / 2)
                                    celly = celliconoffset.Y + e.Bounds.Top
                                    e.Graphics.DrawImage(My.Resources.onF, cellx, celly)

                                End If

                            Case GetStr(01897)

                                e.DrawDefault = False
                                If clayer.IsLocked = True Then
                                    Dim celliconoffset As System.Drawing.Point
                                    Dim cellx As Integer
                                    Dim celly As Integer
                                    celliconoffset.X = (e.Bounds.Width / 2) - (My.Resources.LockON.Width / 2)
                                    cellx = celliconoffset.X + e.Bounds.Left
                                    celliconoffset.Y = (e.Bounds.Height / 2) - (My.Resources.LockON.Height / 2)
                                    celly = celliconoffset.Y + e.Bounds.Top
                                    e.Graphics.DrawImage(My.Resources.LockON, cellx, celly)
                                Else

                                    Dim celliconoffset As System.Drawing.Point
                                    Dim cellx As Integer
                                    Dim celly As Integer
                                    celliconoffset.X = (e.Bounds.Width / 2) - (My.Resources.LockOFF.Width / 2)
                                    cellx = celliconoffset.X + e.Bounds.Left
                                    celliconoffset.Y = (e.Bounds.Height / 2) - (My.Resources.LockOFF.Height / 2)
                                    celly = celliconoffset.Y + e.Bounds.Top
                                    e.Graphics.DrawImage(My.Resources.LockOFF, cellx, celly)
                                End If

                            Case GetStr(01898)
                                Dim LayerColor As Color = New Color()

                                ' The swatch takes its color from the layersDoc entry with this
                                ' name, while the label below reads clayer.color.
                                Dim color1 As AciColor = ActiveDoc1.mainviewport.layersDoc(clayer.Name).Color
                                LayerColor = Color.FromArgb((color1.R), (color1.G), (color1.B))
                                Dim i As Rectangle = New Rectangle(e.Bounds.X + 15, e.Bounds.Top + 2, e.Bounds.Height - 6, e.Bounds.Height - 6)
                                Using renkFirca As New SolidBrush(LayerColor)
                                    e.Graphics.FillRectangle(renkFirca, i)
                                End Using
                                e.Graphics.DrawRectangle(Pens.Black, i)
                                Dim LayerFort As FontFamily = FontFamily.GenericSansSerif
                                Dim LayerFont As Font = New Font(LayerFort, 8, FontStyle.Regular)
                                ' The label starts as the ACI index number. Indexes 1 to 9 are
                                ' replaced by GetStr texts, and a true color replaces everything
                                ' with R, G and B joined by GetStr(01919).
                                Dim tmpStr As String = clayer.color.Index
                                Select Case clayer.color.index
                                    Case 1
                                        tmpStr = GetStr(01907)
                                    Case 2
                                        tmpStr = GetStr(01908)
                                    Case 3
                                        tmpStr = GetStr(01909)
                                    Case 4
                                        tmpStr = GetStr(01910)
                                    Case 5
                                        tmpStr = GetStr(01911)
                                    Case 6
                                        tmpStr = GetStr(01912)
                                    Case 7
                                        tmpStr = GetStr(01913)
                                    Case 8
                                        tmpStr = GetStr(01914)
                                    Case 9
                                        tmpStr = GetStr(01915)
                                End Select
                                If clayer.color.UseTrueColor = True Then
                                    tmpStr = clayer.color.R & GetStr(01919) & clayer.color.G & GetStr(01919) & clayer.color.B
                                End If

                                e.Graphics.DrawString(tmpStr, LayerFont, Brushes.Black, New RectangleF(e.Bounds.X + 35, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height))
                                LayerFont.Dispose()
                            Case GetStr(01899)
                                e.Graphics.DrawString(clayer.LineType.name, Me.Listview1.Font, Brushes.Black, New RectangleF(e.Bounds.X + 2, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height))

                            Case GetStr(017)

                                Dim LayerFontname As FontFamily = Nothing
                                LayerFontname = FontFamily.GenericSansSerif
                                Dim s As String = BYBLAYER
                                Dim w As Single = 1
                                ' CizgiKalinlikCiz gets the layer's weight code directly, unlike
                                ' ComboLineWeight_DrawItem, which adds 3 to a combo index. The pen
                                ' width uses the same formula as the combo.
                                LineWeightForm.CizgiKalinlikCiz(CInt(clayer.MyLineweight), s, w)
                                Dim p1 As New Pen(Color.Black, w * EkranKalinlikAyari * 1.68 / 2.645833333)
                                Dim p2 As New Pen(Color.White, w * EkranKalinlikAyari * 1.68 / 2.645833333)
                                Dim LayerFont As Font = New Font(LayerFontname, 8, FontStyle.Regular)
                                e.Graphics.DrawLine(p1, New Point(e.Bounds.X + 5, e.Bounds.Y + (e.Bounds.Height / 2)), (New Point(e.Bounds.X + 40, e.Bounds.Y + (e.Bounds.Height / 2))))
                                e.Graphics.DrawString(s, LayerFont, Brushes.Black, New RectangleF(e.Bounds.X + 50, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height))
                                LayerFont.Dispose()
                                p1.Dispose()
                                p2.Dispose()

                            Case GetStr(01893)


                                If clayer.Plot = True Then
                                    Dim celliconoffset As System.Drawing.Point
                                    Dim cellx As Integer
                                    Dim celly As Integer
                                    celliconoffset.X = (e.Bounds.Width / 2) - (My.Resources.Print.Width / 2)
                                    cellx = celliconoffset.X + e.Bounds.Left
                                    celliconoffset.Y = (e.Bounds.Height / 2) - (My.Resources.Print.Height / 2)
                                    celly = celliconoffset.Y + e.Bounds.Top
                                    e.Graphics.DrawImage(My.Resources.Print, cellx, celly)
                                Else

                                    Dim celliconoffset As System.Drawing.Point
                                    Dim cellx As Integer
                                    Dim celly As Integer
                                    celliconoffset.X = (e.Bounds.Width / 2) - (My.Resources.Printx.Width / 2)
                                    cellx = celliconoffset.X + e.Bounds.Left
                                    celliconoffset.Y = (e.Bounds.Height / 2) - (My.Resources.Printx.Height / 2)
                                    celly = celliconoffset.Y + e.Bounds.Top
                                    e.Graphics.DrawImage(My.Resources.Printx, cellx, celly)
                                End If

                        End Select
                    Catch ex As Exception
                    End Try
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles clicks on a single selected row. The cell under e.X decides the action: cell 1
    ''' renames on a second click, 2 toggles visibility, 3 frozen, 4 locked, 5 opens the color
    ''' dialog, 6 the linetype picker, 7 the lineweight combo, and 8 toggles plot. Each cell spans
    ''' from its Bounds.X to the next cell's Bounds.X. The list is redrawn and the document
    ''' regenerated and zoomed even when more than one row is selected.
    ''' </summary>
    Private Sub Listview1_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Listview1.MouseUp 'ListView'ın herhangi bir yerine tıklandığında 'TextBox'ları kapattım
        ' Any click first hides the rename box and the lineweight combo. Hiding TextOverlay this
        ' way goes through its LostFocus commit only if it had focus.
        TextOverlay.Visible = False
        ComboLineWeight.Visible = False

        If ActiveDoc1.mainviewport.layers Is Nothing OrElse Listview1.SelectedItems.Count = 0 Then Exit Sub

        If Me.Listview1.SelectedItems.Count = 1 Then
            ' Example: row 3 clicked gives count 1; row 3 again gives 2; a click on row 5 in
            ' between starts the count over at 1.
            If SonTiklananSatir <> Listview1.SelectedItems(0).Index Then
                SatirTiklamaSay = 0
            End If
            SatirTiklamaSay += 1
            SonTiklananSatir = Listview1.SelectedItems(0).Index

            If ActiveDoc1.mainviewport.layers.ContainsKey(Listview1.SelectedItems(0).Text) Then
                Dim Layer1 As Layers = CType(ActiveDoc1.mainviewport.layers.Item(Listview1.SelectedItems(0).Text), Layers)
                Me.TextBox1.Text = Layer1.Description
                Dim itemxpos5 As Double = Me.Listview1.SelectedItems(0).SubItems(1).Bounds.X
                Dim itemxpos5d As Double = Me.Listview1.SelectedItems(0).SubItems(2).Bounds.X
                ' The rename box is opened only on the second click and only inside the name cell.
                ' It is laid over that cell, offset by the list's own position on the form.
                If e.X > itemxpos5 And e.X < itemxpos5d And (SatirTiklamaSay = 2) AndAlso (Me.Listview1.SelectedItems.Count = 1) Then
                    Me.TextOverlay.Left = Me.Listview1.Left + Me.Listview1.SelectedItems(0).SubItems(1).Bounds.X + 3
                    Me.TextOverlay.Top = Me.Listview1.Top + Me.Listview1.SelectedItems(0).SubItems(1).Bounds.Y + 1
                    Me.TextOverlay.Width = Me.Listview1.SelectedItems(0).SubItems(1).Bounds.Width
                    Me.TextOverlay.Height = Me.Listview1.SelectedItems(0).SubItems(1).Bounds.Height
                    Me.TextOverlay.Text = (Me.Listview1.SelectedItems(0).Text)
                    Me.TextOverlay.ReadOnly = False
                    Me.TextOverlay.Visible = True
                    Me.TextOverlay.BringToFront()
                    Me.TextOverlay.Focus()
                End If
                Dim itemxpos7 As Double = Me.Listview1.SelectedItems(0).SubItems(5).Bounds.X
                Dim itemxpos7d As Double = Me.Listview1.SelectedItems(0).SubItems(6).Bounds.X
                If e.X > itemxpos7 And e.X < itemxpos7d Then
                    Dim color1 As New ColorForm
                    color1.Location = New Point(Cursor.Position)
                    ' Keeps the dialog on the primary screen. With a screen 1920 wide, a dialog
                    ' 400 wide and the cursor at X 1700, Left becomes 1520. The bottom clamp
                    ' leaves an extra 30 pixels.
                    If color1.Left + color1.Width > Screen.PrimaryScreen.Bounds.Width Then color1.Left = Screen.PrimaryScreen.Bounds.Width - color1.Width
                    If color1.Top + color1.Height > Screen.PrimaryScreen.Bounds.Height Then color1.Top = Screen.PrimaryScreen.Bounds.Height - color1.Height - 30 ' Taskbar'ın yukarıdaki alanı kapattığı için 30(k)
                    color1.ShowDialog()
                    If Not (color1.outColor Is Nothing) Then
                        ' A result with index 256 is kept as an indexed color with true color
                        ' switched off before it becomes the layer color.
                        If color1.outColor.Index = 256 Then
                            color1.outColor.UseTrueColor = False
                            color1.outColor.Index = 256
                        End If
                        Layer1.color = color1.outColor

                    End If
                    color1.Dispose()
                End If
                Dim itemxpos8 As Double = Me.Listview1.SelectedItems(0).SubItems(6).Bounds.X
                Dim itemxpos8d As Double = Me.Listview1.SelectedItems(0).SubItems(7).Bounds.X
                If e.X > itemxpos8 And e.X < itemxpos8d Then

                    ' Builds a temporary borderless picker listing every document linetype except
                    ' the two default names, plus a last entry GetStr(01923) that leads to
                    ' LineTypeForm. The selection is read from layertuplename1 after the modal
                    ' dialog closes.
                    Dim tupleform2 As New Windows.Forms.Form
                    With tupleform2
                        .ShowInTaskbar = False
                        .StartPosition = FormStartPosition.Manual
                        .FormBorderStyle = FormBorderStyle.FixedToolWindow
                        .Text = GetStr(01920)
                    End With
                    Dim tuplelist2 As New ListView
                    With tuplelist2
                        .FullRowSelect = True
                        .View = View.Details
                        .MultiSelect = False
                        .Columns.Clear()
                        .Columns.Add(GetStr(01921), 100, HorizontalAlignment.Left)
                        .Columns.Add(GetStr(01922), 300, HorizontalAlignment.Left)
                        .Dock = DockStyle.Fill
                    End With
                    For Each cizgi As CizgiTipi In ActiveDoc1.cizgiTipi
                        If cizgi.name <> AngleDefaultText And cizgi.name <> ContinuosText Then
                            Dim item As New ListViewItem
                            item.Text = cizgi.name
                            item.SubItems.Add(cizgi.description)
                            tuplelist2.Items.Add(item)
                            item = Nothing
                        End If
                    Next
                    Dim taninmayanlineType As New ListViewItem
                    taninmayanlineType.Text = GetStr(01923)
                    taninmayanlineType.SubItems.Add(BYBLAYER)
                    tuplelist2.Items.Add(taninmayanlineType)
                    taninmayanlineType = Nothing
                    Dim layertuplename1 As String = BYBLAYER
                    ' The lambda writes the captured local, so the choice survives the form's
                    ' disposal. If the picker closes with nothing chosen, it stays BYBLAYER and no
                    ' linetype is assigned.
                    AddHandler tuplelist2.SelectedIndexChanged, Sub() layertuplename1 = tuplelist2.Items.Item(tuplelist2.SelectedIndices.Item(0)).Text
                    AddHandler tuplelist2.MouseClick, Sub()
                                                          If tuplelist2.SelectedIndices.Count > 0 Then
                                                              tupleform2.Close()
                                                          End If
                                                      End Sub
                    tupleform2.Controls.Add(tuplelist2)
                    ' Opens a quarter of its width left of the cursor and 10 pixels below it, then
                    ' is clamped to the primary screen like the color dialog.
                    tupleform2.Location = New Point(Cursor.Position.X - (tupleform2.Width / 4), Cursor.Position.Y + 10)

                    If tupleform2.Left + tupleform2.Width > Screen.PrimaryScreen.Bounds.Width Then tupleform2.Left = Screen.PrimaryScreen.Bounds.Width - tupleform2.Width
                    If tupleform2.Top + tupleform2.Height > Screen.PrimaryScreen.Bounds.Height Then tupleform2.Top = Screen.PrimaryScreen.Bounds.Height - tupleform2.Height - 30 ' Taskbar'ın yukarıdaki alanı kapattığı için 30(k)

                    tupleform2.ShowDialog()
                    tupleform2.Dispose()
                    Dim a As String = GetStr(01923)
                    If layertuplename1 = a Then
                        Dim lineTypeForm1 As New LineTypeForm
                        With lineTypeForm1
                            .Location = New Point(Cursor.Position.X - Int(.Width / 2), Cursor.Position.Y + 20)
                        End With
                        ' The count before and after the modal LineTypeForm shows whether a
                        ' linetype was added. Only then does the layer get the entry at position
                        ' Count.
                        Dim tipSayisi As Integer = ActiveDoc1.CizgiTipi.Count
                        lineTypeForm1.ShowDialog()
                        lineTypeForm1.Dispose()
                        If ActiveDoc1.CizgiTipi.Count > tipSayisi Then
                            Layer1.LineType = ActiveDoc1.CizgiTipi(ActiveDoc1.CizgiTipi.Count)
                        End If
                    End If
                    If layertuplename1 <> a And layertuplename1 <> BYBLAYER Then
                        Layer1.LineType = ActiveDoc1.CizgiTipi.Item(layertuplename1)
                    End If

                    ' Rows whose second cell text equals the layer name get the new linetype name
                    ' in cell 6. Each entity on the layer is then regenerated.
                    For Each lvItem As ListViewItem In Listview1.Items
                        If lvItem.SubItems(1).Text = Layer1.Name And lvItem.SubItems(1).Text <> a Then
                            lvItem.SubItems(6).Text = Layer1.LineType.name
                        End If
                    Next

                    For Each ent1 As IntPtr In Layer1.CollectionEntities
                        Dim Ent As Entity

                        Ent = CType(GCHandle.FromIntPtr(ent1).Target, Entity)

                        Ent.regen()
                    Next
                End If
                Dim itemxpos2 As Double = Me.Listview1.SelectedItems(0).SubItems(2).Bounds.X
                Dim itemxpos2d As Double = Me.Listview1.SelectedItems(0).SubItems(3).Bounds.X
                If e.X > itemxpos2 And e.X < itemxpos2d Then
                    If Layer1.IsVisible = True Then
                        Layer1.IsVisible = False
                    Else
                        Layer1.IsVisible = True
                    End If
                End If
                Dim itemxpos3 As Double = Me.Listview1.SelectedItems(0).SubItems(3).Bounds.X
                Dim itemxpos3d As Double = Me.Listview1.SelectedItems(0).SubItems(4).Bounds.X
                ' Unfreezing always works, but freezing the current layer is refused with a
                ' message.
                If e.X > itemxpos3 And e.X < itemxpos3d Then
                    If Layer1.isFrozen = True Then
                        Layer1.isFrozen = False
                    Else
                        If Layer1.Name = ActiveDoc1.layout.activeViewportDoc.Name Then
                            MessageBox.Show(GetStr(01924), GetStr(01875))
                        Else
                            Layer1.isFrozen = True
                        End If
                    End If
                End If
                Dim itemxpos4 As Double = Me.Listview1.SelectedItems(0).SubItems(4).Bounds.X
                Dim itemxpos4d As Double = Me.Listview1.SelectedItems(0).SubItems(5).Bounds.X
                If e.X > itemxpos4 And e.X < itemxpos4d Then
                    If Layer1.IsLocked = True Then
                        Layer1.IsLocked = False
                    Else
                        Layer1.IsLocked = True
                    End If
                End If
                Dim itemxpos6d As Double = Me.Listview1.SelectedItems(0).SubItems(7).Bounds.X
                Dim itemxpos6e As Double = Me.Listview1.SelectedItems(0).SubItems(8).Bounds.X
                ' The combo is laid over the weight cell. Its index is the weight code minus 3
                ' (code 5 → index 2), the inverse of ComboLineWeight_DrawItem's + 3. Setting the
                ' index runs ComboLineWeight_SelectedIndexChanged, which hides the combo, so
                ' Visible = True must come after it. Errors while placing it are ignored.
                If (e.X > itemxpos6d And e.X < itemxpos6e) Then
                    Try
                        Me.ComboLineWeight.Left = Me.Listview1.Left + Me.Listview1.SelectedItems(0).SubItems(7).Bounds.X + 2
                        Me.ComboLineWeight.Top = Me.Listview1.Top + Me.Listview1.SelectedItems(0).SubItems(7).Bounds.Y
                        Me.ComboLineWeight.Width = Me.Listview1.SelectedItems(0).SubItems(7).Bounds.Width
                        Me.ComboLineWeight.Height = Me.Listview1.SelectedItems(0).SubItems(7).Bounds.Height
                        If Layer1.MyLineweight <> BYBLACK Then
                            Me.ComboLineWeight.SelectedIndex = (Layer1.MyLineweight - 3) 'Indexsayısı 0 dan başladığı için -3
                        Else
                            Me.ComboLineWeight.SelectedIndex = 0
                        End If
                        Me.ComboLineWeight.Visible = True
                    Catch ex As Exception
                    End Try

                End If

                Dim itemxpos8dd As Double = Me.Listview1.SelectedItems(0).SubItems(8).Bounds.X
                ' Cell 8 is the last one, so its right edge is its own X plus width instead of the
                ' next cell's X.
                Dim itemxpos8ed As Double = Me.Listview1.SelectedItems(0).SubItems(8).Bounds.X + Me.Listview1.SelectedItems(0).SubItems(8).Bounds.Width
                If e.X > itemxpos8dd And e.X < itemxpos8ed Then
                    If Layer1.Plot = True Then
                        Layer1.Plot = False
                    Else
                        Layer1.Plot = True
                    End If
                End If
            End If
            ' After a rename opportunity the count restarts, so a third click counts as a first
            ' one.
            If SatirTiklamaSay = 2 Then
                SatirTiklamaSay = 0
            End If
        End If

        Me.Listview1.Refresh()
        ActiveDoc1.regenAllEntities(False)
        ActiveDoc1.EntityValueChaged()
        ActiveDoc1.ZoomExtends1()
    End Sub

    ''' <summary>
    ''' On a double-click inside cells 0 and 1, judged by the position stored by MouseMove, the
    ''' first selected layer becomes current. The label is updated and the icons are repainted.
    ''' </summary>
    Private Sub CellZoomToolstripMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Listview1.DoubleClick
        If ActiveDoc1.mainviewport.layers Is Nothing = False Then
            If Me.Listview1.SelectedItems.Count > 0 Then
                Dim layer1 As Layers = ActiveDoc1.mainviewport.layers.Item(Listview1.SelectedItems(0).Text)
                Dim cellx1 As Double
                Dim cellx1d As Double
                cellx1 = Listview1.SelectedItems(0).SubItems.Item(0).Bounds.X
                cellx1d = Listview1.SelectedItems(0).SubItems.Item(2).Bounds.X
                If mouse_dokunuyor.X > cellx1 And mouse_dokunuyor.X < cellx1d Then
                    ActiveDoc1.layout.activeViewportDoc = layer1
                    DefaultLayer.Text = GetStr(01876) & ": " & layer1.Name
                    Me.Listview1.Refresh()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Selects the first row whose name starts with the search text, ignoring case through ToLower,
    ''' and scrolls it to the top. Only that one row is selected.
    ''' </summary>
    Private Sub TextBoxSearch_TextChanged(sender As Object, e As EventArgs) Handles TextBoxSearch.TextChanged
        Me.Listview1.SelectedItems.Clear()
        Dim tName As String = Me.TextBoxSearch.Text.ToLower
        For Each lvItem As ListViewItem In Listview1.Items
            If Microsoft.VisualBasic.Left(lvItem.Text.ToLower, Len(tName)) = tName Then
                lvItem.Selected = True
                Me.Listview1.TopItem = lvItem
                Exit Sub
            End If
        Next
    End Sub
    Private Sub TextBoxSearch_GotFocus(sender As Object, e As EventArgs) Handles TextBoxSearch.GotFocus
        ' Placeholder handling: focus removes the placeholder text and turns the text black, and
        ' leaving an empty box restores it in gray.
        If Me.TextBoxSearch.Text = GetStr(01875) Then Me.TextBoxSearch.Text = BYBLAYER
        Me.TextBoxSearch.ForeColor = Color.Black
    End Sub
    Private Sub TextBoxSearch_Leave(sender As Object, e As EventArgs) Handles TextBoxSearch.Leave
        If Me.TextBoxSearch.Text = BYBLAYER Then Me.TextBoxSearch.Text = GetStr(01875) : Me.TextBoxSearch.ForeColor = Color.Gray
    End Sub
    Private Sub TextBoxSearch_LostFocus(sender As Object, e As EventArgs) Handles TextBoxSearch.LostFocus
        If Me.TextBoxSearch.Text = BYBLAYER Then Me.TextBoxSearch.Text = GetStr(01875) : Me.TextBoxSearch.ForeColor = Color.Gray
    End Sub
    Private Sub ToolStrip1_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' Frees the GCHandle behind each entity pointer of the layer. An error on one pointer is
    ''' swallowed so the rest are still freed. The pointers stay in CollectionEntities, so they must
    ''' not be resolved again after this.
    ''' </summary>
    Public Sub LayerSil(layer1 As Layers)
        For Each ent1 As IntPtr In layer1.CollectionEntities
            Try
                Dim gch As GCHandle = GCHandle.FromIntPtr(ent1)
                Dim Ent As Entity = CType(gch.Target, Entity)
                gch.Free()
            Catch ex As Exception
            End Try
        Next

    End Sub
    ''' <summary>
    ''' TextOverlay shares this handler, but Delete pressed while renaming only edits the text and
    ''' deletes no layers.
    ''' </summary>
    Private Sub Listview1_KeyDown(sender As Object, e As KeyEventArgs) Handles Listview1.KeyDown, TextOverlay.KeyDown
        If e.KeyCode = Keys.Delete AndAlso sender IsNot TextOverlay Then secilenlayerlersil()
    End Sub

    Private Sub ToolStripButtonCurrent_Click(sender As Object, e As EventArgs) Handles ToolStripButtonCurrent.Click
        secilenCurrentYap()
        SatirTiklamaSay = 0
    End Sub

    ''' <summary>
    ''' Makes the first selected layer current, updates the label and repaints so the icon column
    ''' moves its marker. Nothing happens without a layer table or a selection.
    ''' </summary>
    Public Sub secilenCurrentYap()
        If ActiveDoc1.mainviewport.layers Is Nothing = False Then
            If Me.Listview1.SelectedItems.Count > 0 Then
                Dim layer1 As Layers = ActiveDoc1.mainviewport.layers.Item(Me.Listview1.SelectedItems(0).Text)
                ActiveDoc1.layout.activeViewportDoc = layer1
                DefaultLayer.Text = GetStr(01876) & ": " & layer1.Name
                Me.Listview1.Refresh()
            End If
        End If
    End Sub

    Private Sub Listview1_DrawColumnHeader(sender As Object, e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles Listview1.DrawColumnHeader
        ' Headers keep the system look; only rows and cells are owner-drawn.
        e.DrawDefault = True
    End Sub

    ''' <summary>
    ''' Each selected layer flips its own visibility, so a mixed selection stays mixed. The list is
    ''' invalidated to repaint the icons.
    ''' </summary>
    Private Sub ToolStripShow_Click(sender As Object, e As EventArgs) Handles ToolStripShow.Click
        If Listview1.SelectedItems.Count > 0 Then
            Dim layers1 As Dictionary(Of String, Layers) = ActiveDoc1.mainviewport.layers
            For i As Integer = 0 To Listview1.SelectedItems.Count - 1
                Dim layer1 As Layers = layers1.Item(Listview1.SelectedItems(i).Text)
                If layer1.IsVisible = True Then
                    layer1.IsVisible = False
                Else
                    layer1.IsVisible = True
                End If
            Next
            Me.Listview1.Invalidate() 'ViewListeRefresh
            SatirTiklamaSay = 0
        End If
    End Sub

    ''' <summary>
    ''' Gives every selected layer the color picked in one dialog. A result with index 256 is turned
    ''' into a non-true-color index first. Among a layer's entities, only Mtext ones are rebuilt
    ''' here through RegenTextData and regen.
    ''' </summary>
    Private Sub ToolStripColor_Click(sender As Object, e As EventArgs) Handles ToolStripColor.Click
        If Listview1.SelectedItems.Count > 0 Then
            Dim color1 As New ColorForm
            color1.Location = New Point(Cursor.Position)
            If color1.Left + color1.Width > Screen.PrimaryScreen.Bounds.Width Then color1.Left = Screen.PrimaryScreen.Bounds.Width - color1.Width
            If color1.Top + color1.Height > Screen.PrimaryScreen.Bounds.Height Then color1.Top = Screen.PrimaryScreen.Bounds.Height - color1.Height - 30 ' Taskbar'ın yukarıdaki alanı kapattığı için 30(k)
            color1.ShowDialog()
            If Not color1.outColor Is Nothing Then
                Dim layers1 As Dictionary(Of String, Layers) = ActiveDoc1.mainviewport.layers
                For i As Integer = 0 To Listview1.SelectedItems.Count - 1
                    Dim layer1 As Layers = layers1.Item(Listview1.SelectedItems(i).Text)
                    If color1.outColor.Index = 256 Then
                        color1.outColor.UseTrueColor = False
                        color1.outColor.Index = 256
                    End If
                    layer1.color = color1.outColor
                    For Each ent0 As IntPtr In layer1.CollectionEntities   'tek tek geziyor
                        Dim GC As GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(ent0)

                        Dim ent As Entity = DirectCast(GC.Target, Entity)
                        Dim entType As Integer = ent.Type

                        Select Case entType

                            Case _entType.Mtext
                                Dim ntEnt As Mtext = DirectCast(ent, Mtext)
                                ntEnt.RegenTextData()
                                ntEnt.regen()
                        End Select
                    Next
                Next
            End If
            Me.Listview1.Invalidate() 'ViewListeRefresh
            SatirTiklamaSay = 0
        End If
    End Sub

    ''' <summary>
    ''' Unlike Show and Frozen, this sets one value on all selected layers. The button's Tag
    ''' remembers the last value; an empty Tag counts as not True, so the first click locks and the
    ''' next unlocks. The icon and Tag change even when no row is selected.
    ''' </summary>
    Private Sub ToolStripLock_Click(sender As Object, e As EventArgs) Handles ToolStripLock.Click
        Dim skullTick = False
        If Not Equals(ToolStripLock.Tag, True) Then
            ToolStripLock.Image = My.Resources.LockON
            skullTick = True
        Else
            ToolStripLock.Image = My.Resources.LockOFF
            skullTick = False
        End If
        ToolStripLock.Tag = skullTick
        If Listview1.SelectedItems.Count > 0 Then
            Dim layers1 As Dictionary(Of String, Layers) = ActiveDoc1.mainviewport.layers
            For i As Integer = 0 To Listview1.SelectedItems.Count - 1
                Dim layer1 As Layers = layers1.Item(Listview1.SelectedItems(i).Text)
                layer1.IsLocked = skullTick
            Next
            Me.Listview1.Invalidate() 'ViewListeRefresh
            SatirTiklamaSay = 0
        End If
    End Sub

    ''' <summary>
    ''' Each selected layer flips its own frozen flag, so a mixed selection stays mixed.
    ''' </summary>
    Private Sub ToolStripFrozen_Click(sender As Object, e As EventArgs) Handles ToolStripFrozen.Click
        If Listview1.SelectedItems.Count > 0 Then
            Dim layers1 As Dictionary(Of String, Layers) = ActiveDoc1.mainviewport.layers
            For i As Integer = 0 To Listview1.SelectedItems.Count - 1
                Dim layer1 As Layers = layers1.Item(Listview1.SelectedItems(i).Text)
                If layer1.isFrozen = True Then
                    layer1.isFrozen = False
                Else
                    layer1.isFrozen = True
                End If
            Next
            Me.Listview1.Invalidate() 'ViewListeRefresh
            SatirTiklamaSay = 0
        End If
    End Sub
    Private Sub Listview1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Listview1.SelectedIndexChanged
        listviewbuttoncheck()
    End Sub
    ''' <summary>
    ''' Final states: with nothing selected only New and Order are enabled. With one row everything
    ''' except Order is enabled. With several rows the same applies except Current, which only the
    ''' one-row branch enables.
    ''' </summary>
    Public Sub listviewbuttoncheck()
        ToolStripButtonCurrent.Enabled = False
        ToolStripButtonDelete.Enabled = False
        ToolStripShow.Enabled = False
        ToolStripLock.Enabled = False
        ToolStripFrozen.Enabled = False
        ToolStripColor.Enabled = False
        ToolStripButtonNew.Enabled = True
        ToolStripButtonOrder.Enabled = True
        If Me.Listview1.SelectedItems.Count = 1 Then
            ToolStripButtonOrder.Enabled = False
            ToolStripButtonCurrent.Enabled = True
            ToolStripButtonDelete.Enabled = True
            ToolStripShow.Enabled = True
            ToolStripLock.Enabled = True
            ToolStripFrozen.Enabled = True
            ToolStripColor.Enabled = True
        End If
        If Me.Listview1.SelectedItems.Count > 0 Then
            ToolStripButtonOrder.Enabled = False
            ToolStripButtonDelete.Enabled = True
            ToolStripShow.Enabled = True
            ToolStripLock.Enabled = True
            ToolStripFrozen.Enabled = True
            ToolStripColor.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Copies the description box into each selected layer. A layer whose name holds
    ''' Class1.sepToRef is also written back to the file named after the first "|". An error on one
    ''' layer is shown, and the loop goes on.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As System.EventArgs) Handles Button1.Click
        If Me.Listview1.SelectedItems.Count > 0 Then
            Dim layers1 As Dictionary(Of String, Layers) = ActiveDoc1.mainviewport.layers
            For i As Integer = 0 To Listview1.SelectedItems.Count - 1
                Dim layer1 As Layers = layers1.Item(Listview1.SelectedItems(i).Text)
                layer1.Description = Me.TextBox1.Text
                If layer1.Name.Contains(Class1.sepToRef) = True Then

                    Try
                        Dim SaveFile1 As New SaveFileClass1
                        Dim layerName2 As String = layer1.Name.Split("|")(1)
                        SaveFile1.SaveFile(layerName2, ActiveDoc1, layer1.Name, False)
                        SaveFile1 = Nothing
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes the description to each selected layer and saves it. A linked layer goes back to its
    ''' file. Any other layer asks for a file, is saved there and is then renamed to its name &amp;
    ''' Class1.sepToRef &amp; file. Its key is moved to the new name, and the row text and Tag
    ''' follow so later lookups by row text still work.
    ''' </summary>
    Private Sub ToolStripSave_Click(sender As Object, e As EventArgs) Handles ToolStripSave.Click
        If Me.Listview1.SelectedItems.Count > 0 Then
            Dim SaveFile1 As New SaveFileClass1
            Dim layers1 As Dictionary(Of String, Layers) = ActiveDoc1.mainviewport.layers
            For i As Integer = 0 To Listview1.SelectedItems.Count - 1
                Dim layer1 As Layers = layers1.Item(Listview1.SelectedItems(i).Text)
                layer1.Description = Me.TextBox1.Text
                If layer1.Name.Contains(Class1.sepToRef) = True Then
                    Dim fileName As String = layer1.Name.Split("|")(1)
                    SaveFile1.SaveFile(fileName, ActiveDoc1, layer1.Name, False)
                Else
                    Dim openfile1 As New SaveFileDialog
                    openfile1.Filter = General_Files.melrorixlayerfiltresi
                    If openfile1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        Dim filename As String = openfile1.FileName
                        SaveFile1.SaveFile(filename, ActiveDoc1, layer1.Name, False)
                        Dim eskiAd As String = layer1.Name
                        layer1.Name = layer1.Name & Class1.sepToRef & filename
                        layers1.Remove(eskiAd)
                        layers1.Add(layer1.Name, layer1)
                        Listview1.SelectedItems(i).Text = layer1.Name
                        Listview1.SelectedItems(i).Tag = layer1.Name
                    End If
                End If
            Next
            SaveFile1 = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Loads a layer file into a new layer keyed as the file name without extension,
    ''' Class1.sepToRef and the full path. If the file name without extension is N and the path is
    ''' P, the key is N &amp; sepToRef &amp; P. A key that already exists stops with a message
    ''' before anything is added.
    ''' </summary>
    Private Sub ToolStripLayerFrom_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Dim Openfile1 As New OpenFileDialog
        Openfile1.Filter = General_Files.layerfiltresi
        If Openfile1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim layerName As String = Path.GetFileNameWithoutExtension(Openfile1.FileName) & Class1.sepToRef & Openfile1.FileName
            If ActiveDoc1.layout.layers.ContainsKey(layerName) Then
                MsgBox(GetStr(01927))
                Exit Sub
            End If
            Dim layersDic As Dictionary(Of String, Layers) = ActiveDoc1.layout.layers
            If Not layersDic Is Nothing Then
                Dim s As CizgiTipi = ActiveDoc1.CizgiTipi(1)
                addLayer(layerName, New AciColor(7), LineWeight.Default1, s)

                Dim layer1 As Layers = layersDic.Item(layerName)

                Dim OpenF1 As New SaveFileClass1
                ' The layer must exist before OpenFile_into_doc runs, because that call is given
                ' the layer key to load into.
                OpenF1.OpenFile_into_doc(Openfile1.FileName, ActiveDoc1, layerName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a layer with the given color, weight and linetype and the next GlID to layout.layers,
    ''' then applies its weight. When the name is already a key, the existing layer is only looked
    ''' up and nothing changes.
    ''' </summary>
    Shared Sub addLayer(Layername As String, color1 As AciColor, weight1 As LineWeight, CizgiTipi1 As CizgiTipi)
        Dim layer1 As Layers = Nothing
        If ActiveDoc1.layout.layers.ContainsKey(Layername) = False Then
            layer1 = New Layers(Layername, color1, False, False, True, CizgiTipi1, weight1, True)
            ActiveDoc1.GlID += 1
            layer1.GlID = ActiveDoc1.GlID
            ActiveDoc1.layout.layers.AddEditTable(layer1.Name, layer1)
            layer1.LineKalinlikAyarla(layer1._LineWeight)
        Else
            layer1 = ActiveDoc1.layout.layers.Item(Layername)
        End If
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds layout.layers with the same layers in reversed enumeration order. The table is
    ''' cleared first so every layer is added back in the new sequence, and all entities are then
    ''' regenerated and the view zoomed to extents.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Dim Layerlist1 As New List(Of Layers)
        For Each kvp As Layers In ActiveDoc1.layout.layers.Values
            Layerlist1.Add(kvp)
        Next
        Layerlist1.Reverse()

        ActiveDoc1.layout.layers.Clear()

        For i As Integer = 0 To Layerlist1.Count - 1
            ActiveDoc1.layout.layers.AddEditTable(Layerlist1.Item(i).Name, Layerlist1.Item(i))
        Next

        ActiveDoc1.regenAllEntities(False)
        ActiveDoc1.EntityValueChaged()
        ActiveDoc1.ZoomExtends1()
    End Sub

End Class
