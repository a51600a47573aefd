' Reads dimension and hatch entity records from a file opened with Visual Basic file-number I/O
' and rebuilds them as drawing entities. Each reader fills a record structure with FileGet, then
' resolves the record's layer, line type and dimension style ids against lookup collections keyed
' by the id as a string, and falls back to a default when an id is absent. Variable-length arrays
' inside a record are sized from counts stored just before it, and CheckArrayCount validates each
' count first. An entity with a negative owner is built with bl_ID 0, and its handle is added to
' the block stored under the owner's absolute value. The lookup collections must be filled before
' any reader runs, because the fallbacks index them by position 1.
Imports ObjLib.ObjectType
Imports System.Collections.ObjectModel

Partial Public Class SaveFileClass0
    ''' <summary>
    ''' Block definitions keyed by the absolute value of a negative owner field, as a string; an
    ''' entity with owner -3 is registered in the block stored under "3".
    ''' </summary>
    Private m_BlokDef As Collection
    ''' <summary>
    ''' Layers keyed by layer id as a string; position 1 is the fallback when a record's layer id is
    ''' not a key.
    ''' </summary>
    Private m_LayerDef As Collection
    Private m_Shapes As Collection
    Private m_Styles As Collection
    ''' <summary>
    ''' Line types keyed by id as a string; position 1 is the fallback for unknown ids, as with
    ''' layers.
    ''' </summary>
    Private m_LineTypes As Collection
    ''' <summary>
    ''' Dimension styles keyed by id as a string; unknown ids fall back to the active document's
    ''' current dimension style rather than to a position.
    ''' </summary>
    Private m_DimStyle As Collection

    ''' <summary>
    ''' Rejects an array upper bound that cannot fit in the unread bytes, so a corrupt count raises
    ''' EndOfStreamException instead of causing a huge allocation. ReDim (0 To count) makes count+1
    ''' elements, and each is assumed to take at least one byte. Seek is 1-based, hence the +1 in
    ''' remaining: with LOF 100 and Seek 91, remaining is 10, so count 9 passes and count 10 throws.
    ''' A count of -1 passes and gives an empty array, and CLng keeps count+1 from overflowing at
    ''' Integer.MaxValue.
    ''' </summary>
    Private Shared Sub CheckArrayCount(ByVal Fileno As Integer, ByVal count As Integer)
        Dim remaining As Long = LOF(Fileno) - Seek(Fileno) + 1
        If count < -1 OrElse CLng(count) + 1 > remaining Then
            Throw New System.IO.EndOfStreamException()
        End If
    End Sub

#Region "open_entity"



    ''' <summary>
    ''' Reads one fixed-layout dimension record and builds a linear, aligned, radius, diameter or
    ''' angular dimension from it. A type outside these five produces no entity, although the record
    ''' has still been consumed.
    ''' </summary>
    Sub open_entities_dimention(ByVal Fileno As Integer)
        Dim col As New AciColor(256S)

        Dim bl_ID As Integer = GetGlID()

        Dim e2 As New Ver1Dimenion

        ' Reads the whole structure from the current file position, so the caller must have
        ' positioned the stream at the start of a dimension record.
        FileGet(Fileno, e2)
        With e2
            If .Color.T Then
                col = New AciColor(.Color.R, .Color.G, .Color.B)
            Else
                col = New AciColor(.Color.I)
            End If
            Dim ltype As Layers = Nothing
            ' Collection keys are strings, so the numeric layer id is converted before lookup;
            ' position 1 is used because Visual Basic Collection indexing starts at 1.
            If m_LayerDef.Contains(e2.Layer.ToString) Then
                ltype = DirectCast(m_LayerDef(e2.Layer.ToString), Layers)
            Else
                ltype = DirectCast(m_LayerDef(1), Layers)
            End If

            Dim lwd As CizgiTipi = Nothing
            If m_LineTypes.Contains(e2.LineType.ToString) Then
                lwd = DirectCast(m_LineTypes(e2.LineType.ToString), CizgiTipi)
            Else
                lwd = DirectCast(m_LineTypes(1), CizgiTipi)
            End If


            ' A negative owner marks the entity as belonging to a block: bl_ID becomes 0 and is
            ' passed to the constructor, and the handle is registered in m_BlokDef further down.
            If .owner < 0 Then bl_ID = 0
            Dim Ltyp As DimensionStyle = Nothing

            If m_DimStyle.Contains(e2.style.ToString) Then
                Ltyp = DirectCast(m_DimStyle(e2.style.ToString), DimensionStyle)
            Else
                Ltyp = DirectCast(ActiveDoc1._DimensionStyles(ActiveDoc1.GetCurrentDimensionstyle), DimensionStyle)
            End If
            ' Each case follows the same steps: construct, copy the stored points onto the object,
            ' assign the style, then regen and BBoxupdate last, so both see the final points and
            ' style.
            Select Case e2.dimensionType
                Case DimensionType.Linear
                    ' The constructor already receives the reference points and mid-text point;
                    ' the assignments after it also copy definitionPoint and attachmentPoint,
                    ' which the constructor does not take.
                    Dim dm As DimentionLinear = New DimentionLinear(.firstreferencepoint, .secondreferencepoint, .dimensionType, .midTextPoint, .Rotation, bl_ID,
                                                                    ltype, col, lwd, .LineWeight)
                    dm.definitionPoint = .definitionPoint
                    dm.firstreferencepoint = .firstreferencepoint
                    dm.secondreferencepoint = .secondreferencepoint
                    dm.midTextPoint = .midTextPoint
                    dm.dimensionType = .dimensionType
                    dm.attachmentPoint = .attachmentPoint
                    dm.MyDimStyle = Ltyp
                    dm.regen()
                    dm.BBoxupdate()
                    ' Negating owner gives the block key, so owner -7 looks up "7". Indexing a
                    ' Visual Basic Collection with a missing key throws, so the owning block must
                    ' already be loaded.
                    If bl_ID = 0 Then DirectCast(m_BlokDef(((-.owner)).ToString), Block).Objects.Add(dm.Handle)
                    dm = Nothing
                Case DimensionType.Aligned
                    Dim dm As DimentionAligned = New DimentionAligned(.firstreferencepoint, .secondreferencepoint, .dimensionType, .midTextPoint, .Rotation, bl_ID,
                                                                                    ltype, col, lwd, .LineWeight)
                    dm.definitionPoint = .definitionPoint
                    dm.firstreferencepoint = .firstreferencepoint
                    dm.secondreferencepoint = .secondreferencepoint
                    dm.midTextPoint = .midTextPoint
                    dm.dimensionType = .dimensionType
                    dm.attachmentPoint = .attachmentPoint
                    dm.MyDimStyle = Ltyp
                    dm.regen()
                    dm.BBoxupdate()
                    If bl_ID = 0 Then DirectCast(m_BlokDef(((-.owner)).ToString), Block).Objects.Add(dm.Handle)
                    dm = Nothing
                ' Radius, diameter and angular dimensions also restore the two stored line
                ' segments, which the linear and aligned cases do not copy.
                Case DimensionType.Radius
                    Dim dm As DimentionRadius = New DimentionRadius(.firstreferencepoint, .secondreferencepoint, .dimensionType, .midTextPoint, .Rotation, bl_ID,
                                                                                    ltype, col, lwd, .LineWeight)

                    dm.definitionPoint = .definitionPoint


                    dm.FirstLineStrtPt = .FirstLineStrtPt
                    dm.FirstLineEndPt = .FirstLineEndPt
                    dm.SecondLineStrtPt = .SecondLineStrtPt
                    dm.SecondLineEndPt = .SecondLineEndPt


                    dm.firstreferencepoint = .firstreferencepoint
                    dm.secondreferencepoint = .secondreferencepoint
                    dm.midTextPoint = .midTextPoint
                    dm.dimensionType = .dimensionType
                    dm.attachmentPoint = .attachmentPoint
                    dm.MyDimStyle = Ltyp
                    dm.regen()
                    dm.BBoxupdate()
                    If bl_ID = 0 Then DirectCast(m_BlokDef(((-.owner)).ToString), Block).Objects.Add(dm.Handle)
                    dm = Nothing
                Case DimensionType.Diameter
                    Dim dm As DimentionDiameter = New DimentionDiameter(.firstreferencepoint, .secondreferencepoint, .dimensionType, .midTextPoint, .Rotation, bl_ID,
                                                                                    ltype, col, lwd, .LineWeight)
                    dm.definitionPoint = .definitionPoint

                    dm.FirstLineStrtPt = .FirstLineStrtPt
                    dm.FirstLineEndPt = .FirstLineEndPt
                    dm.SecondLineStrtPt = .SecondLineStrtPt
                    dm.SecondLineEndPt = .SecondLineEndPt

                    dm.firstreferencepoint = .firstreferencepoint
                    dm.secondreferencepoint = .secondreferencepoint
                    dm.midTextPoint = .midTextPoint
                    dm.dimensionType = .dimensionType
                    dm.attachmentPoint = .attachmentPoint
                    dm.MyDimStyle = Ltyp

                    dm.regen()
                    dm.BBoxupdate()
                    If bl_ID = 0 Then DirectCast(m_BlokDef(((-.owner)).ToString), Block).Objects.Add(dm.Handle)
                    dm = Nothing
                Case DimensionType.Angular
                    Dim dm As DimentionAngular = New DimentionAngular(.firstreferencepoint, .secondreferencepoint, .dimensionType, .midTextPoint, .Rotation, bl_ID,
                                                                                    ltype, col, lwd, .LineWeight)
                    dm.definitionPoint = .definitionPoint

                    dm.FirstLineStrtPt = .FirstLineStrtPt
                    dm.FirstLineEndPt = .FirstLineEndPt
                    dm.SecondLineStrtPt = .SecondLineStrtPt
                    dm.SecondLineEndPt = .SecondLineEndPt


                    dm.firstreferencepoint = .firstreferencepoint
                    dm.secondreferencepoint = .secondreferencepoint
                    dm.midTextPoint = .midTextPoint
                    dm.dimensionType = .dimensionType
                    dm.attachmentPoint = .attachmentPoint
                    dm.MyDimStyle = Ltyp
                    dm.regen()
                    dm.BBoxupdate()
                    If bl_ID = 0 Then DirectCast(m_BlokDef(((-.owner)).ToString), Block).Objects.Add(dm.Handle)
                    dm = Nothing
            End Select

        End With
        e2 = Nothing
    End Sub
    ''' <summary>
    ''' Reader for the dimension record variant that carries user text. A length prefix is read
    ''' first and sizes the Usertext byte array, then the record is read, and the text is applied to
    ''' whichever of the five dimension kinds is built.
    ''' </summary>
    Sub open_entities_dimention2(ByVal Fileno As Integer)
        Dim col As New AciColor(256S)
        Dim bl_ID As Integer = GetGlID()

        Dim e2 As New Ver1Dimenion2
        Dim lenght As Integer
        Try
            FileGet(Fileno, lenght)

        Catch ex As Exception
            ' On failure the message is shown and the error is passed on, so the record is not read
            ' from the wrong offset.
            MsgBox(ex.Message)
            Throw
        End Try
        ' Validates the length before ReDim, so a corrupt prefix throws EndOfStreamException
        ' before any array is allocated.
        CheckArrayCount(Fileno, lenght)
        ' The array receives lenght+1 bytes, with index 0 through lenght; it is sized before the
        ' record read so FileGet has an array of that length to fill.
        ReDim e2.Usertext(0 To lenght)


        FileGet(Fileno, e2)

        With e2
            ' The bytes are decoded as UTF-8, and surrounding whitespace is trimmed before the
            ' text is used as the dimension's user text.
            Dim txt As String = System.Text.Encoding.UTF8.GetString(.Usertext).Trim
            If .Color.T Then
                col = New AciColor(.Color.R, .Color.G, .Color.B)
            Else
                ' A negative colour index is replaced with the same default colour used before the
                ' record was read, instead of being passed to AciColor.
                If .Color.I > -1 Then
                    col = New AciColor(.Color.I)
                Else
                    col = New AciColor(256S)
                End If
            End If
            Dim ltype As Layers = Nothing
            If m_LayerDef.Contains(e2.Layer.ToString) Then
                ltype = DirectCast(m_LayerDef(e2.Layer.ToString), Layers)
            Else
                ltype = DirectCast(m_LayerDef(1), Layers)
            End If

            Dim lwd As CizgiTipi = Nothing
            If m_LineTypes.Contains(e2.LineType.ToString) Then
                lwd = DirectCast(m_LineTypes(e2.LineType.ToString), CizgiTipi)
            Else
                lwd = DirectCast(m_LineTypes(1), CizgiTipi)
            End If


            ' As in the first reader, a negative owner clears bl_ID and later adds the handle to
            ' the block keyed by -owner.
            If .owner < 0 Then bl_ID = 0

            Dim Ltyp As DimensionStyle = Nothing

            If m_DimStyle.Contains(e2.style.ToString) Then
                Ltyp = DirectCast(m_DimStyle(e2.style.ToString), DimensionStyle)
            Else
                Ltyp = DirectCast(ActiveDoc1._DimensionStyles(ActiveDoc1.GetCurrentDimensionstyle), DimensionStyle)
            End If

            Select Case e2.dimensionType
                Case DimensionType.Linear
                    Dim dm As DimentionLinear = New DimentionLinear(.firstreferencepoint, .secondreferencepoint, .dimensionType, .midTextPoint, .Rotation, bl_ID,
                                                                    ltype, col, lwd, .LineWeight)
                    dm.definitionPoint = .definitionPoint
                    dm.firstreferencepoint = .firstreferencepoint
                    dm.secondreferencepoint = .secondreferencepoint
                    dm.midTextPoint = .midTextPoint
                    dm.dimensionType = .dimensionType
                    dm.attachmentPoint = .attachmentPoint
                    ' userText is set before regen, so the regenerated dimension includes it; the
                    ' same order is repeated in each case.
                    dm.userText = txt
                    dm.MyDimStyle = Ltyp
                    dm.regen()
                    dm.BBoxupdate()
                    If bl_ID = 0 Then DirectCast(m_BlokDef(((-.owner)).ToString), Block).Objects.Add(dm.Handle)
                    dm = Nothing
                Case DimensionType.Aligned
                    Dim dm As DimentionAligned = New DimentionAligned(.firstreferencepoint, .secondreferencepoint, .dimensionType, .midTextPoint, .Rotation, bl_ID,
                                                                                    ltype, col, lwd, .LineWeight)
                    dm.definitionPoint = .definitionPoint
                    dm.firstreferencepoint = .firstreferencepoint
                    dm.secondreferencepoint = .secondreferencepoint
                    dm.midTextPoint = .midTextPoint
                    dm.dimensionType = .dimensionType
                    dm.attachmentPoint = .attachmentPoint
                    dm.userText = txt
                    dm.MyDimStyle = Ltyp
                    dm.regen()
                    dm.BBoxupdate()
                    If bl_ID = 0 Then DirectCast(m_BlokDef(((-.owner)).ToString), Block).Objects.Add(dm.Handle)
                    dm = Nothing
                Case DimensionType.Radius
                    Dim dm As DimentionRadius = New DimentionRadius(.firstreferencepoint, .secondreferencepoint, .dimensionType, .midTextPoint, .Rotation, bl_ID,
                                                                                    ltype, col, lwd, .LineWeight)

                    dm.definitionPoint = .definitionPoint


                    dm.FirstLineStrtPt = .FirstLineStrtPt
                    dm.FirstLineEndPt = .FirstLineEndPt
                    dm.SecondLineStrtPt = .SecondLineStrtPt
                    dm.SecondLineEndPt = .SecondLineEndPt


                    dm.firstreferencepoint = .firstreferencepoint
                    dm.secondreferencepoint = .secondreferencepoint
                    dm.midTextPoint = .midTextPoint
                    dm.dimensionType = .dimensionType
                    dm.attachmentPoint = .attachmentPoint
                    dm.userText = txt
                    dm.MyDimStyle = Ltyp
                    dm.regen()
                    dm.BBoxupdate()
                    If bl_ID = 0 Then DirectCast(m_BlokDef(((-.owner)).ToString), Block).Objects.Add(dm.Handle)
                    dm = Nothing
                Case DimensionType.Diameter
                    Dim dm As DimentionDiameter = New DimentionDiameter(.firstreferencepoint, .secondreferencepoint, .dimensionType, .midTextPoint, .Rotation, bl_ID,
                                                                                    ltype, col, lwd, .LineWeight)
                    dm.definitionPoint = .definitionPoint

                    dm.FirstLineStrtPt = .FirstLineStrtPt
                    dm.FirstLineEndPt = .FirstLineEndPt
                    dm.SecondLineStrtPt = .SecondLineStrtPt
                    dm.SecondLineEndPt = .SecondLineEndPt

                    dm.firstreferencepoint = .firstreferencepoint
                    dm.secondreferencepoint = .secondreferencepoint
                    dm.midTextPoint = .midTextPoint
                    dm.dimensionType = .dimensionType
                    dm.attachmentPoint = .attachmentPoint
                    dm.userText = txt
                    dm.MyDimStyle = Ltyp
                    dm.regen()
                    dm.BBoxupdate()
                    If bl_ID = 0 Then DirectCast(m_BlokDef(((-.owner)).ToString), Block).Objects.Add(dm.Handle)
                    dm = Nothing
                Case DimensionType.Angular
                    Dim dm As DimentionAngular = New DimentionAngular(.firstreferencepoint, .secondreferencepoint, .dimensionType, .midTextPoint, .Rotation, bl_ID,
                                                                                    ltype, col, lwd, .LineWeight)
                    dm.definitionPoint = .definitionPoint

                    dm.FirstLineStrtPt = .FirstLineStrtPt
                    dm.FirstLineEndPt = .FirstLineEndPt
                    dm.SecondLineStrtPt = .SecondLineStrtPt
                    dm.SecondLineEndPt = .SecondLineEndPt


                    dm.firstreferencepoint = .firstreferencepoint
                    dm.secondreferencepoint = .secondreferencepoint
                    dm.midTextPoint = .midTextPoint
                    dm.dimensionType = .dimensionType
                    dm.attachmentPoint = .attachmentPoint
                    dm.userText = txt
                    dm.MyDimStyle = Ltyp
                    dm.regen()
                    dm.BBoxupdate()
                    If bl_ID = 0 Then DirectCast(m_BlokDef(((-.owner)).ToString), Block).Objects.Add(dm.Handle)
                    dm = Nothing
            End Select

        End With

        e2 = Nothing
    End Sub

    ''' <summary>
    ''' Reads a hatch in three stages. Two counts size the Points and PatternName arrays, the fixed
    ''' record follows, and then a segment count and one tagged boundary segment per entry. After
    ''' all segments are loaded, the hatch builds and orders its regions, then regenerates.
    ''' </summary>
    Sub open_entities_Hatch(ByVal Fileno As Integer)
        Dim col As New AciColor(256S)
        Dim bl_ID As Integer = GetGlID()

        Dim e2 As New Ver1Hatch

        Dim Po_Count As Integer

        ' File order is point upper bound, pattern-name upper bound, then the record; swapping
        ' these reads would mis-size both arrays.
        FileGet(Fileno, Po_Count)
        CheckArrayCount(Fileno, Po_Count)
        ReDim e2.Points(0 To Po_Count)
        Dim pt_Count As Integer
        FileGet(Fileno, pt_Count)
        CheckArrayCount(Fileno, pt_Count)
        ReDim e2.PatternName(0 To pt_Count)



        FileGet(Fileno, e2)

        With e2
            If .Color.T Then
                col = New AciColor(.Color.R, .Color.G, .Color.B)
            Else
                col = New AciColor(.Color.I)
            End If
            Dim ltype As Layers = Nothing
            If m_LayerDef.Contains(e2.Layer.ToString) Then
                ltype = DirectCast(m_LayerDef(e2.Layer.ToString), Layers)
            Else
                ltype = DirectCast(m_LayerDef(1), Layers)
            End If

            Dim lwd As CizgiTipi = Nothing
            If m_LineTypes.Contains(e2.LineType.ToString) Then
                lwd = DirectCast(m_LineTypes(e2.LineType.ToString), CizgiTipi)
            Else
                lwd = DirectCast(m_LineTypes(1), CizgiTipi)
            End If
            ' The pattern name bytes are decoded as UTF-8 and trimmed, then passed to the
            ' constructor and also assigned to _PatternName below.
            Dim pattert As String = System.Text.Encoding.UTF8.GetString(.PatternName).Trim
            If .owner < 0 Then bl_ID = 0
            Dim pline As New Hatch(10, bl_ID, .Origin, .Points, ltype, col, lwd, pattert, .HatchAngle, .HatchScale, .LineWeight)
            pline._LineTypeScale = e2.LineTypeScale
            pline.kalinlik = e2.kalinlik
            pline._border = e2.Border
            pline.HatchScale = e2.HatchScale
            pline._PatternName = pattert
            ' secID numbers the segments from 1 and becomes their key in pline.Segments; because
            ' it only increases, keys never repeat, so Collection.Add does not fail on a duplicate
            ' key.
            Dim secID As New Integer
            secID = 0
            ' pt_Count is reused here to hold the number of boundary segments stored after the
            ' record.
            FileGet(Fileno, pt_Count)
            For i As Integer = 1 To pt_Count
                Dim sclassID As Integer
                FileGet(Fileno, sclassID)

                ' secID advances even when the tag matches no case, so keys can skip numbers: tags
                ' 1, 7, 3 produce segments keyed "1" and "3", and nothing is read for tag 7.
                secID += 1
                Dim segment As New SegmentlerStr()
                segment.SecimID = secID
                segment.points = New Collection()
                ' Tag 1 is a line, 3 a polyline, 44 an arc and 4 a circle; each case reads only
                ' that shape's fields, in the order they are stored.
                Select Case sclassID
                    Case 1
                        Dim pLine1 As New Line()
                        pLine1.Type = EntityType.Line
                        ' Start point then end point; both also become the segment's two entries
                        ' in points.
                        FileGet(Fileno, pLine1.StartPt)
                        FileGet(Fileno, pLine1.EndPt)
                        segment.Obje = pLine1
                        segment.points.Add(pLine1.StartPt)
                        segment.points.Add(pLine1.EndPt)
                        pline.Segments.Add(segment, segment.SecimID.ToString)
                    Case 3
                        Dim pPoly As New PolyLineObj()
                        pPoly.Type = EntityType.PolyLine
                        Dim ptcount As Integer

                        ' The polyline's point upper bound precedes its array: a stored value of 4
                        ' gives 5 points, which are read in a single FileGet.
                        FileGet(Fileno, ptcount)
                        CheckArrayCount(Fileno, ptcount)
                        ReDim pPoly.Points(0 To ptcount)
                        FileGet(Fileno, pPoly.Points)
                        segment.Obje = pPoly

                        Dim basePt As Vector = pPoly.Points(0).Location
                        Dim meanVector As Vector = pPoly.Points(pPoly.Points.Count() - 1).Location - basePt
                        meanVector.norm2()
                        ' Every polyline vertex location is copied into segment.points, in stored
                        ' order.
                        For k As Integer = 0 To pPoly.Points.Count() - 1
                            segment.points.Add(pPoly.Points(k).Location)
                        Next

                        pline.Segments.Add(segment, segment.SecimID.ToString)
                    Case 44
                        Dim cArc As New Arc()
                        cArc.Type = EntityType.Arc
                        FileGet(Fileno, cArc.Center)
                        ' Radius, start angle and end angle follow the centre directly, with no
                        ' count or tag between them.
                        FileGet(Fileno, cArc._Radius)
                        FileGet(Fileno, cArc._StartAngle)
                        FileGet(Fileno, cArc._EndAngle)
                        segment.Obje = cArc

                        ' Endpoints are centre + radius·(cos a, sin a, 0) with the angles in
                        ' radians, as Math.Cos expects. With centre (0,0,0), radius 2 and start
                        ' angle 0, startpt is (2,0,0); an end angle of π/2 gives about (0,2,0).
                        Dim startpt As Vector = cArc.Center + New Vector(cArc._Radius * Math.Cos(cArc._StartAngle), cArc._Radius * Math.Sin(cArc._StartAngle), 0R)
                        Dim endpt As Vector = cArc.Center + New Vector(cArc._Radius * Math.Cos(cArc._EndAngle), cArc._Radius * Math.Sin(cArc._EndAngle), 0R)

                        segment.points.Add(startpt)
                        segment.points.Add(endpt)
                        pline.Segments.Add(segment, segment.SecimID.ToString)
                    Case 4
                        Dim cCircle As New Circle()
                        cCircle.Type = EntityType.Circle

                        FileGet(Fileno, cCircle.Center)
                        FileGet(Fileno, cCircle._radius)
                        segment.Obje = cCircle

                        ' A circle has no endpoints, so its centre is added twice to give it two
                        ' points, like line and arc segments.
                        segment.points.Add(cCircle.Center)
                        segment.points.Add(cCircle.Center)
                        pline.Segments.Add(segment, segment.SecimID.ToString)
                End Select

                segment = Nothing
            Next
            ' These run only after every segment is in Segments: HatchRegionBul, then
            ' HatchRegionSirala, then regen and BBoxupdate, in that order.
            pline.HatchRegionBul(False)
            pline.HatchRegionSirala()
            pline.regen()
            pline.BBoxupdate()
            ' Block registration happens after the bounding box update, using the same -owner key
            ' convention as the dimension readers.
            If bl_ID = 0 Then DirectCast(m_BlokDef((-.owner).ToString), Block).Objects.Add(pline.Handle)
            pline = Nothing
        End With

        e2 = Nothing
    End Sub

#End Region


End Class
