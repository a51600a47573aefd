' Missing constants of this class. Each holds its own name as a key, except where the name spells
' the value or the code that reads it fixes it (noted beside the value).
Namespace Planlama
Partial Public Class FormKilometrik
    Private Const KDorverioNet As String = "KDorverioNet"
    Private Const ProgramAdi As String = "ProgramAdi"
    Private Const DizinIsm As String = "DizinIsm"
    Private Const KhmBRKLYRDzn As String = "" ' the empty text: blank rows, a cancelled dialog
    Private Const KilometrikListeAdres As String = "KilometrikListeAdres"
    Private Const KlmtkLstYksld As String = "KlmtkLstYksld"
    Private Const KmLsDYZN As String = "KmLsDYZN"
    Private Const KmLsDYllMALZMESc As String = "KmLsDYllMALZMESc"
    Private Const KmLsDYllmyS As String = "KmLsDYllmyS"
    Private Const NobetciDefterHsp As String = "NobetciDefterHsp"
    Private Const PlnlmGl_Erit As String = "PlnlmGl_Erit"
    Private Const PznSglm As String = "PznSglm"
    Private Const HavaHT As String = "HavaHT"
    Private Const KilometrikSebekeTuru As String = "KilometrikSebekeTuru"
    Private Const dyn_ktgslm As String = "dyn_ktgslm"
    Private Const klmtkKtgrSra As String = "klmtkKtgrSra"
    Private Const GnlAyrc As String = "|" ' the picked entries are split on "|"
    Private Const TabKarakterSYRLAMA As String = "-" ' the node text is split on "-"
    Private Const TabKarakterCmbSpltr As String = ";" ' the saved choice is split on ";"
End Class
End Namespace
