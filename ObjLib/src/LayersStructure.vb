''' <summary>
''' A layer's Name, Integer color and line type, Lineweight, IsShowScale, and frozen, locked,
''' visible, plot and transparency flags.
''' </summary>
Public Structure LayersStructure
    Dim color As Integer
    Dim isFrozen As Boolean
    Dim IsLocked As Boolean
    Dim IsVisible As Boolean
    Dim LineType As Integer
    Dim Lineweight As Double
    Dim Plot As Boolean
    Dim Transparency As Boolean
    Dim Name As String
    Dim IsShowScale As Double
End Structure
