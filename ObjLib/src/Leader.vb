' Leader annotation entity: a polyline of PolylineVertex points with an arrowhead at the first
' point and a text label at the last segment, plus variants chosen by TypeAlt that label a point's
' X or Y value or its converted coordinates. DimDataUpdate derives the drawing vertices in
' vertexler, the arrow angle and the text placement from points and the dimension style. drawalt
' renders from those derived values, and regen compiles that rendering into the OpenGL display
' list named by ID, which Draw replays. Edits follow a preview/commit pattern: Move and MoveGrip
' only draw a temporary outline, while MoveEnd, MoveGripEnd, ScaleEnd, RotateEnd and MirrorEnd
' change points and then call DimDataUpdate, followed by BBoxupdate and regen in all but MoveEnd.
' Print repeats the layout with System.Drawing for output.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Tao.OpenGl
Public Class Leader : Inherits Entity

    ''' <summary>
    ''' Highest valid index of points, set in the constructor; BBoxupdate iterates 0 To nCount, so
    ''' it has to agree with the length of points.
    ''' </summary>
    Public nCount As Integer
    ''' <summary>
    ''' Source points placed by the user. points(0) carries the arrowhead, and the last two points
    ''' decide the text direction. The Normal and coordinate variants read points(0) through
    ''' points(2), so they need at least three.
    ''' </summary>
    Public points(0) As PolylineVertex
    ''' <summary>
    ''' Vertices that DimDataUpdate derives from points, used for drawing, previews and printing. It
    ''' holds three entries for the Normal and coordinate variants and five for the vertical and
    ''' horizontal dimension variants, which drawalt reads up to index 4.
    ''' </summary>
    Public vertexler(0) As Vector

    Public OzelRenk As Integer
    Public ColorCurrent As Vector
    Public MyDimStyle As DimensionStyle

    Public DimText As String
    Public DimTextsize As Drawing.SizeF
    Public TextObj As New TextObj
    Public TextAngle As Double
    Public style As String

    ''' <summary>
    ''' Angle of DimVector against +X from GetAngle; drawalt rotates the arrow block by it about Z,
    ''' and Print rotates by its negation minus 180.
    ''' </summary>
    Public DimAngle As Double
    ' Marker of a property that differs across a multi-selection.
    Private Const JokerString As String = "*VARIES*"
    ''' <summary>
    ''' Unit vector pointing from points(1) to points(0), recomputed by DimDataUpdate.
    ''' </summary>
    Public DimVector As Vector
    ''' <summary>
    ''' Unit perpendicular to the text direction, used to push the label off the last segment by the
    ''' style's TextOffset.
    ''' </summary>
    Public YonVec1 As Vector


    Sub New()

    End Sub
    ''' <summary>
    ''' Keeps the caller's Points array itself, because arrays are references, and does not copy it.
    ''' The line type scale and dimension style come from the active document. Type is set to
    ''' LeaderDim whatever the Type argument holds, and InitEntity is called after all fields are
    ''' assigned.
    ''' </summary>
    Sub New(ByVal Type As Integer, ByVal ID As Integer, ByVal Points() As PolylineVertex, ByVal TextStr1 As String, ByVal LayerName As Layers, ByVal colors As AciColor, ByVal PolygonMode As Boolean, ByVal CizgiTip As CizgiTipi, ByVal lineweight1 As LineWeight)
        Me.Type = EntTypeEnum.LeaderDim
        Me.ID = ID


        Me.points = Points
        ' Last index, not count: three points give nCount = 2.
        nCount = Points.Count - 1

        _Layer = LayerName
        _Color = colors
        MyLineType = CizgiTip
        _LineTypeScale = ActiveDoc1.Cv.afp
        _LineWeight = lineweight1

        MyDimStyle = ActiveDoc1.diB
        TextObj.TextStyle = MyDimStyle.TextStyle

        DimText = TextStr1


        InitEntity(Me)
    End Sub
    Public Overrides Sub Draw()
        ' A nonzero ID names a display list compiled by regen; with ID 0 the geometry is issued
        ' immediately on each call.
        If ID <> 0 Then Gl.glCallList(ID) Else drawalt()
    End Sub
    ''' <summary>
    ''' Issues the OpenGL calls for the current TypeAlt, and regen records them into a display list.
    ''' Every branch reads derived data (vertexler, DimAngle, TextObj placement), so DimDataUpdate
    ''' must have run after the last change to points.
    ''' </summary>
    Public Overrides Sub drawalt()
        ' The label's selection highlight follows the leader's.
        TextObj.Selected = Selected

        Select Case TypeAlt
            Case 0 'normal
                ' Each pair of consecutive points becomes one GL_LINES segment, so n points give
                ' n-1 segments.
                Gl.glBegin(Gl.GL_LINES)
                For t = 0 To points.Count - 2
                    Gl.glVertex3f(points(t).Location.X, points(t).Location.Y, points(t).Location.Z)
                    Gl.glVertex3f(points(t + 1).Location.X, points(t + 1).Location.Y, points(t + 1).Location.Z)
                Next
                Gl.glEnd()
                ' Push/pop confines the translate, rotate and scale to the arrow block, so the
                ' text drawn afterwards is unaffected.
                Gl.glPushMatrix()

                Gl.glTranslatef(points(0).Location.X, points(0).Location.Y, points(0).Location.Z)
                Gl.glRotatef(DimAngle, 0, 0, 1)
                ' The arrow block is scaled uniformly by ArrowSize × DimScaleOverall; for example
                ' 2.5 × 10 gives a factor of 25.
                Dim arrowsize1 As Double = MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall
                Gl.glScalef(arrowsize1, arrowsize1, arrowsize1)
                Gl.glCallList(MyDimStyle.DimArrow1.ID)
                Gl.glPopMatrix()
                TextObj.drawalt()
            Case 1
                ' Labels the X value of points(0) to two decimals, rotated 90 degrees and placed
                ' one unit left of vertexler(3), which DimDataUpdate sets to points(1).
                TextObj.textStr = Math.Round(points(0).Location.X, 2)
                TextObj.Rotation = 90
                TextObj.Origin = vertexler(3) + New Vector(-1, 0, 0)
                TextObj.drawalt()
                ' Strip through the five vertices built by DimDataUpdate: offset start, two elbow
                ' points, points(1) and a tail 10 units beyond it. It needs the five-entry
                ' vertexler.
                Gl.glBegin(Gl.GL_LINE_STRIP)
                For t = 0 To 4
                    Gl.glVertex3f(vertexler(t).X, vertexler(t).Y, 0)

                Next
                Gl.glEnd()
                ' Marks the measured point itself.
                Gl.glBegin(Gl.GL_POINTS)
                Gl.glVertex3f(points(0).Location.X, points(0).Location.Y, 0)
                Gl.glEnd()

            Case 2
                ' Same as the previous case but for the Y value, with horizontal text placed one
                ' unit above vertexler(3).
                TextObj.textStr = Math.Round(points(0).Location.Y, 2)
                TextObj.Rotation = 0
                TextObj.Origin = vertexler(3) + New Vector(0, 1, 0)
                TextObj.drawalt()
                Gl.glBegin(Gl.GL_LINE_STRIP)
                For t = 0 To 4
                    Gl.glVertex3f(vertexler(t).X, vertexler(t).Y, 0)

                Next
                Gl.glEnd()
                Gl.glBegin(Gl.GL_POINTS)
                Gl.glVertex3f(points(0).Location.X, points(0).Location.Y, 0)
                Gl.glEnd()

            Case 3 'coord vertical  for kinematic
                Gl.glBegin(Gl.GL_LINES)
                For t = 0 To points.Count - 2
                    Gl.glVertex3f(points(t).Location.X, points(t).Location.Y, points(t).Location.Z)
                    Gl.glVertex3f(points(t + 1).Location.X, points(t + 1).Location.Y, points(t + 1).Location.Z)
                Next
                Gl.glEnd()
                Gl.glPushMatrix()

                Gl.glTranslatef(points(0).Location.X, points(0).Location.Y, points(0).Location.Z)
                Gl.glRotatef(DimAngle, 0, 0, 1)
                Dim arrowsize1 As Double = MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall
                Gl.glScalef(arrowsize1, arrowsize1, arrowsize1)
                Gl.glCallList(MyDimStyle.DimArrow1.ID)
                Gl.glPopMatrix()
                ' points(0) is rounded to six places, shifted by document offsets and passed to
                ' ConvertCoord from the document's reference code to code b. The first two entries
                ' of the result replace Xcoord and Ycoord.
                Dim precision As Integer = 6
                Dim Xcoord As Double = Math.Round(points(0).Location.X, precision)
                Dim Ycoord As Double = Math.Round(points(0).Location.Y, precision)
                Dim a As Integer = ActiveDoc1.GZh
                Dim b As Integer = 4326
                Dim psrc() As Double = {Xcoord + ActiveDoc1.Cv.adK.aJL.eH, Ycoord + ActiveDoc1.Cv.adK.aJL.MK}
                Dim pdst(0) As Double
                Dim newcoordarr() As Double = coord_ozel.ConvertCoord(ActiveDoc1.GZh, b, psrc, pdst)
                Xcoord = newcoordarr(0)
                Ycoord = newcoordarr(1)

                Dim Dimlenght = (vertexler(1) - vertexler(2)).Lenght
                ' Unit direction of the second segment, from vertexler(1) to vertexler(2). The
                ' labels run along it, while OrijinDik, its perpendicular in the XY plane, stacks
                ' the three text lines.
                Dim Yon = (vertexler(2) - vertexler(1)).norm
                Dim Rotation As Double = GetAngle(New Vector(1, 0, 0), Yon)
                Dim OrijinDik As Vector
                OrijinDik = Yon.crossProduct(Yon, New Vector(0, 0, 1))

                ' Text that would read upside down is flipped: an angle in [90, 270) gets 180
                ' added and the perpendicular reversed, and W records the flip. A leader pointing
                ' left, at angle 180, gets Rotation 360. Angles of 270 or more, and those below
                ' 90, are kept.
                Dim TextSize As Double = 1
                Dim W As Boolean = False
                If Rotation >= 270 Then

                    W = False
                Else
                    If Rotation >= 90 Then
                        Rotation = Rotation + 180
                        OrijinDik = OrijinDik * -1
                        W = True
                    End If
                End If

                'x coord
                TextObj.FontSize = 1
                TextObj.textStr = ActiveDoc1.aJl & Math.Round(Xcoord, 8)

                ' regen and both BBoxupdate calls must follow every textStr change, BBoxupdate2
                ' first. Otherwise BOundingBox.Width still holds the previous string's width.
                TextObj.regen()
                TextObj.BBoxupdate2()
                TextObj.BBoxupdate()

                TextObj.Rotation = Rotation

                ' Unflipped, the label is pulled back by its own width so that it ends at
                ' vertexler(2). Flipped text already runs back along the leader, so no shift
                ' applies. The width of the X line is reused for the other two lines.
                TextSize = TextObj.BOundingBox.Width
                If W = True Then
                    TextSize = 0
                End If
                ' Offsets of 3, 1 and 5 along OrijinDik put the X line, the Y line and the
                ' annotation on three separate lines beside the leader end.
                TextObj.Origin = vertexler(2) - OrijinDik * (3) - Yon * (TextSize)

                TextObj.drawalt()

                'y coord
                TextObj.textStr = ActiveDoc1.aJM & Math.Round(Ycoord, 8)
                TextObj.regen()
                TextObj.BBoxupdate()
                TextObj.BBoxupdate2()
                TextObj.Rotation = Rotation
                TextObj.Origin = vertexler(2) - OrijinDik * (1) - Yon * (TextSize)
                TextObj.drawalt()
                'Dihedral ref
                TextObj.textStr = DimText
                TextObj.regen()
                TextObj.BBoxupdate()
                TextObj.BBoxupdate2()
                TextObj.Rotation = Rotation
                TextObj.Origin = vertexler(2) - OrijinDik * (5) - Yon * (TextSize)
                TextObj.drawalt()

            ' Same layout as the previous case but with no coordinate conversion: the X and Y
            ' shown are points(0) plus document offsets, rounded to two decimals.
            Case 4 'coord vertical for PDMS
                Gl.glBegin(Gl.GL_LINES)
                For t = 0 To points.Count - 2
                    Gl.glVertex3f(points(t).Location.X, points(t).Location.Y, points(t).Location.Z)
                    Gl.glVertex3f(points(t + 1).Location.X, points(t + 1).Location.Y, points(t + 1).Location.Z)
                Next
                Gl.glEnd()
                Gl.glPushMatrix()

                Gl.glTranslatef(points(0).Location.X, points(0).Location.Y, points(0).Location.Z)
                Gl.glRotatef(DimAngle, 0, 0, 1)
                Dim arrowsize1 As Double = MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall
                Gl.glScalef(arrowsize1, arrowsize1, arrowsize1)
                Gl.glCallList(MyDimStyle.DimArrow1.ID)
                Gl.glPopMatrix()
                Dim Dimlenght = (vertexler(1) - vertexler(2)).Lenght
                Dim Yon = (vertexler(2) - vertexler(1)).norm
                Dim Rotation As Double = GetAngle(New Vector(1, 0, 0), Yon)
                Dim OrijinDik As Vector
                OrijinDik = Yon.crossProduct(Yon, New Vector(0, 0, 1))

                Dim TextSize As Double = 1
                Dim W As Boolean = False
                If Rotation >= 270 Then

                    W = False
                Else
                    If Rotation >= 90 Then
                        Rotation = Rotation + 180
                        OrijinDik = OrijinDik * -1
                        W = True
                    End If
                End If


                'x coord
                TextObj.FontSize = 1
                TextObj.textStr = ActiveDoc1.aJl & Math.Round(points(0).Location.X + ActiveDoc1.Cv.adK.aJL.eH, 2)
                TextObj.regen()
                TextObj.BBoxupdate()
                TextObj.BBoxupdate2()
                TextObj.Rotation = Rotation
                TextSize = TextObj.BOundingBox.Width
                If W = True Then
                    TextSize = 0
                End If
                TextObj.Origin = vertexler(2) - OrijinDik * (3) - Yon * (TextSize)
                TextObj.drawalt()
                'y coord
                TextObj.textStr = ActiveDoc1.aJM & Math.Round(points(0).Location.Y + ActiveDoc1.Cv.adK.aJL.RE, 2)
                TextObj.regen()
                TextObj.BBoxupdate()
                TextObj.BBoxupdate2()
                TextObj.Rotation = Rotation
                TextObj.Origin = vertexler(2) - OrijinDik * (1) - Yon * (TextSize)
                TextObj.drawalt()
                'Dihedral ref
                TextObj.textStr = DimText
                TextObj.regen()
                TextObj.BBoxupdate()
                TextObj.BBoxupdate2()
                TextObj.Rotation = Rotation
                TextObj.Origin = vertexler(2) - OrijinDik * (5) - Yon * (TextSize)
                TextObj.drawalt()

        End Select

    End Sub
    ''' <summary>
    ''' Appends points of the circular arc through P1, p2 and p3 to vertexler after its existing
    ''' contents. Samples are π/16 radians apart, running from the end nearest P1 towards the other
    ''' end. ActiveDoc1.PolygonCenter is then set to a point just inside the arc near the end
    ''' reached last. Nothing happens when FindCircle_3Point returns False.
    ''' </summary>
    Public Sub draw3pArc(ByVal P1 As Vector, ByVal p2 As Vector, ByVal p3 As Vector)
        Dim arcCenter As New Vector
        Dim arcRadius As Double
        Dim startAngle As Double
        Dim endAngle As Double
        Dim midAngle As Double
        If FindCircle_3Point(P1, p2, p3, arcCenter, arcRadius) = True Then
            Dim Yatay As Vector = New Vector(1, 0, 0)
            Dim P1vec As New Vector
            Dim p3vec As New Vector
            Dim p2vec As New Vector
            Dim ptx As Double
            Dim pty As Double

            ' Each angle is the direction of a point from the centre, measured against +X. Acos
            ' gives 0 to π, and a negative Y maps it to 2π minus that, so the result lies in [0,
            ' 2π). A point straight below the centre gives π/2 from Acos and then 3π/2.
            P1vec = (P1 - arcCenter).norm
            startAngle = Math.Acos(Yatay.dot_product(Yatay, P1vec))
            If P1vec.Y < 0 Then
                startAngle = (2 * Math.PI - startAngle)
            End If
            p3vec = (p3 - arcCenter).norm
            endAngle = Math.Acos(Yatay.dot_product(Yatay, p3vec))

            If p3vec.Y < 0 Then
                endAngle = (2 * Math.PI - endAngle)
            End If
            p2vec = (p2 - arcCenter).norm
            midAngle = Math.Acos(Yatay.dot_product(Yatay, p2vec))

            If p2vec.Y < 0 Then
                midAngle = (2 * Math.PI - midAngle)
            End If
            ' The pair is ordered so that going counterclockwise from startAngle to endAngle
            ' passes midAngle. With start 30°, end 200° and mid 300°, mid lies outside that span,
            ' so they swap to start 200° and end 30°, a sweep through 0.
            Dim switchdummy As Double
            If startAngle < endAngle Then
                If (midAngle < startAngle Or midAngle > endAngle) Then
                    switchdummy = startAngle
                    startAngle = endAngle
                    endAngle = switchdummy
                End If
            Else
                If ((midAngle > startAngle And midAngle < Math.PI * 2) Or (midAngle > 0 And midAngle < endAngle)) Then

                Else
                    switchdummy = startAngle
                    startAngle = endAngle
                    endAngle = switchdummy

                End If
            End If



            ' Whichever end of the ordered arc lies nearer P1 decides the direction. If it is the
            ' startAngle end, sampling runs forward from start; otherwise it runs backward from
            ' endAngle, so the appended points begin near P1.
            ptx = arcCenter.X + arcRadius * Math.Cos(startAngle)
            pty = arcCenter.Y + arcRadius * Math.Sin(startAngle)
            Dim distP12 = Math.Sqrt((P1.X - ptx) ^ 2 + (P1.Y - pty) ^ 2)
            ptx = arcCenter.X + arcRadius * Math.Cos(endAngle)
            pty = arcCenter.Y + arcRadius * Math.Sin(endAngle)
            Dim distP13 = Math.Sqrt((P1.X - ptx) ^ 2 + (P1.Y - pty) ^ 2)
            ' Step of π/16. A For loop over Double stops at the last value not past its limit, so
            ' the exact final angle is added only when the span is a whole number of steps.
            Dim dAngle As Double = (Math.PI / 2) / 8
            If distP12 < distP13 Then

                ' A sweep through 0 is split into start..2π and 0..end, because the angles do not
                ' increase across the wrap.
                If startAngle > endAngle Then
                    Dim pt As New Vector(0, 0, 0)
                    For aci As Double = startAngle To Math.PI * 2 Step dAngle
                        pt.X = arcCenter.X + arcRadius * Math.Cos(aci)
                        pt.Y = arcCenter.Y + arcRadius * Math.Sin(aci)
                        ' Each sample grows the array by one and fills the new last slot.
                        ReDim Preserve vertexler(vertexler.Count)
                        vertexler(vertexler.Count - 1) = Nothing
                        vertexler(vertexler.Count - 1) = pt
                    Next

                    For aci As Double = 0 To endAngle Step dAngle
                        pt.X = arcCenter.X + arcRadius * Math.Cos(aci)
                        pt.Y = arcCenter.Y + arcRadius * Math.Sin(aci)
                        ReDim Preserve vertexler(vertexler.Count)
                        vertexler(vertexler.Count - 1) = Nothing
                        vertexler(vertexler.Count - 1) = pt
                    Next

                    ' PolygonCenter is left π/128 short of endAngle, just inside the arc where the
                    ' forward sweep finishes.
                    Dim yvec As Vector = ActiveDoc1.PolygonCenter
                    yvec.X = arcCenter.X + arcRadius * Math.Cos(endAngle - (Math.PI / 128))
                    yvec.Y = arcCenter.Y + arcRadius * Math.Sin(endAngle - (Math.PI / 128))
                    ActiveDoc1.PolygonCenter = yvec
                Else
                    For aci As Double = startAngle To endAngle Step dAngle
                        Dim pt As New Vector
                        pt.X = arcCenter.X + arcRadius * Math.Cos(aci)
                        pt.Y = arcCenter.Y + arcRadius * Math.Sin(aci)
                        ReDim Preserve vertexler(vertexler.Count)
                        vertexler(vertexler.Count - 1) = Nothing
                        vertexler(vertexler.Count - 1) = pt
                    Next
                    Dim yvec As Vector = ActiveDoc1.PolygonCenter
                    yvec.X = arcCenter.X + arcRadius * Math.Cos(endAngle - (Math.PI / 128))
                    yvec.Y = arcCenter.Y + arcRadius * Math.Sin(endAngle - (Math.PI / 128))
                    ActiveDoc1.PolygonCenter = yvec
                End If
            Else

                ' Backward counterpart of the branch above: sampling runs down from endAngle, and
                ' the wrapped case goes from end to 0 and then from 2π to start.
                If startAngle > endAngle Then
                    '1->2
                    For aci As Double = endAngle To 0 Step -dAngle
                        Dim pt As New Vector
                        pt.X = arcCenter.X + arcRadius * Math.Cos(aci)
                        pt.Y = arcCenter.Y + arcRadius * Math.Sin(aci)
                        ReDim Preserve vertexler(vertexler.Count)
                        vertexler(vertexler.Count - 1) = Nothing
                        vertexler(vertexler.Count - 1) = pt
                    Next

                    For aci As Double = Math.PI * 2 To startAngle Step -dAngle
                        Dim pt As New Vector
                        pt.X = arcCenter.X + arcRadius * Math.Cos(aci)
                        pt.Y = arcCenter.Y + arcRadius * Math.Sin(aci)
                        ReDim Preserve vertexler(vertexler.Count)
                        vertexler(vertexler.Count - 1) = Nothing
                        vertexler(vertexler.Count - 1) = pt
                    Next
                    ' PolygonCenter is placed π/128 past startAngle, where this backward sweep
                    ' finishes.
                    Dim yvec As New Vector
                    yvec.X = arcCenter.X + arcRadius * Math.Cos(startAngle + (Math.PI / 128))
                    yvec.Y = arcCenter.Y + arcRadius * Math.Sin(startAngle + (Math.PI / 128))
                    ActiveDoc1.PolygonCenter = yvec

                Else    ' 1<-2
                    For aci As Double = endAngle To startAngle Step -dAngle
                        Dim pt As New Vector
                        pt.X = arcCenter.X + arcRadius * Math.Cos(aci)
                        pt.Y = arcCenter.Y + arcRadius * Math.Sin(aci)
                        ReDim Preserve vertexler(vertexler.Count)
                        vertexler(vertexler.Count - 1) = Nothing
                        vertexler(vertexler.Count - 1) = pt
                    Next
                    Dim yvec As New Vector
                    yvec.X = arcCenter.X + arcRadius * Math.Cos(startAngle + (Math.PI / 128))
                    yvec.Y = arcCenter.Y + arcRadius * Math.Sin(startAngle + (Math.PI / 128))
                    ActiveDoc1.PolygonCenter = yvec
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Drag preview only: draws the derived outline and arrow shifted by (dx, dy, dz) without
    ''' changing any field, and MoveEnd applies the offset. The arrow appears for the same variants
    ''' that draw one in drawalt.
    ''' </summary>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Gl.glBegin(Gl.GL_LINE_STRIP)
        For t = 0 To vertexler.Count - 1
            Gl.glVertex3f(vertexler(t).X + dx, vertexler(t).Y + dy, vertexler(t).Z + dz)


        Next
        Gl.glEnd()
        If TypeAlt = LeaderTypeAlternatives.Normal Or TypeAlt = LeaderTypeAlternatives.coordvertical Or TypeAlt = LeaderTypeAlternatives.coordverticalpdms Then
            Gl.glPushMatrix()

            Gl.glTranslatef(points(0).Location.X + dx, points(0).Location.Y + dy, points(0).Location.Z + dz)
            Gl.glRotatef(DimAngle, 0, 0, 1)
            Dim arrowsize1 As Double = MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall
            Gl.glScalef(arrowsize1, arrowsize1, arrowsize1)
            Gl.glCallList(MyDimStyle.DimArrow1.ID)
            Gl.glPopMatrix()
        End If


    End Sub
    Public Overrides Function GetList() As String
        Return ActiveDoc1.CH
    End Function
    ''' <summary>
    ''' Commits a move by shifting every point and the text origin. DimDataUpdate then rebuilds
    ''' vertexler and recomputes the text placement from the moved points.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        For n = 0 To points.Count - 1
            points(n).Location.X = points(n).Location.X + dx
            points(n).Location.Y = points(n).Location.Y + dy
            points(n).Location.Z = points(n).Location.Z + dz
        Next
        TextObj.Origin.X += dx
        TextObj.Origin.Y += dy
        TextObj.Origin.Z += dz

        DimDataUpdate()
    End Sub
    ''' <summary>
    ''' Grip preview: GripNo is 1-based, so grip 1 replaces vertexler(0) with rawcoord in the
    ''' temporary strip.
    ''' </summary>
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)

        Gl.glBegin(Gl.GL_LINE_STRIP)
        For t = 0 To vertexler.Count - 1
            If t = (GripNo - 1) Then
                Gl.glVertex3f(rawcoord.X, rawcoord.Y, rawcoord.Z)

            Else
                Gl.glVertex3f(vertexler(t).X, vertexler(t).Y, vertexler(t).Z)
            End If
        Next
        Gl.glEnd()

    End Sub
    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)

        ' Only an index inside points is written. A larger grip number changes no point, but
        ' derived data, bounds and the display list are still refreshed.
        If GripNo - 1 < points.Count Then points(GripNo - 1).Location = rawcoord

        DimDataUpdate()
        BBoxupdate()

        regen()
    End Sub
    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)
        For t = 0 To points.Count - 1
            Dim pZero As Vector = (points(t).Location - p1).norm

            ' Unit direction times per-axis factor times original distance equals p1 plus (p - p1)
            ' scaled per axis. With p1 = (0,0,0), p = (2,4,0) and factor (2,2,1), the result is
            ' (4,8,0).
            Dim pScaled As Vector = p1 + ((points(t).Location - p1).norm2 * (New Vector(pZero.X * sFactor.X, pZero.Y * sFactor.Y, pZero.Z * sFactor.Z)))

            points(t).Location = New Vector(pScaled.X, pScaled.Y, pScaled.Z)
        Next

        DimDataUpdate()
        BBoxupdate()
        regen()
    End Sub
    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)


    End Sub
    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        ' Each point is taken relative to p1, turned by RotateVectorAxis about EksenPt2 by Aci, then
        ' shifted back.
        For n = 0 To points.Count - 1
            Dim n1 As New Vector

            n1 = points(n).Location - p1
            n1 = RotateVectorAxis(n1, EksenPt2, Aci) + p1
            points(n).Location = n1
            n1 = New Vector
        Next


        DimDataUpdate()
        BBoxupdate()
        regen()
    End Sub
    ''' <summary>
    ''' MemberwiseClone copies every field, so reference-type fields such as the vertexler array are
    ''' shared with the original. points and TextObj are then replaced, so editing the copy's
    ''' geometry or text leaves the source untouched.
    ''' </summary>
    Public Overrides Sub Clone(ByRef Obj As Entity)
        'clone properties
        Dim sonuc As New Leader
        sonuc = MyClass.MemberwiseClone()
        'clone array properties
        ReDim sonuc.points(points.Count - 1)
        For n = 0 To points.Count - 1
            sonuc.points(n).Location = New Vector
            sonuc.points(n).Location.X = points(n).Location.X
            sonuc.points(n).Location.Y = points(n).Location.Y
            sonuc.points(n).Location.Z = points(n).Location.Z

        Next
        'objects properties
        Dim DimTextsizedummy As New Drawing.Size
        ' The copy's TextObj keeps only style and string, leaving origin, size and angle to a
        ' later DimDataUpdate. DimTextsize starts empty.
        Dim TextObjdummy As New TextObj
        With sonuc
            TextObjdummy.TextStyle = TextObj.TextStyle
            TextObjdummy.textStr = TextObj.textStr
            .TextObj = TextObjdummy


            .DimTextsize = DimTextsizedummy
            .DimText = DimText

        End With

        Obj = sonuc
    End Sub
    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)

    End Sub
    Public Overrides Sub LineWeightUpdate()
        ' Delegates line weight resolution for this entity, from its layer and own weight, to
        ' UpdateEntityLineWeight.
        UpdateEntityLineWeight(Me, _Layer, _LineWeight)
    End Sub
    Public Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)

    End Sub
    ''' <summary>
    ''' Reflects each point across the line through p1 and p2, then refreshes derived data, bounds
    ''' and display list.
    ''' </summary>
    Public Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim CrN As Integer


        Dim ptSelected As Vector

        Dim iL As Integer = points.Count - 1
        For CrN = 0 To iL

            ptSelected = points(CrN).Location

            ' t is the projection parameter of the point on the line p1→p2, giving the foot
            ' KesismNoktasi. Stepping from the point through the foot by the same distance again
            ' lands on the reflection, 2·foot − point. With p1 = (0,0,0), p2 = (1,0,0) and point
            ' (3,2,0): t = 3, foot (3,0,0), result (3,−2,0).
            Dim t As Double = ((ptSelected.X - p1.X) * (p2.X - p1.X) + (ptSelected.Y - p1.Y) * (p2.Y - p1.Y) + (ptSelected.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))

            Dim KesismNoktasi As New Vector
            KesismNoktasi = New Vector(p1.X + t * (p2.X - p1.X), p1.Y + t * (p2.Y - p1.Y), p1.Z + t * (p2.Z - p1.Z))

            Dim uzunluk = (ptSelected - KesismNoktasi).norm2
            Dim Yon = (KesismNoktasi - ptSelected).norm
            Dim orjin = KesismNoktasi + Yon * uzunluk

            points(CrN).Location.X = orjin.X
            points(CrN).Location.Y = orjin.Y
            points(CrN).Location.Z = orjin.Z
            ' Mirroring reverses orientation, so each bulge changes sign to keep arc segments
            ' curving to the mirrored side.
            points(CrN).Bulge *= -1

        Next

        DimDataUpdate()
        BBoxupdate()
        regen()
    End Sub
    ''' <summary>
    ''' Prints to a GDI+ Graphics in passes: leader lines in the extension-line colour and weight,
    ''' the arrow in the dimension-line colour for Normal, then the text in the text colour.
    ''' Coordinates are scaled by scale1 and offset by Panpt, and Y is negated because GDI+ Y grows
    ''' downward.
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As System.Drawing.Graphics, ByVal pen1 As System.Drawing.Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        Dim x1 As Single
        Dim y1 As Single
        Dim X2 As Single
        Dim y2 As Single

        Dim Dummypen As Pen = Nothing
        Dim DummyColor As Color = pen1.Color
        Dim DummyPenWidth As Double = pen1.Width
        ' With ActiveDoc1.dvz set everything prints black. Otherwise colour index 0 or 256 takes
        ' the layer's colour, any other index takes the style's, and pure white becomes black.
        If ActiveDoc1.dvz Then
            DummyColor = Color.Black
        Else
            Select Case MyDimStyle.ExtLineColor.Index

                Case 0, 256
                    DummyColor = Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)

                Case Else
                    DummyColor = Color.FromArgb(MyDimStyle.ExtLineColor.R, MyDimStyle.ExtLineColor.G, MyDimStyle.ExtLineColor.B)

            End Select
            If DummyColor.R = 255 And DummyColor.G = 255 And DummyColor.B = 255 Then
                DummyColor = Color.Black
            End If
        End If


        ' ByBlock and ByLayer use the layer's line weight. The resulting width is reused for the
        ' arrow and text pens.
        Select Case MyDimStyle.ExtLineLineweight

            Case LineWeight.ByBlock, LineWeight.ByLayer
                DummyPenWidth = GetPenWidthPrint(_Layer._LineWeight, pen1)
            Case Else
                DummyPenWidth = GetPenWidthPrint(MyDimStyle.ExtLineLineweight, pen1)

        End Select

        Dummypen = New Pen(DummyColor, DummyPenWidth)

        Select Case TypeAlt
            Case LeaderTypeAlternatives.Normal
                For t = 0 To points.Count - 2
                    x1 = points(t).Location.X * scale1.X - Panpt.X
                    y1 = points(t).Location.Y * scale1.Y - Panpt.Y
                    X2 = points(t + 1).Location.X * scale1.X - Panpt.X
                    y2 = points(t + 1).Location.Y * scale1.Y - Panpt.Y
                    Gr.DrawLine(Dummypen, x1, -y1, X2, -y2)
                Next
            ' The dimension variants print the derived vertexler strip and a filled square one pen
            ' width across at points(0).
            Case LeaderTypeAlternatives.DIMVERTICAL, LeaderTypeAlternatives.dimhorizontal
                For t = 0 To vertexler.Count - 2
                    x1 = vertexler(t).X * scale1.X - Panpt.X
                    y1 = vertexler(t).Y * scale1.Y - Panpt.Y
                    X2 = vertexler(t + 1).X * scale1.X - Panpt.X
                    y2 = vertexler(t + 1).Y * scale1.Y - Panpt.Y
                    Gr.DrawLine(Dummypen, x1, -y1, X2, -y2)
                Next
                x1 = points(0).Location.X * scale1.X - Panpt.X
                y1 = points(0).Location.Y * scale1.Y - Panpt.Y

                Using fillBrush As New SolidBrush(Dummypen.Color)
                    Gr.FillRectangle(fillBrush, x1 - Dummypen.Width / 2, -y1 - Dummypen.Width / 2, Dummypen.Width, Dummypen.Width)
                End Using

        End Select

        Select Case TypeAlt

            Case LeaderTypeAlternatives.Normal
                Dim arrowsize As Double
                If ActiveDoc1.dvz Then
                    DummyColor = Color.Black
                Else
                    Select Case MyDimStyle.DimLineColor.Index

                        Case 0, 256
                            DummyColor = Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)

                        Case Else
                            DummyColor = Color.FromArgb(MyDimStyle.DimLineColor.R, MyDimStyle.DimLineColor.G, MyDimStyle.DimLineColor.B)

                    End Select
                    If DummyColor.R = 255 And DummyColor.G = 255 And DummyColor.B = 255 Then
                        DummyColor = Color.Black
                    End If
                End If
                ' The previous pen is disposed before a pen in the new colour replaces it.
                Dummypen.Dispose()
                Dummypen = New Pen(DummyColor, DummyPenWidth)

                arrowsize = MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall * scale1.X
                x1 = points(0).Location.X * scale1.X - Panpt.X
                y1 = points(0).Location.Y * scale1.Y - Panpt.Y
                ' Moves to the arrow point first, then rotates, with the angle negated because of
                ' the flipped Y axis. ResetTransform clears this so the text pass starts
                ' untransformed.
                Gr.TranslateTransform(x1, -y1)
                Gr.RotateTransform(-(DimAngle + 180))
                MyDimStyle.DimArrow1.Print(Gr, Dummypen, Panpt, New Vector(arrowsize, arrowsize, arrowsize))
                Gr.ResetTransform()

        End Select

        If ActiveDoc1.dvz Then
            DummyColor = Color.Black
        Else
            Select Case MyDimStyle.TextColor.Index

                Case 0, 256
                    DummyColor = Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)

                Case Else
                    DummyColor = Color.FromArgb(MyDimStyle.TextColor.R, MyDimStyle.TextColor.G, MyDimStyle.TextColor.B)

            End Select
            If DummyColor.R = 255 And DummyColor.G = 255 And DummyColor.B = 255 Then
                DummyColor = Color.Black
            End If
        End If


        ' The text style is reset from the dimension style before printing, so the label follows
        ' style changes.
        TextObj.Selected = Selected
        TextObj.TextStyle = MyDimStyle.TextStyle

        Dummypen.Dispose()
        Dummypen = New Pen(DummyColor, DummyPenWidth)
        TextObj.Print(Gr, Dummypen, Panpt, scale1)
        Dummypen.Dispose()
    End Sub
    ''' <summary>
    ''' Refreshes derived data and, for a nonzero ID, recompiles the display list: the old list is
    ''' deleted and drawalt is recorded into the same ID with GL_COMPILE for Draw to replay. A
    ''' missing line type is first filled from the active document, together with the layer.
    ''' </summary>
    Public Overrides Sub regen()
        If MyLineType Is Nothing Then
            MyLineType = ActiveDoc1.AL(1)
            _Layer = ActiveDoc1.Cv.LM.Ek(LayerNames.Surfaces)
        End If
        DimDataUpdate()

        If ID <> 0 Then
            Gl.glDeleteLists(ID, 1)
            Gl.glNewList(ID, Gl.GL_COMPILE)
            drawalt()
            Gl.glEndList()
        End If
    End Sub
    ''' <summary>
    ''' Recomputes everything the drawing depends on: vertexler for the current TypeAlt, DimVector
    ''' and DimAngle, and the text size, angle and origin. Each edit that changes points or DimText
    ''' calls it.
    ''' </summary>
    Public Sub DimDataUpdate()


        Select Case TypeAlt
            Case LeaderTypeAlternatives.Normal, LeaderTypeAlternatives.coordvertical, LeaderTypeAlternatives.coordverticalpdms
                ReDim vertexler(2)
                vertexler(0) = points(0).Location
                vertexler(1) = points(1).Location
                vertexler(2) = points(2).Location

            ' Example with points(0) = (0,0), points(1) = (10,20) and offset 1: vertexler becomes
            ' (0,1), (0,10), (10,15), (10,20), (10,30). The elbows sit at the mid Y and at three
            ' quarters of the way up, and the tail runs 10 units beyond points(1).
            Case LeaderTypeAlternatives.DIMVERTICAL   'vertical
                ReDim vertexler(4)
                Dim extansionoffset As Double = MyDimStyle.ExtLineOffset * MyDimStyle.DimScaleOverall

                vertexler(0) = points(0).Location + New Vector(0, extansionoffset, 0)  ' bas dim noktasi
                Dim Midvec As Vector = (points(0).Location + points(1).Location) / 2  ' son dim noktasi

                Dim MidVec2 As Vector = (New Vector(points(1).Location.X, Midvec.Y, 0) + points(1).Location) / 2
                vertexler(1) = New Vector(vertexler(0).X, Midvec.Y, 0)
                vertexler(2) = New Vector(points(1).Location.X, MidVec2.Y, 0)

                vertexler(3) = points(1).Location

                vertexler(4) = vertexler(3) + New Vector(0, 10, 0)
            ' Horizontal counterpart with X and Y swapped: the elbows sit at mid X and the tail
            ' runs 10 units beyond points(1) along +X.
            Case LeaderTypeAlternatives.dimhorizontal

                TextObj.textStr = Math.Round(points(0).Location.Y, 2)
                ReDim vertexler(4)
                Dim extansionoffset As Double = MyDimStyle.ExtLineOffset * MyDimStyle.DimScaleOverall

                vertexler(0) = points(0).Location + New Vector(extansionoffset, 0, 0)
                Dim Midvec As Vector = (points(0).Location + points(1).Location) / 2
                Dim MidVec2 As Vector = (New Vector(Midvec.X, points(1).Location.Y, 0) + points(1).Location) / 2
                vertexler(1) = New Vector(Midvec.X, vertexler(0).Y, 0)
                vertexler(2) = New Vector(MidVec2.X, points(1).Location.Y, 0)

                vertexler(3) = points(1).Location

                vertexler(4) = vertexler(3) + New Vector(10, 0, 0)
        End Select

        DimVector = (points(0).Location - points(1).Location).norm
        DimAngle = GetAngle(New Vector(1, 0, 0), DimVector)

        TextObj.textStr = DimText

        ' Height comes from the text style and falls back to TextHeight when the style's FontSize
        ' is 0. It is then multiplied by the overall scale.
        Dim tsize As Double = MyDimStyle.TextStyle.FontSize
        If tsize = 0 Then tsize = MyDimStyle.TextHeight
        TextObj.FontSize = tsize * MyDimStyle.DimScaleOverall
        TextObj.TextStyle = MyDimStyle.TextStyle
        TextObj._Layer = _Layer
        TextObj._Color = New AciColor(256)

        ' Angle.Z is cleared before measuring, and BBoxupdate2 runs before BBoxupdate, so the
        ' width and height read next are those of the unrotated current string.
        TextObj.Angle.Z = 0
        TextObj.BBoxupdate2()
        TextObj.BBoxupdate()
        DimTextsize = New Drawing.SizeF(TextObj.BOundingBox.Width, TextObj.BOundingBox.Height)


        Dim YonVec1x As Vector
        ' Direction of the last segment, oriented so that X increases, which keeps the label
        ' reading left to right. When both points share X, it points from the last point to the
        ' one before.
        If points(points.Count - 1).Location.X > points(points.Count - 2).Location.X Then

            YonVec1x = (points(points.Count - 1).Location - points(points.Count - 2).Location).norm
        Else
            YonVec1x = (points(points.Count - 2).Location - points(points.Count - 1).Location).norm

        End If

        YonVec1 = YonVec1.crossProduct(YonVec1x, New Vector(0, 0, 1)).norm

        ' Centres the text on the last point along the segment and shifts it TextOffset ×
        ' DimScaleOverall across it. Width 20 with offset 1 at scale 1 puts the origin 10 units
        ' back along the segment and 1 unit along -YonVec1.
        TextObj.Origin = points(points.Count - 1).Location - YonVec1 * (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall) - YonVec1x * DimTextsize.Width / 2

        TextAngle = GetAngle(New Vector(1, 0, 0), YonVec1x)
        TextObj.Angle.Z = TextAngle
        TextObj.BBoxupdate()

    End Sub
    ''' <summary>
    ''' Returns colour index, layer and line weight, in that order.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As System.Collections.ArrayList)
        Dim PropVal As New ArrayList
        PropVal.Add(_Color.Index)
        PropVal.Add(Layer)

        PropVal.Add(_LineWeight)

        Prop = PropVal
    End Sub
    ''' <summary>
    ''' An entry equal to JokerString is skipped, so a multi-selection edit leaves values that
    ''' differ untouched. Colour is read at index 0, layer at 1 and line weight at 4.
    ''' </summary>
    Public Overrides Sub SetProperties(ByVal Prop As System.Collections.ArrayList)

        If Prop(0).ToString <> JokerString Then
            _Color.Index = Prop(0)
        End If
        If Prop(1).ToString <> JokerString Then

            Layer = Prop(1)
        End If


        If Prop(4).ToString <> JokerString Then

            _LineWeight = Prop(4)
        End If

    End Sub
    ''' <summary>
    ''' Axis-aligned XY box over points 0..nCount, with Z ignored. Sentinels of ±1e11 seed the min
    ''' and max searches.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        Dim maxp As Vector
        Dim minp As Vector
        If points IsNot Nothing Then


            minp.X = 100000000000.0#
            minp.Y = 100000000000.0#

            maxp.X = -100000000000.0#
            maxp.Y = -100000000000.0#

            For crN As Integer = 0 To nCount

                If points(crN).Location.X < minp.X Then
                    minp.X = points(crN).Location.X
                End If
                If points(crN).Location.Y < minp.Y Then
                    minp.Y = points(crN).Location.Y
                End If
            Next
            For crN As Integer = 0 To nCount
                If points(crN).Location.X > maxp.X Then
                    maxp.X = points(crN).Location.X
                End If
                If points(crN).Location.Y > maxp.Y Then
                    maxp.Y = points(crN).Location.Y
                End If
            Next
            Dim cwidth As Double
            Dim cheight As Double

            cwidth = Math.Abs(minp.X - maxp.X)
            cheight = Math.Abs(minp.Y - maxp.Y)
            ' A straight horizontal or vertical leader would have zero width or height, so any
            ' extent under 0.001 is set to 0.01 to keep the box non-empty.
            If cwidth < 0.001 Then cwidth = 0.01
            If cheight < 0.001 Then cheight = 0.01

            BOundingBox.X = minp.X
            BOundingBox.Y = minp.Y


            BOundingBox.Width = cwidth
            BOundingBox.Height = cheight
        End If

    End Sub
    ''' <summary>
    ''' Setting the text refreshes layout, bounds and display list together.
    ''' </summary>
    <ComponentModel.DisplayName("Annotation"), ComponentModel.Category("Text")> Public Property Annotation As String
        Get
            Return DimText
        End Get
        Set(ByVal value As String)
            DimText = value
            DimDataUpdate()
            BBoxupdate()
            regen()
        End Set
    End Property
End Class
