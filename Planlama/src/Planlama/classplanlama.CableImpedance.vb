' Works out the electrical data of a cable or overhead conductor from a "|"-separated description.
' It also has two small helpers for the planning screens: one opens the quantity form as a modal
' dialog, and one returns a localized label for a switching device. GetDirenc_r_x_c first checks
' whether the description names one of nine bare conductors; for those it computes resistance,
' reactance and capacitance from a built-in geometry table. Every other description is looked up
' in the aerial, low-voltage or medium-voltage catalogs, and the key is rewritten step by step
' until a match is found. A catalog entry from the aerial or low-voltage catalog whose inductance
' is zero is filled in through get_enduktans_kablo before it is returned, and a lookup that fails
' returns Nothing, so callers must test the result.
Imports System.Math
Imports SharpKml.Base
Imports SharpKml.Dom
Imports SharpKml.Engine
Imports Tao.OpenGl
Imports ObjLib

Namespace Planlama
Partial Public Class classplanlama

    ''' <summary>
    ''' The Using block disposes the form once its modal dialog closes, so each call builds and
    ''' shows a fresh instance.
    ''' </summary>
    Public Shared Sub enhMetrajFormShow()
        Using enhMetraj As New PlanlamaMetraj
            enhMetraj.ShowDialog()
        End Using
    End Sub
    ''' <summary>
    ''' The device type selects the label, and the group text only decides between the main variant
    ''' and the other variant. Yuk_ayirici and any type that is not listed keep the default label.
    ''' </summary>
    Public Shared Function GetFonksiyonString(ByVal fonksiyon As direktasimatip, ByVal genel As String) As String
        Dim fonksiyonString As String = Localization.UiStrings.FonksiyonVarsayilan()
        Select Case fonksiyon
            Case direktasimatip.ayirici
                ' For ayirici, a group that is neither the main group nor the other group falls
                ' back to the default label. The other device types treat every non-main group as
                ' the plain label.
                If genel = Localization.UiStrings.GrupAna() Then
                    fonksiyonString = Localization.UiStrings.AyiriciAnaMetin()
                ElseIf genel = Localization.UiStrings.GrupDiger() Then
                    fonksiyonString = Localization.UiStrings.AyiriciDigerMetin()
                Else
                    fonksiyonString = Localization.UiStrings.FonksiyonVarsayilan()
                End If
            Case direktasimatip.NH_Sigorta
                If genel = Localization.UiStrings.GrupAna() Then
                    fonksiyonString = Localization.UiStrings.NhSigortaAnaMetin()
                Else
                    fonksiyonString = Localization.UiStrings.NhSigortaMetin()
                End If
            Case direktasimatip.Sigorta_salteri
                If genel = Localization.UiStrings.GrupAna() Then
                    fonksiyonString = Localization.UiStrings.SigortaSalteriAnaMetin()
                Else
                    fonksiyonString = Localization.UiStrings.SigortaSalteriMetin()
                End If
            Case direktasimatip.Hat_salteri
                If genel = Localization.UiStrings.GrupAna() Then
                    fonksiyonString = Localization.UiStrings.HatSalteriAnaMetin()
                Else
                    fonksiyonString = Localization.UiStrings.HatSalteriMetin()
                End If
            Case direktasimatip.Kesici, direktasimatip.Sigortasiz_Kesici
                If genel = Localization.UiStrings.GrupAna() Then
                    fonksiyonString = Localization.UiStrings.KesiciAnaMetin()
                Else
                    fonksiyonString = Localization.UiStrings.KesiciMetin()
                End If
            Case direktasimatip.Seskumandali_Kesici
                If genel = Localization.UiStrings.GrupAna() Then
                    fonksiyonString = Localization.UiStrings.SesKumandaliAnaMetin()
                Else
                    fonksiyonString = Localization.UiStrings.SesKumandaliMetin()
                End If
            Case direktasimatip.Yuk_ayirici
                fonksiyonString = Localization.UiStrings.FonksiyonVarsayilan()
            Case direktasimatip.Pano
                fonksiyonString = Localization.UiStrings.PanoMetin()
            ' GES_Koruma reuses the label of an ayirici in the other group.
            Case direktasimatip.GES_Koruma
                fonksiyonString = Localization.UiStrings.AyiriciDigerMetin()
        End Select

        Return fonksiyonString
    End Function
    ''' <summary>
    ''' kesit must have at least two "|"-separated fields, or reading kesitler(1) throws. Length,
    ''' spacing and YatayTertip only affect the computed path for bare conductors. Catalog hits are
    ''' returned as stored, apart from the inductance fill.
    ''' </summary>
    Public Shared Function GetDirenc_r_x_c(ByVal kesit As String, ByVal Uzunluk_Meter As Double, ByVal Aluminyum As Boolean, ByVal iletkenlerArasiMesafe As Double, YatayTertip As Boolean) As kablotipleri

        Dim kablo As New kablotipleri
        Dim kesitler() As String = kesit.Split("|")
        ' The nine conductor names are tested with Contains, in this order, so the first name
        ' found in the second field wins. Only these branches fall through to the computation
        ' below. kesit is reset to the exact name, so the Select Case further down always matches
        ' one of its cases.
        If kesitler(1).Contains(Localization.UiStrings.Iletken67) Then
            kesit = Localization.UiStrings.Iletken67
        ElseIf kesitler(1).Contains(Localization.UiStrings.Iletken53A) Then
            kesit = Localization.UiStrings.Iletken53A
        ElseIf kesitler(1).Contains(Localization.UiStrings.Iletken42) Then
            kesit = Localization.UiStrings.Iletken42
        ElseIf kesitler(1).Contains(Localization.UiStrings.Iletken21) Then
            kesit = Localization.UiStrings.Iletken21
        ElseIf kesitler(1).Contains(Localization.UiStrings.Iletken26) Then
            kesit = Localization.UiStrings.Iletken26
        ElseIf kesitler(1).Contains(Localization.UiStrings.Iletken53B) Then
            kesit = Localization.UiStrings.Iletken53B
        ElseIf kesitler(1).Contains(Localization.UiStrings.Iletken85) Then
            kesit = Localization.UiStrings.Iletken85
        ElseIf kesitler(1).Contains(Localization.UiStrings.Iletken134) Then
            kesit = Localization.UiStrings.Iletken134
        ElseIf kesitler(1).Contains(Localization.UiStrings.Iletken241) Then
            kesit = Localization.UiStrings.Iletken241
        ElseIf kesitler(0).Contains(Localization.UiStrings.AerTipA) Or kesitler(0).Contains(Localization.UiStrings.AerTipB) Then
            ' The aerial key is the second field cut at its first "m", so any unit text starting
            ' with "m" is dropped. Its symbols are then normalized, it is uppercased, and a fixed
            ' suffix is added.
            Dim kesitMetre As String = kesitler(1).Split("m")(0).Replace(Localization.UiStrings.KesitSembolA, Localization.UiStrings.KesitSembolAYeni).Replace(Localization.UiStrings.KesitSembolB, Localization.UiStrings.KesitSembolYeni).Replace(Localization.UiStrings.KesitSembolC, Localization.UiStrings.KesitSembolYeni).ToUpper + Localization.UiStrings.AerAnahtarEki
            For Each element In Kablolar_katalog_aer
                If element.Key = kesitMetre Then
                    kablo = element.Value
                    ' A zero X component is treated as an inductance that has not been computed
                    ' yet.
                    If kablo.Enduktans.X = 0 Then
                        kablo.Enduktans = get_enduktans_kablo(kablo, 3, 1000)
                    End If
                    Return kablo
                End If
            Next
            ' The second and third scans retry with variant rewrites. When the variant text is
            ' absent, the key stays the same and the scan simply repeats.
            If kesitMetre.Contains(Localization.UiStrings.AerVaryant1) Then
                kesitMetre = kesitMetre.Replace(Localization.UiStrings.AerVaryant1, Localization.UiStrings.AerVaryant2)
            End If
            For Each element In Kablolar_katalog_aer
                If element.Key = kesitMetre Then
                    kablo = element.Value
                    If kablo.Enduktans.X = 0 Then
                        kablo.Enduktans = get_enduktans_kablo(kablo, 3, 1000)
                    End If
                    Return kablo
                End If
            Next

            If kesitMetre.Contains(Localization.UiStrings.AerVaryant2) Then
                kesitMetre = kesitMetre.Replace(Localization.UiStrings.AerVaryant2, Localization.UiStrings.AerVaryant3)
            End If
            For Each element In Kablolar_katalog_aer
                If element.Key = kesitMetre Then
                    kablo = element.Value
                    If kablo.Enduktans.X = 0 Then
                        kablo.Enduktans = get_enduktans_kablo(kablo, 3, 1000)
                    End If
                    Return kablo
                End If
            Next
            ' No aerial key matched after all three attempts.
            Return Nothing
        ElseIf kesitler(0).Contains(Localization.UiStrings.AgKabloTip) Then
            ' The low-voltage key is trimmed the same way but with only one symbol replacement,
            ' and catalog keys are compared with a fixed prefix in front of it.
            Dim kesitMetre As String = kesitler(1).Split("m")(0).Replace(Localization.UiStrings.KesitSembolC, Localization.UiStrings.KesitSembolYeni).ToUpper
            For Each element In Kablolar_katalog_ag
                If element.Key = Localization.UiStrings.AgAnahtarOnEki + kesitMetre Then
                    kablo = element.Value
                    If kablo.Enduktans.X = 0 Then
                        kablo.Enduktans = get_enduktans_kablo(kablo, 3, 1000)
                    End If
                    Return kablo
                End If
            Next
            Return Nothing
        Else
            Dim KabloClassGrubu As String = Localization.UiStrings.GrupVarsayilan
            ' A description marked as having no cable ends the lookup at once.
            If kesitler(0) = Localization.UiStrings.KabloYok Then
                Return Nothing
            End If
            ' A sixth field, when present, replaces the default group. A main-group marker in the
            ' first field then overrides both.
            If kesitler.Count > 5 Then
                KabloClassGrubu = kesitler(5)
            End If
            If kesitler(0).Contains(Localization.UiStrings.AnaGrupIsareti) Then
                KabloClassGrubu = Localization.UiStrings.GrupAna
            End If
            ' The key is always built for medium voltage, even when the low-voltage catalog is
            ' searched with it below.
            Dim Kablo_Poz_Bilgi As String = get_Kesit_poz_bilgi(KabloClassGrubu, kesitler(0), kesitler(1), gerilimtip.orta_gerilim, 0)
            If KabloClassGrubu = Localization.UiStrings.GrupAna Or KabloClassGrubu = Localization.UiStrings.GrupAnaAlternatif Then
                ' Medium-voltage entries are returned as stored, without the inductance fill that
                ' the other catalogs get.
                For Each element In Kablolar_katalog_og
                    If element.Key = Kablo_Poz_Bilgi Then
                        Return element.Value
                    End If
                Next
                ' The key is rebuilt from its second and third "_"-separated parts, so it needs at
                ' least three parts.
                If Kablo_Poz_Bilgi.Contains(Localization.UiStrings.PozIsaret) Then
                    Kablo_Poz_Bilgi = Localization.UiStrings.PozOnEki & Kablo_Poz_Bilgi.Split("_")(1) & Localization.UiStrings.PozAyirac & Kablo_Poz_Bilgi.Split("_")(2)
                    For Each element In Kablolar_katalog_og
                        If element.Key = Kablo_Poz_Bilgi Then
                            Return element.Value
                        End If
                    Next
                End If
                ' The rewrites build on each other: every Replace acts on the key as the previous
                ' step left it.
                Kablo_Poz_Bilgi = Kablo_Poz_Bilgi.Replace(Localization.UiStrings.PozVaryant1, Localization.UiStrings.PozVaryant2)
                For Each element In Kablolar_katalog_og
                    If element.Key = Kablo_Poz_Bilgi Then
                        Return element.Value
                    End If
                Next

                Kablo_Poz_Bilgi = Kablo_Poz_Bilgi.Replace(Localization.UiStrings.PozVaryant2, Localization.UiStrings.PozVaryant4)
                For Each element In Kablolar_katalog_og
                    If element.Key = Kablo_Poz_Bilgi Then
                        Return element.Value
                    End If
                Next

                Kablo_Poz_Bilgi = Kablo_Poz_Bilgi.Replace(Localization.UiStrings.PozVaryant1, Localization.UiStrings.PozVaryant4)
                For Each element In Kablolar_katalog_og
                    If element.Key = Kablo_Poz_Bilgi Then
                        Return element.Value
                    End If
                Next
                Return Nothing
            Else
                Dim sayac As Integer = 0
                ' Runs up to four passes: one on the original key and one after each of three
                ' rewrites. Each pass tries four matching rules before the key is rewritten.
                If KabloClassGrubu <> Localization.UiStrings.GrupAna And KabloClassGrubu <> Localization.UiStrings.GrupAnaAlternatif Then
                    Do
                        For Each element In Kablolar_katalog_ag
                            If element.Key = Kablo_Poz_Bilgi Then
                                kablo = element.Value
                                If kablo.Enduktans.X = 0 Then
                                    kablo.Enduktans = get_enduktans_kablo(kablo, 3, 1000)
                                End If
                                Return kablo
                            End If
                        Next

                        For Each element In Kablolar_katalog_ag
                            ' This rule normalizes the catalog key, not the searched key, so
                            ' catalog entries written with the other symbol still match.
                            If element.Key.Replace(Localization.UiStrings.KesitSembolA, Localization.UiStrings.KesitSembolAAlternatif).Equals(Kablo_Poz_Bilgi) Then
                                kablo = element.Value
                                If kablo.Enduktans.X = 0 Then
                                    kablo.Enduktans = get_enduktans_kablo(kablo, 3, 1000)
                                End If
                                Return kablo
                            End If
                        Next

                        For Each element In Kablolar_katalog_ag
                            'ornegin 4x120/70 mm2
                            If element.Key = Kablo_Poz_Bilgi.Split("/")(0) Then
                                kablo = element.Value
                                If kablo.Enduktans.X = 0 Then
                                    kablo.Enduktans = get_enduktans_kablo(kablo, 3, 1000)
                                End If
                                Return kablo
                            End If
                        Next

                        For Each element In Kablolar_katalog_ag
                            ' Same idea as the "/" rule, but cutting at the first "+".
                            If element.Key = Kablo_Poz_Bilgi.Split("+")(0) Then
                                kablo = element.Value
                                If kablo.Enduktans.X = 0 Then
                                    kablo.Enduktans = get_enduktans_kablo(kablo, 3, 1000)
                                End If
                                Return kablo
                            End If
                        Next

                        ' sayac counts the rewrites done so far. After the third rewrite one more
                        ' pass runs, then the loop exits and the method returns Nothing.
                        If sayac = 0 Then
                            Kablo_Poz_Bilgi = Kablo_Poz_Bilgi.Replace(Localization.UiStrings.PozVaryant1, Localization.UiStrings.PozVaryant2)
                            sayac += 1
                        ElseIf sayac = 1 Then
                            Kablo_Poz_Bilgi = Kablo_Poz_Bilgi.Replace(Localization.UiStrings.PozVaryant2, Localization.UiStrings.PozVaryant3)
                            sayac += 1
                        ElseIf sayac = 2 Then
                            Kablo_Poz_Bilgi = Kablo_Poz_Bilgi.Replace(Localization.UiStrings.PozVaryant3, Localization.UiStrings.PozVaryant4)
                            sayac += 1
                        Else
                            Exit Do
                        End If
                    Loop
                End If

            End If
            Return Nothing
        End If

        ' Reached only from the nine bare-conductor branches at the top.
        Dim kesitAlan, akimTasima1, akimTasima2, akimTasima3, disCap As Double
        Dim iletkenlik As Double
        Dim iletkenCap As Double = 0
        Dim gmr As Double = 0
        ' The conductivities are in m/(Ω·mm²), so length in metres divided by conductivity times
        ' area in mm² gives ohms.
        If Aluminyum Then
            iletkenlik = 35
        Else
            iletkenlik = 56
        End If
        ' Each case sets the cross-section area, conductor diameter, GMR and three
        ' current-carrying ratings. Diameter and GMR are later divided by 1000, so they are stored
        ' in millimetres.
        Select Case kesit
            Case Localization.UiStrings.Iletken21
                kesitAlan = 21.14
                iletkenCap = 5.88
                gmr = 1.177
                akimTasima1 = 110
                akimTasima2 = 140
                akimTasima3 = 150
                disCap = 5.88
            Case Localization.UiStrings.Iletken42
                kesitAlan = 42.49
                iletkenCap = 8.34
                gmr = 1.3218
                akimTasima1 = 165
                akimTasima2 = 200
                akimTasima3 = 230
                disCap = 8.83
            Case Localization.UiStrings.Iletken53A
                kesitAlan = 53.48
                iletkenCap = 9.36
                gmr = 1.8745
                akimTasima1 = 193
                akimTasima2 = 230
                akimTasima3 = 270
                disCap = 9.36
            Case Localization.UiStrings.Iletken67
                kesitAlan = 67.14
                iletkenCap = 10.5
                gmr = 2.1028
                akimTasima1 = 225
                akimTasima2 = 260
                akimTasima3 = 300
                disCap = 10.51
            Case Localization.UiStrings.Iletken26
                kesitAlan = 26.69
                iletkenCap = 7.14
                gmr = 1.5386
                akimTasima1 = 120
                akimTasima2 = 160
                akimTasima3 = 180
                disCap = 7.14
            Case Localization.UiStrings.Iletken53B
                kesitAlan = 53.52
                iletkenCap = 10.11
                gmr = 2.1786
                akimTasima1 = 195
                akimTasima2 = 230
                akimTasima3 = 280
                disCap = 10.11
            Case Localization.UiStrings.Iletken85
                kesitAlan = 85.12
                iletkenCap = 12.75
                gmr = 2.7476
                akimTasima1 = 275
                akimTasima2 = 300
                akimTasima3 = 360
                disCap = 12.75
            Case Localization.UiStrings.Iletken134
                kesitAlan = 134.87
                iletkenCap = 16.28
                gmr = 6.6068
                akimTasima1 = 345
                akimTasima2 = 460
                akimTasima3 = 510
                disCap = 16.28
            Case Localization.UiStrings.Iletken241
                kesitAlan = 241.65
                iletkenCap = 21.77
                gmr = 8.846
                akimTasima1 = 540
                akimTasima2 = 670
                akimTasima3 = 740
                disCap = 21.8
        End Select

        ' Example: 1000 m of aluminium Iletken53A gives 1000 / (35 × 53.48) ≈ 0.534 Ω.
        Dim direnc As Double = Uzunluk_Meter / (iletkenlik * kesitAlan)
        ' A spacing of zero defaults to 20. Spacings are divided by 100 below, so they are in
        ' centimetres.
        If iletkenlerArasiMesafe = 0 Then
            iletkenlerArasiMesafe = 20
        End If
        Dim mesafe As Double = iletkenlerArasiMesafe
        Dim gmd As Double = 0
        gmr /= 1000
        ' Horizontal layout has spacings d, d and 2d, so GMD = d·∛2; with d = 20 that is 25.2 cm,
        ' or 0.252 m. Otherwise the three spacings are equal and GMD = d, for example 0.2 m.
        If YatayTertip Then
            gmd = Pow(mesafe * mesafe * (2 * mesafe), 1 / 3)
            gmd /= 100
        Else
            gmd = Pow(mesafe * mesafe * mesafe, 1 / 3)
            gmd /= 100
        End If
        Dim frekans As Integer = 50
        ' Example: Iletken53A, horizontal layout, default spacing. 0.252 / 0.0018745 ≈ 134.4,
        ' whose log10 is about 2.128, so enduktansKm ≈ 9.79e-4. Reactance for 1000 m is then 1 ×
        ' 2π × 50 × 9.79e-4 ≈ 0.308 Ω.
        Dim enduktansKm As Double = 4.6 * Log10(gmd / gmr) * 0.0001
        Dim reaktans As Double = 0.001 * Uzunluk_Meter * 2 * PI * frekans * enduktansKm
        Dim yaricap As Double = iletkenCap / 1000 / 2
        ' Capacitance uses the physical radius, not the GMR. For Iletken53A, r = 0.00468 m, 0.252
        ' / 0.00468 ≈ 53.8, whose log10 is about 1.731, so kapasitansKm ≈ 0.01398. Scaled by
        ' length in km, 1000 m gives 0.01398.
        Dim kapasitansKm As Double = 0.0242 / Log10(gmd / yaricap)
        Dim kapasitans As Double = 0.001 * Uzunluk_Meter * kapasitansKm

        ' A new object is returned. Enduktans.X holds the reactance in ohms for the whole length,
        ' not an inductance, and Kapasitans.X likewise holds the total for the given length.
        Dim sonuc As New kablotipleri
        sonuc.Kesit = kesitAlan
        sonuc.CuAl = 1
        sonuc.Direnc20_derece = direnc
        sonuc.Enduktans.X = reaktans
        sonuc.Kapasitans.X = kapasitans
        sonuc.AkimTasimaHava.X = akimTasima1
        sonuc.AkimTasimaHava.Y = akimTasima2
        sonuc.AkimTasimaHava.Z = akimTasima3
        sonuc.D = disCap
        Return sonuc
    End Function

End Class
End Namespace
