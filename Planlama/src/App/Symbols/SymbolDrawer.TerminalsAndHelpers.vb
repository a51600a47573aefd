' Builds named block definitions out of polylines, circles and one attribute text, and registers
' each in the active document's block table. The two public-facing builders reach the document's
' block table and block library by late binding (CallByName), taking the member names from
' UiStrings, and do nothing when the table already reports the name. Each builder draws fixed
' geometry in block coordinates through the shared helpers, which wrap every shape in a document
' entity and add it to the Block against one origin. The block is then given its origin, drawn,
' bounded and handed to the table under its own name.
Imports ObjLib
Imports Localization

Namespace App.Symbols
Partial Module SymbolDrawer

#Region "Drawing Blocks"
    ''' <summary>
    ''' Builds the block only when no block of this name exists yet, so repeated calls with one name
    ''' add nothing. Every coordinate below is in block units with the vertical stem on x = 0 and
    ''' the top bar spanning the given width; only the top bar, the orange circle and the origin
    ''' depend on width.
    ''' </summary>
    Private Sub DrawTerminalBlock(ByVal blockName As String, ByVal origin As Vector, ByVal width As Double, ByVal layer As Layers, ByVal lineType As CizgiTipi, ByVal dashedType As CizgiTipi, ByVal textStyle As TextStylesInfo)

        ' The block table is read as a property of ActiveDoc1 and queried with blockName; any
        ' result other than False skips the whole build.
        If CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.BlockTableName(), CallType.Get), UiStrings.BlockExistsName(), CallType.Get, blockName) = False Then
            CableTools.GetCellDimensions(HucreType.Unsur_Mc)
            Dim blk As New Block
            blk.Name = blockName
            blk.Fixscale = False
            blk.FixsHeight = 80904
            ' The incoming origin is overwritten, so the caller's value never reaches an entity;
            ' every entity is placed against (-width/2, 0, 0), e.g. width 20 gives (-10, 0, 0).
            origin = New Vector(-width / 2, 0, 0)
            Dim pts() As Vector = New Vector() {New Vector(-width / 2, 0, 0), New Vector(width / 2, 0, 0)}
            ' The top bar alone uses colour 5 and LineWeight080; every other part uses colour 256
            ' with ByLayer weight.
            DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(5), LineWeight.LineWeight080)
            pts = New Vector() {New Vector(0, 0, 0), New Vector(0, -5, 0)}
            DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            pts = New Vector() {New Vector(-1, -5, 0), New Vector(1, -5, 0)}
            DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' Upper contact: a slanted stroke ending on the stem at (0, -12), which then continues
            ' to (0, -14.2).
            Dim upperContact() As Vector = New Vector() {New Vector(-2.2, -7.4, 0), New Vector(0, -12.0, 0)}
            DrawLineEntity(blk, origin, upperContact, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            pts = New Vector() {New Vector(0, -12, 0), New Vector(0, -14.2, 0)}
            DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Dim lowerContact() As Vector = New Vector() {New Vector(-2.2, -14.4, 0), New Vector(0, -19.0, 0)}
            DrawLineEntity(blk, origin, lowerContact, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' These two 1-unit diagonals cross at (0, -14.2), marking the stem between the two
            ' contacts.
            pts = New Vector() {New Vector(-0.5, -13.7, 0), New Vector(0.5, -14.7, 0)}
            DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            pts = New Vector() {New Vector(0.5, -13.7, 0), New Vector(-0.5, -14.7, 0)}
            DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' Midpoint of the lower contact: ((-2.2 + 0) / 2, (-14.4 - 19) / 2) = (-1.1, -16.7).
            ' The dashed line then runs right from there to (4.5, -16.7); refPt's X is 0, but only
            ' its Y is used.
            Dim midPt As Vector = (lowerContact(0) + lowerContact(1)) / 2
            Dim refPt As New Vector(upperContact(1).X, midPt.Y, 0)
            pts = New Vector() {midPt, New Vector(4.5, refPt.Y, 0)}
            DrawLineEntity(blk, origin, pts, layer, dashedType, New AciColor(256), LineWeight.ByLayer)
            pts = New Vector() {New Vector(0, -19.0, 0), New Vector(0, -35.0, 0)}
            DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' The two tick groups sit at y = -13 and y = -27, each drawing a lead from x = 7 back
            ' to the stem; the leader arrow also sits at y = -27, to the left of the stem.
            DrawTickMarks(blk, origin, 7, -13, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawLeaderArrow(blk, origin, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawTickMarks(blk, origin, 7, -27, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawCircleEntity(blk, origin, New Vector(0, -21, 0), 1.35, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawCircleEntity(blk, origin, New Vector(0, -24, 0), 1.35, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' The midpoint of these two points is ((3.2 + 5.7) / 2, (-28 - 27) / 2) = (4.45,
            ' -27.5). refPt becomes the upper contact's midpoint (-1.1, -9.7), so the two dashed
            ' lines form an L: up from (4.45, -27.5) to (4.45, -9.7), then left to (-1.1, -9.7).
            Dim arrowPts() As Vector = New Vector() {New Vector(3.2, -28, 0), New Vector(5.7, -27, 0)}
            midPt = (arrowPts(0) + arrowPts(1)) / 2
            refPt = (upperContact(0) + upperContact(1)) / 2
            pts = New Vector() {midPt, New Vector(midPt.X, refPt.Y, 0)}
            DrawLineEntity(blk, origin, pts, layer, dashedType, New AciColor(256), LineWeight.ByLayer)
            pts = New Vector() {refPt, New Vector(midPt.X, refPt.Y, 0)}
            DrawLineEntity(blk, origin, pts, layer, dashedType, New AciColor(256), LineWeight.ByLayer)
            ' Centre of the vertical dashed line: (4.45, -18.6). The three lines join (3.45,
            ' -17.6), (3.45, -19.6) and (5.45, -18.6) into a closed triangle pointing in +X.
            Dim arrowCenter As Vector = (midPt + New Vector(midPt.X, refPt.Y, 0)) / 2
            DrawLineEntity(blk, origin, New Vector() {(arrowCenter - New Vector(1, -1, 0)), (arrowCenter - New Vector(1, 1, 0))}, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New Vector() {(arrowCenter - New Vector(1, -1, 0)), (arrowCenter + New Vector(1, 0, 0))}, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New Vector() {(arrowCenter - New Vector(1, 1, 0)), (arrowCenter + New Vector(1, 0, 0))}, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' Orange (colour 40) circle of radius 2.5 whose centre is 5 units right of the top
            ' bar's left end, just below the bar.
            DrawCircleEntity(blk, origin, New Vector(5 - (width / 2), -4, 0), 2.5, layer, lineType, New AciColor(40), LineWeight.ByLayer)
            ' The attribute definition is fetched by name from the document's block library, again
            ' through late-bound member names from UiStrings.
            Dim attr As AttributeStructure = CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.BlockLibraryName(), CallType.Get), UiStrings.GetAttributeName(), CallType.Get, UiStrings.AttributeTag())
            AddAttributeText(blk, origin, New Vector(0, 0, 0), attr, layer, textStyle, lineType)
            ' Origin is set, then the block is drawn and its bounding box refreshed, all before it
            ' is handed to the block table.
            blk.Origin = origin
            blk.Draw()
            blk.bboxupdate()
            ' Registration uses the name set on the block, which equals blockName.
            CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.BlockTableName(), CallType.Get), UiStrings.AddBlockName(), CallType.Method, blk, blk.Name)
        End If
    End Sub

    ''' <summary>
    ''' Same existence check, origin override and upper geometry as DrawTerminalBlock. The
    ''' differences: the stem stops at -30 and turns right to the bar's end, only the y = -13 tick
    ''' group is drawn, the dashed link rises only to the lower contact's level, and a smaller arrow
    ''' is drawn higher.
    ''' </summary>
    Private Sub DrawTerminalBlockAlt(ByVal blockName As String, ByVal origin As Vector, ByVal width As Double, ByVal layer As Layers, ByVal lineType As CizgiTipi, ByVal dashedType As CizgiTipi, ByVal textStyle As TextStylesInfo)

        If CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.BlockTableName(), CallType.Get), UiStrings.BlockExistsName(), CallType.Get, blockName) = False Then
            CableTools.GetCellDimensions(HucreType.Unsur_Mk)
            Dim blk As New Block
            blk.Name = blockName
            blk.Fixscale = False
            blk.FixsHeight = 80911
            origin = New Vector(-width / 2, 0, 0)
            Dim pts() As Vector = New Vector() {New Vector(-width / 2, 0, 0), New Vector(width / 2, 0, 0)}
            DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(5), LineWeight.LineWeight080)
            pts = New Vector() {New Vector(0, 0, 0), New Vector(0, -5, 0)}
            DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            pts = New Vector() {New Vector(-1, -5, 0), New Vector(1, -5, 0)}
            DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Dim upperContact() As Vector = New Vector() {New Vector(-2.2, -7.4, 0), New Vector(0, -12.0, 0)}
            DrawLineEntity(blk, origin, upperContact, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            pts = New Vector() {New Vector(0, -12, 0), New Vector(0, -14.2, 0)}
            DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Dim lowerContact() As Vector = New Vector() {New Vector(-2.2, -14.4, 0), New Vector(0, -19.0, 0)}
            DrawLineEntity(blk, origin, lowerContact, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            pts = New Vector() {New Vector(-0.5, -13.7, 0), New Vector(0.5, -14.7, 0)}
            DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            pts = New Vector() {New Vector(0.5, -13.7, 0), New Vector(-0.5, -14.7, 0)}
            DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            Dim midPt As Vector = (lowerContact(0) + lowerContact(1)) / 2
            Dim refPt As New Vector(upperContact(1).X, midPt.Y, 0)
            pts = New Vector() {midPt, New Vector(4.5, refPt.Y, 0)}
            DrawLineEntity(blk, origin, pts, layer, dashedType, New AciColor(256), LineWeight.ByLayer)
            Dim arrowPts() As Vector = New Vector() {New Vector(3.2, -28, 0), New Vector(5.7, -27, 0)}
            midPt = (arrowPts(0) + arrowPts(1)) / 2
            refPt = (upperContact(0) + upperContact(1)) / 2
            pts = New Vector() {refPt, New Vector(midPt.X, refPt.Y, 0)}
            DrawLineEntity(blk, origin, pts, layer, dashedType, New AciColor(256), LineWeight.ByLayer)
            ' The vertical dashed line descends from the upper contact's level (-9.7) to -16.7127
            ' at x = 4.45, close to the y = -16.7 of the first dashed line.
            pts = New Vector() {New Vector(midPt.X, refPt.Y, 0), New Vector(midPt.X, -16.7127, 0)}
            DrawLineEntity(blk, origin, pts, layer, dashedType, New AciColor(256), LineWeight.ByLayer)
            pts = New Vector() {New Vector(0, -19.0, 0), New Vector(0, -30.0, 0)}
            DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' From (0, -30) the line runs right to (width/2, -30), so it ends under the right end
            ' of the top bar.
            pts = New Vector() {New Vector(0, -30.0, 0), New Vector(width / 2, -30.0, 0)}
            DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawTickMarks(blk, origin, 7, -13, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawLeaderArrow(blk, origin, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawCircleEntity(blk, origin, New Vector(0, -21, 0), 1.35, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawCircleEntity(blk, origin, New Vector(0, -24, 0), 1.35, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            ' Centre (4.45, -18.6) shifted up by 3 gives (4.45, -15.6). The triangle's half-size
            ' is 0.7 instead of 1, with corners (3.75, -14.9), (3.75, -16.3) and (5.15, -15.6).
            Dim arrowCenter As Vector = (midPt + New Vector(midPt.X, refPt.Y, 0)) / 2 + New Vector(0, 3, 0)
            DrawLineEntity(blk, origin, New Vector() {(arrowCenter - New Vector(0.7, -0.7, 0)), (arrowCenter - New Vector(0.7, 0.7, 0))}, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New Vector() {(arrowCenter - New Vector(0.7, -0.7, 0)), (arrowCenter + New Vector(0.7, 0, 0))}, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New Vector() {(arrowCenter - New Vector(0.7, 0.7, 0)), (arrowCenter + New Vector(0.7, 0, 0))}, layer, lineType, New AciColor(256), LineWeight.ByLayer)
            DrawCircleEntity(blk, origin, New Vector(5 - (width / 2), -4, 0), 2.5, layer, lineType, New AciColor(40), LineWeight.ByLayer)
            Dim attr As AttributeStructure = CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.BlockLibraryName(), CallType.Get), UiStrings.GetAttributeName(), CallType.Get, UiStrings.AttributeTag())
            AddAttributeText(blk, origin, New Vector(0, 0, 0), attr, layer, textStyle, lineType)
            blk.Origin = origin
            blk.Draw()
            blk.bboxupdate()
            CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.BlockTableName(), CallType.Get), UiStrings.AddBlockName(), CallType.Method, blk, blk.Name)
        End If

    End Sub

    ''' <summary>
    ''' Draws a tick group whose tallest bar stands at (x, y). Three more bars step 0.4 to the right
    ''' with half-lengths 1.3, 0.9, 0.5 and 0.1. A lead, broken by a slanted stroke, runs left back
    ''' to the stem.
    ''' </summary>
    Private Sub DrawTickMarks(ByVal blk As Block, ByVal origin As Vector, ByVal x As Double, ByVal y As Double, ByVal layer As Layers, ByVal lineType As CizgiTipi, ByVal color As AciColor, ByVal weight As LineWeight)
        Dim pts() As Vector = New Vector() {New Vector(x, y - 1.3, 0), New Vector(x, y + 1.3, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(x + 0.4, y - 0.9, 0), New Vector(x + 0.4, y + 0.9, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(x + 0.8, y - 0.5, 0), New Vector(x + 0.8, y + 0.5, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        ' Fourth and shortest bar, at x + 1.2.
        pts = New Vector() {New Vector(x + 1.2000000000000002, y - 0.1, 0), New Vector(x + 1.2000000000000002, y + 0.1, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(x, y, 0), New Vector(x - 1.7, y, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        ' The slanted stroke leaves the lead at x - 1.7 and drops 1.1 over 1.8 units, opening a
        ' 0.2 gap before the lead resumes at x - 3.7.
        pts = New Vector() {New Vector(x - 1.7, y, 0), New Vector(x - 1.7 - 1.8, y - 1.1, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        ' This segment always ends at x = 0, so the lead reaches the stem whatever x is given;
        ' with x = 7 it spans 3.3 to 0.
        pts = New Vector() {New Vector(x - 1.7 - 2, y, 0), New Vector(0, y, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(x - 1.7 - 2, y - 0.5, 0), New Vector(x - 1.7 - 2, y + 0.5, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
    End Sub

    ''' <summary>
    ''' Mirror of DrawTickMarks about the vertical through x: the bars step left and the lead runs
    ''' right.
    ''' </summary>
    Private Sub DrawMirroredTickMarks(ByVal blk As Block, ByVal origin As Vector, ByVal x As Double, ByVal y As Double, ByVal layer As Layers, ByVal lineType As CizgiTipi, ByVal color As AciColor, ByVal weight As LineWeight)
        Dim pts() As Vector = New Vector() {New Vector(x, y - 1.3, 0), New Vector(x, y + 1.3, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(x - 0.4, y - 0.9, 0), New Vector(x - 0.4, y + 0.9, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(x - 0.8, y - 0.5, 0), New Vector(x - 0.8, y + 0.5, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(x - 1.2000000000000002, y - 0.1, 0), New Vector(x - 1.2000000000000002, y + 0.1, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(x, y, 0), New Vector(x + 1.7, y, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(x + 1.7, y, 0), New Vector(x + 1.7 + 1.8, y - 1.1, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        ' Unlike the unmirrored version, this final lead segment has a fixed length of 0.8 from x
        ' + 3.7 instead of running to x = 0.
        pts = New Vector() {New Vector(x + 1.7 + 2, y, 0), New Vector(x + 1.7 + 2 + 0.8, y, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(x + 1.7 + 2, y - 0.5, 0), New Vector(x + 1.7 + 2, y + 0.5, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
    End Sub

    ''' <summary>
    ''' Draws a fixed figure at y = -27 to the left of the stem, independent of width. Going
    ''' leftward it places a short lead, a pair of 2-unit bars, a circle of radius 1 centred at
    ''' (-3.5, -27) with an X through it, another lead, and four bars shrinking like a tick group.
    ''' </summary>
    Private Sub DrawLeaderArrow(ByVal blk As Block, ByVal origin As Vector, ByVal layer As Layers, ByVal lineType As CizgiTipi, ByVal color As AciColor, Optional ByVal weight As LineWeight = LineWeight.ByLayer)
        Dim pts() As Vector = New Vector() {New Vector(-1, -27, 0), New Vector(0, -27, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(-1, -28, 0), New Vector(-1, -26, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(-1.5, -28, 0), New Vector(-1.5, -26, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(-1.5, -27, 0), New Vector(-2.5, -27, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        Dim center As New Vector(-3.5, -27, 0)
        DrawCircleEntity(blk, origin, center, 1, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        ' Normalising (1, 1) and (-1, 1) gives unit directions, so each diagonal runs from one
        ' point on the circle through the centre to the opposite point.
        Dim dir As Vector = (New Vector(1, 1, 0)).norm()
        pts = New Vector() {(center + (dir * -1)), (center + dir)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        dir = (New Vector(-1, 1, 0)).norm()
        pts = New Vector() {(center + (dir * -1)), (center + dir)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(-4.5, -27, 0), New Vector(-5.5, -27, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        ' Bars at x = -5.5, -5.9, -6.3 and -6.7, with half-lengths 1.3, 0.9, 0.5 and 0.1, the same
        ' spacing as DrawTickMarks.
        pts = New Vector() {New Vector(-5.5, -28.3, 0), New Vector(-5.5, -25.7, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(-5.9, -27.9, 0), New Vector(-5.9, -26.1, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(-6.300000000000001, -27.5, 0), New Vector(-6.300000000000001, -26.5, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
        pts = New Vector() {New Vector(-6.699999999999999, -27.1, 0), New Vector(-6.699999999999999, -26.9, 0)}
        DrawLineEntity(blk, origin, pts, layer, lineType, New AciColor(256), LineWeight.ByLayer)
    End Sub

    ''' <summary>
    ''' Adds an open polyline through pts to the block, placed against origin like the circles.
    ''' </summary>
    Private Sub DrawLineEntity(ByVal blk As Block, ByVal origin As Vector, ByVal pts() As Vector, ByVal layer As Layers, ByVal lineType As CizgiTipi, ByVal color As AciColor, Optional ByVal weight As LineWeight = LineWeight.ByLayer)
        ' One vertex per point, in the given order. An empty pts gives a zero-length array and the
        ' loop does not run.
        Dim vertices(pts.Length - 1) As PolylineVertex
        For i As Integer = 0 To pts.Length - 1
            vertices(i).Location = pts(i)
        Next
        Dim pline As New PolyLineObj(3, 0, vertices, False, layer, color, False, lineType, weight)
        ' Bounding box and regeneration are refreshed on the entity before it is added, the same
        ' sequence DrawCircleEntity uses.
        pline.BBoxupdate()
        pline.regen()
        blk.AddEntity(pline, origin)
        pline = Nothing
    End Sub

    ''' <summary>
    ''' Adds an unfilled circle of the given centre and radius to the block, against origin. Line
    ''' weight, bounding box and regeneration are updated before the circle is added.
    ''' </summary>
    Private Sub DrawCircleEntity(ByVal blk As Block, ByVal origin As Vector, ByVal center As Vector, ByVal radius As Double, ByVal layer As Layers, ByVal lineType As CizgiTipi, ByVal color As AciColor, Optional ByVal weight As LineWeight = LineWeight.ByLayer)
        Dim circ As New Circle(0, 0, center, radius, layer, color, lineType, weight)
        circ._Filled = False
        circ.LineWeightUpdate()
        circ.BBoxupdate()
        circ.regen()
        blk.AddEntity(circ, origin)
        circ = Nothing
    End Sub

    ''' <summary>
    ''' Reorders its arguments into DrawText's order, with fontName going into DrawText's prompt
    ''' slot.
    ''' </summary>
    Private Sub DrawTextLabel(ByVal position As Vector, ByVal rotation As Double, ByVal height As Double, ByVal layer As Layers, ByVal textStyle As TextStylesInfo, ByVal lineType As CizgiTipi, ByVal color As AciColor, ByVal weight As LineWeight, ByVal text As String, ByVal fontName As String, ByVal tag As String)
        DrawText(text, fontName, tag, textStyle, position, height, rotation)
    End Sub

    ''' <summary>
    ''' Defines the document attribute named tag, which the block builders fetch by that name. An
    ''' existing definition is kept.
    ''' </summary>
    Private Sub DrawText(ByVal text As String, ByVal prompt As String, ByVal tag As String, ByVal textStyle As TextStylesInfo, ByVal position As Vector, ByVal height As Double, ByVal rotation As Double)
        ' A tag already present keeps its first definition; text, prompt, style, position, height
        ' and rotation from later calls are ignored.
        If DocumentHost.ActiveDoc1.Attributes.Contains(tag) Then Exit Sub
        Dim attr As New AttributeStructure With {.Name = tag, .DefaultValue = text, .Promt = prompt, .TextStyle = textStyle, .InsertPt = position, .TextHeight = height, .TextRotation = rotation}
        DocumentHost.ActiveDoc1.Attributes.AddRow(attr, attr.Lock)
    End Sub

    ''' <summary>
    ''' Adds one text entity to the block and binds it to the attribute. The text is built at zero
    ''' position with height 2 and a label from UiStrings. It is then retagged with attr's name and
    ''' takes its position and height from attr.
    ''' </summary>
    Private Sub AddAttributeText(ByVal blk As Block, ByVal origin As Vector, ByVal offset As Vector, ByVal attr As AttributeStructure, ByVal layer As Layers, ByVal textStyle As TextStylesInfo, ByVal lineType As CizgiTipi)
        Dim label As String = UiStrings.AttributeText()
        Dim txt As New TextObj(New Vector(0, 0, 0), 0, 0, layer, New AciColor(256), lineType, LineWeight.ByLayer, textStyle, 2.0F, label, New Vector(0, 0, 0), False)
        txt.BBoxupdate()
        ' The text is first tagged with the UiStrings tag and regenerated, then retagged with
        ' attr.Name below. The name kept is attr's, which equals the UiStrings tag when attr was
        ' fetched by that tag.
        txt.AttributeName = UiStrings.AttributeTag()
        txt.BBoxupdate()
        txt.regen()
        txt.AttributeName = attr.Name
        ' The final position is attr's insertion point plus offset; the builders pass a zero
        ' offset, so the text sits at the insertion point.
        txt.Origin = (attr.InsertPt + offset)
        txt.FontSize = CSng(attr.TextHeight)
        ' Width is scaled to 0.6 while height and depth stay at 1.
        txt.Scale = New Vector(0.6, 1.0, 1.0)

        blk.AddEntity(txt, origin)
        ' attr and txt are ByVal and local, so clearing them affects neither the caller's
        ' reference nor the entity already added to the block.
        attr = Nothing
        txt = Nothing
    End Sub

#End Region


End Module
End Namespace
