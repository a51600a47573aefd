' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace App.Symbols
    Partial Module EntityExporter
        Public NotInheritable Class gg
            Public Shared ReadOnly Property FW As String = "FW"
            Public Shared ReadOnly Property FY As String = "FY"
            Public Shared ReadOnly Property GV1 As String = "GV1"
        End Class
    End Module
End Namespace
