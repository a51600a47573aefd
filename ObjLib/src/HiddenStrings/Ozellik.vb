' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class Ozellik
    Public Shared ReadOnly Property BASALIK As String = "BASALIK"
End Class
