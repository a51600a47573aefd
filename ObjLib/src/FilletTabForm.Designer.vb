<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FilletTabForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FilletTabForm))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabFillet = New System.Windows.Forms.TabPage()
        Me.LabelMultiple = New System.Windows.Forms.Label()
        Me.LabelRadius = New System.Windows.Forms.Label()
        Me.Labelmode = New System.Windows.Forms.Label()
        Me.FilletCheckMultiple = New System.Windows.Forms.CheckBox()
        Me.ToolStripFillet = New System.Windows.Forms.ToolStrip()
        Me.ButtonTrim = New System.Windows.Forms.ToolStripButton()
        Me.ButtonNoTrim = New System.Windows.Forms.ToolStripButton()
        Me.ButtonPolyline = New System.Windows.Forms.ToolStripButton()
        Me.FilletSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabelRadius = New System.Windows.Forms.ToolStripLabel()
        Me.FilletTextRadius = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.FilletClose = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1.SuspendLayout()
        Me.TabFillet.SuspendLayout()
        Me.ToolStripFillet.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabFillet)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(800, 123)
        Me.TabControl1.TabIndex = 0
        '
        'TabFillet
        '
        Me.TabFillet.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TabFillet.Controls.Add(Me.LabelMultiple)
        Me.TabFillet.Controls.Add(Me.LabelRadius)
        Me.TabFillet.Controls.Add(Me.Labelmode)
        Me.TabFillet.Controls.Add(Me.FilletCheckMultiple)
        Me.TabFillet.Controls.Add(Me.ToolStripFillet)
        Me.TabFillet.ForeColor = System.Drawing.Color.White
        Me.TabFillet.Location = New System.Drawing.Point(4, 22)
        Me.TabFillet.Name = "TabFillet"
        Me.TabFillet.Size = New System.Drawing.Size(792, 97)
        Me.TabFillet.TabIndex = 3
        Me.TabFillet.Text = " Fillet "
        '
        'LabelMultiple
        '
        Me.LabelMultiple.BackColor = System.Drawing.Color.Silver
        Me.LabelMultiple.ForeColor = System.Drawing.Color.Black
        Me.LabelMultiple.Location = New System.Drawing.Point(339, 79)
        Me.LabelMultiple.Name = "LabelMultiple"
        Me.LabelMultiple.Size = New System.Drawing.Size(112, 18)
        Me.LabelMultiple.TabIndex = 10
        Me.LabelMultiple.Text = "Multiple"
        Me.LabelMultiple.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelRadius
        '
        Me.LabelRadius.BackColor = System.Drawing.Color.Silver
        Me.LabelRadius.ForeColor = System.Drawing.Color.Black
        Me.LabelRadius.Location = New System.Drawing.Point(211, 79)
        Me.LabelRadius.Name = "LabelRadius"
        Me.LabelRadius.Size = New System.Drawing.Size(124, 18)
        Me.LabelRadius.TabIndex = 9
        Me.LabelRadius.Text = "Fillet"
        Me.LabelRadius.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Labelmode
        '
        Me.Labelmode.BackColor = System.Drawing.Color.Silver
        Me.Labelmode.ForeColor = System.Drawing.Color.Black
        Me.Labelmode.Location = New System.Drawing.Point(3, 79)
        Me.Labelmode.Name = "Labelmode"
        Me.Labelmode.Size = New System.Drawing.Size(202, 18)
        Me.Labelmode.TabIndex = 8
        Me.Labelmode.Text = "Mode"
        Me.Labelmode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FilletCheckMultiple
        '
        Me.FilletCheckMultiple.AutoSize = True
        Me.FilletCheckMultiple.BackColor = System.Drawing.SystemColors.Control
        Me.FilletCheckMultiple.ForeColor = System.Drawing.Color.Black
        Me.FilletCheckMultiple.Location = New System.Drawing.Point(364, 36)
        Me.FilletCheckMultiple.Name = "FilletCheckMultiple"
        Me.FilletCheckMultiple.Size = New System.Drawing.Size(62, 17)
        Me.FilletCheckMultiple.TabIndex = 6
        Me.FilletCheckMultiple.Text = "Multiple"
        Me.FilletCheckMultiple.UseVisualStyleBackColor = False
        '
        'ToolStripFillet
        '
        Me.ToolStripFillet.AutoSize = False
        Me.ToolStripFillet.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripFillet.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripFillet.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonTrim, Me.ButtonNoTrim, Me.ButtonPolyline, Me.FilletSep1, Me.ToolStripLabelRadius, Me.FilletTextRadius, Me.ToolStripSeparator2, Me.ToolStripLabel2, Me.ToolStripSeparator1, Me.FilletClose})
        Me.ToolStripFillet.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStripFillet.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripFillet.Name = "ToolStripFillet"
        Me.ToolStripFillet.Size = New System.Drawing.Size(792, 97)
        Me.ToolStripFillet.TabIndex = 0
        Me.ToolStripFillet.Text = "ToolStrip1"
        '
        'ButtonTrim
        '
        Me.ButtonTrim.AutoSize = False
        Me.ButtonTrim.BackColor = System.Drawing.Color.Transparent
        Me.ButtonTrim.ForeColor = System.Drawing.Color.Black
        Me.ButtonTrim.Image = CType(resources.GetObject("ButtonTrim.Image"), System.Drawing.Image)
        Me.ButtonTrim.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonTrim.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonTrim.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonTrim.Margin = New System.Windows.Forms.Padding(5, 3, 0, 2)
        Me.ButtonTrim.Name = "ButtonTrim"
        Me.ButtonTrim.Size = New System.Drawing.Size(60, 70)
        Me.ButtonTrim.Text = "None"
        Me.ButtonTrim.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ButtonNoTrim
        '
        Me.ButtonNoTrim.AutoSize = False
        Me.ButtonNoTrim.ForeColor = System.Drawing.Color.Black
        Me.ButtonNoTrim.Image = CType(resources.GetObject("ButtonNoTrim.Image"), System.Drawing.Image)
        Me.ButtonNoTrim.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonNoTrim.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonNoTrim.Margin = New System.Windows.Forms.Padding(2, 3, 0, 2)
        Me.ButtonNoTrim.Name = "ButtonNoTrim"
        Me.ButtonNoTrim.Size = New System.Drawing.Size(70, 70)
        Me.ButtonNoTrim.Text = "No Trim"
        Me.ButtonNoTrim.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ButtonPolyline
        '
        Me.ButtonPolyline.AutoSize = False
        Me.ButtonPolyline.ForeColor = System.Drawing.Color.Black
        Me.ButtonPolyline.Image = CType(resources.GetObject("ButtonPolyline.Image"), System.Drawing.Image)
        Me.ButtonPolyline.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonPolyline.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonPolyline.Margin = New System.Windows.Forms.Padding(2, 3, 0, 2)
        Me.ButtonPolyline.Name = "ButtonPolyline"
        Me.ButtonPolyline.Size = New System.Drawing.Size(60, 70)
        Me.ButtonPolyline.Text = "Polyline"
        Me.ButtonPolyline.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'FilletSep1
        '
        Me.FilletSep1.AutoSize = False
        Me.FilletSep1.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.FilletSep1.Name = "FilletSep1"
        Me.FilletSep1.Size = New System.Drawing.Size(6, 97)
        '
        'ToolStripLabelRadius
        '
        Me.ToolStripLabelRadius.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabelRadius.Margin = New System.Windows.Forms.Padding(2, 32, 0, 2)
        Me.ToolStripLabelRadius.Name = "ToolStripLabelRadius"
        Me.ToolStripLabelRadius.Size = New System.Drawing.Size(45, 15)
        Me.ToolStripLabelRadius.Text = "Radius"
        '
        'FilletTextRadius
        '
        Me.FilletTextRadius.AutoSize = False
        Me.FilletTextRadius.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FilletTextRadius.Font = New System.Drawing.Font("Comic Sans MS", 9.0!)
        Me.FilletTextRadius.Margin = New System.Windows.Forms.Padding(5, 30, 1, 0)
        Me.FilletTextRadius.Name = "FilletTextRadius"
        Me.FilletTextRadius.Size = New System.Drawing.Size(70, 23)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.AutoSize = False
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 97)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.AutoSize = False
        Me.ToolStripLabel2.Margin = New System.Windows.Forms.Padding(5, 0, 0, 2)
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(100, 81)
        Me.ToolStripLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AutoSize = False
        Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 97)
        '
        'FilletClose
        '
        Me.FilletClose.AutoSize = False
        Me.FilletClose.ForeColor = System.Drawing.Color.Black
        Me.FilletClose.Image = CType(resources.GetObject("FilletClose.Image"), System.Drawing.Image)
        Me.FilletClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FilletClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FilletClose.Margin = New System.Windows.Forms.Padding(5, 3, 0, 2)
        Me.FilletClose.Name = "FilletClose"
        Me.FilletClose.Size = New System.Drawing.Size(60, 85)
        Me.FilletClose.Text = "Close"
        Me.FilletClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'FilletTabForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "FilletTabForm"
        Me.Text = "FilletTabForm"
        Me.TabControl1.ResumeLayout(False)
        Me.TabFillet.ResumeLayout(False)
        Me.TabFillet.PerformLayout()
        Me.ToolStripFillet.ResumeLayout(False)
        Me.ToolStripFillet.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents ToolStripFillet As System.Windows.Forms.ToolStrip
    Friend WithEvents FilletSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FilletTextRadius As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents FilletClose As System.Windows.Forms.ToolStripButton
    Public WithEvents TabFillet As System.Windows.Forms.TabPage
    Public WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents ButtonTrim As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonNoTrim As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonPolyline As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FilletCheckMultiple As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LabelMultiple As System.Windows.Forms.Label
    Friend WithEvents LabelRadius As System.Windows.Forms.Label
    Friend WithEvents Labelmode As System.Windows.Forms.Label
    Friend WithEvents ToolStripLabelRadius As System.Windows.Forms.ToolStripLabel
End Class
