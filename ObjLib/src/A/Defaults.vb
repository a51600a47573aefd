' Holds a set of combinable option bits and a shared default of 34, which is IB Or DT.
Imports ObjLib
Namespace Global.A
Friend Module Defaults
    <Flags()> Public Enum OptionFlags
        IA = 1
        IB = 2
        PA = 4
        PB = 8
        OD = 16
        DT = 32
    End Enum
    Public CurrentOptions As OptionFlags = OptionFlags.IB Or OptionFlags.DT
End Module
End Namespace
