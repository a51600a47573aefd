''' <summary>
''' One element of a line type: type 1 a dash (length, negative for a gap), type 2 a text or
''' shape (text, style, scale, rotation, offset); rt is the DXF rotation kind.
''' </summary>
Public Class CizgiTipiSegType
    Public type As Integer
    Public length As Double
    Public text As String = ""
    Public TextStyle As TextStylesInfo
    Public textstylehandle As String
    Public shapestyle As String
    Public scale As Double = 1
    Public rotation As Double
    Public rt As Integer
    Public offset As Vector
End Class
