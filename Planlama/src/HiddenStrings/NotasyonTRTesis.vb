' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace Planlama
    Public NotInheritable Class NotasyonTRTesis
        Public Shared ReadOnly Property EnerjiMonitoringSistemleri As String = "EnerjiMonitoringSistemleri"
        ''' <summary>
        ''' GES is the first three letters of GESKablosu, so a Contains or StartsWith test for this
        ''' value also matches the next one; compare whole strings to tell them apart.
        ''' </summary>
        Public Shared ReadOnly Property GES As String = "GES"
        Public Shared ReadOnly Property GESKablosu As String = "GESKablosu"
        Public Shared ReadOnly Property IkiYon As String = "IkiYon"
        ''' <summary>
        ''' The same holds here: KalkanTeli is the tail of RuzgarKursuluKalkanTeli.
        ''' </summary>
        Public Shared ReadOnly Property KalkanTeli As String = "KalkanTeli"
        Public Shared ReadOnly Property Parafudr As String = "Parafudr"
        Public Shared ReadOnly Property RuzgarKursuluKalkanTeli As String = "RuzgarKursuluKalkanTeli"
        Public Shared ReadOnly Property RuzgarKursusu As String = "RuzgarKursusu"
        Public Shared ReadOnly Property TekYon As String = "TekYon"
        Public Shared ReadOnly Property TesisKesmeAyirma As String = "TesisKesmeAyirma"
        Public Shared ReadOnly Property TesisSubsiz As String = "TesisSubsiz"
    End Class
End Namespace
