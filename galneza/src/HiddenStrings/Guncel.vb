' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace galneza
    Public NotInheritable Class Guncel
        Public Shared ReadOnly Property COMBOSELECTINDEX As String = "COMBOSELECTINDEX"
        Public Shared ReadOnly Property FIDER_ADI As String = "FIDER_ADI"
        Public Shared ReadOnly Property TR_GUCU As String = "TR_GUCU"
        Public Shared ReadOnly Property TRAFO_ID As String = "TRAFO_ID"
    End Class
End Namespace
