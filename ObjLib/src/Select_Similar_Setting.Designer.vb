<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Select_Similar_Setting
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
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.CheckName = New System.Windows.Forms.CheckBox()
		Me.CheckLineWeight = New System.Windows.Forms.CheckBox()
		Me.CheckLineTypeScale = New System.Windows.Forms.CheckBox()
		Me.CheckLineType = New System.Windows.Forms.CheckBox()
		Me.CheckLayer = New System.Windows.Forms.CheckBox()
		Me.CheckColor = New System.Windows.Forms.CheckBox()
		Me.ButtonOK = New System.Windows.Forms.Button()
		Me.ButtonCancel = New System.Windows.Forms.Button()
		Me.GroupBox1.SuspendLayout()
		Me.SuspendLayout()
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.CheckName)
		Me.GroupBox1.Controls.Add(Me.CheckLineWeight)
		Me.GroupBox1.Controls.Add(Me.CheckLineTypeScale)
		Me.GroupBox1.Controls.Add(Me.CheckLineType)
		Me.GroupBox1.Controls.Add(Me.CheckLayer)
		Me.GroupBox1.Controls.Add(Me.CheckColor)
		Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(156, 182)
		Me.GroupBox1.TabIndex = 0
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Same"
		'
		'CheckName
		'
		Me.CheckName.AutoSize = True
		Me.CheckName.Location = New System.Drawing.Point(18, 156)
		Me.CheckName.Name = "CheckName"
		Me.CheckName.Size = New System.Drawing.Size(115, 17)
		Me.CheckName.TabIndex = 5
		Me.CheckName.Text = "Glof Obje Name"
		Me.CheckName.UseVisualStyleBackColor = True
		'
		'CheckLineWeight
		'
		Me.CheckLineWeight.AutoSize = True
		Me.CheckLineWeight.Location = New System.Drawing.Point(18, 130)
		Me.CheckLineWeight.Name = "CheckLineWeight"
		Me.CheckLineWeight.Size = New System.Drawing.Size(77, 17)
		Me.CheckLineWeight.TabIndex = 4
		Me.CheckLineWeight.Text = "Line Width"
		Me.CheckLineWeight.UseVisualStyleBackColor = True
		'
		'CheckLineTypeScale
		'
		Me.CheckLineTypeScale.AutoSize = True
		Me.CheckLineTypeScale.Location = New System.Drawing.Point(18, 104)
		Me.CheckLineTypeScale.Name = "CheckLineTypeScale"
		Me.CheckLineTypeScale.Size = New System.Drawing.Size(94, 17)
		Me.CheckLineTypeScale.TabIndex = 3
		Me.CheckLineTypeScale.Text = "CizgiTipi Scale"
		Me.CheckLineTypeScale.UseVisualStyleBackColor = True
		'
		'CheckLineType
		'
		Me.CheckLineType.AutoSize = True
		Me.CheckLineType.Location = New System.Drawing.Point(18, 78)
		Me.CheckLineType.Name = "CheckLineType"
		Me.CheckLineType.Size = New System.Drawing.Size(66, 17)
		Me.CheckLineType.TabIndex = 2
		Me.CheckLineType.Text = "Cizgi Tipi"
		Me.CheckLineType.UseVisualStyleBackColor = True
		'
		'CheckLayer
		'
		Me.CheckLayer.AutoSize = True
		Me.CheckLayer.Location = New System.Drawing.Point(18, 52)
		Me.CheckLayer.Name = "CheckLayer"
		Me.CheckLayer.Size = New System.Drawing.Size(52, 17)
		Me.CheckLayer.TabIndex = 1
		Me.CheckLayer.Text = "Layer"
		Me.CheckLayer.UseVisualStyleBackColor = True
		'
		'CheckColor
		'
		Me.CheckColor.AutoSize = True
		Me.CheckColor.Location = New System.Drawing.Point(18, 26)
		Me.CheckColor.Name = "CheckColor"
		Me.CheckColor.Size = New System.Drawing.Size(50, 17)
		Me.CheckColor.TabIndex = 0
		Me.CheckColor.Text = "Color"
		Me.CheckColor.UseVisualStyleBackColor = True
		'
		'ButtonOK
		'
		Me.ButtonOK.Location = New System.Drawing.Point(93, 200)
		Me.ButtonOK.Name = "ButtonOK"
		Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
		Me.ButtonOK.TabIndex = 1
		Me.ButtonOK.Text = "OK"
		Me.ButtonOK.UseVisualStyleBackColor = True
		'
		'ButtonCancel
		'
		Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.ButtonCancel.Location = New System.Drawing.Point(12, 200)
		Me.ButtonCancel.Name = "ButtonCancel"
		Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
		Me.ButtonCancel.TabIndex = 2
		Me.ButtonCancel.Text = "Cancel"
		Me.ButtonCancel.UseVisualStyleBackColor = True
		'
		'Select_Similar_Setting
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.ButtonCancel
		Me.ClientSize = New System.Drawing.Size(178, 233)
		Me.Controls.Add(Me.ButtonCancel)
		Me.Controls.Add(Me.ButtonOK)
		Me.Controls.Add(Me.GroupBox1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Name = "Select_Similar_Setting"
		Me.Text = "Similar Select Setting"
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents CheckName As System.Windows.Forms.CheckBox
	Friend WithEvents CheckLineWeight As System.Windows.Forms.CheckBox
	Friend WithEvents CheckLineTypeScale As System.Windows.Forms.CheckBox
	Friend WithEvents CheckLineType As System.Windows.Forms.CheckBox
	Friend WithEvents CheckLayer As System.Windows.Forms.CheckBox
	Friend WithEvents CheckColor As System.Windows.Forms.CheckBox
	Friend WithEvents ButtonOK As System.Windows.Forms.Button
	Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class
