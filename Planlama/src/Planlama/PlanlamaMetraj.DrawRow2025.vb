' Draws one priced measurement row onto the takeoff canvas `gr_kesif` and returns a money amount
' for it. Prices come from the selected unit price book through late-bound `CallByName`, scaled by
' a month-range ratio read from two combo boxes. Drawing position is shared state: `y_seviye` and
' `x_seviye` carry over between calls. `PlanningState` remembers the last calculation mode and the
' last heading keys, so section bands and headings are drawn only when a value changes between
' consecutive calls. Each row is also appended to the Excel export through
' `metraj_excel_satir_ekle`. Group running totals in `PlanningState` are updated and closed by the
' `*_toplam_yaz` helpers.
Imports App.Symbols
Imports Localization

Namespace Planlama
Partial Public Class PlanlamaMetraj
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Returns `direk_miktarı`. This is the row's amount, plus whatever the group-total helpers and
    ''' transport helpers return when they fire for this row. Expects `poz` to have at least three
    ''' dot-separated parts, the third numeric, because it is split and indexed at `(2)` below.
    ''' </summary>
    Private Function DrawMeasurementItem(ByVal poz As String,
                                         ByVal malzeme_TumPozu As String,
                                         ByVal poz2 As String,
                                         ByVal malzeme_pozu As String,
                                         ByVal MetrajTipi As MetrajPozTip,
                                         ByVal x_limit As Int32,
                                         ByVal montaj_yontemi As String) As Double


        Dim poz_fiyat As Double = 0
        Dim montaj_fiyat As Double = 0
        Dim demontaj_fiyat As Double = 0
        Dim montaj_pozu As String = malzeme_pozu
        ' One `StringFormat` is reused for every `DrawString` call, with its `Alignment` switched
        ' before each column is drawn. It is disposed just before returning.
        Dim StringLeft As New StringFormat
        StringLeft.Alignment = StringAlignment.Center

        ' Multiplier applied to material, assembly and disassembly unit prices. It stays 1 unless
        ' both date combo boxes hold something other than `UiStrings.Bx`.
        Dim yekpozAdetOranı As Double = 1

        ' Takes the text after the first ":" in each combo box, swaps `UiStrings.FB` for
        ' `UiStrings.Fe`, then converts it with `CDbl`. A text with no ":" or a non-numeric part
        ' throws here.
        If StartDateComboBox.Text <> UiStrings.Bx And EndDateComboBox.Text <> UiStrings.Bx Then
            Dim ay_min = CDbl(StartDateComboBox.Text.Split(":")(1).Replace(UiStrings.FB, UiStrings.Fe))
            Dim ay_max = CDbl(EndDateComboBox.Text.Split(":")(1).Replace(UiStrings.FB, UiStrings.Fe))
            ' A start value of zero or less forces both ends to 1, so the division below never
            ' divides by zero and the ratio becomes 1.
            If ay_min <= 0 Then
                ay_min = 1
                ay_max = 1
            End If
            ' Equals `ay_max / ay_min`. With start 2 and end 6 the ratio is 1 + 4/2 = 3; with
            ' start 4 and end 2 it is 1 + (−2)/4 = 0.5.
            yekpozAdetOranı = 1 + (ay_max - ay_min) / ay_min
        End If

        ' Catches ratios that are zero or negative, for example an end value of 0, which gives 1 +
        ' (0 − 2)/2 = 0, and resets them to 1.
        If yekpozAdetOranı <= 0 Then
            yekpozAdetOranı = 1
        End If

        ' The assembly code is resolved from the already-resolved material code, so these two
        ' calls must stay in this order.
        malzeme_pozu = GetPozmalzeme(malzeme_TumPozu, malzeme_pozu)
        montaj_pozu = GetPozMontaj(MetrajTipi, malzeme_TumPozu, malzeme_pozu, montaj_yontemi)

        ' When the material code resolves to `UiStrings.Bx`, both the material and assembly
        ' lookups use the full code instead.
        If malzeme_pozu = UiStrings.Bx Then
            malzeme_pozu = malzeme_TumPozu
            montaj_pozu = malzeme_TumPozu
        End If

        ' Starts as a default `malzeme`, so a code missing from the price book leaves price fields
        ' at their defaults instead of the previous row's values. The book is reached late-bound
        ' through the property named `UiStrings.IY`, and membership is checked before fetching.
        Dim poz_malzeme_yeni As New ObjLib.malzeme
        If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.IY, CallType.Get).VarMi_Al_Yoksa_BirimFiyakitabiMalzemeGetir(malzeme_pozu) Then

            poz_malzeme_yeni = CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.IY, CallType.Get).MalzemeAl_orjinal(malzeme_pozu)

        End If

        ' The material unit price is computed only in `malzeme_montaj_demontaj` mode. In every
        ' other mode `poz_fiyat` stays 0, so the material columns and amounts show zero.
        If MetrajTipi.HesaplamaYontemi = ObjLib.HesaplaTipi.malzeme_montaj_demontaj Then
            poz_fiyat = poz_malzeme_yeni.Fiyat_malzeme * yekpozAdetOranı


            ' For paired rows (`CiftDirek`), the price is scaled by code. `blv` doubles; the other
            ' listed codes use 2.3, so a price of 100 with ratio 1 becomes 230.
            Select Case malzeme_TumPozu
                Case UiStrings.blv
                    If MetrajTipi.CiftDirek Then
                        poz_fiyat = poz_fiyat * 2
                    End If
                Case UiStrings.Kj, UiStrings.bnp
                    If MetrajTipi.CiftDirek Then
                        poz_fiyat = poz_fiyat * 2.3
                    End If
                Case UiStrings.[is], UiStrings.bgu
                    If MetrajTipi.CiftDirek Then
                        poz_fiyat = poz_fiyat * 2.3
                    End If

            End Select
            ' For codes containing `bnQ` with `CiftDirek`, this discards any scaling from above.
            ' The price becomes the single price plus the ratio-scaled price of item `bnq`, when
            ' the book has it.
            If malzeme_TumPozu.Contains(UiStrings.bnQ) Then
                If MetrajTipi.CiftDirek = True Then
                    poz_fiyat = poz_malzeme_yeni.Fiyat_malzeme * yekpozAdetOranı
                    If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.IY, CallType.Get).VarMi_Al_Yoksa_BirimFiyakitabiMalzemeGetir(UiStrings.bnq) Then
                        Dim poz_malzeme_orjinal As ObjLib.malzeme = CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.IY, CallType.Get).MalzemeAl_orjinal(UiStrings.bnq)
                        poz_fiyat += poz_malzeme_orjinal.Fiyat_malzeme * yekpozAdetOranı
                    End If
                End If
            End If
        End If


        ' Fetched separately by `montaj_pozu`; if that code is absent, the assembly and
        ' disassembly fields stay at their defaults.
        Dim montaj_malzeme_yeni As New ObjLib.malzeme
        If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.IY, CallType.Get).VarMi_Al_Yoksa_BirimFiyakitabiMalzemeGetir(montaj_pozu) Then
            montaj_malzeme_yeni = CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.IY, CallType.Get).MalzemeAl_orjinal(montaj_pozu)
        End If


        Dim metraj_miktari As Double = PlanningState.RowCount
        Dim metraj_miktari_toplam As Double = MetrajTipi.metrajMiktari

        ' Picks the section unit label and the assembly unit price by mode. `malzeme_demontaj`
        ' reads the `Demontaj` field; the two other plain modes read `Montaj`.
        Dim metraj_birimi As String = UiStrings.Bx
        If MetrajTipi.HesaplamaYontemi = ObjLib.HesaplaTipi.malzeme_montaj_demontaj Then
            metraj_birimi = UiStrings.bnw
            montaj_fiyat = montaj_malzeme_yeni.Montaj * yekpozAdetOranı
        ElseIf MetrajTipi.HesaplamaYontemi = ObjLib.HesaplaTipi.malzeme_montaj Then
            metraj_birimi = UiStrings.bnX
            montaj_fiyat = montaj_malzeme_yeni.Montaj * yekpozAdetOranı
        ElseIf MetrajTipi.HesaplamaYontemi = ObjLib.HesaplaTipi.malzeme_demontaj Then
            metraj_birimi = UiStrings.bnx
            montaj_fiyat = montaj_malzeme_yeni.Demontaj * yekpozAdetOranı
        ElseIf MetrajTipi.HesaplamaYontemi = ObjLib.HesaplaTipi.direkMontajveDemontajDahil Then
            metraj_birimi = UiStrings.bnY


            ' For a `Giydirilmis` book equal to `UiStrings.cY`, the price is `ihzarat1` and is not
            ' multiplied by the month ratio.
            If classplanlama.SecilenBirimFiyatKitabi.Giydirilmis = UiStrings.cY Then
                montaj_fiyat = montaj_malzeme_yeni.ihzarat1
            Else
                ' Floors the third part of `poz` to hundreds, so "a.b.1234" gives 12.34 → 12 →
                ' 1200. This produces the group key compared below.
                Dim yeni_poz As Integer = Math.Round(Math.Floor(CDbl(poz.Split(".")(2)) / 100), 0) * 100

                Dim yeni_poz_str As String = poz.Split(".")(0) & UiStrings.FB & poz.Split(".")(1) & UiStrings.FB & yeni_poz
                If yeni_poz_str = UiStrings.blk OrElse yeni_poz_str = UiStrings.BkE OrElse yeni_poz_str = UiStrings.Bke OrElse yeni_poz_str = UiStrings.blL OrElse yeni_poz_str = UiStrings.lP Then
                    If MetrajTipi.CiftDirek = True Then
                        ' For listed groups with `CiftDirek`, the price is 15% of (`Demontaj` +
                        ' `demontajdanMontaj`) × ratio. With 40 and 60 at ratio 1, that gives 100
                        ' × 15/100 = 15.
                        montaj_fiyat = (montaj_malzeme_yeni.Demontaj + montaj_malzeme_yeni.demontajdanMontaj) * yekpozAdetOranı * 15 / 100
                    Else
                        montaj_fiyat = montaj_malzeme_yeni.demontajdanMontaj * yekpozAdetOranı
                    End If
                Else
                    montaj_fiyat = montaj_malzeme_yeni.demontajdanMontaj * yekpozAdetOranı
                End If
            End If


        End If

        ' `DefaultMode` holds the mode of the last drawn section band. A mode change draws the
        ' band once: two separator lines, skipped while `y_seviye` is 40 or less, the unit label,
        ' and a `demMontaj` Excel row with zero amounts. The band moves `y` down by 35 in total.
        If PlanningState.DefaultMode <> MetrajTipi.HesaplamaYontemi Then
            y_seviye = y_seviye + 10
            If y_seviye > 40 Then
                gr_kesif.DrawLine(Pens.Black, New Point(10, y_seviye), New Point(x_limit, y_seviye))
                gr_kesif.DrawLine(Pens.Black, New Point(10, y_seviye + 25), New Point(x_limit, y_seviye + 25))
            End If
            StringLeft.Alignment = StringAlignment.Near
            gr_kesif.DrawString(metraj_birimi, fontItalic, Brushes.Blue, New Point(x_seviye + PlanningState.ItemIndex + 4, y_seviye + 4), StringLeft)

            metraj_excel_satir_ekle(MetrajTipi.HesaplamaYontemi, excelsatirbilgi.demMontaj, malzeme_pozu, metraj_birimi, 0, 0, 0, 0, 0, 0, 0, 0)

            y_seviye = y_seviye + 25
            PlanningState.DefaultMode = (MetrajTipi.HesaplamaYontemi)
        End If

        ' Main heading key built from the first two parts of `poz` plus `UiStrings.bOR`. The
        ' heading is redrawn only when it differs from `TitleText`, the key left by the previous
        ' call.
        Dim s_AnaPoz_main As String = poz.Split(".")(0) & UiStrings.FB & poz.Split(".")(1) & UiStrings.bOR
        If PlanningState.TitleText <> s_AnaPoz_main Then
            MetrajAnaPozYaz_2025(s_AnaPoz_main, s_AnaPoz_main, x_limit, MetrajTipi.MalzemePozu2, MetrajTipi.MalzemeAdi, malzeme_pozu)
        End If

        PlanningState.TitleText = s_AnaPoz_main

        ' Second heading level: the first two parts plus the third part floored to hundreds, so
        ' "a.b.1234" gives "a.b" & `FB` & "1200". It is tracked in `NoteText`.
        Dim yekpoz_inMalzemeGrup As Int32 = Math.Round(Math.Floor(CDbl(poz.Split(".")(2)) / 100), 0) * 100
        s_AnaPoz_main = poz.Split(".")(0) & UiStrings.FB & poz.Split(".")(1) & UiStrings.FB & yekpoz_inMalzemeGrup


        If PlanningState.NoteText <> s_AnaPoz_main Then
            MetrajAnaPozYaz_2025(s_AnaPoz_main, s_AnaPoz_main, x_limit, MetrajTipi.MalzemePozu2, MetrajTipi.MalzemeAdi, malzeme_pozu)
        End If

        PlanningState.NoteText = s_AnaPoz_main

        ' The sub-heading is written per distinct `poz`. `HeaderText` is updated only after the
        ' spacing check below, so that check sees the previous value.
        If PlanningState.HeaderText <> poz Then
            MetrajAltPozYaz_2025(poz, poz, x_limit, MetrajTipi.MalzemePozu2, MetrajTipi.MalzemeAdi2, malzeme_pozu)

        End If


        If PlanningState.HeaderText = UiStrings.Bx Or PlanningState.HeaderText <> poz Then
            y_seviye = y_seviye + 15
        End If
        PlanningState.HeaderText = poz

        StringLeft.Alignment = StringAlignment.Near

        ' `malzemeAdc` is the full code with two substrings removed. It is the key for the detail
        ' switch here and for the amount layout switch further down.
        Dim malzemeAdc As String = malzeme_TumPozu.Replace(UiStrings.jw, UiStrings.Bx)

        malzemeAdc = malzemeAdc.Replace(UiStrings.bJr, UiStrings.Bx)

        ' The first matching code of a group turns `ShowDetails` on, and some groups also zero
        ' their running totals so accumulation starts fresh. This method never turns `ShowDetails`
        ' off.
        Select Case malzemeAdc
            Case UiStrings.BjV, UiStrings.jz, UiStrings.Bjv, UiStrings.bIW, UiStrings.LF, UiStrings.Lf, UiStrings.LG, UiStrings.Lg, UiStrings.bIj, UiStrings.aRp  ' kazık
                If PlanningState.ShowDetails = False Then
                    PlanningState.ShowDetails = True
                End If
            Case UiStrings.bMH, UiStrings.jZ, UiStrings.bis, UiStrings.bMh ' montaj
                If PlanningState.ShowDetails = False Then
                    PlanningState.ShowDetails = True
                End If
            Case UiStrings.blX, UiStrings.blz, UiStrings.bOJ ' izolator yatağı
                If PlanningState.ShowDetails = False Then
                    PlanningState.ShowDetails = True
                    PlanningState.WidthTotal = 0 ' KAZIĞIN PEŞİN  SELECT ETTİM
                    PlanningState.HeightTotal = 0 ' MONTAJIN PEŞİN SELECT ETTİM
                End If
            Case UiStrings.biY, UiStrings.jy, UiStrings.bMI, UiStrings.bMi ' demont kazık
                If PlanningState.ShowDetails = False Then
                    PlanningState.ShowDetails = True
                    PlanningState.WidthTotal = 0 ' KAZIĞIN PEŞİN DEMONTAJINI SELECT ETTİM
                    PlanningState.HeightTotal = 0 ' MONTAJIN PEŞİN DEMONTAJINI SELECT ETTİM
                End If
            Case UiStrings.KX, UiStrings.Kx, UiStrings.KY, UiStrings.Ky, UiStrings.KZ, UiStrings.Kz, UiStrings.kA, UiStrings.ka, UiStrings.kB, UiStrings.kb, UiStrings.kC, UiStrings.kc, UiStrings.kD, UiStrings.kd, UiStrings.kE, UiStrings.ke, UiStrings.kF, UiStrings.kf, UiStrings.kG, UiStrings.kg, UiStrings.blr, UiStrings.BKp, UiStrings.blS
                'direk demir
                If PlanningState.ShowDetails = False Then
                    PlanningState.ShowDetails = True
                    PlanningState.DepthTotal = 0
                    PlanningState.AreaTotal = 0
                End If
            Case UiStrings.blv
                If PlanningState.ShowDetails = False Then
                    PlanningState.ShowDetails = True
                    PlanningState.WidthTotal = 0
                    PlanningState.HeightTotal = 0
                End If
        End Select

        ' Left edge of the name column. Each later column advances `x_seviye` by its own
        ' `PlanningState` width: `PrimaryCount`, `SecondaryCount`, `ColumnCount`, `ColumnIndex`,
        ' `DepthLimit` and `DepthIndex`.
        x_seviye = PlanningState.ItemIndex + 15

        ' A `Giydirilmis` book equal to `cY` shows `MalzemeAdi2` instead, unless that name equals
        ' `UiStrings.Bx`.
        Dim malzemeAdi As String = MetrajTipi.MalzemeAdi
        If classplanlama.SecilenBirimFiyatKitabi.Giydirilmis = UiStrings.cY Then
            If MetrajTipi.MalzemeAdi2 <> UiStrings.Bx Then
                malzemeAdi = MetrajTipi.MalzemeAdi2
            End If
        End If

        ' Paired rows append a weight scaled by 2.3 or 1.6 with no decimals. For `Kilo_orjinal`
        ' 500 that is 1150 or 800; `blv` codes get a fixed suffix instead.
        If MetrajTipi.CiftDirek = True Then
            If malzemeAdc.Contains(UiStrings.bjN) Or malzemeAdc.Contains(UiStrings.Kj) Then
                malzemeAdi = malzemeAdi & UiStrings.bOj & FormatNumber(MetrajTipi.Kilo_orjinal * 2.3, 0) & UiStrings.Kk  'BETON İSE KALINLIĞI
            ElseIf malzemeAdc.Contains(UiStrings.bOK) Then
                malzemeAdi = malzemeAdi & UiStrings.bOj & FormatNumber(MetrajTipi.Kilo_orjinal * 1.6, 0) & UiStrings.Kk
            ElseIf malzemeAdc.Contains(UiStrings.blv) Then
                malzemeAdi = malzemeAdi & UiStrings.bOk
            End If
        End If

        ' A name that fits in `PrimaryCount` is drawn on one line. A longer one is drawn inside a
        ' `PrimaryCount` × 50 box and pushes the row down 20 to make room for the wrapped text.
        Dim stringBoy As SizeF = gr_kesif.MeasureString(malzemeAdi, PictureKesif.Font)

        If stringBoy.Width < PlanningState.PrimaryCount Then
            gr_kesif.DrawString(malzemeAdi, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), StringLeft)
        Else
            gr_kesif.DrawString(malzemeAdi, PictureKesif.Font, Brushes.Black, New Rectangle(x_seviye, y_seviye, PlanningState.PrimaryCount, 50), StringLeft)
            y_seviye = y_seviye + 20
        End If

        ' Stays `UiStrings.Bx` unless one of the cases below builds it. It is later appended to
        ' the Excel description for the grouped layouts.
        Dim poz_ismi As String = UiStrings.Bx

        ' Codes containing `bMg` whose third part floors to 1100, 1200 or 1300 show quantity ÷
        ' 1000 in tons and `Kilo_orjinal` × 1000 in kg. A quantity of 2500 shows as 2.50.
        If malzeme_TumPozu.Contains(UiStrings.bMg) Then
            StringLeft.Alignment = StringAlignment.Far
            Select Case CInt(Math.Round(Math.Floor(CDbl(malzeme_TumPozu.Split(".")(2)) / 100), 0) * 100)
                Case 1100, 1200, 1300
                    poz_ismi = FormatNumber(MetrajTipi.metrajMiktari_orjinal / 1000, 2) & UiStrings.bz & PlanningState.ItemTypeToName(ObjLib.olcutip.ton) & UiStrings.bOL & FormatNumber(MetrajTipi.Kilo_orjinal * 1000, -1) & UiStrings.bz & PlanningState.ItemTypeToName(ObjLib.olcutip.kg) & UiStrings.bOl 'ÇELİK DİREK
                    gr_kesif.DrawString(poz_ismi, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.PrimaryCount - 10, y_seviye), StringLeft)
                    StringLeft.Alignment = StringAlignment.Near
            End Select
        End If

        ' The weight annotation is right-aligned against the end of the name column and drawn only
        ' when `Kilo_orjinal` is nonzero. The unit name depends on the code group: the row's own
        ' unit with kilogram, `adet`, or the converted unit.
        If MetrajTipi.Kilo_orjinal <> 0 Then
            StringLeft.Alignment = StringAlignment.Far
            Select Case malzeme_TumPozu
                Case UiStrings.bih, UiStrings.blQ, UiStrings.blq
                    poz_ismi = MetrajTipi.metrajMiktari_orjinal & UiStrings.bz & PlanningState.ItemTypeToName(MetrajTipi.MetrajBirim) & UiStrings.bOL & MetrajTipi.Kilo_orjinal & UiStrings.bz & PlanningState.ItemTypeToName(ObjLib.olcutip.kilogram) & UiStrings.bOl
                    gr_kesif.DrawString(poz_ismi, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.PrimaryCount - 10, y_seviye), StringLeft)
                Case UiStrings.bOJ
                    poz_ismi = MetrajTipi.metrajMiktari_orjinal & UiStrings.bz & PlanningState.ItemTypeToName(MetrajTipi.MetrajBirim) & UiStrings.bOL & MetrajTipi.Kilo_orjinal & UiStrings.bz & PlanningState.ItemTypeToName(ObjLib.olcutip.kilogram) & UiStrings.bOl
                    gr_kesif.DrawString(poz_ismi, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.PrimaryCount - 10, y_seviye), StringLeft)
                Case UiStrings.bMJ, UiStrings.bMj, UiStrings.bMK, UiStrings.bMk
                    poz_ismi = MetrajTipi.metrajMiktari_orjinal & UiStrings.bz & PlanningState.ItemTypeToName(MetrajTipi.MetrajBirim) & UiStrings.bOL & MetrajTipi.Kilo_orjinal & UiStrings.bz & PlanningState.ItemTypeToName(ObjLib.olcutip.kilogram) & UiStrings.bOl
                    gr_kesif.DrawString(poz_ismi, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.PrimaryCount - 10, y_seviye), StringLeft)
                    StringLeft.Alignment = StringAlignment.Near
                Case UiStrings.bMH, UiStrings.jZ, UiStrings.BjV, UiStrings.jz, UiStrings.bis, UiStrings.bMh, UiStrings.Bjv, UiStrings.bIW
                    poz_ismi = MetrajTipi.metrajMiktari_orjinal & UiStrings.bz & PlanningState.ItemTypeToName(MetrajTipi.MetrajBirim) & UiStrings.bOL & MetrajTipi.Kilo_orjinal & UiStrings.bz & PlanningState.ItemTypeToName(ObjLib.olcutip.adet) & UiStrings.bOl
                    gr_kesif.DrawString(poz_ismi, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.PrimaryCount - 10, y_seviye), StringLeft)
                    StringLeft.Alignment = StringAlignment.Near

                Case UiStrings.bls, UiStrings.bjb, UiStrings.blT, UiStrings.blt, UiStrings.blU, UiStrings.blu
                    poz_ismi = MetrajTipi.metrajMiktari_orjinal & UiStrings.bOM & MetrajTipi.Kilo_orjinal & UiStrings.bz & PlanningState.ItemTypeToName(MetrajTipi.MetrajCevrilenBirim) & UiStrings.bOl
                    gr_kesif.DrawString(poz_ismi, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.PrimaryCount - 10, y_seviye), StringLeft)
                    StringLeft.Alignment = StringAlignment.Near
                Case UiStrings.biY, UiStrings.jy, UiStrings.bMI, UiStrings.bMi
                    poz_ismi = MetrajTipi.metrajMiktari_orjinal & UiStrings.bOr & MetrajTipi.Kilo_orjinal & UiStrings.bOS
                    gr_kesif.DrawString(poz_ismi, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.PrimaryCount - 10, y_seviye), StringLeft)
                    StringLeft.Alignment = StringAlignment.Near
                Case UiStrings.LF, UiStrings.Lf, UiStrings.LG, UiStrings.Lg, UiStrings.bIj, UiStrings.aRp
                    poz_ismi = MetrajTipi.metrajMiktari_orjinal & UiStrings.bOr & MetrajTipi.Kilo_orjinal & UiStrings.bOS
                    gr_kesif.DrawString(poz_ismi, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.PrimaryCount - 10, y_seviye), StringLeft)
                    StringLeft.Alignment = StringAlignment.Near
            End Select

        End If


        ' Changes `Olcu` on the fetched object itself. The quantity format, the unit column and
        ' the Excel unit below all follow this change.
        If poz_malzeme_yeni.Malzemeadi.Contains(UiStrings.bOm) Then 'KABLO İSE METRE
            poz_malzeme_yeni.Olcu = ObjLib.olcutip.MT
        End If


        StringLeft.Alignment = StringAlignment.Far
        x_seviye = x_seviye + PlanningState.PrimaryCount
        ' The listed units print the quantity with two decimals. Any other unit, including `MT`,
        ' prints the `Double` through default string conversion.
        Select Case poz_malzeme_yeni.Olcu
            Case ObjLib.olcutip.adet, ObjLib.olcutip.m3, ObjLib.olcutip.m2, ObjLib.olcutip.metretul, ObjLib.olcutip.ton, ObjLib.olcutip.km, ObjLib.olcutip.bakim, ObjLib.olcutip.litre
                gr_kesif.DrawString(FormatNumber(MetrajTipi.metrajMiktari, 2), PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.SecondaryCount - 10, y_seviye), StringLeft)
            Case Else
                gr_kesif.DrawString(MetrajTipi.metrajMiktari, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.SecondaryCount - 10, y_seviye), StringLeft)
        End Select

        StringLeft.Alignment = StringAlignment.Center
        x_seviye = x_seviye + PlanningState.SecondaryCount
        gr_kesif.DrawString(PlanningState.ItemTypeToName(poz_malzeme_yeni.Olcu).ToUpper, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.ColumnCount / 2 - 5, y_seviye), StringLeft)
        x_seviye = x_seviye + PlanningState.ColumnCount

        StringLeft.Alignment = StringAlignment.Far
        gr_kesif.DrawString(FormatNumber(poz_fiyat, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.ColumnIndex - 10, y_seviye), StringLeft)
        x_seviye = x_seviye + PlanningState.ColumnIndex
        StringLeft.Alignment = StringAlignment.Far
        ' The row amount is quantity × material price. For a `cY` book, codes of six or more
        ' characters whose first six match the list also multiply by `Kilo_orjinal`: 3 × 50 × 2 =
        ' 300.
        Dim poztoplamtutarı As Double = MetrajTipi.metrajMiktari * poz_fiyat


        If classplanlama.SecilenBirimFiyatKitabi.Giydirilmis = UiStrings.cY Then
            If malzeme_TumPozu.Length > 5 Then
                Select Case Strings.Left(malzeme_TumPozu, 6)
                    Case UiStrings.bON, UiStrings.bOn, UiStrings.bOO, UiStrings.bOo, UiStrings.bOP, UiStrings.bOp
                        poztoplamtutarı = MetrajTipi.metrajMiktari * MetrajTipi.Kilo_orjinal * poz_fiyat
                End Select
            End If
        End If


        gr_kesif.DrawString(FormatNumber(poztoplamtutarı, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.DepthLimit - 10, y_seviye), StringLeft)

        ' Accumulates the return value: the row amount plus any group-total or transport amounts
        ' added below.
        Dim direk_miktarı As Double = 0
        ' For `blv` rows while details are on, the original quantity is added to one of five
        ' totals chosen by `MalzemePozu`. Paired rows use a separate set of five; an unmatched
        ' code adds nothing.
        If malzeme_TumPozu = UiStrings.blv AndAlso PlanningState.ShowDetails = True Then
            If MetrajTipi.CiftDirek = False Then
                Select Case MetrajTipi.MalzemePozu
                    Case UiStrings.biI
                        PlanningState.VolumeTotal = PlanningState.VolumeTotal + MetrajTipi.metrajMiktari_orjinal
                    Case UiStrings.biJ
                        PlanningState.WeightTotal = PlanningState.WeightTotal + MetrajTipi.metrajMiktari_orjinal
                    Case UiStrings.biK
                        PlanningState.LengthTotal = PlanningState.LengthTotal + MetrajTipi.metrajMiktari_orjinal
                    Case UiStrings.biL
                        PlanningState.UnitTotal = PlanningState.UnitTotal + MetrajTipi.metrajMiktari_orjinal
                    Case UiStrings.biM
                        PlanningState.CostTotal = PlanningState.CostTotal + MetrajTipi.metrajMiktari_orjinal
                End Select
            Else
                Select Case MetrajTipi.MalzemePozu
                    Case UiStrings.biI
                        PlanningState.MarginTotal = PlanningState.MarginTotal + MetrajTipi.metrajMiktari_orjinal
                    Case UiStrings.biJ
                        PlanningState.GrandTotal = PlanningState.GrandTotal + MetrajTipi.metrajMiktari_orjinal
                    Case UiStrings.biK
                        PlanningState.SubTotal = PlanningState.SubTotal + MetrajTipi.metrajMiktari_orjinal
                    Case UiStrings.biL
                        PlanningState.TaxTotal = PlanningState.TaxTotal + MetrajTipi.metrajMiktari_orjinal
                    Case UiStrings.biM
                        PlanningState.NetTotal = PlanningState.NetTotal + MetrajTipi.metrajMiktari_orjinal
                End Select
            End If
        End If

        ' Grouped codes print one amount at the right edge (`x_limit` − 5) and skip the assembly
        ' columns. All other codes fall to the last branch, which prints the assembly unit price
        ' and amount columns.
        Select Case malzemeAdc
            Case UiStrings.blX, UiStrings.blz, UiStrings.bOJ
                StringLeft.Alignment = StringAlignment.Far

                ' For example, quantity 4 at price 25 gives 100. Here the Excel amount and row
                ' total are the same figure.
                direk_miktarı = MetrajTipi.metrajMiktari * poz_fiyat
                x_seviye = x_limit - 5
                gr_kesif.DrawString(FormatNumber(direk_miktarı, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), StringLeft)
                y_seviye = y_seviye + 0


                metraj_excel_satir_ekle(MetrajTipi.HesaplamaYontemi, excelsatirbilgi.malzeme, malzeme_pozu, malzemeAdi & UiStrings.bOQ & poz_ismi _
                                        , MetrajTipi.metrajMiktari, PlanningState.ItemTypeToName(poz_malzeme_yeni.Olcu).ToUpper, poz_fiyat _
                                        , MetrajTipi.metrajMiktari * poz_fiyat, 0, 0, direk_miktarı, 0)

                ' `WidthTotal` accumulates quantity × unit weight for the group until a total
                ' helper closes it.
                If PlanningState.ShowDetails = True Then
                    PlanningState.WidthTotal = PlanningState.WidthTotal + (MetrajTipi.metrajMiktari_orjinal * MetrajTipi.Kilo_orjinal)
                End If
                ' When the full code differs from `poz2`, the group total is drawn here, padded by
                ' 10 above and below, and its returned amount is added to this row's result.
                If PlanningState.ShowDetails = True AndAlso malzeme_TumPozu <> poz2 Then
                    y_seviye = y_seviye + 10
                    direk_miktarı = direk_miktarı + Metraj_Beton_direk_toplam_yaz(MetrajTipi, montaj_fiyat, demontaj_fiyat, MetrajTipi.CiftDirek, montaj_pozu)
                    y_seviye = y_seviye + 10
                End If

            Case UiStrings.biY, UiStrings.jy, UiStrings.bMI, UiStrings.bMi 'demont
                direk_miktarı = MetrajTipi.metrajMiktari * poz_fiyat

                ' Applies the same `Kilo_orjinal` weighting as the row amount above, so the
                ' right-edge total matches the amount column. The Excel amount column below still
                ' receives quantity × price.
                If classplanlama.SecilenBirimFiyatKitabi.Giydirilmis = UiStrings.cY Then
                    If malzeme_TumPozu.Length > 5 Then
                        Select Case Strings.Left(malzeme_TumPozu, 6)
                            Case UiStrings.bON, UiStrings.bOn, UiStrings.bOO, UiStrings.bOo, UiStrings.bOP, UiStrings.bOp
                                direk_miktarı = MetrajTipi.metrajMiktari * MetrajTipi.Kilo_orjinal * poz_fiyat
                        End Select
                    End If
                End If

                x_seviye = x_limit - 5
                gr_kesif.DrawString(FormatNumber(direk_miktarı, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), StringLeft)
                metraj_excel_satir_ekle(MetrajTipi.HesaplamaYontemi, excelsatirbilgi.malzeme, malzeme_pozu, malzemeAdi & UiStrings.bOQ & poz_ismi _
                                        , MetrajTipi.metrajMiktari, PlanningState.ItemTypeToName(poz_malzeme_yeni.Olcu).ToUpper, poz_fiyat _
                                        , MetrajTipi.metrajMiktari * poz_fiyat, 0, 0, direk_miktarı, 0)
                ' Single rows add quantity × weight to `WidthTotal`; paired rows add 2.3 ×
                ' quantity × weight to `HeightTotal`.
                If PlanningState.ShowDetails = True Then
                    If MetrajTipi.CiftDirek = False Then
                        PlanningState.WidthTotal = PlanningState.WidthTotal + (MetrajTipi.metrajMiktari_orjinal * MetrajTipi.Kilo_orjinal)
                    Else
                        PlanningState.HeightTotal = PlanningState.HeightTotal + (2.3 * MetrajTipi.metrajMiktari_orjinal * MetrajTipi.Kilo_orjinal)
                    End If
                End If
                If PlanningState.ShowDetails = True AndAlso malzeme_TumPozu <> poz2 Then
                    ' If nothing has been accumulated yet, `WidthTotal` is seeded with the row
                    ' quantity so the total helper has a nonzero base.
                    If PlanningState.WidthTotal = 0 Then PlanningState.WidthTotal = MetrajTipi.metrajMiktari
                    y_seviye = y_seviye + 15
                    direk_miktarı = direk_miktarı + Metraj_Beton_direk_toplam_yaz(MetrajTipi, montaj_fiyat, demontaj_fiyat, MetrajTipi.CiftDirek, montaj_pozu)
                    y_seviye = y_seviye + 0
                End If
            Case UiStrings.KX, UiStrings.Kx, UiStrings.KY, UiStrings.Ky, UiStrings.KZ, UiStrings.Kz, UiStrings.kA, UiStrings.ka, UiStrings.kB, UiStrings.kb, UiStrings.kC, UiStrings.kc, UiStrings.kD, UiStrings.kd, UiStrings.kE, UiStrings.ke, UiStrings.kF, UiStrings.kf, UiStrings.kG, UiStrings.kg, UiStrings.blr, UiStrings.BKp, UiStrings.blS, UiStrings.BjV, UiStrings.jz, UiStrings.LF, UiStrings.Lf, UiStrings.LG, UiStrings.Lg, UiStrings.bIj, UiStrings.aRp
                StringLeft.Alignment = StringAlignment.Far
                direk_miktarı = MetrajTipi.metrajMiktari * poz_fiyat
                x_seviye = x_limit - 5
                gr_kesif.DrawString(FormatNumber(direk_miktarı, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), StringLeft)
                metraj_excel_satir_ekle(MetrajTipi.HesaplamaYontemi, excelsatirbilgi.malzeme, malzeme_pozu, malzemeAdi & UiStrings.bOQ & poz_ismi _
                                        , MetrajTipi.metrajMiktari, PlanningState.ItemTypeToName(poz_malzeme_yeni.Olcu).ToUpper, poz_fiyat _
                                        , MetrajTipi.metrajMiktari * poz_fiyat, 0, 0, direk_miktarı, 0)
                ' Single rows add to `DepthTotal`; paired rows add 1.6 × quantity × weight to
                ' `AreaTotal`. Closing the group also zeroes `WidthTotal` and `HeightTotal`.
                If PlanningState.ShowDetails = True Then
                    If MetrajTipi.CiftDirek = False Then
                        PlanningState.DepthTotal = PlanningState.DepthTotal + (MetrajTipi.metrajMiktari_orjinal * MetrajTipi.Kilo_orjinal)
                    Else
                        PlanningState.AreaTotal = PlanningState.AreaTotal + (1.6 * MetrajTipi.metrajMiktari_orjinal * MetrajTipi.Kilo_orjinal)
                    End If
                End If
                If PlanningState.ShowDetails = True AndAlso malzeme_TumPozu <> poz2 Then
                    y_seviye = y_seviye + 15
                    direk_miktarı = direk_miktarı + Metraj_Beton_direk_toplam_yaz(MetrajTipi, montaj_fiyat, demontaj_fiyat, MetrajTipi.CiftDirek, montaj_pozu)
                    PlanningState.WidthTotal = 0
                    PlanningState.HeightTotal = 0
                End If
            Case UiStrings.bMH, UiStrings.jZ, UiStrings.bis, UiStrings.bMh, UiStrings.Bjv, UiStrings.bIW
                StringLeft.Alignment = StringAlignment.Far
                direk_miktarı = MetrajTipi.metrajMiktari * poz_fiyat
                x_seviye = x_limit - 5
                gr_kesif.DrawString(FormatNumber(direk_miktarı, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), StringLeft)
                ' This branch passes `direk_miktarı` as both the material amount and the total,
                ' and closes through `Metraj_Demir_direk_toplam_yaz` rather than the concrete
                ' helper.
                metraj_excel_satir_ekle(MetrajTipi.HesaplamaYontemi, excelsatirbilgi.malzeme, malzeme_pozu, malzemeAdi & UiStrings.bOQ & poz_ismi _
                                        , MetrajTipi.metrajMiktari, PlanningState.ItemTypeToName(poz_malzeme_yeni.Olcu).ToUpper, poz_fiyat _
                                        , direk_miktarı, 0, 0, direk_miktarı, 0)
                If PlanningState.ShowDetails = True Then
                    If MetrajTipi.CiftDirek = False Then
                        PlanningState.WidthTotal = PlanningState.WidthTotal + (MetrajTipi.metrajMiktari_orjinal * MetrajTipi.Kilo_orjinal)
                    Else
                        PlanningState.HeightTotal = PlanningState.HeightTotal + (2.3 * MetrajTipi.metrajMiktari_orjinal * MetrajTipi.Kilo_orjinal)
                    End If

                End If
                If PlanningState.ShowDetails = True AndAlso malzeme_TumPozu <> poz2 Then
                    y_seviye = y_seviye + 15
                    direk_miktarı = direk_miktarı + Metraj_Demir_direk_toplam_yaz(MetrajTipi, montaj_fiyat, demontaj_fiyat)
                    PlanningState.WidthTotal = 0
                    PlanningState.HeightTotal = 0
                End If
            ' Ungrouped codes print the assembly unit price and amount, then a total of quantity ×
            ' (material + assembly + disassembly). `demontaj_fiyat` is not assigned in this
            ' method, so quantity 4 with prices 10 and 5 gives 60.
            Case Else
                x_seviye = x_seviye + PlanningState.DepthLimit
                StringLeft.Alignment = StringAlignment.Far
                gr_kesif.DrawString(FormatNumber(montaj_fiyat, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.DepthIndex - 10, y_seviye), StringLeft)
                x_seviye = x_seviye + PlanningState.DepthIndex
                StringLeft.Alignment = StringAlignment.Far
                gr_kesif.DrawString(FormatNumber(MetrajTipi.metrajMiktari * montaj_fiyat, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.EntryCount - 10, y_seviye), StringLeft)
                direk_miktarı = MetrajTipi.metrajMiktari * (poz_fiyat + montaj_fiyat + demontaj_fiyat)
                x_seviye = x_limit - 5
                gr_kesif.DrawString(FormatNumber(direk_miktarı, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), StringLeft)
                metraj_excel_satir_ekle(MetrajTipi.HesaplamaYontemi, excelsatirbilgi.malzeme, malzeme_pozu, malzemeAdi _
                                        , MetrajTipi.metrajMiktari, PlanningState.ItemTypeToName(poz_malzeme_yeni.Olcu).ToUpper, poz_fiyat _
                                        , MetrajTipi.metrajMiktari * poz_fiyat, montaj_fiyat, MetrajTipi.metrajMiktari * montaj_fiyat, direk_miktarı, 0)

        End Select
        ' Each row advances 15, plus 10 more when `poz2` is set and differs from this code,
        ' leaving a gap before a new item group.
        y_seviye = y_seviye + 15
        If poz2 <> UiStrings.Bx AndAlso malzeme_TumPozu <> poz2 Then
            y_seviye = y_seviye + 10
        End If

        ' Each transport helper adds its amount when this code contains its marker but `poz2` does
        ' not. The three checks are independent, so more than one can fire on the same row.
        If malzeme_TumPozu.Contains(UiStrings.bLQ) And poz2.Contains(UiStrings.bLQ) = False Then

            direk_miktarı = direk_miktarı + Metraj_beton_direk_nakliye_hesap()

        End If

        If malzeme_TumPozu.Contains(UiStrings.bnQ) And poz2.Contains(UiStrings.bnQ) = False Then
            direk_miktarı = direk_miktarı + Metraj_beton_travers_nakliye_hesap()
        End If

        If malzeme_TumPozu.Contains(UiStrings.blv) And poz2.Contains(UiStrings.blv) = False Then
            direk_miktarı = direk_miktarı + Metraj_agac_direk_nakliye_hesap()
        End If

        ' Copies the project flag into `NoSelection` on every call, so the last drawn row decides
        ' its value.
        PlanningState.NoSelection = MetrajTipi.ProjeTipi_Musterek_or_UzunAralikli

        StringLeft.Dispose()
        Return direk_miktarı
    End Function

End Class
End Namespace
