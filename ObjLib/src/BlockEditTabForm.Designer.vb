<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlockEditTabForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlockEditTabForm))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabBlockEdit = New System.Windows.Forms.TabPage()
        Me.ToolStripBlockEdit = New System.Windows.Forms.ToolStrip()
        Me.BlockEditClose = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1.SuspendLayout()
        Me.TabBlockEdit.SuspendLayout()
        Me.ToolStripBlockEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabBlockEdit)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(889, 123)
        Me.TabControl1.TabIndex = 1
        '
        'TabBlockEdit
        '
        Me.TabBlockEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TabBlockEdit.Controls.Add(Me.ToolStripBlockEdit)
        Me.TabBlockEdit.ForeColor = System.Drawing.Color.White
        Me.TabBlockEdit.Location = New System.Drawing.Point(4, 22)
        Me.TabBlockEdit.Name = "TabBlockEdit"
        Me.TabBlockEdit.Size = New System.Drawing.Size(881, 97)
        Me.TabBlockEdit.TabIndex = 3
        Me.TabBlockEdit.Text = "Block Edit"
        '
        'ToolStripBlockEdit
        '
        Me.ToolStripBlockEdit.AutoSize = False
        Me.ToolStripBlockEdit.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripBlockEdit.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripBlockEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BlockEditClose})
        Me.ToolStripBlockEdit.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStripBlockEdit.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripBlockEdit.Name = "ToolStripBlockEdit"
        Me.ToolStripBlockEdit.Size = New System.Drawing.Size(881, 97)
        Me.ToolStripBlockEdit.TabIndex = 0
        Me.ToolStripBlockEdit.Text = "ToolStripBlockEdit"
        '
        'BlockEditClose
        '
        Me.BlockEditClose.AutoSize = False
        Me.BlockEditClose.Image = CType(resources.GetObject("BlockEditClose.Image"), System.Drawing.Image)
        Me.BlockEditClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BlockEditClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BlockEditClose.Margin = New System.Windows.Forms.Padding(5, 3, 0, 2)
        Me.BlockEditClose.Name = "BlockEditClose"
        Me.BlockEditClose.Size = New System.Drawing.Size(110, 85)
        Me.BlockEditClose.Text = "Save and Close"
        Me.BlockEditClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BlockEditTabForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(889, 122)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "BlockEditTabForm"
        Me.Text = "BlockEditTabForm"
        Me.TabControl1.ResumeLayout(False)
        Me.TabBlockEdit.ResumeLayout(False)
        Me.ToolStripBlockEdit.ResumeLayout(False)
        Me.ToolStripBlockEdit.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents TabControl1 As System.Windows.Forms.TabControl
    Public WithEvents TabBlockEdit As System.Windows.Forms.TabPage
    Friend WithEvents ToolStripBlockEdit As System.Windows.Forms.ToolStrip
    Friend WithEvents BlockEditClose As System.Windows.Forms.ToolStripButton
End Class
