<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineTypeForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LineTypeForm))
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.GroupBoxDetails = New System.Windows.Forms.GroupBox()
        Me.TextBoxGlobalScale = New System.Windows.Forms.TextBox()
        Me.ButtonScale = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.LabelScale = New System.Windows.Forms.Label()
        Me.LabelPreview = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LabelFormat = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.LabelDescription = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.LabelName = New System.Windows.Forms.Label()
        Me.LabelCurrentLineType = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ButtonNew = New System.Windows.Forms.Button()
        Me.ButtonAddFromFile = New System.Windows.Forms.Button()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.ButtonCurrent = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.GroupBoxDetails.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.BackColor = System.Drawing.Color.White
        Me.ListBox1.ForeColor = System.Drawing.Color.Black
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(9, 12)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(134, 238)
        Me.ListBox1.TabIndex = 0
        '
        'GroupBoxDetails
        '
        Me.GroupBoxDetails.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxDetails.Controls.Add(Me.TextBoxGlobalScale)
        Me.GroupBoxDetails.Controls.Add(Me.ButtonScale)
        Me.GroupBoxDetails.Controls.Add(Me.Label1)
        Me.GroupBoxDetails.Controls.Add(Me.TextBox4)
        Me.GroupBoxDetails.Controls.Add(Me.LabelScale)
        Me.GroupBoxDetails.Controls.Add(Me.LabelPreview)
        Me.GroupBoxDetails.Controls.Add(Me.PictureBox1)
        Me.GroupBoxDetails.Controls.Add(Me.LabelFormat)
        Me.GroupBoxDetails.Controls.Add(Me.TextBox3)
        Me.GroupBoxDetails.Controls.Add(Me.TextBox2)
        Me.GroupBoxDetails.Controls.Add(Me.LabelDescription)
        Me.GroupBoxDetails.Controls.Add(Me.TextBox1)
        Me.GroupBoxDetails.Controls.Add(Me.LabelName)
        Me.GroupBoxDetails.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxDetails.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxDetails.Location = New System.Drawing.Point(149, 9)
        Me.GroupBoxDetails.Name = "GroupBoxDetails"
        Me.GroupBoxDetails.Size = New System.Drawing.Size(315, 254)
        Me.GroupBoxDetails.TabIndex = 1
        Me.GroupBoxDetails.TabStop = False
        Me.GroupBoxDetails.Text = "Line Type Details"
        '
        'TextBoxGlobalScale
        '
        Me.TextBoxGlobalScale.BackColor = System.Drawing.Color.White
        Me.TextBoxGlobalScale.ForeColor = System.Drawing.Color.Black
        Me.TextBoxGlobalScale.Location = New System.Drawing.Point(236, 8)
        Me.TextBoxGlobalScale.Name = "TextBoxGlobalScale"
        Me.TextBoxGlobalScale.Size = New System.Drawing.Size(73, 20)
        Me.TextBoxGlobalScale.TabIndex = 13
        Me.TextBoxGlobalScale.Text = "1"
        '
        'ButtonScale
        '
        Me.ButtonScale.Location = New System.Drawing.Point(199, 83)
        Me.ButtonScale.Name = "ButtonScale"
        Me.ButtonScale.Size = New System.Drawing.Size(55, 20)
        Me.ButtonScale.TabIndex = 10
        Me.ButtonScale.Text = "Scale"
        Me.ButtonScale.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(134, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Global line type scale"
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.Color.White
        Me.TextBox4.ForeColor = System.Drawing.Color.Black
        Me.TextBox4.Location = New System.Drawing.Point(88, 83)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(105, 20)
        Me.TextBox4.TabIndex = 9
        Me.TextBox4.Text = "1"
        '
        'LabelScale
        '
        Me.LabelScale.AutoSize = True
        Me.LabelScale.Location = New System.Drawing.Point(7, 86)
        Me.LabelScale.Name = "LabelScale"
        Me.LabelScale.Size = New System.Drawing.Size(37, 13)
        Me.LabelScale.TabIndex = 8
        Me.LabelScale.Text = "Scale:"
        '
        'LabelPreview
        '
        Me.LabelPreview.AutoSize = True
        Me.LabelPreview.Location = New System.Drawing.Point(6, 201)
        Me.LabelPreview.Name = "LabelPreview"
        Me.LabelPreview.Size = New System.Drawing.Size(48, 13)
        Me.LabelPreview.TabIndex = 7
        Me.LabelPreview.Text = "Preview:"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(6, 217)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(303, 31)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'LabelFormat
        '
        Me.LabelFormat.AutoSize = True
        Me.LabelFormat.Location = New System.Drawing.Point(7, 120)
        Me.LabelFormat.Name = "LabelFormat"
        Me.LabelFormat.Size = New System.Drawing.Size(42, 13)
        Me.LabelFormat.TabIndex = 5
        Me.LabelFormat.Text = "Pattern"
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.White
        Me.TextBox3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBox3.ForeColor = System.Drawing.Color.Black
        Me.TextBox3.Location = New System.Drawing.Point(6, 136)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(303, 62)
        Me.TextBox3.TabIndex = 4
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.White
        Me.TextBox2.ForeColor = System.Drawing.Color.Black
        Me.TextBox2.Location = New System.Drawing.Point(88, 57)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(221, 20)
        Me.TextBox2.TabIndex = 3
        '
        'LabelDescription
        '
        Me.LabelDescription.AutoSize = True
        Me.LabelDescription.Location = New System.Drawing.Point(7, 60)
        Me.LabelDescription.Name = "LabelDescription"
        Me.LabelDescription.Size = New System.Drawing.Size(63, 13)
        Me.LabelDescription.TabIndex = 2
        Me.LabelDescription.Text = "Description"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.ForeColor = System.Drawing.Color.Black
        Me.TextBox1.Location = New System.Drawing.Point(88, 31)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(221, 20)
        Me.TextBox1.TabIndex = 1
        '
        'LabelName
        '
        Me.LabelName.AutoSize = True
        Me.LabelName.Location = New System.Drawing.Point(7, 34)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(38, 13)
        Me.LabelName.TabIndex = 0
        Me.LabelName.Text = "Name"
        '
        'LabelCurrentLineType
        '
        Me.LabelCurrentLineType.AutoSize = True
        Me.LabelCurrentLineType.ForeColor = System.Drawing.Color.Black
        Me.LabelCurrentLineType.Location = New System.Drawing.Point(7, 271)
        Me.LabelCurrentLineType.Name = "LabelCurrentLineType"
        Me.LabelCurrentLineType.Size = New System.Drawing.Size(87, 13)
        Me.LabelCurrentLineType.TabIndex = 2
        Me.LabelCurrentLineType.Text = "Current format:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(107, 271)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonNew
        '
        Me.ButtonNew.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonNew.Location = New System.Drawing.Point(110, 304)
        Me.ButtonNew.Name = "ButtonNew"
        Me.ButtonNew.Size = New System.Drawing.Size(75, 23)
        Me.ButtonNew.TabIndex = 4
        Me.ButtonNew.Text = "New"
        Me.ButtonNew.UseVisualStyleBackColor = False
        '
        'ButtonAddFromFile
        '
        Me.ButtonAddFromFile.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonAddFromFile.Image = CType(resources.GetObject("ButtonAddFromFile.Image"), System.Drawing.Image)
        Me.ButtonAddFromFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonAddFromFile.Location = New System.Drawing.Point(191, 304)
        Me.ButtonAddFromFile.Name = "ButtonAddFromFile"
        Me.ButtonAddFromFile.Size = New System.Drawing.Size(111, 23)
        Me.ButtonAddFromFile.TabIndex = 5
        Me.ButtonAddFromFile.Text = "Add from file"
        Me.ButtonAddFromFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonAddFromFile.UseVisualStyleBackColor = False
        '
        'ButtonDelete
        '
        Me.ButtonDelete.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonDelete.Location = New System.Drawing.Point(308, 304)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(75, 23)
        Me.ButtonDelete.TabIndex = 6
        Me.ButtonDelete.Text = "Delete"
        Me.ButtonDelete.UseVisualStyleBackColor = False
        '
        'ButtonCurrent
        '
        Me.ButtonCurrent.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonCurrent.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonCurrent.Location = New System.Drawing.Point(389, 304)
        Me.ButtonCurrent.Name = "ButtonCurrent"
        Me.ButtonCurrent.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCurrent.TabIndex = 7
        Me.ButtonCurrent.Text = "Current"
        Me.ButtonCurrent.UseVisualStyleBackColor = False
        '
        'ButtonOK
        '
        Me.ButtonOK.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonOK.Location = New System.Drawing.Point(308, 346)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 9
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = False
        '
        'ButtonCancel
        '
        Me.ButtonCancel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonCancel.Location = New System.Drawing.Point(389, 346)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 11
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = False
        '
        'LineTypeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(469, 381)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCurrent)
        Me.Controls.Add(Me.ButtonDelete)
        Me.Controls.Add(Me.ButtonAddFromFile)
        Me.Controls.Add(Me.ButtonNew)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LabelCurrentLineType)
        Me.Controls.Add(Me.GroupBoxDetails)
        Me.Controls.Add(Me.ListBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LineTypeForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LineTypeForm"
        Me.GroupBoxDetails.ResumeLayout(False)
        Me.GroupBoxDetails.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents GroupBoxDetails As System.Windows.Forms.GroupBox
    Friend WithEvents LabelPreview As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelFormat As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents LabelDescription As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents LabelCurrentLineType As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ButtonNew As System.Windows.Forms.Button
    Friend WithEvents ButtonAddFromFile As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonCurrent As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents LabelScale As System.Windows.Forms.Label
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonScale As System.Windows.Forms.Button
    Friend WithEvents TextBoxGlobalScale As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
