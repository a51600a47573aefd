Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormNoktaEkle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormNoktaEkle))
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.YeniKoordinat = New System.Windows.Forms.ComboBox()
        Me.MevcutCoord = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ComboFormat = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(42, 64)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox4.Size = New System.Drawing.Size(342, 226)
        Me.TextBox4.TabIndex = 6
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(327, 420)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Çiz"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(246, 420)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "Vazgeç"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'YeniKoordinat
        '
        Me.YeniKoordinat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.YeniKoordinat.FormattingEnabled = True
        Me.YeniKoordinat.Items.AddRange(New Object() {Global.Localization.UiStrings.Bx(), Global.Localization.UiStrings.arq(), Global.Localization.UiStrings.arR(), Global.Localization.UiStrings.arr(), Global.Localization.UiStrings.arS()})
        Me.YeniKoordinat.Location = New System.Drawing.Point(42, 46)
        Me.YeniKoordinat.Name = "YeniKoordinat"
        Me.YeniKoordinat.Size = New System.Drawing.Size(238, 21)
        Me.YeniKoordinat.TabIndex = 9
        '
        'MevcutCoord
        '
        Me.MevcutCoord.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MevcutCoord.Enabled = False
        Me.MevcutCoord.FormattingEnabled = True
        Me.MevcutCoord.Items.AddRange(New Object() {Global.Localization.UiStrings.arT(), Global.Localization.UiStrings.art(), Global.Localization.UiStrings.arU(), Global.Localization.UiStrings.aru(), Global.Localization.UiStrings.arV(), Global.Localization.UiStrings.arv(), Global.Localization.UiStrings.arW(), Global.Localization.UiStrings.arw(), Global.Localization.UiStrings.arX(), Global.Localization.UiStrings.arx(), Global.Localization.UiStrings.arY(), Global.Localization.UiStrings.ary(), Global.Localization.UiStrings.arZ(), Global.Localization.UiStrings.arz(), Global.Localization.UiStrings.aSA(), Global.Localization.UiStrings.aSa(), Global.Localization.UiStrings.aSB(), Global.Localization.UiStrings.aSb(), Global.Localization.UiStrings.aSC()})
        Me.MevcutCoord.Location = New System.Drawing.Point(42, 19)
        Me.MevcutCoord.Name = "MevcutCoord"
        Me.MevcutCoord.Size = New System.Drawing.Size(238, 21)
        Me.MevcutCoord.TabIndex = 19
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.MevcutCoord)
        Me.GroupBox1.Controls.Add(Me.YeniKoordinat)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(390, 75)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Koordinat Sistemi"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(292, 30)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(17, 22)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 20
        Me.PictureBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.ComboFormat)
        Me.GroupBox2.Controls.Add(Me.TextBox4)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 93)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(390, 311)
        Me.GroupBox2.TabIndex = 21
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Noktalar"
        '
        'ComboFormat
        '
        Me.ComboFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFormat.Enabled = False
        Me.ComboFormat.FormattingEnabled = True
        Me.ComboFormat.Items.AddRange(New Object() {Global.Localization.UiStrings.aSE(), Global.Localization.UiStrings.aSe(), Global.Localization.UiStrings.aSF(), Global.Localization.UiStrings.aSf()})
        Me.ComboFormat.Location = New System.Drawing.Point(90, 19)
        Me.ComboFormat.Name = "ComboFormat"
        Me.ComboFormat.Size = New System.Drawing.Size(294, 21)
        Me.ComboFormat.TabIndex = 20
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(42, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Format:"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(310, 41)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 20)
        Me.Button3.TabIndex = 22
        Me.Button3.Text = "Temizle"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'FormNoktaEkle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(414, 455)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormNoktaEkle"
        Me.Text = "FormNoktaEkle"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents YeniKoordinat As System.Windows.Forms.ComboBox
    Friend WithEvents MevcutCoord As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
End Namespace
