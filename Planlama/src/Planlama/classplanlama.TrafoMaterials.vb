' Builds material position lines for one pole block and writes them back into its yapi_keyi
' attribute as one joined string. A single routine does all the work. It keeps selected entries
' from the existing structure list and turns the optional extra-material record and each
' conversion record into two positions apiece through getPozStr. For the trafo-installation
' structure type it also adds a fixed set of connection, panel and fitting positions, chosen by
' chaining type, capacity, pole kind and height code. All lines are then merged by their second
' and third fields, summing the fourth, and the attribute is overwritten; an exception anywhere
' leaves it unchanged.
Option Strict Off
Option Explicit On

Imports ObjLib

Namespace Planlama
Partial Public Class classplanlama

    ''' <summary>
    ''' Returns early for composite inserts or while GeciciKilit is set; otherwise rebuilds the
    ''' yapi_keyi attribute in place. It also reads the shared direge_bagli_iletkenlist and
    ''' ComboEnhTrTravers, so their current values take part in the result.
    ''' </summary>
    Public Shared Sub tr_malzeme_secimi(direk1 As BlockInsert)

        'yeni eşitleme
        Dim kontrolTesisler As Boolean = True

        'Yardımcı direk kilitleri açıksa tr malzemeleri yazılmayacaktır.
        'yada bilgisayardaki eski kod olan tip2 den geçmişse (512) malzemeleri yazılmayacaktır.

        If direk1.Attributes.ContainsKey(classyeniplanlama.DirekOzellikFlag) = True AndAlso CType(direk1.Attributes(classyeniplanlama.DirekOzellikFlag).DefaultValue, DirekOzellikFlag).HasFlag(DirekOzellikFlag.CompositeInsert) Then
            Exit Sub
        Else
            If GeciciKilit = True Then
                Exit Sub
            End If
        End If

        ' beton_veya_taban stays Bosalt when zincirleme matches none of the four chaining types;
        ' pos_num_to_text is the quantity of the first fixed trafo position (1) and is reused as
        ' 11.12 for the second.
        Dim beton_veya_taban As String = classyeniplanlama.Bosalt
        Dim yapi_tipi As String
        Dim euro_kontrol As String = ""
        Dim pos_num_to_text As Double = 1

        ' Every step up to the final write sits in this Try, so an unparsable number or a record
        ' with too few fields ends the routine without changing yapi_keyi.
        Try

            'blok nesneleri öncelik sırası ile ayrıştırılıyor

            Dim direk_kodu As String = direk1.Attributes(classyeniplanlama.direk_nosu).DefaultValue
            ' hesap_tipi is passed to every getPozStr call and appended through CStr to the
            ' hand-built travers and ek-kodu lines.
            Dim hesap_tipi As ObjLib.HesaplaTipi = direk1.Attributes(classyeniplanlama.hesapla_tipi).DefaultValue
            Dim trafo_kapasite As String = direk1.Attributes(classyeniplanlama.Trafo_KapasiteAlani).DefaultValue
            Dim direk_tipi As String = direk1.Attributes(classyeniplanlama.blmGercekDirekTipiNedir).DefaultValue
            Dim direk_yuksekligi As String = direk1.Attributes(classyeniplanlama.direk_yukseklik_str).DefaultValue
            Dim zincirleme As String = direk1.Attributes(classyeniplanlama.zincirleme).DefaultValue
            Dim enh_traverse_bos As Boolean = CStr(direk1.Attributes(classyeniplanlama.enh_traverse).DefaultValue) = classyeniplanlama.Bosalt

            ' tr_liste gathers raw position lines from all sources in order; repeated positions
            ' are combined only in the merge at the end.
            Dim tr_liste As New List(Of String)

            Dim beton_direk As Boolean = False

            ' Only the presence of this key is tested, not its value; a present key suppresses the
            ' travers, ek-kodu, 6/7/8 fitting and poz_10 lines below.
            If direk1.Attributes.ContainsKey(classyeniplanlama.direk_tipi_beton_alu) = True Then
                beton_direk = True
            End If

            Dim yapi_attrib As AttributeStructureShort = direk1.Attributes(classyeniplanlama.yapi_keyi)

            ' The existing structure string is split on '|'; entries not kept in tr_liste are lost
            ' when the attribute is overwritten at the end.
            Dim yapilistt() As String = yapi_attrib.DefaultValue.ToString().Split("|"c)

            For Each elemanstr As String In yapilistt
                If elemanstr <> classyeniplanlama.Bosalt Then
                    ' Keeps entries whose first character equals YapiBoslukZincirleme or that
                    ' contain Donusum. Entries kept for the first reason have a first field
                    ' starting with that character, so the merge below leaves them out of the
                    ' final string.
                    If Left(elemanstr, 1) = classyeniplanlama.YapiBoslukZincirleme Or elemanstr.Contains(classyeniplanlama.Donusum) Then
                        tr_liste.Add(elemanstr)
                    End If
                End If
            Next

            If direk1.Attributes.ContainsKey(classyeniplanlama.direk_ek_material_list) = True Then
                Dim direk_malzeme_listesi As String = direk1.Attributes(classyeniplanlama.direk_ek_material_list).DefaultValue

                ' The extra-material attribute holds a single ';'-separated record and is
                ' processed only when it contains listeayirac.
                If direk_malzeme_listesi IsNot Nothing AndAlso direk_malzeme_listesi.Contains(classyeniplanlama.listeayirac) Then
                    Dim ek_material() As String = direk_malzeme_listesi.Split(";"c)

                    ' A record whose first field is Bosalt adds nothing.
                    If ek_material IsNot Nothing AndAlso ek_material(0) <> classyeniplanlama.Bosalt Then
                        ' Fields used: 0 name, whose second space-separated word selects
                        ' tesis_kontrol; 2 unit quantity; 8 count; 11 third argument to getPozStr;
                        ' 12 tab-separated list whose first item is the material; 15 installation
                        ' count with listeayirac stripped.
                        Dim malzeme() As String = ek_material(12).Split(vbTab)
                        Dim adet As Integer = ek_material(8)
                        Dim tesislat As Integer = ek_material(15).Replace(classyeniplanlama.listeayirac, classyeniplanlama.Bosalt)
                        Dim tr_material As String = malzeme(0)
                        Dim trname As String = ek_material(0)
                        tr_material = malzeme(0)

                        ' A zero count or installation count is treated as 1, so the products
                        ' below never collapse to 0.
                        If adet = 0 Then adet = 1
                        If tesislat = 0 Then tesislat = 1

                        ' Example: field 2 = 4, field 8 = 0 (becomes 1), field 15 = 2 gives
                        ' malzeme_miktari 4 × 1 × 2 = 8 and tesis_adet 2. Non-numeric fields throw
                        ' during these implicit conversions.
                        Dim malzeme_miktari As Double = ek_material(2) * adet * tesislat
                        Dim tesis_adet As Double = adet * tesislat

                        Dim tesis_kontrol As Boolean = True

                        ' Takes the second word of field 0; a name without a space throws and ends
                        ' the routine through the catch. The listed NotasyonTRTesis values give
                        ' True, anything else False.
                        Select Case ek_material(0).Split(" "c)(1)
                            Case NotasyonTRTesis.EnerjiMonitoringSistemleri
                                tesis_kontrol = True

                            Case NotasyonTRTesis.GES
                                tesis_kontrol = True

                            Case NotasyonTRTesis.GESKablosu
                                tesis_kontrol = True

                            Case NotasyonTRTesis.KalkanTeli
                                tesis_kontrol = True

                            Case NotasyonTRTesis.RuzgarKursusu
                                tesis_kontrol = True

                            Case NotasyonTRTesis.RuzgarKursuluKalkanTeli
                                tesis_kontrol = True

                            Case NotasyonTRTesis.Parafudr
                                tesis_kontrol = True

                            Case NotasyonTRTesis.TesisSubsiz
                                tesis_kontrol = True

                            Case NotasyonTRTesis.TesisKesmeAyirma
                                tesis_kontrol = True

                            Case NotasyonTRTesis.TekYon
                                tesis_kontrol = True

                            Case NotasyonTRTesis.IkiYon
                                tesis_kontrol = True

                            Case Else
                                tesis_kontrol = False
                        End Select

                        Dim demirailatpoz As String

                        ' First position: the material with quantity malzeme_miktari, described by
                        ' field 0 prefixed with YapiBoslukZincirleme. A Bosalt result from
                        ' getPozStr is not added.
                        demirailatpoz = getPozStr(classyeniplanlama.poz_num, tr_material, ek_material(11), classyeniplanlama.YapiBoslukZincirleme + ek_material(0), malzeme_miktari, hesap_tipi)

                        If demirailatpoz <> classyeniplanlama.Bosalt Then
                            tr_liste.Add(demirailatpoz)
                        End If

                        If tesis_kontrol = kontrolTesisler Then
                            trname = classyeniplanlama.tString
                        Else
                            trname = classyeniplanlama.Ustinf
                        End If
                        ' Second position counts installations (tesis_adet) under tString or
                        ' Ustinf, with field 11 cut at the first 'ş' and Migfx appended to the
                        ' description.
                        demirailatpoz = getPozStr(classyeniplanlama.pozsantinol, trname, ek_material(11).Split("ş"c)(0), classyeniplanlama.YapiBoslukZincirleme + ek_material(0) + classyeniplanlama.Migfx, tesis_adet, hesap_tipi)

                        If demirailatpoz <> classyeniplanlama.Bosalt Then
                            tr_liste.Add(demirailatpoz)
                        End If
                    End If
                End If

            End If


            ' Each conversion record goes through the same per-record steps as the extra-material
            ' record above.
            If direk1.Attributes.ContainsKey(classyeniplanlama.donusum_keyi) = True Then
                Dim donusumlistt As String = direk1.Attributes(classyeniplanlama.donusum_keyi).DefaultValue

                If donusumlistt IsNot Nothing AndAlso donusumlistt.Contains(classyeniplanlama.listeayirac) Then
                    Dim donusum_listesi() As String = donusumlistt.Split("|"c)

                    ' Stops at Count - 2, so the element after the last '|' is never read: 'A|B|'
                    ' processes A and B, while a string without a trailing '|' leaves out its last
                    ' record.
                    For i1 As Integer = 0 To donusum_listesi.Count - 2
                        Dim ek_material() As String = donusum_listesi(i1).Split(";"c)

                        If ek_material IsNot Nothing AndAlso ek_material(0) <> classyeniplanlama.Bosalt Then
                            Dim malzeme() As String = ek_material(12).Split(vbTab)
                            Dim adet As Integer = ek_material(8)
                            Dim tesislat As Integer = ek_material(15).Replace(classyeniplanlama.listeayirac, classyeniplanlama.Bosalt)
                            Dim tr_material As String = malzeme(0)
                            Dim trname As String = ek_material(0)
                            tr_material = malzeme(0)

                            If adet = 0 Then adet = 1

                            If tesislat = 0 Then tesislat = 1


                            Dim malzeme_miktari As Double = ek_material(2) * adet * tesislat
                            Dim tesis_adet As Double = adet * tesislat

                            Dim tesis_kontrol As Boolean = True

                            ' Same installation-type test as for the extra-material record; a name
                            ' without a space throws here too.
                            Select Case ek_material(0).Split(" "c)(1)
                                Case NotasyonTRTesis.EnerjiMonitoringSistemleri
                                    tesis_kontrol = True

                                Case NotasyonTRTesis.GES
                                    tesis_kontrol = True

                                Case NotasyonTRTesis.GESKablosu
                                    tesis_kontrol = True

                                Case NotasyonTRTesis.KalkanTeli
                                    tesis_kontrol = True

                                Case NotasyonTRTesis.RuzgarKursusu
                                    tesis_kontrol = True

                                Case NotasyonTRTesis.RuzgarKursuluKalkanTeli
                                    tesis_kontrol = True

                                Case NotasyonTRTesis.Parafudr
                                    tesis_kontrol = True

                                Case NotasyonTRTesis.TesisSubsiz
                                    tesis_kontrol = True

                                Case NotasyonTRTesis.TesisKesmeAyirma
                                    tesis_kontrol = True

                                Case NotasyonTRTesis.TekYon
                                    tesis_kontrol = True

                                Case NotasyonTRTesis.IkiYon
                                    tesis_kontrol = True

                                Case Else
                                    tesis_kontrol = False
                            End Select

                            Dim demirailatpoz As String

                            demirailatpoz = getPozStr(classyeniplanlama.poz_num, tr_material, ek_material(11), classyeniplanlama.YapiBoslukZincirleme + ek_material(0), malzeme_miktari, hesap_tipi)

                            If demirailatpoz <> classyeniplanlama.Bosalt Then
                                tr_liste.Add(demirailatpoz)
                            End If

                            If tesis_kontrol = kontrolTesisler Then
                                trname = classyeniplanlama.tString
                            Else
                                trname = classyeniplanlama.Ustinf
                            End If
                            demirailatpoz = getPozStr(classyeniplanlama.pozsantinol, trname, ek_material(11).Split("ş"c)(0), classyeniplanlama.YapiBoslukZincirleme + ek_material(0) + classyeniplanlama.Migfx, tesis_adet, hesap_tipi)

                            If demirailatpoz <> classyeniplanlama.Bosalt Then
                                tr_liste.Add(demirailatpoz)
                            End If

                        End If

                    Next
                End If

            End If

            ' yapi_tipi decides whether the fixed trafo-installation lines are added.
            yapi_tipi = direk1.Attributes(classyeniplanlama.yapi_tipi_keyi).DefaultValue

            ' True only when yapi_tipi equals yapitip_Trafo_Tesisi and that value differs from the
            ' four excluded constants; other structure types get only the retained, extra and
            ' conversion lines.
            If yapi_tipi <> classyeniplanlama.yapitip_Trafo_Direk AndAlso yapi_tipi <> classyeniplanlama.yapitip_Anahtar_Direk AndAlso yapi_tipi <> classyeniplanlama.yapitip_Dagitim_Kutusu AndAlso Not yapi_tipi = classyeniplanlama.yapitip_Unitip_Trafo_Kulesi AndAlso yapi_tipi = classyeniplanlama.yapitip_Trafo_Tesisi Then

                'trafo tesisi malzemeleri
                Select Case zincirleme
                    ' Each chaining type picks the 'a' connection when direk_tipi equals
                    ' trafo_direk_tipi and the 'b' one otherwise; zincirleme_tip_2 with another
                    ' pole type gives trafo_baglanti_2b.
                    Case classyeniplanlama.zincirleme_tip_1
                        If direk_tipi = classyeniplanlama.trafo_direk_tipi Then
                            beton_veya_taban = classyeniplanlama.trafo_baglanti_1a
                        Else
                            beton_veya_taban = classyeniplanlama.trafo_baglanti_1b
                        End If

                    Case classyeniplanlama.zincirleme_tip_2
                        If direk_tipi = classyeniplanlama.trafo_direk_tipi Then
                            beton_veya_taban = classyeniplanlama.trafo_baglanti_2a
                        Else
                            beton_veya_taban = classyeniplanlama.trafo_baglanti_2b
                        End If

                    Case classyeniplanlama.zincirleme_tip_3
                        If direk_tipi = classyeniplanlama.trafo_direk_tipi Then
                            beton_veya_taban = classyeniplanlama.trafo_baglanti_3a
                        Else
                            beton_veya_taban = classyeniplanlama.trafo_baglanti_3b
                        End If

                    Case classyeniplanlama.zincirleme_tip_4
                        If direk_tipi = classyeniplanlama.trafo_direk_tipi Then
                            beton_veya_taban = classyeniplanlama.trafo_baglanti_4a
                        Else
                            beton_veya_taban = classyeniplanlama.trafo_baglanti_4b
                        End If
                End Select

                euro_kontrol = direk_kodu

                ' The connection position passes direk_kodu as the third argument and a
                ' description built from direk_kodu and direk_tipi, with quantity 1.
                Dim trafopoz As String = getPozStr(classyeniplanlama.trafo_poz_1, beton_veya_taban, euro_kontrol, classyeniplanlama.YapiBoslukZincirleme + direk_kodu + classyeniplanlama.trafo_aciklama_ayirac + direk_tipi, pos_num_to_text, hesap_tipi)

                If trafopoz <> classyeniplanlama.Bosalt Then
                    tr_liste.Add(trafopoz)
                End If

                beton_veya_taban = classyeniplanlama.trafo_malzeme_1
                pos_num_to_text = 11.12

                trafopoz = getPozStr(classyeniplanlama.trafo_poz_2, beton_veya_taban, classyeniplanlama.Bosalt, classyeniplanlama.trafo_aciklama_2, pos_num_to_text, hesap_tipi)

                If trafopoz <> classyeniplanlama.Bosalt Then
                    tr_liste.Add(trafopoz)
                End If

                Dim trafo_pano As String

                ' trafopoz is reset to Bosalt so that, when neither the capacity nor the height
                ' branch applies, nothing is added below.
                If Not beton_direk Then
                    trafopoz = classyeniplanlama.Bosalt

                    If trafo_kapasite = classyeniplanlama.trafo_kapasite_tip_1 Then
                        ' direk_kodu must parse as a number here; 250 picks the 3a material and
                        ' 400 the 3b one.
                        If CDbl(direk_kodu) <= 250 Then
                            trafopoz = getPozStr(classyeniplanlama.trafo_poz_3, classyeniplanlama.trafo_malzeme_3a, classyeniplanlama.Bosalt, classyeniplanlama.trafo_aciklama_3a, 1, hesap_tipi)
                        Else
                            trafopoz = getPozStr(classyeniplanlama.trafo_poz_3, classyeniplanlama.trafo_malzeme_3b, classyeniplanlama.Bosalt, classyeniplanlama.trafo_aciklama_3b, 1, hesap_tipi)
                        End If
                    ElseIf direk_yuksekligi.Contains(classyeniplanlama.alanayirac) Then
                        Dim yukseklik_parcasi As String = direk_yuksekligi.Split(";"c)(1)
                        ' The travers type comes from the shared ComboEnhTrTravers selection, and
                        ' its default value is mapped to travers_tip_karsiligi.
                        Dim travers_tipi As String = ComboEnhTrTravers

                        If travers_tipi = classyeniplanlama.travers_tip_varsayilan Then
                            travers_tipi = classyeniplanlama.travers_tip_karsiligi
                        End If

                        If trafo_kapasite = classyeniplanlama.trafo_kapasite_tip_2 Then
                            ' This line is built by concatenation rather than getPozStr. The merge
                            ' below splits every line on ';' and reads fields 0 to 3, so it must
                            ' supply them or the routine throws.
                            trafopoz = classyeniplanlama.travers_kodu_on_ek_1 + travers_tipi + classyeniplanlama.travers_kodu_ara_ek + CStr(hesap_tipi)
                        Else
                            trafopoz = classyeniplanlama.travers_kodu_on_ek_2 + travers_tipi + classyeniplanlama.travers_kodu_ara_ek + CStr(hesap_tipi)
                        End If
                    End If

                    If trafopoz <> classyeniplanlama.Bosalt Then
                        tr_liste.Add(trafopoz)
                    End If

                    ' Capacity type 1 adds one more concatenated line made from
                    ' trafo_ek_kodu_on_ek and hesap_tipi.
                    If trafo_kapasite = classyeniplanlama.trafo_kapasite_tip_1 Then
                        trafopoz = classyeniplanlama.trafo_ek_kodu_on_ek + CStr(hesap_tipi)

                        If trafopoz <> classyeniplanlama.Bosalt Then
                            tr_liste.Add(trafopoz)
                        End If
                    End If
                End If

                ' Added for every trafo installation regardless of pole kind: quantity 25 here and
                ' 1 for trafo_poz_5.
                trafopoz = getPozStr(classyeniplanlama.trafo_poz_4, classyeniplanlama.trafo_malzeme_4, classyeniplanlama.Bosalt, classyeniplanlama.trafo_aciklama_4, 25, hesap_tipi)

                If trafopoz <> classyeniplanlama.Bosalt Then
                    tr_liste.Add(trafopoz)
                End If

                trafopoz = getPozStr(classyeniplanlama.trafo_poz_5, classyeniplanlama.trafo_malzeme_5, classyeniplanlama.Bosalt, classyeniplanlama.trafo_aciklama_5, 1, hesap_tipi)

                If trafopoz <> classyeniplanlama.Bosalt Then
                    tr_liste.Add(trafopoz)
                End If

                For Each iletken As PolyLineObj In direge_bagli_iletkenlist
                    If iletken.Attributes.ContainsKey(classyeniplanlama.iletken_ozellik_keyi) Then
                        Dim iletken_durumu As Boolean = CBool(iletken.Attributes(classyeniplanlama.iletken_ozellik_keyi).DefaultValue)
                    End If
                Next

                If Not beton_direk Then
                    Dim faz_adet As Integer = 3
                    Dim yukseklik_kodu As Integer = 0

                    If direk_yuksekligi.Contains(classyeniplanlama.alanayirac) Then
                        ' The height code is the first ';' field of direk_yuksekligi and must
                        ' parse as an integer; without alanayirac it stays 0.
                        yukseklik_kodu = CInt(direk_yuksekligi.Split(";"c)(0))
                    End If

                    ' Height code 0 uses material 6a with quantity 12, any other code 6b with 3;
                    ' trafo_poz_7 gets 3 in both cases.
                    If yukseklik_kodu = 0 Then
                        trafopoz = getPozStr(classyeniplanlama.trafo_poz_6, classyeniplanlama.trafo_malzeme_6a, classyeniplanlama.Bosalt, classyeniplanlama.trafo_aciklama_6a, 12, hesap_tipi)

                        If trafopoz <> classyeniplanlama.Bosalt Then
                            tr_liste.Add(trafopoz)
                        End If

                        trafopoz = getPozStr(classyeniplanlama.trafo_poz_7, classyeniplanlama.trafo_malzeme_7, classyeniplanlama.Bosalt, classyeniplanlama.trafo_aciklama_7, 3, hesap_tipi)

                        If trafopoz <> classyeniplanlama.Bosalt Then
                            tr_liste.Add(trafopoz)
                        End If
                    Else
                        trafopoz = getPozStr(classyeniplanlama.trafo_poz_6, classyeniplanlama.trafo_malzeme_6b, classyeniplanlama.Bosalt, classyeniplanlama.trafo_aciklama_6b, 3, hesap_tipi)

                        If trafopoz <> classyeniplanlama.Bosalt Then
                            tr_liste.Add(trafopoz)
                        End If

                        trafopoz = getPozStr(classyeniplanlama.trafo_poz_7, classyeniplanlama.trafo_malzeme_7, classyeniplanlama.Bosalt, classyeniplanlama.trafo_aciklama_7, 3, hesap_tipi)

                        If trafopoz <> classyeniplanlama.Bosalt Then
                            tr_liste.Add(trafopoz)
                        End If
                    End If

                    ' faz_adet (3) sets the 6c quantity and the split of the trafo_poz_8 lines
                    ' below.
                    trafopoz = getPozStr(classyeniplanlama.trafo_poz_6, classyeniplanlama.trafo_malzeme_6c, classyeniplanlama.Bosalt, classyeniplanlama.trafo_aciklama_6c, faz_adet, hesap_tipi)

                    If trafopoz <> classyeniplanlama.Bosalt Then
                        tr_liste.Add(trafopoz)
                    End If

                    ' Capacity type 1 splits the three phases as 8a × 2 plus 8b × 1; other
                    ' capacities use 8c × 3.
                    If trafo_kapasite = classyeniplanlama.trafo_kapasite_tip_1 Then
                        trafopoz = getPozStr(classyeniplanlama.trafo_poz_8, classyeniplanlama.trafo_malzeme_8a, classyeniplanlama.Bosalt, classyeniplanlama.trafo_aciklama_8, faz_adet - 1, hesap_tipi)

                        If trafopoz <> classyeniplanlama.Bosalt Then
                            tr_liste.Add(trafopoz)
                        End If

                        trafopoz = getPozStr(classyeniplanlama.trafo_poz_8, classyeniplanlama.trafo_malzeme_8b, classyeniplanlama.Bosalt, classyeniplanlama.trafo_aciklama_8, 1, hesap_tipi)

                        If trafopoz <> classyeniplanlama.Bosalt Then
                            tr_liste.Add(trafopoz)
                        End If
                    Else
                        trafopoz = getPozStr(classyeniplanlama.trafo_poz_8, classyeniplanlama.trafo_malzeme_8c, classyeniplanlama.Bosalt, classyeniplanlama.trafo_aciklama_8, faz_adet, hesap_tipi)

                        If trafopoz <> classyeniplanlama.Bosalt Then
                            tr_liste.Add(trafopoz)
                        End If
                    End If
                End If

                'trafo gücüne göre pano seçiliyor
                trafo_pano = classyeniplanlama.Bosalt

                ' direk_kodu is compared as a string with the power constants. With no match
                ' trafo_pano stays Bosalt and is still passed to getPozStr; the result is kept
                ' only if it is not Bosalt.
                Select Case direk_kodu
                    Case classyeniplanlama.trafo_guc_1a, classyeniplanlama.trafo_guc_1b, classyeniplanlama.trafo_guc_1c
                        trafo_pano = classyeniplanlama.trafo_pano_1

                    Case classyeniplanlama.trafo_guc_2a, classyeniplanlama.trafo_guc_2b, classyeniplanlama.trafo_guc_2c
                        trafo_pano = classyeniplanlama.trafo_pano_2

                    Case classyeniplanlama.trafo_guc_3a, classyeniplanlama.trafo_guc_3b
                        trafo_pano = classyeniplanlama.trafo_pano_3

                    Case classyeniplanlama.trafo_guc_4a, classyeniplanlama.trafo_guc_4b
                        trafo_pano = classyeniplanlama.trafo_pano_4

                    Case classyeniplanlama.trafo_guc_5a, classyeniplanlama.trafo_guc_5b
                        trafo_pano = classyeniplanlama.trafo_pano_5
                End Select

                ' Quantity 1 for the panel position, with direk_kodu in its description.
                trafopoz = getPozStr(classyeniplanlama.trafo_poz_9, trafo_pano, classyeniplanlama.Bosalt, classyeniplanlama.YapiBoslukZincirleme + direk_kodu + classyeniplanlama.trafo_aciklama_9, 1, hesap_tipi)

                If trafopoz <> classyeniplanlama.Bosalt Then
                    tr_liste.Add(trafopoz)
                End If

                If Not beton_direk Then
                    trafopoz = getPozStr(classyeniplanlama.trafo_poz_10, classyeniplanlama.trafo_malzeme_10, classyeniplanlama.Bosalt, classyeniplanlama.trafo_aciklama_10, 1, hesap_tipi)

                    If trafopoz <> classyeniplanlama.Bosalt Then
                        tr_liste.Add(trafopoz)
                    End If
                End If

                trafopoz = getPozStr(classyeniplanlama.trafo_poz_11, classyeniplanlama.trafo_malzeme_11, classyeniplanlama.Bosalt, classyeniplanlama.trafo_aciklama_11, 3, hesap_tipi)

                If trafopoz <> classyeniplanlama.Bosalt Then
                    tr_liste.Add(trafopoz)
                End If

            End If

            'aynı pozlar birleştiriliyor
            Dim tr_new_list As New List(Of String)

            ' Collects distinct keys made of field 1, alanayirac and field 2, in first-seen order;
            ' every line needs at least three ';' fields.
            For Each strpozz As String In tr_liste
                Dim listpozz() As String = strpozz.Split(";"c)

                If Not tr_new_list.Contains(listpozz(1) + classyeniplanlama.alanayirac + listpozz(2)) Then
                    tr_new_list.Add(listpozz(1) + classyeniplanlama.alanayirac + listpozz(2))
                End If

            Next

            ' miktar is a Double, so each merged total keeps its fractional part. A field-3 value
            ' of 11.12 is stored as 11.12, and 2.5 plus 1.0 gives 3.5.
            Dim miktar As Double
            Dim strto_pozz As String
            Dim listto_pozz() As String
            Dim tr_final_list As New List(Of String)
            Dim strallpozz As String

            For Each strpozz As String In tr_new_list

                miktar = 0
                strto_pozz = classyeniplanlama.Bosalt

                For Each strfindpozz As String In tr_liste

                    Dim listpozz() As String = strfindpozz.Split(";"c)

                    ' Sums field 3 of each line with this key, skipping lines whose first field
                    ' starts with YapiBoslukZincirleme; the first counted line becomes the
                    ' template. Example: 'p;M;E;2' and 'q;M;E;3' give one line copied from the
                    ' first with field 3 set to 5.
                    If (listpozz(1) + classyeniplanlama.alanayirac + listpozz(2)) = strpozz And Left(listpozz(0), 1) <> classyeniplanlama.YapiBoslukZincirleme Then
                        miktar = miktar + listpozz(3)

                        If strto_pozz = classyeniplanlama.Bosalt Then
                            strto_pozz = strfindpozz
                        End If

                    End If
                Next

                ' A key whose lines were all skipped produces no output line.
                If strto_pozz = classyeniplanlama.Bosalt Then Continue For

                listto_pozz = strto_pozz.Split(";"c)
                ' Only field 3 changes; every other field comes from the first counted line.
                listto_pozz(3) = miktar

                strallpozz = classyeniplanlama.Bosalt

                ' Rejoins the fields with alanayirac after each one, so every output line ends
                ' with it.
                For x As Integer = 0 To listto_pozz.Count - 1

                    strallpozz = strallpozz + listto_pozz(x) + classyeniplanlama.alanayirac

                Next

                tr_final_list.Add(strallpozz)

            Next

            tr_new_list = Nothing

            strallpozz = classyeniplanlama.Bosalt


            ' Each merged line is followed by listeayirac; with no lines the attribute becomes
            ' Bosalt.
            For Each strpozz As String In tr_final_list

                strallpozz = strallpozz + strpozz + classyeniplanlama.listeayirac

            Next

            ' The attribute is replaced outright, so only the merged lines remain. Storing
            ' yapi_attrib back under yapi_keyi puts the new value into direk1.Attributes.
            yapi_attrib.DefaultValue = strallpozz
            direk1.Attributes(classyeniplanlama.yapi_keyi) = yapi_attrib


        Catch ex As Exception

        End Try

    End Sub


End Class
End Namespace
