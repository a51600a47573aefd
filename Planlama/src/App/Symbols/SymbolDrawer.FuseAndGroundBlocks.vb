' Builds and registers reusable drawing blocks for four schematic symbols (switch, fuse, indicator
' and ground) in the active document's block table. Each routine first checks whether a block with
' the given name already exists and, only if it does not, creates an `ObjLib.Block`. It fills the
' block with line, circle and attribute-text entities through the shared helpers `DrawLineEntity`,
' `DrawCircleEntity`, `AddAttributeText` and `DrawLeaderArrow`. It then sets the block origin,
' calls `Draw` and `bboxupdate`, and adds the block under its name. Because of the existence
' check, later calls with the same name leave the first definition untouched, so geometry changes
' here only reach documents that do not already hold the block.
Namespace App.Symbols
Partial Module SymbolDrawer
    ''' <summary>
    ''' Switch symbol: a vertical stem with a small triangle at each end of an auxiliary-line
    ''' segment, a boxed diagonal to the right, a colour-marker circle to the left and three
    ''' attribute labels. All coordinates are block-local, with the top of the stem at (0,0).
    ''' </summary>
    Private Sub DrawSwitchBlock(ByVal blockName As String, ByVal origin As ObjLib.Vector, ByVal width As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal auxLineType As ObjLib.CizgiTipi, ByVal textStyle As ObjLib.TextStylesInfo)
        If ObjLib.DocumentHost.ActiveDoc1.blocks.Exists(blockName) = False Then
            CableTools.GetCellDimensions(ObjLib.HucreType.Yer)
            Dim myBlock As New ObjLib.Block With {.Name = blockName, .Fixscale = False, .FixsHeight = 80920}
            ' The symbol is laid out around (0,0,0), so the incoming origin is replaced before any
            ' entity is drawn; the same vector becomes the block's base point at the end.
            origin = New ObjLib.Vector(0, 0, 0)
            Dim originO As New ObjLib.Vector(0, 0, 0)
            Dim pts As ObjLib.Vector()

            '----Üçgen
            DrawLineEntity(myBlock, origin, New ObjLib.Vector() {New ObjLib.Vector(-0.5, 0, 0), New ObjLib.Vector(0.5, 0, 0)}, layer, lineType, New ObjLib.AciColor(256), -1)
            DrawLineEntity(myBlock, origin, New ObjLib.Vector() {New ObjLib.Vector(0.5, 0, 0), New ObjLib.Vector(0, -1, 0)}, layer, lineType, New ObjLib.AciColor(256), -1)
            DrawLineEntity(myBlock, origin, New ObjLib.Vector() {New ObjLib.Vector(0, -1, 0), New ObjLib.Vector(-0.5, 0, 0)}, layer, lineType, New ObjLib.AciColor(256), -1)
            '----Hat
            pts = New ObjLib.Vector() {New ObjLib.Vector(0, -1, 0), New ObjLib.Vector(0, -14.5, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, auxLineType, New ObjLib.AciColor(256), -1)
            pts = New ObjLib.Vector() {New ObjLib.Vector(0, -15.5, 0), New ObjLib.Vector(0, -20, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)
            ' In the ACI colour scheme, index 256 (used by the other entities) means ByLayer,
            ' whereas this marker circle gets an explicit colour index. It is centred at
            ' (-5,-17.5), level with the box on the other side of the stem.
            DrawCircleEntity(myBlock, origin, New ObjLib.Vector(-5, -17.5, 0), 2.5, layer, lineType, New ObjLib.AciColor(40), -1)
            '----Text
            Dim atr1 As ObjLib.AttributeStructure = ObjLib.DocumentHost.ActiveDoc1.ozelListe.bf(Localization.UiStrings.MainLabelKey())
            AddAttributeText(myBlock, origin, New ObjLib.Vector(0, -13.5, 0), atr1, layer, textStyle, lineType)
            Dim atr2 As ObjLib.AttributeStructure = ObjLib.DocumentHost.ActiveDoc1.ozelListe.bf(Localization.UiStrings.SideLabelKey())
            AddAttributeText(myBlock, origin, New ObjLib.Vector(5, -14.5, 0), atr2, layer, textStyle, lineType)
            Dim atr3 As ObjLib.AttributeStructure = ObjLib.DocumentHost.ActiveDoc1.ozelListe.bf(Localization.UiStrings.LowerLabelKey())
            AddAttributeText(myBlock, origin, New ObjLib.Vector(4.5, -22.5, 0), atr3, layer, textStyle, lineType)
            '----Hücre
            originO = New ObjLib.Vector(0, -14.5, 0)
            DrawLineEntity(myBlock, origin, New ObjLib.Vector() {New ObjLib.Vector(-0.5, -1, 0) + originO, New ObjLib.Vector(0.5, -1, 0) + originO}, layer, lineType, New ObjLib.AciColor(256), -1)
            DrawLineEntity(myBlock, origin, New ObjLib.Vector() {New ObjLib.Vector(0.5, -1, 0) + originO, New ObjLib.Vector(0, 0, 0) + originO}, layer, lineType, New ObjLib.AciColor(256), -1)
            DrawLineEntity(myBlock, origin, New ObjLib.Vector() {New ObjLib.Vector(0, 0, 0) + originO, New ObjLib.Vector(-0.5, -1, 0) + originO}, layer, lineType, New ObjLib.AciColor(256), -1)

            'Üçgen Hücre
            pts = New ObjLib.Vector() {New ObjLib.Vector(0, -17.5, 0), New ObjLib.Vector(3.5, -17.5, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)
            pts = New ObjLib.Vector() {New ObjLib.Vector(3.5, -19.72, 0), New ObjLib.Vector(3.5, -15.26, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)
            pts = New ObjLib.Vector() {New ObjLib.Vector(3.5, -15.26, 0), New ObjLib.Vector(11, -15.26, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)
            pts = New ObjLib.Vector() {New ObjLib.Vector(11, -15.26, 0), New ObjLib.Vector(11, -19.72, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)
            pts = New ObjLib.Vector() {New ObjLib.Vector(3.5, -19.72, 0), New ObjLib.Vector(11, -19.72, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)
            ' Diagonal from the rectangle's lower-left to its upper-right corner.
            pts = New ObjLib.Vector() {New ObjLib.Vector(3.5, -19.72, 0), New ObjLib.Vector(11, -15.26, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)

            ' `Draw` and `bboxupdate` run after all entities are added, so the bounding box covers
            ' the complete symbol before the block is registered.
            myBlock.Origin = origin
            myBlock.Draw()
            myBlock.bboxupdate()

            ObjLib.DocumentHost.ActiveDoc1.blocks.Add(myBlock, myBlock.Name)
        End If
    End Sub
    ''' <summary>
    ''' Fuse symbol: two overlapping circles on a vertical stem with a glyph drawn inside each
    ''' circle, plus a colour marker and two labels.
    ''' </summary>
    Private Sub DrawFuseBlock(ByVal blockName As String, ByVal origin As ObjLib.Vector, ByVal width As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal auxLineType As ObjLib.CizgiTipi, ByVal textStyle As ObjLib.TextStylesInfo)
        If ObjLib.DocumentHost.ActiveDoc1.blocks.Exists(blockName) = False Then
            CableTools.GetCellDimensions(ObjLib.HucreType.Yer)
            Dim myBlock As New ObjLib.Block With {.Name = blockName, .Fixscale = False, .FixsHeight = 80923}
            origin = New ObjLib.Vector(0, 0, 0)
            Dim pts As ObjLib.Vector()

            ' The upper stem ends at y=-6.7 and the lower one starts at -15.5; these are the outer
            ' edges of the two radius-2.5 circles further down.
            pts = New ObjLib.Vector() {New ObjLib.Vector(0, 0, 0), New ObjLib.Vector(0, -6.7, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)
            pts = New ObjLib.Vector() {New ObjLib.Vector(0, -15.5, 0), New ObjLib.Vector(0, -20, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)
            ' Colour-marker circle to the left of the body, at the same centre used by the
            ' indicator symbol.
            DrawCircleEntity(myBlock, origin, New ObjLib.Vector(-6.390000000000001, -11.2, 0), 2.5, layer, lineType, New ObjLib.AciColor(40), -1)

            Dim atr1 As ObjLib.AttributeStructure = ObjLib.DocumentHost.ActiveDoc1.ozelListe.bf(Localization.UiStrings.MainLabelKey())
            ' The label position is written as the sum -6-1.2, giving y=-7.2, just below the end
            ' of the upper stem.
            AddAttributeText(myBlock, origin, New ObjLib.Vector(-1.3900000000000006, -6 - 1.2, 0), atr1, layer, textStyle, lineType)
            Dim atr2 As ObjLib.AttributeStructure = ObjLib.DocumentHost.ActiveDoc1.ozelListe.bf(Localization.UiStrings.BottomLabelKey())
            AddAttributeText(myBlock, origin, New ObjLib.Vector(-2.5, -16 - 2.5, 0), atr2, layer, textStyle, lineType)

            ' Circles centred at y=-9.2 and -13 with radius 2.5 span -6.7..-11.7 and -10.5..-15.5.
            ' Their centres are 3.8 apart, which is less than twice the radius, so they overlap.
            DrawCircleEntity(myBlock, origin, New ObjLib.Vector(0, -9.2, 0), 2.5, layer, lineType, New ObjLib.AciColor(256), -1)
            DrawCircleEntity(myBlock, origin, New ObjLib.Vector(0, -13, 0), 2.5, layer, lineType, New ObjLib.AciColor(256), -1)

            ' Small triangle with its apex at (0,-8) and base at y=-9.5, drawn inside the upper
            ' circle.
            Dim originfork As ObjLib.Vector = New ObjLib.Vector(0, -8, 0)
            DrawLineEntity(myBlock, origin, New ObjLib.Vector() {New ObjLib.Vector(-1, -1.5, 0) + originfork, New ObjLib.Vector(1, -1.5, 0) + originfork}, layer, lineType, New ObjLib.AciColor(256), -1)
            DrawLineEntity(myBlock, origin, New ObjLib.Vector() {New ObjLib.Vector(1, -1.5, 0) + originfork, New ObjLib.Vector(0, 0, 0) + originfork}, layer, lineType, New ObjLib.AciColor(256), -1)
            DrawLineEntity(myBlock, origin, New ObjLib.Vector() {New ObjLib.Vector(0, 0, 0) + originfork, New ObjLib.Vector(-1, -1.5, 0) + originfork}, layer, lineType, New ObjLib.AciColor(256), -1)

            ' Three strokes radiating from (0,-13.5), up one unit and down-left and down-right
            ' half a unit, forming a fork inside the lower circle.
            originfork = New ObjLib.Vector(0, -13.5, 0)
            DrawLineEntity(myBlock, origin, New ObjLib.Vector() {New ObjLib.Vector(0, 0, 0) + originfork, New ObjLib.Vector(0, 1, 0) + originfork}, layer, lineType, New ObjLib.AciColor(256), -1)
            DrawLineEntity(myBlock, origin, New ObjLib.Vector() {New ObjLib.Vector(0, 0, 0) + originfork, New ObjLib.Vector(-1, -0.5, 0) + originfork}, layer, lineType, New ObjLib.AciColor(256), -1)
            DrawLineEntity(myBlock, origin, New ObjLib.Vector() {New ObjLib.Vector(0, 0, 0) + originfork, New ObjLib.Vector(1, -0.5, 0) + originfork}, layer, lineType, New ObjLib.AciColor(256), -1)

            myBlock.Origin = origin
            myBlock.Draw()
            myBlock.bboxupdate()

            ObjLib.DocumentHost.ActiveDoc1.blocks.Add(myBlock, myBlock.Name)
        End If
    End Sub
    ''' <summary>
    ''' Indicator symbol: the same stem, twin circles, colour marker and main label as the fuse, but
    ''' without the inner glyphs or the bottom label. It uses the same `FixsHeight` value as the
    ''' fuse.
    ''' </summary>
    Private Sub DrawIndicatorBlock(ByVal blockName As String, ByVal origin As ObjLib.Vector, ByVal width As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal auxLineType As ObjLib.CizgiTipi, ByVal textStyle As ObjLib.TextStylesInfo)
        If ObjLib.DocumentHost.ActiveDoc1.blocks.Exists(blockName) = False Then
            CableTools.GetCellDimensions(ObjLib.HucreType.Yer)
            Dim myBlock As New ObjLib.Block With {.Name = blockName, .Fixscale = False, .FixsHeight = 80923}
            origin = New ObjLib.Vector(0, 0, 0)
            Dim pts As ObjLib.Vector()

            pts = New ObjLib.Vector() {New ObjLib.Vector(0, 0, 0), New ObjLib.Vector(0, -6.7, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)
            pts = New ObjLib.Vector() {New ObjLib.Vector(0, -15.5, 0), New ObjLib.Vector(0, -20, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)
            DrawCircleEntity(myBlock, origin, New ObjLib.Vector(-6.390000000000001, -11.2, 0), 2.5, layer, lineType, New ObjLib.AciColor(40), -1)

            Dim atr1 As ObjLib.AttributeStructure = ObjLib.DocumentHost.ActiveDoc1.ozelListe.bf(Localization.UiStrings.MainLabelKey())
            AddAttributeText(myBlock, origin, New ObjLib.Vector(-1.3900000000000006, -6 - 1.2, 0), atr1, layer, textStyle, lineType)

            DrawCircleEntity(myBlock, origin, New ObjLib.Vector(0, -9.2, 0), 2.5, layer, lineType, New ObjLib.AciColor(256), -1)
            DrawCircleEntity(myBlock, origin, New ObjLib.Vector(0, -13, 0), 2.5, layer, lineType, New ObjLib.AciColor(256), -1)

            myBlock.Origin = origin
            myBlock.Draw()
            myBlock.bboxupdate()

            ObjLib.DocumentHost.ActiveDoc1.blocks.Add(myBlock, myBlock.Name)
        End If
    End Sub
    ''' <summary>
    ''' Ground symbol: a horizontal bus line of length `width`, a drop with a contact and slanted
    ''' blade, a long stem with a leader arrow, and a side branch ending in four bars. A dashed L
    ''' links the two blades, carrying an arrowhead. Unlike the others, this block takes its
    ''' geometry from `width`.
    ''' </summary>
    Private Sub DrawGroundBlock(ByVal blockName As String, ByVal origin As ObjLib.Vector, ByVal width As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal auxLineType As ObjLib.CizgiTipi, ByVal textStyle As ObjLib.TextStylesInfo)
        If ObjLib.DocumentHost.ActiveDoc1.blocks.Exists(blockName) = False Then
            CableTools.GetCellDimensions(ObjLib.HucreType.Yer)
            Dim myBlock As New ObjLib.Block With {.Name = blockName, .Fixscale = False, .FixsHeight = 80901}
            ' The base point is the left end of the bus line. For example, width=40 makes the bus
            ' run from x=-20 to 20, with origin (-20,0,0).
            origin = New ObjLib.Vector(-width / 2, 0, 0)
            Dim pts As ObjLib.Vector()

            pts = New ObjLib.Vector() {New ObjLib.Vector(-width / 2, 0, 0), New ObjLib.Vector(width / 2, 0, 0)}
            ' The bus line is the only entity with an explicit colour index and a final argument
            ' other than -1.
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(5), 80)

            pts = New ObjLib.Vector() {New ObjLib.Vector(0, 0, 0), New ObjLib.Vector(0, -5, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)

            pts = New ObjLib.Vector() {New ObjLib.Vector(-1, -5, 0), New ObjLib.Vector(1, -5, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)

            ' A radius-1 circle centred at (0,-6) spans y -5..-7, so its top touches the short bar
            ' at y=-5.
            Dim originpoly As New ObjLib.Vector(0, -6, 0)
            DrawCircleEntity(myBlock, origin, originpoly, 1, layer, lineType, New ObjLib.AciColor(256), -1)

            ' The slanted blade from (-2.2,-7.4) to (0,-12) is kept in its own array because its
            ' midpoint is needed later for the dashed link.
            Dim veritli As ObjLib.Vector() = New ObjLib.Vector() {New ObjLib.Vector(-2.2, -7.4, 0), New ObjLib.Vector(0, -12, 0)}
            DrawLineEntity(myBlock, origin, veritli, layer, lineType, New ObjLib.AciColor(256), -1)
            pts = New ObjLib.Vector() {New ObjLib.Vector(0, -12, 0), New ObjLib.Vector(0, -35, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)
            DrawLeaderArrow(myBlock, origin, layer, lineType, New ObjLib.AciColor(256), -1)

            ' The branch leaves the stem at y=-27 and ends in a tick at x=3; a second slanted
            ' blade then continues to x=7.
            pts = New ObjLib.Vector() {New ObjLib.Vector(0, -27, 0), New ObjLib.Vector(3, -27, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)
            pts = New ObjLib.Vector() {New ObjLib.Vector(3, -27.5, 0), New ObjLib.Vector(3, -26.5, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)

            Dim veritli2 As ObjLib.Vector() = New ObjLib.Vector() {New ObjLib.Vector(3.2, -25.3, 0), New ObjLib.Vector(5.7, -27, 0)}
            DrawLineEntity(myBlock, origin, veritli2, layer, lineType, New ObjLib.AciColor(256), -1)

            pts = New ObjLib.Vector() {New ObjLib.Vector(5.7, -27, 0), New ObjLib.Vector(7, -27, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)
            ' Four bars at x=7, 7.4, 7.8 and 8.2 shrink in length from 2.6 to 1.8, 1.0 and 0.2,
            ' all centred on y=-27.
            pts = New ObjLib.Vector() {New ObjLib.Vector(7, -28.3, 0), New ObjLib.Vector(7, -25.7, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)

            pts = New ObjLib.Vector() {New ObjLib.Vector(7.4, -27.9, 0), New ObjLib.Vector(7.4, -26.1, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)

            pts = New ObjLib.Vector() {New ObjLib.Vector(7.8, -27.5, 0), New ObjLib.Vector(7.8, -26.5, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)
            pts = New ObjLib.Vector() {New ObjLib.Vector(8.2, -27.1, 0), New ObjLib.Vector(8.2, -26.9, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, lineType, New ObjLib.AciColor(256), -1)

            ' Midpoints of the two blades: `orjin1`=(4.45,-26.15) from the lower blade and
            ' `orjin2`=(-1.1,-9.7) from the upper one.
            Dim orjin1 As ObjLib.Vector = (veritli2(0) + veritli2(1)) / 2
            Dim orjin2 As ObjLib.Vector = (veritli(0) + veritli(1)) / 2

            ' Two auxiliary-line segments meet at the corner (4.45,-9.7): one rises vertically
            ' from the lower blade's midpoint and the other runs horizontally from the upper
            ' blade's midpoint.
            pts = New ObjLib.Vector() {orjin1, New ObjLib.Vector(orjin1.X, orjin2.Y, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, auxLineType, New ObjLib.AciColor(256), -1)
            pts = New ObjLib.Vector() {orjin2, New ObjLib.Vector(orjin1.X, orjin2.Y, 0)}
            DrawLineEntity(myBlock, origin, pts, layer, auxLineType, New ObjLib.AciColor(256), -1)

            ' `montage` is halfway up the vertical dashed segment, at (4.45,-17.925). The three
            ' strokes form a triangle with vertices (3.45,-16.925), (3.45,-18.925) and
            ' (5.45,-17.925), pointing in +x.
            Dim montage As ObjLib.Vector = (orjin1 + New ObjLib.Vector(orjin1.X, orjin2.Y, 0)) / 2
            DrawLineEntity(myBlock, origin, New ObjLib.Vector() {montage - New ObjLib.Vector(1, -1, 0), montage - New ObjLib.Vector(1, 1, 0)}, layer, lineType, New ObjLib.AciColor(256), -1)
            DrawLineEntity(myBlock, origin, New ObjLib.Vector() {montage - New ObjLib.Vector(1, -1, 0), montage + New ObjLib.Vector(1, 0, 0)}, layer, lineType, New ObjLib.AciColor(256), -1)
            DrawLineEntity(myBlock, origin, New ObjLib.Vector() {montage - New ObjLib.Vector(1, 1, 0), montage + New ObjLib.Vector(1, 0, 0)}, layer, lineType, New ObjLib.AciColor(256), -1)

            ' The marker's x is measured from the bus line's left end: with width=40 it sits at
            ' x=-15, five units right of that end.
            DrawCircleEntity(myBlock, origin, New ObjLib.Vector(5 - width / 2, -4, 0), 2.5, layer, lineType, New ObjLib.AciColor(40), -1)

            Dim AttributeOrigin1 As ObjLib.AttributeStructure = ObjLib.DocumentHost.ActiveDoc1.ozelListe.bf(Localization.UiStrings.MainLabelKey())
            ' The main label is anchored at the block-local point (0,0,0), the midpoint of the bus
            ' line.
            AddAttributeText(myBlock, origin, New ObjLib.Vector(0, 0, 0), AttributeOrigin1, layer, textStyle, lineType)

            myBlock.Origin = origin
            myBlock.Draw()
            myBlock.bboxupdate()

            ObjLib.DocumentHost.ActiveDoc1.blocks.Add(myBlock, myBlock.Name)
        End If
    End Sub
End Module
End Namespace
