' Moves geometry between the active drawing document and map coordinates, and runs a small
' place-search window. SaveMapCoordtoKML and MapElevationUpdate walk the visible, unfrozen layers
' of the active document. They turn each drawing X/Y into a map value with ((v / scale) +
' kaydirvec component) / 100000000, then either write text records or pass the values to
' map_get_elevation. ConvertMapCoordtoPolyline applies the inverse to build a polyline from a text
' file. mapsearchFormShow creates the shared MapForm and LayerGrid, and mapsearchstart fills that
' same grid from a web query, so the window must exist before a search that fills the grid.
Imports Resources

Partial Public Class setcadmapclass_itrf

    ''' <summary>
    ''' Shared results grid, created by mapsearchFormShow and refilled by mapsearchstart. It stays
    ''' Nothing until the window is first shown, so a grid-filling search before then throws inside
    ''' mapsearchstart's Try and only shows a message.
    ''' </summary>
    Private Shared LayerGrid As DataGridView
    ''' <summary>
    ''' The single search window. A hidden instance is disposed and replaced on the next
    ''' mapsearchFormShow, and a visible one is reused as is.
    ''' </summary>
    Private Shared MapForm As Form


    ''' <summary>
    ''' Makes two passes over the same layers. The first writes one style block per distinct
    ''' polyline colour or block name, and the second writes one record per polyline, line or block
    ''' insert, so every style text comes before any record.
    ''' </summary>
    Public Shared Function SaveMapCoordtoKML(ByVal PATH1 As Object)
        ' The second argument True opens the file in append mode, so an existing file at PATH1 is
        ' extended rather than replaced; two calls on one path leave two full documents in it. The
        ' Using block flushes and closes the writer even when a cast below throws.
        Using sw As New System.IO.StreamWriter(PATH1, True)
        ' Fixed header lines, written before any entity so that the style and record blocks follow
        ' them.
        sw.WriteLine(StringTable.CachedText181())
        sw.WriteLine(StringTable.CachedText182())
        sw.WriteLine(StringTable.CachedText183())
        sw.WriteLine(StringTable.CachedText184())
        sw.WriteLine(StringTable.CachedText185())
        sw.WriteLine(StringTable.CachedText186())
        sw.WriteLine(StringTable.CachedText187())
        sw.WriteLine(StringTable.CachedText188())
        sw.WriteLine(StringTable.CachedText189())
        sw.WriteLine(StringTable.CachedText190())
        sw.WriteLine(StringTable.CachedText191())
        sw.WriteLine(StringTable.CachedText192())
        sw.WriteLine(StringTable.CachedText193())
        sw.WriteLine(StringTable.CachedText194())
        sw.WriteLine(StringTable.CachedText195())
        ' Holds the keys of style blocks already written, so many entities sharing one colour or
        ' one block produce a single style block.
        Dim addedstyles As New ArrayList
        ' Layers come from a late-bound property of the active document (CallByName with
        ' CachedText29). The second pass repeats the same visible-and-not-frozen filter, so both
        ' passes see the same entities.
        For Each lay1 As ObjLib.Layers In CallByName(ObjLib.DrawingSession.ActiveDoc1, StringTable.CachedText29(), CallType.Get).Layers1.ListOfItems
            If lay1.IsVisible = True And lay1.isFrozen = False Then
                For Each p1 As IntPtr In lay1.CollectionEntities
                    ' Each IntPtr in CollectionEntities is a GCHandle. FromIntPtr only rebuilds
                    ' the handle and Target returns the entity; the handle is not freed here.
                    Dim handleobject1 As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(p1)
                    Dim baseitem As ObjLib.Entity = CType(handleobject1.Target, ObjLib.Entity)
                    ' Only polylines and block inserts get a style block; lines and other types
                    ' are skipped in this pass.
                    Select Case baseitem.Type
                        Case ObjectTypeEnum.Polyline
                            Dim polyline1 As ObjLib.PolyLineObj = CType(baseitem, ObjLib.PolyLineObj)
                            ' ToHtml of a colour made with FromArgb has no known name, so it gives
                            ' "#RRGGBB" text, e.g. R=255, G=128, B=0 gives "#FF8000".
                            ' CachedText196 is then replaced by CachedText12 before the text
                            ' becomes a key and part of the style.
                            Dim cizgirenk1 As String = ColorTranslator.ToHtml(Color.FromArgb(CType(polyline1._Color.R, Integer), CType(polyline1._Color.G, Integer), CType(polyline1._Color.B, Integer))).Replace(StringTable.CachedText196(), StringTable.CachedText12())
                            ' Colour keys carry the CachedText89 prefix, which keeps them apart
                            ' from the unprefixed block-name keys held in the same list.
                            If addedstyles.Contains(StringTable.CachedText89() & cizgirenk1) = False Then
                                sw.WriteLine(StringTable.CachedText197() & cizgirenk1 & StringTable.CachedText198())
                                sw.WriteLine(StringTable.CachedText188())
                                sw.WriteLine(StringTable.CachedText199() & cizgirenk1 & StringTable.CachedText200())
                                sw.WriteLine(StringTable.CachedText190())
                                sw.WriteLine(StringTable.CachedText191())
                                sw.WriteLine(StringTable.CachedText192())
                                sw.WriteLine(StringTable.CachedText201() & cizgirenk1 & StringTable.CachedText200())
                                sw.WriteLine(StringTable.CachedText194())
                                sw.WriteLine(StringTable.CachedText195())
                                addedstyles.Add(StringTable.CachedText89() & cizgirenk1)
                            End If
                        Case ObjectTypeEnum.BlockInsert
                            Dim simbol1 As ObjLib.BlockInsert = CType(baseitem, ObjLib.BlockInsert)
                            If addedstyles.Contains(simbol1.blok1.Name) = False Then
                                ' SecurityElement.Escape turns the XML special characters into
                                ' entities, so a block name containing them cannot break the
                                ' markup. The unescaped name is what gets stored as the key.
                                sw.WriteLine(StringTable.CachedText202() & System.Security.SecurityElement.Escape(simbol1.blok1.Name) & StringTable.CachedText198())
                                sw.WriteLine(StringTable.CachedText203())
                                sw.WriteLine(StringTable.CachedText204())
                                sw.WriteLine(StringTable.CachedText205() & System.Security.SecurityElement.Escape(simbol1.blok1.Name) & StringTable.CachedText206())
                                sw.WriteLine(StringTable.CachedText207())
                                sw.WriteLine(StringTable.CachedText208())
                                sw.WriteLine(StringTable.CachedText209())
                                addedstyles.Add(simbol1.blok1.Name)
                            End If
                    End Select
                Next
            End If
        Next
        ';FOLDER & PLACEMARK GEN.START
        For Each lay1 As ObjLib.Layers In CallByName(ObjLib.DrawingSession.ActiveDoc1, StringTable.CachedText29(), CallType.Get).Layers1.ListOfItems
            ' Records are written in layer order, then entity order. Because both passes filter
            ' the same way, each polyline colour and block name referenced here had its style
            ' block written above.
            If lay1.IsVisible = True And lay1.isFrozen = False Then
                For Each p1 As IntPtr In lay1.CollectionEntities
                    Dim handleobject1 As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(p1)
                    Dim baseitem As ObjLib.Entity = CType(handleobject1.Target, ObjLib.Entity)
                    Select Case baseitem.Type
                        Case ObjectTypeEnum.Polyline
                            Dim polyline1 As ObjLib.PolyLineObj = CType(baseitem, ObjLib.PolyLineObj)
                            Dim cizgirenk1 As String = ColorTranslator.ToHtml(Color.FromArgb(CType(polyline1._Color.R, Integer), CType(polyline1._Color.G, Integer), CType(polyline1._Color.B, Integer)))
                            sw.WriteLine(StringTable.CachedText210())
                            sw.WriteLine(StringTable.CachedText211())
                            sw.WriteLine(StringTable.CachedText212())
                            sw.WriteLine(StringTable.CachedText213())
                            sw.WriteLine(StringTable.CachedText214())
                            Dim polyvert11 As ObjLib.Vector
                            ' Each vertex gives one coordinate line. A polyline with no points
                            ' still gets its opening and closing lines, with nothing between them.
                            For i = 0 To polyline1.Points.Count - 1
                                Dim Coordinates As String = StringTable.CachedText12()
                                polyvert11 = polyline1.Points(i).Location
                                ' X and Y are divided by their scales, shifted by kaydirvec and
                                ' divided by 100000000, while Z is written unchanged. E.g. X=500,
                                ' yatayscale=2, kaydirvec.x=3000000000 gives (250 + 3000000000) /
                                ' 100000000 = 30.0000025. Any CachedText18 inside a number is
                                ' swapped for CachedText19 before CachedText18 joins the three
                                ' fields.
                                Coordinates = (((polyvert11.X / yatayscale) + kaydirvec.x) / 100000000).ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19()) & StringTable.CachedText18() & (((polyvert11.Y / dikeyscale) + kaydirvec.y) / 100000000).ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19()) & StringTable.CachedText18() & polyvert11.Z.ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19()) & StringTable.CachedText58()
                                sw.WriteLine(StringTable.CachedText215() & Coordinates)
                            Next
                            sw.WriteLine(StringTable.CachedText216())
                            sw.WriteLine(StringTable.CachedText217())
                            sw.WriteLine(StringTable.CachedText218())
                        Case ObjectTypeEnum.Line
                            Dim line1 As ObjLib.Line = CType(baseitem, ObjLib.Line)
                            Dim cizgirenk1 As String = ColorTranslator.ToHtml(Color.FromArgb(CType(line1._Color.R, Integer), CType(line1._Color.G, Integer), CType(line1._Color.B, Integer)))
                            sw.WriteLine(StringTable.CachedText210())
                            sw.WriteLine(StringTable.CachedText219())
                            sw.WriteLine(StringTable.CachedText220())
                            sw.WriteLine(StringTable.CachedText221())
                            sw.WriteLine(StringTable.CachedText222())
                            Dim Coordinates As String = StringTable.CachedText12()
                            ' Uses the same conversion as polyline vertices, applied to the start
                            ' point and then the end point, giving a record with two coordinate
                            ' lines.
                            Coordinates = (((line1.StartPt.X / yatayscale) + kaydirvec.x) / 100000000).ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19()) & StringTable.CachedText18() & (((line1.StartPt.Y / dikeyscale) + kaydirvec.y) / 100000000).ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19()) & StringTable.CachedText18() & line1.StartPt.Z.ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19()) & StringTable.CachedText58()
                            sw.WriteLine(StringTable.CachedText223() & Coordinates)
                            Coordinates = (((line1.EndPt.X / yatayscale) + kaydirvec.x) / 100000000).ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19()) & StringTable.CachedText18() & (((line1.EndPt.Y / dikeyscale) + kaydirvec.y) / 100000000).ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19()) & StringTable.CachedText18() & line1.EndPt.Z.ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19()) & StringTable.CachedText58()
                            sw.WriteLine(StringTable.CachedText223() & Coordinates)
                            sw.WriteLine(StringTable.CachedText224())
                            sw.WriteLine(StringTable.CachedText225())
                            sw.WriteLine(StringTable.CachedText218())
                        Case ObjectTypeEnum.BlockInsert
                            Dim simbol1 As ObjLib.BlockInsert = CType(baseitem, ObjLib.BlockInsert)
                            Dim namestyle1 As String = StringTable.CachedText12()
                            Dim descriptionstyle1 As String = StringTable.CachedText12()
                            ' Only the first attribute is read, looked up with the key "0", and
                            ' the loop exits after it. Its DefaultValue is split on CachedText111:
                            ' the first piece becomes the name and the second, when present, the
                            ' description, while later pieces are dropped. With no attributes,
                            ' both keep their initial CachedText12.
                            If simbol1.Attributes IsNot Nothing Then
                                For i = 0 To simbol1.Attributes.Count - 1
                                    Dim splitstr As String() = simbol1.Attributes(CType(i, String)).DefaultValue.Split(StringTable.CachedText111())
                                    namestyle1 = splitstr(0)
                                    If splitstr.Count > 1 Then
                                        descriptionstyle1 = splitstr(1)
                                    End If
                                    Exit For
                                Next
                            End If
                            sw.WriteLine(StringTable.CachedText210())
                            ' The attribute parts and the block name are user text placed inside
                            ' markup, so each is escaped.
                            sw.WriteLine(StringTable.CachedText227() & System.Security.SecurityElement.Escape(namestyle1) & StringTable.CachedText228())
                            sw.WriteLine(StringTable.CachedText229() & System.Security.SecurityElement.Escape(descriptionstyle1) & StringTable.CachedText230())
                            sw.WriteLine(StringTable.CachedText231() & System.Security.SecurityElement.Escape(simbol1.blok1.Name) & StringTable.CachedText232())
                            sw.WriteLine(StringTable.CachedText233())
                            sw.WriteLine(StringTable.CachedText222())
                            Dim Coordinates As String = StringTable.CachedText12()
                            ' The insertion origin is the record's single point, converted like
                            ' the vertices above.
                            Coordinates = (((simbol1.Origin.X / yatayscale) + kaydirvec.x) / 100000000).ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19()) & StringTable.CachedText18() & (((simbol1.Origin.Y / dikeyscale) + kaydirvec.y) / 100000000).ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19()) & StringTable.CachedText18() & simbol1.Origin.Z.ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19()) & StringTable.CachedText58()
                            sw.WriteLine(StringTable.CachedText223() & Coordinates)
                            sw.WriteLine(StringTable.CachedText224())
                            sw.WriteLine(StringTable.CachedText234())
                            sw.WriteLine(StringTable.CachedText218())
                    End Select
                Next
            End If
        Next
        ';FOLDER & PLACEMARK GEN.END
        sw.WriteLine(StringTable.CachedText235())
        sw.WriteLine(StringTable.CachedText236())
        End Using

    End Function


    ''' <summary>
    ''' Changes only entities that are selected, on visible unfrozen layers, and of polyline type;
    ''' every other type falls through the Select Case untouched.
    ''' </summary>
    Public Shared Sub MapElevationUpdate()

        For Each lay1 As ObjLib.Layers In CallByName(ObjLib.DrawingSession.ActiveDoc1, StringTable.CachedText29(), CallType.Get).Layers1.ListOfItems
            If lay1.IsVisible = True And lay1.isFrozen = False Then

                For Each p1 As IntPtr In lay1.CollectionEntities
                    Dim handleobject1 As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(p1)
                    Dim baseitem As ObjLib.Entity = CType(handleobject1.Target, ObjLib.Entity)
                    If baseitem.Selected = False Then Continue For
                    Select Case baseitem.Type
                        Case ObjectTypeEnum.Polyline
                            Dim polyline1 As ObjLib.PolyLineObj = CType(baseitem, ObjLib.PolyLineObj)
                            ' The Try wraps one polyline, so a failure shows its message and the
                            ' loop moves on to the next selected polyline.
                            Try
                                Dim vectorlist1 As New List(Of ObjLib.Vector)

                                For i = 0 To polyline1.Points.Count - 1
                                    Dim polyvert11 As ObjLib.Vector = polyline1.Points(i).Location
                                    ' Uses the same drawing-to-map conversion as
                                    ' SaveMapCoordtoKML, but swapped: the X-derived value goes
                                    ' into y and the Y-derived one into x. Each vector therefore
                                    ' holds the Y-derived value first, with Z set to 0.
                                    Dim y = ((polyvert11.X / yatayscale) + kaydirvec.x) / 100000000
                                    Dim x = ((polyvert11.Y / dikeyscale) + kaydirvec.y) / 100000000
                                    vectorlist1.Add(New ObjLib.Vector(x, y, 0))
                                Next

                                ' Results are matched back to the vertices by index, so the array
                                ' needs at least one entry per vertex; a shorter one raises
                                ' IndexOutOfRangeException, which the Catch shows. With one or no
                                ' results nothing changes.
                                Dim elevations1 As ObjLib.Vector() = map_get_elevation(vectorlist1.ToArray())
                                If elevations1.Count > 1 Then
                                    For i = 0 To polyline1.Points.Count - 1
                                        polyline1.Points(i).Location.Z = elevations1(i).Z
                                    Next
                                    ' Shows one message box per updated polyline.
                                    MsgBox(StringTable.CachedText237())
                                End If
                            Catch ex As Exception
                                MsgBox(ex.Message)
                            End Try


                    End Select
                Next
            End If
        Next

    End Sub


    ''' <summary>
    ''' Builds one polyline from a text file holding one vertex per line, using the document's
    ''' current line type, default colour, default weight and active layer, each read once at the
    ''' start.
    ''' </summary>
    Public Shared Function ConvertMapCoordtoPolyline(ByVal PATH1 As Object)
        Dim cizgitipi1 As ObjLib.CizgiTipi = CallByName(ObjLib.DrawingSession.ActiveDoc1, StringTable.CachedText29(), CallType.Get).cizgitipi1
        Dim cizgirenk1 As ObjLib.AciColor = CallByName(ObjLib.DrawingSession.ActiveDoc1, StringTable.CachedText29(), CallType.Get).DefaultLineColor1
        Dim cizgikalinlik1 As ObjLib.LineWeight = CType(CallByName(ObjLib.DrawingSession.ActiveDoc1, StringTable.CachedText29(), CallType.Get).DefaultLineWeight1, ObjLib.LineWeight)
        Dim aktlay1 As ObjLib.Layers = CallByName(ObjLib.DrawingSession.ActiveDoc1, StringTable.CachedText29(), CallType.Get).AktifLayer
        Dim dosyaoku As New List(Of String)
        Dim strArr() As String
        ' FileMode.Open throws if PATH1 does not exist, and nothing here catches it. The text is
        ' decoded with Windows code page 1254.
        Using fs1 As New System.IO.FileStream(PATH1, IO.FileMode.Open)
        Using sr1 As New System.IO.StreamReader(fs1, System.Text.Encoding.GetEncoding(1254))
        Dim linecapstyle As Boolean = False
        Dim linedashstyle2 As Boolean = False
        ' The array starts with one slot and nn12 starts at -1. nn12 becomes the index of the
        ' current line, and ReDim Preserve grows the array from the second line on, so
        ' polyvertices1(nn12) always exists.
        Dim polyvertices1(0) As ObjLib.PolylineVertex
        Dim nn12 As Integer = -1
        Dim x1 As Double
        Dim y1 As Double
        Dim z1 As Double
        ' Peek returns -1 at the end of the stream, so the loop reads every remaining line.
        Do While sr1.Peek >= 0
            ' Each line needs at least two CachedText119-separated fields; a blank or single-field
            ' line makes strArr(1) throw.
            strArr = Split(sr1.ReadLine, StringTable.CachedText119())
            nn12 = nn12 + 1
            If nn12 > 0 Then ReDim Preserve polyvertices1(nn12)
            strArr(0) = strArr(0).Replace(StringTable.CachedText19(), StringTable.CachedText18())
            strArr(1) = strArr(1).Replace(StringTable.CachedText19(), StringTable.CachedText18())
            ' CDbl reads the number with the current culture's decimal mark, which the replaced
            ' separator now is.
            y1 = CDbl(strArr(0))
            ' The first field becomes the vector's Y and the second its X.
            Dim x As Double = CDbl(strArr(1))
            ' z1 is declared outside the loop and never reset, so a line without a third field
            ' reuses the previous line's Z, or 0 if no third field has been read yet.
            If strArr.Count > 2 Then
                strArr(2) = strArr(2).Replace(StringTable.CachedText19(), StringTable.CachedText18())
                z1 = CDbl(strArr(2))
            End If
            ' Reverses the save conversion: multiply by 100000000, subtract kaydirvec, then
            ' multiply by the scales. E.g. a second field of 30.0000025 with
            ' kaydirvec.x=3000000000 and yatayscale=2 gives about (3000000250 - 3000000000) * 2 =
            ' 500.
            Dim vect1 As ObjLib.Vector = New ObjLib.Vector(x, y1, 0) * 100000000
            Dim vect2 As ObjLib.Vector = vect1 - CType(kaydirvec, ObjLib.Vector)
            vect2.X *= yatayscale
            vect2.Y *= dikeyscale
            vect2.Z = z1
            polyvertices1(nn12).Location = vect2
        Loop
        ' The polyline gets a fresh id from GetGlID, with linecapstyle and linedashstyle2 left
        ' False. regen runs once all vertices are set.
        Dim polyline2 As New ObjLib.PolyLineObj(ObjectTypeEnum.Polyline, ObjLib.DrawingSession.GetGlID(), polyvertices1, linecapstyle, aktlay1, cizgirenk1, linedashstyle2, cizgitipi1, cizgikalinlik1)
        polyline2.regen()
        End Using
        End Using
    End Function


    Public Shared Sub mapsearchFormShow(ByVal pos As Point)

        ' A closed or hidden window is disposed so that a new one is built below; a visible one is
        ' left as it is.
        If MapForm IsNot Nothing Then
            If MapForm.Visible = False Then
                MapForm.Dispose()
                MapForm = Nothing
            End If
        End If

        If MapForm Is Nothing Then
            MapForm = New Form
            MapForm.ShowInTaskbar = False
            LayerGrid = New DataGridView
            LayerGrid.Dock = DockStyle.Fill
            Dim SearchBox As New TextBox
            SearchBox.Dock = DockStyle.Top
            SearchBox.Font = New Font(SearchBox.Font.FontFamily, 12)
            MapForm.Controls.Add(SearchBox)
            MapForm.Controls.Add(LayerGrid)
            ' BringToFront puts the grid first in z-order, so WinForms docks it last and its Fill
            ' takes only the space left below the top-docked search box.
            LayerGrid.BringToFront()
            LayerGrid.BorderStyle = BorderStyle.None
            LayerGrid.GridColor = Color.White

            AddHandler SearchBox.KeyDown, AddressOf OnSearchKeyDown
            AddHandler LayerGrid.CellContentClick, AddressOf OnCellClicked
            AddHandler LayerGrid.KeyDown, AddressOf OnResultKeyDown

            MapForm.FormBorderStyle = FormBorderStyle.SizableToolWindow
            MapForm.StartPosition = FormStartPosition.Manual
            MapForm.Location = pos
            MapForm.Width = 250
            MapForm.Text = StringTable.CachedText238()
            ' Shown modeless with the main form as owner, so it stays above that form and closes
            ' with it.
            MapForm.Show(CType(ObjLib.DrawingSession.ActiveMainform1, IWin32Window))
        End If

    End Sub


    ''' <summary>
    ''' Queries a web service and returns the first usable place name. When searchyap is True it
    ''' also lists every place in LayerGrid.
    ''' </summary>
    Public Shared Function mapsearchstart(ByVal searchyap As Boolean, ByVal searchtext As String) As String

        ' CachedText240 is replaced by CachedText12 in the search text, which is then
        ' percent-encoded with EscapeDataString and appended to CachedText239.
        Dim addr As String = StringTable.CachedText239() & Uri.EscapeDataString(searchtext.Replace(StringTable.CachedText240(), StringTable.CachedText12()))
        Try
            Dim client As New ExtendedWebClient(1800)
            client.Headers.Add(StringTable.CachedText241(), StringTable.CachedText242())
            client.Headers.Add(StringTable.CachedText243(), StringTable.CachedText244())
            client.Headers.Add(StringTable.CachedText245(), StringTable.CachedText246())
            ' SecurityProtocol is process-wide, so this also applies to later
            ' ServicePointManager-based connections elsewhere in the application.
            System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
            Dim output As String = client.DownloadString(addr)
            ' In a single-line If, both statements joined by the colon depend on the condition.
            ' The grid is cleared only after a successful download, so a failed request keeps the
            ' old results.
            If searchyap = True Then LayerGrid.Columns.Clear() : LayerGrid.Rows.Clear()

            If searchyap = True Then
                LayerGrid.AutoGenerateColumns = False
                LayerGrid.RowHeadersVisible = False
                LayerGrid.MultiSelect = False
                LayerGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                LayerGrid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
                LayerGrid.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                Dim clmn1 As New DataGridViewTextBoxColumn
                clmn1.HeaderText = StringTable.CachedText247()
                clmn1.ReadOnly = True
                clmn1.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                ' FillWeight 15 against 100 splits the width about 15:115, giving the first column
                ' roughly 13% of the grid.
                clmn1.FillWeight = 15
                LayerGrid.Columns.Add(clmn1)
                clmn1 = New DataGridViewTextBoxColumn
                clmn1.HeaderText = StringTable.CachedText248()
                clmn1.ReadOnly = True
                clmn1.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                clmn1.FillWeight = 100
                LayerGrid.Columns.Add(clmn1)
            End If

            Dim xmlDoc As New Xml.XmlDocument()
            xmlDoc.LoadXml(output)
            ' GetElementsByTagName returns matching elements at any depth.
            Dim placeList As Xml.XmlNodeList = xmlDoc.GetElementsByTagName(StringTable.CachedText249())
            Dim addr1 As String = StringTable.CachedText12()
            For Each Place1 As Xml.XmlNode In placeList
                ' Splitting the element's markup on double quotes puts each attribute name in one
                ' piece and its value in the next, so a piece matching a known key takes its value
                ' from i2 + 1. Attributes of child elements are scanned the same way, and a later
                ' match overwrites an earlier one.
                Dim strArr1() As String = Place1.OuterXml.ToString.Split(""""c)
                Dim placename As String = StringTable.CachedText12()
                Dim xval As Double = 0
                Dim yval As Double = 0
                For i2 = 0 To strArr1.Count - 1
                    Select Case strArr1(i2).Trim
                        Case StringTable.CachedText250()
                            ' CachedText19 is turned into CachedText18, then the string converts
                            ' implicitly to Double with the current culture. A value that does not
                            ' parse throws and ends the whole search in the Catch.
                            xval = strArr1(i2 + 1).Replace(StringTable.CachedText19(), StringTable.CachedText18())
                            Continue For
                        Case StringTable.CachedText251()
                            yval = strArr1(i2 + 1).Replace(StringTable.CachedText19(), StringTable.CachedText18())
                            Continue For
                        Case StringTable.CachedText252()
                            placename = strArr1(i2 + 1)
                            Continue For
                        Case StringTable.CachedText253()
                            Dim addresstype As String = strArr1(i2 + 1)
                            Continue For
                    End Select
                Next
                ' Places whose name stays CachedText12 are left out of both the grid and the
                ' return value.
                If placename <> StringTable.CachedText12() Then
                    If searchyap = True Then
                        ' The first cell holds the row count before the add and serves as a
                        ' running number.
                        Dim i1 As Integer = LayerGrid.Rows.Count
                        Dim xval1 As String = xval.ToString
                        Dim yval1 As String = yval.ToString
                        ' For display the earlier replacement is reversed, turning CachedText18
                        ' back into CachedText19.
                        If xval1.Contains(StringTable.CachedText18()) = True Then xval1 = xval1.Replace(StringTable.CachedText18(), StringTable.CachedText19())
                        If yval1.Contains(StringTable.CachedText18()) = True Then yval1 = yval1.Replace(StringTable.CachedText18(), StringTable.CachedText19())
                        LayerGrid.Rows.Add(New Object() {i1, placename & StringTable.CachedText254() & xval1 & StringTable.CachedText255() & yval1})
                    End If
                    ' Only the first kept place sets addr1, so the result is the first name in
                    ' document order, even when searchyap is False and the grid is untouched.
                    If addr1 = StringTable.CachedText12() Then addr1 = placename
                End If
            Next
            Return addr1
        Catch ex As Exception
            ' Any failure (download, XML parse, number conversion, missing grid) shows its message
            ' and makes the function return CachedText12.
            MsgBox(ex.Message)
        End Try
        Return StringTable.CachedText12()
    End Function

End Class
