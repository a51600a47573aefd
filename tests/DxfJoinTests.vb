Imports System.IO
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' File > Import DXF and Export DXF as the main window joins them (DxfLib.DxfMain.opendxf and
''' DxfSave2007), on a small hand-made DXF file, and the rules the reader rests on.
''' </summary>
Public Class DxfJoinTests

    ''' <summary>A header, and a block whose line the reader skips (entity kinds are hidden keys).</summary>
    Private Shared ReadOnly KareDxf As String() = {
        "0", "SECTION", "2", "HEADER",
        "9", "$ACADVER", "1", "AC1021",
        "9", "$EXTMIN", "10", "0", "20", "0", "30", "0",
        "9", "$EXTMAX", "10", "10", "20", "5", "30", "0",
        "9", "$LTSCALE", "40", "2",
        "9", "$INSUNITS", "70", "6",
        "9", "$MEASUREMENT", "70", "1",
        "0", "ENDSEC",
        "0", "SECTION", "2", "BLOCKS",
        "0", "BLOCK", "2", "KARE", "70", "0", "10", "1", "20", "2", "30", "0",
        "0", "LINE", "10", "0", "20", "0", "30", "0", "11", "1", "21", "0", "31", "0",
        "0", "ENDBLK",
        "0", "ENDSEC",
        "0", "EOF"}

    ''' <summary>Writes code/value pairs as DXF lines, each group code right-aligned in three places.</summary>
    Private Shared Function DosyaYaz(ad As String, ciftler As String(), kodlama As Encoding) As String
        Dim dosya = Path.Combine(Path.GetTempPath(), ad)
        Dim satirlar = ciftler.Select(Function(s, i) If(i Mod 2 = 0, s.PadLeft(3), s))
        File.WriteAllText(dosya, String.Join(vbCrLf, satirlar) & vbCrLf, kodlama)
        Return dosya
    End Function

    ''' <summary>
    ''' Imports the file through the main window. The reader reports read errors in a message box;
    ''' one is closed and its text returned (Nothing when none came up).
    ''' </summary>
    Private Shared Function DxfAl(anaForm As TalnoDex.MainForm, dosya As String) As String
        Dim mesaj As String = Nothing
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim kutu = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                               If kutu Is Nothing Then Return
                               mesaj = CStr(kutu.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(kutu))
                               kutu.Close()
                           End Sub
        t.Start()
        anaForm.DxfAl(dosya)
        t.Stop()
        Return mesaj
    End Function

    <Fact>
    Public Sub ImportDxf_ReadsHeaderUnitsAndBlocksIntoTheActiveDocument()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim doc = anaForm.Document
        Assert.Null(DxfAl(anaForm, DosyaYaz("talnodex_kare.dxf", KareDxf, New UTF8Encoding(False))))

        Assert.Equal("AC1021", doc.HeaderVariables.AcadVer)
        Assert.Equal(New Vector(10, 5), doc.HeaderVariables.EXTMAX)
        Assert.Equal(2.0, doc.Properties.DrawingUnits_LTscale)
        Assert.Equal(DrawingUnits.Meters, doc.Properties.DrawingUnits_insertionScale)
        Assert.Equal(New Vector(1, 2, 0), doc.Blocks("KARE").Origin)
        Assert.True(doc.Layers.ContainsKey("0"))
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' Group code lines written without leading spaces (a bare "0"), as many writers do, and a
    ''' fractional line type scale with a dot, read whatever the culture.
    ''' </summary>
    <Fact>
    Public Sub ImportDxf_ReadsUnpaddedGroupCodesAndAFractionalLtScale()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim dosya = Path.Combine(Path.GetTempPath(), "talnodex_unpadded.dxf")
        File.WriteAllText(dosya, String.Join(vbCrLf, {"0", "SECTION", "2", "HEADER",
            "9", "$ACADVER", "1", "AC1021", "9", "$LTSCALE", "40", "0.5",
            "0", "ENDSEC", "0", "EOF"}) & vbCrLf)

        Assert.Null(DxfAl(anaForm, dosya))
        Assert.Equal("AC1021", anaForm.Document.HeaderVariables.AcadVer)
        Assert.Equal(0.5, anaForm.Document.Properties.DrawingUnits_LTscale)
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' The header section writes the document's line type scale (read from the DXF) as its one
    ''' value from the document, on the section's 80th line; a scale of 0 is written, and kept, as 1.
    ''' </summary>
    <Fact>
    Public Sub ExportDxf_HeaderCarriesTheDocumentsLineTypeScale()
        Dim anaForm = TalnoDex.Program.Baslat()
        DxfAl(anaForm, DosyaYaz("talnodex_kare.dxf", KareDxf, New UTF8Encoding(False)))
        Dim yazici As New DxfLib.DxfSave2007()
        Dim dosya = Path.Combine(Path.GetTempPath(), "talnodex_kare_out.dxf")

        Using w As New StreamWriter(dosya)
            yazici.DxfSaveHeader(w)
        End Using
        Assert.Equal("2", File.ReadAllLines(dosya)(79))

        Class1.globalltscale = 0
        Using w As New StreamWriter(dosya)
            yazici.DxfSaveHeader(w)
        End Using
        Assert.Equal("1", File.ReadAllLines(dosya)(79))
        Assert.Equal(1.0, Class1.globalltscale)
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' The classes section is two opening pairs, fixed sixteen-line entries and two closing lines;
    ''' its last entry closes as the earlier entry of the same shape (the same first line) does.
    ''' </summary>
    <Fact>
    Public Sub ExportDxf_LastClassEntryClosesLikeTheOtherOfItsShape()
        Dim dosya = Path.Combine(Path.GetTempPath(), "talnodex_classes_out.dxf")
        Using w As New StreamWriter(dosya)
            Call New DxfLib.DxfSave2007().dxfsaveClasses(w)
        End Using
        Dim satirlar = File.ReadAllLines(dosya)
        Dim son = satirlar.Length - 18
        Dim ayni = Enumerable.Range(0, (son - 4) \ 16).Select(Function(i) 4 + i * 16).Single(Function(i) satirlar(i) = satirlar(son))
        Assert.Equal(satirlar.Skip(ayni + 12).Take(4), satirlar.Skip(son + 12).Take(4))
    End Sub

    ''' <summary>
    ''' Code page 1254 unless the file names ANSI_1252 as its code page: then it is UTF-8 text. The
    ''' same name reads back from both.
    ''' </summary>
    <Fact>
    Public Sub ImportDxf_ReadsUtf8WhenTheFileSaysAnsi1252ElseCodePage1254()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim baslik = Function(kodSayfasi As String) New String() {"0", "SECTION", "2", "HEADER",
            "9", "$DWGCODEPAGE", "3", kodSayfasi, "9", "$LASTSAVEDBY", "1", "Şükrü Çağlayan", "0", "ENDSEC", "0", "EOF"}

        Assert.Null(DxfAl(anaForm, DosyaYaz("talnodex_utf8.dxf", baslik("ANSI_1252"), New UTF8Encoding(False))))
        Assert.Equal("Şükrü Çağlayan", anaForm.Document.HeaderVariables.LastSavedBy)
        Assert.Null(DxfAl(anaForm, DosyaYaz("talnodex_1254.dxf", baslik("ANSI_1254"), Encoding.GetEncoding(1254))))
        Assert.Equal("Şükrü Çağlayan", anaForm.Document.HeaderVariables.LastSavedBy)
        anaForm.Dispose()
    End Sub

    ''' <summary>A text DXF is not taken for binary, and the stream is back at its start for the reader.</summary>
    <Fact>
    Public Sub BinaryCheck_PassesTextDxfAndRewinds()
        Using s As New MemoryStream(Encoding.ASCII.GetBytes(String.Join(vbCrLf, KareDxf)))
            Assert.False(DxfLib.DxfMain.IsBinary(s))
            Assert.Equal(0, s.Position)
        End Using
    End Sub

    ''' <summary>
    ''' Object coordinates to world (the arbitrary axis rule): the default extrusion leaves a point as
    ''' it is, a downward one mirrors X, and an extrusion along X takes world Z as helper axis.
    ''' </summary>
    <Fact>
    Public Sub Transform_ObjectToWorldByExtrusion()
        Dim p As New Vector(2, 3, 0)
        Assert.Equal(p, DxfLib.DxfMain.Transform(p, New Vector(0, 0, 1)))
        Assert.Equal(New Vector(-2, 3, 0), DxfLib.DxfMain.Transform(p, New Vector(0, 0, -1)))
        Assert.Equal(New Vector(0, 2, 3), DxfLib.DxfMain.Transform(p, New Vector(1, 0, 0)))
    End Sub

End Class
