<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChamferTabForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChamferTabForm))
        Me.tabcont1 = New System.Windows.Forms.TabControl()
        Me.TabChamfer = New System.Windows.Forms.TabPage()
        Me.LabelMultiple = New System.Windows.Forms.Label()
        Me.LabelDistance = New System.Windows.Forms.Label()
        Me.LabelMode = New System.Windows.Forms.Label()
        Me.ChamferCheckMultiple = New System.Windows.Forms.CheckBox()
        Me.ToolStripChamfer = New System.Windows.Forms.ToolStrip()
        Me.ChamferRadioTrim = New System.Windows.Forms.ToolStripButton()
        Me.ChamferRadioTrimNo = New System.Windows.Forms.ToolStripButton()
        Me.ChamferRadioPoly = New System.Windows.Forms.ToolStripButton()
        Me.ChamferSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ChamferLabelRad = New System.Windows.Forms.ToolStripLabel()
        Me.ChamferLabelRad2 = New System.Windows.Forms.ToolStripLabel()
        Me.ChamferTextRadius = New System.Windows.Forms.ToolStripTextBox()
        Me.ChamferTextRadius2 = New System.Windows.Forms.ToolStripTextBox()
        Me.ChamferSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ChamferSep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ChamferClose = New System.Windows.Forms.ToolStripButton()
        Me.tabcont1.SuspendLayout()
        Me.TabChamfer.SuspendLayout()
        Me.ToolStripChamfer.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabcont1
        '
        Me.tabcont1.Controls.Add(Me.TabChamfer)
        Me.tabcont1.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabcont1.Location = New System.Drawing.Point(0, 0)
        Me.tabcont1.Name = "tabcont1"
        Me.tabcont1.SelectedIndex = 0
        Me.tabcont1.Size = New System.Drawing.Size(800, 123)
        Me.tabcont1.TabIndex = 0
        '
        'TabChamfer
        '
        Me.TabChamfer.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TabChamfer.Controls.Add(Me.LabelMultiple)
        Me.TabChamfer.Controls.Add(Me.LabelDistance)
        Me.TabChamfer.Controls.Add(Me.LabelMode)
        Me.TabChamfer.Controls.Add(Me.ChamferCheckMultiple)
        Me.TabChamfer.Controls.Add(Me.ToolStripChamfer)
        Me.TabChamfer.Location = New System.Drawing.Point(4, 22)
        Me.TabChamfer.Name = "TabChamfer"
        Me.TabChamfer.Size = New System.Drawing.Size(792, 97)
        Me.TabChamfer.TabIndex = 3
        Me.TabChamfer.Text = "KeyToolBar"
        '
        'LabelMultiple
        '
        Me.LabelMultiple.BackColor = System.Drawing.Color.Silver
        Me.LabelMultiple.ForeColor = System.Drawing.Color.Black
        Me.LabelMultiple.Location = New System.Drawing.Point(341, 76)
        Me.LabelMultiple.Name = "LabelMultiple"
        Me.LabelMultiple.Size = New System.Drawing.Size(111, 18)
        Me.LabelMultiple.TabIndex = 7
        Me.LabelMultiple.Text = "Label3"
        Me.LabelMultiple.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelDistance
        '
        Me.LabelDistance.BackColor = System.Drawing.Color.Silver
        Me.LabelDistance.ForeColor = System.Drawing.Color.Black
        Me.LabelDistance.Location = New System.Drawing.Point(211, 76)
        Me.LabelDistance.Name = "LabelDistance"
        Me.LabelDistance.Size = New System.Drawing.Size(125, 18)
        Me.LabelDistance.TabIndex = 6
        Me.LabelDistance.Text = "Label2 "
        Me.LabelDistance.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelMode
        '
        Me.LabelMode.BackColor = System.Drawing.Color.Silver
        Me.LabelMode.ForeColor = System.Drawing.Color.Black
        Me.LabelMode.Location = New System.Drawing.Point(2, 76)
        Me.LabelMode.Name = "LabelMode"
        Me.LabelMode.Size = New System.Drawing.Size(204, 18)
        Me.LabelMode.TabIndex = 5
        Me.LabelMode.Text = "Label1"
        Me.LabelMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChamferCheckMultiple
        '
        Me.ChamferCheckMultiple.AutoSize = True
        Me.ChamferCheckMultiple.BackColor = System.Drawing.SystemColors.Control
        Me.ChamferCheckMultiple.ForeColor = System.Drawing.Color.Black
        Me.ChamferCheckMultiple.Location = New System.Drawing.Point(356, 36)
        Me.ChamferCheckMultiple.Name = "ChamferCheckMultiple"
        Me.ChamferCheckMultiple.Size = New System.Drawing.Size(62, 17)
        Me.ChamferCheckMultiple.TabIndex = 6
        Me.ChamferCheckMultiple.Text = "Label3"
        Me.ChamferCheckMultiple.UseVisualStyleBackColor = False
        '
        'ToolStripChamfer
        '
        Me.ToolStripChamfer.AutoSize = False
        Me.ToolStripChamfer.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripChamfer.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripChamfer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChamferRadioTrim, Me.ChamferRadioTrimNo, Me.ChamferRadioPoly, Me.ChamferSep1, Me.ChamferLabelRad, Me.ChamferLabelRad2, Me.ChamferTextRadius, Me.ChamferTextRadius2, Me.ChamferSep2, Me.ToolStripLabel2, Me.ChamferSep3, Me.ChamferClose})
        Me.ToolStripChamfer.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStripChamfer.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripChamfer.Name = "ToolStripChamfer"
        Me.ToolStripChamfer.Size = New System.Drawing.Size(792, 97)
        Me.ToolStripChamfer.TabIndex = 0
        Me.ToolStripChamfer.Text = "ToolStrip1"
        '
        'ChamferRadioTrim
        '
        Me.ChamferRadioTrim.AutoSize = False
        Me.ChamferRadioTrim.BackColor = System.Drawing.Color.Transparent
        Me.ChamferRadioTrim.ForeColor = System.Drawing.Color.Black
        Me.ChamferRadioTrim.Image = CType(resources.GetObject("ChamferRadioTrim.Image"), System.Drawing.Image)
        Me.ChamferRadioTrim.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ChamferRadioTrim.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChamferRadioTrim.Margin = New System.Windows.Forms.Padding(5, 3, 0, 2)
        Me.ChamferRadioTrim.Name = "ChamferRadioTrim"
        Me.ChamferRadioTrim.Size = New System.Drawing.Size(60, 70)
        Me.ChamferRadioTrim.Text = "Label9"
        Me.ChamferRadioTrim.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ChamferRadioTrimNo
        '
        Me.ChamferRadioTrimNo.AutoSize = False
        Me.ChamferRadioTrimNo.ForeColor = System.Drawing.Color.Black
        Me.ChamferRadioTrimNo.Image = CType(resources.GetObject("ChamferRadioTrimNo.Image"), System.Drawing.Image)
        Me.ChamferRadioTrimNo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ChamferRadioTrimNo.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChamferRadioTrimNo.Margin = New System.Windows.Forms.Padding(2, 3, 0, 2)
        Me.ChamferRadioTrimNo.Name = "ChamferRadioTrimNo"
        Me.ChamferRadioTrimNo.Size = New System.Drawing.Size(70, 70)
        Me.ChamferRadioTrimNo.Text = "Label10"
        Me.ChamferRadioTrimNo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ChamferRadioPoly
        '
        Me.ChamferRadioPoly.AutoSize = False
        Me.ChamferRadioPoly.ForeColor = System.Drawing.Color.Black
        Me.ChamferRadioPoly.Image = CType(resources.GetObject("ChamferRadioPoly.Image"), System.Drawing.Image)
        Me.ChamferRadioPoly.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ChamferRadioPoly.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChamferRadioPoly.Margin = New System.Windows.Forms.Padding(2, 3, 0, 2)
        Me.ChamferRadioPoly.Name = "ChamferRadioPoly"
        Me.ChamferRadioPoly.Size = New System.Drawing.Size(60, 70)
        Me.ChamferRadioPoly.Text = "Label11"
        Me.ChamferRadioPoly.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ChamferSep1
        '
        Me.ChamferSep1.AutoSize = False
        Me.ChamferSep1.Margin = New System.Windows.Forms.Padding(5, 3, 0, 0)
        Me.ChamferSep1.Name = "ChamferSep1"
        Me.ChamferSep1.Size = New System.Drawing.Size(6, 97)
        '
        'ChamferLabelRad
        '
        Me.ChamferLabelRad.AutoSize = False
        Me.ChamferLabelRad.ForeColor = System.Drawing.Color.Black
        Me.ChamferLabelRad.Margin = New System.Windows.Forms.Padding(5, 13, 0, 0)
        Me.ChamferLabelRad.Name = "ChamferLabelRad"
        Me.ChamferLabelRad.Size = New System.Drawing.Size(64, 15)
        Me.ChamferLabelRad.Text = "Label1"
        '
        'ChamferLabelRad2
        '
        Me.ChamferLabelRad2.AutoSize = False
        Me.ChamferLabelRad2.ForeColor = System.Drawing.Color.Black
        Me.ChamferLabelRad2.Margin = New System.Windows.Forms.Padding(-64, 45, 0, 0)
        Me.ChamferLabelRad2.Name = "ChamferLabelRad2"
        Me.ChamferLabelRad2.Size = New System.Drawing.Size(64, 15)
        Me.ChamferLabelRad2.Text = "Label1"
        '
        'ChamferTextRadius
        '
        Me.ChamferTextRadius.AutoSize = False
        Me.ChamferTextRadius.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ChamferTextRadius.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.ChamferTextRadius.Margin = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.ChamferTextRadius.Name = "ChamferTextRadius"
        Me.ChamferTextRadius.Size = New System.Drawing.Size(50, 23)
        Me.ChamferTextRadius.Text = "1"
        '
        'ChamferTextRadius2
        '
        Me.ChamferTextRadius2.AutoSize = False
        Me.ChamferTextRadius2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ChamferTextRadius2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.ChamferTextRadius2.Margin = New System.Windows.Forms.Padding(-50, 40, 0, 0)
        Me.ChamferTextRadius2.Name = "ChamferTextRadius2"
        Me.ChamferTextRadius2.Size = New System.Drawing.Size(50, 23)
        Me.ChamferTextRadius2.Text = "1"
        '
        'ChamferSep2
        '
        Me.ChamferSep2.AutoSize = False
        Me.ChamferSep2.Margin = New System.Windows.Forms.Padding(5, 3, 0, 0)
        Me.ChamferSep2.Name = "ChamferSep2"
        Me.ChamferSep2.Size = New System.Drawing.Size(6, 97)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.AutoSize = False
        Me.ToolStripLabel2.Margin = New System.Windows.Forms.Padding(5, 0, 0, 2)
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(100, 81)
        Me.ToolStripLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChamferSep3
        '
        Me.ChamferSep3.AutoSize = False
        Me.ChamferSep3.Margin = New System.Windows.Forms.Padding(5, 3, 0, 0)
        Me.ChamferSep3.Name = "ChamferSep3"
        Me.ChamferSep3.Size = New System.Drawing.Size(6, 97)
        '
        'ChamferClose
        '
        Me.ChamferClose.AutoSize = False
        Me.ChamferClose.ForeColor = System.Drawing.Color.Black
        Me.ChamferClose.Image = Global.ObjLib.My.Resources.Resources.close
        Me.ChamferClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ChamferClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ChamferClose.Margin = New System.Windows.Forms.Padding(5, 3, 0, 2)
        Me.ChamferClose.Name = "ChamferClose"
        Me.ChamferClose.Size = New System.Drawing.Size(60, 85)
        Me.ChamferClose.Text = "Close"
        Me.ChamferClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ChamferClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ChamferTabForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.tabcont1)
        Me.Name = "ChamferTabForm"
        Me.Text = "KeyToolBar"
        Me.tabcont1.ResumeLayout(False)
        Me.TabChamfer.ResumeLayout(False)
        Me.TabChamfer.PerformLayout()
        Me.ToolStripChamfer.ResumeLayout(False)
        Me.ToolStripChamfer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ChamferCheckMultiple As CheckBox
    Friend WithEvents ToolStripChamfer As ToolStrip
    Friend WithEvents ChamferSep1 As ToolStripSeparator
    Friend WithEvents ChamferLabelRad As ToolStripLabel
    Friend WithEvents ChamferLabelRad2 As ToolStripLabel
    Friend WithEvents ChamferTextRadius As ToolStripTextBox
    Friend WithEvents ChamferTextRadius2 As ToolStripTextBox
    Friend WithEvents ChamferSep2 As ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents ChamferSep3 As ToolStripSeparator
    Friend WithEvents ChamferClose As ToolStripButton
    Friend WithEvents TabChamfer As TabPage
    Friend WithEvents tabcont1 As TabControl
    Friend WithEvents ChamferRadioTrim As ToolStripButton
    Friend WithEvents ChamferRadioTrimNo As ToolStripButton
    Friend WithEvents ChamferRadioPoly As ToolStripButton
    Friend WithEvents LabelMode As Label
    Friend WithEvents LabelMultiple As Label
    Friend WithEvents LabelDistance As Label
End Class
