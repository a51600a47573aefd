Namespace galneza
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSalt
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
        Me.SymbolTree = New System.Windows.Forms.TreeView
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.LayerLabel = New System.Windows.Forms.ToolStripLabel
        Me.TargetCombo = New System.Windows.Forms.ToolStripComboBox
        Me.UpdateButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'SymbolTree
        '
        Me.SymbolTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SymbolTree.Location = New System.Drawing.Point(0, 35)
        Me.SymbolTree.Name = App2.AttributeKeys.aW
        Me.SymbolTree.Size = New System.Drawing.Size(357, 357)
        Me.SymbolTree.TabIndex = 3
        '
        'ToolStrip
        '
        Me.ToolStrip.AutoSize = False
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LayerLabel, Me.TargetCombo, Me.UpdateButton})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = App2.AttributeKeys.EM
        Me.ToolStrip.Size = New System.Drawing.Size(357, 35)
        Me.ToolStrip.TabIndex = 9
        Me.ToolStrip.Text = App2.AttributeKeys.EM
        '
        'LayerLabel
        '
        Me.LayerLabel.Name = App2.AttributeKeys.eV
        Me.LayerLabel.Size = New System.Drawing.Size(34, 32)
        Me.LayerLabel.Text = App2.AttributeKeys.ev
        '
        'TargetCombo
        '
        Me.TargetCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TargetCombo.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.TargetCombo.Items.AddRange(New Object() {App2.AttributeKeys.eW, App2.AttributeKeys.ew, App2.AttributeKeys.eX})
        Me.TargetCombo.Name = App2.AttributeKeys.ex
        Me.TargetCombo.Size = New System.Drawing.Size(121, 35)
        '
        'UpdateButton
        '
        Me.UpdateButton.Enabled = False
        Me.UpdateButton.Image = CType(Global.App.Drawing.ImageResources.r(), System.Drawing.Image)
        Me.UpdateButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UpdateButton.Name = App2.AttributeKeys.eY
        Me.UpdateButton.Size = New System.Drawing.Size(73, 32)
        Me.UpdateButton.Text = App2.AttributeKeys.ey
        '
        'FormSalt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(357, 392)
        Me.Controls.Add(Me.SymbolTree)
        Me.Controls.Add(Me.ToolStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = App2.AttributeKeys.eZ
        Me.Text = App2.AttributeKeys.ez
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SymbolTree As System.Windows.Forms.TreeView
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents LayerLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TargetCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents UpdateButton As System.Windows.Forms.ToolStripButton
End Class
End Namespace
