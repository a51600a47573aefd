' Rebuilds drawing entities (points, polylines and leaders) from records in an open binary file,
' one record per call, using the legacy VB FileGet routines. Each reader first reads any length
' prefix, then reads the fixed record structure and resolves its color, layer and line type. It
' then builds the live entity, regenerates it, and updates its bounding box. Layers, line types
' and blocks must already be loaded into the shared _1510 collections before these readers run. A
' negative owner in a record moves the new entity into a block instead of the global id space. The
' several variants differ only in which record structure they read and which extra fields they
' copy, so each must match the layout the writer used.
Imports OpenTK.Graphics.OpenGL4
Imports Tesselate
Imports DXFLib
Imports Newtonsoft
Imports netDxf.Tables

Partial Public Class SaveFileClass1

    ''' <summary>
    ''' Keyed lookup tables filled elsewhere during loading; the readers below resolve layers, line
    ''' types and blocks through them, using the record's numeric id converted to a string as the
    ''' key.
    ''' </summary>
    Private Linetyps_1510 As Collection
    Private dimstyles_1510 As Collection
    Private Layers_1510 As Collection
    Private Blocks_1510 As Collection
    Private styles_1510 As Collection
    Private Temps_1510 As Collection

    ''' <summary>
    ''' Holds the most recent polyline built by open_entities_polyline5, polyline6 or polyline_yeni,
    ''' and is overwritten on each of those calls.
    ''' </summary>
    Private van As Entity

    ''' <summary>
    ''' Validates a length prefix read from the file before it is used as an array upper bound.
    ''' ReDim arr(len) makes len+1 elements, so -1 gives an empty array, and the check requires
    ''' those len+1 bytes to fit between the current position and the end. Example: with LOF=100 and
    ''' Seek=91, bytes 91..100 remain (10 bytes), so len=9 passes and len=10 throws. CLng keeps
    ''' len+1 from overflowing when len is Integer.MaxValue.
    ''' </summary>
    Private Shared Function CheckedLength(ByVal Fileno As Integer, ByVal len As Integer) As Integer
        If len < -1 OrElse CLng(len) + 1 > LOF(Fileno) - Seek(Fileno) + 1 Then
            Throw New System.IO.InvalidDataException()
        End If
        Return len
    End Function

    Public Sub open_entities_point3(ByVal Fileno As Integer)

        ' Color 256 is only the starting value; it is always replaced below by either the RGB or
        ' the indexed form.
        Dim rcolor As New AciColor(256)
        ' A fresh id is taken up front. It is replaced by 0 when the record belongs to a block.
        Dim Gid As Integer = GetGlID()
        Dim Point As New Ver1Point3
        Dim len1 As Integer
        ' The label's byte count precedes the record, and the label array is sized from it before
        ' the structure read so the structure and stream stay aligned.
        FileGet(Fileno, len1)
        ReDim Point.label(CheckedLength(Fileno, len1))
        FileGet(Fileno, Point)

        ' The T flag selects true-color RGB components; otherwise the palette index in i is used.
        If Point.Color.T = True Then
            rcolor = New AciColor(Point.Color.R, Point.Color.G, Point.Color.B)
        Else
            rcolor = New AciColor(Point.Color.i)
        End If

        Dim clayer As Layers = Nothing
        ' Collection lookup is by string key. An unknown layer id falls back to item 1, which is
        ' the first layer in the 1-based VB Collection, so a missing layer never aborts the load.
        If Layers_1510.Contains(Point.Layer.ToString) Then
            clayer = Layers_1510(Point.Layer.ToString)
        Else
            clayer = Layers_1510(1)
        End If

        ' A negative owner means the entity lives inside a block. Gid 0 marks it as such, and the
        ' block key is the owner negated, e.g. owner -7 selects block "7".
        If Point.owner < 0 Then Gid = 0

        Dim newPoint As New PointEnt((New Vector(Point.x, Point.Y, Point.Z)), 2, Gid, clayer, rcolor, Point.LineWeight)
        newPoint.TypeAlt = Point.TypeAlt
        newPoint._LineTypeScale = Point.LineTypeScale
        newPoint.kalinlik = Point.kalinlik
        newPoint.hedef_epsg = Point.hedef_epsg
        newPoint.kaynak_epsg = Point.kaynak_epsg
        ' The label is decoded as UTF-8 and trimmed of surrounding whitespace.
        newPoint.label = System.Text.Encoding.UTF8.GetString(Point.label).Trim
        ' regen is called after all properties are copied and before BBoxupdate, so the bounding
        ' box reflects the final geometry.
        newPoint.regen()
        newPoint.BBoxupdate()
        ' Block membership is recorded by handle, so the entity must be constructed first; a
        ' missing block key makes the Collection lookup throw.
        If Gid = 0 Then CType(Blocks_1510((-Point.owner).ToString), Block).Objects.Add(newPoint.Handle)
        newPoint = Nothing
        Point = Nothing

    End Sub

    ''' <summary>
    ''' Same layout handling as open_entities_point3 but reads the Ver1Point4 record, which also
    ''' carries GroupNo.
    ''' </summary>
    Public Sub open_entities_point_yeni(ByVal Fileno As Integer)

        Dim rcolor As New AciColor(256)
        Dim Gid As Integer = GetGlID()
        Dim Point As New Ver1Point4
        Dim len1 As Integer
        FileGet(Fileno, len1)
        ReDim Point.label(CheckedLength(Fileno, len1))
        FileGet(Fileno, Point)

        If Point.Color.T = True Then
            rcolor = New AciColor(Point.Color.R, Point.Color.G, Point.Color.B)
        Else
            rcolor = New AciColor(Point.Color.i)
        End If

        Dim clayer As Layers = Nothing
        If Layers_1510.Contains(Point.Layer.ToString) Then
            clayer = Layers_1510(Point.Layer.ToString)
        Else
            clayer = Layers_1510(1)
        End If

        If Point.owner < 0 Then Gid = 0

        Dim newPoint As New PointEnt((New Vector(Point.x, Point.Y, Point.Z)), 2, Gid, clayer, rcolor, Point.LineWeight)
        newPoint.TypeAlt = Point.TypeAlt
        newPoint._LineTypeScale = Point.LineTypeScale
        newPoint.kalinlik = Point.kalinlik
        newPoint.hedef_epsg = Point.hedef_epsg
        newPoint.kaynak_epsg = Point.kaynak_epsg
        ' GroupNo is the only field this variant copies beyond open_entities_point3.
        newPoint.GroupNo = Point.GroupNo
        newPoint.label = System.Text.Encoding.UTF8.GetString(Point.label).Trim
        newPoint.regen()
        newPoint.BBoxupdate()
        If Gid = 0 Then CType(Blocks_1510((-Point.owner).ToString), Block).Objects.Add(newPoint.Handle)
        newPoint = Nothing
        Point = Nothing

    End Sub

    ''' <summary>
    ''' Reads the oldest polyline record, which has no length-prefixed text, so the structure is
    ''' read directly.
    ''' </summary>
    Public Sub open_entities_polyline(ByVal Fileno As Integer)

        Dim rcolor As New AciColor(256)
        Dim Gid As Integer = GetGlID()
        Dim line As New Ver1Polyline
        FileGet(Fileno, line)
        ' A record with no points is still consumed from the stream, so the next read stays
        ' aligned, but no entity is created.
        If line.Points.Count = 0 Then Exit Sub

        If line.Color.T = True Then
            rcolor = New AciColor(line.Color.R, line.Color.G, line.Color.B)
        Else
            rcolor = New AciColor(line.Color.i)
        End If

        Dim clayer As Layers = Nothing
        If Layers_1510.Contains(line.Layer.ToString) Then
            clayer = Layers_1510(line.Layer.ToString)
        Else
            clayer = Layers_1510(1)
        End If

        Dim linetipi As CizgiTipi = Nothing

        ' Line types resolve like layers: string key lookup, falling back to the first entry in
        ' the collection.
        If Linetyps_1510.Contains(line.LineType.ToString) Then
            linetipi = Linetyps_1510(line.LineType.ToString)
        Else
            linetipi = Linetyps_1510(1)
        End If

        If line.owner < 0 Then Gid = 0

        ' The record's point list is passed straight to the constructor; Closed is given here and
        ' also assigned again to _Closed further down.
        Dim newline As New PolyLineObj(3, Gid, line.Points, line.Closed, clayer, rcolor, False, linetipi, line.LineWeight)
        newline.TypeAlt = line.TypeAlt
        newline._LineTypeScale = line.LineTypeScale
        newline.kalinlik = line.kalinlik
        newline._Filled = line.Filled
        ' Fill color follows the same RGB-or-index rule as the stroke color.
        If line.Fillcolor.T = True Then
            newline._Fillcolor = New AciColor(line.Fillcolor.R, line.Fillcolor.G, line.Fillcolor.B)
        Else
            newline._Fillcolor = New AciColor(line.Fillcolor.i)
        End If

        newline._Closed = line.Closed
        newline._Border = line.Border
        newline.regen()
        newline.BBoxupdate()
        If Gid = 0 Then CType(Blocks_1510((-line.owner).ToString), Block).Objects.Add(newline.Handle)
        newline = Nothing
        line = Nothing

    End Sub

    ''' <summary>
    ''' Same as open_entities_polyline but reads Ver1Polyline2, which adds a transparency value
    ''' copied into _alpha.
    ''' </summary>
    Public Sub open_entities_polyline2(ByVal Fileno As Integer)

        Dim rcolor As New AciColor(256)
        Dim Gid As Integer = GetGlID()
        Dim line As New Ver1Polyline2
        FileGet(Fileno, line)
        If line.Points.Count = 0 Then Exit Sub

        If line.Color.T = True Then
            rcolor = New AciColor(line.Color.R, line.Color.G, line.Color.B)
        Else
            rcolor = New AciColor(line.Color.i)
        End If

        Dim clayer As Layers = Nothing
        If Layers_1510.Contains(line.Layer.ToString) Then
            clayer = Layers_1510(line.Layer.ToString)
        Else
            clayer = Layers_1510(1)
        End If

        Dim linetipi As CizgiTipi = Nothing

        If Linetyps_1510.Contains(line.LineType.ToString) Then
            linetipi = Linetyps_1510(line.LineType.ToString)
        Else
            linetipi = Linetyps_1510(1)
        End If

        If line.owner < 0 Then Gid = 0

        Dim newline As New PolyLineObj(3, Gid, line.Points, line.Closed, clayer, rcolor, False, linetipi, line.LineWeight)
        newline.TypeAlt = line.TypeAlt
        newline._LineTypeScale = line.LineTypeScale
        newline.kalinlik = line.kalinlik
        newline._Filled = line.Filled
        If line.Fillcolor.T = True Then
            newline._Fillcolor = New AciColor(line.Fillcolor.R, line.Fillcolor.G, line.Fillcolor.B)
        Else
            newline._Fillcolor = New AciColor(line.Fillcolor.i)
        End If
        newline._alpha = line.alpha
        newline._Closed = line.Closed
        newline._Border = line.Border
        newline.regen()
        newline.BBoxupdate()
        If Gid = 0 Then CType(Blocks_1510((-line.owner).ToString), Block).Objects.Add(newline.Handle)
        newline = Nothing
        line = Nothing

    End Sub

    ''' <summary>
    ''' Reads Ver1Polyline3, which adds a length-prefixed UTF-8 label (Etiket) read ahead of the
    ''' structure.
    ''' </summary>
    Public Sub open_entities_polyline3(ByVal Fileno As Integer)

        Dim rcolor As New AciColor(256)
        Dim Gid As Integer = GetGlID()
        Dim line As New Ver1Polyline3

        Dim len1 As Integer
        FileGet(Fileno, len1)
        ' The label length must be read and the array sized before the structure read, in the same
        ' order the record was written.
        ReDim line.Etiket(CheckedLength(Fileno, len1))
        FileGet(Fileno, line)

        If line.Points.Count = 0 Then Exit Sub

        If line.Color.T = True Then
            rcolor = New AciColor(line.Color.R, line.Color.G, line.Color.B)
        Else
            rcolor = New AciColor(line.Color.i)
        End If

        Dim clayer As Layers = Nothing
        If Layers_1510.Contains(line.Layer.ToString) Then
            clayer = Layers_1510(line.Layer.ToString)
        Else
            clayer = Layers_1510(1)
        End If

        Dim linetipi As CizgiTipi = Nothing

        If Linetyps_1510.Contains(line.LineType.ToString) Then
            linetipi = Linetyps_1510(line.LineType.ToString)
        Else
            linetipi = Linetyps_1510(1)
        End If

        If line.owner < 0 Then Gid = 0

        Dim newline As New PolyLineObj(3, Gid, line.Points, line.Closed, clayer, rcolor, False, linetipi, line.LineWeight)
        newline.TypeAlt = line.TypeAlt
        newline._LineTypeScale = line.LineTypeScale
        newline.kalinlik = line.kalinlik
        newline._Filled = line.Filled
        If line.Fillcolor.T = True Then
            newline._Fillcolor = New AciColor(line.Fillcolor.R, line.Fillcolor.G, line.Fillcolor.B)
        Else
            newline._Fillcolor = New AciColor(line.Fillcolor.i)
        End If
        newline._alpha = line.alpha
        newline._Closed = line.Closed
        newline._Border = line.Border
        newline.Etiket = System.Text.Encoding.UTF8.GetString(line.Etiket).Trim
        newline.regen()
        newline.BBoxupdate()
        If Gid = 0 Then CType(Blocks_1510((-line.owner).ToString), Block).Objects.Add(newline.Handle)
        newline = Nothing
        line = Nothing

    End Sub

    ''' <summary>
    ''' Reads the same Ver1Polyline3 record as open_entities_polyline3, then a trailing list of
    ''' attributes that follows it in the stream.
    ''' </summary>
    Public Sub open_entities_polyline4(ByVal Fileno As Integer)

        Dim rcolor As New AciColor(256)
        Dim Gid As Integer = GetGlID()
        Dim line As New Ver1Polyline3

        Dim len1 As Integer
        FileGet(Fileno, len1)
        ReDim line.Etiket(CheckedLength(Fileno, len1))
        FileGet(Fileno, line)

        If line.Points.Count = 0 Then Exit Sub

        If line.Color.T = True Then
            rcolor = New AciColor(line.Color.R, line.Color.G, line.Color.B)
        Else
            rcolor = New AciColor(line.Color.i)
        End If

        Dim clayer As Layers = Nothing
        If Layers_1510.Contains(line.Layer.ToString) Then
            clayer = Layers_1510(line.Layer.ToString)
        Else
            clayer = Layers_1510(1)
        End If

        Dim linetipi As CizgiTipi = Nothing

        If Linetyps_1510.Contains(line.LineType.ToString) Then
            linetipi = Linetyps_1510(line.LineType.ToString)
        Else
            linetipi = Linetyps_1510(1)
        End If

        If line.owner < 0 Then Gid = 0

        Dim newline As New PolyLineObj(3, Gid, line.Points, line.Closed, clayer, rcolor, False, linetipi, line.LineWeight)
        newline.TypeAlt = line.TypeAlt
        newline._LineTypeScale = line.LineTypeScale
        newline.kalinlik = line.kalinlik
        newline._Filled = line.Filled
        If line.Fillcolor.T = True Then
            newline._Fillcolor = New AciColor(line.Fillcolor.R, line.Fillcolor.G, line.Fillcolor.B)
        Else
            newline._Fillcolor = New AciColor(line.Fillcolor.i)
        End If
        newline._alpha = line.alpha
        newline._Closed = line.Closed
        newline._Border = line.Border
        newline.Etiket = System.Text.Encoding.UTF8.GetString(line.Etiket).Trim

        ' The label is shown only when it differs from the text in dil.BH.
        If newline.Etiket <> dil.BH Then newline._showlabel = True

        ' Entities of subtype iletken get an extra attribute named dil.aEL with no default value.
        ' It is added before the attributes stored in the file, so it comes first.
        If newline.TypeAlt = EntityType.iletken Then
            Dim attrb As New AttributeStructureShort
            attrb.Name = dil.aEL
            attrb.DefaultValue = Nothing
            newline.AddAttribute(attrb)
        End If

        newline.regen()
        newline.BBoxupdate()
        If Gid = 0 Then CType(Blocks_1510((-line.owner).ToString), Block).Objects.Add(newline.Handle)

        ' Attribute list layout: a count, then for each attribute an insert point, a
        ' length-prefixed name, a length-prefixed default value and a type. These must be read in
        ' exactly this order.
        Dim len, len2 As Integer

        FileGet(Fileno, len)

        ' A count of zero or less skips the loop, leaving the entity with only the attribute added
        ' above, if any.
        For i As Integer = 1 To len
            Dim attrb As New AttributeStructureShort
            FileGet(Fileno, attrb.InsertPt)

            FileGet(Fileno, len2)
            Dim data(CheckedLength(Fileno, len2)) As Byte
            ' ArrayIsDynamic False reads exactly data.Length bytes with no array descriptor, so
            ' the buffer size from the prefix decides how much is consumed.
            FileGet(Fileno, data, , False)
            attrb.Name = System.Text.Encoding.UTF8.GetString(data).Trim

            FileGet(Fileno, len2)
            Dim data3(CheckedLength(Fileno, len2)) As Byte
            FileGet(Fileno, data3, , False)
            attrb.DefaultValue = System.Text.Encoding.UTF8.GetString(data3).Trim

            FileGet(Fileno, attrb.Type)
            newline.AddAttribute(attrb)
            attrb = Nothing
        Next

        newline = Nothing
        line = Nothing

    End Sub

    ''' <summary>
    ''' Same as open_entities_polyline3, except the finished polyline is also kept in van.
    ''' </summary>
    Public Sub open_entities_polyline5(ByVal Fileno As Integer)

        Dim rcolor As New AciColor(256)
        Dim Gid As Integer = GetGlID()
        Dim line As New Ver1Polyline3

        Dim len1 As Integer
        FileGet(Fileno, len1)
        ReDim line.Etiket(CheckedLength(Fileno, len1))
        FileGet(Fileno, line)

        If line.Points.Count = 0 Then Exit Sub

        If line.Color.T = True Then
            rcolor = New AciColor(line.Color.R, line.Color.G, line.Color.B)
        Else
            rcolor = New AciColor(line.Color.i)
        End If

        Dim clayer As Layers = Nothing
        If Layers_1510.Contains(line.Layer.ToString) Then
            clayer = Layers_1510(line.Layer.ToString)
        Else
            clayer = Layers_1510(1)
        End If

        Dim linetipi As CizgiTipi = Nothing

        If Linetyps_1510.Contains(line.LineType.ToString) Then
            linetipi = Linetyps_1510(line.LineType.ToString)
        Else
            linetipi = Linetyps_1510(1)
        End If

        If line.owner < 0 Then Gid = 0

        Dim newline As New PolyLineObj(3, Gid, line.Points, line.Closed, clayer, rcolor, False, linetipi, line.LineWeight)
        newline.TypeAlt = line.TypeAlt
        newline._LineTypeScale = line.LineTypeScale
        newline.kalinlik = line.kalinlik
        newline._Filled = line.Filled
        If line.Fillcolor.T = True Then
            newline._Fillcolor = New AciColor(line.Fillcolor.R, line.Fillcolor.G, line.Fillcolor.B)
        Else
            newline._Fillcolor = New AciColor(line.Fillcolor.i)
        End If
        newline._alpha = line.alpha
        newline._Closed = line.Closed
        newline._Border = line.Border
        newline.Etiket = System.Text.Encoding.UTF8.GetString(line.Etiket).Trim
        newline.regen()
        newline.BBoxupdate()
        If Gid = 0 Then CType(Blocks_1510((-line.owner).ToString), Block).Objects.Add(newline.Handle)
        van = newline
        newline = Nothing
        line = Nothing

    End Sub

    ''' <summary>
    ''' Reads Ver1Polyline4, which adds OzelMesafe; it is copied into the entity's OzelMetre
    ''' property.
    ''' </summary>
    Public Sub open_entities_polyline6(ByVal Fileno As Integer)

        Dim rcolor As New AciColor(256)
        Dim Gid As Integer = GetGlID()
        Dim line As New Ver1Polyline4

        Dim len1 As Integer
        FileGet(Fileno, len1)
        ReDim line.Etiket(CheckedLength(Fileno, len1))
        FileGet(Fileno, line)

        If line.Points.Count = 0 Then Exit Sub

        If line.Color.T = True Then
            rcolor = New AciColor(line.Color.R, line.Color.G, line.Color.B)
        Else
            rcolor = New AciColor(line.Color.i)
        End If

        Dim clayer As Layers = Nothing
        If Layers_1510.Contains(line.Layer.ToString) Then
            clayer = Layers_1510(line.Layer.ToString)
        Else
            clayer = Layers_1510(1)
        End If

        Dim linetipi As CizgiTipi = Nothing

        If Linetyps_1510.Contains(line.LineType.ToString) Then
            linetipi = Linetyps_1510(line.LineType.ToString)
        Else
            linetipi = Linetyps_1510(1)
        End If

        If line.owner < 0 Then Gid = 0

        Dim newline As New PolyLineObj(3, Gid, line.Points, line.Closed, clayer, rcolor, False, linetipi, line.LineWeight)
        newline.TypeAlt = line.TypeAlt
        newline._LineTypeScale = line.LineTypeScale
        newline.kalinlik = line.kalinlik
        newline._Filled = line.Filled
        If line.Fillcolor.T = True Then
            newline._Fillcolor = New AciColor(line.Fillcolor.R, line.Fillcolor.G, line.Fillcolor.B)
        Else
            newline._Fillcolor = New AciColor(line.Fillcolor.i)
        End If
        newline._alpha = line.alpha
        newline._Closed = line.Closed
        newline._Border = line.Border
        newline.Etiket = System.Text.Encoding.UTF8.GetString(line.Etiket).Trim
        newline.OzelMetre = line.OzelMesafe
        newline.regen()
        newline.BBoxupdate()
        If Gid = 0 Then CType(Blocks_1510((-line.owner).ToString), Block).Objects.Add(newline.Handle)
        van = newline
        newline = Nothing
        line = Nothing

    End Sub

    ''' <summary>
    ''' Reads Ver1Polyline5, which carries both OzelMesafe and GroupNo on top of the polyline6
    ''' fields.
    ''' </summary>
    Public Sub open_entities_polyline_yeni(ByVal Fileno As Integer)

        Dim rcolor As New AciColor(256)
        Dim Gid As Integer = GetGlID()
        Dim line As New Ver1Polyline5

        Dim len1 As Integer
        FileGet(Fileno, len1)
        ReDim line.Etiket(CheckedLength(Fileno, len1))
        FileGet(Fileno, line)

        If line.Points.Count = 0 Then Exit Sub

        If line.Color.T = True Then
            rcolor = New AciColor(line.Color.R, line.Color.G, line.Color.B)
        Else
            rcolor = New AciColor(line.Color.i)
        End If

        Dim clayer As Layers = Nothing
        If Layers_1510.Contains(line.Layer.ToString) Then
            clayer = Layers_1510(line.Layer.ToString)
        Else
            clayer = Layers_1510(1)
        End If

        Dim linetipi As CizgiTipi = Nothing

        If Linetyps_1510.Contains(line.LineType.ToString) Then
            linetipi = Linetyps_1510(line.LineType.ToString)
        Else
            linetipi = Linetyps_1510(1)
        End If

        If line.owner < 0 Then Gid = 0

        Dim newline As New PolyLineObj(3, Gid, line.Points, line.Closed, clayer, rcolor, False, linetipi, line.LineWeight)
        newline.TypeAlt = line.TypeAlt
        newline._LineTypeScale = line.LineTypeScale
        newline.kalinlik = line.kalinlik
        newline._Filled = line.Filled
        If line.Fillcolor.T = True Then
            newline._Fillcolor = New AciColor(line.Fillcolor.R, line.Fillcolor.G, line.Fillcolor.B)
        Else
            newline._Fillcolor = New AciColor(line.Fillcolor.i)
        End If
        newline._alpha = line.alpha
        newline._Closed = line.Closed
        newline._Border = line.Border
        newline.GroupNo = line.GroupNo
        newline.Etiket = System.Text.Encoding.UTF8.GetString(line.Etiket).Trim
        newline.OzelMetre = line.OzelMesafe
        newline.regen()
        newline.BBoxupdate()
        If Gid = 0 Then CType(Blocks_1510((-line.owner).ToString), Block).Objects.Add(newline.Handle)
        van = newline
        newline = Nothing
        line = Nothing

    End Sub

    ''' <summary>
    ''' Reads a leader record whose text (DimText) is length-prefixed, then derives the leader's
    ''' subtype from either an in-band marker point or the style field.
    ''' </summary>
    Public Sub open_entities_Leader(ByVal Fileno As Integer)

        Dim rcolor As New AciColor(256)
        Dim Gid As Integer = GetGlID()
        Dim line As New Ver1Leader

        Dim len1 As Integer
        FileGet(Fileno, len1)
        ReDim line.DimText(CheckedLength(Fileno, len1))
        FileGet(Fileno, line)

        If line.points.Count = 0 Then Exit Sub
        Dim TypeAlt As Integer = 0
        ' When the third point's X holds this marker value, that point carries the subtype in Y
        ' rather than geometry. It is then overwritten with the second point's location so the
        ' marker coordinates never reach the drawing.
        If line.points(2).Location.X = -99009976 Then
            TypeAlt = CInt(line.points(2).Location.Y)
            line.points(2).Location = line.points(1).Location
        End If
        ' A nonzero style takes precedence over any subtype taken from the marker point; zero
        ' leaves the marker-derived value, or 0, in place.
        If line.style Then TypeAlt = line.style

        If line.Color.T = True Then
            rcolor = New AciColor(line.Color.R, line.Color.G, line.Color.B)
        Else
            rcolor = New AciColor(line.Color.i)
        End If

        Dim clayer As Layers = Nothing
        If Layers_1510.Contains(line.Layer.ToString) Then
            clayer = Layers_1510(line.Layer.ToString)
        Else
            clayer = Layers_1510(1)
        End If

        Dim linetipi As CizgiTipi = Nothing

        If Linetyps_1510.Contains(line.LineType.ToString) Then
            linetipi = Linetyps_1510(line.LineType.ToString)
        Else
            linetipi = Linetyps_1510(1)
        End If


        ' The leader text is decoded from UTF-8 and trimmed, then passed to the constructor.
        Dim TextStr As String = System.Text.Encoding.UTF8.GetString(line.DimText).Trim

        If line.owner < 0 Then Gid = 0

        Dim newdim As New Leader(18, Gid, line.points, TextStr, clayer, rcolor, False, linetipi, line.LineWeight)
        newdim._LineTypeScale = line.LineTypeScale
        newdim.kalinlik = line.kalinlik
        newdim.TypeAlt = TypeAlt
        ' The bounding box is computed after DimDataUpdate and again after regen, so the final box
        ' reflects the regenerated geometry.
        newdim.DimDataUpdate()
        newdim.BBoxupdate()
        newdim.regen()
        newdim.BBoxupdate()
        If Gid = 0 Then CType(Blocks_1510((-line.owner).ToString), Block).Objects.Add(newdim.Handle)
        newdim = Nothing

        line = Nothing

    End Sub

End Class
