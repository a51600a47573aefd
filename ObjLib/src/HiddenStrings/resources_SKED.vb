' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace Global.DRADETO.Global_
    ''' <summary>
    ''' The Global prefix roots this namespace at the top level, so the full name is
    ''' DRADETO.Global_.resources_SKED whatever the project's root namespace is.
    ''' </summary>
    Public NotInheritable Class resources_SKED
        ''' <summary>
        ''' Though named like methods, these are shared read-only properties taking no argument; the
        ''' numbers skip many values, such as 11 to 18, so each key must be named rather than built
        ''' from an index.
        ''' </summary>
        Public Shared ReadOnly Property GetStringDx10 As String = "GetStringDx10"
        Public Shared ReadOnly Property GetStringDx19 As String = "GetStringDx19"
        Public Shared ReadOnly Property GetStringDx21 As String = "GetStringDx21"
        Public Shared ReadOnly Property GetStringDx29 As String = "GetStringDx29"
        Public Shared ReadOnly Property GetStringDx34 As String = "GetStringDx34"
        Public Shared ReadOnly Property GetStringDx39 As String = "GetStringDx39"
        Public Shared ReadOnly Property GetStringDx40 As String = "GetStringDx40"
        Public Shared ReadOnly Property GetStringDx41 As String = "GetStringDx41"
        Public Shared ReadOnly Property GetStringDx42 As String = "GetStringDx42"
        Public Shared ReadOnly Property GetStringDx43 As String = "GetStringDx43"
        Public Shared ReadOnly Property GetStringDx44 As String = "GetStringDx44"
        Public Shared ReadOnly Property GetStringDx45 As String = "GetStringDx45"
    End Class
End Namespace
