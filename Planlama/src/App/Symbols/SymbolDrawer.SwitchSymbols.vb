' Builds four kinds of schematic symbol as named block definitions in the document held by
' DocumentHost.ActiveDoc1, each inside a guard that runs only when a late-bound lookup on
' blockName returns False. Each builder resets origin to (0,0,0), draws lines and circles in
' block-relative coordinates through DrawLineEntity and DrawCircleEntity, and places attribute
' text through AddAttributeText. That text uses attribute structures fetched from the document
' with CallByName. The builder then sets Origin, calls Draw and bboxupdate, and hands the block
' and its name back to the document through another CallByName. Every document member is reached
' only by names returned from Localization.UiStrings, so those strings and the document's members
' must stay in step.
Imports ObjLib

Namespace App.Symbols
Partial Module SymbolDrawer
    ''' <summary>
    ''' Draws a stack that runs downward from the insertion point: a stem to a bar at y -2, a small
    ''' circle with a slanted lever, and then a lower part chosen by the flags. withSwitch adds a
    ''' rectangle-with-bars body crossed by a line down to -17.5. withTicks adds tick marks at -8.5
    ''' and, when there is no switch body, a stub down to -11.5. With neither flag the drawing stops
    ''' at -8.5.
    ''' </summary>
    Private Sub DrawSwitchBlock(ByVal blockName As String, ByVal origin As ObjLib.Vector, ByVal scale As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal secondLineType As ObjLib.CizgiTipi, ByVal textStyle As ObjLib.TextStylesInfo, ByVal withTicks As Boolean, ByVal withSwitch As Boolean)
        ' The whole body runs only when this late-bound result equals False; for any other result
        ' the method creates and hands over nothing.
        If CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.Di(), CallType.Get, blockName) = False Then
            Dim blk As New ObjLib.Block
            blk.Name = blockName
            blk.Fixscale = False
            ' Tall and Grounded use this same value, while the terminal builder uses 80924.
            blk.FixsHeight = 80927

            ' origin is ByVal, so the caller's vector is untouched. Every coordinate below is
            ' relative to (0,0,0), and this same vector later becomes blk.Origin.
            origin = New ObjLib.Vector(0, 0, 0)

            ' Index 256 is ByLayer in the AutoCAD Color Index, so these entities take the layer's
            ' colour; only the marker circle further down uses a fixed index.
            DrawLineEntity(blk, origin, New ObjLib.Vector() {New ObjLib.Vector(0, 0, 0), New ObjLib.Vector(0, -2, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New ObjLib.Vector() {New ObjLib.Vector(-0.5, -2, 0), New ObjLib.Vector(0.5, -2, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            ' Centre y -6.5 with radius 0.5 spans y -6 to -7. The lever below starts at the top
            ' (-6) and the next line starts at the bottom (-7), so these three coordinates must
            ' move together.
            DrawCircleEntity(blk, origin, New ObjLib.Vector(0, -6.5, 0), 0.5, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            ' Ends at (0.8, -2.3), 0.3 below the bar at y -2, so the lever stays visibly apart
            ' from it.
            DrawLineEntity(blk, origin, New ObjLib.Vector() {New ObjLib.Vector(0, -6, 0), New ObjLib.Vector(0.8, -2.3, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New ObjLib.Vector() {New ObjLib.Vector(0, -7, 0), New ObjLib.Vector(0, -8.5, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)

            Dim center As Vector
            If withSwitch = True Then
                ' With centre y -13, the side lines run from -15.5 to -10.5 at x ±0.8. The three
                ' bars sit at -13, -13.8 and -12.2 and reach out to ±1.5.
                center = New Vector(0, -13, 0)
                Dim leftSide() As Vector = {center + New Vector(-0.8, -2.5, 0), center + New Vector(-0.8, 2.5, 0)}
                DrawLineEntity(blk, origin, leftSide, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
                Dim rightSide() As Vector = {center + New Vector(0.8, -2.5, 0), center + New Vector(0.8, 2.5, 0)}
                DrawLineEntity(blk, origin, rightSide, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
                ' Index 0 of each side is its lower end (-15.5) and index 1 its upper end (-10.5),
                ' so these two calls close the bottom and top of the rectangle.
                DrawLineEntity(blk, origin, New ObjLib.Vector() {leftSide(0), rightSide(0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer) : DrawLineEntity(blk, origin, New ObjLib.Vector() {leftSide(1), rightSide(1)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
                DrawLineEntity(blk, origin, New ObjLib.Vector() {center + New Vector(-1.5, 0, 0), center + New Vector(1.5, 0, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
                DrawLineEntity(blk, origin, New ObjLib.Vector() {center + New Vector(-1.5, -0.8, 0), center + New Vector(1.5, -0.8, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
                DrawLineEntity(blk, origin, New ObjLib.Vector() {center + New Vector(-1.5, 0.8, 0), center + New Vector(1.5, 0.8, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
                ' Runs from the lower end of the stem (-8.5) through the body to -17.5, extending
                ' 2 units past the body at both ends.
                DrawLineEntity(blk, origin, New ObjLib.Vector() {New ObjLib.Vector(0, -8.5, 0), New ObjLib.Vector(0, -17.5, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            End If

            If withTicks = True Then
                ' The value -8.5 is where the line below the small circle ends, so the ticks sit
                ' at the foot of that line.
                DrawTickMarks(blk, origin, 7, -8.5, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
                If withSwitch = False Then
                    ' With the switch body present, the line from -8.5 to -17.5 already covers
                    ' this span, so the 3-unit stub is drawn only without it.
                    DrawLineEntity(blk, origin, New ObjLib.Vector() {New ObjLib.Vector(0, -8.5, 0), New ObjLib.Vector(0, -11.5, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
                End If
            End If

            ' A fixed colour index of 40 sets this circle apart from the by-layer strokes. Centre
            ' (-5, -5) with radius 2.5 spans x -7.5 to -2.5, left of the stem. Tall uses the same
            ' circle, Grounded lowers it to y -7.5 and Terminal raises it to y 0.
            DrawCircleEntity(blk, origin, New Vector(-5, -5, 0), 2.5, layer, lineType, New ObjLib.AciColor(40), ObjLib.LineWeight.ByLayer)

            ' The attribute structure is fetched fresh from the document with the bkE name, the
            ' same nested call every builder here makes.
            Dim codeAttr As ObjLib.AttributeStructure = CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.GX(), CallType.Get), Localization.UiStrings.DK(), CallType.Get, Localization.UiStrings.bkE())
            AddAttributeText(blk, origin, New Vector(0, -0.65, 0), codeAttr, layer, textStyle, lineType) 'Kod

            ' The origin is set before Draw and bboxupdate, the same order used in all four
            ' builders.
            blk.Origin = origin
            blk.Draw()
            blk.bboxupdate()

            ' Hands blk and its name to the object returned by FA(), the same object the opening
            ' check queried with blockName.
            CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.bs(), CallType.Method, blk, blk.Name)
        End If
    End Sub

    ''' <summary>
    ''' Draws a stem from 0 to -10 with one rectangle-with-bars body and two attributes: code near
    ''' the top and name beside the body. The flags and lower parts of DrawSwitchBlock are not used
    ''' here.
    ''' </summary>
    Private Sub DrawTallSymbol(ByVal blockName As String, ByVal origin As ObjLib.Vector, ByVal scale As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal secondLineType As ObjLib.CizgiTipi, ByVal textStyle As ObjLib.TextStylesInfo)
        If CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.Di(), CallType.Get, blockName) = False Then
            Dim blk As New ObjLib.Block
            blk.Name = blockName
            blk.Fixscale = False
            blk.FixsHeight = 80927

            origin = New ObjLib.Vector(0, 0, 0)

            DrawLineEntity(blk, origin, New ObjLib.Vector() {New ObjLib.Vector(0, 0, 0), New ObjLib.Vector(0, -10, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)

            ' Centre -5 puts the body at y -7.5 to -2.5, leaving 2.5 units of bare stem above and
            ' below it.
            Dim center As Vector = New Vector(0, -5, 0)
            Dim leftSide() As Vector = {center + New Vector(-0.8, -2.5, 0), center + New Vector(-0.8, 2.5, 0)}
            DrawLineEntity(blk, origin, leftSide, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            Dim rightSide() As Vector = {center + New Vector(0.8, -2.5, 0), center + New Vector(0.8, 2.5, 0)}
            DrawLineEntity(blk, origin, rightSide, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New ObjLib.Vector() {leftSide(0), rightSide(0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer) : DrawLineEntity(blk, origin, New ObjLib.Vector() {leftSide(1), rightSide(1)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New ObjLib.Vector() {center + New Vector(-1.5, 0, 0), center + New Vector(1.5, 0, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New ObjLib.Vector() {center + New Vector(-1.5, -0.8, 0), center + New Vector(1.5, -0.8, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New ObjLib.Vector() {center + New Vector(-1.5, 0.8, 0), center + New Vector(1.5, 0.8, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)

            DrawCircleEntity(blk, origin, New Vector(-5, -5, 0), 2.5, layer, lineType, New ObjLib.AciColor(40), ObjLib.LineWeight.ByLayer)

            Dim codeAttr As ObjLib.AttributeStructure = CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.GX(), CallType.Get), Localization.UiStrings.DK(), CallType.Get, Localization.UiStrings.bkE())
            AddAttributeText(blk, origin, New Vector(0, -0.65, 0), codeAttr, layer, textStyle, lineType) 'Kod
            Dim nameAttr As ObjLib.AttributeStructure = CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.GX(), CallType.Get), Localization.UiStrings.DK(), CallType.Get, Localization.UiStrings.bkF())
            ' x 2.5 clears the bar ends at 1.5, and y -5.8 lines up with the lower bar (centre -5
            ' minus 0.8).
            AddAttributeText(blk, origin, New Vector(2.5, -5.8, 0), nameAttr, layer, textStyle, lineType) 'Isim

            blk.Origin = origin
            blk.Draw()
            blk.bboxupdate()

            CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.bs(), CallType.Method, blk, blk.Name)
        End If
    End Sub

    ''' <summary>
    ''' Same body as DrawTallSymbol, but on a 15-unit stem with the centre at -7.5, so the body
    ''' spans -10 to -5. The marker circle moves down to sit level with the body, and four shrinking
    ''' bars are added under the stem.
    ''' </summary>
    Private Sub DrawGroundedSymbol(ByVal blockName As String, ByVal origin As ObjLib.Vector, ByVal scale As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal secondLineType As ObjLib.CizgiTipi, ByVal textStyle As ObjLib.TextStylesInfo)
        If CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.Di(), CallType.Get, blockName) = False Then
            Dim blk As New ObjLib.Block
            blk.Name = blockName
            blk.Fixscale = False
            blk.FixsHeight = 80927

            origin = New ObjLib.Vector(0, 0, 0)

            DrawLineEntity(blk, origin, New ObjLib.Vector() {New ObjLib.Vector(0, 0, 0), New ObjLib.Vector(0, -15, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)

            Dim center As Vector = New Vector(0, -7.5, 0)
            Dim leftSide() As Vector = {center + New Vector(-0.8, -2.5, 0), center + New Vector(-0.8, 2.5, 0)}
            DrawLineEntity(blk, origin, leftSide, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            Dim rightSide() As Vector = {center + New Vector(0.8, -2.5, 0), center + New Vector(0.8, 2.5, 0)}
            DrawLineEntity(blk, origin, rightSide, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New ObjLib.Vector() {leftSide(0), rightSide(0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer) : DrawLineEntity(blk, origin, New ObjLib.Vector() {leftSide(1), rightSide(1)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New ObjLib.Vector() {center + New Vector(-1.5, 0, 0), center + New Vector(1.5, 0, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New ObjLib.Vector() {center + New Vector(-1.5, -0.8, 0), center + New Vector(1.5, -0.8, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New ObjLib.Vector() {center + New Vector(-1.5, 0.8, 0), center + New Vector(1.5, 0.8, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)

            DrawCircleEntity(blk, origin, New Vector(-5, -7.5, 0), 2.5, layer, lineType, New ObjLib.AciColor(40), ObjLib.LineWeight.ByLayer)

            Dim codeAttr As ObjLib.AttributeStructure = CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.GX(), CallType.Get), Localization.UiStrings.DK(), CallType.Get, Localization.UiStrings.bkE())
            ' Both the body and this attribute sit 2.5 lower than in DrawTallSymbol (-3.15 against
            ' -0.65), keeping the text the same distance above the body's top edge.
            AddAttributeText(blk, origin, New Vector(0, -3.15, 0), codeAttr, layer, textStyle, lineType) 'Kod
            Dim nameAttr As ObjLib.AttributeStructure = CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.GX(), CallType.Get), Localization.UiStrings.DK(), CallType.Get, Localization.UiStrings.bkF())
            ' y -8.2 is 0.7 below the body centre, and x 2.5 again clears the bar ends at 1.5.
            AddAttributeText(blk, origin, New Vector(2.5, -8.2, 0), nameAttr, layer, textStyle, lineType) 'Isim

            ' The four bars step down by 0.5 while their half-widths shrink by 0.5 (2, 1.5, 1,
            ' 0.5). The first, at y -15, meets the stem's lower end.
            DrawLineEntity(blk, origin, New Vector() {New Vector(-2, -15, 0), New Vector(2, -15, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New Vector() {New Vector(-1.5, -15.5, 0), New Vector(1.5, -15.5, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New Vector() {New Vector(-1, -16, 0), New Vector(1, -16, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New Vector() {New Vector(-0.5, -16.5, 0), New Vector(0.5, -16.5, 0)}, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)

            blk.Origin = origin
            blk.Draw()
            blk.bboxupdate()

            CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.bs(), CallType.Method, blk, blk.Name)
        End If
    End Sub

    ''' <summary>
    ''' Has no stem: a radius-1.5 circle sits at the insertion point, with the coloured marker level
    ''' with it at (-5, 0). The code attribute goes above the circle and the name to its right.
    ''' </summary>
    Private Sub DrawTerminalSymbol(ByVal blockName As String, ByVal origin As ObjLib.Vector, ByVal scale As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal secondLineType As ObjLib.CizgiTipi, ByVal textStyle As ObjLib.TextStylesInfo)
        If CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.Di(), CallType.Get, blockName) = False Then
            Dim blk As New ObjLib.Block
            blk.Name = blockName
            blk.Fixscale = False
            ' Differs from the 80927 used by the other three builders.
            blk.FixsHeight = 80924

            origin = New ObjLib.Vector(0, 0, 0)
            ' Centring this circle on (0,0,0) makes the insertion point the terminal's centre
            ' rather than the top of a stem.
            DrawCircleEntity(blk, origin, New Vector(0, 0, 0), 1.5, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)

            DrawCircleEntity(blk, origin, New Vector(-5, 0, 0), 2.5, layer, lineType, New ObjLib.AciColor(40), ObjLib.LineWeight.ByLayer)

            Dim codeAttr As ObjLib.AttributeStructure = CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.GX(), CallType.Get), Localization.UiStrings.DK(), CallType.Get, Localization.UiStrings.bkE())
            ' y 3.85 puts the code text 2.35 above the circle's top edge at 1.5.
            AddAttributeText(blk, origin, New Vector(0, 3.85, 0), codeAttr, layer, textStyle, lineType) 'Kod
            Dim nameAttr As ObjLib.AttributeStructure = CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.GX(), CallType.Get), Localization.UiStrings.DK(), CallType.Get, Localization.UiStrings.bkF())
            ' x 2.3 is 0.8 past the circle's right edge at 1.5, and y -0.7 sets the name slightly
            ' below the circle's centre line.
            AddAttributeText(blk, origin, New Vector(2.3, -0.7, 0), nameAttr, layer, textStyle, lineType) 'Isim

            blk.Origin = origin
            blk.Draw()
            blk.bboxupdate()

            CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.bs(), CallType.Method, blk, blk.Name)
        End If
    End Sub

End Module
End Namespace
