' Builds a quantity summary from a list of MetrajPozTip items: it refreshes the list view, merges
' the items under the categories of the selected unit-price book, and draws one row per merged
' entry onto gr_kesif through DrawMetrajRow. The hesapyap method runs in two phases. The first
' merges items into InsaatPozlari_toplanmis, using each item's Kullanildi flag so that no item is
' counted twice. The second makes four passes, one per HesaplaTipi, drawing rows and adding up
' Genel_Toplam. PlanningState, x_seviye and y_seviye act as shared drawing state between these
' steps and DrawMetrajRow. The merge must finish before drawing, because the drawing phase only
' reads the merged list.
Imports ObjLib
Imports App.Symbols
Imports Localization

Namespace Planlama
Partial Public Class PlanlamaMetraj
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

#Region "Değişkenler"

#End Region


#Region "Keşif Özeti"

    ''' <summary>
    ''' Does nothing unless gr_kesif already exists. The input list is shown in the list view in
    ''' full, but only items whose normalized poz matches a book category reach the drawn summary
    ''' and the grand total.
    ''' </summary>
    Public Sub hesapyap(ByVal MetrajPozlari1 As List(Of MetrajPozTip))
        If gr_kesif Is Nothing Then Exit Sub

        ' The selected index is recorded before the list is cleared, so it can be restored after
        ' the rebuild if it is still in range.
        Dim sec_index As Integer = -1
        If ListViewPozMalzemeler.Items.Count > 0 And ListViewPozMalzemeler.SelectedIndices.Count > 0 Then
            sec_index = ListViewPozMalzemeler.SelectedIndices(0)
        End If

        ListViewPozMalzemeler.Items.Clear()

        Dim item As ListViewItem

        For Each b As MetrajPozTip In MetrajPozlari1
            ' Tag holds the MetrajPozTip itself, so a selected row leads straight back to its
            ' source item.
            item = New ListViewItem(b.MalzemePozu, 0)
            item.Tag = b
            With item

                .SubItems.Add(b.HesaplamaYontemi.ToString)
                .SubItems.Add(b.MalzemeAdi)
                .SubItems.Add(b.metrajMiktari_orjinal)

                ' The last column shows the poz text before its first ".". A one-character result
                ' gets ListPrefix in front of it; for example, "5.12" shows as ListPrefix & "5".
                Dim pozIlkParca As String = b.MalzemePozu.Split(".")(0)
                If pozIlkParca.Length = 1 Then
                    pozIlkParca = UiStrings.ListPrefix() & pozIlkParca
                End If
                .SubItems.Add(pozIlkParca)

            End With

            ListViewPozMalzemeler.Items.Add(item)
        Next


        If sec_index >= 0 AndAlso sec_index < ListViewPozMalzemeler.Items.Count Then
            ListViewPozMalzemeler.Items(sec_index).Selected = True
            ListViewPozMalzemeler.EnsureVisible(sec_index)
        End If


        ' The sorter is only attached when the view has more than three columns. It always sorts
        ' ascending on SortColumnIndex.
        If ListViewPozMalzemeler.Columns.Count > 3 Then
            Dim lvwColumnSorter_liste As New ListViewColumnSorter()
            lvwColumnSorter_liste.SortColumn = SortColumnIndex
            lvwColumnSorter_liste.Order = SortOrder.Ascending
            ListViewPozMalzemeler.ListViewItemSorter = lvwColumnSorter_liste
            lvwColumnSorter_liste = Nothing
        End If

        PlanningState.IsDirty = False
        PlanningState.NoSelection = -1

        ' The drawing is laid out in a 1100-unit logical width and scaled to the panel; for
        ' example, a panel 550 wide gives 0.5. A zero-width panel would give 0 and collapse the
        ' drawing, so 1 is used instead.
        ScaleFactor = Panelpicture.Width / 1100
        If ScaleFactor = 0 Then ScaleFactor = 1

        ' Resetting first keeps the scale from compounding over repeated calls. With GDI+'s
        ' default prepend order, points are scaled first and then shifted by Pany, so Pany acts as
        ' an unscaled offset.
        gr_kesif.ResetTransform()
        gr_kesif.TranslateTransform(0, Pany)
        gr_kesif.ScaleTransform(ScaleFactor, ScaleFactor)

        ' These nine fixed values are summed below into Kagit_Genisligi.
        PlanningState.ItemIndex = 70
        PlanningState.PrimaryCount = 383
        PlanningState.SecondaryCount = 80
        PlanningState.ColumnCount = 40
        PlanningState.ColumnIndex = 80
        PlanningState.DepthLimit = 90
        PlanningState.DepthIndex = 80
        PlanningState.EntryCount = 90
        PlanningState.GroupIndex = 120

        x_seviye = 10

        y_seviye = y_seviye_ilk + y_seviye_eski
        Dim picWidth As Integer = PictureKesif.Height
        Dim picHeight As Integer = PictureKesif.Width

        ' With x_seviye = 10, the width is 10+70+383+80+40+80+90+80+90+120 = 1043, which fits
        ' inside the 1100-unit logical width. It is the right edge for the closing line and the
        ' right-aligned grand total.
        Dim Kagit_Genisligi As Integer = x_seviye + PlanningState.ItemIndex + PlanningState.PrimaryCount + PlanningState.SecondaryCount + PlanningState.ColumnCount + PlanningState.ColumnIndex + PlanningState.DepthLimit + PlanningState.DepthIndex + PlanningState.EntryCount + PlanningState.GroupIndex
        Dim f As New StringFormat
        f.Alignment = StringAlignment.Center


        ' Every flag must be cleared before merging, because a stale True from an earlier call
        ' would silently drop that item from the summary.
        For Each uu As MetrajPozTip In MetrajPozlari1
            uu.Kullanildi = False
        Next
        Dim InsaatPozlari_toplanmis As New List(Of MalzemeToplanmis)


        Dim tmpString As String

        ' The book's item collection is read by late binding, using the member name held in
        ' UiStrings.BookItemsMember(). The category order here sets the order of the merged list,
        ' and therefore the drawing order.
        For Each MalzemeKategorisi As MalzemeKategoriTip In CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.BookItemsMember(), CallType.Get)

            tmpString = MalzemeKategorisi.Pozno
            tmpString.Contains(UiStrings.PoznoMarker())
            ' Indexes 2 and 3 map to M2 and KareM, so the type order is Sayim, Uzunluk, M2, KareM.
            ' The drawing loop below uses the same mapping.
            For i01 As Integer = 0 To 3
                Dim the_hesap_tipi As HesaplaTipi
                Select Case i01
                    Case 0 : the_hesap_tipi = HesaplaTipi.Sayim
                    Case 1 : the_hesap_tipi = HesaplaTipi.Uzunluk
                    Case 3 : the_hesap_tipi = HesaplaTipi.KareM
                    Case 2 : the_hesap_tipi = HesaplaTipi.M2
                End Select
                ' The project codes -1, 0 and 1 are visited in that order. Within each type,
                ' entries are therefore grouped by code, and any item with a different code is
                ' never matched here.
                For i02 As Integer = -1 To 1
                    For Each metrajpoz As MetrajPozTip In MetrajPozlari1
                        If the_hesap_tipi = metrajpoz.HesaplamaYontemi AndAlso metrajpoz.ProjeTipi_Musterek_or_UzunAralikli = i02 Then
                            If (Not metrajpoz.Kullanildi) Then
                                ' The last "-" segment is dropped before comparing with the
                                ' category; for example, "A-B-C" becomes "A" & CizgiTire & "B",
                                ' and "A-B" becomes "A". Then the PozSuffix texts are removed.
                                Dim tmp_MalzemePozu_Birlestirilmis_direk As String = metrajpoz.MalzemePozu
                                If tmp_MalzemePozu_Birlestirilmis_direk.Contains(UiStrings.CizgiTire()) Then
                                    If tmp_MalzemePozu_Birlestirilmis_direk.Split("-").Count = 2 Then
                                        tmp_MalzemePozu_Birlestirilmis_direk = tmp_MalzemePozu_Birlestirilmis_direk.Split("-")(0)
                                    End If
                                    If tmp_MalzemePozu_Birlestirilmis_direk.Split("-").Count > 2 Then
                                        Dim ara_posu As String = tmp_MalzemePozu_Birlestirilmis_direk
                                        Dim diziA() As String = ara_posu.Split("-")
                                        tmp_MalzemePozu_Birlestirilmis_direk = diziA(0)
                                        For j1 As Integer = 1 To diziA.Count - 2
                                            tmp_MalzemePozu_Birlestirilmis_direk = tmp_MalzemePozu_Birlestirilmis_direk & UiStrings.CizgiTire() & diziA(j1)
                                        Next
                                    End If
                                End If

                                tmp_MalzemePozu_Birlestirilmis_direk = tmp_MalzemePozu_Birlestirilmis_direk.Replace(UiStrings.PozSuffix1(), UiStrings.DefaultText())
                                tmp_MalzemePozu_Birlestirilmis_direk = tmp_MalzemePozu_Birlestirilmis_direk.Replace(UiStrings.PozSuffix2(), UiStrings.DefaultText())
                                tmp_MalzemePozu_Birlestirilmis_direk = tmp_MalzemePozu_Birlestirilmis_direk.Replace(UiStrings.PozSuffix3(), UiStrings.DefaultText())
                                tmp_MalzemePozu_Birlestirilmis_direk = tmp_MalzemePozu_Birlestirilmis_direk.Replace(UiStrings.PozSuffix4(), UiStrings.DefaultText())
                                tmp_MalzemePozu_Birlestirilmis_direk = tmp_MalzemePozu_Birlestirilmis_direk.Replace(UiStrings.PozSuffix5(), UiStrings.DefaultText())
                                tmp_MalzemePozu_Birlestirilmis_direk = tmp_MalzemePozu_Birlestirilmis_direk.Replace(UiStrings.PozSuffix5(), UiStrings.DefaultText())
                                tmp_MalzemePozu_Birlestirilmis_direk = tmp_MalzemePozu_Birlestirilmis_direk.Replace(UiStrings.PozSuffix6(), UiStrings.DefaultText())
                                tmp_MalzemePozu_Birlestirilmis_direk = tmp_MalzemePozu_Birlestirilmis_direk.Replace(UiStrings.PozSuffix7(), UiStrings.DefaultText())
                                tmp_MalzemePozu_Birlestirilmis_direk = tmp_MalzemePozu_Birlestirilmis_direk.Replace(UiStrings.PozSuffix8(), UiStrings.DefaultText())
                                Dim cift_direk_pozu As Boolean = tmp_MalzemePozu_Birlestirilmis_direk = UiStrings.CiftDirekPozu1() Or tmp_MalzemePozu_Birlestirilmis_direk = UiStrings.CiftDirekPozu2()

                                ' Each unused item whose normalized poz equals this category's
                                ' Pozno starts a new merged entry and is marked used, so later
                                ' categories cannot claim it.
                                If tmp_MalzemePozu_Birlestirilmis_direk = MalzemeKategorisi.Pozno Then
                                    metrajpoz.Kullanildi = True

                                    Dim temp_donen1 As MalzemeToplanmis = Nothing
                                    temp_donen1.MetrajMiktari = metrajpoz.metrajMiktari
                                    temp_donen1.MetrajMiktari_orjinal = metrajpoz.metrajMiktari_orjinal
                                    temp_donen1.HesaplamaYontemi = metrajpoz.HesaplamaYontemi
                                    temp_donen1.PozOrjinal = metrajpoz

                                    ' Other unused items with a positive quantity and the same raw
                                    ' MalzemePozu, MalzemeAdi, HesaplamaYontemi and CiftDirek have
                                    ' their quantities added to this entry. Both the current and
                                    ' the original amounts are summed.
                                    If metrajpoz.metrajMiktari > 0 Then
                                        For Each b As MetrajPozTip In MetrajPozlari1
                                            If b.metrajMiktari > 0 AndAlso Not b.Kullanildi AndAlso metrajpoz.MalzemePozu = b.MalzemePozu AndAlso metrajpoz.MalzemeAdi = b.MalzemeAdi AndAlso metrajpoz.HesaplamaYontemi = b.HesaplamaYontemi AndAlso metrajpoz.CiftDirek = b.CiftDirek Then

                                                ' Only items whose poz starts with ProjePrefix1 or
                                                ' ProjePrefix2 have to share the same project code
                                                ' to merge. For any other item, the code is replaced
                                                ' by the starting item's own code, so the test below
                                                ' always passes.
                                                Dim the_last_proje_kodu As Integer = b.ProjeTipi_Musterek_or_UzunAralikli
                                                If Not (Strings.Left(b.MalzemePozu, 2) = UiStrings.ProjePrefix1() Or Strings.Left(b.MalzemePozu, 2) = UiStrings.ProjePrefix2()) Then
                                                    the_last_proje_kodu = metrajpoz.ProjeTipi_Musterek_or_UzunAralikli
                                                End If

                                                If metrajpoz.ProjeTipi_Musterek_or_UzunAralikli = the_last_proje_kodu Then
                                                    b.Kullanildi = True
                                                    temp_donen1.MetrajMiktari += b.metrajMiktari
                                                    temp_donen1.MetrajMiktari_orjinal += b.metrajMiktari_orjinal
                                                End If

                                            End If
                                        Next
                                    End If

                                    ' PozOrjinal keeps the first item of the group, which supplies
                                    ' every field except the summed quantities during drawing.
                                    InsaatPozlari_toplanmis.Add(temp_donen1)

                                End If
                            End If
                        End If
                    Next

                Next

            Next

        Next

        PlanningState.ShowDetails = False

        ' One MetrajPozTip instance is overwritten for every drawn row, so no field from one row
        ' should be relied on after the next row starts.
        Dim temp_poz As New MetrajPozTip
        Dim Genel_Toplam As Double = 0

        Try
            PlanningState.DefaultMode = CType(-1, HesaplaTipi)
            ' This is one pass per calculation type, in the same Sayim, Uzunluk, M2, KareM order
            ' as the merge. All running totals and the transport kilo counters are zeroed at the
            ' start of each pass.
            For i1 As Integer = 0 To 3

                PlanningState.LabelText = UiStrings.DefaultText()
                PlanningState.IsDirty = False

                PlanningState.DepthTotal = 0
                PlanningState.AreaTotal = 0
                PlanningState.WidthTotal = 0
                PlanningState.HeightTotal = 0
                nakliyeye_esas_Beton_direk_kilo = 0
                nakliyeye_esas_beton_travers_kilo = 0
                PlanningState.VolumeTotal = 0
                PlanningState.WeightTotal = 0
                PlanningState.LengthTotal = 0
                PlanningState.UnitTotal = 0
                PlanningState.CostTotal = 0
                PlanningState.MarginTotal = 0
                PlanningState.GrandTotal = 0
                PlanningState.SubTotal = 0
                PlanningState.TaxTotal = 0
                PlanningState.NetTotal = 0

                Dim the_hesap_tipi As HesaplaTipi
                Select Case i1
                    Case 0 : the_hesap_tipi = HesaplaTipi.Sayim
                    Case 1 : the_hesap_tipi = HesaplaTipi.Uzunluk
                    Case 3 : the_hesap_tipi = HesaplaTipi.KareM
                    Case 2 : the_hesap_tipi = HesaplaTipi.M2
                End Select

                ' The text fields are cleared only here, once per pass. Within a pass, a level
                ' text set by an earlier row stays until a later row overwrites it.
                PlanningState.TitleText = UiStrings.DefaultText()
                PlanningState.NoteText = UiStrings.DefaultText()
                PlanningState.HeaderText = UiStrings.DefaultText()
                PlanningState.FooterText = UiStrings.DefaultText()
                PlanningState.PrefixText = UiStrings.DefaultText()
                PlanningState.SuffixText = UiStrings.DefaultText()

                PlanningState.IsDirty = False

                For iiis As Integer = 0 To InsaatPozlari_toplanmis.Count - 1

                    Dim MetrajPoz As MalzemeToplanmis = InsaatPozlari_toplanmis(iiis)
                    If the_hesap_tipi = MetrajPoz.HesaplamaYontemi Then

                        ' The poz is stripped of its last "-" segment in the same way as in the
                        ' merge. MalzemePozu_tmp_orj keeps this stripped form as the group key
                        ' compared against LabelText.
                        Dim malzeme_tmp_poz As String = MetrajPoz.PozOrjinal.MalzemePozu
                        Dim MalzemePozu_tmp_orj As String = MetrajPoz.PozOrjinal.MalzemePozu
                        If malzeme_tmp_poz.Split("-").Count = 2 Then
                            malzeme_tmp_poz = malzeme_tmp_poz.Split("-")(0)
                            MalzemePozu_tmp_orj = malzeme_tmp_poz
                        End If
                        If malzeme_tmp_poz.Split("-").Count > 2 Then
                            Dim diziA() As String = malzeme_tmp_poz.Split("-")
                            malzeme_tmp_poz = diziA(0)
                            For j1 As Integer = 1 To diziA.Count - 2
                                malzeme_tmp_poz = malzeme_tmp_poz & UiStrings.CizgiTire() & diziA(j1)
                            Next
                            MalzemePozu_tmp_orj = malzeme_tmp_poz
                        End If

                        ' SonrakiPozu stays empty when there is no next entry, or when the next
                        ' entry has a different type or project code. Otherwise it holds the next
                        ' entry's stripped poz, cut at "_" if it contains UzunAralikli_Yazisi.
                        Dim SonrakiPozu As String = UiStrings.DefaultText()
                        If iiis < InsaatPozlari_toplanmis.Count - 1 Then
                            If the_hesap_tipi = InsaatPozlari_toplanmis(iiis + 1).PozOrjinal.HesaplamaYontemi Then
                                SonrakiPozu = InsaatPozlari_toplanmis(iiis + 1).PozOrjinal.MalzemePozu
                                Dim SonrakiPozu_CiftDirek As Integer = InsaatPozlari_toplanmis(iiis + 1).PozOrjinal.CiftDirek
                                If MetrajPoz.PozOrjinal.ProjeTipi_Musterek_or_UzunAralikli <> InsaatPozlari_toplanmis(iiis + 1).PozOrjinal.ProjeTipi_Musterek_or_UzunAralikli Then
                                    SonrakiPozu = UiStrings.DefaultText()
                                End If
                            End If

                            If SonrakiPozu.Split("-").Count = 2 Then
                                SonrakiPozu = SonrakiPozu.Split("-")(0)
                            End If
                            If SonrakiPozu.Split("-").Count > 2 Then
                                Dim diziA() As String = SonrakiPozu.Split("-")
                                SonrakiPozu = diziA(0)
                                For j1 As Integer = 1 To diziA.Count - 2
                                    SonrakiPozu = SonrakiPozu & UiStrings.CizgiTire() & diziA(j1)
                                Next

                            End If
                            If SonrakiPozu.Contains(UiStrings.UzunAralikli_Yazisi()) Then SonrakiPozu = SonrakiPozu.Split("_")(0)

                        End If

                        ' The copy is taken before the "_" cut below, and only PozSuffix1 and
                        ' PozSuffix2 are removed from it. The text passed to DrawMetrajRow as its
                        ' first argument therefore keeps any part after the underscore.
                        Dim malzeme_tmp_poz_MetraJ As String = malzeme_tmp_poz

                        malzeme_tmp_poz_MetraJ = malzeme_tmp_poz_MetraJ.Replace(UiStrings.PozSuffix1(), UiStrings.DefaultText())
                        malzeme_tmp_poz_MetraJ = malzeme_tmp_poz_MetraJ.Replace(UiStrings.PozSuffix2(), UiStrings.DefaultText())

                        If malzeme_tmp_poz.Contains(UiStrings.UzunAralikli_Yazisi()) Then malzeme_tmp_poz = malzeme_tmp_poz.Split("_")(0)

                        ' Descriptive fields come from the group's first item, while metrajMiktari
                        ' and metrajMiktari_orjinal come from the merged sums.
                        temp_poz.Kilo_orjinal = MetrajPoz.PozOrjinal.Kilo_orjinal
                        temp_poz.MalzemeAdi = MetrajPoz.PozOrjinal.MalzemeAdi
                        temp_poz.MalzemePozu = MetrajPoz.PozOrjinal.MalzemePozu
                        temp_poz.MalzemeAdi2 = MetrajPoz.PozOrjinal.MalzemeAdi2
                        temp_poz.MalzemePozu2 = MetrajPoz.PozOrjinal.MalzemePozu2
                        temp_poz.MetrajBirim = MetrajPoz.PozOrjinal.MetrajBirim
                        temp_poz.MetrajCevrilenBirim = MetrajPoz.PozOrjinal.MetrajCevrilenBirim
                        temp_poz.metrajMiktari = MetrajPoz.MetrajMiktari
                        temp_poz.metrajMiktari_orjinal = MetrajPoz.MetrajMiktari_orjinal
                        temp_poz.ProjeTipi_Musterek_or_UzunAralikli = MetrajPoz.PozOrjinal.ProjeTipi_Musterek_or_UzunAralikli
                        temp_poz.HesaplamaYontemi = MetrajPoz.PozOrjinal.HesaplamaYontemi
                        temp_poz.CiftDirek = MetrajPoz.PozOrjinal.CiftDirek

                        If temp_poz.HesaplamaYontemi = the_hesap_tipi Then
                            ' Every row starts again at the left margin of 10.
                            x_seviye = 10
                            Dim rafakantemp_belirlemepozu As String = temp_poz.MalzemePozu
                            ' When the group key changes after an earlier row has set a suffix,
                            ' NoSelection drops back to -1.
                            If PlanningState.LabelText <> MalzemePozu_tmp_orj And PlanningState.SuffixText <> UiStrings.DefaultText() Then PlanningState.NoSelection = -1

                            PlanningState.LabelText = MalzemePozu_tmp_orj
                            ' The value returned by DrawMetrajRow is the row's share of the grand
                            ' total.
                            Genel_Toplam += DrawMetrajRow(malzeme_tmp_poz_MetraJ, malzeme_tmp_poz, SonrakiPozu, rafakantemp_belirlemepozu, temp_poz, Kagit_Genisligi, MetrajPoz.PozOrjinal.MalzemeGenelTipi)
                            ' This is set after drawing, so during the next row's draw
                            ' PlanningState holds the previous row's CiftDirek. A nonzero value
                            ' becomes True.
                            PlanningState.IsDirty = temp_poz.CiftDirek
                            ' A nonzero project code sets NoSelection to 1. The plain case sets it
                            ' to 0. In the UzunAralikliIsaret branch, NoSelection is left
                            ' unchanged.
                            If temp_poz.ProjeTipi_Musterek_or_UzunAralikli <> 0 Then
                                PlanningState.SuffixText = UiStrings.ProjeTipi_Yazisi()
                                PlanningState.NoSelection = 1
                            ElseIf malzeme_tmp_poz.Contains(UiStrings.UzunAralikliIsaret()) Then
                                If malzeme_tmp_poz.Contains(UiStrings.DirekIsaret()) Then
                                    PlanningState.SuffixText = UiStrings.ProjeTipi_Yazisi()
                                Else
                                    PlanningState.SuffixText = UiStrings.UzunAralikliTrafo_Yazisi()
                                End If
                            Else
                                PlanningState.SuffixText = UiStrings.UzunAralikliTrafo_Yazisi()
                                PlanningState.NoSelection = 0
                            End If
                            PlanningState.TitleText = malzeme_tmp_poz_MetraJ
                            If malzeme_tmp_poz.Contains(UiStrings.PozLevelSeparator()) Then
                                ' The levels build up from the "." segments and are joined with
                                ' PozLevelSeparator. For cut = {a, b, c, d}: NoteText = a+sep+b,
                                ' HeaderText adds c, and FooterText adds d. Beyond four segments,
                                ' only the first five are used, in PrefixText. Two segments put
                                ' the whole poz into NoteText.
                                Dim cut() As String = malzeme_tmp_poz.Split(".")
                                If cut.Count = 2 Then
                                    PlanningState.NoteText = malzeme_tmp_poz
                                ElseIf cut.Count = 3 Then
                                    PlanningState.NoteText = cut(0) & UiStrings.PozLevelSeparator() & cut(1)
                                    PlanningState.HeaderText = cut(0) & UiStrings.PozLevelSeparator() & cut(1) & UiStrings.PozLevelSeparator() & cut(2)
                                ElseIf cut.Count = 4 Then
                                    PlanningState.NoteText = cut(0) & UiStrings.PozLevelSeparator() & cut(1)
                                    PlanningState.HeaderText = cut(0) & UiStrings.PozLevelSeparator() & cut(1) & UiStrings.PozLevelSeparator() & cut(2)
                                    PlanningState.FooterText = cut(0) & UiStrings.PozLevelSeparator() & cut(1) & UiStrings.PozLevelSeparator() & cut(2) & UiStrings.PozLevelSeparator() & cut(3)
                                ElseIf cut.Count > 4 Then
                                    PlanningState.NoteText = cut(0) & UiStrings.PozLevelSeparator() & cut(1)
                                    PlanningState.HeaderText = cut(0) & UiStrings.PozLevelSeparator() & cut(1) & UiStrings.PozLevelSeparator() & cut(2)
                                    PlanningState.FooterText = cut(0) & UiStrings.PozLevelSeparator() & cut(1) & UiStrings.PozLevelSeparator() & cut(2) & UiStrings.PozLevelSeparator() & cut(3)
                                    PlanningState.PrefixText = cut(0) & UiStrings.PozLevelSeparator() & cut(1) & UiStrings.PozLevelSeparator() & cut(2) & UiStrings.PozLevelSeparator() & cut(3) & UiStrings.PozLevelSeparator() & cut(4)
                                End If
                            End If
                        End If
                    End If
                Next


            Next


            ' The closing line and the grand total are drawn at whatever y_seviye the rows have
            ' reached, spanning from x 10 to Kagit_Genisligi.
            f.Alignment = StringAlignment.Near
            gr_kesif.DrawLine(Pens.Black, New Point(10, y_seviye + 5), New Point(Kagit_Genisligi, y_seviye + 5))
            gr_kesif.DrawString(UiStrings.genel_toplam_yaz(), fontBold, Brushes.Black, New Point(300, y_seviye + 15), f)

            f.Alignment = StringAlignment.Far
            ' The grand total is right-aligned 5 units inside the right edge and formatted to two
            ' decimals.
            gr_kesif.DrawString(FormatNumber(Genel_Toplam, 2).ToString, fontBold, Brushes.Black, New Point(Kagit_Genisligi - 5, y_seviye + 15), f)
            ' The same grand total is passed to metraj_excel_satir_ekle as a toplam row, under
            ' PlanningState.CalculationMode.
            metraj_excel_satir_ekle(PlanningState.CalculationMode, excelsatirbilgi.toplam, UiStrings.DefaultText(), UiStrings.genel_toplam_yaz(), 0, UiStrings.DefaultText(), 0, 0, 0, 0, Genel_Toplam, 0)


        Catch ex As Exception
            ' Any failure while drawing or adding up is shown as a message and then swallowed.
            ' Execution continues with whatever was drawn and summed up to that point.
            MsgBox(ex.Message)
        End Try
        ' The StringFormat is released here, after the Try block, so it is freed whether or not an
        ' exception was caught.
        f.Dispose()

        ' The header is drawn after all the rows, using the same paper width.
        Metraj_kesif_baslik_ciz(Kagit_Genisligi)
        y_seviye += 60
        InsaatPozlari_toplanmis = Nothing
        temp_poz = Nothing

        ' The picture box is only ever grown, never shrunk, to y_seviye plus 200. It is refreshed
        ' when it grows.
        If PictureKesif.Height < y_seviye + 200 Then
            PictureKesif.Height = y_seviye + 200
            refresh_picture()
        End If

        ' The shared bitmap is assigned last, so the control shows the finished drawing.
        PictureKesif.Image = bitmap_kesif

    End Sub

#End Region


End Class
End Namespace
