' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace Planlama
    Public NotInheritable Class FiyatKitabi
        Public Shared ReadOnly Property Galrilio As String = "Galrilio"
    End Class
End Namespace
