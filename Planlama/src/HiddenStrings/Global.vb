' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace Planlama
    Public NotInheritable Class [Global]
        Public Shared ReadOnly Property addLayer As String = "addLayer"
        Public Shared ReadOnly Property DerinlikKodu As String = "DerinlikKodu"
        Public Shared ReadOnly Property GenislikKodu As String = "GenislikKodu"
        Public Shared ReadOnly Property hafriyatKodu As String = "hafriyatKodu"
        Public Shared ReadOnly Property KanalKodu As String = "KanalKodu"
        Public Shared ReadOnly Property zeminKodu As String = "zeminKodu"
    End Class
End Namespace
