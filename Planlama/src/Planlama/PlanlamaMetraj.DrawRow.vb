' Draws one quantity-takeoff row onto the shared `gr_kesif` surface and records each drawn line
' through `metraj_excel_satir_ekle`. `DrawMetrajRow` first resolves the material and assembly
' names and looks up their records by name from `classplanlama.SecilenBirimFiyatKitabi`. It then
' picks a unit price and an assembly price from `metraj.HesaplamaYontemi`, writes any group,
' heading and note lines, and draws the row's columns from left to right. It finally adds closing
' summaries and transport amounts. Progress is carried between calls in form fields (`y_seviye`,
' `x_seviye`) and `PlanningState` markers and totals, so rows must be drawn in sequence for
' headings to appear once per group and totals to accumulate.
Imports WeifenLuo.WinFormsUI.Docking
Imports ObjLib
Imports App.Symbols
Imports Localization

Namespace Planlama
Partial Public Class PlanlamaMetraj
    Inherits DockContent

    ''' <summary>
    ''' Returns the row's total amount plus any summary or transport amounts that the later helper
    ''' calls add to it. `y_seviye` is left below the row for the next call. `yazilacakalan` is the
    ''' right edge used for separator lines and the total column. `birimfiyatad_alternatif` is
    ''' compared with `birimfiyatad` to decide whether closing summaries, transport lines and extra
    ''' spacing are written. `hucreno` is only passed on to `GetPozMontaj`.
    ''' </summary>
    Private Function DrawMetrajRow(metrajad As String, birimfiyatad As String, birimfiyatad_alternatif As String, kazimalzemead As String, metraj As MetrajPozTip, yazilacakalan As Integer, hucreno As String) As Double
        Dim birimfiyat As Double = 0
        ' Stays 0 unless the method is `Kazı_Temel_Toplam`, so every other calculation method
        ' draws a zero material price and a zero material amount.
        Dim kazimmalzemeBirimFiyatı As Double = 0
        ' Stays 0 when `HesaplamaYontemi` matches none of the four branches below, or when the
        ' level taken from `PlanningState.RowCount` is outside 1 to 3.
        Dim BirimFiyat_montajihzarat As Double = 0
        Dim yazilacakad_direk_tahkim As String = kazimalzemead
        ' A single `StringFormat` is shared by every `DrawString` in this method. Its `Alignment`
        ' is set again before each column because earlier branches leave it as `Near`, `Far` or
        ' `Center`. It is disposed just before returning.
        Dim sf As New StringFormat()

        sf.Alignment = StringAlignment.Center
        ' The material name is resolved first because `GetPozMontaj` receives the resolved name,
        ' not the caller's raw `kazimalzemead`.
        kazimalzemead = GetPozmalzeme(birimfiyatad, kazimalzemead)
        yazilacakad_direk_tahkim = GetPozMontaj(metraj, birimfiyatad, kazimalzemead, hucreno)
        ' When no material name resolves, the price code itself is used as the lookup key for both
        ' the material record and the assembly record.
        If kazimalzemead = UiStrings.Bos Then
            kazimalzemead = birimfiyatad
            yazilacakad_direk_tahkim = birimfiyatad
        End If

        ' Any name containing `Beton_direk` clears both lookup names. Both records below then stay
        ' as default `New malzeme` instances, unless a record happens to be registered under the
        ' empty name. The row quantity is stored in the form field
        ' `nakliyeye_esas_Beton_direk_kilo`.
        If kazimalzemead.Contains(UiStrings.Beton_direk) Then
            kazimalzemead = UiStrings.Bos
            yazilacakad_direk_tahkim = UiStrings.Bos
            nakliyeye_esas_Beton_direk_kilo = metraj.metrajMiktari
        End If

        Dim IlgiliKalemKazimOrjinal As New malzeme
        ' Late-bound lookup on the selected price book. It reads the member named by
        ' `MalzemelerUyesi`, asks `MalzemeKayitliUyesi` whether the key exists, and fetches the
        ' record with `MalzemeAlUyesi`. The key with the `Kazim` suffix is tried before the bare
        ' name. If neither key exists, the default record is kept and its prices are zero. A
        ' misspelled member name only fails at run time.
        If CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeKayitliUyesi, CallType.Get, kazimalzemead & UiStrings.Kazim) Then
            IlgiliKalemKazimOrjinal = CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeAlUyesi, CallType.Get, kazimalzemead & UiStrings.Kazim)
        ElseIf CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeKayitliUyesi, CallType.Get, kazimalzemead) Then
            IlgiliKalemKazimOrjinal = CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeAlUyesi, CallType.Get, kazimalzemead)
        End If

        ' Only the `Kazı_Temel_Toplam` method carries a material unit price. For every other
        ' method, `kazimmalzemeBirimFiyatı` stays 0 and only the assembly price from further down
        ' applies.
        If metraj.HesaplamaYontemi = HesaplaTipi.Kazı_Temel_Toplam Then
            kazimmalzemeBirimFiyatı = IlgiliKalemKazimOrjinal.Fiyat_malzeme

            ' A double-pole row scales the base price by code. For example, with `Fiyat_malzeme` =
            ' 40, `CO_ART` gives 80, while `Siev_SCO`, `KiymetliDireklerde_Boyama` and the two
            ' `REVIZE` codes give 104. Single-pole rows keep 40.
            Select Case birimfiyatad
                Case UiStrings.CO_ART
                    If metraj.CiftDirek Then kazimmalzemeBirimFiyatı *= 2
                Case UiStrings.Siev_SCO,
                     UiStrings.KiymetliDireklerde_Boyama
                    If metraj.CiftDirek Then kazimmalzemeBirimFiyatı *= 2.6
                Case UiStrings.REVIZE_CO_SIEV_KAPAT,
                     UiStrings.REVIZE_CO_SIEV_SIREYLE
                    If metraj.CiftDirek Then kazimmalzemeBirimFiyatı *= 2.6
            End Select

            ' For codes containing `BT_Siev_Kap_NKR`, a double pole discards any multiplier from
            ' the `Select` above. It restarts from the base price and adds the `Fiyat_malzeme` of
            ' the `Cift_Tekli_Direk_Fiyat_Farki` record, for example 40 + 15 = 55.
            If birimfiyatad.Contains(UiStrings.BT_Siev_Kap_NKR) Then

                If metraj.CiftDirek Then
                    kazimmalzemeBirimFiyatı = IlgiliKalemKazimOrjinal.Fiyat_malzeme
                    ' If the price-difference record is not registered, the double-pole price is
                    ' just the unmodified base price.
                    If CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeKayitliUyesi, CallType.Get, UiStrings.Cift_Tekli_Direk_Fiyat_Farki) Then
                        Dim İlgiliKalemFark As malzeme = CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeAlUyesi, CallType.Get, UiStrings.Cift_Tekli_Direk_Fiyat_Farki)
                        kazimmalzemeBirimFiyatı += İlgiliKalemFark.Fiyat_malzeme
                    End If
                End If


            End If

        End If

        Dim IlgiliKalemMontajOrjinal As New malzeme
        ' Same two-step lookup as the material record, keyed on the assembly name from
        ' `GetPozMontaj`. This record supplies the `Montaj`, `demontaj` and `ihzarat` levels used
        ' below.
        If CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeKayitliUyesi, CallType.Get, yazilacakad_direk_tahkim & UiStrings.Kazim) Then
            IlgiliKalemMontajOrjinal = CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeAlUyesi, CallType.Get, yazilacakad_direk_tahkim & UiStrings.Kazim)
        ElseIf CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeKayitliUyesi, CallType.Get, yazilacakad_direk_tahkim) Then
            IlgiliKalemMontajOrjinal = CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeAlUyesi, CallType.Get, yazilacakad_direk_tahkim)
        End If

        Select Case metraj.MalzemePozu
            Case UiStrings.Tahkim_Ceviri
                CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeAlUyesi, CallType.Get, UiStrings.Beton_Direk_TahkimKazi1)
                CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeAlUyesi, CallType.Get, UiStrings.Beton_Direk_TahkimKazi2)
                CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeAlUyesi, CallType.Get, UiStrings.Beton_Direk_TahkimKazi3)
            Case UiStrings.Tahkim_Nakliye
                CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeAlUyesi, CallType.Get, UiStrings.Beton_Direk_TahkimNakliye1)
                CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeAlUyesi, CallType.Get, UiStrings.Beton_Direk_TahkimNakliye2)
                CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeAlUyesi, CallType.Get, UiStrings.Beton_Direk_TahkimNakliye3)
            Case UiStrings.Siev_Kap_Tahkim_Ceviri
                CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeAlUyesi, CallType.Get, UiStrings.Beton_Direk_SievTahkimKazi1)
                CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeAlUyesi, CallType.Get, UiStrings.Beton_Direk_SievTahkimKazi2)
                CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MalzemelerUyesi, CallType.Get), UiStrings.MalzemeAlUyesi, CallType.Get, UiStrings.Beton_Direk_SievTahkimKazi3)
            Case UiStrings.Siev_Kap_Tahkim_Nakliye
        End Select

        ' The level index chooses between the level-1, level-2 and level-3 fields of the assembly
        ' record. A negative row quantity always forces level 1, whatever `RowCount` holds.
        Dim demiryığını As Integer = PlanningState.RowCount
        If metraj.metrajMiktari < 0 Then demiryığını = 1
        Dim mtmlzadi As String = UiStrings.Bos
        ' Each calculation method sets the group label drawn in the heading block below and the
        ' field used as the assembly unit price: `Montaj` levels for the two install methods and
        ' `demontaj` levels for `Kazı_Temel_Sile`.
        If metraj.HesaplamaYontemi = HesaplaTipi.Kazı_Temel_Toplam Then
            mtmlzadi = UiStrings.GoturulenMontaj
            Select Case demiryığını
                Case 1
                    BirimFiyat_montajihzarat = IlgiliKalemMontajOrjinal.Montaj1
                Case 2
                    BirimFiyat_montajihzarat = IlgiliKalemMontajOrjinal.Montaj2
                Case 3
                    BirimFiyat_montajihzarat = IlgiliKalemMontajOrjinal.Montaj3
            End Select
        ElseIf metraj.HesaplamaYontemi = HesaplaTipi.Kazı_Temel_Sadece Then
            mtmlzadi = UiStrings.Goturulen_kazi_montaj
            Select Case demiryığını
                Case 1
                    BirimFiyat_montajihzarat = IlgiliKalemMontajOrjinal.Montaj1
                Case 2
                    BirimFiyat_montajihzarat = IlgiliKalemMontajOrjinal.Montaj2
                Case 3
                    BirimFiyat_montajihzarat = IlgiliKalemMontajOrjinal.Montaj3

            End Select
        ElseIf metraj.HesaplamaYontemi = HesaplaTipi.Kazı_Temel_Sile Then
            mtmlzadi = UiStrings.Sokulen_kazi_montaj
            Select Case demiryığını
                Case 1
                    BirimFiyat_montajihzarat = IlgiliKalemMontajOrjinal.demontaj1
                Case 2
                    BirimFiyat_montajihzarat = IlgiliKalemMontajOrjinal.demontaj2
                Case 3
                    BirimFiyat_montajihzarat = IlgiliKalemMontajOrjinal.demontaj3
            End Select
        ElseIf metraj.HesaplamaYontemi = HesaplaTipi.Kazı_Temel_Sadece_Ihzarat_Haric Then
            mtmlzadi = UiStrings.Goturulen_kazi_ihzarat_haric
            ' When the book's `KDinamikUyesi` member equals `KTurkTL`, the price is `ihzarat1`
            ' regardless of level. Otherwise the level's `Montaj` value is reduced by 1.25 times
            ' the matching `ihzarat` value.
            If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.KDinamikUyesi, CallType.Get) = UiStrings.KTurkTL Then
                BirimFiyat_montajihzarat = IlgiliKalemMontajOrjinal.ihzarat1
            Else
                Select Case demiryığını
                    Case 1
                        ' Example: `Montaj1` = 100 and `ihzarat1` = 20 give 100 − 1.25 × 20 = 75.
                        BirimFiyat_montajihzarat = IlgiliKalemMontajOrjinal.Montaj1 - (1.25 * IlgiliKalemMontajOrjinal.ihzarat1)
                    Case 2
                        BirimFiyat_montajihzarat = IlgiliKalemMontajOrjinal.Montaj2 - (1.25 * IlgiliKalemMontajOrjinal.ihzarat2)
                    Case 3
                        BirimFiyat_montajihzarat = IlgiliKalemMontajOrjinal.Montaj3 - (1.25 * IlgiliKalemMontajOrjinal.ihzarat3)
                End Select
            End If
        End If

        '________----------------BAŞLIKLAR--------------------------<<<<<<<<<<<<<<<<<<<
        If PlanningState.DefaultMode <> metraj.HesaplamaYontemi Then
            ' The group heading is written only when the calculation method differs from the one
            ' stored in `PlanningState.DefaultMode`. A run of rows with the same method therefore
            ' gets a single heading. It occupies 10 pixels before and 25 pixels of its own.
            y_seviye += 10
            ' The framing lines are skipped while the cursor is still near the top, at 40 or less
            ' after the 10-pixel step.
            If y_seviye > 40 Then
                gr_kesif.DrawLine(Pens.Black, New Point(10, y_seviye), New Point(yazilacakalan, y_seviye))
                gr_kesif.DrawLine(Pens.Black, New Point(10, y_seviye + 25), New Point(yazilacakalan, y_seviye + 25))
            End If
            sf.Alignment = StringAlignment.Near
            gr_kesif.DrawString(mtmlzadi, fontItalic, Brushes.Blue, New Point(x_seviye + PlanningState.ItemIndex + 4, y_seviye + 4), sf)
            metraj_excel_satir_ekle(metraj.HesaplamaYontemi, excelsatirbilgi.demMontaj, kazimalzemead, mtmlzadi, 0, 0, 0, 0, 0, 0, 0, 0)
            y_seviye += 25
            ' Storing the method here is what suppresses the heading for the following rows of the
            ' same method.
            PlanningState.DefaultMode = metraj.HesaplamaYontemi
        End If

        ' The main item heading is written when no title is stored, or when the first
        ' dot-separated segment of `PlanningState.TitleText` differs from that of `metrajad`.
        ' `TitleText` is not changed in this method.
        If PlanningState.TitleText = UiStrings.Bos Then
            MetrajAnaPozYaz(metrajad, birimfiyatad, yazilacakalan, metraj.MalzemePozu2, metraj.MalzemeAdi, kazimalzemead)
        Else
            Dim ilk_eleman As String() = PlanningState.TitleText.Split(".")
            Dim iki_kalem_eleman As String() = metrajad.Split(".")

            If ilk_eleman(0) <> iki_kalem_eleman(0) Then
                MetrajAnaPozYaz(metrajad, birimfiyatad, yazilacakalan, metraj.MalzemePozu2, metraj.MalzemeAdi, kazimalzemead)
            End If
        End If

        ' The number of dot-separated segments in the price code selects how many heading levels
        ' are considered. Codes with one segment, or with more than five, get no sub-headings
        ' here.
        Dim kalemler As String() = birimfiyatad.Split(".")

        ' Two-segment codes: the sub-heading is written once while `NoteText` differs from the
        ' code, and is followed by 15 pixels of spacing.
        If kalemler.Count = 2 Then
            If PlanningState.NoteText <> birimfiyatad Then
                MetrajAltPozYaz(metrajad, birimfiyatad, yazilacakalan, metraj.MalzemePozu2, metraj.MalzemeAdi2, kazimalzemead)
                If PlanningState.NoteText = UiStrings.Bos Or PlanningState.NoteText <> birimfiyatad Then y_seviye += 15
            End If
        ElseIf kalemler.Count = 3 Then

            ' For three-segment codes, the first two segments form the parent group, which is
            ' written only when it differs from `NoteText`.
            Dim birinci_kalem As String = kalemler(0) & UiStrings.KesmeNokta & kalemler(1)
            If PlanningState.NoteText <> birinci_kalem Then
                ' The parent heading is written by the first of these sub-item registry checks
                ' that succeeds, each adding 10 pixels. The checks use the full code, then the
                ' segments rejoined with `KesmeNokta`, then segments two and three joined with
                ' `Kampanyali_direk_metraj_noktasi`. If none is registered, no parent heading is
                ' drawn.
                If CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.AltPozlarUyesi, CallType.Get), UiStrings.AltPozKayitliUyesi, CallType.Get, birimfiyatad) Then
                    MetrajAltPozYaz(metrajad, birinci_kalem, yazilacakalan, metraj.MalzemePozu2, metraj.MalzemeAdi2, kazimalzemead)
                    y_seviye += 10
                ElseIf CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.AltPozlarUyesi, CallType.Get), UiStrings.AltPozKayitliUyesi, CallType.Get, kalemler(0) & UiStrings.KesmeNokta & kalemler(1) & UiStrings.KesmeNokta & kalemler(2)) Then
                    MetrajAltPozYaz(kalemler(0) & UiStrings.KesmeNokta & kalemler(1), kalemler(0) & UiStrings.KesmeNokta & kalemler(1) & UiStrings.KesmeNokta & kalemler(2), yazilacakalan, metraj.MalzemePozu2, metraj.MalzemeAdi2, kazimalzemead)
                    y_seviye += 10
                ElseIf CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.AltPozlarUyesi, CallType.Get), UiStrings.AltPozKayitliUyesi, CallType.Get, kalemler(0) & UiStrings.KesmeNokta & kalemler(1) & UiStrings.Kampanyali_direk_metraj_noktasi & kalemler(2)) Then
                    MetrajAltPozYaz(metrajad, kalemler(0) & UiStrings.KesmeNokta & kalemler(1) & UiStrings.Kampanyali_direk_metraj_noktasi & kalemler(2), yazilacakalan, metraj.MalzemePozu2, metraj.MalzemeAdi2, kazimalzemead)
                    y_seviye += 10
                End If

            End If
            ' The three-segment code is the marker kept in `PlanningState.HeaderText`. Its heading
            ' is redrawn whenever the marker differs.
            Dim yazilan_kalem As String = kalemler(0) & UiStrings.KesmeNokta & kalemler(1) & UiStrings.KesmeNokta & kalemler(2)
            If PlanningState.HeaderText <> yazilan_kalem Then
                MetrajAltPozYaz(metrajad, kalemler(0) & UiStrings.KesmeNokta & kalemler(1) & UiStrings.KesmeNokta & kalemler(2), yazilacakalan, metraj.MalzemePozu2, metraj.MalzemeAdi2, kazimalzemead)
            End If

            'elektrik bilgileri yazılıyor
            If birimfiyatad.Contains(UiStrings.Elektrik) Then
                Dim yaz As Boolean = False
                ' Electrical notes are written for double-pole codes only while `SuffixText` is
                ' empty. For `Kutendirek` codes they are written only while `SuffixText` equals
                ' `Metraj_tipi_Cu_Al`. Any other combination writes nothing.
                If birimfiyatad.Contains(UiStrings.Ciftdirek) And PlanningState.SuffixText = UiStrings.Bos Then
                    yaz = True
                ElseIf birimfiyatad.Contains(UiStrings.Kutendirek) And PlanningState.SuffixText = UiStrings.Metraj_tipi_Cu_Al Then
                    yaz = True
                End If
                If yaz Then
                    sf.Alignment = StringAlignment.Near
                    ' `HeaderText` is updated before the note is drawn. Later checks against
                    ' `HeaderText` in this call therefore already see the current code.
                    PlanningState.HeaderText = kalemler(0) & UiStrings.KesmeNokta & kalemler(1) & UiStrings.KesmeNokta & kalemler(2)

                    Dim metin As String = UiStrings.Elektrik_direkte_yaziyor
                    If birimfiyatad.Contains(UiStrings.Kutendirek) Then metin = UiStrings.Elektrik_kutuda_yaziyor
                    x_seviye = 10 + PlanningState.ItemIndex + 5
                    y_seviye += 15
                    gr_kesif.DrawString(metin, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)
                    metraj_excel_satir_ekle(metraj.HesaplamaYontemi, excelsatirbilgi.altaciklama, kazimalzemead, metin, 0, 0, 0, 0, 0, 0, 0, 0)
                End If
            End If
            'elektrik bilgisi bitti
            If birimfiyatad.Contains(UiStrings.Buton_grubu) And PlanningState.HeaderText <> birimfiyatad Then
                ' The note text defaults to the pole wording. An `Ayirici` code takes precedence
                ' over a `Kutendirek` code when both markers are present.
                sf.Alignment = StringAlignment.Near

                Dim metin As String = UiStrings.Buton_grubu_direkte_yaziyor
                If birimfiyatad.Contains(UiStrings.Ayirici) Then
                    metin = UiStrings.Buton_grubu_ayiriciyla_birlikte
                ElseIf birimfiyatad.Contains(UiStrings.Kutendirek) Then
                    metin = UiStrings.Buton_grubu_kutuyla_birlikte
                End If

                y_seviye += 5
                x_seviye = 10 + PlanningState.ItemIndex + 5
                gr_kesif.DrawString(metin, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)
                metraj_excel_satir_ekle(metraj.HesaplamaYontemi, excelsatirbilgi.altaciklama, kazimalzemead, metin, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
            ' Same pattern as the button-group note, with the same precedence of `Ayirici` over
            ' `Kutendirek`. Each note adds 5 pixels before it is drawn and is recorded as an
            ' `altaciklama` line.
            If birimfiyatad.Contains(UiStrings.Isolator) And PlanningState.HeaderText <> birimfiyatad Then
                sf.Alignment = StringAlignment.Near
                Dim metin As String = UiStrings.Isolator_direkte_yaziyor
                If birimfiyatad.Contains(UiStrings.Ayirici) Then
                    metin = UiStrings.Isolator_ayiriciyla_birlikte
                ElseIf birimfiyatad.Contains(UiStrings.Kutendirek) Then
                    metin = UiStrings.Isolator_kutuyla_birlikte
                End If

                y_seviye += 5
                x_seviye = 10 + PlanningState.ItemIndex + 5


                gr_kesif.DrawString(metin, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)
                metraj_excel_satir_ekle(metraj.HesaplamaYontemi, excelsatirbilgi.altaciklama, kazimalzemead, metin, 0, 0, 0, 0, 0, 0, 0, 0)

            End If
            If birimfiyatad.Contains(UiStrings.Aniahtar) And PlanningState.HeaderText <> birimfiyatad Then
                sf.Alignment = StringAlignment.Near
                Dim metin As String = UiStrings.Aniahtar_direkte_yaziyor
                ' For this note, `Camlayla` is checked first, then `Ayirici`, then `Kutendirek`,
                ' so only the first match sets the text.
                If birimfiyatad.Contains(UiStrings.Camlayla) Then
                    metin = UiStrings.Aniahtar_camlayla_birlikte
                ElseIf birimfiyatad.Contains(UiStrings.Ayirici) Then
                    metin = UiStrings.Aniahtar_ayiriciyla_birlikte
                ElseIf birimfiyatad.Contains(UiStrings.Kutendirek) Then
                    metin = UiStrings.Aniahtar_kutuyla_birlikte
                End If
                y_seviye += 5
                x_seviye = 10 + PlanningState.ItemIndex + 5

                gr_kesif.DrawString(metin, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)
                metraj_excel_satir_ekle(metraj.HesaplamaYontemi, excelsatirbilgi.altaciklama, kazimalzemead, metin, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
            ' The trailing 15-pixel gap and the marker update close the three-segment branch. The
            ' next row with the same code then skips its headings and notes.
            If PlanningState.HeaderText = UiStrings.Bos Or PlanningState.HeaderText <> birimfiyatad Then y_seviye += 15
            PlanningState.HeaderText = yazilan_kalem

        ElseIf kalemler.Count = 4 Then
            ' Four-segment codes compare their three-segment prefix with `HeaderText`. When it
            ' differs, the two-segment parent heading is written with 10 pixels of spacing.
            If kalemler(0) & UiStrings.KesmeNokta & kalemler(1) & UiStrings.KesmeNokta & kalemler(2) <> PlanningState.HeaderText Then
                MetrajAltPozYaz(metrajad, kalemler(0) & UiStrings.KesmeNokta & kalemler(1), yazilacakalan, metraj.MalzemePozu2, metraj.MalzemeAdi2, kazimalzemead)
                y_seviye += 10
            End If
            ' `FooterText` is tested by substring containment, not by equality. Any stored text
            ' that includes the prefix suppresses the heading.
            If PlanningState.FooterText.Contains(kalemler(0) & UiStrings.KesmeNokta & kalemler(1) & UiStrings.KesmeNokta & kalemler(2)) = False Then
                MetrajAltPozYaz(metrajad, kalemler(0) & UiStrings.KesmeNokta & kalemler(1) & UiStrings.KesmeNokta & kalemler(2), yazilacakalan, metraj.MalzemePozu2, metraj.MalzemeAdi2, kazimalzemead)
                y_seviye += 10
            End If
            If (PlanningState.FooterText.Contains(kalemler(0) & UiStrings.KesmeNokta & kalemler(1) & UiStrings.KesmeNokta & kalemler(2) & UiStrings.KesmeNokta & kalemler(3)) = False) Then
                ' Double-pole codes never get their own four-segment heading; only single-pole
                ' codes write it.
                If birimfiyatad.Contains(UiStrings.Ciftdirek) = False Then
                    MetrajAltPozYaz(metrajad, kalemler(0) & UiStrings.KesmeNokta & kalemler(1) & UiStrings.KesmeNokta & kalemler(2) & UiStrings.KesmeNokta & kalemler(3), yazilacakalan, metraj.MalzemePozu2, metraj.MalzemeAdi2, kazimalzemead)
                    ' The 15-pixel gap is left out for the three code families whose note blocks
                    ' below add their own spacing (15 before and 20 after).
                    If (birimfiyatad.Contains(UiStrings.TRAFO_TD_TRAVERS_KURULMASI) = False And birimfiyatad.Contains(UiStrings.Elektrik) = False And birimfiyatad.Contains(UiStrings.TRAFO_KASA_MONTAJI) = False) Then y_seviye += 15
                End If
            End If

            'elektrik bilgileri
            If birimfiyatad.Contains(UiStrings.TRAFO_TD_TRAVERS_KURULMASI) Then
                ' The transformer note uses the same `SuffixText` gating as the electrical note.
                ' It also sets `HeaderText` to the three-segment prefix before drawing.
                Dim yaz As Boolean = False
                If birimfiyatad.Contains(UiStrings.Ciftdirek) And PlanningState.SuffixText = UiStrings.Bos Then
                    yaz = True
                ElseIf birimfiyatad.Contains(UiStrings.Kutendirek) And PlanningState.SuffixText = UiStrings.Metraj_tipi_Cu_Al Then
                    yaz = True
                End If
                If yaz Then
                    sf.Alignment = StringAlignment.Near
                    PlanningState.HeaderText = kalemler(0) & UiStrings.KesmeNokta & kalemler(1) & UiStrings.KesmeNokta & kalemler(2)

                    Dim yazilacakmetin As String = UiStrings.Elektrik_td_yapiliyor_travers_kurulmasi
                    If birimfiyatad.Contains(UiStrings.Kutendirek) Then yazilacakmetin = UiStrings.Elektrik_kutu_td_yapiliyor_travers_kurulmasi
                    x_seviye = 10 + PlanningState.ItemIndex + 5
                    y_seviye += 15
                    gr_kesif.DrawString(yazilacakmetin, PictureKesif.Font, Brushes.Black,
                                        New Point(x_seviye, y_seviye), sf)
                    metraj_excel_satir_ekle(metraj.HesaplamaYontemi, excelsatirbilgi.altaciklama, kazimalzemead, yazilacakmetin, 0, 0, 0, 0, 0, 0, 0, 0)
                    y_seviye += 20
                End If

            End If
            'elektrik bilgisi

            If birimfiyatad.Contains(UiStrings.Elektrik) Then
                ' The electrical note for four-segment codes repeats the three-segment logic but
                ' adds 20 pixels after the line. A code containing both the transformer marker and
                ' `Elektrik` can therefore produce two notes.
                Dim yaz As Boolean = False
                If birimfiyatad.Contains(UiStrings.Ciftdirek) And PlanningState.SuffixText = UiStrings.Bos Then
                    yaz = True
                ElseIf birimfiyatad.Contains(UiStrings.Kutendirek) And PlanningState.SuffixText = UiStrings.Metraj_tipi_Cu_Al Then
                    yaz = True
                End If
                If yaz Then
                    sf.Alignment = StringAlignment.Near
                    PlanningState.HeaderText = kalemler(0) & UiStrings.KesmeNokta & kalemler(1) & UiStrings.KesmeNokta & kalemler(2)

                    Dim yazilacakmetin As String = UiStrings.Elektrik_direkte_yaziyor
                    If birimfiyatad.Contains(UiStrings.Kutendirek) Then yazilacakmetin = UiStrings.Elektrik_kutuda_yaziyor
                    x_seviye = 10 + PlanningState.ItemIndex + 5
                    y_seviye += 15
                    gr_kesif.DrawString(yazilacakmetin, PictureKesif.Font, Brushes.Black,
                                        New Point(x_seviye, y_seviye), sf)
                    metraj_excel_satir_ekle(metraj.HesaplamaYontemi, excelsatirbilgi.altaciklama, kazimalzemead, yazilacakmetin, 0, 0, 0, 0, 0, 0, 0, 0)
                    y_seviye += 20
                End If
            End If


        ElseIf kalemler.Count = 5 Then
            ' Five-segment codes write the three-segment group only when a `HeaderText` is already
            ' stored and differs from it. On an empty marker, this level is skipped.
            Dim kalemlergrup As String = kalemler(0) & UiStrings.KesmeNokta & kalemler(1) & UiStrings.KesmeNokta & kalemler(2)
            If kalemlergrup <> PlanningState.HeaderText And PlanningState.HeaderText <> UiStrings.Bos Then
                MetrajAltPozYaz(metrajad, kalemlergrup, yazilacakalan, metraj.MalzemePozu2, metraj.MalzemeAdi2, kazimalzemead)
                y_seviye += 10
            End If
            kalemlergrup = kalemler(0) & UiStrings.KesmeNokta & kalemler(1) & UiStrings.KesmeNokta & kalemler(2) & UiStrings.KesmeNokta & kalemler(3) & UiStrings.KesmeNokta & kalemler(4)
            ' The full five-segment code is compared with `PlanningState.PrefixText`. The gap
            ' after it follows the same exclusions as the four-segment branch.
            If kalemlergrup <> PlanningState.PrefixText Then
                MetrajAltPozYaz(metrajad, kalemlergrup, yazilacakalan, metraj.MalzemePozu2, metraj.MalzemeAdi2, kazimalzemead)
                If birimfiyatad.Contains(UiStrings.TRAFO_TD_TRAVERS_KURULMASI) = False And birimfiyatad.Contains(UiStrings.Elektrik) = False And birimfiyatad.Contains(UiStrings.TRAFO_KASA_MONTAJI) = False Then
                    y_seviye += 15
                End If
            End If
        End If

        ' The project-type line is written once per change of
        ' `ProjeTipi_Musterek_or_UzunAralikli`. `NoSelection` is updated to the row's value at the
        ' end of this method.
        If PlanningState.NoSelection <> metraj.ProjeTipi_Musterek_or_UzunAralikli Then

            sf.Alignment = StringAlignment.Near
            Dim metin As String
            Select Case birimfiyatad
                ' For these exact codes, a value of 1 selects the `Baslik_proje_tipi_orta` text.
                ' Any other value keeps `Baslik_proje_tipi`.
                Case UiStrings.Uzunaralikli, UiStrings.Musterek_direk, UiStrings.Lift, UiStrings.Ortak_direk, UiStrings.CO_ART
                    metin = UiStrings.Baslik_proje_tipi

                    y_seviye += 0

                    If metraj.ProjeTipi_Musterek_or_UzunAralikli = 1 Then
                        y_seviye += 0
                        metin = UiStrings.Baslik_proje_tipi_orta
                        y_seviye += 0
                    End If
                    x_seviye = 10 + PlanningState.ItemIndex + 5
                    gr_kesif.DrawString(metin, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)
                    metraj_excel_satir_ekle(metraj.HesaplamaYontemi, excelsatirbilgi.altaciklama, kazimalzemead, metin, 0, 0, 0, 0, 0, 0, 0, 0)
                    y_seviye += 15
            End Select
            ' `BT_Siev_Kap_NKR` codes are matched by containment and get their own project-type
            ' line with 5 pixels before and 25 after. An exact-match code above that also contains
            ' this marker gets both lines.
            If birimfiyatad.Contains(UiStrings.BT_Siev_Kap_NKR) Then
                Dim baslik_metin As String = UiStrings.Baslik_proje_tipi

                If metraj.ProjeTipi_Musterek_or_UzunAralikli = 1 Then
                    baslik_metin = UiStrings.Baslik_proje_tipi_orta
                End If
                y_seviye += 5
                x_seviye = 10 + PlanningState.ItemIndex + 5
                gr_kesif.DrawString(baslik_metin, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)
                metraj_excel_satir_ekle(metraj.HesaplamaYontemi, excelsatirbilgi.altaciklama, kazimalzemead, baslik_metin, 0, 0, 0, 0, 0, 0, 0, 0)
                y_seviye += 25
            End If
        End If


        sf.Alignment = StringAlignment.Near
        ' The `Kutendirek` and `Ciftdirek` markers are stripped so that box and double-pole
        ' variants fall into the same `Select` cases as their plain code.
        Dim birimfiyatad_bossuz As String = birimfiyatad.Replace(UiStrings.Kutendirek, UiStrings.Bos)
        birimfiyatad_bossuz = birimfiyatad_bossuz.Replace(UiStrings.Ciftdirek, UiStrings.Bos)

        ' The first row of a summarised family turns `ShowDetails` on and zeroes that family's
        ' accumulators: `WidthTotal`/`HeightTotal` or `DepthTotal`/`AreaTotal`. Rows drawn later
        ' find `ShowDetails` already on and leave the totals running. The `Uzunaralikli` family
        ' turns the flag on without zeroing anything.
        Select Case birimfiyatad_bossuz
            Case UiStrings.Uzunaralikli, UiStrings.Musterek_direk, UiStrings.Lift, UiStrings.Ortak_direk
                If Not PlanningState.ShowDetails Then
                    PlanningState.ShowDetails = True
                End If
            Case UiStrings.BT_Demir_TRAVERS_ZCH_Sokulme, UiStrings.BT_Demir_TRAVERS_ZCH_Montaj, UiStrings.BT_Sokulen_Demir_ZCH_Montaj
                If Not PlanningState.ShowDetails Then
                    PlanningState.ShowDetails = True
                    PlanningState.WidthTotal = 0
                    PlanningState.HeightTotal = 0
                End If
            Case UiStrings.BT_SCO, UiStrings.Siev_SCO, UiStrings.TRAFO_TD_TRAVERS_KURULMASI, UiStrings.BT_Siev_Kap_Sogut, UiStrings.BT_Sogut_boyanir,
                UiStrings.REVIZE_CO_SIEV_Sogut, UiStrings.CO_ART_SIEVOLUK, UiStrings.KiymetliDireklerde_Boyama, UiStrings.CIFT_NKR, UiStrings.CIFT_SR
                If Not PlanningState.ShowDetails Then
                    PlanningState.ShowDetails = True
                    PlanningState.WidthTotal = 0
                    PlanningState.HeightTotal = 0
                End If
            Case UiStrings.Demir_Dirsek_Yastiklama, UiStrings.Demir_Dirsek, UiStrings.NET_Siev_Kap, UiStrings.NET_Temel,
                UiStrings.Beton_Direk_Tahkim_Beton, UiStrings.Metal_Direk_Dikme_Uretimi, UiStrings.Beton_Direk_Sev_Kap_Tahkimatsiz, UiStrings.NET_Izalece, UiStrings.Mukerrer_notu,
                UiStrings.Siev_Kap_Sagca, UiStrings.BT_Siev_Kap_Akuatrans,
                UiStrings.Hidrofor, UiStrings.Voltaj_Duzenleyici, UiStrings.Direk_Ustu_Bara_Sigortasi, UiStrings.Bina_Kapi_Kilit, UiStrings.Beton_Direk_Makas_TRAFO,
                UiStrings.Suda_ZCH_Beton_Direk,
                UiStrings.SuSayacSokulmesi, UiStrings.Gerilim_zincirleri, UiStrings.SuZayiSayacinin_sokulmesi,
                UiStrings.Urunun_suda_temizlenmesi, UiStrings.Suda_Kaynakli_urun_kaynak, UiStrings.Demir_Dirsek_Yapilmasi
                If Not PlanningState.ShowDetails Then
                    PlanningState.ShowDetails = True
                    PlanningState.DepthTotal = 0
                    PlanningState.AreaTotal = 0
                End If
            Case UiStrings.CO_ART
                If Not PlanningState.ShowDetails Then
                    PlanningState.ShowDetails = True
                    PlanningState.WidthTotal = 0
                    PlanningState.HeightTotal = 0
                End If
        End Select

        ' The description column starts 15 pixels right of `PlanningState.ItemIndex`.
        x_seviye = PlanningState.ItemIndex + 15
        Dim malzemeadi As String = metraj.MalzemeAdi
        ' When the book's `KDinamikUyesi` equals `KTurkTL`, a non-empty `MalzemeAdi2` replaces
        ' `MalzemeAdi` as the description.
        If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.KDinamikUyesi, CallType.Get) = UiStrings.KTurkTL Then
            If metraj.MalzemeAdi2 <> UiStrings.Bos Then malzemeadi = metraj.MalzemeAdi2
        End If
        ' Double-pole rows get an included-weight suffix. Example: `Kilo_orjinal` = 40 on a
        ' `BT_SCO` code adds 40 × 2.3 = 92, formatted with no decimals. The `REVIZE_CO_SIEV_CO`
        ' factor 1.6 would give 64.
        If metraj.CiftDirek Then
            If birimfiyatad_bossuz.Contains(UiStrings.BT_SCO) Or birimfiyatad_bossuz.Contains(UiStrings.Siev_SCO) Then
                malzemeadi = malzemeadi & UiStrings.Dahildir & FormatNumber(metraj.Kilo_orjinal * 2.3, 0) & UiStrings.Kg_Krom_dahildir
            ElseIf birimfiyatad_bossuz.Contains(UiStrings.REVIZE_CO_SIEV_CO) Then
                malzemeadi = malzemeadi & UiStrings.Dahildir & FormatNumber(metraj.Kilo_orjinal * 1.6, 0) & UiStrings.Kg_Krom_dahildir
            ElseIf birimfiyatad_bossuz.Contains(UiStrings.CO_ART) Then
                malzemeadi += UiStrings.Ust_boya_dahildir
            End If
        End If

        ' The description is measured against the column width `PlanningState.PrimaryCount`.
        Dim ma_boyutla = gr_kesif.MeasureString(malzemeadi, PictureKesif.Font)

        If ma_boyutla.Width < PlanningState.PrimaryCount Then
            gr_kesif.DrawString(malzemeadi, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)
        Else
            ' A description as wide as the column or wider wraps inside a rectangle 50 pixels
            ' high, and the cursor drops 20 pixels so the later columns line up under the wrapped
            ' text.
            gr_kesif.DrawString(malzemeadi, PictureKesif.Font, Brushes.Black, New Rectangle(x_seviye, y_seviye, PlanningState.PrimaryCount, 50), sf)
            y_seviye += 20
        End If

        Dim sotabirimid As String = UiStrings.Bos
        ' The quantity-and-weight note is built only for rows with a non-zero original weight. It
        ' is right-aligned at the end of the description column. For codes not listed in the
        ' `Select`, `sotabirimid` stays `UiStrings.Bos`.
        If metraj.Kilo_orjinal <> 0 Then
            sf.Alignment = StringAlignment.Far
            Select Case birimfiyatad
                Case UiStrings.TRAFO_TD_TRAVERS_KURULMASI, UiStrings.CIFT_NKR, UiStrings.CIFT_SR
                    sotabirimid = metraj.metrajMiktari_orjinal & UiStrings.Tire & PlanningState.ItemTypeToName(metraj.MetrajBirim) &
                                  UiStrings.Ve & metraj.Kilo_orjinal & UiStrings.Tire & PlanningState.ItemTypeToName(olcutip.Kilogram) & UiStrings.KilogramDahildir
                    gr_kesif.DrawString(sotabirimid, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.PrimaryCount - 10, y_seviye), sf)
                Case UiStrings.BT_Sokulen_Demir_ZCH_Montaj
                    sotabirimid = metraj.metrajMiktari_orjinal & UiStrings.Tire & PlanningState.ItemTypeToName(metraj.MetrajBirim) &
                                  UiStrings.Ve & metraj.Kilo_orjinal & UiStrings.Tire & PlanningState.ItemTypeToName(olcutip.Kilogram) & UiStrings.KilogramDahildir
                    gr_kesif.DrawString(sotabirimid, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.PrimaryCount - 10, y_seviye), sf)
                Case UiStrings.Elektrik_Saya, UiStrings.Elektrik_Saya_CheckList, UiStrings.Elektrik_Trafo_Rack, UiStrings.Elektrik_Trafo_Rack_CheckList
                    sotabirimid = metraj.metrajMiktari_orjinal & UiStrings.Tire & PlanningState.ItemTypeToName(metraj.MetrajBirim) &
                                  UiStrings.Ve & metraj.Kilo_orjinal & UiStrings.Tire & PlanningState.ItemTypeToName(olcutip.Kilogram) & UiStrings.KilogramDahildir
                    gr_kesif.DrawString(sotabirimid, PictureKesif.Font, Brushes.Black,
                                        New Point(x_seviye + PlanningState.PrimaryCount - 10, y_seviye), sf)
                    sf.Alignment = StringAlignment.Near
                Case UiStrings.Beton_Direk_NKR1, UiStrings.Trafo_figur, UiStrings.Beton_Direk_ZCH_Sokulme, UiStrings.Beton_Direk_ZCH, UiStrings.DemirKare_direk, UiStrings.Beton_Direk_ZCH_Tam_Uzunluk
                    ' These codes show kilometres and grams. Example: `metrajMiktari_orjinal` =
                    ' 1500 and `Kilo_orjinal` = 0.25 become 1.50 km and 250 g, formatted by the
                    ' current culture.
                    sotabirimid = FormatNumber(metraj.metrajMiktari_orjinal / 1000, 2) & UiStrings.Tire & PlanningState.ItemTypeToName(olcutip.Kilometre) &
                                  UiStrings.Ve & FormatNumber(metraj.Kilo_orjinal * 1000, -1) & UiStrings.Tire & PlanningState.ItemTypeToName(olcutip.gram) & UiStrings.KilogramDahildir
                    gr_kesif.DrawString(sotabirimid, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.PrimaryCount - 10, y_seviye), sf)
                    sf.Alignment = StringAlignment.Near
                Case UiStrings.Uzunaralikli, UiStrings.Musterek_direk, UiStrings.Lift, UiStrings.Ortak_direk
                    sotabirimid = metraj.metrajMiktari_orjinal & UiStrings.Tire & PlanningState.ItemTypeToName(metraj.MetrajBirim) &
                                  UiStrings.Ve & metraj.Kilo_orjinal & UiStrings.Tire & PlanningState.ItemTypeToName(olcutip.Kilogram) & UiStrings.KilogramDahildir
                    gr_kesif.DrawString(sotabirimid, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.PrimaryCount - 10, y_seviye), sf)
                    sf.Alignment = StringAlignment.Near
                Case UiStrings.NET_Siev_Kap_NKR1, UiStrings.Elektrik_Pano_ASV, UiStrings.Elektrik_Pano_ASV_CheckList, UiStrings.Trafo_TD_Travers, UiStrings.SU1Nabiz, UiStrings.SU3Nabiz
                    ' This form appends the `Metre` text directly after the quantity and labels
                    ' the weight with `MetrajCevrilenBirim` instead of the kilogram unit.
                    sotabirimid = metraj.metrajMiktari_orjinal & UiStrings.Metre & metraj.Kilo_orjinal & UiStrings.Tire &
                                  PlanningState.ItemTypeToName(metraj.MetrajCevrilenBirim) & UiStrings.KilogramDahildir
                    gr_kesif.DrawString(sotabirimid, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.PrimaryCount - 10, y_seviye), sf)
                    sf.Alignment = StringAlignment.Near
            End Select
            ' `BT_SCO` prices whose first five characters match force the `Adet` unit for this
            ' row's quantity and unit columns. This applies only inside the non-zero-weight block.
            If Strings.Left(birimfiyatad, 5) = UiStrings.BT_SCO Then IlgiliKalemKazimOrjinal.Olcu = olcutip.Adet
        End If
        ' A material named with `Paket_genis_bant` always uses the `paket` unit, whatever the
        ' weight.
        If IlgiliKalemKazimOrjinal.Malzemeadi.Contains(UiStrings.Paket_genis_bant) Then IlgiliKalemKazimOrjinal.Olcu = olcutip.paket

        sf.Alignment = StringAlignment.Far
        ' Column origins are chained: each column's width is added to `x_seviye` after it is
        ' drawn, and each value is right-aligned 10 pixels inside its column.
        x_seviye += PlanningState.PrimaryCount
        ' Continuous units are shown with two decimals. Every other unit, such as `Adet`, prints
        ' the quantity's default text form.
        Select Case IlgiliKalemKazimOrjinal.Olcu
            Case olcutip.metre, olcutip.metrebeton, olcutip.metrekare, olcutip.metrekup, olcutip.Kilometre, olcutip.Tonbase, olcutip.diger, olcutip.modul
                gr_kesif.DrawString(FormatNumber(metraj.metrajMiktari, 2), PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.SecondaryCount - 10, y_seviye), sf)
            Case Else
                gr_kesif.DrawString(metraj.metrajMiktari, PictureKesif.Font, Brushes.Black, New Point(x_seviye + PlanningState.SecondaryCount - 10, y_seviye), sf)
        End Select

        sf.Alignment = StringAlignment.Center
        x_seviye += PlanningState.SecondaryCount
        ' The unit name is centred at half of `ColumnCount`, minus 5 pixels.
        gr_kesif.DrawString(PlanningState.ItemTypeToName(IlgiliKalemKazimOrjinal.Olcu).ToUpper, PictureKesif.Font, Brushes.Black, New Point(x_seviye + (PlanningState.ColumnCount / 2) - 5, y_seviye), sf)

        x_seviye += PlanningState.ColumnCount
        sf.Alignment = StringAlignment.Far
        gr_kesif.DrawString(FormatNumber(kazimmalzemeBirimFiyatı, 2).ToString(), PictureKesif.Font, Brushes.Black,
                            New Point(x_seviye + PlanningState.ColumnIndex - 10, y_seviye), sf)
        x_seviye += PlanningState.ColumnIndex
        sf.Alignment = StringAlignment.Far
        ' The material amount is quantity × unit price. For example, 3 × 2.5 = 7.5. For `KTurkTL`
        ' books whose code starts with one of the six listed prefixes, it is also multiplied by
        ' `Kilo_orjinal`: with a weight of 12, that gives 3 × 12 × 2.5 = 90. Codes of five
        ' characters or fewer skip the prefix test.
        Dim fark As Double = metraj.metrajMiktari * kazimmalzemeBirimFiyatı
        If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.KDinamikUyesi, CallType.Get) = UiStrings.KTurkTL Then
            If birimfiyatad.Length > 5 Then
                Dim kalem_basi As String = Strings.Left(birimfiyatad, 6)
                If kalem_basi = UiStrings.Hat_Kurulum OrElse kalem_basi = UiStrings.Hat_Kaldirma_Toplam OrElse kalem_basi = UiStrings.Orta_Gerilim_Hat_Bakim OrElse kalem_basi = UiStrings.Orta_Gerilim_Izinli_Calisma OrElse kalem_basi = UiStrings.Orta_Gerilim_Iptal OrElse kalem_basi = UiStrings.Yardimci_is Then
                    fark = metraj.metrajMiktari * metraj.Kilo_orjinal * kazimmalzemeBirimFiyatı
                End If
            End If
        End If
        gr_kesif.DrawString(FormatNumber(fark, 2).ToString(), PictureKesif.Font, Brushes.Black,
                            New Point(x_seviye + PlanningState.DepthLimit - 10, y_seviye), sf)

        Dim toplambirimfiyat As Double = 0
        ' For `CO_ART` rows with details on, the original quantity is added to one of five running
        ' totals chosen by `MalzemePozu`. Double-pole rows use a separate set of five totals.
        ' Other `MalzemePozu` values add nothing.
        If birimfiyatad = UiStrings.CO_ART AndAlso PlanningState.ShowDetails Then
            If metraj.CiftDirek = False Then
                Select Case metraj.MalzemePozu
                    Case UiStrings.Sokulun_Pozu
                        PlanningState.VolumeTotal += metraj.metrajMiktari_orjinal
                    Case UiStrings.MilimetrikSigorta_Pozu
                        PlanningState.WeightTotal += metraj.metrajMiktari_orjinal
                    Case UiStrings.SuruculuSigorta_Pozu
                        PlanningState.LengthTotal += metraj.metrajMiktari_orjinal
                    Case UiStrings.KapakSokulmesi_Pozu
                        PlanningState.UnitTotal += metraj.metrajMiktari_orjinal
                    Case UiStrings.Diger_Pozu
                        PlanningState.CostTotal += metraj.metrajMiktari_orjinal
                End Select
            Else
                Select Case metraj.MalzemePozu
                    Case UiStrings.Sokulun_Pozu
                        PlanningState.MarginTotal += metraj.metrajMiktari_orjinal
                    Case UiStrings.MilimetrikSigorta_Pozu
                        PlanningState.GrandTotal += metraj.metrajMiktari_orjinal
                    Case UiStrings.SuruculuSigorta_Pozu
                        PlanningState.SubTotal += metraj.metrajMiktari_orjinal
                    Case UiStrings.KapakSokulmesi_Pozu
                        PlanningState.TaxTotal += metraj.metrajMiktari_orjinal
                    Case UiStrings.Diger_Pozu
                        PlanningState.NetTotal += metraj.metrajMiktari_orjinal
                End Select
            End If
        End If

        ' The last column depends on the code with its markers stripped. The four summarised
        ' families draw a material-only total and may append a summary. Every other code falls to
        ' `Case Else` and draws the assembly columns as well.
        Select Case birimfiyatad_bossuz
            Case UiStrings.BT_Demir_TRAVERS_ZCH_Sokulme, UiStrings.BT_Demir_TRAVERS_ZCH_Montaj, UiStrings.BT_Sokulen_Demir_ZCH_Montaj
                sf.Alignment = StringAlignment.Far
                ' The total excludes any assembly price. It is right-aligned 5 pixels inside
                ' `yazilacakalan`.
                toplambirimfiyat = metraj.metrajMiktari * kazimmalzemeBirimFiyatı
                x_seviye = yazilacakalan - 5
                gr_kesif.DrawString(FormatNumber(toplambirimfiyat, 2).ToString(), PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)
                y_seviye += 0

                ' The recorded description joins the material name, `Aciklama_ayrac` and the
                ' weight note. The assembly price and amount are passed as 0.
                metraj_excel_satir_ekle(metraj.HesaplamaYontemi, excelsatirbilgi.malzeme, kazimalzemead, malzemeadi & UiStrings.Aciklama_ayrac & sotabirimid, metraj.metrajMiktari, PlanningState.ItemTypeToName(IlgiliKalemKazimOrjinal.Olcu).ToUpper,
                                     kazimmalzemeBirimFiyatı, metraj.metrajMiktari * kazimmalzemeBirimFiyatı, 0, 0, toplambirimfiyat, 0)
                If PlanningState.ShowDetails Then
                    ' `WidthTotal` collects original quantity × weight for this family, whether or
                    ' not the row is double-pole.
                    PlanningState.WidthTotal += metraj.metrajMiktari_orjinal * metraj.Kilo_orjinal
                End If
                ' A summary is added when details are on and the alternative code differs from
                ' this one. The alternative code must also be empty or not contain
                ' `Beton_Direk_Tahkim`. The amount returned by `Metraj_Beton_direk_toplam_yaz` is
                ' added to the total, and `y_seviye` gets 10 pixels around it.
                If PlanningState.ShowDetails AndAlso (birimfiyatad_alternatif = UiStrings.Bos Or Not birimfiyatad_alternatif.Contains(UiStrings.Beton_Direk_Tahkim)) AndAlso birimfiyatad <> birimfiyatad_alternatif Then
                    y_seviye += 10
                    toplambirimfiyat += Metraj_Beton_direk_toplam_yaz(metraj, BirimFiyat_montajihzarat, birimfiyat, metraj.CiftDirek, yazilacakad_direk_tahkim)
                    y_seviye += 10
                End If
            Case UiStrings.BT_SCO, UiStrings.Siev_SCO, UiStrings.TRAFO_TD_TRAVERS_KURULMASI, UiStrings.CIFT_NKR, UiStrings.CIFT_SR,
                UiStrings.BT_Siev_Kap_Sogut, UiStrings.BT_Sogut_boyanir, UiStrings.REVIZE_CO_SIEV_Sogut, UiStrings.CO_ART_SIEVOLUK, UiStrings.KiymetliDireklerde_Boyama
                ' Same total rule as the material column above, including the `KTurkTL` weight
                ' multiplication for the listed prefixes.
                toplambirimfiyat = metraj.metrajMiktari * kazimmalzemeBirimFiyatı
                If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.KDinamikUyesi, CallType.Get) = UiStrings.KTurkTL Then
                    If birimfiyatad.Length > 5 Then
                        Dim kalem_basi As String = Strings.Left(birimfiyatad, 6)
                        If kalem_basi = UiStrings.Hat_Kurulum OrElse kalem_basi = UiStrings.Hat_Kaldirma_Toplam OrElse kalem_basi = UiStrings.Orta_Gerilim_Hat_Bakim OrElse kalem_basi = UiStrings.Orta_Gerilim_Izinli_Calisma OrElse kalem_basi = UiStrings.Orta_Gerilim_Iptal OrElse kalem_basi = UiStrings.Yardimci_is Then
                            toplambirimfiyat = metraj.metrajMiktari * metraj.Kilo_orjinal * kazimmalzemeBirimFiyatı
                        End If
                    End If
                End If
                x_seviye = yazilacakalan - 5
                gr_kesif.DrawString(FormatNumber(toplambirimfiyat, 2).ToString(), PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)

                metraj_excel_satir_ekle(metraj.HesaplamaYontemi, excelsatirbilgi.malzeme, kazimalzemead, malzemeadi & UiStrings.Aciklama_ayrac & sotabirimid, metraj.metrajMiktari, PlanningState.ItemTypeToName(IlgiliKalemKazimOrjinal.Olcu).ToUpper,
                                     kazimmalzemeBirimFiyatı, metraj.metrajMiktari * kazimmalzemeBirimFiyatı, 0, 0, toplambirimfiyat, 0)

                If PlanningState.ShowDetails Then
                    If metraj.CiftDirek = False Then
                        PlanningState.WidthTotal += metraj.metrajMiktari_orjinal * metraj.Kilo_orjinal
                    Else
                        ' Double-pole rows weight their contribution by 2.3. Example: quantity 4
                        ' and weight 50 add 2.3 × 4 × 50 = 460 to `HeightTotal`, while a single
                        ' pole would add 200 to `WidthTotal`.
                        PlanningState.HeightTotal += 2.3 * metraj.metrajMiktari_orjinal * metraj.Kilo_orjinal
                    End If
                End If
                ' The comparison ignores the `Ciftdirek` marker on both codes, so single-pole and
                ' double-pole variants of the same code do not trigger a summary between them.
                If PlanningState.ShowDetails AndAlso birimfiyatad.Replace(UiStrings.Ciftdirek, UiStrings.Bos) <> birimfiyatad_alternatif.Replace(UiStrings.Ciftdirek, UiStrings.Bos) Then
                    ' If no weight was accumulated, for example when every `Kilo_orjinal` was 0,
                    ' the row quantity seeds `WidthTotal` before the summary is written.
                    If PlanningState.WidthTotal = 0 Then
                        PlanningState.WidthTotal = metraj.metrajMiktari
                    End If
                    y_seviye += 15
                    toplambirimfiyat += Metraj_Beton_direk_toplam_yaz(metraj, BirimFiyat_montajihzarat, birimfiyat, metraj.CiftDirek, yazilacakad_direk_tahkim)
                    y_seviye += 0
                End If

            Case UiStrings.Demir_Dirsek_Yastiklama, UiStrings.Demir_Dirsek, UiStrings.NET_Siev_Kap, UiStrings.NET_Temel,
                UiStrings.Beton_Direk_Tahkim_Beton, UiStrings.Metal_Direk_Dikme_Uretimi, UiStrings.Beton_Direk_Sev_Kap_Tahkimatsiz, UiStrings.NET_Izalece, UiStrings.Mukerrer_notu,
                UiStrings.Siev_Kap_Sagca, UiStrings.BT_Siev_Kap_Akuatrans,
                UiStrings.Hidrofor, UiStrings.Voltaj_Duzenleyici, UiStrings.Direk_Ustu_Bara_Sigortasi, UiStrings.Bina_Kapi_Kilit, UiStrings.Beton_Direk_Makas_TRAFO,
                UiStrings.Suda_ZCH_Beton_Direk,
                UiStrings.SuSayacSokulmesi, UiStrings.Gerilim_zincirleri, UiStrings.SuZayiSayacinin_sokulmesi,
                UiStrings.Urunun_suda_temizlenmesi, UiStrings.Suda_Kaynakli_urun_kaynak, UiStrings.Demir_Dirsek_Yapilmasi
                sf.Alignment = StringAlignment.Far
                toplambirimfiyat = metraj.metrajMiktari * kazimmalzemeBirimFiyatı
                x_seviye = yazilacakalan - 5


                gr_kesif.DrawString(FormatNumber(toplambirimfiyat, 2).ToString(), PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)
                metraj_excel_satir_ekle(metraj.HesaplamaYontemi, excelsatirbilgi.malzeme, kazimalzemead, malzemeadi & UiStrings.Aciklama_ayrac & sotabirimid, metraj.metrajMiktari, PlanningState.ItemTypeToName(IlgiliKalemKazimOrjinal.Olcu).ToUpper,
                                     kazimmalzemeBirimFiyatı, metraj.metrajMiktari * kazimmalzemeBirimFiyatı, 0, 0, toplambirimfiyat, 0)
                If PlanningState.ShowDetails Then
                    If metraj.CiftDirek = False Then
                        PlanningState.DepthTotal += metraj.metrajMiktari_orjinal * metraj.Kilo_orjinal
                    Else
                        ' This family weights double-pole rows by 1.6 into `AreaTotal`. Single
                        ' poles go unweighted into `DepthTotal`.
                        PlanningState.AreaTotal += 1.6 * metraj.metrajMiktari_orjinal * metraj.Kilo_orjinal
                    End If
                End If
                ' The summary is skipped when the alternative code contains `BT_Siev_Kap_NKR`, and
                ' when it equals the current code.
                If PlanningState.ShowDetails AndAlso (birimfiyatad_alternatif = UiStrings.Bos Or Not birimfiyatad_alternatif.Contains(UiStrings.BT_Siev_Kap_NKR)) AndAlso birimfiyatad <> birimfiyatad_alternatif Then
                    y_seviye += 15
                    toplambirimfiyat += Metraj_Beton_direk_toplam_yaz(metraj, BirimFiyat_montajihzarat, birimfiyat, metraj.CiftDirek, yazilacakad_direk_tahkim)
                End If
            Case UiStrings.Uzunaralikli, UiStrings.Lift, UiStrings.Musterek_direk, UiStrings.Ortak_direk
                sf.Alignment = StringAlignment.Far
                toplambirimfiyat = metraj.metrajMiktari * kazimmalzemeBirimFiyatı
                x_seviye = yazilacakalan - 5

                gr_kesif.DrawString(FormatNumber(toplambirimfiyat, 2).ToString(), PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)
                ' Unlike the other families, the amount argument here is the already computed
                ' total, which is the same quantity × price value.
                metraj_excel_satir_ekle(metraj.HesaplamaYontemi, excelsatirbilgi.malzeme, kazimalzemead, malzemeadi & UiStrings.Aciklama_ayrac & sotabirimid, metraj.metrajMiktari, PlanningState.ItemTypeToName(IlgiliKalemKazimOrjinal.Olcu).ToUpper,
                                     kazimmalzemeBirimFiyatı, toplambirimfiyat, 0, 0, toplambirimfiyat, 0)
                If PlanningState.ShowDetails Then
                    If metraj.CiftDirek = False Then
                        PlanningState.WidthTotal += metraj.metrajMiktari_orjinal * metraj.Kilo_orjinal
                    Else
                        PlanningState.HeightTotal += 2.3 * metraj.metrajMiktari_orjinal * metraj.Kilo_orjinal
                    End If
                End If
                ' The summary is written only when the alternative code contains none of the four
                ' codes of this family. It goes through `Metraj_Demir_direk_toplam_yaz`, after
                ' which this family's width and height totals are zeroed.
                If PlanningState.ShowDetails AndAlso (Not birimfiyatad_alternatif.Contains(UiStrings.Uzunaralikli) And Not birimfiyatad_alternatif.Contains(UiStrings.Lift) And Not birimfiyatad_alternatif.Contains(UiStrings.Musterek_direk) And Not birimfiyatad_alternatif.Contains(UiStrings.Ortak_direk)) AndAlso birimfiyatad <> birimfiyatad_alternatif Then
                    y_seviye += 15
                    toplambirimfiyat += Metraj_Demir_direk_toplam_yaz(metraj, BirimFiyat_montajihzarat, birimfiyat)
                    PlanningState.WidthTotal = 0
                    PlanningState.HeightTotal = 0
                End If

            Case Else
                ' Rows outside the summarised families continue the column chain: the assembly
                ' unit price, then quantity × assembly price, each right-aligned 10 pixels inside
                ' its column.
                x_seviye += PlanningState.DepthLimit
                sf.Alignment = StringAlignment.Far
                gr_kesif.DrawString(FormatNumber(BirimFiyat_montajihzarat, 2).ToString(), PictureKesif.Font,
                                    Brushes.Black, New Point(x_seviye + PlanningState.DepthIndex - 10, y_seviye), sf)

                x_seviye += PlanningState.DepthIndex
                sf.Alignment = StringAlignment.Far
                gr_kesif.DrawString(FormatNumber(metraj.metrajMiktari * BirimFiyat_montajihzarat, 2).ToString(), PictureKesif.Font,
                                    Brushes.Black, New Point(x_seviye + PlanningState.EntryCount - 10, y_seviye), sf)

                ' The total adds the material and assembly unit prices before multiplying.
                ' Example: quantity 2, material 10, assembly 5 give 2 × (10 + 5 + 0) = 30.
                ' `birimfiyat` is 0 throughout this method.
                toplambirimfiyat = metraj.metrajMiktari * (kazimmalzemeBirimFiyatı + BirimFiyat_montajihzarat + birimfiyat)
                x_seviye = yazilacakalan - 5
                gr_kesif.DrawString(FormatNumber(toplambirimfiyat, 2).ToString(), PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)

                metraj_excel_satir_ekle(metraj.HesaplamaYontemi, excelsatirbilgi.malzeme, kazimalzemead, malzemeadi, metraj.metrajMiktari, PlanningState.ItemTypeToName(IlgiliKalemKazimOrjinal.Olcu).ToUpper,
                                     kazimmalzemeBirimFiyatı, metraj.metrajMiktari * kazimmalzemeBirimFiyatı, BirimFiyat_montajihzarat, metraj.metrajMiktari * BirimFiyat_montajihzarat, toplambirimfiyat, 0)

        End Select

        ' Each row advances 15 pixels. An extra 10 separates rows whose alternative code is set
        ' and differs from the current one.
        y_seviye += 15
        If birimfiyatad_alternatif <> UiStrings.Bos AndAlso birimfiyatad <> birimfiyatad_alternatif Then
            y_seviye += 10
        End If


        ' Transport amounts are added only on the row whose code carries the marker while the
        ' alternative code does not, so each marker family adds its transport amount at most once
        ' per transition.
        If birimfiyatad.Contains(UiStrings.Kamyon_nakliyesi) And Not birimfiyatad_alternatif.Contains(UiStrings.Kamyon_nakliyesi) Then
            toplambirimfiyat += Metraj_beton_direk_nakliye_hesap()
        End If
        If birimfiyatad.Contains(UiStrings.BT_Siev_Kap_NKR) And Not birimfiyatad_alternatif.Contains(UiStrings.BT_Siev_Kap_NKR) Then
            toplambirimfiyat += Metraj_beton_travers_nakliye_hesap()
        End If
        If birimfiyatad.Contains(UiStrings.CO_ART) And Not birimfiyatad_alternatif.Contains(UiStrings.CO_ART) Then
            toplambirimfiyat += Metraj_agac_direk_nakliye_hesap()
        End If

        ' Stored last, so the project-type line above is written again only when a later row has a
        ' different value.
        PlanningState.NoSelection = metraj.ProjeTipi_Musterek_or_UzunAralikli
        sf.Dispose()
        ' The returned total can be negative when the row quantity is negative.
        Return toplambirimfiyat
    End Function

End Class
End Namespace
