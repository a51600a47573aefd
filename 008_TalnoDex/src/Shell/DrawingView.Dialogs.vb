''' <summary>The view members that ObjLib's dialogs call.</summary>
Partial Public Class DrawingView

    ''' <summary>The layers the view shows (LineWeightForm walks their entities).</summary>
    Public ReadOnly Property BHsLayers As IEnumerable(Of Layers)
        Get
            Return Document.Layers.Values
        End Get
    End Property

    ''' <summary>The drawing surface (PointStylesForm: Cv.Page.Size).</summary>
    Public ReadOnly Property Page As DrawingView
        Get
            Return Me
        End Get
    End Property

    ''' <summary>The view's geographic display options (the property window reads ShowGeoInfo for lengths).</summary>
    Public ReadOnly Property GeoOptions As DrawingView
        Get
            Return Me
        End Get
    End Property
    ''' <summary>Whether lengths are shown as distances on the earth (through the map's geo reference).</summary>
    Public ShowGeoInfo As Boolean

End Class
