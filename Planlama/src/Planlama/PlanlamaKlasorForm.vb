' Shows the configured root folder as a checkable tree in a dockable panel and keeps it in step
' with the layers of DocumentHost.ActiveDoc1. Folder and root nodes hold the Bx string in Tag and
' their full path in Name, while file nodes hold the file path in Tag, and the handlers tell the
' two apart by that Tag. Checking a file node loads it through nodealtcheck, and folder checks
' cascade through nodecheck while multicheck stops AfterCheck from reacting to each child.
' treenessted is shared: the tree snapshots fill it with node state, secilen_proje_listele refills
' it with checked-file keys for the export and measurement commands, and Closing saves its
' contents.
Imports WeifenLuo.WinFormsUI.Docking
Imports System.IO
Imports System.Runtime.InteropServices
Imports ObjLib
Namespace Planlama
Public Class PlanlamaKlasorForm
    Inherits DockContent
    ''' <summary>
    ''' The node most commands act on. AfterSelect stores the clicked node, and nodealtcheck also
    ''' overwrites it with each file node it processes, so after a folder cascade it can point at
    ''' the last file handled rather than the node the user selected. Rename, context-menu and
    ''' property commands read it instead of the TreeView's own selection, and several of them
    ''' dereference it without a null test.
    ''' </summary>
    Dim selectedtree As TreeNode
    ''' <summary>
    ''' Per-node state stored as a Point: X is 1 when the node is checked and 0 otherwise, and Y is
    ''' 1 when it is expanded. The keys depend on which method filled it last. treeGuncelle and
    ''' liststateguncelle key it by node Name, while secilen_proje_listele keys it by Tag joined
    ''' with the Checked text. formdockingclosing saves whichever set it holds at that moment.
    ''' </summary>
    Dim treenessted As New Dictionary(Of String, Point)
    ''' <summary>
    ''' True only while code itself is changing Checked (in AfterCheck's cascade and in
    ''' ToolStripMenuItem8_Click). While it is True, AfterCheck skips both its cascade step and its
    ''' load/unload and redraw step, so those assignments have no side effects.
    ''' </summary>
    Private multicheck As Boolean
    ''' <summary>
    ''' Descendants whose Checked was set by the last folder cascade, in the order nodecheck visited
    ''' them. AfterCheck clears it at the start of every non-nested call and then runs nodealtcheck
    ''' once per entry.
    ''' </summary>
    Dim alllist As New List(Of TreeNode)
    ''' <summary>
    ''' File paths (node Tags) this form has loaded into the document. nodealtcheck loads a path
    ''' only when it is absent here, and on uncheck it removes entities only for paths found here.
    ''' Files already in the document before this form loaded them are therefore left alone when
    ''' their node is unchecked.
    ''' </summary>
    Dim checklist As New List(Of String)
    ''' <summary>
    ''' Paths this form unloaded. Their layers stay in the table, so checking one again loads it
    ''' although a layer has its name.
    ''' </summary>
    Dim unloadlist As New List(Of String)
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Reads the root folder from the stored setting, shows it as the tooltip of the folder-setting
    ''' menu item, and creates the folder when it is missing, so that Directory.GetDirectories in
    ''' treeGuncelle has something to read. The tree is then built. Every exception, including one
    ''' thrown during the build, is swallowed, and the panel opens with whatever the tree held at
    ''' that point.
    ''' </summary>
    Private Sub PlanlamaKlasorForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            MenuStrip1.Renderer = Nothing
            ' The four-argument GetSetting returns its last argument when nothing is stored, so
            ' treeGuncelle and KlasörAyarıToolStripMenuItem1_Click read the same value through the
            ' same four keys.
            Dim savedata As String = GetSetting(Localization.UiStrings.bv, Localization.UiStrings.gA, Localization.UiStrings.bw, Localization.UiStrings.Bx)

            KlasörAyarıToolStripMenuItem1.ToolTipText = savedata
            ' CreateDirectory also creates any missing parent folders, so a nested path stored in
            ' the setting works on the first run.
            If Not IO.Directory.Exists(savedata) Then
                IO.Directory.CreateDirectory(savedata)
            End If

            treeGuncelle()

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the whole tree from disk and then refreshes the drawing. It adds one root node
    ''' named after the stored folder and walks subfolders down to ten levels below it, giving every
    ''' folder node its file children through add_files; deeper folders are not shown. Entities in
    ''' visible layers are then relabelled and the document redrawn. Finally each node's entry in
    ''' treenessted, if any, is applied, and the check and expand state of levels 0 to 10 is
    ''' recorded back into treenessted.
    ''' </summary>
    Public Sub treeGuncelle()
        Dim anaklasor As String = GetSetting(Localization.UiStrings.bv, Localization.UiStrings.gA, Localization.UiStrings.bw, Localization.UiStrings.Bx)
        ' GetDirectories throws when the stored folder no longer exists. There is no Try around
        ' the build, so the exception reaches the caller: the Load handler swallows it, the
        ' folder-setting handler shows it in a message box, and the refresh and rename handlers
        ' let it propagate.
        Dim directories() As String = Directory.GetDirectories(anaklasor)

        treenessted.Clear()
        Me.TreeViewKlasor.Nodes.Clear()

        ' The root is marked as a folder through its Bx Tag, in the same way FillTreeNode marks
        ' folders. Its Name holds the root path, which is what the new-folder and new-file
        ' commands build on when nothing is selected.
        Dim rootnode As New TreeNode
        rootnode.ImageKey = Localization.UiStrings.bqb
        rootnode.Text = Localization.UiStrings.bQw
        rootnode.Name = anaklasor
        rootnode.Tag = Localization.UiStrings.Bx
        TreeViewKlasor.Nodes.Add(rootnode)
        rootnode.ExpandAll()
        Dim nodepos As Point

        ' Every level repeats the same two steps: FillTreeNode adds a folder node whose Name is
        ' the full path, then add_files lists that folder's files as children. The loops nest down
        ' to layer9, so the deepest folder node sits at TreeView level 10.
        For Each fov As String In directories
            Dim subdirectories() As String = Directory.GetDirectories(fov)
            Dim node As TreeNode = FillTreeNode(rootnode, fov, Localization.UiStrings.bQY, Localization.UiStrings.bqa)
            ' add_files receives a folder path here. It lists the folder's files unless that path
            ' contains the bqu text, in which case it adds the folder itself as a single file
            ' node.
            add_files(node, fov, Localization.UiStrings.bqB)

            For Each layer1 As String In subdirectories
                Dim subdirectories1() As String = Directory.GetDirectories(layer1)
                Dim node1 As TreeNode = FillTreeNode(node, layer1, Localization.UiStrings.bQY, Localization.UiStrings.bqa)
                add_files(node1, layer1, Localization.UiStrings.bqB)
                For Each layer2 As String In subdirectories1
                    Dim subdirectories2() As String = Directory.GetDirectories(layer2)
                    Dim node2 As TreeNode = FillTreeNode(node1, layer2, Localization.UiStrings.bQY, Localization.UiStrings.bqa)
                    add_files(node2, layer2, Localization.UiStrings.bqB)
                    For Each layer3 As String In subdirectories2
                        Dim subdirectories3() As String = Directory.GetDirectories(layer3)
                        Dim node3 As TreeNode = FillTreeNode(node2, layer3, Localization.UiStrings.bQY, Localization.UiStrings.bqa)
                        add_files(node3, layer3, Localization.UiStrings.bqB)
                        For Each layer4 As String In subdirectories3
                            Dim subdirectories4() As String = Directory.GetDirectories(layer4)
                            Dim node4 As TreeNode = FillTreeNode(node3, layer4, Localization.UiStrings.bQY, Localization.UiStrings.bqa)
                            add_files(node4, layer4, Localization.UiStrings.bqB)
                            For Each layer5 As String In subdirectories4
                                Dim subdirectories5() As String = Directory.GetDirectories(layer5)
                                Dim node5 As TreeNode = FillTreeNode(node4, layer5, Localization.UiStrings.bQY, Localization.UiStrings.bqa)
                                add_files(node5, layer5, Localization.UiStrings.bqB)
                                For Each layer6 As String In subdirectories5
                                    Dim subdirectories6() As String = Directory.GetDirectories(layer6)
                                    Dim node6 As TreeNode = FillTreeNode(node5, layer6, Localization.UiStrings.bQY, Localization.UiStrings.bqa)
                                    add_files(node6, layer6, Localization.UiStrings.bqB)
                                    For Each layer7 As String In subdirectories6
                                        Dim subdirectories7() As String = Directory.GetDirectories(layer7)
                                        Dim node7 As TreeNode = FillTreeNode(node6, layer7, Localization.UiStrings.bQY, Localization.UiStrings.bqa)
                                        add_files(node7, layer7, Localization.UiStrings.bqB)
                                        For Each layer8 As String In subdirectories7
                                            Dim subdirectories8() As String = Directory.GetDirectories(layer8)
                                            Dim node8 As TreeNode = FillTreeNode(node7, layer8, Localization.UiStrings.bQY, Localization.UiStrings.bqa)
                                            add_files(node8, layer8, Localization.UiStrings.bqB)
                                            For Each layer9 As String In subdirectories8
                                                Dim subdirectories9() As String = Directory.GetDirectories(layer9)
                                                Dim node9 As TreeNode = FillTreeNode(node8, layer9, Localization.UiStrings.bQY, Localization.UiStrings.bqa)
                                                add_files(node9, layer9, Localization.UiStrings.bqB)
                                            Next
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    Next
                Next
            Next
        Next

        ' The label pass has its own Try, so a missing document or a failing entity does not stop
        ' the state handling below. An exception ends the pass silently, possibly before Regen and
        ' Draw run.
        Try
            Dim etiketgoster As Boolean = True
            classplanlama.kesitgoster = True

            ' Only layers that are visible and not frozen are changed. Entities are stored as
            ' GCHandle IntPtrs in CollectionEntities: FromIntPtr rebuilds the handle and Target
            ' gives the managed entity, so each handle must still be allocated when this runs.
            For Each layer1 As Layers In DocumentHost.ActiveDoc1.Layers.GetAll.Values
                If layer1.IsVisible And layer1.isFrozen = False Then
                    For Each handley As IntPtr In layer1.CollectionEntities
                        Dim ganricix As GCHandle = GCHandle.FromIntPtr(handley)
                        Dim ent2 As Entity = ganricix.Target
                        ' cizilebilir is reset to 0 on every entity of the layer, whatever its
                        ' type. Only polylines and block insert objects then get ShowLabel set and
                        ' are regenerated one by one.
                        ent2.cizilebilir = 0
                        Select Case ent2.Type
                            Case ObjLib.EntityType.ePolyline
                                With CType(ent2, ObjLib.PolyLineObj)
                                    .ShowLabel = etiketgoster
                                    .regen()
                                End With

                            Case ObjLib.EntityType.eBlockInsert
                                With CType(ent2, ObjLib.BlockInsert)
                                    .ShowLabel = etiketgoster
                                    .regen()
                                End With
                        End Select
                    Next
                End If
            Next

            ' The document is regenerated and drawn once, after every entity has been updated, and
            ' ZoomExtents is called last.
            DocumentHost.ActiveDoc1.Regen(False)

            DocumentHost.ActiveDoc1.Draw()
            DocumentHost.ActiveDoc1.ZoomExtents()

        Catch ex As Exception
        End Try

        ' For each node whose Name is a key of treenessted, X becomes Checked (0 gives False and
        ' any other value gives True), and Y = 1 calls ExpandAll, which opens the node's whole
        ' subtree and not just the node. Setting Checked raises AfterCheck with multicheck False,
        ' so file nodes reached here go through nodealtcheck as if clicked. The loops cover levels
        ' 0 to 10, so file nodes under level-10 folders are not reached.
        For Each node As TreeNode In Me.TreeViewKlasor.Nodes
            If treenessted.ContainsKey(node.Name) Then
                nodepos = treenessted.Item(node.Name)
                node.Checked = nodepos.X
                If nodepos.Y = 1 Then
                    node.ExpandAll()
                End If
            End If
            For Each node1 As TreeNode In node.Nodes
                If treenessted.ContainsKey(node1.Name) Then
                    nodepos = treenessted.Item(node1.Name)
                    node1.Checked = nodepos.X
                    If nodepos.Y = 1 Then
                        node1.ExpandAll()
                    End If
                End If
                For Each node2 As TreeNode In node1.Nodes
                    If treenessted.ContainsKey(node2.Name) Then
                        nodepos = treenessted.Item(node2.Name)
                        node2.Checked = nodepos.X
                        If nodepos.Y = 1 Then
                            node2.ExpandAll()
                        End If
                    End If
                    For Each node3 As TreeNode In node2.Nodes
                        If treenessted.ContainsKey(node3.Name) Then
                            nodepos = treenessted.Item(node3.Name)
                            node3.Checked = nodepos.X
                            If nodepos.Y = 1 Then
                                node3.ExpandAll()
                            End If
                        End If
                        For Each node4 As TreeNode In node3.Nodes
                            If treenessted.ContainsKey(node4.Name) Then
                                nodepos = treenessted.Item(node4.Name)
                                node4.Checked = nodepos.X
                                If nodepos.Y = 1 Then
                                    node4.ExpandAll()
                                End If
                            End If
                            For Each node5 As TreeNode In node4.Nodes
                                If treenessted.ContainsKey(node5.Name) Then
                                    nodepos = treenessted.Item(node5.Name)
                                    node5.Checked = nodepos.X
                                    If nodepos.Y = 1 Then
                                        node5.ExpandAll()
                                    End If
                                End If
                                For Each node6 As TreeNode In node5.Nodes
                                    If treenessted.ContainsKey(node6.Name) Then
                                        nodepos = treenessted.Item(node6.Name)
                                        node6.Checked = nodepos.X
                                        If nodepos.Y = 1 Then
                                            node6.ExpandAll()
                                        End If
                                    End If
                                    For Each node7 As TreeNode In node6.Nodes
                                        If treenessted.ContainsKey(node7.Name) Then
                                            nodepos = treenessted.Item(node7.Name)
                                            node7.Checked = nodepos.X
                                            If nodepos.Y = 1 Then
                                                node7.ExpandAll()
                                            End If
                                        End If
                                        For Each node8 As TreeNode In node7.Nodes
                                            If treenessted.ContainsKey(node8.Name) Then
                                                nodepos = treenessted.Item(node8.Name)
                                                node8.Checked = nodepos.X
                                                If nodepos.Y = 1 Then
                                                    node8.ExpandAll()
                                                End If
                                            End If
                                            For Each node9 As TreeNode In node8.Nodes
                                                If treenessted.ContainsKey(node9.Name) Then
                                                    nodepos = treenessted.Item(node9.Name)
                                                    node9.Checked = nodepos.X
                                                    If nodepos.Y = 1 Then
                                                        node9.ExpandAll()
                                                    End If
                                                End If
                                                For Each node10 As TreeNode In node9.Nodes
                                                    If treenessted.ContainsKey(node10.Name) Then
                                                        nodepos = treenessted.Item(node10.Name)
                                                        node10.Checked = nodepos.X
                                                        If nodepos.Y = 1 Then
                                                            node10.ExpandAll()
                                                        End If
                                                    End If
                                                Next
                                            Next
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    Next
                Next
            Next
        Next

        ' Records the state just applied. New Point(-Checked, -IsExpanded) turns VB's True (-1)
        ' into 1 and False into 0, so a checked, expanded node is stored as (1, 1) and an
        ' unchecked, collapsed one as (0, 0). Dictionary.Add throws on a Name that is already
        ' present, and the empty Catch then ends the snapshot silently, so later nodes go
        ' unrecorded.
        Try
            For Each node As TreeNode In Me.TreeViewKlasor.Nodes
                treenessted.Add(node.Name, New Point(-node.Checked, -node.IsExpanded))
                For Each node1 As TreeNode In node.Nodes
                    treenessted.Add(node1.Name, New Point(-node1.Checked, -node1.IsExpanded))
                    For Each node2 As TreeNode In node1.Nodes
                        treenessted.Add(node2.Name, New Point(-node2.Checked, -node2.IsExpanded))
                        For Each node3 As TreeNode In node2.Nodes
                            treenessted.Add(node3.Name, New Point(-node3.Checked, -node3.IsExpanded))
                            For Each node4 As TreeNode In node3.Nodes
                                treenessted.Add(node4.Name, New Point(-node4.Checked, -node4.IsExpanded))
                                For Each node5 As TreeNode In node4.Nodes
                                    treenessted.Add(node5.Name, New Point(-node5.Checked, -node5.IsExpanded))
                                    For Each node6 As TreeNode In node5.Nodes
                                        treenessted.Add(node6.Name, New Point(-node6.Checked, -node6.IsExpanded))
                                        For Each node7 As TreeNode In node6.Nodes
                                            treenessted.Add(node7.Name, New Point(-node7.Checked, -node7.IsExpanded))
                                            For Each node8 As TreeNode In node7.Nodes
                                                treenessted.Add(node8.Name, New Point(-node8.Checked, -node8.IsExpanded))
                                                For Each node9 As TreeNode In node8.Nodes
                                                    treenessted.Add(node9.Name, New Point(-node9.Checked, -node9.IsExpanded))
                                                    For Each node10 As TreeNode In node9.Nodes
                                                        treenessted.Add(node10.Name, New Point(-node10.Checked, -node10.IsExpanded))
                                                    Next
                                                Next
                                            Next
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    Next
                Next
            Next
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Takes the same check and expand snapshot as the end of treeGuncelle, without rebuilding the
    ''' tree. It replaces whatever treenessted held, including keys written by
    ''' secilen_proje_listele, so the Closing handler afterwards saves Name-keyed state.
    ''' </summary>
    Public Sub liststateguncelle()
        Dim directories() As String = Directory.GetDirectories(FileIO.SpecialDirectories.MyDocuments & Localization.UiStrings.bqU)
        treenessted.Clear()
        ' As in treeGuncelle, a repeated node Name makes Add throw, and the empty Catch stops
        ' recording at that node.
        Try
            For Each node As TreeNode In Me.TreeViewKlasor.Nodes
                treenessted.Add(node.Name, New Point(-node.Checked, -node.IsExpanded))

                For Each node1 As TreeNode In node.Nodes

                    treenessted.Add(node1.Name, New Point(-node1.Checked, -node1.IsExpanded))

                    For Each node2 As TreeNode In node1.Nodes

                        treenessted.Add(node2.Name, New Point(-node2.Checked, -node2.IsExpanded))

                        For Each node3 As TreeNode In node2.Nodes

                            treenessted.Add(node3.Name, New Point(-node3.Checked, -node3.IsExpanded))
                            For Each node4 As TreeNode In node3.Nodes

                                treenessted.Add(node4.Name, New Point(-node4.Checked, -node4.IsExpanded))

                                For Each node5 As TreeNode In node4.Nodes

                                    treenessted.Add(node5.Name, New Point(-node5.Checked, -node5.IsExpanded))

                                    For Each node6 As TreeNode In node5.Nodes

                                        treenessted.Add(node6.Name, New Point(-node6.Checked, -node6.IsExpanded))

                                        For Each node7 As TreeNode In node6.Nodes

                                            treenessted.Add(node7.Name, New Point(-node7.Checked, -node7.IsExpanded))

                                            For Each node8 As TreeNode In node7.Nodes

                                                treenessted.Add(node8.Name, New Point(-node8.Checked, -node8.IsExpanded))

                                                For Each node9 As TreeNode In node8.Nodes

                                                    treenessted.Add(node9.Name, New Point(-node9.Checked, -node9.IsExpanded))

                                                    For Each node10 As TreeNode In node9.Nodes

                                                        treenessted.Add(node10.Name, New Point(-node10.Checked, -node10.IsExpanded))
                                                    Next
                                                Next
                                            Next
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    Next
                Next
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Creates a folder node under parentnode and returns it, so the caller can nest the next level
    ''' beneath it. Text is the last backslash-separated segment of the path, so C:\Plans\Zone gives
    ''' Zone. Name keeps the full path, which the directory rename and the new-folder and new-file
    ''' commands build paths from, and the Bx Tag marks the node as a folder for the other handlers.
    ''' </summary>
    Private Function FillTreeNode(ByVal parentnode As TreeNode, ByVal filename As String, ByVal n_imagekey As String, selectimages As String) As TreeNode

        Dim NewNode As New TreeNode()
        Dim veri() As String = filename.Split("\"c)
        NewNode.Text = veri(veri.Count - 1)
        NewNode.Name = filename
        NewNode.ImageKey = n_imagekey
        NewNode.SelectedImageKey = selectimages
        NewNode.Tag = Localization.UiStrings.Bx

        parentnode.Nodes.Add(NewNode)
        Return NewNode
    End Function
    ''' <summary>
    ''' Adds file nodes under nodex, except under the root (Level 0), which never gets files here.
    ''' It needs DocumentHost.ActiveDoc1, and it adds nothing when GetAll returns Nothing. A path
    ''' containing the bqu text is treated as a single file that gets one checked node; any other
    ''' path is treated as a folder. Either way Text is the file name without extension and Tag is
    ''' the full path, the pair that nodealtcheck joins into a layer name.
    ''' </summary>
    Private Sub add_files(ByVal nodex As TreeNode, ByVal dosyayolu As String, chimage As String)
        If Not nodex.Level = 0 Then
            Dim tablex As Dictionary(Of String, Layers) = DocumentHost.ActiveDoc1.Layers.GetAll
            If Not tablex Is Nothing Then
                If dosyayolu.Contains(Localization.UiStrings.bqu) Then

                    Dim fileNamex As New TreeNode
                    fileNamex.Text = Path.GetFileNameWithoutExtension(dosyayolu)
                    fileNamex.ImageKey = chimage
                    fileNamex.SelectedImageKey = chimage
                    fileNamex.Tag = dosyayolu
                    fileNamex.Checked = True
                    nodex.Nodes.Add(fileNamex)
                Else
                    ' The folder listed is the directory part of dosyayolu with the On text
                    ' appended. GetFiles with a pattern returns only that folder's top-level files
                    ' that match bqV, not files in its subfolders.
                    Dim dosyalar As Object = Directory.GetFiles(Path.GetDirectoryName(dosyayolu & Localization.UiStrings.On), Localization.UiStrings.bqV)

                    For Each filex As String In dosyalar
                        Dim filename As String = Path.GetFileNameWithoutExtension(filex)
                        Dim layeron As Boolean = False
                        ' A listed file starts checked only when the layer table has a key equal
                        ' to its bare file name and that layer is visible. A missing key or a
                        ' hidden layer leaves the node unchecked.
                        If tablex.ContainsKey(filename) = True Then

                            If tablex.Item(filename).IsVisible = True Then
                                layeron = True
                            Else
                                layeron = False
                            End If
                        End If

                        Dim fileNamex As New TreeNode
                        fileNamex.Text = Path.GetFileNameWithoutExtension(filex)
                        fileNamex.ImageKey = chimage
                        fileNamex.SelectedImageKey = chimage
                        fileNamex.Tag = filex
                        fileNamex.Checked = layeron

                        nodex.Nodes.Add(fileNamex)
                    Next
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs when the panel closes. It first calls the bqv method on the active document with False
    ''' and True through late binding, then flattens treenessted into one string, writing each entry
    ''' as key, GK text, X, bz text, Y and the bAD text. An entry with key K and Point(1, 0)
    ''' therefore adds K, GK, 1, bz, 0 and bAD. Any failure, including a missing document, is shown
    ''' in a message box and the close goes ahead.
    ''' </summary>
    Private Sub formdockingclosing(sender As Object, e As ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try

            CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.bqv, CallType.Method, False, True)

            Dim liststate As String = Localization.UiStrings.Bx
            For Each nss As KeyValuePair(Of String, Point) In treenessted
                liststate &= nss.Key & Localization.UiStrings.GK & nss.Value.X & Localization.UiStrings.bz & nss.Value.Y & Localization.UiStrings.bAD
            Next

            ' The state is stored under keys separate from the bv/gA/bw keys that hold the root
            ' folder, so saving it never changes the folder setting.
            SaveSetting(Localization.UiStrings.DB, Localization.UiStrings.bqW, Localization.UiStrings.bqw, liststate)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Applies an in-place rename both on disk and in the document. It does nothing without an
    ''' active document, and it shows a message and stops when CoordSystem is not 4326. A folder
    ''' node is renamed on disk unless a sibling with that name exists. A file node has its layer
    ''' key and its file renamed, and the layer list is refreshed. On the paths that reach the end,
    ''' label editing is switched off and the tree is rebuilt from disk.
    ''' </summary>
    Private Sub AfterLabelEdit(sender As Object, e As NodeLabelEditEventArgs) Handles TreeViewKlasor.AfterLabelEdit

        If Not DocumentHost.ActiveDoc1 Is Nothing Then
            If DocumentHost.ActiveDoc1.CoordSystem <> 4326 Then
                MsgBox(Localization.UiStrings.bqX)
                Exit Sub
            End If

            Dim hehe As String = selectedtree.Name
            If selectedtree.Tag = Localization.UiStrings.Bx Then
                ' The root has no Parent, so editing its label changes nothing on disk. A Nothing
                ' label means the edit was cancelled, and the tree is still rebuilt below.
                If selectedtree.Parent IsNot Nothing And Not e.Label Is Nothing Then
                    Dim Sayfa As String = selectedtree.Parent.Name
                    ' The clash test uses the parent's Name, the On text and the new label, which
                    ' is the same string the node takes as its new Name. RenameDirectory is given
                    ' only the new folder name, not a full path.
                    If Directory.Exists(Sayfa & Localization.UiStrings.On & e.Label) = False Then
                        FileIO.FileSystem.RenameDirectory(selectedtree.Name, e.Label)
                        selectedtree.Name = Sayfa & Localization.UiStrings.On & e.Label
                    Else
                        MsgBox(Localization.UiStrings.bqx)
                        ' EndEdit(True) cancels the edit, so the node keeps its old text while the
                        ' message is shown.
                        selectedtree.EndEdit(True)
                    End If
                End If
            ElseIf e.Label IsNot Nothing Then
                Dim layertable As Dictionary(Of String, Layers) = DocumentHost.ActiveDoc1.Layers.GetAll
                If Not layertable Is Nothing Then
                    ' The layer key is rebuilt the way nodealtcheck and ToolStripMenuItem8_Click
                    ' form it: the file name without extension, the GK text, and the full path
                    ' from the Tag.
                    Dim layer_name As String = Path.GetFileNameWithoutExtension(selectedtree.Tag) & Localization.UiStrings.GK & selectedtree.Tag
                    If layertable.ContainsKey(layer_name) Then
                        Dim selectlayer As Layers = layertable.Item(layer_name)
                        ' A new label equal to the Name of any existing layer is refused. Editing
                        ' is switched off, a message is shown, and neither the disk nor the table
                        ' changes.
                        For Each laa As Layers In layertable.Values
                            If laa.Name = e.Label Then
                                Me.TreeViewKlasor.LabelEdit = False
                                MsgBox(Localization.UiStrings.bqY)
                                Exit Sub
                            End If
                        Next
                        Dim sikeys As String = layer_name
                        Dim ayni As Integer = 0
                        ' The test inside does not depend on laa, so its outcome is the same on
                        ' every pass. If the layer's Name equals its key and is not the fB text,
                        ' the entry is removed and re-added under the new key. Exit For has to
                        ' follow that Remove and Add, because moving to the next element of a
                        ' Dictionary that changed during For Each throws
                        ' InvalidOperationException.
                        For Each laa As Layers In layertable.Values
                            ayni += 1
                            If selectlayer.Name = sikeys And selectlayer.Name <> Localization.UiStrings.fB Then
                                layertable.Remove(sikeys)
                                ' The new key keeps the old layout with the renamed file: the new
                                ' label, the GK text, the original directory, the On text, the new
                                ' label and the bqu text. It therefore equals the label plus GK
                                ' followed by the path the Tag receives below.
                                selectlayer.Name = e.Label & Localization.UiStrings.GK & Path.GetDirectoryName(selectedtree.Tag) & Localization.UiStrings.On & e.Label & Localization.UiStrings.bqu
                                selectlayer.Owner = CStr(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.bT, CallType.Get), Localization.UiStrings.Op, CallType.Get))
                                layertable.Add(selectlayer.Name, selectlayer)

                                Exit For
                            End If
                        Next
                    End If
                    ' The file is renamed whether or not a layer matched. RenameFile takes only
                    ' the new name, so the bqu text is appended to the label, and the Tag receives
                    ' the full new path so that later load and unload calls find the file.
                    Dim filename As String = Path.GetDirectoryName(selectedtree.Tag) & Localization.UiStrings.On & e.Label & Localization.UiStrings.bqu

                    FileIO.FileSystem.RenameFile(selectedtree.Tag, e.Label & Localization.UiStrings.bqu)
                    selectedtree.Tag = filename

                    selectedtree.Text = e.Label

                    DocumentHost.formag.layerupdate()
                Else
                    ' Without a layer table the handler returns here, so LabelEdit stays on and
                    ' the tree is not rebuilt.
                    Exit Sub
                End If

            End If

            ' LabelEdit is switched back off because ToolStripMenuItem10_Click turns it on for a
            ' single edit. The rebuild that follows replaces every node, reading names fresh from
            ' disk.
            Me.TreeViewKlasor.LabelEdit = False
            treeGuncelle()
        End If

    End Sub

    ''' <summary>
    ''' Writes ProjeAdi into the HC attribute of a polyline or a block insert; other entity types
    ''' are not changed. Any existing HC entry is removed before the new one is added, and errors
    ''' are shown in a message box instead of being thrown to the caller.
    ''' </summary>
    Sub addXdata(item As Entity, ProjeAdi As String)
        Try
            Select Case item.Type
                Case ObjLib.EntityType.ePolyline
                    With CType(item, ObjLib.PolyLineObj)
                        If .Attributes.ContainsKey(Localization.UiStrings.HC) Then
                            .Attributes.Remove(Localization.UiStrings.HC)
                        End If
                        Dim strunix As New ObjLib.AttributeStructureShort
                        strunix.Name = Localization.UiStrings.HC
                        strunix.DefaultValue = ProjeAdi
                        .AddAttribute(strunix)
                    End With
                Case ObjLib.EntityType.eBlockInsert
                    With CType(item, ObjLib.BlockInsert)
                        If .Attributes.ContainsKey(Localization.UiStrings.HC) Then
                            .Attributes.Remove(Localization.UiStrings.HC)
                        End If
                        Dim strunix As New ObjLib.AttributeStructureShort
                        strunix.Name = Localization.UiStrings.HC
                        strunix.DefaultValue = ProjeAdi
                        .AddAttribute(strunix)
                    End With
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the HC attribute from a polyline or block insert when it is present. Other types,
    ''' and entities without that attribute, stay as they are, and errors are shown in a message
    ''' box.
    ''' </summary>
    Sub ClearXdata(item As Entity)
        Try
            Select Case item.Type
                Case ObjLib.EntityType.ePolyline
                    With CType(item, ObjLib.PolyLineObj)
                        If .Attributes.ContainsKey(Localization.UiStrings.HC) Then
                            .Attributes.Remove(Localization.UiStrings.HC)
                        End If
                    End With
                Case ObjLib.EntityType.eBlockInsert
                    With CType(item, ObjLib.BlockInsert)
                        If .Attributes.ContainsKey(Localization.UiStrings.HC) Then
                            .Attributes.Remove(Localization.UiStrings.HC)
                        End If

                    End With
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Creates a new subfolder under the selected node, or under the root when nothing has been
    ''' selected yet, and uses the node's Name as the parent path. The folder name is the bqy text.
    ''' If that exists, the bz text plus a counter is appended, trying 1 upward, so with the base
    ''' and base-bz-1 both taken the new folder gets bz and 2. The node is added directly rather
    ''' than by rebuilding the tree.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        Dim selectnoder As TreeNode = selectedtree
        If selectedtree Is Nothing Then
            selectnoder = TreeViewKlasor.Nodes.Item(0)
        End If
        Dim newAddresstext As String = selectnoder.Name & Localization.UiStrings.bqy
        Dim filesx() As String = Directory.GetDirectories(selectnoder.Name)
        If Directory.Exists(newAddresstext) Then
            Dim sayi As Integer = 1
            While True
                If Directory.Exists(newAddresstext & Localization.UiStrings.bz & sayi) = False Then
                    newAddresstext = newAddresstext & Localization.UiStrings.bz & sayi
                    Exit While
                End If
                sayi += 1
            End While
        End If
        Directory.CreateDirectory(newAddresstext)
        FillTreeNode(selectnoder, newAddresstext, Localization.UiStrings.bQY, Localization.UiStrings.bqa)
        selectnoder.ExpandAll()
    End Sub

    ''' <summary>
    ''' Creates a new file under the selected folder, or under the root, and loads it as a new
    ''' layer; it needs an active document with a layer table. The base path is the node's Name plus
    ''' the bqZ text. If base plus bqu exists, counters n from 1 are tried until neither the file
    ''' base-bz-n-bqu exists nor the table has the key base-bz-n; with the first two files on disk,
    ''' n = 2. The unnumbered base is checked against the disk only.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click
        If Not DocumentHost.ActiveDoc1 Is Nothing Then
            Dim layertablesx As Dictionary(Of String, Layers) = DocumentHost.ActiveDoc1.Layers.GetAll
            If Not layertablesx Is Nothing Then
                Dim selectnoder As TreeNode = selectedtree
                If selectedtree Is Nothing Then
                    selectnoder = TreeViewKlasor.Nodes.Item(0)
                End If

                Dim newAddresstext As String = selectnoder.Name & Localization.UiStrings.bqZ
                Dim sayimx As Integer = 1
                If File.Exists(newAddresstext & Localization.UiStrings.bqu) = True Then
                    While True
                        If File.Exists(newAddresstext & Localization.UiStrings.bz & sayimx & Localization.UiStrings.bqu) = False And layertablesx.ContainsKey(newAddresstext & Localization.UiStrings.bz & sayimx) = False Then
                            newAddresstext = newAddresstext & Localization.UiStrings.bz & sayimx
                            Exit While
                        End If
                        sayimx += 1
                    End While
                End If

                ' Passing a path that contains the bqu text makes add_files add exactly one
                ' checked node for it. Under the root (Level 0) add_files adds nothing, so no node
                ' appears there until the next rebuild.
                add_files(selectnoder, newAddresstext & Localization.UiStrings.bqu, Localization.UiStrings.bqB)

                ' Setting Checked raises AfterCheck. multicheck is set around it, so that handler
                ' neither re-checks the folder's children nor loads any of them.
                multicheck = True
                selectnoder.Checked = True
                multicheck = False

                Dim newLayermas As CizgiTipi = DirectCast(DocumentHost.ActiveDoc1.CizgiTipleri(1), CizgiTipi)
                ' adi is the file name without extension, the GK text and the full file path.
                ' add_files gave the node the same Text and Tag, so nodealtcheck computes this
                ' same key for it and finds the layer already present, which means it loads
                ' nothing through OpenFile_into_doc.
                Dim adi As String = Path.GetFileNameWithoutExtension(newAddresstext) & Localization.UiStrings.GK & newAddresstext & Localization.UiStrings.bqu
                ' The layer is created before the file is written and before the model is loaded,
                ' and both of those steps receive adi as the layer name.
                classplanlama.addLayer(adi, New AciColor(7), -3, newLayermas)

                Dim asm As New ObjLib.SaveFileClass1
                ' projegrubu is read from the main form's iklimlendirme_proje_XdataYaz and passed
                ' to the main form's bRA method. The same object is then handed to SaveFile and to
                ' planlamaCopdesignModelYukle.
                Dim projegrubu As Object = DocumentHost.ActiveMainform1.iklimlendirme_proje_XdataYaz
                CallByName(DocumentHost.ActiveMainform1, Localization.UiStrings.bRA, CallType.Method, projegrubu)

                asm.SaveFile(newAddresstext & Localization.UiStrings.bqu, projegrubu, adi, False)
                asm = Nothing
                ' The model is loaded only after SaveFile has written the file at the node's Tag
                ' path. The path is not added to checklist here, so unchecking this node does not
                ' remove what this call loads.
                DocumentHost.ActiveMainform1.planlamaCopdesignModelYukle(newAddresstext & Localization.UiStrings.bqu, projegrubu, adi)
                DocumentHost.formag.layerupdate()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Turns on label editing and starts editing selectedtree, which must already have been set by
    ''' a selection. AfterLabelEdit applies the new name and turns editing off again.
    ''' </summary>
    Private Sub ToolStripMenuItem10_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem10.Click
        TreeViewKlasor.LabelEdit = True
        selectedtree.BeginEdit()

    End Sub

    Private Sub ÖzelliklerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ÖzelliklerToolStripMenuItem.Click
        showlayerozellik()

    End Sub
    Public Sub showlayerozellik()
        If Not selectedtree Is Nothing Then
            If selectedtree.Tag <> Localization.UiStrings.Bx Then
                Dim layertable As Dictionary(Of String, Layers) = DocumentHost.ActiveDoc1.Layers.GetAll

                If Not layertable Is Nothing Then
                    Dim layer_name As String = Path.GetFileNameWithoutExtension(selectedtree.Tag) & Localization.UiStrings.GK & selectedtree.Tag
                    If layertable.ContainsKey(layer_name) Then
                        Dim katman1 As Layers = layertable.Item(layer_name)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the context menu at the mouse position on a right click, but only when the stored
    ''' selectedtree is a file node. The menu commands act on selectedtree, the node AfterSelect or
    ''' nodealtcheck last stored, which need not be the node under the cursor.
    ''' </summary>
    Private Sub TreeViewKlasor_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TreeViewKlasor.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If Not selectedtree Is Nothing Then
                If selectedtree.Tag <> Localization.UiStrings.Bx Then
                    ContextMenuStrip1.Show(System.Windows.Forms.Cursor.Position)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens PlanlamaKatmanForm modally for the stored file node and passes its Tag, the full file
    ''' path, as FileName. Folder nodes and an empty selection do nothing.
    ''' </summary>
    Sub showlayerozellik_extra()
        If Not selectedtree Is Nothing Then
            If selectedtree.Tag <> Localization.UiStrings.Bx Then
                Dim newlayer As New PlanlamaKatmanForm
                newlayer.FileName = selectedtree.Tag
                newlayer.ShowDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces treenessted with one entry per file node at levels 0 to 10 (nodes whose Tag is not
    ''' the Bx text), keyed by the Tag, the GK text and Checked converted to text. excele_gonder and
    ''' MetrajToolStripMenuItem1_Click split these keys on '|' and read the second part with CBool,
    ''' so this has to run before them. There is no Try: a path listed twice with the same check
    ''' state makes Add throw to the caller.
    ''' </summary>
    Public Sub secilen_proje_listele()
        treenessted.Clear()
        For Each node As TreeNode In Me.TreeViewKlasor.Nodes
            If node.Tag <> Localization.UiStrings.Bx Then
                treenessted.Add(node.Tag & Localization.UiStrings.GK & node.Checked, New Point(-node.Checked, -node.IsExpanded))
            End If

            For Each node1 As TreeNode In node.Nodes
                If node1.Tag <> Localization.UiStrings.Bx Then
                    treenessted.Add(node1.Tag & Localization.UiStrings.GK & node1.Checked, New Point(-node1.Checked, -node1.IsExpanded))
                End If

                For Each node2 As TreeNode In node1.Nodes
                    If node2.Tag <> Localization.UiStrings.Bx Then
                        treenessted.Add(node2.Tag & Localization.UiStrings.GK & node2.Checked, New Point(-node2.Checked, -node2.IsExpanded))
                    End If
                    For Each node3 As TreeNode In node2.Nodes
                        If node3.Tag <> Localization.UiStrings.Bx Then
                            treenessted.Add(node3.Tag & Localization.UiStrings.GK & node3.Checked, New Point(-node3.Checked, -node3.IsExpanded))
                        End If
                        For Each node4 As TreeNode In node3.Nodes
                            If node4.Tag <> Localization.UiStrings.Bx Then
                                treenessted.Add(node4.Tag & Localization.UiStrings.GK & node4.Checked, New Point(-node4.Checked, -node4.IsExpanded))
                            End If
                            For Each node5 As TreeNode In node4.Nodes
                                If node5.Tag <> Localization.UiStrings.Bx Then
                                    treenessted.Add(node5.Tag & Localization.UiStrings.GK & node5.Checked, New Point(-node5.Checked, -node5.IsExpanded))
                                End If
                                For Each node6 As TreeNode In node5.Nodes
                                    If node6.Tag <> Localization.UiStrings.Bx Then
                                        treenessted.Add(node6.Tag & Localization.UiStrings.GK & node6.Checked, New Point(-node6.Checked, -node6.IsExpanded))
                                    End If
                                    For Each node7 As TreeNode In node6.Nodes
                                        If node7.Tag <> Localization.UiStrings.Bx Then
                                            treenessted.Add(node7.Tag & Localization.UiStrings.GK & node7.Checked, New Point(-node7.Checked, -node7.IsExpanded))
                                        End If
                                        For Each node8 As TreeNode In node7.Nodes
                                            If node8.Tag <> Localization.UiStrings.Bx Then
                                                treenessted.Add(node8.Tag & Localization.UiStrings.GK & node8.Checked, New Point(-node8.Checked, -node8.IsExpanded))
                                            End If
                                            For Each node9 As TreeNode In node8.Nodes
                                                If node9.Tag <> Localization.UiStrings.Bx Then
                                                    treenessted.Add(node9.Tag & Localization.UiStrings.GK & node9.Checked, New Point(-node9.Checked, -node9.IsExpanded))
                                                End If
                                                For Each node10 As TreeNode In node9.Nodes
                                                    If node10.Tag <> Localization.UiStrings.Bx Then
                                                        treenessted.Add(node10.Tag & Localization.UiStrings.GK & node10.Checked, New Point(-node10.Checked, -node10.IsExpanded))
                                                    End If
                                                Next
                                            Next
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    Next
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Writes one spreadsheet row for each checked file key in treenessted, taking the values from
    ''' a companion file: the key's directory, the On text, its base name and the aMP text. When
    ''' that file exists, the row counter advances and column 1 gets the running number. Rows start
    ''' at 3, because basla is 2 and the counter is raised before the first write, so the second
    ''' file found goes to row 4 with number 2. A file without a companion adds no row and takes no
    ''' number.
    ''' </summary>
    Public Sub excele_gonder(objSheet As Object)
        Dim basla As Integer = 2
        ' degistir is declared outside both loops, so it keeps the last column chosen, even across
        ' files. It starts at 1, the numbering column.
        Dim degistir As Integer = 1
        Dim sayi_satir As Integer = 0

        For Each nss2 As String In treenessted.Keys
            Dim nss As String = nss2.Split("|"c)(0)

            If CBool(nss2.Split("|"c)(1)) Then
                Dim t_path As String = IO.Path.GetDirectoryName(nss)
                Dim okunacakinfo As String = IO.Path.GetFileNameWithoutExtension(nss)

                Dim dosyise As String = t_path & Localization.UiStrings.On & okunacakinfo & Localization.UiStrings.aMP

                If File.Exists(dosyise) Then
                    Using knumarayicsu2 As New StreamReader(dosyise)

                        Dim str2 As String
                        sayi_satir += 1
                        ' bRB is set as an indexed member taking row, column and value. Every cell
                        ' write in this form uses that same order.
                        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, basla + sayi_satir, 1, sayi_satir)
                        While knumarayicsu2.Peek >= 0

                            str2 = knumarayicsu2.ReadLine()
                            ' Only lines containing the BZY text are used; every other line of the
                            ' companion file is skipped.
                            If str2.Contains(Localization.UiStrings.BZY) Then
                                ' Only the text between the first and second '=' is written. A
                                ' matched line with no '=' has no esitlikParcalari(1) and throws out of the
                                ' export.
                                Dim esitlikParcalari As String() = str2.Split("="c)

                                ' The first part picks a column from 2 to 60. A first part that
                                ' matches no Case leaves degistir unchanged, so its value is
                                ' written into the column chosen by the previous matched line, or
                                ' into column 1 if no line has matched yet.
                                Select Case esitlikParcalari(0)
                                    Case Localization.UiStrings.BZy
                                        degistir = 2
                                    Case Localization.UiStrings.BZZ
                                        degistir = 3
                                    Case Localization.UiStrings.BZz
                                        degistir = 4
                                    Case Localization.UiStrings.BzA
                                        degistir = 5
                                    Case Localization.UiStrings.Bza
                                        degistir = 6
                                    Case Localization.UiStrings.BzB
                                        degistir = 7
                                    Case Localization.UiStrings.Bzb
                                        degistir = 8
                                    Case Localization.UiStrings.BzC
                                        degistir = 9
                                    Case Localization.UiStrings.Bzc
                                        degistir = 10
                                    Case Localization.UiStrings.BzD
                                        degistir = 11
                                    Case Localization.UiStrings.Bzd
                                        degistir = 12
                                    Case Localization.UiStrings.BzE
                                        degistir = 13
                                    Case Localization.UiStrings.Bzf
                                        degistir = 14
                                    Case Localization.UiStrings.BzG
                                        degistir = 15
                                    Case Localization.UiStrings.Bzg
                                        degistir = 16
                                    Case Localization.UiStrings.BzH
                                        degistir = 17
                                    Case Localization.UiStrings.Bzh
                                        degistir = 18
                                    Case Localization.UiStrings.BzI
                                        degistir = 19
                                    Case Localization.UiStrings.Bzi
                                        degistir = 20
                                    Case Localization.UiStrings.BzL
                                        degistir = 21
                                    Case Localization.UiStrings.Bzl
                                        degistir = 22
                                    Case Localization.UiStrings.BzJ
                                        degistir = 23
                                    Case Localization.UiStrings.Bzj
                                        degistir = 24
                                    Case Localization.UiStrings.BzK
                                        degistir = 25
                                    Case Localization.UiStrings.Bzk
                                        degistir = 26
                                    Case Localization.UiStrings.BzR
                                        degistir = 27
                                    Case Localization.UiStrings.Bzr
                                        degistir = 28
                                    Case Localization.UiStrings.BzS
                                        degistir = 29
                                    Case Localization.UiStrings.Bzs
                                        degistir = 30
                                    Case Localization.UiStrings.BzT
                                        degistir = 31
                                    Case Localization.UiStrings.Bzt
                                        degistir = 32
                                    Case Localization.UiStrings.BzU
                                        degistir = 33
                                    Case Localization.UiStrings.Bzm
                                        degistir = 34
                                    Case Localization.UiStrings.Bzu
                                        degistir = 35
                                    Case Localization.UiStrings.BzN
                                        degistir = 36
                                    Case Localization.UiStrings.Bzn
                                        degistir = 37
                                    Case Localization.UiStrings.Bzo
                                        degistir = 38
                                    Case Localization.UiStrings.Bzw
                                        degistir = 39
                                    Case Localization.UiStrings.BzX
                                        degistir = 40
                                    Case Localization.UiStrings.Bzx
                                        degistir = 41
                                    Case Localization.UiStrings.BzY
                                        degistir = 42
                                    Case Localization.UiStrings.Bzy
                                        degistir = 43
                                    Case Localization.UiStrings.BzO
                                        degistir = 44
                                    Case Localization.UiStrings.BzZ
                                        degistir = 45
                                    Case Localization.UiStrings.Bzq
                                        degistir = 46
                                    Case Localization.UiStrings.BzM
                                        degistir = 47
                                    Case Localization.UiStrings.BzP
                                        degistir = 48
                                    Case Localization.UiStrings.Bzp
                                        degistir = 49
                                    Case Localization.UiStrings.BzQ
                                        degistir = 50
                                    Case Localization.UiStrings.BzV
                                        degistir = 51
                                    Case Localization.UiStrings.Bzv
                                        degistir = 52
                                    Case Localization.UiStrings.BzW
                                        degistir = 53
                                    Case Localization.UiStrings.Bzz
                                        degistir = 54
                                    Case Localization.UiStrings.bAA
                                        degistir = 55
                                    Case Localization.UiStrings.bAa
                                        degistir = 56
                                    Case Localization.UiStrings.bAB
                                        degistir = 57
                                    Case Localization.UiStrings.bAb
                                        degistir = 58
                                    Case Localization.UiStrings.bAC
                                        degistir = 59
                                    Case Localization.UiStrings.bAc
                                        degistir = 60
                                End Select

                                ' The second part is compared in lower case with bRb and with bRc
                                ' and is replaced by bRC or bRD on a match; any other value is
                                ' written unchanged.
                                If esitlikParcalari(1).ToLower() = Localization.UiStrings.bRb Then
                                    esitlikParcalari(1) = Localization.UiStrings.bRC
                                End If
                                If esitlikParcalari(1).ToLower() = Localization.UiStrings.bRc Then
                                    esitlikParcalari(1) = Localization.UiStrings.bRD
                                End If

                                CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, basla + sayi_satir, degistir, esitlikParcalari(1))
                            End If
                        End While
                    End Using
                End If

            End If

        Next
    End Sub
    ''' <summary>
    ''' Builds a sheet of checked files through late-bound COM. It creates the object named by bPf,
    ''' reads the bs member of its workbooks and takes the first worksheet. Row 1 gets 60 header
    ''' cells, row 2 gets values in columns 21 to 26 only, and the header ranges are formatted.
    ''' secilen_proje_listele and excele_gonder then add the data rows from row 3. There is no Try,
    ''' so a COM failure ends the handler with the wait cursor still showing.
    ''' </summary>
    Private Sub ProjeBilgileriToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProjeBilgileriToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ExcelObj As Object = CreateObject(Localization.UiStrings.bPf, Localization.UiStrings.Bx)
        Dim objSheets As Object = CallByName(ExcelObj.workbooks, Localization.UiStrings.bs, CallType.Get)
        Dim objSheet As Object = objSheets.worksheets(1)
        Dim i_degistir As Integer = 1
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 1, Localization.UiStrings.bRd)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 2, Localization.UiStrings.bRE)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 3, Localization.UiStrings.bRe)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 4, Localization.UiStrings.bbO)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 5, Localization.UiStrings.bRF)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 6, Localization.UiStrings.bRf)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 7, Localization.UiStrings.bRG)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 8, Localization.UiStrings.bRg)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 9, Localization.UiStrings.bRH)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 10, Localization.UiStrings.bRh)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 11, Localization.UiStrings.bRI)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 12, Localization.UiStrings.bRi)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 13, Localization.UiStrings.bRJ)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 14, Localization.UiStrings.bRj)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 15, Localization.UiStrings.bRK)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 16, Localization.UiStrings.bRk)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 17, Localization.UiStrings.bRL)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 18, Localization.UiStrings.bRl)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 19, Localization.UiStrings.bRM)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 20, Localization.UiStrings.bRm)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 21, Localization.UiStrings.bRN)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 22, Localization.UiStrings.Bx)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 23, Localization.UiStrings.bRn)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 24, Localization.UiStrings.Bx)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 25, Localization.UiStrings.Bx)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 26, Localization.UiStrings.Bx)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 27, Localization.UiStrings.bRO)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 28, Localization.UiStrings.bRo)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 29, Localization.UiStrings.bRP)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 30, Localization.UiStrings.bRp)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 31, Localization.UiStrings.bRQ)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 32, Localization.UiStrings.bRq)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 33, Localization.UiStrings.bRR)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 34, Localization.UiStrings.bRr)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 35, Localization.UiStrings.bRS)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 36, Localization.UiStrings.bRs)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 37, Localization.UiStrings.bRT)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 38, Localization.UiStrings.bRt)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 39, Localization.UiStrings.bRU)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 40, Localization.UiStrings.bRu)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 41, Localization.UiStrings.bRV)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 42, Localization.UiStrings.bRv)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 43, Localization.UiStrings.bRW)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 44, Localization.UiStrings.bRw)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 45, Localization.UiStrings.bRX)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 46, Localization.UiStrings.bRx)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 47, Localization.UiStrings.bRY)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 48, Localization.UiStrings.bRy)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 49, Localization.UiStrings.bRZ)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 50, Localization.UiStrings.bRz)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 51, Localization.UiStrings.brA)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 52, Localization.UiStrings.bra)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 53, Localization.UiStrings.brB)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 54, Localization.UiStrings.brb)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 55, Localization.UiStrings.brC)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 56, Localization.UiStrings.brc)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 57, Localization.UiStrings.brD)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 58, Localization.UiStrings.brd)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 59, Localization.UiStrings.brE)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 60, Localization.UiStrings.bre)

        i_degistir += 1
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 21, Localization.UiStrings.brF)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 22, Localization.UiStrings.brf)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 23, Localization.UiStrings.brG)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 24, Localization.UiStrings.brg)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 25, Localization.UiStrings.brH)
        CallByName(objSheet, Localization.UiStrings.bRB, CallType.Let, i_degistir, 26, Localization.UiStrings.brh)

        ' Each formatting block calls bQM on a range, reads bQn back from the application object
        ' and sets the same properties on it to fixed values: -4108 twice, True, 0, False, 0,
        ' False and -5002. The first and third blocks also set bPW to False, and bQO is called on
        ' bQn after the first two blocks only.
        CallByName(objSheet.range(Localization.UiStrings.brI), Localization.UiStrings.bQM, CallType.Method)
        Dim secim As Object = CallByName(ExcelObj, Localization.UiStrings.bQn, CallType.Get)
        CallByName(secim, Localization.UiStrings.bPI, CallType.Let, -4108)
        CallByName(secim, Localization.UiStrings.bPT, CallType.Let, -4108)
        CallByName(secim, Localization.UiStrings.bPQ, CallType.Let, True)
        CallByName(secim, Localization.UiStrings.bPt, CallType.Let, 0)
        CallByName(secim, Localization.UiStrings.bPU, CallType.Let, False)
        CallByName(secim, Localization.UiStrings.bPu, CallType.Let, 0)
        CallByName(secim, Localization.UiStrings.bPV, CallType.Let, False)
        CallByName(secim, Localization.UiStrings.bPv, CallType.Let, -5002)
        CallByName(secim, Localization.UiStrings.bPW, CallType.Let, False)
        secim = Nothing
        CallByName(CallByName(ExcelObj, Localization.UiStrings.bQn, CallType.Get), Localization.UiStrings.bQO, CallType.Method)

        CallByName(objSheet.range(Localization.UiStrings.bri), Localization.UiStrings.bQM, CallType.Method)
        secim = CallByName(ExcelObj, Localization.UiStrings.bQn, CallType.Get)
        CallByName(secim, Localization.UiStrings.bPI, CallType.Let, -4108)
        CallByName(secim, Localization.UiStrings.bPT, CallType.Let, -4108)
        CallByName(secim, Localization.UiStrings.bPQ, CallType.Let, True)
        CallByName(secim, Localization.UiStrings.bPt, CallType.Let, 0)
        CallByName(secim, Localization.UiStrings.bPU, CallType.Let, False)
        CallByName(secim, Localization.UiStrings.bPu, CallType.Let, 0)
        CallByName(secim, Localization.UiStrings.bPV, CallType.Let, False)
        CallByName(secim, Localization.UiStrings.bPv, CallType.Let, -5002)
        secim = Nothing
        CallByName(CallByName(ExcelObj, Localization.UiStrings.bQn, CallType.Get), Localization.UiStrings.bQO, CallType.Method)

        CallByName(objSheet.range(Localization.UiStrings.brJ), Localization.UiStrings.bQM, CallType.Method)
        secim = CallByName(ExcelObj, Localization.UiStrings.bQn, CallType.Get)
        CallByName(secim, Localization.UiStrings.bPI, CallType.Let, -4108)
        CallByName(secim, Localization.UiStrings.bPT, CallType.Let, -4108)
        CallByName(secim, Localization.UiStrings.bPQ, CallType.Let, True)
        CallByName(secim, Localization.UiStrings.bPt, CallType.Let, 0)
        CallByName(secim, Localization.UiStrings.bPU, CallType.Let, False)
        CallByName(secim, Localization.UiStrings.bPu, CallType.Let, 0)
        CallByName(secim, Localization.UiStrings.bPV, CallType.Let, False)
        CallByName(secim, Localization.UiStrings.bPv, CallType.Let, -5002)
        CallByName(secim, Localization.UiStrings.bPW, CallType.Let, False)
        secim = Nothing

        CallByName(objSheet.range(Localization.UiStrings.brj), Localization.UiStrings.bQM, CallType.Method)
        secim = CallByName(ExcelObj, Localization.UiStrings.bQn, CallType.Get)
        CallByName(secim, Localization.UiStrings.bPI, CallType.Let, -4108)
        CallByName(secim, Localization.UiStrings.bPT, CallType.Let, -4108)
        CallByName(secim, Localization.UiStrings.bPQ, CallType.Let, True)
        CallByName(secim, Localization.UiStrings.bPt, CallType.Let, 0)
        CallByName(secim, Localization.UiStrings.bPU, CallType.Let, False)
        CallByName(secim, Localization.UiStrings.bPu, CallType.Let, 0)
        CallByName(secim, Localization.UiStrings.bPV, CallType.Let, False)
        CallByName(secim, Localization.UiStrings.bPv, CallType.Let, -5002)
        secim = Nothing

        ' i_degistir is 2 here, so the range text is bR, 1, brK and 2, covering the two header
        ' rows, and bPp is set to 8 on that range's bPP member.
        CallByName(CallByName(objSheet.range(Localization.UiStrings.bR & CStr(i_degistir - 1) & Localization.UiStrings.brK & CStr(i_degistir)), Localization.UiStrings.bPP, CallType.Get), Localization.UiStrings.bPp, CallType.Let, 8)
        CallByName(CallByName(CallByName(objSheets, Localization.UiStrings.bPw, CallType.Get), Localization.UiStrings.bPX, CallType.Get), Localization.UiStrings.bPx, CallType.Let, True)

        ' The column loop runs from 1 to 61 and skips 21 to 26, the columns that received a row-2
        ' value above. For every other column, the cells in rows 1 and 2 form a range, bQM is
        ' called on it, bQO is called on bQn, and the fixed properties are applied.
        i_degistir = 1
        CallByName(CallByName(objSheet, Localization.UiStrings.bPs, CallType.Get, Localization.UiStrings.brk), Localization.UiStrings.brL, CallType.Let, 33)
        For sutun As Integer = 1 To 61
            If sutun < 21 Or sutun > 26 Then
                Dim ilkhucre As Object = CallByName(objSheet, Localization.UiStrings.bRB, CallType.Get, i_degistir, sutun)
                Dim sonhucre As Object = CallByName(objSheet, Localization.UiStrings.bRB, CallType.Get, i_degistir + 1, sutun)
                CallByName(objSheet.range(ilkhucre, sonhucre), Localization.UiStrings.bQM, CallType.Method)
                CallByName(CallByName(ExcelObj, Localization.UiStrings.bQn, CallType.Get), Localization.UiStrings.bQO, CallType.Method)
                secim = CallByName(ExcelObj, Localization.UiStrings.bQn, CallType.Get)
                CallByName(secim, Localization.UiStrings.bPI, CallType.Let, -4108)
                CallByName(secim, Localization.UiStrings.bPT, CallType.Let, -4108)
                CallByName(secim, Localization.UiStrings.bPQ, CallType.Let, True)
                CallByName(secim, Localization.UiStrings.bPt, CallType.Let, 0)
                CallByName(secim, Localization.UiStrings.bPU, CallType.Let, False)
                CallByName(secim, Localization.UiStrings.bPu, CallType.Let, 0)
                CallByName(secim, Localization.UiStrings.bPV, CallType.Let, False)
                CallByName(secim, Localization.UiStrings.bPv, CallType.Let, -5002)
                secim = Nothing
            End If
        Next

        ' secilen_proje_listele has to run right before excele_gonder: it replaces treenessted
        ' with the Tag-and-Checked keys that excele_gonder splits, instead of the node Names the
        ' tree snapshots store.
        secilen_proje_listele()

        excele_gonder(objSheet)
        ' The two properties set True on the application object come after every row is written,
        ' and the local references are then cleared.
        CallByName(ExcelObj, Localization.UiStrings.bPY, CallType.Let, True)
        CallByName(ExcelObj, Localization.UiStrings.bPy, CallType.Let, True)
        objSheet = Nothing
        objSheets = Nothing
        ExcelObj = Nothing
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Selects the entities of every checked file and passes them to the unit-price exporter.
    ''' secilen_proje_listele runs first, and the path of each key whose second part is True is
    ''' collected. Every entity in every layer, hidden or frozen layers included, is then
    ''' deselected, and it is selected again when its brl attribute equals one of those paths. The
    ''' selected handles go to ApplyUnitPrices, MeasurementItems is reset, and PlanlamaMetraj opens
    ''' modally.
    ''' </summary>
    Private Sub MetrajToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MetrajToolStripMenuItem1.Click
        secilen_proje_listele()
        ' An active document is required; the handler dereferences DocumentHost.ActiveDoc1 without
        ' testing it.
        Dim layertabley As Dictionary(Of String, Layers) = DocumentHost.ActiveDoc1.Layers.GetAll

        If Not layertabley Is Nothing Then
            Dim listnewederrayy As New List(Of String)
            For Each nss2x As String In treenessted.Keys
                Dim nss As String = nss2x.Split("|"c)(0)

                If CBool(nss2x.Split("|"c)(1)) Then
                    Dim t_path As String = IO.Path.GetDirectoryName(nss)
                    Dim okunacakinfo As String = IO.Path.GetFileNameWithoutExtension(nss)
                    ' Paths are later compared with List.Contains, which is case-sensitive, so an
                    ' entity's brl text must match the Tag exactly.
                    listnewederrayy.Add(nss)
                End If
            Next

            For Each valu19x As Layers In layertabley.Values
                For Each handlex As IntPtr In valu19x.CollectionEntities
                    Dim ganricix As GCHandle = GCHandle.FromIntPtr(handlex)
                    Dim ent As Entity = ganricix.Target
                    ent.Selected = False
                    ' Entities without an attribute collection, or without the brl attribute, stay
                    ' deselected.
                    If Not ent.Attributes Is Nothing Then
                        If ent.Attributes.ContainsKey(Localization.UiStrings.brl) Then
                            Dim katmanveri As AttributeStructureShort = ent.Attributes.Item(Localization.UiStrings.brl)

                            If listnewederrayy.Contains(katmanveri.DefaultValue) Then
                                ent.Selected = True
                            End If
                        End If
                    End If
                Next
            Next

            ' A second walk over the same layers gathers the IntPtrs of selected entities, so the
            ' list passed on is in layer-then-entity order.
            Dim normallist1 As New List(Of IntPtr)
            For Each aktifkatman2 As Layers In DocumentHost.ActiveDoc1.Layers.GetAll.Values
                For Each tirr As IntPtr In aktifkatman2.CollectionEntities

                    Dim ganricix As GCHandle = GCHandle.FromIntPtr(tirr)
                    Dim ent As Entity = ganricix.Target
                    If ent.Selected = True And Not ent Is Nothing Then
                        normallist1.Add(tirr)
                    End If
                Next
            Next
            App.Symbols.EntityExporter.ApplyUnitPrices(normallist1)
            App.Symbols.PlanningState.MeasurementItems = Nothing
            normallist1.Clear()
            normallist1 = Nothing

            Dim semt As New PlanlamaMetraj

            semt.ShowDialog()

        End If
    End Sub

    ''' <summary>
    ''' Asks for a new root folder, using the current setting as the default text. Only a path
    ''' naming an existing directory is saved and followed by a rebuild; any other answer leaves
    ''' both the setting and the tree unchanged. Errors, including those from treeGuncelle, are
    ''' shown in a message box.
    ''' </summary>
    Private Sub KlasörAyarıToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles KlasörAyarıToolStripMenuItem1.Click
        Try
            Dim COFIGNEWFOLDER As String = InputBox(Localization.UiStrings.BTy, Localization.UiStrings.BTZ, GetSetting(Localization.UiStrings.bv, Localization.UiStrings.gA, Localization.UiStrings.bw, Localization.UiStrings.Bx))
            If Directory.Exists(COFIGNEWFOLDER) Then
                SaveSetting(Localization.UiStrings.bv, Localization.UiStrings.gA, Localization.UiStrings.bw, COFIGNEWFOLDER)

                treeGuncelle()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub ÖzelliklerToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ÖzelliklerToolStripMenuItem1.Click
        showlayerozellik_extra()
    End Sub

    ''' <summary>
    ''' Handles a check change in two phases. Without an active document it does nothing, and when
    ''' CoordSystem is not 4326 it shows a message and returns, leaving the new check mark in place.
    ''' On a check of a folder node it sets multicheck and lets nodecheck copy the new state to all
    ''' descendants. Then nodealtcheck runs for each collected node, or for e.Node alone when
    ''' nothing was collected, which covers a file node and a folder without children.
    ''' </summary>
    Private Sub TreeViewKlasor_AfterCheck(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewKlasor.AfterCheck
        If Not DocumentHost.ActiveDoc1 Is Nothing Then
            If DocumentHost.ActiveDoc1.CoordSystem <> 4326 Then
                MsgBox(Localization.UiStrings.bqX)
                Exit Sub
            End If

            If Not DocumentHost.ActiveDoc1 Is Nothing Then
                If DocumentHost.ActiveDoc1.CoordSystem <> 4326 Then
                    MsgBox(Localization.UiStrings.bqX)
                    Exit Sub
                End If

                ' Checked setters raise AfterCheck synchronously, so the nested calls run inside
                ' nodecheck while multicheck is True and return without doing anything.
                If Not multicheck Then
                    alllist.Clear()
                    If e.Node.Tag = Localization.UiStrings.Bx Then
                        multicheck = True
                        If Not e.Node.Checked Then
                            nodecheck(e.Node, False)
                        Else
                            nodecheck(e.Node, True)
                        End If
                        multicheck = False
                    End If

                End If
                ' The outer call sees multicheck False again here, so loading, unloading and the
                ' redraw happen once, after the whole cascade has finished.
                If Not multicheck Then
                    For Each bms As TreeNode In alllist
                        nodealtcheck(bms)
                    Next
                    If alllist.Count = 0 Then
                        nodealtcheck(e.Node)
                    End If

                    DocumentHost.ActiveDoc1.Regen(False)

                    DocumentHost.ActiveDoc1.Draw()
                    DocumentHost.ActiveDoc1.ZoomExtents()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the clicked node in selectedtree, then searches the layers, enumerated through a
    ''' late-bound eY get on the layer table, for the first polyline whose brl attribute equals the
    ''' node's Tag. When one is found, the map view is moved to its first point and the handler
    ''' returns. When none is found, because block inserts and other types are passed over, the
    ''' document is still regenerated, drawn and zoomed.
    ''' </summary>
    Private Sub TreeViewKlasor_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeViewKlasor.AfterSelect
        Dim pikselx, piksely As Long

        If Not DocumentHost.ActiveDoc1 Is Nothing Then
            If DocumentHost.ActiveDoc1.CoordSystem <> 4326 Then
                MsgBox(Localization.UiStrings.bqX)
                Exit Sub
            End If

            ' selectedtree is set only after the CoordSystem test passes, so under another
            ' coordinate system the previous node stays the target of the rename and menu
            ' commands.
            selectedtree = e.Node
            Dim anaprojeveriyolu As New Vector
            For Each newlayer As Layers In CallByName(DocumentHost.ActiveDoc1.Layers.GetAll, Localization.UiStrings.eY, CallType.Get)
                For Each handlz As IntPtr In newlayer.CollectionEntities
                    Dim ganricix As GCHandle = GCHandle.FromIntPtr(handlz)
                    Dim ent As Entity = ganricix.Target
                    If Not ent.Attributes Is Nothing Then
                        If ent.Attributes.ContainsKey(Localization.UiStrings.brl) Then
                            If ent.Attributes.Item(Localization.UiStrings.brl).DefaultValue = selectedtree.Tag Then
                                ' anaprojeveriyolu starts at (0, 0), and X = 0 is the test for no
                                ' point taken yet. A match returns from the whole handler, so at
                                ' most one polyline is used.
                                If anaprojeveriyolu.X = 0 Then
                                    Select Case ent.Type
                                        Case ObjLib.EntityType.ePolyline
                                            Dim pl As PolyLineObj
                                            pl = CType(ent, PolyLineObj)
                                            anaprojeveriyolu = pl.Points(0).Location

                                            Dim merkezi As Object = DocumentHost.ActiveMainform1.Map_View.Center
                                            Dim boylam As Object = DocumentHost.ActiveMainform1.Map_View.Factor
                                            Dim enlemi As Object = DocumentHost.ActiveMainform1.Map_View.Scale
                                            If DocumentHost.ActiveDoc1.CoordSystem = 4326 Then
                                                Dim top_min_x, top_min_y As Object

                                                ' The point is divided by the view's Factor for X
                                                ' and by its Scale for Y, offset by the view's
                                                ' Center, and divided by 100000000. For example, X =
                                                ' 2 with Factor 4 and Center.X 99999999.5 gives (0.5
                                                ' + 99999999.5) / 100000000 = 1. Set_Map_Location
                                                ' then receives the Y result first and the X result
                                                ' second.
                                                top_min_x = (anaprojeveriyolu.X / boylam + merkezi.X) / 100000000
                                                top_min_y = (anaprojeveriyolu.Y / enlemi + merkezi.Y) / 100000000

                                                ' pikselx and piksely start at 0 and are passed with
                                                ' the current map resolution. Whatever values they
                                                ' hold afterwards are written to the view's arO and
                                                ' aro members, the second reduced by 256, before the
                                                ' Ca and arP methods are called.
                                                DocumentHost.ActiveMainform1.Map_View.Set_Map_Location(top_min_y, top_min_x, DocumentHost.ActiveMainform1.Map_View.Get_Map_Resolution, pikselx, piksely)
                                                CallByName(DocumentHost.ActiveMainform1.Map_View, Localization.UiStrings.arO, CallType.Let, pikselx)
                                                CallByName(DocumentHost.ActiveMainform1.Map_View, Localization.UiStrings.aro, CallType.Let, piksely - 256)
                                                CallByName(DocumentHost.ActiveMainform1.Map_View, Localization.UiStrings.Ca, CallType.Method)
                                                CallByName(DocumentHost.ActiveMainform1.Map_View, Localization.UiStrings.arP, CallType.Method)

                                                DocumentHost.ActiveDoc1.Regen(False)

                                                DocumentHost.ActiveDoc1.Draw()
                                                DocumentHost.ActiveDoc1.ZoomExtents()
                                                Exit Sub
                                            End If
                                    End Select
                                End If
                            End If
                        End If
                    End If
                Next
            Next

            DocumentHost.ActiveDoc1.Regen(False)

            DocumentHost.ActiveDoc1.Draw()
            DocumentHost.ActiveDoc1.ZoomExtents()

        End If

    End Sub

    ''' <summary>
    ''' Loads or unloads the file behind one file node according to its Checked state; folder nodes
    ''' are skipped. It also makes that node the current selectedtree. The layer key is the node
    ''' Text, the GK text and the Tag, the same layout AfterLabelEdit and ToolStripMenuItem8_Click
    ''' use. Load and unload errors are shown in message boxes and do not stop the caller's loop.
    ''' </summary>
    Public Sub nodealtcheck(ByVal nodeee As TreeNode)
        If nodeee.Tag <> Localization.UiStrings.Bx Then
            selectedtree = nodeee
            Dim layerlartablosu As Dictionary(Of String, Layers) = DocumentHost.ActiveDoc1.Layers.GetAll

            If Not layerlartablosu Is Nothing Then
                Dim layer_name As String = nodeee.Text & Localization.UiStrings.GK & nodeee.Tag
                Try
                    If nodeee.Checked Then
                        If Not layerlartablosu.ContainsKey(layer_name) OrElse unloadlist.Contains(nodeee.Tag) Then
                            If Not checklist.Contains(nodeee.Tag) Then
                                ' A file is loaded only when no layer has this name, or this form
                                ' unloaded it, and this form has not already loaded the path.
                                ' Checking it again therefore does not load it twice.
                                Dim katman1 As New SaveFileClass1
                                ' OpenFile_into_doc reads the file at Tag into the active document
                                ' under layer_name. The path is then recorded as loaded and taken
                                ' off unloadlist, so that a later uncheck removes it.
                                katman1.OpenFile_into_doc(nodeee.Tag, DocumentHost.ActiveDoc1, layer_name)
                                checklist.Add(nodeee.Tag)
                                unloadlist.Remove(nodeee.Tag)
                            End If
                        End If

                    Else

                        ' Only a path this form loaded is unloaded. It moves from checklist to
                        ' unloadlist before any entity is removed, so the next check loads the
                        ' file again even if some removals fail.
                        If checklist.Contains(nodeee.Tag) Then
                            checklist.Remove(nodeee.Tag)
                            unloadlist.Add(nodeee.Tag)
                            ' Every layer is scanned, not only the one named layer_name: an entity
                            ' is removed when its brl attribute equals the Tag, whatever layer
                            ' holds it. The layer entries themselves stay in the table.
                            For Each laa1 As Layers In layerlartablosu.Values
                                Dim removelist As New List(Of IntPtr)
                                For Each handlll As IntPtr In laa1.CollectionEntities
                                    Try
                                        Dim ganricix As GCHandle = GCHandle.FromIntPtr(handlll)
                                        Dim ent As Entity = ganricix.Target
                                        If Not ent.Attributes Is Nothing Then
                                            If ent.Attributes.ContainsKey(Localization.UiStrings.brl) Then
                                                Dim katmanveri As AttributeStructureShort = ent.Attributes.Item(Localization.UiStrings.brl)
                                                If katmanveri.DefaultValue = nodeee.Tag Then
                                                    ' ent.Handle is collected and later removed from
                                                    ' CollectionEntities by value, so the removal relies
                                                    ' on Handle equalling the IntPtr the layer stores
                                                    ' for that entity.
                                                    removelist.Add(ent.Handle)
                                                End If
                                            End If
                                        End If
                                    Catch ex1 As Exception
                                        ' A failure on one entity is reported, and the scan goes
                                        ' on with the next handle.
                                        MsgBox(ex1.Message)
                                    End Try

                                Next
                                ' Handles are removed only after the scan, because removing them
                                ' while For Each walks CollectionEntities would change the
                                ' collection being enumerated. Each GCHandle is freed after
                                ' removal, and its IntPtr must not be passed to FromIntPtr again.
                                For Each iptr1 As IntPtr In removelist

                                    Dim llist1 As GCHandle = GCHandle.FromIntPtr(iptr1)

                                    laa1.CollectionEntities.Remove(iptr1)
                                    llist1.Free()
                                Next
                            Next
                        End If
                    End If
                Catch ex2 As Exception
                    MsgBox(ex2.Message)
                End Try

            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets Checked to value on every descendant of nodee down to eleven levels below it, and
    ''' appends each to alllist in pre-order, a node before its children. Every assignment raises
    ''' AfterCheck, so callers set multicheck first. Descendants deeper than eleven levels are
    ''' neither changed nor collected.
    ''' </summary>
    Public Sub nodecheck(ByVal nodee As TreeNode, ByVal value As Boolean)
        For Each nodex As TreeNode In nodee.Nodes
            nodex.Checked = value
            alllist.Add(nodex)
            For Each nodex2 As TreeNode In nodex.Nodes
                nodex2.Checked = value
                alllist.Add(nodex2)
                For Each nodex3 As TreeNode In nodex2.Nodes
                    nodex3.Checked = value
                    alllist.Add(nodex3)
                    For Each nodex4 As TreeNode In nodex3.Nodes
                        nodex4.Checked = value
                        alllist.Add(nodex4)
                        For Each nodex5 As TreeNode In nodex4.Nodes
                            nodex5.Checked = value
                            alllist.Add(nodex5)
                            For Each nodex6 As TreeNode In nodex5.Nodes
                                nodex6.Checked = value
                                alllist.Add(nodex6)
                                For Each nodex7 As TreeNode In nodex6.Nodes
                                    nodex7.Checked = value
                                    alllist.Add(nodex7)
                                    For Each nodex8 As TreeNode In nodex7.Nodes
                                        nodex8.Checked = value
                                        alllist.Add(nodex8)
                                        For Each nodex9 As TreeNode In nodex8.Nodes
                                            nodex9.Checked = value
                                            alllist.Add(nodex9)
                                            For Each nodex10 As TreeNode In nodex9.Nodes
                                                nodex10.Checked = value
                                                alllist.Add(nodex10)
                                                For Each nodex11 As TreeNode In nodex10.Nodes
                                                    nodex11.Checked = value
                                                    alllist.Add(nodex11)
                                                Next
                                            Next
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    Next
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the tree from disk on request. Exceptions from treeGuncelle are not caught here.
    ''' </summary>
    Private Sub GüncelleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GüncelleToolStripMenuItem.Click
        treeGuncelle()
    End Sub

    ''' <summary>
    ''' Recolors the polylines whose TypeAlt is iletken in visible, unfrozen layers, according to
    ''' the selected scheme. Index 0 gives each one AciColor(256). Index 1 picks one of the colors
    ''' built at the top from the polyline's Etiket text, and any other index leaves colors as they
    ''' are. Errors end the pass silently, and the cursor is reset after the Try so that it is
    ''' restored even then.
    ''' </summary>
    Private Sub ToolStripRenkDuzeni_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripRenkDuzeni.SelectedIndexChanged
        Try
            Dim black As New AciColor(1.0F, 0, 0)
            Dim green As New AciColor(0, 1.0F, 0)
            Dim blue As New AciColor(0, 0, 1.0F)
            Dim yel As New AciColor(1.0F, 0, 1.0F)
            Dim marj As New AciColor(1.0F, 1.0F, 0)
            Dim cyan As New AciColor(0, 1.0F, 1.0F)
            Me.Cursor = Cursors.WaitCursor

            For Each layer1 As Layers In DocumentHost.ActiveDoc1.Layers.GetAll.Values
                If layer1.IsVisible And layer1.isFrozen = False Then
                    For Each handley As IntPtr In layer1.CollectionEntities
                        Dim ganricix As GCHandle = GCHandle.FromIntPtr(handley)
                        Dim ent2 As Entity = ganricix.Target
                        ent2.cizilebilir = 0
                        Select Case ent2.Type
                            Case ObjLib.EntityType.ePolyline
                                If ent2.TypeAlt = EntityType.iletken Then
                                    Dim p As PolyLineObj
                                    p = CType(ent2, PolyLineObj)
                                    Dim executedrutbak As String = p.Etiket

                                    ' A polyline without the Hf attribute keeps projegrubu as
                                    ' Nothing and is treated as outside the HN group.
                                    Dim projegrubu As Object = Nothing
                                    If p.Attributes.ContainsKey(Localization.UiStrings.Hf) Then
                                        projegrubu = p.Attributes.Item(Localization.UiStrings.Hf).DefaultValue
                                    End If

                                    Select Case ToolStripRenkDuzeni.SelectedIndex
                                        Case 0
                                            p._Color = New AciColor(256)

                                        Case 1
                                            ' Within the HN group the Etiket has to equal one of
                                            ' five texts exactly; an Etiket that matches none of
                                            ' them keeps its current color.
                                            If projegrubu = Localization.UiStrings.HN Then
                                                Select Case executedrutbak
                                                    Case Localization.UiStrings.BUl
                                                        p._Color = blue
                                                    Case Localization.UiStrings.BUM
                                                        p._Color = marj
                                                    Case Localization.UiStrings.BUm
                                                        p._Color = yel
                                                    Case Localization.UiStrings.BUN
                                                        p._Color = cyan
                                                    Case Localization.UiStrings.BUn
                                                        p._Color = black
                                                End Select
                                            Else
                                                ' Outside that group the bz text is removed from
                                                ' Etiket before matching. Each test uppercases the
                                                ' text and uses Contains, taken in order so the
                                                ' first hit wins: a label containing both brM and
                                                ' brm gets the color for brM.
                                                executedrutbak = executedrutbak.Replace(Localization.UiStrings.bz, Localization.UiStrings.Bx)
                                                executedrutbak = executedrutbak.Replace(Localization.UiStrings.bz, Localization.UiStrings.Bx)
                                                executedrutbak = executedrutbak.Replace(Localization.UiStrings.bz, Localization.UiStrings.Bx)
                                                executedrutbak = executedrutbak.Replace(Localization.UiStrings.bz, Localization.UiStrings.Bx)
                                                executedrutbak = executedrutbak.Replace(Localization.UiStrings.bz, Localization.UiStrings.Bx)

                                                ' Whether the uppercased text contains bDQ decides
                                                ' which of the two ordered lists applies. The lists
                                                ' share brN, brn and brO but give them different
                                                ' colors; brN, for example, is the third choice in
                                                ' the first list and the first in the second.
                                                If Not executedrutbak.ToUpper.Contains(Localization.UiStrings.bDQ) Then
                                                    If executedrutbak.ToUpper.Contains(Localization.UiStrings.brM) Then
                                                        p._Color = blue

                                                    ElseIf executedrutbak.ToUpper.Contains(Localization.UiStrings.brm) Then
                                                        p._Color = marj

                                                    ElseIf executedrutbak.ToUpper.Contains(Localization.UiStrings.brN) Then
                                                        p._Color = yel

                                                    ElseIf executedrutbak.ToUpper.Contains(Localization.UiStrings.brn) Then
                                                        p._Color = cyan

                                                    ElseIf executedrutbak.ToUpper.Contains(Localization.UiStrings.brO) Then
                                                        p._Color = black

                                                    End If

                                                Else
                                                    If executedrutbak.ToUpper.Contains(Localization.UiStrings.brN) Then
                                                        p._Color = blue

                                                    ElseIf executedrutbak.ToUpper.Contains(Localization.UiStrings.bro) Then
                                                        p._Color = marj

                                                    ElseIf executedrutbak.ToUpper.Contains(Localization.UiStrings.brn) Then
                                                        p._Color = yel

                                                    ElseIf executedrutbak.ToUpper.Contains(Localization.UiStrings.brO) Then
                                                        p._Color = cyan

                                                    ElseIf executedrutbak.ToUpper.Contains(Localization.UiStrings.brP) Then
                                                        p._Color = black

                                                    End If
                                                End If
                                            End If
                                    End Select

                                    ' The label update and regen run for every iletken polyline
                                    ' whatever the index, including indexes that change no color.
                                    p.direk_etiket_guncelle()

                                    p.regen()
                                End If
                            ' Block inserts are matched but left unchanged; only their cizilebilir
                            ' value was reset above.
                            Case ObjLib.EntityType.eBlockInsert

                        End Select
                    Next
                End If
            Next
        Catch ex As Exception
        End Try
        Me.Cursor = Cursors.Default
    End Sub

End Class
End Namespace
