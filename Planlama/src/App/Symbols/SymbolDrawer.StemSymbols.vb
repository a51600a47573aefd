' Builds three related stem symbols as named blocks in the active document, each drawn from fixed
' local coordinates scaled horizontally only by the width argument. Each routine first checks the
' document's block table for the name and does nothing if that name is already defined, so the
' first call for a name fixes its geometry for later calls. Otherwise it creates a block, draws a
' top bar spanning the width, a vertical stem with its attachments, a common fixture near y = -27
' and a colour-40 circle, then adds a prototype attribute. Only then does it set the block origin,
' call Draw and bboxupdate, and register the block under its name.
Imports ObjLib

Namespace App.Symbols
Partial Module SymbolDrawer
    ''' <summary>
    ''' Tall variant: a short stem with a crossbar and a radius-1 circle, a slanted segment, a long
    ''' stem down to y = -30 that turns right to x = width/2, and a dashed connector with an
    ''' arrowhead linking the slanted segment to the fixture.
    ''' </summary>
    Private Sub DrawTallSymbol2(ByVal blockName As String, ByVal origin As ObjLib.Vector, ByVal width As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal dashLineType As ObjLib.CizgiTipi, ByVal textStyle As TextStylesInfo)

        ' When the name already exists, no argument is used, so a different width, layer or style
        ' passed for an existing name has no effect.
        If DocumentHost.ActiveDoc1.Blocks.blokvarmi(blockName) = False Then
            CableTools.GetCellDimensions(80912)
            Dim ByblkCuKod As New ObjLib.Block
            ByblkCuKod.Name = blockName
            ByblkCuKod.Fixscale = False
            ' Medium and short pass the same value to GetCellDimensions but set different
            ' FixsHeight values, while the tall variant uses one value for both; keep each pair as
            ' written when editing.
            ByblkCuKod.FixsHeight = 80912
            ' The incoming origin is ByVal and is always replaced here, so the caller's value is
            ' ignored; the new origin is the left end of the top bar. With width 20 it is (-10, 0,
            ' 0).
            origin = New ObjLib.Vector(-width / 2, 0, 0)
            ' The top bar runs from -width/2 to +width/2 about local x = 0, so the stem at x = 0
            ' sits at its centre. It is the only entity drawn with colour 5 and the extra argument
            ' 80; every other entity uses colour 256.
            Dim noktalar() As ObjLib.Vector = {New ObjLib.Vector(-width / 2, 0, 0), New ObjLib.Vector(width / 2, 0, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(5), 80)


            ' The stem drops 5 units from the bar to a 2-unit crossbar centred on it at y = -5.
            noktalar = {New ObjLib.Vector(0, 0, 0), New ObjLib.Vector(0, -5, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(-1, -5, 0), New ObjLib.Vector(1, -5, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            ' A radius-1 circle centred at (0, -6) spans y = -5 to -7, so its top touches the
            ' crossbar.
            Dim RWNokta As New ObjLib.Vector(0, -6, 0)
            DrawCircleEntity(ByblkCuKod, origin, RWNokta, 1, layer, lineType, New ObjLib.AciColor(256))


            ' The slanted segment starts just below the circle and ends on the stem axis at (0,
            ' -12). Its midpoint is used later as one end of the dashed connector.
            Dim YCnokta() As ObjLib.Vector = {New ObjLib.Vector(-2.2, -7.4, 0), New ObjLib.Vector(0, -12, 0)}
            DrawLineEntity(ByblkCuKod, origin, YCnokta, layer, lineType, New ObjLib.AciColor(256))

            ' In this variant the stem stops at y = -30 and then turns right to the bar's right
            ' end at x = width/2. The medium variant instead continues straight to y = -35.
            noktalar = {New ObjLib.Vector(0, -12, 0), New ObjLib.Vector(0, -30, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))

            noktalar = {New ObjLib.Vector(0, -30, 0), New ObjLib.Vector(width / 2, -30, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))

            DrawLeaderArrow(ByblkCuKod, origin, layer, lineType, New ObjLib.AciColor(256))

            ' The fixture sits on a 3-unit arm at y = -27 with an end tick 1 unit tall at x = 3.
            ' It is drawn the same in all three variants, so changes here should be copied to the
            ' others.
            noktalar = {New ObjLib.Vector(0, -27, 0), New ObjLib.Vector(3, -27, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(3, -27.5, 0), New ObjLib.Vector(3, -26.5, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))


            ' The slanted piece from (3.2, -25.3) to (5.7, -27) is kept in an array because its
            ' midpoint anchors the dashed connector.
            Dim Qnokta() As ObjLib.Vector = {New ObjLib.Vector(3.2, -25.3, 0), New ObjLib.Vector(5.7, -27, 0)}
            DrawLineEntity(ByblkCuKod, origin, Qnokta, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(5.7, -27, 0), New ObjLib.Vector(7, -27, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            ' The four vertical ticks at x = 7, 7.4, 7.8 and 8.2 have half-heights 1.3, 0.9, 0.5
            ' and 0.1, so they taper to the right, each centred on y = -27.
            noktalar = {New ObjLib.Vector(7, -28.3, 0), New ObjLib.Vector(7, -25.7, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(7.4, -27.9, 0), New ObjLib.Vector(7.4, -26.1, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(7.8, -27.5, 0), New ObjLib.Vector(7.8, -26.5, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(8.2, -27.1, 0), New ObjLib.Vector(8.2, -26.9, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))

            ' Worked midpoints: qOrta = ((3.2+5.7)/2, (-25.3-27)/2) = (4.45, -26.15); ycOrta =
            ' ((-2.2+0)/2, (-7.4-12)/2) = (-1.1, -9.7).
            Dim qOrta As ObjLib.Vector = (Qnokta(0) + Qnokta(1)) / 2
            Dim ycOrta As ObjLib.Vector = (YCnokta(0) + YCnokta(1)) / 2
            ' The connector is an L through the corner (4.45, -9.7). One dashed leg rises from
            ' qOrta to the corner, and the other runs across from ycOrta to the same corner.
            noktalar = {qOrta, New ObjLib.Vector(qOrta.X, ycOrta.Y, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, dashLineType, New ObjLib.AciColor(256))
            noktalar = {ycOrta, New ObjLib.Vector(qOrta.X, ycOrta.Y, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, dashLineType, New ObjLib.AciColor(256))

            ' okOrta is halfway up the vertical leg: (4.45, (-26.15 + -9.7)/2) = (4.45, -17.925).
            Dim okOrta As ObjLib.Vector = (qOrta + New ObjLib.Vector(qOrta.X, ycOrta.Y, 0)) / 2

            ' Three lines form a closed triangle: a back edge at x = 3.45 from y = -16.925 to
            ' -18.925, and two sides meeting at the tip (5.45, -17.925). It therefore points in +X
            ' while centred on the vertical dashed leg.
            DrawLineEntity(ByblkCuKod, origin, {(okOrta - New ObjLib.Vector(1, -1, 0)), (okOrta - New ObjLib.Vector(1, 1, 0))}, layer, lineType, New ObjLib.AciColor(256))
            DrawLineEntity(ByblkCuKod, origin, {okOrta - New ObjLib.Vector(1, -1, 0), okOrta + New ObjLib.Vector(1, 0, 0)}, layer, lineType, New ObjLib.AciColor(256))
            DrawLineEntity(ByblkCuKod, origin, {okOrta - New ObjLib.Vector(1, 1, 0), okOrta + New ObjLib.Vector(1, 0, 0)}, layer, lineType, New ObjLib.AciColor(256))

            ' The circle centre x is 5 - width/2, which ties it to the left end of the top bar.
            ' With width 20 it sits at (-5, -4).
            DrawCircleEntity(ByblkCuKod, origin, New ObjLib.Vector(5 - width / 2, -4, 0), 2.5, layer, lineType, New ObjLib.AciColor(40))

            Dim attr8 As AttributeStructure
            ' The same prototype attribute is placed at local (0, 0, 0) in all three variants.
            attr8 = DocumentHost.ActiveDoc1.Attributes.GetPrototypeAttributes(Yol.nbaglanti)

            AddAttributeText(ByblkCuKod, origin, New ObjLib.Vector(0, 0, 0), attr8, layer, textStyle, lineType)

            ' The origin is assigned only after every entity is added. Draw, bboxupdate and
            ' registration follow in that order, so the block is stored with bounds taken from its
            ' finished contents.
            ByblkCuKod.Origin = origin
            ByblkCuKod.Draw()
            ByblkCuKod.bboxupdate()
            DocumentHost.ActiveDoc1.Blocks.blocktanimla(ByblkCuKod, ByblkCuKod.Name)
        End If
    End Sub


    ''' <summary>
    ''' Medium variant: the same as the tall one except that no circle is drawn below the crossbar,
    ''' and the stem continues straight to y = -35 without turning right.
    ''' </summary>
    Private Sub DrawMediumSymbol(ByVal blockName As String, ByVal origin As ObjLib.Vector, ByVal width As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal dashLineType As ObjLib.CizgiTipi, ByVal textStyle As TextStylesInfo)

        If DocumentHost.ActiveDoc1.Blocks.blokvarmi(blockName) = False Then
            CableTools.GetCellDimensions(80901)
            Dim ByblkCuKod As New ObjLib.Block
            ByblkCuKod.Name = blockName
            ByblkCuKod.Fixscale = False
            ByblkCuKod.FixsHeight = 80906
            origin = New ObjLib.Vector(-width / 2, 0, 0)
            Dim noktalar() As ObjLib.Vector = {New ObjLib.Vector(-width / 2, 0, 0), New ObjLib.Vector(width / 2, 0, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(5), 80)

            noktalar = {New ObjLib.Vector(0, 0, 0), New ObjLib.Vector(0, -5, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(-1, -5, 0), New ObjLib.Vector(1, -5, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            Dim RWNokta As New ObjLib.Vector(0, -6, 0)

            Dim YCnokta() As ObjLib.Vector = {New ObjLib.Vector(-2.2, -7.4, 0), New ObjLib.Vector(0, -12, 0)}
            DrawLineEntity(ByblkCuKod, origin, YCnokta, layer, lineType, New ObjLib.AciColor(256))
            ' This one segment replaces the tall variant's stem and right turn, so the block's
            ' lowest point is y = -35.
            noktalar = {New ObjLib.Vector(0, -12, 0), New ObjLib.Vector(0, -35, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))

            DrawLeaderArrow(ByblkCuKod, origin, layer, lineType, New ObjLib.AciColor(256))

            noktalar = {New ObjLib.Vector(0, -27, 0), New ObjLib.Vector(3, -27, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(3, -27.5, 0), New ObjLib.Vector(3, -26.5, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))

            Dim Qnokta() As ObjLib.Vector = {New ObjLib.Vector(3.2, -25.3, 0), New ObjLib.Vector(5.7, -27, 0)}
            DrawLineEntity(ByblkCuKod, origin, Qnokta, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(5.7, -27, 0), New ObjLib.Vector(7, -27, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(7, -28.3, 0), New ObjLib.Vector(7, -25.7, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(7.4, -27.9, 0), New ObjLib.Vector(7.4, -26.1, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(7.8, -27.5, 0), New ObjLib.Vector(7.8, -26.5, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(8.2, -27.1, 0), New ObjLib.Vector(8.2, -26.9, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))

            Dim qOrta As ObjLib.Vector = (Qnokta(0) + Qnokta(1)) / 2
            Dim ycOrta As ObjLib.Vector = (YCnokta(0) + YCnokta(1)) / 2
            noktalar = {qOrta, New ObjLib.Vector(qOrta.X, ycOrta.Y, 0)}
            ' The dashed connector and its arrowhead repeat the tall variant's geometry exactly,
            ' because the slanted segment and fixture coordinates are the same.
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, dashLineType, New ObjLib.AciColor(256))
            noktalar = {ycOrta, New ObjLib.Vector(qOrta.X, ycOrta.Y, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, dashLineType, New ObjLib.AciColor(256))

            Dim okOrta As ObjLib.Vector = (qOrta + New ObjLib.Vector(qOrta.X, ycOrta.Y, 0)) / 2

            DrawLineEntity(ByblkCuKod, origin, {(okOrta - New ObjLib.Vector(1, -1, 0)), (okOrta - New ObjLib.Vector(1, 1, 0))}, layer, lineType, New ObjLib.AciColor(256))
            DrawLineEntity(ByblkCuKod, origin, {okOrta - New ObjLib.Vector(1, -1, 0), okOrta + New ObjLib.Vector(1, 0, 0)}, layer, lineType, New ObjLib.AciColor(256))
            DrawLineEntity(ByblkCuKod, origin, {okOrta - New ObjLib.Vector(1, 1, 0), okOrta + New ObjLib.Vector(1, 0, 0)}, layer, lineType, New ObjLib.AciColor(256))

            DrawCircleEntity(ByblkCuKod, origin, New ObjLib.Vector(5 - width / 2, -4, 0), 2.5, layer, lineType, New ObjLib.AciColor(40))

            Dim attr8 As AttributeStructure
            attr8 = DocumentHost.ActiveDoc1.Attributes.GetPrototypeAttributes(Yol.nbaglanti)
            AddAttributeText(ByblkCuKod, origin, New ObjLib.Vector(0, 0, 0), attr8, layer, textStyle, lineType)
            ByblkCuKod.Origin = origin
            ByblkCuKod.Draw()
            ByblkCuKod.bboxupdate()
            DocumentHost.ActiveDoc1.Blocks.blocktanimla(ByblkCuKod, ByblkCuKod.Name)
        End If
    End Sub

    ''' <summary>
    ''' Short variant: a single stem from the bar to y = -35 with the fixture, the circle and the
    ''' attribute. It has no crossbar, slanted segment, dashed connector or arrowhead.
    ''' </summary>
    Private Sub DrawShortSymbol(ByVal blockName As String, ByVal origin As ObjLib.Vector, ByVal width As Double, ByVal layer As ObjLib.Layers, ByVal lineType As ObjLib.CizgiTipi, ByVal dashLineType As ObjLib.CizgiTipi, ByVal textStyle As TextStylesInfo)

        If DocumentHost.ActiveDoc1.Blocks.blokvarmi(blockName) = False Then
            CableTools.GetCellDimensions(80901)
            Dim ByblkCuKod As New ObjLib.Block
            ByblkCuKod.Name = blockName
            ByblkCuKod.Fixscale = False
            ByblkCuKod.FixsHeight = 80907
            origin = New ObjLib.Vector(-width / 2, 0, 0)

            Dim noktalar() As ObjLib.Vector = {New ObjLib.Vector(-width / 2, 0, 0), New ObjLib.Vector(width / 2, 0, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(5), 80)

            ' Without the slanted segment there is no ycOrta, so this variant computes no
            ' midpoints.
            noktalar = {New ObjLib.Vector(0, 0, 0), New ObjLib.Vector(0, -35, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))

            DrawLeaderArrow(ByblkCuKod, origin, layer, lineType, New ObjLib.AciColor(256))

            noktalar = {New ObjLib.Vector(0, -27, 0), New ObjLib.Vector(3, -27, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(3, -27.5, 0), New ObjLib.Vector(3, -26.5, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))

            Dim Qnokta() As ObjLib.Vector = {New ObjLib.Vector(3.2, -25.3, 0), New ObjLib.Vector(5.7, -27, 0)}
            DrawLineEntity(ByblkCuKod, origin, Qnokta, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(5.7, -27, 0), New ObjLib.Vector(7, -27, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(7, -28.3, 0), New ObjLib.Vector(7, -25.7, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(7.4, -27.9, 0), New ObjLib.Vector(7.4, -26.1, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(7.8, -27.5, 0), New ObjLib.Vector(7.8, -26.5, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))
            noktalar = {New ObjLib.Vector(8.2, -27.1, 0), New ObjLib.Vector(8.2, -26.9, 0)}
            DrawLineEntity(ByblkCuKod, origin, noktalar, layer, lineType, New ObjLib.AciColor(256))

            ' The circle keeps the same width-dependent offset as the other variants, so all three
            ' line up when placed at equal widths.
            DrawCircleEntity(ByblkCuKod, origin, New ObjLib.Vector(5 - width / 2, -4, 0), 2.5, layer, lineType, New ObjLib.AciColor(40))
            Dim attr8 As AttributeStructure
            attr8 = DocumentHost.ActiveDoc1.Attributes.GetPrototypeAttributes(Yol.nbaglanti)
            AddAttributeText(ByblkCuKod, origin, New ObjLib.Vector(0, 0, 0), attr8, layer, textStyle, lineType)

            ' Finishes the same way as the other two variants; registering by the block's own Name
            ' matches the name tested at the start.
            ByblkCuKod.Origin = origin
            ByblkCuKod.Draw()
            ByblkCuKod.bboxupdate()
            DocumentHost.ActiveDoc1.Blocks.blocktanimla(ByblkCuKod, ByblkCuKod.Name)
        End If
    End Sub

End Module
End Namespace
