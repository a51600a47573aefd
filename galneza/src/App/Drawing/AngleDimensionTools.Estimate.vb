' Builds one summary row of an estimate table for a set of selected line IDs and appends it to
' _reportLines. For each ID, it looks for poles on layers whose names contain one of three marker
' strings and whose connection lists name that line. It gathers the line IDs those poles link to
' and sums length-weighted factors and the load bounds that CableCalculator.SumLoadsAtPoint
' reports at each linked line's end. The per-line figures are written back to the line's
' total-length attribute and kept as separator-joined records, which two passes then place by
' cable type into fixed cells of a string array. The remaining cells hold totals, a 10 percent
' allowance, a ratio against u_per and a transformer rating, either chosen from a size table or
' taken from the insert, before cells 0 to 32 are joined into the row.
Imports Basic_Functions

Namespace App.Drawing
    Partial Module AngleDimensionTools
        ''' <summary>
        ''' No value is returned. The results are the row added to _reportLines and the caller's
        ''' Inputs list, which afterwards holds the poles matched for the last ID processed.
        ''' </summary>
        Public Function BuildEstimate(ByVal kutu As ObjLib.BlockInsert, ByVal Izcalismatipi As String,
                                       ByVal resistivity As Integer,
                                       ByVal u_con As Double, ByVal u_ter As Double,
                                       ByVal u_per As Double, ByVal seciliHatinAttributeDegeri As String,
                                       ByVal Inputs As List(Of ObjLib.BlockInsert))
            ' Cells 0 to 40 exist, but only 0 to 32 are emitted. Cells never assigned are Nothing
            ' and concatenate as empty cells.
            Dim arzmalzemelerimatrix_degeri(40) As String

            arzmalzemelerimatrix_degeri(0) = Izcalismatipi
            Dim donusturuculer_secili As New List(Of String)
            ' Drops a single trailing g_str_ayrac, because an empty element left in strSplit2
            ' would fail the Integer conversion of the loop variable below.
            If Right(seciliHatinAttributeDegeri, 1) = g_str_ayrac Then
                seciliHatinAttributeDegeri = Left(seciliHatinAttributeDegeri, seciliHatinAttributeDegeri.Length - 1)
            End If
            Dim strSplit2() As String = seciliHatinAttributeDegeri.Split("|")
            Dim donustlist As New List(Of String)
            'icmal

            For Each degisken As Integer In strSplit2

                ' Inputs is cleared at the start of every ID, so matches from earlier IDs do not
                ' survive.
                Inputs.Clear()
                Dim stringtextpring As New List(Of String)

                ' When no polyline is found, cabletype stays empty, so no total-length attribute
                ' is written and no record is added for this ID. The pole scan still runs.
                Dim objj As ObjLib.PolyLineObj = CableCalculator.FindPolyLine(degisken)
                Dim cabletype As String = g_str_vb_bos
                If objj IsNot Nothing Then
                    If objj.Attributes.ContainsKey(g_str_vb_ebat) = True Then
                        cabletype = objj.Attributes(g_str_vb_ebat).DefaultValue
                    Else
                        ' A found line without the size attribute only raises a message box.
                        ' Processing continues with an empty cabletype, so this ID contributes no
                        ' record.
                        MsgBox(mk_str_icmalacAnahatAttributeYok)
                    End If
                End If
                'draw connect text between poly and contained cables
                For Each layer1 As ObjLib.Layers In ObjLib.ActiveDocumentHost.ActiveDoc1.mx_Layout.Layers.Collection
                    If layer1.Name.ToUpper.Contains(g_str_AG_ORTAGERILIM) = True Or layer1.Name.ToUpper.Contains(g_str_ALCAK_ORTAGERILIM) = True Or layer1.Name.ToUpper.Contains(g_str_CIFTDEVRE_ORTAGERILIM) = True Then
                        For Each ent As IntPtr In layer1.CollectionEntities
                            ' Layer entities are held as GCHandle pointers, and the handle's
                            ' Target recovers the managed entity.
                            Dim handle_ent As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(ent)
                            Dim ent2 As ObjLib.Entity = handle_ent.Target
                            If ent2.Type = EntityType.Insert And ent2.TypeAlt = EntityType.planlama_direk Then
                                Dim insertos As ObjLib.BlockInsert = ent2


                                ' A pole that matches here only by block name is still skipped,
                                ' because the inner test requires g_str_vb_baglioldugukullar.
                                If insertos.Attributes.ContainsKey(g_str_vb_baglioldugukullar) = True Or
                                insertos.blok1.Name.Contains("-AG-") = True Or insertos.blok1.Name.Contains(g_str_ALCAK_ORTAGERILIM) = True Or insertos.blok1.Name.Contains(g_str_CIFTDEVRE_ORTAGERILIM) = True Then
                                    If insertos.Attributes.ContainsKey(g_str_vb_baglioldugukullar) Then

                                        Dim connectedkablolar() As String = insertos.Attributes(g_str_vb_baglioldugukullar).DefaultValue.Split(g_str_ayrac)

                                        Dim connectedkablolartxt() As String = CableCalculator.ReadSecondaryLabel(insertos).Split(g_str_ayrac)
                                        Dim addornot As Boolean = False
                                        ' addornot marks a pole that names the line only in its
                                        ' secondary label and not in its attribute list. Such a
                                        ' pole's record carries its g_str_vb_sintektor value
                                        ' instead.
                                        If connectedkablolar.Contains(CStr(degisken)) = False And connectedkablolartxt.Contains(CStr(degisken)) = True Then
                                            addornot = True
                                        End If
                                        If connectedkablolar.Contains(CStr(degisken)) = True Or connectedkablolartxt.Contains(CStr(degisken)) = True Then
                                            Inputs.Add(insertos)
                                            ' A pole without a notation gets g_str_vb_hitid
                                            ' followed by its ID.
                                            Dim hitnotasyon As String = insertos.Attributes(g_str_vb_hitnotasyon).DefaultValue
                                            If hitnotasyon = g_str_vb_bos Then hitnotasyon = g_str_vb_hitid & insertos.ID

                                            If addornot = False Then
                                                ' The record layout is pole ID, notation, connection
                                                ' value (which may itself be separator-joined), then
                                                ' cable type.
                                                stringtextpring.Add(insertos.ID & g_str_ayrac & hitnotasyon & g_str_ayrac & insertos.Attributes(g_str_vb_baglioldugukullar).DefaultValue & g_str_ayrac & cabletype)
                                            Else
                                                stringtextpring.Add(insertos.ID & g_str_ayrac & hitnotasyon & g_str_ayrac & insertos.Attributes(g_str_vb_sintektor).DefaultValue & g_str_ayrac & cabletype)

                                            End If
                                        End If
                                    End If
                                End If

                            End If
                        Next
                    End If
                Next
                Dim ConnectedJunctions As New List(Of Long)
                For Each jnctxt In stringtextpring


                    ' Fields 2 to Count-2 are the pieces of the connection value, skipping pole
                    ' ID, notation and the trailing cable type. For example, the fields 7, H7, 12,
                    ' 15 and XLPE give a Count of 5, so i1 runs from 2 to 3 and yields 12 and 15.
                    Dim jnctions7() As String = jnctxt.Split(g_str_ayrac)
                    'bu iki .. tane elemanı için yap
                    For i1 = 2 To jnctions7.Count - 2
                        Dim junctionId As Integer = jnctions7(i1)
                        ' Duplicates are skipped, so a line reached from several poles is summed
                        ' only once.
                        If ConnectedJunctions.Contains(junctionId) = False Then
                            ConnectedJunctions.Add(junctionId)

                        End If
                    Next
                Next
                Dim lenOht1 As Double = 0
                Dim shortmv As Double = 0
                Dim longmv As Double = 0
                Dim lenagcabletotal As Double = 0

                For QusAz As Integer = 0 To ConnectedJunctions.Count - 1
                    Dim objMVcabge As ObjLib.PolyLineObj = CableCalculator.FindLineById(ConnectedJunctions.Item(QusAz))
                    If objMVcabge IsNot Nothing Then

                        ' The feeder-information attribute is read without a key check. Its
                        ' jfaktoru_toplam weights the line length.
                        Dim edsHatBagliBilgi As ObjLib.EdsHatBagliBilgi = objMVcabge.Attributes(g_str_vb_enBuyukFiderBilgisi).DefaultValue
                        Dim stoptext As String = g_str_vb_bos
                        If objMVcabge.Attributes.ContainsKey(bM_str_baslangictrafoadi) = True Then
                            stoptext = objMVcabge.Attributes(bM_str_baslangictrafoadi).DefaultValue

                            'split stop text
                            If stoptext.Contains(g_str_ayrac) Then
                                stoptext = stoptext.Split(g_str_ayrac)(0)
                            End If
                        End If
                        Dim lenii As Object = objMVcabge.Lenght
                        ' For example, a factor total of 0.5 on a line of length 200 adds 100 to
                        ' lenOht1.
                        lenOht1 += edsHatBagliBilgi.jfaktoru_toplam * objMVcabge.Lenght
                        ' Load bounds are taken at the line's last point. MinX, MaxX and MaxY,
                        ' each times 1000, accumulate into shortmv, longmv and lenagcabletotal.
                        Dim edgeBounds As CableCalculator.Bounds = CableCalculator.SumLoadsAtPoint(objMVcabge.Points(objMVcabge.Points.Count - 1).Location)
                        shortmv += edgeBounds.MinX * 1000
                        lenagcabletotal += edgeBounds.MaxY * 1000
                        longmv += edgeBounds.MaxX * 1000
                    End If

                Next
                'set ht lenght attribute
                If objj IsNot Nothing Then
                    ' The attribute is created on demand, so the assignment below always finds it.
                    If objj.Attributes.ContainsKey(g_str_vb_toplamuzunluk) = False Then
                        Dim uzunlukAttr As New ObjLib.AttributeStructureShort
                        uzunlukAttr.Name = g_str_vb_toplamuzunluk
                        objj.Attributes.Add(g_str_vb_toplamuzunluk, uzunlukAttr)
                    End If

                    If objj.Attributes.ContainsKey(g_str_vb_toplamuzunluk) = True Then
                        ' The stored value holds five fields: lenOht1, shortmv, longmv, cabletype
                        ' and lenagcabletotal. This is the same layout as the record added below.
                        Dim uzunlukAttr As ObjLib.AttributeStructureShort = objj.Attributes(g_str_vb_toplamuzunluk)
                        'totallenght|tx|ty|ebat
                        uzunlukAttr.DefaultValue = lenOht1 & g_str_ayrac & shortmv & g_str_ayrac & longmv & g_str_ayrac & cabletype & g_str_ayrac & lenagcabletotal
                        objj.Attributes(g_str_vb_toplamuzunluk) = uzunlukAttr


                    End If


                End If
                ' Only lines with a known cable type enter the estimate. Their record keeps the
                ' type in field 3 and lenagcabletotal in field 4.
                If cabletype <> g_str_vb_bos Then
                    donusturuculer_secili.Add(lenOht1 & g_str_ayrac & shortmv & g_str_ayrac & longmv & g_str_ayrac & cabletype & g_str_ayrac & lenagcabletotal)
                End If

            Next

            ' The insert's own origin adds its MinX load bound and its g_str_vb_SapString value,
            ' both times 1000, to u_con, which later fills cell 18.
            Dim connectionpoint As CableCalculator.Bounds = CableCalculator.SumLoadsAtPoint(kutu.Origin)
            Dim headxMM As Double = kutu.Attributes(g_str_vb_SapString).DefaultValue
            'to mm
            u_con += (connectionpoint.MinX * 1000) + (headxMM * 1000)
            ' These are fallback type names indexed by record position. With 13 entries, they
            ' cover records at positions 0 to 12.
            Dim fazNoutetopraklatype() As String = {g_str_FazSayisi, g_str_kabloltj_kesit, g_str_ratuygulama, g_str_ortagerilimGirislen, g_str_kablo_uzunluk, g_str_kablo_kulgenisligi, g_str_ortadegerilim_kayipOrani, g_str_arzsonutrafosayisi, g_str_girentek_fazno, g_str_girentek_mes, g_str_trafo_giris_gerilim_kesiti, g_str_trafo_bara_mes, g_str_trafogirisgerilimortadagerilimkesit}
            Dim total1 As Double = 0
            Dim total2 As Double = 0
            Dim tipp As String = g_str_vb_bos
            'MV cable boyut matris guncelleme
            For indx As Integer = 0 To donusturuculer_secili.Count - 1
                Dim azl() As String = donusturuculer_secili(indx).Split(g_str_ayrac)
                tipp = azl(3)
                ' An empty type is replaced by the name at the same position, and the record is
                ' rewritten with Uretimdeposat & 1 after the type, so the second pass reads the
                ' substituted type.
                If tipp = g_str_vb_bos Then
                    tipp = fazNoutetopraklatype(indx)
                    donusturuculer_secili(indx) = azl(0) & g_str_ayrac & azl(1) & g_str_ayrac & azl(2) & g_str_ayrac & tipp & Uretimdeposat & 1 & g_str_ayrac & azl(4)
                End If

                Dim indexsss As Integer = 0
                Dim tippUpper As String = tipp.ToUpper
                ' Maps the upper-cased type to cells 1 to 8. Unmatched types share cell 8 with
                ' g_str_arzsonutrafosayisi, and a later record of the same type overwrites an
                ' earlier one.
                Select Case tippUpper
                    Case g_str_FazSayisi
                        indexsss = 1
                    Case g_str_kabloltj_kesit
                        indexsss = 2
                    Case g_str_ratuygulama
                        indexsss = 3

                    Case g_str_ortagerilimGirislen
                        indexsss = 4
                    Case g_str_kablo_uzunluk
                        indexsss = 5
                    Case g_str_kablo_kulgenisligi
                        indexsss = 6
                    Case g_str_ortadegerilim_kayipOrani
                        indexsss = 7
                    Case g_str_arzsonutrafosayisi
                        indexsss = 8

                    Case Else
                        indexsss = 8

                End Select
                tipp = g_str_vb_bos
                ' The cell value is field 4 divided by 1000 and rounded to two decimals, so 1234
                ' gives 1.23. Totals collect field 0 and field 4 for cell 9.
                arzmalzemelerimatrix_degeri(indexsss) = Math.Round(CDbl(azl(4)) / 1000, 2)
                total1 += CDbl(azl(0))
                total2 += CDbl(azl(4))
            Next
            ''matrisin kalan kısmı kayıplar icin
            arzmalzemelerimatrix_degeri(9) = Math.Round(((total1 + total2) / 1000), 2)
            ' Cell 9 above holds the sum of field 0 plus the sum of field 4, divided by 1000. Both
            ' totals are reset here for the second pass.
            total1 = 0
            total2 = 0
            Dim tcpipt As Double = 0
            For indx As Integer = 0 To donusturuculer_secili.Count - 1

                Dim azl() As String = donusturuculer_secili(indx).Split(g_str_ayrac)
                ' The second pass places field 1 (shortmv) per type in cells 10 to 16. It sums
                ' field 1 into cell 17 and field 2 (longmv) into cell 19.
                If azl.Count > 3 Then
                    tipp = azl(3)
                    Dim indexsss As Integer = 0
                    Dim tippUpper As String = tipp.ToUpper
                    Select Case tippUpper
                        Case g_str_FazSayisi
                            indexsss = 10
                        Case g_str_kabloltj_kesit
                            indexsss = 11
                        Case g_str_ratuygulama
                            indexsss = 12

                        Case g_str_ortagerilimGirislen
                            indexsss = 13
                        Case g_str_kablo_uzunluk
                            indexsss = 14
                        Case g_str_kablo_kulgenisligi
                            indexsss = 15
                        Case g_str_ortadegerilim_kayipOrani
                            indexsss = 16

                        Case Else
                            indexsss = 16

                    End Select

                    arzmalzemelerimatrix_degeri(indexsss) = Math.Round(CDbl(azl(1)) / 1000, 2)

                    total1 += CDbl(azl(1))
                    tcpipt += CDbl(azl(2))
                    total2 += CDbl(azl(4))
                End If
            Next

            arzmalzemelerimatrix_degeri(17) = Math.Round((total1 / 1000), 2)

            arzmalzemelerimatrix_degeri(18) = Math.Round((u_con / 1000), 2)
            arzmalzemelerimatrix_degeri(19) = Math.Round((tcpipt / 1000), 2)

            ' Cell 20 adds the already rounded cells 17 to 19 after parsing them back from text.
            ' For example, 1.2, 0.5 and 0.3 give 2.0, and cell 21 then holds 0.2 (10 percent, not
            ' rounded). With cell 9 at 3.0, cell 22 is 5.2.
            arzmalzemelerimatrix_degeri(20) = Math.Round((Double.Parse(arzmalzemelerimatrix_degeri(17)) + Double.Parse(arzmalzemelerimatrix_degeri(18)) + Double.Parse(arzmalzemelerimatrix_degeri(19))), 2)
            arzmalzemelerimatrix_degeri(21) = CDbl(arzmalzemelerimatrix_degeri(20)) * 10 / 100
            arzmalzemelerimatrix_degeri(22) = Math.Round((Double.Parse(arzmalzemelerimatrix_degeri(9)) + Double.Parse(arzmalzemelerimatrix_degeri(20)) + Double.Parse(arzmalzemelerimatrix_degeri(21))), 2)
            arzmalzemelerimatrix_degeri(23) = u_per
            ' Cell 24 divides cell 22 by u_per. With u_per at 2, the example gives 2.6, which
            ' drives the transformer choice.
            arzmalzemelerimatrix_degeri(24) = Math.Round((Double.Parse(arzmalzemelerimatrix_degeri(22)) / Double.Parse(arzmalzemelerimatrix_degeri(23))), 2)
            'maximum trafo
            Dim IzAppType As ObjLib.HesaplaTipi = kutu.Attributes(g_str_vb_IzAppType).DefaultValue
            Dim Pm_iz As Double = kutu.Attributes(g_str_vb_kisciltrafogucu).DefaultValue
            Dim Current_iz As Double = arzmalzemelerimatrix_degeri(24)
            ' The value 100 remains when Current_iz is 1600 or more, because no Case below
            ' matches.
            Dim FinalTrafoPower As Double = 100
            ' The size table is used outside IZ_KullaniciGir mode. In that mode the stored Pm_iz
            ' is taken as is.
            If IzAppType <> ObjLib.HesaplaTipi.IZ_KullaniciGir Then

                ' Picks the smallest rating strictly above Current_iz. For example, 24.9 gives 25,
                ' while exactly 25 gives 40.
                Select Case Current_iz
                    Case < 25
                        FinalTrafoPower = 25
                    Case < 40
                        FinalTrafoPower = 40
                    Case < 50
                        FinalTrafoPower = 50
                    Case < 63
                        FinalTrafoPower = 63
                    Case < 80
                        FinalTrafoPower = 80
                    Case < 100
                        FinalTrafoPower = 100
                    Case < 125
                        FinalTrafoPower = 125
                    Case < 160
                        FinalTrafoPower = 160
                    Case < 200
                        FinalTrafoPower = 200
                    Case < 250
                        FinalTrafoPower = 250
                    Case < 315
                        FinalTrafoPower = 315
                    Case < 400
                        FinalTrafoPower = 400
                    Case < 630
                        FinalTrafoPower = 630
                    Case < 1000
                        FinalTrafoPower = 1000
                    Case < 1600
                        FinalTrafoPower = 1600

                End Select
            Else
                FinalTrafoPower = Pm_iz
            End If

            ' In user-entry mode the stored rating and the insert's notation fill cells 29 to 32
            ' and cells 25 to 28 stay empty. Otherwise the reverse holds. In both branches a
            ' rating below 500 picks g_str_direkustuSCB and anything higher picks
            ' g_str_trafobinasiKabin.
            If IzAppType = ObjLib.HesaplaTipi.IZ_KullaniciGir Then
                ' Reads the same attribute as Pm_iz.
                Dim totalenyakintrafogucu As Double = kutu.Attributes(g_str_vb_kisciltrafogucu).DefaultValue
                Dim izname As String = kutu.Attributes(g_str_vb_hitnotasyon).DefaultValue
                arzmalzemelerimatrix_degeri(29) = izname
                arzmalzemelerimatrix_degeri(30) = totalenyakintrafogucu
                arzmalzemelerimatrix_degeri(31) = g_str_kVA
                If totalenyakintrafogucu < 500 Then
                    arzmalzemelerimatrix_degeri(32) = g_str_direkustuSCB
                Else
                    arzmalzemelerimatrix_degeri(32) = g_str_trafobinasiKabin
                End If

            Else
                arzmalzemelerimatrix_degeri(25) = FinalTrafoPower
                arzmalzemelerimatrix_degeri(26) = Izcalismatipi
                arzmalzemelerimatrix_degeri(27) = g_str_kVA
                If FinalTrafoPower < 500 Then
                    arzmalzemelerimatrix_degeri(28) = g_str_direkustuSCB
                Else
                    arzmalzemelerimatrix_degeri(28) = g_str_trafobinasiKabin
                End If
            End If

            Dim satirstring As String = g_str_vb_bos
            ' Each of cells 0 to 32 is followed by g_str_hucayrac, so the row ends with a
            ' separator.
            For indories As Integer = 0 To 32
                satirstring &= arzmalzemelerimatrix_degeri(indories) & g_str_hucayrac
            Next
            ' Exactly one row is appended per call, however many IDs were processed.
            _reportLines.Add(satirstring)


        End Function
    End Module
End Namespace
