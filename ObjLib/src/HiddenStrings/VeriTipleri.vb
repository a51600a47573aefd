' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class VeriTipleri
    Public Shared ReadOnly Property ArmaturBlockName As String = "ArmaturBlockName"
    Public Shared ReadOnly Property Attribute1 As String = "Attribute1"
    Public Shared ReadOnly Property Attribute2 As String = "Attribute2"
    Public Shared ReadOnly Property AttributeUniqID As String = "AttributeUniqID"
    Public Shared ReadOnly Property BYLayerName As String = "BYLayerName"
    Public Shared ReadOnly Property LabelTypeAlici As String = "LabelTypeAlici"
    Public Shared ReadOnly Property SigortaAsmaDugumluBlockName As String = "SigortaAsmaDugumluBlockName"
    Public Shared ReadOnly Property SigortaAsmaYivliBlockName As String = "SigortaAsmaYivliBlockName"
    Public Shared ReadOnly Property SigortaYerAltiBlockName As String = "SigortaYerAltiBlockName"
End Class
