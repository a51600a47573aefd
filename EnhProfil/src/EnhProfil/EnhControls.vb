' Declares a public class that has no fields, methods or state.
Namespace EnhProfil
Public Class EnhControls

End Class
End Namespace
