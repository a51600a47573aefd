''' <summary>
''' Enumerations for dimension kinds, text attachment points and angle units. Default1 and
''' Decimal_degrees are second names that share the values of None and DecimalDegrees.
''' </summary>
Public Enum DimensionType
    Linear = 0
    Aligned = 1
    Angular = 2
    Diameter = 3
    Radius = 4
    Angular3Point = 5
    Ordinate = 6
End Enum

Public Enum AttachmentPointStyle
    [None] = 0
    TopLeft = 1
    TopCenter = 2
    TopRight = 3
    MiddleLeft = 4
    MiddleCenter = 5
    MiddleRight = 6
    BottomLeft = 7
    BottomCenter = 8
    BottomRight = 9
    Default1 = [None]
End Enum

Public Enum AngleUnitType
    DecimalDegrees = 0
    Decimal_degrees = DecimalDegrees
End Enum
