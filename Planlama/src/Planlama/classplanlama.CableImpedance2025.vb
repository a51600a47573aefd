' Turns a "|"-separated cable descriptor into a kablotipleri record of resistance, reactance,
' capacitance and current ratings. If the second field contains one of nine tokens,
' GetDirenc_r_x_c_2025 computes the values itself from a built-in conductor table and the phase
' spacing. Otherwise it looks the cable up in one of three shared catalogs (Kablolar_katalog_aer,
' _og or _ag), retrying with rewritten keys until one matches or it returns Nothing. Entries from
' the aer and ag catalogs whose Enduktans.X is zero get it filled by get_enduktans_kablo, which
' derives reactance per km from conductor size.
Imports ObjLib
Imports System.Math

Namespace Planlama
Partial Public Class classplanlama


    ''' <summary>
    ''' Precondition: kesit must hold at least two "|"-separated fields, since kablo(1) is read
    ''' unguarded. The Uzunluk_Meter, Aluminyum, spacing and layout arguments are used only on the
    ''' computed path; catalog hits return stored values.
    ''' </summary>
    Public Shared Function GetDirenc_r_x_c_2025(ByVal kesit As String, ByVal Uzunluk_Meter As Double, ByVal Aluminyum As Boolean, ByVal iletkenlerArasiMesafe As Double, ByVal YatayTertip As Boolean) As kablotipleri
        Dim kablo() As String


        kablo = kesit.Split("|")

        ' Tokens are tested in this order, so if kablo(1) contains several of them the earliest
        ' wins. Whichever matches becomes kesit, so the Select Case further down always finds a
        ' case.
        If kablo(1).Contains(Localization.UiStrings.hG) Then
            kesit = Localization.UiStrings.hG
        ElseIf kablo(1).Contains(Localization.UiStrings.lf) Then
            kesit = Localization.UiStrings.lf
        ElseIf kablo(1).Contains(Localization.UiStrings.hf) Then
            kesit = Localization.UiStrings.hf

        ElseIf kablo(1).Contains(Localization.UiStrings.hF) Then
            kesit = Localization.UiStrings.hF

        ElseIf kablo(1).Contains(Localization.UiStrings.hc) Then
            kesit = Localization.UiStrings.hc

        ElseIf kablo(1).Contains(Localization.UiStrings.hD) Then
            kesit = Localization.UiStrings.hD
        ElseIf kablo(1).Contains(Localization.UiStrings.hd) Then
            kesit = Localization.UiStrings.hd
        ElseIf kablo(1).Contains(Localization.UiStrings.hE) Then
            kesit = Localization.UiStrings.hE
        ElseIf kablo(1).Contains(Localization.UiStrings.he) Then
            kesit = Localization.UiStrings.he

            'OG veya AG
        Else
            Dim kablotip As String = kablo(0)

            If kablotip.Contains(Localization.UiStrings.lo) Then
                ' The type needs at least three "."-separated parts here. The third is rounded
                ' down to whole hundreds, e.g. "250" becomes 200, and the parts are rejoined with
                ' FB.
                Dim tesisattip As String = kablotip.Split(".")(2)
                Dim int As Integer = Math.Floor(tesisattip / 100) * 100
                kablotip = kablotip.Split(".")(0) & Localization.UiStrings.FB & kablotip.Split(".")(1) & Localization.UiStrings.FB & int
            End If

            If kablotip = Localization.UiStrings.lP Then
                ' Only the text before the first "m" of kablo(1) is kept. It then has its
                ' separators rewritten, is upper-cased and gets lI appended to form the aer
                ' catalog key.
                kesit = kablo(1).Split("m")(0).Replace(Localization.UiStrings.FD, Localization.UiStrings.lH).Replace(Localization.UiStrings.lh, Localization.UiStrings.Bx).Replace(Localization.UiStrings.bz, Localization.UiStrings.Bx).ToUpper & Localization.UiStrings.lI


                For Each parca In classplanlama.Kablolar_katalog_aer
                    If parca.Key = kesit Then
                        Dim ab As kablotipleri
                        ab = parca.Value
                        If ab.Enduktans.X = 0 Then
                            ab.Enduktans = get_enduktans_kablo(ab, 3, 1000)
                        End If
                        Return ab
                    End If
                Next


                ' Fallback: if the exact key missed, swap li for lJ and search again. The next
                ' block then swaps lJ for lj. When all three tries miss, Nothing is returned.
                If kesit.Contains(Localization.UiStrings.li) = True Then
                    kesit = kesit.Replace(Localization.UiStrings.li, Localization.UiStrings.lJ)

                    For Each parca In classplanlama.Kablolar_katalog_aer
                        If parca.Key = kesit Then
                            Dim ab As kablotipleri
                            ab = parca.Value
                            If ab.Enduktans.X = 0 Then
                                ab.Enduktans = get_enduktans_kablo(ab, 3, 1000)
                            End If
                            Return ab
                        End If
                    Next
                End If

                If kesit.Contains(Localization.UiStrings.lJ) = True Then
                    kesit = kesit.Replace(Localization.UiStrings.lJ, Localization.UiStrings.lj)

                    For Each parca In classplanlama.Kablolar_katalog_aer
                        If parca.Key = kesit Then
                            Dim ab As kablotipleri
                            ab = parca.Value
                            If ab.Enduktans.X = 0 Then
                                ab.Enduktans = get_enduktans_kablo(ab, 3, 1000)
                            End If
                            Return ab
                        End If
                    Next
                End If

                Return Nothing
            End If

            ' The voltage class defaults to gI. A sixth descriptor field overrides it, and a type
            ' containing lp forces gi; that check comes last, so it beats the sixth field.
            Dim KA_GERILIM As String = Localization.UiStrings.gI
            Dim KA_TESIS_TIP As String = kablo(0)


            ' Types equal to lL have no catalog entry, so the function returns Nothing before any
            ' key is built.
            If KA_TESIS_TIP = Localization.UiStrings.lL Then
                Return Nothing
            End If


            If kablo.Count > 5 Then
                KA_GERILIM = kablo(5)
            End If
            If kablo(0).Contains(Localization.UiStrings.lp) Then
                KA_GERILIM = Localization.UiStrings.gi
            End If


            kesit = get_Kesit_poz_bilgi(KA_GERILIM, kablo(0), kablo(1), Nothing, 0)

            ' For the gi and gj voltage classes, only the og catalog is searched. Its entries are
            ' returned as stored, without the inductance fill used for the other catalogs.
            If KA_GERILIM = Localization.UiStrings.gi Or KA_GERILIM = Localization.UiStrings.gj Then
                For Each parca In classplanlama.Kablolar_katalog_og

                    If parca.Key = kesit Then
                        Return parca.Value
                    End If
                Next

                ' This match compares only the part before "/" on both sides, so suffixes after
                ' the slash are ignored.
                If kesit.Contains(Localization.UiStrings.FD) Then
                    kesit = kesit.Split("/")(0)
                    For Each parca In classplanlama.Kablolar_katalog_og
                        If parca.Key.Split("/")(0) = kesit Then
                            Return parca.Value
                        End If
                    Next
                End If
                ' The key needs at least three "_"-separated fields. Fields 1 and 2 are rebuilt
                ' around lM and cy.
                If kesit.Contains(Localization.UiStrings.ll) Then
                    kesit = Localization.UiStrings.lM + kesit.Split("_")(1) + Localization.UiStrings.cy + kesit.Split("_")(2)
                    For Each parca In classplanlama.Kablolar_katalog_og
                        If parca.Key = kesit Then
                            Return parca.Value
                        End If
                    Next
                End If

                ' These three replacements change kesit in place, so each retry works on the
                ' result of the previous one rather than on the original key.
                kesit = kesit.Replace(Localization.UiStrings.lm, Localization.UiStrings.lN)
                For Each parca In classplanlama.Kablolar_katalog_og
                    If parca.Key = kesit Then
                        Return parca.Value
                    End If
                Next

                kesit = kesit.Replace(Localization.UiStrings.lN, Localization.UiStrings.ln)
                For Each parca In classplanlama.Kablolar_katalog_og
                    If parca.Key = kesit Then
                        Return parca.Value
                    End If
                Next

                kesit = kesit.Replace(Localization.UiStrings.lm, Localization.UiStrings.ln)
                For Each parca In classplanlama.Kablolar_katalog_og
                    If parca.Key = kesit Then
                        Return parca.Value
                    End If
                Next

                Return Nothing
            End If


            ' id counts the rewrite rounds for the ag catalog. Each pass from label 3 runs four
            ' searches, then applies the next substitution (lm→lN, lN→lO, lO→ln) and jumps back.
            ' After the third round id is 3, and control falls through to Return Nothing.
            Dim id As Integer = 0
            If KA_GERILIM <> Localization.UiStrings.gi And KA_GERILIM <> Localization.UiStrings.gj Then


3:


                For Each parca In classplanlama.Kablolar_katalog_ag
                    If parca.Key = kesit Then
                        Dim ab As kablotipleri
                        ab = parca.Value
                        If ab.Enduktans.X = 0 Then
                            ab.Enduktans = get_enduktans_kablo(ab, 3, 1000)
                        End If
                        Return ab
                    End If
                Next

                For Each parca In classplanlama.Kablolar_katalog_ag
                    ' Second try: catalog keys with FD replaced by HT. Third and fourth tries
                    ' compare against the part of kesit before "/" and before "+".
                    If parca.Key.Replace(Localization.UiStrings.FD, Localization.UiStrings.HT) = kesit Then
                        Dim ab As kablotipleri
                        ab = parca.Value
                        If ab.Enduktans.X = 0 Then
                            ab.Enduktans = get_enduktans_kablo(ab, 3, 1000)
                        End If
                        Return ab
                    End If
                Next

                For Each parca In classplanlama.Kablolar_katalog_ag
                    If parca.Key = kesit.Split("/")(0) Then
                        Dim ab As kablotipleri
                        ab = parca.Value
                        If ab.Enduktans.X = 0 Then
                            ab.Enduktans = get_enduktans_kablo(ab, 3, 1000)
                        End If
                        Return ab
                    End If
                Next

                For Each parca In classplanlama.Kablolar_katalog_ag
                    If parca.Key = kesit.Split("+")(0) Then
                        Dim ab As kablotipleri
                        ab = parca.Value
                        If ab.Enduktans.X = 0 Then
                            ab.Enduktans = get_enduktans_kablo(ab, 3, 1000)
                        End If
                        Return ab
                    End If
                Next

                If id = 0 Then
                    kesit = kesit.Replace(Localization.UiStrings.lm, Localization.UiStrings.lN)
                    id = id + 1
                    GoTo 3
                End If

                If id = 1 Then
                    kesit = kesit.Replace(Localization.UiStrings.lN, Localization.UiStrings.lO)
                    id = id + 1
                    GoTo 3
                End If

                If id = 2 Then
                    kesit = kesit.Replace(Localization.UiStrings.lO, Localization.UiStrings.ln)
                    id = id + 1
                    GoTo 3
                End If
            End If
            Return Nothing
        End If

        Dim KesitAlan, AkimHava1, AkimHava2, AkimHava3, DisCap As Double
        Dim Cap As Double = 0
        Dim GMR As Double = 0
        Dim iletkenlik As Double
        ' Conductivity in m/(Ω·mm²): 35 for aluminium, 56 otherwise. It feeds the resistance only;
        ' the table values below do not depend on it.
        If Aluminyum Then
            iletkenlik = 35
        Else
            iletkenlik = 56
        End If

        ' Each row gives cross-section area (mm²), conductor diameter, GMR (mm), three air current
        ' ratings, and the outer diameter stored in D.
        Select Case kesit
            Case Localization.UiStrings.hG
                KesitAlan = 67.14
                Cap = 10.5
                GMR = 2.1028
                AkimHava1 = 225
                AkimHava2 = 260
                AkimHava3 = 300
                DisCap = 10.51
            Case Localization.UiStrings.lf
                KesitAlan = 53.48
                Cap = 9.36
                GMR = 1.8745
                AkimHava1 = 193
                AkimHava2 = 230
                AkimHava3 = 270
                DisCap = 9.36
            Case Localization.UiStrings.hf
                KesitAlan = 42.49
                Cap = 8.34
                GMR = 1.3218
                AkimHava1 = 165
                AkimHava2 = 200
                AkimHava3 = 230
                DisCap = 8.83
            Case Localization.UiStrings.hF
                KesitAlan = 21.14
                Cap = 5.88
                GMR = 1.177
                AkimHava1 = 110
                AkimHava2 = 140
                AkimHava3 = 150
                DisCap = 5.88
            Case Localization.UiStrings.hc
                KesitAlan = 26.69
                Cap = 7.14
                GMR = 1.5386
                AkimHava1 = 120
                AkimHava2 = 160
                AkimHava3 = 180
                DisCap = 7.14
            Case Localization.UiStrings.hD
                KesitAlan = 53.52
                Cap = 10.11
                GMR = 2.1786
                AkimHava1 = 195
                AkimHava2 = 230
                AkimHava3 = 280
                DisCap = 10.11
            Case Localization.UiStrings.hd
                KesitAlan = 85.12
                Cap = 12.75
                GMR = 2.7476
                AkimHava1 = 275
                AkimHava2 = 300
                AkimHava3 = 360
                DisCap = 12.75
            Case Localization.UiStrings.hE
                KesitAlan = 134.87
                Cap = 16.28
                GMR = 6.6068
                AkimHava1 = 345
                AkimHava2 = 460
                AkimHava3 = 510
                DisCap = 16.28
            Case Localization.UiStrings.he
                KesitAlan = 241.65
                Cap = 21.77
                GMR = 8.846
                AkimHava1 = 540
                AkimHava2 = 670
                AkimHava3 = 740
                DisCap = 21.8
        End Select

        ' R = L/(κ·A). Example: 1000 m at κ 56 and 53.48 mm² gives 1000/2994.88 ≈ 0.334 Ω. At κ 35
        ' it gives about 0.534 Ω.
        Dim Direnc As Double = Uzunluk_Meter / (iletkenlik * KesitAlan)
        ' A spacing of zero is replaced by 20 so that the logarithms below never see a zero GMD.
        If iletkenlerArasiMesafe = 0 Then
            iletkenlerArasiMesafe = 20
        End If
        Dim mesafe As Double = iletkenlerArasiMesafe
        Dim GMD As Double = 0
        ' GMR is divided by 1000 and GMD by 100, so the ratio GMD/GMR is unit-free only if spacing
        ' is given in units 10 times larger than GMR's (e.g. cm against mm).
        GMR /= 1000
        ' In a horizontal layout the outer pair sits at twice the spacing. At spacing 20 this
        ' gives GMD = ∛(20·20·40)/100 ≈ 0.252. With equal spacing, GMD is simply 20/100 = 0.2.
        If YatayTertip Then
            Dim D12 As Double = mesafe
            Dim D23 As Double = mesafe
            Dim D13 As Double = 2 * mesafe
            GMD = Pow(D12 * D23 * D13, 1 / 3)
            GMD /= 100
        Else
            Dim D12 As Double = mesafe
            Dim D23 As Double = mesafe
            Dim D13 As Double = mesafe
            GMD = Pow(D12 * D23 * D13, 1 / 3)
            GMD /= 100
        End If
        Dim Freq As Integer = 50
        ' Inductance per km is 4.6e-4·log10(GMD/GMR). For hG horizontal at 20:
        ' log10(0.252/0.0021028) ≈ 2.079, giving 9.56e-4. Multiplied by 2π·50 and 1 km, the
        ' reactance is about 0.300 Ω.
        Dim D_dep As Double = 4.6 * Log10(GMD / GMR) * 0.0001
        Dim Reaktans As Double = 0.001 * Uzunluk_Meter * 2 * PI * Freq * D_dep
        Dim yaricap As Double = Cap / 1000 / 2
        ' The capacitance per km uses the conductor radius rather than GMR. For hG: r = 0.00525
        ' and log10(0.252/0.00525) ≈ 1.681, so 0.0242/1.681 ≈ 0.0144 per km.
        Dim KapasiteHesap As Double = 0.0242 / Log10(GMD / yaricap)
        Dim KapasitansDeger As Double = 0.001 * Uzunluk_Meter * KapasiteHesap

        ' Only the listed fields are filled; all other members of sonuc keep their defaults.
        Dim sonuc As New kablotipleri
        sonuc.Kesit = KesitAlan
        sonuc.CuAl = 1
        sonuc.Direnc20_derece = Direnc
        sonuc.Enduktans.X = Reaktans
        sonuc.Kapasitans.X = KapasitansDeger
        sonuc.AkimTasimaHava.X = AkimHava1
        sonuc.AkimTasimaHava.Y = AkimHava2
        sonuc.AkimTasimaHava.Z = AkimHava3
        sonuc.D = DisCap
        Return sonuc
    End Function
    ''' <summary>
    ''' Returns reactance per km in X, with Y and Z zero. The result depends only on kablo.Kesit and
    ''' kablo.FazSayisi.
    ''' </summary>
    Public Shared Function get_enduktans_kablo(kablo As kablotipleri, fazsayisi As Integer, meter As Double) As Vector

        Dim d As Double = kablo.Kesit
        Dim S As Double = 1.1684
        ' The default diameter is 1.1684·√area, e.g. 150 mm² gives about 14.31. Exact Double
        ' matches in the table below override it for the listed sizes.
        Dim crt As Double = Sqrt(kablo.Kesit)
        Dim userdia As Double = crt * S
        Select Case d
            Case 16
                userdia = 5.9
            Case 25
                userdia = 6.9
            Case 35
                userdia = 8.1
            Case 50
                userdia = 9.6
            Case 70
                userdia = 11.4
            Case 95
                userdia = 12.8
            Case 120
                userdia = 19.2
        End Select
        Dim cu_al As Integer = kablo.CuAl
        Dim r1 As Double = userdia / 2
        ' GMR is taken as 0.726 of the radius. The spacing r2 equals one diameter, as for touching
        ' conductors. For single-phase cables it is fixed at 500.
        Dim GMR_Correction As Double = 0.726 * r1
        Dim r2 As Double = userdia
        If kablo.FazSayisi = 1 Then
            r2 = 500
            GMR_Correction = 0.726 * r1
        End If
        Dim Freq As Integer = 50
        ' Example for 50 mm²: r1 = 4.8, GMR ≈ 3.485, ratio 9.6/3.485 ≈ 2.755 and log10 ≈ 0.440.
        ' D_dep is then ≈ 2.02e-4, and the reactance is ≈ 0.0636 Ω/km. The single-phase ratio
        ' 500/3.485 gives ≈ 0.312.
        Dim D_dep As Double = 4.6 * Math.Log10(r2 / GMR_Correction) * 0.0001
        ' The factors 0.001 and 1000 cancel, so the value is ω times the per-km inductance.
        Dim enduktansSI As Double = 0.001 * 2 * PI * Freq * D_dep * 1000
        Return New Vector(enduktansSI, 0, 0)

    End Function


End Class

End Namespace
