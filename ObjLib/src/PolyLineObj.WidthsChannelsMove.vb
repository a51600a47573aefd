' Draws a polyline's wide segments, its dashed path and its channel band, samples an arc through
' three points into vertices, and handles move previews and committed moves. plinewidtCiz turns
' each segment of vertexler into a filled four-corner band, or a thin line when both widths are
' zero. Neighbouring bands share mitred corners, and it draws either through OpenGL or onto a GDI+
' Graphics. TopKanalNoktlarınıYarat fills the two KanalNoktaListesi offset lists from Points;
' kanal_ciz fills and outlines them, and the two getters hand them out. Move only draws a preview
' shifted by dx and dy, while MoveEnd writes the shift into Points. draw3pArc appends vertices
' carrying width1 to vertexlerlist and stores a direction point on ActiveDoc1.
Imports Tao.OpenGl

Partial Public Class PolyLineObj
    Inherits Entity


    ''' <summary>
    ''' Two offset lines on either side of Points, rebuilt together by TopKanalNoktlarınıYarat.
    ''' kanal_ciz reads entry i+1 of the second list for every i of the first, so the second must be
    ''' at least as long as the first.
    ''' </summary>
    Private KanalNoktaListesi1, KanalNoktaListesi2 As List(Of Vector)
    ''' <summary>
    ''' Width written into both StartWidth and EndWidth of every vertex draw3pArc creates.
    ''' </summary>
    Private width1 As Double
    ''' <summary>
    ''' Receives the sampled arc vertices from draw3pArc, ordered from the P1 end toward the p3 end.
    ''' </summary>
    Private vertexlerlist As List(Of PolylineVertex)

    ''' <summary>
    ''' Walks segments vertexler(i) to vertexler(i+1) from index 1 in order, because each band's
    ''' start corners reuse the end offset left in vec1 and dirnVec1 by the previous iteration. A
    ''' mode1 equal to OpenGlModu draws with immediate OpenGL calls. Any other value fills or
    ''' strokes on gr after mapping each point with scale1 and panpt and flipping Y.
    ''' </summary>
    Public Sub plinewidtCiz(ByVal mode1 As String, ByVal scale1 As Vector, ByVal panpt As Vector, ByVal gr As System.Drawing.Graphics, ByVal pen1 As System.Drawing.Pen)
        ' Corners are stored as start plus side, start minus side, end minus side, end plus side,
        ' so the four points go round the band without crossing.
        Dim ptAr(3) As Vector 'program draw points array
        Dim pt1, pt2, vec1, vec2, dirnVec1 As Vector
        Dim ilkNokta1, ilkNokta2 As Vector
        ' angle1 and angle2 hold the start and end widths of the current vertex, not angles;
        ' deltangle is half the angle between two segment normals.
        Dim deltangle, angle1, angle2 As Double
        ' For a closed polyline the last segment is left out of the loop and drawn afterwards as a
        ' closing band that ends on the corners saved in ilkNokta1 and ilkNokta2.
        For i = 1 To vertexler.Count - 2 'diğer vertexler
            If i = vertexler.Count - 2 And _Closed Then Exit For
            'birinci vertexler
            If i = 1 Then
                'once ilk segment 'in vertexlerini bul ptAr() 'a koy
                angle1 = vertexler(i).StartWidth
                ' Open start gets a square cap: both corners lie half the start width from the
                ' first vertex along the normal obtained by crossing the segment direction with
                ' the Z axis.
                If _Closed = False Then
                    pt1 = vertexler(i).Location 'bu segment 'in ilk noktasi
                    pt2 = vertexler(i + 1).Location 'ikinci noktasi
                    vec1 = (pt2 - pt1).norm() 'bu entity 'nin segment vektor 'u  (normalized)
                    dirnVec1 = vec1.crossProduct(vec1, New Vector(0, 0, 1)) 'bu entity 'nin z eksenine göre dik olan  direction vector 'u (normalized)
                    vec2 = dirnVec1 * angle1 / 2 'yukarı brakmak istenilen uzunluk
                    ptAr(0) = pt1 + vec2
                    ptAr(1) = pt1 - vec2
                Else 'eger polygon ise ilk intersection 'u hesapla
                    ' Closed start is mitred between the closing segment, from vertexler(Count-2)
                    ' into vertexler(1), and the first segment.
                    pt1 = vertexler(vertexler.Count - 2).Location 'son nokta
                    pt2 = vertexler(i).Location
                    vec1 = (pt2 - pt1).norm()
                    dirnVec1 = vec1.crossProduct(vec1, New Vector(0, 0, 1))
                    pt1 = vertexler(i).Location
                    pt2 = vertexler(i + 1).Location
                    vec1 = (pt2 - pt1).norm()
                    vec2 = vec1.crossProduct(vec1, New Vector(0, 0, 1))
                    ' Mitre: the offset runs along the bisector of the two normals with length
                    ' width/2 divided by cos(deltangle), so the corner sits on both offset edges.
                    ' Example: a right-angle turn gives normals 90 degrees apart, deltangle π/4,
                    ' cos 0.707; with width 2 the offset is 1/0.707 = 1.414, reaching one unit out
                    ' from both segments. A straight run gives dot 1, deltangle 0, offset exactly
                    ' width/2.
                    deltangle = Math.Acos(vec1.dot_product(dirnVec1, vec2)) / 2
                    vec1 = (dirnVec1 + vec2).norm * angle1 / 2 / Math.Cos(deltangle)
                    ptAr(0) = pt1 + vec1
                    ptAr(1) = pt1 - vec1
                    ' Saved so the closing band after the loop ends exactly on these first
                    ' corners.
                    ilkNokta1 = ptAr(0)
                    ilkNokta2 = ptAr(1)
                    ' From here dirnVec1 is the first segment's normal, used as the incoming
                    ' normal for the end-corner mitre.
                    dirnVec1 = vec2
                End If
                'simdi ikinci vertexi bul yani son nokta 'yi
                angle2 = vertexler(i).EndWidth
                ' With a following vertex the end corners are mitred with the next segment; a
                ' single-segment polyline falls to the Else.
                If Not i + 2 >= vertexler.Count Then
                    pt1 = vertexler(i + 1).Location
                    pt2 = vertexler(i + 2).Location
                    vec1 = (pt2 - pt1).norm()
                    vec2 = vec1.crossProduct(vec1, New Vector(0, 0, 1))
                    deltangle = Math.Acos(vec1.dot_product(dirnVec1, vec2)) / 2
                    vec1 = (dirnVec1 + vec2).norm * angle2 / 2 / Math.Cos(deltangle)
                    ' vec1 keeps this offset, so the next iteration's start corners pt1 ± vec1
                    ' coincide with these end corners.
                    ptAr(2) = pt1 - vec1
                    ptAr(3) = pt1 + vec1
                    dirnVec1 = vec2
                Else
                    ' Here the next normal equals the current one, so the dot is 1, deltangle is 0
                    ' and the end becomes a square cap at pt2.
                    pt1 = vertexler(i).Location
                    pt2 = vertexler(i + 1).Location
                    vec1 = (pt2 - pt1).norm()
                    vec2 = vec1.crossProduct(vec1, New Vector(0, 0, 1))
                    deltangle = Math.Acos(vec1.dot_product(dirnVec1, vec2)) / 2
                    vec1 = (dirnVec1 + vec2).norm * angle2 / 2 / Math.Cos(deltangle)
                    ptAr(2) = pt2 - vec1
                    ptAr(3) = pt2 + vec1
                    dirnVec1 = vec2
                End If
            End If
            ' The i = 1 block above has already filled all four corners, so this block handles
            ' only later segments.
            If i > 1 Then
                angle1 = vertexler(i).StartWidth
                angle2 = vertexler(i).EndWidth
                ' Band branch: the start corners reuse the offset vec1 left by the previous
                ' segment, so adjacent bands meet without gaps.
                If Not (angle1 = 0) Or Not (angle2 = 0) Then 'eger kanal tipinde ise
                    'First vertexes hesapla(width1)
                    pt1 = vertexler(i).Location
                    ' vec1 is zero only after a thin segment, set in the Else further down, so a
                    ' fresh square start cap is built from this segment's start width.
                    If (vec1.X = 0 And vec1.Y = 0) Then
                        angle1 = vertexler(i).StartWidth
                        pt1 = vertexler(i).Location
                        pt2 = vertexler(i + 1).Location
                        vec1 = (pt2 - pt1).norm
                        dirnVec1 = vec1.crossProduct(vec1, New Vector(0, 0, 1))
                        vec1 = dirnVec1 * angle1 / 2
                    End If
                    ptAr(0) = pt1 + vec1
                    ptAr(1) = pt1 - vec1
                    If Not i + 2 >= vertexler.Count Then
                        ' The mitre is used only when the next segment has a nonzero start width.
                        ' Otherwise this band ends in a square cap at pt2, sized by this segment's
                        ' end width angle2, as is the mitre.
                        If vertexler(i + 1).StartWidth <> 0 Then
                            pt1 = vertexler(i + 1).Location
                            pt2 = vertexler(i + 2).Location
                            vec1 = (pt2 - pt1).norm()
                            vec2 = vec1.crossProduct(vec1, New Vector(0, 0, 1))
                            deltangle = Math.Acos(vec1.dot_product(dirnVec1, vec2)) / 2
                            vec1 = (dirnVec1 + vec2).norm * angle2 / 2 / Math.Cos(deltangle)
                            ptAr(2) = pt1 - vec1
                            ptAr(3) = pt1 + vec1
                            dirnVec1 = vec2
                        Else
                            pt1 = vertexler(i).Location
                            pt2 = vertexler(i + 1).Location
                            vec1 = (pt2 - pt1).norm
                            vec2 = vec1.crossProduct(vec1, New Vector(0, 0, 1))
                            vec1 = vec2 * angle2 / 2
                            ptAr(2) = pt2 - vec1
                            ptAr(3) = pt2 + vec1
                            dirnVec1 = vec2
                        End If
                    Else
                        ' Last segment of an open polyline: square end cap at the final vertex.
                        pt1 = vertexler(i).Location
                        pt2 = vertexler(i + 1).Location
                        vec1 = (pt2 - pt1).norm()
                        vec2 = vec1.crossProduct(vec1, New Vector(0, 0, 1))
                        vec1 = vec2 * angle2 / 2
                        ptAr(2) = pt2 - vec1
                        ptAr(3) = pt2 + vec1
                        dirnVec1 = vec2
                    End If
                Else
                    ' Zeroing vec1 marks a thin segment, so the next wide segment takes the
                    ' square-cap path in the zero check above instead of reusing a stale offset.
                    vec1.X = 0
                    vec1.Y = 0
                End If
            End If
            ' For i = 1 this test sees the widths of vertexler(1) read in the first block.
            If Not (angle2 = 0) Or Not (angle1 = 0) Then
                If mode1 = myLang.Metinler.OpenGlModu Then
                    'draw 4 lines
                    Gl.glBegin(Gl.GL_POLYGON) 'QUADS
                    Gl.glVertex2f(ptAr(0).X, ptAr(0).Y)
                    Gl.glVertex2f(ptAr(1).X, ptAr(1).Y)
                    Gl.glVertex2f(ptAr(2).X, ptAr(2).Y)
                    Gl.glVertex2f(ptAr(3).X, ptAr(3).Y)
                    Gl.glVertex2f(ptAr(3).X, ptAr(3).Y)
                    Gl.glVertex2f(ptAr(2).X, ptAr(2).Y)
                    Gl.glVertex2f(ptAr(1).X, ptAr(1).Y)
                    Gl.glVertex2f(ptAr(0).X, ptAr(0).Y)
                    Gl.glEnd()
                Else
                    Dim pc(3) As PointF
                    ' World to screen: x·scale − pan, and y the same but negated so world Y up
                    ' becomes screen Y down. Example: corner (10, 5), scale (2, 2), pan (4, 6)
                    ' maps to (16, −4).
                    pc(0) = New PointF(ptAr(0).X * scale1.X - panpt.X, (ptAr(0).Y * scale1.Y - panpt.Y) * -1)
                    pc(1) = New PointF(ptAr(1).X * scale1.X - panpt.X, (ptAr(1).Y * scale1.Y - panpt.Y) * -1)
                    pc(2) = New PointF(ptAr(2).X * scale1.X - panpt.X, (ptAr(2).Y * scale1.Y - panpt.Y) * -1)
                    pc(3) = New PointF(ptAr(3).X * scale1.X - panpt.X, (ptAr(3).Y * scale1.Y - panpt.Y) * -1)
                    ' The band is filled in pen1's colour; Using disposes the brush after each
                    ' band.
                    Using fillBrush As New SolidBrush(pen1.Color)
                        gr.FillPolygon(fillBrush, pc)
                    End Using
                End If

            Else
                ' Both widths zero: only the centre line of the segment is drawn.
                pt1 = vertexler(i).Location
                pt2 = vertexler(i + 1).Location
                If mode1 = myLang.Metinler.OpenGlModu Then
                    Gl.glBegin(Gl.GL_LINES)
                    Gl.glVertex2f(pt1.X, pt1.Y)
                    Gl.glVertex2f(pt2.X, pt2.Y)
                    Gl.glEnd()
                Else
                    Dim pc(1) As PointF
                    pc(0) = New PointF(pt1.X * scale1.X - panpt.X, (pt1.Y * scale1.Y - panpt.Y) * -1)
                    pc(1) = New PointF(pt2.X * scale1.X - panpt.X, (pt2.Y * scale1.Y - panpt.Y) * -1)
                    gr.DrawLines(pen1, pc)
                End If

            End If
        Next

        'Last vertex
        If _Closed Then
            ' Closing band starts at vertexler(Count-2) using the vec1 offset left by the last
            ' loop iteration, so it shares corners with the preceding band.
            pt2 = vertexler(vertexler.Count - 2).Location
            ptAr(0) = pt2 - vec1 'yukarı brakmak istenilen uzunluk
            ptAr(1) = pt2 + vec1
            ' pt1 is the first vertex, used only when the closing segment is drawn as a thin line.
            pt1 = vertexler(1).Location

            ptAr(2) = ilkNokta1
            ptAr(3) = ilkNokta2
            ' The widths of vertexler(Count-2) decide between a closing band and a closing line.
            angle1 = vertexler(vertexler.Count - 2).StartWidth
            angle2 = vertexler(vertexler.Count - 2).EndWidth
            If Not (angle2 = 0) Or Not (angle1 = 0) Then
                If mode1 = myLang.Metinler.OpenGlModu Then
                    Gl.glBegin(Gl.GL_POLYGON) 'QUADS
                    Gl.glVertex2f(ptAr(0).X, ptAr(0).Y)
                    Gl.glVertex2f(ptAr(1).X, ptAr(1).Y)
                    Gl.glVertex2f(ptAr(2).X, ptAr(2).Y)
                    Gl.glVertex2f(ptAr(3).X, ptAr(3).Y)
                    Gl.glEnd()
                Else
                    Dim pc(3) As PointF
                    pc(0) = New PointF(ptAr(0).X * scale1.X - panpt.X, (ptAr(0).Y * scale1.Y - panpt.Y) * -1)
                    pc(1) = New PointF(ptAr(1).X * scale1.X - panpt.X, (ptAr(1).Y * scale1.Y - panpt.Y) * -1)
                    pc(2) = New PointF(ptAr(2).X * scale1.X - panpt.X, (ptAr(2).Y * scale1.Y - panpt.Y) * -1)
                    pc(3) = New PointF(ptAr(3).X * scale1.X - panpt.X, (ptAr(3).Y * scale1.Y - panpt.Y) * -1)
                    Using fillBrush As New SolidBrush(pen1.Color)
                        gr.FillPolygon(fillBrush, pc)
                    End Using
                End If
            Else
                If mode1 = myLang.Metinler.OpenGlModu Then
                    Gl.glBegin(Gl.GL_LINES)
                    Gl.glVertex2f(pt2.X, pt2.Y)
                    Gl.glVertex2f(pt1.X, pt1.Y)
                    Gl.glEnd()
                Else
                    Dim pc(1) As PointF
                    pc(0) = New PointF(pt2.X * scale1.X - panpt.X, (pt2.Y * scale1.Y - panpt.Y) * -1)
                    pc(1) = New PointF(pt1.X * scale1.X - panpt.X, (pt1.Y * scale1.Y - panpt.Y) * -1)
                    gr.DrawLines(pen1, pc)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws every segment through DrawLine with the polyline's line type. The scale is the product
    ''' of the entity's and the line type's scale, with a product of 0 replaced by 1. chy and chz
    ''' are set the same way as on the bordered path in Move.
    ''' </summary>
    Public Sub Kesikli_drawPolyline(ByVal CizgiTip1 As CizgiTipi)

        Dim ltypescale As Double = Me.LinetypeScale * MyLineType.LineTypeScale
        If ltypescale = 0 Then ltypescale = 1
        chy = 1
        chz = 0
        For i = 1 To vertexler.Count - 2
            DrawLine(Me, vertexler(i).Location, vertexler(i + 1).Location, MyLineType, ltypescale)
        Next

    End Sub

    ''' <summary>
    ''' Finds the circle through the three points with FindCircle_3Point and adds nothing when it
    ''' returns False. Otherwise it samples the arc that passes p2 into vertexlerlist.
    ''' </summary>
    Public Sub draw3pArc(ByVal P1 As Vector, ByVal p2 As Vector, ByVal p3 As Vector)
        Dim merkez As Vector
        Dim yaricap As Double
        If FindCircle_3Point(P1, p2, p3, merkez, yaricap) Then
            Dim aciBas, aciSon, aciOrta As Double
            Dim xEkseni As New Vector(1, 0, 0)

            'baslangic noktasinin acisi
            Dim yon1 As Vector = (P1 - merkez).norm
            ' Acos alone gives only 0..π, so points below the centre are mapped to 2π − angle,
            ' giving the range 0..2π. Example: direction (0, −1) gives acos 0 = π/2, then 3π/2.
            aciBas = Math.Acos(xEkseni.dot_product(xEkseni, yon1))
            If yon1.Y < 0 Then aciBas = 2 * Math.PI - aciBas

            'bitis noktasinin acisi
            Dim yon3 As Vector = (p3 - merkez).norm
            aciSon = Math.Acos(xEkseni.dot_product(xEkseni, yon3))
            If yon3.Y < 0 Then aciSon = 2 * Math.PI - aciSon

            'ara noktanin acisi
            Dim yon2 As Vector = (p2 - merkez).norm
            aciOrta = Math.Acos(xEkseni.dot_product(xEkseni, yon2))
            If yon2.Y < 0 Then aciOrta = 2 * Math.PI - aciOrta

            ' Makes the counter-clockwise sweep from aciBas to aciSon pass through p2, swapping
            ' the ends otherwise. Example: bas 1, son 3, mid 5 lies outside, so they swap to bas
            ' 3, son 1; son later becomes 7.28 and the sweep 3→7.28 contains 5.
            If aciBas < aciSon Then
                If aciOrta < aciBas Or aciOrta > aciSon Then
                    Dim gecici As Double = aciBas
                    aciBas = aciSon
                    aciSon = gecici
                End If
            ElseIf Not (aciOrta > aciBas And aciOrta < 2 * Math.PI) AndAlso Not (aciOrta > 0 And aciOrta < aciSon) Then
                Dim gecici As Double = aciBas
                aciBas = aciSon
                aciSon = gecici
            End If

            ' After a swap aciBas may belong to p3, so the distances from P1 to the points at both
            ' angles show which end is P1.
            Dim px, py, uzaklikBas, uzaklikSon, adim As Double
            px = merkez.X + yaricap * Math.Cos(aciBas)
            py = merkez.Y + yaricap * Math.Sin(aciBas)
            uzaklikBas = Math.Sqrt((P1.X - px) ^ 2 + (P1.Y - py) ^ 2)
            px = merkez.X + yaricap * Math.Cos(aciSon)
            py = merkez.Y + yaricap * Math.Sin(aciSon)
            uzaklikSon = Math.Sqrt((P1.X - px) ^ 2 + (P1.Y - py) ^ 2)

            ' Unwraps aciSon above aciBas; cos and sin of the shifted angle are unchanged.
            If aciBas > aciSon Then aciSon = aciSon + 2 * Math.PI
            ' Step is span / segmentsayisi, raised to 0.1 when Points has over 300 entries and
            ' below 0.1; any step under 0.05 becomes 0.1. Example: span 1.57 with divisor 20 gives
            ' 0.0785, kept unless Points exceeds 300; divisor 40 gives 0.039, raised to 0.1.
            adim = Math.Abs(aciBas - aciSon) / segmentsayisi
            If Points.Count > 300 AndAlso adim < 0.1 Then adim = 0.1
            If adim < 0.05 Then adim = 0.1

            ' P1 is at aciBas: walk upward, stopping one step short, then add the vertex at aciSon
            ' explicitly so the arc ends on p3's angle even when the step does not divide the
            ' span.
            If uzaklikBas < uzaklikSon Then
                Dim nokta As New Vector(0, 0, 0)
                For aci As Double = aciBas To aciSon - adim Step adim
                    nokta.X = merkez.X + yaricap * Math.Cos(aci)
                    nokta.Y = merkez.Y + yaricap * Math.Sin(aci)
                    Dim pv As New PolylineVertex
                    pv.Location = nokta
                    pv.StartWidth = width1
                    pv.EndWidth = width1
                    vertexlerlist.Add(pv)
                Next
                nokta.X = merkez.X + yaricap * Math.Cos(aciSon)
                nokta.Y = merkez.Y + yaricap * Math.Sin(aciSon)
                Dim sonVertex As New PolylineVertex
                sonVertex.Location = nokta
                sonVertex.StartWidth = width1
                sonVertex.EndWidth = width1
                vertexlerlist.Add(sonVertex)

                ' Reads the current direction point from ActiveDoc1 by property name, replaces X
                ' and Y with the point π/128 before the end of the arc, and writes it back. This
                ' records the direction in which the arc reaches its last vertex.
                Dim yonNoktasi As Vector = CType(CallByName(ActiveDoc1, myLang.Metinler.ArcYonNoktasi, CallType.Get), Vector)
                yonNoktasi.X = merkez.X + yaricap * Math.Cos(aciSon - Math.PI / 128)
                yonNoktasi.Y = merkez.Y + yaricap * Math.Sin(aciSon - Math.PI / 128)
                CallByName(ActiveDoc1, myLang.Metinler.ArcYonNoktasi, CallType.Let, yonNoktasi)
                Exit Sub
            End If

            ' P1 is at aciSon: walk downward, then add the exact aciBas vertex, so vertexlerlist
            ' still runs from the P1 side to the p3 side.
            For aci As Double = aciSon To aciBas + adim Step -adim
                Dim nokta As New Vector
                nokta.X = merkez.X + yaricap * Math.Cos(aci)
                nokta.Y = merkez.Y + yaricap * Math.Sin(aci)
                Dim pv As New PolylineVertex
                pv.Location = nokta
                pv.StartWidth = width1
                pv.EndWidth = width1
                vertexlerlist.Add(pv)
            Next
            Dim ilkNokta As New Vector
            ilkNokta.X = merkez.X + yaricap * Math.Cos(aciBas)
            ilkNokta.Y = merkez.Y + yaricap * Math.Sin(aciBas)
            Dim ilkVertex As New PolylineVertex
            ilkVertex.Location = ilkNokta
            ilkVertex.StartWidth = width1
            ilkVertex.EndWidth = width1
            vertexlerlist.Add(ilkVertex)

            ' The walk ended at aciBas moving downward, so the point π/128 above aciBas lies just
            ' before the end along the walk.
            Dim yonNoktasi2 As New Vector
            yonNoktasi2.X = merkez.X + yaricap * Math.Cos(aciBas + Math.PI / 128)
            yonNoktasi2.Y = merkez.Y + yaricap * Math.Sin(aciBas + Math.PI / 128)
            CallByName(ActiveDoc1, myLang.Metinler.ArcYonNoktasi, CallType.Let, yonNoktasi2)
        End If
    End Sub

    ''' <summary>
    ''' Preview only: draws the polyline shifted by dx and dy, leaving Points as they are; MoveEnd
    ''' applies the shift. Vertices are drawn from index 1, and closed shapes repeat vertexler(1) to
    ''' close the strip.
    ''' </summary>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        ' The Key subtype draws just a 190 by 280 rectangle outline anchored at the first point
        ' and returns.
        If TypeAlt = EntityType.Key Then
            Dim x = Points(0).Location.X
            Dim y = Points(0).Location.Y
            Gl.glBegin(Gl.GL_LINE_LOOP)
            Gl.glVertex2f(x, y)
            Gl.glVertex2f(x + 190, y)
            Gl.glVertex2f(x + 190, y + 280)
            Gl.glVertex2f(x, y + 280)
            Gl.glEnd()

            Exit Sub
        End If

        ' Filled with triangles: the outline is shifted vertex by vertex, and the fill is drawn
        ' with the matrix translated by dx, dy, dz between push and pop so the translation does
        ' not reach later drawing.
        If Not Triangles Is Nothing AndAlso _Filled Then

            If Triangles.Count > 0 Then
                Gl.glBegin(Gl.GL_LINE_STRIP)
                For i = 1 To vertexler.Count - 1
                    Gl.glVertex3f(vertexler(i).Location.X + dx, vertexler(i).Location.Y + dy, 0.0)

                Next

                If _Closed Then
                    Gl.glVertex3f(vertexler(1).Location.X + dx, vertexler(1).Location.Y + dy, 0.0)
                End If
                Gl.glEnd()
                ' The fill colour with _alpha is applied only when ColorDrawing is False;
                ' otherwise the current colour stays.
                If ColorDrawing = False Then Gl.glColor4f(FillColorRGB.X, FillColorRGB.Y, FillColorRGB.Z, _alpha)
                Gl.glLineWidth(1)
                Gl.glPushMatrix()
                Gl.glTranslatef(dx, dy, dz)
                TriangleDraw()
                Gl.glPopMatrix()
            Else
                Gl.glBegin(Gl.GL_LINE_STRIP)
                For i = 1 To vertexler.Count - 1
                    Gl.glVertex3f(vertexler(i).Location.X + dx, vertexler(i).Location.Y + dy, 0.0)
                Next
                If _Closed Then
                    Gl.glVertex3f(vertexler(1).Location.X + dx, vertexler(1).Location.Y + dy, 0.0)
                End If
                Gl.glEnd()
            End If


        Else
            ' vertexler is rebuilt through regenVertex when absent, before any vertex is read.
            If vertexler Is Nothing Then regenVertex()
            If _Filled = False Or Triangles Is Nothing Then
                Gl.glBegin(Gl.GL_LINE_STRIP)
                For i = 1 To vertexler.Count - 1
                    Gl.glVertex3f(vertexler(i).Location.X + dx, vertexler(i).Location.Y + dy, 0.0)
                Next

                If _Closed Then
                    Gl.glVertex3f(vertexler(1).Location.X + dx, vertexler(1).Location.Y + dy, 0.0)
                End If
                Gl.glEnd()
            ElseIf Points.Count > 2 Then

                If ColorDrawing = False Then Gl.glColor3f(FillColorRGB.X, FillColorRGB.Y, FillColorRGB.Z)

                TriangleDraw()

                If Me._Border Then
                    If ColorDrawing = False Then
                        ' Colour index 256 takes the layer's colour; any other index uses the
                        ' entity's own colour.
                        If _Color.Index = 256 Then
                            Gl.glColor3f(_Layer.color.gl_r, _Layer.color.gl_g, _Layer.color.gl_b)
                        Else
                            Gl.glColor3f(_Color.gl_r, _Color.gl_g, _Color.gl_b)
                        End If
                    End If


                    ' Without line-type segments the border is one strip; otherwise it is drawn
                    ' dashed segment by segment, as in Kesikli_drawPolyline.
                    If MyLineType.segments.Count = 0 Then
                        Gl.glBegin(Gl.GL_LINE_STRIP)
                        For i = 1 To vertexler.Count - 1

                            Gl.glVertex3f(vertexler(i).Location.X, vertexler(i).Location.Y, 0.0)

                        Next

                        If _Closed Then
                            Dim etry = vertexler.Count - 1
                            Gl.glVertex3f(vertexler(1).Location.X, vertexler(1).Location.Y, 0.0)
                        End If
                        Gl.glEnd()
                    Else
                        Dim ltypescale As Double = Me.LinetypeScale * MyLineType.LineTypeScale
                        If ltypescale = 0 Then ltypescale = 1
                        chy = 1
                        chz = 0
                        For i = 1 To vertexler.Count - 2
                            DrawLine(Me, vertexler(i).Location, vertexler(i + 1).Location, MyLineType, ltypescale)
                        Next
                    End If
                End If
            End If

            ' The four channel subtypes also draw the band from the KanalNoktaListesi lists;
            ' kanal_ciz draws no band if they were never built.
            If Me.TypeAlt = EntityType.kanal_toprak_yol Or
               Me.TypeAlt = EntityType.kanal_doseme Or
               Me.TypeAlt = EntityType.Kablo_kanal_ortayol Or
               Me.TypeAlt = EntityType.Kablo_kanal_kenaryol Then
                kanal_ciz(Me.TypeAlt)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Fills the area between the two offset lists and outlines it, with blending enabled for the
    ''' half-transparent fill colours.
    ''' </summary>
    Public Sub kanal_ciz(ByVal draw_alt_mode As EntityType)

        Gl.glPolygonMode(Gl.GL_FRONT_AND_BACK, Gl.GL_FILL)

        Gl.glEnable(Gl.GL_BLEND)
        If ColorDrawing = False Then
            ' Half-transparent colours are set only for the four planning subtypes; any other
            ' value keeps the current colour.
            Select Case draw_alt_mode
                Case EntityType.planlama_yatay_delgi
                    Gl.glColor4f(0.5, 0.5, 0.0, 0.5)
                Case EntityType.planlama_yon_yatay_delgi
                    Gl.glColor4f(0.5, 0.0, 0.5, 0.5)
                Case EntityType.planlama_kanal_tuvanen
                    Gl.glColor4f(0.5, 0.0, 0.0, 0.5)
                Case EntityType.planlama_kanal_toprak
                    Gl.glColor4f(0.5, 0.5, 0.5, 0.5)
            End Select

        End If

        ' Lists not built yet: only the fill mode, blend and colour state have changed.
        If KanalNoktaListesi1 Is Nothing Then Exit Sub

        ' Each pair of consecutive offset points forms a quad between the two lines, split into
        ' triangles (L2 i, L1 i+1, L1 i) and (L2 i, L2 i+1, L1 i+1). Lists of n points give 2(n−1)
        ' triangles.
        Gl.glBegin(Gl.GL_TRIANGLES)
        For i = 0 To KanalNoktaListesi1.Count - 2
            Gl.glVertex2f(KanalNoktaListesi2(i).X, KanalNoktaListesi2(i).Y)
            Gl.glVertex2f(KanalNoktaListesi1(i + 1).X, KanalNoktaListesi1(i + 1).Y)
            Gl.glVertex2f(KanalNoktaListesi1(i).X, KanalNoktaListesi1(i).Y)

            Gl.glVertex2f(KanalNoktaListesi2(i).X, KanalNoktaListesi2(i).Y)
            Gl.glVertex2f(KanalNoktaListesi2(i + 1).X, KanalNoktaListesi2(i + 1).Y)

            Gl.glVertex2f(KanalNoktaListesi1(i + 1).X, KanalNoktaListesi1(i + 1).Y)
        Next
        Gl.glEnd()
        If ColorDrawing = False Then
            Gl.glColor3f(colorActivedrawingcolor.gl_r, colorActivedrawingcolor.gl_g, colorActivedrawingcolor.gl_b)
        End If

        ' The loop walks list 1 forward and list 2 backward, so the boundary is traced once and
        ' closes across both ends.
        Gl.glBegin(Gl.GL_LINE_LOOP)
        For i = 0 To KanalNoktaListesi1.Count - 1
            Gl.glVertex2f(KanalNoktaListesi1(i).X, KanalNoktaListesi1(i).Y)
        Next
        For i = KanalNoktaListesi2.Count - 1 To 0 Step -1
            Gl.glVertex2f(KanalNoktaListesi2(i).X, KanalNoktaListesi2(i).Y)
        Next
        Gl.glEnd()
    End Sub
    ''' <summary>
    ''' Replaces both offset lists with new ones built from Points at +_alpha/2 (j = 1, list 1) and
    ''' −_alpha/2 (j = 2, list 2). Case 0 is never chosen because j starts at 1.
    ''' </summary>
    Private Sub TopKanalNoktlarınıYarat()
        Dim Alfa As Double = _alpha / 2
        KanalNoktaListesi1 = Nothing
        KanalNoktaListesi2 = Nothing
        KanalNoktaListesi1 = New List(Of Vector)
        KanalNoktaListesi2 = New List(Of Vector)
        For j = 1 To 2
            Dim radius As Double
            Select Case j
                Case 0 : radius = 0
                Case 1 : radius = Alfa
                Case 2 : radius = Alfa * -1
            End Select

            Dim p1, p2, p3, vnm1, vnm2 As Vector
            For i = 0 To Points.Count - 1
                ' p1 is the previous point, or the last point for the first point of a closed
                ' shape; p3 is the next point, or the first point for the last point of a closed
                ' shape.
                If Not i = 0 Then
                    p1 = Points(i - 1).Location
                End If
                If i = 0 And _Closed Then
                    p1 = Points(Points.Count - 1).Location
                End If
                p2 = Points(i).Location
                If Not i = Points.Count - 1 Then
                    p3 = Points(i + 1).Location
                ElseIf _Closed Then
                    p3 = Points(0).Location
                Else
                    ' Open last point: offset perpendicular to vnm2 as left by the previous
                    ' iteration, which is the last segment's direction, and the pass ends.
                    Dim nm = RotateVectorAxis(vnm2, New Vector(0, 0, 1), Math.PI / 2) 'direction forward vector rotated 90 degree
                    Dim p As Vector = p2 + nm * radius
                    If j = 1 Then
                        KanalNoktaListesi1.Add(p)
                    Else
                        KanalNoktaListesi2.Add(p)
                    End If

                    Exit For

                End If
                vnm2 = (p3 - p2).norm
                ' Open first point: plain perpendicular offset from the first segment, with no
                ' corner adjustment.
                If i = 0 And Not _Closed Then
                    Dim nm = RotateVectorAxis(vnm2, New Vector(0, 0, 1), Math.PI / 2) 'direction forward vector rotated 90 degree
                    Dim p As Vector = p2 + nm * radius
                    If j = 1 Then
                        KanalNoktaListesi1.Add(p)
                    Else
                        KanalNoktaListesi2.Add(p)
                    End If

                Else
                    'açı hesabı için gerekli vectorlari bulum
                    vnm1 = (p1 - p2).norm
                    vnm2 = (p3 - p2).norm
                    Dim pol_vs = (p3 - p2).norm2 / 2
                    Dim b As Vector = (vnm2 + vnm1).norm

                    ' alpha is the angle between the bisector and the incoming direction, half the
                    ' corner angle. When the cross product's Z is negative, 2π − alpha is used,
                    ' which flips the sign of tan and so the shift direction.
                    Dim alpha = Math.Acos(vnm2.dot_product(b, vnm1))

                    Dim crossprodukt = crossProduct(vnm1, New Vector(0, 0, 0), vnm2)

                    If crossprodukt.Z < 0 Then alpha = 2 * Math.PI - alpha
                    Dim ss = RotateVectorAxis(vnm2, New Vector(0, 0, 1), Math.PI / 2)

                    ' The corner point moves sideways by radius, then along the outgoing direction
                    ' by radius/tan(alpha), landing where the two offset edges meet. Example: a
                    ' right angle gives alpha π/4 and tan 1, so the shift along the outgoing
                    ' segment equals the radius; a near-straight corner gives alpha near π/2 and
                    ' almost no shift.
                    Dim s As Vector = p2 + ss * radius + vnm2 * (radius / Math.Tan(alpha))

                    If j = 1 Then
                        KanalNoktaListesi1.Add(s)
                    Else
                        KanalNoktaListesi2.Add(s)

                    End If
                End If


            Next

        Next

    End Sub

    ''' <summary>
    ''' Returns the list object itself, not a copy, so callers share it; it is Nothing until
    ''' TopKanalNoktlarınıYarat has run.
    ''' </summary>
    Public Function GetKanalPointList1() As List(Of Vector)
        Return KanalNoktaListesi1
    End Function
    Public Function GetKanalPointList2() As List(Of Vector)
        Return KanalNoktaListesi2
    End Function

    ''' <summary>
    ''' Builds the info text: a header with the layer name, each point with its index and location,
    ''' then length and area, separated by YeniSatirHtml. It also stores the computed values in
    ''' _Lenght and _area.
    ''' </summary>
    Public Overrides Function GetList() As String
        Dim str As String
        Dim dto As Double
        str = myLang.Metinler.OpenGlModu
        str = myLang.Metinler.kapaliPolylinePenceresi
        str = str & myLang.Metinler.KatmanTxt & _Layer.Name & myLang.Metinler.YeniSatirHtml

        For i = 0 To Points.Count - 1
            str = str & myLang.Metinler.polyline_noktasi & i & " : " & Points(i).Location.ToString & myLang.Metinler.YeniSatirHtml
        Next

        dto = 0
        ' Length sums norm2 of the differences between consecutive vertexler from index 1. A
        ' closed shape adds the difference from the last entry back to vertexler(1).
        For i = 1 To (vertexler.Count - 2)
            dto = dto + (vertexler(i).Location - vertexler(i + 1).Location).norm2
        Next
        If Closed Then
            dto = dto + (vertexler(vertexler.Count - 1).Location - vertexler(1).Location).norm2
        End If
        _Lenght = dto

        ' Area is recomputed with CalcAreaNowell on every call.
        _area = CalcAreaNowell()

        str = str & myLang.Metinler.polyline_line_uzunlugu & _Lenght & myLang.Metinler.YeniSatirHtml
        str = str & myLang.Metinler.polyline_Alan & _area & myLang.Metinler.YeniSatirHtml


        Return str
    End Function

    ''' <summary>
    ''' Commits a move by adding dx, dy and dz to every Points location in place; vertexler is not
    ''' changed here.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        For i = 0 To Points.Count - 1
            Points(i).Location.X = Points(i).Location.X + dx
            Points(i).Location.Y = Points(i).Location.Y + dy
            Points(i).Location.Z = Points(i).Location.Z + dz
        Next

    End Sub

    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
    End Sub

    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
    End Sub

End Class
