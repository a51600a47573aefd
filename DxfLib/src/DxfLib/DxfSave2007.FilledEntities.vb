' Writes filled geometry and a few shared entity records to a DXF stream as alternating code and
' value lines, with codes and fixed values drawn from StringTable. filledpoly, filledcircle and
' filledarc each write one filled-area record whose boundary is a list of X/Y vertices: the
' polygon's own points, 32 points around a circle, or an arc's center followed by 32 points along
' the arc. Slope-marking polygons instead become a TEXT label plus an unfilled LWPOLYLINE.
' Coordinates can be shifted by a reference point read from ActiveDoc1 and passed through
' CoordinateTransform, and SkipDocOffset turns both steps off and switches the owner to
' _ownerHandle. Every number is written as ToString text passed through the same Replace.
Imports ObjLib
Imports ObjLib.DocumentHost
Imports App.Text
Imports AppHelpers

Namespace DxfLib
Partial Public Class DxfSave2007

#Region "Filled Entities"
    ''' <summary>
    ''' Ent1 supplies the layer and color and receives the new handle, and poly1 supplies the
    ''' vertices. A slope marking takes the early branch and returns before any fill record is
    ''' written.
    ''' </summary>
    Sub filledpoly(file As System.IO.StreamWriter, Ent1 As Entity, poly1 As PolyLineObj)
        ' A slope marking is exported as a text label at the vertex centroid plus an outline.
        If poly1.TypeAlt = EntityType.SlopeMarking Then
            Dim centroid As New Vector
            With poly1
                ' The centroid is the plain mean of the vertex locations. For example, (0,0),
                ' (4,0), (4,2) and (0,2) sum to (8,4), and dividing by 4 gives (2,1), where the
                ' label is anchored.
                For i As Integer = 0 To .Points.Count - 1
                    centroid += .Points(i).Location
                Next
                centroid /= .Points.Count
                ' The label starts as a default table string. One attribute's DefaultValue
                ' replaces it, and a second attribute's DefaultValue is appended after a
                ' separator. If only the second attribute exists, the suffix is added to the
                ' default text.
                Dim slopestr = StringTable.GetString821()
                If .Attributes.ContainsKey(StringTable.GetString822()) Then slopestr = .Attributes(StringTable.GetString822()).DefaultValue
                If .Attributes.ContainsKey(StringTable.GetString823()) Then slopestr &= StringTable.GetString824() & .Attributes(StringTable.GetString823()).DefaultValue
                ' The text style is fetched through a late-bound property chain on ActiveDoc1
                ' whose member names come from StringTable. The result is converted to
                ' TextStylesInfo at run time, so any other returned type fails at this line.
                Dim textstyle As TextStylesInfo = CallByName(CallByName(ActiveDoc1, StringTable.GetString24(), CallType.Get), StringTable.GetString19(), CallType.Get, StringTable.GetString49())
                ' The label copies poly1's layer, color, line type and weight. The middle-left and
                ' left alignment make the centroid the text's left-middle anchor, so the text
                ' starts at the centroid rather than being centered on it.
                Dim tt As New ObjLib.TextObj(centroid, ObjLib.TextObj.ALTY.MT_MIDDLE_LEFT, ObjLib.TextObj.ALTX.LEFT, poly1._Layer, poly1._Color, poly1.MyLineType, poly1._LineWeight, textstyle, 10, slopestr, New Vector(0, 0, 0), False)
                dxfsaveEntities_TEXT(file, tt)
                ' Fill is turned off and alpha is set to 1 on poly1 itself before the outline goes
                ' out through dxfsaveEntities_LWPOLYLINE. These values stay changed after the
                ' method returns.
                ._Filled = False
                ._alpha = 1
                dxfsaveEntities_LWPOLYLINE(file, Ent1)
            End With
            Exit Sub
        End If
        ' Non-marking path: the record header, then the handle, owner, layer and color.
        file.WriteLine(StringTable.GetString825())
        file.WriteLine(StringTable.GetString152())

        file.WriteLine(StringTable.GetString365())
        ' The new handle from NextSequence is stored on Ent1.dxfhandle before it is written, so it
        ' stays available on the entity after export.
        Ent1.dxfhandle = NextSequence()
        file.WriteLine(Ent1.dxfhandle)
        file.WriteLine(StringTable.GetString553())
        ' SkipDocOffset chooses the owner: a fixed table value normally, or the _ownerHandle field
        ' when the flag is set. The same flag turns off the reference offset and the projection
        ' further down.
        If Not SkipDocOffset Then
            file.WriteLine(StringTable.GetString697())
        Else
            file.WriteLine(_ownerHandle)
        End If
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString711())
        file.WriteLine(StringTable.GetString580())
        file.WriteLine(Ent1._Layer.Name)
        file.WriteLine(StringTable.GetString723())
        file.WriteLine(Ent1._Color.Index.ToString)
        file.WriteLine(StringTable.GetString723())
        file.WriteLine(Ent1._Color.Index.ToString)
        Dim refp As New Vector
        ' refp is the reference point read through a late-bound chain on ActiveDoc1. With
        ' SkipDocOffset set it stays the zero vector, so coordinates are written as stored.
        If Not SkipDocOffset Then refp = CallByName(CallByName(CallByName(ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get)
        Dim origin As Vector = refp
        ' The record's origin is refp itself, not a vertex. It is projected under the same
        ' condition as the vertices, so both are in the same frame.
        If Not SkipDocOffset AndAlso CoordinateTransform.IsCustomProjection Then origin = CoordinateTransform.TransformCoordinate(origin)


        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString826())
        file.WriteLine(StringTable.GetString225())
        ' Each coordinate is written as its default ToString text passed through one Replace. The
        ' same call is repeated at every coordinate site in this class, so a change to number
        ' formatting must be made at each of them.
        file.WriteLine(Replace(origin.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString227())
        file.WriteLine(Replace(origin.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString228())
        file.WriteLine(Replace(origin.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString770())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString771())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString772())
        file.WriteLine(StringTable.GetString247())
        file.WriteLine(StringTable.GetString119())
        file.WriteLine(StringTable.GetString153())
        file.WriteLine(StringTable.GetString827())
        file.WriteLine(StringTable.GetString724())
        file.WriteLine(StringTable.GetString575())
        file.WriteLine(StringTable.GetString828())
        file.WriteLine(StringTable.GetString673())
        file.WriteLine(StringTable.GetString829())
        file.WriteLine(StringTable.GetString527())
        file.WriteLine(1)

        file.WriteLine(StringTable.GetString830())
        file.WriteLine(StringTable.GetString831())
        file.WriteLine(StringTable.GetString750())
        file.WriteLine(StringTable.GetString829())
        file.WriteLine(StringTable.GetString832())
        file.WriteLine(StringTable.GetString828())
        file.WriteLine(StringTable.GetString833())
        ' The vertex count written here must match the number of X/Y pairs the loop writes. It
        ' does, because both come from poly1.Points.Count.
        file.WriteLine(poly1.Points.Count)

        ' Each vertex is offset by refp first and projected second. For example, vertex (1,2) with
        ' refp (100,200) becomes (101,202) before projection. Only X and Y are written, so vertex
        ' Z is not exported.
        For i As Integer = 0 To poly1.Points.Count - 1
            Dim thisp = poly1.Points(i).Location + refp
            If Not SkipDocOffset AndAlso CoordinateTransform.IsCustomProjection Then thisp = CoordinateTransform.TransformCoordinate(thisp)
            file.WriteLine(StringTable.GetString225())
            file.WriteLine(Replace(thisp.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString227())
            file.WriteLine(Replace(thisp.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        Next
        ' The closing fields are fixed table values and do not depend on the polygon.
        file.WriteLine(StringTable.GetString834())
        file.WriteLine(StringTable.GetString829())
        file.WriteLine(StringTable.GetString835())
        file.WriteLine(StringTable.GetString828())
        file.WriteLine(StringTable.GetString836())
        file.WriteLine(StringTable.GetString828())
        file.WriteLine(StringTable.GetString837())
        file.WriteLine(StringTable.GetString838())
        file.WriteLine(StringTable.GetString839())
        file.WriteLine(StringTable.GetString828())
        file.WriteLine(StringTable.GetString729())
        file.WriteLine(StringTable.GetString840())
        file.WriteLine(StringTable.GetString710())
        file.WriteLine(StringTable.GetString840())
    End Sub
    ''' <summary>
    ''' Writes Circ1 as a filled area bounded by 32 points evenly spaced around it. The handle from
    ''' NextSequence is written but, unlike in filledpoly, it is not stored on Ent1.
    ''' </summary>
    Sub filledcircle(file As System.IO.StreamWriter, Ent1 As Entity, Circ1 As Circle)
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString152())
        file.WriteLine(StringTable.GetString572())
        file.WriteLine(NextSequence())
        file.WriteLine(StringTable.GetString553())
        ' Owner choice is the same as in filledpoly: a fixed value, or _ownerHandle when
        ' SkipDocOffset is set.
        If Not SkipDocOffset Then
            file.WriteLine(StringTable.GetString697())
        Else
            file.WriteLine(_ownerHandle)
        End If
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString711())
        file.WriteLine(StringTable.GetString580())
        file.WriteLine(Ent1._Layer.Name)
        file.WriteLine(StringTable.GetString723())
        file.WriteLine(Ent1._Color.Index.ToString)
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString826())
        ' Here the origin coordinates are fixed table values rather than a computed point.
        file.WriteLine(StringTable.GetString225())

        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString227())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString228())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString770())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString771())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString772())
        file.WriteLine(StringTable.GetString247())
        file.WriteLine(StringTable.GetString119())
        file.WriteLine(StringTable.GetString153())
        file.WriteLine(StringTable.GetString827())
        file.WriteLine(StringTable.GetString724())
        file.WriteLine(StringTable.GetString575())
        file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString673())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString527())
        file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString830())
        file.WriteLine(StringTable.GetString692())
        file.WriteLine(StringTable.GetString750())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString832())
        file.WriteLine(StringTable.GetString520())
        ' step1 is both the vertex count and the divisor of a full turn, so points are 2π/32 ≈
        ' 0.19635 rad apart, which is 11.25 degrees.
        Dim step1 As Integer = 32
        Dim TwoPI As Double = 2 * Math.PI / step1

        file.WriteLine(StringTable.GetString833())
        ' The declared count of 32 matches the loop's cap below, not the loop's bound.
        file.WriteLine(step1)
        ' The center is used as stored, with no ActiveDoc1 reference point added, unlike the
        ' polygon vertices. The radius is applied after any projection of the center.
        Dim refp As Vector = Circ1.Center
        Dim radius As Double = Circ1._radius

        ' Projection requires three things: a document flag read by late binding, SkipDocOffset
        ' off, and a custom projection. The non-short-circuit And reads the flag regardless of
        ' SkipDocOffset. Only the center is transformed, so the points form a true circle of the
        ' original radius around the projected center.
        If CallByName(CallByName(CallByName(ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString841(), CallType.Get) And Not SkipDocOffset AndAlso Not SkipDocOffset AndAlso CoordinateTransform.IsCustomProjection Then refp = CoordinateTransform.TransformCoordinate(refp)


        Dim counter As Integer = 0
        ' The bound of 4π is two full turns, so it never ends the loop. The counter does, after
        ' angles 0, 0.196, and so on up to 31 × 0.196 ≈ 6.087. The point at 2π, which would
        ' coincide with the first, is never written.
        For i = 0 To 4 * Math.PI Step TwoPI
            Dim ptemp As Vector = refp + New Vector(Math.Cos(i) * radius, Math.Sin(i) * radius, 0)
            file.WriteLine(StringTable.GetString225())
            file.WriteLine(Replace(ptemp.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString227())
            file.WriteLine(Replace(ptemp.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))

            counter += 1
            ' This literal must equal step1 and the declared count. Changing only step1 would make
            ' the written point count and the declared count disagree.
            If counter = 32 Then Exit For
        Next
        ' The closing fields are fixed table values and are identical to filledarc's.
        file.WriteLine(StringTable.GetString834())
        file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString553())
        file.WriteLine(StringTable.GetString842())
        file.WriteLine(StringTable.GetString835())
        file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString836())
        file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString837())
        file.WriteLine(StringTable.GetString843())
        file.WriteLine(StringTable.GetString839())
        file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString729())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString710())
        file.WriteLine(StringTable.GetString226())
    End Sub
    ''' <summary>
    ''' Writes a filled sector: the center followed by points along the arc from start_ang to
    ''' end_ang. Both angles are in radians, as Math.Cos and Math.Sin take them. The angles are not
    ''' normalized, so an end_ang below start_ang gives a negative step that walks the arc backward,
    ''' and a span over 2π wraps around.
    ''' </summary>
    Sub filledarc(file As System.IO.StreamWriter, Ent1 As Entity, Circ1 As Arc, start_ang As Double, end_ang As Double)

        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString152())
        file.WriteLine(StringTable.GetString572())
        file.WriteLine(NextSequence())
        file.WriteLine(StringTable.GetString553())
        ' Owner choice is the same as in filledpoly and filledcircle.
        If Not SkipDocOffset Then
            file.WriteLine(StringTable.GetString697())
        Else
            file.WriteLine(_ownerHandle)
        End If
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString711())
        file.WriteLine(StringTable.GetString580())
        file.WriteLine(Ent1._Layer.Name)
        file.WriteLine(StringTable.GetString723())
        file.WriteLine(Ent1._Color.Index.ToString)
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString826())
        file.WriteLine(StringTable.GetString225())

        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString227())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString228())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString770())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString771())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString772())
        file.WriteLine(StringTable.GetString247())
        file.WriteLine(StringTable.GetString119())
        file.WriteLine(StringTable.GetString153())
        file.WriteLine(StringTable.GetString827())
        file.WriteLine(StringTable.GetString724())
        file.WriteLine(StringTable.GetString575())
        file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString673())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString527())
        file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString830())
        file.WriteLine(StringTable.GetString692())
        file.WriteLine(StringTable.GetString750())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString832())
        file.WriteLine(StringTable.GetString520())
        ' With 31 gaps between 32 points, the first point falls at start_ang and the last at
        ' end_ang.
        Dim step1 As Integer = 32
        Dim TwoPI As Double = (end_ang - start_ang) / (step1 - 1)

        file.WriteLine(StringTable.GetString833())
        ' The declared count of 33 is one center vertex plus the 32 arc points.
        file.WriteLine(step1 + 1)
        ' The center and the projection rule are handled as in filledcircle: no reference offset,
        ' and only the center is transformed.
        Dim refp As Vector = Circ1.Center
        Dim radius As Double = Circ1._Radius
        If CallByName(CallByName(CallByName(ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString841(), CallType.Get) And Not SkipDocOffset AndAlso Not SkipDocOffset AndAlso CoordinateTransform.IsCustomProjection Then refp = CoordinateTransform.TransformCoordinate(refp)
        ' The center is written before the arc points, so it is a corner of the boundary and the
        ' fill covers the sector out to the arc.
        file.WriteLine(StringTable.GetString225())
        file.WriteLine(Replace(refp.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString227())
        file.WriteLine(Replace(refp.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))

        Dim counter As Integer = 0
        For i = start_ang To end_ang + TwoPI / 2 Step TwoPI
            Dim ptemp As Vector = refp + New Vector(Math.Cos(i) * radius, Math.Sin(i) * radius, 0)
            file.WriteLine(StringTable.GetString225())
            file.WriteLine(Replace(ptemp.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString227())
            file.WriteLine(Replace(ptemp.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
            counter += 1
            ' With start_ang = 0 and end_ang = π/2 the step is about 0.0507, and the bound lies half
            ' a step past end_ang so the last point lands on end_ang. The cap keeps the arc at 32
            ' points, so the center plus these points
            ' match the declared 33. When start_ang equals end_ang the step is zero and the For
            ' never advances on its own, so this cap is also what ends the loop.
            If counter = 32 Then Exit For
        Next
        ' The closing fields are fixed table values.
        file.WriteLine(StringTable.GetString834())
        file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString553())
        file.WriteLine(StringTable.GetString842())
        file.WriteLine(StringTable.GetString835())
        file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString836())
        file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString837())
        file.WriteLine(StringTable.GetString843())
        file.WriteLine(StringTable.GetString839())
        file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString729())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString710())
        file.WriteLine(StringTable.GetString226())
    End Sub
#End Region

#Region "Entities Common"
    ''' <summary>
    ''' Every line written comes from StringTable, including the handle and owner, so each call
    ''' emits the same text. SkipDocOffset is not consulted.
    ''' </summary>
    Sub dxfsaveEntities_3DFACE(file As System.IO.StreamWriter, Ent1 As Entity)

        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString844())
        file.WriteLine(StringTable.GetString572())
        file.WriteLine(StringTable.GetString845())
        file.WriteLine(StringTable.GetString553())
        file.WriteLine(StringTable.GetString697())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString711())
        file.WriteLine(StringTable.GetString722())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString580())
        file.WriteLine(StringTable.GetString846())
        file.WriteLine(StringTable.GetString723())
        file.WriteLine(StringTable.GetString724())
        file.WriteLine(StringTable.GetString691())
        file.WriteLine(StringTable.GetString12())
        file.WriteLine(StringTable.GetString428())
        file.WriteLine(StringTable.GetString725())
        file.WriteLine(StringTable.GetString726())
        file.WriteLine(StringTable.GetString247())
        file.WriteLine(StringTable.GetString727())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString847())
        file.WriteLine(StringTable.GetString729())
        file.WriteLine(StringTable.GetString848())
        file.WriteLine(StringTable.GetString710())
        file.WriteLine(StringTable.GetString426())
        file.WriteLine(StringTable.GetString732())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString775())
        file.WriteLine(StringTable.GetString849())
        file.WriteLine(StringTable.GetString713())
        file.WriteLine(StringTable.GetString850())
        file.WriteLine(StringTable.GetString776())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString556())
        file.WriteLine(StringTable.GetString851())
        file.WriteLine(StringTable.GetString700())
        file.WriteLine(StringTable.GetString852())
        file.WriteLine(StringTable.GetString853())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString737())
        file.WriteLine(StringTable.GetString848())
        file.WriteLine(StringTable.GetString738())
        file.WriteLine(StringTable.GetString854())
        file.WriteLine(StringTable.GetString855())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString575())
        file.WriteLine(StringTable.GetString20())
    End Sub
    ''' <summary>
    ''' This is a fixed record like dxfsaveEntities_3DFACE, built from its own table entries. The
    ''' owner is always the fixed table value.
    ''' </summary>
    Sub dxfsaveEntities_SOLID2D(file As System.IO.StreamWriter, Ent1 As Entity)
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString153())
        file.WriteLine(StringTable.GetString572())
        file.WriteLine(StringTable.GetString856())
        file.WriteLine(StringTable.GetString553())
        file.WriteLine(StringTable.GetString697())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString711())
        file.WriteLine(StringTable.GetString722())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString580())
        file.WriteLine(StringTable.GetString857())
        file.WriteLine(StringTable.GetString723())
        file.WriteLine(StringTable.GetString724())
        file.WriteLine(StringTable.GetString858())
        file.WriteLine(StringTable.GetString859())
        file.WriteLine(StringTable.GetString691())
        file.WriteLine(StringTable.GetString12())
        file.WriteLine(StringTable.GetString428())
        file.WriteLine(StringTable.GetString725())
        file.WriteLine(StringTable.GetString726())
        file.WriteLine(StringTable.GetString247())

        file.WriteLine(StringTable.GetString727())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString860())
        file.WriteLine(StringTable.GetString729())
        file.WriteLine(StringTable.GetString861())
        file.WriteLine(StringTable.GetString710())
        file.WriteLine(StringTable.GetString862())
        file.WriteLine(StringTable.GetString732())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString775())
        file.WriteLine(StringTable.GetString863())
        file.WriteLine(StringTable.GetString713())
        file.WriteLine(StringTable.GetString864())
        file.WriteLine(StringTable.GetString776())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString556())
        file.WriteLine(StringTable.GetString865())
        file.WriteLine(StringTable.GetString700())
        file.WriteLine(StringTable.GetString866())
        file.WriteLine(StringTable.GetString853())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString737())
        file.WriteLine(StringTable.GetString867())
        file.WriteLine(StringTable.GetString738())
        file.WriteLine(StringTable.GetString868())
        file.WriteLine(StringTable.GetString855())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString769())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString770())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString771())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString772())
        file.WriteLine(StringTable.GetString247())
    End Sub
    ''' <summary>
    ''' The shared header comes from dxfSaveEntities_common with a table type name, and the spline
    ''' fields follow. Ent1 is converted to Spline at run time, so passing any other entity type
    ''' fails on the next line.
    ''' </summary>
    Sub dxfsaveEntities_SPLINE(file As System.IO.StreamWriter, Ent1 As Entity)
        dxfSaveEntities_common(file, Ent1, StringTable.GetString151())
        Dim Spline1 As Spline = Ent1
        Dim refp As New Vector
        ' As in filledpoly, refp stays zero when SkipDocOffset is set.
        If Not SkipDocOffset Then refp = CallByName(CallByName(CallByName(ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get)
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString869())
        file.WriteLine(StringTable.GetString770())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString771())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString772())
        file.WriteLine(StringTable.GetString247())

        file.WriteLine(StringTable.GetString575())
        file.WriteLine(StringTable.GetString870())
        file.WriteLine(StringTable.GetString673())
        file.WriteLine(StringTable.GetString523())
        file.WriteLine(StringTable.GetString750())
        ' The same point count is written under three different codes. All three therefore always
        ' agree with the two point lists written below.
        file.WriteLine(Spline1.Points.Count)
        file.WriteLine(StringTable.GetString612())
        file.WriteLine(Spline1.Points.Count)
        file.WriteLine(StringTable.GetString613())
        file.WriteLine(Spline1.Points.Count)
        file.WriteLine(StringTable.GetString683())

        file.WriteLine(StringTable.GetString871())
        file.WriteLine(StringTable.GetString684())
        file.WriteLine(StringTable.GetString872())
        file.WriteLine(StringTable.GetString607())
        file.WriteLine(StringTable.GetString871())
        ' Four identical fixed entries are written here, and their number does not change with the
        ' point count.
        For i = 0 To 3
            file.WriteLine(StringTable.GetString681())
            file.WriteLine(StringTable.GetString226())
        Next
        ' First point list: each point is offset by refp, then projected, with X, Y and Z written.
        For i As Integer = 0 To Spline1.Points.Count - 1
            Dim p As Vector = Spline1.Points(i).Location + refp
            If Not SkipDocOffset AndAlso CoordinateTransform.IsCustomProjection Then p = CoordinateTransform.TransformCoordinate(p)
            file.WriteLine(StringTable.GetString225())
            file.WriteLine(Replace(p.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString227())
            file.WriteLine(Replace(p.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString228())
            file.WriteLine(Replace(p.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))
        Next
        ' The second list writes the same coordinates again under other codes. The offset and
        ' projection are recomputed rather than reused from the first list.
        For i As Integer = 0 To Spline1.Points.Count - 1
            Dim p As Vector = Spline1.Points(i).Location + refp
            If Not SkipDocOffset AndAlso CoordinateTransform.IsCustomProjection Then p = CoordinateTransform.TransformCoordinate(p)
            file.WriteLine(StringTable.GetString584())
            file.WriteLine(Replace(p.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString585())
            file.WriteLine(Replace(p.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString767())
            file.WriteLine(Replace(p.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))
        Next

    End Sub
#End Region
End Class
End Namespace
