' Moves drawing geometry between drawing units and geographic coordinates: it builds a distance
' and elevation profile from a polyline, writes visible polylines, lines and blocks to a KML file,
' fills polyline vertex heights from an elevation lookup, reads a coordinate text file back into a
' polyline, and opens a small search window. Every conversion uses the same shared values: a
' drawing point maps to longitude (pt.X / yatayscale + kaydirvec.X) / 100000000 and latitude (pt.Y
' / dikeyscale + kaydirvec.Y) / 100000000. ConvertMapCoordtoPolyline applies the exact inverse, so
' a change to the formula must be made everywhere or round trips stop matching. New entities take
' the active document's current layer, color, line type and line weight. The loops over the
' document consider only layers that are visible and not frozen.
Imports DotNetCoords
Imports ObjLib
Imports ObjLib.DrawingSession

Partial Public Class setcadmapclass


    ''' <summary>
    ''' Builds a profile from a polyline and ignores entities of any other type. The horizontal
    ''' position is the running ground distance along the vertices and the vertical position is each
    ''' vertex's Z. Each pair of consecutive vertices is converted to latitude and longitude,
    ''' measured with DotNetCoords' LatLng.Distance, and multiplied by 1000. A new polyline draws
    ''' the profile, and one vertical line drops from each profile vertex to Y = 0.
    ''' </summary>
    Public Shared Function MapMakeProfile(SelectedObj As Entity)
        Select Case SelectedObj.Type
            Case Is = ObjectType.PolyLineObj
                Dim OutList = New List(Of Vector)
                Dim deltaHor As Double = 0
                Dim onceki As Vector
                With CType(SelectedObj, PolyLineObj)
                    For i = 0 To .Points.Count - 1
                        Dim pt = .Points(i).Location
                        ' deltax is the longitude and deltaY the latitude, as the LatLng arguments
                        ' below show; the same mapping is used throughout this class.
                        Dim deltax = (pt.X / yatayscale + kaydirvec.X) / 100000000
                        Dim deltaY = (pt.Y / dikeyscale + kaydirvec.Y) / 100000000
                        Dim deltaver = pt.Z
                        Dim mesafeno As Double = 0
                        ' The first vertex has no predecessor, so its segment length stays 0 and
                        ' the profile starts at X = 0.
                        If i > 0 Then
                            mesafeno = New LatLng(onceki.Y, onceki.X).Distance(New LatLng(CDbl(deltaY), CDbl(deltax)))
                            deltaHor += mesafeno
                        End If
                        ' Each entry holds the length of the segment that ends at this vertex,
                        ' scaled by 1000, plus the vertex height. It is not the running total.
                        OutList.Add(New Vector(mesafeno * 1000, deltaver, 0))
                        ' onceki keeps this vertex's converted position so the next iteration can
                        ' measure the segment to it.
                        onceki = New Vector(CDbl(deltax), CDbl(deltaY), deltaver)
                    Next

                    Dim newpoints(OutList.Count - 1) As PolylineVertex
                    Dim sonmesafe As Double = 0
                    ' Turns segment lengths into cumulative stations, since sonmesafe is the sum
                    ' of the earlier segments. Segment lengths 0, 5 and 3 give X positions 0, 5
                    ' and 8.
                    For i = 0 To OutList.Count - 1
                        newpoints(i).Location = New Vector(OutList(i).X + sonmesafe, OutList(i).Y, 0)
                        sonmesafe += OutList(i).X
                    Next
                    Dim lt As CizgiTipi = ActiveDoc1.Objects.LineTypes
                    Dim Color1 As AciColor = ActiveDoc1.Objects.Color
                    Dim lw1 As LineWeight = ActiveDoc1.Objects.LineWeight
                    Dim layer1 As Layers = ActiveDoc1.Objects.currentlayer
                    ' The profile polyline is open and uses the document's current layer, color,
                    ' line type and weight.
                    Dim NewObject = New PolyLineObj(ObjectType.PolyLineObj, GetGlID(), newpoints, False, layer1, Color1, False, lt, lw1)
                    NewObject.regen()
                    ' The running total is reset so the vertical lines land on the same stations
                    ' as the profile vertices.
                    sonmesafe = 0
                    For i = 0 To OutList.Count - 1
                        Dim p1 = New Vector(OutList(i).X + sonmesafe, OutList(i).Y, 0)
                        ' p2 lies on the profile's baseline at Y = 0, directly below the profile
                        ' point.
                        Dim p2 = New Vector(OutList(i).X + sonmesafe, 0, 0)
                        Dim oline As New Line(p1, p2, 0, GetGlID(), layer1, Color1, lt, lw1) : oline.regen()
                        sonmesafe += OutList(i).X
                    Next
                    OutList = Nothing
                    MsgBox(Resources.StringTable.CachedText180())
                End With
        End Select
    End Function
    ''' <summary>
    ''' Writes a KML document in two passes over the visible, unfrozen layers. The first pass emits
    ''' one style per distinct polyline color and per distinct block name. The second pass emits a
    ''' placemark for each polyline, line and block. The markup comes from the string table; only
    ''' the computed values shown here vary. The writer appends to PATH1, so an existing file keeps
    ''' its content and this output follows it. Returns Nothing.
    ''' </summary>
    Public Shared Function SaveMapCoordtoKML(PATH1)
        Using sr As New System.IO.StreamWriter(PATH1, True)
        sr.WriteLine(Resources.StringTable.CachedText181())
        sr.WriteLine(Resources.StringTable.CachedText182())
        sr.WriteLine(Resources.StringTable.CachedText183())
        sr.WriteLine(Resources.StringTable.CachedText184())
        sr.WriteLine(Resources.StringTable.CachedText185())
        sr.WriteLine(Resources.StringTable.CachedText186())
        sr.WriteLine(Resources.StringTable.CachedText187())
        sr.WriteLine(Resources.StringTable.CachedText188())
        sr.WriteLine(Resources.StringTable.CachedText189())
        sr.WriteLine(Resources.StringTable.CachedText190())
        sr.WriteLine(Resources.StringTable.CachedText191())
        sr.WriteLine(Resources.StringTable.CachedText192())
        sr.WriteLine(Resources.StringTable.CachedText193())
        sr.WriteLine(Resources.StringTable.CachedText194())
        sr.WriteLine(Resources.StringTable.CachedText195())
        ' listcolor records which styles have already been written, so each polyline color and
        ' each block name produces one style block. Polyline keys carry the CachedText89 prefix;
        ' block keys are the bare block name.
        Dim listcolor = New ArrayList
        For Each prj As Layers In ActiveDoc1.Objects.CollectionLayers.Values
            ' Both passes use the same layer filter, so the style pass sees every polyline and
            ' block that the placemark pass writes.
            If prj.IsVisible And prj.isFrozen = False Then
                For Each eski As System.Runtime.InteropServices.GCHandle In prj.CollectionEntities
                    Dim qx = CType(eski.Target, Entity)
                    Select Case qx.Type
                        Case Is = ObjectType.PolyLineObj
                            With CType(qx, PolyLineObj)
                                ' ColorTranslator.ToHtml turns an unnamed color built with
                                ' FromArgb into #RRGGBB form, so red 255, 0, 0 gives #FF0000.
                                ' CachedText196 is then replaced by CachedText12 before the text
                                ' forms the style identifier.
                                Dim ColorInfo As String = ColorTranslator.ToHtml(Color.FromArgb(._Color.R, ._Color.G, ._Color.B)).Replace(Resources.StringTable.CachedText196(), Resources.StringTable.CachedText12())
                                If Not listcolor.Contains(Resources.StringTable.CachedText89() + ColorInfo) Then
                                    sr.WriteLine(Resources.StringTable.CachedText197() + ColorInfo + Resources.StringTable.CachedText198())
                                    sr.WriteLine(Resources.StringTable.CachedText188())
                                    sr.WriteLine(Resources.StringTable.CachedText199() + ColorInfo + Resources.StringTable.CachedText200())
                                    sr.WriteLine(Resources.StringTable.CachedText190())
                                    sr.WriteLine(Resources.StringTable.CachedText191())
                                    sr.WriteLine(Resources.StringTable.CachedText192())
                                    sr.WriteLine(Resources.StringTable.CachedText201() + ColorInfo + Resources.StringTable.CachedText200())
                                    sr.WriteLine(Resources.StringTable.CachedText194())
                                    sr.WriteLine(Resources.StringTable.CachedText195())
                                    listcolor.Add(Resources.StringTable.CachedText89() + ColorInfo)
                                End If
                            End With
                        Case Is = ObjectType.Block
                            With CType(qx, BlockInsert)
                                ' Blocks get one style per block name. The name is XML-escaped
                                ' because it is written inside markup.
                                If Not listcolor.Contains(.blok1.Name) Then
                                    sr.WriteLine(Resources.StringTable.CachedText202() & System.Security.SecurityElement.Escape(.blok1.Name) & Resources.StringTable.CachedText198())
                                    sr.WriteLine(Resources.StringTable.CachedText203())
                                    sr.WriteLine(Resources.StringTable.CachedText204())
                                    sr.WriteLine(Resources.StringTable.CachedText205() & System.Security.SecurityElement.Escape(.blok1.Name) & Resources.StringTable.CachedText206())
                                    sr.WriteLine(Resources.StringTable.CachedText207())
                                    sr.WriteLine(Resources.StringTable.CachedText208())
                                    sr.WriteLine(Resources.StringTable.CachedText209())
                                    listcolor.Add(.blok1.Name)
                                End If
                            End With
                    End Select


                Next
            End If
        Next
        For Each prj As Layers In ActiveDoc1.Objects.CollectionLayers.Values
            If prj.IsVisible And prj.isFrozen = False Then
                For Each eski As System.Runtime.InteropServices.GCHandle In prj.CollectionEntities
                    Dim qx = CType(eski.Target, Entity)
                    Select Case qx.Type
                        Case Is = ObjectType.PolyLineObj
                            With CType(qx, PolyLineObj)
                                Dim ColorInfo As String = ColorTranslator.ToHtml(Color.FromArgb(._Color.R, ._Color.G, ._Color.B))
                                sr.WriteLine(Resources.StringTable.CachedText210())
                                sr.WriteLine(Resources.StringTable.CachedText211())
                                sr.WriteLine(Resources.StringTable.CachedText212())
                                sr.WriteLine(Resources.StringTable.CachedText213())
                                sr.WriteLine(Resources.StringTable.CachedText214())

                                ' Writes one coordinate line per vertex, in vertex order, each
                                ' built with the shared drawing-to-geographic conversion.
                                For i = 0 To .Points.Count - 1
                                    Dim satirdeger As String = Resources.StringTable.CachedText12()
                                    Dim pt = .Points(i).Location
                                    Dim deltax = (pt.X / yatayscale + kaydirvec.X) / 100000000
                                    Dim deltaY = (pt.Y / dikeyscale + kaydirvec.Y) / 100000000
                                    Dim deltaver = pt.Z
                                    ' Longitude, latitude and height are joined with CachedText18.
                                    ' Any CachedText18 inside a number's own text is first
                                    ' replaced with CachedText19, so the joining string separates
                                    ' only the three fields. Longitude comes first, which matches
                                    ' the longitude, latitude, altitude order that KML uses.
                                    satirdeger = deltax.ToString.Replace(Resources.StringTable.CachedText18(), Resources.StringTable.CachedText19()) & Resources.StringTable.CachedText18() & deltaY.ToString.Replace(Resources.StringTable.CachedText18(), Resources.StringTable.CachedText19()) & Resources.StringTable.CachedText18() & deltaver.ToString.Replace(Resources.StringTable.CachedText18(), Resources.StringTable.CachedText19()) & Resources.StringTable.CachedText58()
                                    sr.WriteLine(Resources.StringTable.CachedText215() & satirdeger)
                                Next
                                sr.WriteLine(Resources.StringTable.CachedText216())
                                sr.WriteLine(Resources.StringTable.CachedText217())
                                sr.WriteLine(Resources.StringTable.CachedText218())

                            End With
                        ' A line becomes a two-point placemark, start point then end point, with
                        ' the same conversion and formatting as polyline vertices.
                        Case Is = ObjectType.Line
                            With CType(qx, Line)
                                Dim ColorInfo As String = ColorTranslator.ToHtml(Color.FromArgb(._Color.R, ._Color.G, ._Color.B))
                                sr.WriteLine(Resources.StringTable.CachedText210())
                                sr.WriteLine(Resources.StringTable.CachedText219())
                                sr.WriteLine(Resources.StringTable.CachedText220())
                                sr.WriteLine(Resources.StringTable.CachedText221())
                                sr.WriteLine(Resources.StringTable.CachedText222())
                                Dim satirdeger As String = Resources.StringTable.CachedText12()
                                Dim pt = .StartPt
                                Dim deltax = (pt.X / yatayscale + kaydirvec.X) / 100000000
                                Dim deltaY = (pt.Y / dikeyscale + kaydirvec.Y) / 100000000
                                Dim deltaver = pt.Z
                                satirdeger = deltax.ToString.Replace(Resources.StringTable.CachedText18(), Resources.StringTable.CachedText19()) & Resources.StringTable.CachedText18() & deltaY.ToString.Replace(Resources.StringTable.CachedText18(), Resources.StringTable.CachedText19()) & Resources.StringTable.CachedText18() & deltaver.ToString.Replace(Resources.StringTable.CachedText18(), Resources.StringTable.CachedText19()) & Resources.StringTable.CachedText58()
                                sr.WriteLine(Resources.StringTable.CachedText223() & satirdeger)
                                pt = .EndPt
                                deltax = (pt.X / yatayscale + kaydirvec.X) / 100000000
                                deltaY = (pt.Y / dikeyscale + kaydirvec.Y) / 100000000
                                deltaver = pt.Z
                                satirdeger = deltax.ToString.Replace(Resources.StringTable.CachedText18(), Resources.StringTable.CachedText19()) & Resources.StringTable.CachedText18() & deltaY.ToString.Replace(Resources.StringTable.CachedText18(), Resources.StringTable.CachedText19()) & Resources.StringTable.CachedText18() & deltaver.ToString.Replace(Resources.StringTable.CachedText18(), Resources.StringTable.CachedText19()) & Resources.StringTable.CachedText58()
                                sr.WriteLine(Resources.StringTable.CachedText223() & satirdeger)
                                sr.WriteLine(Resources.StringTable.CachedText224())
                                sr.WriteLine(Resources.StringTable.CachedText225())
                                sr.WriteLine(Resources.StringTable.CachedText218())
                            End With
                        ' A block becomes a single-point placemark at its insertion origin.
                        Case Is = ObjectType.Block
                            With CType(qx, BlockInsert)
                                Dim ColorInfo As String = Resources.StringTable.CachedText12()
                                Dim Tag As String = Resources.StringTable.CachedText12()
                                ' Only the attribute keyed "0" is read, because the loop exits
                                ' after its first pass. Its default value is split on
                                ' CachedText111: the first part is written where ColorInfo goes
                                ' and the second part, when present, as Tag. With no attributes,
                                ' both keep their CachedText12 starting value.
                                If Not .Attributes Is Nothing Then
                                    For i = 0 To .Attributes.Count - 1
                                        Dim Values() As String = .Attributes(CStr(i)).DefaultValue.Split(Resources.StringTable.CachedText111())
                                        ColorInfo = Values(0)
                                        If Values.Count > 1 Then
                                            Tag = Values(1)
                                        End If
                                        Exit For
                                    Next
                                End If


                                sr.WriteLine(Resources.StringTable.CachedText210())
                                ' Attribute text and block name are free text, so each is
                                ' XML-escaped before it is placed in markup.
                                sr.WriteLine(Resources.StringTable.CachedText227() & System.Security.SecurityElement.Escape(ColorInfo) & Resources.StringTable.CachedText228())
                                sr.WriteLine(Resources.StringTable.CachedText229() & System.Security.SecurityElement.Escape(Tag) & Resources.StringTable.CachedText230())
                                sr.WriteLine(Resources.StringTable.CachedText231() & System.Security.SecurityElement.Escape(.blok1.Name) & Resources.StringTable.CachedText232())
                                sr.WriteLine(Resources.StringTable.CachedText233())
                                sr.WriteLine(Resources.StringTable.CachedText222())
                                Dim satirdeger As String = Resources.StringTable.CachedText12()
                                Dim pt = .Origin
                                Dim deltax = (pt.X / yatayscale + kaydirvec.X) / 100000000
                                Dim deltaY = (pt.Y / dikeyscale + kaydirvec.Y) / 100000000
                                Dim deltaver = pt.Z
                                satirdeger = deltax.ToString.Replace(Resources.StringTable.CachedText18(), Resources.StringTable.CachedText19()) & Resources.StringTable.CachedText18() & deltaY.ToString.Replace(Resources.StringTable.CachedText18(), Resources.StringTable.CachedText19()) & Resources.StringTable.CachedText18() & deltaver.ToString.Replace(Resources.StringTable.CachedText18(), Resources.StringTable.CachedText19()) & Resources.StringTable.CachedText58()
                                sr.WriteLine(Resources.StringTable.CachedText223() & satirdeger)
                                sr.WriteLine(Resources.StringTable.CachedText224())
                                sr.WriteLine(Resources.StringTable.CachedText234())
                                sr.WriteLine(Resources.StringTable.CachedText218())
                            End With
                    End Select


                Next
            End If
        Next
        ' These closing lines end the document after both passes; the Using block then flushes and
        ' closes the file.
        sr.WriteLine(Resources.StringTable.CachedText235())
        sr.WriteLine(Resources.StringTable.CachedText236())
        End Using
        SaveMapCoordtoKML = Nothing
    End Function
    ''' <summary>
    ''' Replaces the Z of each vertex of every selected polyline on a visible, unfrozen layer with
    ''' heights from map_get_elevation. Each polyline is handled on its own. Any exception for one
    ''' polyline, including one from the lookup, is shown in a message box, and the loop moves on to
    ''' the remaining entities.
    ''' </summary>
    Public Shared Sub MapElevationUpdate()
        For Each prj As Layers In ActiveDoc1.Objects.CollectionLayers.Values
            If prj.IsVisible And prj.isFrozen = False Then
                For Each eski As System.Runtime.InteropServices.GCHandle In prj.CollectionEntities
                    Dim qx = CType(eski.Target, Entity)
                    If qx.Selected Then
                        Select Case qx.Type
                            Case Is = ObjectType.PolyLineObj
                                With CType(qx, PolyLineObj)

                                    Try
                                        Dim PathList = New List(Of Vector)
                                        For i = 0 To .Points.Count - 1
                                            Dim pt = .Points(i).Location
                                            Dim deltax = (pt.X / yatayscale + kaydirvec.X) / 100000000
                                            Dim deltaY = (pt.Y / dikeyscale + kaydirvec.Y) / 100000000
                                            ' The lookup points store latitude in X and longitude
                                            ' in Y, the reverse of the order written to KML.
                                            PathList.Add(New Vector(CDbl(deltaY), CDbl(deltax), 0))
                                        Next
                                        Dim results = map_get_elevation(PathList.ToArray())
                                        ' Heights are written back only when more than one result
                                        ' returns, so a single result or none leaves the polyline
                                        ' unchanged. Results are matched to vertices by index:
                                        ' result i sets the height of vertex i.
                                        If results.Count > 1 Then
                                            For i = 0 To .Points.Count - 1
                                                .Points(i).Location.Z = results(i).Z
                                            Next
                                            ' The confirmation appears once for each polyline that
                                            ' was updated.
                                            MsgBox(Resources.StringTable.CachedText237())
                                        End If
                                    Catch ex As Exception
                                        MsgBox(ex.Message)
                                    End Try
                                End With
                        End Select
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reads a text file of coordinates, one point per line, and creates one open polyline from all
    ''' of them with the document's current drawing settings. Each line holds latitude, longitude
    ''' and an optional height, separated by CachedText119. Latitude and longitude go back to
    ''' drawing units through the exact inverse of the export conversion. Returns Nothing.
    ''' </summary>
    Public Shared Function ConvertMapCoordtoPolyline(PATH1)
        Dim lt As CizgiTipi = ActiveDoc1.Objects.LineTypes
        Dim Color1 As AciColor = ActiveDoc1.Objects.Color
        Dim lw1 As LineWeight = ActiveDoc1.Objects.LineWeight
        Dim layer1 As Layers = ActiveDoc1.Objects.currentlayer

        Dim OutList = New List(Of String)
        Dim objectFile As System.IO.FileStream
        Dim objectStream As IO.StreamReader
        objectFile = New System.IO.FileStream(PATH1, IO.FileMode.Open)
        ' The file is decoded with Windows code page 1254 regardless of the system default.
        objectStream = New IO.StreamReader(objectFile, System.Text.Encoding.GetEncoding(1254))
        Dim Closed1 As Boolean = False
        Dim Csign As Boolean = False
        Dim points(0) As PolylineVertex
        ' sayac is the index of the current point. Starting at -1 puts the first line at index 0,
        ' where the initial one-element array already has room. Each later line grows the array by
        ' one with ReDim Preserve.
        Dim sayac = -1
        Dim enlen, boylam, irtifa As Double
        Try
        While objectStream.Peek >= 0

            Dim oku() As String
            ' A line with fewer than two fields throws on oku(1). The Finally block still closes
            ' the file, and the exception goes to the caller.
            oku = Split(objectStream.ReadLine(), Resources.StringTable.CachedText119())
            sayac += 1
            If sayac > 0 Then
                ReDim Preserve points(sayac)
            End If

            oku(0) = oku(0).Replace(Resources.StringTable.CachedText19(), Resources.StringTable.CachedText18())
            oku(1) = oku(1).Replace(Resources.StringTable.CachedText19(), Resources.StringTable.CachedText18())


            ' The fields are read with the current culture's decimal sign once their separator
            ' is replaced.
            enlen = CDbl(oku(0))
            boylam = CDbl(oku(1))
            ' irtifa is declared outside the loop, so a line without a height field reuses the
            ' previous line's height, or 0 if no height has been read yet.
            If oku.Count > 2 Then
                oku(2) = oku(2).Replace(Resources.StringTable.CachedText19(), Resources.StringTable.CachedText18())
                irtifa = CDbl(oku(2))
            End If


            ' Inverts the export formula. With yatayscale 2 and kaydirvec.X 100, longitude
            ' 0.000003 becomes 300, minus 100 is 200, and times 2 gives drawing X 400. Exporting
            ' 400 gives (400 / 2 + 100) / 100000000 = 0.000003 again.
            Dim deltavec = New Vector(boylam, enlen, 0) * 100000000

            Dim Results = deltavec - CType(kaydirvec, Vector)
            Results.X *= yatayscale
            Results.Y *= dikeyscale
            Results.Z = irtifa
            points(sayac).Location = Results


        End While
        ' The polyline is built only after the whole file is read. For an empty file the loop
        ' never runs, and the polyline gets the single default vertex in points.
        Dim NewObject = New PolyLineObj(ObjectType.PolyLineObj, GetGlID(), points, Closed1, layer1, Color1, Csign, lt, lw1)
        NewObject.regen()
        Finally
        ' The FileStream is opened before the Try, so these closes run whenever the file was
        ' opened, even if parsing fails.
        objectFile.Close()
        objectStream.Close()
        End Try
        ConvertMapCoordtoPolyline = Nothing
    End Function

    ''' <summary>
    ''' Shows the map search tool window at pos and creates it on first use. _ownerForm and
    ''' _resultGrid are shared fields, so this method keeps a single window. A window that exists
    ''' but is hidden is disposed and rebuilt; a visible one is left as it is.
    ''' </summary>
    Public Shared Sub mapsearchFormShow(pos As Point)
        If (Not _ownerForm Is Nothing) AndAlso (Not _ownerForm.Visible) Then _ownerForm.Dispose() : _ownerForm = Nothing

        If _ownerForm Is Nothing Then
            ' The handlers object owns the search box and receives key presses from both the box
            ' and the grid. Cell clicks go to the shared MapEventHandlers.Instance.
            Dim handlers As New SearchBoxHandlers
            _ownerForm = New Form : _ownerForm.ShowInTaskbar = False
            _resultGrid = New DataGridView : _resultGrid.Dock = DockStyle.Fill
            handlers._searchBox = New TextBox
            With handlers._searchBox
                .Dock = DockStyle.Top : .Font = New Font(.Font.FontFamily, 12)
            End With
            _ownerForm.Controls.Add(handlers._searchBox)
            _ownerForm.Controls.Add(_resultGrid)
            ' WinForms docks controls from the back of the z-order forward. Bringing the Fill grid
            ' to the front makes it dock last, so it takes only the space below the Top-docked
            ' search box instead of lying underneath it.
            _resultGrid.BringToFront()
            _resultGrid.BorderStyle = BorderStyle.None : _resultGrid.GridColor = Color.White
            AddHandler handlers._searchBox.KeyDown, AddressOf handlers.OnSearchKeyDown
            AddHandler _resultGrid.CellContentClick, AddressOf MapEventHandlers.Instance.OnResultCellClick
            AddHandler _resultGrid.KeyDown, AddressOf handlers.OnResultKeyDown
            With _ownerForm
                ' Showing the window with ActiveMainform1 as owner keeps it above the main form.
                ' The manual start position makes Location = pos take effect.
                .FormBorderStyle = FormBorderStyle.SizableToolWindow : .StartPosition = FormStartPosition.Manual : .Location = pos : .Width = 250 : .Text = Resources.StringTable.CachedText238() : .Show(ActiveMainform1)
            End With
        End If
    End Sub
End Class
