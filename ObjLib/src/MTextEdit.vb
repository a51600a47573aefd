' Runs a form of toolbar controls that edits the formatting of multi-line text in the active
' document. Each control's handler sends one change to ActiveDoc1.MTextToolbarChange with a
' numeric code: 0 font name, 1 size, 2 to 5 the four toggle buttons, 6 colour and 7 attachment
' point. DurumGuncelle works the other way and copies the document's current formatting into the
' controls. The shared flag islemyapma stays True while code, not the user, changes controls, so
' the handlers that test it send nothing back. The owner-drawn colour list maps rows to colour
' indexes, and DurumGuncelle and the selection handler use that mapping in opposite directions.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing

Public Class MTextEdit
    Public ColorFont As AciColor

    ''' <summary>
    ''' Hit-test value sent as wParam with WM_NCLBUTTONDOWN, so Windows treats the press as one on
    ''' the caption and starts moving the window.
    ''' </summary>
    Public Const HT_CAPTION As Integer = &H2

    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTBORDER As Integer = 18
    Private Const HTBOTTOM As Integer = 15
    Private Const HTBOTTOMLEFT As Integer = 16
    Private Const HTBOTTOMRIGHT = 17
    Private Const HTCAPTION As Integer = 2
    Private Const HTLEFT As Integer = &HA
    Private Const HTRIGHT As Integer = 11
    Private Const HTTOP As Integer = &HC
    Private Const HTTOPLEFT As Integer = &HD
    Private Const HTTOPRIGHT As Integer = &HE
    Private Const SC_MINIMIZE As Integer = 178
    Private Const SC_MAXIMIZE As Integer = 179
    Private Const HTSYSMENU As Integer = 3
    Enum ResizeDirection As Integer
        None = 0
        Left = &H1
        TopLeft = &H2
        Top = &H3
        TopRight = &H4
        Right = &H5
        BottomRight = &H6
        Bottom = &H7
        BottomLeft = &H8
    End Enum
    ''' <summary>
    ''' Backing field for resizeDir; only the property setter changes it, and the setter also
    ''' updates the cursor.
    ''' </summary>
    Private resizeDirValue As ResizeDirection = ResizeDirection.None
    ''' <summary>
    ''' islemyapma is True while code fills or syncs controls. While it is True the font, size,
    ''' toggle and colour handlers send nothing, and combocolordrawitem paints nothing. Load,
    ''' FontNameFill and DurumGuncelle all leave it False when they finish.
    ''' </summary>
    Public islemyapma As Boolean
    Private sahipForm As Form
    ''' <summary>
    ''' The colour picked most recently in the list or the colour dialog, or pushed in by
    ''' DurumGuncelle; renkGonder sends this value.
    ''' </summary>
    Public customColor As AciColor
    ''' <summary>
    ''' Sequential layout keeps the four Integer fields in declaration order, so the marshalled
    ''' struct matches a native four-integer rectangle.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure Rect
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure
    ''' <summary>
    ''' Because lParam is ByRef with In and Out, the Rect is passed by pointer and anything the
    ''' native side writes comes back into the caller's variable.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Ansi)> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, <System.Runtime.InteropServices.In(), System.Runtime.InteropServices.Out()> ByRef lParam As Rect) As Integer
    End Function

    <DllImport("user32.dll")> _
    Public Shared Function ReleaseCapture() As Boolean
    End Function
    <DllImport("user32")> _
    Private Shared Function HideCaret(ByVal hwnd As IntPtr) As Boolean
    End Function
    Sub New()
        MyClass.InitializeComponent()
    End Sub
    ''' <summary>
    ''' Setting it stores the direction and picks the matching two-headed cursor. Opposite edges and
    ''' opposite corners share a cursor; for example, TopRight and BottomLeft both give SizeNESW.
    ''' None, or any other value, gives the arrow.
    ''' </summary>
    Public Property [resizeDir]() As ResizeDirection
        Get
            Return Me.resizeDirValue
        End Get
        Set(ByVal value As ResizeDirection)
            Me.resizeDirValue = value
            Select Case value
                Case ResizeDirection.Right, ResizeDirection.Left
                    Me.Cursor = Cursors.SizeWE
                    Exit Select
                Case ResizeDirection.Top, ResizeDirection.Bottom
                    Me.Cursor = Cursors.SizeNS
                    Exit Select
                Case ResizeDirection.TopRight, ResizeDirection.BottomLeft
                    Me.Cursor = Cursors.SizeNESW
                    Exit Select
                Case ResizeDirection.BottomRight, ResizeDirection.TopLeft
                    Me.Cursor = Cursors.SizeNWSE
                    Exit Select
                Case Else
                    Me.Cursor = Cursors.Arrow
                    Exit Select
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Same drag start as the mouse-down handlers: capture is released first so the
    ''' WM_NCLBUTTONDOWN that follows can begin a system move of this window, as if its caption were
    ''' pressed.
    ''' </summary>
    Private Sub SurukleBaslat()
        ReleaseCapture()
        Dim rectz As New Rect()
        SendMessage(Handle, WM_NCLBUTTONDOWN, CType(HT_CAPTION, IntPtr), rectz)
    End Sub


    ''' <summary>
    ''' The order of these steps matters because several control changes raise handlers that talk to
    ''' the document.
    ''' </summary>
    Private Sub TextEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        islemyapma = True
        FontNameFill()
        ' FontNameFill sets the flag False before it returns, so the flag is raised again here;
        ' otherwise selecting font 0 would send code 0 to the document.
        islemyapma = True
        ToolStripComboFont.SelectedIndex = 0



        ' Owner drawing gives the painting of every row to combocolordrawitem, which is attached
        ' next.
        ComboColor.ComboBox.DrawMode = DrawMode.OwnerDrawVariable

        AddHandler ComboColor.ComboBox.DrawItem, AddressOf combocolordrawitem


        ComboColor.ComboBox.DropDownHeight = 200


        Me.ComboColor.ComboBox.Items.Clear()


        ' 0 To 256 adds 257 rows. Rows 0 and 1 are special, and rows 2 to 256 stand for colour
        ' indexes 1 to 255.
        For i As Integer = 0 To 256
            Me.ComboColor.ComboBox.Items.Add("")


        Next

        ' islemyapma is still True here, so this selection does not reach
        ' ComboColor_SelectedIndexChanged and sends no colour to the drawing.
        Me.ComboColor.ComboBox.SelectedIndex = 0
        ' The flag is lowered only after every row exists and the first row is selected, so later
        ' picks by the user are sent and rows start to paint.
        islemyapma = False

        Me.Invalidate()


    End Sub

    ''' <summary>
    ''' Paints one row of the colour list, and nothing at all while islemyapma is True or there is
    ''' no active document. Row 0 takes the current layer's colour, row 1 is black, and each row n
    ''' from 2 upward shows colour index n - 1 with that number as its label; for example, row 8
    ''' shows index 7.
    ''' </summary>
    Public Sub combocolordrawitem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        If islemyapma = False AndAlso Not ActiveDoc1 Is Nothing Then
            e.DrawBackground()

            If (e.State And DrawItemState.Focus) = DrawItemState.Focus Then
                e.DrawFocusRectangle()
            End If

            Dim newaciColor As New AciColor
            Dim name As String = ""
            Dim kh As System.Drawing.Color
            Select Case e.Index
                Case 0
                    Dim dv = ActiveDoc1.Data.CurrentLayer

                    kh = System.Drawing.Color.FromArgb(dv.Color.R, dv.Color.G, dv.Color.B)

                    name = ""

                Case 1
                    kh = System.Drawing.Color.FromArgb(0, 0, 0)
                    name = ""

                Case Else
                    newaciColor = New AciColor(CShort(e.Index - 1))
                    kh = System.Drawing.Color.FromArgb(newaciColor.R, newaciColor.G, newaciColor.B)
                    name = newaciColor.Index.ToString
            End Select

            ' Only numbered rows get a 12-pixel gray frame, an 11-pixel fill one pixel inside it,
            ' and the number at x 24. Rows 0 and 1 have an empty name, so the Else branch draws an
            ' empty string and the row shows just its background and any focus rectangle.
            If name <> "" Then


                e.Graphics.DrawRectangle(System.Drawing.Pens.Gray, New Rectangle(5, e.Bounds.Top + 2, 12, 12))


                Using br As New SolidBrush(Color.FromArgb(kh.R, kh.G, kh.B))
                    e.Graphics.FillRectangle(br, _
                        New RectangleF(6, e.Bounds.Top + 3, 11, 11))
                End Using


                e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
                e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                e.Graphics.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality

                e.Graphics.DrawString(name, Font, Brushes.Black, New Point(24, e.Bounds.Top + 3))
            Else
                e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
                e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                e.Graphics.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality

                e.Graphics.DrawString(name, Font, Brushes.Black, New Point(3, e.Bounds.Top + 3))
            End If

        End If


    End Sub
    ''' <summary>
    ''' Gives a menu item a 16 by 16 image filled with color1 and outlined in gray. It also stores
    ''' the colour in Tag as the decimal R, G and B joined with no separator; for example, (12, 3,
    ''' 45) becomes "12345".
    ''' </summary>
    Public Sub renkciz(ByVal color1 As Color, ByVal menuitem As ToolStripMenuItem)

        Dim bitmap As New Bitmap(16, 16)
        Using g As Graphics = Graphics.FromImage(bitmap)
            Using br As New SolidBrush(color1)
                g.FillRectangle(br, New Rectangle(0, 0, 16, 16))
            End Using
            ' A width and height of 15 place the outline on the outer pixels, 0 to 15, of the
            ' 16-pixel image.
            g.DrawRectangle(System.Drawing.Pens.Gray, New Rectangle(0, 0, 15, 15))
        End Using
        menuitem.Image = bitmap
        menuitem.Tag = color1.R & "" & color1.G & "" & color1.B

        ' The menu item keeps the image; this line only drops the local reference.
        bitmap = Nothing

    End Sub


    ''' <summary>
    ''' Reloads the font list from FontCollections, one entry per FontConnectionInfo in collection
    ''' order. The flag is raised around the refill so that clearing and adding items send no font
    ''' change. It is always False on return, whatever it was before.
    ''' </summary>
    Public Sub FontNameFill()
        islemyapma = True
        ToolStripComboFont.Items.Clear()
        For Each info As FontConnectionInfo In FontCollections
            ToolStripComboFont.Items.Add(info.FontName)
        Next
        islemyapma = False
    End Sub

    ''' <summary>
    ''' A left press on the form's own surface drags the window, using the same capture release and
    ''' caption message as SurukleBaslat.
    ''' </summary>
    Private Sub MTextEdit_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ReleaseCapture()
            Dim rectz As New Rect()
            SendMessage(Handle, WM_NCLBUTTONDOWN, CType(HT_CAPTION, IntPtr), rectz)
        End If

    End Sub

    ''' <summary>
    ''' Gives the strip focus as soon as the pointer enters it, before any click.
    ''' </summary>
    Private Sub ToolStrip1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStrip1.MouseEnter
        ToolStrip1.Focus()

    End Sub

    ''' <summary>
    ''' Pressing on the picture box drags the whole form in the same way.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ReleaseCapture()
            Dim rectz As New Rect()
            SendMessage(Handle, WM_NCLBUTTONDOWN, CType(HT_CAPTION, IntPtr), rectz)
        End If

    End Sub

    ''' <summary>
    ''' Sends code 0 with the chosen font name. Any exception, including the one raised when there
    ''' is no active document, is swallowed, so a failed change is dropped silently.
    ''' </summary>
    Private Sub ToolStripComboFont_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboFont.SelectedIndexChanged
        If islemyapma = False Then
            Try
                ActiveDoc1.MTextToolbarChange(0, ToolStripComboFont.Text)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The checked state is flipped by hand here and the new state is sent with code 2.
    ''' DurumGuncelle sets this button from its B argument. Buttons 4, 5 and 10 follow the same
    ''' pattern with codes 3, 4 and 5.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If islemyapma = False Then
            If ToolStripButton3.Checked = True Then
                ToolStripButton3.Checked = False
            Else
                ToolStripButton3.Checked = True
            End If
            Try
                ActiveDoc1.MTextToolbarChange(2, ToolStripButton3.Checked)
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' When focus leaves the size box, sends code 1 with the raw text as a String. The Enter key
    ''' and list-selection paths send a parsed Double instead.
    ''' </summary>
    Private Sub FontBoyutGonder(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox2.Leave
        If islemyapma = False Then
            Try
                ActiveDoc1.MTextToolbarChange(1, ToolStripComboBox2.Text)
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Code 3; DurumGuncelle sets this button from its i argument.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If islemyapma = False Then
            If ToolStripButton4.Checked = True Then
                ToolStripButton4.Checked = False
            Else
                ToolStripButton4.Checked = True
            End If
            Try
                ActiveDoc1.MTextToolbarChange(3, ToolStripButton4.Checked)
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Code 4; DurumGuncelle sets this button from its u argument.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        If islemyapma = False Then
            If ToolStripButton5.Checked = True Then
                ToolStripButton5.Checked = False
            Else
                ToolStripButton5.Checked = True
            End If
            Try
                ActiveDoc1.MTextToolbarChange(4, ToolStripButton5.Checked)
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Code 5; DurumGuncelle sets this button from its s argument.
    ''' </summary>
    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        If islemyapma = False Then
            If ToolStripButton10.Checked = True Then
                ToolStripButton10.Checked = False
            Else
                ToolStripButton10.Checked = True
            End If
            Try
                ActiveDoc1.MTextToolbarChange(5, ToolStripButton10.Checked)
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Loads the document's current formatting into the controls. The flag is raised first so that
    ''' none of the assignments below echoes a change back. The alignment buttons are left as they
    ''' are.
    ''' </summary>
    Public Sub DurumGuncelle(ByVal Fname As String, ByVal h As Double, ByVal B As Boolean, ByVal i As Boolean, ByVal u As Boolean, ByVal s As Boolean, ByVal c1 As AciColor)
        islemyapma = True
        ToolStripComboFont.Text = Fname
        ' The Double h becomes the box text through implicit conversion.
        ToolStripComboBox2.Text = h
        ToolStripButton3.Checked = B
        ToolStripButton4.Checked = i
        ToolStripButton5.Checked = u
        ToolStripButton10.Checked = s
        customColor = c1
        ' Reverses the list's row mapping: index 0 selects row 1, index 256 selects row 0, and any
        ' other index selects row index + 1. For example, 7 selects row 8, and
        ' ComboColor_SelectedIndexChanged maps row 8 back to 7.
        Select Case c1.Index
            Case 0
                Me.ComboColor.SelectedIndex = 1
            Case 256
                Me.ComboColor.SelectedIndex = 0
            Case Else
                Me.ComboColor.SelectedIndex = c1.Index + 1
        End Select
        ' Repaints the list so that the row shown matches the new selection.
        Me.ComboColor.Invalidate()
        islemyapma = False
    End Sub
    'Solda
    Private Sub menulsolust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Sends customColor with code 6; nothing is sent while there is no active document.
    ''' </summary>
    Public Sub renkGonder()

        If Not ActiveDoc1 Is Nothing Then
            ActiveDoc1.MTextToolbarChange(6, customColor)
        End If

    End Sub
    ''' <summary>
    ''' Opens the colour dialog modally, with its top-left corner at this form's bottom-left corner.
    ''' Only a non-Nothing outColor replaces customColor and is sent, so cancelling keeps the old
    ''' colour. The dialog is disposed afterwards, because forms shown with ShowDialog are not
    ''' disposed when they close.
    ''' </summary>
    Public Sub RenkFormLoad()
        Dim clform As New ColorForm
        clform.TabControl1.TabPages.Remove(clform.TabControl1.TabPages(""))
        clform.Location = New System.Drawing.Point(Me.Location.X, Me.Location.Y + Me.Height)
        clform.ShowDialog()
        If Not clform.outColor Is Nothing Then
            customColor = clform.outColor
            renkGonder()
        End If
        clform.Dispose()
    End Sub
    ''' <summary>
    ''' Enter commits the size as a Double with code 1, without testing islemyapma. Text that does
    ''' not parse throws inside the Try, and nothing is sent.
    ''' </summary>
    Private Sub ToolStripComboBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripComboBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
            Try
                ActiveDoc1.MTextToolbarChange(1, Double.Parse(ToolStripComboBox2.Text))
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Alignment uses two groups of three buttons: 6, 7 and 8 choose the column, and 11, 12 and 13
    ''' choose the row. Clicking an unchecked button checks it alone in its group, combines it with
    ''' the checked button of the other group and sends code 7. Clicking a button that is already
    ''' checked does nothing. For example, button 6 with 12 checked sends MiddleLeft.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        If Not ActiveDoc1 Is Nothing Then
            If ToolStripButton6.Checked = False Then
                ToolStripButton6.Checked = True
                ToolStripButton7.Checked = False
                ToolStripButton8.Checked = False

                ' If no row button is checked, none of the branches runs and attachm keeps the
                ' enum's default value of zero.
                Dim attachm As MTextAttachmentPoint
                If ToolStripButton11.Checked = True Then
                    attachm = MTextAttachmentPoint.TopLeft
                ElseIf ToolStripButton12.Checked = True Then
                    attachm = MTextAttachmentPoint.MiddleLeft
                ElseIf ToolStripButton13.Checked = True Then
                    attachm = MTextAttachmentPoint.BottomLeft

                End If

                ActiveDoc1.MTextToolbarChange(7, attachm)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Centre column: with 11, 12 or 13 checked it sends TopCenter, MiddleCenter or BottomCenter.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        If Not ActiveDoc1 Is Nothing Then
            If ToolStripButton7.Checked = False Then
                ToolStripButton6.Checked = False
                ToolStripButton7.Checked = True
                ToolStripButton8.Checked = False

                Dim attachm As MTextAttachmentPoint
                If ToolStripButton11.Checked = True Then
                    attachm = MTextAttachmentPoint.TopCenter
                ElseIf ToolStripButton12.Checked = True Then
                    attachm = MTextAttachmentPoint.MiddleCenter
                ElseIf ToolStripButton13.Checked = True Then
                    attachm = MTextAttachmentPoint.BottomCenter

                End If

                ActiveDoc1.MTextToolbarChange(7, attachm)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Right column: with 11, 12 or 13 checked it sends TopRight, MiddleRight or BottomRight.
    ''' </summary>
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        If Not ActiveDoc1 Is Nothing Then
            If ToolStripButton8.Checked = False Then
                ToolStripButton6.Checked = False
                ToolStripButton7.Checked = False
                ToolStripButton8.Checked = True

                Dim attachm As MTextAttachmentPoint
                If ToolStripButton11.Checked = True Then
                    attachm = MTextAttachmentPoint.TopRight
                ElseIf ToolStripButton12.Checked = True Then
                    attachm = MTextAttachmentPoint.MiddleRight
                ElseIf ToolStripButton13.Checked = True Then
                    attachm = MTextAttachmentPoint.BottomRight

                End If

                ActiveDoc1.MTextToolbarChange(7, attachm)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Top row: combined with column button 6, 7 or 8 it sends TopLeft, TopCenter or TopRight. Like
    ''' the column handlers, it checks for a document rather than testing islemyapma.
    ''' </summary>
    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        If Not ActiveDoc1 Is Nothing Then
            If ToolStripButton11.Checked = False Then
                ToolStripButton11.Checked = True
                ToolStripButton12.Checked = False
                ToolStripButton13.Checked = False
                Dim attachm As MTextAttachmentPoint
                If ToolStripButton6.Checked = True Then
                    attachm = MTextAttachmentPoint.TopLeft
                ElseIf ToolStripButton7.Checked = True Then
                    attachm = MTextAttachmentPoint.TopCenter
                ElseIf ToolStripButton8.Checked = True Then
                    attachm = MTextAttachmentPoint.TopRight
                End If
                ActiveDoc1.MTextToolbarChange(7, attachm)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Middle row: combined with 6, 7 or 8 it sends MiddleLeft, MiddleCenter or MiddleRight.
    ''' </summary>
    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        If Not ActiveDoc1 Is Nothing Then
            If ToolStripButton12.Checked = False Then
                ToolStripButton11.Checked = False
                ToolStripButton12.Checked = True
                ToolStripButton13.Checked = False
                Dim attachm As MTextAttachmentPoint
                If ToolStripButton6.Checked = True Then
                    attachm = MTextAttachmentPoint.MiddleLeft
                ElseIf ToolStripButton7.Checked = True Then
                    attachm = MTextAttachmentPoint.MiddleCenter
                ElseIf ToolStripButton8.Checked = True Then
                    attachm = MTextAttachmentPoint.MiddleRight
                End If
                ActiveDoc1.MTextToolbarChange(7, attachm)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Bottom row: combined with 6, 7 or 8 it sends BottomLeft, BottomCenter or BottomRight.
    ''' </summary>
    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click
        If Not ActiveDoc1 Is Nothing Then
            If ToolStripButton13.Checked = False Then
                ToolStripButton11.Checked = False
                ToolStripButton12.Checked = False
                ToolStripButton13.Checked = True
                Dim attachm As MTextAttachmentPoint
                If ToolStripButton6.Checked = True Then
                    attachm = MTextAttachmentPoint.BottomLeft
                ElseIf ToolStripButton7.Checked = True Then
                    attachm = MTextAttachmentPoint.BottomCenter
                ElseIf ToolStripButton8.Checked = True Then
                    attachm = MTextAttachmentPoint.BottomRight
                End If
                ActiveDoc1.MTextToolbarChange(7, attachm)
            End If
        End If
    End Sub

    Private Sub ComboColor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboColor.SelectedIndexChanged
        If islemyapma = False Then
            ' Nothing is sent while no row is selected. Every row goes
            ' through the mapping below.
            If ComboColor.SelectedIndex <> -1 Then

                Select Case ComboColor.SelectedIndex

                    ' Row 0 sends index 256, the same value DurumGuncelle maps onto row 0.
                    Case 0
                        customColor = New AciColor(CShort(256))
                        renkGonder()
                    Case 1
                        customColor = New AciColor(CShort(0))
                        renkGonder()

                    ' Rows from 2 upward send row - 1; for example, row 5 sends colour index 4.
                    Case Else
                        customColor = New AciColor(CShort(ComboColor.SelectedIndex - 1))
                        renkGonder()

                End Select

            End If
        End If

    End Sub

    ''' <summary>
    ''' Gives the second strip focus when the pointer enters it, in the same way as the first.
    ''' </summary>
    Private Sub ToolStrip2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStrip2.MouseEnter
        ToolStrip2.Focus()
    End Sub

    ''' <summary>
    ''' Picking a size from the list sends it with code 1, parsed as a Double, but only when the
    ''' controls are not being synced. Text that does not parse is ignored.
    ''' </summary>
    Private Sub ToolStripComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox2.SelectedIndexChanged
        If islemyapma = False Then
            Try
                ActiveDoc1.MTextToolbarChange(1, Double.Parse(ToolStripComboBox2.Text))
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class
