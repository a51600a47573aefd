' Stand-in for a DockPanelSuite theme (see PlainTheme.vb): the tab strip of a pane.
Imports System.Drawing.Drawing2D
Imports WeifenLuo.WinFormsUI.Docking

Namespace DockPanelPlainTheme

    ''' <summary>
    ''' One tab per content, left to right, the active one highlighted. Tool window panes show the
    ''' strip only when they hold more than one content. Tabs shrink to share the width, so all stay
    ''' visible.
    ''' </summary>
    Friend Class PlainDockPaneStrip
        Inherits DockPaneStripBase

        Public Sub New(ByVal pane As DockPane)
            MyBase.New(pane)
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint, True)
        End Sub

        Private ReadOnly Property ShowsTabs As Boolean
            Get
                Return Appearance = DockPane.AppearanceStyle.Document OrElse Tabs.Count > 1
            End Get
        End Property

        Protected Overrides Function MeasureHeight() As Integer
            If Not ShowsTabs Then Return 0
            Return Font.Height + 8
        End Function

        Private Function TabText(ByVal index As Integer) As String
            Return Tabs(index).Content.DockHandler.TabText
        End Function

        ''' <summary>
        ''' Each tab is its text's width plus padding; when they don't fit, all are scaled down.
        ''' </summary>
        Private Function TabRectangles() As Rectangle()
            Dim n As Integer = Tabs.Count
            Dim rects(n - 1) As Rectangle
            If n = 0 Then Return rects
            Dim widths(n - 1) As Integer
            Dim total As Integer = 0
            For i As Integer = 0 To n - 1
                widths(i) = TextRenderer.MeasureText(TabText(i), Font).Width + 12
                total += widths(i)
            Next
            Dim available As Integer = Math.Max(ClientSize.Width - 2, n)
            Dim x As Integer = 1
            For i As Integer = 0 To n - 1
                Dim w As Integer = If(total > available, Math.Max(1, CInt(widths(i) * CDbl(available) / total)), widths(i))
                rects(i) = New Rectangle(x, 2, w, Math.Max(0, ClientSize.Height - 2))
                x += w
            Next
            Return rects
        End Function

        Protected Overrides Function GetTabBounds(ByVal tab As Tab) As Rectangle
            Dim i As Integer = Tabs.IndexOf(tab)
            If i < 0 OrElse Not ShowsTabs Then Return Rectangle.Empty
            Return TabRectangles()(i)
        End Function

        Protected Overrides Function HitTest(ByVal point As Point) As Integer
            If Not ShowsTabs Then Return -1
            Dim rects As Rectangle() = TabRectangles()
            For i As Integer = 0 To rects.Length - 1
                If rects(i).Contains(point) Then Return i
            Next
            Return -1
        End Function

        Protected Overrides Sub EnsureTabVisible(ByVal content As IDockContent)
        End Sub

        ''' <summary>
        ''' The outline drawn while a tab is dragged: the tab and the pane, in screen coordinates.
        ''' </summary>
        Public Overrides Function GetOutline(ByVal index As Integer) As GraphicsPath
            Dim path As New GraphicsPath()
            Dim paneRect As Rectangle = DockPane.RectangleToScreen(DockPane.DisplayingRectangle)
            If index >= 0 AndAlso index < Tabs.Count AndAlso ShowsTabs Then
                path.AddRectangle(RectangleToScreen(TabRectangles()(index)))
            End If
            path.AddRectangle(paneRect)
            Return path
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.FillRectangle(SystemBrushes.ControlDark, ClientRectangle)
            If Not ShowsTabs Then Return
            Dim rects As Rectangle() = TabRectangles()
            For i As Integer = 0 To rects.Length - 1
                Dim isActive As Boolean = Tabs(i).Content Is DockPane.ActiveContent
                Dim r As Rectangle = rects(i)
                e.Graphics.FillRectangle(If(isActive, SystemBrushes.Window, SystemBrushes.Control), r)
                e.Graphics.DrawRectangle(SystemPens.ControlDarkDark, r.X, r.Y, r.Width - 1, r.Height)
                TextRenderer.DrawText(e.Graphics, TabText(i), Font, r, SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)
            Next
        End Sub

        Protected Overrides Sub OnRefreshChanges()
            Invalidate()
        End Sub
    End Class

End Namespace
