' Holds class-wide shared state: two string-keyed tables of number arrays, one number and one
' text.
Namespace Planlama
Partial Public Class Direk_travers_tipleri

    ''' <summary>
    ''' Both tables start as Nothing until other code assigns them.
    ''' </summary>
    Private Shared ColumnValues, ComponentValues As Dictionary(Of String, Double())
    Private Shared ConstantValue As Double
    Private Shared ScriptText As String

End Class
End Namespace
