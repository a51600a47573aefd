' Expands one polyline's attribute keys into quantity rows, passed on to ProcessPosition,
' ProcessEstimateRows or PlanningState.AddMeasurementItems. Each key that contains Cift is split
' on "|" and routed by the text of its first part; the quantity is usually the polyline length
' times a count taken from the key. Extra quantities come from blocks found at the polyline's two
' end points. Whether the lookups go against classplanlama's selected price book or the
' bf_tedas_2021 collection depends on whether the book's Adi equals Ck. FindNameByCode and
' FindCodeByName load that collection on first use and map between its Sinifi and BirimFiyatKodu
' in either direction.
Imports ObjLib

Imports Planlama

Namespace App.Symbols
Partial Module EntityExporter

    ''' <summary>
    ''' Reads the polyline-wide values once and then walks its attribute keys. Each matching key may
    ''' emit zero, one or several rows, so a single key can produce a main row, a Sifirla row and a
    ''' tree row.
    ''' </summary>
    Private Sub ApplyPolylineMaterials(polyline As PolyLineObj)
        ' HesaplamaTipi, BaglantiYeri and Malzemetipi are read with a direct indexer, so a
        ' polyline without these attributes fails here before any key is processed. SigortaAlici
        ' is the only attribute checked with ContainsKey first.
        Dim HesaplamaTipi As HesaplaTipi = polyline.Attributes(xBUDATA.VektorelVeri.HesaplamaTipi).DefaultValue

        Dim BaglantiYeri As String = polyline.Attributes(xBUDATA.VektorelVeri.BaglantiYeri).DefaultValue
        If BaglantiYeri.Contains(xBUDATA.VektorelVeri.Cift) Then
            BaglantiYeri = BaglantiYeri.Split("|")(0)
        End If
        ' Kalinlik is the length every row is multiplied by, not a thickness. For example, a
        ' length of 42.5 gives a quantity of 85 for a key whose count is 2.
        Dim Kalinlik As Double = polyline.Lenght
        Dim Malzemetipi As String = polyline.Attributes(xBUDATA.VektorelVeri.Malzemetipi).DefaultValue
        ' sigortaalici is only passed on in the last branch, the Ck book branch for SIFIRLayrac
        ' keys; every other AddMeasurementItems call passes False.
        Dim sigortaalici As Boolean = False
        If polyline.Attributes.ContainsKey(xBUDATA.VektorelVeri.SigortaAlici) Then
            sigortaalici = polyline.Attributes(xBUDATA.VektorelVeri.SigortaAlici).DefaultValue
        End If

        ' For a Double, Nothing compares as 0, so any nonzero OzelMetre replaces the drawn length.
        ' An OzelMetre of 0 leaves the drawn length in place.
        If polyline.OzelMetre <> Nothing Then Kalinlik = polyline.OzelMetre

        ' Points(0) and the last point are the two ends of the line. A polyline with no points
        ' throws here.
        Dim bsloc As Vector = polyline.Points(0).Location
        Dim esloc As Vector = polyline.Points(polyline.Points.Count - 1).Location

        ' Both ends are looked up separately, so a block at either end, both ends or neither end
        ' contributes.
        Dim bseh As BlockInsert = FindNearbyBlock(bsloc, New Vector(-100000000, -100000000, 0))
        Dim eseh As BlockInsert = FindNearbyBlock(esloc, New Vector(-100000000, -100000000, 0))
        ' Val reads the leading number of the attribute text and yields 0 for text that does not
        ' start with one. For example, "1.5" at the start and "2" at the end give 3.5; a missing
        ' block or attribute adds 0.
        Dim Sifirlenecek As Double = 0.0
        If bseh IsNot Nothing Then
            If bseh.Attributes.ContainsKey(xBUDATA.VektorelVeri.EkSifirlamaMiktar) Then
                Sifirlenecek = Val(bseh.Attributes(xBUDATA.VektorelVeri.EkSifirlamaMiktar).DefaultValue)
            End If
        End If
        If eseh IsNot Nothing Then
            If eseh.Attributes.ContainsKey(xBUDATA.VektorelVeri.EkSifirlamaMiktar) Then
                Sifirlenecek += Val(eseh.Attributes(xBUDATA.VektorelVeri.EkSifirlamaMiktar).DefaultValue)
            End If
        End If

        ' Malzemetipi is reassigned inside the QAgacIsleme branch, and that new value carries over
        ' to every key handled after it in this loop.
        For Each AttributeKey As String In polyline.Attributes.Keys
            ' Parts by position: 0 is the name and 1 the code. Part 2 is the count, 3 a second
            ' code in some branches, 6 a multiplier and 7 the tree settings. Every branch reads
            ' parts 0 to 2, so a key with fewer parts throws IndexOutOfRangeException.
            If AttributeKey.Contains(xBUDATA.VektorelVeri.Cift) Then
                Dim anahtarParcalari As String() = AttributeKey.Split("|")
                Dim AttributeName As String = anahtarParcalari(0)
                If AttributeName.Contains(xBUDATA.VektorelVeri.AyriI) Or AttributeName.Contains(xBUDATA.VektorelVeri.AyriIEKo) Or AttributeName.Contains(xBUDATA.VektorelVeri.QGirintiIleri) Then
                    ' anahtarParcalari(2) is converted implicitly to Integer, so non-numeric text throws
                    ' InvalidCastException. A SIFIR count is swapped for SifirEKle before the
                    ' conversion.
                    If anahtarParcalari(2) = xBUDATA.VektorelVeri.SIFIR Then anahtarParcalari(2) = xBUDATA.VektorelVeri.SifirEKle
                    ' A count of 0 is raised to 1 further down, so rows never get a zero count
                    ' from this field.
                    Dim BirimSayi As Integer = anahtarParcalari(2)
                    Dim Carpan As Integer = 0
                    ' Carpan stays 0 when part 6 is absent or contains Otomatik, and is then
                    ' raised to 1. So a count of 3 with multiplier "2" gives 6, and with Otomatik
                    ' gives 3.
                    If anahtarParcalari.Count > 6 Then
                        If anahtarParcalari(6).Contains(xBUDATA.VektorelVeri.Otomatik) Then
                            Carpan = 0
                        Else
                            Carpan = anahtarParcalari(6)
                        End If
                    End If

                    Dim adsds As String()
                    ' The code part can carry several segments separated by "(". QAltiKenar
                    ' selects the third segment, QUstKenar the second, otherwise the first. A code
                    ' without enough "(" segments for the chosen index throws
                    ' IndexOutOfRangeException.
                    adsds = anahtarParcalari(1).Split("(")
                    Dim indexpoz As Integer = 0
                    If anahtarParcalari(1).Contains(xBUDATA.VektorelVeri.QAltiKenar) Then
                        indexpoz = 2
                    ElseIf anahtarParcalari(1).Contains(xBUDATA.VektorelVeri.QUstKenar) Then
                        indexpoz = 1
                    End If
                    anahtarParcalari(1) = adsds(indexpoz).Replace(xBUDATA.VektorelVeri.QUstKenar, xBUDATA.VektorelVeri.SIFIR).Trim

                    Dim Kodu As String = anahtarParcalari(1)
                    ' Both factors are forced to at least 1 here, after parsing, so Carpan *
                    ' BirimSayi is never 0 for this branch.
                    If BirimSayi = 0 Then BirimSayi = 1
                    If Carpan = 0 Then Carpan = 1

                    ' Keys without SIFIRLayrac go straight to ProcessPosition under their own
                    ' name. The two ElseIf branches that follow instead resolve the name against
                    ' the price collection or the material list.
                    If Not AttributeName.Contains(xBUDATA.VektorelVeri.SIFIRLayrac) Then
                        ProcessPosition(AttributeName, Kodu & xBUDATA.VektorelVeri.Cift & Kodu, Carpan * BirimSayi, Kalinlik, HesaplamaTipi, Malzemetipi, 0)

                        ' The second row reuses the same count but takes the end-block sum as its
                        ' length. With Sifirlenecek = 3.5 and count 6 it is sent with 3.5 instead
                        ' of Kalinlik, under the name with EkSifirlamaNeden replaced by Sifirla.
                        If Sifirlenecek <> Nothing Then
                            AttributeName = AttributeName.Replace(xBUDATA.VektorelVeri.EkSifirlamaNeden, xBUDATA.VektorelVeri.Sifirla)
                            ProcessPosition(AttributeName, Kodu & xBUDATA.VektorelVeri.Cift & Kodu, Carpan * BirimSayi, Sifirlenecek, HesaplamaTipi, Malzemetipi, 0)
                        End If

                        ' The tree row is only added for VG_ENT or VG_ENT_Cift material types
                        ' whose part 7 mentions Agac. Part 7 is split on ";" and ":".
                        If (Malzemetipi = xBUDATA.VektorelVeri.VG_ENT Or Malzemetipi = xBUDATA.VektorelVeri.VG_ENT_Cift) AndAlso anahtarParcalari.Count > 7 AndAlso anahtarParcalari(7).Contains(xBUDATA.VektorelVeri.Agac) Then
                            Dim agacpoz() As String = anahtarParcalari(7).Split(";")
                            ' The text after the first ":" is converted implicitly to Boolean, so
                            ' it must be True/False or numeric text; anything else throws
                            ' InvalidCastException. When it is False or 0, no tree row is added.
                            If agacpoz(0).Split(":")(1) Then
                                Dim AgacsizirlaNereye As String = agacpoz(1)
                                ' agacpoz(1) picks which tree row is added. A value matching none
                                ' of the four cases adds nothing, and a part 7 without ";" throws
                                ' IndexOutOfRangeException.
                                Select Case AgacsizirlaNereye
                                    Case xBUDATA.VektorelVeri.YOL
                                        ProcessPosition(xBUDATA.VektorelVeri.VO_VE_ENT_Agac, xBUDATA.VektorelVeri.SIFIR, Carpan * BirimSayi, Kalinlik, HesaplamaTipi, Malzemetipi, 0)
                                    Case xBUDATA.VektorelVeri.ADET
                                        ProcessPosition(xBUDATA.VektorelVeri.VO_VE_ENT_AgacMalzeme, xBUDATA.VektorelVeri.AdetSifirla, Carpan * BirimSayi, Kalinlik, HesaplamaTipi, Malzemetipi, 0)
                                    Case xBUDATA.VektorelVeri.TEMIR
                                        ProcessPosition(xBUDATA.VektorelVeri.VO_VE_ENT_AgacMalzeme, xBUDATA.VektorelVeri.TemirSifirla, Carpan * BirimSayi, Kalinlik, HesaplamaTipi, Malzemetipi, 0)
                                    Case xBUDATA.VektorelVeri.HE
                                        ProcessPosition(xBUDATA.VektorelVeri.VO_VE_ENT_AgacIsci, xBUDATA.VektorelVeri.HeSifirla, Carpan * BirimSayi, Kalinlik, HesaplamaTipi, Malzemetipi, 0)
                                End Select
                            End If
                        End If

                    ElseIf classplanlama.SecilenBirimFiyatKitabi.Adi <> xBUDATA.VektorelVeri.Ck Then
                        ' This loop does not load the collection itself. If it is still empty, no
                        ' match is found and the message below is shown.
                        Dim bulundu As Boolean = False
                        For Each bf As Object In classplanlama.bf_tedas_2021.publiccollection
                            Dim sinifParca As Object = bf.Sinifi.Split(xBUDATA.VektorelVeri.NestedAyir)
                            ' The third segment of Sinifi is floored to its hundred before
                            ' comparing. For example, 1234 becomes floor(12.34) * 100 = 1200, so
                            ' the name must carry 1200 to match.
                            Dim yuvarlanan As Integer = Math.Round(Math.Floor(sinifParca(2) / 100), 0) * 100
                            ' Both the rounded class path and the code must match. The first match
                            ' wins and replaces the name with that entry's BirimFiyatKodu.
                            If sinifParca(0) & xBUDATA.VektorelVeri.NestedAyir & sinifParca(1) & xBUDATA.VektorelVeri.NestedAyir & yuvarlanan = AttributeName AndAlso bf.BirimFiyat.Kodu = anahtarParcalari(1) Then
                                AttributeName = bf.BirimFiyatKodu
                                bulundu = True
                                Exit For
                            End If
                        Next
                        ' On no match, the key is reported in a message box and skipped without
                        ' adding any row.
                        If bulundu = False Then
                            MsgBox(anahtarParcalari(0) & xBUDATA.VektorelVeri.Bosluk & anahtarParcalari(1) & " poz bulunamadı, eklenmeyecek")
                        Else
                            Kodu = anahtarParcalari(1).Split(" ")(0)
                            ' This row is sent with BirimSayi alone, while the tree rows below
                            ' multiply by Carpan as well.
                            ProcessPosition(AttributeName, xBUDATA.VektorelVeri.SIFIR, BirimSayi, Kalinlik, HesaplamaTipi, Malzemetipi, 0)

                            If (Malzemetipi = xBUDATA.VektorelVeri.VG_ENT Or Malzemetipi = xBUDATA.VektorelVeri.VG_ENT_Cift) AndAlso anahtarParcalari.Count > 7 AndAlso anahtarParcalari(7).Contains(xBUDATA.VektorelVeri.Agac) Then
                                Dim agacpoz() As String = anahtarParcalari(7).Split(";")
                                If agacpoz(0).Split(":")(1) Then
                                    Dim AgacsizirlaNereye As String = agacpoz(1)
                                    Select Case AgacsizirlaNereye
                                        Case xBUDATA.VektorelVeri.YOL
                                            ProcessPosition(xBUDATA.VektorelVeri.VO_VE_ENT_Agac, xBUDATA.VektorelVeri.SIFIR, Carpan * BirimSayi, Kalinlik, HesaplamaTipi, Malzemetipi, 0)
                                        Case xBUDATA.VektorelVeri.ADET
                                            ProcessPosition(xBUDATA.VektorelVeri.VO_VE_ENT_AgacMalzeme, xBUDATA.VektorelVeri.AdetSifirla, Carpan * BirimSayi, Kalinlik, HesaplamaTipi, Malzemetipi, 0)
                                        Case xBUDATA.VektorelVeri.TEMIR
                                            ProcessPosition(xBUDATA.VektorelVeri.VO_VE_ENT_AgacMalzeme, xBUDATA.VektorelVeri.TemirSifirla, Carpan * BirimSayi, Kalinlik, HesaplamaTipi, Malzemetipi, 0)
                                        Case xBUDATA.VektorelVeri.HE
                                            ProcessPosition(xBUDATA.VektorelVeri.VO_VE_ENT_AgacIsci, xBUDATA.VektorelVeri.HeSifirla, Carpan * BirimSayi, Kalinlik, HesaplamaTipi, Malzemetipi, 0)
                                    End Select
                                End If
                            End If
                        End If
                    Else
                        ' The same chain of uppercasing and replacements is applied to each
                        ' material name at the comparison below. Both sides are reduced the same
                        ' way before they are compared for equality.
                        Kodu = Kodu.ToUpper.Replace(xBUDATA.VektorelVeri.Diyez, xBUDATA.VektorelVeri.SIFIR).Replace(xBUDATA.VektorelVeri.DiyezSifir, xBUDATA.VektorelVeri.SIFIR).Replace(xBUDATA.VektorelVeri.Nokta, xBUDATA.VektorelVeri.SIFIR).Replace(xBUDATA.VektorelVeri.NestedAyir, xBUDATA.VektorelVeri.SIFIR).Trim.Replace(xBUDATA.VektorelVeri.Bosluk, xBUDATA.VektorelVeri.SIFIR)
                        Dim bulundu As Boolean = False
                        For Each malz As malzeme In classplanlama.SecilenBirimFiyatKitabi.Malzemeler
                            Dim poznoParcalari() As String = malz.pozno.Split(".")
                            ' pozno is split on "." and its third part floored to the hundred, as
                            ' at the bf_tedas_2021 match. A pozno with fewer than three parts
                            ' throws here.
                            Dim s As Integer = (Math.Round(Math.Floor(poznoParcalari(2) / 100), 0)) * 100
                            If (poznoParcalari(0) & xBUDATA.VektorelVeri.NestedAyir & poznoParcalari(1) & xBUDATA.VektorelVeri.NestedAyir & s) = AttributeName Then

                                If malz.Malzemeadi.ToUpper.Replace(xBUDATA.VektorelVeri.Diyez, xBUDATA.VektorelVeri.SIFIR).Replace(xBUDATA.VektorelVeri.DiyezSifir, xBUDATA.VektorelVeri.SIFIR).Replace(xBUDATA.VektorelVeri.Nokta, xBUDATA.VektorelVeri.SIFIR).Replace(xBUDATA.VektorelVeri.NestedAyir, xBUDATA.VektorelVeri.SIFIR).Trim.Replace(xBUDATA.VektorelVeri.Bosluk, xBUDATA.VektorelVeri.SIFIR) = Kodu Then
                                    ' The quantity is count times length, for example 3 * 42.5 =
                                    ' 127.5. Only the first matching material is added.
                                    PlanningState.AddMeasurementItems(malz.Malzemeadi.Trim, malz.IDs, BirimSayi * Kalinlik, False, False, HesaplamaTipi, malz.Malzemeadi2, malz.poz2, Malzemetipi)
                                    bulundu = True
                                    Exit For
                                End If
                            End If
                        Next

                        If Not bulundu Then
                            MsgBox(AttributeName & vbTab & anahtarParcalari(1) & " malzeme listesinde bulunamadı, eklenmeyecek")
                        Else
                            ' Same tree handling as above but with the VO_CK_ row names. It runs
                            ' only when a material was found.
                            If (Malzemetipi = xBUDATA.VektorelVeri.VG_ENT Or Malzemetipi = xBUDATA.VektorelVeri.VG_ENT_Cift) AndAlso anahtarParcalari.Count > 7 AndAlso anahtarParcalari(7).Contains(xBUDATA.VektorelVeri.Agac) Then
                                Dim agacpoz() As String = anahtarParcalari(7).Split(";")
                                If agacpoz(0).Split(":")(1) Then
                                    Dim AgacsizirlaNereye As String = agacpoz(1)
                                    Select Case AgacsizirlaNereye
                                        Case xBUDATA.VektorelVeri.YOL
                                            ProcessPosition(xBUDATA.VektorelVeri.VO_CK_Agac, xBUDATA.VektorelVeri.SIFIR, Carpan * BirimSayi, Kalinlik, HesaplamaTipi, Malzemetipi, 0)
                                        Case xBUDATA.VektorelVeri.ADET
                                            ProcessPosition(xBUDATA.VektorelVeri.VO_CK_AgacAdet, xBUDATA.VektorelVeri.AdetSifirla, Carpan * BirimSayi, Kalinlik, HesaplamaTipi, Malzemetipi, 0)
                                        Case xBUDATA.VektorelVeri.TEMIR
                                            ProcessPosition(xBUDATA.VektorelVeri.VO_CK_AgacTemir, xBUDATA.VektorelVeri.TemirSifirla, Carpan * BirimSayi, Kalinlik, HesaplamaTipi, Malzemetipi, 0)
                                        Case xBUDATA.VektorelVeri.HE
                                            ProcessPosition(xBUDATA.VektorelVeri.VO_CK_AgacIsci, xBUDATA.VektorelVeri.HeSifirla, Carpan * BirimSayi, Kalinlik, HesaplamaTipi, Malzemetipi, 0)
                                    End Select
                                End If
                            End If
                        End If
                    End If

                ElseIf AttributeName.Contains(xBUDATA.VektorelVeri.QAgacIsleme) Then

                    ' The number before the first "-" in the code part selects the category.
                    ' Non-numeric text throws InvalidCastException.
                    Dim kategoriAgacKenar As Integer = anahtarParcalari(1).Split("-")(0)
                    ' Malzemetipi is overwritten for this row and stays overwritten for the rest
                    ' of the key loop. ToplamaEkle is matched against the lowercased key.
                    Malzemetipi = xBUDATA.VektorelVeri.Gri
                    If AttributeKey.ToLower.Contains(xBUDATA.VektorelVeri.ToplamaEkle) Then Malzemetipi = xBUDATA.VektorelVeri.Ecri

                    ' Both values are reset for every QAgacIsleme key, so a previous key's
                    ' ScaleFactor never carries over. Only categories 1 and 3 set a nonzero
                    ' factor, and both reach ProcessEstimateRows through Case Else.
                    PlanningState.ScaleFactor = 0
                    PlanningState.BaseQuantity = 0
                    Select Case kategoriAgacKenar
                        Case 1
                            PlanningState.ScaleFactor = 500
                        Case 3
                            PlanningState.ScaleFactor = 200
                    End Select

                    Select Case kategoriAgacKenar
                        Case 0
                            ' Category 0 uses parts 2 and 3 as name and code, and rounds the
                            ' length up to a whole unit. For example, 12.3 is sent as 13.
                            ProcessPosition(anahtarParcalari(2), anahtarParcalari(3), 1, Math.Ceiling(Kalinlik), HesaplamaTipi, Malzemetipi, 0)

                        Case 23
                            Dim varmRmOdkr As String = xBUDATA.VektorelVeri.SIFIR
                            ' Categories 23 and 24 add one unit regardless of length.
                            If anahtarParcalari(0).Contains(xBUDATA.VektorelVeri.VO_VE_VMRM_BAS) Then
                                varmRmOdkr = xBUDATA.VektorelVeri.VMRM
                            Else
                                varmRmOdkr = xBUDATA.VektorelVeri.VMRMu
                            End If
                            ProcessPosition(varmRmOdkr, anahtarParcalari(2), 1, 1, HesaplamaTipi, Malzemetipi, 0)
                        Case 24
                            ProcessPosition(xBUDATA.VektorelVeri.EntermIGV, anahtarParcalari(2), 1, 1, HesaplamaTipi, Malzemetipi, 0)

                        Case 10
                            Dim birseyler As String = xBUDATA.VektorelVeri.SIFIR
                            ' A part 2 that matches none of the four cases leaves the code as
                            ' SIFIR, and the row is still added.
                            Select Case anahtarParcalari(2)
                                Case xBUDATA.VektorelVeri.boru
                                    birseyler = xBUDATA.VektorelVeri.borut31
                                Case xBUDATA.VektorelVeri.kaberen
                                    birseyler = xBUDATA.VektorelVeri.kaberen3x1_5
                                Case xBUDATA.VektorelVeri.nkaberen
                                    birseyler = xBUDATA.VektorelVeri.kaberen5x4
                                Case xBUDATA.VektorelVeri.elektirik
                                    birseyler = xBUDATA.VektorelVeri.elektirikt10
                            End Select

                            ' The row name is the fixed prefix plus part 2, with the length
                            ' rounded up as in category 0.
                            PlanningState.AddMeasurementItems(xBUDATA.VektorelVeri.çDizaynTümleşik & anahtarParcalari(2), birseyler, Math.Ceiling(Kalinlik), False, False, HesaplamaTipi, xBUDATA.VektorelVeri.SIFIR, xBUDATA.VektorelVeri.SIFIR, Malzemetipi)

                        Case Else
                            ' Any other category, including 1 and 3, hands the whole key to
                            ' ProcessEstimateRows together with the current length and material
                            ' type.
                            ProcessEstimateRows(anahtarParcalari, HesaplamaTipi, Kalinlik, AttributeName, Malzemetipi)
                    End Select

                ElseIf Not AttributeName.Contains(xBUDATA.VektorelVeri.SIFIRLayrac) Then
                    ' Listed names get a fixed material-name fragment in place of the key's code.
                    ' The fragment is used below to pick the material whose old position number
                    ' equals the name.
                    Dim Kodu As String = anahtarParcalari(1)
                    Select Case AttributeName
                        Case "SB_DUV"
                            Kodu = xBUDATA.VektorelVeri.Duv_Boya
                        Case "VKS_BD"
                            Kodu = xBUDATA.VektorelVeri.BADANA_BOYASI
                        Case "VKR_BD"
                            Kodu = xBUDATA.VektorelVeri.Badana_
                        Case "VKS_DV"
                            Kodu = xBUDATA.VektorelVeri.Duvar_Boyası
                        Case "VKR_DV"
                            Kodu = xBUDATA.VektorelVeri.Sıvalı_Duvara
                        Case "VD_ALC"
                            Kodu = xBUDATA.VektorelVeri.ALCI
                        Case "SB_TVN"
                            Kodu = xBUDATA.VektorelVeri.DoğalTaşDuvar
                        Case "SB_RBN"
                            Kodu = xBUDATA.VektorelVeri.Tuğla_Dökme
                        Case "SB_ALL"
                            Kodu = xBUDATA.VektorelVeri.TesisatPlastikBoru
                    End Select
                    ' The first material whose pozno_eski equals the name and whose name contains
                    ' Kodu renames the row to its pozno. With no match, the row is still processed
                    ' under the original name and no message is shown.
                    For Each malz As malzeme In classplanlama.SecilenBirimFiyatKitabi.Malzemeler
                        If malz.pozno_eski = AttributeName AndAlso malz.Malzemeadi.Contains(Kodu) Then
                            AttributeName = malz.pozno
                            Exit For
                        End If
                    Next
                    ' Part 2 is passed as the count without being raised to 1, unlike the first
                    ' branch.
                    ProcessPosition(AttributeName, xBUDATA.VektorelVeri.SIFIR, anahtarParcalari(2), Kalinlik, HesaplamaTipi, Malzemetipi, 0)
                Else
                    ' Only the first space-separated word of the code is used for matching.
                    Dim Kodu As String = anahtarParcalari(1).Split(" ")(0)
                    Dim adet As Integer = anahtarParcalari(2)
                    If classplanlama.SecilenBirimFiyatKitabi.Adi <> xBUDATA.VektorelVeri.Ck Then
                        ' FindNameByCode returns SIFIR when nothing matches, which is the value
                        ' tested on the next line.
                        AttributeName = FindNameByCode(anahtarParcalari(0))
                        If AttributeName = xBUDATA.VektorelVeri.SIFIR Then
                            MsgBox(anahtarParcalari(0) & xBUDATA.VektorelVeri.Bosluk & anahtarParcalari(1) & " poz bulunamadı, eklenmeyecek")
                        Else
                            ' Anything from the first "-" onward is dropped from the looked-up
                            ' code.
                            If AttributeName.Contains(xBUDATA.VektorelVeri.Tire) Then AttributeName = AttributeName.Split("-")(0)
                            ' The two replacements strip a fragment from the name and substitute a
                            ' fixed code. When both fragments are present, the later one decides
                            ' Kodu.
                            If AttributeName.Contains(xBUDATA.VektorelVeri.egeYEKDA) Then
                                AttributeName = AttributeName.Replace(xBUDATA.VektorelVeri.egeYEKDA, xBUDATA.VektorelVeri.SIFIR)
                                Kodu = xBUDATA.VektorelVeri.EgeYEKANew
                            End If

                            If AttributeName.Contains(xBUDATA.VektorelVeri.nevsehirYSDA) Then
                                AttributeName = AttributeName.Replace(xBUDATA.VektorelVeri.nevsehirYSDA, xBUDATA.VektorelVeri.SIFIR)
                                Kodu = xBUDATA.VektorelVeri.NEV_YSDA_New
                            End If

                            ' The code sent is Kodu joined by Cift to the original key name.
                            ProcessPosition(AttributeName, Kodu & xBUDATA.VektorelVeri.Cift & anahtarParcalari(0), adet, Kalinlik, HesaplamaTipi, Malzemetipi, 0)

                        End If
                    Else
                        Dim bulundu As Boolean = False
                        For Each malz As malzeme In classplanlama.SecilenBirimFiyatKitabi.Malzemeler
                            ' This match uses the unrounded pozno, unlike the category-rounded
                            ' match in the first branch.
                            If malz.pozno = AttributeName AndAlso malz.Malzemeadi.Contains(Kodu) Then

                                ' This is the only row that passes the polyline's SigortaAlici
                                ' value.
                                PlanningState.AddMeasurementItems(malz.Malzemeadi.Trim, malz.IDs, adet * Kalinlik, sigortaalici, False, HesaplamaTipi, malz.Malzemeadi2, malz.poz2, Malzemetipi)

                                bulundu = True
                                Exit For
                            End If
                        Next

                        If Not bulundu Then
                            MsgBox(AttributeName & vbTab & anahtarParcalari(1) & " malzeme listesinde bulunamadı, eklenmeyecek")
                        End If

                    End If
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Maps a Sinifi value to its BirimFiyatKodu by linear scan; the first equal entry wins.
    ''' Comparison is late-bound because the entries are typed Object.
    ''' </summary>
    Public Function FindNameByCode(aranan As Object) As String
        ' Count compared to Nothing is Count = 0, so the price list is read only when the
        ' collection is empty.
        If classplanlama.bf_tedas_2021.publiccollection.Count = Nothing Then classplanlama.bf_tedas_2021.ReadBirimFiyat()
        For Each bf As Object In classplanlama.bf_tedas_2021.publiccollection
            If bf.Sinifi = aranan Then
                Return bf.BirimFiyatKodu
            End If
        Next
        ' SIFIR is the not-found result that callers test for.
        Return xBUDATA.VektorelVeri.SIFIR
    End Function

    ''' <summary>
    ''' Reverse of FindNameByCode: returns the Sinifi of the first entry whose BirimFiyatKodu equals
    ''' the argument, loading the collection first when it is empty, and SIFIR when none matches.
    ''' </summary>
    Public Function FindCodeByName(aranan As Object) As String
        If classplanlama.bf_tedas_2021.publiccollection.Count = Nothing Then classplanlama.bf_tedas_2021.ReadBirimFiyat()
        For Each bf As Object In classplanlama.bf_tedas_2021.publiccollection
            If bf.BirimFiyatKodu = aranan Then
                Return bf.Sinifi

            End If
        Next
        Return xBUDATA.VektorelVeri.SIFIR
    End Function

End Module
End Namespace
