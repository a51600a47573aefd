' Builds two fixed symbol drawings as named ObjLib blocks and hands each one to the active
' document. Each routine runs only when a late-bound query on the active document, keyed by the
' block name, compares equal to False. Each one creates a Block and puts the origin at the left
' end of a top line that is width units long. It then adds lines, circles, dashed lines and one
' attribute text through shared helpers, and every helper gets the same block and origin.
' Coordinates are local to the block, with the top line at y = 0 and the symbol drawn at negative
' y. The routine finally sets the block origin, calls Draw and bboxupdate, and passes the block
' and its name through a late-bound method call.
Imports System.Math
Imports ObjLib
Imports Localization
Imports Localization.UiStrings
Imports App.Symbols.CloseAction.B
Imports bwC
Imports System.DateTime

Namespace App.Symbols
    Partial Module SymbolDrawer
        ''' <summary>
        ''' Builds the wider symbol: two columns at x = -5.5 and x = 5.5 joined at y = -35. Width
        ''' changes only the outer top segments and the centre of the colour-40 circle.
        ''' </summary>
        Private Sub DrawStandardTitleBlock(ByVal blockName As String, ByVal origin As ObjLib.Vector, ByVal width As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal dashLineType As ObjLib.CizgiTipi, ByVal textStyle As ObjLib.TextStylesInfo)
            ' The whole body, including registration, runs only when this late-bound get on the
            ' active document, keyed by blockName, equals False. Any other result skips every
            ' step.
            If CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.FA(), CallType.Get), UiStrings.Di(), CallType.Get, blockName) = False Then
                CableTools.GetCellDimensions(CType(80901, HucreType))
                Dim oblok As New ObjLib.Block : oblok.Name = blockName
                oblok.Fixscale = False : oblok.FixsHeight = 80905
                ' The incoming origin is replaced by the left end of the top line. For width 40
                ' that is (-20, 0, 0), and the helpers and the final block origin all use it.
                origin = New ObjLib.Vector(-width / 2, 0, 0)
                ' varPt is reassigned three more times below, so each use takes the most recent
                ' value above it.
                Dim varPt As Vector = New Vector(-5.5, 0, 0)
                ' The left top segment runs from the block's left edge to the column, x -20 to
                ' -5.5 for width 40. Like the right-hand segment, it uses colour 5 and weight 80,
                ' while the symbol strokes use 256 and -1.
                Dim PtCol() As ObjLib.Vector = {New ObjLib.Vector(-width / 2, 0, 0), New ObjLib.Vector(-5.5, 0, 0)}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(5), CType(80, LineWeight))
                ' A stub runs down from the top line to y = -5 and is capped by a 2-unit crossbar
                ' from x -6.5 to -4.5.
                PtCol = {New Vector(0, 0, 0) + varPt, New Vector(0, -5, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(-1, -5, 0) + varPt, New Vector(1, -5, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' After the -5.5 shift this diagonal runs from (-7.7, -7.4) to (-5.5, -12), ending
                ' where the next vertical segment begins.
                Dim basix() As Vector = {New Vector(-2.2, -7.4, 0) + varPt, New Vector(0, -12, 0) + varPt}
                DrawLineEntity(oblok, origin, basix, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(0, -12, 0) + varPt, New Vector(0, -14.2, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' The second diagonal runs from (-7.7, -14.4) to (-5.5, -19). The two short lines
                ' after it cross in an X centred at (-5.5, -14.2), the lower end of the segment
                ' above.
                Dim basix2() As Vector = {New Vector(-2.2, -14.4, 0) + varPt, New Vector(0, -19, 0) + varPt}
                DrawLineEntity(oblok, origin, basix2, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(-0.5, -13.7, 0) + varPt, New Vector(0.5, -14.7, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(0.5, -13.7, 0) + varPt, New Vector(-0.5, -14.7, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' This is the midpoint of the second diagonal: ((-7.7 + -5.5) / 2, (-14.4 + -19) /
                ' 2) = (-6.6, -16.7). arXYPt keeps y -16.7 and takes x -5.5 from the end of the
                ' first diagonal.
                Dim arYPt As ObjLib.Vector = (basix2(0) + basix2(1)) / 2
                Dim arXYPt As New Vector(basix(1).X, arYPt.Y, 0)
                PtCol = {arYPt + varPt, New Vector(4.5, arXYPt.Y, 0) + varPt}
                ' The left column resumes at the end of the second diagonal, y = -19, and runs
                ' down to the common bottom line at y = -35.
                PtCol = {New Vector(0, -19, 0) + varPt, New Vector(0, -35, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' The x argument works out to -4.5 + -5.5 = -10 here. The matching call for the
                ' right column gives -4.5 + 5.5 = 1, so both columns get marks at y = -13 at the
                ' same offset.
                DrawMirroredTickMarks(oblok, origin, -4.5 + varPt.X, -13, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' These dashed points are absolute and not shifted by varPt. The path runs up x =
                ' -7.3663 from y -13.57 to -9.6557, then across to x ≈ 4.3788, and a separate drop
                ' at x 3.619 reaches about y -13.56.
                PtCol = {New Vector(-7.3663, -13.57, 0), New Vector(-7.3663, -9.6557, 0)}
                DrawLineEntity(oblok, origin, PtCol, layer, dashLineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(-7.3663, -9.6557, 0), New Vector(4.378799999999998, -9.6557, 0)}
                DrawLineEntity(oblok, origin, PtCol, layer, dashLineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' The second dashed run goes along y -16.8986 from x -6.4883 to -4.0103, then up
                ' to y -9.6565. It stops 0.0008 short of the upper dashed horizontal.
                PtCol = {New Vector(-6.4883, -16.8986, 0), New Vector(-4.010300000000001, -16.8986, 0)}
                DrawLineEntity(oblok, origin, PtCol, layer, dashLineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(-4.010300000000001, -16.8986, 0), New Vector(-4.010300000000001, -9.6565, 0)}
                DrawLineEntity(oblok, origin, PtCol, layer, dashLineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(3.6189999999999998, -13.5609, 0), New Vector(3.6189999999999998, -9.6551, 0)}
                DrawLineEntity(oblok, origin, PtCol, layer, dashLineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' atikUcu lies on that dashed vertical. The three lines join (-4.5103, -14.98),
                ' (-4.5103, -15.98) and (-3.5103, -15.48) into a closed triangle pointing toward
                ' +x.
                Dim atikUcu As New Vector(-4.010300000000001, -15.48, 0)
                DrawLineEntity(oblok, origin, New Vector() {atikUcu - New Vector(0.5, -0.5, 0), atikUcu - New Vector(0.5, 0.5, 0)}, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                DrawLineEntity(oblok, origin, New Vector() {atikUcu - New Vector(0.5, -0.5, 0), atikUcu + New Vector(0.5, 0, 0)}, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                DrawLineEntity(oblok, origin, New Vector() {atikUcu - New Vector(0.5, 0.5, 0), atikUcu + New Vector(0.5, 0, 0)}, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                varPt = New Vector(-4.2, 0, 0)
                ' The centre is (7.5 - width/2 - 4.2, -4), so width 40 gives (-16.7, -4) with
                ' radius 2.5, next to the left end of the top line.
                DrawCircleEntity(oblok, origin, New Vector(7.5 - (width / 2), -4, 0) + varPt, 2.5, layer, lineType, New ObjLib.AciColor(40), CType(-1, LineWeight))
                ' The attribute definition comes from a late-bound lookup on the active document
                ' and is cast to AttributeStructure. It is placed with the same -4.2 offset as the
                ' circle.
                AddAttributeText(oblok, origin, varPt, CType(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.GX(), CallType.Get), UiStrings.DK(), CallType.Get, UiStrings.bkE()), AttributeStructure), layer, textStyle, lineType)
                ' The right column starts here at x = 5.5, and its top segment reaches the right
                ' edge: (5.5, 0) to (20, 0) for width 40.
                varPt = New Vector(5.5, 0, 0)
                PtCol = {New Vector(5.5, 0, 0), New Vector(width / 2, 0, 0)}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(5), CType(80, LineWeight))
                ' These lines repeat the left column's stub, crossbar and first diagonal, shifted
                ' to x = 5.5. The diagonal becomes (3.3, -7.4) to (5.5, -12).
                PtCol = {New Vector(0, 0, 0) + varPt, New Vector(0, -5, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(-1, -5, 0) + varPt, New Vector(1, -5, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                basix = {New Vector(-2.2, -7.4, 0) + varPt, New Vector(0, -12, 0) + varPt}
                DrawLineEntity(oblok, origin, basix, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' Unlike the left side, the right column runs unbroken from y -12 down to -35.
                PtCol = {New Vector(0, -12, 0) + varPt, New Vector(0, -35, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                DrawMirroredTickMarks(oblok, origin, -4.5 + varPt.X, -13, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                varPt = New Vector(5.5, -28, 0)
                ' This circle, radius 1.5, is centred on the right column at (5.5, -28), so the
                ' column line passes through it.
                DrawCircleEntity(oblok, origin, varPt, 1.5, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' The bottom line joins the lower ends of both columns at y = -35.
                PtCol = {New Vector(-5.5, -35, 0), New Vector(5.5, -35, 0)}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' The block origin is set to the point every helper received before Draw runs, and
                ' bboxupdate comes last.
                oblok.Origin = origin : oblok.Draw() : oblok.bboxupdate()
                ' Passes the finished block and its name through a late-bound method call on the
                ' same document member used by the guard.
                CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.FA(), CallType.Get), UiStrings.bs(), CallType.Method, oblok, oblok.Name)
            End If
        End Sub
        ''' <summary>
        ''' Builds the narrower symbol: a column at x = -5, a column at x = 11, and a frame at x =
        ''' 4.5 with rungs at y = -25 and -10. Width changes only the two outer top segments.
        ''' </summary>
        Private Sub DrawCompactTitleBlock(ByVal blockName As String, ByVal origin As ObjLib.Vector, ByVal width As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal dashLineType As ObjLib.CizgiTipi, ByVal textStyle As ObjLib.TextStylesInfo)
            ' Uses the same guard as the wide symbol, so nothing is built unless this get, keyed
            ' by blockName, equals False.
            If CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.FA(), CallType.Get), UiStrings.Di(), CallType.Get, blockName) = False Then
                CableTools.GetCellDimensions(CType(80908, HucreType))
                Dim oblok As New ObjLib.Block : oblok.Name = blockName
                oblok.Fixscale = False : oblok.FixsHeight = 80908
                ' The incoming origin is replaced by the left end of the top line, (-width/2, 0,
                ' 0).
                origin = New ObjLib.Vector(-width / 2, 0, 0)
                Dim varPt As Vector = New Vector(-5, 0, 0)
                ' varPt2 places the right column at x = 11, while varPt keeps the left column at x
                ' = -5 until its final reassignment.
                Dim varPt2 As Vector = New Vector(11, 0, 0)
                Dim PtCol() As ObjLib.Vector = {New ObjLib.Vector(-width / 2, 0, 0), varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(5), CType(80, LineWeight))
                PtCol = {New Vector(0, 0, 0) + varPt, New Vector(0, -5, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(-1, -5, 0) + varPt, New Vector(1, -5, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                Dim varPts As Vector = New Vector(0, -6, 0) + varPt
                ' This circle has radius 1 and centre (-5, -6), so it spans y -5 to -7, just under
                ' the crossbar.
                DrawCircleEntity(oblok, origin, varPts, 1, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' This diagonal runs from (9.3, -28.24) to (11, -32). The right column stops at
                ' -28 and resumes at -32, so the diagonal spans that gap.
                Dim basix() As Vector = {New Vector(-1.7, -28.24, 0) + varPt2, New Vector(0, -32, 0) + varPt2}
                DrawLineEntity(oblok, origin, basix, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                varPts = New Vector(0, -19, 0) + varPt
                ' This circle has radius 1.7 and centre (-5, -19), and the column line from -12 to
                ' -25 passes through it.
                DrawCircleEntity(oblok, origin, varPts, 1.7, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(0, -12, 0) + varPt, New Vector(0, -25, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' The frame runs right along y = -25 to x = 4.5 and then up to the top line. The
                ' right top segment starts from that same x.
                PtCol = {New Vector(0, -25, 0) + varPt, New Vector(9.5, -25, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(9.5, -25, 0) + varPt, New Vector(9.5, 0, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' The two radius-2 circles at y -22 and -24 overlap because their centres are only
                ' 2 apart. The connecting verticals start at -20 and -26, the outermost points of
                ' the pair.
                varPts = New Vector(0, -22, 0) + varPt2
                DrawCircleEntity(oblok, origin, varPts, 2, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                varPts = New Vector(0, -24, 0) + varPt2
                DrawCircleEntity(oblok, origin, varPts, 2, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(0, -26, 0) + varPt2, New Vector(0, -28, 0) + varPt2}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(-1, -28, 0) + varPt2, New Vector(1, -28, 0) + varPt2}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(0, -20, 0) + varPt2, New Vector(0, -10, 0) + varPt2}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' This horizontal at y = -10 runs from x = 11 back to the frame vertical at x =
                ' 4.5.
                PtCol = {New Vector(0, -10, 0) + varPt2, New Vector(-6.5, -10, 0) + varPt2}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' This diagonal runs from (-6.7, -8.24) to (-5, -12), landing where the left
                ' column's lower segment begins.
                Dim basix2() As Vector = {New Vector(-1.7, -8.24, 0) + varPt, New Vector(0, -12, 0) + varPt}
                DrawLineEntity(oblok, origin, basix2, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(0, -32, 0) + varPt2, New Vector(0, -35, 0) + varPt2}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' arni = (11, -15) lies on the vertical between -20 and -10. Sides at x 10.2 and
                ' 11.8 span y -17.5 to -12.5, and two cross lines close them into a 1.6 by 5
                ' rectangle.
                Dim arni As Vector = New Vector(0, -15, 0) + varPt2
                Dim arniekseniUst() As Vector = {arni + New Vector(-0.8, -2.5, 0), arni + New Vector(-0.8, 2.5, 0)}
                Dim arniekseniAlt() As Vector = {arni + New Vector(0.8, -2.5, 0), arni + New Vector(0.8, 2.5, 0)}
                DrawLineEntity(oblok, origin, arniekseniUst, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                DrawLineEntity(oblok, origin, arniekseniAlt, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                DrawLineEntity(oblok, origin, New Vector() {arniekseniUst(0), arniekseniAlt(0)}, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                DrawLineEntity(oblok, origin, New Vector() {arniekseniUst(1), arniekseniAlt(1)}, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' Three 3-unit lines at y -15, -15.8 and -14.2 span x 9.5 to 12.5, overhanging
                ' each side of the rectangle by 0.7.
                PtCol = {arni + New Vector(-1.5, 0, 0), arni + New Vector(1.5, 0, 0)}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {arni + New Vector(-1.5, -0.8, 0), arni + New Vector(1.5, -0.8, 0)}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {arni + New Vector(-1.5, 0.8, 0), arni + New Vector(1.5, 0.8, 0)}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' Four verticals sit at x 2, 2.4, 2.8 and 3.2, centred on y = -13, with lengths
                ' 2.6, 1.8, 1.0 and 0.2.
                PtCol = {New Vector(7, -14.3, 0) + varPt, New Vector(7, -11.7, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(7.4, -13.9, 0) + varPt, New Vector(7.4, -12.1, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(7.8, -13.5, 0) + varPt, New Vector(7.8, -12.5, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(8.2, -13.1, 0) + varPt, New Vector(8.2, -12.9, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' A line runs from the longest vertical to x 0.3, then a diagonal drops to (-1.5,
                ' -14.1).
                PtCol = {New Vector(7, -13, 0) + varPt, New Vector(5.3, -13, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(5.3, -13, 0) + varPt, New Vector(3.5, -14.1, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' This line runs along y = -13 from x -1.7 to the left column at x -5, and a
                ' 1-unit vertical caps it at x -1.7.
                PtCol = {New Vector(3.3, -13, 0) + varPt, New Vector(0, -13, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                PtCol = {New Vector(3.3, -13.5, 0) + varPt, New Vector(3.3, -12.5, 0) + varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' Each dashed point is shifted by -9.55 in x. The path goes from (-0.6128,
                ' -13.5281) up to y -10.1321, left to x -7.8839, down to y -30.1211, then right to
                ' x 10.03, and each segment starts where the last one ended.
                Dim kulp() As Vector = {New Vector(8.9372, -13.5281, 0) + New Vector(-9.55, 0, 0), New Vector(8.9372, -10.1321, 0) + New Vector(-9.55, 0, 0)}
                DrawLineEntity(oblok, origin, kulp, layer, dashLineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                kulp = {New Vector(8.9372, -10.1321, 0) + New Vector(-9.55, 0, 0), New Vector(1.6661, -10.1321, 0) + New Vector(-9.55, 0, 0)}
                DrawLineEntity(oblok, origin, kulp, layer, dashLineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                kulp = {New Vector(1.6661, -10.1321, 0) + New Vector(-9.55, 0, 0), New Vector(1.6661, -30.1211, 0) + New Vector(-9.55, 0, 0)}
                DrawLineEntity(oblok, origin, kulp, layer, dashLineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' The path ends at x 10.03, close to where the right-column diagonal crosses y
                ' -30.12, at about x 10.15.
                kulp = {New Vector(1.6661, -30.1211, 0) + New Vector(-9.55, 0, 0), New Vector(19.58, -30.1211, 0) + New Vector(-9.55, 0, 0)}
                DrawLineEntity(oblok, origin, kulp, layer, dashLineType, New ObjLib.AciColor(256), CType(-1, LineWeight))
                ' Here the colour-40 circle and the attribute offset are fixed at (8, -4) and
                ' (12.72, 0) instead of depending on width.
                DrawCircleEntity(oblok, origin, New Vector(8, -4, 0), 2.5, layer, lineType, New ObjLib.AciColor(40), CType(-1, LineWeight))
                AddAttributeText(oblok, origin, New Vector(12.72, 0, 0), CType(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.GX(), CallType.Get), UiStrings.DK(), CallType.Get, UiStrings.bkE()), AttributeStructure), layer, textStyle, lineType)
                varPt = New Vector(4.5, 0, 0)
                ' The right top segment runs from (width/2, 0) to (4.5, 0), which is x 20 to 4.5
                ' for width 40.
                PtCol = {New Vector(width / 2, 0, 0), varPt}
                DrawLineEntity(oblok, origin, PtCol, layer, lineType, New ObjLib.AciColor(5), CType(80, LineWeight))
                ' Finishes the same way as the wide symbol: origin, Draw, bboxupdate, then the
                ' late-bound handoff.
                oblok.Origin = origin : oblok.Draw() : oblok.bboxupdate()
                CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.FA(), CallType.Get), UiStrings.bs(), CallType.Method, oblok, oblok.Name)
            End If
        End Sub
    End Module
End Namespace
