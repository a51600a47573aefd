' Builds the low-voltage crossarm and insulator part of a pole's material string from the
' conductor records attached to the pole. DirekTraversHesaplaAG reads semicolon-separated records
' from shared classplanlama lists, filters them, and groups them by the direction held in field 5.
' It then picks a branch by pole function, forcing the BaslangıcDirekTasimatı branch when only one
' direction remains. Each branch turns conductor counts into pair counts with a half-rounded-up
' table, subtracts pairs for entries containing UiStrings.hG(), and negates the result when every
' entry contains UiStrings.lh(). That value goes, with a length and a folded angle, to a
' Get_AG_Travers_* builder or get_ag_tevzi_Travers_izolator, and the crossarm part is joined to
' the insulator part with UiStrings.GK().
Imports ObjLib
Imports System.Math
Imports Planlama.Moduller_ve_Fonksiyonlar
Imports Planlama.XARITAISLEMLERI
Imports PlanlamaVeriTabaniKutuphanesi
Imports Localization

Namespace Planlama
Partial Public Class Direk_travers_tipleri


    ''' <summary>
    ''' Returns the crossarm text, then UiStrings.GK(), then the insulator text, or UiStrings.Bx()
    ''' for a pole function with no branch. Input comes mostly from shared classplanlama state
    ''' rather than the parameters: diregebagli_iletken_aci_ve_cerleri, direge_bagli_iletkenlist,
    ''' anahatiletkenler, Bransmaniletkenler and SecilenBirimFiyatKitabi must be filled for this
    ''' pole before the call. Record fields are read by position: 0 is text tested with Contains, 1
    ''' and 2 are coordinates, 4 is a count, 5 is a direction angle, 6 is text tested for
    ''' UiStrings.lh(), and 7 is a length. MesnetZincir is used only in the
    ''' sonraki_aci_degiskenlik_gosterdigi_direk branch.
    ''' </summary>
    Public Shared Function DirekTraversHesaplaAG(ByVal DirekSembol As ObjLib.BlockInsert, genel As String, ByVal MesnetZincir As Integer, ByVal tip As String, Optional ByVal direk_fonksiyonu As ObjLib.direktasimatip = direktasimatip.binecekdirek, Optional direkTipi As String = "9", Optional ByVal direge_bagli_iletkenlist As List(Of PolyLineObj) = Nothing, Optional bolge As Integer = 1, Optional ByVal DemirPotansvar As Boolean = False, Optional ByVal DemirPotansvar_OG As Boolean = False, Optional ByVal BetonKonsolVarAG As Boolean = False, Optional potans_L3 As Double = 35, Optional ByVal ogvar As Boolean = False, Optional ByVal og_iletken_kucuk_pigeon As Boolean = False) As String


        ' Each Case branch assigns this, and Case Else sets UiStrings.Bx(), so it is never
        ' returned unassigned.
        Dim tumtravers As String

        ' Holds the records that pass the filter below, kept as their original strings so they can
        ' be passed unchanged to getAgIzolator and get_ag_tevzi_Travers_izolator.
        Dim agiletkenaci_kat_traver As New List(Of String)
        ' Distinct field-5 direction strings, in first-seen order. Duplicates are detected by
        ' exact string equality, so "90" and "90.0" count as two directions. Index 0 is the
        ' reference direction for the tolerance-based grouping in the later branches.
        Dim bagliacilist As New List(Of String)
        For Each agiletkenvar As String In classplanlama.diregebagli_iletken_aci_ve_cerleri
            Dim AgVarStr() As String = agiletkenvar.Split(";")
            ' Records whose field 0 contains any of these five markers are left out of every count
            ' below. String.Contains is case-sensitive, which is why hD() and hd() are tested
            ' separately.
            If (AgVarStr(0).Contains(UiStrings.hc()) Or AgVarStr(0).Contains(UiStrings.hD()) Or AgVarStr(0).Contains(UiStrings.hd()) Or AgVarStr(0).Contains(UiStrings.hE()) Or AgVarStr(0).Contains(UiStrings.he())) Then
            Else
                agiletkenaci_kat_traver.Add(agiletkenvar)
                If Not bagliacilist.Contains(AgVarStr(5)) Then bagliacilist.Add(AgVarStr(5))
            End If
        Next
        ' With a single direction there is no second side to pair with. The function is therefore
        ' overridden to the start-of-line branch, which also handles bagliacilist(1) being absent.
        ' This takes precedence over whatever the caller passed.
        If bagliacilist.Count = 1 Then
            direk_fonksiyonu = direktasimatip.BaslangıcDirekTasimatı
        End If
        Select Case direk_fonksiyonu
            Case direktasimatip.binecekdirek, direktasimatip.normaldirek
                ' The two string accumulators and MaxtraversIletkenSayısı in this branch are
                ' filled but never passed on. Only the Integer counters reach the builder calls.
                Dim maxtravers_str As String = UiStrings.Bx() ' ayırını travers yapmak için kullanıldı
                Dim MaxtraversIletkenSayısı As Integer = 0
                Dim drd_gos_travers As String = UiStrings.Bx() ' ayırını travers yapmak için kullanıldı
                Dim maxtraversIpsanSayisi As Integer = 0
                Dim drd_gos_travers_IpsanSayisi As Integer = 0

                Dim maxtraversIpsanSayisi_ToprakHatli As Integer = 0
                Dim drd_gos_travers_IpsanSayisi_ToprakHatli As Integer = 0

                Dim maxtraversIpsanSayisi_Izolatorlu As Integer = 0
                Dim drd_gos_travers_IpsanSayisi_Izolatorlu As Integer = 0

                Dim traverssembol_aci As String
                For Each agiletken As String In agiletkenaci_kat_traver
                    Dim AgVarStr() As String = agiletken.Split(";")
                    ' Splits the records into two sides. Records whose direction is within 1e-4 of
                    ' the first direction go to the maxtravers counters, and every other record
                    ' goes to the drd_gos counters, even when several other directions exist.
                    ' AgVarStr(5) - bagliacilist(0) relies on implicit String-to-Double
                    ' conversion, so both fields must parse as numbers. For example, with
                    ' directions 45, 45 and 225, the first two records go to the first side and
                    ' the third to the other.
                    If Abs(AgVarStr(5) - bagliacilist(0)) < 1 * 10 ^ -4 Then
                        ' Field 4 is added as a Double into an Integer. VB rounds on that
                        ' conversion, so a fractional count such as 1.5 becomes 2 (banker's
                        ' rounding).
                        maxtraversIpsanSayisi = maxtraversIpsanSayisi + CDbl(AgVarStr(4))
                        maxtravers_str = maxtravers_str & AgVarStr(0) & UiStrings.GA()
                        If AgVarStr(0).Contains(UiStrings.hG()) Then
                            maxtraversIpsanSayisi_ToprakHatli = maxtraversIpsanSayisi_ToprakHatli + CDbl(AgVarStr(4))
                        End If

                        Dim demetkat As Double = CDbl(AgVarStr(7))
                        If AgVarStr(6).Contains(UiStrings.lh()) Then
                            ' The insulator counters add 1 per record, whereas the side totals add
                            ' field 4. The two can only match, as tested below, when every record
                            ' on the side carries lh() and the field-4 values sum to the record
                            ' count.
                            maxtraversIpsanSayisi_Izolatorlu = maxtraversIpsanSayisi_Izolatorlu + 1
                        End If
                    Else
                        ' Every direction other than the first is pooled here, so this side's
                        ' total can exceed either single direction.
                        drd_gos_travers_IpsanSayisi = drd_gos_travers_IpsanSayisi + CDbl(AgVarStr(4))
                        drd_gos_travers = drd_gos_travers & AgVarStr(0) & UiStrings.GA()
                        If AgVarStr(0).Contains(UiStrings.hG()) Then
                            drd_gos_travers_IpsanSayisi_ToprakHatli = drd_gos_travers_IpsanSayisi_ToprakHatli + CDbl(AgVarStr(4))
                        End If

                        Dim demetkat As Double = CDbl(AgVarStr(7))

                        If AgVarStr(6).Contains(UiStrings.lh()) Then
                            drd_gos_travers_IpsanSayisi_Izolatorlu = drd_gos_travers_IpsanSayisi_Izolatorlu + 1
                        End If
                    End If
                    If MaxtraversIletkenSayısı < maxtraversIpsanSayisi Then
                        MaxtraversIletkenSayısı = maxtraversIpsanSayisi
                        traverssembol_aci = AgVarStr(5)
                    End If
                Next

                Dim izolator_hesaplama_baslattildimi = False
                ' The flag is set only when at least one record carries lh() and both sides are
                ' entirely lh() records. Example: two records, each with count 1 and both carrying
                ' lh(), give 2 = 2 on one side; an empty other side gives 0 = 0, so the flag is
                ' set. If one side has a count-2 record carrying lh(), the result is 2 vs 1 and
                ' the flag stays False.
                If (maxtraversIpsanSayisi_Izolatorlu > 0 Or drd_gos_travers_IpsanSayisi_Izolatorlu > 0) Then
                    If maxtraversIpsanSayisi = maxtraversIpsanSayisi_Izolatorlu And drd_gos_travers_IpsanSayisi = drd_gos_travers_IpsanSayisi_Izolatorlu Then
                        izolator_hesaplama_baslattildimi = True
                    End If
                End If

                ' From here on, maxtraversIpsanSayisi is the larger of the two side totals and no
                ' longer the first side's own total. The flag above was computed before this
                ' overwrite, so it still compares each side's own figures.
                If drd_gos_travers_IpsanSayisi > maxtraversIpsanSayisi Then maxtraversIpsanSayisi = drd_gos_travers_IpsanSayisi

                Dim maxtraversIpsanSayisi_ = maxtraversIpsanSayisi_ToprakHatli
                Dim drd_gos_travers_IpsanSayisi_ = 0
                ' Earth pairs are worked out from whichever side has more earth conductors; with no
                ' earth conductors the deduction stays 0.
                If maxtraversIpsanSayisi_ToprakHatli > 0 Or drd_gos_travers_IpsanSayisi_ToprakHatli > 0 Then
                    If drd_gos_travers_IpsanSayisi_ToprakHatli > maxtraversIpsanSayisi_ToprakHatli Then maxtraversIpsanSayisi_ = drd_gos_travers_IpsanSayisi_ToprakHatli
                    ' Conductor count to pair count, rounding half up: 1 or 2 give 1, and 5 or 6
                    ' give 3. A count above 12 matches no Case and leaves the deduction at 0.
                    Select Case maxtraversIpsanSayisi_
                        Case 1, 2
                            drd_gos_travers_IpsanSayisi_ = 1
                        Case 3, 4
                            drd_gos_travers_IpsanSayisi_ = 2
                        Case 5, 6
                            drd_gos_travers_IpsanSayisi_ = 3
                        Case 7, 8
                            drd_gos_travers_IpsanSayisi_ = 4
                        Case 9, 10
                            drd_gos_travers_IpsanSayisi_ = 5
                        Case 11, 12
                            drd_gos_travers_IpsanSayisi_ = 6
                    End Select
                End If

                ' Starts at 1, so a side total of 0 or above 12 still yields one pair. The table
                ' maps totals 1 to 12 to ceil(total / 2).
                Dim direknin_icin_ag_hatli_rexport_dk = 1
                Select Case maxtraversIpsanSayisi
                    Case 1, 2
                        direknin_icin_ag_hatli_rexport_dk = 1
                    Case 3, 4
                        direknin_icin_ag_hatli_rexport_dk = 2
                    Case 5, 6
                        direknin_icin_ag_hatli_rexport_dk = 3
                    Case 7, 8
                        direknin_icin_ag_hatli_rexport_dk = 4
                    Case 9, 10
                        direknin_icin_ag_hatli_rexport_dk = 5
                    Case 11, 12
                        direknin_icin_ag_hatli_rexport_dk = 6
                End Select

                ' Pairs carried by the crossarm after removing the earth pairs. Example: the
                ' larger side has 5 conductors, giving 3 pairs. The larger earth count is 3,
                ' giving 2 pairs. The result is 3 - 2 = 1. It can reach 0 or go negative when the
                ' earth pairs equal or exceed the total pairs.
                Dim aga_tasiyici_rezport_dk As Integer = direknin_icin_ag_hatli_rexport_dk - drd_gos_travers_IpsanSayisi_

                ' bagliacilist holds at least two entries here unless no record survived the
                ' filter, because a single direction was already redirected to
                ' BaslangıcDirekTasimatı.
                Dim traverssembol_aci_ = CDbl(bagliacilist(0))

                Dim traverssembol_uzu As Double
                ' Angle between the first two directions, folded so that reflex differences read
                ' as their complement: 300 gives 60, 200 gives 160, 270 gives 90. Exactly 180 is
                ' left as it is.
                Dim travers_aci_fark As Double = Abs(CDbl(bagliacilist(1)) - traverssembol_aci_)
                If travers_aci_fark > 180 And travers_aci_fark <= 270 Then
                    travers_aci_fark = 360 - travers_aci_fark
                End If
                If travers_aci_fark > 270 And travers_aci_fark < 360 Then
                    travers_aci_fark = 360 - travers_aci_fark
                End If
                If travers_aci_fark > 360 Then travers_aci_fark = 360 - travers_aci_fark

                ' The crossarm length is the larger _Lenght of the first two shared list entries,
                ' or 0 when the list is empty. Any entries beyond the second are ignored.
                traverssembol_uzu = 0
                If classplanlama.direge_bagli_iletkenlist.Count > 0 Then

                    traverssembol_uzu = classplanlama.direge_bagli_iletkenlist(0)._Lenght

                    If classplanlama.direge_bagli_iletkenlist.Count > 1 Then
                        If traverssembol_uzu < classplanlama.direge_bagli_iletkenlist(1)._Lenght Then traverssembol_uzu = classplanlama.direge_bagli_iletkenlist(1)._Lenght

                    End If
                End If
                Dim agotip_sembol As String = UiStrings.Bx()

                ' CallByName reads, by late binding, the property of SecilenBirimFiyatKitabi whose
                ' name is UiStrings.DD(). The insulator builder is getAgIzolator_2025 only when
                ' that value equals UiStrings.Ck(). The same switch is repeated in every branch
                ' below.
                If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.DD(), CallType.Get) <> UiStrings.Ck() Then
                    agotip_sembol = getAgIzolator(DirekSembol, tip, agiletkenaci_kat_traver, direk_fonksiyonu)
                Else
                    agotip_sembol = getAgIzolator_2025(DirekSembol, tip, agiletkenaci_kat_traver, direk_fonksiyonu)
                End If



                ' A negative pair count is how the all-insulated case is passed to the crossarm
                ' builder. Example: 1 becomes -1. The negation is applied after the earth
                ' deduction, so a 0 stays 0.
                If izolator_hesaplama_baslattildimi Then aga_tasiyici_rezport_dk = aga_tasiyici_rezport_dk * -1

                ' The call uses the folded angle and the longer length computed above.
                ' DemirPotansvar_OG then discards this crossarm text, but the insulator part is
                ' still built and appended.
                Dim ogtravers As String = Get_AG_Travers_tasiyici(genel, tip, DemirPotansvar, BetonKonsolVarAG, direk_fonksiyonu, og_iletken_kucuk_pigeon, bolge, potans_L3, traverssembol_uzu, travers_aci_fark, aga_tasiyici_rezport_dk, direkTipi)
                If DemirPotansvar_OG = True Then ogtravers = UiStrings.Bx()
                tumtravers = ogtravers & UiStrings.GK() & agotip_sembol

            ' Same counting, flag and pair tables as the binecekdirek branch. The difference is
            ' that the crossarm comes from Get_AG_Travers_Durdurucu, which also receives the earth
            ' pair count separately.
            Case direktasimatip.köşeDireği, direktasimatip.sonDirekYadaÇıkmaDirek
                Dim maxtravers_str As String = UiStrings.Bx() ' ayırını travers yapmak için kullanıldı
                Dim MaxtraversIletkenSayısı As Integer = 0
                Dim drd_gos_travers As String = UiStrings.Bx() ' ayırını travers yapmak için kullanıldı
                Dim maxtraversIpsanSayisi As Integer = 0
                Dim drd_gos_travers_IpsanSayisi As Integer = 0
                Dim maxtraversIpsanSayisi_ToprakHatli As Integer = 0
                Dim drd_gos_travers_IpsanSayisi_ToprakHatli As Integer = 0
                Dim maxtraversIpsanSayisi_Izolatorlu As Integer = 0
                Dim drd_gos_travers_IpsanSayisi_Izolatorlu As Integer = 0
                Dim traverssembol_aci As String
                For Each agiletken As String In agiletkenaci_kat_traver
                    Dim AgVarStr() As String = agiletken.Split(";")
                    ' Same 1e-4 split as above: the first direction against all others pooled.
                    If Abs(AgVarStr(5) - bagliacilist(0)) < 1 * 10 ^ -4 Then
                        maxtraversIpsanSayisi = maxtraversIpsanSayisi + CDbl(AgVarStr(4))
                        maxtravers_str = maxtravers_str & AgVarStr(0) & UiStrings.GA()

                        If AgVarStr(0).Contains(UiStrings.hG()) Then
                            maxtraversIpsanSayisi_ToprakHatli = maxtraversIpsanSayisi_ToprakHatli + CDbl(AgVarStr(4))
                        End If

                        Dim demetkat As Double = CDbl(AgVarStr(7))

                        If AgVarStr(6).Contains(UiStrings.lh()) Then
                            maxtraversIpsanSayisi_Izolatorlu = maxtraversIpsanSayisi_Izolatorlu + 1
                        End If

                    Else
                        drd_gos_travers_IpsanSayisi = drd_gos_travers_IpsanSayisi + CDbl(AgVarStr(4))
                        drd_gos_travers = drd_gos_travers & AgVarStr(0) & UiStrings.GA()

                        If AgVarStr(0).Contains(UiStrings.hG()) Then
                            drd_gos_travers_IpsanSayisi_ToprakHatli = drd_gos_travers_IpsanSayisi_ToprakHatli + CDbl(AgVarStr(4))
                        End If

                        Dim demetkat As Double = CDbl(AgVarStr(7))

                        If AgVarStr(6).Contains(UiStrings.lh()) Then
                            drd_gos_travers_IpsanSayisi_Izolatorlu = drd_gos_travers_IpsanSayisi_Izolatorlu + 1
                        End If

                    End If
                    If MaxtraversIletkenSayısı < maxtraversIpsanSayisi Then
                        MaxtraversIletkenSayısı = maxtraversIpsanSayisi
                        traverssembol_aci = AgVarStr(5)
                    End If
                Next

                Dim izolator_hesaplama_baslattildimi = False
                If (maxtraversIpsanSayisi_Izolatorlu > 0 Or drd_gos_travers_IpsanSayisi_Izolatorlu > 0) Then
                    If maxtraversIpsanSayisi = maxtraversIpsanSayisi_Izolatorlu And drd_gos_travers_IpsanSayisi = drd_gos_travers_IpsanSayisi_Izolatorlu Then
                        izolator_hesaplama_baslattildimi = True
                    End If
                End If

                ' As in the first branch, this overwrite happens after the insulator flag has been
                ' computed from each side's own totals.
                If drd_gos_travers_IpsanSayisi > maxtraversIpsanSayisi Then maxtraversIpsanSayisi = drd_gos_travers_IpsanSayisi

                ' Length is taken as in the first branch: the larger _Lenght of the first two
                ' shared list entries.
                Dim traverssembol_uzu As Double = 0
                If classplanlama.direge_bagli_iletkenlist.Count > 0 Then
                    traverssembol_uzu = classplanlama.direge_bagli_iletkenlist(0)._Lenght
                    If classplanlama.direge_bagli_iletkenlist.Count > 1 Then
                        If traverssembol_uzu < classplanlama.direge_bagli_iletkenlist(1)._Lenght Then traverssembol_uzu = classplanlama.direge_bagli_iletkenlist(1)._Lenght

                    End If
                End If
                Dim maxtraversIpsanSayisi_ = maxtraversIpsanSayisi_ToprakHatli
                Dim drd_gos_travers_IpsanSayisi_ = 0
                ' As in the binecekdirek case, earth pairs come from the side with more earth
                ' conductors.
                If maxtraversIpsanSayisi_ToprakHatli > 0 Or drd_gos_travers_IpsanSayisi_ToprakHatli > 0 Then
                    If drd_gos_travers_IpsanSayisi_ToprakHatli > maxtraversIpsanSayisi_ToprakHatli Then maxtraversIpsanSayisi_ = drd_gos_travers_IpsanSayisi_ToprakHatli
                    Select Case maxtraversIpsanSayisi_
                        Case 1, 2
                            drd_gos_travers_IpsanSayisi_ = 1
                        Case 3, 4
                            drd_gos_travers_IpsanSayisi_ = 2
                        Case 5, 6
                            drd_gos_travers_IpsanSayisi_ = 3
                        Case 7, 8
                            drd_gos_travers_IpsanSayisi_ = 4
                        Case 9, 10
                            drd_gos_travers_IpsanSayisi_ = 5
                        Case 11, 12
                            drd_gos_travers_IpsanSayisi_ = 6
                    End Select
                End If

                Dim direknin_icin_ag_hatli_rexport_dk = 1
                Select Case maxtraversIpsanSayisi
                    Case 1, 2
                        direknin_icin_ag_hatli_rexport_dk = 1
                    Case 3, 4
                        direknin_icin_ag_hatli_rexport_dk = 2
                    Case 5, 6
                        direknin_icin_ag_hatli_rexport_dk = 3
                    Case 7, 8
                        direknin_icin_ag_hatli_rexport_dk = 4
                    Case 9, 10
                        direknin_icin_ag_hatli_rexport_dk = 5
                    Case 11, 12
                        direknin_icin_ag_hatli_rexport_dk = 6
                End Select
                ' Same arithmetic as the first branch. Example: 7 conductors give 4 pairs, and 4
                ' earth conductors give 2 pairs, so the result is 2.
                Dim aga_tasiyici_rezport_dk As Integer = direknin_icin_ag_hatli_rexport_dk - drd_gos_travers_IpsanSayisi_

                Dim agotip_sembol As String = UiStrings.Bx()
                ' Stays 180 when fewer than two directions exist; otherwise it is folded as in the
                ' first branch, so 300 becomes 60.
                Dim traverssembol_aci_ As Double = 180
                If bagliacilist.Count > 1 Then
                    Dim ilk_aci As Double = CDbl(bagliacilist(0))
                    traverssembol_aci_ = Abs(CDbl(bagliacilist(1)) - ilk_aci)
                    If traverssembol_aci_ > 180 And traverssembol_aci_ <= 270 Then
                        traverssembol_aci_ = 360 - traverssembol_aci_
                    End If
                    If traverssembol_aci_ > 270 And traverssembol_aci_ < 360 Then
                        traverssembol_aci_ = 360 - traverssembol_aci_
                    End If
                    If traverssembol_aci_ > 360 Then traverssembol_aci_ = 360 - traverssembol_aci_
                End If


                If izolator_hesaplama_baslattildimi = True Then aga_tasiyici_rezport_dk = aga_tasiyici_rezport_dk * -1

                ' drd_gos_travers_IpsanSayisi_ is passed both inside the subtraction already
                ' applied to aga_tasiyici_rezport_dk and on its own as the last argument.
                Dim ALTDREK_travers_AGA = Get_AG_Travers_Durdurucu(genel, tip, DemirPotansvar, BetonKonsolVarAG, direk_fonksiyonu, og_iletken_kucuk_pigeon, bolge, potans_L3, traverssembol_uzu, traverssembol_aci_, aga_tasiyici_rezport_dk, direkTipi, drd_gos_travers_IpsanSayisi_)
                If DemirPotansvar_OG = True Then ALTDREK_travers_AGA = UiStrings.Bx()
                If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.DD(), CallType.Get) <> UiStrings.Ck() Then
                    ' agotip_sembol starts as UiStrings.Bx(), so the result is Bx() followed by
                    ' the insulator builder's output.
                    agotip_sembol = agotip_sembol & getAgIzolator(DirekSembol, tip, agiletkenaci_kat_traver, direk_fonksiyonu)
                Else
                    agotip_sembol = agotip_sembol & getAgIzolator_2025(DirekSembol, tip, agiletkenaci_kat_traver, direk_fonksiyonu)
                End If

                tumtravers = ALTDREK_travers_AGA & UiStrings.GK() & agotip_sembol

            Case direktasimatip.Köşe_ve_son_arasi_direk
                ' Field 0 of the first and second entries of classplanlama.anahatiletkenler are
                ' taken as direction strings, and field 1 of the first entry is read as well. The
                ' list must hold at least two entries, or the index throws.
                Dim son_dream_iletkeninin_acisi As String = classplanlama.anahatiletkenler(0).Split(";")(0)
                Dim ilk_dram_iletkeninin_acisi As String = classplanlama.anahatiletkenler(1).Split(";")(0)
                Dim dram_iletkeni_direge_ici_direk_arasi_mesafe As String = classplanlama.anahatiletkenler(0).Split(";")(1)
                Dim MaxtraversIletkenSayısı As Integer = 0
                Dim maxtraversIpsanSayisi_Izolatorlu As Integer = 0
                Dim drd_gos_travers As String = UiStrings.Bx() ' ayırını travers yapmak için kullanıldı
                Dim traverssembol_uzu As Double = 0
                Dim ToprakIpsanSayisi_Travers_icindekiler_icinde As Integer = 0
                Dim son_dren_iletken_cercevesiden_uzaklik As ObjLib.Vector
                Dim yenikonum As ObjLib.Vector
                Dim Son_dram_travers_ici_iletkenlist As New List(Of String)
                For Each agiletken As String In agiletkenaci_kat_traver
                    Dim AgVarStr() As String = agiletken.Split(";")
                    ' Matching here is by exact string equality, not the 1e-4 tolerance used in
                    ' the other branches. The field-5 text must therefore be identical to
                    ' anahatiletkenler's field 0.
                    If AgVarStr(5) = son_dream_iletkeninin_acisi Then
                        MaxtraversIletkenSayısı = MaxtraversIletkenSayısı + CDbl(AgVarStr(4))
                        drd_gos_travers = drd_gos_travers & AgVarStr(0) & UiStrings.GA()

                        ' Field 7 is assigned to a Double by implicit conversion. When several
                        ' records match, the last one's length and coordinates win.
                        traverssembol_uzu = AgVarStr(7)
                        son_dren_iletken_cercevesiden_uzaklik = New ObjLib.Vector(AgVarStr(1), AgVarStr(2), 0)
                        ' Only the matched records are collected, so the first insulator call
                        ' below sees this direction alone.
                        Son_dram_travers_ici_iletkenlist.Add(agiletken)
                        If AgVarStr(6).Contains(UiStrings.lh()) Then
                            maxtraversIpsanSayisi_Izolatorlu = maxtraversIpsanSayisi_Izolatorlu + 1
                        End If
                    End If
                Next

                Dim aga_ips As Integer = 1
                ' Same half-rounded-up table. Unlike the other branches, no earth pairs are
                ' subtracted from this crossarm's count.
                Select Case MaxtraversIletkenSayısı
                    Case 1, 2
                        aga_ips = 1
                    Case 3, 4
                        aga_ips = 2
                    Case 5, 6
                        aga_ips = 3
                    Case 7, 8
                        aga_ips = 4
                    Case 9, 10
                        aga_ips = 5
                    Case 11, 12
                        aga_ips = 6
                End Select
                Dim son_dram_acisi As Double = CDbl(son_dream_iletkeninin_acisi)
                ' The angle between the two anahatiletkenler directions, folded like the others.
                ' Example: 350 and 20 give 330, which becomes 30.
                Dim traverssembol_aci As Double = Abs(CDbl(ilk_dram_iletkeninin_acisi) - son_dram_acisi)
                If traverssembol_aci > 180 And traverssembol_aci <= 270 Then
                    traverssembol_aci = 360 - traverssembol_aci
                End If
                If traverssembol_aci > 270 And traverssembol_aci < 360 Then
                    traverssembol_aci = 360 - traverssembol_aci
                End If
                If traverssembol_aci > 360 Then traverssembol_aci = 360 - traverssembol_aci


                Dim izolator_hesaplama_baslattildimi = False
                If maxtraversIpsanSayisi_Izolatorlu > 0 Then
                    ' All records on this direction carry lh() and their field-4 sum equals the
                    ' number of those records.
                    If MaxtraversIletkenSayısı = maxtraversIpsanSayisi_Izolatorlu Then izolator_hesaplama_baslattildimi = True
                End If
                If izolator_hesaplama_baslattildimi Then aga_ips = aga_ips * -1


                Dim sonraki_dramalinirkenki_demet_kalinligi As String
                ' The builder's text is followed by UiStrings.GK() here, so any
                ' Get_AG_Travers_Nihayet text appended later sits after this separator. The final
                ' result then contains a second GK() before the insulator text.
                sonraki_dramalinirkenki_demet_kalinligi = Get_AG_Travers_tasiyici(genel, tip, DemirPotansvar, BetonKonsolVarAG, direk_fonksiyonu, og_iletken_kucuk_pigeon, bolge, potans_L3, traverssembol_uzu, traverssembol_aci, aga_ips, direkTipi) & UiStrings.GK()


                Dim agotip_sembol As String = UiStrings.Bx()
                If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.DD(), CallType.Get) <> UiStrings.Ck() Then
                    agotip_sembol = getAgIzolator(DirekSembol, tip, Son_dram_travers_ici_iletkenlist, direk_fonksiyonu)
                Else
                    agotip_sembol = getAgIzolator_2025(DirekSembol, tip, Son_dram_travers_ici_iletkenlist, direk_fonksiyonu)
                End If

                Dim son_tasinan_demet_kalinligi As Integer = 0
                ' These accumulators are reset for reuse on the branch conductors. The earth
                ' counter ToprakIpsanSayisi_Travers_icindekiler_icinde starts from 0 because it
                ' was never touched above.
                drd_gos_travers = UiStrings.Bx()
                maxtraversIpsanSayisi_Izolatorlu = 0
                Dim en_son_yapilacak_ic_ipsan_aciklik As Double = 5000
                Dim son_tasinan_demet_kalinligi_desteklyici_iletkenleri As New List(Of String)
                ' Each Bransmaniletkenler entry needs at least three fields; field 2 names the
                ' direction whose records are gathered. MaxtraversIletkenSayısı is reset per
                ' entry. The earth sum, the lh() count and the supporting-record list are not
                ' reset, so they accumulate over all entries.
                For Each nihayet_ipsani_yapilmasıgereken_ As String In classplanlama.Bransmaniletkenler

                    MaxtraversIletkenSayısı = 0
                    Dim daha_yapılmayan_ipsanın_bagli_oldugu_bransman_iletkeni = nihayet_ipsani_yapilmasıgereken_.Split(";")(2)
                    Dim nihayet_ipsani_sonlandırılacakbransmaniletkeni = nihayet_ipsani_yapilmasıgereken_.Split(";")(1)


                    For Each dahadagidecekiletkenler As String In agiletkenaci_kat_traver
                        Dim AgVarStr() As String = dahadagidecekiletkenler.Split(";")

                        ' A record qualifies when its direction is neither of the two
                        ' anahatiletkenler directions and equals this entry's field 2. The plain
                        ' And means all three comparisons are evaluated, but the result is the
                        ' same as AndAlso.
                        If AgVarStr(5) <> son_dream_iletkeninin_acisi And AgVarStr(5) <> ilk_dram_iletkeninin_acisi AndAlso AgVarStr(5) = daha_yapılmayan_ipsanın_bagli_oldugu_bransman_iletkeni Then


                            MaxtraversIletkenSayısı = MaxtraversIletkenSayısı + CDbl(AgVarStr(4))

                            If AgVarStr(0).Contains(UiStrings.hG()) Then ToprakIpsanSayisi_Travers_icindekiler_icinde = ToprakIpsanSayisi_Travers_icindekiler_icinde + CDbl(AgVarStr(4))

                            drd_gos_travers = drd_gos_travers & AgVarStr(0) & UiStrings.GA()

                            Dim ias_travers_uzun_ As Double = CDbl(AgVarStr(7))
                            yenikonum = New ObjLib.Vector(AgVarStr(1), AgVarStr(2), 0)
                            son_tasinan_demet_kalinligi_desteklyici_iletkenleri.Add(dahadagidecekiletkenler)
                            If AgVarStr(6).Contains(UiStrings.lh()) Then
                                maxtraversIpsanSayisi_Izolatorlu = maxtraversIpsanSayisi_Izolatorlu + 1
                            End If
                        End If
                    Next

                    ' Keeps the largest per-entry conductor sum. Example: entries giving 3 and 5
                    ' leave 5.
                    If son_tasinan_demet_kalinligi < MaxtraversIletkenSayısı Then son_tasinan_demet_kalinligi = MaxtraversIletkenSayısı


                    Dim bfark As Double = DocumentHost.GetAngle(son_dren_iletken_cercevesiden_uzaklik, yenikonum)
                    If bfark > 180 Then
                        bfark = 360 - en_son_yapilacak_ic_ipsan_aciklik
                    End If
                    If bfark < en_son_yapilacak_ic_ipsan_aciklik Then
                        en_son_yapilacak_ic_ipsan_aciklik = bfark
                    End If
                Next

                Dim ivtc_ As Integer = 0
                ' The Nihayet crossarm and its insulators are produced only when some branch entry
                ' matched records with a positive sum. Otherwise the result holds only the first
                ' crossarm and its insulators.
                If son_tasinan_demet_kalinligi > 0 Then
                    ' Example: a largest branch sum of 5 gives 3 pairs.
                    Select Case son_tasinan_demet_kalinligi
                        Case 1, 2
                            ivtc_ = 1
                        Case 3, 4
                            ivtc_ = 2
                        Case 5, 6
                            ivtc_ = 3
                        Case 7, 8
                            ivtc_ = 4
                        Case 9, 10
                            ivtc_ = 5
                        Case 11, 12
                            ivtc_ = 6
                    End Select
                    Dim direkalinacaktoprok As Integer = 0
                    ' Earth conductors to pairs, rounding half up, the same mapping as the other
                    ' tables. Because the earth sum accumulates over all branch entries, it can
                    ' exceed the single largest group. Past 12 it falls through and stays 0.
                    Select Case ToprakIpsanSayisi_Travers_icindekiler_icinde
                        Case 1
                            direkalinacaktoprok = 1
                        Case 2
                            direkalinacaktoprok = 1
                        Case 3
                            direkalinacaktoprok = 2
                        Case 4
                            direkalinacaktoprok = 2
                        Case 5
                            direkalinacaktoprok = 3
                        Case 6
                            direkalinacaktoprok = 3
                        Case 7
                            direkalinacaktoprok = 4
                        Case 8
                            direkalinacaktoprok = 4
                        Case 9
                            direkalinacaktoprok = 5
                        Case 10
                            direkalinacaktoprok = 5
                        Case 11
                            direkalinacaktoprok = 6
                        Case 12
                            direkalinacaktoprok = 6
                    End Select

                    ' Example: 3 pairs with 3 earth conductors (2 pairs) leave 1.
                    ivtc_ = ivtc_ - direkalinacaktoprok
                    izolator_hesaplama_baslattildimi = False
                    If maxtraversIpsanSayisi_Izolatorlu > 0 Then
                        ' Compares the largest single group's sum with the lh() record count
                        ' gathered over all branch entries, then negates as elsewhere.
                        If son_tasinan_demet_kalinligi = maxtraversIpsanSayisi_Izolatorlu Then
                            izolator_hesaplama_baslattildimi = True
                        End If
                    End If

                    If izolator_hesaplama_baslattildimi = True Then ivtc_ = ivtc_ * -1
                    ' Receives the main crossarm's length and angle, not values measured from the
                    ' branch records. The earth pair count is passed again as its own argument.
                    sonraki_dramalinirkenki_demet_kalinligi = sonraki_dramalinirkenki_demet_kalinligi & Get_AG_Travers_Nihayet(genel, tip, DemirPotansvar, BetonKonsolVarAG, direk_fonksiyonu, og_iletken_kucuk_pigeon, bolge, potans_L3, traverssembol_uzu, traverssembol_aci, ivtc_, direkTipi, direkalinacaktoprok)
                    If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.DD(), CallType.Get) <> UiStrings.Ck() Then
                        ' The insulator text for all collected branch records is appended after
                        ' the main direction's insulator text.
                        agotip_sembol = agotip_sembol & getAgIzolator(DirekSembol, tip, son_tasinan_demet_kalinligi_desteklyici_iletkenleri, direk_fonksiyonu)
                    Else
                        agotip_sembol = agotip_sembol & getAgIzolator_2025(DirekSembol, tip, son_tasinan_demet_kalinligi_desteklyici_iletkenleri, direk_fonksiyonu)
                    End If

                    son_tasinan_demet_kalinligi_desteklyici_iletkenleri = Nothing
                End If

                tumtravers = sonraki_dramalinirkenki_demet_kalinligi & UiStrings.GK() & agotip_sembol

            ' Reached both by direct request and by the single-direction override. Here
            ' bagliacilist(1) is read only under the Count > 1 guard below.
            Case direktasimatip.BaslangıcDirekTasimatı
                Dim MaxtraversIletkenSayısı As Integer = 0
                Dim maxtravers_str As String = UiStrings.Bx() ' ayırını travers yapmak için kullanıldı
                Dim maxtraversIpsanSayisi As Integer = 0
                Dim drd_gos_travers As String = UiStrings.Bx() ' ayırını travers yapmak için kullanıldı
                Dim drd_gos_travers_IpsanSayisi As Integer = 0
                Dim maxtraversIpsanSayisi_ToprakHatli As Integer = 0
                Dim drd_gos_travers_IpsanSayisi_ToprakHatli As Integer = 0
                Dim maxtravers_uzunlugu As Double = 0
                Dim drd_gos_travers_uzunlugu As Double = 0
                Dim maxtraversIpsanSayisi_Izolatorlu As Integer = 0
                Dim drd_gos_travers_IpsanSayisi_Izolatorlu As Integer = 0
                Dim traverssembol_aci As String
                For Each agiletken As String In agiletkenaci_kat_traver
                    Dim AgVarStr() As String = agiletken.Split(";")
                    ' Same tolerance split as the other branches. With a single direction, every
                    ' record lands on the first side and the other side stays 0.
                    If Abs(AgVarStr(5) - bagliacilist(0)) < 1 * 10 ^ -4 Then
                        maxtraversIpsanSayisi = maxtraversIpsanSayisi + CDbl(AgVarStr(4))
                        maxtravers_str = maxtravers_str & AgVarStr(0) & UiStrings.GA()

                        If AgVarStr(0).Contains(UiStrings.hG()) Then
                            maxtraversIpsanSayisi_ToprakHatli = maxtraversIpsanSayisi_ToprakHatli + CDbl(AgVarStr(4))
                        End If

                        ' Length comes from field 7 of the last record on each side, not from the
                        ' shared list used in the other branches.
                        maxtravers_uzunlugu = CDbl(AgVarStr(7))

                        If AgVarStr(6).Contains(UiStrings.lh()) Then
                            maxtraversIpsanSayisi_Izolatorlu = maxtraversIpsanSayisi_Izolatorlu + 1
                        End If

                    Else
                        drd_gos_travers_IpsanSayisi = drd_gos_travers_IpsanSayisi + CDbl(AgVarStr(4))
                        drd_gos_travers = drd_gos_travers & AgVarStr(0) & UiStrings.GA()

                        If AgVarStr(0).Contains(UiStrings.hG()) Then
                            drd_gos_travers_IpsanSayisi_ToprakHatli = drd_gos_travers_IpsanSayisi_ToprakHatli + CDbl(AgVarStr(4))
                        End If

                        drd_gos_travers_uzunlugu = CDbl(AgVarStr(7))

                        If AgVarStr(6).Contains(UiStrings.lh()) Then
                            drd_gos_travers_IpsanSayisi_Izolatorlu = drd_gos_travers_IpsanSayisi_Izolatorlu + 1
                        End If

                    End If
                    If MaxtraversIletkenSayısı < maxtraversIpsanSayisi Then
                        MaxtraversIletkenSayısı = maxtraversIpsanSayisi
                        traverssembol_aci = AgVarStr(5)
                    End If
                Next

                Dim izolator_hesaplama_baslattildimi = False
                If (maxtraversIpsanSayisi_Izolatorlu > 0 Or drd_gos_travers_IpsanSayisi_Izolatorlu > 0) Then
                    If maxtraversIpsanSayisi = maxtraversIpsanSayisi_Izolatorlu And drd_gos_travers_IpsanSayisi = drd_gos_travers_IpsanSayisi_Izolatorlu Then
                        izolator_hesaplama_baslattildimi = True
                    End If
                End If

                If drd_gos_travers_IpsanSayisi > maxtraversIpsanSayisi Then maxtraversIpsanSayisi = drd_gos_travers_IpsanSayisi
                ' Takes the larger earth count before the table. This gives the same pair count as
                ' the other branches, which choose the larger side inside the guard.
                If maxtraversIpsanSayisi_ToprakHatli < drd_gos_travers_IpsanSayisi_ToprakHatli Then maxtraversIpsanSayisi_ToprakHatli = drd_gos_travers_IpsanSayisi_ToprakHatli

                Dim maxtraversIpsanSayisi_ = maxtraversIpsanSayisi_ToprakHatli
                Dim drd_gos_travers_IpsanSayisi_ = 0
                If maxtraversIpsanSayisi_ > 0 Then
                    Select Case maxtraversIpsanSayisi_
                        Case 1, 2
                            drd_gos_travers_IpsanSayisi_ = 1
                        Case 3, 4
                            drd_gos_travers_IpsanSayisi_ = 2
                        Case 5, 6
                            drd_gos_travers_IpsanSayisi_ = 3
                        Case 7, 8
                            drd_gos_travers_IpsanSayisi_ = 4
                        Case 9, 10
                            drd_gos_travers_IpsanSayisi_ = 5
                        Case 11, 12
                            drd_gos_travers_IpsanSayisi_ = 6
                    End Select
                End If

                Dim direknin_icin_ag_hatli_rexport_dk = 1
                Select Case maxtraversIpsanSayisi
                    Case 1, 2
                        direknin_icin_ag_hatli_rexport_dk = 1
                    Case 3, 4
                        direknin_icin_ag_hatli_rexport_dk = 2
                    Case 5, 6
                        direknin_icin_ag_hatli_rexport_dk = 3
                    Case 7, 8
                        direknin_icin_ag_hatli_rexport_dk = 4
                    Case 9, 10
                        direknin_icin_ag_hatli_rexport_dk = 5
                    Case 11, 12
                        direknin_icin_ag_hatli_rexport_dk = 6
                End Select
                ' Example: sides of 4 and 2 conductors with 2 earth conductors give ceil(4 / 2) -
                ' 1 = 1.
                Dim aga_tasiyici_rezport_dk As Integer = direknin_icin_ag_hatli_rexport_dk - drd_gos_travers_IpsanSayisi_

                ' The longer of the two sides' last-seen lengths, 0 when there are no records.
                Dim traverssembol_uzu As Double = maxtravers_uzunlugu
                If maxtravers_uzunlugu < drd_gos_travers_uzunlugu Then traverssembol_uzu = drd_gos_travers_uzunlugu

                ' With one direction the angle stays 180. Otherwise the first two directions are
                ' folded as elsewhere.
                Dim traverssembol_aci_ As Double = 180
                If bagliacilist.Count > 1 Then
                    Dim ilk_aci As Double = CDbl(bagliacilist(0))
                    traverssembol_aci_ = Abs(CDbl(bagliacilist(1)) - ilk_aci)
                    If traverssembol_aci_ > 180 And traverssembol_aci_ <= 270 Then
                        traverssembol_aci_ = 360 - traverssembol_aci_
                    End If
                    If traverssembol_aci_ > 270 And traverssembol_aci_ < 360 Then
                        traverssembol_aci_ = 360 - traverssembol_aci_
                    End If
                    If traverssembol_aci_ > 360 Then traverssembol_aci_ = 360 - traverssembol_aci_
                End If

                If izolator_hesaplama_baslattildimi = True Then aga_tasiyici_rezport_dk = aga_tasiyici_rezport_dk * -1

                ' The crossarm comes from Get_AG_Travers_Nihayet. DemirPotansvar_OG blanks it
                ' below while keeping the insulator text.
                Dim nihayet_travers As String = Get_AG_Travers_Nihayet(genel, tip, DemirPotansvar, BetonKonsolVarAG, direk_fonksiyonu, og_iletken_kucuk_pigeon, bolge, potans_L3, traverssembol_uzu, traverssembol_aci_, aga_tasiyici_rezport_dk, direkTipi, drd_gos_travers_IpsanSayisi_)
                If DemirPotansvar_OG = True Then nihayet_travers = UiStrings.Bx()
                Dim agotip_sembol As String = UiStrings.Bx()
                If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.DD(), CallType.Get) <> UiStrings.Ck() Then
                    agotip_sembol = getAgIzolator(DirekSembol, tip, agiletkenaci_kat_traver, direk_fonksiyonu)
                Else
                    agotip_sembol = getAgIzolator_2025(DirekSembol, tip, agiletkenaci_kat_traver, direk_fonksiyonu)
                End If

                tumtravers = nihayet_travers & UiStrings.GK() & agotip_sembol

            ' Builds one distribution crossarm per distinct direction and concatenates the texts
            ' in bagliacilist order. No pairing between sides is done in this branch.
            Case direktasimatip.sonraki_aci_degiskenlik_gosterdigi_direk
                Dim demet_kalinligini_elemana_gore_alinirken As String = UiStrings.Bx()
                ' Never reassigned, so the text after the final UiStrings.GK() is always
                ' UiStrings.Bx().
                Dim cercev_konumu As String = UiStrings.Bx()
                For Each bransmanni_bagli_oldugu_cerceve_konumunun_bul As String In bagliacilist

                    Dim drd_gos_travers As String = UiStrings.Bx()
                    Dim MaxtraversIletkenSayısı As Integer = 0
                    Dim ToprakIpsanSayisi As Integer = 0
                    Dim traverssembol_uzu As Double = 0
                    Dim izolator_tipleri As String = UiStrings.Bx()
                    Dim Iletken_travers_direge_bagli_list As New List(Of String)
                    Dim maxtraversIpsanSayisi_Izolatorlu As Integer = 0
                    ' Collects the records whose field-5 string exactly equals this direction,
                    ' along with their field 0 and field 6 texts, each followed by UiStrings.GA().
                    For Each agiletken As String In agiletkenaci_kat_traver
                        Dim AgVarStr() As String = agiletken.Split(";")
                        ' CDbl throws if field 5 is not numeric, even though the value itself is
                        ' not used afterward.
                        Dim iteratoragicereveyebagdımı As Double = CDbl(AgVarStr(5))

                        If bransmanni_bagli_oldugu_cerceve_konumunun_bul = AgVarStr(5) Then
                            MaxtraversIletkenSayısı = MaxtraversIletkenSayısı + CDbl(AgVarStr(4))
                            drd_gos_travers = drd_gos_travers & AgVarStr(0) & UiStrings.GA()
                            izolator_tipleri = izolator_tipleri & AgVarStr(6) & UiStrings.GA()
                            If AgVarStr(0).Contains(UiStrings.hG()) Then
                                ToprakIpsanSayisi = ToprakIpsanSayisi + CDbl(AgVarStr(4))
                            End If
                            ' The last matching record's length wins.
                            traverssembol_uzu = CDbl(AgVarStr(7))
                            Iletken_travers_direge_bagli_list.Add(agiletken)
                            ' Requires at least ten fields on each matching record; CInt throws on
                            ' a missing or non-numeric field 9.
                            Dim travers_demet_kalinlik As Integer = CInt(AgVarStr(9))
                            If AgVarStr(6).Contains(UiStrings.lh()) Then
                                maxtraversIpsanSayisi_Izolatorlu = maxtraversIpsanSayisi_Izolatorlu + 1
                            End If
                        End If
                    Next

                    Dim izolator_hesaplama_baslattildimi = False
                    If maxtraversIpsanSayisi_Izolatorlu > 0 Then
                        ' Set only when every matching record carries lh() and their count sum
                        ' equals the number of such records.
                        If MaxtraversIletkenSayısı = maxtraversIpsanSayisi_Izolatorlu Then izolator_hesaplama_baslattildimi = True
                    End If

                    Dim ToprakIpsanSayisi_ = ToprakIpsanSayisi
                    Dim toprak_dk = 0
                    ' Earth pairs for this direction only. Example: 3 earth conductors give 2
                    ' pairs; 0 or more than 12 give 0.
                    If ToprakIpsanSayisi > 0 Then
                        ToprakIpsanSayisi_ = ToprakIpsanSayisi
                        Select Case ToprakIpsanSayisi_
                            Case 1, 2
                                toprak_dk = 1
                            Case 3, 4
                                toprak_dk = 2
                            Case 5, 6
                                toprak_dk = 3
                            Case 7, 8
                                toprak_dk = 4
                            Case 9, 10
                                toprak_dk = 5
                            Case 11, 12
                                toprak_dk = 6
                        End Select
                    End If

                    Dim demet_kalinligi_travers_dik = 1
                    Select Case MaxtraversIletkenSayısı
                        Case 1, 2
                            demet_kalinligi_travers_dik = 1
                        Case 3, 4
                            demet_kalinligi_travers_dik = 2
                        Case 5, 6
                            demet_kalinligi_travers_dik = 3
                        Case 7, 8
                            demet_kalinligi_travers_dik = 4
                        Case 9, 10
                            demet_kalinligi_travers_dik = 5
                        Case 11, 12
                            demet_kalinligi_travers_dik = 6
                    End Select
                    ' Example: 6 conductors with 2 earth conductors give 3 - 1 = 2, which becomes
                    ' -2 if the flag is set.
                    demet_kalinligi_travers_dik = demet_kalinligi_travers_dik - toprak_dk
                    If izolator_hesaplama_baslattildimi Then demet_kalinligi_travers_dik = demet_kalinligi_travers_dik * -1

                    Dim traverssembol_uzu_ As Double = traverssembol_uzu
                    ' Passes both the already-reduced pair count and the earth pair count, plus
                    ' the raw totals, the accumulated texts, this direction string and the
                    ' matching records.
                    Dim tevzi_travers As String = get_ag_tevzi_Travers_izolator(DirekSembol, genel, bolge, MesnetZincir, traverssembol_uzu_, direkTipi, tip, demet_kalinligi_travers_dik, toprak_dk, drd_gos_travers, izolator_tipleri, ToprakIpsanSayisi, MaxtraversIletkenSayısı, bransmanni_bagli_oldugu_cerceve_konumunun_bul, direk_fonksiyonu, Iletken_travers_direge_bagli_list)

                    demet_kalinligini_elemana_gore_alinirken = demet_kalinligini_elemana_gore_alinirken & tevzi_travers
                    Iletken_travers_direge_bagli_list = Nothing

                Next
                ' The crossarm texts for all directions are joined with no separator between them,
                ' then followed by UiStrings.GK() and the empty cercev_konumu.
                tumtravers = demet_kalinligini_elemana_gore_alinirken & UiStrings.GK() & cercev_konumu

            Case Else
                ' Any direktasimatip value not listed above yields UiStrings.Bx() with no
                ' separator.
                tumtravers = UiStrings.Bx()

        End Select

        Return tumtravers

    End Function
End Class
End Namespace
