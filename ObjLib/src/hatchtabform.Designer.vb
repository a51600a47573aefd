<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HatchTabForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HatchTabForm))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabHatch = New System.Windows.Forms.TabPage()
        Me.ToolHatchButtonAdditional = New System.Windows.Forms.Button()
        Me.ToolHatchListViewPicture = New System.Windows.Forms.ListView()
        Me.ToolHatchListView1 = New System.Windows.Forms.ListView()
        Me.ToolHatchToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolHatchButtonPick = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolHatchSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolHatchLabelAngel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolHatchLabelScale = New System.Windows.Forms.ToolStripLabel()
        Me.ToolHatchHatchAngle = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolHatchHatchPattern = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolHatchHatchScale = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolHatchSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonClose = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1.SuspendLayout()
        Me.TabHatch.SuspendLayout()
        Me.ToolHatchToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabHatch)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1174, 125)
        Me.TabControl1.TabIndex = 0
        '
        'TabHatch
        '
        Me.TabHatch.BackColor = System.Drawing.SystemColors.Control
        Me.TabHatch.Controls.Add(Me.ToolHatchButtonAdditional)
        Me.TabHatch.Controls.Add(Me.ToolHatchListViewPicture)
        Me.TabHatch.Controls.Add(Me.ToolHatchListView1)
        Me.TabHatch.Controls.Add(Me.ToolHatchToolStrip)
        Me.TabHatch.Location = New System.Drawing.Point(4, 22)
        Me.TabHatch.Name = "TabHatch"
        Me.TabHatch.Size = New System.Drawing.Size(1166, 99)
        Me.TabHatch.TabIndex = 3
        Me.TabHatch.Text = "Hatch"
        '
        'ToolHatchButtonAdditional
        '
        Me.ToolHatchButtonAdditional.BackColor = System.Drawing.Color.White
        Me.ToolHatchButtonAdditional.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ToolHatchButtonAdditional.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToolHatchButtonAdditional.Image = CType(resources.GetObject("ToolHatchButtonAdditional.Image"), System.Drawing.Image)
        Me.ToolHatchButtonAdditional.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolHatchButtonAdditional.Location = New System.Drawing.Point(429, 74)
        Me.ToolHatchButtonAdditional.Name = "ToolHatchButtonAdditional"
        Me.ToolHatchButtonAdditional.Size = New System.Drawing.Size(18, 17)
        Me.ToolHatchButtonAdditional.TabIndex = 2
        Me.ToolHatchButtonAdditional.UseVisualStyleBackColor = False
        '
        'ToolHatchListViewPicture
        '
        Me.ToolHatchListViewPicture.BackColor = System.Drawing.Color.White
        Me.ToolHatchListViewPicture.ForeColor = System.Drawing.Color.Black
        Me.ToolHatchListViewPicture.HideSelection = False
        Me.ToolHatchListViewPicture.Location = New System.Drawing.Point(720, 3)
        Me.ToolHatchListViewPicture.Name = "ToolHatchListViewPicture"
        Me.ToolHatchListViewPicture.Size = New System.Drawing.Size(251, 72)
        Me.ToolHatchListViewPicture.TabIndex = 1
        Me.ToolHatchListViewPicture.TileSize = New System.Drawing.Size(36, 36)
        Me.ToolHatchListViewPicture.UseCompatibleStateImageBehavior = False
        Me.ToolHatchListViewPicture.View = System.Windows.Forms.View.Tile
        Me.ToolHatchListViewPicture.Visible = False
        '
        'ToolHatchListView1
        '
        Me.ToolHatchListView1.BackColor = System.Drawing.Color.White
        Me.ToolHatchListView1.ForeColor = System.Drawing.Color.Black
        Me.ToolHatchListView1.HideSelection = False
        Me.ToolHatchListView1.Location = New System.Drawing.Point(100, 5)
        Me.ToolHatchListView1.Name = "ToolHatchListView1"
        Me.ToolHatchListView1.Size = New System.Drawing.Size(276, 70)
        Me.ToolHatchListView1.TabIndex = 1
        Me.ToolHatchListView1.TileSize = New System.Drawing.Size(24, 24)
        Me.ToolHatchListView1.UseCompatibleStateImageBehavior = False
        '
        'ToolHatchToolStrip
        '
        Me.ToolHatchToolStrip.AutoSize = False
        Me.ToolHatchToolStrip.BackColor = System.Drawing.SystemColors.Control
        Me.ToolHatchToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolHatchToolStrip.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.ToolHatchToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolHatchToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolHatchButtonPick, Me.ToolStripSeparator1, Me.ToolHatchSeparator3, Me.ToolHatchLabelAngel, Me.ToolStripLabel1, Me.ToolHatchLabelScale, Me.ToolHatchHatchAngle, Me.ToolHatchHatchPattern, Me.ToolHatchHatchScale, Me.ToolHatchSeparator4, Me.ToolStripButtonClose})
        Me.ToolHatchToolStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolHatchToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolHatchToolStrip.Name = "ToolHatchToolStrip"
        Me.ToolHatchToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolHatchToolStrip.Size = New System.Drawing.Size(1166, 99)
        Me.ToolHatchToolStrip.TabIndex = 0
        Me.ToolHatchToolStrip.Text = "BarPattern"
        '
        'ToolHatchButtonPick
        '
        Me.ToolHatchButtonPick.AutoSize = False
        Me.ToolHatchButtonPick.ForeColor = System.Drawing.Color.Black
        Me.ToolHatchButtonPick.Image = CType(resources.GetObject("ToolHatchButtonPick.Image"), System.Drawing.Image)
        Me.ToolHatchButtonPick.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolHatchButtonPick.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolHatchButtonPick.Margin = New System.Windows.Forms.Padding(5, 5, 0, 2)
        Me.ToolHatchButtonPick.Name = "ToolHatchButtonPick"
        Me.ToolHatchButtonPick.Size = New System.Drawing.Size(85, 70)
        Me.ToolHatchButtonPick.Text = "Seç"
        Me.ToolHatchButtonPick.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AutoSize = False
        Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 99)
        '
        'ToolHatchSeparator3
        '
        Me.ToolHatchSeparator3.AutoSize = False
        Me.ToolHatchSeparator3.Margin = New System.Windows.Forms.Padding(280, 0, 0, 0)
        Me.ToolHatchSeparator3.Name = "ToolHatchSeparator3"
        Me.ToolHatchSeparator3.Size = New System.Drawing.Size(6, 99)
        '
        'ToolHatchLabelAngel
        '
        Me.ToolHatchLabelAngel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolHatchLabelAngel.ForeColor = System.Drawing.Color.White
        Me.ToolHatchLabelAngel.Image = CType(resources.GetObject("ToolHatchLabelAngel.Image"), System.Drawing.Image)
        Me.ToolHatchLabelAngel.Margin = New System.Windows.Forms.Padding(5, 8, 0, 2)
        Me.ToolHatchLabelAngel.Name = "ToolHatchLabelAngel"
        Me.ToolHatchLabelAngel.Size = New System.Drawing.Size(16, 16)
        Me.ToolHatchLabelAngel.Text = "ToolStripLabel8"
        Me.ToolHatchLabelAngel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripLabel1.ForeColor = System.Drawing.Color.White
        Me.ToolStripLabel1.Image = CType(resources.GetObject("ToolStripLabel1.Image"), System.Drawing.Image)
        Me.ToolStripLabel1.Margin = New System.Windows.Forms.Padding(-16, 55, 0, 2)
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(16, 16)
        Me.ToolStripLabel1.Text = "ToolStripLabel9"
        Me.ToolStripLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolHatchLabelScale
        '
        Me.ToolHatchLabelScale.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolHatchLabelScale.ForeColor = System.Drawing.Color.White
        Me.ToolHatchLabelScale.Image = CType(resources.GetObject("ToolHatchLabelScale.Image"), System.Drawing.Image)
        Me.ToolHatchLabelScale.Margin = New System.Windows.Forms.Padding(-16, 30, 0, 2)
        Me.ToolHatchLabelScale.Name = "ToolHatchLabelScale"
        Me.ToolHatchLabelScale.Size = New System.Drawing.Size(16, 16)
        Me.ToolHatchLabelScale.Text = "ToolStripLabel9"
        Me.ToolHatchLabelScale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolHatchHatchAngle
        '
        Me.ToolHatchHatchAngle.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolHatchHatchAngle.AutoSize = False
        Me.ToolHatchHatchAngle.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ToolHatchHatchAngle.Items.AddRange(New Object() {"0", "5", "10", "15", "20", "25", "30", "35", "40"})
        Me.ToolHatchHatchAngle.Margin = New System.Windows.Forms.Padding(5, 5, 1, 0)
        Me.ToolHatchHatchAngle.Name = "ToolHatchHatchAngle"
        Me.ToolHatchHatchAngle.Size = New System.Drawing.Size(120, 23)
        Me.ToolHatchHatchAngle.Text = "0"
        '
        'ToolHatchHatchPattern
        '
        Me.ToolHatchHatchPattern.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolHatchHatchPattern.AutoSize = False
        Me.ToolHatchHatchPattern.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolHatchHatchPattern.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ToolHatchHatchPattern.Margin = New System.Windows.Forms.Padding(-121, 51, 1, 0)
        Me.ToolHatchHatchPattern.Name = "ToolHatchHatchPattern"
        Me.ToolHatchHatchPattern.Size = New System.Drawing.Size(120, 23)
        '
        'ToolHatchHatchScale
        '
        Me.ToolHatchHatchScale.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolHatchHatchScale.AutoSize = False
        Me.ToolHatchHatchScale.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ToolHatchHatchScale.Margin = New System.Windows.Forms.Padding(-121, 28, 1, 0)
        Me.ToolHatchHatchScale.Name = "ToolHatchHatchScale"
        Me.ToolHatchHatchScale.Size = New System.Drawing.Size(120, 23)
        '
        'ToolHatchSeparator4
        '
        Me.ToolHatchSeparator4.AutoSize = False
        Me.ToolHatchSeparator4.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ToolHatchSeparator4.Name = "ToolHatchSeparator4"
        Me.ToolHatchSeparator4.Size = New System.Drawing.Size(6, 99)
        '
        'ToolStripButtonClose
        '
        Me.ToolStripButtonClose.AutoSize = False
        Me.ToolStripButtonClose.ForeColor = System.Drawing.Color.Black
        Me.ToolStripButtonClose.Image = CType(resources.GetObject("ToolStripButtonClose.Image"), System.Drawing.Image)
        Me.ToolStripButtonClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonClose.Margin = New System.Windows.Forms.Padding(5, 5, 0, 2)
        Me.ToolStripButtonClose.Name = "ToolStripButtonClose"
        Me.ToolStripButtonClose.Size = New System.Drawing.Size(85, 70)
        Me.ToolStripButtonClose.Text = "Kapat"
        Me.ToolStripButtonClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'HatchTabForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1174, 246)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Name = "HatchTabForm"
        Me.Text = "HatchTabForm"
        Me.TabControl1.ResumeLayout(False)
        Me.TabHatch.ResumeLayout(False)
        Me.ToolHatchToolStrip.ResumeLayout(False)
        Me.ToolHatchToolStrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Public WithEvents TabHatch As System.Windows.Forms.TabPage
    Friend WithEvents ToolHatchListView1 As System.Windows.Forms.ListView
    Friend WithEvents ToolHatchListViewPicture As System.Windows.Forms.ListView
    Friend WithEvents ToolHatchButtonAdditional As System.Windows.Forms.Button
    Friend WithEvents ToolHatchToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolHatchButtonPick As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolHatchSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolHatchLabelAngel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolHatchLabelScale As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolHatchHatchAngle As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolHatchHatchScale As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolHatchSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolHatchHatchPattern As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
