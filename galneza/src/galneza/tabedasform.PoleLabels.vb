' Event handlers on a partial form that act on entities of the active document, always skipping
' hidden or frozen layers. Entities are held as IntPtr values and turned back into objects through
' GCHandle.FromIntPtr each time they are used. The two labelling handlers use the same three
' passes: collect selected entities of one subtype, mark those that already have a matching label
' text, then add labels to the rest and redraw. Other handlers number pole blocks, set button
' states when the tab is entered, refresh attributes, gate an action behind a demo check, and open
' helper forms.
Imports System.Runtime.InteropServices
Imports ObjLib

Namespace galneza
Partial Public Class tabedasform
    Inherits Form

    ''' <summary>
    ''' Adds pole labels to selected EdsHatlariType polylines that have no matching label yet, then
    ''' redraws the document.
    ''' </summary>
    Private Sub ApplyPolyLineLabels(am As Object, an As EventArgs) Handles ButtonNine.Click


        ObjLib.ActiveDocumentHost.ActiveMainform1.AppActivate()

        Dim edsentList As New List(Of IntPtr)

        For Each _kadastroLayer As ObjLib.Layers In ObjLib.ActiveDocumentHost.ActiveDoc1.layers.SortLayer
            ' Not IsVisible Or isFrozen skips a layer that is hidden, frozen, or both.
            If Not _kadastroLayer.IsVisible Or _kadastroLayer.isFrozen Then Continue For


            For Each entPtr As IntPtr In _kadastroLayer.CollectionEntities

                ' Each IntPtr in CollectionEntities is a GCHandle pointer, and its Target is the
                ' managed entity.
                Dim h As GCHandle = GCHandle.FromIntPtr(entPtr)
                Dim lent As ObjLib.Entity = h.Target


                ' Only selected entities count, and only polylines whose TypeAlt is
                ' EdsHatlariType.
                If lent.Selected Then
                    Select Case lent.Type
                        Case Is = Entity.Types.PolyLineType


                            If lent.TypeAlt = Entity.alTypes.EdsHatlariType Then
                                edsentList.Add(entPtr)


                            End If


                    End Select
                End If
            Next
        Next


        ' Collects the lines already labelled, which the final pass skips.
        Dim edsentListUyar As New List(Of IntPtr)


        'ilgili hatların bir derecesinin etiket olup olmadığı sorgulaması
        For Each tmpent In edsentList

            Dim h As GCHandle = GCHandle.FromIntPtr(tmpent)
            Dim ent As ObjLib.PolyLineObj = h.Target


            ' A line with no attributes or no id attribute is never marked here, so the final pass
            ' still adds labels to it.
            If ent.Attributes Is Nothing Then Continue For
            If Not ent.Attributes.ContainsKey(frmOzellik.GetIdName) Then Continue For

            Dim SelectedObjId As Long = ent.Attributes(frmOzellik.GetIdName).DefaultValue 'hat id'si

            Dim etikets As New ArrayList

            For Each _kadastroLayer As ObjLib.Layers In ObjLib.ActiveDocumentHost.ActiveDoc1.layers.SortLayer
                If Not _kadastroLayer.IsVisible Or _kadastroLayer.isFrozen Then Continue For


                For Each entPtr As IntPtr In _kadastroLayer.CollectionEntities

                    Dim h2 As GCHandle = GCHandle.FromIntPtr(entPtr)
                    Dim lent As ObjLib.Entity = h2.Target


                    Select Case lent.Type
                        Case Is = Entity.Types.TextType


                            If lent.TypeAlt = Entity.alTypes.EtiketType Then

                                Dim tent = DirectCast(lent, ObjLib.TextObj)


                                ' The label text needs at least three "|"-separated fields: object
                                ' name, command and id. For a text with fields X|AG|42, cmd is AG
                                ' and idobj is 42.
                                If Not tent.textStr.Contains(edsconst.etiket_str) Then Continue For

                                Dim cmd As String = tent.textStr.Split("|")(1)
                                Dim objname As String = tent.textStr.Split("|")(0)
                                Dim idobj As Long = tent.textStr.Split("|")(2)

                                If idobj = SelectedObjId Then


                                    ' Only these six command codes count as an existing label. A
                                    ' label with any other code leaves the line unmarked.
                                    If cmd = "AG" OrElse cmd = "OG" OrElse cmd = "YG" OrElse cmd = "KM" OrElse
                                        cmd = "GS" OrElse cmd = "BA" Then
                                        ' This check keeps each line in the list once, even when
                                        ' several labels match it. Continue For moves on to the
                                        ' next entity.
                                        If edsentListUyar.Contains(tmpent) Then Continue For
                                        edsentListUyar.Add(tmpent)
                                    Else
                                        Continue For
                                    End If

                                End If
                            End If


                    End Select
                Next
            Next
        Next

        'geri kalanlar İÇin yani eski kaydedilmiş kesitler isaal vb. için
        For Each tmpent In edsentList

            Dim h As GCHandle = GCHandle.FromIntPtr(tmpent)
            Dim lent As ObjLib.PolyLineObj = h.Target

            If edsentListUyar.Contains(tmpent) Then Continue For

            ' The polyline is passed to its own direk_etiket_ekle and then refreshed with
            ' direk_etiket_guncelle. The block handler calls only the first.
            lent.direk_etiket_ekle(lent)
            lent.direk_etiket_guncelle()

        Next


        edsentListUyar = Nothing
        edsentList = Nothing
        ' Each handler that changes entities ends with ReDraw(False), Regen and ReDrawEnd in this
        ' order.
        ObjLib.ActiveDocumentHost.ActiveDoc1.ReDraw(False)
        ObjLib.ActiveDocumentHost.ActiveDoc1.Regen()
        ObjLib.ActiveDocumentHost.ActiveDoc1.ReDrawEnd()

    End Sub


    ''' <summary>
    ''' Same three passes as the polyline handler, but for selected EdsBlokType blocks. A label
    ''' matches when its Uniqid equals the block's id attribute and its EtiketTipi is Isik, Kesit or
    ''' TrafoSehpa.
    ''' </summary>
    Private Sub UpdateBlockLabels(am As Object, an As EventArgs) Handles ButtonTen.Click


        ObjLib.ActiveDocumentHost.ActiveMainform1.AppActivate()


        Dim edsentList As New List(Of IntPtr)

        For Each _edsLayer As ObjLib.Layers In ObjLib.ActiveDocumentHost.ActiveDoc1.layers.SortLayer
            If Not _edsLayer.IsVisible Or _edsLayer.isFrozen Then Continue For

            For Each entPtr As IntPtr In _edsLayer.CollectionEntities

                Dim h As GCHandle = GCHandle.FromIntPtr(entPtr)
                Dim lent As ObjLib.Entity = h.Target


                If lent.Selected Then
                    Select Case lent.Type
                        Case Is = Entity.Types.BlockType


                            If lent.TypeAlt = Entity.alTypes.EdsBlokType Then
                                edsentList.Add(entPtr)


                            End If


                    End Select
                End If
            Next
        Next


        Dim edsentListUyar As New List(Of IntPtr)


        For Each tmpent In edsentList

            Dim h As GCHandle = GCHandle.FromIntPtr(tmpent)
            Dim ent As ObjLib.BlockInsert = h.Target

            If ent.Attributes Is Nothing Then Continue For
            If Not ent.Attributes.ContainsKey(frmOzellik.GetIdName) Then Continue For

            Dim SelectedObjId As Long = ent.Attributes(frmOzellik.GetIdName).DefaultValue

            Dim etikets As New ArrayList

            For Each _kadastroLayer As ObjLib.Layers In ObjLib.ActiveDocumentHost.ActiveDoc1.layers.SortLayer
                If Not _kadastroLayer.IsVisible Or _kadastroLayer.isFrozen Then Continue For


                For Each entPtr As IntPtr In _kadastroLayer.CollectionEntities

                    Dim h2 As GCHandle = GCHandle.FromIntPtr(entPtr)
                    Dim lent As ObjLib.Entity = h2.Target


                    Select Case lent.Type
                        Case Is = Entity.Types.TextType


                            If lent.TypeAlt = Entity.alTypes.EtiketType Then

                                Dim tent = DirectCast(lent, ObjLib.TextObj)


                                If Not tent.textStr.Contains(edsconst.etiket_str) Then Continue For

                                ' Uniqid is converted with CLng before it is compared with the id
                                ' read from the block's attributes.
                                If CLng(tent.Uniqid) = SelectedObjId Then


                                    Dim ih = ent.Origin

                                    Dim ihy = New ObjLib.Vector(1, 0, 0)


                                    Dim tip = tent.EtiketTipi


                                    ' The empty Then branch lets the three accepted label types
                                    ' fall through to the marking below. Any other type moves on
                                    ' to the next entity.
                                    If tip = ObjLib.EtiketType.Isik OrElse
                                        tip = ObjLib.EtiketType.Kesit OrElse tip = ObjLib.EtiketType.TrafoSehpa Then


                                    Else
                                        Continue For
                                    End If


                                    If edsentListUyar.Contains(tmpent) Then Continue For
                                    edsentListUyar.Add(tmpent)
                                End If
                            End If


                    End Select
                Next
            Next
        Next

        For Each tmpent In edsentList

            Dim h As GCHandle = GCHandle.FromIntPtr(tmpent)
            Dim lent As ObjLib.BlockInsert = h.Target


            If edsentListUyar.Contains(tmpent) Then Continue For

            ' Only direk_etiket_ekle is called for blocks. There is no update call after it.
            lent.direk_etiket_ekle(lent)


        Next


        edsentList = Nothing
        edsentListUyar = Nothing

        ObjLib.ActiveDocumentHost.ActiveDoc1.ReDraw(False)
        ObjLib.ActiveDocumentHost.ActiveDoc1.Regen()
        ObjLib.ActiveDocumentHost.ActiveDoc1.ReDrawEnd()

    End Sub


    ''' <summary>
    ''' Numbers every EdsBlokType block that has a No attribute, whether or not it is selected. The
    ''' order follows SortLayer, then each layer's entity order.
    ''' </summary>
    Private Sub NumberBlockAttributes(am As Object, an As EventArgs) Handles ButtonSix.Click

        Dim x = 1

        For Each _edsLayer As ObjLib.Layers In ObjLib.ActiveDocumentHost.ActiveDoc1.layers.SortLayer
            If Not _edsLayer.IsVisible Or _edsLayer.isFrozen Then Continue For

            For Each entPtr As IntPtr In _edsLayer.CollectionEntities

                Dim h As GCHandle = GCHandle.FromIntPtr(entPtr)
                Dim lent As ObjLib.Entity = h.Target


                Select Case lent.Type
                    Case Is = Entity.Types.BlockType

                        If lent.TypeAlt = Entity.alTypes.EdsBlokType Then
                            Dim direk = DirectCast(lent, ObjLib.BlockInsert)

                            With direk
                                If .Attributes.ContainsKey(No) Then
                                    ' The entry is read, changed and stored back, so the
                                    ' dictionary holds the new value whatever kind of value the
                                    ' entry is.
                                    Dim AtStruct = .Attributes(No)
                                    ' x grows only for blocks that have No, so the numbers have no
                                    ' gaps. For three blocks where the middle one lacks No, the
                                    ' others get D1 and D2.
                                    AtStruct.DefaultValue = "D" & x
                                    x += 1
                                    .Attributes(No) = AtStruct

                                    ' Each renumbered block updates its bounding box and
                                    ' regenerates on its own.
                                    .BBoxupdate()
                                    .regen()
                                End If
                            End With
                        End If
                End Select
            Next
        Next


        ' After numbering, FormTopluIslem opens modelessly, owned by the main form.
        Dim frm = New FormTopluIslem

        frm.Show(ObjLib.ActiveDocumentHost.ActiveMainform1)


    End Sub

    ''' <summary>
    ''' On tab entry, the labelling and metraj controls are disabled first and enabled again only
    ''' when the conditions below hold.
    ''' </summary>
    Private Sub UpdateButtonStates(am As Object, an As EventArgs) Handles EdsTabPage.Enter

        ButtonNine.Enabled = False
        ButtonTen.Enabled = False
        ToolStripEdsMetraj.Enabled = False


        Dim edsvar = False
        For Each _edsLayer As ObjLib.Layers In ObjLib.ActiveDocumentHost.ActiveDoc1.layers.SortLayer
            ' Some layer whose name contains EdsKatmanAdi must have at least one entity. The first
            ' such layer ends the search.
            If _edsLayer.Name.Contains(EdsKatmanAdi) AndAlso _edsLayer.CollectionEntities.Count > 0 Then
                edsvar = True
                Exit For
            End If
        Next

        ' The button text is compared before it is reset below, so this check sees the text left
        ' there earlier. ErrorButton is only ever enabled in this handler.
        If edsvar = True And CheckFacilityStatusButton.Text = TB_IslemType Then
            ButtonNine.Enabled = True
            ButtonTen.Enabled = True
            ErrorButton.Enabled = True
            ToolStripEdsMetraj.Enabled = True
        End If

        ' UL = 0 selects ED_IslemType, and any other value selects TB_IslemType.
        If ObjLib.ActiveDocumentHost.ActiveMainform1.UL = 0 Then

            CheckFacilityStatusButton.Text = ED_IslemType
        Else

            CheckFacilityStatusButton.Text = TB_IslemType
        End If

    End Sub

    ''' <summary>
    ''' Syncs block attributes, then runs the usual redraw sequence so the changes show.
    ''' </summary>
    Private Sub RefreshDocument(am As Object, an As EventArgs) Handles ButtonOne.Click


        App.Drawing.BlockAttributeUpdater.SyncLoadAttributes()
        ObjLib.ActiveDocumentHost.ActiveDoc1.ReDraw(False)
        ObjLib.ActiveDocumentHost.ActiveDoc1.Regen()
        ObjLib.ActiveDocumentHost.ActiveDoc1.ReDrawEnd()


    End Sub


    Private Sub RunIfLicensed(am As Object, an As EventArgs) Handles ButtonEleven.Click
        ' In demo mode, the message is shown and EdeSonucGonder is never called.
        If ObjLib.ActiveDocumentHost.ActiveMainform1.IsDemo Then
            DemoMessage()
            Exit Sub
        End If

        ObjLib.ActiveDocumentHost.ActiveMainform1.EdeSonucGonder(False)

    End Sub

    ''' <summary>
    ''' Builds the demo notice. It starts with aLL1, adds each "|"-separated piece of the DemoDict
    ''' string followed by DemoDictCont, and ends with the DemoDictBitis string. For a source string
    ''' a|b, the text is aLL1, a, DemoDictCont, b, DemoDictCont, then the ending.
    ''' </summary>
    Sub DemoMessage()

        Dim strs = ObjLib.ActiveDocumentHost.GetStr(DemoDict).Split("|")
        Dim etiket = aLL1
        For ix = 0 To strs.Count - 1

            etiket &= strs(ix) & DemoDictCont
        Next
        etiket &= ObjLib.ActiveDocumentHost.GetStr(DemoDictBitis)
        MsgBox(etiket, MsgBoxStyle.OkOnly, DemoDictBasslik)


    End Sub

    ''' <summary>
    ''' Sets up a PoleVoltageForm for numbering: the voltage, Excel and low-voltage exit controls
    ''' are hidden, and the numbering button and group are shown. The form opens modelessly, titled
    ''' edsNo.
    ''' </summary>
    Private Sub OpenEdasForm2(am As Object, an As EventArgs) Handles ButtonSixteen.Click

        Dim mainForm = New PoleVoltageForm()
        mainForm.ButtonGerilim.Visible = False


        mainForm.ButtonNumaralandirma.Visible = True
        mainForm.VoltageExcelButton.Visible = False
        mainForm.NumberGroup.Visible = True
        mainForm.TrLowVoltageExitCheck.Visible = False


        mainForm.Text = edsNo
        mainForm.Show(ObjLib.ActiveDocumentHost.ActiveMainform1)
    End Sub

    Private Sub RunDirectNoUpdate(am As Object, an As EventArgs) Handles ExistingPoleTraverseListMenu.Click


        ' direk_no_guncelle is False before "Old1" distribution blocks are collected.
        direk_no_guncelle = False
        App.Drawing.NetworkPlanner.CollectDistributionBlocks("Old1")


        ' Setting the flag again means the export runs with it False, even if the collect step
        ' changed it.
        direk_no_guncelle = False


        App.Drawing.AngleDimensionTools.ExportBlockLabels()


    End Sub

End Class
End Namespace
