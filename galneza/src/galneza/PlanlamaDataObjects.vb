' Classes that hold only fields and no behaviour: one with an ID, two coordinates, an integer kind
' and an energized flag; one with a voltage type and value; and one pairing a block insert with
' string identifiers.
Imports ObjLib
Namespace galneza
Public Class PlanlamaKesiciAyirici
   Public ID As Long
   Public UtmCoord As Vector
   Public WgsCoord As Vector
   Public Kesici_ayirici As Integer
   Public Enerjili As Boolean
End Class
Public Class PlanlamaBara
    Public ID As Long
    Public Gerilim As PlanlamaGerilimTip
    Public V As Double
    Public Enerjili As Boolean
End Class
Public Class dmler
    Public block As BlockInsert
    Public fiderid As String
    Public Code As String
    Public ID As String
End Class
End Namespace
