' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace galneza
    Public NotInheritable Class edsconst
        Public Shared ReadOnly Property etiket_str As String = "etiket_str"
    End Class
End Namespace
