''' <summary>
''' A table cell of TableObj; colours are RGB in 0..1 as vectors.
''' </summary>
Public Class CellStructure
    Public Text As String
    Public Font As String
    Public FontSize As Integer
    Public FontColor As Vector
    Public BackColor As Vector
    Public BorderColor As Vector
    Public Border As CellBorders
End Class

Public Structure CellBorders
    Public Top As Boolean
    Public Left As Boolean
    Public right As Boolean
    Public bottom As Boolean
End Structure
