' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace App.Drawing
    ''' <summary>
    ''' Every property is a shared read-only string set once by its initializer, and nothing here
    ''' changes it afterwards, so callers can use these values as fixed keys.
    ''' </summary>
    Public NotInheritable Class sin_styles
        Public Shared ReadOnly Property actions As String = "actions"
        Public Shared ReadOnly Property derece As String = "derece"
        Public Shared ReadOnly Property direkdurumu As String = "direkdurumu"
        Public Shared ReadOnly Property eqsign As String = "eqsign"
        Public Shared ReadOnly Property facesinfot As String = "facesinfot"
        Public Shared ReadOnly Property faz As String = "faz"
        Public Shared ReadOnly Property flatreal As String = "flatreal"
        Public Shared ReadOnly Property foto As String = "foto"
        Public Shared ReadOnly Property highphase As String = "highphase"
        Public Shared ReadOnly Property malzeme As String = "malzeme"
        Public Shared ReadOnly Property modul As String = "modul"
        Public Shared ReadOnly Property mt As String = "mt"
        ''' <summary>
        ''' Each value keeps the casing of its name, so Phase differs from a lowercase phase under
        ''' an ordinal comparison.
        ''' </summary>
        Public Shared ReadOnly Property Phase As String = "Phase"
        Public Shared ReadOnly Property real_height As String = "real_height"
        Public Shared ReadOnly Property rowsinfo As String = "rowsinfo"
        Public Shared ReadOnly Property slope As String = "slope"
        ''' <summary>
        ''' Style, like Phase, starts with a capital letter, while most other values here are
        ''' lowercase.
        ''' </summary>
        Public Shared ReadOnly Property Style As String = "Style"
        Public Shared ReadOnly Property toSplit As String = "toSplit"
        Public Shared ReadOnly Property unit As String = "unit"
        Public Shared ReadOnly Property uzunlukzufak As String = "uzunlukzufak"
    End Class
End Namespace
