' Placeholder constants: a key or text whose value is not in the repository holds its own name; a value that the
' name spells or the use fixes is noted beside it.
Namespace App.Drawing
Partial Module CableCalculator
    Private Const EMPTY_STRING As String = "" ' the empty string
End Module
End Namespace
