''' <summary>
''' Boundary path kinds as distinct powers of two, combinable with Or; Default, 0, sets no bit.
''' </summary>
Public Enum HatchBoundaryPathTypeFlag
    [Default] = 0
    External = 1
    Polyline = 2
    Derived = 4
    Textbox = 8
    Outermost = 16
End Enum
