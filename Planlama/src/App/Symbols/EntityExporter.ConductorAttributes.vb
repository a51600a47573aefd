' Fills a polyline's attribute dictionary and display label from the shared settings held on
' classplanlama, mainly aktif_iletkenbilgi, then hands the entity to
' classplanlama.iletken_data_guncelle. Attributes are added first, then the label is assembled
' from count prefixes, a type text and matching suffixes, and a fixed label may replace it
' depending on ComboIletkenTertibi. The method also writes back to the shared settings, changing
' ComboDevreAdedi_ and possibly trimming ComboIletkenTertibi, so later calls see those values. Two
' smaller routines show a multi-line info message and route unit-price work by the selected price
' book.
Imports System.Web
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports Tao.OpenGl
Imports Tao.Platform.Windows
Imports System.Drawing.Printing
Imports System.Math

Imports Localization.UiStrings
Imports Planlama
Imports System.Net.Sockets
Imports SevenZip
Imports ICSharpCode
Imports ICSharpCode.SharpZipLib
Imports SharpKml.Base
Imports SharpKml.Dom
Imports SharpKml.Engine
Imports System.Xml.Serialization
Imports System.Security.Cryptography


Namespace App.Symbols
Partial Module EntityExporter

    Public Sub ApplyConductorAttributes(ByVal ent As ObjLib.PolyLineObj)

        Dim iletkenbilgileri As ObjLib.iletken_history_type = classplanlama.aktif_iletkenbilgi

        ' The ContainsKey checks below need a dictionary, so an entity without one gets an empty
        ' dictionary first.
        If IsNothing(ent.Attributes) = True Then
            ent.Attributes = New Dictionary(Of String, ObjLib.AttributeStructureShort)
        End If

        Dim attr As ObjLib.AttributeStructureShort


        Dim sebeke_tipi As String = iletkenbilgileri.ComboSebekeTuru


        ' Attributes added under a ContainsKey guard keep any value already on the entity; the
        ' unguarded ones further down are passed to AddAttribute on every call.
        If ent.Attributes.ContainsKey(SebekeTipi) = False Then
            attr = New ObjLib.AttributeStructureShort
            attr.Name = SebekeTipi
            attr.DefaultValue = sebeke_tipi
            ent.AddAttribute(attr)
        End If


        If ent.Attributes.ContainsKey(DosemeSekli) = False Then
            attr = New ObjLib.AttributeStructureShort
            attr.Name = DosemeSekli
            Dim dosemesekli_deger As String = iletkenbilgileri.DosemeSekli
            attr.DefaultValue = dosemesekli_deger
            ent.AddAttribute(attr)
        End If

        If ent.Attributes.ContainsKey(TesisIade) = False Then
            attr = New ObjLib.AttributeStructureShort
            attr.Name = TesisIade
            attr.DefaultValue = False
            ent.AddAttribute(attr)
        End If

        attr = New ObjLib.AttributeStructureShort
        attr.Name = TesisDurumu
        attr.DefaultValue = iletkenbilgileri.ComboTesisDurumu
        ent.AddAttribute(attr)


        attr = New ObjLib.AttributeStructureShort
        attr.Name = KabMulkiyet
        attr.DefaultValue = bosdeger
        ent.AddAttribute(attr)

        If ent.Attributes.ContainsKey(KabinMulkiyet) = False Then
            attr = New ObjLib.AttributeStructureShort
            attr.Name = KabinMulkiyet
            attr.DefaultValue = classplanlama.kabinmulkiyet
            ent.AddAttribute(attr)
        End If

        attr = New ObjLib.AttributeStructureShort
        attr.Name = MntSekliKablo
        attr.DefaultValue = varsayilan_deger_kablo
        ent.AddAttribute(attr)

        attr = New ObjLib.AttributeStructureShort
        attr.Name = OzgIletAdedi
        attr.DefaultValue = varsayilan_deger_iletken
        ent.AddAttribute(attr)


        ' KabMalzemeAd is added only together with KabSahipEsasNo, inside this single guard.
        If ent.Attributes.ContainsKey(KabSahipEsasNo) = False Then
            attr = New ObjLib.AttributeStructureShort
            attr.Name = KabSahipEsasNo
            attr.DefaultValue = Nothing
            ent.AddAttribute(attr)

            attr = New ObjLib.AttributeStructureShort
            attr.Name = KabMalzemeAd
            attr.DefaultValue = Nothing
            ent.AddAttribute(attr)

        End If


        attr = New ObjLib.AttributeStructureShort
        attr.Name = KabKimSipNo
        attr.DefaultValue = varsayilan_deger_kablo
        ent.AddAttribute(attr)

        attr = New ObjLib.AttributeStructureShort
        attr.Name = KabSahipAdi
        attr.DefaultValue = Nothing
        ent.AddAttribute(attr)

        attr = New ObjLib.AttributeStructureShort
        attr.Name = UniqID
        attr.DefaultValue = bosdeger
        ent.AddAttribute(attr)


        ' Reads the entry just added under UniqID and gives it a fresh id from
        ' DocumentHost.GetUniqID on every call. Removing and re-adding the key stores the changed
        ' value back into the dictionary.
        Dim uniqidattri As ObjLib.AttributeStructureShort = ent.Attributes(UniqID)
        uniqidattri.DefaultValue = ObjLib.DocumentHost.GetUniqID()

        ent.Attributes.Remove(UniqID)
        ent.Attributes.Add(UniqID, uniqidattri)


        ' KabMalzemeAd always ends up holding classplanlama.GevsekBag, whatever default it was
        ' created with. The changed value is assigned back under the same key so the dictionary
        ' holds it.
        Dim kabmalzemead_attr As ObjLib.AttributeStructureShort = ent.Attributes(KabMalzemeAd)
        kabmalzemead_attr.DefaultValue = classplanlama.GevsekBag

        ent.Attributes(KabMalzemeAd) = kabmalzemead_attr


        If ent.Attributes.ContainsKey(MulkDeg) = False Then
            attr = New ObjLib.AttributeStructureShort
            attr.Name = MulkDeg
            attr.DefaultValue = False
            ent.AddAttribute(attr)
        End If


        Dim dev_adedi As Integer = 0
        ' Each non-empty key from MalzemeAttributeList that the entity lacks is added with both
        ' name and default set to the key text itself. Keys are pipe-delimited, and field 6 is
        ' read as the count.
        For Each skey As String In classplanlama.MalzemeAttributeList
            If skey <> bosdeger Then


                Dim vt As Boolean = True
                If IsNothing(ent.Attributes) = False AndAlso ent.Attributes.ContainsKey(skey) Then
                    vt = False
                End If


                If vt = True Then


                    Dim strsplit() As String = skey.Split("|")


                    attr = New ObjLib.AttributeStructureShort
                    Dim uzunluk As Integer = strsplit.Count
                    attr.Name = skey
                    attr.DefaultValue = skey
                    ent.AddAttribute(attr)

                    ' Only for the SebekeTipi_EDA type is field 6 parsed into the shared
                    ' ComboDevreAdedi_. For example, a key "a|b|c|d|e|f|3" sets it to 3. When
                    ' several keys are added, the last one wins.
                    If classplanlama.aktif_iletkenbilgi.ComboSebekeTuru = SebekeTipi_EDA Then
                        dev_adedi = CInt(strsplit(6))

                        classplanlama.aktif_iletkenbilgi.ComboDevreAdedi_ = dev_adedi
                    End If

                End If

            End If
        Next

        ent.regenVertex()
        ent.TypeAlt = EntityType.iletken

        Dim devre_adedi_etiket As String = bosdeger
        Dim devre_adedi_etiket_attr As String = bosdeger
        ' A non-zero count adds a prefix (count followed by etiket_devre_adedi) and a suffix
        ' (iletken_adedi) to the label. For example, with ComboDevreAdedi_ = 2, the prefix is "2"
        ' followed by etiket_devre_adedi. A zero count leaves both parts empty.
        If classplanlama.aktif_iletkenbilgi.ComboDevreAdedi_ <> 0 Then
            devre_adedi_etiket = classplanlama.aktif_iletkenbilgi.ComboDevreAdedi_ & etiket_devre_adedi
            devre_adedi_etiket_attr = iletken_adedi
        End If

        Dim kablo_adedi_etiket As String = bosdeger
        Dim kablo_adedi_etiket_attr As String = bosdeger
        If classplanlama.aktif_iletkenbilgi.ComboKabloAdedi <> 0 Then
            kablo_adedi_etiket = classplanlama.aktif_iletkenbilgi.ComboKabloAdedi & etiket_devre_adedi
            kablo_adedi_etiket_attr = iletken_adedi
        End If


        ' When the arrangement text contains iletken_masurasiz, only the part before the first "/"
        ' is kept. For example, "X/Y" becomes "X". This writes back to the shared settings, so the
        ' Select Case below also sees the trimmed value.
        If classplanlama.aktif_iletkenbilgi.ComboIletkenTertibi.Contains(iletken_masurasiz) Then
            classplanlama.aktif_iletkenbilgi.ComboIletkenTertibi = classplanlama.aktif_iletkenbilgi.ComboIletkenTertibi.Split("/")(0)
        End If


        Dim iletken_tip As String = classplanlama.aktif_iletkenbilgi.ComboIletkenTertibi
        Dim kablo_tipi As String = bosdeger

        If IsNothing(classplanlama.aktif_iletkenbilgi.ComboKabloTipi) = False Then
            ' Only the first tab-separated field of ComboKabloTipi is used to test the cable type.
            kablo_tipi = classplanlama.aktif_iletkenbilgi.ComboKabloTipi.Split(vbTab)(0)
        End If

        If kablo_tipi <> bosdeger Then
            ' For cable types matching any of the three kbl_Tip constants, the type text is
            ' replaced by get_Kesit_poz_bilgi with selector 2. For the two lighting network types
            ' with CheckToprak set, "+2x" and CheckToprakKesit are appended. For example, a
            ' section of 16 adds "+2x16".
            If kablo_tipi.Contains(kbl_Tip_XLPE) = True Or kablo_tipi.Contains(kbl_Tip_XLPE_OG) = True Or kablo_tipi.Contains(kbl_Tip_PVC) = True Then

                iletken_tip = classplanlama.get_Kesit_poz_bilgi(classplanlama.aktif_iletkenbilgi.ComboKabloTipi, kablo_tipi,
                                                               classplanlama.aktif_iletkenbilgi.ComboIletkenTertibi,
                                                               classplanlama.aktif_iletkenbilgi.ComboGerilim, 2)

                If classplanlama.aktif_iletkenbilgi.ComboSebekeTuru = SebekeTipi_AydinlatmaDS Or _
                    classplanlama.aktif_iletkenbilgi.ComboSebekeTuru = SebekeTipi_AydinlatmaIS Then
                    If classplanlama.aktif_iletkenbilgi.CheckToprak = True Then
                        iletken_tip &= "+" & "2x" & classplanlama.aktif_iletkenbilgi.CheckToprakKesit
                    End If

                End If
            End If
        End If

        ' The stored type text is set only once, so a later call with different settings does not
        ' change it, although the label built below does use the new text.
        If ent.Attributes.ContainsKey(devreadedi_etikettipi) = False Then
            attr = New ObjLib.AttributeStructureShort
            attr.Name = devreadedi_etikettipi
            attr.DefaultValue = iletken_tip
            ent.AddAttribute(attr)
        End If


        ' Label order is: circuit prefix, cable prefix, type text, cable suffix, circuit suffix.
        ' Any empty part simply drops out.
        ent.Etiket = devre_adedi_etiket & kablo_adedi_etiket & iletken_tip & kablo_adedi_etiket_attr & devre_adedi_etiket_attr


        ' Matching arrangements replace the whole assembled label with a fixed constant. Any other
        ' value keeps the concatenated label from above.
        Select Case classplanlama.aktif_iletkenbilgi.ComboIletkenTertibi
            Case tertip_murasiz
                ent.Etiket = ETIKET_MURASIZ

            Case tertip_guvenlikkablolu
                ent.Etiket = ETIKET_GUVENLIK_KABLOLU

            Case tertip_mFolyagokablo
                ent.Etiket = ETIKET_M_FOLYAGO_KABLOLU

            Case tertip_born
                ent.Etiket = ETIKET_BORU_IC

            Case tertip_enerjikablosu
                ent.Etiket = ETIKET_ENERJI_KALBOSU

            Case tertip_gorunursuz_kiriskanal
                ent.Etiket = ETIKET_GORUNMEZ_KIRISKANAL
            Case tertip_enerjikablosu_iccekme

                ent.Etiket = ETIKET_ENERJI_KABLOSU_ICCEKME

            Case tertip_enerjikablosufider_iccekme
                ent.Etiket = ETIKET_ENERJI_KABLOSUFIDER_ICCEKME

            Case tertip_etiketsiz
                ent.Etiket = ETIKET_ETIKETSIZ

            Case tertip_korifleks
                ent.Etiket = ETIKET_KORIFLEKS

            Case tertip_eskipano
                ent.Etiket = ETIKET_MANTOLU_2Lİ

            Case tertip_gorunnenboruic
                ent.Etiket = ETIKET_GORUNMEZ_BORU_IC
            Case tertip_kiriskanal
                ent.Etiket = ETIKET_KIRISKANAL_MUSTAKILTESIS

            Case tertip_korugandalicidis
                ent.Etiket = ETIKET_KORUGAN_DALICI_DIS
            Case tertip_korugandaliciic
                ent.Etiket = ETIKET_KORUGAN_DALICI_IC
            Case tertip_borudalicidisbos
                ent.Etiket = ETIKET_BORU_DALICI_DIS_BOS
            Case tertip_borudaliciicbos
                ent.Etiket = ETIKET_BORU_DALICI_IC_BOS
        End Select


        ent.ShowLabel = classplanlama.kesitgoster


        With ent
            Select Case .TypeAlt
                Case EntityType.planlama_kanal_toprak, EntityType.planlama_kanal_tuvanen, EntityType.planlama_yatay_delgi, EntityType.planlama_yon_yatay_delgi
                Case Else
                    ' The attribute is guaranteed to exist because of the guard above. A label tag
                    ' is added only when its value is non-empty and IsRunning is true.
                    If Not (.Attributes(devreadedi_etikettipi).DefaultValue = bosdeger Or .Attributes(devreadedi_etikettipi).DefaultValue = "") Then
                        If IsRunning = True Then
                            .direk_etiket_ekle(ent)
                        End If
                    End If

            End Select
        End With



        ' Runs last, after all attributes, TypeAlt and the label have been set on the entity.
        classplanlama.iletken_data_guncelle(ent)

    End Sub

    ''' <summary>
    ''' Splits the looked-up text on "|" and puts bilgi_satir_ayraci after every piece, then appends
    ''' the closing text. For example, "A|B" gives A, separator, B, separator, then the closing
    ''' text, shown in an OK-only box.
    ''' </summary>
    Public Sub ShowInfoMessage()
        Dim satirlar() As String = ObjLib.DocumentHost.GetStr(bilgi_mesaj_anahtari).Split("|")
        Dim mesaj As String = bosdeger
        For i As Integer = 0 To satirlar.Count - 1
            mesaj = mesaj & satirlar(i) & bilgi_satir_ayraci
        Next
        mesaj &= ObjLib.DocumentHost.GetStr(bilgi_mesaj_son_anahtari)
        MsgBox(mesaj, MsgBoxStyle.OkOnly, bilgi_mesaj_basligi)
    End Sub

    Public Sub ApplyUnitPrices(ByVal str As List(Of IntPtr))
        ' With no price book chosen yet, bf_tedas_2021 is read and becomes the selection, so the
        ' name check below always has a book to inspect.
        If IsNothing(classplanlama.SecilenBirimFiyatKitabi) Then
            classplanlama.bf_tedas_2021.ReadBirimFiyat()
            classplanlama.SecilenBirimFiyatKitabi = classplanlama.bf_tedas_2021
        End If
        ' The handle list is passed on unchanged. Every book except the one named bf_tedas_2023
        ' goes to ProcessHandles, and that one goes to CalculateQuantities.
        If (classplanlama.SecilenBirimFiyatKitabi.BirimFiyatAdi <> bf_tedas_2023) Then
            ProcessHandles(str)
        Else
            CalculateQuantities(str)
        End If
    End Sub

End Module
End Namespace
