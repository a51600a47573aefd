' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace App.Symbols
    Public NotInheritable Class Yol
        Public Shared ReadOnly Property nbaglanti As String = "nbaglanti"
    End Class
End Namespace
