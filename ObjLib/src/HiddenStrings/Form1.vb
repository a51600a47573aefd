' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class Form1
    Public NotInheritable Class RM
        Public Shared Function GetString(key As String) As String
            Return key
        End Function
    End Class
End Class
