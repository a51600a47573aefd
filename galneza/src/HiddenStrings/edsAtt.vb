' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace App.Drawing
    Public NotInheritable Class edsAtt
        Public Shared ReadOnly Property direkBagliHat As String = "direkBagliHat"
        Public Shared ReadOnly Property direkHatBagliBilgi As String = "direkHatBagliBilgi"
        Public Shared ReadOnly Property direkNO As String = "direkNO"
        Public Shared ReadOnly Property direkTipi As String = "direkTipi"
        Public Shared ReadOnly Property EnerjiliDirekNo As String = "EnerjiliDirekNo"
        Public Shared ReadOnly Property EtiketOffset As String = "EtiketOffset"
        Public Shared ReadOnly Property HatGer0 As String = "HatGer0"
        Public Shared ReadOnly Property Hatger1 As String = "Hatger1"
        Public Shared ReadOnly Property nextDirekAyirma As String = "nextDirekAyirma"
        Public Shared ReadOnly Property TrNo As String = "TrNo"
    End Class
End Namespace
