' Places pole and related planning symbols in the active drawing and builds quantity takeoffs from
' the drawing's entities. The symbol command first checks a count limit and the drawing state. It
' then derives a block name and a layer name from the symbol type, material and installation
' status. Finally it configures the active document through late-bound members and hands control
' to a main form method. The two takeoff routines scan every layer's entity handles, keep the
' planning kinds that carry quantities, pass them to EntityExporter.ApplyUnitPrices and collect
' the results in PlanningState.ItemsByCode, either as one whole-drawing entry or one entry per
' region polyline, before opening the takeoff form. The last two methods attach a fixed list of
' attributes to a block insert.
Imports ObjLib
Imports System.Runtime.InteropServices
Imports Localization
Imports Localization.UiStrings
Imports ObjLib.DocumentHost
Imports App.Symbols

Namespace Planlama
Partial Public Class classplanlama

    ''' <summary>
    ''' Works out the symbol's block and layer names and prepares the document for placement; it
    ''' inserts nothing itself, and the main form call at the end carries on from the settings made
    ''' here. tesisdurumu may be overridden before it is used, and secilenSembolProp is then updated
    ''' to match.
    ''' </summary>
    Public Shared Sub direk_sembol_ekle(ByVal DirekTipi As String, ByVal direkcinsi As String, ByVal mulkiyet As String, ByVal tesisdurumu As HesaplaTipi)
        layerleriekle()
        ' One ownership value is mapped to another before it is stored in the shared kabinmulkiyet
        ' field, so later readers see the mapped value.
        If mulkiyet = gD() Then mulkiyet = gd()
        kabinmulkiyet = mulkiyet
        ' The count limit applies only while this late-bound Boolean on the main form is true.
        If CallByName(ActiveMainform1, gE(), CallType.Get) Then
            Dim kabininsSembolSayisi As Integer = 0
            ' Counts the pole block inserts already in the drawing across every layer; each entity
            ' handle is a GCHandle pointer resolved back to its managed Entity.
            For Each l1 As Layers In CallByName(CallByName(CallByName(ActiveDoc1, cZ(), CallType.Get), cz(), CallType.Get), eY(), CallType.Get)
                If l1.CollectionEntities.Count > 0 Then
                    For Each ent2Ptr In l1.CollectionEntities
                        Dim ent2GcH As GCHandle = GCHandle.FromIntPtr(ent2Ptr)
                        Dim ent As Entity = ent2GcH.Target
                        Select Case ent.Type
                            Case EntityType.BlockInsert
                                Dim binst2 As BlockInsert = ent
                                If binst2.TypeAlt = EntityType.planlama_direk Then
                                    kabininsSembolSayisi += 1
                                End If
                        End Select
                    Next
                End If
            Next
            ' The check runs before the new symbol is placed. With 10 poles already drawn the
            ' command goes on; with 11 it shows the message, calls ShowInfoMessage and returns
            ' without touching the document.
            If kabininsSembolSayisi > 10 Then
                MsgBox(ge())
                EntityExporter.ShowInfoMessage()
                Exit Sub
            End If
        End If

        ' When this nested late-bound value is 0 and any layer whose name contains the gG() text
        ' holds entities, the status is forced to Mevcut for this call and for the shared
        ' selected-symbol properties, so the mapping below sees Mevcut whatever the caller passed.
        If CallByName(CallByName(ActiveMainform1, gF(), CallType.Get), gf(), CallType.Get) = 0 Then
            Dim PahaMevcut As Boolean = False
            For Each l1 As Layers In CallByName(CallByName(CallByName(ActiveDoc1, cZ(), CallType.Get), cz(), CallType.Get), eY(), CallType.Get)
                If l1.Name.Contains(gG()) Then
                    If l1.CollectionEntities.Count > 0 Then
                        PahaMevcut = True
                        Exit For
                    End If
                End If
            Next
            If PahaMevcut = True Then
                tesisdurumu = HesaplaTipi.Mevcut
                secilenSembolProp.TesisDurumu = HesaplaTipi.Mevcut
            End If
        End If

        ' blockdurum becomes the layer suffix and blockTesisdurumu the block-name suffix.
        ' Demontaj, Yakinda, Ilerde and Diger share the fb() block suffix with Mevcut and differ
        ' only in the layer suffix, while Montaj and MalzemeMontaj give identical results. A
        ' status outside these cases leaves both at Bx().
        Dim blockdurum As String = Bx()
        Dim blockTesisdurumu As String = Bx()
        Select Case tesisdurumu
            Case HesaplaTipi.MalzemeMontaj
                blockdurum = fC()
                blockTesisdurumu = fC()
            Case HesaplaTipi.Montaj
                blockdurum = fC()
                blockTesisdurumu = fC()
            Case HesaplaTipi.DemontajdanMontaj
                blockdurum = fc()
                blockTesisdurumu = fc()
            Case HesaplaTipi.Demontaj
                blockdurum = gg()
                blockTesisdurumu = fb()
            Case HesaplaTipi.Mevcut
                blockdurum = fb()
                blockTesisdurumu = fb()
            Case HesaplaTipi.Yakinda
                blockdurum = gH()
                blockTesisdurumu = fb()
            Case HesaplaTipi.Ilerde
                blockdurum = fk()
                blockTesisdurumu = fb()
            Case HesaplaTipi.Diger
                blockdurum = gh()
                blockTesisdurumu = fb()
        End Select
        ' blocktur holds the layer base. In the three cases that branch on direkcinsi, the gk()
        ' and gL() kinds, and any kind while CheckAtipiDaire is true, use the eQ() block prefix;
        ' all other kinds use eq().
        Dim blocktur As String = Bx()
        Select Case DirekTipi
            Case gI()
                blocktur = gK()
                Select Case direkcinsi
                    Case gk(), gL()
                        BlockInsertForm.BlockName = (eQ() & blockTesisdurumu)
                    Case Else
                        If CheckAtipiDaire = True Then
                            BlockInsertForm.BlockName = (eQ() & blockTesisdurumu)
                        Else
                            BlockInsertForm.BlockName = (eq() & blockTesisdurumu)
                        End If
                End Select
            Case gi()
                blocktur = gl()
                Select Case direkcinsi
                    Case gk(), gL()
                        BlockInsertForm.BlockName = (eQ() & blockTesisdurumu)
                    Case Else
                        If CheckAtipiDaire = True Then
                            BlockInsertForm.BlockName = (eQ() & blockTesisdurumu)
                        Else
                            BlockInsertForm.BlockName = (eq() & blockTesisdurumu)
                        End If
                End Select
            Case gJ()
                blocktur = gM()
                BlockInsertForm.BlockName = (eQ() & blockTesisdurumu)
            Case gj()
                blocktur = gm()
                Select Case direkcinsi
                    Case gk(), gL()
                        BlockInsertForm.BlockName = (eQ() & blockTesisdurumu)
                    Case Else
                        If CheckAtipiDaire = True Then
                            BlockInsertForm.BlockName = (eQ() & blockTesisdurumu)
                        Else
                            BlockInsertForm.BlockName = (eq() & blockTesisdurumu)
                        End If
                End Select
            Case er()
                blocktur = er()
                BlockInsertForm.BlockName = (er() & blockTesisdurumu)
            Case eu()
                blocktur = eu()
                BlockInsertForm.BlockName = (eu() & blockTesisdurumu)
                ' Only this type also records the full block name in KofreSembol.
                KofreSembol = (eu() & blockTesisdurumu)
            Case eS()
                blocktur = eS()
                ' This type's block name gets no status suffix, but its layer name still gets one
                ' at the next step.
                BlockInsertForm.BlockName = (eS())
            Case eR()
                ' The last four types share the gN() layer base but keep their own block prefix.
                blocktur = gN()
                BlockInsertForm.BlockName = (eR() & blockTesisdurumu)
            Case et()
                blocktur = gN()
                BlockInsertForm.BlockName = (et() & blockTesisdurumu)
            Case BP()
                blocktur = gN()
                BlockInsertForm.BlockName = (BP() & blockTesisdurumu)
            Case aD()
                blocktur = gN()
                BlockInsertForm.BlockName = (aD() & blockTesisdurumu)
        End Select
        ' Layer name is the type base followed by the layer suffix; for example, an eR() symbol
        ' with status Mevcut gives gN() followed by fb().
        blocktur = blocktur & blockdurum

        ' Repeats the layer test from above, here gated by ProjeSebekeTesisDurumu. When it
        ' succeeds, gn() is appended after the status suffix, so it is the last part of the layer
        ' name.
        If ProjeSebekeTesisDurumu = 0 Then
            Dim prjnevar As Boolean = False
            For Each RLayer As Layers In CallByName(CallByName(CallByName(ActiveDoc1, cZ(), CallType.Get), cz(), CallType.Get), eY(), CallType.Get)
                If RLayer.Name.Contains(gG()) Then
                    If RLayer.CollectionEntities.Count > 0 Then
                        prjnevar = True
                        Exit For
                    End If
                End If
            Next
            If prjnevar = True Then
                blocktur = blocktur & gn()
            End If
        End If
        ' Receives the finished layer name, so every suffix step has to run before this call.
        CableTools.FindLayerByName(blocktur)

        ' Both branches scale the block by SembolOlcek in X and Y and by 1 in Z, set the gO() flag
        ' to False and end with the same main form call. They differ in the entity kinds written
        ' to the document: eu() symbols are tagged PolylineAlt plus planlama_kofre_iletken_sembol,
        ' while every other type runs gQ() and is tagged planlama_direk. The document must be
        ' configured before gp() is called.
        Select Case DirekTipi
            Case eu()
                BlockInsertForm.mBlkScale = New Vector(SembolOlcek, SembolOlcek, 1)
                CallByName(ActiveDoc1, gO(), CallType.Let, False)
                CallByName(ActiveDoc1, go(), CallType.Let, EntityType.PolylineAlt)
                CallByName(ActiveDoc1, gP(), CallType.Let, EntityType.planlama_kofre_iletken_sembol)
                CallByName(ActiveMainform1, gp(), CallType.Method)

            Case Else
                BlockInsertForm.mBlkScale = New Vector(SembolOlcek, SembolOlcek, 1)
                CallByName(ActiveDoc1, gO(), CallType.Let, False)
                CallByName(ActiveDoc1, gQ(), CallType.Method)
                CallByName(ActiveDoc1, gP(), CallType.Let, EntityType.planlama_direk)
                CallByName(ActiveMainform1, gp(), CallType.Method)

        End Select
    End Sub

    ''' <summary>
    ''' Prepares the document for pole placement in the same way as the non-eu() branch of
    ''' direk_sembol_ekle. It skips the count limit, status handling and name building, so
    ''' BlockInsertForm.BlockName and mBlkScale keep whatever values they last had.
    ''' </summary>
    Public Shared Sub kabin_sembol_komut(ByVal DirekTipi As String)
        layerleriekle()
        Select Case DirekTipi
            Case gI(), gi(), gJ(), gj(), er(), eR()
        End Select
        CallByName(ActiveDoc1, gO(), CallType.Let, False)
        CallByName(ActiveDoc1, gQ(), CallType.Method)
        CallByName(ActiveDoc1, gP(), CallType.Let, EntityType.planlama_direk)
        CallByName(ActiveMainform1, gp(), CallType.Method)
    End Sub

    ''' <summary>
    ''' Builds one takeoff for the whole drawing. secimidikkateal1 only picks the form's
    ''' metrajMetod: False gives 0 and True gives 2.
    ''' </summary>
    Public Shared Sub MetrajYapKomut(ByVal secimidikkateal1 As Boolean)
        PlanningState.ItemsByCode.Clear()
        Dim MetrajEntColl As New List(Of IntPtr)
        ' Scans the layer collection reached through DA(), which is not the eY() collection used
        ' for the pole count.
        For Each L1 As ObjLib.Layers In CallByName(CallByName(CallByName(ActiveDoc1, cZ(), CallType.Get), cz(), CallType.Get), DA(), CallType.Get)
            For Each entPtr In L1.CollectionEntities
                Dim ent2GcH As GCHandle = GCHandle.FromIntPtr(entPtr)
                Dim ent As ObjLib.Entity = ent2GcH.Target
                ' Null targets are skipped here. The scans in MetrajYapTrafo skip them as well.
                If ent Is Nothing Then Continue For
                ' Trafo, kabin, pano, enh_guzergah and kind 766 match empty cases, so they are
                ' left out. iletken and the kanal and delgi kinds are always taken, poles are
                ' taken by kind alone, and text labels are taken only when they are block inserts.
                Select Case ent.TypeAlt
                    Case EntityType.planlama_trafo
                    Case EntityType.planlama_kabin
                    Case EntityType.planlama_pano
                    Case EntityType.enh_guzergah
                    Case 766
                    Case EntityType.iletken, EntityType.planlama_kanal_toprak, EntityType.planlama_kanal_tuvanen, EntityType.planlama_yatay_delgi, EntityType.planlama_yon_yatay_delgi
                        MetrajEntColl.Add(entPtr)
                    Case EntityType.planlama_text_etiket
                        Select Case ent.Type
                            Case EntityType.BlockInsert
                                MetrajEntColl.Add(entPtr)
                        End Select
                    Case EntityType.planlama_direk
                        MetrajEntColl.Add(entPtr)
                End Select
            Next
        Next

        ' Pricing runs once over all collected handles, and its result is then read from
        ' PlanningState.MeasurementItems.
        EntityExporter.ApplyUnitPrices(MetrajEntColl)

        ' ItemsByCode was cleared at the start, so the whole-drawing result is its single entry,
        ' under the gq() key. MeasurementItems is then set to Nothing.
        PlanningState.ItemsByCode.Add(gq(), PlanningState.MeasurementItems)
        PlanningState.MeasurementItems = Nothing
        MetrajEntColl.Clear()
        MetrajEntColl = Nothing

        ' The form is created only when MetrajFormAcik is False; otherwise the takeoff data is
        ' still rebuilt but nothing is shown.
        If MetrajFormAcik = False Then
            Dim metrajForm1 As New PlanlamaMetraj
            If secimidikkateal1 = False Then
                metrajForm1.metrajMetod = 0
            Else
                metrajForm1.metrajMetod = 2
            End If

            ' The region combo is emptied because this takeoff has no regions, and hesaptazele
            ' runs before the modal ShowDialog.
            metrajForm1.ComboTrBolgesi.Items.Clear()
            metrajForm1.hesaptazele()
            metrajForm1.ShowDialog()
        End If

    End Sub
    ''' <summary>
    ''' Builds one takeoff per region, where a region is any PolylineAlt entity with TypeAlt 328,
    ''' and lists the regions in the form.
    ''' </summary>
    Public Shared Sub MetrajYapTrafo()
        PlanningState.ItemsByCode.Clear()
        Dim MetrajEntColl As New List(Of IntPtr)
        Dim VertexColl As New List(Of ObjLib.Vector)
        Dim PolyLineArea() As Vector = {}
        Dim PolyPtrColl As New List(Of IntPtr)
        For Each L1 As ObjLib.Layers In CallByName(CallByName(CallByName(ActiveDoc1, cZ(), CallType.Get), cz(), CallType.Get), DA(), CallType.Get)
            For Each entPtr In L1.CollectionEntities
                Dim ent2GcH As GCHandle = GCHandle.FromIntPtr(entPtr)
                Dim ent As ObjLib.Entity = ent2GcH.Target
                If ent Is Nothing Then Continue For
                ' Matching polylines are labelled in place with gR() plus their ID, and that label
                ' becomes the region's key in ItemsByCode.
                If ent.Type = EntityType.PolylineAlt AndAlso ent.TypeAlt = 328 Then
                    Dim poly1 As ObjLib.PolyLineObj = ent
                    poly1.Etiket = (gR() & poly1.ID)

                    Dim MetrajCollEnt As New List(Of IntPtr)
                    ' VertexColl is reused for each region, and its vertex locations become the
                    ' polygon for the point tests.
                    VertexColl.Clear()
                    For vv As Integer = 0 To poly1.Points.Count - 1
                        VertexColl.Add(poly1.Points(vv).Location)
                    Next
                    PolyLineArea = VertexColl.ToArray

                    ' Every entity is rescanned for each region. The bounding box test is a quick
                    ' first filter, and TestPtinPolygon then decides membership. The region
                    ' polyline has TypeAlt 328 and so matches no case.
                    For Each L2 As ObjLib.Layers In CallByName(CallByName(CallByName(ActiveDoc1, cZ(), CallType.Get), cz(), CallType.Get), DA(), CallType.Get)
                        For Each entPtr2 In L2.CollectionEntities
                            Dim ent2GcH2 As GCHandle = GCHandle.FromIntPtr(entPtr2)
                            Dim ent2 As ObjLib.Entity = ent2GcH2.Target
                            If ent2 Is Nothing Then Continue For
                            If poly1.BOundingBox.Contains(ent2.BOundingBox) Then
                                Select Case ent2.TypeAlt
                                    Case EntityType.planlama_trafo
                                    Case EntityType.planlama_kabin
                                    Case EntityType.planlama_pano
                                    Case EntityType.enh_guzergah
                                    Case 766
                                    Case EntityType.iletken, EntityType.planlama_kanal_toprak, EntityType.planlama_kanal_tuvanen, EntityType.planlama_yatay_delgi, EntityType.planlama_yon_yatay_delgi
                                        ' The iletken, kanal and delgi kinds are cast to
                                        ' PolyLineObj, so they must be polylines. Such an entity
                                        ' belongs to the region when any one of its vertices lies
                                        ' inside, even if the rest lie outside.
                                        Dim poly1Obj As ObjLib.PolyLineObj = ent2
                                        Dim ents1Cont As Boolean = False
                                        For j As Integer = 0 To poly1Obj.Points.Count - 1
                                            If TestPtinPolygon(PolyLineArea, poly1Obj.Points(j).Location) = True Then
                                                ents1Cont = True
                                            End If
                                        Next
                                        If ents1Cont = True Then
                                            ' PolyPtrColl is shared by all regions, so an entity
                                            ' is counted once in total. For example, a cable with
                                            ' vertices in regions A and B goes only to whichever
                                            ' 328 polyline the outer scan meets first.
                                            If PolyPtrColl.Contains(entPtr2) = False Then
                                                MetrajCollEnt.Add(entPtr2)
                                                PolyPtrColl.Add(entPtr2)
                                            End If
                                        End If
                                    Case EntityType.planlama_text_etiket
                                        Select Case ent2.Type
                                            Case EntityType.BlockInsert
                                                Dim bins1 As BlockInsert = ent2
                                                ' Block-based entities are tested by their insertion
                                                ' origin only.
                                                If TestPtinPolygon(PolyLineArea, bins1.Origin) = True Then
                                                    If PolyPtrColl.Contains(entPtr2) = False Then
                                                        MetrajCollEnt.Add(entPtr2)
                                                        PolyPtrColl.Add(entPtr2)
                                                    End If
                                                End If
                                        End Select
                                    Case EntityType.planlama_direk
                                        ' Poles are cast to BlockInsert on TypeAlt alone, without
                                        ' the Type check used for text labels.
                                        Dim bins2 As BlockInsert = ent2
                                        If TestPtinPolygon(PolyLineArea, bins2.Origin) = True Then
                                            If PolyPtrColl.Contains(entPtr2) = False Then
                                                PolyPtrColl.Add(entPtr2)
                                                MetrajCollEnt.Add(entPtr2)
                                            End If
                                        End If
                                End Select
                            End If

                        Next
                    Next
                    ' Each region is priced separately and stored under its own label.
                    EntityExporter.ApplyUnitPrices(MetrajCollEnt)
                    PlanningState.ItemsByCode.Add(poly1.Etiket, PlanningState.MeasurementItems)
                    MetrajCollEnt.Clear()
                    MetrajCollEnt = Nothing

                End If
            Next
        Next
        PolyPtrColl = Nothing
        ' An empty ItemsByCode means no 328 polyline was found. Otherwise the combo starts with
        ' the gS() entry selected at index 0, followed by one entry per region key in enumeration
        ' order, and metrajMetod is set to 1.
        If PlanningState.ItemsByCode.Count = 0 Then
            MsgBox(gr())
        Else
            If MetrajFormAcik = False Then
                Dim metrajForm1 As New PlanlamaMetraj
                metrajForm1.ComboTrBolgesi.Items.Clear()
                metrajForm1.ComboTrBolgesi.Items.Add(gS())
                metrajForm1.ComboTrBolgesi.SelectedIndex = 0
                For Each StrKey1 As String In PlanningState.ItemsByCode.Keys
                    metrajForm1.ComboTrBolgesi.Items.Add(StrKey1)
                Next
                metrajForm1.metrajMetod = 1
                metrajForm1.ShowDialog()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Adds nineteen attributes to ins1 in this fixed order, thirteen and then six. Each takes its
    ''' name from UiStrings and the same Bx default value, and attributeekleitem does the work for
    ''' each one.
    ''' </summary>
    Public Sub TrafoEtiketEkle(ins1 As BlockInsert)
        attributeekleitem(UiStrings.gs, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.gT, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.gt, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.gU, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.gu, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.gV, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.gv, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.gW, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.gw, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.gX, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.gx, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.gY, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.gy, UiStrings.Bx, ins1)

        attributeekleitem(UiStrings.gZ, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.gz, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.HA, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.Ha, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.HB, UiStrings.Bx, ins1)
        attributeekleitem(UiStrings.Hb, UiStrings.Bx, ins1)
    End Sub
    ''' <summary>
    ''' A fresh AttributeStructureShort is built per call, so each attribute added to obj1 is a
    ''' separate object. Nothing here checks whether obj1 already has an attribute of that name.
    ''' </summary>
    Public Sub attributeekleitem(attadi As String, value As String, obj1 As BlockInsert)
        Dim AttStruct_Trafo As New AttributeStructureShort
        AttStruct_Trafo.Name = attadi
        AttStruct_Trafo.DefaultValue = value
        obj1.AddAttribute(AttStruct_Trafo)
    End Sub

End Class
End Namespace
