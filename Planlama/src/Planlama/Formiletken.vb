' Builds a list of price-book items (number, name, quantity) in ListViewTravers and, on OK, writes
' each row as one joined string into the shared MalzemeAttributeList. On load, the list is filled
' from the attributes of the selected polyline or block. The form also picks out the tree node
' whose Tag matches secilenpozadi and fills the category combo from SecilenBirimFiyatKitabi.
' Typing in TextBoxPoz, or choosing a category, rebuilds treeviewsablon; the user then adds tree
' nodes to the list. Callers set secilenpozno and secilenpozadi before the form loads, because
' Load reads them. The shared islemyapma flag is raised while the combo is filled, so its
' selection handler does nothing during that time.
Imports ObjLib
Imports App.Symbols
Imports Localization

Namespace Planlama
Public Class Formiletken
    Private listv_sub_item_sayi As ListViewHitTestInfo
    ''' <summary>
    ''' Copied into TextBoxPoz during Load; when that changes the text, TextBoxPoz_TextChanged runs
    ''' and builds the tree from this value.
    ''' </summary>
    Public secilenpozno As String = UiStrings.Bx
    ''' <summary>
    ''' Compared with each tree node's Tag during Load to choose which node starts selected.
    ''' </summary>
    Public secilenpozadi As String = UiStrings.Bx
    Public tesistipi As HesaplaTipi
    Public semboltipi As EntityType
    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SendMessage")>
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="ReleaseCapture")>
    Public Shared Function ReleaseCapture() As Boolean
    End Function
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        malzemeekle()
    End Sub
    ''' <summary>
    ''' Runs only when the list has at least one row; otherwise it shows a message and exits,
    ''' leaving MalzemeAttributeList as it was. It replaces the whole list with one entry per row,
    ''' in display order, then closes the form.
    ''' </summary>
    Sub malzemeekle()
        If ListViewTravers.Items.Count = 0 Then MsgBox(UiStrings.BsF) : Exit Sub
        MalzemeAttributeList.Clear()
        For Each lvi As ListViewItem In ListViewTravers.Items
            Dim pozno As String = lvi.Text
            ' Reads columns 1 and 2 directly, so every row needs both sub-items; every row this
            ' form adds has them.
            Dim pozadi As String = lvi.SubItems(1).Text
            Dim miktar As String = lvi.SubItems(2).Text
            ' Each field is followed by UiStrings.GK, trailing one included. Example: row
            ' "A","B","3" becomes "A"+GK+"B"+GK+"3"+GK, which splits into four parts; that fits
            ' Load's rule of more than two parts.
            MalzemeAttributeList.Add(pozno & UiStrings.GK & pozadi & UiStrings.GK & miktar & UiStrings.GK)
        Next

        ' OK is disabled before closing, so a second click cannot run the loop again while the
        ' form shuts.
        ButtonOK.Enabled = False
        Me.Focus()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Load resets the list, then seeds it from the selected entity, preselects a tree node and
    ''' fills the category combo, in that order.
    ''' </summary>
    Private Sub Formiletken_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListViewTravers.Items.Clear()
        ListViewTravers.Columns(0).Width = 97
        ListViewTravers.Columns(1).Width = 210
        ListViewTravers.Columns(2).Width = 50
        ' Putting the quantity combo on its first item gives ComboMalzAdet.Text a value for the
        ' Double conversion in the add buttons; the combo needs at least one item here.
        ComboMalzAdet.SelectedIndex = 0
        ' Assigning the text can fire TextBoxPoz_TextChanged, which clears and rebuilds
        ' treeviewsablon before the node search below runs.
        TextBoxPoz.Text = secilenpozno
        ' With no selected entity, the list stays empty and only the tree and combo are prepared.
        If SecilenEntity IsNot Nothing Then
            Select Case SecilenEntity.Type
                Case Is = EntityType.IsPolyLine
                    ' The polyline and block branches read attributes in the same way; only the
                    ' entity cast differs.
                    Dim polyline As PolyLineObj = SecilenEntity
                    For Each attribute As AttributeStructureShort In polyline.Attributes.Values
                        Dim textview As New ListViewItem
                        ' Only values that split into more than two parts become rows.
                        ' "X"+GK+"Y"+GK+"2"+GK gives four parts, and parts 0 to 2 fill number,
                        ' name and quantity. A value with a single GK gives two parts and is
                        ' skipped.
                        If CStr(attribute.DefaultValue).Split(UiStrings.GK).Length > 2 Then
                            textview.Text = attribute.DefaultValue.Split(UiStrings.GK)(0)
                            textview.SubItems.Add(attribute.DefaultValue.Split(UiStrings.GK)(1))
                            textview.SubItems.Add(attribute.DefaultValue.Split(UiStrings.GK)(2))
                            ListViewTravers.Items.Add(textview)
                        End If
                    Next
                Case Is = EntityType.IsBlock
                    Dim blockinsert As BlockInsert = SecilenEntity
                    For Each attribute As AttributeStructureShort In blockinsert.Attributes.Values
                        Dim textview As New ListViewItem
                        If CStr(attribute.DefaultValue).Split(UiStrings.GK).Length > 2 Then
                            textview.Text = attribute.DefaultValue.Split(UiStrings.GK)(0)
                            textview.SubItems.Add(attribute.DefaultValue.Split(UiStrings.GK)(1))
                            textview.SubItems.Add(attribute.DefaultValue.Split(UiStrings.GK)(2))
                            ListViewTravers.Items.Add(textview)
                        End If
                    Next
            End Select
        End If
        ' Searches up to three levels for a node whose Tag equals secilenpozadi, selects it and
        ' expands its top-level ancestor.
        For Each tnode As TreeNode In treeviewsablon.Nodes
            If tnode.Tag = secilenpozadi Then treeviewsablon.SelectedNode = tnode : tnode.ExpandAll() : Exit For
            For Each tnode1 As TreeNode In tnode.Nodes
                If tnode1.Tag = secilenpozadi Then treeviewsablon.SelectedNode = tnode1 : tnode.ExpandAll() : Exit For
                For Each tnode2 As TreeNode In tnode1.Nodes
                    If tnode2.Tag = secilenpozadi Then treeviewsablon.SelectedNode = tnode2 : tnode.ExpandAll() : Exit For
                Next
            Next

        Next
        ' Raised so ComboBoxCategori_SelectedIndexChanged ignores changes while the items are
        ' added, and lowered again after the loop.
        islemyapma = True
        Dim sorules As Object = SecilenBirimFiyatKitabi
        Dim cm As New ContextMenuStrip
        cm.Font = New Font(Me.Font.FontFamily, 6)
        ' Walks indices 1 through Count-1 of the book's collection.
        For kk As Object = 1 To sorules.publiccollection.Count - 1
            Dim liste As MalzemeKategoriTip = sorules.publiccollection(kk)
            ' When Val of DD is above 2024, only entries whose third dot-separated segment equals
            ' UiStrings.aNS are listed. Split(".")(2) needs at least three segments: "a.b.c" gives
            ' "c".
            If Val(sorules.DD) > 2024 Then
                If liste.Pozno.Split(".")(2) = UiStrings.aNS Then
                    ' The item text starts with the number; the selection handler later takes the
                    ' text before the first "-" as that number.
                    ComboBoxCategori.Items.Add(liste.Pozno & UiStrings.bq & liste.Pozadi)
                End If
            Else

                ' Otherwise, entries whose number holds neither UiStrings.FB nor UiStrings.bq are
                ' kept if Val reads a positive leading number. "12" gives 12 and is kept; text
                ' starting with a letter gives 0 and is skipped.
                If liste.Pozno.Contains(UiStrings.FB) = False And liste.Pozno.Contains(UiStrings.bq) = False Then
                    If Val(liste.Pozno) > 0 Then
                        ComboBoxCategori.Items.Add(liste.Pozno & UiStrings.bq & liste.Pozadi)
                    End If


                End If

            End If
        Next
            islemyapma = False

    End Sub
    Sub iletkenaktiflayerayarla()

    End Sub
    Private Sub Panel2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel2.Resize

    End Sub

    Private Sub ButtonGuncelle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If islemyapma = True Then Exit Sub
        
    End Sub

    ''' <summary>
    ''' Only one node is highlighted at a time: the one stored in CableTools.SelectedTreeNode is
    ''' turned black and cleared, then the newly selected node, if it has a usable Tag, is turned
    ''' red and stored.
    ''' </summary>
    Private Sub treeviewsablon_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeviewsablon.AfterSelect
        ' CurrentFile is reset first, so a node without a usable Tag leaves it at UiStrings.Bx.
        CableTools.CurrentFile = UiStrings.Bx
        If CableTools.SelectedTreeNode IsNot Nothing Then
            CableTools.SelectedTreeNode.ForeColor = Color.Black
            CableTools.SelectedTreeNode = Nothing
        End If

        If e.Node.Tag IsNot Nothing Then
            If e.Node.Tag <> UiStrings.Bx Then
                Dim tagbasi As String = e.Node.Tag.Split(UiStrings.FB)(0)
                ' A Tag that already contains UiStrings.GA is used whole; otherwise the node text,
                ' UiStrings.GA and the Tag are joined to form CurrentFile.
                If e.Node.Tag.ToString.Contains(UiStrings.GA) Then
                    CableTools.CurrentFile = e.Node.Tag
                Else
                    CableTools.CurrentFile = e.Node.Text & UiStrings.GA & e.Node.Tag
                End If

                e.Node.ForeColor = Color.Red
                CableTools.SelectedTreeNode = e.Node
            End If
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds treeviewsablon from the typed text in two independent passes: a search by name and
    ''' a search by number. Blank text does nothing.
    ''' </summary>
    Private Sub TextBoxPoz_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxPoz.TextChanged
        Dim lvi As TreeNode
        Dim ValueSeti As MalzemeKategoriTip
        If TextBoxPoz.Text.Trim <> UiStrings.Bx Then

            ' The name search needs more than two characters and text that is not numeric as a
            ' whole. Each entry whose name contains the text, ignoring case, is added to the tree.
            If TextBoxPoz.Text.Length > 2 Then
                If IsNumeric(TextBoxPoz.Text) = False Then
                    treeviewsablon.Nodes.Clear()
                    For Each r As Object In SecilenBirimFiyatKitabi.publiccollection
                        Dim liste As MalzemeKategoriTip = r
                        If liste.Pozadi.ToUpper.Contains(TextBoxPoz.Text.ToUpper) Then

                            ' When DD equals UiStrings.Ck the book's frTreeview builds the branch;
                            ' otherwise GetPozList does. The third argument is the number of dot
                            ' segments: "12.3.4" gives 3.
                            If SecilenBirimFiyatKitabi.DD = UiStrings.Ck Then
                                SecilenBirimFiyatKitabi.frTreeview(liste.Pozno, Nothing, liste.Pozno.Split(".").Count, treeviewsablon)
                            Else
                                SecilenBirimFiyatKitabi.GetPozList(liste.Pozno, Nothing, liste.Pozno.Split(".").Count, treeviewsablon)
                            End If


                        End If
                    Next
                End If
            End If
            ' The number search runs when the part before the first dot is numeric: "12.3" is
            ' tested as "12". It clears the tree and both Osmanli lists before adding anything.
            If IsNumeric(TextBoxPoz.Text.Split(".")(0)) Then
                treeviewsablon.Nodes.Clear()
                SecilenBirimFiyatKitabi.Osmanli.Clear()
                SecilenBirimFiyatKitabi.osmanlinew.Clear()
                ' bf_tedas_2021 is read the first time it is needed and reused while its
                ' collection is not empty.
                If bf_tedas_2021.publiccollection.Count = 0 Then
                    bf_tedas_2021.ReadBirimFiyat()
                End If
                ' A few fixed codes expand into a set of categories from bf_tedas_2021. Each
                ' category in the set adds its branch through GetPozList with its own segment
                ' count.
                Select Case TextBoxPoz.Text
                    Case UiStrings.aRp
                        For Each ValueSeti In bf_tedas_2021.publiccollection_categori
                            Select Case ValueSeti.Pozno
                                Case UiStrings.BKp
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                            End Select
                        Next
                    Case UiStrings.LF
                        For Each ValueSeti In bf_tedas_2021.publiccollection_categori
                            Select Case ValueSeti.Pozno
                                Case UiStrings.KX
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                                Case UiStrings.Kx
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                                Case UiStrings.KY
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                                Case UiStrings.Ky
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                                Case UiStrings.KZ
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                            End Select
                        Next
                    Case UiStrings.Lf
                        For Each ValueSeti In bf_tedas_2021.publiccollection_categori
                            Select Case ValueSeti.Pozno
                                Case UiStrings.Kz
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                                Case UiStrings.kA
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                                Case UiStrings.ka
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                                Case UiStrings.kB
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                                Case UiStrings.kb
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                            End Select
                        Next
                    Case UiStrings.LG
                        For Each ValueSeti In bf_tedas_2021.publiccollection_categori
                            Select Case ValueSeti.Pozno
                                Case UiStrings.kC
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                                Case UiStrings.kc
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                                Case UiStrings.kD
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                                Case UiStrings.kd
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                                Case UiStrings.kE
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                            End Select
                        Next
                    Case UiStrings.Lg
                        For Each ValueSeti In bf_tedas_2021.publiccollection_categori
                            Select Case ValueSeti.Pozno
                                Case UiStrings.ke
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                                Case UiStrings.kF
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                                Case UiStrings.kf
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                                Case UiStrings.kG
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                                Case UiStrings.kg
                                    bf_tedas_2021.GetPozList(ValueSeti.Pozno, Nothing, ValueSeti.Pozno.Split(".").Count, treeviewsablon)
                            End Select
                        Next
                End Select
                ' After that, an entry in the selected book whose number equals the text exactly
                ' is added, through frTreeview or GetPozList by the same DD test as above.
                For Each r As Object In SecilenBirimFiyatKitabi.publiccollection
                    Dim liste As MalzemeKategoriTip = r
                    If liste.Pozno = TextBoxPoz.Text Then
                        If SecilenBirimFiyatKitabi.DD = UiStrings.Ck Then
                            SecilenBirimFiyatKitabi.frTreeview(TextBoxPoz.Text, Nothing, TextBoxPoz.Text.Split(".").Count, treeviewsablon)
                        Else
                            SecilenBirimFiyatKitabi.GetPozList(TextBoxPoz.Text, Nothing, TextBoxPoz.Text.Split(".").Count, treeviewsablon)
                        End If
                    End If
                Next

                ' Final pass over each top-level node. Children whose text before the first "-"
                ' matches UiStrings.aNt or UiStrings.Bsi are emptied and refilled by fractp or
                ' genel. If no child matched, the top node itself gets the same test. kontrol is
                ' reset for each top node.
                Dim kontrol As Boolean = False
                For Each lvi In treeviewsablon.Nodes
                    kontrol = False
                    For Each secondlvi As TreeNode In lvi.Nodes
                        Select Case secondlvi.Text.Split("-")(0)
                            Case UiStrings.aNt
                                secondlvi.Nodes.Clear()
                                SecilenBirimFiyatKitabi.fractp(secondlvi)
                                kontrol = True
                            Case UiStrings.Bsi
                                secondlvi.Nodes.Clear()
                                SecilenBirimFiyatKitabi.genel(secondlvi)
                                kontrol = True
                        End Select
                    Next
                    If kontrol = False Then
                        Select Case lvi.Text.Split("-")(0)
                            Case UiStrings.aNt
                                lvi.Nodes.Clear()
                                SecilenBirimFiyatKitabi.fractp(lvi)
                                kontrol = True
                            Case UiStrings.Bsi
                                lvi.Nodes.Clear()
                                SecilenBirimFiyatKitabi.genel(lvi)
                                kontrol = True
                        End Select
                    End If
                Next

            End If
        End If
    End Sub


    Private Sub TextBoxPoz_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxPoz.KeyDown
    End Sub

    ''' <summary>
    ''' Closes without touching MalzemeAttributeList, so the caller keeps whatever it held before.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub Panel1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Resize

    End Sub

    ''' <summary>
    ''' Needs a selected node with a Tag; the trimmed Tag becomes the number and the trimmed text
    ''' the name. A missing selection shows a message, while a missing Tag exits without one.
    ''' </summary>
    Private Sub ButtonListeyeEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonListeyeEkle.Click
        If treeviewsablon.SelectedNode Is Nothing Then MsgBox(UiStrings.BsK) : Exit Sub
        If treeviewsablon.SelectedNode.Tag Is Nothing Then Exit Sub
        Dim pozno As String = treeviewsablon.SelectedNode.Tag.Trim
        Dim pozadi As String = treeviewsablon.SelectedNode.Text.Trim
        ' The quantity comes from the combo text converted to Double; text that cannot be
        ' converted raises an exception here, before any row is added.
        Dim malzemesayi As Double = ComboMalzAdet.Text
        Dim listviewtrv As New ListViewItem
        listviewtrv.Text = pozno
        listviewtrv.SubItems.Add(pozadi)
        listviewtrv.SubItems.Add(malzemesayi)
        ListViewTravers.Items.Add(listviewtrv)


        ' Some numbers also add a second row with a fixed number and name and the same quantity. A
        ' number containing UiStrings.BsL that equals one of five codes adds its matching row; the
        ' block below does the same for three codes containing UiStrings.Bsq.
        If pozno.Contains(UiStrings.BsL) Then
            Select Case pozno
                Case Is = UiStrings.Bsl
                    Dim listviewtrv2 As New ListViewItem
                    listviewtrv2.Text = UiStrings.BsO
                    listviewtrv2.SubItems.Add(UiStrings.oU)
                    listviewtrv2.SubItems.Add(malzemesayi)
                    ListViewTravers.Items.Add(listviewtrv2)
                Case Is = UiStrings.BsM
                    Dim listviewtrv4 As New ListViewItem
                    listviewtrv4.Text = UiStrings.Bso
                    listviewtrv4.SubItems.Add(UiStrings.ou)
                    listviewtrv4.SubItems.Add(malzemesayi)
                    ListViewTravers.Items.Add(listviewtrv4)
                Case Is = UiStrings.Bsm
                    Dim listviewtrv5 As New ListViewItem
                    listviewtrv5.Text = UiStrings.BsP
                    listviewtrv5.SubItems.Add(UiStrings.oV)
                    listviewtrv5.SubItems.Add(malzemesayi)
                    ListViewTravers.Items.Add(listviewtrv5)
                Case Is = UiStrings.BsN
                    Dim listviewtrv6 As New ListViewItem
                    listviewtrv6.Text = UiStrings.Bsp
                    listviewtrv6.SubItems.Add(UiStrings.ov)
                    listviewtrv6.SubItems.Add(malzemesayi)
                    ListViewTravers.Items.Add(listviewtrv6)
                Case Is = UiStrings.Bsn
                    Dim listviewtrv7 As New ListViewItem
                    listviewtrv7.Text = UiStrings.BsQ
                    listviewtrv7.SubItems.Add(UiStrings.oW)
                    listviewtrv7.SubItems.Add(malzemesayi)
                    ListViewTravers.Items.Add(listviewtrv7)
            End Select
        End If
        If pozno.Contains(UiStrings.Bsq) Then
            Select Case pozno
                Case Is = UiStrings.BsR
                    Dim listviewtrv8 As New ListViewItem
                    listviewtrv8.Text = UiStrings.Bss
                    listviewtrv8.SubItems.Add(UiStrings.ow)
                    listviewtrv8.SubItems.Add(malzemesayi)
                    ListViewTravers.Items.Add(listviewtrv8)
                Case Is = UiStrings.Bsr
                    Dim listviewtrv9 As New ListViewItem
                    listviewtrv9.Text = UiStrings.BsT
                    listviewtrv9.SubItems.Add(UiStrings.ov)
                    listviewtrv9.SubItems.Add(malzemesayi)
                    ListViewTravers.Items.Add(listviewtrv9)
                Case Is = UiStrings.BsS
                    Dim listviewtrv10 As New ListViewItem
                    listviewtrv10.Text = UiStrings.Bst
                    listviewtrv10.SubItems.Add(UiStrings.oW)
                    listviewtrv10.SubItems.Add(malzemesayi)
                    ListViewTravers.Items.Add(listviewtrv10)
            End Select
        End If
        ' Enabled again because malzemeekle disables OK before closing.
        ButtonOK.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds the selected node as a row, like ButtonListeyeEkle_Click but without the extra rows. It
    ''' then replaces MalzemeAttributeList with this single entry, so rows already in the list are
    ''' not written, and closes the form.
    ''' </summary>
    Private Sub ButtonGuncelle_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonGuncelle.Click
        If treeviewsablon.SelectedNode Is Nothing Then MsgBox(UiStrings.BsK) : Exit Sub

        If treeviewsablon.SelectedNode.Tag IsNot Nothing Then
            Dim pozno As String = treeviewsablon.SelectedNode.Tag.Trim
            Dim pozadi As String = treeviewsablon.SelectedNode.Text.Trim
            Dim malzemesayi As Double = ComboMalzAdet.Text
            Dim listviewtrv As New ListViewItem
            listviewtrv.Text = pozno
            listviewtrv.SubItems.Add(pozadi)
            listviewtrv.SubItems.Add(malzemesayi)
            ListViewTravers.Items.Add(listviewtrv)
            MalzemeAttributeList.Clear()
            ' Same layout as in malzemeekle: number, name and quantity, each followed by
            ' UiStrings.GK.
            MalzemeAttributeList.Add(pozno & UiStrings.GK & pozadi & UiStrings.GK & malzemesayi & UiStrings.GK)
            Me.Focus()
            Me.Close()
        End If
    End Sub

    Private Sub SilToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SilToolStripMenuItem.Click
        KeyleriSil()
    End Sub

    Private Sub ListViewTravers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListViewTravers.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Delete
                KeyleriSil()
        End Select
    End Sub
    ''' <summary>
    ''' Asks for Yes/No with No as the default button, and only on Yes removes the selected rows.
    ''' Exceptions raised while removing are caught and dropped.
    ''' </summary>
    Private Sub KeyleriSil()
        If MsgBox(UiStrings.aRB, MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Try
                If ListViewTravers.SelectedItems.Count > 0 Then
                    For Each secilen As ListViewItem In ListViewTravers.SelectedItems
                        ListViewTravers.Items.Remove(secilen)
                    Next
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Joins the columns of each selected row with UiStrings.GA, ends each row with UiStrings.GK
    ''' after the starting text UiStrings.aRb, and puts the result on the clipboard. Any exception
    ''' is caught, and then nothing is copied.
    ''' </summary>
    Private Sub copier()
        Try
            Dim data As String = UiStrings.aRb
            For Each lvi As ListViewItem In ListViewTravers.Items
                If lvi.Selected = True Then
                    data += lvi.Text & UiStrings.GA & lvi.SubItems(1).Text & UiStrings.GA & lvi.SubItems(2).Text & UiStrings.GA & lvi.SubItems(3).Text & UiStrings.GA & lvi.SubItems(4).Text & UiStrings.GK
                End If
            Next
            Clipboard.SetText(data)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A right-click opens ContextMenuStrip1 at the cursor; its delete item leads to KeyleriSil.
    ''' </summary>
    Private Sub ListViewTravers_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewTravers.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip1.Show(Cursor.Position)
        End If
    End Sub

    ''' <summary>
    ''' Skipped while Load is filling the combo. Otherwise it puts the text before the first "-"
    ''' into TextBoxPoz ("12-Name" gives "12"), which can rebuild the tree through TextChanged.
    ''' GetPozList then adds that number's branch to the tree.
    ''' </summary>
    Private Sub ComboBoxCategori_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCategori.SelectedIndexChanged
        If islemyapma = False Then
            TextBoxPoz.Text = ComboBoxCategori.SelectedItem.ToString.Split("-")(0)
            SecilenBirimFiyatKitabi.GetPozList(TextBoxPoz.Text, Nothing, TextBoxPoz.Text.Split(".").Count, treeviewsablon)
        End If
    End Sub
End Class
End Namespace
