' Builds named symbol blocks on the active document. Each method draws one fixed shape (a pair of
' circles, a divided frame, a vertical leader or a triangle) plus two or one attribute texts, and
' does so only when a lookup by the block name returns False. Every method runs the same sequence:
' the late-bound name check, a new Block with fixed settings, and geometry laid out about (0,0,0)
' through DrawCircleEntity, DrawLineEntity and AddAttributeText. It then calls Draw and
' bboxupdate, and makes a late-bound call that passes the finished block and its name to the
' document. All sizes are literal drawing units written into the coordinates.
Imports ObjLib
Imports Localization
Namespace App.Symbols
Partial Module SymbolDrawer

 ''' <summary>
 ''' Draws a circle of radius 1.8 at the block origin with a second circle of radius 2.5 centred at
 ''' (-5,0), plus two attribute texts. The outer circle spans x from -7.5 to -2.5, leaving a 0.7 gap
 ''' to the inner circle's left edge at -1.8.
 ''' </summary>
 Private Sub CreateCircleSymbol(ByVal blockName As String, origin As ObjLib.Vector, ByVal scale As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal altLineType As ObjLib.CizgiTipi, ByVal textStyle As ObjLib.TextStylesInfo)
        ' Member names for both late-bound steps come from UiStrings. The block is built only when
        ' the lookup indexed by blockName yields False; otherwise the method does nothing, so a
        ' repeated call with the same name leaves the existing block unchanged.
        If CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.FA(), CallType.Get), UiStrings.Di(), CallType.Get, blockName) = False Then


            Dim blk As ObjLib.Block = New ObjLib.Block
            blk.Name = blockName
            blk.Fixscale = False
            ' The three frame and circle symbols set 80925 here, while the leader and triangle
            ' methods below set 80919.
            blk.FixsHeight = 80925

            ' The incoming origin is replaced, so geometry is always built about (0,0,0) whatever
            ' the caller passes. Because the parameter is passed by value, the caller's own
            ' variable is not rebound.
            origin = New ObjLib.Vector(0, 0, 0)
            Dim readAttr As ObjLib.AttributeStructure
            ' Colour 256 is used for the main outline, and 40 for the side circle and for the
            ' triangle edges further down.
            Call DrawCircleEntity(blk, origin, New ObjLib.Vector(0, 0, 0), 1.8, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            Call DrawCircleEntity(blk, origin, New ObjLib.Vector(-5, 0, 0), 2.5, layer, lineType, New ObjLib.AciColor(40), ObjLib.LineWeight.ByLayer)
            ' The attribute definition is fetched through two late-bound steps on the active
            ' document, using the key from UiStrings.bkE. CType raises an exception if the
            ' returned object cannot be converted to AttributeStructure.
            readAttr = CType(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.GX(), CallType.Get), UiStrings.DK(), CallType.Get, UiStrings.bkE()), ObjLib.AttributeStructure)
            ' The y offset 2 * 1.925 = 3.85 puts this text above the top of the inner circle at y
            ' = 1.8.
            Call AddAttributeText(blk, origin, New ObjLib.Vector(0, 2 * 1.925, 0), readAttr, layer, textStyle, lineType)
            Dim writeAttr As ObjLib.AttributeStructure
            writeAttr = CType(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.GX(), CallType.Get), UiStrings.DK(), CallType.Get, UiStrings.bkF()), ObjLib.AttributeStructure)
            Call AddAttributeText(blk, origin, New ObjLib.Vector(-0.5, -0.8, 0), writeAttr, layer, textStyle, lineType)

            ' Draw and bboxupdate run only after every entity and attribute has been added. The
            ' document receives the block afterwards.
            blk.Origin = origin
            blk.Draw()
            blk.bboxupdate()
            ' A late-bound method on the same document member used for the name check receives the
            ' block together with blk.Name, so the name being checked and the name being stored
            ' stay the same.
            CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.FA(), CallType.Get), UiStrings.bs(), CallType.Method, blk, blk.Name)
        End If

    End Sub
 ''' <summary>
 ''' The outline is a 3 by 5 rectangle from (-1.5,-2) to (1.5,3), with a crossbar at y = 2 that cuts
 ''' off a 1-unit strip at the top. A circle of radius 2.5 at (-5,0) sits beside it; that circle
 ''' spans x -7.5 to -2.5, one unit clear of the frame's left edge.
 ''' </summary>
 Private Sub CreateFramedSymbolWithAttributes(ByVal blockName As String, origin As ObjLib.Vector, ByVal scale As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal altLineType As ObjLib.CizgiTipi, ByVal textStyle As ObjLib.TextStylesInfo)
        If CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.FA(), CallType.Get), UiStrings.Di(), CallType.Get, blockName) = False Then


            Dim blk As ObjLib.Block = New ObjLib.Block
            blk.Name = blockName
            blk.Fixscale = False
            blk.FixsHeight = 80925

            origin = New ObjLib.Vector(0, 0, 0)
            ' Each DrawLineEntity call takes a two-point array, so the rectangle is four separate
            ' segments walked bottom, right, top and left rather than one closed polyline.
            Dim lgn() As Vector = {New Vector(-1.5, -2, 0), New Vector(1.5, -2, 0)}
            DrawLineEntity(blk, origin, lgn, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            lgn = New Vector() {New Vector(1.5, -2, 0), New Vector(1.5, 3, 0)}
            DrawLineEntity(blk, origin, lgn, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            lgn = New Vector() {New Vector(1.5, 3, 0), New Vector(-1.5, 3, 0)}
            DrawLineEntity(blk, origin, lgn, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            lgn = New Vector() {New Vector(-1.5, 3, 0), New Vector(-1.5, -2, 0)}
            DrawLineEntity(blk, origin, lgn, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            ' This crossbar joins the two vertical sides one unit below the top edge.
            lgn = New Vector() {New Vector(-1.5, 2, 0), New Vector(1.5, 2, 0)}
            DrawLineEntity(blk, origin, lgn, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            Call DrawCircleEntity(blk, origin, New ObjLib.Vector(-5, 0, 0), 2.5, layer, lineType, New ObjLib.AciColor(40), ObjLib.LineWeight.ByLayer)
            Dim readAttr As ObjLib.AttributeStructure
            readAttr = CType(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.GX(), CallType.Get), UiStrings.DK(), CallType.Get, UiStrings.bkE()), ObjLib.AttributeStructure)
            ' At y = 3.85 the first attribute sits 0.85 above the frame's top edge at y = 3.
            Call AddAttributeText(blk, origin, New ObjLib.Vector(0, 2 * 1.925, 0), readAttr, layer, textStyle, lineType)
            Dim writeAttr As ObjLib.AttributeStructure
            writeAttr = CType(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.GX(), CallType.Get), UiStrings.DK(), CallType.Get, UiStrings.bkF()), ObjLib.AttributeStructure)
            ' The second attribute starts at x = -1.1, inside the frame's left edge at -1.5 and
            ' just below the centre. The circle symbol places the same attribute at -0.5 instead.
            Call AddAttributeText(blk, origin, New ObjLib.Vector(-1.1, -0.8, 0), writeAttr, layer, textStyle, lineType)

            blk.Origin = origin
            blk.Draw()
            blk.bboxupdate()
            CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.FA(), CallType.Get), UiStrings.bs(), CallType.Method, blk, blk.Name)
        End If

    End Sub


 ''' <summary>
 ''' The lines, circle, attribute keys, offsets and settings here match
 ''' CreateFramedSymbolWithAttributes line for line. A change to one frame layout is not carried
 ''' over to the other.
 ''' </summary>
 Private Sub CreateFramedSymbol(ByVal blockName As String, origin As ObjLib.Vector, ByVal scale As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal altLineType As ObjLib.CizgiTipi, ByVal textStyle As ObjLib.TextStylesInfo)
        If CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.FA(), CallType.Get), UiStrings.Di(), CallType.Get, blockName) = False Then


            Dim blk As ObjLib.Block = New ObjLib.Block
            blk.Name = blockName
            blk.Fixscale = False
            blk.FixsHeight = 80925

            origin = New ObjLib.Vector(0, 0, 0)
            Dim lgn() As Vector = {New Vector(-1.5, -2, 0), New Vector(1.5, -2, 0)}
            DrawLineEntity(blk, origin, lgn, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            lgn = New Vector() {New Vector(1.5, -2, 0), New Vector(1.5, 3, 0)}
            DrawLineEntity(blk, origin, lgn, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            lgn = New Vector() {New Vector(1.5, 3, 0), New Vector(-1.5, 3, 0)}
            DrawLineEntity(blk, origin, lgn, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            lgn = New Vector() {New Vector(-1.5, 3, 0), New Vector(-1.5, -2, 0)}
            DrawLineEntity(blk, origin, lgn, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            lgn = New Vector() {New Vector(-1.5, 2, 0), New Vector(1.5, 2, 0)}
            DrawLineEntity(blk, origin, lgn, layer, lineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            Call DrawCircleEntity(blk, origin, New ObjLib.Vector(-5, 0, 0), 2.5, layer, lineType, New ObjLib.AciColor(40), ObjLib.LineWeight.ByLayer)
            Dim readAttr As ObjLib.AttributeStructure
            readAttr = CType(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.GX(), CallType.Get), UiStrings.DK(), CallType.Get, UiStrings.bkE()), ObjLib.AttributeStructure)
            Call AddAttributeText(blk, origin, New ObjLib.Vector(0, 2 * 1.925, 0), readAttr, layer, textStyle, lineType)
            Dim writeAttr As ObjLib.AttributeStructure
            writeAttr = CType(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.GX(), CallType.Get), UiStrings.DK(), CallType.Get, UiStrings.bkF()), ObjLib.AttributeStructure)
            Call AddAttributeText(blk, origin, New ObjLib.Vector(-1.1, -0.8, 0), writeAttr, layer, textStyle, lineType)

            blk.Origin = origin
            blk.Draw()
            blk.bboxupdate()
            CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.FA(), CallType.Get), UiStrings.bs(), CallType.Method, blk, blk.Name)
        End If

    End Sub


 ''' <summary>
 ''' Draws a single vertical line with two attribute texts on either side of it, using the attribute
 ''' keys bkG and bkg rather than bkE and bkF.
 ''' </summary>
 Private Sub CreateVerticalLeaderBlock(ByVal blockName As String, origin As ObjLib.Vector, ByVal scale As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal altLineType As ObjLib.CizgiTipi, ByVal textStyle As ObjLib.TextStylesInfo)
        If CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.FA(), CallType.Get), UiStrings.Di(), CallType.Get, blockName) = False Then
            CableTools.GetCellDimensions(ObjLib.HucreType.HavaMeydaniAcikAlanSapaGirisi)

            Dim blk As ObjLib.Block = New ObjLib.Block
            blk.Name = blockName
            blk.Fixscale = False
            blk.FixsHeight = 80919

            origin = New ObjLib.Vector(0, 0, 0)
            ' The line runs from y = -2 down to y = -20, 18 units long, leaving a 2-unit gap below
            ' the origin. It is the only geometry in this file drawn with altLineType.
            Dim lgn() As Vector = {New Vector(0, -2, 0), New Vector(0, -20, 0)}
            DrawLineEntity(blk, origin, lgn, layer, altLineType, New ObjLib.AciColor(256), ObjLib.LineWeight.ByLayer)
            Dim readAttr As ObjLib.AttributeStructure
            readAttr = CType(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.GX(), CallType.Get), UiStrings.DK(), CallType.Get, UiStrings.bkG()), ObjLib.AttributeStructure)
            ' At (-1,-15) this text lies just left of the line. The second text at (1.7,-13.3)
            ' lies to its right and 1.7 units higher.
            Call AddAttributeText(blk, origin, New ObjLib.Vector(-1, -15, 0), readAttr, layer, textStyle, lineType)
            Dim writeAttr As ObjLib.AttributeStructure
            writeAttr = CType(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.GX(), CallType.Get), UiStrings.DK(), CallType.Get, UiStrings.bkg()), ObjLib.AttributeStructure)
            Call AddAttributeText(blk, origin, New ObjLib.Vector(1.7, -13.3, 0), writeAttr, layer, textStyle, lineType)

            blk.Origin = origin
            blk.Draw()
            blk.bboxupdate()
            CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.FA(), CallType.Get), UiStrings.bs(), CallType.Method, blk, blk.Name)
        End If

    End Sub
 ''' <summary>
 ''' The triangle has its base from (-1,0) to (1,0) and its apex at (0,-2), pointing downward from
 ''' the origin. A circle of radius 2.5 at (5,-4) spans x 2.5 to 7.5 and y -6.5 to -1.5, below and
 ''' to the right. The single attribute at (10,0) lies beyond the circle's right edge.
 ''' </summary>
 Private Sub CreateTriangleMarker(ByVal blockName As String, origin As ObjLib.Vector, ByVal scale As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal altLineType As ObjLib.CizgiTipi, ByVal textStyle As ObjLib.TextStylesInfo)
        If CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.FA(), CallType.Get), UiStrings.Di(), CallType.Get, blockName) = False Then
            CableTools.GetCellDimensions(ObjLib.HucreType.HavaMeydaniAcikAlanSapaGirisi)

            Dim blk As ObjLib.Block = New ObjLib.Block
            blk.Name = blockName
            blk.Fixscale = False
            blk.FixsHeight = 80919

            origin = New ObjLib.Vector(0, 0, 0)
            Call DrawCircleEntity(blk, origin, New ObjLib.Vector(5, -4, 0), 2.5, layer, lineType, New ObjLib.AciColor(40), ObjLib.LineWeight.ByLayer)
            Dim readAttr As ObjLib.AttributeStructure
            readAttr = CType(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.GX(), CallType.Get), UiStrings.DK(), CallType.Get, UiStrings.bkE()), ObjLib.AttributeStructure)
            Call AddAttributeText(blk, origin, New ObjLib.Vector(10, 0, 0), readAttr, layer, textStyle, lineType)
            Dim ly As New Vector(0, 0, 0)

            ' The three edges are drawn as separate segments in colour 40, closing back at (-1,0).
            DrawLineEntity(blk, origin, New Vector() {New Vector(-1, 0, 0), New Vector(1, 0, 0)}, layer, lineType, New ObjLib.AciColor(40), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New Vector() {New Vector(1, 0, 0), New Vector(0, -2, 0)}, layer, lineType, New ObjLib.AciColor(40), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New Vector() {New Vector(0, -2, 0), New Vector(-1, 0, 0)}, layer, lineType, New ObjLib.AciColor(40), ObjLib.LineWeight.ByLayer)

            blk.Origin = origin
            blk.Draw()
            blk.bboxupdate()
            CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.FA(), CallType.Get), UiStrings.bs(), CallType.Method, blk, blk.Name)
        End If

    End Sub

 ''' <summary>
 ''' Mirrors CreateTriangleMarker vertically: the base runs from (-1,-2) to (1,-2) and the apex sits
 ''' at the origin, so the shape points upward. The circle and attribute positions are the same as
 ''' in that method.
 ''' </summary>
 Private Sub CreateInvertedTriangleMarker(ByVal blockName As String, origin As ObjLib.Vector, ByVal scale As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal altLineType As ObjLib.CizgiTipi, ByVal textStyle As ObjLib.TextStylesInfo)
        If CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.FA(), CallType.Get), UiStrings.Di(), CallType.Get, blockName) = False Then
            CableTools.GetCellDimensions(ObjLib.HucreType.HavaMeydaniAcikAlanSapaGirisi)

            Dim blk As ObjLib.Block = New ObjLib.Block
            blk.Name = blockName
            blk.Fixscale = False
            blk.FixsHeight = 80919

            origin = New ObjLib.Vector(0, 0, 0)
            Call DrawCircleEntity(blk, origin, New ObjLib.Vector(5, -4, 0), 2.5, layer, lineType, New ObjLib.AciColor(40), ObjLib.LineWeight.ByLayer)
            Dim readAttr As ObjLib.AttributeStructure
            readAttr = CType(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.GX(), CallType.Get), UiStrings.DK(), CallType.Get, UiStrings.bkE()), ObjLib.AttributeStructure)
            Call AddAttributeText(blk, origin, New ObjLib.Vector(10, 0, 0), readAttr, layer, textStyle, lineType)
            Dim ly As New Vector(0, 0, 0)

            ' The two slanted edges both end at (0,0), so the apex falls on the block's insertion
            ' point.
            DrawLineEntity(blk, origin, New Vector() {New Vector(-1, -2, 0), New Vector(1, -2, 0)}, layer, lineType, New ObjLib.AciColor(40), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New Vector() {New Vector(1, -2, 0), New Vector(0, 0, 0)}, layer, lineType, New ObjLib.AciColor(40), ObjLib.LineWeight.ByLayer)
            DrawLineEntity(blk, origin, New Vector() {New Vector(-1, -2, 0), New Vector(0, 0, 0)}, layer, lineType, New ObjLib.AciColor(40), ObjLib.LineWeight.ByLayer)

            blk.Origin = origin
            blk.Draw()
            blk.bboxupdate()
            CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.FA(), CallType.Get), UiStrings.bs(), CallType.Method, blk, blk.Name)
        End If

    End Sub

End Module
End Namespace
