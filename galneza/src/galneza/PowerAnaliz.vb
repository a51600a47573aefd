Namespace galneza
Partial Public Class PowerAnaliz

    ''' <summary>
    ''' Nothing until assigned; check before use.
    ''' </summary>
    Public Shared LossReport As ObjLib.LossReport = Nothing


    Public Shared Nodeler As List(Of ObjLib.PlanlamaNodes)
    Public Shared TrafoYukProfili As Dictionary(Of String, ObjLib.YukProfili)
    Public Shared AnalizorYukProfili As Dictionary(Of String, ObjLib.YukProfili)

    ''' <summary>
    ''' Shared fields, so one feeder and date range apply to every PowerAnaliz instance at once;
    ''' setting them anywhere changes them for all.
    ''' </summary>
    Public Shared Date1 As Date
    Public Shared Date2 As Date
    Public Shared FiderID As Integer
    Public Shared analizorid As Integer
    Public Trafolistesi As List(Of ObjLib.BlockInsert)




    Public nodeCount As Object
    Public Buss() As BusYapi
    Public Trafo() As TrafoYapi
    Public Ybus() As Numerics.Complex
    Public PowerLine() As LineYapi
    Public solvedIterationNo As Integer
    ''' <summary>
    ''' The largest power mismatch, MVA, at which the Newton-Raphson iteration stops. Nothing in the
    ''' repository sets it, and at 0 the iteration never runs; 0.0001 is a usual tolerance.
    ''' </summary>
    Public PowerMisMachFactor As Double = 0.0001

    Private LineLabels(,) As String
    Private SourceMatrix(,) As Double
    Private ResultMatrix(,) As Double
    Private AdmittanceBlock(,) As Double
    Private TempVector() As Double
    Public LoadFlowS(,) As Numerics.Complex

    Public AnimasyonLines(,) As ObjLib.Entity
    Public AnimasyonGen_Loads As ArrayList
    Public animasyonLoadOtele() As Double
    Public AnimasyonYon(,) As Boolean
    Public AnimasyonOtele(,) As Double
    Public YukAkisiText As String

    ' Datalayer için
    Public Busdata333(,) As String
    Public LineData333(,) As Double
    Public BusCoord333(,) As Double
    ''' <summary>The transformer table (Bus1, Bus2, R, X in columns 1 to 4); empty until one is handed in.</summary>
    Public TrafoData333(,) As Double = New Double(-1, 4) {}

    ''' <summary>
    ''' Shared as well, so changing a base value affects every instance.
    ''' </summary>
    Public Shared Vbase As Double = 36
    Public Shared sbase As Double = 1 'MVA

    Public PowerAnalizCancelled As Boolean

End Class
End Namespace
