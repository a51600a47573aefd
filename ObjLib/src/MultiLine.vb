' Renders a multiline entity as parallel copies of one vertex path, one copy per element of a
' multiline style, each shifted by that element's offset. regenVertex turns Points into one offset
' vertex list per element in cizgiler, and keeps the first and last element's lists in ilkKontur
' and sonKontur. drawalt draws these lists with OpenGL and adds joints and caps, while Print draws
' the same data through System.Drawing. Move, MoveGrip, Rotate and Mirror only draw previews.
' MoveEnd, RotateEnd, ScaleEnd and MirrorEnd change Points, and the last three then rebuild with
' regenVertex, BBoxupdate and regen.
Imports Tao.OpenGl
Imports System.Drawing
Imports System.Windows.Forms

Public Class MultiLine
    Inherits Entity

    Public _closed As Boolean 'kapali cokgen ise True 
    Public _Filled As Boolean
    Public Points() As PolylineVertex
    Private yardimciDeger As Double
    Public _Border As Boolean
    Public _Fillcolor As New AciColor()
    Public Polygon As Boolean
    ''' <summary>
    ''' Grows by ReDim Preserve in Kesikli_drawPolyline and draw3pArc. In Kesikli_drawPolyline slot
    ''' 0 is only a placeholder, and the drawn points start at index 1.
    ''' </summary>
    Public vertexler() As Vector = New Vector(0) {}
    Public OzelRenk As Integer
    Public mlStyle As MultilineStructure
    Private cizgileninA As Double = 0.2
    ''' <summary>
    ''' Filled by regenVertex with the vertices of element 0. drawalt and Print pair entry i here
    ''' with entry i of sonKontur for joints and caps, so both lists must keep the same length.
    ''' </summary>
    Private ilkKontur As New ArrayList 'ilk kontur cizgileri
    Private sonKontur As New ArrayList 'son kontur cizgileri
    ''' <summary>
    ''' Holds one ArrayList of Vector per style element, in the same order as mlStyle.Elements. It
    ''' stays Nothing until regenVertex runs, and drawalt uses that as its cue to build it.
    ''' </summary>
    Public cizgiler As ArrayList()
    ''' <summary>
    ''' Translation added to every drawn point in drawalt and Print. Move sets it for a single
    ''' preview draw and resets it to zero afterwards.
    ''' </summary>
    Dim kaydirmaT As Vector

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Takes the multiline style from the active document's current style name and the linetype
    ''' scale from the document data, so ActiveDoc1 must be ready before construction. The fill
    ''' color is forced to index 256, and InitEntity runs only after every field is set.
    ''' </summary>
    Public Sub New(Type As Integer, ID As Integer, Points() As PolylineVertex, Closed As Boolean, LayerName As Layers, colors As AciColor, PolygonMode As Boolean, CizgiTip As CizgiTipi, lineweight1 As LineWeight)
        Me.Type = EntityType.MultiLine
        Me.ID = ID
        Me._closed = Closed
        Me.Points = Points
        Me._Layer = LayerName
        Me._Color = colors
        Me._Fillcolor = New AciColor(256)
        Me.Polygon = PolygonMode
        Me._LineTypeScale = ActiveDoc1.DocData.STildeAl

        Me._LineWeight = lineweight1
        Me.mlStyle = ActiveDoc1.GetGProjectData.GetMultilineStyle(ActiveDoc1.MlStyleName)
        Me.MyLineType = CizgiTip
        InitEntity(Me)

    End Sub
    ''' <summary>
    ''' Draws every element as a dashed path through Kesikli_drawPolyline, which rebuilds its own
    ''' vertices from Points on each call instead of reading cizgiler.
    ''' </summary>
    Public Sub kesiklicizgigenerate()
        Kesikli_drawPolyline(MyLineType)
    End Sub
    ''' <summary>
    ''' obje koordinatlari ile boundingbox olusturur.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        ' Only the base vertices in Points count, so element offsets can reach past the box, and Z
        ' is ignored. Minimum and maximum start at plus or minus 1e11 so the first vertex always
        ' replaces them. A zero extent is widened to 0.01: points (2,3) and (2,7) give X 2, Y 3,
        ' Width 0.01 (VB is 0, under 0.001) and Height 4.
        If Points IsNot Nothing Then
            Dim maxP As New Vector
            Dim minP As New Vector
            minP.X = 1.0E+11
            minP.Y = 1.0E+11
            maxP.X = -1.0E+11
            maxP.Y = -1.0E+11
            For i As Integer = 0 To Points.Count - 1
                If Points(i).Location.X < minP.X Then minP.X = Points(i).Location.X
                If Points(i).Location.Y < minP.Y Then minP.Y = Points(i).Location.Y
            Next
            For i As Integer = 0 To Points.Count - 1
                If Points(i).Location.X > maxP.X Then maxP.X = Points(i).Location.X
                If Points(i).Location.Y > maxP.Y Then maxP.Y = Points(i).Location.Y
            Next
            Dim VB As Double = Math.Abs(minP.X - maxP.X)
            Dim VH As Double = Math.Abs(minP.Y - maxP.Y)
            If VB < 0.001 Then VB = 0.01
            If VH < 0.001 Then VH = 0.01
            BOundingBox.X = minP.X
            BOundingBox.Y = minP.Y
            BOundingBox.Width = VB
            BOundingBox.Height = VH
        End If
    End Sub
    Public Overrides Sub Draw()
        drawalt()
    End Sub
    Public Overrides Sub drawalt()
        ' cizgiler is built only once here. After Points or the style change, regenVertex must run
        ' again (regen does this), or the old offset lines are drawn.
        If cizgiler Is Nothing Then regenVertex()
        ' Falls back to the layer named "DefaultLayer" so the color lookups below always have a
        ' layer.
        If _Layer Is Nothing Then _Layer = ActiveDoc1.DocData.Layers.GetItem("DefaultLayer")
        Dim cT As CizgiTipi = MyLineType
        ' A "ByBlock" linetype takes the layer's linetype, but only for the scale product below;
        ' the drawing calls still pass MyLineType.
        If MyLineType.name = "ByBlock" Then
            cT = _Layer.LineType
        End If
        Dim LtScaleX As Double = LinetypeScale * cT.LineTypeScale
        ' A zero scale product falls back to a scale of 1.
        If LtScaleX = 0 Then LtScaleX = 1

        ortakcizimmodlari.chy = 1
        ortakcizimmodlari.chz = 0

        ' Loop index i selects both the style element and its offset list cizgiler(i), so cizgiler
        ' must have been built for the current style.
        For i As Integer = 0 To mlStyle.Elements.Count - 1
            Dim el As MultiLineElement = mlStyle.Elements(i)
            ' When ColorDrawing is set, the caller's current color is kept. Otherwise element
            ' color index 0 or 256 takes the layer's color, and any other index uses its own
            ' color.
            If Not ColorDrawing Then
                Select Case el.Color.Index
                    Case 0, 256
                        Gl.glColor3f(_Layer.color.gl_r, _Layer.color.gl_g, _Layer.color.gl_b)
                    Case Else
                        Gl.glColor3f(el.Color.gl_r, el.Color.gl_g, el.Color.gl_b)
                End Select
            End If

            ' Elements whose line type has dash segments are drawn piece by piece through DrawLine
            ' with the entity's linetype and scale. Elements without segments go straight to
            ' GL_LINES below.
            If el.LineType.segments.Count > 0 Then
                For j As Integer = 0 To cizgiler(i).Count - 2
                    ortakcizimmodlari.DrawLine(Me, CType(cizgiler(i)(j), Vector) + kaydirmaT, CType(cizgiler(i)(j + 1), Vector) + kaydirmaT, MyLineType, LtScaleX)
                Next
                ' The closing segment joins the last offset vertex back to the first.
                If Me._closed Then
                    ortakcizimmodlari.DrawLine(Me, CType(cizgiler(i)(cizgiler(i).Count - 1), Vector) + kaydirmaT, CType(cizgiler(i)(0), Vector) + kaydirmaT, MyLineType, LtScaleX)
                End If
            Else
                ' Each pair of glVertex3f calls is one segment, so n offset vertices give n minus
                ' 1 segments, plus one more when closed.
                Gl.glBegin(Gl.GL_LINES)
                For j As Integer = 0 To cizgiler(i).Count - 2
                    Gl.glVertex3f(cizgiler(i)(j).X + kaydirmaT.X, cizgiler(i)(j).Y + kaydirmaT.Y, 0.0F)
                    Gl.glVertex3f(cizgiler(i)(j + 1).X + kaydirmaT.X, cizgiler(i)(j + 1).Y + kaydirmaT.Y, 0.0F)
                Next
                If Me._closed Then
                    Gl.glVertex3f(cizgiler(i)(0).X + kaydirmaT.X, cizgiler(i)(0).Y + kaydirmaT.Y, 0.0F)
                    Gl.glVertex3f(cizgiler(i)(cizgiler(i).Count - 1).X + kaydirmaT.X, cizgiler(i)(cizgiler(i).Count - 1).Y + kaydirmaT.Y, 0.0F)
                End If
                Gl.glEnd()
            End If
        Next
        ' Joints and caps all go into this one GL_LINES batch, which stays open until the glEnd
        ' after the color reset.
        Gl.glBegin(Gl.GL_LINES)

        ' Each joint line runs from vertex i of the first element to vertex i of the last element,
        ' crossing every offset line at that base vertex.
        If mlStyle.DisplayJoints Then
            For i As Integer = 0 To ilkKontur.Count - 1
                Gl.glVertex3f(ilkKontur(i).X + kaydirmaT.X, ilkKontur(i).Y + kaydirmaT.Y, 0.0F)
                Gl.glVertex3f(sonKontur(i).X + kaydirmaT.X, sonKontur(i).Y + kaydirmaT.Y, 0.0F)
            Next
        End If

        ' Caps are only drawn for open multilines, since a closed one has no ends.
        If Not _closed Then
            ' A line cap closes the start with a straight line from the first element's first
            ' vertex to the last element's first vertex.
            If mlStyle.Caps_Line_Start Then
                Gl.glVertex3f(ilkKontur(0).X + kaydirmaT.X, ilkKontur(0).Y + kaydirmaT.Y, 0.0F)
                Gl.glVertex3f(sonKontur(0).X + kaydirmaT.X, sonKontur(0).Y + kaydirmaT.Y, 0.0F)
            End If
            If mlStyle.Caps_Line_End Then
                Gl.glVertex3f(ilkKontur(ilkKontur.Count - 1).X + kaydirmaT.X, ilkKontur(ilkKontur.Count - 1).Y + kaydirmaT.Y, 0.0F)
                Gl.glVertex3f(sonKontur(sonKontur.Count - 1).X + kaydirmaT.X, sonKontur(sonKontur.Count - 1).Y + kaydirmaT.Y, 0.0F)
            End If
            ' An arc cap is a half circle across the two outer start points. vm is their midpoint
            ' and r is half their distance, and Vfinal is set r away from vm along Can, which
            ' crossProduct builds from the chord direction and the Z axis. FindCircle_3Point then
            ' fits the circle through k1, Vfinal and k2 into Merkez and R1, and nothing is drawn
            ' when it returns False.
            If mlStyle.Caps_Arc_Start Then
                Dim k1 As Vector = CType(ilkKontur(0), Vector)
                Dim k2 As Vector = CType(sonKontur(0), Vector)
                Dim vm As Vector = (k1 + k2) / 2
                Dim r As Double = (k2 - k1).norm2 / 2 * 1
                Dim zV As New Vector(0, 0, 1)
                Dim Vperp As New Vector()
                Vperp = (k2 - k1).norm
                Dim Can As New Vector()
                Can = Can.crossProduct(Vperp, zV)
                Dim Vfinal As New Vector
                Vfinal.X = vm.X + r * Can.X
                Vfinal.Y = vm.Y + r * Can.Y
                Dim Merkez As New Vector()
                Dim R1 As Double
                Dim DrawArc As Boolean
                DrawArc = FindCircle_3Point(k1, Vfinal, k2, Merkez, R1)

                If DrawArc Then
                    ' 7.5 degrees in radians, about 0.1309. The half turn from start_angle to
                    ' start_angle + pi takes about 24 such steps, and each step emits the chord
                    ' from angle i to i + segmentssayisi.
                    Dim segmentssayisi As Double = 7.5 / (180 / Math.PI)
                    Dim Vstart As New Vector(1, 0)
                    Dim Vcurrent As New Vector
                    ' The sweep starts at the angle of k1 as seen from Merkez.
                    Vcurrent = (k1 - Merkez).norm
                    ' GetAngle gives degrees, converted here to radians for Cos and Sin.
                    Dim start_angle As Double = GetAngle(Vstart, Vcurrent) * Math.PI / 180
                    Dim end_angle As Double = start_angle + Math.PI
                    For i As Double = start_angle To end_angle Step segmentssayisi
                        Dim pt11 As Vector = Merkez + New Vector(R1 * Math.Cos(i), R1 * Math.Sin(i)) + kaydirmaT
                        Dim pt22 As Vector = Merkez + New Vector(R1 * Math.Cos(i + segmentssayisi), R1 * Math.Sin(i + segmentssayisi)) + kaydirmaT
                        Gl.glVertex3f(pt11.X, pt11.Y, 0.0F)
                        Gl.glVertex3f(pt22.X, pt22.Y, 0.0F)
                    Next
                End If
            End If
            ' The end cap uses the same construction on the last vertices of the two outer lines.
            ' It sweeps the other half circle, from start_angle + pi to start_angle + 2 pi.
            If mlStyle.Caps_Arc_End Then
                Dim k1 As Vector = CType(ilkKontur(ilkKontur.Count - 1), Vector)
                Dim k2 As Vector = CType(sonKontur(sonKontur.Count - 1), Vector)
                Dim vm As Vector = (k1 + k2) / 2
                Dim r As Double = (k2 - k1).norm2 / 2 * 1
                Dim zV As New Vector(0, 0, 1)
                Dim Vperp As New Vector()
                Vperp = (k2 - k1).norm
                Dim Can As New Vector()
                Can = Can.crossProduct(Vperp, zV)
                Dim Vfinal As New Vector
                Vfinal.X = vm.X + r * Can.X
                Vfinal.Y = vm.Y + r * Can.Y
                Dim Merkez As New Vector()
                Dim R1 As Double
                Dim DrawArc As Boolean
                DrawArc = FindCircle_3Point(k1, Vfinal, k2, Merkez, R1)

                If DrawArc Then
                    Dim segmentssayisi As Double = 7.5 / (180 / Math.PI)
                    Dim Vstart As New Vector(1, 0)
                    Dim Vcurrent As New Vector
                    Vcurrent = (k1 - Merkez).norm
                    Dim start_angle As Double = GetAngle(Vstart, Vcurrent) * Math.PI / 180
                    Dim end_angle As Double = start_angle + Math.PI
                    For i As Double = start_angle + Math.PI To end_angle + Math.PI Step segmentssayisi
                        Dim pt11 As Vector = Merkez + New Vector(R1 * Math.Cos(i), R1 * Math.Sin(i)) + kaydirmaT
                        Dim pt22 As Vector = Merkez + New Vector(R1 * Math.Cos(i + segmentssayisi), R1 * Math.Sin(i + segmentssayisi)) + kaydirmaT
                        Gl.glVertex3f(pt11.X, pt11.Y, 0.0F)
                        Gl.glVertex3f(pt22.X, pt22.Y, 0.0F)
                    Next
                End If
            End If
        End If
        ' Restores white so later drawing does not inherit the last element's color.
        If Not ColorDrawing Then
            Gl.glColor3f(1, 1, 1)
        End If
        Gl.glEnd()
    End Sub

    ''' <summary>
    ''' Opens a filled polygon or a plain line batch, depending on _Filled. Each call must be
    ''' matched by glBitir, which issues the glEnd.
    ''' </summary>
    Public Sub glBasla()
        If _Filled Then
            Gl.glBegin(Gl.GL_POLYGON)
        Else
            Gl.glBegin(Gl.GL_LINES)
        End If
    End Sub
    Public Sub glBitir()
        Gl.glEnd()
    End Sub

    ''' <summary>
    ''' For a closed path the array gets one extra slot that repeats the first vertex, so the spline
    ''' input returns to its start.
    ''' </summary>
    Public Sub drawSpline()

        Dim PA(Me.Points.Count - 1) As Vector
        If Me._closed Then ReDim PA(Me.Points.Count)
        For i As Integer = 0 To Me.Points.Count - 1
            PA(i) = New Vector(Me.Points(i).Location.X, Me.Points(i).Location.Y, Me.Points(i).Location.Z)
        Next
        If Me._closed Then PA(Me.Points.Count) = New Vector(Me.Points(0).Location.X, Me.Points(0).Location.Y, Me.Points(0).Location.Z)
        Dim PL As Vector() = Global.A.Geometry.CubicSplineCurve(PA, segmentsayisi)
        For i As Integer = 0 To PL.Count - 2
            Gl.glVertex3f(PL(i).X, PL(i).Y, 0.0F)
            Gl.glVertex3f(PL(i + 1).X, PL(i + 1).Y, 0.0F)
        Next
        ' Filled output makes one polygon from all spline points except the last. Otherwise spline
        ' points are paired into GL_LINES segments, with a closing segment when _closed is True.
        If Me._Filled Then
            Gl.glBegin(Gl.GL_POLYGON)
            For i As Integer = 0 To PL.Count - 2
                Gl.glVertex3f(PL(i).X, PL(i).Y, 0.0F)
            Next
            Gl.glEnd()
        Else
            Gl.glBegin(Gl.GL_LINES)
            For i As Integer = 0 To PL.Count - 2
                Gl.glVertex3f(PL(i).X, PL(i).Y, 0.0F)
                Gl.glVertex3f(PL(i + 1).X, PL(i + 1).Y, 0.0F)
            Next
            If Me._closed = True Then
                Gl.glVertex3f(PL(PL.Count - 1).X, PL(PL.Count - 1).Y, 0.0F)
                Gl.glVertex3f(PL(0).X, PL(0).Y, 0.0F)
            End If
            Gl.glEnd()
        End If

    End Sub
    ''' <summary>
    ''' Builds cizgiler, one offset copy of Points for each style element. The end vertices of an
    ''' open path move only along the perpendicular of their segment. Every other vertex moves along
    ''' the perpendicular of its outgoing segment, and then along that segment by Offset / tan(Aci).
    ''' ilkKontur and sonKontur are refilled from the first and last elements.
    ''' </summary>
    Public Sub regenVertex()

        ' One list per element; resizing here drops any lists from an earlier run.
        ReDim cizgiler(mlStyle.Elements.Count - 1)
        Dim OffsetStart As Double = 0
        ' Justification shifts every offset by one element's offset so that element lies on the
        ' base path. With offsets 0.5 and -0.5 and Justification 1, OffsetStart is -0.5 and the
        ' offsets become 1.0 and 0.0. Justification 0, or any value other than 1 or -1, leaves the
        ' offsets unchanged.
        Select Case mlStyle.Justification
            Case 0
                OffsetStart = 0
            Case 1
                OffsetStart = mlStyle.Elements(mlStyle.Elements.Count - 1).offset
            Case -1
                OffsetStart = mlStyle.Elements(0).offset
        End Select

        ' Cleared so that repeated regeneration does not append duplicate contour points.
        ilkKontur.Clear()
        sonKontur.Clear()

        For i As Integer = 0 To mlStyle.Elements.Count - 1
            Dim el As MultiLineElement = mlStyle.Elements(i)
            Dim Offset As Double = el.offset - OffsetStart
            If Not ColorDrawing And ActiveDoc1.Plotting = 0 Then
                Select Case el.Color.Index
                    Case 0, 256
                        Gl.glColor3f(_Layer.color.gl_r, _Layer.color.gl_g, _Layer.color.gl_b)
                    Case Else
                        Gl.glColor3f(el.Color.gl_r, el.Color.gl_g, el.Color.gl_b)
                End Select
            End If
            cizgiler(i) = New ArrayList
            Dim Vi1, Vi2, Vi3, Vyon, VoncekiYon As Vector

            ' Vi2, Vi1 and Vi3 are the previous, current and next base vertices. On a closed path,
            ' the first vertex takes the last one as previous and the last takes the first as
            ' next.
            For j As Integer = 0 To Me.Points.Count - 1
                If j <> 0 Then Vi2 = Me.Points(j - 1).Location
                If j = 0 And _closed = True Then Vi2 = Me.Points(Me.Points.Count - 1).Location
                Vi1 = Me.Points(j).Location
                If j <> Me.Points.Count - 1 Then
                    Vi3 = Me.Points(j + 1).Location
                ElseIf _closed = True Then
                    Vi3 = Me.Points(0).Location
                Else
                    ' Last vertex of an open path. Vyon still holds the direction of the final
                    ' segment from the previous pass, so the end point is offset along its
                    ' perpendicular and the loop stops.
                    Dim V1 As Vector = ortakcizimmodlari.RotateVectorAxis(Vyon, New Vector(0, 0, 1), Math.PI / 2)
                    Dim Vm As Vector = Vi1 + V1 * Offset
                    cizgiler(i).Add(Vm)
                    Exit For
                End If
                Vyon = (Vi3 - Vi1).norm
                ' The first vertex of an open path has no incoming segment, so it is only shifted
                ' along the perpendicular of its outgoing segment.
                If j = 0 And (_closed = False) Then
                    Dim R1 As Vector = ortakcizimmodlari.RotateVectorAxis(Vyon, New Vector(0, 0, 1), Math.PI / 2)
                    Dim VmS As Vector = Vi1 + R1 * Offset
                    cizgiler(i).Add(VmS)
                Else
                    ' Corner case. VoncekiYon points back to the previous vertex, VBi2 is the
                    ' normalised sum of both unit directions, and Aci is the angle between VBi2
                    ' and VoncekiYon. At a right-angle turn VBi2 lies 45 degrees from each
                    ' direction, so Aci is pi/4 and tan(Aci) is 1, giving Vm = Vi1 + V1 * Offset +
                    ' Vyon * Offset.
                    VoncekiYon = (Vi2 - Vi1).norm
                    Vyon = (Vi3 - Vi1).norm
                    Dim VB As Double = (Vi3 - Vi1).norm2
                    'A ile B vektorlerini toplayarak A y suzule isosselere bolunur.
                    Dim VBi2 As Vector = (Vyon + VoncekiYon).norm
                    'A ile B vektorlerinin arasindaki aci B vektorune dik bir VC vektörü olusturmak için kullanilir.
                    Dim Aci As Double = Math.Acos(Vyon.dot_product(VBi2, VoncekiYon))
                    'Her zaman B vektorunden soldan kapatmak için pozitif yapiliyor
                    If ortakcizimmodlari.crossproduct(VoncekiYon, New Vector(0, 0, 0), Vyon).Z < 0 Then Aci = 2 * Math.PI - Aci
                    Dim V1 As Vector = ortakcizimmodlari.RotateVectorAxis(Vyon, New Vector(0, 0, 1), Math.PI / 2)
                    Dim Vm As Vector = Vi1 + V1 * Offset + Vyon * (Offset / Math.Tan(Aci))
                    cizgiler(i).Add(Vm)
                End If
            Next
            ' Element 0 supplies ilkKontur and the last element supplies sonKontur. With a single
            ' element, both get the same points.
            If i = 0 Then
                For j = 0 To cizgiler(i).Count - 1
                    ilkKontur.Add(cizgiler(i)(j))
                Next
            End If
            If i = mlStyle.Elements.Count - 1 Then
                For j = 0 To cizgiler(i).Count - 1
                    sonKontur.Add(cizgiler(i)(j))
                Next
            End If

        Next
    End Sub

    ''' <summary>
    ''' Draws each style element as a dashed offset polyline from its own list in vertexler.
    ''' Interior corners are computed as the intersection of the two neighbouring offset segments
    ''' via intersection_line_line_no_bbox, rather than read from cizgiler. Raw element offsets are
    ''' used without mlStyle.Justification, and Points(1) is read, so at least two base vertices are
    ''' needed.
    ''' </summary>
    Public Sub Kesikli_drawPolyline(CizgiTip1 As CizgiTipi)
        Dim LtScaleX As Double = LinetypeScale * MyLineType.LineTypeScale

        If LtScaleX = 0 Then LtScaleX = 1

        ortakcizimmodlari.chy = 1
        ortakcizimmodlari.chz = 0

        ReDim vertexler(0)
        For i As Integer = 0 To mlStyle.Elements.Count - 1
            ' Reset for each element, so slot 0 is a placeholder and the first real point lands at
            ' index 1.
            ReDim vertexler(0)
            Dim Offset As Double = mlStyle.Elements(i).offset
            'once sondaki vertex lerin cakisma noktalarini bul

            If _closed = False Then
                ' Open start: the first base vertex shifted by Offset along the perpendicular of
                ' the first segment, stored at index 1.
                Dim nA As Integer = vertexler.Count
                ReDim Preserve vertexler(nA)
                vertexler(nA) = New Vector
                Dim V0 As Vector = Me.Points(0).Location
                Dim V1 As Vector = Me.Points(1).Location
                Dim V10 As Vector = (V1 - V0).norm
                Dim V01 As Vector = (V1 - V0).norm
                V10 = ortakcizimmodlari.RotateVectorAxis(V10, New Vector(0, 0, 1), Math.PI / 2)
                V01 = ortakcizimmodlari.RotateVectorAxis(V01, New Vector(0, 0, 1), Math.PI / 2)
                Dim VS10 As Vector = V10 * Offset + V0
                Dim VS01 As Vector = V01 * Offset + V1
                vertexler(1) = New Vector(VS10.X, VS10.Y, VS10.Z)
            Else
                ' Closed start: the point where the offset of the closing edge (last vertex to
                ' first) meets the offset of the first edge. If intersection_line_line_no_bbox
                ' returns False, the slot keeps the empty New Vector.
                Dim nA As Integer = vertexler.Count
                ReDim Preserve vertexler(nA)
                vertexler(nA) = New Vector
                Dim Vprev As Vector = Me.Points(Points.Count - 1).Location
                Dim V0 As Vector = Me.Points(0).Location
                Dim V1 As Vector = Me.Points(1).Location
                Dim V10 As Vector = (V0 - Vprev).norm
                V10 = ortakcizimmodlari.RotateVectorAxis(V10, New Vector(0, 0, 1), Math.PI / 2)
                Dim VS10 As Vector = V10 * Offset + Vprev
                Dim VS1 As Vector = V10 * Offset + V0

                Dim V01 As Vector = ortakcizimmodlari.RotateVectorAxis((V1 - V0).norm, New Vector(0, 0, 1), Math.PI / 2)
                Dim V2prev As Vector = V01 * Offset + V0
                Dim V21 As Vector = V01 * Offset + V1
                Dim crossP As Vector = New Vector()
                Dim paralel As Boolean
                If intersection_line_line_no_bbox(VS10, VS1, V2prev, V21, crossP, paralel) Then
                    vertexler(nA) = crossP
                End If
            End If

            ' Adds one vertex per interior base vertex, from the intersection of the offset of the
            ' incoming edge (VAS to VBS) with the offset of the outgoing edge (VCA to VCC). With
            ' three base points only j = 1 runs, so an open path ends with slots 0 to 3:
            ' placeholder, start, corner, end.
            For j As Integer = 1 To Me.Points.Count - 2
                Dim nA As Integer = vertexler.Count
                ReDim Preserve vertexler(nA)
                vertexler(nA) = New Vector
                Dim VA As Vector = Me.Points(j - 1).Location
                Dim VB As Vector = Me.Points(j).Location
                Dim VC As Vector = Me.Points(j + 1).Location
                Dim VBA As Vector = (VB - VA).norm
                VBA = ortakcizimmodlari.RotateVectorAxis(VBA, New Vector(0, 0, 1), Math.PI / 2)
                Dim VAS As Vector = VBA * Offset + VA
                Dim VBS As Vector = VBA * Offset + VB
                Dim VBC As Vector = ortakcizimmodlari.RotateVectorAxis((VC - VB).norm, New Vector(0, 0, 1), Math.PI / 2)
                Dim VCA As Vector = VBC * Offset + VB
                Dim VCC As Vector = VBC * Offset + VC
                Dim crossP As Vector = New Vector()
                Dim paralel As Boolean
                If intersection_line_line_no_bbox(VAS, VBS, VCA, VCC, crossP, paralel) Then
                    vertexler(nA) = crossP
                End If
            Next
            ' Open end: the last base vertex shifted along the perpendicular of the final segment.
            If _closed = False Then
                Dim N2 As New Vector
                Dim V10 As Vector = Me.Points(Me.Points.Count - 2).Location
                Dim V11 As Vector = Me.Points(Me.Points.Count - 1).Location
                N2 = (V11 - V10).norm
                N2 = ortakcizimmodlari.RotateVectorAxis(N2, New Vector(0, 0, 1), Math.PI / 2)
                N2 = N2 * Offset + V11
                Dim nA As Integer = vertexler.Count
                ReDim Preserve vertexler(nA)
                vertexler(nA) = N2
            Else
                ' Closed end: the corner at the last base vertex, from the offsets of the edge
                ' into it and the edge back to Points(0).
                Dim nA As Integer = vertexler.Count
                ReDim Preserve vertexler(nA)
                vertexler(nA) = New Vector
                Dim V05 As Vector = Me.Points(Me.Points.Count - 2).Location
                Dim V10 As Vector = Me.Points(Me.Points.Count - 1).Location
                Dim V11 As Vector = Me.Points(0).Location
                Dim N05 As Vector = (V10 - V05).norm
                N05 = ortakcizimmodlari.RotateVectorAxis(N05, New Vector(0, 0, 1), Math.PI / 2)
                Dim N0S As Vector = N05 * Offset + V05
                Dim N1 As Vector = N05 * Offset + V10
                Dim VA11 As Vector = (V11 - V10).norm
                Dim VC22 As Vector = ortakcizimmodlari.RotateVectorAxis(VA11, New Vector(0, 0, 1), Math.PI / 2)
                Dim VCS As Vector = VC22 * Offset + V10
                Dim VBC As Vector = VC22 * Offset + V11
                Dim crossP As Vector = New Vector()
                Dim paralel As Boolean
                If intersection_line_line_no_bbox(N0S, N1, VCS, VBC, crossP, paralel) Then
                    vertexler(nA) = crossP
                End If
            End If
            ' Segments start at index 1 to skip the placeholder, so four slots draw 1 to 2 and 2
            ' to 3.
            For u As Integer = 1 To vertexler.Count - 2
                ortakcizimmodlari.DrawLine(Me, vertexler(u), vertexler(u + 1), MyLineType, LtScaleX)
            Next
            ' The closing segment returns to vertexler(1), the corner at Points(0).
            If _closed Then
                ortakcizimmodlari.DrawLine(Me, vertexler(vertexler.Count - 1), vertexler(1), MyLineType, LtScaleX)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Appends points of the arc through P1, p2 and p3 to vertexler, and sets ActiveDoc1.LastPoint
    ''' just inside the arc's final end. Nothing happens when FindCircle_3Point returns False.
    ''' </summary>
    Public Sub draw3pArc(ByVal P1 As Vector, ByVal p2 As Vector, ByVal p3 As Vector)

        Dim CE As Vector
        Dim R As Double
        Dim Z As Boolean

        Z = FindCircle_3Point(P1, p2, p3, CE, R)

        If Z Then

            Dim a1 As Double
            Dim a2 As Double
            Dim aA As Double
            Dim ref_vect As New Vector(1, 0, 0)
            Dim v1 As Vector 'a1 e kadar dondurulmus vektor
            Dim v2 As Vector 'a2 e kadar dondurulmus vektor
            Dim vA As Vector 'aA kadar dondurulmus vektor
            ' Each angle is measured from the +X axis with Acos, which only covers 0 to pi. A
            ' vector below the X axis is therefore mapped to 2 pi minus the angle, giving a full
            ' range of 0 to 2 pi.
            v1 = (P1 - CE).norm
            a1 = Math.Acos(ref_vect.dot_product(ref_vect, v1))
            If v1.Y < 0 Then
                a1 = 360 * Math.PI / 180 - a1
            End If
            v2 = (p3 - CE).norm
            a2 = Math.Acos(ref_vect.dot_product(ref_vect, v2))
            If v2.Y < 0 Then
                a2 = 360 * Math.PI / 180 - a2
            End If
            vA = (p2 - CE).norm
            aA = Math.Acos(ref_vect.dot_product(ref_vect, vA))
            If vA.Y < 0 Then
                aA = 360 * Math.PI / 180 - aA
            End If
            ' Chooses the counter-clockwise run from a1 to a2 that contains aA, the middle point's
            ' angle, and swaps the ends if aA lies outside it. With a1 = 0.5, a2 = 2.0 and aA =
            ' 3.0 the ends swap, and the run from 2.0 wraps through 0 to 0.5.
            If a1 < a2 Then
                If aA < a1 Or aA > a2 Then
                    Dim t1 As Double = a1
                    Dim t2 As Double = a2
                    a1 = t2
                    a2 = t1
                End If
            Else
                ' When a1 is greater than a2 the run wraps past 2 pi. The order is kept if aA
                ' falls in either part of the wrap; otherwise the ends swap.
                If (aA > a1 And aA < 360 * Math.PI / 180) OrElse (aA > 0 And aA < a2) Then

                Else
                    Dim t1 As Double = a1
                    Dim t2 As Double = a2
                    a1 = t2
                    a2 = t1
                End If
            End If

            ' d1 and d2 are the distances from P1 to the points at a1 and a2, so the points below
            ' are appended starting from the end nearest P1.
            Dim x As Double = CE.X + R * Math.Cos(a1)
            Dim y As Double = CE.Y + R * Math.Sin(a1)
            Dim d1 As Double = Math.Sqrt((P1.X - x) ^ 2 + (P1.Y - y) ^ 2)
            x = CE.X + R * Math.Cos(a2)
            y = CE.Y + R * Math.Sin(a2)
            Dim d2 As Double = Math.Sqrt((P1.X - x) ^ 2 + (P1.Y - y) ^ 2)
            ' Points are placed every pi/16, or 11.25 degrees. A run that crosses angle 0 is
            ' emitted as two loops split at 2 pi and 0.
            Dim diff As Double = Math.PI / 16
            Dim pt1 As Vector
            If d1 < d2 Then
                If a1 > a2 Then
                    pt1 = New Vector(0, 0, 0)
                    For r1 As Double = a1 To 360 * Math.PI / 180 Step diff
                        pt1.X = CE.X + R * Math.Cos(r1)
                        pt1.Y = CE.Y + R * Math.Sin(r1)
                        ReDim Preserve vertexler(vertexler.Count)
                        vertexler(vertexler.Count - 1) = New Vector
                        vertexler(vertexler.Count - 1) = pt1
                    Next
                    For r1 As Double = 0 To a2 Step diff
                        pt1.X = CE.X + R * Math.Cos(r1)
                        pt1.Y = CE.Y + R * Math.Sin(r1)
                        ReDim Preserve vertexler(vertexler.Count)
                        vertexler(vertexler.Count - 1) = New Vector
                        vertexler(vertexler.Count - 1) = pt1
                    Next
                    ' LastPoint is placed pi/128 back from a2, just inside the far end of the arc.
                    Dim p01d As Vector = ActiveDoc1.LastPoint
                    p01d.X = CE.X + R * Math.Cos(a2 - Math.PI / 128)
                    p01d.Y = CE.Y + R * Math.Sin(a2 - Math.PI / 128)
                    ActiveDoc1.LastPoint = p01d
                Else
                    For r1 As Double = a1 To a2 Step diff
                        Dim p01d As New Vector()
                        p01d.X = CE.X + R * Math.Cos(r1)
                        p01d.Y = CE.Y + R * Math.Sin(r1)
                        ReDim Preserve vertexler(vertexler.Count)
                        vertexler(vertexler.Count - 1) = New Vector
                        vertexler(vertexler.Count - 1) = p01d
                    Next
                    Dim p01d2 As Vector = ActiveDoc1.LastPoint
                    p01d2.X = CE.X + R * Math.Cos(a2 - Math.PI / 128)
                    p01d2.Y = CE.Y + R * Math.Sin(a2 - Math.PI / 128)
                    ActiveDoc1.LastPoint = p01d2
                End If
            Else
                ' P1 is nearer the a2 end here, so points run backwards from a2 to a1, and
                ' LastPoint is then set pi/128 past a1, inside the arc.
                If a1 > a2 Then
                    For r1 As Double = a2 To 0 Step -diff
                        pt1 = New Vector
                        pt1.X = CE.X + R * Math.Cos(r1)
                        pt1.Y = CE.Y + R * Math.Sin(r1)
                        ReDim Preserve vertexler(vertexler.Count)
                        vertexler(vertexler.Count - 1) = New Vector
                        vertexler(vertexler.Count - 1) = pt1
                    Next
                    For r1 As Double = 360 * Math.PI / 180 To a1 Step -diff
                        pt1 = New Vector
                        pt1.X = CE.X + R * Math.Cos(r1)
                        pt1.Y = CE.Y + R * Math.Sin(r1)
                        ReDim Preserve vertexler(vertexler.Count)
                        vertexler(vertexler.Count - 1) = New Vector
                        vertexler(vertexler.Count - 1) = pt1
                    Next
                    Dim pt01 As New Vector
                    pt01.X = CE.X + R * Math.Cos(a1 + Math.PI / 128)
                    pt01.Y = CE.Y + R * Math.Sin(a1 + Math.PI / 128)
                    ActiveDoc1.LastPoint = pt01
                Else
                    For r1 As Double = a2 To a1 Step -diff
                        Dim pt2 As New Vector
                        pt2.X = CE.X + R * Math.Cos(r1)
                        pt2.Y = CE.Y + R * Math.Sin(r1)
                        ReDim Preserve vertexler(vertexler.Count)
                        vertexler(vertexler.Count - 1) = New Vector
                        vertexler(vertexler.Count - 1) = pt2
                    Next
                    Dim pt02 As New Vector()
                    pt02.X = CE.X + R * Math.Cos(a1 + Math.PI / 128)
                    pt02.Y = CE.Y + R * Math.Sin(a1 + Math.PI / 128)
                    ActiveDoc1.LastPoint = pt02
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Preview only: kaydirmaT shifts every drawn point for this one Draw. Finally resets it even
    ''' if drawing throws, so later draws are not offset, and Points stay unchanged until MoveEnd.
    ''' </summary>
    Public Overloads Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        kaydirmaT = New Vector(dx, dy, dz)
        Try
            Draw()
        Finally
            kaydirmaT = New Vector(0, 0, 0)
        End Try

    End Sub

    Public Overrides Function GetList() As String
        Return "MultiLine"
    End Function
    ''' <summary>
    ''' Shifts every base vertex in place. cizgiler and the bounding box reflect the move only after
    ''' regenVertex and BBoxupdate run.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        For i As Integer = 0 To Points.Count - 1
            Points(i).Location.X += dx
            Points(i).Location.Y += dy
            Points(i).Location.Z += dz
        Next
    End Sub
    ''' <summary>
    ''' Grip 0 is the whole entity and is previewed with Move; any other grip n is base vertex n
    ''' minus 1. A temporary vertex list is built with slot 0 left empty, the dragged vertex placed
    ''' at rawcoord with its old Z, and drawn as a line strip from slot 1. For grip 3, Points(2) is
    ''' replaced and lands in slot 3.
    ''' </summary>
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector) 'gripnoyu kullanarak tasiyacak
        Dim dx As Double
        Dim dy As Double
        Dim dz As Double

        If GripNo = 0 Then
            dx = rawcoord.X - Pt.X
            dy = rawcoord.Y - Pt.Y
            dz = rawcoord.Z - Pt.Z
            Move(dx, dy, dz)
            Exit Sub
        End If

        Dim plobj As New PolyLineObj
        plobj.vertexler = New PolylineVertex(0) {}
        Dim k0 As Integer = 0
        GripNo -= 1
        For i As Integer = 0 To Me.Points.Count - 1
            If i = GripNo Then
                k0 = plobj.vertexler.Count
                ReDim Preserve plobj.vertexler(k0)
                plobj.vertexler(k0).Location = rawcoord
                plobj.vertexler(k0).Location.Z = Points(i).Location.Z
            Else
                k0 = plobj.vertexler.Count
                ReDim Preserve plobj.vertexler(k0)
                plobj.vertexler(k0).Location = Points(i).Location
            End If
        Next
        Gl.glBegin(Gl.GL_LINE_STRIP)
        For p1 As Integer = 1 To plobj.vertexler.Count - 1
            Gl.glVertex3d(plobj.vertexler(p1).Location.X, plobj.vertexler(p1).Location.Y, 0)
        Next
        ' A closed path repeats slot 1, the first vertex, to close the strip.
        If _closed = True Then
            Gl.glVertex3d(plobj.vertexler(1).Location.X, plobj.vertexler(1).Location.Y, 0)
        End If
        Gl.glEnd()
        plobj = Nothing
    End Sub
    Public Overloads Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)

    End Sub
    ''' <summary>
    ''' Preview only: draws the base path rotated about p1 by Aci, with EksenPt2 passed as the axis,
    ''' as one open line strip. Points are untouched.
    ''' </summary>
    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        Gl.glBegin(Gl.GL_LINE_STRIP)
        For p1d As Integer = 0 To Me.Points.Count - 1
            Dim P2d As Vector = Me.Points(p1d).Location
            P2d -= p1
            P2d = ortakcizimmodlari.RotateVectorAxis(P2d, EksenPt2, Aci) + p1
            Gl.glVertex3f(P2d.X, P2d.Y, 0F)
        Next
        Gl.glEnd()
    End Sub
    ''' <summary>
    ''' Rotates each base vertex relative to p1 and stores it, then rebuilds offsets and box. regen
    ''' also draws the result.
    ''' </summary>
    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        For p1d As Integer = 0 To Me.Points.Count - 1
            Dim P2d As New Vector
            P2d = Me.Points(p1d).Location
            P2d -= p1
            P2d = ortakcizimmodlari.RotateVectorAxis(P2d, EksenPt2, Aci) + p1
            Me.Points(p1d).Location = P2d
            P2d = New Vector
        Next
        regenVertex()
        BBoxupdate()
        regen()
    End Sub
    ''' <summary>
    ''' Each vertex's offset from p1 is split into a unit direction and a length. The direction is
    ''' scaled per axis by sFactor and multiplied back by the length, which equals scaling the
    ''' offset per axis. Example: p1 (0,0,0), vertex (3,4,0) and sFactor (2,2,1) give direction
    ''' (0.6,0.8,0), s (1.2,1.6,0), length 5 and a new vertex at (6,8,0).
    ''' </summary>
    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)
        For p1d As Integer = 0 To Me.Points.Count - 1
            Dim P2d As Vector = (Me.Points(p1d).Location - p1).norm
            Dim s As New Vector(P2d.X * sFactor.X,
                                       P2d.Y * sFactor.Y, P2d.Z * sFactor.Z)
            Dim P1d2 As Vector = p1 + ((Me.Points(p1d).Location - p1).norm2) * s
            Me.Points(p1d).Location = New Vector(P1d2.X, P1d2.Y, P1d2.Z)
        Next
        regenVertex()
        BBoxupdate()
        regen()
    End Sub
    ''' <summary>
    ''' Takes a 0-based index straight into Points, unlike MoveGrip's grip numbers. It leaves the GL
    ''' color red and the point size at 5.
    ''' </summary>
    Public Sub gripDraw(ByVal gripno As Integer)
        Gl.glColor3f(1, 0, 0)
        Gl.glPointSize(5)
        Gl.glBegin(Gl.GL_POINTS)
        Gl.glVertex3f(Points(gripno).Location.X, Points(gripno).Location.Y, 0)
        Gl.glEnd()
    End Sub
    ''' <summary>
    ''' MemberwiseClone copies fields shallowly, so Points is replaced with a new array and new
    ''' Location vectors, letting the copy's vertices move on their own. cizgiler, ilkKontur,
    ''' sonKontur, vertexler and mlStyle still refer to the same objects as the original.
    ''' </summary>
    Public Overrides Sub Clone(ByRef Obj As Entity)
        Dim PolyL As New MultiLine
        PolyL = MemberwiseClone()
        PolyL.Points = New PolylineVertex(Me.Points.Count - 1) {}
        For i As Integer = 0 To PolyL.Points.Count - 1
            PolyL.Points(i).Location = New Vector
            PolyL.Points(i).Location.X = Me.Points(i).Location.X
            PolyL.Points(i).Location.Y = Me.Points(i).Location.Y
            PolyL.Points(i).Location.Z = Me.Points(i).Location.Z
        Next
        Obj = PolyL
    End Sub
    ''' <summary>
    ''' Delegates to ortakcizimmodlari with the entity's own layer and line weight.
    ''' </summary>
    Public Overrides Sub LineWeightUpdate()
        ortakcizimmodlari.UpdateEntityLineWeight(Me, Me._Layer, Me._LineWeight)

    End Sub
    ''' <summary>
    ''' A missing linetype is filled with the document's linetype at index 1, together with the
    ''' default layer. The offset lines are then rebuilt and immediately drawn.
    ''' </summary>
    Public Overrides Sub regen()
        If MyLineType Is Nothing Then
            MyLineType = ActiveDoc1.GetLineTypes(1)
            _Layer = ActiveDoc1.DocData.Layers.GetItem("DefaultLayer")
        End If
        regenVertex()
        drawalt()
    End Sub
    ''' <summary>
    ''' Draws the same offset lines, joints and caps as drawalt onto a Graphics. Points map to page
    ''' coordinates as (world + kaydirmaT) * scale1 - Panpt, with Y negated for DrawLine. Any
    ''' exception is shown with MsgBox rather than rethrown.
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        Dim Xc As Single
        Dim Yc As Single
        Dim x2 As Single
        Dim y2 As Single
        Dim PP2 As Pen = Nothing
        Dim aco As Color = pen1.Color
        Dim width1 As Double = pen1.Width
        Try

            Dim LtScaleX As Double = LinetypeScale * MyLineType.LineTypeScale
            If LtScaleX = 0 Then LtScaleX = 1

            ortakcizimmodlari.chy = 1
            ortakcizimmodlari.chz = 0

            For i As Integer = 0 To mlStyle.Elements.Count - 1
                Dim el As MultiLineElement = mlStyle.Elements(i)
                ' Monochrome output prints black. Otherwise element color index 0 or 256 uses the
                ' layer color, and pure white becomes black.
                If ActiveDoc1.Monochrome Then
                    aco = Color.Black
                Else
                    Select Case el.Color.Index
                        Case 0, 256
                            aco = Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                        Case Else
                            aco = Color.FromArgb(el.Color.R, el.Color.G, el.Color.B)
                    End Select
                    If aco.R = 255 And aco.G = 255 And aco.B = 255 Then aco = Color.Black
                End If
                ' Element line types "ByBlock" and "ByLayer" take the layer's line weight and all
                ' others take the entity's, both converted through GetPenWidthPrint.
                Select Case el.LineType.name
                    Case "ByBlock", "ByLayer"
                        width1 = GetPenWidthPrint(_Layer._LineWeight, pen1)
                    Case Else
                        width1 = GetPenWidthPrint(_LineWeight, pen1)
                End Select
                ' A new pen is made for each element, and the joint and cap code below reuses the
                ' last element's pen.
                PP2 = New Pen(aco, width1)
                ' Dashed elements go through the DrawLine overload that takes the Graphics and
                ' page transform. Solid elements are drawn segment by segment with PP2.
                If el.LineType.segments.Count > 0 Then
                    For j As Integer = 0 To cizgiler(i).Count - 2
                        ortakcizimmodlari.DrawLine(CType(cizgiler(i)(j), Vector) + kaydirmaT, CType(cizgiler(i)(j + 1), Vector) + kaydirmaT, MyLineType, LtScaleX, Gr, pen1, Panpt, scale1)
                    Next
                    If Me._closed Then
                        ortakcizimmodlari.DrawLine(CType(cizgiler(i)(cizgiler(i).Count - 1), Vector) + kaydirmaT, CType(cizgiler(i)(0), Vector) + kaydirmaT, MyLineType, LtScaleX, Gr, pen1, Panpt, scale1)
                    End If
                Else
                    For j As Integer = 0 To cizgiler(i).Count - 2
                        Xc = ((cizgiler(i)(j).X + kaydirmaT.X) * scale1.X) - Panpt.X
                        Yc = ((cizgiler(i)(j).Y + kaydirmaT.Y) * scale1.Y) - Panpt.Y
                        x2 = ((cizgiler(i)(j + 1).X + kaydirmaT.X) * scale1.X) - Panpt.X
                        y2 = ((cizgiler(i)(j + 1).Y + kaydirmaT.X) * scale1.Y) - Panpt.Y
                        Gr.DrawLine(PP2, Xc, -Yc, x2, -y2)
                    Next
                    If Me._closed Then
                        Xc = ((cizgiler(i)(0).X + kaydirmaT.X) * scale1.X) - Panpt.X
                        Yc = ((cizgiler(i)(0).Y + kaydirmaT.Y) * scale1.Y) - Panpt.Y
                        x2 = ((cizgiler(i)(cizgiler(i).Count - 1).X + kaydirmaT.X) * scale1.X) - Panpt.X
                        y2 = ((cizgiler(i)(cizgiler(i).Count - 1).Y + kaydirmaT.X) * scale1.Y) - Panpt.Y
                        Gr.DrawLine(PP2, Xc, -Yc, x2, -y2)
                    End If
                End If
            Next

            ' Joints and caps pair ilkKontur and sonKontur entries in the same way as drawalt.
            If mlStyle.DisplayJoints Then
                For i As Integer = 0 To ilkKontur.Count - 1
                    Xc = ((ilkKontur(i).X + kaydirmaT.X) * scale1.X) - Panpt.X
                    Yc = ((ilkKontur(i).Y + kaydirmaT.Y) * scale1.Y) - Panpt.Y
                    x2 = ((sonKontur(i).X + kaydirmaT.X) * scale1.X) - Panpt.X
                    y2 = ((sonKontur(i).Y + kaydirmaT.X) * scale1.Y) - Panpt.Y
                    Gr.DrawLine(PP2, Xc, -Yc, x2, -y2)
                Next
            End If
            If Not _closed Then
                If mlStyle.Caps_Line_Start Then
                    Xc = ((ilkKontur(0).X + kaydirmaT.X) * scale1.X) - Panpt.X
                    Yc = ((ilkKontur(0).Y + kaydirmaT.Y) * scale1.Y) - Panpt.Y
                    x2 = ((sonKontur(0).X + kaydirmaT.X) * scale1.X) - Panpt.X
                    y2 = ((sonKontur(0).Y + kaydirmaT.X) * scale1.Y) - Panpt.Y
                    Gr.DrawLine(PP2, Xc, -Yc, x2, -y2)
                End If
                If mlStyle.Caps_Line_End Then
                    Xc = ((ilkKontur(ilkKontur.Count - 1).X + kaydirmaT.X) * scale1.X) - Panpt.X
                    Yc = ((ilkKontur(ilkKontur.Count - 1).Y + kaydirmaT.Y) * scale1.Y) - Panpt.Y
                    x2 = ((sonKontur(ilkKontur.Count - 1).X + kaydirmaT.X) * scale1.X) - Panpt.X
                    y2 = ((sonKontur(ilkKontur.Count - 1).Y + kaydirmaT.X) * scale1.Y) - Panpt.Y
                    Gr.DrawLine(PP2, Xc, -Yc, x2, -y2)
                End If
                If mlStyle.Caps_Arc_Start Then
                    Dim k1 As Vector = CType(ilkKontur(0), Vector)
                    Dim k2 As Vector = CType(sonKontur(0), Vector)
                    Dim vm As Vector = (k1 + k2) / 2
                    Dim r As Double = (k2 - k1).norm2 / 2 * 1
                    Dim zV As New Vector(0, 0, 1)
                    Dim Vperp As New Vector()
                    Vperp = (k2 - k1).norm
                    Dim Can As New Vector()
                    Can = Can.crossProduct(Vperp, zV)
                    Dim Vfinal As New Vector
                    Vfinal.X = vm.X + r * Can.X
                    Vfinal.Y = vm.Y + r * Can.Y
                    Dim Merkez As New Vector()
                    Dim R1 As Double
                    Dim DrawArc As Boolean
                    DrawArc = FindCircle_3Point(k1, Vfinal, k2, Merkez, R1)

                    If DrawArc Then
                        Dim segmentssayisi As Double = 7.5 / (180 / Math.PI)
                        Dim Vstart As New Vector(1, 0)
                        Dim Vcurrent As New Vector
                        Vcurrent = (k1 - Merkez).norm
                        Dim start_angle As Double = GetAngle(Vstart, Vcurrent) * Math.PI / 180
                        ' The loop stops one step before start_angle + pi, because each pass draws
                        ' a chord up to i + segmentssayisi, so the last chord still ends near the
                        ' half turn.
                        Dim end_angle As Double = start_angle + Math.PI - segmentssayisi
                        For i As Double = start_angle To end_angle Step segmentssayisi
                            Dim pt11 As Vector = Merkez + New Vector(R1 * Math.Cos(i), R1 * Math.Sin(i)) + kaydirmaT
                            Dim pt22 As Vector = Merkez + New Vector(R1 * Math.Cos(i + segmentssayisi), R1 * Math.Sin(i + segmentssayisi)) + kaydirmaT
                            Xc = ((pt11.X + kaydirmaT.X) * scale1.X) - Panpt.X
                            Yc = ((pt11.Y + kaydirmaT.Y) * scale1.Y) - Panpt.Y
                            x2 = ((pt22.X + kaydirmaT.X) * scale1.X) - Panpt.X
                            y2 = ((pt22.Y + kaydirmaT.X) * scale1.Y) - Panpt.Y
                            Gr.DrawLine(PP2, Xc, -Yc, x2, -y2)
                        Next
                    End If
                End If
                If mlStyle.Caps_Arc_End Then
                    Dim k1 As Vector = CType(ilkKontur(ilkKontur.Count - 1), Vector)
                    Dim k2 As Vector = CType(sonKontur(sonKontur.Count - 1), Vector)
                    Dim vm As Vector = (k1 + k2) / 2
                    Dim r As Double = (k2 - k1).norm2 / 2 * 1
                    Dim zV As New Vector(0, 0, 1)
                    Dim Vperp As New Vector()
                    Vperp = (k2 - k1).norm
                    Dim Can As New Vector()
                    Can = Can.crossProduct(Vperp, zV)
                    Dim Vfinal As New Vector
                    Vfinal.X = vm.X + r * Can.X
                    Vfinal.Y = vm.Y + r * Can.Y
                    Dim Merkez As New Vector()
                    Dim R1 As Double
                    Dim DrawArc As Boolean
                    DrawArc = FindCircle_3Point(k1, Vfinal, k2, Merkez, R1)

                    If DrawArc Then
                        Dim segmentssayisi As Double = 7.5 / (180 / Math.PI)
                        Dim Vstart As New Vector(1, 0)
                        Dim Vcurrent As New Vector
                        Vcurrent = (k1 - Merkez).norm
                        Dim start_angle As Double = GetAngle(Vstart, Vcurrent) * Math.PI / 180
                        Dim end_angle As Double = start_angle + Math.PI
                        ' The end cap covers the opposite half turn, from start_angle + pi to
                        ' start_angle + 2 pi.
                        For i As Double = start_angle + Math.PI To end_angle + Math.PI Step segmentssayisi
                            Dim pt11 As Vector = Merkez + New Vector(R1 * Math.Cos(i), R1 * Math.Sin(i)) + kaydirmaT
                            Dim pt22 As Vector = Merkez + New Vector(R1 * Math.Cos(i + segmentssayisi), R1 * Math.Sin(i + segmentssayisi)) + kaydirmaT
                            Xc = ((pt11.X + kaydirmaT.X) * scale1.X) - Panpt.X
                            Yc = ((pt11.Y + kaydirmaT.Y) * scale1.Y) - Panpt.Y
                            x2 = ((pt22.X + kaydirmaT.X) * scale1.X) - Panpt.X
                            y2 = ((pt22.Y + kaydirmaT.X) * scale1.Y) - Panpt.Y
                            Gr.DrawLine(PP2, Xc, -Yc, x2, -y2)
                        Next
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Preview only: reflects each base vertex across the line through p1 and p2 and draws the
    ''' result as a line strip, with line stipple disabled. The loop runs once past the last index
    ''' so a closed path repeats its first vertex.
    ''' </summary>
    Public Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)
        Gl.glDisable(Gl.GL_LINE_STIPPLE)

        Gl.glBegin(Gl.GL_LINE_STRIP)
        Dim vv As Vector
        For i As Integer = 0 To Me.Points.Count
            If i <> Me.Points.Count Then
                vv = Me.Points(i).Location
            ElseIf _closed Then
                vv = Me.Points(0).Location
            Else
                Exit For
            End If
            ' u is the projection parameter of vv onto the line and f is the foot point. s = f +
            ' (f - vv) normalised times dist is the mirror image. For p1 (0,0,0), p2 (1,0,0) and
            ' vv (2,3,0): u = 2, f = (2,0,0), dist = 3 and s = (2,-3,0).
            Dim u As Double = (((vv.X - p1.X) * (p2.X - p1.X)) + ((vv.Y - p1.Y) * (p2.Y - p1.Y)) + ((vv.Z - p1.Z) * (p2.Z - p1.Z))) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
            Dim f As New Vector(p1.X + u * (p2.X - p1.X), p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
            Dim dist As Double = (vv - f).norm2
            Dim n As Vector = (f - vv).norm
            Dim s As Vector = f + n * dist
            Gl.glVertex3f(s.X, s.Y, 0.0F)
        Next
        Gl.glEnd()
    End Sub
    ''' <summary>
    ''' Applies the same reflection as Mirror, writes it into Points, and then rebuilds offsets, box
    ''' and drawing.
    ''' </summary>
    Public Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim vv As Vector
        For i As Integer = 0 To Me.Points.Count - 1
            vv = Me.Points(i).Location
            Dim u As Double = (((vv.X - p1.X) * (p2.X - p1.X)) + ((vv.Y - p1.Y) * (p2.Y - p1.Y)) + ((vv.Z - p1.Z) * (p2.Z - p1.Z))) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
            Dim f As New Vector(p1.X + u * (p2.X - p1.X), p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
            Dim dist As Double = (vv - f).norm2
            Dim n As Vector = (f - vv).norm
            Dim s As Vector = f + n * dist
            Me.Points(i).Location.X = s.X
            Me.Points(i).Location.Y = s.Y
            Me.Points(i).Location.Z = s.Z
        Next
        regenVertex()
        BBoxupdate()
        regen()
    End Sub
    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)
    End Sub

    ''' <summary>
    ''' Returns color index, layer and line weight at positions 0, 1 and 2.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As ArrayList)
        Dim A As New ArrayList
        A.Add(_Color.Index)
        A.Add(Layer)

        A.Add(_LineWeight)

        Prop = A
    End Sub

    ''' <summary>
    ''' Entries equal to "*VARIES*" leave the matching value unchanged. Positions 0, 1 and 4 are
    ''' read.
    ''' </summary>
    Public Overrides Sub SetProperties(ByVal Prop As ArrayList)
        If Prop(0).ToString <> "*VARIES*" Then _Color.Index = Prop(0)

        If Prop(1).ToString <> "*VARIES*" Then Layer = Prop(1)


        If Prop(4).ToString <> "*VARIES*" Then _LineWeight = Prop(4)

    End Sub

    ''' <summary>
    ''' Shown in the property grid as "Style" with a custom type converter. Setting a name swaps in
    ''' that style from the project data and regenerates, since the style's element list drives
    ''' cizgiler.
    ''' </summary>
    <System.ComponentModel.DisplayName("Style")>
    <System.ComponentModel.TypeConverter(GetType(UITypeEditor_Multiline))>
    <System.ComponentModel.Category("Styles")>
    Public Property MultiStyle() As String
        Get
            Return mlStyle.Name
        End Get
        Set(ByVal value As String)
            mlStyle = ActiveDoc1.GetGProjectData.GetMultilineStyle(value)
            BBoxupdate()
            regen()
        End Set
    End Property
    ''' <summary>
    ''' Changing Closed alters how regenVertex wraps the first and last vertices, so the setter
    ''' rebuilds offsets, box and drawing.
    ''' </summary>
    <System.ComponentModel.DisplayName("Closed")>
    <System.ComponentModel.Category("Misc")>
    Public Property MlClosed() As Boolean
        Get
            Return _closed
        End Get
        Set(ByVal value As Boolean)
            _closed = value
            regenVertex()
            BBoxupdate()
            regen()
        End Set
    End Property

End Class
