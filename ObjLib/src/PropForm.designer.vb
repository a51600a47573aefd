<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PropForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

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
        Me.components = New System.ComponentModel.Container()
        Me.formPropGrid = New PropertyGridEx.PropertyGridEx()
        Me.SuspendLayout()
        '
        'formPropGrid
        '
        Me.formPropGrid.CategoryForeColor = System.Drawing.Color.Black
        Me.formPropGrid.CommandsForeColor = System.Drawing.Color.White
        Me.formPropGrid.DocCommentDescription.AutoEllipsis = True
        Me.formPropGrid.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.formPropGrid.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.formPropGrid.DocCommentDescription.Name = ""
        Me.formPropGrid.DocCommentDescription.Size = New System.Drawing.Size(274, 37)
        Me.formPropGrid.DocCommentDescription.TabIndex = 1
        Me.formPropGrid.DocCommentImage = Nothing
        '
        'formPropGrid.DocCommentTitle
        '
        Me.formPropGrid.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.formPropGrid.DocCommentTitle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.formPropGrid.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.formPropGrid.DocCommentTitle.Name = ""
        Me.formPropGrid.DocCommentTitle.Size = New System.Drawing.Size(274, 15)
        Me.formPropGrid.DocCommentTitle.TabIndex = 0
        Me.formPropGrid.DocCommentTitle.UseMnemonic = False
        Me.formPropGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.formPropGrid.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.formPropGrid.HelpForeColor = System.Drawing.Color.White
        Me.formPropGrid.HelpVisible = False
        Me.formPropGrid.LineColor = System.Drawing.Color.Silver
        Me.formPropGrid.Location = New System.Drawing.Point(0, 0)
        Me.formPropGrid.Name = "formPropGrid"
        Me.formPropGrid.Size = New System.Drawing.Size(280, 366)
        Me.formPropGrid.TabIndex = 0
        '
        'formPropGrid.ToolStrip
        '
        Me.formPropGrid.ToolStrip.AccessibleName = "Toolbar"
        Me.formPropGrid.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.formPropGrid.ToolStrip.AllowMerge = False
        Me.formPropGrid.ToolStrip.AutoSize = False
        Me.formPropGrid.ToolStrip.CanOverflow = False
        Me.formPropGrid.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.formPropGrid.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.formPropGrid.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.formPropGrid.ToolStrip.Name = ""
        Me.formPropGrid.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.formPropGrid.ToolStrip.Size = New System.Drawing.Size(280, 25)
        Me.formPropGrid.ToolStrip.TabIndex = 1
        Me.formPropGrid.ToolStrip.TabStop = True
        Me.formPropGrid.ToolStrip.Text = "Özellikler"
        Me.formPropGrid.ViewBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.formPropGrid.ViewForeColor = System.Drawing.Color.Black
        '
        'PropForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(280, 366)
        Me.Controls.Add(Me.formPropGrid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(28, 78)
        Me.Name = "formProperty"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = ""
        Me.Text = "Özellikler"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents formPropGrid As PropertyGridEx.PropertyGridEx
End Class
