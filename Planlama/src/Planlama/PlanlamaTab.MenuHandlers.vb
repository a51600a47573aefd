' Handles the planning tab's map setup and menu commands by driving the active document and main
' form through late-bound calls, with member names taken from Localization.UiStrings. wgs84_ayar
' sets the document's coordinate settings, turns the map on and positions it. Most click handlers
' walk every layer's handle collection to gather selected entities, pass them to measurement or
' route code, and then open a dialog or repeat the same mx/mY/my call sequence on the active
' document. State is shared through classplanlama, PlanningState and DocumentHost, so each handler
' acts on whichever document is active when it runs.
Imports ObjLib
Imports App.Symbols
Imports Microsoft.VisualBasic.CompilerServices

Namespace Planlama
Partial Public Class PlanlamaTab
    Inherits System.Windows.Forms.Form

#Region "Metodlar"
    ''' <summary>
    ''' Runs a fixed setup sequence: combo index 1, the value 4326 on the document's Dd property,
    ''' zeroes on buP and bup, and three settings on a nested object. It then hands the map button
    ''' to the bu object, moves the map to a fixed position and redraws. The whole body is inside
    ''' one Try with an empty Catch, so a failure at any step leaves the remaining steps unrun and
    ''' shows no message.
    ''' </summary>
    Public Sub wgs84_ayar()
        Try
            TooLComboCoordinat.SelectedIndex = 1
            ' This is the same Dd property that OpenVeriImport reads, where zero means it has not
            ' been set and a nonzero value becomes the import form's CizimalaniEpsg.
            CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.Dd(), CallType.Let, 4326)
            CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.buP(), CallType.Let, 0)
            CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.bup(), CallType.Let, 0)
            CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.bT(), CallType.Get), Localization.UiStrings.bt(), CallType.Get), Localization.UiStrings.bU(), CallType.Let, True)
            CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.bT(), CallType.Get), Localization.UiStrings.bt(), CallType.Get), Localization.UiStrings.bUY(), CallType.Let, True)
            CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.bT(), CallType.Get), Localization.UiStrings.bt(), CallType.Get), Localization.UiStrings.bUx(), CallType.Let, 2)
            ' The button text changes only when it equals Bx(). Any other text is passed on to bV
            ' unchanged.
            If ToolButtonHarita.Text = Localization.UiStrings.Bx() Then
                ToolButtonHarita.Text = Localization.UiStrings.buX()
            End If
            Dim haritaYonetici = CallByName(DocumentHost.ActiveMainform1, Localization.UiStrings.bu(), CallType.Get)
            Dim butonArgs() As Object = {ToolButtonHarita.Text, classplanlama.islemyapma}
            Dim butonCopyBack() As Boolean = {True, True}
            ' LateCall passes the button text and classplanlama.islemyapma as possibly ByRef
            ' arguments. On return, each copy-back flag is True only if the target wrote that
            ' argument back, and the two If blocks below copy those values into the button and the
            ' shared flag.
            NewLateBinding.LateCall(haritaYonetici, Nothing, Localization.UiStrings.bV(), butonArgs, Nothing, Nothing, butonCopyBack, True)
            If butonCopyBack(0) Then
                ToolButtonHarita.Text = CStr(butonArgs(0))
            End If
            If butonCopyBack(1) Then
                classplanlama.islemyapma = CBool(butonArgs(1))
            End If
            ToolHaritaCheckButton.Checked = True
            ToolHaritaCheckButton.Enabled = True
            ToolHaritaCheckButton.Image = ResourceAccessor.Image012()
            Dim aktifharita = CallByName(DocumentHost.ActiveMainform1, Localization.UiStrings.bu(), CallType.Get)
            Dim X1 As Long
            Dim Y1 As Long
            ' The two numeric literals go in by value, with copy-back off. The current arn value
            ' and X1/Y1 go in with copy-back on, so arN can fill them.
            Dim konumArgs() As Object = {37.777697, 29.023601, CallByName(aktifharita, Localization.UiStrings.arn(), CallType.Get), X1, Y1}
            Dim konumCopyBack() As Boolean = {False, False, True, True, True}
            NewLateBinding.LateCall(aktifharita, Nothing, Localization.UiStrings.arN(), konumArgs, Nothing, Nothing, konumCopyBack, True)
            ' arn is a property, not a variable, so a value written back has to be assigned
            ' through a late-bound Let. Without that, the update would be lost.
            If konumCopyBack(2) Then
                CallByName(aktifharita, Localization.UiStrings.arn(), CallType.Let, konumArgs(2))
            End If
            If konumCopyBack(3) Then
                X1 = CLng(konumArgs(3))
            End If
            If konumCopyBack(4) Then
                Y1 = CLng(konumArgs(4))
            End If


            ' X1 and Y1 start at 0. If arN does not write them back, aro receives -256. If it
            ' returns Y1 = 1000, aro receives 744.
            CallByName(aktifharita, Localization.UiStrings.arO(), CallType.Let, X1)
            CallByName(aktifharita, Localization.UiStrings.aro(), CallType.Let, Y1 - 256)

            CallByName(aktifharita, Localization.UiStrings.buR(), CallType.Method)
            ' This mx(False), mY, my sequence also ends ResetDrawingState and AddPointsToRoute,
            ' where it follows each batch of document changes.
            CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.mx(), CallType.Method, False)
            CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.mY(), CallType.Method)
            CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.my(), CallType.Method)
            CallByName(CallByName(DocumentHost.ActiveMainform1, Localization.UiStrings.bu(), CallType.Get), Localization.UiStrings.Ca(), CallType.Method)
            CallByName(CallByName(DocumentHost.ActiveMainform1, Localization.UiStrings.bu(), CallType.Get), Localization.UiStrings.buR(), CallType.Method)
            CallByName(CallByName(DocumentHost.ActiveMainform1, Localization.UiStrings.bu(), CallType.Get), Localization.UiStrings.arP(), CallType.Method)
        Catch ex As Exception

        End Try
    End Sub

#End Region
#Region "EventHandlerlar"

    ''' <summary>
    ''' Collects the IntPtr handles of selected entities from every layer whose upper-cased name
    ''' does not contain gn(). It then prices them and opens the measurement form modally.
    ''' </summary>
    Private Sub HandleMetrajClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedObjectsMenuItem.Click
        Dim layerEntList As New List(Of IntPtr)
        For Each layer As Layers In CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.cZ(), CallType.Get), Localization.UiStrings.cz(), CallType.Get), Localization.UiStrings.DA(), CallType.Get)
            If layer.Name.ToUpper.Contains(Localization.UiStrings.gn()) Then
                Continue For
            End If
            For Each ent In layer.CollectionEntities
                Dim gch As System.Runtime.InteropServices.GCHandle
                ' Layer collections store GCHandle pointers rather than objects. FromIntPtr
                ' recovers the handle, and Target gives back the Entity it pins.
                gch = System.Runtime.InteropServices.GCHandle.FromIntPtr(ent)
                Dim entity2 = CType(gch.Target, Entity)
                If entity2.Selected And entity2 IsNot Nothing Then
                    layerEntList.Add(ent)
                End If
            Next
        Next

        ' Clearing first means ItemsByCode holds only this run's result under the gq() key.
        PlanningState.ItemsByCode.Clear()
        EntityExporter.ApplyUnitPrices(layerEntList)
        ' The object stored here is whatever PlanningState.MeasurementItems holds after
        ' ApplyUnitPrices. The Add must come before the field is set to Nothing, because only the
        ' reference stored under gq() keeps that object for the form.
        PlanningState.ItemsByCode.Add(Localization.UiStrings.gq(), PlanningState.MeasurementItems)
        PlanningState.MeasurementItems = Nothing
        layerEntList.Clear()
        layerEntList = Nothing
        Dim formumetraj As New PlanlamaMetraj
        formumetraj.ShowDialog()
    End Sub

    ''' <summary>
    ''' The project folders: opens the project folder window, docked in the main window.
    ''' </summary>
    Private Sub OpenProjectFolders(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FoldersMenuItem.Click
        ' A new classplanlama instance is created for each click.
        Call (New classplanlama).PlanlamaProjeBaslat()
    End Sub

    ''' <summary>
    ''' The toolbar button and the menu item share this handler, and both call MetrajYapKomut with
    ''' False.
    ''' </summary>
    Private Sub RunMetrajCommand(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click, AllMenuItem.Click
        classplanlama.MetrajYapKomut(False)
    End Sub

    ''' <summary>
    ''' Hands the current screen cursor position to bux on the fR object. If the call writes the
    ''' point back, the mouse cursor jumps to the returned position.
    ''' </summary>
    Private Sub SyncCursorPosition(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchOnMapMenuItem.Click
        Dim bilgiMenu = CallByName(DocumentHost.ActiveMainform1, Localization.UiStrings.fR(), CallType.Get)
        Dim imlecArgs() As Object = {System.Windows.Forms.Cursor.Position}
        Dim imlecCopyBack() As Boolean = {True}
        NewLateBinding.LateCall(bilgiMenu, Nothing, Localization.UiStrings.bux(), imlecArgs, Nothing, Nothing, imlecCopyBack, True)
        If imlecCopyBack(0) Then
            System.Windows.Forms.Cursor.Position = CType(imlecArgs(0), System.Drawing.Point)
        End If
    End Sub

    ''' <summary>
    ''' Calls layerleriekle, calls are with arF, and then sets gP and arG to the same
    ''' EntityType.Yama value plus arf to True. ActivateLineLayer repeats this exactly, using
    ''' EntityType.Yarma.
    ''' </summary>
    Private Sub ActivatePointLayer(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripOlcu.Click
        classplanlama.layerleriekle()
        CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.are(), CallType.Method, Localization.UiStrings.arF())
        CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.gP(), CallType.Let, EntityType.Yama)
        CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.arf(), CallType.Let, True)
        CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.arG(), CallType.Let, EntityType.Yama)
    End Sub

    Private Sub ActivateLineLayer(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripAlan.Click
        classplanlama.layerleriekle()
        CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.are(), CallType.Method, Localization.UiStrings.arF())
        CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.gP(), CallType.Let, EntityType.Yarma)
        CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.arf(), CallType.Let, True)
        CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.arG(), CallType.Let, EntityType.Yarma)
    End Sub

    ''' <summary>
    ''' Any exception from classplanlama.refresh is caught and ignored, so the menu item does
    ''' nothing visible on failure.
    ''' </summary>
    Private Sub RefreshPlan(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem15.Click
        Try
            classplanlama.refresh()
        Catch ex As Exception

        End Try

    End Sub


    Private Sub OpenVeriImport(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NcnNoktaMenuItem.Click
        classplanlama.layerleriekle()
        ' The import form needs a nonzero Dd value. When it is zero, the message is shown and no
        ' form is created.
        If CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.Dd(), CallType.Get) = 0 Then
            MsgBox(Localization.UiStrings.buu())
            Exit Sub
        End If
        Dim frmveri As New VeriimportForm

        ' The form receives the document's Dd value before it opens, and ShowDialog blocks until
        ' the user closes it.
        frmveri.CizimalaniEpsg = CInt(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.Dd(), CallType.Get))
        frmveri.StartPosition = FormStartPosition.CenterScreen
        frmveri.Text = Localization.UiStrings.buY()
        frmveri.ButtonAcSakla.Image = ResourceAccessor.Image111()
        frmveri.ButtonAcSakla.Text = Localization.UiStrings.buv()
        frmveri.ShowDialog()
    End Sub

    ''' <summary>
    ''' Calls buy on the gF object and then runs the document's mx(False), mY, my sequence, the same
    ''' calls that end wgs84_ayar and AddPointsToRoute.
    ''' </summary>
    Private Sub ResetDrawingState(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CallByName(CallByName(DocumentHost.ActiveMainform1, Localization.UiStrings.gF(), CallType.Get), Localization.UiStrings.buy(), CallType.Method)
        CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.mx(), CallType.Method, False)
        CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.mY(), CallType.Method)
        CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.my(), CallType.Method)
    End Sub

    ''' <summary>
    ''' Calls are with arF and sets buZ to EntityType.Guzergah2. It then creates the ED() layer if
    ''' DE reports it missing and makes that layer active.
    ''' </summary>
    Private Sub ActivateZoneLayer(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuzergahMenuItem.Click
        CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.are(), CallType.Method, Localization.UiStrings.arF())
        CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.buZ(), CallType.Let, EntityType.Guzergah2)
        If CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.cZ(), CallType.Get), Localization.UiStrings.cz(), CallType.Get), Localization.UiStrings.DE(), CallType.Get, Localization.UiStrings.ED()) = False Then
            ' The new layer gets AciColor(1, 1, 0), line weight w70 and the result of DI(1) from
            ' the document. AddPointsToRoute creates the layer the same way.
            classplanlama.addLayer(Localization.UiStrings.ED(), New AciColor(1, 1, 0), LineWeight.w70, CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.DI(), CallType.Get, 1))
        End If
        aktiflayeryap(Localization.UiStrings.ED())
    End Sub

    ''' <summary>
    ''' Calls are with arF and assigns ZeminSembolTip.KatmanKakizindan to the same buZ property that
    ''' ActivateZoneLayer sets with an EntityType value.
    ''' </summary>
    Private Sub ActivateZoneSymbol(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YanProfilMenuItem.Click
        CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.are(), CallType.Method, Localization.UiStrings.arF())
        CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.buZ(), CallType.Let, ZeminSembolTip.KatmanKakizindan)
    End Sub

    ''' <summary>
    ''' Adds each selected point entity to the route, using the first selected route polyline found.
    ''' It works only when the document's buz collection is non-empty and its first MapGuzergah
    ''' already has point IDs.
    ''' </summary>
    Private Sub AddPointsToRoute(ByVal sender As Object, ByVal e As EventArgs) Handles AutoPointMenuItem.Click

        Application.UseWaitCursor = True
        Dim aktifharita = CallByName(DocumentHost.ActiveMainform1, Localization.UiStrings.fq(), CallType.Get)
        If CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.cZ(), CallType.Get), Localization.UiStrings.cz(), CallType.Get), Localization.UiStrings.DE(), CallType.Get, Localization.UiStrings.ED()) = False Then
            classplanlama.addLayer(Localization.UiStrings.ED(), New AciColor(1, 1, 0), LineWeight.w70, CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.DI(), CallType.Get, 1))
        End If
        Dim activeguzergah1 As MapGuzergah
        Dim pointList As List(Of PointEnt)

        Dim polycizginesi As PolyLineObj
        If DocumentHost.ActiveDoc1 IsNot Nothing Then
            Dim aktifAnaForm = CallByName(DocumentHost.ActiveMainform1, Localization.UiStrings.fR(), CallType.Get)
            activeguzergah1 = Nothing
            ' Only item 0 of the buz collection is used. If the count is zero, activeguzergah1
            ' stays Nothing and the whole scan below is skipped.
            If CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.buz(), CallType.Get), Localization.UiStrings.Pw(), CallType.Get) > 0 Then
                activeguzergah1 = CType(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.buz(), CallType.Get, 0), MapGuzergah)
                If activeguzergah1.myPtIDs.Count = 0 Then
                    MsgBox(Localization.UiStrings.bVA())
                    ' The wait cursor is reset here because Exit Sub skips the reset at the end of
                    ' the method.
                    Application.UseWaitCursor = False
                    Exit Sub
                End If
            End If
            Dim layerlist = CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.cZ(), CallType.Get), Localization.UiStrings.bt(), CallType.Get), Localization.UiStrings.GZ(), CallType.Get)

            pointList = New List(Of PointEnt)
            If activeguzergah1 IsNot Nothing Then
                polycizginesi = Nothing
                For Each layer As Layers In CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.cZ(), CallType.Get), Localization.UiStrings.cz(), CallType.Get), Localization.UiStrings.DA(), CallType.Get)
                    For Each ent In layer.CollectionEntities
                        Dim gch As System.Runtime.InteropServices.GCHandle
                        gch = System.Runtime.InteropServices.GCHandle.FromIntPtr(ent)
                        Dim entity2 = CType(gch.Target, Entity)
                        Select Case entity2.Type
                            Case EntityType.Point
                                Dim kesitnoktasi As PointEnt = CType(entity2, PointEnt)
                                If entity2.Selected Then
                                    pointList.Add(kesitnoktasi)
                                End If
                            Case EntityType.Polyline
                                ' Only the first selected polyline whose TypeAlt is Guzergah or
                                ' Guzergah2 is kept. Later matches are ignored because
                                ' polycizginesi is no longer Nothing.
                                If polycizginesi Is Nothing Then
                                    If entity2.TypeAlt = ZeminSembolTip.Guzergah Or entity2.TypeAlt = ZeminSembolTip.Guzergah2 Then

                                        Dim polykesiti As PolyLineObj = CType(entity2, PolyLineObj)
                                        If entity2.Selected Then
                                            polycizginesi = polykesiti
                                        End If
                                    End If
                                End If
                        End Select

                    Next
                Next
                ' Labelling runs before any point is added. After that, points are inserted in the
                ' order the layer walk found them, which is layer order and then collection order.
                secilinoktalara_etiket_ekle()
                For Each pt In pointList
                    guzergaha_yeni_pt_ekle(polycizginesi, pt)
                Next
                Application.UseWaitCursor = False
                CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.bVa(), CallType.Get), Localization.UiStrings.amz(), CallType.Method)

                CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.mx(), CallType.Method, False)
                CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.mY(), CallType.Method)
                CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.my(), CallType.Method)
                ' The redraw calls run only after a route was processed. Every path reaching the
                ' end of the method, including a missing document or an empty buz collection,
                ' still clears the wait cursor.
                CallByName(aktifharita, Localization.UiStrings.bVB(), CallType.Method)
            End If
        End If
        Application.UseWaitCursor = False
    End Sub

#End Region
End Class
End Namespace
