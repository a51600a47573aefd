''' <summary>
''' Colour dialog: an ACI index from the palette (or ByLayer/ByBlock) or a true colour. OK leaves
''' the choice in outColor and Cancelme False; closing otherwise leaves outColor Nothing.
''' </summary>
Public Class ColorForm
    Inherits Form

    Public outColor As AciColor
    ''' <summary>
    ''' Stays True unless the OK handler runs.
    ''' </summary>
    Public Cancelme As Boolean = True
    Public TabControl1 As New TabControl
    Private ReadOnly palette As New PictureBox
    Private ReadOnly preview As New Label
    ''' <summary>
    ''' The dialog opens showing index 7, not the caller's current colour.
    ''' </summary>
    Private selected As AciColor = New AciColor(CShort(7))
    Private Const Cell As Integer = 14

    Public Sub New()
        Text = "Color"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.Manual
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ' The palette is 24 columns by 11 rows of 14-pixel cells. That gives 264 slots, enough for
        ' indexes 1..255.
        ClientSize = New Size(24 * Cell + 24, 11 * Cell + 110)

        Dim indexPage As New TabPage("Index Color") With {.Name = "IndexColor"}
        palette.SetBounds(4, 4, 24 * Cell, 11 * Cell)
        AddHandler palette.Paint, AddressOf PalettePaint
        AddHandler palette.MouseClick, AddressOf PaletteClick
        Dim byLayer As New Button With {.Text = "ByLayer", .Bounds = New Rectangle(4, 11 * Cell + 8, 80, 23)}
        Dim byBlock As New Button With {.Text = "ByBlock", .Bounds = New Rectangle(90, 11 * Cell + 8, 80, 23)}
        ' ByLayer and ByBlock have no palette cell. They are built from 256 and 0, so the preview
        ' shows entry 7's RGB with the name as its text.
        AddHandler byLayer.Click, Sub() SetSelected(New AciColor(CShort(256)))
        AddHandler byBlock.Click, Sub() SetSelected(New AciColor(CShort(0)))
        indexPage.Controls.AddRange(New Control() {palette, byLayer, byBlock})

        Dim truePage As New TabPage("True Color") With {.Name = "TrueColor"}
        Dim pick As New Button With {.Text = "...", .Bounds = New Rectangle(4, 4, 80, 23)}
        AddHandler pick.Click, AddressOf PickTrueColor
        truePage.Controls.Add(pick)

        TabControl1.SetBounds(4, 4, ClientSize.Width - 8, 11 * Cell + 64)
        TabControl1.TabPages.AddRange(New TabPage() {indexPage, truePage})

        preview.SetBounds(8, ClientSize.Height - 32, 120, 23)
        preview.BorderStyle = BorderStyle.FixedSingle
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Bounds = New Rectangle(ClientSize.Width - 170, ClientSize.Height - 32, 80, 23)}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Bounds = New Rectangle(ClientSize.Width - 86, ClientSize.Height - 32, 80, 23)}
        ' Runs before the OK button's DialogResult closes the form, so outColor is set by the time
        ' ShowDialog returns.
        AddHandler ok.Click, Sub()
                                 outColor = selected
                                 Cancelme = False
                             End Sub
        AcceptButton = ok
        CancelButton = cancel
        Controls.AddRange(New Control() {TabControl1, preview, ok, cancel})
        SetSelected(selected)
    End Sub

    Private Sub SetSelected(c As AciColor)
        selected = c
        preview.BackColor = Color.FromArgb(c.R, c.G, c.B)
        preview.Text = If(c.UseTrueColor, c.R & "," & c.G & "," & c.B, If(c.IsByLayer, "ByLayer", If(c.IsByBlock, "ByBlock", CStr(c.Index))))
        ' Channel sum threshold for readable text. Yellow 255,255,0 sums to 510 and gets black
        ' text; blue 0,0,255 sums to 255 and gets white.
        preview.ForeColor = If(CInt(c.R) + c.G + c.B > 380, Color.Black, Color.White)
    End Sub

    Private Sub PalettePaint(sender As Object, e As PaintEventArgs)
        For i As Integer = 1 To 255
            Dim c As New AciColor(CShort(i))
            Using b As New SolidBrush(Color.FromArgb(c.R, c.G, c.B))
                e.Graphics.FillRectangle(b, CellRect(i))
            End Using
            ' Only a palette index gets the white outline. A true colour or ByLayer/ByBlock
            ' outlines no cell, even when its nearest index matches one.
            e.Graphics.DrawRectangle(If(i = selected.Index AndAlso Not selected.UseTrueColor, Pens.White, Pens.Black), CellRect(i))
        Next
    End Sub

    Private Shared Function CellRect(index As Integer) As Rectangle
        ' Index 1 is at the top-left. Index 25 starts the second row at y = 14. Cell - 1 leaves a
        ' one-pixel gap between cells.
        Return New Rectangle(((index - 1) Mod 24) * Cell, ((index - 1) \ 24) * Cell, Cell - 1, Cell - 1)
    End Function

    Private Sub PaletteClick(sender As Object, e As MouseEventArgs)
        ' The inverse of CellRect. A click at x = 30, y = 20 is row 1, column 2, which gives 1 ×
        ' 24 + 2 + 1 = 27.
        Dim index As Integer = (e.Y \ Cell) * 24 + (e.X \ Cell) + 1
        ' Empty slots 256..264 in the last row are ignored.
        If index >= 1 AndAlso index <= 255 Then
            SetSelected(New AciColor(CShort(index)))
            palette.Invalidate()
        End If
    End Sub

    Private Sub PickTrueColor(sender As Object, e As EventArgs)
        Using dlg As New ColorDialog With {.FullOpen = True, .Color = Color.FromArgb(selected.R, selected.G, selected.B)}
            ' Goes through the byte RGB constructor, so the exact colour is kept as a true colour
            ' along with its nearest index.
            If dlg.ShowDialog(Me) = DialogResult.OK Then SetSelected(New AciColor(dlg.Color.R, dlg.Color.G, dlg.Color.B))
        End Using
    End Sub
End Class

''' <summary>
''' Drawing-units dialog (Class1.UnitForm).
''' </summary>
Public Class UnitForm
    Inherits Form
End Class
