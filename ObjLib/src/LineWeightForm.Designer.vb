<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineWeightForm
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
        Me.components = New System.ComponentModel.Container()
        Me.GroupBoxLineWeights = New System.Windows.Forms.GroupBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ımageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.LabelCurrentLineWeight = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBoxUnits = New System.Windows.Forms.GroupBox()
        Me.RadioButtonInch = New System.Windows.Forms.RadioButton()
        Me.RadioButtonMm = New System.Windows.Forms.RadioButton()
        Me.CheckBoxDisplayLineWeiht = New System.Windows.Forms.CheckBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.LabelDefault = New System.Windows.Forms.Label()
        Me.GroupBoxAdjustDisplayScale = New System.Windows.Forms.GroupBox()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.ButtonApply = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.GroupBoxLineWeights.SuspendLayout()
        Me.GroupBoxUnits.SuspendLayout()
        Me.GroupBoxAdjustDisplayScale.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxLineWeights
        '
        Me.GroupBoxLineWeights.Controls.Add(Me.ListView1)
        Me.GroupBoxLineWeights.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxLineWeights.Location = New System.Drawing.Point(12, 8)
        Me.GroupBoxLineWeights.Name = "GroupBoxLineWeights"
        Me.GroupBoxLineWeights.Size = New System.Drawing.Size(166, 219)
        Me.GroupBoxLineWeights.TabIndex = 0
        Me.GroupBoxLineWeights.TabStop = False
        Me.GroupBoxLineWeights.Text = "Line Weights"
        '
        'ListView1
        '
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(6, 21)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.OwnerDraw = True
        Me.ListView1.Size = New System.Drawing.Size(154, 189)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ımageList1
        '
        Me.ımageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ımageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ımageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'LabelCurrentLineWeight
        '
        Me.LabelCurrentLineWeight.AutoSize = True
        Me.LabelCurrentLineWeight.Location = New System.Drawing.Point(12, 234)
        Me.LabelCurrentLineWeight.Name = "LabelCurrentLineWeight"
        Me.LabelCurrentLineWeight.Size = New System.Drawing.Size(97, 13)
        Me.LabelCurrentLineWeight.TabIndex = 1
        Me.LabelCurrentLineWeight.Text = "Current Line Weight:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(112, 234)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Label2"
        '
        'GroupBoxUnits
        '
        Me.GroupBoxUnits.Controls.Add(Me.RadioButtonInch)
        Me.GroupBoxUnits.Controls.Add(Me.RadioButtonMm)
        Me.GroupBoxUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxUnits.Location = New System.Drawing.Point(185, 9)
        Me.GroupBoxUnits.Name = "GroupBoxUnits"
        Me.GroupBoxUnits.Size = New System.Drawing.Size(198, 50)
        Me.GroupBoxUnits.TabIndex = 3
        Me.GroupBoxUnits.TabStop = False
        Me.GroupBoxUnits.Text = "Units"
        '
        'RadioButtonInch
        '
        Me.RadioButtonInch.AutoSize = True
        Me.RadioButtonInch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButtonInch.Location = New System.Drawing.Point(110, 20)
        Me.RadioButtonInch.Name = "RadioButtonInch"
        Me.RadioButtonInch.Size = New System.Drawing.Size(56, 17)
        Me.RadioButtonInch.TabIndex = 1
        Me.RadioButtonInch.Text = "Inches"
        Me.RadioButtonInch.UseVisualStyleBackColor = True
        '
        'RadioButtonMm
        '
        Me.RadioButtonMm.AutoSize = True
        Me.RadioButtonMm.Checked = True
        Me.RadioButtonMm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButtonMm.Location = New System.Drawing.Point(7, 20)
        Me.RadioButtonMm.Name = "RadioButtonMm"
        Me.RadioButtonMm.Size = New System.Drawing.Size(65, 17)
        Me.RadioButtonMm.TabIndex = 0
        Me.RadioButtonMm.TabStop = True
        Me.RadioButtonMm.Text = "Millimeter"
        Me.RadioButtonMm.UseVisualStyleBackColor = True
        '
        'CheckBoxDisplayLineWeiht
        '
        Me.CheckBoxDisplayLineWeiht.AutoSize = True
        Me.CheckBoxDisplayLineWeiht.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxDisplayLineWeiht.Location = New System.Drawing.Point(185, 66)
        Me.CheckBoxDisplayLineWeiht.Name = "CheckBoxDisplayLineWeiht"
        Me.CheckBoxDisplayLineWeiht.Size = New System.Drawing.Size(115, 17)
        Me.CheckBoxDisplayLineWeiht.TabIndex = 4
        Me.CheckBoxDisplayLineWeiht.Text = "Display Line Weight"
        Me.CheckBoxDisplayLineWeiht.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(256, 99)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(127, 21)
        Me.ComboBox1.TabIndex = 5
        '
        'LabelDefault
        '
        Me.LabelDefault.AutoSize = True
        Me.LabelDefault.Location = New System.Drawing.Point(182, 102)
        Me.LabelDefault.Name = "LabelDefault"
        Me.LabelDefault.Size = New System.Drawing.Size(44, 13)
        Me.LabelDefault.TabIndex = 6
        Me.LabelDefault.Text = "Default:"
        '
        'GroupBoxAdjustDisplayScale
        '
        Me.GroupBoxAdjustDisplayScale.Controls.Add(Me.TrackBar1)
        Me.GroupBoxAdjustDisplayScale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxAdjustDisplayScale.Location = New System.Drawing.Point(185, 140)
        Me.GroupBoxAdjustDisplayScale.Name = "GroupBoxAdjustDisplayScale"
        Me.GroupBoxAdjustDisplayScale.Size = New System.Drawing.Size(198, 84)
        Me.GroupBoxAdjustDisplayScale.TabIndex = 7
        Me.GroupBoxAdjustDisplayScale.TabStop = False
        Me.GroupBoxAdjustDisplayScale.Text = "Adjust Display Scale"
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(14, 33)
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(178, 45)
        Me.TrackBar1.TabIndex = 0
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.TrackBar1.Value = 3
        '
        'ButtonApply
        '
        Me.ButtonApply.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonApply.Location = New System.Drawing.Point(231, 261)
        Me.ButtonApply.Name = "ButtonApply"
        Me.ButtonApply.Size = New System.Drawing.Size(75, 23)
        Me.ButtonApply.TabIndex = 8
        Me.ButtonApply.Text = "Apply"
        Me.ButtonApply.UseVisualStyleBackColor = False
        '
        'ButtonCancel
        '
        Me.ButtonCancel.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(312, 261)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 9
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = False
        '
        'LineWeightForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(399, 296)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonApply)
        Me.Controls.Add(Me.GroupBoxAdjustDisplayScale)
        Me.Controls.Add(Me.LabelDefault)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.CheckBoxDisplayLineWeiht)
        Me.Controls.Add(Me.GroupBoxUnits)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LabelCurrentLineWeight)
        Me.Controls.Add(Me.GroupBoxLineWeights)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LineWeightForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LineWeightForm"
        Me.GroupBoxLineWeights.ResumeLayout(False)
        Me.GroupBoxUnits.ResumeLayout(False)
        Me.GroupBoxUnits.PerformLayout()
        Me.GroupBoxAdjustDisplayScale.ResumeLayout(False)
        Me.GroupBoxAdjustDisplayScale.PerformLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBoxLineWeights As System.Windows.Forms.GroupBox
    Friend WithEvents LabelCurrentLineWeight As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxUnits As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonInch As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonMm As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBoxDisplayLineWeiht As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelDefault As System.Windows.Forms.Label
    Friend WithEvents GroupBoxAdjustDisplayScale As System.Windows.Forms.GroupBox
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents ButtonApply As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ımageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
End Class
