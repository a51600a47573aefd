' Computes a short-circuit report for a chain of poles and lines in the active document, starting
' from the first block insert whose TypeAlt is planlama_direk. KisaDevreHesapla starts at that
' pole and follows the line IDs in its label, collecting polylines and the block inserts at their
' end points. It then turns each collected entity into a '|'-separated row of voltages and
' impedance values. Adjacent matching connection-line rows are merged. The rows are then summed
' into a running resistance and reactance, which is rescaled by the squared voltage ratio whenever
' the voltage level changes, and the final totals give the currents Im and IP. The result goes as
' nine-cell rows either to KisaDevreExcelRaporuAl or to the clipboard and a modal text window.
Imports System.Runtime.InteropServices
Imports App.Drawing
Imports ObjLib

Namespace galneza
Partial Public Class tabedasform
    Inherits Form

    ''' <summary>
    ''' excelRaporu picks the output path at the end. That path is reached after a completed walk
    ''' and also after any exception caught below, but every Exit Sub inside the Try returns before
    ''' it, so those stops show only their message box.
    ''' </summary>
    Sub KisaDevreHesapla(excelRaporu As Boolean)
        If ActiveDocumentHost.ActiveDoc1.Document.BlockInserts.Count = 0 Then
            MsgBox(dil.kısadevrehesaplama4)
            Exit Sub
        End If
        ' Each entry added to excelRaporlari is a nine-cell row (indexes 0 to 8). Cells left unset
        ' stay Nothing and print as empty text.
        Dim excelRaporlari As List(Of String()) = Nothing
        excelRaporlari = New List(Of String())
        Dim ornekfaliyetleri As String() = Nothing
        Try
            If ActiveDocumentHost.ActiveDoc1.Document.BlockInserts.Count > 0 Then
                Dim trafoMerkezi As BlockInsert = Nothing
                ' Only the first matching block insert is taken as the starting point.
                ' BlockInserts holds GCHandle pointers, so each one is turned back into its object
                ' before the type test.
                For i As Object = 0 To ActiveDocumentHost.ActiveDoc1.Document.BlockInserts.Count - 1
                    Dim handle As GCHandle = GCHandle.FromIntPtr(ActiveDocumentHost.ActiveDoc1.Document.BlockInserts(i))
                    Dim ent As Entity = handle.Target
                    If ent IsNot Nothing AndAlso ent.TypeAlt = EntityType.planlama_direk Then
                        trafoMerkezi = ent
                        Exit For
                    End If
                Next
                If trafoMerkezi Is Nothing Then
                    MsgBox(dil.kısadevrehesaplama4)
                    Exit Sub
                End If


                Dim blockHatAdlari As String() = Nothing
                'trafimerkezi bas noktasındaki block insert
                Dim hatAdlari As String = CableCalculator.ReadPrimaryLabel(trafoMerkezi)
                If hatAdlari = dil.Empty Then
                    MsgBox(dil.kısadevre46)
                    Exit Sub
                End If
                blockHatAdlari = hatAdlari.Split("|")
                Dim enyakınhatlar As New List(Of Entity)
                Dim sonhatvarmi As Boolean = False
                Dim sayac As Integer = 0
                ' Each pass follows the line IDs of the current pole: every listed polyline and
                ' the pole at its first point join enyakınhatlar, then the last listed line
                ' decides the next pole. The loop ends normally only when the next pole's label
                ' has no further line or points back to the line just followed. Every other stop
                ' sets enyakınhatlar to Nothing, which ends the method right after the loop.
                While sonhatvarmi = False
                    'ilk polyline dan seçilen hatın bulunması 
                    For Each bs As String In blockHatAdlari
                        Dim HatID As Integer
                        ' Assigning the string to an Integer converts it, so a non-numeric or
                        ' empty ID throws and lands in the outer Catch.
                        HatID = bs
                        Dim polyline As PolyLineObj = CableCalculator.FindPolyLine(HatID)
                        If Not polyline Is Nothing Then
                            enyakınhatlar.Add(polyline)
                            ' Contains compares entities, so a pole reached twice is listed only
                            ' once, while polylines are added without that check.
                            trafoMerkezi = CableCalculator.FindPoleAt(polyline.Points(0).Location)
                            If trafoMerkezi IsNot Nothing AndAlso Not enyakınhatlar.Contains(trafoMerkezi) Then
                                enyakınhatlar.Add(trafoMerkezi)
                            End If
                        Else
                            enyakınhatlar = Nothing
                            MsgBox(dil.bagliilkhat27 & HatID)
                            Exit Sub
                        End If
                    Next
                    'ikinci polyline dan seçilen hat varsa o bulunur
                    Dim HatID2 As Integer = blockHatAdlari(blockHatAdlari.Count - 1)
                    ' The last ID in the label is the line that leads onward. Both its first and
                    ' its last end points must carry a block insert, otherwise the walk stops with
                    ' a message.
                    Dim polyline2 = CableCalculator.FindPolyLine(HatID2)
                    If Not polyline2 Is Nothing Then
                        trafoMerkezi = CableCalculator.FindPoleAt(polyline2.Points(0).Location)
                        Dim trafoMerkezi2 As BlockInsert = CableCalculator.FindPoleAt(polyline2.Points(polyline2.Points.Count - 1).Location) 'ikinci polyline un son noktasındaki block insert bu belirlenir
                        If trafoMerkezi Is Nothing Then 'ikinci polyline un ilk noktasında bir blockinsert yoksa
                            enyakınhatlar = Nothing
                            MsgBox(dil.gecerlibaglantınoktasıbulunamadı28)
                            Exit While
                        End If
                        If trafoMerkezi2 Is Nothing Then 'ikinci polyline un son noktasında bir blockinsert yoksa
                            enyakınhatlar = Nothing
                            MsgBox(dil.gecerlibaglantınoktasıbulunamadı28)
                            Exit While
                        End If
                        ' The pole at the far end is used only when its block name contains
                        ' dil.trmerkeztipadı3; otherwise the walk continues from the pole at the
                        ' line's first point.
                        If trafoMerkezi2.blok1.Name.Contains(dil.trmerkeztipadı3) Then 'ikinci polyline un son noktasındaki block insert trafo ise trafoMerkezi olarak alınır 
                            trafoMerkezi = trafoMerkezi2
                        End If
                        ' The chosen pole's label replaces blockHatAdlari, so the next pass walks
                        ' the IDs listed on that pole.
                        blockHatAdlari = CableCalculator.ReadPrimaryLabel(trafoMerkezi).Split("|")
                        If Not enyakınhatlar.Contains(trafoMerkezi) Then
                            enyakınhatlar.Add(trafoMerkezi)
                        End If
                        ' Val gives 0 for an empty or non-numeric last field, e.g. a label "12|"
                        ' splits into "12" and "". That counts as the end of the chain only when
                        ' the pole's block name also contains dil.trmerkeztipadı3.
                        If Val(blockHatAdlari(blockHatAdlari.Count - 1)) = 0 Then  'ikinci polyline sonunda son hat yoksa ve trafoMerkezi de bir trafo ise
                            If trafoMerkezi.blok1.Name.Contains(dil.trmerkeztipadı3) Then
                                sonhatvarmi = True
                                Exit While
                            Else
                                enyakınhatlar = Nothing
                                MsgBox(dil.gecerlibaglantınoktasıbulunamadı28)
                                Exit While
                            End If
                        Else 'ikinci polyline sonunda hat varsa ve geriye doğru giden hatın trafodan önceki son ID (HatID2) ile aynı ise işlem yapmaz başa dönülür
                            ' A last field equal to HatID2 means the pole points back to the line
                            ' just followed, so the walk stops instead of looping. Any other ID
                            ' starts another pass with the new label.
                            If blockHatAdlari(blockHatAdlari.Count - 1) = HatID2 Then
                                sonhatvarmi = True
                                Exit While
                            End If
                        End If
                    Else
                        enyakınhatlar = Nothing
                        MsgBox(dil.bagliilkhat27 & HatID2)
                        Exit While
                    End If
                    sayac += 1
                    ' The counter caps the walk at 100000 passes, so a cyclic set of labels cannot
                    ' loop forever; passing the cap is handled as a stop with a message.
                    If sayac > 100000 Then
                        enyakınhatlar = Nothing
                        MsgBox(dil.gecerlibaglantınoktasıbulunamadı28)
                        Exit While
                    End If
                End While
                ornekfaliyetleri = New String(8) {}
                ' A stopped walk leaves enyakınhatlar as Nothing, and this exit also skips the
                ' report output.
                If enyakınhatlar Is Nothing Then Exit Sub
                '-----------------------
                enyakınhatlar.Reverse()
                ' A value of 33 read from any attribute is replaced by Un_0 below. A 6.3 is
                ' replaced by Un_1, which holds the same number, so that replacement leaves the
                ' value unchanged.
                Dim Un_0 As Double = 34.5
                Dim Un_1 As Double = 6.3
                '---------------ÖRNEK BAŞLIĞI (çizgileri birleştirme)
                ornekfaliyetleri = New String(8) {}
                ' Five header rows open the report; only the listed cell indexes are filled.
                ornekfaliyetleri(2) = dil.ornekBasligi16
                excelRaporlari.Add(ornekfaliyetleri)
                ornekfaliyetleri = New String(8) {}
                excelRaporlari.Add(ornekfaliyetleri)
                ornekfaliyetleri = New String(8) {}
                ornekfaliyetleri(1) = dil.ornekBasligi17
                ornekfaliyetleri(2) = dil.ornekBasligi18
                ornekfaliyetleri(4) = dil.ornekBasligi19
                excelRaporlari.Add(ornekfaliyetleri)
                ornekfaliyetleri = New String(8) {}
                ornekfaliyetleri(4) = dil.ornekBasligi20
                excelRaporlari.Add(ornekfaliyetleri)
                ornekfaliyetleri = New String(8) {}
                ornekfaliyetleri(4) = dil.ornekBasligi21
                ornekfaliyetleri(5) = dil.ornekBasligi22
                ornekfaliyetleri(6) = dil.ornekBasligi23
                ornekfaliyetleri(7) = dil.ornekBasligi24
                ornekfaliyetleri(8) = dil.ornekBasligi25
                excelRaporlari.Add(ornekfaliyetleri)
                '------------------ÇİZGİLERİ BİRLEŞTİRME
                Dim satir As New List(Of String)
                ' Each entity becomes one row. Later stages split rows on '|' and read field 5 as
                ' the row kind, comparing it with dil.Blok, dil.Trafo and dil.BAGHAT, and read
                ' fields 6 to 8 as extras. The separators and the dil.kısadevre52, 54 and 56
                ' joiners used here must therefore produce that layout.
                For Each item As Entity In enyakınhatlar
                    If item.Type = EntityType.Insert Then
                        Dim tso As BlockInsert = item
                        ' An insert whose type attribute matches none of the branches adds no row.
                        Dim AType As String = tso.Attributes(dil.hatTipi2).DefaultValue
                        If AType = dil.Blok Then
                            Dim KVA As Double = tso.Attributes(dil.trAnmaGücü).DefaultValue
                            Dim anma_l As Double = tso.Attributes(dil.anmalık).DefaultValue
                            Dim Vcc As Double = tso.Attributes(dil.kısamesgerilimi).DefaultValue
                            ' Vcc divides Z0, so a zero stops the calculation with a message
                            ' instead of producing infinity.
                            If Vcc = 0 Then
                                MsgBox(dil.kısadevre47 & 0 & dil.kısadevre51)
                                Exit Sub
                            End If
                            If KVA = 33 Then KVA = Un_0
                            If anma_l = 33 Then anma_l = Un_0
                            ' Z0 = 1.1·anma_l²/Vcc, with Zp and Zm as fixed fractions of it. For
                            ' example, anma_l 34.5 and Vcc 500 give Z0 = 1309.275/500 = 2.61855,
                            ' Zp = 0.261855 and Zm ≈ 2.60546. The row stores KVA, anma_l, Z0, Zp
                            ' and Zm, then Vcc after the joiner.
                            Dim Z0 As Double = ((1.1 * anma_l ^ 2) / Vcc)
                            Dim Zp As Double = 0.1 * Z0
                            Dim Zm As Double = 0.995 * Z0
                            satir.Add(KVA.ToString & dil.noktalıvirgul2 & anma_l.ToString & dil.noktalıvirgul2 & Z0.ToString & dil.noktalıvirgul2 & Zp.ToString & dil.noktalıvirgul2 & Zm.ToString & dil.kısadevre52 & Vcc)
                        ElseIf AType = dil.Trafo OrElse AType = dil.Trafo2 OrElse AType = dil.Trafo3 Then '------------Trafo------------
                            Dim KVA As Double = tso.Attributes(dil.trAnmaGücü).DefaultValue
                            Dim anma_l As Double = tso.Attributes(dil.anmalık).DefaultValue
                            ' This attribute is divided by 1000 before use, e.g. 630 becomes 0.63,
                            ' and a resulting zero stops the calculation below.
                            Dim Pcu As Double = tso.Attributes(dil.kısayükkaybı).DefaultValue / 1000
                            Dim Uk As Double = tso.Attributes(dil.kısaempeansyüzdesi).DefaultValue
                            ' Ik stays 5 unless the ksimatsekilinda attribute exists.
                            Dim Ik As Double = 5 'tahmini olarak 5 alındı 20150611' de değişti.
                            If tso.Attributes.ContainsKey(dil.ksimatsekilinda) Then 'Kısa devre simetrik akımı çizgilerde var ise
                                Ik = tso.Attributes(dil.ksimatsekilinda).DefaultValue
                            End If
                            If KVA = 33 Then KVA = Un_0
                            If anma_l = 33 Then anma_l = Un_0
                            If KVA = 6.3 Then KVA = Un_1
                            If anma_l = 6.3 Then anma_l = Un_1
                            If Pcu = 0 Then
                                MsgBox(dil.kısadevre53 & 0 & dil.kısadevre51)
                                Exit Sub
                            End If
                            ' With KVA 0.4, Uk 6, Pcu 0.63 and Ik 5: Z0 = 6·0.16/0.63/100 ≈
                            ' 0.015238, Zm = 5·0.16/0.63/100 ≈ 0.012698 and Zp = √(0.015238² −
                            ' 0.012698²) ≈ 0.008424. Zp is a real number only while Ik does not
                            ' exceed Uk; otherwise Math.Sqrt returns NaN. The row order is Z0, Zm,
                            ' Zp, then Pcu, Uk and Ik.
                            Dim Z0 = (Uk * (KVA ^ 2) / Pcu) / 100
                            Dim Zm = (Ik * (KVA ^ 2) / Pcu) / 100
                            Dim Zp = Math.Sqrt(Z0 ^ 2 - Zm ^ 2)
                            satir.Add(KVA.ToString & dil.noktalıvirgul2 & anma_l.ToString & dil.noktalıvirgul2 & Z0.ToString & dil.noktalıvirgul2 & Zm.ToString & dil.noktalıvirgul2 & Zp.ToString & dil.kısadevre54 & Pcu & dil.noktalıvirgul2 & Uk & dil.noktalıvirgul2 & Ik)
                        End If
                    Else '--------------Polylinelar--------------
                        Dim Tel_Cs As PolyLineObj = item
                        Dim AriZmesafesi As String = dil.Empty
                        ' The first attribute whose key contains dil.noktalıvirgul2 supplies the
                        ' string later split into Hatti_parcala. If no key matches, the string
                        ' stays dil.Empty.
                        For i As Integer = 0 To Tel_Cs.Attributes.Count - 1
                            If Tel_Cs.Attributes.Keys(i).Contains(dil.noktalıvirgul2) Then
                                AriZmesafesi = Tel_Cs.Attributes.Values(i).DefaultValue
                                Exit For
                            End If
                        Next
                        Dim iToprak As String = Tel_Cs.Attributes(dil.Cozum & "|3|1").DefaultValue
                        Dim iEn As Double = 0
                        Dim En_S As Double = 0
                        Dim EdsBilgi As New EdsHatBagliBilgi
                        ' A stored value that cannot be converted to EdsHatBagliBilgi is ignored,
                        ' and the new instance is kept.
                        If Tel_Cs.Attributes.ContainsKey(dil.edsBagliBlgiT) Then
                            Try
                                EdsBilgi = Tel_Cs.Attributes(dil.edsBagliBlgiT).DefaultValue
                            Catch ex As Exception
                            End Try
                        End If
                        ' At least one of the two voltages must be positive; a zero Gerilim1 then
                        ' becomes 0.4.
                        If EdsBilgi.Gerilim1 > 0 Or EdsBilgi.Gerilim0 > 0 Then
                            If EdsBilgi.Gerilim1 = 0 Then
                                EdsBilgi.Gerilim1 = 0.4
                            End If
                        Else
                            MsgBox(Tel_Cs.ID & dil.kısadevre55)
                            Exit Sub
                        End If
                        Dim HatKab As New kablotipleri
                        ' A conductor type with a zero Direnc20_derece is rejected in the same way
                        ' as a missing type.
                        If Tel_Cs.Attributes.ContainsKey(dil.hatKabTip) Then 'iletken tipi seçilmiş ise
                            Dim kabloDegeri = Tel_Cs.Attributes(dil.hatKabTip).DefaultValue
                            HatKab = kabloDegeri
                            If HatKab.Direnc20_derece = 0 Then
                                MsgBox(Tel_Cs.ID & dil.kısadevre55)
                                Exit Sub
                            End If
                        Else
                            MsgBox(Tel_Cs.ID & dil.kısadevre55)
                            Exit Sub
                        End If
                        iEn = EdsBilgi.Gerilim0
                        En_S = EdsBilgi.Gerilim1
                        ' Any voltage below 6 here is treated as 0.4, so 1 becomes 0.4 while 10.5
                        ' stays.
                        If En_S < 6 Then 'alçak gerilmide iletim hatti 0.4 alınıyor!
                            En_S = 0.4
                        End If
                        If iEn = 33 Then iEn = Un_0
                        If En_S = 33 Then En_S = Un_0
                        If iEn = 6.3 Then iEn = Un_1
                        If En_S = 6.3 Then En_S = Un_1
                        'Buradaki kablo tipine göre +r+jx 
                        Dim IkDevreAlani As String = Tel_Cs.Attributes(dil.hatGeometrısı).DefaultValue
                        ' The split string sets the count that divides the conductor values. With
                        ' four fields the count is field 3, and with more fields it is field 6;
                        ' KabloKat is its reciprocal, e.g. a count of 2 gives 0.5. A count of
                        ' zero, or fewer than four fields, keeps KabloKat at 1, and a non-numeric
                        ' count throws into the outer Catch.
                        Dim Hatti_parcala() As String = AriZmesafesi.Split("|")
                        Dim tekHatSayısı As Integer = 0
                        Dim KabloKat As Double = 1
                        If Hatti_parcala.Count = 4 Then
                            tekHatSayısı = Hatti_parcala(3) '04.06.2016'
                            If tekHatSayısı > 0 Then
                                KabloKat = (1 / tekHatSayısı)  '17.08.2016'
                            End If
                        End If
                        If Hatti_parcala.Count > 4 Then
                            tekHatSayısı = Hatti_parcala(6)  '04.06.2016'
                            If tekHatSayısı > 0 Then
                                KabloKat = (1 / tekHatSayısı)  '17.08.2016'
                            End If
                        End If
                        ' Resistance and reactance scale with length/1000. For example, KabloKat
                        ' 0.5, Direnc20_derece 0.3 and length 2000 give Tr0 = 0.5·0.3·2000/1000 =
                        ' 0.3. The row stores iEn, En_S, 0, Tr0 and Tr1, then the length and the
                        ' geometry attribute after the joiner.
                        Dim Tr0 As Double = (((KabloKat * HatKab.Direnc20_derece) * Tel_Cs.Lenght) / 1000) 'iletkenin direnç değeri 20 derecede alınıyor
                        Dim Tr1 As Double = (((KabloKat * HatKab.Enduktans.X) * Tel_Cs.Lenght) / 1000) 'iletkenin endüktansı alınıyor
                        '-----------------------------
                        satir.Add(iEn.ToString & dil.noktalıvirgul2 & En_S.ToString & dil.noktalıvirgul2 & 0 & dil.noktalıvirgul2 & Tr0.ToString & dil.noktalıvirgul2 & Tr1.ToString & dil.kısadevre56 & Tel_Cs.Lenght & dil.noktalıvirgul2 & IkDevreAlani)
                    End If
                Next
                '------------------------HAT TEK POLYLINE YAPMA
                Dim kd_O2 As Double = 0
                ' These values carry state across rows. r1 and x1 are the running resistance and
                ' reactance, kd_O2 is the previous row's field 1, ra1O and xa1O keep the totals
                ' before rescaling, and baglantiolustu requests a summary row after the current
                ' one.
                Dim n1_0 As Double = 1
                Dim baglantiolustu As Boolean = False
                Dim r1 As Double
                Dim x1 As Double
                Dim ra1O As Double
                Dim xa1O As Double

                Dim yenisatir As New List(Of String)
                ' A connection-line row is joined with the next row when fields 0, 1 and 7 match.
                ' Fields 3, 4 and 6 are summed. The
                ' rebuilt row keeps only fields 0 to 7, and raising i skips the joined row, so at
                ' most two rows join at a time.
                For i As Integer = 0 To satir.Count - 1
                    Dim hatStr() As String = satir(i).Split("|")
                    If hatStr(5) = dil.BAGHAT Then
                        '--polylinepolyline birleştiriyor toplam lenght
                        If i < satir.Count - 1 Then
                            Dim hatStr2() As String = satir(i + 1).Split("|")
                            ' For example, two dil.BAGHAT rows with equal fields 0, 1 and 7 and
                            ' lengths 800 and 1200 become one row of length 2000, with their
                            ' resistances and reactances added.
                            If hatStr(0) = hatStr2(0) And hatStr(1) = hatStr2(1) And hatStr(7) = hatStr2(7) Then
                                Dim Tr0 As Double = hatStr(6)
                                Dim Tr0_2 As Double = hatStr2(6)
                                hatStr(6) = Tr0 + Tr0_2
                                hatStr(3) = CDbl(hatStr(3)) + CDbl(hatStr2(3))
                                hatStr(4) = CDbl(hatStr(4)) + CDbl(hatStr2(4))

                                yenisatir.Add(hatStr(0) & dil.noktalıvirgul2 & hatStr(1) & dil.noktalıvirgul2 & hatStr(2) & dil.noktalıvirgul2 & hatStr(3) & dil.noktalıvirgul2 & hatStr(4) & dil.noktalıvirgul2 & hatStr(5) & dil.noktalıvirgul2 & hatStr(6) & dil.noktalıvirgul2 & hatStr(7))
                                i = i + 1
                            Else
                                yenisatir.Add(satir(i))
                            End If
                        Else
                            yenisatir.Add(satir(i))

                        End If
                    Else
                        yenisatir.Add(satir(i))
                    End If
                Next


                satir = yenisatir
                yenisatir = Nothing

                '--------------------rakamsal olarak hesaplamalar 

                For i As Integer = 0 To satir.Count - 1
                    ' Fields 0 to 4 are converted to Double. Each row needs at least six fields,
                    ' since field 5 is read below.
                    Dim hatStr() As String = satir(i).Split("|")
                    Dim hatGerilimi As Double = hatStr(0)
                    Dim bir As Double = hatStr(1)
                    Dim z As Double = hatStr(2)
                    Dim r As Double = hatStr(3)
                    Dim x As Double = hatStr(4)


                    Dim gerilimdususakla As Boolean = False 'sonraki hattın gerilimi eger daha büyükse yani hat sonrasında gerilim asağı dşüyorsa işlem yapma!!if
                    '4.8.2016 arıza akımı ve gerilimler 0.4 hattı geçsinler diye sonraki hattı kontrol ediliyor eğer daha büyükse divin yapma!!
                    If bir = 0.4 AndAlso (i < satir.Count - 1) Then
                        Dim hatStr2() As String = satir(i + 1).Split("|")
                        If hatStr2(1) > 0.4 Then
                            gerilimdususakla = True
                        End If
                    End If
                    If gerilimdususakla = False Then
                        ' When field 1 differs from the previous row's, this row is added and then
                        ' the totals are divided by n1_0 = (field 0 / field 1)², while ra1O and
                        ' xa1O keep the undivided totals. For example, 34.5 to 0.4 gives n1_0 =
                        ' 86.25² = 7439.0625, so an r1 of 10 becomes about 0.0013443. The first
                        ' row only adds, since kd_O2 starts at 0.
                        If i > 0 And bir <> kd_O2 Then
                            'hat çizgisini birleştiriyor

                            r1 += r
                            x1 += x

                            n1_0 = (hatGerilimi / bir) ^ 2
                            ra1O = r1
                            xa1O = x1
                            r1 = (r1 / n1_0)
                            x1 = (x1 / n1_0)
                            baglantiolustu = True
                        Else
                            r1 += r
                            x1 += x
                        End If

                        kd_O2 = bir
                        Dim A1_Baz As Integer = 0
                        ' The voltage level picks the report column: 33 or 34.5 → 4, 15.8 → 5,
                        ' 10.5 → 6, 6.3 → 7, 0.4 → 8. Matching uses exact Double equality, and any
                        ' other value leaves 0, so those cells land in column 0.
                        Select Case hatGerilimi
                            Case 33, 34.5
                                A1_Baz = 4
                            Case 15.8
                                A1_Baz = 5
                            Case 10.5
                                A1_Baz = 6
                            Case 6.3
                                A1_Baz = 7
                            Case 0.4
                                A1_Baz = 8
                        End Select
                        Dim A2_Baz As Integer = 0
                        Select Case bir
                            Case 33, 34.5
                                A2_Baz = 4
                            Case 15.8
                                A2_Baz = 5
                            Case 10.5
                                A2_Baz = 6
                            Case 6.3
                                A2_Baz = 7
                            Case 0.4
                                A2_Baz = 8
                        End Select
                        ' The last row always gets a summary row. Clearing ra1O and xa1O replaces
                        ' the rescaled line with the plain totals, and both columns point at
                        ' A2_Baz.
                        If i = satir.Count - 1 Then
                            baglantiolustu = True
                            ra1O = 0
                            xa1O = 0
                            A1_Baz = A2_Baz

                        End If
                        ' A row whose field 5 matches none of these cases still updates the totals
                        ' but writes no detail rows.
                        Select Case hatStr(5)
                            Case dil.Blok
                                ' For a block row, field 6 holds the stored Vcc and field 2 the
                                ' stored Z0, which is shown here as L.
                                Dim V As Double = hatStr(6)
                                Dim mesafe As Double = hatStr(2)

                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(1) = "ZA(" & dil.lineL23
                                ornekfaliyetleri(2) = "Z(" & dil.empedans2
                                ornekfaliyetleri(3) = "Za(" & dil.zal & bir & "kV" & "): 1.1Ua²= " & Math.Round(1.1 * (bir ^ 2), 4)
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(2) = "Za(" & dil.hatLenght & ")=L*Za(0.99*Z) "
                                ornekfaliyetleri(3) = "L=" & Math.Round(mesafe, 4) & dil.hatLenght24
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(2) = "Zcc=1000/V"
                                ornekfaliyetleri(3) = "V= " & V & dil.leniletken & V
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(2) = "R=r*L"
                                ornekfaliyetleri(3) = "R= " & mesafe & "*" & Math.Round(r, 4) & dil.hatLenght24
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(2) = "X=x*L"
                                ornekfaliyetleri(3) = "X= " & mesafe & "*" & Math.Round(x, 4) & dil.hatLenght24
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(2) = "Zc(" & dil.zc & ")="
                                ornekfaliyetleri(A2_Baz) = "=" & Math.Round(r, 4) & " yy " & Math.Round(x, 4)
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                excelRaporlari.Add(ornekfaliyetleri)

                            Case dil.Trafo
                                ' For a transformer row, fields 6, 7 and 8 hold the stored Pcu, Uk
                                ' and Ik.
                                Dim AnmaE As Double = hatStr(6)
                                Dim anmaL As Double = hatStr(7)
                                Dim KısaDevreGerilimi As Double = hatStr(8)
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(1) = dil.Trafo

                                ornekfaliyetleri(2) = "Zn(" & dil.nominalEmpedansY & ")"
                                ornekfaliyetleri(3) = "Zn=(Uk%*Un²)/Sn=" & Math.Round(anmaL, 2) & dil.kısadevre57 & hatGerilimi & dil.kısadevre58
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(2) = dil.kısadevre59
                                ornekfaliyetleri(3) = dil.kısadevre60 & Math.Round(anmaL * hatGerilimi ^ 2 / AnmaE / 100, 4) & dil.hatLenght24
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(2) = "Sn(" & dil.trAnmaGücü & ")"
                                ornekfaliyetleri(3) = "Sn=" & AnmaE
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(1) = dil.Empty
                                ornekfaliyetleri(2) = dil.zbm2
                                ornekfaliyetleri(3) = "Zn=(Uk%*Un²)/Sn=" & Math.Round(KısaDevreGerilimi, 2) & dil.KısaDevreGerilimi4 & hatGerilimi & dil.kısadevre58
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(2) = dil.kısadevre61
                                ornekfaliyetleri(3) = dil.kısadevre60 & Math.Round(KısaDevreGerilimi * hatGerilimi ^ 2 / AnmaE / 100, 4) & dil.hatLenght24
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(2) = "Sn(" & dil.trAnmaGücü & ")"
                                ornekfaliyetleri(3) = "Sn=" & AnmaE
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(1) = dil.Empty
                                ornekfaliyetleri(2) = "Xsal=(x/r)"
                                ' The value is √(z² − r²), taken from this row's fields 2 and 3.
                                ornekfaliyetleri(3) = "=" & Math.Round(Math.Sqrt(z ^ 2 - r ^ 2), 4)
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(2) = "Zc(" & dil.zc & ")="
                                ornekfaliyetleri(A1_Baz) = "=" & Math.Round(r, 4) & " yy " & Math.Round(x, 4)
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                excelRaporlari.Add(ornekfaliyetleri)

                            Case dil.BAGHAT
                                ' Field 6 holds the length, and dividing r and x by length/1000
                                ' gives the values per 1000 length units. For example, r 0.3 over
                                ' a length of 2000 gives 0.15.
                                Dim hatUzunlugu As Double = hatStr(6)
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(1) = dil.BAGHAT
                                ornekfaliyetleri(2) = dil.bagBaglantısı1
                                ornekfaliyetleri(3) = "=" & Math.Round(r / (hatUzunlugu / 1000), 4) & dil.basti & Math.Round(hatUzunlugu / 1000, 4) & "*" & Math.Round(r, 4)
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(1) = dil.Empty
                                ornekfaliyetleri(2) = dil.bagBaglantısı2
                                ornekfaliyetleri(3) = "=" & Math.Round(x / (hatUzunlugu / 1000), 4) & dil.basti & Math.Round(hatUzunlugu / 1000, 4) & "*" & Math.Round(x, 4)
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(2) = "Zc(" & dil.zc & ")="
                                ornekfaliyetleri(A2_Baz) = "=" & Math.Round(r, 4) & " yy " & Math.Round(x, 4)
                                excelRaporlari.Add(ornekfaliyetleri)
                                ornekfaliyetleri = New String(8) {}
                                excelRaporlari.Add(ornekfaliyetleri)
                        End Select
                        ' A positive ra1O means the totals were just divided by n1_0, so the
                        ' undivided totals are written before the rescaled ones. The closing line
                        ' always puts r1 and x1 in the A2_Baz column.
                        If baglantiolustu Then
                            baglantiolustu = False
                            If ra1O > 0 Then
                                ornekfaliyetleri = New String(8) {}
                                ornekfaliyetleri(1) = dil.seriBaglantıEmp
                                ornekfaliyetleri(A1_Baz) = "=" & Math.Round(ra1O, 4) & " yy " & Math.Round(xa1O, 4)
                                excelRaporlari.Add(ornekfaliyetleri)
                            End If
                            ornekfaliyetleri = New String(8) {}
                            If ra1O = 0 Then
                                ornekfaliyetleri(1) = dil.seriBaglantıEmp
                            Else
                                ornekfaliyetleri(1) = "En yakın kısadevre baglantı noktasına indirgenmiş omik değer"
                                ornekfaliyetleri(2) = "Z(Empedans)=Z1/nc2" & Math.Round(ra1O, 4) & " yy " & Math.Round(xa1O, 4) & " " & "//" & hatStr(0) & " + j " & hatStr(1) & dil.kvlikzbaz1
                            End If
                            ornekfaliyetleri(A2_Baz) = "=" & Math.Round(r1, 4) & " yy " & Math.Round(x1, 4)
                            excelRaporlari.Add(ornekfaliyetleri)
                        End If
                    End If
                Next
                ' The totals left after the last row give z1. Ik1 is the last processed row's
                ' field 1 times 1000, and Cmax drops to 1.05 when Ik1 is below 1000.
                Dim z1 As Double = Math.Sqrt(Math.Pow(r1, 2) + Math.Pow(x1, 2))
                Dim Ik1 As Double = kd_O2 * 1000
                Dim Cmax As Double = 1.1
                If Ik1 < 1000 Then Cmax = 1.05
                ' Example: kd_O2 0.4 gives Ik1 400 and Cmax 1.05. With z1 0.02, Im = 420/(√3·0.02)
                ' ≈ 12124, which is reported as 12.124 after dividing by 1000.
                Dim Im As Double = (Cmax * Ik1) / (Math.Sqrt(3) * z1)
                ornekfaliyetleri = New String(8) {}
                ornekfaliyetleri(1) = dil.kıymKd
                ornekfaliyetleri(2) = dil.kıymKd4
                ornekfaliyetleri(3) = Cmax & dil.kısadevre62 & Math.Round(Ik1 / 1000, 4)
                excelRaporlari.Add(ornekfaliyetleri)
                ornekfaliyetleri = New String(8) {}
                ornekfaliyetleri(2) = dil.Ik
                excelRaporlari.Add(ornekfaliyetleri)
                ornekfaliyetleri = New String(8) {}
                ornekfaliyetleri(2) = dil.zbm3
                ornekfaliyetleri(3) = dil.kısadevre63 & Math.Round(z1, 4)
                excelRaporlari.Add(ornekfaliyetleri)
                ornekfaliyetleri = New String(8) {}
                ornekfaliyetleri(2) = dil.Im
                ornekfaliyetleri(3) = "=Um*1000/Zb/m=" & Math.Round(Im / 1000, 4) & dil.kvlikım
                excelRaporlari.Add(ornekfaliyetleri)
                ' kappa = 1.02 + 0.98·e^(−3·r1/x1). An r1/x1 of 0.5 gives 1.02 + 0.98·0.22313 ≈
                ' 1.2387, so with the Im above, IP ≈ 1.2387·1.41421·12.124 ≈ 21.24.
                Dim kappa As Double = 1.02 + 0.98 * (2.718282 ^ (-3 * (r1 / x1)))
                Dim IP As Double = kappa * Math.Sqrt(2) * Im / 1000
                ornekfaliyetleri = New String(8) {}
                ornekfaliyetleri(1) = "=Um*1000/Zb/m="
                excelRaporlari.Add(ornekfaliyetleri)
                ornekfaliyetleri = New String(8) {}
                ornekfaliyetleri(1) = dil.ztoplamlar3
                ornekfaliyetleri(2) = dil.ztoplamlar
                ornekfaliyetleri(3) = Math.Round(r1, 4) & " + j " & Math.Round(x1, 4) & dil.kısadevre64 & Math.Round(r1 / x1, 4) & dil.kppa & Math.Round(kappa, 4)
                excelRaporlari.Add(ornekfaliyetleri)
                ornekfaliyetleri = New String(8) {}
                ornekfaliyetleri(2) = dil.tmaksArızayakımı
                ornekfaliyetleri(3) = "=" & Math.Round(kappa, 4) & " * Sqrt(2) * " & Math.Round(Im / 1000, 4)
                excelRaporlari.Add(ornekfaliyetleri)
                ornekfaliyetleri = New String(8) {}
                ornekfaliyetleri(2) = dil.Ip
                ornekfaliyetleri(3) = "=" & Math.Round(IP, 4) & dil.kvlikım
                excelRaporlari.Add(ornekfaliyetleri)
                enyakınhatlar = Nothing
                satir = Nothing
            Else
                MsgBox(dil.kısadevrehesaplama4)
            End If
        Catch ex As Exception
            ' After an exception the message is shown, and the rows collected so far still go to
            ' the output below.
            MsgBox(ex.Message)
        End Try
        ' The row list goes to KisaDevreExcelRaporuAl when requested; otherwise it is turned into
        ' text.
        If excelRaporu Then
            KisaDevreExcelRaporuAl(excelRaporlari)
        Else
            Clipboard.Clear()
            Dim txtrapor As String = dil.Empty

            ' Each row prints all nine cells, each followed by dil.notasyon2, and ends with a
            ' newline. Cells that are Nothing add empty text.
            For Each kıs As String() In excelRaporlari
                For j As Integer = 0 To 8
                    txtrapor += kıs(j) & dil.notasyon2
                Next
                txtrapor += Environment.NewLine
            Next
            ' The clipboard is cleared first and refilled only when the text is not empty.
            If Not String.IsNullOrEmpty(txtrapor) Then Clipboard.SetText(txtrapor)
            ' The text is shown in a resizable modal window with the caret at the end, and the
            ' form is disposed once it closes.
            Dim form As New Form
            form.StartPosition = FormStartPosition.CenterScreen
            form.FormBorderStyle = FormBorderStyle.SizableToolWindow
            Dim textbox As New TextBox
            form.Controls.Add(textbox)
            form.Size = New Drawing.Size(1000, 600)
            textbox.Multiline = True
            textbox.Dock = DockStyle.Fill
            textbox.Text = txtrapor
            textbox.ScrollBars = ScrollBars.Vertical
            textbox.SelectionStart = textbox.Text.Length
            textbox.SelectionLength = 0
            form.Focus()
            form.ShowDialog()
            form.Dispose()
        End If
        '------------------------------------
        excelRaporlari = Nothing
    End Sub

End Class
End Namespace
