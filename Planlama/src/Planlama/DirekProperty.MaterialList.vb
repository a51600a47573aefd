' Builds and maintains the material list of the pole property form. Opening the material category
' combo rebuilds its entries, either straight from the module category lists or, for one
' unit-price book, filtered and priced from a tab-separated embedded resource. Picking an entry
' opens a Formiletken dialog that fills classplanlama.MalzemeAttributeList. The handler then turns
' each entry into a row of TraversListView, merging it into an existing row by adding quantities.
' Keyboard handlers on the list delete selected rows, copy them to the clipboard as marked text,
' and paste that text back through the same merge logic.
Imports System.Text
Imports Planlama.ModDegiskenler

Namespace Planlama
    Partial Public Class DirekProperty
        Inherits System.Windows.Forms.Form

#Region "iletken"


        ''' <summary>
        ''' Runs when an entry is picked in the category combo. Index 0 is the blank option that
        ''' PopulateMaterialCombo always adds first, and -1 means nothing is selected, so both leave
        ''' without opening the dialog.
        ''' </summary>
        Private Sub OnPoleSelectionChanged(sender As Object, e As EventArgs) Handles MaterialCategoryCombo.SelectedIndexChanged
            If MaterialCategoryCombo.SelectedIndex < 1 Then Exit Sub
            ' The entry text must hold at least one ';': the part after it is the item number, the
            ' part before it the category name. With no ';', indexing (1) throws.
            Dim secilenpozno As String = MaterialCategoryCombo.Text.Split(";")(1)
            Dim secilenpozadi As String = MaterialCategoryCombo.Text.Split(";")(0)

            ' Cleared before the dialog so the loop below only sees entries the dialog adds, and
            ' cleared again at the end so nothing carries over into the next selection.
            classplanlama.MalzemeAttributeList.Clear()
            Dim new_form As New Formiletken
            new_form.secilenpozno = secilenpozno
            ' Maps the category name from the combo to the name the dialog expects. A name
            ' matching no case leaves the dialog's secilenpozadi at whatever value the form gives
            ' it.
            Select Case secilenpozadi
                Case Localization.UiStrings.qR()
                    new_form.secilenpozadi = Localization.UiStrings.Kf()
                Case Localization.UiStrings.aqo()
                    new_form.secilenpozadi = Localization.UiStrings.nq()
                Case Localization.UiStrings.qo()
                    new_form.secilenpozadi = Localization.UiStrings.aqs()
                Case Localization.UiStrings.qP()
                    new_form.secilenpozadi = Localization.UiStrings.aqT()
                Case Localization.UiStrings.aqP()
                    new_form.secilenpozadi = Localization.UiStrings.kj()
                Case Localization.UiStrings.aqp()
                    new_form.secilenpozadi = Localization.UiStrings.km()
                Case Localization.UiStrings.aqQ()
                    new_form.secilenpozadi = Localization.UiStrings.nB()
                Case Localization.UiStrings.amG()
                    new_form.secilenpozadi = Localization.UiStrings.aqt()
                Case Localization.UiStrings.aqq()
                    new_form.secilenpozadi = Localization.UiStrings.aqU()
                Case Localization.UiStrings.aqR()
                    new_form.secilenpozadi = Localization.UiStrings.aqu()
                Case Localization.UiStrings.amh()
                    new_form.secilenpozadi = Localization.UiStrings.aqV()
                Case Localization.UiStrings.amI()
                    new_form.secilenpozadi = Localization.UiStrings.aqv()
                Case Localization.UiStrings.ami()
                    new_form.secilenpozadi = Localization.UiStrings.aqW()
                Case Localization.UiStrings.aqr()
                    new_form.secilenpozadi = Localization.UiStrings.aqw()
                Case Localization.UiStrings.amj()
                    new_form.secilenpozadi = Localization.UiStrings.aqX()
                Case Localization.UiStrings.aqS()
                    new_form.secilenpozadi = Localization.UiStrings.aqx()
                Case Localization.UiStrings.amk()
                    new_form.secilenpozadi = Localization.UiStrings.aqY()
                Case Localization.UiStrings.amL()
                    new_form.secilenpozadi = Localization.UiStrings.aqy()
                Case Localization.UiStrings.aml()
                    new_form.secilenpozadi = Localization.UiStrings.aqZ()
                Case Localization.UiStrings.amM()
                    new_form.secilenpozadi = Localization.UiStrings.aqz()
                Case Localization.UiStrings.amm()
                    new_form.secilenpozadi = Localization.UiStrings.aRA()
                Case Localization.UiStrings.amN()
                    new_form.secilenpozadi = Localization.UiStrings.aRa()
                Case Localization.UiStrings.amn()
                    new_form.secilenpozadi = Localization.UiStrings.aMX()
                Case Localization.UiStrings.amO()
                    new_form.secilenpozadi = Localization.UiStrings.aMy()
                Case Localization.UiStrings.amo()
                    new_form.secilenpozadi = Localization.UiStrings.amA()
                Case Localization.UiStrings.amP()
                    new_form.secilenpozadi = Localization.UiStrings.amb()
            End Select
            ' The facility combo's index is cast directly to ObjLib.HesaplaTipi, so the combo's
            ' item order must follow that enum's values.
            new_form.tesistipi = CType(FacilityCombo.SelectedIndex, ObjLib.HesaplaTipi)
            ' Sets the dialog up for adding: OK and add-to-list are enabled, update is disabled.
            new_form.ButtonOK.Enabled = True
            new_form.ButtonGuncelle.Enabled = False
            new_form.ButtonListeyeEkle.Enabled = True

            ' The dialog is modal, so the code below runs only after it closes.
            new_form.ShowDialog()

            ' Each entry is read as 'name|price;...|quantity': field 0 is the material name, the
            ' first ';' part of field 1 is the price, and field 2 is the quantity.
            For Each bilgi In classplanlama.MalzemeAttributeList
                Dim yenilevvi As New ListViewItem
                Dim ADI As String = bilgi.Split("|")(0)
                Dim FIYAT As String
                Dim karsilasmadurumuvarmi As Boolean = False

                ' Finds the category whose name (the part after ';') is a prefix of the material
                ' name. Left returns the whole string when ADI is shorter, so only a full prefix
                ' matches. The first match wins, so list order decides between overlapping names.
                ' Example: entry 'A;Direk' and ADI 'Direk 12m' gives Left(ADI, 5) = 'Direk', a
                ' match, and secilenpozadi becomes 'A'.
                For Each varolticegonderilecekmalzemeismi In Direk_travers_tipleri.malzeme_kategori_listesi
                    Dim karsilasacakdegerdizisi() As String = varolticegonderilecekmalzemeismi.Split(";")
                    Dim listedekiadi = karsilasacakdegerdizisi(1)
                    Dim sorgudakmiKisitlamaStr = karsilasacakdegerdizisi(0)
                    If listedekiadi = Microsoft.VisualBasic.Left(ADI, listedekiadi.Length) Then
                        secilenpozadi = sorgudakmiKisitlamaStr
                        karsilasmadurumuvarmi = True
                        Exit For
                    End If
                Next
                ' The cabin list is searched only when the general list has no match. With no
                ' match in either list, secilenpozadi keeps its previous value: the combo's
                ' category name, or the one set for an earlier entry.
                If karsilasmadurumuvarmi = False Then
                    For Each varolticegonderilecekmalzemeismi In Direk_travers_tipleri.malzeme_kategori_listesi_kabin
                        Dim karsilasacakdegerdizisi() As String = varolticegonderilecekmalzemeismi.Split(";")
                        Dim listedekiadi = karsilasacakdegerdizisi(1)
                        Dim sorgudakmiKisitlamaStr = karsilasacakdegerdizisi(0)
                        If listedekiadi = Microsoft.VisualBasic.Left(ADI, listedekiadi.Length) Then
                            secilenpozadi = sorgudakmiKisitlamaStr
                            karsilasmadurumuvarmi = True
                            Exit For
                        End If
                    Next
                End If



                ' The row's main text is the price-book prefix plus the category name, and it is
                ' one of the keys used for merging below.
                yenilevvi.Text = secBirimFiyat & secilenpozadi

                FIYAT = bilgi.Split("|")(1).Split(";")(0)
                ' CDbl follows the current culture, so the quantity text must use its decimal
                ' separator.
                Dim MLZMIKTARI As Double = CDbl(bilgi.Split("|")(2))
                ' Defaults the installation state to the first entry so column 4 always gets a
                ' valid index.
                If ComboMalzTesisDurumu.SelectedIndex = -1 Then ComboMalzTesisDurumu.SelectedIndex = 0
                ' Column order is fixed: 1 name, 2 price, 3 quantity, 4 installation state index.
                ' Copy, paste and merge all read columns by these positions.
                yenilevvi.SubItems.Add(ADI)
                yenilevvi.SubItems.Add(FIYAT)
                yenilevvi.SubItems.Add(MLZMIKTARI)
                yenilevvi.SubItems.Add(ComboMalzTesisDurumu.SelectedIndex)



                Dim malzememiktariHali As Double = MLZMIKTARI
                Dim eskidenlistedevarmi As ListViewItem = Nothing

                ' Merges into the first existing row with the same text, name and price by adding
                ' quantities: an existing 2 plus a new 3 writes 5 into column 3. The installation
                ' state column is not compared here, so the existing row keeps its own state.
                For Each devam1 As ListViewItem In TraversListView.Items
                    If devam1.Text = yenilevvi.Text And devam1.SubItems(1).Text = yenilevvi.SubItems(1).Text And devam1.SubItems(2).Text = yenilevvi.SubItems(2).Text Then
                        malzememiktariHali += CDbl(devam1.SubItems(3).Text)
                        devam1.SubItems(3).Text = CStr(malzememiktariHali)
                        eskidenlistedevarmi = devam1
                        Exit For
                    End If
                Next


                ' Only a material with no matching row becomes a new row.
                If eskidenlistedevarmi Is Nothing Then
                    TraversListView.Items.Add(yenilevvi)
                End If

            Next

            classplanlama.MalzemeAttributeList.Clear()
        End Sub

        ''' <summary>
        ''' Delete removes the selected rows, and Ctrl+C and Ctrl+V copy and paste them. Modifiers
        ''' must equal Control exactly, so Ctrl+Shift+C or Ctrl+Alt+V do nothing.
        ''' </summary>
        Private Sub OnListKeyDown(sender As Object, e As KeyEventArgs) Handles TraversListView.KeyDown
            Select Case e.KeyCode
                Case Keys.Delete
                    DeleteSelectedItems()
            End Select

            If e.KeyCode = Keys.C AndAlso e.Modifiers = Keys.Control Then 'KONTROL+C
                CopySelectedItems()
                Return
            End If

            If e.KeyCode = Keys.V AndAlso e.Modifiers = Keys.Control Then 'kontrol+v
                PasteItems()
                Return
            End If
        End Sub

        Private Sub DeleteSelectedItems()
            ' DefaultButton2 makes No the default, so pressing Enter on the prompt keeps the rows.
            If MsgBox(SecilenMalzemeleriListedenKaldirmakİstediginizeEminmisiniz, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                Try
                    If TraversListView.SelectedItems.Count > 0 Then
                        For Each secilenMalzemeSatiri As ListViewItem In TraversListView.SelectedItems
                            TraversListView.Items.Remove(secilenMalzemeSatiri)
                        Next
                    End If
                Catch ex As Exception

                End Try
            End If
        End Sub

        Private Sub CopySelectedItems()

            Try
                ' The text starts with the SecilenMalzemeKopyala marker, which PasteItems requires
                ' before it reads anything.
                Dim s As String = SecilenMalzemeKopyala
                ' Walks all items and keeps the selected ones, so rows are copied in list order.
                ' Each row is the text and columns 1 to 4 joined by ayiraArti and ended by
                ' ayiraNokta.
                For Each secilenMalzemeSatiri As ListViewItem In TraversListView.Items
                    If secilenMalzemeSatiri.Selected Then
                        s +=
                            secilenMalzemeSatiri.Text & ayiraArti & secilenMalzemeSatiri.SubItems(1).Text & ayiraArti &
                            secilenMalzemeSatiri.SubItems(2).Text & ayiraArti & secilenMalzemeSatiri.SubItems(3).Text &
                            ayiraArti & secilenMalzemeSatiri.SubItems(4).Text & ayiraNokta
                    End If

                Next
                Clipboard.SetText(s)

            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Adds rows from clipboard text produced by CopySelectedItems, but only after a Yes to the
        ''' overwrite prompt.
        ''' </summary>
        Private Sub PasteItems()
            If MsgBox(AktardigininUzerineKopyalamakIstediginizEminmisiniz, MsgBoxStyle.YesNo,
                      Nothing) = MsgBoxResult.Yes Then

                Try

                    Dim dt As String = Clipboard.GetText
                    If dt IsNot Nothing Then
                        ' Text without the copy marker is ignored, so ordinary clipboard text is
                        ' never read as rows.
                        If dt.Contains(SecilenMalzemeKopyala) Then
                            ' Rows are split on '|' and fields on ';'. The loop skips the first
                            ' piece (the marker part) and the last piece (after the final
                            ' separator): 'marker|r1|r2|' splits into 4 pieces, and the loop reads
                            ' pieces 1 and 2.
                            Dim malzemeSatirlari() As String = dt.Split("|")
                            For satirlar = 1 To malzemeSatirlari.Count - 2
                                Dim malzemeSatiriverileri() As String = malzemeSatirlari(satirlar).Split(";")
                                Dim yenilistviitemm As New ListViewItem
                                Dim yapacakmalzemeismi As String = malzemeSatiriverileri(0)
                                yenilistviitemm.Text = yapacakmalzemeismi
                                Dim yapacakmalzemeHesapcincisi As String = malzemeSatiriverileri(1)
                                Dim yapacakmalzemeFiyati As String = malzemeSatiriverileri(2)
                                ' A row with fewer than five fields, or a non-numeric quantity or
                                ' state, throws. The Try then ends the paste, and rows added
                                ' before it stay in the list.
                                Dim yapacakmalzemeMiktari As Double = CDbl(malzemeSatiriverileri(3))
                                Dim newSdf1 As Integer = CInt(malzemeSatiriverileri(4))
                                yenilistviitemm.SubItems.Add(yapacakmalzemeHesapcincisi)
                                yenilistviitemm.SubItems.Add(yapacakmalzemeFiyati)
                                yenilistviitemm.SubItems.Add(yapacakmalzemeMiktari)
                                yenilistviitemm.SubItems.Add(newSdf1)


                                Dim malzememiktariHali As Double = yapacakmalzemeMiktari
                                Dim eskidenlistedevarmi As ListViewItem = Nothing

                                For Each devam1 As ListViewItem In TraversListView.Items
                                    ' Same merge rule as after the dialog: text, name, price and
                                    ' installation type must match, and the quantity is summed into
                                    ' the existing row.
                                    If devam1.Text = yenilistviitemm.Text And devam1.SubItems(1).Text = yenilistviitemm.SubItems(1).Text And devam1.SubItems(2).Text = yenilistviitemm.SubItems(2).Text And devam1.SubItems(4).Text = yenilistviitemm.SubItems(4).Text Then
                                        ' A pasted 1.5 onto an existing 2 writes 3.5 back as text.
                                        malzememiktariHali += CDbl(devam1.SubItems(3).Text)
                                        devam1.SubItems(3).Text = CStr(malzememiktariHali)
                                        eskidenlistedevarmi = devam1
                                        Exit For
                                    End If
                                Next


                                If eskidenlistedevarmi Is Nothing Then
                                    TraversListView.Items.Add(yenilistviitemm)
                                End If
                            Next
                        End If
                    End If


                Catch ex As Exception

                End Try
            End If
        End Sub


#End Region


        ''' <summary>
        ''' Rebuilt every time the drop-down opens, so the entries reflect the current pole type and
        ''' price book.
        ''' </summary>
        Private Sub PopulateMaterialCombo(sender As Object, e As EventArgs) Handles MaterialCategoryCombo.DropDown
            MaterialCategoryCombo.Items.Clear()
            ' The blank option always takes index 0, which OnPoleSelectionChanged ignores.
            MaterialCategoryCombo.Items.Add(BosLOptionBirimFiyat)
            MaterialCategoryCombo.MaxDropDownItems = 100
            MaterialCategoryCombo.DropDownHeight = 400

            ' CallByName reads, late bound, the property of the selected price book whose name
            ' comes from UiStrings.DD(). Any book other than Birim_Fiyat_Kodu_Teklifler_Diğer
            ' lists the category lists unchanged. That one book takes the Else branch, which
            ' prices entries from an embedded resource.
            If CallByName(classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.DD(), CallType.Get) <> Birim_Fiyat_Kodu_Teklifler_Diğer Then
                ' For the cabin pole type the cabin categories come first; the general list then
                ' follows for every pole type.
                If DirekTipCombo.Text = Kabin_Travers_Kategori Then
                    For Each malzemeismimodulde In Direk_travers_tipleri.malzeme_kategori_listesi_kabin
                        MaterialCategoryCombo.Items.Add(malzemeismimodulde)
                    Next
                End If
                For Each malzemeismimodulde In Direk_travers_tipleri.malzeme_kategori_listesi
                    MaterialCategoryCombo.Items.Add(malzemeismimodulde)
                Next
            Else
                Dim pozfiyatListEklenecek As New List(Of String())
                'teklif öğeleri dosyasina göre pozfiyatları suzduruyor
                Dim secilenmodul As String = teklifteOnYuzeYazilacaklarGrb
                Dim _assembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
                ' The resource name is the assembly name, then noktaGrb, then the file name. If no
                ' resource has that name, GetManifestResourceStream returns Nothing and the
                ' StreamReader constructor throws.
                Using stream As IO.Stream = _assembly.GetManifestResourceStream(_assembly.GetName().Name & noktaGrb & secilenmodul)
                    ' The resource is read with code page 1254, the Windows Turkish encoding.
                    Using reader As New IO.StreamReader(stream, System.Text.Encoding.GetEncoding(1254))

                        While reader.Peek >= 0
                            Dim line As String = reader.ReadLine()

                            ' Lines starting with asciUcgrtsgrb are skipped. Every other line is
                            ' kept as tab-separated columns: column 0 is the name matched below,
                            ' and columns 1 to 3 are joined into the price text.
                            If Microsoft.VisualBasic.Left(line, 1) <> asciUcgrtsgrb Then
                                pozfiyatListEklenecek.Add(line.Split(ControlChars.Tab))
                            End If
                        End While

                    End Using
                End Using


                If DirekTipCombo.Text = Kabin_Travers_Kategori Then
                    For Each malzemeismimodulde In Direk_travers_tipleri.malzeme_kategori_listesi_kabin
                        Dim malzemekombre As String = malzemeismimodulde
                        Dim karsilasacakdegerler As String() = malzemekombre.Split(";")
                        ' There is no Exit For, so when several rows share the name, the last one
                        ' wins. A matched entry becomes the category name, ayiraArti, and the
                        ' three price columns joined by noktaGrb.
                        For sdf As Integer = 0 To pozfiyatListEklenecek.Count - 1
                            If karsilasacakdegerler(1) = pozfiyatListEklenecek(sdf)(0) Then
                                Dim birimfiyatBirlesimi As String = pozfiyatListEklenecek(sdf)(1) & noktaGrb & pozfiyatListEklenecek(sdf)(2) & noktaGrb & pozfiyatListEklenecek(sdf)(3)
                                malzemekombre = karsilasacakdegerler(0) & ayiraArti & birimfiyatBirlesimi
                            End If
                        Next
                        ' Only entries whose final text contains BosLOptionNormal are added.
                        If malzemekombre.Contains(BosLOptionNormal) Then MaterialCategoryCombo.Items.Add(malzemekombre)
                    Next
                End If
                Dim secilecekListe As String() = Direk_travers_tipleri.malzeme_kategori_listesi
                ' The pole type named by UiStrings.gI() uses its own category list in place of the
                ' general one.
                If DirekTipCombo.Text = Localization.UiStrings.gI() Then secilecekListe = Direk_travers_tipleri.malzeme_kategori_listesi_ag
                For Each malzemeismimodulde In secilecekListe
                    Dim karsilasacakdegerler As String() = malzemeismimodulde.Split(";")
                    Dim malzemekombre As String = BosLOptionBirimFiyat
                    Dim secilenpozisminadi As String = karsilasacakdegerler(1)
                    ' Some categories are looked up in the price file under another name; the
                    ' Yildiz_Cebri_Siyah case keeps its name unchanged.
                    Select Case secilenpozisminadi

                        Case Kablo_Demeti_ag.Torba_Ekli_kablo_demet_tasiyicisi_300_mm
                            secilenpozisminadi = Kablo_Demeti_ag.PVC_tabanca_dügme
                        Case Localization.UiStrings.aRD()
                            secilenpozisminadi = Localization.UiStrings.aRd()
                        Case TH_8_14.Yildiz_Cebri_Siyah

                    End Select

                    ' The last matching row wins here too. With no match, malzemekombre stays the
                    ' blank option and the category is left out of the combo.
                    For sdf As Integer = 0 To pozfiyatListEklenecek.Count - 1
                        If secilenpozisminadi = pozfiyatListEklenecek(sdf)(0) Then
                            malzemekombre = pozfiyatListEklenecek(sdf)(1) & noktaGrb & pozfiyatListEklenecek(sdf)(2) & noktaGrb & pozfiyatListEklenecek(sdf)(3)
                        End If
                    Next

                    ' When the joined price text equals UiStrings.aRE(), the category is handled
                    ' as Yildiz_Cebri_Siyah in the Select below.
                    If malzemekombre = Localization.UiStrings.aRE() Then secilenpozisminadi = TH_8_14.Yildiz_Cebri_Siyah
                    If malzemekombre <> BosLOptionBirimFiyat Then
                        ' Special categories get fixed suffixes in place of the looked-up price
                        ' text, and some add two entries. The aRE() name adds none, and Case Else
                        ' adds the category name, ayiraArti and the price text.
                        Select Case secilenpozisminadi

                            Case AG_Havai_iletken_OG.OG_3F_TM_havai_iletken_Celik

                                MaterialCategoryCombo.Items.Add(karsilasacakdegerler(0) & AG_Havai_iletken_OG.OG_3F_TM_havai_iletken_Celik_Icmek_Eklenecek_result)
                            Case AG_Havai_iletken_OG.OG_3F_TR_havai_iletken_Celik

                                MaterialCategoryCombo.Items.Add(karsilasacakdegerler(0) & AG_Havai_iletken_OG.OG_3F_TR_havai_iletken_Celik_Icmek_Eklenecek_result)
                            Case TH_8_14.Yildiz_Cebri_Siyah
                                ' Yildiz_Cebri_Siyah adds one entry whose suffix depends on the
                                ' category name; a name matching no case adds nothing.
                                Select Case karsilasacakdegerler(0)
                                    Case Localization.UiStrings.aRg()
                                        MaterialCategoryCombo.Items.Add(karsilasacakdegerler(0) & Localization.UiStrings.aRJ())
                                    Case Localization.UiStrings.aRH()
                                        MaterialCategoryCombo.Items.Add(karsilasacakdegerler(0) & Localization.UiStrings.aRj())
                                    Case Localization.UiStrings.aRh()
                                        MaterialCategoryCombo.Items.Add(karsilasacakdegerler(0) & Localization.UiStrings.aRK())
                                    Case Localization.UiStrings.aRI()
                                        MaterialCategoryCombo.Items.Add(karsilasacakdegerler(0) & Localization.UiStrings.aRk())
                                    Case Localization.UiStrings.aRi()
                                        MaterialCategoryCombo.Items.Add(karsilasacakdegerler(0) & Localization.UiStrings.aRL())
                                    Case Localization.UiStrings.aqQ()
                                        MaterialCategoryCombo.Items.Add(karsilasacakdegerler(0) & Localization.UiStrings.aRl())
                                End Select
                            Case AG_Havai_iletken_OG.OG_3F_3_havai_OG_de_kilitli_Direk

                                MaterialCategoryCombo.Items.Add(karsilasacakdegerler(0) & AG_Havai_iletken_OG.OG_3F_3_kilitli_Icmek_Eklenecek_result_kilit)
                                MaterialCategoryCombo.Items.Add(karsilasacakdegerler(0) & AG_Havai_iletken_OG.OG_3F_3_kilitli_Icmek_Eklenecek_result_ilave)
                            Case AG_Havai_iletken_OG.OG_3F_3_havai_OG_Vibrasyona_dirençli_Direk


                                MaterialCategoryCombo.Items.Add(karsilasacakdegerler(0) & AG_Havai_iletken_OG.OG_3F_3_kilitli_Icmek_Eklenecek_result_KopraEK)
                                MaterialCategoryCombo.Items.Add(karsilasacakdegerler(0) & AG_Havai_iletken_OG.OG_3F_3_kilitli_Icmek_Eklenecek_result_KopraTERK)
                            Case Localization.UiStrings.aRE()

                            Case Else
                                MaterialCategoryCombo.Items.Add(karsilasacakdegerler(0) & ayiraArti & malzemekombre)
                        End Select
                    End If

                Next

            End If
            ' The manual-entry option always ends the list, whichever branch ran.
            MaterialCategoryCombo.Items.Add(ManuelEkleBirimFiyat)
        End Sub

    End Class
End Namespace
