' Attachment points numbered 1 to 9 row by row from top left, two line-spacing styles, and
' LossReport's four Vector arrays.
#Region "yeni enums"

Public Enum MTextAttachmentPoint
    TopLeft = 1
    TopCenter = 2
    TopRight = 3
    MiddleLeft = 4
    MiddleCenter = 5
    MiddleRight = 6
    BottomLeft = 7
    BottomCenter = 8
    BottomRight = 9
End Enum
Public Enum MTextLineSpacingStyle
    AtLeast = 1
    Exact = 2
End Enum
#End Region
#Region "etest"


Public Structure LossReport
    Dim AnalizorPower() As Vector
    Dim LineLoss() As Vector
    Dim TrLoss() As Vector
    Dim MinMaxV() As Vector
End Structure
#End Region
