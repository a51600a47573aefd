' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace Planlama
    Public NotInheritable Class Kablo_Demeti_ag
        Public Shared ReadOnly Property PVC_tabanca_dügme As String = "PVC_tabanca_dügme"
        Public Shared ReadOnly Property Torba_Ekli_kablo_demet_tasiyicisi_300_mm As String = "Torba_Ekli_kablo_demet_tasiyicisi_300_mm"
    End Class
End Namespace
