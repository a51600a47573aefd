' Handles the events of a docked pricing form. Combo box changes rebuild a price tree, and several
' controls trigger a recalculation through hesaptazele. The mouse wheel scrolls a picture, and
' closing the form stores a year and month pair in application settings. Tree building reads
' SecilenBirimFiyatKitabi through late-bound calls whose member names come from UiStrings.
' ListViewColumnSorter orders ListView rows by the text of one sub-item column.
Imports WeifenLuo.WinFormsUI.Docking
Imports App.Symbols
Imports Localization
Imports ObjLib

Namespace Planlama
Partial Public Class PlanlamaMetraj
    Inherits DockContent

    Private Sub RunCalculation(sender As System.Object, e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged

        ' While islemyapma is True, the handler does nothing.
        If islemyapma = False Then
            ' The wait cursor is shown only while FillPriceTree runs and is set back to the
            ' default afterwards.
            Me.Cursor = Cursors.WaitCursor
            PriceListHelpers.FillPriceTree(Me.ToolStripComboBox1.Text, Me.TreeView1)


            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub LoadMaterialTree(sender As System.Object, e As System.EventArgs) Handles ToolStripComboBox1.TextUpdate
        ' Runs only when the text isn't the UiStrings.Bx() value and the part before the first dot
        ' is numeric. For example, "15.100" passes because "15" is numeric, and "abc.1" is
        ' rejected.
        If ToolStripComboBox1.Text.Trim() <> UiStrings.Bx() AndAlso IsNumeric(ToolStripComboBox1.Text.Split("."c)(0)) Then
            TreeView1.Nodes.Clear()
            ' Two late-bound method calls on properties of SecilenBirimFiyatKitabi run before the
            ' tree is rebuilt.
            CallByName(CallByName(SecilenBirimFiyatKitabi, UiStrings.Bsh(), CallType.Get), UiStrings.amz(), CallType.Method)
            CallByName(CallByName(SecilenBirimFiyatKitabi, UiStrings.BsI(), CallType.Get), UiStrings.amz(), CallType.Method)

            For Each kategori As MalzemeKategoriTip In CallByName(SecilenBirimFiyatKitabi, UiStrings.Bsf(), CallType.Get)
                ' Only a category whose Pozno equals the typed text exactly gets a root node.
                If kategori.Pozno = ToolStripComboBox1.Text Then
                    Dim node As New TreeNode()
                    node.Tag = UiStrings.Bx()
                    node.Text = kategori.Pozno & UiStrings.bz() & kategori.Pozadi
                    TreeView1.Nodes.Add(node)

                    ' The number of dot-separated segments is passed along. For example,
                    ' "15.100.1001" gives 3.
                    CallByName(SecilenBirimFiyatKitabi, UiStrings.BsH(), CallType.Method, ToolStripComboBox1.Text, node, ToolStripComboBox1.Text.Split("."c).Count(), TreeView1)

                    ' When this late-bound property reads 0, the node is relabelled with a
                    ' different separator and passed to another method.
                    If CallByName(CallByName(SecilenBirimFiyatKitabi, UiStrings.Bsh(), CallType.Get), UiStrings.Pw(), CallType.Get) = 0 Then
                        node.Text = kategori.Pozno & UiStrings.bq() & kategori.Pozadi
                        CallByName(CallByName(SecilenBirimFiyatKitabi, UiStrings.Bsh(), CallType.Get), UiStrings.Dj(), CallType.Method, node)
                    End If

                    CallByName(SecilenBirimFiyatKitabi, UiStrings.bQV(), CallType.Method, TreeView1)
                End If
            Next
        End If
    End Sub

    Private Sub ScrollOnMouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panelpicture.MouseWheel

        ' A positive delta moves the picture 50 pixels down and a negative one moves it 50 pixels
        ' up. X stays at 0, and the position isn't clamped.
        If e.Delta > 0 Then

            PictureKesif.Location = New Point(0, PictureKesif.Top + 50)

        Else

            PictureKesif.Location = New Point(0, PictureKesif.Top - 50)
        End If

    End Sub

    Private Sub RefreshOnActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Late-bound read on the active main form; the info message is shown only when
        ' veriyuklendi is true.
        If CObj(DocumentHost.ActiveMainform1).veriyuklendi Then
            EntityExporter.ShowInfoMessage()
        End If
    End Sub

    Private Sub OnSettingsChanged(sender As System.Object, e As System.EventArgs) Handles ComboTrBolgesi.SelectedIndexChanged
        If islemyapma = False Then
            hesaptazele()

            hesaptazele()
        End If

    End Sub

    Private Sub OnColumnClick(sender As System.Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles ListViewPozMalzemeler.ColumnClick
        ' The clicked column is stored before recalculating, so hesaptazele sees the new index.
        SortColumnIndex = e.Column
        hesaptazele()

    End Sub

    Private Sub OnRecalcRequested(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshButton.Click
        hesaptazele()

    End Sub

    Private Sub OnRefreshRequested(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartDateComboBox.SelectedIndexChanged, EndDateComboBox.SelectedIndexChanged
        hesaptazele()
    End Sub


    Private Sub SaveSettingsOnClosing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Try

            ' The first space-separated token is saved as the year and the second as the month. If
            ' the string has fewer than two tokens, the index throws before anything is saved.
            Dim bfyl As String = BirimFiyatYilOrjinal.Split(" ")(0)
            Dim bfay As String = BirimFiyatYilOrjinal.Split(" ")(1)

            SaveSetting(appName:=Sabitler.appname, section:=Sabitler.MalzemeFiyat, key:=Sabitler.yil, setting:=bfyl)
            SaveSetting(appName:=Sabitler.appname, section:=Sabitler.MalzemeFiyat, key:=Sabitler.Ay, setting:=bfay)

            bfGuncelle(BirimFiyatYilOrjinal)
        Catch ex As Exception
            ' Any exception is swallowed, and the close proceeds because Cancel is never set.
            Return
        End Try
    End Sub
End Class


#Region "Listview sort"

'' Implements the manual sorting of items by column.
Public Class ListViewColumnSorter
    Implements IComparer

    ''' <summary>
    ''' The setter doesn't validate this. An index beyond an item's sub-items throws in Compare.
    ''' </summary>
    Private ColumnToSort As Integer
    Private OrderOfSort As SortOrder
    Private ObjectCompare As CaseInsensitiveComparer

    Public Sub New()
        ' Initialize the column to '0'.
        ColumnToSort = 0
        ' Initialize the sort order to 'none'.
        OrderOfSort = SortOrder.None
        ' Initialize the CaseInsensitiveComparer object.
        ObjectCompare = New CaseInsensitiveComparer()
    End Sub

    ''' <summary>
    ''' Strings are compared case-insensitively, not numerically, so "10" sorts before "9". With
    ''' SortOrder.None, every pair returns 0 and the order is left unchanged.
    ''' </summary>
    Public Function Compare(x As Object, y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim compareResult As Integer
        Dim listviewX As ListViewItem
        Dim listviewY As ListViewItem

        ' Cast the objects to be compared to ListViewItem objects.
        listviewX = CType(x, ListViewItem)
        ' Any argument that isn't a ListViewItem throws InvalidCastException here.
        listviewY = CType(y, ListViewItem)

        ' Compare the two items.
        compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)

        ' Calculate the correct return value based on the object
        ' comparison.
        If (OrderOfSort = SortOrder.Ascending) Then
            ' Ascending sort is selected, return typical result of
            ' compare operation.
            Return compareResult

        ElseIf (OrderOfSort = SortOrder.Descending) Then
            ' Descending sort is selected, return negative result of
            ' compare operation.
            Return (-compareResult)

        Else
            ' Return '0' to indicate they are equal.
            Return 0

        End If
    End Function

    Public Property SortColumn() As Integer
        Set(Value As Integer)
            ColumnToSort = Value
        End Set
        Get
            Return ColumnToSort
        End Get
    End Property

    ''' <summary>
    ''' Descending negates the comparer result, so each comparison is reversed.
    ''' </summary>
    Public Property Order() As SortOrder
        Set(Value As SortOrder)
            OrderOfSort = Value
        End Set
        Get
            Return OrderOfSort
        End Get
    End Property

End Class

#End Region
End Namespace
