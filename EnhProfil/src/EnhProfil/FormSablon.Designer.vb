Namespace EnhProfil
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSablon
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
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.CustomGroupIletken = New ObjLib.CustomGroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboTraversTesis = New System.Windows.Forms.ComboBox()
        Me.CheckYeralti = New System.Windows.Forms.CheckBox()
        Me.LabelKesit = New System.Windows.Forms.Label()
        Me.GroupBoxOzel = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TextBox_iletken_f_max = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextSicaklik = New System.Windows.Forms.TextBox()
        Me.TextBox_iletken_f_min = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextAort = New System.Windows.Forms.TextBox()
        Me.Combo_iletken_kesit = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.CustomGroupIletken.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBoxOzel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(189, 280)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(61, 26)
        Me.ButtonOK.TabIndex = 32
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(117, 280)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(61, 26)
        Me.ButtonCancel.TabIndex = 33
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'CustomGroupIletken
        '
        Me.CustomGroupIletken.BackColor = System.Drawing.Color.White
        Me.CustomGroupIletken.Controls.Add(Me.GroupBox4)
        Me.CustomGroupIletken.Controls.Add(Me.LabelKesit)
        Me.CustomGroupIletken.Controls.Add(Me.GroupBoxOzel)
        Me.CustomGroupIletken.Controls.Add(Me.Combo_iletken_kesit)
        Me.CustomGroupIletken.Controls.Add(Me.Label19)
        Me.CustomGroupIletken.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CustomGroupIletken.Location = New System.Drawing.Point(2, 5)
        Me.CustomGroupIletken.Name = "CustomGroupIletken"
        Me.CustomGroupIletken.Radious = 20
        Me.CustomGroupIletken.Size = New System.Drawing.Size(254, 258)
        Me.CustomGroupIletken.TabIndex = 31
        Me.CustomGroupIletken.TabStop = False
        Me.CustomGroupIletken.Text = "İLETKEN"
        Me.CustomGroupIletken.TitleBackColor = System.Drawing.Color.Gainsboro
        Me.CustomGroupIletken.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CustomGroupIletken.TitleForeColor = System.Drawing.Color.Black
        Me.CustomGroupIletken.TitleHatchStyle = System.Drawing.Drawing2D.HatchStyle.Wave
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.GroupBox6)
        Me.GroupBox4.Controls.Add(Me.ComboTraversTesis)
        Me.GroupBox4.Controls.Add(Me.CheckYeralti)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 55)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(240, 46)
        Me.GroupBox4.TabIndex = 60
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "İletken Tipi"
        '
        'Button1
        '
        Me.Button1.AutoSize = True
        Me.Button1.Image = Global.Drafting.ButtonImages._1297982384_Refresh
        Me.Button1.Location = New System.Drawing.Point(208, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(26, 22)
        Me.Button1.TabIndex = 60
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.ComboBox1)
        Me.GroupBox6.Location = New System.Drawing.Point(74, 50)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(135, 40)
        Me.GroupBox6.TabIndex = 59
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Devre Adedi"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Tek Devre/Ek Topraklı", "Tek Devre/Topraklı", "Çift Devre/Ek Topraklı", "Çift Devre/Topraklı", "Üç Devre/Ek Topraklı", "Üç Devre/Topraklı", "Dört Devre/Ek Topraklı", "Dört Devre/Topraklı", "Altı Devre/Ek Topraklı", "Altı Devre/Topraklı", "Sekiz Devre/Ek Topraklı", "Sekiz Devre/Topraklı"})
        Me.ComboBox1.Location = New System.Drawing.Point(12, 14)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox1.TabIndex = 44
        Me.ComboBox1.Visible = False
        '
        'ComboTraversTesis
        '
        Me.ComboTraversTesis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTraversTesis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboTraversTesis.FormattingEnabled = True
        Me.ComboTraversTesis.Items.AddRange(New Object() {"E Trv, İstinat", "E Trv,Açılı İstinat", "E Trv, Ağır İstinat", "M Trv, İstinat", "M Trv, Birleşik"})
        Me.ComboTraversTesis.Location = New System.Drawing.Point(11, 17)
        Me.ComboTraversTesis.Name = "ComboTraversTesis"
        Me.ComboTraversTesis.Size = New System.Drawing.Size(98, 21)
        Me.ComboTraversTesis.TabIndex = 51
        '
        'CheckYeralti
        '
        Me.CheckYeralti.AutoSize = True
        Me.CheckYeralti.Location = New System.Drawing.Point(115, 19)
        Me.CheckYeralti.Name = "CheckYeralti"
        Me.CheckYeralti.Size = New System.Drawing.Size(87, 17)
        Me.CheckYeralti.TabIndex = 43
        Me.CheckYeralti.Tag = "İleriye Uyumluluk"
        Me.CheckYeralti.Text = "Yeraltı Kablolama"
        Me.CheckYeralti.UseVisualStyleBackColor = True
        '
        'LabelKesit
        '
        Me.LabelKesit.AutoSize = True
        Me.LabelKesit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelKesit.Location = New System.Drawing.Point(205, 128)
        Me.LabelKesit.Name = "LabelKesit"
        Me.LabelKesit.Size = New System.Drawing.Size(35, 15)
        Me.LabelKesit.TabIndex = 44
        Me.LabelKesit.Text = "Label9"
        Me.LabelKesit.Visible = False
        '
        'GroupBoxOzel
        '
        Me.GroupBoxOzel.Controls.Add(Me.CheckBox1)
        Me.GroupBoxOzel.Controls.Add(Me.TextBox_iletken_f_max)
        Me.GroupBoxOzel.Controls.Add(Me.Label2)
        Me.GroupBoxOzel.Controls.Add(Me.Label21)
        Me.GroupBoxOzel.Controls.Add(Me.TextSicaklik)
        Me.GroupBoxOzel.Controls.Add(Me.TextBox_iletken_f_min)
        Me.GroupBoxOzel.Controls.Add(Me.Label6)
        Me.GroupBoxOzel.Controls.Add(Me.Label22)
        Me.GroupBoxOzel.Controls.Add(Me.TextAort)
        Me.GroupBoxOzel.Location = New System.Drawing.Point(6, 107)
        Me.GroupBoxOzel.Name = "GroupBoxOzel"
        Me.GroupBoxOzel.Size = New System.Drawing.Size(240, 143)
        Me.GroupBoxOzel.TabIndex = 42
        Me.GroupBoxOzel.TabStop = False
        Me.GroupBoxOzel.Text = "Özel Şablon"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(85, 18)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(83, 17)
        Me.CheckBox1.TabIndex = 41
        Me.CheckBox1.Text = "Özel Şablon"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TextBox_iletken_f_max
        '
        Me.TextBox_iletken_f_max.Enabled = False
        Me.TextBox_iletken_f_max.Location = New System.Drawing.Point(85, 93)
        Me.TextBox_iletken_f_max.Name = "TextBox_iletken_f_max"
        Me.TextBox_iletken_f_max.Size = New System.Drawing.Size(133, 20)
        Me.TextBox_iletken_f_max.TabIndex = 27
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(10, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "Emin Sebili (m)"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(37, 95)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(42, 13)
        Me.Label21.TabIndex = 28
        Me.Label21.Text = "Min (𝑚)"
        '
        'TextSicaklik
        '
        Me.TextSicaklik.Enabled = False
        Me.TextSicaklik.Location = New System.Drawing.Point(86, 67)
        Me.TextSicaklik.Name = "TextSicaklik"
        Me.TextSicaklik.Size = New System.Drawing.Size(66, 20)
        Me.TextSicaklik.TabIndex = 39
        Me.TextSicaklik.Text = "---"
        '
        'TextBox_iletken_f_min
        '
        Me.TextBox_iletken_f_min.Enabled = False
        Me.TextBox_iletken_f_min.Location = New System.Drawing.Point(85, 118)
        Me.TextBox_iletken_f_min.Name = "TextBox_iletken_f_min"
        Me.TextBox_iletken_f_min.Size = New System.Drawing.Size(133, 20)
        Me.TextBox_iletken_f_min.TabIndex = 29
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(52, 44)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 13)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "Max "
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(40, 120)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(39, 13)
        Me.Label22.TabIndex = 30
        Me.Label22.Text = "Aort (m)"
        '
        'TextAort
        '
        Me.TextAort.Enabled = False
        Me.TextAort.Location = New System.Drawing.Point(86, 41)
        Me.TextAort.Name = "TextAort"
        Me.TextAort.Size = New System.Drawing.Size(66, 20)
        Me.TextAort.TabIndex = 37
        Me.TextAort.Text = "---"
        '
        'Combo_iletken_kesit
        '
        Me.Combo_iletken_kesit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.Combo_iletken_kesit.Enabled = False
        Me.Combo_iletken_kesit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Combo_iletken_kesit.FormattingEnabled = True
        Me.Combo_iletken_kesit.Location = New System.Drawing.Point(49, 28)
        Me.Combo_iletken_kesit.Name = "Combo_iletken_kesit"
        Me.Combo_iletken_kesit.Size = New System.Drawing.Size(199, 21)
        Me.Combo_iletken_kesit.TabIndex = 23
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(6, 31)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(42, 13)
        Me.Label19.TabIndex = 24
        Me.Label19.Text = "Kesiti"
        '
        'FormSablon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(260, 323)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.CustomGroupIletken)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormSablon"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FormSablon"
        Me.CustomGroupIletken.ResumeLayout(False)
        Me.CustomGroupIletken.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBoxOzel.ResumeLayout(False)
        Me.GroupBoxOzel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CustomGroupIletken As ObjLib.CustomGroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextSicaklik As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextAort As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBox_iletken_f_min As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBox_iletken_f_max As System.Windows.Forms.TextBox
    Friend WithEvents Combo_iletken_kesit As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxOzel As System.Windows.Forms.GroupBox
    Friend WithEvents LabelKesit As System.Windows.Forms.Label
    Friend WithEvents CheckYeralti As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboTraversTesis As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
End Namespace
