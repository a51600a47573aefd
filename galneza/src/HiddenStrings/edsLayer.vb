' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace App.Drawing
    Public NotInheritable Class edsLayer
        Public Shared ReadOnly Property direk_baglanti As String = "direk_baglanti"
        Public Shared ReadOnly Property direk_etiket As String = "direk_etiket"
        Public Shared ReadOnly Property direkler As String = "direkler"
        Public Shared ReadOnly Property enerjili_direk_baglanti As String = "enerjili_direk_baglanti"
        Public Shared ReadOnly Property enerjili_direkler As String = "enerjili_direkler"
        Public Shared ReadOnly Property kesilecek_alanlar As String = "kesilecek_alanlar"
    End Class
End Namespace
