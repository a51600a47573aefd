''' <summary>
''' Elements is Nothing until assigned, and a copy of the structure shares the same Elements array.
''' </summary>
Public Structure MultilineStructure
    Public Name As String
    Public Scale As Double
    Public Justification As Integer
    Public Caps_Line_Start As Boolean
    Public Caps_Line_End As Boolean
    Public Caps_Arc_Start As Boolean
    Public Caps_Arc_End As Boolean
    Public DisplayJoints As Boolean

    Public Elements() As MultiLineElement
    Public id As Integer
    Public handle As String
End Structure
Public Structure MultiLineElement
    Public offset As Double ' determines the distance from the center of the multiline where the element will be drawn
    Public Color As AciColor
    Public LineType As CizgiTipi
End Structure
