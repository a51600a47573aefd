<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDesignCenter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim TreeView1 As MBTreeViewExplorer.ShellItem = New MBTreeViewExplorer.ShellItem
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TreeViewExplorer3 = New MBTreeViewExplorer.TreeViewExplorer
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.SimpleOpenGlControl1 = New OpenTK.GLControl
        Me.BlockInsertImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BlocksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeViewExplorer3)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ListView1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.SimpleOpenGlControl1)
        Me.SplitContainer1.Size = New System.Drawing.Size(551, 411)
        Me.SplitContainer1.SplitterDistance = 313
        Me.SplitContainer1.TabIndex = 1
        '
        'TreeViewExplorer3
        '
        Me.TreeViewExplorer3.BackColor = System.Drawing.Color.White
        Me.TreeViewExplorer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewExplorer3.ForeColor = System.Drawing.Color.Black
        Me.TreeViewExplorer3.Location = New System.Drawing.Point(0, 0)
        Me.TreeViewExplorer3.Name = "TreeViewExplorer3"
        Me.TreeViewExplorer3.SelectedFile = TreeView1
        Me.TreeViewExplorer3.Size = New System.Drawing.Size(313, 411)
        Me.TreeViewExplorer3.TabIndex = 0
        '
        'ListView1
        '
        Me.ListView1.BackColor = System.Drawing.Color.Black
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.ForeColor = System.Drawing.Color.White
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(0, 0)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(234, 411)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'SimpleOpenGlControl1
        '
        Me.SimpleOpenGlControl1.BackColor = System.Drawing.Color.Black
        Me.SimpleOpenGlControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SimpleOpenGlControl1.Location = New System.Drawing.Point(162, 55)
        Me.SimpleOpenGlControl1.Name = "SimpleOpenGlControl1"
        Me.SimpleOpenGlControl1.Size = New System.Drawing.Size(60, 52)
        Me.SimpleOpenGlControl1.TabIndex = 21
        Me.SimpleOpenGlControl1.VSync = False
        '
        'BlockInsertImageList
        '
        Me.BlockInsertImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.BlockInsertImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.BlockInsertImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BlocksToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(141, 26)
        '
        'BlocksToolStripMenuItem
        '
        Me.BlocksToolStripMenuItem.Name = "BlocksToolStripMenuItem"
        Me.BlocksToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.BlocksToolStripMenuItem.Text = "BlocksToolStripMenuItem"
        '
        'FormDesignCenter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(551, 411)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "FormDesignCenter"
        Me.Text = "DesignCenter"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents TreeViewExplorer3 As MBTreeViewExplorer.TreeViewExplorer
    Friend WithEvents SimpleOpenGlControl1 As OpenTK.GLControl
    Friend WithEvents BlockInsertImageList As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BlocksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
