' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class LayerNames
    Public Shared ReadOnly Property Surfaces As String = "Surfaces"
End Class
