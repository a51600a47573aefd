' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Partial Public Class Enhsablon
    Public Shared ReadOnly Property dK As String = "dK"
    Public Shared ReadOnly Property Pk As String = "Pk"
    Public Shared ReadOnly Property qa As String = "qa"
    Public Shared ReadOnly Property qA1 As String = "qA1"
    Public Shared ReadOnly Property qb As String = "qb"
    Public Shared ReadOnly Property qB1 As String = "qB1"
    Public Shared ReadOnly Property sJ As String = "sJ"
End Class
