''' <summary>
''' Groups an ID, a list of integer point IDs and a PolyLineObj; the full constructor sets all
''' three.
''' </summary>
Public Class MapGuzergah
    Public ID As Integer

    Public myPtIDs As List(Of Integer)

    Public PolylineObj As PolyLineObj

    Public Sub New()

    End Sub

    Public Sub New(_ID As Integer, _myPtIDs As List(Of Integer), _polylineObj As PolyLineObj)
        Me.ID = _ID
        Me.myPtIDs = _myPtIDs
        Me.PolylineObj = _polylineObj
    End Sub
End Class
