' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace galneza
    Public NotInheritable Class aciklama
        Public Shared ReadOnly Property FIDERLER_Cbs As String = "FIDERLER_Cbs"
        Public Shared ReadOnly Property KVAEN As String = "KVAEN"
        Public Shared ReadOnly Property TRAFO As String = "TRAFO"
        Public Shared ReadOnly Property virguleli As String = "virguleli"
    End Class
End Namespace
