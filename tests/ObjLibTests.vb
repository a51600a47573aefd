Public Class ObjLibTests
    <Fact>
    Public Sub Line_RotateScaleAndMoveEnd_TransformBothEndsAndTheBoundingBox()
        Dim ln As New Line(New Vector(1, 0), New Vector(3, 0), 0, 0, Nothing, New AciColor(1), New CizgiTipi)
        ln.RotateEnd(New Vector(0, 0), New Vector(0, 0, 1), Math.PI / 2)
        Assert.Equal(0.0, ln.StartPt.X, 9) : Assert.Equal(1.0, ln.StartPt.Y, 9)
        Assert.Equal(0.0, ln.EndPt.X, 9) : Assert.Equal(3.0, ln.EndPt.Y, 9)
        ln.ScaleEnd(New Vector(0, 0), New Vector(2, 2, 2))
        Assert.Equal(6.0, ln.EndPt.Y, 9)
        ln.MoveEnd(5, 1, 0)
        ln.BBoxupdate()
        Assert.Equal(New RectangleF(5, 3, 1, 4), ln.BOundingBox)
    End Sub

    <Fact>
    Public Sub HucreType_EveryCellTypeHasItsOwnCode()
        Dim kodlar = [Enum].GetValues(GetType(HucreType)).Cast(Of Integer)()
        Assert.Equal(kodlar.Count(), kodlar.Distinct().Count())
    End Sub

    <Fact>
    Public Sub Images_CloneCopiesAddedContours()
        Dim img As New Images With {.Points = {New Vector(0, 0), New Vector(4, 0), New Vector(4, 3), New Vector(0, 3)}}
        img.addContour({New Vector(1, 1), New Vector(2, 1), New Vector(2, 2)})
        Dim kopya As Entity = Nothing
        img.Clone(kopya)
        Dim c = CType(kopya, Images).Contours(1)
        Assert.Equal(New Vector(2, 1), c.Points(1).Location)
        Assert.Equal(3, c.TextCoordinate.Length)
    End Sub

    ''' <summary>A segment whose first two points coincide doesn't end the open-end check: a later loose segment is still removed.</summary>
    <Fact>
    Public Sub Hatch_OpenEndCheckGoesOnPastASegmentWithRepeatedFirstPoint()
        Dim h As New Hatch
        Dim parcalar = {({New Vector(0, 0), New Vector(0, 0), New Vector(5, 0)}), ({New Vector(5, 0), New Vector(0, 5)}), ({New Vector(0, 5), New Vector(0, 0)}), ({New Vector(10, 10), New Vector(20, 20)})}
        For n = 1 To parcalar.Length
            Dim seg As New SegmentlerStr With {.SecimID = n, .points = New Collection, .Obje = New Line(parcalar(n - 1)(0), parcalar(n - 1).Last(), 0, 0, Nothing, New AciColor(1), New CizgiTipi)}
            For Each p In parcalar(n - 1) : seg.points.Add(p) : Next
            h.Segments.Add(seg, n.ToString)
        Next
        h.HatchRegionBul(True)
        Assert.False(h.Segments.Contains("4"))
        Assert.Equal(1, h.Regions.Count)
    End Sub

    ''' <summary>An arc from 300 degrees past 0 to 60 (centre 0,0, radius 10) is crossed by x = 8 at (8, 6) or (8, -6), but not by x = -5, which meets only the missing part of its circle.</summary>
    <Fact>
    Public Sub Hatch_BoundaryCrossingSkipsTheMissingPartOfAnArcThatWrapsPastZero()
        Dim h As New Hatch
        h.Segments.Add(New SegmentlerStr With {.SecimID = 1, .points = New Collection, .Obje = New Arc With {.Type = EntityType.Arc, .Center = New Vector(0, 0), ._Radius = 10, ._StartAngle = 5 * Math.PI / 3, ._EndAngle = Math.PI / 3}}, "1")
        Dim kesisim As Vector
        Assert.True(h.KenarKesisimTest(New Vector(8, -20), New Vector(8, 20), kesisim))
        Assert.Equal(8.0, kesisim.X, 9) : Assert.Equal(6.0, Math.Abs(kesisim.Y), 9)
        Assert.False(h.KenarKesisimTest(New Vector(-5, -20), New Vector(-5, 20), kesisim))
    End Sub

    ''' <summary>A corner on a straight edge is dropped without a triangle: every triangle has an area.</summary>
    <Fact>
    Public Sub EarClipping_DropsAStraightCornerWithoutAFlatTriangle()
        Dim pts = {New Vector(0, 0), New Vector(1, 0), New Vector(2, 0), New Vector(2, 2), New Vector(0, 2)}
        Dim bolgeler As New Collection From {New reginfo With {.SegmentPtler = pts, .RegionArea = 4}}
        For Each ucgenler In {TriangulateEarClipping.Triangulate(bolgeler), TriangulateEarClipping.Triangulate_with_region(bolgeler)}
            Assert.NotEmpty(ucgenler)
            Assert.All(ucgenler, Sub(t) Assert.NotEqual(0.0, New Vector().Cross(pts(t.P2) - pts(t.P1), pts(t.P3) - pts(t.P1))))
        Next
    End Sub

    ''' <summary>A filled outline run counter-clockwise keeps its point order when triangulated; only a clockwise one is turned round.</summary>
    <Fact>
    Public Sub PolyLine_FilledCounterClockwiseOutlineKeepsItsPointOrder()
        Dim pl As New PolyLineObj With {._Filled = True}
        pl.Points = {New PolylineVertex With {.Location = New Vector(10, 100)}, New PolylineVertex With {.Location = New Vector(20, 100)},
                     New PolylineVertex With {.Location = New Vector(20, 110)}, New PolylineVertex With {.Location = New Vector(0, 110)}}
        pl.TriangulateAyarla()
        Assert.Equal(New Vector(10, 100), pl.Points(0).Location)
        Assert.Equal(New Vector(0, 110), pl.Points(3).Location)
    End Sub

    ''' <summary>An open polyline whose last point carries a bulge still ends at that point: (0,0)-(10,0)-(10,10) is 20 long.</summary>
    <Fact>
    Public Sub PolyLine_OpenWithABulgeOnItsLastPointKeepsItsLastSegment()
        Dim pl As New PolyLineObj()
        pl.Points = {New PolylineVertex With {.Location = New Vector(0, 0)}, New PolylineVertex With {.Location = New Vector(10, 0)},
                     New PolylineVertex With {.Location = New Vector(10, 10), .Bulge = 0.5}}
        pl.regenVertex()
        Assert.Equal(20.0, pl.Lenght, 9)
    End Sub

    ''' <summary>
    ''' Block files cut off inside the header and inside the tables section (the markers are the
    ''' hidden-string keys this build reads): the block list comes back empty instead of the reader
    ''' looping at the end of the stream.
    ''' </summary>
    <Fact>
    Public Sub ReadBlockList_FileCutOffInASection_EndsWithNoBlocks()
        Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "talnodex_kesik.dxf")
        For Each bolum In {({"2", ama.amq.iA, "9", "$ACADVER", "1", "AC1015"}), ({"2", ama.amq.iB, "0", ama.amq.iU, "2", "LAYER"})}
            IO.File.WriteAllLines(dosya, {"0", ama.amq.IZ, "0", ama.amq.IZ}.Concat(bolum))
            Dim okuma = Threading.Tasks.Task.Run(Function() ReadBlockList.opendxfBlocks(dosya))
            Assert.True(okuma.Wait(10000), bolum(1) & ": opendxfBlocks did not return")
            Assert.Equal(0, okuma.Result.Count)
        Next
    End Sub

    ''' <summary>A 3-column, 4-row table of default cells (columns 100, rows 20) with its top left corner at (10, 50).</summary>
    Private Shared Function Tablo() As TableObj
        Dim t As New TableObj With {.ColCount = 3, .RowCount = 4, .Origin = New Vector(10, 50)}
        t.Generate()
        Return t
    End Function

    <Fact>
    Public Sub Table_BoundingBoxSpansItsColumnsAndRows()
        Dim t = Tablo()
        t.BBoxupdate()
        Assert.Equal(New RectangleF(10, -30, 300, 80), t.BOundingBox)
    End Sub

    <Fact>
    Public Sub Table_CloneGetsItsOwnCellsAndSizes()
        Dim t = Tablo()
        Dim kopya As Entity = Nothing
        t.Clone(kopya)
        Dim k = CType(kopya, TableObj)
        CType(k.Cells(1), CellStructure).Text = "kopya"
        k.Colwidth(1) = 40
        Assert.NotEqual("kopya", CType(t.Cells(1), CellStructure).Text)
        Assert.Equal(100.0, t.Colwidth(1))
    End Sub

    ''' <summary>A room whose fitting column count is set to 0 draws without its fitting points.</summary>
    <Fact>
    Public Sub Room_WithNoFittingColumnsDraws()
        Dim ana = TalnoDex.Program.Baslat()
        Dim oda As New TesisatOda With {._Closed = True, ._Filled = True, ._Layer = ana.Document.Layers("0"), ._armatur_sayisi = 2, ._Armatur_kolon_say = 0}
        oda.Points = {New Vector(0, 0), New Vector(10, 0), New Vector(10, 8), New Vector(0, 8)}.Select(Function(v) New PolylineVertex With {.Location = v}).ToArray()
        oda.TriangulateAyarla()
        oda.regenVertex()
        oda.BBoxupdate()
        oda.Draw()
        ana.Dispose()
    End Sub

    ''' <summary>Releasing a leader's grip moves the point it stands for; the leader's lines follow.</summary>
    <Fact>
    Public Sub Leader_GripEndMovesItsPoint()
        Dim ana = TalnoDex.Program.Baslat()
        Dim doc = ana.Document
        Dim ld As New Leader With {.MyDimStyle = doc.DimensionStyles(TalnoDex.DrawingDocument.StandardName), ._Layer = doc.Layers("0"), .MyLineType = doc.LineTypes(1), .DimText = "A", .nCount = 2}
        ld.points = {New Vector(0, 0), New Vector(10, 10), New Vector(20, 10)}.Select(Function(v) New PolylineVertex With {.Location = v}).ToArray()
        ld.DimDataUpdate()
        ld.MoveGripEnd(2, New Vector(10, 10), New Vector(12, 15))
        Assert.Equal(New Vector(12, 15), ld.points(1).Location)
        Assert.Equal(New Vector(12, 15), ld.vertexler(1))
        ana.Dispose()
    End Sub

    ''' <summary>The circle touching the three sides of the triangle (0,0), (8,0), (0,6) from inside has centre (2,2) and radius 2 (not its square root).</summary>
    <Fact>
    Public Sub Circle_TangentToThreeLines_HasTheSolvedRadius()
        Dim ana = TalnoDex.Program.Baslat()
        Dim kenar = Function(a As Vector, b As Vector) New Line(a, b, 0, 0, Nothing, New AciColor(1), New CizgiTipi)
        Dim c As New Circle
        c.circle_ttt_ciz_lll(kenar(New Vector(0, 0), New Vector(8, 0)), kenar(New Vector(8, 0), New Vector(0, 6)), kenar(New Vector(0, 6), New Vector(0, 0)), -1, -1, -1)
        Dim daire = ana.Document.Layers("0").CollectionEntities.Select(Function(h) Runtime.InteropServices.GCHandle.FromIntPtr(h).Target).OfType(Of Circle)().Single()
        Assert.Equal(2.0, daire._radius, 9)
        Assert.Equal(2.0, daire.Center.X, 9) : Assert.Equal(2.0, daire.Center.Y, 9)
        ana.Dispose()
    End Sub

    ''' <summary>Setting the major radius of an ellipse away from the origin keeps its axis direction: centre (10,10), axis (10,0) set to 8 gives axis (16,0).</summary>
    <Fact>
    Public Sub Ellipse_MajorRadiusKeepsTheAxisDirection()
        Dim ana = TalnoDex.Program.Baslat()
        Dim doc = ana.Document
        Dim el As New Ellipse(New Vector(10, 10), 0, 2 * Math.PI, New Vector(10, 0), 0.3, 0, 0, doc.Layers("0"), New AciColor(256), doc.LineTypes(1), LineWeight.ByLayer)
        el.MajorRadius = 8
        Assert.Equal(16.0, el.m_MajorAxisPt.X, 9) : Assert.Equal(0.0, el.m_MajorAxisPt.Y, 9)
        Assert.Equal(3.0, el.MinorRadius, 9)
        ana.Dispose()
    End Sub

    ''' <summary>A multi-selection whose colours differ (colour slot "*VARIES*") still gets its common line type scale; the colour stays.</summary>
    <Fact>
    Public Sub Line_SetPropertiesWithVariedColourAppliesTheOthers()
        Dim ln As New Line(New Vector(0, 0), New Vector(1, 0), 0, 0, Nothing, New AciColor(1), New CizgiTipi)
        ln.SetProperties(New ArrayList From {"*VARIES*", "*VARIES*", "*VARIES*", 2.0, "*VARIES*"})
        Assert.Equal(2.0, ln.LinetypeScale)
        Assert.Equal(1S, ln._Color.Index)
    End Sub

    ''' <summary>
    ''' A copied dimension (Clone, as the copy command takes it) has a colour of its own, and an aligned
    ''' one a text of its own: recolouring the copy leaves the original's colour, moving and updating it
    ''' leaves the original's text where it was. (The copy command's regen cannot run here: the shell
    ''' lacks the document members a dimension's drawing and a new text's default layer look up.)
    ''' </summary>
    <Fact>
    Public Sub DimensionClone_TheCopyHasItsOwnTextAndColour()
        Dim ana = TalnoDex.Program.Baslat()
        Dim doc = ana.Document
        Dim atla As New Dictionary(Of Type, String) From {{GetType(DimentionAligned), ChrW(74)}, {GetType(DimentionLinear), "*VARIES*"}, {GetType(DimentionAngular), "*VARIES*"},
                                                          {GetType(DimentionDiameter), acadstrings.dimVaries}, {GetType(DimentionTaslak), Translations.CurrentLanguage.MultiValue}}
        For Each tip In atla.Keys
            Dim o As Object = Activator.CreateInstance(tip, New Vector(0, 0), New Vector(10, 0), 1, New Vector(5, 2), 0.0, Class1.GetGlID(), doc.Layers("0"), New AciColor(256), doc.LineTypes(1), 0)
            Dim kopya As Object = Nothing
            o.Clone(kopya)
            kopya.SetProperties(New ArrayList From {1, atla(tip), atla(tip), atla(tip), atla(tip)})
            Assert.Equal(256S, CShort(o._Color.Index))
        Next
        Dim hizali As New DimentionAligned(New Vector(0, 0), New Vector(10, 0), 1, New Vector(5, 2), 0.0, Class1.GetGlID(), doc.Layers("0"), New AciColor(256), doc.LineTypes(1), 0) With {
            .MyDimStyle = doc.DimensionStyles(TalnoDex.DrawingDocument.StandardName), .userText = "A"}
        hizali.TextObj.MyLineType = doc.LineTypes(1)
        hizali.DimDataUpdate()
        Dim yazi = hizali.TextObj.Origin
        Dim hkopya As Entity = Nothing
        hizali.Clone(hkopya)
        CType(hkopya, DimentionAligned).TextObj.MyLineType = doc.LineTypes(1)
        hkopya.MoveEnd(0.0, 20.0, 0.0)
        CType(hkopya, DimentionAligned).DimDataUpdate()
        Assert.Equal(yazi, hizali.TextObj.Origin)
        ana.Dispose()
    End Sub
End Class
