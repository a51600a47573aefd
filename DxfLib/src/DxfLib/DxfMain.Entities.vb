Imports ObjLib
Imports AppHelpers

Namespace DxfLib
Partial Public Class DxfMain

    ' The circle, arc, ellipse and dimension readers that ReadEntity dispatches to. They read from
    ' this reader's stream like ReadEntity_Line and ReadEntity_Point, and place what they build the
    ' same way (PlaceEntity).

    ''' <summary>
    ''' Circle: centre 10/20/30 and radius 40; a radius of zero or less becomes 1.
    ''' </summary>
    Public Sub ReadEntity_Circle(ByVal Ent1 As Line, ByVal BlockAktif As Boolean)
        Dim center1 As Vector
        Dim rad1 As Double = 1
        readRecord()
        Do While _groupCode <> 0
            Select Case _groupCode
                Case 10
                    center1.X = ParseDouble(_recordValue)
                Case 20
                    center1.Y = ParseDouble(_recordValue)
                Case 30
                    center1.Z = ParseDouble(_recordValue)
                Case 40
                    rad1 = ParseDouble(_recordValue)
                    If rad1 <= 0 Then rad1 = 1
            End Select
            readRecord()
        Loop
        center1 = ProjectPoint(center1, BlockAktif)
        Dim crc1 As New Circle(EntityType.Circle, If(BlockAktif, 0, GetGlID()), center1, rad1, Ent1._Layer, Ent1._Color, Ent1.MyLineType, Ent1._LineWeight)
        crc1._LineTypeScale = Ent1._LineTypeScale
        PlaceEntity(crc1, BlockAktif)
    End Sub

    ''' <summary>
    ''' Arc: centre 10/20/30, radius 40, start and end angles 50/51 in degrees, stored in radians.
    ''' </summary>
    Public Sub ReadEntity_Arc(ByVal Ent1 As Line, ByVal BlockAktif As Boolean)
        Dim center1 As Vector
        Dim rad1 As Double = 1
        Dim strtangle1, endangle1 As Double
        readRecord()
        Do While _groupCode <> 0
            Select Case _groupCode
                Case 10
                    center1.X = ParseDouble(_recordValue)
                Case 20
                    center1.Y = ParseDouble(_recordValue)
                Case 30
                    center1.Z = ParseDouble(_recordValue)
                Case 40
                    rad1 = ParseDouble(_recordValue)
                    If rad1 <= 0 Then rad1 = 1
                Case 50
                    strtangle1 = ParseDouble(_recordValue) * Math.PI / 180
                Case 51
                    endangle1 = ParseDouble(_recordValue) * Math.PI / 180
            End Select
            readRecord()
        Loop
        center1 = ProjectPoint(center1, BlockAktif)
        Dim a1 As New Arc(EntityType.Arc, If(BlockAktif, 0, GetGlID()), center1, rad1, strtangle1, endangle1, Ent1._Layer, Ent1._Color, Ent1.MyLineType, Ent1._LineWeight)
        a1._LineTypeScale = Ent1._LineTypeScale
        PlaceEntity(a1, BlockAktif)
    End Sub

    ''' <summary>
    ''' Ellipse: centre 10/20/30, major axis end 11/21/31 (relative to the centre), ratio 40, start
    ''' and end parameters 41/42 in radians, extrusion 210/220/230. A downward extrusion mirrors the
    ''' parameters, as ReadBlockList does.
    ''' </summary>
    Public Sub ReadEntity_Ellipse(ByVal Ent1 As Line, ByVal BlockAktif As Boolean)
        Dim center1, vAxis, normal1 As Vector
        Dim ratio1 As Double = 1
        Dim parameters(1) As Double
        readRecord()
        Do While _groupCode <> 0
            Select Case _groupCode
                Case 10
                    center1.X = ParseDouble(_recordValue)
                Case 20
                    center1.Y = ParseDouble(_recordValue)
                Case 30
                    center1.Z = ParseDouble(_recordValue)
                Case 11
                    vAxis.X = ParseDouble(_recordValue)
                Case 21
                    vAxis.Y = ParseDouble(_recordValue)
                Case 40
                    ratio1 = ParseDouble(_recordValue)
                Case 41
                    parameters(0) = ParseDouble(_recordValue)
                Case 42
                    parameters(1) = ParseDouble(_recordValue)
                Case 230
                    normal1.Z = ParseDouble(_recordValue)
            End Select
            readRecord()
        Loop
        Dim strtang As Double = parameters(0)
        Dim endang As Double = parameters(1)
        If normal1.Z < 0 Then
            strtang = (2 * Math.PI) - parameters(1)
            endang = (2 * Math.PI) - parameters(0)
        End If
        center1 = ProjectPoint(center1, BlockAktif)
        ' The Ellipse constructor takes the doubled axis and the halved ratio.
        Dim ell1 As New Ellipse(center1, strtang, endang, vAxis * 2.0, ratio1 / 2, 45, If(BlockAktif, 0, GetGlID()), Ent1._Layer, Ent1._Color, Ent1.MyLineType, Ent1._LineWeight)
        ell1._LineTypeScale = Ent1._LineTypeScale
        PlaceEntity(ell1, BlockAktif)
    End Sub

    ''' <summary>
    ''' Dimension: the common codes up to the type's subclass marker (style 3, definition point
    ''' 10/20/30, text middle point 11/21/31, type 70 whose low three bits give the DimensionType),
    ''' then the type reader, then the dimension is built. As in ReadBlockList, dimensions are built
    ''' outside blocks only, and angular ones are read but not built.
    ''' </summary>
    Public Sub ReadEntity_Dimension(ByVal Ent1 As Line, ByVal BlockAktif As Boolean)
        Dim defPoint, textMid As Vector
        Dim flags As Integer
        Dim styleName As String = "Standard"
        Dim taslak As New DimentionTaslak()
        readRecord()
        Do Until _groupCode = 0 Or _groupCode = 100
            Select Case _groupCode
                Case 3
                    styleName = _recordValue
                Case 10
                    defPoint.X = ParseDouble(_recordValue)
                Case 20
                    defPoint.Y = ParseDouble(_recordValue)
                Case 11
                    textMid.X = ParseDouble(_recordValue)
                Case 21
                    textMid.Y = ParseDouble(_recordValue)
                Case 70
                    flags = CInt(Val(_recordValue))
            End Select
            readRecord()
        Loop
        Dim kind As DimensionType = CType(flags And 7, DimensionType)
        Dim dimStyles As Dictionary(Of String, DimensionStyle) = ActiveDoc1.CollectionDimStyles
        taslak.MyDimStyle = dimStyles(If(dimStyles.ContainsKey(styleName), styleName, "Standard"))

        Select Case kind
            ' An aligned dimension has the points of a rotated one without the rotation.
            Case DimensionType.Linear, DimensionType.Aligned
                ReadEntity_Dimension_Linear(taslak)
            Case DimensionType.Radius
                ReadEntity_Dimension_Radius(taslak)
            Case DimensionType.Diameter
                ReadEntity_Dimension_Diameter(taslak)
            Case DimensionType.Angular3Point
                ReadEntity_Dimension_Angular3Point(taslak)
            Case DimensionType.Angular
                ReadEntity_Dimension_Angular2Point(taslak)
            Case DimensionType.Ordinate
                ReadEntity_Dimension_Ordinate(taslak)
        End Select
        If BlockAktif Then Exit Sub

        defPoint = ProjectPoint(defPoint, BlockAktif)
        textMid = ProjectPoint(textMid, BlockAktif)
        taslak.firstreferencepoint = ProjectPoint(taslak.firstreferencepoint, BlockAktif)
        taslak.secondreferencepoint = ProjectPoint(taslak.secondreferencepoint, BlockAktif)
        Dim glid As Integer = GetGlID()
        Dim built As Entity = Nothing
        Select Case kind
            Case DimensionType.Aligned
                ' The position is the midpoint of the reference points plus the offset from the
                ' nearer reference point.
                Dim d1 As Vector = defPoint - taslak.secondreferencepoint
                Dim d2 As Vector = defPoint - taslak.firstreferencepoint
                Dim nearer As Vector = If(d1.Lenght <= d2.Lenght, d1, d2)
                Dim pos As Vector = (taslak.secondreferencepoint + taslak.firstreferencepoint) / 2 + nearer.norm() * nearer.Lenght
                Dim dimAl As New DimentionAligned(taslak.firstreferencepoint, taslak.secondreferencepoint, CInt(kind), pos, taslak.Rotation, glid, Ent1._Layer, Ent1._Color, Ent1.MyLineType, Ent1._LineWeight)
                dimAl.MyDimStyle = taslak.MyDimStyle
                dimAl.DimDataUpdate()
                built = dimAl
            Case DimensionType.Linear
                ' The first reference point takes the smaller coordinate: Y for a vertical (90)
                ' dimension, whose points share the first X, else X.
                Dim p1 As Vector = taslak.firstreferencepoint
                Dim p2 As Vector = taslak.secondreferencepoint
                If taslak.Rotation = 90 Then p2.X = p1.X
                If (taslak.Rotation = 90 AndAlso p1.Y > p2.Y) OrElse (taslak.Rotation <> 90 AndAlso p1.X > p2.X) Then
                    Dim t As Vector = p1
                    p1 = p2
                    p2 = t
                End If
                Dim dimlin1 As New DimentionLinear(p1, p2, CInt(kind), defPoint, taslak.Rotation, glid, Ent1._Layer, Ent1._Color, Ent1.MyLineType, Ent1._LineWeight)
                dimlin1.MyDimStyle = taslak.MyDimStyle
                dimlin1.DimDataUpdate()
                built = dimlin1
            Case DimensionType.Radius
                Dim dimRadius As New DimentionRadius(defPoint, taslak.firstreferencepoint, CInt(kind), textMid, taslak.Rotation, glid, Ent1._Layer, Ent1._Color, Ent1.MyLineType, Ent1._LineWeight)
                dimRadius.MyDimStyle = taslak.MyDimStyle
                dimRadius.DimDataUpdate()
                built = dimRadius
            Case DimensionType.Diameter
                ' The definition point is the far end of the diameter; the centre lies halfway.
                Dim across As Vector = taslak.firstreferencepoint - defPoint
                Dim dimdia1 As New DimentionDiameter(defPoint + across.Lenght / 2 * across.norm(), taslak.firstreferencepoint, CInt(kind), textMid, taslak.Rotation, glid, Ent1._Layer, Ent1._Color, Ent1.MyLineType, Ent1._LineWeight)
                dimdia1.MyDimStyle = taslak.MyDimStyle
                dimdia1.DimDataUpdate()
                built = dimdia1
            Case DimensionType.Ordinate
                Dim vert(2) As PolylineVertex
                vert(0).Location = taslak.firstreferencepoint
                vert(1).Location = taslak.secondreferencepoint
                vert(2).Location = taslak.secondreferencepoint
                Dim lead1Obj As New Leader(EntityType.Leader, glid, vert, "", Ent1._Layer, Ent1._Color, False, Ent1.MyLineType, Ent1._LineWeight)
                ' Raw type values above 38 (6 plus bit 32) carry bit 64 or 128.
                lead1Obj.TypeAlt = If(flags > 38, 1, If(flags = 0, 0, 2))
                lead1Obj.DimDataUpdate()
                built = lead1Obj
        End Select
        If built IsNot Nothing Then PlaceEntity(built, BlockAktif)
    End Sub

    ''' <summary>
    ''' Reprojects a point read outside a block, or for an external reference, when a custom
    ''' projection is on (as the line and point readers do).
    ''' </summary>
    Private Function ProjectPoint(ByVal p As Vector, ByVal BlockAktif As Boolean) As Vector
        If (Not BlockAktif Or _useOffset) AndAlso CoordinateTransform.IsCustomProjection Then Return CoordinateTransform.TransformCoordinate(p)
        Return p
    End Function

    ''' <summary>
    ''' What ReadEntity_Line does with its new entity: the external-reference offset, block
    ''' membership or the active UCS offset, and the group number.
    ''' </summary>
    Private Sub PlaceEntity(ByVal ent As Entity, ByVal BlockAktif As Boolean)
        If _useOffset Then
            ent.MoveEnd(-BasePoint.X, -BasePoint.Y, 0)
            Entities.Add(ent)
        End If
        If BlockAktif Then
            ent.regen()
            ent.BBoxupdate()
            _currentBlock.Objects.Add(ent.Handle)
        Else
            If Document.Layout.UCSActive.WorldcoordOffset.Length <> 0 Then
                ent.MoveEnd(-Document.Layout.UCSActive.WorldcoordOffset.X, -Document.Layout.UCSActive.WorldcoordOffset.Y, 0)
            End If
            ent.GroupNo = GroupNumber
        End If
    End Sub

End Class
End Namespace
