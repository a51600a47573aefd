' Defines a hatch entity that fills closed boundary loops with a solid color, an image or a line
' pattern, in OpenGL and through GDI+ printing. Boundary pieces in Segments are chained into point
' loops by HatchRegionBul. HatchRegionSirala then nests contained loops under their containers as
' ChildRegions. RegenTriangulate fills each loop's triangle list, and regen compiles drawalt into
' the display list named by ID. Region and segment points are stored relative to Origin, so
' drawing translates by Origin and a plain move changes only Origin. The transform finishes
' rewrite the segment points and then rerun that same rebuild chain.
Imports System.ComponentModel
Imports System.Drawing
Imports Tao.OpenGl

''' <summary>
''' Holds both the boundary input (Segments) and everything derived from it (Regions, triangles,
''' bounding box, display list). The derived data has to be rebuilt in the order HatchRegionBul,
''' HatchRegionSirala, BBoxupdate, regen whenever Segments change, as RotateEnd, ScaleEnd and
''' MirrorEnd do.
''' </summary>
Public Class Hatch
    Inherits Entity
    ''' <summary>
    ''' Offset applied to every stored region and segment point: Draw translates by it, BBoxupdate
    ''' adds it to the local minimum, and hatchcizgiciz adds it when it turns spans into Line
    ''' entities.
    ''' </summary>
    Public Origin As Vector
    ''' <summary>
    ''' Key into Class1.HatchPatternsCollection. regen, drawalt and print2 overwrite it with "SOLID"
    ''' when the collection lacks it and HatchImage is False; when HatchImage is True it names an
    ''' image for ActiveDoc1.ImageLibrary.
    ''' </summary>
    Public _PatternName As String
    Public _border As Boolean
    ''' <summary>
    ''' Opacity for solid fills, passed to glColor4f and multiplied by 255 for the printed brush;
    ''' the full constructor sets it to 1.
    ''' </summary>
    Public _alpha As Double
    ''' <summary>
    ''' Pattern rotation in degrees; every drawing path multiplies it by PI/180, and RotateEnd adds
    ''' the rotation angle converted back to degrees.
    ''' </summary>
    Public HatchAngle As Double
    ''' <summary>
    ''' Multiplier on pattern offsets, spacings and dash lengths. The constructor turns 0 into 1,
    ''' and drawcizgiler, print2 and explodeHatch replace 0 with a twentieth of the bounding box
    ''' width, writing it back to this field.
    ''' </summary>
    Public HatchScale As Double
    ''' <summary>
    ''' Array grown one slot at a time by addTriangles; the drawing methods in this class read each
    ''' region's own triangles list instead.
    ''' </summary>
    Public Triangles(0) As TriangleEski
    Public OzelRenk As Integer
    ''' <summary>
    ''' Collection of reginfo (1-based). Right after HatchRegionBul it holds every loop. After
    ''' HatchRegionSirala it holds only the outer loops, and contained loops are reachable only
    ''' through their container's ChildRegions.
    ''' </summary>
    Public Regions As New Collection
    ''' <summary>
    ''' Boundary pieces (SegmentlerStr) keyed by the string of each SecimID. Each piece's points
    ''' collection is 1-based and Origin-relative, and Kullanildi marks a piece already consumed
    ''' while Segmentleriolustur chains a loop.
    ''' </summary>
    Public Segments As New Collection
    Dim CutOff As Double = 1000
    Public HatchImage As Boolean
    ''' <summary>
    ''' Scratch list of crossing points shared by both KenarKesisimTest_duzcizgi methods. Each call
    ''' clears it first and empties it while sorting, so its content means something only during one
    ''' call.
    ''' </summary>
    Dim ERarr As New List(Of Vector)
    ''' <summary>
    ''' Read by hatchcizgiciz: False sends spans to OpenGL as vertices, True turns them into new
    ''' Line entities in the active document.
    ''' </summary>
    Public explodeMode As Boolean
    ''' <summary>
    ''' Scratch Circle and Arc (together with ay2 below) whose center, radius and angles are
    ''' overwritten from the current boundary piece before each line-circle intersection call.
    ''' </summary>
    Dim cirkl1 As New Circle
    Dim ay2 As New Arc

    ''' <summary>
    ''' Leaves Regions and Segments as their empty initial collections and every other field at its
    ''' default.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Regions is still the empty collection from its initializer here, so the RegenTriangulate
    ''' call returns at once. Loops appear only after Segments are filled and HatchRegionBul runs.
    ''' </summary>
    Public Sub New(ByVal Type As Integer, ByVal ID As Integer, ByVal Origin1 As Vector, ByVal Points() As PolylineVertex,
                   ByVal LayerName As Layers, ByVal colors As AciColor, ByVal CizgiTip As CizgiTipi,
                   ByVal HatchPattern As String, ByVal angle1 As Double, ByVal scale1 As Double,
                   ByVal lineweight1 As LineWeight)

        Me.Type = EntityType.Hatch
        Me.ID = ID
        _Layer = LayerName
        _Color = colors
        _PatternName = HatchPattern
        ' A zero scale would place every line of a pattern family at the same offset, so it
        ' becomes 1.
        If scale1 = 0 Then scale1 = 1
        _alpha = 1
        HatchScale = scale1
        HatchAngle = angle1
        Origin = Origin1
        MyLineType = CizgiTip
        _LineTypeScale = 1
        _LineWeight = lineweight1
        RegenTriangulate()
        InitEntity(Me)
    End Sub

    ''' <summary>
    ''' Takes the min and max over the points of every loop in Regions, then shifts the minimum by
    ''' Origin, so the box is in world coordinates while the points stay local. Example: points
    ''' (0,0) and (10,5) with Origin (100,0) give X=100, Y=0, Width=10, Height=5. With no regions, a
    ''' fixed 80 by 80 box from (-40,-40) is used, and Origin is not added.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        If Regions.Count = 0 Then
            BOundingBox.X = -40
            BOundingBox.Y = -40
            BOundingBox.Width = 80
            BOundingBox.Height = 80
        Else
            Dim a1, a2 As New Vector
            ' a2 starts far above any coordinate and serves as the running minimum; a1 starts far
            ' below any coordinate and serves as the running maximum.
            a2.X = 100000000000
            a2.Y = 100000000000
            a1.X = -100000000000
            a1.Y = -100000000000
            Dim dx, dy As Double
            For i = 1 To Regions.Count
                Dim reg As reginfo = Regions(i)
                For j = 0 To reg.SegmentPtler.Count - 1
                    Dim pt = reg.SegmentPtler(j)
                    If a2.X > pt.X Then a2.X = pt.X
                    If a2.Y > pt.Y Then a2.Y = pt.Y
                    If a1.X < pt.X Then a1.X = pt.X
                    If a1.Y < pt.Y Then a1.Y = pt.Y
                Next
            Next

            dx = Math.Abs(a2.X - a1.X)
            dy = Math.Abs(a2.Y - a1.Y)
            ' A loop that is flat in one axis would give a zero side, which print2 scales an image
            ' by and the pattern code uses for spacing; anything under 0.001 becomes 0.01.
            If dx < 0.001 Then dx = 0.01
            If dy < 0.001 Then dy = 0.01
            BOundingBox.X = a2.X + Origin.X
            BOundingBox.Y = a2.Y + Origin.Y
            BOundingBox.Width = dx
            BOundingBox.Height = dy
        End If
    End Sub

    ''' <summary>
    ''' Pushes a matrix translated by Origin so the Origin-relative points land in world space, and
    ''' pops it at the end. Below scaleFactor 0.01, or while ColorDrawingYapiliyor, the pattern is
    ''' ignored and each loop is filled with its triangles. Otherwise a hatch with positive ID that
    ''' is not selected replays the display list compiled by regen, and any other hatch draws live
    ''' through drawalt. A selected hatch also gets an outline of each outer loop.
    ''' </summary>
    Overrides Sub Draw()
        If Not Regions Is Nothing Then
            Gl.glDisable(Gl.GL_CULL_FACE)
            Gl.glPolygonMode(Gl.GL_FRONT, Gl.GL_FILL) 'NONE NEEDED BUT SAFETY
            ' The stencil is cleared and disabled on entry because drawstencil leaves stencil
            ' contents behind, and a leftover mask from another hatch would hide parts of this
            ' one.
            Gl.glClear(Gl.GL_STENCIL_BUFFER_BIT) 'NONE NEEDED BUT SAFETY
            Gl.glDisable(Gl.GL_STENCIL_TEST) 'NONE NEEDED BUT SAFETY

            Gl.glPushMatrix()
            Gl.glTranslated(Origin.X, Origin.Y, Origin.Z)

            ' Both the tiny-zoom case and color-pick drawing take this plain fill path, which
            ' needs nothing but the triangle lists.
            If scaleFactor < 0.01 Or ColorDrawingYapiliyor Then
                If ColorDrawing = False Then Gl.glColor4f(colorActivedrawingcolor.gl_r, colorActivedrawingcolor.gl_g, colorActivedrawingcolor.gl_b, _alpha)
                Gl.glPolygonMode(Gl.GL_FRONT, Gl.GL_FILL)
                For Each Region As reginfo In Regions
                    ' RegenTriangulate rebuilds the triangles of every loop, not just this one, so
                    ' later loops in the same pass already have lists.
                    If Region.triangles Is Nothing Then RegenTriangulate()
                    If Not Region.triangles Is Nothing Then ' alan cok kucuk ise triangle listesi bos olabiliyor
                        Gl.glBegin(Gl.GL_TRIANGLES)
                        For k = 0 To Region.triangles.Count - 1
                            Dim tr1 = Region.triangles(k)
                            Dim t = Region.triangles(k)
                            Dim t1 = Region.triangles(k)
                            Dim p1 As Vector = Region.SegmentPtler(Region.triangles(k).P1)
                            Dim p2 As Vector = Region.SegmentPtler(Region.triangles(k).P2)
                            Dim p3 As Vector = Region.SegmentPtler(Region.triangles(k).P3)
                            Gl.glVertex2f(p1.X, p1.Y)
                            Gl.glVertex2f(p2.X, p2.Y)
                            Gl.glVertex2f(p3.X, p3.Y)
                        Next
                        Gl.glEnd()
                    End If
                Next

            Else
                'drawing
                If ID > 0 And ColorDrawingYapiliyor = False Then
                    'display list
                    If Selected = False Then
                        ' The list holds whatever drawalt produced at the last regen, which is why
                        ' every property setter that affects appearance calls regen.
                        Gl.glCallList(ID)
                    Else
                        drawalt()
                    End If
                Else
                    'regen
                    drawalt()
                End If

            End If
            ' Only outer loops are outlined, in the current GL color; holes listed in ChildRegions
            ' get no outline.
            If Selected Then
                For Each region As reginfo In Regions
                    Gl.glBegin(Gl.GL_LINE_LOOP)
                    For j = 0 To region.SegmentPtler.Count - 1
                        Dim pt = region.SegmentPtler(j)
                        Gl.glVertex3f(pt.X, pt.Y, 0)
                    Next
                    Gl.glEnd()
                Next
            End If
            Gl.glPopMatrix()

        End If
    End Sub

    ''' <summary>
    ''' Clips one dash from p1 to p2 against MainRegion1 and emits at most one piece through
    ''' hatchcizgiciz, returning True when it does. If neither end passes TestPtinPolygon for the
    ''' outer loop, nothing is drawn. Otherwise the first child loop holding an end decides the
    ''' outcome. With no child involved, a dash with both ends inside is drawn whole only if
    ''' KenarKesisimTest finds no boundary crossing, and a dash with one end inside is cut at that
    ''' crossing. The crossing is the first one KenarKesisimContour meets in Segments order, not
    ''' necessarily the nearest.
    ''' </summary>
    Private Function HatchEdgeDrawTest(ByVal p1 As Vector, ByVal p2 As Vector, ByVal MainRegion1 As reginfo) As Boolean
        Dim IntersPt As New Vector

        Dim basp1 = TestPtinPolygon(MainRegion1.SegmentPtler, p1)
        Dim basp2 = TestPtinPolygon(MainRegion1.SegmentPtler, p2)
        If basp1 = True Or basp2 = True Then
            'decide at newpt1
            For Each child1 As reginfo In MainRegion1.ChildRegions
                Dim bchild1 As Boolean = TestPtinPolygon(child1.SegmentPtler, p1)
                Dim bchild2 As Boolean = TestPtinPolygon(child1.SegmentPtler, p2)
                ' Both ends inside the same hole means the dash is hidden and no later child is
                ' examined.
                If bchild1 = True And bchild2 = True Then Return False
                If bchild1 = True Then
                    If KenarKesisimTest(p1, p2, IntersPt) = True Then
                        p1 = IntersPt
                        ' The cut piece is kept only when its midpoint is still inside the outer
                        ' loop. Example: p1 (1,0) in a hole whose edge is crossed at (2,0) and p2
                        ' (4,0) gives piece (2,0)-(4,0) with midpoint (3,0) to test.
                        Dim newpt1 As Vector = (p1 + p2) / 2
                        If TestPtinPolygon(MainRegion1.SegmentPtler, newpt1) = True Then
                            hatchcizgiciz(p1, p2)

                            Return True
                        End If
                    End If
                    Return False
                End If
                If bchild2 = True Then
                    If KenarKesisimTest(p1, p2, IntersPt) = True Then
                        p2 = IntersPt
                        Dim newpt1 As Vector = (p1 + p2) / 2
                        If TestPtinPolygon(MainRegion1.SegmentPtler, newpt1) = True Then
                            hatchcizgiciz(p1, p2)

                            Return True
                        End If
                    End If
                    Return False
                End If
            Next

            If basp1 = True And basp2 = True Then
                ' A dash with both ends inside that still crosses the boundary, such as one
                ' spanning a notch of a concave outline, is dropped whole; Exit Function returns
                ' False.
                If KenarKesisimTest(p1, p2, IntersPt) = True Then Exit Function
                hatchcizgiciz(p1, p2)

                Return True
            End If
            'sadece basp1 veya basp2
            If basp1 = True Then
                If KenarKesisimTest(p1, p2, IntersPt) = True Then
                    p2 = IntersPt
                    Dim newpt1 As Vector = (p1 + p2) / 2
                    If TestPtinPolygon(MainRegion1.SegmentPtler, newpt1) = True Then
                        hatchcizgiciz(p1, p2)
                        Return True
                    End If
                End If
                Exit Function
            End If
            If basp2 = True Then
                If KenarKesisimTest(p1, p2, IntersPt) = True Then
                    p1 = IntersPt
                    Dim newpt1 As Vector = (p1 + p2) / 2
                    If TestPtinPolygon(MainRegion1.SegmentPtler, newpt1) = True Then
                        hatchcizgiciz(p1, p2)
                        Return True
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' When explodeMode is False, this only issues two glVertex2f calls in local coordinates, so
    ''' the caller must already be inside a glBegin block with line primitives. When it is True,
    ''' each span becomes a world-space Line (Origin added) with a new GetGlID and the hatch's
    ''' layer, color, line type and weight. That Line is added to ActiveDoc1.Entities as an
    ''' UndoRedoEvent.Yeni change.
    ''' </summary>
    Public Sub hatchcizgiciz(p1 As Vector, p2 As Vector)
        If explodeMode = False Then
            Gl.glVertex2f(p1.X, p1.Y)
            Gl.glVertex2f(p2.X, p2.Y)
        Else
            Dim line1 As New Line(p1 + Origin, p2 + Origin, 1, GetGlID, _Layer, _Color, MyLineType, _LineWeight)
            line1.BBoxupdate()
            ActiveDoc1.Entities.Add(line1, Nothing, Nothing, UndoRedoEvent.Yeni, ActiveDoc1.Layers)
        End If

    End Sub
    ''' <summary>
    ''' Same decision steps as HatchEdgeDrawTest, except that the outer loop is tested through the
    ''' SegmentPtler array passed in, and pieces go to GDI+ instead of hatchcizgiciz. Each end is
    ''' mapped as x*scale1.X - panpt.X and y*scale1.Y - panpt.Y, then drawn with y negated because
    ''' GDI+ y grows downward. Example: (2,3) with scale (10,10) and pan (5,5) maps to (15,25) and
    ''' is drawn at (15,-25).
    ''' </summary>
    Public Function HatchEdgeDrawTest_Print(ByVal MainRegion1 As reginfo, ByVal p1 As Vector, ByVal p2 As Vector, ByVal SegmentPtler() As Vector, ByVal scale1 As Vector, ByVal panpt As Vector,
                                            gr As Drawing.Graphics, ByVal pen1 As System.Drawing.Pen) As Boolean

        Dim IntersPt As New Vector
        Dim basp1 = TestPtinPolygon(SegmentPtler, p1)
        Dim basp2 = TestPtinPolygon(SegmentPtler, p2)
        If basp1 = True Or basp2 = True Then
            'decide at newpt1
            For j = 1 To MainRegion1.ChildRegions.Count
                Dim child1 As reginfo = MainRegion1.ChildRegions(j)
                Dim bchild1 As Boolean = TestPtinPolygon(child1.SegmentPtler, p1)
                Dim bchild2 As Boolean = TestPtinPolygon(child1.SegmentPtler, p2)
                ' A dash lying wholly in this hole is dropped without checking further holes.
                If bchild1 = True And bchild2 = True Then Return False
                If bchild1 = True Then
                    If KenarKesisimTest(p1, p2, IntersPt) = True Then
                        p1 = IntersPt
                        Dim newpt1 As Vector = (p1 + p2) / 2
                        If TestPtinPolygon(SegmentPtler, newpt1) = True Then
                            Dim point1 As New PointF(p1.X * scale1.X - panpt.X, p1.Y * scale1.Y - panpt.Y)
                            Dim point2 As New PointF(p2.X * scale1.X - panpt.X, p2.Y * scale1.Y - panpt.Y)
                            gr.DrawLine(pen1, point1.X, -point1.Y, point2.X, -point2.Y)
                            Return True
                        End If
                    End If
                    Return False
                End If
                If bchild2 = True Then
                    If KenarKesisimTest(p1, p2, IntersPt) = True Then
                        p2 = IntersPt
                        Dim newpt1 As Vector = (p1 + p2) / 2
                        If TestPtinPolygon(SegmentPtler, newpt1) = True Then
                            Dim point1 As New PointF(p1.X * scale1.X - panpt.X, p1.Y * scale1.Y - panpt.Y)
                            Dim point2 As New PointF(p2.X * scale1.X - panpt.X, p2.Y * scale1.Y - panpt.Y)
                            gr.DrawLine(pen1, point1.X, -point1.Y, point2.X, -point2.Y)
                            Return True
                        End If
                    End If
                    Return False
                End If
            Next

            ' Both ends inside and no crossing found means the dash is drawn unchanged; any
            ' crossing drops it.
            If basp1 = True And basp2 = True Then
                If KenarKesisimTest(p1, p2, IntersPt) = True Then Exit Function
                Dim point1 As New PointF(p1.X * scale1.X - panpt.X, p1.Y * scale1.Y - panpt.Y)
                Dim point2 As New PointF(p2.X * scale1.X - panpt.X, p2.Y * scale1.Y - panpt.Y)
                gr.DrawLine(pen1, point1.X, -point1.Y, point2.X, -point2.Y)
                Return True
            End If
            'sadece basp1 veya basp2
            If basp1 = True Then
                If KenarKesisimTest(p1, p2, IntersPt) = True Then
                    p2 = IntersPt
                    Dim newpt1 As Vector = (p1 + p2) / 2
                    If TestPtinPolygon(SegmentPtler, newpt1) = True Then
                        Dim point1 As New PointF(p1.X * scale1.X - panpt.X, p1.Y * scale1.Y - panpt.Y)
                        Dim point2 As New PointF(p2.X * scale1.X - panpt.X, p2.Y * scale1.Y - panpt.Y)
                        gr.DrawLine(pen1, point1.X, -point1.Y, point2.X, -point2.Y)
                        Return True
                    End If
                End If
                Exit Function
            End If
            If basp2 = True Then
                If KenarKesisimTest(p1, p2, IntersPt) = True Then
                    p1 = IntersPt
                    Dim newpt1 As Vector = (p1 + p2) / 2
                    If TestPtinPolygon(SegmentPtler, newpt1) = True Then
                        Dim point1 As New PointF(p1.X * scale1.X - panpt.X, p1.Y * scale1.Y - panpt.Y)
                        Dim point2 As New PointF(p2.X * scale1.X - panpt.X, p2.Y * scale1.Y - panpt.Y)
                        gr.DrawLine(pen1, point1.X, -point1.Y, point2.X, -point2.Y)
                        Return True
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Clips one long straight hatch line against the whole boundary. Every crossing with a
    ''' boundary piece goes into ERarr: line pieces, polyline edges, both circle hits, and arc hits
    ''' that fall within the arc's angle span. Points ERarr.Contains already reports are not added
    ''' again. The points are then sorted by distance from the line start, and consecutive pairs
    ''' become candidate spans. A span is drawn when its midpoint is inside mainregion1's outer loop
    ''' and in no child loop. Returns False only when nothing was hit.
    ''' </summary>
    Function KenarKesisimTest_duzcizgi(ByVal cizgNok_Start As Vector, ByVal cizgNok_end As Vector, ByVal mainregion1 As reginfo) As Boolean
        Dim IntersPt As New Vector
        Dim deger1 As Vector
        Dim paralel1, paralel2 As Boolean
        Dim sNok, eNok As Vector
        ERarr.Clear()
        For Each seg As SegmentlerStr In Segments
            Select Case seg.Obje.type
                Case EntityType.Line
                    ' A line piece contributes its first two stored points (the collection is
                    ' 1-based).
                    sNok = seg.points(1)
                    eNok = seg.points(2)
                    Dim intersection As Boolean = intersection_line_line_no_bbox(cizgNok_Start, cizgNok_end, sNok, eNok, IntersPt, paralel1)
                    If intersection Then ' kesişim varsa hangi noktada olduğunu bul
                        If IntersectionBoundControl(cizgNok_Start, cizgNok_end, sNok, eNok, IntersPt) = True Then
                            If ERarr.Contains(IntersPt) = False Then ERarr.Add(IntersPt)
                        End If
                    End If
                Case EntityType.PolyLine
                    Dim p1 As PolyLineObj = seg.Obje
                    ' A polyline with n stored points gives n-1 edges, from point i0 to point
                    ' i0+1.
                    For i0 = 1 To seg.points.Count - 1
                        sNok = seg.points(i0)
                        eNok = seg.points(i0 + 1)
                        Dim intersection As Boolean = intersection_line_line_no_bbox(cizgNok_Start, cizgNok_end, sNok, eNok, IntersPt, paralel2)
                        If intersection Then ' kesişim varsa hangi noktada olduğunu bul

                            If IntersectionBoundControl(cizgNok_Start, cizgNok_end, sNok, eNok, IntersPt) = True Then
                                If ERarr.Contains(IntersPt) = False Then ERarr.Add(IntersPt)
                            End If
                        End If
                    Next
                Case EntityType.Circle
                    cirkl1.Center = seg.Obje.Center
                    cirkl1._radius = seg.Obje._Radius

                    If intersection_line_circle(cizgNok_Start, cizgNok_end, cirkl1, deger1, IntersPt) Then
                        ' A circle has no endpoints of its own, so a 2 by 2 box around each hit is
                        ' passed to IntersectionBoundControl as the second segment's bounds.
                        If IntersectionBoundControl(cizgNok_Start, cizgNok_end, deger1 + New Vector(-1, -1, 0), deger1 + New Vector(1, 1, 0), deger1) Then
                            If ERarr.Contains(deger1) = False Then ERarr.Add(deger1)
                        End If
                        If IntersectionBoundControl(cizgNok_Start, cizgNok_end, IntersPt + New Vector(-1, -1, 0), IntersPt + New Vector(1, 1, 0), IntersPt) Then
                            If ERarr.Contains(IntersPt) = False Then ERarr.Add(IntersPt)
                        End If
                    End If

                Case EntityType.Arc
                    ay2.Center = seg.Obje.Center
                    ay2._Radius = seg.Obje._Radius
                    ay2._StartAngle = seg.Obje._StartAngle
                    ay2._EndAngle = seg.Obje._EndAngle
                    If intersection_line_circle(cizgNok_Start, cizgNok_end, ay2, deger1, IntersPt) Then
                        Dim ai1 = ay2._StartAngle
                        Dim ai2 = ay2._EndAngle
                        ' An arc that crosses angle 0 has its end pushed up by 2π. Example: start
                        ' 5.5 and end 0.5 become 5.5 to 6.783. A hit at 0.2 rad then fails the
                        ' plain test, but 0.2 + 2π = 6.483 passes the retry.
                        If ai1 > ai2 Then ai2 = ai2 + 2 * Math.PI
                        Dim yxvec As New Vector(1, 0, 0)
                        Dim outangle As Double
                        ' GetAngle's result is scaled by π/180 so it can be compared with the
                        ' arc's start and end angles in radians.
                        outangle = GetAngle(yxvec, (deger1 - ay2.Center).norm) * Math.PI / 180
                        Dim anglecont As Boolean = False
                        If outangle >= ai1 And outangle <= ai2 AndAlso ERarr.Contains(deger1) = False Then
                            ERarr.Add(deger1)
                            anglecont = True
                        End If
                        ' anglecont stops the +2π retry for the first hit once it has already been
                        ' accepted.
                        If ai2 > 2 * Math.PI And anglecont = False Then
                            outangle = outangle + 2 * Math.PI
                            If outangle >= ai1 And outangle <= ai2 Then
                                If ERarr.Contains(deger1) = False Then ERarr.Add(deger1)
                            End If
                        End If
                        yxvec = New Vector(1, 0, 0)
                        outangle = GetAngle(yxvec, (IntersPt - ay2.Center).norm) * Math.PI / 180
                        If outangle >= ai1 And outangle <= ai2 Then
                            If ERarr.Contains(IntersPt) = False Then ERarr.Add(IntersPt)
                        End If
                        If ai2 > 2 * Math.PI Then
                            outangle = outangle + 2 * Math.PI
                            If outangle >= ai1 And outangle <= ai2 Then
                                If ERarr.Contains(IntersPt) = False Then ERarr.Add(IntersPt)
                            End If
                        End If

                    End If
            End Select
        Next

        ' With no crossing at all there is nothing to pair, so nothing is drawn.
        If ERarr.Count = 0 Then Return False

        Dim vec1 = (cizgNok_end - cizgNok_Start).norm
        Dim ERarr1 As New Collection
        Dim cpt1 = cizgNok_Start
        ' Selection sort by distance from the line start; cpt1 never moves, so each pass takes the
        ' remaining point nearest the start. Example: hits at x = 7, 2, 5 on a line starting at x
        ' = 0 end up in ERarr1 as 2, 5, 7.
        While ERarr.Count <> 0
            Dim dis1 As Double = 10000000000000
            Dim nearestIndex As Integer = 0
            For i = 0 To ERarr.Count - 1
                Dim vec2 = (cpt1 - ERarr(i))
                Dim vec3 = vec2.norm2
                If vec3 < dis1 Then dis1 = vec3 : nearestIndex = i
            Next
            ' ERarr1 is a VB Collection and therefore 1-based, which is why the pairing loop below
            ' runs from 1 to Count-1 and reads items i and i+1.
            ERarr1.Add(ERarr(nearestIndex))
            ERarr.Remove(ERarr(nearestIndex))
        End While
        ' Pairs are checked in order. After a pair is drawn, i is bumped so the loop's own step
        ' lands two items later, skipping the gap pair between two drawn spans. Example: a square
        ' crossed at x = 0 and 10, with a hole crossed at 4 and 6, sorts to 0, 4, 6, 10. Pair
        ' (0,4) is drawn, then the loop jumps to pair (6,10), which is drawn too.
        For i = 1 To ERarr1.Count - 1

            Dim pt1 = ERarr1(i)
            Dim pt2 = ERarr1(i + 1)
            Dim outPt As Vector = (pt1 + pt2) / 2
            If TestPtinPolygon(mainregion1.SegmentPtler, outPt) = True Then
                Dim binchildreg As Boolean = False

                For Each child1 As reginfo In mainregion1.ChildRegions
                    If TestPtinPolygon(child1.SegmentPtler, outPt) = True Then
                        binchildreg = True
                        Exit For
                    End If
                Next

                If binchildreg = False Then
                    ' The colon joins two statements: emit the span, then advance past its end
                    ' point.
                    hatchcizgiciz(pt1, pt2) : i = i + 1
                End If
            End If
        Next
        ERarr1 = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Print counterpart of KenarKesisimTest_duzcizgi, with the same crossing collection, sorting
    ''' and pairing. Span midpoints are tested against the caller's myBoundingBox point array
    ''' instead of the region's own outline, and the spans are drawn with gr.DrawLine using the
    ''' scale, pan and y-negation of the other print methods.
    ''' </summary>
    Function KenarKesisimTest_duzcizgi_print(ByVal Mainregion1 As reginfo, ByVal cizgNok_Start As Vector, ByVal cizgNok_end As Vector,
                   ByVal myBoundingBox() As Vector, ByVal scale1 As Vector, ByVal panpt As Vector, gr As Drawing.Graphics, ByVal pen1 As System.Drawing.Pen) As Boolean

        Dim sNok, eNok As Vector
        Dim deger1 As Vector
        Dim paralel1, paralel2 As Boolean
        Dim IntersPt As New Vector
        ERarr.Clear()
        For Each Seg As SegmentlerStr In Segments
            Select Case Seg.Obje.type
                Case EntityType.Line
                    sNok = Seg.points(1)
                    eNok = Seg.points(2)
                    Dim intersection As Boolean = intersection_line_line_no_bbox(cizgNok_Start, cizgNok_end, sNok, eNok, IntersPt, paralel1)
                    If intersection Then ' kesişim varsa hangi noktada olduğunu bul
                        If IntersectionBoundControl(cizgNok_Start, cizgNok_end, sNok, eNok, IntersPt) = True Then
                            If ERarr.Contains(IntersPt) = False Then ERarr.Add(IntersPt)
                        End If
                    End If
                Case EntityType.PolyLine
                    Dim p1 As PolyLineObj = Seg.Obje
                    For i0 = 1 To Seg.points.Count - 1
                        sNok = Seg.points(i0)
                        eNok = Seg.points(i0 + 1)
                        Dim intersection As Boolean = intersection_line_line_no_bbox(cizgNok_Start, cizgNok_end, sNok, eNok, IntersPt, paralel2)
                        If intersection Then ' kesişim varsa hangi noktada olduğunu bul
                            If IntersectionBoundControl(cizgNok_Start, cizgNok_end, sNok, eNok, IntersPt) = True Then
                                If ERarr.Contains(IntersPt) = False Then ERarr.Add(IntersPt)
                            End If
                        End If
                    Next
                Case EntityType.Circle
                    cirkl1.Center = Seg.Obje.Center
                    cirkl1._radius = Seg.Obje._Radius
                    If intersection_line_circle(cizgNok_Start, cizgNok_end, cirkl1, deger1, IntersPt) Then
                        If IntersectionBoundControl(cizgNok_Start, cizgNok_end, deger1 + New Vector(-1, -1, 0), deger1 + New Vector(1, 1, 0), deger1) Then
                            If ERarr.Contains(deger1) = False Then ERarr.Add(deger1)
                        End If
                        If IntersectionBoundControl(cizgNok_Start, cizgNok_end, IntersPt + New Vector(-1, -1, 0), IntersPt + New Vector(1, 1, 0), IntersPt) Then
                            If ERarr.Contains(IntersPt) = False Then ERarr.Add(IntersPt)
                        End If
                    End If
                Case EntityType.Arc
                    ay2.Center = Seg.Obje.Center
                    ay2._Radius = Seg.Obje._Radius
                    ay2._StartAngle = Seg.Obje._StartAngle
                    ay2._EndAngle = Seg.Obje._EndAngle
                    If intersection_line_circle(cizgNok_Start, cizgNok_end, ay2, deger1, IntersPt) Then
                        Dim ai1 = ay2._StartAngle
                        Dim ai2 = ay2._EndAngle
                        If ai1 > ai2 Then ai2 = ai2 + 2 * Math.PI
                        Dim yxvec As New Vector(1, 0, 0)
                        Dim outangle As Double
                        outangle = GetAngle(yxvec, (deger1 - ay2.Center).norm) * Math.PI / 180
                        Dim anglecont As Boolean = False
                        If outangle >= ai1 And outangle <= ai2 AndAlso ERarr.Contains(deger1) = False Then
                            ERarr.Add(deger1)
                            anglecont = True
                        End If
                        If ai2 > 2 * Math.PI And anglecont = False Then
                            outangle = outangle + 2 * Math.PI
                            If outangle >= ai1 And outangle <= ai2 Then
                                If ERarr.Contains(deger1) = False Then ERarr.Add(deger1)
                            End If
                        End If
                        yxvec = New Vector(1, 0, 0)
                        outangle = GetAngle(yxvec, (IntersPt - ay2.Center).norm) * Math.PI / 180
                        If outangle >= ai1 And outangle <= ai2 Then
                            If ERarr.Contains(IntersPt) = False Then ERarr.Add(IntersPt)
                        End If
                        If ai2 > 2 * Math.PI Then
                            outangle = outangle + 2 * Math.PI
                            If outangle >= ai1 And outangle <= ai2 Then
                                If ERarr.Contains(IntersPt) = False Then ERarr.Add(IntersPt)
                            End If
                        End If

                    End If
            End Select
        Next

        If ERarr.Count = 0 Then Return False

        Dim vec1 = (cizgNok_end - cizgNok_Start).norm
        Dim ERarr1 As New Collection
        Dim cpt1 = cizgNok_Start
        While ERarr.Count <> 0
            Dim dis1 As Double = 10000000000000
            Dim nearestIndex As Integer = 0
            For i = 0 To ERarr.Count - 1
                Dim vec2 = (cpt1 - ERarr(i))
                Dim vec3 = vec2.norm2
                If vec3 < dis1 Then dis1 = vec3 : nearestIndex = i
            Next
            ERarr1.Add(ERarr(nearestIndex))
            ERarr.Remove(ERarr(nearestIndex))
        End While

        For i = 1 To ERarr1.Count - 1

            Dim pt1 = ERarr1(i)
            Dim pt2 = ERarr1(i + 1)
            Dim outPt As Vector = (pt1 + pt2) / 2
            ' myBoundingBox is used as a polygon outline here, so only midpoints inside the
            ' caller's outline qualify.
            If TestPtinPolygon(myBoundingBox, outPt) = True Then

                Dim binchildreg As Boolean = False
                'child region kontrol
                For j = 1 To Mainregion1.ChildRegions.Count
                    Dim child1 As reginfo = Mainregion1.ChildRegions(j)
                    ' The loop stops at the first hole containing the midpoint; binchildreg then
                    ' stays True and the span is skipped.
                    binchildreg = TestPtinPolygon(child1.SegmentPtler, outPt)
                    If binchildreg = True Then Exit For
                Next
                If binchildreg = False Then

                    Dim pt11 As New System.Drawing.PointF(pt1.X * scale1.X - panpt.X, pt1.Y * scale1.Y - panpt.Y)
                    Dim pt22 As New Drawing.PointF(pt2.X * scale1.X - panpt.X, pt2.Y * scale1.Y - panpt.Y)
                    gr.DrawLine(pen1, pt11.X, -pt11.Y, pt22.X, -pt22.Y)
                    ' Same skip as in the screen version: after a drawn span, the following gap
                    ' pair is not examined.
                    i = i + 1
                End If
            End If
        Next
        ERarr1 = Nothing

        Return True
    End Function

    ''' <summary>
    ''' Thin wrapper over KenarKesisimContour: Out is written only on True, so on False the caller's
    ''' variable keeps its previous value.
    ''' </summary>
    Public Function KenarKesisimTest(ByVal p1 As Vector, ByVal p2 As Vector, ByRef Out As Vector) As Boolean

        Dim IntersPt As New Vector
        If KenarKesisimContour(p1, p2, IntersPt) Then


            Out = IntersPt
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Scratch endpoints of the boundary edge currently being tested by KenarKesisimContour.
    ''' </summary>
    Dim spt, ept As Vector

    ''' <summary>
    ''' Walks Segments in collection order and returns the first crossing that
    ''' IntersectionBoundControl accepts. When the segment crosses several pieces, the one reported
    ''' depends on their order, not their distance. Line pieces use the Line entity's StartPt and
    ''' EndPt instead of the stored points, and polyline pieces use the entity's vertexler.
    ''' </summary>
    Public Function KenarKesisimContour(ByVal cizgNok_Start As Vector, ByVal cizgNok_end As Vector, ByRef Out As Vector) As Boolean

        Dim IntersPt As Vector
        Dim paralel1, paralel2 As Boolean

        For Each seg As SegmentlerStr In Segments
            Select Case seg.Obje.type
                Case EntityType.Line

                    Dim ln As Line = seg.Obje
                    spt = ln.StartPt
                    ept = ln.EndPt

                    IntersPt = New Vector
                    If intersection_line_line_no_bbox(cizgNok_Start, cizgNok_end, spt, ept, IntersPt, paralel1) Then

                        If IntersectionBoundControl(cizgNok_Start, cizgNok_end, spt, ept, IntersPt) = True Then
                            Out = IntersPt
                            Return True
                        End If
                    End If
                    IntersPt = New Vector

                Case EntityType.PolyLine

                    Dim p1 As PolyLineObj = seg.Obje
                    ' The vertex list is built on demand before it is read.
                    If p1.vertexler Is Nothing Then p1.regenVertex()
                    ' With five vertices this tests edges 1-2, 2-3 and 3-4.
                    For i1 = 1 To p1.vertexler.Count - 2
                        spt = p1.vertexler(i1).Location
                        ept = p1.vertexler(i1 + 1).Location
                        IntersPt = New Vector
                        If intersection_line_line_no_bbox(cizgNok_Start, cizgNok_end, spt, ept, IntersPt, paralel2) Then
                            If IntersectionBoundControl(cizgNok_Start, cizgNok_end, spt, ept, IntersPt) = True Then
                                Out = IntersPt
                                Return True
                            End If
                        End If
                        IntersPt = New Vector
                    Next

                Case EntityType.Circle
                    cirkl1.Center = seg.Obje.Center
                    cirkl1._radius = seg.Obje._Radius

                    Dim newpt1, newpt2 As New Vector
                    If intersection_line_circle(cizgNok_Start, cizgNok_end, cirkl1, newpt1, newpt2) = True Then
                        ' Circle hits get a 0.2 by 0.2 box as the second segment's bounds, smaller
                        ' than the 2 by 2 box used for arcs below.
                        If IntersectionBoundControl(cizgNok_Start, cizgNok_end, newpt1 + New Vector(-0.1, -0.1, 0), newpt1 + New Vector(0.1, 0.1, 0), newpt1) = True Then
                            Out = newpt1
                            Return True
                        End If
                        If IntersectionBoundControl(cizgNok_Start, cizgNok_end, newpt2 + New Vector(-0.1, -0.1, 0), newpt2 + New Vector(0.1, 0.1, 0), newpt2) = True Then
                            Out = newpt2
                            Return True
                        End If
                    End If
                Case EntityType.Arc
                    ay2.Center = seg.Obje.Center
                    ay2._Radius = seg.Obje._Radius
                    ay2._StartAngle = seg.Obje._StartAngle
                    ay2._EndAngle = seg.Obje._EndAngle
                    Dim outpt1 As New Vector
                    Dim outpt2 As New Vector
                    If intersection_line_circle(cizgNok_Start, cizgNok_end, ay2, outpt1, outpt2) = True Then
                        Dim a1 = ay2._StartAngle
                        Dim a2 = ay2._EndAngle
                        ' Same wrap as in the straight-line test: an arc over angle 0 has its end
                        ' raised by 2π.
                        If a1 > a2 Then a2 = a2 + 2 * Math.PI
                        Dim vec1 As New Vector(1, 0, 0)
                        Dim outangle As Double = GetAngle(vec1, (outpt1 - ay2.Center).norm) * Math.PI / 180
                        ' For a wrapping arc, each hit is first tried with +2π added to its angle.
                        ' If neither is accepted, outangle is reset to the first hit's angle so
                        ' the plain-range tests below still see both hits.
                        If a2 > 2 * Math.PI Then
                            If outangle + 2 * Math.PI >= a1 And outangle + 2 * Math.PI <= a2 Then
                                If IntersectionBoundControl(cizgNok_Start, cizgNok_end, outpt1 + New Vector(-1, -1, 0), outpt1 + New Vector(1, 1, 0), outpt1) = True Then
                                    Out = outpt1
                                    Return True
                                End If
                            End If
                            vec1 = New Vector(1, 0, 0)
                            outangle = GetAngle(vec1, (outpt2 - ay2.Center).norm) * Math.PI / 180
                            If outangle + 2 * Math.PI >= a1 And outangle + 2 * Math.PI <= a2 Then
                                If IntersectionBoundControl(cizgNok_Start, cizgNok_end, outpt2 + New Vector(-1, -1, 0), outpt2 + New Vector(1, 1, 0), outpt2) = True Then
                                    Out = outpt2
                                    Return True
                                End If
                            End If
                            ' outangle is outpt1's again for the check below.
                            outangle = GetAngle(vec1, (outpt1 - ay2.Center).norm) * Math.PI / 180
                        End If
                        If outangle >= a1 And outangle <= a2 Then
                            If IntersectionBoundControl(cizgNok_Start, cizgNok_end, outpt1 + New Vector(-1, -1, 0), outpt1 + New Vector(1, 1, 0), outpt1) = True Then
                                Out = outpt1
                                Return True
                            End If
                        End If
                        vec1 = New Vector(1, 0, 0)
                        outangle = GetAngle(vec1, (outpt2 - ay2.Center).norm) * Math.PI / 180
                        If outangle >= a1 And outangle <= a2 Then
                            If IntersectionBoundControl(cizgNok_Start, cizgNok_end, outpt2 + New Vector(-1, -1, 0), outpt2 + New Vector(1, 1, 0), outpt2) = True Then
                                Out = outpt2
                                Return True
                            End If
                        End If
                    End If
            End Select

        Next
        ' No piece produced an accepted crossing; Out is left unchanged.
        Return False

    End Function

    ''' <summary>
    ''' Numbers the loops 1..n in RegionNo, lets IrtibatBul attach each contained loop to its
    ''' containers, then keeps only loops never flagged as contained. A loop inside a loop inside a
    ''' third is flagged and listed as a child of both containers, so every nested loop, at any
    ''' depth, is masked out of the outermost loop's stencil.
    ''' </summary>
    Sub HatchRegionSirala()
        Dim outerRegions As New Collection
        For i = 1 To Regions.Count
            Regions(i).RegionNo = i
        Next i
        For i = 1 To Regions.Count
            Dim CRTRegion As reginfo = Nothing
            IrtibatBul(Regions(i), CRTRegion)
        Next i
        For i = 1 To Regions.Count
            Dim reg1 As reginfo = Regions(i)
            If reg1.Counter = False Then outerRegions.Add(reg1)
        Next
        ' Regions now points to a new collection holding only the outer loops; the inner ones live
        ' on only in ChildRegions.
        Regions = outerRegions
        outerRegions = Nothing
    End Sub

    ''' <summary>
    ''' A loop counts as inside Region1 when every one of its points passes TestPtinPolygon against
    ''' Region1's outline. It is then flagged with Counter and added to Region1.ChildRegions.
    ''' Example: a square from 0 to 10 holds all four corners of a square from 2 to 4, so the small
    ''' one becomes a child. With more than five loops the method returns at once, so no nesting is
    ''' built and every loop stays outer.
    ''' </summary>
    Private Sub IrtibatBul(ByVal Region1 As reginfo, ByRef CRTRegion As reginfo)


        If Regions.Count > 5 Then Exit Sub

        For i = 1 To Regions.Count
            ' RegionNo, set by HatchRegionSirala just before, is what tells a loop apart from
            ' itself.
            If Regions(i).RegionNo = Region1.RegionNo Then Continue For
            Dim Region2 As reginfo = Regions(i)
            Dim sayac1 As Integer = 0
            For j = 0 To Region2.SegmentPtler.Count - 1
                If TestPtinPolygon(Region1.SegmentPtler, Region2.SegmentPtler(j)) = True Then
                    sayac1 = sayac1 + 1
                End If
            Next
            If sayac1 = Region2.SegmentPtler.Count Then
                CRTRegion = Regions(i)
                Regions(i).Counter = True
                Region1.ChildRegions.Add(CRTRegion)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds Regions from Segments. With UcuAcikKontrol, open pieces are removed from Segments
    ''' first. A piece counts as open when its first or last point matches no point of any other
    ''' piece within 1e-5 per axis, unless it has more than two points and closes on itself. Then
    ''' each remaining piece seeds Segmentleriolustur, which chains connected pieces into one loop.
    ''' The loop's area is measured, near-duplicate points are merged, and the result is stored as a
    ''' reginfo. Pieces absorbed into a loop are removed from the seed list, so each loop is built
    ''' once.
    ''' </summary>
    Public Sub HatchRegionBul(ByVal UcuAcikKontrol As Boolean)

        'Bir polyline objeleri halinde vertextlerden yeni path olusturma
        Regions.Clear()
        'end function den sonra objeleri secim e geri ver

        If Segments.Count = 0 Then ' YANLis bir HATCH
            Exit Sub
        End If

        If Segments(1) Is Nothing = True Then ' hatch bos pline yapıları olusturulmus ise select edilemez ve silinmis olmasi lazım.
            Exit Sub
        End If
        ' Per-axis tolerance for endpoint matching in the open-piece check.
        Dim epsilon As Double = 0.00001
        If UcuAcikKontrol = True Then
            For Each seg As SegmentlerStr In Segments
                If seg.points.Count > 0 Then
                    Dim spt As Vector = seg.points(1)
                    Dim ept As Vector = seg.points(seg.points.Count)
                    Dim pt1 As Vector = seg.points(2)
                    Dim opengap1 As Boolean = True ' acikligi belirler
                    ' When the first two points coincide, this segment is left unchecked and the
                    ' check moves on to the next one.
                    If Math.Abs(spt.X - pt1.X) < epsilon And Math.Abs(spt.Y - pt1.Y) < epsilon And Math.Abs(spt.Z - pt1.Z) < epsilon Then
                        Continue For
                    End If
                    For Each seg1 As SegmentlerStr In Segments
                        ' Only other pieces count, so a piece cannot close its own gap; a
                        ' self-closed piece is handled by the end-to-end test further down.
                        If Not seg1.SecimID = seg.SecimID Then
                            For i As Integer = 1 To seg1.points.Count
                                If Math.Abs(spt.X - seg1.points(i).X) < epsilon And Math.Abs(spt.Y - seg1.points(i).Y) < epsilon And Math.Abs(spt.Z - seg1.points(i).Z) < epsilon Then
                                    opengap1 = False
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                    Dim opengap2 As Boolean = True ' acikligi belirler

                    For Each seg11 As SegmentlerStr In Segments
                        If Not seg11.SecimID = seg.SecimID Then
                            For i As Integer = 1 To seg11.points.Count
                                If Math.Abs(ept.X - seg11.points(i).X) < epsilon And Math.Abs(ept.Y - seg11.points(i).Y) < epsilon And Math.Abs(ept.Z - seg11.points(i).Z) < epsilon Then
                                    opengap2 = False
                                    Exit For
                                End If
                            Next
                        End If
                    Next

                    ' A piece with more than two points whose first and last points coincide, such
                    ' as a closed polyline, counts as closed by itself even if it touches nothing
                    ' else.
                    If seg.points.Count > 2 Then
                        If Math.Abs(spt.X - ept.X) < epsilon And Math.Abs(spt.Y - ept.Y) < epsilon And Math.Abs(spt.Z - ept.Z) < epsilon Then
                            opengap1 = False : opengap2 = False
                        End If
                    End If

                    If opengap1 = True Or opengap2 = True Then

                        ' The piece is removed by its SecimID key string, so it can no longer seed
                        ' or join a loop.
                        Segments.Remove(seg.SecimID.ToString)
                    End If
                End If
            Next
        End If
        Dim SecimCollection As New Microsoft.VisualBasic.Collection
        'secimregion id ler bir array listede.
        SecimCollection.Clear()
        For Each seg As SegmentlerStr In Segments
            ' Seed IDs are keyed by their own string form so they can be removed by key once a
            ' loop uses them.
            SecimCollection.Add(seg.SecimID, seg.SecimID.ToString, , )
        Next
        For Each seg As Integer In SecimCollection

            Dim SecimList As New List(Of Integer)
            Dim MyPtArr1(0) As Vector
            If Segmentleriolustur(seg, SecimList, MyPtArr1) = True Then
                Dim alan1 As Double = 0
                ' Shoelace sum in trapezoid form, adding (x_{i+1} - x_i)(y_{i+1} + y_i)/2 and
                ' wrapping from the last point back to the first. Example: square
                ' (0,0),(1,0),(1,1),(0,1) gives 0 + 0 - 1 + 0 = -1, and the absolute value 1 is
                ' stored.
                For i = 0 To MyPtArr1.Count - 1
                    If i = MyPtArr1.Count - 1 Then
                        alan1 += (MyPtArr1(0).X - MyPtArr1(i).X) * (MyPtArr1(0).Y + MyPtArr1(i).Y) / 2
                    Else
                        alan1 += (MyPtArr1(i + 1).X - MyPtArr1(i).X) * (MyPtArr1(i + 1).Y + MyPtArr1(i).Y) / 2
                    End If
                Next
                Dim tekPtler As New ArrayList
                ' Points within 0.01 of one already kept are dropped, keeping the first
                ' occurrence. A loop that repeats its start point at the end therefore loses the
                ' repeat, as do the shared endpoints of chained pieces.
                For i = 0 To MyPtArr1.Count - 1
                    Dim varmi As Boolean = False
                    For Each eskiPt As Vector In tekPtler
                        If (MyPtArr1(i) - eskiPt).Lenght < 0.01 Then
                            varmi = True
                            Exit For
                        End If
                    Next
                    If Not varmi Then tekPtler.Add(MyPtArr1(i))
                Next
                ReDim MyPtArr1(tekPtler.Count - 1)
                For i = 0 To tekPtler.Count - 1
                    MyPtArr1(i) = tekPtler(i)
                Next
                tekPtler = Nothing

                Dim region1 As New reginfo

                region1.segmentNolar = SecimList

                region1.SegmentPtler = MyPtArr1
                region1.RegionArea = Math.Abs(alan1)
                Regions.Add(region1)

                ' Every piece in this loop stops being a seed, so the same loop is not rebuilt
                ' from each of its members.
                For Each obj As Integer In SecimList
                    If SecimCollection.Contains(obj.ToString) Then SecimCollection.Remove(obj.ToString)
                Next
            End If

            ' Kullanildi is reset after each seed, so pieces consumed by this loop are free again
            ' for the next chain.
            For Each seg1 As SegmentlerStr In Segments
                seg1.Kullanildi = False
            Next

            ' The seed itself is dropped from the seed list whether or not it formed a loop.
            If SecimCollection.Contains(seg) Then SecimCollection.Remove(seg.ToString)
        Next

    End Sub

    ''' <summary>
    ''' Starts at the seed's first point and repeatedly scans every unused piece. A piece whose
    ''' first point lies within tolerance of the current end spt is appended forward; one whose last
    ''' point does is appended reversed; in both cases spt moves to that piece's far end. Passes
    ''' repeat until one adds nothing. The loop is reversed when CalcNormalPolygonVec gives negative
    ''' Z, so all loops share one winding. Returns False, leaving MyPtArr1 untouched, when fewer
    ''' than three points were gathered.
    ''' </summary>
    Private Function Segmentleriolustur(ByVal SegmentID As Integer, ByRef SecimList As List(Of Integer), ByRef MyPtArr1() As Vector) As Boolean

        Dim kapan As Boolean
        Dim normalvec As Vector

        Dim MyBasPtList As New List(Of Vector)
        Dim epsilon As Double = 0.001

        Dim Seg2 As SegmentlerStr = Segments(SegmentID.ToString)
        Dim spt As Vector = Seg2.points(1)
        Dim ept As Vector = Seg2.points(1)

        Do
            kapan = False
            For Each Seg1 As SegmentlerStr In Segments
                If Not Seg1.Kullanildi Then
                    'kapandimi?
                    Dim pt1 As Vector = CType(Seg1.points(1), Vector) - spt
                    ' The tolerance is compared against norm2 of the gap. On the first pass the
                    ' seed matches its own start, unless an earlier piece in Segments starts at
                    ' the same point and is taken first.
                    If pt1.norm2 < epsilon Then

                        spt = Seg1.points(Seg1.points.Count)
                        Select Case Seg1.Obje.type
                            Case EntityType.Line, EntityType.PolyLine, EntityType.Spline
                                For i0 = 1 To Seg1.points.Count
                                    MyBasPtList.Add(Seg1.points(i0))

                                Next
                            ' Circles and arcs are resampled into points by ArcCircleli, which
                            ' also chooses their direction; lines, polylines and splines
                            ' contribute their stored points directly.
                            Case EntityType.Circle, EntityType.Arc
                                ArcCircleli(Seg1, MyBasPtList)
                        End Select

                        SecimList.Add(Seg1.SecimID)
                        kapan = True
                        Seg1.Kullanildi = True
                    Else
                        Dim pt2 As Vector = CType(Seg1.points(Seg1.points.Count), Vector) - spt
                        If pt2.norm2 < epsilon Then
                            spt = Seg1.points(1)

                            Select Case Seg1.Obje.type
                                Case EntityType.Line, EntityType.PolyLine, EntityType.Spline
                                    For i0 = Seg1.points.Count To 1 Step -1
                                        MyBasPtList.Add(Seg1.points(i0))

                                    Next
                                Case EntityType.Circle, EntityType.Arc
                                    ArcCircleli(Seg1, MyBasPtList)
                            End Select

                            SecimList.Add(Seg1.SecimID)
                            kapan = True
                            Seg1.Kullanildi = True

                        End If
                    End If

                End If
            Next

        Loop Until kapan = False
        normalvec = normalvec.CalcNormalPolygonVec(MyBasPtList)

        ' Reversing here keeps triangulation and the stencil passes working on loops of the same
        ' orientation.
        If normalvec.Z < 0 Then MyBasPtList.Reverse()

        If MyBasPtList.Count > 2 Then
            MyPtArr1 = MyBasPtList.ToArray
            MyBasPtList = Nothing
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Resamples a circle or arc piece into parcaSayisi steps and appends the points to
    ''' MyBasPtList. A Circle whose stored first and last points coincide is sampled from angle 0 to
    ''' 2π. Otherwise the sweep runs from the angle of the first stored point to that of the last,
    ''' counterclockwise, with 2π added to the end when the start is larger. Example: start 0, end
    ''' π/2 and 8 steps give points every π/16 up to 7π/16, plus the exact end.
    ''' </summary>
    Private Sub ArcCircleli(ByVal Seg1 As SegmentlerStr, ByVal MyBasPtList As List(Of Vector))
        Dim pt1, spt, ept As Vector
        Dim Hassasiyet1 As Double = 0.00000000001
        spt = Seg1.points(1)
        ept = Seg1.points(Seg1.points.Count)
        Dim parcaSayisi As Integer = segmentsayisi

        Dim farkvec As Vector = spt - ept
        If farkvec.Lenght < 0.0001 And Seg1.Obje.type = EntityType.Circle Then

            Dim ayy As Circle = Seg1.Obje

            Dim acidilimi1 As Double = 2 * Math.PI / parcaSayisi

            ' A Double-stepped loop may stop just short of 2π, so the point at 2π is added
            ' explicitly to close the circle; the duplicate it may create is merged later by the
            ' dedupe in HatchRegionBul.
            For ayacisi As Double = 0 To 2 * Math.PI Step acidilimi1
                pt1.X = ayy.Center.X + ayy._radius * Math.Cos(ayacisi)
                pt1.Y = ayy.Center.Y + ayy._radius * Math.Sin(ayacisi)
                MyBasPtList.Add(pt1)
            Next
            pt1.X = ayy.Center.X + ayy._radius * Math.Cos(2 * Math.PI)
            pt1.Y = ayy.Center.Y + ayy._radius * Math.Sin(2 * Math.PI)
            MyBasPtList.Add(pt1)
            Exit Sub

        End If

        Dim ayp1 As New List(Of Vector)
        Dim mycircleVar = Seg1.Obje
        Dim arcbaslangicAcisi, arcbitisAcisi As Double
        Dim myarcx1 As New Vector(1, 0, 0)

        Dim baslangicvec1 As Vector = (Seg1.points(1) - mycircleVar.Center).norm
        arcbaslangicAcisi = Class1.GetAngle(myarcx1, baslangicvec1) * Math.PI / 180
        Dim bitisvec1 As Vector = (Seg1.points(Seg1.points.Count) - mycircleVar.Center).norm
        arcbitisAcisi = Class1.GetAngle(myarcx1, bitisvec1) * Math.PI / 180
        farkvec = spt - ept
        ' Coinciding ends on a non-Circle piece also mean a full turn, 0 to 2π.
        If farkvec.Lenght < 0.0001 Then

            arcbaslangicAcisi = 0
            arcbitisAcisi = 2 * Math.PI

        End If

        Dim mycenter1 = mycircleVar.Center
        Dim myarcrad1 = mycircleVar._Radius

        If arcbaslangicAcisi > arcbitisAcisi Then arcbitisAcisi += 2 * Math.PI
        Dim acidilimi As Double = Math.Abs(arcbaslangicAcisi - arcbitisAcisi) / parcaSayisi
        For ayacisi1 As Double = arcbaslangicAcisi To arcbitisAcisi - acidilimi Step acidilimi
            pt1.X = mycenter1.X + myarcrad1 * Math.Cos(ayacisi1)
            pt1.Y = mycenter1.Y + myarcrad1 * Math.Sin(ayacisi1)
            ayp1.Add(pt1)
        Next
        pt1.X = mycenter1.X + myarcrad1 * Math.Cos(arcbitisAcisi)
        pt1.Y = mycenter1.Y + myarcrad1 * Math.Sin(arcbitisAcisi)
        ayp1.Add(pt1)

        Dim ilkpt As Vector = ayp1(0)
        ' If the sampled arc does not start where the list currently ends (beyond 1e-11), it is
        ' reversed so the chain stays continuous.
        If MyBasPtList.Count > 0 Then
            Dim evvelki As Vector = MyBasPtList(MyBasPtList.Count - 1)
            farkvec = ilkpt - evvelki
            If farkvec.Lenght > Hassasiyet1 Then
                ayp1.Reverse()
            End If
        End If
        For i1 = 0 To ayp1.Count - 1
            MyBasPtList.Add(ayp1(i1))
        Next
        ayp1 = Nothing
    End Sub

    ''' <summary>
    ''' Walks the points cyclically: each vertex takes its previous and next neighbours, wrapping at
    ''' both ends. With Z forced to 0, it adds up the norm of the cross product of the two edge
    ''' vectors. Returns the vector sum, whose only non-zero part can be Z.
    ''' </summary>
    Private Function alana_gore_sirala(ByVal myBasPtList As ArrayList) As Vector
        Dim p, pn, pp As Vector
        Dim arealar As Vector
        For i = 0 To myBasPtList.Count - 1

            If (i > 0) Then
                pp = myBasPtList(i - 1)
            Else
                pp = myBasPtList(myBasPtList.Count - 1)
            End If
            p = myBasPtList(i)
            If (i < myBasPtList.Count - 1) Then
                pn = myBasPtList(i + 1)
            Else
                pn = myBasPtList(0)
            End If


            Dim v1 = New Vector(pp.X, pp.Y, 0) - New Vector(p.X, p.Y, 0)
            Dim v2 = New Vector(pn.X, pn.Y, 0) - New Vector(p.X, p.Y, 0)
            arealar = arealar + v1.crossProduct(v1, v2).norm


        Next

        Return arealar
    End Function
    ''' <summary>
    ''' Drag preview: shifts Origin, draws, and restores Origin in Finally, so the hatch is drawn
    ''' displaced while its state stays unchanged even if Draw throws. Example: dx = 5 draws it 5
    ''' units right and leaves Origin where it was.
    ''' </summary>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Dim savedOrigin As New Vector(Origin.X, Origin.Y, Origin.Z)
        Origin.X = Origin.X + dx
        Origin.Y = Origin.Y + dy
        Origin.Z = Origin.Z + dz
        Try
            Draw()
        Finally
            Origin = savedOrigin
        End Try
    End Sub


    Public Overrides Function GetList() As String


        Return "Hatch"

    End Function


    ''' <summary>
    ''' Only Origin moves; the Origin-relative region and segment points need no change.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)


        Origin.X += dx
        Origin.Y += dy
        Origin.z += dz


    End Sub
    ''' <summary>
    ''' Every grip previews a move of the whole hatch by rawcoord - Pt.
    ''' </summary>
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
        Dim dx = rawcoord.X - Pt.X
        Dim dy = rawcoord.Y - Pt.Y
        Dim dz = rawcoord.Z - Pt.Z
        Move(dx, dy, dz)

    End Sub
    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)


    End Sub

    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)


    End Sub
    ''' <summary>
    ''' Turns Origin about p1, then rewrites each segment relative to the new Origin. Each entity is
    ''' moved to world space by the old Origin, rotated about p1 around Z, and moved back by the new
    ''' Origin; the stored points get the same treatment by hand. Example: with Origin (10,0) and p1
    ''' (10,0), Origin stays at (10,0), and a local point (1,0) is rotated as the offset (1,0) from
    ''' p1.
    ''' </summary>
    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        Dim origin1 = Origin
        Dim vector1 = Origin - p1

        vector1 = RotateVectorAxis(vector1, EksenPt2, Aci)
        vector1 = vector1 + p1
        Origin = vector1
        'move segments
        For Each seg As SegmentlerStr In Segments
            Dim entityz As Entity = seg.Obje
            entityz.MoveEnd(origin1.X, origin1.Y, origin1.Z)
            entityz.RotateEnd(p1, New Vector(0, 0, 1), Aci)
            entityz.MoveEnd(-Origin.X, -Origin.Y, -Origin.Z)
            seg.Obje = entityz
            Dim newpts As New Collection


            For i0 = 1 To seg.points.Count
                Dim vector2 As Vector = seg.points(i0)


                vector1 = vector2 + origin1 - p1
                vector1 = RotateVectorAxis(vector1, EksenPt2, Aci)
                vector1 = vector1 + p1 - Origin
                newpts.Add(vector1)
            Next
            seg.points = newpts

            newpts = Nothing

        Next



        ' The pattern turns with the boundary. The rebuild then runs in the required order,
        ' without the open-piece check: loops, nesting, bounds from the new points, then the
        ' recompiled display list.
        HatchAngle += Aci * 180 / Math.PI
        Call HatchRegionBul(False)
        HatchRegionSirala()
        BBoxupdate()
        regen()

    End Sub

    ''' <summary>
    ''' Scales Origin and every segment point about p1, per axis. Length times unit direction
    ''' rebuilds the offset, so each axis of the offset is multiplied by its factor. Example: Origin
    ''' (10,0), p1 (0,0) and factor (2,2,2) give Origin (20,0). Points are scaled in world space
    ''' (local + old Origin) and stored relative to the new Origin.
    ''' </summary>
    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)
        Dim origin1 = Origin
        Dim vec1, vec2, vector1 As Vector
        vector1 = origin1 - p1
        vec1 = vector1.norm
        vector1 = p1 + (vector1.norm2 * New Vector(vec1.X * sFactor.X, vec1.Y * sFactor.Y, vec1.Z * sFactor.Z))
        Origin = vector1

        'move segments
        For Each seg As SegmentlerStr In Segments
            Dim entityz As Entity = seg.Obje
            entityz.MoveEnd(origin1.X, origin1.Y, origin1.Z)
            entityz.ScaleEnd(p1, sFactor)
            entityz.MoveEnd(-Origin.X, -Origin.Y, -Origin.Z)
            seg.Obje = entityz

            Dim newpts As New Collection
            For i0 = 1 To seg.points.Count
                vector1 = seg.points(i0)
                vector1 = vector1 + origin1 - p1
                vec1 = vector1.norm
                Dim vec3 As New Vector(vec1.X * sFactor.X, vec1.Y * sFactor.Y, vec1.Z * sFactor.Z)
                vec2 = p1 - Origin
                vector1 = seg.points(i0)
                vector1 = vector1 + origin1 - p1
                vec2 = vec2 + (vector1.norm2 * vec3)
                newpts.Add(vec2)
            Next
            seg.points = newpts
            newpts = Nothing
        Next

        Call HatchRegionBul(False)
        HatchRegionSirala()
        ' Pattern spacing follows the X factor only, so a non-uniform scale stretches the boundary
        ' but not the pattern proportionally.
        HatchScale *= sFactor.X

        BBoxupdate()
        regen()


    End Sub
    ''' <summary>
    ''' MemberwiseClone copies field references. The clone shares the Regions and Segments
    ''' collections, ERarr, the Triangles array and the scratch Circle and Arc with this hatch, and
    ''' has the same ID. Anything that mutates those objects in place affects both.
    ''' </summary>
    Public Overrides Sub Clone(ByRef Obj As Entity)

        Dim newhatch As New Hatch
        newhatch = MemberwiseClone()
        Obj = newhatch
        Obj = newhatch

    End Sub

    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)


    End Sub

    Public Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)



    End Sub

    ''' <summary>
    ''' Reflects Origin across the line through p1 and p2. num is the projection parameter, vector2
    ''' the foot of the perpendicular, and the result is foot + unit(foot - point) * distance.
    ''' Example: p1 (0,0), p2 (1,0), Origin (3,4) give num 3, foot (3,0), distance 4, direction
    ''' (0,-1), so the result is (3,-4). p1 and p2 must differ, because the denominator is the
    ''' squared length of p2 - p1.
    ''' </summary>
    Public Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
        ' The first segment's first two points are captured before mirroring, so Segments must
        ' hold at least one piece with two points.
        Dim d1 As Vector = Segments(1).points(1)
        Dim d2 As Vector = Segments(1).points(2)
        Dim origin1 = Origin
        Dim num, num2 As Double
        Dim num3 As Vector
        Dim vector1, vector2 As Vector
        num = (((origin1.X - p1.X) * (p2.X - p1.X)) + ((origin1.Y - p1.Y) * (p2.Y - p1.Y)) + ((origin1.Z - p1.Z) * (p2.Z - p1.Z))) / ((((p2.X - p1.X) * (p2.X - p1.X)) + ((p2.Y - p1.Y) * (p2.Y - p1.Y))) + ((p2.Z - p1.Z) * (p2.Z - p1.Z)))
        vector2 = New Vector(p1.X + (num * (p2.X - p1.X)), p1.Y + (num * (p2.Y - p1.Y)), p1.Z + (num * (p2.Z - p1.Z)))
        vector1 = origin1 - vector2
        num2 = vector1.norm2
        vector1 = vector2 - origin1
        num3 = vector1.norm


        Origin = vector2 + (num3 * num2)
        'move segments
        For Each seg As SegmentlerStr In Segments
            Dim entityz As Entity = seg.Obje
            entityz.MoveEnd(origin1.X, origin1.Y, origin1.Z)
            entityz.MirrorEnd(p1, p2)
            entityz.MoveEnd(-Origin.X, -Origin.Y, -Origin.Z)
            seg.Obje = entityz

            Dim newpts As New Collection
            ' Each stored point is mirrored in world space (local + old Origin) with the same
            ' foot-of-perpendicular steps, then stored relative to the new Origin.
            For i0 = 1 To seg.points.Count
                vector1 = seg.points(i0)
                Dim pointvec As Vector = vector1 + origin1
                num = (((pointvec.X - p1.X) * (p2.X - p1.X)) + ((pointvec.Y - p1.Y) * (p2.Y - p1.Y)) + ((pointvec.Z - p1.Z) * (p2.Z - p1.Z))) / ((((p2.X - p1.X) * (p2.X - p1.X)) + ((p2.Y - p1.Y) * (p2.Y - p1.Y))) + ((p2.Z - p1.Z) * (p2.Z - p1.Z)))
                vector2 = New Vector(p1.X + (num * (p2.X - p1.X)), p1.Y + (num * (p2.Y - p1.Y)), p1.Z + (num * (p2.Z - p1.Z)))
                vector1 = pointvec - vector2
                num2 = vector1.norm2
                vector1 = vector2 - pointvec
                num3 = vector1.norm
                Dim normalpt As Vector = vector2 + (num3 * num2) - Origin
                newpts.Add(normalpt)
            Next
            seg.points = newpts
            newpts = Nothing
        Next
        Dim h5 As Vector = Segments(1).points(1)
        Dim w5 As Vector = Segments(1).points(2)
        Dim num6, num7 As Double
        num6 = GetAngle(New Vector(1, 0, 0), (d1 - d2).norm)
        num7 = GetAngle(New Vector(1, 0, 0), (h5 - w5).norm)
        ' The angle change comes from the direction of the first segment's first edge before and
        ' after the mirror. The PatternAngle setter recomputes bounds and recompiles at once,
        ' before the loops are rebuilt below.
        PatternAngle = PatternAngle + 180 + (num7 - num6)
        Call HatchRegionBul(False)
        HatchRegionSirala()

        BBoxupdate()
        regen()

    End Sub
    ''' <summary>
    ''' Shifts Gr by Origin mapped the same way as points (x*scale - pan, y negated), so print2 can
    ''' map Origin-relative points with scale alone and a zero pan.
    ''' </summary>
    Public Overrides Sub Print(Gr As Drawing.Graphics, pen1 As System.Drawing.Pen, Panpt As Vector,
                               scale1 As Vector)
        Dim transx As Single = Origin.X * scale1.X - Panpt.X
        Dim transy As Single = Origin.Y * scale1.Y - Panpt.Y
        Gr.TranslateTransform(transx, -transy)
        print2(scale1, New Vector(0, 0, 0), Gr, pen1)

    End Sub
    ''' <summary>
    ''' For each outer loop with more than two points, the GDI+ clip is set to the loop's polygon
    ''' and each child polygon is excluded. The loop is then filled with a solid brush, tiled with
    ''' the pattern image, or covered with pattern lines that the clip trims to the loop.
    ''' Coordinates follow the x*scale - pan rule with y negated.
    ''' </summary>
    Public Sub print2(scaleprint As Vector, panpt As Vector, gr As Drawing.Graphics, pen1 As System.Drawing.Pen)
        If _PatternName Is Nothing Then Exit Sub
        Dim startpt5, endpt5, temppt2 As Vector
        Dim startpt6, endpt6 As Vector
        Dim serit, ang1, Splen, maxSplen As Double

        Dim PatternScale1 As Double = HatchScale
        ' An unknown pattern name is rewritten to "SOLID" here, the same way regen does it, unless
        ' an image is used.
        If HatchImage = False AndAlso Class1.HatchPatternsCollection.Contains(_PatternName) = False Then _PatternName = "SOLID"
        Dim OffsetObject As New Vector(0.01, -0.02, 0)
        Dim HatchDefinition As New HatcDefinitionStructure
        Dim ImageDefinition As InstalledImageStructure
        Dim imagefile As Bitmap = Nothing
        If HatchImage = False Then

            HatchDefinition = CType(Class1.HatchPatternsCollection(_PatternName), HatcDefinitionStructure)
        Else
            ImageDefinition = CType(ActiveDoc1.ImageLibrary.GetInstalledimage(PatternName), InstalledImageStructure)
            imagefile = CType(ImageDefinition.image.Clone, Bitmap)
            ' All y values are negated for GDI+, so the image is flipped vertically to keep its
            ' orientation.
            imagefile.RotateFlip(RotateFlipType.RotateNoneFlipY)


        End If

        For Regioncount = 1 To Regions.Count


            Dim myregion1 As reginfo = Regions(Regioncount)
            If myregion1.SegmentPtler.Count > 2 Then

                Dim myPtArr1 As New List(Of Drawing.PointF)

                'collection hatch segment noktalarına ulaş ve print yap
                For i1 = 0 To myregion1.SegmentPtler.Count - 1

                    myPtArr1.Add(New Drawing.PointF(myregion1.SegmentPtler(i1).X * scaleprint.X - panpt.X, -(myregion1.SegmentPtler(i1).Y * scaleprint.Y - panpt.Y)))
                Next
                Dim gp As New Drawing.Drawing2D.GraphicsPath
                gp.AddPolygon(myPtArr1.ToArray)
                Dim r1 As New Drawing.Region(gp)

                ' Replace makes each loop start from a fresh clip instead of intersecting with the
                ' previous loop's clip.
                gr.SetClip(r1, Drawing2D.CombineMode.Replace)
                r1.Dispose()

                'hole1
                For j1 = 1 To myregion1.ChildRegions.Count
                    Dim myhole1 As reginfo = myregion1.ChildRegions(j1)
                    Dim myPtArr2 As New List(Of Drawing.PointF)
                    For i1 = 0 To myhole1.SegmentPtler.Count - 1

                        myPtArr2.Add(New Drawing.PointF(myhole1.SegmentPtler(i1).X * scaleprint.X - panpt.X, -(myhole1.SegmentPtler(i1).Y * scaleprint.Y - panpt.Y)))
                    Next
                    Dim gp1 As New Drawing.Drawing2D.GraphicsPath
                    gp1.AddPolygon(myPtArr2.ToArray)
                    Dim r2 As New Drawing.Region(gp1)
                    ' Excluding each hole from the clip keeps fills and lines out of it.
                    gr.ExcludeClip(r2)
                    myPtArr2 = Nothing
                    gp1.Dispose()
                    r2.Dispose()
                Next

                If _PatternName = "SOLID" Or _PatternName = "Solid" Then

                    ' Alpha must stay within 0..1, because FromArgb rejects values outside 0..255.
                    ' Example: 0.5 gives 127.5, which VB rounds to 128.
                    Dim variablecolor As Drawing.Color = Drawing.Color.FromArgb(_alpha * 255, pen1.Color.R, pen1.Color.G, pen1.Color.B)
                    Dim myBrush1 As New Drawing.SolidBrush(variablecolor)
                    gr.FillPolygon(myBrush1, myPtArr1.ToArray)
                    gr.DrawPolygon(pen1, myPtArr1.ToArray)
                    myBrush1.Dispose()
                ElseIf HatchImage = True Then

                    Dim Px, Py As Single
                    Px = -panpt.X
                    Py = -panpt.Y
                    Dim v1 As Drawing.RectangleF = gp.GetBounds
                    Dim texture As New TextureBrush(imagefile)
                    ' At HatchScale 1, one copy of the image is stretched to the hatch's bounding
                    ' box; larger scales enlarge each tile.
                    Dim pvec As Vector = New Vector(Me.BOundingBox.Width / imagefile.Width, Me.BOundingBox.Height / imagefile.Height, 1) * HatchScale
                    Dim ox, oy As Double
                    ox = (Origin.X - BOundingBox.X) / pvec.X / scaleprint.X
                    oy = (Origin.Y - BOundingBox.Y) / pvec.Y / scaleprint.X
                    texture.TranslateTransform(0, 0)
                    texture.ScaleTransform(pvec.X * scaleprint.X, pvec.Y * scaleprint.Y)
                    ' GDI+ RotateTransform takes degrees, so PatternAngle is used without
                    ' conversion, negated because y is flipped.
                    texture.RotateTransform(-PatternAngle)
                    gr.FillRectangle(texture, gp.GetBounds)
                    texture.Dispose()
                Else
                    ' For each pattern item, the line direction is the hatch angle plus the item's
                    ' angle. The item's (x,y) base offset is scaled, rotated by the hatch angle
                    ' and shifted by OffsetObject. Copies of the line are laid out at every index
                    ' from -xspacing to xspacing.
                    Dim ang2 As Double = HatchAngle * Math.PI / 180
                    If HatchScale = 0 Then HatchScale = Me.BOundingBox.Width / 20

                    Dim sc As Double = HatchScale

                    For i = 1 To HatchDefinition.PatternItems.Count

                        Dim SubPattern As HatcDefinitionDetailStructure = HatchDefinition.PatternItems(i)

                        ang1 = ang2 + (SubPattern.angle * Math.PI / 180)

                        Dim startpt As New Vector(Math.Cos(ang1), Math.Sin(ang1), 0)
                        startpt = startpt.norm
                        ' A unit vector perpendicular to the line direction; successive copies of
                        ' the family step along it by dy.
                        Dim startptvec As Vector = startpt.crossProduct(startpt, New Vector(0, 0, 1)) * (-1)
                        Dim zero As New Vector(SubPattern.x, SubPattern.y, 0)

                        zero = zero * sc


                        If Not ang2 = 0 Then
                            zero = RotateVectorAxis(zero, New Vector(0, 0, 1), ang2)


                        End If
                        zero = zero + OffsetObject

                        ' Splen starts as the number of dash entries and is replaced by the sum of
                        ' their absolute lengths when there are any; with no dashes it stays 0.
                        Splen = SubPattern.dashes.Length

                        If SubPattern.dashes.Length > 0 Then
                            serit = SubPattern.dashes(0)

                            Splen = 0

                            For i1 = 0 To SubPattern.dashes.Count - 1
                                Splen = Splen + Math.Abs(SubPattern.dashes(i1))

                            Next
                            If maxSplen < Splen Then maxSplen = Splen
                        End If

                        startpt5.X = 0
                        startpt5.Y = 0
                        startpt5.Z = 0
                        endpt5.X = 0
                        endpt5.Y = 0
                        endpt5.Z = 0
                        Dim boxh As Double = Me.BOundingBox.Width
                        If Me.BOundingBox.Height > boxh Then boxh = Me.BOundingBox.Height

                        Dim xspacing As Integer = 1
                        Dim yspacing As Integer = 1


                        ' Copy counts grow with the box size and shrink with spacing. Example: box
                        ' 100, dy 0.125 and scale 1 give xspacing = ceil(400/1.125) = 356. A count
                        ' over 600 is cut to 200, not to 600, so a box of 1000 gets 200 copies per
                        ' side.
                        If Splen = 0 Then
                            Splen = 1

                            xspacing = Math.Ceiling((boxh * 4) / (1 + Math.Abs(SubPattern.dy) * sc))
                            yspacing = Math.Ceiling((boxh * 8) / sc)
                        Else
                            xspacing = Math.Ceiling((boxh * 3) / (1 + Math.Abs(SubPattern.dy) * sc))
                            yspacing = Math.Ceiling((boxh * 2.5) / (1 + Splen * sc))
                        End If


                        If xspacing > 600 Then xspacing = 200
                        If yspacing > 600 Then yspacing = 200
                        Splen = Splen * sc


                        For SubPatternPosCount = -xspacing To xspacing

                            ' Copy k is shifted k·dy·sc across the lines and k·dx·sc along them,
                            ' so dx staggers successive lines.
                            endpt5 = SubPattern.dy * sc * startptvec * SubPatternPosCount
                            startpt5 = SubPattern.dx * sc * startpt * SubPatternPosCount

                            'cizgi offset

                            temppt2 = startpt5 + endpt5 + zero

                            '*******************************************
                            'serit cizgi degilse
                            'serit cizgi ise

                            If SubPattern.dashes.Length = 0 Then

                                'serit cizgi ise
                                startpt6 = temppt2 - 10000 * startpt
                                ' Continuous lines extend 10000 units each way from their base
                                ' point, and the clip trims them to the loop.
                                endpt6 = temppt2 + 10000 * startpt
                                Dim point1 As New PointF(startpt6.X * scaleprint.X - panpt.X, startpt6.Y * scaleprint.Y - panpt.Y)
                                Dim point2 As New PointF(endpt6.X * scaleprint.X - panpt.X, endpt6.Y * scaleprint.Y - panpt.Y)
                                gr.DrawLine(pen1, point1.X, -point1.Y, point2.X, -point2.Y)
                            Else

                                ' Dash periods start every Splen units from -Splen·yspacing to
                                ' +Splen·yspacing. Within a period every entry advances the pen,
                                ' but only non-negative entries draw, and a zero entry draws a 0.1
                                ' tick. Example: dashes 0.5 and -0.25 at scale 2 give a period of
                                ' 1.5, drawing 1.0 and then leaving 0.5 blank.
                                For x2 As Double = -Splen * yspacing To Splen * yspacing Step Splen
                                    startpt6 = temppt2 + x2 * startpt
                                    For serilength = 0 To SubPattern.dashes.Count - 1
                                        serit = SubPattern.dashes(serilength) * sc
                                        If serit > 0 Then
                                            endpt6 = startpt6 + serit * startpt
                                        ElseIf serit < 0 Then
                                            endpt6 = startpt6 + Math.Abs(serit) * startpt
                                        ElseIf serit = 0 Then

                                            endpt6 = startpt6 + 0.1 * startpt
                                        End If

                                        If serit >= 0 Then

                                            If serit >= 0 Then ' text dot gösterme durumu eklenebilir.
                                                ' Dashes whose start lies more than a tenth of the
                                                ' box size outside the box are skipped. The box
                                                ' minimum minus Origin puts the test in local
                                                ' coordinates; only the start point is checked.
                                                If (startpt6.X + BOundingBox.Width / 10) > (BOundingBox.X - Origin.X) And (startpt6.X - BOundingBox.Width / 10) < (BOundingBox.X - Origin.X + BOundingBox.Width) Then
                                                    If (startpt6.Y + BOundingBox.Height / 10) > (BOundingBox.Y - Origin.Y) And (startpt6.Y - BOundingBox.Height / 10) < (BOundingBox.Y - Origin.Y + BOundingBox.Height) Then
                                                        Dim point1 As New PointF(startpt6.X * scaleprint.X - panpt.X, startpt6.Y * scaleprint.Y - panpt.Y)
                                                        Dim point2 As New PointF(endpt6.X * scaleprint.X - panpt.X, endpt6.Y * scaleprint.Y - panpt.Y)
                                                        gr.DrawLine(pen1, point1.X, -point1.Y, point2.X, -point2.Y)
                                                    End If
                                                End If
                                            End If
                                        End If
                                        ' The next entry starts where this one ended, so gaps move
                                        ' the pen too.
                                        startpt6 = endpt6


                                    Next
                                Next

                            End If

                        Next
                    Next

                End If
                myPtArr1 = Nothing
                gp.Dispose()


            End If


        Next
        ' The cloned bitmap belongs to this method, so it is disposed once all loops are printed.
        If imagefile IsNot Nothing Then imagefile.Dispose()

    End Sub

    Public Overrides Sub LineWeightUpdate()
        UpdateEntityLineWeight(Me, _Layer, _LineWeight)

    End Sub


    ''' <summary>
    ''' Fixed order: color index, layer, line type, line type scale, line weight. SetProperties
    ''' reads the same positions.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As System.Collections.ArrayList)


        Dim dumstr As New ArrayList
        dumstr.Add(_Color.Index)
        dumstr.Add(Layer)
        dumstr.Add(MyLineType)
        dumstr.Add(LinetypeScale)
        dumstr.Add(_LineWeight)

        Prop = dumstr


    End Sub


    ''' <summary>
    ''' An entry whose string form is empty leaves that property unchanged, so a caller can set only
    ''' some of them.
    ''' </summary>
    Public Overrides Sub SetProperties(ByVal Prop As System.Collections.ArrayList)

        If Prop(0).ToString <> "" Then _Color.Index = Prop(0)

        If Prop(1).ToString <> "" Then Layer = Prop(1)

        If Prop(2).ToString <> "" Then MyLineType = Prop(2)
        If Prop(3).ToString <> "" Then LinetypeScale = Prop(3)


        If Prop(4).ToString <> "" Then _LineWeight = Prop(4)

    End Sub
    Public Sub kesiklicizgigenerate()


    End Sub
    ''' <summary>
    ''' Changing the pattern name refreshes the bounds and recompiles the display list so the new
    ''' pattern appears.
    ''' </summary>
    <DisplayNameAttribute("Pattern name")>
    <TypeConverterAttribute(GetType(ObjLib.HatchPatternNameConverter))>
    <CategoryAttribute("Pattern"), DefaultValueAttribute("")>
    <DescriptionAttribute("Pattern name")>
    Public Property PatternName() As String
        Get
            Return _PatternName
        End Get
        Set(ByVal value As String)
            _PatternName = value
            BBoxupdate()
            regen()
        End Set
    End Property

    <DisplayNameAttribute("Pattern scale")>
    <CategoryAttribute("Pattern"), DefaultValueAttribute("1.0")>
    <ReadOnlyAttribute(False)>
    Public Property PatternScale() As Double
        Get
            ' The getter rounds to four decimals while the field keeps full precision; 0.123456
            ' shows as 0.1235.
            Return Math.Round(HatchScale, 4)
        End Get
        Set(ByVal value As Double)
            HatchScale = value
            BBoxupdate()
            regen()
        End Set
    End Property

    <DisplayNameAttribute("Pattern angle")>
    <CategoryAttribute("Pattern"), DefaultValueAttribute("1.0")>
    <ReadOnlyAttribute(False)>
    Public Property PatternAngle() As Double
        Get
            ' Degrees; the drawing code converts with π/180.
            Return Math.Round(HatchAngle, 4)
        End Get
        Set(ByVal value As Double)
            HatchAngle = value
            BBoxupdate()
            regen()
        End Set
    End Property

    <DisplayNameAttribute("Origin X")>
    <CategoryAttribute("Geometry"), DefaultValueAttribute("1.0")>
    <ReadOnlyAttribute(False)>
    Public Property OriginX() As Double
        Get
            ' The bounding box is stored in world coordinates (local minimum + Origin), which is
            ' why each Origin setter calls BBoxupdate.
            Return Math.Round(Origin.X, 4)
        End Get
        Set(ByVal value As Double)
            Origin.X = value
            BBoxupdate()
            regen()
        End Set
    End Property

    <DisplayNameAttribute("Origin Y")>
    <CategoryAttribute("Geometry"), DefaultValueAttribute("1.0")>
    <ReadOnlyAttribute(False)>
    Public Property OriginY() As Double
        Get
            Return Math.Round(Origin.Y, 4)
        End Get
        Set(ByVal value As Double)
            Origin.Y = value
            BBoxupdate()
            regen()
        End Set
    End Property

    <DisplayNameAttribute("Origin Z")>
    <CategoryAttribute("Geometry"), DefaultValueAttribute("1.0")>
    <ReadOnlyAttribute(False)>
    Public Property OriginZ() As Double
        Get
            Return Math.Round(Origin.Z, 4)
        End Get
        Set(ByVal value As Double)
            Origin.Z = value
            BBoxupdate()
        End Set
    End Property

    <DisplayNameAttribute("Alpha")>
    <CategoryAttribute("General Polygon"), DefaultValueAttribute("1.0")>
    <ReadOnlyAttribute(False)>
    Public Property Alpha() As Double
        Get
            Return Math.Round(_alpha, 4)
        End Get
        Set(ByVal value As Double)
            ' _alpha is baked into the glColor4f call compiled into the display list, so the list
            ' must be rebuilt.
            _alpha = value
            regen()
        End Set
    End Property

    ''' <summary>
    ''' Does nothing for ID 0. Otherwise it sets colorActivedrawingcolor, from the entity color for
    ''' true color or an explicit index and from the layer for index 0 or 256. It then normalizes
    ''' the pattern name and retriangulates. A positive ID has its display list deleted and
    ''' recompiled from drawalt; a negative ID is drawn immediately through Draw.
    ''' </summary>
    Public Overrides Sub regen()
        If ID <> 0 Then
            If MyLineType Is Nothing Then MyLineType = ActiveDoc1.LineTypes(1)
            If _Color.UseTrueColor Then
                colorActivedrawingcolor.gl_r = Color.gl_r
                colorActivedrawingcolor.gl_g = Color.gl_g
                colorActivedrawingcolor.gl_b = Color.gl_b
            ElseIf _Color.Index = 256 Then
                colorActivedrawingcolor.gl_r = _Layer.color.gl_r
                colorActivedrawingcolor.gl_g = _Layer.color.gl_g
                colorActivedrawingcolor.gl_b = _Layer.color.gl_b
            ElseIf _Color.Index = 0 Then
                colorActivedrawingcolor.gl_r = _Layer.color.gl_r
                colorActivedrawingcolor.gl_g = _Layer.color.gl_g
                colorActivedrawingcolor.gl_b = _Layer.color.gl_b
            Else
                colorActivedrawingcolor.gl_r = Color.gl_r
                colorActivedrawingcolor.gl_g = Color.gl_g
                colorActivedrawingcolor.gl_b = Color.gl_b
            End If
            ' If the collection reports "solid", the name stays lowercase. drawalt and drawstencil
            ' test only for "SOLID" and "Solid", so such a pattern is then drawn through
            ' drawcizgiler from the collection entry. If the collection does not report it, the
            ' name returns to "SOLID" and the loops are filled.
            If _PatternName = "SOLID" Then _PatternName = "solid"
            If HatchImage = False AndAlso Class1.HatchPatternsCollection.Contains(_PatternName) = False Then _PatternName = "SOLID"
            RegenTriangulate()
            If ID > 0 Then
                Gl.glDeleteLists(ID, 1)
                Gl.glNewList(ID, Gl.GL_COMPILE)
                drawalt()
                Gl.glEndList()
                Exit Sub
            End If
            Draw()
        End If
    End Sub

    ''' <summary>
    ''' Fills every loop's triangles inside one GL_TRIANGLES block. Regions must not be empty,
    ''' because Regions(1) is read first. If that loop has no triangle list, regions, nesting and
    ''' triangles are rebuilt and nothing is drawn on this call.
    ''' </summary>
    Public Sub draw4()

        Dim startpt, endpt, faverticespt As Vector
        If Not Regions Is Nothing Then
            Dim Selectedregion As reginfo = Regions(1)
            If Selectedregion.triangles Is Nothing Then
                HatchRegionBul(False)
                HatchRegionSirala()
                RegenTriangulate()
                Exit Sub
            End If
            Gl.glBegin(Gl.GL_TRIANGLES)
            For Each Region As reginfo In Regions
                For k = 0 To Region.triangles.Count - 1
                    Dim t1 = Region.triangles(k)
                    Dim t = Region.triangles(k)
                    Dim tr = Region.triangles(k)
                    startpt = Region.SegmentPtler(Region.triangles(k).P1)
                    endpt = Region.SegmentPtler(Region.triangles(k).P2)
                    faverticespt = Region.SegmentPtler(Region.triangles(k).P3)

                    Gl.glVertex2f(startpt.X, startpt.Y)
                    Gl.glVertex2f(endpt.X, endpt.Y)
                    Gl.glVertex2f(faverticespt.X, faverticespt.Y)
                Next
            Next
            Gl.glEnd()

        End If
    End Sub

#Region "triangles"

    ''' <summary>
    ''' ReDim Preserve grows the array by one slot and stores the new triangle in it. Because the
    ''' array starts with one slot, index 0 keeps its default and the first added triangle lands at
    ''' index 1.
    ''' </summary>
    Public Sub addTriangles(ByVal Triangle1 As TriangleEski)

        Dim sayi As Integer = Triangles.Count
        ReDim Preserve Triangles(sayi)
        Triangles(sayi) = Triangle1


    End Sub

#End Region
    ''' <summary>
    ''' Draws each outer loop. A solid loop without holes is filled directly from its triangles,
    ''' with blending on for _alpha. A solid loop with holes, or any pattern, goes through
    ''' drawstencil so holes are masked. The pattern name is normalized the same way regen does it.
    ''' </summary>
    Public Overrides Sub drawalt()

        If Not Regions.Count = 0 Then

            If _PatternName Is Nothing Then Exit Sub

            Dim OrjPatternScale As Double = HatchScale
            If _PatternName = "SOLID" Then _PatternName = "solid"
            Dim leftstr As String = _PatternName.ToLower
            If Class1.HatchPatternsCollection.Contains(_PatternName) = False And HatchImage = False Then _PatternName = "SOLID"


            If Not Regions Is Nothing Then
                Gl.glPolygonMode(Gl.GL_FRONT, Gl.GL_FILL)

                For Each Region As reginfo In Regions

                    If _PatternName = "SOLID" Or _PatternName = "Solid" Then

                        If Region.triangles Is Nothing Then RegenTriangulate()
                        Gl.glEnable(Gl.GL_BLEND)

                        If ColorDrawing = False Then Gl.glColor4f(colorActivedrawingcolor.gl_r, colorActivedrawingcolor.gl_g, colorActivedrawingcolor.gl_b, _alpha)

                        If Region.ChildRegions.Count = 0 Then
                            If Not Region.triangles Is Nothing Then ' alan cok kucuk ise triangle listesi bos olabiliyor
                                Gl.glBegin(Gl.GL_TRIANGLES)
                                For k = 0 To Region.triangles.Count - 1
                                    Dim tr = Region.triangles(k)
                                    Dim t = Region.triangles(k)
                                    Dim t1 = Region.triangles(k)
                                    Dim p1 As Vector = Region.SegmentPtler(Region.triangles(k).P1)
                                    Dim p2 As Vector = Region.SegmentPtler(Region.triangles(k).P2)
                                    Dim p3 As Vector = Region.SegmentPtler(Region.triangles(k).P3)
                                    Gl.glVertex2f(p1.X, p1.Y)
                                    Gl.glVertex2f(p2.X, p2.Y)
                                    Gl.glVertex2f(p3.X, p3.Y)
                                Next
                                Gl.glEnd()
                            End If
                        Else
                            'hatchle solid
                            If Not Region.triangles Is Nothing Then
                                Gl.glEnable(Gl.GL_STENCIL_TEST)
                                ' The stencil is cleared per loop so the previous loop's marks
                                ' cannot admit pixels of this one.
                                Gl.glClear(Gl.GL_STENCIL_BUFFER_BIT)

                                drawstencil(Region)
                                Gl.glDisable(Gl.GL_STENCIL_TEST)
                            End If
                        End If
                    Else
                        'hatchle solid degilse
                        If Not Region.triangles Is Nothing Then
                            Gl.glEnable(Gl.GL_STENCIL_TEST)
                            Gl.glClear(Gl.GL_STENCIL_BUFFER_BIT)
                            drawstencil(Region)
                            Gl.glDisable(Gl.GL_STENCIL_TEST)
                        End If
                    End If
                Next

                ' Polygon mode is left at GL_LINE for whatever draws next; Draw sets GL_FILL again
                ' on entry.
                Gl.glPolygonMode(Gl.GL_FRONT, Gl.GL_LINE)
            End If

        End If


    End Sub

    ''' <summary>
    ''' Masks drawing to one loop minus its holes in three passes. First, with color and depth
    ''' writes off, the loop's triangles write 1 into the stencil. Next, the child loops' triangles
    ''' write 0. Last, with writes back on and the test at EQUAL 1, the fill triangles or the
    ''' pattern lines from drawcizgiler reach only marked pixels. Every child needs a triangle list,
    ''' which RegenTriangulate provides.
    ''' </summary>
    Public Sub drawstencil(ByVal region As reginfo)
        Dim startpt, endpt, faverticespt As Vector

        Gl.glColorMask(Gl.GL_FALSE, Gl.GL_FALSE, Gl.GL_FALSE, Gl.GL_FALSE)

        ' With GL_ALWAYS the mask of 0 plays no part; every fragment passes and can write the
        ' reference 1.
        Gl.glStencilFunc(Gl.GL_ALWAYS, 1, 0)
        'write a one to the stencil buffer everywhere we are about to draw
        Gl.glDepthMask(Gl.GL_FALSE)

        ' The third operation applies when both the stencil and depth tests pass, replacing the
        ' stencil value with the reference.
        Gl.glStencilOp(Gl.GL_KEEP, Gl.GL_KEEP, Gl.GL_REPLACE)


        If ColorDrawing = False Then Gl.glColor4f(1.0F, 1.0F, 1.0F, 1.0F)
        Gl.glBegin(Gl.GL_TRIANGLES)
        For k = 0 To region.triangles.Count - 1
            Dim tr = region.triangles(k)
            Dim t1 = region.triangles(k)
            Dim t = region.triangles(k)
            startpt = region.SegmentPtler(region.triangles(k).P1)
            endpt = region.SegmentPtler(region.triangles(k).P2)
            faverticespt = region.SegmentPtler(region.triangles(k).P3)

            Gl.glVertex2f(startpt.X, startpt.Y)
            Gl.glVertex2f(endpt.X, endpt.Y)
            Gl.glVertex2f(faverticespt.X, faverticespt.Y)
        Next
        Gl.glEnd()

        ' ZERO on pass clears the mark wherever a hole's triangles fall.
        Gl.glStencilOp(Gl.GL_KEEP, Gl.GL_KEEP, Gl.GL_ZERO)
        If ColorDrawing = False Then Gl.glColor4f(0.0F, 0, 0, 0)

        Gl.glBegin(Gl.GL_TRIANGLES)
        For Each chregion As reginfo In region.ChildRegions


            For k = 0 To chregion.triangles.Count - 1
                Dim tr = chregion.triangles(k)
                Dim t1 = chregion.triangles(k)
                Dim t = chregion.triangles(k)

                startpt = chregion.SegmentPtler(chregion.triangles(k).P1)
                endpt = chregion.SegmentPtler(chregion.triangles(k).P2)
                faverticespt = chregion.SegmentPtler(chregion.triangles(k).P3)

                Gl.glVertex2f(startpt.X, startpt.Y)
                Gl.glVertex2f(endpt.X, endpt.Y)
                Gl.glVertex2f(faverticespt.X, faverticespt.Y)
            Next
        Next

        Gl.glEnd()



        'stop drawing to stencil/depth buffer and start drawing normally
        Gl.glColorMask(Gl.GL_TRUE, Gl.GL_TRUE, Gl.GL_TRUE, Gl.GL_TRUE)
        Gl.glDepthMask(Gl.GL_TRUE)
        ' From here on only pixels still marked 1 are drawn.
        Gl.glStencilFunc(Gl.GL_EQUAL, 1, &HFF)
        If ColorDrawing = False Then Gl.glColor4f(1.0F, 1.0F, 1.0F, 1.0F)

        If ColorDrawing = False Then
            ' During color-pick drawing, colordrawingcolor replaces the hatch's own color.
            If ColorDrawingYapiliyor = True Then ' ColorDrawingyapiliyor ise renklendir
                Gl.glColor3f(colordrawingcolor.X, colordrawingcolor.Y, colordrawingcolor.Z)

            Else
                Gl.glColor4f(colorActivedrawingcolor.gl_r, colorActivedrawingcolor.gl_g, colorActivedrawingcolor.gl_b, _alpha)
            End If
        End If

        If _PatternName = "SOLID" Or _PatternName = "Solid" Then
            Gl.glBegin(Gl.GL_TRIANGLES)
            For k = 0 To region.triangles.Count - 1

                Dim tr = region.triangles(k)
                Dim t1 = region.triangles(k)
                Dim t = region.triangles(k)
                startpt = region.SegmentPtler(region.triangles(k).P1)
                endpt = region.SegmentPtler(region.triangles(k).P2)
                faverticespt = region.SegmentPtler(region.triangles(k).P3)

                Gl.glVertex2f(startpt.X, startpt.Y)
                Gl.glVertex2f(endpt.X, endpt.Y)
                Gl.glVertex2f(faverticespt.X, faverticespt.Y)
            Next
            Gl.glEnd()


        Else
            drawcizgiler()
        End If
    End Sub

    ''' <summary>
    ''' OpenGL version of the pattern-line layout in print2, emitted in one GL_LINES block and
    ''' clipped only by the stencil set up in drawstencil. A negative scale is made positive. Copy
    ''' counts are capped at 50 per side, so each family has at most 101 lines. Continuous lines run
    ''' only plus or minus boxh from their base point. Nothing is drawn for ID 0 or for a name the
    ''' collection lacks.
    ''' </summary>
    Public Sub drawcizgiler()
        If Not ID = Nothing Then
            Dim startpt0, endpt0 As Vector
            Dim HatchDefinition As HatcDefinitionStructure
            Dim myAngle As Double
            Dim serit, Splen As Double, maxSplen As Double
            Dim OffsetObject As New Vector(0.01, -0.02, 0)
            If Class1.HatchPatternsCollection.Contains(_PatternName) Then
                HatchDefinition = CType(Class1.HatchPatternsCollection(_PatternName), HatcDefinitionStructure)


                Dim ang2 As Double = HatchAngle * Math.PI / 180
                If HatchScale = 0 Then HatchScale = Me.BOundingBox.Width / 20
                Dim PatternScale1 As Double = HatchScale
                If HatchScale < 0 Then HatchScale = HatchScale * -1
                If PatternScale1 < 0 Then PatternScale1 = PatternScale1 * -1
                Gl.glBegin(Gl.GL_LINES)
                For i = 1 To HatchDefinition.PatternItems.Count

                    Dim SubPattern As HatcDefinitionDetailStructure = HatchDefinition.PatternItems(i)
                    Dim startpt2, endpt2 As Vector
                    ' Example: a dy of 0.05 becomes 5, spacing that family 100 times wider.
                    If SubPattern.dy < 0.1 Then SubPattern.dy *= 100 ' bazı hack çizgileri renksiz ve dy si çok küçük değerler olabiliyor.
                    myAngle = ang2 + (SubPattern.angle * Math.PI / 180)

                    Dim startpt As New Vector(Math.Cos(myAngle), Math.Sin(myAngle), 0)
                    startpt = startpt.norm
                    Dim startptvec As Vector = startpt.crossProduct(startpt, New Vector(0, 0, 1)) * (-1)
                    Dim zero As New Vector(SubPattern.x, SubPattern.y, 0)
                    zero = zero * PatternScale1

                    'end of hatch scale
                    If Not ang2 = 0 Then
                        zero = RotateVectorAxis(zero, New Vector(0, 0, 1), ang2)

                    End If
                    zero = zero + OffsetObject

                    If SubPattern.dashes Is Nothing Then SubPattern.dashes = {} ' bos array
                    Splen = SubPattern.dashes.Length
                    ' For an item with no dashes, Splen is 0 and becomes 1 here whenever the scale
                    ' is positive, so the spacing below uses the dashed formula. Example: box 100
                    ' and scale 1 give ceil(300/2) = 150, capped to 50.
                    If Splen < 0.1 * PatternScale1 Then Splen = 1
                    If SubPattern.dashes.Length > 0 Then
                        serit = SubPattern.dashes(0)

                        Splen = 0

                        For i1 = 0 To SubPattern.dashes.Count - 1
                            Splen = Splen + Math.Abs(SubPattern.dashes(i1))

                        Next
                        If maxSplen < Splen Then maxSplen = Splen
                    End If

                    startpt2.X = 0
                    startpt2.Y = 0
                    startpt2.Z = 0
                    endpt2.X = 0
                    endpt2.Y = 0
                    endpt2.Z = 0
                    Dim boxh As Double = Me.BOundingBox.Width
                    Dim boxw As Double = Me.BOundingBox.Height
                    If Me.BOundingBox.Height > boxh Then boxh = Me.BOundingBox.Height

                    Dim xspacing As Integer = 1
                    Dim yspacing As Integer = 1
                    If Splen = 0 Then
                        Splen = 1

                        xspacing = Math.Ceiling((boxh * 1) / (1 + ((Math.Abs(SubPattern.dy) * PatternScale1))))
                        yspacing = Math.Ceiling((boxh * 1) / (1 + ((Math.Abs(SubPattern.dx) * PatternScale1))))
                    Else
                        xspacing = Math.Ceiling((boxh * 3) / (1 + Splen * PatternScale1))
                        yspacing = Math.Ceiling((boxh * 3) / (1 + Splen * PatternScale1))
                    End If
                    If xspacing > 50 Then xspacing = 50
                    If yspacing > 50 Then yspacing = 50
                    If yspacing > 50 Then yspacing = 50
                    Splen = Splen * PatternScale1

                    For SubPatternPosCount = -xspacing To xspacing

                        startpt2 = SubPattern.dy * PatternScale1 * startptvec * SubPatternPosCount
                        endpt2 = SubPattern.dx * PatternScale1 * startpt * SubPatternPosCount

                        Dim basept As Vector = startpt2 + endpt2 + zero

                        '*******************************************
                        'serit cizgi degilse
                        'serit cizgi ise

                        If SubPattern.dashes.Length = 0 Then

                            'serit cizgi ise
                            startpt0 = basept - boxh * startpt
                            ' Each continuous line spans boxh on both sides of its base point,
                            ' enough to cross the loop, and the stencil trims the rest.
                            endpt0 = basept + boxh * startpt

                            Gl.glVertex2d(startpt0.X, startpt0.Y)

                            Gl.glVertex2d(endpt0.X, endpt0.Y)
                        Else
                            ' Dash periods repeat every Splen along the line, yspacing periods to
                            ' each side of the base point.
                            For x2 As Double = -Splen * yspacing To Splen * yspacing Step Splen
                                startpt0 = basept + (x2 * startpt)
                                For serilength = 0 To SubPattern.dashes.Count - 1
                                    serit = SubPattern.dashes(serilength) * PatternScale1

                                    If serit > 0 Then
                                        endpt0 = startpt0 + (serit * startpt)
                                    ElseIf serit < 0 Then
                                        endpt0 = startpt0 + ((Math.Abs(serit)) * startpt)
                                    ElseIf serit = 0 Then
                                        ' dot durumu
                                        endpt0 = startpt0 + (0.1 * PatternScale1 * startpt)
                                    End If

                                    ' Only non-negative entries draw. A zero entry draws a tick
                                    ' 0.1·scale long, so dots stay visible.
                                    If serit > -1 Then
                                        If serit >= 0 Then ' text dot gösterme durumu eklenebilir.
                                            ' Culls by the dash start point, with a margin of a
                                            ' tenth of the box size, in loop-local coordinates.
                                            If (startpt0.X + BOundingBox.Width / 10) > (BOundingBox.X - Origin.X) And (startpt0.X - BOundingBox.Width / 10) < (BOundingBox.X - Origin.X + BOundingBox.Width) Then
                                                If (startpt0.Y + BOundingBox.Height / 10) > (BOundingBox.Y - Origin.Y) And (startpt0.Y - BOundingBox.Height / 10) < (BOundingBox.Y - Origin.Y + BOundingBox.Height) Then

                                                    Gl.glVertex2d(startpt0.X, startpt0.Y)
                                                    Gl.glVertex2d(endpt0.X, endpt0.Y)
                                                End If
                                            End If
                                        End If
                                    End If
                                    startpt0 = endpt0
                                Next
                            Next

                        End If


                    Next
                Next


                Gl.glEnd()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Repeats drawcizgiler's layout but sends every piece through the clip tests, against the
    ''' first outer loop only. Continuous lines go to KenarKesisimTest_duzcizgi and dashes to
    ''' HatchEdgeDrawTest, both of which emit through hatchcizgiciz, so explodeMode decides whether
    ''' Line entities are created. Solid or unknown patterns produce nothing.
    ''' </summary>
    Public Sub explodeHatch()

        Dim startpt0, endpt0 As Vector
        Dim HatchDefinition As HatcDefinitionStructure
        Dim myAngle As Double
        Dim serit, Splen As Double, maxSplen As Double


        If _PatternName Is Nothing Then Exit Sub
        Dim OriginalPatternScale As Double = HatchScale

        ' An unknown name is rewritten to "SOLID" on the field itself before the early exit.
        If Class1.HatchPatternsCollection.Contains(_PatternName) = False Then _PatternName = "SOLID"

        If _PatternName = "SOLID" Or _PatternName = "Solid" Then Exit Sub
        Dim OffsetObject As New Vector(0.01, -0.02, 0)
        HatchDefinition = CType(Class1.HatchPatternsCollection(_PatternName), HatcDefinitionStructure)


        Dim ang2 As Double = HatchAngle * Math.PI / 180
        If HatchScale = 0 Then HatchScale = Me.BOundingBox.Width / 20
        Dim PatternScale1 As Double = HatchScale

        For i = 1 To HatchDefinition.PatternItems.Count

            Dim SubPattern As HatcDefinitionDetailStructure = HatchDefinition.PatternItems(i)
            Dim startpt2, endpt2 As Vector

            myAngle = ang2 + (SubPattern.angle * Math.PI / 180)

            Dim startpt As New Vector(Math.Cos(myAngle), Math.Sin(myAngle), 0)
            startpt = startpt.norm
            Dim startptvec As Vector = startpt.crossProduct(startpt, New Vector(0, 0, 1)) * (-1)
            Dim zero As New Vector(SubPattern.x, SubPattern.y, 0)

            zero = zero * PatternScale1

            'end of hatch scale
            If Not ang2 = 0 Then
                zero = RotateVectorAxis(zero, New Vector(0, 0, 1), ang2)

            End If
            zero = zero + OffsetObject

            If SubPattern.dashes Is Nothing Then SubPattern.dashes = {} ' bos array
            Splen = SubPattern.dashes.Length
            If SubPattern.dashes.Length > 0 Then
                serit = SubPattern.dashes(0)

                Splen = 0

                For i1 = 0 To SubPattern.dashes.Count - 1
                    Splen = Splen + Math.Abs(SubPattern.dashes(i1))

                Next
                If maxSplen < Splen Then maxSplen = Splen
            End If

            startpt2.X = 0
            startpt2.Y = 0
            startpt2.Z = 0
            endpt2.X = 0
            endpt2.Y = 0
            endpt2.Z = 0
            Dim boxh As Double = Me.BOundingBox.Width
            If Me.BOundingBox.Height > boxh Then boxh = Me.BOundingBox.Height
            ' Half the larger box side times 4 below gives copy counts based on twice the box
            ' size, capped at 200 per side.
            boxh = boxh / 2
            Dim xspacing As Integer = 1
            Dim yspacing As Integer = 1
            If Splen = 0 Then
                Splen = 1

                xspacing = Math.Ceiling((boxh * 4) / (1 + ((Math.Abs(SubPattern.dy) * PatternScale1))))
                yspacing = Math.Ceiling((boxh * 4) / (1 + ((PatternScale1))))
            Else
                xspacing = Math.Ceiling((boxh * 4) / (1 + ((Math.Abs(SubPattern.dy) * PatternScale1))))
                yspacing = Math.Ceiling((boxh * 4) / (1 + Splen * PatternScale1))
            End If
            If xspacing > 200 Then xspacing = 200
            If yspacing > 200 Then yspacing = 200
            Splen = Splen * PatternScale1

            For SubPatternPosCount = -xspacing To xspacing

                startpt2 = SubPattern.dy * PatternScale1 * startptvec * SubPatternPosCount
                endpt2 = SubPattern.dx * PatternScale1 * startpt * SubPatternPosCount

                Dim basept As Vector = startpt2 + endpt2 + zero

                '*******************************************
                'serit cizgi degilse
                'serit cizgi ise

                If SubPattern.dashes.Length = 0 Then

                    'serit cizgi ise
                    startpt0 = basept - 10000 * startpt
                    endpt0 = basept + 10000 * startpt
                    ' Each continuous line is cut at every boundary crossing and spans are kept by
                    ' their midpoints, so holes of the first loop are respected.
                    KenarKesisimTest_duzcizgi(startpt0, endpt0, Regions(1))

                Else
                    For x2 As Double = -Splen * yspacing To Splen * yspacing Step Splen
                        startpt0 = basept + (x2 * startpt)
                        For serilength = 0 To SubPattern.dashes.Count - 1
                            serit = SubPattern.dashes(serilength) * PatternScale1
                            If serit > 0 Then
                                endpt0 = startpt0 + (serit * startpt)
                            ElseIf serit < 0 Then
                                endpt0 = startpt0 + ((Math.Abs(serit)) * startpt)
                            ElseIf serit = 0 Then
                                endpt0 = startpt0 + (0.1 * startpt)
                            End If
                            If serit >= 0 Then
                                If (startpt0.X + BOundingBox.Width / 10) > (BOundingBox.X - Origin.X) And (startpt0.X - BOundingBox.Width / 10) < (BOundingBox.X - Origin.X + BOundingBox.Width) Then
                                    If (startpt0.Y + BOundingBox.Height / 10) > (BOundingBox.Y - Origin.Y) And (startpt0.Y - BOundingBox.Height / 10) < (BOundingBox.Y - Origin.Y + BOundingBox.Height) Then
                                        ' Each culled dash is clipped individually against the
                                        ' first loop and its holes.
                                        HatchEdgeDrawTest(startpt0, endpt0, Regions(1))
                                    End If
                                End If
                            End If
                            startpt0 = endpt0
                        Next
                    Next

                End If


            Next
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the triangle lists of every outer loop and of each of its children by triangulating
    ''' each loop alone. TriangulateEarClipping returns triangles whose P1 to P3 index the loop's
    ''' SegmentPtler. A Nothing result leaves an empty list instead of Nothing, so the drawing paths
    ''' skip regeneration and draw nothing for that loop. Outer loops also get RegionNo renumbered
    ''' and Counter cleared.
    ''' </summary>
    Public Sub RegenTriangulate()
        If Regions.Count = 0 Then Exit Sub
        'triangles olusturmadan once regionlara id ver
        Dim regvec As New Microsoft.VisualBasic.Collection
        For i = 1 To Regions.Count
            Dim reg As reginfo = Regions(i)

            ' A new list replaces the old one, so triangles never accumulate across calls.
            reg.triangles = New List(Of TriangleEski)
            regvec.Clear()
            Regions(i).RegionNo = i
            Regions(i).Counter = 0
            regvec.Add(Regions(i))

            Dim triangles1 As List(Of TriangleEski) = TriangulateEarClipping.Triangulate(regvec)

            If Not triangles1 Is Nothing Then
                For Each v1 In triangles1
                    reg.triangles.Add(v1)

                Next
            End If

            ' A loop listed under several containers is triangulated once for each of them, ending
            ' with the last result.
            For Each Chreg As reginfo In reg.ChildRegions
                Chreg.triangles = New List(Of TriangleEski)
                regvec.Clear()
                regvec.Add(Chreg)
                triangles1 = TriangulateEarClipping.Triangulate(regvec)

                If Not triangles1 Is Nothing Then
                    For Each v2 In triangles1
                        Chreg.triangles.Add(v2)
                    Next
                End If


            Next

        Next
        regvec = Nothing


    End Sub


End Class
