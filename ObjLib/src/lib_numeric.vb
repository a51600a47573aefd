' Defines value types and enums for the library; the only member with code is one property.
' DrawingProperties ties unit settings together through the DrawingUnits enum, LinearUnitType and
' AngleUnitType; Face holds an array of EdgePt records; DirekProp stores its status as a
' HesaplaTipi. Every array and List field here is Nothing in a fresh value and is shared, not
' duplicated, when its structure is copied. Members with explicit numbers keep their values if
' lines move, while KabloKategori, which has none, numbers its members by position.
Imports System.Math
''' <summary>
''' Numbered 0 to 20 in the order of the DXF insertion-unit codes; a default value is Unitless.
''' </summary>
Public Enum DrawingUnits
    Unitless = 0
    Inches = 1
    Feet = 2
    Miles = 3
    Millimeters = 4
    Centimeters = 5
    Meters = 6
    Kilometers = 7
    Microinches = 8
    Mils = 9
    Yards = 10
    Angstroms = 11
    Nanometers = 12
    Microns = 13
    Decimeters = 14
    Decameters = 15
    Hectometers = 16
    Gigameters = 17
    AstronomicalUnits = 18
    LightYears = 19
    Parsecs = 20
End Enum
Public Structure DrawingProperties
    Public BackColor As AciColor
    ''' <summary>
    ''' LinearUnitType members start at 1, so a fresh DrawingProperties holds 0 here, a value naming
    ''' no unit type, while DrawingUnits_insertionScale starts as Unitless.
    ''' </summary>
    Public DrawingUnits_LengtType As LinearUnitType
    Public DrawingUnits_LenghtPrecision As Integer
    Public DrawingUnits_AngleType As AngleUnitType
    Public DrawingUnits_AnglePrecision As Integer
    Public DrawingUnits_AngleClockwise As Integer
    Public DrawingUnits_insertionScale As DrawingUnits
    Public DrawingUnits_LTscale As Double
    Public DrawingUnits_iso As Integer
    Public CodePage As String
    ''' <summary>The global line type scale, as LineTypeForm shows and sets it.</summary>
    Public ReadOnly Property DrawingUnits As Double
        Get
            ' Returns the line-type scale field unchanged; the property has no setter, so changing
            ' what it reports means assigning DrawingUnits_LTscale directly.
            Return DrawingUnits_LTscale
        End Get
    End Property
End Structure
Public Structure Face
    ''' <summary>
    ''' Triangles and EdgePoint stay Nothing in a new Face until they are assigned or ReDim'd, so
    ''' code reading their bounds must check for Nothing first.
    ''' </summary>
    Public Triangles() As TriangleEski
    Public EdgePoint() As EdgePt
    Public Material As String
    Public Normal As Vector
    Public Selected As Boolean
    Public Cogaltilacak As Boolean
    Public Center As Vector
    Public Sil As Boolean
    Public FaceNo As Integer


End Structure
Public Structure EdgePt
    Public PtNo As Integer
    Public tX As Double
    Public tY As Double
    Public Center As Vector
    Public Normal As Vector
    Public KomsuFace As Integer
    Public Selected As Boolean
End Structure
Public Structure KotPtStructure
    Dim latLon As Vector
    Dim utm As Vector
    Dim z As Double
    Dim Kotmapid As Integer
    Dim SomeNo As Integer
    Dim PoligonNo As Integer
    Dim aci As Double
    Dim Mesafe As Double
    Dim BastanMesafe As Double
    Dim Gercek_Coord As Vector
    Dim label As String
    ''' <summary>
    ''' emniyetnoktalari is the only array here and starts as Nothing; writing Public instead of Dim
    ''' gives the same access, since Dim declares a Public field in a Structure.
    ''' </summary>
    Public emniyetnoktalari() As Vector
    Dim yanprofilsol As Double
    Dim yanprofilsag As Double
    Dim KotOteleme As Double

End Structure
''' <summary>
''' Members 0 to 83 run without gaps or repeats; the last five members reuse 0 to 4.
''' </summary>
Public Enum HesaplaTipi
    MalzemeMontaj = 0
    Montaj = 1
    DemontajdanMontaj = 2
    Demontaj = 3
    Mevcut = 4
    Yakinda = 5
    Ilerde = 6
    Diger = 7
    Siparis = 8
    ' Window, door and shutter (joinery) calculation types, by the layer the part lies on.
    HesaplaTipiAluminyum = 9
    HesaplaTipiKapı = 10
    HesaplaTipiPanjur = 11
    ENH = 12
    Yoket = 13
    zayif = 14
    YeniTesis = 15
    guclucs = 16
    ' Values the galneza part stores and compares (facility status, quantity kind, numbering and display modes)
    TumTipler = 17
    Planlanan = 18
    Tesise_Eklenen = 19
    Tesis = 20
    Mevcutlarla_Cakisanlar = 21
    Mevcutlari_Tesis_Caktiranlar = 22
    Tesisten_Cikarilanlar = 23
    IZ_KullaniciGir = 24
    Sayfa = 25
    cadastre = 26
    pencere = 27
    Enerjili = 28
    Gercek = 29
    Gallenk = 30
    Uzunluk = 31
    Alan = 32
    Adet = 33
    Normal = 34
    Normal_Hesapla = 35
    Y = 36
    D = 37
    Yok = 38
    Cift = 39
    Buyultme = 40
    Kisalatma = 41
    Happer = 42
    BorutekBorucuhur_ = 43
    BorutekBorusuhur_ = 44
    ''' <summary>
    ''' NULL is an ordinary member worth 45; an enum field can never be Nothing, and an unset one
    ''' reads 0.
    ''' </summary>
    NULL = 45
    GucDegeri = 46
    Otomatik = 47
    katsayılıAyrı = 48
    MalzemeDahil = 49
    Hesaplansin = 50
    Haritadaki_Bir_Alanı_Yerinde_Gorsellestirme = 51
    AreaRelatedPrimarySecondaryEstb = 52
    ProPrimarySecondaryEstb = 53
    ProSecondaryEstb = 54
    ProSecondaryEstbWithParallelRing = 55
    ProWeakEstb = 56
    ProUndergroundEstb = 57
    ProDistributionEstb = 58
    ProMeasurementEstb = 59
    Sayim = 60
    KareM = 61
    M2 = 62
    Kazı_Temel_Toplam = 63
    Kazı_Temel_Sadece = 64
    Kazı_Temel_Sile = 65
    Kazı_Temel_Sadece_Ihzarat_Haric = 66
    BirimFiyat = 67
    Metraj = 68
    Projeden_Dilimle = 69
    Birlestir = 70
    malzeme_montaj_demontaj = 71
    malzeme_montaj = 72
    malzeme_demontaj = 73
    direkMontajveDemontajDahil = 74
    ApFaz = 75
    Hat = 76
    HaritadanOku = 77
    VektorelCizim = 78
    TahsisOku = 79
    suankiDurum = 80
    Tip_Kroki = 81
    Kesit_Profil = 82
    BOSHESAP = 83
    ' ArmaturForm's ComboTesis index is compared with these five
    IsikliUcgenleme = 0
    IsikliPoligonometri = 1
    Gunes = 2
    Hibrit = 3
    RuzgarEnerjisi = 4
End Enum
Public Structure DirekProp

    Public GenelDirekTipi As String
    Public DirekNo As String
    Public CBS_ID As String
    Public DirekCinsi As String
    Public DirekTipiAdi As String
    ''' <summary>
    ''' A DirekProp that never sets TesisDurumu holds 0, which reads as MalzemeMontaj and equally as
    ''' IsikliUcgenleme.
    ''' </summary>
    Public TesisDurumu As HesaplaTipi
    Public Bolge As Integer
    Public DurumKodu As String
    Public Mulkiyet As String
    Public Koordinat As Vector

    Public DirekFlag As DirekOzellikFlag

    Public AydKonsolAci As Integer
    Public AydArmaturAci As Integer

    Public TrafoAdi As String
    Public TrafoCBSKodu As String
    Public TrafoTesisDurumu As String
    Public TrafoGucu As Double
    Public TrafoCinsi As String
    Public TrafoBaglantiGrubu As String
    Public TrafoSargiTipi As String
    ''' <summary>
    ''' TrafoUk, TrafoUkr, TrafoPk and the two TrafoGerilim fields are Strings, while TrafoGucu and
    ''' TrafoCosq are Double, so the string ones must be parsed before any arithmetic.
    ''' </summary>
    Public TrafoUk As String
    Public TrafoUkr As String
    Public TrafoPk As String
    Public TrafoBagliYukToplami As Double
    Public TrafoMuhtemelTopluYuk As Double
    Public TrafoCosq As Double
    Public TrafoDiversite As Double
    Public TrafoGerilim1 As String
    Public TrafoGerilim2 As String
    Public TrafoimalYili As Integer
    Public TrafoSokakCikisi As Boolean
    Public KisaDevreGucu As Double
    Public KisaDevreBarasi As String

    ''' <summary>
    ''' MalzemePozList and DirekTopluYukProfili start as Nothing, and copying a DirekProp copies
    ''' only the List references, so edits made through one copy show in the other.
    ''' </summary>
    Public MalzemePozList As List(Of String)
    Public DirekTopluYuk As Double
    Public DirekTopluYukProfili As List(Of String)
    Public DirekEkstraKabloPayi As Double
    Public DirekEkstraKabloPayiKilit As Boolean
    Public DirekTepeKuvveti As Double
    Public DirekCerKuvvetleri As Double
    Public DirekSeksiyonerBoyu As Double
    Public DirekPotansBoyu As Double
    Public DirekPotansilaveyuk As Double
    Public DirekIzolatorType As String


    Public ENH_DIREK_TIP_PROJE As String
    Public ENH_DIREK_SABLON As String
    Public ENH_DIREK_SABLON_BOYU As Double
    Public ENH_DIREK_SABLON_BOYU_OZEL As Double
    Public ENH_DIREK_FONKSIYON As direktasimatip
    Public ENH_DIREK_TRAVERS_TERTIP As String
    Public ENH_DIREK_TRAVERS_TIP_UST As String
    Public ENH_DIREK_TRAVERS_TIP_ORTA As String
    Public ENH_DIREK_TRAVERS_TIP_ALT As String
    Public ENH_DIREK_IZOLATOR_TIP_SOL As String
    Public ENH_DIREK_IZOLATOR_TIP_ORTA As String
    Public ENH_DIREK_IZOLATOR_TIP_SAG As String
    Public ENH_DIREK_IZOLATOR_MALZ_SOL As Integer
    Public ENH_DIREK_IZOLATOR_MALZ_ORTA As Integer
    Public ENH_DIREK_IZOLATOR_MALZ_SAG As Integer
    Public ENH_DIREK_IZOLATOR_SOL As String
    Public ENH_DIREK_IZOLATOR_ORTA As String
    Public ENH_DIREK_IZOLATOR_SAG As String
    Public ENH_DIREK_TEMEL_TIP As Integer
    Public ENH_DIREK_AYIRIM_MESAFE As Double
    ''' <summary>
    ''' ENH_DIREK_TRAFO_GUCU is a second Double, apart from TrafoGucu; nothing in this structure
    ''' keeps the two equal.
    ''' </summary>
    Public ENH_DIREK_TRAFO_GUCU As Double
    Public ENH_DIREK_YERALTI_GECISI As Boolean
    Public ENH_DIREK_YERALTI_KESIT As String
    Public ENH_DIREK_GEVSEK_BAG As Boolean
    Public ENH_DIREK_GEVSEK_BAG_TRV As String
    Public ENH_DIREK_GEVSEK_BAG_TEPE As Double
    Public ENH_DIREK_SEKSIYONER_TIP As Integer
    Public ENH_DIREK_SEKSIYONER_YUKSEKLIK As Double
End Structure

''' <summary>
''' StartPt and EndPt use vectorStructure, not Vector, and LineType is a String here, while
''' LayersStructure keeps it as an Integer.
''' </summary>
Public Structure LineStructure
    Public Type As Integer
    Public TypeAlt As Integer
    Public StartPt As vectorStructure
    Public EndPt As vectorStructure
    Public ID As Integer
    Public Layer As String
    Public Color As Integer
    Public LineType As String
    Public BlokName As String
End Structure
''' <summary>
''' Members take implicit values 0 to 11 by position, so AG_HAVAI_AL is 0 and AG_YERALTI_NYA, listed
''' last, is 11. The numbers in the summaries are not these values, and inserting a member shifts
''' every later value.
''' </summary>
Public Enum KabloKategori
    ''' <summary>
    ''' 1-	AG Havai Alçak Kablolar 
    ''' </summary>
    ''' <remarks></remarks>
    AG_HAVAI_AL
    ''' <summary>
    ''' 2-	AG Havai Açık Enerji Hatları 
    ''' </summary>
    ''' <remarks></remarks>
    AG_HAVAI_AER
    ''' <summary>
    ''' 4-AG Yeralti Kablolar NAYY
    ''' </summary>
    AG_YERALTI_NAYY
    ''' <summary>
    ''' 5-AG Yeralti Kablolar NYCY 
    ''' </summary>
    ''' <remarks></remarks>
    AG_YERALTI_NYCY
    ''' <summary>
    ''' 6-AG Yeralti Kablolar NYFGbY 
    ''' </summary>
    ''' <remarks></remarks>
    AG_YERALTI_NYFGBY
    ''' <summary>
    ''' 7-AG Yeralti Kablolar NYRY 
    ''' </summary>
    ''' <remarks></remarks>
    AG_YERALTI_NYRY
    ''' <summary>
    ''' 8-	AG Yeralti Kablolar NYY 
    ''' </summary>
    ''' <remarks></remarks>
    AG_YERALTI_NYY
    ''' <summary>
    ''' 9-	OG Havai Kablolar St-AL
    ''' </summary>
    ''' <remarks></remarks>
    OG_HAVAI_ST_AL
    ''' <summary>
    ''' 10-	OG Yeralti kablolar Al
    ''' </summary>
    ''' <remarks></remarks>
    OG_YERALTI_AL
    ''' <summary>
    ''' 11-	OG Yeralti kablolar CU 
    ''' </summary>
    ''' <remarks></remarks>
    OG_YERALTI_CU
    ''' <summary>
    ''' yerlati yanmaz - kablolar (ag) ,n2xh,NHXHX
    ''' </summary>
    ''' <remarks></remarks>
    AG_YERALTI_N2XH
    ''' <summary>
    ''' 3-	AG Yeralti Kablolar NAYA   
    ''' </summary>
    ''' <remarks></remarks>
    AG_YERALTI_NYA

End Enum

#Region "Icmal Tablolari"

''' <summary>
''' Values run from 80901 to 80934 without gaps or repeats, though not in listed order; 0 names no
''' member.
''' </summary>
Public Enum HucreType
    Salt_YukAyr = 80901
    Salt_YukAyrSigortali = 80902
    Salt_GerilimTrafosu = 80903
    Salt_Kesici = 80904
    Salt_Kuplaj = 80905
    Salt_Ayirici = 80906
    Salt_KabloBaglama = 80907
    Salt_AkimGerilimOlcu = 80908
    Salt_BaraYuksetme = 80909
    Salt_OlcuBaraYuks = 80910
    'genel kesici ve ayırıcılarda bulunabilecek tüm ekipmanlar sembolize edilmiştir 
    Salt_AkimOlcu = 80934
    Salt_BaraBolmeKesicili = 80911
    Salt_BaraBolmeYukAyirici = 80912
    Salt_KesiciTekrarKapamali = 80913
    Salt_ayiriciTekrarKapamali = 80914
    Salt_PanoDahiliAyd = 80915
    Salt_PanoDahiliSokak = 80916
    Salt_PanoHarici = 80917
    Salt_AydPanosu = 80918
    Salt_KabloCikisi = 80919
    Salt_AkuRedresorGrubu = 80920
    Salt_KabloBaslikGidis = 80921
    Salt_KabloBaslikGelis = 80922
    Salt_Trafo = 80923
    Salt_AkimTrafosu = 80924
    Salt_olcu_aletleri = 80925
    Salt_olcu_kesici = 80926
    Salt_olcu_ayirici = 80927
    Salt_olcu_sigorta = 80928
    Salt_olcu_parafudr = 80929
    Yer = 80930
    HavaMeydaniAcikAlanSapaGirisi = 80931
    Unsur_Mc = 80932
    Unsur_Mk = 80933
End Enum

#End Region
