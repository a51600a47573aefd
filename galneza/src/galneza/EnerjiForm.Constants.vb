' Placeholder constants: a key or text whose value is not in the repository holds its own name; a value that the
' name spells or the use fixes is noted beside it.
Namespace galneza
Partial Public Class EnerjiForm
    Private Const AYDINLATMA_PANO_lari As String = "AYDINLATMA_PANO_lari"
    Private Const A_Dolap As String = "A_Dolap"
    Private Const A_PANO_lari As String = "A_PANO_lari"
    Private Const Aydinlatma_Dolap As String = "Aydinlatma_Dolap"
    Private Const SPOT_POWER As String = "SPOT_POWER"
    Private Const Str_Enerji_InsertTable As String = "Str_Enerji_InsertTable"
    Private Const strEnerji As String = "strEnerji"
    Private Const strbogaz As String = "strbogaz"
    Private Const strbogazOne As String = "strbogazOne"
End Class
End Namespace
