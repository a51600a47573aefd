''' <summary>
''' Draws a group box with rounded corners and a hatched title strip, and provides a small panel
''' that hides itself on a timer. OnPaint builds one rounded path from the client area and Radious.
''' It fills the path with BackColor when that is not transparent, clips to a strip as tall as the
''' title to hatch and outline it, then restores the clip and outlines the whole box. The box also
''' forwards MouseDown as CustomMousedown and remembers its first nonzero height.
''' </summary>
Public Class CustomGroupBox
    Inherits GroupBox
    Public defaultHeight As Integer

    Public Sub New()
        Me.DoubleBuffered = True
        Me.TitleBackColor = Color.SteelBlue
        Me.TitleForeColor = Color.Black
        ' The title font is built from the inherited font at construction, so later Font changes
        ' do not reach TitleFont.
        Me.TitleFont = New Font(Font.FontFamily, Font.Size, FontStyle.Regular)
        Me.BackColor = Color.Transparent
        Me.Radious = 20
        Me.TitleHatchStyle = Drawing2D.HatchStyle.Wave
    End Sub
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.Clear(Me.BackColor)
        System.Windows.Forms.GroupBoxRenderer.DrawParentBackground(e.Graphics, Me.ClientRectangle, Me)
        Dim r As Rectangle = Me.ClientRectangle
        Using path As Drawing2D.GraphicsPath = GetRoundPath(Me.ClientRectangle, Me.Radious)
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            ' For example, a 15-pixel font height with 3 pixels of top and bottom padding gives a
            ' 21-pixel title strip across the full width.
            r = New Rectangle(0, 0, r.Width, Me.TitleFont.Height + Me.Padding.Bottom + Me.Padding.Top)
            If (Not Me.BackColor = Color.Transparent) Then
                Using b As SolidBrush = New SolidBrush(Me.BackColor)
                    e.Graphics.FillPath(b, path)
                End Using
            End If
            ' The clip is saved so the final outline below covers the whole box, not just the
            ' title strip.
            Dim rc As RectangleF = e.Graphics.ClipBounds
            e.Graphics.SetClip(r)
            Using b As Drawing2D.HatchBrush = New Drawing2D.HatchBrush(Me.TitleHatchStyle, Me.TitleBackColor, ControlPaint.Light(Me.TitleBackColor))
                e.Graphics.FillPath(b, path)
            End Using
            Using p As Pen = New Pen(Color.LightGray, 1)
                e.Graphics.DrawPath(p, path)
            End Using
            TextRenderer.DrawText(e.Graphics, Me.Text, Me.TitleFont, New Point(12, 2), Me.TitleForeColor)
            e.Graphics.SetClip(rc)
            Using p As Pen = New Pen(Color.DimGray, 1)
                e.Graphics.DrawPath(p, path)
            End Using
        End Using
    End Sub

    Public Property TitleBackColor As Color

    Public Property TitleHatchStyle As Drawing2D.HatchStyle

    Public Property TitleFont As Font

    Public Property TitleForeColor As Color

    Public Property Radious As Integer

    Public Event CustomMousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)


    Private Sub OnCustomMousedown(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDown
        RaiseEvent CustomMousedown(sender, e)
    End Sub

    Private Function GetRoundPath(rect As Rectangle, radius As Integer) As Drawing2D.GraphicsPath
        Dim path As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath()
        ' Each arc sits in a square whose side is the radius argument, so Radious acts as the
        ' corner diameter. The -1 offsets keep the right and bottom arcs inside the rectangle.
        path.AddArc(rect.X, rect.Y, radius, radius, 180, 90)
        path.AddArc(rect.X + rect.Width - radius - 1, rect.Y, radius, radius, 270, 90)
        path.AddArc(rect.X + rect.Width - radius - 1, rect.Y + rect.Height - radius - 1, radius, radius, 0, 90)
        path.AddArc(rect.X, rect.Y + rect.Height - radius - 1, radius, radius, 90, 90)
        path.CloseAllFigures()
        Return path
    End Function
    Private Sub GetDefaultHeight(sender As Object, e As EventArgs) Handles Me.Resize
        ' While defaultHeight is zero, each resize stores the current height, so the first nonzero
        ' height is the one that stays.
        If Me.defaultHeight = 0 Then Me.defaultHeight = Me.Height
    End Sub


End Class

Public Class CustomToolTipPanel

    ''' <summary>
    ''' Stopping the timer here makes one enable produce a single hide.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Me.Hide()
        Me.Timer1.Enabled = False
    End Sub
    Private Sub SetTopmost(sender As Object, e As EventArgs) Handles Me.Load
        Me.TopMost = True
    End Sub
    ''' <summary>
    ''' Sizes the panel to Label1 plus 2 pixels of width and 4 pixels of height.
    ''' </summary>
    Public Sub ResizeMe()
        Me.Width = Me.Label1.Width + 2
        Me.Height = Me.Label1.Height + 4

    End Sub
End Class
