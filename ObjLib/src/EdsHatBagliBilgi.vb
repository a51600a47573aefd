' Groups per-line values as public fields: integer and string id fields, the Enerjili flag, the
' jfaktoru_ and TopluYuk_ families, and Akim and three Gerilim values.
#Region "EDS"
Public Structure EdsHatBagliBilgi
    Public BagliTrID As Integer
    Public EnerjiAldigiHatID As Integer
    ''' <summary>
    ''' Unlike the Integer id fields, BagliHatIDler keeps its ids in one String, so its writer and
    ''' reader must share a layout.
    ''' </summary>
    Public BagliHatIDler As String
    Public Enerjili As Boolean
    Public BagliDirekNo As Integer
    Public jfaktoru_toplam As Double
    Public jfaktoru_sol As String
    Public jfaktoru_sag As String
    Public jfaktoru_cift As Boolean
    Public jfaktoru_gelismislik As Integer
    Public jrenk As Vector
    Public TopluYuk_tipi As Integer
    Public TopluYuk_Faz As Integer
    Public TopluYuk_P As Double
    Public TopluYuk_R As Double
    Public TopluYuk_diversite As Double
    Public TopluYuk_tarifetipi As Integer
    Public TopluYuk As Vector
    Public Akim As Double
    Public AkimTasima As Double
    Public Gerilim0 As Double
    Public Gerilim As Double
    Public Gerilim1 As Double
End Structure
#End Region
