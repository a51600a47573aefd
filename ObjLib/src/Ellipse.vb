' Models an ellipse or elliptical arc as a center, a major-axis vector, an axis ratio and a
' start/end parameter range in radians, and samples it into the vertexler outline array.
' regenVertex builds that array, and regen, BBoxupdate, drawing, printing and the property setters
' all read it, so a geometry change must be followed by regenVertex (directly or through
' BBoxupdate or regen) before drawing. Rotate, Mirror, Move and MoveGrip only draw temporary
' OpenGL previews, while RotateEnd, MirrorEnd and ScaleEnd change the stored fields and then
' rebuild the vertices, the bounding box and the display list whose name is ID. GetProperties and
' SetProperties exchange a five-item list of shared entity properties in a fixed order.
Imports Tao.OpenGl
Imports System.Drawing.Drawing2D
Imports System.Drawing

Public Class Ellipse
    Inherits Entity
    ''' <summary>
    ''' Point about which the outline is built; regenVertex adds each sampled offset to it.
    ''' </summary>
    Public m_center As Vector
    ''' <summary>
    ''' Offset vector from the center whose direction sets the orientation; regenVertex uses half of
    ''' its norm2 as r1, and Rotate and Mirror treat m_center + m_MajorAxisPt as a point to
    ''' transform.
    ''' </summary>
    Public m_MajorAxisPt As Vector
    ''' <summary>
    ''' Sets the second half-axis as r2 = r1 * Ratio * 2, e.g. norm2 10 and Ratio 0.3 give r1 = 5
    ''' and r2 = 3.
    ''' </summary>
    Public Ratio As Double

    ''' <summary>
    ''' Parameter range in radians swept by regenVertex; the defaults give a full turn. regen may
    ''' push m_endAngle past 2π so that the range always runs upward.
    ''' </summary>
    Public m_startAngle As Double = 0.0R
    Public m_endAngle As Double = 2 * Math.PI

    ''' <summary>
    ''' Set by the full constructor; Print and Kesikli_drawPolyline use it to join the last point
    ''' back to the start.
    ''' </summary>
    Public _Closed As Boolean
    Public _Border As Boolean
    ''' <summary>
    ''' When set, drawalt, Kesikli_drawPolyline and Print fill a polygon instead of stroking the
    ''' outline.
    ''' </summary>
    Public _Filled As Boolean
    Public _Fillcolor As New AciColor
    ' The layer an ellipse without a line type is put on, the line type name that defers to the
    ' layer's, the LIST text, and the marker of a property that differs across a multi-selection.
    Private Const CurrentLayerName As String = "CurrentLayerName"
    Private Const vbByLayer As String = "ByLayer"
    Private Const GetListTXT As String = "GetListTXT"
    Private Const Multiple As String = "*VARIES*"

    ''' <summary>
    ''' Sampled outline points, rebuilt by regenVertex; the last entry is always the exact point at
    ''' m_endAngle.
    ''' </summary>
    Public vertexler(0) As Vector
    ''' <summary>
    ''' Leaves every field at its default; MoveGrip and Clone create instances this way and copy in
    ''' the fields they need.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal CenterPt As Vector, ByVal startAngle As Double, ByVal endAngle As Double, ByVal MajorAxisPt1 As Vector, ByVal Ratio As Double, ByVal [Type] As Integer, ByVal ID As Integer, ByVal LayerName As Layers, ByVal colors As AciColor, ByVal CizgiTip As CizgiTipi, ByVal lineweight1 As LineWeight)
        Me.Type = EntityType.Ellipse
        Me.ID = ID
        Me._Closed = True
        Me.m_center = CenterPt
        Me.m_MajorAxisPt = MajorAxisPt1
        Me.Ratio = Ratio
        Me._Layer = LayerName
        Me._Color = colors
        Me.MyLineType = CizgiTip
        Me._LineTypeScale = 1
        Me._LineWeight = lineweight1
        Me.m_startAngle = startAngle
        Me.m_endAngle = endAngle
        Me._Fillcolor = New AciColor(256)
        ' InitEntity runs last so that it sees the fully populated ellipse.
        InitEntity(Me)
    End Sub


    Public Overrides Sub regen()
        ' An ellipse with no line type gets the document's second line type and the current layer,
        ' so later code can read MyLineType without a null check.
        If Me.MyLineType Is Nothing Then
            Me.MyLineType = ActiveDoc1.Linetypes(1)
            Me._Layer = ActiveDoc1.Layers.Layers.Item(CurrentLayerName)
        End If

        ' Wraps an arc that crosses zero, e.g. start 5 rad and end 1 rad becomes end 1 + 2π ≈
        ' 7.28, so the upward For loop in regenVertex sweeps through 0.
        If Me.m_startAngle > Me.m_endAngle Then
            Me.m_endAngle += 2 * Math.PI
        End If

        regenVertex()

        ' ID 0 means no display list; Draw then renders immediately. Otherwise the old list is
        ' deleted and recompiled from the fresh vertices.
        If Me.ID <> 0 Then
            Gl.glDeleteLists(Me.ID, 1)
            Gl.glNewList(Me.ID, Gl.GL_COMPILE)
            drawalt()
            Gl.glEndList()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the vertices and then takes the X/Y extremes of the sampled points, so the box
    ''' follows the arc's actual sweep and not the whole ellipse.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        Dim MaxVertex, MinVertex As Vector
        Dim i As Integer

        Dim genislik, yukseklik As Double
        regenVertex()
        MaxVertex = New Vector
        MinVertex = New Vector
        ' Sentinels of ±1e11 let the first vertex replace both the minimum and the maximum.
        MinVertex.X = 1.0E+11
        MinVertex.Y = 1.0E+11

        MaxVertex.X = -1.0E+11
        MaxVertex.Y = -1.0E+11
        For i = 0 To vertexler.Count - 1
            If Me.vertexler(i).X < MinVertex.X Then
                MinVertex.X = Me.vertexler(i).X
            End If
            If Me.vertexler(i).Y < MinVertex.Y Then
                MinVertex.Y = Me.vertexler(i).Y
            End If
            If Me.vertexler(i).X > MaxVertex.X Then
                MaxVertex.X = Me.vertexler(i).X
            End If
            If Me.vertexler(i).Y > MaxVertex.Y Then
                MaxVertex.Y = Me.vertexler(i).Y
            End If
        Next
        genislik = Math.Abs(MinVertex.X - MaxVertex.X)
        yukseklik = Math.Abs(MinVertex.Y - MaxVertex.Y)
        ' A degenerate extent below 0.001 is widened to 0.01, e.g. a horizontal sliver gets a
        ' height of 0.01, so the box never has zero size.
        If genislik < 0.001 Then genislik = 0.01
        If yukseklik < 0.001 Then yukseklik = 0.01

        Me.BOundingBox.X = MinVertex.X
        Me.BOundingBox.Y = MinVertex.Y
        Me.BOundingBox.Width = genislik
        Me.BOundingBox.Height = yukseklik
    End Sub
    ''' <summary>
    ''' Replays the compiled list built by regen when there is one; otherwise it issues the GL calls
    ''' directly.
    ''' </summary>
    Public Overrides Sub Draw()
        If ID <> 0 Then
            Gl.glCallList(Me.ID)
        Else
            drawalt()
        End If
    End Sub
    ''' <summary>
    ''' Chooses one of three renderings: dashed segments when the effective line type has segments,
    ''' a filled polygon when _Filled is set, and a plain line strip otherwise.
    ''' </summary>
    Public Overrides Overloads Sub drawalt()
        If Me.MyLineType Is Nothing Then
            Me.MyLineType = ActiveDoc1.Linetypes(1)
            Me._Layer = ActiveDoc1.Layers.Layers.Item(CurrentLayerName)
        End If
        Dim v As CizgiTipi = Me.MyLineType
        ' A line type named ByLayer defers to the layer's line type. Only the local v is swapped,
        ' and MyLineType keeps the ByLayer entry.
        If MyLineType.name = vbByLayer Then
            v = Me._Layer.LineType
        End If

        If v.segments.Count > 0 Then
            ' The dash scale is the entity scale times the line type scale; a product of 0 falls
            ' back to 1 so that DrawLine never gets a zero length.
            Dim uzunluk As Double = Me.LinetypeScale * v.LineTypeScale
            If uzunluk = 0 Then
                uzunluk = 1
            End If

            ' chy and chz are set before every DrawLine run, here and in Kesikli_drawPolyline and
            ' Print.
            chy = 1
            chz = 0.0
            For i As Integer = 0 To vertexler.Length - 2
                DrawLine(Me, vertexler(i), vertexler(i + 1), v, uzunluk)
            Next
        ElseIf _Filled Then
            Gl.glBegin(Gl.GL_POLYGON)
            ' The polygon leaves out the final vertex, the point added at m_endAngle, whereas the
            ' line strip below includes it.
            For i As Integer = 0 To vertexler.Length - 2
                Gl.glVertex3f(vertexler(i).X, vertexler(i).Y, 0)
            Next
            Gl.glEnd()
        Else
            Gl.glBegin(Gl.GL_LINE_STRIP)
            For i As Integer = 0 To vertexler.Length - 1
                Gl.glVertex3f(vertexler(i).X, vertexler(i).Y, 0)
            Next
            Gl.glEnd()
        End If

    End Sub

    ''' <summary>
    ''' Opens the GL primitive block that Kesikli_drawPolyline expects to be inside: a polygon when
    ''' filled, otherwise separate line pairs. glBitir closes it.
    ''' </summary>
    Public Overloads Sub glBasla()
        If Me._Filled Then
            Gl.glBegin(Gl.GL_POLYGON)
        Else
            Gl.glBegin(Gl.GL_LINES)
        End If

    End Sub
    Public Overloads Sub glBitir()
        Gl.glEnd()
    End Sub
    ''' <summary>
    ''' Samples the ellipse as a rotated parametric curve. Each point is (r1 cos P, r2 sin P)
    ''' rotated by angle D, then added to m_center. For D = 0, r1 = 5, r2 = 3 and P = π/2, the point
    ''' is center + (0, 3).
    ''' </summary>
    Public Sub regenVertex()


        Dim segmentAngle As Double = 2 * Math.PI / segmentsayisi
        ' Working buffer of indices 0 to 10000; it is trimmed after the sweep.
        ReDim Preserve vertexler(10000)
        Dim Dy As Vector = New Vector
        Dy = m_MajorAxisPt.norm
        Dy.crossProduct(New Vector(0, 0, 1), Dy)

        ' r1 is half of the major vector's norm2, and r2 = r1 * Ratio * 2, the same relation that
        ' MinorRadius uses.
        Dim r1 As Double = m_MajorAxisPt.norm2 / 2
        Dim r2 As Double = r1 * Me.Ratio * 2

        Dim sinD As Double
        Dim cosD As Double
        Dim sinP As Double
        Dim cosP As Double
        ' GetAngle's result is in degrees and is converted to radians here, so sinD and cosD
        ' rotate every sampled point by the axis direction.
        Dim Dangle As Double = GetAngle(New Vector(1, 0, 0), Dy) * (Math.PI / 180)
        sinD = Math.Sin(Dangle)
        cosD = Math.Cos(Dangle)


        Dim j As Integer = 0
        If Not Me.MyLineType Is Nothing Then
            ' For dashed line types, the loop compares the chord of one step from parameter 0 with
            ' a third of the line type's Lenght. While the chord is shorter, it drops one step and
            ' widens segmentAngle to 2π/dummy. It stops once the chord is long enough, or once the
            ' count would fall below 9, in which case the last widened angle (at most 2π/9) is
            ' kept.
            If Me.kesikliCizgi Then
                Dim pt, pt2 As Vector
                Dim dummy As Integer
                Dim brk As Boolean = False
                dummy = segmentsayisi
                While Not brk
                    sinP = Math.Sin(0)
                    cosP = Math.Cos(0)

                    pt.X = r1 * cosP * cosD - r2 * sinP * sinD
                    pt.Y = r1 * cosP * sinD + r2 * sinP * cosD

                    sinP = Math.Sin(segmentAngle)
                    cosP = Math.Cos(segmentAngle)
                    pt2.X = r1 * cosP * cosD - r2 * sinP * sinD
                    pt2.Y = r1 * cosP * sinD + r2 * sinP * cosD
                    Dim temp As Vector = pt - pt2
                    If temp.norm2 < Me.MyLineType.Lenght / 3 Then
                        dummy -= 1
                        If dummy < 9 Then
                            Exit While
                        End If
                        segmentAngle = 2 * Math.PI / dummy
                    Else
                        brk = True
                        Exit While
                    End If
                End While
            End If
        End If

        ' The For loop includes m_endAngle only when the accumulated steps land on or before it.
        ' For example, start 0, end 1 and step 0.4 give samples at 0, 0.4 and 0.8, so j ends at 3.
        For ParamGth As Double = Me.m_startAngle To Me.m_endAngle Step segmentAngle
            sinP = Math.Sin(ParamGth)
            cosP = Math.Cos(ParamGth)
            Dim px, py As Double


            px = r1 * cosP * cosD - r2 * sinP * sinD
            py = r1 * cosP * sinD + r2 * sinP * cosD
            vertexler(j) = m_center + New Vector(px, py, 0)
            j += 1
        Next

        ' The array is trimmed to j + 1 slots, and the extra slot receives the exact end-angle
        ' point. In the example above, vertexler(3) is the point at 1.0 rad, so arcs always finish
        ' exactly at m_endAngle.
        ReDim Preserve vertexler(j)
        sinP = Math.Sin(m_endAngle)
        cosP = Math.Cos(m_endAngle)
        Dim dx2, dy2 As Double
        dx2 = r1 * cosP * cosD - r2 * sinP * sinD
        dy2 = r1 * cosP * sinD + r2 * sinP * cosD
        vertexler(j) = m_center + New Vector(dx2, dy2, 0)
    End Sub
    Public Sub kesiklicizgigenerate()
        Kesikli_drawPolyline(Me.MyLineType)
    End Sub
    ''' <summary>
    ''' Meant to run inside an open glBegin block such as the one glBasla opens. In the filled case,
    ''' it ends that block, draws the polygon and reopens a GL_LINES block for glBitir to close.
    ''' </summary>
    Public Sub Kesikli_drawPolyline(ByVal CizgiTip1 As CizgiTipi)
        Dim i As Integer
        Dim vertexlerTemp((Me.vertexler.Count - 1)) As Vector
        If _Closed Then ReDim vertexlerTemp(vertexler.Count)
        For i = 0 To Me.vertexler.Count - 1
            vertexlerTemp(i) = New Vector(vertexler(i).X, vertexler(i).Y, Me.vertexler(i).Z)
        Next
        If _Closed Then
            vertexlerTemp(Me.vertexler.Count) = New Vector(vertexler(0).X, vertexler(0).Y, Me.vertexler(0).Z)
        End If
        If _Filled Then
            Gl.glEnd()
            Gl.glBegin(Gl.GL_POLYGON)
            For i = 0 To vertexler.Length - 2
                Gl.glVertex3f(vertexler(i).X, vertexler(i).Y, 0)
            Next
            Gl.glEnd()
            Gl.glBegin(Gl.GL_LINES)
            Exit Sub
        End If
        Dim uzunluk As Double = Me.LinetypeScale * Me.MyLineType.LineTypeScale
        If uzunluk = 0 Then
            uzunluk = 1
        End If

        chy = 1
        chz = 0.0
        Dim r1, r2 As Double
        r1 = Me.m_MajorAxisPt.norm2 / 2
        r2 = Me.Ratio

        ' This mutates the stored m_endAngle with the same wrap that regen applies.
        If m_startAngle > m_endAngle Then
            m_endAngle += 2 * Math.PI
        End If

        Dim segmentAngle As Double = 2 * Math.PI / segmentsayisi
        ' Dashes are drawn between consecutive vertices starting from the second vertex, using the
        ' entity's own MyLineType without the ByLayer substitution that drawalt does.
        For i = 1 To vertexler.Length - 2
            DrawLine(Me, vertexler(i), vertexler(i + 1), Me.MyLineType, uzunluk)
        Next
    End Sub


    ''' <summary>
    ''' Draws a preview only: each outline segment is offset by dx and dy and emitted as a vertex
    ''' pair. dz is ignored and the stored geometry is unchanged.
    ''' </summary>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)

        Gl.glBegin(Gl.GL_LINE_STRIP)
        For i As Integer = 0 To vertexler.Count - 2
            Gl.glVertex3f(vertexler(i).X + dx, vertexler(i).Y + dy, 0)
            Gl.glVertex3f(vertexler(i + 1).X + dx, vertexler(i + 1).Y + dy, 0)
        Next
        Gl.glEnd()

    End Sub
    Public Overrides Function GetList() As String
        GetList = GetListTXT
    End Function
    ''' <summary>
    ''' Commits a move by shifting only the center, including dz. vertexler and the display list
    ''' stay as they were until the next regenVertex or regen.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Me.m_center += New Vector(dx, dy, dz)
    End Sub
    ''' <summary>
    ''' Grip 0 previews a move by the offset from Pt to rawcoord. Other grips reshape a temporary
    ''' copy, regenerate its outline and draw it through Move(0,0,0), leaving this ellipse
    ''' untouched.
    ''' </summary>
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)

        If GripNo = 0 Then
            Dim dx, dy, dz As Double
            dx = rawcoord.X - Pt.X
            dy = rawcoord.Y - Pt.Y
            dz = rawcoord.Z - Pt.Z
            Move(dx, dy, dz)
        Else
            Dim newEll As Ellipse = New Ellipse
            newEll.m_center = Me.m_center
            newEll.Ratio = Me.Ratio
            newEll.m_MajorAxisPt = Me.m_MajorAxisPt
            newEll.m_endAngle = Me.m_endAngle
            newEll.m_startAngle = Me.m_startAngle

            ' This is the current second half-axis, since r1 * Ratio * 2 equals Ratio * norm2.
            Dim r2 As Double = newEll.Ratio * Me.m_MajorAxisPt.norm2

            Dim Y As Vector = newEll.m_MajorAxisPt.norm
            GripNo -= 1
            Select Case GripNo
                ' Grips 1 and 2 set the major vector to twice the cursor distance along the
                ' current direction and rescale Ratio so that r2 stays fixed. Example: norm2 10
                ' and Ratio 0.3 give r2 = 3; with the cursor 8 away, the new norm2 is 16 and Ratio
                ' is 3/16, so r2 stays 8 * 3/16 * 2 = 3.
                Case 0, 1
                    newEll.m_MajorAxisPt = (newEll.m_center - rawcoord).norm2 * Y * 2
                    newEll.Ratio = r2 / newEll.m_MajorAxisPt.norm2
                ' Grips 3 and 4 only change Ratio. With norm2 10 and the cursor 4 away, Ratio
                ' becomes 0.4, and regenVertex gives r2 = 5 * 0.4 * 2 = 4, matching the cursor
                ' distance.
                Case 2, 3
                    Y.crossProduct(New Vector(0, 0, 1), Y)
                    newEll.Ratio = (newEll.m_center - rawcoord).norm2 / newEll.m_MajorAxisPt.norm2
            End Select
            newEll.regenVertex()
            newEll.Move(0, 0, 0)
            newEll = Nothing
        End If
    End Sub
    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)

    End Sub

    ''' <summary>
    ''' Preview of a rotation about p1 around the axis EksenPt2 by Aci. The center and the
    ''' major-axis endpoint are rotated as points, and the major vector is rebuilt as their
    ''' difference. The stored fields are not changed.
    ''' </summary>
    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim realmajorPt, realcenter As Vector
        realmajorPt = RotateVectorAxis(Me.m_MajorAxisPt + Me.m_center - p1, EksenPt2, Aci) + p1
        realcenter = RotateVectorAxis(Me.m_center - p1, EksenPt2, Aci) + p1
        realmajorPt -= realcenter


        Dim segmentAngle As Double = 2 * Math.PI / segmentsayisi
        Dim vertexlerTemp(10000)
        Dim Dy As Vector = New Vector
        Dy = realmajorPt.norm
        Dy.crossProduct(New Vector(0, 0, 1), Dy)

        Dim r1 As Double = realmajorPt.norm2 / 2
        Dim r2 As Double = r1 * Me.Ratio * 2

        Dim sinD As Double
        Dim cosD As Double
        Dim sinP As Double
        Dim cosP As Double
        ' Aci is added to GetAngle's result before the degree-to-radian factor is applied, so both
        ' values are taken as degrees here.
        Dim Dangle As Double = (GetAngle(New Vector(1, 0, 0), Dy) + Aci) * (Math.PI / 180)
        sinD = Math.Sin(Dangle)
        cosD = Math.Cos(Dangle)


        j = 0
        For ParamGth As Double = Me.m_startAngle To Me.m_endAngle Step segmentAngle
            sinP = Math.Sin(ParamGth)
            cosP = Math.Cos(ParamGth)
            Dim px, py As Double


            px = r1 * cosP * cosD - r2 * sinP * sinD
            py = r1 * cosP * sinD + r2 * sinP * cosD
            vertexlerTemp(j) = realcenter + New Vector(px, py, 0)
            j += 1
        Next

        ' Unlike regenVertex, no extra end-angle point is added, so the preview stops at the last
        ' whole step.
        ReDim Preserve vertexlerTemp(j - 1)
        ' These rebuild the vertices and box from the stored geometry, not from the rotated
        ' preview points.
        regenVertex()
        BBoxupdate()

        Gl.glBegin(Gl.GL_LINE_STRIP)
        For i = 0 To vertexlerTemp.Count - 1
            Dim v As Vector = vertexlerTemp(i)
            Gl.glVertex3f(v.X, v.Y, 0.0)
        Next
        Gl.glEnd()

    End Sub
    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        ' This must run before m_center is reassigned, because it uses the old center to form the
        ' major-axis endpoint. The next line then rotates the center, and the difference restores
        ' an offset vector.
        Me.m_MajorAxisPt = RotateVectorAxis(Me.m_MajorAxisPt + Me.m_center - p1, EksenPt2, Aci) + p1
        Me.m_center = RotateVectorAxis(Me.m_center - p1, EksenPt2, Aci) + p1

        m_MajorAxisPt -= m_center

        regenVertex()
        BBoxupdate()
        regen()
    End Sub
    ''' <summary>
    ''' Preview of a reflection across the line through p1 and p2. Each point is projected onto the
    ''' line at parameter t, giving the foot ip, and is then moved the same distance r past ip. For
    ''' the X axis as the line and the point (2,3,0): t = 2, ip = (2,0,0), r = 3, and the reflected
    ''' point is (2,-3,0).
    ''' </summary>
    Public Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim realmajorPt, realcenter As Vector
        Dim r2 As Double

        Dim segmentAngle As Double = 2 * Math.PI / segmentsayisi
        Dim vertexlerTemp(10000)
        Dim Dy As Vector

        Dim r1 As Double
        Dim sinD As Double
        Dim cosD As Double
        Dim Dangle As Double
        realcenter = Me.m_center

        ' The denominator is the squared length of p2 - p1, so p1 and p2 must differ. Otherwise t
        ' is not a finite number.
        Dim t As Double = ((realcenter.X - p1.X) * (p2.X - p1.X) + (realcenter.Y - p1.Y) * (p2.Y - p1.Y) + (realcenter.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        Dim ip As Vector = New Vector(p1.X + t * (p2.X - p1.X), p1.Y + t * (p2.Y - p1.Y), p1.Z + t * (p2.Z - p1.Z))
        Dim aa As Vector = realcenter - ip
        Dim r As Double = aa.norm2
        aa = ip - realcenter
        Dim kx As Vector = aa.norm
        Dim dr As Vector = ip + kx * r
        realcenter = dr

        ' The major-axis endpoint is reflected as a point, and the major vector is then rebuilt
        ' from the two reflected points.
        realmajorPt = Me.m_MajorAxisPt + Me.m_center

        t = ((realmajorPt.X - p1.X) * (p2.X - p1.X) + (realmajorPt.Y - p1.Y) * (p2.Y - p1.Y) + (realmajorPt.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        ip = New Vector(p1.X + t * (p2.X - p1.X), p1.Y + t * (p2.Y - p1.Y), p1.Z + t * (p2.Z - p1.Z))
        aa = realmajorPt - ip
        r = aa.norm2
        aa = ip - realmajorPt
        kx = aa.norm
        dr = ip + kx * r
        realmajorPt = dr

        realmajorPt -= realcenter

        Dy = realmajorPt.norm
        Dy.crossProduct(New Vector(0, 0, 1), Dy)

        r1 = realmajorPt.norm2 / 2
        r2 = r1 * Me.Ratio * 2
        Dangle = GetAngle(New Vector(1, 0, 0), Dy) * (Math.PI / 180)
        sinD = Math.Sin(Dangle)
        cosD = Math.Cos(Dangle)

        Dim j As Integer = 0
        For ParamGth As Double = Me.m_startAngle To Me.m_endAngle Step segmentAngle
            Dim sinP As Double = Math.Sin(ParamGth)
            Dim cosP As Double = Math.Cos(ParamGth)
            Dim px, py As Double


            px = r1 * cosP * cosD - r2 * sinP * sinD
            py = r1 * cosP * sinD + r2 * sinP * cosD
            vertexlerTemp(j) = realcenter + New Vector(px, py, 0)
            j += 1
        Next

        ReDim Preserve vertexlerTemp(j - 1)


        Gl.glBegin(Gl.GL_LINE_STRIP)
        For i As Integer = 0 To vertexlerTemp.Count - 1
            Dim v As Vector = vertexlerTemp(i)
            Gl.glVertex3f(v.X, v.Y, 0)
        Next
        Gl.glEnd()
    End Sub
    ''' <summary>
    ''' Applies the same point reflection as Mirror to the center and the major-axis endpoint,
    ''' stores the results and then rebuilds the vertices, box and display list. Ratio and the angle
    ''' range are kept.
    ''' </summary>
    Public Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim t As Double = ((Me.m_center.X - p1.X) * (p2.X - p1.X) + (Me.m_center.Y - p1.Y) * (p2.Y - p1.Y) + (Me.m_center.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        Dim ip As Vector = New Vector(p1.X + t * (p2.X - p1.X), p1.Y + t * (p2.Y - p1.Y), p1.Z + t * (p2.Z - p1.Z))
        Dim aa = Me.m_center - ip
        Dim r = aa.norm2
        aa = ip - Me.m_center
        Dim kx = aa.norm
        Dim dr As Vector = ip + kx * r
        Dim realcenter As Vector = dr

        Dim majorPt As Vector = Me.m_MajorAxisPt + Me.m_center
        t = ((majorPt.X - p1.X) * (p2.X - p1.X) + (majorPt.Y - p1.Y) * (p2.Y - p1.Y) + (majorPt.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        ip = New Vector(p1.X + t * (p2.X - p1.X), p1.Y + t * (p2.Y - p1.Y), p1.Z + t * (p2.Z - p1.Z))
        aa = majorPt - ip
        r = aa.norm2
        aa = ip - majorPt
        kx = aa.norm
        dr = ip + kx * r
        Dim realmajorPt As Vector = dr - realcenter


        m_center = realcenter
        m_MajorAxisPt = realmajorPt
        regenVertex()
        BBoxupdate()
        regen()
    End Sub

    ''' <summary>
    ''' Scales the center's position relative to p1 componentwise. For p1 at the origin, center
    ''' (3,4,0) and factor (2,2,2): dir is (0.6,0.8,0), the distance is 5, and the new center is
    ''' (6,8,0).
    ''' </summary>
    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)
        Dim dir As Vector = (m_center - p1).norm
        Dim yenipt As Vector = p1 + (m_center - p1).norm2 * (New Vector(dir.X * sFactor.X, dir.Y * sFactor.Y, dir.Z * sFactor.Z))
        m_center = New Vector(yenipt.X, yenipt.Y, yenipt.Z)
        ' Only sFactor.X resizes the major vector. Because Ratio is kept, r2 scales by the same
        ' factor.
        m_MajorAxisPt *= sFactor.X
        regenVertex()
        BBoxupdate()
        regen()

    End Sub
    ''' <summary>
    ''' Draws one grip as a red 5-pixel point. Grip 1 is the center; the other numbers go to the
    ''' axis endpoints.
    ''' </summary>
    Public Sub gripDraw(ByVal gripno As Integer)
        Gl.glColor3f(1, 0, 0)
        Gl.glPointSize(5)
        Gl.glBegin(Gl.GL_POINTS)
        Select Case gripno
            Case 1
                Gl.glVertex3f(Me.m_center.X, Me.m_center.Y, 0)
            Case Else
                Dim Y As Vector = m_MajorAxisPt.norm
                ' X is the vector returned by crossProduct with the Z axis, and the minor
                ' endpoints lie along it.
                Dim X As Vector = Y.crossProduct(New Vector(0, 0, 1), Y)
                Dim r1 As Double = m_MajorAxisPt.norm2 / 2
                Dim r2 As Double = r1 * Ratio * 2
                Dim vertex(3) As Vector
                vertex(0) = m_center + r1 * Y
                vertex(1) = m_center - r1 * Y

                vertex(2) = m_center + r2 * X
                vertex(3) = m_center - r2 * X

                ' Only 2, 3 and 4 reach this inner Select, because 1 is taken by the outer Case.
                ' These show vertex(1) to vertex(3), and other numbers draw no point.
                Select Case gripno
                    Case 1
                        Gl.glVertex3f(vertex(0).X, vertex(0).Y, 0)
                    Case 2
                        Gl.glVertex3f(vertex(1).X, vertex(1).Y, 0)
                    Case 3
                        Gl.glVertex3f(vertex(2).X, vertex(2).Y, 0)
                    Case 4
                        Gl.glVertex3f(vertex(3).X, vertex(3).Y, 0)
                End Select

        End Select
        Gl.glEnd()
    End Sub
    ''' <summary>
    ''' MemberwiseClone makes a shallow copy, so array fields such as vertexler are shared with the
    ''' original until one of them is reassigned by regenVertex's ReDim.
    ''' </summary>
    Public Overrides Sub Clone(ByRef Obj As Entity)
        Dim CloneObj As Ellipse
        CloneObj = New Ellipse
        CloneObj = Me.MemberwiseClone()
        Obj = CloneObj

    End Sub
    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)

    End Sub

    ''' <summary>
    ''' regen is called after the weight update so that the compiled display list picks up the
    ''' change.
    ''' </summary>
    Public Overrides Sub LineWeightUpdate()
        UpdateEntityLineWeight(Me, Me._Layer, Me._LineWeight)
        regen()
    End Sub

    ''' <summary>
    ''' Renders to GDI+ through the given Graphics. Each vertex is scaled per axis, offset by Panpt
    ''' and has its Y negated. For example, (10,5) with scale (2,2) and pan (4,6) maps to
    ''' PointF(16,-4). MyLineType must already be set, and it is used as it is, without the ByLayer
    ''' substitution.
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As Graphics, ByVal pen1 As System.Drawing.Pen, ByVal Panpt As Vector, ByVal scale1 As ObjLib.Vector)
        If MyLineType.segments.Count = 0 Then
            Dim pointF() As PointF
            ' Vertices from index 1 onward fill slots 0 to Count-2. When the ellipse is closed,
            ' one extra slot repeats vertex 1 so that the outline is joined.
            ReDim pointF(vertexler.Count - 2)
            Dim x, y As Single
            For i As Integer = 1 To vertexler.Count - 1
                x = vertexler(i).X * scale1.X - Panpt.X
                y = vertexler(i).Y * scale1.Y - Panpt.Y
                pointF(i - 1) = New PointF(x, -y)
            Next
            If _Closed Then
                x = vertexler(1).X * scale1.X - Panpt.X
                y = vertexler(1).Y * scale1.Y - Panpt.Y

                ReDim Preserve pointF(vertexler.Count - 1)
                pointF(vertexler.Count - 1) = New PointF(x, -y)
            End If
            If Not Me._Filled Then
                Gr.DrawLines(pen1, pointF)
            Else
                Dim renk As Color = RenkToColorPen(_Fillcolor, pen1)
                Gr.FillPolygon(New System.Drawing.SolidBrush(renk), pointF)
            End If

        Else
            ' This uses the same dash-length rule as drawalt, with 0 falling back to 1.
            Dim uzunluk As Double = Me._LineTypeScale * Me.MyLineType.LineTypeScale
            If uzunluk = 0 Then
                uzunluk = 1
            End If

            chy = 1
            chz = 0.0
            For i As Integer = 1 To vertexler.Count - 2
                DrawLine(Me.vertexler(i), Me.vertexler(i + 1), Me.MyLineType, uzunluk, Gr, pen1, Panpt, scale1)
            Next

            If Me._Closed Then
                DrawLine(Me.vertexler(Me.vertexler.Count - 1), Me.vertexler(1), Me.MyLineType, uzunluk, Gr, pen1, Panpt, scale1)
            End If

        End If


    End Sub
    ''' <summary>
    ''' The order is color index, layer, line type, line type scale and line weight. SetProperties
    ''' reads the same five positions.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As ArrayList)
        Dim proparraylist As New ArrayList
        proparraylist.Add(Me._Color.Index)
        proparraylist.Add(Me.Layer)
        proparraylist.Add(Me.MyLineType)
        proparraylist.Add(Me.LinetypeScale)
        proparraylist.Add(Me._LineWeight)

        Prop = proparraylist

    End Sub
    ''' <summary>
    ''' A slot whose text equals the multi-selection marker is skipped, so only properties that are
    ''' common to the whole selection overwrite this ellipse. Prop must hold at least five items.
    ''' </summary>
    Public Overrides Sub SetProperties(ByVal Prop As ArrayList)
        If Prop.Item(0).ToString <> Multiple Then
            Me._Color.Index = Prop.Item(0)
        End If
        If Prop.Item(1).ToString <> Multiple Then
            Me.Layer = Prop.Item(1)
        End If
        If Prop.Item(2).ToString <> Multiple Then
            Me.MyLineType = Prop.Item(2)
        End If
        If Prop.Item(3).ToString <> Multiple Then
            Me.LinetypeScale = Prop.Item(3)
        End If
        If Prop.Item(4).ToString <> Multiple Then
            Me._LineWeight = Prop.Item(4)
        End If

    End Sub


    <System.ComponentModel.DisplayName("Center X")> _
    <System.ComponentModel.CategoryAttribute("Geometry Center")> _
    <System.ComponentModel.DefaultValue("1.0")> _
    <System.ComponentModel.ReadOnly(False)> _
   Public Property Center_X() As Double
        Get
            ' Getters round to 4 decimals for display. Setters store the raw value and then
            ' rebuild the vertices, box and display list.
            Return Math.Round(m_center.X, 4)
        End Get
        Set(value As Double)
            Me.m_center.X = value
            Me.BBoxupdate()
            Me.regen()
        End Set
    End Property

    <System.ComponentModel.DisplayName("Center Y")> _
    <System.ComponentModel.CategoryAttribute("Geometry Center")> _
    <System.ComponentModel.DefaultValue("1.0")> _
    <System.ComponentModel.ReadOnly(False)> _
   Public Property Center_Y() As Double
        Get
            Return Math.Round(m_center.Y, 4)
        End Get
        Set(value As Double)
            Me.m_center.Y = value
            Me.BBoxupdate()
            Me.regen()
        End Set
    End Property
    <System.ComponentModel.DisplayName("Center Z")> _
    <System.ComponentModel.CategoryAttribute("Geometry Center")> _
    <System.ComponentModel.DefaultValue("1.0")> _
    <System.ComponentModel.ReadOnly(False)> _
   Public Property Center_Z() As Double
        Get
            Return Math.Round(m_center.Z, 4)
        End Get
        Set(value As Double)
            ' Z is kept in the center and in the vertices, but the GL calls in this class pass 0
            ' as z.
            Me.m_center.Z = value
            Me.BBoxupdate()
            Me.regen()
        End Set
    End Property
    <System.ComponentModel.DisplayName("Major radius")> _
    <System.ComponentModel.CategoryAttribute("Geometry Radius")> _
    <System.ComponentModel.DefaultValue("1.0")> _
    <System.ComponentModel.ReadOnly(False)> _
   Public Property MajorRadius() As Double
        Get
            Return Math.Round(m_MajorAxisPt.norm2 / 2, 4)
        End Get
        Set(value As Double)
            ' Non-positive values are ignored. The new major vector keeps its direction and
            ' becomes 2 * value long, and Ratio is recomputed to keep the second half-axis.
            ' Example: norm2 10 and Ratio 0.3 give minRad 3; a value of 8 makes norm2 16 and Ratio
            ' 3/16.
            If value > 0 Then
                Dim minRad As Double = m_MajorAxisPt.norm2 / 2 * Me.Ratio * 2
                Dim dir As Vector = m_MajorAxisPt.norm
                Dim newmajor As Vector = 2 * value * dir
                Ratio = minRad / newmajor.norm2

                m_MajorAxisPt = newmajor
                Me.BBoxupdate()
                Me.regen()
            End If

        End Set
    End Property
    <System.ComponentModel.DisplayName("Minor radius")> _
    <System.ComponentModel.CategoryAttribute("Geometry Radius")> _
    <System.ComponentModel.DefaultValue("1.0")> _
    <System.ComponentModel.ReadOnly(False)> _
   Public Property MinorRadius() As Double
        Get
            Return Math.Round(m_MajorAxisPt.norm2 / 2 * Me.Ratio * 2, 4)
        End Get
        Set(value As Double)
            ' Non-positive values are ignored. Only Ratio changes: norm2 10 gives majorRad 5, and
            ' a value of 4 gives Ratio 0.4, which the getter reads back as 5 * 0.4 * 2 = 4.
            If value > 0 Then
                Dim majorRad As Double = m_MajorAxisPt.norm2 / 2
                Ratio = value / (majorRad * 2)
                Me.BBoxupdate()
                Me.regen()
            End If
        End Set
    End Property
    <System.ComponentModel.DisplayName("Start Angle")> _
    <System.ComponentModel.CategoryAttribute("Geometry Angle")> _
    <System.ComponentModel.DefaultValue("1.0")> _
    <System.ComponentModel.ReadOnly(False)> _
   Public Property StartAngleProp() As Double
        Get
            Dim start As Double = m_startAngle
            ' One turn is removed when the angle exceeds 2π, which undoes the wrap that regen
            ' adds. The result is shown in degrees.
            If start > 2 * Math.PI Then
                start -= 2 * Math.PI
            End If
            Return Math.Round(start * 180 / Math.PI, 4)
        End Get
        Set(value As Double)
            ' The input is in degrees and is stored in radians, e.g. 90 becomes π/2. A value
            ' exactly equal to the other end angle is rejected, so the sweep never has zero
            ' length.
            Dim tempRad As Double = value * Math.PI / 180
            If tempRad <> Me.m_endAngle Then
                m_startAngle = tempRad
                Me.BBoxupdate()
                Me.regen()
            End If
        End Set
    End Property
    <System.ComponentModel.DisplayName("End Angle")> _
    <System.ComponentModel.CategoryAttribute("Geometry Angle")> _
    <System.ComponentModel.DefaultValue("1.0")> _
    <System.ComponentModel.ReadOnly(False)> _
   Public Property EndAngleProp() As Double
        Get
            Dim start As Double = m_endAngle
            ' For example, an end of 7.28 rad left by regen's wrap is shown as about 57.2958
            ' degrees.
            If start > 2 * Math.PI Then
                start -= 2 * Math.PI
            End If
            Return Math.Round(start * 180 / Math.PI, 4)
        End Get
        Set(value As Double)
            Dim tempRad As Double = value * Math.PI / 180
            If tempRad <> Me.m_startAngle Then
                m_endAngle = tempRad
                Me.BBoxupdate()
                Me.regen()
            End If
        End Set
    End Property


End Class
