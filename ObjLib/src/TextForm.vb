''' <summary>
''' Class declared with no members, so it adds nothing here.
''' </summary>
Public Class TextForm
End Class
