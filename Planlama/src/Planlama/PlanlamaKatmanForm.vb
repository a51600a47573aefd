' Edits a set of project attributes kept in a plain-text companion file beside the file named by
' FileName. On load, the form fills ComboCity and Comboilce from a fixed table of
' underscore-separated entries and fills ComboKurumPozlari from a folder taken from stored
' settings. It then reads the companion file line by line and pushes each recognised key's value
' into its control. Picking a city rebuilds Comboilce. Save rewrites the companion file from the
' form's controls in a fixed order and closes the form, while cancel closes without writing.
Imports Localization
Imports System.IO
Namespace Planlama
Partial Public Class PlanlamaKatmanForm
    ''' <summary>
    ''' Must be set before the form is shown. Loading and saving both derive the companion file's
    ''' folder and base name from it, and its base name also fills ComboBoProjeKodu when that is
    ''' still at its default.
    ''' </summary>
    Public FileName As String
    ''' <summary>
    ''' Each entry is split on '_'. The first piece is shown in ComboCity and the remaining pieces
    ''' become that city's Comboilce items, so an entry A_B_C gives city A with items B and C. The
    ''' order of entries only sets the order of the lists.
    ''' </summary>
    Private KatmanAdlari As String() = {
                                                UiStrings.Bvo(), UiStrings.BvP(), UiStrings.Bvp(), UiStrings.BvQ(), UiStrings.Bvq(), UiStrings.BvR(), UiStrings.Bvr(), UiStrings.BvS(),
                                                UiStrings.Bvs(), UiStrings.BvT(), UiStrings.Bvt(), UiStrings.BvU(), UiStrings.Bvu(), UiStrings.BvV(), UiStrings.Bvv(), UiStrings.BvW(),
                                                UiStrings.Bvw(), UiStrings.BvX(), UiStrings.Bvx(), UiStrings.BvY(), UiStrings.Bvy(), UiStrings.BvZ(), UiStrings.Bvz(), UiStrings.BWA(),
                                                UiStrings.BWa(), UiStrings.BWB(), UiStrings.BWb(), UiStrings.BWC(), UiStrings.BWc(), UiStrings.BWD(), UiStrings.BWd(), UiStrings.BWE(),
                                                UiStrings.BWe(), UiStrings.BWF(), UiStrings.BWf(), UiStrings.BWG(), UiStrings.BWg(), UiStrings.BWH(), UiStrings.BWh(), UiStrings.BWI(),
                                                UiStrings.BWi(), UiStrings.BWJ(), UiStrings.BWj(), UiStrings.BWK(), UiStrings.BWk(), UiStrings.BWL(), UiStrings.BWl(), UiStrings.BWM(),
                                                UiStrings.BWm(), UiStrings.BWN(), UiStrings.BWn(), UiStrings.BWO(), UiStrings.BWo(), UiStrings.BWP(), UiStrings.BWp(), UiStrings.BWQ(),
                                                UiStrings.BWq(), UiStrings.BWR(), UiStrings.BWr(), UiStrings.BWS(), UiStrings.BWs(), UiStrings.BWT(), UiStrings.BWt(), UiStrings.BWU(),
                                                UiStrings.BWu(), UiStrings.BWV(), UiStrings.BWv(), UiStrings.BWW(), UiStrings.BWw(), UiStrings.BWX(), UiStrings.BWx(), UiStrings.BWY(),
                                                UiStrings.BWy(), UiStrings.BWZ(), UiStrings.BWz(), UiStrings.BwA(), UiStrings.Bwa(), UiStrings.BwB(), UiStrings.Bwb(), UiStrings.BwC(),
                                                UiStrings.Bwc()}

    Private Sub PlanlamaKatmanForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each ff In KatmanAdlari
            ' An entry without '_' adds its whole text. Two entries with the same first piece add
            ' that piece twice.
            Dim projeAdi = ff.Split("_"c)(0)
            ComboCity.Items.Add(projeAdi)
        Next
        ' Selecting index 0 raises SelectedIndexChanged, which fills Comboilce for the first city
        ' before any saved values are read. This runs outside the Try, so a failure here escapes
        ' the Load handler.
        ComboCity.SelectedIndex = 0

        ComboKurumPozlari.Items.Clear()
        ' The first entry is the same value that GetSetting falls back to and that the
        ' ComboBoProjeKodu check after reading compares against.
        ComboKurumPozlari.Items.Add(UiStrings.Bx())


        ' The folder is the stored setting (or its default) plus a fixed suffix. A missing folder
        ' makes GetFiles throw, and because this is outside the Try, loading stops here.
        Dim fileEntries = System.IO.Directory.GetFiles(GetSetting(UiStrings.bv(), UiStrings.bW(), UiStrings.bw(), UiStrings.Bx()) + UiStrings.BZX())
        For Each filePath In fileEntries
            ' Only paths containing the marker text are listed, by file name without extension, in
            ' the order GetFiles returns them.
            If filePath.Contains(UiStrings.BZx()) Then
                ComboKurumPozlari.Items.Add(Path.GetFileNameWithoutExtension(filePath))
            End If
        Next

        Try
            Dim fname = Path.GetDirectoryName(FileName)
            Dim onlyfilename = Path.GetFileNameWithoutExtension(FileName)
            Dim szLine As String
            ' The companion path is FileName's folder, a fixed separator text, its base name and a
            ' fixed extension. SaveButton_Click builds the same path, so the two must change
            ' together.
            Dim sa = fname + UiStrings.[On]() + onlyfilename + UiStrings.aMP()
            If File.Exists(sa) Then
                ' The reader is disposed even when a conversion below throws, so the file is not
                ' left open.
                Using objReader As New System.IO.StreamReader(sa)
                    Do While objReader.Peek() >= 0
                        szLine = objReader.ReadLine()
                        ' Lines without the marker are skipped, so blank or unrelated lines never
                        ' reach the split.
                        If szLine.Contains(UiStrings.BZY()) Then
                            ' The key is the text before the first '='. All the text after it
                            ' is used as the value, so a line with no '=' after the key throws
                            ' here.
                            Dim parts() As String = szLine.Split(New Char() {"="c}, 2)
                            ' Keys are compared exactly and case-sensitively. An unknown key is
                            ' ignored, and a repeated key leaves its last value.
                            Dim param0 As String = parts(0)
                            ' The order of the cases does not matter, but the order of lines in
                            ' the file does for ComboCity and Comboilce, because setting the city
                            ' refills Comboilce.
                            Select Case param0
                                Case UiStrings.BZy()
                                    ' When the text matches a ComboCity item it becomes the
                                    ' selection, which raises SelectedIndexChanged and refills
                                    ' Comboilce with index 0 selected. Save writes the city line
                                    ' before the Comboilce line, so the saved Comboilce value is
                                    ' applied after this refill rather than being overwritten by
                                    ' it.
                                    ComboCity.Text = parts(1)
                                Case UiStrings.BZZ()
                                    Comboilce.Text = parts(1)
                                Case UiStrings.BZz()
                                    ComboMahalle.Text = parts(1)
                                Case UiStrings.BzA()
                                    TextBoxBolgeMd.Text = parts(1)
                                Case UiStrings.Bza()
                                    TextBoxIslAdi.Text = parts(1)
                                Case UiStrings.BzB()
                                    ComboIhaleTuru.Text = parts(1)
                                Case UiStrings.Bzb()
                                    ComboSehirKirsal.Text = parts(1)
                                Case UiStrings.BzC()
                                    ComboYatirimTalep.Text = parts(1)
                                Case UiStrings.Bzc()
                                    ComboTalepSahibi.Text = parts(1)
                                Case UiStrings.BzD()
                                    ComboDBA.Text = parts(1)
                                Case UiStrings.Bzd()
                                    ' Setting Text makes the picker parse the string as a date.
                                    ' Text that does not parse throws, and the Catch ends the
                                    ' read.
                                    DateTimePickerDBA.Text = parts(1)
                                Case UiStrings.BzE()
                                    ComboYatirimYili.Text = parts(1)
                                Case UiStrings.Bze()
                                    ComboProjeGrupKodu.Text = parts(1)
                                Case UiStrings.BzF()
                                    ComboKurumPozlari.Text = parts(1)
                                Case UiStrings.Bzf()
                                    ComboBoProjeKodu.Text = parts(1)
                                Case UiStrings.BzG()
                                    TextProjeAdi.Text = parts(1)
                                Case UiStrings.Bzg()
                                    TextKesif.Text = parts(1)
                                Case UiStrings.BzH()
                                    ComboProjeDurumu.Text = parts(1)
                                Case UiStrings.Bzh()
                                    ' This reverses the replacement made when saving, so the
                                    ' description comes back as typed. The two replacements must
                                    ' use the same pair of texts.
                                    TextAciklama.Text = parts(1).Replace(UiStrings.GK(), UiStrings.bAD())
                                Case UiStrings.BzI()
                                    TextTesisAmaci.Text = parts(1)
                                Case UiStrings.Bzi()
                                    ComboProjeEtkiAlani.Text = parts(1)
                                Case UiStrings.BzJ()
                                    ComboTesisAdi.Text = parts(1)
                                Case UiStrings.Bzj()
                                    ComboCinsiKesiti.Text = parts(1)
                                Case UiStrings.BzK()
                                    TextUzunlukMiktari.Text = parts(1)
                                Case UiStrings.Bzk()
                                    ComboGerilim.Text = parts(1)
                                Case UiStrings.BzL()
                                    ComboProjeKapsami.Text = parts(1)
                                Case UiStrings.Bzl()
                                    TextUzunlukMiktar.Text = parts(1)
                                Case UiStrings.BzM()
                                    ' The string converts implicitly to Boolean, so the True and
                                    ' False written by save both work. Any other text throws, the
                                    ' Catch shows the message, and the remaining lines are not
                                    ' read.
                                    CheckProjeOnay.Checked = parts(1)
                                Case UiStrings.Bzm()
                                    CheckProjeHatali.Checked = parts(1)
                                Case UiStrings.BzN()
                                    CheckProjeAltyapi.Checked = parts(1)
                                Case UiStrings.Bzn()
                                    CheckProjeAlternatif.Checked = parts(1)
                                Case UiStrings.BzO()
                                    CheckProjeAydinlatma.Checked = parts(1)
                                Case UiStrings.Bzo()
                                    CheckGerilimDonusunihtiyaci.Checked = parts(1)
                                Case UiStrings.BzP()
                                    CheckGuzergahBelirli.Checked = parts(1)
                                Case UiStrings.Bzp()
                                    CheckGuzergahKurumGorusu.Checked = parts(1)
                                Case UiStrings.BzQ()
                                    CheckGuzergahGorusAlindimi.Checked = parts(1)
                                Case UiStrings.Bzq()
                                    CheckEkonomikOmur.Checked = parts(1)
                                Case UiStrings.BzR()
                                    CheckTesisYaklasimMesafesi.Checked = parts(1)
                                Case UiStrings.Bzr()
                                    CheckTesisFiziki.Checked = parts(1)
                                Case UiStrings.BzS()
                                    CheckTesisKesinti.Checked = parts(1)
                                Case UiStrings.Bzs()
                                    CheckTesisKesintiAzaltma.Checked = parts(1)
                                Case UiStrings.BzT()
                                    CheckTesisKapasite.Checked = parts(1)
                                Case UiStrings.Bzt()
                                    CheckTesisGerilim.Checked = parts(1)
                                Case UiStrings.BzU()
                                    CheckTesisKacak.Checked = parts(1)
                                Case UiStrings.Bzu()
                                    CheckTesisZorluk.Checked = parts(1)
                                Case UiStrings.BzV()
                                    CheckTrafoihtiyac.Checked = parts(1)
                                Case UiStrings.Bzv()
                                    CheckTrafoYeri.Checked = parts(1)
                                Case UiStrings.BzW()
                                    CheckTrafoTadilat.Checked = parts(1)
                                Case UiStrings.Bzw()
                                    CheckTalepYerelYonetim.Checked = parts(1)
                                Case UiStrings.BzX()
                                    CheckTalepKorrdineli.Checked = parts(1)
                                Case UiStrings.Bzx()
                                    CheckTalepResmiKurum.Checked = parts(1)
                                Case UiStrings.BzY()
                                    CheckTalepYatirimZorunlu.Checked = parts(1)
                                Case UiStrings.Bzy()
                                    CheckTalepMevzuatZorunlu.Checked = parts(1)
                                Case UiStrings.BzZ()
                                    CheckTalepSikayet.Checked = parts(1)
                                Case UiStrings.Bzz()
                                    CheckKamulastirmaGerekli.Checked = parts(1)
                                Case UiStrings.bAA()
                                    CheckKamulastirmaTamam.Checked = parts(1)
                                Case UiStrings.bAa()
                                    CheckKamulastirmaOrman.Checked = parts(1)
                                Case UiStrings.bAB()
                                    CheckKamulastirmaizin.Checked = parts(1)
                                Case UiStrings.bAb()
                                    ComboPuanCanMal.Text = parts(1)
                                Case UiStrings.bAC()
                                    ComboPuanTedarik.Text = parts(1)
                                Case UiStrings.bAc()
                                    ComboPuanGenel.Text = parts(1)
                            End Select
                        End If
                    Loop
                End Using
            End If

            ' A project code still at the default after reading falls back to FileName's base
            ' name, so a FileName ending in Proje12.dat gives Proje12.
            If ComboBoProjeKodu.Text = UiStrings.Bx() Then
                ComboBoProjeKodu.Text = onlyfilename
            End If
        Catch ex As Exception
            ' Read and conversion errors are only reported. Controls set before the failure keep
            ' their new values.
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Also runs during load, whenever ComboCity's selection changes, including when a saved city
    ''' is applied.
    ''' </summary>
    Private Sub OnProjeAdiSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboCity.SelectedIndexChanged
        Cursor = Cursors.WaitCursor
        Comboilce.Items.Clear()
        ' Every entry is scanned, not just the first match. Entries whose first piece matches the
        ' city text case-insensitively (via ToUpper) all contribute their remaining pieces, in
        ' table order.
        For i = 0 To KatmanAdlari.Count - 1
            Dim splitted = KatmanAdlari(i).Split("_"c)
            If splitted(0).ToUpper = ComboCity.Text.ToUpper Then
                For k = 1 To splitted.Count - 1
                    Comboilce.Items.Add(splitted(k))
                Next
            End If
        Next
        ' Throws if nothing was added, for example when the city's entry has no '_'.
        Comboilce.SelectedIndex = 0
        Cursor = Cursors.Default
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim fname = Path.GetDirectoryName(FileName)
        Dim onlyfilename = Path.GetFileNameWithoutExtension(FileName)
        ' The same path as in load, so a save is read back by the next load of the same FileName.
        Dim dataFileName = fname + UiStrings.[On]() + onlyfilename + UiStrings.aMP()

        ' The file is opened with CreateNew, which fails on an existing file, so the old file is
        ' removed first. A failure after this point leaves the old data gone.
        If File.Exists(dataFileName) Then
            File.Delete(dataFileName)
        End If

        Try
            ' Each line is a key prefix followed by the control's value. For load to recognise a
            ' line, its prefix must yield the marker text and a key plus '=' that load matches.
            ' Booleans are appended as True or False, the form load converts back.
            Using sw As New StreamWriter(File.Open(dataFileName, FileMode.CreateNew))
                ' City is written before Comboilce so that, on load, Comboilce is refilled for the
                ' city before its own saved value is applied.
                sw.WriteLine(UiStrings.bAd() & ComboCity.Text)
                sw.WriteLine(UiStrings.bAE() & Comboilce.Text)
                sw.WriteLine(UiStrings.bAe() & ComboMahalle.Text)
                sw.WriteLine(UiStrings.bAF() & TextBoxBolgeMd.Text)
                sw.WriteLine(UiStrings.bAf() & TextBoxIslAdi.Text)
                sw.WriteLine(UiStrings.bAG() & ComboIhaleTuru.Text)
                sw.WriteLine(UiStrings.bAg() & ComboSehirKirsal.Text)
                sw.WriteLine(UiStrings.bAH() & ComboYatirimTalep.Text)
                sw.WriteLine(UiStrings.bAh() & ComboTalepSahibi.Text)
                sw.WriteLine(UiStrings.bAI() & ComboDBA.Text)
                sw.WriteLine(UiStrings.bAi() & DateTimePickerDBA.Text)
                sw.WriteLine(UiStrings.bAJ() & ComboYatirimYili.Text)
                sw.WriteLine(UiStrings.bAj() & ComboKurumPozlari.Text)
                sw.WriteLine(UiStrings.bAK() & ComboProjeGrupKodu.Text)
                sw.WriteLine(UiStrings.bAk() & ComboBoProjeKodu.Text)
                sw.WriteLine(UiStrings.bAL() & TextProjeAdi.Text)
                sw.WriteLine(UiStrings.bAl() & TextKesif.Text)
                sw.WriteLine(UiStrings.bAM() & ComboProjeDurumu.Text)
                ' The substitution here is undone by load, so both sides must use the same pair of
                ' texts for the description to round-trip.
                sw.WriteLine(UiStrings.bAm() & TextAciklama.Text.Replace(UiStrings.bAD(), UiStrings.GK()))
                sw.WriteLine(UiStrings.bAN() & TextTesisAmaci.Text)
                sw.WriteLine(UiStrings.bAn() & ComboProjeEtkiAlani.Text)
                sw.WriteLine(UiStrings.bAO() & ComboTesisAdi.Text)
                sw.WriteLine(UiStrings.bAo() & ComboCinsiKesiti.Text)
                sw.WriteLine(UiStrings.bAP() & TextUzunlukMiktari.Text)
                sw.WriteLine(UiStrings.bAp() & ComboGerilim.Text)
                sw.WriteLine(UiStrings.bAQ() & ComboProjeKapsami.Text)
                sw.WriteLine(UiStrings.bAq() & TextUzunlukMiktar.Text)
                sw.WriteLine(UiStrings.bAR() & CheckProjeOnay.Checked)
                sw.WriteLine(UiStrings.bAr() & CheckProjeHatali.Checked)
                sw.WriteLine(UiStrings.bAS() & CheckProjeAltyapi.Checked)
                sw.WriteLine(UiStrings.bAs() & CheckProjeAlternatif.Checked)
                sw.WriteLine(UiStrings.bAT() & CheckProjeAydinlatma.Checked)
                sw.WriteLine(UiStrings.bAt() & CheckGerilimDonusunihtiyaci.Checked)
                sw.WriteLine(UiStrings.bAU() & CheckGuzergahBelirli.Checked)
                sw.WriteLine(UiStrings.bAu() & CheckGuzergahKurumGorusu.Checked)
                sw.WriteLine(UiStrings.bAV() & CheckGuzergahGorusAlindimi.Checked)
                sw.WriteLine(UiStrings.bAv() & CheckEkonomikOmur.Checked)
                sw.WriteLine(UiStrings.bAW() & CheckTesisYaklasimMesafesi.Checked)
                sw.WriteLine(UiStrings.bAw() & CheckTesisFiziki.Checked)
                sw.WriteLine(UiStrings.bAX() & CheckTesisKesinti.Checked)
                sw.WriteLine(UiStrings.bAx() & CheckTesisKesintiAzaltma.Checked)
                sw.WriteLine(UiStrings.bAY() & CheckTesisKapasite.Checked)
                sw.WriteLine(UiStrings.bAy() & CheckTesisGerilim.Checked)
                sw.WriteLine(UiStrings.bAZ() & CheckTesisKacak.Checked)
                sw.WriteLine(UiStrings.bAz() & CheckTesisZorluk.Checked)
                sw.WriteLine(UiStrings.baA() & CheckTrafoihtiyac.Checked)
                sw.WriteLine(UiStrings.baa() & CheckTrafoYeri.Checked)
                sw.WriteLine(UiStrings.baB() & CheckTrafoTadilat.Checked)
                sw.WriteLine(UiStrings.bab() & CheckTalepYerelYonetim.Checked)
                sw.WriteLine(UiStrings.baC() & CheckTalepKorrdineli.Checked)
                sw.WriteLine(UiStrings.bac() & CheckTalepResmiKurum.Checked)
                sw.WriteLine(UiStrings.baD() & CheckTalepYatirimZorunlu.Checked)
                sw.WriteLine(UiStrings.bad() & CheckTalepMevzuatZorunlu.Checked)
                sw.WriteLine(UiStrings.baE() & CheckTalepSikayet.Checked)
                sw.WriteLine(UiStrings.bae() & CheckKamulastirmaGerekli.Checked)
                sw.WriteLine(UiStrings.baF() & CheckKamulastirmaTamam.Checked)
                sw.WriteLine(UiStrings.baf() & CheckKamulastirmaOrman.Checked)
                sw.WriteLine(UiStrings.baG() & CheckKamulastirmaizin.Checked)
                sw.WriteLine(UiStrings.bag() & ComboPuanCanMal.Text)
                sw.WriteLine(UiStrings.baH() & ComboPuanTedarik.Text)
                sw.WriteLine(UiStrings.bah() & ComboPuanGenel.Text)
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' The form closes whether or not the write succeeded. After an error the user only sees
        ' the message.
        Close()
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Closes without touching the companion file, so edits made in the form are discarded.
        Close()
    End Sub
End Class
End Namespace
