' Builds the cost estimate from the measured items passed to hesapyap_2025, refreshes the item
' list view and draws the estimate onto gr_kesif. The first pass normalises each item code,
' matches it to a category of the selected unit price book, and merges equal items into
' MalzemeToplanmis entries, marking merged items through Kullanildi. The second pass walks those
' entries once per calculation method and draws each one through DrawMeasurementItem, summing the
' returned amounts. It then draws and exports the grand total, draws the header and resizes
' PictureKesif. Layout state lives in PlanningState and in the shared fields x_seviye, y_seviye,
' ScaleFactor and gr_kesif, so those must be ready before the call.
Imports App.Symbols
Imports Localization
Imports ObjLib

Namespace Planlama
Partial Public Class PlanlamaMetraj
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

#Region "Variables"

#End Region

#Region "Sub_kesif_hesapyap"
    'Bu oluşan pozların tamamına bakılarak keşif oluşturuluyor. Aynı pozlara ait metraj değerleri birleştirilerek bir araya getiriliyor.
    Public Sub hesapyap_2025(MetrajPozlari1 As List(Of MetrajPozTip))



        ' Without a drawing surface nothing is done, not even the list view refresh.
        If gr_kesif Is Nothing Then Exit Sub
        Dim index_secilecek As Integer = 0
        ' Remembers the first selected row so it can be reselected after the list is rebuilt.
        If ListViewPozMalzemeler.Items.Count > 0 And ListViewPozMalzemeler.SelectedIndices.Count > 0 Then
            index_secilecek = ListViewPozMalzemeler.SelectedIndices(0)
        End If
        ListViewPozMalzemeler.Items.Clear()

        For Each MetrajPozu As MetrajPozTip In MetrajPozlari1

            ' Each row keeps its MetrajPozTip in Tag and shows the code, method, name, original
            ' amount and the code's first dot segment.
            Dim lvi As New ListViewItem(MetrajPozu.MalzemePozu, 0)
            lvi.Tag = MetrajPozu
            With lvi

                .SubItems.Add(MetrajPozu.HesaplamaYontemi.ToString)

                .SubItems.Add(MetrajPozu.MalzemeAdi)

                .SubItems.Add(MetrajPozu.metrajMiktari_orjinal)

                Dim strPozNo As String = MetrajPozu.MalzemePozu.Split(".")(0)
                ' A one-character first segment gets UiStrings.fB in front, which changes how that
                ' column sorts against longer segments.
                If strPozNo.Length = 1 Then strPozNo = UiStrings.fB & strPozNo
                .SubItems.Add(strPozNo)

            End With
            ListViewPozMalzemeler.Items.Add(lvi)
        Next

        ' Index 0 is never reselected, and an index past the new row count is dropped.
        If index_secilecek > 0 AndAlso index_secilecek < ListViewPozMalzemeler.Items.Count Then
            ListViewPozMalzemeler.Items(index_secilecek).Selected = True
            ListViewPozMalzemeler.EnsureVisible(index_secilecek)
        End If
        ' A sorter is attached only when the list has more than three columns; SortColumnIndex
        ' picks the column, always ascending.
        If ListViewPozMalzemeler.Columns.Count > 3 Then
            Dim listviewColumnSorter__1 As New ListViewColumnSorter
            'column index 
            listviewColumnSorter__1.SortColumn = SortColumnIndex
            ' direction of sorting 
            listviewColumnSorter__1.Order = SortOrder.Ascending
            'Set ListViewItemSorter property 
            ListViewPozMalzemeler.ListViewItemSorter = listviewColumnSorter__1
            ' Only the local reference is cleared; the list view still holds the sorter.
            listviewColumnSorter__1 = Nothing
        End If

        PlanningState.IsDirty = False
        PlanningState.NoSelection = -1
        ' The drawing is laid out for a logical width of 1100, so a 550-pixel panel gives a scale
        ' of 0.5.
        ScaleFactor = PanelPicture.Width / 1100

        ' A zero-width panel would give a zero scale and collapse the drawing, so 1 is used
        ' instead.
        If ScaleFactor = 0 Then ScaleFactor = 1

        ' The transform is rebuilt on each call: first shifted vertically by Pany, then scaled.
        gr_kesif.ResetTransform()
        gr_kesif.TranslateTransform(0, Pany)
        gr_kesif.ScaleTransform(ScaleFactor, ScaleFactor)

        ' Fixed column widths of the estimate table in logical units.
        PlanningState.ItemIndex = 70
        PlanningState.PrimaryCount = 230 + 152 + 1
        PlanningState.SecondaryCount = 80
        PlanningState.ColumnCount = 40
        PlanningState.ColumnIndex = 80
        PlanningState.DepthLimit = 90
        PlanningState.DepthIndex = 80
        PlanningState.EntryCount = 90
        PlanningState.GroupIndex = 120


        x_seviye = 10
        y_seviye = y_seviye_ilk + y_seviye_eski
        ' With x_seviye of 10 the band width is 10+70+383+80+40+80+90+80+90+120 = 1043, inside the
        ' 1100-unit layout width.
        Dim band_toplam_genişlik As Integer = x_seviye + PlanningState.ItemIndex + PlanningState.PrimaryCount + PlanningState.SecondaryCount + PlanningState.ColumnCount + PlanningState.ColumnIndex + PlanningState.DepthLimit + PlanningState.DepthIndex + PlanningState.EntryCount + PlanningState.GroupIndex

        Dim sf_item As New StringFormat
        sf_item.Alignment = StringAlignment.Center


        ' Every item is marked unused so the grouping pass below can claim each one at most once.
        For Each MetrajPozu As MetrajPozTip In MetrajPozlari1
            MetrajPozu.Kullanildi = False
        Next

        'Kategori pozlarına göre, hesaplama yöntemi ve proje tipi sırasıyla aynı pozlar toplanıyor.
        Dim palan_listesis As New List(Of MalzemeToplanmis)

        ' The category list is read late-bound from the selected unit price book through the
        ' property named by UiStrings.Bsf; its order decides the order of the estimate.
        For Each KategoriTipl As MalzemeKategoriTip In CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.Bsf, CallType.Get)


            ' Loop values map to methods as 0 BirimFiyat, 1 Metraj, 2 Birlestir, 3
            ' Projeden_Dilimle, which is also the output order.
            For HesaplamaYontemi1 = 0 To 3

                Dim HesaplamaTipi1 As HesaplaTipi

                If HesaplamaYontemi1 = 0 Then HesaplamaTipi1 = HesaplaTipi.BirimFiyat
                If HesaplamaYontemi1 = 1 Then HesaplamaTipi1 = HesaplaTipi.Metraj
                If HesaplamaYontemi1 = 3 Then HesaplamaTipi1 = HesaplaTipi.Projeden_Dilimle
                If HesaplamaYontemi1 = 2 Then HesaplamaTipi1 = HesaplaTipi.Birlestir


                ' The three project type values -1, 0 and 1 are visited in turn, so entries come
                ' out grouped by category, then method, then project type.
                For ProjeTipi_Musterek_UzunAralikli = -1 To 1

                    For Each MetrajPozu As MetrajPozTip In MetrajPozlari1

                        ' Only unused items of the current method and project type are considered.
                        If HesaplamaTipi1 = MetrajPozu.HesaplamaYontemi AndAlso MetrajPozu.ProjeTipi_Musterek_or_UzunAralikli = ProjeTipi_Musterek_UzunAralikli AndAlso MetrajPozu.Kullanildi = False Then

                            Dim strPozno As String = MetrajPozu.MalzemePozu

                            Select Case Microsoft.VisualBasic.Left(strPozno, 3)

                                Case UiStrings.lo

                                    ' The third dot segment is rounded down to hundreds: 350 gives
                                    ' 300 and 99 gives 0. A non-numeric segment makes CDbl throw;
                                    ' this pass is outside the Try, so the exception leaves the
                                    ' method.
                                    Dim yuzluk As Integer = CInt(Math.Round(Math.Floor(CDbl(strPozno.Split(".")(2)) / 100), 0) * 100)
                                    ' The code is rebuilt from its first two segments and the
                                    ' rounded hundreds, joined by UiStrings.FB.
                                    strPozno = strPozno.Split(".")(0) & UiStrings.FB & strPozno.Split(".")(1) & UiStrings.FB & yuzluk

                                Case Else

                                    If strPozno.Contains(UiStrings.bq) Then
                                        ' With one "-" only the part before it is kept; with more,
                                        ' the first two parts are kept joined by UiStrings.bq and
                                        ' the rest dropped.
                                        If strPozno.Split("-").Count = 2 Then
                                            strPozno = strPozno.Split("-")(0)
                                        Else
                                            strPozno = strPozno.Split("-")(0) & UiStrings.bq & strPozno.Split("-")(1)
                                        End If
                                    End If

                                    ' Listed suffixes are replaced by UiStrings.Bx so that
                                    ' variants of a code compare equal to the category code.
                                    strPozno = strPozno.Replace(UiStrings.blx, UiStrings.Bx)
                                    strPozno = strPozno.Replace(UiStrings.bly, UiStrings.Bx)
                                    strPozno = strPozno.Replace(UiStrings.bMA, UiStrings.Bx)
                                    strPozno = strPozno.Replace(UiStrings.bMB, UiStrings.Bx)
                                    strPozno = strPozno.Replace(UiStrings.bMC, UiStrings.Bx)
                                    strPozno = strPozno.Replace(UiStrings.bMC, UiStrings.Bx)
                                    strPozno = strPozno.Replace(UiStrings.bMd, UiStrings.Bx)
                                    strPozno = strPozno.Replace(UiStrings.bMe, UiStrings.Bx)
                                    strPozno = strPozno.Replace(UiStrings.bMf, UiStrings.Bx)

                            End Select


                            ' The normalised code is used only for matching the category; merging
                            ' below compares the exact codes.
                            If strPozno = KategoriTipl.Pozno Then
                                ' The item seeds a new entry, starting from its own amounts.
                                MetrajPozu.Kullanildi = True
                                Dim MalzemeToplanmis1 As New MalzemeToplanmis 'bir pozu diğer pozlarla topluyor
                                MalzemeToplanmis1.MetrajMiktari = MetrajPozu.metrajMiktari
                                MalzemeToplanmis1.MetrajMiktari_orjinal = MetrajPozu.metrajMiktari_orjinal
                                MalzemeToplanmis1.HesaplamaYontemi = MetrajPozu.HesaplamaYontemi
                                MalzemeToplanmis1.PozOrjinal = MetrajPozu
                                ' Only a positive amount pulls in other items, and only positive
                                ' unused items are taken, so zero or negative items stay as
                                ' separate entries.
                                If MetrajPozu.metrajMiktari > 0 Then
                                    For Each MetrajPozu_meraj As MetrajPozTip In MetrajPozlari1
                                        ' Merge candidates need the same exact code, name, method
                                        ' and CiftDirek value.
                                        If MetrajPozu_meraj.metrajMiktari > 0 AndAlso MetrajPozu_meraj.Kullanildi = False _
                                            AndAlso MetrajPozu.MalzemePozu = MetrajPozu_meraj.MalzemePozu _
                                            AndAlso MetrajPozu.MalzemeAdi = MetrajPozu_meraj.MalzemeAdi _
                                            AndAlso MetrajPozu.HesaplamaYontemi = MetrajPozu_meraj.HesaplamaYontemi _
                                            AndAlso MetrajPozu.CiftDirek = MetrajPozu_meraj.CiftDirek Then
                                            Dim prj_tip_mÜ As Integer = MetrajPozu_meraj.ProjeTipi_Musterek_or_UzunAralikli
                                            ' The empty Then branch keeps the candidate's own
                                            ' project type for codes starting with UiStrings.bno
                                            ' or UiStrings.blN, so those merge only within one
                                            ' project type; for other codes the primary's type is
                                            ' copied, so project type is ignored.
                                            If Microsoft.VisualBasic.Left(MetrajPozu_meraj.MalzemePozu, 2) = UiStrings.bno Or Microsoft.VisualBasic.Left(MetrajPozu_meraj.MalzemePozu, 2) = UiStrings.blN Then
                                            Else
                                                prj_tip_mÜ = MetrajPozu.ProjeTipi_Musterek_or_UzunAralikli
                                            End If
                                            If MetrajPozu.ProjeTipi_Musterek_or_UzunAralikli = prj_tip_mÜ Then
                                                ' Merged items are marked used, so the outer loops
                                                ' never emit them again.
                                                MetrajPozu_meraj.Kullanildi = True
                                                MalzemeToplanmis1.MetrajMiktari += MetrajPozu_meraj.metrajMiktari
                                                MalzemeToplanmis1.MetrajMiktari_orjinal += MetrajPozu_meraj.metrajMiktari_orjinal
                                            End If

                                        End If
                                    Next
                                End If
                                ' Each matched item gives exactly one entry, whether or not
                                ' anything was merged into it.
                                palan_listesis.Add(MalzemeToplanmis1)
                            End If
                        End If




                    Next 'daha sonra bu pozlara bakılıyor  
                Next

            Next


        Next

        ' Both the report drawing and the totals row below run inside the Try, so any exception
        ' there shows a message box and stops drawing the remaining items.
        PlanningState.ShowDetails = False

        Dim MetrajPozTip1 As MetrajPozTip
        ' One MetrajPozTip instance is reused for every drawn entry; its fields are overwritten
        ' before each DrawMeasurementItem call.
        MetrajPozTip1 = New MetrajPozTip

        ' HesaplamaBedeli is never reset between methods, so it ends as the grand total over all
        ' four.
        Dim HesaplamaBedeli As Double = 0

        Try
            PlanningState.DefaultMode = -1
            ' Second pass: each method draws its own section, and the per-section totals in
            ' PlanningState start again from zero.
            For HesaplamaYontemi = 0 To 3

                PlanningState.LabelText = UiStrings.Bx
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

                Dim HesaplamaTipi1 As HesaplaTipi
                If HesaplamaYontemi = 0 Then HesaplamaTipi1 = HesaplaTipi.BirimFiyat
                If HesaplamaYontemi = 1 Then HesaplamaTipi1 = HesaplaTipi.Metraj
                If HesaplamaYontemi = 3 Then HesaplamaTipi1 = HesaplaTipi.Projeden_Dilimle
                If HesaplamaYontemi = 2 Then HesaplamaTipi1 = HesaplaTipi.Birlestir

                PlanningState.TitleText = UiStrings.Bx
                PlanningState.NoteText = UiStrings.Bx
                PlanningState.HeaderText = UiStrings.Bx
                PlanningState.FooterText = UiStrings.Bx
                PlanningState.PrefixText = UiStrings.Bx
                PlanningState.SuffixText = UiStrings.Bx

                PlanningState.IsDirty = False


                'Toplanmış pozlar hesaplama yöntemine göre sırayla ekrana yazılıyor.

                For i = 0 To palan_listesis.Count - 1

                    Dim palan_listesi As MalzemeToplanmis = palan_listesis(i)



                    ' Entries of other methods are skipped here and drawn in their own section.
                    If HesaplamaTipi1 = palan_listesi.HesaplamaYontemi Then

                        Dim palan_pozu As String = palan_listesi.PozOrjinal.MalzemePozu
                        Dim palan_pozu_dikkat As String = palan_listesi.PozOrjinal.MalzemePozu

                        Select Case Microsoft.VisualBasic.Left(palan_pozu, 3)

                            Case UiStrings.lo


                            Case Else

                                ' Codes with more than one "-" are rejoined with UiStrings.bq
                                ' between every part; that result also becomes the group key.
                                If palan_pozu.Split("-").Count > 2 Then
                                    Dim pozParcalari As String() = palan_pozu.Split("-")
                                    palan_pozu = pozParcalari(0) & UiStrings.bq & pozParcalari(1)

                                    For ik As Integer = 2 To pozParcalari.Count - 1
                                        palan_pozu = palan_pozu & UiStrings.bq & pozParcalari(ik)
                                    Next


                                    palan_pozu_dikkat = palan_pozu

                                End If

                                ' When the code contains UiStrings.FB, the group key is the first
                                ' two dot segments of the part before "-". A code with no second
                                ' dot segment throws here and ends drawing through the Catch.
                                If palan_pozu.Contains(UiStrings.FB) Then
                                    Dim strPoz As String = palan_pozu
                                    strPoz = strPoz.Split("-")(0)
                                    palan_pozu_dikkat = strPoz.Split(".")(0) & UiStrings.FB & strPoz.Split(".")(1)
                                End If

                        End Select

                        Dim palan_pozu_projesismesi As String = UiStrings.Bx
                        ' The next entry's code is passed on only if that entry has the same
                        ' method and project type; otherwise UiStrings.Bx is passed.
                        If (i < palan_listesis.Count - 1) AndAlso HesaplamaTipi1 = palan_listesis(i + 1).PozOrjinal.HesaplamaYontemi Then
                            palan_pozu_projesismesi = palan_listesis(i + 1).PozOrjinal.MalzemePozu
                            Dim prj_tip_mÜ_as_bir_sonraki As Integer = palan_listesis(i + 1).PozOrjinal.ProjeTipi_Musterek_or_UzunAralikli
                            Dim prj_tip_mÜ As Integer = palan_listesi.PozOrjinal.ProjeTipi_Musterek_or_UzunAralikli
                            If prj_tip_mÜ <> prj_tip_mÜ_as_bir_sonraki Then
                                palan_pozu_projesismesi = UiStrings.Bx
                            End If

                        End If

                        ' The variant passed as the first argument keeps the part before "-" and
                        ' has the UiStrings.blx and UiStrings.bly suffixes removed.
                        Dim palan_pozu_nokta_uzt As String = palan_pozu
                        If palan_pozu_nokta_uzt.Contains(UiStrings.bq) Then
                            palan_pozu_nokta_uzt = palan_pozu_nokta_uzt.Split("-")(0)
                        End If
                        palan_pozu_nokta_uzt = palan_pozu_nokta_uzt.Replace(UiStrings.blx, UiStrings.Bx)
                        palan_pozu_nokta_uzt = palan_pozu_nokta_uzt.Replace(UiStrings.bly, UiStrings.Bx)


                        ' The displayed code is cut at "-" and then at "_".
                        If palan_pozu.Contains(UiStrings.bq) Then
                            palan_pozu = palan_pozu.Split("-")(0)
                        End If
                        If palan_pozu.Contains(UiStrings.cy) Then
                            palan_pozu = palan_pozu.Split("_")(0)
                        End If

                        MetrajPozTip1.Kilo_orjinal = palan_listesi.PozOrjinal.Kilo_orjinal
                        MetrajPozTip1.MalzemeAdi = palan_listesi.PozOrjinal.MalzemeAdi
                        MetrajPozTip1.MalzemePozu = palan_listesi.PozOrjinal.MalzemePozu
                        MetrajPozTip1.MalzemeAdi2 = palan_listesi.PozOrjinal.MalzemeAdi2
                        MetrajPozTip1.MalzemePozu2 = palan_listesi.PozOrjinal.MalzemePozu2
                        MetrajPozTip1.MetrajBirim = palan_listesi.PozOrjinal.MetrajBirim
                        MetrajPozTip1.MetrajCevrilenBirim = palan_listesi.PozOrjinal.MetrajCevrilenBirim
                        ' Amounts come from the merged entry and all other fields come from its
                        ' first item.
                        MetrajPozTip1.metrajMiktari = palan_listesi.MetrajMiktari
                        MetrajPozTip1.metrajMiktari_orjinal = palan_listesi.MetrajMiktari_orjinal
                        MetrajPozTip1.ProjeTipi_Musterek_or_UzunAralikli = palan_listesi.PozOrjinal.ProjeTipi_Musterek_or_UzunAralikli
                        MetrajPozTip1.HesaplamaYontemi = palan_listesi.PozOrjinal.HesaplamaYontemi

                        MetrajPozTip1.CiftDirek = palan_listesi.PozOrjinal.CiftDirek

                        If MetrajPozTip1.HesaplamaYontemi = HesaplamaTipi1 Then
                            x_seviye = 10

                            Dim strPoz1 As String = MetrajPozTip1.MalzemePozu


                            ' The selection marker is cleared when a new group key starts while
                            ' SuffixText differs from UiStrings.Bx.
                            If PlanningState.LabelText <> palan_pozu_dikkat And PlanningState.SuffixText <> UiStrings.Bx Then
                                PlanningState.NoSelection = -1
                            End If

                            ' LabelText holds the current group key, so the test above can compare
                            ' it with the next entry's key.
                            PlanningState.LabelText = palan_pozu_dikkat


                            ' DrawMeasurementItem draws one row with the band width for layout;
                            ' its return value is added to the grand total.
                            HesaplamaBedeli += DrawMeasurementItem(palan_pozu_nokta_uzt, palan_pozu, palan_pozu_projesismesi, strPoz1, MetrajPozTip1, band_toplam_genişlik, palan_listesi.PozOrjinal.MalzemeGenelTipi)


                            ' The CiftDirek value of the last drawn item is carried in IsDirty to
                            ' the next row; it is cleared again at the start of each method.
                            PlanningState.IsDirty = MetrajPozTip1.CiftDirek

                        End If
                    End If

                Next 'burada yazılmış pozlar toplanarak gösteriliyor
            Next

            sf_item.Alignment = StringAlignment.Near
            ' A rule below the last row spans the whole band, followed by the total label and the
            ' total right-aligned 5 units inside the band edge, with two decimals.
            gr_kesif.DrawLine(Pens.Black, New Point(10, y_seviye + 5), New Point(band_toplam_genişlik, y_seviye + 5))

            gr_kesif.DrawString(UiStrings.bnP, fontBold, Brushes.Black, New Point(300, y_seviye + 15), sf_item)

            sf_item.Alignment = StringAlignment.Far
            gr_kesif.DrawString(FormatNumber(HesaplamaBedeli, 2).ToString, fontBold, Brushes.Black, New Point(band_toplam_genişlik - 5, y_seviye + 15), sf_item)

            ' The grand total is also added to the Excel export as a total row.
            metraj_excel_satir_ekle(PlanningState.CalculationMode, excelsatirbilgi.toplam, UiStrings.Bx, UiStrings.bnP, 0, UiStrings.Bx, 0, 0, 0, 0, HesaplamaBedeli, 0)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Disposed outside the Try so it is released even after a caught exception.
        sf_item.Dispose()

        ' The header is drawn after the body, using the same band width so the columns line up.
        Metraj_kesif_baslik_ciz(band_toplam_genişlik)

        y_seviye += 60
        palan_listesis = Nothing
        MetrajPozTip1 = Nothing

        ' The picture box grows to keep 200 units below the last line and is refreshed before the
        ' bitmap is assigned.
        If (PictureKesif.Height < y_seviye + 200) Then PictureKesif.Height = y_seviye + 200 : refresh_picture()
        PictureKesif.Image = bitmap_kesif


    End Sub

#End Region

End Class
End Namespace
