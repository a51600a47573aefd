' Draws a ribbon-style command group that hosts a ToolStrip and can be rearranged, detached and
' expanded with the mouse. The panel paints a gradient band and a centred caption through cached
' Graphics objects. Its state lives in its Tag string, read by splitting on ";" into four fields:
' field 0 marks a panel counted as visible in the row, 1 is the caption, 2 is 1 while docked and 0
' while floating, and 3 is the open or collapsed flag. A mouse press starts a drag and the mouse
' moves show a preview through the main form's pnlMenuHolder. On release the panel either detaches
' its strip into a borderless floating form with a painted grip column, re-slots itself in the
' row, or opens a drop-down popup with extra buttons built from MoreButtonCollection. Closing a
' floating form hands its strip back to the panel whose name matches and restores the Tag fields.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Public Class CustomPanel
    Inherits Panel
    ''' <summary>
    ''' Used only to send WM_NCLBUTTONDOWN with HT_CAPTION to a floating form, so the Rect argument
    ''' is just an empty placeholder that the declaration forces to be passed by reference.
    ''' </summary>
    <DllImport("user32.dll")>
    Private Shared Function SendMessage(hWnd As IntPtr, Msg As Integer, wParam As IntPtr, ByRef lParam As Rect) As Integer
    End Function
    ''' <summary>
    ''' Called just before that message so the form's own mouse capture is dropped and Windows can
    ''' run its native move loop.
    ''' </summary>
    Public Declare Function ReleaseCapture Lib "user32.dll" Alias "ReleaseCapture" () As Boolean
    Const MSG_B2 As Integer = &HB2
    Const MSG_B3 As Integer = &HB3
    ''' <summary>
    ''' A title-bar hit-test code: a non-client button-down carrying it makes Windows drag a
    ''' borderless form as if its caption had been grabbed.
    ''' </summary>
    Public Const HT_CAPTION As Integer = 2
    Const WM_NCLBUTTONDOWN As Integer = &HA1
    Const WM_NCLBUTTONUP As Integer = &HA2
    ''' <summary>
    ''' Fields follow the Win32 RECT order so the structure marshals directly as the message's
    ''' lParam.
    ''' </summary>
    Public Structure Rect
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure
    Dim pFraHeader As String
    ''' <summary>
    ''' Set by a left or middle press on a panel that is not hosted in a popup. The mouse-move
    ''' preview runs only while it is set, and MouseUp or panelLocationChange clears it once the
    ''' drag is resolved.
    ''' </summary>
    Dim MouseMoving As Boolean = False
    ''' <summary>
    ''' Screen cursor position at mouse-down. Every drag distance and the 10-pixel thresholds are
    ''' measured from it.
    ''' </summary>
    Dim StartPosition As Point
    Dim StartX As Integer
    Dim MouseentersForm As Boolean = False
    ''' <summary>
    ''' Last grip zone the cursor was in on a floating form (0 pin band, 1 collapse band, 2 body).
    ''' MouseMove repaints the grip only when this value changes.
    ''' </summary>
    Dim Mousenter As Integer
    ''' <summary>
    ''' Late-bound reference to the floating form while this panel's strip is detached.
    ''' DrawPanelText and the floating-form handlers read the Tag from it instead of Me.Tag, and
    ''' floatformclose sets it back to Nothing.
    ''' </summary>
    Public ReferansForm
    ''' <summary>
    ''' The family is built from the UIlocalized.TextStyleGalleryControl name. The 8-point font made
    ''' from it is used both to draw captions and to measure them for centring.
    ''' </summary>
    Dim font_familiy As System.Drawing.FontFamily = New System.Drawing.FontFamily(UIlocalized.TextStyleGalleryControl)
    Dim Panelfont = New System.Drawing.Font(font_familiy, 8, FontStyle.Regular)
    ''' <summary>
    ''' All drawing of this panel goes through this Graphics from CreateGraphics, not through
    ''' PaintEventArgs. Until initialSize or the zero-height branch of OnResize creates it, the
    ''' Paint handler draws nothing.
    ''' </summary>
    Public PanelGraphic As System.Drawing.Graphics = Nothing
    ''' <summary>
    ''' Graphics of the current popup (form or copied panel). DrawMoreButtonForm disposes the
    ''' previous one before replacing it.
    ''' </summary>
    Dim MoreButtonGraphic As System.Drawing.Graphics = Nothing
    ''' <summary>
    ''' Full docked size. When Width equals PanelDefaultWidth the panel draws as a normal band with
    ''' a bottom caption. Any other width switches to the narrow layout with a centred arrow or
    ''' preview image. A value of 0 makes PanelYeniDraw return without drawing.
    ''' </summary>
    Public PanelDefaultWidth As Integer
    Public PanelDefaultHeight As Integer
    ''' <summary>
    ''' When True, the drop-down arrow is drawn after the caption, and popups and floating forms get
    ''' an extra ToolStrip filled from MoreButtonCollection.
    ''' </summary>
    Public _MoreButton As Boolean = False
    ''' <summary>
    ''' Strings turned into ToolStrip items by moreButtonitemsadd. Style entries become a button
    ''' plus a combo box, and every other entry becomes an image button.
    ''' </summary>
    Public MoreButtonCollection As Collection
    ''' <summary>
    ''' True for a panel placed inside a popup form. It suppresses the arrow drawing in
    ''' DrawMoreButton and the drag start in CustomPanel_MouseDown.
    ''' </summary>
    Public PanelChildinsideForm As Boolean
    ''' <summary>
    ''' Drawn only in the narrow layout, centred above the arrow.
    ''' </summary>
    Public PreviewImage As Image
#Region "Constants"
    ''' <summary>
    ''' Height of the pin band at the top of a floating form's grip, measured down from Me.Top in
    ''' the mouse handlers.
    ''' </summary>
    Const BUTTONHEIGHTCONST As Integer = 18
    Const BUTTONWIDTHCONST As Integer = 15
    ''' <summary>
    ''' Height of the collapse band under the pin band. It is also the width a floating form shrinks
    ''' to when collapsed.
    ''' </summary>
    Const BUTTONHEIGHT As Integer = 16
    ''' <summary>
    ''' Caption baseline distance from the panel's bottom edge. It is also the gap between a
    ''' floating form's main strip and its extra-buttons strip.
    ''' </summary>
    Const BUTTONHEIGHTDOUBLE As Integer = 17
    Const GAP = 2
    ''' <summary>
    ''' Minimum cursor travel in pixels before a press counts as a vertical or horizontal drag
    ''' rather than a click.
    ''' </summary>
    Const GAPSMALL = 10
    Const TEXTGAP = 11
    ''' <summary>
    ''' Offset from the bottom edge where the arrow next to the caption is drawn.
    ''' </summary>
    Const TEXTGAPFIRST = 12
    ''' <summary>
    ''' Shift applied to the blue insertion marker so that it sits just left of the panel it
    ''' targets.
    ''' </summary>
    Const PANELADJUSTWIDTH = 13
    Const PANELADJUSTHEIGHT = 14

#End Region
    ''' <summary>
    ''' Drop point chosen during the drag preview. A horizontal drop moves the panel to
    ''' StartLocation.X minus 5.
    ''' </summary>
    Dim StartLocation As Point 'baslangic yeri
    ''' <summary>
    ''' Full width of a floating form, remembered while the form is collapsed to a narrow strip and
    ''' restored when it opens again.
    ''' </summary>
    Dim FloatFormWidth As Integer
    ''' <summary>
    ''' Text-style combo from the latest moreButtonitemsadd run. It stays Nothing if no text-style
    ''' entry or active document existed.
    ''' </summary>
    Dim ComboBox As System.Windows.Forms.ToolStripComboBox
    Dim ComboBoxStyle As System.Windows.Forms.ToolStripComboBox
    ''' <summary>
    ''' Shared by every popup and floating-form builder, and replaced on each build. The combo-box
    ''' handlers read this field when they fire, so they act on whichever strip was built last.
    ''' </summary>
    Dim ToolstripAdd As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' Popup used by DrawAllButtonForm. addFormCustomEvents configures it, so it must already be
    ''' assigned before that call. Its handlers set it back to Nothing when they close it.
    ''' </summary>
    Dim MoreButtonForm As System.Windows.Forms.Form
    ''' <summary>
    ''' Set to True as soon as MoreButtonCollection contains a style entry, and nothing in this
    ''' class sets it back. It turns off the extra width padding and stops DrawMoreButtonForm's
    ''' popup from closing on every focus loss.
    ''' </summary>
    Dim _StyleStatus As Boolean
    ''' <summary>
    ''' Screen origin of the panel, captured when DrawMoreButtonForm opens its popup. The popup's
    ''' LostFocus test uses it to tell whether the cursor is still over the panel.
    ''' </summary>
    Dim StartLocationForParent As Point = New Point
    ''' <summary>
    ''' A Tag with no ";" is treated as a bare caption and wrapped between UIlocalized.Panel19_27
    ''' and UIlocalized.Panel19_27__ to form a full tag. Tags that already contain fields are left
    ''' alone. Any exception is shown in a message box instead of being raised.
    ''' </summary>
    Public Sub PanelTagValidate(TagStr As String)
        Try
            If Not TagStr Is Nothing Then
                If TagStr.Split(";").Count = 1 Then
                    Me.Tag = UIlocalized.Panel19_27 + TagStr + UIlocalized.Panel19_27__
                    If Not PanelGraphic Is Nothing Then PanelYeniDraw(PanelGraphic, Me)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Setting ResetSize runs its setter, which validates the tag and records the current size as
    ''' the default. Without that step PanelDefaultWidth stays 0 and PanelYeniDraw draws nothing.
    ''' </summary>
    Protected Overrides Sub OnCreateControl()
        ResetSize = True
        MyBase.OnCreateControl()
    End Sub
    Protected Overrides Sub OnResize(eventargs As EventArgs)
        Try
            ' Only a positive width with a height of exactly 0 creates PanelGraphic here and draws
            ' once. Exceptions from drawing are swallowed so that resizing still reaches the base
            ' class.
            If Me.Width > 0 And Me.Height = 0 Then
                PanelGraphic = Me.CreateGraphics()
                PanelYeniDraw(Me.PanelGraphic, Me)
                Me.BorderStyle = BorderStyle.None
            End If
        Catch ex As Exception
        End Try
        MyBase.OnResize(eventargs)
    End Sub
    ''' <summary>
    ''' Hover visuals follow the mouse: leave draws the normal band, enter and release draw the
    ''' darker selected band, and press draws the pressed band.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        PanelYeniDraw(PanelGraphic, Me)
        MyBase.OnMouseLeave(e)
    End Sub
    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        PanelYeniDrawSelected(PanelGraphic, Me)
        MyBase.OnMouseEnter(e)
    End Sub
    ''' <summary>
    ''' The repaint happens before MyBase raises MouseDown, so CustomPanel_MouseDown starts a drag
    ''' only after the pressed look is drawn.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        PanelYeniDrawPressed(PanelGraphic, Me)
        MyBase.OnMouseDown(e)
    End Sub
    ''' <summary>
    ''' MyBase.OnMouseUp raises the MouseUp event, so inspectionTable_MouseUp decides between
    ''' floating, moving and opening a popup only after this repaint.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        PanelYeniDrawSelected(PanelGraphic, Me)
        MyBase.OnMouseUp(e)
    End Sub
    ''' <summary>
    ''' Keyboard focus follows the cursor onto the panel on every move.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        Me.Focus()
        MyBase.OnMouseMove(e)
    End Sub
    ''' <summary>
    ''' Draws the resting look onto any control passed late-bound, which can be this panel, a copied
    ''' panel or a popup Form. It fills the bottom band with a light-to-grey gradient, then draws
    ''' arrows (skipped when the argument's exact type is Form), then the caption. Exceptions,
    ''' including a malformed Tag inside DrawPanelText, are swallowed and leave the drawing partial.
    ''' </summary>
    Sub PanelYeniDraw(ByVal gr As System.Drawing.Graphics, ByVal control1 As Object)
        Try
            If gr Is Nothing Then Return
            If PanelDefaultWidth = 0 Then Return
            Dim w As Integer = 20
            ' w is the gradient band height: 20 at full width, the whole height in the narrow
            ' layout, and 19 for a CustomPanel argument whose Panel19_27 value is true. For
            ' example, at Height 90 and full width the gradient spans y 70 to 89 and the fill
            ' starts at y 69 with height 19.
            If PanelDefaultWidth <> Me.Width Then
                w = Me.Height
            End If
            If control1.GetType() Is GetType(CustomPanel) AndAlso control1.Panel19_27 Then
                w = 19
            End If
            Dim r9 As New System.Drawing.Drawing2D.LinearGradientBrush(New System.Drawing.Point(0, control1.Height - w), New System.Drawing.Point(0, control1.Height - 1), System.Drawing.Color.FromArgb(255, 240, 240, 240), System.Drawing.Color.FromArgb(255, 150, 150, 150)) 'w degeri gradient renginin basladigi noktadan bitisteki yere kadar olan mesafe
            gr.FillRectangle(r9, 0, control1.Height - w - 1, control1.Width - 0, w - 1) 'w degeri gradientin bittigi yerden butonun bitis yerine kadar olan mesafe
            r9.Dispose()
            If control1.GetType() IsNot GetType(Form) Then DrawMoreButton(gr)
            DrawPanelText(gr, control1)

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same layout as PanelYeniDraw but with a darker 150-to-90 gradient, inset 2 pixels on the
    ''' left and 1 on the right.
    ''' </summary>
    Sub PanelYeniDrawSelected(ByVal gr As System.Drawing.Graphics, ByVal control1 As Object)
        Try
            If gr Is Nothing Then Return
            Dim w As Integer = 20
            If PanelDefaultWidth <> Me.Width Then
                w = Me.Height
            End If
            If control1.GetType() Is GetType(CustomPanel) AndAlso control1.Panel19_27 Then w = 19
            Dim r9 As New System.Drawing.Drawing2D.LinearGradientBrush(New System.Drawing.Point(0, control1.Height - w), New System.Drawing.Point(0, control1.Height), System.Drawing.Color.FromArgb(255, 150, 150, 150), System.Drawing.Color.FromArgb(255, 90, 90, 90)) 'w degeri gradient renginin basladigi noktadan bitisteki yere kadar olan mesafe
            ' With Height 90 and w 20 the fill starts at 90 - 17 = 73 and is 15 pixels tall,
            ' inside the resting band.
            gr.FillRectangle(r9, 2, control1.Height - (w - 3), control1.Width - 3, w - 5) 'w degeri gradientin bittigi yerden butonun bitis yerine kadar olan
            If control1.GetType() IsNot GetType(Form) Then DrawMoreButton(gr)
            DrawPanelText(gr, control1)

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Pressed look: the darkest gradient, one pixel higher than the selected fill (90 - 18 = 72
    ''' for Height 90 and w 20) and also 15 pixels tall.
    ''' </summary>
    Sub PanelYeniDrawPressed(ByVal gr As System.Drawing.Graphics, ByVal control1 As Object)
        Try
            If gr Is Nothing Then Return
            Dim w As Integer = 20
            If PanelDefaultWidth <> Me.Width Then
                w = Me.Height
            End If
            If control1.GetType() Is GetType(CustomPanel) AndAlso control1.Panel19_27 Then
                w = 19
            End If

            Dim r9 As New System.Drawing.Drawing2D.LinearGradientBrush(New System.Drawing.Point(0, control1.Height - w), New System.Drawing.Point(0, control1.Height - 1), System.Drawing.Color.FromArgb(255, 130, 130, 130), System.Drawing.Color.FromArgb(255, 70, 70, 70)) 'w degeri gradient renginin basladigi noktadan bitisteki yere kadar olan mesafe
            gr.FillRectangle(r9, 2, control1.Height - (w - 2), control1.Width - 3, w - 5) 'w degeri gradientin bittigi yerden butonun bitis yerine kadar olan mesafe
            If control1.GetType() IsNot GetType(Form) Then DrawMoreButton(gr)
            DrawPanelText(gr, control1)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Draws nothing for a panel inside a popup. The caption comes from Tag field 1, or from the
    ''' whole Tag when it has no ";".
    ''' </summary>
    Sub DrawMoreButton(gr As System.Drawing.Graphics)
        If Not PanelChildinsideForm Then
            Dim tagstr As String() = Me.Tag.ToString.Split(";")
            Dim panelTextstr As String = TEXTGAP
            If tagstr.Count > 1 Then
                panelTextstr = tagstr(1)
            Else
                panelTextstr = Me.Tag
            End If
            If CBool(_MoreButton And PanelDefaultWidth = Me.Width) Then
                ' The arrow sits 2 pixels right of the centred caption. For example, Width 120 and
                ' text 40 wide give x = 60 + 20 + 2 = 82, with y at Height - 12.
                Dim width As Double = (Me.Width / 2) + (Windows.Forms.TextRenderer.MeasureText(panelTextstr, Panelfont).Width) / 2 + 2
                gr.DrawImage(My.Resources.All_Items_Image16x16_Arrow, New Point(width, Me.Height - TEXTGAPFIRST))
            End If
            ' Narrow layout: without a preview the arrow is drawn near the centre. With a preview,
            ' the image is centred horizontally with its bottom edge at mid-height, and the arrow
            ' goes 25 pixels below the image.
            If PanelDefaultWidth <> Me.Width Then
                Dim width As Double = (Me.Width / 2) - 3
                Dim height As Double = (Me.Height / 2) - 3
                If PreviewImage Is Nothing Then
                    gr.DrawImage(My.Resources.All_Items_Image16x16_Arrow, New Point(width, height))
                Else
                    width = (Me.Width / 2) - (PreviewImage.Width / 2)
                    height = (Me.Height / 2) - (PreviewImage.Height)
                    gr.DrawImage(PreviewImage, New Point(width, height))
                    gr.DrawImage(My.Resources.All_Items_Image16x16_Arrow, New Point((Me.Width / 2) - (My.Resources.All_Items_Image16x16_Arrow.Width / 2), height + PreviewImage.Height + 25))
                End If
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the caption from the floating form's Tag while the panel is detached, otherwise from
    ''' its own Tag. Fields 0, 2 and 3 go through CInt, so a tag without four numeric-edged fields
    ''' throws here. Only the PanelYeniDraw callers catch that exception.
    ''' </summary>
    Sub DrawPanelText(gr As System.Drawing.Graphics, control1 As Object)
        Dim PanelText As String = UIlocalized.Panel19_27String
        If ReferansForm Is Nothing Then
            PanelText = Me.Tag
        Else
            PanelText = ReferansForm.Tag.ToString
        End If
        Dim tagstr As String() = PanelText.Split(";")
        Dim firstgap As Integer = CInt(tagstr(0))
        Dim panelTextstr As String = tagstr(1)
        Dim secondgap As Integer = CInt(tagstr(2))
        Dim panelid As Integer = CInt(tagstr(3))
        Dim changeyonboard As Boolean = False
        If control1.GetType Is GetType(CustomPanel) Then
            changeyonboard = control1.Panel19_27
        End If
        ' Horizontal centring: half the control width minus half the measured text. For example,
        ' width 120 and text 50 wide give x = 35.
        Dim yarimy = control1.Width / 2 - (Windows.Forms.TextRenderer.MeasureText(panelTextstr, Panelfont).Width) / 2
        ' A control with the UIlocalized.PropertyListBox name gets four fixed column headers at x
        ' 5, 250, 505 and 570 on the same baseline, and nothing else.
        If control1.Name = UIlocalized.PropertyListBox Then
            Dim yukselis As Integer = control1.Height - BUTTONHEIGHTDOUBLE
            yarimy = 5
            gr.DrawString(panelTextstr, Panelfont, Brushes.Black, New Drawing.Point(yarimy, yukselis))
            yarimy = 250
            gr.DrawString(UIlocalized.Panel19_28String, Panelfont, Brushes.Black, New Drawing.Point(yarimy, yukselis))
            yarimy = 505
            gr.DrawString(UIlocalized.Panel19_29String, Panelfont, Brushes.Black, New Drawing.Point(yarimy, yukselis))
            yarimy = 570
            gr.DrawString(UIlocalized.Panel19_30String, Panelfont, Brushes.Black, New Drawing.Point(yarimy, yukselis))
            Exit Sub
        End If
        ' The full-width test compares this panel's own Width even when another control is being
        ' drawn. Full width, a plain Form, or changeyonboard puts the caption 17 pixels above the
        ' bottom edge. Otherwise the narrow layout puts it just below the vertical centre.
        If PanelDefaultWidth = Me.Width Or control1.GetType() Is GetType(Form) Or changeyonboard Then
            Dim yukselis As Integer = control1.Height - BUTTONHEIGHTDOUBLE
            gr.DrawString(panelTextstr, Panelfont, Brushes.Black, New Drawing.Point(yarimy, yukselis))
            Exit Sub
        End If
        Dim yukselisSelectedPanel As Integer = CInt(Me.Height / 2 + 4)
        gr.DrawString(panelTextstr, Panelfont, Brushes.Black, New Drawing.Point(yarimy, yukselisSelectedPanel))
    End Sub
    ''' <summary>
    ''' The right button is ignored entirely. For any other release the drag preview is hidden and
    ''' the outcome is chosen in order: vertical drag, then horizontal drag or scrolled-off panel,
    ''' then a popup.
    ''' </summary>
    Private Sub inspectionTable_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
        Me.Cursor = System.Windows.Forms.Cursors.Default
        If Not e.Button = System.Windows.Forms.MouseButtons.Right Then
            Class1.ActiveMainform1.pnlMenuHolder.Visible = False
            If MouseentersForm Then
                MouseentersForm = False
                Exit Sub
            End If
            ' The drop position is the panel's position plus the main form's panelHareketX/Y
            ' offsets plus the cursor travel since mouse-down.
            Dim locX As Object = Me.Left + Class1.ActiveMainform1.panelHareketX + (System.Windows.Forms.Cursor.Position.X - StartPosition.X)
            Dim locY As Object = Me.Top + Class1.ActiveMainform1.panelHareketY + (System.Windows.Forms.Cursor.Position.Y - StartPosition.Y)
            'PanelMovement Closing block
            If (MouseMoving And Math.Abs(StartPosition.Y - System.Windows.Forms.Cursor.Position.Y) > GAPSMALL) And (locY > Me.Top + Class1.ActiveMainform1.panelHareketY) Then 'if mouse moving up or down and mouse is 10 pixel far from button place then close that button
                verticalFormCreate(locX, locY)
                MouseMoving = False
                Exit Sub
            ' The page's left edge is at 0 less its sideways scroll: where its padded DisplayRectangle starts,
            ' less the padding.
            ElseIf (MouseMoving And Math.Abs(StartPosition.X - System.Windows.Forms.Cursor.Position.X) > GAPSMALL) Or (Me.Left < Parent.DisplayRectangle.X - Parent.Padding.Left) Then
                ' StartLocation was set by the mouse-move preview, either to a neighbour's Left or
                ' to the clamped end of the row.
                Me.Left = StartLocation.X - 5

                panelLocationChange()

                MouseMoving = False
            ElseIf _MoreButton And Me.Width = PanelDefaultWidth Then
                DrawMoreButtonForm()
            ElseIf _MoreButton Or Me.Width <> PanelDefaultWidth Then
                DrawAllButtonForm()
            ElseIf Not _MoreButton And Me.Width <> PanelDefaultWidth Then
                DrawMoreButtonForm()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Detaches the panel's main strip into a new floating form placed at the drop point and
    ''' shifted down by the default height. Nothing happens when no eligible strip exists.
    ''' </summary>
    Sub verticalFormCreate(x As Integer, y As Integer)
        Dim pPoint As Point = Me.PointToScreen(New Drawing.Point(Me.Left, Me.Top))
        Class1.ActiveMainform1.pnlMenuHolder.panelHareketX = x
        Class1.ActiveMainform1.pnlMenuHolder.panelHareketY = y + Class1.ActiveMainform1.pnlMenuHolder.Height
        Class1.ActiveMainform1.pnlMenuHolder.Visible = False
        Dim Toolstrip1 As System.Windows.Forms.ToolStrip = Nothing
        ' The first ToolStrip child whose Tag differs from UIlocalized.CommandMenu is the main
        ' strip. Extra-buttons strips carry that tag and are skipped.
        For Each c As Control In Me.Controls
            If c.GetType Is GetType(System.Windows.Forms.ToolStrip) Then
                If c.Tag <> UIlocalized.CommandMenu Then
                    Toolstrip1 = c
                    Exit For
                End If
            End If
        Next
        If Toolstrip1 IsNot Nothing Then
            Dim PanelForm As New Form
            PanelForm.Left = x
            PanelForm.Top = y + _PanelDefaultHeight
            PanelForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            PanelForm.BackColor = Drawing.Color.DarkGray
            PanelForm.ControlBox = False
            PanelForm.StartPosition = FormStartPosition.Manual
            PanelForm.ShowInTaskbar = False
            PanelForm.Text = UIlocalized.CheckBtnAni
            PanelForm.Width += 0
            ' From here on DrawPanelText and the grip read this form's Tag instead of the panel's.
            ReferansForm = PanelForm

            Dim tagstr As String() = Me.Tag.ToString.Split(";")
            Dim firstgap As Integer
            Dim panelTextstr As String
            Dim secondgap As Integer
            Dim panelid As Integer
            ' Fields 0, 2 and 3 are converted to Integer by assignment, so a non-numeric field
            ' throws. A bare caption gets defaults of 1 and is wrapped in the UIlocalized pieces.
            If tagstr.Count > 1 Then
                firstgap = tagstr(0)
                panelTextstr = tagstr(1)
                secondgap = tagstr(2)
                panelid = tagstr(3)
                PanelForm.Tag = firstgap & UIlocalized.Panel19_27_ & panelTextstr & UIlocalized.Panel19_27__ & panelid & UIlocalized.Panel19_27___ 'bu pencerenin tagi ayarlandi
            Else
                firstgap = 1
                secondgap = 1
                panelid = 1
                PanelForm.Tag = UIlocalized.Panel19_27 & Me.Tag & UIlocalized.Panel19_27__
            End If

            ' Handlers are wired before Show, so the Load clamp also applies to the initial
            ' position.
            floatFormEventsCreate(PanelForm, PanelForm.CreateGraphics, panelid, secondgap, firstgap)

            ' The form is the default width plus 16 pixels for the grip column, and 20 pixels
            ' shorter than the panel.
            PanelForm.Width = _PanelDefaultWidth + 16
            PanelForm.Height = _PanelDefaultHeight - 20
            Toolstrip1.Dock = DockStyle.None
            Toolstrip1.AutoSize = False
            Toolstrip1.Left = 16 'toolstrip sol kenarda 16 boşluk
            Toolstrip1.Width = PanelForm.Width - 16
            ' Adding the strip to the form removes it from this panel, because a WinForms control
            ' has only one parent.
            PanelForm.Controls.Add(Toolstrip1) 'toolstrip panelin icine ekleniliyor
            Toolstrip1.Visible = True
            Toolstrip1.BringToFront()
            If _MoreButton Then verticalFormCreateAddMoreButtons(Toolstrip1, PanelForm)
            ' The panel's own Tag gets field 2 set to 0 to mark the strip as floating.
            ' floatformclose and panelupdatedTag_docked set it back to 1.
            tagstr = Me.Tag.ToString.Split(";")
            If tagstr.Count > 1 Then
                firstgap = CInt(tagstr(0))
                panelTextstr = tagstr(1)
                secondgap = 0
                panelid = CInt(tagstr(3))
                Me.Tag = firstgap & UIlocalized.Panel19_27_ & panelTextstr & UIlocalized.Panel19_27_ & secondgap & UIlocalized.Panel19_27_ & panelid
            Else
                Me.Tag = UIlocalized.Panel19_27 & Me.Tag & UIlocalized.Panel19_27_ & UIlocalized.CommandMenu & UIlocalized.Panel19_27_ & UIlocalized.CheckBtnAni
            End If
            ' The floating form is owned by the main form, then the selected tab's panels are
            ' re-laid out without this strip.
            PanelForm.Show(Class1.ActiveMainform1)

            Class1.panellerResize(Class1.ActiveMainform1.TabControl1.SelectedTab)

        End If
    End Sub
    ''' <summary>
    ''' Adds a second, flow-layout strip just right of the floating form's main strip, at the main
    ''' strip's width plus 17 pixels, and fills it through moreButtonitemsadd with floatform set to
    ''' True.
    ''' </summary>
    Sub verticalFormCreateAddMoreButtons(toolstrip1 As System.Windows.Forms.ToolStrip, formmm As Form)

        ToolstripAdd = New System.Windows.Forms.ToolStrip
        ToolstripAdd.Tag = UIlocalized.CommandMenu 'bu toolstripin tagi farklı olmalı yoksa yanlışlıkla bi toolstripin ici temizlendi.
        ToolstripAdd.AutoSize = False
        ToolstripAdd.Dock = System.Windows.Forms.DockStyle.None
        ToolstripAdd.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        ToolstripAdd.Renderer = Class1.ColorClass
        ToolstripAdd.Top = 0
        ToolstripAdd.Left = toolstrip1.Width + BUTTONHEIGHTDOUBLE 'toolstripin hemen sagina butonu koyuyor
        ToolstripAdd.Height = toolstrip1.Height 'toolstrip ve buton aynı boyutta olmaliki yuksekligi ortasında dursun
        formmm.Controls.Add(ToolstripAdd)
        ToolstripAdd.BringToFront()
        ' Items whose Tag equals UIlocalized.Panel19_27String do nothing. The text-style entry
        ' opens the external style form. The dimension-style entry runs the options dialog modally
        ' and then re-selects the current style in the combo. Any other Tag is passed to
        ' doAfterCommand as a command.
        AddHandler ToolstripAdd.ItemClicked, Sub(s, es)
                                                 If es.ClickedItem.Tag <> UIlocalized.Panel19_27String Then
                                                     Select Case es.ClickedItem.Tag
                                                         Case UIlocalized.DrawTextStyle
                                                             TextStyleFormShow()
                                                         Case UIlocalized.DimensionStyleString
                                                             Dim dlg As New DimentionOption
                                                             dlg.StartPosition = FormStartPosition.CenterScreen
                                                             dlg.ShowDialog()
                                                             Class1.ActiveDoc1.DS_Refresh = False
                                                             ComboBoxStyle.SelectedItem = Class1.ActiveDoc1.mainDimensionstyleText.name
                                                         Case Else
                                                             Class1.ActiveDoc1.doAfterCommand(es.ClickedItem.Tag)
                                                     End Select
                                                 End If
                                             End Sub
        AddHandler ToolstripAdd.MouseEnter, Sub()
                                                ToolstripAdd.Focus()
                                            End Sub
        moreButtonitemsadd(formmm, True)
        ' Without style entries both the strip and the form get 26 extra pixels.
        If Not _StyleStatus Then
            ToolstripAdd.Width += 13 * 2
            formmm.Width += 13 * 2
        End If
    End Sub
    ''' <summary>
    ''' Loads the assembly at the startup path joined with UIlocalized.FRMtextStyle, creates the
    ''' type named by UIlocalized.FRMtextStyleClass, calls its showform late-bound with the active
    ''' document and moves it near the cursor. Any failure, including a Nothing ComboBox, is
    ''' swallowed.
    ''' </summary>
    Sub TextStyleFormShow()
        Try
            Dim form1 As Object = Activator.CreateInstance(System.Reflection.Assembly.LoadFrom(Application.StartupPath + UIlocalized.FRMtextStyle).GetType(UIlocalized.FRMtextStyleClass))
            form1.showform(Class1.ActiveDoc1)
            form1.Location = New Point(System.Windows.Forms.Cursor.Position.X - 100, System.Windows.Forms.Cursor.Position.Y - 50)
            form1 = Nothing
            ' Keeps the text-style combo in step with whatever the style form left current.
            ComboBox.SelectedItem = Class1.ActiveDoc1.currentTextStyle
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Builds a floating form that copies the panel's Tag unchanged, so the Tag must already have
    ''' four fields or the CInt calls below throw.
    ''' </summary>
    Sub FloatFormCreate(x As Integer, y As Integer)
        Dim PanelForm As New Form
        PanelForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        PanelForm.BackColor = Drawing.Color.DarkGray
        PanelForm.ControlBox = False
        PanelForm.StartPosition = FormStartPosition.Manual
        PanelForm.ShowInTaskbar = False
        PanelForm.Left = x
        PanelForm.Top = y
        PanelForm.Text = UIlocalized.Panel19_27String
        PanelForm.Width += 16
        ReferansForm = PanelForm
        PanelForm.Tag = Me.Tag
        Dim str As String = UIlocalized.Panel19_27String
        If ReferansForm Is Nothing Then
            str = ReferansForm.pFraHeader
        Else
            str = Me.Tag
        End If
        Dim tagstr As String() = str.Split(";")
        Dim firstgap As Integer = CInt(tagstr(0))
        Dim panelTextstr As String = tagstr(1)
        Dim secondgap As Integer = CInt(tagstr(2))
        Dim panelid As Integer = CInt(tagstr(3))
        Dim PanelFormGraphic As System.Drawing.Graphics = PanelForm.CreateGraphics
        floatFormEventsCreate(PanelForm, PanelFormGraphic, panelid, secondgap, firstgap)

        PanelForm.Width = _PanelDefaultWidth + 16
        PanelForm.Height = _PanelDefaultHeight - 20
        ' This local shadows the ToolstripAdd field. The extra-buttons strip that
        ' verticalFormCreateAddMoreButtons builds still goes into the field.
        Dim ToolstripAdd As System.Windows.Forms.ToolStrip = Nothing
        For Each c As Control In Me.Controls
            If c.GetType Is GetType(System.Windows.Forms.ToolStrip) Then
                If c.Tag <> UIlocalized.CommandMenu Then
                    ToolstripAdd = c
                    Exit For
                End If
            End If
        Next
        If ToolstripAdd IsNot Nothing Then
            ToolstripAdd.Dock = System.Windows.Forms.DockStyle.None
            ToolstripAdd.AutoSize = False
            ToolstripAdd.Left = 16
            ' The strip is 32 pixels narrower than the form here, and the form grows 34 more when
            ' extra buttons are added.
            ToolstripAdd.Width = PanelForm.Width - 32
            PanelForm.Controls.Add(ToolstripAdd)
            ToolstripAdd.Visible = True
            ToolstripAdd.BringToFront()
            If _MoreButton Then
                verticalFormCreateAddMoreButtons(ToolstripAdd, PanelForm)
                PanelForm.Width += 34
            End If
        End If

        ' A field 3 of 0 opens the form already collapsed to a 16-pixel strip, remembering its
        ' full width for the expand.
        If panelid = 0 Then
            FloatFormWidth = PanelForm.Width
            PanelForm.Width = 16
        End If
        PanelForm.Show(Class1.ActiveMainform1)
    End Sub

    ''' <summary>
    ''' Wires a floating form's grip behaviour. The panelOpen, paneldock and panelVisible parameters
    ''' hold Tag fields 3, 2 and 0, and the lambdas capture them as shared variables, so a toggle in
    ''' MouseDown is what MouseMove later sees. gr is the form's cached Graphics that every grip
    ''' repaint uses.
    ''' </summary>
    Sub floatFormEventsCreate(formmm As Form, gr As System.Drawing.Graphics, panelOpen As Integer, paneldock As Integer, panelVisible As Integer)

        AddHandler formmm.MouseDown, Sub(s, e)
                                         ' Zones compare form-client coordinates against the
                                         ' panel's Me.Left and Me.Top. A left press in the top 18
                                         ' pixels shows the pressed pin, and the matching MouseUp
                                         ' closes the form.
                                         If e.X < Me.Left + formmm.Width And e.Y < Me.Top + BUTTONHEIGHTCONST And e.Button = System.Windows.Forms.MouseButtons.Left Then
                                             Me.GetGripImage(formmm.Width, formmm.Height, 1, gr, formmm)
                                         ElseIf e.X < Me.Left + formmm.Width And e.Y < Me.Top + BUTTONHEIGHTCONST + BUTTONHEIGHT Then
                                             Dim PanelText As String = UIlocalized.Panel19_27String
                                             If ReferansForm Is Nothing Then
                                                 PanelText = Me.Tag.ToString
                                             Else
                                                 PanelText = ReferansForm.Tag.ToString
                                             End If

                                             Dim tagstr As String() = PanelText.Split(";")
                                             Dim panelTextstr As String = tagstr(1)
                                             ' The fields are re-read from the Tag on each press,
                                             ' so changes made elsewhere since wiring are
                                             ' honoured.
                                             panelVisible = CInt(tagstr(0))
                                             paneldock = CInt(tagstr(2))
                                             panelOpen = CInt(tagstr(3))
                                             If panelOpen = 1 Then
                                                 panelOpen = 0
                                                 formmm.Tag = panelVisible & UIlocalized.Panel19_27_ & panelTextstr & UIlocalized.Panel19_27_ & paneldock & UIlocalized.Panel19_27_ & panelOpen
                                                 Me.Tag = formmm.Tag
                                                 Me.FloatFormWidth = formmm.Width
                                                 formmm.Width = BUTTONHEIGHT
                                             Else
                                                 panelOpen = 1
                                                 formmm.Tag = panelVisible & UIlocalized.Panel19_27_ & panelTextstr & UIlocalized.Panel19_27_ & paneldock & UIlocalized.Panel19_27_ & panelOpen
                                                 Me.Tag = formmm.Tag
                                                 formmm.Width = Me.FloatFormWidth
                                                 If Class1.ActiveDoc1.FloatPanelList.ContainsPanel(Me.Name) Then
                                                     Class1.ActiveDoc1.FloatPanelList.RemovePanel(Me.Name)
                                                 End If
                                                 formmm.TopMost = True
                                             End If
                                             Me.Tag = formmm.Tag
                                             Me.GetGripImage(formmm.Width, formmm.Height, 2, gr, formmm)
                                         ElseIf e.X < Me.Left + formmm.Width And e.Y > Me.Top + BUTTONHEIGHTCONST + BUTTONHEIGHT And e.Button = System.Windows.Forms.MouseButtons.Left Then
                                             formmm.Cursor = System.Windows.Forms.Cursors.SizeAll
                                             ReleaseCapture()
                                             Dim pTaskbarRect As New Rect
                                             SendMessage(formmm.Handle, WM_NCLBUTTONDOWN, HT_CAPTION, pTaskbarRect)
                                         End If
                                     End Sub
        AddHandler formmm.MouseLeave, Sub()
                                          Me.GetGripImage(formmm.Width, formmm.Height, 0, gr, formmm)
                                      End Sub
        ' Keeps the form on the primary screen. Within 20 pixels of the left or top edge it snaps
        ' to 2, and the bottom keeps 35 pixels free. For example, a 70-pixel-tall form at Top 1000
        ' on a 1080-pixel screen moves to Top 975.
        AddHandler formmm.LocationChanged, Sub()
                                               If formmm.Left < 20 Then formmm.Left = 2
                                               If formmm.Top < 20 Then formmm.Top = 2
                                               If formmm.Left + formmm.Width > Screen.PrimaryScreen.Bounds.Width Then formmm.Left = Screen.PrimaryScreen.Bounds.Width - formmm.Width
                                               If formmm.Top + formmm.Height + 35 > Screen.PrimaryScreen.Bounds.Height Then formmm.Top = Screen.PrimaryScreen.Bounds.Height - formmm.Height - 35
                                           End Sub
        AddHandler formmm.Load, Sub()
                                    If formmm.Left < 20 Then formmm.Left = 2
                                    If formmm.Top < 20 Then formmm.Top = 2
                                    If formmm.Left + formmm.Width > Screen.PrimaryScreen.Bounds.Width Then formmm.Left = Screen.PrimaryScreen.Bounds.Width - formmm.Width
                                    If formmm.Top + formmm.Height + 35 > Screen.PrimaryScreen.Bounds.Height Then formmm.Top = Screen.PrimaryScreen.Bounds.Height - formmm.Height - 35
                                End Sub
        ' Repaints the grip in its resting state on the cached Graphics, not on the Paint event's.
        AddHandler formmm.Paint, Sub()
                                     Me.GetGripImage(formmm.Width, formmm.Height, 0, gr, formmm)
                                 End Sub
        AddHandler formmm.MouseUp, Sub(sm, es)
                                       If es.X < Me.Left + formmm.Width And es.Y < Me.Top + BUTTONHEIGHTCONST And es.Button = System.Windows.Forms.MouseButtons.Left Then
                                           Me.floatformclose(formmm)
                                       End If
                                   End Sub
        ' While collapsed, moving into the body registers the form in FloatPanelList under the
        ' panel's name and expands it to FloatFormWidth. panelOpen stays 0, so it remains a hover
        ' expansion until the collapse band is pressed.
        AddHandler formmm.MouseMove, Sub(sr, ev)
                                         formmm.Cursor = System.Windows.Forms.Cursors.Default
                                         If ev.X < Me.Left + formmm.Width And ev.Y < Me.Top + BUTTONHEIGHTCONST Then
                                             If Mousenter <> 0 Then Me.GetGripImage(formmm.Width, formmm.Height, 1, gr, formmm)
                                             Mousenter = 0
                                         ElseIf ev.X < Me.Left + formmm.Width And ev.Y < Me.Top + BUTTONHEIGHTCONST + BUTTONHEIGHT Then
                                             If Mousenter <> 1 Then Me.GetGripImage(formmm.Width, formmm.Height, 2, gr, formmm)
                                             Mousenter = 1
                                         Else
                                             If Mousenter <> 2 Then Me.GetGripImage(formmm.Width, formmm.Height, 0, gr, formmm)
                                             Mousenter = 2
                                             If panelOpen = 0 AndAlso (ev.X < Me.Left + formmm.Width And ev.Y > Me.Top + BUTTONHEIGHTCONST + BUTTONHEIGHT) Then
                                                 If Class1.ActiveDoc1.FloatPanelList.ContainsPanel(Me.Name) = False Then
                                                     Class1.ActiveDoc1.FloatPanelList.AddPanel(formmm, Me.Name)
                                                 End If
                                                 formmm.Width = Me.FloatFormWidth
                                                 formmm.TopMost = True
                                             End If
                                         End If
                                     End Sub
    End Sub
    ''' <summary>
    ''' Docks a floating form's main strip back into the main-form panel whose field matches the
    ''' strip's Name. If no name matches, the strip stays on the form and goes with it when the form
    ''' is disposed at the end.
    ''' </summary>
    Sub floatformclose(formmm As Form)
        Dim Toolstrip1 As System.Windows.Forms.ToolStrip = Nothing
        For Each c As Control In formmm.Controls
            If c.GetType Is GetType(System.Windows.Forms.ToolStrip) Then
                If c.Tag <> UIlocalized.CommandMenu Then
                    Toolstrip1 = c
                    Exit For
                End If
            End If
        Next

        If Toolstrip1 IsNot Nothing Then
            Toolstrip1.Location = New Point(0, 0)
            Dim TargetPanel As CustomPanel = Nothing
            Select Case Toolstrip1.Name 'butona bastıktan sonra gelen form kapandı, asıl panel buyumesi lazım.
                Case UIlocalized.Plan : TargetPanel = Class1.ActiveMainform1.canvas_Panel9_10
                Case UIlocalized.View : TargetPanel = Class1.ActiveMainform1.View_Panel9_10
                Case UIlocalized.Annotation : TargetPanel = Class1.ActiveMainform1.Annotation_Panel9_10
                Case UIlocalized.Navigation : TargetPanel = Class1.ActiveMainform1.Navigation_Panel9_10
                Case UIlocalized.Measurement : TargetPanel = Class1.ActiveMainform1.Measurement_Panel9_10
                Case UIlocalized.Modeling : TargetPanel = Class1.ActiveMainform1.Modeling_Panel9_10
                Case UIlocalized.Generative : TargetPanel = Class1.ActiveMainform1.Generative_Panel9_10
                Case UIlocalized.TemelNativCadYeni : TargetPanel = Class1.ActiveMainform1.structure_Panel9_10
                Case UIlocalized.DiziCommands : TargetPanel = Class1.ActiveMainform1.Array_Panel9_10
                Case UIlocalized.structure_axis : TargetPanel = Class1.ActiveMainform1.structure_Axis
                Case UIlocalized.structure_frame : TargetPanel = Class1.ActiveMainform1.StructureGeneral_General_Panel_GeneralFrame
                Case UIlocalized.structure_support : TargetPanel = Class1.ActiveMainform1.structure_Support_Panel
                Case UIlocalized.structure_mase : TargetPanel = Class1.ActiveMainform1.structure_Mase_Panel
                Case UIlocalized.structure_measure : TargetPanel = Class1.ActiveMainform1.structure_Measure_Panel
                Case UIlocalized.structure_detail : TargetPanel = Class1.ActiveMainform1.structure_Detail_Panel
                Case UIlocalized.structure_panel16 : TargetPanel = Class1.ActiveMainform1.structure_Panel16
                Case UIlocalized.structure_panel17 : TargetPanel = Class1.ActiveMainform1.structure_Panel17
                Case UIlocalized.structure_panel18 : TargetPanel = Class1.ActiveMainform1.structure_Panel18
                Case UIlocalized.structure_dimension : TargetPanel = Class1.ActiveMainform1.structure_measure.structure_dimension
                Case UIlocalized.structure_axis_dimension : TargetPanel = Class1.ActiveMainform1.structure_measure.structure_axis_dimension
                Case UIlocalized.structure_measure_assign : TargetPanel = Class1.ActiveMainform1.structure_measure.structure_Measure_assign
                Case UIlocalized.structure_profile : TargetPanel = Class1.ActiveMainform1.structure_general_mase.structure_profile
                Case UIlocalized.structure_member : TargetPanel = Class1.ActiveMainform1.structure_detail.structure_member
                Case UIlocalized.structure_connection_1 : TargetPanel = Class1.ActiveMainform1.structure_detail.structure_connection_1
                Case UIlocalized.structure_connection_2 : TargetPanel = Class1.ActiveMainform1.structure_detail.structure_connection_2
                Case UIlocalized.structure_connection_3 : TargetPanel = Class1.ActiveMainform1.structure_detail.structure_connection_3
                Case UIlocalized.structure_connection_4 : TargetPanel = Class1.ActiveMainform1.structure_detail.structure_connection_4
                Case UIlocalized.structure_other : TargetPanel = Class1.ActiveMainform1.structure_other.structure_other_panel
            End Select
            If TargetPanel IsNot Nothing Then
                Dim tagstr As String = UIlocalized.Panel19_27String
                ' The target's Tag is read from its floating form when present, so field 3 as last
                ' set on the floating form carries back to the docked panel.
                If TargetPanel.ReferansForm Is Nothing Then
                    tagstr = TargetPanel.Tag.ToString
                Else
                    tagstr = TargetPanel.ReferansForm.Tag.ToString
                End If
                Dim split As String() = tagstr.Split(";")
                Dim panelTextstr As String = split(1)
                Dim firstgap As String = split(0)
                Dim secondgap As String = split(2)
                Dim panelid As String = split(3)
                TargetPanel.Controls.Add(Toolstrip1)
                Toolstrip1.BringToFront()
                Toolstrip1.Left = 0
                Toolstrip1.Top = 0
                ' The strip is made 1000 pixels wider, so that the target panel, not the strip,
                ' limits what is visible.
                Toolstrip1.Width += 1000
                ' Field 2 back to 1 marks the strip as docked again.
                secondgap = 1
                TargetPanel.Tag = firstgap & UIlocalized.Panel19_27_ & panelTextstr & UIlocalized.Panel19_27_ & secondgap & UIlocalized.Panel19_27_ & panelid
                ' Clearing ReferansForm makes DrawPanelText read the panel's own Tag again.
                ' panellerResize then re-lays the row that now holds the strip.
                TargetPanel.ReferansForm = Nothing
                Class1.panellerResize(TargetPanel.Parent)
            End If

        End If
        formmm.Dispose()
    End Sub
    ''' <summary>
    ''' Marks a panel as docked by setting field 2 to 1 and keeping the other fields. A bare caption
    ''' is wrapped instead, with UIlocalized.CheckBtnAni pieces in the last two fields.
    ''' </summary>
    Public Sub panelupdatedTag_docked(Panel1 As Panel)
        Dim tagstr As String() = Panel1.Tag.ToString.Split(";")
        If tagstr.Count > 1 Then
            Dim firstgap As Integer = CInt(tagstr(0))
            Dim panelTextstr As String = tagstr(1)
            Dim secondgap As Integer = 1
            Dim panelid As Integer = CInt(tagstr(3))
            Panel1.Tag = firstgap & UIlocalized.Panel19_27_ & panelTextstr & UIlocalized.Panel19_27_ & secondgap & UIlocalized.Panel19_27_ & panelid
        Else
            Panel1.Tag = UIlocalized.Panel19_27 & Panel1.Tag & UIlocalized.Panel19_27_ & UIlocalized.CheckBtnAni & UIlocalized.Panel19_27_ & UIlocalized.CheckBtnAni
        End If
    End Sub
    ''' <summary>
    ''' Runs the row layout only when a drag was in progress, then clears the flag so that repeated
    ''' calls do nothing until the next press.
    ''' </summary>
    Public Sub panelLocationChange()
        If MouseMoving Then Class1.panelLocationUpdate() 'padinglere göre paneller duzenleniyor
        MouseMoving = False

    End Sub
    ''' <summary>
    ''' Rebuilds the ToolstripAdd field's items, so the caller must assign and parent that strip
    ''' first. Each call adds 50 pixels to the form's width. Style entries also resize the strip's
    ''' parent to 170 by 100 and, on floating forms, widen the form by 130 and set its height to 77.
    ''' </summary>
    Sub moreButtonitemsadd(floatform_form As System.Windows.Forms.Form, floatform As Boolean)
        ToolstripAdd.Items.Clear() 'temizledikten sonra
        ToolstripAdd.Width = 50
        floatform_form.Width += 50
        For Each s As String In MoreButtonCollection
            Select Case s
                Case UIlocalized.DrawTextStyle, UIlocalized.DimensionStyleString
                    _StyleStatus = True
                    ToolstripAdd.Parent.Width = 170
                    ToolstripAdd.Parent.Height = 100
                    If floatform Then
                        floatform_form.Width += 130
                        floatform_form.Height = 77
                        ToolstripAdd.Width = 170
                    End If
                    If s = UIlocalized.DrawTextStyle Then
                        Dim Button As New Windows.Forms.ToolStripButton
                        Button.DisplayStyle = Windows.Forms.ToolStripItemDisplayStyle.Image
                        Button.ForeColor = System.Drawing.SystemColors.ControlText
                        Button.Tag = s
                        Button.Margin = New Padding(2, 3, 0, 0)
                        Button.Image = My.Resources.DrawText
                        Button.ImageScaling = ToolStripItemImageScaling.None
                        Button.ImageTransparentColor = System.Drawing.Color.Magenta
                        Button.Name = UIlocalized.tsColors
                        Button.ImageScaling = ToolStripItemImageScaling.SizeToFit
                        Button.Text = s
                        ToolstripAdd.Items.Add(Button)
                        ' The combo box is added only when an active document exists. Its
                        ' SelectedItem is set before the handler is attached, so the initial
                        ' selection does not apply a style.
                        If Not Class1.ActiveDoc1 Is Nothing Then
                            Dim textStyleCombo As New System.Windows.Forms.ToolStripComboBox
                            With textStyleCombo
                                .Margin = New Padding(3, 1, 0, 0)
                                .AutoSize = False
                                .ForeColor = System.Drawing.SystemColors.ControlText
                                .Name = UIlocalized.ComboBoxStyle
                                .FlatStyle = FlatStyle.Standard
                                For Each ts As Object In Class1.ActiveDoc1.TextStyleGalleryControl.Items
                                    .Items.Add(ts.name)
                                Next
                                .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
                                .SelectedItem = Class1.ActiveDoc1.currentTextStyle
                            End With
                            ComboBox = textStyleCombo
                            ToolstripAdd.Items.Add(textStyleCombo)
                            ' Choosing a style makes it current and applies it. If the strip's
                            ' parent has the UIlocalized.Panel19_27String Text, which
                            ' FloatFormCreate gives its form, that parent is disposed.
                            AddHandler textStyleCombo.SelectedIndexChanged, Sub()
                                                                                Class1.ActiveDoc1.currentTextStyle = textStyleCombo.SelectedItem
                                                                                Class1.ActiveDoc1.UpdateTextStyle(Class1.ActiveDoc1.currentTextStyle)
                                                                                If ToolstripAdd.Parent.Text = UIlocalized.Panel19_27String Then
                                                                                    ToolstripAdd.Parent.Dispose()
                                                                                    ToolstripAdd.Parent = Nothing
                                                                                End If

                                                                            End Sub
                        End If
                    ElseIf s = UIlocalized.DimensionStyleString Then
                        Dim Button As New Windows.Forms.ToolStripButton
                        Button.DisplayStyle = Windows.Forms.ToolStripItemDisplayStyle.Image
                        Button.ForeColor = System.Drawing.SystemColors.ControlText
                        Button.Tag = s
                        Button.Margin = New Padding(2, 3, 0, 0)
                        Button.Image = My.Resources.DimensionList2
                        Button.ImageScaling = ToolStripItemImageScaling.None
                        Button.ImageTransparentColor = System.Drawing.Color.Magenta
                        Button.Name = UIlocalized.tsLayerPattern
                        Button.ImageScaling = ToolStripItemImageScaling.SizeToFit
                        Button.Text = s
                        ToolstripAdd.Items.Add(Button)
                        If Not Class1.ActiveDoc1 Is Nothing Then
                            Dim dimStyleCombo As New System.Windows.Forms.ToolStripComboBox
                            With dimStyleCombo
                                .Margin = New Padding(3, 1, 0, 0)
                                .AutoSize = False
                                .ForeColor = System.Drawing.SystemColors.ControlText
                                .Name = UIlocalized.DimensionStyleCBX
                                .FlatStyle = FlatStyle.Standard
                                For Each ts As DimensionStyle In Class1.ActiveDoc1.DimensionStyleGalleryControl.Items
                                    .Items.Add(ts.name)
                                Next
                                .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
                                .SelectedItem = Class1.ActiveDoc1.mainDimensionstyleText.name
                            End With
                            ComboBoxStyle = dimStyleCombo
                            ToolstripAdd.Items.Add(dimStyleCombo)
                            AddHandler dimStyleCombo.SelectedIndexChanged, Sub()
                                                                               Class1.ActiveDoc1.mainDimensionstyleText = Class1.ActiveDoc1.DimensionStyleGalleryControl.GetStyle(dimStyleCombo.SelectedItem)
                                                                               Class1.ActiveDoc1.UpdateDimensionStyle(Class1.ActiveDoc1.mainDimensionstyleText)
                                                                               If ToolstripAdd.Parent.Text = UIlocalized.Panel19_27String Then
                                                                                   ToolstripAdd.Parent.Dispose()
                                                                                   ToolstripAdd.Parent = Nothing
                                                                               End If

                                                                           End Sub
                        End If
                    End If
                ' Plain entries keep their own string as Tag and Text. The format-painter entry's
                ' Tag becomes the UIlocalized.FormatPainterCommand value that ItemClicked sends to
                ' doAfterCommand. An unrecognised string gets a button with no image.
                Case Else
                    Dim Button As New Windows.Forms.ToolStripButton
                    With Button
                        .DisplayStyle = Windows.Forms.ToolStripItemDisplayStyle.Image
                        .ForeColor = System.Drawing.SystemColors.ControlText
                        .Tag = s
                        Select Case s
                            Case UIlocalized.FormatPainter : .Image = My.Resources.FormatPainter : .Tag = UIlocalized.FormatPainterCommand
                            Case UIlocalized.copybasepoint : .Image = My.Resources.CopyWithBasePoint : .Tag = UIlocalized.copybasepoint
                            Case UIlocalized.LayerState : .Image = My.Resources.LayerStates
                            Case UIlocalized.LayerCopy : .Image = My.Resources.LayerCopy
                            Case UIlocalized.subtract : .Image = My.Resources.Subtract
                            Case UIlocalized.ToolPalettes : .Image = My.Resources.ToolPalettes
                            Case UIlocalized.LayIsolate : .Image = My.Resources.LayerIsolate
                            Case UIlocalized.CheckboxCommand : .Image = My.Resources.CheckboxCommand
                            Case UIlocalized.DWG_Compare : .Image = My.Resources.DWG_comparison
                            Case UIlocalized.DrawTextStyle : .Image = My.Resources.DrawText : .Tag = UIlocalized.DrawTextStyle : .DisplayStyle = Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
                            Case UIlocalized.DimensionStyleString : .Image = My.Resources.DimensionList2 : .Tag = UIlocalized.DimensionStyleString : .DisplayStyle = Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
                        End Select
                        .ImageScaling = ToolStripItemImageScaling.None
                        .ImageTransparentColor = System.Drawing.Color.Magenta
                        .Margin = New Padding(1, 1, 0, 0)
                        .Name = UIlocalized.tsColors + s
                        .ImageScaling = ToolStripItemImageScaling.SizeToFit
                        .Text = s
                    End With
                    ToolstripAdd.Items.Add(Button)
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Lends this panel's main strip to panel1 inside MoreButtonForm and wires the popup's visuals
    ''' and closing. The drawing handlers use MoreButtonGraphic, which DrawAllButtonForm assigns
    ''' after this call, and they draw nothing until then.
    ''' </summary>
    Sub addFormCustomEvents(panel1 As CustomPanel)
        Dim toolStrip As System.Windows.Forms.ToolStrip = Nothing
        Dim pPoint As Point
        For Each c As Control In Me.Controls
            If c.GetType Is GetType(System.Windows.Forms.ToolStrip) Then
                If c.Tag <> UIlocalized.CommandMenu Then
                    toolStrip = c
                    Exit For
                End If
            End If
        Next
        If toolStrip IsNot Nothing Then
            ' The panel's screen origin is captured once, so the LostFocus hit area does not
            ' follow the panel if it moves while the popup is open.
            pPoint = Me.PointToScreen(New Drawing.Point(0, 0))
            MoreButtonForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
            MoreButtonForm.ControlBox = False
            MoreButtonForm.BackColor = Drawing.Color.Gray

            MoreButtonForm.StartPosition = FormStartPosition.Manual
            MoreButtonForm.ShowInTaskbar = False

            panel1.Controls.Add(toolStrip)
            toolStrip.Dock = DockStyle.None
            toolStrip.AutoSize = False
            toolStrip.Width = panel1.Width + 1000
            toolStrip.Left = 0
            toolStrip.Top = 0
            toolStrip.Visible = True
            toolStrip.BringToFront()
            MoreButtonForm.Controls.Add(panel1)
            panel1.BringToFront()
            panel1.PanelChildinsideForm = True

            AddHandler MoreButtonForm.MouseEnter, Sub()
                                                      MoreButtonForm.Focus()
                                                      PanelYeniDrawSelected(MoreButtonGraphic, panel1)
                                                  End Sub

            AddHandler panel1.MouseLeave, Sub()
                                              PanelYeniDraw(MoreButtonGraphic, panel1)
                                          End Sub
            AddHandler panel1.MouseDown, Sub()
                                             PanelYeniDrawPressed(MoreButtonGraphic, panel1)
                                         End Sub
            AddHandler panel1.Paint, Sub()
                                         PanelYeniDraw(MoreButtonGraphic, panel1)
                                     End Sub
            AddHandler panel1.MouseMove, Sub()
                                             PanelYeniDrawSelected(MoreButtonGraphic, panel1)
                                         End Sub
            ' Releasing on panel1 returns the strip to this panel hidden and disposes the popup.
            AddHandler panel1.MouseUp, Sub()
                                           PanelYeniDrawSelected(MoreButtonGraphic, panel1)
                                           Me.Controls.Add(toolStrip)
                                           toolStrip.BringToFront()
                                           toolStrip.Visible = False
                                           MoreButtonForm.Dispose()
                                           MoreButtonForm = Nothing
                                       End Sub

            AddHandler MoreButtonForm.Activated, Sub()
                                                     toolStrip.Focus()
                                                 End Sub
            AddHandler MoreButtonForm.LostFocus, Sub()
                                                     ' The kept-open area covers the panel and one
                                                     ' panel-height below it. Focus lost while the cursor
                                                     ' is outside both that area and the popup returns
                                                     ' the strip hidden, closes the popup, closes the
                                                     ' master tab and zooms to extents. Otherwise the
                                                     ' popup takes focus back.
                                                     Dim rolConveyor1 As New Rectangle(pPoint.X, pPoint.Y, Me.Width, Me.Height * 2 + 1)
                                                     Dim rolConveyor As New Rectangle(MoreButtonForm.Left, MoreButtonForm.Top, MoreButtonForm.Width, MoreButtonForm.Height)
                                                     If Not rolConveyor.Contains(Windows.Forms.Cursor.Position) And Not rolConveyor1.Contains(Windows.Forms.Cursor.Position) Then
                                                         Me.Controls.Add(toolStrip)
                                                         toolStrip.Visible = False
                                                         toolStrip.BringToFront()
                                                         MoreButtonForm.Dispose()
                                                         MoreButtonForm = Nothing
                                                         Class1.ActiveDoc1.MasterCloseTab()
                                                         Class1.ActiveDoc1.ViewControl.ZoomExtents()
                                                     Else
                                                         MoreButtonForm.Focus()
                                                     End If

                                                 End Sub
        End If
    End Sub
    ''' <summary>
    ''' Opens a popup directly below the panel on screen, holding a full-size CustomPanel copy that
    ''' borrows the main strip. MoreButtonForm must be assigned before addFormCustomEvents runs.
    ''' </summary>
    Sub DrawAllButtonForm()
        Dim panel1 As New CustomPanel
        MoreButtonForm = New Form
        addFormCustomEvents(panel1)

        panel1.Width = PanelDefaultWidth
        panel1.Height = PanelDefaultHeight
        panel1.PanelDefaultWidth = PanelDefaultWidth
        panel1.PanelDefaultHeight = PanelDefaultHeight
        panel1.Tag = Me.Tag
        panel1.PanelChildinsideForm = True
        panel1.Dock = DockStyle.Fill
        ' The copy shares this panel's MoreButtonCollection object; the New Collection is replaced
        ' at once.
        panel1._MoreButton = _MoreButton
        If _MoreButton Then
            If panel1.MoreButtonCollection Is Nothing Then panel1.MoreButtonCollection = New Collection
            panel1.MoreButtonCollection = MoreButtonCollection
        End If

        Dim pPoint As Point = Me.PointToScreen(New Drawing.Point(0, 0))
        MoreButtonForm.Left = pPoint.X
        MoreButtonForm.Top = Me.Height + pPoint.Y
        MoreButtonForm.Height = PanelDefaultHeight
        MoreButtonForm.Width = PanelDefaultWidth
        MoreButtonForm.Tag = Me.Tag
        If _MoreButton Then
            ToolstripAdd = New System.Windows.Forms.ToolStrip
            With ToolstripAdd
                .AutoSize = False
                .Dock = System.Windows.Forms.DockStyle.None
                .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
                .Renderer = Class1.ColorClass
                ' The extra-buttons strip sits 20 pixels above the form's bottom inside the copied
                ' panel. Unlike the floating-form strip, its click handler does not filter the
                ' UIlocalized.Panel19_27String Tag.
                .Top = MoreButtonForm.Height - 20 'menubarinin yüksekliği kadar alçaga gitmeli.
                .Height = 24
                .Width = 300
            End With
            panel1.Controls.Add(ToolstripAdd) 'buton panele String alanının yaninda duracak.
            panel1.PanelChildinsideForm = True
            AddHandler ToolstripAdd.ItemClicked, Sub(s, es)
                                                     Select Case es.ClickedItem.Tag
                                                         Case UIlocalized.DrawTextStyle
                                                             TextStyleFormShow()
                                                         Case UIlocalized.DimensionStyleString
                                                             Dim dlg As New DimentionOption
                                                             dlg.StartPosition = FormStartPosition.CenterScreen
                                                             dlg.ShowDialog()
                                                             Class1.ActiveDoc1.DS_Refresh = False
                                                             ComboBoxStyle.SelectedItem = Class1.ActiveDoc1.mainDimensionstyleText.name
                                                         Case Else
                                                             Class1.ActiveDoc1.doAfterCommand(es.ClickedItem.Tag)
                                                     End Select
                                                 End Sub
            AddHandler ToolstripAdd.MouseEnter, Sub() ToolstripAdd.Focus()


            ' The form is 26 pixels taller to make room for the extra strip. Its Tag is set to
            ' UIlocalized.Panel19_27String.
            moreButtonitemsadd(MoreButtonForm, False)
            With MoreButtonForm
                .Height += 26
                .Width += 0
                .Tag = UIlocalized.Panel19_27String
            End With

        End If
        ' The popup's Graphics is created only now, so the copy's first draw happens here.
        MoreButtonGraphic = panel1.CreateGraphics
        PanelYeniDraw(MoreButtonGraphic, panel1)

        MoreButtonForm.ShowInTaskbar = False
        MoreButtonForm.TopMost = True
        MoreButtonForm.Show()
        MoreButtonForm.Focus()

    End Sub
    ''' <summary>
    ''' Opens a compact popup with a flow strip of extra buttons over the bottom of the panel. The
    ''' popup's bottom 20 pixels are painted as a caption band, with the popup drawn as a plain
    ''' Form. All exceptions are swallowed.
    ''' </summary>
    Sub DrawMoreButtonForm()
        Try
            Dim MoreButtonForm1 As Form = New Form
            With MoreButtonForm1
                .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
                .ControlBox = False
                .BackColor = Drawing.Color.Gray
                .StartPosition = FormStartPosition.Manual
                .ShowInTaskbar = False
            End With
            PanelChildinsideForm = False
            ToolstripAdd = New System.Windows.Forms.ToolStrip
            With ToolstripAdd
                .AutoSize = False
                .Dock = System.Windows.Forms.DockStyle.Top
                .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
            End With
            MoreButtonForm1.Controls.Add(ToolstripAdd) 'buton panele String alanının yaninda duracak.
            If _MoreButton Then moreButtonitemsadd(MoreButtonForm1, False)

            AddHandler ToolstripAdd.ItemClicked, Sub(s, es)
                                                     Select Case es.ClickedItem.Tag
                                                         Case UIlocalized.DrawTextStyle
                                                             TextStyleFormShow()
                                                         Case UIlocalized.DimensionStyleString
                                                             Dim dlg As New DimentionOption
                                                             dlg.StartPosition = FormStartPosition.CenterScreen
                                                             dlg.ShowDialog()
                                                             Class1.ActiveDoc1.DS_Refresh = False
                                                             ComboBoxStyle.SelectedItem = Class1.ActiveDoc1.mainDimensionstyleText.name
                                                         Case Else
                                                             Class1.ActiveDoc1.doAfterCommand(es.ClickedItem.Tag)
                                                     End Select
                                                 End Sub
            ToolstripAdd.Renderer = Class1.ColorClass

            StartLocationForParent = Me.PointToScreen(New Drawing.Point(0, 0))
            MoreButtonForm1.Left = StartLocationForParent.X
            ' The popup starts 21 pixels above the panel's bottom edge, so it covers the caption
            ' band.
            MoreButtonForm1.Top = (Me.Height + StartLocationForParent.Y) - 20 - 1
            If PanelChildinsideForm Then MoreButtonForm1.Top += 20

            ' With style entries the popup keeps the size that moreButtonitemsadd gave it.
            ' Otherwise it is panel-wide and 60 pixels tall.
            If Not _StyleStatus Then
                MoreButtonForm1.Width = Me.Width
                MoreButtonForm1.Height = 60
            End If
            MoreButtonForm1.Tag = Me.Tag
            ToolstripAdd.Top = 0
            ToolstripAdd.Left = 0
            ToolstripAdd.Width = MoreButtonForm1.Width
            ' The strip stops 20 pixels short of the bottom, leaving the band where PanelYeniDraw
            ' paints the gradient and caption.
            ToolstripAdd.Height = MoreButtonForm1.Height - 20
            ToolstripAdd.BringToFront()
            ' The previous popup's Graphics is disposed before the field takes the new form's.
            If MoreButtonGraphic IsNot Nothing Then MoreButtonGraphic.Dispose()
            MoreButtonGraphic = MoreButtonForm1.CreateGraphics
            PanelYeniDraw(MoreButtonGraphic, MoreButtonForm1)

            AddHandler MoreButtonForm1.MouseEnter, Sub()
                                                       MoreButtonForm1.Focus()
                                                       PanelYeniDrawSelected(MoreButtonGraphic, MoreButtonForm1)
                                                   End Sub

            AddHandler MoreButtonForm1.MouseLeave, Sub()
                                                       PanelYeniDraw(MoreButtonGraphic, MoreButtonForm1)
                                                   End Sub
            AddHandler MoreButtonForm1.Paint, Sub()
                                                  PanelYeniDraw(MoreButtonGraphic, MoreButtonForm1)
                                              End Sub
            AddHandler MoreButtonForm1.MouseDown, Sub()
                                                      PanelYeniDrawPressed(MoreButtonGraphic, MoreButtonForm1)
                                                  End Sub
            AddHandler MoreButtonForm1.MouseUp, Sub()
                                                    PanelYeniDrawSelected(MoreButtonGraphic, MoreButtonForm1)
                                                    MoreButtonForm1.Dispose()
                                                    MoreButtonForm1 = Nothing
                                                End Sub
            AddHandler MoreButtonForm1.LostFocus, Sub()
                                                      Dim rolConveyor1 As New Rectangle(StartLocationForParent.X, StartLocationForParent.Y, Me.Width, Me.Height)
                                                      Dim rolConveyor As New Rectangle(MoreButtonForm1.Left, MoreButtonForm1.Top, MoreButtonForm1.Width, MoreButtonForm1.Height)

                                                      ' And binds tighter than Or, so without style
                                                      ' entries any focus loss closes the popup. With
                                                      ' them, the popup stays open while the cursor is
                                                      ' over the popup or the panel.
                                                      If Not rolConveyor.Contains(Windows.Forms.Cursor.Position) And Not rolConveyor1.Contains(Windows.Forms.Cursor.Position) Or Not _StyleStatus Then
                                                          MoreButtonForm1.Dispose()
                                                          MoreButtonForm1 = Nothing
                                                          Class1.ActiveDoc1.MasterCloseTab()
                                                          Class1.ActiveDoc1.ViewControl.ZoomExtents()
                                                      End If
                                                  End Sub
            MoreButtonForm1.Show(Class1.ActiveMainform1)
        Catch EX As Exception
        End Try
    End Sub
    ''' <summary>
    ''' A non-right press on a docked panel arms the drag: it sets MouseMoving, prepares
    ''' pnlMenuHolder as a hidden, borderless, 30 percent opaque preview, and records the screen
    ''' start position.
    ''' </summary>
    Private Sub CustomPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If Not e.Button = System.Windows.Forms.MouseButtons.Right Then
            If Not PanelChildinsideForm Then
                MouseMoving = True
                MouseentersForm = False
                Class1.ActiveMainform1.pnlMenuHolder.panelhareketrenk = True
                Class1.ActiveMainform1.pnlMenuHolder.Height = Me.Height
                Class1.ActiveMainform1.pnlMenuHolder.panelHareketAlpha = 0.3
                Class1.ActiveMainform1.pnlMenuHolder.panelHareketBorderstyle = FormBorderStyle.None
                Class1.ActiveMainform1.pnlMenuHolder.panelHareketShowintb = False
                Class1.ActiveMainform1.pnlMenuHolder.Visible = False
                StartX = Me.Left 'mouseın durduğu yer kaydediliyor ilk baslangic noktasi icin.
                StartPosition = New Point(System.Windows.Forms.Cursor.Position.X, System.Windows.Forms.Cursor.Position.Y)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only left-button moves update the preview. A vertical pull of more than 10 pixels downward
    ''' shows a white floating-size preview. Otherwise a horizontal move looks for a slot among the
    ''' row's panels.
    ''' </summary>
    Private Sub inspectionTable_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim locX As Object = Me.Left + Class1.ActiveMainform1.panelHareketX + (System.Windows.Forms.Cursor.Position.X - StartPosition.X)
            Dim locY As Object = Me.Top + Class1.ActiveMainform1.panelHareketY + (System.Windows.Forms.Cursor.Position.Y - StartPosition.Y)
            If Math.Abs(StartPosition.Y - System.Windows.Forms.Cursor.Position.Y) > GAPSMALL And locY > Me.Top + Class1.ActiveMainform1.panelHareketY Then
                If MouseMoving = True Then
                    Dim formLocation As Point = Me.PointToScreen(New Drawing.Point(Me.Left, Me.Top))
                    Me.Cursor = Cursors.SizeAll
                    Class1.ActiveMainform1.pnlMenuHolder.panelHareketX = locX
                    ' The preview is placed 20 pixels below the drop point plus its own height,
                    ' and sized to the floating form (default width by default height minus 20).
                    Class1.ActiveMainform1.pnlMenuHolder.panelHareketY = locY + Class1.ActiveMainform1.pnlMenuHolder.Height + 20
                    Class1.ActiveMainform1.pnlMenuHolder.Visible = True
                    Class1.ActiveMainform1.pnlMenuHolder.Width = _PanelDefaultWidth
                    Class1.ActiveMainform1.pnlMenuHolder.Height = _PanelDefaultHeight - 20
                    StartLocation = New Point(locX, locY)
                    Class1.ActiveMainform1.pnlMenuHolder.BackgrroundColorPnlMnuhldr = Drawing.Color.FromArgb(255, 255, 255)
                End If
            ElseIf (StartPosition.X <> 0 And Math.Abs(StartPosition.X - System.Windows.Forms.Cursor.Position.X) > GAPSMALL) Or System.Windows.Forms.Cursor.Position.X - StartPosition.X < 0 Then
                If MouseMoving Then
                    Dim localpPoint As Point = Me.PointToScreen(New Drawing.Point(Me.Left, Me.Top))
                    locY = localpPoint.Y
                    Me.Cursor = Cursors.SizeAll
                    Class1.ActiveMainform1.pnlMenuHolder.panelHareketY = locY
                    Class1.ActiveMainform1.pnlMenuHolder.Visible = True
                    Class1.ActiveMainform1.pnlMenuHolder.Height = _PanelDefaultHeight
                    Dim MovegapTotal As Integer = 0
                    ' MovegapTotal adds the widths of panels whose field 0 is 1; bare tags count
                    ' as 1. The result is where the visible row ends.
                    For Each p As CustomPanel In Class1.geciciPanelCollection
                        Dim PanelText As String = p.Tag.ToString
                        Dim tagstr As String() = PanelText.Split(";")
                        Dim firstgap As Integer = 1
                        If tagstr.Count > 1 Then firstgap = CInt(tagstr(0))
                        If firstgap = 1 Then
                            MovegapTotal += p.Width
                        End If

                        ' Tags are compared to skip this panel, so another panel with an identical
                        ' Tag is skipped too. The first panel in collection order that matches
                        ' wins.
                        If Me.Tag <> p.Tag Then
                            ' A slot matches when the cursor is within 15 pixels of the
                            ' neighbour's Left plus panelHareketX plus 10. For example, Left 300
                            ' with no offset matches cursor X 296 to 324. The marker then goes at
                            ' 287, and the drop moves this panel to 295.
                            If Math.Abs(System.Windows.Forms.Cursor.Position.X - p.Left - Class1.ActiveMainform1.panelHareketX - GAPSMALL) < 15 Then
                                localpPoint = Me.PointToScreen(New Drawing.Point(p.Left, p.Top))
                                locX = (p.Left) + Class1.ActiveMainform1.panelHareketX - PANELADJUSTWIDTH
                                If Class1.ActiveMainform1.panelHareketX <> 0 Then locX += 9
                                locY = (localpPoint.Y)
                                StartLocation = New Point(p.Left, Class1.ActiveMainform1.panelHareketY)
                                Class1.ActiveMainform1.pnlMenuHolder.panelHareketY = locY
                                Class1.ActiveMainform1.pnlMenuHolder.panelHareketX = locX
                                Class1.ActiveMainform1.pnlMenuHolder.Width = 30
                                Class1.ActiveMainform1.pnlMenuHolder.BackgrroundColorPnlMnuhldr = Drawing.Color.FromArgb(155, 155, 255)
                                Exit Sub
                            End If
                        End If
                    Next
                    ' Past the row's end the preview is clamped just beyond it. For example,
                    ' visible widths 120 + 150 give 270, so locX 400 becomes 287.
                    If locX > MovegapTotal Then locX = MovegapTotal + BUTTONHEIGHTDOUBLE

                    Class1.ActiveMainform1.pnlMenuHolder.Width = Me.Width
                    Class1.ActiveMainform1.pnlMenuHolder.panelHareketY = locY 'own panel is moving in docking area
                    Class1.ActiveMainform1.pnlMenuHolder.panelHareketX = locX
                    StartLocation = New Point(locX, locY)
                    Class1.ActiveMainform1.pnlMenuHolder.BackgrroundColorPnlMnuhldr = Drawing.Color.FromArgb(255, 255, 255)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Paints a floating form's 20-pixel grip column: a horizontal gradient, the caption written
    ''' upward, and pin icons whose highlight depends on state. The caption comes from the form's
    ''' Tag, or from the panel's Tag when the form's has no ";". A form without a Tag gets nothing.
    ''' </summary>
    Public Sub GetGripImage(ByVal w As Integer, ByVal h As Integer, ByVal state As Integer, ByVal g As System.Drawing.Graphics, formcreated As Form)
        If Not formcreated.Tag Is Nothing Then

            Dim tagstr As String() = formcreated.Tag.ToString.Split(";")
            Dim panelTextstr As String = UIlocalized.Panel19_27String
            If tagstr.Count > 1 Then
                panelTextstr = tagstr(1)
            Else
                panelTextstr = Me.Tag
            End If

            Dim rectangle As New Rectangle(0, 0, 20, formcreated.Height)
            Dim brushgr As New System.Drawing.Drawing2D.LinearGradientBrush(rectangle, Color.FromArgb(100, 100, 130), Color.FromArgb(188, 188, 160), System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
            g.FillRectangle(brushgr, rectangle)

            Dim strFormat As New StringFormat
            Dim fontWidth As Integer = CInt(Windows.Forms.TextRenderer.MeasureText(panelTextstr, Panelfont).Width)

            Dim myString As String = panelTextstr
            ' Captions longer than 5 characters are cut to 5 followed by
            ' UIlocalized.Panel19_27_more. For example, "Annotation" shows as "Annot" plus that
            ' suffix.
            If myString.Length > 5 Then myString = Strings.Left(myString, 5) + UIlocalized.Panel19_27_more

            g.ResetTransform()
            ' After a -90 degree rotation the point (-h, 0) maps to the bottom-left corner, so the
            ' text starts at the bottom edge and reads upward inside the column.
            g.RotateTransform(-90)
            g.DrawString(myString, Panelfont, Brushes.Black, (New Drawing.Point(-h + 0, 0)))

            ' The transform must be reset because the same cached Graphics is reused for every
            ' later grip and icon draw.
            g.ResetTransform()
            ' State 0 is the resting pin, 2 adds a light box over the collapse band, and any other
            ' value (1 from the pin band) puts a light box behind the pin.
            Select Case state
                Case 0 ' default
                    Dim newrec = New RectangleF(0, 0, 15, 15)
                    g.DrawImage(My.Resources.Pin, newrec)
                Case 2
                    Dim newrec = New RectangleF(0, 0, 15, 15)

                    g.DrawImage(My.Resources.Pin, newrec)
                    g.FillRectangle(Brushes.LightGray, New RectangleF(2, 15, 13, 17))
                Case Else
                    g.FillRectangle(Brushes.LightGray, New RectangleF(0, 0, 15, 15))
                    Dim newrec = New RectangleF(0, 0, 15, 15)
                    g.DrawImage(My.Resources.Pin, newrec)
            End Select

            ' The second icon shows the open or collapsed flag: keep when field 3 matches
            ' UIlocalized.CheckBtnAni, pinhover otherwise.
            If tagstr.Count >= 2 Then
                If CInt(tagstr(3)) = UIlocalized.CheckBtnAni Then
                    Dim newrec = New RectangleF(1, 19, 12, 12)
                    g.DrawImage(My.Resources.keep, newrec)
                Else
                    Dim newrec = New RectangleF(2, 19, 12, 12)
                    g.DrawImage(My.Resources.pinhover, newrec)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Redraws through the cached PanelGraphic, so nothing is painted before one exists.
    ''' </summary>
    Private Sub CustomPanel_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If Not PanelGraphic Is Nothing Then
            PanelYeniDraw(PanelGraphic, Me)
        End If
    End Sub
    ''' <summary>
    ''' Forces a full repaint because the band, caption and arrow positions all depend on the
    ''' current size.
    ''' </summary>
    Private Sub CustomPanel_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.Invalidate()
    End Sub
    <Category("Custom")> Public Property MoreButton As Boolean
        Get
            Return _MoreButton
        End Get
        Set(value As Boolean)
            _MoreButton = value
        End Set
    End Property
    ''' <summary>
    ''' Reading this property also records the current size as the default and returns True. Setting
    ''' it, with any value, validates the Tag and records the size.
    ''' </summary>
    <Category("Custom")> Public Property ResetSize As Boolean
        Get
            PanelDefaultWidth = Me.Width
            PanelDefaultHeight = Me.Height
            Return True
        End Get
        Set(value As Boolean)
            PanelTagValidate(Me.Tag)
            PanelDefaultWidth = Me.Width
            PanelDefaultHeight = Me.Height
        End Set
    End Property
    <Category("Custom")> Public Property _PanelDefaultWidth As Integer
        Get
            Return PanelDefaultWidth
        End Get
        Set(value As Integer)
            PanelDefaultWidth = value
        End Set
    End Property
    <Category("Custom")> Public Property _PanelDefaultHeight As Integer 'panellerin yuksekligini zoom olaylarindan etkilenmeden sabit tutmak icin
        Get
            Return PanelDefaultHeight
        End Get
        Set(value As Integer)
            PanelDefaultHeight = value
        End Set
    End Property
    ''' <summary>
    ''' Main setup entry. The panel width is w plus the strip's width plus 2; for example, w 20 with
    ''' a 180-pixel strip gives 202. It sets the defaults, preview, name and validated tag, docks
    ''' the strip at the origin, then creates PanelGraphic and draws.
    ''' </summary>
    Sub initialSize(ByVal Toolstrip1 As System.Windows.Forms.ToolStrip, ByVal w As Integer, ByVal h As Integer, ByVal name1 As String, ByVal tag1 As String, previmage As Image)
        w += Toolstrip1.Width + 2
        Me.Size = New Size(w, h)
        _PanelDefaultWidth = w
        _PanelDefaultHeight = h
        PreviewImage = previmage
        Me.Name = name1
        Me.Tag = tag1
        PanelTagValidate(Me.Tag)
        Me.Controls.Add(Toolstrip1)
        Toolstrip1.Location = New Point(0, 0)
        Toolstrip1.BringToFront()
        ' Drawing needs this Graphics; without it the Paint handler and hover visuals draw
        ' nothing.
        PanelGraphic = Me.CreateGraphics
        PanelYeniDraw(PanelGraphic, Me)

    End Sub

End Class
