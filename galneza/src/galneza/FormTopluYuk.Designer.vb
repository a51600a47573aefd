Namespace galneza
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTopluYuk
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextAktifGuc = New System.Windows.Forms.TextBox()
        Me.TextCosq = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboTarife = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ComboFaz = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboDiversite = New System.Windows.Forms.ComboBox()
        Me.ComboTipi = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TextReaktifGuc = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Aktif Güç(kW):"
        '
        'TextAktifGuc
        '
        Me.TextAktifGuc.Location = New System.Drawing.Point(106, 66)
        Me.TextAktifGuc.Name = "TextAktifGuc"
        Me.TextAktifGuc.Size = New System.Drawing.Size(84, 20)
        Me.TextAktifGuc.TabIndex = 1
        '
        'TextCosq
        '
        Me.TextCosq.Location = New System.Drawing.Point(106, 118)
        Me.TextCosq.Name = "TextCosq"
        Me.TextCosq.Size = New System.Drawing.Size(71, 20)
        Me.TextCosq.TabIndex = 3
        Me.TextCosq.Text = "0,8"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(66, 122)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Cosφ:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(34, 149)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Diversite(%):"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(45, 176)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Tarife tipi:"
        Me.Label4.Visible = False
        '
        'ComboTarife
        '
        Me.ComboTarife.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTarife.FormattingEnabled = True
        Me.ComboTarife.Items.AddRange(New Object() {"MT Mesken", "MT Sanayi", "MT Kamu", "MT Ticarethane"})
        Me.ComboTarife.Location = New System.Drawing.Point(106, 171)
        Me.ComboTarife.Name = "ComboTarife"
        Me.ComboTarife.Size = New System.Drawing.Size(84, 21)
        Me.ComboTarife.TabIndex = 7
        Me.ComboTarife.Visible = False
        '
        'Button1
        '
        Me.Button1.Image = Global.App.Drawing.ImageResources.icons8_save_26
        Me.Button1.Location = New System.Drawing.Point(106, 236)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(84, 23)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Kaydet"
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ComboFaz
        '
        Me.ComboFaz.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFaz.FormattingEnabled = True
        Me.ComboFaz.Items.AddRange(New Object() {"3 Faz", "R-S-T"})
        Me.ComboFaz.Location = New System.Drawing.Point(106, 39)
        Me.ComboFaz.Name = "ComboFaz"
        Me.ComboFaz.Size = New System.Drawing.Size(84, 21)
        Me.ComboFaz.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(45, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Faz Sayısı:"
        '
        'ComboDiversite
        '
        Me.ComboDiversite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDiversite.FormattingEnabled = True
        Me.ComboDiversite.Items.AddRange(New Object() {"100", "90", "80", "70", "60", "50", "40", "30", "20", "10", "0", "Kendim gireceğim"})
        Me.ComboDiversite.Location = New System.Drawing.Point(106, 144)
        Me.ComboDiversite.Name = "ComboDiversite"
        Me.ComboDiversite.Size = New System.Drawing.Size(71, 21)
        Me.ComboDiversite.TabIndex = 12
        '
        'ComboTipi
        '
        Me.ComboTipi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTipi.FormattingEnabled = True
        Me.ComboTipi.Items.AddRange(New Object() {"MT Dağıtım", "MT Dağıtım Tüketici"})
        Me.ComboTipi.Location = New System.Drawing.Point(106, 12)
        Me.ComboTipi.Name = "ComboTipi"
        Me.ComboTipi.Size = New System.Drawing.Size(84, 21)
        Me.ComboTipi.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(75, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Tipi:"
        '
        'Button2
        '
        Me.Button2.Image = Global.App.Drawing.ImageResources.icons8_clear_symbol_26
        Me.Button2.Location = New System.Drawing.Point(12, 236)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(88, 23)
        Me.Button2.TabIndex = 15
        Me.Button2.Text = "İptal"
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextReaktifGuc
        '
        Me.TextReaktifGuc.Location = New System.Drawing.Point(106, 92)
        Me.TextReaktifGuc.Name = "TextReaktifGuc"
        Me.TextReaktifGuc.Size = New System.Drawing.Size(84, 20)
        Me.TextReaktifGuc.TabIndex = 17
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 95)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(98, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Reaktif Güç (kVAr):"
        '
        'FormTopluYuk
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(202, 271)
        Me.Controls.Add(Me.TextReaktifGuc)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.ComboTipi)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ComboDiversite)
        Me.Controls.Add(Me.ComboFaz)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ComboTarife)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextCosq)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextAktifGuc)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormTopluYuk"
        Me.Text = "FormTopluYuk"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents TextAktifGuc As TextBox
    Friend WithEvents TextCosq As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents ComboTarife As ComboBox
    Friend WithEvents Button1 As Button
    Friend WithEvents ComboFaz As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents ComboDiversite As ComboBox
    Friend WithEvents ComboTipi As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents TextReaktifGuc As TextBox
    Friend WithEvents Label7 As Label
End Class
End Namespace
