' Part of the polyline entity that picks the segment nearest a point, turns bulged segments into
' arcs, draws the polyline to a GDI+ Graphics, fills OpenGL line arrays and exposes editable and
' computed properties. Drawing and length work on vertexler from index 1 onward, while picking,
' arc building and the planning-type drawing work on Points with their Bulge values. Print builds
' the screen point list, fills it when _Filled is set and hands the outline to print_border, which
' reuses the same list. GetClosestIndex calls GetArcFromIndex for every bulged segment, and the
' Filled, FillColor and Border setters call regen so that the next draw uses the new state.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports DotSpatial.Projections
Imports Tao.OpenGl
Partial Public Class PolyLineObj
    Inherits Entity
#Region "-------------------LineWeight"
    ''' <summary>
    ''' Delegates to the shared helper, passing this entity's layer and its own weight so the helper
    ''' can resolve the effective weight.
    ''' </summary>
    Public Overrides Sub LineWeightUpdate()
        UpdateEntityLineWeight(Me, _Layer, _LineWeight)
    End Sub

#End Region
#Region "POLILINE SELECTİON BY OBJECT"
    ''' <summary>
    ''' Crosses a short diagonal through TestPt with each segment and returns the index i of the
    ''' segment starting at Points(i) whose crossing is nearest TestPt and within the pickbox. It
    ''' returns -1 when no crossing is close enough.
    ''' </summary>
    Public Function GetClosestIndex(TestPt As Vector) As Integer
        ' The tolerance is four times the pickbox size divided by the view's width/height ratio.
        ' For example, size 3 on a 1600 by 800 view gives 12 / 2 = 6.
        Dim pickbox As Object = ActiveGlobalSettings.Selection_PickboxSize * 4 / _
                                                  (ActiveDoc1.sSize.sWidth / ActiveDoc1.sSize.sHeight)

        ' This sentinel is lowered only by an accepted hit, and it is tested again at the end to
        ' return -1.
        Dim MinDist As Double = 1000000000.0
        Dim index As Integer = 0

        Dim p1, p2 As Vector
        Dim ptest As Vector
        ptest.X = TestPt.X
        ptest.Y = TestPt.Y
        ' The probe line runs from (x-1, y+1) to (x+1, y-1). Its length is fixed in drawing units,
        ' whatever the zoom.
        Dim ustptest As New Vector(ptest.X - 1, ptest.Y + 1, 0)
        Dim altstptest As New Vector(ptest.X + 1, ptest.Y - 1, 0)
        Dim lt As New Line()
        lt.StartPt = ustptest
        lt.EndPt = altstptest
        Dim paralel As Boolean
        Dim ArcRef As Arc

        For i As Integer = 0 To Points.Count - 1
            p1 = Points(i).Location
            ' After the last point, an open polyline stops here and a closed one pairs the last
            ' point with Points(0).
            If i < Points.Count - 1 Then p2 = Points(i + 1).Location Else If _Closed = False Then Exit For Else p2 = Points(0).Location
            Dim intp As New Vector
            If Points(i).Bulge = 0 Then
                If intersection_line_line_no_bbox(p1, p2, lt.StartPt, lt.EndPt, intp, paralel) Then
                    Dim dist = Math.Sqrt((intp.X - ptest.X) ^ 2 + (intp.Y - ptest.Y) ^ 2)
                    If dist < pickbox Then
                        ' The test is strict, so on equal distances the earlier segment keeps the
                        ' index.
                        If dist < MinDist Then MinDist = dist : index = i
                    End If
                Else
                    'cizgi kutu kesişimi kontrol ediliyor
                    Dim ustdiag As New Vector(ptest.X + 1, ptest.Y + 1, 0)
                    ' When the first diagonal misses, the other diagonal from (x+1, y+1) to (x-1,
                    ' y-1) is tried through the bounded check instead.
                    Dim altdiag As New Vector(ptest.X - 1, ptest.Y - 1, 0)
                    If IntersectionBoundControl(p1, p2, ustdiag, altdiag, intp) Then
                        'ust dip kutu duvarları çizgiyi kesiyor
                        Dim dist As Double = Math.Sqrt((intp.X - ptest.X) ^ 2 + (intp.Y - ptest.Y) ^ 2)
                        If dist < pickbox Then
                            If dist < MinDist Then MinDist = dist : index = i
                        End If

                    End If
                End If
            Else
                ' A bulged segment is tested as an arc, and both crossing points are checked
                ' against the tolerance and the current minimum.
                ArcRef = GetArcFromIndex(i)
                Dim ınt1, ınt2 As Vector
                If intersection_line_circle(lt.StartPt, lt.EndPt, ArcRef, ınt1, ınt2) = True Then
                    Dim dist = Math.Sqrt((ınt1.X - ptest.X) ^ 2 + (ınt1.Y - ptest.Y) ^ 2)
                    If dist < pickbox AndAlso dist < MinDist Then MinDist = dist : index = i
                    dist = Math.Sqrt((ınt2.X - ptest.X) ^ 2 + (ınt2.Y - ptest.Y) ^ 2)
                    If dist < pickbox AndAlso dist < MinDist Then MinDist = dist : index = i
                End If
                ArcRef = Nothing
            End If
        Next
        If MinDist = 1000000000.0 Then
            Return -1
        Else
            Return index
        End If
    End Function
    ''' <summary>
    ''' Builds the arc from Points(i) to the next point. The Mod makes the last index pair with
    ''' Points(0), so a closing bulge works as well.
    ''' </summary>
    Function GetArcFromIndex(ByVal i As Integer) As Arc
        Dim p1 As Vector = Points(i).Location
        Dim p2 As Vector = Points((i + 1) Mod Points.Count).Location
        Dim center As New Vector
        center.X = (p1.X + p2.X) / 2
        center.Y = (p1.Y + p2.Y) / 2
        ' The offset is half the chord times the bulge. For example, p1 (0,0), p2 (2,0) and bulge
        ' 0.5 give a midpoint of (1,0) and h = 1 * 0.5 = 0.5.
        Dim h As Double = (Math.Sqrt((p1.X - p2.X) ^ 2 + (p1.Y - p2.Y) ^ 2) / 2) * Points(i).Bulge
        Dim zekseni As New Vector(0, 0, 1)
        Dim norm As New Vector
        norm = (p2 - p1).norm
        Dim dikyon As New Vector
        dikyon = dikyon.crossProduct(norm, zekseni)
        Dim pmerkez As New Vector
        ' A third point is placed h along the direction that crossProduct gives for the chord and
        ' the Z axis, so the circle can be fitted through three points.
        pmerkez.X = center.X + h * dikyon.X
        pmerkez.Y = center.Y + h * dikyon.Y
        Dim arrc As New Arc
        ' The sign of the bulge decides the order in which the start and end points are passed, so
        ' a negative bulge hands the ends in reverse.
        If Points(i).Bulge > 0 Then
            arrc.FindCircleFrom3p(p1, pmerkez, p2)
        Else
            arrc.FindCircleFrom3p(p2, pmerkez, p1)
        End If
        Return arrc
    End Function
#End Region
#Region "print"
    ''' <summary>
    ''' Maps each point to screen as x*scale - pan and y*scale - pan, then negates y, because GDI+ y
    ''' grows downward.
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        Dim curvcollection As New List(Of System.Drawing.PointF)
        Dim xa, ya As Single
        Dim i As Integer
        ' Only vertexler from index 1 on is drawn, so entry 0 never reaches the screen.
        For i = 1 To vertexler.Count - 1
            xa = vertexler(i).Location.X * scale1.X - Panpt.X
            ya = vertexler(i).Location.Y * scale1.Y - Panpt.Y

            curvcollection.Add(New PointF(xa, -ya))
        Next
        'son pointi tamamlar
        If Closed Then
            ' A closed polyline repeats vertexler(1) at the end, which closes the ring for both
            ' DrawLines and FillPolygon.
            xa = vertexler(1).Location.X * scale1.X - Panpt.X
            ya = vertexler(1).Location.Y * scale1.Y - Panpt.Y
            curvcollection.Add(New PointF(xa, -ya))
        End If
        If TypeAlt <> 0 Then
            Select Case TypeAlt
                ' These planning types are drawn straight through Points with bulges ignored, and
                ' a short cross line is added at each end. They then return, so no fill or border
                ' is drawn for them.
                Case EntityType.planlama_kanal_toprak, EntityType.planlama_kanal_tuvanen, EntityType.planlama_yatay_delgi, EntityType.planlama_yon_yatay_delgi
                    'no ınterpolation for this type
                    curvcollection.Clear()
                    For i = 0 To Points.Count - 1
                        xa = Points(i).Location.X * scale1.X - Panpt.X
                        ya = Points(i).Location.Y * scale1.Y - Panpt.Y
                        curvcollection.Add(New PointF(xa, -ya))
                    Next
                    Dim curve() As PointF = curvcollection.ToArray
                    If curve.Count > 1 Then Gr.DrawLines(pen1, curve)
                    ' With fewer than two points there is no end direction to take, so only the
                    ' polyline, if any, is drawn.
                    If Points.Count <= 1 Then Exit Sub
                    'draw the tangents
                    Dim ts As Vector = (Points(0).Location - Points(1).Location).norm
                    ' The end direction points from the second-to-last point to the last one. The
                    ' start direction points from Points(1) to Points(0).
                    Dim te As Vector = (Points(Points.Count - 1).Location - Points(Points.Count - 2).Location).norm
                    Dim tts As Vector = ts.crossProduct(ts, New Vector(0, 0, 1))
                    Dim tte As Vector = ts.crossProduct(te, New Vector(0, 0, 1))

                    Dim locs As Vector = Points(0).Location
                    Dim locE As Vector = Points(Points.Count - 1).Location
                    Dim xi, yi As Single
                    Dim xis, yis, xie, yie As Double
                    ' Each cross line extends 2 drawing units on both sides of its end point, 4
                    ' units in all, before the screen mapping.
                    xis = locs.X - tts.X * 2
                    yis = locs.Y - tts.Y * 2
                    xie = locs.X + tts.X * 2
                    yie = locs.Y + tts.Y * 2
                    'birinci tangent
                    xi = xis * scale1.X - Panpt.X : yi = yis * scale1.Y - Panpt.Y
                    Dim xi2, yi2 As Single
                    xi2 = xie * scale1.X - Panpt.X : yi2 = yie * scale1.Y - Panpt.Y
                    Gr.DrawLine(pen1, xi, -yi, xi2, -yi2)
                    'Son tangent
                    xis = locE.X - tte.X * 2
                    yis = locE.Y - tte.Y * 2
                    xie = locE.X + tte.X * 2
                    yie = locE.Y + tte.Y * 2
                    xi = xis * scale1.X - Panpt.X : yi = yis * scale1.Y - Panpt.Y
                    xi2 = xie * scale1.X - Panpt.X : yi2 = yie * scale1.Y - Panpt.Y
                    Gr.DrawLine(pen1, xi, -yi, xi2, -yi2)

                    Exit Sub
            End Select
        End If

        If _Filled = True Then
            Dim curve() As PointF = curvcollection.ToArray
            If curve.Count > 1 Then
                Select Case _Fillcolor.Index
                    ' Index 0 and 256 take the 0–1 GL components of ColorFillDrawing scaled by
                    ' 255, and other indexes use the fill color's RGB. Color.FromArgb throws if
                    ' _alpha*255 or any scaled component falls outside 0–255.
                    Case 0, 256
                        Dim kwacolor As System.Drawing.Color = System.Drawing.Color.FromArgb(_alpha * 255, ColorFillDrawing.gl_r * 255, ColorFillDrawing.gl_g * 255, ColorFillDrawing.gl_b * 255)
                        Using solidBrush As Brush = New SolidBrush(kwacolor)
                            Gr.FillPolygon(solidBrush, curve)
                        End Using
                    Case Else
                        Dim tcolor As System.Drawing.Color = System.Drawing.Color.FromArgb(_alpha * 255, _Fillcolor.R, _Fillcolor.G, _Fillcolor.B)
                        Using solidBrush As Brush = New SolidBrush(tcolor)
                            Gr.FillPolygon(solidBrush, curve)
                        End Using
                End Select
            End If
            If _Border = True Then
                ' The list is cleared here because print_border appends its own points to the list
                ' it receives.
                curvcollection.Clear()
                print_border(Gr, pen1, Panpt, scale1, curvcollection)
            End If
        Else
            curvcollection.Clear()
            ' An unfilled polyline always gets its outline, while a filled one gets it only when
            ' _Border is set.
            print_border(Gr, pen1, Panpt, scale1, curvcollection)
        End If

        curvcollection = Nothing

    End Sub
    ''' <summary>
    ''' With no linetype segments, it draws a plain polyline when cig is 0 or vertexler holds a
    ''' single point after index 0, and otherwise it draws the width outline. With linetype
    ''' segments, each edge goes through DrawLine with the dash pattern.
    ''' </summary>
    Sub print_border(ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector, ByVal curvcollection As List(Of System.Drawing.PointF))
        If MyLineType.segments.Count = 0 Then
            If cig = 0 Or vertexler.Count - 1 = 1 Then 'draw simple line
                Dim xa, ya As Single
                For i As Integer = 1 To vertexler.Count - 1
                    xa = vertexler(i).Location.X * scale1.X - Panpt.X
                    ya = vertexler(i).Location.Y * scale1.Y - Panpt.Y
                    curvcollection.Add(New PointF(xa, -ya))
                Next
                If Closed Then
                    xa = vertexler(1).Location.X * scale1.X - Panpt.X
                    ya = vertexler(1).Location.Y * scale1.Y - Panpt.Y
                    curvcollection.Add(New PointF(xa, -ya))
                End If

                Dim curve() As PointF = curvcollection.ToArray
                If curve.Count > 1 Then Gr.DrawLines(pen1, curve)
            Else 'CURV
                plinewidtCiz(ActiveDoc1, scale1, Panpt, Gr, pen1)
            End If

        Else
            Dim ltsc As Double
            ltsc = _LineTypeScale * MyLineType.LineTypeScale
            ' A combined scale of zero would collapse the dash pattern, so it falls back to 1.
            If ltsc = 0 Then ltsc = 1
            chy = 1
            chz = 0
            For i As Integer = 1 To vertexler.Count - 2
                DrawLine(vertexler(i).Location, vertexler(i + 1).Location, MyLineType, ltsc, Gr, pen1, Panpt, scale1)
            Next
            ' The closing edge from the last vertex back to vertexler(1) is added only when the
            ' polyline is closed.
            If Closed Then DrawLine(vertexler(vertexler.Count - 1).Location, vertexler(1).Location, MyLineType, ltsc, Gr, pen1, Panpt, scale1)
        End If
    End Sub
    ''' <summary>
    ''' Writes each edge between consecutive vertexler entries (from index 1) as a line pair of 6
    ''' doubles starting at tt, with matching RGB values in colorArray. For example, 4 entries give
    ''' 2 edges, so with tt = 0 it writes 12 values and returns ttyeni = 12. The caller must size
    ''' both arrays for this.
    ''' </summary>
    Sub vboHazirlik(ByVal verticesArray() As Double, ByVal colorArray() As Double, ByVal tt As Integer, ByRef ttyeni As Integer)

        Dim r, g, b As Double
        ' Color index 256 takes the layer's GL color, and any other index takes the entity's own
        ' color.
        If _Color.Index = 256 Then
            r = _Layer.color.gl_r
            g = _Layer.color.gl_g
            b = _Layer.color.gl_b
        Else
            r = Color.gl_r
            g = Color.gl_g
            b = Color.gl_b
        End If

        For i As Integer = 1 To vertexler.Count - 2
            verticesArray(tt) = vertexler(i).Location.X
            verticesArray(tt + 1) = vertexler(i).Location.Y
            verticesArray(tt + 2) = vertexler(i).Location.Z
            verticesArray(tt + 3) = vertexler(i + 1).Location.X
            verticesArray(tt + 4) = vertexler(i + 1).Location.Y
            verticesArray(tt + 5) = vertexler(i + 1).Location.Z

            colorArray(tt) = r
            colorArray(tt + 1) = g
            colorArray(tt + 2) = b
            colorArray(tt + 3) = r
            colorArray(tt + 4) = g
            colorArray(tt + 5) = b

            tt += 6
        Next


        ttyeni = tt
    End Sub
#End Region
#Region "------------------ properties"
    ''' <summary>
    ''' The order here (color index, layer, linetype, linetype scale, weight) is the one
    ''' SetProperties reads by position.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As System.Collections.ArrayList)
        Dim Temp As New ArrayList
        Temp.Add(_Color.Index)
        Temp.Add(Layer)
        Temp.Add(MyLineType)
        Temp.Add(LinetypeScale)
        Temp.Add(_LineWeight)
        Prop = Temp
    End Sub

    Public Overrides Sub SetProperties(ByVal Prop As System.Collections.ArrayList)
        ' An entry equal to the multi-selection placeholder text means the selection had mixed
        ' values, so that property stays unchanged.
        If Prop(0).ToString <> ObjLib.rm_common_text_for_multi_selection_properties() Then
            _Color = New ObjLib.AciColor(Prop(0))
        End If
        If Prop(1).ToString <> ObjLib.rm_common_text_for_multi_selection_properties() Then
            Layer = Prop(1)
        End If
        If Prop(2).ToString <> ObjLib.rm_common_text_for_multi_selection_properties() Then
            MyLineType = Prop(2)
        End If
        If Prop(3).ToString <> ObjLib.rm_common_text_for_multi_selection_properties() Then
            LinetypeScale = Prop(3)
        End If
        If Prop(4).ToString <> ObjLib.rm_common_text_for_multi_selection_properties() Then
            _LineWeight = Prop(4)
        End If
    End Sub
    ''' <summary>
    ''' verilen vertexler arasındaki yayın ortadaki noktasını verir
    ''' </summary>
    ''' <param name="i"></param>
    ''' <param name="J"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getBulgeMidPoint(i As Integer, J As Integer) As Vector
        ' Offsets the chord midpoint of Points(i) and Points(J) by half of norm2 of their
        ' difference, times the bulge of Points(i), along the crossProduct direction of the chord
        ' and the Z axis. On an exception it shows the message and returns the function's default
        ' value.
        Try
            Dim zekseni As New Vector(0, 0, 1)
            Dim norm As New Vector
            Dim center As Vector = (Points(i).Location + Points(J).Location) / 2
            Dim h As Double = ((Points(i).Location - Points(J).Location).norm2 / 2)
            norm = (Points(J).Location - Points(i).Location).norm
            Dim dikyon As New Vector
            Dim lü As Double = (h * Points(i).Bulge)
            dikyon = dikyon.crossProduct(norm, zekseni)
            getBulgeMidPoint = center + lü * dikyon

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Function

#End Region
    <Browsable(False)>
    Public Property Closed As Boolean
        Get
            Return _Closed
        End Get
        Set(ByVal value As Boolean)
            _Closed = value
        End Set
    End Property
    <Browsable(False)>
    Public Property ShowLabel As Boolean
        Get
            Return _showlabel
        End Get
        Set(ByVal value As Boolean)
            _showlabel = value
        End Set
    End Property
    ''' <summary>
    ''' Length in the XY plane along vertexler (arcs by their segments), with the closing edge of
    ''' a closed polyline. It is also kept in _Lenght.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property Lenght As Double
        Get
            ' vertexler is rebuilt on demand, so reading the length can regenerate the vertices
            ' first.
            If vertexler Is Nothing Then regenVertex()
            Dim toplam As Double = 0
            For i As Integer = 1 To vertexler.Count - 2
                toplam += New Vector(vertexler(i + 1).Location.X - vertexler(i).Location.X, vertexler(i + 1).Location.Y - vertexler(i).Location.Y).Lenght
            Next
            ' Count > 2 means at least two real vertices after index 0, which a closing edge
            ' needs.
            If _Closed AndAlso vertexler.Count > 2 Then
                toplam += New Vector(vertexler(1).Location.X - vertexler(vertexler.Count - 1).Location.X, vertexler(1).Location.Y - vertexler(vertexler.Count - 1).Location.Y).Lenght
            End If
            _Lenght = toplam
            Return toplam
        End Get
    End Property
    <DisplayName("Filled"),
   Category("General Polygon"),
   DefaultValue("1.0"),
   [ReadOnly](False)>
    Public Property Filled As Boolean
        Get
            Return _Filled
        End Get
        Set(ByVal value As Boolean)
            _Filled = value
            ' Print reads _Fillcolor.Index whenever the polyline is filled, so a missing fill
            ' color is created as index 256 first.
            If _Fillcolor Is Nothing Then
                _Fillcolor = New AciColor(256)
            End If
            regen()
        End Set
    End Property
    <DisplayName("Fill color"),
   Category("General Polygon"),
   Description("Fill color"),
   System.ComponentModel.Editor(GetType(UITypeEditor_Layer_color), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property FillColor() As AciColor
        Get
            ' Besides returning _Fillcolor, the getter sets SecilenLayerColor. With an explicit
            ' entity color, an index 0 or 256 fill picks that color. Otherwise such a fill picks
            ' the layer color, or the entity color when it uses true color. Any other fill index
            ' picks the fill color itself.
            If _Color.Index <> 0 And Not _Color.Index = 256 Then
                Select Case _Fillcolor.Index
                    Case 0, 256
                        SecilenLayerColor = _Color
                    Case Else
                        SecilenLayerColor = _Fillcolor
                End Select

            Else
                Select Case _Fillcolor.Index
                    Case 0, 256
                        If _Color.UseTrueColor = False Then
                            SecilenLayerColor = _Layer.color
                        Else
                            SecilenLayerColor = _Color
                        End If
                    Case Else
                        SecilenLayerColor = _Fillcolor
                End Select
            End If
            Return _Fillcolor
        End Get
        Set(ByVal value As AciColor)
            _Fillcolor = value
            regen()
        End Set
    End Property
    <DisplayName("Border"),
   Category("General Polygon"),
   DefaultValue("1.0"),
   [ReadOnly](False)>
    Public Property Border As Boolean
        Get
            Return _Border
        End Get
        Set(ByVal value As Boolean)
            _Border = value
            ' The bounding box is updated before regen, so the redraw works with the current box.
            BBoxupdate()
            regen()
        End Set
    End Property
    ''' <summary>
    ''' Number format and culture of the area text.
    ''' </summary>
    Private NotInheritable Class Rm
        ''' <summary>
        ''' Holds the strings that Area passes as its number format and as the culture name.
        ''' </summary>
        Public NotInheritable Class gscg
            Public Const NumFormat As String = "NumFormat"
            Public Const NumberSeperator As String = "NumberSeperator"
        End Class
    End Class
    <DisplayName("Area"),
  Category("Geometry Size"),
  DefaultValue("1.0"),
  [ReadOnly](True)>
    Public Property Area() As Object
        Get
            ' The area is recomputed with CalcAreaNowell on every read and returned as text, not
            ' as a number. A value given to the setter lasts only until the next read.
            _area = CalcAreaNowell()

            Area = _area.ToString(Rm.gscg.NumFormat, System.Globalization.CultureInfo.CreateSpecificCulture(Rm.gscg.NumberSeperator))
        End Get
        Set(ByVal value As Object)
            _area = value
        End Set
    End Property
End Class
