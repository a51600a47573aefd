' A selection dialog that lets the user find a catalog material, pick it in TemplateTree and hand
' it to the active main form's ShapeCatalogWork. SearchBox drives the lookup: typed text whose
' part before the first dot is numeric goes to SablondanMalzemebagla, and pressing Enter goes to
' Malzemeadindangetir, both filling TemplateTree. Selecting a tagged node highlights it and
' records it in BlockAttributeUpdater's shared CurrentTreeNode and CurrentTreeText, then enables
' OK. OK or a double-click runs malzemeekle, which writes one delimited record into Structures and
' closes the form.
Imports System.Runtime.InteropServices
Imports App.Drawing
Imports ObjLib

Namespace galneza
Public Class Formiletken
    Dim lstAddressGrid As ListViewHitTestInfo
    Dim WithEvents itemNew As New TextBox
    ''' <summary>
    ''' Load copies this into SearchBox, which raises TextChanged when the text differs, so the tree
    ''' can be filled before the form is shown.
    ''' </summary>
    Public secilenpozno As String = donusturucuS1
    Public tesistipi As HesaplaTipi
    Public semboltipi As EntityType


    'Pencerede sürüklemek için
    <DllImport("user32.dll")>
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer,
                                       ByVal lParam As Integer) As Integer
    End Function
    <DllImport("user32.dll")>
    Public Shared Function ReleaseCapture() As Boolean
    End Function

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        malzemeekle()
    End Sub

    ''' <summary>
    ''' With no selected node it shows a message and returns, and with an untagged node it does
    ''' nothing. Otherwise Structures is cleared first, so it holds only this record. For example,
    ''' tag "A1 " and text " Cable" give "A1" &amp; donusturucuS2 &amp; "Cable" &amp; donusturucuS2
    ''' &amp; "1" &amp; donusturucuS2 &amp; donusturucuS1.
    ''' </summary>
    Sub malzemeekle()
        If TemplateTree.SelectedNode Is Nothing Then MsgBox(donusturucuS1) : Exit Sub

        If TemplateTree.SelectedNode.Tag IsNot Nothing Then

            ActiveDocumentHost.ActiveMainform1.ShapeCatalogWork.Structures.Clear()

            ' Tag is typed Object, so Trim is bound at run time and the tag must be a string.
            Dim malzemetagi As Object = TemplateTree.SelectedNode.Tag.Trim
            Dim malzemeismi As String = TemplateTree.SelectedNode.Text.Trim
            Dim malzemeadedi As Double = 1

            ActiveDocumentHost.ActiveMainform1.ShapeCatalogWork.Structures.Add(malzemetagi & donusturucuS2 & malzemeismi & donusturucuS2 & malzemeadedi & donusturucuS2 & donusturucuS1)

            OkButton.Enabled = False
            Me.Focus()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only Polyline and BlockInsert selections are read, and other entity types are ignored. An
    ''' attribute is used only when its default value is a string containing donusturucuS2: the text
    ''' before the separator goes to the item text and the text after it to the first subitem.
    ''' </summary>
    Private Sub fr_Load(sender As Object, e As EventArgs) Handles Me.Load
        SearchBox.Text = secilenpozno

        If ActiveDocumentHost.ActiveMainform1.ShapeCatalogWork.EntitySelected IsNot Nothing Then

            Dim selEnt = CType(ActiveDocumentHost.ActiveMainform1.ShapeCatalogWork.EntitySelected, Entity)
            Select Case selEnt.Type
                Case EntityType.Polyline
                    Dim PL = CType(selEnt, PolyLineObj)
                    For Each attri1 In PL.Attributes.Values
                        Dim lsi = New ListViewItem
                        With lsi
                            If TypeOf attri1.DefaultValue Is String AndAlso attri1.DefaultValue.Contains(donusturucuS2) Then
                                .Text = attri1.DefaultValue.Split(donusturucuS2)(0)

                                .SubItems.Add(attri1.DefaultValue.Split(donusturucuS2)(1))
                            End If
                        End With
                    Next

                Case EntityType.BlockInsert
                    Dim CD = CType(selEnt, BlockInsert)
                    For Each attri2 In CD.Attributes.Values
                        Dim lsi2 = New ListViewItem
                        With lsi2
                            If TypeOf attri2.DefaultValue Is String AndAlso attri2.DefaultValue.Contains(donusturucuS2) Then
                                .Text = attri2.DefaultValue.Split(donusturucuS2)(0)

                                .SubItems.Add(attri2.DefaultValue.Split(donusturucuS2)(1))
                            End If
                        End With
                    Next

            End Select

        End If

    End Sub

    Public Sub iletkenaktiflayerayarla()

    End Sub

    Private Sub TemplateTree_DoubleClick(sender As Object, e As EventArgs) Handles TemplateTree.DoubleClick

    End Sub

    Private Sub listview1_DoubleClick(sender As Object, e As EventArgs)
        If edsClass.islemyapma = True Then Exit Sub
    End Sub

    ''' <summary>
    ''' lstAddressGrid must point at a subitem before the editor loses focus, because its SubItem
    ''' receives the edited text.
    ''' </summary>
    Private Sub ApplyItemEdit(sender As Object, e As EventArgs) Handles itemNew.LostFocus
        lstAddressGrid.SubItem.Text = itemNew.Text
        itemNew.Hide()
    End Sub

    ''' <summary>
    ''' The previous highlighted node is reset to black first, so at most one node is red at a time.
    ''' A node whose tag contains donusturucuS3 stores the tag as is. Otherwise a node with text
    ''' "Cable" and tag "12" stores "Cable" &amp; donusturucuS3 &amp; "12". Untagged nodes leave
    ''' CurrentTreeText at donusturucuS1 and do not change OK.
    ''' </summary>
    Private Sub TemplateTree_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TemplateTree.AfterSelect
        BlockAttributeUpdater.CurrentTreeText = donusturucuS1
        If BlockAttributeUpdater.CurrentTreeNode IsNot Nothing Then
            BlockAttributeUpdater.CurrentTreeNode.ForeColor = Color.Black
            BlockAttributeUpdater.CurrentTreeNode = Nothing
        End If

        If e.Node.Tag IsNot Nothing Then
            If e.Node.Tag <> donusturucuS1 Then
                Dim kodcumlesi As String = e.Node.Tag.Split(donusturucuS7)(0)
                If e.Node.Tag.ToString.Contains(donusturucuS3) Then
                    BlockAttributeUpdater.CurrentTreeText = e.Node.Tag
                Else
                    BlockAttributeUpdater.CurrentTreeText = e.Node.Text & donusturucuS3 & e.Node.Tag
                End If
                e.Node.ForeColor = Color.Red
                BlockAttributeUpdater.CurrentTreeNode = e.Node
                OkButton.Enabled = True
            End If
        End If
    End Sub

    Private Sub SearchBox_TextChanged(sender As Object, e As EventArgs) Handles SearchBox.TextChanged
        If SearchBox.Text.Trim <> donusturucuS1 Then
            ' "12.5" searches because "12" is numeric, but "ab.1" does not. Nodes(0) assumes the
            ' fill left at least one node.
            If IsNumeric(SearchBox.Text.Split(".")(0)) Then
                ActiveDocumentHost.ActiveMainform1.ShapeCatalogWork.MaterialCatalog.SablondanMalzemebagla(SearchBox.Text, TemplateTree)
                TemplateTree.ExpandAll()
                TemplateTree.TopNode = TemplateTree.Nodes(0)
            End If
        End If
    End Sub

    Private Sub SearchBox_KeyDown(sender As Object, e As KeyEventArgs) Handles SearchBox.KeyDown
        ' Unlike TextChanged, Enter searches by name with any non-blank text and does not expand
        ' the tree, and SuppressKeyPress keeps the key from reaching the box.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            If SearchBox.Text.Trim <> donusturucuS1 Then
                ActiveDocumentHost.ActiveMainform1.ShapeCatalogWork.MaterialCatalog.Malzemeadindangetir(SearchBox.Text, TemplateTree)

            End If
        End If
    End Sub

    Private Sub CancelBtn_Click(sender As Object, e As EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub

    Private Sub BottomPanel_Resize(sender As Object, e As EventArgs) Handles BottomPanel.Resize
        ' The buttons are right-aligned. With a panel width of 400 and 75-pixel buttons, OK sits
        ' at 315 and Cancel at 237.
        OkButton.Left = BottomPanel.Width - OkButton.Width - 10
        CancelBtn.Left = OkButton.Left - CancelBtn.Width - 3
    End Sub

    Private Sub TemplateTree_DoubleClick_1(sender As Object, e As EventArgs) Handles TemplateTree.DoubleClick
        ' A double-click with no selection still calls malzemeekle, which then shows its message.
        If TemplateTree.SelectedNode Is Nothing OrElse TemplateTree.SelectedNode.Text <> donusturucuS1 Then

            malzemeekle()

        End If

    End Sub
End Class
End Namespace
