<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlockDefinition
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlockDefinition))
        Me.ComboBlockName = New System.Windows.Forms.ComboBox()
        Me.LabelBlockName = New System.Windows.Forms.Label()
        Me.GroupBoxBasePoint = New System.Windows.Forms.GroupBox()
        Me.ButtonPickPoint = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBoxZ = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBoxY = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxX = New System.Windows.Forms.TextBox()
        Me.GroupBoxObject = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelSelectedObj = New System.Windows.Forms.Label()
        Me.PictureBoxSelectedObj = New System.Windows.Forms.PictureBox()
        Me.RadioButtonDelete = New System.Windows.Forms.RadioButton()
        Me.RadioButtonConvertBlock = New System.Windows.Forms.RadioButton()
        Me.RadioButtonRetain = New System.Windows.Forms.RadioButton()
        Me.ButtonSelectObject = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.GroupBoxCathegory = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.ComboBoxCathegory = New System.Windows.Forms.ComboBox()
        Me.CheckBoxFixScale = New System.Windows.Forms.CheckBox()
        Me.GroupBoxBasePoint.SuspendLayout()
        Me.GroupBoxObject.SuspendLayout()
        CType(Me.PictureBoxSelectedObj, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxCathegory.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboBlockName
        '
        Me.ComboBlockName.FormattingEnabled = True
        Me.ComboBlockName.Location = New System.Drawing.Point(94, 12)
        Me.ComboBlockName.Name = "ComboBlockName"
        Me.ComboBlockName.Size = New System.Drawing.Size(197, 21)
        Me.ComboBlockName.TabIndex = 17
        '
        'LabelBlockName
        '
        Me.LabelBlockName.AutoSize = True
        Me.LabelBlockName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelBlockName.Location = New System.Drawing.Point(4, 15)
        Me.LabelBlockName.Name = "LabelBlockName"
        Me.LabelBlockName.Size = New System.Drawing.Size(79, 13)
        Me.LabelBlockName.TabIndex = 16
        Me.LabelBlockName.Text = "Blok Adı             "
        '
        'GroupBoxBasePoint
        '
        Me.GroupBoxBasePoint.Controls.Add(Me.ButtonPickPoint)
        Me.GroupBoxBasePoint.Controls.Add(Me.Label1)
        Me.GroupBoxBasePoint.Controls.Add(Me.Label7)
        Me.GroupBoxBasePoint.Controls.Add(Me.TextBoxZ)
        Me.GroupBoxBasePoint.Controls.Add(Me.Label6)
        Me.GroupBoxBasePoint.Controls.Add(Me.TextBoxY)
        Me.GroupBoxBasePoint.Controls.Add(Me.Label5)
        Me.GroupBoxBasePoint.Controls.Add(Me.TextBoxX)
        Me.GroupBoxBasePoint.Location = New System.Drawing.Point(6, 53)
        Me.GroupBoxBasePoint.Name = "GroupBoxBasePoint"
        Me.GroupBoxBasePoint.Size = New System.Drawing.Size(229, 159)
        Me.GroupBoxBasePoint.TabIndex = 18
        Me.GroupBoxBasePoint.TabStop = False
        Me.GroupBoxBasePoint.Text = "Taban Noktası       "
        '
        'ButtonPickPoint
        '
        Me.ButtonPickPoint.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonPickPoint.BackgroundImage = CType(resources.GetObject("ButtonPickPoint.BackgroundImage"), System.Drawing.Image)
        Me.ButtonPickPoint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ButtonPickPoint.ImageKey = "(yok)"
        Me.ButtonPickPoint.Location = New System.Drawing.Point(32, 20)
        Me.ButtonPickPoint.Name = "ButtonPickPoint"
        Me.ButtonPickPoint.Size = New System.Drawing.Size(26, 25)
        Me.ButtonPickPoint.TabIndex = 18
        Me.ButtonPickPoint.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(61, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Nokta Seç"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 114)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Z "
        '
        'TextBoxZ
        '
        Me.TextBoxZ.Location = New System.Drawing.Point(32, 111)
        Me.TextBoxZ.Name = "TextBoxZ"
        Me.TextBoxZ.Size = New System.Drawing.Size(141, 20)
        Me.TextBoxZ.TabIndex = 16
        Me.TextBoxZ.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Y "
        '
        'TextBoxY
        '
        Me.TextBoxY.Location = New System.Drawing.Point(32, 81)
        Me.TextBoxY.Name = "TextBoxY"
        Me.TextBoxY.Size = New System.Drawing.Size(141, 20)
        Me.TextBoxY.TabIndex = 14
        Me.TextBoxY.Text = "0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "X "
        '
        'TextBoxX
        '
        Me.TextBoxX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxX.Location = New System.Drawing.Point(32, 52)
        Me.TextBoxX.Name = "TextBoxX"
        Me.TextBoxX.Size = New System.Drawing.Size(141, 20)
        Me.TextBoxX.TabIndex = 12
        Me.TextBoxX.Text = "0"
        '
        'GroupBoxObject
        '
        Me.GroupBoxObject.Controls.Add(Me.Label2)
        Me.GroupBoxObject.Controls.Add(Me.LabelSelectedObj)
        Me.GroupBoxObject.Controls.Add(Me.PictureBoxSelectedObj)
        Me.GroupBoxObject.Controls.Add(Me.RadioButtonDelete)
        Me.GroupBoxObject.Controls.Add(Me.RadioButtonConvertBlock)
        Me.GroupBoxObject.Controls.Add(Me.RadioButtonRetain)
        Me.GroupBoxObject.Controls.Add(Me.ButtonSelectObject)
        Me.GroupBoxObject.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxObject.Location = New System.Drawing.Point(241, 54)
        Me.GroupBoxObject.Name = "GroupBoxObject"
        Me.GroupBoxObject.Size = New System.Drawing.Size(224, 158)
        Me.GroupBoxObject.TabIndex = 19
        Me.GroupBoxObject.TabStop = False
        Me.GroupBoxObject.Text = "Nesneler               "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(53, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 13)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Nesne Seç(dışı)"
        '
        'LabelSelectedObj
        '
        Me.LabelSelectedObj.AutoSize = True
        Me.LabelSelectedObj.Location = New System.Drawing.Point(64, 128)
        Me.LabelSelectedObj.Name = "LabelSelectedObj"
        Me.LabelSelectedObj.Size = New System.Drawing.Size(101, 13)
        Me.LabelSelectedObj.TabIndex = 24
        Me.LabelSelectedObj.Text = "Seçili Nesne Yok."
        '
        'PictureBoxSelectedObj
        '
        Me.PictureBoxSelectedObj.Image = CType(resources.GetObject("PictureBoxSelectedObj.Image"), System.Drawing.Image)
        Me.PictureBoxSelectedObj.Location = New System.Drawing.Point(24, 128)
        Me.PictureBoxSelectedObj.Name = "PictureBoxSelectedObj"
        Me.PictureBoxSelectedObj.Size = New System.Drawing.Size(22, 18)
        Me.PictureBoxSelectedObj.TabIndex = 23
        Me.PictureBoxSelectedObj.TabStop = False
        Me.PictureBoxSelectedObj.Visible = False
        '
        'RadioButtonDelete
        '
        Me.RadioButtonDelete.AutoSize = True
        Me.RadioButtonDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButtonDelete.Location = New System.Drawing.Point(24, 98)
        Me.RadioButtonDelete.Name = "RadioButtonDelete"
        Me.RadioButtonDelete.Size = New System.Drawing.Size(55, 17)
        Me.RadioButtonDelete.TabIndex = 22
        Me.RadioButtonDelete.Text = "Seç    "
        Me.RadioButtonDelete.UseVisualStyleBackColor = True
        '
        'RadioButtonConvertBlock
        '
        Me.RadioButtonConvertBlock.AutoSize = True
        Me.RadioButtonConvertBlock.Checked = True
        Me.RadioButtonConvertBlock.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButtonConvertBlock.Location = New System.Drawing.Point(24, 75)
        Me.RadioButtonConvertBlock.Name = "RadioButtonConvertBlock"
        Me.RadioButtonConvertBlock.Size = New System.Drawing.Size(102, 17)
        Me.RadioButtonConvertBlock.TabIndex = 21
        Me.RadioButtonConvertBlock.TabStop = True
        Me.RadioButtonConvertBlock.Text = "Nesne Ekle"
        Me.RadioButtonConvertBlock.UseVisualStyleBackColor = True
        '
        'RadioButtonRetain
        '
        Me.RadioButtonRetain.AutoSize = True
        Me.RadioButtonRetain.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButtonRetain.Location = New System.Drawing.Point(24, 53)
        Me.RadioButtonRetain.Name = "RadioButtonRetain"
        Me.RadioButtonRetain.Size = New System.Drawing.Size(55, 17)
        Me.RadioButtonRetain.TabIndex = 20
        Me.RadioButtonRetain.Text = "Tut    "
        Me.RadioButtonRetain.UseVisualStyleBackColor = True
        '
        'ButtonSelectObject
        '
        Me.ButtonSelectObject.BackgroundImage = CType(resources.GetObject("ButtonSelectObject.BackgroundImage"), System.Drawing.Image)
        Me.ButtonSelectObject.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ButtonSelectObject.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonSelectObject.ImageKey = "(yok)"
        Me.ButtonSelectObject.Location = New System.Drawing.Point(24, 22)
        Me.ButtonSelectObject.Name = "ButtonSelectObject"
        Me.ButtonSelectObject.Size = New System.Drawing.Size(26, 25)
        Me.ButtonSelectObject.TabIndex = 18
        Me.ButtonSelectObject.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(308, 218)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(76, 28)
        Me.ButtonOK.TabIndex = 21
        Me.ButtonOK.Text = "Blok oluştur"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(389, 218)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(76, 28)
        Me.ButtonCancel.TabIndex = 22
        Me.ButtonCancel.Text = "İptal"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'GroupBoxCathegory
        '
        Me.GroupBoxCathegory.Controls.Add(Me.Label3)
        Me.GroupBoxCathegory.Controls.Add(Me.Button5)
        Me.GroupBoxCathegory.Controls.Add(Me.ComboBoxCathegory)
        Me.GroupBoxCathegory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxCathegory.Location = New System.Drawing.Point(7, 312)
        Me.GroupBoxCathegory.Name = "GroupBoxCathegory"
        Me.GroupBoxCathegory.Size = New System.Drawing.Size(376, 57)
        Me.GroupBoxCathegory.TabIndex = 24
        Me.GroupBoxCathegory.TabStop = False
        Me.GroupBoxCathegory.Text = "Kategori                "
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(105, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Kategori Seç      "
        '
        'Button5
        '
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Location = New System.Drawing.Point(350, 19)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(20, 20)
        Me.Button5.TabIndex = 1
        Me.Button5.Text = "+"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'ComboBoxCathegory
        '
        Me.ComboBoxCathegory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCathegory.FormattingEnabled = True
        Me.ComboBoxCathegory.Location = New System.Drawing.Point(199, 19)
        Me.ComboBoxCathegory.Name = "ComboBoxCathegory"
        Me.ComboBoxCathegory.Size = New System.Drawing.Size(145, 21)
        Me.ComboBoxCathegory.TabIndex = 0
        '
        'CheckBoxFixScale
        '
        Me.CheckBoxFixScale.AutoSize = True
        Me.CheckBoxFixScale.Location = New System.Drawing.Point(38, 218)
        Me.CheckBoxFixScale.Name = "CheckBoxFixScale"
        Me.CheckBoxFixScale.Size = New System.Drawing.Size(69, 17)
        Me.CheckBoxFixScale.TabIndex = 25
        Me.CheckBoxFixScale.Text = "ölçekle "
        Me.CheckBoxFixScale.UseVisualStyleBackColor = True
        '
        'BlockDefinition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(477, 252)
        Me.Controls.Add(Me.CheckBoxFixScale)
        Me.Controls.Add(Me.GroupBoxCathegory)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.GroupBoxObject)
        Me.Controls.Add(Me.GroupBoxBasePoint)
        Me.Controls.Add(Me.ComboBlockName)
        Me.Controls.Add(Me.LabelBlockName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BlockDefinition"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Blok Oluştur"
        Me.GroupBoxBasePoint.ResumeLayout(False)
        Me.GroupBoxBasePoint.PerformLayout()
        Me.GroupBoxObject.ResumeLayout(False)
        Me.GroupBoxObject.PerformLayout()
        CType(Me.PictureBoxSelectedObj, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxCathegory.ResumeLayout(False)
        Me.GroupBoxCathegory.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboBlockName As System.Windows.Forms.ComboBox
    Friend WithEvents LabelBlockName As System.Windows.Forms.Label
    Friend WithEvents GroupBoxBasePoint As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonPickPoint As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBoxZ As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBoxY As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxX As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxObject As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonSelectObject As System.Windows.Forms.Button
    Friend WithEvents LabelSelectedObj As System.Windows.Forms.Label
    Friend WithEvents PictureBoxSelectedObj As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButtonDelete As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonConvertBlock As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRetain As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBoxCathegory As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxCathegory As System.Windows.Forms.ComboBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxFixScale As System.Windows.Forms.CheckBox

End Class
