' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class ATTRIBUTE_TAGS
    Public Shared ReadOnly Property DIREK_DOVIZ_ID As String = "DIREK_DOVIZ_ID"
    Public Shared ReadOnly Property DIREK_KODU As String = "DIREK_KODU"
    Public Shared ReadOnly Property DIREK_OZELLIK As String = "DIREK_OZELLIK"
End Class
