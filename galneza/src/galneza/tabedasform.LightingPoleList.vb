' Finds blocks of entity type planlama_direk that carry one of a fixed set of symbol-type
' attributes, and turns each one into a report row. The row holds the block's quantity attribute,
' its offset coordinates and a calculation label. The click handler stops at once in the
' SiralamaGirisi mode. Otherwise it scans the editable layers, turning each stored GCHandle
' pointer back into its entity and filtering on the block's adxblockname value. A second pass
' formats the collected blocks in scan order and passes the row list to
' AngleDimensionTools.BuildReport.
Imports System.Runtime.InteropServices
Imports ObjLib
Imports ObjLib.ActiveDocumentHost
Imports App.Drawing

Namespace galneza
    Partial Public Class tabedasform
        Inherits Form

        Private Sub ExportBlockData(sender As Object, e As EventArgs) Handles LightingPoleListMenu.Click

            ' When SiralamaGirisi is set, only DemoMessage runs, so nothing is copied to the
            ' clipboard or exported.
            If ActiveMainform1.SiralamaGirisi Then
                DemoMessage()
                Exit Sub
            End If
            Clipboard.SetText(EkipmanOnEki)
            Dim InsertAttPosList As New List(Of BlockInsert)
            Dim searchdictionary As Boolean = False
            ' Global_EntityAttributeSearching = 0 makes the layer test below keep layers whose
            ' name contains SozlukKatmanEki; any other value keeps only layers whose name lacks
            ' it.
            If ActiveMainform1.Dictionary_Father.Global_EntityAttributeSearching = 0 Then searchdictionary = True
            For Each ly As Layers In ActiveDoc1.Layers.LayerTable.CollectionLayerGenel
                ' Hidden, frozen and locked layers are skipped entirely.
                If ly.IsVisible = True And Not ly.isFrozen And Not ly.IsLocked Then
                    If ly.Name.Contains(SozlukKatmanEki) = searchdictionary Then
                        For Each gp1entla In ly.CollectionEntities
                            ' Layer collections hold IntPtr handles rather than objects, so each
                            ' one is turned back into a GCHandle to reach its Entity; a freed
                            ' handle would make Target throw.
                            Dim gp1Handle As GCHandle = GCHandle.FromIntPtr(gp1entla)
                            Dim gp1En As Entity = gp1Handle.Target
                            Select Case gp1En.TypeAlt
                                Case EntityType.planlama_direk
                                    ' The TypeAlt case above is what allows this entity to be
                                    ' treated as a BlockInsert.
                                    Dim BlockIns As BlockInsert = gp1En
                                    If Not BlockIns.Attributes Is Nothing Then
                                        ' Blocks with no attributes, no adxblockname key, or a
                                        ' symbol type outside the list below are left out of the
                                        ' report.
                                        If BlockIns.Attributes.ContainsKey(adxblockname) Then
                                            Select Case CStr(BlockIns.Attributes(adxblockname).DefaultValue)
                                                Case SembolReginSembolTipi, SembolTipiDirekTasima, SembolTipiEkipmanTanım, SembolTipiGFTM, SembolTipiÖlçümYeri, SembolTipiTekHatOrtakTablo, SembolTipiTekHatTablo, SembolTipiEtikett, SembolTipiTrafoMerkezi, SembolTipiKofre
                                                    InsertAttPosList.Add(BlockIns)
                                            End Select
                                        End If
                                    End If
                            End Select
                        Next
                    End If
                End If
            Next
            Dim exportliste As New List(Of String)
            Dim adet = 0
            For Each bl In InsertAttPosList
                adet += 1
                ' These attributes are indexed without a ContainsKey check, so every collected
                ' block is expected to carry adxblokADE, SembolSekliHesaplaTipi and the other keys
                ' read here.
                Dim ade As String = bl.Attributes(adxblokADE).DefaultValue
                Dim VitesSbSekli As String = bl.Attributes(adxblockname).DefaultValue
                Dim hsttpi As HesaplaTipi = bl.Attributes(SembolSekliHesaplaTipi).DefaultValue
                Dim HatNoktaID = ActiveMainform1.Dictionary_Father.CollectionBasesymbolName(bl)

                Dim ekipid As String = EkipmanOnEki & bl.Attributes(SembolKoduDefineKodu).DefaultValue 'Ekipman ID
                Dim etCTurTip As direktasimatip = bl.Attributes(SembolTipiDirekTasimaTipi).DefaultValue
                Dim etcturip As String = ActiveMainform1.Dictionary_Father.DirekTasimaTuru(etCTurTip, VitesSbSekli) 'Ekipman Tür String Adı
                Dim cnnstr As String = ""
                If bl.Attributes.ContainsKey(SembolDirektasimaYonu) Then
                    cnnstr = bl.Attributes(SembolDirektasimaYonu).DefaultValue
                End If

                ' The label stays RaporSatirBasi unless the block has a SembolHesapEki attribute;
                ' a HesaplaTipi outside the four cases also leaves it unchanged.
                Dim hesapMetni As String = RaporSatirBasi
                If bl.Attributes.ContainsKey(SembolHesapEki) Then
                    Select Case hsttpi
                        Case HesaplaTipi.Uzunluk
                            hesapMetni = HesapTipiUzunlukMetni
                        Case HesaplaTipi.Alan
                            hesapMetni = HesapTipiAlanMetni
                        Case HesaplaTipi.Adet
                            hesapMetni = HesapTipiAdetMetni
                        Case HesaplaTipi.Normal
                            hesapMetni = HesapTipiNormalMetni
                    End Select
                    Dim hesapEki = bl.Attributes(SembolHesapEki).DefaultValue
                    ' The suffix is appended, after EkipmanOnEki, only when it differs from
                    ' SembolHesapEkiVarsayilan.
                    If hesapEki <> SembolHesapEkiVarsayilan Then
                        hesapMetni &= EkipmanOnEki & hesapEki
                    End If
                    ' Only SembolTipiDirekTasima blocks that have a height attribute get the
                    ' height wrapped in YukseklikOnEki and YukseklikSonEki.
                    If VitesSbSekli = SembolTipiDirekTasima AndAlso bl.Attributes.ContainsKey(SembolDirekYuksekligi) Then
                        hesapMetni &= YukseklikOnEki & bl.Attributes(SembolDirekYuksekligi).DefaultValue & YukseklikSonEki
                    End If
                End If

                Dim enBuyukDeger As Double = 0
                If bl.Attributes.ContainsKey(SembolDegerListesi) Then
                    Dim degerler As String = bl.Attributes(SembolDegerListesi).DefaultValue
                    If degerler.Contains(RaporAyraci) Then
                        Dim parcalar() As String = degerler.Split("|"c)
                        For i = 0 To parcalar.Count - 1
                            If CDbl(parcalar(i).Split("="c)(1)) > enBuyukDeger Then
                                enBuyukDeger = CDbl(parcalar(i).Split("="c)(1))
                            End If
                        Next
                    ElseIf degerler.Contains(DegerAtamaIsareti) Then
                        enBuyukDeger = CDbl(degerler.Split("="c)(1))
                    End If
                End If

                Dim lstKablo As List(Of String) = ActiveMainform1.Dictionary_Father.KabloListesi
                Dim lstHat As List(Of String) = ActiveMainform1.Dictionary_Father.HatListesi
                Dim lstDirek As List(Of String) = ActiveMainform1.Dictionary_Father.DirekListesi
                Dim lstTrafo As List(Of String) = ActiveMainform1.Dictionary_Father.TrafoListesi
                Dim lstPano As List(Of String) = ActiveMainform1.Dictionary_Father.PanoListesi
                Dim lstPoly As List(Of PolyLineObj) = ActiveMainform1.Dictionary_Father.PolyLineListesi

                ' The row layout is RaporSatirBasi, quantity, separator, X, separator, Y,
                ' separator, label. For example, ade 3 gives RaporSatirBasi & "3" & RaporAyraci &
                ' X & RaporAyraci & Y & RaporAyraci & hesapMetni.
                Dim satir As String = RaporSatirBasi
                Dim xOteleme As Double = ActiveDoc1.Ayarlar.Koordinat.Oteleme.OtelemeX
                Dim yOteleme As Double = ActiveDoc1.Ayarlar.Koordinat.Oteleme.OtelemeY
                satir = satir & ade & RaporAyraci
                ' The document offset is added before rounding to four decimals. For example, X
                ' 12.34567 with OtelemeX 1000 becomes 1012.3457; ToString uses the current
                ' culture, and its decimal mark is then swapped via
                ' SayiAyiraciKaynak/SayiAyiraciHedef.
                satir = satir & Math.Round(bl.Origin.X + xOteleme, 4).ToString.Replace(SayiAyiraciKaynak, SayiAyiraciHedef) & RaporAyraci
                satir = satir & Math.Round(bl.Origin.Y + yOteleme, 4).ToString.Replace(SayiAyiraciKaynak, SayiAyiraciHedef) & RaporAyraci
                satir &= hesapMetni
                exportliste.Add(satir)
            Next

            ' The rows reach BuildReport in the order the layer scan found the blocks.
            AngleDimensionTools.BuildReport(exportliste, 0)
            exportliste = Nothing
        End Sub

    End Class
End Namespace
