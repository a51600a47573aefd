' Holds the process-wide state of the planning module for a partial class: vertex and colour
' buffers, UI panels and forms, the current pole and conductor selections, design limits and
' defaults, cable catalogues and two transformer tables. Every member in this part is Shared
' except ObjeAta, so all callers read and write a single copy, and a value changed by one screen
' is seen by every other. DirekNoVer produces the next free pole number by probing the active
' document's name lookup until a name is free, then passes that name to a second member of the
' same object. ObjeAta links the planning tab to the active document and main form and adds
' layers. It then resolves the data folder from saved settings and loads pole and cross-arm types
' only after that folder is confirmed to exist.
Imports System.Math
Imports ObjLib
Imports ObjLib.DocumentHost
Imports ObjLib.kmlpolylinelist
Imports ObjLib.kmlpoint
Imports ObjLib.entity
Imports System.Drawing.Color
Imports SharpKml.Base
Imports SharpKml.Dom
Imports Localization
Namespace Planlama
Partial Public Class classplanlama
    ''' <summary>
    ''' The vertex and colour data are held as flat Single arrays, with the element count and the
    ''' centre stored in separate fields. These stay Nothing until other code assigns them, so
    ''' readers must check them before indexing.
    ''' </summary>
    Public Shared Las_reader_file_name As String
    Public Shared Las_reader_vertex_data() As Single
    Public Shared Las_reader_color_data() As Single
    Public Shared Las_reader_vertex_size As Integer
    Public Shared Las_reader_Center As Vector
    Public Shared GeciciKilit As Boolean = False
    Public Shared DirekBetonTeknikCizim As BetonDirekTeknikCizim = New BetonDirekTeknikCizim
    Public Shared PanelPlanlamaImport As New CustomPanel
    Public Shared PanelPlanProjection As New CustomPanel
    Public Shared PanelPlanSemboller As New CustomPanel
    Public Shared PanelPlanEnhEngel As New CustomPanel
    Public Shared PanelPlanMetraj As New CustomPanel
    Public Shared noktaotelememaxmesafe As Double = 2
    Public Shared kamulastirmaGoster As Boolean = False
    Public Shared ParafudrTesis As HesaplaTipi
    Public Shared isletmeToprTesis As HesaplaTipi
    Public Shared KorumaToprTesis As HesaplaTipi
    Public Shared trafo_salt_str_ana As String
    Public Shared trafo_salt_str As String
    Public Shared ArmForm As ArmaturForm
    Public Shared Direk3d_taslak As Solid3d
    Public Shared RealTime_AktifDirek As BlockInsert
    Public Shared RealTimeDrawing As Boolean = False
    Public Shared RealTimeNumber As Boolean = False
    ''' <summary>
    ''' Starts as Nothing. The history dictionary below is created once and keyed by string, so Add
    ''' with a key that already exists throws, while assigning through the indexer replaces the
    ''' entry.
    ''' </summary>
    Public Shared aktif_iletkenbilgi As iletken_history_type = Nothing
    Public Shared iletken_history As Dictionary(Of String, iletken_history_type) = New Dictionary(Of String, iletken_history_type)

    Public Shared noktathreshholdzoom As Integer

    Public Shared SonDirekPt As Vector
    Public Shared SonDirekPt0 As Vector

    ''' <summary>
    ''' Declared without an As clause, so its type is Object and it can hold any value.
    ''' </summary>
    Public Shared AktifEnhTipProje
    Public Shared AktifSecilenDirek As BlockInsert
    Public Shared AktifSecilenDirek_old As BlockInsert
    Public Shared AktifSecilenTR As BlockInsert
    Public Shared FormTalep As FormTalep
    Public Shared DirekPropertyForm As DirekProperty
    Public Shared KoordinatID As Long
    Public Shared PlanlamaTab As PlanlamaTab
    Public Shared islemyapma As Boolean
    Public Shared aktifattribute As Dictionary(Of String, AttributeStructureShort)
    Public Shared iletken_kesit_og_ag As String
    Public Shared kabintipadiid As String
    Public Shared kabinmulkiyet As String
    Public Shared kesitgoster As Boolean
    Public Shared SecilenEntity As Entity
    Public Shared iletkenform As iletkensecimi
    Public Shared BuzyukuBolge As Integer
    Public Shared secilen_direkt_malzeme As DirekCesitType
    Public Shared Secilen_direk_tipi As String
    Public Shared TemplateTaslakiletken As List(Of PolyLineObj)
    Public Shared TemplateTaslakdirek As BlockInsert
    Public Shared tesistipi As HesaplaTipi
    Public Shared Aktiftesistipi As HesaplaTipi
    Public Shared activepagebackgroundimage As Bitmap
    Public Shared activepagebackgroundimage_gl As Integer
    Public Shared activepagebackgroundimage_rect As RectangleF
    Public Shared GeoCorner0, GeoCorner1, GeoCorner2, GeoCorner3 As Vector
    Public Shared secilenSembolProp As DirekProp
    Public Shared secilenSembolProp_copy As DirekProp
    Public Shared BileskeVecHam As Vector
    Public Shared BileskeVecHam1 As Vector
    Public Shared BileskeVecHam2 As Vector
    Public Shared BileskeVecHam3 As Vector
    Public Shared BileskeVec As Vector
    Public Shared AciortayVec As Vector
    Public Shared GevsekBag As Boolean
    Public Shared HavaiiletkenEtiketSabit As Boolean
    Public Shared YeraltiletkenEtiketSabit As Boolean
    Public Shared KofreKesit As String
    Public Shared KofreGuc As Double
    Public Shared KofreSembol As String
    Public Shared EnhMetrajAktif As Boolean
    ''' <summary>
    ''' These start from the same UiStrings value that DirekNoVer compares its input against.
    ''' Passing such a value straight to DirekNoVer makes it use the default prefix and start
    ''' counting at 1.
    ''' </summary>
    Public Shared SonDirekNo As String = UiStrings.Bx()
    Public Shared SonDirekNo0 As String = UiStrings.Bx()
    Public Shared YeniDirekNo As String = UiStrings.Bx()
    Public Shared anaaci As Double = 0
    Public Shared SonDirekTipi As String = UiStrings.Bx()

    Public Shared secilenMalzemeList As New List(Of ListViewItem)
    Public Shared importFiltre1 As importFiltre
    ''' <summary>
    ''' Five entries, built by UiStrings calls when the class is first initialised.
    ''' </summary>
    Public Shared j_faktorleri As String() = {UiStrings.bc(), UiStrings.bD(), UiStrings.bd(), UiStrings.bE(), UiStrings.be()}
    ''' <summary>
    ''' Three separate catalogues, each keyed by string. Keys only have to be unique within one
    ''' dictionary, so the same key can appear in all three.
    ''' </summary>
    Public Shared Kablolar_katalog_og As New Dictionary(Of String, kablotipleri)
    Public Shared Kablolar_katalog_ag As New Dictionary(Of String, kablotipleri)
    Public Shared Kablolar_katalog_aer As New Dictionary(Of String, kablotipleri)
    Public Shared MaxMapBellek As Double = 1000
    Public Shared KanalTipleri As New List(Of String())
    ''' <summary>
    ''' The problem lists and the working lists below are Shared and never cleared here. Entries
    ''' persist between calls until a caller clears them, so code that refills a list without
    ''' clearing it adds to the old contents.
    ''' </summary>
    Public Shared KesitProblemPolylines As New List(Of PolyLineObj)
    Public Shared DirekTipiProblemInserts As New List(Of BlockInsert)
    Public Shared direge_bagli_iletkenlist As New List(Of PolyLineObj)
    Public Shared diregebagli_iletken_aci_ve_cerleri As New List(Of String)
    Public Shared diregebagli_acilar As New List(Of String)
    Public Shared cer_ruzgar_kuvvetleri As New List(Of String)
    Public Shared anahatiletkenler As New List(Of String)
    Public Shared Bransmaniletkenler As New List(Of String)
    Public Shared anahatacilar As New List(Of String)
    Public Shared vectorList As New List(Of Vector)
    Public Shared iletkenlayerleri As New List(Of String)
    Public Shared MalzemeAttributeList As New List(Of String)
    Public Shared MalzemeAttributeList_og_ag As New List(Of String)
    Public Shared MaxAgHavaiHatMesafesi As Double = 45
    Public Shared MaxAgHavaiHatMesafesiAsim As Double = 50
    Public Shared MaxAgHavaiHatMesafesiEsit As Boolean = False
    Public Shared MaxAydHavaiHatMesafesi As Double = 25
    Public Shared MaxAydHavaiHatMesafesiEsit As Boolean = False
    Public Shared MaxEnhHavaiHatMesafesi As Double = 150
    Public Shared MaxEnhHavaiHatMesafesiEsit As Boolean = False
    Public Shared MaxMesafeSinirla As Boolean = False
    Public Shared TaslakMesafeModu As Boolean = True
    Public Shared TaslakOsnapModu As Boolean = False
    Public Shared PotansGalvanizYap As Boolean = True
    Public Shared DirekOtoSecim As Boolean = True
    Public Shared HatGerilimHesap As Boolean = True
    Public Shared HatAkimHesap As Boolean = True
    Public Shared HatMaxMesafeGecenleriGoster As Boolean = False
    Public Shared ShowDirekTipiUygunDegil As Boolean = False
    Public Shared MinimumBetonDirekTepe As Double = 3
    Public Shared MinimumBetonDirekTepeOG As Double = 3
    Public Shared MinimumBetonDurdurucuDirekTepeOG As Double = 8
    Public Shared ComboOgPotansTepe As Double = 5
    Public Shared AgHatKirkMetreAyarla As Boolean = True
    Public Shared HatSonuTopraklamaVar As Boolean = True
    Public Shared ArmaturYerlestir As Boolean = False
    Public Shared ArmaturYerlestirSiklik As Integer = 0
    Public Shared ArmaturYerlestirTipi As Integer = 0
    Public Shared AerNotrKatsayi As Integer = 10
    Public Shared ProjeSebekeTesisDurumu As Integer = 1
    Public Shared EtiketBoyutu As Double = 2
    Public Shared TraversAgMinTasiyici As String = UiStrings.BY()
    Public Shared TraversAgMinDurdurucu As String = UiStrings.By()
    Public Shared TraversOgMinNihayet As String = UiStrings.BZ()
    Public Shared TraversOgMinTasiyici As String = UiStrings.Bz()
    Public Shared TraversOgMinDurdurucu As String = UiStrings.bA()
    Public Shared AgMinBetonDurdurucu As Double = 6
    Public Shared AgMinBetonNihayet As Double = 8
    Public Shared AgMinPotans As Double = 5
    Public Shared DirekOgMinDirekBoyu As Double = 11
    Public Shared IzolatorAgMinTasiyici As String = UiStrings.ba()
    Public Shared IzolatorAgMinNihayet As String = UiStrings.ba()
    Public Shared IzolatorMalzCesidi As Integer = 0
    Public Shared IzolatorDuzeni As Integer = 0
    Public Shared OgJamperAtlama As Boolean = True
    Public Shared IzolatorSistipi As Integer = 0
    Public Shared DigitSayisi As Integer = 1
    Public Shared SembolOlcek As Double = 1
    Public Shared aer50uzeriK1 As Integer = 1
    Public Shared AgTepeTolerans As Integer = 0
    Public Shared MinAgAgacDirek As String = UiStrings.bB()
    Public Shared MinOgAgacDirek As String = UiStrings.bb()
    Public Shared ComboTextWidthFactor As Double = 0.5
    Public Shared ComboEnhTrTravers As String = UiStrings.bC()
    Public Shared ComboToprakTemas As Double = 6
    Public Shared MinPotansBoyu As Double = 50
    Public Shared MinAgDemirTraversBoyu As Double = 80
    Public Shared MinAgDemirTraversNihayetBoyu As Double = 100
    Public Shared MinAgDemirDirek As String = UiStrings.bF()
    Public Shared MinAgDemirDirekBransman As String = UiStrings.bf()
    Public Shared MinAgDemirDirekNihayet As String = UiStrings.bf()
    Public Shared MinOgDemirDirek As String = UiStrings.bG()
    Public Shared MinOgDemirDirekBransman As String = UiStrings.bg()
    Public Shared MinOgDemirDirekNihayet As String = UiStrings.bg()
    Public Shared MinOgDemirDirekPotansli As String = UiStrings.bH()
    Public Shared MapRectsImages As List(Of Images) = New List(Of Images)
    Public Shared MapRectsImages_source As Collection = New Collection
    Public Shared bf_tedas_2021 As BirimFiyat_tedas_2021 = New BirimFiyat_tedas_2021
    Public Shared MetrajFormAcik As Boolean = False
    Public Shared PlanFolderForm As PlanlamaKlasorForm = New PlanlamaKlasorForm

    Public Shared CheckAtipiDaire As Boolean = False
    Public Shared CheckBoxKorumaVar As Boolean = True

    ''' <summary>
    ''' Eleven rows of fifteen numbers, with the first column rising from 50 to 1600 row by row. The
    ''' field has no As clause, so it is an Object(,) and each number is stored boxed.
    ''' </summary>
    Public Shared trafo_15_kv(,) = {{50, 190, 1100, 2.3, 4, 97.48, 2.25, 1000, 653, 1343, 811, 520, 225, 140, 486},
                                      {100, 320, 1750, 2.1, 4, 97.97, 1.81, 1000, 671, 1408, 876, 520, 385, 160, 665},
                                      {160, 460, 2350, 1.9, 4, 98.27, 1.53, 1006, 766, 1453, 921, 520, 500, 190, 831},
                                      {250, 650, 3250, 1.6, 4, 98.46, 1.37, 1100, 836, 1583, 991, 670, 632, 240, 1055},
                                      {400, 930, 4600, 1.5, 4, 98.63, 1.22, 1176, 1016, 1695, 1103, 670, 880, 310, 1450},
                                      {500, 1100, 5500, 1.4, 4, 98.69, 1.17, 1475, 1038, 1650, 1138, 670, 1050, 355, 1736},
                                      {630, 1300, 6500, 1.4, 4, 98.77, 1.1, 1743, 1048, 1760, 1183, 670, 1210, 410, 2018},
                                      {800, 1550, 8300, 1.3, 5, 98.78, 1.15, 1613, 1348, 1835, 1258, 670, 1500, 535, 2505},
                                      {1000, 1850, 10000, 1.2, 5, 98.82, 1.12, 1613, 1468, 1908, 1331, 820, 1740, 595, 2895},
                                      {1250, 2200, 12000, 1.2, 5, 98.87, 1.08, 1660, 1150, 1968, 1391, 820, 1970, 715, 3431},
                                      {1600, 2600, 14500, 1.1, 6, 98.94, 1.08, 1758, 1480, 2104, 1441, 820, 2400, 835, 4054}}

    ''' <summary>
    ''' Fourteen rows with the same fifteen-column layout, with the first column rising from 50 to
    ''' 2500. The last two rows carry 0 in the eleventh column where the other rows hold a positive
    ''' value.
    ''' </summary>
    Public Shared trafo_36_kv(,) = {{50, 230, 1050, 2.76, 4.5, 97.47, 2.26, 1080, 731, 1535, 891, 520, 290, 170, 559},
                                      {100, 380, 2100, 2.27, 4.5, 97.65, 2.06, 1150, 794, 1595, 951, 520, 430, 225, 791},
                                      {125, 420, 2400, 2.14, 4.5, 98.79, 2, 1150, 834, 1640, 996, 520, 475, 260, 889},
                                      {160, 480, 2800, 2, 4.5, 98.99, 1.83, 1150, 854, 1695, 1051, 520, 555, 285, 1008},
                                      {250, 700, 3500, 1.8, 4.5, 98.13, 1.7, 1250, 930, 1827, 1121, 670, 715, 390, 1319},
                                      {400, 900, 5850, 1.7, 4.5, 98.34, 1.55, 1276, 1076, 1931, 1243, 670, 995, 460, 1712},
                                      {500, 1250, 6750, 1.6, 4.5, 98.42, 1.44, 1813, 1098, 1949, 1253, 670, 1140, 525, 2052},
                                      {630, 1350, 8000, 1.6, 4.5, 98.53, 1.39, 1823, 1208, 2012, 1333, 670, 1290, 600, 2342},
                                      {800, 1520, 9700, 1.5, 6, 98.61, 1.38, 1903, 1368, 2021, 1343, 670, 1600, 754, 2859},
                                      {1000, 1600, 12200, 1.4, 6, 98.63, 1.36, 1908, 1400, 2140, 1461, 820, 1820, 875, 3414},
                                      {1250, 1950, 14000, 1.4, 6, 98.74, 1.29, 2043, 1420, 2240, 1476, 820, 2140, 1000, 3981},
                                      {1600, 2350, 16500, 1.3, 6, 98.8, 1.2, 2055, 1480, 2335, 1571, 820, 2485, 1125, 4720},
                                      {2000, 3000, 21000, 1.1, 6, 99.85, 1.2, 2300, 2150, 2350, 0, 820, 2550, 920, 4820},
                                      {2500, 3800, 24000, 1, 6, 99.85, 1.11, 2450, 2200, 2400, 0, 820, 3750, 1150, 6700}}

    ''' <summary>
    ''' Eighteen keys, private to the class and built from UiStrings calls when the class is
    ''' initialised.
    ''' </summary>
    Private Shared ResourceKeys As String() = {UiStrings.bh(), UiStrings.bI(), UiStrings.bi(), UiStrings.bJ(), UiStrings.bj(), UiStrings.bK(), UiStrings.bk(), UiStrings.bL(), UiStrings.bl(), UiStrings.bM(), UiStrings.bm(), UiStrings.bN(), UiStrings.bn(), UiStrings.bO(), UiStrings.bo(), UiStrings.bP(), UiStrings.bp(), UiStrings.bQ()}
    Private Shared MetrajPozItems As List(Of MetrajPozTip) = New List(Of MetrajPozTip)

#Region "publicsub "

    ''' <summary>
    ''' Declared without a return type, so it returns Object, holding either the new pole name or
    ''' the UiStrings.Bx() value when no free name was found. For example, an input such as K-12
    ''' that also contains the UiStrings.bq() marker splits at the hyphen into K and 12, so the
    ''' first candidate joins K, that marker and 13. If that name exists, 14 is tried next, and so
    ''' on.
    ''' </summary>
    Public Shared Function DirekNoVer(direkno As String)
        Dim harf As String = UiStrings.Bx()
        Dim sayi As Integer = 1
        If direkno <> UiStrings.Bx() Then
            ' Without the marker, the prefix and the counter keep their defaults, so the input
            ' text is ignored entirely.
            If direkno.Contains(UiStrings.bq()) Then
                harf = direkno.Split("-"c)(0)
                ' The part after the first hyphen is converted numerically through late binding
                ' before 1 is added. A non-numeric part such as K-A raises a cast error instead of
                ' restarting at 1, and any text after a second hyphen is dropped.
                sayi = direkno.Split("-"c)(1) + 1
            End If
        End If
        ' Swaps in the default prefix when no prefix was taken from the input, so a candidate name
        ' never begins with the fallback value.
        If harf = UiStrings.Bx() Then harf = UiStrings.bR()
        Dim i As Integer = 0
        Do
            ' Both members are reached by name through CallByName at run time, so a member name
            ' that does not match, or a document that is Nothing, fails only when this line runs.
            ' A False result means no object in the document carries the candidate name.
            If CallByName(ActiveDoc1, UiStrings.br(), CallType.Get).ObjectIdfromObjectname(harf & UiStrings.bq & sayi) = False Then
                Dim yeniNo As String = harf & UiStrings.bq & sayi
                ' The free name is handed to the member named by UiStrings.bs() before it is
                ' returned. Two calls in a row therefore see the first name as already taken.
                CallByName(CallByName(ActiveDoc1, UiStrings.br(), CallType.Get), UiStrings.bs(), CallType.Method, yeniNo)
                Return yeniNo
            Else
                sayi += 1
            End If
            i += 1
        Loop Until i > 10000
        Return UiStrings.Bx()
    End Function

    ''' <summary>
    ''' Instance method, but everything it uses is Shared: ActiveDoc1, ActiveMainform1 and
    ''' PlanlamaTab. The order matters here, because the map state is synced before layers are
    ''' added, and the type tables are read only after the folder check passes.
    ''' </summary>
    Public Sub ObjeAta(Mainform1, activedoc)
        If ActiveDoc1 IsNot Nothing Then
            ' When the document's layout object reports its active layout index as True, the map
            ' toggle on the tab is switched on before the main form is told about it.
            If CallByName(ActiveDoc1, UiStrings.bT(), CallType.Get).layoutislemleri.activelayoutindex = True Then
                PlanlamaTab.ToolHaritaCheckButton.Checked = True
            End If
            ' Passes the map button's caption and the current islemyapma flag to a late-bound
            ' method on the main form, then lets the tab recompute its map check state.
            CallByName(CallByName(ActiveMainform1, UiStrings.bu(), CallType.Get), UiStrings.bV(), CallType.Method, PlanlamaTab.ToolButtonHarita.Text, islemyapma)
            PlanlamaTab.mapcheckstatus()
        End If
        ' Runs whether or not a document is active.
        layerleriekle()

        ' GetSetting reads a per-user stored value and returns the fourth argument when nothing is
        ' stored. Comparing the result with that same value therefore detects that the setting was
        ' never saved.
        Dim dosyaye As String = GetSetting(UiStrings.bv(), UiStrings.bW(), UiStrings.bw(), UiStrings.Bx())
        If dosyaye = UiStrings.Bx() Then
            ' Saves a folder under the startup path only if it already exists, then rereads the
            ' setting so that dosyaye holds the stored form. If that folder is missing, dosyaye
            ' keeps the fallback value and fails the check below.
            If IO.Directory.Exists(Application.StartupPath & UiStrings.bX()) Then
                SaveSetting(UiStrings.bv(), UiStrings.bW(), UiStrings.bw(), Application.StartupPath & UiStrings.bX())
                dosyaye = GetSetting(UiStrings.bv(), UiStrings.bW(), UiStrings.bw(), UiStrings.Bx())
            End If
        End If

        ' Shows a message and stops whenever the resolved path is not an existing directory. In
        ' that case the pole and cross-arm type tables are not loaded by this call.
        If Not IO.Directory.Exists(dosyaye) Then
            MsgBox(UiStrings.bx())
            Exit Sub
        End If

        ' Reached only after the data folder has been confirmed to exist.
        Direk_travers_tipleri.direk_tipleri_oku()

    End Sub

#End Region

End Class
End Namespace
