' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace galneza
    Public NotInheritable Class MY_ETIKET_GATE
        Public Shared ReadOnly Property bmdstr As String = "bmdstr"
        Public Shared ReadOnly Property KatmanAdi As String = "KatmanAdi"
    End Class
End Namespace
