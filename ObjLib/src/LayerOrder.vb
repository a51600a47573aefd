Imports System.Drawing.Drawing2D
Public Class LayerOrder
    ' Text constants whose value is not in the repository hold their own name.
    Private Const SystemFont As String = "SystemFont"

    Private Sub LayerOrder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListBox1.Items.Clear()
        ' No MeasureItem handler exists, so every row uses this height, which fits the 16-pixel
        ' icons.
        ListBox1.ItemHeight = 18

        For Each li As Layers In ActiveDoc1.Document.LAYER.Values
            ListBox1.Items.Add(li.Name)
        Next

    End Sub
    Private Sub ListBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDown
        Dim index As Integer
        index = ListBox1.IndexFromPoint(e.Location)
        ' Start the drag operation if the mouse is over an item in the ListBox

        If index <> ListBox.NoMatches Then

            ' Use the item's index as the drag data.

            ListBox1.DoDragDrop(index.ToString, DragDropEffects.Move)

        End If


    End Sub
    Private Sub ListBox1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragOver
        If e.Data.GetDataPresent(DataFormats.Text) Then

            ' Text data from ListBox (Index of item).

            ' Display the move cursor.

            e.Effect = DragDropEffects.Move

            ' Get the index of the drag target and select it.

            ListBox1.SelectedIndex = _
                    ListBox1.IndexFromPoint( _
                    ListBox1.PointToClient( _
                    New Point(e.X, e.Y)))
        End If
    End Sub
    Private Sub ListBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragDrop
        If e.Data.GetDataPresent(DataFormats.Text) Then
            Dim j As Integer, Index As Integer
            ' The data to insert into the drop location:
            ' Get the index of the item the mouse is below.
            If Not Integer.TryParse(CStr(e.Data.GetData(DataFormats.Text)), j) OrElse j < 0 OrElse j >= ListBox1.Items.Count Then Exit Sub
            ' e.X and e.Y are screen coordinates, so they are converted before hit-testing the
            ' list.
            Index = ListBox1.IndexFromPoint(ListBox1.PointToClient(New Point(e.X, e.Y)))

            ' The drag and drop move.
            If Not Index = ListBox.NoMatches Then
                Dim dragItem As Object
                dragItem = ListBox1.Items.Item(j)

                ' Remove the old item and insert it into its new position.
                ListBox1.Items.RemoveAt(j)
                ListBox1.Items.Insert(Index, dragItem)

                ' Select the new item in the ListBox.
                ListBox1.SelectedIndex = Index
            End If
        End If
    End Sub

    Private Sub ListBox1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ListBox1.DrawItem
        e.DrawBackground()
        e.DrawFocusRectangle()

        Dim rc As Rectangle = e.Bounds
        Dim sz As New Size(16, 16)

        Dim fmt As New StringFormat

        fmt.Alignment = StringAlignment.Near



        ' The 20-pixel offset keeps the text clear of the 16-pixel icon.
        Dim rc1 As New Rectangle(e.Bounds.X + 20, e.Bounds.Y + 1, _
                                e.Bounds.Width - 5, e.Bounds.Height - 3)
        ' DrawItem can be raised with index -1 when the list is empty.
        If e.Index >= 0 Then
            ' Items hold layer names, so each displayed name must still be a key.
            Dim li As Layers = CType(ActiveDoc1.Document.LAYER, Dictionary(Of String, Layers))(CStr(ListBox1.Items(e.Index)))
            If li.IsVisible Then
                e.Graphics.DrawImage(My.Resources.JEN_OBJECT_VISIBLE, e.Bounds.X, e.Bounds.Y)
            Else
                e.Graphics.DrawImage(My.Resources.JEN_OBJECT_INVISABLE, e.Bounds.X, e.Bounds.Y)
            End If

            Using fnt As New Font(SystemFont, 9, FontStyle.Regular), br As New SolidBrush(Color.Black)
                e.Graphics.DrawString(li.Name, fnt, br, rc1, fmt)
            End Using


        End If
    End Sub

    Private Sub LayerOrder_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' A new dictionary filled only by Add enumerates in insertion order, so the list order
            ' becomes the layer order.
            Dim newli As New Dictionary(Of String, Layers)
            Dim li As Dictionary(Of String, Objlib.Layers) = ActiveDoc1.Document.LAYER
            For i As Integer = 0 To ListBox1.Items.Count - 1
                Dim l As ObjLib.Layers = li(ListBox1.Items.Item(i))
                newli.Add(l.Name, l)

            Next
            ' A failure before this swap leaves the document's layers unchanged.
            ActiveDoc1.Document.LAYER = Nothing
            ActiveDoc1.Document.LAYER = newli
            newli = Nothing

            ActiveDoc1.Document.UpdateAll(False)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub
End Class
