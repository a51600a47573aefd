Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports TalnoDex

''' <summary>ObjLib's dialogs opened from the main window's ribbon, and the rules their main actions rest on.</summary>
Public Class DialogsJoinTests

    ''' <summary>
    ''' Public and NonPublic together let reflection reach the Friend fields and properties the
    ''' designers declare and the protected On... methods of controls. IgnoreCase lets a name such
    ''' as "Listview1" match whatever casing the designer used. Instance is included and Static is
    ''' not, so shared members are not found through these flags.
    ''' </summary>
    Private Const Gizli As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase

    ''' <summary>A control or field of a form (the designers declare them Friend).</summary>
    Private Shared Function Kontrol(ByVal nesne As Object, ByVal ad As String) As Object
        ' A property is tried first because Visual Basic turns a WithEvents field into a property
        ' of that name, and the control is read through it.
        Dim pi = nesne.GetType().GetProperty(ad, Gizli)
        If pi IsNot Nothing Then Return pi.GetValue(nesne)
        ' Plain fields are the fallback. When neither a property nor a field has the name,
        ' GetField returns Nothing and the call on it throws, so the test fails at the lookup.
        Return nesne.GetType().GetField(ad, Gizli).GetValue(nesne)
    End Function

    ''' <summary>
    ''' Clicks a named item whether it sits on a tool strip or is a plain button.
    ''' </summary>
    Private Shared Sub Tikla(ByVal nesne As Object, ByVal ad As String)
        Dim c = Kontrol(nesne, ad)
        ' PerformClick runs the Click handlers before it returns, so the handler's work is done
        ' when Tikla returns. A control of any other type makes CType throw InvalidCastException.
        If TypeOf c Is ToolStripItem Then CType(c, ToolStripItem).PerformClick() Else CType(c, Button).PerformClick()
    End Sub

    ''' <summary>Clicks a ribbon button; a modal dialog it opens is handed to the action, then closed.</summary>
    Private Shared Sub DugmeyeBas(ByVal ana As MainForm, ByVal dugme As String, Optional ByVal dialogda As Action(Of Form) = Nothing)
        ' Snapshot of the forms already open, so the timer below can tell the dialog this click
        ' opens from the main form and from any dialog that was already up.
        Dim onceki = Application.OpenForms.Cast(Of Form)().ToList()
        ' A Windows Forms timer ticks on the UI thread. The modal dialog's ShowDialog runs its own
        ' message loop, so the ticks still arrive while the PerformClick below is blocked inside
        ' it.
        Dim zamanlayici As New Timer With {.Interval = 100}
        AddHandler zamanlayici.Tick, Sub()
                                         ' The first form that is modal, visible and new since the
                                         ' snapshot. A dialog that has not appeared yet gives
                                         ' Nothing.
                                         Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not onceki.Contains(f))
                                         ' Nothing to do yet; the next tick, 100 ms later, looks
                                         ' again.
                                         If dlg Is Nothing Then Return
                                         ' Stopped before the action runs, so the action, which
                                         ' clicks and may open more dialogs that pump messages,
                                         ' cannot be entered a second time.
                                         zamanlayici.Stop()
                                         If dialogda IsNot Nothing Then dialogda(dlg)
                                         ' Closed here only when the action left the dialog open,
                                         ' so ShowDialog returns and the click below can finish.
                                         If dlg.Visible Then dlg.Close()
                                     End Sub
        ' Without an action the timer never starts. The calls here without one open a form that
        ' stays open and is reached afterwards through Class1, or open none. A modal dialog opened
        ' with no action would keep the click waiting.
        If dialogda IsNot Nothing Then zamanlayici.Start()
        ' Returns only after any modal dialog the button opened is closed, so the asserts after a
        ' call see what the dialog wrote.
        CType(Kontrol(ana, dugme), ToolStripItem).PerformClick()
        ' Disposing also stops the timer, so a dialog opened later in the test is not touched by
        ' this one.
        zamanlayici.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a test line from (x1, y1) to (x2, y2) on layer "0", with colour index renk and the
    ''' document's first line type. Tests that list entities through Nesneler count these lines too:
    ''' the array test counts the original among its six starts.
    ''' </summary>
    Private Shared Function Cizgi(ByVal doc As DrawingDocument, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, Optional ByVal renk As Short = 1) As Line
        Dim ln As New Line(New Vector(x1, y1), New Vector(x2, y2), 0, Class1.GetGlID(), doc.Layers("0"), New AciColor(renk), doc.LineTypes(1))
        ' regen and BBoxupdate both run before the line is handed back. The print test reads
        ' doc.GetMinMax straight after Cizgi with no further call.
        ln.regen()
        ln.BBoxupdate()
        Return ln
    End Function

    ''' <summary>The line type reader turns "." into "," before parsing, as on the Turkish systems the program is written for.</summary>
    Private Shared ReadOnly TurkceKultur As New Globalization.CultureInfo("tr-TR")

    ''' <summary>
    ''' Each entry of ObjIDs is the IntPtr of a GCHandle, and FromIntPtr(...).Target gives the
    ''' entity back, in ObjIDs order. A target that is not an Entity makes the CType throw.
    ''' </summary>
    Private Shared Function Nesneler(ByVal doc As DrawingDocument) As List(Of Entity)
        Return doc.ObjIDs.Select(Function(h) CType(GCHandle.FromIntPtr(h).Target, Entity)).ToList()
    End Function

    ''' <summary>
    ''' Adds layer "Kat1", opens the layer dialog, makes the layer's row current, then presses the
    ''' show button on it. The layer must end up current and hidden.
    ''' </summary>
    <Fact>
    Public Sub LayerDialog_MakesTheChosenLayerCurrentAndHidesIt()
        ' A fresh main form and document for this test, disposed at the end.
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' Added under its own name as key, and the test finds its row by that name.
        doc.Layers.Add("Kat1", New Layers("Kat1", New AciColor(1), False, False, True, doc.LineTypes(1), LineWeight.Default1))
        ' The layer dialog stays open after the click, so it is taken from Class1.formag rather
        ' than handed to an action.
        DugmeyeBas(ana, "KatmanlarButton")
        Dim lf = Class1.formag
        Dim liste As ListView = Kontrol(lf, "Listview1")
        ' First throws when no row reads "Kat1", so the dialog must list the layer added above.
        liste.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "Kat1").Selected = True
        ' Current is pressed before show, and both act on the one selected row.
        Tikla(lf, "ToolStripButtonCurrent")
        Tikla(lf, "ToolStripShow")
        Assert.Equal("Kat1", doc.CurrentLayer.Name)
        Assert.False(doc.Layers("Kat1").IsVisible)
        ' The dialog is closed before the main form is disposed.
        lf.Close()
        ana.Dispose()
    End Sub

    ''' <summary>Delete pressed in the rename box edits the name: no delete prompt opens, and the layer stays even where one is answered yes.</summary>
    <Fact>
    Public Sub LayerDialog_DeleteInTheRenameBoxKeepsTheLayer()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' Layer "Kat1" is added and selected as in the previous test, so a Delete that reached the
        ' delete command would act on it.
        doc.Layers.Add("Kat1", New Layers("Kat1", New AciColor(1), False, False, True, doc.LineTypes(1), LineWeight.Default1))
        DugmeyeBas(ana, "KatmanlarButton")
        Dim lf = Class1.formag
        Dim liste As ListView = Kontrol(lf, "Listview1")
        liste.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "Kat1").Selected = True
        ' Set by the timer whenever it finds a modal form, which is how a delete prompt would show
        ' up.
        Dim soruldu As Boolean = False
        ' Answers Yes to every modal form. If a prompt does open, the test does not hang and the
        ' layer would be deleted, so both asserts below catch it.
        Dim evet As New Timer With {.Interval = 100}
        AddHandler evet.Tick, Sub()
                                  For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToArray()
                                      soruldu = True
                                      f.DialogResult = DialogResult.Yes
                                  Next
                              End Sub
        evet.Start()
        ' OnKeyDown is protected, so it is invoked through reflection; it raises the text box's
        ' KeyDown handlers as if Delete were pressed there. A modal prompt would run its own
        ' message loop and let the timer tick during this call. Without one, no tick comes before
        ' the timer is disposed.
        GetType(Control).GetMethod("OnKeyDown", Gizli).Invoke(Kontrol(lf, "TextOverlay"), {New KeyEventArgs(Keys.Delete)})
        evet.Dispose()
        Assert.False(soruldu)
        Assert.True(doc.Layers.ContainsKey("Kat1"))
        lf.Close()
        ana.Dispose()
    End Sub

    ''' <summary>Text that is not a row number, dropped on the layer order list, moves no layer and raises no error.</summary>
    <Fact>
    Public Sub LayerOrder_DroppedTextMovesNoLayer()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        doc.Layers.Add("Kat1", New Layers("Kat1", New AciColor(1), False, False, True, doc.LineTypes(1), LineWeight.Default1))
        ' The layer order form is created and shown directly, not opened from the ribbon.
        Dim lo As New LayerOrder
        lo.Show()
        Dim liste As ListBox = Kontrol(lo, "ListBox1")
        ' The dropped text "Kat1" is a layer name, not a row number.
        Dim veri As New DataObject(DataFormats.Text, "Kat1")
        ' The protected OnDragDrop is invoked through reflection, with Move allowed and requested
        ' at (0, 0), as if the text were dropped on the list.
        GetType(Control).GetMethod("OnDragDrop", Gizli).Invoke(liste, {New DragEventArgs(veri, 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move)})
        ' The list keeps layer "0" first and "Kat1" second, the order it was shown in.
        Assert.Equal({"0", "Kat1"}, liste.Items.Cast(Of String)().ToArray())
        lo.Dispose()
        ana.Dispose()
    End Sub

    ''' <summary>
    ''' Loads the first type of the line type table through the dialog's add-from-file window and
    ''' keeps it with OK.
    ''' </summary>
    <Fact>
    Public Sub LineTypeDialog_AddsTheTypesLoadedFromTheTable()
        ' The thread's culture is saved here and put back before the form is disposed.
        Dim kultur = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = TurkceKultur
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' The action gets the line type dialog, and add-from-file then opens a second modal window
        ' from inside it.
        DugmeyeBas(ana, "CizgiTipleriButton", Sub(lt)
                                                   ' A second timer is needed because ButtonAddFromFile
                                                   ' below blocks in that window's ShowDialog. This
                                                   ' timer finds the window by its type,
                                                   ' LineTypeFromFile, rather than by a snapshot.
                                                   Dim yukle As New Timer With {.Interval = 100}
                                                   AddHandler yukle.Tick, Sub()
                                                                              Dim lff = Application.OpenForms.OfType(Of LineTypeFromFile)().FirstOrDefault()
                                                                              If lff Is Nothing Then Return
                                                                              yukle.Stop()
                                                                              ' Selects the table's first row before OK.
                                                                              CType(Kontrol(lff, "ListView1"), ListView).Items(0).Selected = True
                                                                              Tikla(lff, "ButtonOK")
                                                                          End Sub
                                                   yukle.Start()
                                                   ' Returns after the inner OK closes the file window.
                                                   Tikla(lt, "ButtonAddFromFile")
                                                   ' OK on the line type dialog writes the chosen types
                                                   ' into the document.
                                                   Tikla(lt, "ButtonOK")
                                               End Sub)
        ' After CONTINUOUS, which a new document holds, only the one type picked from the table is
        ' added, and it is expected to be DASHED.
        Assert.Equal({"CONTINUOUS", "DASHED"}, doc.LineTypes.Keys.ToArray())
        ' The table's pattern 12.7 and -6.35 is read as decimals under the Turkish culture. As in
        ' .lin patterns, the positive length is a dash and the negative one a gap.
        Assert.Equal({12.7, -6.35}, doc.LineTypes("DASHED").segments.Cast(Of CizgiTipiSegType)().Select(Function(s) s.length).ToArray())
        Threading.Thread.CurrentThread.CurrentCulture = kultur
        ana.Dispose()
    End Sub

    ''' <summary>The .lin reader: a "*name,description" line and its "A," pattern line make a type; other lines and a file of another extension give nothing.</summary>
    <Fact>
    Public Sub LineTypeFile_ReadsHeaderAndPatternPairs()
        Dim kultur = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = TurkceKultur
        Dim ana = Program.Baslat()
        ' A temp file path; WriteAllText replaces whatever an earlier run left there.
        Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_tipler.lin")
        ' The lines are a ";" comment line, a complete pair, a header with no pattern line under
        ' it, and a header with its pattern. The asserts expect only KESIK, so NOKTA drops out
        ' along with the unpaired YARIM.
        IO.File.WriteAllText(dosya, ";yorum" & vbCrLf & "*KESIK,Kesik __ __" & vbCrLf & "A,5,-2.5" & vbCrLf & "*YARIM,pattern line missing" & vbCrLf & "*NOKTA,Noktalı" & vbCrLf & "A,0,-1" & vbCrLf)
        Dim okuyucu As New LineTypeFromFile
        ' The result is keyed by type name, as tipler("KESIK") below reads it.
        Dim tipler = okuyucu.OpenLineTypes(dosya)
        Assert.Equal({"KESIK"}, tipler.Cast(Of CizgiTipi)().Select(Function(t) t.name).ToArray())
        Dim kesik As CizgiTipi = tipler("KESIK")
        Assert.Equal("Kesik __ __", kesik.description)
        ' 7.5 is the 5 of the dash plus the 2.5 of the gap, compared to 9 decimal places.
        Assert.Equal(7.5, kesik.Lenght, 9)
        Assert.Equal(10000, kesik.id)
        ' The same content under a .txt extension, copied with overwrite so that reruns do not
        ' fail.
        Dim baska = IO.Path.ChangeExtension(dosya, ".txt")
        IO.File.Copy(dosya, baska, True)
        ' Closes every modal form on each tick, so a message box the reader shows for the wrong
        ' extension cannot keep the call below waiting.
        Dim kutu As New Timer With {.Interval = 100}
        AddHandler kutu.Tick, Sub()
                                  For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToArray()
                                      f.Close()
                                  Next
                              End Sub
        kutu.Start()
        ' Nothing comes back for the .txt file, whatever its lines hold.
        Assert.Null(okuyucu.OpenLineTypes(baska))
        kutu.Dispose()
        Threading.Thread.CurrentThread.CurrentCulture = kultur
        ana.Dispose()
    End Sub

    ''' <summary>
    ''' The line type dialog: a used type deleted, then a dashed type's description edited and the type
    ''' renamed in place; OK keeps its dashes and its place and raises no error.
    ''' </summary>
    <Fact>
    Public Sub LineTypeDialog_EditsRenamesAndDeletesTypes()
        Dim kultur = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = TurkceKultur
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' Five types with empty segment collections, added after the document's CONTINUOUS in this
        ' order. The final key order shows which ones moved or went.
        For Each ad In {"A", "B", "SILINECEK", "KESIK", "SON"}
            doc.LineTypes.Add(New CizgiTipi With {.name = ad, .segments = New Collection}, ad)
        Next
        ' KESIK gets a dash of 5 and a gap of 2.5, which must survive the rename.
        doc.LineTypes("KESIK").segments.Add(New CizgiTipiSegType With {.type = 1, .length = 5})
        doc.LineTypes("KESIK").segments.Add(New CizgiTipiSegType With {.type = 1, .length = -2.5})
        ' A line drawn with SILINECEK makes it a type in use.
        Cizgi(doc, 0, 0, 10, 0).MyLineType = doc.LineTypes("SILINECEK")
        ' Receives an exception from the OK click, which would otherwise be thrown through
        ' PerformClick and out of the dialog's action.
        Dim hata As Exception = Nothing
        DugmeyeBas(ana, "CizgiTipleriButton", Sub(lt)
                                                   Dim liste As ListBox = Kontrol(lt, "ListBox1")
                                                   ' SelectedItem matches by item, so the list holds
                                                   ' the type names as strings.
                                                   liste.SelectedItem = "SILINECEK"
                                                   ' The delete comes first, before the edits below
                                                   ' change the list.
                                                   Tikla(lt, "ButtonDelete")
                                                   liste.SelectedItem = "KESIK"
                                                   CType(Kontrol(lt, "TextBox2"), TextBox).Text = "Kesik"
                                                   Dim ad As TextBox = Kontrol(lt, "TextBox1")
                                                   ' A key is raised on the name box before its text is
                                                   ' replaced, in the order a keystroke and its text
                                                   ' change come when typed.
                                                   GetType(Control).GetMethod("OnKeyDown", Gizli).Invoke(ad, {New KeyEventArgs(Keys.U)})
                                                   ad.Text = "UZUN"
                                                   ' ButtonNew comes after the name change. The
                                                   ' expected keys show KESIK renamed to UZUN in its
                                                   ' own place, not a new type added at the end.
                                                   Tikla(lt, "ButtonNew")
                                                   Try
                                                       Tikla(lt, "ButtonOK")
                                                   Catch ex As Exception
                                                       hata = ex
                                                   End Try
                                               End Sub)
        Assert.Null(hata)
        ' SILINECEK is gone though a line used it, and UZUN sits where KESIK was, between B and
        ' SON.
        Assert.Equal({"CONTINUOUS", "A", "B", "UZUN", "SON"}, doc.LineTypes.Keys.ToArray())
        ' UZUN keeps KESIK's dash and gap.
        Assert.Equal({5.0, -2.5}, doc.LineTypes("UZUN").segments.Cast(Of CizgiTipiSegType)().Select(Function(s) s.length).ToArray())
        Threading.Thread.CurrentThread.CurrentCulture = kultur
        ana.Dispose()
    End Sub

    ''' <summary>A pattern's lengths read alike under a culture with a decimal point, also beside a shape, and a pattern that ends with its shape keeps its dashes.</summary>
    <Fact>
    Public Sub LineTypePattern_ReadsDecimalPointsAndAClosingShape()
        Dim kultur = Threading.Thread.CurrentThread.CurrentCulture
        ' en-US writes decimals with a point, the other case from the Turkish culture the file
        ' reader runs under in the tests above.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Dim ana = Program.Baslat()
        Dim segler As New Collection
        ' Parses a pattern string straight into segler through the shared method, with no dialog,
        ' and each comma-separated number becomes one segment.
        LineTypeForm.CizgiTipiStringSegmentEkle("12.7,-6.35", 1, segler)
        Assert.Equal({12.7, -6.35}, segler.Cast(Of CizgiTipiSegType)().Select(Function(s) s.length).ToArray())
        segler = New Collection
        LineTypeForm.CizgiTipiStringSegmentEkle("5,-2.5,[""X"",Standard]", 1, segler)
        ' The bracketed shape after the two lengths adds a third segment of length 0, and the 5
        ' and -2.5 before it are kept.
        Assert.Equal({5.0, -2.5, 0.0}, segler.Cast(Of CizgiTipiSegType)().Select(Function(s) s.length).ToArray())
        Threading.Thread.CurrentThread.CurrentCulture = kultur
        ana.Dispose()
    End Sub

    ''' <summary>A .lin file that another program holds open for reading is read all the same.</summary>
    <Fact>
    Public Sub LineTypeFile_ReadsAFileOpenElsewhere()
        Dim kultur = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = TurkceKultur
        Dim ana = Program.Baslat()
        Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_acik.lin")
        ' One header and its pattern line, so a successful read gives exactly KESIK.
        IO.File.WriteAllText(dosya, "*KESIK,Kesik __ __" & vbCrLf & "A,5,-2.5" & vbCrLf)
        ' Another holder keeps the file open with read access and shares reading only. The
        ' reader's own open then succeeds only if it asks for read access alone and shares
        ' reading.
        Dim baskasi As New IO.FileStream(dosya, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
        Dim tipler = New LineTypeFromFile().OpenLineTypes(dosya)
        ' Released after the read, so the temp file is free for the next run.
        baskasi.Dispose()
        Assert.Equal({"KESIK"}, tipler.Cast(Of CizgiTipi)().Select(Function(t) t.name).ToArray())
        Threading.Thread.CurrentThread.CurrentCulture = kultur
        ana.Dispose()
    End Sub

    <Fact>
    Public Sub LineWeightDialog_SetsTheCurrentAndDefaultWeight()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        DugmeyeBas(ana, "CizgiKalinligiButton", Sub(lw)
                                                     Dim lv As ListView = Kontrol(lw, "ListView1")
                                                     ' The existing selection is cleared so that row 12
                                                     ' is the only selected row.
                                                     lv.SelectedItems.Clear()
                                                     lv.Items(12).Selected = True
                                                     ' The asserts tie list row 12 to the current weight
                                                     ' and combo index 10 to the default weight.
                                                     CType(Kontrol(lw, "ComboBox1"), ComboBox).SelectedIndex = 10
                                                     Tikla(lw, "ButtonApply")
                                                 End Sub)
        Assert.Equal(LineWeight.W35, doc.CurrentLineWeight)
        Assert.Equal(40, doc.DefaultLineWeight)
        ana.Dispose()
    End Sub

    <Fact>
    Public Sub StyleDialogs_WriteDimensionMultilineAndPointStyles()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        DugmeyeBas(ana, "OlcuStiliButton", Sub(d)
                                                ' New adds a dimension style after Standard,
                                                ' expected to be named DimStyle2, which set-current
                                                ' then makes current before OK.
                                                Tikla(d, "ButtonNew")
                                                Tikla(d, "ButtonSetCurrent")
                                                Tikla(d, "ButtonOK")
                                            End Sub)
        Assert.Equal({"Standard", "DimStyle2"}, doc.DimensionStyles.Keys.ToArray())
        Assert.Equal("DimStyle2", doc.CurrentDimStyle.name)
        DugmeyeBas(ana, "CokluCizgiStiliButton", Sub(d)
                                                      ' With the first style selected, checking CheckBox1
                                                      ' sets Caps_Line_Start on the default multiline
                                                      ' style.
                                                      CType(Kontrol(d, "ListBox1"), ListBox).SelectedIndex = 0
                                                      CType(Kontrol(d, "CheckBox1"), CheckBox).Checked = True
                                                      Tikla(d, "ButtonOK")
                                                  End Sub)
        Assert.True(doc.MultiLineStyles(DrawingDocument.VarsayilanCokluCizgi).Caps_Line_Start)
        ' The point style form stays open after the click and is read from Class1.PointStylesForm.
        DugmeyeBas(ana, "NoktaStiliButton")
        Dim ps = Class1.PointStylesForm
        ' SelectedPointIdx is a field, not a control, so it is set through reflection without
        ' clicking a picture.
        ps.GetType().GetField("SelectedPointIdx", Gizli).SetValue(ps, 4)
        ' (2.5).ToString() writes the number with the thread's decimal separator, so it parses
        ' back under whatever culture the test runs in.
        CType(Kontrol(ps, "TextBoxPointSize"), TextBox).Text = (2.5).ToString()
        CType(Kontrol(ps, "RadioButtonAbsolute"), RadioButton).Checked = True
        ' Button1 applies the style and the size to the document.
        Tikla(ps, "Button1")
        Assert.Equal(3, doc.NoktaTipi)
        Assert.Equal(2.5, doc.NoktaBoyut)
        ana.Dispose()
    End Sub

    ''' <summary>The point style dialog's OK with its size box emptied changes neither the style nor the size, and raises no error.</summary>
    <Fact>
    Public Sub PointStyleDialog_EmptySizeBoxChangesNothing()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' Both values go in one Double array, so a single Assert.Equal compares them before and
        ' after.
        Dim once = {CDbl(doc.NoktaTipi), doc.PtCurSize}
        DugmeyeBas(ana, "NoktaStiliButton")
        Dim ps = Class1.PointStylesForm
        ps.GetType().GetField("SelectedPointIdx", Gizli).SetValue(ps, 4)
        CType(Kontrol(ps, "TextBoxPointSize"), TextBox).Text = ""
        Tikla(ps, "Button1")
        Assert.Equal(once, {CDbl(doc.NoktaTipi), doc.PtCurSize})
        ' The point style form is closed at the end.
        ps.Close()
    End Sub

    ''' <summary>
    ''' The multiline dialog opens on the document's current style (not on MyMLStyle, whose caps it would
    ''' write onto it) and sets an element's line type, keeping the other styles.
    ''' </summary>
    <Fact>
    Public Sub MultilineDialog_EditsTheCurrentStyleAndKeepsTheOthers()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' DASHED is added so that ComboBox3 can offer it below.
        doc.CizgiTipleri.Add(New CizgiTipi With {.name = "DASHED", .LineTypeScale = 1, .id = 2}, "DASHED")
        ' The default style's caps are turned on and the entry is written back under its key, so
        ' the change holds whether the entry is a copy or the same object. ml1 must not pick the
        ' caps up.
        Dim varsayilan = doc.MultiLineStyles(DrawingDocument.VarsayilanCokluCizgi)
        varsayilan.Caps_Line_Start = True
        doc.MultiLineStyles(DrawingDocument.VarsayilanCokluCizgi) = varsayilan
        ' ml1 has two elements at offsets 1 and -1, both with colour 256 and the first line type.
        Dim ml As New MultilineStructure With {.Name = "ml1", .Scale = 1, .id = 2}
        ml.Elements = {New MultiLineElement With {.offset = 1, .Color = New AciColor(256), .LineType = doc.LineTypes(1)},
                       New MultiLineElement With {.offset = -1, .Color = New AciColor(256), .LineType = doc.LineTypes(1)}}
        doc.MultiLineStyles.Add(ml, ml.Name)
        ' MLStyle names ml1 as the current style, which the dialog is expected to open on.
        doc.MLStyle = ml.Name
        Dim hata As Exception = Nothing
        ' Exceptions that escape a handler run by a dialog's message loop, rather than being
        ' thrown straight through a click, are routed by Windows Forms to
        ' Application.ThreadException, and this handler keeps them for the assert. The Try below
        ' catches those thrown straight through.
        Dim yakala As Threading.ThreadExceptionEventHandler = Sub(s, e) hata = e.Exception
        AddHandler Application.ThreadException, yakala
        DugmeyeBas(ana, "CokluCizgiStiliButton", Sub(d)
                                                      Try
                                                          Dim liste As ListView = Kontrol(d, "ListView1")
                                                          ' Row 1 of the element list is ml1's second element,
                                                          ' the one at offset -1.
                                                          liste.Items(1).Selected = True
                                                          CType(Kontrol(d, "ComboBox3"), ComboBox).SelectedItem = "DASHED"
                                                          Tikla(d, "ButtonOK")
                                                      Catch ex As Exception
                                                          hata = ex
                                                      End Try
                                                  End Sub)
        ' Removed before the asserts, so the handler does not outlive this test.
        RemoveHandler Application.ThreadException, yakala
        Assert.Null(hata)
        ' No style was added or lost.
        Assert.Equal({DrawingDocument.VarsayilanCokluCizgi, "ml1"}, doc.MultiLineStyles.Keys.ToArray())
        ' ml1 keeps its caps off though the default style has them on.
        Assert.False(doc.MultiLineStyles("ml1").Caps_Line_Start)
        ' Elements(1) is the second element of the array, the row selected above.
        Assert.Equal("DASHED", doc.MultiLineStyles("ml1").Elements(1).LineType.name)
        ana.Dispose()
    End Sub

    <Fact>
    Public Sub BlockDialogs_DefineConvertInsertAndCountInserts()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' Two lines that meet at (0, 0), both selected so that the block dialog takes them.
        doc.SelectedObjects.Add(Cizgi(doc, 0, 0, 10, 0))
        doc.SelectedObjects.Add(Cizgi(doc, 0, 0, 0, 10))
        DugmeyeBas(ana, "BlokTanimlaButton", Sub(d)
                                                  CType(Kontrol(d, "ComboBlockName"), ComboBox).Text = "BLK1"
                                                  ' Convert replaces the selected lines with an insert
                                                  ' of the new block.
                                                  CType(Kontrol(d, "RadioButtonConvertBlock"), RadioButton).Checked = True
                                                  Tikla(d, "ButtonOK")
                                              End Sub)
        ' Both lines are in BLK1.
        Assert.Equal(2, doc.Blocks("BLK1").Objects.Count)
        ' The drawing then holds exactly one entity, the insert, where the two lines were.
        Assert.Equal({GetType(BlockInsert)}, Nesneler(doc).Select(Function(e) e.GetType()).ToArray())
        ' The insert form stays open after the click and is read from Class1.InsertForm.
        DugmeyeBas(ana, "BlokEkleButton")
        Dim bif = Class1.InsertForm
        ' With the on-screen option off, the position comes from the boxes instead of a click.
        CType(Kontrol(bif, "CheckBoxInsertScreen"), CheckBox).Checked = False
        CType(Kontrol(bif, "TextBoxInsertX"), TextBox).Text = "30"
        CType(Kontrol(bif, "TextBoxRotationAngle"), TextBox).Text = "45"
        ' The block is chosen by setting the label the form shows it in.
        CType(Kontrol(bif, "LabelSelectedBlock"), Label).Text = "BLK1"
        Tikla(bif, "ButtonOK")
        ' isignored counts BLK1's inserts: the converted one plus the one just placed makes 2.
        Assert.Equal(2, doc.isignored("BLK1"))
        ' The new insert stands at X 30 and is turned 45 about Z.
        Assert.Contains(Nesneler(doc).OfType(Of BlockInsert)(), Function(b) b.Origin.X = 30 AndAlso b.Angle.Z = 45)
        ana.Dispose()
    End Sub

    ''' <summary>The insert dialog's OK with its X scale box emptied inserts nothing, and the click raises no error.</summary>
    <Fact>
    Public Sub BlockInsertDialog_EmptyScaleBoxInsertsNothing()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' BOS has no entities.
        doc.Blocks.Add(New Block With {.Name = "BOS", .Scale = New Vector(1, 1, 1)}, "BOS")
        DugmeyeBas(ana, "BlokEkleButton")
        Dim bif = Class1.InsertForm
        CType(Kontrol(bif, "CheckBoxInsertScreen"), CheckBox).Checked = False
        ' The X scale box is emptied while every other box keeps the form's value.
        CType(Kontrol(bif, "TextBoxScaleX"), TextBox).Text = ""
        CType(Kontrol(bif, "LabelSelectedBlock"), Label).Text = "BOS"
        Tikla(bif, "ButtonOK")
        Assert.Empty(Nesneler(doc).OfType(Of BlockInsert)())
        ana.Dispose()
    End Sub

    ''' <summary>A click on a symbol of the symbol palette with its scale box emptied inserts nothing, and raises no error.</summary>
    <Fact>
    Public Sub SymbolPalette_EmptyScaleBoxInsertsNothing()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        doc.Blocks.Add(New Block With {.Name = "BOS", .Scale = New Vector(1, 1, 1)}, "BOS")
        DugmeyeBas(ana, "SembollerButton")
        Dim sf = Class1.SembollerForm
        Dim liste As ListView = Kontrol(sf, "ListView1")
        ' The palette's list gets a row for BOS by hand, so the click below has a symbol to hit.
        liste.Items.Add("BOS")
        CType(Kontrol(sf, "SembolScaleText"), TextBox).Text = ""
        ' A point 2 px inside the row's bounds, so the list's hit test finds the row.
        Dim yer = liste.Items(0).Bounds.Location + New Size(2, 2)
        ' OnMouseDown is protected and inherited from Control; it is invoked with the left button,
        ' 1 click, at that point.
        liste.GetType().GetMethod("OnMouseDown", Gizli).Invoke(liste, {New MouseEventArgs(MouseButtons.Left, 1, yer.X, yer.Y, 0)})
        Assert.Empty(Nesneler(doc).OfType(Of BlockInsert)())
        ana.Dispose()
    End Sub

    <Fact>
    Public Sub HatchTab_SetsTheDocumentsHatchAndCloses()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        DugmeyeBas(ana, "TaramaButton")
        Dim hf = Class1.hatcform
        ' Pattern, angle and scale go in as text through the tool strip combos.
        CType(Kontrol(hf, "ToolHatchHatchPattern"), ToolStripComboBox).Text = "ANSI31"
        CType(Kontrol(hf, "ToolHatchHatchAngle"), ToolStripComboBox).Text = "45"
        CType(Kontrol(hf, "ToolHatchHatchScale"), ToolStripComboBox).Text = "2"
        ' Pick stores the three boxes in the document.
        Tikla(hf, "ToolHatchButtonPick")
        ' Compared as text. CStr of 45 and of 2 has no decimal separator, so the result does not
        ' depend on culture.
        Assert.Equal({"ANSI31", "45", "2"}, {doc.PatternName, CStr(doc.HatchAngle), CStr(doc.HatchScale)})
        ' Close removes the hatch tab page from the main window's tabs.
        Tikla(hf, "ToolStripButtonClose")
        Assert.DoesNotContain(CType(Kontrol(ana, "MainTab"), TabControl).TabPages.Cast(Of TabPage)(), Function(p) p.Name = "TabHatch")
        ana.Dispose()
    End Sub

    ''' <summary>The hatch tab's boxes: pick with the angle box emptied keeps the angle; "0,5" typed on a Turkish system is half; Enter in the scale box stores the scale.</summary>
    <Fact>
    Public Sub HatchTab_ReadsTheAngleAndScaleBoxes()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        DugmeyeBas(ana, "TaramaButton")
        Dim hf = Class1.hatcform
        ' olcek is the scale box, used three times below.
        Dim olcek = CType(Kontrol(hf, "ToolHatchHatchScale"), ToolStripComboBox)
        ' A known angle is set first, so the test can check that an empty angle box leaves it
        ' alone.
        doc.HatchAngle = 30
        CType(Kontrol(hf, "ToolHatchHatchAngle"), ToolStripComboBox).Text = ""
        olcek.Text = "2"
        Tikla(hf, "ToolHatchButtonPick")
        Assert.Equal(30.0, doc.HatchAngle)
        ' The shared flag is raised only around the one text change below and lowered in Finally,
        ' so a failing assert cannot leave it raised.
        HatchTabForm._islemyap = True
        Try
            ' Under tr-TR the comma is the decimal separator, so "0,5" is expected to read as 0.5.
            KulturIle("tr-TR", Sub() olcek.Text = "0,5")
            Assert.Equal(0.5, doc.HatchScale)
        Finally
            HatchTabForm._islemyap = False
        End Try
        ' With the flag lowered again, the scale is stored through the Enter key handler below.
        olcek.Text = "3"
        ' The KeyDown handler is private on the form and is invoked directly, with the scale box
        ' as sender and Enter as the key.
        hf.GetType().GetMethod("ToolHatchHatchScale_KeyDown", Gizli).Invoke(hf, {olcek, New KeyEventArgs(Keys.Enter)})
        Assert.Equal(3.0, doc.HatchScale)
        Tikla(hf, "ToolStripButtonClose")
        ana.Dispose()
    End Sub

    ''' <summary>The image dialog's OK with a coordinate box that holds no number stores nothing, and the click raises no error.</summary>
    <Fact>
    Public Sub ImageDialog_OkWithANonNumericCoordinateStoresNothing()
        Dim ana = Program.Baslat()
        ' An image is registered so that the dialog has one to place.
        ana.Document.Images.addImage(New InstalledImageStructure With {.imageName = "a.png", .image = New Bitmap(4, 4)}, "a.png")
        DugmeyeBas(ana, "ResimButton")
        Dim imf = Class1.ImageForm
        ' The origin before OK, kept to compare after it.
        Dim eski = Class1.ImageOrigin
        CType(Kontrol(imf, "TextBoxX"), TextBox).Text = "12"
        ' X holds a number; Y does not.
        CType(Kontrol(imf, "TextBoxY"), TextBox).Text = "abc"
        Tikla(imf, "ButtonOK")
        ' The stored origin is unchanged.
        Assert.Equal(eski, Class1.ImageOrigin)
        imf.Close()
        ana.Dispose()
    End Sub

    ''' <summary>The hatch table: each "*name" opens a pattern whose lines are "angle,x,y,dx,dy[,dashes]".</summary>
    <Fact>
    Public Sub HatchTable_ReadsPatternsWithTheirLineFamilies()
        ' Loads the hatch table into the shared Class1.HatchPatternsCollection; no main form is
        ' started for this test.
        Class1.OpenHatchTypes()
        Dim ad = Class1.HatchPatternsCollection.Cast(Of HatcDefinitionStructure)().Select(Function(h) h.PatternName).ToArray()
        ' The patterns come in table order, SOLID first.
        Assert.Equal({"SOLID", "ANSI31", "ANSI37", "DASH"}, ad)
        Dim ansi37 As HatcDefinitionStructure = Class1.HatchPatternsCollection("ANSI37")
        ' ANSI37 has two line families, at 45 and 135 degrees.
        Assert.Equal({45.0, 135.0}, ansi37.PatternItems.Cast(Of HatcDefinitionDetailStructure)().Select(Function(i) i.angle).ToArray())
        Dim tire As HatcDefinitionDetailStructure = CType(Class1.HatchPatternsCollection("DASH"), HatcDefinitionStructure).PatternItems(1)
        ' The family's dy and its dash pattern: a 0.0625 dash and a 0.0625 gap.
        Assert.Equal(0.125, tire.dy)
        Assert.Equal({0.0625, -0.0625}, tire.dashes)
    End Sub

    <Fact>
    Public Sub ArrayTab_CopiesTheSelectionInRowsAndColumns()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' One selected line, from (0, 0) to (5, 0).
        doc.SelectedObjects.Add(Cizgi(doc, 0, 0, 5, 0))
        DugmeyeBas(ana, "DiziButton")
        Dim af = Class1.Arrayform
        ' 2 rows and 3 columns, with 20 between rows and 15 between columns.
        CType(Kontrol(af, "ArrayToolStripTextBoxRow"), ToolStripTextBox).Text = "2"
        CType(Kontrol(af, "ArrayToolStripTextBoxColumn"), ToolStripTextBox).Text = "3"
        CType(Kontrol(af, "ArrayToolStripTextBoxRowOffset"), ToolStripTextBox).Text = "20"
        CType(Kontrol(af, "ArrayToolStripTextBoxColumnOffset"), ToolStripTextBox).Text = "15"
        ' Create copies the selection into the grid of places.
        Tikla(af, "ArrayToolStripButtonCreate")
        ' The start points of all lines, sorted by X then Y so that the order of ObjIDs does not
        ' matter.
        Dim baslar = Nesneler(doc).OfType(Of Line)().Select(Function(l) (l.StartPt.X, l.StartPt.Y)).OrderBy(Function(p) p).ToArray()
        ' 2 × 3 = 6 starts, the original included. The rows step X by 20 (0, 20) and the columns
        ' step Y by 15 (0, 15, 30).
        Assert.Equal({(0.0, 0.0), (0.0, 15.0), (0.0, 30.0), (20.0, 0.0), (20.0, 15.0), (20.0, 30.0)}, baslar)
        ana.Dispose()
    End Sub

    ''' <summary>Fillet and chamfer: the lines keep their far ends; the joint is tangent at radius/tan(half angle) or cut at the two lengths.</summary>
    <Fact>
    Public Sub FilletAndChamfer_JoinTwoPickedLines()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' Shared settings read by KoseIsle: fillet radius 10, chamfer lengths 4 and 6, each with
        ' its mode.
        Class1.FilletRadius = 10 : Class1.FilletMode = 0 : Class1.ChamferLenght1 = 4 : Class1.ChamferLenght2 = 6 : Class1.ChamferMode = 1
        ' a and b do not touch. Extended, they meet at a right angle at (25, 0).
        Dim a = Cizgi(doc, 0, 0, 20, 0), b = Cizgi(doc, 25, 5, 25, 30)
        doc.SelectedObjects.Add(a) : doc.SelectedObjects.Add(b)
        ' False asks for a fillet, and True coming back means the two lines were joined.
        Assert.True(doc.KoseIsle(False))
        ' For 90° the tangent points lie 10 / tan 45° = 10 from the corner, so a now ends at (15,
        ' 0) and b starts at (25, 10). Rounding to 9 places hides floating-point noise.
        Assert.Equal({15.0, 0.0, 25.0, 10.0}, {a.EndPt.X, a.EndPt.Y, b.StartPt.X, b.StartPt.Y}.Select(Function(v) Math.Round(v, 9)).ToArray())
        Dim yay = Nesneler(doc).OfType(Of Arc)().Single()
        ' The arc's centre is 10 from both lines, at (15, 10), and its radius is 10.
        Assert.Equal({15.0, 10.0, 10.0}, {yay.Center.X, yay.Center.Y, yay._Radius}.Select(Function(v) Math.Round(v, 9)).ToArray())
        ' c and d also meet only when extended, at (30, 50).
        Dim c = Cizgi(doc, 0, 50, 20, 50), d = Cizgi(doc, 30, 60, 30, 80)
        doc.SelectedObjects.Add(c) : doc.SelectedObjects.Add(d)
        ' True asks for a chamfer.
        Assert.True(doc.KoseIsle(True))
        ' c keeps its end at (20, 50).
        Assert.Equal({20.0, 50.0}, {c.EndPt.X, c.EndPt.Y})
        ' The chamfer line is the one line that is none of a, b, c or d.
        Dim pah = Nesneler(doc).OfType(Of Line)().Single(Function(l) l IsNot a AndAlso l IsNot b AndAlso l IsNot c AndAlso l IsNot d)
        ' It runs from 4 back along c from the corner, (26, 50), to 6 up d, (30, 56).
        Assert.Equal({26.0, 50.0, 30.0, 56.0}, {pah.StartPt.X, pah.StartPt.Y, pah.EndPt.X, pah.EndPt.Y}.Select(Function(v) Math.Round(v, 9)).ToArray())
        ' Two parallel lines never meet, so there is no corner to join.
        doc.SelectedObjects.Add(Cizgi(doc, 0, 100, 10, 100)) : doc.SelectedObjects.Add(Cizgi(doc, 0, 110, 10, 110))
        ' KoseIsle returns False for them.
        Assert.False(doc.KoseIsle(False))
        ana.Dispose()
    End Sub

    ''' <summary>Purge takes out only what nothing uses: an empty layer (never "0"), a line type no entity draws with, a block nothing inserts.</summary>
    <Fact>
    Public Sub Purge_RemovesOnlyUnusedLayersLineTypesAndBlocks()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' Bos stays empty; Dolu gets a line and an insert.
        For Each ad In {"Bos", "Dolu"}
            doc.Layers.Add(ad, New Layers(ad, New AciColor(2), False, False, True, doc.LineTypes(1), LineWeight.Default1))
        Next
        ' Drawn on Dolu and given KULLANILAN below, so both the layer and the line type count as
        ' used.
        Dim ln As New Line(New Vector(0, 0), New Vector(1, 1), 0, Class1.GetGlID(), doc.Layers("Dolu"), New AciColor(1), doc.LineTypes(1))
        ' No entity draws with KESIK.
        doc.LineTypes.Add(New CizgiTipi With {.name = "KESIK", .id = 5, .segments = New Collection}, "KESIK")
        Dim kullanilan As New CizgiTipi With {.name = "KULLANILAN", .id = 6, .segments = New Collection}
        doc.LineTypes.Add(kullanilan, "KULLANILAN")
        ln.MyLineType = kullanilan
        ' BOSBLOK is never inserted.
        doc.Blocks.Add(New Block With {.Name = "BOSBLOK", .Scale = New Vector(1, 1, 1)}, "BOSBLOK")
        Dim kare As New Block With {.Name = "KARE", .Scale = New Vector(1, 1, 1)}
        ' KARE holds one line.
        kare.AddEntity(New Line(New Vector(0, 0), New Vector(1, 0), 0, 0, doc.Layers("0"), New AciColor(256), doc.LineTypes(1)), New Vector(0, 0))
        doc.Blocks.Add(kare, "KARE")
        ' An insert of KARE on Dolu keeps the block in use.
        Dim bi As New BlockInsert(New Vector(5, 5), New Vector(1, 1, 1), New Vector(0, 0, 0), "KARE", Class1.GetGlID(), doc.Layers("Dolu"), New AciColor(5), doc.LineTypes(1), LineWeight.ByLayer)
        bi.regen()
        ' Bos is made current. Purge still removes it and makes "0" current, as the last assert
        ' expects.
        doc.CurrentLayer = doc.Layers("Bos")
        ' Only layers, line types and blocks are purged.
        Temizle(ana, "CheckPurgeLayer", "CheckPurgeLinetype", "CheckPurgeBlock")
        ' "0" stays though nothing is on it.
        Assert.Equal({"0", "Dolu"}, doc.Layers.Keys.ToArray())
        Assert.Equal({"CONTINUOUS", "KULLANILAN"}, doc.LineTypes.Keys.ToArray())
        Assert.Equal({"KARE"}, doc.Blocks.Keys.ToArray())
        Assert.Equal("0", doc.CurrentLayer.Name)
        ana.Dispose()
    End Sub

    ''' <summary>Select similar adds the entities on the selection's layers that match it in every property the settings name.</summary>
    <Fact>
    Public Sub SelectSimilar_AddsEntitiesOfTheSameColour()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' Two colour-1 lines and one colour-5 line.
        Dim kirmizi1 = Cizgi(doc, 0, 0, 10, 0, 1), kirmizi2 = Cizgi(doc, 0, 5, 10, 5, 1), mavi = Cizgi(doc, 0, 9, 10, 9, 5)
        ' Only the first colour-1 line is selected.
        doc.SelectedObjects.Add(kirmizi1)
        ' The settings match on colour and ignore layer.
        DugmeyeBas(ana, "BenzerAyarButton", Sub(s)
                                                 CType(Kontrol(s, "CheckColor"), CheckBox).Checked = True
                                                 CType(Kontrol(s, "CheckLayer"), CheckBox).Checked = False
                                                 Tikla(s, "ButtonOK")
                                             End Sub)
        ' This button runs the selection with no dialog to answer.
        DugmeyeBas(ana, "BenzerSecButton")
        ' The other colour-1 line is added; the colour-5 line is not.
        Assert.True(kirmizi2.Selected)
        Assert.False(mavi.Selected)
        ana.Dispose()
    End Sub

    <Fact>
    Public Sub SnapGridAndOptions_WriteTheirSettings()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        DugmeyeBas(ana, "KenetIzgaraButton")
        Dim sg = Class1.SnapGridSettingForm
        ' Per the assert below, TextBox1 holds the snap X spacing and TextBox5 the grid Y spacing.
        ' The number is written with the thread's separator.
        CType(Kontrol(sg, "TextBox1"), TextBox).Text = (2.5).ToString()
        CType(Kontrol(sg, "TextBox5"), TextBox).Text = "20"
        CType(Kontrol(sg, "CheckBoxShowGrid"), CheckBox).Checked = True
        CType(Kontrol(sg, "CheckNearest"), CheckBox).Checked = True
        Tikla(sg, "ButtonOK")
        Assert.Equal({2.5, 20.0}, {doc.SnapGap.X, doc.GridGap.Y})
        Assert.True(doc.GridVisible AndAlso doc.Snaps.Nearest)
        ' The options dialog sets the arc display resolution to 72 segments.
        DugmeyeBas(ana, "SeceneklerButton", Sub(fo)
                                                 CType(Kontrol(fo, "TextArcCreaseSeg"), TextBox).Text = "72"
                                                 Tikla(fo, "ButtonOK")
                                                 ' Closing runs a document method named by a hidden string, so the dialog stays open.
                                                 fo.Dispose()
                                             End Sub)
        ' The value is read from the shared global settings, not from the document.
        Assert.Equal(72, CType(Class1.GlobalSettingsCollection(1), GlobalSettingsStructure).Window_DisplayResArcSegment)
        ana.Dispose()
    End Sub

    ''' <summary>
    ''' The snap and grid dialog with its increment angle emptied: OK writes no grid spacing, and an
    ''' additional angle prompt left empty adds none; neither raises an error.
    ''' </summary>
    <Fact>
    Public Sub SnapGridDialog_EmptyAnglesChangeNothing()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' The grid spacing before the dialog, kept to show that OK wrote none.
        Dim izgara = doc.GridGap.Y
        DugmeyeBas(ana, "KenetIzgaraButton")
        Dim sg = Class1.SnapGridSettingForm
        ' A new grid spacing is typed, which OK must not write since the angle box is emptied.
        CType(Kontrol(sg, "TextBox5"), TextBox).Text = "20"
        CType(Kontrol(sg, "ComboIncreamentAngles"), ComboBox).Text = ""
        ' Closes every modal form on each tick. A message box from OK and the angle prompt from
        ' ButtonNew are closed unanswered, which leaves the prompt empty.
        Dim kutu As New Timer With {.Interval = 100}
        AddHandler kutu.Tick, Sub()
                                  For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToArray()
                                      f.Close()
                                  Next
                              End Sub
        kutu.Start()
        Tikla(sg, "ButtonOK")
        ' The angles after OK, so that only the effect of ButtonNew is compared.
        Dim acilar = doc.polarProp.PolarAngleInc
        ' The click handler is private and is invoked directly, with no sender.
        sg.GetType().GetMethod("ButtonNew_Click", Gizli).Invoke(sg, {Nothing, EventArgs.Empty})
        kutu.Dispose()
        Assert.Equal(izgara, doc.GridGap.Y)
        Assert.Equal(acilar, doc.polarProp.PolarAngleInc)
        sg.Close()
        ana.Dispose()
    End Sub

    ''' <summary>Snap 0,5 on: a line's clicked points go to the grid nodes, and the end snap catches a line's end before the grid.</summary>
    <Fact>
    Public Sub SnapGrid_ClickedPointsSnapToGridAndLineEnds()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' A line whose end lies off the grid, at (1.2, 1.7).
        Cizgi(doc, 0, 0, 1.2, 1.7)
        DugmeyeBas(ana, "KenetIzgaraButton")
        Dim sg = Class1.SnapGridSettingForm
        ' Snap spacing of 0.5 in X and Y, written with the thread's separator, with grid node
        ' snapping on.
        CType(Kontrol(sg, "TextBox1"), TextBox).Text = (0.5).ToString()
        CType(Kontrol(sg, "TextBox2"), TextBox).Text = (0.5).ToString()
        CType(Kontrol(sg, "CheckBoxSnapToGridNodes"), CheckBox).Checked = True
        Tikla(sg, "ButtonOK")
        ' Starts the line command, and the clicks below give its two points.
        DugmeyeBas(ana, "CizgiButton")
        ' 3.3 and 4.4 go to the nearest 0.5 node, (3.5, 4.5): 3.3 / 0.5 = 6.6 rounds to 7, and 4.4
        ' / 0.5 = 8.8 rounds to 9.
        doc.NoktaTiklandi(New Vector(3.3, 4.4))
        ' The grid node here would be (1.5, 1.5), but (1.2, 1.7) is a line end within reach of the
        ' end snap, and the end snap wins.
        doc.NoktaTiklandi(New Vector(1.3, 1.6))
        ' The new line is the last one in ObjIDs.
        Dim yeni = Nesneler(doc).OfType(Of Line)().Last()
        Assert.Equal(New Vector(3.5, 4.5), yeni.StartPt)
        Assert.Equal(New Vector(1.2, 1.7), yeni.EndPt)
        ana.Dispose()
    End Sub

    ''' <summary>An attribute definition "specified on screen" lands at the next click as its text, is in attdeflist, and a block defined from it carries it.</summary>
    <Fact>
    Public Sub AttributeDefinition_LandsAtTheClickAndGoesIntoABlock()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        DugmeyeBas(ana, "OznitelikButton")
        Dim af = Class1.AttributeForm
        ' The name box is a TextBox, whatever its name says.
        CType(Kontrol(af, "ComboAttributeName"), TextBox).Text = "NO"
        CType(Kontrol(af, "AttributePrompt"), TextBox).Text = "Numara"
        CType(Kontrol(af, "TextBoxHeight"), TextBox).Text = "2"
        CType(Kontrol(af, "TextBoxRotation"), TextBox).Text = "0"
        ' Specify on screen: the definition waits for a click instead of taking its place from the
        ' form.
        CType(Kontrol(af, "CheckBoxSpecifyOnScreen"), CheckBox).Checked = True
        Tikla(af, "ButtonNew")
        ' The click that places it.
        doc.NoktaTiklandi(New Vector(4, 6))
        Dim tx = Nesneler(doc).OfType(Of TextObj)().Single()
        ' The placed text shows the tag itself, NO.
        Assert.Equal({"NO", "NO"}, {tx.AttributeName, tx.textStr})
        Assert.Equal(New Vector(4, 6), tx.Origin)
        ' attdeflist holds the one definition with its prompt.
        Assert.Equal("Numara", doc.attdeflist.Single().Promt)
        ' The placed text is selected as the block's only entity.
        doc.SelectedObjects.Add(tx)
        DugmeyeBas(ana, "BlokTanimlaButton", Sub(d)
                                                  CType(Kontrol(d, "ComboBlockName"), ComboBox).Text = "NUMARA"
                                                  Tikla(d, "ButtonOK")
                                              End Sub)
        ' A block's Objects holds GCHandle IntPtrs, as ObjIDs does, and its one object is the
        ' attribute text.
        Assert.Equal("NO", CType(GCHandle.FromIntPtr(doc.Blocks("NUMARA").Objects.Single()).Target, TextObj).AttributeName)
        ana.Dispose()
    End Sub

    ''' <summary>Runs the dialog's PrintPage handler on a white 4-inch bitmap page (384 px at 96 dpi) and returns the page.</summary>
    Private Function SayfayiBas(ByVal pp As PrintPreview) As Bitmap
        ' 384 × 384 px, that is 4 in at 96 dpi each way.
        Dim sayfa As New Bitmap(384, 384)
        Dim g = Graphics.FromImage(sayfa)
        ' A white ground, so any pixel the handler draws tests as not white.
        g.Clear(Color.White)
        ' The dialog's PrintDocument. Its protected OnPrintPage raises the PrintPage event and so
        ' runs the dialog's handler.
        Dim pd As Printing.PrintDocument = Kontrol(pp, "PrintDocument1")
        ' Margin and page bounds of 400 are larger than the bitmap, and no page settings are
        ' passed.
        GetType(Printing.PrintDocument).GetMethod("OnPrintPage", Gizli).Invoke(pd, {New Printing.PrintPageEventArgs(g, New Rectangle(0, 0, 400, 400), New Rectangle(0, 0, 400, 400), Nothing)})
        ' The Graphics is disposed before the page is read.
        g.Dispose()
        Return sayfa
    End Function

    ''' <summary>The print preview's page: the document's line drawn through Line.Print at PrintScale mm per unit about PrintCenter.</summary>
    <Fact>
    Public Sub PrintPage_DrawsTheDocumentsLine()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' A line from (0, 0) to (100, 0).
        Cizgi(doc, 0, 0, 100, 0)
        ' GetMinMax is taken as the print centre, at 1 mm per drawing unit.
        Dim pp As New PrintPreview With {.PrintCenter = doc.GetMinMax(), .PrintScale = 1}
        Dim sayfa = SayfayiBas(pp)
        ' A 4-inch page at 96 dpi: the line's middle (50, 0) at the centre pixel, its ends 50 mm (189 px) either side.
        Assert.Contains(Enumerable.Range(189, 6), Function(y) sayfa.GetPixel(192, y).ToArgb() <> Color.White.ToArgb())
        ' A point 92 px above the centre row, clear of the line.
        Assert.Equal(Color.White.ToArgb(), sayfa.GetPixel(192, 100).ToArgb())
        ' The line ends 189 px left of 192, at x 3, so x 1 lies beyond it.
        Assert.Equal(Color.White.ToArgb(), sayfa.GetPixel(1, 192).ToArgb())
        pp.Dispose()
        ana.Dispose()
    End Sub

    ''' <summary>The same page with a block insert: its member line printed through BlockInsert.Print, moved to the insert point.</summary>
    <Fact>
    Public Sub PrintPage_DrawsABlockInsertAtItsInsertPoint()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        Dim blok As New Block With {.Name = "CUBUK", .Scale = New Vector(1, 1, 1)}
        ' The member line runs from (0, 0) to (10, 0) in colour 1, which the page check reads as
        ' red.
        blok.AddEntity(New Line(New Vector(0, 0), New Vector(10, 0), 0, 0, doc.Layers("0"), New AciColor(1), doc.LineTypes(1)), New Vector(0, 0))
        doc.Blocks.Add(blok, blok.Name)
        ' The insert places the block at (20, 10) and is not regenerated before printing.
        Dim bi As New BlockInsert(New Vector(20, 10), New Vector(1, 1, 1), New Vector(0, 0, 0), "CUBUK", Class1.GetGlID(), doc.Layers("0"), New AciColor(256), doc.LineTypes(1), LineWeight.ByLayer)
        ' The centre is the drawing's origin.
        Dim pp As New PrintPreview With {.PrintCenter = New Vector(0, 0, 0), .PrintScale = 1}
        Dim sayfa = SayfayiBas(pp)
        ' (0, 0) at the centre (50.8 mm): the member runs from 70.8 to 80.8 mm across, 40.8 mm down (268-305 px, 154 px).
        Assert.Contains(Enumerable.Range(151, 6), Function(y) sayfa.GetPixel(286, y).ToArgb() = Color.Red.ToArgb())
        ' x 211 px is about 5 mm right of centre on the centre row. That point lies on the member
        ' line as it would be if it were not moved, and it must stay white.
        Assert.Equal(Color.White.ToArgb(), sayfa.GetPixel(211, 192).ToArgb())
        pp.Dispose()
        ana.Dispose()
    End Sub

    ''' <summary>Özellikler opened on a picked circle, then an arc picked: the grid's centre and start rows read the drawing's zero point.</summary>
    <Fact>
    Public Sub Properties_ShowTheCirclesAndArcsCoordinates()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' A circle with centre (30, 30) through (33, 34): radius 5, by the 3-4-5 triangle.
        doc.KomutBaslat(DrawingDocument.Komut.Daire)
        doc.NoktaTiklandi(New Vector(30, 30)) : doc.NoktaTiklandi(New Vector(33, 34))
        doc.KomutBaslat(DrawingDocument.Komut.Yay)
        ' An arc through (15, 0), (10, 5) and (5, 0): centre (10, 0), radius 5, starting at (15,
        ' 0).
        doc.NoktaTiklandi(New Vector(15, 0)) : doc.NoktaTiklandi(New Vector(10, 5)) : doc.NoktaTiklandi(New Vector(5, 0))
        ' Ends the arc command, so later clicks select.
        doc.KomutIptal()
        ' The zero point moves the coordinates shown by 100 in X.
        doc.ZeroPoint = New Vector(100, 0, 0)
        ana.Show()
        ' (35, 30) lies on the circle, so this click selects it.
        doc.NoktaTiklandi(New Vector(35, 30))
        DugmeyeBas(ana, "OzelliklerButton")
        Dim grid As PropertyGrid = Kontrol(Class1.PropertyForm, "formPropGrid")
        ' Walks from the selected row up to the root, then searches the rows one level below each
        ' category for the label.
        Dim satir = Function(ad As String)
                        Dim kok = grid.SelectedGridItem
                        While kok.Parent IsNot Nothing : kok = kok.Parent : End While
                        Return kok.GridItems.Cast(Of GridItem)().SelectMany(Function(k) k.GridItems.Cast(Of GridItem)()).First(Function(g) g.Label = ad).Value
                    End Function
        ' Centre X 30 is shown as 30 + 100.
        Assert.Equal(130.0, satir("Center X"))
        ' The circle is deselected first, so the grid shows only the arc.
        doc.ClearSelection()
        ' (10, 5) lies on the top of the arc, so this click selects it.
        doc.NoktaTiklandi(New Vector(10, 5))
        ' Start X 15 is shown as 15 + 100.
        Assert.Equal(115.0, satir("Start X"))
        ana.Dispose()
    End Sub

    ''' <summary>Özellikler, closed with its pane's × (CloseActiveContent) and pressed again, opens again.</summary>
    <Fact>
    Public Sub Properties_OpensAgainAfterClosingWithItsX()
        Dim ana = Program.Baslat()
        ana.Show()
        DugmeyeBas(ana, "OzelliklerButton")
        ' The pane's own close, as its × does it.
        Class1.PropertyForm.Pane.CloseActiveContent()
        ' Pressed again after the close.
        DugmeyeBas(ana, "OzelliklerButton")
        Assert.False(Class1.PropertyForm.IsDisposed)
        Assert.True(Class1.PropertyForm.Visible)
        ana.Dispose()
    End Sub

    ''' <summary>Yazı with a height of 0 confirmed: the text is placed at height 1 and no error is raised.</summary>
    <Fact>
    Public Sub TextDialog_ZeroHeightIsPlacedAtHeightOne()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        Dim hata As Exception = Nothing
        ' Catches exceptions the dialog's message loop routes to ThreadException, as in the
        ' multiline test.
        Dim yakala As Threading.ThreadExceptionEventHandler = Sub(s, e) hata = e.Exception
        AddHandler Application.ThreadException, yakala
        DugmeyeBas(ana, "YaziButton", Sub(d)
                                           CType(Kontrol(d, "FontEditText"), TextBox).Text = "abc"
                                           ' Height 0.
                                           CType(Kontrol(d, "FontEditHeight"), ComboBox).Text = "0"
                                           Tikla(d, "ButtonOK")
                                       End Sub)
        RemoveHandler Application.ThreadException, yakala
        Assert.Null(hata)
        ' The text entered is kept as the last text style, at height 1.
        Assert.Equal("abc", doc.LastTextStyle.textStr)
        Assert.Equal(1.0, doc.LastTextStyle.FontSize)
        ana.Dispose()
    End Sub

    ''' <summary>
    ''' The multiline text toolbar, opened over a selected text, leaves the text's style and colour as they
    ''' are; its last colour row applies colour 255.
    ''' </summary>
    <Fact>
    Public Sub MTextToolbar_KeepsTheTextsStyleAndColourOnLoadAndAppliesColour255()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' The new style reuses Standard's SetCadFont, so only its name and font name differ.
        Dim standart = doc.TextStyles(DrawingDocument.StandardName)
        Dim diger As New TextStylesInfo With {.Name = "Diger", .FontName = "Diger", .SetCadFont = standart.SetCadFont, .widthFactor = 1, .id = 2}
        doc.TextStyles.Add(diger.Name, diger)
        ' An Mtext with style Diger and colour 1.
        Dim mt As New Mtext(New Vector(0, 0), Class1.GetGlID(), doc.Layers("0"), New AciColor(1), doc.LineTypes(1), LineWeight.Default1, diger, 1, "abc", New Vector(0, 0, 0), 10, 1, 1)
        doc.SelectedObjects.Add(mt)
        ' The toolbar is not a modal dialog, so the ribbon button is clicked directly.
        Tikla(ana, "CokSatirliYaziButton")
        ' Loading the toolbar did not switch the text to another style.
        Assert.Same(diger, mt.TextStyle)
        Assert.Equal(1, CInt(mt._Color.Index))
        ' The asserts tie row 256 to colour index 255.
        CType(Kontrol(Class1.MTextForm, "ComboColor"), ToolStripComboBox).SelectedIndex = 256
        Assert.Equal(255, CInt(mt._Color.Index))
        ana.Dispose()
    End Sub

    ''' <summary>The colour row's drop-down (UITypeEditor_Layer_color over LayerColor) turns the selected circle red; its copy keeps its colour.</summary>
    <Fact>
    Public Sub ColourEditor_TurnsTheSelectedCircleRedNotItsCopy()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        doc.KomutBaslat(DrawingDocument.Komut.Daire)
        ' A circle with centre (0, 0) and radius 2.
        doc.NoktaTiklandi(New Vector(0, 0)) : doc.NoktaTiklandi(New Vector(2, 0))
        ' A third click at (2, 0), on the circle's edge, before the copy command starts.
        doc.NoktaTiklandi(New Vector(2, 0))
        doc.KomutBaslat(DrawingDocument.Komut.Kopyala)
        ' Copies from (0, 0) to (10, 0). The copy's centre is (10, 0), so its edge does not pass
        ' through (2, 0).
        doc.NoktaTiklandi(New Vector(0, 0)) : doc.NoktaTiklandi(New Vector(10, 0))
        doc.ClearSelection()
        ' Selects the original alone.
        doc.NoktaTiklandi(New Vector(2, 0))
        Dim daire = doc.SelectedObjects.Entities.OfType(Of Circle)().Single()
        ' The Color property as the property grid sees it, with its editor.
        Dim renk = TypeDescriptor.GetProperties(daire)("Color")
        Dim editor As Drawing.Design.UITypeEditor = renk.GetEditor(GetType(Drawing.Design.UITypeEditor))
        ' The grid's drop-down service: the list opens and its third row (colour 1) is clicked.
        Dim liste As New AcilirListe With {.Sec = Sub(l) l.SelectedIndex = 2}
        ' EditValue runs with no context and with AcilirListe as provider, and the returned value
        ' is set back through the descriptor, as the grid does.
        renk.SetValue(daire, editor.EditValue(Nothing, liste, renk.GetValue(daire)))
        ' Row index 2 gives colour 1.
        Assert.Equal(1S, daire._Color.Index)
        ' The copy keeps 256.
        Assert.Equal(256S, Nesneler(doc).OfType(Of Circle)().Single(Function(d) d IsNot daire)._Color.Index)
        ana.Dispose()
    End Sub

    ''' <summary>The property grid's drop-down host: hands the opened list to Sec.</summary>
    Private Class AcilirListe
        Implements IServiceProvider, Windows.Forms.Design.IWindowsFormsEditorService
        ''' <summary>
        ''' Runs in place of showing the list.
        ''' </summary>
        Public Sec As Action(Of ListBox)
        ''' <summary>
        ''' Returns itself for any service asked for, so the editor's request for
        ''' IWindowsFormsEditorService gets this object.
        ''' </summary>
        Public Function GetService(t As Type) As Object Implements IServiceProvider.GetService
            Return Me
        End Function
        ''' <summary>
        ''' A real host shows the control and waits for CloseDropDown. Here Sec picks a row and the
        ''' call returns at once. The cast throws unless the editor's control is a ListBox.
        ''' </summary>
        Public Sub DropDownControl(c As Control) Implements Windows.Forms.Design.IWindowsFormsEditorService.DropDownControl
            Sec(CType(c, ListBox))
        End Sub
        ''' <summary>
        ''' There is nothing to close, as nothing was shown.
        ''' </summary>
        Public Sub CloseDropDown() Implements Windows.Forms.Design.IWindowsFormsEditorService.CloseDropDown
        End Sub
        ''' <summary>
        ''' No form is shown.
        ''' </summary>
        Public Function ShowDialog(f As Form) As DialogResult Implements Windows.Forms.Design.IWindowsFormsEditorService.ShowDialog
            Return DialogResult.None
        End Function
    End Class

    ''' <summary>A new definition's dialog given the tag of an existing one, then cancelled: the existing definition keeps its prompt.</summary>
    <Fact>
    Public Sub AttributeDefinition_ExistingTagTypedThenCancelledStaysAsItWas()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' An existing definition NO with the prompt Numara.
        doc.UpdateAttributeDefinition("NO", New AttributeStructure With {.Name = "NO", .Promt = "Numara"}, "NO")
        DugmeyeBas(ana, "OznitelikButton")
        Dim af = Class1.AttributeForm
        ' A new prompt is typed first, then the existing tag.
        CType(Kontrol(af, "AttributePrompt"), TextBox).Text = "Başka"
        CType(Kontrol(af, "ComboAttributeName"), TextBox).Text = "NO"
        Tikla(af, "ButtonCancel")
        Assert.Equal("Numara", doc.GetAttributeDefinition("NO").Promt)
        ana.Dispose()
    End Sub

    ''' <summary>The line weight dialog opened with a current weight of 0.30 mm and applied unchanged keeps that weight.</summary>
    <Fact>
    Public Sub LineWeightDialog_AppliedUnchangedKeepsTheCurrentWeight()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' The current weight is W30 before the dialog opens.
        doc.CurrentLineWeight = LineWeight.W30
        ' Apply with nothing changed.
        DugmeyeBas(ana, "CizgiKalinligiButton", Sub(lw) Tikla(lw, "ButtonApply"))
        Assert.Equal(LineWeight.W30, doc.CurrentLineWeight)
        ana.Dispose()
    End Sub

    ''' <summary>Runs the purge dialog with only the given kinds checked and no questions; the result box is closed.</summary>
    Private Shared Sub Temizle(ByVal ana As MainForm, ByVal ParamArray kutular() As String)
        DugmeyeBas(ana, "TemizleButton", Sub(pf)
                                              ' Asking is off, so no question comes up for each
                                              ' item.
                                              CType(Kontrol(pf, "CheckBoxAsk"), CheckBox).Checked = False
                                              ' Every box is set, and checked only when named in
                                              ' kutular, so a box the form checks by default is
                                              ' cleared.
                                              For Each kutu In {"CheckPurgeLayer", "CheckPurgeDimension", "CheckPurgeLinetype", "CheckPurgeMlinestyle", "CheckPurgeTextstyle", "CheckPurgeBlock", "CheckZeroLenght"}
                                                  CType(Kontrol(pf, kutu), CheckBox).Checked = kutular.Contains(kutu)
                                              Next
                                              ' The purge dialog is itself modal, so it is left
                                              ' out. Every other modal form, such as a result box
                                              ' that ButtonPurge opens, is closed on the next
                                              ' tick.
                                              Dim mesaj As New Timer With {.Interval = 100}
                                              AddHandler mesaj.Tick, Sub()
                                                                         For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x IsNot pf).ToArray()
                                                                             f.Close()
                                                                         Next
                                                                     End Sub
                                              mesaj.Start()
                                              ' Returns after the result box is closed.
                                              Tikla(pf, "ButtonPurge")
                                              mesaj.Dispose()
                                          End Sub)
    End Sub

    ''' <summary>
    ''' Purge keeps every dimension, text, line and multiline style that a block's entities use, not only
    ''' the first one it meets in the block; the unused ones go.
    ''' </summary>
    <Fact>
    Public Sub Purge_KeepsEveryStyleABlockUses()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' The dimension and text styles all reuse Standard's text style or font.
        Dim standart = doc.TextStyles(DrawingDocument.StandardName)
        Dim blok As New Block With {.Name = "STILLER", .Scale = New Vector(1, 1, 1)}
        ' For "1" and "2", four styles are added and a block entity uses each. For "BOS" the
        ' styles are added, and Exit For comes before any entity.
        For Each ad In {"1", "2", "BOS"}
            doc.DimensionStyles.Add("D" & ad, New DimensionStyle With {.name = "D" & ad, .TextStyle = standart})
            doc.TextStyles.Add("T" & ad, New TextStylesInfo With {.Name = "T" & ad, .FontName = standart.FontName, .SetCadFont = standart.SetCadFont, .widthFactor = 1})
            doc.LineTypes.Add(New CizgiTipi With {.name = "L" & ad, .segments = New Collection}, "L" & ad)
            doc.MultilineStyle.Add(New MultilineStructure With {.Name = "M" & ad, .Scale = 1}, "M" & ad)
            If ad = "BOS" Then Exit For
            ' A dimension using D1 or D2.
            blok.AddEntity(New DimentionAligned(New Vector(0, 0), New Vector(10, 0), 1, New Vector(5, 2), 0, 0, doc.Layers("0"), New AciColor(256), doc.LineTypes(1), 0) With {.MyDimStyle = doc.DimensionStyles("D" & ad)}, New Vector(0, 0))
            ' A text using T1 or T2.
            blok.AddEntity(New TextObj(New Vector(0, 0), 7, 0, doc.Layers("0"), New AciColor(256), doc.LineTypes(1), LineWeight.ByLayer, doc.TextStyles("T" & ad), 1, "A", New Vector(0, 0, 0), False), New Vector(0, 0))
            ' A line drawn with L1 or L2.
            blok.AddEntity(New Line(New Vector(0, 0), New Vector(1, 0), 0, 0, doc.Layers("0"), New AciColor(256), doc.LineTypes("L" & ad)), New Vector(0, 0))
            ' A multiline of style M1 or M2.
            Dim ml As New MultiLine With {.Type = EntityType.MultiLine, .mlStyle = doc.MultilineStyle("M" & ad), .MyLineType = doc.LineTypes(1)}
            ' Built by initializer, the multiline gets its Handle here from a GCHandle, the same
            ' form of IntPtr the tests read back through FromIntPtr.
            ml.Handle = GCHandle.ToIntPtr(GCHandle.Alloc(ml))
            blok.AddEntity(ml, New Vector(0, 0))
        Next
        ' The block is in the drawing but not inserted, and blocks are not purged below.
        doc.Blocks.Add(blok, blok.Name)
        ' Four kinds are purged; blocks are left alone.
        Temizle(ana, "CheckPurgeDimension", "CheckPurgeLinetype", "CheckPurgeMlinestyle", "CheckPurgeTextstyle")
        ' The BOS styles are gone, while those named 1 and 2 both stay, so purge looked past the
        ' first entity of each kind.
        Assert.Equal({"Standard", "D1", "D2"}, doc.DimensionStyles.Keys.ToArray())
        Assert.Equal({"Standard", "T1", "T2"}, doc.TextStyles.Keys.ToArray())
        Assert.Equal({"CONTINUOUS", "L1", "L2"}, doc.LineTypes.Keys.ToArray())
        Assert.Equal({"M1", "M2", DrawingDocument.VarsayilanCokluCizgi}, doc.MultilineStyle.Keys.ToArray())
        ana.Dispose()
    End Sub

    ''' <summary>Purge keeps a block that is inserted only inside another block's definition; the nested insert still uses it.</summary>
    <Fact>
    Public Sub Purge_KeepsABlockInsertedInsideAnother()
        Dim ana = Program.Baslat()
        Dim doc = ana.Document
        ' IC holds one line.
        Dim ic As New Block With {.Name = "IC", .Scale = New Vector(1, 1, 1)}
        ic.AddEntity(New Line(New Vector(0, 0), New Vector(1, 0), 0, 0, doc.Layers("0"), New AciColor(256), doc.LineTypes(1)), New Vector(0, 0))
        doc.Blocks.Add(ic, "IC")
        Dim dis As New Block With {.Name = "DIS", .Scale = New Vector(1, 1, 1)}
        ' DIS holds an insert of IC, with id 0.
        dis.AddEntity(New BlockInsert(New Vector(2, 2), New Vector(1, 1, 1), New Vector(0, 0, 0), "IC", 0, doc.Layers("0"), New AciColor(256), doc.LineTypes(1), LineWeight.ByLayer), New Vector(0, 0))
        doc.Blocks.Add(dis, "DIS")
        ' Only DIS is inserted in the drawing, and IC is used only inside DIS.
        Dim bi As New BlockInsert(New Vector(5, 5), New Vector(1, 1, 1), New Vector(0, 0, 0), "DIS", Class1.GetGlID(), doc.Layers("0"), New AciColor(256), doc.LineTypes(1), LineWeight.ByLayer)
        bi.regen()
        Temizle(ana, "CheckPurgeBlock")
        ' Both blocks stay.
        Assert.Equal({"IC", "DIS"}, doc.Blocks.Keys.ToArray())
        ana.Dispose()
    End Sub

End Class
