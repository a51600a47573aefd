<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiLineForm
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
        Me.LabelCurrentStyle = New System.Windows.Forms.Label
        Me.LabelJustification = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.LabelName = New System.Windows.Forms.Label
        Me.GroupBoxCaps = New System.Windows.Forms.GroupBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.LabelOuterArc = New System.Windows.Forms.Label
        Me.LabelEnd = New System.Windows.Forms.Label
        Me.LabelStart = New System.Windows.Forms.Label
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.LabelLine = New System.Windows.Forms.Label
        Me.GroupBoxElements = New System.Windows.Forms.GroupBox
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ButtonDeleteLine = New System.Windows.Forms.Button
        Me.ButtonAddLines = New System.Windows.Forms.Button
        Me.ButtonNew = New System.Windows.Forms.Button
        Me.ButtonDelete = New System.Windows.Forms.Button
        Me.ButtonCurrent = New System.Windows.Forms.Button
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.CheckBoxDisplayJoints = New System.Windows.Forms.CheckBox
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.GroupBoxCaps.SuspendLayout()
        Me.GroupBoxElements.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelCurrentStyle
        '
        Me.LabelCurrentStyle.AutoSize = True
        Me.LabelCurrentStyle.Location = New System.Drawing.Point(14, 14)
        Me.LabelCurrentStyle.Name = "LabelCurrentStyle"
        Me.LabelCurrentStyle.Size = New System.Drawing.Size(70, 13)
        Me.LabelCurrentStyle.TabIndex = 0
        Me.LabelCurrentStyle.Text = "Current Style:"
        '
        'LabelJustification
        '
        Me.LabelJustification.AutoSize = True
        Me.LabelJustification.Location = New System.Drawing.Point(14, 46)
        Me.LabelJustification.Name = "LabelJustification"
        Me.LabelJustification.Size = New System.Drawing.Size(65, 13)
        Me.LabelJustification.TabIndex = 2
        Me.LabelJustification.Text = "Justification:"
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.Color.White
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Bottom", "Center", "Top"})
        Me.ComboBox1.Location = New System.Drawing.Point(85, 43)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(81, 21)
        Me.ComboBox1.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label4.Location = New System.Drawing.Point(82, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "MyMLStyle"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(17, 77)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(186, 95)
        Me.ListBox1.TabIndex = 6
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(58, 178)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(146, 20)
        Me.TextBox2.TabIndex = 8
        '
        'LabelName
        '
        Me.LabelName.AutoSize = True
        Me.LabelName.Location = New System.Drawing.Point(14, 181)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(38, 13)
        Me.LabelName.TabIndex = 7
        Me.LabelName.Text = "Name:"
        '
        'GroupBoxCaps
        '
        Me.GroupBoxCaps.Controls.Add(Me.CheckBox3)
        Me.GroupBoxCaps.Controls.Add(Me.CheckBox4)
        Me.GroupBoxCaps.Controls.Add(Me.LabelOuterArc)
        Me.GroupBoxCaps.Controls.Add(Me.LabelEnd)
        Me.GroupBoxCaps.Controls.Add(Me.LabelStart)
        Me.GroupBoxCaps.Controls.Add(Me.CheckBox2)
        Me.GroupBoxCaps.Controls.Add(Me.CheckBox1)
        Me.GroupBoxCaps.Controls.Add(Me.LabelLine)
        Me.GroupBoxCaps.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxCaps.Location = New System.Drawing.Point(17, 225)
        Me.GroupBoxCaps.Name = "GroupBoxCaps"
        Me.GroupBoxCaps.Size = New System.Drawing.Size(186, 72)
        Me.GroupBoxCaps.TabIndex = 9
        Me.GroupBoxCaps.TabStop = False
        Me.GroupBoxCaps.Text = "MultiLine Caps:"
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(84, 52)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox3.TabIndex = 7
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(120, 52)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox4.TabIndex = 6
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'LabelOuterArc
        '
        Me.LabelOuterArc.AutoSize = True
        Me.LabelOuterArc.Location = New System.Drawing.Point(16, 52)
        Me.LabelOuterArc.Name = "LabelOuterArc"
        Me.LabelOuterArc.Size = New System.Drawing.Size(54, 13)
        Me.LabelOuterArc.TabIndex = 5
        Me.LabelOuterArc.Text = "Outer Arc:"
        '
        'LabelEnd
        '
        Me.LabelEnd.AutoSize = True
        Me.LabelEnd.Location = New System.Drawing.Point(114, 14)
        Me.LabelEnd.Name = "LabelEnd"
        Me.LabelEnd.Size = New System.Drawing.Size(26, 13)
        Me.LabelEnd.TabIndex = 4
        Me.LabelEnd.Text = "End"
        '
        'LabelStart
        '
        Me.LabelStart.AutoSize = True
        Me.LabelStart.Location = New System.Drawing.Point(76, 14)
        Me.LabelStart.Name = "LabelStart"
        Me.LabelStart.Size = New System.Drawing.Size(29, 13)
        Me.LabelStart.TabIndex = 3
        Me.LabelStart.Text = "Start"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(120, 32)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox2.TabIndex = 2
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(84, 32)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox1.TabIndex = 1
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'LabelLine
        '
        Me.LabelLine.AutoSize = True
        Me.LabelLine.Location = New System.Drawing.Point(16, 32)
        Me.LabelLine.Name = "LabelLine"
        Me.LabelLine.Size = New System.Drawing.Size(30, 13)
        Me.LabelLine.TabIndex = 0
        Me.LabelLine.Text = "Line:"
        '
        'GroupBoxElements
        '
        Me.GroupBoxElements.Controls.Add(Me.ListView1)
        Me.GroupBoxElements.Controls.Add(Me.ButtonDeleteLine)
        Me.GroupBoxElements.Controls.Add(Me.ButtonAddLines)
        Me.GroupBoxElements.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxElements.Location = New System.Drawing.Point(224, 60)
        Me.GroupBoxElements.Name = "GroupBoxElements"
        Me.GroupBoxElements.Size = New System.Drawing.Size(244, 202)
        Me.GroupBoxElements.TabIndex = 10
        Me.GroupBoxElements.TabStop = False
        Me.GroupBoxElements.Text = "Multiline Elements"
        '
        'ListView1
        '
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(12, 20)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.OwnerDraw = True
        Me.ListView1.Size = New System.Drawing.Size(226, 139)
        Me.ListView1.TabIndex = 18
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'ButtonDeleteLine
        '
        Me.ButtonDeleteLine.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonDeleteLine.Location = New System.Drawing.Point(158, 165)
        Me.ButtonDeleteLine.Name = "ButtonDeleteLine"
        Me.ButtonDeleteLine.Size = New System.Drawing.Size(80, 27)
        Me.ButtonDeleteLine.TabIndex = 17
        Me.ButtonDeleteLine.Text = "Delete Line"
        Me.ButtonDeleteLine.UseVisualStyleBackColor = False
        '
        'ButtonAddLines
        '
        Me.ButtonAddLines.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonAddLines.Location = New System.Drawing.Point(12, 165)
        Me.ButtonAddLines.Name = "ButtonAddLines"
        Me.ButtonAddLines.Size = New System.Drawing.Size(80, 27)
        Me.ButtonAddLines.TabIndex = 16
        Me.ButtonAddLines.Text = "Add Line"
        Me.ButtonAddLines.UseVisualStyleBackColor = False
        '
        'ButtonNew
        '
        Me.ButtonNew.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonNew.Location = New System.Drawing.Point(260, 14)
        Me.ButtonNew.Name = "ButtonNew"
        Me.ButtonNew.Size = New System.Drawing.Size(64, 29)
        Me.ButtonNew.TabIndex = 11
        Me.ButtonNew.Text = "New"
        Me.ButtonNew.UseVisualStyleBackColor = False
        '
        'ButtonDelete
        '
        Me.ButtonDelete.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonDelete.Location = New System.Drawing.Point(330, 14)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(64, 29)
        Me.ButtonDelete.TabIndex = 12
        Me.ButtonDelete.Text = "Delete"
        Me.ButtonDelete.UseVisualStyleBackColor = False
        '
        'ButtonCurrent
        '
        Me.ButtonCurrent.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonCurrent.Location = New System.Drawing.Point(400, 15)
        Me.ButtonCurrent.Name = "ButtonCurrent"
        Me.ButtonCurrent.Size = New System.Drawing.Size(64, 29)
        Me.ButtonCurrent.TabIndex = 13
        Me.ButtonCurrent.Text = "Current"
        Me.ButtonCurrent.UseVisualStyleBackColor = False
        '
        'ComboBox2
        '
        Me.ComboBox2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(199, 279)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(86, 21)
        Me.ComboBox2.TabIndex = 60
        Me.ComboBox2.Visible = False
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(187, 260)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(103, 21)
        Me.ComboBox3.TabIndex = 8
        Me.ComboBox3.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(187, 242)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(43, 20)
        Me.TextBox3.TabIndex = 19
        Me.TextBox3.Visible = False
        '
        'CheckBoxDisplayJoints
        '
        Me.CheckBoxDisplayJoints.AutoSize = True
        Me.CheckBoxDisplayJoints.Location = New System.Drawing.Point(59, 204)
        Me.CheckBoxDisplayJoints.Name = "CheckBoxDisplayJoints"
        Me.CheckBoxDisplayJoints.Size = New System.Drawing.Size(87, 17)
        Me.CheckBoxDisplayJoints.TabIndex = 19
        Me.CheckBoxDisplayJoints.Text = "Display Joints"
        Me.CheckBoxDisplayJoints.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(394, 318)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(74, 25)
        Me.ButtonCancel.TabIndex = 62
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = False
        '
        'ButtonOK
        '
        Me.ButtonOK.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonOK.Location = New System.Drawing.Point(314, 318)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(74, 25)
        Me.ButtonOK.TabIndex = 61
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = False
        '
        'MultiLineForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(480, 355)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.CheckBoxDisplayJoints)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ButtonCurrent)
        Me.Controls.Add(Me.ButtonDelete)
        Me.Controls.Add(Me.ButtonNew)
        Me.Controls.Add(Me.GroupBoxElements)
        Me.Controls.Add(Me.GroupBoxCaps)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.LabelName)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.LabelJustification)
        Me.Controls.Add(Me.LabelCurrentStyle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MultiLineForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Multiline Format Dialog"
        Me.GroupBoxCaps.ResumeLayout(False)
        Me.GroupBoxCaps.PerformLayout()
        Me.GroupBoxElements.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelCurrentStyle As System.Windows.Forms.Label
    Friend WithEvents LabelJustification As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents GroupBoxCaps As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents LabelOuterArc As System.Windows.Forms.Label
    Friend WithEvents LabelEnd As System.Windows.Forms.Label
    Friend WithEvents LabelStart As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents LabelLine As System.Windows.Forms.Label
    Friend WithEvents GroupBoxElements As System.Windows.Forms.GroupBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ButtonDeleteLine As System.Windows.Forms.Button
    Friend WithEvents ButtonAddLines As System.Windows.Forms.Button
    Friend WithEvents ButtonNew As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonCurrent As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxDisplayJoints As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
End Class
