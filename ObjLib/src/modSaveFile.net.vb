' Reads hatch, ellipse and arc records from an open binary file and rebuilds them as drawing
' objects, and also writes the text style table. Each reader reads a fixed record with FileGet. It
' resolves the color, the layer and the line type against GLayers and GLineTypes, so those
' collections must be filled before any reader runs. It then builds the object, calls regen and
' BBoxupdate, and files any entity with a negative owner into a block from Gblocks. The hatch
' readers also read the variable-length boundary and region data after the record, and every array
' size goes through CheckedCount first.
Imports System.Drawing.Drawing2D
Imports System.Threading.Thread

Partial Public Class SaveFileClass0

    ''' <summary>
    ''' Layers keyed by the layer number as a string; readers fall back to item 1, the first entry
    ''' of the 1-based Collection, when that key is missing.
    ''' </summary>
    Dim GLayers As Collection
    ''' <summary>
    ''' Line types keyed the same way and cast to CizgiTipi, with the same fallback to item 1.
    ''' </summary>
    Dim GLineTypes As Collection
    ''' <summary>
    ''' Blocks keyed by the positive block number: an entity whose owner is -n is appended to the
    ''' block stored under key "n".
    ''' </summary>
    Dim Gblocks As Collection
    Dim Gtextstyles As Collection
    Dim Gdimstyles As Collection

    ''' <summary>
    ''' Data is read in this order: the point upper bound, the pattern-name upper bound, the hatch
    ''' record, the boundary segments, then the regions. Every read continues from the current file
    ''' position, so this order must match the writer.
    ''' </summary>
    Sub open_entities_Hatch2(ByVal Fileno As Integer)
        Dim kont, kont_Entity, kont_BoundaryPath,
            kont_Region, kont_child As Integer

        Dim vPoint As Vector
        ' Starting value only; both branches of the color test below replace it.
        Dim acol As New AciColor(CType(256, Short))
        Dim _GlId As Integer = GetGlID()
        Dim Hatch As New Ver1Hatch2

        ' The stored value is the last index, so kont + 1 elements are allocated; a stored 3 gives
        ' Points(0 To 3). Record number -1 reads at the current position.
        FileGet(Fileno, kont, -1)

        ReDim Hatch.Points(CheckedCount(Fileno, kont + 1) - 1)

        FileGet(Fileno, kont, -1)

        ReDim Hatch.PatternName(CheckedCount(Fileno, kont + 1) - 1)

        ' The Points and PatternName arrays inside the record were sized above, so this read fills
        ' them at their stored lengths.
        FileGet(Fileno, Hatch)


        ' When T is set the color is a true color built from R, G and B; otherwise it is the index
        ' i.
        If Hatch.Color.T Then
            acol = New AciColor(Hatch.Color.R, Hatch.Color.G, Hatch.Color.B)
        Else
            acol = New AciColor(Hatch.Color.i)
        End If
        Dim LayerRef As Layers = Nothing
        ' A layer number that is not a key in GLayers falls back to the first layer instead of
        ' failing.
        If Me.GLayers.Contains(Hatch.Layer.ToString) Then
            LayerRef = CType(Me.GLayers(Hatch.Layer.ToString), Layers)
        Else
            LayerRef = CType(Me.GLayers(1), Layers)
        End If
        Dim LineTypeRef As CizgiTipi = Nothing
        If Me.GLineTypes.Contains(Hatch.LineType.ToString) Then
            LineTypeRef = CType(Me.GLineTypes(Hatch.LineType.ToString), CizgiTipi)
        Else
            LineTypeRef = CType(Me.GLineTypes(1), CizgiTipi)
        End If
        ' The pattern name is stored as UTF-8 bytes; Trim removes surrounding whitespace left in
        ' the fixed-length array.
        Dim patternname = System.Text.Encoding.UTF8.GetString(Hatch.PatternName).Trim()

        ' A negative owner marks a block member: its id becomes 0, and the handle is added to that
        ' block after regen.
        If Hatch.owner < 0 Then _GlId = 0
        Dim ncHatch As New Hatch(10, _GlId,
                                 Hatch.Origin, Hatch.Points, LayerRef, acol, LineTypeRef,
                                 patternname, Hatch.HatchAngle, Hatch.HatchScale, Hatch.LineWeight)

        ' These values are set after construction; HatchScale is passed to the constructor and
        ' assigned again here.
        ncHatch._LineTypeScale = Hatch.LineTypeScale
        ncHatch.kalinlik = Hatch.kalinlik
        ncHatch._border = Hatch.Border
        ncHatch.HatchScale = Hatch.HatchScale
        ncHatch.HatchImage = Hatch.ImageHatch
        ncHatch._PatternName = patternname

        ' k is the 1-based segment number and the segment's collection key. It is incremented for
        ' every path type read, so a type that adds no segment leaves a gap: types 1, 2, 1 give
        ' the keys "1" and "3".
        Dim k As Integer = 0
        FileGet(Fileno, kont_Entity, -1)
        Dim toplamentity = kont_Entity
        For ii = 1 To toplamentity
            FileGet(Fileno, kont_BoundaryPath, -1)
            k = k + 1
            Dim Segmentler0 As New SegmentlerStr
            Segmentler0.SecimID = k
            Segmentler0.points = New Collection
            ' Only types 1, 3, 4 and 44 read more data and add a segment to ncHatch.Segments.
            Select Case kont_BoundaryPath
                Case 1

                    Dim _newLine As New Line

                    _newLine.Type = EntityType.Line
                    FileGet(Fileno, _newLine.StartPt)
                    FileGet(Fileno, _newLine.EndPt)

                    Segmentler0.Obje = _newLine
                    Segmentler0.points.Add(_newLine.StartPt)
                    Segmentler0.points.Add(_newLine.EndPt)
                    ncHatch.Segments.Add(Segmentler0, Segmentler0.SecimID.ToString)
                Case 2
                    'Almadı Spline Şimdilik.
                Case 3 ' Çok Noktalı Cizgiler

                    Dim _newPline As New PolyLineObj
                    _newPline.Type = EntityType.PolyLine

                    Dim newpointsChain As Integer
                    FileGet(Fileno, newpointsChain, -1)

                    ' The vertex count is stored as the last index, as with the hatch points; the
                    ' whole array is then read in one call.
                    ReDim _newPline.Points(CheckedCount(Fileno, newpointsChain + 1) - 1)

                    FileGet(Fileno, _newPline.Points, -1)
                    Segmentler0.Obje = _newPline


                    Dim vertex00 As Vector = _newPline.Points(0).Location
                    Dim vectr As Vector = _newPline.Points(_newPline.Points.Count - 1).Location - vertex00
                    vectr.norm2()
                    ' Every vertex location is copied into the segment's point list in file order.
                    For w = 0 To _newPline.Points.Count - 1

                        Segmentler0.points.Add(_newPline.Points(w).Location)

                    Next
                    ncHatch.Segments.Add(Segmentler0, Segmentler0.SecimID.ToString)

                Case 4
                    Dim _newCircle As New Circle
                    _newCircle.Type = EntityType.Circle
                    FileGet(Fileno, _newCircle.Center)
                    FileGet(Fileno, _newCircle._radius)
                    Segmentler0.Obje = _newCircle
                    ' The center is added twice so the circle segment holds two points, like the
                    ' line and arc segments.
                    Segmentler0.points.Add(_newCircle.Center)
                    Segmentler0.points.Add(_newCircle.Center)
                    ncHatch.Segments.Add(Segmentler0, Segmentler0.SecimID.ToString)

                Case 44


                    Dim newArc As New Arc
                    newArc.Type = EntityType.Arc
                    FileGet(Fileno, newArc.Center)
                    FileGet(Fileno, newArc._Radius)
                    FileGet(Fileno, newArc._StartAngle)
                    FileGet(Fileno, newArc._EndAngle)


                    Segmentler0.Obje = newArc

                    ' Math.Cos and Math.Sin take radians. For example, center (0,0), radius 2,
                    ' start 0 and end π/2 give p1 = (2,0) and p2 ≈ (0,2).
                    Dim p1 As Vector = newArc.Center + New Vector(newArc._Radius * Math.Cos(newArc._StartAngle), newArc._Radius * Math.Sin(newArc._StartAngle), 0.0)
                    Dim p2 As Vector = newArc.Center + New Vector(newArc._Radius * Math.Cos(newArc._EndAngle), newArc._Radius * Math.Sin(newArc._EndAngle), 0.0)
                    Segmentler0.points.Add(p1)
                    Segmentler0.points.Add(p2)

                    ncHatch.Segments.Add(Segmentler0, Segmentler0.SecimID.ToString)

            End Select


            Segmentler0 = Nothing
        Next
        ' The Regions collection is created only when the count is positive; with zero regions the
        ' loop below does not run.
        FileGet(Fileno, kont_Region, -1)
        If kont_Region > 0 Then ncHatch.Regions = New Collection

        For mr As Integer = 1 To kont_Region

            Dim newRegion As New reginfo
            newRegion.MainRegion = True
            ' The value read into kont is never used; the read only moves past a stored field.
            FileGet(Fileno, kont, -1)
            FileGet(Fileno, newRegion.RegionArea, -1)
            FileGet(Fileno, newRegion.RegionNo, -1)
            FileGet(Fileno, kont_child, -1)

            ' Unlike the upper bounds above, this point count is stored as the count itself, so no
            ' +1 is applied.
            ReDim newRegion.SegmentPtler(CheckedCount(Fileno, kont_child) - 1)
            For pp = 0 To kont_child - 1
                FileGet(Fileno, vPoint)
                newRegion.SegmentPtler(pp) = vPoint
            Next
            ' kont_child is reused for the child-region count. VB evaluates the For end bound
            ' once, so overwriting kont_child inside the loop with each child's point count does
            ' not change how many children are read.
            FileGet(Fileno, kont_child, -1)
            For rr = 1 To kont_child
                Dim newSubRegion As New reginfo
                FileGet(Fileno, kont, -1)
                FileGet(Fileno, newSubRegion.RegionArea, -1)
                FileGet(Fileno, newSubRegion.RegionNo, -1)
                FileGet(Fileno, kont_child, -1)
                ' Child regions carry Counter = True, while top-level regions carry MainRegion =
                ' True.
                newSubRegion.Counter = True
                ReDim newSubRegion.SegmentPtler(CheckedCount(Fileno, kont_child) - 1)
                For pp = 0 To kont_child - 1
                    FileGet(Fileno, vPoint)
                    newSubRegion.SegmentPtler(pp) = vPoint
                Next
                newRegion.ChildRegions.Add(newSubRegion)
            Next
            ncHatch.Regions.Add(newRegion)
        Next

        ' regen and BBoxupdate run only after all segments and regions are attached.
        ncHatch.regen()
        ncHatch.BBoxupdate()
        ' For an owner of -3, the hatch handle is appended to the Objects of the block under key
        ' "3".
        If _GlId = 0 Then CType(Gblocks.Item((-Hatch.owner).ToString), Block).Objects.Add(ncHatch.Handle)
        ncHatch = Nothing
        Hatch = Nothing
    End Sub

    ''' <summary>
    ''' The layout is the same as in open_entities_Hatch2, but the record is read as Ver1Hatch3,
    ''' which also carries alpha.
    ''' </summary>
    Sub open_entities_Hatch3(ByVal Fileno As Integer)
        Dim kont, kont_Entity, kont_BoundaryPath,
            kont_Region, kont_child As Integer

        Dim vPoint As Vector

        Dim acol As New AciColor(CType(256, Short))
        Dim _GlId As Integer = GetGlID()
        Dim Hatch3 As New Ver1Hatch3

        ' The last index is stored, so kont + 1 points are allocated before the record is read.
        FileGet(Fileno, kont, -1)

        ReDim Hatch3.Points(CheckedCount(Fileno, kont + 1) - 1)

        FileGet(Fileno, kont, -1)

        ReDim Hatch3.PatternName(CheckedCount(Fileno, kont + 1) - 1)

        FileGet(Fileno, Hatch3)


        If Hatch3.Color.T Then
            acol = New AciColor(Hatch3.Color.R, Hatch3.Color.G, Hatch3.Color.B)
        Else
            acol = New AciColor(Hatch3.Color.i)
        End If
        Dim LayerRef As Layers = Nothing
        If Me.GLayers.Contains(Hatch3.Layer.ToString) Then
            LayerRef = CType(Me.GLayers(Hatch3.Layer.ToString), Layers)
        Else
            LayerRef = CType(Me.GLayers(1), Layers)
        End If
        Dim LineTypeRef As CizgiTipi = Nothing
        If Me.GLineTypes.Contains(Hatch3.LineType.ToString) Then
            LineTypeRef = CType(Me.GLineTypes(Hatch3.LineType.ToString), CizgiTipi)
        Else
            LineTypeRef = CType(Me.GLineTypes(1), CizgiTipi)
        End If
        Dim patternname = System.Text.Encoding.UTF8.GetString(Hatch3.PatternName).Trim()

        If Hatch3.owner < 0 Then _GlId = 0
        Dim ncHatch As New Hatch(10, _GlId,
                                 Hatch3.Origin, Hatch3.Points, LayerRef, acol, LineTypeRef,
                                 patternname, Hatch3.HatchAngle, Hatch3.HatchScale, Hatch3.LineWeight)

        ncHatch._LineTypeScale = Hatch3.LineTypeScale
        ncHatch.kalinlik = Hatch3.kalinlik
        ncHatch._border = Hatch3.Border
        ncHatch.HatchScale = Hatch3.HatchScale
        ncHatch.HatchImage = Hatch3.ImageHatch
        ' alpha is the one value this reader copies that open_entities_Hatch2 does not.
        ncHatch._alpha = Hatch3.alpha
        ncHatch._PatternName = patternname

        Dim k As Integer = 0
        FileGet(Fileno, kont_Entity, -1)
        Dim toplamentity = kont_Entity
        For ii = 1 To toplamentity
            FileGet(Fileno, kont_BoundaryPath, -1)
            k = k + 1
            Dim Segmentler0 As New SegmentlerStr
            Segmentler0.SecimID = k
            Segmentler0.points = New Collection
            Select Case kont_BoundaryPath
                Case 1

                    Dim _newLine As New Line

                    _newLine.Type = EntityType.Line
                    FileGet(Fileno, _newLine.StartPt)
                    FileGet(Fileno, _newLine.EndPt)

                    Segmentler0.Obje = _newLine
                    Segmentler0.points.Add(_newLine.StartPt)
                    Segmentler0.points.Add(_newLine.EndPt)
                    ncHatch.Segments.Add(Segmentler0, Segmentler0.SecimID.ToString)
                ' Types other than 1, 3, 4 and 44 read nothing more and add no segment, but k has
                ' already advanced.
                Case 2
                    'Almadı Spline Şimdilik.
                Case 3 ' Çok Noktalı Cizgiler

                    Dim _newPline As New PolyLineObj
                    _newPline.Type = EntityType.PolyLine

                    Dim newpointsChain As Integer
                    FileGet(Fileno, newpointsChain, -1)

                    ReDim _newPline.Points(CheckedCount(Fileno, newpointsChain + 1) - 1)

                    FileGet(Fileno, _newPline.Points, -1)
                    Segmentler0.Obje = _newPline


                    Dim vertex00 As Vector = _newPline.Points(0).Location
                    Dim vectr As Vector = _newPline.Points(_newPline.Points.Count - 1).Location - vertex00
                    vectr.norm2()
                    For w = 0 To _newPline.Points.Count - 1

                        Segmentler0.points.Add(_newPline.Points(w).Location)

                    Next
                    ncHatch.Segments.Add(Segmentler0, Segmentler0.SecimID.ToString)

                Case 4
                    Dim _newCircle As New Circle
                    _newCircle.Type = EntityType.Circle
                    FileGet(Fileno, _newCircle.Center)
                    FileGet(Fileno, _newCircle._radius)
                    Segmentler0.Obje = _newCircle
                    Segmentler0.points.Add(_newCircle.Center)
                    Segmentler0.points.Add(_newCircle.Center)
                    ncHatch.Segments.Add(Segmentler0, Segmentler0.SecimID.ToString)

                Case 44


                    Dim newArc As New Arc
                    newArc.Type = EntityType.Arc
                    FileGet(Fileno, newArc.Center)
                    FileGet(Fileno, newArc._Radius)
                    FileGet(Fileno, newArc._StartAngle)
                    FileGet(Fileno, newArc._EndAngle)


                    Segmentler0.Obje = newArc

                    ' The arc end points come from the center plus radius times cos/sin of each
                    ' angle, taken in radians.
                    Dim p1 As Vector = newArc.Center + New Vector(newArc._Radius * Math.Cos(newArc._StartAngle), newArc._Radius * Math.Sin(newArc._StartAngle), 0.0)
                    Dim p2 As Vector = newArc.Center + New Vector(newArc._Radius * Math.Cos(newArc._EndAngle), newArc._Radius * Math.Sin(newArc._EndAngle), 0.0)
                    Segmentler0.points.Add(p1)
                    Segmentler0.points.Add(p2)

                    ncHatch.Segments.Add(Segmentler0, Segmentler0.SecimID.ToString)

            End Select


            Segmentler0 = Nothing
        Next
        FileGet(Fileno, kont_Region, -1)
        If kont_Region > 0 Then ncHatch.Regions = New Collection

        For mr As Integer = 1 To kont_Region

            Dim newRegion As New reginfo
            newRegion.MainRegion = True
            FileGet(Fileno, kont, -1)
            FileGet(Fileno, newRegion.RegionArea, -1)
            FileGet(Fileno, newRegion.RegionNo, -1)
            FileGet(Fileno, kont_child, -1)

            ReDim newRegion.SegmentPtler(CheckedCount(Fileno, kont_child) - 1)
            For pp = 0 To kont_child - 1
                FileGet(Fileno, vPoint)
                newRegion.SegmentPtler(pp) = vPoint
            Next
            ' The For bound is fixed at this value even though kont_child is overwritten inside
            ' the loop.
            FileGet(Fileno, kont_child, -1)
            For rr = 1 To kont_child
                Dim newSubRegion As New reginfo
                FileGet(Fileno, kont, -1)
                FileGet(Fileno, newSubRegion.RegionArea, -1)
                FileGet(Fileno, newSubRegion.RegionNo, -1)
                FileGet(Fileno, kont_child, -1)
                newSubRegion.Counter = True
                ' Each child's point count is the count itself and is checked against the
                ' remaining file length.
                ReDim newSubRegion.SegmentPtler(CheckedCount(Fileno, kont_child) - 1)
                For pp = 0 To kont_child - 1
                    FileGet(Fileno, vPoint)
                    newSubRegion.SegmentPtler(pp) = vPoint
                Next
                newRegion.ChildRegions.Add(newSubRegion)
            Next
            ncHatch.Regions.Add(newRegion)
        Next

        ncHatch.regen()
        ncHatch.BBoxupdate()
        ' Block members are filed under the key formed from the negated owner.
        If _GlId = 0 Then CType(Gblocks.Item((-Hatch3.owner).ToString), Block).Objects.Add(ncHatch.Handle)
        ncHatch = Nothing
        Hatch3 = Nothing
    End Sub


    ''' <summary>
    ''' Reads one fixed ellipse record with no trailing variable-length data and rebuilds it with
    ''' the same color, layer, line type and owner handling as the hatch readers.
    ''' </summary>
    Sub open_entities_ellipse(ByVal Fileno As Integer)

        Dim acol As New AciColor(CType(256, Short))
        Dim _GlId As Integer = GetGlID()
        Dim Ellipse As New Ver1Ellipse

        FileGet(Fileno, Ellipse)

        If Ellipse.Color.T Then
            acol = New AciColor(Ellipse.Color.R, Ellipse.Color.G, Ellipse.Color.B)
        Else
            acol = New AciColor(Ellipse.Color.i)
        End If

        Dim LayerRef As Layers = Nothing
        If Me.GLayers.Contains(Ellipse.Layer.ToString) Then
            LayerRef = CType(Me.GLayers(Ellipse.Layer.ToString), Layers)
        Else
            LayerRef = CType(Me.GLayers(1), Layers)
        End If
        Dim LineTypeRef As CizgiTipi = Nothing
        If Me.GLineTypes.Contains(Ellipse.LineType.ToString) Then
            LineTypeRef = CType(Me.GLineTypes(Ellipse.LineType.ToString), CizgiTipi)
        Else
            LineTypeRef = CType(Me.GLineTypes(1), CizgiTipi)
        End If

        If Ellipse.owner < 0 Then _GlId = 0
        ' The center, both angles, the major-axis point and the ratio are passed from the record
        ' unchanged.
        Dim nceEllipse As New Ellipse(Ellipse.m_center, _
                                      Ellipse.m_startAngle, Ellipse.m_endAngle, Ellipse.m_MajorAxisPt,
                                      Ellipse.Ratio, 45, _GlId, LayerRef, acol, LineTypeRef, Ellipse.LineWeight)

        nceEllipse.TypeAlt = Ellipse.TypeAlt
        nceEllipse._LineTypeScale = Ellipse.LineTypeScale
        nceEllipse.kalinlik = Ellipse.kalinlik
        nceEllipse._Filled = Ellipse.Filled
        ' The fill color uses the same T flag: R, G, B when set, otherwise the index i.
        If Ellipse.Fillcolor.T Then
            nceEllipse._Fillcolor = New AciColor(Ellipse.Fillcolor.R, Ellipse.Fillcolor.G, Ellipse.Fillcolor.B)
        Else
            nceEllipse._Fillcolor = New AciColor(Ellipse.Fillcolor.i)
        End If
        nceEllipse._Border = Ellipse.Border
        nceEllipse.regen()
        nceEllipse.BBoxupdate()
        ' The ellipse handle, not the object, is recorded in the owning block.
        If _GlId = 0 Then CType(Gblocks.Item((-Ellipse.owner).ToString), Block).Objects.Add(nceEllipse.Handle)
        nceEllipse = Nothing

        Ellipse = Nothing

    End Sub

    ''' <summary>
    ''' Reads one fixed arc record and rebuilds it, copying the fill and border settings after
    ''' construction.
    ''' </summary>
    Sub open_entities_arc(ByVal Fileno As Integer)

        Dim acol As New AciColor(CType(256, Short))
        Dim _GlId As Integer = GetGlID()
        Dim oldArc As New Ver1Arc

        FileGet(Fileno, oldArc)

        If oldArc.Color.T Then
            acol = New AciColor(oldArc.Color.R, oldArc.Color.G, oldArc.Color.B)
        Else
            acol = New AciColor(oldArc.Color.i)
        End If

        Dim LayerRef As Layers = Nothing
        If Me.GLayers.Contains(oldArc.Layer.ToString) Then
            LayerRef = CType(Me.GLayers(oldArc.Layer.ToString), Layers)
        Else
            LayerRef = CType(Me.GLayers(1), Layers)
        End If
        Dim LineTypeRef As CizgiTipi = Nothing
        If Me.GLineTypes.Contains(oldArc.LineType.ToString) Then
            LineTypeRef = CType(Me.GLineTypes(oldArc.LineType.ToString), CizgiTipi)
        Else
            LineTypeRef = CType(Me.GLineTypes(1), CizgiTipi)
        End If

        If oldArc.owner < 0 Then _GlId = 0
        ' The radius and the start and end angles go to the constructor as stored.
        Dim ncArc As New Arc(44, _GlId,
                             oldArc.Center, oldArc.Radius, oldArc.StartAngle, oldArc.EndAngle, LayerRef, acol, LineTypeRef, oldArc.LineWeight)

        ncArc.TypeAlt = oldArc.TypeAlt
        ncArc._LineTypeScale = oldArc.LineTypeScale
        ncArc.kalinlik = oldArc.kalinlik
        ncArc._Filled = oldArc.Filled
        ' The fill color is chosen between true color and index, like the main color.
        If oldArc.Fillcolor.T Then
            ncArc._Fillcolor = New AciColor(oldArc.Fillcolor.R, oldArc.Fillcolor.G, oldArc.Fillcolor.B)
        Else
            ncArc._Fillcolor = New AciColor(oldArc.Fillcolor.i)
        End If
        ncArc._Border = oldArc.Border


        ncArc.regen()
        ncArc.BBoxupdate()
        If _GlId = 0 Then CType(Gblocks.Item((-oldArc.owner).ToString), Block).Objects.Add(ncArc.Handle)
        ncArc = Nothing

        oldArc = Nothing

    End Sub

    ''' <summary>
    ''' Writes the text style table. The marker 5 comes first, then the style count and each style,
    ''' then 0, then 5 again.
    ''' </summary>
    Sub save_textstyles(ByVal FileNo As Integer, ByVal doc As Object)
        Dim SayacName = 5
        FilePut(FileNo, SayacName)
        ' doc is late-bound; its TextStyles member must convert to Dictionary(Of String,
        ' TextStylesInfo), or this assignment throws at run time.
        Dim TextStylesdeger As Dictionary(Of String, TextStylesInfo) = doc.TextStyles

        Dim SayacSt As Integer = TextStylesdeger.Count
        FilePut(FileNo, SayacSt)

        Dim IDCounter = 0
        For Each tsinfo As TextStylesInfo In TextStylesdeger.Values
            IDCounter += 1
            ' Ids are renumbered 1..n in the dictionary's enumeration order, so the stored ids
            ' follow that order rather than any earlier id.
            tsinfo.id = IDCounter

            ' The length written is the byte count minus one, the last-index form the hatch
            ' readers turn back into a size with +1. Four encoded bytes are written as 3.
            Dim stName = System.Text.Encoding.UTF8.GetBytes(tsinfo.Name & ama.amq.aEm).Count - 1
            Dim stFontName = System.Text.Encoding.UTF8.GetBytes(tsinfo.FontName & ama.amq.aEm).Count - 1

            FilePut(FileNo, stName)
            FilePut(FileNo, System.Text.Encoding.UTF8.GetBytes(tsinfo.Name & ama.amq.aEm))
            FilePut(FileNo, stFontName)
            FilePut(FileNo, System.Text.Encoding.UTF8.GetBytes(tsinfo.FontName & ama.amq.aEm))


            ' Each field is preceded by the literal 1. The literal is an Integer, so FilePut
            ' writes it as four bytes.
            FilePut(FileNo, 1)
            FilePut(FileNo, tsinfo.id)

            FilePut(FileNo, 1)
            FilePut(FileNo, tsinfo.FontSize)

            FilePut(FileNo, 1)
            FilePut(FileNo, tsinfo.isBackward)

            FilePut(FileNo, 1)
            FilePut(FileNo, tsinfo.isUpsideDown)

            FilePut(FileNo, 1)
            FilePut(FileNo, tsinfo.isVertical)

            FilePut(FileNo, 1)
            FilePut(FileNo, tsinfo.obliqueAngle)

            FilePut(FileNo, 1)
            FilePut(FileNo, tsinfo.widthFactor)
        Next

        ' The 0 follows the last style and comes before the closing marker 5.
        FilePut(FileNo, 0)
        SayacName = 5
        FilePut(FileNo, SayacName)

    End Sub

    ''' <summary>
    ''' Guards every array size read from the file before ReDim allocates. It returns the count
    ''' unchanged, or throws InvalidDataException when the count is negative or larger than the
    ''' bytes left.
    ''' </summary>
    Private Function CheckedCount(ByVal Fileno As Integer, ByVal count As Integer) As Integer
        ' Seek is 1-based, so LOF - Seek + 1 is the number of bytes left. With LOF 100 and Seek
        ' 91, 10 bytes remain: a count of 10 passes and 11 throws. Each element is assumed to take
        ' at least one byte.
        If count < 0 OrElse count > LOF(Fileno) - Seek(Fileno) + 1 Then
            Throw New System.IO.InvalidDataException("Element count exceeds the remaining file length.")
        End If
        Return count
    End Function

End Class
