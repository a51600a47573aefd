''' <summary>
''' Numeric codes used across the drawing code. Sections holds section numbers that are not
''' contiguous, so values such as 6 or 24 name no section. ColorType gives the two special colour
''' indexes, 0 for ByBlock and 256 for ByLayer, as in ACI. The remaining enums name map sources,
''' viewports, undo/redo event kinds, the closed-polyline flag (IsClosed is a second name for
''' Closed) and option sets for SondajTipi, block scaling, leaders and the negative ZeminSvgTip
''' codes.
''' </summary>
Public Enum Sections
    PAGES = 4
    TEXTSTYLES = 5
    LINETYPES = 10
    MULTILINESTYLE = 11
    IMAGESTYLE = 12
    DIMENSIONSTYLES = 13
    BLOCKS = 14
    ATTRIBUTES = 15
    LAYERS = 20
    TEXTURE = 21
    IMAG_LINK = 22
    HEADER = 23
    LAYERS2 = 25
    ENTITIES = 100
End Enum

Public Enum ColorType
    ByBlock = 0
    ByLayer = 256
End Enum

Public Enum satelliteMapType
    GoogleHybird = 0
    GoogleMap = 1
    GoogleSatellite = 2
    GoogleTerrain = 3
    OpenCycle = 4
    OpenMap = 5
    stamenTerrain = 6
    stamenWaterCule = 7
End Enum

Public Enum ViewPortName
    Base = 0
    Top = 1
    Left = 2
    Perspective = 3
End Enum

Public Enum UndoRedoEvent
    Yeni = 0
    StartPt = 1
    EndPt = 2
    Tasi = 3
    Sil = 4
    Dondur = 5
    Olcekle = 6
    Aynala = 7
End Enum

<Flags()>
Public Enum PolylineFlag
    Closed = 1
    IsClosed = Closed
End Enum

Public Enum Nokta_sembol_tipi
    None
End Enum

Public Enum SondajTipi
    NORMAL = 0
    SK = 1
    SM = 2
    SO = 3
    SN = 4
    KOORDİNAT = 5
End Enum

Public Enum DynamicBlockScaleMode
    ActiveSize = 0
    InsertionEngage = 1
    InsertionEngage2 = 2
    StandartScale = 3
    TextEngage = 4
    TextHeight = 5
    ZeroSize = 6
    ZeroSize2 = 7
End Enum

Public Enum LeaderTypeAlternatives
    Normal = 0
    coordvertical = 1
    coordverticalpdms = 2
    DIMVERTICAL = 3
    dimhorizontal = 4
End Enum

Public Enum ZeminSvgTip
    start = -100
    some = -101
    pick = -102
    cross = -103
    finishcircle = -104
End Enum
