Namespace FontImport
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FontImport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FontImport))
        Me.PicturePreview = New System.Windows.Forms.PictureBox()
        Me.LabelFontName = New System.Windows.Forms.Label()
        Me.ComboFontName = New System.Windows.Forms.ComboBox()
        Me.LabelHeight = New System.Windows.Forms.Label()
        Me.ButtonSetCurrent = New System.Windows.Forms.Button()
        Me.ButtonNew = New System.Windows.Forms.Button()
        Me.LabelCurrentTextStyle = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.ButtonApply = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListView()
        Me.GroupBoxFont = New System.Windows.Forms.GroupBox()
        Me.Checkitalic = New System.Windows.Forms.CheckBox()
        Me.CheckBold = New System.Windows.Forms.CheckBox()
        Me.TextBoxFontsize = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckStrikeOut = New System.Windows.Forms.CheckBox()
        Me.CheckUnderline = New System.Windows.Forms.CheckBox()
        Me.LabelPreview = New System.Windows.Forms.Label()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxObliqueAngle = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxWidtFactor = New System.Windows.Forms.TextBox()
        Me.CheckBoxUpside = New System.Windows.Forms.CheckBox()
        Me.CheckBoxBackwards = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.PicturePreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxFont.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PicturePreview
        '
        Me.PicturePreview.BackColor = System.Drawing.Color.White
        Me.PicturePreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicturePreview.Location = New System.Drawing.Point(8, 261)
        Me.PicturePreview.Name = "PicturePreview"
        Me.PicturePreview.Size = New System.Drawing.Size(179, 79)
        Me.PicturePreview.TabIndex = 2
        Me.PicturePreview.TabStop = False
        '
        'LabelFontName
        '
        Me.LabelFontName.AutoSize = True
        Me.LabelFontName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelFontName.Location = New System.Drawing.Point(14, 21)
        Me.LabelFontName.Name = "LabelFontName"
        Me.LabelFontName.Size = New System.Drawing.Size(59, 13)
        Me.LabelFontName.TabIndex = 13
        Me.LabelFontName.Text = "Font Name"
        '
        'ComboFontName
        '
        Me.ComboFontName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFontName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboFontName.FormattingEnabled = True
        Me.ComboFontName.Location = New System.Drawing.Point(17, 37)
        Me.ComboFontName.Name = "ComboFontName"
        Me.ComboFontName.Size = New System.Drawing.Size(223, 22)
        Me.ComboFontName.TabIndex = 1
        '
        'LabelHeight
        '
        Me.LabelHeight.AutoSize = True
        Me.LabelHeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelHeight.Location = New System.Drawing.Point(243, 16)
        Me.LabelHeight.Name = "LabelHeight"
        Me.LabelHeight.Size = New System.Drawing.Size(41, 13)
        Me.LabelHeight.TabIndex = 14
        Me.LabelHeight.Text = "Font Tag"
        '
        'ButtonSetCurrent
        '
        Me.ButtonSetCurrent.Enabled = False
        Me.ButtonSetCurrent.Location = New System.Drawing.Point(546, 54)
        Me.ButtonSetCurrent.Name = "ButtonSetCurrent"
        Me.ButtonSetCurrent.Size = New System.Drawing.Size(94, 25)
        Me.ButtonSetCurrent.TabIndex = 8
        Me.ButtonSetCurrent.Text = "Set Current"
        Me.ButtonSetCurrent.UseVisualStyleBackColor = True
        '
        'ButtonNew
        '
        Me.ButtonNew.Location = New System.Drawing.Point(546, 98)
        Me.ButtonNew.Name = "ButtonNew"
        Me.ButtonNew.Size = New System.Drawing.Size(94, 25)
        Me.ButtonNew.TabIndex = 9
        Me.ButtonNew.Text = "New"
        Me.ButtonNew.UseVisualStyleBackColor = True
        '
        'LabelCurrentTextStyle
        '
        Me.LabelCurrentTextStyle.AutoSize = True
        Me.LabelCurrentTextStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelCurrentTextStyle.Location = New System.Drawing.Point(5, 9)
        Me.LabelCurrentTextStyle.Name = "LabelCurrentTextStyle"
        Me.LabelCurrentTextStyle.Size = New System.Drawing.Size(86, 13)
        Me.LabelCurrentTextStyle.TabIndex = 11
        Me.LabelCurrentTextStyle.Text = "Current Text Style"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label6.Location = New System.Drawing.Point(97, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Current Text "
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Enabled = False
        Me.ButtonDelete.Location = New System.Drawing.Point(546, 142)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(94, 25)
        Me.ButtonDelete.TabIndex = 13
        Me.ButtonDelete.Text = "Rename"
        Me.ButtonDelete.UseVisualStyleBackColor = True
        '
        'ButtonApply
        '
        Me.ButtonApply.Enabled = False
        Me.ButtonApply.Location = New System.Drawing.Point(439, 353)
        Me.ButtonApply.Name = "ButtonApply"
        Me.ButtonApply.Size = New System.Drawing.Size(92, 27)
        Me.ButtonApply.TabIndex = 14
        Me.ButtonApply.Text = "Delete "
        Me.ButtonApply.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ListBox1.FullRowSelect = True
        Me.ListBox1.LabelEdit = True
        Me.ListBox1.Location = New System.Drawing.Point(8, 54)
        Me.ListBox1.MultiSelect = False
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.OwnerDraw = True
        Me.ListBox1.Size = New System.Drawing.Size(179, 175)
        Me.ListBox1.TabIndex = 17
        Me.ListBox1.UseCompatibleStateImageBehavior = False
        Me.ListBox1.View = System.Windows.Forms.View.List
        '
        'GroupBoxFont
        '
        Me.GroupBoxFont.Controls.Add(Me.Checkitalic)
        Me.GroupBoxFont.Controls.Add(Me.CheckBold)
        Me.GroupBoxFont.Controls.Add(Me.TextBoxFontsize)
        Me.GroupBoxFont.Controls.Add(Me.LabelHeight)
        Me.GroupBoxFont.Controls.Add(Me.Label1)
        Me.GroupBoxFont.Controls.Add(Me.ComboFontName)
        Me.GroupBoxFont.Controls.Add(Me.CheckStrikeOut)
        Me.GroupBoxFont.Controls.Add(Me.CheckUnderline)
        Me.GroupBoxFont.Controls.Add(Me.LabelFontName)
        Me.GroupBoxFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxFont.Location = New System.Drawing.Point(193, 48)
        Me.GroupBoxFont.Name = "GroupBoxFont"
        Me.GroupBoxFont.Size = New System.Drawing.Size(338, 141)
        Me.GroupBoxFont.TabIndex = 18
        Me.GroupBoxFont.TabStop = False
        Me.GroupBoxFont.Text = "Font"
        '
        'Checkitalic
        '
        Me.Checkitalic.Appearance = System.Windows.Forms.Appearance.Button
        Me.Checkitalic.AutoSize = True
        Me.Checkitalic.Image = CType(resources.GetObject("Checkitalic.Image"), System.Drawing.Image)
        Me.Checkitalic.Location = New System.Drawing.Point(51, 95)
        Me.Checkitalic.Name = "Checkitalic"
        Me.Checkitalic.Size = New System.Drawing.Size(26, 22)
        Me.Checkitalic.TabIndex = 18
        Me.Checkitalic.UseVisualStyleBackColor = True
        '
        'CheckBold
        '
        Me.CheckBold.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBold.AutoSize = True
        Me.CheckBold.Image = CType(resources.GetObject("CheckBold.Image"), System.Drawing.Image)
        Me.CheckBold.Location = New System.Drawing.Point(17, 95)
        Me.CheckBold.Name = "CheckBold"
        Me.CheckBold.Size = New System.Drawing.Size(26, 22)
        Me.CheckBold.TabIndex = 17
        Me.CheckBold.UseVisualStyleBackColor = True
        '
        'TextBoxFontsize
        '
        Me.TextBoxFontsize.FormattingEnabled = True
        Me.TextBoxFontsize.Items.AddRange(New Object() {"1", "1.5", "2", "2.5", "3", "3.5", "4", "4.5", "5", "5.5", "6", "6.5", "7", "7.5", "8", "8.5", "9", "9.5", "10", "10.5", "11", "11.5", "12", "12.5"})
        Me.TextBoxFontsize.Location = New System.Drawing.Point(246, 37)
        Me.TextBoxFontsize.Name = "TextBoxFontsize"
        Me.TextBoxFontsize.Size = New System.Drawing.Size(78, 21)
        Me.TextBoxFontsize.TabIndex = 16
        Me.TextBoxFontsize.Text = "1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label1.Location = New System.Drawing.Point(18, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Text Styles"
        '
        'CheckStrikeOut
        '
        Me.CheckStrikeOut.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckStrikeOut.AutoSize = True
        Me.CheckStrikeOut.Image = CType(resources.GetObject("CheckStrikeOut.Image"), System.Drawing.Image)
        Me.CheckStrikeOut.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckStrikeOut.Location = New System.Drawing.Point(119, 95)
        Me.CheckStrikeOut.Name = "CheckStrikeOut"
        Me.CheckStrikeOut.Size = New System.Drawing.Size(26, 22)
        Me.CheckStrikeOut.TabIndex = 20
        Me.CheckStrikeOut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckStrikeOut.UseVisualStyleBackColor = True
        '
        'CheckUnderline
        '
        Me.CheckUnderline.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckUnderline.AutoSize = True
        Me.CheckUnderline.Image = CType(resources.GetObject("CheckUnderline.Image"), System.Drawing.Image)
        Me.CheckUnderline.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.CheckUnderline.Location = New System.Drawing.Point(85, 95)
        Me.CheckUnderline.Name = "CheckUnderline"
        Me.CheckUnderline.Size = New System.Drawing.Size(26, 22)
        Me.CheckUnderline.TabIndex = 21
        Me.CheckUnderline.UseVisualStyleBackColor = True
        '
        'LabelPreview
        '
        Me.LabelPreview.AutoSize = True
        Me.LabelPreview.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelPreview.Location = New System.Drawing.Point(5, 245)
        Me.LabelPreview.Name = "LabelPreview"
        Me.LabelPreview.Size = New System.Drawing.Size(48, 13)
        Me.LabelPreview.TabIndex = 19
        Me.LabelPreview.Text = "Preview"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(548, 353)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(92, 27)
        Me.ButtonCancel.TabIndex = 20
        Me.ButtonCancel.Text = "Apply"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(537, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 21
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.TextBoxObliqueAngle)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.TextBoxWidtFactor)
        Me.GroupBox2.Controls.Add(Me.CheckBoxUpside)
        Me.GroupBox2.Controls.Add(Me.CheckBoxBackwards)
        Me.GroupBox2.Location = New System.Drawing.Point(193, 195)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(338, 145)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Effects"
        '
        'Label10
        '
        Me.Label10.Image = CType(resources.GetObject("Label10.Image"), System.Drawing.Image)
        Me.Label10.Location = New System.Drawing.Point(13, 72)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 17)
        Me.Label10.TabIndex = 28
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label3.Location = New System.Drawing.Point(207, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Oblique Angle"
        '
        'TextBoxObliqueAngle
        '
        Me.TextBoxObliqueAngle.Location = New System.Drawing.Point(210, 92)
        Me.TextBoxObliqueAngle.Name = "TextBoxObliqueAngle"
        Me.TextBoxObliqueAngle.Size = New System.Drawing.Size(114, 20)
        Me.TextBoxObliqueAngle.TabIndex = 19
        Me.TextBoxObliqueAngle.Text = "1"
        '
        'Label9
        '
        Me.Label9.Image = CType(resources.GetObject("Label9.Image"), System.Drawing.Image)
        Me.Label9.Location = New System.Drawing.Point(13, 36)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(24, 17)
        Me.Label9.TabIndex = 27
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label2.Location = New System.Drawing.Point(207, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Width Factor"
        '
        'TextBoxWidtFactor
        '
        Me.TextBoxWidtFactor.Location = New System.Drawing.Point(210, 36)
        Me.TextBoxWidtFactor.Name = "TextBoxWidtFactor"
        Me.TextBoxWidtFactor.Size = New System.Drawing.Size(114, 20)
        Me.TextBoxWidtFactor.TabIndex = 17
        Me.TextBoxWidtFactor.Text = "1"
        '
        'CheckBoxUpside
        '
        Me.CheckBoxUpside.AutoSize = True
        Me.CheckBoxUpside.Location = New System.Drawing.Point(43, 36)
        Me.CheckBoxUpside.Name = "CheckBoxUpside"
        Me.CheckBoxUpside.Size = New System.Drawing.Size(88, 17)
        Me.CheckBoxUpside.TabIndex = 0
        Me.CheckBoxUpside.Text = "Backwards"
        Me.CheckBoxUpside.UseVisualStyleBackColor = True
        '
        'CheckBoxBackwards
        '
        Me.CheckBoxBackwards.AutoSize = True
        Me.CheckBoxBackwards.Location = New System.Drawing.Point(43, 72)
        Me.CheckBoxBackwards.Name = "CheckBoxBackwards"
        Me.CheckBoxBackwards.Size = New System.Drawing.Size(79, 17)
        Me.CheckBoxBackwards.TabIndex = 1
        Me.CheckBoxBackwards.Text = "Upside Down"
        Me.CheckBoxBackwards.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(5, 343)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(319, 16)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Effect"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label5.Location = New System.Drawing.Point(5, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Fonts"
        '
        'FontImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(656, 389)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.LabelPreview)
        Me.Controls.Add(Me.GroupBoxFont)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.ButtonApply)
        Me.Controls.Add(Me.ButtonDelete)
        Me.Controls.Add(Me.PicturePreview)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LabelCurrentTextStyle)
        Me.Controls.Add(Me.ButtonNew)
        Me.Controls.Add(Me.ButtonSetCurrent)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FontImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Font Management"
        CType(Me.PicturePreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxFont.ResumeLayout(False)
        Me.GroupBoxFont.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PicturePreview As PictureBox
    Friend WithEvents ComboFontName As ComboBox
    Friend WithEvents ButtonSetCurrent As Button
    Friend WithEvents ButtonNew As Button
    Friend WithEvents LabelCurrentTextStyle As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents FontDialog1 As FontDialog
    Friend WithEvents LabelFontName As Label
    Friend WithEvents ButtonDelete As Button
    Friend WithEvents LabelHeight As Label
    Friend WithEvents ButtonApply As Button
    Friend WithEvents ListBox1 As ListView
    Friend WithEvents GroupBoxFont As GroupBox
    Friend WithEvents LabelPreview As Label
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBoxObliqueAngle As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBoxWidtFactor As TextBox
    Friend WithEvents CheckBoxBackwards As CheckBox
    Friend WithEvents CheckBoxUpside As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents CheckUnderline As CheckBox
    Friend WithEvents CheckStrikeOut As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Checkitalic As CheckBox
    Friend WithEvents CheckBold As CheckBox
    Friend WithEvents TextBoxFontsize As ComboBox
End Class
End Namespace
