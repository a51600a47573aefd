' Lets the user pick a geometry file, preview the field names it carries, map each row of an
' import table to one of those names, and then import the file into the active document. A preview
' method (onizlemekml for the XML file loaded by dosyadialog, or onizlemetab and onizlememif)
' fills controlsstings with field names and sets ComboBox1.Text to a table type.
' ComboBox1_SelectedIndexChanged then points EntityExporter.ItemTable at the matching two-column
' table and builds one label and drop-down per row, restoring earlier choices from saved settings.
' The Button1 click handler writes the choices back into the table and the settings, runs the
' import with PATH1, KaynakEpsg and HedefEpgs, then refreshes the document view and closes the
' form.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports App.Symbols

Namespace Planlama
Public Class FormCBS
    ''' <summary>
    ''' Path of the file being previewed and imported, set by dosyadialog. Each preview method
    ''' returns at once when it equals Localization.UiStrings.Bx().
    ''' </summary>
    Public PATH1 As String
    ''' <summary>
    ''' Every label and drop-down made by ComboBox1_SelectedIndexChanged is kept here, so the next
    ''' rebuild can dispose them and the import click can read the drop-downs back.
    ''' </summary>
    Dim dynamicControls As New List(Of Control)
    ''' <summary>
    ''' Field names found by the latest preview method, offered as items in every generated
    ''' drop-down. It stays Nothing until a preview method has run, yet
    ''' ComboBox1_SelectedIndexChanged calls ToArray on it whenever a table is selected.
    ''' </summary>
    Dim controlsstings As List(Of String)

    ''' <summary>
    ''' Passed, together with HedefEpgs, to both EntityExporter import calls in Button3_Click_1;
    ''' nothing in this form changes either value.
    ''' </summary>
    Public KaynakEpsg As Integer
    Public HedefEpgs As Integer

    Public PreKmlFile As System.Xml.XmlDocument
    ''' <summary>
    ''' Number of Bls() nodes counted by Myreadkmlfile, used as ProgressBar1.Maximum. Only
    ''' Myreadkmlfile sets it, so after onizlemetab or onizlememif it keeps whatever value it last
    ''' had.
    ''' </summary>
    Public KmlPlacemarkAdedi As Integer


    Private Sub FormCBS_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Previews an XML document: gathers its field names through Myreadkmlfile, reads a type string
    ''' from the document, maps it to a ComboBox1 entry and makes sure the field rows are rebuilt
    ''' for it.
    ''' </summary>
    Public Sub onizlemekml(kmlFile1 As XmlDocument)
        If PATH1 = Localization.UiStrings.Bx() Then Exit Sub
        Dim tesistipi As String
        tesistipi = System.IO.Path.GetFileNameWithoutExtension(PATH1)
        Dim kmltipi As String = Localization.UiStrings.Bx()


        ' Must run before the type lookup: it fills controlsstings and KmlPlacemarkAdedi, and it
        ' throws when the document has no Bls() element, so the Else branch below can count on
        ' that element existing.
        controlsstings = Me.Myreadkmlfile(kmlFile1)
        Dim rootNode As XmlElement = kmlFile1.DocumentElement

        Dim xmlnode As XmlElement
        xmlnode = rootNode.GetElementsByTagName(Localization.UiStrings.BlS()).Item(0)

        If xmlnode IsNot Nothing Then
            ' If the first BlS() element has no attributes, kmltipi keeps its initial value, no
            ' Case below matches, and tesistipi stays the file name without extension.
            If xmlnode.Attributes.Count > 0 Then kmltipi = xmlnode.Attributes.Item(0).Value

        Else 'extended için
            xmlnode = rootNode.GetElementsByTagName(Localization.UiStrings.Bls()).Item(0)
            ' The type is the first Bls() element's text up to its first '<'; text without any '<'
            ' is taken whole.
            kmltipi = xmlnode.InnerText.Split("<")(0)
        End If

        ' The parameter is passed ByVal, so this clears only the local reference; the caller's
        ' document object is not affected.
        kmlFile1 = Nothing 'karıştırmasın dİye

        GroupBox3.Enabled = True
        GroupBox1.Visible = True
        ' Each Case turns a type string into the ComboBox1 entry whose table
        ' ComboBox1_SelectedIndexChanged loads. An unmatched type leaves tesistipi as the file
        ' name.
        Select Case kmltipi
            Case Localization.UiStrings.BlT()
                tesistipi = Localization.UiStrings.BlH()
            Case Localization.UiStrings.Blt()
                tesistipi = Localization.UiStrings.Bli()
            Case Localization.UiStrings.BlU()
                tesistipi = Localization.UiStrings.B()
            Case Localization.UiStrings.Blu()
                tesistipi = Localization.UiStrings.Blh()
            Case Localization.UiStrings.BlV()
                tesistipi = Localization.UiStrings.BlJ()
            Case Localization.UiStrings.Blv()
                tesistipi = Localization.UiStrings.BlO()
            Case Localization.UiStrings.BlW()
                tesistipi = Localization.UiStrings.Blw()
        End Select

        ' SelectedIndexChanged fires only when the index actually changes. When the same type is
        ' chosen again, the handler is called directly so the rows pick up the new controlsstings.
        Dim oncekiIndex As Integer = ComboBox1.SelectedIndex
        ComboBox1.Text = tesistipi
        If ComboBox1.SelectedIndex = oncekiIndex Then ComboBox1_SelectedIndexChanged(ComboBox1, EventArgs.Empty)
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = KmlPlacemarkAdedi

    End Sub

    ''' <summary>
    ''' Previews a file by first running an external command on it, then reading field names from a
    ''' companion file beside it and choosing the ComboBox1 entry from the file name.
    ''' </summary>
    Public Sub onizlemetab()
        If PATH1 = Localization.UiStrings.Bx() Then Exit Sub

        Try
            ' Wait is True, so the form blocks until the started process exits. Any failure to
            ' start it is shown in a message box and ends the preview before any file is read.
            Shell(Localization.UiStrings.BlX() + PATH1, AppWinStyle.MinimizedNoFocus, True)
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        ' Companion file path: PATH1's directory, then On(), then PATH1's base name, then Blx().
        ' It must exist, or ReadAllText below throws.
        Dim classFilePath As String = System.IO.Path.GetDirectoryName(PATH1) & Localization.UiStrings.[On]() & System.IO.Path.GetFileNameWithoutExtension(PATH1) & Localization.UiStrings.Blx()

        Dim encoding1 As Encoding = System.Text.Encoding.GetEncoding(1254)
        ' The file is decoded once as Windows-1254 only to look for gc(); if that string is
        ' present, the StreamReader below rereads it as UTF-8, so the whole file is read twice.
        If My.Computer.FileSystem.ReadAllText(classFilePath, System.Text.Encoding.GetEncoding(1254)).Contains(Localization.UiStrings.gc()) Then
            encoding1 = System.Text.Encoding.UTF8
        End If


        Dim ilkKayitsayisi As Integer = 0

        Using sr As TextReader = New StreamReader(classFilePath, encoding1)
            controlsstings = New List(Of String)
            Do While sr.Peek >= 0
                Dim fullLine As String = sr.ReadLine
                ' The key is the text before the first '='. Lines whose key equals BlY() are
                ' counted, and reading stops right after the second one. Example: BlY() line, two
                ' keys containing Bly(), BlY() line, more keys — only the two keys in between are
                ' collected.
                If fullLine.Split("=")(0) = Localization.UiStrings.BlY() Then
                    ilkKayitsayisi += 1
                ElseIf fullLine.Split("=")(0).Contains(Localization.UiStrings.Bly()) Then
                    ' The Bly() part is removed from the key before it is stored. A key that both
                    ' equals BlY() and contains Bly() is only counted, never stored.
                    controlsstings.Add((fullLine.Split("="))(0).Replace(Localization.UiStrings.Bly(), Localization.UiStrings.Bx()))
                End If

                If ilkKayitsayisi > 1 Then
                    Exit Do
                End If
            Loop
        End Using

        GroupBox3.Enabled = True
        GroupBox1.Visible = True

        Dim tesistipi As String = System.IO.Path.GetFileNameWithoutExtension(PATH1)

        ' These are separate Ifs, not a Select, so each test sees the current value, and an output
        ' of an earlier line is tested again by every later line. The comparisons are
        ' case-sensitive, unlike the lowercased Select in onizlememif.
        If tesistipi = Localization.UiStrings.BlZ() Then tesistipi = Localization.UiStrings.BlH()
        If tesistipi = Localization.UiStrings.Blz() Then tesistipi = Localization.UiStrings.Blh()
        If tesistipi = Localization.UiStrings.BMA() Then tesistipi = Localization.UiStrings.BlI()
        If tesistipi = Localization.UiStrings.BMa() Then tesistipi = Localization.UiStrings.B()
        If tesistipi = Localization.UiStrings.BMB() Then tesistipi = Localization.UiStrings.Bli()
        If tesistipi = Localization.UiStrings.BMb() Then tesistipi = Localization.UiStrings.Bli()
        If tesistipi = Localization.UiStrings.BMC() Then tesistipi = Localization.UiStrings.P()
        If tesistipi = Localization.UiStrings.BMc() Then tesistipi = Localization.UiStrings.BlJ()
        If tesistipi = Localization.UiStrings.BMD() Then tesistipi = Localization.UiStrings.et()
        If tesistipi = Localization.UiStrings.BMd() Then tesistipi = Localization.UiStrings.Blj()
        If tesistipi = Localization.UiStrings.BME() Then tesistipi = Localization.UiStrings.BlK()
        If tesistipi = Localization.UiStrings.BMe() Then tesistipi = Localization.UiStrings.eJ()
        If tesistipi = Localization.UiStrings.BMF() Then tesistipi = Localization.UiStrings.ej()
        If tesistipi = Localization.UiStrings.BMf() Then tesistipi = Localization.UiStrings.BlL()
        If tesistipi = Localization.UiStrings.BMG() Then tesistipi = Localization.UiStrings.Bll()
        If tesistipi = Localization.UiStrings.BMg() Then tesistipi = Localization.UiStrings.BlM()

        ' Setting Text rebuilds the field rows through ComboBox1_SelectedIndexChanged only when it
        ' changes the selected index.
        ComboBox1.Text = tesistipi ' tesistipi kontrolü
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = KmlPlacemarkAdedi

    End Sub

    ''' <summary>
    ''' Previews a line-based text file: each header line holds a count, and the first token of each
    ''' of the lines that follow becomes a field name. The ComboBox1 entry is then chosen from the
    ''' lowercased file name.
    ''' </summary>
    Public Sub onizlememif()
        If PATH1 = Localization.UiStrings.Bx() Then Exit Sub

        'bazen karakter seti utf-8 olabiliyor
        Dim encoding1 As Encoding = System.Text.Encoding.GetEncoding(1254)
        ' Same two-pass encoding choice as in onizlemetab: a Windows-1254 read to look for gc(),
        ' with UTF-8 used when it is found.
        If My.Computer.FileSystem.ReadAllText(PATH1, System.Text.Encoding.GetEncoding(1254)).Contains(Localization.UiStrings.gc()) Then
            encoding1 = System.Text.Encoding.UTF8
        End If

        Using sr As TextReader = New StreamReader(PATH1, encoding1)
            controlsstings = New List(Of String)
            Do While sr.Peek >= 0
                Dim fullLine As String = sr.ReadLine
                ' Only lines whose first character differs from Bx(), and whose lowercased text
                ' contains BMh(), are treated as headers.
                If Strings.Left(fullLine, 1) <> Localization.UiStrings.Bx() Then
                    If fullLine.ToLower.Contains(Localization.UiStrings.BMh()) Then
                        ' The second space-separated token is converted implicitly to Integer, so
                        ' a non-numeric token throws. Example: a header whose second token is 3
                        ' makes the loop read the next three lines and store the first token of
                        ' each.
                        Dim polysayisi As Integer = fullLine.Split(" ")(1) 'burada poly başlığı vardırç

                        For j As Integer = 1 To polysayisi Step 1

                            ' These reads consume the counted lines from the same reader, so the
                            ' outer loop resumes after them. If the file ends early, ReadLine
                            ' returns Nothing and Trim throws.
                            Dim fullLine2 As String = sr.ReadLine
                            controlsstings.Add(fullLine2.Trim.Split(" ")(0))
                            fullLine = fullLine2

                        Next

                    End If
                End If

            Loop
        End Using

        GroupBox3.Enabled = True
        GroupBox1.Visible = True
        Dim tesistipi As String = System.IO.Path.GetFileNameWithoutExtension(PATH1)

        ' Matching is on the lowercased file name, and several Cases accept two or three names for
        ' the same entry. An unmatched name is used as is.
        Select Case tesistipi.ToLower
            Case Localization.UiStrings.BMi()
                tesistipi = Localization.UiStrings.hI()
            Case Localization.UiStrings.BMA()
                tesistipi = Localization.UiStrings.BlI()
            Case Localization.UiStrings.Blz()
                tesistipi = Localization.UiStrings.Blh()
            Case Localization.UiStrings.BMa()
                tesistipi = Localization.UiStrings.B()
            Case Localization.UiStrings.BME()
                tesistipi = Localization.UiStrings.BlK()
            Case Localization.UiStrings.BMc()
                tesistipi = Localization.UiStrings.BlJ()
            Case Localization.UiStrings.BMf(), Localization.UiStrings.BMJ()
                tesistipi = Localization.UiStrings.BlL()
            Case Localization.UiStrings.BMC(), Localization.UiStrings.BMj()
                tesistipi = Localization.UiStrings.P()
            Case Localization.UiStrings.BlZ()
                tesistipi = Localization.UiStrings.BlH()
            Case Localization.UiStrings.BMB(), Localization.UiStrings.BMb(), Localization.UiStrings.BMK()
                tesistipi = Localization.UiStrings.Bli()
            Case Localization.UiStrings.BMD()
                tesistipi = Localization.UiStrings.et()
            Case Localization.UiStrings.BMd()
                tesistipi = Localization.UiStrings.Blj()
            Case Localization.UiStrings.BMk()
                tesistipi = Localization.UiStrings.Blk()
            Case Localization.UiStrings.BMe()
                tesistipi = Localization.UiStrings.eJ()
            Case Localization.UiStrings.BMF()
                tesistipi = Localization.UiStrings.ej()

            Case Localization.UiStrings.BMG()
                tesistipi = Localization.UiStrings.Bll()
            Case Localization.UiStrings.BMg()
                tesistipi = Localization.UiStrings.BlM()
            Case Localization.UiStrings.BML()
                tesistipi = Localization.UiStrings.Blm()
            Case Localization.UiStrings.BMl()
                tesistipi = Localization.UiStrings.BlN()
            Case Localization.UiStrings.BMM()
                tesistipi = Localization.UiStrings.Bln()
        End Select

        ComboBox1.Text = tesistipi
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = KmlPlacemarkAdedi
    End Sub

    ''' <summary>
    ''' Collects field names from the first Bls() node of a KML-style document and sets
    ''' KmlPlacemarkAdedi to the number of Bls() nodes. Names come from a polygon child, else a line
    ''' child, else a point fallback over the node's text.
    ''' </summary>
    Public Function Myreadkmlfile(kmlFile As XmlDocument) As List(Of String)
        Dim rootNode As XmlElement = kmlFile.DocumentElement
        Dim nodelist1 As XmlNodeList = rootNode.GetElementsByTagName(Localization.UiStrings.Bls())
        Dim nodelist2 As XmlNodeList = rootNode.GetElementsByTagName(Localization.UiStrings.BMm())
        Dim nodelist3 As XmlNodeList = rootNode.GetElementsByTagName(Localization.UiStrings.BMN())

        Dim islemdizin As New List(Of String)
        ' Counts every Bls() node, although only the first one is read for names.
        KmlPlacemarkAdedi = nodelist1.Count
        ' yapılan işlemler
        For i As Integer = 0 To 0 ' burada folder var mı onun kontrolü vardı mmdb yaparken.

            ' The loop runs only for i = 0. nodelist1(0) must exist and have at least one child,
            ' or this line throws.
            Dim nodename As String = nodelist1(i).ChildNodes(0).InnerText
            Dim zitnodalar As XmlNodeList = nodelist1(i).ChildNodes
            If nodelist1(i).ChildNodes.Count > 0 Then
                ' Children are checked in order. The first BMO() or BMR() child found produces the
                ' names and ends the scan with Exit For, so a later geometry child is never read.
                For z As Integer = 0 To nodelist1(i).ChildNodes.Count - 1

                    If nodelist1(i).ChildNodes(z).Name = Localization.UiStrings.BMn() Then
                        Dim isimvarmı As String = nodelist1(i).ChildNodes(z).InnerText
                    End If
                    If nodelist1(i).ChildNodes(z).Name = Localization.UiStrings.Gx() Then
                        Dim asd2sd1 As String = nodelist1(i).ChildNodes(z).InnerText
                    End If

                    'Polygon branch
                    If nodelist1(i).ChildNodes(z).Name = Localization.UiStrings.BMO() Then 'polygon arıyor burada ilk bir kere çalışacak.
                        Dim TTT As String = nodelist1(i).ChildNodes(z).InnerText
                        Dim XXX As String = nodelist1(i).ChildNodes(z).InnerText

                        Dim boyun_etlerListesi As String() = nodelist1(i).ChildNodes(z).InnerXml.Trim.Split(vbCr)
                        If islemdizin.Count <> 0 Then Exit For
                        '****** burası satır satır dönüyor
                        Dim xkoordinatça_adedi As String() = nodelist1(i).InnerText.Split(vbCr)
                        ' Two flags form a window. elboyaSıfır turns on after a line containing
                        ' BMq() and off on a line containing BMo(). Inside it, elboyaSıfır2 turns
                        ' on after a line containing BMp() and off on a line containing BMP().
                        ' Because each flag is set at the end of the step, a line containing BMp()
                        ' takes effect from the next line.
                        Dim elboyaSıfır = False
                        Dim elboyaSıfır2 = False
                        For y As Integer = 0 To xkoordinatça_adedi.Count - 1
                            If xkoordinatça_adedi(y).Contains(Localization.UiStrings.BMo()) Then elboyaSıfır = False 'burada start başladıktan sonra poly start var mı bakıyor. Point Id ile poly start arasında bakıyor. yoksa hata verebil
                            If elboyaSıfır Then

                                If xkoordinatça_adedi(y).Contains(Localization.UiStrings.BMP()) Then elboyaSıfır2 = False
                                If elboyaSıfır2 Then
                                    '!!!!!!!Koordinatları al
                                    'birinci

                                    Dim isim As String = Localization.UiStrings.Bx()
                                    ' Scans forward from the line after y, moving the outer y too,
                                    ' to the first line holding both BMp() and BMP(). That line,
                                    ' with BMP(), BMp(), BMQ() and aqG() removed, is the name. If
                                    ' no such line is found, isim keeps its initial value and is
                                    ' still added.
                                    Dim benimxxx As Integer = y
                                    For r As Integer = y To xkoordinatça_adedi.Count - 2
                                        y += 1
                                        If xkoordinatça_adedi(y).Contains(Localization.UiStrings.BMp()) And xkoordinatça_adedi(y).Contains(Localization.UiStrings.BMP()) Then

                                            isim = xkoordinatça_adedi(y).Replace(Localization.UiStrings.BMP(), Localization.UiStrings.Bx()).Replace(Localization.UiStrings.BMp(), Localization.UiStrings.Bx()).Replace(Localization.UiStrings.BMQ(), Localization.UiStrings.Bx()).Replace(Localization.UiStrings.aqG(), Localization.UiStrings.Bx())
                                            Exit For
                                        End If
                                    Next

                                    ' A second forward scan moves y past the next line holding
                                    ' both markers, so the outer loop does not treat that line as
                                    ' a new name start.
                                    Dim benimxxx2 As Integer = y
                                    For r As Integer = y To xkoordinatça_adedi.Count - 2
                                        y += 1
                                        If xkoordinatça_adedi(y).Contains(Localization.UiStrings.BMp()) And xkoordinatça_adedi(y).Contains(Localization.UiStrings.BMP()) Then

                                            xkoordinatça_adedi(y).Replace(Localization.UiStrings.BMP(), Localization.UiStrings.Bx()).Replace(Localization.UiStrings.BMp(), Localization.UiStrings.Bx()).Replace(Localization.UiStrings.BMQ(), Localization.UiStrings.Bx()).Replace(Localization.UiStrings.aqG(), Localization.UiStrings.Bx())

                                            Exit For

                                        End If


                                    Next
                                    ' OX() is removed last, after the four marker removals above.
                                    islemdizin.Add(isim.Replace(Localization.UiStrings.OX(), Localization.UiStrings.Bx()))
                                End If

                                ' Checked on the line y now points to, after the forward scans, so
                                ' the window state follows the last line consumed.
                                If xkoordinatça_adedi(y).Contains(Localization.UiStrings.BMp()) Then elboyaSıfır2 = True
                            End If
                            If xkoordinatça_adedi(y).Contains(Localization.UiStrings.BMq()) Then elboyaSıfır = True

                        Next
                        ' Only the first polygon child is read; the child loop ends here whether
                        ' or not any name was found.
                        Exit For
                    End If

                    'LineString
                    If nodelist1(i).ChildNodes(z).Name = Localization.UiStrings.BMR() Then 'polygon yoksa line arıyor burada
                        ' Line names come only from this child's XML, split at carriage returns;
                        ' only lines containing BMr() are examined.
                        Dim xkoordinatça_adedi As String() = nodelist1(i).ChildNodes(z).InnerXml.Trim.Split(vbCr)
                        For y As Integer = 0 To xkoordinatça_adedi.Count - 1

                            If xkoordinatça_adedi(y).Contains(Localization.UiStrings.BMr()) Then

                                Dim boytpoints As String()
                                ' Splitting at '<' gives one piece per tag. A piece containing
                                ' BMS() has BMS() and aqG() removed, and is used only if the rest
                                ' still contains HK().
                                boytpoints = xkoordinatça_adedi(y).Split("<")
                                For r As Integer = 0 To boytpoints.Count - 1
                                    If boytpoints(r).Contains(Localization.UiStrings.BMS()) Then
                                        Dim line1 As String
                                        line1 = boytpoints(r).Replace(Localization.UiStrings.BMS(), Localization.UiStrings.Bx())
                                        line1 = line1.Replace(Localization.UiStrings.aqG(), Localization.UiStrings.Bx())
                                        If line1.Contains(Localization.UiStrings.HK()) Then ' yukarıda sıfır belli ediliyor 
                                            ' The name is the text before the first '>'. The piece
                                            ' must contain a '>', or Split(">")(1) on the next
                                            ' line throws.
                                            Dim textdekieboy As String = line1.Split(">")(0)
                                            Dim uzakoordinar As String = line1.Split(">")(1)
                                            ' These Replace calls run in sequence, each on the
                                            ' previous result, so their order decides the final
                                            ' text; the same order is used in the point fallback
                                            ' below.
                                            textdekieboy = textdekieboy.Replace(Localization.UiStrings.BMs(), Localization.UiStrings.OI())
                                            textdekieboy = textdekieboy.Replace(Localization.UiStrings.BMT(), Localization.UiStrings.Bx())
                                            textdekieboy = textdekieboy.Replace(Localization.UiStrings.BMt(), Localization.UiStrings.Ok())
                                            textdekieboy = textdekieboy.Replace(Localization.UiStrings.BMU(), Localization.UiStrings.Om())
                                            textdekieboy = textdekieboy.Replace(Localization.UiStrings.BMu(), Localization.UiStrings.ff())
                                            textdekieboy = textdekieboy.Replace(Localization.UiStrings.BMV(), Localization.UiStrings.OJ())

                                            islemdizin.Add(textdekieboy.Replace(Localization.UiStrings.OX(), Localization.UiStrings.Bx()))
                                        End If
                                    End If
                                Next
                            End If
                        Next
                        Exit For
                    End If

                Next
            End If
        Next

        'burada point branch var mı diye kontrol yapıyor.
        If islemdizin.Count = 0 Then
            ' Runs only when neither geometry branch produced a name, and reads the first Bls()
            ' node's whole text line by line.
            Dim xkoordinatça_adedi As String() = nodelist1(0).InnerText.Split(vbCr) ' burada belli edilen yerin son değerinin bir şeyi yoksa ksımına eklenecek
            For y As Integer = 0 To xkoordinatça_adedi.Count - 1

                If xkoordinatça_adedi(y).Contains(Localization.UiStrings.BMW()) Then
                    Dim boytkordinat As String()
                    ' Takes the third '<'-separated piece, so every line containing BMW() needs at
                    ' least two '<' characters or the index throws. BMw() is replaced first, then
                    ' the same chain as for lines, then BMX() is removed.
                    boytkordinat = xkoordinatça_adedi(y).Split("<")
                    boytkordinat(2) = boytkordinat(2).Replace(Localization.UiStrings.BMw(), Localization.UiStrings.Ol())
                    boytkordinat(2) = boytkordinat(2).Replace(Localization.UiStrings.BMs(), Localization.UiStrings.OI())
                    boytkordinat(2) = boytkordinat(2).Replace(Localization.UiStrings.BMT(), Localization.UiStrings.Bx())
                    boytkordinat(2) = boytkordinat(2).Replace(Localization.UiStrings.BMt(), Localization.UiStrings.Ok())
                    boytkordinat(2) = boytkordinat(2).Replace(Localization.UiStrings.BMU(), Localization.UiStrings.Om())
                    boytkordinat(2) = boytkordinat(2).Replace(Localization.UiStrings.BMu(), Localization.UiStrings.ff())
                    boytkordinat(2) = boytkordinat(2).Replace(Localization.UiStrings.BMV(), Localization.UiStrings.OJ())
                    islemdizin.Add(boytkordinat(2).Replace(Localization.UiStrings.BMX(), Localization.UiStrings.Bx()))
                End If

            Next
        End If

        ' May be empty if no branch matched. In that case every generated drop-down is empty.
        Return islemdizin

    End Function

    Private Sub FormDosyaoku_Load(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Rebuilds the field-mapping rows for the type in ComboBox1.Text: it disposes the old rows,
    ''' selects EntityExporter.ItemTable, and adds one label and one drop-down for each table row.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Starting Y is -25 so the first row lands near the top. The combo column steps by 25 each
        ' row, giving Y = 0, 25, 50 for the first three combos.
        Dim startLbl As New Point(19, -25)
        Dim startCbo As New Point(169, -25)


        ' Old rows are disposed before the list is cleared, so their handles are released and they
        ' leave Panel1.
        For Each ctrl As Control In dynamicControls
            ctrl.Dispose()
        Next

        dynamicControls.Clear()
        GroupBox1.SuspendLayout()
        ' Reset before the Select, so a type with no Case leaves ItemTable as Nothing, builds no
        ' rows, and leaves the import click without a table.
        EntityExporter.ItemTable = Nothing
        CheckEtiketVarYok.Visible = False


        ' Cases that set CheckEtiketVarYok.Visible show the checkbox that decides
        ' EntityExporter.IsRunning during import; the others leave it hidden.
        Select Case ComboBox1.Text
            Case Localization.UiStrings.hI()
                EntityExporter.ItemTable = EntityExporter.LargeItemMap
                CheckEtiketVarYok.Visible = True
            Case Localization.UiStrings.BlK()
                EntityExporter.ItemTable = EntityExporter.ShortItemMap
                CheckEtiketVarYok.Visible = True
            Case Localization.UiStrings.BlH()
                EntityExporter.ItemTable = EntityExporter.BaseItemMap
                CheckEtiketVarYok.Visible = True
            Case Localization.UiStrings.Blh()
                EntityExporter.ItemTable = EntityExporter.CompactItemMap
                CheckEtiketVarYok.Visible = True
            Case Localization.UiStrings.B()
                EntityExporter.ItemTable = EntityExporter.LookupTableD
                CheckEtiketVarYok.Visible = True
            Case Localization.UiStrings.Bli()
                EntityExporter.ItemTable = EntityExporter.LookupTableD
                CheckEtiketVarYok.Visible = True
            Case Localization.UiStrings.P()
                EntityExporter.ItemTable = EntityExporter.LookupTableD
                CheckEtiketVarYok.Visible = True
            Case Localization.UiStrings.BlJ()
                EntityExporter.ItemTable = EntityExporter.LookupTableD
                CheckEtiketVarYok.Visible = True
            Case Localization.UiStrings.BlI()
                EntityExporter.ItemTable = EntityExporter.QuadItemMap
                CheckEtiketVarYok.Visible = True
            Case Localization.UiStrings.et()
                EntityExporter.ItemTable = EntityExporter.SingleItemMap
            Case Localization.UiStrings.Blj()
                EntityExporter.ItemTable = EntityExporter.AliasTable
                CheckEtiketVarYok.Visible = True
            Case Localization.UiStrings.Blk()
                EntityExporter.ItemTable = EntityExporter.LargestItemMap
                CheckEtiketVarYok.Visible = True
            Case Localization.UiStrings.eJ()
                EntityExporter.ItemTable = EntityExporter.ExtraPairedItemMap
            Case Localization.UiStrings.ej()
                EntityExporter.ItemTable = EntityExporter.LookupTable
            Case Localization.UiStrings.BlL()
                EntityExporter.ItemTable = EntityExporter.ColorTranslations
            Case Localization.UiStrings.Bll()
                EntityExporter.ItemTable = EntityExporter.PairedItemMap
            Case Localization.UiStrings.BlM()
                EntityExporter.ItemTable = EntityExporter.LookupTableH
            Case Localization.UiStrings.Blm()
                EntityExporter.ItemTable = EntityExporter.SecondaryItemMap
            Case Localization.UiStrings.BlN()
                EntityExporter.ItemTable = EntityExporter.MainItemMap
            Case Localization.UiStrings.Bln()
                EntityExporter.ItemTable = EntityExporter.ExtendedItemMap
            Case Localization.UiStrings.BlO()
                EntityExporter.ItemTable = EntityExporter.FiveItemMap
            Case Localization.UiStrings.eu()
                EntityExporter.ItemTable = EntityExporter.LookupTableI
            Case Localization.UiStrings.gN()
                EntityExporter.ItemTable = EntityExporter.EighteenItemMap
        End Select
        If EntityExporter.ItemTable IsNot Nothing Then
            ' ItemTable is a two-column array, so Length / 2 is its row count. For example, a
            ' 6-element table gives rows 0 to 2.
            For i As Double = 0 To EntityExporter.ItemTable.Length / 2 - 1
                Dim lbl As New Label()
                Dim cbo As New ComboBox()

                lbl.Text = EntityExporter.ItemTable(i, 0)
                ' Each label is placed one default label height plus 2 below the previous one; the
                ' height is read before Size is set to 20.
                lbl.Location = New Point(startLbl.X, startLbl.Y + lbl.Height + 2)
                lbl.Size = New Size(145, 20)
                lbl.BorderStyle = BorderStyle.Fixed3D
                lbl.FlatStyle = FlatStyle.Flat
                lbl.BackColor = Color.WhiteSmoke
                lbl.TextAlign = ContentAlignment.MiddleLeft

                cbo.Location = New Point(startCbo.X, startCbo.Y + 21 + 4)
                cbo.DropDownStyle = ComboBoxStyle.DropDownList
                cbo.Size = New Size(229, 21)
                ' controlsstings must already be filled by a preview method, or ToArray throws
                ' here.
                cbo.Items.AddRange(controlsstings.ToArray)


                ' In DropDownList style, setting Text selects an item only if one matches exactly.
                ' Otherwise SelectedIndex stays -1, and the value saved for this type and row name
                ' is tried instead.
                cbo.Text = lbl.Text
                ' The row name is kept in Tag because Button3_Click_1 matches drop-downs to table
                ' rows by Tag, not by position.
                cbo.Tag = lbl.Text


                If cbo.SelectedIndex = -1 Then cbo.Text = GetSetting(Localization.UiStrings.bv(), Localization.UiStrings.BMx() & ComboBox1.Text, lbl.Text, Localization.UiStrings.Bx())
                Panel1.Controls.Add(lbl)
                Panel1.Controls.Add(cbo)

                dynamicControls.Add(lbl)
                dynamicControls.Add(cbo)

                ' update the start location of drawing controls
                startLbl = lbl.Location
                ' The next row is placed relative to this one, so rows stack downward in table
                ' order.
                startCbo = cbo.Location
            Next

        End If
        ' Layout resumes only after all rows are added, so the rows are laid out in one pass.
        GroupBox1.ResumeLayout()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        dosyadialog()
    End Sub

    ''' <summary>
    ''' Lets the user pick one file. Only a name whose lowercased last three characters equal BMZ()
    ''' is accepted, read as XML and handed to onizlemekml.
    ''' </summary>
    Public Sub dosyadialog()

        Dim dosyaoku As New OpenFileDialog()
        dosyaoku.Title = Localization.UiStrings.BMY()
        dosyaoku.InitialDirectory = Directory.GetCurrentDirectory()
        dosyaoku.Multiselect = False
        dosyaoku.Filter = Localization.UiStrings.BMy()

        If dosyaoku.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim dizinyolu As String = System.IO.Path.GetDirectoryName(dosyaoku.FileName)
            ' Changes the process-wide current directory, so the next dialog opens there and any
            ' later relative path resolves against it.
            System.IO.Directory.SetCurrentDirectory(dizinyolu)
            ' The extension is judged by the last three characters alone, not by
            ' Path.GetExtension.
            Dim uzantı As String = Strings.Right(dosyaoku.FileName.ToLower, 3)

            If uzantı = Localization.UiStrings.BMZ() Then
                PATH1 = dosyaoku.FileName
                Label2.Text = dosyaoku.FileName


                Dim encoding1 As Encoding = System.Text.Encoding.GetEncoding(1254)
                ' Same Windows-1254 probe for gc() as in the preview methods, choosing UTF-8 when
                ' it is found.
                If My.Computer.FileSystem.ReadAllText(dosyaoku.FileName, System.Text.Encoding.GetEncoding(1254)).Contains(Localization.UiStrings.gc()) Then
                    encoding1 = System.Text.Encoding.UTF8
                End If

                Using sr As TextReader = New StreamReader(dosyaoku.FileName, encoding1)
                    Dim fullFile As String = sr.ReadToEnd
                    Dim doc1 As New XmlDocument
                    ' LoadXml raises XmlException on malformed content, and nothing in this method
                    ' catches it, so PATH1 and Label2 are already updated by then.
                    doc1.LoadXml(fullFile)
                    onizlemekml(doc1)
                End Using
                ProgressBar1.Visible = True
                ProgressBar1.Maximum = KmlPlacemarkAdedi
            End If
        End If

        dosyaoku = Nothing
    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click
        dosyadialog()
    End Sub

    ''' <summary>
    ''' Handles Button2, despite its name, and closes the form without importing.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles Button1. Copies each drop-down choice into column 1 of ItemTable and into the saved
    ''' settings, runs the import for PATH1, then refreshes the active document and closes the form.
    ''' ItemTable must not be Nothing.
    ''' </summary>
    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button1.Click

        For Each Ctrl As Control In dynamicControls
            If Ctrl.GetType = GetType(System.Windows.Forms.ComboBox) Then
                Dim s = CType(Ctrl, ComboBox).SelectedIndex
            End If

        Next
        ' Rows are matched by Tag against column 0, and the first match wins; the same
        ' application, section and key as GetSetting are used, so the choice is restored next time
        ' this type is shown.
        For Each Ctrl As Control In dynamicControls
            If Ctrl.GetType = GetType(System.Windows.Forms.ComboBox) Then
                Dim cb As ComboBox = CType(Ctrl, ComboBox)
                For i As Double = 0 To EntityExporter.ItemTable.Length / 2 - 1
                    If cb.Tag = EntityExporter.ItemTable(i, 0) Then
                        EntityExporter.ItemTable(i, 1) = cb.Text
                        SaveSetting(Localization.UiStrings.bv(), Localization.UiStrings.BMx() & ComboBox1.Text, EntityExporter.ItemTable(i, 0), EntityExporter.ItemTable(i, 1))
                        Exit For
                    End If
                Next
            End If

        Next
        classplanlama.tesistipi = ObjLib.HesaplaTipi.Haritadaki_Bir_Alanı_Yerinde_Gorsellestirme

        ' The flags set here are undone in the Finally block even if an import throws. The code
        ' after End Try then does not run, so the form stays open.
        System.Windows.Forms.Application.UseWaitCursor = True
        Try

            EntityExporter.UseAlternateFormat = True
            EntityExporter.StatusText = ComboBox1.Text
            If CheckEtiketVarYok.Checked Then
                EntityExporter.IsRunning = True
            Else
                EntityExporter.IsRunning = False
            End If

            ' Any extension other than BMz() goes to ImportPriceFile with ProgressBar1. A BMz()
            ' file is opened as a KMZ archive, and each entry whose extension equals BmA() is
            ' imported separately.
            If System.IO.Path.GetExtension(PATH1).ToLower <> Localization.UiStrings.BMz() Then
                EntityExporter.ImportPriceFile(PATH1, KaynakEpsg, HedefEpgs, ProgressBar1)
            Else
                Using fs As New FileStream(PATH1, FileMode.Open, FileAccess.Read)
                    Using file2 As SharpKml.Engine.KmzFile = SharpKml.Engine.KmzFile.Open(fs)
                        For Each strName In file2.Files
                            If System.IO.Path.GetExtension(strName).ToLower = Localization.UiStrings.BmA() Then
                                Dim xmlKmlDoc As New Xml.XmlDocument
                                ' Each entry is read fully into memory and parsed as XML before
                                ' ImportLayers is called with the entry name.
                                Dim memStream As New MemoryStream(file2.ReadFile(strName))
                                xmlKmlDoc.Load(memStream)
                                memStream.Close()
                                EntityExporter.ImportLayers(xmlKmlDoc, strName, KaynakEpsg, HedefEpgs, Nothing)
                            End If
                        Next
                    End Using
                End Using

            End If


        Finally
            ' Restores the exporter flags and cursor whether the import succeeded or not.
            EntityExporter.IsRunning = False
            System.Windows.Forms.Application.UseWaitCursor = False

            EntityExporter.StatusText = Localization.UiStrings.Bx()
            EntityExporter.UseAlternateFormat = False
        End Try
        ' Reached only after a successful import: it clears the progress bar, then compresses,
        ' zooms and redraws the active document before closing.
        ProgressBar1.Value = 0


        ProgressBar1.Visible = False

        ObjLib.DocumentHost.ActiveDoc1.Compress(False)
        ObjLib.DocumentHost.ActiveDoc1.DoScreenZoomToLayer()
        ObjLib.DocumentHost.ActiveDoc1.RedrawGIS()
        ObjLib.DocumentHost.ActiveMainform1.KomutBLOK()
        Me.Close()
    End Sub

End Class
End Namespace
