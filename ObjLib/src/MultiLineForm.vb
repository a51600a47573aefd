''' <summary>
''' A Windows Forms dialog that edits the document's multiline styles in a working set,
''' ItemCollection, keyed by style name, and writes that set back to the document only when OK is
''' pressed. ListBox1 lists the style names, and its selection decides which style every editor
''' writes to. Getitem(String) copies that style into the name box, the justification combo, the cap
''' check boxes and the ListView1 element rows. ListView1_MouseUp places a floating editor over the
''' clicked cell: TextBox3 for the offset, ComboBox2 for the colour or ComboBox3 for the line type.
''' Most edits rebuild ItemCollection, and hiding an editor raises its VisibleChanged handler, which
''' calls Getitem again to repaint the rows. The style named "MyMLStyle" can't be renamed or
''' deleted, and it is the fallback for the document's current style and for multilines whose style
''' is gone.
''' </summary>
Public Class MultiLineForm
    ' The empty text: blank names are refused against it and the owner-drawn colour items hold it.
    Private Const TrueColorIndex As String = ""
    ''' <summary>
    ''' Offered as the second line-type choice in ComboBox3, and shown as the label for colour 0 in
    ''' ListView1 and for index 1 in ComboBox2.
    ''' </summary>
    Private Const SLnLineByBlock As String = "BYBLOCK"
    ' Text constants whose value is not in the repository hold their own name.
    Private Const SLnLineNone As String = "SLnLineNone"
    ' The layer every drawing has, whose colour a by-layer element shows.
    Private Const DefaultLayerName As String = "0"
    ''' <summary>
    ''' Getitem clears this while it sets ComboBox1 from the style, so
    ''' ComboBox1_SelectedIndexChanged does not write the shown justification back. It is True at
    ''' all other times.
    ''' </summary>
    Dim Modifier As Boolean = True
    Public Sub New()
        Me.InitializeComponent()
    End Sub
    ''' <summary>
    ''' Working copy of the styles, keyed by name so that Item, Contains and Remove can take the
    ''' names shown in ListBox1. Editors replace it with a rebuilt Collection, and ButtonOK_Click
    ''' copies it into the document.
    ''' </summary>
    Dim ItemCollection As New Collection
    ''' <summary>
    ''' Fills ItemCollection from the document before anything calls Getitem, which looks styles up
    ''' by key. The editors show the document's current style, or "MyMLStyle" when that is not among
    ''' its styles.
    ''' </summary>
    Private Sub Getitem(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The list and the collection are filled together in the document's order, so each listed
        ' name is a key here. A repeated style name would make Collection.Add throw.
        ListBox1.Items.Clear()
        For Each MyMl As MultilineStructure In ActiveDoc1.GetAllMLines()
            ListBox1.Items.Add(MyMl.Name)
            ItemCollection.Add(MyMl, MyMl.Name)
        Next

        ListBox1.SelectedItem = ActiveDoc1.MLStyle
        Label4.Text = ActiveDoc1.MLStyle
        ' Falls back to "MyMLStyle" when the current style name is not a key. Getitem throws if
        ' that name is not a key either.
        Getitem(If(ItemCollection.Contains(ActiveDoc1.MLStyle), ActiveDoc1.MLStyle, "MyMLStyle"))
        ComboBox2.Items.Clear()
        Dim i As Integer = 1
        Do
            ' ComboBox2 gets 257 entries, indices 0 to 256. Only the selected index is used,
            ' through the mapping in ComboBox2_SelectedIndexChanged and ComboBox2_DrawItem.
            ComboBox2.Items.Add(TrueColorIndex)
            i = i + 1
        Loop Until i > 257
        ' The two fixed names come first, then every line type in the document, so indices 0 and 1
        ' always hold SLnLineNone and BYBLOCK.
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(SLnLineNone)
        ComboBox3.Items.Add(SLnLineByBlock)
        Dim objcmObj As CizgiTipi
        For Each objcmObj In ActiveDoc1.LineTypes
            ComboBox3.Items.Add(objcmObj.name)
        Next
        ' This is only a starting value. ListView1_MouseUp selects the clicked row's line type
        ' before it shows the combo.
        ComboBox3.SelectedIndex = 0

        ' Every visible caption is set through GetStr, each one keyed by its English text.
        LabelCurrentStyle.Text = GetStr("Current Style:")
        LabelJustification.Text = GetStr("Justification:")
        LabelName.Text = GetStr("Name:")
        CheckBoxDisplayJoints.Text = GetStr("Display Joints")
        GroupBoxCaps.Text = GetStr("MultiLine Elements")
        LabelLine.Text = GetStr("Line:")
        LabelOuterArc.Text = GetStr("Outer Arc:")
        LabelStart.Text = GetStr("Start")
        LabelEnd.Text = GetStr("End")
        ButtonNew.Text = GetStr("New")
        ButtonDelete.Text = GetStr("Delete")
        ButtonCurrent.Text = GetStr("Current")
        GroupBoxElements.Text = GetStr("MultiLine Caps:")
        ButtonAddLines.Text = GetStr("Add Line")
        ButtonDeleteLine.Text = GetStr("Delete Line")
        ButtonOK.Text = GetStr("ButtonOK")
        ButtonCancel.Text = GetStr("Cancel")
        Me.Text = GetStr("Multiline Format Dialog")
    End Sub
    ''' <summary>
    ''' Shows the style whose key is itemName: it rebuilds ListView1's three columns and its rows
    ''' from Elements, and sets the name box, the justification and the check boxes. It throws if
    ''' itemName is not a key, so callers pass names taken from ListBox1 or found by looping over
    ''' ItemCollection.
    ''' </summary>
    Public Sub Getitem(ByVal itemName As String)

        ListView1.Items.Clear()
        ListView1.FullRowSelect = True
        ListView1.View = View.Details
        ListView1.Columns.Clear()
        ListView1.Columns.Add("Element", 40, HorizontalAlignment.Left)
        ListView1.Columns.Add("Color", 80, HorizontalAlignment.Left)
        ListView1.Columns.Add("LineType", 80, HorizontalAlignment.Left)
        Dim MyML As MultilineStructure = CType(ItemCollection.Item(itemName), MultilineStructure)
        TextBox2.Text = MyML.Name
        ' With Modifier False, setting ComboBox1 still raises SelectedIndexChanged, but the
        ' handler skips its write-back. A Justification other than -1, 0 or 1 leaves ComboBox1 on
        ' its previous choice.
        Modifier = False
        Select Case MyML.Justification
            Case -1
                ComboBox1.SelectedIndex = 0
            Case 0
                ComboBox1.SelectedIndex = 1
            Case 1
                ComboBox1.SelectedIndex = 2
        End Select
        Modifier = True
        ' These are set with no guard. Each one that changes raises its CheckedChanged handler,
        ' which copies the box into the style named by ListBox1's selection.
        CheckBox1.Checked = MyML.Caps_Line_Start
        CheckBox2.Checked = MyML.Caps_Line_End
        CheckBox3.Checked = MyML.Caps_Arc_Start
        CheckBox4.Checked = MyML.Caps_Arc_End
        CheckBoxDisplayJoints.Checked = MyML.DisplayJoints
        For i As Integer = 0 To MyML.Elements.Count - 1
            Dim mItem As New ListViewItem
            ' Column one holds the offset as text. TextBox3 edits it, and TextBox3_TextChanged
            ' parses it back with CDbl.
            mItem.Text = MyML.Elements(i).offset
            ' Column two holds either the ACI index, such as "256", or a true colour as R,G,B
            ' joined with Chr(44), such as "10,20,30". ListView1_DrawItem tells the two apart by
            ' the comma.
            If MyML.Elements(i).Color.UseTrueColor = False Then
                mItem.SubItems.Add(MyML.Elements(i).Color.Index)
            Else
                mItem.SubItems.Add(MyML.Elements(i).Color.R & Chr(44) & MyML.Elements(i).Color.G & Chr(44) & MyML.Elements(i).Color.B)
            End If
            ' Column three holds the line type's name. ComboBox3 selects by this text, and
            ' ComboBox3_SelectedIndexChanged uses it as a LineTypes key.
            mItem.SubItems.Add(MyML.Elements(i).LineType.name)
            ListView1.Items.Add(mItem)
            mItem = Nothing
        Next
        ' Renaming and deleting are turned off only for "MyMLStyle", which other handlers fall
        ' back to by that exact name.
        TextBox2.Enabled = True
        ButtonDelete.Enabled = True
        If itemName = "MyMLStyle" Then
            TextBox2.Enabled = False
            ButtonDelete.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Adds a style named "ml" plus the first free number from 1 up. With ml1 and ml2 present, the
    ''' loop stops at i = 3 and the style is ml3. The new style lives only in ItemCollection until
    ''' OK is pressed.
    ''' </summary>
    Private Sub ButtonNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonNew.Click
        Dim MyMl As New MultilineStructure
        Dim i As Integer = 0
        Dim Ndif As Boolean = False
        Do While Not Ndif
            i = i + 1
            If Not ItemCollection.Contains("ml" & i) Then
                Ndif = True
            End If
        Loop
        MyMl.Name = "ml" & i
        MyMl.Caps_Arc_End = False
        MyMl.Caps_Arc_Start = False
        MyMl.Caps_Line_End = False
        MyMl.Caps_Line_Start = False
        MyMl.DisplayJoints = False
        MyMl.Scale = 1.0
        MyMl.Justification = 0
        ' ReDim to upper bound 1 gives exactly two elements, with offsets 1 and -1, colour 256
        ' (drawn in the default layer's colour) and line type SLnLineNone.
        ReDim MyMl.Elements(1)
        Dim Element1 As New MultiLineElement
        Element1.offset = 1
        Element1.Color = New AciColor(256)
        Element1.LineType = ActiveDoc1.LineTypes.Item(SLnLineNone)
        MyMl.Elements(0) = Element1
        Dim Element2 As New MultiLineElement
        Element2.offset = -1
        Element2.Color = New AciColor(256)
        Element2.LineType = ActiveDoc1.LineTypes.Item(SLnLineNone)
        MyMl.Elements(1) = Element2
        ItemCollection.Add(MyMl, MyMl.Name)
        ' The list is refilled in ItemCollection's order, so the new style appears last and the
        ' previous selection is cleared.
        ListBox1.Items.Clear()

        For Each MyMl1 As MultilineStructure In ItemCollection
            ListBox1.Items.Add(MyMl1.Name)
        Next

    End Sub
    Private Sub ButtonDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        ' The protected style is never removed, and any other selected name is removed only when
        ' it is a key. Either way, the document's current style is then reset to "MyMLStyle".
        If ListBox1.SelectedItem <> "MyMLStyle" Then
            If ItemCollection.Contains(CStr(ListBox1.SelectedItem)) Then
                With ListBox1
                    ItemCollection.Remove(.SelectedItem)
                End With
            End If
        End If
        ListBox1.Items.Clear()

        For Each MyMl As MultilineStructure In ItemCollection
            ListBox1.Items.Add(MyMl.Name)
        Next
        ActiveDoc1.MLStyle = "MyMLStyle"
        ' Index 0 is the first name in ItemCollection's order, which need not be "MyMLStyle".
        ListBox1.SelectedIndex = 0
    End Sub
    Private Sub ButtonCurrent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCurrent.Click
        ' Only the document's current-style name changes here. The edited style objects reach the
        ' document in ButtonOK_Click.
        ActiveDoc1.MLStyle = ListBox1.SelectedItem
        Label4.Text = ActiveDoc1.MLStyle
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        ' Enter renames the selected style to TextBox2's text. Collection keys can't be changed in
        ' place, so every style is re-added under its possibly new name into a fresh Collection,
        ' and the order is kept.
        If e.KeyCode = Keys.Enter Then
            Try
                ' The blank check trims the text, but the stored name is the text as typed, spaces
                ' included.
                If Trim(TextBox2.Text) <> TrueColorIndex Then
                    If ListBox1.SelectedItem <> "MyMLStyle" Then
                        Dim tmpItemCollection As New Collection

                        For Each MyMl As MultilineStructure In ItemCollection
                            If MyMl.Name = ListBox1.SelectedItem Then
                                MyMl.Name = TextBox2.Text
                            End If
                            ' If the new name equals another style's name, Add throws. The empty
                            ' Catch then skips both the replacement of ItemCollection and the
                            ' refill of ListBox1, so the old keys stay.
                            tmpItemCollection.Add(MyMl, MyMl.Name)
                        Next
                        ItemCollection = tmpItemCollection
                        tmpItemCollection = Nothing
                    End If
                End If
                ListBox1.Items.Clear()

                For Each MyMl As MultilineStructure In ItemCollection
                    ListBox1.Items.Add(MyMl.Name)
                Next
                ' Enter is marked as handled only when the rebuild and refill succeed.
                e.Handled = True
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Try
            ' With no selection, SelectedItem is Nothing, which VB compares equal to the empty
            ' text, so neither the document nor Label4 changes.
            If ListBox1.SelectedItem <> TrueColorIndex Then
                ActiveDoc1.MLStyle = ListBox1.SelectedItem
                Label4.Text = CStr(ListBox1.SelectedItem)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Copies the line-start cap box into the selected style. The modified loop variable is what
    ''' gets re-added under its own key, so the change is kept whether styles are objects or value
    ''' copies. CheckBox1_CheckedChanged makes the same write.
    ''' </summary>
    Private Sub CheckBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        Try
            Dim tmpItemCollection As New Collection

            For Each MyMl As MultilineStructure In ItemCollection
                If MyMl.Name = ListBox1.SelectedItem Then
                    MyMl.Caps_Line_Start = CheckBox1.Checked
                End If
                tmpItemCollection.Add(MyMl, MyMl.Name)
            Next
            ItemCollection = tmpItemCollection
            tmpItemCollection = Nothing
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same rebuild for the line-end cap. It is wired to CheckedChanged, so Getitem setting
    ''' CheckBox2 also runs it.
    ''' </summary>
    Private Sub CheckBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        Try
            Dim tmpItemCollection As New Collection

            For Each MyMl As MultilineStructure In ItemCollection
                If MyMl.Name = ListBox1.SelectedItem Then
                    MyMl.Caps_Line_End = CheckBox2.Checked
                End If
                tmpItemCollection.Add(MyMl, MyMl.Name)
            Next
            ItemCollection = tmpItemCollection
            tmpItemCollection = Nothing
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same rebuild for the arc-start cap, also on CheckedChanged.
    ''' </summary>
    Private Sub CheckBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        Try
            Dim tmpItemCollection As New Collection

            For Each MyMl As MultilineStructure In ItemCollection
                If MyMl.Name = ListBox1.SelectedItem Then
                    MyMl.Caps_Arc_Start = CheckBox3.Checked
                End If
                tmpItemCollection.Add(MyMl, MyMl.Name)
            Next
            ItemCollection = tmpItemCollection
            tmpItemCollection = Nothing
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same rebuild for the arc-end cap, also on CheckedChanged.
    ''' </summary>
    Private Sub CheckBox4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        Try
            Dim tmpItemCollection As New Collection

            For Each MyMl As MultilineStructure In ItemCollection
                If MyMl.Name = ListBox1.SelectedItem Then
                    MyMl.Caps_Arc_End = CheckBox4.Checked
                End If
                tmpItemCollection.Add(MyMl, MyMl.Name)
            Next
            ItemCollection = tmpItemCollection
            tmpItemCollection = Nothing
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Writes the same field as CheckBox1_Click, so a user click runs both and rebuilds
    ''' ItemCollection twice with the same value.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Try
            Dim tmpItemCollection As New Collection

            For Each MyMl As MultilineStructure In ItemCollection
                If MyMl.Name = ListBox1.SelectedItem Then
                    MyMl.Caps_Line_Start = CheckBox1.Checked
                End If
                tmpItemCollection.Add(MyMl, MyMl.Name)
            Next
            ItemCollection = tmpItemCollection
            tmpItemCollection = Nothing
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        ' A click on empty space leaves SelectedItem Nothing, which equals the empty text, so
        ' Getitem is skipped.
        If ListBox1.SelectedItem <> TrueColorIndex Then
            Getitem(CStr(ListBox1.SelectedItem))
        End If
    End Sub
    ''' <summary>
    ''' Paints one ListView1 row as three cells: the offset text, a colour swatch with its label,
    ''' and the line-type name. A selected row gets a gray first cell and white text in every cell.
    ''' </summary>
    Private Sub ListView1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewItemEventArgs) Handles ListView1.DrawItem
        Dim g As Graphics = e.Graphics
        Dim ColorArea As Rectangle = New Rectangle(e.Bounds.Left, e.Bounds.Top, e.Bounds.Width, e.Bounds.Height)
        Dim RealColor As Drawing.Color

        If ListView1.SelectedIndices.IndexOf(e.ItemIndex) > -1 Then
            RealColor = Drawing.Color.FromArgb(255, System.Drawing.Color.Gray)
            Dim colorArea2 As Rectangle = New Rectangle(e.Item.SubItems(0).Bounds.Left, e.Item.SubItems(0).Bounds.Top, e.Item.SubItems(0).Bounds.Width, e.Item.SubItems(0).Bounds.Height)
            g.FillRectangle(New SolidBrush(RealColor), colorArea2)
        End If
        If ListView1.SelectedIndices.IndexOf(e.ItemIndex) > -1 Then

            e.Graphics.DrawString(e.Item.SubItems(0).Text, e.Item.SubItems(0).Font, New SolidBrush(System.Drawing.Color.White), New Drawing.Point(e.Item.SubItems(0).Bounds.X, e.Item.SubItems(0).Bounds.Y))
        Else
            e.Graphics.DrawString(e.Item.SubItems(0).Text, e.Item.SubItems(0).Font, New SolidBrush(e.Item.ForeColor), New Drawing.Point(e.Item.SubItems(0).Bounds.X, e.Item.SubItems(0).Bounds.Y))
        End If
        Dim BaseColor As New AciColor
        Dim MyLayer As Layers = ActiveDoc1.ActiveLayOut.ActiveViewPort.GetLayer(DefaultLayerName)
        Select Case e.Item.SubItems(1).Text
            ' 0 draws black and 256 draws the default layer's colour. Any other value is drawn as
            ' that ACI index, or from its R,G,B components for true colour.
            Case "0"
                BaseColor = New AciColor(0, 0, 0)
            Case "256"
                BaseColor = MyLayer.color
            Case Else
                ' The comma marks the true-colour form written by Getitem. "10,20,30" splits into
                ' three parts, each converted with CByte, so each part must be 0 to 255.
                If e.Item.SubItems(1).Text.Contains(Chr(44)) Then
                    Dim RGBParts() As String = e.Item.SubItems(1).Text.Split(Chr(44))
                    BaseColor = New AciColor(CByte(RGBParts(0)), CByte(RGBParts(1)), CByte(RGBParts(2)))
                Else
                    ' Any other text is an ACI index, such as "5", which goes through CInt and
                    ' then CShort.
                    BaseColor = New AciColor(CShort(CInt(e.Item.SubItems(1).Text)))
                End If
        End Select
        RealColor = Drawing.Color.FromArgb(BaseColor.R, BaseColor.G, BaseColor.B)
        ' The swatch is a square whose side is the cell height minus 6, inset 2 pixels from the
        ' cell's corner and outlined in black. A 17-pixel cell gives 11 by 11.
        ColorArea = New Rectangle(e.Item.SubItems(1).Bounds.X + 2, e.Item.SubItems(1).Bounds.Top + 2, e.Item.SubItems(1).Bounds.Height - 6, e.Item.SubItems(1).Bounds.Height - 6)
        e.Graphics.FillRectangle(New SolidBrush(RealColor), ColorArea)
        e.Graphics.DrawRectangle(Pens.Black, ColorArea)
        ' For the label, "0" matches DefaultLayerName and reads BYBLOCK, and ACI 1 to 7 get colour
        ' names. Anything else, such as "256" or "10,20,30", is shown as stored.
        Dim str As String = TrueColorIndex
        Select Case e.Item.SubItems(1).Text
            Case SLnLineNone
                str = SLnLineNone
            Case DefaultLayerName
                str = SLnLineByBlock
            Case "1"
                str = "Red"
            Case "2"
                str = "Yellow"
            Case "3"
                str = "Green"
            Case "4"
                str = "Cyan"
            Case "5"
                str = "Blue"
            Case "6"
                str = "Magenta"
            Case "7"
                str = "White"
            Case Else
                str = e.Item.SubItems(1).Text
        End Select
        If ListView1.SelectedIndices.IndexOf(e.ItemIndex) > -1 Then
            ' The label starts 25 pixels into the cell so that it clears the swatch.
            e.Graphics.DrawString(str, e.Item.SubItems(1).Font, New SolidBrush(System.Drawing.Color.White), New Drawing.Point(e.Item.SubItems(1).Bounds.X + 25, e.Item.SubItems(1).Bounds.Y + 1))
        Else
            e.Graphics.DrawString(str, e.Item.SubItems(1).Font, New SolidBrush(e.Item.ForeColor), New Drawing.Point(e.Item.SubItems(1).Bounds.X + 25, e.Item.SubItems(1).Bounds.Y + 1))
        End If

        ' The line-type cell is drawn with column two's font, 2 pixels in from the cell's left
        ' edge.
        str = e.Item.SubItems(2).Text
        If ListView1.SelectedIndices.IndexOf(e.ItemIndex) > -1 Then
            e.Graphics.DrawString(str, e.Item.SubItems(1).Font, New SolidBrush(System.Drawing.Color.White), New Drawing.Point(e.Item.SubItems(2).Bounds.X + 2, e.Item.SubItems(2).Bounds.Y + 1))
        Else
            e.Graphics.DrawString(str, e.Item.SubItems(1).Font, New SolidBrush(e.Item.ForeColor), New Drawing.Point(e.Item.SubItems(2).Bounds.X + 2, e.Item.SubItems(2).Bounds.Y + 1))
        End If
    End Sub
    ''' <summary>
    ''' Applies the colour picked in ComboBox2 to the selected style. Index 0 means ACI 256, index 1
    ''' means ACI 0, and any index n from 2 up means ACI n - 1, so index 6 stores 5.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If Not (ListView1.SelectedItems.Count = 0) Then
            Dim temMlDim As MultilineStructure = ItemCollection.Item(ListBox1.SelectedItem)
            Dim IndexVar As ListView.SelectedIndexCollection = ListView1.SelectedIndices
            Dim TempItemcollection As New Collection

            For Each MyMl As MultilineStructure In ItemCollection

                If MyMl.Name = ListBox1.SelectedItem Then
                    Select Case ComboBox2.SelectedIndex
                        Case 0
                            ' IndexVar(0) is the first selected row, which matches the element
                            ' index because Getitem adds rows in Elements order.
                            MyMl.Elements(IndexVar(0)).Color = New AciColor(256)
                        Case 1
                            MyMl.Elements(IndexVar(0)).Color = New AciColor(0)
                        Case Else
                            MyMl.Elements(IndexVar(0)).Color = New AciColor(CShort(ComboBox2.SelectedIndex - 1))
                    End Select
                End If
                TempItemcollection.Add(MyMl, MyMl.Name)
            Next
            ItemCollection = TempItemcollection
            TempItemcollection = Nothing
            ' Hiding the combo raises ComboBox2_VisibleChanged, which reloads the rows so the new
            ' colour shows.
            ComboBox2.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Owner-draws ComboBox2's entries with the same index mapping. Index 0 shows the default
    ''' layer's colour labelled SLnLineNone and index 1 shows black labelled BYBLOCK. Indices 2 to 8
    ''' are ACI 1 to 7 with names, and from 9 on the label is the ACI number, so index 9 reads "8".
    ''' </summary>
    Private Sub ComboBox2_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBox2.DrawItem
        Dim realcolor As New Drawing.Color
        Dim FontSize As Single = 0
        Dim MyFont As Font
        Dim Text2 As String = TrueColorIndex
        Dim MyFontFamily As System.Drawing.FontFamily = Nothing
        MyFontFamily = FontFamily.GenericSansSerif
        FontSize = 8.0F
        Dim tmpcolor As AciColor
        Dim MyLayer As Layers = ActiveDoc1.ActiveLayOut.ActiveViewPort.GetLayer(DefaultLayerName)
        Select Case e.Index
            Case 0
                tmpcolor = MyLayer.color
            Case 1
                tmpcolor = New AciColor(0, 0, 0)
            Case Else
                tmpcolor = New AciColor(CShort(e.Index - 1))
        End Select
        Select Case e.Index
            Case 0
                Text2 = SLnLineNone
            Case 1
                Text2 = SLnLineByBlock
            Case 2
                Text2 = "Red"
            Case 3
                Text2 = "Yellow"
            Case 4
                Text2 = "Green"
            Case 5
                Text2 = "Cyan"
            Case 6
                Text2 = "Blue"
            Case 7
                Text2 = "Magenta"
            Case 8
                Text2 = "White"
            Case Else
                Text2 = CStr(e.Index - 1)
        End Select
        MyFont = New Font(MyFontFamily, FontSize, FontStyle.Regular)
        realcolor = Drawing.Color.FromArgb(tmpcolor.R, tmpcolor.G, tmpcolor.B)
        e.DrawBackground()
        ' The swatch sits 3 pixels from the left edge, with a side of the item height minus 5. The
        ' text starts 12 pixels after it.
        Dim itemRect As Rectangle = New Rectangle(3, e.Bounds.Top + 2, e.Bounds.Height - 5, e.Bounds.Height - 5)
        e.Graphics.FillRectangle(New SolidBrush(realcolor), itemRect)
        e.Graphics.DrawRectangle(Pens.Black, itemRect)
        MyFont = New Font(MyFontFamily, FontSize, FontStyle.Regular)
        e.Graphics.DrawString(Text2, MyFont, _
                              Brushes.Black, New RectangleF(e.Bounds.X + itemRect.Width + 12, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height))
        e.DrawFocusRectangle()
        MyFont = Nothing
    End Sub
    ''' <summary>
    ''' Hides all three floating editors, then opens one over the selected row. The choice depends
    ''' on the click's x position against the left edges of columns two and three.
    ''' </summary>
    Private Sub ListView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseUp
        ComboBox2.Visible = False
        ComboBox3.Visible = False
        TextBox3.Visible = False
        ' A click that leaves no row selected reloads the style named by ListBox1's selection.
        If ListView1.SelectedItems.Count = 0 Then
            For Each MyMl As MultilineStructure In ItemCollection
                If MyMl.Name = ListBox1.SelectedItem Then
                    Getitem(MyMl.Name)
                End If
            Next
        Else
            ' Both edges come from the selected row's subitem bounds, in the same client
            ' coordinates as e.X. A click exactly on either edge opens no editor.
            Dim ColorBoxLeftSide As Integer = ListView1.SelectedItems(0).SubItems(1).Bounds.X
            Dim LinetypeBoxLeftSide As Integer = ListView1.SelectedItems(0).SubItems(2).Bounds.X
            If e.X < ColorBoxLeftSide Then
                ' Each editor's position adds ListView1's and GroupBoxElements' offsets to the
                ' cell bounds, which places it over the cell in the coordinates of
                ' GroupBoxElements' container.
                TextBox3.Left = Me.GroupBoxElements.Left + ListView1.Left + ListView1.SelectedItems(0).SubItems(0).Bounds.X + 2
                TextBox3.Top = Me.GroupBoxElements.Top + ListView1.Top + ListView1.SelectedItems(0).SubItems(0).Bounds.Y
                TextBox3.Width = ListView1.SelectedItems(0).SubItems(1).Bounds.X
                TextBox3.Height = ListView1.SelectedItems(0).SubItems(1).Bounds.Y
                ' The offset text is preselected so that typing replaces it. TextBox3_TextChanged
                ' stores each change at once.
                TextBox3.Text = ListView1.SelectedItems(0).SubItems(0).Text
                TextBox3.SelectAll()
                TextBox3.Visible = True
                TextBox3.Focus()
            End If
            If e.X > ColorBoxLeftSide And e.X < LinetypeBoxLeftSide Then

                ComboBox2.Left = Me.GroupBoxElements.Left + ListView1.Left + ListView1.SelectedItems(0).SubItems(1).Bounds.X + 2
                ComboBox2.Top = Me.GroupBoxElements.Top + ListView1.Top + ListView1.SelectedItems(0).SubItems(1).Bounds.Y
                ComboBox2.Width = ListView1.SelectedItems(0).SubItems(1).Bounds.Width

                ComboBox2.Height = ListView1.SelectedItems(0).SubItems(1).Bounds.Height
                Dim selIndex As Integer
                ' Reverses the mapping in ComboBox2_SelectedIndexChanged: "256" gives 0, "0" gives
                ' 1, and a value like "7" gives 8. The text is compared with numbers, so VB
                ' converts it to a number first.
                Select Case ListView1.SelectedItems(0).SubItems(1).Text
                    Case 0
                        selIndex = 1
                    Case 256
                        selIndex = 0
                    Case Else
                        selIndex = CInt(Val(ListView1.SelectedItems(0).SubItems(1).Text) + 1)
                End Select
                ' SelectedIndex is set while the combo is still hidden. If the index changes,
                ' ComboBox2_SelectedIndexChanged writes the element's current colour back and
                ' hides the combo. Because it was already hidden, no VisibleChanged is raised, and
                ' the next line shows it.
                ComboBox2.SelectedIndex = selIndex
                ComboBox2.Visible = True
            End If
            If e.X > LinetypeBoxLeftSide Then
                ComboBox3.Left = Me.GroupBoxElements.Left + ListView1.Left + ListView1.SelectedItems(0).SubItems(2).Bounds.X + 2
                ComboBox3.Top = Me.GroupBoxElements.Top + ListView1.Top + ListView1.SelectedItems(0).SubItems(2).Bounds.Y
                ComboBox3.Width = ListView1.SelectedItems(0).SubItems(2).Bounds.Width
                ComboBox3.Height = ListView1.SelectedItems(0).SubItems(2).Bounds.Height
                ' Same order for the line-type combo: the row's line type is selected while the
                ' combo is hidden, and then it is shown.
                ComboBox3.SelectedItem = ListView1.SelectedItems(0).SubItems(2).Text
                ComboBox3.Visible = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills each header box in the default control colour and draws black text at its left edge,
    ''' centred vertically with py = Top + CInt(Height / 2 - textHeight / 2). A 20-pixel header with
    ''' 13-pixel text gives Top + 4, since CInt rounds 3.5 to the even 4.
    ''' </summary>
    Private Sub ListView1_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles ListView1.DrawColumnHeader
        Dim g As Graphics = e.Graphics
        Dim ColorArea As New Rectangle(e.Bounds.Left + 1, e.Bounds.Top + 1, e.Bounds.Width - 1, e.Bounds.Height - 4)
        g.FillRectangle(New SolidBrush(System.Windows.Forms.Control.DefaultBackColor), ColorArea)
        Dim MySize As SizeF
        MySize = g.MeasureString(e.Header.Text, e.Font)
        Dim s As New Size(CInt(MySize.Width), CInt(MySize.Width))
        Dim px As Integer = e.Bounds.Left
        Dim py As Integer = CInt(e.Bounds.Height / 2 - MySize.Height / 2) + e.Bounds.Top
        g.DrawString(e.Header.Text, e.Font, New SolidBrush(System.Drawing.Color.Black), New Drawing.Point(px, py))
    End Sub
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Reloads the selected style when ComboBox2 is hidden, so ListView1 shows the stored colour.
    ''' Any error from the reload is discarded.
    ''' </summary>
    Private Sub ComboBox2_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.VisibleChanged
        Try
            If ComboBox2.Visible = False Then
                For Each MyMl As MultilineStructure In ItemCollection
                    If MyMl.Name = ListBox1.SelectedItem Then
                        Getitem(MyMl.Name)
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Stores the picked line type on the first selected element, looked up by name in the
    ''' document's LineTypes, including the two fixed entries at the top of ComboBox3. It then hides
    ''' the combo, which reloads the rows.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        If Not (ListView1.SelectedItems.Count = 0) Then
            Dim temMlDim As MultilineStructure = ItemCollection.Item(ListBox1.SelectedItem)
            Dim selectedIndex As ListView.SelectedIndexCollection = ListView1.SelectedIndices
            Dim TempItemcollection As New Collection

            For Each MyMl As MultilineStructure In ItemCollection
                If MyMl.Name = ListBox1.SelectedItem Then

                    ' selectedIndex(0) is the first selected row, which is also the element index
                    ' because rows follow Elements order.
                    MyMl.Elements(selectedIndex(0)).LineType = ActiveDoc1.LineTypes.Item(CStr(ComboBox3.SelectedItem))
                End If
                TempItemcollection.Add(MyMl, MyMl.Name)
            Next
            ItemCollection = TempItemcollection
            TempItemcollection = Nothing
            ComboBox3.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Same reload as ComboBox2_VisibleChanged, but without a Try.
    ''' </summary>
    Private Sub ComboBox3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.VisibleChanged
        If ComboBox3.Visible = False Then
            For Each MyMl As MultilineStructure In ItemCollection
                If MyMl.Name = ListBox1.SelectedItem Then
                    Getitem(MyMl.Name)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Appends one element to the selected style. ReDim Preserve with the old Count as the upper
    ''' bound grows the array by one, so 2 elements become indices 0 to 2, and index 2 gets offset
    ''' 1.0, colour 256 and line type SLnLineNone.
    ''' </summary>
    Private Sub ButtonAddLines_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAddLines.Click
        If Not (ListBox1.SelectedItems.Count = 0) Then
            Dim temMlDim As MultilineStructure = ItemCollection.Item(ListBox1.SelectedItem)
            Dim TempItemcollection As New Collection

            For Each MyMl As MultilineStructure In ItemCollection
                If MyMl.Name = ListBox1.SelectedItem Then

                    Dim Count As Integer = MyMl.Elements.Count
                    ReDim Preserve MyMl.Elements(Count)
                    MyMl.Elements(Count).Color = New AciColor(256)
                    MyMl.Elements(Count).offset = 1.0
                    MyMl.Elements(Count).LineType = ActiveDoc1.LineTypes.Item(SLnLineNone)
                    TempItemcollection.Add(MyMl, MyMl.Name)
                Else
                    TempItemcollection.Add(MyMl, MyMl.Name)
                End If
            Next
            ItemCollection = TempItemcollection
            TempItemcollection = Nothing

            ' Reloads the rows so the new element appears.
            For Each MyMl As MultilineStructure In ItemCollection
                If MyMl.Name = ListBox1.SelectedItem Then
                    Getitem(MyMl.Name)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Removes the first selected row's element from the selected style. It runs only when more
    ''' than two elements are present, so a style always keeps at least two.
    ''' </summary>
    Private Sub ButtonDeleteLine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDeleteLine.Click
        If Not (ListBox1.SelectedItems.Count = 0) Then
            Dim temMlDim As MultilineStructure = ItemCollection.Item(ListBox1.SelectedItem)
            If temMlDim.Elements.Count > 2 AndAlso ListView1.SelectedIndices.Count > 0 Then
                Dim selectedIndex As ListView.SelectedIndexCollection = ListView1.SelectedIndices
                Dim TempItemcollection As New Collection

                For Each temMlDim1 As MultilineStructure In ItemCollection
                    If temMlDim1.Name = temMlDim.Name Then
                        ' newElements has upper bound Count - 2, one slot fewer. With 4 elements
                        ' and row 1 selected, elements 0, 2 and 3 are copied into slots 0, 1 and
                        ' 2.
                        Dim newElements(temMlDim1.Elements.Count - 2) As MultiLineElement
                        Dim i As Integer = -1
                        For j As Integer = 0 To temMlDim1.Elements.Count - 1
                            If Not (j = selectedIndex(0)) Then
                                i = i + 1
                                newElements(i) = temMlDim1.Elements(j)
                            End If
                        Next

                        ' The shortened array replaces Elements on the loop variable, which the
                        ' next line re-adds.
                        temMlDim1.Elements = newElements
                    End If

                    TempItemcollection.Add(temMlDim1, temMlDim1.Name)

                Next
                ItemCollection = TempItemcollection
                TempItemcollection = Nothing

                For Each MyMl As MultilineStructure In ItemCollection
                    If MyMl.Name = ListBox1.SelectedItem Then
                        Getitem(MyMl.Name)
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stores every numeric edit of the offset at once. Partial input like "-" fails IsNumeric and
    ''' is skipped, while "-0.5" is stored as -0.5. BYBLOCK and blank text are refused as well.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If Not (ListView1.SelectedItems.Count = 0) Then
            If TextBox3.Text.Trim() <> "BYBLOCK" AndAlso TextBox3.Text.Trim() <> TrueColorIndex AndAlso IsNumeric(TextBox3.Text) Then
                Dim temMlDim As MultilineStructure = ItemCollection.Item(ListBox1.SelectedItem)
                Dim IndexVar As ListView.SelectedIndexCollection = ListView1.SelectedIndices
                Dim TempItemcollection As New Collection

                For Each MyMl As MultilineStructure In ItemCollection
                    If MyMl.Name = ListBox1.SelectedItem Then

                        ' The first selected row gives the element index, as in the colour and
                        ' line-type editors.
                        MyMl.Elements(IndexVar(0)).offset = CDbl(TextBox3.Text)
                        TempItemcollection.Add(MyMl, MyMl.Name)
                    Else
                        TempItemcollection.Add(MyMl, MyMl.Name)
                    End If
                Next
                ItemCollection = TempItemcollection
                TempItemcollection = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Hiding the offset editor, by Enter or by the next MouseUp on ListView1, reloads the rows so
    ''' the stored offset shows.
    ''' </summary>
    Private Sub TextBox3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.VisibleChanged
        If TextBox3.Visible = False Then
            For Each MyMl As MultilineStructure In ItemCollection
                If MyMl.Name = ListBox1.SelectedItem Then
                    Getitem(MyMl.Name)
                End If
            Next
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim s As String = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        ' Blocks a typed comma or plus sign, except that a comma is let through when it is the
        ' current culture's decimal separator. With "." as the separator, "1,5" can't be typed but
        ' "1.5" can.
        If (CStr(e.KeyChar) = Chr(44) Or CStr(e.KeyChar) = Chr(43)) AndAlso CStr(e.KeyChar) <> s Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Enter Then TextBox3.Visible = False
    End Sub
    ''' <summary>
    ''' Same rebuild as the cap boxes, for the display-joints flag.
    ''' </summary>
    Private Sub CheckBoxDisplayJoints_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxDisplayJoints.CheckedChanged
        Try
            Dim tmpItemCollection As New Collection

            For Each MyMl As MultilineStructure In ItemCollection
                If MyMl.Name = ListBox1.SelectedItem Then
                    MyMl.DisplayJoints = CheckBoxDisplayJoints.Checked
                End If
                tmpItemCollection.Add(MyMl, MyMl.Name)
            Next
            ItemCollection = tmpItemCollection
            tmpItemCollection = Nothing
        Catch ex As Exception
        End Try
    End Sub
    Private Sub MultiLineForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape, on the form or on the controls below, closes the dialog without writing
        ' ItemCollection to the document. Only ButtonOK_Click does that write.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    Private Sub ComboBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox2.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    Private Sub ListBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    Private Sub CheckBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckBox1.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    Private Sub CheckBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckBox2.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    Private Sub CheckBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckBox3.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    Private Sub CheckBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckBox4.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    ''' <summary>
    ''' Maps ComboBox1's indices 0, 1 and 2 to Justification -1, 0 and 1, the reverse of Getitem. It
    ''' is skipped while Modifier is False.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Try
            If Modifier Then
                Dim tmpItemCollection As New Collection

                For Each MyMl As MultilineStructure In ItemCollection
                    If MyMl.Name = ListBox1.SelectedItem Then
                        Select Case ComboBox1.SelectedIndex
                            Case 0
                                MyMl.Justification = -1
                            Case 1
                                MyMl.Justification = 0
                            Case 2
                                MyMl.Justification = 1
                        End Select
                    End If
                    tmpItemCollection.Add(MyMl, MyMl.Name)
                Next
                ItemCollection = tmpItemCollection
                tmpItemCollection = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the document's style collection with ItemCollection, keeping its order and keys. It
    ''' then reattaches the multilines in unfrozen entity groups of the active viewport to their
    ''' styles, rebuilds them, redraws and closes.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ActiveDoc1.GetAllMLines().Clear()

        For Each MyMl As MultilineStructure In ItemCollection
            ActiveDoc1.GetAllMLines().Add(MyMl, MyMl.Name)
        Next

        For Each item As Object In ActiveDoc1.ActiveLayOut.ActiveViewPort.Entities
            ' item is late bound, so Frozen and Items are resolved at run time on each entity
            ' group.
            If item.Frozen = False Then
                For Each Ptr As IntPtr In item.Items
                    ' Each IntPtr is a GCHandle. FromIntPtr recovers the handle, and its Target is
                    ' the entity.
                    Dim MyHandle As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(Ptr)
                    Dim MyEntity As Entity = CType(MyHandle.Target, Entity)
                    ' Every visited entity is deselected, not only multilines.
                    MyEntity.Selected = False
                    Select Case MyEntity.Type
                        Case 13
                            Dim MyMLine As MultiLine = CType(MyEntity, MultiLine)
                            ' The lookup is by the multiline's style name. A multiline whose style
                            ' is no longer a key after the refill above gets "MyMLStyle". Multilines
                            ' in frozen entity groups are skipped and keep their old style object.
                            If ItemCollection.Contains(MyMLine.mlStyle.Name) Then
                                MyMLine.mlStyle = ActiveDoc1.GetAllMLines().Item(MyMLine.mlStyle.Name)
                            Else
                                MyMLine.mlStyle = ActiveDoc1.GetAllMLines().Item("MyMLStyle")
                            End If
                            ' The vertices and bounding box are rebuilt for the newly assigned
                            ' style, and the single redraw comes after the loop.
                            MyMLine.regenVertex()
                            MyMLine.BBoxupdate()
                    End Select
                Next
            End If
        Next

        ActiveDoc1.Redraw(False)
        ActiveDoc1.Refresh()
        Me.Close()

    End Sub
    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' Closes without writing back. The document's style collection is replaced only in
        ' ButtonOK_Click.
        Me.Close()
    End Sub
End Class
