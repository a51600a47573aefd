<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FontEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FontEdit))
        Me.FontEditTextStyle = New System.Windows.Forms.ComboBox
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.LabelTextStyle = New System.Windows.Forms.Label
        Me.FontEditText = New System.Windows.Forms.TextBox
        Me.FontEditHeight = New System.Windows.Forms.ComboBox
        Me.FontEditRotation = New System.Windows.Forms.ComboBox
        Me.LabelHeight = New System.Windows.Forms.Label
        Me.LabelRottaion = New System.Windows.Forms.Label
        Me.FontEditCheck3D = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'FontEditTextStyle
        '
        Me.FontEditTextStyle.BackColor = System.Drawing.Color.White
        Me.FontEditTextStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontEditTextStyle.FormattingEnabled = True
        Me.FontEditTextStyle.Location = New System.Drawing.Point(144, 12)
        Me.FontEditTextStyle.Name = "FontEditTextStyle"
        Me.FontEditTextStyle.Size = New System.Drawing.Size(159, 21)
        Me.FontEditTextStyle.TabIndex = 1
        '
        'ButtonOK
        '
        Me.ButtonOK.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonOK.ForeColor = System.Drawing.Color.Black
        Me.ButtonOK.Image = CType(resources.GetObject("ButtonOK.Image"), System.Drawing.Image)
        Me.ButtonOK.Location = New System.Drawing.Point(237, 127)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(66, 23)
        Me.ButtonOK.TabIndex = 5
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ButtonOK.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(9, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Metin"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelTextStyle
        '
        Me.LabelTextStyle.BackColor = System.Drawing.Color.Transparent
        Me.LabelTextStyle.ForeColor = System.Drawing.Color.Black
        Me.LabelTextStyle.Location = New System.Drawing.Point(65, 15)
        Me.LabelTextStyle.Name = "LabelTextStyle"
        Me.LabelTextStyle.Size = New System.Drawing.Size(73, 13)
        Me.LabelTextStyle.TabIndex = 17
        Me.LabelTextStyle.Text = "Yazı Tipi"
        Me.LabelTextStyle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FontEditText
        '
        Me.FontEditText.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FontEditText.Location = New System.Drawing.Point(12, 97)
        Me.FontEditText.Name = "FontEditText"
        Me.FontEditText.Size = New System.Drawing.Size(291, 23)
        Me.FontEditText.TabIndex = 21
        Me.FontEditText.Text = "Metin"
        '
        'FontEditHeight
        '
        Me.FontEditHeight.BackColor = System.Drawing.Color.White
        Me.FontEditHeight.FormattingEnabled = True
        Me.FontEditHeight.Items.AddRange(New Object() {"Pusula", "Arial Black", "Arial Narrow", "Book Antiqua", "Bookman Old Style", "Castellar", "Century Gothic", "Century Schoolbook", "Comic Sans MS", "Courier", "Courier New", "Tahoma", "Goudy Old Style", "Impact", "Matisse ITC", "Modern No. 20", "Palatino Linotype", "Stencil", "Times New Roma", "Times New Roman", "Verdana", "Webdings", "Wingdings", "AARDVARK", "WTgeoms", "", "", "", "", "", "", "", "", "Arial", ""})
        Me.FontEditHeight.Location = New System.Drawing.Point(237, 39)
        Me.FontEditHeight.Name = "FontEditHeight"
        Me.FontEditHeight.Size = New System.Drawing.Size(66, 21)
        Me.FontEditHeight.TabIndex = 22
        Me.FontEditHeight.Text = "Tahoma"
        '
        'FontEditRotation
        '
        Me.FontEditRotation.BackColor = System.Drawing.Color.White
        Me.FontEditRotation.FormattingEnabled = True
        Me.FontEditRotation.Items.AddRange(New Object() {"0", "100", "Arial", "DXF.SHX", "DXF.shx", "Tahoma", "simplex", ""})
        Me.FontEditRotation.Location = New System.Drawing.Point(237, 66)
        Me.FontEditRotation.Name = "FontEditRotation"
        Me.FontEditRotation.Size = New System.Drawing.Size(66, 21)
        Me.FontEditRotation.TabIndex = 23
        Me.FontEditRotation.Text = "0"
        '
        'LabelHeight
        '
        Me.LabelHeight.BackColor = System.Drawing.Color.Transparent
        Me.LabelHeight.ForeColor = System.Drawing.Color.Black
        Me.LabelHeight.Location = New System.Drawing.Point(148, 42)
        Me.LabelHeight.Name = "LabelHeight"
        Me.LabelHeight.Size = New System.Drawing.Size(58, 13)
        Me.LabelHeight.TabIndex = 28
        Me.LabelHeight.Text = "Yüksekli"
        Me.LabelHeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelRottaion
        '
        Me.LabelRottaion.BackColor = System.Drawing.Color.Transparent
        Me.LabelRottaion.ForeColor = System.Drawing.Color.Black
        Me.LabelRottaion.Location = New System.Drawing.Point(148, 69)
        Me.LabelRottaion.Name = "LabelRottaion"
        Me.LabelRottaion.Size = New System.Drawing.Size(58, 13)
        Me.LabelRottaion.TabIndex = 29
        Me.LabelRottaion.Text = "Dönme"
        Me.LabelRottaion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FontEditCheck3D
        '
        Me.FontEditCheck3D.AutoSize = True
        Me.FontEditCheck3D.Location = New System.Drawing.Point(566, 11)
        Me.FontEditCheck3D.Name = "FontEditCheck3D"
        Me.FontEditCheck3D.Size = New System.Drawing.Size(40, 17)
        Me.FontEditCheck3D.TabIndex = 30
        Me.FontEditCheck3D.Text = "3D"
        Me.FontEditCheck3D.UseVisualStyleBackColor = True
        Me.FontEditCheck3D.Visible = False
        '
        'FontEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(320, 162)
        Me.Controls.Add(Me.FontEditCheck3D)
        Me.Controls.Add(Me.LabelRottaion)
        Me.Controls.Add(Me.LabelHeight)
        Me.Controls.Add(Me.FontEditRotation)
        Me.Controls.Add(Me.FontEditHeight)
        Me.Controls.Add(Me.FontEditText)
        Me.Controls.Add(Me.LabelTextStyle)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.FontEditTextStyle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FontEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FontEdit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FontEditTextStyle As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabelTextStyle As System.Windows.Forms.Label
    Friend WithEvents FontEditHeight As System.Windows.Forms.ComboBox
    Friend WithEvents FontEditRotation As System.Windows.Forms.ComboBox
    Friend WithEvents LabelHeight As System.Windows.Forms.Label
    Friend WithEvents LabelRottaion As System.Windows.Forms.Label
    Public WithEvents FontEditText As System.Windows.Forms.TextBox
    Public WithEvents FontEditCheck3D As System.Windows.Forms.CheckBox
End Class
