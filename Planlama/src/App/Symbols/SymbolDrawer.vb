' Builds a set of named drawing blocks (symbols) in the active document, plus a few text labels.
' DrawAllSymbols first resolves a layer, line types and a text style through late-bound property
' lookups whose member names come from Localization.UiStrings. It then passes these to one builder
' per block name. Each builder shown here first asks the document's block collection whether the
' name exists and skips all work if it does. Otherwise it creates a Block, adds line and circle
' entities plus one attribute text, sets the origin, calls Draw and bboxupdate, and registers the
' block under its name.
Imports ObjLib

Namespace App.Symbols
Partial Module SymbolDrawer
    ''' <summary>
    ''' Entry point that creates every symbol. Builders that find their name already registered do
    ''' nothing, so calling this again only adds the blocks that are still missing. The text labels
    ''' are emitted on every call.
    ''' </summary>
    Sub DrawAllSymbols()
        Dim origin As New Vector(0, 0, 0)
        ' Three chained late-bound gets on the active document. The last get takes the key
        ' UiStrings.fB(), and the result is passed to every builder as its Layers argument.
        Dim pr = CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.cZ(), CallType.Get), Localization.UiStrings.cz(), CallType.Get), Localization.UiStrings.fa(), CallType.Get, Localization.UiStrings.fB())
        ' h1 and hLayer come from the same collection and member, differing only in the key (DJ
        ' versus Dk). The first group of builders receives h1, and the group from
        ' CreateVerticalLeaderBlock onward receives hLayer.
        Dim h1 As CizgiTipi = CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.DI(), CallType.Get), Localization.UiStrings.DK(), CallType.Get, Localization.UiStrings.DJ())
        Dim hLayer As CizgiTipi = CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.DI(), CallType.Get), Localization.UiStrings.DK(), CallType.Get, Localization.UiStrings.Dk())
        Dim yazi As TextStylesInfo = CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.fE(), CallType.Get), Localization.UiStrings.fa(), CallType.Get, Localization.UiStrings.bCx())
        ' Unlike the line types above, ct1 is fetched by the numeric index 1 rather than by a name
        ' key. It is the line type that builders pass to their line and circle entities.
        Dim ct1 As CizgiTipi = CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.DI(), CallType.Get, 1)

        Dim points As New List(Of Vector)
        ' Shared width for most symbols. Builders centre their geometry on it, for example by
        ' shifting the origin to -wr/2.
        Dim wr As Double = 19

        ' With wr = 19, this label's position is (3.5 - 9.5, -5, 0) = (-6, -5, 0). All other
        ' labels are placed at the origin. ACI color 256 is the AutoCAD color index value for
        ' ByLayer.
        DrawTextLabel(New Vector(3.5 - wr / 2, -5, 0), 0, 2, pr, yazi, ct1, New AciColor(256), -1, Localization.UiStrings.bkE, Localization.UiStrings.bke, Localization.UiStrings.bkE)

        DrawTextLabel(New Vector(0, 0, 0), 0, 1.5, pr, yazi, ct1, New AciColor(256), -1, Localization.UiStrings.bkF, Localization.UiStrings.bke, Localization.UiStrings.bkF)
        DrawTextLabel(New Vector(0, 0, 0), 0, 1.5, pr, yazi, ct1, New AciColor(256), -1, Localization.UiStrings.bkf, Localization.UiStrings.bke, Localization.UiStrings.bkf)

        ' These two labels are the only ones given 90 as the second argument; the rest pass 0.
        DrawTextLabel(New Vector(0, 0, 0), 90, 1, pr, yazi, ct1, New AciColor(256), -1, Localization.UiStrings.bkG, Localization.UiStrings.bke, Localization.UiStrings.bkG)
        DrawTextLabel(New Vector(0, 0, 0), 90, 1, pr, yazi, ct1, New AciColor(256), -1, Localization.UiStrings.bkg, Localization.UiStrings.bke, Localization.UiStrings.bkg)

        DrawTextLabel(New Vector(0, 0, 0), 0, 1.5, pr, yazi, ct1, New AciColor(256), -1, Localization.UiStrings.bkH, Localization.UiStrings.bke, Localization.UiStrings.bkH)
        DrawTextLabel(New Vector(0, 0, 0), 0, 2, pr, yazi, ct1, New AciColor(256), -1, Localization.UiStrings.bkh, Localization.UiStrings.bke, Localization.UiStrings.bkh)

        DrawTextLabel(New Vector(0, 0, 0), 0, 2, pr, yazi, ct1, New AciColor(256), -1, Localization.UiStrings.bkI, Localization.UiStrings.bke, Localization.UiStrings.bkI)
        DrawTextLabel(New Vector(0, 0, 0), 0, 2, pr, yazi, ct1, New AciColor(256), -1, Localization.UiStrings.bki, Localization.UiStrings.bke, Localization.UiStrings.bki)

        ' Every builder receives origin, but the builders shown replace that parameter with their
        ' own value before using it.
        DrawGroundBlock(Localization.UiStrings.bkJ, origin, wr, pr, ct1, h1, yazi)

        DrawLabeledBlock(Localization.UiStrings.bkj, origin, wr, pr, ct1, h1, yazi)

        DrawLabeledBlockAlt(Localization.UiStrings.bkK, origin, wr, pr, ct1, h1, yazi)

        DrawTerminalBlock(Localization.UiStrings.bkk, origin, wr, pr, ct1, h1, yazi)

        ' The two title-block builders take this wider width of 25 instead of wr.
        Dim pwb As Double = 25
        DrawStandardTitleBlock(Localization.UiStrings.bkL, origin, pwb, pr, ct1, h1, yazi)

        DrawMediumSymbol(Localization.UiStrings.bkl, origin, wr, pr, ct1, h1, yazi)

        DrawShortSymbol(Localization.UiStrings.bkM, origin, wr, pr, ct1, h1, yazi)

        DrawCompactTitleBlock(Localization.UiStrings.bkm, origin, pwb, pr, ct1, h1, yazi)

        DrawTerminalBlockAlt(Localization.UiStrings.bkN, origin, wr, pr, ct1, h1, yazi)

        DrawTallSymbol2(Localization.UiStrings.bkn, origin, wr, pr, ct1, h1, yazi)

        InsertLabeledSymbol(Localization.UiStrings.bkO, origin, wr, pr, ct1, h1, yazi)

        InsertLabeledSymbolAlt(Localization.UiStrings.bko, origin, wr, pr, ct1, h1, yazi)

        InsertDoubleLineSymbol(Localization.UiStrings.bkP, origin, wr, pr, ct1, h1, yazi)

        ' From here on, builders receive hLayer instead of h1, except for the four DrawSwitchBlock
        ' calls further down.
        CreateVerticalLeaderBlock(Localization.UiStrings.bkp, origin, wr, pr, ct1, hLayer, yazi)

        DrawFuseBlock(Localization.UiStrings.bkQ, origin, wr, pr, ct1, hLayer, yazi)

        DrawIndicatorBlock(Localization.UiStrings.bkq, origin, wr, pr, ct1, hLayer, yazi)

        ' Called without the two trailing Boolean arguments used by the later DrawSwitchBlock
        ' calls, and with hLayer rather than h1.
        DrawSwitchBlock(Localization.UiStrings.bkR, origin, wr, pr, ct1, hLayer, yazi)

        CreateTriangleMarker(Localization.UiStrings.bkr, origin, wr, pr, ct1, hLayer, yazi)

        CreateInvertedTriangleMarker(Localization.UiStrings.bkS, origin, wr, pr, ct1, hLayer, yazi)

        DrawTerminalSymbol(Localization.UiStrings.bks, origin, wr, pr, ct1, hLayer, yazi)

        CreateCircleSymbol(Localization.UiStrings.bkT, origin, wr, pr, ct1, hLayer, yazi)

        CreateFramedSymbolWithAttributes(Localization.UiStrings.bkt, origin, wr, pr, ct1, hLayer, yazi)

        CreateFramedSymbol(Localization.UiStrings.bkU, origin, wr, pr, ct1, hLayer, yazi)

        InsertBoxSymbol(Localization.UiStrings.bku, origin, wr, pr, ct1, hLayer, yazi)

        ' These four calls cover every combination of the two Boolean flags, each under its own
        ' block name, all with h1.
        DrawSwitchBlock(Localization.UiStrings.bkV, origin, wr, pr, ct1, h1, yazi, False, False)

        DrawSwitchBlock(Localization.UiStrings.bkv, origin, wr, pr, ct1, h1, yazi, True, False)

        DrawSwitchBlock(Localization.UiStrings.bkW, origin, wr, pr, ct1, h1, yazi, False, True)

        DrawSwitchBlock(Localization.UiStrings.bkw, origin, wr, pr, ct1, h1, yazi, True, True)

        DrawTallSymbol(Localization.UiStrings.bkX, origin, wr, pr, ct1, h1, yazi)


        DrawGroundedSymbol(Localization.UiStrings.bkx, origin, wr, pr, ct1, h1, yazi)

    End Sub
    ''' <summary>
    ''' Builds an L-shaped symbol with a marker circle and one attribute. The work happens only when
    ''' no block named n is registered yet.
    ''' </summary>
    Private Sub InsertLabeledSymbol(n As String, o As Vector, p As Double, q As Layers, r As CizgiTipi, s As CizgiTipi, t As TextStylesInfo)
        ' Late-bound existence check on the document's block collection. A True result skips the
        ' whole build, so an existing block is never replaced.
        If CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.Di(), CallType.Get, n) = False Then
            ' The same numeric code is passed here and set as FixsHeight on the new block just
            ' below.
            CableTools.GetCellDimensions(80909)
            Dim sht As New Block With {.Name = n, .Fixscale = False, .FixsHeight = 80909}
            ' The caller's origin is discarded. With p = 19 the block origin becomes (-9.5, 0, 0),
            ' and all entity points below are passed alongside this origin.
            o = New Vector(-p / 2, 0, 0)
            Dim pts As Vector() = {New Vector(0, 0, 0), New Vector(p / 2, 0, 0)}
            ' Top line from x = 0 to x = p/2 (9.5 when p = 19), drawn with ACI color 5 and 80 as
            ' the last argument instead of ByLayer and -1.
            DrawLineEntity(sht, o, pts, q, r, New AciColor(5), 80)
            ' Bottom line from x = -p/2 to 0 at y = -30. The vertical line that follows joins (0,
            ' 0) to (0, -30), giving the L shape.
            pts = {New Vector(-p / 2, -30, 0), New Vector(0, -30, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(256), -1)
            pts = {New Vector(0, 0, 0), New Vector(0, -30, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(256), -1)

            ' Marker circle of radius 2.5 at (5 - p/2, -4). With p = 19 that is (-4.5, -4), near
            ' the left end of the symbol.
            DrawCircleEntity(sht, o, New Vector(5 - p / 2, -4, 0), 2.5, q, r, New AciColor(40), -1)
            ' The attribute definition is looked up with key UiStrings.bkE(), the same key the
            ' first text label uses. It is placed at (0, 0), the corner where the top and vertical
            ' lines meet.
            Dim at As AttributeStructure = CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.GX(), CallType.Get), Localization.UiStrings.DK(), CallType.Get, Localization.UiStrings.bkE())
            AddAttributeText(sht, o, New Vector(0, 0, 0), at, q, t, r)

            ' The origin is assigned before Draw, and the bounding box is refreshed after Draw.
            ' The block is therefore registered with its geometry and extents already computed.
            sht.Origin = o
            sht.Draw()
            sht.bboxupdate()
            ' Late-bound method call that adds the finished block to the collection, keyed by its
            ' name. That name is what the existence check looks up next time.
            CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.bs(), CallType.Method, sht, sht.Name)
        End If
    End Sub

    ''' <summary>
    ''' Same geometry as InsertLabeledSymbol, with its own numeric code, plus an extra circle.
    ''' </summary>
    Private Sub InsertLabeledSymbolAlt(n As String, o As Vector, p As Double, q As Layers, r As CizgiTipi, s As CizgiTipi, t As TextStylesInfo)
        If CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.Di(), CallType.Get, n) = False Then
            CableTools.GetCellDimensions(80910)
            Dim sht As New Block With {.Name = n, .Fixscale = False, .FixsHeight = 80910}
            o = New Vector(-p / 2, 0, 0)
            Dim pts As Vector() = {New Vector(0, 0, 0), New Vector(p / 2, 0, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(5), 80)
            pts = {New Vector(-p / 2, -30, 0), New Vector(0, -30, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(256), -1)
            pts = {New Vector(0, 0, 0), New Vector(0, -30, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(256), -1)

            ' Extra circle of radius 2 at (0, -15), the midpoint of the 30-unit vertical line.
            DrawCircleEntity(sht, o, New Vector(0, -15, 0), 2, q, r, New AciColor(256), -1)
            DrawCircleEntity(sht, o, New Vector(5 - p / 2, -4, 0), 2.5, q, r, New AciColor(40), -1)
            Dim at As AttributeStructure = CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.GX(), CallType.Get), Localization.UiStrings.DK(), CallType.Get, Localization.UiStrings.bkE())
            AddAttributeText(sht, o, New Vector(0, 0, 0), at, q, t, r)

            sht.Origin = o
            sht.Draw()
            sht.bboxupdate()
            CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.bs(), CallType.Method, sht, sht.Name)


        End If

    End Sub

    ''' <summary>
    ''' Builds a U-shaped symbol: two side legs hang from a split top line and are joined by a
    ''' bottom bar.
    ''' </summary>
    Private Sub InsertDoubleLineSymbol(n As String, o As Vector, p As Double, q As Layers, r As CizgiTipi, s As CizgiTipi, t As TextStylesInfo)
        If CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.Di(), CallType.Get, n) = False Then
            CableTools.GetCellDimensions(80901)
            Dim sht As New Block With {.Name = n, .Fixscale = False, .FixsHeight = 80901}
            o = New Vector(-p / 2, 0, 0)
            ' The top line is split into two runs that leave a gap between x = -3 and x = 3. With
            ' p = 19 the runs are -9.5 to -3 and 3 to 9.5.
            Dim pts As Vector() = {New Vector(-p / 2, 0, 0), New Vector(-3, 0, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(5), 80)
            pts = {New Vector(3, 0, 0), New Vector(p / 2, 0, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(5), 80)
            ' The legs at x = -3 and x = 3 drop 20 units. The next line closes them at y = -20.
            pts = {New Vector(-3, 0, 0), New Vector(-3, -20, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(256), -1)
            pts = {New Vector(3, 0, 0), New Vector(3, -20, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(256), -1)
            pts = {New Vector(-3, -20, 0), New Vector(3, -20, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(256), -1)
            ' Circle of radius 2 centred on the middle of the bottom bar.
            DrawCircleEntity(sht, o, New Vector(0, -20, 0), 2, q, r, New AciColor(256), -1)

            ' The marker circle sits one unit further left than in the other builders. With p = 19
            ' its centre is (-5.5, -4).
            DrawCircleEntity(sht, o, New Vector(4 - p / 2, -4, 0), 2.5, q, r, New AciColor(40), -1)

            Dim at As AttributeStructure = CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.GX(), CallType.Get), Localization.UiStrings.DK(), CallType.Get, Localization.UiStrings.bkE())
            ' The attribute is shifted to x = -1 rather than sitting at the origin.
            AddAttributeText(sht, o, New Vector(-1, 0, 0), at, q, t, r)

            sht.Origin = o
            sht.Draw()
            sht.bboxupdate()
            CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.bs(), CallType.Method, sht, sht.Name)


        End If
    End Sub

    ''' <summary>
    ''' Builds a small, fixed-size symbol centred on x = 0. The width argument p is not used in any
    ''' coordinate.
    ''' </summary>
    Private Sub InsertBoxSymbol(n As String, o As Vector, p As Double, q As Layers, r As CizgiTipi, s As CizgiTipi, t As TextStylesInfo)
        If CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.Di(), CallType.Get, n) = False Then
            ' This builder sets FixsHeight directly and makes no GetCellDimensions call first. Its
            ' origin is fixed at (0, 0, 0).
            Dim sht As New Block With {.Name = n, .Fixscale = False, .FixsHeight = 80926}
            o = New Vector(0, 0, 0)
            ' Upper lead from y = 0 to -1.5, ending just above the first small circle. That circle
            ' has radius 0.5 and is centred at y = -2.
            Dim pts As Vector() = {New Vector(0, 0, 0), New Vector(0, -1.5, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(256), -1)

            DrawCircleEntity(sht, o, New Vector(0, -2, 0), 1 / 2, q, r, New AciColor(256), -1)
            DrawCircleEntity(sht, o, New Vector(0, -6.5, 0), 1 / 2, q, r, New AciColor(256), -1)

            ' Slanted line from the lower circle's top (0, -6) up and to the right, to (0.8,
            ' -2.3).
            pts = {New Vector(0, -6, 0), New Vector(0.8, -2.3, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(256), -1)

            ' Lower lead from just below the bottom circle (y = -7) out to y = -8.5.
            pts = {New Vector(0, -7, 0), New Vector(0, -8.5, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(256), -1)

            ' The next four lines form a 3.5 by 7 rectangle spanning x from -1.75 to 1.75 and y
            ' from -0.75 to -7.75. It encloses both small circles and the slanted line.
            pts = {New Vector(-1.75, -0.75, 0), New Vector(1.75, -0.75, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(256), -1)

            pts = {New Vector(-1.75, -7.75, 0), New Vector(1.75, -7.75, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(256), -1)

            pts = {New Vector(-1.75, -0.75, 0), New Vector(-1.75, -7.75, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(256), -1)

            pts = {New Vector(1.75, -0.75, 0), New Vector(1.75, -7.75, 0)}
            DrawLineEntity(sht, o, pts, q, r, New AciColor(256), -1)

            ' Marker circle of radius 2.5 at a fixed (-5, -5), left of the rectangle.
            DrawCircleEntity(sht, o, New Vector(-5, -5, 0), 2.5, q, r, New AciColor(40), -1)
            Dim at As AttributeStructure = CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.GX(), CallType.Get), Localization.UiStrings.DK(), CallType.Get, Localization.UiStrings.bkE())
            ' The attribute is placed at y = -0.65, 0.1 above the rectangle's top edge at -0.75.
            AddAttributeText(sht, o, New Vector(0, -0.6499999999999999, 0), at, q, t, r)

            sht.Origin = o
            sht.Draw()
            sht.bboxupdate()
            CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.bs(), CallType.Method, sht, sht.Name)
        End If
    End Sub


End Module
End Namespace
