' Reads DXF SOLID, LEADER and HATCH entity records from the shared record cursor (_groupCode and
' _recordValue, advanced by readRecord) and turns them into drawing objects. Each reader loops
' until group code 0, which marks the next entity, so it leaves the cursor on that record for the
' caller. After parsing, every reader applies the same placement steps: block members get ID 0 and
' are registered in the current block by handle, an optional projection transform is applied, the
' object is shifted by the base point when _useOffset is set, and otherwise it is shifted by a
' late-bound offset read from Document. Hatch parsing hands off to readHatchPattern and
' ReadPatternDetails, which build a pattern definition, store it in
' DocumentHost.HatchPatternsCollection and adjust the hatch scale through the shared CurrentHatch.
Imports System.Globalization
Imports System.Text
Imports ObjLib
Imports App.Text

Namespace DxfLib
Partial Public Class DxfMain


    ''' <summary>
    ''' Builds a filled four-vertex polyline from a SOLID entity, taking layer, color, line type,
    ''' weight and line-type scale from Ent1. Reading starts by stepping past the current record.
    ''' </summary>
    Public Sub ReadEntity_SOLID(ByVal Ent1 As ObjLib.Line, ByVal BlockAktif As Boolean)
        readRecord()
        Dim P1 As New Vector, P2 As New Vector, P3 As New Vector, P4 As New Vector

        Dim Filled As Boolean = False
        Dim OVerts(3) As PolylineVertex

        ' Each case consumes its record with readRecord, so the loop ends on the group 0 record
        ' that starts the next entity. Codes 10–13 hold X, 20–23 hold Y and 30–33 hold Z for
        ' corners one to four.
        While _groupCode <> 0
            Select Case _groupCode
                Case 10 'X
                    P1.X = ParseDouble(_recordValue)
                    readRecord()
                Case 20 'Y
                    P1.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 30 'Z
                    P1.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 11
                    P2.X = ParseDouble(_recordValue)
                    readRecord()
                Case 21
                    P2.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 31
                    P2.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 12
                    P3.X = ParseDouble(_recordValue)
                    readRecord()
                Case 22
                    P3.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 32
                    P3.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 13
                    P4.X = ParseDouble(_recordValue)
                    readRecord()
                Case 23
                    P4.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 33
                    P4.Z = ParseDouble(_recordValue)
                    readRecord()
                ' Group 70 is parsed, but its value is not kept.
                Case 70
                    ParseDouble(_recordValue)
                    readRecord()

                Case Else
                    readRecord()
            End Select
        End While

        Dim Poly_ObjeGlID As Integer

        Poly_ObjeGlID = DocumentHost.GetGlID()


        Dim Poly_Color As AciColor = Ent1._Color

        ' Objects inside a block definition get ID 0 instead of a fresh one, even though a fresh
        ' ID has already been drawn from DocumentHost.
        If BlockAktif Then
            Poly_ObjeGlID = 0
        End If

        ' Corners are stored in the order 1, 2, 4, 3. DXF SOLID lists the third and fourth corners
        ' crosswise, so swapping them makes the polyline walk the outline instead of crossing
        ' itself.
        OVerts(0) = Nothing : OVerts(0).Location = New Vector(P1.X, P1.Y, P1.Z)
        OVerts(1) = Nothing : OVerts(1).Location = New Vector(P2.X, P2.Y, P2.Z)
        OVerts(2) = Nothing : OVerts(2).Location = New Vector(P4.X, P4.Y, P4.Z)
        OVerts(3) = Nothing : OVerts(3).Location = New Vector(P3.X, P3.Y, P3.Z)

        ' Not binds tighter than Or, so the test reads (Not BlockAktif) Or _useOffset. Top-level
        ' objects, or any object when an offset is in use, are projected, and only while a custom
        ' projection is active.
        If (Not BlockAktif Or _useOffset) AndAlso AppHelpers.CoordinateTransform.IsCustomProjection Then
            For I As Integer = 0 To OVerts.Count - 1

                OVerts(I).Location = AppHelpers.CoordinateTransform.TransformCoordinate(OVerts(I).Location)

            Next
        End If

        Dim Poly As PolyLineObj
        Poly = New PolyLineObj(EntityType.PolyLine, Poly_ObjeGlID, OVerts, Filled, Ent1._Layer, _
              Poly_Color, False, Ent1.MyLineType, Ent1._LineWeight)
        Poly._LineTypeScale = Ent1._LineTypeScale
        ' The constructor receives Filled, which is False, but the fill flag is then forced on, so
        ' every SOLID comes out filled.
        Poly._Filled = True
        ' With _useOffset, the object is shifted by the negative base point and added to Entities.
        ' This happens in addition to the block or non-block branch below.
        If _useOffset = True Then
            Poly.MoveEnd(-BasePoint.X, -BasePoint.Y, 0.0#)
            Entities.Add(Poly)
        End If
        ' Block members are regenerated and their bounding box refreshed before their handle is
        ' recorded in the current block.
        If BlockAktif = True Then
            Poly.regen() : Poly.BBoxupdate()
            _currentBlock.Objects.Add(Poly.Handle)
        Else

            ' Outside a block, a value is read late-bound through a chain of four properties
            ' starting at Document, with the names taken from StringTable. When it is non-zero,
            ' two sibling values on the same path give the X and Y amounts the object is shifted
            ' back by; Z is unchanged.
            If CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString167(), CallType.Get) <> 0 Then
                Poly.MoveEnd(CDbl(-CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString168(), CallType.Get)), _
                             CDbl(-CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString169(), CallType.Get)), 0.0#)

            End If

        End If
        Poly = Nothing
    End Sub

    ''' <summary>
    ''' Builds a Leader from a LEADER entity's vertex list. Most header codes are only consumed.
    ''' </summary>
    Public Sub ReadEntity_Leader(ByVal Ent1 As ObjLib.Line, ByVal BlockAktif As Boolean)
        Dim DimStyleName As String = StringTable.GetString4()
        Dim OVerts() As PolylineVertex = Nothing
        readRecord()

        Do While _groupCode <> 0
            Select Case _groupCode
                Case 3
                    readRecord()
                Case 71
                    readRecord()
                Case 72
                    readRecord()
                Case 73
                    readRecord()
                Case 74
                    readRecord()
                Case 75
                    readRecord()
                Case 76
                    readRecord()
                Case 77
                    readRecord()
                Case 10
                    ' Each group 10 appends one vertex. The first creates a one-element array, and
                    ' later ones grow it by one with ReDim Preserve.
                    Dim It As Integer = 0
                    If OVerts Is Nothing Then
                        ReDim OVerts(0) : It = 0
                    Else
                        It = OVerts.Count
                        ReDim Preserve OVerts(It)
                    End If
                    OVerts(It).Location = New Vector
                    OVerts(It).Location.X = ParseDouble(_recordValue)
                    ' The record after X is read as Y without checking its group code. Z is taken
                    ' only if the next code is 30; otherwise it stays at the Vector default.
                    readRecord()
                    OVerts(It).Location.Y = ParseDouble(_recordValue)
                    readRecord()
                    If _groupCode = 30 Then
                        OVerts(It).Location.Z = ParseDouble(_recordValue)
                        readRecord()
                    End If

                Case 340
                    DimStyleName = _recordValue
                    readRecord()
                Case 210
                    readRecord()
                Case 220
                    readRecord()
                Case 230
                    readRecord()
                Case 213
                    readRecord()
                Case 223
                    readRecord()
                Case 233
                    readRecord()
                ' Group 1001 starts an extended-data block and creates the collection on first
                ' use. Group 1000 strings and 1040 reals are then appended to it as raw text.
                Case 1001
                    If _extendedData Is Nothing Then _extendedData = New Microsoft.VisualBasic.Collection
                    readRecord()
                Case 1000
                    _extendedData.Add(_recordValue)
                    readRecord()
                Case 1040
                    _extendedData.Add(_recordValue)
                    readRecord()
                Case Else
                    readRecord()
            End Select
        Loop

        Dim Poly_ObjeGlID As Integer
        Poly_ObjeGlID = DocumentHost.GetGlID()
        Dim Poly_Color As AciColor = Ent1._Color
        If BlockAktif Then
            Poly_ObjeGlID = 0
        End If
        DimStyleName = StringTable.GetString4()
        If (Not BlockAktif Or _useOffset) AndAlso AppHelpers.CoordinateTransform.IsCustomProjection Then
            For I As Integer = 0 To OVerts.Count - 1
                OVerts(I).Location = AppHelpers.CoordinateTransform.TransformCoordinate(OVerts(I).Location)
            Next
        End If
        Dim currPoly As Leader
        currPoly = New Leader(EntityType.Leader, Poly_ObjeGlID, OVerts, DimStyleName, Ent1._Layer, _
              Poly_Color, False, Ent1.MyLineType, Ent1._LineWeight)
        currPoly._LineTypeScale = Ent1._LineTypeScale
        If _useOffset = True Then
            currPoly.MoveEnd(-BasePoint.X, -BasePoint.Y, 0.0#)
            Entities.Add(currPoly)
        End If
        If BlockAktif = True Then
            currPoly.regen() : currPoly.BBoxupdate()
            _currentBlock.Objects.Add(currPoly.Handle)
        Else

            If CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString167(), CallType.Get) <> 0 Then
                currPoly.MoveEnd(CDbl(-CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString168(), CallType.Get)), _
                                 CDbl(-CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString169(), CallType.Get)), 0.0#)

            End If

        End If
        ' Only top-level leaders get the current GroupNumber as their group tag.
        If BlockAktif = False Then
            currPoly.GroupNo = CStr(GroupNumber)
        End If
        currPoly = Nothing
    End Sub

    ''' <summary>
    ''' Parses a HATCH entity into the shared CurrentHatch. It then builds the final Hatch object
    ''' from the boundary segments, centred on the average of their points.
    ''' </summary>
    Public Sub ReadEntity_Hatch(ByVal Ent1 As ObjLib.Line, ByVal BlockAktif As Boolean)
        readRecord()
        CurrentHatch = New Hatch
        Dim patternDef As HatcDefinitionStructure
        patternDef = New HatcDefinitionStructure
        ' The pattern definition collects one detail item per pattern line and is later stored in
        ' DocumentHost.HatchPatternsCollection under its name.
        patternDef.PatternItems = New Collection

        Dim SegCount As Integer
        Dim Hatch_Color As AciColor

        Try
            While _groupCode <> 0
                Select Case _groupCode
                    Case 2
                        ' Pattern names may contain \U+XXXX escapes, which DecodeUnicodeEscapes
                        ' turns into characters.
                        CurrentHatch._PatternName = Me.DecodeUnicodeEscapes(_recordValue)
                        readRecord()
                    Case 210
                        readRecord()
                    Case 220
                        readRecord()
                    Case 230
                        readRecord()
                    Case 91     'Sinir kontur sayisi
                        ' Group 91 gives the boundary path count. No readRecord follows here, so
                        ' the loop resumes on whatever record ReadHatchBoundaryPaths leaves
                        ' current.
                        SegCount = Val(_recordValue)
                        CurrentHatch.Segments = ReadHatchBoundaryPaths(SegCount)
                    Case 70
                        Dim piSolid As Integer = Val(_recordValue)
                        readRecord()
                    Case 71
                        Dim Assoc As Integer = Val(_recordValue)
                        readRecord()
                    ' Group 75 hands the rest of the entity to readHatchPattern, which loops until
                    ' group 0 itself, so this outer loop ends after it returns. The name is copied
                    ' first because readHatchPattern stores the definition under it.
                    Case 75
                        patternDef.PatternName = CurrentHatch._PatternName
                        readHatchPattern(patternDef, CurrentHatch)

                    Case Else
                        readRecord()
                End Select
            End While
        Catch ex As Exception
            ' A parse error is shown to the user and ends the reading loop. Building then
            ' continues with whatever was read so far.
            MsgBox(StringTable.GetString170() & ex.Message)
        End Try

        Dim Hatch_ObjeGlID As Integer = DocumentHost.GetGlID()
        Hatch_Color = Ent1._Color
        If BlockAktif Then
            Hatch_ObjeGlID = 0
        End If

        ' Nothing is created when no boundary segment was read.
        If CurrentHatch.Segments.Count > 0 Then
            If BlockAktif = True Then
                Hatch_ObjeGlID = 0
            End If
            CurrentHatch.Origin = New Vector(0.0#, 0.0#, 0.0#)
            ' Counts the points summed into Origin; their average becomes the hatch origin. Lines
            ' add both ends, polylines add every vertex, and circles and arcs add their centre;
            ' other types add nothing. Example: lines (0,0)-(2,0) and (2,0)-(2,2) sum to (6,2)
            ' over 4 points, giving origin (1.5,0.5).
            Dim i_Sonar As Integer = 0
            ' Segments is a 1-based Collection of SegmentlerStr items.
            For isx As Integer = 1 To CurrentHatch.Segments.Count
                Dim Objcx As Entity = CType(CurrentHatch.Segments(isx), SegmentlerStr).Obje
                Dim Pcount As Integer
                Dim iPoi As Integer
                Dim Lin1 As Line
                Dim Poly1 As PolyLineObj
                Dim Circ1 As Circle
                Select Case Objcx.Type

                    Case 2 'Block
                        Continue For

                    Case EntityType.Line
                        Lin1 = CType(Objcx, Line)
                        CurrentHatch.Origin += Lin1.StartPt
                        i_Sonar += 1
                        CurrentHatch.Origin += Lin1.EndPt
                        i_Sonar += 1
                    Case EntityType.PolyLine
                        Poly1 = CType(Objcx, PolyLineObj)
                        Pcount = Poly1.Points.Count - 1
                        For iPoi = 0 To Pcount
                            CurrentHatch.Origin += Poly1.Points(iPoi).Location
                            i_Sonar += 1
                        Next
                    Case EntityType.Circle

                        Circ1 = CType(Objcx, Circle)
                        CurrentHatch.Origin += Circ1.Center
                        i_Sonar += 1

                    Case EntityType.Arc
                        Dim Ar1 As Arc
                        Ar1 = CType(Objcx, Arc)
                        CurrentHatch.Origin += Ar1.Center
                        i_Sonar += 1
                    Case Else


                End Select
            Next

            If i_Sonar <> 0 Then
                CurrentHatch.Origin /= (i_Sonar)
            End If
            ' Inside a block the origin is reset to zero, so block segments keep their coordinates
            ' and the moves below shift them by nothing.
            If BlockAktif = True Then
                CurrentHatch.Origin = New Vector(0.0#, 0.0#, 0.0#)
            End If
            ' Each boundary object is moved so the origin becomes (0,0), and polylines also
            ' rebuild their vertices. The moved object and the shifted point ring are written back
            ' into the collection item late-bound, using property names from StringTable.
            For isx As Integer = 1 To CurrentHatch.Segments.Count
                Dim Segment As SegmentlerStr = CType(CurrentHatch.Segments(isx), SegmentlerStr)
                Dim Objcx As Entity = Segment.Obje
                Objcx.MoveEnd(-CurrentHatch.Origin.X, -CurrentHatch.Origin.Y, 0.0#)
                If Objcx.Type = EntityType.PolyLine Then
                    Dim PolyLine_ As PolyLineObj
                    PolyLine_ = CType(Objcx, PolyLineObj)
                    PolyLine_.regenVertex()
                    Objcx = PolyLine_
                End If
                CallByName(CurrentHatch.Segments(isx), StringTable.GetString171(), CallType.Set, Objcx)



                Dim RingColl As New Collection
                For ir As Integer = 1 To Segment.points.Count
                    RingColl.Add(CType(Segment.points(ir), Vector) - CurrentHatch.Origin)
                Next
                CallByName(CurrentHatch.Segments(isx), StringTable.GetString172(), CallType.Set, RingColl)
                RingColl = Nothing

            Next
            ' The constructor gets a one-element placeholder vertex array; the geometry comes from
            ' the Segments assigned below.
            Dim Vertdizi(0) As PolylineVertex


            ' The constructor receives the scale as read. The adjustments below reach oHatch only
            ' through the HatchScale assignment that follows them.
            Dim oHatch As New Hatch(EntityType.Hatch, Hatch_ObjeGlID, New Vector(0.0#, 0.0#, 0.0#), Vertdizi, Ent1._Layer, Hatch_Color, _
                                Ent1.MyLineType, CurrentHatch._PatternName, CurrentHatch.HatchAngle, CurrentHatch.HatchScale, Ent1._LineWeight)

            ' Very small scales are enlarged by 100. This happens once when the name contains a
            ' StringTable substring and the scale is below 0.1, and again for any scale between 0
            ' and 0.01. Example: 0.00005 with a name match becomes 0.005 and then 0.5.
            If CurrentHatch._PatternName.ToLower.Contains(StringTable.GetString173()) AndAlso CurrentHatch.HatchScale < 0.1 Then
                CurrentHatch.HatchScale *= 100.0#
            End If

            If CurrentHatch.HatchScale > 0 And CurrentHatch.HatchScale < 0.01 Then
                CurrentHatch.HatchScale *= 100.0#
            End If

            oHatch.Origin = CurrentHatch.Origin
            oHatch.Segments = CurrentHatch.Segments
            ' A zero scale falls back to 5.
            If CurrentHatch.HatchScale = 0 Then CurrentHatch.HatchScale = 5.0#
            oHatch.HatchScale = CurrentHatch.HatchScale
            ' HatchRegionBul and HatchRegionSirala run after Segments and HatchScale are set, and
            ' before BBoxupdate computes the bounding box.
            oHatch.HatchRegionBul(False)

            oHatch.HatchRegionSirala()
            oHatch.BBoxupdate()


            If BlockAktif = False Then
                oHatch.GroupNo = CStr(GroupNumber)
            End If

            oHatch.regen()

            ' Only the origin is projected here; the segments stay relative to it.
            If (Not BlockAktif Or _useOffset) AndAlso AppHelpers.CoordinateTransform.IsCustomProjection Then

                oHatch.Origin = AppHelpers.CoordinateTransform.TransformCoordinate(oHatch.Origin)
            End If
            If _useOffset = True Then
                oHatch.MoveEnd(-BasePoint.X, -BasePoint.Y, 0.0#)
                Entities.Add(oHatch)
            End If
            If BlockAktif = True Then
                oHatch.regen()
                oHatch.BBoxupdate()
                _currentBlock.Objects.Add(oHatch.Handle)
            Else

                If CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString167(), CallType.Get) <> 0 Then
                    oHatch.MoveEnd(CDbl(-CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString168(), CallType.Get)), _
                                 CDbl(-CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString169(), CallType.Get)), 0.0#)
                End If

            End If

            oHatch = Nothing
        End If
        ' CurrentHatch is cleared so that no later entity reads this hatch's state.
        CurrentHatch = Nothing

    End Sub

    ''' <summary>
    ''' Reads pattern fields up to group 0 into hatch1 and Pattern1. It then either registers the
    ''' pattern by name or, if the name is already known, rescales hatch1 against the stored
    ''' definition.
    ''' </summary>
    Public Sub readHatchPattern(ByRef Pattern1 As HatcDefinitionStructure, ByRef hatch1 As Hatch)


        ' a stays 0 and s starts at 1. s takes the group 41 scale, so only a 41 read before group
        ' 78 affects the pattern lines.
        Dim a As Double = 0, s As Double = 1.0#
        While _groupCode <> 0
            Select Case _groupCode
                Case 52
                    hatch1.HatchAngle = ParseDouble(_recordValue)
                    readRecord()
                Case 41
                    s = ParseDouble(_recordValue)
                    ' Zero or negative scales become 1, so ReadPatternDetails never divides by
                    ' zero through s.
                    If s <= 0 Then
                        s = 1.0#
                    End If
                    hatch1.HatchScale = s
                    readRecord()
                Case 47
                    readRecord()
                Case 98
                    readRecord()
                Case 10
                    readRecord()
                Case 20
                    readRecord()
                Case 75
                    Dim nSimple As String = _recordValue
                    readRecord()
                Case 76
                    Dim nPattern As String = _recordValue
                    readRecord()
                Case 77
                    readRecord()
                Case 78
                    ' Group 78 gives the number of pattern lines, and ReadPatternDetails consumes
                    ' all of their records.
                    Dim NoOfHcHLines As Short = CShort(_recordValue)
                    ReadPatternDetails(Pattern1, s, a, NoOfHcHLines)
                Case 450
                    ' When group 450 equals 1, that record and the 12 records after it are skipped
                    ' unread; otherwise only the 450 record is skipped.
                    If CDbl(_recordValue) = 1 Then
                        readRecord()
                        readRecord()
                        readRecord()
                        readRecord()
                        readRecord()
                        readRecord()
                        readRecord()
                        readRecord()
                        readRecord()
                        readRecord()
                        readRecord()
                        readRecord()
                        readRecord()
                    Else
                        readRecord()
                    End If
                Case Else
                    readRecord()
            End Select

        End While
        ' The first time a name is seen, this definition is stored with the pattern name as the
        ' collection key.
        If DocumentHost.HatchPatternsCollection.Contains(Pattern1.PatternName) = False Then
            DocumentHost.HatchPatternsCollection.Add(Pattern1, Pattern1.PatternName)
        Else
            ' For a known name, the first pattern item whose late-bound value exceeds 1 is
            ' compared element by element with the stored item at the same position. The first
            ' ratio of stored to new value that is a number multiplies hatch1.HatchScale, and
            ' setting nm to 100000 ends the outer loop as well. Example: stored 2 and new 0.5 give
            ' ratio 4, so a scale of 1.5 becomes 6. A 0/0 pair gives NaN and moves on to the next
            ' element.
            Dim Collx As Object = DocumentHost.HatchPatternsCollection(Pattern1.PatternName)

            Dim p As Object
            If Pattern1.PatternItems.Count > 0 Then
                For nm As Integer = 1 To Pattern1.PatternItems.Count
                    If CallByName(CallByName(Pattern1.PatternItems(nm), StringTable.GetString174(), CallType.Get), StringTable.GetString175(), CallType.Get) > 1 Then
                        For p = 0 To CallByName(CallByName(Pattern1.PatternItems(nm), StringTable.GetString174(), CallType.Get), StringTable.GetString176(), CallType.Get) - 1
                            Dim d = CallByName(CallByName(Collx, StringTable.GetString177(), CallType.Get, nm), StringTable.GetString174(), CallType.Get, p)
                            Dim c = CallByName(Pattern1.PatternItems(nm), StringTable.GetString174(), CallType.Get, p)
                            Dim HSc As Double = d / c

                            If Double.IsNaN(HSc) = False Then

                                hatch1.HatchScale *= HSc
                                nm = 100000
                                Exit For
                            End If
                        Next

                    End If

                Next

            End If


        End If


    End Sub
    ''' <summary>
    ''' Reads g pattern lines, each in fixed order: angle, base X, base Y, offset X, offset Y, dash
    ''' count, then the dashes. Each record is taken by position without checking its group code. e
    ''' divides every length, and f is an angle in degrees subtracted from each line angle.
    ''' </summary>
    Private Sub ReadPatternDetails(ByRef d As HatcDefinitionStructure, ByVal e As Double, ByVal f As Double, ByVal g As Short)
        ' Steps off the group 78 record onto the first line's angle.
        readRecord()
        For acx As Integer = 0 To g - 1
            Dim DefLine As New HatcDefinitionDetailStructure

            Dim Angle As Double = ParseDouble(_recordValue)
            readRecord()
            Dim bp As New Vector()
            bp.X = ParseDouble(_recordValue)
            readRecord()
            bp.Y = ParseDouble(_recordValue)
            readRecord()
            Dim x As New Vector()
            x.X = ParseDouble(_recordValue)
            readRecord()
            x.Y = ParseDouble(_recordValue)
            readRecord()
            Dim ndash As Short = CShort(_recordValue)
            readRecord()

            If e = 0 Then e = 1.0#
            Dim Zsin As Double = Math.Sin(f * Math.PI / 180.0#)
            Dim ZCos As Double = Math.Cos(f * Math.PI / 180.0#)
            ' The base point is rotated by -f and divided by e. With f = 0, as readHatchPattern
            ' passes it, the point is only scaled by 1/e.
            bp = New Vector((ZCos * bp.X / e) + (Zsin * bp.Y / e), (-Zsin * bp.X / e) + (ZCos * bp.Y / e), 0.0#)
            Zsin = Math.Sin(Angle * Math.PI / 180.0#)
            ZCos = Math.Cos(Angle * Math.PI / 180.0#)
            ' The offset is rotated by -Angle into the line's own axes, then divided by e.
            ' Example: Angle 45 with offset (0, 1.4142) and e 1 gives (1, 1).
            x = New Vector((ZCos * x.X / e) + (Zsin * x.Y / e), (-Zsin * x.X / e) + (ZCos * x.Y / e), 0.0#)

            DefLine.angle = Angle - f
            DefLine.x = bp.X
            DefLine.y = bp.Y
            DefLine.dx = x.X
            DefLine.dy = x.Y
            ' Lines with no dashes keep a single 0 entry, so dashes is never empty.
            ReDim DefLine.dashes(0)

            If ndash > 0 Then
                ReDim DefLine.dashes(ndash - 1)
                For jx As Integer = 0 To ndash - 1
                    ' Dash lengths are scaled by 1/e like the other lengths.
                    DefLine.dashes(jx) = ParseDouble(_recordValue) / e
                    readRecord()
                Next
            End If
            d.PatternItems.Add(DefLine)
        Next
    End Sub

    Private Function DecodeUnicodeEscapes(ByVal EskiAdi As String) As String

        If String.IsNullOrEmpty(EskiAdi) Then
            Return EskiAdi
        End If

        Dim uzunluk As Integer = EskiAdi.Length

        Dim Sb As New StringBuilder()

        For i As Integer = 0 To uzunluk - 1
            Dim c As Char = EskiAdi.Chars(i)

            ' The test i + 6 < length ensures the whole seven-character escape fits in the string;
            ' a shorter tail is copied literally.
            If c = "\"c AndAlso i + 6 < uzunluk Then
                If (EskiAdi(i + 1) = "U"c OrElse EskiAdi(i + 1) = "u"c) AndAlso EskiAdi(i + 2) = "+"c Then
                    Dim lChar As Integer
                    If Integer.TryParse(EskiAdi.Substring(i + 3, 4), NumberStyles.HexNumber, CultureInfo.InvariantCulture, lChar) Then
                        c = ChrW(lChar)
                        ' Together with the loop's own step, this skips all seven escape
                        ' characters. Example: "A\U+0042" gives "AB". If the hex digits fail to
                        ' parse, the backslash is kept and the rest is copied normally.
                        i += 6
                    End If
                End If
            End If

            Sb.Append(c)

        Next

        Return Sb.ToString

    End Function


End Class
End Namespace
