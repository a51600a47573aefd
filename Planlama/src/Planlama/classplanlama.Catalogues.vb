' Loads reference data for the planning class into shared collections. kablolari_yukle reads three
' tab-separated embedded resources in a fixed order: OG cable rows, then AG cable rows, then AER
' conductor rows. It turns each data row into an ObjLib.kablotipleri record and adds it under a
' composite text key to Kablolar_katalog_og, Kablolar_katalog_ag and Kablolar_katalog_aer in turn.
' KanallariYukle reads a semicolon-separated channel-type file from a folder held in the
' application's settings, first writing built-in text to it if it is absent, and adds each row's
' fields to KanalTipleri. Both methods skip blank lines and any line containing the shared header
' marker.
Imports System.IO
Imports System.Reflection


Namespace Planlama
Partial Public Class classplanlama

    ''' <summary>
    ''' Has no Try block, so a malformed row in any resource throws out of the method and leaves
    ''' whatever was already added in the catalogues.
    ''' </summary>
    Public Shared Sub kablolari_yukle()
        ' The early return tests only Kablolar_katalog_ag, which is filled in the second pass, so
        ' a later call returns at once once that pass has added any row.
        If Kablolar_katalog_ag.Count > 0 Then Return

        ' CuAl code given to each record: 0 in the copper branches and 1 in the aluminium ones;
        ' the AER pass always uses 1.
        Dim cu As Integer = 0
        Dim al As Integer = 1

        Dim a As Assembly = Assembly.GetExecutingAssembly()
        Dim assemblyName As String = a.GetName().Name

        Dim resourceName As String = Localization.UiStrings.PlanlamaCuOgDosyaAdi

        ' The resource name is the assembly name, a separator and the file name; if no resource
        ' has that name, GetManifestResourceStream returns Nothing and the StreamReader
        ' constructor throws.
        Using stream As Stream = a.GetManifestResourceStream(assemblyName & Localization.UiStrings.AyiracNoktasi & resourceName)
            Using sr As New StreamReader(stream, System.Text.Encoding.UTF8)
                ' Peek returns -1 at end of stream, which ends the loop.
                While sr.Peek >= 0
                    Dim strArr As String = Trim(sr.ReadLine()).Trim
                    If strArr = Localization.UiStrings.BosString Then Continue While
                    ' OG columns used: 0 type name, 1 voltage, 2 section text, 7 resistance, 8–9
                    ' inductance, 10 capacitance, 11–12 ground current, 13–14 air current. Columns
                    ' 3–6 are not read, and a row with fewer than 15 columns throws
                    ' IndexOutOfRangeException.
                    Dim kablotip_str As String() = strArr.Split(vbTab)
                    'Başlık satırı atlanır
                    If kablotip_str(0).Contains(Localization.UiStrings.kablotipleri_ozellikleri_acklm_bgntBalg) Then Continue While
                    Dim m As New ObjLib.kablotipleri
                    m.TipAdi = kablotip_str(0)
                    ' Only the two listed type names are treated as copper; every other name,
                    ' including an unknown one, falls to aluminium.
                    Select Case kablotip_str(0)
                        Case Localization.UiStrings.CuOgKbTip0, Localization.UiStrings.CuOgKbTip1
                            m.CuAl = cu
                            m.iletken = ObjLib.IletkenType.og_cu_yeralti
                            m.Kategori = ObjLib.KabloKategori.OG_YERALTI_CU
                        Case Else
                            m.CuAl = al
                            m.iletken = ObjLib.IletkenType.og_al_yeralti
                            m.Kategori = ObjLib.KabloKategori.OG_YERALTI_AL
                    End Select

                    ' The text column is compared with integer cases, so it is converted to a
                    ' number first. For example, "20" picks Alcak_Gerilim_20, while a number other
                    ' than 6, 10, 15, 20, 30 or 35 assigns nothing here.
                    Select Case kablotip_str(1)
                        Case 6
                            m.gerilim = ObjLib.gerilimtip.Alcak_Gerilim_6
                        Case 10
                            m.gerilim = ObjLib.gerilimtip.Alcak_Gerilim_10
                        Case 15
                            m.gerilim = ObjLib.gerilimtip.Alcak_Gerilim_15
                        Case 20
                            m.gerilim = ObjLib.gerilimtip.Alcak_Gerilim_20
                        Case 30
                            m.gerilim = ObjLib.gerilimtip.Alcak_Gerilim_30
                        Case 35
                            m.gerilim = ObjLib.gerilimtip.Alcak_Gerilim_35
                    End Select

                    ' KesitAdi is column 2 with AyiracNokta removed, trimmed and upper-cased, and
                    ' it is also part of the catalogue key.
                    m.KesitAdi = kablotip_str(2).Replace(Localization.UiStrings.AyiracNokta, Localization.UiStrings.BosString).Trim.ToUpper

                    ' The lower-cased section text is split on 'x' after xCarpini is replaced by
                    ' xCarpi. For example, "3x95" gives ["3","95"]: FazSayisi becomes 3 because
                    ' the first part is not Bir, and Kesit becomes 95. Text with no 'x' yields one
                    ' part, and reading kesitfaz(1) then throws.
                    Dim kesitfaz() As String = kablotip_str(2).ToLower.Replace(Localization.UiStrings.xCarpini, Localization.UiStrings.xCarpi).Split("x"c)
                    If kesitfaz(0) = Localization.UiStrings.Bir Then
                        m.FazSayisi = 1
                    Else
                        m.FazSayisi = 3
                    End If

                    ' Val reads leading numeric characters with a period as decimal point whatever
                    ' the culture, and stops at the first character it cannot use. So trailing
                    ' text is ignored and text with no leading number gives 0; the Replace runs
                    ' first so that Val sees AyiracNoktasi as the separator.
                    m.Kesit = Val(kesitfaz(1).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))


                    ' Both resistance fields are read from column 7 and so hold the same value.
                    m.Direnc20_derece = Val(kablotip_str(7).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))
                    m.Direnc70_derece = Val(kablotip_str(7).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))

                    m.Enduktans.X = Val(kablotip_str(8).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))
                    m.Enduktans.Y = Val(kablotip_str(9).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))
                    m.Kapasitans.X = Val(kablotip_str(10).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))
                    m.AkimTasimaToprak.X = Val(kablotip_str(11).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))
                    m.AkimTasimaToprak.Y = Val(kablotip_str(12).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))
                    m.AkimTasimaHava.X = Val(kablotip_str(13).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))
                    m.AkimTasimaHava.Y = Val(kablotip_str(14).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))

                    ' The key joins type name, voltage and section name with TireIsareti, so the
                    ' same type and section at two voltages are separate entries, and any lookup
                    ' must build the key the same way.
                    Kablolar_katalog_og.Add(m.TipAdi & Localization.UiStrings.TireIsareti & m.gerilim & Localization.UiStrings.TireIsareti & m.KesitAdi, m)
                End While
            End Using
        End Using


        resourceName = Localization.UiStrings.PlanlamaCuAgDosyaAdi

        Using agdosyasi As Stream = a.GetManifestResourceStream(assemblyName & Localization.UiStrings.AyiracNoktasi & resourceName)
            Using rd As New StreamReader(agdosyasi, System.Text.Encoding.UTF8)
                While rd.Peek >= 0
                    Dim strArr As String = Trim(rd.ReadLine()).Trim
                    If strArr = Localization.UiStrings.BosString Then Continue While
                    ' AG columns used: 0 type name, 1 section text, 5 resistance, 6–7 ground
                    ' current, 8–9 air current. Columns 2–4 are not read, and a row needs at least
                    ' 10 columns.
                    Dim kablotip_str As String() = strArr.Split(vbTab)
                    'Başlık satırı atlanır
                    If kablotip_str(0).Contains(Localization.UiStrings.kablotipleri_ozellikleri_acklm_bgntBalg) Then Continue While

                    Dim m As New ObjLib.kablotipleri
                    m.TipAdi = kablotip_str(0)
                    Select Case kablotip_str(0)
                        ' Only these eleven type names become copper with the NYY category; any
                        ' other name becomes aluminium with NAYY.
                        Case Localization.UiStrings.CuAgKbTip_0, Localization.UiStrings.CuAgKbTip_1, Localization.UiStrings.CuAgKbTip_2, Localization.UiStrings.CuAgKbTip_3, Localization.UiStrings.CuAgKbTip_4, Localization.UiStrings.CuAgKbTip_5, Localization.UiStrings.CuAgKbTip_6, Localization.UiStrings.CuAgKbTip_7, Localization.UiStrings.CuAgKbTip_8, Localization.UiStrings.CuAgKbTip_9, Localization.UiStrings.CuAgKbTip_10
                            m.CuAl = cu
                            m.iletken = ObjLib.IletkenType.ag_cu_yeralti
                            m.Kategori = ObjLib.KabloKategori.AG_YERALTI_NYY
                        Case Else
                            m.CuAl = al
                            m.iletken = ObjLib.IletkenType.ag_al_yeralti
                            m.Kategori = ObjLib.KabloKategori.AG_YERALTI_NAYY
                    End Select

                    ' AG rows are not read for a voltage, so every AG record gets
                    ' Alcak_gerilimsiz, and its keys therefore differ only by type and section
                    ' name.
                    m.gerilim = ObjLib.gerilimtip.Alcak_gerilimsiz

                    m.KesitAdi = kablotip_str(1).Replace(Localization.UiStrings.AyiracNokta, Localization.UiStrings.BosString).Trim.ToUpper
                    Dim kesitfaz() As String = kablotip_str(1).ToLower.Replace(Localization.UiStrings.xCarpini, Localization.UiStrings.xCarpi).Split("x"c)
                    If kesitfaz(0) = Localization.UiStrings.Bir Then
                        m.FazSayisi = 1
                    Else
                        m.FazSayisi = 3
                    End If

                    m.Kesit = Val(kesitfaz(1).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))

                    m.Direnc20_derece = Val(kablotip_str(5).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))
                    m.Direnc70_derece = Val(kablotip_str(5).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))
                    ' None of the AG columns read here holds inductance or capacitance, so these
                    ' are set to zero.
                    m.Enduktans.X = 0
                    m.Enduktans.Y = 0
                    m.Kapasitans.X = 0
                    m.AkimTasimaToprak.X = Val(kablotip_str(6).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))
                    m.AkimTasimaToprak.Y = Val(kablotip_str(7).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))
                    m.AkimTasimaHava.X = Val(kablotip_str(8).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))
                    m.AkimTasimaHava.Y = Val(kablotip_str(9).Replace(Localization.UiStrings.VirgulNokta, Localization.UiStrings.AyiracNoktasi))

                    Kablolar_katalog_ag.Add(m.TipAdi & Localization.UiStrings.TireIsareti & m.gerilim & Localization.UiStrings.TireIsareti & m.KesitAdi, m)
                End While
            End Using
        End Using


        resourceName = Localization.UiStrings.PlanlamaAerDosyaAdi

        Using aerdosya As Stream = a.GetManifestResourceStream(assemblyName & Localization.UiStrings.AyiracNoktasi & resourceName)
            Using sr As New StreamReader(aerdosya, System.Text.Encoding.UTF8)
                While sr.Peek >= 0
                    Dim strArr As String = Trim(sr.ReadLine()).Trim
                    If strArr = Localization.UiStrings.BosString Then Continue While
                    Dim kablotip_str As String() = strArr.Split(vbTab)
                    'Başlık satırı atlanır
                    If kablotip_str(0).Contains(Localization.UiStrings.kablotipleri_ozellikleri_acklm_bgntBalg) Then Continue While

                    ' AER columns used: 0 conductor name, 1 section text, 4 resistance, 5 current
                    ' rating, 6 Dw, 7 Dm. Columns 2–3 are not read, and a row needs at least 8
                    ' columns.
                    Dim m As New ObjLib.kablotipleri
                    m.Kategori = ObjLib.KabloKategori.AG_HAVAI_AER
                    ' AER records are always coded aluminium with no type-name test, and TipAdi
                    ' and gerilim are not set in this pass.
                    m.CuAl = al

                    m.KesitAdi = kablotip_str(0).Trim.ToUpper

                    ' Unlike the cable passes, this section text gets no xCarpini replacement and
                    ' is parsed with CDbl rather than Val. The number therefore follows the
                    ' current culture's format, and non-numeric text throws instead of giving 0.
                    Dim kesitfaz() As String = kablotip_str(1).ToLower.Split("x"c)
                    If kesitfaz(0) = Localization.UiStrings.Bir Then
                        m.FazSayisi = 1
                    Else
                        m.FazSayisi = 3
                    End If

                    m.Kesit = CDbl(kesitfaz(1))

                    ' KesitAdi was upper-cased, so it is lowered again here; each constant matches
                    ' only the lower-cased, trimmed name, and a name matching none of them leaves
                    ' iletken unassigned by this pass.
                    Select Case m.KesitAdi.ToLower.Trim

                        Case Localization.UiStrings.AAC16
                            m.iletken = ObjLib.IletkenType.AAC16
                        Case Localization.UiStrings.AAC25
                            m.iletken = ObjLib.IletkenType.AAC25
                        Case Localization.UiStrings.AAC35
                            m.iletken = ObjLib.IletkenType.AAC35
                        Case Localization.UiStrings.AAC50
                            m.iletken = ObjLib.IletkenType.AAC50
                        Case Localization.UiStrings.AAC70
                            m.iletken = ObjLib.IletkenType.AAC70
                        Case Localization.UiStrings.AAC95
                            m.iletken = ObjLib.IletkenType.AAC95
                        Case Localization.UiStrings.AAC120
                            m.iletken = ObjLib.IletkenType.AAC120
                        Case Localization.UiStrings.AAC150
                            m.iletken = ObjLib.IletkenType.AAC150
                        Case Localization.UiStrings.AAC185
                            m.iletken = ObjLib.IletkenType.AAC185
                        Case Localization.UiStrings.AAC210
                            m.iletken = ObjLib.IletkenType.AAC210
                        Case Localization.UiStrings.AAC240
                            m.iletken = ObjLib.IletkenType.AAC240
                        Case Localization.UiStrings.AAC300
                            m.iletken = ObjLib.IletkenType.AAC300
                        Case Localization.UiStrings.AAC400
                            m.iletken = ObjLib.IletkenType.AAC400
                        Case Localization.UiStrings.ACSR16
                            m.iletken = ObjLib.IletkenType.ACSR16
                        Case Localization.UiStrings.ACSR25
                            m.iletken = ObjLib.IletkenType.ACSR25
                        Case Localization.UiStrings.ACSR35
                            m.iletken = ObjLib.IletkenType.ACSR35
                        Case Localization.UiStrings.ACSR50
                            m.iletken = ObjLib.IletkenType.ACSR50
                        Case Localization.UiStrings.ACSR70
                            m.iletken = ObjLib.IletkenType.ACSR70
                        Case Localization.UiStrings.ACSR95
                            m.iletken = ObjLib.IletkenType.ACSR95
                        Case Localization.UiStrings.ACSR120
                            m.iletken = ObjLib.IletkenType.ACSR120
                        Case Localization.UiStrings.ACSR150
                            m.iletken = ObjLib.IletkenType.ACSR150
                        Case Localization.UiStrings.ACSR185
                            m.iletken = ObjLib.IletkenType.ACSR185
                        Case Localization.UiStrings.ACSR210
                            m.iletken = ObjLib.IletkenType.ACSR210
                        Case Localization.UiStrings.ACSR240
                            m.iletken = ObjLib.IletkenType.ACSR240
                        Case Localization.UiStrings.ACSR300
                            m.iletken = ObjLib.IletkenType.ACSR300
                        Case Localization.UiStrings.ACSR400
                            m.iletken = ObjLib.IletkenType.ACSR400
                        Case Localization.UiStrings.ACSR550
                            m.iletken = ObjLib.IletkenType.ACSR550
                    End Select

                    m.Direnc20_derece = CDbl(kablotip_str(4))
                    m.Direnc70_derece = CDbl(kablotip_str(4))

                    ' The single current value in column 5 fills all three components of both the
                    ' air and the ground ratings.
                    m.AkimTasimaHava.X = CDbl(kablotip_str(5))
                    m.AkimTasimaHava.Y = CDbl(kablotip_str(5))
                    m.AkimTasimaHava.Z = CDbl(kablotip_str(5))

                    m.AkimTasimaToprak.X = CDbl(kablotip_str(5))
                    m.AkimTasimaToprak.Y = CDbl(kablotip_str(5))
                    m.AkimTasimaToprak.Z = CDbl(kablotip_str(5))

                    m.Dw = CDbl(kablotip_str(6))
                    m.Dm = CDbl(kablotip_str(7))
                    ' The category is the same for every AER row, so the keys differ only by
                    ' conductor name.
                    Kablolar_katalog_aer.Add(m.KesitAdi & Localization.UiStrings.TireIsareti & m.Kategori, m)
                End While
            End Using
        End Using

    End Sub


    ''' <summary>
    ''' Builds the path from a stored folder setting plus the KanalTipleri file name and adds one
    ''' string array per data row. Nothing checks whether KanalTipleri already holds rows before
    ''' adding.
    ''' </summary>
    Public Shared Sub KanallariYukle()
        Try
            ' GetSetting reads the folder from the application's stored settings under
            ' StartupProjectName and Yollar, and the next line joins it to the file name with no
            ' separator added.
            Dim dosya_yolu_sbit As String = GetSetting(Localization.UiStrings.StartupProjectName, Localization.UiStrings.Yollar, Localization.UiStrings.LISKABLODOSYAYOLU, Localization.UiStrings.BosString)
            Dim dosya_yolu_txt As String = dosya_yolu_sbit & Localization.UiStrings.KanalTipleriExcel_csv

            'Dosya mevcut değil ise oluşturulur.
            If Not File.Exists(dosya_yolu_txt) Then
                ' The default file content comes from Text066; if the write fails, the exception
                ' is caught below.
                File.WriteAllText(dosya_yolu_txt, App.Symbols.ResourceAccessor.Text066())
            End If

            ' Returns quietly if the file still does not exist.
            If Not File.Exists(dosya_yolu_txt) Then Exit Sub

            Dim sr As StreamReader = My.Computer.FileSystem.OpenTextFileReader(dosya_yolu_txt, System.Text.Encoding.UTF8)
            While sr.Peek >= 0
                Dim a As String = sr.ReadLine.Trim
                If a = Localization.UiStrings.BosString Then Continue While
                If a.Contains(Localization.UiStrings.kablotipleri_ozellikleri_acklm_bgntBalg) Then Continue While 'İlk satır başlık
                ' Each row is stored as its ';'-separated fields, and no column count is checked,
                ' so rows of any width are kept.
                KanalTipleri.Add(a.Split(";"c))
            End While

        Catch ex As Exception
            ' Any exception from the write, the read or Add is shown in a message box and the
            ' method returns; rows added before the failure stay in KanalTipleri.
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
End Namespace
