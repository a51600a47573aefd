' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class Translations
    Public NotInheritable Class CurrentLanguage
        Public Shared ReadOnly Property MultiValue As String = "MultiValue"
    End Class
End Class
