Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormKanal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormKanal))
        Me.ComboKanalTip = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.RadioYolKenari = New System.Windows.Forms.RadioButton()
        Me.RadioKaldirim = New System.Windows.Forms.RadioButton()
        Me.RadioBorulu = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckMakinali = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxBoyutlar = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ComboBoruPoz = New System.Windows.Forms.ComboBox()
        Me.ComboBorumm = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboKanalTip
        '
        Me.ComboKanalTip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboKanalTip.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboKanalTip.FormattingEnabled = True
        Me.ComboKanalTip.Items.AddRange(New Object() {Global.Localization.UiStrings.BsU(), Global.Localization.UiStrings.Bsu(), Global.Localization.UiStrings.BsV(), Global.Localization.UiStrings.avE(), Global.Localization.UiStrings.Bsv(), Global.Localization.UiStrings.BsW()})
        Me.ComboKanalTip.Location = New System.Drawing.Point(39, 24)
        Me.ComboKanalTip.Name = Global.Localization.UiStrings.Bsw()
        Me.ComboKanalTip.Size = New System.Drawing.Size(148, 21)
        Me.ComboKanalTip.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(321, 268)
        Me.Button1.Name = Global.Localization.UiStrings.pq()
        Me.Button1.Size = New System.Drawing.Size(74, 26)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = Global.Localization.UiStrings.Hc()
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Image = Global.App.Symbols.ResourceAccessor.Image016()
        Me.Button2.Location = New System.Drawing.Point(241, 268)
        Me.Button2.Name = Global.Localization.UiStrings.pr()
        Me.Button2.Size = New System.Drawing.Size(74, 26)
        Me.Button2.TabIndex = 13
        Me.Button2.Text = Global.Localization.UiStrings.oS()
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button2.UseVisualStyleBackColor = True
        '
        'RadioYolKenari
        '
        Me.RadioYolKenari.AutoSize = True
        Me.RadioYolKenari.Checked = True
        Me.RadioYolKenari.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RadioYolKenari.Location = New System.Drawing.Point(9, 19)
        Me.RadioYolKenari.Name = Global.Localization.UiStrings.BsX()
        Me.RadioYolKenari.Size = New System.Drawing.Size(73, 17)
        Me.RadioYolKenari.TabIndex = 19
        Me.RadioYolKenari.TabStop = True
        Me.RadioYolKenari.Text = Global.Localization.UiStrings.Bsx()
        Me.RadioYolKenari.UseVisualStyleBackColor = True
        '
        'RadioKaldirim
        '
        Me.RadioKaldirim.AutoSize = True
        Me.RadioKaldirim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RadioKaldirim.Location = New System.Drawing.Point(10, 39)
        Me.RadioKaldirim.Name = Global.Localization.UiStrings.BsY()
        Me.RadioKaldirim.Size = New System.Drawing.Size(61, 17)
        Me.RadioKaldirim.TabIndex = 20
        Me.RadioKaldirim.Text = Global.Localization.UiStrings.Bsy()
        Me.RadioKaldirim.UseVisualStyleBackColor = True
        '
        'RadioBorulu
        '
        Me.RadioBorulu.AutoSize = True
        Me.RadioBorulu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RadioBorulu.Location = New System.Drawing.Point(9, 59)
        Me.RadioBorulu.Name = Global.Localization.UiStrings.BsZ()
        Me.RadioBorulu.Size = New System.Drawing.Size(55, 17)
        Me.RadioBorulu.TabIndex = 21
        Me.RadioBorulu.Text = Global.Localization.UiStrings.Bsz()
        Me.RadioBorulu.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioYolKenari)
        Me.GroupBox1.Controls.Add(Me.RadioBorulu)
        Me.GroupBox1.Controls.Add(Me.RadioKaldirim)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 106)
        Me.GroupBox1.Name = Global.Localization.UiStrings.tu()
        Me.GroupBox1.Size = New System.Drawing.Size(193, 84)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = Global.Localization.UiStrings.BTA()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckMakinali)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 196)
        Me.GroupBox2.Name = Global.Localization.UiStrings.ok()
        Me.GroupBox2.Size = New System.Drawing.Size(193, 52)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = Global.Localization.UiStrings.BTa()
        '
        'CheckMakinali
        '
        Me.CheckMakinali.AutoSize = True
        Me.CheckMakinali.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckMakinali.Location = New System.Drawing.Point(9, 19)
        Me.CheckMakinali.Name = Global.Localization.UiStrings.BTB()
        Me.CheckMakinali.Size = New System.Drawing.Size(92, 17)
        Me.CheckMakinali.TabIndex = 0
        Me.CheckMakinali.Text = Global.Localization.UiStrings.BTb()
        Me.CheckMakinali.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ComboBox1)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.ComboKanalTip)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox3.Name = Global.Localization.UiStrings.aRy()
        Me.GroupBox3.Size = New System.Drawing.Size(193, 88)
        Me.GroupBox3.TabIndex = 24
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = Global.Localization.UiStrings.BTC()
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {Global.Localization.UiStrings.fB(), Global.Localization.UiStrings.FE(), Global.Localization.UiStrings.HU(), Global.Localization.UiStrings.Hu(), Global.Localization.UiStrings.HV(), Global.Localization.UiStrings.Hv(), Global.Localization.UiStrings.HW(), Global.Localization.UiStrings.pU(), Global.Localization.UiStrings.pu(), Global.Localization.UiStrings.hH(), Global.Localization.UiStrings.KI(), Global.Localization.UiStrings.pV(), Global.Localization.UiStrings.pv(), Global.Localization.UiStrings.pW(), Global.Localization.UiStrings.pw(), Global.Localization.UiStrings.pX(), Global.Localization.UiStrings.px(), Global.Localization.UiStrings.pY(), Global.Localization.UiStrings.py(), Global.Localization.UiStrings.pZ(), Global.Localization.UiStrings.ol(), Global.Localization.UiStrings.pz(), Global.Localization.UiStrings.QA(), Global.Localization.UiStrings.Qa(), Global.Localization.UiStrings.QB(), Global.Localization.UiStrings.nf(), Global.Localization.UiStrings.Qb(), Global.Localization.UiStrings.QC(), Global.Localization.UiStrings.Qc(), Global.Localization.UiStrings.QD(), Global.Localization.UiStrings.Qd(), Global.Localization.UiStrings.QE(), Global.Localization.UiStrings.[in](), Global.Localization.UiStrings.Nj(), Global.Localization.UiStrings.Qe(), Global.Localization.UiStrings.QF(), Global.Localization.UiStrings.Kh(), Global.Localization.UiStrings.Qf(), Global.Localization.UiStrings.QG(), Global.Localization.UiStrings.Qg(), Global.Localization.UiStrings.nG(), Global.Localization.UiStrings.QH(), Global.Localization.UiStrings.Qh(), Global.Localization.UiStrings.QI(), Global.Localization.UiStrings.Qi(), Global.Localization.UiStrings.QJ(), Global.Localization.UiStrings.Qj(), Global.Localization.UiStrings.QK(), Global.Localization.UiStrings.Qk(), Global.Localization.UiStrings.QL(), Global.Localization.UiStrings.ng(), Global.Localization.UiStrings.Ql(), Global.Localization.UiStrings.QM(), Global.Localization.UiStrings.Qm(), Global.Localization.UiStrings.QN(), Global.Localization.UiStrings.Qn(), Global.Localization.UiStrings.QO(), Global.Localization.UiStrings.Qo(), Global.Localization.UiStrings.QP(), Global.Localization.UiStrings.Qp(), Global.Localization.UiStrings.oM(), Global.Localization.UiStrings.QQ(), Global.Localization.UiStrings.Qq(), Global.Localization.UiStrings.nH(), Global.Localization.UiStrings.QR(), Global.Localization.UiStrings.om(), Global.Localization.UiStrings.Qr(), Global.Localization.UiStrings.QS(), Global.Localization.UiStrings.Qs(), Global.Localization.UiStrings.QT(), Global.Localization.UiStrings.oN(), Global.Localization.UiStrings.Qt(), Global.Localization.UiStrings.QU(), Global.Localization.UiStrings.Qu(), Global.Localization.UiStrings.QV(), Global.Localization.UiStrings.on(), Global.Localization.UiStrings.Qv(), Global.Localization.UiStrings.QW(), Global.Localization.UiStrings.Qw(), Global.Localization.UiStrings.QX(), Global.Localization.UiStrings.nh()})
        Me.ComboBox1.Location = New System.Drawing.Point(116, 56)
        Me.ComboBox1.Name = Global.Localization.UiStrings.aRr()
        Me.ComboBox1.Size = New System.Drawing.Size(71, 21)
        Me.ComboBox1.TabIndex = 34
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 27)
        Me.Label1.Name = Global.Localization.UiStrings.Oy()
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = Global.Localization.UiStrings.atb()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 59)
        Me.Label2.Name = Global.Localization.UiStrings.oC()
        Me.Label2.Size = New System.Drawing.Size(94, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = Global.Localization.UiStrings.BTc()
        '
        'TextBoxBoyutlar
        '
        Me.TextBoxBoyutlar.Enabled = False
        Me.TextBoxBoyutlar.Location = New System.Drawing.Point(94, 19)
        Me.TextBoxBoyutlar.Name = Global.Localization.UiStrings.BTD()
        Me.TextBoxBoyutlar.Size = New System.Drawing.Size(84, 20)
        Me.TextBoxBoyutlar.TabIndex = 29
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(40, 23)
        Me.Label3.Name = Global.Localization.UiStrings.oG()
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = Global.Localization.UiStrings.BTd()
        '
        'TextBox3
        '
        Me.TextBox3.Enabled = False
        Me.TextBox3.Location = New System.Drawing.Point(94, 45)
        Me.TextBox3.Name = Global.Localization.UiStrings.BTE()
        Me.TextBox3.Size = New System.Drawing.Size(84, 20)
        Me.TextBox3.TabIndex = 31
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(42, 50)
        Me.Label4.Name = Global.Localization.UiStrings.aJF()
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = Global.Localization.UiStrings.BTe()
        '
        'TextBox4
        '
        Me.TextBox4.Enabled = False
        Me.TextBox4.Location = New System.Drawing.Point(94, 71)
        Me.TextBox4.Name = Global.Localization.UiStrings.arQ()
        Me.TextBox4.Size = New System.Drawing.Size(84, 20)
        Me.TextBox4.TabIndex = 33
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 77)
        Me.Label5.Name = Global.Localization.UiStrings.tw()
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = Global.Localization.UiStrings.BTF()
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.ComboBorumm)
        Me.GroupBox4.Controls.Add(Me.TextBox1)
        Me.GroupBox4.Controls.Add(Me.ComboBoruPoz)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.TextBox3)
        Me.GroupBox4.Controls.Add(Me.TextBox4)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.TextBoxBoyutlar)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Location = New System.Drawing.Point(211, 12)
        Me.GroupBox4.Name = Global.Localization.UiStrings.aSS()
        Me.GroupBox4.Size = New System.Drawing.Size(184, 239)
        Me.GroupBox4.TabIndex = 34
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = Global.Localization.UiStrings.aSS()
        '
        'TextBox1
        '
        Me.TextBox1.Enabled = False
        Me.TextBox1.Location = New System.Drawing.Point(94, 97)
        Me.TextBox1.Name = Global.Localization.UiStrings.arj()
        Me.TextBox1.Size = New System.Drawing.Size(84, 20)
        Me.TextBox1.TabIndex = 35
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(21, 104)
        Me.Label6.Name = Global.Localization.UiStrings.aKU()
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = Global.Localization.UiStrings.BTf()
        '
        'ComboBoruPoz
        '
        Me.ComboBoruPoz.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoruPoz.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboBoruPoz.FormattingEnabled = True
        Me.ComboBoruPoz.Items.AddRange(New Object() {Global.Localization.UiStrings.BTG(), Global.Localization.UiStrings.BTg()})
        Me.ComboBoruPoz.Location = New System.Drawing.Point(94, 129)
        Me.ComboBoruPoz.Name = Global.Localization.UiStrings.BTH()
        Me.ComboBoruPoz.Size = New System.Drawing.Size(84, 21)
        Me.ComboBoruPoz.TabIndex = 35
        '
        'ComboBorumm
        '
        Me.ComboBorumm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBorumm.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboBorumm.FormattingEnabled = True
        Me.ComboBorumm.Items.AddRange(New Object() {Global.Localization.UiStrings.ng(), Global.Localization.UiStrings.on(), Global.Localization.UiStrings.qC(), Global.Localization.UiStrings.RT(), Global.Localization.UiStrings.ni()})
        Me.ComboBorumm.Location = New System.Drawing.Point(94, 157)
        Me.ComboBorumm.Name = Global.Localization.UiStrings.BTh()
        Me.ComboBorumm.Size = New System.Drawing.Size(84, 21)
        Me.ComboBorumm.TabIndex = 36
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 130)
        Me.Label7.Name = Global.Localization.UiStrings.aKY()
        Me.Label7.Size = New System.Drawing.Size(73, 13)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = Global.Localization.UiStrings.BTI()
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(33, 162)
        Me.Label8.Name = Global.Localization.UiStrings.aKS()
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = Global.Localization.UiStrings.BTi()
        '
        'FormKanal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(406, 305)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = Global.Localization.UiStrings.BTJ()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = Global.Localization.UiStrings.BTJ()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ComboKanalTip As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents RadioYolKenari As System.Windows.Forms.RadioButton
    Friend WithEvents RadioKaldirim As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBorulu As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckMakinali As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxBoyutlar As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboBorumm As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoruPoz As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
End Namespace
