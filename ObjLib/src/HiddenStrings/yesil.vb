' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class yesil
    Public Shared ReadOnly Property StokIsmi As String = "StokIsmi"
End Class
