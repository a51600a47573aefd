' Missing constants of this class. Each holds its own name as a key, except where the name spells
' the value or the code that reads it fixes it (noted beside the value).
Namespace Planlama
Partial Public Class PlanlamaTab
    Private Const Arasayfayikapatdeigigz As String = "Arasayfayikapatdeigigz"
    Private Const Coordapp As String = "Coordapp"
    Private Const Phimesafetasarla As String = "Phimesafetasarla"
    Private Const Veriyukle As String = "Veriyukle"
    Private Const gamer As String = "gamer"
    Private Const layer_guzergah As String = "layer_guzergah"
End Class
End Namespace
