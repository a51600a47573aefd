' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class General_Files
    Public Shared ReadOnly Property layerfiltresi As String = "layerfiltresi"
    Public Shared ReadOnly Property melrorixlayerfiltresi As String = "melrorixlayerfiltresi"
End Class
