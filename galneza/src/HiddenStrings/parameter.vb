' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace galneza
    Public NotInheritable Class parameter
        Public Shared ReadOnly Property str_AppName As String = "str_AppName"
        Public Shared ReadOnly Property str_FormName_UretimBirimi As String = "str_FormName_UretimBirimi"
        Public Shared ReadOnly Property Str_MySql_Connection As String = "Str_MySql_Connection"
    End Class
End Namespace
