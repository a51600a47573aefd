Imports ObjLib
Imports galneza
Namespace galneza

''' <summary>
''' Dim fields in a Structure are Public, and assignment copies the whole value.
''' </summary>
Public Structure KabloKesitBilgisi
    Dim iletken As String
    Dim Trifaze As Boolean
    Dim MaxAkim As Double
    Dim Direnc As Double
    Dim Reactance As Double
End Structure
''' <summary>
''' Bir yerin besleme noktasını gösteren yapı
''' </summary>
Public Structure BeslemeNoktasi
    ''' <summary>
    ''' Beslemeyi sağlayan node ve bilgileri
    ''' </summary>
    Dim Node As PlanlamaNodes
    ''' <summary>
    ''' Fider ID, Geçici olarak doldurulmaktadır. Bu nedenle saklanmamalıdır.
    ''' </summary>
    Dim FiderID As IntPtr
    ''' <summary>
    ''' Kabin ID, Geçici olarak doldurulmaktadır. Bu nedenle saklanmamalıdır.
    ''' </summary>
    Dim KabinID As IntPtr
End Structure
Public Enum PlanlamaMerkezTip
    DM
    TM
End Enum
Public Enum PlanlamaGerilimTip
    V_380 = 0
    V_15 = 1
    ''' <summary>
    ''' Values are set explicitly and skip 2; changing them changes what stored or cast integers
    ''' mean.
    ''' </summary>
    V_36 = 3
End Enum

End Namespace
