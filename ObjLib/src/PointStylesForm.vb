' Shows a dialog where the user picks one of twenty point-marker styles and a point size for the
' active document. On load the form builds a 4-by-5 grid of cell rectangles and draws every cell's
' marker into an off-screen bitmap. The Paint handler only copies that bitmap to the window. Mouse
' moves and clicks change the hovered and selected cell indexes and redraw the bitmap, so these
' two fields and the bitmap are the state all handlers share. Button1 writes the chosen style,
' size and size mode back to the document and to saved settings, while Button2 only closes.
Option Explicit On

Public Class PointStylesForm
    ' Text constants whose value is not in the repository hold their own name.
    Private Const prg_Name As String = "prg_Name"
    ''' <summary>
    ''' Holds the twenty cell rectangles in row order, keyed "1" to "20". Handlers read them by
    ''' 1-based position, which matches the key because they are added in that order.
    ''' </summary>
    Private pointRect As New Collection
    ''' <summary>
    ''' Index of the cell last under the mouse, which gets a blue border; 0 means none, since cell
    ''' indexes start at 1.
    ''' </summary>
    Dim TestRectangleIdx1 As Integer = 0
    ''' <summary>
    ''' 1-based index of the chosen cell, one more than the document's zero-based style index.
    ''' </summary>
    Dim SelectedPointIdx As Integer = 0
    ''' <summary>
    ''' Off-screen image that DrawStyles paints and Paint copies to the window; it is sized from the
    ''' client area when the constructor runs and is not resized anywhere below.
    ''' </summary>
    Dim db As Bitmap
    Dim dbGraphics As Graphics

    Public Sub New()
        MyBase.New()

        db = New Bitmap(ClientRectangle.Width, ClientRectangle.Height)
        dbGraphics = Graphics.FromImage(db)
        Call InitializeComponent()

    End Sub

    ''' <summary>
    ''' Releases the Graphics before the bitmap it draws on.
    ''' </summary>
    Private Sub PointStylesForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        dbGraphics.Dispose()
        db.Dispose()
    End Sub

    Private Sub PointStylesForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Converts the document's zero-based style index to the grid's 1-based cell index; Button1
        ' subtracts the one again.
        SelectedPointIdx = ActiveDoc1.idxPtCurStyle + 1
        TextBoxPointSize.Text = ActiveDoc1.PtCurSize
        ' bPtSizeAbs is 0 for a size relative to the page and 1 for an absolute size, matching the
        ' values Button1 stores.
        If ActiveDoc1.bPtSizeAbs = 0 Then
            RadioButtonRelative.Checked = True
        Else
            RadioButtonAbsolute.Checked = True
        End If
        ' With all painting done in WM_PAINT and double buffering on, the background erase is
        ' skipped and Paint's single DrawImage call covers the window, which keeps redraws from
        ' flickering.
        Me.DoubleBuffered = True
        Me.SetStyle( _
       ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
       ControlStyles.DoubleBuffer, True)

        Dim cnt As Integer = 0
        ' Lays out 4 rows of 5 cells, each 35 units square, on a 50-unit pitch with a 10-unit
        ' margin, and cnt runs 1 to 20 across each row. For example, row j=2, column i=2 gives cnt
        ' 7 at (60, 60).
        For j As Integer = 1 To 4
            For i As Integer = 1 To 5
                cnt += 1
                Dim ptCL As PointF = New PointF(i * 50 - 40, j * 50 - 40)
                pointRect.Add(New RectangleF(ptCL.X, ptCL.Y, 35, 35), CStr(cnt))
            Next
        Next

        ' Fills the gaps between cells with the form's colour, because DrawStyles paints only
        ' inside the cells.
        dbGraphics.Clear(BackColor)

        DrawStyles()

    End Sub

    ''' <summary>
    ''' Moves the hover highlight to the cell under the pointer and redraws only when that cell
    ''' differs from the current one, so leaving the grid keeps the last cell highlighted.
    ''' </summary>
    Private Sub PointStylesForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove

        For idx As Integer = 1 To pointRect.Count
            Dim Rect As RectangleF = pointRect(idx)
            Dim x As Single = Rect.X
            Dim y As Single = Rect.Y
            Dim w As Single = Rect.Width
            Dim h As Single = Rect.Height

            If Not (idx = TestRectangleIdx1) And Rect.Contains(New PointF(e.X, e.Y)) Then
                TestRectangleIdx1 = idx

                DrawStyles()
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Repaints all twenty cells into the bitmap, then invalidates the form so Paint shows the
    ''' result. The selected cell is filled gray with a white marker, and the others are white with
    ''' a black marker. Each index has its own marker, built from a dot, a circle, an inset square
    ''' and cross or diagonal lines. Index 2 has no case, so it shows only its box.
    ''' </summary>
    Sub DrawStyles()

        For idx As Integer = 1 To pointRect.Count
            Dim Rect As RectangleF = pointRect(idx)
            Dim x As Single = Rect.X
            Dim y As Single = Rect.Y
            Dim w As Single = Rect.Width
            Dim h As Single = Rect.Height

            ' A fresh pen and brush are made for each cell and disposed at the end of the loop, so
            ' the white ones for the selected cell never carry over to the next cell.
            Dim rpen As Drawing.Pen = New Drawing.Pen(Color.Black)
            Dim rbrush As Drawing.SolidBrush = New Drawing.SolidBrush(Color.Black)
            If idx = SelectedPointIdx Then
                rpen.Dispose()
                rbrush.Dispose()
                rpen = New Drawing.Pen(Color.White)
                rbrush = New Drawing.SolidBrush(Color.White)
                dbGraphics.FillRectangle(Brushes.Gray, x, y, w, h)
            Else
                dbGraphics.FillRectangle(Brushes.White, x, y, w, h)
            End If

            If idx = TestRectangleIdx1 Then
                dbGraphics.DrawRectangle(Pens.Blue, x, y, w, h)
            Else
                dbGraphics.DrawRectangle(Pens.Black, x, y, w, h)
            End If

            ' Centre of the cell: for the first cell, (10, 10) plus 17.5 gives (27.5, 27.5). The
            ' cells are square, so half the width serves for both axes.
            Dim ptCL As System.Drawing.PointF = New PointF(x + w / 2, y + w / 2)
            Select Case idx
                Case 1
                    ' The Single coordinates are rounded to Integer here, which gives a 3-by-3 dot
                    ' around the centre.
                    dbGraphics.FillRectangle(rbrush, New Rectangle(ptCL.X - 1, ptCL.Y - 1, 3, 3))
                Case 3
                    dbGraphics.DrawLine(rpen, ptCL.X - 5, ptCL.Y, ptCL.X + 5, ptCL.Y)
                    dbGraphics.DrawLine(rpen, ptCL.X, ptCL.Y - 5, ptCL.X, ptCL.Y + 5)
                Case 4
                    dbGraphics.DrawLine(rpen, ptCL.X - 5, ptCL.Y - 5, ptCL.X + 5, ptCL.Y + 5)
                    dbGraphics.DrawLine(rpen, ptCL.X + 5, ptCL.Y - 5, ptCL.X - 5, ptCL.Y + 5)
                Case 5
                    dbGraphics.DrawLine(rpen, ptCL.X, ptCL.Y - 5, ptCL.X, ptCL.Y + 5)
                Case 6
                    dbGraphics.FillRectangle(rbrush, New Rectangle(ptCL.X - 1, ptCL.Y - 1, 3, 3))
                    ' Circle markers use a 20-unit square centred on ptCL. x, y, w and h are
                    ' locals reloaded for each cell, so overwriting them here affects only this
                    ' marker.
                    x = ptCL.X - 10
                    y = ptCL.Y - 10
                    w = 20
                    h = 20
                    dbGraphics.DrawArc(rpen, x, y, w, h, 0, 360)
                Case 7
                    x = ptCL.X - 10
                    y = ptCL.Y - 10
                    w = 20
                    h = 20
                    dbGraphics.DrawArc(rpen, x, y, w, h, 0, 360)
                Case 8
                    x = ptCL.X - 10
                    y = ptCL.Y - 10
                    w = 20
                    h = 20
                    dbGraphics.DrawArc(rpen, x, y, w, h, 0, 360)
                    dbGraphics.DrawLine(rpen, ptCL.X - 16, ptCL.Y, ptCL.X + 16, ptCL.Y)
                    dbGraphics.DrawLine(rpen, ptCL.X, ptCL.Y - 16, ptCL.X, ptCL.Y + 16)
                Case 9
                    x = ptCL.X - 10
                    y = ptCL.Y - 10
                    w = 20
                    h = 20
                    dbGraphics.DrawArc(rpen, x, y, w, h, 0, 360)
                    dbGraphics.DrawLine(rpen, ptCL.X - 15, ptCL.Y - 15, ptCL.X + 15, ptCL.Y + 15)
                    dbGraphics.DrawLine(rpen, ptCL.X + 15, ptCL.Y - 15, ptCL.X - 15, ptCL.Y + 15)
                Case 10
                    x = ptCL.X - 10
                    y = ptCL.Y - 10
                    w = 20
                    h = 20
                    dbGraphics.DrawArc(rpen, x, y, w, h, 0, 360)
                    dbGraphics.DrawLine(rpen, ptCL.X, ptCL.Y, ptCL.X, ptCL.Y - 13)
                Case 11
                    ' Square markers inset the cell by 7 on each side: cell 11 at (10, 110) gives
                    ' a 21-unit square at (17, 117).
                    x += 7
                    y += 7
                    w -= 14
                    h -= 14
                    dbGraphics.DrawRectangle(rpen, x, y, w, h)
                    dbGraphics.FillRectangle(rbrush, New Rectangle(ptCL.X - 1, ptCL.Y - 1, 3, 3))
                Case 12
                    x += 7
                    y += 7
                    w -= 14
                    h -= 14
                    dbGraphics.DrawRectangle(rpen, x, y, w, h)
                Case 13
                    x += 7
                    y += 7
                    w -= 14
                    h -= 14
                    dbGraphics.DrawRectangle(rpen, x, y, w, h)
                    dbGraphics.DrawLine(rpen, ptCL.X - 14, ptCL.Y, ptCL.X + 14, ptCL.Y)
                    dbGraphics.DrawLine(rpen, ptCL.X, ptCL.Y - 14, ptCL.X, ptCL.Y + 14)
                Case 14
                    x += 7
                    y += 7
                    w -= 14
                    h -= 14
                    dbGraphics.DrawRectangle(rpen, x, y, w, h)
                    dbGraphics.DrawLine(rpen, ptCL.X - 14, ptCL.Y - 14, ptCL.X + 14, ptCL.Y + 14)
                    dbGraphics.DrawLine(rpen, ptCL.X + 14, ptCL.Y - 14, ptCL.X - 14, ptCL.Y + 14)
                Case 15
                    x += 7
                    y += 7
                    w -= 14
                    h -= 14
                    dbGraphics.DrawRectangle(rpen, x, y, w, h)
                    dbGraphics.DrawLine(rpen, ptCL.X, ptCL.Y, ptCL.X, ptCL.Y - 11)
                Case 16
                    x += 7
                    y += 7
                    w -= 14
                    h -= 14
                    dbGraphics.DrawRectangle(rpen, x, y, w, h)
                    dbGraphics.FillRectangle(rbrush, New Rectangle(ptCL.X - 1, ptCL.Y - 1, 3, 3))
                    ' After the inset square is drawn, x, y, w and h are reset to the circle's
                    ' box, so the circle is centred on the cell rather than placed at the square's
                    ' corner.
                    x = ptCL.X - 10
                    y = ptCL.Y - 10
                    w = 20
                    h = 20
                    dbGraphics.DrawArc(rpen, x, y, w, h, 0, 360)
                Case 17
                    x += 7
                    y += 7
                    w -= 14
                    h -= 14
                    dbGraphics.DrawRectangle(rpen, x, y, w, h)
                    x = ptCL.X - 10
                    y = ptCL.Y - 10
                    w = 20
                    h = 20
                    dbGraphics.DrawArc(rpen, x, y, w, h, 0, 360)
                Case 18
                    x += 7
                    y += 7
                    w -= 14
                    h -= 14
                    dbGraphics.DrawRectangle(rpen, x, y, w, h)
                    dbGraphics.DrawLine(rpen, ptCL.X - 14, ptCL.Y, ptCL.X + 14, ptCL.Y)
                    dbGraphics.DrawLine(rpen, ptCL.X, ptCL.Y - 14, ptCL.X, ptCL.Y + 14)
                    x = ptCL.X - 10
                    y = ptCL.Y - 10
                    w = 20
                    h = 20
                    dbGraphics.DrawArc(rpen, x, y, w, h, 0, 360)
                Case 19
                    x += 7
                    y += 7
                    w -= 14
                    h -= 14
                    dbGraphics.DrawRectangle(rpen, x, y, w, h)
                    dbGraphics.DrawLine(rpen, ptCL.X - 14, ptCL.Y - 14, ptCL.X + 14, ptCL.Y + 14)
                    dbGraphics.DrawLine(rpen, ptCL.X + 14, ptCL.Y - 14, ptCL.X - 14, ptCL.Y + 14)
                    x = ptCL.X - 10
                    y = ptCL.Y - 10
                    w = 20
                    h = 20
                    dbGraphics.DrawArc(rpen, x, y, w, h, 0, 360)
                Case 20
                    x += 7
                    y += 7
                    w -= 14
                    h -= 14
                    dbGraphics.DrawRectangle(rpen, x, y, w, h)
                    dbGraphics.DrawLine(rpen, ptCL.X, ptCL.Y, ptCL.X, ptCL.Y - 11)
                    x = ptCL.X - 10
                    y = ptCL.Y - 10
                    w = 20
                    h = 20
                    dbGraphics.DrawArc(rpen, x, y, w, h, 0, 360)
            End Select
            rpen.Dispose()
            rbrush.Dispose()
        Next
        ' Invalidate only queues a repaint, and the bitmap is complete by this point, so Paint
        ' copies a finished image.
        Invalidate()
    End Sub
    'Draw to graphics, flicker free
    Private Sub PointStylesForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        e.Graphics.DrawImage(db, 0, 0)
    End Sub

    ''' <summary>
    ''' A press inside a cell makes that cell both hovered and selected, and a press outside every
    ''' cell changes nothing.
    ''' </summary>
    Private Sub PointStylesForm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        For idx As Integer = 1 To pointRect.Count
            Dim Rect As RectangleF = pointRect(idx)
            Dim x As Single = Rect.X
            Dim y As Single = Rect.Y
            Dim w As Single = Rect.Width
            Dim h As Single = Rect.Height
            If Rect.Contains(New PointF(e.X, e.Y)) Then
                TestRectangleIdx1 = idx
                SelectedPointIdx = idx
                DrawStyles()

                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stores the chosen style and size in the document and in saved settings under the Format
    ''' section, then asks the document to redraw and closes the dialog.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The size is parsed before the style index is assigned or either setting is saved.
        ' Text that is not a number leaves the dialog open with nothing changed.
        Dim ptSize As Double
        If Not Double.TryParse(TextBoxPointSize.Text, ptSize) Then Exit Sub
        ' Converts back to the zero-based index that Load started from.
        ActiveDoc1.idxPtCurStyle = SelectedPointIdx - 1
        ActiveDoc1.PtCurSize = ptSize
        SaveSetting(prg_Name, "Format", "CurrentPointStyle", ActiveDoc1.idxPtCurStyle)
        SaveSetting(prg_Name, "Format", "CurrentPointSize", ActiveDoc1.PtCurSize)
        ' Relative mode stores the size scaled by the page width: a size of 2 on a page 100 wide
        ' gives PtSizeRel 2 / 100 * 5 = 0.1. Absolute mode copies the size unchanged.
        If RadioButtonRelative.Checked = True Then
            ActiveDoc1.bPtSizeAbs = 0
            ActiveDoc1.PtSizeRel = ActiveDoc1.PtCurSize / ActiveDoc1.Cv.Page.Size.Width * 5
        Else
            ActiveDoc1.PtSizeRel = ActiveDoc1.PtCurSize
            ActiveDoc1.bPtSizeAbs = 1
        End If
        ' These three document calls run after the new values are assigned, so they see the new
        ' style and size.
        ActiveDoc1.DrawPLAY(False)
        ActiveDoc1.RedrawDrawing()
        ActiveDoc1.ResetBuffers()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without touching the document or the saved settings.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Label2 names the unit that the size box is read in for the chosen mode.
    ''' </summary>
    Private Sub RadioButtonRelative_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonRelative.CheckedChanged
        Label2.Text = "%"
    End Sub

    Private Sub RadioButtonAbsolute_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonAbsolute.CheckedChanged
        Label2.Text = "Points"
    End Sub
End Class
