' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class acadstrings
    Public Shared ReadOnly Property defaultLayerName As String = "defaultLayerName"
    Public Shared ReadOnly Property dimBH As String = "dimBH"
    Public Shared ReadOnly Property dimdia As String = "dimdia"
    Public Shared ReadOnly Property dimEX As String = "dimEX"
    Public Shared ReadOnly Property dimVaries As String = "dimVaries"
End Class
