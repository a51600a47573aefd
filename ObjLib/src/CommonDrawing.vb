' Paints selection highlights and rounded-rectangle outlines and fills with GDI+. A selection is
' split into a gradient-filled top half and a solid bottom half, then outlined either square or
' through DrawRoundedRectangle. The two rounded-rectangle routines trace the same path of four
' edges and four quarter arcs and differ only in stroking or filling it. Both switch the Graphics
' to anti-aliasing while drawing and leave it at SmoothingMode.Default afterward.
Imports System.Drawing.Drawing2D

Public Class CommonDrawing
    ''' <summary>
    ''' Passes the table's top, middle and bottom selection colors as the gradientTop,
    ''' gradientBottom and bottom arguments, so the middle color ends the top-half gradient.
    ''' </summary>
    Public Shared Sub DrawSelection(g As Graphics, colorTable As Vs2010CommonColorTable, rect As Rectangle, rounded As Boolean)
        DrawSelection(g, colorTable.SelectedGradientTop, colorTable.SelectedGradientMiddle, colorTable.SelectedGradientBottom, colorTable.SelectedBorder, rect, rounded)
    End Sub

    ''' <summary>
    ''' The top half gets a vertical gradient from gradientTop to gradientBottom, and the bottom
    ''' half a solid fill in bottom.
    ''' </summary>
    Public Shared Sub DrawSelection(g As Graphics, gradientTop As Color, gradientBottom As Color, bottom As Color, border As Color, rect As Rectangle, rounded As Boolean)
        Dim topRect As Rectangle
        Dim bottomRect As Rectangle

        ' The rounded case insets the fill by one pixel so it sits inside the border. CInt rounds
        ' half to even, so a height of 21 gives 21 - CInt(10.5) = 11 for the top and 10 for the
        ' bottom. A rounded height of 20 becomes 19, giving 19 - CInt(9.5) = 9 for the top and 10
        ' for the bottom.
        If rounded Then
            Dim r As New Rectangle(rect.X + 1, rect.Y + 1, rect.Width - 1, rect.Height - 1)
            topRect = r
            topRect.Height -= CInt(topRect.Height / 2)
            bottomRect = New Rectangle(topRect.X, topRect.Bottom, topRect.Width, r.Height - topRect.Height)
        Else
            topRect = rect
            topRect.Height -= CInt(topRect.Height / 2)
            bottomRect = New Rectangle(topRect.X, topRect.Bottom, topRect.Width, rect.Height - topRect.Height)
        End If

        ' Each brush and the pen are disposed as soon as their fill or stroke is done.
        Using lgBrush As New LinearGradientBrush(topRect, gradientTop, gradientBottom, LinearGradientMode.Vertical)
            g.FillRectangle(lgBrush, topRect)
        End Using

        Using br As New SolidBrush(bottom)
            g.FillRectangle(br, bottomRect)
        End Using

        Using p As New Pen(border)
            If rounded Then
                ' The border always spans the full rect, not the inset one, with a corner radius
                ' of 2.
                DrawRoundedRectangle(g, p, rect.X, rect.Y, rect.Width, rect.Height, 2)
            Else
                g.DrawRectangle(p, rect)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Builds the path clockwise from the top edge, with arcs at 270, 0, 90 and 180 degrees whose
    ''' bounding squares are radius * 2 wide. CloseFigure joins the last arc back to the start.
    ''' </summary>
    Public Shared Sub DrawRoundedRectangle(g As Graphics, p As Pen, x As Single, y As Single, width As Single, height As Single, radius As Single)
        Using gp As GraphicsPath = New GraphicsPath()

            gp.AddLine(x + radius, y, x + width - (radius * 2), y)
            gp.AddArc(x + width - (radius * 2), y, radius * 2, radius * 2, 270, 90)
            gp.AddLine(x + width, y + radius, x + width, y + height - (radius * 2))
            gp.AddArc(x + width - (radius * 2), y + height - (radius * 2), radius * 2, radius * 2, 0, 90)
            gp.AddLine(x + width - (radius * 2), y + height, x + radius, y + height)
            gp.AddArc(x, y + height - (radius * 2), radius * 2, radius * 2, 90, 90)
            gp.AddLine(x, y + height - (radius * 2), x, y + radius)
            gp.AddArc(x, y, radius * 2, radius * 2, 180, 90)
            gp.CloseFigure()

            ' Anti-aliasing smooths the arcs, and resetting to Default afterward discards any mode
            ' the caller had set.
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.DrawPath(p, gp)
            g.SmoothingMode = SmoothingMode.Default
        End Using
    End Sub

    ''' <summary>
    ''' Same outline as DrawRoundedRectangle, but filled with the given brush.
    ''' </summary>
    Public Shared Sub FillRoundedRectangle(g As Graphics, b As Brush, x As Single, y As Single, width As Single, height As Single, radius As Single)
        Using gp As GraphicsPath = New GraphicsPath()

            gp.AddLine(x + radius, y, x + width - (radius * 2), y)
            gp.AddArc(x + width - (radius * 2), y, radius * 2, radius * 2, 270, 90)
            gp.AddLine(x + width, y + radius, x + width, y + height - (radius * 2))
            gp.AddArc(x + width - (radius * 2), y + height - (radius * 2), radius * 2, radius * 2, 0, 90)
            gp.AddLine(x + width - (radius * 2), y + height, x + radius, y + height)
            gp.AddArc(x, y + height - (radius * 2), radius * 2, radius * 2, 90, 90)
            gp.AddLine(x, y + height - (radius * 2), x, y + radius)
            gp.AddArc(x, y, radius * 2, radius * 2, 180, 90)
            gp.CloseFigure()

            g.SmoothingMode = SmoothingMode.AntiAlias
            g.FillPath(b, gp)
            g.SmoothingMode = SmoothingMode.Default
        End Using
    End Sub
End Class
