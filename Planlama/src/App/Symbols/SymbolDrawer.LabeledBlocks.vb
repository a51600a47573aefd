' Builds two fixed line-art symbols as named blocks and passes each finished block to a member of
' the active document. Each routine first runs a late-bound CallByName lookup on the active
' document, keyed by symbolName and by strings from Localization.UiStrings, and draws only when
' that lookup returns False. Both routines share one skeleton: a full-width top bar, a short stem
' with a bar and a small circle, a rectangle crossed by three bars at y -18, a connector drawn in
' connectorLineType with a triangle on it, a marker circle near the left end, and an attribute
' label. They differ in the lower stem, the side branch and the FixsHeight value, and all geometry
' hangs below y = 0, centred on x = 0.
Imports ObjLib

Namespace App.Symbols
Partial Module SymbolDrawer

    ''' <summary>
    ''' Draws the variant whose stem runs unbroken from y -12 to -35, with its side branch at y -27.
    ''' The caller's origin argument is overwritten before use, so only width changes the result.
    ''' </summary>
    Private Sub DrawLabeledBlock(ByVal symbolName As String, ByVal origin As Vector, ByVal width As Double, ByVal layer As Layers, ByVal lineType As CizgiTipi, _
    ByVal connectorLineType As CizgiTipi, ByVal textStyle As TextStylesInfo)
        ' The whole routine runs only when this lookup, given symbolName, returns False; any other
        ' result skips it.
        If CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.Di(), CallType.Get, symbolName) = False Then
            ' Called with a fixed cell type before drawing; no value from this call is read here.
            CableTools.GetCellDimensions(HucreType.Salt_YukAyrSigortali)
            Dim TkBoru As New Block
            TkBoru.Name = symbolName
            TkBoru.Fixscale = False
            ' This is the only header value that differs from DrawLabeledBlockAlt, which uses
            ' 80903.
            TkBoru.FixsHeight = 80902
            ' The origin is reset to the left end of the top bar; for example, width 40 gives
            ' (-20,0,0). This same origin is passed to every draw call and is finally stored as
            ' TkBoru.Origin.
            origin = New Vector(-width / 2, 0, 0)
            Dim Hat As Vector() = {New Vector(-width / 2, 0, 0), New Vector(width / 2, 0, 0)}
            ' The top bar spans the full width centred on x = 0. It is the only stroke with
            ' explicit colour 5 and weight Width080; the other entities use ACI 256, which means
            ' ByLayer, with ByLayer weight.
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(5), LineWeight.Width080)
            ' The stem from 0 to -5 ends on a 2-unit bar at y -5. That bar touches the top of the
            ' radius-1 circle centred at -6, which spans y -5 to -7.
            Hat = {New Vector(0, 0, 0), New Vector(0, -5, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(-1, -5, 0), New Vector(1, -5, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Dim Daire As New Vector(0, -6, 0)
            DrawCircleEntity(TkBoru, origin, Daire, 1, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' This slanted stroke rejoins the stem at (0,-12), where the long vertical to -35
            ' begins. Its midpoint later anchors the connector.
            Dim Kol As Vector() = {New Vector(-2.2, -7.4, 0), New Vector(0, -12, 0)}
            DrawLineEntity(TkBoru, origin, Kol, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(0, -12, 0), New Vector(0, -35, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' A rectangle 1.6 wide and 5 tall, from y -20.5 to -15.5, is centred on (0,-18). It is
            ' drawn as two sides plus closing top and bottom, then crossed by three 3-unit bars at
            ' y -18.8, -18 and -17.2.
            Dim Mahal As New Vector(0, -18, 0)
            Dim Teti1 As Vector() = {Mahal + New Vector(-0.8, -2.5, 0), Mahal + New Vector(-0.8, 2.5, 0)}
            DrawLineEntity(TkBoru, origin, Teti1, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Dim Teti2 As Vector() = {Mahal + New Vector(0.8, -2.5, 0), Mahal + New Vector(0.8, 2.5, 0)}
            DrawLineEntity(TkBoru, origin, Teti2, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawLineEntity(TkBoru, origin, {Teti1(0), Teti2(0)}, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawLineEntity(TkBoru, origin, {Teti1(1), Teti2(1)}, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {Mahal + New Vector(-1.5, 0, 0), Mahal + New Vector(1.5, 0, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {Mahal + New Vector(-1.5, -0.8, 0), Mahal + New Vector(1.5, -0.8, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {Mahal + New Vector(-1.5, 0.8, 0), Mahal + New Vector(1.5, 0.8, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' DrawLeaderArrow gets only the block, the origin and styling, so its position comes
            ' from that helper rather than from points in this routine.
            DrawLeaderArrow(TkBoru, origin, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' The side branch at y -27 has a stub to x 3 ending in a 1-unit tick. A slanted stroke
            ' then runs from (3.2,-25.3) down to (5.7,-27), followed by a line to x 7.
            Hat = {New Vector(0, -27, 0), New Vector(3, -27, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(3, -27.5, 0), New Vector(3, -26.5, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Dim DışVlv As Vector() = {New Vector(3.2, -25.3, 0), New Vector(5.7, -27, 0)}
            DrawLineEntity(TkBoru, origin, DışVlv, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(5.7, -27, 0), New Vector(7, -27, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' Four vertical strokes are centred on y -27 at x 7, 7.4, 7.8 and 8.2, with lengths
            ' 2.6, 1.8, 1.0 and 0.2.
            Hat = {New Vector(7, -28.3, 0), New Vector(7, -25.7, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(7.4, -27.9, 0), New Vector(7.4, -26.1, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(7.8, -27.5, 0), New Vector(7.8, -26.5, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(8.2, -27.1, 0), New Vector(8.2, -26.9, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' Worked values: StHtr is the midpoint of the slanted branch stroke, (4.45,-26.15).
            ' BrcDvm is Kol's midpoint (-1.1,-9.7) moved 1.75 left, giving (-2.85,-9.7).
            Dim StHtr As Vector = (DışVlv(0) + DışVlv(1)) / 2
            Dim BrcDvm As Vector = (Kol(0) + Kol(1)) / 2 + New Vector(-1.75, 0, 0)
            ' The connector goes up from StHtr to y -9.7, across to BrcDvm, down 8.3 to
            ' (-2.85,-18), then a 1.5 stub to x -1.35. It ends just short of the y -18 bar, which
            ' reaches x -1.5.
            Hat = {StHtr, New Vector(StHtr.X, BrcDvm.Y, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, connectorLineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {BrcDvm, New Vector(StHtr.X, BrcDvm.Y, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, connectorLineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {BrcDvm, New Vector(BrcDvm.X, BrcDvm.Y - 8.3, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, connectorLineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(BrcDvm.X, BrcDvm.Y - 8.3, 0), New Vector(BrcDvm.X + 1.5, BrcDvm.Y - 8.3, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, connectorLineType, New AciColor(256), LineWeight.ByLayer)
            ' GvdHlf is the midpoint of the vertical connector run, here (4.45,-17.925). The three
            ' strokes form a triangle with a vertical edge at x 3.45, from y -16.925 to -18.925,
            ' and its apex at x 5.45. They are drawn in lineType, not connectorLineType.
            Dim GvdHlf As Vector = (StHtr + New Vector(StHtr.X, BrcDvm.Y, 0)) / 2
            DrawLineEntity(TkBoru, origin, {GvdHlf - New Vector(1, -1, 0), GvdHlf - New Vector(1, 1, 0)}, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawLineEntity(TkBoru, origin, {GvdHlf - New Vector(1, -1, 0), GvdHlf + New Vector(1, 0, 0)}, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawLineEntity(TkBoru, origin, {GvdHlf - New Vector(1, 1, 0), GvdHlf + New Vector(1, 0, 0)}, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' The marker circle has radius 2.5 and sits 5 units in from the left end of the top
            ' bar and 4 below it; width 40 puts its centre at (-15,-4).
            DrawCircleEntity(TkBoru, origin, New Vector(5 - width / 2, -4, 0), 2.5, layer, lineType, New AciColor(40), LineWeight.ByLayer)
            ' The attribute definition comes from another late-bound property chain keyed by
            ' UiStrings values. It is placed at the block's local (0,0,0).
            Dim Etiket As AttributeStructure = CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.GX(), CallType.Get), Localization.UiStrings.DK(), CallType.Get, Localization.UiStrings.bkE())
            AddAttributeText(TkBoru, origin, New Vector(0, 0, 0), Etiket, layer, textStyle, lineType)
            ' Finishing runs in this order: set Origin, call Draw, call bboxupdate. Only then is
            ' the block passed, with its name, to a late-bound method on the same document member
            ' the guard queried.
            TkBoru.Origin = origin
            TkBoru.Draw()
            TkBoru.bboxupdate()
            CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.bs(), CallType.Method, TkBoru, TkBoru.Name)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same skeleton as DrawLabeledBlock, but the stem below -12 carries two overlapping
    ''' circles and the side branch sits at y -13 instead of -27.
    ''' </summary>
    Private Sub DrawLabeledBlockAlt(ByVal symbolName As String, ByVal origin As Vector, ByVal width As Double, ByVal layer As Layers, ByVal lineType As CizgiTipi, _
    ByVal connectorLineType As CizgiTipi, ByVal textStyle As TextStylesInfo)
        If CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.Di(), CallType.Get, symbolName) = False Then
            CableTools.GetCellDimensions(HucreType.Salt_YukAyrSigortali)
            Dim TkBoru As New Block
            TkBoru.Name = symbolName
            TkBoru.Fixscale = False
            TkBoru.FixsHeight = 80903
            origin = New Vector(-width / 2, 0, 0)
            Dim Hat As Vector() = {New Vector(-width / 2, 0, 0), New Vector(width / 2, 0, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(5), LineWeight.Width080)
            Hat = {New Vector(0, 0, 0), New Vector(0, -5, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(-1, -5, 0), New Vector(1, -5, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Dim Daire As New Vector(0, -6, 0)
            DrawCircleEntity(TkBoru, origin, Daire, 1, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' BskC is drawn here at its own place, from (-1.7,-28.24) to (0,-32). A copy shifted
            ' 5.5 right is built later only to place the connector, and that copy is not drawn.
            Dim BskC As Vector() = {New Vector(-1.7, -28.24, 0), New Vector(0, -32, 0)}
            DrawLineEntity(TkBoru, origin, BskC, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' The stem segments chain end to end. The segment from -12 to -21 meets the top of the
            ' radius-2 circle at -23, which overlaps the circle at -25 since their centres are 2
            ' apart. The lower circle's bottom at -27 meets the segment to -28 and a 2-unit bar
            ' there, and a final run goes from BskC's end at -32 to -35.
            Hat = {New Vector(0, -12, 0), New Vector(0, -21, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Daire = New Vector(0, -23, 0)
            DrawCircleEntity(TkBoru, origin, Daire, 2, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Daire = New Vector(0, -25, 0)
            DrawCircleEntity(TkBoru, origin, Daire, 2, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(0, -27, 0), New Vector(0, -28, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(-1, -28, 0), New Vector(1, -28, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' Yuk1, from (-1.7,-8.24) to (0,-12), plays the part Kol plays in the other routine
            ' and supplies BrcDvm.
            Dim Yuk1 As Vector() = {New Vector(-1.7, -8.24, 0), New Vector(0, -12, 0)}
            DrawLineEntity(TkBoru, origin, Yuk1, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(0, -32, 0), New Vector(0, -35, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Dim Mahal As New Vector(0, -18, 0)
            Dim Teti1 As Vector() = {Mahal + New Vector(-0.8, -2.5, 0), Mahal + New Vector(-0.8, 2.5, 0)}
            DrawLineEntity(TkBoru, origin, Teti1, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Dim Teti2 As Vector() = {Mahal + New Vector(0.8, -2.5, 0), Mahal + New Vector(0.8, 2.5, 0)}
            DrawLineEntity(TkBoru, origin, Teti2, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawLineEntity(TkBoru, origin, {Teti1(0), Teti2(0)}, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawLineEntity(TkBoru, origin, {Teti1(1), Teti2(1)}, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {Mahal + New Vector(-1.5, 0, 0), Mahal + New Vector(1.5, 0, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {Mahal + New Vector(-1.5, -0.8, 0), Mahal + New Vector(1.5, -0.8, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {Mahal + New Vector(-1.5, 0.8, 0), Mahal + New Vector(1.5, 0.8, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' The side branch at y -13 has the same four strokes of lengths 2.6, 1.8, 1.0 and 0.2
            ' at x 7 to 8.2. A line runs back to x 5.3, a slanted stroke goes down to (3.5,-14.1),
            ' and a line runs from x 3.3 to the stem, with a 1-unit tick at x 3.3.
            Hat = {New Vector(7, -14.3, 0), New Vector(7, -11.7, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(7.4, -13.9, 0), New Vector(7.4, -12.1, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(7.8, -13.5, 0), New Vector(7.8, -12.5, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(8.2, -13.1, 0), New Vector(8.2, -12.9, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(7, -13, 0), New Vector(5.3, -13, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(5.3, -13, 0), New Vector(3.5, -14.1, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(3.3, -13, 0), New Vector(0, -13, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {New Vector(3.3, -13.5, 0), New Vector(3.3, -12.5, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' Worked values: the shifted BskC runs from (3.8,-28.24) to (5.5,-32), so StHtr is
            ' (4.65,-30.12). BrcDvm is Yuk1's midpoint (-0.85,-10.12), with no extra shift.
            BskC = {BskC(0) + New Vector(5.5, 0, 0), BskC(1) + New Vector(5.5, 0, 0)}
            Dim StHtr As Vector = (BskC(0) + BskC(1)) / 2
            Dim BrcDvm As Vector = (Yuk1(0) + Yuk1(1)) / 2
            ' The connector forms three sides of a rectangle. It runs vertically at x 4.65 from
            ' -30.12 to -10.12, across the top to BrcDvm, and across the bottom from StHtr back to
            ' x -0.85. GvdHlf becomes (4.65,-20.12), so the triangle is centred there.
            Hat = {StHtr, New Vector(StHtr.X, BrcDvm.Y, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, connectorLineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {BrcDvm, New Vector(StHtr.X, BrcDvm.Y, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, connectorLineType, New AciColor(256), LineWeight.ByLayer)
            Hat = {StHtr, New Vector(BrcDvm.X, StHtr.Y, 0)}
            DrawLineEntity(TkBoru, origin, Hat, layer, connectorLineType, New AciColor(256), LineWeight.ByLayer)
            Dim GvdHlf As Vector = (StHtr + New Vector(StHtr.X, BrcDvm.Y, 0)) / 2
            DrawLineEntity(TkBoru, origin, {GvdHlf - New Vector(1, -1, 0), GvdHlf - New Vector(1, 1, 0)}, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawLineEntity(TkBoru, origin, {GvdHlf - New Vector(1, -1, 0), GvdHlf + New Vector(1, 0, 0)}, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawLineEntity(TkBoru, origin, {GvdHlf - New Vector(1, 1, 0), GvdHlf + New Vector(1, 0, 0)}, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' The marker circle and the label match the other routine exactly, so both symbols
            ' share the same top-left layout for a given width.
            DrawCircleEntity(TkBoru, origin, New Vector(5 - width / 2, -4, 0), 2.5, layer, lineType, New AciColor(40), LineWeight.ByLayer)
            Dim Etiket As AttributeStructure = CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.GX(), CallType.Get), Localization.UiStrings.DK(), CallType.Get, Localization.UiStrings.bkE())
            AddAttributeText(TkBoru, origin, New Vector(0, 0, 0), Etiket, layer, textStyle, lineType)
            ' Finishing follows the same order as the other routine: Origin, Draw, bboxupdate,
            ' then hand-off under the block's name.
            TkBoru.Origin = origin
            TkBoru.Draw()
            TkBoru.bboxupdate()
            CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.FA(), CallType.Get), Localization.UiStrings.bs(), CallType.Method, TkBoru, TkBoru.Name)
        End If
    End Sub

End Module
End Namespace
