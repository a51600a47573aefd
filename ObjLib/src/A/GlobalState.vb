' Declares four module-level integers and one shared object instance, with no behavior.
Imports ObjLib
Namespace Global.A
Module GlobalState
    Public Value1 As Integer
    Public Value2 As Integer
    Public Value3 As Integer
    Public Value4 As Integer
    Public SyncRoot As Object = New Object
End Module
End Namespace
