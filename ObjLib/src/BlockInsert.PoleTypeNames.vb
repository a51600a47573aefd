Partial Public Class BlockInsert
    Inherits Entity

    ' Names DirekTipiGuncelle works with: the product it runs in, the pole attributes it reads
    ' and writes, the pole type prefixes, the special pole names and the "no stock" result.
    Private Const ProductName_IDS As String = "ProductName_IDS"
    ''' <summary>
    ''' Each constant holds its own name as text, so attribute keys and compared values are these
    ''' literal strings.
    ''' </summary>
    Private Const Attribute_TypeNum As String = "Attribute_TypeNum"
    ''' <summary>
    ''' Read with this key and cast to DirekOzellikFlag, the Kilitli flag stops the update after the
    ''' width reset.
    ''' </summary>
    Private Const DirekType_TypeNum As String = "DirekType_TypeNum"
    ''' <summary>
    ''' Its value picks the colour branch: red for SiyahAdiSiyah and DirekOzelAd, yellow for both
    ''' green stock names.
    ''' </summary>
    Private Const DirekOk_TypeNum As String = "DirekOk_TypeNum"
    ''' <summary>
    ''' Read as HesaplaTipi, then forced to Montaj when confirmation is requested.
    ''' </summary>
    Private Const DirekHesaplatip_TypeNum As String = "DirekHesaplatip_TypeNum"
    ''' <summary>
    ''' The only attribute the update writes, and its old value drives the width reset.
    ''' </summary>
    Private Const DirekOzelAd_TypeNum As String = "DirekOzelAd_TypeNum"
    ''' <summary>
    ''' A type equal to this or the next three prefixes is handed to DirekTipiBul.
    ''' </summary>
    Private Const DirekTipiPrefix As String = "DirekTipiPrefix"
    Private Const BaseDirekTipiPrefix As String = "BaseDirekTipiPrefix"
    Private Const DirekTipiPrefix_CK As String = "DirekTipiPrefix_CK"
    Private Const BaseDirekTipiPrefix_CK As String = "BaseDirekTipiPrefix_CK"
    ''' <summary>
    ''' Design types with this or the next two prefixes return unchanged.
    ''' </summary>
    Private Const DizaynTipiPrefix As String = "DizaynTipiPrefix"
    Private Const BaseDizaynTipiPrefix As String = "BaseDizaynTipiPrefix"
    Private Const BaseDizaynTipiPrefix_CK As String = "BaseDizaynTipiPrefix_CK"
    Private Const YesilTipiPrefix As String = "YesilTipiPrefix"
    Private Const DirekOzelAd As String = "DirekOzelAd"
    Private Const DirekOzelAd_Normal As String = "DirekOzelAd_Normal"
    Private Const DirekOzelAd_Gergi As String = "DirekOzelAd_Gergi"
    ''' <summary>
    ''' These old names reset width to height.
    ''' </summary>
    Private Const DirekOzelAd_Bordur As String = "DirekOzelAd_Bordur"
    Private Const DirekOzelAd_BodurDirek As String = "DirekOzelAd_BodurDirek"
    Private Const DirekOzelAd_BodurDirek_CK As String = "DirekOzelAd_BodurDirek_CK"
    Private Const DirekOzelAd_DufDirek As String = "DirekOzelAd_DufDirek"
    Private Const DirekOzelAd_DufDirek_CK As String = "DirekOzelAd_DufDirek_CK"
    Private Const DirekOzelAd_DistanVeDuf As String = "DirekOzelAd_DistanVeDuf"
    Private Const DirekOzelAdOzelDurum_SiyahAdiSiyah As String = "DirekOzelAdOzelDurum_SiyahAdiSiyah"
    ''' <summary>
    ''' A lookup returning this writes no name.
    ''' </summary>
    Private Const DizaynSonuc_StokYok As String = "DizaynSonuc_StokYok"

End Class
