''' <summary>
''' Record of a ZeminSembolTip point set: the full constructor fills ID, type, label and points,
''' while Kot, h, v, aci and PolylineEnt are set by callers.
''' </summary>
Public Class MapEngel

    Public ID As Integer
    Public Type As ZeminSembolTip

    Public label As String
    Public Kot As Double
    Public h As Double
    Public v As Double
    Public aci As Double
    Public ptler As List(Of Vector)
    Public PolylineEnt As PolyLineObj

    Public Sub New()

    End Sub

    Public Sub New(_ID As Integer, _type As ZeminSembolTip, _label As String, _ptler As List(Of Vector))
        Me.ID = _ID
        Me.Type = _type
        Me.label = _label
        Me.ptler = _ptler
    End Sub
End Class
