' Places the drawing in a projected coordinate system chosen in a picker dialog, switches grid
' modes, and opens the point import dialog under several titles. konumayarla converts the picked
' values and moves the cursor to the result. It then turns on the online map and shifts every
' entity on visible, unfrozen layers so the drawing follows the cursor move. The import handlers
' share one pattern: add layers, require a nonzero EPSG code on the active document, then show
' VeriimportForm modally. Most handlers end with the same ZoomExtends, ActiveMap, activLayer
' refresh.
Imports ObjLib
Imports App.Symbols

Namespace Planlama
Partial Public Class PlanlamaTab
    Inherits Form

    ''' <summary>
    ''' Inputs come from CableTools after the dialog closes; a SelectedNominal of 0 only shows a
    ''' message and leaves the document untouched.
    ''' </summary>
    Public Sub konumayarla()

        CableTools.ShowPickerDialog()

        If CableTools.SelectedNominal = 0 Then
            MsgBox(Coordapp)
        Else
            Dim Coordx As Integer

            Dim CoordinateSystemIndex As Integer

            Dim SourceCoordinateSystemEpsg As Integer
            Dim TargetCoordinateSystemEpsg As Integer

            Dim SourcePointArray() As Double
            Dim TargetPointArray() As Double

            Dim SourceZArray() As Double

            If CableTools.SelectedNominal <> 0 Then

                ' Int applies to the difference before "/", so the division yields a Double that
                ' is rounded on assignment; SelectedNominal 33 gives 6 + 6/3 = 8, and 27 gives 6.
                TooLComboCoordinat.SelectedIndex = 6 + Int(CableTools.SelectedNominal - 27) / 3

                SourceCoordinateSystemEpsg = 4326
                ' The target EPSG code steps exactly like the combo index, one code per three
                ' units above 27, so 33 yields 5255 and the combo stays aligned with the code.
                TargetCoordinateSystemEpsg = 5253 + Int(CableTools.SelectedNominal - 27) / 3

                Coordx = CableTools.SelectedNominal
                CoordinateSystemIndex = 42 - CableTools.SelectedIndex
                ' The point handed to ConvertCoord is the picked nominal and 42 minus
                ' SelectedIndex, with a one-element Z array allocated beside it.
                SourcePointArray = {Coordx, CoordinateSystemIndex}

                ReDim SourceZArray(0)

                TargetPointArray = coord_ozel.ConvertCoord(SourceCoordinateSystemEpsg, TargetCoordinateSystemEpsg, SourcePointArray, SourceZArray)

                ' The cursor position before the move is kept so the loop below can shift entities
                ' by old minus new; old (100, 200) and converted (40, 50) move each entity by (60,
                ' 150).
                Dim cursorvector = ActiveDoc1.activeVTab.cursorMove.VectorGet
                ActiveDoc1.activeVTab.cursorMove.VectorGet = New Vector(TargetPointArray(0), TargetPointArray(1), 0)

                ActiveDoc1.iPRJEpsg = TargetCoordinateSystemEpsg
                ActiveDoc1.iPRJZone = CoordinateSystemIndex


                ToolHaritaCheckButton.Enabled = True

                ' onlineharitayap receives the button caption, so the English caption is swapped
                ' for the Turkish one first.
                If ToolButtonHarita.Text = "Online Harita" Then
                    ToolButtonHarita.Text = "Çevrimiçi Harita"
                End If

                ActiveMainform1.haritakontrol.onlineharitayap(ToolButtonHarita.Text, classplanlama.islemyapma)

                ToolHaritaCheckButton.Checked = True
                ToolHaritaCheckButton.Image = ResourceAccessor.Image013()

                ActiveDoc1.activeVTab.vLayers.vbsnapVector = New Vector(87191, -105100, 0)
                ActiveDoc1.activeVTab.vLayers.scaleBase = New Vector(0.04, 0.04, 1)
                ' scaleFactor is set to the same 0.04 as scaleBase.
                scaleFactor = 0.04

                ' Only layers that are visible and not frozen are shifted; hidden or frozen layers
                ' keep their old coordinates. Entities are stored as GCHandle pointers and
                ' resolved back to objects, and regen and BBoxupdate follow each move so geometry
                ' and bounds match.
                For Each alayer1 As Layers In ActiveDoc1.activeVTab.vLayers.CollectionLayerswithOrder

                    If alayer1.IsVisible = True And alayer1.isFrozen = False Then

                        For Each anentHandle As IntPtr In alayer1.CollectionEntities
                            Dim anent As Entity = System.Runtime.InteropServices.GCHandle.FromIntPtr(anentHandle).Target
                            anent.MoveEnd(cursorvector.x - ActiveDoc1.activeVTab.cursorMove.VectorGet.x, cursorvector.y - ActiveDoc1.activeVTab.cursorMove.VectorGet.y, 0)

                            anent.regen()
                            anent.BBoxupdate()

                        Next
                    End If
                Next
                ' The refresh runs after every entity has moved so the extents include the shifted
                ' geometry.
                ActiveDoc1.ZoomExtends(False)
                ActiveDoc1.ActiveMap()
                ActiveDoc1.activLayer()

                ActiveMainform1.haritakontrol.mapcalistir()
                ActiveMainform1.haritakontrol.rehberciz()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Each grid handler sets griddurumu, then raises gridchangeEvent before the refresh, so zoom
    ''' and map see the new grid state.
    ''' </summary>
    Private Sub SwitchToModeZero(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        ActiveDoc1.griddurumu = 0

        ActiveDoc1.gridchangeEvent()

        ActiveDoc1.ZoomExtends(False)
        ActiveDoc1.ActiveMap()
        ActiveDoc1.activLayer()

    End Sub

    Private Sub SwitchToModeOne(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        ActiveDoc1.griddurumu = 1
        ActiveDoc1.gridchangeEvent()

        ActiveDoc1.ZoomExtends(False)
        ActiveDoc1.ActiveMap()
        ActiveDoc1.activLayer()

    End Sub

    Private Sub SwitchToModeTwo(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        ActiveDoc1.griddurumu = 2

        ActiveDoc1.gridchangeEvent()
        ActiveDoc1.ZoomExtends(False)
        ActiveDoc1.ActiveMap()
        ActiveDoc1.activLayer()

    End Sub


    ''' <summary>
    ''' Loads an assembly from the startup folder plus a resource-held file name, creates the
    ''' resource-named type by reflection, and calls senkron then baslat late-bound, so those
    ''' members resolve only at run time. Nothing happens without an active document.
    ''' </summary>
    Private Sub CreateActiveDocument(sender As Object, e As EventArgs)

        If Not ActiveDoc1 Is Nothing Then


            Dim senkronizasyon As New Object

            senkronizasyon = Activator.CreateInstance(System.Reflection.Assembly.LoadFrom(System.Windows.Forms.Application.StartupPath & My.Resources.sen_Class).GetType(My.Resources.Senkronizasyontakim))
            With senkronizasyon
                .senkron(ActiveDoc1, ActiveDoc1.activeVTab.vLayers, ActiveMainform1, ActiveDoc1.designVTab.docTreeView, ActiveDoc1.designVTab.treeviewistatistik)
            End With
            senkronizasyon.baslat()

        End If

    End Sub


    ''' <summary>
    ''' layerleriekle runs before the EPSG check, so layers are added even when velpsgkodu is 0 and
    ''' the dialog is refused. The form is shown modally and disposed once closed.
    ''' </summary>
    Private Sub ShowVeriImportForm(sender As Object, e As EventArgs) Handles ToolStripMenuItem17.Click

        classplanlama.layerleriekle()

        If ActiveDoc1.velpsgkodu = 0 Then
            MsgBox(gamer)
            Return
        End If

        With New VeriimportForm()
            .CizimalaniEpsg = ActiveDoc1.velpsgkodu
            .StartPosition = FormStartPosition.CenterScreen
            .Text = Veriyukle
            .ButtonAcSakla.Image = ResourceAccessor.Image111()
            .ButtonAcSakla.Text = Arasayfayikapatdeigigz

            .ShowDialog()
            .Dispose()
        End With


    End Sub

    Private Sub OnNcnButtonClick(sender As Object, e As EventArgs) Handles NcnMenuItem.Click
        ncnverisial()
    End Sub

    ''' <summary>
    ''' Public so the same import can start outside NcnMenuItem; it differs from ShowVeriImportForm
    ''' only in its literal title.
    ''' </summary>
    Public Sub ncnverisial()
        classplanlama.layerleriekle()

        If ActiveDoc1.velpsgkodu = 0 Then
            MsgBox(gamer)
            Return
        End If

        With New VeriimportForm()

            .CizimalaniEpsg = ActiveDoc1.velpsgkodu
            .StartPosition = FormStartPosition.CenterScreen
            .Text = "Nokta İçeri Al"
            .ButtonAcSakla.Image = ResourceAccessor.Image111()
            .ButtonAcSakla.Text = Arasayfayikapatdeigigz

            .ShowDialog()
            .Dispose()
        End With


    End Sub
    ''' <summary>
    ''' Same flow again, titled with Phimesafetasarla.
    ''' </summary>
    Private Sub ShowVeriImportFormAlt(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click

        classplanlama.layerleriekle()

        If ActiveDoc1.velpsgkodu = 0 Then
            MsgBox(gamer)
            Return
        End If

        With New VeriimportForm()

            .CizimalaniEpsg = ActiveDoc1.velpsgkodu
            .StartPosition = FormStartPosition.CenterScreen
            .Text = Phimesafetasarla
            .ButtonAcSakla.Image = ResourceAccessor.Image111()
            .ButtonAcSakla.Text = Arasayfayikapatdeigigz

            .ShowDialog()
            .Dispose()
        End With


    End Sub
    ''' <summary>
    ''' All three tool buttons show the EntityExporter message only when acikkadastrala is set on
    ''' the main form; otherwise the click does nothing.
    ''' </summary>
    Private Sub OnFirstToolClick(sender As Object, e As EventArgs) Handles ChannelButton.Click

        If ActiveMainform1.acikkadastrala Then
            EntityExporter.ShowInfoMessage()
        End If

    End Sub

    Private Sub OnSecondToolClick(sender As Object, e As EventArgs) Handles DropDownButton1.Click

        If ActiveMainform1.acikkadastrala Then
            EntityExporter.ShowInfoMessage()
        End If

    End Sub

    Private Sub OnThirdToolClick(sender As Object, e As EventArgs) Handles ToolButtonThree.Click

        If ActiveMainform1.acikkadastrala Then
            EntityExporter.ShowInfoMessage()
        End If


    End Sub
End Class
End Namespace
