Imports ObjLib.ama.amq
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegisterForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RegisterForm))
        Me.txtPC = New System.Windows.Forms.Label
        Me.btnActivate = New System.Windows.Forms.Button
        Me.txtGUID = New System.Windows.Forms.TextBox
        Me.labelProcessorID = New System.Windows.Forms.Label
        Me.labelActivationCode = New System.Windows.Forms.Label
        Me.LabelProductName = New System.Windows.Forms.Label
        Me.cmbProduct = New System.Windows.Forms.TextBox
        Me.StartLabelLicenceProduct = New System.Windows.Forms.Label
        Me.LabelExpirationDate = New System.Windows.Forms.Label
        Me.StartLabelLicenceLicenceID = New System.Windows.Forms.Label
        Me.LabelLicenceInfoRegDate = New System.Windows.Forms.Label
        Me.LabelRegisterDate = New System.Windows.Forms.Label
        Me.LabelLicenceInfoExpDate = New System.Windows.Forms.Label
        Me.LabelLicenceInfo = New System.Windows.Forms.Label
        Me.LabelProduct = New System.Windows.Forms.Label
        Me.LabelKalanGun = New System.Windows.Forms.Label
        Me.LabelLicenceInfoRemainDays = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextMail = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.ButtonDeactivate = New System.Windows.Forms.Button
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtPC
        '
        Me.txtPC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtPC.Enabled = False
        Me.txtPC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtPC.Location = New System.Drawing.Point(99, 95)
        Me.txtPC.Name = Xo()
        Me.txtPC.Size = New System.Drawing.Size(268, 19)
        Me.txtPC.TabIndex = 28
        Me.txtPC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnActivate
        '
        Me.btnActivate.Image = CType(resources.GetObject(XP()), System.Drawing.Image)
        Me.btnActivate.Location = New System.Drawing.Point(196, 288)
        Me.btnActivate.Name = Xp()
        Me.btnActivate.Size = New System.Drawing.Size(96, 38)
        Me.btnActivate.TabIndex = 27
        Me.btnActivate.Text = XQ()
        Me.btnActivate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnActivate.UseVisualStyleBackColor = True
        '
        'txtGUID
        '
        Me.txtGUID.Location = New System.Drawing.Point(99, 45)
        Me.txtGUID.Name = Xq()
        Me.txtGUID.Size = New System.Drawing.Size(268, 20)
        Me.txtGUID.TabIndex = 24
        '
        'labelProcessorID
        '
        Me.labelProcessorID.AutoSize = True
        Me.labelProcessorID.Location = New System.Drawing.Point(21, 98)
        Me.labelProcessorID.Name = XR()
        Me.labelProcessorID.Size = New System.Drawing.Size(66, 13)
        Me.labelProcessorID.TabIndex = 26
        Me.labelProcessorID.Text = Xr()
        Me.labelProcessorID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelActivationCode
        '
        Me.labelActivationCode.AutoSize = True
        Me.labelActivationCode.Location = New System.Drawing.Point(5, 48)
        Me.labelActivationCode.Name = XS()
        Me.labelActivationCode.Size = New System.Drawing.Size(82, 13)
        Me.labelActivationCode.TabIndex = 25
        Me.labelActivationCode.Text = Xs()
        Me.labelActivationCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelProductName
        '
        Me.LabelProductName.AutoSize = True
        Me.LabelProductName.Location = New System.Drawing.Point(12, 22)
        Me.LabelProductName.Name = cM()
        Me.LabelProductName.Size = New System.Drawing.Size(75, 13)
        Me.LabelProductName.TabIndex = 19
        Me.LabelProductName.Text = XT()
        Me.LabelProductName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbProduct
        '
        Me.cmbProduct.Enabled = False
        Me.cmbProduct.Location = New System.Drawing.Point(99, 19)
        Me.cmbProduct.Name = Xt()
        Me.cmbProduct.Size = New System.Drawing.Size(268, 20)
        Me.cmbProduct.TabIndex = 30
        '
        'StartLabelLicenceProduct
        '
        Me.StartLabelLicenceProduct.BackColor = System.Drawing.Color.Transparent
        Me.StartLabelLicenceProduct.Location = New System.Drawing.Point(6, 12)
        Me.StartLabelLicenceProduct.Name = ct()
        Me.StartLabelLicenceProduct.Size = New System.Drawing.Size(86, 13)
        Me.StartLabelLicenceProduct.TabIndex = 67
        Me.StartLabelLicenceProduct.Text = XU()
        Me.StartLabelLicenceProduct.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelExpirationDate
        '
        Me.LabelExpirationDate.BackColor = System.Drawing.Color.Transparent
        Me.LabelExpirationDate.Location = New System.Drawing.Point(97, 83)
        Me.LabelExpirationDate.Name = Xu()
        Me.LabelExpirationDate.Size = New System.Drawing.Size(120, 13)
        Me.LabelExpirationDate.TabIndex = 62
        Me.LabelExpirationDate.Text = ez()
        '
        'StartLabelLicenceLicenceID
        '
        Me.StartLabelLicenceLicenceID.BackColor = System.Drawing.Color.Transparent
        Me.StartLabelLicenceLicenceID.Location = New System.Drawing.Point(6, 35)
        Me.StartLabelLicenceLicenceID.Name = XV()
        Me.StartLabelLicenceLicenceID.Size = New System.Drawing.Size(86, 13)
        Me.StartLabelLicenceLicenceID.TabIndex = 63
        Me.StartLabelLicenceLicenceID.Text = Xv()
        Me.StartLabelLicenceLicenceID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelLicenceInfoRegDate
        '
        Me.LabelLicenceInfoRegDate.BackColor = System.Drawing.Color.Transparent
        Me.LabelLicenceInfoRegDate.Location = New System.Drawing.Point(6, 59)
        Me.LabelLicenceInfoRegDate.Name = XW()
        Me.LabelLicenceInfoRegDate.Size = New System.Drawing.Size(86, 13)
        Me.LabelLicenceInfoRegDate.TabIndex = 64
        Me.LabelLicenceInfoRegDate.Text = Xw()
        Me.LabelLicenceInfoRegDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelRegisterDate
        '
        Me.LabelRegisterDate.BackColor = System.Drawing.Color.Transparent
        Me.LabelRegisterDate.Location = New System.Drawing.Point(97, 59)
        Me.LabelRegisterDate.Name = XX()
        Me.LabelRegisterDate.Size = New System.Drawing.Size(120, 13)
        Me.LabelRegisterDate.TabIndex = 61
        Me.LabelRegisterDate.Text = ez()
        '
        'LabelLicenceInfoExpDate
        '
        Me.LabelLicenceInfoExpDate.BackColor = System.Drawing.Color.Transparent
        Me.LabelLicenceInfoExpDate.Location = New System.Drawing.Point(6, 83)
        Me.LabelLicenceInfoExpDate.Name = Xx()
        Me.LabelLicenceInfoExpDate.Size = New System.Drawing.Size(86, 13)
        Me.LabelLicenceInfoExpDate.TabIndex = 65
        Me.LabelLicenceInfoExpDate.Text = XY()
        Me.LabelLicenceInfoExpDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelLicenceInfo
        '
        Me.LabelLicenceInfo.AutoSize = True
        Me.LabelLicenceInfo.BackColor = System.Drawing.Color.Transparent
        Me.LabelLicenceInfo.Location = New System.Drawing.Point(97, 35)
        Me.LabelLicenceInfo.Name = Xy()
        Me.LabelLicenceInfo.Size = New System.Drawing.Size(14, 13)
        Me.LabelLicenceInfo.TabIndex = 60
        Me.LabelLicenceInfo.Text = ez()
        '
        'LabelProduct
        '
        Me.LabelProduct.AutoSize = True
        Me.LabelProduct.BackColor = System.Drawing.Color.Transparent
        Me.LabelProduct.Location = New System.Drawing.Point(97, 12)
        Me.LabelProduct.Name = XZ()
        Me.LabelProduct.Size = New System.Drawing.Size(14, 13)
        Me.LabelProduct.TabIndex = 66
        Me.LabelProduct.Text = ez()
        '
        'LabelKalanGun
        '
        Me.LabelKalanGun.BackColor = System.Drawing.Color.Transparent
        Me.LabelKalanGun.Location = New System.Drawing.Point(97, 108)
        Me.LabelKalanGun.Name = Xz()
        Me.LabelKalanGun.Size = New System.Drawing.Size(87, 13)
        Me.LabelKalanGun.TabIndex = 68
        Me.LabelKalanGun.Text = ez()
        '
        'LabelLicenceInfoRemainDays
        '
        Me.LabelLicenceInfoRemainDays.BackColor = System.Drawing.Color.Transparent
        Me.LabelLicenceInfoRemainDays.Location = New System.Drawing.Point(6, 108)
        Me.LabelLicenceInfoRemainDays.Name = xA()
        Me.LabelLicenceInfoRemainDays.Size = New System.Drawing.Size(86, 13)
        Me.LabelLicenceInfoRemainDays.TabIndex = 69
        Me.LabelLicenceInfoRemainDays.Text = xa()
        Me.LabelLicenceInfoRemainDays.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TextMail)
        Me.GroupBox1.Controls.Add(Me.LabelProductName)
        Me.GroupBox1.Controls.Add(Me.labelActivationCode)
        Me.GroupBox1.Controls.Add(Me.labelProcessorID)
        Me.GroupBox1.Controls.Add(Me.txtGUID)
        Me.GroupBox1.Controls.Add(Me.txtPC)
        Me.GroupBox1.Controls.Add(Me.cmbProduct)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 134)
        Me.GroupBox1.Name = fF()
        Me.GroupBox1.Size = New System.Drawing.Size(382, 133)
        Me.GroupBox1.TabIndex = 70
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 74)
        Me.Label1.Name = cL()
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = xB()
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextMail
        '
        Me.TextMail.Enabled = False
        Me.TextMail.Location = New System.Drawing.Point(99, 71)
        Me.TextMail.Name = xb()
        Me.TextMail.Size = New System.Drawing.Size(268, 20)
        Me.TextMail.TabIndex = 31
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.Image = CType(resources.GetObject(xC()), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(298, 288)
        Me.Button1.Name = Kg()
        Me.Button1.Size = New System.Drawing.Size(96, 38)
        Me.Button1.TabIndex = 72
        Me.Button1.Text = Dy()
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ButtonDeactivate
        '
        Me.ButtonDeactivate.Image = CType(resources.GetObject(xc()), System.Drawing.Image)
        Me.ButtonDeactivate.Location = New System.Drawing.Point(196, 288)
        Me.ButtonDeactivate.Name = xD()
        Me.ButtonDeactivate.Size = New System.Drawing.Size(96, 38)
        Me.ButtonDeactivate.TabIndex = 73
        Me.ButtonDeactivate.Text = xd()
        Me.ButtonDeactivate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonDeactivate.UseVisualStyleBackColor = True
        Me.ButtonDeactivate.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(12, 313)
        Me.LinkLabel1.Name = xE()
        Me.LinkLabel1.Size = New System.Drawing.Size(78, 13)
        Me.LinkLabel1.TabIndex = 74
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = xe()
        '
        'RegisterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Button1
        Me.ClientSize = New System.Drawing.Size(403, 338)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StartLabelLicenceProduct)
        Me.Controls.Add(Me.LabelExpirationDate)
        Me.Controls.Add(Me.StartLabelLicenceLicenceID)
        Me.Controls.Add(Me.LabelLicenceInfoRegDate)
        Me.Controls.Add(Me.LabelRegisterDate)
        Me.Controls.Add(Me.LabelLicenceInfoExpDate)
        Me.Controls.Add(Me.LabelLicenceInfo)
        Me.Controls.Add(Me.LabelProduct)
        Me.Controls.Add(Me.LabelKalanGun)
        Me.Controls.Add(Me.LabelLicenceInfoRemainDays)
        Me.Controls.Add(Me.ButtonDeactivate)
        Me.Controls.Add(Me.btnActivate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = xF()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = xf()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents txtPC As System.Windows.Forms.Label
    Private WithEvents btnActivate As System.Windows.Forms.Button
    Private WithEvents txtGUID As System.Windows.Forms.TextBox
    Private WithEvents labelProcessorID As System.Windows.Forms.Label
    Private WithEvents labelActivationCode As System.Windows.Forms.Label
    Private WithEvents LabelProductName As System.Windows.Forms.Label
    Friend WithEvents cmbProduct As System.Windows.Forms.TextBox
    Friend WithEvents StartLabelLicenceProduct As System.Windows.Forms.Label
    Friend WithEvents LabelExpirationDate As System.Windows.Forms.Label
    Friend WithEvents StartLabelLicenceLicenceID As System.Windows.Forms.Label
    Friend WithEvents LabelLicenceInfoRegDate As System.Windows.Forms.Label
    Friend WithEvents LabelRegisterDate As System.Windows.Forms.Label
    Friend WithEvents LabelLicenceInfoExpDate As System.Windows.Forms.Label
    Friend WithEvents LabelLicenceInfo As System.Windows.Forms.Label
    Friend WithEvents LabelProduct As System.Windows.Forms.Label
    Friend WithEvents LabelKalanGun As System.Windows.Forms.Label
    Friend WithEvents LabelLicenceInfoRemainDays As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents Button1 As System.Windows.Forms.Button
    Private WithEvents ButtonDeactivate As System.Windows.Forms.Button
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents TextMail As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
End Class
