''' <summary>
''' Wraps a PointEnt and copies its TypeAlt into Tip; ID and utmCoord are set by callers.
''' </summary>
Public Class MapNokta
    Public NoktaEnt As PointEnt
    Public Tip As enhNoktaTip
    Public ID As Integer

    Public utmCoord As Vector

    Public Sub New()

    End Sub

    Public Sub New(_NoktaEnt As PointEnt)
        Me.NoktaEnt = _NoktaEnt
        Me.Tip = _NoktaEnt.TypeAlt
    End Sub
End Class
