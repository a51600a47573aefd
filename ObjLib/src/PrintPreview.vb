' Lets the user pick a printer, paper orientation, print area and scale for the active drawing,
' then preview it, print it, or send it to an installed PDF printer. PageSettingsShow reads the
' paper size into PrinterPaperSize in millimetres. settingsprinter turns the form's choices into
' Landscape, ScaleLineWeight and, with fit-to-paper, PrintScale. It must run before a preview or
' print starts. PrintDocument1_PrintPage then draws every plotted entity with PrintCenter,
' PrintScale and the pen choices. During drawing, block inserts read this form back through
' ActiveDoc1.borlandc and the AbsScale, SIYAHEKRAN and WDPI properties.
Imports System.Drawing.Printing
Public Class PrintPreview
    Public PrintCenter As Vector
    Public SelectedWindow As Vector
    ''' <summary>
    ''' Set by the area radio buttons: 0 for extents, 1 for the current display, 2 for a picked
    ''' window.
    ''' </summary>
    Public PrintAreaMethod As Integer = 1
    Public FitToPaper As Boolean = True
    ''' <summary>
    ''' Paper width and height in millimetres as seen in the chosen orientation; settingsprinter
    ''' reads it to fit the drawing.
    ''' </summary>
    Public PrinterPaperSize As Vector
    Public PrinterWindowRect As RectangleF
    Public ScaleLineWeight As Boolean
    ''' <summary>
    ''' When True, the orientation handler below exits before changing the paper size.
    ''' </summary>
    Dim SkipChangeScale As Boolean
    ''' <summary>
    ''' Print scale in millimetres of paper per drawing unit; a user entry in ComboBox2 writes it
    ''' directly, and the PrintScale setter writes it together with the combo text.
    ''' </summary>
    Dim _PrintScale As Double = 1
    ''' <summary>
    ''' Reads the printer's paper first, so PrinterPaperSize is valid before any caption is set;
    ''' each caption then goes through GetStr.
    ''' </summary>
    Private Sub PrintPreview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PageSettingsShow()
        GroupBoxPrinterDevice.Text = GetStr("印表機設定")
        LabelName.Text = GetStr("印表機名稱：")
        LabelPaperSize.Text = GetStr("紙張大小：")
        ButtonChange.Text = GetStr("變更")
        GroupBoxPrintArea.Text = GetStr("出圖範圍")
        RadioButtonExtents.Text = GetStr("全部")
        RadioButtonDisplay.Text = GetStr("目前")
        RadioButtonWindow.Text = GetStr("視窗")
        ButtonPick.Text = GetStr("挑選")
        GroupBoxPrintScale.Text = GetStr("出圖比")
        Label1DrawingUnit.Text = GetStr("內容大小 ")
        CheckBoxFitToPaper.Text = GetStr("填滿圖紙")
        CheckBoxScaleLineWeight.Text = GetStr("加線粗")
        GroupBoxPaperState.Text = GetStr("紙張方向")
        RadioButtonPortrait.Text = GetStr("直向")
        RadioButtonLandscape.Text = GetStr("橫向")
        GroupBoxPrintOffset.Text = GetStr("出圖設定")
        CheckBoxCenterThePrint.Text = GetStr("置中")
        LabelNumberOfCopies.Text = GetStr("併圖數")
        CheckBoxForceAllColorToBlack.Text = GetStr("全部改黑色")
        ButtonCancel.Text = GetStr("取消")
        ButtonPreview.Text = GetStr("預覽")
        Text = GetStr("列印預覽")


    End Sub
    ''' <summary>
    ''' If reading the printer settings throws, the message is shown and the form closes instead of
    ''' staying open without a paper size.
    ''' </summary>
    Public Sub PageSettingsShow()
        Try
            Label3.Text = PrintDocument1.PrinterSettings.DefaultPageSettings.PrinterSettings.PrinterName
            ' PaperSize is in hundredths of an inch, so times 0.0254 gives centimetres; for
            ' example, 827 becomes about 21.0 cm.
            Dim paperWidthCm As Double = PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSize.Width * 0.0254
            Dim paperHeightCm As Double = PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSize.Height * 0.0254

            Label4.Text = Math.Round(paperWidthCm, 1) & "cm x " & Math.Round(paperHeightCm, 1) & "cm - " & PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSize.PaperName
            ' Portrait keeps width by height and landscape swaps them; the times 10 turns
            ' centimetres into millimetres, for example 210 x 297.
            If RadioButtonPortrait.Checked Then
                PrinterPaperSize = New Vector(paperWidthCm * 10, paperHeightCm * 10, 0)
            Else
                PrinterPaperSize = New Vector(paperHeightCm * 10, paperWidthCm * 10, 0)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The dialog starts from the current settings and they are copied back only on OK, so
    ''' cancelling leaves the printer unchanged; the label and paper size are then refreshed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonChange.Click
        Dim frmpp As New PrintDialog
        frmpp.PrinterSettings = PrintDocument1.PrinterSettings
        If frmpp.ShowDialog = Windows.Forms.DialogResult.OK Then
            PrintDocument1.PrinterSettings = frmpp.PrinterSettings
            PageSettingsShow()
        End If


    End Sub
    Private Sub ButtonPick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveDoc1.SelectEntitiesInPickBox("Print")
        Me.Hide()

    End Sub
    ''' <summary>
    ''' Hides this dialog so the user can pick a window in the drawing under the "Print" tag.
    ''' </summary>
    Private Sub RadioButtonWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPick.Click
        ActiveDoc1.SelectEntitiesInPickBox("Print")
        Me.Hide()
    End Sub
    ''' <summary>
    ''' settingsprinter runs first, so the preview draws with the current orientation, line weight
    ''' and scale.
    ''' </summary>
    Private Sub ButtonPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPreview.Click
        settingsprinter()

        ' Val parses the combo text and the result is clamped to 0..30; for example, "45" gives 30
        ' copies.
        PrintDocument1.DefaultPageSettings.PrinterSettings.Copies = Math.Max(0, Math.Min(30, Val(ComboBox1.Text)))
        If PrintDocument1.DefaultPageSettings.PrinterSettings.Copies > 30 Then
            PrintDocument1.DefaultPageSettings.PrinterSettings.Copies = 30
        End If
        ' The preview form is modal and maximised, and it is disposed once it closes.
        Dim frmPP As New PreviewForm
        frmPP.PrintPreviewControl1.Document = PrintDocument1

        frmPP.WindowState = FormWindowState.Maximized
        frmPP.ShowDialog()
        frmPP.Dispose()

    End Sub
    ''' <summary>
    ''' Orientation and line weight are always copied from the form; PrintScale is recomputed only
    ''' when fit-to-paper is on and the display or window area is chosen.
    ''' </summary>
    Public Sub settingsprinter()
        If RadioButtonPortrait.Checked = True Then
            PrintDocument1.DefaultPageSettings.Landscape = False
        Else
            PrintDocument1.DefaultPageSettings.Landscape = True
        End If
        If CheckBoxScaleLineWeight.Checked = True Then
            ScaleLineWeight = True
        Else
            ScaleLineWeight = False
        End If
        Dim A0 As Vector = Nothing
        Dim B0 As Vector = Nothing
        If RadioButtonDisplay.Checked = True Then
            ' Re-reads the paper so PrinterPaperSize matches the orientation just applied.
            PageSettingsShow()

            PrintCenter = ActiveDoc1.GetMinMax()
            ActiveDoc1.InputPickBox(A0, B0)

            ' The window's width and height come from the corners A0 and B0 that InputPickBox
            ' returns.
            SelectedWindow = New Vector(Math.Abs(A0.X - B0.X), Math.Abs(A0.Y - B0.Y), 0)
            ' Fit-to-paper matches the window's longer side to the paper's longer side in
            ' landscape, or to its shorter side in portrait. For example, portrait 210 x 297 mm
            ' with a 1000 x 500 window gives 210 / 1000 = 0.21 mm per unit.
            If FitToPaper = True Then
                Dim PaperX As Double = 1
                If PrintDocument1.DefaultPageSettings.Landscape Then
                    If PrinterPaperSize.X > PrinterPaperSize.Y Then
                        PaperX = PrinterPaperSize.X
                    Else
                        PaperX = PrinterPaperSize.Y
                    End If


                Else
                    If PrinterPaperSize.X < PrinterPaperSize.Y Then
                        PaperX = PrinterPaperSize.X
                    Else
                        PaperX = PrinterPaperSize.Y
                    End If
                End If
                Dim WndX As Double = 1
                If SelectedWindow.X > SelectedWindow.Y Then
                    WndX = SelectedWindow.X
                Else
                    WndX = SelectedWindow.Y
                End If
                PrintScale = PaperX / WndX

            End If

        End If
        ' Window mode uses the SelectedWindow already stored by an earlier pick or display pass. A
        ' zero-length longer side leaves PrintScale unchanged.
        If RadioButtonWindow.Checked = True AndAlso FitToPaper = True Then
            Dim PaperX As Double = 1
            If PrintDocument1.DefaultPageSettings.Landscape Then
                If PrinterPaperSize.X > PrinterPaperSize.Y Then
                    PaperX = PrinterPaperSize.X
                Else
                    PaperX = PrinterPaperSize.Y
                End If


            Else
                If PrinterPaperSize.X < PrinterPaperSize.Y Then
                    PaperX = PrinterPaperSize.X
                Else
                    PaperX = PrinterPaperSize.Y
                End If
            End If
            Dim WndX As Double = 1
            If SelectedWindow.X > SelectedWindow.Y Then
                WndX = SelectedWindow.X
            Else
                WndX = SelectedWindow.Y
            End If
            If WndX <> 0 Then PrintScale = PaperX / WndX
        End If

    End Sub

    ''' <summary>
    ''' The pick button is visible only while window mode is checked.
    ''' </summary>
    Private Sub RadioButtonWindow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonWindow.CheckedChanged
        PrintAreaMethod = 2
        If RadioButtonWindow.Checked Then
            ButtonPick.Visible = True
        Else
            ButtonPick.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Accepts a plain number or a fraction. For example, "50" gives 50, "1/100" gives 0.01, and
    ''' "1/2/3" shows an error and leaves the scale unchanged.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim x = Split(ComboBox2.Text, "/")

        Select Case x.Count
            Case 1
                _PrintScale = Val(ComboBox2.Text)
            Case 2
                _PrintScale = Val(x(0)) / Val(x(1))
            Case Else
                MsgBox(GetStr("輸入錯誤"))
                Exit Sub
        End Select
        Label13.Text = "出圖比例   1：" & _PrintScale & "(X/Y)"
    End Sub
    ''' <summary>
    ''' Centering turns off the manual offset boxes, and unchecking it turns them back on.
    ''' </summary>
    Private Sub CheckBoxCenterThePrint_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxCenterThePrint.CheckedChanged
        If CheckBoxCenterThePrint.Checked Then
            TextBox1.Enabled = False
            TextBox2.Enabled = False
        Else
            TextBox1.Enabled = True
            TextBox2.Enabled = True
        End If
    End Sub

    Private Sub RadioButtonExtents_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonExtents.CheckedChanged
        PrintAreaMethod = 0

    End Sub

    Private Sub RadioButtonDisplay_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonDisplay.CheckedChanged
        PrintAreaMethod = 1

    End Sub
    ''' <summary>
    ''' The setter also shows the value in ComboBox2, rounded to four decimals, so a fitted scale is
    ''' visible to the user.
    ''' </summary>
    Public Property PrintScale() As Double
        Get
            Return _PrintScale
        End Get
        Set(ByVal value As Double)
            _PrintScale = value
            ComboBox2.Text = Math.Round(value, 4)
        End Set
    End Property

    ''' <summary>
    ''' With fit-to-paper on, the manual scale box is disabled because settingsprinter computes the
    ''' scale.
    ''' </summary>
    Private Sub CheckBoxFitToPaper_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxFitToPaper.CheckedChanged
        If CheckBoxFitToPaper.Checked Then
            ComboBox2.Enabled = False
            FitToPaper = True
        Else
            ComboBox2.Enabled = True
            FitToPaper = False
        End If

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()

    End Sub

    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()

    End Sub
    ''' <summary>
    ''' Prints to the first installed printer whose name contains "pdf" in any case, and stops after
    ''' that one print. If no such printer is found, the loop ends and a message asks for a PDF
    ''' printer.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        settingsprinter()
        Dim installedPrinters As System.Drawing.Printing.PrinterSettings.StringCollection
        installedPrinters = System.Drawing.Printing.PrinterSettings.InstalledPrinters
        Dim getPrinters As String
        For Each getPrinters In installedPrinters
            If getPrinters.ToLower.Contains("pdf") Then
                PrintDocument1.DefaultPageSettings.PrinterSettings.PrinterName = getPrinters
                PrintDocument1.Print()
                Exit Sub
            End If
        Next
        MsgBox("必須安裝PDF列印程式,例如：PDF-XChange 、 PDF 或PRO PDF(PDF CONVERT)")

    End Sub

    ''' <summary>
    ''' Draws the page: every entity of each visible, plotted layer through its own Print, in millimetres at
    ''' PrintScale mm per drawing unit with PrintCenter at the middle of the page. The pen takes the
    ''' entity's colour (its layer's when ByLayer; white, or every colour with "all black", prints black)
    ''' and, with ScaleLineWeight, the weight in millimetres; otherwise the thinnest line. A block insert
    ''' is moved to its insert point and turned before its Print.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim Gr As Graphics = e.Graphics
        Gr.PageUnit = GraphicsUnit.Millimeter
        ' PageBounds is in hundredths of an inch: 0.254 mm each.
        Dim Panpt As New Vector(PrintCenter.X * PrintScale - e.PageBounds.Width * 0.254 / 2, PrintCenter.Y * PrintScale + e.PageBounds.Height * 0.254 / 2, 0)
        Dim scale1 As New Vector(PrintScale, PrintScale, PrintScale)
        ' Set before any entity prints, so block inserts can read the scale, colour and line
        ' weight choices from this form.
        ActiveDoc1.borlandc = Me
        For Each lay As Layers In ActiveDoc1.Layers.Values
            If Not lay.IsVisible OrElse lay.isFrozen OrElse Not lay.Plot Then Continue For
            ' Iterates over a copy of the handle list; each handle is turned back into its object
            ' through GCHandle, and handles whose target is not an Entity are skipped.
            For Each h As IntPtr In lay.CollectionEntities.ToArray()
                Dim ent As Entity = TryCast(Runtime.InteropServices.GCHandle.FromIntPtr(h).Target, Entity)
                If ent Is Nothing Then Continue For
                ' A missing colour or index 256 takes the layer's colour.
                Dim renk As AciColor = If(ent._Color Is Nothing OrElse ent._Color.Index = 256, lay.color, ent._Color)
                Dim kalemRengi As Color = Color.FromArgb(renk.R, renk.G, renk.B)
                If CheckBoxForceAllColorToBlack.Checked OrElse kalemRengi.ToArgb() = Color.White.ToArgb() Then kalemRengi = Color.Black
                Dim pen1 As New Pen(kalemRengi, 0)
                If ScaleLineWeight Then
                    ' The layer's weight is applied to a 0.25 mm pen first, and that pen is then
                    ' passed in with the entity's own weight.
                    pen1.Width = CSng(GetPenWidthPrint(lay._LineWeight, New Pen(kalemRengi, 0.25F)))
                    pen1.Width = CSng(GetPenWidthPrint(ent._LineWeight, pen1))
                End If
                Dim ins = TryCast(ent, BlockInsert)
                If ins IsNot Nothing Then
                    ' An insert prints its block about the page's corner, so it is placed first, as
                    ' BlockInsert.Print places the inserts nested in it.
                    Gr.TranslateTransform(CSng(ins.Origin.X * scale1.X - Panpt.X), -CSng(ins.Origin.Y * scale1.Y - Panpt.Y))
                    ' The angle is negated because Y is flipped on the page, as the negated Y
                    ' translation above shows.
                    Gr.RotateTransform(-CSng(ins.Angle.Z))
                End If
                ent.Print(Gr, pen1, Panpt, scale1)
                ' Clears the insert's placement so the next entity starts untransformed; the pen
                ' is disposed once per entity.
                Gr.ResetTransform()
                pen1.Dispose()
            Next
        Next
        ' The whole drawing goes on a single page.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' The page's settings under the names a block insert reads them by (ActiveDoc1.borlandc, which the
    ''' page handler points at this dialog): the print scale, in mm per drawing unit, that a fixed-scale
    ''' insert divides by; the "all black" choice; and the page units per millimetre of line weight
    ''' (the page is in millimetres: 1 with scaled line weights, else 0, the thinnest line).
    ''' </summary>
    Public ReadOnly Property AbsScale As Double
        Get
            Return PrintScale
        End Get
    End Property
    Public ReadOnly Property SIYAHEKRAN As Boolean
        Get
            Return CheckBoxForceAllColorToBlack.Checked
        End Get
    End Property
    Public ReadOnly Property WDPI As Double
        Get
            Return If(ScaleLineWeight, 1, 0)
        End Get
    End Property

    ''' <summary>
    ''' Sets a fixed custom paper of 1142 x 1142 hundredths of an inch, about 29.0 cm square. Here
    ''' PrinterPaperSize is kept in centimetres rather than the millimetres PageSettingsShow stores.
    ''' </summary>
    Private Sub RadioButtonPortrait_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If SkipChangeScale = True Then Exit Sub
        PrintDocument1.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("自訂", 1142, 1142)

        PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("自訂", 1142, 1142)
        Dim paperWidthCm As Double = PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSize.Width * 0.0254
        Dim paperHeightCm As Double = PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSize.Height * 0.0254
        Label4.Text = Math.Round(paperWidthCm, 1) & "cm x " & Math.Round(paperHeightCm, 1) & "cm - " & PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSize.PaperName

        If RadioButtonPortrait.Checked Then
            PrinterPaperSize = New Vector(paperWidthCm, paperHeightCm, 0)
        Else
            PrinterPaperSize = New Vector(paperHeightCm, paperWidthCm, 0)
        End If
    End Sub

End Class
