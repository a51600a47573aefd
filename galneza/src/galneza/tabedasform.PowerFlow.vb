' Handles the power-flow toolbar and tab events of the main tab form: solving and charting bus
' voltages, showing the power-flow text report, charting losses, and opening the data, energy and
' warning windows. The solve, report and loss handlers all work on the shared
' edsClass.PowerFlowObj. Its LossRaporTR arrays are cleared before each solve and later read by
' the loss chart. Running the data dialog enables the solve, report and loss buttons here once a
' load profile exists. Result windows are plain forms built in code around a chart or text box and
' shown modally.
Imports ObjLib
Imports System.Windows.Forms.DataVisualization.Charting
Imports App.Drawing

Namespace galneza
Partial Public Class tabedasform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the power flow, then opens a modal window with a chart of each bus's voltage and
    ''' minimum voltage and, above it, a text list of per-bus voltage, percent deviation and angle.
    ''' </summary>
    Private Sub ShowBusVoltageChart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SolveButton.Click
        Me.Cursor = Cursors.WaitCursor
        Dim OSysModel As Object
        OSysModel = edsClass.PowerFlowObj
        Dim LRaporlar As LossReport = edsClass.PowerFlowObj.LossRaporTR
        ' ReDim without Preserve replaces each report array with a new one of the same length, so
        ' every element goes back to its default value before the solve runs.
        ReDim LRaporlar.TrLoss(LRaporlar.TrLoss.Count - 1)
        ReDim LRaporlar.AnalizorPower(LRaporlar.AnalizorPower.Count - 1)
        ReDim LRaporlar.LineLoss(LRaporlar.LineLoss.Count - 1)
        ReDim LRaporlar.MinMaxV(LRaporlar.MinMaxV.Count - 1)
        edsClass.PowerFlowObj.LossRaporTR = LRaporlar
        ' OSysModel is declared As Object, so PowerFlowEasy, Buss, Nbus, nominalvoltage and
        ' TrStandartName are resolved at run time.
        OSysModel.PowerFlowEasy(Now, Now)
        ' Bus data is read as 1-based: the loop below uses indices 1 through Nbus, and element 0
        ' is never charted or listed.
        Dim BusData() As PowerAnaliz.BusYapi
        BusData = OSysModel.Buss
        Dim chartForm As New Form
        Dim myChart As New Chart
        myChart.ChartAreas.Clear()
        myChart.Series.Clear()
        Dim chart = myChart
        Dim chartArea As ChartArea = New ChartArea(edsClass.AppStrMng.GetString(22340))
        chartArea.AxisX.Minimum = 1
        chartArea.AxisX.Maximum = OSysModel.Nbus
        ' The Y axis spans ±1% of nominal with a step of 0.5%. For a nominal of 10 that gives 9.9
        ' to 10.1 in steps of 0.05, which is four intervals.
        chartArea.AxisY.Minimum = OSysModel.nominalvoltage * 0.99
        chartArea.AxisY.Maximum = OSysModel.nominalvoltage * 1.01
        chartArea.AxisX.Interval = 1
        chartArea.AxisY.Interval = OSysModel.nominalvoltage / 200
        chartArea.AxisY.LabelStyle.Format = "0.000"
        chartArea.AxisX.MajorGrid.Enabled = False
        chartArea.AxisX.MinorGrid.Enabled = False
        chartArea.AxisY.MajorGrid.Enabled = False
        chartArea.AxisY.MinorGrid.Enabled = False
        chart.ChartAreas.Add(chartArea)

        chart.Dock = DockStyle.Fill
        chartForm.Controls.Add(chart)
        Dim minVoltageSeries As New Series
        minVoltageSeries.Name = edsClass.AppStrMng.GetString(22375)
        minVoltageSeries.LegendText = edsClass.AppStrMng.GetString(22375)
        ' Each legend is named with the same string as its series.
        myChart.Legends.Add(edsClass.AppStrMng.GetString(22375))
        minVoltageSeries.IsVisibleInLegend = True

        minVoltageSeries.ChartType = SeriesChartType.Line
        minVoltageSeries.BorderWidth = 1
        minVoltageSeries.Color = Color.Green

        Dim voltageSeries As New Series
        voltageSeries.Name = edsClass.AppStrMng.GetString(17670)
        voltageSeries.LegendText = edsClass.AppStrMng.GetString(17670)
        myChart.Legends.Add(edsClass.AppStrMng.GetString(17670))
        voltageSeries.ChartType = SeriesChartType.Line
        voltageSeries.MarkerStyle = MarkerStyle.Square
        voltageSeries.BorderWidth = 2

        Dim zoomtextbox As New TextBox
        chartForm.Controls.Add(zoomtextbox)
        zoomtextbox.Multiline = True
        zoomtextbox.ScrollBars = ScrollBars.Vertical
        zoomtextbox.Dock = DockStyle.Top
        zoomtextbox.Height = 200
        Dim Vnom As Double = OSysModel.nominalvoltage
        Dim sayi As Object
        zoomtextbox.Text = edsClass.AppStrMng.GetString(22427)
        ' Chr(13) gives a carriage return only, not a full line break pair.
        zoomtextbox.Text = zoomtextbox.Text + edsClass.AppStrMng.GetString(22323) & OSysModel.TrStandartName & Chr(13) & edsClass.AppStrMng.GetString(22325)

        zoomtextbox.Text = zoomtextbox.Text + edsClass.AppStrMng.GetString(22376)
        zoomtextbox.Text = zoomtextbox.Text + ""


        ' `sayi` is declared As Object, so the counter and the array index are late-bound, like
        ' the model calls.
        For sayi = 1 To OSysModel.Nbus

            minVoltageSeries.Points.AddXY(sayi, BusData(sayi).Minv)
            voltageSeries.Points.AddXY(sayi, BusData(sayi).V)
            ' Deviation is taken against the nominal voltage the Y axis is built on: V = 31.5 with
            ' a nominal of 31.904 gives (31.5 - 31.904) * 100 / 31.904 = -1.27. Theta is converted
            ' from radians to degrees, so 0.01 becomes 0.57.
            zoomtextbox.Text = zoomtextbox.Text + edsClass.AppStrMng.GetString(22359) + CStr(BusData(sayi).Number) + edsClass.AppStrMng.GetString(22362) + CStr(Math.Round(BusData(sayi).V, 2)) + edsClass.AppStrMng.GetString(21912) + CStr(Math.Round(((BusData(sayi).V) - Vnom) * 100 / Vnom, 2)) + edsClass.AppStrMng.GetString(21912) + CStr(Math.Round(BusData(sayi).Theta * 180 / Math.PI, 2))
        Next
        ' The voltage series is added first, so it comes before the minimum-voltage series in the
        ' chart's series collection.
        myChart.Series.Add(voltageSeries)
        myChart.Series.Add(minVoltageSeries)

        ' Puts the caret after the last bus line.
        zoomtextbox.SelectionStart = Len(zoomtextbox.Text)

        chartForm.Text = edsClass.AppStrMng.GetString(22336)

        chartForm.StartPosition = FormStartPosition.CenterScreen
        chartForm.Width = 800
        chartForm.Height = 600
        myChart.Invalidate()
        myChart.BringToFront()
        ' ShowDialog blocks until the chart window closes, so the wait cursor stays on until then.
        chartForm.ShowDialog()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Right-clicks on the tab page open the panel menu.
    ''' </summary>
    Private Sub OnTabMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles EdsTabPage.MouseDown
        If e.Button = MouseButtons.Right Then
            ' The menu is built for the tab from EdsTabPage, not for the sender.
            Call tabContextMenu(EdsTabPage, e)
        End If
    End Sub

    'Tab Menüyü kur
    'Yüzey üzerine sağ click
    Public Sub tabContextMenu(ByVal Tab1 As System.Windows.Forms.TabPage, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Checked again because this method is public and can be called with any mouse event.
        If e.Button = MouseButtons.Right Then

            Dim ctxmenutab As New System.Windows.Forms.ContextMenuStrip
            ctxmenutab.Renderer = ActiveDocumentHost.ColorClass


            Dim FormListesi As New ArrayList
            For Each ctl As System.Windows.Forms.Control In Tab1.Controls 'Form elemanları
                ' An exact type match is used, so controls of types derived from CustomPanel are
                ' not listed.
                If ctl.GetType Is GetType(CustomPanel) Then
                    Dim cstmpnl As CustomPanel = ctl
                    FormListesi.Add(ctl)
                End If
            Next

            For Each Cstmpnl1 As CustomPanel In FormListesi
                Dim TMP1 As String = edsClass.AppStrMng.GetString(21307)
                If Not Cstmpnl1.ReferansForm Is Nothing Then
                    TMP1 = Cstmpnl1.ReferansForm.Tagref()
                Else
                    TMP1 = Cstmpnl1.Tag
                End If

                ' The tag text must hold at least four ";"-separated fields. The first, third and
                ' fourth must convert to Integer. The second is used as the menu caption and the
                ' item's tag.
                Dim TMPParts() As String = TMP1.Split(";")
                Dim TMPEtkin As Integer = TMPParts(0)
                Dim TMP2 As String = TMPParts(1)
                Dim TMP3 As Integer = TMPParts(2)
                Dim TMP4 As Integer = TMPParts(3)
                Dim nSTMI As New ToolStripMenuItem
                nSTMI.Text = TMP2
                ' An item is checked only when the first field is exactly 1. For example,
                ' "1;P1;0;0" gives a checked item "P1", and "0;P1;0;0" gives an unchecked one.
                nSTMI.Checked = IIf(TMPEtkin = 1, True, False) 'Pano etkin değilse işaretleme
                nSTMI.Tag = TMP2
                ctxmenutab.Items.Add(nSTMI)
            Next
            Dim Tabsep As New ToolStripSeparator
            ctxmenutab.Items.Add(Tabsep)
            Dim nSTMII As New ToolStripMenuItem
            nSTMII.Text = edsClass.AppStrMng.GetString(17518)
            nSTMII.Tag = edsClass.AppStrMng.GetString(17518)
            ctxmenutab.Items.Add(nSTMII)

            ' Clicks on any item, including the final fixed entry, go to a closure that is given
            ' the tab and this form.
            Dim closure As New ContextMenuClosure(Nothing) With {.HostTab = Tab1, .OwnerForm = Me}
            AddHandler ctxmenutab.ItemClicked, AddressOf closure.OnToolStripItemClicked
            ' The click point is shifted by the form's Left and Top before the tab maps it to
            ' screen coordinates. A click at (300,200) with the form at (100,50) becomes tab point
            ' (200,150) before mapping.
            ctxmenutab.Show(Me, Tab1.PointToScreen(New Point(e.X - Me.Left, e.Y - Me.Top)))
            FormListesi = Nothing
            ctxmenutab = Nothing
        End If

    End Sub
#Region "Toolstrip"

    ''' <summary>
    ''' Each of the three toolstrips takes focus as soon as the pointer enters it, with no click
    ''' needed.
    ''' </summary>
    Private Sub FocusDrawToolStrip(sender As Object, e As EventArgs) Handles _
        ToolStripDraw.MouseEnter
        ToolStripDraw.Focus()
    End Sub

    Private Sub FocusSettingToolStrip(sender As Object, e As EventArgs) Handles _
        ToolStripSetting.MouseEnter
        ToolStripSetting.Focus()
    End Sub

    Private Sub FocusCalcToolStrip(sender As Object, e As EventArgs) Handles _
        ToolStripCalc.MouseEnter
        ToolStripCalc.Focus()
    End Sub
#End Region
    Private Sub OpenDataForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataButton.Click
        Dim Frm As New DataForm
        Frm.ShowDialog()
        ' The buttons are only ever enabled here, never disabled. If the profile list is empty
        ' after the dialog closes, they keep whatever state they had.
        If edsClass.TrafoYukProfili.Count > 0 Then
            SolveButton.Enabled = True
            LoadFlowButton.Enabled = True
            LossButton.Enabled = True
        End If
    End Sub

    Private Sub ShowPowerFlowReport(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadFlowButton.Click
        Dim osysmodel As Object = edsClass.PowerFlowObj.Modelsystem
        Dim sonucstr As Object = edsClass.PowerFlowObj.PowerFlowResultSTR
        ' The upper bound is evaluated once, so PowerflowResultsWriteTxt runs a single time.
        ' Appendtext is then called once for each index of its result list.
        For i = 0 To osysmodel.PowerflowResultsWriteTxt(sonucstr).Powerflowresult.Count - 1
            edsClass.PowerFlowObj.Appendtext(i)
        Next
        Dim reportForm As New Form
        Dim reportBox As New TextBox
        reportForm.Controls.Add(reportBox)
        reportBox.Multiline = True
        reportBox.ScrollBars = ScrollBars.Vertical
        reportBox.Dock = DockStyle.Fill
        ' The text is read after the Appendtext calls, so it includes everything they added.
        reportBox.Text = edsClass.PowerFlowObj.PowerFlowResultSTR
        reportBox.SelectionStart = Len(reportBox.Text)
        reportForm.Text = edsClass.AppStrMng.GetString(22427)

        reportForm.StartPosition = FormStartPosition.CenterScreen
        reportForm.Width = 800
        reportForm.Height = 600
        reportForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Charts, in a modal window, per-step transformer loss, line loss and their total from the
    ''' loss report left by the last solve.
    ''' </summary>
    Private Sub ShowLossChart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LossButton.Click
        Try


            Dim osysmodel As Object = edsClass.PowerFlowObj
            Dim LRaporlar As LossReport = edsClass.PowerFlowObj.LossRaporTR
            Dim MyForm As New Form
            Dim MyChart As New Chart

            MyChart.ChartAreas.Clear()
            MyChart.Series.Clear()
            Dim chart = MyChart
            Dim ChartArea1 As ChartArea = New ChartArea(edsClass.AppStrMng.GetString(22340))

            ChartArea1.AxisX.Minimum = 0
            ' The X axis covers one point per transformer-loss entry, starting at 0. The Y axis is
            ' fixed at 0 to 300 in steps of 5, whatever the values are.
            ChartArea1.AxisX.Maximum = LRaporlar.TrLoss.Count - 1
            ChartArea1.AxisY.Minimum = 0
            ChartArea1.AxisY.Maximum = 300 '300W
            ChartArea1.AxisX.Interval = 1
            ChartArea1.AxisY.Interval = 5
            ChartArea1.AxisY.LabelStyle.Format = "0.000"
            ChartArea1.AxisX.MajorGrid.Enabled = False
            ChartArea1.AxisX.MinorGrid.Enabled = False
            ChartArea1.AxisY.MajorGrid.Enabled = False
            ChartArea1.AxisY.MinorGrid.Enabled = False
            chart.ChartAreas.Add(ChartArea1)

            chart.Dock = DockStyle.Fill
            MyForm.Controls.Add(chart)
            Dim SeriesiTrLoss As New Series
            SeriesiTrLoss.Name = edsClass.AppStrMng.GetString(22366)
            SeriesiTrLoss.LegendText = edsClass.AppStrMng.GetString(22366)
            MyChart.Legends.Add(edsClass.AppStrMng.GetString(22365))
            SeriesiTrLoss.IsVisibleInLegend = True

            SeriesiTrLoss.ChartType = SeriesChartType.Line
            SeriesiTrLoss.BorderWidth = 2
            SeriesiTrLoss.Color = Color.Green
            Dim say As Integer
            say = 0
            For Each i As Vector In LRaporlar.TrLoss
                ' A transformer point is the sum of the vector's two components. For example, X =
                ' 20 and Y = 30 gives 50.
                SeriesiTrLoss.Points.AddXY(say, i.X + i.Y)
                say = say + 1
            Next

            Dim SeriesiLineLoss As New Series
            SeriesiLineLoss.Name = edsClass.AppStrMng.GetString(22368)
            SeriesiLineLoss.LegendText = edsClass.AppStrMng.GetString(22368)
            MyChart.Legends.Add(edsClass.AppStrMng.GetString(22367))

            SeriesiLineLoss.ChartType = SeriesChartType.Line
            SeriesiLineLoss.MarkerStyle = MarkerStyle.Square
            SeriesiLineLoss.BorderWidth = 2
            SeriesiLineLoss.Color = Color.Red

            say = 0
            For Each i As Vector In LRaporlar.LineLoss
                Dim xy As Double
                ' Only the magnitude of Y is used, scaled by 1000. For example, Y = -0.045 gives
                ' 45.
                xy = Math.Abs(i.Y) * 1000
                SeriesiLineLoss.Points.AddXY(say, xy)
                say = say + 1
            Next


            Dim Toplam As New Series
            Toplam.Name = edsClass.AppStrMng.GetString(22370)
            Toplam.LegendText = edsClass.AppStrMng.GetString(22370)
            MyChart.Legends.Add(edsClass.AppStrMng.GetString(22369))

            Toplam.ChartType = SeriesChartType.Line
            Toplam.MarkerStyle = MarkerStyle.Square
            Toplam.BorderWidth = 2
            Toplam.Color = Color.Blue

            ' The total pairs the two reports by index, so LineLoss must have at least as many
            ' entries as TrLoss. With the numbers above, 50 + 45 gives 95.
            For i = 0 To LRaporlar.TrLoss.Count - 1
                Dim SS As Double
                SS = (LRaporlar.TrLoss(i).X + LRaporlar.TrLoss(i).Y)
                SS = SS + Math.Abs(LRaporlar.LineLoss(i).Y) * 1000
                Toplam.Points.AddXY(i, SS)
            Next


            MyChart.Series.Add(SeriesiTrLoss)
            MyChart.Series.Add(SeriesiLineLoss)
            MyChart.Series.Add(Toplam)


            MyForm.ShowDialog()
        Catch ex As Exception
            ' Any failure while building or showing the chart, such as an index past the end of
            ' LineLoss, shows only the message, and no chart appears.
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub ShowEnerjiForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSeven.Click

        Dim MyForm As New EnerjiForm
        ' The flag is set before the form is shown. The form is modeless and owned by the active
        ' main form.
        ActiveDocumentHost.iletkenrenklendirmeyap = True
        MyForm.Show(ActiveDocumentHost.ActiveMainform1)
    End Sub
    Private Sub ApplyFirstEntityStyle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClickedPointItrf96Menu.Click
        ' The layer is applied before the action starts. The same entity type is then set as both
        ' the new item and the remembered command, so the action starts with that type.
        BlockAttributeUpdater.ApplyLayer("")

        ActiveDocumentHost.ActiveDoc1.PerformAction(edsClass.AppStrMng.GetString(17505))
        ActiveDocumentHost.ActiveDoc1.SelectedNewItem = EntityType.AktifEnerjiOkuma
        ActiveDocumentHost.ActiveDoc1.StartupAction = True
        ActiveDocumentHost.ActiveDoc1.CommandMemory = EntityType.AktifEnerjiOkuma
    End Sub
    Private Sub ShowJjForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTwentyThree.Click
        edsClass.Showjjform()
    End Sub
    ''' <summary>
    ''' Follows the same steps as the handler above, but with a different entity type and without
    ''' applying a layer first.
    ''' </summary>
    Private Sub ApplySecondEntityStyle(ByVal sender As Object, ByVal e As EventArgs) Handles ClickedPointWgs84Menu.Click
        ActiveDocumentHost.ActiveDoc1.PerformAction(edsClass.AppStrMng.GetString(17505))
        ActiveDocumentHost.ActiveDoc1.SelectedNewItem = EntityType.SayacGirdisi
        ActiveDocumentHost.ActiveDoc1.StartupAction = True
        ActiveDocumentHost.ActiveDoc1.CommandMemory = EntityType.SayacGirdisi
    End Sub
    Private Sub ShowFaultList(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ErrorButton.Click
        Dim MyForm As New FormHata
        MyForm.Text = edsClass.AppStrMng.GetString(8184) '"Uyarı sonuçları" Çoklu dil desteği için
        MyForm.Width = 450

        ' The form is shown modeless before its list view is set up. The designer list must
        ' already have at least five columns, since columns 0 to 4 are indexed directly.
        ' FillListView then adds the rows.
        MyForm.Show(ActiveDocumentHost.ActiveMainform1)
        MyForm.ListView1.Items.Clear()
        MyForm.ListView1.View = View.Details
        MyForm.ListView1.FullRowSelect = True
        MyForm.ListView1.Columns(0).Text = edsClass.AppStrMng.GetString(2381)
        MyForm.ListView1.Columns(1).Text = edsClass.AppStrMng.GetString(17501)
        MyForm.ListView1.Columns(2).Text = edsClass.AppStrMng.GetString(17649)
        MyForm.ListView1.Columns(3).Text = edsClass.AppStrMng.GetString(4773)
        MyForm.ListView1.Columns(4).Text = edsClass.AppStrMng.GetString(8185)
        MyForm.ListView1.Columns(4).Width = 100 'Uyarı Detayı sütun genişliği
        BlockAttributeUpdater.FillListView(MyForm)

    End Sub

End Class
End Namespace
