Namespace galneza
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTopluIslem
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormTopluIslem))
        Me.ComboAranan = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboYeniDeger = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CheckSeciliObje = New System.Windows.Forms.CheckBox()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboTesis = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ComboArmaturGucu = New System.Windows.Forms.ComboBox()
        Me.ComboPotansBoyu = New System.Windows.Forms.ComboBox()
        Me.ComboEskiDeger = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboCinsi = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboGenel = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ComboDirekIletken = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckKilitli = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboAranan
        '
        Me.ComboAranan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAranan.FormattingEnabled = True
        Me.ComboAranan.Items.AddRange(New Object() {My.Resources.blocklib_MONOFAZE_TRAFO_GRUBU_PREDICTIVE, My.Resources.DORVALIX_LIB_MONOFAZE_TRAFO_ADI_PREDICTIVE, My.Resources.blocklib_TRIFAZE_TRAFO_GRUBU_PREDICTIVE, My.Resources.DORVALIX_LIB_TRIFAZE_TRAFO_ADI_PREDICTIVE, My.Resources.blocklib_AG_SEBEKE_TRAFOSU_GRUBU_PREDICTIVE, My.Resources.dorvalix_lib_Ag_sebeke_trafosu_siyah_ray_PREDICTIVE, My.Resources.DORVALIX_LIB_ROLE_GRUBU_PREDICTIVE, My.Resources.DORVALIX_LIB_ROLE_ADI_PREDICTIVE, My.Resources.DORVALIX_LIB_ENJEKSIYON_SIGORTALARI_GRUBU_PREDICTIVE, My.Resources.blocklib_NH_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE, My.Resources.DORVALIX_LIB_GOLGE_ENJEKSIYON_SIGORTASI_GRUBU_PREDICTIVE, My.Resources.blocklib_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE, My.Resources.DORVALIX_LIB_KISA_DEVRELERI_GRUBU_PREDICTIVE})
        Me.ComboAranan.Location = New System.Drawing.Point(74, 19)
        Me.ComboAranan.Name = "ComboAranan"
        Me.ComboAranan.Size = New System.Drawing.Size(138, 21)
        Me.ComboAranan.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = My.Resources.dorvalix_lib_aranan_PREDICTIVE
        '
        'ComboYeniDeger
        '
        Me.ComboYeniDeger.FormattingEnabled = True
        Me.ComboYeniDeger.Items.AddRange(New Object() {My.Resources.dorvalix_lib_Aery_adi_PREDICTIVE, My.Resources.blocklib_HAVAI_HATLAR_PREDICTIVE})
        Me.ComboYeniDeger.Location = New System.Drawing.Point(74, 73)
        Me.ComboYeniDeger.Name = "ComboYeniDeger"
        Me.ComboYeniDeger.Size = New System.Drawing.Size(199, 21)
        Me.ComboYeniDeger.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = My.Resources.dorvalix_lib_yeni_deger_PREDICTIVE
        '
        'CheckSeciliObje
        '
        Me.CheckSeciliObje.AutoSize = True
        Me.CheckSeciliObje.Checked = True
        Me.CheckSeciliObje.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckSeciliObje.Location = New System.Drawing.Point(93, 129)
        Me.CheckSeciliObje.Name = "CheckSeciliObje"
        Me.CheckSeciliObje.Size = New System.Drawing.Size(136, 17)
        Me.CheckSeciliObje.TabIndex = 4
        Me.CheckSeciliObje.Text = My.Resources.dorvalix_lib_SecilieObjeUzerindeYap_PREDICTIVE
        Me.CheckSeciliObje.UseVisualStyleBackColor = True
        '
        'ButtonOk
        '
        Me.ButtonOk.Image = CType(resources.GetObject("ButtonOk.Image"), System.Drawing.Image)
        Me.ButtonOk.Location = New System.Drawing.Point(270, 340)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(75, 39)
        Me.ButtonOk.TabIndex = 5
        Me.ButtonOk.Text = My.Resources.dorvalix_lib_ok_PREDICTIVE
        Me.ButtonOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Image = CType(resources.GetObject("ButtonCancel.Image"), System.Drawing.Image)
        Me.ButtonCancel.Location = New System.Drawing.Point(189, 340)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 39)
        Me.ButtonCancel.TabIndex = 6
        Me.ButtonCancel.Text = My.Resources.dorvalix_lib_cancel_PREDICTIVE
        Me.ButtonCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = My.Resources.dorvalix_lib_tesis_durumu_PREDICTIVE
        '
        'ComboTesis
        '
        Me.ComboTesis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTesis.FormattingEnabled = True
        Me.ComboTesis.Items.AddRange(New Object() {My.Resources.dorvalix_lib_tumu_PREDICTIVE, My.Resources.DORVALIX_LIB_MEVCUT_LAYERINDA_PREDICTIVE, My.Resources.DORVALIX_LIB_PLANLANAN_LAYERINDAKI_PREDICTIVE, My.Resources.DORVALIX_LIB_TESISSE_EKLENEN_LAYERINDAKI_PREDICTIVE, My.Resources.DORVALIX_LIB_TESISTEN_CIKARILIP_LAYER_TESIS_PREDICTIVE, My.Resources.DORVALIX_LIB_MEVCUT_ADINA_ZATEN_SOKULENLER_LAYER_MEVCUT_PREDICTIVE, My.Resources.DORVALIX_LIB_MEVCUT_ADINA_ZATEN_SOKULENLER_LAYER_TESIS_PREDICTIVE, My.Resources.dorvalix_lib_Y01_den_ithal_veya_YG_tesiste_Y00_Y01_bulunan_Y00_altina_al_MEVCUT_PREDICTIVE, My.Resources.dorvalix_lib_Y01_den_ithal_veya_YG_tesiste_Y00_Y01_bulunan_Y00_altina_al_TESIS_PREDICTIVE})
        Me.ComboTesis.Location = New System.Drawing.Point(93, 102)
        Me.ComboTesis.Name = "ComboTesis"
        Me.ComboTesis.Size = New System.Drawing.Size(108, 21)
        Me.ComboTesis.TabIndex = 7
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.ComboArmaturGucu)
        Me.GroupBox1.Controls.Add(Me.ComboPotansBoyu)
        Me.GroupBox1.Controls.Add(Me.ComboEskiDeger)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.ComboAranan)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ComboYeniDeger)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 206)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(336, 123)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = My.Resources.dorvalix_lib_toplu_degistirme_PREDICTIVE
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(281, 46)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(17, 21)
        Me.Button2.TabIndex = 60
        Me.Button2.Text = My.Resources.dorvalix_lib_listele_PREDICTIVE
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ComboArmaturGucu
        '
        Me.ComboArmaturGucu.DropDownWidth = 200
        Me.ComboArmaturGucu.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboArmaturGucu.FormattingEnabled = True
        Me.ComboArmaturGucu.Items.AddRange(New Object() {My.Resources.dorvalix_lib_g_47_ana_dag_PREDICTIVE, My.Resources.DORVALIX_LIB_A_1_YALITIM_PREDICTIVE, My.Resources.dorvalix_lib_g_57_kisa_tasima_dalı_PREDICTIVE, My.Resources.DORVALIX_LIB_B3_PREDICTIVE, My.Resources.dorvalix_lib_g_67_uzun_tasima_dalı_PREDICTIVE, My.Resources.DORVALIX_LIB_A_3_YALITIM_KESMESI_PREDICTIVE, My.Resources.DORVALIX_LIB_B2_PREDICTIVE, My.Resources.DORVALIX_LIB_B1_PREDICTIVE, My.Resources.DORVALIX_LIB_B4_PREDICTIVE, My.Resources.DORVALIX_LIB_C_PREDICTIVE, My.Resources.DORVALIX_LIB_D_PREDICTIVE, My.Resources.blocklib_E_PREDICTIVE, My.Resources.DORVALIX_LIB_F_PREDICTIVE})
        Me.ComboArmaturGucu.Location = New System.Drawing.Point(74, 96)
        Me.ComboArmaturGucu.Name = "ComboArmaturGucu"
        Me.ComboArmaturGucu.Size = New System.Drawing.Size(256, 21)
        Me.ComboArmaturGucu.TabIndex = 59
        Me.ComboArmaturGucu.Visible = False
        '
        'ComboPotansBoyu
        '
        Me.ComboPotansBoyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPotansBoyu.Enabled = False
        Me.ComboPotansBoyu.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboPotansBoyu.FormattingEnabled = True
        Me.ComboPotansBoyu.Items.AddRange(New Object() {My.Resources.DORVALIX_LIB_A_1_YALITIM_PREDICTIVE, My.Resources.DORVALIX_LIB_A_3_YALITIM_KESMESI_PREDICTIVE, My.Resources.DORVALIX_LIB_B4_PREDICTIVE, My.Resources.dorvalix_lib_diger_PREDICTIVE})
        Me.ComboPotansBoyu.Location = New System.Drawing.Point(279, 73)
        Me.ComboPotansBoyu.Name = "ComboPotansBoyu"
        Me.ComboPotansBoyu.Size = New System.Drawing.Size(51, 21)
        Me.ComboPotansBoyu.TabIndex = 58
        Me.ComboPotansBoyu.Visible = False
        '
        'ComboEskiDeger
        '
        Me.ComboEskiDeger.FormattingEnabled = True
        Me.ComboEskiDeger.Items.AddRange(New Object() {My.Resources.dorvalix_lib_Aery_adi_PREDICTIVE, My.Resources.blocklib_HAVAI_HATLAR_PREDICTIVE})
        Me.ComboEskiDeger.Location = New System.Drawing.Point(74, 46)
        Me.ComboEskiDeger.Name = "ComboEskiDeger"
        Me.ComboEskiDeger.Size = New System.Drawing.Size(199, 21)
        Me.ComboEskiDeger.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(5, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = My.Resources.dorvalix_lib_eski_deger_PREDICTIVE
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(63, 339)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(108, 40)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = My.Resources.dorvalix_lib_Sec_PREDICTIVE
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = My.Resources.dorvalix_lib_cinsi_PREDICTIVE
        '
        'ComboCinsi
        '
        Me.ComboCinsi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCinsi.FormattingEnabled = True
        Me.ComboCinsi.Items.AddRange(New Object() {My.Resources.dorvalix_lib_tumu_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_1_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_2_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_3_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_4_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_5_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_6_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_7_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_8_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_9_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_10_PREDICTIVE})
        Me.ComboCinsi.Location = New System.Drawing.Point(93, 75)
        Me.ComboCinsi.Name = "ComboCinsi"
        Me.ComboCinsi.Size = New System.Drawing.Size(108, 21)
        Me.ComboCinsi.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = My.Resources.dorvalix_lib_direk_cinsi_PREDICTIVE
        '
        'ComboGenel
        '
        Me.ComboGenel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboGenel.FormattingEnabled = True
        Me.ComboGenel.Items.AddRange(New Object() {My.Resources.dorvalix_lib_tumu_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_1_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_2_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_3_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_4_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_5_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_6_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_7_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_8_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_9_PREDICTIVE, My.Resources.DORVALIX_LIB_SECENEK_10_PREDICTIVE})
        Me.ComboGenel.Location = New System.Drawing.Point(93, 48)
        Me.ComboGenel.Name = "ComboGenel"
        Me.ComboGenel.Size = New System.Drawing.Size(85, 21)
        Me.ComboGenel.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = My.Resources.DORVALIX_LIB_KATSIZ_KATLI_DIREK_PREDICTIVE
        '
        'ComboDirekIletken
        '
        Me.ComboDirekIletken.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDirekIletken.FormattingEnabled = True
        Me.ComboDirekIletken.Items.AddRange(New Object() {My.Resources.DORVALIX_LIB_GENEL_PREDICTIVE, My.Resources.DORVALIX_LIB_OZEL_PREDICTIVE})
        Me.ComboDirekIletken.Location = New System.Drawing.Point(93, 19)
        Me.ComboDirekIletken.Name = "ComboDirekIletken"
        Me.ComboDirekIletken.Size = New System.Drawing.Size(85, 21)
        Me.ComboDirekIletken.TabIndex = 15
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckKilitli)
        Me.GroupBox2.Controls.Add(Me.ComboDirekIletken)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.ComboTesis)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.ComboCinsi)
        Me.GroupBox2.Controls.Add(Me.ComboGenel)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.CheckSeciliObje)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(336, 188)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = My.Resources.DORVALIX_LIB_GENEL_OZELLIKLER_PREDICTIVE
        '
        'CheckKilitli
        '
        Me.CheckKilitli.AutoSize = True
        Me.CheckKilitli.Location = New System.Drawing.Point(92, 152)
        Me.CheckKilitli.Name = "CheckKilitli"
        Me.CheckKilitli.Size = New System.Drawing.Size(133, 17)
        Me.CheckKilitli.TabIndex = 17
        Me.CheckKilitli.Text = My.Resources.dorvalix_lib_kilitlileri_etkile_PREDICTIVE
        Me.CheckKilitli.UseVisualStyleBackColor = True
        '
        'FormTopluIslem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(355, 391)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormTopluIslem"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = My.Resources.dorvalix_lib_toplu_degistirme_PREDICTIVE
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ComboAranan As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboYeniDeger As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CheckSeciliObje As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboTesis As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboCinsi As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboGenel As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboDirekIletken As System.Windows.Forms.ComboBox
    Friend WithEvents ComboEskiDeger As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckKilitli As System.Windows.Forms.CheckBox
    Friend WithEvents ComboPotansBoyu As System.Windows.Forms.ComboBox
    Friend WithEvents ComboArmaturGucu As System.Windows.Forms.ComboBox
    Friend WithEvents Button2 As System.Windows.Forms.Button

End Class
End Namespace
