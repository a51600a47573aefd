' Refreshes the active drawing in ordered passes over its layers. Conductor polylines get their
' voltage text, cable data and labels updated first. Poles are then re-resolved to their blocks,
' refresh their connected conductors and are queued. Queued poles move to a layer chosen by their
' calculation type, then pole and pole-group inserts are rescaled to SembolOlcek. Conductors
' shorter than 0.01 are dropped from every layer, and the view is refreshed last. Each layer
' stores IntPtr GCHandles, and every pass turns them back into Entity objects with
' GCHandle.FromIntPtr.
Imports ObjLib
Namespace Planlama
Partial Public Class classplanlama

    Public Shared Sub refresh()

        ' With no active document the whole refresh does nothing, including the final view update.
        If DocumentHost.ActiveDoc1 Is Nothing = False Then

            For Each laycur As Layers In DocumentHost.ActiveDoc1.Layers
                If laycur.IsVisible And laycur.isFrozen = False Then
                    If laycur.IsVisible Then
                        ' Each IntPtr is a GCHandle to the managed entity; FromIntPtr(h).Target
                        ' gives back the Entity object that the layer refers to.
                        For Each h As IntPtr In laycur.CollectionEntities
                            Dim gcHandle2000 As System.Runtime.InteropServices.GCHandle
                            gcHandle2000 = Runtime.InteropServices.GCHandle.FromIntPtr(h)
                            Dim ent1 = CType(gcHandle2000.Target, Entity)

                            Select Case ent1.Type
                                Case ObjLib.EntityType.LWPolyline
                                    If ent1.TypeAlt = ObjLib.EntityType.Elektrikhattİletken Then
                                        Dim polyiletken = CType(ent1, PolyLineObj)

                                        'İletken layerinin ismine göre gerilim yazısı düzeltiliyor..
                                        If polyiletken.Attributes.ContainsKey(DocumentHost.gerilimyazisiatt) Then
                                            ' If no layer-name marker below matches, the voltage
                                            ' text falls back to gerilim_iletkensiz2. The checks
                                            ' run in order and the first marker found in the layer
                                            ' name wins, so a name holding two markers takes the
                                            ' earlier branch.
                                            Dim yenigerilimyazisi As String = DocumentHost.gerilim_iletkensiz2
                                            If polyiletken._Layer.Name.Contains(DocumentHost.gerilim_iletken_0_4) = True Then
                                                yenigerilimyazisi = DocumentHost.gerilim_iletkensiz2
                                            ElseIf polyiletken._Layer.Name.Contains(DocumentHost.gerilim_BaraIletken_0_4) = True Then
                                                yenigerilimyazisi = DocumentHost.gerilim_iletkenli2
                                            ElseIf polyiletken._Layer.Name.Contains(DocumentHost.gerilim_iletken_14_36) = True Then
                                                yenigerilimyazisi = DocumentHost.gerilim_iletken_14_36_2
                                            ElseIf polyiletken._Layer.Name.Contains(DocumentHost.gerilim_BaraIletken_14_36) = True Then
                                                yenigerilimyazisi = DocumentHost.gerilim_BaraIletken_14_36_2
                                            ElseIf polyiletken._Layer.Name.Contains(DocumentHost.Gerilimal_iletken_10) = True Then
                                                yenigerilimyazisi = DocumentHost.Gerilimal_iletken_10
                                            ElseIf polyiletken._Layer.Name.Contains(DocumentHost.Gerilimal_BaraIletken_10) = True Then
                                                yenigerilimyazisi = DocumentHost.Gerilimal_BaraIletken_10
                                            ElseIf polyiletken._Layer.Name.Contains(DocumentHost.Gerilimorta) = True Then
                                                yenigerilimyazisi = DocumentHost.Gerilimorta
                                            End If

                                            ' The attribute is only written back when its current
                                            ' text differs from the computed one.
                                            If CStr(polyiletken.Attributes(DocumentHost.gerilimyazisiatt).DefaultValue) <> yenigerilimyazisi Then
                                                Dim att As ObjLib.AttributeStructureShort
                                                ' The entry is read, changed and assigned back
                                                ' through the indexer, so the new text is stored in
                                                ' the dictionary itself and not only in a local
                                                ' copy.
                                                att = polyiletken.Attributes(DocumentHost.gerilimyazisiatt)
                                                att.DefaultValue = yenigerilimyazisi
                                                polyiletken.Attributes(DocumentHost.gerilimyazisiatt) = att
                                            End If
                                        End If

                                        'iletken tipi
                                        iletken_data_guncelle(polyiletken)
                                        ' Cable data is refreshed before the label update and
                                        ' regen, so both see the current conductor type.
                                        polyiletken.direk_etiket_guncelle()
                                        polyiletken.regen()
                                    End If
                            End Select
                        Next
                    End If
                End If
            Next


            ' Poles are collected here and moved only after this scan ends, so no layer's entity
            ' list is changed while it is being enumerated.
            Dim direkler As New List(Of BlockInsert)
            For Each laycur As Layers In DocumentHost.ActiveDoc1.Layers
                If laycur.IsVisible And laycur.isFrozen = False Then
                    If laycur.IsVisible Then
                        For Each h As IntPtr In laycur.CollectionEntities
                            Dim gcHandle2000 As System.Runtime.InteropServices.GCHandle
                            gcHandle2000 = Runtime.InteropServices.GCHandle.FromIntPtr(h)
                            Dim ent1 = CType(gcHandle2000.Target, Entity)

                            Select Case ent1.Type
                                Case ObjLib.EntityType.Insert
                                    If ent1.TypeAlt = ObjLib.EntityType.direk Then
                                        Dim diko = CType(ent1, BlockInsert)
                                        ' The block reference is resolved by BlockName only when
                                        ' it is not already cached on the insert.
                                        If diko.blok1 Is Nothing Then
                                            diko.blok1 = DocumentHost.ActiveDoc1.GetBlock(diko.BlockName)
                                            If diko.blok1 Is Nothing Then
                                                diko.blok1 = DocumentHost.ActiveDoc1.GetBlock(diko.BlockName)
                                            End If
                                        End If

                                        'direk etiket guncelleme..
                                        diko.direk_etiket_guncelle()
                                        diko.regen()

                                        ' Conductors whose first or last point sits on this pole's
                                        ' origin are refreshed here, so they match the pole's
                                        ' updated state.
                                        diregeBagliiletkenTasi(diko)

                                        ' Only poles with a resolved block are queued for
                                        ' relocation. Their block name must not contain
                                        ' enerjibloklarınalınmasınıistemiyorum and their layer
                                        ' name must not contain DXF1içinekstra.
                                        If diko.blok1 Is Nothing = False Then
                                            If diko.blok1.Name.Contains(enerjibloklarınalınmasınıistemiyorum) = False Then
                                                If ent1._Layer.Name.Contains(DXF1içinekstra) = False Then
                                                    direkler.Add(diko)
                                                End If
                                            End If
                                        Else
                                            ' In this branch the block is looked up again by name.
                                            ' If found, the insert is pointed at that block's
                                            ' pafta2bloğu; otherwise the layers are added and the
                                            ' user is told the ID and block name. Either way the
                                            ' pole is not queued in this pass.
                                            diko.blok1 = DocumentHost.ActiveDoc1.GetBlock(diko.BlockName)
                                            If diko.blok1 Is Nothing Then
                                                diko.blok1 = DocumentHost.ActiveDoc1.GetBlock(diko.BlockName)
                                            End If

                                            If diko.blok1 Is Nothing = False Then
                                                diko.blok1 = DocumentHost.ActiveDoc1.GetBlock(diko.BlockName).pafta2bloğu
                                            Else
                                                layerleriekle()
                                                MsgBox(CStr(diko.ID) & " id numaralı " & diko.BlockName & " kodlu bilinmeyen blok bulundu..Çizim MDF bloklar içermiyor veya blok tekrar adlandırılmış ise,birebir aynı elemanları kapsayan blok kesif sayfasından ekleyiniz..")
                                            End If

                                        End If
                                    End If
                            End Select
                        Next
                    End If
                End If
            Next

            'direkler hesap tipine gore kendi layerlerine tasiniyor..
            Dim direklayer As Layers
            For Each direk In direkler
                ' Poles without the hesaplatipiatt attribute stay on their current layer.
                If direk.Attributes.ContainsKey(hesaplatipiatt) Then
                    ' The stored DefaultValue is converted to Integer and then to the HesaplaTipi
                    ' enum.
                    Dim hesaptipi As HesaplaTipi = CType(CInt(direk.Attributes(hesaplatipiatt).DefaultValue), HesaplaTipi)
                    ' The handle is removed from the old layer before it is added to the new one,
                    ' so the pole ends up listed in only one of these layers.
                    direk._Layer.CollectionEntities.Remove(direk.Handle)
                    Select Case hesaptipi
                        ' MalzemeMontaj and Mevcut poles go to hesaplanandireklayer; every other
                        ' calculation type goes to digerdireklayer.
                        Case HesaplaTipi.MalzemeMontaj, HesaplaTipi.Mevcut
                            direklayer = CType(DocumentHost.ActiveDoc1.GetLayer(hesaplanandireklayer), Layers)
                            direklayer.CollectionEntities.Add(direk.Handle)
                            ' _Layer is updated along with the list, so later removals by _Layer,
                            ' like the short-conductor cleanup below, target the right layer.
                            direk._Layer = direklayer
                            direk.regen()
                        Case Else
                            direklayer = CType(DocumentHost.ActiveDoc1.GetLayer(digerdireklayer), Layers)
                            direklayer.CollectionEntities.Add(direk.Handle)
                            direk._Layer = direklayer
                            direk.regen()
                    End Select
                End If
            Next

            For Each laycur As Layers In DocumentHost.ActiveDoc1.Layers
                If laycur.IsVisible And laycur.isFrozen = False Then
                    If laycur.IsVisible Then
                        For Each h As IntPtr In laycur.CollectionEntities
                            Dim gcHandle2000 As System.Runtime.InteropServices.GCHandle
                            gcHandle2000 = Runtime.InteropServices.GCHandle.FromIntPtr(h)
                            Dim ent1 = CType(gcHandle2000.Target, Entity)

                            Select Case ent1.Type
                                Case ObjLib.EntityType.Insert
                                    If ent1.TypeAlt = ObjLib.EntityType.direk Or ent1.TypeAlt = ObjLib.EntityType.direk_grubu2 Then
                                        Dim direkgrubu = CType(ent1, BlockInsert)

                                        ' A non-uniform scale keeps its X:Y ratio. For example,
                                        ' Scalex 2, ScaleY 1 and SembolOlcek 3 give Scalex 6 and
                                        ' ScaleY 3. Equal scales both become SembolOlcek.
                                        If direkgrubu.Scalex <> direkgrubu.ScaleY Then
                                            direkgrubu.Scalex = (direkgrubu.Scalex / direkgrubu.ScaleY) * SembolOlcek
                                        Else
                                            direkgrubu.Scalex = SembolOlcek
                                        End If
                                        direkgrubu.ScaleY = SembolOlcek

                                        'bbox update edilmeli
                                        direkgrubu.BBoxupdate()

                                        ' The bounding box is recomputed after the scale change
                                        ' and before regen, so the extents used later match the
                                        ' new size.
                                        direkgrubu.regen()

                                    End If
                            End Select
                        Next
                    End If
                End If
            Next


            ' Unlike the earlier passes, this cleanup walks every layer, hidden or frozen ones
            ' included. Entities are collected first and removed afterwards, so no list is changed
            ' mid-enumeration.
            Dim silinecekent1 As New List(Of Entity)
            'olur olmaz hattlar
            For Each laycur As Layers In DocumentHost.ActiveDoc1.Layers
                For Each h As IntPtr In laycur.CollectionEntities
                    Dim gcHandle2000 As System.Runtime.InteropServices.GCHandle
                    gcHandle2000 = Runtime.InteropServices.GCHandle.FromIntPtr(h)
                    Dim ent1 = CType(gcHandle2000.Target, Entity)

                    Select Case ent1.Type
                        Case ObjLib.EntityType.LWPolyline
                            If ent1.TypeAlt = ObjLib.EntityType.Elektrikhattİletken Then
                                Dim ilet1 = CType(ent1, PolyLineObj)

                                ' Zero-length and sub-0.01 conductors are both queued. A length of
                                ' 0.005 is removed, while exactly 0.01 is kept.
                                If ilet1.Lenght = 0 Then
                                    silinecekent1.Add(ent1)
                                ElseIf ilet1.Lenght < 0.01 Then
                                    silinecekent1.Add(ent1)
                                End If
                            End If
                    End Select

                Next
            Next

            For Each ent1 In silinecekent1
                ' Removal only takes the handle out of the owning layer's entity list.
                ent1._Layer.CollectionEntities.Remove(ent1.Handle)
            Next
            silinecekent1 = Nothing


            ' View update, redraw and refresh run once, after all passes have changed the drawing.
            DocumentHost.ActiveDoc1.updateview(False)
            DocumentHost.ActiveDoc1.redraw()
            DocumentHost.ActiveDoc1.refresh_Renamed()
        End If

    End Sub
    ''' <summary>
    ''' Makes sure the polyline has an iletkensayisiatt attribute, then fills it with a kablotipleri
    ''' object for the conductor type. The lookup uses a value m1 derived from the line voltage. The
    ''' attribute is left unchanged when the type is skipped or the lookup fails.
    ''' </summary>
    Public Shared Sub iletken_data_guncelle(ByVal poly1 As PolyLineObj)

        If poly1.Attributes.ContainsKey(iletkensayisiatt) = False Then
            ' A missing iletkensayisiatt is created with a Nothing value, so the indexer reads
            ' below find the key.
            Dim att As New ObjLib.AttributeStructureShort
            att.Name = iletkensayisiatt
            att.DefaultValue = Nothing
            poly1.AddAttribute(att)
        End If

        If poly1.Attributes.ContainsKey(iletkensayisiatt) Then

            Dim eskiiletkentipi = CStr(poly1.Attributes(iletkentipiatt).DefaultValue)
            Dim iletkensayisi = CStr(poly1.Attributes(iletkensayisiatt).DefaultValue)
            Dim iletkentipi = "" ' siradaki iletken

            ' The conductor type is the value of the first attribute whose key contains
            ' iletkensinifiAtt1, in the dictionary's order. If none matches, it stays the empty
            ' string.
            For i As Integer = 0 To poly1.Attributes.Count - 1
                If poly1.Attributes.Keys(i).Contains(iletkensinifiAtt1) = True Then
                    iletkentipi = CStr(poly1.Attributes.Values(i).DefaultValue)
                    Exit For
                End If
            Next

            ' Voltage defaults to 33.0 when the attribute is absent. If the attribute exists but
            ' holds Nothing, the Gerilim of a freshly created EdsHatBagliBilgi is used instead.
            Dim gerilim1 = 33.0
            If poly1.Attributes.ContainsKey(DocumentHost.gerilimsembolüelektrikatt) Then
                Dim ads1 = poly1.Attributes(DocumentHost.gerilimsembolüelektrikatt).DefaultValue
                Dim ads11 As EdsHatBagliBilgi
                If ads1 Is Nothing = True Then
                    ads11 = New EdsHatBagliBilgi
                Else
                    ads11 = CType(ads1, EdsHatBagliBilgi)
                End If

                gerilim1 = ads11.Gerilim
            End If

            ' Voltage bands map to m1 as follows: below 2 gives 20, 2 up to 11 gives 80, 11 up to
            ' 38 gives 150, and 38 or more gives 20. For example, the default 33.0 falls in the
            ' 21–38 band and gives 150.
            Dim m1 = 0.0
            Dim b1 = gerilim1
            If b1 < 2 Then
                m1 = 20.0

            ElseIf b1 < 7 Then
                m1 = 80.0

            ElseIf b1 < 11 Then
                m1 = 80.0

            ElseIf b1 < 21 Then
                m1 = 150.0

            ElseIf b1 < 38 Then
                m1 = 150.0

            Else
                m1 = 20.0

            End If


            ' The lookup is skipped when the type equals lastattvalue or contains sonsuzzz.
            If iletkentipi <> DocumentHost.lastattvalue And
                iletkentipi.Contains(DocumentHost.sonsuzzz) = False Then

                Dim kab1 As kablotipleri
                kab1 = New kablotipleri

                ' With no price book selected, a name is built from two registry settings read by
                ' GetSetting under DocumentHost.pro, joined with "_". fiktifmalzemeismi replaces
                ' it when it equals lastattvalue, and bfGuncelle is then called with it.
                If SecilenBirimFiyatKitabi Is Nothing Then
                    Dim ismimdf1 = GetSetting(DocumentHost.pro, katalogsection, katalogsec1, "")
                    Dim ismimdf012 = GetSetting(DocumentHost.pro, katalogsection, katalogsec1 & "mdfadres1", "")

                    Dim yeniismimdf1 = ismimdf1 & "_" & ismimdf012
                    If yeniismimdf1 = DocumentHost.lastattvalue Then
                        yeniismimdf1 = fiktifmalzemeismi
                    End If
                    bfGuncelle(yeniismimdf1)
                End If

                'eger ucretsiz ise onu sec
                If SecilenBirimFiyatKitabi = "ucretsiz" Then
                    If iletkentipi.Split("|"c)(0).Contains(DemetOzdeş) = True Then
                        kab1 = GetDirenc_r_x_c_2025(iletkentipi, 1000, True, m1, True)
                    Else
                        kab1 = GetDirenc_r_x_c(iletkentipi, 1000, True, m1, True)
                    End If
                Else
                    kab1 = GetDirenc_r_x_c(iletkentipi, 1000, True, m1, True)
                End If

                ' A positive-infinity Direnc20_derece is treated as a failed lookup: a message
                ' names the polyline ID and type, and the stored cable data is left as it was.
                If kab1.Direnc20_derece = Double.PositiveInfinity Then
                    MsgBox(CStr(poly1.ID) & " idli iletken imalat listesinden " & iletkentipi & " düzgün seçilmemiş")
                Else
                    Dim att = poly1.Attributes(iletkensayisiatt)
                    ' The whole kablotipleri object is stored as the attribute's DefaultValue,
                    ' which is what later reads of iletkensayisiatt receive.
                    att.DefaultValue = kab1
                    poly1.Attributes(iletkensayisiatt) = att
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Finds conductor polylines on visible, unfrozen, unlocked layers whose first or last point
    ''' lies on the pole origin and passes each to DXFcizim.cet_hatt_guncelle when that form object
    ''' exists. A line with both ends on the origin is passed twice.
    ''' </summary>
    Public Shared Sub diregeBagliiletkenTasi(ByVal direk1 As ObjLib.BlockInsert)

        Dim diregin_bagli_iletken_noktasi = direk1.Origin
        For Each laycur As Layers In DocumentHost.ActiveDoc1.Layers
            If laycur.IsVisible And laycur.isFrozen = False And laycur.IsLocked = False Then
                For Each h As IntPtr In laycur.CollectionEntities
                    Dim gcHandle2000 As System.Runtime.InteropServices.GCHandle
                    gcHandle2000 = Runtime.InteropServices.GCHandle.FromIntPtr(h)
                    Dim ent1 = CType(gcHandle2000.Target, Entity)

                    Select Case ent1.Type
                        Case ObjLib.EntityType.LWPolyline
                            If ent1.TypeAlt = ObjLib.EntityType.Elektrikhattİletken Then
                                Dim poly1 = CType(ent1, PolyLineObj)

                                ' The match tests X and Y separately, each within 0.01, so the
                                ' tolerance is a square box. For example, origin (100, 50) matches
                                ' a start point of (100.004, 49.995).
                                If Math.Abs(poly1.Points(0).Location.X - diregin_bagli_iletken_noktasi.X) < 0.01 Then
                                    If Math.Abs(poly1.Points(0).Location.Y - diregin_bagli_iletken_noktasi.Y) < 0.01 Then
                                        If poly1.TypeAlt = ObjLib.EntityType.Elektrikhattİletken Then
                                            If DocumentHost.ActiveMainform1.DXFcizim Is Nothing = False Then
                                                DocumentHost.ActiveMainform1.DXFcizim.cet_hatt_guncelle(poly1)
                                            End If
                                        End If
                                    End If
                                End If
                                ' The last point is tested independently of the first, so a
                                ' conductor starting or ending at the pole is refreshed either
                                ' way.
                                If Math.Abs(poly1.Points(poly1.Points.Count - 1).Location.X - diregin_bagli_iletken_noktasi.X) < 0.01 Then
                                    If Math.Abs(poly1.Points(poly1.Points.Count - 1).Location.Y - diregin_bagli_iletken_noktasi.Y) < 0.01 Then
                                        If poly1.TypeAlt = ObjLib.EntityType.Elektrikhattİletken Then
                                            If DocumentHost.ActiveMainform1.DXFcizim Is Nothing = False Then
                                                DocumentHost.ActiveMainform1.DXFcizim.cet_hatt_guncelle(poly1)
                                            End If
                                        End If
                                    End If


                                End If
                            End If
                    End Select
                Next
            End If
        Next
    End Sub

End Class
End Namespace
