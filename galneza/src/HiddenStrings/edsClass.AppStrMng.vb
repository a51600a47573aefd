' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace galneza
    Partial Public Class edsClass
        Public Shared ReadOnly Property olTablostr As String = "olTablostr"
        Public Shared ReadOnly Property STR_FIDER As String = "STR_FIDER"
        Public Shared ReadOnly Property STR_TRAFO As String = "STR_TRAFO"
        Public NotInheritable Class AppStrMng
            Public Shared Function GetString(n As Integer) As String
                Return n.ToString()
            End Function
        End Class
    End Class
End Namespace
