''' <summary>
''' Three small enums; LinearUnitType starts at 1, so its default 0 names no member.
''' </summary>
Public Enum LinearUnitType
    Scientific = 1
    [Decimal] = 2
    Engineering = 3
    Architectural = 4
    Fractional = 5
    WindowsDesktop = 6
End Enum
Public Enum FilletModeStr
    trim = 0
    trimNo = 1
    PolyLine = 2
End Enum
Public Enum FractionFormatType
    Horizontal = 0
    Diagonal = 1
    NotStacked = 2
End Enum
