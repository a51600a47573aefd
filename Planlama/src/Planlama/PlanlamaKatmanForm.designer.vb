Imports Localization

Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlanlamaKatmanForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlanlamaKatmanForm))
        Me.ComboCity = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Comboilce = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ComboIhaleTuru = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ComboSehirKirsal = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ComboYatirimTalep = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.ComboTalepSahibi = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.ComboYatirimYili = New System.Windows.Forms.ComboBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.ComboCinsiKesiti = New System.Windows.Forms.TextBox
        Me.TextUzunlukMiktari = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.ComboGerilim = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.ComboTesisAdi = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.ComboProjeKapsami = New System.Windows.Forms.TextBox
        Me.TextUzunlukMiktar = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.TextTesisAmaci = New System.Windows.Forms.ComboBox
        Me.ComboBoProjeKodu = New System.Windows.Forms.TextBox
        Me.ComboProjeEtkiAlani = New System.Windows.Forms.ComboBox
        Me.TextAciklama = New System.Windows.Forms.TextBox
        Me.TextKesif = New System.Windows.Forms.TextBox
        Me.TextProjeAdi = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.ComboProjeDurumu = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.TextBoxIslAdi = New System.Windows.Forms.ComboBox
        Me.TextBoxBolgeMd = New System.Windows.Forms.ComboBox
        Me.ComboMahalle = New System.Windows.Forms.TextBox
        Me.DateTimePickerDBA = New System.Windows.Forms.DateTimePicker
        Me.Label25 = New System.Windows.Forms.Label
        Me.ComboDBA = New System.Windows.Forms.ComboBox
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.CheckGerilimDonusunihtiyaci = New System.Windows.Forms.CheckBox
        Me.CheckProjeHatali = New System.Windows.Forms.CheckBox
        Me.CheckProjeAltyapi = New System.Windows.Forms.CheckBox
        Me.CheckProjeAlternatif = New System.Windows.Forms.CheckBox
        Me.CheckBox20 = New System.Windows.Forms.CheckBox
        Me.CheckProjeAydinlatma = New System.Windows.Forms.CheckBox
        Me.CheckProjeOnay = New System.Windows.Forms.CheckBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.CheckEkonomikOmur = New System.Windows.Forms.CheckBox
        Me.CheckTesisFiziki = New System.Windows.Forms.CheckBox
        Me.CheckTesisKesinti = New System.Windows.Forms.CheckBox
        Me.CheckTesisKesintiAzaltma = New System.Windows.Forms.CheckBox
        Me.CheckTesisKapasite = New System.Windows.Forms.CheckBox
        Me.CheckTesisGerilim = New System.Windows.Forms.CheckBox
        Me.CheckTesisKacak = New System.Windows.Forms.CheckBox
        Me.CheckTesisYaklasimMesafesi = New System.Windows.Forms.CheckBox
        Me.CheckTesisZorluk = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CheckTalepKorrdineli = New System.Windows.Forms.CheckBox
        Me.CheckTalepResmiKurum = New System.Windows.Forms.CheckBox
        Me.CheckTalepYatirimZorunlu = New System.Windows.Forms.CheckBox
        Me.CheckTalepMevzuatZorunlu = New System.Windows.Forms.CheckBox
        Me.CheckTalepSikayet = New System.Windows.Forms.CheckBox
        Me.CheckTalepYerelYonetim = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CheckGuzergahBelirli = New System.Windows.Forms.CheckBox
        Me.CheckGuzergahKurumGorusu = New System.Windows.Forms.CheckBox
        Me.CheckGuzergahGorusAlindimi = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CheckTrafoYeri = New System.Windows.Forms.CheckBox
        Me.CheckTrafoihtiyac = New System.Windows.Forms.CheckBox
        Me.CheckTrafoTadilat = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.ComboPuanGenel = New System.Windows.Forms.ComboBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.ComboPuanTedarik = New System.Windows.Forms.ComboBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.ComboPuanCanMal = New System.Windows.Forms.ComboBox
        Me.CheckKamulastirmaGerekli = New System.Windows.Forms.CheckBox
        Me.CheckKamulastirmaizin = New System.Windows.Forms.CheckBox
        Me.CheckKamulastirmaTamam = New System.Windows.Forms.CheckBox
        Me.CheckKamulastirmaOrman = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.ComboProjeGrupKodu = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.ComboKurumPozlari = New System.Windows.Forms.ComboBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboCity
        '
        Me.ComboCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCity.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboCity.FormattingEnabled = True
        Me.ComboCity.Items.AddRange(New Object() {UiStrings.BwD(), UiStrings.Bwd(), UiStrings.BwE(), UiStrings.Bwe(), UiStrings.BwF(), UiStrings.Bwf(), UiStrings.BwG(), UiStrings.Bwg(), UiStrings.BwH(), UiStrings.Bwh(), UiStrings.BwI(), UiStrings.Bwi(), UiStrings.BwJ(), UiStrings.Bwj(), UiStrings.BwK(), UiStrings.Bwk(), UiStrings.BwL(), UiStrings.Bwl(), UiStrings.BwM(), UiStrings.Bwm(), UiStrings.BwN(), UiStrings.Bwn(), UiStrings.BwO(), UiStrings.Bwo(), UiStrings.BwP(), UiStrings.Bwp(), UiStrings.BwQ(), UiStrings.Bwq(), UiStrings.BwR(), UiStrings.Bwr(), UiStrings.BwS(), UiStrings.Bws(), UiStrings.BwT(), UiStrings.Bwt(), UiStrings.BwU(), UiStrings.Bwu(), UiStrings.BwV(), UiStrings.Bwv(), UiStrings.BwW(), UiStrings.Bww(), UiStrings.BwX(), UiStrings.Bwx(), UiStrings.BwY(), UiStrings.Bwy(), UiStrings.BwZ(), UiStrings.Bwz(), UiStrings.BXA(), UiStrings.BXa(), UiStrings.BXB(), UiStrings.BXb(), UiStrings.BXC(), UiStrings.BXc(), UiStrings.BXD(), UiStrings.BXd(), UiStrings.BXE(), UiStrings.BXe(), UiStrings.BXF(), UiStrings.BXf(), UiStrings.BXG(), UiStrings.BXg(), UiStrings.BXH(), UiStrings.BXh(), UiStrings.BXI(), UiStrings.BXi(), UiStrings.BXJ(), UiStrings.BXj(), UiStrings.BXK(), UiStrings.BXk(), UiStrings.BXL(), UiStrings.BXl(), UiStrings.BXM(), UiStrings.BXm(), UiStrings.BXN(), UiStrings.BXn(), UiStrings.BXO(), UiStrings.BXo(), UiStrings.BXP(), UiStrings.BXp(), UiStrings.BXQ(), UiStrings.BXq(), UiStrings.BXR()})
        Me.ComboCity.Location = New System.Drawing.Point(122, 19)
        Me.ComboCity.Name = "ComboCity"
        Me.ComboCity.Size = New System.Drawing.Size(114, 21)
        Me.ComboCity.TabIndex = 0
        Me.ComboCity.Tag = "IL"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label1.Location = New System.Drawing.Point(97, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(19, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "İL :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label2.Location = New System.Drawing.Point(83, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "İLÇE :"
        '
        'Comboilce
        '
        Me.Comboilce.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Comboilce.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Comboilce.FormattingEnabled = True
        Me.Comboilce.Location = New System.Drawing.Point(122, 46)
        Me.Comboilce.Name = "Comboilce"
        Me.Comboilce.Size = New System.Drawing.Size(155, 21)
        Me.Comboilce.TabIndex = 2
        Me.Comboilce.Tag = "Ucretsiz_straj_Tesis"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label3.Location = New System.Drawing.Point(57, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "PROJE ADI:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label4.Location = New System.Drawing.Point(61, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "PROJE NO:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label5.Location = New System.Drawing.Point(56, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "PROJEKODU"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label6.Location = New System.Drawing.Point(4, 157)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "PROJE GRUP KODU:"
        '
        'ComboIhaleTuru
        '
        Me.ComboIhaleTuru.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboIhaleTuru.FormattingEnabled = True
        Me.ComboIhaleTuru.Items.AddRange(New Object() {"STRATEJIK YATIRIM", "STRATEJIK BAKIM ONARIM", "SERVIS YATIRIM", "BAKIM ONARIM", "ENTEGRASYON", "KAPASITE ARTIRIM"})
        Me.ComboIhaleTuru.Location = New System.Drawing.Point(122, 154)
        Me.ComboIhaleTuru.Name = "ComboIhaleTuru"
        Me.ComboIhaleTuru.Size = New System.Drawing.Size(149, 21)
        Me.ComboIhaleTuru.TabIndex = 10
        Me.ComboIhaleTuru.Tag = "ProjeIhaleTur"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label7.Location = New System.Drawing.Point(14, 184)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(102, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "SEHIR KIRSAL AYRIMI:"
        '
        'ComboSehirKirsal
        '
        Me.ComboSehirKirsal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSehirKirsal.FormattingEnabled = True
        Me.ComboSehirKirsal.Items.AddRange(New Object() {"SEHIR", "KIRSAL"})
        Me.ComboSehirKirsal.Location = New System.Drawing.Point(122, 181)
        Me.ComboSehirKirsal.Name = "ComboSehirKirsal"
        Me.ComboSehirKirsal.Size = New System.Drawing.Size(95, 21)
        Me.ComboSehirKirsal.TabIndex = 12
        Me.ComboSehirKirsal.Tag = "SEHIRKIRSAL"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label8.Location = New System.Drawing.Point(24, 211)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(92, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "YATIRIM TALEBİ:"
        '
        'ComboYatirimTalep
        '
        Me.ComboYatirimTalep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboYatirimTalep.FormattingEnabled = True
        Me.ComboYatirimTalep.Items.AddRange(New Object() {"BOTAŞ", "DOĞAL GAZ DAGITIM", "HİDROELEKTRİK SANTRAL"})
        Me.ComboYatirimTalep.Location = New System.Drawing.Point(122, 208)
        Me.ComboYatirimTalep.Name = "ComboYatirimTalep"
        Me.ComboYatirimTalep.Size = New System.Drawing.Size(172, 21)
        Me.ComboYatirimTalep.TabIndex = 14
        Me.ComboYatirimTalep.Tag = "TalepYatirimYapanKurulus"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label9.Location = New System.Drawing.Point(49, 238)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "TALEP SAHIBI"
        '
        'ComboTalepSahibi
        '
        Me.ComboTalepSahibi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTalepSahibi.FormattingEnabled = True
        Me.ComboTalepSahibi.Items.AddRange(New Object() {UiStrings.Bxd(), UiStrings.BxE(), UiStrings.Bxe(), UiStrings.BxF(), UiStrings.Bxf(), UiStrings.BxG(), UiStrings.cY(), UiStrings.gD(), UiStrings.Bxg(), UiStrings.BxH(), UiStrings.Bxh(), UiStrings.BxI(), UiStrings.Bxi(), UiStrings.BxJ(), UiStrings.Bxj(), UiStrings.BxK(), UiStrings.Bxk(), UiStrings.BxL(), UiStrings.Bxl(), UiStrings.BxM(), UiStrings.Bxm(), UiStrings.bq()})
        Me.ComboTalepSahibi.Location = New System.Drawing.Point(122, 235)
        Me.ComboTalepSahibi.Name = "ComboTalepSahibi"
        Me.ComboTalepSahibi.Size = New System.Drawing.Size(196, 21)
        Me.ComboTalepSahibi.TabIndex = 16
        Me.ComboTalepSahibi.Tag = UiStrings.KI()
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label10.Location = New System.Drawing.Point(37, 292)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(79, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "TALEP ÖNCELİĞİ:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label11.Location = New System.Drawing.Point(59, 319)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(57, 13)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "YATIRIM YILI:"
        '
        'ComboYatirimYili
        '
        Me.ComboYatirimYili.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboYatirimYili.FormattingEnabled = True
        Me.ComboYatirimYili.Items.AddRange(New Object() {"2011", "2012", "2013", "2014", "2015", "2016", "2017", "2018", "2019", "2020", "2021", "2022", "2023"})
        Me.ComboYatirimYili.Location = New System.Drawing.Point(122, 316)
        Me.ComboYatirimYili.Name = "ComboYatirimYili"
        Me.ComboYatirimYili.Size = New System.Drawing.Size(114, 21)
        Me.ComboYatirimYili.TabIndex = 20
        Me.ComboYatirimYili.Tag = "YatirimYili"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(4, 6)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(865, 461)
        Me.TabControl1.TabIndex = 52
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox10)
        Me.TabPage1.Controls.Add(Me.GroupBox9)
        Me.TabPage1.Controls.Add(Me.GroupBox8)
        Me.TabPage1.Controls.Add(Me.GroupBox7)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(857, 435)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "PROJE BILGILERI"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.ComboCinsiKesiti)
        Me.GroupBox10.Controls.Add(Me.TextUzunlukMiktari)
        Me.GroupBox10.Controls.Add(Me.Label24)
        Me.GroupBox10.Controls.Add(Me.ComboGerilim)
        Me.GroupBox10.Controls.Add(Me.Label23)
        Me.GroupBox10.Controls.Add(Me.Label22)
        Me.GroupBox10.Controls.Add(Me.ComboTesisAdi)
        Me.GroupBox10.Controls.Add(Me.Label21)
        Me.GroupBox10.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox10.Location = New System.Drawing.Point(336, 300)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(274, 131)
        Me.GroupBox10.TabIndex = 25
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "PROJESİNE AİT EK BİLGİLER"
        '
        'ComboCinsiKesiti
        '
        Me.ComboCinsiKesiti.Location = New System.Drawing.Point(113, 50)
        Me.ComboCinsiKesiti.Name = "ComboCinsiKesiti"
        Me.ComboCinsiKesiti.Size = New System.Drawing.Size(151, 20)
        Me.ComboCinsiKesiti.TabIndex = 65
        '
        'TextUzunlukMiktari
        '
        Me.TextUzunlukMiktari.Location = New System.Drawing.Point(113, 75)
        Me.TextUzunlukMiktari.Name = "TextUzunlukMiktari"
        Me.TextUzunlukMiktari.Size = New System.Drawing.Size(151, 20)
        Me.TextUzunlukMiktari.TabIndex = 64
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label24.Location = New System.Drawing.Point(6, 105)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(101, 13)
        Me.Label24.TabIndex = 63
        Me.Label24.Text = "GERİLİM DÜZEYİ:"
        '
        'ComboGerilim
        '
        Me.ComboGerilim.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboGerilim.FormattingEnabled = True
        Me.ComboGerilim.Items.AddRange(New Object() {"AG", "OG", "YG", "113-66kV"})
        Me.ComboGerilim.Location = New System.Drawing.Point(113, 101)
        Me.ComboGerilim.Name = "ComboGerilim"
        Me.ComboGerilim.Size = New System.Drawing.Size(151, 21)
        Me.ComboGerilim.TabIndex = 62
        Me.ComboGerilim.Tag = "Gerilim"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label23.Location = New System.Drawing.Point(27, 78)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(80, 13)
        Me.Label23.TabIndex = 61
        Me.Label23.Text = "HAT UZUNLUGU"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label22.Location = New System.Drawing.Point(47, 51)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(60, 13)
        Me.Label22.TabIndex = 59
        Me.Label22.Text = "PROJE TIPI"
        '
        'ComboTesisAdi
        '
        Me.ComboTesisAdi.FormattingEnabled = True
        Me.ComboTesisAdi.Location = New System.Drawing.Point(113, 23)
        Me.ComboTesisAdi.Name = "ComboTesisAdi"
        Me.ComboTesisAdi.Size = New System.Drawing.Size(151, 21)
        Me.ComboTesisAdi.TabIndex = 56
        Me.ComboTesisAdi.Tag = "mntline_CHAR_UCRETSIZ"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label21.Location = New System.Drawing.Point(48, 26)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(59, 13)
        Me.Label21.TabIndex = 57
        Me.Label21.Text = "TESİS ADI"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.ComboProjeKapsami)
        Me.GroupBox9.Controls.Add(Me.TextUzunlukMiktar)
        Me.GroupBox9.Controls.Add(Me.Label19)
        Me.GroupBox9.Controls.Add(Me.Label20)
        Me.GroupBox9.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox9.Location = New System.Drawing.Point(613, 300)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(238, 131)
        Me.GroupBox9.TabIndex = 24
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "TESİSİN İŞLEVSEL TEDARİK DURUMU"
        '
        'ComboProjeKapsami
        '
        Me.ComboProjeKapsami.Location = New System.Drawing.Point(86, 26)
        Me.ComboProjeKapsami.Name = "ComboProjeKapsami"
        Me.ComboProjeKapsami.Size = New System.Drawing.Size(146, 20)
        Me.ComboProjeKapsami.TabIndex = 66
        '
        'TextUzunlukMiktar
        '
        Me.TextUzunlukMiktar.Location = New System.Drawing.Point(86, 52)
        Me.TextUzunlukMiktar.Name = "TextUzunlukMiktar"
        Me.TextUzunlukMiktar.Size = New System.Drawing.Size(146, 20)
        Me.TextUzunlukMiktar.TabIndex = 65
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label19.Location = New System.Drawing.Point(3, 30)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(77, 13)
        Me.Label19.TabIndex = 41
        Me.Label19.Text = UiStrings.Bxw()
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label20.Location = New System.Drawing.Point(3, 57)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(78, 13)
        Me.Label20.TabIndex = 43
        Me.Label20.Text = UiStrings.BxX()
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.ComboProjeGrupKodu)
        Me.GroupBox8.Controls.Add(Me.Label29)
        Me.GroupBox8.Controls.Add(Me.TextTesisAmaci)
        Me.GroupBox8.Controls.Add(Me.ComboBoProjeKodu)
        Me.GroupBox8.Controls.Add(Me.ComboProjeEtkiAlani)
        Me.GroupBox8.Controls.Add(Me.TextAciklama)
        Me.GroupBox8.Controls.Add(Me.TextKesif)
        Me.GroupBox8.Controls.Add(Me.TextProjeAdi)
        Me.GroupBox8.Controls.Add(Me.Label18)
        Me.GroupBox8.Controls.Add(Me.Label12)
        Me.GroupBox8.Controls.Add(Me.Label13)
        Me.GroupBox8.Controls.Add(Me.Label14)
        Me.GroupBox8.Controls.Add(Me.ComboProjeDurumu)
        Me.GroupBox8.Controls.Add(Me.Label15)
        Me.GroupBox8.Controls.Add(Me.Label16)
        Me.GroupBox8.Controls.Add(Me.Label17)
        Me.GroupBox8.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox8.Location = New System.Drawing.Point(336, 19)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(513, 275)
        Me.GroupBox8.TabIndex = 23
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "PROJE İLE İLGİLİ EK AÇIKLAMA BİLGİLERİ"
        '
        'TextTesisAmaci
        '
        Me.TextTesisAmaci.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TextTesisAmaci.FormattingEnabled = True
        Me.TextTesisAmaci.Items.AddRange(New Object() {"AKSARAY", "BOLU", "BURSA", "CANAKKALE", "EDIRNE", "ESKISEHIR", "GAZIANTEP", "KARABUK", "KIRIKKALE", "KUTAHYA", "SAKARYA", "SİVAS", "TOKAT"})
        Me.TextTesisAmaci.Location = New System.Drawing.Point(96, 204)
        Me.TextTesisAmaci.Name = "TextTesisAmaci"
        Me.TextTesisAmaci.Size = New System.Drawing.Size(411, 21)
        Me.TextTesisAmaci.TabIndex = 58
        '
        'ComboBoProjeKodu
        '
        Me.ComboBoProjeKodu.Location = New System.Drawing.Point(96, 21)
        Me.ComboBoProjeKodu.Name = "ComboBoProjeKodu"
        Me.ComboBoProjeKodu.Size = New System.Drawing.Size(192, 20)
        Me.ComboBoProjeKodu.TabIndex = 57
        '
        'ComboProjeEtkiAlani
        '
        Me.ComboProjeEtkiAlani.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboProjeEtkiAlani.FormattingEnabled = True
        Me.ComboProjeEtkiAlani.Items.AddRange(New Object() {UiStrings.BYf(), UiStrings.gI(), UiStrings.BYG()})
        Me.ComboProjeEtkiAlani.Location = New System.Drawing.Point(96, 233)
        Me.ComboProjeEtkiAlani.Name = "ComboProjeEtkiAlani"
        Me.ComboProjeEtkiAlani.Size = New System.Drawing.Size(168, 21)
        Me.ComboProjeEtkiAlani.TabIndex = 56
        Me.ComboProjeEtkiAlani.Tag = UiStrings.pY()
        '
        'TextAciklama
        '
        Me.TextAciklama.Location = New System.Drawing.Point(96, 133)
        Me.TextAciklama.Multiline = True
        Me.TextAciklama.Name = "TextAciklama"
        Me.TextAciklama.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextAciklama.Size = New System.Drawing.Size(411, 62)
        Me.TextAciklama.TabIndex = 54
        '
        'TextKesif
        '
        Me.TextKesif.Location = New System.Drawing.Point(96, 77)
        Me.TextKesif.Name = "TextKesif"
        Me.TextKesif.Size = New System.Drawing.Size(130, 20)
        Me.TextKesif.TabIndex = 53
        '
        'TextProjeAdi
        '
        Me.TextProjeAdi.Location = New System.Drawing.Point(96, 49)
        Me.TextProjeAdi.Name = "TextProjeAdi"
        Me.TextProjeAdi.Size = New System.Drawing.Size(411, 20)
        Me.TextProjeAdi.TabIndex = 52
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label18.Location = New System.Drawing.Point(12, 232)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(79, 28)
        Me.Label18.TabIndex = 51
        Me.Label18.Text = "BÖLGE MÜDÜRLÜĞÜ BELİRTİR(BSG,ONC,DOC,SUGD,DAGD,ZP)"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label12.Location = New System.Drawing.Point(13, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(78, 13)
        Me.Label12.TabIndex = 39
        Me.Label12.Text = "PROJE GRUBU"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label13.Location = New System.Drawing.Point(39, 51)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(52, 13)
        Me.Label13.TabIndex = 41
        Me.Label13.Text = UiStrings.BYj()
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label14.Location = New System.Drawing.Point(7, 72)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(84, 27)
        Me.Label14.TabIndex = 43
        Me.Label14.Text = UiStrings.BYK()
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboProjeDurumu
        '
        Me.ComboProjeDurumu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboProjeDurumu.FormattingEnabled = True
        Me.ComboProjeDurumu.Items.AddRange(New Object() {UiStrings.BYk(), UiStrings.BYL(), UiStrings.BYl(), UiStrings.BYM(), UiStrings.BYm(), UiStrings.BYN(), UiStrings.BYn()})
        Me.ComboProjeDurumu.Location = New System.Drawing.Point(96, 103)
        Me.ComboProjeDurumu.Name = "ComboProjeDurumu"
        Me.ComboProjeDurumu.Size = New System.Drawing.Size(411, 21)
        Me.ComboProjeDurumu.TabIndex = 44
        Me.ComboProjeDurumu.Tag = UiStrings.pY()
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label15.Location = New System.Drawing.Point(17, 105)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(74, 13)
        Me.Label15.TabIndex = 45
        Me.Label15.Text = UiStrings.BYo()
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label16.Location = New System.Drawing.Point(40, 160)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(51, 13)
        Me.Label16.TabIndex = 47
        Me.Label16.Text = UiStrings.BYP()
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label17.Location = New System.Drawing.Point(12, 200)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(79, 29)
        Me.Label17.TabIndex = 49
        Me.Label17.Text = UiStrings.BYp()
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.TextBoxIslAdi)
        Me.GroupBox7.Controls.Add(Me.TextBoxBolgeMd)
        Me.GroupBox7.Controls.Add(Me.ComboMahalle)
        Me.GroupBox7.Controls.Add(Me.DateTimePickerDBA)
        Me.GroupBox7.Controls.Add(Me.Label25)
        Me.GroupBox7.Controls.Add(Me.ComboDBA)
        Me.GroupBox7.Controls.Add(Me.ComboCity)
        Me.GroupBox7.Controls.Add(Me.Label11)
        Me.GroupBox7.Controls.Add(Me.Label1)
        Me.GroupBox7.Controls.Add(Me.ComboYatirimYili)
        Me.GroupBox7.Controls.Add(Me.Label10)
        Me.GroupBox7.Controls.Add(Me.Comboilce)
        Me.GroupBox7.Controls.Add(Me.Label2)
        Me.GroupBox7.Controls.Add(Me.Label9)
        Me.GroupBox7.Controls.Add(Me.ComboTalepSahibi)
        Me.GroupBox7.Controls.Add(Me.Label3)
        Me.GroupBox7.Controls.Add(Me.Label8)
        Me.GroupBox7.Controls.Add(Me.ComboYatirimTalep)
        Me.GroupBox7.Controls.Add(Me.Label4)
        Me.GroupBox7.Controls.Add(Me.Label7)
        Me.GroupBox7.Controls.Add(Me.ComboSehirKirsal)
        Me.GroupBox7.Controls.Add(Me.Label5)
        Me.GroupBox7.Controls.Add(Me.Label6)
        Me.GroupBox7.Controls.Add(Me.ComboIhaleTuru)
        Me.GroupBox7.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(6, 19)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(324, 410)
        Me.GroupBox7.TabIndex = 22
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "PROJE BILGILERI"
        '
        'TextBoxIslAdi
        '
        Me.TextBoxIslAdi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TextBoxIslAdi.FormattingEnabled = True
        Me.TextBoxIslAdi.Items.AddRange(New Object() {UiStrings.BYQ(), UiStrings.BYq(), UiStrings.BYR(), UiStrings.BYr(), UiStrings.BYS(), UiStrings.BYs(), UiStrings.BYT(), UiStrings.BYt(), UiStrings.BYU(), UiStrings.BYu(), UiStrings.BYV(), UiStrings.BYv(), UiStrings.BYW(), UiStrings.BYw(), UiStrings.BYX(), UiStrings.BYx()})
        Me.TextBoxIslAdi.Location = New System.Drawing.Point(122, 126)
        Me.TextBoxIslAdi.Name = "TextBoxIslAdi"
        Me.TextBoxIslAdi.Size = New System.Drawing.Size(196, 21)
        Me.TextBoxIslAdi.TabIndex = 29
        '
        'TextBoxBolgeMd
        '
        Me.TextBoxBolgeMd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TextBoxBolgeMd.FormattingEnabled = True
        Me.TextBoxBolgeMd.Items.AddRange(New Object() {UiStrings.BwI(), UiStrings.BwP(), UiStrings.BYy(), UiStrings.BYZ()})
        Me.TextBoxBolgeMd.Location = New System.Drawing.Point(122, 98)
        Me.TextBoxBolgeMd.Name = "TextBoxBolgeMd"
        Me.TextBoxBolgeMd.Size = New System.Drawing.Size(197, 21)
        Me.TextBoxBolgeMd.TabIndex = 28
        '
        'ComboMahalle
        '
        Me.ComboMahalle.Location = New System.Drawing.Point(122, 73)
        Me.ComboMahalle.Name = "ComboMahalle"
        Me.ComboMahalle.Size = New System.Drawing.Size(198, 20)
        Me.ComboMahalle.TabIndex = 27
        '
        'DateTimePickerDBA
        '
        Me.DateTimePickerDBA.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerDBA.Location = New System.Drawing.Point(122, 290)
        Me.DateTimePickerDBA.Name = "DateTimePickerDBA"
        Me.DateTimePickerDBA.Size = New System.Drawing.Size(95, 20)
        Me.DateTimePickerDBA.TabIndex = 26
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label25.Location = New System.Drawing.Point(23, 262)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(93, 26)
        Me.Label25.TabIndex = 23
        Me.Label25.Text = "GENEL DURUM :"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboDBA
        '
        Me.ComboDBA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDBA.FormattingEnabled = True
        Me.ComboDBA.Items.AddRange(New Object() {UiStrings.Byb(), UiStrings.ByC(), UiStrings.Byc(), UiStrings.ByD(), UiStrings.Byd(), UiStrings.ByE(), UiStrings.Bye(), UiStrings.ByF(), UiStrings.Byf(), UiStrings.ByG(), UiStrings.Byg()})
        Me.ComboDBA.Location = New System.Drawing.Point(122, 262)
        Me.ComboDBA.Name = "ComboDBA"
        Me.ComboDBA.Size = New System.Drawing.Size(196, 21)
        Me.ComboDBA.TabIndex = 22
        Me.ComboDBA.Tag = "ProjeDurumu"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox6)
        Me.TabPage5.Controls.Add(Me.GroupBox5)
        Me.TabPage5.Controls.Add(Me.GroupBox4)
        Me.TabPage5.Controls.Add(Me.GroupBox3)
        Me.TabPage5.Controls.Add(Me.GroupBox2)
        Me.TabPage5.Controls.Add(Me.GroupBox1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(857, 435)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "TESİS BİLGİLERİ"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.CheckGerilimDonusunihtiyaci)
        Me.GroupBox6.Controls.Add(Me.CheckProjeHatali)
        Me.GroupBox6.Controls.Add(Me.CheckProjeAltyapi)
        Me.GroupBox6.Controls.Add(Me.CheckProjeAlternatif)
        Me.GroupBox6.Controls.Add(Me.CheckBox20)
        Me.GroupBox6.Controls.Add(Me.CheckProjeAydinlatma)
        Me.GroupBox6.Controls.Add(Me.CheckProjeOnay)
        Me.GroupBox6.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(3, 13)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(228, 258)
        Me.GroupBox6.TabIndex = 35
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = UiStrings.Byi()
        '
        'CheckGerilimDonusunihtiyaci
        '
        Me.CheckGerilimDonusunihtiyaci.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckGerilimDonusunihtiyaci.Location = New System.Drawing.Point(6, 220)
        Me.CheckGerilimDonusunihtiyaci.Name = "CheckGerilimDonusunihtiyaci"
        Me.CheckGerilimDonusunihtiyaci.Size = New System.Drawing.Size(216, 24)
        Me.CheckGerilimDonusunihtiyaci.TabIndex = 20
        Me.CheckGerilimDonusunihtiyaci.Text = "GÜZERGAH KURUM GÖRÜŞÜ"
        Me.CheckGerilimDonusunihtiyaci.UseVisualStyleBackColor = True
        '
        'CheckProjeHatali
        '
        Me.CheckProjeHatali.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckProjeHatali.Location = New System.Drawing.Point(6, 47)
        Me.CheckProjeHatali.Name = "CheckProjeHatali"
        Me.CheckProjeHatali.Size = New System.Drawing.Size(216, 35)
        Me.CheckProjeHatali.TabIndex = 6
        Me.CheckProjeHatali.Text = "GÜZERGAH BELİRLİ"
        Me.CheckProjeHatali.UseVisualStyleBackColor = True
        '
        'CheckProjeAltyapi
        '
        Me.CheckProjeAltyapi.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckProjeAltyapi.Location = New System.Drawing.Point(6, 90)
        Me.CheckProjeAltyapi.Name = "CheckProjeAltyapi"
        Me.CheckProjeAltyapi.Size = New System.Drawing.Size(216, 31)
        Me.CheckProjeAltyapi.TabIndex = 8
        Me.CheckProjeAltyapi.Text = "PROJE ÖN ONAYI"
        Me.CheckProjeAltyapi.UseVisualStyleBackColor = True
        '
        'CheckProjeAlternatif
        '
        Me.CheckProjeAlternatif.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckProjeAlternatif.Location = New System.Drawing.Point(6, 129)
        Me.CheckProjeAlternatif.Name = "CheckProjeAlternatif"
        Me.CheckProjeAlternatif.Size = New System.Drawing.Size(216, 43)
        Me.CheckProjeAlternatif.TabIndex = 9
        Me.CheckProjeAlternatif.Text = "TESİS YAKLAŞIM MESAFESİ"
        Me.CheckProjeAlternatif.UseVisualStyleBackColor = True
        '
        'CheckBox20
        '
        Me.CheckBox20.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckBox20.Location = New System.Drawing.Point(6, 141)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.Size = New System.Drawing.Size(216, 33)
        Me.CheckBox20.TabIndex = 10
        Me.CheckBox20.Text = "TALEP SIKAYET"
        Me.CheckBox20.UseVisualStyleBackColor = True
        '
        'CheckProjeAydinlatma
        '
        Me.CheckProjeAydinlatma.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckProjeAydinlatma.Location = New System.Drawing.Point(6, 180)
        Me.CheckProjeAydinlatma.Name = "CheckProjeAydinlatma"
        Me.CheckProjeAydinlatma.Size = New System.Drawing.Size(216, 24)
        Me.CheckProjeAydinlatma.TabIndex = 16
        Me.CheckProjeAydinlatma.Text = "PROJE AYDINLATMA IĞIĞI"
        Me.CheckProjeAydinlatma.UseVisualStyleBackColor = True
        '
        'CheckProjeOnay
        '
        Me.CheckProjeOnay.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckProjeOnay.Location = New System.Drawing.Point(6, 22)
        Me.CheckProjeOnay.Name = "CheckProjeOnay"
        Me.CheckProjeOnay.Size = New System.Drawing.Size(216, 17)
        Me.CheckProjeOnay.TabIndex = 19
        Me.CheckProjeOnay.Text = "MEVZUAT ZORUNLU PROJE"
        Me.CheckProjeOnay.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CheckEkonomikOmur)
        Me.GroupBox5.Controls.Add(Me.CheckTesisFiziki)
        Me.GroupBox5.Controls.Add(Me.CheckTesisKesinti)
        Me.GroupBox5.Controls.Add(Me.CheckTesisKesintiAzaltma)
        Me.GroupBox5.Controls.Add(Me.CheckTesisKapasite)
        Me.GroupBox5.Controls.Add(Me.CheckTesisGerilim)
        Me.GroupBox5.Controls.Add(Me.CheckTesisKacak)
        Me.GroupBox5.Controls.Add(Me.CheckTesisYaklasimMesafesi)
        Me.GroupBox5.Controls.Add(Me.CheckTesisZorluk)
        Me.GroupBox5.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(237, 13)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(244, 267)
        Me.GroupBox5.TabIndex = 34
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "TALEP"
        '
        'CheckEkonomikOmur
        '
        Me.CheckEkonomikOmur.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckEkonomikOmur.Location = New System.Drawing.Point(6, 19)
        Me.CheckEkonomikOmur.Name = "CheckEkonomikOmur"
        Me.CheckEkonomikOmur.Size = New System.Drawing.Size(227, 15)
        Me.CheckEkonomikOmur.TabIndex = 19
        Me.CheckEkonomikOmur.Text = "YATIRIM ZORUNLU"
        Me.CheckEkonomikOmur.UseVisualStyleBackColor = True
        '
        'CheckTesisFiziki
        '
        Me.CheckTesisFiziki.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTesisFiziki.Location = New System.Drawing.Point(6, 57)
        Me.CheckTesisFiziki.Name = "CheckTesisFiziki"
        Me.CheckTesisFiziki.Size = New System.Drawing.Size(227, 22)
        Me.CheckTesisFiziki.TabIndex = 0
        Me.CheckTesisFiziki.Text = "RESMI KURUM SÖZLEŞMESI"
        Me.CheckTesisFiziki.UseVisualStyleBackColor = True
        '
        'CheckTesisKesinti
        '
        Me.CheckTesisKesinti.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTesisKesinti.Location = New System.Drawing.Point(6, 83)
        Me.CheckTesisKesinti.Name = "CheckTesisKesinti"
        Me.CheckTesisKesinti.Size = New System.Drawing.Size(227, 30)
        Me.CheckTesisKesinti.TabIndex = 1
        Me.CheckTesisKesinti.Text = "KAMU KURULUSU KOORDINELI YATIRIM"
        Me.CheckTesisKesinti.UseVisualStyleBackColor = True
        '
        'CheckTesisKesintiAzaltma
        '
        Me.CheckTesisKesintiAzaltma.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTesisKesintiAzaltma.Location = New System.Drawing.Point(6, 117)
        Me.CheckTesisKesintiAzaltma.Name = "CheckTesisKesintiAzaltma"
        Me.CheckTesisKesintiAzaltma.Size = New System.Drawing.Size(227, 33)
        Me.CheckTesisKesintiAzaltma.TabIndex = 2
        Me.CheckTesisKesintiAzaltma.Text = "YEREL YÖNETİM IÇIN EK ÖDEME YAPILAN KORDINELI YATIRIM"
        Me.CheckTesisKesintiAzaltma.UseVisualStyleBackColor = True
        '
        'CheckTesisKapasite
        '
        Me.CheckTesisKapasite.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTesisKapasite.Location = New System.Drawing.Point(6, 154)
        Me.CheckTesisKapasite.Name = "CheckTesisKapasite"
        Me.CheckTesisKapasite.Size = New System.Drawing.Size(227, 22)
        Me.CheckTesisKapasite.TabIndex = 3
        Me.CheckTesisKapasite.Text = "ZORUNLU YATIRIM"
        Me.CheckTesisKapasite.UseVisualStyleBackColor = True
        '
        'CheckTesisGerilim
        '
        Me.CheckTesisGerilim.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTesisGerilim.Location = New System.Drawing.Point(6, 180)
        Me.CheckTesisGerilim.Name = "CheckTesisGerilim"
        Me.CheckTesisGerilim.Size = New System.Drawing.Size(227, 17)
        Me.CheckTesisGerilim.TabIndex = 4
        Me.CheckTesisGerilim.Text = "TESİSİN GERİLİM DÜZEYİ DEĞİŞİMİ(YÜKSELTME YATIRIMI)"
        Me.CheckTesisGerilim.UseVisualStyleBackColor = True
        '
        'CheckTesisKacak
        '
        Me.CheckTesisKacak.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTesisKacak.Location = New System.Drawing.Point(6, 201)
        Me.CheckTesisKacak.Name = "CheckTesisKacak"
        Me.CheckTesisKacak.Size = New System.Drawing.Size(227, 35)
        Me.CheckTesisKacak.TabIndex = 5
        Me.CheckTesisKacak.Text = "TESİSTE KAPASİTE YÜKSELTİMİ"
        Me.CheckTesisKacak.UseVisualStyleBackColor = True
        '
        'CheckTesisYaklasimMesafesi
        '
        Me.CheckTesisYaklasimMesafesi.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTesisYaklasimMesafesi.Location = New System.Drawing.Point(6, 38)
        Me.CheckTesisYaklasimMesafesi.Name = "CheckTesisYaklasimMesafesi"
        Me.CheckTesisYaklasimMesafesi.Size = New System.Drawing.Size(227, 15)
        Me.CheckTesisYaklasimMesafesi.TabIndex = 18
        Me.CheckTesisYaklasimMesafesi.Text = "KESINTI AZALTMA YATIRIMLARI"
        Me.CheckTesisYaklasimMesafesi.UseVisualStyleBackColor = True
        '
        'CheckTesisZorluk
        '
        Me.CheckTesisZorluk.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTesisZorluk.Location = New System.Drawing.Point(6, 240)
        Me.CheckTesisZorluk.Name = "CheckTesisZorluk"
        Me.CheckTesisZorluk.Size = New System.Drawing.Size(227, 18)
        Me.CheckTesisZorluk.TabIndex = 7
        Me.CheckTesisZorluk.Text = "TESİS KESİNTISI"
        Me.CheckTesisZorluk.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CheckTalepKorrdineli)
        Me.GroupBox4.Controls.Add(Me.CheckTalepResmiKurum)
        Me.GroupBox4.Controls.Add(Me.CheckTalepYatirimZorunlu)
        Me.GroupBox4.Controls.Add(Me.CheckTalepMevzuatZorunlu)
        Me.GroupBox4.Controls.Add(Me.CheckTalepSikayet)
        Me.GroupBox4.Controls.Add(Me.CheckTalepYerelYonetim)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(487, 14)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(362, 213)
        Me.GroupBox4.TabIndex = 33
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "PROJENİN PUANLAMA DURUMU"
        '
        'CheckTalepKorrdineli
        '
        Me.CheckTalepKorrdineli.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTalepKorrdineli.Location = New System.Drawing.Point(6, 42)
        Me.CheckTalepKorrdineli.Name = "CheckTalepKorrdineli"
        Me.CheckTalepKorrdineli.Size = New System.Drawing.Size(350, 32)
        Me.CheckTalepKorrdineli.TabIndex = 12
        Me.CheckTalepKorrdineli.Text = "PUAN 100 - Projenin kamu tasarrufu sağlayıcı, üretimi olumlu şekilde etkileyici v" & _
            "s. tesise dış etkileyici olması durumudur."
        Me.CheckTalepKorrdineli.UseVisualStyleBackColor = True
        '
        'CheckTalepResmiKurum
        '
        Me.CheckTalepResmiKurum.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTalepResmiKurum.Location = New System.Drawing.Point(6, 78)
        Me.CheckTalepResmiKurum.Name = "CheckTalepResmiKurum"
        Me.CheckTalepResmiKurum.Size = New System.Drawing.Size(350, 32)
        Me.CheckTalepResmiKurum.TabIndex = 13
        Me.CheckTalepResmiKurum.Text = "PUAN 95 - Can güvenliğini artırıcı olması durumudur."
        Me.CheckTalepResmiKurum.UseVisualStyleBackColor = True
        '
        'CheckTalepYatirimZorunlu
        '
        Me.CheckTalepYatirimZorunlu.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTalepYatirimZorunlu.Location = New System.Drawing.Point(6, 114)
        Me.CheckTalepYatirimZorunlu.Name = "CheckTalepYatirimZorunlu"
        Me.CheckTalepYatirimZorunlu.Size = New System.Drawing.Size(350, 21)
        Me.CheckTalepYatirimZorunlu.TabIndex = 14
        Me.CheckTalepYatirimZorunlu.Text = "PUAN 90 - Tedavül etkisinin bulunmaması durumudur."
        Me.CheckTalepYatirimZorunlu.UseVisualStyleBackColor = True
        '
        'CheckTalepMevzuatZorunlu
        '
        Me.CheckTalepMevzuatZorunlu.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTalepMevzuatZorunlu.Location = New System.Drawing.Point(6, 139)
        Me.CheckTalepMevzuatZorunlu.Name = "CheckTalepMevzuatZorunlu"
        Me.CheckTalepMevzuatZorunlu.Size = New System.Drawing.Size(350, 24)
        Me.CheckTalepMevzuatZorunlu.TabIndex = 15
        Me.CheckTalepMevzuatZorunlu.Text = "PUAN 80 - Tedarik etkisinin bulunmaması durumudur."
        Me.CheckTalepMevzuatZorunlu.UseVisualStyleBackColor = True
        '
        'CheckTalepSikayet
        '
        Me.CheckTalepSikayet.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTalepSikayet.Location = New System.Drawing.Point(6, 167)
        Me.CheckTalepSikayet.Name = "CheckTalepSikayet"
        Me.CheckTalepSikayet.Size = New System.Drawing.Size(350, 31)
        Me.CheckTalepSikayet.TabIndex = 17
        Me.CheckTalepSikayet.Text = "PUAN 70 - Tesiste riskli olan, maliyeti düşürücü,enerji kalitesini artırıcı olan " & _
            "projeler bu kapsama girer."
        Me.CheckTalepSikayet.UseVisualStyleBackColor = True
        '
        'CheckTalepYerelYonetim
        '
        Me.CheckTalepYerelYonetim.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTalepYerelYonetim.Location = New System.Drawing.Point(6, 18)
        Me.CheckTalepYerelYonetim.Name = "CheckTalepYerelYonetim"
        Me.CheckTalepYerelYonetim.Size = New System.Drawing.Size(308, 20)
        Me.CheckTalepYerelYonetim.TabIndex = 11
        Me.CheckTalepYerelYonetim.Text = "PUAN 100 - Proje, Genel müdürlüğün emrinde olması durumudur."
        Me.CheckTalepYerelYonetim.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckGuzergahBelirli)
        Me.GroupBox3.Controls.Add(Me.CheckGuzergahKurumGorusu)
        Me.GroupBox3.Controls.Add(Me.CheckGuzergahGorusAlindimi)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(3, 277)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(228, 141)
        Me.GroupBox3.TabIndex = 32
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = UiStrings.BZf()
        '
        'CheckGuzergahBelirli
        '
        Me.CheckGuzergahBelirli.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckGuzergahBelirli.Location = New System.Drawing.Point(15, 21)
        Me.CheckGuzergahBelirli.Name = "CheckGuzergahBelirli"
        Me.CheckGuzergahBelirli.Size = New System.Drawing.Size(213, 17)
        Me.CheckGuzergahBelirli.TabIndex = 20
        Me.CheckGuzergahBelirli.Text = UiStrings.BZg()
        Me.CheckGuzergahBelirli.UseVisualStyleBackColor = True
        '
        'CheckGuzergahKurumGorusu
        '
        Me.CheckGuzergahKurumGorusu.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckGuzergahKurumGorusu.Location = New System.Drawing.Point(15, 41)
        Me.CheckGuzergahKurumGorusu.Name = "CheckGuzergahKurumGorusu"
        Me.CheckGuzergahKurumGorusu.Size = New System.Drawing.Size(207, 32)
        Me.CheckGuzergahKurumGorusu.TabIndex = 21
        Me.CheckGuzergahKurumGorusu.Text = UiStrings.BZh()
        Me.CheckGuzergahKurumGorusu.UseVisualStyleBackColor = True
        '
        'CheckGuzergahGorusAlindimi
        '
        Me.CheckGuzergahGorusAlindimi.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckGuzergahGorusAlindimi.Location = New System.Drawing.Point(15, 76)
        Me.CheckGuzergahGorusAlindimi.Name = "CheckGuzergahGorusAlindimi"
        Me.CheckGuzergahGorusAlindimi.Size = New System.Drawing.Size(207, 34)
        Me.CheckGuzergahGorusAlindimi.TabIndex = 22
        Me.CheckGuzergahGorusAlindimi.Text = UiStrings.BZi()
        Me.CheckGuzergahGorusAlindimi.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckTrafoYeri)
        Me.GroupBox2.Controls.Add(Me.CheckTrafoihtiyac)
        Me.GroupBox2.Controls.Add(Me.CheckTrafoTadilat)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(237, 283)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(244, 135)
        Me.GroupBox2.TabIndex = 31
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "PROJENİN TEKNİK ÖZELLİĞİ"
        '
        'CheckTrafoYeri
        '
        Me.CheckTrafoYeri.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTrafoYeri.Location = New System.Drawing.Point(6, 36)
        Me.CheckTrafoYeri.Name = "CheckTrafoYeri"
        Me.CheckTrafoYeri.Size = New System.Drawing.Size(217, 35)
        Me.CheckTrafoYeri.TabIndex = 24
        Me.CheckTrafoYeri.Text = "ALTERNATİF ENERJİ PROJESİ"
        Me.CheckTrafoYeri.UseVisualStyleBackColor = True
        '
        'CheckTrafoihtiyac
        '
        Me.CheckTrafoihtiyac.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTrafoihtiyac.Location = New System.Drawing.Point(6, 18)
        Me.CheckTrafoihtiyac.Name = "CheckTrafoihtiyac"
        Me.CheckTrafoihtiyac.Size = New System.Drawing.Size(215, 17)
        Me.CheckTrafoihtiyac.TabIndex = 23
        Me.CheckTrafoihtiyac.Text = "ALTYAPI PROJESI"
        Me.CheckTrafoihtiyac.UseVisualStyleBackColor = True
        '
        'CheckTrafoTadilat
        '
        Me.CheckTrafoTadilat.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckTrafoTadilat.Location = New System.Drawing.Point(6, 72)
        Me.CheckTrafoTadilat.Name = "CheckTrafoTadilat"
        Me.CheckTrafoTadilat.Size = New System.Drawing.Size(217, 34)
        Me.CheckTrafoTadilat.TabIndex = 25
        Me.CheckTrafoTadilat.Text = "TESİSTE ÇALISMA ZORLUGU"
        Me.CheckTrafoTadilat.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.ComboPuanGenel)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.ComboPuanTedarik)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.ComboPuanCanMal)
        Me.GroupBox1.Controls.Add(Me.CheckKamulastirmaGerekli)
        Me.GroupBox1.Controls.Add(Me.CheckKamulastirmaizin)
        Me.GroupBox1.Controls.Add(Me.CheckKamulastirmaTamam)
        Me.GroupBox1.Controls.Add(Me.CheckKamulastirmaOrman)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(487, 233)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(362, 185)
        Me.GroupBox1.TabIndex = 30
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "PROJENİN TESİS POTANSİYELİNE ETKİSİ"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label28.Location = New System.Drawing.Point(50, 162)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(222, 13)
        Me.Label28.TabIndex = 62
        Me.Label28.Text = "ENERJİ ÜRETİM TESİSLERİ İÇİN KAMULAŞTIRMA"
        '
        'ComboPuanGenel
        '
        Me.ComboPuanGenel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPuanGenel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboPuanGenel.FormattingEnabled = True
        Me.ComboPuanGenel.Items.AddRange(New Object() {UiStrings.fB(), UiStrings.KI(), UiStrings.ol(), UiStrings.Qd(), UiStrings.nG(), UiStrings.ng(), UiStrings.oM(), UiStrings.oN(), UiStrings.nh(), UiStrings.qC(), UiStrings.nI()})
        Me.ComboPuanGenel.Location = New System.Drawing.Point(287, 157)
        Me.ComboPuanGenel.Name = "ComboPuanGenel"
        Me.ComboPuanGenel.Size = New System.Drawing.Size(67, 21)
        Me.ComboPuanGenel.TabIndex = 61
        Me.ComboPuanGenel.Tag = UiStrings.pY()
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label27.Location = New System.Drawing.Point(21, 135)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(251, 13)
        Me.Label27.TabIndex = 60
        Me.Label27.Text = "ENERJİ İLETİM TESISLERİ İÇİN KAMULAŞTIRMA "
        '
        'ComboPuanTedarik
        '
        Me.ComboPuanTedarik.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPuanTedarik.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboPuanTedarik.FormattingEnabled = True
        Me.ComboPuanTedarik.Items.AddRange(New Object() {UiStrings.fB(), UiStrings.KI(), UiStrings.ol(), UiStrings.Qd(), UiStrings.nG(), UiStrings.ng(), UiStrings.oM(), UiStrings.oN(), UiStrings.nh(), UiStrings.qC(), UiStrings.nI()})
        Me.ComboPuanTedarik.Location = New System.Drawing.Point(287, 132)
        Me.ComboPuanTedarik.Name = "ComboPuanTedarik"
        Me.ComboPuanTedarik.Size = New System.Drawing.Size(67, 21)
        Me.ComboPuanTedarik.TabIndex = 59
        Me.ComboPuanTedarik.Tag = UiStrings.pY()
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label26.Location = New System.Drawing.Point(83, 112)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(189, 13)
        Me.Label26.TabIndex = 58
        Me.Label26.Text = "ORMAN YAPISININ BOZULMASI"
        '
        'ComboPuanCanMal
        '
        Me.ComboPuanCanMal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPuanCanMal.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboPuanCanMal.FormattingEnabled = True
        Me.ComboPuanCanMal.Items.AddRange(New Object() {UiStrings.fB(), UiStrings.KI(), UiStrings.ol(), UiStrings.Qd(), UiStrings.nG(), UiStrings.ng(), UiStrings.oM(), UiStrings.oN(), UiStrings.nh(), UiStrings.qC(), UiStrings.nI()})
        Me.ComboPuanCanMal.Location = New System.Drawing.Point(287, 107)
        Me.ComboPuanCanMal.Name = "ComboPuanCanMal"
        Me.ComboPuanCanMal.Size = New System.Drawing.Size(67, 21)
        Me.ComboPuanCanMal.TabIndex = 57
        Me.ComboPuanCanMal.Tag = UiStrings.pY()
        '
        'CheckKamulastirmaGerekli
        '
        Me.CheckKamulastirmaGerekli.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckKamulastirmaGerekli.Location = New System.Drawing.Point(8, 18)
        Me.CheckKamulastirmaGerekli.Name = "CheckKamulastirmaGerekli"
        Me.CheckKamulastirmaGerekli.Size = New System.Drawing.Size(348, 26)
        Me.CheckKamulastirmaGerekli.TabIndex = 26
        Me.CheckKamulastirmaGerekli.Text = UiStrings.BZQ()
        Me.CheckKamulastirmaGerekli.UseVisualStyleBackColor = True
        '
        'CheckKamulastirmaizin
        '
        Me.CheckKamulastirmaizin.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckKamulastirmaizin.Location = New System.Drawing.Point(8, 91)
        Me.CheckKamulastirmaizin.Name = "CheckKamulastirmaizin"
        Me.CheckKamulastirmaizin.Size = New System.Drawing.Size(316, 17)
        Me.CheckKamulastirmaizin.TabIndex = 29
        Me.CheckKamulastirmaizin.Text = UiStrings.BZR()
        Me.CheckKamulastirmaizin.UseVisualStyleBackColor = True
        '
        'CheckKamulastirmaTamam
        '
        Me.CheckKamulastirmaTamam.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckKamulastirmaTamam.Location = New System.Drawing.Point(8, 44)
        Me.CheckKamulastirmaTamam.Name = "CheckKamulastirmaTamam"
        Me.CheckKamulastirmaTamam.Size = New System.Drawing.Size(348, 18)
        Me.CheckKamulastirmaTamam.TabIndex = 27
        Me.CheckKamulastirmaTamam.Text = UiStrings.BZS()
        Me.CheckKamulastirmaTamam.UseVisualStyleBackColor = True
        '
        'CheckKamulastirmaOrman
        '
        Me.CheckKamulastirmaOrman.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckKamulastirmaOrman.Location = New System.Drawing.Point(8, 68)
        Me.CheckKamulastirmaOrman.Name = "CheckKamulastirmaOrman"
        Me.CheckKamulastirmaOrman.Size = New System.Drawing.Size(316, 17)
        Me.CheckKamulastirmaOrman.TabIndex = 28
        Me.CheckKamulastirmaOrman.Text = UiStrings.BZT()
        Me.CheckKamulastirmaOrman.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(696, 473)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(77, 35)
        Me.Button1.TabIndex = 53
        Me.Button1.Text = "Kaydet"
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(779, 473)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(86, 35)
        Me.Button2.TabIndex = 54
        Me.Button2.Text = "İPTAL"
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ComboProjeGrupKodu
        '
        Me.ComboProjeGrupKodu.Location = New System.Drawing.Point(349, 20)
        Me.ComboProjeGrupKodu.Name = "ComboProjeGrupKodu"
        Me.ComboProjeGrupKodu.Size = New System.Drawing.Size(158, 20)
        Me.ComboProjeGrupKodu.TabIndex = 60
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label29.Location = New System.Drawing.Point(294, 24)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(49, 13)
        Me.Label29.TabIndex = 59
        Me.Label29.Text = UiStrings.BZu()
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox11)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(857, 435)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Text = "PROJE POZ BILIGLERI"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.ComboKurumPozlari)
        Me.GroupBox11.Controls.Add(Me.Label30)
        Me.GroupBox11.Location = New System.Drawing.Point(16, 14)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(352, 83)
        Me.GroupBox11.TabIndex = 0
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = UiStrings.BZV()
        '
        'ComboKurumPozlari
        '
        Me.ComboKurumPozlari.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboKurumPozlari.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboKurumPozlari.FormattingEnabled = True
        Me.ComboKurumPozlari.Items.AddRange(New Object() {UiStrings.BwD(), UiStrings.Bwd(), UiStrings.BwE(), UiStrings.Bwe(), UiStrings.BwF(), UiStrings.Bwf(), UiStrings.BwG(), UiStrings.Bwg(), UiStrings.BwH(), UiStrings.Bwh(), UiStrings.BwI(), UiStrings.Bwi(), UiStrings.BwJ(), UiStrings.Bwj(), UiStrings.BwK(), UiStrings.Bwk(), UiStrings.BwL(), UiStrings.Bwl(), UiStrings.BwM(), UiStrings.Bwm(), UiStrings.BwN(), UiStrings.Bwn(), UiStrings.BwO(), UiStrings.Bwo(), UiStrings.BwP(), UiStrings.Bwp(), UiStrings.BwQ(), UiStrings.Bwq(), UiStrings.BwR(), UiStrings.Bwr(), UiStrings.BwS(), UiStrings.Bws(), UiStrings.BwT(), UiStrings.Bwt(), UiStrings.BwU(), UiStrings.Bwu(), UiStrings.BwV(), UiStrings.Bwv(), UiStrings.BwW(), UiStrings.Bww(), UiStrings.BwX(), UiStrings.Bwx(), UiStrings.BwY(), UiStrings.Bwy(), UiStrings.BwZ(), UiStrings.Bwz(), UiStrings.BXA(), UiStrings.BXa(), UiStrings.BXB(), UiStrings.BXb(), UiStrings.BXC(), UiStrings.BXc(), UiStrings.BXD(), UiStrings.BXd(), UiStrings.BXE(), UiStrings.BXe(), UiStrings.BXF(), UiStrings.BXf(), UiStrings.BXG(), UiStrings.BXg(), UiStrings.BXH(), UiStrings.BXh(), UiStrings.BXI(), UiStrings.BXi(), UiStrings.BXJ(), UiStrings.BXj(), UiStrings.BXK(), UiStrings.BXk(), UiStrings.BXL(), UiStrings.BXl(), UiStrings.BXM(), UiStrings.BXm(), UiStrings.BXN(), UiStrings.BXn(), UiStrings.BXO(), UiStrings.BXo(), UiStrings.BXP(), UiStrings.BXp(), UiStrings.BXQ(), UiStrings.BXq(), UiStrings.BXR()})
        Me.ComboKurumPozlari.Location = New System.Drawing.Point(65, 33)
        Me.ComboKurumPozlari.Name = "ComboKurumPozlari"
        Me.ComboKurumPozlari.Size = New System.Drawing.Size(266, 21)
        Me.ComboKurumPozlari.TabIndex = 2
        Me.ComboKurumPozlari.Tag = "IL"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label30.Location = New System.Drawing.Point(23, 33)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(36, 13)
        Me.Label30.TabIndex = 3
        Me.Label30.Text = "İL:"
        '
        'PlanlamaKatmanForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(869, 513)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "PlanlamaKatmanForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PlanlamaKatmanForm"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ComboCity As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Comboilce As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboIhaleTuru As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboSehirKirsal As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ComboYatirimTalep As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ComboTalepSahibi As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ComboYatirimYili As System.Windows.Forms.ComboBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents CheckGuzergahKurumGorusu As System.Windows.Forms.CheckBox
    Friend WithEvents CheckGuzergahBelirli As System.Windows.Forms.CheckBox
    Friend WithEvents CheckProjeOnay As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTesisYaklasimMesafesi As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTalepSikayet As System.Windows.Forms.CheckBox
    Friend WithEvents CheckProjeAydinlatma As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTalepMevzuatZorunlu As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTalepYatirimZorunlu As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTalepResmiKurum As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTalepKorrdineli As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTalepYerelYonetim As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox20 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckProjeAlternatif As System.Windows.Forms.CheckBox
    Friend WithEvents CheckProjeAltyapi As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTesisZorluk As System.Windows.Forms.CheckBox
    Friend WithEvents CheckProjeHatali As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTesisKacak As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTesisGerilim As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTesisKapasite As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTesisKesintiAzaltma As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTesisKesinti As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTesisFiziki As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckGuzergahGorusAlindimi As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckTrafoYeri As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTrafoihtiyac As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTrafoTadilat As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckKamulastirmaGerekli As System.Windows.Forms.CheckBox
    Friend WithEvents CheckKamulastirmaizin As System.Windows.Forms.CheckBox
    Friend WithEvents CheckKamulastirmaTamam As System.Windows.Forms.CheckBox
    Friend WithEvents CheckKamulastirmaOrman As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ComboGerilim As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ComboTesisAdi As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ComboProjeDurumu As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ComboDBA As System.Windows.Forms.ComboBox
    Friend WithEvents TextUzunlukMiktari As System.Windows.Forms.TextBox
    Friend WithEvents TextUzunlukMiktar As System.Windows.Forms.TextBox
    Friend WithEvents ComboProjeEtkiAlani As System.Windows.Forms.ComboBox
    Friend WithEvents TextAciklama As System.Windows.Forms.TextBox
    Friend WithEvents TextKesif As System.Windows.Forms.TextBox
    Friend WithEvents TextProjeAdi As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePickerDBA As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ComboPuanGenel As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ComboPuanTedarik As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents ComboPuanCanMal As System.Windows.Forms.ComboBox
    Friend WithEvents ComboMahalle As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoProjeKodu As System.Windows.Forms.TextBox
    Friend WithEvents CheckGerilimDonusunihtiyaci As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEkonomikOmur As System.Windows.Forms.CheckBox
    Friend WithEvents ComboCinsiKesiti As System.Windows.Forms.TextBox
    Friend WithEvents ComboProjeKapsami As System.Windows.Forms.TextBox
    Friend WithEvents TextTesisAmaci As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxIslAdi As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxBolgeMd As System.Windows.Forms.ComboBox
    Friend WithEvents ComboProjeGrupKodu As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboKurumPozlari As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
End Class
End Namespace
