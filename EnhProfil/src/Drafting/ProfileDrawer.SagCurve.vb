' Draws, for one pole and the pole before it in a profile, either an underground crossing outline
' with a label or a parabolic sag curve between the two pole tops, plus a low-point notch and a
' ground-clearance curve. Pole positions are read in drawing units and divided by the vertical and
' horizontal scales from the main settings. The curve is computed in those real units, and each
' vertex is multiplied back by the scales before it goes into a polyline. Every polyline is built
' from a shared vertex list that is cleared after each one, then regenerated and given an updated
' bounding box. The vertex offset and lowest sampled height are written back onto the current
' pole.
Imports ObjLib
Imports ProjectText

Namespace Drafting
Partial Module ProfileDrawer
    ''' <summary>
    ''' Expects poleIndex to be at least 1, since the pole at poleIndex - 1 is read as the left end
    ''' of the span; settings and poles are reached through late-bound CallByName property reads
    ''' whose names come from TextResources.
    ''' </summary>
    Private Sub DrawParabolicSheet(ByVal profile As Object, ByVal poleIndex%, ByVal spanLayer As Layers, ByVal lowPointLayer As Layers, ByVal crossingLayer As Layers, ByVal clearanceLayer As Layers, _
               ByVal lineColor As AciColor, ByVal lineType As CizgiTipi)
        Dim scaleY As Object = CallByName(CallByName(AppSession.ActiveMainform1, TextResources.MainSettingsName(), CallType.Get), TextResources.VerticalScaleName(), CallType.Get)
        Dim scaleX As Object = CallByName(CallByName(AppSession.ActiveMainform1, TextResources.MainSettingsName(), CallType.Get), TextResources.HorizontalScaleName(), CallType.Get)
        Dim prevPole As Direk = CallByName(profile, TextResources.PoleName(), CallType.Get, poleIndex - 1)
        Dim templateLength As Double = prevPole.SablonBoyu
        ' Only the previous pole's template length is reduced by these optional lengths; the
        ' current pole below uses SablonBoyu unreduced, so the two span ends are measured
        ' differently.
        If prevPole.Seksiyoner Then templateLength -= prevPole.SeksiyonerBoyu
        If prevPole.BransmanTravers Then templateLength -= prevPole.ayirimMesafe
        ' Top height in real units: the pole's base Y divided by the scale, plus the template
        ' length, which is already in real units.
        Dim prevTopY As Double = prevPole.StartPt.Y / scaleY + templateLength
        Dim prevX As Double = prevPole.StartPt.X / scaleX
        With CType(CallByName(profile, TextResources.PoleName(), CallType.Get, poleIndex), Direk)
            templateLength = .SablonBoyu
            Dim topY As Double = .StartPt.Y / scaleY + templateLength
            Dim poleX As Double = .StartPt.X / scaleX
            Dim vertices As New List(Of ObjLib.PolylineVertex)
            Dim vertex As New ObjLib.PolylineVertex
            ' For an underground crossing no sag curve is computed; the pole's detail points are
            ' drawn as an outline and the method returns before DirekSolAgirlikX and
            ' DirekSolAgirlikY are updated.
            If .YeraltiGecisi Then
                ' Skips the first two and last two detail points; with fewer than five points the
                ' loop body never runs and the outline gets no vertices.
                For idx As Integer = 2 To .ENHsablonDetayNokta.Count - 3
                    Dim pt As ObjLib.Vector = .ENHsablonDetayNokta(idx)
                    pt.X = pt.X * scaleX
                    pt.Y = pt.Y * scaleY
                    vertex = New ObjLib.PolylineVertex
                    vertex.Location = pt
                    vertices.Add(vertex)
                Next
                Dim crossingLine As New PolyLineObj(0, AppSession.GetGlID, vertices.ToArray, False, crossingLayer, lineColor, False, lineType, LineWeight.Default_Width)
                crossingLine.regen()
                crossingLine.BBoxupdate()
                vertices.Clear()
                Dim labelStyle As Object = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.TextStylesName(), CallType.Get), TextResources.TextStyleItemName(), CallType.Get, TextResources.DefaultTextStyleKey())
                ' The label sits midway between the two poles in drawing X (StartPt.X is not
                ' divided by scaleX here) and at a fixed height of 10 real units times scaleY.
                DrawScaledLabel(TextResources.CrossingLabelText(), (.StartPt.X + prevPole.StartPt.X) / 2, 10 * scaleY, 1, 0, 1, crossingLayer, _
               lineColor, lineType, _
               labelStyle)

                Exit Sub
            End If
            ' Span geometry in real units from the previous pole's top: spanX is the horizontal
            ' run, spanY the rise to the current pole's top, negative when that top is lower.
            Dim startY As Double = prevTopY
            Dim endY As Double = topY
            Dim spanX# = poleX - prevX
            Dim spanY# = endY - startY
            Dim sagOffset# = (.SablonEgrisi.a_ort ^ 2 / (8 * .SablonEgrisi.maximum_egri_katsayisi))
            ' Xeksen is the horizontal distance from the previous pole to the parabola's vertex.
            ' Example: spanX = 100, spanY = 10, sagOffset = 250 gives 50 - 10 * 250 / 100 = 25, a
            ' vertex 25 units into the span; with spanY = 40 it is 50 - 100 = -50, behind the
            ' previous pole.
            Dim Xeksen# = spanX / 2 - spanY * sagOffset / spanX ' offset on x axis - x eksenindeki offset değeri
            ' A zero span skips all drawing, so neither DirekSolAgirlik value is written.
            If spanX Then
                ' Heights follow y(u) = curveFactor * u^2 + baseY, where u is horizontal distance
                ' from the vertex and u + Xeksen is distance from the previous pole.
                Dim curveFactor! = .SablonEgrisi.MaxParabol * 1000
                Dim baseOffset# = curveFactor * Xeksen * Xeksen
                ' baseY is the vertex height, chosen so y(-Xeksen), the previous pole, equals
                ' startY. Example: curveFactor = 0.002, Xeksen = 25, startY = 30 gives baseY = 30
                ' - 1.25 = 28.75.
                Dim baseY# = startY - baseOffset
                ' offsetX restores the previous pole's drawing X, so every vertex X is (u +
                ' Xeksen) * scaleX + offsetX.
                Dim offsetX# = prevX * scaleX
                .DirekSolAgirlikX = Xeksen
                ' lowestY starts at a sentinel far above any drawn height and keeps the minimum of
                ' every sampled curve height; the 0.6 notch points are never included.
                Dim lowestY# = 10 ^ 12, min1# = 0 ' lowest height - en düşük yükseklik
                ' Vertex lies at or before the previous pole. The low-point mark is a separate polyline
                ' on lowPointLayer, and the span curve follows.
                If Xeksen <= 0 And Xeksen < spanX Then
                    Dim leftPos#
                    ' Steps u by one unit; a Double For loop stops at the last value not past the
                    ' end, so u = 0 itself is never sampled by the loop.
                    For leftPos = Xeksen To -1
                        min1 = curveFactor * leftPos * leftPos + baseY
                        If min1 < lowestY Then lowestY = min1
                        vertex = New ObjLib.PolylineVertex
                        vertex.Location = New ObjLib.Vector((leftPos + Xeksen) * scaleX + offsetX, (min1) * scaleY, 0)
                        vertices.Add(vertex)
                    Next
                    ' The notch point sits at the vertex X but uses the curve height one unit from
                    ' the vertex, lowered by 0.6 real units.
                    min1 = curveFactor * -1 * -1 + baseY
                    If min1 < lowestY Then lowestY = min1
                    vertex = New ObjLib.PolylineVertex
                    vertex.Location = New ObjLib.Vector((0 + Xeksen) * scaleX + offsetX, (min1 - 0.6) * scaleY, 0)
                    vertices.Add(vertex)
                    vertex = New ObjLib.PolylineVertex
                    vertex.Location = New ObjLib.Vector((1 + Xeksen) * scaleX + offsetX, (min1) * scaleY, 0)
                    vertices.Add(vertex)
                    Dim rightPos#
                    For rightPos = 1 To -Xeksen
                        min1 = curveFactor * rightPos * rightPos + baseY
                        If min1 < lowestY Then lowestY = min1
                        vertex = New ObjLib.PolylineVertex
                        vertex.Location = New ObjLib.Vector((rightPos + Xeksen) * scaleX + offsetX, (min1) * scaleY, 0)
                        vertices.Add(vertex)
                    Next
                    ' Because the vertex lies outside the span, the mark is its own polyline on
                    ' lowPointLayer, separate from the span curve.
                    Dim lowPointLine As New PolyLineObj(0, AppSession.GetGlID, vertices.ToArray, False, lowPointLayer, lineColor, False, lineType, LineWeight.Default_Width)
                    lowPointLine.regen()
                    lowPointLine.BBoxupdate()
                    vertices.Clear()
                    Dim spanPos As Double
                    ' Samples from the previous pole (u = -Xeksen) to the current pole (u = spanX
                    ' - Xeksen).
                    For spanPos = -Xeksen To spanX - Xeksen
                        min1 = curveFactor * spanPos * spanPos + baseY
                        If min1 < lowestY Then lowestY = min1
                        vertex = New ObjLib.PolylineVertex
                        vertex.Location = New ObjLib.Vector((spanPos + Xeksen) * scaleX + offsetX, (min1) * scaleY, 0)
                        vertices.Add(vertex)
                    Next
                    ' The end point is added explicitly because the unit-step loop stops short of
                    ' a fractional end. Example: start -25, end 75.4: the loop's last u is 75 and
                    ' this adds 75.4; an integral end is repeated.
                    Dim endPos As Double = spanX - Xeksen
                    min1 = curveFactor * endPos * endPos + baseY
                    If min1 < lowestY Then lowestY = min1
                    vertex = New ObjLib.PolylineVertex
                    vertex.Location = New ObjLib.Vector((endPos + Xeksen) * scaleX + offsetX, (min1) * scaleY, 0)
                    vertices.Add(vertex)
                    Dim spanLine As New PolyLineObj(0, AppSession.GetGlID, vertices.ToArray, False, spanLayer, lineColor, False, lineType, LineWeight.Default_Width)
                    spanLine.regen()
                    spanLine.BBoxupdate()
                    vertices.Clear()
                End If
                ' Vertex inside the span: one polyline on spanLayer carries the whole curve with
                ' the notch embedded at the vertex, and no separate low-point mark is drawn.
                If Xeksen > 0 And Xeksen < spanX Then
                    Dim leftPos As Double
                    For leftPos = -Xeksen To -1
                        min1 = curveFactor * leftPos * leftPos + baseY
                        If min1 < lowestY Then lowestY = min1
                        vertex = New ObjLib.PolylineVertex
                        vertex.Location = New ObjLib.Vector((leftPos + Xeksen) * scaleX + offsetX, (min1) * scaleY, 0)
                        vertices.Add(vertex)
                    Next
                    ' The left loop reaches u = -1 only when Xeksen is a whole number, so this
                    ' point is added explicitly; the notch that follows reuses its height minus
                    ' 0.6.
                    min1 = curveFactor * -1 * -1 + baseY
                    If min1 < lowestY Then lowestY = min1
                    vertex = New ObjLib.PolylineVertex
                    vertex.Location = New ObjLib.Vector((-1 + Xeksen) * scaleX + offsetX, (min1) * scaleY, 0)
                    vertices.Add(vertex)
                    vertex = New ObjLib.PolylineVertex
                    vertex.Location = New ObjLib.Vector((0 + Xeksen) * scaleX + offsetX, (min1 - 0.6) * scaleY, 0)
                    vertices.Add(vertex)
                    Dim rightPos As Double
                    For rightPos = 1 To spanX - Xeksen
                        min1 = curveFactor * rightPos * rightPos + baseY
                        If min1 < lowestY Then lowestY = min1
                        vertex = New ObjLib.PolylineVertex
                        vertex.Location = New ObjLib.Vector((rightPos + Xeksen) * scaleX + offsetX, (min1) * scaleY, 0)
                        vertices.Add(vertex)
                    Next
                    ' This step and the next both add the same end point at the current pole.
                    min1 = curveFactor * (spanX - Xeksen) ^ 2 + baseY
                    If min1 < lowestY Then lowestY = min1
                    vertex = New ObjLib.PolylineVertex
                    vertex.Location = New ObjLib.Vector(((spanX - Xeksen) + Xeksen) * scaleX + offsetX, (min1) * scaleY, 0)
                    vertices.Add(vertex)
                    Dim endPos As Double = spanX - Xeksen
                    min1 = curveFactor * endPos * endPos + baseY
                    If min1 < lowestY Then lowestY = min1
                    vertex = New ObjLib.PolylineVertex
                    vertex.Location = New ObjLib.Vector((endPos + Xeksen) * scaleX + offsetX, (min1) * scaleY, 0)
                    vertices.Add(vertex)
                    Dim spanLine As New PolyLineObj(0, AppSession.GetGlID, vertices.ToArray, False, spanLayer, lineColor, False, lineType, LineWeight.Default_Width)
                    spanLine.regen()
                    spanLine.BBoxupdate()
                    vertices.Clear()
                End If
                ' Vertex lies at or past the current pole. The mark runs from the current pole's
                ' position out to the vertex.
                If Xeksen >= spanX Then
                    Dim leftPos As Double
                    ' Here u runs from the current pole (spanX - Xeksen) toward the vertex, so the
                    ' mark lies beyond the current pole, away from the previous one.
                    For leftPos = spanX - Xeksen To -1
                        min1 = curveFactor * leftPos * leftPos + baseY
                        If min1 < lowestY Then lowestY = min1
                        vertex = New ObjLib.PolylineVertex
                        vertex.Location = New ObjLib.Vector((leftPos + Xeksen) * scaleX + offsetX, (min1) * scaleY, 0)
                        vertices.Add(vertex)
                    Next
                    min1 = curveFactor * -1 * -1 + baseY
                    If min1 < lowestY Then lowestY = min1
                    vertex = New ObjLib.PolylineVertex
                    vertex.Location = New ObjLib.Vector((0 + Xeksen) * scaleX + offsetX, (min1 - 0.6) * scaleY, 0)
                    vertices.Add(vertex)
                    vertex = New ObjLib.PolylineVertex
                    vertex.Location = New ObjLib.Vector((1 + Xeksen) * scaleX + offsetX, (min1) * scaleY, 0)
                    vertices.Add(vertex)
                    ' As in the first branch, the mark goes on lowPointLayer and the span curve is
                    ' drawn separately from pole to pole.
                    Dim lowPointLine As New PolyLineObj(0, AppSession.GetGlID, vertices.ToArray, False, lowPointLayer, lineColor, False, lineType, LineWeight.Default_Width)
                    lowPointLine.regen()
                    lowPointLine.BBoxupdate()
                    vertices.Clear()
                    Dim spanPos As Double
                    For spanPos = -Xeksen To spanX - Xeksen
                        min1 = curveFactor * spanPos * spanPos + baseY
                        If min1 < lowestY Then lowestY = min1
                        vertex = New ObjLib.PolylineVertex
                        vertex.Location = New ObjLib.Vector((spanPos + Xeksen) * scaleX + offsetX, (min1) * scaleY, 0)
                        vertices.Add(vertex)
                    Next
                    Dim endPos As Double = spanX - Xeksen
                    min1 = curveFactor * endPos * endPos + baseY
                    If min1 < lowestY Then lowestY = min1
                    vertex = New ObjLib.PolylineVertex
                    vertex.Location = New ObjLib.Vector((endPos + Xeksen) * scaleX + offsetX, (min1) * scaleY, 0)
                    vertices.Add(vertex)
                    Dim spanLine As New PolyLineObj(0, AppSession.GetGlID, vertices.ToArray, False, spanLayer, lineColor, False, lineType, LineWeight.Default_Width)
                    spanLine.regen()
                    spanLine.BBoxupdate()
                    vertices.Clear()
                End If
                ' Exactly one branch above runs for any nonzero span, so lowestY holds a real
                ' curve height here.
                .DirekSolAgirlikY = lowestY
                ' Ground clearance is subtracted from every curve height, giving a copy of the
                ' span curve shifted straight down by that amount.
                Dim groundClearance As Double = CallByName(CallByName(AppSession.ActiveMainform1, TextResources.GroundSettingsName(), CallType.Get), TextResources.GroundClearanceName(), CallType.Get)
                Dim clearancePos As Double
                ' Same sampling as the span curve, previous pole to current pole with the end
                ' point appended after the loop, but with no notch and no lowestY tracking.
                For clearancePos = -Xeksen To spanX - Xeksen
                    min1 = .SablonEgrisi.MaxParabol * 1000 * clearancePos ^ 2 + baseY - groundClearance
                    vertex = New ObjLib.PolylineVertex
                    vertex.Location = New ObjLib.Vector((clearancePos + Xeksen) * scaleX + offsetX, (min1) * scaleY, 0)
                    vertices.Add(vertex)
                Next
                Dim clearanceEnd As Double = spanX - Xeksen
                min1 = .SablonEgrisi.MaxParabol * 1000 * clearanceEnd ^ 2 + baseY - groundClearance
                vertex = New ObjLib.PolylineVertex
                vertex.Location = New ObjLib.Vector((clearanceEnd + Xeksen) * scaleX + offsetX, (min1) * scaleY, 0)
                vertices.Add(vertex)
                ' The clearance curve goes on clearanceLayer with the same color, line type and
                ' default width as the other polylines.
                Dim yuzeyserisi As New PolyLineObj(0, AppSession.GetGlID, vertices.ToArray, False, clearanceLayer, lineColor, False, lineType, LineWeight.Default_Width)
                yuzeyserisi.regen()
                yuzeyserisi.BBoxupdate()
                vertices.Clear()
            End If
        End With

    End Sub

End Module
End Namespace
