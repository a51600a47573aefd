' Stand-in for the MBTreeViewExplorer control, which no package registry serves. Only the members that
' the program calls are here: a tree of the real folders and files, loaded as folders are opened; picking
' a file sets SelectedFile and raises FileChanged and AfterSelectNew with the file's path.
Imports System.IO

Namespace MBTreeViewExplorer

    ''' <summary>
    ''' A file or folder picked in the tree.
    ''' </summary>
    Public Class ShellItem
        Private ReadOnly _path As String

        Public Sub New()
            _path = ""
        End Sub

        Public Sub New(ByVal path As String)
            _path = If(path, "")
        End Sub

        ''' <summary>
        ''' Full path of the item; empty for an item not taken from the tree.
        ''' </summary>
        Public ReadOnly Property Path As String
            Get
                Return _path
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return _path
        End Function
    End Class

    ''' <summary>
    ''' Folder and file tree. The roots are the ready drives on Windows, else the file system root and
    ''' the user's home folder.
    ''' </summary>
    Public Class TreeViewExplorer
        Inherits UserControl

        ''' <summary>Raised with the picked file's path, before AfterSelectNew.</summary>
        Public Event FileChanged(ByVal FilepathAndKind As String)
        ''' <summary>Raised with the picked file's path.</summary>
        Public Event AfterSelectNew(ByVal FilePath As String)

        Private Const Placeholder As String = "…"
        Private ReadOnly _tree As New TreeView()
        Private _selected As New ShellItem()

        Public Sub New()
            _tree.Dock = DockStyle.Fill
            _tree.HideSelection = False
            Controls.Add(_tree)
            AddHandler _tree.BeforeExpand, AddressOf OnBeforeExpand
            AddHandler _tree.AfterSelect, AddressOf OnAfterSelect
            AddRoots()
        End Sub

        ''' <summary>
        ''' The file last picked in the tree.
        ''' </summary>
        <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property SelectedFile As ShellItem
            Get
                Return _selected
            End Get
            Set(ByVal value As ShellItem)
                _selected = If(value, New ShellItem())
            End Set
        End Property

        Public Overrides Property BackColor As Color
            Get
                Return MyBase.BackColor
            End Get
            Set(ByVal value As Color)
                MyBase.BackColor = value
                _tree.BackColor = value
            End Set
        End Property

        Public Overrides Property ForeColor As Color
            Get
                Return MyBase.ForeColor
            End Get
            Set(ByVal value As Color)
                MyBase.ForeColor = value
                _tree.ForeColor = value
            End Set
        End Property

        Private Sub AddRoots()
            Dim roots As New List(Of String)
            If Path.DirectorySeparatorChar = "\"c Then
                For Each d As DriveInfo In DriveInfo.GetDrives()
                    If d.IsReady Then roots.Add(d.RootDirectory.FullName)
                Next
            Else
                roots.Add(Path.GetPathRoot(Path.GetTempPath()))
                Dim home As String = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
                If home <> "" AndAlso Directory.Exists(home) Then roots.Add(home)
            End If
            For Each r As String In roots
                _tree.Nodes.Add(FolderNode(r, r))
            Next
        End Sub

        Private Shared Function FolderNode(ByVal text As String, ByVal fullPath As String) As TreeNode
            Dim n As New TreeNode(text)
            n.Tag = New DirectoryInfo(fullPath)
            n.Nodes.Add(Placeholder)
            Return n
        End Function

        ''' <summary>
        ''' Fills a folder the first time it opens: subfolders, then files, each sorted by name.
        ''' Folders that can't be read stay empty.
        ''' </summary>
        Private Sub OnBeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs)
            Dim dir As DirectoryInfo = TryCast(e.Node.Tag, DirectoryInfo)
            If dir Is Nothing OrElse e.Node.Nodes.Count <> 1 OrElse e.Node.Nodes(0).Tag IsNot Nothing Then Return
            _tree.BeginUpdate()
            e.Node.Nodes.Clear()
            Try
                For Each d As DirectoryInfo In dir.GetDirectories().OrderBy(Function(x) x.Name, StringComparer.OrdinalIgnoreCase)
                    If (d.Attributes And FileAttributes.Hidden) = 0 AndAlso Not d.Name.StartsWith(".") Then
                        e.Node.Nodes.Add(FolderNode(d.Name, d.FullName))
                    End If
                Next
                For Each f As FileInfo In dir.GetFiles().OrderBy(Function(x) x.Name, StringComparer.OrdinalIgnoreCase)
                    If (f.Attributes And FileAttributes.Hidden) = 0 AndAlso Not f.Name.StartsWith(".") Then
                        Dim n As New TreeNode(f.Name)
                        n.Tag = f
                        e.Node.Nodes.Add(n)
                    End If
                Next
            Catch ex As UnauthorizedAccessException
            Catch ex As IOException
            End Try
            _tree.EndUpdate()
        End Sub

        Private Sub OnAfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs)
            Dim f As FileInfo = TryCast(e.Node.Tag, FileInfo)
            If f Is Nothing Then Return
            _selected = New ShellItem(f.FullName)
            RaiseEvent FileChanged(f.FullName)
            RaiseEvent AfterSelectNew(f.FullName)
        End Sub
    End Class

End Namespace
