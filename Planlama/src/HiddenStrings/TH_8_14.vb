' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace Planlama
    Public NotInheritable Class TH_8_14
        Public Shared ReadOnly Property Yildiz_Cebri_Siyah As String = "Yildiz_Cebri_Siyah"
    End Class
End Namespace
