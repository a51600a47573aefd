Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormYayiliYuk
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
        Me.PoleNumberBox = New System.Windows.Forms.TextBox()
        Me.PoleNumberLabel = New System.Windows.Forms.Label()
        Me.LeftGroupBox = New System.Windows.Forms.GroupBox()
        Me.EntryBox1 = New System.Windows.Forms.TextBox()
        Me.EntryLabel1 = New System.Windows.Forms.Label()
        Me.EntryBox2 = New System.Windows.Forms.TextBox()
        Me.EntryLabel2 = New System.Windows.Forms.Label()
        Me.EntryBox3 = New System.Windows.Forms.TextBox()
        Me.EntryLabel3 = New System.Windows.Forms.Label()
        Me.EntryBox4 = New System.Windows.Forms.TextBox()
        Me.EntryLabel4 = New System.Windows.Forms.Label()
        Me.EntryBox5 = New System.Windows.Forms.TextBox()
        Me.EntryLabel5 = New System.Windows.Forms.Label()
        Me.EntryBox6 = New System.Windows.Forms.TextBox()
        Me.EntryLabel6 = New System.Windows.Forms.Label()
        Me.EntryBox7 = New System.Windows.Forms.TextBox()
        Me.EntryLabel8 = New System.Windows.Forms.Label()
        Me.EntryBox8 = New System.Windows.Forms.TextBox()
        Me.EntryLabel9 = New System.Windows.Forms.Label()
        Me.RightGroupBox = New System.Windows.Forms.GroupBox()
        Me.ActionButton = New System.Windows.Forms.Button()
        Me.LeftGroupBox.SuspendLayout()
        Me.RightGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'PoleNumberBox
        '
        Me.PoleNumberBox.Location = New System.Drawing.Point(175, 19)
        Me.PoleNumberBox.Name = "Direk_direkNo"
        Me.PoleNumberBox.Size = New System.Drawing.Size(75, 20)
        Me.PoleNumberBox.TabIndex = 88
        Me.PoleNumberBox.Text = "1"
        '
        'PoleNumberLabel
        '
        Me.PoleNumberLabel.AutoSize = True
        Me.PoleNumberLabel.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PoleNumberLabel.Location = New System.Drawing.Point(20, 22)
        Me.PoleNumberLabel.Name = "Label7"
        Me.PoleNumberLabel.Size = New System.Drawing.Size(108, 13)
        Me.PoleNumberLabel.TabIndex = 87
        Me.PoleNumberLabel.Text = "Direk Direk No :"
        '
        'LeftGroupBox
        '
        Me.LeftGroupBox.Controls.Add(Me.EntryBox8)
        Me.LeftGroupBox.Controls.Add(Me.EntryLabel9)
        Me.LeftGroupBox.Controls.Add(Me.EntryBox7)
        Me.LeftGroupBox.Controls.Add(Me.EntryLabel8)
        Me.LeftGroupBox.Controls.Add(Me.EntryBox4)
        Me.LeftGroupBox.Controls.Add(Me.EntryLabel4)
        Me.LeftGroupBox.Controls.Add(Me.EntryBox3)
        Me.LeftGroupBox.Controls.Add(Me.EntryLabel3)
        Me.LeftGroupBox.Controls.Add(Me.EntryBox2)
        Me.LeftGroupBox.Controls.Add(Me.EntryLabel2)
        Me.LeftGroupBox.Controls.Add(Me.EntryBox1)
        Me.LeftGroupBox.Controls.Add(Me.EntryLabel1)
        Me.LeftGroupBox.Controls.Add(Me.PoleNumberBox)
        Me.LeftGroupBox.Controls.Add(Me.PoleNumberLabel)
        Me.LeftGroupBox.Location = New System.Drawing.Point(12, 12)
        Me.LeftGroupBox.Name = "GroupBox1"
        Me.LeftGroupBox.Size = New System.Drawing.Size(284, 212)
        Me.LeftGroupBox.TabIndex = 91
        Me.LeftGroupBox.TabStop = False
        Me.LeftGroupBox.Text = "Direk Parametreleri"
        '
        'EntryBox1
        '
        Me.EntryBox1.Location = New System.Drawing.Point(175, 97)
        Me.EntryBox1.Name = "TextBox8"
        Me.EntryBox1.Size = New System.Drawing.Size(75, 20)
        Me.EntryBox1.TabIndex = 92
        Me.EntryBox1.Text = "0"
        '
        'EntryLabel1
        '
        Me.EntryLabel1.AutoSize = True
        Me.EntryLabel1.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EntryLabel1.Location = New System.Drawing.Point(32, 100)
        Me.EntryLabel1.Name = "Label9"
        Me.EntryLabel1.Size = New System.Drawing.Size(137, 13)
        Me.EntryLabel1.TabIndex = 91
        Me.EntryLabel1.Text = "Uzunlamasına Ek Rüzgar :"
        '
        'EntryBox2
        '
        Me.EntryBox2.Location = New System.Drawing.Point(175, 131)
        Me.EntryBox2.Name = "TextBox7"
        Me.EntryBox2.Size = New System.Drawing.Size(75, 20)
        Me.EntryBox2.TabIndex = 94
        Me.EntryBox2.Text = "0"
        '
        'EntryLabel2
        '
        Me.EntryLabel2.AutoSize = True
        Me.EntryLabel2.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EntryLabel2.Location = New System.Drawing.Point(23, 134)
        Me.EntryLabel2.Name = "Label8"
        Me.EntryLabel2.Size = New System.Drawing.Size(110, 13)
        Me.EntryLabel2.TabIndex = 93
        Me.EntryLabel2.Text = "Ötelenme Rüzgarı :"
        '
        'EntryBox3
        '
        Me.EntryBox3.Location = New System.Drawing.Point(175, 157)
        Me.EntryBox3.Name = "TextBox4"
        Me.EntryBox3.Size = New System.Drawing.Size(75, 20)
        Me.EntryBox3.TabIndex = 96
        Me.EntryBox3.Text = "0"
        '
        'EntryLabel3
        '
        Me.EntryLabel3.AutoSize = True
        Me.EntryLabel3.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EntryLabel3.Location = New System.Drawing.Point(17, 160)
        Me.EntryLabel3.Name = "Label4"
        Me.EntryLabel3.Size = New System.Drawing.Size(116, 13)
        Me.EntryLabel3.TabIndex = 95
        Me.EntryLabel3.Text = "Uzunluk Faktörü (m) :"
        '
        'EntryBox4
        '
        Me.EntryBox4.Location = New System.Drawing.Point(175, 183)
        Me.EntryBox4.Name = "TextBox3"
        Me.EntryBox4.Size = New System.Drawing.Size(75, 20)
        Me.EntryBox4.TabIndex = 98
        Me.EntryBox4.Text = "0"
        '
        'EntryLabel4
        '
        Me.EntryLabel4.AutoSize = True
        Me.EntryLabel4.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EntryLabel4.Location = New System.Drawing.Point(12, 186)
        Me.EntryLabel4.Name = "Label3"
        Me.EntryLabel4.Size = New System.Drawing.Size(121, 13)
        Me.EntryLabel4.TabIndex = 97
        Me.EntryLabel4.Text = "Çevresel Parameter :"
        '
        'EntryBox5
        '
        Me.EntryBox5.Location = New System.Drawing.Point(169, 25)
        Me.EntryBox5.Name = "TextBox2"
        Me.EntryBox5.Size = New System.Drawing.Size(75, 20)
        Me.EntryBox5.TabIndex = 100
        Me.EntryBox5.Text = "100"
        '
        'EntryLabel5
        '
        Me.EntryLabel5.AutoSize = True
        Me.EntryLabel5.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EntryLabel5.Location = New System.Drawing.Point(6, 28)
        Me.EntryLabel5.Name = "Label2"
        Me.EntryLabel5.Size = New System.Drawing.Size(162, 13)
        Me.EntryLabel5.TabIndex = 99
        Me.EntryLabel5.Text = "Çevresel Olayların Süresi (yıl) :"
        '
        'EntryBox6
        '
        Me.EntryBox6.Location = New System.Drawing.Point(169, 51)
        Me.EntryBox6.Name = "TextBox1"
        Me.EntryBox6.Size = New System.Drawing.Size(75, 20)
        Me.EntryBox6.TabIndex = 102
        Me.EntryBox6.Text = "100"
        '
        'EntryLabel6
        '
        Me.EntryLabel6.AutoSize = True
        Me.EntryLabel6.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EntryLabel6.Location = New System.Drawing.Point(6, 54)
        Me.EntryLabel6.Name = "Label1"
        Me.EntryLabel6.Size = New System.Drawing.Size(108, 13)
        Me.EntryLabel6.TabIndex = 101
        Me.EntryLabel6.Text = "Dolayların Olma Yılı :"
        '
        'EntryBox7
        '
        Me.EntryBox7.Location = New System.Drawing.Point(175, 45)
        Me.EntryBox7.Name = "TextBox5"
        Me.EntryBox7.Size = New System.Drawing.Size(75, 20)
        Me.EntryBox7.TabIndex = 104
        Me.EntryBox7.Text = "5.8"
        '
        'EntryLabel8
        '
        Me.EntryLabel8.AutoSize = True
        Me.EntryLabel8.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EntryLabel8.Location = New System.Drawing.Point(20, 48)
        Me.EntryLabel8.Name = "Label5"
        Me.EntryLabel8.Size = New System.Drawing.Size(98, 13)
        Me.EntryLabel8.TabIndex = 103
        Me.EntryLabel8.Text = "Minimum Gidon (m) :"
        '
        'EntryBox8
        '
        Me.EntryBox8.Location = New System.Drawing.Point(175, 71)
        Me.EntryBox8.Name = "TextBox6"
        Me.EntryBox8.Size = New System.Drawing.Size(75, 20)
        Me.EntryBox8.TabIndex = 106
        Me.EntryBox8.Text = "0"
        '
        'EntryLabel9
        '
        Me.EntryLabel9.AutoSize = True
        Me.EntryLabel9.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EntryLabel9.Location = New System.Drawing.Point(94, 74)
        Me.EntryLabel9.Name = "Label6"
        Me.EntryLabel9.Size = New System.Drawing.Size(57, 13)
        Me.EntryLabel9.TabIndex = 105
        Me.EntryLabel9.Text = "Em (m) :"
        '
        'RightGroupBox
        '
        Me.RightGroupBox.Controls.Add(Me.EntryLabel5)
        Me.RightGroupBox.Controls.Add(Me.EntryBox6)
        Me.RightGroupBox.Controls.Add(Me.EntryLabel6)
        Me.RightGroupBox.Controls.Add(Me.EntryBox5)
        Me.RightGroupBox.Location = New System.Drawing.Point(302, 12)
        Me.RightGroupBox.Name = "GroupBox2"
        Me.RightGroupBox.Size = New System.Drawing.Size(284, 93)
        Me.RightGroupBox.TabIndex = 103
        Me.RightGroupBox.TabStop = False
        Me.RightGroupBox.Text = "GroupBox2"
        '
        'ActionButton
        '
        Me.ActionButton.Location = New System.Drawing.Point(511, 112)
        Me.ActionButton.Name = "Button1"
        Me.ActionButton.Size = New System.Drawing.Size(75, 23)
        Me.ActionButton.TabIndex = 104
        Me.ActionButton.Text = "Kaydet"
        Me.ActionButton.UseVisualStyleBackColor = True
        '
        'FormYayiliYuk
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(616, 232)
        Me.Controls.Add(Me.ActionButton)
        Me.Controls.Add(Me.RightGroupBox)
        Me.Controls.Add(Me.LeftGroupBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormYayiliYuk"
        Me.Text = "FormYayiliYuk"
        Me.LeftGroupBox.ResumeLayout(False)
        Me.LeftGroupBox.PerformLayout()
        Me.RightGroupBox.ResumeLayout(False)
        Me.RightGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PoleNumberBox As System.Windows.Forms.TextBox
    Friend WithEvents PoleNumberLabel As System.Windows.Forms.Label
    Friend WithEvents LeftGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents EntryBox8 As System.Windows.Forms.TextBox
    Friend WithEvents EntryLabel9 As System.Windows.Forms.Label
    Friend WithEvents EntryBox7 As System.Windows.Forms.TextBox
    Friend WithEvents EntryLabel8 As System.Windows.Forms.Label
    Friend WithEvents EntryBox4 As System.Windows.Forms.TextBox
    Friend WithEvents EntryLabel4 As System.Windows.Forms.Label
    Friend WithEvents EntryBox3 As System.Windows.Forms.TextBox
    Friend WithEvents EntryLabel3 As System.Windows.Forms.Label
    Friend WithEvents EntryBox2 As System.Windows.Forms.TextBox
    Friend WithEvents EntryLabel2 As System.Windows.Forms.Label
    Friend WithEvents EntryBox1 As System.Windows.Forms.TextBox
    Friend WithEvents EntryLabel1 As System.Windows.Forms.Label
    Friend WithEvents EntryBox5 As System.Windows.Forms.TextBox
    Friend WithEvents EntryLabel5 As System.Windows.Forms.Label
    Friend WithEvents EntryBox6 As System.Windows.Forms.TextBox
    Friend WithEvents EntryLabel6 As System.Windows.Forms.Label
    Friend WithEvents RightGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ActionButton As System.Windows.Forms.Button

End Class
End Namespace
