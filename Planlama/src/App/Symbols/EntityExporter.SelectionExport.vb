' Writes the currently selected drawing entities on visible, unfrozen layers into a text file, and
' converts each point through TransformCoordinate using the caller's zone and datum.
' ExportSelection walks the layers twice. The first pass collects one key per distinct
' color-and-line-weight pair and writes a style block for each key. The second pass writes one
' element per selected polyline, line or block insert, and polylines refer back to those keys.
' Block inserts also get a PNG image, saved once per image name into a folder named after the
' output file.
Imports System.IO
Imports Localization
Imports ObjLib

Namespace App.Symbols
    Partial Module EntityExporter

        ''' <summary>
        ''' filePath receives the output and is overwritten if it exists; zone and datum go
        ''' unchanged into every TransformCoordinate call. The order of writes matters: header
        ''' lines, then the style blocks from the first pass, then one paired block per key, then
        ''' the body opened with the file's base name, then the elements, then the closing lines.
        ''' When no selected entity is found, the file is still written with header and closing
        ''' lines, and then a message box is shown.
        ''' </summary>
        Public Sub ExportSelection(filePath As String, zone As Integer, datum As Integer)

            Dim Deneme As Boolean = False

            ' o and p are read once through late binding and handed to TransformCoordinate for
            ' every point, so the whole export converts with the same objects.
            Dim o As Object = CallByName(DocumentHost.ActiveMainform1, UiStrings.fR(), CallType.Get)

            ' p is reached through three nested property reads on the active document; a member
            ' name that does not resolve raises at run time here, before the file is opened.
            Dim p As Object = CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.bT(), CallType.Get), UiStrings.bt(), CallType.Get), UiStrings.fT(), CallType.Get)

            ' Each of these three reads fetches a property of the object o came from and discards
            ' the value, so any effect comes only from the getter itself.
            CallByName(CallByName(DocumentHost.ActiveMainform1, UiStrings.fR(), CallType.Get), UiStrings.fr(), CallType.Get)
            CallByName(CallByName(DocumentHost.ActiveMainform1, UiStrings.fR(), CallType.Get), UiStrings.fS(), CallType.Get)
            CallByName(CallByName(DocumentHost.ActiveMainform1, UiStrings.fR(), CallType.Get), UiStrings.fs(), CallType.Get)
            ' RenderUnitList records image names already saved, so each image file is written once
            ' even when many inserts share it.
            Dim RenderUnitList As New List(Of String)
            ' Renderdir is the image folder on disk, built from the output file's directory and
            ' base name. RenderdirCode is the same name without the directory, and it is what the
            ' element lines reference.
            Dim Renderdir As String = Path.GetDirectoryName(filePath) + UiStrings.On() + Path.GetFileNameWithoutExtension(filePath) & UiStrings.bea()
            Dim RenderdirCode As String = Path.GetFileNameWithoutExtension(filePath) + UiStrings.bea()

            ' False overwrites rather than appends; code page 1254 is the Windows Turkish
            ' encoding, so characters it cannot represent are replaced by the encoder's fallback.
            Dim writer1 As StreamWriter = FileIO.FileSystem.OpenTextFileWriter(filePath, False, System.Text.Encoding.GetEncoding(1254))
            ' The Finally block closes the writer even when an entity throws partway through,
            ' which leaves a partial file on disk.
            Try

            ' Four fixed header lines come first; the fourth embeds the output file name including
            ' its extension.
            writer1.WriteLine(UiStrings.beB())
            writer1.WriteLine(UiStrings.beb())
            writer1.WriteLine(UiStrings.beC())
            writer1.WriteLine(UiStrings.bec() & Path.GetFileName(filePath) & UiStrings.GL())
            ' counter is increased only in the second pass, once per selected entity of any type,
            ' including types that produce no element.
            Dim counter As Integer = 0

            ' Keyed by the combined color-and-weight string, with the same string as the value.
            ' The first pass fills it so that each distinct pair gets exactly one style block, and
            ' the second pass reads it to name the style a polyline uses.
            Dim AktifOlanRenkler As New Dictionary(Of String, String)

            ' First pass: the layer collection is fetched through late binding, and only selected
            ' entities on layers that are visible and not frozen are considered, the same filter
            ' the second pass applies.
            For Each EachLayer As ObjLib.Layers In CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.cZ(), CallType.Get), UiStrings.cz(), CallType.Get), UiStrings.DA(), CallType.Get)
                Dim layerName As String = EachLayer.Name
                If EachLayer.IsVisible = True And EachLayer.isFrozen = False Then
                    ' CollectionEntities holds GCHandle pointers rather than objects. Each pointer
                    ' must be a live handle, because FromIntPtr throws on an invalid one, and a
                    ' Nothing target makes ent.Selected throw.
                    For Each ths As IntPtr In EachLayer.CollectionEntities
                        Dim ths1 = System.Runtime.InteropServices.GCHandle.FromIntPtr(ths)
                        Dim ent As Entity = ths1.Target
                        If ent.Selected = True Then
                            ' A color index of 256 makes the entity take its layer's color instead
                            ' of its own.
                            Dim RenkAID As AciColor = ent.Color
                            If ent._Color.Index = 256 Then RenkAID = ent._Layer.color
                            ' The channels are passed in reverse order, so the hex string lists
                            ' the source color's blue, green and red: a source of R=255, G=0, B=0
                            ' yields #0000FF after the bcT prefix.
                            Dim RenkCID As Color = Color.FromArgb(255, RenkAID.B, RenkAID.G, RenkAID.R)
                            Dim HTMLCOLOR2 As String = UiStrings.bcT() + ColorTranslator.ToHtml(RenkCID)
                            If Deneme = True Then HTMLCOLOR2 = UiStrings.bcT() + ColorTranslator.ToHtml(Color.White)
                            Dim cukal As Double = 1
                            ' A weight of -1 falls back to the layer's weight; if the layer's
                            ' value is also below 5, the width becomes 1.
                            Dim t As ObjLib.LineWeight = ent._LineWeight
                            If ent._LineWeight = -1 Then t = ent._Layer._LineWeight
                            ' Maps the weight to a width from 1 to 8: weights below 5, and 5
                            ' itself, give 1; the listed values 13 through 158 give 2 through 7;
                            ' any other value, such as 50 or 211, gives 8.
                            Select Case t
                                Case Is < 5 : cukal = 1
                                Case 5 : cukal = 1
                                Case 13 : cukal = 2
                                Case 40 : cukal = 3
                                Case 70 : cukal = 4
                                Case 100 : cukal = 5
                                Case 140 : cukal = 6
                                Case 158 : cukal = 7
                                Case Else : cukal = 8
                            End Select
                            If Deneme = True Then cukal = 1
                            ' The key joins the color string and the integer weight, then applies
                            ' the Hz→Bx replacement to the whole result. The second pass rebuilds
                            ' the key with the identical expression, so a change here must be
                            ' mirrored there or the lookup throws KeyNotFoundException. The same
                            ' color at weights 13 and 40 gives two keys and two style blocks.
                            Dim AnahtarKnt As String = (HTMLCOLOR2 + UiStrings.cy() + CStr(CInt(t))).Replace(UiStrings.Hz(), UiStrings.Bx())
                            ' The style block is written only on a key's first appearance. Its
                            ' color lines use the replaced, lowercased color string, and its width
                            ' line uses the mapped width with Fe replaced by FB.
                            If AktifOlanRenkler.ContainsKey(AnahtarKnt) = False Then
                                writer1.WriteLine(UiStrings.Gl() & AnahtarKnt & UiStrings.beD()) '' Renkleri Ekleyelim
                                writer1.WriteLine(UiStrings.bed()) '' Renkleri Ekleyelim
                                writer1.WriteLine(UiStrings.beE() & HTMLCOLOR2.Replace(UiStrings.Hz(), UiStrings.Bx()).ToLower() & UiStrings.bee()) '' Renkleri Ekleyelim
                                writer1.WriteLine(UiStrings.beF() & cukal.ToString().Replace(UiStrings.Fe(), UiStrings.FB()) & UiStrings.bef()) '' Renkleri Ekleyelim
                                writer1.WriteLine(UiStrings.beG()) '' Renkleri Ekleyelim
                                writer1.WriteLine(UiStrings.beg()) '' Renkleri Ekleyelim
                                writer1.WriteLine(UiStrings.beH() & HTMLCOLOR2.Replace(UiStrings.Hz(), UiStrings.Bx()).ToLower() & UiStrings.bee()) '' Renkleri Ekleyelim
                                writer1.WriteLine(UiStrings.beh()) '' Renkleri Ekleyelim
                                writer1.WriteLine(UiStrings.beI()) '' Renkleri Ekleyelim
                                AktifOlanRenkler.Add(AnahtarKnt, AnahtarKnt)
                            End If
                        End If
                    Next
                End If
            Next
            ' For each key, one block is written holding two entries that both point to that same
            ' key, so every key in the style section gets exactly one such block, in the
            ' dictionary's enumeration order.
            For Each aKeyValuePair As KeyValuePair(Of String, String) In AktifOlanRenkler
                writer1.WriteLine(UiStrings.bei() + aKeyValuePair.Value + UiStrings.GM()) '' Mpv Elemanları Oluşturuyoruz.
                writer1.WriteLine(UiStrings.beJ()) '' Mpv Elemanları Oluşturuyoruz.
                writer1.WriteLine(UiStrings.bej()) '' Mpv Elemanları Oluşturuyoruz.
                writer1.WriteLine(UiStrings.beK() & aKeyValuePair.Value + UiStrings.bek()) '' Mpv Elemanları Oluşturuyoruz.
                writer1.WriteLine(UiStrings.beL()) '' Mpv Elemanları Oluşturuyoruz.
                writer1.WriteLine(UiStrings.beJ()) '' Mpv Elemanları Oluşturuyoruz.
                writer1.WriteLine(UiStrings.bel()) '' Mpv Elemanları Oluşturuyoruz.
                writer1.WriteLine(UiStrings.beK() & aKeyValuePair.Value + UiStrings.bek()) '' Mpv Elemanları Oluşturuyoruz.
                writer1.WriteLine(UiStrings.beL()) '' Mpv Elemanları Oluşturuyoruz.
                writer1.WriteLine(UiStrings.beM()) '' Mpv Elemanları Oluşturuyoruz.
            Next


            ' The body opens only after all style and paired blocks, and is labeled with the
            ' output file's base name.
            writer1.WriteLine(UiStrings.bem()) ''Mpv Body(gövde) Yapısını Oluşturuyoruz.
            writer1.WriteLine(UiStrings.beN() & Path.GetFileNameWithoutExtension(filePath) & UiStrings.ben())

            ' Second pass: repeats the first pass's layer, visibility and selection filter, so the
            ' key lookup below finds an entry for every entity the first pass recorded.
            For Each EachLayer As ObjLib.Layers In CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.cZ(), CallType.Get), UiStrings.cz(), CallType.Get), UiStrings.DA(), CallType.Get)
                Dim layerName As String = EachLayer.Name
                If EachLayer.IsVisible = True And EachLayer.isFrozen = False Then
                    For Each ths As IntPtr In EachLayer.CollectionEntities
                        Dim ths1 = System.Runtime.InteropServices.GCHandle.FromIntPtr(ths)
                        Dim ent As Entity = ths1.Target
                        If ent.Selected = True Then
                            Dim RenkAID As AciColor = ent.Color
                            If ent._Color.Index = 256 Then RenkAID = ent._Layer.color
                            Dim RenkCID As Color = Color.FromArgb(255, RenkAID.B, RenkAID.G, RenkAID.R)
                            Dim HTMLCOLOR2 As String = UiStrings.bcT() + ColorTranslator.ToHtml(RenkCID)
                            If Deneme = True Then HTMLCOLOR2 = UiStrings.bcT() + ColorTranslator.ToHtml(Color.White)

                            Dim Agirliklar As ObjLib.LineWeight = ent._LineWeight
                            If ent._LineWeight = -1 Then Agirliklar = ent._Layer._LineWeight
                            counter += 1

                            ' This is the entity's style key. The polyline element writes it as
                            ' its style reference; the line and insert lines written when Deneme
                            ' is False do not use it.
                            Dim BirDEĞİŞKEN As String = AktifOlanRenkler((HTMLCOLOR2 + UiStrings.cy() + CStr(CInt(Agirliklar))).Replace(UiStrings.Hz(), UiStrings.Bx()))

                            ' Only polylines, lines and block inserts produce output; any other
                            ' type is counted but writes nothing.
                            Select Case ent.Type
                                Case EntityType.PolyLine
                                    Dim Pline As PolyLineObj = CType(ent, PolyLineObj)
                                    If Deneme = True Then
                                        Select Case Pline.TypeAlt
                                            Case 314 '' koordinatlar
                                                Dim cor As Vector = Pline.Points(0).Location
                                                Dim cor1 As Vector = TransformCoordinate(o, p, New Vector(cor.X, cor.Y, cor.Z), zone, datum)
                                                If Pline.Etiket <> UiStrings.Bx() Then
                                                    Dim sarrw() As String = Pline.Etiket.Split("|"c)
                                                    Dim kalincix As String = sarrw(1)
                                                    If kalincix <= 0 Then kalincix = 3
                                                    WriteTextBlock(writer1, kalincix, Pline.ID, cor1.Y, cor1.X, BirDEĞİŞKEN)
                                                End If

                                        End Select
                                    End If
                                    ' Subtype 314 polylines produce no element here. Every other
                                    ' subtype gets a full element carrying its tag (Hx replaced by
                                    ' cy) as the name, its style key, and its length as a data
                                    ' value.
                                    Select Case Pline.TypeAlt
                                        Case 314
                                        Case Else
                                            writer1.WriteLine(UiStrings.Ga()) '' Pline Elemanını Oluşturuyoruz.
                                            writer1.WriteLine(UiStrings.beO() & Pline.Etiket.Replace(UiStrings.Hx(), UiStrings.cy()) + UiStrings.GL()) '' Pline Elemanını Oluşturuyoruz.
                                            writer1.WriteLine(UiStrings.beo() & BirDEĞİŞKEN & UiStrings.beP()) '' Pline Elemanını Oluşturuyoruz.
                                            writer1.WriteLine(UiStrings.bep()) '' Pline Elemanını Oluşturuyoruz.

                                            writer1.WriteLine(UiStrings.beQ()) '' Pline Elemanını Oluşturuyoruz.
                                            writer1.WriteLine(UiStrings.beq() & Pline.Etiket.Replace(UiStrings.Hx(), UiStrings.cy()) + UiStrings.beR()) '' Pline Elemanını Oluşturuyoruz.
                                            writer1.WriteLine(UiStrings.ber()) '' Pline Elemanını Oluşturuyoruz.
                                            writer1.WriteLine(UiStrings.beS()) '' Pline Elemanını Oluşturuyoruz.
                                            writer1.WriteLine(UiStrings.beq() & Pline.Lenght & UiStrings.beR()) '' Pline Elemanını Oluşturuyoruz.
                                            writer1.WriteLine(UiStrings.ber()) '' Pline Elemanını Oluşturuyoruz.
                                            writer1.WriteLine(UiStrings.bes()) '' Pline Elemanını Oluşturuyoruz.
                                            ' kalinci becomes the third value of every coordinate
                                            ' triple of this polyline: 0 when the polyline is not
                                            ' filled, otherwise a value chosen below.
                                            Dim kalinci As Double = 0
                                            If Deneme = True Then kalinci = 10
                                            If Pline._Filled = False Then
                                                writer1.WriteLine(UiStrings.GC())
                                                If Deneme = True Then writer1.WriteLine(UiStrings.beT()) '' Pline Elemanını Oluşturuyoruz.

                                            Else
                                                ' Rnd returns a Single in [0, 1), so a filled
                                                ' polyline gets a third value in [0, 9), drawn
                                                ' afresh for each polyline; Math.Abs leaves that
                                                ' value unchanged.
                                                kalinci = Math.Abs((Rnd() * (9)))

                                                ' For these subtypes, a tag different from Bx
                                                ' supplies the value from its second '|'-separated
                                                ' field instead. A tag without '|' raises
                                                ' IndexOutOfRangeException, and a field of 0 or less
                                                ' becomes 3: "A|4" gives 4, and "A|0" gives 3.
                                                Select Case Pline.TypeAlt
                                                    Case 306, 314
                                                        If Pline.Etiket <> UiStrings.Bx() Then
                                                            Dim sarrw() As String = Pline.Etiket.Split("|"c)
                                                            kalinci = sarrw(1)
                                                            If kalinci <= 0 Then kalinci = 3
                                                        End If
                                                End Select
                                                writer1.WriteLine(UiStrings.bet()) '' Pline Elemanını Oluşturuyoruz.
                                                writer1.WriteLine(UiStrings.beU()) '' Pline Elemanını Oluşturuyoruz.
                                                writer1.WriteLine(UiStrings.beT()) '' Pline Elemanını Oluşturuyoruz.
                                                writer1.WriteLine(UiStrings.beu()) '' Pline Elemanını Oluşturuyoruz.
                                                writer1.WriteLine(UiStrings.beV()) '' Pline Elemanını Oluşturuyoruz.
                                            End If
                                            writer1.WriteLine(UiStrings.Gc()) '' Pline Elemanını Oluşturuyoruz.
                                            ' Every vertex is converted with the same o, p, zone
                                            ' and datum and written in the polyline's own point
                                            ' order.
                                            For j As Integer = 0 To Pline.Points.Count - 1
                                                Dim cor As Vector = Pline.Points(j).Location
                                                Dim cor1 As Vector = TransformCoordinate(o, p, New Vector(cor.X, cor.Y, cor.Z), zone, datum)
                                                ' Values are written as Y, X, then kalinci, each
                                                ' number passing through the Fe→FB replacement. Fe
                                                ' also separates the three values, so the
                                                ' replacement keeps it from appearing inside a
                                                ' number.
                                                writer1.WriteLine(UiStrings.GE() & cor1.Y.ToString.Replace(UiStrings.Fe(), UiStrings.FB()) & UiStrings.Fe() & cor1.X.ToString.Replace(UiStrings.Fe(), UiStrings.FB()) & UiStrings.Fe() & kalinci.ToString.Replace(UiStrings.Fe(), UiStrings.FB())) '' Pline Elemanını Oluşturuyoruz.
                                            Next
                                            writer1.WriteLine(UiStrings.Ge()) '' Pline Elemanını Oluşturuyoruz.
                                            ' The closing lines match the choice made before the
                                            ' coordinates: unfilled and filled polylines each end
                                            ' with their own set.
                                            If Pline._Filled = False Then
                                                writer1.WriteLine(UiStrings.GF()) '' Pline Elemanını Oluşturuyoruz.
                                            Else
                                                writer1.WriteLine(UiStrings.bev()) '' Pline Elemanını Oluşturuyoruz.
                                                writer1.WriteLine(UiStrings.beW()) '' Pline Elemanını Oluşturuyoruz.
                                                writer1.WriteLine(UiStrings.bew()) '' Pline Elemanını Oluşturuyoruz.
                                            End If
                                            writer1.WriteLine(UiStrings.Gf()) '' Pline Elemanını Oluşturuyoruz.
                                    End Select
                                ' A line becomes a two-point element built from its start and end
                                ' points; unlike a polyline, its third value is the converted Z
                                ' coordinate.
                                Case EntityType.Line
                                    Dim Pline As Line = CType(ent, Line)
                                    writer1.WriteLine(UiStrings.Ga()) '' Pline Elemanını Oluşturuyoruz.
                                    writer1.WriteLine(UiStrings.beX()) '' Pline Elemanını Oluşturuyoruz.
                                    writer1.WriteLine(UiStrings.Gg()) '' Pline Elemanını Oluşturuyoruz.
                                    writer1.WriteLine(UiStrings.GH()) '' Pline Elemanını Oluşturuyoruz.
                                    writer1.WriteLine(UiStrings.Gh()) '' Pline Elemanını Oluşturuyoruz.

                                    Dim Cor As Vector = Pline.StartPt '' Alamdaki algoritmaya göre noktayı dönüştürüyoruz.
                                    Dim Cor1 As Vector = TransformCoordinate(o, p, New Vector(Cor.X, Cor.Y, Cor.Z), zone, datum)
                                    writer1.WriteLine(UiStrings.GE() & Cor1.Y.ToString.Replace(UiStrings.Fe(), UiStrings.FB()) & UiStrings.Fe() & Cor1.X.ToString.Replace(UiStrings.Fe(), UiStrings.FB()) & UiStrings.Fe() & Cor1.Z.ToString.Replace(UiStrings.Fe(), UiStrings.FB())) '' Line' in noktalarını alıyoruz.
                                    Cor = Pline.EndPt '' Alamdaki algoritmaya göre noktayı dönüştürüyoruz.
                                    Cor1 = TransformCoordinate(o, p, New Vector(Cor.X, Cor.Y, Cor.Z), zone, datum)
                                    writer1.WriteLine(UiStrings.GE() & Cor1.Y.ToString.Replace(UiStrings.Fe(), UiStrings.FB()) & UiStrings.Fe() & Cor1.X.ToString.Replace(UiStrings.Fe(), UiStrings.FB()) & UiStrings.Fe() & Cor1.Z.ToString.Replace(UiStrings.Fe(), UiStrings.FB())) '' Line' in noktalarını alıyoruz.

                                    writer1.WriteLine(UiStrings.Gi()) '' Pline Elemanını Oluşturuyoruz.
                                    writer1.WriteLine(UiStrings.GJ()) '' Pline Elemanını Oluşturuyoruz.
                                    writer1.WriteLine(UiStrings.Gf()) '' Pline Elemanını Oluşturuyoruz.
                                Case EntityType.Insert
                                    Dim tr As BlockInsert = ent

                                    ' Each attribute value starts as Bx and is replaced by that
                                    ' attribute's DefaultValue only when the named key exists, so
                                    ' a missing attribute leaves Bx in the output.
                                    Dim Att1 As String = UiStrings.Bx()
                                    Dim Att4 As String = UiStrings.Bx()
                                    Dim att5 As String = UiStrings.Bx()
                                    If tr.Attributes IsNot Nothing Then

                                        If tr.Attributes.Keys.Contains(UiStrings.aLL()) = True Then
                                            Att4 = tr.Attributes(UiStrings.aLL()).DefaultValue
                                        End If

                                        If tr.Attributes.Keys.Contains(UiStrings.aLN()) = True Then
                                            Att1 = tr.Attributes(UiStrings.aLN()).DefaultValue
                                        End If

                                        If tr.Attributes.Keys.Contains(UiStrings.ir()) = True Then
                                            att5 = tr.Attributes(UiStrings.ir()).DefaultValue
                                        End If
                                    End If
                                    ' Inserts of the block named by eT are moved 3 units down in Y
                                    ' (-1.5 * 2) before conversion, so the offset is in drawing
                                    ' coordinates.
                                    Dim cor As Vector = tr.Origin
                                    Select Case tr.blok1.Name
                                        Case UiStrings.eT()
                                            cor = cor + New Vector(0, -1.5 * 2, 0)
                                    End Select
                                    Dim cor2 As Vector = TransformCoordinate(o, p, New Vector(cor.X, cor.Y, cor.Z), zone, datum)

                                    If Deneme = False Then

                                        writer1.WriteLine(UiStrings.Ga()) '' Blok Elemanını Ekliyoruz

                                        writer1.WriteLine(UiStrings.Gk() & Att4.Replace(UiStrings.Hx(), UiStrings.cy()) & UiStrings.GL())
                                        writer1.WriteLine(UiStrings.Gg())
                                        writer1.WriteLine(UiStrings.Gl() & tr.blok1.Name + UiStrings.GM())
                                        writer1.WriteLine(UiStrings.Gm())
                                        writer1.WriteLine(UiStrings.GN())

                                        Dim blokResmi As System.Drawing.Bitmap = Nothing
                                        Dim spSekil_ As String = UiStrings.Bx()
                                        ' blokResmi and spSekil_ start as Nothing and Bx. The
                                        ' image name written next and the image saved below are
                                        ' whatever the two variables hold after this lookup, which
                                        ' is given the block name and att5.
                                        LookupBlockImage(tr.blok1.Name, att5, blokResmi, spSekil_)

                                        ' The element refers to its image through RenderdirCode,
                                        ' the folder name without its directory part.
                                        writer1.WriteLine(UiStrings.Gn() + RenderdirCode + UiStrings.On() + spSekil_ & UiStrings.GO())
                                        ' The folder is created and the PNG saved only the first
                                        ' time an image name appears; later inserts sharing that
                                        ' name write only the reference. If blokResmi is still
                                        ' Nothing at this point, Save throws, and the Finally
                                        ' block closes the file.
                                        If RenderUnitList.Contains(spSekil_) = False Then
                                            RenderUnitList.Add(spSekil_)
                                            If System.IO.Directory.Exists(Renderdir) = False Then
                                                System.IO.Directory.CreateDirectory(Renderdir)
                                            End If
                                            blokResmi.Save(Renderdir + UiStrings.On() + spSekil_ & UiStrings.bex(), System.Drawing.Imaging.ImageFormat.Png)
                                        End If
                                        writer1.WriteLine(UiStrings.Go())
                                        writer1.WriteLine(UiStrings.GP())
                                        writer1.WriteLine(UiStrings.Gp())

                                        If tr.Attributes IsNot Nothing Then
                                            ' Only the presence of the aLM attribute is tested;
                                            ' its value is not read, and the data block carries
                                            ' Att4 and Att1 instead.
                                            If tr.Attributes.Keys.Contains(UiStrings.aLM()) = True Then
                                                writer1.WriteLine(UiStrings.bep())
                                                writer1.WriteLine(UiStrings.beY())
                                                writer1.WriteLine(UiStrings.beq() + Att4.Replace(UiStrings.Hx(), UiStrings.cy()) + UiStrings.beR())
                                                writer1.WriteLine(UiStrings.ber())
                                                writer1.WriteLine(UiStrings.bey())
                                                writer1.WriteLine(UiStrings.beq() + Att1 + UiStrings.beR())
                                                writer1.WriteLine(UiStrings.ber())
                                                writer1.WriteLine(UiStrings.bes())
                                            End If
                                        End If

                                        writer1.WriteLine(UiStrings.GQ())
                                        writer1.WriteLine(UiStrings.Gh())
                                        ' The insertion point is written as Y, X, Z, with the same
                                        ' separator handling as the polyline coordinates.
                                        writer1.WriteLine(UiStrings.GE() + cor2.Y.ToString.Replace(UiStrings.Fe(), UiStrings.FB()) & UiStrings.Fe() & cor2.X.ToString.Replace(UiStrings.Fe(), UiStrings.FB()) + UiStrings.Fe() & cor2.Z.ToString.Replace(UiStrings.Fe(), UiStrings.FB()))
                                        writer1.WriteLine(UiStrings.Gi())
                                        writer1.WriteLine(UiStrings.Gq())
                                        writer1.WriteLine(UiStrings.Gf()) '' Pline Elemanını Oluşturuyoruz.
                                    End If
                                    If Deneme = True Then
                                        WriteBlockDefinition(writer1, tr, cor2.Y, cor2.X, BirDEĞİŞKEN)
                                    End If
                            End Select
                        End If
                    Next
                End If
            Next
            ' Two closing lines end the body and the document; they are reached only when no
            ' entity threw along the way.
            writer1.WriteLine(UiStrings.beZ())
            writer1.WriteLine(UiStrings.bez())
            writer1.Close()
            ' counter is zero when no visible, unfrozen layer had a selected entity; the file is
            ' already complete when the message appears.
            If counter = 0 Then
                MsgBox(UiStrings.bFA())
            End If
            Finally
                writer1.Close()
            End Try
        End Sub

    End Module
End Namespace
