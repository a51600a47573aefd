Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSablon

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents CustomGroupIletken As ObjLib.CustomGroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox_iletken_kot2 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox_iletken_kot1 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox_iletken_uzunluk As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBox_iletken_f_min As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBox_iletken_f_max As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox_iletken_yukseklik As System.Windows.Forms.TextBox
    Friend WithEvents Combo_iletken_kesit As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Combo_iletken_tesis As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Combo_iletken_doseme As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label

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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CustomGroupIletken = New ObjLib.CustomGroupBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.TextBox_iletken_kot2 = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.TextBox_iletken_kot1 = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.TextBox_iletken_uzunluk = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.TextBox_iletken_f_min = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.TextBox_iletken_f_max = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.TextBox_iletken_yukseklik = New System.Windows.Forms.TextBox
        Me.Combo_iletken_kesit = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Combo_iletken_tesis = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Combo_iletken_doseme = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.CustomGroupIletken.SuspendLayout()
        Me.SuspendLayout()
        '
        'CustomGroupIletken
        '
        Me.CustomGroupIletken.BackColor = System.Drawing.SystemColors.Control
        Me.CustomGroupIletken.Controls.Add(Me.Label2)
        Me.CustomGroupIletken.Controls.Add(Me.TextBox2)
        Me.CustomGroupIletken.Controls.Add(Me.Label1)
        Me.CustomGroupIletken.Controls.Add(Me.TextBox1)
        Me.CustomGroupIletken.Controls.Add(Me.Label25)
        Me.CustomGroupIletken.Controls.Add(Me.TextBox_iletken_kot2)
        Me.CustomGroupIletken.Controls.Add(Me.Label24)
        Me.CustomGroupIletken.Controls.Add(Me.TextBox_iletken_kot1)
        Me.CustomGroupIletken.Controls.Add(Me.Label23)
        Me.CustomGroupIletken.Controls.Add(Me.TextBox_iletken_uzunluk)
        Me.CustomGroupIletken.Controls.Add(Me.Label22)
        Me.CustomGroupIletken.Controls.Add(Me.TextBox_iletken_f_min)
        Me.CustomGroupIletken.Controls.Add(Me.Label21)
        Me.CustomGroupIletken.Controls.Add(Me.TextBox_iletken_f_max)
        Me.CustomGroupIletken.Controls.Add(Me.Label20)
        Me.CustomGroupIletken.Controls.Add(Me.TextBox_iletken_yukseklik)
        Me.CustomGroupIletken.Controls.Add(Me.Combo_iletken_kesit)
        Me.CustomGroupIletken.Controls.Add(Me.Label19)
        Me.CustomGroupIletken.Controls.Add(Me.Combo_iletken_tesis)
        Me.CustomGroupIletken.Controls.Add(Me.Label18)
        Me.CustomGroupIletken.Controls.Add(Me.Combo_iletken_doseme)
        Me.CustomGroupIletken.Controls.Add(Me.Label17)
        Me.CustomGroupIletken.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CustomGroupIletken.Location = New System.Drawing.Point(6, 6)
        Me.CustomGroupIletken.Name = "CustomGroupIletken"
        Me.CustomGroupIletken.Radious = 20
        Me.CustomGroupIletken.Size = New System.Drawing.Size(235, 362)
        Me.CustomGroupIletken.TabIndex = 23
        Me.CustomGroupIletken.TabStop = False
        Me.CustomGroupIletken.Text = "İletken Özellikleri"
        Me.CustomGroupIletken.TitleBackColor = System.Drawing.Color.SteelBlue
        Me.CustomGroupIletken.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CustomGroupIletken.TitleForeColor = System.Drawing.Color.White
        Me.CustomGroupIletken.TitleHatchStyle = System.Drawing.Drawing2D.HatchStyle.Wave
        Me.CustomGroupIletken.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(34, 326)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(35, 13)
        Me.Label25.TabIndex = 36
        Me.Label25.Text = "Kot 2:"
        '
        'TextBox_iletken_kot2
        '
        Me.TextBox_iletken_kot2.Location = New System.Drawing.Point(85, 327)
        Me.TextBox_iletken_kot2.Name = "TextBox_iletken_kot2"
        Me.TextBox_iletken_kot2.Size = New System.Drawing.Size(133, 20)
        Me.TextBox_iletken_kot2.TabIndex = 35
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(34, 301)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(35, 13)
        Me.Label24.TabIndex = 34
        Me.Label24.Text = "Kot 1:"
        '
        'TextBox_iletken_kot1
        '
        Me.TextBox_iletken_kot1.Location = New System.Drawing.Point(85, 301)
        Me.TextBox_iletken_kot1.Name = "TextBox_iletken_kot1"
        Me.TextBox_iletken_kot1.Size = New System.Drawing.Size(133, 20)
        Me.TextBox_iletken_kot1.TabIndex = 33
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(20, 276)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(49, 13)
        Me.Label23.TabIndex = 32
        Me.Label23.Text = "Uzunluk:"
        '
        'TextBox_iletken_uzunluk
        '
        Me.TextBox_iletken_uzunluk.Location = New System.Drawing.Point(85, 275)
        Me.TextBox_iletken_uzunluk.Name = "TextBox_iletken_uzunluk"
        Me.TextBox_iletken_uzunluk.Size = New System.Drawing.Size(133, 20)
        Me.TextBox_iletken_uzunluk.TabIndex = 31
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(30, 251)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(39, 13)
        Me.Label22.TabIndex = 30
        Me.Label22.Text = "Kot 2 :"
        '
        'TextBox_iletken_f_min
        '
        Me.TextBox_iletken_f_min.Location = New System.Drawing.Point(85, 249)
        Me.TextBox_iletken_f_min.Name = "TextBox_iletken_f_min"
        Me.TextBox_iletken_f_min.Size = New System.Drawing.Size(133, 20)
        Me.TextBox_iletken_f_min.TabIndex = 29
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(27, 226)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(42, 13)
        Me.Label21.TabIndex = 28
        Me.Label21.Text = "Kot 1 :"
        '
        'TextBox_iletken_f_max
        '
        Me.TextBox_iletken_f_max.Location = New System.Drawing.Point(85, 224)
        Me.TextBox_iletken_f_max.Name = "TextBox_iletken_f_max"
        Me.TextBox_iletken_f_max.Size = New System.Drawing.Size(133, 20)
        Me.TextBox_iletken_f_max.TabIndex = 27
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(13, 201)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(56, 13)
        Me.Label20.TabIndex = 26
        Me.Label20.Text = "Frekans min:"
        '
        'TextBox_iletken_yukseklik
        '
        Me.TextBox_iletken_yukseklik.Location = New System.Drawing.Point(85, 198)
        Me.TextBox_iletken_yukseklik.Name = "TextBox_iletken_yukseklik"
        Me.TextBox_iletken_yukseklik.Size = New System.Drawing.Size(133, 20)
        Me.TextBox_iletken_yukseklik.TabIndex = 25
        '
        'Combo_iletken_kesit
        '
        Me.Combo_iletken_kesit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_iletken_kesit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Combo_iletken_kesit.FormattingEnabled = True
        Me.Combo_iletken_kesit.Items.AddRange(New Object() {"Alüminyum Kaplı Çelik", "Bakır", "Alüminyum", "Kompozit", "", "", "", "", "", "", "", "", "", "", "", "", ""})
        Me.Combo_iletken_kesit.Location = New System.Drawing.Point(85, 99)
        Me.Combo_iletken_kesit.Name = "Combo_iletken_kesit"
        Me.Combo_iletken_kesit.Size = New System.Drawing.Size(133, 21)
        Me.Combo_iletken_kesit.TabIndex = 23
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(37, 102)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(42, 13)
        Me.Label19.TabIndex = 24
        Me.Label19.Text = "İletken :"
        '
        'Combo_iletken_tesis
        '
        Me.Combo_iletken_tesis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_iletken_tesis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Combo_iletken_tesis.FormattingEnabled = True
        Me.Combo_iletken_tesis.Items.AddRange(New Object() {"Toprak Kablo", "Havai Hat", "Rüzgar Tesisi", "Toplu Konut"})
        Me.Combo_iletken_tesis.Location = New System.Drawing.Point(85, 70)
        Me.Combo_iletken_tesis.Name = "Combo_iletken_tesis"
        Me.Combo_iletken_tesis.Size = New System.Drawing.Size(133, 21)
        Me.Combo_iletken_tesis.TabIndex = 21
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(44, 73)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(35, 13)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Tesis :"
        '
        'Combo_iletken_doseme
        '
        Me.Combo_iletken_doseme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_iletken_doseme.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Combo_iletken_doseme.FormattingEnabled = True
        Me.Combo_iletken_doseme.Items.AddRange(New Object() {"Asfaltlı Zeminler", "Bozuk Zeminler"})
        Me.Combo_iletken_doseme.Location = New System.Drawing.Point(85, 43)
        Me.Combo_iletken_doseme.Name = "Combo_iletken_doseme"
        Me.Combo_iletken_doseme.Size = New System.Drawing.Size(81, 21)
        Me.Combo_iletken_doseme.TabIndex = 19
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(30, 46)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 13)
        Me.Label17.TabIndex = 20
        Me.Label17.Text = "Döşeme :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(51, 129)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = ""
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(85, 126)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(133, 20)
        Me.TextBox1.TabIndex = 37
        Me.TextBox1.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 155)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = ""
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(85, 152)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(66, 20)
        Me.TextBox2.TabIndex = 39
        Me.TextBox2.Text = ""
        '
        'FormSablon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(248, 406)
        Me.Controls.Add(Me.CustomGroupIletken)
        Me.Name = "FormSablon"
        Me.Text = "FormSablon"
        Me.CustomGroupIletken.ResumeLayout(False)
        Me.CustomGroupIletken.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
