' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class ATTR_BLOK_ADLARI
    Public Shared ReadOnly Property parafudr_topraklama_sembol As String = "parafudr_topraklama_sembol"
    Public Shared ReadOnly Property topraklama_sembol As String = "topraklama_sembol"
    Public Shared ReadOnly Property topraklama_sembol_2 As String = "topraklama_sembol_2"
End Class
