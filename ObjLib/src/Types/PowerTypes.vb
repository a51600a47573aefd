''' <summary>
''' Load-flow bus types, numbered as in the IEEE common data format (0 load, 2 generator, 3 swing).
''' </summary>
Public Enum BusType
    LoadBus = 0
    PVBus = 2
    RefBus = 3
    Slack = RefBus
End Enum

''' <summary>
''' A cabinet of the planned network (NetworkPlanner.Cabinets).
''' </summary>
Public Class cbsKabin
End Class
