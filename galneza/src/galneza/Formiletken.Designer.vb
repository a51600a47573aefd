Namespace galneza
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Formiletken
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Formiletken))
        Me.OkButton = New System.Windows.Forms.Button()
        Me.TemplateTree = New System.Windows.Forms.TreeView()
        Me.SearchBox = New System.Windows.Forms.TextBox()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.TopPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'OkButton
        '
        Me.OkButton.Enabled = False
        Me.OkButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.OkButton.Image = CType(resources.GetObject("ButtonOK.Image"), System.Drawing.Image)
        Me.OkButton.Location = New System.Drawing.Point(66, 3)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(67, 26)
        Me.OkButton.TabIndex = 3
        Me.OkButton.Text = "Tamam"
        Me.OkButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'TemplateTree
        '
        Me.TemplateTree.BackColor = System.Drawing.Color.Ivory
        Me.TemplateTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TemplateTree.ForeColor = System.Drawing.Color.Black
        Me.TemplateTree.Location = New System.Drawing.Point(0, 19)
        Me.TemplateTree.Name = "TemplateTree"
        Me.TemplateTree.Size = New System.Drawing.Size(339, 394)
        Me.TemplateTree.TabIndex = 24
        '
        'SearchBox
        '
        Me.SearchBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchBox.Location = New System.Drawing.Point(0, 0)
        Me.SearchBox.Name = "SearchBox"
        Me.SearchBox.Size = New System.Drawing.Size(339, 20)
        Me.SearchBox.TabIndex = 25
        '
        'TopPanel
        '
        Me.TopPanel.Controls.Add(Me.SearchBox)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(339, 19)
        Me.TopPanel.TabIndex = 32
        '
        'CancelBtn
        '
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Image = Global.App.Drawing.ImageResources.cancel
        Me.CancelBtn.Location = New System.Drawing.Point(6, 3)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(54, 26)
        Me.CancelBtn.TabIndex = 28
        Me.CancelBtn.Text = "İptal"
        Me.CancelBtn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.CancelBtn)
        Me.BottomPanel.Controls.Add(Me.OkButton)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 413)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(339, 36)
        Me.BottomPanel.TabIndex = 33
        '
        'Formiletken
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(339, 449)
        Me.Controls.Add(Me.TemplateTree)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.TopPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(355, 230)
        Me.Name = "Formiletken"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Malzeme Seçimi"
        Me.TopPanel.ResumeLayout(False)
        Me.TopPanel.PerformLayout()
        Me.BottomPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents OkButton As Button
    Friend WithEvents TemplateTree As TreeView
    Friend WithEvents SearchBox As TextBox
    Friend WithEvents TopPanel As Panel
    Friend WithEvents CancelBtn As Button
    Friend WithEvents BottomPanel As Panel
End Class
End Namespace
