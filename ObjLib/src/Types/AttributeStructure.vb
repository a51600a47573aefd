''' <summary>
''' An attribute definition of the document (Ver1AttributeYapi is its file record).
''' </summary>
Public Class AttributeStructure
    Public Type As Integer
    Public TypeValue As System.Type
    Public InsertPt As Vector
    Public Name As String
    Public DefaultValue As String
    Public Promt As String
    Public TextStyle As TextStylesInfo
    Public TextJustification As Integer
    Public TextHeight As Double
    Public TextRotation As Double
    Public WidtFactor As Double = 1
    Public Invisible As Boolean
    Public Verify As Boolean
    Public Lock As Boolean
    Public Constant As Boolean
    Public ID As Integer
End Class

''' <summary>
''' An attribute value on an entity. A value type: callers copy it out of Entity.Attributes, change
''' it and store it back.
''' </summary>
Public Structure AttributeStructureShort
    Public Name As String
    Public DefaultValue As Object
    Public Promt As String
    Public InsertPt As Vector
    Public Type As Integer
    Public TypeValue As System.Type
End Structure
