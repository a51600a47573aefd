''' <summary>
''' The view as the overhead-line profile part reaches it: as the profile window (ENH_mdi) and as
''' the active view whose scales the conductor template is drawn with.
''' </summary>
Partial Public Class DrawingView

    ''' <summary>The view measures the profile's distances in metres: one unit of distance per metre.</summary>
    Public ReadOnly Property YatayCozunurluk As Double
        Get
            Return 1.0
        End Get
    End Property

    ''' <summary>The distance from the start of the line at the view's left edge.</summary>
    Public ReadOnly Property dY As Double
        Get
            If Document Is Nothing Then Return 0
            Return ScreenToWorld(Point.Empty).X
        End Get
    End Property

    ' The active profile's horizontal and vertical scales.
    Public ReadOnly Property Myscale_X As Double
        Get
            Return CType(Class1.ActiveMainform1, MainForm).EnhAyar.PX1
        End Get
    End Property
    Public ReadOnly Property Myscale_Y As Double
        Get
            Return CType(Class1.ActiveMainform1, MainForm).EnhAyar.Renk1
        End Get
    End Property

End Class
