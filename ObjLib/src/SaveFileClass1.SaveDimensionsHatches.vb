' Writes dimension, hatch, ellipse and arc entities, plus a file header, to an open VB file number
' with FilePut. Each entity writer copies the live entity's properties into a flat record, writes
' an integer tag that names the record kind, then any length prefixes, then the record, and ends
' with SaveEntExtData1. Variable text is stored as UTF-8 bytes with a form feed appended, and its
' length is written as the byte count minus one. Hatches follow their record with boundary
' segments and a two-level region tree. A reader has to take the values in exactly the order they
' are written here.
Imports DotSpatial.Projections
Imports System.Drawing.Drawing2D

Partial Public Class SaveFileClass1
    Private Triangles As Collection
	Private Imagelist As Collection
	Private ComplexEntities As Collection
    Private GradientCollection As Collection
    Private LayoutList As Collection


    ''' <summary>
    ''' Writes tag 111914, the text size, the Ver1Dimenion4 record and then extended data. Members
    ''' are read late-bound through an Object, so the passed entity must expose every property used
    ''' below.
    ''' </summary>
    Sub save_entities_Dimention(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer)
        Dim Dimentionentity As Object = Nothing
        ' In each case the New instance is replaced at once by objee1, so Dimentionentity is the
        ' passed entity itself; for any type not listed it stays Nothing.
        Select Case objee1.Type
            Case ObjectType.DimensionLinear
                Dimentionentity = New DimentionLinear
                Dimentionentity = objee1
            Case ObjectType.DimensionAligned
                Dimentionentity = New DimentionAligned
                Dimentionentity = objee1
            Case ObjectType.DimensionRadial
                Dimentionentity = New DimentionRadius
                Dimentionentity = objee1
            Case ObjectType.DimensionDiametric
                Dimentionentity = New DimentionDiameter
                Dimentionentity = objee1
            Case ObjectType.DimensionAngular
                Dimentionentity = New DimentionAngular
                Dimentionentity = objee1
        End Select

        Dim DM As Ver1Dimenion4 = Nothing
        Dim UsertextSize As Integer = 0

        DM.style = Dimentionentity.DimentionStyle.id
        DM.Rotation = Dimentionentity.Rotation
        ' If(...) puts an empty Vector in place of a Nothing point, so the record never holds
        ' Nothing here.
        DM.definitionPoint = If(Dimentionentity.definitionPoint, New Vector)
        ' The four line points are zeroed for every type, and only angular dimensions overwrite
        ' them below; other kinds store zero vectors in these fields.
        DM.FirstLineStrtPt = New Vector(0, 0, 0)
        DM.FirstLineEndPt = New Vector(0, 0, 0)
        DM.SecondLineStrtPt = New Vector(0, 0, 0)
        DM.SecondLineEndPt = New Vector(0, 0, 0)


        If objee1.Type = ObjectType.DimensionAngular Then
            DM.FirstLineStrtPt = If(Dimentionentity.FirstLineStrtPt, New Vector)
            DM.FirstLineEndPt = If(Dimentionentity.FirstLineEndPt, New Vector)
            DM.SecondLineStrtPt = If(Dimentionentity.SecondLineStrtPt, New Vector)
            DM.SecondLineEndPt = If(Dimentionentity.SecondLineEndPt, New Vector)
        End If
        DM.firstreferencepoint = If(Dimentionentity.firstreferencepoint, New Vector)
        DM.secondreferencepoint = If(Dimentionentity.secondreferencepoint, New Vector)
        DM.midTextPoint = If(Dimentionentity.midTextPoint, New Vector)
        DM.attachmentPoint = Dimentionentity.attachmentPoint
        DM.lineSpacingStyle = Dimentionentity.lineSpacingStyle
        DM.dimensionType = Dimentionentity.dimensionType
        ' Layer and line type are stored by their numeric ids, not as objects.
        DM.Layer = Dimentionentity.GetLayer.GlID
        DM.LineType = Dimentionentity.GetLineType.id
        ' Colour is split into RGB, palette index and true-colour flag; every writer in this class
        ' uses the same layout.
        With DM.Color
            .R = Dimentionentity.GetColor.R
            .G = Dimentionentity.GetColor.G
            .B = Dimentionentity.GetColor.B
            .i = Dimentionentity.GetColor.Index
            .T = Dimentionentity.GetColor.UseTrueColor
        End With
        DM.LineWeight = Dimentionentity.GetLineWeight
        DM.owner = ownerid
        DM.LineTypeScale = Dimentionentity.LineTypeScale
        DM.kalinlik = Dimentionentity.kalinlik

		' Example: an override of "12" gives three bytes (two characters plus form feed), so
		' UsertextSize is 2; an empty override gives one byte and a size of 0.
		Dim userTextbyte As Byte() = System.Text.Encoding.UTF8.GetBytes(Dimentionentity.TextOverride & vbFormFeed)
		UsertextSize = System.Linq.Enumerable.Count(userTextbyte) - 1
		DM.Usertext = userTextbyte

        DM.GroupNo = objee1.GroupNo
        ' The size is written ahead of the record, so a reader has the text length before it
        ' reaches the record.
        FilePut(Fileno, 111914)
        FilePut(Fileno, UsertextSize)
        FilePut(Fileno, DM)
        SaveEntExtData1(Dimentionentity, Fileno)
		DM = Nothing
    End Sub
    ''' <summary>
    ''' Writes tag 111915, a zero, the pattern-name size, the record, the segment list, the region
    ''' tree and then extended data.
    ''' </summary>
    Sub save_entities_Hatch(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer)
        Dim myHatch As Hatch = CType(objee1, Hatch)
        Dim Ver1Hatch As New Ver1Hatch4

        ' ReDim (0) leaves Points with exactly one element; the boundary geometry goes out
        ' separately after the record.
        ReDim Ver1Hatch.Points(0)
        Dim UsertextSize As Integer = 0

        ' The pattern name uses the same UTF-8 and form-feed encoding and the same size-minus-one
        ' rule as dimension text.
        Dim userTextbyte As Byte() = System.Text.Encoding.UTF8.GetBytes(myHatch._PatternName & vbFormFeed)
        UsertextSize = System.Linq.Enumerable.Count(userTextbyte) - 1
        Ver1Hatch.PatternName = userTextbyte

        Ver1Hatch.Origin = myHatch.Origin
        Ver1Hatch.HatchAngle = myHatch.HatchAngle
        Ver1Hatch.HatchScale = myHatch.HatchScale
        Ver1Hatch.alpha = myHatch._alpha
        Ver1Hatch.Layer = myHatch._Layer.GlID
        Ver1Hatch.LineType = myHatch.MyLineType.id
        With Ver1Hatch.Color
            .R = myHatch._Color.R
            .G = myHatch._Color.G
            .B = myHatch._Color.B
            .i = myHatch._Color.Index
            .T = myHatch._Color.UseTrueColor
        End With
        Ver1Hatch.LineWeight = myHatch._LineWeight
        Ver1Hatch.owner = ownerid
        Ver1Hatch.LineTypeScale = myHatch._LineTypeScale
        Ver1Hatch.kalinlik = myHatch.kalinlik
        Ver1Hatch.Border = myHatch._border
        If myHatch.HatchImage Then Ver1Hatch.ImageHatch = True Else Ver1Hatch.ImageHatch = False
        Ver1Hatch.GroupNo = objee1.GroupNo
        FilePut(Fileno, 111915)
        ' This literal Integer 0 sits between the tag and the size, and a reader must take it in
        ' that position.
        FilePut(Fileno, 0)
        FilePut(Fileno, UsertextSize)
        FilePut(Fileno, Ver1Hatch)
        ' The count covers every segment, but inside the loop only Line, PolyLine, Arc and Circle
        ' segments write anything, each one starting with its ObjectType.
        FilePut(Fileno, myHatch.Segments.Count)
        ' Segments is walked from 1 to Count through Item, matching a one-based Collection.
        For j1 As Integer = 1 To myHatch.Segments.Count
            Dim itm1 As Entity = myHatch.Segments.Item(j1).Obje
            Select Case itm1.Type
                Case ObjectType.Line
                    Dim lineent As Line = CType(itm1, Line)
                    FilePut(Fileno, ObjectType.Line)
                    FilePut(Fileno, lineent.StartPt)
                    FilePut(Fileno, lineent.EndPt)
                Case ObjectType.PolyLine
                    Dim lnew1 As PolyLineObj = CType(itm1, PolyLineObj)
                    FilePut(Fileno, ObjectType.PolyLine)
                    ' The upper bound goes first, e.g. 5 points write 4; with ArrayIsDynamic False
                    ' no array descriptor is written, so that bound is the reader's only length.
                    FilePut(Fileno, System.Linq.Enumerable.Count(lnew1.Points) - 1)
                    FilePut(Fileno, lnew1.Points, , False, False)
                Case ObjectType.Arc
                    Dim itm As Arc = CType(itm1, Arc)
                    FilePut(Fileno, ObjectType.Arc)
                    FilePut(Fileno, itm.Center)
                    FilePut(Fileno, itm._Radius)
                    FilePut(Fileno, itm._StartAngle)
                    FilePut(Fileno, itm._EndAngle)
                Case ObjectType.Circle
                    Dim citm1 As Circle = CType(itm1, Circle)
                    FilePut(Fileno, ObjectType.Circle)
                    FilePut(Fileno, citm1.Center)
                    FilePut(Fileno, citm1._radius)
            End Select
        Next
        ' Each region starts with the marker 10000, followed by area, number, point count and
        ' points, then its child count and children.
        FilePut(Fileno, myHatch.Regions.Count)
        For regItem As Integer = 1 To myHatch.Regions.Count
            Dim reg1 As reginfo = CType(myHatch.Regions.Item(regItem), reginfo)
            FilePut(Fileno, 10000)
            FilePut(Fileno, reg1.RegionArea)
            FilePut(Fileno, reg1.RegionNo)
            FilePut(Fileno, reg1.SegmentPtler.Count)
            ' SegmentPtler is indexed from 0, while Regions and ChildRegions use one-based Item.
            For segCount As Integer = 0 To reg1.SegmentPtler.Count - 1
                FilePut(Fileno, reg1.SegmentPtler(segCount))
            Next
            FilePut(Fileno, reg1.ChildRegions.Count)
            ' Child regions are written with the same fields but without a child count of their
            ' own, so only two levels of the tree are stored.
            For subReg As Integer = 1 To reg1.ChildRegions.Count
                Dim reg2 As reginfo = CType(reg1.ChildRegions.Item(subReg), reginfo)
                FilePut(Fileno, 10000)
                FilePut(Fileno, reg2.RegionArea)
                FilePut(Fileno, reg2.RegionNo)
                FilePut(Fileno, reg2.SegmentPtler.Count)
                For segCount As Integer = 0 To reg2.SegmentPtler.Count - 1
                    FilePut(Fileno, reg2.SegmentPtler(segCount))
                Next
            Next
        Next
        SaveEntExtData1(myHatch, Fileno)
        Ver1Hatch = Nothing
    End Sub
    ''' <summary>
    ''' Writes tag 111916, then the record, then extended data; with no variable text, no size
    ''' prefix is written.
    ''' </summary>
    Sub save_entities_Ellipse(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer)
        Dim el1 As Ellipse = CType(objee1, Ellipse)
        Dim Ver1Elipse As New Ver1Ellipse2
        Ver1Elipse.m_center = el1.m_center
        Ver1Elipse.m_MajorAxisPt = el1.m_MajorAxisPt

        Ver1Elipse.Ratio = el1.Ratio
        Ver1Elipse.m_startAngle = el1.m_startAngle
        Ver1Elipse.m_endAngle = el1.m_endAngle

        Ver1Elipse.Layer = el1._Layer.GlID
        Ver1Elipse.LineType = el1.MyLineType.id
        With Ver1Elipse.Color
            .R = el1._Color.R
            .G = el1._Color.G
            .B = el1._Color.B
            .i = el1._Color.Index
            .T = el1._Color.UseTrueColor
        End With
        Ver1Elipse.LineWeight = el1._LineWeight
        Ver1Elipse.TypeAlt = el1.TypeAlt
        Ver1Elipse.owner = ownerid
        Ver1Elipse.LineTypeScale = el1._LineTypeScale
        Ver1Elipse.kalinlik = el1.kalinlik
        Ver1Elipse.Border = el1._Border
        Ver1Elipse.Filled = el1._Filled
        With Ver1Elipse.Fillcolor
            .R = el1._Fillcolor.R
            .G = el1._Fillcolor.G
            .B = el1._Fillcolor.B
            .i = el1._Fillcolor.Index
            .T = el1._Fillcolor.UseTrueColor
        End With
        Ver1Elipse.GroupNo = objee1.GroupNo
        FilePut(Fileno, 111916)
        FilePut(Fileno, Ver1Elipse)
        SaveEntExtData1(el1, Fileno)
        Ver1Elipse = Nothing
    End Sub
    ''' <summary>
    ''' Writes tag 111917, then the record, then extended data, with no size prefix.
    ''' </summary>
    Sub save_entities_Arc(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer)
		Dim citm As Arc = CType(objee1, Arc)
		Dim Ver1Arc As New Ver1Arc2
		Ver1Arc.Center = citm.Center
		Ver1Arc.Radius = citm._Radius
		Ver1Arc.StartAngle = citm._StartAngle
		Ver1Arc.EndAngle = citm._EndAngle

		Ver1Arc.Layer = citm._Layer.GlID
		Ver1Arc.LineType = citm.MyLineType.id
        With Ver1Arc.Color
            .R = citm._Color.R
			.G = citm._Color.G
			.B = citm._Color.B
			.i = citm._Color.Index
			.T = citm._Color.UseTrueColor
		End With
		Ver1Arc.LineWeight = citm._LineWeight
		Ver1Arc.TypeAlt = citm.TypeAlt
		Ver1Arc.owner = ownerid
		Ver1Arc.LineTypeScale = citm._LineTypeScale
		Ver1Arc.kalinlik = citm.kalinlik
        Ver1Arc.Border = citm._Border
        Ver1Arc.Filled = citm._Filled
        ' A missing fill colour is replaced on the entity itself with an AciColor built from three
        ' zeros, so saving changes the arc.
        If citm._Fillcolor Is Nothing Then citm._Fillcolor = New AciColor(0.0!, 0.0!, 0.0!)
        With Ver1Arc.Fillcolor
            .R = citm._Fillcolor.R
            .G = citm._Fillcolor.G
            .B = citm._Fillcolor.B
            .i = citm._Fillcolor.Index
            .T = citm._Fillcolor.UseTrueColor
        End With
        Ver1Arc.GroupNo = objee1.GroupNo
        FilePut(Fileno, 111917)
		FilePut(Fileno, Ver1Arc)
        SaveEntExtData1(citm, Fileno)
		Ver1Arc = Nothing
	End Sub
	''' <summary>
	''' Writes two length-prefixed UTF-8 strings: "bCAD=" followed by the current date and time,
	''' then the application's major version number.
	''' </summary>
	Sub save_header(ByVal Fileno As Integer)
        ' Now is turned into text using the current culture, so the header's byte length can
        ' differ from one machine to another.
        Dim Header1 As String = "bCAD=" & Now
        Dim byte2 As Byte() = System.Text.Encoding.UTF8.GetBytes(Header1)
		Dim neSize As Integer = System.Linq.Enumerable.Count(byte2) - 1
        ' Major is an integer, so its text has no dot and Split returns one element; for major
        ' version 3 the string is "3", one byte, with a size of 0.
        Dim studentName As String() = Split(My.Application.Info.Version.Major.ToString, ".")
        Dim byte4 As Byte() = System.Text.Encoding.UTF8.GetBytes(studentName(0))
        Dim neSize1 As Integer = System.Linq.Enumerable.Count(byte4) - 1
		' Each prefix is the upper byte index (count minus one) and is written just before its
		' bytes.
		FilePut(Fileno, neSize)
        FilePut(Fileno, byte2)
        FilePut(Fileno, neSize1)
        FilePut(Fileno, byte4)
    End Sub
End Class
