' Holds the outline geometry of one drawable text item and renders it with OpenGL or prints it
' through GDI+. Each contour is a list of points in unscaled units. Each entry in triangles names
' three of those points by contour index and point index. Every drawing path scales points by the
' fontSize argument and adds the item's position. It can also shear points by ObliqAngle.
' Contours(0) is never read; every loop starts at 1, and single-line mode reads only Contours(1).
Imports Tao.OpenGl
<Serializable()> Public Class Fonts
    ''' <summary>
    ''' The constructor always sets this to 5, whatever is passed in; the caller's type code goes to
    ''' TypeAlt.
    ''' </summary>
    Public Type As Integer
    Public TypeAlt As Integer
    Public x As Double
    Public y As Double
    Public z As Double
    Public Selected As Boolean
    ''' <summary>
    ''' BBoxupdate overwrites only X and Y of this existing Vector with the minimum corner of all
    ''' contour points, in unscaled units.
    ''' </summary>
    Public BBox1 As New Vector
    Public BBoxGen As New Vector ''text only
    Public FontSize As Single
    ''' <summary>
    ''' Extrusion depth along z. Draw3Dtext draws nothing unless this is above zero, and the
    ''' constructor leaves it at 0.
    ''' </summary>
    Public Font3DHight As Single
    Public Outline As Boolean
    Public ColorCurrent As Vector
    Public textStr As String
    ''' <summary>
    ''' Declared with one slot, index 0, which the drawing and bounding-box code skips. Real
    ''' contours must be placed at index 1 and up before any Draw call.
    ''' </summary>
    Public Contours(0) As reginfo
    ''' <summary>
    ''' When True, Draw and DrawPrint treat the points of Contours(1) as consecutive start/end pairs
    ''' of separate line segments and ignore triangles.
    ''' </summary>
    Public SingleLine As Boolean = False
    ''' <summary>
    ''' Shear angle in radians, passed to Math.Tan. Each point's x gains y*fontSize*tan, while y is
    ''' unchanged. For example, 0.2 rad gives tan ≈ 0.2027, so a point with y=2 at fontSize 10 moves
    ''' right by about 4.05.
    ''' </summary>
    Public ObliqAngle As Double

    ''' <summary>
    ''' Fill triangulation. Each index pair must be valid in Contours, or the draw methods throw.
    ''' </summary>
    Public triangles As New List(Of TriangleEski)


    Public Sub New()

    End Sub
    ''' <summary>
    ''' Stores the position, the caller's type code and the size. Font3DHight is set to 0, so the
    ''' item stays flat until a depth is assigned.
    ''' </summary>
    Public Sub New(ByVal Pt As Vector, ByVal Tp As Integer, ByVal ID As Integer, ByVal LayerName As String, ByVal Fontname1 As String, ByVal fontSize1 As Single, ByVal StringText As String, ByVal angle1 As Double)
        x = Pt.X
        y = Pt.Y
        z = Pt.Z
        Type = 5
        TypeAlt = Tp
        FontSize = fontSize1
        Font3DHight = 0

    End Sub


    ''' <summary>
    ''' Each vertex is placed at point*fontSize + (Me.x + x2, Me.y). For example, point (0.5, 0.25)
    ''' with fontSize 8, x=100, x2=16 and y=50 lands at (120, 52).
    ''' </summary>
    Public Sub Draw(ByVal x2 As Double, ByVal y2 As Double, ByVal fontSize As Double)
        Dim asx, asy As Double
        Dim pt1, pt2, pt3 As Vector
        asx = Me.x + x2
        asy = Me.y
        If SingleLine = True Then
            gl.glBegin(gl.GL_LINES)
            If ObliqAngle = 0.0 Then
                ' GL_LINES joins vertices 0-1, 2-3 and so on. With an odd count, OpenGL ignores
                ' the last vertex.
                For i = 0 To Contours(1).SegmentPtler.Count - 1
                    gl.glVertex2f(Contours(1).SegmentPtler(i).X * fontSize + asx, Contours(1).SegmentPtler(i).Y * fontSize + asy)
                Next
            Else
                Dim tang As Double = Math.Tan(ObliqAngle)
                For i = 0 To Contours(1).SegmentPtler.Count - 1
                    gl.glVertex2f(Contours(1).SegmentPtler(i).X * fontSize + asx + Contours(1).SegmentPtler(i).Y * fontSize * tang, Contours(1).SegmentPtler(i).Y * fontSize + asy)
                Next
            End If
            gl.glEnd()
            ' Returns here so the single-line shape is never also filled or outlined.
            Exit Sub
        End If
        ' A list of zero or one triangles is not filled; the contours are drawn as closed loops
        ' instead.
        If triangles.Count > 1 Then
            If ObliqAngle = 0 Then
                gl.glBegin(gl.GL_TRIANGLES)
                For i = 0 To triangles.Count - 1
                    pt1 = Contours(triangles(i).P1_Obj).SegmentPtler(triangles(i).P1)
                    pt2 = Contours(triangles(i).P2_Obj).SegmentPtler(triangles(i).P2)
                    pt3 = Contours(triangles(i).P3_Obj).SegmentPtler(triangles(i).P3)
                    gl.glVertex2f(pt1.X * fontSize + asx, pt1.Y * fontSize + asy)
                    gl.glVertex2f(pt2.X * fontSize + asx, pt2.Y * fontSize + asy)
                    gl.glVertex2f(pt3.X * fontSize + asx, pt3.Y * fontSize + asy)
                Next
                gl.glEnd()
            Else
                Dim tang As Double = Math.Tan(ObliqAngle)
                gl.glBegin(gl.GL_TRIANGLES)
                For i = 0 To triangles.Count - 1
                    pt1 = Contours(triangles(i).P1_Obj).SegmentPtler(triangles(i).P1)
                    pt2 = Contours(triangles(i).P2_Obj).SegmentPtler(triangles(i).P2)
                    pt3 = Contours(triangles(i).P3_Obj).SegmentPtler(triangles(i).P3)
                    gl.glVertex2f(pt1.X * fontSize + asx + pt1.Y * fontSize * tang, pt1.Y * fontSize + asy)
                    gl.glVertex2f(pt2.X * fontSize + asx + pt2.Y * fontSize * tang, pt2.Y * fontSize + asy)
                    gl.glVertex2f(pt3.X * fontSize + asx + pt3.Y * fontSize * tang, pt3.Y * fontSize + asy)
                Next
                gl.glEnd()
            End If
        Else
            DrawOutline(x2, y2, fontSize)
        End If
    End Sub
    ''' <summary>
    ''' Maps the same geometry into a GDI+ Graphics: scale1 scales each axis and y is negated,
    ''' because GDI+ y grows downward. Only the filled path subtracts panpt before negating. The
    ''' line path applies scale and negation alone.
    ''' </summary>
    Public Sub DrawPrint(ByVal x2 As Double, ByVal y2 As Double, ByVal fontSize As Double, ByVal scale1 As Vector, ByVal panpt As Vector, ByVal gr As Graphics, ByVal pen1 As Pen)
        Dim asx, asy As Double
        asx = Me.x + x2
        asy = Me.y
        Dim pt1, pt2, pt3 As Vector
        If SingleLine = True Then
            If ObliqAngle = 0.0 Then
                Dim x1, y1, x3, y3 As Double
                ' Step 2 reads the points as pairs (i, i+1), and the Count-2 bound keeps i+1 in
                ' range. With 5 points the pairs are (0,1) and (2,3), and point 4 is not drawn.
                For i = 0 To Contours(1).SegmentPtler.Count - 2 Step 2
                    x1 = (Contours(1).SegmentPtler(i).X * fontSize + asx) * scale1.X
                    y1 = (Contours(1).SegmentPtler(i).Y * fontSize + asy) * scale1.Y
                    x3 = (Contours(1).SegmentPtler(i + 1).X * fontSize + asx) * scale1.X
                    y3 = (Contours(1).SegmentPtler(i + 1).Y * fontSize + asy) * scale1.Y

                    gr.DrawLine(pen1, New System.Drawing.PointF(x1, -y1), New System.Drawing.PointF(x3, -y3))
                Next
            Else
                Dim tang As Double = Math.Tan(ObliqAngle)
                Dim x1, y1, x3, y3 As Double
                For i = 0 To Contours(1).SegmentPtler.Count - 2 Step 2
                    x1 = (Contours(1).SegmentPtler(i).X * fontSize + asx + Contours(1).SegmentPtler(i).Y * fontSize * tang) * scale1.X
                    y1 = (Contours(1).SegmentPtler(i).Y * fontSize + asy) * scale1.Y
                    x3 = (Contours(1).SegmentPtler(i + 1).X * fontSize + asx + Contours(1).SegmentPtler(i + 1).Y * fontSize * tang) * scale1.X
                    y3 = (Contours(1).SegmentPtler(i + 1).Y * fontSize + asy) * scale1.Y
                    gr.DrawLine(pen1, New System.Drawing.PointF(x1, -y1), New System.Drawing.PointF(x3, -y3))
                Next
            End If
            Exit Sub
        End If
        ' Unlike Draw, there is no outline fallback: with zero or one triangles and SingleLine
        ' off, nothing is printed.
        If triangles.Count > 1 Then
            If ObliqAngle = 0.0 Then
                For i = 0 To triangles.Count - 1
                    pt1 = Contours(triangles(i).P1_Obj).SegmentPtler(triangles(i).P1)
                    pt2 = Contours(triangles(i).P2_Obj).SegmentPtler(triangles(i).P2)
                    pt3 = Contours(triangles(i).P3_Obj).SegmentPtler(triangles(i).P3)
                    Dim tri(2) As System.Drawing.PointF
                    tri(0) = New System.Drawing.PointF((pt1.X * fontSize + asx) * scale1.X - panpt.X, ((pt1.Y * fontSize + asy) * scale1.Y - panpt.Y) * -1)
                    tri(1) = New System.Drawing.PointF((pt2.X * fontSize + asx) * scale1.X - panpt.X, ((pt2.Y * fontSize + asy) * scale1.Y - panpt.Y) * -1)
                    tri(2) = New System.Drawing.PointF((pt3.X * fontSize + asx) * scale1.X - panpt.X, ((pt3.Y * fontSize + asy) * scale1.Y - panpt.Y) * -1)
                    ' Each triangle is filled separately with a solid brush in the pen's colour,
                    ' so adjacent triangles form the filled shape.
                    gr.FillPolygon(New System.Drawing.SolidBrush(pen1.Color), tri)
                Next

            Else
                Dim tang As Double = Math.Tan(ObliqAngle)
                For i = 0 To triangles.Count - 1
                    pt1 = Contours(triangles(i).P1_Obj).SegmentPtler(triangles(i).P1)
                    pt2 = Contours(triangles(i).P2_Obj).SegmentPtler(triangles(i).P2)
                    pt3 = Contours(triangles(i).P3_Obj).SegmentPtler(triangles(i).P3)
                    Dim tri(2) As System.Drawing.PointF
                    tri(0) = New System.Drawing.PointF(((pt1.X * fontSize + asx + pt1.Y * fontSize * tang) * scale1.X - panpt.X), ((pt1.Y * fontSize + asy) * scale1.Y - panpt.Y) * -1)
                    tri(1) = New System.Drawing.PointF(((pt2.X * fontSize + asx + pt2.Y * fontSize * tang) * scale1.X - panpt.X), ((pt2.Y * fontSize + asy) * scale1.Y - panpt.Y) * -1)
                    tri(2) = New System.Drawing.PointF(((pt3.X * fontSize + asx + pt3.Y * fontSize * tang) * scale1.X - panpt.X), ((pt3.Y * fontSize + asy) * scale1.Y - panpt.Y) * -1)
                    gr.FillPolygon(New System.Drawing.SolidBrush(pen1.Color), tri)

                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws every contour from index 1 as a closed loop. GL_LINE_LOOP joins the last point back to
    ''' the first. x and y are scaled and offset by Me.x + x2 and Me.y, while z is the point's own Z
    ''' plus Me.z, unscaled.
    ''' </summary>
    Public Sub DrawOutline(ByVal x2 As Double, ByVal y2 As Double, ByVal fontSize As Double)
        Dim fc As Double = fontSize
        For k = 1 To Contours.Count - 1
            gl.glBegin(gl.GL_LINE_LOOP)
            For i = 0 To Contours(k).SegmentPtler.Count - 1
                gl.glVertex3f(Contours(k).SegmentPtler(i).X * fc + Me.x + x2, Contours(k).SegmentPtler(i).Y * fc + Me.y, Contours(k).SegmentPtler(i).Z + Me.z)
            Next
            gl.glEnd()
        Next

    End Sub
    ''' <summary>
    ''' Draws a solid in two passes. First comes a cap from the triangles, whose normal is set once
    ''' to (0,0,-1). glVertex2f puts the cap at z=0, offset by x2 and y2 but not by Me.x or Me.y.
    ''' Then each contour edge becomes a four-sided wall running from the base z up by Font3DHight.
    ''' </summary>
    Public Sub Draw3Dtext(ByVal x2 As Double, ByVal y2 As Double, ByVal fontSize As Double)
        Dim fc As Double = fontSize
        Dim next1 As Integer
        If Me.Font3DHight > 0 Then

            gl.glNormal3f(0, 0, -1)
            gl.glBegin(gl.GL_TRIANGLES)
            Dim pt1, pt2, pt3 As Vector
            For i = 0 To triangles.Count - 1
                pt1 = Contours(triangles(i).P1_Obj).SegmentPtler(triangles(i).P1)
                pt2 = Contours(triangles(i).P2_Obj).SegmentPtler(triangles(i).P2)
                pt3 = Contours(triangles(i).P3_Obj).SegmentPtler(triangles(i).P3)
                gl.glVertex2f(pt1.X * fontSize + x2, pt1.Y * fontSize + y2)
                gl.glVertex2f(pt2.X * fontSize + x2, pt2.Y * fontSize + y2)
                gl.glVertex2f(pt3.X * fontSize + x2, pt3.Y * fontSize + y2)
            Next
            gl.glEnd()
            next1 = 0
            For k = 1 To Contours.Count - 1
                For i = 0 To Contours(k).SegmentPtler.Count - 1
                    ' Wraps the last point back to the first so the wall closes. A 3-point contour
                    ' yields walls 0-1, 1-2 and 2-0.
                    If i < Contours(k).SegmentPtler.Count - 1 Then
                        next1 = i + 1
                    Else
                        next1 = 0
                    End If
                    ' Vertex order is top, bottom, bottom of next, top of next, so each wall is a
                    ' single quad.
                    gl.glBegin(gl.GL_POLYGON)
                    gl.glVertex3f(Contours(k).SegmentPtler(i).X * fc + Me.x + x2, Contours(k).SegmentPtler(i).Y * fc + Me.y + +y2, Contours(k).SegmentPtler(i).Z + Me.z + Me.Font3DHight)
                    gl.glVertex3f(Contours(k).SegmentPtler(i).X * fc + Me.x + x2, Contours(k).SegmentPtler(i).Y * fc + Me.y + +y2, Contours(k).SegmentPtler(i).Z + Me.z)
                    gl.glVertex3f(Contours(k).SegmentPtler(next1).X * fc + Me.x + x2, Contours(k).SegmentPtler(next1).Y * fc + Me.y + +y2, Contours(k).SegmentPtler(next1).Z + Me.z)
                    gl.glVertex3f(Contours(k).SegmentPtler(next1).X * fc + Me.x + x2, Contours(k).SegmentPtler(next1).Y * fc + Me.y + +y2, Contours(k).SegmentPtler(next1).Z + Me.z + Me.Font3DHight)
                    gl.glEnd()
                Next
            Next

            ' Runs only when the document's Opengl2 flag is False and Outline is set. It repeats
            ' the same wall quads with a polygon offset of (-1,-1). That offset applies to
            ' polygons rasterized as lines and pulls them toward the viewer, so edges are not
            ' hidden by the coplanar filled walls.
            If Class1.ActiveDoc1.Opengl2 = False And Me.Outline = True Then
                gl.glEnable(gl.GL_POLYGON_OFFSET_LINE)
                gl.glPolygonOffset(-1, -1)
                For k = 1 To Contours.Count - 1
                    For i = 0 To Contours(k).SegmentPtler.Count - 1
                        If i < Contours(k).SegmentPtler.Count - 1 Then
                            next1 = i + 1
                        Else
                            next1 = 0
                        End If
                        gl.glBegin(gl.GL_POLYGON)
                        gl.glVertex3f(Contours(k).SegmentPtler(i).X * fc + Me.x + x2, Contours(k).SegmentPtler(i).Y * fc + Me.y + +y2, Contours(k).SegmentPtler(i).Z + Me.z + Me.Font3DHight)
                        gl.glVertex3f(Contours(k).SegmentPtler(i).X * fc + Me.x + x2, Contours(k).SegmentPtler(i).Y * fc + Me.y + +y2, Contours(k).SegmentPtler(i).Z + Me.z)
                        gl.glVertex3f(Contours(k).SegmentPtler(next1).X * fc + Me.x + x2, Contours(k).SegmentPtler(next1).Y * fc + Me.y + +y2, Contours(k).SegmentPtler(next1).Z + Me.z)
                        gl.glVertex3f(Contours(k).SegmentPtler(next1).X * fc + Me.x + x2, Contours(k).SegmentPtler(next1).Y * fc + Me.y + +y2, Contours(k).SegmentPtler(next1).Z + Me.z + Me.Font3DHight)
                        gl.glEnd()
                    Next
                Next
                ' Turns the offset off again so later drawing is not shifted in depth.
                gl.glDisable(gl.GL_POLYGON_OFFSET_LINE)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Scans every point of contours 1 and up for the min and max X and Y, starting from ±1e11
    ''' sentinels. The min goes into BBox1 and the width and height into BBoxGen. Z is ignored, and
    ''' the results are in unscaled units, since fontSize is not applied. If no points exist, the
    ''' sentinels remain and BBoxGen becomes 2e11 by 2e11.
    ''' </summary>
    Sub BBoxupdate()
        Dim BBox2 As New Vector
        Dim asx, asy As Double

        BBox1.X = 100000000000.0
        BBox1.Y = 100000000000.0
        BBox2.X = -100000000000.0
        BBox2.Y = -100000000000.0
        For k = 1 To Contours.Count - 1
            For j = 0 To Contours(k).SegmentPtler.Count - 1
                If Contours(k).SegmentPtler(j).X < BBox1.X Then BBox1.X = Contours(k).SegmentPtler(j).X
                If Contours(k).SegmentPtler(j).Y < BBox1.Y Then BBox1.Y = Contours(k).SegmentPtler(j).Y
            Next
            For j = 0 To Contours(k).SegmentPtler.Count - 1
                If Contours(k).SegmentPtler(j).X > BBox2.X Then BBox2.X = Contours(k).SegmentPtler(j).X
                If Contours(k).SegmentPtler(j).Y > BBox2.Y Then BBox2.Y = Contours(k).SegmentPtler(j).Y
            Next
        Next
        asx = Math.Abs(BBox1.X - BBox2.X)
        asy = Math.Abs(BBox1.Y - BBox2.Y)
        ' Keeps extents from being zero: a flat horizontal stroke with height 0 gets a height of
        ' 0.01, while any extent of 0.001 or more is kept unchanged.
        If asx < 0.001 Then asx = 0.01
        If asy < 0.001 Then asy = 0.01
        BBoxGen.X = asx
        BBoxGen.Y = asy

    End Sub

End Class
