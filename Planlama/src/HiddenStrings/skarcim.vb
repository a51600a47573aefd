' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key;
' the numbered ice-load region codes carry the number their names spell (the unnumbered one is region 1).
Namespace Planlama
    Public NotInheritable Class skarcim
        Public Shared ReadOnly Property buz_yuk_bolgesi As String = "buz_yuk_bolgesi"
        Public Const buzyukbolge As Integer = 1
        Public Const buzyukbolge2 As Integer = 2
        Public Const buzyukbolge3 As Integer = 3
        Public Const buzyukbolge4 As Integer = 4
    End Class
End Namespace
