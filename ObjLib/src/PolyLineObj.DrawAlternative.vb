' Draws a polyline entity in its alternate OpenGL form, choosing the output by TypeAlt. Channel
' and drilling types draw a stroke with end ticks. The summary-table type gathers block inserts
' inside this entity's bounding box, totals their material rows per category and draws them as a
' ruled table. Both of these exit early. All other entities get fill and border drawing, then
' type-specific overlays: bounding-box markers, a dimension arrow with a label, segment angles,
' polygon area, attribute text or a dimension-type caption, with the text labels drawn only when
' ID is nonzero.
Imports System.Math
Imports Tao.OpenGl

Partial Public Class PolyLineObj
    Inherits Entity
    ' Empty text: no material, no label.
    Private Const msg22 As String = ""

    ''' <summary>
    ''' Uses immediate-mode glBegin/glEnd calls throughout, so it must run while a GL context is
    ''' current, inside a frame being drawn.
    ''' </summary>
    Public Overrides Sub drawalt()
        Dim i, j, k As Integer

        ' The vertex cache is built lazily, because the channel branch below reads vertexler
        ' directly.
        If vertexler Is Nothing Then
            regenVertex()
        End If

        If TypeAlt <> 0 Then
            If TypeAlt = EntityType.planlama_kanal_toprak OrElse TypeAlt = EntityType.planlama_kanal_tuvanen OrElse TypeAlt = EntityType.planlama_yatay_delgi OrElse TypeAlt = EntityType.planlama_yon_yatay_delgi Then
                ' A selected channel is drawn wholly by kanal_ciz with its type code. The plain
                ' stroke and end ticks below are only for the unselected state.
                If Selected Then
                    kanal_ciz(TypeAlt)
                    Exit Sub
                End If

                Gl.glBegin(Gl.GL_LINE_STRIP)
                ' The stroke starts at index 1, so the first cached vertex is not part of it, and
                ' at least three cached vertices are needed for any segment to appear.
                For i = 1 To vertexler.Count - 1
                    Gl.glVertex3f(vertexler(i).Location.X, vertexler(i).Location.Y, 0)
                Next
                Gl.glEnd()

                If Points.Count > 1 Then
                    ' End ticks come from the control points, not the cached vertices: the first
                    ' and last segment directions are normalised and combined with the +Z vector
                    ' through crossProduct to get each tick direction.
                    Dim dirStart As Vector = (Points(1).Location - Points(0).Location).norm()
                    Dim dirEnd As Vector = (Points(Points.Count - 1).Location - Points(Points.Count - 2).Location).norm()
                    Dim perpStart As Vector = dirStart.crossProduct(dirStart, New Vector(0, 0, 1))
                    Dim perpEnd As Vector = dirStart.crossProduct(dirEnd, New Vector(0, 0, 1))
                    Dim startPt As Vector = Points(0).Location
                    Dim endPt As Vector = Points(Points.Count - 1).Location

                    ' Each tick runs from -2 to +2 along its perpendicular, centred on the end
                    ' point; e.g. start (10,0) with perpendicular (0,1) gives a tick from (10,-2)
                    ' to (10,2).
                    Gl.glBegin(Gl.GL_LINES)
                    Gl.glVertex2f(startPt.X + perpStart.X * -2, startPt.Y + perpStart.Y * -2)
                    Gl.glVertex2f(startPt.X + perpStart.X * 2, startPt.Y + perpStart.Y * 2)
                    Gl.glVertex2f(endPt.X + perpEnd.X * -2, endPt.Y + perpEnd.Y * -2)
                    Gl.glVertex2f(endPt.X + perpEnd.X * 2, endPt.Y + perpEnd.Y * 2)
                    Gl.glEnd()
                End If
                ' Returning here skips the fill, border and label code below for these channel
                ' types.
                Exit Sub

            ElseIf TypeAlt = EntityType.Salt_icmal_tablosu Then

                ' The frame is a fixed 190 by 280 rectangle whose lower-left corner is the first
                ' control point. The table below is laid out relative to the same corner.
                Dim xm As Double = Points(0).Location.X
                Dim ym As Double = Points(0).Location.Y
                Gl.glBegin(Gl.GL_LINE_LOOP)
                Gl.glVertex2f(xm, ym)
                Gl.glVertex2f(xm + 190, ym)
                Gl.glVertex2f(xm + 190, ym + 280)
                Gl.glVertex2f(xm, ym + 280)

                Gl.glEnd()

                Dim txtArr As New List(Of String)
                Dim blocklarList As New List(Of TextObj)

                ' Scans each visible, unfrozen layer of the active document. Entities are held as
                ' GCHandle pointers, so each is turned back into its Entity before the type check.
                For Each lay As Layers In ActiveDoc1.Document.Layers.ysGetLayersm
                    If lay.IsVisible And Not lay.isFrozen Then
                        For Each enth1 As IntPtr In lay.CollectionEntities
                            Dim hndl As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(enth1)
                            Dim bk1 As Entity = DirectCast(hndl.Target, Entity)
                            Select Case bk1.Type
                                Case EntityType.BlockInsert
                                    Dim cc As BlockInsert = DirectCast(bk1, BlockInsert)
                                    ' An insert counts only if it lies wholly inside this entity's
                                    ' bounding box, its block's FixsHeight exceeds 80900, and it
                                    ' has the attribute keyed by msg("dl0006"). That attribute's
                                    ' default value is what GetPrimerMalz receives.
                                    If Not BOundingBox.Contains(cc.BOundingBox) Then Continue For
                                    If cc.blok1.FixsHeight <= 80900 Then Continue For
                                    If cc.Attributes Is Nothing Then Continue For
                                    If Not cc.Attributes.ContainsKey(msg("dl0006")) Then Continue For

                                    Dim pozvalxy As String = cc.Attributes(msg("dl0006")).DefaultValue
                                    ' The category comes from the insert's layer name, tested in
                                    ' order so the first matching fragment wins. A layer matching
                                    ' none of them keeps MalzemeMontaj.
                                    Dim lyrtmp As HesaplaTipi = HesaplaTipi.MalzemeMontaj
                                    If cc._Layer.Name.Contains(msg("bm0045")) Then
                                        lyrtmp = HesaplaTipi.MalzemeMontaj
                                    ElseIf cc._Layer.Name.Contains(msg("dl0007")) Then
                                        lyrtmp = HesaplaTipi.Mevcut
                                    ElseIf cc._Layer.Name.Contains(msg("dl0008")) Then
                                        lyrtmp = HesaplaTipi.Mevcut
                                    ElseIf cc._Layer.Name.Contains(msg("dl0009")) Then
                                        lyrtmp = HesaplaTipi.Mevcut
                                    ElseIf cc._Layer.Name.Contains(msg("dl0010")) Then
                                        lyrtmp = HesaplaTipi.Ilerde
                                    ElseIf cc._Layer.Name.Contains(msg("dl0011")) Then
                                        lyrtmp = HesaplaTipi.Ilerde
                                    End If

                                    Dim existmalz As String = GetPrimerMalz(pozvalxy)

                                    ' GetPrimerMalz returning empty text means there is no
                                    ' material row, so the insert is skipped.
                                    If existmalz = msg22 Then Continue For

                                    ' The category is appended as one more field. Later code
                                    ' splits rows on tabs and reads the category as field 4 and
                                    ' the quantity as field 3, so the material text supplies
                                    ' fields 0 to 3 with msg("dl0012") between it and the
                                    ' category.
                                    txtArr.Add(existmalz & msg("dl0012") & lyrtmp)

                            End Select
                        Next
                    End If
                Next
                ' First pass collects distinct keys made of the material code (field 0) and the
                ' category (field 4), so the same material in two categories yields two table
                ' rows, in first-seen order.
                Dim NewtxtArr As New List(Of String)
                For i = 0 To txtArr.Count - 1
                    Dim rowText As String = txtArr(i)
                    Dim sarr = rowText.Split(vbTab)


                    If NewtxtArr.Contains(sarr(0) & msg("dl0013") & sarr(4)) = False Then
                        NewtxtArr.Add(sarr(0) & msg("dl0013") & sarr(4))

                    End If
                Next

                Dim toplamListList As New List(Of String)
                ' Second pass totals each key over all rows, counting a blank or non-numeric
                ' quantity as 1; e.g. two rows for one key with quantities "2" and "" total 3. The
                ' last matching row supplies the displayed fields, and the total is appended as
                ' field 5. Work grows with keys times rows.
                For Each strr As String In NewtxtArr
                    Dim toplam As Integer = 0
                    Dim fval As String = msg22
                    For j = 0 To txtArr.Count - 1
                        Dim rowText As String = txtArr(j)
                        Dim sarr = rowText.Split(vbTab)
                        Dim stmpSplittedAdedi As Integer = Val(sarr(3))
                        If stmpSplittedAdedi = 0 Then stmpSplittedAdedi = 1
                        If strr = sarr(0) & msg("dl0013") & sarr(4) Then
                            toplam += stmpSplittedAdedi
                            fval = txtArr(j)
                        End If

                    Next
                    toplamListList.Add(fval & msg("dl0012") & toplam)
                Next


                NewtxtArr = Nothing
                ' From here txtArr holds the aggregated rows, one per key.
                txtArr = toplamListList
                toplamListList = Nothing

                ' The table is inset 10 from the frame corner and raised by 5 per row plus 10, and
                ' rows grow downward 5 units each from ym. So the last row line always sits 10
                ' above the frame base: with 3 rows and corner y0, ym = y0+25 and the last line is
                ' at y0+10. The header top at ym+20 stays within the 280 height for up to 50 rows.
                xm += 10
                ym += (txtArr.Count * 5) + 10
                ' Two full-width rules bound the title band (ym+10 to ym+20) above the
                ' column-heading band (ym to ym+10).
                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex2f(xm, ym + 10)
                Gl.glVertex2f(xm + 171, ym + 10)
                Gl.glVertex2f(xm, ym + 20)
                Gl.glVertex2f(xm + 171, ym + 20)
                Gl.glEnd()
                ' The title goes in the top band. The column headings sit 3 above ym, between the
                ' vertical rules drawn at the end (x offsets 0, 7, 74, 140, 150, 160, 171).
                drawText1(msg("dl0014"), 2, 0, (New Vector(xm + 65, ym + 13, 0)))
                drawText1(msg("ke0001"), 2, 0, (New Vector(xm + 2, ym + 3, 0)))
                drawText1(msg("pm0001"), 2, 0, (New Vector(xm + 35, ym + 3, 0)))
                drawText1(msg("dl0015"), 2, 0, (New Vector(xm + 94, ym + 3, 0)))
                drawText1(msg("dl0016"), 1.5, 0, (New Vector(xm + 142, ym + 3, 0)))
                drawText1(msg("bm0005"), 1.5, 0, (New Vector(xm + 151, ym + 3, 0)))
                drawText1(msg("dl0017"), 1.5, 0, (New Vector(xm + 161, ym + 3, 0)))
                ' Row i occupies the band from ym-(i+1)*5 up to ym-i*5. Its bottom rule is drawn
                ' first, and its text is placed 1 unit above that rule.
                For i = 0 To txtArr.Count - 1
                    Dim sarr() As String = txtArr(i).Split(vbTab)

                    Gl.glBegin(Gl.GL_LINES)
                    Gl.glVertex2f(xm, ym - CDbl((i + 1) * 5))
                    Gl.glVertex2f(xm + 171, ym - CDbl((i + 1) * 5))
                    Gl.glEnd()
                    drawText1(sarr(0), 2, 0, New Vector(xm + 1, ym - ((i + 1) * 5) + 1, 0))
                    drawText1(sarr(1), 2, 0, New Vector(xm + 9, ym - ((i + 1) * 5) + 1, 0))
                    drawText1(sarr(2), 1, 0, New Vector(xm + 77, ym - ((i + 1) * 5) + 1, 0))
                    If sarr(3).Trim = msg22 Then
                        sarr(3) = msg("dl0018")
                    End If
                    ' The total from field 5 goes into one of three narrow columns chosen by the
                    ' category in field 4. A category outside the three cases shows no count.
                    Dim msplt As Integer = CInt(sarr(5))
                    If msplt = 0 Then msplt = 1
                    Select Case CInt(sarr(4))
                         'msMontaj, ilerde, mevcut
                        Case HesaplaTipi.MalzemeMontaj
                            drawText1(msplt, 2, 0, (New Vector(xm + 144, ym - ((i + 1) * 5) + 1, 0)))
                        Case HesaplaTipi.Ilerde
                            drawText1(msplt, 2, 0, (New Vector(xm + 153, ym - ((i + 1) * 5) + 1, 0)))
                        Case HesaplaTipi.Mevcut
                            drawText1(msplt, 2, 0, (New Vector(xm + 163, ym - ((i + 1) * 5) + 1, 0)))
                    End Select
                Next

                ' The closing rules are the line under the column headings and then the vertical
                ' rules. The outer two start at ym+20 to enclose the title band, and the inner
                ' ones start at ym+10 so the title spans every column. All of them reach the last
                ' row's bottom.
                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex2f(xm, ym)
                Gl.glVertex2f(xm + 171, ym)
                Gl.glVertex2f(xm, ym + 20)
                Gl.glVertex2f(xm, ym - (txtArr.Count * 5))
                Gl.glVertex2f(xm + 7, ym + 10)
                Gl.glVertex2f(xm + 7, ym - (txtArr.Count * 5))
                Gl.glVertex2f(xm + 74, ym + 10)
                Gl.glVertex2f(xm + 74, ym - (txtArr.Count * 5))
                Gl.glVertex2f(xm + 140, ym + 10)
                Gl.glVertex2f(xm + 140, ym - (txtArr.Count * 5))
                Gl.glVertex2f(xm + 150, ym + 10)
                Gl.glVertex2f(xm + 150, ym - (txtArr.Count * 5))
                Gl.glVertex2f(xm + 160, ym + 10)
                Gl.glVertex2f(xm + 160, ym - (txtArr.Count * 5))
                Gl.glVertex2f(xm + 171, ym + 20)
                Gl.glVertex2f(xm + 171, ym - (txtArr.Count * 5))
                Gl.glEnd()

                txtArr = Nothing
                Exit Sub
            End If
        End If

        ' Blending is enabled so that _alpha in the fill colour takes effect. When ColorDrawing is
        ' set, the current GL colour is kept as it is.
        If _Filled Then
            Gl.glEnable(Gl.GL_BLEND)
            If ColorDrawing = False Then
                If ID <> 0 Then

                    ' With no fill colour object, FillColorRGB keeps the value it already held,
                    ' and that value is used for the fill.
                    If _Fillcolor IsNot Nothing Then

                        'fill rengi pointer ise ve rengi byblock 256 ise layer filldan al
                        Select Case _Fillcolor.Index
                            ' Indexes 0 and 256 take their colour from elsewhere: the layer
                            ' colour, unless the entity's own colour uses true colour, in which
                            ' case that colour fills.
                            Case 0, 256
                                If _Color.UseTrueColor = False Then
                                    FillColorRGB.X = _Layer.color.gl_r
                                    FillColorRGB.Y = _Layer.color.gl_g
                                    FillColorRGB.Z = _Layer.color.gl_b
                                Else
                                    FillColorRGB.X = _Color.gl_r
                                    FillColorRGB.Y = _Color.gl_g
                                    FillColorRGB.Z = _Color.gl_b
                                End If
                            Case Else
                                FillColorRGB.X = _Fillcolor.gl_r
                                FillColorRGB.Y = _Fillcolor.gl_g
                                FillColorRGB.Z = _Fillcolor.gl_b
                        End Select
                    End If

                Else
                    ' Entities with ID 0 take the shared ColorFillDrawing colour instead of their
                    ' own settings.
                    FillColorRGB.X = ColorFillDrawing.gl_r
                    FillColorRGB.Y = ColorFillDrawing.gl_g
                    FillColorRGB.Z = ColorFillDrawing.gl_b
                End If
                Gl.glColor4f(FillColorRGB.X, FillColorRGB.Y, FillColorRGB.Z, _alpha)
            End If

            ' Fill mode is on only around Drawaltfilled. Afterwards front faces return to line
            ' mode, while back faces stay in GL_FILL.
            Gl.glPolygonMode(Gl.GL_FRONT_AND_BACK, Gl.GL_FILL)
            Drawaltfilled()
            Gl.glPolygonMode(Gl.GL_FRONT, Gl.GL_LINE)

            ' A selected filled entity gets no border here. The border colour is
            ' colorActivedrawingcolor unless ColorDrawing keeps the current colour.
            If _Border = True And Selected = False Then
                If ColorDrawing = False Then Gl.glColor3f(colorActivedrawingcolor.gl_r, colorActivedrawingcolor.gl_g, colorActivedrawingcolor.gl_b)
                drawalt_border()
            End If

        Else

            ' Unfilled entities draw only the border, in whatever colour is current.
            drawalt_border()

        End If
        If TypeAlt <> 0 Then
            If TypeAlt = EntityType.BOUNDINGBOX Then
                ' Bounding-box entities mark each control point with a 5-pixel magenta dot, and
                ' the point size stays at 5 afterwards.
                Gl.glPointSize(5)
                Gl.glColor3f(1, 0, 1)
                Gl.glBegin(Gl.GL_POINTS)
                For k = 0 To Points.Count - 1

                    Gl.glVertex2f(Points(k).Location.X, Points(k).Location.Y)
                Next
                Gl.glEnd()

            ElseIf TypeAlt = EntityType.DMArrow Then
                If ColorDrawing = False Then
                    ' The arrow is drawn only on the layer named by msg("dl0019"), only when the
                    ' last segment is longer than 30 units, and it is placed at that segment's
                    ' midpoint.
                    If _Layer.Name = msg("dl0019") Then
                        Dim p0 As Vector = Points(0).Location
                        Dim p1 As Vector = Points(1).Location

                        Dim pn1 As Vector = Points(Points.Count - 2).Location
                        Dim pn2 As Vector = Points(Points.Count - 1).Location
                        Dim dir2 As Vector = pn2 - pn1

                        Dim v0 As Vector = p0 - p1
                        v0 = v0.norm()

                        If dir2.Lenght > 30 Then


                            dir2 = dir2.norm

                            Dim p01 As Vector = (pn1 + pn2) / 2
                            Dim ArrowSize As Double = 4.5
                            Dim ArrowWidth As Double = 2.4
                            Dim arrowType As Integer = 0
                            Dim labeltxt As String = Etiket
                            ' The label selects the arrow type. With the msg("dl0020") marker, the
                            ' text after the first "(" is converted with CInt. With msg("bm0015")
                            ' the type is 0. With msg("dl0021") the part before "x" is the type
                            ' and the part after becomes the label. Matching uses the lower-cased
                            ' label, but Replace and Split work on the original text.
                            If Etiket.ToLower.Contains(msg("dl0020")) Then
                                Dim vArr() = Etiket.Replace(msg("dl0020"), msg22).Split("(")
                                arrowType = CInt(vArr(1))
                                Dim counts As Integer = CInt(vArr(0))
                                labeltxt = Etiket
                            ElseIf Etiket.ToLower.Contains(msg("bm0015")) Then
                                Dim vArr() = Etiket.Replace(msg("bm0015"), msg22).Split("(")
                                arrowType = 0
                                Dim counts As Integer = CInt(vArr(0))
                                labeltxt = Etiket
                            ElseIf Etiket.ToLower.Contains(msg("dl0021")) Then
                                Dim vArr() = Etiket.Split("x")
                                arrowType = CInt(vArr(0))
                                labeltxt = vArr(1)
                            End If
                            ' odir is the perpendicular of the last segment. If its angle from +X
                            ' falls in [π/2, 3π/2) it is reversed, so the ticks and text go to the
                            ' side whose angle lies outside that range.
                            Dim odir As Vector = dir2.crossProduct(dir2, (New Vector(0, 0, 1))) * -1
                            Dim ang As Double = GetAngle(New Vector(1, 0, 0), odir)

                            If ang >= Math.PI / 2 And ang < 3 * Math.PI / 2 Then
                                odir *= -1
                            End If
                            ' Ticks cross the segment at the midpoint and 2.4 units back along it,
                            ' plus 2.4 units forward for type 3. Each tick spans 4.5 units either
                            ' side along odir, 9 in total.
                            Dim p1odir As Vector = p01 - (dir2 * ArrowWidth)
                            Dim p2odir As Vector = p01 + (dir2 * ArrowWidth)

                            Gl.glBegin(Gl.GL_LINES)

                            Gl.glVertex2f(p1odir.X - (odir.X * ArrowSize), p1odir.Y - (odir.Y * ArrowSize))
                            Gl.glVertex2f(p1odir.X + (odir.X * ArrowSize), p1odir.Y + (odir.Y * ArrowSize))

                            Gl.glVertex2f(p01.X - (odir.X * ArrowSize), p01.Y - (odir.Y * ArrowSize))
                            Gl.glVertex2f(p01.X + (odir.X * ArrowSize), p01.Y + (odir.Y * ArrowSize))
                            If arrowType = 3 Then 'halfarrow
                                Gl.glVertex2f(p2odir.X - (odir.X * ArrowSize), p2odir.Y - (odir.Y * ArrowSize))
                                Gl.glVertex2f(p2odir.X + (odir.X * ArrowSize), p2odir.Y + (odir.Y * ArrowSize))

                            End If

                            Gl.glEnd()
                            ' The push/pop pair brackets the text draw. The label takes the
                            ' msg("dl0022") layer colour when that layer exists, otherwise the
                            ' current colour.
                            Gl.glPushMatrix()
                            If CBool(ActiveDoc1.Document.Layers.ContainsKey(msg("dl0022"))) Then
                                Dim ln As Layers = ActiveDoc1.Document.Layers.Item(msg("dl0022"))
                                Gl.glColor3f(ln.color.gl_r, ln.color.gl_g, ln.color.gl_b)
                            End If
                            ' Class1.TextObj is one shared text object, so every field it draws
                            ' with is set here. BBoxupdate must run after the text and size are
                            ' set and before Origin, because Origin uses the box width to centre
                            ' the text. With font size 8 the text sits 4.5+16 = 20.5 units out
                            ' along odir from the midpoint.
                            With Class1.TextObj
                                .textStr = labeltxt
                                .FontSize = 8
                                .WidthFactor = 0.7
                                .BBoxupdate()
                                .Origin = (p01 + (odir * (ArrowSize + (.FontSize * 2)))) - (New Vector((.BOundingBox.Width / 2), 0, 0))
                                .Angle.X = 0
                                .Angle.Y = 0
                                .Angle.Z = 0
                                .drawalt()
                            End With
                            Gl.glPopMatrix()
                        End If

                    End If
                End If
            End If
        End If
        If ID <> 0 Then
            ' For each consecutive pair of points, olcuEtiketYeriHesapla gives an angle and a
            ' position, and the angle is drawn there to two decimals. The running sum is shown
            ' with the msg("dl0023") prefix 1 unit right of the last point.
            If TypeAlt = EntityType.Daire Then
                'daire
                If _showlabel Then
                    If Etiket <> msg22 Then

                        Dim sumangle As Double = 0
                        Dim drawP1, drawP2 As Vector
                        Dim lenght, angrad As Double

                        For i = 0 To Points.Count - 2
                            olcuEtiketYeriHesapla(Points(i).Location, Points(i + 1).Location, drawP1, drawP2, lenght, angrad)
                            sumangle += angrad
                            Dim str As String
                            str = Math.Round(angrad, 2)
                            glyaziYaz(str, drawP1, lenght)
                        Next
                        glyaziYaz(msg("dl0023") & Math.Round(sumangle, 2), Points(Points.Count - 1).Location + (New Vector(1, 0, 0)), 0)
                    End If
                End If
            ElseIf TypeAlt = EntityType.Polygon Then
                If _showlabel Then
                    If Etiket <> msg22 Then
                        ' Area uses the shoelace form: summing (x1+x0)(y1-y0) over each edge, with
                        ' the last edge closing back to the first point, gives twice the signed
                        ' area. E.g. the unit square (0,0),(1,0),(1,1),(0,1) sums to 2 and is
                        ' shown as 1. Counter-clockwise point order gives a positive value.
                        Dim sumangle As Double = 0
                        Dim centerpl As Vector

                        ' The label anchor is the plain average of the control points, and the
                        ' text is placed 5 units left of it.
                        For i = 0 To Points.Count - 1
                            centerpl += Points(i).Location
                        Next
                        centerpl /= CDbl(Points.Count)
                        For i = 0 To Points.Count - 1


                            Dim p0 As Vector = Points(i).Location
                            Dim p1 As Vector
                            If i < Points.Count - 1 Then
                                p1 = Points(i + 1).Location
                            Else
                                p1 = Points(0).Location
                            End If
                            ' In mirror view each vertex is turned back from drawing units into
                            ' latitude and longitude through the page's scale factors and offset,
                            ' then projected to UTM. The area is therefore summed in UTM easting
                            ' and northing metres.
                            If ActiveDoc1.Document.View.mirrorview = True Then
                                Dim p0Lng As Double = (p0.X / ActiveMainform1.PageDraw.Xcarpan + ActiveMainform1.PageDraw.Esnegatif.X) / 100000000
                                Dim p0Lat As Double = (p0.Y / ActiveMainform1.PageDraw.Ycarpan + ActiveMainform1.PageDraw.Esnegatif.Y) / 100000000
                                Dim p0d As DotNetCoords.LatLng = New DotNetCoords.LatLng(p0Lat, p0Lng, 0)
                                Dim p1Lng As Double = (p1.X / ActiveMainform1.PageDraw.Xcarpan + ActiveMainform1.PageDraw.Esnegatif.X) / 100000000
                                Dim p1Lat As Double = (p1.Y / ActiveMainform1.PageDraw.Ycarpan + ActiveMainform1.PageDraw.Esnegatif.Y) / 100000000
                                Dim p1d As DotNetCoords.LatLng = New DotNetCoords.LatLng(p1Lat, p1Lng, 0)
                                p0 = New Vector(CDbl(p0d.ToUtmRef.Easting), CDbl(p0d.ToUtmRef.Northing), 0)
                                p1 = New Vector(CDbl(p1d.ToUtmRef.Easting), CDbl(p1d.ToUtmRef.Northing), 0)
                                sumangle += (p1.X + p0.X) * (p1.Y - p0.Y)
                            Else
                                sumangle += (p1.X + p0.X) * (p1.Y - p0.Y)
                            End If


                        Next

                        glyaziYaz(msg("dl0024") & Math.Round(sumangle / 2, 2), centerpl - New Vector(5, 0, 0), 0)
                    End If
                End If

            ElseIf TypeAlt = EntityType.ALANTEXT Then
                ' Area-text label: the default msg("TR3010") text is replaced by the msg("TR3021")
                ' attribute value when present. The msg("TR3020") attribute is then appended after
                ' msg("ke0002"). The result is placed at the point average, shifted 5 left.
                Dim textval As String
                Dim centerpl As Vector
                For i = 0 To Points.Count - 1
                    centerpl += Points(i).Location
                Next
                centerpl /= CDbl(Points.Count)
                textval = msg("TR3010")

                If Attributes.ContainsKey(msg("TR3021")) Then

                    textval = CStr(Attributes.Item(msg("TR3021")).DefaultValue)


                End If
                If Attributes.ContainsKey(msg("TR3020")) Then
                    textval &= msg("ke0002") & Attributes.Item(msg("TR3020")).DefaultValue
                End If

                glyaziYaz(textval, centerpl - New Vector(5, 0, 0), 0)

            ElseIf (TypeAlt >= 300 AndAlso TypeAlt <= 399) AndAlso (TypeAlt > 299 And TypeAlt < 400) Then

                ' Dimension-type codes 300 to 399 map to caption text. A code without a case
                ' leaves the caption empty.
                Dim dimtype As String = msg22

                Select Case TypeAlt
                    Case 302
                        dimtype = msg("dl0045")
                    Case 320
                        dimtype = msg("dl0046")
                    Case 310
                        dimtype = msg("dl0047")
                    Case 316
                        dimtype = msg("dl0048")
                    Case 301
                        dimtype = msg("dl0049")
                    Case 321
                        dimtype = msg("dl0050")
                    Case 303
                        dimtype = msg("dl0051")
                    Case 304
                        dimtype = msg("dl0052")
                    Case 313
                        dimtype = msg("dl0053")
                    Case 312
                        dimtype = msg("dl0054")
                    Case 309
                        dimtype = msg("dl0055")
                    Case 314
                        dimtype = msg("dl0056")
                    Case 306
                        dimtype = msg("dl0057")
                    Case 307
                        dimtype = msg("dl0058")
                    Case 311
                        dimtype = msg("dl0059")
                    Case 322
                        dimtype = msg("dl0060")
                    Case 308
                        dimtype = msg("dl0061")
                    Case 323
                        dimtype = msg("dl0062")
                    Case 324
                        dimtype = msg("dl0063")
                    Case 325
                        dimtype = msg("dl0132")
                    Case 326
                        dimtype = msg("dl0133")
                    Case 327
                        dimtype = msg("dl0134")
                End Select

                Select Case TypeAlt
                    ' These codes label the first segment, which needs at least two points. The
                    ' text goes 4 units left of the segment's midpoint and is rotated to the
                    ' segment's angle from +X.
                    Case 308, 311, 309, 312, 324, 325, 326, 323

                        Dim dvalue As String = dimtype

                        Dim dimAngle As Double = GetAngle(New Vector(1, 0, 0), (Points(1).Location - Points(0).Location).norm())
                        Dim pldr As Vector = (Points(0).Location + (Points(1).Location)) / 2 + New Vector(-4, 0, 0)
                        glyaziYaz(dvalue, pldr, dimAngle)

                    Case Else
                        ' Other dimension codes put the caption unrotated at the average of the
                        ' control points. Nothing is drawn when there are no points.
                        If TypeAlt >= 299 And TypeAlt <= 400 Then
                            If Points.Count > 0 Then

                                Dim pl As Vector
                                For i = 0 To Points.Count - 1
                                    pl += Points(i).Location
                                Next
                                pl /= CDbl(Points.Count)
                                Dim dimtxt As String = dimtype
                                glyaziYaz(dimtxt, pl, 0)
                            End If
                        End If
                End Select
            End If
        End If
    End Sub

End Class
