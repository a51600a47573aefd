' Writes insert, dimension, hatch, ellipse and arc entities, plus the file header, into an open
' file with FilePut. Each entity becomes an Integer type tag, sometimes a byte-array upper bound,
' a fixed record copied field by field from the entity, and any trailing data. Every
' save_entities_ method takes the entity, the owner id stored in its record and the file number,
' and ends by calling SaveEntityAttributes, so attribute data always follows the entity's own
' data. Strings are stored as UTF-8 bytes with a suffix appended. Their upper bound is written
' before the record that carries them, so the write order is the file layout.
#Region "Imports"

Imports System.Text

#End Region

Partial Public Class SaveFileClass0
    Private eacklar As Collection
    Private chlklar As Collection
    Private texclar As Collection
    Private dimclar As Collection
    Private Colorizeclar As Collection

    ''' <summary>
    ''' Saves a block insert only when its block exists and has objects; an empty or missing block
    ''' writes nothing at all, not even the tag.
    ''' </summary>
    Public Sub save_entities_insert(ByVal objee1 As Entity, ownerid As Integer, Fileno As Integer)
        Dim Objje As BlockInsert = objee1
        ' Objects.Count is an Integer used as a Boolean here, so any nonzero count is True and
        ' zero is False.
        If Objje.blok1 IsNot Nothing AndAlso Objje.blok1.Objects.Count Then

            If Objje.blok1 IsNot Nothing Then
                Dim l1 As New Ver1Insert
                Try
                    ' The suffix from ama.amq.aEm() is part of the stored bytes and is counted in
                    ' the upper bound written below.
                    l1.BlockName = System.Text.Encoding.UTF8.GetBytes(Objje.BlockName + ama.amq.aEm())

                    l1.Origin = Objje.Origin
                    l1.Scale = Objje.Scale
                    l1.Angle = Objje.Angle
                    l1.fixscale = Objje.fixscale
                    l1.Layer = Objje._Layer.GlID
                    l1.LineType = Objje.MyLineType.id
                    With l1.Color
                        .R = Objje._Color.R
                        .G = Objje._Color.G
                        .B = Objje._Color.B
                        .i = Objje._Color.Index
                        .T = Objje._Color.UseTrueColor
                    End With
                    l1.LineWeight = Objje._LineWeight
                    l1.owner = ownerid
                    l1.LineTypeScale = Objje._LineTypeScale
                    l1.kalinlik = Objje.kalinlik
                    l1.TypeAlt = Objje.TypeAlt
                    ' The tag is followed by the name's upper bound, not its length: a 6-byte name
                    ' writes 5, as the dimension and hatch savers also do.
                    FilePut(Fileno, CInt(9404))
                    FilePut(Fileno, l1.BlockName.Count - 1)

                    FilePut(Fileno, l1)

                    ' SaveEntityAttributes writes after the record, so the reader must take its data in the
                    ' same order.
                    SaveEntityAttributes(Objje, Fileno)


                Catch ex As Exception
                    ' Any failure is shown in a message box and swallowed, so the caller keeps
                    ' saving later entities even if this entity's bytes were only partly written.
                    MsgBox(ama.amq.aet & ex.Message)
                End Try


                l1 = Nothing
            End If
        End If

    End Sub
    ''' <summary>
    ''' Saves the five dimension kinds through one late-bound Object, so each getter below must
    ''' exist on every dimension class under the same name.
    ''' </summary>
    Public Sub save_entities_Dimention(ByVal objee1 As Entity, ownerid As Integer, Fileno As Integer)
        Dim objdim As Object = Nothing

        ' Each New object is replaced at once by objee1; only the type check matters. For any
        ' other type objdim stays Nothing and the first member access below throws.
        Select Case objee1.Type
            Case EntityType.DimentionLinear
                objdim = New DimentionLinear
                objdim = objee1
            Case EntityType.DimentionAligned
                objdim = New DimentionAligned
                objdim = objee1
            Case EntityType.DimentionRadius
                objdim = New DimentionRadius
                objdim = objee1
            Case EntityType.DimentionDiameter

                objdim = New DimentionDiameter
                objdim = objee1
            Case EntityType.DimentionAngular

                objdim = New DimentionAngular
                objdim = objee1
        End Select
        Dim l2 As New Ver1Dimenion3
        Dim count As Integer = 0
        l2.style = objdim.DimStyle.id()
        l2.Rotation = objdim.Rotation()
        l2.definitionPoint = objdim.DefinititionPt()
        ' The four extension-line points are zero vectors for all kinds except angular, so the
        ' record has the same shape whatever the kind.
        l2.FirstLineStrtPt = New Vector(0, 0, 0)
        l2.FirstLineEndPt = New Vector(0, 0, 0)
        l2.SecondLineStrtPt = New Vector(0, 0, 0)
        l2.SecondLineEndPt = New Vector(0, 0, 0)
        If objee1.Type = EntityType.DimentionAngular Then
            l2.FirstLineStrtPt = objdim.getDimFirstStartPt()
            l2.FirstLineEndPt = objdim.getDimFirstEndPt()
            l2.SecondLineStrtPt = objdim.getDimSecondStartPt()
            l2.SecondLineEndPt = objdim.getDimSecondEndPt()
        End If
        ' These values are copied for every dimension kind; only the four extension-line points
        ' above depend on the type.
        l2.firstreferencepoint = objdim.getFirstRefPt()
        l2.secondreferencepoint = objdim.getSecondRefPt()
        l2.midTextPoint = objdim.getmidTextpt()
        l2.attachmentPoint = objdim.GetTextposition()
        l2.lineSpacingStyle = objdim.GetlineSpacingStyle()
        l2.dimensionType = objdim.GetdimensionType()
        l2.Layer = objdim.GetLayer().GlID
        l2.LineType = objdim.GetLineType().id()
        With l2.Color
            .R = objdim.GetColor().R()
            .G = objdim.GetColor().G()
            .B = objdim.GetColor().B()
            .i = objdim.GetColor().i()
            .T = objdim.GetColor().T()
        End With
        l2.LineWeight = objdim.GetlineWeight()
        l2.owner = ownerid
        l2.LineTypeScale = objdim.Getlinescale
        l2.kalinlik = objdim.kalinlik
        ' The dimension text plus suffix is stored as bytes; count holds their upper bound,
        ' written after tag 190 and before the record.
        Dim asbt() As Byte = System.Text.Encoding.UTF8.GetBytes(objdim.GetText & ama.amq.aEm())
        count = asbt.Count - 1
        l2.Usertext = asbt
        FilePut(Fileno, CInt(190))
        FilePut(Fileno, count)
        FilePut(Fileno, l2)
        SaveEntityAttributes(objdim, Fileno)
        l2 = Nothing
    End Sub

    ''' <summary>
    ''' Saves a hatch as its record followed by its boundary segments and its region tree, then its
    ''' attributes.
    ''' </summary>
    Public Sub save_entities_Hatch(ByVal objee1 As Entity, ownerid As Integer, Fileno As Integer)
        Dim objehatch As Hatch = objee1
        Dim l4 As New Ver1Hatch3
        ' Points gets a one-element array of default vertices; the boundary geometry goes into the
        ' segment list written after the record instead.
        Dim dd(0) As PolylineVertex
        l4.Points = dd
        Dim patternNameBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(objehatch._PatternName + ama.amq.aEm())
        Dim count = patternNameBytes.Count - 1
        l4.PatternName = patternNameBytes
        l4.Origin = objehatch.Origin
        l4.HatchAngle = objehatch.HatchAngle
        l4.HatchScale = objehatch.HatchScale
        l4.alpha = objehatch._alpha
        l4.Layer = objehatch._Layer.GlID
        l4.LineType = objehatch.MyLineType.id
        With l4.Color
            .R = objehatch._Color.R
            .G = objehatch._Color.G
            .B = objehatch._Color.B
            .i = objehatch._Color.Index
            .T = objehatch._Color.UseTrueColor
        End With
        l4.LineWeight = objehatch._LineWeight
        l4.owner = ownerid
        l4.LineTypeScale = objehatch._LineTypeScale
        l4.kalinlik = objehatch.kalinlik
        l4.Border = objehatch._border
        If objehatch.HatchImage Then l4.ImageHatch = True Else l4.ImageHatch = False
        ' Layout is tag 101, a fixed zero Integer, the pattern-name upper bound, the record, the
        ' segment count with its segments, the region count with its regions, and then SaveEntityAttributes.
        FilePut(Fileno, CInt(101))
        ' This zero sits between the tag and the pattern-name upper bound and is written for every
        ' hatch.
        FilePut(Fileno, CInt(0))

        FilePut(Fileno, count)
        FilePut(Fileno, l4)
        Dim segcount As Integer = 0
        ' First pass counts only segments of types 1, 3, 4 and 44. With types 1, 2 and 3 the count
        ' is 2, matching the two segments the second pass writes.
        For s = 1 To objehatch.Segments.Count
            ' Each segment is unwrapped with a late-bound property get whose name comes from
            ' ama.amq.Js(); Collections are 1-based, hence the loop from 1.
            Dim objeq0 As Entity = CallByName(objehatch.Segments(s), ama.amq.Js(), CallType.Get)
            Select Case objeq0.Type
                Case 1, 3, 4, 44
                    segcount += 1
            End Select
        Next
        FilePut(Fileno, segcount)
        For n = 1 To objehatch.Segments.Count
            Dim objeq1 As Entity = CallByName(objehatch.Segments(n), ama.amq.Js(), CallType.Get)
            Select Case objeq1.Type
                ' Type 2 and any type not listed write nothing, which keeps this pass consistent
                ' with segcount.
                Case 2
                Case 1
                    Dim LN2 As Line = objeq1
                    FilePut(Fileno, CInt(1))
                    FilePut(Fileno, LN2.StartPt)
                    FilePut(Fileno, LN2.EndPt)
                Case 3
                    Dim objelinepoints As PolyLineObj = objeq1
                    FilePut(Fileno, (CInt(3)))
                    ' A polyline writes the upper bound of its vertex array before the array
                    ' itself, so three vertices write 2.
                    FilePut(Fileno, (objelinepoints.Points.Count - 1))
                    FilePut(Fileno, objelinepoints.Points)
                Case 44
                    Dim ARCC As Arc = objeq1
                    FilePut(Fileno, CInt(44))
                    FilePut(Fileno, ARCC.Center)
                    FilePut(Fileno, ARCC._Radius)
                    FilePut(Fileno, ARCC._StartAngle)
                    FilePut(Fileno, ARCC._EndAngle)
                Case 4
                    Dim circle5 As Circle = objeq1
                    FilePut(Fileno, CInt(4))
                    FilePut(Fileno, circle5.Center)
                    FilePut(Fileno, circle5._radius)
            End Select
        Next
        ' Each region starts with the 10000 marker, then its area, its number, its point count and
        ' the points, then its child count.
        FilePut(Fileno, (objehatch.Regions.Count))
        For v = 1 To objehatch.Regions.Count
            Dim reg1 As reginfo = objehatch.Regions(v)
            FilePut(Fileno, CInt(10000))
            FilePut(Fileno, reg1.RegionArea)
            FilePut(Fileno, reg1.RegionNo)
            FilePut(Fileno, reg1.SegmentPtler.Count)


            ' SegmentPtler is indexed from 0, unlike the 1-based Segments and Regions collections.
            For i = 0 To reg1.SegmentPtler.Count - 1
                FilePut(Fileno, reg1.SegmentPtler(i))
            Next
            FilePut(Fileno, reg1.ChildRegions.Count)
            ' Children use the same layout as their parent but without a child count, so only one
            ' level of nesting below each top region is stored.
            For c As Integer = 1 To reg1.ChildRegions.Count
                Dim reg2 As reginfo = reg1.ChildRegions(c)
                FilePut(Fileno, CInt(10000))
                FilePut(Fileno, reg2.RegionArea)
                FilePut(Fileno, reg2.RegionNo)
                FilePut(Fileno, reg2.SegmentPtler.Count)
                For i = 0 To reg2.SegmentPtler.Count - 1
                    FilePut(Fileno, reg2.SegmentPtler(i))
                Next
            Next
        Next
        SaveEntityAttributes(objehatch, Fileno)
        l4 = Nothing
    End Sub

    ''' <summary>
    ''' Ellipse writes tag 45 and its record with no upper-bound Integer between them, unlike
    ''' insert, dimension and hatch.
    ''' </summary>
    Public Sub save_entities_Ellipse(ByVal objee1 As Entity, ownerid As Integer, Fileno As Integer)
        Dim Objee2 As Ellipse = objee1
        Dim l5 As New Ver1Ellipse

        l5.m_center = Objee2.m_center
        l5.m_MajorAxisPt = Objee2.m_MajorAxisPt
        l5.Ratio = Objee2.Ratio
        l5.m_startAngle = Objee2.m_startAngle
        l5.m_endAngle = Objee2.m_endAngle
        l5.Layer = Objee2._Layer.GlID
        l5.LineType = Objee2.MyLineType.id
        With l5.Color
            .R = Objee2._Color.R
            .G = Objee2._Color.G
            .B = Objee2._Color.B
            .i = Objee2._Color.Index
            .T = Objee2._Color.UseTrueColor
        End With
        l5.LineWeight = Objee2._LineWeight
        l5.TypeAlt = Objee2.TypeAlt
        l5.owner = ownerid
        l5.LineTypeScale = Objee2._LineTypeScale
        l5.kalinlik = Objee2.kalinlik
        l5.Border = Objee2._Border
        l5.Filled = Objee2._Filled
        With l5.Fillcolor
            .R = Objee2._Fillcolor.R
            .G = Objee2._Fillcolor.G
            .B = Objee2._Fillcolor.B
            .i = Objee2._Fillcolor.Index
            .T = Objee2._Fillcolor.UseTrueColor
        End With
        FilePut(Fileno, CInt(45))

        FilePut(Fileno, l5)
        SaveEntityAttributes(Objee2, Fileno)
        l5 = Nothing
    End Sub
    ''' <summary>
    ''' Saves an arc entity as tag 44 followed by its record; the same tag also marks arc segments
    ''' inside a hatch, but there it is followed by loose fields, not a record.
    ''' </summary>
    Public Sub save_entities_Arc(ByVal objee1 As Entity, ownerid As Integer, Fileno As Integer)
        Dim Objearc As Arc = objee1
        Dim l3 As New Ver1Arc
        l3.Center = Objearc.Center
        l3.Radius = Objearc._Radius
        l3.StartAngle = Objearc._StartAngle
        l3.EndAngle = Objearc._EndAngle
        l3.Layer = Objearc._Layer.GlID
        l3.LineType = Objearc.MyLineType.id
        With l3.Color
            .R = Objearc._Color.R
            .G = Objearc._Color.G
            .B = Objearc._Color.B
            .i = Objearc._Color.Index
            .T = Objearc._Color.UseTrueColor
        End With
        l3.LineWeight = Objearc._LineWeight
        l3.TypeAlt = Objearc.TypeAlt
        l3.owner = ownerid
        l3.LineTypeScale = Objearc._LineTypeScale
        l3.kalinlik = Objearc.kalinlik
        l3.Border = Objearc._Border
        l3.Filled = Objearc._Filled
        ' A missing fill color is replaced on the entity itself with AciColor(0, 0, 0) before
        ' copying, so saving changes the object in memory.
        If Objearc._Fillcolor Is Nothing Then Objearc._Fillcolor = New AciColor(0, 0, 0)
        With l3.Fillcolor
            .R = Objearc._Fillcolor.R
            .G = Objearc._Fillcolor.G
            .B = Objearc._Fillcolor.B
            .i = Objearc._Fillcolor.Index
            .T = Objearc._Fillcolor.UseTrueColor
        End With
        FilePut(Fileno, CInt(44))
        FilePut(Fileno, l3)
        SaveEntityAttributes(Objearc, Fileno)
        l3 = Nothing
    End Sub


    ''' <summary>
    ''' Writes the header with no type tag: the upper bound and bytes of a prefix joined to the
    ''' current date and time, then the upper bound and bytes of the version text.
    ''' </summary>
    Public Sub save_header(Fileno As Integer)
        ' Now is turned into text by string concatenation, so its format follows the current
        ' culture and its byte length can vary between runs.
        Dim headerBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(ama.amq.aFb() & Now)
        Dim count = headerBytes.Count - 1
        ' Only the first piece of the major version, split on the ama.amq.eE separator, is stored.
        Dim versitart As String() = Split(My.Application.Info.Version.Major.ToString, ama.amq.eE)
        Dim ver() As Byte = System.Text.Encoding.UTF8.GetBytes(versitart(0))
        Dim count2 = ver.Count - 1
        FilePut(Fileno, count)
        FilePut(Fileno, headerBytes)
        FilePut(Fileno, count2)

        FilePut(Fileno, ver)

    End Sub


End Class
