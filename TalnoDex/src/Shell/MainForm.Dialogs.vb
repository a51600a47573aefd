''' <summary>
''' The main window's ribbon for ObjLib's dialogs: the pages Biçim, Blok and Araçlar and buttons on
''' Çizim and Düzen open each dialog the way ObjLib calls it (Class1.Show…, the tab adders into MainTab,
''' PropForm, Semboller and the Design Center docked). The pages Çizim Araçları, Seçim ve Özellik, SM and
''' Diğer hold the ribbon controls whose texts FormOptions.LanguageSetting sets on the main window.
''' </summary>
Partial Class MainForm

    ''' <summary>
    ''' Each page below holds one ToolStrip that DialogsOlustur docks to fill the page. Because the
    ''' fields are WithEvents, assigning a control to one attaches every handler that names it in a
    ''' Handles clause, so the clicks below are wired once DialogsOlustur has run.
    ''' </summary>
    Friend WithEvents BicimPage As System.Windows.Forms.TabPage
    Friend WithEvents BicimToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents BlokPage As System.Windows.Forms.TabPage
    Friend WithEvents BlokToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents AraclarPage As System.Windows.Forms.TabPage
    Friend WithEvents AraclarToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents CizimAraclariPage As System.Windows.Forms.TabPage
    Friend WithEvents CizimAraclariToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents SecimOzellikPage As System.Windows.Forms.TabPage
    Friend WithEvents SecimOzellikToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents SMPage As System.Windows.Forms.TabPage
    Friend WithEvents SMToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents DigerPage As System.Windows.Forms.TabPage
    Friend WithEvents DigerToolStrip As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' DialogsOlustur creates these Friend buttons with a Name equal to the field name and a
    ''' Turkish caption shown as text only. The Biçim, Blok and Araçlar buttons go on their own
    ''' pages; the Çizim and Düzen ones are appended to strips that already exist on the form.
    ''' </summary>
    Friend WithEvents KatmanlarButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CizgiTipleriButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CizgiKalinligiButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents OlcuStiliButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CokluCizgiStiliButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents NoktaStiliButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BlokTanimlaButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BlokEkleButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents OznitelikButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BlokYoneticisiButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SembollerButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TasarimMerkeziButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DxfBlokButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents YaziButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CokSatirliYaziButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TaramaButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DiziButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CokgenButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ResimButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents YuvarlaButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PahButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents OzelliklerButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HizliSecimButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BenzerSecButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BenzerAyarButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TemizleButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents KenetIzgaraButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SeceneklerButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BaskiOnizlemeButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents KayitButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HakkindaButton As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' From here on the controls are Public, so they can be reached from outside MainForm. Each
    ''' button starts with its own field name as its caption, and it keeps that caption until
    ''' another text is assigned to it.
    ''' </summary>
    Public WithEvents cbb_available_dimensionstyle As System.Windows.Forms.ToolStripComboBox
    Public WithEvents cbh_available_multipointlinetype As System.Windows.Forms.ToolStripComboBox
    Public WithEvents Btn_VectorLine_Draw As System.Windows.Forms.ToolStripButton
    Public WithEvents Btn_XYZ_Draw As System.Windows.Forms.ToolStripButton
    Public WithEvents btn_XYZ_Locate As System.Windows.Forms.ToolStripButton
    Public WithEvents UV_btn As System.Windows.Forms.ToolStripButton
    Public WithEvents Btn_Circle_Draw As System.Windows.Forms.ToolStripButton
    Public WithEvents Btn_Polyline_Draw As System.Windows.Forms.ToolStripButton
    Public WithEvents Btn_Offset As System.Windows.Forms.ToolStripButton
    Public WithEvents LineFillting As System.Windows.Forms.ToolStripButton
    Public WithEvents CCreatePerpline As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' No drop-down items are added to any split button in this file. Only the ButtonClick of
    ''' BooleanSnapSplitButton, Split_Button3_zoom and SplitButtonDesign is handled here. That event
    ''' fires for the main part of the button, not for its arrow.
    ''' </summary>
    Public WithEvents SplitScale As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents Split_Cut_Group As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents btn_SnapRadial_Move As System.Windows.Forms.ToolStripButton
    Public WithEvents btn_Distance_And_Angle_To_Orig As System.Windows.Forms.ToolStripButton
    Public WithEvents BooleanSnapSplitButton As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents Split_Button3_zoom As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents Button_PtInPolygon As System.Windows.Forms.ToolStripButton
    Public WithEvents ItemTriangulate As System.Windows.Forms.ToolStripButton
    Public WithEvents RowInterpolation As System.Windows.Forms.ToolStripButton
    Public WithEvents RowsectionsegSearch As System.Windows.Forms.ToolStripButton
    Public WithEvents ESRIJoin As System.Windows.Forms.ToolStripButton
    Public WithEvents IndexerButton As System.Windows.Forms.ToolStripButton
    Public WithEvents TreeNodeProp As System.Windows.Forms.ToolStripButton
    Public WithEvents ButtonAutoProp As System.Windows.Forms.ToolStripButton
    Public WithEvents PropBuildMode As System.Windows.Forms.ToolStripButton
    Public WithEvents Select_ProjMode As System.Windows.Forms.ToolStripButton
    Public WithEvents btn_SelectBuilder As System.Windows.Forms.ToolStripButton
    Public WithEvents btn_AreaSelectDrawCircleSector_ErrorProp As System.Windows.Forms.ToolStripButton
    Public WithEvents ButtonGroupAddPartProperti As System.Windows.Forms.ToolStripButton
    Public WithEvents SplitButtonGroupReorder As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents SplitButtonDesign As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents SplitButtonSetIndex As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents MaterialToPoint As System.Windows.Forms.ToolStripButton
    Public WithEvents Button_TestSort As System.Windows.Forms.ToolStripButton
    Public WithEvents SM_Button4 As System.Windows.Forms.ToolStripButton
    Public WithEvents SM_Btn_Overtimization As System.Windows.Forms.ToolStripButton
    Public WithEvents SM_Btn_OverTimAreaSelect As System.Windows.Forms.ToolStripButton
    Public WithEvents SM_Init As System.Windows.Forms.ToolStripButton
    Public WithEvents SM_ButtonIndexing As System.Windows.Forms.ToolStripButton
    Public WithEvents SM_sub_ButtonAlap As System.Windows.Forms.ToolStripButton
    Public WithEvents SM_Btn_GetMod As System.Windows.Forms.ToolStripButton
    Public WithEvents buttonScrewer As System.Windows.Forms.ToolStripButton
    Public WithEvents SM_BooleanSubdiveThePoint As System.Windows.Forms.ToolStripButton
    Public WithEvents SM_sub_changeWidth As System.Windows.Forms.ToolStripButton
    Public WithEvents SM_Btn_SectionMirror As System.Windows.Forms.ToolStripButton
    Public WithEvents SM_MultiPoint As System.Windows.Forms.ToolStripButton
    Public WithEvents SM_ConfirmLevelMenu As System.Windows.Forms.ToolStripButton
    Public WithEvents SM_LandScapeDraw As System.Windows.Forms.ToolStripButton
    Public WithEvents SM_Pen As System.Windows.Forms.ToolStripButton
    Public WithEvents SM_ForceUnReadPoints As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' These Diğer controls are only created and placed on the Diğer strip in this file.
    ''' </summary>
    Public WithEvents button4 As System.Windows.Forms.ToolStripButton
    Public WithEvents A2 As System.Windows.Forms.ToolStripButton
    Public WithEvents SplitButton8 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents SplitButton6 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents Button5 As System.Windows.Forms.ToolStripButton
    Public WithEvents SplitButton4 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents SplitButton2 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents Btn_SplitButton1 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents SplitButton12 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents holico5sp As System.Windows.Forms.ToolStripButton
    Public WithEvents SplitButton13 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents A3 As System.Windows.Forms.ToolStripButton
    Public WithEvents SplitButton1 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents SplitButton3 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents Button8 As System.Windows.Forms.ToolStripButton
    Public WithEvents SplitButton7 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents SplitButton9 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents Split_Button4 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents ToolButton1 As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolButton2 As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolButton3 As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolButton4 As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolButton5 As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolButton6 As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolButton7 As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolButton8 As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolButton9 As System.Windows.Forms.ToolStripButton
    Public WithEvents SplitButton22 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents SplitButton23 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents SplitButton21 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents SplitButton11 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents Splitbutton25 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents SplitButton17 As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents ToolButton10 As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this long builder instead of into it.
    ''' Breakpoints placed inside it are still honoured.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub DialogsOlustur()
        ' Every item is created before any strip is built. AddRange receives the field values as
        ' they are at that moment, so an item assigned after its AddRange would not be on that
        ' strip.
        Me.KatmanlarButton = New System.Windows.Forms.ToolStripButton() With {.Name = "KatmanlarButton", .Text = "Katmanlar", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.CizgiTipleriButton = New System.Windows.Forms.ToolStripButton() With {.Name = "CizgiTipleriButton", .Text = "Çizgi Tipleri", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.CizgiKalinligiButton = New System.Windows.Forms.ToolStripButton() With {.Name = "CizgiKalinligiButton", .Text = "Çizgi Kalınlığı", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.OlcuStiliButton = New System.Windows.Forms.ToolStripButton() With {.Name = "OlcuStiliButton", .Text = "Ölçü Stilleri", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.CokluCizgiStiliButton = New System.Windows.Forms.ToolStripButton() With {.Name = "CokluCizgiStiliButton", .Text = "Çoklu Çizgi Stilleri", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.NoktaStiliButton = New System.Windows.Forms.ToolStripButton() With {.Name = "NoktaStiliButton", .Text = "Nokta Stilleri", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.BlokTanimlaButton = New System.Windows.Forms.ToolStripButton() With {.Name = "BlokTanimlaButton", .Text = "Blok Tanımla", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.BlokEkleButton = New System.Windows.Forms.ToolStripButton() With {.Name = "BlokEkleButton", .Text = "Blok Ekle", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.OznitelikButton = New System.Windows.Forms.ToolStripButton() With {.Name = "OznitelikButton", .Text = "Öznitelik", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.BlokYoneticisiButton = New System.Windows.Forms.ToolStripButton() With {.Name = "BlokYoneticisiButton", .Text = "Blok Yöneticisi", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SembollerButton = New System.Windows.Forms.ToolStripButton() With {.Name = "SembollerButton", .Text = "Semboller", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.TasarimMerkeziButton = New System.Windows.Forms.ToolStripButton() With {.Name = "TasarimMerkeziButton", .Text = "Tasarım Merkezi", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.DxfBlokButton = New System.Windows.Forms.ToolStripButton() With {.Name = "DxfBlokButton", .Text = "Dosyadan Blok Al", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.YaziButton = New System.Windows.Forms.ToolStripButton() With {.Name = "YaziButton", .Text = "Yazı", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.CokSatirliYaziButton = New System.Windows.Forms.ToolStripButton() With {.Name = "CokSatirliYaziButton", .Text = "Çok Satırlı Yazı", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.TaramaButton = New System.Windows.Forms.ToolStripButton() With {.Name = "TaramaButton", .Text = "Tarama", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.DiziButton = New System.Windows.Forms.ToolStripButton() With {.Name = "DiziButton", .Text = "Dizi", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.CokgenButton = New System.Windows.Forms.ToolStripButton() With {.Name = "CokgenButton", .Text = "Çokgen", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.ResimButton = New System.Windows.Forms.ToolStripButton() With {.Name = "ResimButton", .Text = "Resim Ekle", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.YuvarlaButton = New System.Windows.Forms.ToolStripButton() With {.Name = "YuvarlaButton", .Text = "Yuvarla", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.PahButton = New System.Windows.Forms.ToolStripButton() With {.Name = "PahButton", .Text = "Pah Kır", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.OzelliklerButton = New System.Windows.Forms.ToolStripButton() With {.Name = "OzelliklerButton", .Text = "Özellikler", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.HizliSecimButton = New System.Windows.Forms.ToolStripButton() With {.Name = "HizliSecimButton", .Text = "Hızlı Seçim", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.BenzerSecButton = New System.Windows.Forms.ToolStripButton() With {.Name = "BenzerSecButton", .Text = "Benzerini Seç", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.BenzerAyarButton = New System.Windows.Forms.ToolStripButton() With {.Name = "BenzerAyarButton", .Text = "Benzer Seçim Ayarları", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.TemizleButton = New System.Windows.Forms.ToolStripButton() With {.Name = "TemizleButton", .Text = "Temizle", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.KenetIzgaraButton = New System.Windows.Forms.ToolStripButton() With {.Name = "KenetIzgaraButton", .Text = "Kenetleme ve Izgara", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SeceneklerButton = New System.Windows.Forms.ToolStripButton() With {.Name = "SeceneklerButton", .Text = "Seçenekler", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.BaskiOnizlemeButton = New System.Windows.Forms.ToolStripButton() With {.Name = "BaskiOnizlemeButton", .Text = "Baskı Önizleme", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.KayitButton = New System.Windows.Forms.ToolStripButton() With {.Name = "KayitButton", .Text = "Kayıt", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.HakkindaButton = New System.Windows.Forms.ToolStripButton() With {.Name = "HakkindaButton", .Text = "Hakkında", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        ' DropDownList allows only a listed name to be chosen and no free text. The lists start
        ' empty and are filled each time they drop down, in OlcuStilleriniListele and
        ' CokluCizgiStilleriniListele.
        Me.cbb_available_dimensionstyle = New System.Windows.Forms.ToolStripComboBox() With {.Name = "cbb_available_dimensionstyle", .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList}
        Me.cbh_available_multipointlinetype = New System.Windows.Forms.ToolStripComboBox() With {.Name = "cbh_available_multipointlinetype", .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList}
        ' From here to ToolButton10 the caption is the field name itself, and DisplayStyle Text
        ' shows only that caption.
        Me.Btn_VectorLine_Draw = New System.Windows.Forms.ToolStripButton() With {.Name = "Btn_VectorLine_Draw", .Text = "Btn_VectorLine_Draw", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.Btn_XYZ_Draw = New System.Windows.Forms.ToolStripButton() With {.Name = "Btn_XYZ_Draw", .Text = "Btn_XYZ_Draw", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.btn_XYZ_Locate = New System.Windows.Forms.ToolStripButton() With {.Name = "btn_XYZ_Locate", .Text = "btn_XYZ_Locate", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.UV_btn = New System.Windows.Forms.ToolStripButton() With {.Name = "UV_btn", .Text = "UV_btn", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.Btn_Circle_Draw = New System.Windows.Forms.ToolStripButton() With {.Name = "Btn_Circle_Draw", .Text = "Btn_Circle_Draw", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.Btn_Polyline_Draw = New System.Windows.Forms.ToolStripButton() With {.Name = "Btn_Polyline_Draw", .Text = "Btn_Polyline_Draw", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.Btn_Offset = New System.Windows.Forms.ToolStripButton() With {.Name = "Btn_Offset", .Text = "Btn_Offset", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.LineFillting = New System.Windows.Forms.ToolStripButton() With {.Name = "LineFillting", .Text = "LineFillting", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.CCreatePerpline = New System.Windows.Forms.ToolStripButton() With {.Name = "CCreatePerpline", .Text = "CCreatePerpline", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitScale = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitScale", .Text = "SplitScale", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.Split_Cut_Group = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "Split_Cut_Group", .Text = "Split_Cut_Group", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.btn_SnapRadial_Move = New System.Windows.Forms.ToolStripButton() With {.Name = "btn_SnapRadial_Move", .Text = "btn_SnapRadial_Move", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.btn_Distance_And_Angle_To_Orig = New System.Windows.Forms.ToolStripButton() With {.Name = "btn_Distance_And_Angle_To_Orig", .Text = "btn_Distance_And_Angle_To_Orig", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.BooleanSnapSplitButton = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "BooleanSnapSplitButton", .Text = "BooleanSnapSplitButton", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.Split_Button3_zoom = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "Split_Button3_zoom", .Text = "Split_Button3_zoom", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.Button_PtInPolygon = New System.Windows.Forms.ToolStripButton() With {.Name = "Button_PtInPolygon", .Text = "Button_PtInPolygon", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.ItemTriangulate = New System.Windows.Forms.ToolStripButton() With {.Name = "ItemTriangulate", .Text = "ItemTriangulate", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.RowInterpolation = New System.Windows.Forms.ToolStripButton() With {.Name = "RowInterpolation", .Text = "RowInterpolation", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.RowsectionsegSearch = New System.Windows.Forms.ToolStripButton() With {.Name = "RowsectionsegSearch", .Text = "RowsectionsegSearch", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.ESRIJoin = New System.Windows.Forms.ToolStripButton() With {.Name = "ESRIJoin", .Text = "ESRIJoin", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.IndexerButton = New System.Windows.Forms.ToolStripButton() With {.Name = "IndexerButton", .Text = "IndexerButton", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.TreeNodeProp = New System.Windows.Forms.ToolStripButton() With {.Name = "TreeNodeProp", .Text = "TreeNodeProp", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.ButtonAutoProp = New System.Windows.Forms.ToolStripButton() With {.Name = "ButtonAutoProp", .Text = "ButtonAutoProp", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.PropBuildMode = New System.Windows.Forms.ToolStripButton() With {.Name = "PropBuildMode", .Text = "PropBuildMode", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.Select_ProjMode = New System.Windows.Forms.ToolStripButton() With {.Name = "Select_ProjMode", .Text = "Select_ProjMode", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.btn_SelectBuilder = New System.Windows.Forms.ToolStripButton() With {.Name = "btn_SelectBuilder", .Text = "btn_SelectBuilder", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.btn_AreaSelectDrawCircleSector_ErrorProp = New System.Windows.Forms.ToolStripButton() With {.Name = "btn_AreaSelectDrawCircleSector_ErrorProp", .Text = "btn_AreaSelectDrawCircleSector_ErrorProp", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.ButtonGroupAddPartProperti = New System.Windows.Forms.ToolStripButton() With {.Name = "ButtonGroupAddPartProperti", .Text = "ButtonGroupAddPartProperti", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButtonGroupReorder = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButtonGroupReorder", .Text = "SplitButtonGroupReorder", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButtonDesign = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButtonDesign", .Text = "SplitButtonDesign", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButtonSetIndex = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButtonSetIndex", .Text = "SplitButtonSetIndex", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.MaterialToPoint = New System.Windows.Forms.ToolStripButton() With {.Name = "MaterialToPoint", .Text = "MaterialToPoint", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.Button_TestSort = New System.Windows.Forms.ToolStripButton() With {.Name = "Button_TestSort", .Text = "Button_TestSort", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SM_Button4 = New System.Windows.Forms.ToolStripButton() With {.Name = "SM_Button4", .Text = "SM_Button4", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SM_Btn_Overtimization = New System.Windows.Forms.ToolStripButton() With {.Name = "SM_Btn_Overtimization", .Text = "SM_Btn_Overtimization", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SM_Btn_OverTimAreaSelect = New System.Windows.Forms.ToolStripButton() With {.Name = "SM_Btn_OverTimAreaSelect", .Text = "SM_Btn_OverTimAreaSelect", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SM_Init = New System.Windows.Forms.ToolStripButton() With {.Name = "SM_Init", .Text = "SM_Init", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SM_ButtonIndexing = New System.Windows.Forms.ToolStripButton() With {.Name = "SM_ButtonIndexing", .Text = "SM_ButtonIndexing", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SM_sub_ButtonAlap = New System.Windows.Forms.ToolStripButton() With {.Name = "SM_sub_ButtonAlap", .Text = "SM_sub_ButtonAlap", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SM_Btn_GetMod = New System.Windows.Forms.ToolStripButton() With {.Name = "SM_Btn_GetMod", .Text = "SM_Btn_GetMod", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.buttonScrewer = New System.Windows.Forms.ToolStripButton() With {.Name = "buttonScrewer", .Text = "buttonScrewer", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SM_BooleanSubdiveThePoint = New System.Windows.Forms.ToolStripButton() With {.Name = "SM_BooleanSubdiveThePoint", .Text = "SM_BooleanSubdiveThePoint", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SM_sub_changeWidth = New System.Windows.Forms.ToolStripButton() With {.Name = "SM_sub_changeWidth", .Text = "SM_sub_changeWidth", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SM_Btn_SectionMirror = New System.Windows.Forms.ToolStripButton() With {.Name = "SM_Btn_SectionMirror", .Text = "SM_Btn_SectionMirror", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SM_MultiPoint = New System.Windows.Forms.ToolStripButton() With {.Name = "SM_MultiPoint", .Text = "SM_MultiPoint", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SM_ConfirmLevelMenu = New System.Windows.Forms.ToolStripButton() With {.Name = "SM_ConfirmLevelMenu", .Text = "SM_ConfirmLevelMenu", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SM_LandScapeDraw = New System.Windows.Forms.ToolStripButton() With {.Name = "SM_LandScapeDraw", .Text = "SM_LandScapeDraw", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SM_Pen = New System.Windows.Forms.ToolStripButton() With {.Name = "SM_Pen", .Text = "SM_Pen", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SM_ForceUnReadPoints = New System.Windows.Forms.ToolStripButton() With {.Name = "SM_ForceUnReadPoints", .Text = "SM_ForceUnReadPoints", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.button4 = New System.Windows.Forms.ToolStripButton() With {.Name = "button4", .Text = "button4", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.A2 = New System.Windows.Forms.ToolStripButton() With {.Name = "A2", .Text = "A2", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButton8 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButton8", .Text = "SplitButton8", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButton6 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButton6", .Text = "SplitButton6", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.Button5 = New System.Windows.Forms.ToolStripButton() With {.Name = "Button5", .Text = "Button5", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButton4 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButton4", .Text = "SplitButton4", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButton2 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButton2", .Text = "SplitButton2", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.Btn_SplitButton1 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "Btn_SplitButton1", .Text = "Btn_SplitButton1", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButton12 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButton12", .Text = "SplitButton12", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.holico5sp = New System.Windows.Forms.ToolStripButton() With {.Name = "holico5sp", .Text = "holico5sp", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButton13 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButton13", .Text = "SplitButton13", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.A3 = New System.Windows.Forms.ToolStripButton() With {.Name = "A3", .Text = "A3", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButton1 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButton1", .Text = "SplitButton1", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButton3 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButton3", .Text = "SplitButton3", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.Button8 = New System.Windows.Forms.ToolStripButton() With {.Name = "Button8", .Text = "Button8", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButton7 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButton7", .Text = "SplitButton7", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButton9 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButton9", .Text = "SplitButton9", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.Split_Button4 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "Split_Button4", .Text = "Split_Button4", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.ToolButton1 = New System.Windows.Forms.ToolStripButton() With {.Name = "ToolButton1", .Text = "ToolButton1", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.ToolButton2 = New System.Windows.Forms.ToolStripButton() With {.Name = "ToolButton2", .Text = "ToolButton2", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.ToolButton3 = New System.Windows.Forms.ToolStripButton() With {.Name = "ToolButton3", .Text = "ToolButton3", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.ToolButton4 = New System.Windows.Forms.ToolStripButton() With {.Name = "ToolButton4", .Text = "ToolButton4", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.ToolButton5 = New System.Windows.Forms.ToolStripButton() With {.Name = "ToolButton5", .Text = "ToolButton5", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.ToolButton6 = New System.Windows.Forms.ToolStripButton() With {.Name = "ToolButton6", .Text = "ToolButton6", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.ToolButton7 = New System.Windows.Forms.ToolStripButton() With {.Name = "ToolButton7", .Text = "ToolButton7", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.ToolButton8 = New System.Windows.Forms.ToolStripButton() With {.Name = "ToolButton8", .Text = "ToolButton8", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.ToolButton9 = New System.Windows.Forms.ToolStripButton() With {.Name = "ToolButton9", .Text = "ToolButton9", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButton22 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButton22", .Text = "SplitButton22", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButton23 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButton23", .Text = "SplitButton23", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButton21 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButton21", .Text = "SplitButton21", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButton11 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButton11", .Text = "SplitButton11", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.Splitbutton25 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "Splitbutton25", .Text = "Splitbutton25", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.SplitButton17 = New System.Windows.Forms.ToolStripSplitButton() With {.Name = "SplitButton17", .Text = "SplitButton17", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        Me.ToolButton10 = New System.Windows.Forms.ToolStripButton() With {.Name = "ToolButton10", .Text = "ToolButton10", .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text}
        ' Flow layout wraps the items onto further rows when the page is narrower than the strip,
        ' so no item falls off the end. Dock Fill sizes the strip to its page.
        Me.BicimToolStrip = New System.Windows.Forms.ToolStrip() With {.Name = "BicimToolStrip", .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow, .Dock = System.Windows.Forms.DockStyle.Fill}
        ' The order in this array is the left-to-right order on the page, and it ends with the
        ' dimension-style and multiline-style pickers.
        Me.BicimToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KatmanlarButton, Me.CizgiTipleriButton, Me.CizgiKalinligiButton, Me.OlcuStiliButton, Me.CokluCizgiStiliButton, Me.NoktaStiliButton, Me.cbb_available_dimensionstyle, Me.cbh_available_multipointlinetype})
        Me.BicimPage = New System.Windows.Forms.TabPage() With {.Name = "BicimPage", .Text = "Biçim", .UseVisualStyleBackColor = True}
        Me.BicimPage.Controls.Add(Me.BicimToolStrip)
        ' Each page is appended after the pages MainTab already holds. The tabs therefore follow
        ' in the order Biçim, Blok, Araçlar, Çizim Araçları, Seçim ve Özellik, SM, Diğer. MainTab
        ' must exist before DialogsOlustur runs.
        Me.MainTab.TabPages.Add(Me.BicimPage)
        Me.BlokToolStrip = New System.Windows.Forms.ToolStrip() With {.Name = "BlokToolStrip", .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow, .Dock = System.Windows.Forms.DockStyle.Fill}
        Me.BlokToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BlokTanimlaButton, Me.BlokEkleButton, Me.OznitelikButton, Me.BlokYoneticisiButton, Me.SembollerButton, Me.TasarimMerkeziButton, Me.DxfBlokButton})
        Me.BlokPage = New System.Windows.Forms.TabPage() With {.Name = "BlokPage", .Text = "Blok", .UseVisualStyleBackColor = True}
        Me.BlokPage.Controls.Add(Me.BlokToolStrip)
        Me.MainTab.TabPages.Add(Me.BlokPage)
        Me.AraclarToolStrip = New System.Windows.Forms.ToolStrip() With {.Name = "AraclarToolStrip", .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow, .Dock = System.Windows.Forms.DockStyle.Fill}
        Me.AraclarToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KenetIzgaraButton, Me.SeceneklerButton, Me.BaskiOnizlemeButton, Me.KayitButton, Me.HakkindaButton})
        Me.AraclarPage = New System.Windows.Forms.TabPage() With {.Name = "AraclarPage", .Text = "Araçlar", .UseVisualStyleBackColor = True}
        Me.AraclarPage.Controls.Add(Me.AraclarToolStrip)
        Me.MainTab.TabPages.Add(Me.AraclarPage)
        Me.CizimAraclariToolStrip = New System.Windows.Forms.ToolStrip() With {.Name = "CizimAraclariToolStrip", .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow, .Dock = System.Windows.Forms.DockStyle.Fill}
        ' Of these 21 items, LineFillting shares the fillet handler, BooleanSnapSplitButton shares
        ' the snap-and-grid handler and Split_Button3_zoom zooms to extents. All three handlers
        ' are further down in this file.
        Me.CizimAraclariToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_VectorLine_Draw, Me.Btn_XYZ_Draw, Me.btn_XYZ_Locate, Me.UV_btn, Me.Btn_Circle_Draw, Me.Btn_Polyline_Draw, Me.Btn_Offset, Me.LineFillting, Me.CCreatePerpline, Me.SplitScale, Me.Split_Cut_Group, Me.btn_SnapRadial_Move, Me.btn_Distance_And_Angle_To_Orig, Me.BooleanSnapSplitButton, Me.Split_Button3_zoom, Me.Button_PtInPolygon, Me.ItemTriangulate, Me.RowInterpolation, Me.RowsectionsegSearch, Me.ESRIJoin, Me.IndexerButton})
        Me.CizimAraclariPage = New System.Windows.Forms.TabPage() With {.Name = "CizimAraclariPage", .Text = "Çizim Araçları", .UseVisualStyleBackColor = True}
        Me.CizimAraclariPage.Controls.Add(Me.CizimAraclariToolStrip)
        Me.MainTab.TabPages.Add(Me.CizimAraclariPage)
        Me.SecimOzellikToolStrip = New System.Windows.Forms.ToolStrip() With {.Name = "SecimOzellikToolStrip", .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow, .Dock = System.Windows.Forms.DockStyle.Fill}
        ' TreeNodeProp, btn_SelectBuilder and SplitButtonDesign reuse the handlers of the
        ' Özellikler, Hızlı Seçim and Tasarım Merkezi buttons, so each pair opens the same dialog.
        Me.SecimOzellikToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TreeNodeProp, Me.ButtonAutoProp, Me.PropBuildMode, Me.Select_ProjMode, Me.btn_SelectBuilder, Me.btn_AreaSelectDrawCircleSector_ErrorProp, Me.ButtonGroupAddPartProperti, Me.SplitButtonGroupReorder, Me.SplitButtonDesign, Me.SplitButtonSetIndex, Me.MaterialToPoint, Me.Button_TestSort})
        Me.SecimOzellikPage = New System.Windows.Forms.TabPage() With {.Name = "SecimOzellikPage", .Text = "Seçim ve Özellik", .UseVisualStyleBackColor = True}
        Me.SecimOzellikPage.Controls.Add(Me.SecimOzellikToolStrip)
        Me.MainTab.TabPages.Add(Me.SecimOzellikPage)
        Me.SMToolStrip = New System.Windows.Forms.ToolStrip() With {.Name = "SMToolStrip", .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow, .Dock = System.Windows.Forms.DockStyle.Fill}
        ' The SM strip gets its 16 buttons in the order of this array. Its page is added after
        ' Seçim ve Özellik.
        Me.SMToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SM_Button4, Me.SM_Btn_Overtimization, Me.SM_Btn_OverTimAreaSelect, Me.SM_Init, Me.SM_ButtonIndexing, Me.SM_sub_ButtonAlap, Me.SM_Btn_GetMod, Me.buttonScrewer, Me.SM_BooleanSubdiveThePoint, Me.SM_sub_changeWidth, Me.SM_Btn_SectionMirror, Me.SM_MultiPoint, Me.SM_ConfirmLevelMenu, Me.SM_LandScapeDraw, Me.SM_Pen, Me.SM_ForceUnReadPoints})
        Me.SMPage = New System.Windows.Forms.TabPage() With {.Name = "SMPage", .Text = "SM", .UseVisualStyleBackColor = True}
        Me.SMPage.Controls.Add(Me.SMToolStrip)
        Me.MainTab.TabPages.Add(Me.SMPage)
        Me.DigerToolStrip = New System.Windows.Forms.ToolStrip() With {.Name = "DigerToolStrip", .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow, .Dock = System.Windows.Forms.DockStyle.Fill}
        ' The Diğer strip takes the remaining 34 items, buttons and split buttons mixed, in the
        ' order listed here.
        Me.DigerToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.button4, Me.A2, Me.SplitButton8, Me.SplitButton6, Me.Button5, Me.SplitButton4, Me.SplitButton2, Me.Btn_SplitButton1, Me.SplitButton12, Me.holico5sp, Me.SplitButton13, Me.A3, Me.SplitButton1, Me.SplitButton3, Me.Button8, Me.SplitButton7, Me.SplitButton9, Me.Split_Button4, Me.ToolButton1, Me.ToolButton2, Me.ToolButton3, Me.ToolButton4, Me.ToolButton5, Me.ToolButton6, Me.ToolButton7, Me.ToolButton8, Me.ToolButton9, Me.SplitButton22, Me.SplitButton23, Me.SplitButton21, Me.SplitButton11, Me.Splitbutton25, Me.SplitButton17, Me.ToolButton10})
        Me.DigerPage = New System.Windows.Forms.TabPage() With {.Name = "DigerPage", .Text = "Diğer", .UseVisualStyleBackColor = True}
        Me.DigerPage.Controls.Add(Me.DigerToolStrip)
        Me.MainTab.TabPages.Add(Me.DigerPage)
        ' These are appended after whatever CizimToolStrip and DuzenToolStrip already hold. Both
        ' strips must already be created when DialogsOlustur runs, or this line throws
        ' NullReferenceException.
        Me.CizimToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.YaziButton, Me.CokSatirliYaziButton, Me.TaramaButton, Me.DiziButton, Me.CokgenButton, Me.ResimButton})
        Me.DuzenToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.YuvarlaButton, Me.PahButton, Me.OzelliklerButton, Me.HizliSecimButton, Me.BenzerSecButton, Me.BenzerAyarButton, Me.TemizleButton})
    End Sub

    ' The dialogs with a GL preview of their own (dimension styles, block insert and manager, symbols,
    ' design center) make their context current; the drawing view's is made current again after them, so
    ' the display lists of entities made next belong to the view.

    ' ---- Biçim ----
    Private Sub KatmanlarButton_Click(sender As Object, e As EventArgs) Handles KatmanlarButton.Click
        ' The layer dialog is opened entirely by Class1. No GL context is restored afterwards,
        ' unlike the dialogs that have a preview.
        Class1.ShowLayer()
    End Sub

    Private Sub CizgiTipleriButton_Click(sender As Object, e As EventArgs) Handles CizgiTipleriButton.Click
        ' ShowDialog(Me) makes the form modal and owned by the main window, so the handler does
        ' not continue until the line types dialog closes.
        Dim frm As New LineTypeForm
        frm.ShowDialog(Me)
    End Sub

    Private Sub CizgiKalinligiButton_Click(sender As Object, e As EventArgs) Handles CizgiKalinligiButton.Click
        Dim frm As New LineWeightForm
        frm.ShowDialog(Me)
    End Sub

    Private Sub OlcuStiliButton_Click(sender As Object, e As EventArgs) Handles OlcuStiliButton.Click
        ' The dialog is placed in the middle of the screen. Because it is modal, the two steps
        ' after it wait until it closes.
        Dim dlg As New DimentionOption
        dlg.StartPosition = FormStartPosition.CenterScreen
        dlg.ShowDialog(Me)
        ' The style dialog's preview made its own context current. Restoring the view's context
        ' here keeps later display lists with the view, as the note above the Biçim handlers
        ' explains.
        View.MakeCurrent()
        ' The picker is refreshed so that styles added or renamed in the dialog show at once.
        ' Setting SelectedItem raises SelectedIndexChanged, which writes the same name back to the
        ' document.
        OlcuStilleriniListele()
    End Sub

    Private Sub CokluCizgiStiliButton_Click(sender As Object, e As EventArgs) Handles CokluCizgiStiliButton.Click
        Dim frm As New MultiLineForm
        ' MultiLineForm has no GL step after it. Only the multiline picker is refreshed, so that
        ' styles made in the form are listed.
        frm.ShowDialog(Me)
        CokluCizgiStilleriniListele()
    End Sub

    Private Sub NoktaStiliButton_Click(sender As Object, e As EventArgs) Handles NoktaStiliButton.Click
        ' The point styles form is given the cursor position at the time of the click, so it can
        ' open where the pointer is.
        Class1.ShowPointStylesForm(Cursor.Position)
    End Sub

    ''' <summary>The dimension style picker lists the document's styles and makes the chosen one current.</summary>
    Private Sub OlcuStilleriniListele() Handles cbb_available_dimensionstyle.DropDown
        ' The list is rebuilt on every DropDown rather than once, so it always matches the
        ' document's styles at that moment. Clearing the items leaves the box without a selection
        ' first.
        cbb_available_dimensionstyle.Items.Clear()
        ' The names are listed in the order that DimensionStyles enumerates its keys. No sorting
        ' is done here.
        For Each ad As String In _doc.DimensionStyles.Keys
            cbb_available_dimensionstyle.Items.Add(ad)
        Next
        ' Selection matches by string equality with a listed item. If the current name is not one
        ' of the keys, the box stays without a selection, and the guard at the
        ' SelectedIndexChanged handler keeps the document's value.
        cbb_available_dimensionstyle.SelectedItem = _doc.CurrentDimensionStyleName
    End Sub

    Private Sub cbb_available_dimensionstyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbb_available_dimensionstyle.SelectedIndexChanged
        ' The guard matters because Items.Clear and an unmatched name both leave SelectedItem
        ' Nothing. Without it, those moments would overwrite the document's current dimension
        ' style with no name. Example: the list is rebuilt, Clear fires the event with Nothing,
        ' and the document is left unchanged.
        If cbb_available_dimensionstyle.SelectedItem IsNot Nothing Then _doc.CurrentDimensionStyleName = CStr(cbb_available_dimensionstyle.SelectedItem)
    End Sub

    ''' <summary>The multiline style picker lists the document's styles and makes the chosen one current.</summary>
    Private Sub CokluCizgiStilleriniListele() Handles cbh_available_multipointlinetype.DropDown
        ' This works the same way as the dimension-style picker. The multiline style names are
        ' rebuilt on every DropDown, from the keys of MultiLineStyles.
        cbh_available_multipointlinetype.Items.Clear()
        For Each ad As String In _doc.MultiLineStyles.Keys
            cbh_available_multipointlinetype.Items.Add(ad)
        Next
        ' The current multiline style is read from _doc.MLStyle, not from a separate current-name
        ' property. A name that is not in the list leaves the box with no selection.
        cbh_available_multipointlinetype.SelectedItem = _doc.MLStyle
    End Sub

    Private Sub cbh_available_multipointlinetype_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbh_available_multipointlinetype.SelectedIndexChanged
        ' As with the dimension-style picker, a Nothing selection during Clear or an unmatched
        ' name leaves _doc.MLStyle unchanged. A real choice becomes the document's multiline
        ' style.
        If cbh_available_multipointlinetype.SelectedItem IsNot Nothing Then _doc.MLStyle = CStr(cbh_available_multipointlinetype.SelectedItem)
    End Sub

    ' ---- Blok ----
    Private Sub BlokTanimlaButton_Click(sender As Object, e As EventArgs) Handles BlokTanimlaButton.Click
        ' Block definition has no MakeCurrent after it, unlike block insert and the block manager.
        Class1.ShowBlockForm()
    End Sub

    Private Sub BlokEkleButton_Click(sender As Object, e As EventArgs) Handles BlokEkleButton.Click
        ' ShowInsertForm returns before the next line runs, and then the drawing view's GL context
        ' is made current again.
        Class1.ShowInsertForm()
        ' The insert form's preview leaves its own context current. Restoring the view's context
        ' here keeps the display lists of the next entities with the drawing.
        View.MakeCurrent()
    End Sub

    Private Sub OznitelikButton_Click(sender As Object, e As EventArgs) Handles OznitelikButton.Click
        ' The attribute form is opened by Class1 alone, with no context restore afterwards.
        Class1.ShowAttributeForm()
    End Sub

    Private Sub BlokYoneticisiButton_Click(sender As Object, e As EventArgs) Handles BlokYoneticisiButton.Click
        ' The block manager has a preview of its own, so the view's context is restored once the
        ' call returns.
        Class1.ShowBlockManagerForm()
        View.MakeCurrent()
    End Sub

    Private Sub SembollerButton_Click(sender As Object, e As EventArgs) Handles SembollerButton.Click
        ' ShowSembolForm runs first so that Class1.SembollerForm is ready before it is docked. The
        ' next line docks it on the left side of 停靠管理面板, using the WeifenLuo docking library.
        Class1.ShowSembolForm()
        Class1.SembollerForm.Show(停靠管理面板, WeifenLuo.WinFormsUI.Docking.DockState.DockLeft)
        ' The symbol form's preview may have made its context current, so the view's context is
        ' taken back here.
        View.MakeCurrent()
    End Sub

    ''' <summary>
    ''' The Tasarım Merkezi button and the main part of SplitButtonDesign share this handler.
    ''' ShowDesignCenter prepares Class1.FormDesignCenter, and Show(Me) opens it modelessly, owned
    ''' by the main window.
    ''' </summary>
    Private Sub TasarimMerkezi_Click(sender As Object, e As EventArgs) Handles TasarimMerkeziButton.Click, SplitButtonDesign.ButtonClick
        Class1.ShowDesignCenter()
        Class1.FormDesignCenter.Show(Me)
        View.MakeCurrent()
    End Sub

    ''' <summary>Reads the blocks of a DXF file (ReadBlockList) and adds those the document lacks (BlocksManager).</summary>
    Private Sub DxfBlokButton_Click(sender As Object, e As EventArgs) Handles DxfBlokButton.Click
        ' DXF is the first filter entry, so the dialog starts filtering by that extension. The
        ' second entry lets any file be picked. Using disposes the dialog even when the handler
        ' returns early.
        Using dlg As New OpenFileDialog With {.Filter = "DXF|*.dxf|Tüm dosyalar|*.*"}
            ' Cancelling returns before any BlocksManager is made. The Return also skips
            ' MakeCurrent, since nothing with a GL context ran.
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
            ' BlocksManager is passed to BlokListesi, which takes a Control. The manager is used
            ' here only as a container and is not shown. The steps must run in order: read the
            ' file, fill the list, check every row, then save.
            Dim yonetici As New BlocksManager
            yonetici.BlockListOku(dlg.FileName)
            yonetici.blockListelePrev()
            ' BlokListesi returns Nothing when the manager holds no ListView. .Items would then
            ' throw, so blockListelePrev must have built the list before this point.
            For Each satir As ListViewItem In BlokListesi(yonetici).Items
                ' Checking every row marks all listed blocks for saveimportblocks without showing
                ' the list to the user.
                satir.Checked = True
            Next
            yonetici.saveimportblocks()
            ' The manager is released once the import is done, before the Using block closes the
            ' file dialog.
            yonetici.Dispose()
        End Using
        ' The view's context is made current again after the import, in the same way as after the
        ' other dialogs with a preview.
        View.MakeCurrent()
    End Sub

    ' ---- Çizim ----
    Private Sub YaziButton_Click(sender As Object, e As EventArgs) Handles YaziButton.Click
        ' Only IsDisposed is tested, so Class1.FontEdit1 must already hold an instance. A form
        ' that has been disposed is replaced by a new FontEdit before it is shown.
        If Class1.FontEdit1.IsDisposed Then Class1.FontEdit1 = New FontEdit
        ' The text editor is modal, owned by the main window.
        Class1.FontEdit1.ShowDialog(Me)
    End Sub

    Private Sub CokSatirliYaziButton_Click(sender As Object, e As EventArgs) Handles CokSatirliYaziButton.Click
        ' Closing a form opened with Show disposes it. The Nothing-or-disposed test therefore
        ' makes a new MTextEdit on the first click and after each close, and otherwise reuses the
        ' open one.
        If Class1.MTextForm Is Nothing OrElse Class1.MTextForm.IsDisposed Then Class1.MTextForm = New MTextEdit
        ' Show(Me) keeps the editor modeless, so the drawing can still be used while it is open.
        Class1.MTextForm.Show(Me)
    End Sub

    Private Sub TaramaButton_Click(sender As Object, e As EventArgs) Handles TaramaButton.Click
        ' The swatch lists are filled before the hatch tab is added, so that the tab finds the
        ' pattern images and installed pictures ready when it lists them.
        TaramaListeleriniDoldur()
        ' HatchTabPageAdd puts the hatch page into MainTab. The next line brings that page to the
        ' front through Class1.hatcform.TabHatch.
        Class1.HatchTabPageAdd(MainTab)
        MainTab.SelectedTab = Class1.hatcform.TabHatch
    End Sub

    Private Sub DiziButton_Click(sender As Object, e As EventArgs) Handles DiziButton.Click
        ' The array form is created only the first time and then reused. ArrayTabEkle adds its tab
        ' to MainTab on each click.
        If Class1.Arrayform Is Nothing Then Class1.Arrayform = New ArrayTabForm
        Class1.Arrayform.ArrayTabEkle(MainTab)
    End Sub

    Private Sub CokgenButton_Click(sender As Object, e As EventArgs) Handles CokgenButton.Click
        ' Opening the polygon form is left wholly to Class1.
        Class1.showPolygonForm()
    End Sub

    Private Sub ResimButton_Click(sender As Object, e As EventArgs) Handles ResimButton.Click
        ' Opening the image form is left wholly to Class1.
        Class1.showImageForm()
    End Sub

    ' ---- Düzen ----
    ''' <summary>Adds a contextual page once; a second click brings the page already there to the front.</summary>
    Private Function SayfaVarsaSec(ByVal ad As String) As Boolean
        ' Pages are matched on Name, not on the text shown on the tab. The first page that matches
        ' is selected.
        For Each pg As TabPage In MainTab.TabPages
            If pg.Name = ad Then
                MainTab.SelectedTab = pg
                Return True
            End If
        Next
        ' False tells the caller that no such page exists yet, so the caller adds it.
        Return False
    End Function

    Private Sub Yuvarla_Click(sender As Object, e As EventArgs) Handles YuvarlaButton.Click, LineFillting.Click
        ' Example: on the first click no TabFillet page exists, so FilletTabPageAdd adds it and
        ' the second search selects it. On a later click the first search finds it, selects it and
        ' returns, so no duplicate is added. LineFillting shares this path.
        If SayfaVarsaSec("TabFillet") Then Return
        Class1.FilletTabPageAdd(MainTab)
        ' The result of this search is ignored. If the added page were not named TabFillet it
        ' would not be selected, and every click would add another page.
        SayfaVarsaSec("TabFillet")
    End Sub

    Private Sub PahButton_Click(sender As Object, e As EventArgs) Handles PahButton.Click
        ' The chamfer page follows the same once-only pattern, keyed on the page Name TabChamfer.
        If SayfaVarsaSec("TabChamfer") Then Return
        Class1.ChamferTabPageAdd(MainTab)
        ' This selects the chamfer page just added. Its result is not needed.
        SayfaVarsaSec("TabChamfer")
    End Sub

    Private Sub Ozellikler_Click(sender As Object, e As EventArgs) Handles OzelliklerButton.Click, TreeNodeProp.Click
        ' ShowPropertyForm prepares Class1.PropertyForm. The next line docks it on the right side
        ' of 停靠管理面板. TreeNodeProp shares this handler.
        Class1.ShowPropertyForm()
        Class1.PropertyForm.Show(停靠管理面板, WeifenLuo.WinFormsUI.Docking.DockState.DockRight)
        ' SecimDegisti is called after docking so that the newly shown property form is brought up
        ' to date with the current selection.
        _doc.SecimDegisti()
    End Sub

    Private Sub HizliSecim_Click(sender As Object, e As EventArgs) Handles HizliSecimButton.Click, btn_SelectBuilder.Click
        ' The quick search form is given the cursor position at click time. btn_SelectBuilder
        ' opens the same form through this handler.
        Class1.ShowQuickSearchForm(Cursor.Position)
    End Sub

    Private Sub BenzerSecButton_Click(sender As Object, e As EventArgs) Handles BenzerSecButton.Click
        ' This runs the similar-object selection directly with its current settings and opens no
        ' dialog.
        Class1.Select_Similar_Setting.selectsimilar()
    End Sub

    Private Sub BenzerAyarButton_Click(sender As Object, e As EventArgs) Handles BenzerAyarButton.Click
        ' This opens the settings that the Benzerini Seç button uses.
        Class1.Select_Similar_Setting.showd()
    End Sub

    Private Sub TemizleButton_Click(sender As Object, e As EventArgs) Handles TemizleButton.Click
        ' The purge form is opened through its own showd method.
        Class1.PurgeForm.showd()
    End Sub

    ' ---- Araçlar ----
    Private Sub KenetIzgara_Click(sender As Object, e As EventArgs) Handles KenetIzgaraButton.Click, BooleanSnapSplitButton.ButtonClick
        ' The snap and grid dialog is always opened with the argument 0. The main part of
        ' BooleanSnapSplitButton leads here as well.
        Class1.ShowGridSnap(0)
    End Sub

    Private Sub SeceneklerButton_Click(sender As Object, e As EventArgs) Handles SeceneklerButton.Click
        ' The profile set starts as the factory profile, the one FormOptions falls back to.
        If Class1.GlobalSettingsCollection Is Nothing Then
            ' ActiveGlobalSettings must be assigned before the collection is built, because the
            ' initializer on the next line reads it twice.
            Class1.ActiveGlobalSettings = Class1.GetDefaultProfileData()
            ' The Visual Basic Collection initializer calls Add(item, key), so the profile is
            ' stored under its own Name. This runs only while no collection exists, so later
            ' clicks keep the profiles already there.
            Class1.GlobalSettingsCollection = New Collection From {{Class1.ActiveGlobalSettings, Class1.ActiveGlobalSettings.Name}}
        End If
        ' The settings form is shown after the profile collection is guaranteed to exist.
        Class1.ShowGeneralSettingForm()
    End Sub

    Private Sub BaskiOnizlemeButton_Click(sender As Object, e As EventArgs) Handles BaskiOnizlemeButton.Click
        ' A new preview form is made on each click and shown modally.
        Dim frm As New PrintPreview
        frm.ShowDialog(Me)
    End Sub

    Private Sub KayitButton_Click(sender As Object, e As EventArgs) Handles KayitButton.Click
        ' With no registration read yet, the form shows the unregistered record (RegisterForm's own reset).
        If Class1.EvaluationStructureCollection.Count = 0 Then Class1.RegisterForm.RESETkeyDates()
        ' The registration form opens after the optional reset above.
        Class1.ShowRegisterForm()
    End Sub

    Private Sub HakkindaButton_Click(sender As Object, e As EventArgs) Handles HakkindaButton.Click
        ' A new about box replaces whatever Class1.AboutBox1 held before, so each click shows a
        ' fresh one.
        Class1.AboutBox1 = New AboutBox1
        Class1.AboutBox1.ShowDialog(Me)
    End Sub

    Private Sub Split_Button3_zoom_ButtonClick(sender As Object, e As EventArgs) Handles Split_Button3_zoom.ButtonClick
        ' Only the main part of the split button zooms to the extents of the document. Its arrow
        ' has no handler here.
        _doc.ZoomExtents()
    End Sub

    ' ---- Members the dialogs call on the main window ----

    ''' <summary>The row of the property bar being edited (-1: none; LineWeightForm).</summary>
    Public EditItemIndex As Integer = -1

    ''' <summary>
    ''' The coordinate system a point's X and Y are shown in (Kaydirma, FalseEasting, CentralMeridian;
    ''' PointEnt). None is set: points show their coordinates from the drawing's zero point.
    ''' </summary>
    Public krdnt_sstm_src As Object

    ''' <summary>
    ''' Sets the current properties the property bar shows: kind 2 is the line weight (the one value
    ''' LineWeightForm sends); the others are left as they are when Nothing.
    ''' </summary>
    Public Sub getsetEditItemvalues(ByVal satir As Integer, ByVal tur As Integer, ByVal katman As Object, ByVal renk As Object, ByVal kalinlik As Object, ByVal cizgiTipi As Object)
        ' This line is the whole effect of the method. It acts only when tur is 2 and kalinlik is
        ' set, and satir, katman, renk and cizgiTipi are never read. Example: tur 2 with a
        ' LineWeight value sets the document's current line weight, while tur 1 changes nothing.
        ' CType throws if kalinlik is not a LineWeight.
        If tur = 2 AndAlso kalinlik IsNot Nothing Then _doc.CurrentLineWeight = CType(kalinlik, LineWeight)
    End Sub

    ''' <summary>Redraws the drawing view.</summary>
    Public Sub Cizdir()
        ' Invalidate only queues a repaint. Several calls before the next paint result in a single
        ' redraw.
        View.Invalidate()
    End Sub

    ''' <summary>The hatch patterns' swatches by pattern name, and the document's raster pictures (the hatch tab lists both).</summary>
    Public Resimler As New ImageList With {.ImageSize = New Size(40, 40), .ColorDepth = ColorDepth.Depth24Bit}
    Public Desenler1 As New ImageList With {.ImageSize = New Size(40, 40), .ColorDepth = ColorDepth.Depth24Bit}

    ''' <summary>Loads the hatch table once and draws a swatch of each pattern: its line families at their angles.</summary>
    Private Sub TaramaListeleriniDoldur()
        ' The hatch table is loaded only while it is empty. A load that yields no patterns is
        ' therefore tried again on the next call.
        If Class1.HatchPatternsCollection.Count = 0 Then Class1.OpenHatchTypes()
        ' Swatches are drawn only while Resimler is empty, so they are built once per window.
        ' Patterns added to the table later do not get a swatch.
        If Resimler.Images.Count = 0 Then
            For Each tanim As HatcDefinitionStructure In Class1.HatchPatternsCollection
                ' Each swatch is a 40 by 40 bitmap cleared to white, the same size as the
                ' ImageList.
                Dim bmp As New Bitmap(40, 40)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    ' The SOLID pattern is a black square that leaves a one-pixel white border. It
                    ' covers pixels 1 through 38 on each side.
                    If tanim.PatternName = "SOLID" Then
                        g.FillRectangle(Brushes.Black, 1, 1, 38, 38)
                    Else
                        For Each satir As HatcDefinitionDetailStructure In tanim.PatternItems
                            ' ResetTransform makes each line family start from an untransformed
                            ' Graphics, so one family's rotation does not add to the next.
                            g.ResetTransform()
                            ' Moving the origin to the bitmap's centre (20, 20) makes each family
                            ' rotate about the middle of the swatch.
                            g.TranslateTransform(20, 20)
                            ' RotateTransform takes degrees, and a positive value turns clockwise
                            ' on the y-down screen. Negating the angle turns the family the other
                            ' way. Example: a family at 45 becomes a rotation of -45.
                            g.RotateTransform(-CSng(satir.angle))
                            ' Y runs from -40 to 38 in steps of 6, which gives 14 lines. Each line
                            ' is 80 units long, more than the half-diagonal of about 28 pixels, so
                            ' the lines still reach every edge at any angle. The pattern's own
                            ' spacing and dashes are not used, so every family gets the same
                            ' 6-pixel step.
                            For y As Integer = -40 To 40 Step 6
                                g.DrawLine(Pens.Black, -40, y, 40, y)
                            Next
                        Next
                    End If
                End Using
                ' Each swatch is keyed by its pattern name, so the hatch tab can look a swatch up
                ' by name.
                Resimler.Images.Add(tanim.PatternName, bmp)
            Next
        End If
        ' Unlike the swatches, this pass runs on every call, so pictures installed since the last
        ' call are added. Pictures with no image are skipped. ContainsKey, which ignores case,
        ' keeps a name from being added twice. Pictures removed from the document stay in the
        ' list.
        For Each resim As InstalledImageStructure In _doc.InstalledImages.Values
            If resim.image IsNot Nothing AndAlso Not Desenler1.Images.ContainsKey(resim.imageName) Then Desenler1.Images.Add(resim.imageName, resim.image)
        Next
    End Sub

    ''' <summary>Redraws after the snap and grid settings change (SnapGridSetting).</summary>
    Public Sub RefershReflist()
        ' Like Cizdir, this only queues a repaint of the view.
        View.Invalidate()
    End Sub

    ''' <summary>The block list of a BlocksManager (its one ListView).</summary>
    Private Shared Function BlokListesi(ByVal kap As Control) As ListView
        ' The search is depth-first in Controls order. Each child is searched down to its deepest
        ' level before its later siblings are looked at. Example: a ListView inside the first
        ' panel is found before one that sits directly on the manager after that panel.
        For Each c As Control In kap.Controls
            If TypeOf c Is ListView Then Return CType(c, ListView)
            ' The recursion reaches here only when c is not a ListView. A Nothing result from c's
            ' subtree moves the search on to the next sibling.
            Dim ic = BlokListesi(c)
            If ic IsNot Nothing Then Return ic
        Next
        ' Nothing means the container and all its descendants hold no ListView. The caller then
        ' fails at .Items.
        Return Nothing
    End Function

    ''' <summary>The product name the registration form offers, and whether the licence was deactivated.</summary>
    Public MellelixAppTitle1 As String = "TalnoDex"
    ''' <summary>
    ''' The flag starts as False, and nothing in this file sets it.
    ''' </summary>
    Public Licencedeactived As Boolean

End Class
