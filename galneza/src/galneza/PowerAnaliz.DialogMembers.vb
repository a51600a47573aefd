Imports ObjLib

Namespace galneza
''' <summary>
''' The members the load-flow dialogs (tabedasform, DataForm, EnerjiForm) read on
''' edsClass.PowerFlowObj, each under the name its caller uses, over what the solver keeps.
''' </summary>
Partial Public Class PowerAnaliz

    ''' <summary>Runs the load flow for the period: PowerSolve, hour by hour.</summary>
    Public Sub PowerFlowEasy(ByVal fromDate As Date, ByVal toDate As Date)
        PowerSolve(fromDate, toDate)
    End Sub

    ''' <summary>
    ''' The loss report the solver writes each hour into (MinMaxV, LineLoss, TrLoss); DataForm sizes
    ''' it for the period under one name and the charts read it under the other.
    ''' </summary>
    Public Property LossRaporTR As LossReport
        Get
            Return LossReport
        End Get
        Set(ByVal value As LossReport)
            LossReport = value
        End Set
    End Property
    Public Property hattaOlusacakKayipNoktalari As LossReport
        Get
            Return LossReport
        End Get
        Set(ByVal value As LossReport)
            LossReport = value
        End Set
    End Property

    ''' <summary>The transformers whose losses Yukakisi_trafo adds (DataForm fills the list).</summary>
    Public ReadOnly Property trafolar As List(Of BlockInsert)
        Get
            If Trafolistesi Is Nothing Then Trafolistesi = New List(Of BlockInsert)
            Return Trafolistesi
        End Get
    End Property

    ''' <summary>The number of buses of the solved network (Buss is 1-based).</summary>
    Public ReadOnly Property Nbus As Integer
        Get
            If Buss Is Nothing Then Return 0
            Return Buss.Count - 1
        End Get
    End Property

    ''' <summary>The nominal bus voltage of the run, kV.</summary>
    Public ReadOnly Property nominalvoltage As Double
        Get
            Return Vbase
        End Get
    End Property

    ''' <summary>The block names of the transformers of the run, for the report heading.</summary>
    Public ReadOnly Property TrStandartName As String
        Get
            Return String.Join(", ", trafolar.Select(Function(t) If(t.blok1 Is Nothing, t.BlockName, t.blok1.Name)))
        End Get
    End Property

    ''' <summary>The model of the system the results are written from: this solver.</summary>
    Public ReadOnly Property Modelsystem As PowerAnaliz
        Get
            Return Me
        End Get
    End Property

    ''' <summary>The load-flow report text the dialog shows.</summary>
    Public PowerFlowResultSTR As String = ""

    ''' <summary>
    ''' The result texts of the run that the report takes in: the flow table YukAkisi wrote for the
    ''' last solved hour.
    ''' </summary>
    Public ReadOnly Property Powerflowresult As List(Of String)
        Get
            Dim liste As New List(Of String)
            If YukAkisiText IsNot Nothing Then liste.Add(YukAkisiText)
            Return liste
        End Get
    End Property

    ''' <summary>Starts the report from the given text and returns the model its results come from.</summary>
    Public Function PowerflowResultsWriteTxt(ByVal metin As String) As PowerAnaliz
        PowerFlowResultSTR = metin
        Return Me
    End Function

    ''' <summary>Adds result i to the report text.</summary>
    Public Sub Appendtext(ByVal i As Integer)
        PowerFlowResultSTR &= Powerflowresult(i) & Environment.NewLine
    End Sub

    ''' <summary>
    ''' Draws the single-line diagram of the buses and lines of the run (the tables
    ''' NetworkPlanner.RunPowerFlowAnalysis handed over): OpenCase, under the names DataForm and
    ''' EnerjiForm call it by.
    ''' </summary>
    Public Sub tekHatDogruHesap(ByVal index As Integer)
        OpenCase(index)
    End Sub
    Public Sub DatatekHatKontrol(ByVal index As Integer)
        OpenCase(index)
    End Sub

End Class
End Namespace
