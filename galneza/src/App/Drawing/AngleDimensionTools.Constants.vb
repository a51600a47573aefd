' Placeholder constants: a key or text whose value is not in the repository holds its own name; a value that the
' name spells or the use fixes is noted beside it.
Namespace App.Drawing
Partial Module AngleDimensionTools
    Private Const LineDashPattern_line As String = "LineDashPattern_line"
    Private Const Premature As String = "Premature"
    Private Const art_m As String = "art_m"
    Private Const direkTip As String = "direkTip"
    Private Const direktas As String = "direktas"
    Private Const direktasimatip_ As String = "direktasimatip_"
    Private Const faz As String = "faz"
    Private Const gcp As String = "gcp"
    Private Const isdurumu As String = "isdurumu"
    Private Const isdurumu_1 As String = "isdurumu_1"
    Private Const isdurumu_1_kesikli As String = "isdurumu_1_kesikli"
    Private Const izolasyon_beyaz As String = "izolasyon_beyaz"
    Private Const malzeme_ As String = "malzeme_"
    Private Const modul_ As String = "modul_"
    Private Const modul_süt1 As String = "modul_süt1"
    Private Const modul_süt2 As String = "modul_süt2"
    Private Const nofaz_ As String = "nofaz_"
    Private Const Uretimdeposat As String = "Uretimdeposat"
    Private Const bM_str_baslangictrafoadi As String = "bM_str_baslangictrafoadi"
    Private Const mk_str_icmalacAnahatAttributeYok As String = "mk_str_icmalacAnahatAttributeYok"
    Private Const AttributeAktarimAraligi As String = "AttributeAktarimAraligi"
    Private Const AttributeDosyaAdi As String = "AttributeDosyaAdi"
    Private Const AttributeEuclidDistance As String = "AttributeEuclidDistance"
    Private Const AttributeEuclidDistans As String = "AttributeEuclidDistans"
    Private Const AttributeImalatAlan As String = "AttributeImalatAlan"
    Private Const AttributeRotasyonTipi As String = "AttributeRotasyonTipi"
    Private Const AttributeSepetNo As String = "AttributeSepetNo"
    Private Const COKLU As String = "COKLU"
    Private Const EDSUYARIYATAYBIRLESTIR As String = "EDSUYARIYATAYBIRLESTIR"
    Private Const EDSVARSAYILANOLCEK As String = "EDSVARSAYILANOLCEK"
    Private Const GOSTERILMEYECEK As String = "GOSTERILMEYECEK" ' the same test in ExportSelectedBlocks compares with this literal
    Private Const GercekOlcek As String = "GercekOlcek"
    Private Const SECIMEYAPISTIR As String = "SECIMEYAPISTIR"
    Private Const SEPETYERLESIM_DIGER As String = "SEPETYERLESIM_DIGER"
    Private Const SEPETYERLESIM_DIKEY As String = "SEPETYERLESIM_DIKEY"
    Private Const SEPETYERLESIM_YATAYSAG As String = "SEPETYERLESIM_YATAYSAG"
    Private Const SEPETYERLESIM_YATAYSOL As String = "SEPETYERLESIM_YATAYSOL"
    Private Const VectorPath As String = "VectorPath"

    ' The scale the angle dimension falls back to; its text is not in the repository.
    Private Function iz() As String
        Return "iz"
    End Function
End Module
End Namespace
