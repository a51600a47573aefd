<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlockInsertForm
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
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.GroupBoxRotation = New System.Windows.Forms.GroupBox
        Me.LabelAngle = New System.Windows.Forms.Label
        Me.TextBoxRotationAngle = New System.Windows.Forms.TextBox
        Me.CheckBoxRotationScreen = New System.Windows.Forms.CheckBox
        Me.GroupBoxInsertionPoint = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBoxInsertZ = New System.Windows.Forms.TextBox
        Me.TextBoxInsertY = New System.Windows.Forms.TextBox
        Me.TextBoxInsertX = New System.Windows.Forms.TextBox
        Me.CheckBoxInsertScreen = New System.Windows.Forms.CheckBox
        Me.GroupBoxScale = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CheckBoxScaleUniform = New System.Windows.Forms.CheckBox
        Me.TextBoxScaleZ = New System.Windows.Forms.TextBox
        Me.TextBoxScaleY = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBoxScaleX = New System.Windows.Forms.TextBox
        Me.CheckBoxScaleScreen = New System.Windows.Forms.CheckBox
        Me.SimpleOpenGlControl1 = New OpenTK.GLControl
        Me.ButtonBlockEdit = New System.Windows.Forms.Button
        Me.LabelSelected = New System.Windows.Forms.Label
        Me.LabelSelectedBlock = New System.Windows.Forms.Label
        Me.ListViewBlocks = New System.Windows.Forms.ListView
        Me.GroupBoxRotation.SuspendLayout()
        Me.GroupBoxInsertionPoint.SuspendLayout()
        Me.GroupBoxScale.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(276, 389)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(70, 23)
        Me.ButtonOK.TabIndex = 8
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(352, 389)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(70, 23)
        Me.ButtonCancel.TabIndex = 14
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'GroupBoxRotation
        '
        Me.GroupBoxRotation.Controls.Add(Me.LabelAngle)
        Me.GroupBoxRotation.Controls.Add(Me.TextBoxRotationAngle)
        Me.GroupBoxRotation.Controls.Add(Me.CheckBoxRotationScreen)
        Me.GroupBoxRotation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxRotation.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxRotation.Location = New System.Drawing.Point(285, 245)
        Me.GroupBoxRotation.Name = "GroupBoxRotation"
        Me.GroupBoxRotation.Size = New System.Drawing.Size(137, 142)
        Me.GroupBoxRotation.TabIndex = 13
        Me.GroupBoxRotation.TabStop = False
        Me.GroupBoxRotation.Text = "Rotation"
        '
        'LabelAngle
        '
        Me.LabelAngle.AutoSize = True
        Me.LabelAngle.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelAngle.Location = New System.Drawing.Point(6, 51)
        Me.LabelAngle.Name = "LabelAngle"
        Me.LabelAngle.Size = New System.Drawing.Size(37, 13)
        Me.LabelAngle.TabIndex = 3
        Me.LabelAngle.Text = "Angle"
        '
        'TextBoxRotationAngle
        '
        Me.TextBoxRotationAngle.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBoxRotationAngle.Location = New System.Drawing.Point(49, 51)
        Me.TextBoxRotationAngle.Name = "TextBoxRotationAngle"
        Me.TextBoxRotationAngle.Size = New System.Drawing.Size(68, 20)
        Me.TextBoxRotationAngle.TabIndex = 2
        Me.TextBoxRotationAngle.Text = "0"
        '
        'CheckBoxRotationScreen
        '
        Me.CheckBoxRotationScreen.AutoSize = True
        Me.CheckBoxRotationScreen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxRotationScreen.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckBoxRotationScreen.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CheckBoxRotationScreen.Location = New System.Drawing.Point(9, 23)
        Me.CheckBoxRotationScreen.Name = "CheckBoxRotationScreen"
        Me.CheckBoxRotationScreen.Size = New System.Drawing.Size(108, 17)
        Me.CheckBoxRotationScreen.TabIndex = 1
        Me.CheckBoxRotationScreen.Text = "On Screen"
        Me.CheckBoxRotationScreen.UseVisualStyleBackColor = True
        '
        'GroupBoxInsertionPoint
        '
        Me.GroupBoxInsertionPoint.Controls.Add(Me.Label5)
        Me.GroupBoxInsertionPoint.Controls.Add(Me.Label6)
        Me.GroupBoxInsertionPoint.Controls.Add(Me.Label7)
        Me.GroupBoxInsertionPoint.Controls.Add(Me.TextBoxInsertZ)
        Me.GroupBoxInsertionPoint.Controls.Add(Me.TextBoxInsertY)
        Me.GroupBoxInsertionPoint.Controls.Add(Me.TextBoxInsertX)
        Me.GroupBoxInsertionPoint.Controls.Add(Me.CheckBoxInsertScreen)
        Me.GroupBoxInsertionPoint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxInsertionPoint.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxInsertionPoint.Location = New System.Drawing.Point(7, 245)
        Me.GroupBoxInsertionPoint.Name = "GroupBoxInsertionPoint"
        Me.GroupBoxInsertionPoint.Size = New System.Drawing.Size(126, 142)
        Me.GroupBoxInsertionPoint.TabIndex = 11
        Me.GroupBoxInsertionPoint.TabStop = False
        Me.GroupBoxInsertionPoint.Text = "Insertion Point"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label5.Location = New System.Drawing.Point(4, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 13)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Z:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label6.Location = New System.Drawing.Point(4, 70)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Y:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label7.Location = New System.Drawing.Point(4, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "X:"
        '
        'TextBoxInsertZ
        '
        Me.TextBoxInsertZ.Enabled = False
        Me.TextBoxInsertZ.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBoxInsertZ.Location = New System.Drawing.Point(26, 93)
        Me.TextBoxInsertZ.Name = "TextBoxInsertZ"
        Me.TextBoxInsertZ.Size = New System.Drawing.Size(88, 20)
        Me.TextBoxInsertZ.TabIndex = 16
        Me.TextBoxInsertZ.Text = "0"
        '
        'TextBoxInsertY
        '
        Me.TextBoxInsertY.Enabled = False
        Me.TextBoxInsertY.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBoxInsertY.Location = New System.Drawing.Point(26, 67)
        Me.TextBoxInsertY.Name = "TextBoxInsertY"
        Me.TextBoxInsertY.Size = New System.Drawing.Size(88, 20)
        Me.TextBoxInsertY.TabIndex = 14
        Me.TextBoxInsertY.Text = "0"
        '
        'TextBoxInsertX
        '
        Me.TextBoxInsertX.Enabled = False
        Me.TextBoxInsertX.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBoxInsertX.Location = New System.Drawing.Point(26, 41)
        Me.TextBoxInsertX.Name = "TextBoxInsertX"
        Me.TextBoxInsertX.Size = New System.Drawing.Size(88, 20)
        Me.TextBoxInsertX.TabIndex = 12
        Me.TextBoxInsertX.Text = "0"
        '
        'CheckBoxInsertScreen
        '
        Me.CheckBoxInsertScreen.AutoSize = True
        Me.CheckBoxInsertScreen.Checked = True
        Me.CheckBoxInsertScreen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxInsertScreen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxInsertScreen.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckBoxInsertScreen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckBoxInsertScreen.Location = New System.Drawing.Point(6, 18)
        Me.CheckBoxInsertScreen.Name = "CheckBoxInsertScreen"
        Me.CheckBoxInsertScreen.Size = New System.Drawing.Size(108, 17)
        Me.CheckBoxInsertScreen.TabIndex = 0
        Me.CheckBoxInsertScreen.Text = "On Screen"
        Me.CheckBoxInsertScreen.UseVisualStyleBackColor = True
        '
        'GroupBoxScale
        '
        Me.GroupBoxScale.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxScale.Controls.Add(Me.Label4)
        Me.GroupBoxScale.Controls.Add(Me.Label2)
        Me.GroupBoxScale.Controls.Add(Me.CheckBoxScaleUniform)
        Me.GroupBoxScale.Controls.Add(Me.TextBoxScaleZ)
        Me.GroupBoxScale.Controls.Add(Me.TextBoxScaleY)
        Me.GroupBoxScale.Controls.Add(Me.Label8)
        Me.GroupBoxScale.Controls.Add(Me.TextBoxScaleX)
        Me.GroupBoxScale.Controls.Add(Me.CheckBoxScaleScreen)
        Me.GroupBoxScale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxScale.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxScale.Location = New System.Drawing.Point(148, 245)
        Me.GroupBoxScale.Name = "GroupBoxScale"
        Me.GroupBoxScale.Size = New System.Drawing.Size(131, 142)
        Me.GroupBoxScale.TabIndex = 16
        Me.GroupBoxScale.TabStop = False
        Me.GroupBoxScale.Text = "Scale"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Z:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Y:"
        '
        'CheckBoxScaleUniform
        '
        Me.CheckBoxScaleUniform.AutoSize = True
        Me.CheckBoxScaleUniform.Checked = True
        Me.CheckBoxScaleUniform.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxScaleUniform.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxScaleUniform.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckBoxScaleUniform.Location = New System.Drawing.Point(31, 119)
        Me.CheckBoxScaleUniform.Name = "CheckBoxScaleUniform"
        Me.CheckBoxScaleUniform.Size = New System.Drawing.Size(89, 17)
        Me.CheckBoxScaleUniform.TabIndex = 18
        Me.CheckBoxScaleUniform.Text = "Uniform Scale"
        Me.CheckBoxScaleUniform.UseVisualStyleBackColor = True
        '
        'TextBoxScaleZ
        '
        Me.TextBoxScaleZ.Enabled = False
        Me.TextBoxScaleZ.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBoxScaleZ.Location = New System.Drawing.Point(31, 94)
        Me.TextBoxScaleZ.Name = "TextBoxScaleZ"
        Me.TextBoxScaleZ.Size = New System.Drawing.Size(86, 20)
        Me.TextBoxScaleZ.TabIndex = 16
        Me.TextBoxScaleZ.Text = "0"
        '
        'TextBoxScaleY
        '
        Me.TextBoxScaleY.Enabled = False
        Me.TextBoxScaleY.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBoxScaleY.Location = New System.Drawing.Point(31, 68)
        Me.TextBoxScaleY.Name = "TextBoxScaleY"
        Me.TextBoxScaleY.Size = New System.Drawing.Size(86, 20)
        Me.TextBoxScaleY.TabIndex = 14
        Me.TextBoxScaleY.Text = "0"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label8.Location = New System.Drawing.Point(8, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(17, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "X:"
        '
        'TextBoxScaleX
        '
        Me.TextBoxScaleX.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBoxScaleX.Location = New System.Drawing.Point(31, 42)
        Me.TextBoxScaleX.Name = "TextBoxScaleX"
        Me.TextBoxScaleX.Size = New System.Drawing.Size(86, 20)
        Me.TextBoxScaleX.TabIndex = 12
        Me.TextBoxScaleX.Text = "0"
        '
        'CheckBoxScaleScreen
        '
        Me.CheckBoxScaleScreen.AutoSize = True
        Me.CheckBoxScaleScreen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxScaleScreen.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckBoxScaleScreen.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CheckBoxScaleScreen.Location = New System.Drawing.Point(9, 19)
        Me.CheckBoxScaleScreen.Name = "CheckBoxScaleScreen"
        Me.CheckBoxScaleScreen.Size = New System.Drawing.Size(108, 17)
        Me.CheckBoxScaleScreen.TabIndex = 0
        Me.CheckBoxScaleScreen.Text = "On Screen"
        Me.CheckBoxScaleScreen.UseVisualStyleBackColor = True
        '
        'SimpleOpenGlControl1
        '
        Me.SimpleOpenGlControl1.BackColor = System.Drawing.Color.Black
        Me.SimpleOpenGlControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SimpleOpenGlControl1.Location = New System.Drawing.Point(724, 39)
        Me.SimpleOpenGlControl1.Name = "SimpleOpenGlControl1"
        Me.SimpleOpenGlControl1.Size = New System.Drawing.Size(60, 52)
        Me.SimpleOpenGlControl1.TabIndex = 19
        Me.SimpleOpenGlControl1.VSync = False
        '
        'ButtonBlockEdit
        '
        Me.ButtonBlockEdit.Location = New System.Drawing.Point(7, 389)
        Me.ButtonBlockEdit.Name = "ButtonBlockEdit"
        Me.ButtonBlockEdit.Size = New System.Drawing.Size(99, 23)
        Me.ButtonBlockEdit.TabIndex = 20
        Me.ButtonBlockEdit.Text = "Block Manager"
        Me.ButtonBlockEdit.UseVisualStyleBackColor = True
        Me.ButtonBlockEdit.Visible = False
        '
        'LabelSelected
        '
        Me.LabelSelected.AutoSize = True
        Me.LabelSelected.Location = New System.Drawing.Point(8, 6)
        Me.LabelSelected.Name = "LabelSelected"
        Me.LabelSelected.Size = New System.Drawing.Size(81, 13)
        Me.LabelSelected.TabIndex = 23
        Me.LabelSelected.Text = "Selected Block"
        '
        'LabelSelectedBlock
        '
        Me.LabelSelectedBlock.AutoSize = True
        Me.LabelSelectedBlock.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelSelectedBlock.Location = New System.Drawing.Point(95, 6)
        Me.LabelSelectedBlock.Name = "LabelSelectedBlock"
        Me.LabelSelectedBlock.Size = New System.Drawing.Size(15, 13)
        Me.LabelSelectedBlock.TabIndex = 24
        Me.LabelSelectedBlock.Text = "??"
        '
        'ListViewBlocks
        '
        Me.ListViewBlocks.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListViewBlocks.HideSelection = False
        Me.ListViewBlocks.Location = New System.Drawing.Point(7, 25)
        Me.ListViewBlocks.MultiSelect = False
        Me.ListViewBlocks.Name = "ListViewBlocks"
        Me.ListViewBlocks.Size = New System.Drawing.Size(415, 214)
        Me.ListViewBlocks.TabIndex = 26
        Me.ListViewBlocks.UseCompatibleStateImageBehavior = False
        '
        'BlockInsertForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(431, 420)
        Me.Controls.Add(Me.ListViewBlocks)
        Me.Controls.Add(Me.LabelSelectedBlock)
        Me.Controls.Add(Me.LabelSelected)
        Me.Controls.Add(Me.ButtonBlockEdit)
        Me.Controls.Add(Me.SimpleOpenGlControl1)
        Me.Controls.Add(Me.GroupBoxScale)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.GroupBoxRotation)
        Me.Controls.Add(Me.GroupBoxInsertionPoint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(246, 39)
        Me.Name = "BlockInsertForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Block Editor"
        Me.GroupBoxRotation.ResumeLayout(False)
        Me.GroupBoxRotation.PerformLayout()
        Me.GroupBoxInsertionPoint.ResumeLayout(False)
        Me.GroupBoxInsertionPoint.PerformLayout()
        Me.GroupBoxScale.ResumeLayout(False)
        Me.GroupBoxScale.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBoxRotation As System.Windows.Forms.GroupBox
    Friend WithEvents LabelAngle As System.Windows.Forms.Label
    Friend WithEvents TextBoxRotationAngle As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxRotationScreen As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxInsertionPoint As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxInsertZ As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInsertY As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInsertX As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxInsertScreen As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxScale As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxScaleZ As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxScaleY As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBoxScaleX As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxScaleScreen As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxScaleUniform As System.Windows.Forms.CheckBox
    Friend WithEvents SimpleOpenGlControl1 As OpenTK.GLControl
    Friend WithEvents ButtonBlockEdit As System.Windows.Forms.Button
    Friend WithEvents LabelSelectedBlock As System.Windows.Forms.Label
    Friend WithEvents LabelSelected As System.Windows.Forms.Label
    Friend WithEvents ListViewBlocks As System.Windows.Forms.ListView
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
