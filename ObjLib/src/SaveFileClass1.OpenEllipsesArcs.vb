' Rebuilds hatch, ellipse and arc drawing objects from records read with the VB file-number API,
' and writes text style and layer records back the same way. Each reader reads a fixed record,
' turns its color into an AciColor and looks up layer and line type by ID key, falling back to the
' first collection entry. It then builds the object and calls regen before BBoxupdate. A negative
' owner puts the object's handle into the block keyed by the negated owner in m_Blocks. Reads run
' strictly in sequence, so each FileGet order must match the order used when the data was written.
Option Explicit On
Imports System.Text
Imports System.IO
Partial Public Class SaveFileClass1

    ''' <summary>
    ''' Blocks keyed by the string of a positive block number; readers look up (-owner).ToString
    ''' here, so the matching block must be present before any block-owned entity is read.
    ''' </summary>
    Dim m_Blocks As Collection



    Dim ViewIDs As Collection

    ''' <summary>
    ''' Guards a count read from the file before it is used in ReDim. -1 passes, giving an empty
    ''' array; the largest value allowed is the unread byte count plus one (LOF minus the 1-based
    ''' Seek position, plus one). Example: length 100 at position 91 allows up to 10. Anything else
    ''' throws InvalidDataException, so a corrupt count cannot force a huge allocation.
    ''' </summary>
    Private Function CheckedUpperBound(ByVal Fileno As Integer, ByVal upperBound As Integer) As Integer
        If upperBound < -1 OrElse upperBound > LOF(Fileno) - Seek(Fileno) + 1 Then
            Throw New InvalidDataException()
        End If
        Return upperBound
    End Function

    Sub open_entities_Hatch_yeni(ByVal Fileno As Integer)


        Dim count As Integer
        Dim n As Integer
        Dim dummy As Integer
        Dim dummy1 As Integer
        Dim regcount As Integer
        Dim m As Integer
        Dim p As Integer
        Dim AciColorHolder As New AciColor(256S)
        Dim objID As Integer
        objID = Class1.GetGlID()

        Dim def As New Ver1Hatch4
        Dim newLayer As Layers
        Dim newLineType As CizgiTipi
        Dim PatternNamex As String
        ' The point count and pattern-name size come before the record and are used to size def's
        ' arrays before FileGet(def) fills it.
        FileGet(Fileno, count)
        ReDim def.Points(CheckedUpperBound(Fileno, count))
        FileGet(Fileno, dummy)
        ReDim def.PatternName(CheckedUpperBound(Fileno, dummy))

        FileGet(Fileno, def)

        ' T selects the true-color RGB constructor; otherwise the stored index is used.
        If def.Color.T Then
            AciColorHolder = New AciColor(def.Color.R, def.Color.G, def.Color.B)
        Else
            AciColorHolder = New AciColor(def.Color.i)
        End If

        newLayer = Nothing
        ' Layers is a 1-based Collection, so an unknown layer ID falls back to its first entry;
        ' line types follow the same rule below.
        If Layers.Contains(def.Layer.ToString) Then
            newLayer = Layers(def.Layer.ToString)
        Else
            newLayer = Layers(1)
        End If


        newLineType = Nothing
        If lineTypes.Contains(def.LineType.ToString) Then
            newLineType = lineTypes(def.LineType.ToString)
        Else
            newLineType = lineTypes(1)
        End If


        PatternNamex = System.Text.Encoding.UTF8.GetString(def.PatternName).Trim

        ' A negative owner marks a block member: objID becomes 0 and, after the object is built,
        ' its handle goes into block m_Blocks(-owner); owner -3 uses key "3".
        If def.owner < 0 Then
            objID = 0
        End If


        Dim newHatch As New ObjLib.Hatch(10, objID, def.Origin, def.Points, newLayer, AciColorHolder, newLineType, PatternNamex, _
        def.HatchAngle, def.HatchScale, def.LineWeight)
        newHatch._LineTypeScale = def.LineTypeScale
        newHatch.kalinlik = def.kalinlik
        newHatch._border = def.Border
        newHatch.HatchScale = def.HatchScale

        newHatch.HatchImage = def.ImageHatch
        newHatch._alpha = def.alpha
        newHatch._PatternName = PatternNamex
        newHatch.GroupNo = CStr(def.GroupNo)
        ' n numbers the segments in file order and becomes both SecimID and the Segments key, so
        ' keys are "1", "2", ... with no duplicates. It counts every record, so codes that add no
        ' segment leave gaps in the numbering.
        n = 0


        ' p segment records follow, each a type code read into dummy1 and then a payload whose
        ' layout depends on that code.
        FileGet(Fileno, p)
        For m = 1 To p
            FileGet(Fileno, dummy1)
            n = n + 1
            Dim newsglock As New SegmentlerStr
            newsglock.SecimID = n
            newsglock.points = New Collection
            ' Code 1 is a line, 3 a polyline, 44 an arc and 4 a circle; code 2 and any other code
            ' read no payload and add no segment.
            Select Case dummy1
                Case 1
                    Dim newline As New Line
                    newline.Type = ObjTypes.Line
                    FileGet(Fileno, newline.StartPt)
                    FileGet(Fileno, newline.EndPt)
                    newsglock.Obje = newline

                    newsglock.points.Add(newline.StartPt)
                    newsglock.points.Add(newline.EndPt)

                    newHatch.Segments.Add(newsglock, newsglock.SecimID.ToString)

                Case 2
                Case 3
                    Dim polyline As New PolyLineObj
                    polyline.Type = ObjTypes.Polyline
                    ' Vertex upper bound, checked like the others before the vertex array is read.
                    FileGet(Fileno, dummy)


                    ReDim polyline.Points(CheckedUpperBound(Fileno, dummy))

                    FileGet(Fileno, polyline.Points)

                    newsglock.Obje = polyline
                    Dim p1 As Vector = polyline.Points(0).Location

                    Dim v1 As Vector = polyline.Points(polyline.Points.Count - 1).Location - p1
                    v1.norm2()


                    ' Every vertex location is copied into the segment's point list in file order.
                    For p2 = 0 To polyline.Points.Count - 1

                        newsglock.points.Add(polyline.Points(p2).Location)

                    Next

                    newHatch.Segments.Add(newsglock, newsglock.SecimID.ToString)
                Case 44
                    Dim arc As New Arc
                    arc.Type = ObjTypes.Arc


                    ' Fields are read straight into the arc in the order center, radius, start
                    ' angle, end angle.
                    FileGet(Fileno, arc.Center)
                    FileGet(Fileno, arc._Radius)
                    FileGet(Fileno, arc._StartAngle)
                    FileGet(Fileno, arc._EndAngle)

                    newsglock.Obje = arc


                    ' Angles are taken as radians by Math.Cos and Math.Sin. Example: center (0,0),
                    ' radius 2, start 0 and end pi/2 give endpoints (2,0) and about (0,2), which
                    ' are stored as the segment's two points.
                    Dim p1 As Vector = arc.Center + New Vector(arc._Radius * Math.Cos(arc._StartAngle), arc._Radius * Math.Sin(arc._StartAngle), 0)
                    Dim p2 As Vector = arc.Center + New Vector(arc._Radius * Math.Cos(arc._EndAngle), arc._Radius * Math.Sin(arc._EndAngle), 0)


                    newsglock.points.Add(p1)
                    newsglock.points.Add(p2)

                    newHatch.Segments.Add(newsglock, newsglock.SecimID.ToString)

                Case 4
                    Dim newcircle As New Circle
                    newcircle.Type = ObjTypes.Circle

                    FileGet(Fileno, newcircle.Center)
                    FileGet(Fileno, newcircle._radius)

                    newsglock.Obje = newcircle


                    ' A circle has no endpoints, so its center is stored twice to keep the
                    ' two-point shape used by line and arc segments.
                    newsglock.points.Add(newcircle.Center)
                    newsglock.points.Add(newcircle.Center)

                    newHatch.Segments.Add(newsglock, newsglock.SecimID.ToString)

                Case Else
            End Select
            newsglock = Nothing
        Next

        ' Region count; Regions is only replaced with a new Collection when at least one region
        ' follows.
        FileGet(Fileno, dummy)
        If dummy > 0 Then
            newHatch.Regions = New Collection
        End If
        For p = 1 To dummy

            Dim newRegion As New ObjLib.reginfo
            newRegion.MainRegion = True
            ' This leading integer is read to keep the stream aligned, and its value is not kept.
            FileGet(Fileno, dummy1)
            FileGet(Fileno, newRegion.RegionArea)
            FileGet(Fileno, newRegion.RegionNo)
            FileGet(Fileno, regcount)

            ' regcount points follow; an upper bound of regcount - 1 means a count of 0 gives an
            ' empty array.
            ReDim newRegion.SegmentPtler(CheckedUpperBound(Fileno, regcount - 1))
            Dim yy1 As New Vector
            For b As Integer = 0 To regcount - 1
                FileGet(Fileno, yy1)
                newRegion.SegmentPtler(b) = yy1
            Next

            ' regcount is reused here as the child count. VB evaluates the For upper bound once,
            ' so overwriting regcount with each child's point count inside the loop does not
            ' change how many children are read.
            FileGet(Fileno, regcount)
            For y = 1 To regcount
                Dim newRegionchild As New ObjLib.reginfo
                FileGet(Fileno, dummy1)
                FileGet(Fileno, newRegionchild.RegionArea)
                FileGet(Fileno, newRegionchild.RegionNo)
                FileGet(Fileno, regcount)

                ' Children are flagged with Counter, while the outer region is flagged with
                ' MainRegion.
                newRegionchild.Counter = True


                ReDim newRegionchild.SegmentPtler(CheckedUpperBound(Fileno, regcount - 1))
                Dim yy2 As New Vector
                For b As Integer = 0 To regcount - 1
                    FileGet(Fileno, yy2)
                    newRegionchild.SegmentPtler(b) = yy2
                Next
                newRegion.ChildRegions.Add(newRegionchild)
            Next

            newHatch.Regions.Add(newRegion)
        Next
        ' regen and then BBoxupdate run only after all segments and regions are attached, so both
        ' see the complete hatch.
        newHatch.regen()
        newHatch.BBoxupdate()

        If objID = 0 Then
            DirectCast(m_Blocks((-def.owner).ToString), Block).Objects.Add(newHatch.Handle)
        End If

        newHatch = Nothing
        def = Nothing
    End Sub





    ''' <summary>
    ''' Reads the older ellipse record (Ver1Ellipse) and builds an Ellipse with colors, fill, border
    ''' and layer settings. It differs from open_entities_ellipse_yeni only in the record type and
    ''' in not setting GroupNo.
    ''' </summary>
    Sub open_entities_ellipse(ByVal Fileno As Integer)


        Dim AciColorHolder As New AciColor(256S)
        Dim objID As Integer
        objID = Class1.GetGlID()

        Dim def As New Ver1Ellipse

        Dim newLayer As Layers
        Dim newLineType As CizgiTipi


        FileGet(Fileno, def)

        If def.Color.T Then
            AciColorHolder = New AciColor(def.Color.R, def.Color.G, def.Color.B)
        Else
            AciColorHolder = New AciColor(def.Color.i)
        End If

        newLayer = Nothing
        If Layers.Contains(def.Layer.ToString) Then
            newLayer = Layers(def.Layer.ToString)
        Else
            newLayer = Layers(1)
        End If


        newLineType = Nothing
        If lineTypes.Contains(def.LineType.ToString) Then
            newLineType = lineTypes(def.LineType.ToString)
        Else
            newLineType = lineTypes(1)
        End If

        If def.owner < 0 Then
            objID = 0
        End If


        Dim newEllipse As New Ellipse(def.m_center, def.m_startAngle, def.m_endAngle, def.m_MajorAxisPt, def.Ratio, 45, objID, newLayer, AciColorHolder, newLineType, def.LineWeight)
        newEllipse.TypeAlt = def.TypeAlt

        newEllipse._LineTypeScale = def.LineTypeScale
        newEllipse.kalinlik = def.kalinlik

        newEllipse._Filled = def.Filled
        ' The fill color follows the same rule as the main color: T picks RGB, otherwise the
        ' index.
        If def.Fillcolor.T Then
            newEllipse._Fillcolor = New AciColor(def.Fillcolor.R, def.Fillcolor.G, def.Fillcolor.B)

        Else
            newEllipse._Fillcolor = New AciColor(def.Fillcolor.i)

        End If
        newEllipse._Border = def.Border
        newEllipse.regen()
        newEllipse.BBoxupdate()
        If objID = 0 Then
            DirectCast(m_Blocks((-def.owner).ToString), Block).Objects.Add(newEllipse.Handle)
        End If
        newEllipse = Nothing
        def = Nothing

    End Sub

    ''' <summary>
    ''' Reads the Ver1Ellipse2 record and builds an Ellipse the same way as open_entities_ellipse,
    ''' also copying GroupNo as a string.
    ''' </summary>
    Sub open_entities_ellipse_yeni(ByVal Fileno As Integer)


        Dim AciColorHolder As New AciColor(256S)
        Dim objID As Integer
        objID = Class1.GetGlID()

        Dim def As New Ver1Ellipse2

        Dim newLayer As Layers
        Dim newLineType As CizgiTipi


        FileGet(Fileno, def)

        If def.Color.T Then
            AciColorHolder = New AciColor(def.Color.R, def.Color.G, def.Color.B)
        Else
            AciColorHolder = New AciColor(def.Color.i)
        End If

        newLayer = Nothing
        If Layers.Contains(def.Layer.ToString) Then
            newLayer = Layers(def.Layer.ToString)
        Else
            newLayer = Layers(1)
        End If


        newLineType = Nothing
        If lineTypes.Contains(def.LineType.ToString) Then
            newLineType = lineTypes(def.LineType.ToString)
        Else
            newLineType = lineTypes(1)
        End If

        If def.owner < 0 Then
            objID = 0
        End If


        Dim newEllipse As New Ellipse(def.m_center, def.m_startAngle, def.m_endAngle, def.m_MajorAxisPt, def.Ratio, 45, objID, newLayer, AciColorHolder, newLineType, def.LineWeight)
        newEllipse.TypeAlt = def.TypeAlt

        newEllipse._LineTypeScale = def.LineTypeScale
        newEllipse.kalinlik = def.kalinlik

        newEllipse._Filled = def.Filled
        If def.Fillcolor.T Then
            newEllipse._Fillcolor = New AciColor(def.Fillcolor.R, def.Fillcolor.G, def.Fillcolor.B)

        Else
            newEllipse._Fillcolor = New AciColor(def.Fillcolor.i)

        End If
        newEllipse._Border = def.Border
        newEllipse.GroupNo = CStr(def.GroupNo)

        newEllipse.regen()
        newEllipse.BBoxupdate()
        If objID = 0 Then
            DirectCast(m_Blocks((-def.owner).ToString), Block).Objects.Add(newEllipse.Handle)
        End If
        newEllipse = Nothing
        def = Nothing

    End Sub


    ''' <summary>
    ''' Reads a Ver1Arc record into an Arc created with type code 44, the same code used for arc
    ''' segments in hatches. Block membership and color handling match the other readers.
    ''' </summary>
    Sub open_entities_arc(ByVal Fileno As Integer)


        Dim AciColorHolder As New AciColor(256S)
        Dim objID As Integer
        objID = Class1.GetGlID()

        Dim def As New Ver1Arc

        Dim newLayer As Layers
        Dim newLineType As CizgiTipi


        FileGet(Fileno, def)

        If def.Color.T Then
            AciColorHolder = New AciColor(def.Color.R, def.Color.G, def.Color.B)
        Else
            AciColorHolder = New AciColor(def.Color.i)
        End If

        newLayer = Nothing
        If Layers.Contains(def.Layer.ToString) Then
            newLayer = Layers(def.Layer.ToString)
        Else
            newLayer = Layers(1)
        End If


        newLineType = Nothing
        If lineTypes.Contains(def.LineType.ToString) Then
            newLineType = lineTypes(def.LineType.ToString)
        Else
            newLineType = lineTypes(1)
        End If

        If def.owner < 0 Then
            objID = 0
        End If


        Dim newArc As New Arc(44, objID, def.Center, def.Radius, def.StartAngle, def.EndAngle, newLayer, AciColorHolder, newLineType, def.LineWeight)
        newArc.TypeAlt = def.TypeAlt

        newArc._LineTypeScale = def.LineTypeScale
        newArc.kalinlik = def.kalinlik

        newArc._Filled = def.Filled
        If def.Fillcolor.T Then
            newArc._Fillcolor = New AciColor(def.Fillcolor.R, def.Fillcolor.G, def.Fillcolor.B)

        Else
            newArc._Fillcolor = New AciColor(def.Fillcolor.i)

        End If
        newArc._Border = def.Border
        newArc.regen()
        newArc.BBoxupdate()
        If objID = 0 Then
            DirectCast(m_Blocks((-def.owner).ToString), Block).Objects.Add(newArc.Handle)
        End If
        newArc = Nothing
        def = Nothing

    End Sub

    ''' <summary>
    ''' Same as open_entities_arc but reads Ver1Arc2, which also carries GroupNo.
    ''' </summary>
    Sub open_entities_arc_yeni(ByVal Fileno As Integer)


        Dim AciColorHolder As New AciColor(256S)
        Dim objID As Integer
        objID = Class1.GetGlID()

        Dim def As New Ver1Arc2

        Dim newLayer As Layers
        Dim newLineType As CizgiTipi


        FileGet(Fileno, def)

        If def.Color.T Then
            AciColorHolder = New AciColor(def.Color.R, def.Color.G, def.Color.B)
        Else
            AciColorHolder = New AciColor(def.Color.i)
        End If

        newLayer = Nothing
        If Layers.Contains(def.Layer.ToString) Then
            newLayer = Layers(def.Layer.ToString)
        Else
            newLayer = Layers(1)
        End If


        newLineType = Nothing
        If lineTypes.Contains(def.LineType.ToString) Then
            newLineType = lineTypes(def.LineType.ToString)
        Else
            newLineType = lineTypes(1)
        End If

        If def.owner < 0 Then
            objID = 0
        End If


        Dim newArc As New Arc(44, objID, def.Center, def.Radius, def.StartAngle, def.EndAngle, newLayer, AciColorHolder, newLineType, def.LineWeight)
        newArc.TypeAlt = def.TypeAlt

        newArc._LineTypeScale = def.LineTypeScale
        newArc.kalinlik = def.kalinlik

        newArc._Filled = def.Filled
        If def.Fillcolor.T Then
            newArc._Fillcolor = New AciColor(def.Fillcolor.R, def.Fillcolor.G, def.Fillcolor.B)

        Else
            newArc._Fillcolor = New AciColor(def.Fillcolor.i)

        End If
        newArc.GroupNo = CStr(def.GroupNo)
        newArc._Border = def.Border
        newArc.regen()
        newArc.BBoxupdate()
        If objID = 0 Then
            DirectCast(m_Blocks((-def.owner).ToString), Block).Objects.Add(newArc.Handle)
        End If
        newArc = Nothing
        def = Nothing

    End Sub

    ''' <summary>
    ''' Writes the text styles section, with the marker 5 at both ends and a 0 just before the
    ''' closing marker. Each style is preceded by its name and font name and followed by a series of
    ''' values, each with a 1 written before it.
    ''' </summary>
    Sub save_textstyles(ByVal FileNo As Integer, ByVal doc As Object)


        ' Integer literals are written as 4-byte Integers, so each marker and each 1 takes four
        ' bytes.
        FilePut(FileNo, 5)

        Dim text_styles_count As Integer
        Dim text_styles = CType(doc.TextStyles, Dictionary(Of String, TextStylesInfo))

        text_styles_count = text_styles.Count
        FilePut(FileNo, text_styles_count)
        Dim i As Integer = 0
        ' IDs 1..n are given in dictionary enumeration order and stored back into each style as
        ' well as written.
        For Each text_style In text_styles.Values

            i = i + 1

            text_style.id = i
            ' The name gets a trailing NUL, and the length written excludes it: "Standard" encodes
            ' to 9 bytes and leninfo is 8, but all 9 bytes are written.
            Dim strname As Byte() = System.Text.Encoding.UTF8.GetBytes(text_style.Name & vbNullChar)
            Dim leninfo As Integer = strname.Count - 1

            Dim strname1 As Byte() = System.Text.Encoding.UTF8.GetBytes(text_style.FontName & vbNullChar)
            Dim leninfo1 As Integer = strname1.Count - 1

            FilePut(FileNo, leninfo)
            FilePut(FileNo, strname)

            FilePut(FileNo, leninfo1)
            FilePut(FileNo, strname1)
            FilePut(FileNo, 1)
            FilePut(FileNo, text_style.id)
            FilePut(FileNo, 1)
            FilePut(FileNo, text_style.FontSize)
            FilePut(FileNo, 1)
            FilePut(FileNo, text_style.isBackward)
            FilePut(FileNo, 1)
            FilePut(FileNo, text_style.isUpsideDown)
            FilePut(FileNo, 1)
            FilePut(FileNo, text_style.isVertical)
            FilePut(FileNo, 1)
            FilePut(FileNo, text_style.obliqueAngle)
            FilePut(FileNo, 1)
            FilePut(FileNo, text_style.widthFactor)
        Next
        FilePut(FileNo, 0)

        FilePut(FileNo, 5)
    End Sub


    ''' <summary>
    ''' Writes the section marked 20, holding the named-camera count followed by one record per
    ''' layer of every layout, and ends with 0 and the closing 20.
    ''' </summary>
    Sub save_camera(ByVal Fileno As Integer)
        Dim camno As Integer
        camno = Class1.ActiveDoc1.LayOut1.GetNamedCamerasCount()
        FilePut(Fileno, 20)
        FilePut(Fileno, camno)

        For Each wrange As SayfaStructure In Class1.ActiveDoc1.LayOuts

            For Each layer As Layers In wrange.LayerCollection.Values
                Dim aciRec As New Ver1AciColor
                aciRec.R = layer.color.R
                aciRec.G = layer.color.G
                aciRec.B = layer.color.B
                aciRec.i = layer.color.Index
                aciRec.T = layer.color.UseTrueColor

                Dim layrec As New Ver1Layers
                layrec.color = aciRec
                layrec.isFrozen = layer.isFrozen
                layrec.IsLocked = layer.IsLocked
                layrec.IsVisible = layer.IsVisible
                layrec.Plot = layer.Plot
                ' The layer's line type name is turned into the Stream value of the document's
                ' matching line type entry.
                layrec.LineType = Class1.ActiveDoc1.LineTypes(layer.LineType).Stream
                layrec.LineWeight = layer._LineWeight
                layrec.IsShowScale = layer.IsShowScale

                layrec.Name = System.Text.Encoding.UTF8.GetBytes(layer.Name & vbNullChar)
                layrec.ID = layer.GlID
                ' owner records which layout the layer came from, using the layout's id.
                layrec.owner = wrange.id

                aciRec = Nothing
                ' Unlike the text style names, the length written here includes the trailing NUL
                ' byte.
                Dim leninfo As Integer = layrec.Name.Count
                FilePut(Fileno, leninfo)
                FilePut(Fileno, layrec)
                layrec = Nothing

            Next
        Next

        FilePut(Fileno, 0)

        FilePut(Fileno, 20)

    End Sub



End Class
