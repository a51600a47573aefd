' Hatch records: a typed two-point segment, a named pattern that gathers its items in a
' Collection, and the angle, x, y, dx, dy and dashes fields of one pattern line.
#Region "Hatch_Parcalar"

Public Structure HatcPt
    Dim Type As Integer
    Dim x1 As Double
    Dim y1 As Double
    Dim z1 As Double
    Dim x2 As Double
    Dim y2 As Double
    Dim z2 As Double
End Structure
Public Structure HatcDefinitionStructure
    Dim PatternName As String
    Dim PatternItems As Collection
End Structure
Public Structure HatcDefinitionDetailStructure
    Dim angle As Double
    Dim x As Double
    Dim y As Double
    Dim dx As Double
    Dim dy As Double
    Dim dashes() As Double
End Structure
#End Region
