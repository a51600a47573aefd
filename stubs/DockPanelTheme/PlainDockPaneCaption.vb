' Stand-in for a DockPanelSuite theme (see PlainTheme.vb): the caption bar of a tool window pane.
Imports WeifenLuo.WinFormsUI.Docking

Namespace DockPanelPlainTheme

    ''' <summary>
    ''' A bar with the pane's caption text and, when the active content may be closed, a close
    ''' button at the right. Dragging the bar moves the pane (done by the base class).
    ''' </summary>
    Friend Class PlainDockPaneCaption
        Inherits DockPaneCaptionBase

        Private _closeHot As Boolean

        Public Sub New(ByVal pane As DockPane)
            MyBase.New(pane)
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint, True)
        End Sub

        Protected Overrides Function MeasureHeight() As Integer
            Return Font.Height + 6
        End Function

        Private ReadOnly Property CanClose As Boolean
            Get
                Return DockPane.ActiveContent IsNot Nothing AndAlso DockPane.ActiveContent.DockHandler.CloseButton AndAlso DockPane.ActiveContent.DockHandler.CloseButtonVisible
            End Get
        End Property

        Private ReadOnly Property CloseBounds As Rectangle
            Get
                Dim s As Integer = Height - 6
                Return New Rectangle(Width - s - 4, 3, s, s)
            End Get
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim active As Boolean = DockPane.IsActivated
            Dim back As Color = If(active, SystemColors.ActiveCaption, SystemColors.InactiveCaption)
            Dim fore As Color = If(active, SystemColors.ActiveCaptionText, SystemColors.InactiveCaptionText)
            Using b As New SolidBrush(back)
                e.Graphics.FillRectangle(b, ClientRectangle)
            End Using
            Dim textRect As New Rectangle(4, 0, Width - 8 - If(CanClose, CloseBounds.Width + 4, 0), Height)
            TextRenderer.DrawText(e.Graphics, DockPane.CaptionText, Font, textRect, fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)
            ' Only a close button is drawn here. The captions of DockPanelSuite's bundled themes
            ' also show an auto-hide (pin) button and an options button.
            If CanClose Then
                Dim r As Rectangle = CloseBounds
                If _closeHot Then
                    Using hb As New SolidBrush(ControlPaint.Light(back))
                        e.Graphics.FillRectangle(hb, r)
                    End Using
                End If
                Using p As New Pen(fore, 2)
                    Dim i As Integer = 3
                    e.Graphics.DrawLine(p, r.Left + i, r.Top + i, r.Right - i, r.Bottom - i)
                    e.Graphics.DrawLine(p, r.Left + i, r.Bottom - i, r.Right - i, r.Top + i)
                End Using
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left AndAlso CanClose AndAlso CloseBounds.Contains(e.Location) Then Return
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left AndAlso CanClose AndAlso CloseBounds.Contains(e.Location) Then
                DockPane.CloseActiveContent()
                Return
            End If
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            Dim hot As Boolean = CanClose AndAlso CloseBounds.Contains(e.Location)
            If hot <> _closeHot Then
                _closeHot = hot
                Invalidate()
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            If _closeHot Then
                _closeHot = False
                Invalidate()
            End If
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnRefreshChanges()
            Invalidate()
        End Sub
    End Class

End Namespace
