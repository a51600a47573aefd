' Chooses a pole type for one placed pole symbol and records the load figures behind that choice
' on the symbol's attributes. DirekTipiHesaplaBasla first merges the pole's conductor rows,
' decodes its flags and insulator setup, and calls CerHesapla; the resulting carrying type decides
' which load helper supplies the design load, which is written as a summary into BransmanTipi.
' From that load it picks a result by connection type: stepping up an iron catalog ladder, sizing
' a concrete top force, or scanning a wood table. It reads and writes state shared across the
' partial class, such as the conductor and angle lists, ConstantValue and the direction vectors,
' and it clears three of the conductor lists on each call.
Imports Localization
Imports ObjLib

Namespace Planlama
Partial Public Class Direk_travers_tipleri
    ''' <summary>
    ''' Returns one of several results: the chosen pole type name; the entity ID followed by the
    ''' no-suitable-pole message when the iron ladder runs out; or an empty string for every case it
    ''' does not size. Those cases include a null symbol, no loads, GerilimTipi2, wood stoppers and
    ''' branch poles. Besides the return value it rewrites several attributes of the symbol and may
    ''' change its scale, rotation and cross-arm data.
    ''' </summary>
    Public Shared Function DirekTipiHesaplaBasla(DirekSembol As ObjLib.BlockInsert) As String
        If DirekSembol Is Nothing Then Return ""
        ' The component table and the cable catalog are loaded lazily on first use, so that they
        ' exist before any of the calculation helpers below run.
        If ComponentValues Is Nothing Then
            iletkenCerCollectionAyarla()
        End If
        If Kablolar_katalog_ag.Count = 0 Then
            kablolari_yukle()
        End If
        Dim direkVarlik As ObjLib.Entity = DirekSembol
        Dim potansDirek As Integer
        potansDirek = CType(direkVarlik.Attributes("DirekPotansFlag").DefaultValue, Integer)

        If direkVarlik.Attributes IsNot Nothing Then
            ' These three conductor lists are shared with the helpers called below. They are
            ' emptied here so rows from the previously processed pole cannot carry over into this
            ' one.
            direge_bagli_iletkenlist.Clear()
            anahatiletkenler.Clear()
            Bransmaniletkenler.Clear()
            Dim ic_kisim_transformator_sayisi As Integer = CType(direkVarlik.Attributes("TransfSayisi").DefaultValue, Integer)
            ' A transformer count of zero is treated as one. The value is passed on to the
            ' helpers, and it is capped at 3 before the iron catalog search, where it selects the
            ' catalog region.
            If ic_kisim_transformator_sayisi = 0 Then
                ic_kisim_transformator_sayisi = 1
            End If
            Dim trafoAlani As String = CType(direkVarlik.Attributes("Trafo Alanı").DefaultValue, String)
            ' direktrafobilgi becomes the working pole-type string that is reshaped below. Its
            ' first part before '/' is read as a number in several places further down.
            Dim direktrafobilgi As String = CType(direkVarlik.Attributes("Trafo Alanı").DefaultValue, String)
            Dim direk_gerilim As String = CType(direkVarlik.Attributes("BaglantiSekli").DefaultValue, String)
            Dim gerilimsec As String = CType(direkVarlik.Attributes("Gerilim").DefaultValue, String)
            Dim ozellikler_direk As AttributeStructureShort = direkVarlik.Attributes("DirekOzelGirisFlag")
            Dim direkozelliklerint As DirekOzellikFlag = CType(ozellikler_direk.DefaultValue, DirekOzellikFlag)
            Dim direk_izolator_mesnet As Integer = 0
            ' -1 marks a phase with no insulator kind assigned. Only the Select below replaces it,
            ' so an insulator text that matches none of its cases leaves all three phases at -1.
            Dim izolator_gergi_tip_r As izolatormesnetgergitip = -1
            Dim izolator_gergi_tip_s As izolatormesnetgergitip = -1
            Dim izolator_gergi_tip_t As izolatormesnetgergitip = -1
            ' The material kinds start from the shared default IzolatorMalzCesidi. They are
            ' overridden only when the Izolator attribute has more than two fields.
            Dim seciliMalzemeCesidi As Integer = IzolatorMalzCesidi
            Dim seciliGergiMalzemeCesidi As Integer = IzolatorMalzCesidi
            Dim seciliMesnetMalzemeCesidi As Integer = IzolatorMalzCesidi
            Dim acilir_anahtar As Boolean = False
            Dim kesintili_anahtar As Boolean = False

            ' For every voltage except GerilimTipi2 and GerilimTipi3, the conductor attribute is
            ' rewritten so that rows describing the same conductor collapse into one row with a
            ' summed count. The attribute text is a '|' separated list of ';' separated rows.
            If gerilimsec <> UiStrings.GerilimTipi2() And gerilimsec <> UiStrings.GerilimTipi3() Then
                Dim iletkenlerOzellik As AttributeStructureShort = direkVarlik.Attributes(UiStrings.IletkenlerOzelligi())
                Dim iletkenParcalari() As String = iletkenlerOzellik.DefaultValue.ToString.Split("|"c)
                iletkenlerOzellik.DefaultValue = ""
                Dim gecerliIletkenler As New List(Of String)
                gecerliIletkenler.Clear()
                For Each iletken As String In iletkenParcalari
                    ' Only non-empty rows that start with the fixed-conductor prefix or contain
                    ' the fixed marker are kept. Every other row is dropped from the rewritten
                    ' attribute.
                    If iletken <> "" AndAlso (Left(iletken, 1) = UiStrings.SabitIletkenOnEki() Or iletken.Contains(UiStrings.SabitIletkenIsareti())) Then
                        gecerliIletkenler.Add(iletken)
                    End If
                Next
                Dim iletkenAnahtarlari As New List(Of String)
                For Each iletkenSatiri As String In gecerliIletkenler
                    Dim parcalar() As String = iletkenSatiri.Split(";"c)
                    ' Prefixed rows are never merged. The remaining rows are grouped by fields 1
                    ' and 2 joined with AlanAyirici, and each distinct key is kept once, in
                    ' first-seen order; a row needs at least four fields.
                    If Left(parcalar(0), 1) <> UiStrings.SabitIletkenOnEki() AndAlso Not iletkenAnahtarlari.Contains(parcalar(1) & UiStrings.AlanAyirici() & parcalar(2)) Then
                        iletkenAnahtarlari.Add(parcalar(1) & UiStrings.AlanAyirici() & parcalar(2))
                    End If
                Next
                Dim birlesikIletkenler As New List(Of String)
                For Each anahtar As String In iletkenAnahtarlari
                    ' For each key, field 3 of every matching non-prefixed row is added up, and
                    ' the first matching row serves as the template for the merged row. Example:
                    ' two rows with counts 2 and 3 under one key become one row carrying 5. The
                    ' running total is an Integer, so it is converted back after each addition.
                    Dim toplamAdet As Integer = 0
                    Dim ilkSatir As String = ""
                    For Each satir As String In gecerliIletkenler
                        Dim satirParcalari() As String = satir.Split(";"c)
                        If satirParcalari(1) & UiStrings.AlanAyirici() & satirParcalari(2) = anahtar And Left(satirParcalari(0), 1) <> UiStrings.SabitIletkenOnEki() Then
                            toplamAdet += CDbl(satirParcalari(3))
                            If ilkSatir = "" Then
                                ilkSatir = satir
                            End If
                        End If
                    Next
                    Dim birlesik() As String = ilkSatir.Split(";"c)
                    birlesik(3) = CStr(toplamAdet)
                    Dim birlesikSatir As String = ""
                    ' The merged row is rebuilt with AlanAyirici after every field, so it ends
                    ' with that separator and uses it between fields instead of ';'.
                    For indeks As Integer = 0 To birlesik.Count - 1
                        birlesikSatir = birlesikSatir & birlesik(indeks) & UiStrings.AlanAyirici()
                    Next
                    birlesikIletkenler.Add(birlesikSatir)
                Next
                iletkenAnahtarlari = Nothing
                ' The attribute text is rebuilt with all merged rows first and the untouched
                ' prefixed rows after them. Each row is followed by KayitAyirici.
                iletkenlerOzellik.DefaultValue = ""
                For Each eklenecek As String In birlesikIletkenler
                    iletkenlerOzellik.DefaultValue &= eklenecek & UiStrings.KayitAyirici()
                Next
                For Each sabitSatir As String In gecerliIletkenler
                    If Left(sabitSatir.Split(";"c)(0), 1) = UiStrings.SabitIletkenOnEki() Then
                        iletkenlerOzellik.DefaultValue &= sabitSatir & UiStrings.KayitAyirici()
                    End If
                Next
                ' The rebuilt attribute is assigned back to the entity only when the pole is not
                ' flagged KilitliDirek and GeciciKilit is off.
                If Not direkozelliklerint.HasFlag(DirekOzellikFlag.KilitliDirek) And Not GeciciKilit Then
                    direkVarlik.Attributes(UiStrings.IletkenlerOzelligi()) = iletkenlerOzellik
                End If
                birlesikIletkenler = Nothing
            End If

            Dim potansDirekVar As Boolean = False
            If direkozelliklerint.HasFlag(DirekOzellikFlag.PotansDirek) Then
                potansDirekVar = True
            End If
            Dim Kompanzasyon As Boolean = False
            If direkozelliklerint.HasFlag(DirekOzellikFlag.KompanzasyonDirek) Then
                Kompanzasyon = True
            End If

            Dim potansDirekHesapVar As Boolean = False
            ' The potans length defaults to 50. When PotansDirekHesap is set and PotansBoyu
            ' exists, a stored 0 also becomes 50, and any value below MinPotansBoyu is raised to
            ' that minimum. Example with a minimum of 30: a stored 0 gives 50, and a stored 20
            ' gives 30.
            Dim potansBoyu As Double = 50
            If direkozelliklerint.HasFlag(DirekOzellikFlag.PotansDirekHesap) Then
                potansDirekHesapVar = True
                If direkVarlik.Attributes.ContainsKey("PotansBoyu") Then
                    potansBoyu = CType(direkVarlik.Attributes("PotansBoyu").DefaultValue, Double)
                    If potansBoyu = 0 Then
                        potansBoyu = 50
                    End If
                    If potansBoyu < MinPotansBoyu Then potansBoyu = MinPotansBoyu
                End If
            End If
            Dim toprakVarliklicek As Boolean = False
            Dim toprakDevresiTip As Boolean = False
            If direkozelliklerint.HasFlag(DirekOzellikFlag.ToprakVarlikcekDirek) Then
                toprakVarliklicek = True
                ' The ToprakVarlikcek flag reads PotansBoyu again, after the zero and minimum
                ' checks above and without them. When both flags are set, the raw stored value is
                ' the one that remains.
                If direkVarlik.Attributes.ContainsKey("PotansBoyu") Then
                    potansBoyu = CType(direkVarlik.Attributes("PotansBoyu").DefaultValue, Double)
                End If
            End If
            If direkozelliklerint.HasFlag(DirekOzellikFlag.ToprakDevresiDirek) Then
                toprakDevresiTip = True
            End If

            ' Bransman Tipini kontrol et ve bilgileri aktar
            If direkVarlik.Attributes.ContainsKey("DirektipiKodu") = False Then
                ' DirektipiKodu and BransmanTipi are created when missing, with Dugum and an empty
                ' string as starting values. Both are read below as attribute objects and written
                ' back with the results.
                App.Symbols.EntityExporter.AddAttributeToEntity("DirektipiKodu",
                                direktasimatip.Dugum, DirekSembol)
            End If
            If direkVarlik.Attributes.ContainsKey("BransmanTipi") = False Then
                App.Symbols.EntityExporter.AddAttributeToEntity("BransmanTipi", "", DirekSembol)
            End If
            Dim direkTasimaMatiplocal As AttributeStructureShort = direkVarlik.Attributes("DirektipiKodu")
            Dim cer_derinligi As Double = 0.0
            Dim direk_cer_nihayet As Double = 0.0
            Dim direkTasimaMatipi As direktasimatip
            ' direkTasimaMatipi is not assigned before this call. Every later branch on the
            ' carrying type uses the value it holds once CerHesapla has run.
            CerHesapla(DirekSembol, ic_kisim_transformator_sayisi, direk_gerilim, gerilimsec,
                       potansDirekVar, cer_derinligi, direkTasimaMatipi, direk_cer_nihayet)

            ' Insulator data is decoded only for GerilimTipi1 and GerilimTipi2. The Izolator
            ' attribute is ';' separated with the type text in field 1, so it must have at least
            ' two fields. A type containing KisaTip1 or KisaTip2 sets direk_izolator_mesnet to 1.
            If gerilimsec = UiStrings.GerilimTipi1() Or gerilimsec = UiStrings.GerilimTipi2() Then
                Dim diregebagli_izolator As String = CType(direkVarlik.Attributes("Izolator").DefaultValue, String)
                direk_izolator_mesnet = 0
                Dim tip() As String = diregebagli_izolator.Split(";"c)
                If tip(1).Contains(UiStrings.KisaTip1()) Or tip(1).Contains(UiStrings.KisaTip2()) Then
                    direk_izolator_mesnet = 1
                End If
                izolator_gergi_tip_r = -1
                izolator_gergi_tip_s = -1
                izolator_gergi_tip_t = -1
                Dim izolatortip As String = tip(1)
                ' Each recognised insulator type assigns a kind to some of the phases r, s and t,
                ' and phases it does not name keep -1. Matching here is exact, whereas the check
                ' above used Contains.
                Select Case izolatortip
                    Case UiStrings.IzolatorTipi1()
                        izolator_gergi_tip_s = izolatormesnetgergitip.Mesnetizolator
                    Case UiStrings.IzolatorTipi2()
                        izolator_gergi_tip_r = izolatormesnetgergitip.Mesnetizolator
                        izolator_gergi_tip_s = izolatormesnetgergitip.Mesnetizolator
                    Case UiStrings.IzolatorTipi3()
                        izolator_gergi_tip_r = izolatormesnetgergitip.Gergiizolator
                        izolator_gergi_tip_s = izolatormesnetgergitip.Mesnetizolator
                        izolator_gergi_tip_t = izolatormesnetgergitip.Gergiizolator
                    Case UiStrings.KisaTip2()
                        izolator_gergi_tip_s = izolatormesnetgergitip.Gergiizolator
                    Case UiStrings.IzolatorTipi4()
                        izolator_gergi_tip_r = izolatormesnetgergitip.Gergiizolator
                        izolator_gergi_tip_s = izolatormesnetgergitip.Mesnetizolator
                    Case UiStrings.KisaTip1()
                        izolator_gergi_tip_s = izolatormesnetgergitip.Askiizolator
                    Case UiStrings.IzolatorTipi5()
                        izolator_gergi_tip_s = izolatormesnetgergitip.Mesnetizolator
                        izolator_gergi_tip_t = izolatormesnetgergitip.Gergiizolator
                    Case UiStrings.IzolatorTipi6()
                        izolator_gergi_tip_r = izolatormesnetgergitip.Gergiizolator
                        izolator_gergi_tip_s = izolatormesnetgergitip.Mesnetizolator
                    Case UiStrings.IzolatorTipi7()
                        izolator_gergi_tip_r = izolatormesnetgergitip.GergiizolatorDuble
                        izolator_gergi_tip_s = izolatormesnetgergitip.Mesnetizolator
                        izolator_gergi_tip_t = izolatormesnetgergitip.Gergiizolator
                    Case UiStrings.IzolatorTipi8()
                        izolator_gergi_tip_r = izolatormesnetgergitip.Gergiizolator
                        izolator_gergi_tip_s = izolatormesnetgergitip.Mesnetizolator
                        izolator_gergi_tip_t = izolatormesnetgergitip.GergiizolatorDuble
                    Case UiStrings.IzolatorTipi9()
                        izolator_gergi_tip_r = izolatormesnetgergitip.Gergiizolator
                        izolator_gergi_tip_t = izolatormesnetgergitip.Gergiizolator
                    Case UiStrings.IzolatorTipi10()
                        izolator_gergi_tip_r = izolatormesnetgergitip.GergiizolatorDuble
                        izolator_gergi_tip_t = izolatormesnetgergitip.Gergiizolator
                    Case UiStrings.IzolatorTipi11()
                        izolator_gergi_tip_r = izolatormesnetgergitip.Gergiizolator
                        izolator_gergi_tip_t = izolatormesnetgergitip.GergiizolatorDuble
                    Case UiStrings.IzolatorTipi12()
                        izolator_gergi_tip_r = izolatormesnetgergitip.GergiizolatorDuble
                        izolator_gergi_tip_t = izolatormesnetgergitip.GergiizolatorDuble
                    Case UiStrings.IzolatorTipi13()
                        izolator_gergi_tip_s = izolatormesnetgergitip.Zincirizolator
                    Case UiStrings.IzolatorTipi14()
                        izolator_gergi_tip_r = izolatormesnetgergitip.Gergiizolator
                    Case UiStrings.IzolatorTipi15()
                        izolator_gergi_tip_t = izolatormesnetgergitip.Gergiizolator
                    Case UiStrings.IzolatorTipi16()
                        izolator_gergi_tip_s = izolatormesnetgergitip.MesnetizolatorDuble
                End Select

                ' With three or more fields, field 0 gives the general material kind and field 2
                ' the mesnet material kind. Both must be integer text.
                If tip.Count > 2 Then
                    seciliMalzemeCesidi = CType(tip(0), Integer)
                    seciliMesnetMalzemeCesidi = CType(tip(2), Integer)
                End If
            End If

            ' When cer_ruzgar_kuvvetleri is empty there is nothing to size and the method stops
            ' with an empty string. By then the conductor attribute and the two ensured attributes
            ' may already have been written.
            If cer_ruzgar_kuvvetleri.Count = 0 Then
                Return ""
            End If

            ' The flags are read again from the entity, so the switch decisions below see the
            ' attribute as it is now rather than the value read at the start.
            ozellikler_direk = direkVarlik.Attributes("DirekOzelGirisFlag")
            direkozelliklerint = CType(ozellikler_direk.DefaultValue, DirekOzellikFlag)
            ' For GerilimTipi1 the two switch states come from separate flags:
            ' DurdurucuPotansEnerjili sets acilir_anahtar and PotansDirek sets kesintili_anahtar.
            ' For any other voltage, PotansDirek sets acilir_anahtar instead.
            If gerilimsec = UiStrings.GerilimTipi1() Then
                If direkozelliklerint.HasFlag(DirekOzellikFlag.DurdurucuPotansEnerjili) Then
                    acilir_anahtar = True
                End If
                If direkozelliklerint.HasFlag(DirekOzellikFlag.PotansDirek) Then
                    kesintili_anahtar = True
                End If
            ElseIf direkozelliklerint.HasFlag(DirekOzellikFlag.PotansDirek) Then
                acilir_anahtar = True
            End If

            Dim cer_yuk_yok As Boolean = False
            ' cer_yuk_yok is set for a BransmanKolu pole, for GerilimTipi3, and for the two corner
            ' carrying types. Later it chooses between the direction formulas and is passed to the
            ' corner-stopper helper.
            If direkozelliklerint.HasFlag(DirekOzellikFlag.BransmanKolu) Or gerilimsec = UiStrings.GerilimTipi3() Or
                direkTasimaMatipi = direktasimatip.KoseTasiyici Or direkTasimaMatipi = direktasimatip.KoseDurdurucuDirek Then
                cer_yuk_yok = True
            End If

            ' ConstantValue is shared and reset for each pole. It is added to each load figure
            ' below and printed as the last term of each summary.
            ConstantValue = 0
            If potansDirekHesapVar Then
                ' potansTek stays true unless a conductor row names one of the two multi-potans
                ' kinds in field 0 and none of the three excluded kinds. Example: a row containing
                ' CokluPotansTur1 and no excluded kind makes it false. The result is passed to
                ' getPotansTravers.
                Dim potansTek As Boolean = True
                For Each iletkenBilgi As String In diregebagli_iletken_aci_ve_cerleri
                    Dim bilgi() As String = iletkenBilgi.Split(";"c)
                    If Not bilgi(0).Contains(UiStrings.PotansDisiTur1()) AndAlso Not bilgi(0).Contains(UiStrings.PotansDisiTur2()) AndAlso Not bilgi(0).Contains(UiStrings.PotansDisiTur3()) Then
                        If bilgi(0).Contains(UiStrings.CokluPotansTur1()) Then
                            potansTek = False
                        ElseIf bilgi(0).Contains(UiStrings.CokluPotansTur2()) Then
                            potansTek = False
                        End If
                    End If
                Next
                getPotansTravers(gerilimsec, direk_gerilim, potansBoyu, ic_kisim_transformator_sayisi, direkTasimaMatipi, potansTek)
                ' An optional extra load from the PotansEkCer attribute is added on top of
                ' whatever ConstantValue holds after getPotansTravers.
                Dim potansEkCer As Double = 0
                If direkVarlik.Attributes.ContainsKey(UiStrings.PotansEkCerOzelligi()) Then
                    potansEkCer = CType(direkVarlik.Attributes(UiStrings.PotansEkCerOzelligi()).DefaultValue, Double)
                End If
                ConstantValue += potansEkCer
            End If

            ' For these four carrying types, the computed type code is stored back to
            ' DirektipiKodu only when it differs from the stored one.
            If direkTasimaMatipi = direktasimatip.NormalDurdurucu OrElse direkTasimaMatipi = direktasimatip.Nihayet OrElse
                direkTasimaMatipi = direktasimatip.KoseDurdurucuDirek OrElse direkTasimaMatipi = direktasimatip.KoseTasiyiciBransmanli Then
                If direkTasimaMatiplocal.DefaultValue <> direkTasimaMatipi Then
                    direkTasimaMatiplocal.DefaultValue = direkTasimaMatipi
                    direkVarlik.Attributes("DirektipiKodu") = direkTasimaMatiplocal
                End If
                ' PotansDirek is switched on for these types when all of the following hold: it is
                ' not already set, the active document property read through CallByName is 0, and
                ' the voltage is neither GerilimTipi2 nor GerilimTipi3. Adding the enum value acts
                ' as setting the bit only because HasFlag has just shown the bit is clear.
                If Not direkozelliklerint.HasFlag(DirekOzellikFlag.PotansDirek) AndAlso
                    (CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.AktifBelgeOzelligi(), CallType.Get) = 0 And
                     gerilimsec <> UiStrings.GerilimTipi2() And gerilimsec <> UiStrings.GerilimTipi3()) Then
                    direkozelliklerint = direkozelliklerint + DirekOzellikFlag.PotansDirek
                    ozellikler_direk.DefaultValue = direkozelliklerint
                    direkVarlik.Attributes("DirekOzelGirisFlag") = ozellikler_direk
                End If
            End If

            Dim derinlik_tevzi_Bransman As Double = 0
            Dim direk_cer_derinligi_toplam As Double = 0
            Dim kose_tasiyici_cer_bileskesi As Double = 0
            Dim cer_kose_durdurucu_bileske As Double = 0
            Dim durdurucu_cer_bileskesi_yukseklik_yuk As Double = 0
            Dim durdurucu_cer_bileskesi_derinlik_yuk_X As Double = 0
            Dim kosede_durdurucu_cer_derinligi As Double = 0
            Dim Derinlik_yuk_bransman As Double = 0

            ' Without connected conductor angle and load rows there is nothing to size, so the
            ' empty string is returned.
            If diregebagli_iletken_aci_ve_cerleri.Count = 0 Then
                Return ""
            End If

            Dim cer_ozet_ozellik As AttributeStructureShort = direkVarlik.Attributes("BransmanTipi")
            ' On GerilimTipi1 and GerilimTipi2, a Dugum or KoseTasiyici pole with acilir_anahtar
            ' but without kesintili_anahtar is treated as NormalDurdurucu for all the sizing that
            ' follows.
            If gerilimsec = UiStrings.GerilimTipi1() Or gerilimsec = UiStrings.GerilimTipi2() Then
                If direkTasimaMatipi = direktasimatip.Dugum OrElse
                    direkTasimaMatipi = direktasimatip.KoseTasiyici Then
                    If Not kesintili_anahtar And acilir_anahtar Then
                        direkTasimaMatipi = direktasimatip.NormalDurdurucu
                    End If
                End If
            End If

            Dim direk_cer_toplam_yok_sayilan_uzunluk As Double = 0
            ' GerilimTipi3 forces both switch states on. This comes after the promotion above,
            ' which only applies to GerilimTipi1 and GerilimTipi2 anyway.
            If gerilimsec = UiStrings.GerilimTipi3() Then
                kesintili_anahtar = True
                acilir_anahtar = True
            End If

            ' Each handled carrying type gets its own design load, written into BransmanTipi as a
            ' label-and-value summary ending with ConstantValue, and its own direction in
            ' AciortayVec. direk_cer_toplam_yok_sayilan_uzunluk keeps the governing load for the
            ' GerilimTipi3 sizing further down; it stays 0 for Dugum and KoseTasiyici.
            Select Case direkTasimaMatipi
                Case direktasimatip.Dugum
                    ' A Dugum pole without acilir_anahtar, or on a connection other than
                    ' BaglantiTipi1, reports only the Get_cer_ruzgar_yuku load. Its direction is
                    ' the first conductor angle crossed with the vertical, and that vector also
                    ' becomes both resultant vectors.
                    If Not acilir_anahtar Or direk_gerilim <> UiStrings.BaglantiTipi1() Then
                        direk_cer_derinligi_toplam = Get_cer_ruzgar_yuku() + ConstantValue
                        cer_ozet_ozellik.DefaultValue =
                            UiStrings.CerEtiketi1() & Int(direk_cer_derinligi_toplam) & UiStrings.CerEtiketi3() & ConstantValue
                        direkVarlik.Attributes("BransmanTipi") = cer_ozet_ozellik
                        Dim direkAcisi As Double = CDbl(diregebagli_acilar(0))
                        Dim direkAciVec As New Vector(Math.Cos(direkAcisi * Math.PI / 180), Math.Sin(direkAcisi * Math.PI / 180), 0)
                        Dim Aci_orta_vektor_yuk As Vector
                        Aci_orta_vektor_yuk = Aci_orta_vektor_yuk.crossProduct(direkAciVec, New Vector(0, 0, 1))
                        AciortayVec = Aci_orta_vektor_yuk
                        BileskeVec = Aci_orta_vektor_yuk
                        BileskeVecHam = Aci_orta_vektor_yuk
                    Else
                        ' With acilir_anahtar on BaglantiTipi1, the Dugum pole also reports the
                        ' corner-stopper depth, taken as the absolute Z component of
                        ' Get_kosede_durdurucu_cer_bileske. This branch reads two angles, so
                        ' diregebagli_acilar must hold at least two.
                        direk_cer_derinligi_toplam = Get_cer_ruzgar_yuku() + ConstantValue
                        kosede_durdurucu_cer_derinligi = Math.Abs(Get_kosede_durdurucu_cer_bileske(direk_gerilim, kesintili_anahtar, acilir_anahtar, cer_yuk_yok).Z) + ConstantValue
                        cer_ozet_ozellik.DefaultValue =
                            UiStrings.CerEtiketi1() & Int(direk_cer_derinligi_toplam) &
                            UiStrings.CerEtiketi2() & Int(kosede_durdurucu_cer_derinligi) & UiStrings.CerEtiketi3() & ConstantValue
                        Dim aci1 As Double = CDbl(diregebagli_acilar(0))
                        Dim aci2 As Double = CDbl(diregebagli_acilar(1))
                        ' The bisector is the plain mean of the two angles, turned by 180 when
                        ' they are more than 180 apart, so that it lands between them across 0.
                        ' Example: 10 and 350 give a mean of 180; the gap of 340 exceeds 180, so
                        ' the bisector is 360, pointing at 0.
                        Dim AciortayAcisi As Double = (aci2 + aci1) / 2
                        If Math.Abs(aci1 - aci2) > 180 Then
                            AciortayAcisi += 180
                        End If
                        AciortayVec = New Vector(Math.Cos(AciortayAcisi * Math.PI / 180), Math.Sin(AciortayAcisi * Math.PI / 180), 0)
                        direkVarlik.Attributes("BransmanTipi") = cer_ozet_ozellik
                    End If

                Case direktasimatip.KoseTasiyici
                    ' The KoseTasiyici load is the corner-carrier resultant plus ConstantValue.
                    ' Its direction is the bisector of the first two angles, computed as in the
                    ' Dugum case.
                    kose_tasiyici_cer_bileskesi = Get_Bileske_Cer_kosede_tasiyici() + ConstantValue
                    Dim aci1 As Double = CDbl(diregebagli_acilar(0))
                    Dim aci2 As Double = CDbl(diregebagli_acilar(1))
                    Dim AciortayAcisi As Double = (aci2 + aci1) / 2
                    If Math.Abs(aci1 - aci2) > 180 Then
                        AciortayAcisi += 180
                    End If
                    Dim Aci_orta_vektor As New Vector(Math.Cos(AciortayAcisi * Math.PI / 180), Math.Sin(AciortayAcisi * Math.PI / 180), 0)
                    AciortayVec = Aci_orta_vektor

                    If gerilimsec = UiStrings.GerilimTipi1() Or gerilimsec = UiStrings.GerilimTipi2() Then
                        If acilir_anahtar = True Then
                            ' This applies to acilir_anahtar on GerilimTipi1 or GerilimTipi2 with
                            ' a connection other than BaglantiTipi1 and BaglantiTipi2. There, the
                            ' corner-carrier figure is replaced by the branch resultant d split on
                            ' the angle between the bisector and the normalised BileskeVecHam, as
                            ' d*sin plus d*cos. Example: d = 1000 at 60 degrees gives 866 + 500 =
                            ' 1366.
                            derinlik_tevzi_Bransman = Get_Bileske_Cer_bransman() + ConstantValue
                            If direk_gerilim <> UiStrings.BaglantiTipi1() And direk_gerilim <> UiStrings.BaglantiTipi2() Then
                                If acilir_anahtar = True Then
                                    derinlik_tevzi_Bransman = Get_Bileske_Cer_bransman() + ConstantValue
                                    If direk_gerilim <> UiStrings.BaglantiTipi1() And direk_gerilim <> UiStrings.BaglantiTipi2() Then
                                        Dim brnsmn_cer_follow As Double = Math.Acos(Aci_orta_vektor.dot_product(Aci_orta_vektor, BileskeVecHam.norm))
                                        kose_tasiyici_cer_bileskesi = derinlik_tevzi_Bransman * Math.Sin(brnsmn_cer_follow) + derinlik_tevzi_Bransman * Math.Cos(brnsmn_cer_follow)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    cer_ozet_ozellik.DefaultValue =
                        UiStrings.CerEtiketi4() & Int(kose_tasiyici_cer_bileskesi) & UiStrings.CerEtiketi3() & ConstantValue
                    direkVarlik.Attributes("BransmanTipi") = cer_ozet_ozellik

                Case direktasimatip.NormalDurdurucu
                    ' A stopper needs two conductor angles; with only one, the method stops here
                    ' and leaves BransmanTipi as it was.
                    If diregebagli_acilar.Count = 1 Then
                        Return ""
                    End If
                    direk_cer_derinligi_toplam = Get_cer_ruzgar_yuku() + ConstantValue
                    kosede_durdurucu_cer_derinligi = Math.Abs(Get_kosede_durdurucu_cer_bileske(direk_gerilim, kesintili_anahtar, acilir_anahtar, cer_yuk_yok).Z) + ConstantValue
                    ' For later GerilimTipi3 sizing, the governing load is the corner-stopper
                    ' depth, not the total load reported next to it in the summary.
                    direk_cer_toplam_yok_sayilan_uzunluk = kosede_durdurucu_cer_derinligi
                    cer_ozet_ozellik.DefaultValue =
                        UiStrings.CerEtiketi1() & Int(direk_cer_derinligi_toplam) &
                        UiStrings.CerEtiketi2() & Int(kosede_durdurucu_cer_derinligi) & UiStrings.CerEtiketi3() & ConstantValue
                    Dim aci1 As Double = CDbl(diregebagli_acilar(0))
                    Dim aci2 As Double = CDbl(diregebagli_acilar(1))
                    Dim AciortayAcisi As Double = (aci2 + aci1) / 2
                    If Math.Abs(aci1 - aci2) > 180 Then
                        AciortayAcisi += 180
                    End If
                    AciortayVec = New Vector(Math.Cos(AciortayAcisi * Math.PI / 180), Math.Sin(AciortayAcisi * Math.PI / 180), 0)
                    direkVarlik.Attributes("BransmanTipi") = cer_ozet_ozellik
                    ' This rule covers a gap below 120 between the raw angle values, on
                    ' GerilimTipi1 or GerilimTipi2 with BaglantiTipi1. There, a pole text whose
                    ' first '/' part is below 12 becomes DirekTipiOnEki1 followed by the second
                    ' part. Example: first part 10 and second part 5 give DirekTipiOnEki1 then 5.
                    If Math.Abs(aci1 - aci2) < 120 Then
                        If gerilimsec = UiStrings.GerilimTipi1() OrElse gerilimsec = UiStrings.GerilimTipi2() Then
                            If direk_gerilim = UiStrings.BaglantiTipi1() Then
                                Dim Aciagacsplit() As String = direktrafobilgi.Split("/"c)
                                If CDbl(Aciagacsplit(0)) < 12 Then
                                    direktrafobilgi = UiStrings.DirekTipiOnEki1() & Aciagacsplit(1)
                                End If
                            End If
                        End If
                    End If

                Case direktasimatip.KoseDurdurucuDirek
                    ' The corner-stopper resultant supplies three figures, each plus
                    ' ConstantValue: the absolute Z as the depth, X as the height load, and Y as
                    ' the X-direction depth load.
                    Dim kosede_durdurucu_cer_bileske As Vector = Get_kosede_durdurucu_cer_bileske(direk_gerilim, kesintili_anahtar, acilir_anahtar, cer_yuk_yok)
                    kosede_durdurucu_cer_derinligi = Math.Abs(kosede_durdurucu_cer_bileske.Z) + ConstantValue
                    durdurucu_cer_bileskesi_yukseklik_yuk = kosede_durdurucu_cer_bileske.X + ConstantValue
                    durdurucu_cer_bileskesi_derinlik_yuk_X = kosede_durdurucu_cer_bileske.Y + ConstantValue
                    Dim aci1 As Double = CDbl(diregebagli_acilar(0))
                    Dim aci2 As Double = CDbl(diregebagli_acilar(1))
                    Dim AciortayVec_Vec As Double = (aci2 + aci1) / 2
                    If Math.Abs(aci1 - aci2) > 180 Then
                        AciortayVec_Vec = AciortayVec_Vec + 180
                    End If
                    Dim Aci_orta_vektor_orta As Vector = New Vector(Math.Cos(AciortayVec_Vec * Math.PI / 180), Math.Sin(AciortayVec_Vec * Math.PI / 180), 0)
                    AciortayVec = Aci_orta_vektor_orta
                    ' Starting from a very negative value guarantees that one of the two
                    ' components is taken even when both are negative. The result is the larger of
                    ' the height load and the X depth load.
                    Dim sonuc_derinlik_yuk As Double = -100000000
                    If durdurucu_cer_bileskesi_derinlik_yuk_X > sonuc_derinlik_yuk Then
                        sonuc_derinlik_yuk = durdurucu_cer_bileskesi_derinlik_yuk_X
                    End If
                    If durdurucu_cer_bileskesi_yukseklik_yuk > sonuc_derinlik_yuk Then
                        sonuc_derinlik_yuk = durdurucu_cer_bileskesi_yukseklik_yuk
                    End If
                    If durdurucu_cer_bileskesi_derinlik_yuk_X > sonuc_derinlik_yuk Then
                        sonuc_derinlik_yuk = durdurucu_cer_bileskesi_derinlik_yuk_X
                    End If
                    direk_cer_toplam_yok_sayilan_uzunluk = sonuc_derinlik_yuk
                    cer_ozet_ozellik.DefaultValue =
                        UiStrings.CerEtiketi5() & Int(kosede_durdurucu_cer_derinligi) &
                        UiStrings.CerEtiketi6() & Int(durdurucu_cer_bileskesi_yukseklik_yuk) &
                        UiStrings.CerEtiketi7() & Int(durdurucu_cer_bileskesi_derinlik_yuk_X) & UiStrings.CerEtiketi3() & ConstantValue
                    direkVarlik.Attributes("BransmanTipi") = cer_ozet_ozellik
                    AciortayVec = Aci_orta_vektor_orta
                    If Math.Abs(aci1 - aci2) < 120 Then
                        If gerilimsec = UiStrings.GerilimTipi1() OrElse gerilimsec = UiStrings.GerilimTipi2() Then
                            If direk_gerilim = UiStrings.BaglantiTipi1() Then
                                Dim Aciagacsplit() As String = direktrafobilgi.Split("/"c)
                                If CDbl(Aciagacsplit(0)) < 12 Then
                                    direktrafobilgi = UiStrings.DirekTipiOnEki1() & Aciagacsplit(1)
                                End If
                            End If
                        End If
                    End If

                Case direktasimatip.BransmanDirek
                    ' The branch pole load starts as Get_Bileske_Cer_bransman plus ConstantValue.
                    ' It is re-projected only for BaglantiTipi3 and BaglantiTipi4.
                    derinlik_tevzi_Bransman = Get_Bileske_Cer_bransman() + ConstantValue
                    If direk_gerilim = UiStrings.BaglantiTipi3() OrElse direk_gerilim = UiStrings.BaglantiTipi4() Then
                        If cer_yuk_yok Then
                            Dim AciortayNorm As Vector = AciortayVec.norm
                            ' The turning angle is the absolute difference of field 2 of the first
                            ' two main-line conductor rows, plus 90. anahatiletkenler must
                            ' therefore hold at least two rows with numeric field 2. Example: 30
                            ' and 10 give 110 degrees.
                            Dim bransman_cer_evirme_acisi As Double = Math.Abs(CDbl(anahatiletkenler(0).Split(";"c)(2)) - CDbl(anahatiletkenler(1).Split(";"c)(2))) + 90
                            Dim bransmanVec As New Vector(Math.Cos(bransman_cer_evirme_acisi * Math.PI / 180), Math.Sin(bransman_cer_evirme_acisi * Math.PI / 180), 0)
                            ' With cer_yuk_yok, the bisector is replaced by bransmanVec crossed
                            ' with the vertical, and the angle between those two vectors splits
                            ' the load. The final direction is bransmanVec itself.
                            AciortayVec = AciortayNorm.crossProduct(bransmanVec, New Vector(0, 0, 1))
                            Dim bransmancersaat As Double = Math.Acos(AciortayNorm.dot_product(bransmanVec, AciortayVec)) * 180 / Math.PI
                            Dim yatayCer As Double = derinlik_tevzi_Bransman * Math.Cos(bransmancersaat * Math.PI / 180)
                            Dim dikeyCer As Double = derinlik_tevzi_Bransman * Math.Sin(bransmancersaat * Math.PI / 180)
                            derinlik_tevzi_Bransman = yatayCer + dikeyCer
                            AciortayVec = bransmanVec
                        Else
                            Dim AciortayNorm As Vector = AciortayVec.norm
                            Dim bransman_cer_evirme_acisi As Double = Math.Abs(CDbl(anahatiletkenler(0).Split(";"c)(2)) - CDbl(anahatiletkenler(1).Split(";"c)(2))) + 90
                            Dim bransmanVec As New Vector(Math.Cos(bransman_cer_evirme_acisi * Math.PI / 180), Math.Sin(bransman_cer_evirme_acisi * Math.PI / 180), 0)
                            ' Otherwise the branch direction comes from the connected-conductor
                            ' row whose field 5 equals field 2 of the first branch conductor,
                            ' using that row's fields 1 and 2 as X and Y.
                            Dim bransmanIletkeni As String = ""
                            If Bransmaniletkenler.Count > 0 Then
                                bransmanIletkeni = Bransmaniletkenler(0).Split(";"c)(2)
                            End If
                            Dim bransmanYonu As Vector
                            For Each iletkenBilgi As String In diregebagli_iletken_aci_ve_cerleri
                                Dim bilgi() As String = iletkenBilgi.Split(";"c)
                                If bilgi(5) = bransmanIletkeni Then
                                    bransmanYonu = New Vector(CDbl(bilgi(1)), CDbl(bilgi(2)), 0)
                                    Exit For
                                End If
                            Next
                            ' The angle is folded into 0 to 90, and the load is split into
                            ' horizontal and perpendicular parts whose sum becomes the design
                            ' load. Example: 800 at 30 degrees gives 692.8 + 400 = 1092.8.
                            ' Derinlik_yuk_bransman keeps the 400, and a nonzero value later
                            ' switches the catalog check to the weak axis.
                            Dim bransmancersaat As Double = Math.Acos(AciortayNorm.dot_product(bransmanVec, bransmanYonu)) * 180 / Math.PI
                            If bransmancersaat > 90 Then
                                bransmancersaat = 180 - bransmancersaat
                            End If
                            Dim yatayCer As Double = derinlik_tevzi_Bransman * Math.Cos(bransmancersaat * Math.PI / 180)
                            Dim dikeyCer As Double = derinlik_tevzi_Bransman * Math.Sin(bransmancersaat * Math.PI / 180)
                            derinlik_tevzi_Bransman = yatayCer + dikeyCer
                            Derinlik_yuk_bransman = dikeyCer
                            AciortayVec = bransmanVec
                        End If
                    End If
                    cer_ozet_ozellik.DefaultValue =
                        UiStrings.CerEtiketi4() & Int(derinlik_tevzi_Bransman) & UiStrings.CerEtiketi3() & ConstantValue
                    direkVarlik.Attributes("BransmanTipi") = cer_ozet_ozellik
                    direk_cer_toplam_yok_sayilan_uzunluk = derinlik_tevzi_Bransman
                    ' Unlike the stopper cases, the short-pole rename for branch poles does not
                    ' depend on the gap between conductor angles.
                    If gerilimsec = UiStrings.GerilimTipi1() OrElse gerilimsec = UiStrings.GerilimTipi2() Then
                        If direk_gerilim = UiStrings.BaglantiTipi1() Then
                            Dim Aciagacsplit() As String = direktrafobilgi.Split("/"c)
                            If CDbl(Aciagacsplit(0)) < 12 Then
                                direktrafobilgi = UiStrings.DirekTipiOnEki1() & Aciagacsplit(1)
                            End If
                        End If
                    End If

                Case direktasimatip.KoseTasiyiciBransmanli
                    ' ConstantValue is added to every component of the distribution resultant. X
                    ' is always reported; Y and Z are appended only when nonzero after that
                    ' addition, so a nonzero ConstantValue makes them appear even when the raw
                    ' component is zero.
                    Dim tevzi_cer_bileskesi As Vector = Get_cer_bileske_tevzi(direk_gerilim) + New Vector(ConstantValue, ConstantValue, ConstantValue)
                    AciortayVec.norm()
                    AciortayVec = BileskeVecHam.norm
                    cer_ozet_ozellik.DefaultValue =
                        UiStrings.CerEtiketi8() & Int(tevzi_cer_bileskesi.X) & UiStrings.CerEtiketi3() & ConstantValue
                    If tevzi_cer_bileskesi.Y <> 0 Then
                        cer_ozet_ozellik.DefaultValue &= UiStrings.CerEtiketi9() & Int(tevzi_cer_bileskesi.Y) & UiStrings.CerEtiketi3() & ConstantValue
                    End If
                    If tevzi_cer_bileskesi.Z <> 0 Then
                        cer_ozet_ozellik.DefaultValue &= UiStrings.CerEtiketi10() & Int(tevzi_cer_bileskesi.Z) & UiStrings.CerEtiketi3() & ConstantValue
                    End If
                    direkVarlik.Attributes("BransmanTipi") = cer_ozet_ozellik
                    ' The design load is the largest of 0, X, Y and Z, so a negative component
                    ' never governs.
                    derinlik_tevzi_Bransman = 0
                    If derinlik_tevzi_Bransman < tevzi_cer_bileskesi.X Then
                        derinlik_tevzi_Bransman = tevzi_cer_bileskesi.X
                    End If
                    If derinlik_tevzi_Bransman < tevzi_cer_bileskesi.Y Then
                        derinlik_tevzi_Bransman = tevzi_cer_bileskesi.Y
                    End If
                    If derinlik_tevzi_Bransman < tevzi_cer_bileskesi.Z Then
                        derinlik_tevzi_Bransman = tevzi_cer_bileskesi.Z
                    End If
                    direk_cer_toplam_yok_sayilan_uzunluk = derinlik_tevzi_Bransman
                    If gerilimsec = UiStrings.GerilimTipi1() OrElse gerilimsec = UiStrings.GerilimTipi2() Then
                        If direk_gerilim = UiStrings.BaglantiTipi1() Then
                            Dim Aciagacsplit() As String = direktrafobilgi.Split("/"c)
                            If CDbl(Aciagacsplit(0)) < 12 Then
                                direktrafobilgi = UiStrings.DirekTipiOnEki1() & Aciagacsplit(1)
                            End If
                        End If
                    End If

                Case direktasimatip.Nihayet
                    ' End poles use get_cer_nihayet plus ConstantValue and take their direction
                    ' from BileskeVec.
                    derinlik_tevzi_Bransman = get_cer_nihayet() + ConstantValue
                    AciortayVec = BileskeVec
                    cer_ozet_ozellik.DefaultValue =
                        UiStrings.CerEtiketi4() & Int(derinlik_tevzi_Bransman) & UiStrings.CerEtiketi3() & ConstantValue
                    direkVarlik.Attributes("BransmanTipi") = cer_ozet_ozellik
                    direk_cer_toplam_yok_sayilan_uzunluk = derinlik_tevzi_Bransman
            End Select

            ' The connected angles and both direction vectors are stored on the symbol before any
            ' voltage-specific return.
            DirekSembol.direkBilgi = diregebagli_acilar.ToArray
            DirekSembol.AciortayVec = AciortayVec
            DirekSembol.BileskeVec = BileskeVecHam

            ' GerilimTipi2 poles get their summaries and vectors but no type selection.
            If gerilimsec = UiStrings.GerilimTipi2() Then
                Return ""
            End If

            ' save_amac turns the percentage AgTepeTolerans into a load multiplier; 10 gives 1.1.
            ' The GerilimTipi3, iron and concrete comparisons below scale by it, but the wood
            ' table comparison does not.
            Dim save_amac As Double = 1 + (AgTepeTolerans / 100)
            ' GerilimTipi3 poles on any connection other than BaglantiTipi2 are classed directly
            ' from direk_cer_toplam_yok_sayilan_uzunluk rather than checked against a catalog.
            If gerilimsec = UiStrings.GerilimTipi3() AndAlso direk_gerilim <> UiStrings.BaglantiTipi2() Then
                If direk_gerilim = UiStrings.BaglantiTipi1() Then
                    ' A transformer power below 251 adds 300 to the governing load; any other
                    ' power adds 500.
                    If CType(direkVarlik.Attributes("Trafo Gucu").DefaultValue, Double) < 251 Then
                        direk_cer_toplam_yok_sayilan_uzunluk = direk_cer_toplam_yok_sayilan_uzunluk + 300
                    Else
                        direk_cer_toplam_yok_sayilan_uzunluk = direk_cer_toplam_yok_sayilan_uzunluk + 500
                    End If

                    ' The class is the load times save_amac over 100, rounded up, then raised to
                    ' at least 14, bumped to the next even number, and bucketed to 14, 16, 20, 25
                    ' or 30, with 30 as the cap. Example: 1200 plus 300 is 1500; times 1.1 is
                    ' 1650; over 100 and rounded up is 17; made even it is 18; bucketed it is 20.
                    Dim siniflanmacap As Integer = Math.Ceiling(direk_cer_toplam_yok_sayilan_uzunluk * save_amac / 100)
                    Dim Aciagacsplit() As String = direktrafobilgi.Split("/"c)
                    Dim siniflandirilmismm As Double = 14
                    If siniflanmacap > siniflandirilmismm Then siniflandirilmismm = siniflanmacap
                    If siniflandirilmismm Mod 2 <> 0 Then siniflandirilmismm = siniflandirilmismm + 1
                    Dim siniflanacaktir As Double = siniflandirilmismm
                    If siniflanacaktir <= 14 Then
                        siniflandirilmismm = 14
                    ElseIf siniflanacaktir <= 16 Then
                        siniflandirilmismm = 16
                    ElseIf siniflanacaktir <= 20 Then
                        siniflandirilmismm = 20
                    ElseIf siniflanacaktir <= 25 Then
                        siniflandirilmismm = 25
                    ElseIf siniflanacaktir <= 30 Then
                        siniflandirilmismm = 30
                    Else
                        siniflandirilmismm = 30
                    End If

                    ' The result keeps the first '/' part of direktrafobilgi and appends the class
                    ' after BoyAyirici. When that first part is below 13, the DirekTipiOnEki2 form
                    ' with the class is returned instead.
                    direktrafobilgi =
                        Aciagacsplit(0) & UiStrings.BoyAyirici() &
                            CType(siniflandirilmismm, String)

                    If CType(Aciagacsplit(0), Double) < 13 Then
                        direktrafobilgi = UiStrings.DirekTipiOnEki2() & siniflandirilmismm
                    End If
                    Return direktrafobilgi
                ElseIf direk_gerilim = UiStrings.BaglantiTipi3() OrElse direk_gerilim = UiStrings.BaglantiTipi4() Then
                    ' For BaglantiTipi3 and BaglantiTipi4 the class comes from the rounded-up load
                    ' ratio: above 15, 25 and 35 it steps to classes 2, 3 and 4. A DirekTipiOnEki3
                    ' prefix is kept when the current text has one. A null direktrafobilgi skips
                    ' all of this and falls through to the iron catalog search.
                    If direktrafobilgi IsNot Nothing Then
                        Dim agac_ekstra_select As String = ""
                        Dim agac_ic_strng As String = direktrafobilgi.Split("-"c)(0)
                        If direktrafobilgi.Contains(UiStrings.DirekTipiOnEki3()) Then
                            agac_ekstra_select = UiStrings.DirekTipiOnEki3()
                            agac_ic_strng = direktrafobilgi.Split("-"c)(1)
                        End If

                        Dim trafogucu As Double = CDbl(direkVarlik.Attributes("Trafo Gucu").DefaultValue)
                        Dim saved_direk_cap_calc As Integer = Math.Ceiling(direk_cer_toplam_yok_sayilan_uzunluk * save_amac / 100)
                        agac_ic_strng = agac_ekstra_select & UiStrings.DirekSinifi1()
                        If saved_direk_cap_calc > 15 Then
                            agac_ic_strng = agac_ekstra_select & UiStrings.DirekSinifi2()
                        End If
                        If saved_direk_cap_calc > 25 Then
                            agac_ic_strng = agac_ekstra_select & UiStrings.DirekSinifi3()
                        End If
                        If saved_direk_cap_calc > 35 Then
                            agac_ic_strng = agac_ekstra_select & UiStrings.DirekSinifi4()
                        End If
                        Dim trafogucu_double As Double = trafogucu
                        ' Transformer power can only raise the class. Below 125 nothing changes,
                        ' below 250 the minimum is class 2, below 400 the minimum is class 3, and
                        ' otherwise the result is class 4. Example: a ratio of 22 gives class 2,
                        ' and a power of 300 lifts it to class 3.
                        Select Case trafogucu_double
                            Case Is < 125
                            Case Is < 250
                                If agac_ic_strng = agac_ekstra_select & UiStrings.DirekSinifi1() Then
                                    agac_ic_strng = agac_ekstra_select & UiStrings.DirekSinifi2()
                                End If
                            Case Is < 400
                                If agac_ic_strng = agac_ekstra_select & UiStrings.DirekSinifi1() Then
                                    agac_ic_strng = agac_ekstra_select & UiStrings.DirekSinifi3()
                                End If
                                If agac_ic_strng = agac_ekstra_select & UiStrings.DirekSinifi2() Then
                                    agac_ic_strng = agac_ekstra_select & UiStrings.DirekSinifi3()
                                End If
                            Case Else
                                If agac_ic_strng = agac_ekstra_select & UiStrings.DirekSinifi1() Then
                                    agac_ic_strng = agac_ekstra_select & UiStrings.DirekSinifi4()
                                End If
                                If agac_ic_strng = agac_ekstra_select & UiStrings.DirekSinifi2() Then
                                    agac_ic_strng = agac_ekstra_select & UiStrings.DirekSinifi4()
                                End If
                                If agac_ic_strng = agac_ekstra_select & UiStrings.DirekSinifi3() Then
                                    agac_ic_strng = agac_ekstra_select & UiStrings.DirekSinifi4()
                                End If
                        End Select
                        Return agac_ic_strng
                    End If
                End If
            End If

            ' Iron poles on BaglantiTipi3 or BaglantiTipi4 start the search from the configured
            ' minimum for end, branch or other carrying types. GerilimTipi1 has separate minimums,
            ' including a potans variant, and compensation poles use a fixed starting type.
            If direk_gerilim = UiStrings.BaglantiTipi3() OrElse direk_gerilim = UiStrings.BaglantiTipi4() Then
                direktrafobilgi = MinAgDemirDirek
                Select Case direkTasimaMatipi
                    Case direktasimatip.Nihayet
                        direktrafobilgi = MinAgDemirDirekNihayet
                    Case direktasimatip.BransmanDirek, direktasimatip.KoseTasiyiciBransmanli
                        direktrafobilgi = MinAgDemirDirekBransman
                End Select
                If gerilimsec = UiStrings.GerilimTipi1() Then
                    direktrafobilgi = MinOgDemirDirek
                    If potansDirekHesapVar Then
                        direktrafobilgi = MinOgDemirDirekPotansli
                    End If
                    Select Case direkTasimaMatipi
                        Case direktasimatip.Nihayet
                            direktrafobilgi = MinOgDemirDirekNihayet
                        Case direktasimatip.BransmanDirek, direktasimatip.KoseTasiyiciBransmanli
                            direktrafobilgi = MinOgDemirDirekBransman
                    End Select
                End If

                If direkozelliklerint.HasFlag(DirekOzellikFlag.KompanzasyonDirek) Or Kompanzasyon Then
                    direktrafobilgi = UiStrings.DemirDirekTipi08()
                    If gerilimsec = UiStrings.GerilimTipi1() Then
                        direktrafobilgi = UiStrings.DemirDirekTipi38()
                    End If
                End If

                ' The DirekTipiOnEki3 prefix is removed so that the name compares directly with
                ' catalog entry names.
                direktrafobilgi = direktrafobilgi.Replace(UiStrings.DirekTipiOnEki3(), "")

                Dim BetonDirekTepeli As Integer
                If direktrafobilgi.Contains(UiStrings.DirekTipiIsareti1()) Then
                    BetonDirekTepeli = CInt(Left(direktrafobilgi, direktrafobilgi.Replace(UiStrings.DirekTipiEki(), "").Replace(UiStrings.DirekTipiEki(), "").Length - 1))
                ElseIf direktrafobilgi.Contains(UiStrings.DirekTipiIsareti2()) Then
                    BetonDirekTepeli = CInt(Left(direktrafobilgi, direktrafobilgi.Replace(UiStrings.DirekTipiEki(), "").Replace(UiStrings.DirekTipiEki(), "").Length - 1))
                ElseIf direktrafobilgi.Contains(UiStrings.DirekTipiIsareti3()) Then
                    BetonDirekTepeli = 1
                    If direktrafobilgi.Contains(UiStrings.DemirDirekTipi08()) Then
                        BetonDirekTepeli = 1
                    End If
                    If direktrafobilgi.Contains(UiStrings.DemirDirekTipi09()) Then
                        BetonDirekTepeli = 2
                    End If
                    If direktrafobilgi.Contains(UiStrings.DemirDirekTipi10()) Then
                        BetonDirekTepeli = 3
                    End If
                    If direktrafobilgi.Contains(UiStrings.DemirDirekTipi11()) Then
                        BetonDirekTepeli = 4
                    End If
                    If direktrafobilgi.Contains(UiStrings.DemirDirekTipi12()) Then
                        BetonDirekTepeli = 5
                    End If
                End If

                Dim directed As Boolean = False
                ' Catalog regions only go up to 3, so larger transformer counts use region 3;
                ' entries with region 0 match any count.
                If ic_kisim_transformator_sayisi > 3 Then
                    ic_kisim_transformator_sayisi = 3
                End If

                ' The original connection text is saved, and matching is always done against
                ' BaglantiTipi3 entries. A BaglantiTipi4 pole gets DirekTipiOnEki3 put back on the
                ' returned name.
                Dim save_Aci As String = direk_gerilim
                direk_gerilim = UiStrings.BaglantiTipi3()
                ' The outer loop retries with the next larger name whenever the current candidate
                ' is missing from the catalog or cannot carry the load. It ends only through a
                ' return: either a successful selection or the no-suitable-pole message from the
                ' ladder below.
                Do While Not directed
                    For Each travers As DirekTipleri In DemirdirekTipleriCollection
                        ' An entry matches on region, voltage, connection type and exact name. For
                        ' a match, the carrying-type check below decides whether the candidate is
                        ' accepted or the For is left so that the ladder can step up.
                        If (travers.Bolge = 0 Or travers.Bolge = ic_kisim_transformator_sayisi) AndAlso
                            (travers.Gerilim = gerilimsec And travers.Tipi = direk_gerilim) AndAlso
                            direktrafobilgi = travers.ADI Then
                            Dim secili_direk_yukumu_kaldiriyormu As Boolean = False
                            Select Case direkTasimaMatipi
                                Case direktasimatip.Dugum
                                    ' Dugum checks the total load against the strong-axis capacity
                                    ' Pw_Tepe_Eks_kuv. The orientation is the axis 90 degrees
                                    ' before the first conductor angle, crossed with the vertical.
                                    If direk_cer_derinligi_toplam * save_amac <= travers.Pw_Tepe_Eks_kuv Then
                                        secili_direk_yukumu_kaldiriyormu = True
                                    End If
                                    Dim direkeksenacisi As Double = CDbl(diregebagli_acilar(0)) - 90
                                    Dim direkEksenaciVec As New Vector(Math.Cos(direkeksenacisi * Math.PI / 180),
                                                                       Math.Sin(direkeksenacisi * Math.PI / 180), 0)
                                    Dim Aci_orta_vektor_dugum As Vector
                                    Aci_orta_vektor_dugum = Aci_orta_vektor_dugum.crossProduct(direkEksenaciVec, New Vector(0, 0, 1))
                                    ' The symbol is rotated for each candidate examined, before
                                    ' acceptance is known, so the last candidate checked sets the
                                    ' final rotation.
                                    direk_aci_guncelle(DirekSembol, travers.ADI, Aci_orta_vektor_dugum)

                                Case direktasimatip.KoseTasiyici
                                    ' KoseTasiyici takes the larger of the two corner figures and
                                    ' checks it against P_Tepe_Eks_kuv. With cer_yuk_yok the pole
                                    ' is turned from the bisector; otherwise it is turned from the
                                    ' first conductor angle.
                                    Dim kose_tasiyici_cer As Double = kose_tasiyici_cer_bileskesi
                                    If cer_kose_durdurucu_bileske > kose_tasiyici_cer_bileskesi Then
                                        kose_tasiyici_cer = cer_kose_durdurucu_bileske
                                    End If
                                    If kose_tasiyici_cer * save_amac <= travers.P_Tepe_Eks_kuv Then
                                        secili_direk_yukumu_kaldiriyormu = True
                                    End If
                                    If cer_yuk_yok Then
                                        Dim Aci_orta_vektor_kose_tasiyici As Vector
                                        Aci_orta_vektor_kose_tasiyici = Aci_orta_vektor_kose_tasiyici.crossProduct(AciortayVec, New Vector(0, 0, 1))
                                        direk_aci_guncelle(DirekSembol, travers.ADI, Aci_orta_vektor_kose_tasiyici)
                                    Else
                                        Dim direkeksenacisi As Double = CDbl(diregebagli_acilar(0)) - 90
                                        Dim direkEksenaciVec As New Vector(Math.Cos(direkeksenacisi * Math.PI / 180),
                                                                           Math.Sin(direkeksenacisi * Math.PI / 180), 0)
                                        Dim Aci_orta_vektor_kose_eksen As Vector
                                        Aci_orta_vektor_kose_eksen = Aci_orta_vektor_kose_eksen.crossProduct(direkEksenaciVec, New Vector(0, 0, 1))
                                        direk_aci_guncelle(DirekSembol, travers.ADI, Aci_orta_vektor_kose_eksen)
                                    End If

                                Case direktasimatip.NormalDurdurucu
                                    ' A NormalDurdurucu must hold the corner-stopper depth on
                                    ' P_Tepe_Eks_kuv. With acilir_anahtar it must also hold the
                                    ' total load on the weak-axis Pw_Tepe_Eks_zayif.
                                    If kosede_durdurucu_cer_derinligi * save_amac <= travers.P_Tepe_Eks_kuv Then
                                        If Not acilir_anahtar Then
                                            secili_direk_yukumu_kaldiriyormu = True
                                        ElseIf direk_cer_derinligi_toplam * save_amac <= travers.Pw_Tepe_Eks_zayif Then
                                            secili_direk_yukumu_kaldiriyormu = True
                                        End If
                                    End If
                                    If cer_yuk_yok Then
                                        Dim Aci_orta_vektor_normal_durdurucu As Vector
                                        Aci_orta_vektor_normal_durdurucu = Aci_orta_vektor_normal_durdurucu.crossProduct(AciortayVec, New Vector(0, 0, 1))
                                        direk_aci_guncelle(DirekSembol, travers.ADI, Aci_orta_vektor_normal_durdurucu)
                                    Else
                                        Dim direkeksenacisi As Double = CDbl(diregebagli_acilar(0)) - 90
                                        Dim direkEksenaciVec As New Vector(Math.Cos(direkeksenacisi * Math.PI / 180),
                                                                           Math.Sin(direkeksenacisi * Math.PI / 180), 0)
                                        Dim Aci_orta_vektor_normal_eksen As Vector
                                        Aci_orta_vektor_normal_eksen = Aci_orta_vektor_normal_eksen.crossProduct(direkEksenaciVec, New Vector(0, 0, 1))
                                        direk_aci_guncelle(DirekSembol, travers.ADI, Aci_orta_vektor_normal_eksen)
                                    End If

                                Case direktasimatip.KoseDurdurucuDirek
                                    ' KoseDurdurucuDirek must keep all three of its figures within
                                    ' Pw_Tepe_Eks_zayif.
                                    If kosede_durdurucu_cer_derinligi * save_amac <= travers.Pw_Tepe_Eks_zayif And
                                        durdurucu_cer_bileskesi_yukseklik_yuk * save_amac <= travers.Pw_Tepe_Eks_zayif And
                                        durdurucu_cer_bileskesi_derinlik_yuk_X * save_amac <= travers.Pw_Tepe_Eks_zayif Then
                                        secili_direk_yukumu_kaldiriyormu = True
                                    End If
                                    If cer_yuk_yok Then
                                        Dim Aci_orta_vektor_kose_durdurucu_dugum As Vector
                                        Aci_orta_vektor_kose_durdurucu_dugum = Aci_orta_vektor_kose_durdurucu_dugum.crossProduct(AciortayVec, New Vector(0, 0, 1))
                                        direk_aci_guncelle(DirekSembol, travers.ADI, Aci_orta_vektor_kose_durdurucu_dugum)
                                    Else
                                        Dim direkeksenacisi As Double = CDbl(diregebagli_acilar(0)) - 90
                                        Dim direkEksenaciVec As New Vector(Math.Cos(direkeksenacisi * Math.PI / 180),
                                                                           Math.Sin(direkeksenacisi * Math.PI / 180), 0)
                                        Dim Aci_orta_vektor_kose_durdurucu_eksen As Vector
                                        Aci_orta_vektor_kose_durdurucu_eksen = Aci_orta_vektor_kose_durdurucu_eksen.crossProduct(direkEksenaciVec, New Vector(0, 0, 1))
                                        direk_aci_guncelle(DirekSembol, travers.ADI, Aci_orta_vektor_kose_durdurucu_eksen)
                                    End If

                                Case direktasimatip.BransmanDirek
                                    ' A zero perpendicular part means the branch load was not
                                    ' split onto the weak direction, so the strong-axis
                                    ' P_Tepe_Eks_kuv is used. Otherwise the whole split load must
                                    ' fit Pw_Tepe_Eks_zayif. Either way the orientation follows
                                    ' field 0 of the first main-line conductor, read as degrees.
                                    If Derinlik_yuk_bransman = 0 Then
                                        If derinlik_tevzi_Bransman * save_amac <= travers.P_Tepe_Eks_kuv Then
                                            secili_direk_yukumu_kaldiriyormu = True
                                        End If
                                        Dim guzergah As Double = CType(anahatiletkenler.Item(0).Split(";"c)(0) _
                                                                , Double) * Math.PI / 180
                                        Dim guzergavVec As New Vector(Math.Cos(guzergah),
                                                                      Math.Sin(guzergah), 0)
                                        If cer_yuk_yok Then
                                            guzergavVec = guzergavVec.crossProduct(BileskeVecHam.norm,
                                                                                   New Vector(0, 0, 1))
                                        End If
                                        direk_aci_guncelle(DirekSembol, travers.ADI, guzergavVec)
                                    Else
                                        If derinlik_tevzi_Bransman * save_amac <= travers.Pw_Tepe_Eks_zayif Then
                                            secili_direk_yukumu_kaldiriyormu = True
                                        End If
                                        Dim guzergah As Double = CType(anahatiletkenler.Item(0).Split(";"c)(0) _
                                                                , Double) * Math.PI / 180
                                        Dim guzergavVec As New Vector(Math.Cos(guzergah),
                                                                      Math.Sin(guzergah), 0)
                                        If cer_yuk_yok Then
                                            guzergavVec = guzergavVec.crossProduct(BileskeVecHam.norm,
                                                                                   New Vector(0, 0, 1))
                                        End If
                                        direk_aci_guncelle(DirekSembol, travers.ADI, guzergavVec)
                                    End If

                                Case direktasimatip.KoseTasiyiciBransmanli
                                    ' The distribution pole checks its largest component on the
                                    ' weak axis and is oriented perpendicular to anaaci.
                                    If derinlik_tevzi_Bransman * save_amac <= travers.Pw_Tepe_Eks_zayif Then
                                        secili_direk_yukumu_kaldiriyormu = True
                                    End If
                                    Dim anaAciDegeri As Double = anaaci
                                    Dim anaAciVec As New Vector(Math.Cos(anaAciDegeri * Math.PI / 180),
                                                                Math.Sin(anaAciDegeri * Math.PI / 180), 0)
                                    Dim Aci_orta_vektor_tevzi As Vector
                                    Aci_orta_vektor_tevzi = Aci_orta_vektor_tevzi.crossProduct(anaAciVec, New Vector(0, 0, 1))
                                    direk_aci_guncelle(DirekSembol, travers.ADI, Aci_orta_vektor_tevzi)

                                Case direktasimatip.Nihayet
                                    ' End poles check against P_Tepe_Eks_kuv and are oriented
                                    ' perpendicular to the normalised bisector.
                                    If derinlik_tevzi_Bransman * save_amac <= travers.P_Tepe_Eks_kuv Then
                                        secili_direk_yukumu_kaldiriyormu = True
                                    End If
                                    Dim Aci_orta_vektor_nihayet As Vector
                                    Aci_orta_vektor_nihayet = Aci_orta_vektor_nihayet.crossProduct(AciortayVec.norm, New Vector(0, 0, 1))
                                    direk_aci_guncelle(DirekSembol, travers.ADI, Aci_orta_vektor_nihayet)
                            End Select

                            ' A failing candidate ends the catalog scan for this name, and the
                            ' ladder below then proposes the next one.
                            If secili_direk_yukumu_kaldiriyormu = False Then
                                Exit For
                            End If
                            ' For GerilimTipi4 and GerilimTipi1, the symbol's X scale is set to
                            ' 0.6 of its Y scale unless the name contains DirekTipiIsareti3, in
                            ' which case X equals Y.
                            If gerilimsec = UiStrings.GerilimTipi4() Or gerilimsec = UiStrings.GerilimTipi1() Then
                                If direktrafobilgi.Contains(UiStrings.DirekTipiIsareti3()) = False Then
                                    DirekSembol.Scale.X = DirekSembol.Scale.Y * 0.6
                                Else
                                    DirekSembol.Scale.X = DirekSembol.Scale.Y
                                End If
                            End If
                            directed = True

                            ' On acceptance, the cross-arm type is computed from the catalog name
                            ' together with the insulator, switch and potans data gathered above.
                            ' The saved connection text save_Aci is passed, not the forced
                            ' BaglantiTipi3.
                            Dim secilitravers As String = DirekTraversTipiHesapla(DirekSembol, gerilimsec, direk_izolator_mesnet,
                                                                   save_Aci, direkTasimaMatipi,
                                                                   travers.ADI, direge_bagli_iletkenlist,
                                                                   ic_kisim_transformator_sayisi, potansDirekHesapVar,
                                                                   toprakVarliklicek, toprakDevresiTip, potansBoyu,
                                                        izolator_gergi_tip_r, izolator_gergi_tip_s,
                                                        izolator_gergi_tip_t, kesintili_anahtar,
                                                        acilir_anahtar, seciliMalzemeCesidi,
                                                                   seciliMesnetMalzemeCesidi)

                            ' The cross-arm result is applied to the symbol and its properties are
                            ' checked before the name is returned.
                            traversBilgisiisle_demir(DirekSembol, secilitravers, ic_kisim_transformator_sayisi, potansDirekHesapVar,
                                                    toprakVarliklicek, toprakDevresiTip)
                            DirekSembol.direk_ozellik_kontrol()
                            If save_Aci = UiStrings.BaglantiTipi3() Then
                                Return travers.ADI
                            End If
                            Return UiStrings.DirekTipiOnEki3() & travers.ADI
                        End If
                    Next

                    ' Each name steps to the next stronger name in its series. A name with no Case
                    ' here ends the search with the entity ID and the no-suitable-pole message.
                    Select Case direktrafobilgi
                        Case UiStrings.DemirDirekTipi01()
                            direktrafobilgi = UiStrings.DemirDirekTipi02()
                        Case UiStrings.DemirDirekTipi02()
                            direktrafobilgi = UiStrings.DemirDirekTipi04()
                        Case UiStrings.DemirDirekTipi03()
                            direktrafobilgi = UiStrings.DemirDirekTipi04()
                        Case UiStrings.DemirDirekTipi04()
                            direktrafobilgi = UiStrings.DemirDirekTipi05()
                        Case UiStrings.DemirDirekTipi05()
                            direktrafobilgi = UiStrings.DemirDirekTipi06()
                        Case UiStrings.DemirDirekTipi06()
                            direktrafobilgi = UiStrings.DemirDirekTipi07()
                        Case UiStrings.DemirDirekTipi07()
                            direktrafobilgi = UiStrings.DemirDirekTipi08()
                        Case UiStrings.DemirDirekTipi08()
                            direktrafobilgi = UiStrings.DemirDirekTipi09()
                        Case UiStrings.DemirDirekTipi09()
                            direktrafobilgi = UiStrings.DemirDirekTipi10()
                        Case UiStrings.DemirDirekTipi10()
                            direktrafobilgi = UiStrings.DemirDirekTipi11()
                        Case UiStrings.DemirDirekTipi13()
                            direktrafobilgi = UiStrings.DemirDirekTipi14()
                        Case UiStrings.DemirDirekTipi14()
                            direktrafobilgi = UiStrings.DemirDirekTipi15()
                        Case UiStrings.DemirDirekTipi15()
                            direktrafobilgi = UiStrings.DemirDirekTipi16()
                        Case UiStrings.DemirDirekTipi16()
                            direktrafobilgi = UiStrings.DemirDirekTipi17()
                        Case UiStrings.DemirDirekTipi17()
                            direktrafobilgi = UiStrings.DemirDirekTipi18()
                        Case UiStrings.DemirDirekTipi18()
                            direktrafobilgi = UiStrings.DemirDirekTipi19()
                        Case UiStrings.DemirDirekTipi19()
                            direktrafobilgi = UiStrings.DemirDirekTipi20()
                        Case UiStrings.DemirDirekTipi20()
                            direktrafobilgi = UiStrings.DemirDirekTipi21()
                        Case UiStrings.DemirDirekTipi21()
                            direktrafobilgi = UiStrings.DemirDirekTipi22()
                        Case UiStrings.DemirDirekTipi23()
                            direktrafobilgi = UiStrings.DemirDirekTipi24()
                        Case UiStrings.DemirDirekTipi24()
                            direktrafobilgi = UiStrings.DemirDirekTipi25()
                        Case UiStrings.DemirDirekTipi25()
                            direktrafobilgi = UiStrings.DemirDirekTipi26()
                        Case UiStrings.DemirDirekTipi26()
                            direktrafobilgi = UiStrings.DemirDirekTipi27()
                        Case UiStrings.DemirDirekTipi27()
                            direktrafobilgi = UiStrings.DemirDirekTipi28()
                        Case UiStrings.DemirDirekTipi28()
                            direktrafobilgi = UiStrings.DemirDirekTipi29()
                        Case UiStrings.DemirDirekTipi29()
                            direktrafobilgi = UiStrings.DemirDirekTipi30()
                        Case UiStrings.DemirDirekTipi30()
                            direktrafobilgi = UiStrings.DemirDirekTipi31()
                        Case UiStrings.DemirDirekTipi31()
                            direktrafobilgi = UiStrings.DemirDirekTipi32()
                        Case UiStrings.DemirDirekTipi33()
                            direktrafobilgi = UiStrings.DemirDirekTipi34()
                        Case UiStrings.DemirDirekTipi34()
                            direktrafobilgi = UiStrings.DemirDirekTipi35()
                        Case UiStrings.DemirDirekTipi35()
                            direktrafobilgi = UiStrings.DemirDirekTipi36()
                        Case UiStrings.DemirDirekTipi36()
                            direktrafobilgi = UiStrings.DemirDirekTipi37()
                        Case UiStrings.DemirDirekTipi37()
                            direktrafobilgi = UiStrings.DemirDirekTipi38()
                        Case UiStrings.DemirDirekTipi38()
                            direktrafobilgi = UiStrings.DemirDirekTipi39()
                        Case UiStrings.DemirDirekTipi39()
                            direktrafobilgi = UiStrings.DemirDirekTipi40()
                        Case UiStrings.DemirDirekTipi40()
                            direktrafobilgi = UiStrings.DemirDirekTipi41()
                        Case UiStrings.DemirDirekTipi41()
                            direktrafobilgi = UiStrings.DemirDirekTipi42()
                        Case Else
                            Return direkVarlik.ID & UiStrings.UygunDirekYokMesaji()
                    End Select
                Loop

            ElseIf direk_gerilim = UiStrings.BaglantiTipi1() Then
                ' Concrete poles on BaglantiTipi1 are sized only when the pole text contains
                ' BoyAyirici; otherwise the method falls through to the final empty return. The
                ' top force starts at 2 and is raised to the voltage's minimum. On voltages other
                ' than GerilimTipi4, the length part is also raised to DirekOgMinDirekBoyu.
                If direktrafobilgi.Contains(UiStrings.BoyAyirici()) Then
                    Dim Aciagacsplit() As String = direktrafobilgi.Split("/"c)
                    Dim tepeKuvveti As Double = 2
                    If gerilimsec = UiStrings.GerilimTipi4() Then
                        If tepeKuvveti < MinimumBetonDirekTepe Then
                            tepeKuvveti = MinimumBetonDirekTepe
                        End If
                    Else
                        If tepeKuvveti < MinimumBetonDirekTepeOG Then
                            tepeKuvveti = MinimumBetonDirekTepeOG
                        End If
                        If CDbl(Aciagacsplit(0)) < DirekOgMinDirekBoyu Then
                            Aciagacsplit(0) = CStr(DirekOgMinDirekBoyu)
                        End If
                    End If

                    ' For each carrying type, the top force becomes the load over 100, rounded up,
                    ' whenever force times save_amac falls short of that ratio. Example: force 5,
                    ' save_amac 1.1 and a load of 620 give 5.5 < 6.2, so the force becomes 7.
                    Select Case direkTasimaMatipi
                        Case direktasimatip.Dugum
                            If tepeKuvveti * save_amac < direk_cer_derinligi_toplam / 100 Then
                                tepeKuvveti = Math.Ceiling(direk_cer_derinligi_toplam / 100)
                            End If
                        Case direktasimatip.KoseTasiyici
                            Dim kose_cer As Double = kose_tasiyici_cer_bileskesi
                            If cer_kose_durdurucu_bileske > kose_tasiyici_cer_bileskesi Then
                                kose_cer = cer_kose_durdurucu_bileske
                            End If
                            If tepeKuvveti * save_amac < kose_cer / 100 Then
                                tepeKuvveti = Math.Ceiling(kose_cer / 100)
                            End If
                        Case direktasimatip.NormalDurdurucu
                            Dim durdurucu_cer As Double = kosede_durdurucu_cer_derinligi
                            If direk_cer_derinligi_toplam > durdurucu_cer Then
                                durdurucu_cer = direk_cer_derinligi_toplam
                            End If
                            If tepeKuvveti * save_amac < durdurucu_cer / 100 Then
                                tepeKuvveti = Math.Ceiling(durdurucu_cer / 100)
                            End If
                        Case direktasimatip.KoseDurdurucuDirek
                            If tepeKuvveti * save_amac < kosede_durdurucu_cer_derinligi / 100 Then
                                tepeKuvveti = Math.Ceiling(kosede_durdurucu_cer_derinligi / 100)
                            End If
                            If tepeKuvveti * save_amac < durdurucu_cer_bileskesi_yukseklik_yuk / 100 Then
                                tepeKuvveti = Math.Ceiling(durdurucu_cer_bileskesi_yukseklik_yuk / 100)
                            End If
                            If tepeKuvveti * save_amac < durdurucu_cer_bileskesi_derinlik_yuk_X / 100 Then
                                tepeKuvveti = Math.Ceiling(durdurucu_cer_bileskesi_derinlik_yuk_X / 100)
                            End If
                        Case direktasimatip.BransmanDirek
                            If tepeKuvveti * save_amac < derinlik_tevzi_Bransman / 100 Then
                                tepeKuvveti = Math.Ceiling(derinlik_tevzi_Bransman / 100)
                            End If
                        Case direktasimatip.KoseTasiyiciBransmanli
                            If tepeKuvveti * save_amac < derinlik_tevzi_Bransman / 100 Then
                                tepeKuvveti = Math.Ceiling(derinlik_tevzi_Bransman / 100)
                            End If
                        Case direktasimatip.Nihayet
                            If tepeKuvveti * save_amac < derinlik_tevzi_Bransman / 100 Then
                                tepeKuvveti = Math.Ceiling(derinlik_tevzi_Bransman / 100)
                            End If
                    End Select

                    ' A force above 40 is answered straight away with the length and the
                    ' BetonTepeAzami text, skipping the minimums and the cross-arm step.
                    If tepeKuvveti > 40 Then
                        Return Aciagacsplit(0) & UiStrings.BoyAyirici() & UiStrings.BetonTepeAzami().Replace(UiStrings.OndalikAyiriciEski(), UiStrings.OndalikAyiriciYeni())
                    End If

                    ' Type-specific floors then apply. GerilimTipi4 has separate floors for
                    ' carriers, stoppers and end poles; other voltages have a carrier floor and a
                    ' stopper floor, plus ComboOgPotansTepe for potans poles.
                    If gerilimsec = UiStrings.GerilimTipi4() Then
                        Select Case direkTasimaMatipi
                            Case direktasimatip.Dugum, direktasimatip.KoseTasiyici
                                If tepeKuvveti * save_amac < MinimumBetonDirekTepe Then
                                    tepeKuvveti = MinimumBetonDirekTepe
                                End If
                            Case direktasimatip.NormalDurdurucu, direktasimatip.KoseDurdurucuDirek
                                If tepeKuvveti * save_amac < AgMinBetonDurdurucu Then
                                    tepeKuvveti = AgMinBetonDurdurucu
                                End If
                            Case direktasimatip.Nihayet
                                If tepeKuvveti * save_amac < AgMinBetonNihayet Then
                                    tepeKuvveti = AgMinBetonNihayet
                                End If
                            Case Else
                                If tepeKuvveti * save_amac < MinimumBetonDirekTepe Then
                                    tepeKuvveti = MinimumBetonDirekTepe
                                End If
                        End Select
                    Else
                        If direkTasimaMatipi = direktasimatip.Dugum OrElse direkTasimaMatipi = direktasimatip.KoseTasiyici Then
                            If tepeKuvveti * save_amac < MinimumBetonDirekTepeOG Then
                                tepeKuvveti = MinimumBetonDirekTepeOG
                            End If
                        ElseIf tepeKuvveti * save_amac < MinimumBetonDurdurucuDirekTepeOG Then
                            tepeKuvveti = MinimumBetonDurdurucuDirekTepeOG
                        End If
                        If potansDirekHesapVar AndAlso tepeKuvveti * save_amac < ComboOgPotansTepe Then
                            tepeKuvveti = ComboOgPotansTepe
                        End If
                    End If

                    ' Above 6, a force that is odd after CInt is raised by one, so the example's 7
                    ' becomes 8.
                    If tepeKuvveti > 6 AndAlso CInt(tepeKuvveti) Mod 2 <> 0 Then
                        tepeKuvveti += 1
                    End If
                    ' The returned name is the length part, then BoyAyirici, then the force with
                    ' its decimal separator swapped. The concrete cross-arm type is computed and
                    ' applied from this name before returning.
                    Dim secilenDirek As String = Aciagacsplit(0) & UiStrings.BoyAyirici() & tepeKuvveti.ToString.Replace(UiStrings.OndalikAyiriciEski(), UiStrings.OndalikAyiriciYeni())
                    Dim betonTravers As String = DirekTraversTipiHesapla(DirekSembol, gerilimsec, direk_izolator_mesnet,
                                                           direk_gerilim, direkTasimaMatipi,
                                                           secilenDirek, direge_bagli_iletkenlist,
                                                           ic_kisim_transformator_sayisi, potansDirekHesapVar,
                                                           toprakVarliklicek, toprakDevresiTip, potansBoyu,
                                                            izolator_gergi_tip_r, izolator_gergi_tip_s,
                                                            izolator_gergi_tip_t, kesintili_anahtar,
                                                            acilir_anahtar, seciliMalzemeCesidi,
                                                            seciliMesnetMalzemeCesidi)
                    TraversBilgisiisle_beton(DirekSembol, betonTravers, ic_kisim_transformator_sayisi, potansDirekHesapVar,
                                            toprakVarliklicek, toprakDevresiTip)
                    Return secilenDirek
                End If

            ElseIf direk_gerilim = UiStrings.BaglantiTipi2() Then
                ' For wood poles on BaglantiTipi2, the text is converted to the wood separator,
                ' falling back to MinAgAgacDirek when it has none. It is then split on '-' into a
                ' length part and a type part.
                direktrafobilgi = direktrafobilgi.Replace(UiStrings.BoyAyirici(), UiStrings.AgacAyirici())
                If direktrafobilgi.Contains(UiStrings.AgacAyirici()) = False Then
                    direktrafobilgi = MinAgAgacDirek
                End If
                Dim direk_derece_AGAC As String = direktrafobilgi.Split("-"c)(0).Replace(UiStrings.OndalikAyiriciEski(), UiStrings.OndalikAyiriciYeni())
                Dim tip_direk_AGAC As String = direktrafobilgi.Split("-"c)(1)
                ' GerilimTipi4 raises the length to the minimum length and moves the type towards
                ' the minimum's type. GerilimTipi1 wood poles are not sized at all.
                If gerilimsec = UiStrings.GerilimTipi4() Then
                    Dim minAgacBoyu As Double = CDbl(MinAgAgacDirek.Split("-"c)(0).Replace(UiStrings.OndalikAyiriciEski(), UiStrings.OndalikAyiriciYeni()))
                    Dim minAgacTipi As String = MinAgAgacDirek.Split("-"c)(1)
                    If CDbl(direk_derece_AGAC) < minAgacBoyu Then
                        direk_derece_AGAC = CStr(minAgacBoyu)
                    End If
                    If minAgacTipi = UiStrings.KisaTip1() Then
                        tip_direk_AGAC = UiStrings.KisaTip1()
                    End If
                    If minAgacTipi = UiStrings.KisaTip3() AndAlso tip_direk_AGAC = UiStrings.KisaTip4() Then
                        tip_direk_AGAC = UiStrings.KisaTip3()
                    End If
                ElseIf gerilimsec = UiStrings.GerilimTipi1() Then
                    Return ""
                End If

                direktrafobilgi = direk_derece_AGAC
                Dim bulundu As Boolean = False
                Dim agacCer As Double = derinlik_tevzi_Bransman
                Dim iletkenKesiti As Integer = 0
                Dim iletkenSayisi As Integer = 0
                Dim ozelIletkenSayisi As Integer = 0
                ' Rows whose field 5 equals the first angle within 0.0001 add field 4 to
                ' iletkenSayisi. Rows with the special marker in field 6 are counted separately,
                ' and the last such row sets iletkenKesiti. Example: a field 0 of 3x70+50 is cut
                ' at '+' to 3x70, then after 'x' to 70.
                For Each iletkenBilgi As String In diregebagli_iletken_aci_ve_cerleri
                    Dim bilgi() As String = iletkenBilgi.Split(";"c)
                    If Math.Abs(CDbl(bilgi(5)) - CDbl(diregebagli_acilar(0))) < 0.0001 Then
                        iletkenSayisi += CDbl(bilgi(4))
                    End If
                    If bilgi(6).Contains(UiStrings.OzelIletkenIsareti()) Then
                        ozelIletkenSayisi += 1
                        iletkenKesiti = CInt(Val(bilgi(0).ToLower.Split("+"c)(0).Split("x"c)(1)))
                    End If
                Next

                Dim malzemeListesi As String = ""
                ' Normal conductors add a material entry only when there are more counted
                ' conductors than special ones.
                If iletkenSayisi - ozelIletkenSayisi > 0 Then
                    Dim normalIletkenSayisi As Integer = iletkenSayisi - ozelIletkenSayisi
                    malzemeListesi = UiStrings.MalzemeOnEki() & normalIletkenSayisi & UiStrings.MalzemeMetni1() & normalIletkenSayisi & UiStrings.MalzemeMetni2()
                End If
                If ozelIletkenSayisi > 0 Then
                    ' aciFarki defaults to 180 and is measured only for types other than the four
                    ' listed. A missing second angle is caught and leaves it at 180.
                    Dim aciFarki As Double = 180
                    If direkTasimaMatipi <> direktasimatip.Nihayet AndAlso direkTasimaMatipi <> direktasimatip.OrguDurdurucu AndAlso
                        direkTasimaMatipi <> direktasimatip.TepeDesekTasiyici AndAlso direkTasimaMatipi <> direktasimatip.KoseTasiyiciBransmanli Then
                        Try
                            Dim aci1 As Double = CDbl(diregebagli_acilar(0))
                            Dim aci2 As Double = CDbl(diregebagli_acilar(1))
                            aciFarki = Math.Abs(aci1 - aci2)
                        Catch ex As Exception
                        End Try
                    End If
                    ' Special conductors add type-specific fittings scaled by iletkenSayisi. Two
                    ' cases take the fixed pair of codes instead: stoppers with a gap below 120
                    ' and a cross-section above 49 get two of each, and end poles with a
                    ' cross-section of 50 or more get one of each.
                    Select Case direkTasimaMatipi
                        Case direktasimatip.NormalDurdurucu, direktasimatip.KoseDurdurucuDirek
                            If aciFarki < 120 And iletkenKesiti > 49 Then
                                Dim kod1 As String = UiStrings.MalzemeKodu1()
                                Dim kod2 As String = UiStrings.MalzemeKodu2()
                                malzemeListesi = malzemeListesi & UiStrings.MalzemeOnEki() & 2 & UiStrings.AlanAyirici() & kod1 &
                                    UiStrings.MalzemeMetni3() & 2 & UiStrings.AlanAyirici() & kod2 & UiStrings.KayitAyirici()
                            Else
                                malzemeListesi = malzemeListesi & UiStrings.MalzemeOnEki() & iletkenSayisi & UiStrings.MalzemeMetni4() & iletkenSayisi &
                                    UiStrings.MalzemeMetni5() & iletkenSayisi & UiStrings.MalzemeMetni6() & iletkenSayisi &
                                    UiStrings.MalzemeMetni7() & iletkenSayisi & UiStrings.MalzemeMetni8()
                            End If
                        Case direktasimatip.Nihayet
                            If iletkenKesiti < 50 Then
                                malzemeListesi = malzemeListesi & UiStrings.MalzemeOnEki() & iletkenSayisi & UiStrings.MalzemeMetni4() & iletkenSayisi &
                                    UiStrings.MalzemeMetni5() & iletkenSayisi & UiStrings.MalzemeMetni6() & iletkenSayisi &
                                    UiStrings.MalzemeMetni7() & iletkenSayisi & UiStrings.MalzemeMetni8()
                            Else
                                Dim kod1 As String = UiStrings.MalzemeKodu1()
                                Dim kod2 As String = UiStrings.MalzemeKodu2()
                                malzemeListesi = malzemeListesi & UiStrings.MalzemeOnEki() & 1 & UiStrings.AlanAyirici() & kod1 &
                                    UiStrings.MalzemeMetni3() & 1 & UiStrings.AlanAyirici() & kod2 & UiStrings.KayitAyirici()
                            End If
                        Case direktasimatip.Dugum
                            malzemeListesi = malzemeListesi & UiStrings.MalzemeOnEki() & iletkenSayisi & UiStrings.MalzemeMetni4() & iletkenSayisi * 2 &
                                UiStrings.MalzemeMetni9() & iletkenSayisi * 1 & UiStrings.MalzemeMetni10()
                        Case direktasimatip.KoseTasiyici
                            malzemeListesi = malzemeListesi & UiStrings.MalzemeOnEki() & iletkenSayisi & UiStrings.MalzemeMetni4() & iletkenSayisi &
                                UiStrings.MalzemeMetni5() & iletkenSayisi & UiStrings.MalzemeMetni6() & iletkenSayisi &
                                UiStrings.MalzemeMetni7() & iletkenSayisi * 2 & UiStrings.MalzemeMetni8()
                        Case direktasimatip.BransmanDirek, direktasimatip.KoseTasiyiciBransmanli
                            malzemeListesi = malzemeListesi & UiStrings.MalzemeOnEki() & iletkenSayisi * 2 & UiStrings.MalzemeMetni4() & iletkenSayisi &
                                UiStrings.MalzemeMetni5() & iletkenSayisi & UiStrings.MalzemeMetni6() & iletkenSayisi &
                                UiStrings.MalzemeMetni7() & iletkenSayisi * 4 & UiStrings.MalzemeMetni9() & iletkenSayisi * 1 & UiStrings.MalzemeMetni10()
                    End Select
                End If

                ' The wood material list is applied before the checks below, so it is recorded
                ' even when a later return gives an empty result.
                TraversBilgisiisle_agac(DirekSembol, malzemeListesi, ic_kisim_transformator_sayisi, potansDirekHesapVar,
                                        toprakVarliklicek, toprakDevresiTip)
                ' Stoppers, branch poles, and any KoseTasiyici whose folded gap is below 170
                ' return empty here. Dugum raises agacCer to the rounded-up total when that is
                ' larger; other types keep the initial branch or end load.
                Select Case direkTasimaMatipi
                    Case direktasimatip.Dugum
                        If agacCer < direk_cer_derinligi_toplam Then
                            agacCer = Math.Ceiling(direk_cer_derinligi_toplam)
                        End If
                    Case direktasimatip.KoseTasiyici
                        Dim aci1 As Double = CDbl(diregebagli_acilar(0))
                        Dim aci2 As Double = CDbl(diregebagli_acilar(1))
                        Dim fark As Double = Math.Abs(aci1 - aci2)
                        ' The gap is folded into 0 to 180. Example: 10 and 200 give 190, folded to
                        ' 170, which passes; 0 and 150 give 150, which returns empty.
                        If fark > 180 Then
                            fark = 360 - fark
                        End If
                        If fark < 170 Then
                            Return ""
                        End If
                        Dim kose_cer As Double = kose_tasiyici_cer_bileskesi
                        If cer_kose_durdurucu_bileske > kose_tasiyici_cer_bileskesi Then
                            kose_cer = cer_kose_durdurucu_bileske
                        End If
                        If agacCer < kose_cer Then
                            agacCer = Math.Ceiling(kose_cer)
                        End If
                    Case direktasimatip.NormalDurdurucu
                        Return ""
                    Case direktasimatip.KoseDurdurucuDirek
                        Return ""
                    Case direktasimatip.BransmanDirek
                        Return ""
                    Case direktasimatip.KoseTasiyiciBransmanli
                        Return ""
                End Select

                ' Dugum poles are looked up in DimensionTable and all other types in ProfileTable.
                ' Column 0 holds the name and column 1 the capacity that agacCer is compared
                ' against.
                Dim direkTablosu(,) As String = DimensionTable
                If direkTasimaMatipi <> direktasimatip.Dugum Then
                    direkTablosu = ProfileTable
                End If
                ' Rows are scanned for the length plus type name. A row that can carry agacCer is
                ' returned, and a failing row of type KisaTip1 is returned anyway. Otherwise the
                ' type steps from KisaTip4 to KisaTip3 to KisaTip1 with the matching length
                ' suffix; when no step is left, a message box is shown and the result is empty.
                Do While Not bulundu
                    For satirNo As Integer = 0 To UBound(direkTablosu, 1)
                        If direktrafobilgi & UiStrings.AgacAyirici() & tip_direk_AGAC = direkTablosu(satirNo, 0) Then
                            Dim tabloCer As Double = CDbl(direkTablosu(satirNo, 1))
                            If agacCer <= tabloCer Then
                                bulundu = True
                                Return direkTablosu(satirNo, 0)
                            End If
                            If tip_direk_AGAC <> UiStrings.KisaTip1() Then
                                Exit For
                            End If
                            bulundu = True
                            Return direkTablosu(satirNo, 0)
                        End If
                    Next
                    If tip_direk_AGAC = UiStrings.KisaTip4() Then
                        direktrafobilgi = direk_derece_AGAC & UiStrings.AgacTipiEki1()
                        tip_direk_AGAC = UiStrings.KisaTip3()
                    ElseIf tip_direk_AGAC = UiStrings.KisaTip3() Then
                        direktrafobilgi = direk_derece_AGAC & UiStrings.AgacTipiEki2()
                        tip_direk_AGAC = UiStrings.KisaTip1()
                    Else
                        MsgBox(direkVarlik.ID & UiStrings.AgacDirekBulunamadiMesaji())
                        Return ""
                    End If
                Loop
                Return ""
            End If

            ' Connection types with no sizing rule, and concrete poles whose text lacks
            ' BoyAyirici, end here with an empty string.
            Return ""
        Else
            Return ""
        End If
    End Function
End Class
End Namespace
