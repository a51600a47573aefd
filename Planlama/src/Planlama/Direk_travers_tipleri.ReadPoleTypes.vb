' Loads pole type records from up to four semicolon-separated text files in a folder named by a
' stored setting, and builds two lookup dictionaries of five numbers per key from SectionRows and
' AltSectionRows. direk_tipleri_oku reads lines in order and keeps the most recent header line in
' a local variable, so each record takes its region and voltage from the header above it. Each
' record line becomes a DirekTipleri entry in DemirdirekTipleriCollection, and markers in record
' names set six flags along the way. After all files are read, each flag that is still False makes
' the method append a fixed block of lines to one or two of the files. CellGrid is a fixed table
' of localized strings held per instance.
Namespace Planlama
Partial Public Class Direk_travers_tipleri
#Region "Variables"
    ''' <summary>
    ''' Filled only by iletkenCerCollectionAyarla, which replaces it with a new dictionary on each
    ''' call; keys are the first field of each SectionRows entry and values hold the next five
    ''' fields as Double.
    ''' </summary>
    Private Shared col As Dictionary(Of String, Double())

    ''' <summary>
    ''' Fixed table of 27 rows and 11 columns of localized strings, built for each instance because
    ''' the field is not Shared. The last column repeats in runs of three rows (Bfe for rows 0 to 2,
    ''' Bfi for rows 3 to 5, and so on through BGb), so the rows fall into nine groups of three that
    ''' share that value.
    ''' </summary>
    Dim CellGrid(,) As String = {
{Localization.UiStrings.BGD, Localization.UiStrings.sO, Localization.UiStrings.BGd, Localization.UiStrings.BGE, Localization.UiStrings.BGe, Localization.UiStrings.rT, Localization.UiStrings.BGF, Localization.UiStrings.TZ, Localization.UiStrings.BGf, Localization.UiStrings.BGG, Localization.UiStrings.Bfe},
{Localization.UiStrings.BGg, Localization.UiStrings.BGH, Localization.UiStrings.BGh, Localization.UiStrings.BGI, Localization.UiStrings.BGi, Localization.UiStrings.tA, Localization.UiStrings.BGJ, Localization.UiStrings.BGj, Localization.UiStrings.BGK, Localization.UiStrings.BGk, Localization.UiStrings.Bfe},
{Localization.UiStrings.BGL, Localization.UiStrings.BGl, Localization.UiStrings.BGM, Localization.UiStrings.BGm, Localization.UiStrings.BGN, Localization.UiStrings.BGn, Localization.UiStrings.BGO, Localization.UiStrings.BGo, Localization.UiStrings.BGP, Localization.UiStrings.BGp, Localization.UiStrings.Bfe},
{Localization.UiStrings.BGQ, Localization.UiStrings.sQ, Localization.UiStrings.BGq, Localization.UiStrings.BGR, Localization.UiStrings.BGr, Localization.UiStrings.rT, Localization.UiStrings.BGF, Localization.UiStrings.ta, Localization.UiStrings.BGS, Localization.UiStrings.BGs, Localization.UiStrings.Bfi},
{Localization.UiStrings.BGT, Localization.UiStrings.BGt, Localization.UiStrings.BGU, Localization.UiStrings.BGu, Localization.UiStrings.BGV, Localization.UiStrings.Ty, Localization.UiStrings.BGv, Localization.UiStrings.BGj, Localization.UiStrings.BGK, Localization.UiStrings.BGW, Localization.UiStrings.Bfi},
{Localization.UiStrings.BGw, Localization.UiStrings.BGu, Localization.UiStrings.BGV, Localization.UiStrings.BGX, Localization.UiStrings.BGx, Localization.UiStrings.BGY, Localization.UiStrings.BGy, Localization.UiStrings.BGZ, Localization.UiStrings.BGz, Localization.UiStrings.BgA, Localization.UiStrings.Bfi},
{Localization.UiStrings.Bga, Localization.UiStrings.oP, Localization.UiStrings.BgB, Localization.UiStrings.Bgb, Localization.UiStrings.BgC, Localization.UiStrings.rU, Localization.UiStrings.Bgc, Localization.UiStrings.tD, Localization.UiStrings.BgD, Localization.UiStrings.Bgd, Localization.UiStrings.BfN},
{Localization.UiStrings.BgE, Localization.UiStrings.Bge, Localization.UiStrings.BgF, Localization.UiStrings.BGl, Localization.UiStrings.BGM, Localization.UiStrings.Tw, Localization.UiStrings.Bgf, Localization.UiStrings.BgG, Localization.UiStrings.Bgg, Localization.UiStrings.BgH, Localization.UiStrings.BfN},
{Localization.UiStrings.Bgh, Localization.UiStrings.BGI, Localization.UiStrings.BGi, Localization.UiStrings.BgI, Localization.UiStrings.Bgi, Localization.UiStrings.BgJ, Localization.UiStrings.Bgj, Localization.UiStrings.BgK, Localization.UiStrings.Bgk, Localization.UiStrings.BgL, Localization.UiStrings.BfN},
{Localization.UiStrings.Bgl, Localization.UiStrings.sU, Localization.UiStrings.BgM, Localization.UiStrings.Bgm, Localization.UiStrings.BgN, Localization.UiStrings.rU, Localization.UiStrings.Bgc, Localization.UiStrings.Bgn, Localization.UiStrings.BgO, Localization.UiStrings.Bgo, Localization.UiStrings.BfR},
{Localization.UiStrings.BgP, Localization.UiStrings.Bgp, Localization.UiStrings.BgQ, Localization.UiStrings.Bgq, Localization.UiStrings.BgR, Localization.UiStrings.TW, Localization.UiStrings.Bgr, Localization.UiStrings.BgS, Localization.UiStrings.Bgs, Localization.UiStrings.BgT, Localization.UiStrings.BfR},
{Localization.UiStrings.Bgt, Localization.UiStrings.BgU, Localization.UiStrings.Bgu, Localization.UiStrings.BgV, Localization.UiStrings.Bgv, Localization.UiStrings.BgW, Localization.UiStrings.Bgw, Localization.UiStrings.BgX, Localization.UiStrings.Bgx, Localization.UiStrings.BgY, Localization.UiStrings.BfR},
{Localization.UiStrings.Bgy, Localization.UiStrings.sw, Localization.UiStrings.BgZ, Localization.UiStrings.Bgz, Localization.UiStrings.BHA, Localization.UiStrings.ru, Localization.UiStrings.BHa, Localization.UiStrings.BHB, Localization.UiStrings.BHb, Localization.UiStrings.BHC, Localization.UiStrings.Bft},
{Localization.UiStrings.BHc, Localization.UiStrings.BHD, Localization.UiStrings.BHd, Localization.UiStrings.BHE, Localization.UiStrings.BHe, Localization.UiStrings.TW, Localization.UiStrings.Bgr, Localization.UiStrings.BHF, Localization.UiStrings.BHf, Localization.UiStrings.BHG, Localization.UiStrings.Bft},
{Localization.UiStrings.BHg, Localization.UiStrings.BHH, Localization.UiStrings.BHh, Localization.UiStrings.BHI, Localization.UiStrings.BHi, Localization.UiStrings.BHJ, Localization.UiStrings.BHj, Localization.UiStrings.BHK, Localization.UiStrings.BHk, Localization.UiStrings.BHL, Localization.UiStrings.Bft},
{Localization.UiStrings.BHl, Localization.UiStrings.sZ, Localization.UiStrings.Bfg, Localization.UiStrings.BHM, Localization.UiStrings.BHm, Localization.UiStrings.rU, Localization.UiStrings.Bgc, Localization.UiStrings.BHN, Localization.UiStrings.BHn, Localization.UiStrings.BHO, Localization.UiStrings.Bfv},
{Localization.UiStrings.BHo, Localization.UiStrings.BHP, Localization.UiStrings.BHp, Localization.UiStrings.BHQ, Localization.UiStrings.BHq, Localization.UiStrings.Tu, Localization.UiStrings.BHR, Localization.UiStrings.BHr, Localization.UiStrings.BHS, Localization.UiStrings.BHs, Localization.UiStrings.Bfv},
{Localization.UiStrings.BHT, Localization.UiStrings.BHt, Localization.UiStrings.BHU, Localization.UiStrings.BHu, Localization.UiStrings.BHV, Localization.UiStrings.BHv, Localization.UiStrings.BHW, Localization.UiStrings.BHw, Localization.UiStrings.BHX, Localization.UiStrings.BHx, Localization.UiStrings.Bfv},
{Localization.UiStrings.BHY, Localization.UiStrings.Tb, Localization.UiStrings.BHy, Localization.UiStrings.BHZ, Localization.UiStrings.BHz, Localization.UiStrings.ru, Localization.UiStrings.BHa, Localization.UiStrings.BGE, Localization.UiStrings.BGe, Localization.UiStrings.BGc, Localization.UiStrings.Bfx},
{Localization.UiStrings.BhA, Localization.UiStrings.Bha, Localization.UiStrings.BhB, Localization.UiStrings.Bhb, Localization.UiStrings.BhC, Localization.UiStrings.TV, Localization.UiStrings.Bhc, Localization.UiStrings.BhD, Localization.UiStrings.Bhd, Localization.UiStrings.BgY, Localization.UiStrings.Bfx},
{Localization.UiStrings.BhE, Localization.UiStrings.Bgq, Localization.UiStrings.BgR, Localization.UiStrings.Bhe, Localization.UiStrings.BhF, Localization.UiStrings.BHv, Localization.UiStrings.BHW, Localization.UiStrings.BgK, Localization.UiStrings.Bgk, Localization.UiStrings.Bhf, Localization.UiStrings.Bfx},
{Localization.UiStrings.BhG, Localization.UiStrings.TE, Localization.UiStrings.Bhg, Localization.UiStrings.BhH, Localization.UiStrings.Bhh, Localization.UiStrings.rv, Localization.UiStrings.BhI, Localization.UiStrings.Bhi, Localization.UiStrings.BGr, Localization.UiStrings.BhJ, Localization.UiStrings.BfZ},
{Localization.UiStrings.Bhj, Localization.UiStrings.BhK, Localization.UiStrings.Bhk, Localization.UiStrings.BhL, Localization.UiStrings.Bhl, Localization.UiStrings.TV, Localization.UiStrings.Bhc, Localization.UiStrings.BhM, Localization.UiStrings.Bhm, Localization.UiStrings.BhN, Localization.UiStrings.BfZ},
{Localization.UiStrings.Bhn, Localization.UiStrings.BhO, Localization.UiStrings.Bho, Localization.UiStrings.BhP, Localization.UiStrings.Bhp, Localization.UiStrings.BhQ, Localization.UiStrings.Bhq, Localization.UiStrings.BhR, Localization.UiStrings.Bhr, Localization.UiStrings.BhS, Localization.UiStrings.BfZ},
{Localization.UiStrings.Bhs, Localization.UiStrings.nK, Localization.UiStrings.BhT, Localization.UiStrings.Bht, Localization.UiStrings.BhU, Localization.UiStrings.rW, Localization.UiStrings.Bhu, Localization.UiStrings.BhV, Localization.UiStrings.Bhv, Localization.UiStrings.BhW, Localization.UiStrings.BGb},
{Localization.UiStrings.Bhw, Localization.UiStrings.BhX, Localization.UiStrings.Bhx, Localization.UiStrings.BhY, Localization.UiStrings.Bhy, Localization.UiStrings.TV, Localization.UiStrings.Bhc, Localization.UiStrings.BhZ, Localization.UiStrings.Bhz, Localization.UiStrings.BIA, Localization.UiStrings.BGb},
{Localization.UiStrings.BIa, Localization.UiStrings.BIB, Localization.UiStrings.BIb, Localization.UiStrings.BIC, Localization.UiStrings.BIc, Localization.UiStrings.BID, Localization.UiStrings.BId, Localization.UiStrings.BIE, Localization.UiStrings.BIe, Localization.UiStrings.BIF, Localization.UiStrings.BGb}}

#End Region

    ''' <summary>
    ''' Appends to DemirdirekTipleriCollection without clearing it first, so a second call adds the
    ''' same records again. A line that throws shows a message box and reading continues with the
    ''' next line, so one broken line does not stop the load.
    ''' </summary>
    Shared Sub direk_tipleri_oku()
        ' GetSetting returns its last argument, UiStrings.Bx, when the stored key is absent; the
        ' Directory.Exists check below then decides whether loading can start at all.
        Dim dosyaYolu As String = GetSetting(Localization.UiStrings.bv, Localization.UiStrings.bW, Localization.UiStrings.bw, Localization.UiStrings.Bx)
        ' Without an existing folder nothing is read or written, and the collection keeps whatever
        ' it held before the call.
        If System.IO.Directory.Exists(dosyaYolu) = False Then
            MsgBox(Localization.UiStrings.bx)
            Exit Sub
        End If
        ' baslik is declared outside the file loop, so a header seen in one file keeps applying to
        ' the records of the next file until that file supplies its own header line.
        Dim baslik As String = Localization.UiStrings.Bx
        Dim dosyaTamYolu As String = Localization.UiStrings.Bx
        Dim direkTipi As String = Localization.UiStrings.Bx
        ' Each of these six flags becomes True once any record name in any of the four files
        ' contains its marker, and none is reset during the call; they only drive the append
        ' blocks after the loop.
        Dim cift_tarafta As Boolean = False
        Dim Mevcutgerilim As Boolean = False
        Dim enine_cat As Boolean = False
        Dim Mevcutcat As Boolean = False
        Dim Mevcutcattip As Boolean = False
        Dim tirapat As Boolean = False
        ' Each pass picks a file suffix and a pole type: files one and three get Tipi JJ, files
        ' two and four get jK. The suffixes BIg and BIH are also the two files the append blocks
        ' write to.
        For direkTipiindex = 1 To 4
            Select Case direkTipiindex
                Case 1
                    dosyaTamYolu = dosyaYolu & Localization.UiStrings.BIf
                    direkTipi = Localization.UiStrings.JJ
                Case 2
                    dosyaTamYolu = dosyaYolu & Localization.UiStrings.BIG
                    direkTipi = Localization.UiStrings.jK
                Case 3
                    dosyaTamYolu = dosyaYolu & Localization.UiStrings.BIg
                    direkTipi = Localization.UiStrings.JJ
                Case 4
                    dosyaTamYolu = dosyaYolu & Localization.UiStrings.BIH
                    direkTipi = Localization.UiStrings.jK
            End Select
            ' A missing file is reported with a message and skipped; the remaining files are still
            ' read.
            If System.IO.File.Exists(dosyaTamYolu) = True Then
                ' Read as UTF-8 and closed only after every line of this file has been handled.
                Dim objReader As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(dosyaTamYolu, System.Text.Encoding.UTF8)
                Do While objReader.Peek() >= 0
                    ' Lines equal to UiStrings.Bx after trimming are skipped without parsing.
                    Dim sLine As String = Trim(objReader.ReadLine()).Trim
                    If sLine <> Localization.UiStrings.Bx Then
                        Try
                            ' Lines whose first two characters equal UiStrings.BIh are records;
                            ' any other line is only checked for the header marker further down.
                            If Left(sLine, 2) = Localization.UiStrings.BIh Then
                                Dim deneme() As String = sLine.Split(";")
                                ' Pads the split fields to six entries so indexes 1 to 5 can be
                                ' read. Example: "A;B;C" gives Count 3, so the array grows to six
                                ' entries and entries 2 to 5 are all set to 0, replacing "C",
                                ' while entry 1 stays "B". With exactly five fields only entry 5
                                ' is added as 0, and six or more fields are left as they are.
                                If deneme.Count < 5 Then
                                    ReDim Preserve deneme(5)
                                    deneme(5) = 0
                                    deneme(4) = 0
                                    deneme(3) = 0
                                    deneme(2) = 0
                                ElseIf deneme.Count = 5 Then
                                    ReDim Preserve deneme(5)
                                    deneme(5) = 0
                                End If
                                Dim gerilimVar As Boolean = CBool(IIf(baslik.Contains(Localization.UiStrings.BII), True, False))
                                Dim Mevcutgerilim1 As Boolean = CBool(IIf(baslik.Contains(Localization.UiStrings.BIi), True, False))
                                Dim Mevcutgerilim2 As Boolean = CBool(IIf(baslik.Contains(Localization.UiStrings.gj), True, False))
                                ' Mevcutgerilim1 ends up True when the current header contains any
                                ' one of BIi, BIJ, BIj, BIK, BIk or BIL; each nested check runs
                                ' only while no earlier one has matched.
                                If Mevcutgerilim1 = False Then
                                    Mevcutgerilim1 = CBool(IIf(baslik.Contains(Localization.UiStrings.BIJ), True, False))
                                    If Mevcutgerilim1 = False Then
                                        Mevcutgerilim1 = CBool(IIf(baslik.Contains(Localization.UiStrings.BIj), True, False))
                                        If Mevcutgerilim1 = False Then
                                            Mevcutgerilim1 = CBool(IIf(baslik.Contains(Localization.UiStrings.BIK), True, False))
                                            If Mevcutgerilim1 = False Then
                                                Mevcutgerilim1 = CBool(IIf(baslik.Contains(Localization.UiStrings.BIk), True, False))
                                                If Mevcutgerilim1 = False Then
                                                    Mevcutgerilim1 = CBool(IIf(baslik.Contains(Localization.UiStrings.BIL), True, False))
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                ' The region stays 0 when the header lacks UiStrings.BIl or no
                                ' header has been seen yet.
                                Dim bolge As Integer = 0
                                If baslik.Contains(Localization.UiStrings.BIl) Then
                                    ' The header is cut at commas, and for every piece containing
                                    ' BIl the text before its first period is converted to
                                    ' Integer; when several pieces match, the last one wins.
                                    ' Example: a matching piece whose text before the first period
                                    ' is " 3" yields 3. A non-numeric prefix throws, the outer
                                    ' Catch reports the line, and no record is added.
                                    Dim deneme2() As String = baslik.Split(",")
                                    For i = 0 To deneme2.Count - 1
                                        If deneme2(i).Contains(Localization.UiStrings.BIl) Then
                                            bolge = deneme2(i).Split(".")(0)
                                        End If
                                    Next
                                End If
                                Dim direk As DirekTipleri = Nothing
                                ' The record marker is removed from field 0 before the name, the
                                ' weight and the flag markers are read from it.
                                deneme(0) = deneme(0).Replace(Localization.UiStrings.BIh, Localization.UiStrings.Bx)
                                ' The name is the text before the first "(", trimmed; it is
                                ' replaced below when the field holds two or more "(" characters.
                                direk.ADI = deneme(0).Split("(")(0).Trim
                                ' These marker checks run on the original-case text, while the
                                ' weight parsing below works on an upper-cased copy.
                                If deneme(0).Contains(Localization.UiStrings.BIM) Then cift_tarafta = True
                                If deneme(0).Contains(Localization.UiStrings.BIm) Then Mevcutgerilim = True
                                If deneme(0).Contains(Localization.UiStrings.BIN) Then enine_cat = True
                                If deneme(0).Contains(Localization.UiStrings.BIn) Then Mevcutcat = True
                                If deneme(0).Contains(Localization.UiStrings.BIO) Then Mevcutcattip = True
                                If deneme(0).Contains(Localization.UiStrings.BIo) Then tirapat = True
                                ' Example: "N (120 X)" upper-cased and split at "(" gives {"N ",
                                ' "120 X)"}, fewer than three pieces, so, assuming the text holds
                                ' no HM, piece 1 up to its first space, "120", becomes Kg. With no
                                ' "(" at all piece 1 does not exist; the Catch shows the name with
                                ' BIP, and the record is still added with Kg at its default.
                                Try
                                    Dim ayristir() As String = deneme(0).ToUpper.Split("(")
                                    If ayristir.Count < 3 Then
                                        direk.Kg = ayristir(1).Replace(Localization.UiStrings.HM, Localization.UiStrings.Bx).Split(" ")(0)
                                    Else
                                        ' With two or more "(" the weight comes from the third
                                        ' piece, and the name is rebuilt from the first two pieces
                                        ' joined by UiStrings.Hn; this name is upper-case and
                                        ' untrimmed, unlike the one set above.
                                        direk.Kg = ayristir(2).Replace(Localization.UiStrings.HM, Localization.UiStrings.Bx).Split(" ")(0)
                                        direk.ADI = ayristir(0) & Localization.UiStrings.Hn & ayristir(1)
                                    End If
                                Catch ex As Exception
                                    MsgBox(direk.ADI & Localization.UiStrings.BIP)
                                End Try
                                direk.Bolge = bolge
                                ' The voltage is gi when any of the six header markers matched and
                                ' gI otherwise; a header containing gj overrides both.
                                direk.Gerilim = IIf(Mevcutgerilim1 = True, Localization.UiStrings.gi, Localization.UiStrings.gI)
                                If Mevcutgerilim2 = True Then
                                    direk.Gerilim = Localization.UiStrings.gj
                                End If
                                direk.Tipi = direkTipi
                                ' Entry 1 is Nothing when the line had a single field, because
                                ' ReDim Preserve fills new entries with Nothing and only entries 2
                                ' to 5 are set to 0 above.
                                direk.poz = deneme(1)
                                ' CDbl parses with the current culture's number format. On the
                                ' first failure the message is shown, the fields already assigned
                                ' keep their values, the later ones keep their defaults, and the
                                ' record is still added.
                                Try
                                    direk.P_Tepe_Eks_kuv = CDbl(deneme(2))
                                    direk.Pw_Tepe_Eks_kuv = CDbl(deneme(3))
                                    direk.P_Tepe_Eks_zayif = CDbl(deneme(4))
                                    direk.Pw_Tepe_Eks_zayif = CDbl(deneme(5))
                                Catch ex As Exception
                                    MsgBox(ex.Message)
                                End Try
                                ' Added even after the weight or number errors above; only an
                                ' exception outside those inner Try blocks keeps a line out of the
                                ' collection.
                                DemirdirekTipleriCollection.Add(direk)
                            Else
                                ' A non-record line starting with UiStrings.bq becomes the new
                                ' header. It is stored upper-cased, so the Contains checks above
                                ' compare against upper-case text.
                                If Left(sLine, 1) = Localization.UiStrings.bq Then
                                    baslik = sLine.ToUpper
                                End If
                            End If
                        Catch ex As Exception
                            ' Reports the raw line with the exception text; the loop then goes on
                            ' with the next line.
                            MsgBox(sLine & Localization.UiStrings.BIp & ex.Message)
                        End Try
                    End If
                Loop
                ' Closing here releases the file before the append blocks below open files for
                ' writing.
                objReader.Close()
            Else
                MsgBox(dosyaTamYolu & Localization.UiStrings.aqi)
            End If
        Next

        ' Each append block runs only when its flag stayed False across all four files. It writes
        ' a fixed set of lines to the end of the file (the True argument opens it in append mode)
        ' and does nothing if that file does not exist. Lines added here are not read during this
        ' call; a later call picks them up.
        If cift_tarafta = False Then
            dosyaTamYolu = dosyaYolu & Localization.UiStrings.BIH
            If System.IO.File.Exists(dosyaTamYolu) = True Then
                Dim sWriter As New IO.StreamWriter(dosyaTamYolu, True)
                sWriter.WriteLine(Localization.UiStrings.BIQ)
                sWriter.WriteLine(Localization.UiStrings.BIq)
                sWriter.WriteLine(Localization.UiStrings.BIR)
                sWriter.WriteLine(Localization.UiStrings.BIr)
                sWriter.WriteLine(Localization.UiStrings.BIS)
                sWriter.WriteLine(Localization.UiStrings.BIs)
                sWriter.Close()
            End If
        End If
        ' Writes to the BIg file, unlike the blocks around it that target BIH.
        If Mevcutcattip = False Then
            dosyaTamYolu = dosyaYolu & Localization.UiStrings.BIg
            If System.IO.File.Exists(dosyaTamYolu) = True Then
                Dim sWriter As New IO.StreamWriter(dosyaTamYolu, True)
                sWriter.WriteLine(Localization.UiStrings.BIT)
                sWriter.WriteLine(Localization.UiStrings.BIt)
                sWriter.Close()
            End If
        End If
        ' Like the cift_tarafta and Mevcutgerilim blocks, this starts with the BIQ line before its
        ' own content.
        If tirapat = False Then
            dosyaTamYolu = dosyaYolu & Localization.UiStrings.BIH
            If System.IO.File.Exists(dosyaTamYolu) = True Then
                Dim sWriter As New IO.StreamWriter(dosyaTamYolu, True)
                sWriter.WriteLine(Localization.UiStrings.BIQ)
                sWriter.WriteLine(Localization.UiStrings.BIU)
                sWriter.Close()
            End If
        End If
        ' Four lines follow the leading BIQ line, all going to the BIH file.
        If Mevcutgerilim = False Then
            dosyaTamYolu = dosyaYolu & Localization.UiStrings.BIH
            If System.IO.File.Exists(dosyaTamYolu) = True Then
                Dim sWriter As New IO.StreamWriter(dosyaTamYolu, True)
                sWriter.WriteLine(Localization.UiStrings.BIQ)
                sWriter.WriteLine(Localization.UiStrings.BIu)
                sWriter.WriteLine(Localization.UiStrings.BIV)
                sWriter.WriteLine(Localization.UiStrings.BIv)
                sWriter.WriteLine(Localization.UiStrings.BIW)
                sWriter.Close()
            End If
        End If
        ' Nine lines go to the BIH file, and this block has no leading BIQ line.
        If enine_cat = False Then
            dosyaTamYolu = dosyaYolu & Localization.UiStrings.BIH
            If System.IO.File.Exists(dosyaTamYolu) = True Then
                Dim sWriter As New IO.StreamWriter(dosyaTamYolu, True)
                sWriter.WriteLine(Localization.UiStrings.BIw)
                sWriter.WriteLine(Localization.UiStrings.BIX)
                sWriter.WriteLine(Localization.UiStrings.BIx)
                sWriter.WriteLine(Localization.UiStrings.BIY)
                sWriter.WriteLine(Localization.UiStrings.BIy)
                sWriter.WriteLine(Localization.UiStrings.BIZ)
                sWriter.WriteLine(Localization.UiStrings.BIz)
                sWriter.WriteLine(Localization.UiStrings.BiA)
                sWriter.WriteLine(Localization.UiStrings.Bia)
                sWriter.Close()
            End If
        End If
        ' The only block that writes to two files: 48 lines to the BIg file, then 48 lines to the
        ' BIH file through the second check below.
        If Mevcutcat = False Then
            dosyaTamYolu = dosyaYolu & Localization.UiStrings.BIg
            If System.IO.File.Exists(dosyaTamYolu) = True Then
                Dim sWriter As New IO.StreamWriter(dosyaTamYolu, True)
                sWriter.WriteLine(Localization.UiStrings.BiB)
                sWriter.WriteLine(Localization.UiStrings.Bib)
                sWriter.WriteLine(Localization.UiStrings.BiC)
                sWriter.WriteLine(Localization.UiStrings.Bic)
                sWriter.WriteLine(Localization.UiStrings.BiD)
                sWriter.WriteLine(Localization.UiStrings.Bid)
                sWriter.WriteLine(Localization.UiStrings.BiE)
                sWriter.WriteLine(Localization.UiStrings.Bie)
                sWriter.WriteLine(Localization.UiStrings.BiF)
                sWriter.WriteLine(Localization.UiStrings.Bif)
                sWriter.WriteLine(Localization.UiStrings.BiG)
                sWriter.WriteLine(Localization.UiStrings.Big)
                sWriter.WriteLine(Localization.UiStrings.BiH)
                sWriter.WriteLine(Localization.UiStrings.Bih)
                sWriter.WriteLine(Localization.UiStrings.BiI)
                sWriter.WriteLine(Localization.UiStrings.Bii)
                sWriter.WriteLine(Localization.UiStrings.BiJ)
                sWriter.WriteLine(Localization.UiStrings.Bij)
                sWriter.WriteLine(Localization.UiStrings.BiK)
                sWriter.WriteLine(Localization.UiStrings.Bik)
                sWriter.WriteLine(Localization.UiStrings.BiL)
                sWriter.WriteLine(Localization.UiStrings.Bil)
                sWriter.WriteLine(Localization.UiStrings.BiM)
                sWriter.WriteLine(Localization.UiStrings.Bim)
                sWriter.WriteLine(Localization.UiStrings.BiN)
                sWriter.WriteLine(Localization.UiStrings.Bin)
                sWriter.WriteLine(Localization.UiStrings.BiO)
                sWriter.WriteLine(Localization.UiStrings.Bio)
                sWriter.WriteLine(Localization.UiStrings.BiP)
                sWriter.WriteLine(Localization.UiStrings.Bip)
                sWriter.WriteLine(Localization.UiStrings.BiQ)
                sWriter.WriteLine(Localization.UiStrings.Biq)
                sWriter.WriteLine(Localization.UiStrings.BiR)
                sWriter.WriteLine(Localization.UiStrings.Bir)
                sWriter.WriteLine(Localization.UiStrings.BiS)
                sWriter.WriteLine(Localization.UiStrings.Bis)
                sWriter.WriteLine(Localization.UiStrings.BiT)
                sWriter.WriteLine(Localization.UiStrings.Bit)
                sWriter.WriteLine(Localization.UiStrings.BiU)
                sWriter.WriteLine(Localization.UiStrings.Biu)
                sWriter.WriteLine(Localization.UiStrings.BiV)
                sWriter.WriteLine(Localization.UiStrings.Biv)
                sWriter.WriteLine(Localization.UiStrings.BiW)
                sWriter.WriteLine(Localization.UiStrings.Biw)
                sWriter.WriteLine(Localization.UiStrings.BiX)
                sWriter.WriteLine(Localization.UiStrings.Bix)
                sWriter.WriteLine(Localization.UiStrings.BiY)
                sWriter.WriteLine(Localization.UiStrings.Biy)
                sWriter.Close()
            End If
            ' Runs even when the BIg file was missing, because each file is checked on its own.
            dosyaTamYolu = dosyaYolu & Localization.UiStrings.BIH
            If System.IO.File.Exists(dosyaTamYolu) = True Then
                Dim sWriter As New IO.StreamWriter(dosyaTamYolu, True)
                sWriter.WriteLine(Localization.UiStrings.BiZ)
                sWriter.WriteLine(Localization.UiStrings.Biz)
                sWriter.WriteLine(Localization.UiStrings.BJA)
                sWriter.WriteLine(Localization.UiStrings.BJa)
                sWriter.WriteLine(Localization.UiStrings.BJB)
                sWriter.WriteLine(Localization.UiStrings.BJb)
                sWriter.WriteLine(Localization.UiStrings.BJC)
                sWriter.WriteLine(Localization.UiStrings.BJc)
                sWriter.WriteLine(Localization.UiStrings.BJD)
                sWriter.WriteLine(Localization.UiStrings.BJd)
                sWriter.WriteLine(Localization.UiStrings.BJE)
                sWriter.WriteLine(Localization.UiStrings.BJe)
                sWriter.WriteLine(Localization.UiStrings.BJF)
                sWriter.WriteLine(Localization.UiStrings.BJf)
                sWriter.WriteLine(Localization.UiStrings.BJG)
                sWriter.WriteLine(Localization.UiStrings.BJg)
                sWriter.WriteLine(Localization.UiStrings.BJH)
                sWriter.WriteLine(Localization.UiStrings.BJh)
                sWriter.WriteLine(Localization.UiStrings.BJI)
                sWriter.WriteLine(Localization.UiStrings.BJi)
                sWriter.WriteLine(Localization.UiStrings.BJJ)
                sWriter.WriteLine(Localization.UiStrings.BJj)
                sWriter.WriteLine(Localization.UiStrings.BJK)
                sWriter.WriteLine(Localization.UiStrings.BJk)
                sWriter.WriteLine(Localization.UiStrings.BJL)
                sWriter.WriteLine(Localization.UiStrings.BJl)
                sWriter.WriteLine(Localization.UiStrings.BJM)
                sWriter.WriteLine(Localization.UiStrings.BJm)
                sWriter.WriteLine(Localization.UiStrings.BJN)
                sWriter.WriteLine(Localization.UiStrings.BJn)
                sWriter.WriteLine(Localization.UiStrings.BJO)
                sWriter.WriteLine(Localization.UiStrings.BJo)
                sWriter.WriteLine(Localization.UiStrings.BJP)
                sWriter.WriteLine(Localization.UiStrings.BJp)
                sWriter.WriteLine(Localization.UiStrings.BJQ)
                sWriter.WriteLine(Localization.UiStrings.BJq)
                sWriter.WriteLine(Localization.UiStrings.BJR)
                sWriter.WriteLine(Localization.UiStrings.BJr)
                sWriter.WriteLine(Localization.UiStrings.BJS)
                sWriter.WriteLine(Localization.UiStrings.BJs)
                sWriter.WriteLine(Localization.UiStrings.BJT)
                sWriter.WriteLine(Localization.UiStrings.BJt)
                sWriter.WriteLine(Localization.UiStrings.BJU)
                sWriter.WriteLine(Localization.UiStrings.BJu)
                sWriter.WriteLine(Localization.UiStrings.BJV)
                sWriter.WriteLine(Localization.UiStrings.BJv)
                sWriter.WriteLine(Localization.UiStrings.BJW)
                sWriter.WriteLine(Localization.UiStrings.BJw)
                sWriter.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds both dictionaries from scratch, so entries from an earlier call are dropped. A
    ''' repeated key makes Dictionary.Add throw, and a row with fewer than six fields throws
    ''' IndexOutOfRangeException. Neither is caught here, so a bad row stops the build partway and
    ''' leaves that dictionary partly filled.
    ''' </summary>
    Shared Sub iletkenCerCollectionAyarla()
        ComponentValues = New Dictionary(Of String, Double())
        For Each item As String In AltSectionRows
            ' The FB-to-Fe replacement runs before the split, so it applies to every field, the
            ' key included. Fields 1 to 5 are converted from String to Double as the array is
            ' built, using the current culture's number format.
            Dim element() As String = item.Replace(Localization.UiStrings.FB, Localization.UiStrings.Fe).Split(";")
            ComponentValues.Add(element(0), {element(1), element(2), element(3), element(4), element(5)})
        Next
        ' col is Shared, so every instance of the class sees the same dictionary; ComponentValues
        ' above is built the same way from AltSectionRows.
        col = New Dictionary(Of String, Double())
        For Each item As String In SectionRows
            Dim element() As String = item.Replace(Localization.UiStrings.FB, Localization.UiStrings.Fe).Split(";")
            col.Add(element(0), {element(1), element(2), element(3), element(4), element(5)})
        Next
    End Sub
End Class
End Namespace
