''' <summary>
''' Project details of an ENH profile, stored in the drawing file as attributes in this order.
''' </summary>
Public Class ProjeBilgiTip
    ''' <summary>
    ''' Apart from Gerilimindex and the two scales, every field is a string and starts as Nothing
    ''' until set.
    ''' </summary>
    Public TipProjeAdi As String
    Public bolge As String
    Public projeiletkenstr As String
    Public projeizolatorstr As String
    Public projeGerilimstr As String
    Public devresay As String
    Public OnaylayanKurum As String
    Public OnaylayanKurumBirim As String
    Public KontrolKurum As String
    Public KontrolKurumBirim As String
    Public ProjeAdi As String
    Public aciklama As String
    Public ili As String
    Public ilcesi As String
    Public mahalle As String
    Public firmaAdi As String
    Public firmaAdresi As String
    Public firmailetisim As String
    Public firmaVergiNo As String
    Public firmaVergiDairesi As String
    Public ProjeLogo As String
    Public ProjeNo As String
    Public ProjeTarih As String
    Public CizenAdi As String
    Public CizenUnvani As String
    Public CizenOdaNo As String
    Public CizenSMMNo As String
    Public ElkMuhAdi As String
    Public ElkMuhUnvani As String
    Public ElkMuhOdaNo As String
    Public ElkMuhSMMNo As String
    Public HarMuhAdi As String
    Public HarMuhUnvani As String
    Public HarMuhOdaNo As String
    Public HarMuhSMMNo As String
    ''' <summary>
    ''' Typed Object, so any value can be stored; code that reads it must convert it to the type it
    ''' expects.
    ''' </summary>
    Public Gerilimindex As Object
    ''' <summary>
    ''' yatayolcek and dikeyolcek are the only fields given an initial value. Both start at 1, so a
    ''' profile whose scales are never set keeps a 1:1 horizontal and vertical ratio.
    ''' </summary>
    Public yatayolcek As Double = 1
    Public dikeyolcek As Double = 1
    Public projeDirekTipstr As String
End Class
