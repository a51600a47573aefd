' Shows a scrollable, owner-drawn list inside a host form in one of three styles picked by
' MyStyle: 0 for the document's layers, 1 for 27 fixed line-weight rows, 2 for the line types. The
' drawme methods paint every row into an off-screen bitmap, and that bitmap becomes the panel's
' BackgroundImage. The Paint handler then draws a gradient hover row on top, at the position
' stored by the MouseMove handler. On mouse-up the Y position becomes a row index. For layers, the
' X position then decides whether a flag is toggled, the colour is edited or the layer becomes
' current. For the other styles the result goes into SelectedMenuItem and the host form is closed.
' The bitmap and its Graphics exist only after itemCount has been set, so itemHeight and itemCount
' must be set before any drawme call.
Option Explicit On
Imports PropertyGridEx
Imports PropertyGridEx.Controls


Public Class CustomPanelControl
    Inherits System.Windows.Forms.Panel

    ''' <summary>
    ''' Drawing surface over bmOff; it is recreated each time itemCount is set, and every Drawme
    ''' method paints through it.
    ''' </summary>
    Dim g As Drawing.Graphics
    Dim fNormal As Drawing.Font
    Dim fSelected As Drawing.Font
    ''' <summary>
    ''' Row index currently under the mouse, used by the Paint handler; -1 means no hover row is
    ''' drawn.
    ''' </summary>
    Private MouseOn As Integer
    ''' <summary>
    ''' Off-screen image holding all rows; it is sized from itemCount and reassigned as
    ''' BackgroundImage after each redraw.
    ''' </summary>
    Private bmOff As Bitmap
    ''' <summary>
    ''' Host form that is closed when a final choice is made (a line weight, a line type, or a click
    ''' on a layer name).
    ''' </summary>
    Private ExtrnalForm As Windows.Forms.Form
    Public MousePos As Point
    ''' <summary>
    ''' Set True around the confirmation dialogs and the colour picker, and False again once they
    ''' return.
    ''' </summary>
    Public MessageBoxVar As Boolean


    ''' <summary>
    ''' Layer names sorted alphabetically; this is the display order, so a row index in style 0
    ''' indexes this list rather than the document's layer collection.
    ''' </summary>
    Public resultDic As List(Of String)
    ''' <summary>
    ''' Layers keyed by name, filled only on the first DrawmeLayer call; Dictionary.Add throws if
    ''' two layers share a name.
    ''' </summary>
    Dim ga As Dictionary(Of String, Layers)
    ''' <summary>
    ''' Backing value for itemCount; it caps the hover row index in style 0.
    ''' </summary>
    Private MaxItemCount As Integer
    ''' <summary>
    ''' Only the fonts are prepared here; size, styles, item height and the bitmap are left unset.
    ''' </summary>
    Public Sub New()
        fNormal = New Font(Me.Font.FontFamily, Me.Font.Size, Me.Font.Style)
        fSelected = New Font(Me.Font.FontFamily, 7.5!, Me.Font.Style)
        ExtrnalForm = Nothing
    End Sub
    ''' <summary>
    ''' The host form must be non-null, because its size is read immediately to size the panel.
    ''' </summary>
    Public Sub New(ByVal ExternalForm As Form)
        fNormal = New Font(Me.Font.FontFamily, Me.Font.Size, Me.Font.Style)
        fSelected = New Font(Me.Font.FontFamily, 7.5!, Me.Font.Style)
        ExtrnalForm = Nothing
        Me.ExternalForm = ExternalForm
        ' The panel starts at the host form's size, and MinimumSize stops it from shrinking below
        ' that.
        Size = New Size(ExtrnalForm.Width, ExtrnalForm.Height)
        Me.MinimumSize = Me.Size
        BackColor = Color.FromArgb(90, 90, 90)
        ' Double buffering together with user painting means only the Paint handler and the
        ' background bitmap draw the control, which avoids flicker when Invalidate runs on every
        ' mouse move.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.UpdateStyles()
        ' Default row height is 18 pixels; itemCount is given a backing value here without going
        ' through its setter, so no bitmap exists yet.
        MaxItemCount = 1
        itemHeight = 18
        Me.AutoScroll = True

        ' Starts with no hovered row, so the first Paint draws no highlight.
        MouseOn = -1
        Me.BackgroundImageLayout = ImageLayout.None
        BackgroundImage = bmOff

        Invalidate()
    End Sub

    ''' <summary>
    ''' Dispatches on MyStyle; any value other than 0, 1 or 2 draws nothing.
    ''' </summary>
    Public Sub drawme()
        Select Case MyStyle
            Case 0
                DrawmeLayer()
            Case 1
                DrawmeLineWeight()
            Case 2
                DrawmeLineTypes()
        End Select
    End Sub
    ''' <summary>
    ''' Draws one row per layer name in resultDic. Each row shows visibility, frozen and lock icons
    ''' at x 3, 23 and 43, a colour swatch at x 66, and the name from x 90. The current layer is
    ''' highlighted.
    ''' </summary>
    Public Sub DrawmeLayer()
        Dim fgBrush As Brush = New SolidBrush(Color.White)
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
        g.Clear(Color.Transparent)
        ' Row width leaves room for a vertical scrollbar, 23 pixels, only when there are at least
        ' 13 items; otherwise the margin is 5.
        Dim scrollbarwidth = 23
        If itemCount < 13 Then
            scrollbarwidth = 5
        End If
        Dim i = 0

        ' The layer cache and the sorted names are built only once. Later calls reuse them, so the
        ' rows show the layers that existed on the first call.
        If ga Is Nothing Then
            ga = New Dictionary(Of String, Layers)

            For Each n As Layers In Class1.ActiveDoc1.Document.Layers.Values
                ga.Add(n.Name, n)
            Next

            resultDic = New List(Of String)(ga.Keys)
            resultDic.Sort()

        End If

        For Each keyEntry As String In resultDic
            Dim n = ga(keyEntry)
            ' Row i starts at y = i*itemHeight + 5; with itemHeight 18, row 2 spans y 41 to 59.
            Dim r As New RectangleF(2, i * itemHeight + 5, Width - scrollbarwidth, itemHeight)
            ' When the document has no current layer, the first entry of LayerList becomes
            ' current, and the line type and line weight settings are reset to match before the
            ' comparison below.
            If Class1.ActiveDoc1.Document.CurrentLayer Is Nothing Then
                Class1.ActiveDoc1.Document.CurrentLayer = Class1.ActiveDoc1.Document.LayerList(0)
                Class1.ActiveDoc1.Settings.LineType = Class1.ActiveDoc1.LineTypes(1)
                Class1.ActiveDoc1.Settings.LineWeight = Class1.ActiveDoc1.Settings.CurrentLayer.lineweight
            End If

            ' Layers are matched to the current layer by name, so the highlight follows the name
            ' rather than the object.
            If n.Name = Class1.ActiveDoc1.Document.CurrentLayer.name Then
                g.FillRectangle(New SolidBrush(Color.FromArgb(110, 110, 110)), r)

                g.DrawRectangle(New Pen(Color.FromArgb(50, 50, 50)), New Rectangle(CInt(r.X), CInt(r.Y), Me.Width - scrollbarwidth, itemHeight))
            End If

            ' Each icon is chosen from the layer's own flag, so the row always mirrors the state
            ' after a toggle in layerdegisiklikyap.
            g.DrawImage(IIf(n.IsVisible, My.Resources.Layer_ON, My.Resources.Layer_OFF), New Point(3, r.Y + 1))
            g.DrawImage(IIf(n.isFrozen, My.Resources.layerFrozen, My.Resources.Layerthawed), New Point(23, r.Y + 1))
            g.DrawImage(IIf(n.IsLocked, My.Resources.Layer_Locked, My.Resources.Layer_UnLocked), New Point(43, r.Y + 1))
            g.DrawRectangle(Pens.Gray, New Rectangle(66, r.Y + 2, 12, 12))
            g.FillRectangle(New SolidBrush(Color.FromArgb(n.color.R, n.color.G, n.color.B)), New RectangleF(67, r.Y + 3, 11, 11))
            ' Text is placed 3 pixels lower than the row top (i*itemHeight + 8) so it sits roughly
            ' centred in an 18-pixel row.
            g.DrawString(n.Name, fNormal, fgBrush, New Point(90, (i * itemHeight) + 8))

            i = i + 1

        Next
        ' Reassigning the bitmap makes the panel repaint with the new contents.
        BackgroundImage = bmOff
    End Sub

    ''' <summary>
    ''' Draws 27 fixed rows, indexes 0 to 26, matching the range handled by getLineWeight. Each row
    ''' has a horizontal sample line from x 5 to 55 and its label from x 60.
    ''' </summary>
    Public Sub DrawmeLineWeight()
        Dim Linename As String = ""
        Dim LineData As Single = 0.25F
        Dim fgBrush As Brush = Brushes.White
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
        ' The highlighted row is the index that LineWeightForm.getindexfromType returns for the
        ' document's current line weight.
        Dim selecteditem = LineWeightForm.getindexfromType(Class1.ActiveDoc1.Document.LineWeight)
        For i = 0 To 26
            ' Linename and LineData are passed in here and then used as this row's label and pen
            ' width.
            LineWeightForm.CizgiKalinlikCiz(i, Linename, LineData)
            If i = selecteditem Then
                Dim r As New RectangleF(2, i * itemHeight + 5, Width - 23, itemHeight)


                g.FillRectangle(New SolidBrush(Color.FromArgb(110, 110, 110)), r)

                g.DrawRectangle(New Pen(Color.FromArgb(50, 50, 50)), New Rectangle(CInt(r.X), CInt(r.Y), Me.Width - 23, itemHeight))
            End If


            ' The pen width scales LineData by Class1.EkranKalinlikAyari and a fixed constant; the
            ' hover row in the Paint handler uses the same formula, so both draw the same
            ' thickness.
            Dim p = New Pen(Color.White, LineData * Class1.EkranKalinlikAyari * 1.68 / 2.645833333)

            ' The sample sits at i*itemHeight + 15, which is 10 pixels below the row top and near
            ' its vertical centre.
            g.DrawLine(p, New Point(5, i * itemHeight + 15), New Point(55, i * itemHeight + 15))

            g.DrawString(Linename, fNormal, fgBrush, New Point(60, (i * itemHeight) + 8))

        Next
        BackgroundImage = bmOff
    End Sub

    ''' <summary>
    ''' Draws one row per entry in LineTypes, with the name at x 65 and a dashed sample drawn by
    ''' LineTypeDraw at the left of the row.
    ''' </summary>
    Public Sub DrawmeLineTypes()
        Dim Linename As String = ""

        Dim fgBrush As Brush = Brushes.White
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
        ' The highlighted row comes from the same line-weight lookup that DrawmeLineWeight uses.
        Dim selecteditem = LineWeightForm.getindexfromType(Class1.ActiveDoc1.Document.LineWeight)
        For i = 0 To Class1.ActiveDoc1.LineTypes.count - 1

            ' Rows 0, 1 and 2 carry fixed names. From row 3 on, the name is read from LineTypes(i
            ' + 1), so row 3 shows entry 4.
            Select Case i
                Case 0
                    Linename = "Continous"
                Case 1
                    Linename = "bylayer"
                Case 2
                    Linename = "byblock"
                Case Else
                    Linename = CType(Class1.ActiveDoc1.LineTypes(i + 1), CizgiTipi).name

            End Select

            ' This row rectangle is also the area LineTypeDraw uses to place the sample line at
            ' its vertical middle.
            Dim r As New RectangleF(2, i * itemHeight + 5, Width - 5, itemHeight)
            If i = selecteditem Then
                g.FillRectangle(New SolidBrush(Color.FromArgb(110, 110, 110)), r)

                g.DrawRectangle(New Pen(Color.FromArgb(50, 50, 50)), New Rectangle(CInt(r.X), CInt(r.Y), Me.Width, itemHeight))
            End If
            g.DrawString(Linename, fNormal, fgBrush, New Point(65, (i * itemHeight) + 8))
            LineTypeDraw(g, Linename, r)

        Next
        BackgroundImage = bmOff
    End Sub

    ' property to set/get the external form
    Public Property ExternalForm() As Form
        Get
            Return ExtrnalForm
        End Get
        Set(ByVal value As Form)
            ExtrnalForm = value
        End Set
    End Property

    ' property to set the item count
    Public Property itemCount() As Integer
        Get
            Return MaxItemCount
        End Get
        Set(ByVal Count As Integer)
            ' Setting the count resizes the panel to fit every row plus 8 pixels. With itemHeight
            ' 18 and a count of 10, Height becomes 188. itemHeight must already be set.
            MaxItemCount = Count
            Height = itemHeight * MaxItemCount + 8
            ' Every assignment narrows the panel by another 20 pixels, so setting the count twice
            ' reduces the width by 40.
            Width = Width - 20
            ' A new bitmap and Graphics replace the old ones, so drawing must be redone after each
            ' count change.
            bmOff = New Bitmap(Width, Height)

            g = System.Drawing.Graphics.FromImage(bmOff)

            Invalidate()
        End Set
    End Property

    ' property to set the item hieght
    Dim ItemHeightVar As Integer
    Public Property itemHeight() As Integer
        Get
            Return ItemHeightVar
        End Get
        Set(ByVal Height As Integer)

            ItemHeightVar = Height

        End Set
    End Property

    ' property to set the theme
    Dim MyStyleVar As Integer
    ''' <summary>
    ''' Selects the list kind: 0 layers, 1 line weights, 2 line types. It steers drawing, hover
    ''' handling and mouse-up handling alike.
    ''' </summary>
    Public Property MyStyle() As Integer
        Get
            Return MyStyleVar
        End Get
        Set(ByVal Value As Integer)
            MyStyleVar = Value

        End Set
    End Property

    ' property to set the selected menu item
    Dim SelectedMenuItem As Integer
    ''' <summary>
    ''' After mouse-up this holds the result for the style. For layers it is the position in the
    ''' document's layer collection; for style 1 it is the code from getLineWeight; for style 2 it
    ''' is the row index. The value -5 means nothing was chosen.
    ''' </summary>
    Public Property selecteditem() As Integer
        Get
            Return SelectedMenuItem
        End Get
        Set(ByVal Value As Integer)
            SelectedMenuItem = Value
        End Set
    End Property


    ''' <summary>
    ''' Maps a line-weight row index to its stored code. Rows 0 to 2 give -1, -2 and -3, row 3 gives
    ''' 0, and row 10 gives 25. Any index outside 0 to 26 returns 0.
    ''' </summary>
    Public Function getLineWeight(ByVal i As Integer) As Integer
        getLineWeight = 0
        Select Case i

            Case 0
                getLineWeight = -1

            Case 1
                getLineWeight = -2

            Case 2
                getLineWeight = -3

            Case 3
                getLineWeight = 0
            Case 4
                getLineWeight = 5
            Case 5
                getLineWeight = 9
            Case 6
                getLineWeight = 13
            Case 7
                getLineWeight = 15
            Case 8
                getLineWeight = 18
            Case 9
                getLineWeight = 20
            Case 10
                getLineWeight = 25
            Case 11
                getLineWeight = 30
            Case 12
                getLineWeight = 35
            Case 13
                getLineWeight = 40
            Case 14
                getLineWeight = 50
            Case 15
                getLineWeight = 53
            Case 16
                getLineWeight = 60
            Case 17
                getLineWeight = 70
            Case 18
                getLineWeight = 80
            Case 19
                getLineWeight = 90
            Case 20
                getLineWeight = 100
            Case 21
                getLineWeight = 106
            Case 22
                getLineWeight = 120
            Case 23
                getLineWeight = 140
            Case 24
                getLineWeight = 158
            Case 25
                getLineWeight = 200
            Case 26
                getLineWeight = 211

        End Select
    End Function

    ''' <summary>
    ''' Converts the mouse Y into a row index and stores both the index and the row's snapped Y,
    ''' then repaints so Paint can draw the hover row.
    ''' </summary>
    Private Sub menumega_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        ' These resets apply first, so a MyStyle outside 0 to 2 leaves MouseOn at 0.
        MouseOn = 0
        SelectedMenuItem = -5
        MousePos = New Point(0, -18)

        MessageBoxVar = True
        Select Case MyStyle
            Case 0
                ' CInt rounds to the nearest whole number (ties to even), so with itemHeight 18
                ' the mouse at Y 50 gives (50-15)/18 ≈ 1.94, which is row 2. Y values below about
                ' 6 give -1, which Paint ignores.
                Dim i = CInt((e.Location.Y - 15) / itemHeight)
                ' Only the upper bound is clamped; the Paint handler additionally checks the index
                ' against the layer count.
                If (i > MaxItemCount) Then
                    i = MaxItemCount
                End If
                MouseOn = i


                ' The stored Y is i*itemHeight + 15. Paint subtracts 10 from it, which lands
                ' exactly on the row top that the Drawme methods use.
                MousePos = New Point(e.Location.X, i * itemHeight + 15)
            Case 1
                ' Line-weight and line-type rows are clamped to 26, the last of the 27 line-weight
                ' rows.
                Dim selecteditem = CInt(((e.Location.Y - 15) / itemHeight))
                If selecteditem > 26 Then selecteditem = 26
                MouseOn = selecteditem


                MousePos = New Point(e.Location.X, selecteditem * itemHeight + 15)
            Case 2
                Dim i As Integer = CInt(((e.Location.Y - 15) / itemHeight))
                If i > 26 Then i = 26
                MouseOn = i


                MousePos = New Point(e.Location.X, i * itemHeight + 15)
        End Select

        Invalidate()
    End Sub

    ''' <summary>
    ''' Draws only the hover row over the background bitmap, repeating that row's content on a
    ''' vertical grey gradient so it stands out.
    ''' </summary>
    Private Sub menumega_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim fgBrush As Brush = Brushes.White

        Select Case MyStyle
            Case 0
                If MouseOn > -1 Then
                    ' Indexing resultDic is only attempted when the hovered row exists among the
                    ' document's layers.
                    If MouseOn + 1 <= Class1.ActiveDoc1.Document.Layers.Count Then


                        Dim r = New RectangleF(2, MousePos.Y - 10, Width - 23, itemHeight)


                        Dim b As New Drawing2D.LinearGradientBrush(r, Color.FromArgb(150, 150, 150), Color.FromArgb(90, 90, 90), Drawing2D.LinearGradientMode.Vertical)

                        e.Graphics.FillRectangle(b, r)
                        b.Dispose()
                        Dim Bar = 23

                        Using borderPen As New Pen(Color.FromArgb(50, 50, 50))
                            e.Graphics.DrawRectangle(borderPen, New Rectangle(CInt(r.X), CInt(r.Y), Me.Width - Bar, itemHeight))
                        End Using
                        Dim r1 = New RectangleF(0, MousePos.Y - 10, Width - Bar, itemHeight)
                        ' The hovered index is a position in the sorted name list, so the layer is
                        ' looked up by name rather than by position.
                        Dim LayerNameStr = resultDic(MouseOn)
                        Dim n = Class1.ActiveDoc1.Document.Layers.Item(LayerNameStr)

                        e.Graphics.DrawImage(IIf(n.IsVisible, My.Resources.Layer_ON, My.Resources.Layer_OFF), New Point(3, r1.Y + 1))
                        e.Graphics.DrawImage(IIf(n.isFrozen, My.Resources.layerFrozen, My.Resources.Layerthawed), New Point(23, r1.Y + 1))
                        e.Graphics.DrawImage(IIf(n.IsLocked, My.Resources.Layer_Locked, My.Resources.Layer_UnLocked), New Point(43, r1.Y + 1))

                        e.Graphics.DrawRectangle(Pens.Gray, New Rectangle(66, r1.Y + 2, 12, 12))
                        Using colorBrush As New SolidBrush(Color.FromArgb(n.color.R, n.color.G, n.color.B))
                            e.Graphics.FillRectangle(colorBrush, New RectangleF(67, r1.Y + 3, 11, 11))
                        End Using
                        e.Graphics.DrawString(n.name, fNormal, fgBrush, New Point(90, (MouseOn * itemHeight) + 8))
                    End If
                End If
            Case 1
                If MouseOn > -1 Then

                    Dim Linename As String = ""
                    Dim LineData As Single = 0.25F
                    ' The same call and pen formula as DrawmeLineWeight give the hover row the
                    ' same label and thickness as the row beneath it.
                    LineWeightForm.CizgiKalinlikCiz(MouseOn, Linename, LineData)
                    Dim p = New Pen(Color.White, LineData * Class1.EkranKalinlikAyari * 1.68 / 2.645833333)
                    Dim r As New RectangleF(2, MousePos.Y - 10, Width - 23, itemHeight)
                    Dim b As New Drawing2D.LinearGradientBrush(r, Color.FromArgb(150, 150, 150), Color.FromArgb(90, 90, 90), Drawing2D.LinearGradientMode.Vertical)

                    e.Graphics.FillRectangle(b, r)
                    b.Dispose()
                    Using borderPen As New Pen(Color.FromArgb(50, 50, 50))
                        e.Graphics.DrawRectangle(borderPen, New Rectangle(CInt(r.X), CInt(r.Y), Me.Width - 23, itemHeight))
                    End Using
                    e.Graphics.DrawLine(p, New Point(5, MouseOn * itemHeight + 15), New Point(55, MouseOn * itemHeight + 15))
                    p.Dispose()
                    e.Graphics.DrawString(Linename, fNormal, fgBrush, New Point(60, (MouseOn * itemHeight) + 8))
                End If
            Case 2
                ' Rows past the last line type get no hover row, even though MouseMove allows
                ' indexes up to 26.
                If MouseOn < Class1.ActiveDoc1.LineTypes.Count Then
                    If MouseOn > -1 Then
                        Dim r = New RectangleF(2, MousePos.Y - 10, Width - 23, itemHeight)

                        Dim b As New Drawing2D.LinearGradientBrush(r, Color.FromArgb(150, 150, 150), Color.FromArgb(90, 90, 90), Drawing2D.LinearGradientMode.Vertical)

                        e.Graphics.FillRectangle(b, r)
                        b.Dispose()
                        Using borderPen As New Pen(Color.FromArgb(50, 50, 50))
                            e.Graphics.DrawRectangle(borderPen, New Rectangle(CInt(r.X), CInt(r.Y), Me.Width - 23, itemHeight))
                        End Using
                        Dim Linename As String = ""
                        Select Case MouseOn
                            Case 0
                                Linename = "Continous"

                            Case 1
                                Linename = "bylayer"

                            Case 2
                                Linename = "byblock"
                            Case Else
                                ' This uses the same i + 1 offset and fixed names as
                                ' DrawmeLineTypes, so the hover row's text matches the row beneath
                                ' it.
                                Linename = CType(Class1.ActiveDoc1.LineTypes(MouseOn + 1), CizgiTipi).name
                        End Select

                        e.Graphics.DrawString(Linename, fNormal, fgBrush, New Point(65, (MouseOn * itemHeight) + 8))
                        LineTypeDraw(e.Graphics, Linename, r)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Draws a 50-pixel sample of the named line type, from x + 5 to x + 55 at the row's vertical
    ''' middle, using a one-pixel white pen.
    ''' </summary>
    Public Sub LineTypeDraw(ByVal graph As System.Drawing.Graphics, ByVal LineTypetname As String, ByVal rect1 As System.Drawing.RectangleF)

        Dim pen1 As New Pen(Color.White, 1)
        Dim sampleWidth = 55
        ' "byblock" is drawn solid and returns early, before any line-type lookup.
        If LineTypetname = "byblock" Then
            graph.DrawLine(pen1, New Point(rect1.X + 5, rect1.Top + rect1.Height / 2), New Point(rect1.X + sampleWidth, rect1.Top + rect1.Height / 2))
            pen1.Dispose()
            Exit Sub
        End If


        Dim ct As CizgiTipi = Nothing
        ct = Class1.ActiveDoc1.LineTypes.Find(LineTypetname)

        Dim newDashElements(0) As Single

        Dim slength As Integer = 0
        Dim tlength As Double = 0

        ' Each segment becomes one dash-pattern entry, so the pattern has as many entries as the
        ' line type has segments.
        For Each seg1 As CizgiTipiSegType In ct.segments
            ' Zero-length segments become an entry of 2, so every entry is positive, as a GDI+
            ' dash pattern requires.
            If seg1.length = 0 Then
                ReDim Preserve newDashElements(slength)
                newDashElements(slength) = 2
                tlength += newDashElements(slength)
                slength += 1
            End If
            ' The sign is dropped here. GDI+ reads the array as alternating dash and space lengths
            ' starting with a dash, so an entry's position, not its sign, decides whether it is
            ' drawn or left blank.
            If seg1.length < 0 Then
                ReDim Preserve newDashElements(slength)
                newDashElements(slength) = Math.Abs(seg1.length)
                tlength += newDashElements(slength)
                slength += 1
            End If

            If seg1.length > 0 Then
                ReDim Preserve newDashElements(slength)
                newDashElements(slength) = seg1.length
                tlength += newDashElements(slength)
                slength += 1
            End If
        Next


        ' With no segments the total stays 0, no pattern is set and the sample is solid.
        If tlength > 0 Then
            ' Scales the whole pattern to 40% of the sample width, i.e. 22 pixels. For segments
            ' 0.5 and -0.25 the total is 0.75, the factor is 22/0.75 ≈ 29.33, and the pattern
            ' becomes 14.67 and 7.33.
            Dim customFactor = sampleWidth * 0.4 / tlength

            For i As Integer = 0 To newDashElements.Count - 1
                newDashElements(i) *= customFactor
            Next
            pen1.DashPattern = newDashElements
        End If


        graph.DrawLine(pen1, New Point(rect1.X + 5, rect1.Top + rect1.Height / 2), New Point(rect1.X + sampleWidth, rect1.Top + rect1.Height / 2))
        pen1.Dispose()
    End Sub

    ' capture the mouse up event to close the external form
    Private Sub ContenxtMenu_MouseUp(ByVal s As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

        ' SelectedMenuItem is reset first, so styles other than 0 to 2 end with -5.
        Me.AllowDrop = False
        SelectedMenuItem = -5
        MousePos = e.Location
        Select Case MyStyle
            Case 0
                ' The row index is computed with the same rounding as in MouseMove, so the row
                ' that was highlighted is the row that is acted on.
                SelectedMenuItem = CInt(((e.Location.Y - 15) / itemHeight))
                ' Clicks above the first row or below the last layer do nothing.
                If SelectedMenuItem > -1 AndAlso SelectedMenuItem < resultDic.Count Then
                    Dim LayerNameStr = resultDic(SelectedMenuItem)

                    ' layerdegisiklikyap indexes the document's collection by position, so the
                    ' sorted row is converted to the position of the same name in the collection's
                    ' own order. The cast requires Layers to actually be a Dictionary(Of String,
                    ' Layers).
                    Dim layerDic = CType(Class1.ActiveDoc1.Document.Layers, Dictionary(Of String, Layers))
                    For i As Integer = 0 To layerDic.Values.Count
                        If layerDic.Values.ElementAtOrDefault(i).Name = LayerNameStr Then
                            SelectedMenuItem = i
                            Exit For
                        End If
                    Next
                    ' The click's X position decides which column was hit, and with it which
                    ' action runs.
                    layerdegisiklikyap(e.Location)
                End If
            Case 1
                Dim selecteditem = CInt(((e.Location.Y - 15) / itemHeight))
                ' For example, a click on row 10 stores the code 25.
                SelectedMenuItem = getLineWeight(selecteditem)

                ' Closing the host form ends the choice; the result stays readable through
                ' selecteditem.
                ExternalForm.Close()

            Case 2
                Dim selecteditem = CInt(((e.Location.Y - 15) / itemHeight))
                SelectedMenuItem = selecteditem

                ExternalForm.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Performs the layer action for the column under the click, using SelectedMenuItem as the
    ''' position in the document's layer collection.
    ''' </summary>
    Sub layerdegisiklikyap(curpos As Point)
        If SelectedMenuItem + 1 <= Class1.ActiveDoc1.Document.Layers.Count Then


            ' The layer is fetched by position in the collection's enumeration order, matching how
            ' MouseUp found that position.
            Dim selectedLayer = CType(Class1.ActiveDoc1.Document.Layers, Dictionary(Of String, Layers)).Values.ElementAtOrDefault(SelectedMenuItem)
            ' The X ranges line up with the icons drawn at x 3, 23 and 43, the swatch around x 66,
            ' and the name from x 90.
            If curpos.X > 3 And curpos.X < 19 Then ' Visibility toggle, and then redraw the menu
                If selectedLayer.IsVisible Then

                    ' Hiding the current layer needs a Yes on the confirmation dialog. Other
                    ' layers, and showing any layer, toggle without a prompt.
                    If selectedLayer.Name = Class1.ActiveDoc1.Document.CurrentLayer.name Then
                        MessageBoxVar = True
                        If MessageBox.Show(Class1.GetStr("AskOff1"), Class1.GetStr("AskOff2"), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            selectedLayer.IsVisible = Not selectedLayer.IsVisible
                            Class1.ActiveDoc1.regen()
                        End If
                        MessageBoxVar = False
                    Else
                        selectedLayer.IsVisible = Not selectedLayer.IsVisible
                    End If
                Else
                    selectedLayer.IsVisible = Not selectedLayer.IsVisible
                End If
                ' The drawing is regenerated after every visibility change, so entities on the
                ' layer appear or disappear immediately.
                Class1.ActiveDoc1.regen()
                DrawmeLayer()
            ElseIf curpos.X > 23 And curpos.X < 39 Then
                ' Thawing is always allowed. Freezing the current layer is refused with a message,
                ' and any other layer is frozen directly.
                If selectedLayer.isFrozen Then
                    selectedLayer.isFrozen = Not selectedLayer.isFrozen
                ElseIf selectedLayer.Name = Class1.ActiveDoc1.Document.CurrentLayer.name Then
                    MessageBoxVar = True
                    MessageBox.Show(Class1.GetStr("AskFreeze1"), Class1.GetStr("AskOff2"))
                    MessageBoxVar = False
                Else
                    selectedLayer.isFrozen = Not selectedLayer.isFrozen
                End If

                DrawmeLayer()

            ElseIf curpos.X > 43 And curpos.X < 59 Then
                ' The lock flag flips without any check, including on the current layer.
                If selectedLayer.IsLocked Then
                    selectedLayer.IsLocked = False
                Else
                    selectedLayer.IsLocked = True
                End If
                DrawmeLayer()
            ElseIf curpos.X > 70 And curpos.X < 86 Then
                ' The picker form is modeless, so the regen and redraw below run before a colour
                ' is picked; the picker's closing handler redraws again once a colour is applied.
                MessageBoxVar = True
                CustomColorFormShow(selectedLayer)
                Class1.ActiveDoc1.regen()
                DrawmeLayer()
                MessageBoxVar = False
            ElseIf curpos.X > 86 Then
                ' Clicking the name makes this layer current. Selected entities are moved onto it
                ' by ObjeLayerDegistir after the host form closes.
                ExternalForm.Close()

                Class1.ActiveDoc1.Document.CurrentLayer = selectedLayer
                Class1.ActiveDoc1.setProperty(selectedLayer, Nothing)
                ObjeLayerDegistir(selectedLayer)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens a borderless, topmost colour picker near the cursor. Its closing handler applies the
    ''' chosen colour to the layer and makes that layer current.
    ''' </summary>
    Sub CustomColorFormShow(layer1 As Layers)
        Dim CoForm As New Form
        CoForm.FormBorderStyle = FormBorderStyle.None
        CoForm.ShowInTaskbar = False
        CoForm.StartPosition = FormStartPosition.Manual
        ' The form is positioned using its default size, because the 205 by 270 size is set only
        ' afterwards.
        CoForm.Location = New Point(Cursor.Position.X - CoForm.Width / 3, Cursor.Position.Y - CoForm.Height / 3)
        Dim childSelector1 As New ThemeColorPicker
        childSelector1.Dock = DockStyle.Fill
        childSelector1.ExternalForm = CoForm
        childSelector1.BylayerDisable = True
        CoForm.Size = New Size(205, 270)
        CoForm.Controls.Add(childSelector1)
        ' Nothing changes unless the picker reports that a colour was chosen.
        AddHandler CoForm.FormClosing, Sub()
                                           If childSelector1.RenkSecildi Then
                                               Dim Myrenk1 As New AciColor
                                               ' Alpha is forced to 255, so only the RGB channels
                                               ' carry into the AciColor.
                                               childSelector1.activecolor = Color.FromArgb(255, childSelector1.activecolor.R, childSelector1.activecolor.G, childSelector1.activecolor.B)
                                               If Not childSelector1.UseTrueColor Then

                                                   ' When true colour is off, the RGB value is first
                                                   ' converted to an index colour with RgbToAci. A
                                                   ' result of 0 falls back to storing the RGB value
                                                   ' directly.
                                                   Dim AciRenk120 As Byte = Myrenk1.RgbToAci(childSelector1.activecolor.R, childSelector1.activecolor.G, childSelector1.activecolor.B)

                                                   If AciRenk120 > 0 Then
                                                       Myrenk1 = New AciColor(AciRenk120)
                                                   Else

                                                       Myrenk1 = New AciColor(childSelector1.activecolor.R, childSelector1.activecolor.G, childSelector1.activecolor.B)
                                                   End If

                                               Else


                                                   Myrenk1 = New AciColor(childSelector1.activecolor.R, childSelector1.activecolor.G, childSelector1.activecolor.B)
                                               End If

                                               ' Assigning the colour also makes the edited layer
                                               ' current, pushes it to the property display and
                                               ' redraws the list.
                                               layer1.color = Myrenk1
                                               Class1.ActiveDoc1.Document.CurrentLayer = layer1
                                               Class1.ActiveDoc1.setProperty(layer1, Nothing)
                                               DrawmeLayer()
                                           End If
                                       End Sub
        ' Losing focus closes the picker once a colour has been chosen, unless its extended colour
        ' view is open.
        AddHandler CoForm.Deactivate, Sub()
                                          If childSelector1.RenkSecildi = True And childSelector1.MoreColorOpen = False Then
                                              childSelector1.RenkSecildi = False
                                              CoForm.Close()
                                              DrawmeLayer()
                                          End If
                                      End Sub
        CoForm.TopMost = True
        ' Shown modeless and owned by this panel, so this method returns at once.
        CoForm.Show(Me)
    End Sub


    ''' <summary>
    ''' Moves every still-selected entity onto the new layer. It deselects each one and moves its
    ''' handle between the two layers' entity collections. It also copies the layer's line type,
    ''' sets a fixed AciColor(256) and regenerates the entity.
    ''' </summary>
    Sub ObjeLayerDegistir(NewLayer As Layers)
        Try
            For Each est As IntPtr In Class1.ActiveDoc1.Document.Selecteds
                ' Each entry is a GCHandle pointer, turned back into its Entity through Target;
                ' the handle itself is neither freed nor changed here.
                Dim gehandl As System.Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(est)
                Dim Eskiobje = DirectCast(gehandl.Target, Entity)
                If Eskiobje.Selected Then
                    Eskiobje.Selected = False
                    ' The same pointer is removed from the old layer's collection and added to the
                    ' new one, so each entity stays listed under exactly one layer.
                    Eskiobje._Layer.CollectionEntities.Remove(est)
                    Eskiobje._Layer = NewLayer
                    Eskiobje._Layer.CollectionEntities.Add(est)
                    Eskiobje.MyLineType = Eskiobje._Layer.LineType
                    Eskiobje._Color = New AciColor(CShort(256))
                    Eskiobje.regen()
                End If
            Next
            ' One history entry covers the whole batch, and the drawing is then regenerated once.
            Class1.ActiveDoc1.addhistory(False)
            Class1.ActiveDoc1.regen()
        Catch ex As Exception
            MsgBox(ex.Message.ToString())
        End Try

    End Sub

End Class
