' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace galneza
    Public NotInheritable Class NameConst
        Public Shared ReadOnly Property cAGHucre As String = "cAGHucre"
        Public Shared ReadOnly Property cAyrac As String = "cAyrac"
        Public Shared ReadOnly Property cOGHucre As String = "cOGHucre"
        Public Shared ReadOnly Property cTMAyrac As String = "cTMAyrac"
        Public Shared ReadOnly Property cTMHucre As String = "cTMHucre"
    End Class
End Namespace
