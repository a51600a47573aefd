''' <summary>
''' Height, width, alignment and text; an unset Aligment is 0, which names no MTextAttachmentPoint.
''' </summary>
Public Structure MTextSatirBilgi
    Dim Height As Double
    Dim Width As Double
    Dim Aligment As MTextAttachmentPoint
    Dim Text As String
End Structure
