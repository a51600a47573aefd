' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace Planlama
    Public NotInheritable Class Sabitler
        Public Shared ReadOnly Property appname As String = "appname"
        Public Shared ReadOnly Property Ay As String = "Ay"
        Public Shared ReadOnly Property MalzemeFiyat As String = "MalzemeFiyat"
        Public Shared ReadOnly Property yil As String = "yil"
    End Class
End Namespace
