' Placeholder constants: a key or text whose value is not in the repository holds its own name; a value that the
' name spells or the use fixes is noted beside it.
Namespace App.Drawing
Partial Module BlockAttributeUpdater
    Private Const CAPRAZ_ID As String = "CAPRAZ_ID"
    Private Const CATI As String = "CATI"
    Private Const EDS_Hat_Bilgi_Key As String = "EDS_Hat_Bilgi_Key"
    Private Const ELEKTRIK As String = "ELEKTRIK"
    Private Const HESAPLA_TIPI As String = "HESAPLA_TIPI"
    Private Const L_Temel As String = "L_Temel"
    Private Const UYARI_STR As String = "UYARI_STR"
    Private Const YARDIMCI As String = "YARDIMCI" ' ResetBlockValues tests the same layers with this literal
End Module
End Namespace
