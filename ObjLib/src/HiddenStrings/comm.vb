' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class comm
    Public Shared ReadOnly Property MultiPleselect As String = "MultiPleselect"
    Public Shared ReadOnly Property TypeByLayer As String = "TypeByLayer"
End Class
