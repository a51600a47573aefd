' Turns a raw material name, a code string and a measured amount into one record holding a display
' name, a normalized code, a factor parsed out of the name and the amount scaled by that factor.
' The parameterized constructor strips markers from the code, cuts it to a short code and rewrites
' the name. It then calls MetrajdanMiktara, which picks a parsing rule by short code, reads a
' number from fixed comma or parenthesis positions of the full name, and writes the scaled amount,
' the factor and the converted unit. _TamAd and _PozKisaAdi are kept so the _Miktar setter can
' rerun that conversion with a new amount. The conversion also reads the selected price book in
' classplanlama, so its result depends on that shared setting at call time.
Namespace Planlama
Public Class MetrajPozTip
    ''' <summary>
    ''' Display name built by the constructor; the cases at 288 and 300 in MetrajdanMiktara parse
    ''' this field instead of the full name.
    ''' </summary>
    Public MalzemeAdi As String
    Public MalzemePozu As String
    Public MalzemeAdi2 As String
    Public MalzemePozu2 As String
    ''' <summary>
    ''' The caller's value, unless a code marker in the constructor forces it to 0 or 1.
    ''' </summary>
    Public ProjeTipi_Musterek_or_UzunAralikli As Integer
    ''' <summary>
    ''' Amount exactly as last passed to MetrajdanMiktara, before any scaling; _Miktar returns this.
    ''' </summary>
    Public metrajMiktari_orjinal As Double
    ''' <summary>
    ''' Factor parsed from the name, 1 when no rule applies; for one code it holds the amount
    ''' itself.
    ''' </summary>
    Public Kilo_orjinal As Double
    ''' <summary>
    ''' Amount after multiplying by the factor; for codes whose case only records the factor it
    ''' equals the input.
    ''' </summary>
    Public metrajMiktari As Double
    Public MetrajBirim As ObjLib.olcutip
    ''' <summary>
    ''' Unit after conversion; differs from MetrajBirim only when a case reads a unit out of the
    ''' name.
    ''' </summary>
    Public MetrajCevrilenBirim As ObjLib.olcutip
    Public HesaplamaYontemi As ObjLib.HesaplaTipi
    ''' <summary>
    ''' True when the caller passed true or when the code markers checked in the constructor match.
    ''' </summary>
    Public CiftDirek As Boolean
    Public Kullanildi As Boolean
    ''' <summary>
    ''' Short code used as the key of both Select statements; set only by the parameterized
    ''' constructor.
    ''' </summary>
    Dim _PozKisaAdi As String
    ''' <summary>
    ''' Full name as passed in, never edited, so every call to MetrajdanMiktara parses the same
    ''' text.
    ''' </summary>
    Dim _TamAd As String

    ''' <summary>
    ''' Leaves _TamAd and _PozKisaAdi as Nothing; MetrajdanMiktara and the _Miktar setter read them,
    ''' and only the other constructor sets them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Poz no ve Kategori Parametreleri ile Poz Adı bulunduktan sonra Sınıftan
    ''' bir üye olusturulmaktadır. Kategori ve Poz no ile birlikte yapılan birim
    ''' fiyat aramasına göre malzeme adı ve Malzeme Pozu belirlenmiştir.( 14 Haziran 2015 )
    ''' </summary>
    ''' <param name="malzemeadi1">Program Tarafından Okunan Izgara Kategori adı</param>
    ''' <param name="poz">Ornek yapılan rastgele poz arama..!</param>
    ''' <param name="miktar">Metraj miktarı..! Ornekte verilen miktar yoktur..!</param>
    ''' <param name="MetrajBirim1">Ornekte verilen metraj birimi yoktur.. </param>
    ''' <param name="ciftdirek1">Metraj nesnesi aynı direği ifade ediyor sa True o helde..!</param>
    ''' <remarks>ornek </remarks>
    Public Sub New(ByVal malzemeadi1 As String, _
                   ByVal poz As String, _
                   ByVal miktar As Double, _
                   ByVal MetrajBirim1 As ObjLib.olcutip, _
                   ByVal ciftdirek1 As Boolean, _
                   ByVal BuyukAralikli As Integer, _
                   ByVal HesaplamaYontemi1 As ObjLib.HesaplaTipi)

        ' MalzemeAdiTmp is the working copy that the branches below edit; the untouched name is
        ' kept in _TamAd for parsing.
        Dim MalzemeAdiTmp As String = malzemeadi1
        Dim Poz1 As String = poz
        _TamAd = malzemeadi1

        ' A name containing bll overrides the caller's unit with numara, and this override reaches
        ' both MetrajBirim and MetrajCevrilenBirim.
        If malzemeadi1.Contains(Localization.UiStrings.bll) Then
            MetrajBirim1 = ObjLib.olcutip.numara
        End If

        ' Starts as the caller's value; markers in the code may override it, and the suffix rule
        ' at 99 reads it.
        Dim BuyukAralikli1 As Integer = BuyukAralikli

        ' These nested checks let the jw and bJr handling run only when Poz1 contains none of lo,
        ' blM, blm, blN, bln, blO, blo, blP or BUc; otherwise the code and BuyukAralikli1 pass
        ' through unchanged.
        If Not Poz1.Contains(Localization.UiStrings.lo) Then
            If Not Poz1.Contains(Localization.UiStrings.blM) And Not Poz1.Contains(Localization.UiStrings.blm) Then
                If Not Poz1.Contains(Localization.UiStrings.blN) And Not Poz1.Contains(Localization.UiStrings.bln) Then
                    If Not Poz1.Contains(Localization.UiStrings.blO) And Not Poz1.Contains(Localization.UiStrings.blo) Then
                        If Not Poz1.Contains(Localization.UiStrings.blP) Then
                            If Not Poz1.Contains(Localization.UiStrings.BUc) Then

                                ' jw is tested first, so a code holding both markers yields 1;
                                ' with neither present the caller's value stays.
                                If Poz1.Contains(Localization.UiStrings.jw) Then
                                    BuyukAralikli1 = 1
                                ElseIf Poz1.Contains(Localization.UiStrings.bJr) Then
                                    BuyukAralikli1 = 0
                                End If
                                ' Both markers are replaced with Bx whether or not one was found,
                                ' so a code reaching this point loses them before the short code
                                ' is derived.
                                Poz1 = Poz1.Replace(Localization.UiStrings.jw, Localization.UiStrings.Bx)
                                Poz1 = Poz1.Replace(Localization.UiStrings.bJr, Localization.UiStrings.Bx)
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' Taken before any suffix is appended at 101 or 103, so those suffixes never affect which
        ' case matches here or in MetrajdanMiktara.
        _PozKisaAdi = Poz1

        If _PozKisaAdi.Contains(Localization.UiStrings.bq) Then
            ' Keeps only the text before the first hyphen: a code such as X-Y-Z becomes X, while a
            ' code without a hyphen comes back whole.
            _PozKisaAdi = _PozKisaAdi.Split("-"c)(0)
        End If

        ' Select Case compares whole strings exactly and the first matching list wins; codes in no
        ' list fall to Case Else and keep the name as given.
        Select Case _PozKisaAdi


            ' For these codes every occurrence of La in the name is replaced with bz before it
            ' becomes MalzemeAdi; the list at 89 does the same.
            Case Localization.UiStrings.blp, Localization.UiStrings.[is], Localization.UiStrings.bih, Localization.UiStrings.blQ, Localization.UiStrings.blq, Localization.UiStrings.big, Localization.UiStrings.blR, Localization.UiStrings.bgu
                MalzemeAdiTmp = MalzemeAdiTmp.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                MalzemeAdiTmp = MalzemeAdiTmp.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                MalzemeAdiTmp = MalzemeAdiTmp.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                MalzemeAdiTmp = MalzemeAdiTmp.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                MalzemeAdi = MalzemeAdiTmp

            ' Many of these codes also match the case at 366 in MetrajdanMiktara, which works on
            ' the unedited _TamAd and repeats this replacement itself.
            Case Localization.UiStrings.KX, Localization.UiStrings.Kx, Localization.UiStrings.KY, Localization.UiStrings.Ky, Localization.UiStrings.KZ, Localization.UiStrings.Kz, Localization.UiStrings.kA, Localization.UiStrings.ka, Localization.UiStrings.kB, Localization.UiStrings.kb, Localization.UiStrings.kC, Localization.UiStrings.kc, Localization.UiStrings.kD, Localization.UiStrings.kd, Localization.UiStrings.kE, Localization.UiStrings.ke, Localization.UiStrings.kF, Localization.UiStrings.kf, Localization.UiStrings.kG, Localization.UiStrings.kg, Localization.UiStrings.blr, Localization.UiStrings.BKp, Localization.UiStrings.blS
                MalzemeAdiTmp = MalzemeAdiTmp.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                MalzemeAdiTmp = MalzemeAdiTmp.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                MalzemeAdiTmp = MalzemeAdiTmp.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                MalzemeAdiTmp = MalzemeAdiTmp.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                MalzemeAdi = MalzemeAdiTmp

            Case Localization.UiStrings.aNt, Localization.UiStrings.aNU, Localization.UiStrings.Bsi, Localization.UiStrings.bjC


                ' The suffix is added only when the incoming poz lacks bq: BuyukAralikli1 equal to
                ' 0 appends bjY and any other value appends blV. It ends up in MalzemePozu only.
                If Not poz.Contains(Localization.UiStrings.bq) Then
                    If BuyukAralikli1 = 0 Then
                        Poz1 = Poz1 + Localization.UiStrings.bjY
                    Else
                        Poz1 = Poz1 + Localization.UiStrings.blV
                    End If
                End If

                ' Splitting on an open parenthesis: with at most one parenthesis the name is cut
                ' before it; with two or more, e.g. A (B) (C), the pieces are A, B) and C), giving
                ' A plus Hn plus B).
                If MalzemeAdiTmp.Split("("c).Count < 3 Then
                    MalzemeAdi = MalzemeAdiTmp.Split("("c)(0)
                Else
                    MalzemeAdi = MalzemeAdiTmp.Split("("c)(0) + Localization.UiStrings.Hn + MalzemeAdiTmp.Split("("c)(1)
                End If

            ' The name is kept as is; MetrajdanMiktara later reads both a factor and a unit from
            ' these names at 398 and 406.
            Case Localization.UiStrings.bls, Localization.UiStrings.bjb, Localization.UiStrings.blT, Localization.UiStrings.blt, Localization.UiStrings.blU, Localization.UiStrings.blu

                MalzemeAdi = MalzemeAdiTmp

            Case Else

                MalzemeAdi = MalzemeAdiTmp
        End Select

        ' This can only force CiftDirek to true; a true passed in by the caller is never reset.
        If _PozKisaAdi.Contains(Localization.UiStrings.blv) Then
            If Poz1.Contains(Localization.UiStrings.blW) Then
                ciftdirek1 = True
            End If
        End If


        ' These rules build on MalzemeAdiTmp and so replace whatever the Select set, including the
        ' shortened name from 107. Within a group the first matching marker wins; with no match
        ' MalzemeAdi keeps its Select value.
        If Not Poz1.Contains(Localization.UiStrings.lo) Then
            If _PozKisaAdi.Contains(Localization.UiStrings.blw) Then
                If _PozKisaAdi.Contains(Localization.UiStrings.blX) Then
                    If Poz1.Contains(Localization.UiStrings.blx) Then
                        MalzemeAdi = MalzemeAdiTmp + Localization.UiStrings.blY
                    ElseIf Poz1.Contains(Localization.UiStrings.bly) Then
                        MalzemeAdi = MalzemeAdiTmp + Localization.UiStrings.blZ
                    End If
                End If

                ' A short code containing both blX and blz passes through both blocks, and the
                ' assignment made here wins.
                If _PozKisaAdi.Contains(Localization.UiStrings.blz) Then
                    If Poz1.Contains(Localization.UiStrings.blx) Then
                        MalzemeAdi = MalzemeAdiTmp + Localization.UiStrings.blY
                    ElseIf Poz1.Contains(Localization.UiStrings.bMA) Then
                        MalzemeAdi = MalzemeAdiTmp + Localization.UiStrings.bMa
                    ElseIf Poz1.Contains(Localization.UiStrings.bMB) Then
                        MalzemeAdi = MalzemeAdiTmp + Localization.UiStrings.bMb
                    ElseIf Poz1.Contains(Localization.UiStrings.bMC) Then
                        MalzemeAdi = MalzemeAdiTmp + Localization.UiStrings.bMc
                    End If
                End If
            End If

            ' This block does not require blw and runs after the block above, so its assignment
            ' wins when both match.
            If _PozKisaAdi.Contains(Localization.UiStrings.bMD) Then
                If Poz1.Contains(Localization.UiStrings.bMd) Then
                    MalzemeAdi = MalzemeAdiTmp + Localization.UiStrings.bME
                ElseIf Poz1.Contains(Localization.UiStrings.bMe) Then
                    MalzemeAdi = MalzemeAdiTmp + Localization.UiStrings.bMF
                ElseIf Poz1.Contains(Localization.UiStrings.bMf) Then
                    MalzemeAdi = MalzemeAdiTmp + Localization.UiStrings.bMG
                End If
            End If

        End If
        ' MetrajBirim is the caller's unit, or numara after the check at 46.
        MetrajBirim = MetrajBirim1
        ' The converted unit starts as the measured unit. MetrajdanMiktara replaces it with the
        ' unit read from the name when the code carries one.
        MetrajCevrilenBirim = MetrajBirim1
        ' This must run after MalzemeAdi is set, because some cases in MetrajdanMiktara read
        ' MalzemeAdi instead of the full name. It runs after MetrajBirim is assigned and before
        ' the other fields below are assigned.
        MetrajdanMiktara(miktar)

        ' These fields are assigned after MetrajdanMiktara because that method does not read them.
        CiftDirek = ciftdirek1
        ' The full normalized code, including any suffix; _PozKisaAdi is the short form without
        ' the suffix or the hyphen tail.
        MalzemePozu = Poz1
        HesaplamaYontemi = HesaplamaYontemi1
        ProjeTipi_Musterek_or_UzunAralikli = BuyukAralikli1

    End Sub

    ''' <summary>
    ''' Recomputes metrajMiktari_orjinal, Kilo_orjinal, metrajMiktari and MetrajCevrilenBirim from
    ''' _TamAd, _PozKisaAdi, MalzemeAdi and MetrajBirim. Parsing is positional: a non-numeric token
    ''' makes CDbl throw InvalidCastException, and a missing comma or parenthesis segment throws
    ''' IndexOutOfRangeException. Either exception reaches the constructor's caller or the _Miktar
    ''' setter.
    ''' </summary>
    Public Sub MetrajdanMiktara(ByVal miktar As Double)
        Dim TamAd As String = _TamAd
        ' This is only reassigned in the last two cases of the Select. Every other code keeps the
        ' measured unit, and that value is written to MetrajCevrilenBirim.
        Dim CevrilenBirim As ObjLib.olcutip = MetrajBirim

        ' Stored before any scaling, so the _Miktar getter returns the amount that was passed in.
        metrajMiktari_orjinal = miktar
        ' Default factor for codes that no branch below handles.
        Kilo_orjinal = 1
        ' Rewritten only in the price-book branch and read only by the check at 419.
        Dim PozRef As String = _PozKisaAdi

        ' Reads shared state: the same object can convert differently if the selected price book
        ' changes between calls.
        If classplanlama.SecilenBirimFiyatKitabi.SistemTipiMakro = Localization.UiStrings.Ck Then

            ' Third dot-separated segment, rounded down to hundreds: 1250 gives 12.5, Floor gives
            ' 12, and times 100 gives 1200. The code needs at least three segments and a numeric
            ' third one.
            Dim sypazuzunlgu As Integer = CInt(Math.Round(Math.Floor(CDbl(_PozKisaAdi.Split("."c)(2)) / 100.0), 0) * 100.0)
            ' Keeps the first two segments with FB between them and drops the rest.
            PozRef = _PozKisaAdi.Split("."c)(0) & Localization.UiStrings.FB & _PozKisaAdi.Split("."c)(1)

            If _PozKisaAdi.Contains(Localization.UiStrings.bMg) Then

                ' Only rounded values of 1100, 1200 or 1300 get a factor; any other value leaves
                ' miktar and Kilo_orjinal as set above.
                Select Case sypazuzunlgu
                    Case 1100, 1200, 1300
                        TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                        TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                        TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                        TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                        ' Takes the text after the first parenthesis, trimmed, with FB replaced by
                        ' Fe, up to the first space, and divides it by 1000: a token of 2500 gives
                        ' 2.5, so miktar 4 becomes 10.
                        Dim yyy As Double = CDbl(TamAd.Split("("c)(1).Trim.Replace(Localization.UiStrings.FB, Localization.UiStrings.Fe).Split(CChar(" "))(0)) / 1000.0

                        miktar = miktar * yyy
                        Kilo_orjinal = yyy
                End Select

            End If
        End If





        ' miktar and Kilo_orjinal carry over from the block above, so a matching case here
        ' multiplies again and overwrites Kilo_orjinal.
        Select Case _PozKisaAdi
            Case Localization.UiStrings.biT
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)

                ' Second comma field, trimmed, up to the first space: for a name like Item, 3 x
                ' the factor is 3, so miktar 10 becomes 30.
                Dim KiloVal As Double = CDbl(TamAd.Split(","c)(1).Trim.Split(CChar(" "))(0).Trim)

                miktar = miktar * KiloVal
                Kilo_orjinal = KiloVal


            Case Localization.UiStrings.bMH, Localization.UiStrings.jZ, Localization.UiStrings.BjV, Localization.UiStrings.jz, Localization.UiStrings.Bjv, Localization.UiStrings.bIW, Localization.UiStrings.bis, Localization.UiStrings.bMh
                ' Three ways: a name with bMm uses the second comma field, one with Hn uses the
                ' number after a parenthesis, and otherwise the factor is 1 and miktar is not
                ' scaled.
                If TamAd.Contains(Localization.UiStrings.bMm) Then

                    TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                    TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                    TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                    TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)

                    Dim KiloVal As Double = CDbl(TamAd.Split(CChar(","))(1).Trim.Split(CChar(" "))(0).Trim)

                    miktar = miktar * KiloVal
                    Kilo_orjinal = KiloVal
                ElseIf TamAd.Contains(Localization.UiStrings.Hn) Then


                    Dim Val As Double = 0.0

                    ' With one parenthesis, as in Name (5 x), the pieces are Name and 5 x), giving
                    ' 5; with two or more, the text after the second parenthesis is used.
                    If TamAd.Split("("c).Count < 3 Then
                        Val = (CDbl(TamAd.Split("("c)(1).Split(CChar(" "))(0)))
                    Else
                        Val = (CDbl(TamAd.Split("("c)(2).Split(CChar(" "))(0)))
                    End If

                    miktar = miktar * Val
                    Kilo_orjinal = Val
                Else
                    ' Resets the factor to 1 even if the price-book branch set it, while miktar
                    ' keeps any scaling from there.
                    Kilo_orjinal = 1
                End If

            Case Localization.UiStrings.biY, Localization.UiStrings.jy, Localization.UiStrings.bMI, Localization.UiStrings.bMi
                ' bMN uses the second comma field; any full name other than bjM uses the third; a
                ' name equal to bjM keeps factor 1.
                If TamAd.Contains(Localization.UiStrings.bMN) Then

                    TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                    TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                    TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                    TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)

                    Dim KiloVal As Double = CDbl(TamAd.Split(CChar(","))(1).Trim.Split(CChar(" "))(0).Trim)

                    miktar = miktar * KiloVal
                    Kilo_orjinal = KiloVal

                ElseIf TamAd <> Localization.UiStrings.bjM Then

                    TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                    TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                    TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                    TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)

                    ' No Trim, so index 1 is the token after the leading space: in A, B, 4 y the
                    ' third field is a space followed by 4 y, which splits into an empty piece, 4
                    ' and y, so the factor is 4.
                    Dim KiloVal As Double = CDbl(TamAd.Split(CChar(","))(2).Split(CChar(" "))(1))

                    miktar = miktar * KiloVal
                    Kilo_orjinal = KiloVal

                Else
                    Kilo_orjinal = 1
                End If

            Case Localization.UiStrings.LF, Localization.UiStrings.Lf, Localization.UiStrings.LG, Localization.UiStrings.Lg
                If TamAd <> Localization.UiStrings.bjM Then
                    ' The number is parsed from the display name rather than the full name, while
                    ' the guard above still compares the full name.
                    TamAd = MalzemeAdi

                    Dim KiloVal As Double = CDbl(TamAd.Split(CChar(","))(1).Trim.Split(CChar(" "))(0))

                    miktar = miktar * KiloVal
                    Kilo_orjinal = KiloVal
                Else
                    Kilo_orjinal = 1
                End If

            Case Localization.UiStrings.bIj, Localization.UiStrings.aRp
                If TamAd <> Localization.UiStrings.bjM Then
                    TamAd = MalzemeAdi

                    Dim KiloVal As Double = CDbl(TamAd.Split(CChar(","))(1).Trim.Split(CChar(" "))(0))

                    miktar = miktar * KiloVal
                    Kilo_orjinal = KiloVal
                Else
                    Kilo_orjinal = 1
                End If

            ' Same parse as at 202, with no guard: a name without a parenthesis throws here.
            Case Localization.UiStrings.bMJ, Localization.UiStrings.bMj, Localization.UiStrings.bMK, Localization.UiStrings.bMk
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)

                Dim KiloVal As Double = CDbl(TamAd.Split("("c)(1).Trim.Replace(Localization.UiStrings.FB, Localization.UiStrings.Fe).Split(CChar(" "))(0)) / 1000.0

                miktar = miktar * KiloVal
                Kilo_orjinal = KiloVal

            Case Localization.UiStrings.iK, Localization.UiStrings.ik, Localization.UiStrings.iJ, Localization.UiStrings.ij
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)

                Dim KiloVal As Double = CDbl(TamAd.Split("("c)(1).Trim.Replace(Localization.UiStrings.FB, Localization.UiStrings.Fe).Split(CChar(" "))(0)) / 1000.0

                miktar = miktar * KiloVal
                Kilo_orjinal = KiloVal

            ' The factor becomes the amount itself and metrajMiktari is not scaled.
            Case Localization.UiStrings.iL
                Kilo_orjinal = miktar

            ' The factor is only recorded; miktar is not multiplied, so metrajMiktari equals the
            ' input unless the price-book branch scaled it.
            Case Localization.UiStrings.bjN, Localization.UiStrings.Kj, Localization.UiStrings.blp, Localization.UiStrings.bML, Localization.UiStrings.bMl, Localization.UiStrings.[is], Localization.UiStrings.bgu ' elektrik mnt.


                If TamAd <> Localization.UiStrings.bjM Then

                    TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                    TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                    TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                    TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)

                    Dim KiloVal As Double = CDbl(TamAd.Split(CChar(","))(2).Split(CChar(" "))(1))


                    Kilo_orjinal = KiloVal

                Else
                    Kilo_orjinal = 1
                End If

            ' Like 366, this records the second comma field as the factor without scaling miktar,
            ' and it has no bjM guard.
            Case Localization.UiStrings.bih, Localization.UiStrings.blQ, Localization.UiStrings.blq, Localization.UiStrings.big, Localization.UiStrings.blR, Localization.UiStrings.bMM
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)


                Dim KiloVal As Double = CDbl(TamAd.Split(CChar(","))(1).Trim.Split(CChar(" "))(0))


                Kilo_orjinal = KiloVal

            Case Localization.UiStrings.KX, Localization.UiStrings.Kx, Localization.UiStrings.KY, Localization.UiStrings.Ky, Localization.UiStrings.KZ, Localization.UiStrings.Kz, Localization.UiStrings.kA, Localization.UiStrings.ka, Localization.UiStrings.kB, Localization.UiStrings.kb, Localization.UiStrings.kC, Localization.UiStrings.kc, Localization.UiStrings.kD, Localization.UiStrings.kd, Localization.UiStrings.kE, Localization.UiStrings.ke, Localization.UiStrings.kF, Localization.UiStrings.kf, Localization.UiStrings.kG, Localization.UiStrings.kg, Localization.UiStrings.blr, Localization.UiStrings.BKp, Localization.UiStrings.blS

                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)

                Dim KiloVal As Double = CDbl(TamAd.Split(CChar(","))(1).Trim.Split(CChar(" "))(0))


                Kilo_orjinal = KiloVal

            ' Same parenthesis parse as the Hn branch at 240, and miktar is scaled by it.
            Case Localization.UiStrings.aNt, Localization.UiStrings.aNU, Localization.UiStrings.Bsi, Localization.UiStrings.bjC

                If TamAd.Contains(Localization.UiStrings.Hn) Then

                    Dim Val As Double = 0.0

                    If TamAd.Split("("c).Count < 3 Then
                        Val = CDbl(TamAd.Split("("c)(1).Split(CChar(" "))(0))
                    Else
                        Val = CDbl(TamAd.Split("("c)(2).Split(CChar(" "))(0))
                    End If

                    miktar = miktar * Val

                    Kilo_orjinal = Val

                Else
                    Kilo_orjinal = 1
                End If

            Case Localization.UiStrings.bls, Localization.UiStrings.bjb, Localization.UiStrings.blt, Localization.UiStrings.blU

                ' The factor is the first token of the second comma field, with FB replaced by Fe
                ' after splitting; the token after it names the unit.
                Dim KiloVal As Double = CDbl(TamAd.Split(CChar(","))(1).Trim.Split(CChar(" "))(0).Replace(Localization.UiStrings.FB, Localization.UiStrings.Fe))

                miktar = miktar * KiloVal
                Kilo_orjinal = KiloVal
                ' The converted unit is read from the name: in Item, 3 u the factor is 3 and the
                ' unit is whatever GetOlcuTip maps u to, or yok if nothing matches.
                CevrilenBirim = GetOlcuTip(TamAd.Split(CChar(","))(1).Trim.Split(CChar(" "))(1))

            ' Same as above, but taken from the third comma field.
            Case Localization.UiStrings.blT, Localization.UiStrings.blu

                Dim KiloVal As Double = CDbl(TamAd.Split(CChar(","))(2).Trim.Split(CChar(" "))(0).Replace(Localization.UiStrings.FB, Localization.UiStrings.Fe))

                miktar = miktar * KiloVal

                Kilo_orjinal = KiloVal

                CevrilenBirim = GetOlcuTip(TamAd.Split(CChar(","))(2).Trim.Split(CChar(" "))(1))


        End Select

        ' Runs after the Select for any PozRef other than bMn that contains blw. It overwrites
        ' Kilo_orjinal but does not rescale miktar, so for these codes the two are set
        ' independently.
        If Not PozRef = Localization.UiStrings.bMn Then
            If PozRef.Contains(Localization.UiStrings.blw) Then

                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                TamAd = TamAd.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                ' bMO is replaced with bMo before the second comma field is parsed.
                TamAd = TamAd.Replace(Localization.UiStrings.bMO, Localization.UiStrings.bMo)

                Kilo_orjinal = CDbl(TamAd.Split(","c)(1).Trim.Split(CChar(" "))(0).Trim)
            End If
        End If


        MetrajCevrilenBirim = CevrilenBirim

        ' Either the scaled amount or the raw amount, depending on which branch ran.
        Me.metrajMiktari = miktar


    End Sub


    '''<summary>
    ''' Tipstr olarak gelen metin Birim fiyat kitaplarında kullanılan 
    ''' birimlerden birine set edilir..
    '''</summary>
    Public Function GetOlcuTip(ByVal TipStr As String) As ObjLib.olcutip

        ' Input is lower-cased with LCase and FB is replaced with Bx before the exact comparisons
        ' below.
        TipStr = LCase(TipStr).Replace(Localization.UiStrings.FB, Localization.UiStrings.Bx)
        ' bLa, bLC and any unmatched text give yok, and bLG and bLi both give metrekare, so the
        ' mapping cannot be reversed one to one.
        Select Case TipStr
            Case Localization.UiStrings.bLa
                Return ObjLib.olcutip.yok
            Case Localization.UiStrings.bLB
                Return ObjLib.olcutip.mikiktarl
            Case Localization.UiStrings.bLb
                Return ObjLib.olcutip.m2
            Case Localization.UiStrings.bLC
                Return ObjLib.olcutip.yok
            Case Localization.UiStrings.bLc
                Return ObjLib.olcutip.km
            Case Localization.UiStrings.bLD
                Return ObjLib.olcutip.canikiktar
            Case Localization.UiStrings.bLd
                Return ObjLib.olcutip.m
            Case Localization.UiStrings.bLE
                Return ObjLib.olcutip.metre
            Case Localization.UiStrings.bLe
                Return ObjLib.olcutip.mfoot
            Case Localization.UiStrings.bLF
                Return ObjLib.olcutip.adet
            Case Localization.UiStrings.bLf
                Return ObjLib.olcutip.adetster
            Case Localization.UiStrings.bLG
                Return ObjLib.olcutip.metrekare
            Case Localization.UiStrings.bLg
                Return ObjLib.olcutip.m3
            Case Localization.UiStrings.bLI
                Return ObjLib.olcutip.ton
            Case Localization.UiStrings.bLi
                Return ObjLib.olcutip.metrekare
            Case Localization.UiStrings.bLJ
                Return ObjLib.olcutip.mm
            Case Localization.UiStrings.bLj
                Return ObjLib.olcutip.cm
            Case Localization.UiStrings.bLK
                Return ObjLib.olcutip.l
            Case Else
                Return ObjLib.olcutip.yok
        End Select

    End Function

    ''' <summary>
    ''' Reverse of GetOlcuTip: yok always maps to bLa and metrekare to bLG. Any value not listed,
    ''' such as numara from the constructor, also maps to bLa.
    ''' </summary>
    Public Function GetOlcuTipStr(ByVal Tip As ObjLib.olcutip) As String
        Select Case Tip
            Case ObjLib.olcutip.yok
                Return Localization.UiStrings.bLa
            Case ObjLib.olcutip.mikiktarl
                Return Localization.UiStrings.bLB
            Case ObjLib.olcutip.m2
                Return Localization.UiStrings.bLb
            Case ObjLib.olcutip.km
                Return Localization.UiStrings.bLc
            Case ObjLib.olcutip.canikiktar
                Return Localization.UiStrings.bLD
            Case ObjLib.olcutip.m
                Return Localization.UiStrings.bLd
            Case ObjLib.olcutip.metre
                Return Localization.UiStrings.bLE
            Case ObjLib.olcutip.mfoot
                Return Localization.UiStrings.bLe
            Case ObjLib.olcutip.adet
                Return Localization.UiStrings.bLF
            Case ObjLib.olcutip.adetster
                Return Localization.UiStrings.bLf
            Case ObjLib.olcutip.metrekare
                Return Localization.UiStrings.bLG
            Case ObjLib.olcutip.m3
                Return Localization.UiStrings.bLg
            Case ObjLib.olcutip.ton
                Return Localization.UiStrings.bLI
            Case ObjLib.olcutip.mm
                Return Localization.UiStrings.bLJ
            Case ObjLib.olcutip.cm
                Return Localization.UiStrings.bLj
            Case ObjLib.olcutip.l
                Return Localization.UiStrings.bLK
            Case Else
                Return Localization.UiStrings.bLa
        End Select
    End Function
    ''' <summary>
    ''' These ComponentModel attributes set the name, category and description shown in a property
    ''' grid.
    ''' </summary>
    <ComponentModel.Description("Metraj Miktarı..")> _
    <ComponentModel.CategoryAttribute("Miktar")> _
    <ComponentModel.DisplayName("Miktar")> _
    Public Property _Miktar() As Double
        Get
            ' Returns the raw input, not the scaled metrajMiktari.
            Return metrajMiktari_orjinal
        End Get
        Set(ByVal value As Double)
            ' Reruns the whole conversion with the new amount, refreshing Kilo_orjinal,
            ' metrajMiktari and MetrajCevrilenBirim; MetrajBirim and MalzemeAdi stay as the
            ' constructor set them.
            MetrajdanMiktara(value)
        End Set
    End Property
    <ComponentModel.Description("Poz no..")> _
    <ComponentModel.CategoryAttribute("Özellikler")> _
    <ComponentModel.DisplayName("Poz")> _
    Public ReadOnly Property PozNumber() As String
        Get
            ' The full normalized code, including any suffix added by the constructor.
            Return MalzemePozu
        End Get
    End Property
    <ComponentModel.Description("Tesis Tipi..")> _
    <ComponentModel.CategoryAttribute("Özellikler")> _
    <ComponentModel.DisplayName("Tesis Tipi")> _
    Public Property _hesaplaTipi() As ObjLib.HesaplaTipi
        Get
            Return HesaplamaYontemi
        End Get
        Set(ByVal value As ObjLib.HesaplaTipi)
            HesaplamaYontemi = value
        End Set
    End Property
    <ComponentModel.Description("Malzeme Adı..")> _
    <ComponentModel.CategoryAttribute("Özellikler")> _
    <ComponentModel.DisplayName("Adı")> _
    Public ReadOnly Property _malzemeadi() As String
        Get
            ' Fixed at construction; MetrajdanMiktara reads this name but never changes it.
            Return MalzemeAdi
        End Get
    End Property
    Public MalzemeGenelTipi As String
    ''' <summary>
    ''' 09 Ekim 2015 olarak eklendi. Verilen bir nesne ile metraj miktarı 
    ''' veya malzeme Adı değiştirilebilir mi değiştirilemez mi sorgulamasıdır.
    ''' </summary>
    ''' <remarks></remarks>
    Public Ozelpoz As Boolean


End Class
End Namespace
