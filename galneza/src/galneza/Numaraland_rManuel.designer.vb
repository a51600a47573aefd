Namespace galneza
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NumaralandırManuel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NumaralandırManuel))
        Me.ComboHarf = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBoxSay = New System.Windows.Forms.ComboBox()
        Me.ButtonStart = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.GroupNumara = New System.Windows.Forms.GroupBox()
        Me.CheckKilitliNumara = New System.Windows.Forms.CheckBox()
        Me.CheckMevcutDirekNumara = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupNumara.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboHarf
        '
        Me.ComboHarf.FormattingEnabled = True
        Me.ComboHarf.Items.AddRange(New Object() {App2.AttributeKeys.bm(), App2.AttributeKeys.bO(), App2.AttributeKeys.ca(), App2.AttributeKeys.br(), App2.AttributeKeys.cB(), App2.AttributeKeys.cb(), App2.AttributeKeys.Iz(), App2.AttributeKeys.iA(), App2.AttributeKeys.ia(), App2.AttributeKeys.iB()})
        Me.ComboHarf.Location = New System.Drawing.Point(15, 19)
        Me.ComboHarf.Name = App2.AttributeKeys.ib()
        Me.ComboHarf.Size = New System.Drawing.Size(54, 21)
        Me.ComboHarf.TabIndex = 0
        Me.ComboHarf.Text = App2.AttributeKeys.bm()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(75, 22)
        Me.Label2.Name = App2.AttributeKeys.BJ()
        Me.Label2.Size = New System.Drawing.Size(10, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = App2.AttributeKeys.hb()
        '
        'ComboBoxSay
        '
        Me.ComboBoxSay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSay.FormattingEnabled = True
        Me.ComboBoxSay.Items.AddRange(New Object() {App2.AttributeKeys.Fj(), App2.AttributeKeys.iC(), App2.AttributeKeys.ic(), App2.AttributeKeys.iD(), App2.AttributeKeys.id(), App2.AttributeKeys.iE(), App2.AttributeKeys.ie(), App2.AttributeKeys.[iF](), App2.AttributeKeys.[if](), App2.AttributeKeys.IR(), App2.AttributeKeys.iG(), App2.AttributeKeys.ig(), App2.AttributeKeys.iH(), App2.AttributeKeys.ih(), App2.AttributeKeys.iI(), App2.AttributeKeys.ii(), App2.AttributeKeys.iJ(), App2.AttributeKeys.ij(), App2.AttributeKeys.iK(), App2.AttributeKeys.Ir(), App2.AttributeKeys.ik(), App2.AttributeKeys.iL(), App2.AttributeKeys.il(), App2.AttributeKeys.iM(), App2.AttributeKeys.im(), App2.AttributeKeys.[iN](), App2.AttributeKeys.[in](), App2.AttributeKeys.iO(), App2.AttributeKeys.io(), App2.AttributeKeys.[IS](), App2.AttributeKeys.iP(), App2.AttributeKeys.ip(), App2.AttributeKeys.iQ(), App2.AttributeKeys.iq(), App2.AttributeKeys.gl(), App2.AttributeKeys.iR(), App2.AttributeKeys.ir(), App2.AttributeKeys.[iS](), App2.AttributeKeys.[is](), App2.AttributeKeys.[Is](), App2.AttributeKeys.iT(), App2.AttributeKeys.it(), App2.AttributeKeys.iU(), App2.AttributeKeys.iu(), App2.AttributeKeys.iV(), App2.AttributeKeys.iv(), App2.AttributeKeys.iW(), App2.AttributeKeys.iw(), App2.AttributeKeys.iX(), App2.AttributeKeys.gM(), App2.AttributeKeys.ix(), App2.AttributeKeys.iY(), App2.AttributeKeys.iy(), App2.AttributeKeys.iZ(), App2.AttributeKeys.gm(), App2.AttributeKeys.iz(), App2.AttributeKeys.JA(), App2.AttributeKeys.Ja(), App2.AttributeKeys.JB(), App2.AttributeKeys.IT(), App2.AttributeKeys.Jb(), App2.AttributeKeys.JC(), App2.AttributeKeys.Jc(), App2.AttributeKeys.JD(), App2.AttributeKeys.Jd(), App2.AttributeKeys.JE(), App2.AttributeKeys.Je(), App2.AttributeKeys.JF(), App2.AttributeKeys.Jf(), App2.AttributeKeys.gN(), App2.AttributeKeys.JG(), App2.AttributeKeys.Jg(), App2.AttributeKeys.JH(), App2.AttributeKeys.Jh(), App2.AttributeKeys.JI(), App2.AttributeKeys.Ji(), App2.AttributeKeys.JJ(), App2.AttributeKeys.Jj(), App2.AttributeKeys.JK(), App2.AttributeKeys.It(), App2.AttributeKeys.Jk(), App2.AttributeKeys.JL(), App2.AttributeKeys.Jl(), App2.AttributeKeys.JM(), App2.AttributeKeys.Jm(), App2.AttributeKeys.JN(), App2.AttributeKeys.Jn(), App2.AttributeKeys.JO(), App2.AttributeKeys.Jo(), App2.AttributeKeys.gn(), App2.AttributeKeys.JP(), App2.AttributeKeys.Jp(), App2.AttributeKeys.JQ(), App2.AttributeKeys.Jq(), App2.AttributeKeys.JR(), App2.AttributeKeys.Jr(), App2.AttributeKeys.JS(), App2.AttributeKeys.Js(), App2.AttributeKeys.JT()})
        Me.ComboBoxSay.Location = New System.Drawing.Point(91, 19)
        Me.ComboBoxSay.Name = App2.AttributeKeys.Jt()
        Me.ComboBoxSay.Size = New System.Drawing.Size(80, 21)
        Me.ComboBoxSay.TabIndex = 3
        '
        'ButtonStart
        '
        Me.ButtonStart.Image = CType(resources.GetObject(App2.AttributeKeys.JU()), System.Drawing.Image)
        Me.ButtonStart.Location = New System.Drawing.Point(148, 162)
        Me.ButtonStart.Name = App2.AttributeKeys.Ju()
        Me.ButtonStart.Size = New System.Drawing.Size(71, 29)
        Me.ButtonStart.TabIndex = 4
        Me.ButtonStart.Text = App2.AttributeKeys.JV()
        Me.ButtonStart.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonStart.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboBoxSay)
        Me.GroupBox1.Controls.Add(Me.ComboHarf)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox1.Name = App2.AttributeKeys.dW()
        Me.GroupBox1.Size = New System.Drawing.Size(213, 57)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = App2.AttributeKeys.Jv()
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Image = CType(resources.GetObject(App2.AttributeKeys.gf()), System.Drawing.Image)
        Me.ButtonCancel.Location = New System.Drawing.Point(66, 162)
        Me.ButtonCancel.Name = App2.AttributeKeys.du()
        Me.ButtonCancel.Size = New System.Drawing.Size(63, 29)
        Me.ButtonCancel.TabIndex = 6
        Me.ButtonCancel.Text = App2.AttributeKeys.[as]()
        Me.ButtonCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'GroupNumara
        '
        Me.GroupNumara.Controls.Add(Me.CheckKilitliNumara)
        Me.GroupNumara.Controls.Add(Me.CheckMevcutDirekNumara)
        Me.GroupNumara.Location = New System.Drawing.Point(6, 75)
        Me.GroupNumara.Name = App2.AttributeKeys.aw()
        Me.GroupNumara.Size = New System.Drawing.Size(213, 72)
        Me.GroupNumara.TabIndex = 9
        Me.GroupNumara.TabStop = False
        Me.GroupNumara.Text = App2.AttributeKeys.aX()
        '
        'CheckKilitliNumara
        '
        Me.CheckKilitliNumara.AutoSize = True
        Me.CheckKilitliNumara.Location = New System.Drawing.Point(6, 41)
        Me.CheckKilitliNumara.Name = App2.AttributeKeys.ax()
        Me.CheckKilitliNumara.Size = New System.Drawing.Size(165, 17)
        Me.CheckKilitliNumara.TabIndex = 1
        Me.CheckKilitliNumara.Text = App2.AttributeKeys.aY()
        Me.CheckKilitliNumara.UseVisualStyleBackColor = True
        '
        'CheckMevcutDirekNumara
        '
        Me.CheckMevcutDirekNumara.AutoSize = True
        Me.CheckMevcutDirekNumara.Checked = True
        Me.CheckMevcutDirekNumara.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckMevcutDirekNumara.Location = New System.Drawing.Point(6, 19)
        Me.CheckMevcutDirekNumara.Name = App2.AttributeKeys.ay()
        Me.CheckMevcutDirekNumara.Size = New System.Drawing.Size(166, 17)
        Me.CheckMevcutDirekNumara.TabIndex = 0
        Me.CheckMevcutDirekNumara.Text = App2.AttributeKeys.aZ()
        Me.CheckMevcutDirekNumara.UseVisualStyleBackColor = True
        '
        'NumaralandırManuel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(227, 203)
        Me.Controls.Add(Me.GroupNumara)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonStart)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = App2.AttributeKeys.JW()
        Me.Text = App2.AttributeKeys.Jw()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupNumara.ResumeLayout(False)
        Me.GroupNumara.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButtonStart As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents GroupNumara As System.Windows.Forms.GroupBox
    Friend WithEvents CheckKilitliNumara As System.Windows.Forms.CheckBox
    Friend WithEvents CheckMevcutDirekNumara As System.Windows.Forms.CheckBox

    Public WithEvents ComboHarf As System.Windows.Forms.ComboBox
    Public WithEvents ComboBoxSay As System.Windows.Forms.ComboBox
End Class
End Namespace
