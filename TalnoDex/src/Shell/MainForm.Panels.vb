''' <summary>
''' What a ribbon panel (ObjLib.CustomPanel) reads on the main window while it is pressed and dragged by
''' its background: where the current ribbon page lies on the screen, the ribbon tab control it reflows,
''' and the preview that shows where the panel will float or dock.
''' </summary>
Partial Public Class MainForm

    ''' <summary>
    ''' The screen point of the current ribbon page's corner: a panel's Left and Top plus these give its
    ''' place on the screen, which the drag compares with the cursor.
    ''' </summary>
    Public ReadOnly Property panelHareketX As Integer
        Get
            Return SeritSayfasiKosesi().X
        End Get
    End Property
    Public ReadOnly Property panelHareketY As Integer
        Get
            Return SeritSayfasiKosesi().Y
        End Get
    End Property
    Private Function SeritSayfasiKosesi() As Point
        Return If(CType(MainTab.SelectedTab, Control), MainTab).PointToScreen(Point.Empty)
    End Function

    ''' <summary>The ribbon tab control under the names the panel code reflows and reorders its page by.</summary>
    Public ReadOnly Property activetabpage As TabControl
        Get
            Return MainTab
        End Get
    End Property
    Public ReadOnly Property TabControl1 As TabControl
        Get
            Return MainTab
        End Get
    End Property

    ''' <summary>The drag preview: shown while a panel is dragged, at the place it will float or dock.</summary>
    Public ReadOnly pnlMenuHolder As New PanelOnizleme With {.Owner = Me}

    ''' <summary>
    ''' A borderless window the panel code places on the screen (panelHareketX/Y), sizes, colours and
    ''' shows; the rest of its settings go by the names the panel code gives them.
    ''' </summary>
    Public Class PanelOnizleme
        Inherits Form

        Public Sub New()
            StartPosition = FormStartPosition.Manual
            FormBorderStyle = FormBorderStyle.None
            ShowInTaskbar = False
        End Sub

        ''' <summary>Set when a press starts a possible drag.</summary>
        Public panelhareketrenk As Boolean

        Public Property panelHareketX As Integer
            Get
                Return Left
            End Get
            Set(ByVal value As Integer)
                Left = value
            End Set
        End Property
        Public Property panelHareketY As Integer
            Get
                Return Top
            End Get
            Set(ByVal value As Integer)
                Top = value
            End Set
        End Property
        Public Property panelHareketAlpha As Double
            Get
                Return Opacity
            End Get
            Set(ByVal value As Double)
                Opacity = value
            End Set
        End Property
        Public Property panelHareketBorderstyle As FormBorderStyle
            Get
                Return FormBorderStyle
            End Get
            Set(ByVal value As FormBorderStyle)
                FormBorderStyle = value
            End Set
        End Property
        Public Property panelHareketShowintb As Boolean
            Get
                Return ShowInTaskbar
            End Get
            Set(ByVal value As Boolean)
                ShowInTaskbar = value
            End Set
        End Property
        Public Property BackgrroundColorPnlMnuhldr As Color
            Get
                Return BackColor
            End Get
            Set(ByVal value As Color)
                BackColor = value
            End Set
        End Property
    End Class

End Class
