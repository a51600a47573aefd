' Stand-in for a DockPanelSuite theme: DockPanelSuite 3.1.1 holds none that can be used and no theme
' package is served. This plain theme draws pane captions (with a close button), tab strips, splitters
' and drop targets in system colours, so that a DockPanel can show and dock DockContent forms.
' Auto-hide is not offered.
Imports WeifenLuo.WinFormsUI.Docking

Namespace DockPanelPlainTheme

    ''' <summary>
    ''' Set it on the DockPanel before any content is shown: DockPanel.Theme = New PlainTheme().
    ''' </summary>
    Public Class PlainTheme
        Inherits ThemeBase

        Public Sub New()
            Skin = New DockPanelSkin()
            Extender.DockPaneStripFactory = New StripFactory()
            Extender.DockPaneCaptionFactory = New CaptionFactory()
            ' The auto-hide strip made here is PlainAutoHideStrip, which keeps a zero size,
            ' measures zero height and reports no tab bounds or hits, so auto-hidden content gets
            ' no tabs to click. The DockPanelSuite themes draw a strip of those tabs along the
            ' panel edges.
            Extender.AutoHideStripFactory = New AutoHideFactory()
            Extender.AutoHideWindowFactory = New AutoHideWindowFactory()
            Extender.DockWindowFactory = New DockWindowFactory()
            Extender.DockPaneSplitterControlFactory = New PaneSplitterFactory()
            Extender.WindowSplitterControlFactory = New WindowSplitterFactory()
            Extender.DockIndicatorFactory = New DockIndicatorFactory()
            Extender.PaneIndicatorFactory = New PaneIndicatorFactory()
            Extender.PanelIndicatorFactory = New PanelIndicatorFactory()
            Extender.DockOutlineFactory = New OutlineFactory()
        End Sub

        Private Class StripFactory
            Implements DockPanelExtender.IDockPaneStripFactory
            Public Function CreateDockPaneStrip(ByVal pane As DockPane) As DockPaneStripBase Implements DockPanelExtender.IDockPaneStripFactory.CreateDockPaneStrip
                Return New PlainDockPaneStrip(pane)
            End Function
        End Class

        Private Class CaptionFactory
            Implements DockPanelExtender.IDockPaneCaptionFactory
            Public Function CreateDockPaneCaption(ByVal pane As DockPane) As DockPaneCaptionBase Implements DockPanelExtender.IDockPaneCaptionFactory.CreateDockPaneCaption
                Return New PlainDockPaneCaption(pane)
            End Function
        End Class

        Private Class AutoHideFactory
            Implements DockPanelExtender.IAutoHideStripFactory
            Public Function CreateAutoHideStrip(ByVal panel As DockPanel) As AutoHideStripBase Implements DockPanelExtender.IAutoHideStripFactory.CreateAutoHideStrip
                Return New PlainAutoHideStrip(panel)
            End Function
        End Class

        Private Class AutoHideWindowFactory
            Implements DockPanelExtender.IAutoHideWindowFactory
            Public Function CreateAutoHideWindow(ByVal panel As DockPanel) As DockPanel.AutoHideWindowControl Implements DockPanelExtender.IAutoHideWindowFactory.CreateAutoHideWindow
                Return New DockPanel.AutoHideWindowControl(panel)
            End Function
        End Class

        Private Class DockWindowFactory
            Implements DockPanelExtender.IDockWindowFactory
            Public Function CreateDockWindow(ByVal panel As DockPanel, ByVal state As DockState) As DockWindow Implements DockPanelExtender.IDockWindowFactory.CreateDockWindow
                Return New PlainDockWindow(panel, state)
            End Function
        End Class

        Private Class PaneSplitterFactory
            Implements DockPanelExtender.IDockPaneSplitterControlFactory
            Public Function CreateSplitterControl(ByVal pane As DockPane) As DockPane.SplitterControlBase Implements DockPanelExtender.IDockPaneSplitterControlFactory.CreateSplitterControl
                Return New DockPane.SplitterControlBase(pane)
            End Function
        End Class

        Private Class WindowSplitterFactory
            Implements DockPanelExtender.IWindowSplitterControlFactory
            Public Function CreateSplitterControl(ByVal host As ISplitterHost) As SplitterBase Implements DockPanelExtender.IWindowSplitterControlFactory.CreateSplitterControl
                Return New PlainWindowSplitter(host)
            End Function
        End Class

        Private Class DockIndicatorFactory
            Implements DockPanelExtender.IDockIndicatorFactory
            Public Function CreateDockIndicator(ByVal handler As DockPanel.DockDragHandler) As DockPanel.DockDragHandler.DockIndicator Implements DockPanelExtender.IDockIndicatorFactory.CreateDockIndicator
                Return New DockPanel.DockDragHandler.DockIndicator(handler)
            End Function
        End Class

        Private Class PaneIndicatorFactory
            Implements DockPanelExtender.IPaneIndicatorFactory
            Public Function CreatePaneIndicator(ByVal theme As ThemeBase) As DockPanel.IPaneIndicator Implements DockPanelExtender.IPaneIndicatorFactory.CreatePaneIndicator
                Return New PlainPaneIndicator()
            End Function
        End Class

        Private Class PanelIndicatorFactory
            Implements DockPanelExtender.IPanelIndicatorFactory
            Public Function CreatePanelIndicator(ByVal style As DockStyle, ByVal theme As ThemeBase) As DockPanel.IPanelIndicator Implements DockPanelExtender.IPanelIndicatorFactory.CreatePanelIndicator
                Return New PlainPanelIndicator(style)
            End Function
        End Class

        Private Class OutlineFactory
            Implements DockPanelExtender.IDockOutlineFactory
            Public Function CreateDockOutline() As DockOutlineBase Implements DockPanelExtender.IDockOutlineFactory.CreateDockOutline
                Return New PlainDockOutline()
            End Function
        End Class
    End Class

    ''' <summary>
    ''' The dock window of one side (or the document area); only its constructor is protected.
    ''' </summary>
    Friend Class PlainDockWindow
        Inherits DockWindow

        Public Sub New(ByVal panel As DockPanel, ByVal state As DockState)
            MyBase.New(panel, state)
        End Sub
    End Class

    ''' <summary>
    ''' The bar between a dock window and the rest of the panel; dragging it resizes the window.
    ''' </summary>
    Friend Class PlainWindowSplitter
        Inherits SplitterBase

        Private ReadOnly _host As ISplitterHost

        Public Sub New(ByVal host As ISplitterHost)
            _host = host
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Protected Overrides Sub StartDrag()
            _host.DockPanel.BeginDrag(_host, RectangleToScreen(ClientRectangle))
        End Sub

        ''' <summary>
        ''' This paints only a flat fill in the system control colour, with no grip or themed
        ''' colours as the DockPanelSuite themes draw. Dragging still works through StartDrag.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.FillRectangle(SystemBrushes.Control, ClientRectangle)
        End Sub
    End Class

End Namespace
