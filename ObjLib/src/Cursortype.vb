''' <summary>
''' FilletSecilenObj pairs a picked Vector with its Entity and an Integer segment index, while
''' DrawType gives each mode in its list an explicit integer code; the two types do not refer to
''' each other.
''' </summary>
Public Structure FilletSecilenObj
    Dim PickPoint As Vector
    Dim SelectedObject As Entity
    Dim YakinSegment As Integer
End Structure
''' <summary>
''' Every member has an explicit value, so reordering lines changes no code, and casting an Integer
''' to DrawType is not checked against this list.
''' </summary>
Public Enum DrawType
    Line = 1
    Rectangle = 2
    Polyline = 3
    Circle = 4
    Point = 5
    Arc = 6
    TextBitir = 7
    Insert = 9
    Table = 11
    solid3d = 12
    PolySolid = 13
    Face = 15
    draw3d = 16
    Leader = 18
    Dimention = 19

    Extrude = 30
    Extruderegion = 31
    Move3d = 33
    SCALE3d = 34
    Insetregion = 35
    ROTATE3d = 36
    CIRCLE3P = 40
    CIRCLECD = 41
    CIRCLE2P = 42
    REVOLVE = 43
    SWEEP = 44
    Ellipse = 133
    Image = 140
    BlockPickPoint = 200
    Block = 201
    ''' <summary>
    ''' Multiline and Mline both equal 300, so a stored 300 matches either name and ToString may
    ''' return either one.
    ''' </summary>
    Multiline = 300
    Mline = 300
    Spline = 301
    PENCERE = 610
    KAPI = 611
    Move = 1500
    Rotate = 1501
    Copy = 1502
    Mirror = 1503

    Stretch = 1504
    Scale = 1505
    Array = 1506
    Offset = 1507
    trim = 1508
    fillet = 1509

    chamfer = 1510
    SELECTLAYER = 1511
    extent = 1512
    join = 1513
    Explode = 1515
    match = 1520
    SelectObjblock = 1522
    [Erase] = 1523
    layoff = 1524
    laylck = 1525
    layulk = 1526
    layiso = 1527
    layfrz = 1528
    laymcur = 1529
    laymch = 1530
    Hatch = 1600
    fhatchOrigin = 1601
    hatchBoundary = 1602

    FindDimRadius = 1609
    FindDimDia = 1610
    FindDimLines = 1611
    [Text] = 2020
    attribute = 2021
    MText = 2022
    TextEdit = 2023
    MTextEdit = 2024
    AttributeEdiy = 2035

    measureArea = 2090
    measureDist = 2091
    measureRadius = 2092
    measureAngle = 2093
    mapinsert = 6001
    printerPickPoint = 9001
    MoveGrip = 15001
    ''' <summary>
    ''' ENHpoints, the two mapwgs84 members and GoruntuAktarma hold 98430 to 98433, the largest
    ''' codes, even though they are listed apart.
    ''' </summary>
    ENHpoints = 98430

    mapwgs84toscreen = 98431
    mapwgs84toscreenRect = 98432

    trimRect = 15081
    CIRCLE_TTT = 15082
    CIRCLE_TTR = 15083
    mapgetpoint = 20001
    mapmarkeryap = 20002
    mapgetStartPoint = 20003
    mapgetgetDestpoint = 20004

    selectsimilar = 40001
    deselectsimilar = 40002
    PlanlamaKanalPick = 40003
    EdsVectorPickPoint = 40004

    EdsCommandAgTekHat = 50000
    ElevationPickPoint = 50001
    NumaralandirPickPoint = 50002
    EdsCommandOgTekHat = 50003
    EdsCommandBoxTekHat = 50004
    ''' <summary>
    ''' Z is the only member equal to 0, so an unset DrawType field reads as Z.
    ''' </summary>
    Z = 0
    GoruntuAktarma = 98433
End Enum
