' Builds a tab-separated report of selected blocks and passes it to
' AngleDimensionTools.ExportGridsToWorksheet when NewPoleTraverseListMenu is clicked.
' BuildAndCopyReport first gathers BlockInsert entities of type planlama_direk from layers in
' AllLayers.NotDark whose name contains RaporLayerAdi. It keeps only those whose
' HesaplaDisBoyutDesc value is MakineTipi, MakineGrubu or ArmaturTipi. It sorts them by their
' SecilenGrupInfo text and builds one row per block from three sources: the block's attributes,
' lists read from ActiveMainform1.A94, and the station records packed into the IstasyonOrjinDesc
' attribute. Each row is built inside its own Try, so a block that throws is reported in a message
' box and left out while the others continue.
Imports ObjLib
Imports App.Drawing

Namespace galneza
Partial Public Class tabedasform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in one pass: collect, sort, build rows, export. Rows are numbered from 1 in sorted
    ''' order, and the number only advances for rows that finish.
    ''' </summary>
    Private Sub BuildAndCopyReport(sender As System.Object, e As System.EventArgs) Handles NewPoleTraverseListMenu.Click
        ' When A6() returns True, the handler shows DemoMessage and returns before A5024 or the
        ' clipboard is touched.
        If ActiveDocumentHost.ActiveMainform1.A6() Then DemoMessage() : Exit Sub
        ActiveDocumentHost.ActiveMainform1.A94.A5024 = True
        Clipboard.SetText(CommandChar)
        Dim secilenblockRefs As New List(Of BlockInsert)
        Dim sortedList As New List(Of String)
        ' A layer whose name does not contain RaporLayerAdi is skipped whole, so none of its
        ' entities are looked at.
        For Each item As Layers In ActiveDocumentHost.ActiveDoc1.AllLayers.NotDark.Values
            If Not item.Name.Contains(DataStrings.RaporLayerAdi) Then Continue For
            For Each item2 In item.CollectionEntities
                ' CollectionEntities holds IntPtr values; GCHandle.FromIntPtr turns each back into
                ' its handle, and Target gives the managed object, which is cast to Entity.
                Dim gch As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(item2)
                Dim e1 As Entity = DirectCast(gch.Target, Entity)
                If e1.TypeAlt <> EntityType.planlama_direk Then Continue For 'blok değilse
                ' The assignment converts Entity to BlockInsert without a cast keyword; the
                ' TypeAlt test above is what limits this to planlama_direk entities.
                Dim blockRef As BlockInsert = e1
                If blockRef.Attributes Is Nothing Then Continue For
                If Not blockRef.Attributes.ContainsKey(HesaplaDisBoyutDesc) Then Continue For
                Dim tipid As String = blockRef.Attributes(HesaplaDisBoyutDesc).DefaultValue
                If tipid <> MakineTipi AndAlso tipid <> MakineGrubu AndAlso tipid <> ArmaturTipi Then Continue For
                ' The block enters secilenblockRefs before the SecilenGrupInfo check. A block
                ' lacking that attribute therefore sits in secilenblockRefs but gets no sortedList
                ' entry, so it never produces a row; the message box names its ID.
                secilenblockRefs.Add(blockRef)
                If Not blockRef.Attributes.ContainsKey(SecilenGrupInfo) Then MsgBox(blockRef.ID & " ID li BLOGUN SECILENLER2 BLOGUNDA DEGER OLUSTURMAK LAZIM") : Continue For
                ' Each sort key is the group text, then TabSeparator, then the block Handle. Sort
                ' therefore orders blocks by group text and breaks ties by the handle's text; for
                ' example, keys G2<sep>41 and G1<sep>90 come out with G1 first.
                sortedList.Add(blockRef.Attributes(SecilenGrupInfo).DefaultValue & TabSeparator & blockRef.Handle.ToString)
            Next
        Next
        sortedList.Sort()
        Dim liste As New List(Of String)
        Dim satirsayisi As Integer = 0
        For Each i As String In sortedList
            ' Field 1 of the split is the handle text added when the key was built; it is the only
            ' link back to the block object.
            Dim strsplitarr() = i.Split(TabSeparator)
            Dim sonID As String = strsplitarr(1)
            Dim blockref As BlockInsert = Nothing
            ' Linear search comparing handle text; the first block with that handle is used for
            ' the row.
            For Each abr In secilenblockRefs
                If abr.Handle.ToString = sonID Then blockref = abr : Exit For
            Next
            If blockref Is Nothing Then Continue For
            ' The index is counted before the Try and given back in the Catch when the row
            ' fails, so the exported indices stay consecutive.
            satirsayisi = satirsayisi + 1
            Try
                ' The Listelendi flag is written before any other field of the row is read, so a
                ' block whose row later fails in this Try still keeps the flag.
                If blockref.Attributes.ContainsKey(DirekOzellikDesc) Then
                    Dim direkozellik As AttributeStructureShort = blockref.Attributes(DirekOzellikDesc)
                    Dim ozellikflag As DirekOzellikFlag = direkozellik.DefaultValue
                    If Not ozellikflag.HasFlag(DirekOzellikFlag.Listelendi) Then
                        ' Adding equals Or here only because HasFlag has just shown the bit is
                        ' clear; adding onto a set bit would carry into the next bit.
                        ozellikflag = ozellikflag + DirekOzellikFlag.Listelendi
                        direkozellik.DefaultValue = ozellikflag
                        ' The changed structure is stored back under the same key, so the block
                        ' keeps the flag after the export.
                        blockref.Attributes(DirekOzellikDesc) = direkozellik
                    End If
                End If
                Dim madde2 As String = blockref.Attributes(SecilenGrupInfo).DefaultValue
                Dim madde4 As String = blockref.Attributes(HesaplaDisBoyutDesc).DefaultValue
                ' If this or another direct attribute lookup throws, the Catch below drops the row
                ' and gives its number back.
                Dim madde12 As HesaplaTipi = blockref.Attributes(DataStrings.HesaplaTipiDesc).DefaultValue
                ' madde2, madde4 and madde12 are read before BlokBilgisiniYenile is called.
                ' madde5, direktasimatipi and every later attribute are read after it, so they see
                ' whatever that call leaves in the block.
                Dim yenilemesonucu As Object = ActiveDocumentHost.ActiveMainform1.A94.BlokBilgisiniYenile(blockref)
                ' madde5 is CommandChar followed by the HesaplaCalismaSuresiDesc value; it ends up
                ' in exactly one of three columns, chosen by HesapTipiStrDesc.
                Dim madde5 As String = CommandChar & blockref.Attributes(DataStrings.HesaplaCalismaSuresiDesc).DefaultValue
                Dim direktasimatipi As direktasimatip = blockref.Attributes(DataStrings.DirekTasimaTipiDesc).DefaultValue
                Dim yonbilgisistr As String = ActiveDocumentHost.ActiveMainform1.A94.A6700(direktasimatipi, madde4)
                ' For ArmaturTipi blocks the A6700 text is replaced by ArmaturTipi itself, so the
                ' direction column shows the type for them.
                If madde4 = ArmaturTipi Then yonbilgisistr = ArmaturTipi
                Dim istasyonorjinItem As String = DataStrings.NotBelirlenmisStr
                ' Without IstasyonOrjinDesc, the origin stays NotBelirlenmisStr. All
                ' station-record parsing is then skipped, and the four list columns keep their
                ' start values.
                If blockref.Attributes.ContainsKey(DataStrings.IstasyonOrjinDesc) Then istasyonorjinItem = blockref.Attributes(DataStrings.IstasyonOrjinDesc).DefaultValue
                Dim maxistasyonyukubul As Double = 0
                ' When the value contains VirtualLineSplit, it is split on '|' and the largest
                ' number after the first '=' in any part is kept, so 'a=3|b=7' gives 7. A single
                ' part is read directly. Text and Double are compared through late numeric
                ' conversion, so a part without '=' or with non-numeric text throws and drops the
                ' row.
                If blockref.Attributes.ContainsKey(DataStrings.SiraliIstasyonDesc) Then
                    Dim strsiralistasyont As String = blockref.Attributes(DataStrings.SiraliIstasyonDesc).DefaultValue
                    If strsiralistasyont <> DataStrings.NotBelirlenmisStr Then
                        If strsiralistasyont.Contains(DataStrings.VirtualLineSplit) Then
                            Dim vargruparr() As String = strsiralistasyont.Split("|"c)
                            For ast As Integer = 0 To vargruparr.Count - 1
                                If vargruparr(ast).Split("=")(1) > maxistasyonyukubul Then maxistasyonyukubul = vargruparr(ast).Split("=")(1)
                            Next
                        Else
                            maxistasyonyukubul = strsiralistasyont.Split("=")(1)
                        End If
                    End If
                End If
                Dim liste13 As List(Of String) = ActiveDocumentHost.ActiveMainform1.A94.A137
                Dim liste14 As List(Of String) = ActiveDocumentHost.ActiveMainform1.A94.A138
                Dim listeparistasyon As List(Of String) = ActiveDocumentHost.ActiveMainform1.A94.A139
                Dim liste15 As List(Of String) = ActiveDocumentHost.ActiveMainform1.A94.A140
                Dim liste16 As List(Of String) = ActiveDocumentHost.ActiveMainform1.A94.A141
                Dim liste17 As List(Of PolyLineObj) = ActiveDocumentHost.ActiveMainform1.A94.A142
                ' Each row starts with NotBelirlenmisStr, then the row number, group text and
                ' direction text, each closed by TabSeparator.
                Dim ser1 As String = DataStrings.NotBelirlenmisStr
                ser1 = ser1 & satirsayisi & TabSeparator
                ser1 = ser1 & madde2 & TabSeparator
                ser1 = ser1 & yonbilgisistr & TabSeparator
                Dim istasyonbilgisistr As String = DataStrings.NotBelirlenmisStr
                ' With an empty liste17, the station column keeps NotBelirlenmisStr. For
                ' MakineGrubu, every polyline is scanned and the last one whose POLYLINEBLOKTIPI
                ' is MakineGrubu supplies the label. For other types, the first polyline's Etiket
                ' is used.
                If liste17.Count > 0 Then
                    If madde4 = MakineGrubu Then
                        For igs As Integer = 0 To liste17.Count - 1
                            Dim hat As PolyLineObj = liste17(igs)
                            If hat.Attributes.ContainsKey(POLYLINEBLOKTIPI) Then
                                If hat.Attributes(POLYLINEBLOKTIPI).DefaultValue = MakineGrubu Then
                                    ' Any VirtualLineSplit inside the station label is replaced by
                                    ' '_grubu' before it goes into the column.
                                    istasyonbilgisistr = hat.Attributes(POLYLINEISTASYONETIKET).DefaultValue.ToString.Replace(DataStrings.VirtualLineSplit, "_grubu")
                                End If
                            End If
                        Next
                    Else
                        istasyonbilgisistr = liste17(0).Etiket
                    End If
                End If
                ser1 = ser1 & istasyonbilgisistr & TabSeparator
                Dim strhestipi As String = blockref.Attributes(DataStrings.HesapTipiStrDesc).DefaultValue
                Dim geomsol As String = DataStrings.NotBelirlenmisStr
                Dim geomag As String = DataStrings.NotBelirlenmisStr
                Dim geomhapr1 As String = DataStrings.NotBelirlenmisStr
                Dim roundhapr2 As String = DataStrings.NotBelirlenmisStr
                ' madde5 goes to the right column for SagTarafStr, the left column for
                ' SolTarafStr, and the fourth column for anything else. geomhapr1 is never filled,
                ' so its column always holds NotBelirlenmisStr.
                If strhestipi = DataStrings.SagTarafStr Then
                    geomag = madde5
                ElseIf strhestipi = DataStrings.SolTarafStr Then
                    geomsol = madde5
                Else
                    roundhapr2 = madde5
                End If
                ser1 = ser1 & geomsol & TabSeparator
                ser1 = ser1 & geomag & TabSeparator
                ser1 = ser1 & geomhapr1 & TabSeparator
                ser1 = ser1 & roundhapr2 & TabSeparator
                Dim onayliste13str As String = DataStrings.NotBelirlenmisStr
                Dim onayliste14str As String = DataStrings.NotBelirlenmisStr
                Dim onayliste15str As String = DataStrings.NotBelirlenmisStr
                Dim onayliste16str As String = DataStrings.NotBelirlenmisStr
                ' listetext and listeSite are per-row tallies of {type, count} pairs. They are
                ' built from the station records and written out later in first-seen order.
                Dim listetext As New List(Of String())
                Dim listeSite As New List(Of String())
                If istasyonorjinItem <> DataStrings.NotBelirlenmisStr Then
                    ' The origin text is one record unless it contains VirtualLineSplit, in which
                    ' case it is split on '|'. Each record is ';'-separated: field 0 picks the
                    ' branch, field 1 is a subtype, field 2 holds the value text, and field 3 is
                    ' copied to the output or read as a count.
                    Dim vrparr() As String = {istasyonorjinItem}
                    If istasyonorjinItem.Contains(DataStrings.VirtualLineSplit) Then
                        vrparr = istasyonorjinItem.Split("|"c)
                    End If
                    For ast As Integer = 0 To vrparr.Count - 1
                        Dim vrparr2() As String = vrparr(ast).Split(";")
                        ' A leading MakineHelpChar on field 0 is stripped, so such a record
                        ' matches the same Case as one without it.
                        If Strings.Left(vrparr2(0), 1) = MakineHelpChar Then vrparr2(0) = Strings.Right(vrparr2(0), vrparr2(0).Length - 1)
                        ' The second rewrite tests field 0 after the first rewrite, not the
                        ' original text.
                        If vrparr2(0).Contains(DataStrings.HesaplaOnlistesi3SiteDesc) AndAlso vrparr2(0).Contains(DataStrings.ListeIstasyonTipiMin) Then vrparr2(0) = DataStrings.HesaplaOnlistesi3TipiMin
                        If vrparr2(0).Contains(DataStrings.HesaplaOnlistesi3SiteDesc) AndAlso vrparr2(0).Contains(DataStrings.ListeIstasyonTipi) Then vrparr2(0) = DataStrings.HesaplaOnlistesi3Tipi
                        Select Case vrparr2(0)
                            ' Method records add one entry to onayliste14str: LineObjectSeparator,
                            ' one of two names chosen from field 1, then CustomCharValue1. No
                            ' field 3 is written here, and a subtype matching neither case writes
                            ' NotBelirlenmisStr as the name.
                            Case DataStrings.YontemGrubu1, DataStrings.YontemGrubu2
                                Dim yontemx As String = DataStrings.NotBelirlenmisStr
                                If Not vrparr2(1).Contains(DataStrings.OnlisteAltTipi) Then
                                    Select Case vrparr2(1)
                                        Case DataStrings.YontemTipi1
                                            yontemx = DataStrings.HesaplaOnlistesi3TipiNama
                                        Case DataStrings.YontemTipi2
                                            yontemx = DataStrings.HesaplaOnlistesi3TipiBuyuk
                                    End Select
                                Else
                                    Select Case vrparr2(1)
                                        Case DataStrings.YontemAltTipi1
                                            yontemx = DataStrings.HesaplaOnlistesi3TipiNama
                                        Case DataStrings.YontemAltTipi2
                                            yontemx = DataStrings.HesaplaOnlistesi3TipiBuyuk
                                    End Select
                                End If
                                onayliste14str = onayliste14str & LineObjectSeparator & yontemx & CustomCharValue1
                            ' Records whose field 1 matches one of the five listed subtypes go raw
                            ' to onayliste13str. All others are turned into a prefix plus a scaled
                            ' position and go to onayliste14str. Both entries have the form field
                            ' 3, LineObjectSeparator, code, CustomCharValue1.
                            Case DataStrings.HesaplaOnlistesi3TipiMin, DataStrings.IstasyonGrubu2
                                Dim istasyonrakamijk As String = vrparr2(2).Split(" ")(0)
                                ' Three subtypes are matched with Contains and two by exact
                                ' equality, so only those two need field 1 to match in full.
                                If (vrparr2(1).Contains(DataStrings.HesaplaOnlistesi2Tipi) Or vrparr2(1).Contains(DataStrings.OnlisteIstasyonPolitur) Or vrparr2(1).Contains(DataStrings.OnlisteIstasyonTamponlama) Or vrparr2(1) = DataStrings.OnlisteIstasyonBekleme Or vrparr2(1) = DataStrings.OnlisteIstasyonKuru) Then
                                    onayliste13str = onayliste13str & vrparr2(3) & LineObjectSeparator & istasyonrakamijk & CustomCharValue1
                                Else
                                    ' pozitn takes the first word of field 2, applies two Replace
                                    ' calls, multiplies the text by 100 and rounds with CInt, so a
                                    ' word reading 2.5 gives 250. Non-numeric text throws here and
                                    ' drops the whole row.
                                    Dim pozitn As Integer = CInt(vrparr2(2).Split(" ")(0).Replace(EndChar, DatabaseSeperatoryoksa).Replace(MakineHelpChar, DataStrings.NotBelirlenmisStr) * 100)
                                    If Not vrparr2(1).Contains(DataStrings.OnlisteAltTipi) Then
                                        ' Without OnlisteAltTipi, the prefix is chosen by the part
                                        ' of field 1 before the first '-'. A part matching no Case
                                        ' leaves istasyonrakamijk as the raw first word of field
                                        ' 2.
                                        Select Case vrparr2(1).Split("-")(0)
                                            Case DataStrings.OnlisteSiteListesi
                                                istasyonrakamijk = DataStrings.OnSite & pozitn
                                            Case DataStrings.OnlisteAsListesi
                                                istasyonrakamijk = "AS" & pozitn
                                            Case DataStrings.OnlisteIstasyonListesi
                                                istasyonrakamijk = DataStrings.Oisf & pozitn
                                            Case DataStrings.OnlisteLastikListesi
                                                istasyonrakamijk = DataStrings.OLF & pozitn
                                            Case DataStrings.OnlisteTavanListesi
                                                istasyonrakamijk = "OTF" & pozitn
                                            Case DataStrings.OnlisteArkaListesi
                                                istasyonrakamijk = "OBK" & pozitn
                                            Case DataStrings.OnlisteKapiListesi
                                                istasyonrakamijk = "OKK" & pozitn
                                            Case DataStrings.OnlisteEkstraListesi
                                                istasyonrakamijk = "OEK" & pozitn
                                            Case DataStrings.OnlisteAaListesi
                                                istasyonrakamijk = "AA" & pozitn
                                            Case DataStrings.HesaplaZoneListesi
                                                istasyonrakamijk = "ZS" & pozitn
                                            Case DataStrings.OnlisteZaListesi
                                                istasyonrakamijk = "ZA" & pozitn
                                            Case DataStrings.OnlisteZzListesi
                                                istasyonrakamijk = "ZZ" & pozitn
                                            Case DataStrings.OnlisteArListesi
                                                istasyonrakamijk = "AR" & pozitn
                                            Case DataStrings.OnlisteAoListesi
                                                istasyonrakamijk = "AO" & pozitn
                                            Case DataStrings.OnlisteSoListesi
                                                istasyonrakamijk = "SO" & pozitn
                                            Case DataStrings.OnlisteOvListesi
                                                istasyonrakamijk = "OV" & pozitn
                                            Case DataStrings.OnlisteKsListesi
                                                istasyonrakamijk = "KS" & pozitn
                                            Case DataStrings.OnlisteAtListesi
                                                istasyonrakamijk = "AT" & pozitn
                                            Case DataStrings.OnlisteOhListesi
                                                istasyonrakamijk = "OH" & pozitn
                                            Case DataStrings.OnlisteDigerListesi
                                                istasyonrakamijk = DataStrings.DigerOnek & pozitn
                                        End Select
                                    Else
                                        ' With OnlisteAltTipi, the prefix comes from keys searched
                                        ' in field 2. Every If is tested, so when several keys
                                        ' occur the last matching one sets the code; with none,
                                        ' the raw first word remains.
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar01) Then istasyonrakamijk = DataStrings.OnSite & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar02) Then istasyonrakamijk = "AS" & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar03) Then istasyonrakamijk = DataStrings.Oisf & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar04) Then istasyonrakamijk = DataStrings.OLF & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar05) Then istasyonrakamijk = "OTF" & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar06) Then istasyonrakamijk = "OBK" & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar07) Then istasyonrakamijk = "OKK" & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar08) Then istasyonrakamijk = "OEK" & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar09) Then istasyonrakamijk = "AA" & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar10) Then istasyonrakamijk = "ZS" & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar11) Then istasyonrakamijk = "ZA" & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar12) Then istasyonrakamijk = "ZZ" & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar13) Then istasyonrakamijk = "AR" & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar14) Then istasyonrakamijk = "AO" & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar15) Then istasyonrakamijk = "SO" & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar16) Then istasyonrakamijk = "OV" & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar17) Then istasyonrakamijk = "KS" & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar18) Then istasyonrakamijk = "AT" & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar19) Then istasyonrakamijk = "OH" & pozitn
                                        If vrparr2(2).Contains(DataStrings.AltTipAnahtar20) Then istasyonrakamijk = DataStrings.DigerOnek & pozitn
                                    End If
                                    onayliste14str = onayliste14str & vrparr2(3) & LineObjectSeparator & istasyonrakamijk & CustomCharValue1
                                End If
                            Case DataStrings.HesaplaOnlistesi3Tipi, DataStrings.KodGrubu2, DataStrings.KodGrubu3
                                Dim eskikodlar() As String = {DataStrings.EskiKod01, DataStrings.EskiKod02, DataStrings.EskiKod03, DataStrings.AltTipAnahtar05, DataStrings.EskiKod04, DataStrings.EskiKod05, DataStrings.EskiKod06, DataStrings.EskiKod07, DataStrings.EskiKod08, DataStrings.EskiKod09, DataStrings.EskiKod10, DataStrings.EskiKod11, DataStrings.EskiKod12, DataStrings.EskiKod13, DataStrings.EskiKod14, DataStrings.EskiKod15, DataStrings.EskiKod16, DataStrings.EskiKod17, DataStrings.EskiKod18, DataStrings.EskiKod19, DataStrings.EskiKod20, DataStrings.EskiKod21, DataStrings.EskiKod22, DataStrings.EskiKod23, DataStrings.EskiKod24, DataStrings.EskiKod25, DataStrings.EskiKod26, DataStrings.EskiKod27, DataStrings.EskiKod28}
                                Dim kodlar() As String = {DataStrings.YeniKod01, DataStrings.YeniKod02, DataStrings.YeniKod03, DataStrings.YeniKod04, DataStrings.YeniKod05, DataStrings.YeniKod06, DataStrings.YeniKod07, DataStrings.YeniKod08, DataStrings.YeniKod09, DataStrings.YeniKod10, DataStrings.YeniKod11, DataStrings.YeniKod12, DataStrings.YeniKod13, DataStrings.YeniKod14, DataStrings.YeniKod15, DataStrings.YeniKod16, DataStrings.YeniKod17, DataStrings.YeniKod18, DataStrings.YeniKod19, DataStrings.YeniKod20, DataStrings.YeniKod21, DataStrings.YeniKod22, DataStrings.YeniKod23, DataStrings.YeniKod24, DataStrings.YeniKod25, DataStrings.YeniKod26, DataStrings.YeniKod27, DataStrings.YeniKod28, DataStrings.YeniKod29, DataStrings.YeniKod30, DataStrings.YeniKod31, DataStrings.YeniKod32}
                                ' vrstr is the first word of field 2 with KaldirilacakKarakter
                                ' removed. kod is the upper-cased text before any '(', so
                                ' 'ab12(c)' gives 'AB12', which also loses its first letter when
                                ' that letter is KodOnEki.
                                Dim vrstr As String = vrparr2(2).Split(" ")(0).Replace(DataStrings.KaldirilacakKarakter, DataStrings.NotBelirlenmisStr)
                                Dim error15 As Boolean = False
                                Dim kod As String = vrstr.ToUpper.Split("(")(0)
                                If Strings.Left(kod, 1) = DataStrings.KodOnEki Then kod = Mid(kod, 2, Len(kod))
                                For irpp As Integer = 0 To kodlar.Count - 1
                                    ' Contains also matches partial codes, so the first code in
                                    ' kodlar that contains the text wins. An empty kod is
                                    ' contained in every code and picks the first one.
                                    If kodlar(irpp).ToUpper.Contains(kod) Then
                                        vrstr = kodlar(irpp)
                                        error15 = True
                                        Exit For
                                    End If
                                Next
                                ' error15 is True when a code was found; the record then goes to
                                ' onayliste13str with the full code from kodlar. When nothing
                                ' matched, the cleaned text goes to onayliste14str instead.
                                If Not error15 Then
                                    onayliste14str = onayliste14str & vrparr2(3) & LineObjectSeparator & vrstr & CustomCharValue1
                                Else
                                    onayliste13str = onayliste13str & vrparr2(3) & LineObjectSeparator & vrstr & CustomCharValue1
                                End If
                            Case DataStrings.SayimGrubu01, DataStrings.SayimGrubu02, DataStrings.SayimGrubu03, DataStrings.SayimGrubu04, DataStrings.SayimGrubu05, DataStrings.SayimGrubu06, DataStrings.SayimGrubu07, DataStrings.SayimGrubu08, DataStrings.SayimGrubu09, DataStrings.SayimGrubu10, DataStrings.SayimGrubu11, DataStrings.SayimGrubu12
                                ' The outer test and the checks below upper-case field 2. Later
                                ' checks override earlier ones.
                                If vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar01) Or vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar02) Or vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar03) Or vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar04) Or vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar05) Or vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar06) Or vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar07) Or vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar08) Or vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar09) Or vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar10) Or vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar11) Then
                                    ' sayimtipi starts as SayimAnahtar01, so a field that matched
                                    ' only SayimAnahtar06 is counted under that start value.
                                    ' SayimAnahtar08 is tested after SayimAnahtar09, so text
                                    ' containing both is counted as SayimTipi3.
                                    Dim sayimtipi As String = DataStrings.SayimAnahtar01
                                    If vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar01) Then sayimtipi = DataStrings.SayimTipi1
                                    If vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar02) Then sayimtipi = DataStrings.SayimTipi2
                                    If vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar03) Then sayimtipi = DataStrings.SayimAnahtar03
                                    If vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar04) Then sayimtipi = DataStrings.SayimAnahtar04
                                    If vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar05) Then sayimtipi = DataStrings.SayimAnahtar05
                                    If vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar07) Then sayimtipi = DataStrings.SayimTipi3
                                    If vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar09) Then sayimtipi = DataStrings.SayimTipi4
                                    If vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar08) Then sayimtipi = DataStrings.SayimTipi3
                                    If vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar10) Then sayimtipi = DataStrings.SayimTipi5
                                    If vrparr2(2).ToUpper.Contains(DataStrings.SayimAnahtar11) Then sayimtipi = DataStrings.SayimTipi6
                                    Dim mevcutsayi As Integer = 0
                                    Dim mevcutsira As Integer = -1
                                    Dim eklenecek As Integer
                                    ' The search stops at the first tally whose type equals
                                    ' sayimtipi; mevcutsira stays -1 when there is none.
                                    For sj As Integer = 0 To listeSite.Count - 1
                                        If listeSite(sj)(0) = sayimtipi Then
                                            mevcutsayi = CInt(listeSite(sj)(1))
                                            mevcutsira = sj
                                            Exit For
                                        End If
                                    Next
                                    ' CInt of field 3 throws on non-numeric text, which drops the
                                    ' whole row.
                                    eklenecek = CInt(vrparr2(3))
                                    ' A new entry is added only when no entry of this type exists
                                    ' yet; otherwise the existing entry is updated.
                                    If mevcutsira = -1 Then
                                        listeSite.Add(New String() {sayimtipi, vrparr2(3)})
                                    Else
                                        ' The stored count is text; += with an Integer converts it
                                        ' to a number and stores the sum back as text, so '3' plus
                                        ' 2 becomes '5'.
                                        listeSite(mevcutsira)(1) += eklenecek
                                    End If
                                Else
                                    ' Records matching no count key are tallied by text type
                                    ' instead. The first of five keys found in field 2 wins
                                    ' because of the ElseIf chain, and a field with none of them
                                    ' adds nothing.
                                    Dim metintipi As String = vrparr2(2)
                                    If vrparr2(2).Contains(DataStrings.MetinAnahtar1) Then
                                        metintipi = DataStrings.MetinAnahtar1
                                    ElseIf vrparr2(2).Contains(DataStrings.MetinAnahtar2) Then
                                        metintipi = DataStrings.MetinAnahtar2
                                    ElseIf vrparr2(2).Contains(DataStrings.MetinAnahtar3) Then
                                        metintipi = DataStrings.MetinAnahtar3
                                    ElseIf vrparr2(2).Contains(DataStrings.MetinAnahtar4) Then
                                        metintipi = DataStrings.MetinAnahtar4
                                    ElseIf vrparr2(2).Contains(DataStrings.MetinAnahtar5) Then
                                        metintipi = DataStrings.MetinAnahtar5
                                    Else
                                        metintipi = DataStrings.NotBelirlenmisStr
                                    End If
                                    If metintipi <> DataStrings.NotBelirlenmisStr Then
                                        Dim mevcutsayi As Integer = 0
                                        Dim mevcutsira As Integer = 0
                                        Dim eklenecek As Integer
                                        For tj As Integer = 0 To listetext.Count - 1
                                            If listetext(tj)(0) = metintipi Then
                                                mevcutsayi = CInt(listetext(tj)(1))
                                                mevcutsira = tj
                                                Exit For
                                            End If
                                        Next
                                        ' As in the count branch, non-numeric text in field 3
                                        ' throws and drops the row.
                                        eklenecek = CInt(vrparr2(3))
                                        If mevcutsayi = 0 Then
                                            listetext.Add(New String() {metintipi, vrparr2(3)})
                                        Else
                                            listetext(mevcutsira)(1) += eklenecek
                                        End If
                                    End If
                                End If
                            ' These kinds are matched only so that they do nothing. Kinds matching
                            ' no Case are skipped the same way, because there is no Case Else.
                            Case DataStrings.BosGrup01, DataStrings.BosGrup02, DataStrings.BosGrup03, DataStrings.BosGrup04, DataStrings.BosGrup05, DataStrings.BosGrup06, DataStrings.BosGrup07, DataStrings.BosGrup08, DataStrings.BosGrup09, DataStrings.BosGrup10, DataStrings.BosGrup11, DataStrings.BosGrup12, DataStrings.BosGrup13, DataStrings.BosGrup14, DataStrings.NotBelirlenmisStr
                        End Select
                    Next
                End If
                ser1 = ser1 & onayliste13str & TabSeparator
                ser1 = ser1 & onayliste14str & TabSeparator
                onayliste15str = DataStrings.NotBelirlenmisStr
                ' Each tally entry is written as count, LineObjectSeparator, type,
                ' CustomCharValue1, in the order the types were first seen.
                For Each ip As String() In listetext
                    onayliste15str = onayliste15str & ip(1) & LineObjectSeparator & ip(0) & CustomCharValue1
                Next
                ser1 = ser1 & onayliste15str & TabSeparator
                onayliste16str = DataStrings.NotBelirlenmisStr
                For Each ip As String() In listeSite
                    onayliste16str = onayliste16str & ip(1) & LineObjectSeparator & ip(0) & CustomCharValue1
                Next
                ser1 = ser1 & onayliste16str & TabSeparator
                ' The second separator leaves an empty column before the last one.
                ser1 += TabSeparator
                Dim makinesuresistr As String = DataStrings.NotBelirlenmisStr
                ' The last column is filled only when SureTipiDesc exists. madde12 picks one of
                ' four strings, and any other value leaves NotBelirlenmisStr. A SureTipiDesc value
                ' other than SureVarsayilan is appended after CommandChar. ArmaturTipi blocks that
                ' have ArmaturEkBilgiDesc then add that value between EkBilgiBaslangic and
                ' EkBilgiBitis.
                If blockref.Attributes.ContainsKey(DataStrings.SureTipiDesc) Then
                    Select Case madde12
                        Case HesaplaTipi.Cift
                            makinesuresistr = ProductionString
                        Case HesaplaTipi.Buyultme
                            makinesuresistr = QualityString
                        Case HesaplaTipi.Kisalatma
                            makinesuresistr = DesignString
                        Case HesaplaTipi.Happer
                            makinesuresistr = ToolString
                    End Select
                    Dim virdefaultdeger11 As Object = blockref.Attributes(DataStrings.SureTipiDesc).DefaultValue
                    If virdefaultdeger11 <> DataStrings.SureVarsayilan Then
                        makinesuresistr &= CommandChar & virdefaultdeger11
                    End If
                    If madde4 = ArmaturTipi AndAlso blockref.Attributes.ContainsKey(DataStrings.ArmaturEkBilgiDesc) Then
                        makinesuresistr &= DataStrings.EkBilgiBaslangic & blockref.Attributes(DataStrings.ArmaturEkBilgiDesc).DefaultValue & DataStrings.EkBilgiBitis
                    End If
                End If
                ser1 += makinesuresistr
                ' Adding the row is the last step, so a row that throws anywhere above is never
                ' added. Changes already made to its attributes, such as the Listelendi flag,
                ' stay.
                liste.Add(ser1)
            Catch ex As Exception
                satirsayisi = satirsayisi - 1
                ' The message gives the block ID and the exception text; the loop then moves on to
                ' the next sorted key.
                MsgBox(CStr(blockref.ID) & DataStrings.BlokHataMesaji & ex.Message)
            End Try
        Next
        ' All finished rows go out in sorted order in a single call.
        AngleDimensionTools.ExportGridsToWorksheet(liste)
        liste = Nothing
        secilenblockRefs = Nothing
        sortedList = Nothing
        ' A5024 is set back to False only here, after the export call returns.
        ActiveDocumentHost.ActiveMainform1.A94.A5024 = False
    End Sub
End Class
End Namespace
