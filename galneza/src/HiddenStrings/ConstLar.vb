' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace galneza
    Public NotInheritable Class ConstLar
        Public Shared ReadOnly Property LineLVPowerLayerName As String = "LineLVPowerLayerName"
        Public Shared ReadOnly Property LinePowerLayerName As String = "LinePowerLayerName"
    End Class
End Namespace
