''' <summary>
''' The shared dimension arrow blocks in Class1.DimArrows. An arrow is drawn at unit size with its
''' tip at the origin, pointing along +X; the dimension scales it by ArrowSize and turns it.
''' </summary>
Public Module DimentionModule

    ' Keys of the arrow blocks in DimArrows. ok2 is the default arrow, the closed filled one.
    Public Const ok0 As String = "ok0"
    Public Const ok1 As String = "ok1"
    Public Const ok2 As String = "ClosedFilled"
    Public Const ok3 As String = "ok3"

    ''' <summary>
    ''' Adds the four arrow blocks that are not in DimArrows yet. The block IDs are the codes the
    ''' drawing file stores as a dimension style's LeaderArrow.
    ''' </summary>
    Public Sub CreateDimArrows()
        ' Closed filled: a triangle one unit long and a third of a unit wide.
        OkEkle(ok2, SaveFileClass0.Ver1DimensionArrowStyle.Arrow, New Vector() {New Vector(0, 0), New Vector(-1, -1 / 6), New Vector(-1, 1 / 6)})
        ' Dot: a filled disc of diameter 1 around the tip.
        Dim daire(15) As Vector
        For i As Integer = 0 To 15
            daire(i) = New Vector(0.5 * Math.Cos(i * Math.PI / 8), 0.5 * Math.Sin(i * Math.PI / 8))
        Next
        OkEkle(ok0, SaveFileClass0.Ver1DimensionArrowStyle.Dot, daire)
        ' Slash: a heavy 45 degree tick through the tip.
        OkEkle(ok1, SaveFileClass0.Ver1DimensionArrowStyle.Slash, Cubuk(0.1))
        ' Oblique: a thin 45 degree tick through the tip.
        OkEkle(ok3, SaveFileClass0.Ver1DimensionArrowStyle.Oblique, Cubuk(0.025))
    End Sub

    ''' <summary>A bar from (-0.5, -0.5) to (0.5, 0.5), yari wide on each side.</summary>
    Private Function Cubuk(ByVal yari As Double) As Vector()
        Dim d As New Vector(yari * Math.Sqrt(0.5), -yari * Math.Sqrt(0.5))
        Dim a As New Vector(-0.5, -0.5)
        Dim b As New Vector(0.5, 0.5)
        Return New Vector() {a + d, b + d, b - d, a - d}
    End Function

    Private Sub OkEkle(ByVal anahtar As String, ByVal id As Integer, ByVal noktalar() As Vector)
        If DimArrows.ContainsKey(anahtar) Then Exit Sub

        Dim kose(noktalar.Length - 1) As PolylineVertex
        For i As Integer = 0 To noktalar.Length - 1
            kose(i).Location = noktalar(i)
        Next
        ' The shape is not a drawing entity: it stays out of the layers and lives only in the block.
        Dim sekil As New PolyLineObj
        sekil.Type = EntityType.PolyLine
        sekil.Points = kose
        sekil._Closed = True
        sekil._Filled = True
        sekil._Fillcolor = New AciColor(256S)
        sekil._Color = New AciColor(256S)
        sekil._alpha = 1
        RegisterEntity(sekil)

        Dim blok As New Block
        blok.Name = anahtar
        blok.ID = id
        blok.Scale = New Vector(1, 1, 1)
        blok.Objects.Add(sekil.Handle)
        DimArrows.Add(anahtar, blok)
    End Sub

End Module
