''' <summary>
''' Supplies one fixed tab-control palette by overriding eight color properties of
''' Vs2010TabControlColorTable. Each getter builds a new Color from constant RGB values, so the
''' palette never changes at run time. All three selected-header gradient stops are black, so a
''' selected header comes out solid black. Hovering headers get a two-tone gradient and their own
''' border color, separate from the control's main border and background.
''' </summary>
Public Class Vs2010DefaultTabControlColorTable
    Inherits Vs2010TabControlColorTable

    Public Overrides ReadOnly Property Background As Color
        Get
            Return Color.FromArgb(228, 228, 228)
        End Get
    End Property

    Public Overrides ReadOnly Property Border As Color
        Get
            Return Color.FromArgb(255, 236, 181)
        End Get
    End Property

    Public Overrides ReadOnly Property HoveringHeaderGradientBottom As Color
        Get
            Return Color.FromArgb(53, 73, 106)
        End Get
    End Property

    Public Overrides ReadOnly Property HoveringHeaderGradientTop As Color
        Get
            Return Color.FromArgb(111, 119, 118)
        End Get
    End Property

    Public Overrides ReadOnly Property SelectedHeaderGradientBottom As Color
        Get
            Return Color.FromArgb(0, 0, 0)
        End Get
    End Property

    Public Overrides ReadOnly Property SelectedHeaderGradientMiddle As Color
        Get
            Return Color.FromArgb(0, 0, 0)
        End Get
    End Property

    Public Overrides ReadOnly Property SelectedHeaderGradientTop As Color
        Get
            Return Color.FromArgb(0, 0, 0)
        End Get
    End Property

    Public Overrides ReadOnly Property HoveringHeaderBorder As Color
        Get
            Return Color.FromArgb(155, 167, 183)
        End Get
    End Property
End Class
