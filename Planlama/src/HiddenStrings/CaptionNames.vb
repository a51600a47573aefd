' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace Planlama
    Public NotInheritable Class CaptionNames
        Public Shared ReadOnly Property CurrentDwgPath As String = "CurrentDwgPath"
        Public Shared ReadOnly Property NoDefaultF As String = "NoDefaultF"
        Public Shared ReadOnly Property StartPathMP As String = "StartPathMP"
    End Class
End Namespace
