' Stand-in for a DockPanelSuite theme (see PlainTheme.vb): the drop targets shown while a pane is
' dragged, and the outline of where it would go.
Imports System.Drawing.Drawing2D
Imports WeifenLuo.WinFormsUI.Docking

Namespace DockPanelPlainTheme

    ''' <summary>
    ''' Paints one square target with a bar on the side it docks to (the whole square for Fill).
    ''' </summary>
    Friend Module IndicatorPainting
        Friend Const Cell As Integer = 28

        Friend Sub PaintTarget(ByVal g As Graphics, ByVal r As Rectangle, ByVal side As DockStyle, ByVal hot As Boolean)
            g.FillRectangle(If(hot, SystemBrushes.Highlight, SystemBrushes.Control), r)
            g.DrawRectangle(SystemPens.ControlDarkDark, r.X, r.Y, r.Width - 1, r.Height - 1)
            Dim inner As Rectangle = Rectangle.Inflate(r, -6, -6)
            Dim bar As Rectangle = inner
            Select Case side
                Case DockStyle.Left : bar.Width = inner.Width \ 3
                Case DockStyle.Right : bar = New Rectangle(inner.Right - inner.Width \ 3, inner.Y, inner.Width \ 3, inner.Height)
                Case DockStyle.Top : bar.Height = inner.Height \ 3
                Case DockStyle.Bottom : bar = New Rectangle(inner.X, inner.Bottom - inner.Height \ 3, inner.Width, inner.Height \ 3)
            End Select
            g.DrawRectangle(SystemPens.ControlDarkDark, inner.X, inner.Y, inner.Width - 1, inner.Height - 1)
            g.FillRectangle(SystemBrushes.ActiveCaption, bar)
        End Sub
    End Module

    ''' <summary>
    ''' Target at an edge of the panel (or its middle, for the document area).
    ''' </summary>
    Friend Class PlainPanelIndicator
        Inherits Control
        Implements DockPanel.IPanelIndicator

        Private ReadOnly _side As DockStyle
        Private _status As DockStyle = DockStyle.None

        Public Sub New(ByVal side As DockStyle)
            _side = side
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint, True)
            Size = New Size(Cell, Cell)
        End Sub

        Public Property Status As DockStyle Implements DockPanel.IHitTest.Status
            Get
                Return _status
            End Get
            Set(ByVal value As DockStyle)
                If value <> _status Then
                    _status = value
                    Invalidate()
                End If
            End Set
        End Property

        Public Function HitTest(ByVal pt As Point) As DockStyle Implements DockPanel.IHitTest.HitTest
            If Visible AndAlso RectangleToScreen(ClientRectangle).Contains(pt) Then Return _side
            Return DockStyle.None
        End Function

        Private Property IndicatorLocation As Point Implements DockPanel.IPanelIndicator.Location
            Get
                Return Location
            End Get
            Set(ByVal value As Point)
                Location = value
            End Set
        End Property

        Private Property IndicatorVisible As Boolean Implements DockPanel.IPanelIndicator.Visible
            Get
                Return Visible
            End Get
            Set(ByVal value As Boolean)
                Visible = value
            End Set
        End Property

        Private ReadOnly Property IndicatorBounds As Rectangle Implements DockPanel.IPanelIndicator.Bounds
            Get
                Return Bounds
            End Get
        End Property

        Private ReadOnly Property IndicatorWidth As Integer Implements DockPanel.IPanelIndicator.Width
            Get
                Return Width
            End Get
        End Property

        Private ReadOnly Property IndicatorHeight As Integer Implements DockPanel.IPanelIndicator.Height
            Get
                Return Height
            End Get
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            PaintTarget(e.Graphics, ClientRectangle, _side, _status <> DockStyle.None)
        End Sub
    End Class

    ''' <summary>
    ''' Five targets in a cross over a pane: its four sides and, in the middle, a tab in it.
    ''' </summary>
    Friend Class PlainPaneIndicator
        Inherits Control
        Implements DockPanel.IPaneIndicator

        Private _status As DockStyle = DockStyle.None
        Private ReadOnly _shape As GraphicsPath

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint, True)
            Size = New Size(Cell * 3, Cell * 3)
            _shape = New GraphicsPath()
            For Each side As DockStyle In {DockStyle.Fill, DockStyle.Left, DockStyle.Right, DockStyle.Top, DockStyle.Bottom}
                _shape.AddRectangle(CellRect(side))
            Next
            Region = New Region(_shape)
        End Sub

        Private Shared Function CellRect(ByVal side As DockStyle) As Rectangle
            Select Case side
                Case DockStyle.Left : Return New Rectangle(0, Cell, Cell, Cell)
                Case DockStyle.Right : Return New Rectangle(Cell * 2, Cell, Cell, Cell)
                Case DockStyle.Top : Return New Rectangle(Cell, 0, Cell, Cell)
                Case DockStyle.Bottom : Return New Rectangle(Cell, Cell * 2, Cell, Cell)
                Case Else : Return New Rectangle(Cell, Cell, Cell, Cell)
            End Select
        End Function

        Public Property Status As DockStyle Implements DockPanel.IHitTest.Status
            Get
                Return _status
            End Get
            Set(ByVal value As DockStyle)
                If value <> _status Then
                    _status = value
                    Invalidate()
                End If
            End Set
        End Property

        Public Function HitTest(ByVal pt As Point) As DockStyle Implements DockPanel.IHitTest.HitTest
            If Not Visible Then Return DockStyle.None
            Dim p As Point = PointToClient(pt)
            For Each side As DockStyle In {DockStyle.Fill, DockStyle.Left, DockStyle.Right, DockStyle.Top, DockStyle.Bottom}
                If CellRect(side).Contains(p) Then Return side
            Next
            Return DockStyle.None
        End Function

        Public ReadOnly Property DisplayingGraphicsPath As GraphicsPath Implements DockPanel.IPaneIndicator.DisplayingGraphicsPath
            Get
                Return _shape
            End Get
        End Property

        Private Property IndicatorLocation As Point Implements DockPanel.IPaneIndicator.Location
            Get
                Return Location
            End Get
            Set(ByVal value As Point)
                Location = value
            End Set
        End Property

        Private Property IndicatorVisible As Boolean Implements DockPanel.IPaneIndicator.Visible
            Get
                Return Visible
            End Get
            Set(ByVal value As Boolean)
                Visible = value
            End Set
        End Property

        Private ReadOnly Property IndicatorLeft As Integer Implements DockPanel.IPaneIndicator.Left
            Get
                Return Left
            End Get
        End Property

        Private ReadOnly Property IndicatorTop As Integer Implements DockPanel.IPaneIndicator.Top
            Get
                Return Top
            End Get
        End Property

        Private ReadOnly Property IndicatorRight As Integer Implements DockPanel.IPaneIndicator.Right
            Get
                Return Right
            End Get
        End Property

        Private ReadOnly Property IndicatorBottom As Integer Implements DockPanel.IPaneIndicator.Bottom
            Get
                Return Bottom
            End Get
        End Property

        Private ReadOnly Property IndicatorClientRectangle As Rectangle Implements DockPanel.IPaneIndicator.ClientRectangle
            Get
                Return ClientRectangle
            End Get
        End Property

        Private ReadOnly Property IndicatorWidth As Integer Implements DockPanel.IPaneIndicator.Width
            Get
                Return Width
            End Get
        End Property

        Private ReadOnly Property IndicatorHeight As Integer Implements DockPanel.IPaneIndicator.Height
            Get
                Return Height
            End Get
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            For Each side As DockStyle In {DockStyle.Fill, DockStyle.Left, DockStyle.Right, DockStyle.Top, DockStyle.Bottom}
                PaintTarget(e.Graphics, CellRect(side), side, _status = side)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' A frame over the place where the dragged pane would land: a floating window's bounds, a side
    ''' (a third) of the panel or of a pane, a whole pane, or the document area.
    ''' </summary>
    Friend Class PlainDockOutline
        Inherits DockOutlineBase

        Private ReadOnly _frame As New OutlineForm()

        Protected Overrides Sub OnShow()
            Dim r As Rectangle = Target()
            If r.IsEmpty Then
                _frame.Hide()
            Else
                _frame.ShowAt(r)
            End If
        End Sub

        Protected Overrides Sub OnClose()
            _frame.Hide()
        End Sub

        Private Function Target() As Rectangle
            If DockTo Is Nothing Then Return FloatWindowBounds
            Dim area As Rectangle
            Dim panel As DockPanel = TryCast(DockTo, DockPanel)
            If panel IsNot Nothing Then
                area = panel.RectangleToScreen(If(FlagFullEdge, panel.DockArea, panel.DocumentWindowBounds))
            Else
                Dim pane As DockPane = TryCast(DockTo, DockPane)
                If pane Is Nothing Then Return Rectangle.Empty
                area = pane.RectangleToScreen(pane.ClientRectangle)
            End If
            ' Each side here gets a fixed third of the area. For a panel edge, DockPanelSuite's
            ' own outline instead takes the side's width or height from the dock window's current
            ' size (DockPanel.GetDockWindowSize).
            Select Case Dock
                Case DockStyle.Left : Return New Rectangle(area.X, area.Y, area.Width \ 3, area.Height)
                Case DockStyle.Right : Return New Rectangle(area.Right - area.Width \ 3, area.Y, area.Width \ 3, area.Height)
                Case DockStyle.Top : Return New Rectangle(area.X, area.Y, area.Width, area.Height \ 3)
                Case DockStyle.Bottom : Return New Rectangle(area.X, area.Bottom - area.Height \ 3, area.Width, area.Height \ 3)
                Case DockStyle.Fill : Return area
                Case Else : Return Rectangle.Empty
            End Select
        End Function

        ''' <summary>
        ''' A borderless window cut to a 4-pixel frame, shown without taking the focus.
        ''' </summary>
        Private Class OutlineForm
            Inherits Form

            Public Sub New()
                FormBorderStyle = FormBorderStyle.None
                ShowInTaskbar = False
                TopMost = True
                StartPosition = FormStartPosition.Manual
                BackColor = SystemColors.Highlight
            End Sub

            Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
                Get
                    Return True
                End Get
            End Property

            Public Sub ShowAt(ByVal r As Rectangle)
                Bounds = r
                Dim frame As New Region(New Rectangle(0, 0, r.Width, r.Height))
                ' Cutting out the middle leaves only a 4-pixel frame. DockPanelSuite's own outline
                ' instead covers the whole target with a half-transparent window.
                frame.Exclude(New Rectangle(4, 4, Math.Max(0, r.Width - 8), Math.Max(0, r.Height - 8)))
                Region = frame
                If Not Visible Then Show()
            End Sub
        End Class
    End Class

End Namespace
