Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SembolBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SembolBox))
        Me.SymbolImages = New System.Windows.Forms.ImageList(Me.components)
        Me.SymbolToolStrip = New System.Windows.Forms.ToolStrip
        Me.SymbolButton = New System.Windows.Forms.ToolStripButton
        Me.SymbolToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'SymbolImages
        '
        Me.SymbolImages.ImageStream = CType(resources.GetObject(Localization.UiStrings.baI()), System.Windows.Forms.ImageListStreamer)
        Me.SymbolImages.TransparentColor = System.Drawing.Color.Transparent
        Me.SymbolImages.Images.SetKeyName(0, Localization.UiStrings.gI())
        Me.SymbolImages.Images.SetKeyName(1, Localization.UiStrings.bai())
        Me.SymbolImages.Images.SetKeyName(2, Localization.UiStrings.gj())
        Me.SymbolImages.Images.SetKeyName(3, Localization.UiStrings.baJ())
        Me.SymbolImages.Images.SetKeyName(4, Localization.UiStrings.BM())
        Me.SymbolImages.Images.SetKeyName(5, Localization.UiStrings.BP())
        Me.SymbolImages.Images.SetKeyName(6, Localization.UiStrings.aD())
        Me.SymbolImages.Images.SetKeyName(7, Localization.UiStrings.o())
        Me.SymbolImages.Images.SetKeyName(8, Localization.UiStrings.aI())
        Me.SymbolImages.Images.SetKeyName(9, Localization.UiStrings.baj())
        Me.SymbolImages.Images.SetKeyName(10, Localization.UiStrings.baK())
        Me.SymbolImages.Images.SetKeyName(11, Localization.UiStrings.bak())
        Me.SymbolImages.Images.SetKeyName(12, Localization.UiStrings.baL())
        Me.SymbolImages.Images.SetKeyName(13, Localization.UiStrings.bal())
        Me.SymbolImages.Images.SetKeyName(14, Localization.UiStrings.baM())
        Me.SymbolImages.Images.SetKeyName(15, Localization.UiStrings.bam())
        '
        'SymbolToolStrip
        '
        Me.SymbolToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SymbolButton})
        Me.SymbolToolStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.SymbolToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.SymbolToolStrip.Name = Localization.UiStrings.baN()
        Me.SymbolToolStrip.Size = New System.Drawing.Size(265, 23)
        Me.SymbolToolStrip.TabIndex = 0
        Me.SymbolToolStrip.Text = Localization.UiStrings.ban()
        '
        'SymbolButton
        '
        Me.SymbolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SymbolButton.Image = CType(resources.GetObject(Localization.UiStrings.baO()), System.Drawing.Image)
        Me.SymbolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SymbolButton.Name = Localization.UiStrings.bao()
        Me.SymbolButton.Size = New System.Drawing.Size(23, 20)
        Me.SymbolButton.Text = Localization.UiStrings.bao()
        '
        'SembolBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(265, 292)
        Me.Controls.Add(Me.SymbolToolStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = Localization.UiStrings.baP()
        Me.Text = Localization.UiStrings.baP()
        Me.SymbolToolStrip.ResumeLayout(False)
        Me.SymbolToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SymbolImages As System.Windows.Forms.ImageList
    Friend WithEvents SymbolToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents SymbolButton As System.Windows.Forms.ToolStripButton
End Class
End Namespace
