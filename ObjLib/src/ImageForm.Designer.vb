<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageForm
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
        Me.PictureBoxPrev = New System.Windows.Forms.PictureBox()
        Me.ButtonNew = New System.Windows.Forms.Button()
        Me.GroupBoxScale = New System.Windows.Forms.GroupBox()
        Me.TextBoxScale = New System.Windows.Forms.TextBox()
        Me.CheckBoxScale = New System.Windows.Forms.CheckBox()
        Me.ComboBoxImages = New System.Windows.Forms.ComboBox()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.GroupBoxInsert = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBoxZ = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBoxY = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxX = New System.Windows.Forms.TextBox()
        Me.CheckBoxInsertPt = New System.Windows.Forms.CheckBox()
        Me.LabelName = New System.Windows.Forms.Label()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.GroupBoxRatio = New System.Windows.Forms.GroupBox()
        Me.CheckBoxRatio = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBoxPrev, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxScale.SuspendLayout()
        Me.GroupBoxInsert.SuspendLayout()
        Me.GroupBoxRatio.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBoxPrev
        '
        Me.PictureBoxPrev.Location = New System.Drawing.Point(288, 54)
        Me.PictureBoxPrev.Name = "PictureBoxPrev"
        Me.PictureBoxPrev.Size = New System.Drawing.Size(222, 152)
        Me.PictureBoxPrev.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxPrev.TabIndex = 6
        Me.PictureBoxPrev.TabStop = False
        '
        'ButtonNew
        '
        Me.ButtonNew.Location = New System.Drawing.Point(393, 11)
        Me.ButtonNew.Name = "ButtonNew"
        Me.ButtonNew.Size = New System.Drawing.Size(51, 22)
        Me.ButtonNew.TabIndex = 27
        Me.ButtonNew.Text = "New"
        Me.ButtonNew.UseVisualStyleBackColor = True
        '
        'GroupBoxScale
        '
        Me.GroupBoxScale.Controls.Add(Me.TextBoxScale)
        Me.GroupBoxScale.Controls.Add(Me.CheckBoxScale)
        Me.GroupBoxScale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxScale.Location = New System.Drawing.Point(147, 49)
        Me.GroupBoxScale.Name = "GroupBoxScale"
        Me.GroupBoxScale.Size = New System.Drawing.Size(135, 85)
        Me.GroupBoxScale.TabIndex = 25
        Me.GroupBoxScale.TabStop = False
        Me.GroupBoxScale.Text = "Scale"
        '
        'TextBoxScale
        '
        Me.TextBoxScale.Enabled = False
        Me.TextBoxScale.Location = New System.Drawing.Point(6, 53)
        Me.TextBoxScale.Name = "TextBoxScale"
        Me.TextBoxScale.Size = New System.Drawing.Size(111, 20)
        Me.TextBoxScale.TabIndex = 12
        Me.TextBoxScale.Text = "0.1"
        '
        'CheckBoxScale
        '
        Me.CheckBoxScale.AutoSize = True
        Me.CheckBoxScale.Checked = True
        Me.CheckBoxScale.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxScale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxScale.Location = New System.Drawing.Point(6, 19)
        Me.CheckBoxScale.Name = "CheckBoxScale"
        Me.CheckBoxScale.Size = New System.Drawing.Size(108, 17)
        Me.CheckBoxScale.TabIndex = 0
        Me.CheckBoxScale.Text = "Global Scale"
        Me.CheckBoxScale.UseVisualStyleBackColor = True
        '
        'ComboBoxImages
        '
        Me.ComboBoxImages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxImages.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBoxImages.FormattingEnabled = True
        Me.ComboBoxImages.Location = New System.Drawing.Point(64, 12)
        Me.ComboBoxImages.Name = "ComboBoxImages"
        Me.ComboBoxImages.Size = New System.Drawing.Size(323, 21)
        Me.ComboBoxImages.TabIndex = 24
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(324, 212)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(104, 28)
        Me.ButtonOK.TabIndex = 19
        Me.ButtonOK.Text = "PLACE IMAGE"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(434, 212)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(76, 28)
        Me.ButtonCancel.TabIndex = 23
        Me.ButtonCancel.Text = "CLOSE"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'GroupBoxInsert
        '
        Me.GroupBoxInsert.Controls.Add(Me.Label7)
        Me.GroupBoxInsert.Controls.Add(Me.TextBoxZ)
        Me.GroupBoxInsert.Controls.Add(Me.Label6)
        Me.GroupBoxInsert.Controls.Add(Me.TextBoxY)
        Me.GroupBoxInsert.Controls.Add(Me.Label5)
        Me.GroupBoxInsert.Controls.Add(Me.TextBoxX)
        Me.GroupBoxInsert.Controls.Add(Me.CheckBoxInsertPt)
        Me.GroupBoxInsert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxInsert.Location = New System.Drawing.Point(6, 49)
        Me.GroupBoxInsert.Name = "GroupBoxInsert"
        Me.GroupBoxInsert.Size = New System.Drawing.Size(135, 157)
        Me.GroupBoxInsert.TabIndex = 21
        Me.GroupBoxInsert.TabStop = False
        Me.GroupBoxInsert.Text = "Insertion Point"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 108)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Z:"
        '
        'TextBoxZ
        '
        Me.TextBoxZ.Enabled = False
        Me.TextBoxZ.Location = New System.Drawing.Point(45, 105)
        Me.TextBoxZ.Name = "TextBoxZ"
        Me.TextBoxZ.Size = New System.Drawing.Size(84, 20)
        Me.TextBoxZ.TabIndex = 16
        Me.TextBoxZ.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(22, 82)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Y:"
        '
        'TextBoxY
        '
        Me.TextBoxY.Enabled = False
        Me.TextBoxY.Location = New System.Drawing.Point(45, 79)
        Me.TextBoxY.Name = "TextBoxY"
        Me.TextBoxY.Size = New System.Drawing.Size(84, 20)
        Me.TextBoxY.TabIndex = 14
        Me.TextBoxY.Text = "0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "X:"
        '
        'TextBoxX
        '
        Me.TextBoxX.Enabled = False
        Me.TextBoxX.Location = New System.Drawing.Point(45, 53)
        Me.TextBoxX.Name = "TextBoxX"
        Me.TextBoxX.Size = New System.Drawing.Size(84, 20)
        Me.TextBoxX.TabIndex = 12
        Me.TextBoxX.Text = "0"
        '
        'CheckBoxInsertPt
        '
        Me.CheckBoxInsertPt.AutoSize = True
        Me.CheckBoxInsertPt.Checked = True
        Me.CheckBoxInsertPt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxInsertPt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxInsertPt.Location = New System.Drawing.Point(6, 19)
        Me.CheckBoxInsertPt.Name = "CheckBoxInsertPt"
        Me.CheckBoxInsertPt.Size = New System.Drawing.Size(108, 17)
        Me.CheckBoxInsertPt.TabIndex = 0
        Me.CheckBoxInsertPt.Text = "Global Scale"
        Me.CheckBoxInsertPt.UseVisualStyleBackColor = True
        '
        'LabelName
        '
        Me.LabelName.AutoSize = True
        Me.LabelName.Location = New System.Drawing.Point(3, 15)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(55, 13)
        Me.LabelName.TabIndex = 20
        Me.LabelName.Text = "Name List:"
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Location = New System.Drawing.Point(450, 11)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(58, 22)
        Me.ButtonDelete.TabIndex = 28
        Me.ButtonDelete.Text = "Delete"
        Me.ButtonDelete.UseVisualStyleBackColor = True
        '
        'GroupBoxRatio
        '
        Me.GroupBoxRatio.Controls.Add(Me.CheckBoxRatio)
        Me.GroupBoxRatio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxRatio.Location = New System.Drawing.Point(147, 140)
        Me.GroupBoxRatio.Name = "GroupBoxRatio"
        Me.GroupBoxRatio.Size = New System.Drawing.Size(135, 66)
        Me.GroupBoxRatio.TabIndex = 29
        Me.GroupBoxRatio.TabStop = False
        Me.GroupBoxRatio.Text = "Ratio"
        '
        'CheckBoxRatio
        '
        Me.CheckBoxRatio.AutoSize = True
        Me.CheckBoxRatio.Checked = True
        Me.CheckBoxRatio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxRatio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBoxRatio.Location = New System.Drawing.Point(6, 28)
        Me.CheckBoxRatio.Name = "CheckBoxRatio"
        Me.CheckBoxRatio.Size = New System.Drawing.Size(95, 17)
        Me.CheckBoxRatio.TabIndex = 0
        Me.CheckBoxRatio.Text = "Fix Image Ratio"
        Me.CheckBoxRatio.UseVisualStyleBackColor = True
        '
        'ImageForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(518, 245)
        Me.Controls.Add(Me.GroupBoxRatio)
        Me.Controls.Add(Me.ButtonDelete)
        Me.Controls.Add(Me.ButtonNew)
        Me.Controls.Add(Me.GroupBoxScale)
        Me.Controls.Add(Me.ComboBoxImages)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.GroupBoxInsert)
        Me.Controls.Add(Me.LabelName)
        Me.Controls.Add(Me.PictureBoxPrev)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImageForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Insert Image"
        CType(Me.PictureBoxPrev, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxScale.ResumeLayout(False)
        Me.GroupBoxScale.PerformLayout()
        Me.GroupBoxInsert.ResumeLayout(False)
        Me.GroupBoxInsert.PerformLayout()
        Me.GroupBoxRatio.ResumeLayout(False)
        Me.GroupBoxRatio.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBoxPrev As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBoxScale As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxScale As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxScale As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoxImages As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBoxInsert As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBoxZ As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBoxY As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxX As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxInsertPt As System.Windows.Forms.CheckBox
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents ButtonNew As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents GroupBoxRatio As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxRatio As System.Windows.Forms.CheckBox
End Class
