' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class DXFString
    Public Shared ReadOnly Property First As String = "First"
    Public Shared ReadOnly Property Second As String = "Second"
End Class
