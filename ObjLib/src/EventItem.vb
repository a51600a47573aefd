''' <summary>
''' Carries one undo or redo entry: its UndoRedoEvent kind, the object's type, layer and IntPtr id,
''' up to two changed objects, two points, two angles, a radius and three index numbers.
''' </summary>
Public Structure EventItem
    'eventType
    Public EventType As UndoRedoEvent
    Public ObjeType As Integer

    Public ObjeLayer As String
    Public ObjeID As IntPtr
    Public DegisenObje As Object
    Public DegisenObje2 As Object
    Public RefPt As Vector
    Public RefPt2 As Vector


    Public Angle As Double
    Public Angle2 As Double
    Public Radius As Double


    Public GripNo As Integer
    Public No As Integer
    Public index As Integer

End Structure
