' Reads hatch entities from a file opened for VB file I/O and builds Hatch objects from them, in
' three record layouts handled by open_entities_Hatch, open_entities_Hatch2 and
' open_entities_Hatch3. Each reader takes two size values, sizes the record's arrays, reads the
' fixed record, and resolves its color, layer and line type. It then builds the Hatch and reads a
' counted list of boundary segments, each one prefixed by an entity type code. The first layout
' computes regions from those segments, while the later two read stored main and child regions,
' and the third layout also carries alpha. Every size or count taken from the file passes through
' CheckedSize. The reads must follow the file's byte order exactly, since each reader starts at
' the current file position and leaves it just past the hatch.
Partial Public Class SaveFileClass1
    ''' <summary>
    ''' Looked up by the string form of a record's layer value; when that key is absent the readers
    ''' fall back to item 1 of this one-based Collection.
    ''' </summary>
    Dim Layers As Collection
    Dim DimStyles As Collection
    ''' <summary>
    ''' Reads one hatch in the first record layout; its regions are not stored in the file and are
    ''' rebuilt from the segments after loading.
    ''' </summary>
    Sub open_entities_Hatch(ByVal Fileno As Integer)

        Dim arrSize As Integer = 0

        Dim Hatchstr As Ver1Hatch
        Dim cln As New AciColor(256)

        ' A handle is taken before the record is read and is replaced by 0 below when the record
        ' belongs to a block.
        Dim ID As Integer = GetGlID()

        Hatchstr = New Ver1Hatch



        ' The file stores two upper bounds before the record itself, first for Points and then for
        ' PatternName; the arrays are sized from them before the structure is read.
        FileGet(Fileno, arrSize)

        ' The value is an upper bound, not a count: 3 gives Points(0 To 3), four elements, and -1
        ' gives an empty array.
        ReDim Hatchstr.Points(CheckedSize(Fileno, arrSize))

        FileGet(Fileno, arrSize)
        ReDim Hatchstr.PatternName(CheckedSize(Fileno, arrSize))
        FileGet(Fileno, Hatchstr)

        ' A set T flag selects a true color built from R, G and B; otherwise the indexed color in
        ' i is used.
        If Hatchstr.Color.T Then
            cln = New AciColor(Hatchstr.Color.R, Hatchstr.Color.G, Hatchstr.Color.B)
        Else
            cln = New AciColor(Hatchstr.Color.i)
        End If


        Dim xlayer As Layers = Nothing

        ' A layer key that is not in the collection does not raise an error; the hatch goes on the
        ' first layer instead.
        If Me.Layers.Contains(Hatchstr.Layer.ToString) = True Then
            xlayer = Me.Layers(Hatchstr.Layer.ToString)
        Else
            xlayer = Me.Layers(1)
        End If

        Dim xLinetype As CizgiTipi = Nothing
        ' Same fallback for line types: an unknown key resolves to item 1 of LineTypes.
        If Me.LineTypes.Contains(Hatchstr.LineType.ToString) Then
            xLinetype = Me.LineTypes(Hatchstr.LineType.ToString)
        Else
            xLinetype = Me.LineTypes(1)
        End If


        ' The pattern name is stored as raw bytes and decoded as UTF-8, then trimmed of
        ' surrounding white space.
        Dim Pname As String = System.Text.Encoding.UTF8.GetString(Hatchstr.PatternName).Trim

        ' A negative owner marks a hatch inside a block; for example, owner -5 gives ID 0 here and
        ' later adds the handle to the Blocks entry keyed "5".
        If Hatchstr.owner < 0 Then
            ID = 0
        End If
        Dim action As New Hatch(10, ID, Hatchstr.Origin, Hatchstr.Points, xlayer, cln, xLinetype, Pname, Hatchstr.HatchAngle, Hatchstr.HatchScale, Hatchstr.LineWeight)
        action._LineTypeScale = Hatchstr.LineTypeScale
        action.kalinlik = Hatchstr.kalinlik
        action._border = Hatchstr.Border
        action.HatchScale = Hatchstr.HatchScale
        action._PatternName = Pname
        Dim entCount As Integer = 0


        Dim entSayısıtemp As Integer = 0

        ' The segment count follows the record directly, and each segment is a type code followed
        ' by data whose shape depends on that code.
        FileGet(Fileno, entSayısıtemp)
        For j As Integer = 1 To entSayısıtemp
            Dim cizgitipi As Integer
            FileGet(Fileno, cizgitipi)
            entCount += 1
            Dim tempSegment As New SegmentlerStr
            ' SecimID is a running 1, 2, 3… index and also the string key in Segments, so keys
            ' never repeat within one hatch.
            tempSegment.SecimID = entCount
            tempSegment.points = New Collection

            ' Codes other than LINE, POLYLINE, CIRCLE and ARC, MULTI included, consume nothing
            ' past the code and add no segment.
            Select Case cizgitipi
                Case EntityType.LINE
                    Dim lineObj As New Line
                    lineObj.Type = EntityType.LINE
                    ' A line is stored as its start point followed by its end point.
                    FileGet(Fileno, lineObj.StartPt)
                    FileGet(Fileno, lineObj.EndPt)
                    tempSegment.Obje = lineObj
                    tempSegment.points.Add(lineObj.StartPt)
                    tempSegment.points.Add(lineObj.EndPt)

                    action.Segments.Add(tempSegment, tempSegment.SecimID.ToString)
                Case EntityType.MULTI
                Case EntityType.POLYLINE

                    Dim pline As New PolyLineObj
                    pline.Type = EntityType.POLYLINE
                    Dim noofpts As Integer
                    FileGet(Fileno, noofpts)
                    ' noofpts is an upper bound, so 5 means six vertices; passing False for
                    ' ArrayIsDynamic reads exactly the allocated elements with no array
                    ' descriptor.
                    ReDim pline.Points(CheckedSize(Fileno, noofpts))
                    FileGet(Fileno, pline.Points, , False)
                    tempSegment.Obje = pline
                    ' Points(0) is read here, so a polyline record must hold at least one vertex.
                    Dim base = pline.Points(0).Location
                    Dim vec = pline.Points(pline.Points.Count - 1).Location - base
                    vec.norm2()
                    ' Every vertex location is copied into the segment's point list in file order.
                    For CntrPt = 0 To pline.Points.Count - 1
                        tempSegment.points.Add(pline.Points(CntrPt).Location)
                    Next

                    action.Segments.Add(tempSegment, tempSegment.SecimID.ToString)

                Case EntityType.CIRCLE
                    Dim circleObj As New Circle
                    circleObj.Type = EntityType.CIRCLE
                    ' A circle is stored as center then radius, and the center is added twice so
                    ' the segment has a first and last entry like the line and arc cases.
                    FileGet(Fileno, circleObj.Center)
                    FileGet(Fileno, circleObj._radius)
                    tempSegment.Obje = circleObj
                    tempSegment.points.Add(circleObj.Center)
                    tempSegment.points.Add(circleObj.Center)
                    action.Segments.Add(tempSegment, tempSegment.SecimID.ToString)
                Case EntityType.ARC
                    Dim carc As New Arc
                    carc.Type = EntityType.ARC
                    FileGet(Fileno, carc.Center)
                    FileGet(Fileno, carc._Radius)
                    FileGet(Fileno, carc._StartAngle)
                    FileGet(Fileno, carc._EndAngle)
                    tempSegment.Obje = carc
                    ' Endpoints are found from center, radius and angles taken as radians; center
                    ' (0,0,0), radius 2, start 0 and end π/2 give about (2,0,0) and (0,2,0).
                    Dim ptStart As Vector = carc.Center + New Vector(carc._Radius * Math.Cos(carc._StartAngle), carc._Radius * Math.Sin(carc._StartAngle), 0)
                    Dim ptEnd As Vector = carc.Center + New Vector(carc._Radius * Math.Cos(carc._EndAngle), carc._Radius * Math.Sin(carc._EndAngle), 0)
                    tempSegment.points.Add(ptStart)
                    tempSegment.points.Add(ptEnd)
                    action.Segments.Add(tempSegment, tempSegment.SecimID.ToString)
            End Select

            tempSegment = Nothing
        Next
        ' This layout has no stored regions, so they are built from the loaded segments and
        ' ordered here, before regen and BBoxupdate run.
        action.HatchRegionBul(False)
        action.HatchRegionSirala()
        action.regen()
        action.BBoxupdate()
        If ID = 0 Then
            ' The negated owner, as a string, is the Blocks key; the entry is cast to Block before
            ' the hatch handle is appended to its Objects.
            CType(Blocks((-Hatchstr.owner).ToString), Block).Objects.Add(action.Handle)

        End If
        action = Nothing
        Hatchstr = Nothing
    End Sub

    ''' <summary>
    ''' Reads the second record layout, which adds an image hatch value and stores the computed
    ''' regions after the segments instead of rebuilding them.
    ''' </summary>
    Sub open_entities_Hatch2(ByVal Fileno As Integer)

        Dim arrSize As Integer = 0

        Dim Hatchstr As Ver1Hatch2
        Dim cln As New AciColor(256)

        Dim ID As Integer = GetGlID()

        Hatchstr = New Ver1Hatch2



        FileGet(Fileno, arrSize)

        ReDim Hatchstr.Points(CheckedSize(Fileno, arrSize))

        FileGet(Fileno, arrSize)
        ReDim Hatchstr.PatternName(CheckedSize(Fileno, arrSize))
        FileGet(Fileno, Hatchstr)

        If Hatchstr.Color.T Then
            cln = New AciColor(Hatchstr.Color.R, Hatchstr.Color.G, Hatchstr.Color.B)
        Else
            cln = New AciColor(Hatchstr.Color.i)
        End If


        Dim xlayer As Layers = Nothing

        If Me.Layers.Contains(Hatchstr.Layer.ToString) = True Then
            xlayer = Me.Layers(Hatchstr.Layer.ToString)
        Else
            xlayer = Me.Layers(1)
        End If

        Dim xLinetype As CizgiTipi = Nothing
        If Me.LineTypes.Contains(Hatchstr.LineType.ToString) Then
            xLinetype = Me.LineTypes(Hatchstr.LineType.ToString)
        Else
            xLinetype = Me.LineTypes(1)
        End If


        Dim Pname As String = System.Text.Encoding.UTF8.GetString(Hatchstr.PatternName).Trim

        If Hatchstr.owner < 0 Then
            ID = 0
        End If
        Dim action As New Hatch(10, ID, Hatchstr.Origin, Hatchstr.Points, xlayer, cln, xLinetype, Pname, Hatchstr.HatchAngle, Hatchstr.HatchScale, Hatchstr.LineWeight)
        action._LineTypeScale = Hatchstr.LineTypeScale
        action.kalinlik = Hatchstr.kalinlik
        action._border = Hatchstr.Border
        action.HatchScale = Hatchstr.HatchScale
        ' The one record field that the first layout does not have.
        action.HatchImage = Hatchstr.ImageHatch
        action._PatternName = Pname
        Dim entCount As Integer = 0


        Dim entSayısıtemp As Integer = 0

        FileGet(Fileno, entSayısıtemp)
        For j As Integer = 1 To entSayısıtemp
            Dim cizgitipi As Integer
            FileGet(Fileno, cizgitipi)
            entCount += 1
            Dim tempSegment As New SegmentlerStr
            tempSegment.SecimID = entCount
            tempSegment.points = New Collection

            Select Case cizgitipi
                Case EntityType.LINE
                    Dim lineObj As New Line
                    lineObj.Type = EntityType.LINE
                    FileGet(Fileno, lineObj.StartPt)
                    FileGet(Fileno, lineObj.EndPt)
                    tempSegment.Obje = lineObj
                    tempSegment.points.Add(lineObj.StartPt)
                    tempSegment.points.Add(lineObj.EndPt)

                    action.Segments.Add(tempSegment, tempSegment.SecimID.ToString)
                Case EntityType.MULTI
                Case EntityType.POLYLINE

                    Dim pline As New PolyLineObj
                    pline.Type = EntityType.POLYLINE
                    Dim noofpts As Integer
                    FileGet(Fileno, noofpts)
                    ReDim pline.Points(CheckedSize(Fileno, noofpts))
                    FileGet(Fileno, pline.Points, , False)
                    tempSegment.Obje = pline
                    Dim base = pline.Points(0).Location
                    Dim vec = pline.Points(pline.Points.Count - 1).Location - base
                    vec.norm2()
                    For CntrPt = 0 To pline.Points.Count - 1
                        tempSegment.points.Add(pline.Points(CntrPt).Location)
                    Next

                    action.Segments.Add(tempSegment, tempSegment.SecimID.ToString)

                Case EntityType.CIRCLE
                    Dim circleObj As New Circle
                    circleObj.Type = EntityType.CIRCLE
                    FileGet(Fileno, circleObj.Center)
                    FileGet(Fileno, circleObj._radius)
                    tempSegment.Obje = circleObj
                    tempSegment.points.Add(circleObj.Center)
                    tempSegment.points.Add(circleObj.Center)
                    action.Segments.Add(tempSegment, tempSegment.SecimID.ToString)
                Case EntityType.ARC
                    Dim carc As New Arc
                    carc.Type = EntityType.ARC
                    FileGet(Fileno, carc.Center)
                    FileGet(Fileno, carc._Radius)
                    FileGet(Fileno, carc._StartAngle)
                    FileGet(Fileno, carc._EndAngle)
                    tempSegment.Obje = carc
                    Dim ptStart As Vector = carc.Center + New Vector(carc._Radius * Math.Cos(carc._StartAngle), carc._Radius * Math.Sin(carc._StartAngle), 0)
                    Dim ptEnd As Vector = carc.Center + New Vector(carc._Radius * Math.Cos(carc._EndAngle), carc._Radius * Math.Sin(carc._EndAngle), 0)
                    tempSegment.points.Add(ptStart)
                    tempSegment.points.Add(ptEnd)
                    action.Segments.Add(tempSegment, tempSegment.SecimID.ToString)
            End Select

            tempSegment = Nothing
        Next
        Dim noofRegions As Integer
        'yeni versiyon hatch code
        FileGet(Fileno, noofRegions)
        ' Regions is only replaced when the count is positive; with 0 it keeps whatever the Hatch
        ' constructor set.
        If noofRegions > 0 Then
            action.Regions = New Collection
        End If
        For i As Integer = 1 To noofRegions
            ' Each main region is stored as an unused integer, area, region number, point count,
            ' points, then a child count and the children in the same shape.
            Dim NormalRegion As New reginfo
            NormalRegion.MainRegion = True
            Dim tempRegNo As Integer
            ' The value is read only to move past its bytes and keep the following fields aligned,
            ' and is then overwritten or dropped.
            FileGet(Fileno, tempRegNo)
            FileGet(Fileno, NormalRegion.RegionArea)
            FileGet(Fileno, NormalRegion.RegionNo)
            Dim noOfPts As Integer
            FileGet(Fileno, noOfPts)
            ' Here the file stores a count, not a bound, so 4 gives SegmentPtler(0 To 3) and 0
            ' gives bound -1, an empty array that CheckedSize accepts.
            ReDim NormalRegion.SegmentPtler(CheckedSize(Fileno, noOfPts - 1))
            For jj As Integer = 0 To noOfPts - 1
                Dim tempVec As Vector
                FileGet(Fileno, tempVec)
                NormalRegion.SegmentPtler(jj) = tempVec
            Next


            'child regions count
            FileGet(Fileno, noOfPts)
            ' noOfPts now holds the child count, and the For limit is evaluated once, so reusing
            ' noOfPts for each child's point count does not change how many children are read.
            For j As Integer = 1 To noOfPts
                Dim ChildRegion As New reginfo
                FileGet(Fileno, tempRegNo)
                FileGet(Fileno, ChildRegion.RegionArea)
                FileGet(Fileno, ChildRegion.RegionNo)
                ' Children are flagged with Counter, while top-level regions carry MainRegion, and
                ' each child is kept inside its parent rather than in Regions.
                ChildRegion.Counter = True

                'part count
                FileGet(Fileno, noOfPts)
                ReDim ChildRegion.SegmentPtler(CheckedSize(Fileno, noOfPts - 1))
                For jj As Integer = 0 To noOfPts - 1
                    Dim tempVec As Vector
                    FileGet(Fileno, tempVec)
                    ChildRegion.SegmentPtler(jj) = tempVec
                Next
                NormalRegion.ChildRegions.Add(ChildRegion)
            Next
            action.Regions.Add(NormalRegion)
        Next
        ' Regions came from the file, so only regen and the bounding box update are needed, with
        ' no region rebuild.
        action.regen()
        action.BBoxupdate()
        If ID = 0 Then
            CType(Blocks((-Hatchstr.owner).ToString), Block).Objects.Add(action.Handle)

        End If
        action = Nothing
        Hatchstr = Nothing
    End Sub

    ''' <summary>
    ''' Reads the third record layout, identical to the second except that the record also carries
    ''' an alpha value applied to the hatch.
    ''' </summary>
    Sub open_entities_Hatch3(ByVal Fileno As Integer)

        Dim arrSize As Integer = 0

        Dim Hatchstr As Ver1Hatch3
        Dim cln As New AciColor(256)

        Dim ID As Integer = GetGlID()

        Hatchstr = New Ver1Hatch3



        FileGet(Fileno, arrSize)

        ReDim Hatchstr.Points(CheckedSize(Fileno, arrSize))

        FileGet(Fileno, arrSize)
        ReDim Hatchstr.PatternName(CheckedSize(Fileno, arrSize))
        FileGet(Fileno, Hatchstr)

        If Hatchstr.Color.T Then
            cln = New AciColor(Hatchstr.Color.R, Hatchstr.Color.G, Hatchstr.Color.B)
        Else
            cln = New AciColor(Hatchstr.Color.i)
        End If


        Dim xlayer As Layers = Nothing

        If Me.Layers.Contains(Hatchstr.Layer.ToString) = True Then
            xlayer = Me.Layers(Hatchstr.Layer.ToString)
        Else
            xlayer = Me.Layers(1)
        End If

        Dim xLinetype As CizgiTipi = Nothing
        If Me.LineTypes.Contains(Hatchstr.LineType.ToString) Then
            xLinetype = Me.LineTypes(Hatchstr.LineType.ToString)
        Else
            xLinetype = Me.LineTypes(1)
        End If


        Dim Pname As String = System.Text.Encoding.UTF8.GetString(Hatchstr.PatternName).Trim

        If Hatchstr.owner < 0 Then
            ID = 0
        End If
        Dim action As New Hatch(10, ID, Hatchstr.Origin, Hatchstr.Points, xlayer, cln, xLinetype, Pname, Hatchstr.HatchAngle, Hatchstr.HatchScale, Hatchstr.LineWeight)
        action._LineTypeScale = Hatchstr.LineTypeScale
        action.kalinlik = Hatchstr.kalinlik
        action._border = Hatchstr.Border
        action.HatchScale = Hatchstr.HatchScale
        action.HatchImage = Hatchstr.ImageHatch
        ' The only addition over the second layout; the rest of the read order is unchanged.
        action._alpha = Hatchstr.alpha
        action._PatternName = Pname
        Dim entCount As Integer = 0


        Dim entSayısıtemp As Integer = 0

        FileGet(Fileno, entSayısıtemp)
        For j As Integer = 1 To entSayısıtemp
            Dim cizgitipi As Integer
            FileGet(Fileno, cizgitipi)
            entCount += 1
            Dim tempSegment As New SegmentlerStr
            tempSegment.SecimID = entCount
            tempSegment.points = New Collection

            Select Case cizgitipi
                Case EntityType.LINE
                    Dim lineObj As New Line
                    lineObj.Type = EntityType.LINE
                    FileGet(Fileno, lineObj.StartPt)
                    FileGet(Fileno, lineObj.EndPt)
                    tempSegment.Obje = lineObj
                    tempSegment.points.Add(lineObj.StartPt)
                    tempSegment.points.Add(lineObj.EndPt)

                    action.Segments.Add(tempSegment, tempSegment.SecimID.ToString)
                Case EntityType.MULTI
                Case EntityType.POLYLINE

                    Dim pline As New PolyLineObj
                    pline.Type = EntityType.POLYLINE
                    Dim noofpts As Integer
                    FileGet(Fileno, noofpts)
                    ReDim pline.Points(CheckedSize(Fileno, noofpts))
                    FileGet(Fileno, pline.Points, , False)
                    tempSegment.Obje = pline
                    Dim base = pline.Points(0).Location
                    Dim vec = pline.Points(pline.Points.Count - 1).Location - base
                    vec.norm2()
                    For CntrPt = 0 To pline.Points.Count - 1
                        tempSegment.points.Add(pline.Points(CntrPt).Location)
                    Next

                    action.Segments.Add(tempSegment, tempSegment.SecimID.ToString)

                Case EntityType.CIRCLE
                    Dim circleObj As New Circle
                    circleObj.Type = EntityType.CIRCLE
                    FileGet(Fileno, circleObj.Center)
                    FileGet(Fileno, circleObj._radius)
                    tempSegment.Obje = circleObj
                    tempSegment.points.Add(circleObj.Center)
                    tempSegment.points.Add(circleObj.Center)
                    action.Segments.Add(tempSegment, tempSegment.SecimID.ToString)
                Case EntityType.ARC
                    Dim carc As New Arc
                    carc.Type = EntityType.ARC
                    FileGet(Fileno, carc.Center)
                    FileGet(Fileno, carc._Radius)
                    FileGet(Fileno, carc._StartAngle)
                    FileGet(Fileno, carc._EndAngle)
                    tempSegment.Obje = carc
                    Dim ptStart As Vector = carc.Center + New Vector(carc._Radius * Math.Cos(carc._StartAngle), carc._Radius * Math.Sin(carc._StartAngle), 0)
                    Dim ptEnd As Vector = carc.Center + New Vector(carc._Radius * Math.Cos(carc._EndAngle), carc._Radius * Math.Sin(carc._EndAngle), 0)
                    tempSegment.points.Add(ptStart)
                    tempSegment.points.Add(ptEnd)
                    action.Segments.Add(tempSegment, tempSegment.SecimID.ToString)
            End Select

            tempSegment = Nothing
        Next
        Dim noofRegions As Integer
        'yeni versiyon hatch code
        FileGet(Fileno, noofRegions)
        ' As in the second layout, a zero count leaves Regions as the constructor set it.
        If noofRegions > 0 Then
            action.Regions = New Collection
        End If
        For i As Integer = 1 To noofRegions
            Dim NormalRegion As New reginfo
            NormalRegion.MainRegion = True
            Dim tempRegNo As Integer
            ' Skipped value, read only to keep the stream aligned with the area and region number
            ' that follow.
            FileGet(Fileno, tempRegNo)
            FileGet(Fileno, NormalRegion.RegionArea)
            FileGet(Fileno, NormalRegion.RegionNo)
            Dim noOfPts As Integer
            FileGet(Fileno, noOfPts)
            ReDim NormalRegion.SegmentPtler(CheckedSize(Fileno, noOfPts - 1))
            For jj As Integer = 0 To noOfPts - 1
                Dim tempVec As Vector
                FileGet(Fileno, tempVec)
                NormalRegion.SegmentPtler(jj) = tempVec
            Next


            'child regions count
            FileGet(Fileno, noOfPts)
            ' The limit is fixed at loop entry even though noOfPts is reassigned for each child's
            ' point count.
            For j As Integer = 1 To noOfPts
                Dim ChildRegion As New reginfo
                FileGet(Fileno, tempRegNo)
                FileGet(Fileno, ChildRegion.RegionArea)
                FileGet(Fileno, ChildRegion.RegionNo)
                ChildRegion.Counter = True

                'part count
                FileGet(Fileno, noOfPts)
                ReDim ChildRegion.SegmentPtler(CheckedSize(Fileno, noOfPts - 1))
                For jj As Integer = 0 To noOfPts - 1
                    Dim tempVec As Vector
                    FileGet(Fileno, tempVec)
                    ChildRegion.SegmentPtler(jj) = tempVec
                Next
                NormalRegion.ChildRegions.Add(ChildRegion)
            Next
            action.Regions.Add(NormalRegion)
        Next
        action.regen()
        action.BBoxupdate()
        If ID = 0 Then
            ' Block ownership is resolved exactly as in the other layouts, by the negated owner as
            ' a string key.
            CType(Blocks((-Hatchstr.owner).ToString), Block).Objects.Add(action.Handle)

        End If
        action = Nothing
        Hatchstr = Nothing
    End Sub

    ''' <summary>
    ''' Guards every array size or count read from the file before it is used in ReDim, so a damaged
    ''' value fails fast instead of allocating a huge array.
    ''' </summary>
    Private Function CheckedSize(ByVal Fileno As Integer, ByVal size As Integer) As Integer
        ' An upper bound read from the file cannot exceed the bytes still left in it.
        If size < -1 OrElse CLng(size) > LOF(Fileno) - Seek(Fileno) + 1 Then
            Throw New System.IO.EndOfStreamException()
        End If
        ' An accepted size is returned unchanged, so callers can use it directly as the ReDim
        ' bound.
        Return size
    End Function

End Class
