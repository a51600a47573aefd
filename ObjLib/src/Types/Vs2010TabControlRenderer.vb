''' <summary>
''' Paints the headers, header background and border strips of a Vs2010TabControl with the
''' colours of its ColorTable.
''' </summary>
Public Class Vs2010TabControlRenderer

    ''' <summary>
    ''' The field may be Nothing; header text then falls back to Control.DefaultFont.
    ''' </summary>
    Public TabControl As TabControl
    ''' <summary>
    ''' Each renderer starts with its own default table; assign another Vs2010TabControlColorTable
    ''' to change every colour it paints.
    ''' </summary>
    Public ColorTable As Vs2010TabControlColorTable = New Vs2010DefaultTabControlColorTable

    Public Overridable Sub OnPaintTabHeadersBackground(e As PaintEventArgs)
        Using b As New SolidBrush(ColorTable.Background)
            ' Only the clip rectangle is filled, so a partial repaint touches just the invalidated
            ' area.
            e.Graphics.FillRectangle(b, e.ClipRectangle)
        End Using
    End Sub

    Public Overridable Sub OnPaintTabHeader(e As PaintHeaderEventArgs, mousePosition As Point)
        ' Text is white unless the state is exactly Normal. Normal_form and Normal_bottom fall
        ' through the Select with no selection drawn and keep white text.
        Dim textColor As Color = Color.White
        Select Case e.State
            Case PaintHeaderEventArgs.TabHeaderState.Active, PaintHeaderEventArgs.TabHeaderState.Active_form, PaintHeaderEventArgs.TabHeaderState.Active_bottom
                CommonDrawing.DrawSelection(e.Graphics, ColorTable.SelectedHeaderGradientTop, ColorTable.SelectedHeaderGradientMiddle, ColorTable.SelectedHeaderGradientBottom, ColorTable.Border, e.Rectangle, True)
            Case PaintHeaderEventArgs.TabHeaderState.HotTracking, PaintHeaderEventArgs.TabHeaderState.HotTracking_form, PaintHeaderEventArgs.TabHeaderState.HotTracking_bottom
                ' Hover headers pass the bottom colour as both the middle and bottom stops, so
                ' their gradient has only two distinct colours.
                CommonDrawing.DrawSelection(e.Graphics, ColorTable.HoveringHeaderGradientTop, ColorTable.HoveringHeaderGradientBottom, ColorTable.HoveringHeaderGradientBottom, ColorTable.HoveringHeaderBorder, e.Rectangle, True)
            Case PaintHeaderEventArgs.TabHeaderState.Normal
                textColor = Color.Black
        End Select
        Dim font As Font = If(TabControl IsNot Nothing, TabControl.Font, Control.DefaultFont)
        ' The text is centred both ways in the header rectangle and cut with an ellipsis when it
        ' does not fit.
        TextRenderer.DrawText(e.Graphics, e.TabPage.Text, font, e.Rectangle, textColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
    End Sub

    Public Overridable Sub OnPaintBorders(e As PaintBordersEventArgs)
        ' Both border sides are filled with the selected-header bottom colour; Side is not read
        ' here.
        Using b As New SolidBrush(ColorTable.SelectedHeaderGradientBottom)
            e.Graphics.FillRectangle(b, e.Rectangle)
        End Using
    End Sub

    Public Class PaintHeaderEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Each look comes in plain, _form and _bottom variants, and OnPaintTabHeader treats the
        ''' three active and the three hot-tracking variants alike.
        ''' </summary>
        Public Enum TabHeaderState
            Normal
            HotTracking
            Active
            Normal_form
            HotTracking_form
            Active_form
            Normal_bottom
            HotTracking_bottom
            Active_bottom
        End Enum

        ''' <summary>
        ''' These fields are set only in the constructor, so one instance describes exactly one
        ''' header paint.
        ''' </summary>
        Public ReadOnly Graphics As Graphics
        Public ReadOnly Rectangle As Rectangle
        Public ReadOnly TabPage As TabPage
        Public ReadOnly State As TabHeaderState

        Public Sub New(graphics As Graphics, rectangle As Rectangle, tabPage As TabPage, state As TabHeaderState)
            Me.Graphics = graphics
            Me.Rectangle = rectangle
            Me.TabPage = tabPage
            Me.State = state
        End Sub
    End Class

    Public Class PaintBordersEventArgs
        Inherits EventArgs

        Public Enum BorderSide
            Top
            Bottom
        End Enum

        Public ReadOnly Graphics As Graphics
        Public ReadOnly Rectangle As Rectangle
        Public ReadOnly Side As BorderSide

        Public Sub New(graphics As Graphics, rectangle As Rectangle, side As BorderSide)
            Me.Graphics = graphics
            Me.Rectangle = rectangle
            Me.Side = side
        End Sub
    End Class
End Class

''' <summary>
''' The colours a Vs2010TabControlRenderer paints with.
''' </summary>
Public MustInherit Class Vs2010TabControlColorTable
    ''' <summary>
    ''' A subclass must supply all eight colours. Border is used only for the outline of the active
    ''' header.
    ''' </summary>
    Public MustOverride ReadOnly Property Background As Color
    Public MustOverride ReadOnly Property Border As Color
    Public MustOverride ReadOnly Property HoveringHeaderGradientTop As Color
    Public MustOverride ReadOnly Property HoveringHeaderGradientBottom As Color
    Public MustOverride ReadOnly Property HoveringHeaderBorder As Color
    Public MustOverride ReadOnly Property SelectedHeaderGradientTop As Color
    Public MustOverride ReadOnly Property SelectedHeaderGradientMiddle As Color
    Public MustOverride ReadOnly Property SelectedHeaderGradientBottom As Color
End Class
