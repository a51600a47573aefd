' Builds one plot string by concatenating UiStrings fragments and numbers for each
' semicolon-separated entry in diregebagliAgiletkenler whose field 5 matches an angle in
' classplanlama.diregebagli_acilar. Both functions take three passes. The first counts distinct
' field-6 values among hG() entries to set a doubling flag. Then, for each angle, the entries
' without BkF() in field 6 are written, followed by the BkF() entries. For the BkF() entries the
' fragment depends on direkfonksiyonu, a number parsed from field 6, the spread of the first two
' angles and classplanlama.aer50uzeriK1. getAgIzolator_2025 follows the same path with different
' fragments for the multi-part outputs, and neither function writes anything in classplanlama.
Imports System.Math
Imports Localization
Imports ObjLib

Namespace Planlama
Partial Public Class Direk_travers_tipleri


    ''' <summary>
    ''' Whenever the angle list is not empty, every entry must split on ';' into at least ten
    ''' fields, because field 9 goes through CInt before the angle filter; a shorter entry or
    ''' non-integer field 9 throws. An empty entry list returns plotres unchanged from its initial
    ''' Bx() value.
    ''' </summary>
    Public Shared Function getAgIzolator(SecilenDirek As ObjLib.BlockInsert, DirekCinsi As String, diregebagliAgiletkenler As List(Of String),
                                         direkfonksiyonu As ObjLib.direktasimatip) As String

        Dim plotres As String = UiStrings.Bx()

        'Diğer faz ilekten mesafe alarak pimin düşeceği yeri hesapla
        'Evleri sayıyoruz.
        Dim evler As New List(Of String)
        ' First pass collects distinct field-6 values of entries at any listed angle whose field 0
        ' contains hG(); two such entries sharing a field-6 value count once.
        For Each adegree In classplanlama.diregebagli_acilar
            For Each iplettigim As String In diregebagliAgiletkenler
                Dim Lambelikfield = iplettigim.Split(";")
                Dim dayematiptipibasma = Lambelikfield(0)
                If Lambelikfield(5) = adegree Then
                    If Lambelikfield(0).Contains(UiStrings.hG()) Then
                        If Not evler.Contains(Lambelikfield(6)) Then
                            evler.Add(Lambelikfield(6))
                        End If
                    End If
                End If
            Next
        Next
        Dim digerletkenlerverildimi As Boolean = False
        ' Sets the doubling flag for hG() entries: never for NISHAYET_DIREK and TRAVERS_KOSE,
        ' always for TRAVERS_ORTAYATAY, and for any other function only when the first pass found
        ' exactly one distinct value, so zero or two or more leave it False.
        Select Case direkfonksiyonu
            Case direktasimatip.NISHAYET_DIREK, direktasimatip.TRAVERS_KOSE
                'burada sıkışma veya diğer fazları çizmiyoruz
                digerletkenlerverildimi = False
            Case direktasimatip.TRAVERS_ORTAYATAY
                digerletkenlerverildimi = True
            Case Else
                If evler.Count = 1 Then
                    digerletkenlerverildimi = True
                End If
        End Select
        ' The list only served that count.
        evler = Nothing

        ' Second pass, one angle at a time, so output is grouped in the order of
        ' diregebagli_acilar; a repeated angle writes its entries again.
        For Each adegree In classplanlama.diregebagli_acilar
            For Each iplettigim As String In diregebagliAgiletkenler
                Dim Lambelikfield = iplettigim.Split(";")
                Dim dayematiptipibasma = Lambelikfield(0)
                ' Parsed for every entry before the angle check, which is what imposes the
                ' ten-field, integer-field-9 precondition even on entries at other angles.
                Dim aetipi As Integer = CInt(Lambelikfield(9))
                If Lambelikfield(5) = adegree Then
                    ' Entries whose field 6 contains BkF() are left to the next loop; this loop
                    ' writes the rest.
                    If Not Lambelikfield(6).Contains(UiStrings.BkF()) Then
                        ' Field 4 must be integer text or CInt throws.
                        Dim dusey_uzunluk As Integer = CInt(Lambelikfield(4))
                        ' Example: field 4 = 30 with the flag set writes 60 in both slots; without
                        ' the flag the next branch writes 30 twice.
                        If dayematiptipibasma.Contains(UiStrings.hG()) And digerletkenlerverildimi Then
                            plotres &= UiStrings.Bjj() & dusey_uzunluk * 2 & UiStrings.BkH() & dusey_uzunluk * 2 & UiStrings.Bkh()
                        ElseIf dayematiptipibasma.Contains(UiStrings.hG()) Then
                            plotres &= UiStrings.Bjj() & dusey_uzunluk & UiStrings.BkH() & dusey_uzunluk & UiStrings.Bkh()
                        Else
                            ' Entries without hG() get a two-part fragment built from one of two
                            ' hyphenated classplanlama settings.
                            Dim YaziYeri1 As String = UiStrings.Bx()
                            Dim YaziYeri2 As String

                            'Baraxuzu bağlantı için en kısa faz-faz mesafesini veriyoruz.
                            Select Case direkfonksiyonu
                                ' NISHAYET_DIREK and TRAVERS_KOSE take IzolatorAgMinTasiyici;
                                ' every other function, whatever its name, falls to Case Else and
                                ' takes IzolatorAgMinNihayet.
                                Case direktasimatip.NISHAYET_DIREK, direktasimatip.TRAVERS_KOSE
                                    YaziYeri1 = classplanlama.IzolatorAgMinTasiyici
                                    ' The setting must contain '-' followed by integer text:
                                    ' without a hyphen Split(...)(1) throws
                                    ' IndexOutOfRangeException, and a non-numeric part makes CInt
                                    ' throw InvalidCastException.
                                    Dim minTexy = CInt(classplanlama.IzolatorAgMinTasiyici.Split("-")(1))
                                    Dim keyz As Integer

                                    keyz = CInt(YaziYeri1.Split("-")(1))
                                    If keyz < minTexy Then
                                        YaziYeri1 = classplanlama.IzolatorAgMinTasiyici
                                    End If
                                Case Else 'nihayet
                                    YaziYeri1 = classplanlama.IzolatorAgMinNihayet
                                    Dim minTexy = CInt(classplanlama.IzolatorAgMinNihayet.Split("-")(1))
                                    Dim keyz As Integer

                                    keyz = CInt(YaziYeri1.Split("-")(1))
                                    If keyz < minTexy Then
                                        YaziYeri1 = classplanlama.IzolatorAgMinNihayet
                                    End If


                            End Select

                            ' Only the segment after the first hyphen is used, so a setting
                            ' "A-12-3" gives BkI() & "12".
                            YaziYeri2 = UiStrings.BkI() & YaziYeri1.Split("-")(1)
                            ' Both texts have every bq() occurrence replaced by Bx(), and each
                            ' follows the same field-4 length.
                            plotres &= UiStrings.Bjj() &
                                            dusey_uzunluk & UiStrings.GA() & YaziYeri1.Replace(UiStrings.bq(), UiStrings.Bx()) &
                                            UiStrings.Bjl() & dusey_uzunluk & UiStrings.GA() & YaziYeri2.Replace(UiStrings.bq(), UiStrings.Bx()) & UiStrings.GK()
                        End If
                    End If
                End If
            Next

            ' Third loop for the current angle handles only BkF() entries, choosing the fragment
            ' by direkfonksiyonu and, for some functions, by a number taken from field 6.
            For Each iplettigim As String In diregebagliAgiletkenler
                Dim Lambelikfield = iplettigim.Split(";")
                If Lambelikfield(5) = adegree Then
                    Dim aetipi As Integer = CInt(Lambelikfield(9))
                    Dim uzunluk = Lambelikfield(6)

                    '15.12.2022 Eklendi 
                    ' gerilim düşümü hesaplamalarında bu paafarmetreyi değiştirebiliyorum.
                    If uzunluk.Contains(UiStrings.BkF()) Then

                        ' Takes the text between the first 'x' and the first '+' of lowercased
                        ' field 6, e.g. "3X95+50" → "3x95" → "95" → 95. Val returns 0 for text
                        ' with no leading number, and a field with no 'x' throws
                        ' IndexOutOfRangeException.
                        Dim myVal As Integer = CInt(Val(uzunluk.ToLower.Split("+")(0).Split("x")(1)))

                        ' A zero only raises a message box; processing continues with myVal = 0,
                        ' which counts as below 50 in the tests further down.
                        If myVal = 0 Then
                            MsgBox(uzunluk & UiStrings.Bki())
                        End If

                        '25.03.2021 mESAFE KISALTMAK ICIN EK OLARAK ACIYA BAKILDI
                        Dim IzolatorAg As Integer = 1
                        ' The 180 default stays for functions not listed next and whenever reading
                        ' the first two angles fails, such as with fewer than two angles or
                        ' non-numeric text, since the exception is swallowed.
                        Dim aci As Double = 180
                        If direkfonksiyonu = direktasimatip.TASIYICI_DIREK OrElse direkfonksiyonu = direktasimatip.TEKNISYEN_ELEMANI_DIREK OrElse direkfonksiyonu = direktasimatip.KOSE_DIREK Then
                            Try
                                Dim sayis0 = CDbl(classplanlama.diregebagli_acilar(0))
                                Dim sayis1 = CDbl(classplanlama.diregebagli_acilar(1))
                                ' Example: angles 30 and 170 give 140; 200 and 90 give 110.
                                aci = Abs(sayis0 - sayis1)
                            Catch ex As Exception

                            End Try

                        End If

                        Dim aer50uzeriK1 = classplanlama.aer50uzeriK1

                        ' Each listed case appends its own fragment and uses Continue For to skip
                        ' the common fragment at the end; only NISHAYET_DIREK and TRAVERS_KOSE
                        ' reach it, and an unlisted function writes nothing for BkF() entries.
                        Select Case direkfonksiyonu
                            ' These cross-arm functions ignore the angle: the five-part form needs
                            ' myVal below 50 and aer50uzeriK1 = 0, so myVal 35 with flag 0 gives
                            ' five parts while myVal 95, or flag 1, gives the two-part BjL()/Lq()
                            ' form.
                            Case direktasimatip.TRAVERS_ORTAYATAY, direktasimatip.TRAVERS_TAKVIYELI, direktasimatip.TRAVERS_UCKOSEDIREK
                                'fiziki

                                If myVal < 50 And aer50uzeriK1 = 0 Then
                                    ' IzolatorAg is fixed at 1, so every numeric slot here renders
                                    ' as 1.
                                    plotres &= UiStrings.Bjj() & IzolatorAg &
                        UiStrings.BjM() & IzolatorAg & UiStrings.Bjm() & IzolatorAg &
                        UiStrings.BjN() & IzolatorAg & UiStrings.Bjo() & IzolatorAg & UiStrings.BkJ()
                                Else
                                    Dim sagTasi = UiStrings.BjL()
                                    Dim solgerilmistaB = UiStrings.Lq()
                                    plotres &= UiStrings.Bjj() & 1 & UiStrings.GA() & sagTasi &
                        UiStrings.Bjl() & 1 & UiStrings.GA() & solgerilmistaB & UiStrings.GK()
                                End If
                                Continue For

                            ' The two-part form is chosen when aer50uzeriK1 is 1, or when the
                            ' angle spread is under 120 and myVal is 50 or more.
                            Case direktasimatip.TASIYICI_DIREK, direktasimatip.TEKNISYEN_ELEMANI_DIREK
                                'fiziki
                                Dim ac50uzeri = False
                                If aer50uzeriK1 = 1 Then ac50uzeri = True
                                ' Example: spread 110 with myVal 95 gives two parts; spread 140
                                ' with myVal 95 and aer50uzeriK1 = 0 keeps five parts, as does any
                                ' myVal below 50 with the flag at 0.
                                If aci < 120 And myVal > 49 Then ac50uzeri = True

                                If ac50uzeri = True Then

                                    Dim sagTasi = UiStrings.BjL()
                                    Dim solgerilmistaB = UiStrings.Lq()
                                    plotres &= UiStrings.Bjj() & 1 & UiStrings.GA() & sagTasi &
                        UiStrings.Bjl() & 1 & UiStrings.GA() & solgerilmistaB & UiStrings.GK()
                                Else
                                    plotres &= UiStrings.Bjj() & IzolatorAg &
                    UiStrings.BjM() & IzolatorAg & UiStrings.Bjm() & IzolatorAg &
                    UiStrings.BjN() & IzolatorAg & UiStrings.Bjo() & IzolatorAg & UiStrings.BkJ()

                                End If
                                Continue For

                            ' Same test as the previous case, and IzolatorAg * 1 still renders as
                            ' 1, so for equal inputs its output matches that case.
                            Case direktasimatip.KOSE_DIREK
                                'BURADA SIKIŞMA VAR. DONANIMI MESAFE ÜZERİNE ÇİZİLİYOR.
                                'yeni özel eklendi. uzaktayken fiziki veya imaji küçük olarak çiziliyor.

                                Dim ac50uzeri = False
                                If aer50uzeriK1 = 1 Then ac50uzeri = True
                                If aci < 120 And myVal > 49 Then ac50uzeri = True

                                If ac50uzeri = True Then
                                    Dim sagTasi = UiStrings.BjL()
                                    Dim solgerilmistaB = UiStrings.Lq()
                                    plotres &= UiStrings.Bjj() & 1 & UiStrings.GA() & sagTasi &
                        UiStrings.Bjl() & 1 & UiStrings.GA() & solgerilmistaB & UiStrings.GK()
                                Else
                                    plotres &= UiStrings.Bjj() & IzolatorAg * 1 &
                    UiStrings.BjM() & IzolatorAg * 1 & UiStrings.Bjm() & IzolatorAg * 1 &
                    UiStrings.BjN() & IzolatorAg * 1 & UiStrings.Bjo() & IzolatorAg * 1 & UiStrings.BkJ()

                                End If
                                Continue For

                            ' These two functions leave the Select and get the common fragment
                            ' below with no size or angle test.
                            Case direktasimatip.NISHAYET_DIREK, direktasimatip.TRAVERS_KOSE

                            Case Else
                                Continue For
                        End Select

                        'sağtaşı ibaresi
                        Dim sagTasiAlo = UiStrings.Bx()
                        ' sagTasiAlo stays Bx() unless DirekCinsi contains akw(), in which case an
                        ' extra Bjl()-prefixed piece is inserted just before the last slot.
                        If DirekCinsi.Contains(UiStrings.akw()) Then
                            sagTasiAlo = UiStrings.Bjl() & IzolatorAg & UiStrings.Bkj()
                        End If
                        ' The last numeric slot is IzolatorAg * 2, which renders as 2.
                        plotres &= UiStrings.Bjj() & IzolatorAg &
                    UiStrings.BjM() & IzolatorAg & UiStrings.Bjm() & IzolatorAg &
                    UiStrings.BjN() & IzolatorAg & UiStrings.BkK() &
                    sagTasiAlo &
                        UiStrings.Bjl() & IzolatorAg * 2 & UiStrings.BjO()
                    End If
                End If
            Next

            ' NISHAYET_DIREK and TRAVERS_KOSE stop after the first angle in the list, so their
            ' entries at later angles are never written.
            If direkfonksiyonu = direktasimatip.NISHAYET_DIREK Or direkfonksiyonu = direktasimatip.TRAVERS_KOSE Then Exit For
        Next
        ' Entries that matched no angle contribute nothing to the result.
        Return plotres
    End Function


    ''' <summary>
    ''' Same three passes, preconditions and branch rules as getAgIzolator; only the pieces of the
    ''' five-part fragments and of the common closing fragment differ, while the hG(),
    ''' hyphenated-setting and two-part BjL()/Lq() outputs are identical.
    ''' </summary>
    Public Shared Function getAgIzolator_2025(SecilenDirek As ObjLib.BlockInsert, DirekCinsi As String, diregebagliAgiletkenler As List(Of String),
                                         direkfonksiyonu As ObjLib.direktasimatip) As String

        Dim plotres As String = UiStrings.Bx()

        'Diğer faz ilekten mesafe alarak pimin düşeceği yeri hesapla
        'Evleri sayıyoruz.
        Dim evler As New List(Of String)
        For Each adegree In classplanlama.diregebagli_acilar
            For Each iplettigim As String In diregebagliAgiletkenler
                Dim Lambelikfield = iplettigim.Split(";")
                Dim dayematiptipibasma = Lambelikfield(0)
                If Lambelikfield(5) = adegree Then
                    If Lambelikfield(0).Contains(UiStrings.hG()) Then
                        If Not evler.Contains(Lambelikfield(6)) Then
                            evler.Add(Lambelikfield(6))
                        End If
                    End If
                End If
            Next
        Next
        Dim digerletkenlerverildimi As Boolean = False
        ' The distinct count from the loop above drives the same doubling decision as in
        ' getAgIzolator.
        Select Case direkfonksiyonu
            Case direktasimatip.NISHAYET_DIREK, direktasimatip.TRAVERS_KOSE
                'burada sıkışma veya diğer fazları çizmiyoruz
                digerletkenlerverildimi = False
            Case direktasimatip.TRAVERS_ORTAYATAY
                digerletkenlerverildimi = True
            Case Else
                If evler.Count = 1 Then
                    digerletkenlerverildimi = True
                End If
        End Select
        evler = Nothing

        ' Each angle again gets its non-BkF() entries before its BkF() entries.
        For Each adegree In classplanlama.diregebagli_acilar
            For Each iplettigim As String In diregebagliAgiletkenler
                Dim Lambelikfield = iplettigim.Split(";")
                Dim dayematiptipibasma = Lambelikfield(0)
                Dim aetipi As Integer = CInt(Lambelikfield(9))
                If Lambelikfield(5) = adegree Then
                    If Not Lambelikfield(6).Contains(UiStrings.BkF()) Then
                        Dim dusey_uzunluk As Integer = CInt(Lambelikfield(4))
                        ' Example: field 4 = 25 writes 50 in both slots when the flag is set.
                        If dayematiptipibasma.Contains(UiStrings.hG()) And digerletkenlerverildimi Then
                            plotres &= UiStrings.Bjj() & dusey_uzunluk * 2 & UiStrings.BkH() & dusey_uzunluk * 2 & UiStrings.Bkh()
                        ElseIf dayematiptipibasma.Contains(UiStrings.hG()) Then
                            plotres &= UiStrings.Bjj() & dusey_uzunluk & UiStrings.BkH() & dusey_uzunluk & UiStrings.Bkh()
                        Else
                            Dim YaziYeri1 As String = UiStrings.Bx()
                            Dim YaziYeri2 As String

                            'Baraxuzu bağlantı için en kısa faz-faz mesafesini veriyoruz.
                            Select Case direkfonksiyonu
                                Case direktasimatip.NISHAYET_DIREK, direktasimatip.TRAVERS_KOSE
                                    ' Both settings must again hold a '-' followed by integer
                                    ' text.
                                    YaziYeri1 = classplanlama.IzolatorAgMinTasiyici
                                    Dim minTexy = CInt(classplanlama.IzolatorAgMinTasiyici.Split("-")(1))
                                    Dim keyz As Integer

                                    keyz = CInt(YaziYeri1.Split("-")(1))
                                    If keyz < minTexy Then
                                        YaziYeri1 = classplanlama.IzolatorAgMinTasiyici
                                    End If
                                Case Else 'nihayet
                                    YaziYeri1 = classplanlama.IzolatorAgMinNihayet
                                    Dim minTexy = CInt(classplanlama.IzolatorAgMinNihayet.Split("-")(1))
                                    Dim keyz As Integer

                                    keyz = CInt(YaziYeri1.Split("-")(1))
                                    If keyz < minTexy Then
                                        YaziYeri1 = classplanlama.IzolatorAgMinNihayet
                                    End If


                            End Select

                            YaziYeri2 = UiStrings.BkI() & YaziYeri1.Split("-")(1)
                            plotres &= UiStrings.Bjj() &
                                            dusey_uzunluk & UiStrings.GA() & YaziYeri1.Replace(UiStrings.bq(), UiStrings.Bx()) &
                                            UiStrings.Bjl() & dusey_uzunluk & UiStrings.GA() & YaziYeri2.Replace(UiStrings.bq(), UiStrings.Bx()) & UiStrings.GK()
                        End If
                    End If
                End If
            Next

            For Each iplettigim As String In diregebagliAgiletkenler
                Dim Lambelikfield = iplettigim.Split(";")
                If Lambelikfield(5) = adegree Then
                    Dim aetipi As Integer = CInt(Lambelikfield(9))
                    Dim uzunluk = Lambelikfield(6)

                    '15.12.2022 Eklendi 
                    ' gerilim düşümü hesaplamalarında bu paafarmetreyi değiştirebiliyorum.
                    If uzunluk.Contains(UiStrings.BkF()) Then

                        ' Same parse: "4x120+70" yields 120, and a field without 'x' throws.
                        Dim myVal As Integer = CInt(Val(uzunluk.ToLower.Split("+")(0).Split("x")(1)))

                        If myVal = 0 Then
                            MsgBox(uzunluk & UiStrings.Bki())
                        End If

                        '25.03.2021 mESAFE KISALTMAK ICIN EK OLARAK ACIYA BAKILDI
                        Dim IzolatorAg As Integer = 1
                        Dim aci As Double = 180
                        ' Spread stays 180 for other functions or when the first two angles cannot
                        ' be read.
                        If direkfonksiyonu = direktasimatip.TASIYICI_DIREK OrElse direkfonksiyonu = direktasimatip.TEKNISYEN_ELEMANI_DIREK OrElse direkfonksiyonu = direktasimatip.KOSE_DIREK Then
                            Try
                                Dim sayis0 = CDbl(classplanlama.diregebagli_acilar(0))
                                Dim sayis1 = CDbl(classplanlama.diregebagli_acilar(1))
                                aci = Abs(sayis0 - sayis1)
                            Catch ex As Exception

                            End Try

                        End If

                        Dim aer50uzeriK1 = classplanlama.aer50uzeriK1

                        Select Case direkfonksiyonu
                            ' Selection rule unchanged; the five-part form here uses
                            ' Bkk()/BkL()/Bkl()/BkM()/Bkm() in place of
                            ' BjM()/Bjm()/BjN()/Bjo()/BkJ().
                            Case direktasimatip.TRAVERS_ORTAYATAY, direktasimatip.TRAVERS_TAKVIYELI, direktasimatip.TRAVERS_UCKOSEDIREK
                                'fiziki

                                If myVal < 50 And aer50uzeriK1 = 0 Then
                                    plotres &= UiStrings.Bjj() & IzolatorAg &
                                                                UiStrings.Bkk() & IzolatorAg & UiStrings.BkL() & IzolatorAg &
                                                                UiStrings.Bkl() & IzolatorAg & UiStrings.BkM() & IzolatorAg & UiStrings.Bkm()
                                Else
                                    Dim sagTasi = UiStrings.BjL()
                                    Dim solgerilmistaB = UiStrings.Lq()
                                    plotres &= UiStrings.Bjj() & 1 & UiStrings.GA() & sagTasi &
                        UiStrings.Bjl() & 1 & UiStrings.GA() & solgerilmistaB & UiStrings.GK()
                                End If
                                Continue For

                            Case direktasimatip.TASIYICI_DIREK, direktasimatip.TEKNISYEN_ELEMANI_DIREK
                                'fiziki
                                Dim ac50uzeri = False
                                If aer50uzeriK1 = 1 Then ac50uzeri = True
                                ' Example: spread 90 with myVal 70 gives two parts; spread 180
                                ' with myVal 70 and aer50uzeriK1 = 0 gives five parts.
                                If aci < 120 And myVal > 49 Then ac50uzeri = True

                                If ac50uzeri = True Then

                                    Dim sagTasi = UiStrings.BjL()
                                    Dim solgerilmistaB = UiStrings.Lq()
                                    plotres &= UiStrings.Bjj() & 1 & UiStrings.GA() & sagTasi &
                        UiStrings.Bjl() & 1 & UiStrings.GA() & solgerilmistaB & UiStrings.GK()
                                Else
                                    plotres &= UiStrings.Bjj() & IzolatorAg &
                    UiStrings.Bkk() & IzolatorAg & UiStrings.BkL() & IzolatorAg &
                    UiStrings.Bkl() & IzolatorAg & UiStrings.BkM() & IzolatorAg & UiStrings.Bkm()
                                End If
                                Continue For

                            Case direktasimatip.KOSE_DIREK
                                'BURADA SIKIŞMA VAR. DONANIMI MESAFE ÜZERİNE ÇİZİLİYOR.
                                'yeni özel eklendi. uzaktayken fiziki veya imaji küçük olarak çiziliyor.

                                Dim ac50uzeri = False
                                If aer50uzeriK1 = 1 Then ac50uzeri = True
                                If aci < 120 And myVal > 49 Then ac50uzeri = True

                                If ac50uzeri = True Then
                                    Dim sagTasi = UiStrings.BjL()
                                    Dim solgerilmistaB = UiStrings.Lq()
                                    plotres &= UiStrings.Bjj() & 1 & UiStrings.GA() & sagTasi &
                        UiStrings.Bjl() & 1 & UiStrings.GA() & solgerilmistaB & UiStrings.GK()
                                Else
                                    plotres &= UiStrings.Bjj() & IzolatorAg * 1 &
                                                                UiStrings.Bkk() & IzolatorAg * 1 & UiStrings.BkL() & IzolatorAg * 1 &
                                                                UiStrings.Bkl() & IzolatorAg * 1 & UiStrings.BkM() & IzolatorAg * 1 & UiStrings.Bkm()

                                End If
                                Continue For

                            ' Only these two functions fall through to the common fragment.
                            Case direktasimatip.NISHAYET_DIREK, direktasimatip.TRAVERS_KOSE

                            Case Else
                                Continue For
                        End Select

                        'sağtaşı ibaresi
                        Dim sagTasiAlo = UiStrings.Bx()
                        ' The optional piece ends with BkN() where getAgIzolator uses Bkj().
                        If DirekCinsi.Contains(UiStrings.akw()) Then
                            sagTasiAlo = UiStrings.Bjl() & IzolatorAg & UiStrings.BkN()
                        End If
                        ' Common fragment uses Bkn() and BkO() where getAgIzolator uses BkK() and
                        ' BjO(); its last slot still renders as 2.
                        plotres &= UiStrings.Bjj() & IzolatorAg &
                                            UiStrings.Bkk() & IzolatorAg & UiStrings.BkL() & IzolatorAg &
                                            UiStrings.Bkl() & IzolatorAg & UiStrings.Bkn() &
                        sagTasiAlo &
                        UiStrings.Bjl() & IzolatorAg * 2 & UiStrings.BkO()
                    End If
                End If
            Next

            ' Same early exit after the first angle for NISHAYET_DIREK and TRAVERS_KOSE.
            If direkfonksiyonu = direktasimatip.NISHAYET_DIREK Or direkfonksiyonu = direktasimatip.TRAVERS_KOSE Then Exit For
        Next
        Return plotres
    End Function
End Class
End Namespace
