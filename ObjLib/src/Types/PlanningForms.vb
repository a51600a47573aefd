''' <summary>
''' Dialogs that Planlama and EnhProfil create and show; none of their callers uses a member of its
''' own, so each is an empty dialog.
''' </summary>
Public Class FormTalep
    Inherits Form
End Class

Public Class FormSettings
    Inherits Form
End Class

Public Class FormTemplateletken
    Inherits Form
End Class

Public Class DirekProperties
    Inherits Form
End Class

Public Class BetonDirekTeknikCizim
End Class
