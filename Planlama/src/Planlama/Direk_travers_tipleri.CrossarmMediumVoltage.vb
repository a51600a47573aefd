' Builds text specifications of cross-arms and insulators for a pole from the conductors attached
' to it and from the pole's function. DirekTraversHesaplaOG reads only the shared lists on
' classplanlama: diregebagli_iletken_aci_ve_cerleri, anahatiletkenler, Bransmaniletkenler and
' direge_bagli_iletkenlist. Those lists must therefore be filled for the current pole before it is
' called. It picks a case by direktasimatip and combines Get_OG_Travers_Nihayet,
' Get_OG_Travers_tasiyici and GetizolatorTipi into one string: the cross-arm text, then GK(), then
' the insulator text. Get_AG_Travers_tasiyici separately builds a carrier cross-arm string from
' pole type, span, angle and cross-arm count, or hands off to getPotansTravers.
Imports Localization.UiStrings
Imports ObjLib
Imports direktasimatip = ObjLib.direktasimatip

Namespace Planlama
Partial Public Class Direk_travers_tipleri

#Region "Çift Izolatörlü Besleme Direkleri İçin Traverstipleri"

    ''' <summary>
    ''' Returns the cross-arm text and insulator text joined by GK(), or Bx() for pole functions
    ''' with no case. The ByVal conductor list parameter is not read; conductor lengths come from
    ''' classplanlama.direge_bagli_iletkenlist instead. The side insulator parameters may be
    ''' rewritten locally when they hold -1, and the corner case may rewrite direk_fonksiyonu.
    ''' </summary>
    Public Shared Function DirekTraversHesaplaOG(ByVal DirekSembol As BlockInsert, genel As String, MesnetZincir As Integer, tip As String,
                                            ByVal direk_fonksiyonu As direktasimatip, direkTipi As String,
                                            ByVal direge_bagli_iletkenlist As List(Of PolyLineObj), bolge As Integer,
                                            ByVal potansvar As Boolean, konsolvarog As Boolean, potans_L3 As Double,
                                            sol_izolator As izolatormesnetgergitip, orta_izolator As izolatormesnetgergitip, sag_izolator As izolatormesnetgergitip,
                                            ByVal ogvar As Boolean, og_iletken_kucuk_pigeon As Boolean,
                                            ByVal og_durdurucu As Boolean, ag_durdurucu As Boolean,
                                            solmalzeme As Integer, sagmalzeme As Integer) As String
        Dim kesme = New Integer() {0, 0, 0, 180, 170, 165, 160, 155, 150, 145, 140, 135, 130, 125, 120, 110, 100, 80}
        Dim retValue = ""
        Dim diregebagli_iletken_aci_ve_cerleri_og As New List(Of String)
        Dim diregebagli_iletken_aciolanlar_og As New List(Of String)

        ' Keeps only the shared records whose field 0 contains any of hc, hD, hd, hE or he. Every
        ' later branch works from this filtered list rather than from the full shared list. A
        ' record with fewer than six ";"-separated fields throws here, because field 5 is read.
        For Each de As String In classplanlama.diregebagli_iletken_aci_ve_cerleri
            Dim deA = de.Split(";")
            If deA(0).Contains(hc) Or deA(0).Contains(hD) Or deA(0).Contains(hd) Or deA(0).Contains(hE) Or deA(0).Contains(he) Then
                diregebagli_iletken_aci_ve_cerleri_og.Add(de)
                ' Collects the distinct field-5 values in first-seen order. Two records with the
                ' same value count once, so this list is never longer than the filtered record
                ' list. The corner and drop cases test its Count to tell how many separate
                ' directions meet at the pole.
                If Not diregebagli_iletken_aciolanlar_og.Contains(deA(5)) Then
                    diregebagli_iletken_aciolanlar_og.Add(deA(5))
                End If
            End If
        Next

        ' Each case fills its own cross-arm and insulator accumulators, and they are joined only
        ' at the end of the case. Appending text to an accumulator in a case therefore changes
        ' only that case's output.
        Select Case direk_fonksiyonu
            Case direktasimatip.bitiş
                Dim ilkiletkenBoyu As Double = 0
                ' ilkiletkenBoyu becomes the larger _Lenght of the first two attached conductors,
                ' or 0 when none are attached. For lengths 35 and 48 it is 48; for a single
                ' conductor of 35 it is 35.
                If classplanlama.direge_bagli_iletkenlist.Count > 0 Then ilkiletkenBoyu = classplanlama.direge_bagli_iletkenlist(0)._Lenght
                If classplanlama.direge_bagli_iletkenlist.Count > 1 AndAlso ilkiletkenBoyu < classplanlama.direge_bagli_iletkenlist(1)._Lenght Then
                    ilkiletkenBoyu = classplanlama.direge_bagli_iletkenlist(1)._Lenght
                End If

                Dim iletkenAdi = Bx()
                Dim iletkenadedi As Integer = 0
                Dim retValueTravers = Bx()
                Dim retValueİzolator = Bx()
                Dim birlesenaclar As Double = 180

                ' traversno picks which ";" field of a line record is compared with field 5 of an
                ' attached conductor record.
                Dim traversno = 5
                If direk_fonksiyonu = direktasimatip.ayirma_dus_CKts Then
                    traversno = 2
                End If
                ' Pairs each main-line record with each filtered conductor record whose field 5
                ' matches. iletkenadedi counts matches across this loop and the branch loop below.
                ' Only the first and second matches add output here; a third or later main-line
                ' match only updates iletkenAdi and birlesenaclar.
                For Each a As String In classplanlama.anahatiletkenler
                    For Each d In diregebagli_iletken_aci_ve_cerleri_og
                        Dim b = a.Split(";")
                        Dim da = d.Split(";")
                        If b(traversno) = da(5) Then
                            Dim aci As Double = CDbl(da(5))
                            iletkenAdi = da(0)
                            iletkenadedi += 1
                            birlesenaclar = CDbl(da(5))
                            ' On the first match, a dead-end cross-arm and a side insulator are
                            ' produced as a start pole. This happens only when the shown condition
                            ' holds, for example when exactly one filtered conductor exists.
                            If iletkenadedi = 1 Then
                                If direk_fonksiyonu = direktasimatip.ayirma_baslangic_CKts Or diregebagli_iletken_aci_ve_cerleri_og.Count = 1 Then
                                    '#Region "AŞAĞI TRAVERS İŞLENMESİ"
                                    retValueTravers &= Get_OG_Travers_Nihayet(genel, tip, potansvar, konsolvarog, direktasimatip.baslangic, og_iletken_kucuk_pigeon,
                                                                               bolge, potans_L3, ilkiletkenBoyu, birlesenaclar)
                                    '#End Region
                                    retValueİzolator &= GetizolatorTipi(genel, tip, izolatormesnetgergitip.BirinciVE_üçüncüİletkenYan_ef, iletkenAdi, direktasimatip.baslangic, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                                End If
                            ElseIf iletkenadedi = 2 Then  '#üst traverslaru üretiliyor
                                ' On the second match, the branch chosen by direk_fonksiyonu
                                ' decides what is added. One branch adds a carrier cross-arm and
                                ' an over-conductor insulator. The other adds only a side
                                ' insulator and no second cross-arm.
                                If direk_fonksiyonu = direktasimatip.ayirma_dus_CKts Then
                                    '#Region "YUKARI TRAVERS İŞLENMESİ"
                                    retValueTravers &= Get_OG_Travers_tasiyici(genel, tip, potansvar, konsolvarog, direktasimatip.dusturme, og_iletken_kucuk_pigeon,
                                                                          bolge, potans_L3, ilkiletkenBoyu, birlesenaclar)
                                    '#End Region
                                    '#Region "YUKARI_İZOLATÖR_TRAVERS"

                                    retValueİzolator &= GetizolatorTipi(genel, tip, izolatormesnetgergitip.IletkenÜzeri, iletkenAdi, direktasimatip.dusturme, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                                    '#End Region
                                Else
                                    retValueİzolator &= GetizolatorTipi(genel, tip, izolatormesnetgergitip.BirinciVE_üçüncüİletkenYan_ef, iletkenAdi, direktasimatip.dusturme, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                                End If
                            End If
                        End If
                    Next
                Next

                ' Every branch-line match adds its own dead-end cross-arm. The insulator type is
                ' chosen from direk_fonksiyonu and tip. birlesenaclar is that conductor's own
                ' field-5 value, not a difference between two angles.
                For Each b As String In classplanlama.Bransmaniletkenler
                    For Each d In diregebagli_iletken_aci_ve_cerleri_og
                        Dim ba = b.Split(";")
                        Dim da = d.Split(";")
                        If ba(traversno) = da(5) Then
                            Dim aci As Double = CDbl(da(5))
                            iletkenAdi = da(0)
                            iletkenadedi += 1
                            birlesenaclar = CDbl(da(5))
                            '#Region "AŞAĞI TRAVERS İŞLENMESİ"
                            retValueTravers &= Get_OG_Travers_Nihayet(genel, tip, potansvar, konsolvarog, direktasimatip.baslangic, og_iletken_kucuk_pigeon,
                                                                       bolge, potans_L3, ilkiletkenBoyu, birlesenaclar)
                            '#End Region
                            If direk_fonksiyonu = direktasimatip.ayirma_dus_CKts Then
                                If tip = gk() Then
                                    retValueİzolator &= GetizolatorTipi(genel, tip, izolatormesnetgergitip.BirinciVE_üçüncüİletkenYan_ef, iletkenAdi, direktasimatip.baslangic, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                                Else
                                    retValueİzolator &= GetizolatorTipi(genel, tip, izolatormesnetgergitip.IletkenÜzeri, iletkenAdi, direktasimatip.baslangic, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                                End If
                            Else
                                retValueİzolator &= GetizolatorTipi(genel, tip, izolatormesnetgergitip.BirinciVE_üçüncüİletkenYan_ef, iletkenAdi, direktasimatip.baslangic, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                            End If

                        End If
                    Next
                Next
                ' If nothing matched, both accumulators keep their Bx() start, and the result is
                ' just Bx() & GK() & Bx().
                retValue = retValueTravers & GK() & retValueİzolator
            Case direktasimatip.dusturme, direktasimatip.ayirma_dus
                Dim iletkenAdi = Bx()
                ' In this case iletkenAdi takes the whole first filtered record string, not its
                ' field 0. That full record is what is passed to GetizolatorTipi.
                If diregebagli_iletken_aci_ve_cerleri_og.Count > 0 Then iletkenAdi = diregebagli_iletken_aci_ve_cerleri_og(0)

                Dim birlesenaclar As Double = 180
                ' With two or more distinct values, birlesenaclar is the absolute difference of
                ' the first two, folded into the 0–180 range. For 30 and 250, the difference is
                ' 220 and becomes 140. For 10 and 350, 340 becomes 20. With fewer than two
                ' distinct values it stays 180. Once the first fold puts a value at 180 or below,
                ' the second test cannot fire.
                If diregebagli_iletken_aciolanlar_og.Count > 1 Then
                    Dim birinciaci As Double = CDbl(diregebagli_iletken_aciolanlar_og(0))
                    birlesenaclar = Math.Abs(CDbl(diregebagli_iletken_aciolanlar_og(1)) - birinciaci)
                    If birlesenaclar > 180 And birlesenaclar <= 270 Then
                        birlesenaclar = 360 - birlesenaclar
                    End If
                    If birlesenaclar > 270 And birlesenaclar < 360 Then
                        birlesenaclar = 360 - birlesenaclar
                    End If
                    If birlesenaclar > 360 Then
                        birlesenaclar = 360 - birlesenaclar
                    End If
                End If

                '#Region "YUKARI TRAVERS İŞLENMESİ"
                Dim ilkiletkenBoyu As Double = 0
                If classplanlama.direge_bagli_iletkenlist.Count > 0 Then ilkiletkenBoyu = classplanlama.direge_bagli_iletkenlist(0)._Lenght
                If classplanlama.direge_bagli_iletkenlist.Count > 1 AndAlso ilkiletkenBoyu < classplanlama.direge_bagli_iletkenlist(1)._Lenght Then
                    ilkiletkenBoyu = classplanlama.direge_bagli_iletkenlist(1)._Lenght
                End If
                ' The carrier cross-arm is built with the pole's own function (dusturme or
                ' ayirma_dus), unlike other cases that pass a fixed function. The middle insulator
                ' then uses orta_izolator unchanged.
                Dim retvalueTraverstasiyiciust As String =
                    Get_OG_Travers_tasiyici(genel, tip, potansvar, konsolvarog, direk_fonksiyonu, og_iletken_kucuk_pigeon,
                                                bolge, potans_L3, ilkiletkenBoyu, birlesenaclar)

                '#End Region
                '#Region "YUKARI_İZOLATÖR_TRAVERS"
                Dim retvalueYukarıİzolator As String = GetizolatorTipi(genel, tip, orta_izolator, iletkenAdi, direk_fonksiyonu, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)

                '#End Region
                If diregebagli_iletken_aciolanlar_og.Count > 2 Then 'AG hattına geçen iletken varsa
                    iletkenAdi = Bx()
                    ' Reading index 2 is within range here. The outer test needs at least three
                    ' distinct field-5 values, and each of them came from a separate filtered
                    ' record.
                    If diregebagli_iletken_aci_ve_cerleri_og.Count > 1 Then iletkenAdi = diregebagli_iletken_aci_ve_cerleri_og(2) 'AG iletkenin konumunda
                    retvalueTraverstasiyiciust &= Get_OG_Travers_Nihayet(genel, tip, potansvar, konsolvarog, direktasimatip.baslangic, og_iletken_kucuk_pigeon,
                                                bolge, potans_L3, ilkiletkenBoyu, birlesenaclar)
                    retvalueYukarıİzolator &= GetizolatorTipi(genel, tip, izolatormesnetgergitip.BirinciVE_üçüncüİletkenYan_ef, iletkenAdi, direktasimatip.baslangic, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                End If

                ' When a third direction exists, a second dead-end cross-arm and a side insulator
                ' have already been appended to the carrier parts before the join.
                retValue = retvalueTraverstasiyiciust & GK() & retvalueYukarıİzolator
            Case direktasimatip.kose, direktasimatip.ayirma_kose
                Dim iletkenAdi = Bx()
                ' iletkenAdi and iletkenAdi2 hold the whole first and second filtered records.
                ' They are left at Bx() when those records are missing.
                If diregebagli_iletken_aci_ve_cerleri_og.Count > 0 Then iletkenAdi = diregebagli_iletken_aci_ve_cerleri_og(0)
                Dim iletkenAdi2 = Bx()
                If diregebagli_iletken_aci_ve_cerleri_og.Count > 1 Then iletkenAdi2 = diregebagli_iletken_aci_ve_cerleri_og(1)

                Dim ilkiletkenBoyu As Double = 0
                If classplanlama.direge_bagli_iletkenlist.Count > 0 Then ilkiletkenBoyu = classplanlama.direge_bagli_iletkenlist(0)._Lenght
                If classplanlama.direge_bagli_iletkenlist.Count > 1 AndAlso ilkiletkenBoyu < classplanlama.direge_bagli_iletkenlist(1)._Lenght Then
                    ilkiletkenBoyu = classplanlama.direge_bagli_iletkenlist(1)._Lenght
                End If

                Dim birlesenaclar As Double = 180
                ' Same folding of the first two distinct values as in the drop case. For 90 and 0
                ' the difference is 90, which stays 90.
                If diregebagli_iletken_aciolanlar_og.Count > 1 Then
                    Dim birinciaci As Double = CDbl(diregebagli_iletken_aciolanlar_og(0))
                    birlesenaclar = Math.Abs(CDbl(diregebagli_iletken_aciolanlar_og(1)) - birinciaci)
                    If birlesenaclar > 180 And birlesenaclar <= 270 Then
                        birlesenaclar = 360 - birlesenaclar
                    End If
                    If birlesenaclar > 270 And birlesenaclar < 360 Then
                        birlesenaclar = 360 - birlesenaclar
                    End If
                    If birlesenaclar > 360 Then
                        birlesenaclar = 360 - birlesenaclar
                    End If
                End If
                ' With no second filtered record, the pole is treated as a start pole with a
                ' straight 180 angle. That forced value and function also reach the dead-end
                ' cross-arm call below.
                If iletkenAdi2 = Bx() Then
                    birlesenaclar = 180
                    direk_fonksiyonu = direktasimatip.baslangic
                End If

                ' A corner pole gets a dead-end cross-arm built with the possibly overridden
                ' function and the folded angle.
                Dim retvalueTraversAlt As String = Get_OG_Travers_Nihayet(genel, tip, potansvar, konsolvarog,
                        direk_fonksiyonu, og_iletken_kucuk_pigeon, bolge, potans_L3, ilkiletkenBoyu, birlesenaclar)

                ' When the middle insulator is not one of the two over-conductor types, left and
                ' right values of -1 inherit it. Otherwise -1 stays and fails the Select lists
                ' below, so no side insulator is emitted.
                If orta_izolator <> izolatormesnetgergitip.IletkenÜzeri And Not orta_izolator = izolatormesnetgergitip.iletkenuzerinde Then
                    If sol_izolator = -1 Then sol_izolator = orta_izolator
                    If sag_izolator = -1 Then sag_izolator = orta_izolator
                End If

                Dim retvalueİzolator As String = Bx()
                ' The left insulator is added only for the four listed types, always for the first
                ' conductor and as a start.
                Select Case sol_izolator
                    Case izolatormesnetgergitip.IletkenÜzeri, izolatormesnetgergitip.iletkenuzerinde,
                         izolatormesnetgergitip.BirinciVE_üçüncüİletkenYan_ef, izolatormesnetgergitip.BirinciVEüçüncü_üstten
                        retvalueİzolator &= GetizolatorTipi(genel, tip, sol_izolator, iletkenAdi, direktasimatip.baslangic, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                End Select
                ' The middle and right insulators need two distinct directions. A middle that is
                ' one of the two side types is skipped. The right insulator is tied to the second
                ' conductor with dusturme.
                If diregebagli_iletken_aciolanlar_og.Count > 1 Then
                    Select Case orta_izolator
                        Case izolatormesnetgergitip.BirinciVE_üçüncüİletkenYan_ef, izolatormesnetgergitip.BirinciVEüçüncü_üstten
                        Case Else
                            retvalueİzolator &= GetizolatorTipi(genel, tip, orta_izolator, iletkenAdi, direktasimatip.baslangic, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                    End Select
                    Select Case sag_izolator
                        Case izolatormesnetgergitip.IletkenÜzeri, izolatormesnetgergitip.iletkenuzerinde,
                             izolatormesnetgergitip.BirinciVE_üçüncüİletkenYan_ef, izolatormesnetgergitip.BirinciVEüçüncü_üstten
                            retvalueİzolator &= GetizolatorTipi(genel, tip, sag_izolator, iletkenAdi2, direktasimatip.dusturme, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                    End Select
                End If

                ' As in the drop case, three distinct directions guarantee index 2. This adds one
                ' more dead-end cross-arm and a side insulator for that record.
                If diregebagli_iletken_aciolanlar_og.Count > 2 Then 'AG hattına geçen iletken varsa
                    iletkenAdi = Bx()
                    If diregebagli_iletken_aci_ve_cerleri_og.Count > 1 Then iletkenAdi = diregebagli_iletken_aci_ve_cerleri_og(2) 'AG iletkenin konumunda
                    retvalueTraversAlt &= Get_OG_Travers_Nihayet(genel, tip, potansvar, konsolvarog, direktasimatip.baslangic, og_iletken_kucuk_pigeon,
                                                bolge, potans_L3, ilkiletkenBoyu, birlesenaclar)
                    retvalueİzolator &= GetizolatorTipi(genel, tip, izolatormesnetgergitip.BirinciVE_üçüncüİletkenYan_ef, iletkenAdi, direktasimatip.baslangic, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                End If

                retValue = retvalueTraversAlt & GK() & retvalueİzolator
            ' A start pole always gets one dead-end cross-arm at a fixed 180. Its insulators
            ' depend on how many filtered records exist, and with none the insulator part stays
            ' Bx().
            Case direktasimatip.baslangic
                Dim iletkenAdi = Bx()
                If diregebagli_iletken_aci_ve_cerleri_og.Count > 0 Then iletkenAdi = diregebagli_iletken_aci_ve_cerleri_og(0)

                Dim ilkiletkenBoyu As Double = 0
                If classplanlama.direge_bagli_iletkenlist.Count > 0 Then ilkiletkenBoyu = classplanlama.direge_bagli_iletkenlist(0)._Lenght
                If classplanlama.direge_bagli_iletkenlist.Count > 1 AndAlso ilkiletkenBoyu < classplanlama.direge_bagli_iletkenlist(1)._Lenght Then
                    ilkiletkenBoyu = classplanlama.direge_bagli_iletkenlist(1)._Lenght
                End If

                Dim birlesenaclar As Double = 180
                Dim retvalueTraverstasiyiciAlt As String = Get_OG_Travers_Nihayet(genel, tip, potansvar, konsolvarog,
                        direk_fonksiyonu, og_iletken_kucuk_pigeon, bolge, potans_L3, ilkiletkenBoyu, birlesenaclar)

                Dim retvalueİzolator As String = Bx
                ' One conductor uses orta_izolator with the pole's function. Two or more use left
                ' and right insulators, defaulting to the first-and-third side type when -1, plus
                ' an over-conductor insulator on the second conductor.
                If diregebagli_iletken_aci_ve_cerleri_og.Count = 1 Then
                    retvalueİzolator = GetizolatorTipi(genel, tip, orta_izolator, iletkenAdi, direk_fonksiyonu, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                ElseIf diregebagli_iletken_aci_ve_cerleri_og.Count > 1 Then
                    Dim iletkenAdi2 = diregebagli_iletken_aci_ve_cerleri_og(1)
                    If sol_izolator = -1 Then sol_izolator = izolatormesnetgergitip.BirinciVE_üçüncüİletkenYan_ef
                    If sag_izolator = -1 Then sag_izolator = izolatormesnetgergitip.BirinciVE_üçüncüİletkenYan_ef
                    retvalueİzolator = GetizolatorTipi(genel, tip, sol_izolator, iletkenAdi, direktasimatip.baslangic, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                    retvalueİzolator &= GetizolatorTipi(genel, tip, izolatormesnetgergitip.IletkenÜzeri, iletkenAdi2, direktasimatip.dusturme, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                    retvalueİzolator &= GetizolatorTipi(genel, tip, sag_izolator, iletkenAdi2, direktasimatip.dusturme, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                End If

                retValue = retvalueTraverstasiyiciAlt & GK() & retvalueİzolator

            ' Separation poles compare field 2 of line records, rather than field 5, with the
            ' conductor's field 5.
            Case direktasimatip.ayirma_dus_CKts, direktasimatip.ayirma_baslangic_CKts

                Dim ilkiletkenBoyu As Double = 0
                If classplanlama.direge_bagli_iletkenlist.Count > 0 Then ilkiletkenBoyu = classplanlama.direge_bagli_iletkenlist(0)._Lenght
                If classplanlama.direge_bagli_iletkenlist.Count > 1 AndAlso ilkiletkenBoyu < classplanlama.direge_bagli_iletkenlist(1)._Lenght Then
                    ilkiletkenBoyu = classplanlama.direge_bagli_iletkenlist(1)._Lenght
                End If

                Dim iletkenAdi = Bx()
                Dim iletkenadedi As Integer = 0
                Dim retValueTravers = Bx()
                Dim retValueİzolator = Bx()
                Dim birlesenaclar As Double = 180

                Dim traversno = 5
                If direk_fonksiyonu = direktasimatip.ayirma_dus_CKts Or direk_fonksiyonu = direktasimatip.ayirma_baslangic_CKts Then
                    traversno = 2 'AYIRMA GELEN İLETKEN BEKLENİYOR
                End If
                If orta_izolator <> izolatormesnetgergitip.IletkenÜzeri And orta_izolator <> izolatormesnetgergitip.iletkenuzerinde Then
                    If sol_izolator = -1 Then sol_izolator = orta_izolator
                    If sag_izolator = -1 Then sag_izolator = orta_izolator
                End If
                Dim durdurucuisareti As Boolean = False
                ' At most one main-line match is used. The inner Exit For ends the conductor scan,
                ' and durdurucuisareti then ends the outer loop.
                For Each a As String In classplanlama.anahatiletkenler
                    For Each d In diregebagli_iletken_aci_ve_cerleri_og
                        Dim b = a.Split(";")
                        Dim da = d.Split(";")
                        If b(traversno) = da(5) Then
                            Dim aci As Double = CDbl(da(5))
                            iletkenAdi = da(0)
                            iletkenadedi += 1
                            birlesenaclar = CDbl(da(5))
                            ' og_durdurucu chooses between a dead-end cross-arm with a side
                            ' insulator (start function) and a carrier cross-arm with an
                            ' over-conductor insulator (dusturme).
                            If og_durdurucu Then
                                retValueTravers &= Get_OG_Travers_Nihayet(genel, tip, potansvar, konsolvarog,
                                                      direktasimatip.baslangic, og_iletken_kucuk_pigeon,
                                                      bolge, potans_L3, ilkiletkenBoyu, birlesenaclar)
                                retValueİzolator &= GetizolatorTipi(genel, tip, izolatormesnetgergitip.BirinciVE_üçüncüİletkenYan_ef, iletkenAdi, direktasimatip.baslangic, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)

                                durdurucuisareti = True
                                Exit For
                            Else
                                retValueTravers &= Get_OG_Travers_tasiyici(genel, tip, potansvar, konsolvarog,
                                                          direktasimatip.dusturme, og_iletken_kucuk_pigeon,
                                                          bolge, potans_L3, ilkiletkenBoyu, birlesenaclar)
                                retValueİzolator &= GetizolatorTipi(genel, tip, izolatormesnetgergitip.IletkenÜzeri, iletkenAdi, direktasimatip.dusturme, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)

                                durdurucuisareti = True
                                Exit For
                            End If
                        End If
                    Next
                    ' Without this flag check the outer loop would keep scanning further main-line
                    ' records after the first match.
                    If durdurucuisareti Then Exit For
                Next

                ' Unlike the main-line loop, every matching branch-line pair adds a dead-end
                ' cross-arm and a first-and-third side insulator.
                For Each b As String In classplanlama.Bransmaniletkenler
                    For Each d In diregebagli_iletken_aci_ve_cerleri_og
                        Dim ba = b.Split(";")
                        Dim da = d.Split(";")
                        If ba(traversno) = da(5) Then
                            Dim aci As Double = CDbl(da(5))
                            iletkenAdi = da(0)
                            iletkenadedi += 1
                            birlesenaclar = CDbl(da(5))
                            retValueTravers &= Get_OG_Travers_Nihayet(genel, tip, potansvar, konsolvarog,
                                                       direktasimatip.baslangic, og_iletken_kucuk_pigeon,
                                                       bolge, potans_L3, ilkiletkenBoyu, birlesenaclar)
                            If direk_fonksiyonu = direktasimatip.ayirma_dus_CKts Then
                                If tip = gk() Then
                                    retValueİzolator &= GetizolatorTipi(genel, tip, izolatormesnetgergitip.BirinciVE_üçüncüİletkenYan_ef, iletkenAdi, direktasimatip.baslangic, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                                Else
                                    retValueİzolator &= GetizolatorTipi(genel, tip, izolatormesnetgergitip.BirinciVE_üçüncüİletkenYan_ef, iletkenAdi, direktasimatip.baslangic, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                                End If
                            Else
                                retValueİzolator &= GetizolatorTipi(genel, tip, izolatormesnetgergitip.BirinciVE_üçüncüİletkenYan_ef, iletkenAdi, direktasimatip.baslangic, 0, birlesenaclar, solmalzeme, sagmalzeme, potansvar)
                            End If
                        End If
                    Next
                Next

                retValue = retValueTravers & GK() & retValueİzolator

            ' Pole functions without a case return only Bx(), with no GK() separator.
            Case Else
                retValue = Bx()
        End Select

        Return retValue

    End Function

    ''' <summary>
    ''' Builds a carrier cross-arm string chosen by tip. For gk() it depends on pole length,
    ''' concrete console and potans_L3; for JJ() or jK() it depends on span and angle. It delegates
    ''' to getPotansTravers when potansvar is set and genel equals gI(). Combinations that match no
    ''' branch return Bx().
    ''' </summary>
    Public Shared Function Get_AG_Travers_tasiyici(ByVal genel As String, ByVal tip As String, ByVal potansvar As Boolean,
                                               ByVal BetonKonsolVarAG As Boolean, ByVal direk_fonksiyonu As direktasimatip,
                                               ByVal og_iletken_kucuk_pigeon As Boolean, bolge As Integer, potans_L3 As Integer,
                                               ByVal direk_aciklik As Double, araaci As Double,
                                               ByVal traversadedi As Integer, ByVal direkTipi As String) As String
        Dim retvalue As String = Bx()
        Select Case tip
            Case gk()
                ' A negative cross-arm count is made positive before it is written into the text,
                ' so -2 and 2 produce the same string.
                If traversadedi < 0 Then traversadedi = traversadedi * (-1)
                ' The pole length is the second "/"-separated part of direkTipi. For "P/12" it is
                ' 12. A direkTipi without "/" throws here.
                Dim direkBoyu As Double = CDbl(direkTipi.Split("/")(1))
                If potansvar = False And BetonKonsolVarAG = False Then
                    Dim IlkTraverstasiyici As String = aVm()
                    ' Both values compare the integer after their first "-". If aVm() gives a
                    ' lower number than TraversAgMinTasiyici, the minimum string replaces it
                    ' entirely. For example, 3 against 5 uses the minimum.
                    Dim TraversTasiyicilazımmı As Integer = CInt(classplanlama.TraversAgMinTasiyici.Split("-")(1))
                    If CInt(IlkTraverstasiyici.Split("-")(1)) < TraversTasiyicilazımmı Then IlkTraverstasiyici = classplanlama.TraversAgMinTasiyici
                    ' Only poles shorter than 7 append the carrier value. From 7 upward, both
                    ' ranges produce the same BkP() text without it.
                    Select Case direkBoyu
                        Case Is < 7
                            retvalue = Bko() & traversadedi & GA() & IlkTraverstasiyici
                        Case Is < 17
                            retvalue = Bko() & traversadedi & BkP()
                        Case Else
                            retvalue = Bko() & traversadedi & BkP()
                    End Select
                ElseIf potansvar = False And BetonKonsolVarAG = True Then

                    ' Only potans_L3 values 90 and 200 produce text. Any other value leaves
                    ' retvalue at Bx().
                    Select Case potans_L3
                        Case 90 : retvalue = Bko() & traversadedi & Bkp()
                        Case 200 : retvalue = Bko() & traversadedi & BkQ()
                    End Select

                ElseIf genel = gI() Then
                    retvalue = getPotansTravers(genel, tip, potans_L3, bolge, direk_fonksiyonu, og_iletken_kucuk_pigeon)
                End If


            Case JJ(), jK()
                ' traversdenklik starts at 40 and is replaced by the span and angle table below
                ' whenever there is no potans.
                Dim traversdenklik As Integer = 40
                ' Entries 0 and 1 are read here when those attached conductors are
                ' present.
                Dim agiletken1 As String = Bx()
                If classplanlama.direge_bagli_iletkenlist.Count > 0 Then agiletken1 = classplanlama.direge_bagli_iletkenlist(0).Etiket
                Dim ailetken2 As String = Bx()
                If classplanlama.direge_bagli_iletkenlist.Count > 1 Then ailetken2 = classplanlama.direge_bagli_iletkenlist(1).Etiket
                If potansvar = False Then
                    ' For spans under 41, an angle above 127 gives 50 and anything else gives 60.
                    ' For longer spans, above 129 gives 60, above 100 gives 70 and the rest 80.
                    ' For example, a span of 45 with araaci 115 gives 70.
                    If direk_aciklik < 41 Then
                        Select Case araaci
                            Case Is > 127 : traversdenklik = 50
                            Case Is > 105 : traversdenklik = 60
                            Case Else : traversdenklik = 60
                        End Select
                    Else
                        Select Case araaci
                            Case Is > 129 : traversdenklik = 60
                            Case Is > 112 : traversdenklik = 70
                            Case Is > 100 : traversdenklik = 70
                            Case Else : traversdenklik = 80
                        End Select
                    End If
                    ' A table length below MinAgDemirTraversBoyu is raised. Carrier functions get
                    ' that minimum, and every other function gets MinAgDemirTraversNihayetBoyu
                    ' instead.
                    If traversdenklik < classplanlama.MinAgDemirTraversBoyu Then
                        Select Case direk_fonksiyonu
                            Case direktasimatip.dusturme, direktasimatip.ayirma_dus
                                traversdenklik = classplanlama.MinAgDemirTraversBoyu
                            Case Else
                                traversdenklik = classplanlama.MinAgDemirTraversNihayetBoyu
                        End Select
                    End If
                    ' The sign of traversadedi only decides whether it is flipped first. Both
                    ' branches then build the same Bko, count, Bkq or BkR and length string.
                    If traversadedi < 0 Then
                        traversadedi = traversadedi * (-1)
                        If tip = JJ() Then

                            retvalue = Bko() & traversadedi & Bkq() & traversdenklik
                        Else


                            retvalue = Bko() & traversadedi & BkR() & traversdenklik
                        End If
                    Else

                        If tip = JJ() Then
                            retvalue = Bko() & traversadedi & Bkq() & traversdenklik
                        Else
                            retvalue = Bko() & traversadedi & BkR() & traversdenklik
                        End If
                    End If
                ElseIf genel = gI() Then
                    ' With potans present and genel equal to gI(), the whole result comes from
                    ' getPotansTravers. Span and angle are not used in that path.
                    retvalue = getPotansTravers(genel, tip, potans_L3, bolge, direk_fonksiyonu, og_iletken_kucuk_pigeon)
                End If

        End Select
        ' Returns Bx() when tip matched neither case or when no inner branch assigned a value.
        Return retvalue
    End Function

#End Region
End Class
End Namespace
