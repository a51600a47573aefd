' Lets the user pick one entry from a tab-separated kilometric list file and passes it to the
' active drawing document as the next material to insert. On load, the file is found through a
' saved directory setting. It is then parsed into a two-level tree, with category roots and item
' children, plus a parallel list of rows, and the previously chosen item is selected again.
' Choosing an item saves it and enables Button1, which sends a command to the active document,
' sets shared insert state, picks a layer and closes the form. Button4 takes a material from
' Formiletken instead, and Button3 changes the directory.
Imports System.IO.File
Imports ObjLib
Imports App.Symbols
Namespace Planlama
Public Class FormKilometrik
    ''' <summary>
    ''' Keys (first field, separator, second field) of category roots already added, so each
    ''' category gets only one root node.
    ''' </summary>
    Dim OGkats As New List(Of String)
    Public Structure kilometrik_bf_poz
        Dim no As Integer
        Dim kategori As String
        Dim cinsi As String
        Dim birimi As String
        Dim malz_montj As Double
        Dim demontaj As Double
        Dim En As Double
        Dim Boy As Double
    End Structure
    ''' <summary>
    ''' Every parsed row, searched by Button1_Click to find an item's En and Boy.
    ''' </summary>
    Dim ListKilometrikList As New List(Of kilometrik_bf_poz)
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub FormKilometrik_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        OGkats.Clear()
        ListKilometrikList.Clear()


        ' The path is the saved directory plus KilometrikListeAdres. If that file is missing, the
        ' user picks a folder, which is saved unless it equals KhmBRKLYRDzn, and the path is
        ' rebuilt and checked again.
        Dim sAtmService As String = GetSetting(KDorverioNet, ProgramAdi, DizinIsm, KhmBRKLYRDzn) & KilometrikListeAdres
        If Not System.IO.File.Exists(sAtmService) Then
            Dim fol As New FolderBrowserDialog
            fol.Description = KmLsDYllmyS
            fol.ShowDialog()
            If fol.SelectedPath <> KhmBRKLYRDzn Then
                SaveSetting(KDorverioNet, ProgramAdi, DizinIsm, fol.SelectedPath)
            End If
        End If
        sAtmService = GetSetting(KDorverioNet, ProgramAdi, DizinIsm, KhmBRKLYRDzn) & KilometrikListeAdres
        If Not System.IO.File.Exists(sAtmService) Then
            MsgBox(sAtmService & KlmtkLstYksld, MsgBoxStyle.OkOnly)
            ' Exit Sub after Close stops the parse from running on a missing file.
            Me.Close()
            Exit Sub
        End If
        Dim readernetdes As System.IO.StreamReader
        readernetdes = My.Computer.FileSystem.OpenTextFileReader(sAtmService, System.Text.Encoding.UTF8)
        Dim t_nodecv As Windows.Forms.TreeNode = Nothing
        Do While readernetdes.Peek() >= 0
            Dim nkso As String = Trim(readernetdes.ReadLine)
            nkso = nkso.Trim
            If nkso <> KhmBRKLYRDzn Then

                Dim Tsemb() As String = nkso.Split(vbTab)
                ' Rows whose first field equals klmtkKtgrSra are skipped. Every other row needs at
                ' least four tab-separated fields, and six once it has more than four.
                If Tsemb(0) <> klmtkKtgrSra Then

                    ' A new category key starts a root node. t_nodecv keeps pointing at the latest
                    ' root and items attach to it, so a category's rows must be consecutive in the
                    ' file to land under their own root.
                    If Not OGkats.Contains(Tsemb(0) & TabKarakterSYRLAMA & Tsemb(1)) Then
                        OGkats.Add(Tsemb(0) & TabKarakterSYRLAMA & Tsemb(1))
                        t_nodecv = New TreeNode
                        t_nodecv.Text = Tsemb(0) & TabKarakterSYRLAMA & Tsemb(1)
                        TreeView1.Nodes.Add(t_nodecv)
                    End If
                    Dim listesiklm As New kilometrik_bf_poz
                    ' no, En and Boy are filled from text by implicit conversion, so those fields
                    ' must hold numeric text.
                    listesiklm.no = Tsemb(0)
                    listesiklm.kategori = Tsemb(1)
                    listesiklm.cinsi = Tsemb(2)
                    ' When the item name equals KhmBRKLYRDzn, the category name replaces it in
                    ' both the row and the node text, so Button1_Click's name match still finds
                    ' the row.
                    If listesiklm.cinsi = KhmBRKLYRDzn Then listesiklm.cinsi = Tsemb(1)
                    listesiklm.birimi = Tsemb(3)
                    If Tsemb.Count > 4 Then
                        listesiklm.En = Tsemb(4)
                        listesiklm.Boy = Tsemb(5)
                    End If
                    ListKilometrikList.Add(listesiklm)
                    Dim treeNodeMalz As New TreeNode
                    treeNodeMalz.Tag = listesiklm
                    treeNodeMalz.Text = Tsemb(2)
                    If treeNodeMalz.Text = KhmBRKLYRDzn Then treeNodeMalz.Text = Tsemb(1)
                    t_nodecv.Nodes.Add(treeNodeMalz)
                End If
            End If

        Loop
        readernetdes.Close()
        ' The saved selection is written by TreeView1_AfterSelect as the root index and the item
        ' text, and is split here at ';'. The root at that index is selected and expanded, then
        ' the last of its children with matching text becomes the selection.
        Dim Secilen_Hesap As String = GetSetting(KDorverioNet, NobetciDefterHsp, NobetciDefterHsp, KhmBRKLYRDzn)
        If Secilen_Hesap.Contains(TabKarakterCmbSpltr) Then
            Dim Secilen_Hesap_Ktg As Integer = Secilen_Hesap.Split(";"c)(0)
            Dim Secilen_Hesap_Str As String = Secilen_Hesap.Split(";"c)(1)
            TreeView1.SelectedNode = TreeView1.Nodes(Secilen_Hesap_Ktg)
            TreeView1.SelectedNode.Expand()
            For Each OGnode As Windows.Forms.TreeNode In TreeView1.Nodes
                If OGnode.Text = TreeView1.SelectedNode.Text Then
                    For Each Node As Windows.Forms.TreeNode In OGnode.Nodes
                        If Node.Text = Secilen_Hesap_Str Then
                            TreeView1.SelectedNode = Node
                        End If
                    Next
                End If
            Next
        End If
        Me.ActiveControl = TreeView1
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try


            ' The category number is the parent text before the first "-", and the category name
            ' is the text after it; a parent text starting with "14-" gives 14. With no parent or
            ' non-numeric text, the exception is caught below and the form stays open.
            Dim KTTRSI As Integer = TreeView1.SelectedNode.Parent.Text.Split("-")(0)
            ' Categories 8 and 9 only send SSPARS 161. All others send SSPARS 802 and switch the
            ' document to inserting vEntTypeMalz_kesme entities.
            If KTTRSI = 8 OrElse KTTRSI = 9 Then
                DocumentHost.ActiveDoc1.SendCommand("SSPARS 161" & vbCr)
            Else
                DocumentHost.ActiveDoc1.SendCommand("SSPARS 802" & vbCr)
                DocumentHost.ActiveDoc1.StandartKirilimTipi = EntityType.vEntTypeMalz_kesme
                DocumentHost.ActiveDoc1.StandartKirilim = True
                DocumentHost.ActiveDoc1.EntInsertType = EntityType.vEntTypeMalz_kesme
            End If

            aktif_iletkenbilgi.ComboIletkenTertibi = TreeView1.SelectedNode.Text
            ' Category 14 keeps the item text up to the first "(" and appends PlnlmGl_Erit.
            ' Categories 16, 23 and 24 put the category name and TabKarakterCmbSpltr in front of
            ' the item text.
            If KTTRSI = 14 Then aktif_iletkenbilgi.ComboIletkenTertibi = TreeView1.SelectedNode.Text.Split("(")(0) & PlnlmGl_Erit
            If KTTRSI = 16 OrElse KTTRSI = 23 OrElse KTTRSI = 24 Then aktif_iletkenbilgi.ComboIletkenTertibi = TreeView1.SelectedNode.Parent.Text.Split("-")(1) & TabKarakterCmbSpltr & TreeView1.SelectedNode.Text
            aktif_iletkenbilgi.DosemeSekli = HavaHT
            aktif_iletkenbilgi.ComboSebekeTuru = KilometrikSebekeTuru
            Dim OGdepth As Double
            Dim OGwidth As Double
            ' The first row matching both the category name and the item name supplies the sizes.
            ' If its En is 0, or no row matches, both sizes stay 0 and are written into the
            ' attribute as zeros.
            For Each balon As kilometrik_bf_poz In ListKilometrikList
                If balon.kategori = TreeView1.SelectedNode.Parent.Text.Split("-")(1) And balon.cinsi = TreeView1.SelectedNode.Text Then
                    If balon.En = 0 Then
                        Exit For
                    Else
                        OGdepth = balon.En
                        OGwidth = balon.Boy
                        Exit For
                    End If
                End If
            Next
            layerleriekle()
            ' The category number chooses the layer, and numbers without a case, such as 8 and 9,
            ' use BORU.
            Select Case KTTRSI
                Case 1
                    CableTools.FindLayerByName("SIRA-NO")
                Case 2
                    CableTools.FindLayerByName("BORU")
                Case 3, 4
                    CableTools.FindLayerByName("BALON")
                Case 5
                    CableTools.FindLayerByName("FENER")
                Case 6
                    CableTools.FindLayerByName("RAKOR")
                Case 7
                    CableTools.FindLayerByName("BANC")
                Case 12
                    CableTools.FindLayerByName("YAYIN")
                Case 13, 14, 15, 16, 18, 20, 21, 22, 23, 24
                    CableTools.FindLayerByName("KİLOMETRİK-LİSTE")
                Case Else
                    CableTools.FindLayerByName("BORU")
            End Select

            MalzemeAttributeList.Clear()
            ' A single entry holding the chosen item and its two sizes replaces any earlier
            ' attributes.
            MalzemeAttributeList.Add(dyn_ktgslm & TreeView1.SelectedNode.Parent.Text & GnlAyrc & TreeView1.SelectedNode.Text & TabKarakterSYRLAMA & OGdepth & TabKarakterSYRLAMA & OGwidth)
            tesistipi = HesaplaTipi.MalzemeMontaj
            aktif_iletkenbilgi.ComboTesisDurumu = HesaplaTipi.MalzemeMontaj
            Me.Close()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            ' The entered text is saved only when it names an existing directory; otherwise the
            ' setting is left unchanged.
            Dim StrOGDizn As String = InputBox(KmLsDYZN, KmLsDYllmyS, GetSetting(KDorverioNet, ProgramAdi, DizinIsm, KhmBRKLYRDzn))
            If IO.Directory.Exists(StrOGDizn) Then
                SaveSetting(KDorverioNet, ProgramAdi, DizinIsm, StrOGDizn)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        MalzemeAttributeList.Clear()
        Dim formilet As New Formiletken
        formilet.secilenpozno = PznSglm
        formilet.tesistipi = HesaplaTipi.MalzemeMontaj
        formilet.ShowDialog()
        ' Formiletken is expected to leave entries in MalzemeAttributeList, and only the last one
        ' is split at "|". If there is no entry, or its first field equals KhmBRKLYRDzn, the user
        ' is warned and nothing is sent.
        Dim OGkelimeler() As String = {KhmBRKLYRDzn}
        For Each OGString As String In MalzemeAttributeList
            OGkelimeler = OGString.Split("|")
        Next
        If OGkelimeler(0) = KhmBRKLYRDzn Then
            MsgBox(KmLsDYllMALZMESc, MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        MalzemeAttributeList.Clear()
        ' The entry must have at least three fields; the first three are joined with GnlAyrc after
        ' the MLZMOZN prefix.
        MalzemeAttributeList.Add("MLZMOZN" & OGkelimeler(0) & GnlAyrc & OGkelimeler(1) & GnlAyrc & OGkelimeler(2))
        tesistipi = HesaplaTipi.MalzemeMontaj
        aktif_iletkenbilgi.ComboIletkenTertibi = OGkelimeler(1)
        DocumentHost.ActiveDoc1.SendCommand("SSPARS 802" & vbCr)
        DocumentHost.ActiveDoc1.StandartKirilimTipi = EntityType.vEntTypeMalz_kesme
        DocumentHost.ActiveDoc1.StandartKirilim = True
        DocumentHost.ActiveDoc1.EntInsertType = EntityType.vEntTypeMalz_kesme
        Me.Close()
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Button1 is disabled on every selection and enabled only for item children, so category
        ' roots can't be inserted. Item selections are saved as the root index and text for the
        ' next load.
        Label2.Text = KhmBRKLYRDzn
        Button1.Enabled = False
        If TreeView1.SelectedNode.Parent Is Nothing Then

            Exit Sub
        Else
            SaveSetting(KDorverioNet, NobetciDefterHsp, NobetciDefterHsp, TreeView1.SelectedNode.Parent.Index & TabKarakterCmbSpltr & TreeView1.SelectedNode.Text)
            Label2.Text = TreeView1.SelectedNode.Text
            Button1.Enabled = True
        End If
    End Sub

End Class
End Namespace
