' Three Shared functions of the partial Direk_travers_tipleri class turn pole and span inputs into
' one result string built from UiStrings fragments, counts and lengths. Each first branches on
' tip. The UiStrings.gk() case picks a length string by banding values and raises it to a floor
' read from a classplanlama field. The UiStrings.JJ()/jK() case either computes an integer length
' from direk_aciklik and araaci, or picks fixed fragments. Get_AG_Travers_Nihayet and
' Get_AG_Travers_Durdurucu follow the same plan and differ in their gk floor field and in count
' doubling; Get_OG_Travers_tasiyici branches on direk_fonksiyonu and bolge. Under potansvar, text
' comes from getPotansTravers.
Imports ObjLib
Imports Localization
Imports SharpKml.Engine
Imports System.Math
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO.FileSystem

Namespace Planlama
Partial Public Class Direk_travers_tipleri

    ''' <summary>
    ''' Returns the result for the given tip. All parameters are ByVal, so the sign and doubling
    ''' changes made to traversadedi and traversadediAster stay local to this call and never reach
    ''' the caller.
    ''' </summary>
    Public Shared Function Get_AG_Travers_Nihayet(ByVal genel As String, ByVal tip As String, ByVal potansvar As Boolean, ByVal BetonKonsolVarAG As Boolean, ByVal direk_fonksiyonu As ObjLib.direktasimatip, ByVal og_iletken_kucuk_pigeon As Boolean, ByVal bolge As Integer, ByVal potans_L3 As Integer, ByVal direk_aciklik As Double, araaci As Double, ByVal traversadedi As Integer, ByVal direkTipi As String, ByVal traversadediAster As Integer) As String

        ' The result starts from UiStrings.Bx(). Any path that assigns nothing later returns that
        ' value, such as a tip matching no case, or potansvar set with genel not equal to
        ' UiStrings.gI().
        Get_AG_Travers_Nihayet = UiStrings.Bx()
        Select Case tip

            Case UiStrings.gk()

                ' A negative count is made positive, so -3 and 3 give the same text on this tip.
                If traversadedi < 0 Then
                    traversadedi = traversadedi * -1
                End If
                ' The part after the first '/' of direkTipi is the value that picks the length
                ' band below; for "12/8" it is 8. This parse runs before the potansvar checks, so
                ' every gk call needs a valid direkTipi. A string without '/' throws
                ' IndexOutOfRangeException, and a non-numeric second part makes CDbl throw
                ' InvalidCastException.
                Dim direkHesaplananAyrilmaMesafesi = CDbl(direkTipi.Split("/")(1))

                ' Each of the three length strings is '-' separated. Its second part is compared,
                ' as an integer, with the second part of classplanlama.TraversOgMinNihayet, and if
                ' smaller the whole floor string replaces it: a stored 40 against a floor of 50
                ' yields the floor text. Both strings need a '-' or index (1) throws.
                Dim traversagdemirNihayetUzunlugu As String = UiStrings.auR()
                Dim TraversAgdemirNihayetParcalari() = classplanlama.TraversOgMinNihayet.Split("-")
                Dim TraversAgdemirNihayetSayi As Integer = CInt(TraversAgdemirNihayetParcalari(1))

                If CInt(traversagdemirNihayetUzunlugu.Split("-")(1)) < TraversAgdemirNihayetSayi Then
                    traversagdemirNihayetUzunlugu = classplanlama.TraversOgMinNihayet
                End If

                ' Same floor check for the length used in the middle separation band.
                Dim traversagdemirNihayetUzunlugu160 As String = UiStrings.aur()
                Dim TraversAg160demirNihayetUzunlugu() = classplanlama.TraversOgMinNihayet.Split("-")
                Dim TraversAg160demirNihayetSayi As Integer = CInt(TraversAg160demirNihayetUzunlugu(1))

                If CInt(traversagdemirNihayetUzunlugu160.Split("-")(1)) < TraversAg160demirNihayetSayi Then
                    traversagdemirNihayetUzunlugu160 = classplanlama.TraversOgMinNihayet
                End If

                ' Same floor check for the length used in the top separation band.
                Dim traversagdemirNihayetUzunlugu200 As String = UiStrings.By()
                Dim TraversAg200demirNihayetUzunlugu() = classplanlama.TraversOgMinNihayet.Split("-")
                Dim TraversAg200demirNihayetSayi As Integer = CInt(TraversAg200demirNihayetUzunlugu(1))

                If CInt(traversagdemirNihayetUzunlugu200.Split("-")(1)) < TraversAg200demirNihayetSayi Then
                    traversagdemirNihayetUzunlugu200 = classplanlama.TraversOgMinNihayet
                End If

                ' Three exclusive outcomes. Without potansvar, the konsol flag picks between
                ' banded lengths and the fixed BkS/Bks fragments. With potansvar, getPotansTravers
                ' text is added only when genel equals UiStrings.gI().
                If Not potansvar And Not BetonKonsolVarAG Then


                    ' Bands: below 7 uses the first length, 7 up to but not including 17 uses the
                    ' 160 string, and 17 and above uses the 200 string. A separation of 16.9 still
                    ' falls in the middle band.
                    Select Case direkHesaplananAyrilmaMesafesi
                        Case Is < 7
                            Get_AG_Travers_Nihayet = UiStrings.Bko() & traversadedi & UiStrings.GA() & traversagdemirNihayetUzunlugu
                        Case Is < 17
                            Get_AG_Travers_Nihayet = UiStrings.Bko() & traversadedi & UiStrings.GA() & traversagdemirNihayetUzunlugu160
                        Case Else
                            Get_AG_Travers_Nihayet = UiStrings.Bko() & traversadedi & UiStrings.GA() & traversagdemirNihayetUzunlugu200
                    End Select

                    ' A second line for traversadediAster is appended only when it is non-zero.
                    ' Here separations below 17 both take the 160 string, so a separation of 5
                    ' gives the first length on the main line and the 160 length on this one.
                    If traversadediAster <> 0 Then
                        Select Case direkHesaplananAyrilmaMesafesi
                            Case Is < 7
                                Get_AG_Travers_Nihayet = Get_AG_Travers_Nihayet & UiStrings.Bkr() & traversadediAster & UiStrings.GA() & traversagdemirNihayetUzunlugu160
                            Case Is < 17
                                Get_AG_Travers_Nihayet = Get_AG_Travers_Nihayet & UiStrings.Bkr() & traversadediAster & UiStrings.GA() & traversagdemirNihayetUzunlugu160
                            Case Else
                                Get_AG_Travers_Nihayet = Get_AG_Travers_Nihayet & UiStrings.Bkr() & traversadediAster & UiStrings.GA() & traversagdemirNihayetUzunlugu200
                        End Select

                    End If
                ElseIf Not potansvar And BetonKonsolVarAG Then
                    ' With a konsol present no length is used and the counts are framed by BkS and
                    ' Bks. The floor checks above have still run and can still throw on bad input.
                    Get_AG_Travers_Nihayet = UiStrings.Bko() & traversadedi & UiStrings.BkS()
                    If traversadediAster <> 0 Then
                        Get_AG_Travers_Nihayet = Get_AG_Travers_Nihayet & UiStrings.Bkr() & traversadediAster & UiStrings.Bks()

                    End If
                ElseIf genel = UiStrings.gI() Then
                    ' The potans text is appended to the initial value rather than replacing it.
                    ' traversadedi, traversadediAster and the computed lengths play no part on
                    ' this path.
                    Get_AG_Travers_Nihayet = Get_AG_Travers_Nihayet & getPotansTravers(genel, tip, potans_L3, bolge, direk_fonksiyonu, og_iletken_kucuk_pigeon)
                End If

            ' Path for the two other tips. An integer length is computed, the counts may be
            ' doubled, and the fragments around them depend on tip and direk_fonksiyonu.
            Case UiStrings.JJ(), UiStrings.jK()
                ' The starting 40 is always overwritten: every branch of the table below assigns a
                ' value.
                Dim Travers_Negatif_aciklik_miktari As Integer = 40
                ' For spans under 41, araaci above 127 gives 50 and anything up to 127 gives 60;
                ' for example, araaci 110 gives 60.
                If direk_aciklik < 41 Then
                    If araaci > 127 Then
                        Travers_Negatif_aciklik_miktari = 50
                    ElseIf araaci > 105 Then
                        Travers_Negatif_aciklik_miktari = 60
                    Else
                        Travers_Negatif_aciklik_miktari = 60
                    End If
                Else
                    ' For spans of 41 or more: above 129 gives 60, above 100 up to 129 gives 70,
                    ' and 100 or less gives 80. For example, direk_aciklik 45 with araaci 110
                    ' gives 70.
                    If araaci > 129 Then
                        Travers_Negatif_aciklik_miktari = 60
                    ElseIf araaci > 112 Then
                        Travers_Negatif_aciklik_miktari = 70
                    ElseIf araaci > 100 Then
                        Travers_Negatif_aciklik_miktari = 70
                    Else

                        Travers_Negatif_aciklik_miktari = 80
                    End If
                End If
                ' Below an araaci of 120, both counts double before the sign check, so -3 becomes
                ' -6 and then 6. Zero stays zero, so a zero traversadediAster still adds no second
                ' line.
                If araaci < 120 Then
                    traversadedi = traversadedi * 2
                    traversadediAster = traversadediAster * 2
                End If

                ' The computed length is raised to classplanlama.MinAgDemirTraversNihayetBoyu when
                ' below it. CInt rounds a fractional floor to the nearest integer, halves to even,
                ' so a floor of 62.5 gives 62.
                If Travers_Negatif_aciklik_miktari < classplanlama.MinAgDemirTraversNihayetBoyu Then
                    Travers_Negatif_aciklik_miktari = CInt(classplanlama.MinAgDemirTraversNihayetBoyu)
                End If

                ' A negative count selects a short form: only the main line, with Bkq for JJ and
                ' BkR for jK around the length and GK at the end. traversadediAster is not added
                ' on this path.
                If traversadedi < 0 Then
                    traversadedi = traversadedi * -1
                    If tip = UiStrings.JJ() Then
                        Get_AG_Travers_Nihayet = UiStrings.Bko() & traversadedi & UiStrings.Bkq() & Travers_Negatif_aciklik_miktari & UiStrings.GK()
                    Else
                        Get_AG_Travers_Nihayet = UiStrings.Bko() & traversadedi & UiStrings.BkR() & Travers_Negatif_aciklik_miktari & UiStrings.GK()
                    End If
                Else
                    ' For a non-negative count, the fragment layout depends on whether
                    ' direk_fonksiyonu is one of the five direktasimatip values listed next.
                    Select Case direk_fonksiyonu

                        Case direktasimatip.x_travers_gergi_alttan_alinis_aralik, direktasimatip.x_travers_gergi_normal_kullanim, direktasimatip.x_travers_gergi_ustten_alinis_aralik, direktasimatip.pano_travers_gergi_normal_kullanim, direktasimatip.pano_travers_gergi_ustten_alinis_aralik

                            ' Both adjustment fragments keep UiStrings.Bx() unless araaci is under
                            ' 120. In that case the first becomes aWO for JJ or BkT for jK, and
                            ' the second becomes HM; at araaci 130 both keep the initial value.
                            Dim birinciAdjustmentPerchAG As String = UiStrings.Bx()
                            Dim ikinciAdjustmentPerchAG As String = UiStrings.Bx()
                            If araaci < 120 Then
                                birinciAdjustmentPerchAG = UiStrings.aWO()
                                If tip <> UiStrings.JJ() Then
                                    birinciAdjustmentPerchAG = UiStrings.BkT()
                                End If
                                ikinciAdjustmentPerchAG = UiStrings.HM()
                            End If
                            ' JJ and jK build the same layout here; tip reaches the text only
                            ' through the first adjustment fragment chosen above. A non-zero
                            ' traversadediAster repeats the layout after Bkr.
                            If tip = UiStrings.JJ() Then
                                Get_AG_Travers_Nihayet = UiStrings.Bko() & traversadedi & UiStrings.GA() & birinciAdjustmentPerchAG & UiStrings.Bkt() & Travers_Negatif_aciklik_miktari & ikinciAdjustmentPerchAG & UiStrings.GK()
                                If traversadediAster <> 0 Then
                                    Get_AG_Travers_Nihayet = Get_AG_Travers_Nihayet & UiStrings.Bkr() & traversadediAster & UiStrings.GA() & birinciAdjustmentPerchAG & UiStrings.Bkt() & Travers_Negatif_aciklik_miktari & ikinciAdjustmentPerchAG & UiStrings.GK()
                                End If
                            Else
                                Get_AG_Travers_Nihayet = UiStrings.Bko() & traversadedi & UiStrings.GA() & birinciAdjustmentPerchAG & UiStrings.Bkt() & Travers_Negatif_aciklik_miktari & ikinciAdjustmentPerchAG & UiStrings.GK()
                                If traversadediAster <> 0 Then
                                    Get_AG_Travers_Nihayet = Get_AG_Travers_Nihayet & UiStrings.Bkr() & traversadediAster & UiStrings.GA() & birinciAdjustmentPerchAG & UiStrings.Bkt() & Travers_Negatif_aciklik_miktari & ikinciAdjustmentPerchAG & UiStrings.GK()
                                End If
                            End If

                        ' Any other direk_fonksiyonu uses the plain form: Bkq surrounds the length
                        ' for JJ and BkR for jK, with GK closing each line. A non-zero
                        ' traversadediAster adds a second line in the same form after Bkr.
                        Case Else

                            If tip = UiStrings.JJ() Then
                                Get_AG_Travers_Nihayet = UiStrings.Bko() & traversadedi & UiStrings.Bkq() & Travers_Negatif_aciklik_miktari & UiStrings.GK()
                                If traversadediAster <> 0 Then
                                    Get_AG_Travers_Nihayet = Get_AG_Travers_Nihayet & UiStrings.Bkr() & traversadediAster & UiStrings.Bkq() & Travers_Negatif_aciklik_miktari & UiStrings.GK()
                                End If
                            Else
                                Get_AG_Travers_Nihayet = UiStrings.Bko() & traversadedi & UiStrings.BkR() & Travers_Negatif_aciklik_miktari & UiStrings.GK()
                                If traversadediAster <> 0 Then
                                    Get_AG_Travers_Nihayet = Get_AG_Travers_Nihayet & UiStrings.Bkr() & traversadediAster & UiStrings.BkR() & Travers_Negatif_aciklik_miktari & UiStrings.GK()
                                End If
                            End If

                    End Select
                End If

        End Select

    End Function

    ''' <summary>
    ''' Follows the same plan as Get_AG_Travers_Nihayet but takes its gk floor from
    ''' classplanlama.TraversAgMinDurdurucu, and on that tip doubles the printed counts when araaci
    ''' is 119 or less. The JJ/jK path is identical, including its floor
    ''' MinAgDemirTraversNihayetBoyu, so both functions give the same text there for the same
    ''' inputs.
    ''' </summary>
    Public Shared Function Get_AG_Travers_Durdurucu(ByVal genel As String, ByVal tip As String, ByVal potansvar As Boolean, ByVal konsolvar As Boolean, ByVal direk_fonksiyonu As ObjLib.direktasimatip, ByVal og_iletken_kucuk_pigeon As Boolean, ByVal bolge As Integer, ByVal potans_L3 As Integer, ByVal direk_aciklik As Double, araaci As Double, ByVal traversadedi As Integer, ByVal direkTipi As String, ByVal traversadediAster As Integer) As String


        ' Initial result; an unmatched tip, or potansvar with genel not equal to UiStrings.gI(),
        ' returns it unchanged.
        Get_AG_Travers_Durdurucu = UiStrings.Bx()
        Select Case tip
            Case UiStrings.gk()


                ' Negative counts are made positive before any doubling below, so -3 with araaci
                ' 100 prints 6.
                If traversadedi < 0 Then
                    traversadedi = traversadedi * -1

                End If
                ' Same direkTipi parse as in Get_AG_Travers_Nihayet. It also runs before the
                ' potansvar checks and throws on a missing '/' or a non-numeric second part.
                Dim direkHesaplananAyrilmaMesafesi = CDbl(direkTipi.Split("/")(1))

                ' Each length's second '-' part is compared as an integer with that of
                ' classplanlama.TraversAgMinDurdurucu. The floor string replaces any smaller
                ' value, and the same check repeats for the 160 and 200 strings.
                Dim traversagdemirDurdurucuUzunlugu As String = UiStrings.auR()
                Dim TraversAgdemirDurdurucuParcalari() = classplanlama.TraversAgMinDurdurucu.Split("-")
                Dim TraversAgdemirDurdurucuSayi As Integer = CInt(TraversAgdemirDurdurucuParcalari(1))

                If CInt(traversagdemirDurdurucuUzunlugu.Split("-")(1)) < TraversAgdemirDurdurucuSayi Then
                    traversagdemirDurdurucuUzunlugu = classplanlama.TraversAgMinDurdurucu
                End If

                Dim traversagdemirDurdurucuUzunlugu160 As String = UiStrings.aur()
                Dim TraversAg160demirtasiyiciUzunlugu() = classplanlama.TraversAgMinDurdurucu.Split("-")
                Dim TraversAg160demirtasiyiciSayi As Integer = CInt(TraversAg160demirtasiyiciUzunlugu(1))

                If CInt(traversagdemirDurdurucuUzunlugu160.Split("-")(1)) < TraversAg160demirtasiyiciSayi Then
                    traversagdemirDurdurucuUzunlugu160 = classplanlama.TraversAgMinDurdurucu
                End If

                Dim traversagdemirDurdurucuUzunlugu200 As String = UiStrings.By()
                Dim TraversAg200demirtasiyiciUzunlugu() = classplanlama.TraversAgMinDurdurucu.Split("-")
                Dim TraversAg200demirtasiyiciSayi As Integer = CInt(TraversAg200demirtasiyiciUzunlugu(1))

                If CInt(traversagdemirDurdurucuUzunlugu200.Split("-")(1)) < TraversAg200demirtasiyiciSayi Then
                    traversagdemirDurdurucuUzunlugu200 = classplanlama.TraversAgMinDurdurucu
                End If


                ' Same three outcomes as in Get_AG_Travers_Nihayet: banded lengths, konsol
                ' fragments, or appended potans text.
                If Not potansvar And Not konsolvar Then

                    ' Bands as before: under 7, 7 up to but not including 17, and 17 or more pick
                    ' the first, 160 and 200 lengths.
                    Select Case direkHesaplananAyrilmaMesafesi
                        Case Is < 7
                            ' The count is printed as is when araaci exceeds 119, and doubled
                            ' otherwise. Because araaci is a Double, 119.5 counts as above 119 and
                            ' keeps the single count, while araaci 100 with traversadedi 3 prints
                            ' 6.
                            If araaci > 119 Then
                                Get_AG_Travers_Durdurucu = UiStrings.Bko() & traversadedi & UiStrings.GA() & traversagdemirDurdurucuUzunlugu
                            Else
                                Get_AG_Travers_Durdurucu = UiStrings.Bko() & 2 * traversadedi & UiStrings.GA() & traversagdemirDurdurucuUzunlugu
                            End If

                        Case Is < 17
                            If araaci > 119 Then
                                Get_AG_Travers_Durdurucu = UiStrings.Bko() & traversadedi & UiStrings.GA() & traversagdemirDurdurucuUzunlugu160
                            Else
                                Get_AG_Travers_Durdurucu = UiStrings.Bko() & 2 * traversadedi & UiStrings.GA() & traversagdemirDurdurucuUzunlugu160
                            End If

                        Case Else
                            If araaci > 119 Then
                                Get_AG_Travers_Durdurucu = UiStrings.Bko() & traversadedi & UiStrings.GA() & traversagdemirDurdurucuUzunlugu200
                            Else
                                Get_AG_Travers_Durdurucu = UiStrings.Bko() & 2 * traversadedi & UiStrings.GA() & traversagdemirDurdurucuUzunlugu200
                            End If

                    End Select
                    ' The traversadediAster line follows the same doubling rule. Separations below
                    ' 17 take the 160 string for it, and 17 or more take the 200 string.
                    If traversadediAster <> 0 Then
                        Select Case direkHesaplananAyrilmaMesafesi
                            Case Is < 7
                                If araaci > 119 Then
                                    Get_AG_Travers_Durdurucu = Get_AG_Travers_Durdurucu & UiStrings.Bkr() & traversadediAster & UiStrings.GA() & traversagdemirDurdurucuUzunlugu160
                                Else
                                    Get_AG_Travers_Durdurucu = Get_AG_Travers_Durdurucu & UiStrings.Bkr() & 2 * traversadediAster & UiStrings.GA() & traversagdemirDurdurucuUzunlugu160
                                End If


                            Case Is < 17
                                If araaci > 119 Then
                                    Get_AG_Travers_Durdurucu = Get_AG_Travers_Durdurucu & UiStrings.Bkr() & traversadediAster & UiStrings.GA() & traversagdemirDurdurucuUzunlugu160
                                Else
                                    Get_AG_Travers_Durdurucu = Get_AG_Travers_Durdurucu & UiStrings.Bkr() & 2 * traversadediAster & UiStrings.GA() & traversagdemirDurdurucuUzunlugu160
                                End If

                            Case Else
                                If araaci > 119 Then
                                    Get_AG_Travers_Durdurucu = Get_AG_Travers_Durdurucu & UiStrings.Bkr() & traversadediAster & UiStrings.GA() & traversagdemirDurdurucuUzunlugu200
                                Else
                                    Get_AG_Travers_Durdurucu = Get_AG_Travers_Durdurucu & UiStrings.Bkr() & 2 * traversadediAster & UiStrings.GA() & traversagdemirDurdurucuUzunlugu200
                                End If

                        End Select
                    End If
                ElseIf Not potansvar And konsolvar Then
                    ' With a konsol no length or doubling applies; the counts sit between Bko/Bkr
                    ' and the BkS/Bks fragments.
                    Get_AG_Travers_Durdurucu = UiStrings.Bko() & traversadedi & UiStrings.BkS
                    If traversadediAster <> 0 Then
                        Get_AG_Travers_Durdurucu = Get_AG_Travers_Durdurucu & UiStrings.Bkr() & traversadediAster & UiStrings.Bks()
                    End If
                ElseIf genel = UiStrings.gI() Then
                    ' getPotansTravers text is appended to the initial value, and only when genel
                    ' equals UiStrings.gI().
                    Get_AG_Travers_Durdurucu = Get_AG_Travers_Durdurucu & getPotansTravers(genel, tip, potans_L3, bolge, direk_fonksiyonu, og_iletken_kucuk_pigeon)
                End If


            ' Same length table, doubling below araaci 120, floor and fragment rules as the
            ' matching case in Get_AG_Travers_Nihayet.
            Case UiStrings.JJ(), UiStrings.jK()
                ' Always overwritten by the table below; for example, direk_aciklik 30 with araaci
                ' 130 gives 50.
                Dim Travers_Negatif_aciklik_miktari As Integer = 40
                If direk_aciklik < 41 Then
                    If araaci > 127 Then
                        Travers_Negatif_aciklik_miktari = 50
                    ElseIf araaci > 105 Then
                        Travers_Negatif_aciklik_miktari = 60
                    Else
                        Travers_Negatif_aciklik_miktari = 60
                    End If
                Else
                    If araaci > 129 Then
                        Travers_Negatif_aciklik_miktari = 60
                    ElseIf araaci > 112 Then
                        Travers_Negatif_aciklik_miktari = 70
                    ElseIf araaci > 100 Then
                        Travers_Negatif_aciklik_miktari = 70
                    Else
                        Travers_Negatif_aciklik_miktari = 80
                    End If
                End If
                ' Doubling happens before the sign check, so a negative count ends up doubled and
                ' positive on the short form below.
                If araaci < 120 Then
                    traversadedi = traversadedi * 2
                    traversadediAster = traversadediAster * 2
                End If

                ' Raised to classplanlama.MinAgDemirTraversNihayetBoyu when below it, rounded by
                ' CInt.
                If Travers_Negatif_aciklik_miktari < classplanlama.MinAgDemirTraversNihayetBoyu Then
                    Travers_Negatif_aciklik_miktari = CInt(classplanlama.MinAgDemirTraversNihayetBoyu)
                End If

                ' Short form for a negative count: only the main line is written, and
                ' traversadediAster is ignored.
                If traversadedi < 0 Then
                    traversadedi = traversadedi * -1

                    If tip = UiStrings.JJ() Then
                        Get_AG_Travers_Durdurucu = UiStrings.Bko() & traversadedi & UiStrings.Bkq() & Travers_Negatif_aciklik_miktari & UiStrings.GK()

                    Else
                        Get_AG_Travers_Durdurucu = UiStrings.Bko() & traversadedi & UiStrings.BkR() & Travers_Negatif_aciklik_miktari & UiStrings.GK()
                    End If


                Else
                    ' Five listed direktasimatip values take the adjustment layout; any other
                    ' value takes the plain Bkq/BkR layout.
                    Select Case direk_fonksiyonu

                        Case direktasimatip.x_travers_gergi_alttan_alinis_aralik, direktasimatip.x_travers_gergi_normal_kullanim, direktasimatip.x_travers_gergi_ustten_alinis_aralik, direktasimatip.pano_travers_gergi_normal_kullanim, direktasimatip.pano_travers_gergi_ustten_alinis_aralik
                            ' Both fragments keep UiStrings.Bx() at araaci 120 or more. Below
                            ' that, the first is aWO for JJ or BkT for jK, and the second is HM.
                            Dim birinciAdjustmentPerchAG As String = UiStrings.Bx()
                            Dim ikinciAdjustmentPerchAG As String = UiStrings.Bx()
                            If araaci < 120 Then
                                birinciAdjustmentPerchAG = UiStrings.aWO()
                                If tip <> UiStrings.JJ() Then
                                    birinciAdjustmentPerchAG = UiStrings.BkT()
                                End If
                                ikinciAdjustmentPerchAG = UiStrings.HM()
                            End If
                            ' Both tips produce the same layout; only the first adjustment
                            ' fragment differs.
                            If tip = UiStrings.JJ() Then
                                Get_AG_Travers_Durdurucu = UiStrings.Bko() & traversadedi & UiStrings.GA() & birinciAdjustmentPerchAG & UiStrings.Bkt() & Travers_Negatif_aciklik_miktari & ikinciAdjustmentPerchAG & UiStrings.GK()
                                If traversadediAster <> 0 Then
                                    Get_AG_Travers_Durdurucu = Get_AG_Travers_Durdurucu & UiStrings.Bkr() & traversadediAster & UiStrings.GA() & birinciAdjustmentPerchAG & UiStrings.Bkt() & Travers_Negatif_aciklik_miktari & ikinciAdjustmentPerchAG & UiStrings.GK()
                                End If
                            Else
                                Get_AG_Travers_Durdurucu = UiStrings.Bko() & traversadedi & UiStrings.GA() & birinciAdjustmentPerchAG & UiStrings.Bkt() & Travers_Negatif_aciklik_miktari & ikinciAdjustmentPerchAG & UiStrings.GK()
                                If traversadediAster <> 0 Then
                                    Get_AG_Travers_Durdurucu = Get_AG_Travers_Durdurucu & UiStrings.Bkr() & traversadediAster & UiStrings.GA() & birinciAdjustmentPerchAG & UiStrings.Bkt() & Travers_Negatif_aciklik_miktari & ikinciAdjustmentPerchAG & UiStrings.GK()
                                End If
                            End If

                        ' Plain layout: Bkq for JJ, BkR for jK, GK closing each line, and a second
                        ' Bkr line when traversadediAster is non-zero.
                        Case Else

                            If tip = UiStrings.JJ() Then
                                Get_AG_Travers_Durdurucu = UiStrings.Bko() & traversadedi & UiStrings.Bkq() & Travers_Negatif_aciklik_miktari & UiStrings.GK()
                                If traversadediAster <> 0 Then
                                    Get_AG_Travers_Durdurucu = Get_AG_Travers_Durdurucu & UiStrings.Bkr() & traversadediAster & UiStrings.Bkq() & Travers_Negatif_aciklik_miktari & UiStrings.GK()
                                End If
                            Else
                                Get_AG_Travers_Durdurucu = UiStrings.Bko() & traversadedi & UiStrings.BkR() & Travers_Negatif_aciklik_miktari & UiStrings.GK()
                                If traversadediAster <> 0 Then
                                    Get_AG_Travers_Durdurucu = Get_AG_Travers_Durdurucu & UiStrings.Bkr() & traversadediAster & UiStrings.BkR() & Travers_Negatif_aciklik_miktari & UiStrings.GK()
                                End If
                            End If

                    End Select

                End If

        End Select
    End Function

    ''' <summary>
    ''' Builds the result from genel, tip, direk_fonksiyonu, bolge, direk_aciklik and araaci; every
    ''' non-potans line carries a fixed count of 1 after Bkr. Nothing beyond the initial value is
    ''' produced unless genel equals UiStrings.gi(), and only direktasimatip.askı and çapa are
    ''' handled, so other values of direk_fonksiyonu return the initial value.
    ''' </summary>
    Public Shared Function Get_OG_Travers_tasiyici(ByVal genel As String, ByVal tip As String, ByVal potansvar As Boolean, ByVal konsolvarog As Boolean, ByVal direk_fonksiyonu As ObjLib.direktasimatip, ByVal og_iletken_kucuk_pigeon As Boolean, ByVal bolge As Integer, ByVal potans_L3 As Integer, ByVal direk_aciklik As Double, araaci As Double) As String
        ' Initial result, returned as is for an unmatched tip, a different genel, or an unhandled
        ' direk_fonksiyonu or bolge.
        Get_OG_Travers_tasiyici = UiStrings.Bx()
        Select Case tip
            Case UiStrings.gk()
                ' This check reads UiStrings.gi(), a different member from the UiStrings.gI() read
                ' by the two AG functions.
                If genel = UiStrings.gi() Then
                    ' Without potansvar the text depends on direk_fonksiyonu; with it,
                    ' getPotansTravers text is appended instead.
                    If Not potansvar Then
                        Select Case direk_fonksiyonu
                            Case direktasimatip.askı
                                ' The floor check here splits on '/' rather than '-'. The second
                                ' part of aVd, and of Bz below, is compared as an integer with
                                ' that of classplanlama.TraversOgMinTasiyici, and the floor string
                                ' replaces a smaller value. A string without '/' throws.
                                Dim tasiyicidemirtasiyiciUzunlugu As String = UiStrings.aVd()
                                Dim Tasidemirtasiyiciuzunlugu() = classplanlama.TraversOgMinTasiyici.Split("/")
                                Dim tasidemirtasiyicisayi As Integer = CInt(Tasidemirtasiyiciuzunlugu(1))

                                If CInt(tasiyicidemirtasiyiciUzunlugu.Split("/")(1)) < tasidemirtasiyicisayi Then
                                    tasiyicidemirtasiyiciUzunlugu = classplanlama.TraversOgMinTasiyici
                                End If

                                ' Same floor check for the 240 length, used for longer spans.
                                Dim tasiyicidemirtasiyici240Uzunlugu As String = UiStrings.Bz()
                                Dim Tasi240demirtasiyiciuzunlugu() = classplanlama.TraversOgMinTasiyici.Split("/")
                                Dim Tasi240demirtasiyicisayi As Integer = CInt(Tasi240demirtasiyiciuzunlugu(1))

                                If CInt(tasiyicidemirtasiyici240Uzunlugu.Split("/")(1)) < Tasi240demirtasiyicisayi Then
                                    tasiyicidemirtasiyici240Uzunlugu = classplanlama.TraversOgMinTasiyici
                                End If

                                If Not potansvar Then
                                    ' Regions 1, 4 and 5 always take the first length. Regions 2
                                    ' and 3 switch to the 240 string at a direk_aciklik of 50 or
                                    ' more. Any other bolge leaves the result unchanged.
                                    Select Case bolge
                                        Case 1
                                            Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasiyicidemirtasiyiciUzunlugu
                                        Case 2, 3
                                            If direk_aciklik < 50 Then
                                                Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasiyicidemirtasiyiciUzunlugu
                                            Else
                                                Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasiyicidemirtasiyici240Uzunlugu
                                            End If
                                        Case 4, 5

                                            Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasiyicidemirtasiyiciUzunlugu

                                    End Select
                                ElseIf genel = UiStrings.gi() Then
                                    Get_OG_Travers_tasiyici = getPotansTravers(genel, tip, potans_L3, bolge, direk_fonksiyonu, og_iletken_kucuk_pigeon)
                                End If
                            ' For çapa the same two floored lengths are computed, then
                            ' og_iletken_kucuk_pigeon decides whether they are used.
                            Case direktasimatip.çapa

                                Dim tasiyicidemirtasiyiciUzunlugu As String = UiStrings.aVd()
                                Dim Tasidemirtasiyiciuzunlugu() = classplanlama.TraversOgMinTasiyici.Split("/")
                                Dim tasidemirtasiyicisayi As Integer = CInt(Tasidemirtasiyiciuzunlugu(1))

                                If CInt(tasiyicidemirtasiyiciUzunlugu.Split("/")(1)) < tasidemirtasiyicisayi Then
                                    tasiyicidemirtasiyiciUzunlugu = classplanlama.TraversOgMinTasiyici
                                End If

                                Dim tasiyicidemirtasiyici240Uzunlugu As String = UiStrings.Bz()
                                Dim Tasi240demirtasiyiciuzunlugu() = classplanlama.TraversOgMinTasiyici.Split("/")
                                Dim Tasi240demirtasiyicisayi As Integer = CInt(Tasi240demirtasiyiciuzunlugu(1))

                                If CInt(tasiyicidemirtasiyici240Uzunlugu.Split("/")(1)) < Tasi240demirtasiyicisayi Then
                                    tasiyicidemirtasiyici240Uzunlugu = classplanlama.TraversOgMinTasiyici
                                End If
                                ' With the flag set, one of the two floored lengths is written.
                                ' Without it, the fixed BkU/Bku fragments are written, though the
                                ' length lookups above have still run.
                                If og_iletken_kucuk_pigeon Then
                                    Select Case bolge
                                        ' Regions 1 to 3 switch on span: under 50 takes the first
                                        ' length and 50 or more the 240 string. For example,
                                        ' direk_aciklik 50 takes the 240 string.
                                        Case 1, 2, 3
                                            If direk_aciklik < 50 Then
                                                Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasiyicidemirtasiyiciUzunlugu
                                            Else
                                                Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasiyicidemirtasiyici240Uzunlugu
                                            End If
                                        Case 4, 5 '' arazi orta veya zor şartlar

                                            ' Regions 4 and 5 switch on araaci instead. 152 or
                                            ' more gives the first length, and anything lower
                                            ' gives the 240 string, so 130 and 100 both take it.
                                            If araaci >= 152 Then
                                                Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasiyicidemirtasiyiciUzunlugu
                                            ElseIf araaci >= 122 Then
                                                Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasiyicidemirtasiyici240Uzunlugu
                                            Else
                                                Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasiyicidemirtasiyici240Uzunlugu
                                            End If
                                    End Select
                                Else
                                    ' Without the flag, the same thresholds pick BkU where the
                                    ' first length would be used and Bku where the 240 string
                                    ' would be. A bolge outside 1 to 5 adds nothing.
                                    Select Case bolge
                                        Case 1, 2, 3
                                            If direk_aciklik < 50 Then
                                                Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.BkU()
                                            Else
                                                Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.Bku()
                                            End If
                                        Case 4, 5 '' arazi orta veya zor şartlar

                                            If araaci >= 152 Then
                                                Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.BkU()
                                            ElseIf araaci >= 122 Then
                                                Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.Bku()
                                            Else
                                                Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.Bku()
                                            End If
                                    End Select
                                End If

                        End Select

                    Else
                        ' With potansvar the getPotansTravers text is appended to the initial
                        ' value; no length lookup runs.
                        Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & getPotansTravers(genel, tip, potans_L3, bolge, direk_fonksiyonu, og_iletken_kucuk_pigeon)
                    End If
                End If
            ' For these tips no lengths or floors are read. The tail fragment is BkV, JP or Bkv,
            ' chosen by bolge and span and preceded by tasMs.
            Case UiStrings.JJ(), UiStrings.jK()
                If genel = UiStrings.gi() Then
                    If Not potansvar Then
                        ' tasMs is BjT for jK and keeps the initial value for JJ, so it is the
                        ' only part that differs between the two tips.
                        Dim tasMs As String = UiStrings.Bx()
                        If tip = UiStrings.jK() Then
                            tasMs = UiStrings.BjT()
                        End If
                        Select Case direk_fonksiyonu
                            Case direktasimatip.askı
                                ' For askı: region 1 gives BkV under a span of 50 and JP
                                ' otherwise; regions 2 and 3 give JP under 50 and Bkv otherwise;
                                ' regions 4 and 5 always give Bkv.
                                Select Case bolge
                                    Case 1
                                        If direk_aciklik < 50 Then
                                            Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasMs & UiStrings.BkV
                                        Else
                                            Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasMs & UiStrings.JP
                                        End If
                                    Case 2, 3
                                        If direk_aciklik < 50 Then
                                            Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasMs & UiStrings.JP
                                        Else
                                            Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasMs & UiStrings.Bkv
                                        End If
                                    Case 4, 5
                                        Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasMs & UiStrings.Bkv
                                End Select
                            ' For çapa the mapping is the same as for askı, with regions 2 and 3
                            ' written as separate cases. Any other bolge leaves the result
                            ' unchanged.
                            Case direktasimatip.çapa
                                ' For example, bolge 3 with direk_aciklik 60 appends Bkr, 1, GA,
                                ' tasMs and Bkv.
                                Select Case bolge
                                    Case 1
                                        If direk_aciklik < 50 Then
                                            Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasMs & UiStrings.BkV
                                        Else
                                            Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasMs & UiStrings.JP
                                        End If
                                    Case 2
                                        If direk_aciklik < 50 Then
                                            Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasMs & UiStrings.JP
                                        Else
                                            Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasMs & UiStrings.Bkv
                                        End If
                                    Case 3
                                        If direk_aciklik < 50 Then
                                            Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasMs & UiStrings.JP
                                        Else
                                            Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasMs & UiStrings.Bkv
                                        End If
                                    Case 4, 5
                                        Get_OG_Travers_tasiyici = Get_OG_Travers_tasiyici & UiStrings.Bkr() & 1 & UiStrings.GA() & tasMs & UiStrings.Bkv
                                End Select
                        End Select
                    Else
                        ' Unlike the gk path, the potans text replaces the result rather than
                        ' being appended to the initial value.
                        Get_OG_Travers_tasiyici = getPotansTravers(genel, tip, potans_L3, bolge, direk_fonksiyonu, og_iletken_kucuk_pigeon)
                    End If
                End If
        End Select

    End Function

End Class
End Namespace
