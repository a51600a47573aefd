Imports System.Runtime.InteropServices

Public Class ShellTests
    ''' <summary>File > Save then File > Open: the same entities come back from the native file.</summary>
    <Fact>
    Public Sub NativeFile_SavedDrawingOpensWithTheSameEntities()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim doc = anaForm.Document
        Dim sifir As Layers = doc.Layers("0")
        Dim surekli As CizgiTipi = doc.LineTypes(1)
        Dim ln As New Line(New Vector(0, 0), New Vector(10, 5), 0, Class1.GetGlID(), sifir, New AciColor(1), surekli)
        Dim cr As New Circle(0, Class1.GetGlID(), New Vector(5, 5), 3, sifir, New AciColor(3), surekli)
        Dim tx As New TextObj(New Vector(1, 2), 0, Class1.GetGlID(), sifir, New AciColor(2), surekli, LineWeight.ByLayer, doc.TextStyles("Standard"), 2.5F, "Deneme", New Vector(0, 0), False)
        Dim kare As New Block With {.Name = "KARE", .Scale = New Vector(1, 1, 1)}
        kare.AddEntity(New Line(New Vector(0, 0), New Vector(1, 0), 0, 0, sifir, New AciColor(256), surekli), New Vector(0, 0))
        doc.Blocks.Add(kare, kare.Name)
        Dim bi As New BlockInsert(New Vector(20, 20), New Vector(2, 2, 2), New Vector(0, 0, 0), "KARE", Class1.GetGlID(), sifir, New AciColor(5), surekli, LineWeight.ByLayer)
        Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_kaydet_ac.bin")
        IO.File.Delete(dosya)

        anaForm.BelgeKaydet(dosya)
        anaForm.BelgeAc(dosya)

        Dim gelen = anaForm.Document.Layers("0").CollectionEntities.Select(Function(h) GCHandle.FromIntPtr(h).Target).ToList()
        Assert.Equal(4, gelen.Count)
        Dim ln2 = gelen.OfType(Of Line).Single()
        Assert.Equal(New Vector(10, 5), ln2.EndPt)
        Dim cr2 = gelen.OfType(Of Circle).Single()
        Assert.Equal(New Vector(5, 5), cr2.Center)
        Assert.Equal(3.0, cr2.radius)
        Assert.Equal(New Vector(1, 2), gelen.OfType(Of TextObj).Single().Origin)
        Dim bi2 = gelen.OfType(Of BlockInsert).Single()
        Assert.Equal(New Vector(20, 20), bi2.Origin)
        Assert.Equal(New Vector(2, 2, 2), bi2.Scale)
        Assert.True(anaForm.Document.Blocks.ContainsKey("KARE"))
        anaForm.Dispose()
    End Sub

    ''' <summary>File > Save then File > Open with a hatch bounded by a closed polyline (built as the DXF reader builds one): the hatch comes back with its boundary and region, and the line after it too.</summary>
    <Fact>
    Public Sub NativeFile_SavedHatchOpensWithItsBoundary()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim doc = anaForm.Document
        Dim sifir As Layers = doc.Layers("0")
        ' A closed polyline path as DxfMain.ReadHatchBoundaryPaths reads it; the mean of its corners, the hatch origin, is zero.
        Dim kose = {New Vector(-5, -5), New Vector(5, -5), New Vector(5, 5), New Vector(-5, 5)}
        Dim kare As New PolyLineObj With {.Type = EntityType.PolyLine, ._Closed = True, .Points = kose.Select(Function(v) New PolylineVertex With {.Location = v}).ToArray()}
        kare.regenVertex()
        Dim seg As New SegmentlerStr With {.Obje = kare, .GroupNo = 1, .SecimID = 1, .points = New Collection}
        For i = 1 To kare.vertexler.Count - 1
            seg.points.Add(kare.vertexler(i).Location)
        Next
        Dim tarama As New Hatch(EntityType.Hatch, Class1.GetGlID(), New Vector(0, 0, 0), New PolylineVertex(0) {}, sifir, New AciColor(1), doc.LineTypes(1), "SOLID", 0, 1, LineWeight.ByLayer)
        tarama.Segments.Add(seg, seg.SecimID.ToString)
        tarama.HatchRegionBul(False)
        tarama.HatchRegionSirala()
        tarama.BBoxupdate()
        tarama.regen()
        Dim ln As New Line(New Vector(0, 0), New Vector(10, 5), 0, Class1.GetGlID(), sifir, New AciColor(1), doc.LineTypes(1))
        Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_tarama.bin")
        IO.File.Delete(dosya)

        ' The reader and writer report a failure in a message box: it is closed and its text kept.
        Dim mesajlar As New List(Of String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim kutu = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                               If kutu Is Nothing Then Return
                               mesajlar.Add(CStr(kutu.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(kutu)))
                               kutu.Close()
                           End Sub
        t.Start()
        anaForm.BelgeKaydet(dosya)
        anaForm.BelgeAc(dosya)
        t.Stop()

        Assert.Equal("", String.Join(" | ", mesajlar))

        Dim gelen = anaForm.Document.Layers("0").CollectionEntities.Select(Function(h) GCHandle.FromIntPtr(h).Target).ToList()
        Dim tarama2 = gelen.OfType(Of Hatch).Single()
        Dim kare2 = CType(tarama2.Segments.Cast(Of SegmentlerStr)().Single().Obje, PolyLineObj)
        Assert.Equal(kose, kare2.Points.Select(Function(p) p.Location).ToArray())
        Assert.Single(tarama2.Regions)
        Assert.Equal(New Vector(10, 5), gelen.OfType(Of Line).Single().EndPt)
        anaForm.Dispose()
    End Sub

    ''' <summary>A drawing saved and opened again takes layer "0" and CONTINUOUS as current: a line drawn on it lands there, and Katmanlar opens.</summary>
    <Fact>
    Public Sub NativeFile_OpenedDrawingTakesLayerZeroForNewLines()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_ac_ciz.bin")
        IO.File.Delete(dosya)
        anaForm.BelgeKaydet(dosya)
        anaForm.BelgeAc(dosya)

        Dim doc = anaForm.Document
        doc.KomutBaslat(TalnoDex.DrawingDocument.Komut.Cizgi)
        doc.NoktaTiklandi(New Vector(0, 0))
        doc.NoktaTiklandi(New Vector(10, 5))
        Dim ln = CType(GCHandle.FromIntPtr(doc.Layers("0").CollectionEntities.Single()).Target, Line)
        Assert.Equal(New Vector(10, 5), ln.EndPt)
        Assert.Equal(TalnoDex.DrawingDocument.ContinuousName, ln.MyLineType.name)
        Class1.ShowLayer()
        Assert.Equal("0", doc.layout.activeViewportDoc.Name)
        Class1.formag.Close()
        anaForm.Dispose()
    End Sub

    ''' <summary>File > Save with a dimension-form leader (five vertices): its third point stays where it was drawn.</summary>
    <Fact>
    Public Sub NativeFile_SavingLeavesALeadersPointsInPlace()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim doc = anaForm.Document
        Dim sifir As Layers = doc.Layers("0")
        Dim ld As New Leader With {.ID = Class1.GetGlID(), .Type = EntityType.Leader, .TypeAlt = LeaderTypeAlternatives.DIMVERTICAL, ._Layer = sifir, .MyLineType = doc.LineTypes(1), ._Color = New AciColor(1), .DimText = ""}
        ld.points = {New PolylineVertex With {.Location = New Vector(0, 0)}, New PolylineVertex With {.Location = New Vector(10, 20)}, New PolylineVertex With {.Location = New Vector(30, 20)}}
        ' The five vertices the dimension forms derive (DimDataUpdate needs the view's text measuring).
        ld.vertexler = New Vector(4) {}
        ld.Handle = GCHandle.ToIntPtr(GCHandle.Alloc(ld))
        sifir.CollectionEntities.Add(ld.Handle)
        Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_kilavuz.bin")
        IO.File.Delete(dosya)

        anaForm.BelgeKaydet(dosya)

        Assert.Equal(New Vector(30, 20), ld.points(2).Location)
        anaForm.Dispose()
    End Sub

    ''' <summary>A drawing saved and opened again keeps the names of its page, text style (and its font) and dimension style, so the current dimension style is found.</summary>
    <Fact>
    Public Sub NativeFile_OpenedDrawingKeepsItsPageAndStyleNames()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim yazitipi As String = anaForm.Document.TextStyles("Standard").FontName
        Dim olcuEkleri = {anaForm.Document.CurrentDimStyle.prefix, anaForm.Document.CurrentDimStyle.suffix, anaForm.Document.CurrentDimStyle.m_dimpost}
        Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_adlar.bin")
        IO.File.Delete(dosya)

        anaForm.BelgeKaydet(dosya)
        anaForm.BelgeAc(dosya)

        Dim doc = anaForm.Document
        Assert.Equal({"Model"}, doc.Sayfalar.Keys.ToArray())
        Assert.Equal({"Standard"}, doc.TextStyles.Keys.ToArray())
        Assert.Equal(yazitipi, doc.TextStyles("Standard").FontName)
        Assert.Equal({"Standard"}, doc.DimensionStyles.Keys.ToArray())
        Assert.Equal("Standard", doc.CurrentDimStyle.name)
        Assert.Equal(olcuEkleri, {doc.CurrentDimStyle.prefix, doc.CurrentDimStyle.suffix, doc.CurrentDimStyle.m_dimpost})
        Assert.Equal({"MyMLStyle"}, doc.MultiLineStyles.Keys.ToArray())
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' At the window's start size the EDS, Planlama and ENH pages are wider than the ribbon: each
    ''' scrolls, so its last items (the calculation panel, the Metraj panel, the Exit button) come
    ''' into view, above the scroll bar; also after the page was scrolled 40 px, left and shown again.
    ''' </summary>
    <Fact>
    Public Sub MainTab_WidePagesScrollToTheirLastItems()
        Dim anaForm = TalnoDex.Program.Baslat()
        anaForm.Show()
        Dim enh = EnhProfil.EnhProfil.ENHTabForm.ToolstripEnh
        Dim hesap = galneza.edsClass.tabedasformNew.ToolStripCalc
        Dim metraj = Planlama.classplanlama.PanelPlanMetraj
        Dim ogeler As New Dictionary(Of Control, Rectangle) From {
            {hesap, hesap.ClientRectangle}, {metraj, metraj.ClientRectangle}, {enh, enh.Items(enh.Items.Count - 1).Bounds}}
        For Each oge In ogeler
            Dim sayfa = anaForm.Controls("MainTab").Controls.Cast(Of TabPage)().Single(Function(p) p.Contains(oge.Key))
            Dim sekmeler = CType(sayfa.Parent, TabControl)
            sekmeler.SelectedTab = sayfa
            sayfa.AutoScrollPosition = New Point(40, 0)
            sekmeler.SelectedIndex = 0
            sekmeler.SelectedTab = sayfa
            sayfa.AutoScrollPosition = New Point(sayfa.DisplayRectangle.Width, 0)
            Application.DoEvents()
            Dim yer = sayfa.RectangleToClient(oge.Key.RectangleToScreen(oge.Value))
            Assert.True(yer.Left >= 0 AndAlso yer.Right <= sayfa.ClientSize.Width, sayfa.Text & ": " & yer.ToString())
            Assert.True(yer.Bottom <= sayfa.ClientSize.Height - SystemInformation.HorizontalScrollBarHeight, sayfa.Text & ": " & yer.ToString())
        Next
        anaForm.Dispose()
    End Sub

    ''' <summary>
    ''' The EDS and Planlama pages scrolled 40 px sideways (then left and shown again): a click on the
    ''' first panel's background (its own mouse handlers, the cursor on the screen) leaves every panel
    ''' where it is, with no error.
    ''' </summary>
    <Fact>
    Public Sub MainTab_ClickOnAScrolledPageMovesNoPanel()
        Dim anaForm = TalnoDex.Program.Baslat()
        anaForm.Show()
        For Each panel As Control In {galneza.edsClass.PanelEdsSettings, Planlama.classplanlama.PanelPlanlamaImport}
            Dim sayfa = CType(panel.Parent, TabPage)
            Dim sekmeler = CType(sayfa.Parent, TabControl)
            sekmeler.SelectedTab = sayfa
            sayfa.AutoScrollPosition = New Point(40, 0)
            ' To another page and back, as the user goes between pages.
            sekmeler.SelectedIndex = 0
            sekmeler.SelectedTab = sayfa
            Application.DoEvents()
            Dim yerler = sayfa.Controls.Cast(Of Control)().Select(Function(c) c.Left).ToList()
            Cursor.Position = panel.PointToScreen(New Point(60, panel.Height - 5))
            For Each olay In {"OnMouseDown", "OnMouseUp"}
                GetType(Control).GetMethod(olay, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(panel, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
            Next
            Assert.Equal(yerler, sayfa.Controls.Cast(Of Control)().Select(Function(c) c.Left).ToList())
        Next
        anaForm.Dispose()
    End Sub

    ''' <summary>File > Open on a file that is not a drawing: the reader's error comes back, the drawing stays in place, the file is let go (emptied, it fails the same way twice) and the drawing is saved again.</summary>
    <Fact>
    Public Sub NativeFile_FailedOpenKeepsTheDrawing()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim doc = anaForm.Document
        Dim ln As New Line(New Vector(0, 0), New Vector(10, 5), 0, Class1.GetGlID(), doc.Layers("0"), New AciColor(1), doc.LineTypes(1))
        Dim metin = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_metin.txt")
        IO.File.WriteAllText(metin, "Bu bir cizim degil." & vbCrLf)
        Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_ac_hata.bin")
        IO.File.Delete(dosya)

        Assert.Throws(Of IO.InvalidDataException)(Sub() anaForm.BelgeAc(metin))

        Assert.Same(doc, anaForm.Document)
        Assert.Same(doc, Class1.ActiveDoc1)
        IO.File.WriteAllText(metin, "")
        Dim bosHata = Assert.ThrowsAny(Of Exception)(Sub() anaForm.BelgeAc(metin))
        Assert.Equal(bosHata.Message, Assert.ThrowsAny(Of Exception)(Sub() anaForm.BelgeAc(metin)).Message)
        anaForm.BelgeKaydet(dosya)
        anaForm.BelgeAc(dosya)
        Assert.Single(anaForm.Document.Layers("0").CollectionEntities)
        anaForm.Dispose()
    End Sub
End Class
