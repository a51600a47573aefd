' Placeholder constants: a key or text whose value is not in the repository holds its own name; a value that the
' name spells or the use fixes is noted beside it.
Namespace galneza
Partial Public Class Formiletken
    Private Const donusturucuS1 As String = "donusturucuS1"
    Private Const donusturucuS2 As String = "donusturucuS2"
    Private Const donusturucuS3 As String = "donusturucuS3"
    Private Const donusturucuS7 As String = "donusturucuS7"
End Class
End Namespace
