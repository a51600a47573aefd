' Keeps the entities on ELEKTRIK layers in step with their twins on other layers, and clears
' storey and EDS line connection data across the drawing. Twins are paired by the numeric value of
' their CAPRAZ_ID attribute, which the Find…InOtherLayers and Find…InNamedLayer searches look up
' by scanning the layers of the active document in order. SyncLoadAttributes marks ELEKTRIK
' entities whose twin is missing, queues twins whose position differs, and then pushes a
' HESAPLA_TIPI value onto each queued twin and redraws it. ResetBlockValues clears labels and
' connection data by storey number, and ResetConnectionData clears connection data by source id.
Imports System.Runtime.InteropServices
Imports ObjLib

Namespace App.Drawing
Partial Module BlockAttributeUpdater

    ''' <summary>
    ''' Runs two passes over each ELEKTRIK layer, one for planlama_direk blocks and one for iletken
    ''' polylines, and gathers twin/type pairs. The HESAPLA_TIPI changes are applied only after
    ''' every layer has been scanned.
    ''' </summary>
    Public Sub SyncLoadAttributes()
        ' degisecekler and tipleri are parallel lists: tipleri(i) is the HesaplaTipi value for
        ' twin degisecekler(i). Every Add to one is paired with an Add to the other, and the final
        ' loop depends on that pairing.
        Dim degisecekler As New List(Of Entity)
        Dim tipleri As New List(Of Integer)
        ' The sync runs unless the first item of CheckBoxYapiSelectedItems is unchecked (check
        ' state 0). Checked and indeterminate items both proceed.
        If Not (ActiveDocumentHost.ActiveMainform1.CheckBoxYapiSelectedItems.GetItemCheckState(0) = 0) Then
            ' Layers whose name contains ELEKTRIK are the source side. The twin searches below
            ' exclude these same layers, so an entity never matches itself.
            For Each lyr As Layers In ActiveDocumentHost.ActiveDoc1.Layers.CollectionLayers
                If lyr.Name.Contains(ELEKTRIK) Then
                    For Each enty As IntPtr In lyr.CollectionEntities
                        ' Each layer stores GCHandle pointers, and Target recovers the entity
                        ' object behind each one.
                        Dim ent As Entity = GCHandle.FromIntPtr(enty).Target
                        ' Only TypeAlt is tested here before the entity is assigned to a
                        ' BlockInsert.
                        If ent.TypeAlt = EntityType.planlama_direk Then
                            Dim blk_eleman As BlockInsert = ent
                            Dim blk_bina As BlockInsert = FindBlockInOtherLayers(blk_eleman, ELEKTRIK)

                            ' The warning attribute is reset to blank on every run, so a warning
                            ' from an earlier sync is cleared before the checks below. It is added
                            ' when missing, so the reads that follow always find the key.
                            If Not blk_eleman.Attributes.ContainsKey(UYARI_STR) Then
                                Dim struct1 As New AttributeStructureShort
                                struct1.Name = UYARI_STR
                                struct1.DefaultValue = ""
                                blk_eleman.AddAttribute(struct1)
                            Else
                                ' The entry is read, changed and assigned back, which is the
                                ' pattern used for every attribute edit in this file.
                                Dim struct1 As AttributeStructureShort = blk_eleman.Attributes(UYARI_STR)
                                struct1.DefaultValue = ""
                                blk_eleman.Attributes(UYARI_STR) = struct1
                            End If
                            ' With no twin, the element only gets the warning text and nothing is
                            ' queued.
                            If blk_bina Is Nothing Then
                                Dim struct1 As AttributeStructureShort = blk_eleman.Attributes(UYARI_STR)
                                struct1.DefaultValue = "Bina Bulunamadı"
                                blk_eleman.Attributes(UYARI_STR) = struct1
                            Else
                                ' Origins are compared with a 0.1 tolerance on each axis. For
                                ' example, (10.00, 5.00) against (10.05, 5.20) differs by 0.05 in
                                ' X and 0.2 in Y, so the twin is queued with type 2.
                                If Math.Abs(blk_bina.Origin.X - blk_eleman.Origin.X) > 0.1 Or Math.Abs(blk_bina.Origin.Y - blk_eleman.Origin.Y) > 0.1 Then
                                    degisecekler.Add(blk_bina)
                                    tipleri.Add(2)
                                End If
                            End If
                        End If
                    Next

                    ' The second pass covers conductors on the same layer. It tests both Type and
                    ' TypeAlt before assigning to a PolyLineObj.
                    For Each enty As IntPtr In lyr.CollectionEntities
                        Dim ent As Entity = GCHandle.FromIntPtr(enty).Target
                        If ent.Type = EntityType.PolyLine Then
                            If ent.TypeAlt = EntityType.iletken Then
                                Dim plin_eleman As PolyLineObj = ent
                                Dim hes_tip As HesaplaTipi = CType(plin_eleman.Attributes(HESAPLA_TIPI).DefaultValue, Integer)
                                ' The conductor twin is found by the same CAPRAZ_ID match, again
                                ' outside the ELEKTRIK layers.
                                Dim plin_bina As PolyLineObj = FindPolyLineInOtherLayers(plin_eleman, ELEKTRIK)

                                ' This resets the same warning attribute as the block pass and
                                ' keeps the same guarantee that the key exists afterwards.
                                If Not plin_eleman.Attributes.ContainsKey(UYARI_STR) Then
                                    Dim struct1 As New AttributeStructureShort
                                    struct1.Name = UYARI_STR
                                    struct1.DefaultValue = ""
                                    plin_eleman.AddAttribute(struct1)
                                Else
                                    Dim struct1 As AttributeStructureShort = plin_eleman.Attributes(UYARI_STR)
                                    struct1.DefaultValue = ""
                                    plin_eleman.Attributes(UYARI_STR) = struct1
                                End If


                                If plin_bina Is Nothing Then
                                    Dim struct2 As AttributeStructureShort = plin_eleman.Attributes(UYARI_STR)
                                    struct2.DefaultValue = "Bina Bulunamadı"
                                    plin_eleman.Attributes(UYARI_STR) = struct2
                                Else
                                    Dim hs_tip_bina As HesaplaTipi = CType(plin_bina.Attributes(HESAPLA_TIPI).DefaultValue, Integer)
                                    ' Only the first and last vertices are compared, so a change
                                    ' to an intermediate vertex alone does not queue the twin.
                                    Dim poly_bina_pt1 As Vector = plin_bina.Points(0).Location
                                    Dim poly_bina_pt2 As Vector = plin_bina.Points(plin_bina.Points.Count - 1).Location
                                    Dim poly_eman_pt1 As Vector = plin_eleman.Points(0).Location
                                    Dim poly_eman_pt2 As Vector = plin_eleman.Points(plin_eleman.Points.Count - 1).Location
                                    Dim px1 As Double = Math.Abs(poly_bina_pt1.X - poly_eman_pt1.X)
                                    Dim py1 As Double = Math.Abs(poly_bina_pt1.Y - poly_eman_pt1.Y)
                                    Dim px2 As Double = Math.Abs(poly_bina_pt2.X - poly_eman_pt2.X)
                                    Dim py2 As Double = Math.Abs(poly_bina_pt2.Y - poly_eman_pt2.Y)

                                    ' If any of the four coordinate differences exceeds 0.1, the
                                    ' twin is queued. For example, start points that match and end
                                    ' points 0.3 apart in X are enough.
                                    If px1 > 0.1 Or py1 > 0.1 Or px2 > 0.1 Or py2 > 0.1 Then
                                        'Temel value kontrol
                                        Dim temel1 = ent.Attributes(L_Temel).DefaultValue
                                        Dim temel2 = plin_bina.Attributes(L_Temel).DefaultValue
                                        ' These values are late bound. When a value exposes a
                                        ' non-null Katlar, its first entry is what gets compared.
                                        If temel1 IsNot Nothing Then If temel1.Katlar IsNot Nothing Then temel1 = temel1.Katlar(0)
                                        If temel2 IsNot Nothing Then If temel2.Katlar IsNot Nothing Then temel2 = temel2.Katlar(0)

                                        ' If both sides have equal L_Temel values, the twin is
                                        ' queued with type 2; otherwise it is queued with type 0.
                                        If temel1 = temel2 Then
                                            degisecekler.Add(plin_bina)
                                            tipleri.Add(2)
                                        Else
                                            degisecekler.Add(plin_bina)
                                            tipleri.Add(0)
                                        End If

                                        If Not degisecekler.Contains(plin_bina) _
                                        AndAlso Not plin_bina._Layer.Name.Contains(YARDIMCI) _
                                        AndAlso Not plin_bina._Layer.Name.Contains(CATI) Then
                                            degisecekler.Add(plin_bina)
                                            tipleri.Add(hs_tip_bina)
                                        End If

                                    End If
                                End If
                            End If
                        End If
                    Next


                End If
            Next

            ' Queued twins are applied in queue order. A twin queued more than once, for example
            ' by two elements sharing its CAPRAZ_ID, receives every call, and the last one stands.
            For i As Integer = 0 To degisecekler.Count - 1
                Dim temp = degisecekler(i)
                ' Queued entities without attributes or without HESAPLA_TIPI are skipped.
                If temp.Attributes Is Nothing Then Continue For
                If temp.Attributes.ContainsKey(HESAPLA_TIPI) Then
                    Dim y_tip As HesaplaTipi = CType(tipleri(i), Integer)
                    Dim mevcut_tip = temp.Attributes(HESAPLA_TIPI).DefaultValue

                    ' Twins with no layer, or on a layer whose name contains YARDIMCI, are left
                    ' unchanged.
                    If temp._Layer IsNot Nothing Then
                        If Not temp._Layer.Name.Contains(YARDIMCI) Then YuklerTipeGoreDuzeltVeyaSilVeyaOlustur1(temp, y_tip)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Brings a twin queued by SyncLoadAttributes to the calculation type it was queued with: the
    ''' HESAPLA_TIPI attribute takes y_tip, and the entity is redrawn.
    ''' </summary>
    Private Sub YuklerTipeGoreDuzeltVeyaSilVeyaOlustur1(ByVal ent As Entity, ByVal y_tip As HesaplaTipi)
        ' The attribute is written only when the stored integer differs from y_tip.
        Dim struct1 As AttributeStructureShort = ent.Attributes(HESAPLA_TIPI)
        If CInt(struct1.DefaultValue) <> CInt(y_tip) Then
            struct1.DefaultValue = CInt(y_tip)
            ent.Attributes(HESAPLA_TIPI) = struct1
        End If
        ' The redraw happens even when the type was already correct.
        ent.regen()
    End Sub

    ''' <summary>
    ''' Returns the first planlama_direk block whose CAPRAZ_ID equals ALT's, searching only layers
    ''' whose name does not contain notStr, in layer order and then entity order. If nothing
    ''' matches, it returns Nothing.
    ''' </summary>
    Public Function FindBlockInOtherLayers(ByVal ALT As BlockInsert, ByVal notStr As String) As BlockInsert

        ' Val reads the leading number of the text, so a value with no leading digits yields 0.
        ' Such entries all match one another.
        Dim ust_id As Long = Val(ALT.Attributes(CAPRAZ_ID).DefaultValue)
        For Each lyr As Layers In ActiveDocumentHost.ActiveDoc1.Layers.CollectionLayers
            If Not lyr.Name.Contains(notStr) Then

                For Each enty As IntPtr In lyr.CollectionEntities
                    Dim ent As Entity = GCHandle.FromIntPtr(enty).Target
                    If ent.TypeAlt = EntityType.planlama_direk Then
                        Dim ust As BlockInsert = ent
                        Dim val1 As Long = Val(ust.Attributes(CAPRAZ_ID).DefaultValue)
                        ' The first match wins, so any later duplicates of the same id are never
                        ' returned.
                        If val1 = ust_id Then Return ust
                    End If
                Next
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' This is the polyline counterpart of FindBlockInOtherLayers and matches iletken entities by
    ''' CAPRAZ_ID. ALT's id is reread for each layer but is the same every time.
    ''' </summary>
    Public Function FindPolyLineInOtherLayers(ByVal ALT As PolyLineObj, ByVal notStr As String) As PolyLineObj
        For Each lyr As Layers In ActiveDocumentHost.ActiveDoc1.Layers.CollectionLayers
            Dim ust_id As Long = Val(ALT.Attributes(CAPRAZ_ID).DefaultValue)

            If Not lyr.Name.Contains(notStr) Then

                For Each enty As IntPtr In lyr.CollectionEntities
                    Dim ent As Entity = GCHandle.FromIntPtr(enty).Target
                    ' Only TypeAlt is checked before the entity is assigned to a PolyLineObj.
                    If ent.TypeAlt = EntityType.iletken Then
                        Dim ust As PolyLineObj = ent
                        Dim val1 As Long = Val(ust.Attributes(CAPRAZ_ID).DefaultValue)
                        If val1 = ust_id Then Return ust
                    End If
                Next
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Same match as FindBlockInOtherLayers, but with the layer filter inverted: only layers whose
    ''' name contains notStr are searched.
    ''' </summary>
    Public Function FindBlockInNamedLayer(ByVal ALT As BlockInsert, ByVal notStr As String) As BlockInsert

        Dim ust_id As Long = Val(ALT.Attributes(CAPRAZ_ID).DefaultValue)
        For Each lyr As Layers In ActiveDocumentHost.ActiveDoc1.Layers.CollectionLayers
            If lyr.Name.Contains(notStr) Then

                For Each enty As IntPtr In lyr.CollectionEntities
                    Dim ent As Entity = GCHandle.FromIntPtr(enty).Target
                    If ent.TypeAlt = EntityType.planlama_direk Then
                        Dim ust As BlockInsert = ent
                        Dim val1 As Long = Val(ust.Attributes(CAPRAZ_ID).DefaultValue)
                        If val1 = ust_id Then Return ust
                    End If
                Next
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Polyline counterpart of FindBlockInNamedLayer. It searches only layers whose name contains
    ''' notStr for an iletken entity with an equal CAPRAZ_ID.
    ''' </summary>
    Public Function FindPolyLineInNamedLayer(ByVal ALT As PolyLineObj, ByVal notStr As String) As PolyLineObj
        For Each lyr As Layers In ActiveDocumentHost.ActiveDoc1.Layers.CollectionLayers
            Dim ust_id As Long = Val(ALT.Attributes(CAPRAZ_ID).DefaultValue)
            If lyr.Name.Contains(notStr) Then
                For Each enty As IntPtr In lyr.CollectionEntities
                    Dim ent As Entity = GCHandle.FromIntPtr(enty).Target
                    If ent.TypeAlt = EntityType.iletken Then
                        Dim ust As PolyLineObj = ent
                        Dim val1 As Long = Val(ust.Attributes(CAPRAZ_ID).DefaultValue)
                        If val1 = ust_id Then Return ust
                    End If
                Next
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Makes two passes over the layers. The first clears block labels and KAT_NO values, and the
    ''' second clears EDS connection and lumped-load data on conductors. Both passes use the same
    ''' storey rule.
    ''' </summary>
    Public Sub ResetBlockValues(ByVal kat As Integer)
        For Each lyr As Layers In ActiveDocumentHost.ActiveDoc1.Layers.CollectionLayers
            For Each enty As IntPtr In lyr.CollectionEntities
                Dim ent As Entity = GCHandle.FromIntPtr(enty).Target
                If ent.Type = EntityType.Insert Then
                    If ent.TypeAlt = EntityType.planlama_direk Then
                        Dim blk As BlockInsert = ent

                        Dim pers_name_attr As String = blk.Attributes("Anahtar").DefaultValue
                        Dim kat_degistir As Boolean = False

                        ' An entity is reset when it has no KAT_NO, or when its value parses to
                        ' kat or to 0. With kat = 3, values "3" and "0" are reset, "2" is kept,
                        ' and text with no leading number counts as 0.
                        If blk.Attributes.ContainsKey("KAT_NO") Then
                            Dim kat_no As Integer = Val(blk.Attributes("KAT_NO").DefaultValue)
                            If kat_no = kat Or kat_no = 0 Then
                                kat_degistir = True
                            End If
                        Else
                            kat_degistir = True
                        End If
                        If kat_degistir Then
                            ' The label and KAT_NO are both set to the value returned by
                            ' mf.Class1.BOŞ_STRİNG().
                            CableCalculator.WriteLabel(blk, mf.Class1.BOŞ_STRİNG())
                            If blk.Attributes.ContainsKey("KAT_NO") Then
                                Dim struct As AttributeStructureShort = blk.Attributes("KAT_NO")
                                struct.DefaultValue = mf.Class1.BOŞ_STRİNG()
                                blk.Attributes("KAT_NO") = struct
                            End If
                        End If
                    End If
                End If
            Next
        Next

        ' This pass skips layers whose name contains YARDIMCI in any letter case.
        For Each lyr As Layers In ActiveDocumentHost.ActiveDoc1.Layers.CollectionLayers

            If Not lyr.Name.ToUpper.Contains("YARDIMCI") Then
                For Each enty As IntPtr In lyr.CollectionEntities
                    Dim ent As Entity = GCHandle.FromIntPtr(enty).Target
                    ' Insert and PolyLine entities with TypeAlt iletken are both accepted and
                    ' assigned to a PolyLineObj.
                    If (ent.Type = EntityType.Insert Or ent.Type = EntityType.PolyLine) AndAlso ent.TypeAlt = EntityType.iletken Then

                        Dim plin As PolyLineObj = ent
                        If plin.Attributes.ContainsKey(EDS_Hat_Bilgi_Key) Then

                            Dim kat_degistir As Boolean = False

                            ' Applies the same storey rule as the block pass.
                            If plin.Attributes.ContainsKey("KAT_NO") Then
                                Dim kat_no As Integer = Val(plin.Attributes("KAT_NO").DefaultValue)
                                If kat_no = kat Or kat_no = 0 Then
                                    kat_degistir = True
                                End If
                            Else
                                kat_degistir = True
                            End If

                            If kat_degistir Then
                                ' Clears the energized flag, the connection ids and the four
                                ' TopluYuk values. The struct is then stored back through the
                                ' attribute entry.
                                Dim temp As AttributeStructureShort = plin.Attributes(EDS_Hat_Bilgi_Key)
                                Dim bilgi As EdsHatBagliBilgi = temp.DefaultValue
                                bilgi.Enerjili = False
                                bilgi.BagliTrID = 0
                                bilgi.BagliHatIDler = Nothing
                                bilgi.EnerjiAldigiHatID = 0
                                bilgi.BagliDirekNo = 0
                                bilgi.TopluYuk_P = 0
                                bilgi.TopluYuk_R = 0
                                bilgi.TopluYuk_Faz = 0
                                bilgi.TopluYuk_diversite = 0

                                temp.DefaultValue = bilgi
                                plin.Attributes(EDS_Hat_Bilgi_Key) = temp
                            End If

                        End If
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears the connection data of the EDS lines fed from source n (BagliTrID = n), outside
    ''' YARDIMCI layers, so the next walk from that source starts from unconnected lines.
    ''' </summary>
    Public Sub ResetConnectionData(ByVal n As Integer)
        ' Layers whose name contains YARDIMCI in any letter case are skipped.
        For Each lyr As Layers In ActiveDocumentHost.ActiveDoc1.Layers.CollectionLayers
            If lyr.Name.ToUpper.Contains("YARDIMCI") Then Continue For
            For Each enty As IntPtr In lyr.CollectionEntities
                Dim ent As Entity = GCHandle.FromIntPtr(enty).Target
                ' Unlike ResetBlockValues, only entities whose Type is PolyLine are considered
                ' here.
                If ent.Type = EntityType.PolyLine AndAlso ent.TypeAlt = EntityType.iletken Then
                    Dim plin As PolyLineObj = ent
                    If plin.Attributes.ContainsKey(EDS_Hat_Bilgi_Key) Then
                        Dim temp As AttributeStructureShort = plin.Attributes(EDS_Hat_Bilgi_Key)
                        Dim bilgi As EdsHatBagliBilgi = temp.DefaultValue
                        ' Only lines fed from source n are cleared. With n = 4, a line with
                        ' BagliTrID 4 is reset and a line with BagliTrID 5 is untouched. The
                        ' TopluYuk values are kept here, unlike in ResetBlockValues.
                        If bilgi.BagliTrID = n Then
                            bilgi.Enerjili = False
                            bilgi.BagliTrID = 0
                            bilgi.BagliHatIDler = Nothing
                            bilgi.EnerjiAldigiHatID = 0
                            bilgi.BagliDirekNo = 0
                            temp.DefaultValue = bilgi
                            plin.Attributes(EDS_Hat_Bilgi_Key) = temp
                        End If
                    End If
                End If
            Next
        Next
    End Sub

End Module
End Namespace
