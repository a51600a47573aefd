' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class ConstantsYeni
    Public Shared ReadOnly Property Path_Fonts As String = "Path_Fonts"
End Class
