' Owner-drawn tab control that paints every header through a renderer object, highlights the
' header under the mouse, and, in some layouts, draws close and add glyphs on headers. Mouse moves
' record the cursor position and invalidate the control, and OnPaint then decides which glyph sits
' under the cursor. OnPaint leaves that result in cur_st and xx, and the MouseUp handler reads
' them to close an MDI child form. So a click only acts on a glyph if a paint has run since the
' last mouse move. Picking or clicking the tab whose text is USERS_UC calls ActiveDoc1.addUsers1
' instead.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Controls
''' <summary>
''' Tab control whose headers, borders and header background are all painted by the Renderer, with
''' hot-tracking state kept in cih.
''' </summary>
Public Class Vs2010TabControl
    Inherits TabControl
    ' Text constants whose value is not in the repository hold their own name.
    Private Const USERS_UC As String = "USERS_UC"
    Private Const FREE_SPACE As String = "FREE_SPACE"
    Dim _ItemHeight As Integer

    ''' <summary>
    ''' Index of the hot-tracked tab, or -1 when none is hot. Set in OnMouseMove, cleared in
    ''' OnMouseLeave, and read by OnPaint to choose the HotTracking states.
    ''' </summary>
    Private cih As Integer = -1
    ''' <summary>
    ''' Public backing field for CustomShape. The MouseMove handler reads it directly.
    ''' </summary>
    Public _customShape As Integer = 0
    Dim _renderer As Vs2010TabControlRenderer
    ''' <summary>
    ''' Last cursor position, updated only in the layouts where the MouseMove handler repaints. Only
    ''' its X is compared against glyph zones.
    ''' </summary>
    Private mp As Point
    ''' <summary>
    ''' hdr_st is scratch state for the CustomShape 0 loop. cur_st is left by OnPaint for the
    ''' MouseUp handler to read.
    ''' </summary>
    Dim hdr_st, cur_st As Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState
    ''' <summary>
    ''' True after a paint when the cursor was over the selected tab's close glyph. It is reset
    ''' before the second header pass, so add-glyph hits do not survive the paint.
    ''' </summary>
    Dim xx As Boolean = False
    Public Sub New()
        ' Owner drawing combined with AllPaintingInWmPaint and UserPaint below means the whole
        ' control is drawn in OnPaint and OnPaintBackground. DoubleBuffer avoids flicker from the
        ' frequent full invalidations on mouse move.
        Me.DrawMode = TabDrawMode.OwnerDrawFixed


        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        ' ResizeRedraw makes any size change repaint the whole control, which is what the Regen
        ' setter relies on.
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        ' Stores the base item height, then reassigns ItemSize with its current width and height.
        _ItemHeight = MyBase.ItemSize.Height
        MyBase.ItemSize = New Size(MyBase.ItemSize.Width, MyBase.ItemSize.Height)

        Me.HotTrack = True
    End Sub

    ''' <summary>
    ''' The getter creates a default renderer on first use. Both getter and setter point the
    ''' renderer's TabControl back at this control, so a renderer assigned from outside is rebound
    ''' here.
    ''' </summary>
    Public Property Renderer() As Vs2010TabControlRenderer
        Get
            If _renderer Is Nothing Then
                _renderer = New Vs2010TabControlRenderer
                _renderer.TabControl = Me
            End If

            Return _renderer
        End Get
        Set(ByVal value As Vs2010TabControlRenderer)
            _renderer = value
            _renderer.TabControl = Me
        End Set
    End Property


    ''' <summary>
    ''' MyBase.OnMouseMove raises MouseMove, so the handler below updates mp before the hot-track
    ''' loop runs. The loop stops at the first tab rectangle containing the cursor that differs from
    ''' cih. It invalidates only the old and new header rectangles.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)

        If Me.HotTrack Then
            For i As Integer = 0 To Me.TabCount - 1

                'iterate through all the tab pages
                Dim r As Rectangle = Me.GetTabRect(i)
                'get their rectangle area and check if it contains the mouse cursor

                If i <> cih AndAlso r.Contains(e.Location) Then
                    If cih <> -1 Then
                        'invalidate previous
                        Me.Invalidate(Me.GetTabRect(cih))
                    End If
                    'update the hot track
                    cih = i

                    'invalidate the hot track, so it will be repainted with a new color
                    Me.Invalidate(r)
                    Exit Sub
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Clears the hot index so the next paint shows no tab as hot. Any exception, for example from
    ''' GetTabRect, is swallowed.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)

        Try
            If Me.HotTrack Then
                If cih <> -1 Then
                    'invalidate the area
                    Me.Invalidate(Me.GetTabRect(cih))
                    Me.cih = -1
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Every drawing step is inside one Try, so an exception part way through silently leaves the
    ''' rest of the frame unpainted. Top alignment branches on CustomShape. Bottom alignment has its
    ''' own gradient and states.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Try
            'render the background
            If Me.Alignment = TabAlignment.Top Then
                ' Plain style: a dark fill, then a light vertical gradient 24 pixels high across
                ' the top behind the headers.
                If CustomShape = 0 Then
                    e.Graphics.Clear(Color.FromArgb(40, 40, 40))

                    Dim _r As New Rectangle(0, 0, Me.Width, 24)
                    Dim _lgb As New LinearGradientBrush(_r, Color.FromArgb(255, 255, 255), Color.FromArgb(200, 200, 200), LinearGradientMode.Vertical)
                    e.Graphics.FillRectangle(_lgb, _r)
                    _lgb.Dispose()

                    ' Each header rectangle is shifted and shrunk before drawing. For example,
                    ' GetTabRect (100, 2, 120, 25) becomes (101, 5, 120, 20): one pixel right,
                    ' three down and five shorter.
                    For i As Integer = 0 To Me.TabPages.Count - 1

                        'get the TabPage's area
                        Dim r As Rectangle = Me.GetTabRect(i)

                        'change it a bit to have space between items
                        r = New Rectangle(r.X + 1, r.Y + 3, r.Width, r.Height - 5)

                        'determine the state for the specified tab
                        If Me.SelectedTab Is Me.TabPages(i) Then
                            ' The selected tab always wins over hot tracking, so a hot selected
                            ' tab is painted Active.
                            hdr_st = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.Active
                        ElseIf i = cih Then
                            hdr_st = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.HotTracking

                        Else
                            hdr_st = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.Normal
                        End If

                        Dim e_h As New Vs2010TabControlRenderer.PaintHeaderEventArgs(e.Graphics, r, Me.TabPages(i), hdr_st)
                        Me.Renderer.OnPaintTabHeader(e_h, mp)
                    Next

                    ' Border strips are 4 pixels high and inset 4 pixels on both sides. For a
                    ' control 300 wide, the top strip is x 4, width 292, at y equal to the item
                    ' height, just under the headers.
                    Dim _top As New Rectangle(4, Me.ItemSize.Height, Me.Width - 8, 4)
                    Dim _bottom As New Rectangle(4, Me.Height - 4, Me.Width - 8, 4)
                    Dim e_b As New Vs2010TabControlRenderer.PaintBordersEventArgs(e.Graphics, _top, Vs2010TabControlRenderer.PaintBordersEventArgs.BorderSide.Top)
                    Me.Renderer.OnPaintBorders(e_b)
                    e_b = New Vs2010TabControlRenderer.PaintBordersEventArgs(e.Graphics, _bottom, Vs2010TabControlRenderer.PaintBordersEventArgs.BorderSide.Bottom)

                End If

                ' Form style: a dark gradient over the whole control, the *_form header states,
                ' and close or add glyphs drawn over the headers.
                If CustomShape = 1 Then
                    Dim _r As New Rectangle(0, 0, Me.Width, Me.Height)
                    Dim _lgb As New LinearGradientBrush(_r, Color.FromArgb(20, 20, 20), Color.FromArgb(50, 50, 50), LinearGradientMode.Vertical)
                    e.Graphics.FillRectangle(_lgb, _r)
                    _lgb.Dispose()

                    For i As Integer = 0 To Me.TabPages.Count - 1
                        'get the TabPage's area
                        Dim r As Rectangle = Me.GetTabRect(i)

                        'change it a bit to have space between items
                        r = New Rectangle(r.X + 1, r.Y + 3, r.Width, r.Height - 5)

                        'determine the state for the specified tab
                        Dim state As Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState

                        If Me.SelectedTab Is Me.TabPages(i) Then
                            state = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.Active_form
                        ElseIf i = cih Then
                            state = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.HotTracking_form
                        Else
                            state = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.Normal_form
                        End If

                        Dim e_h As New Vs2010TabControlRenderer.PaintHeaderEventArgs(e.Graphics, r, Me.TabPages(i), state)
                        Me.Renderer.OnPaintTabHeader(e_h, mp)

                        ' A hot tab that is neither index 0 nor the USERS_UC tab gets a close
                        ' glyph at its right edge. With the adjusted rect (101, 5, 120, 20), the
                        ' glyph is drawn at (197, 7, 20, 18). The rollover image is used only when
                        ' mp.X is strictly between 197 and 211.
                        If i <> 0 And Me.TabPages(i).Text <> USERS_UC And state = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.HotTracking_form Then
                            cur_st = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.Active
                            Dim rr As Rectangle = r
                            If mp.X > rr.Left + rr.Width - 24 And mp.X < rr.Left + rr.Width - 10 Then
                                xx = True
                                e.Graphics.DrawImage(My.Resources.Tab_Close_RO, New Rectangle(rr.Left + rr.Width - 24, rr.Y + 2, 20, 18))
                            Else
                                e.Graphics.DrawImage(My.Resources.Tab_Close, New Rectangle(rr.Left + rr.Width - 24, rr.Y + 2, 20, 18))
                            End If


                        End If


                        ' The USERS_UC tab, when hot or selected, shows the add rollover image
                        ' only while mp.X is within its first 30 pixels. The image is drawn 10
                        ' pixels in from the left, at 16 by 16.
                        If Me.TabPages(i).Text = USERS_UC AndAlso (state = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.HotTracking_form Or state = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.Active_form) Then
                            cur_st = state
                            Dim rr As Rectangle = r
                            If mp.X > rr.Left And mp.X < rr.Left + 30 Then
                                xx = True
                                e.Graphics.DrawImage(My.Resources.Tab_add_ro, New Rectangle(rr.Left + 10, rr.Top + 3, 16, 16))

                            End If

                        End If
                    Next

                    ' Resets the click state so only the second pass below decides what a mouse-up
                    ' will do.
                    cur_st = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.Normal
                    xx = False

                    ' Second pass repaints just the selected header. Drawn last, it covers any
                    ' overlap from neighbouring headers. This pass also redraws its close glyph,
                    ' 18 pixels wide here.
                    For i As Integer = 0 To Me.TabPages.Count - 1
                        'get the TabPage's area
                        Dim r As Rectangle = Me.GetTabRect(i)
                        r = New Rectangle(r.X + 1, r.Y + 3, r.Width, r.Height - 5)

                        If Me.SelectedTab Is Me.TabPages(i) Then
                            Dim state As Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.Active_form
                            Dim e_h As New Vs2010TabControlRenderer.PaintHeaderEventArgs(e.Graphics, r, Me.TabPages(i), state)
                            Me.Renderer.OnPaintTabHeader(e_h, mp)

                            ' Sets cur_st to Active whenever the selected tab qualifies for a
                            ' close glyph. xx becomes True only when mp.X is inside the glyph
                            ' zone, so MouseUp needs both.
                            If i <> 0 And Me.TabPages(i).Text <> USERS_UC And Me.SelectedTab Is Me.TabPages(i) Then
                                cur_st = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.Active
                                Dim rr As Rectangle = r
                                If mp.X > rr.Left + rr.Width - 24 And mp.X < rr.Left + rr.Width - 10 Then
                                    xx = True
                                    e.Graphics.DrawImage(My.Resources.Tab_Close_RO, New Rectangle(rr.Left + rr.Width - 24, rr.Y + 2, 18, 18))
                                Else
                                    e.Graphics.DrawImage(My.Resources.Tab_Close, New Rectangle(rr.Left + rr.Width - 24, rr.Y + 2, 18, 18))
                                End If

                            End If

                            Exit For

                        End If
                    Next

                    Dim _top As New Rectangle(4, Me.ItemSize.Height, Me.Width - 8, 4)
                    Dim _bottom As New Rectangle(4, Me.Height - 4, Me.Width - 8, 4)
                    Dim e_b As New Vs2010TabControlRenderer.PaintBordersEventArgs(e.Graphics, _top, Vs2010TabControlRenderer.PaintBordersEventArgs.BorderSide.Top)
                    Me.Renderer.OnPaintBorders(e_b)
                    e_b = New Vs2010TabControlRenderer.PaintBordersEventArgs(e.Graphics, _bottom, Vs2010TabControlRenderer.PaintBordersEventArgs.BorderSide.Bottom)

                End If
            End If

            ' Bottom alignment uses a lighter gradient and the *_bottom states. It never sets xx
            ' to True after painting, and MouseUp ignores this alignment.
            If Me.Alignment = TabAlignment.Bottom Then
                Dim _r As New Rectangle(0, 0, Me.Width, Me.Height)
                Dim _lgb As New LinearGradientBrush(_r, Color.FromArgb(60, 60, 60), Color.FromArgb(90, 90, 90), LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(_lgb, _r)
                _lgb.Dispose()

                'lopp over all tab pages
                For i As Integer = 0 To Me.TabPages.Count - 1

                    'get the TabPage's area
                    Dim r As Rectangle = Me.GetTabRect(i)

                    'change it a bit to have space between items
                    r = New Rectangle(r.X + 1, r.Y + 3, r.Width, r.Height - 5)

                    'determine the state for the specified tab
                    Dim state As Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState

                    If Me.SelectedTab Is Me.TabPages(i) Then
                        state = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.Active_bottom
                    ElseIf i = cih Then
                        state = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.HotTracking_bottom

                    Else
                        state = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.Normal_bottom
                    End If

                    Dim e_h As New Vs2010TabControlRenderer.PaintHeaderEventArgs(e.Graphics, r, _
                        Me.TabPages(i), state)

                    ' Headers are drawn only while the selected tab is not the USERS_UC tab.
                    ' Otherwise only the add glyph below can appear.
                    If Me.SelectedTab.Text <> USERS_UC Then
                        Me.Renderer.OnPaintTabHeader(e_h, mp)
                    End If

                    ' The same 30-pixel add-glyph zone as the form style, but the image is drawn 3
                    ' pixels above the header rectangle's top.
                    If Me.TabPages(i).Text = USERS_UC AndAlso (state = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.HotTracking_bottom Or state = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.Active_bottom) Then
                        cur_st = state
                        Dim rr As Rectangle = r
                        If mp.X > rr.Left And mp.X < rr.Left + 30 Then
                            xx = True
                            e.Graphics.DrawImage(My.Resources.Tab_add_ro, New Rectangle(rr.Left + 10, rr.Top - 3, 16, 16))

                        End If
                    End If
                Next

                ' As in the form style, a second pass draws the selected header last, over its
                ' neighbours.
                cur_st = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.Normal_bottom
                xx = False

                For i As Integer = 0 To Me.TabPages.Count - 1

                    'get the TabPage's area
                    Dim r As Rectangle = Me.GetTabRect(i)

                    'change it a bit to have space between items
                    r = New Rectangle(r.X + 1, r.Y + 3, r.Width, r.Height - 5)
                    'determine the state for the specified tab
                    Dim state As Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState

                    If Me.SelectedTab Is Me.TabPages(i) Then
                        state = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.Active_bottom

                        Dim e_h As New Vs2010TabControlRenderer.PaintHeaderEventArgs(e.Graphics, r, _
                       Me.TabPages(i), state)
                        Me.Renderer.OnPaintTabHeader(e_h, mp)

                        Exit For

                    End If

                Next


                ' Same border strip geometry as the top layouts.
                Dim _top As New Rectangle(4, Me.ItemSize.Height, Me.Width - 8, 4)
                Dim _bottom As New Rectangle(4, Me.Height - 4, Me.Width - 8, 4)
                Dim e_b As New Vs2010TabControlRenderer.PaintBordersEventArgs(e.Graphics, _top, Vs2010TabControlRenderer.PaintBordersEventArgs.BorderSide.Top)
                Me.Renderer.OnPaintBorders(e_b)
                e_b = New Vs2010TabControlRenderer.PaintBordersEventArgs(e.Graphics, _bottom, Vs2010TabControlRenderer.PaintBordersEventArgs.BorderSide.Bottom)


            End If
        Catch ex As Exception
        End Try
    End Sub


    'Paint the tabs background
    Protected Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)
        ' Hands the renderer a rectangle one pixel narrower and shorter than the control, for
        ' example 299 by 199 for a 300 by 200 control.
        MyBase.OnPaintBackground(pevent) 'call base method

        'We take the entire rectangle of the tab control
        Dim _tabControlRectangle As New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
        Dim e As New PaintEventArgs(pevent.Graphics, _tabControlRectangle)

        'now, let's rock 'n' roll
        Me.Renderer.OnPaintTabHeadersBackground(e)

    End Sub


    ''' <summary>
    ''' Tracks the cursor and repaints the whole control only for the form style or bottom
    ''' alignment. In those layouts the glyphs depend on the cursor position, not just on which tab
    ''' is hot.
    ''' </summary>
    Private Sub Vs2010TabControl_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove

        Try
            If Me.Alignment = TabAlignment.Top AndAlso _customShape = 1 Then
                mp = e.Location
                Me.Invalidate()
            End If

            If Me.Alignment = TabAlignment.Bottom Then
                mp = e.Location
                Me.Invalidate()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Acts only for top alignment. Clicking while the USERS_UC tab is selected at index 0 calls
    ''' addUsers1 with FREE_SPACE. Otherwise the state left by the last paint must show the cursor
    ''' over the selected tab's close glyph.
    ''' </summary>
    Private Sub Vs2010TabControl_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
        Try
            Select Case Me.Alignment
                Case TabAlignment.Top
                    If Me.SelectedTab.Text = USERS_UC And Me.SelectedIndex = 0 Then
                        ActiveDoc1.addUsers1(FREE_SPACE)
                    ElseIf cur_st = Vs2010TabControlRenderer.PaintHeaderEventArgs.TabHeaderState.Active And xx Then
                        ' Closes only the first MDI child whose text matches the selected tab's
                        ' text, and only when that text also equals ActiveDoc1.Objtype1. A closed
                        ' form whose Tag is FREE_SPACE also triggers setFDGridColors1(False,
                        ' True).
                        For Each ff As Form In ActiveMainform1.MdiChildren
                            If ff.Text = Me.SelectedTab.Text And Me.SelectedTab.Text = ActiveDoc1.Objtype1 Then
                                ff.Close()
                                If ff.Tag = FREE_SPACE Then
                                    ActiveDoc1.setFDGridColors1(False, True)
                                End If
                                Exit For
                            End If
                        Next
                    End If

            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Complements MouseUp: selecting the USERS_UC tab at any index above 0 calls addUsers1 at
    ''' once, while index 0 is handled on mouse up.
    ''' </summary>
    Private Sub Vs2010TabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SelectedIndexChanged
        Try
            If Not Me.SelectedTab Is Nothing Then
                Select Case Me.Alignment
                    Case TabAlignment.Top
                        If Me.SelectedTab.Text = USERS_UC And Me.SelectedIndex > 0 Then
                            ActiveDoc1.addUsers1(FREE_SPACE)
                        End If

                End Select
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' 0 and 1 select the top-aligned painting styles. Any other value skips all custom painting
    ''' for top alignment. Setting it does not repaint, so Regen or another invalidation is needed
    ''' to see the change.
    ''' </summary>
    <Category("Custom")> _
    Public Property CustomShape() As Integer
        Get
            Return _customShape
        End Get
        Set(ByVal Value As Integer)
            _customShape = Value
        End Set
    End Property

    ''' <summary>
    ''' Reading Regen invalidates the control and always returns False. Each set widens the control
    ''' by one pixel, which forces a full repaint through ResizeRedraw, and the extra pixels
    ''' accumulate.
    ''' </summary>
    <Category("Custom")> _
    Public Property Regen() As Boolean


        Get
            Me.Invalidate()
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Me.Width = Me.Width + 1
        End Set
    End Property
End Class
End Namespace
