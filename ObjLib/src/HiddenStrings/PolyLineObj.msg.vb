' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Partial Public Class PolyLineObj
    Private Shared Function msg(key As String) As String
        Return key
    End Function
End Class
