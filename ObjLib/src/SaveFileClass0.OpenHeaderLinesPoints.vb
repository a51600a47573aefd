' Reads a saved drawing back from a file opened for VB `FileGet`: first a tagged header, then one
' entity record per call of the entity readers. `open_header2` loops over integer tags, reads a
' value whose type depends on the tag, and copies counts and drawing properties into the active
' document unless `cji` is set. Each entity reader reads one fixed record structure, picks an RGB
' or indexed colour, looks up its layer in `c` and its line type in `a` by key (falling back to
' the first item), builds the entity, regenerates it and updates its bounding box. Records with a
' negative owner are added by handle to the `Block` stored in `d` under the negated owner, so `a`,
' `c` and `d` must be filled before any entity reader runs.
Partial Public Class SaveFileClass0

    ''' <summary>
    ''' Line types keyed by the stored line-type number as a string; entity readers use `a(1)` when
    ''' a key is not present.
    ''' </summary>
    Dim a As Collection
    ''' <summary>
    ''' Blocks keyed by a positive owner number as a string; a record with owner -7 is attached to
    ''' the block under key "7".
    ''' </summary>
    Dim d As Collection
    ''' <summary>
    ''' Vectors read from header tags 1002, 1001 and 1003 respectively; the header reader only
    ''' stores them.
    ''' </summary>
    Dim cjf, cjg, cjh As Vector

    ''' <summary>
    ''' The header is a stream of tag/value pairs ended by tag 0. Each value is read with the type
    ''' of its target variable, so the reader must know every tag's value type to stay aligned with
    ''' the file.
    ''' </summary>
    Public Sub open_header2(ByVal Fileno As Integer)
        Dim ent As Integer = 20
        Dim temp As Integer
        Dim objectcount As Integer
        ' This leading integer is consumed so that the loop starts on the first tag.
        FileGet(Fileno, objectcount)
        Dim drawingprop As New DrawingProperties
        ' `BackColor` is created here so tags 992 to 994 can fill its R, G and B fields one at a
        ' time.
        drawingprop.BackColor = New AciColor()
        Dim blocksobjcnt As Integer = 0
        Dim layovsobjcnt As Integer = 0
        Dim linesobjcnt As Integer = 0
        Dim stylesobjcnt As Integer = 0
        Dim dguv, d1 As Double
        Dim d6 As Integer

        ' `ent` starts at 20 only so the loop is entered; the loop ends only when a tag of 0 is
        ' read.
        Do Until ent = 0
            FileGet(Fileno, ent)
            If ent <> 0 Then
                ' Tag 997 is matched but reads no value, so the next integer is taken as a tag.
                Select Case ent

                    Case 991
                        FileGet(Fileno, drawingprop.DrawingUnits_LTscale)
                    Case 992
                        FileGet(Fileno, drawingprop.BackColor.R)
                    Case 993
                        FileGet(Fileno, drawingprop.BackColor.G)
                    Case 994
                        FileGet(Fileno, drawingprop.BackColor.B)
                    Case 995
                        FileGet(Fileno, drawingprop.DrawingUnits_iso)
                        ' Any stored value above 1, for example 2, triggers loading of the hatch
                        ' types.
                        If drawingprop.DrawingUnits_iso > 1 Then
                            Class1.OpenHatchTypes()
                        End If
                    Case 996
                        FileGet(Fileno, blocksobjcnt)
                    Case 997
                    Case 998
                        FileGet(Fileno, layovsobjcnt)
                    Case 999
                        FileGet(Fileno, linesobjcnt)
                    Case 1000
                        FileGet(Fileno, stylesobjcnt)
                    Case 1001
                        FileGet(Fileno, cjg)
                    Case 1002
                        FileGet(Fileno, cjf)
                    Case 1003
                        FileGet(Fileno, cjh)
                    Case 1004
                        FileGet(Fileno, dguv)

                        ' When `cji` is set the value is still read, keeping the stream aligned,
                        ' but it is not applied.
                        If Not cji AndAlso Class1.ActiveMainform1.db1 IsNot Nothing Then

                            Class1.ActiveMainform1.db1.Zlength = dguv
                        End If
                    Case 1005
                        FileGet(Fileno, d1)
                        If Not cji AndAlso Class1.ActiveMainform1.db1 IsNot Nothing Then

                            Class1.ActiveMainform1.db1.X = d1
                        End If
                    Case 1006

                        FileGet(Fileno, d6)

                        If Not cji AndAlso Class1.ActiveMainform1.db1 IsNot Nothing Then

                            Class1.ActiveMainform1.db1.caltype = d6
                        End If
                    ' The index is read even when it is ignored, so the following read lands on a
                    ' tag.
                    Case 1007
                        Dim idx As Integer = 0
                        FileGet(Fileno, idx)
                        ' The scale mode is applied only if a nonzero tag 996 count came earlier
                        ' in the header and `cji` is not set.
                        If blocksobjcnt <> 0 AndAlso Not cji Then


                            ' Indices 0 to 7 map to fixed modes; any other stored value, such as 9
                            ' or -1, falls back to `ActiveSize`.
                            Select Case idx
                                Case 0
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.ActiveSize
                                Case 1
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.InsertionEngage
                                Case 2
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.InsertionEngage2
                                Case 3
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.StandartScale
                                Case 4
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.TextEngage
                                Case 5
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.TextHeight
                                Case 6
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.ZeroSize
                                Case 7
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.ZeroSize2
                                Case Else
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.ActiveSize
                            End Select
                        End If

                    ' An unknown tag reads no value, so it is assumed to carry none; the loop
                    ' reads the next integer as a tag.
                    Case Else

                        Continue Do

                End Select

            Else
                ' One more integer follows the terminating 0 and is consumed so the file position
                ' sits after the header.
                FileGet(Fileno, temp)
                Exit Do
            End If
        Loop
        ' Counts whose tags were absent are written as 0.
        If Not cji Then
            Class1.ActiveDoc1.BlocksObjCnt = blocksobjcnt
            Class1.ActiveDoc1.LinetypeObjCnt = linesobjcnt
            Class1.ActiveDoc1.StylesObjCnt = stylesobjcnt
            Class1.ActiveDoc1.LayerOverridesObjCnt = layovsobjcnt
            ' Derived by division; for example a drawing scale of 100 and a grid origin `v1` of 2
            ' give 50.
            Class1.ActiveDoc1.db1drawscale = Class1.ActiveDoc1.drawingScale / Class1.ActiveDoc1.Cv1.MainGrid.origin.v1
            Class1.ActiveMainform1.Refresh()
            ' The whole properties object is replaced, so properties without a tag keep the
            ' defaults of a new `DrawingProperties`.
            Class1.ActiveDoc1.drawingprops = drawingprop
            Class1.globalltscale = drawingprop.DrawingUnits_LTscale
        End If

    End Sub


    ''' <summary>
    ''' Reads an insertion point followed by two length-prefixed UTF-8 strings, the name and then
    ''' the default value. Each buffer is declared `0 To leng`, so it holds leng+1 bytes; a stored
    ''' length of 4 reads 5 bytes.
    ''' </summary>
    Public Function attOku(Fileno As Integer) As AttributeStructureShort
        Dim attstruc As New AttributeStructureShort
        Dim leng As Integer = 0
        FileGet(Fileno, attstruc.InsertPt)
        FileGet(Fileno, leng)
        Dim buffer(0 To BoundedLength(Fileno, leng)) As Byte
        FileGet(Fileno, buffer)
        ' The decoded text is trimmed of surrounding white space.
        attstruc.Name = System.Text.UTF8Encoding.UTF8.GetString(buffer).Trim
        FileGet(Fileno, leng)
        Dim buffer2(0 To BoundedLength(Fileno, leng)) As Byte
        FileGet(Fileno, buffer2)
        attstruc.DefaultValue = System.Text.UTF8Encoding.UTF8.GetString(buffer2).Trim

        Return attstruc
    End Function

    ''' <summary>
    ''' Guards a stored length before it sizes a byte array. It rejects values below -1, or values
    ''' whose byte count leng+1 exceeds the file length from `LOF`, by throwing
    ''' `InvalidDataException`. A length of -1 is allowed and yields the bounds `0 To -1`, an empty
    ''' array. `CLng` keeps leng+1 from overflowing when leng is `Integer.MaxValue`. The check is
    ''' against the whole file length, not the bytes left after the current position.
    ''' </summary>
    Private Shared Function BoundedLength(Fileno As Integer, leng As Integer) As Integer
        If leng < -1 OrElse CLng(leng) + 1 > LOF(Fileno) Then
            Throw New System.IO.InvalidDataException()
        End If
        Return leng
    End Function

    ''' <summary>
    ''' Reads one `Ver1Line` record and creates a `Line` from its start and end points.
    ''' </summary>
    Public Sub open_entities_line(ByVal Fileno As Integer)
        ' The initial colour 256 is always replaced below by either the RGB or the indexed colour.
        Dim acol As New AciColor(CShort(256))
        Dim ownno As Integer = Class1.GetGlID()
        Dim aLine As New Ver1Line
        FileGet(Fileno, aLine)
        ' When `T` is true the colour is built from R, G and B; otherwise the index `i` is used.
        If aLine.Color.T Then
            acol = New AciColor(aLine.Color.R, aLine.Color.G, aLine.Color.B)
        Else
            acol = New AciColor(aLine.Color.i)
        End If
        Dim layer As Layers = Nothing
        ' Layers are keyed by the stored layer number as a string; an unknown number falls back to
        ' the first layer in `c`.
        If c.Contains(aLine.Layer.ToString) Then
            layer = CType(c(aLine.Layer.ToString), Layers)
        Else
            layer = CType(c(1), Layers)
        End If
        Dim ltype As CizgiTipi = Nothing
        If a.Contains(aLine.LineType.ToString) Then
            ltype = CType(a(aLine.LineType.ToString), CizgiTipi)
        Else
            ltype = CType(a(1), CizgiTipi)
        End If
        ' A negative owner marks a block member: the entity is created with owner 0 instead of the
        ' id from `GetGlID`.
        If aLine.owner < 0 Then ownno = 0
        Dim newline As New Line(aLine.StartPt, aLine.EndPt, 1, ownno, layer, acol, ltype, aLine.LineWeight)
        newline.TypeAlt = aLine.TypeAlt
        newline._LineTypeScale = aLine.LineTypeScale
        newline.kalinlik = aLine.kalinlik
        newline.regen()
        newline.BBoxupdate()
        If ownno = 0 Then
            ' Here the block lookup is guarded, so a line whose block key is absent from `d` is
            ' created but attached to no block.
            If d.Contains((-aLine.owner).ToString) Then CType(d((-aLine.owner).ToString), Block).Objects.Add(newline.Handle)
        End If
        newline = Nothing
        aLine = Nothing
    End Sub


    ''' <summary>
    ''' Same record layout and steps as `open_entities_line`, but builds a `RayLine`.
    ''' </summary>
    Public Sub open_entities_Ray(ByVal Fileno As Integer)
        Dim acol As New AciColor(CShort(256))
        Dim ownno As Integer = Class1.GetGlID()
        Dim aLine As New Ver1Line
        FileGet(Fileno, aLine)
        If aLine.Color.T Then
            acol = New AciColor(aLine.Color.R, aLine.Color.G, aLine.Color.B)
        Else
            acol = New AciColor(aLine.Color.i)
        End If
        Dim layer As Layers = Nothing
        If c.Contains(aLine.Layer.ToString) Then
            layer = CType(c(aLine.Layer.ToString), Layers)
        Else
            layer = CType(c(1), Layers)
        End If
        Dim ltype As CizgiTipi = Nothing
        If a.Contains(aLine.LineType.ToString) Then
            ltype = CType(a(aLine.LineType.ToString), CizgiTipi)
        Else
            ltype = CType(a(1), CizgiTipi)
        End If
        If aLine.owner < 0 Then ownno = 0
        Dim newline As New RayLine(aLine.StartPt, aLine.EndPt, 1, ownno, layer, acol, ltype, aLine.LineWeight)
        newline.TypeAlt = aLine.TypeAlt
        newline._LineTypeScale = aLine.LineTypeScale
        newline.kalinlik = aLine.kalinlik
        newline.regen()
        newline.BBoxupdate()
        ' Unlike the line reader, the key in `d` is not checked with `Contains` before the lookup.
        If ownno = 0 Then CType(d((-aLine.owner).ToString), Block).Objects.Add(newline.Handle)
        newline = Nothing
        aLine = Nothing
    End Sub

    ''' <summary>
    ''' Same record layout and steps as `open_entities_line`, but builds a `ConstLine`.
    ''' </summary>
    Public Sub open_entities_ConsRay(ByVal Fileno As Integer)
        Dim acol As New AciColor(CShort(256))
        Dim ownno As Integer = Class1.GetGlID()
        Dim aLine As New Ver1Line
        FileGet(Fileno, aLine)
        If aLine.Color.T Then
            acol = New AciColor(aLine.Color.R, aLine.Color.G, aLine.Color.B)
        Else
            acol = New AciColor(aLine.Color.i)
        End If
        Dim layer As Layers = Nothing
        If c.Contains(aLine.Layer.ToString) Then
            layer = CType(c(aLine.Layer.ToString), Layers)
        Else
            layer = CType(c(1), Layers)
        End If
        Dim ltype As CizgiTipi = Nothing
        If a.Contains(aLine.LineType.ToString) Then
            ltype = CType(a(aLine.LineType.ToString), CizgiTipi)
        Else
            ltype = CType(a(1), CizgiTipi)
        End If
        If aLine.owner < 0 Then ownno = 0
        Dim newline As New ConstLine(aLine.StartPt, aLine.EndPt, 1, ownno, layer, acol, ltype, aLine.LineWeight)
        newline.TypeAlt = aLine.TypeAlt
        newline._LineTypeScale = aLine.LineTypeScale
        newline.kalinlik = aLine.kalinlik
        newline.regen()
        newline.BBoxupdate()
        If ownno = 0 Then CType(d((-aLine.owner).ToString), Block).Objects.Add(newline.Handle)
        newline = Nothing
        aLine = Nothing
    End Sub

    ''' <summary>
    ''' Reads a `Ver1Point` record and builds a `PointEnt` at its x, y, z. No line type is resolved,
    ''' and the line weight is converted with `CInt`.
    ''' </summary>
    Public Sub open_entities_point(ByVal Fileno As Integer)
        Dim acol As New AciColor(CShort(256))
        Dim ownno As Integer = Class1.GetGlID()
        Dim aPoint As New Ver1Point
        FileGet(Fileno, aPoint)
        If aPoint.Color.T Then
            acol = New AciColor(aPoint.Color.R, aPoint.Color.G, aPoint.Color.B)
        Else
            acol = New AciColor(aPoint.Color.i)
        End If

        Dim layer As Layers = Nothing
        If c.Contains(aPoint.Layer.ToString) Then
            layer = CType(c(aPoint.Layer.ToString), Layers)
        Else
            layer = CType(c(1), Layers)
        End If
        If aPoint.owner < 0 Then ownno = 0
        Dim idPoint As New PointEnt(New Vector(aPoint.x, aPoint.y, aPoint.z), 2, ownno, layer, acol, CInt(aPoint.LineWeight))
        idPoint.TypeAlt = aPoint.TypeAlt
        idPoint._LineTypeScale = aPoint.LineTypeScale
        idPoint.kalinlik = aPoint.kalinlik
        idPoint.regen()
        idPoint.BBoxupdate()
        If ownno = 0 Then CType(d((-aPoint.owner).ToString), Block).Objects.Add(idPoint.Handle)
        idPoint = Nothing
        aPoint = Nothing
    End Sub

    ''' <summary>
    ''' Like `open_entities_point`, but the record carries a label. Its length is stored before the
    ''' record.
    ''' </summary>
    Public Sub open_entities_point2(ByVal Fileno As Integer)
        Dim acol As New AciColor(CShort(256))
        Dim ownno As Integer = Class1.GetGlID()
        Dim aPoint As New Ver1Point2
        Dim lenggth As Integer = 0
        FileGet(Fileno, lenggth)
        ' The label array is allocated from the preceding length field, with lenggth+1 bytes,
        ' before the record itself is read.
        aPoint.label = New Byte(0 To BoundedLength(Fileno, lenggth)) {}
        FileGet(Fileno, aPoint)
        If aPoint.Color.T Then
            acol = New AciColor(aPoint.Color.R, aPoint.Color.G, aPoint.Color.B)
        Else
            acol = New AciColor(aPoint.Color.i)
        End If

        Dim layer As Layers = Nothing
        If c.Contains(aPoint.Layer.ToString) Then
            layer = CType(c(aPoint.Layer.ToString), Layers)
        Else
            layer = CType(c(1), Layers)
        End If
        If aPoint.owner < 0 Then ownno = 0
        Dim idPoint As New PointEnt(New Vector(aPoint.x, aPoint.y, aPoint.z), 2, ownno, layer, acol, CInt(aPoint.LineWeight))
        idPoint.TypeAlt = aPoint.TypeAlt
        idPoint._LineTypeScale = aPoint.LineTypeScale
        idPoint.kalinlik = aPoint.kalinlik
        ' The label bytes are decoded as UTF-8 and trimmed.
        idPoint.label = System.Text.Encoding.UTF8.GetString(aPoint.label).Trim
        idPoint.regen()
        idPoint.BBoxupdate()

        If ownno = 0 Then CType(d((-aPoint.owner).ToString), Block).Objects.Add(idPoint.Handle)
        idPoint = Nothing
        aPoint = Nothing
    End Sub

    ''' <summary>
    ''' Like `open_entities_point2`, and also copies `hedef_epsg` and `kaynak_epsg` from the record
    ''' onto the point.
    ''' </summary>
    Public Sub open_entities_point3(ByVal Fileno As Integer)
        Dim acol As New AciColor(CShort(256))
        Dim ownno As Integer = Class1.GetGlID()
        Dim aPoint As New Ver1Point3
        Dim lenggth As Integer = 0
        FileGet(Fileno, lenggth)
        aPoint.label = New Byte(0 To BoundedLength(Fileno, lenggth)) {}
        FileGet(Fileno, aPoint)
        If aPoint.Color.T Then
            acol = New AciColor(aPoint.Color.R, aPoint.Color.G, aPoint.Color.B)
        Else
            acol = New AciColor(aPoint.Color.i)
        End If

        Dim layer As Layers = Nothing
        If c.Contains(aPoint.Layer.ToString) Then
            layer = CType(c(aPoint.Layer.ToString), Layers)
        Else
            layer = CType(c(1), Layers)
        End If
        If aPoint.owner < 0 Then ownno = 0
        Dim idPoint As New PointEnt(New Vector(aPoint.x, aPoint.y, aPoint.z), 2, ownno, layer, acol, CInt(aPoint.LineWeight))
        idPoint.TypeAlt = aPoint.TypeAlt
        idPoint._LineTypeScale = aPoint.LineTypeScale
        idPoint.kalinlik = aPoint.kalinlik
        idPoint.hedef_epsg = aPoint.hedef_epsg
        idPoint.kaynak_epsg = aPoint.kaynak_epsg
        idPoint.label = System.Text.Encoding.UTF8.GetString(aPoint.label).Trim
        idPoint.regen()
        idPoint.BBoxupdate()

        If ownno = 0 Then CType(d((-aPoint.owner).ToString), Block).Objects.Add(idPoint.Handle)
        idPoint = Nothing
        aPoint = Nothing
    End Sub

    ''' <summary>
    ''' Reads a `Ver1Polyline` record and builds a `PolyLineObj` from its points, closed flag, fill
    ''' and border settings.
    ''' </summary>
    Public Sub open_entities_polyline(ByVal Fileno As Integer)

        Dim acol As New AciColor(CShort(256))
        Dim ownno As Integer = Class1.GetGlID()
        Dim apoly As New Ver1Polyline
        FileGet(Fileno, apoly)
        ' A record with no points is read and discarded, and no entity is created. The id from
        ' `GetGlID` has already been taken by then.
        If apoly.Points.Count = 0 Then Exit Sub

        If apoly.Color.T Then
            acol = New AciColor(apoly.Color.R, apoly.Color.G, apoly.Color.B)
        Else
            acol = New AciColor(apoly.Color.i)
        End If

        Dim layer As Layers = Nothing
        If c.Contains(apoly.Layer.ToString) Then
            layer = CType(c(apoly.Layer.ToString), Layers)
        Else
            layer = CType(c(1), Layers)
        End If
        Dim ltype As CizgiTipi = Nothing
        If a.Contains(apoly.LineType.ToString) Then
            ltype = CType(a(apoly.LineType.ToString), CizgiTipi)
        Else
            ltype = CType(a(1), CizgiTipi)
        End If
        If apoly.owner < 0 Then ownno = 0
        Dim newline As New PolyLineObj(3, ownno, apoly.Points, apoly.Closed, layer, acol, False, ltype, apoly.LineWeight)
        newline.TypeAlt = apoly.TypeAlt
        newline._LineTypeScale = apoly.LineTypeScale
        newline.kalinlik = apoly.kalinlik
        newline._Filled = apoly.Filled
        ' The fill colour follows the same rule as the stroke colour: RGB when `T` is true,
        ' otherwise indexed.
        If apoly.Fillcolor.T Then
            newline._Fillcolor = New AciColor(apoly.Fillcolor.R, apoly.Fillcolor.G, apoly.Fillcolor.B)
        Else
            newline._Fillcolor = New AciColor(apoly.Fillcolor.i)
        End If
        newline._Closed = apoly.Closed
        newline._Border = apoly.Border
        newline.regen()
        newline.BBoxupdate()
        If ownno = 0 Then CType(d((-apoly.owner).ToString), Block).Objects.Add(newline.Handle)
        newline = Nothing
        apoly = Nothing
    End Sub

    ''' <summary>
    ''' Same as `open_entities_polyline`, but reads a `Ver1Polyline2` record, which adds an alpha
    ''' value copied to `_alpha`.
    ''' </summary>
    Public Sub open_entities_polyline2(ByVal Fileno As Integer)

        Dim acol As New AciColor(CShort(256))
        Dim ownno As Integer = Class1.GetGlID()
        Dim apoly As New Ver1Polyline2
        FileGet(Fileno, apoly)
        ' An empty point list ends the call before any entity is built, as in the first polyline
        ' reader.
        If apoly.Points.Count = 0 Then Exit Sub

        If apoly.Color.T Then
            acol = New AciColor(apoly.Color.R, apoly.Color.G, apoly.Color.B)
        Else
            acol = New AciColor(apoly.Color.i)
        End If

        Dim layer As Layers = Nothing
        If c.Contains(apoly.Layer.ToString) Then
            layer = CType(c(apoly.Layer.ToString), Layers)
        Else
            layer = CType(c(1), Layers)
        End If
        Dim ltype As CizgiTipi = Nothing
        If a.Contains(apoly.LineType.ToString) Then
            ltype = CType(a(apoly.LineType.ToString), CizgiTipi)
        Else
            ltype = CType(a(1), CizgiTipi)
        End If
        If apoly.owner < 0 Then ownno = 0
        Dim newline As New PolyLineObj(3, ownno, apoly.Points, apoly.Closed, layer, acol, False, ltype, apoly.LineWeight)
        newline.TypeAlt = apoly.TypeAlt
        newline._LineTypeScale = apoly.LineTypeScale
        newline.kalinlik = apoly.kalinlik
        newline._Filled = apoly.Filled
        If apoly.Fillcolor.T Then
            newline._Fillcolor = New AciColor(apoly.Fillcolor.R, apoly.Fillcolor.G, apoly.Fillcolor.B)
        Else
            newline._Fillcolor = New AciColor(apoly.Fillcolor.i)
        End If
        newline._alpha = apoly.alpha
        newline._Closed = apoly.Closed
        newline._Border = apoly.Border
        newline.regen()
        newline.BBoxupdate()
        If ownno = 0 Then CType(d((-apoly.owner).ToString), Block).Objects.Add(newline.Handle)
        newline = Nothing
        apoly = Nothing
    End Sub

End Class
