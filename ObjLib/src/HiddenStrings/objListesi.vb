' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class objListesi
    Public Shared ReadOnly Property DuzCizgi As String = "DuzCizgi"
End Class
