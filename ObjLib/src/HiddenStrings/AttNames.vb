' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class AttNames
    Public Shared ReadOnly Property DuvarKesitTipi As String = "DuvarKesitTipi"
    Public Shared ReadOnly Property emsalAlan As String = "emsalAlan"
    Public Shared ReadOnly Property equalsType As String = "equalsType"
    Public Shared ReadOnly Property Kiris As String = "Kiris"
    Public Shared ReadOnly Property UniqID As String = "UniqID"
    Public Shared ReadOnly Property YapiElemanOzellik As String = "YapiElemanOzellik"
    Public Shared ReadOnly Property YaziOlcekTipi As String = "YaziOlcekTipi"
End Class
