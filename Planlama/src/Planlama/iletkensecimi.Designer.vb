Imports Localization

Namespace Planlama
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class iletkensecimi
        Inherits System.Windows.Forms.Form

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()>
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

        ' NOTE: The following procedure is required by the Windows Form Designer
        ' It can be modified using the Windows Form Designer.  
        ' Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(iletkensecimi))
            Me.ComboIletkenTertibi = New System.Windows.Forms.ComboBox()
            Me.ComboCinsi = New System.Windows.Forms.ComboBox()
            Me.ComboDosemeSekli = New System.Windows.Forms.ComboBox()
            Me.Label3 = New System.Windows.Forms.Label()
            Me.Label4 = New System.Windows.Forms.Label()
            Me.ComboSebekeTuru = New System.Windows.Forms.ComboBox()
            Me.ComboGerilim = New System.Windows.Forms.ComboBox()
            Me.LabelGerilim = New System.Windows.Forms.Label()
            Me.LabelCinsi = New System.Windows.Forms.Label()
            Me.ComboKabloAdedi = New System.Windows.Forms.ComboBox()
            Me.ComboKabloTipi = New System.Windows.Forms.ComboBox()
            Me.ComboTesisDurumu = New System.Windows.Forms.ComboBox()
            Me.ButtonCancel = New System.Windows.Forms.Button()
            Me.ButtonDraw = New System.Windows.Forms.Button()
            Me.GroupBox1 = New System.Windows.Forms.GroupBox()
            Me.CheckAnahat = New System.Windows.Forms.CheckBox()
            Me.Combo_kilitli = New System.Windows.Forms.CheckBox()
            Me.CheckGevsekBag = New System.Windows.Forms.CheckBox()
            Me.GroupBox2 = New System.Windows.Forms.GroupBox()
            Me.CheckBoxSehim = New System.Windows.Forms.CheckBox()
            Me.GroupBoxiletken = New System.Windows.Forms.GroupBox()
            Me.GroupBoxKesit = New System.Windows.Forms.GroupBox()
            Me.ComboDevreAdedi = New System.Windows.Forms.ComboBox()
            Me.ComboCelikList = New System.Windows.Forms.ComboBox()
            Me.CheckToprak = New System.Windows.Forms.CheckBox()
            Me.ComboBoxAg2 = New System.Windows.Forms.ComboBox()
            Me.Button1 = New System.Windows.Forms.Button()
            Me.LabelAkim = New System.Windows.Forms.Label()
            Me.Label1 = New System.Windows.Forms.Label()
            Me.LabelGerilimBilgi = New System.Windows.Forms.Label()
            Me.GroupBox1.SuspendLayout()
            Me.GroupBox2.SuspendLayout()
            Me.GroupBoxiletken.SuspendLayout()
            Me.GroupBoxKesit.SuspendLayout()
            Me.SuspendLayout()
            '
            'ComboIletkenTertibi
            '
            Me.ComboIletkenTertibi.BackColor = System.Drawing.Color.White
            Me.ComboIletkenTertibi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ComboIletkenTertibi.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.ComboIletkenTertibi.ForeColor = System.Drawing.Color.Black
            Me.ComboIletkenTertibi.FormattingEnabled = True
            Me.ComboIletkenTertibi.Location = New System.Drawing.Point(110, 16)
            Me.ComboIletkenTertibi.Name = UiStrings.arE()
            Me.ComboIletkenTertibi.Size = New System.Drawing.Size(184, 21)
            Me.ComboIletkenTertibi.TabIndex = 31
            '
            'ComboCinsi
            '
            Me.ComboCinsi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ComboCinsi.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.ComboCinsi.FormattingEnabled = True
            Me.ComboCinsi.Items.AddRange(New Object() {UiStrings.aRR(), UiStrings.mi()})
            Me.ComboCinsi.Location = New System.Drawing.Point(60, 49)
            Me.ComboCinsi.Name = UiStrings.arC()
            Me.ComboCinsi.Size = New System.Drawing.Size(116, 21)
            Me.ComboCinsi.TabIndex = 56
            '
            'ComboDosemeSekli
            '
            Me.ComboDosemeSekli.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ComboDosemeSekli.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.ComboDosemeSekli.FormattingEnabled = True
            Me.ComboDosemeSekli.Items.AddRange(New Object() {UiStrings.HN(), UiStrings.Hg()})
            Me.ComboDosemeSekli.Location = New System.Drawing.Point(60, 47)
            Me.ComboDosemeSekli.Name = UiStrings.mo()
            Me.ComboDosemeSekli.Size = New System.Drawing.Size(105, 21)
            Me.ComboDosemeSekli.TabIndex = 62
            '
            'Label3
            '
            Me.Label3.AutoSize = True
            Me.Label3.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.Label3.Location = New System.Drawing.Point(5, 50)
            Me.Label3.Name = UiStrings.oG()
            Me.Label3.Size = New System.Drawing.Size(49, 13)
            Me.Label3.TabIndex = 63
            Me.Label3.Text = UiStrings.BtP()
            '
            'Label4
            '
            Me.Label4.AutoSize = True
            Me.Label4.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.Label4.Location = New System.Drawing.Point(11, 23)
            Me.Label4.Name = UiStrings.aJF()
            Me.Label4.Size = New System.Drawing.Size(27, 13)
            Me.Label4.TabIndex = 64
            Me.Label4.Text = UiStrings.atb()
            '
            'ComboSebekeTuru
            '
            Me.ComboSebekeTuru.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ComboSebekeTuru.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.ComboSebekeTuru.FormattingEnabled = True
            Me.ComboSebekeTuru.Items.AddRange(New Object() {UiStrings.gI(), UiStrings.gi(), UiStrings.gj(), UiStrings.gJ(), UiStrings.er(), UiStrings.hI(), UiStrings.mV()})
            Me.ComboSebekeTuru.Location = New System.Drawing.Point(60, 20)
            Me.ComboSebekeTuru.Name = UiStrings.mO()
            Me.ComboSebekeTuru.Size = New System.Drawing.Size(79, 21)
            Me.ComboSebekeTuru.TabIndex = 65
            '
            'ComboGerilim
            '
            Me.ComboGerilim.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ComboGerilim.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.ComboGerilim.FormattingEnabled = True
            Me.ComboGerilim.Items.AddRange(New Object() {UiStrings.aRq(), UiStrings.aWJ(), UiStrings.aWj(), UiStrings.aWK(), UiStrings.aWk()})
            Me.ComboGerilim.Location = New System.Drawing.Point(60, 22)
            Me.ComboGerilim.Name = UiStrings.arb()
            Me.ComboGerilim.Size = New System.Drawing.Size(116, 21)
            Me.ComboGerilim.TabIndex = 67
            '
            'LabelGerilim
            '
            Me.LabelGerilim.AutoSize = True
            Me.LabelGerilim.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.LabelGerilim.Location = New System.Drawing.Point(15, 22)
            Me.LabelGerilim.Name = UiStrings.aWL()
            Me.LabelGerilim.Size = New System.Drawing.Size(39, 13)
            Me.LabelGerilim.TabIndex = 66
            Me.LabelGerilim.Text = UiStrings.aWl()
            '
            'LabelCinsi
            '
            Me.LabelCinsi.AutoSize = True
            Me.LabelCinsi.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.LabelCinsi.Location = New System.Drawing.Point(6, 49)
            Me.LabelCinsi.Name = UiStrings.aWM()
            Me.LabelCinsi.Size = New System.Drawing.Size(48, 13)
            Me.LabelCinsi.TabIndex = 68
            Me.LabelCinsi.Text = UiStrings.aWm()
            '
            'ComboKabloAdedi
            '
            Me.ComboKabloAdedi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ComboKabloAdedi.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.ComboKabloAdedi.FormattingEnabled = True
            Me.ComboKabloAdedi.Items.AddRange(New Object() {UiStrings.Bx(), UiStrings.FE(), UiStrings.HU(), UiStrings.Hu(), UiStrings.HV(), UiStrings.Hv(), UiStrings.HW(), UiStrings.pU(), UiStrings.pu(), UiStrings.hH(), UiStrings.KI(), UiStrings.pV(), UiStrings.pv(), UiStrings.pW(), UiStrings.pw(), UiStrings.pX(), UiStrings.px(), UiStrings.pY(), UiStrings.py(), UiStrings.pZ(), UiStrings.ol()})
            Me.ComboKabloAdedi.Location = New System.Drawing.Point(60, 16)
            Me.ComboKabloAdedi.Name = UiStrings.arD()
            Me.ComboKabloAdedi.Size = New System.Drawing.Size(46, 21)
            Me.ComboKabloAdedi.TabIndex = 69
            '
            'ComboKabloTipi
            '
            Me.ComboKabloTipi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ComboKabloTipi.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.ComboKabloTipi.FormattingEnabled = True
            Me.ComboKabloTipi.Items.AddRange(New Object() {UiStrings.FE(), UiStrings.HU(), UiStrings.Hu(), UiStrings.HV(), UiStrings.Hv(), UiStrings.HW(), UiStrings.pU(), UiStrings.pu(), UiStrings.hH(), UiStrings.KI(), UiStrings.pV(), UiStrings.pv(), UiStrings.pW(), UiStrings.pw(), UiStrings.pX(), UiStrings.px(), UiStrings.pY(), UiStrings.py(), UiStrings.pZ(), UiStrings.ol()})
            Me.ComboKabloTipi.Location = New System.Drawing.Point(60, 76)
            Me.ComboKabloTipi.Name = UiStrings.arc()
            Me.ComboKabloTipi.Size = New System.Drawing.Size(234, 21)
            Me.ComboKabloTipi.TabIndex = 72
            '
            'ComboTesisDurumu
            '
            Me.ComboTesisDurumu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ComboTesisDurumu.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.ComboTesisDurumu.FormattingEnabled = True
            Me.ComboTesisDurumu.Items.AddRange(New Object() {UiStrings.oD(), UiStrings.od(), UiStrings.oE(), UiStrings.oe(), UiStrings.oF(), UiStrings.[to](), UiStrings.tP(), UiStrings.po()})
            Me.ComboTesisDurumu.Location = New System.Drawing.Point(60, 14)
            Me.ComboTesisDurumu.Name = UiStrings.Btp()
            Me.ComboTesisDurumu.Size = New System.Drawing.Size(149, 21)
            Me.ComboTesisDurumu.TabIndex = 76
            '
            'ButtonCancel
            '
            Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.ButtonCancel.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.ButtonCancel.Image = CType(Global.App.Symbols.ResourceAccessor.Image017(), System.Drawing.Image)
            Me.ButtonCancel.Location = New System.Drawing.Point(235, 380)
            Me.ButtonCancel.Name = UiStrings.[or]()
            Me.ButtonCancel.Size = New System.Drawing.Size(73, 29)
            Me.ButtonCancel.TabIndex = 73
            Me.ButtonCancel.Text = UiStrings.akl()
            Me.ButtonCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me.ButtonCancel.UseVisualStyleBackColor = True
            '
            'ButtonDraw
            '
            Me.ButtonDraw.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.ButtonDraw.Image = CType(resources.GetObject(UiStrings.BtQ()), System.Drawing.Image)
            Me.ButtonDraw.Location = New System.Drawing.Point(156, 380)
            Me.ButtonDraw.Name = UiStrings.Btq()
            Me.ButtonDraw.Size = New System.Drawing.Size(73, 29)
            Me.ButtonDraw.TabIndex = 4
            Me.ButtonDraw.Text = UiStrings.mN()
            Me.ButtonDraw.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me.ButtonDraw.UseVisualStyleBackColor = True
            '
            'GroupBox1
            '
            Me.GroupBox1.Controls.Add(Me.CheckAnahat)
            Me.GroupBox1.Controls.Add(Me.Combo_kilitli)
            Me.GroupBox1.Controls.Add(Me.CheckGevsekBag)
            Me.GroupBox1.Controls.Add(Me.ComboSebekeTuru)
            Me.GroupBox1.Controls.Add(Me.Label4)
            Me.GroupBox1.Controls.Add(Me.ComboDosemeSekli)
            Me.GroupBox1.Controls.Add(Me.Label3)
            Me.GroupBox1.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.GroupBox1.Location = New System.Drawing.Point(9, 8)
            Me.GroupBox1.Name = UiStrings.tu()
            Me.GroupBox1.Size = New System.Drawing.Size(301, 81)
            Me.GroupBox1.TabIndex = 79
            Me.GroupBox1.TabStop = False
            Me.GroupBox1.Text = UiStrings.BtR()
            '
            'CheckAnahat
            '
            Me.CheckAnahat.AutoSize = True
            Me.CheckAnahat.Location = New System.Drawing.Point(180, 61)
            Me.CheckAnahat.Name = UiStrings.Btr()
            Me.CheckAnahat.Size = New System.Drawing.Size(65, 17)
            Me.CheckAnahat.TabIndex = 68
            Me.CheckAnahat.Text = UiStrings.BtS()
            Me.CheckAnahat.UseVisualStyleBackColor = True
            '
            'Combo_kilitli
            '
            Me.Combo_kilitli.Appearance = System.Windows.Forms.Appearance.Button
            Me.Combo_kilitli.FlatAppearance.BorderSize = 0
            Me.Combo_kilitli.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.Combo_kilitli.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.Combo_kilitli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.Combo_kilitli.ImageKey = UiStrings.tr()
            Me.Combo_kilitli.Location = New System.Drawing.Point(243, 12)
            Me.Combo_kilitli.Name = UiStrings.Bts()
            Me.Combo_kilitli.Size = New System.Drawing.Size(27, 24)
            Me.Combo_kilitli.TabIndex = 67
            Me.Combo_kilitli.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            Me.Combo_kilitli.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me.Combo_kilitli.UseVisualStyleBackColor = True
            '
            'CheckGevsekBag
            '
            Me.CheckGevsekBag.AutoSize = True
            Me.CheckGevsekBag.Location = New System.Drawing.Point(180, 42)
            Me.CheckGevsekBag.Name = UiStrings.BtT()
            Me.CheckGevsekBag.Size = New System.Drawing.Size(82, 17)
            Me.CheckGevsekBag.TabIndex = 66
            Me.CheckGevsekBag.Text = UiStrings.Btt()
            Me.CheckGevsekBag.UseVisualStyleBackColor = True
            '
            'GroupBox2
            '
            Me.GroupBox2.Controls.Add(Me.CheckBoxSehim)
            Me.GroupBox2.Controls.Add(Me.ComboTesisDurumu)
            Me.GroupBox2.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.GroupBox2.Location = New System.Drawing.Point(9, 92)
            Me.GroupBox2.Name = UiStrings.ok()
            Me.GroupBox2.Size = New System.Drawing.Size(301, 57)
            Me.GroupBox2.TabIndex = 80
            Me.GroupBox2.TabStop = False
            Me.GroupBox2.Text = UiStrings.aTv()
            '
            'CheckBoxSehim
            '
            Me.CheckBoxSehim.AutoSize = True
            Me.CheckBoxSehim.Location = New System.Drawing.Point(59, 37)
            Me.CheckBoxSehim.Name = UiStrings.BtU()
            Me.CheckBoxSehim.Size = New System.Drawing.Size(238, 17)
            Me.CheckBoxSehim.TabIndex = 77
            Me.CheckBoxSehim.Text = UiStrings.Btu()
            Me.CheckBoxSehim.UseVisualStyleBackColor = True
            Me.CheckBoxSehim.Visible = False
            '
            'GroupBoxiletken
            '
            Me.GroupBoxiletken.Controls.Add(Me.ComboGerilim)
            Me.GroupBoxiletken.Controls.Add(Me.ComboCinsi)
            Me.GroupBoxiletken.Controls.Add(Me.LabelGerilim)
            Me.GroupBoxiletken.Controls.Add(Me.LabelCinsi)
            Me.GroupBoxiletken.Controls.Add(Me.ComboKabloTipi)
            Me.GroupBoxiletken.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.GroupBoxiletken.Location = New System.Drawing.Point(9, 152)
            Me.GroupBoxiletken.Name = UiStrings.aWI()
            Me.GroupBoxiletken.Size = New System.Drawing.Size(301, 104)
            Me.GroupBoxiletken.TabIndex = 81
            Me.GroupBoxiletken.TabStop = False
            Me.GroupBoxiletken.Text = UiStrings.aWi()
            Me.GroupBoxiletken.Visible = False
            '
            'GroupBoxKesit
            '
            Me.GroupBoxKesit.Controls.Add(Me.ComboDevreAdedi)
            Me.GroupBoxKesit.Controls.Add(Me.ComboCelikList)
            Me.GroupBoxKesit.Controls.Add(Me.CheckToprak)
            Me.GroupBoxKesit.Controls.Add(Me.ComboKabloAdedi)
            Me.GroupBoxKesit.Controls.Add(Me.ComboIletkenTertibi)
            Me.GroupBoxKesit.Controls.Add(Me.ComboBoxAg2)
            Me.GroupBoxKesit.Location = New System.Drawing.Point(9, 261)
            Me.GroupBoxKesit.Name = UiStrings.aWN()
            Me.GroupBoxKesit.Size = New System.Drawing.Size(301, 69)
            Me.GroupBoxKesit.TabIndex = 82
            Me.GroupBoxKesit.TabStop = False
            Me.GroupBoxKesit.Text = UiStrings.BtV()
            '
            'ComboDevreAdedi
            '
            Me.ComboDevreAdedi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ComboDevreAdedi.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.ComboDevreAdedi.FormattingEnabled = True
            Me.ComboDevreAdedi.Items.AddRange(New Object() {UiStrings.Bx(), UiStrings.aWO(), UiStrings.aWo(), UiStrings.aWP(), UiStrings.aWp(), UiStrings.aWQ(), UiStrings.aWq(), UiStrings.aWR()})
            Me.ComboDevreAdedi.Location = New System.Drawing.Point(9, 16)
            Me.ComboDevreAdedi.Name = UiStrings.ard()
            Me.ComboDevreAdedi.Size = New System.Drawing.Size(46, 21)
            Me.ComboDevreAdedi.TabIndex = 73
            Me.ComboDevreAdedi.Visible = False
            '
            'ComboCelikList
            '
            Me.ComboCelikList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ComboCelikList.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.ComboCelikList.FormattingEnabled = True
            Me.ComboCelikList.Items.AddRange(New Object() {UiStrings.Btv(), UiStrings.BtW(), UiStrings.Btw(), UiStrings.BtX()})
            Me.ComboCelikList.Location = New System.Drawing.Point(215, 43)
            Me.ComboCelikList.Name = UiStrings.Btx()
            Me.ComboCelikList.Size = New System.Drawing.Size(79, 21)
            Me.ComboCelikList.TabIndex = 71
            '
            'CheckToprak
            '
            Me.CheckToprak.AutoSize = True
            Me.CheckToprak.Location = New System.Drawing.Point(99, 43)
            Me.CheckToprak.Name = UiStrings.BtY()
            Me.CheckToprak.Size = New System.Drawing.Size(110, 17)
            Me.CheckToprak.TabIndex = 70
            Me.CheckToprak.Text = UiStrings.Bty()
            Me.CheckToprak.UseVisualStyleBackColor = True
            '
            'ComboBoxAg2
            '
            Me.ComboBoxAg2.BackColor = System.Drawing.Color.White
            Me.ComboBoxAg2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ComboBoxAg2.Font = New System.Drawing.Font(UiStrings.ps(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.ComboBoxAg2.ForeColor = System.Drawing.Color.Black
            Me.ComboBoxAg2.FormattingEnabled = True
            Me.ComboBoxAg2.Location = New System.Drawing.Point(110, 41)
            Me.ComboBoxAg2.Name = UiStrings.BtZ()
            Me.ComboBoxAg2.Size = New System.Drawing.Size(184, 21)
            Me.ComboBoxAg2.TabIndex = 72
            Me.ComboBoxAg2.Visible = False
            '
            'Button1
            '
            Me.Button1.Image = CType(resources.GetObject(UiStrings.pQ()), System.Drawing.Image)
            Me.Button1.Location = New System.Drawing.Point(7, 381)
            Me.Button1.Name = UiStrings.pq()
            Me.Button1.Size = New System.Drawing.Size(31, 27)
            Me.Button1.TabIndex = 83
            Me.Button1.UseVisualStyleBackColor = True
            '
            'LabelAkim
            '
            Me.LabelAkim.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
            Me.LabelAkim.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.LabelAkim.Location = New System.Drawing.Point(72, 334)
            Me.LabelAkim.Name = UiStrings.Btz()
            Me.LabelAkim.Size = New System.Drawing.Size(238, 20)
            Me.LabelAkim.TabIndex = 84
            Me.LabelAkim.Text = UiStrings.Hz()
            '
            'Label1
            '
            Me.Label1.AutoSize = True
            Me.Label1.Location = New System.Drawing.Point(27, 335)
            Me.Label1.Name = UiStrings.Oy()
            Me.Label1.Size = New System.Drawing.Size(36, 13)
            Me.Label1.TabIndex = 85
            Me.Label1.Text = UiStrings.BUA()
            '
            'LabelGerilimBilgi
            '
            Me.LabelGerilimBilgi.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
            Me.LabelGerilimBilgi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.LabelGerilimBilgi.Location = New System.Drawing.Point(72, 357)
            Me.LabelGerilimBilgi.Name = UiStrings.BUa()
            Me.LabelGerilimBilgi.Size = New System.Drawing.Size(238, 20)
            Me.LabelGerilimBilgi.TabIndex = 86
            Me.LabelGerilimBilgi.Text = UiStrings.Hz()
            '
            'iletkensecimi
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.BackColor = System.Drawing.Color.White
            Me.CancelButton = Me.ButtonCancel
            Me.ClientSize = New System.Drawing.Size(314, 411)
            Me.ControlBox = False
            Me.Controls.Add(Me.LabelGerilimBilgi)
            Me.Controls.Add(Me.Label1)
            Me.Controls.Add(Me.LabelAkim)
            Me.Controls.Add(Me.Button1)
            Me.Controls.Add(Me.GroupBoxKesit)
            Me.Controls.Add(Me.GroupBoxiletken)
            Me.Controls.Add(Me.GroupBox2)
            Me.Controls.Add(Me.GroupBox1)
            Me.Controls.Add(Me.ButtonCancel)
            Me.Controls.Add(Me.ButtonDraw)
            Me.Font = New System.Drawing.Font(UiStrings.BUB(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
            Me.Name = UiStrings.BUb()
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = UiStrings.BUb()
            Me.GroupBox1.ResumeLayout(False)
            Me.GroupBox1.PerformLayout()
            Me.GroupBox2.ResumeLayout(False)
            Me.GroupBox2.PerformLayout()
            Me.GroupBoxiletken.ResumeLayout(False)
            Me.GroupBoxiletken.PerformLayout()
            Me.GroupBoxKesit.ResumeLayout(False)
            Me.GroupBoxKesit.PerformLayout()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents ButtonDraw As System.Windows.Forms.Button
        Friend WithEvents ComboIletkenTertibi As System.Windows.Forms.ComboBox
        Friend WithEvents ComboCinsi As System.Windows.Forms.ComboBox
        Friend WithEvents Label3 As System.Windows.Forms.Label
        Friend WithEvents Label4 As System.Windows.Forms.Label
        Friend WithEvents ComboGerilim As System.Windows.Forms.ComboBox
        Friend WithEvents LabelGerilim As System.Windows.Forms.Label
        Friend WithEvents LabelCinsi As System.Windows.Forms.Label
        Friend WithEvents ComboKabloAdedi As System.Windows.Forms.ComboBox
        Friend WithEvents ComboKabloTipi As System.Windows.Forms.ComboBox
        Friend WithEvents ButtonCancel As System.Windows.Forms.Button
        Friend WithEvents ComboTesisDurumu As System.Windows.Forms.ComboBox
        Public WithEvents ComboSebekeTuru As System.Windows.Forms.ComboBox
        Friend WithEvents ComboDosemeSekli As System.Windows.Forms.ComboBox
        Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
        Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
        Friend WithEvents GroupBoxiletken As System.Windows.Forms.GroupBox
        Friend WithEvents GroupBoxKesit As System.Windows.Forms.GroupBox
        Friend WithEvents Button1 As System.Windows.Forms.Button
        Friend WithEvents CheckGevsekBag As System.Windows.Forms.CheckBox
        Public WithEvents ComboCelikList As System.Windows.Forms.ComboBox
        Friend WithEvents CheckToprak As System.Windows.Forms.CheckBox
        Friend WithEvents Combo_kilitli As System.Windows.Forms.CheckBox
        Friend WithEvents ComboBoxAg2 As System.Windows.Forms.ComboBox
        Friend WithEvents LabelAkim As System.Windows.Forms.Label
        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents CheckAnahat As System.Windows.Forms.CheckBox
        Friend WithEvents ComboDevreAdedi As System.Windows.Forms.ComboBox
        Friend WithEvents CheckBoxSehim As System.Windows.Forms.CheckBox
        Friend WithEvents LabelGerilimBilgi As System.Windows.Forms.Label
    End Class
End Namespace
