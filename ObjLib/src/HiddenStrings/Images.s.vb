' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Partial Class Images
    ''' <summary>
    ''' Nested in the partial Images class, so callers write Images.s.c44; each shared read-only
    ''' value is fixed at first use and equals its member's name.
    ''' </summary>
    Public NotInheritable Class s
        ''' <summary>
        ''' c1259 stands apart from the unbroken run c44 to c56, so these keys cannot be reached by
        ''' counting from one of them.
        ''' </summary>
        Public Shared ReadOnly Property c1259 As String = "c1259"
        Public Shared ReadOnly Property c44 As String = "c44"
        Public Shared ReadOnly Property c45 As String = "c45"
        Public Shared ReadOnly Property c46 As String = "c46"
        Public Shared ReadOnly Property c47 As String = "c47"
        Public Shared ReadOnly Property c48 As String = "c48"
        Public Shared ReadOnly Property c49 As String = "c49"
        Public Shared ReadOnly Property c50 As String = "c50"
        Public Shared ReadOnly Property c51 As String = "c51"
        Public Shared ReadOnly Property c52 As String = "c52"
        Public Shared ReadOnly Property c53 As String = "c53"
        Public Shared ReadOnly Property c54 As String = "c54"
        Public Shared ReadOnly Property c55 As String = "c55"
        Public Shared ReadOnly Property c56 As String = "c56"
    End Class
End Class
