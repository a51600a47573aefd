''' <summary>
''' A node of the planned network graph (galneza's NetworkPlanner).
''' </summary>
Public Class PlanlamaNodes
    Public ID As Integer
    Public ScreenCoord As Vector
    Public KesiciPos As Integer
    Public AyiriciPos As Integer
    Public BagliHatSayisi As Integer
    Public Bagli_tr_cbs_Kodlari As List(Of String)
    Public dilimx As Integer
    Public dilimy As Integer
    Public islemgordu As Boolean
End Class

''' <summary>
''' A priced item of a unit-price book: poz codes, name, unit and the material, assembly,
''' preparation and dismantling prices.
''' </summary>
Public Class malzeme
    Public IDs As String
    Public pozno As String
    Public pozno_adi As String
    Public pozno_kategori As String
    Public pozno_eski As String
    Public poz2 As String
    Public FiyatPozuIDs As String
    Public Malzemeadi As String
    Public Malzemeadi2 As String
    Public Olcu As olcutip
    Public Fiyat_malzeme As Double
    Public Montaj As Double
    Public Montaj1 As Double
    Public Montaj2 As Double
    Public Montaj3 As Double
    Public ihzarat1 As Double
    Public ihzarat2 As Double
    Public ihzarat3 As Double
    Public Demontaj As Double
    Public demontaj1 As Double
    Public demontaj2 As Double
    Public demontaj3 As Double
    Public demontajdanMontaj As Double
End Class

''' <summary>
''' A cable type of the cable catalogues; Enduktans, Kapasitans and the current ratings are pairs
''' of values held in X and Y.
''' </summary>
Public Class kablotipleri
    Public TipAdi As String
    Public KesitAdi As String
    Public Kesit As Double
    Public FazSayisi As Integer
    Public CuAl As Integer
    Public iletken As IletkenType
    Public Kategori As KabloKategori
    Public gerilim As gerilimtip
    Public Direnc20_derece As Double
    Public Direnc70_derece As Double
    Public Enduktans As Vector
    Public Kapasitans As Vector
    Public AkimTasimaToprak As Vector
    Public AkimTasimaHava As Vector
    Public D As Double
    Public Dm As Double
    Public Dw As Double
End Class

''' <summary>
''' The last choices of the conductor dialog, stored on a pole as ";"-separated text. A value type:
''' the planning part fills the members of a field declared "= Nothing" (aktif_iletkenbilgi).
''' </summary>
Public Structure iletken_history_type
    Public AG2 As String
    Public CheckGevsekBag As Boolean
    Public CheckToprak As Boolean
    Public CheckToprakKesit As String
    Public ComboCinsi As String
    Public ComboKabloAdedi As Integer
    Public ComboGerilim As Integer
    Public ComboTesisDurumu As HesaplaTipi
    Public ComboIletkenTertibi As String
    Public ComboKabloTipi As String
    Public ComboSebekeTuru As String
    Public DosemeSekli As String
    Public ComboDevreAdedi_ As Integer
End Structure

''' <summary>
''' Hourly load profile: active, reactive and apparent power, voltage, and generation.
''' </summary>
Public Class YukProfili
    Public p() As Double
    Public q() As Double
    Public s() As Double
    Public v() As Double
    Public p_uretim() As Double
    Public q_uretim() As Double
End Class

Public Enum TesisHavaiYeralti
    Havai = 0
    Yeralti = 1
End Enum
