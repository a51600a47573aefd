''' <summary>
''' Holds screen and view settings as properties, grouped by Category and DisplayName attributes for
''' a property browser. ShowLineWeight pushes each new value into Class1.ActiveDoc1 and redraws it.
''' The view properties only store their values, keeping full precision and reporting them rounded
''' to four decimals.
''' </summary>
Public Class NoSelectionClass
    Private Me_SL As Boolean
    <System.ComponentModel.Category("Screen Setting")> Public Property ShowLineWeight() As Boolean
        Get

            Return Me_SL
        End Get
        Set(ByVal value As Boolean)
            ' Setting this requires Class1.ActiveDoc1 to exist, because the setter dereferences it
            ' without a check.
            Me_SL = value
            Class1.ActiveDoc1.ll = value
            Class1.ActiveDoc1.Refresh(False)
            Class1.ActiveDoc1.qu()
        End Set
    End Property
    Public Type As Integer = 0
    ''' <summary>
    ''' These start as an inverted box, with every Min coordinate above every Max, so the first
    ''' point folded in by minimum and maximum sets both bounds.
    ''' </summary>
    Public DrawingAreaMin As New Vector(1E+08, 1E+08, 1E+08)
    Public DrawingAreaMax As New Vector(-1E+08, -1E+08, -1E+08)

#Region "View Point"
    Private Cc As Vector
    Private Hh As Double
    Private Ww As Double
    Private Sc As Double
    <System.ComponentModel.DisplayName("Center X"), System.ComponentModel.Category("View")> Public Property CenterX() As Double
        Get
            ' For example, a stored 1.23456 reads back as 1.2346, while the setter keeps the
            ' unrounded value.
            Return Math.Round(Cc.X, 4)
        End Get
        Set(ByVal value As Double)
            Cc.X = value
        End Set
    End Property
    <System.ComponentModel.DisplayName("Center Y"), System.ComponentModel.Category("View")> Public Property CenterY() As Double
        Get
            Return Math.Round(Cc.Y, 4)
        End Get
        Set(ByVal value As Double)
            Cc.Y = value
        End Set
    End Property
    <System.ComponentModel.DisplayName("Center Z"), System.ComponentModel.Category("View")> Public Property CenterZ() As Double
        Get
            Return Math.Round(Cc.Z, 4)
        End Get
        Set(ByVal value As Double)
            Cc.Z = value
        End Set
    End Property
    <System.ComponentModel.DisplayName("Width"), System.ComponentModel.Category("View")> Public Property Width() As Double
        Get
            Return Math.Round(Ww, 4)
        End Get
        Set(ByVal value As Double)
            Ww = value
        End Set
    End Property
    <System.ComponentModel.DisplayName("Height"), System.ComponentModel.Category("View")> Public Property Height() As Double
        Get
            Return Math.Round(Hh, 4)
        End Get
        Set(ByVal value As Double)
            Hh = value
        End Set
    End Property
    <System.ComponentModel.DisplayName("Scale"), System.ComponentModel.Category("View")> Public Property Scale() As Double
        Get
            Return Math.Round(Sc, 4)
        End Get
        Set(ByVal value As Double)
            Sc = value
        End Set
    End Property
#End Region
End Class
