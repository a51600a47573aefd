' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace Planlama
    Public NotInheritable Class AppNames
        Public Shared ReadOnly Property BeklemeYeri As String = "BeklemeYeri"
    End Class
End Namespace
