' Draws a colour-picker panel and reports the user's pick through public fields and properties.
' The static layout is rendered once into doubleBufferImage, which becomes the BackgroundImage:
' the two rows at the top, nine columns of swatches from dic (the sixth row set lower), up to
' eight recent colours from ColorDictionaryCustom, a history button and a more-colours row. The
' Paint handler only draws the highlight for the current hoverArea on top of that image. MouseMove
' turns the pointer position into hoverArea, last_ground and activecolor, and MouseUp turns that
' state into ByLayerBit, UseTrueColor and RenkSecildi and closes ExternalForm. dic must be filled
' before DrawMe runs, and ExternalForm must be set before a click on a swatch.
Imports System.Drawing.Drawing2D
Public Class ThemeColorPicker
    Dim xyPoints() As Integer = {}
    ''' <summary>
    ''' Drawing surface of doubleBufferImage; it is replaced together with the bitmap on every
    ''' resize, so DrawMe always paints into the current buffer.
    ''' </summary>
    Dim g As Graphics
    ''' <summary>
    ''' Field initializers run in the constructor, so these copy the control's font at creation
    ''' time; font7 is a fixed 7.5 pt size used only for the RGB readout.
    ''' </summary>
    Dim font0 As Font = New Font(Me.Font.FontFamily, Me.Font.Size, Me.Font.Style)
    Dim font7 As Font = New Font(Me.Font.FontFamily, 7.5F, Me.Font.Style)
    Dim _activecolor As Color
    ''' <summary>
    ''' VB Collection with the colours as items and the ama strings as keys; Add throws if a key
    ''' repeats, so every key used in FillcolorDictionary must be distinct, while the same colour
    ''' may appear under two keys.
    ''' </summary>
    Public dic As Collection
    Dim doubleBufferImage As Bitmap
    ''' <summary>
    ''' Colour under the pointer, set by MouseMove and read by Paint and by the host after the
    ''' picker closes; hovering a grid cell with no colour leaves the previous value in place.
    ''' </summary>
    Public Property activecolor() As Color
        Get
            Return _activecolor
        End Get
        Set(ByVal value As Color)
            _activecolor = value
        End Set
    End Property

    ''' <summary>
    ''' Set True only when a click actually picks a colour; ClickColor clears it first, so a click
    ''' on an empty area leaves it False.
    ''' </summary>
    Public RenkSecildi As Boolean
    ''' <summary>
    ''' True only when the colour came from the overflow history menu opened by the button in the
    ''' recent row.
    ''' </summary>
    Public RacentRenkEkleme As Boolean
    ''' <summary>
    ''' When True, the two top rows are drawn greyed, get no hover highlight and cannot be clicked,
    ''' because MouseMove never sets hoverArea 1 or 2.
    ''' </summary>
    Public BylayerDisable As Boolean

    Private iByLayerBit As Integer
    ''' <summary>
    ''' 0 for an ordinary colour, 1 after clicking the top row, 2 after clicking the second row;
    ''' reset to 0 at the start of every MouseUp.
    ''' </summary>
    Public Property ByLayerBit() As Integer
        Get
            Return iByLayerBit
        End Get
        Set(ByVal value As Integer)
            iByLayerBit = value
        End Set
    End Property
    Public Property UseTrueColor() As Boolean
        Get
            Return iUseTrueColor
        End Get
        Set(ByVal value As Boolean)
            iUseTrueColor = value
        End Set
    End Property
    Private iUseTrueColor As Boolean
    ''' <summary>
    ''' True only while the ColorForm dialog opened from the more-colours row is showing.
    ''' </summary>
    Public Property MoreColorOpen As Boolean
        Get
            Return _MoreColorOpen
        End Get
        Set(ByVal value As Boolean)
            _MoreColorOpen = value
        End Set
    End Property
    Private _MoreColorOpen As Boolean
    ''' <summary>
    ''' Form hosting the picker; every successful pick calls Close on it, so it must be set before a
    ''' swatch can be clicked.
    ''' </summary>
    Public Property ExternalForm As Form = Nothing

    Private Sub ThemeColorPicker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Turning on double buffering and user painting keeps the hover highlight from flickering
        ' over the background bitmap.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.UpdateStyles()
        Me.BackColor = Color.FromArgb(90, 90, 90)

        ' The buffer is created at the current size, but setting Size below raises Resize, and
        ' redrawBuffer then replaces it with one of the final size.
        doubleBufferImage = New Bitmap(Me.Width, Me.Height)
        g = Graphics.FromImage(doubleBufferImage)
        ' dic is created before Size is set, because redrawBuffer skips drawing while dic is
        ' Nothing and DrawMe reads dic.
        dic = New Collection
        FillcolorDictionary()
        ' A minimum size equal to the layout size keeps the fixed-coordinate layout from being
        ' clipped by shrinking.
        Me.Size = New Size(205, 270)
        Me.MinimumSize = Me.Size

        DrawMe()
        Me.BackgroundImage = doubleBufferImage
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Fills dic with the palette colours under keys taken from ama; DrawMe finds a swatch by
    ''' building its key from ama.LayuoutStr plus column and row, so a cell whose key is absent is
    ''' left empty.
    ''' </summary>
    Private Sub FillcolorDictionary()
        dic.Add(Color.FromArgb(255, 0, 0, 0), ama.BlackColorStr)
        dic.Add(Color.FromArgb(255, 99, 100, 102), ama.Grayscale10)
        dic.Add(Color.FromArgb(255, 147, 149, 152), ama.Grayscale20)
        dic.Add(Color.FromArgb(255, 199, 200, 202), ama.Grayscale30)
        dic.Add(Color.FromArgb(255, 255, 255, 255), ama.WhiteColor)
        dic.Add(Color.FromArgb(255, 248, 215, 49), ama.colorRed1)
        dic.Add(Color.FromArgb(255, 241, 235, 31), ama.colorRed2)
        dic.Add(Color.FromArgb(255, 244, 238, 81), ama.colorRed3)
        dic.Add(Color.FromArgb(255, 247, 242, 129), ama.colorRed4)
        dic.Add(Color.FromArgb(255, 248, 246, 176), ama.colorRed5)
        dic.Add(Color.FromArgb(255, 205, 105, 40), ama.colorRed6)
        dic.Add(Color.FromArgb(255, 242, 103, 34), ama.colorRed7)
        dic.Add(Color.FromArgb(255, 248, 153, 30), ama.colorRed8)
        dic.Add(Color.FromArgb(255, 254, 204, 102), ama.colorRed9)
        dic.Add(Color.FromArgb(255, 254, 234, 185), ama.colorRed10)
        dic.Add(Color.FromArgb(255, 153, 27, 30), ama.colorRed11)
        dic.Add(Color.FromArgb(255, 205, 32, 39), ama.colorRed12)
        dic.Add(Color.FromArgb(255, 237, 31, 36), ama.colorRed13)
        dic.Add(Color.FromArgb(255, 242, 113, 114), ama.colorRed14)
        dic.Add(Color.FromArgb(255, 247, 171, 174), ama.colorRed15)
        dic.Add(Color.FromArgb(255, 100, 33, 101), ama.colorRed16)
        dic.Add(Color.FromArgb(255, 147, 39, 143), ama.colorRed17)
        dic.Add(Color.FromArgb(255, 169, 83, 160), ama.colorRed18)
        dic.Add(Color.FromArgb(255, 209, 156, 199), ama.colorRed19)
        dic.Add(Color.FromArgb(255, 221, 179, 212), ama.colorRed20)
        dic.Add(Color.FromArgb(255, 41, 49, 137), ama.colorRed21)
        dic.Add(Color.FromArgb(255, 69, 84, 165), ama.colorRed22)
        dic.Add(Color.FromArgb(255, 94, 103, 175), ama.colorRed23)
        dic.Add(Color.FromArgb(255, 152, 152, 204), ama.colorRed24)
        dic.Add(Color.FromArgb(255, 206, 204, 230), ama.colorRed25)
        dic.Add(Color.FromArgb(255, 34, 52, 110), ama.colorRed26)
        dic.Add(Color.FromArgb(255, 16, 86, 137), ama.colorRed27)
        dic.Add(Color.FromArgb(255, 39, 118, 187), ama.colorRed28)
        dic.Add(Color.FromArgb(255, 122, 175, 223), ama.colorRed29)
        dic.Add(Color.FromArgb(255, 173, 221, 247), ama.colorRed30)
        dic.Add(Color.FromArgb(255, 19, 103, 52), ama.colorRed31)
        dic.Add(Color.FromArgb(255, 19, 155, 72), ama.colorRed32)
        dic.Add(Color.FromArgb(255, 88, 186, 72), ama.colorRed33)
        dic.Add(Color.FromArgb(255, 175, 217, 170), ama.colorRed34)
        dic.Add(Color.FromArgb(255, 215, 235, 210), ama.colorRed35)
        dic.Add(Color.FromArgb(255, 114, 116, 48), ama.colorRed36)
        dic.Add(Color.FromArgb(255, 153, 155, 55), ama.colorRed37)
        dic.Add(Color.FromArgb(255, 200, 201, 45), ama.colorRed38)
        dic.Add(Color.FromArgb(255, 229, 232, 120), ama.colorRed39)
        dic.Add(Color.FromArgb(255, 237, 238, 153), ama.colorRed40)
        dic.Add(Color.FromArgb(255, 255, 0, 0), ama.redRed)
        dic.Add(Color.FromArgb(255, 255, 255, 0), ama.redYellow)
        dic.Add(Color.FromArgb(255, 0, 255, 0), ama.redGreen)
        dic.Add(Color.FromArgb(255, 0, 255, 255), ama.redCyan)
        dic.Add(Color.FromArgb(255, 0, 0, 255), ama.redBlue)
        dic.Add(Color.FromArgb(255, 255, 0, 255), ama.redMagenta)
        dic.Add(Color.FromArgb(255, 255, 255, 255), ama.redWhite)
        dic.Add(Color.FromArgb(255, 128, 128, 128), ama.redGray)
        dic.Add(Color.FromArgb(255, 192, 192, 192), ama.redLightGray)

    End Sub

    ''' <summary>
    ''' Rebuilds the background bitmap whenever the control's size changes, so the separator lines
    ''' and highlight bands that span Me.Width follow the new width.
    ''' </summary>
    Private Sub redrawBuffer(ByVal sender As Object, ByVal e As EventArgs) _
        Handles Me.Resize
        If Not dic Is Nothing Then
            ' A zero width or height makes the Bitmap constructor throw; the empty catch keeps the
            ' previous buffer and drawing.
            Try
                doubleBufferImage = New Bitmap(Me.Width, Me.Height)
                g = Graphics.FromImage(doubleBufferImage)
                DrawMe()
                Me.BackgroundImage = doubleBufferImage
                Me.Invalidate()
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Paints the whole static layout into g; it must run after dic is filled and after g points at
    ''' the current buffer.
    ''' </summary>
    Public Sub DrawMe()
        Dim yy = 9
        Dim Colorrow0 As New Drawing.Point()
        ' Nine columns (i = 0..8) by six rows (j = 1..6), 22 pixels apart. For example, i = 2, j =
        ' 3 gives the cell at (49, 111).
        For i As Integer = 0 To yy - 1
            For j As Integer = 1 To 6
                Dim nextPoint = New Drawing.Point(i * 22 + 5, j * 22 + 45)
                ' The sixth row is pushed 25 pixels lower (to y = 202) to leave room for its
                ' label; MouseMove treats this row as its own hover area.
                If j = 6 Then
                    nextPoint = New Drawing.Point(nextPoint.X, nextPoint.Y + 25)
                End If

                ' After the loop this holds the last cell (i = 8, j = 6, y = 202), and the two
                ' section labels are placed relative to it.
                Colorrow0 = nextPoint
                If dic.Contains(ama.LayuoutStr & i & j) Then
                    Dim kv = dic.Item(ama.LayuoutStr & i & j)
                    Dim myColor As Color = kv
                    g.FillRectangle(New SolidBrush(myColor), New RectangleF(nextPoint.X, nextPoint.Y, 15, 15))
                    g.DrawRectangle(Pens.LightGray, New Rectangle(nextPoint.X - 1, nextPoint.Y - 1, 16, 16))
                End If
            Next
        Next
        Dim PrevX0 As New Drawing.Point()
        Dim recentIndex As Integer = 0

        ' Walks at most eight entries from the newest (index Count) backwards, drawing them left
        ' to right. The i > 0 test skips indexes that fall below 1 when fewer than eight colours
        ' exist; with Count = 3 only indexes 3, 2 and 1 are drawn.
        For i As Integer = ColorDictionaryCustom.Count To ColorDictionaryCustom.Count - 7 Step -1
            If i > 0 Then
                Dim nextPoint = New Drawing.Point(recentIndex * 22 + 5, 201)
                ' Recent swatches sit on one row at y = 251, the row MouseMove tests as 250 to
                ' 270.
                nextPoint = New Drawing.Point(nextPoint.X, nextPoint.Y + 50)
                Dim kv = ColorDictionaryCustom.Item(i)
                Dim myColor As Color = kv
                g.FillRectangle(New SolidBrush(myColor), New RectangleF(nextPoint.X, nextPoint.Y, 15, 15))
                g.DrawRectangle(Pens.LightGray, New Rectangle(nextPoint.X - 1, nextPoint.Y - 1, 16, 16))

                ' Remembers the row position of the recent colours so the separators and the
                ' more-colours row are placed under it.
                PrevX0 = nextPoint
                recentIndex += 1
            End If

        Next

        Dim dy = New Drawing.Point(181, 199)
        ' The history button's top-left corner ends up at (181, 254), inside the x range 181 to
        ' 203 that MouseMove treats as hoverArea 7.
        dy = New Drawing.Point(dy.X, dy.Y + 55)

        g.DrawImage(My.Resources.svmu16, New Point(dy.X + 4, dy.Y + 8))
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit

        DrawByLayer(g, False)
        DrawByBlock(g, False)

        g.DrawString(ama.topLayoutStr, font0, Brushes.White, New Point(5, Colorrow0.Y - 18))
        ' With no recent colours PrevX0 was never set, so a default row at y = 250 keeps the lines
        ' and the more-colours row in place.
        If PrevX0.Y = 0 Then
            PrevX0 = New Drawing.Point(5, 250)
        End If
        g.DrawString(ama.leftLayoutStr, font0, Brushes.White, New Point(5, Colorrow0.Y + 30))
        ' Two separators frame the recent row: with the row at 251 they fall at y = 246 and 271.
        g.DrawLine(Pens.DarkGray, New PointF(5, PrevX0.Y - 5), New PointF(Me.Width - 5, PrevX0.Y - 5))
        g.DrawLine(Pens.DarkGray, New PointF(5, PrevX0.Y + 20), New PointF(Me.Width - 5, PrevX0.Y + 20))
        drawMoreColors(g, PrevX0, False)
        g.DrawRectangle(New Pen(Color.FromArgb(30, 30, 30), 2), New Rectangle(0, 0, Me.Width - 1, Me.Height - 1))
    End Sub

    ''' <summary>
    ''' Draws only the highlight for hoverArea over the background image; Invalidate repaints the
    ''' background first, so the previous highlight disappears without being erased explicitly.
    ''' </summary>
    Private Sub Ondraw(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Select Case hoverArea
            Case 1
                DrawByLayer(e.Graphics, True)
            Case 2
                DrawByBlock(e.Graphics, True)
            Case 3
                ' Enlarges the hovered swatch by 2 pixels on each side (19×19 around the 15×15
                ' cell) and prints its RGB values at the top right, next to the two top rows.
                e.Graphics.FillRectangle(New SolidBrush(activecolor), New Rectangle(last_ground.X - 2, last_ground.Y - 2, 19, 19))
                e.Graphics.DrawString(ama.ColorValuePrefix & activecolor.R & ama.ColorValueSeparator & activecolor.G & ama.ColorValueSeparator & activecolor.B & ama.ColorValueSuffix, font7, Brushes.White, New Point(Me.Width - 100, 50))
            Case 4
                e.Graphics.FillRectangle(New SolidBrush(activecolor), New Rectangle(last_ground.X - 2, last_ground.Y - 2, 19, 19))
                e.Graphics.DrawString(ama.ColorValuePrefix & activecolor.R & ama.ColorValueSeparator & activecolor.G & ama.ColorValueSeparator & activecolor.B & ama.ColorValueSuffix, font7, Brushes.White, New Point(Me.Width - 100, 50))
            Case 5
                e.Graphics.FillRectangle(New SolidBrush(activecolor), New Rectangle(last_ground.X - 2, last_ground.Y - 2, 19, 19))
                e.Graphics.DrawString(ama.ColorValuePrefix & activecolor.R & ama.ColorValueSeparator & activecolor.G & ama.ColorValueSeparator & activecolor.B & ama.ColorValueSuffix, font7, Brushes.White, New Point(Me.Width - 100, 50))
            Case 6
                drawMoreColors(e.Graphics, last_ground, True)
            ' Shades the history button, at the same fixed spot where DrawMe drew its icon.
            Case 7
                Dim dy = New Drawing.Point(181, 255)
                e.Graphics.FillRectangle(New SolidBrush(Color.DarkGray), New RectangleF(dy.X, dy.Y, 15, 15))
                e.Graphics.DrawImage(My.Resources.svmu16, New Point(dy.X + 4, dy.Y + 5))
        End Select
    End Sub

    ''' <summary>
    ''' Draws the top row; with altlik True a vertical gradient band across the control marks it as
    ''' hovered, and when BylayerDisable is set the swatch and text are greyed and the band is never
    ''' drawn.
    ''' </summary>
    Public Sub DrawByLayer(ByVal graphic1 As Graphics, altlik As Boolean)
        Dim nextPoint = New Drawing.Point(10, 8)
        Dim myColor As Color = Color.FromArgb(255, 255, 255)
        Dim textbrush As SolidBrush = New SolidBrush(Color.FromArgb(255, 255, 255))
        If BylayerDisable Then
            myColor = Color.FromArgb(99, 99, 99)
            textbrush = New SolidBrush(Color.FromArgb(150, 150, 150))
        End If

        If altlik And Not BylayerDisable Then
            Dim lb As LinearGradientBrush = New LinearGradientBrush(New RectangleF(nextPoint.X - 5, nextPoint.Y - 3, Me.Width - 10, 22), Color.FromArgb(150, 150, 150), Color.FromArgb(90, 90, 90), LinearGradientMode.Vertical)
            graphic1.FillRectangle(lb, New RectangleF(nextPoint.X - 5, nextPoint.Y - 3, Me.Width - 10, 22))
            graphic1.DrawRectangle(New Pen(Color.FromArgb(50, 50, 50)), New Rectangle(nextPoint.X - 5, nextPoint.Y - 3, Me.Width - 10, 22))
        End If
        graphic1.FillRectangle(New SolidBrush(myColor), New RectangleF(nextPoint.X, nextPoint.Y, 15, 15))
        graphic1.DrawRectangle(Pens.LightGray, New Rectangle(nextPoint.X - 1, nextPoint.Y - 1, 16, 16))
        graphic1.DrawString(ama.LayerText, font0, textbrush, New Point(nextPoint.X + 25, nextPoint.Y))
    End Sub

    ''' <summary>
    ''' Same drawing as DrawByLayer, for the second row at y = 33, which MouseMove tests as y from
    ''' 25 to 50.
    ''' </summary>
    Public Sub DrawByBlock(ByVal graphic1 As Graphics, altlik As Boolean)
        Dim nextPoint = New Drawing.Point(10, 33)
        Dim myColor As Color = Color.FromArgb(255, 255, 255)
        Dim textbrush As SolidBrush = New SolidBrush(Color.FromArgb(255, 255, 255))
        If BylayerDisable Then
            myColor = Color.FromArgb(99, 99, 99)
            textbrush = New SolidBrush(Color.FromArgb(150, 150, 150))
        End If

        If altlik And Not BylayerDisable Then
            Dim lb As LinearGradientBrush = New LinearGradientBrush(New RectangleF(nextPoint.X - 5, nextPoint.Y - 3, Me.Width - 10, 22), Color.FromArgb(150, 150, 150), Color.FromArgb(90, 90, 90), LinearGradientMode.Vertical)
            graphic1.FillRectangle(lb, New RectangleF(nextPoint.X - 5, nextPoint.Y - 3, Me.Width - 10, 22))
            graphic1.DrawRectangle(New Pen(Color.FromArgb(50, 50, 50)), New Rectangle(nextPoint.X - 5, nextPoint.Y - 3, Me.Width - 10, 22))
        End If

        graphic1.FillRectangle(New SolidBrush(myColor), New RectangleF(nextPoint.X, nextPoint.Y, 15, 15))
        graphic1.DrawRectangle(Pens.LightGray, New Rectangle(nextPoint.X - 1, nextPoint.Y - 1, 16, 16))
        graphic1.DrawString(ama.ByBlockText, font0, textbrush, New Point(nextPoint.X + 25, nextPoint.Y))
    End Sub

    ''' <summary>
    ''' Draws the more-colours row 27 to 28 pixels below lastP2; the hover call passes (5, 250) and
    ''' shifts it 2 pixels so the band lines up with the row DrawMe placed under the recent row at
    ''' 251.
    ''' </summary>
    Public Sub drawMoreColors(ByVal graphic1 As Graphics, lastP2 As Point, altlik As Boolean)
        If altlik Then
            lastP2 = New Drawing.Point(lastP2.X, lastP2.Y + 2)

            Dim lb As LinearGradientBrush = New LinearGradientBrush(New RectangleF(5, lastP2.Y + 24, Me.Width - 10, 22), Color.FromArgb(150, 150, 150), Color.FromArgb(90, 90, 90), LinearGradientMode.Vertical)
            graphic1.FillRectangle(lb, New RectangleF(5, lastP2.Y + 24, Me.Width - 10, 22))
            graphic1.DrawRectangle(New Pen(Color.FromArgb(50, 50, 50)), New Rectangle(5, lastP2.Y + 24, Me.Width - 10, 22))
        End If

        graphic1.DrawImage(My.Resources.VLICON_SETTING_ENTRY, New Point(8, lastP2.Y + 27))
        graphic1.DrawString(ama.MoreColorText, font0, Brushes.White, New Point(28, lastP2.Y + 28))
    End Sub

    ''' <summary>
    ''' Maps the pointer to a hoverArea code (0 none, 1 and 2 the top rows, 3 grid, 4 sixth row, 5
    ''' recent colour, 6 more colours, 7 history button) and stores the highlighted cell in
    ''' last_ground; the y bands are tested top to bottom, so their order matters.
    ''' </summary>
    Private Sub mmove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        hoverArea = 0
        last_xy = e.Location
        Dim y = e.Y
        If y < 25 Then
            If Not BylayerDisable Then
                hoverArea = 1
                Me.Invalidate()
            End If
        ElseIf y < 50 Then
            If Not BylayerDisable Then
                hoverArea = 2
                Me.Invalidate()
            End If
        ElseIf y > 67 Then
            ' Grid rows 1 to 5 start at y = 67 and end before the sixth row; the x limits of 5 to
            ' 203 cover all nine columns.
            If e.Y < 170 AndAlso (e.X > 5 And e.X < 203) Then
                hoverArea = 3
                ' Cell from the pointer. For example, (60, 100) gives u = Int(55 / 22) = 2 and v =
                ' Int(33 / 22) = 1, so the key uses column 2, row 2 and the highlight snaps to
                ' (49, 89).
                Dim u = Int((e.Location.X - 5) / 22)
                Dim v = Int((e.Location.Y - 67) / 22)
                last_ground = New Drawing.Point(CInt(u * 22 + 5), CInt(v * 22 + 67))
                If dic.Contains(ama.LayuoutStr & u & (v + 1)) Then
                    Dim kv = dic.Item(ama.LayuoutStr & u & (v + 1))
                    activecolor = kv
                    Me.Invalidate()
                Else
                    Me.Invalidate()
                End If
            ElseIf e.Y > 203 And e.Y < 203 + 17 AndAlso (e.X > 5 And e.X < 203) Then
                hoverArea = 4
                Dim u = Int((e.Location.X - 5) / 22)
                last_ground = New Drawing.Point(CInt(u * 22 + 5), 202)
                Select Case u
                    Case 0
                        activecolor = Color.FromArgb(255, 0, 0)
                    Case 1
                        activecolor = Color.FromArgb(255, 255, 0)
                    Case 2
                        activecolor = Color.FromArgb(0, 255, 0)
                    Case 3
                        activecolor = Color.FromArgb(0, 255, 255)
                    Case 4
                        activecolor = Color.FromArgb(0, 0, 255)
                    Case 5
                        activecolor = Color.FromArgb(255, 0, 255)
                    Case 6
                        activecolor = Color.FromArgb(255, 255, 255)
                    Case 7
                        activecolor = Color.FromArgb(65, 65, 65)
                    Case 8
                        activecolor = Color.FromArgb(128, 128, 128)

                End Select

                Me.Invalidate()

            ElseIf e.Y > 250 And e.Y < 250 + 20 Then
                ' Recent row: column u counts from the newest entry, so u = 2 selects index Count
                ' − 2 when it exists; the early Return keeps the code below from resetting
                ' hoverArea.
                If e.X > 5 And e.X < 181 Then
                    Dim u = Int((e.Location.X - 5) / 22)

                    Dim counter As Integer = 0
                    For i As Integer = ColorDictionaryCustom.Count To ColorDictionaryCustom.Count - 7 Step -1
                        If i > 0 Then
                            If counter = u Then
                                Dim kv = ColorDictionaryCustom.Item(i)
                                activecolor = kv
                                hoverArea = 5
                                last_ground = New Drawing.Point(CInt(u * 22 + 5), 250)
                                Me.Invalidate()
                                Return
                            End If
                            counter += 1
                        End If

                    Next

                End If
                ' Reached when no recent colour matched; x from 181 to 203 is the history button,
                ' and any other x clears the highlight.
                If e.X > 181 And e.X < 203 Then
                    hoverArea = 7
                    last_ground = New Drawing.Point(181, 250)
                    Me.Invalidate()
                Else
                    hoverArea = 0
                    Me.Invalidate()
                End If

            ElseIf e.Y > 250 Then
                ' Only y of 270 or more gets here, since y = 250 fails both the band test and this
                ' test and ends in the Else.
                hoverArea = 6
                last_ground = New Drawing.Point(5, 250)
                Me.Invalidate()
            Else
                hoverArea = 0
                Me.Invalidate()
            End If

        Else
            hoverArea = 0
            Me.Invalidate()
        End If

    End Sub

    Private Sub ThemeColorPicker_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
    End Sub

    ''' <summary>
    ''' Top-left of the highlighted cell, shared by MouseMove, Paint and the 19×19 highlight
    ''' rectangle.
    ''' </summary>
    Private last_ground As Point
    Private last_xy As Point
    ''' <summary>
    ''' Hover state written by MouseMove and read by Paint and ClickColor; a click acts on whatever
    ''' the last mouse move chose.
    ''' </summary>
    Private hoverArea As Integer

    ''' <summary>
    ''' Acts on MouseUp according to the hover state; cases 1 to 5 keep the activecolor set while
    ''' hovering and close the host form.
    ''' </summary>
    Private Sub ClickColor(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' Clearing the result flags first means an area that is not handled below (hoverArea 0)
        ' leaves no stale selection.
        ByLayerBit = 0
        RenkSecildi = False
        RacentRenkEkleme = False
        Select Case hoverArea
            Case 1
                ByLayerBit = 1
                UseTrueColor = False
                RenkSecildi = True
                ExternalForm.Close()
            Case 2
                ByLayerBit = 2
                UseTrueColor = False
                RenkSecildi = True
                ExternalForm.Close()
            Case 3
                ' Only grid swatches are reported as true colours; the sixth row, the recent
                ' colours and the two top rows set UseTrueColor to False.
                UseTrueColor = True
                RenkSecildi = True
                ExternalForm.Close()
            Case 4
                UseTrueColor = False
                RenkSecildi = True
                ExternalForm.Close()
            Case 5
                UseTrueColor = False
                RenkSecildi = True
                ExternalForm.Close()
            Case 6
                Try
                    MoreColorOpen = True
                    Dim w = New ColorForm
                    ' Centres the dialog on the pointer.
                    w.Location = New Point(CInt(Cursor.Position.X - (w.Width / 2)), CInt(Cursor.Position.Y - (w.Height / 2)))

                    w.ShowDialog()
                    If Not w.Cancelme Then
                        ' Only the RGB channels are copied, so the stored colour is always fully
                        ' opaque.
                        activecolor = Color.FromArgb(CInt(w.outColor.R), CInt(w.outColor.G), CInt(w.outColor.B))
                        ' The assignments that follow leave UseTrueColor equal to
                        ' w.outColor.UseTrueColor, while ByLayerBit becomes 0.
                        UseTrueColor = w.outColor.UseTrueColor
                        ByLayerBit = 0
                        UseTrueColor = False
                        If w.outColor.UseTrueColor Then
                            UseTrueColor = True
                        End If
                        RenkSecildi = True

                    End If
                    MoreColorOpen = False
                    ' The host form closes whether the dialog was accepted or cancelled;
                    ' RenkSecildi stays False after a cancel.
                    ExternalForm.Close()
                Catch ex As Exception

                End Try
            Case 7
                Dim contextMenuStrip1 As System.Windows.Forms.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip()

                ' Lists the history beyond the eight shown in the recent row: indexes Count − 8
                ' down to Count − 19, at most twelve, skipping any below 1. With Count = 10 only
                ' indexes 2 and 1 appear.
                For i As Integer = ColorDictionaryCustom.Count - 8 To ColorDictionaryCustom.Count - 19 Step -1
                    If i > 0 Then
                        Dim kv = ColorDictionaryCustom.Item(i)

                        ' activecolor is reused to paint each icon, so after the loop it holds the
                        ' colour of the last entry listed.
                        activecolor = kv

                        Dim customMenuItem As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()

                        Dim customMenuItembrush As System.Windows.Forms.ToolStripMenuItem = customMenuItem

                        Dim bitmap1 As Bitmap = New Bitmap(16, 16)
                        Dim graphics1 As Graphics = System.Drawing.Graphics.FromImage(bitmap1)
                        graphics1.FillRectangle(New System.Drawing.SolidBrush(activecolor), New System.Drawing.RectangleF(0, 0, 15, 15))
                        graphics1.DrawRectangle(System.Drawing.Pens.Black, New System.Drawing.Rectangle(0, 0, 15, 15))
                        customMenuItembrush.Image = bitmap1
                        customMenuItembrush.Text = activecolor.ToString()
                        ' The index is kept in Tag so the click handler can read the colour back
                        ' from ColorDictionaryCustom.
                        customMenuItembrush.Tag = i
                        customMenuItembrush.ForeColor = Drawing.Color.Black
                        contextMenuStrip1.Items.Add(customMenuItem)

                    End If

                Next
                contextMenuStrip1.AutoClose = True
                contextMenuStrip1.MaximumSize = New System.Drawing.Size(0, 300)
                ' Runs later, when an item is picked; it reports the item's colour as a true
                ' colour with RacentRenkEkleme set and closes the host form.
                AddHandler contextMenuStrip1.ItemClicked, Sub(se, eve)
                                                              Dim kv = ColorDictionaryCustom.Item(eve.ClickedItem.Tag)
                                                              activecolor = kv
                                                              UseTrueColor = True
                                                              ByLayerBit = 0
                                                              UseTrueColor = True
                                                              RenkSecildi = True
                                                              RacentRenkEkleme = True
                                                              ExternalForm.Close()
                                                          End Sub
                contextMenuStrip1.Show(Cursor.Position)

                ' Clearing hoverArea stops another MouseUp without a mouse move from opening a
                ' second menu.
                hoverArea = 0

        End Select

    End Sub

End Class
