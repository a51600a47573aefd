' Drives an energy-network form over the active drawing. On load it flags the document as being in
' energy mode and gathers feeder source blocks into a tree. When the form is shown, the network
' analysis fills the tree, the unconnected-transformer list and a text box. Picking a feeder or
' transformer writes the choice into shared edsClass fields and forces the document to rebuild and
' repaint. One button lists transformer-layer blocks, and picking one highlights its paths and may
' recentre the map. Another button resolves branches and layer blocks to transformer and feeder
' IDs and writes rows to MySQL through SorguCalistir.
Imports System.Runtime.InteropServices
Imports App.Drawing
Imports MySql.Data.MySqlClient
Imports ObjLib
Namespace galneza
Public Class EnerjiForm
    ''' <summary>
    ''' One connection is shared by every statement this form writes. SorguCalistir opens and closes
    ''' it around each statement, so it is not held open between rows.
    ''' </summary>
    Public connCBS As New MySqlConnection(parameter.Str_MySql_Connection)

    Private Sub EnerjiForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Set here and cleared in EnerjiForm_Closing, so the flag stays true only while the form
        ' is open.
        ActiveDocumentHost.ActiveDoc1.if_Connect_Enerji = True
        edsClass.ResetNodeHatlar()

        ' CollectSourceBlocks must run before the loop, which reads NetworkPlanner.SourceBlocks.
        ' Each source block becomes one child node labelled STR_FIDER followed by its FIDER_ADI
        ' attribute value.
        NetworkPlanner.CollectSourceBlocks()

        TreeView1.Nodes.Clear()
        Dim rootfider As TreeNode = New TreeNode(aciklama.FIDERLER_Cbs)

        TreeView1.Nodes.Add(rootfider)
        For Each FiderBlokIdi As BlockInsert In NetworkPlanner.SourceBlocks
            Dim iFiderName As Object = FiderBlokIdi.Attributes(Guncel.FIDER_ADI).DefaultValue
            rootfider.Nodes.Add(edsClass.STR_FIDER & iFiderName)

        Next
        ' Restores the last saved choice, defaulting to 2 when nothing was saved.
        ' ComboBuzYuku_SelectedIndexChanged writes the same app, section and key.
        ActiveDocumentHost.ActiveMainform1.MainfrmActive.UretimBirimiComboSelectedIndex = GetSetting(parameter.str_AppName, Guncel.COMBOSELECTINDEX, parameter.str_FormName_UretimBirimi, 2)

        ComboBuzYuku.Text = ActiveDocumentHost.ActiveMainform1.MainfrmActive.UretimBirimiComboSelectedIndex
    End Sub

    Private Sub EnerjiForm_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Undoes what Load and the selection handlers set, so none of these shared values outlives
        ' the form.
        edsClass.SecilenFiderAdi = ""
        ActiveDocumentHost.ActiveDoc1.if_Connect_Enerji = False
        ActiveDocumentHost.iletkenrenklendirmeyap = False
    End Sub

    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect

        ' All four selection fields and the label are cleared first. After this handler at most
        ' one of feeder or transformer is selected, and a node with any other tag leaves nothing
        ' selected.
        edsClass.SecilenFiderAdi = ""
        edsClass.SecilenTrafoAdi = ""
        edsClass.secilenID = ""
        edsClass.SecilenTrafoAdi_noConnect = ""
        Label3.Text = ""
        If e.Node.Tag = edsClass.STR_FIDER Then
            ' Node text is read as "name | id", and the trimmed part before the first '|' is the
            ' name. A transformer node must contain a '|', or reading field 1 throws.
            edsClass.SecilenFiderAdi = e.Node.Text.Split("|")(0).Trim
            Label3.Text = edsClass.SecilenFiderAdi
        ElseIf e.Node.Tag = edsClass.STR_TRAFO Then
            edsClass.SecilenTrafoAdi = e.Node.Text.Split("|")(0).Trim
            edsClass.secilenID = e.Node.Text.Split("|")(1).Trim
            Label3.Text = edsClass.SecilenTrafoAdi
        End If
        ' Refresh order is Updateed(False), then reconstruct, then Invalidate to repaint, so the
        ' drawing reflects the new selection.
        ActiveDocumentHost.ActiveDoc1.Updateed(False)
        ActiveDocumentHost.ActiveDoc1.reconstruct()
        ActiveDocumentHost.ActiveDoc1.Invalidate()
    End Sub

    Private Sub ListBoxNoConnectionTr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBoxNoConnectionTr.SelectedIndexChanged
        ' Entries use the same "name | id" layout. Only the no-connect name and secilenID are set,
        ' and the feeder and transformer fields keep their values.
        edsClass.SecilenTrafoAdi_noConnect = ListBoxNoConnectionTr.Text.Split("|")(0).Trim
        edsClass.secilenID = ListBoxNoConnectionTr.Text.Split("|")(1).Trim
        ActiveDocumentHost.ActiveDoc1.Updateed(False)
        ActiveDocumentHost.ActiveDoc1.reconstruct()
        ActiveDocumentHost.ActiveDoc1.Invalidate()
    End Sub
    Public Sub veriTekHat()
        ' PowerFlowObj is created lazily on first use and reused by later calls.
        If edsClass.PowerFlowObj Is Nothing Then
            edsClass.PowerFlowObj = New PowerAnaliz
        End If
        edsClass.PowerFlowObj.DatatekHatKontrol(7)


    End Sub
    Private Sub OlustarTrListButon(sender As Object, e As EventArgs) Handles Button5.Click
        ' The list and NetworkPlanner.AllBlocks are both rebuilt from scratch, keeping them in
        ' step. ListBox1_SelectedIndexChanged searches AllBlocks, so this button must run before a
        ' pick can recentre the map.
        ListBox1.Items.Clear()

        NetworkPlanner.AllBlocks.Clear()

        For Each layer As Layers In ActiveDocumentHost.ActiveDoc1.Document.Layers.CollectionLayer
            ' The name match here is case-sensitive, whereas Button4_Click_simdi matches
            ' upper-cased names.
            If layer.Name.Contains(aciklama.TRAFO) Then
                For Each blk As IntPtr In layer.CollectionEntities
                    ' CollectionEntities holds GCHandle pointers, and FromIntPtr followed by
                    ' Target gives back the managed entity.
                    Dim x As GCHandle = GCHandle.FromIntPtr(blk)
                    Dim Entity1 As Entity = x.Target
                    If Entity1.Type = EntityType.BlockInsert Then
                        Dim TrIstasyon As BlockInsert = Entity1
                        NetworkPlanner.AllBlocks.Add(TrIstasyon)
                        ' Item text is FIDER_ADI, TRAFO_ID and TR_GUCU joined with the aciklama
                        ' separators. The selection handler later splits this text on '|'.
                        Dim te As String = TrIstasyon.Attributes(Guncel.FIDER_ADI).DefaultValue &
                            aciklama.virguleli & TrIstasyon.Attributes(Guncel.TRAFO_ID).DefaultValue &
                            aciklama.KVAEN & TrIstasyon.Attributes(Guncel.TR_GUCU).DefaultValue
                        ListBox1.Items.Add(te)
                    End If

                Next

            End If
        Next


    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        ' The fourth '|'-separated field is the match key, so an item with fewer than four fields
        ' throws here.
        Dim trIslestirme As String = ListBox1.SelectedItem.ToString.Split("|")(3).Trim

        NetworkPlanner.HighlightPathsByKey(trIslestirme)

        ' Recentring and the redraw below happen only when the document projection is 4326.
        ' Otherwise only the highlight call runs.
        If ActiveDocumentHost.ActiveDoc1.HorizontalProjection = 4326 Then

            For Each tr As BlockInsert In NetworkPlanner.AllBlocks
                If tr.Attributes IsNot Nothing AndAlso tr.Attributes.ContainsKey(Guncel.TRAFO_ID) AndAlso tr.Attributes(Guncel.TRAFO_ID).DefaultValue = trIslestirme Then
                    Dim utm_pkt As Object = ActiveDocumentHost.ActiveMainform1.grs.Beceriler_Tekerlek
                    Dim long1_2 As Object = ActiveDocumentHost.ActiveMainform1.grs.Beceriler_AracDaire
                    Dim ZorSansRadioButton As Object = ActiveDocumentHost.ActiveMainform1.grs.Beceriler_Zor
                    ' Origin X is divided by Beceriler_AracDaire, offset by Beceriler_Tekerlek.X
                    ' and divided by 100000000. For example, X 500 with divisor 5 and offset 100
                    ' gives (100 + 100) / 100000000 = 0.000002. Y follows the same steps with
                    ' Beceriler_Zor and the offset's Y.
                    Dim zone As Object = (tr.Origin.X / long1_2 + utm_pkt.X) / 100000000
                    Dim north As Object = (tr.Origin.Y / ZorSansRadioButton + utm_pkt.Y) / 100000000
                    Dim lat As Long
                    Dim [long] As Long

                    ActiveDocumentHost.ActiveMainform1.grs.GeoCoderToEPSG4326(north, zone, ActiveDocumentHost.ActiveMainform1.grs.ShortAliasTown, lat, [long])

                    ActiveDocumentHost.ActiveMainform1.grs.CenterLat = lat
                    ActiveDocumentHost.ActiveMainform1.grs.CenterLong = [long] - 256
                    ActiveDocumentHost.ActiveMainform1.grs.SetViewCenterAtPoint()
                    ActiveDocumentHost.ActiveMainform1.grs.Zoom()
                    ' Only the first block whose TRAFO_ID matches is used.
                    Exit For
                End If

            Next
            ActiveDocumentHost.ActiveDoc1.Updateed(False)
            ActiveDocumentHost.ActiveDoc1.reconstruct()
            ActiveDocumentHost.ActiveDoc1.Invalidate()
        End If

    End Sub
    Private Sub ListBox1_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

    End Sub

    Private Sub Button4_Click_simdi(sender As Object, e As EventArgs) Handles Button11.Click
        ' These are reset for each item below, so a missing object yields 0 rather than the
        ' previous row's value.
        Dim TrafoIDM As Integer = 0
        Dim FiderIDM As Integer = 0
        Dim enericiL As Integer = 0
        ' Pass 1 turns each branch with a transformer link into one candidate row for
        ' enerji_echadat. The row holds the branch polyline's own TRAFO_ID, the linked transformer
        ' block's TRAFO_ID and the linked feeder polyline's TRAFO_ID.
        For Each itemPower As PlanlamaOgHat In NetworkPlanner.Branches
            If itemPower.TM_ID <> IntPtr.Zero Then
                enericiL = 0
                Dim h As GCHandle = GCHandle.FromIntPtr(itemPower.ID)
                Dim obje As Entity = h.Target
                If obje.Type = EntityType.poliLineObj Then
                    enericiL = CType(obje, PolyLineObj).Attributes(Guncel.TRAFO_ID).DefaultValue
                End If

                TrafoIDM = 0
                h = GCHandle.FromIntPtr(itemPower.TM_ID)
                obje = h.Target
                If obje.Type = EntityType.BlockInsert Then
                    TrafoIDM = CType(obje, BlockInsert).Attributes(Guncel.TRAFO_ID).DefaultValue
                End If

                FiderIDM = 0
                If itemPower.FIDER_ID <> IntPtr.Zero Then
                    h = GCHandle.FromIntPtr(itemPower.FIDER_ID)
                    obje = h.Target
                    If obje.Type = EntityType.poliLineObj Then
                        FiderIDM = CType(obje, PolyLineObj).Attributes(Guncel.TRAFO_ID).DefaultValue
                    End If
                End If

                ' Rows are written only when the transformer ID equals 315087, and every pass
                ' below applies the same filter.
                If TrafoIDM = 315087 Then
                    ' The statement is built as text: the template with strEnerji replaced by the
                    ' table name, then transformer ID, strbogaz, feeder ID, strbogaz, the
                    ' element's own ID and strbogazOne. For IDs 315087, 12 and 40 this appends
                    ' "315087", strbogaz, "12", strbogaz, "40", strbogazOne.
                    Dim Query As String = Str_Enerji_InsertTable.Replace(strEnerji, "enerji_echadat") & TrafoIDM & strbogaz & FiderIDM & strbogaz & enericiL & strbogazOne
                    SorguCalistir(Query)
                End If
            End If
        Next
        ' Pass 2 ties each block on a transformer layer to the branch found within twice
        ' NetworkPlanner.Tolerance of its origin. FindGerminfo on that branch supplies the
        ' transformer and feeder IDs, and blocks with no branch nearby are skipped.
        For Each layer As Layers In ActiveDocumentHost.ActiveDoc1.Document.Layers.CollectionLayer
            If layer.Name.ToUpper.Contains(aciklama.TRAFO) Then

                For Each blk As IntPtr In layer.CollectionEntities

                    Dim x As GCHandle = GCHandle.FromIntPtr(blk)
                    Dim i As Entity = x.Target
                    If i.Type = EntityType.BlockInsert Then
                        Dim blokLamba As BlockInsert = i
                        enericiL = blokLamba.Attributes(Guncel.TRAFO_ID).DefaultValue

                        Dim enericiBul As PlanlamaOgHat

                        enericiBul = PlanningNodeLookup.FindBranchNear(blokLamba.Origin, NetworkPlanner.Tolerance * 2)
                        If enericiBul Is Nothing Then Continue For
                        Dim knt As Vector
                        knt = FindGerminfo(enericiBul)


                        TrafoIDM = knt.X
                        FiderIDM = knt.Y
                        If TrafoIDM = 315087 Then

                            Dim qry As String = SPOT_POWER.Replace(strEnerji, "enerji_aydinlatma") & TrafoIDM & strbogaz & FiderIDM & strbogaz & enericiL & strbogazOne
                            SorguCalistir(qry)
                        End If
                    End If

                Next

            End If

        Next
        ' Passes 3 and 4 repeat pass 2 for layers whose upper-cased name equals
        ' AYDINLATMA_PANO_lari or Aydinlatma_Dolap, writing to the A_PANO_lari and A_Dolap tables.
        For Each layer As Layers In ActiveDocumentHost.ActiveDoc1.Document.Layers.CollectionLayer
            If layer.Name.ToUpper = AYDINLATMA_PANO_lari Then
                Dim lamba As BlockInsert
                For Each blk As IntPtr In layer.CollectionEntities
                    Dim x As GCHandle = GCHandle.FromIntPtr(blk)
                    Dim i As Entity = x.Target
                    If i.Type = EntityType.BlockInsert Then
                        lamba = i
                        enericiL = lamba.Attributes(Guncel.TRAFO_ID).DefaultValue
                        Dim enericiBul As PlanlamaOgHat
                        enericiBul = PlanningNodeLookup.FindBranchNear(lamba.Origin, NetworkPlanner.Tolerance * 2)
                        If enericiBul Is Nothing Then Continue For
                        Dim kisa As Vector = FindGerminfo(enericiBul)
                        TrafoIDM = kisa.X
                        FiderIDM = kisa.Y
                        If TrafoIDM = 315087 Then
                            Dim qry As String = SPOT_POWER.Replace(strEnerji, A_PANO_lari) & TrafoIDM & strbogaz & FiderIDM & strbogaz & enericiL & strbogazOne
                            SorguCalistir(qry)
                        End If
                    End If
                Next
            End If
        Next
        For Each layer As Layers In ActiveDocumentHost.ActiveDoc1.Document.Layers.CollectionLayer
            If layer.Name.ToUpper = Aydinlatma_Dolap Then
                Dim lamba As BlockInsert
                For Each blk As IntPtr In layer.CollectionEntities
                    Dim x As GCHandle = GCHandle.FromIntPtr(blk)
                    Dim i As Entity = x.Target
                    If i.Type = EntityType.BlockInsert Then
                        lamba = i
                        enericiL = lamba.Attributes(Guncel.TRAFO_ID).DefaultValue
                        Dim enericiBul As PlanlamaOgHat
                        enericiBul = PlanningNodeLookup.FindBranchNear(lamba.Origin, NetworkPlanner.Tolerance * 2)
                        If enericiBul Is Nothing Then Continue For
                        Dim kisa As Vector = FindGerminfo(enericiBul)
                        TrafoIDM = kisa.X
                        FiderIDM = kisa.Y
                        If TrafoIDM = 315087 Then
                            Dim qry As String = SPOT_POWER.Replace(strEnerji, A_Dolap) & TrafoIDM & strbogaz & FiderIDM & strbogaz & enericiL & strbogazOne
                            SorguCalistir(qry)
                        End If
                    End If
                Next
            End If
        Next

        ' Pass 5 selects the same transformer layers as pass 2, so each qualifying block yields a
        ' row in enerji_bekci_kutusu as well as in enerji_aydinlatma.
        For Each layer As Layers In ActiveDocumentHost.ActiveDoc1.Document.Layers.CollectionLayer
            If layer.Name.ToUpper.Contains(aciklama.TRAFO) Then
                Dim blok As BlockInsert
                For Each blk As IntPtr In layer.CollectionEntities
                    Dim x As GCHandle = GCHandle.FromIntPtr(blk)
                    Dim i As Entity = x.Target
                    If i.Type = EntityType.BlockInsert Then
                        blok = i
                        enericiL = blok.Attributes(Guncel.TRAFO_ID).DefaultValue
                        Dim enericiBul As PlanlamaOgHat
                        enericiBul = PlanningNodeLookup.FindBranchNear(blok.Origin, NetworkPlanner.Tolerance * 2)
                        If enericiBul Is Nothing Then Continue For
                        Dim kisa As Vector = FindGerminfo(enericiBul)
                        TrafoIDM = kisa.X
                        FiderIDM = kisa.Y
                        If TrafoIDM = 315087 Then
                            Dim qryb As String = SPOT_POWER.Replace(strEnerji, "enerji_bekci_kutusu") & TrafoIDM & strbogaz & FiderIDM & strbogaz & enericiL & strbogazOne
                            SorguCalistir(qryb)
                        End If
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs one row's statement on connCBS, and closes the connection also when the statement fails.
    ''' </summary>
    Private Sub SorguCalistir(ByVal qry As String)
        connCBS.Open()
        Try
            Using cmd As New MySqlCommand(qry, connCBS)
                cmd.ExecuteNonQuery()
            End Using
        Finally
            connCBS.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Returns the linked transformer block's TRAFO_ID as X and the linked feeder polyline's
    ''' TRAFO_ID as Y, with Z set to 0. Either value stays 0 when its handle is IntPtr.Zero or its
    ''' object is not of the expected type.
    ''' </summary>
    Private Function FindGerminfo(itemPower As PlanlamaOgHat) As Vector
        Dim knt As Integer = 0


        If itemPower.TM_ID <> IntPtr.Zero Then
            Dim h As GCHandle = GCHandle.FromIntPtr(itemPower.TM_ID)
            Dim TrafoObje As Object = h.Target
            If TrafoObje.Type = EntityType.BlockInsert Then

                knt = CType(TrafoObje, BlockInsert).Attributes(Guncel.TRAFO_ID).DefaultValue

            End If
        End If

        Dim fdrC As Integer = 0
        If itemPower.FIDER_ID <> IntPtr.Zero Then
            Dim fdr As GCHandle = GCHandle.FromIntPtr(itemPower.FIDER_ID)
            Dim FiderObje As Object = fdr.Target
            If FiderObje.Type = EntityType.poliLineObj Then

                fdrC = CType(FiderObje, PolyLineObj).Attributes(Guncel.TRAFO_ID).DefaultValue
            End If
        End If

        Return New Vector(knt, fdrC, 0)


    End Function

    ''' <summary>
    ''' Handles Shown, which fires after Load, so the analysis starts only after SourceBlocks is
    ''' collected and while ProgressBar1 is visible. PopulateFeederTree then fills the tree, the
    ''' unconnected list and TextBoxTrList.
    ''' </summary>
    Private Sub EnerjiGonder_Click(sender As Object, e As EventArgs) Handles Me.Shown
        NetworkPlanner.RunAnalysis(ProgressBar1)
        NetworkPlanner.PopulateFeederTree(TreeView1, ListBoxNoConnectionTr, TextBoxTrList)

    End Sub

    Private Sub ComboBuzYuku_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBuzYuku.SelectedIndexChanged
        ' Stores the combo text as the selection and saves it with Visual Basic's SaveSetting
        ' under the keys Load reads back, so the choice carries over to the next session.
        ActiveDocumentHost.ActiveMainform1.MainfrmActive.UretimBirimiComboSelectedIndex = ComboBuzYuku.Text

        SaveSetting(parameter.str_AppName, Guncel.COMBOSELECTINDEX, parameter.str_FormName_UretimBirimi, CStr(ActiveDocumentHost.ActiveMainform1.MainfrmActive.UretimBirimiComboSelectedIndex))

    End Sub


End Class
End Namespace
