' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class ColumnNames
    Public Shared ReadOnly Property EntityInfoString As String = "EntityInfoString"
    Public Shared ReadOnly Property ID_UNIQ As String = "ID_UNIQ"
    Public Shared ReadOnly Property Islem As String = "Islem"
    Public Shared ReadOnly Property SemboliliskiID As String = "SemboliliskiID"
End Class
