' Places a raster image in a drawing and draws it with OpenGL. The picture has four corner offsets
' in Points around _origin, turned by _Rotation in degrees. Most images are drawn as one textured
' polygon. Names ending in s.c1259 are drawn from a display list of tiles, read through
' OpenEcwFile for the part inside the viewport. Editing comes in pairs: Move, Rotate and MoveGrip
' only draw a temporary copy or outline, MoveEnd only shifts _origin, and RotateEnd, ScaleEnd and
' MirrorEnd change _origin, _Rotation or Points, then call BBoxupdate and regen. Map images fetch
' one tile over HTTP, upload it with LoadTexture and replace the image entry kept under
' _ImageName. Print paints the same quad through GDI+, and the last functions convert between Web
' Mercator pixels and latitude/longitude.
Imports Tao.OpenGl
Imports System.IO
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Graphics
Imports System.Windows.Forms
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.ComponentModel


Public Class Images
Inherits Entity
    ''' <summary>
    ''' Key used to look up the image entry. When the last four characters, lower-cased, equal
    ''' s.c1259, the image takes the tiled display-list path in drawalt, regen, BBoxupdate and
    ''' GetRealBoundingBox.
    ''' </summary>
    Public _ImageName As String
    ''' <summary>
    ''' Corner offsets from _origin, before rotation. drawalt translates and rotates before emitting
    ''' them, and several methods index 0 to 3 directly, so at least four entries are expected.
    ''' </summary>
    Public Points() As Vector
    ''' <summary>
    ''' Texture coordinates, one per corner and parallel to Points. drawalt multiplies them by the
    ''' two image scales, so this array must be at least as long as Points.
    ''' </summary>
    Public TextCoordinate() As Vector
    ''' <summary>
    ''' Texture repeat factors. Print treats zero as unset and stores 1.
    ''' </summary>
    Public _ImageScaleX As Double
    Public _ImageScaley As Double
    ''' <summary>
    ''' Rotation about Z in degrees, which is what glRotated takes. Rotate, GetRealBoundingBox and
    ''' MoveGrip convert it with PI/180 where radians are needed.
    ''' </summary>
    Public _Rotation As Double
    Public _origin As Vector
    Public _border As Boolean
    ''' <summary>
    ''' Width over height of the rotated bounding box, rewritten on every BBoxupdate. A 200 by 100
    ''' box gives 2, which grip 3 then keeps when FixSize is set.
    ''' </summary>
    Public Ratio As Double
    Public Material As String
    Public OzelRenk As Integer
    Public FixSize As Boolean
    ''' <summary>
    ''' Both arrays start with one slot at index 0, and addTriangles and addContour append after it.
    ''' ScaleEnd and Clone therefore walk contours from index 1.
    ''' </summary>
    Public Triangles(0) As TriangleEski
    Public Contours(0) As ContourStruc
    Public ext_ref_obj_list As Generic.List(Of Entity)
    Public ext_ref_LayerCollection As Generic.Dictionary(Of String, Layers)
    Public ext_ref_LineTypesCollection As Collection
    Public ext_ref_TextStyles As Generic.Dictionary(Of String, TextStylesInfo)
    Public ext_ref_AttributeCollection As Collection
    Public ext_ref_BlokCollection As Collection
    Public ext_ref_DimentionStyles As Generic.Dictionary(Of String, DimensionStyle)
    ''' <summary>
    ''' Native handle filled by OpenEcwFile. Nothing (zero) means the file has not been opened yet;
    ''' regen opens it only in that case and copies the handle onto the image entry.
    ''' </summary>
    Dim aux As IntPtr = Nothing
    ''' <summary>
    ''' Filled by OpenEcwFile. regen reads its pixel sizes and cell increments, and BBoxupdate reads
    ''' its origin.
    ''' </summary>
    Public info As New NCSFileViewFileInfo

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Keeps the corner and texture-coordinate arrays as passed and starts both texture scales at
    ''' 1, with _Rotation left at 0. InitEntity runs last, after every field is set.
    ''' </summary>
    Public Sub New(ByVal ID1 As Long, _
                    ByVal origin1 As Vector, _
                    ByVal points() As Vector, _
                    ByVal textureCoord() As Vector, _
                    ByVal LayerName As Layers, _
                    ByVal factor1 As Double, _
                    ByVal ImageName1 As String, _
                    ByVal colors As AciColor, _
                    ByVal CizgiTip As CizgiTipi, _
                    Optional ByVal lineweight1 As LineWeight = LineWeight.ByLayer)

        Me.Points = points
        Type = EntityType.Image
        ID = ID1
        _Layer = LayerName
        Ratio = factor1
        _Color = colors
        MyLineType = CizgiTip
        _LineTypeScale = 1.0
        _LineWeight = lineweight1
        TextCoordinate = textureCoord
        _ImageName = ImageName1
        _origin = origin1
        _ImageScaleX = 1
        _ImageScaley = 1
        InitEntity(Me)
    End Sub
    Public Overrides Sub Draw()
        drawalt()
    End Sub
    ''' <summary>
    ''' Previews a move by dx, dy, dz without keeping it. In ColorDrawing mode the shape is drawn
    ''' here directly at _origin plus the offset and _origin is never touched. A locked layer gets
    ''' mode 2 (GL_LINE_LOOP) instead of a filled polygon.
    ''' </summary>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        If ColorDrawing Then
            Gl.glPolygonMode(Gl.GL_FRONT_AND_BACK, Gl.GL_FILL)
            Gl.glPushMatrix()
            Gl.glTranslated(_origin.X + dx, _origin.Y + dy, _origin.Z + dz)
            Gl.glRotated(_Rotation, 0, 0, 1)
            If _Layer.IsLocked Then
                Gl.glBegin(2)
            Else
                Gl.glBegin(Gl.GL_POLYGON)
            End If
            For i As Integer = 0 To Points.Count - 1
                Gl.glVertex3f(Points(i).X, Points(i).Y, 0)
            Next
            Gl.glEnd()
            Gl.glPopMatrix()
            Exit Sub
        End If
        ' Copied into a new Vector before _origin is edited in place, so the Finally block
        ' restores the exact old position even if Draw throws.
        Dim pntbasnew As Vector = New Vector(_origin.X, _origin.Y, _origin.Z)
        _origin.X = _origin.X + dx
        _origin.Y = _origin.Y + dy
        _origin.Z = _origin.Z + dz
        Gl.glColor4f(1, 1, 1, 0.5)
        Try
            Draw()
        Finally
            _origin = pntbasnew
        End Try
    End Sub

    Public Overrides Function GetList() As String
        Return vbNullString
    End Function
    ''' <summary>
    ''' Commits a move by shifting only _origin. Points are offsets from it, so the whole image
    ''' follows.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        _origin.X += dx
        _origin.Y += dy
        _origin.Z += dz
    End Sub

    ''' <summary>
    ''' Previews a grip drag without changing Points or _origin; the drag is rawcoord minus Pt. Grip
    ''' 0 previews a whole move, grips 1 to 4 reshape a copy of the four corners, and grips 5 to 8
    ''' push one edge. The result is drawn as an outline at _origin, turned by _Rotation.
    ''' </summary>
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
        Dim dx As Double = rawcoord.X - Pt.X
        Dim dy As Double = rawcoord.Y - Pt.Y
        Dim dz As Double = rawcoord.Z - Pt.Z

        Select Case GripNo
            Case 0
                Move(dx, dy, dz)
            Case 1, 2, 3, 4
                Dim ratio1 As Double = Ratio
                Dim pts1(3) As Vector
                For i As Integer = 0 To 3
                    pts1(i) = Points(i)
                Next
                ' Turns the world drag by minus _Rotation so the cases below work in the image's
                ' own unrotated axes.
                Dim dpt = RotateVectorAxis(New Vector(dx, dy, 0), New Vector(0, 0, 1), -_Rotation * Math.PI / 180)
                Select Case GripNo
                  ' Grip 1 shifts all four corners by the local drag. Grip 2 moves corners 1 and 2
                  ' in local X only, and grip 4 moves corners 2 and 3 in local Y only.
                  Case 1 : pts1(0) += New Vector(dpt.X, dpt.Y, 0) : pts1(1) += New Vector(dpt.X, dpt.Y, 0) : pts1(2) += New Vector(dpt.X, dpt.Y, 0) : pts1(3) += New Vector(dpt.X, dpt.Y, 0)
                  Case 2 : pts1(1) += New Vector(dpt.X, 0, 0) : pts1(2) += New Vector(dpt.X, 0, 0)
                  Case 3
                        ' With FixSize the corner follows the cursor's X offset from corner 0, and
                        ' the height is forced to width over Ratio. An X offset of 10 with Ratio 2
                        ' gives height 5; pt1.Y only seeds height before being overwritten.
                        If FixSize Then
                            Dim pt1 = rawcoord - _origin - Points(0)
                            Dim height = pt1.Y
                            height = pt1.X / ratio1
                            pts1(1) = pts1(0) + New Vector(pt1.X, 0, 0)
                            pts1(2) = pts1(0) + New Vector(pt1.X, height, 0)
                            pts1(3) = pts1(0) + New Vector(0, height, 0)
                        Else
                            ' Without FixSize, corner 2 takes the whole drag while corners 1 and 3
                            ' take only its X and Y parts, so the shape stays rectangular in local
                            ' axes.
                            pts1(1) += New Vector(dpt.X, 0, 0)
                            pts1(2) += New Vector(dpt.X, dpt.Y, 0)
                            pts1(3) += New Vector(0, dpt.Y, 0)
                        End If
                  Case 4 : pts1(2) += New Vector(0, dpt.Y, 0) : pts1(3) += New Vector(0, dpt.Y, 0)
                End Select

                Gl.glPushMatrix()
                Gl.glTranslated(_origin.X, _origin.Y, _origin.Z)
                Gl.glRotated(_Rotation, 0, 0, 1)
                ' Mode 2 is GL_LINE_LOOP, which closes the outline from the last corner back to
                ' corner 0.
                Gl.glBegin(2)
                Dim ekx As New Vector(1, 0, 0)
                For i As Integer = 0 To pts1.Count - 1
                    Dim v2 = pts1(i)
                    Gl.glVertex3f(v2.X, v2.Y, 0)
                Next
                Gl.glEnd()
                Gl.glPopMatrix()

            Case 5, 6, 7, 8
                Dim pts1(3) As Vector
                For i As Integer = 0 To 3
                    pts1(i) = Points(i)
                Next
                Dim ekx As Vector
                Dim ratioAmount As Double

                ' Zero-based edge ends after the minus 1 below: grip 5 gives corners 0 and 1, grip
                ' 6 gives 1 and 2, grip 7 gives 2 and 3, and grip 8 wraps to 3 and 0.
                Dim sindx1 As Integer = GripNo - 4
                Dim sindx2 As Integer = GripNo - 3 : If GripNo = 8 Then sindx2 = 1

                Dim dpt = RotateVectorAxis(New Vector(dx, dy, 0), New Vector(0, 0, 1), -_Rotation * Math.PI / 180)

                ' ekx times ratioAmount keeps one axis of the drag with its own sign: grips 5 and
                ' 7 yield (0, dpt.Y) and grips 6 and 8 yield (dpt.X, 0). Grip 6 dragged 3 units in
                ' local X moves corners 1 and 2 by (3,0,0).
                Select Case GripNo
                    Case 5 : ekx = New Vector(0, -1, 0) : ratioAmount = -dpt.Y
                    Case 6 : ekx = New Vector(1, 0, 0) : ratioAmount = dpt.X
                    Case 7 : ekx = New Vector(0, 1, 0) : ratioAmount = dpt.Y
                    Case 8 : ekx = New Vector(-1, 0, 0) : ratioAmount = -dpt.X
             End Select

                pts1(sindx1 - 1) += ekx * ratioAmount
                pts1(sindx2 - 1) += ekx * ratioAmount

                Gl.glPushMatrix()
                Gl.glTranslated(_origin.X, _origin.Y, _origin.Z)
                Gl.glRotated(_Rotation, 0, 0, 1)

                Gl.glBegin(2)
                Dim ekx1 As New Vector(1, 0, 0)
                For i As Integer = 0 To pts1.Count - 1
                    Dim v2 = pts1(i)
                    Gl.glVertex3f(v2.X, v2.Y, 0)
                Next
                Gl.glEnd()
                Gl.glPopMatrix()
        End Select
    End Sub

    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
    End Sub

    ''' <summary>
    ''' Previews a rotation by Aci radians about axis EksenPt2 through p1. _Rotation gains Aci in
    ''' degrees, _origin swings around p1 and the image is drawn. Both fields are restored in
    ''' Finally, so nothing is kept even if Draw throws.
    ''' </summary>
    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        Dim olds As Double = _Rotation
        Dim origin As Vector = _origin
        _Rotation += Aci * 180 / Math.PI
        Dim tp As Vector = _origin - p1
        tp = RotateVectorAxis(tp, EksenPt2, Aci)
        _origin = tp + p1
        Try
            Draw()
        Finally
            _Rotation = olds
            _origin = origin
        End Try
    End Sub
    ''' <summary>
    ''' Makes the same change as Rotate but keeps it. Points are untouched because the turn lives in
    ''' _Rotation and _origin; the box and tile list are then rebuilt.
    ''' </summary>
    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        _Rotation += Aci * 180 / Math.PI
        Dim tp As Vector = _origin - p1
        tp = RotateVectorAxis(tp, EksenPt2, Aci)
        _origin = tp + p1
        Draw()
        BBoxupdate()
        regen()
    End Sub

    ''' <summary>
    ''' Scales about p1 per axis. The formula (p1 plus distance times the unit direction, each axis
    ''' times sFactor) equals p1 plus (p minus p1) scaled per axis. With p1 at 0, p at (2,4,0) and
    ''' sFactor (3,3,1), p lands at (6,12,0). Corners and contour points are moved to world by
    ''' adding _origin, scaled, then made relative to the scaled origin.
    ''' </summary>
    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)
        For i As Integer = 0 To Points.Count - 1
            Dim p As Vector = Points(i) + _origin
            Dim vek As Vector = (p - p1).norm()
            Dim x As Vector = p1 + ((p - p1).norm2()) * New Vector(vek.X * sFactor.X, vek.Y * sFactor.Y, vek.Z * sFactor.Z)
            Points(i) = New Vector(x.X, x.Y, x.Z)
        Next
        ' Starts at 1 because contour slot 0 is the initial slot left by the array's declaration.
        For j As Integer = 1 To Contours.Count - 1
            For i As Integer = 0 To Contours(j).Points.Count - 1
                Dim p As Vector = Contours(j).Points(i).Location + _origin
                Dim vek As Vector = (p - p1).norm()
                Dim x As Vector = p1 + ((p - p1).norm2()) * New Vector(vek.X * sFactor.X, vek.Y * sFactor.Y, vek.Z * sFactor.Z)
                Contours(j).Points(i).Location = New Vector(x.X, x.Y, x.Z)
            Next
        Next
        'origin
        Dim p0 As Vector = _origin
        Dim vek0 As Vector = (p0 - p1).norm()
        Dim x0 As Vector = p1 + ((p0 - p1).norm2()) * New Vector(vek0.X * sFactor.X, vek0.Y * sFactor.Y, vek0.Z * sFactor.Z)
        _origin = New Vector(x0.X, x0.Y, x0.Z)

        ' Must run after the new _origin is computed, so stored offsets are relative to the scaled
        ' origin rather than the old one.
        For i As Integer = 0 To Points.Count - 1
            Points(i) -= _origin
        Next
        For j As Integer = 1 To Contours.Count - 1
            For i As Integer = 0 To Contours(j).Points.Count - 1
                Contours(j).Points(i).Location -= _origin
            Next
        Next
        BBoxupdate()
        regen()
    End Sub
    ''' <summary>
    ''' Builds the axis-aligned box around the corners from GetRealBoundingBox. Min and max start at
    ''' plus and minus 1E11 so any real corner replaces them.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        Dim p1min As New Vector
        p1min.X = 10 ^ 11
        p1min.Y = 10 ^ 11
        Dim p1max As New Vector
        p1max.X = -10 ^ 11
        p1max.Y = -10 ^ 11
        Dim corners(3) As Vector
        GetRealBoundingBox(corners(0), corners(1), corners(2), corners(3))
        For i As Integer = 0 To 3
            If corners(i).X < p1min.X Then p1min.X = corners(i).X
            If corners(i).Y < p1min.Y Then p1min.Y = corners(i).Y
            If corners(i).X > p1max.X Then p1max.X = corners(i).X
            If corners(i).Y > p1max.Y Then p1max.Y = corners(i).Y
        Next
        Dim boy1 As Double = Math.Abs(p1min.X - p1max.X)
        Dim boy2 As Double = Math.Abs(p1min.Y - p1max.Y)
        ' Sizes under 0.001 become 0.01, keeping the box non-empty and the Ratio division off
        ' zero. A 100 by 0 image gets height 0.01 and Ratio 10000.
        If boy1 < 10 ^ -3 Then boy1 = 0.01
        If boy2 < 10 ^ -3 Then boy2 = 0.01
        BOundingBox.X = p1min.X
        BOundingBox.Y = p1min.Y
        BOundingBox.Width = boy1
        BOundingBox.Height = boy2
        Ratio = boy1 / boy2

        ' For s.c1259 names only the position changes. X and Y come from the file origin in info
        ' minus the viewport BasePoint, and Y is lowered by the height so the box extends down
        ' from that origin. Width and height still come from Points.
        If Right(ImageName, 4).ToLower = s.c1259 Then
            BOundingBox.X = New Vector(info.fOriginX, info.fOriginY, 0).X _
                          - ActiveDoc1.ActiveLayOut.ActiveViewport.BasePoint.X

            BOundingBox.Y = New Vector(info.fOriginX, info.fOriginY, 0).Y _
                          - ActiveDoc1.ActiveLayOut.ActiveViewport.BasePoint.Y _
                          - boy2

        End If

    End Sub
    ''' <summary>
    ''' Appends a contour by growing Contours by one and copying each location. An empty Points1
    ''' sends the last-element assignment below to index minus 1, which is out of range.
    ''' </summary>
    Public Sub addContour(ByVal Points1() As Vector)
        Dim number As Integer = Contours.Count
        ReDim Preserve Contours(number)
        ReDim Contours(number).Points(0 To Points1.Count - 1)
        Contours(number).Points(Points1.Count - 1).Location = New Vector()
        For i As Integer = 0 To Points1.Count - 1
            Contours(number).Points(i).Location = Points1(i)
        Next
    End Sub
    ''' <summary>
    ''' Appends at index Count, so the initial slot 0 is never overwritten.
    ''' </summary>
    Public Sub addTriangles(ByVal Triangle1 As TriangleEski)
        Dim number As Integer = Triangles.Count
        ReDim Preserve Triangles(number)
        Triangles(number) = Triangle1
    End Sub
    ''' <summary>
    ''' Returns a copy through Obj. MemberwiseClone copies every field shallowly, then Points and
    ''' contours from index 1 get new arrays and new Vectors, so geometry edits on the copy don't
    ''' reach the original. The TextCoordinate and Triangles arrays and the ext_ref collections stay
    ''' shared references.
    ''' </summary>
    Public Overrides Sub Clone(ByRef Obj As Entity)
        Dim NewImage As New Images
        NewImage = Me.MemberwiseClone
        ReDim NewImage.Points(0 To Points.Count - 1)
        For i As Integer = 0 To Points.Count - 1
            NewImage.Points(i) = New Vector(Points(i).X, Points(i).Y, Points(i).Z)
        Next
        ' Not Preserve, so slot 0 of the copy keeps its default value.
        ReDim NewImage.Contours(0 To Contours.Count - 1)
        For i As Integer = 1 To Contours.Count - 1
            ReDim NewImage.Contours(i).Points(0 To Contours(i).Points.Count - 1)
            ReDim NewImage.Contours(i).TextCoordinate(0 To Contours(i).Points.Count - 1)
            For j As Integer = 0 To Contours(i).Points.Count - 1
                NewImage.Contours(i).Points(j).Location = New Vector(Contours(i).Points(j).Location.X, Contours(i).Points(j).Location.Y, Contours(i).Points(j).Location.Z)
                ' Each copied texture coordinate is filled from the point location, not from the
                ' source contour's TextCoordinate.
                NewImage.Contours(i).TextCoordinate(j) = New Vector(Contours(i).Points(j).Location.X, Contours(i).Points(j).Location.Y, Contours(i).Points(j).Location.Z)
            Next
        Next
        Obj = NewImage
    End Sub
    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)
    End Sub
    Public Overrides Sub LineWeightUpdate()
    End Sub
    ''' <summary>
    ''' Previews a mirror across the line through p1 and p2, drawing each corner's reflection as a
    ''' closed loop. t places the corner's projection on the line, pc is that foot, and pc plus the
    ''' unit vector toward pc times the distance is the reflection. With p1 (0,0,0), p2 (1,0,0) and
    ''' a corner at (2,3,0): t is 2, pc is (2,0,0) and the image is (2,-3,0). p1 and p2 must differ,
    ''' or the divisor is zero.
    ''' </summary>
    Public Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim t As Double
        Gl.glDisable(Gl.GL_LINE_STIPPLE)
        Gl.glBegin(Gl.GL_LINE_LOOP)
        Dim p3 As Vector
        For i As Integer = 0 To Points.Count - 1
            p3 = Points(i) + _origin
            t = ((p3.X - p1.X) * (p2.X - p1.X) + (p3.Y - p1.Y) * (p2.Y - p1.Y) + (p3.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
            Dim pc As New Vector(p1.X + t * (p2.X - p1.X), p1.Y + t * (p2.Y - p1.Y), p1.Z + t * (p2.Z - p1.Z))
            Dim aynaboy As Double = (p3 - pc).norm2()
            Dim aynanorm As Vector = (pc - p3).norm()
            Dim aynanokta As Vector = pc + aynanorm * aynaboy
            Gl.glVertex3f(aynanokta.X, aynanokta.Y, 0)
        Next
        Gl.glEnd()
    End Sub

    ''' <summary>
    ''' Commits a mirror. _origin is reflected exactly as in Mirror, and a second point one unit
    ''' above _origin in world Y is reflected too. The direction between the two reflected points
    ''' gives the new up axis.
    ''' </summary>
    Public Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim t As Double

        Dim p3 As Vector = _origin
        Dim p4 As Vector = _origin + New Vector(0, 1, 0)

        t = ((p3.X - p1.X) * (p2.X - p1.X) + (p3.Y - p1.Y) * (p2.Y - p1.Y) + (p3.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        Dim pc As New Vector(p1.X + t * (p2.X - p1.X), p1.Y + t * (p2.Y - p1.Y), p1.Z + t * (p2.Z - p1.Z))
        Dim aynaboy As Double = (p3 - pc).norm2()
        Dim aynanorm As Vector = (pc - p3).norm()
        _origin = pc + aynanorm * aynaboy

        t = ((p4.X - p1.X) * (p2.X - p1.X) + (p4.Y - p1.Y) * (p2.Y - p1.Y) + (p4.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        pc = New Vector(p1.X + t * (p2.X - p1.X), p1.Y + t * (p2.Y - p1.Y), p1.Z + t * (p2.Z - p1.Z))
        aynaboy = (p4 - pc).norm2()
        aynanorm = (pc - p4).norm()
        Dim pb As Vector = pc + aynanorm * aynaboy
        p1 = New Vector(1, 0, 0)
        p2 = (pb - _origin).norm()
        ' GetAngle against +X gives that up direction's angle. _Rotation becomes the angle minus
        ' 90 minus the old rotation, with the values handled as degrees.
        Dim aci As Double = GetAngle(p1, p2)
        _Rotation = (aci - 90) - _Rotation
        ' Swapping corners 0 with 1 and 2 with 3 flips the local rectangle so the picture reads
        ' mirrored. This needs Points to hold at least four entries.
        Dim tmppoints(3) As Vector
        tmppoints(0) = Points(1)
        tmppoints(1) = Points(0)
        tmppoints(2) = Points(3)
        tmppoints(3) = Points(2)
        Points = tmppoints
        BBoxupdate()
        regen()
    End Sub
    ''' <summary>
    ''' Prints through GDI+. The Graphics is moved to the scaled, panned origin and turned by minus
    ''' _Rotation, because GDI+ Y points down while model Y points up. The corners, with Y negated,
    ''' form a path, and the path's bounding rectangle is filled with a tiled TextureBrush sized to
    ''' it.
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        ' A zero scale counts as unset and is stored back as 1.
        If _ImageScaleX = Nothing Then _ImageScaleX = 1
        If _ImageScaley = Nothing Then _ImageScaley = 1
        Dim tmpImg As InstalledImageStructure
        With ActiveDoc1.s
            tmpImg = CType(.GetImagesFromStruct(_ImageName), InstalledImageStructure)
        End With

        ' The stored bitmap is flipped in place here and flipped back after filling, so the shared
        ' copy ends as it began.
        tmpImg.image.RotateFlip(RotateFlipType.RotateNoneFlipY)
        Dim locx As Single = _origin.X * scale1.X - Panpt.X
        Dim locy As Single = _origin.Y * scale1.Y - Panpt.Y
        Gr.ResetTransform()
        Gr.TranslateTransform(locx, -locy)
        Gr.ScaleTransform(1, 1)

        Gr.RotateTransform(-_Rotation)
        Dim rotationAngle As Double = _Rotation
        Dim r2 As New PointF(Points(0).X * scale1.X, -Points(0).Y * scale1.Y)
        Dim r3 As New PointF(Points(1).X * scale1.X, -Points(1).Y * scale1.Y)
        Dim r4 As New PointF(Points(2).X * scale1.X, -Points(2).Y * scale1.Y)
        Dim r5 As New PointF(Points(3).X * scale1.X, -Points(3).Y * scale1.Y)
        Dim pth1 As New Drawing2D.GraphicsPath
        pth1.AddLine(r2, r3)
        pth1.AddLine(r3, r4)
        pth1.AddLine(r4, r5)
        pth1.CloseFigure()
        Dim rectF As RectangleF = pth1.GetBounds()

        Dim Brush As TextureBrush = New TextureBrush(tmpImg.image, Drawing2D.WrapMode.Tile)
        ' Brush scale is rectangle size over bitmap size, divided by the image scale. A 200-unit
        ' rectangle over a 100-pixel bitmap gives 2 at ImageScaleX 1, so one copy is stretched
        ' across. At ImageScaleX 2 it gives 1 and the bitmap tiles twice.
        Dim resizx As Single = rectF.Width / tmpImg.image.Width
        Dim resizy As Single = rectF.Height / tmpImg.image.Height

        Dim Scx1 As Single = resizx / _ImageScaleX
        Dim Scy1 As Single = resizy / _ImageScaley

        Brush.ScaleTransform(Scx1, Scy1)

        ' The offset is half the rectangle times the image scale over the brush scale. With 200
        ' units, scale 1 and Scx1 2 it is 50.
        Brush.TranslateTransform(rectF.Width * _ImageScaleX / Scx1 / 2, -rectF.Height * _ImageScaley / Scy1 / 2)
        Brush.RotateTransform(0)
        Gr.FillRectangle(Brush, rectF)

        Brush.Dispose()
        pth1.Dispose()
        tmpImg.image.RotateFlip(RotateFlipType.RotateNoneFlipY)

    End Sub
    ''' <summary>
    ''' Draws the image at _origin turned by _Rotation: names ending in s.c1259 call the tile list
    ''' that regen compiles under ID; other images are one polygon over Points, textured as blocks
    ''' draw their images, and untextured in ColorDrawing, as Move draws it.
    ''' </summary>
    Public Overrides Sub drawalt()
        Gl.glPushMatrix()
        Gl.glTranslated(_origin.X, _origin.Y, 0)
        Gl.glRotated(_Rotation, 0, 0, 1)
        ' Plays list ID compiled by regen; until regen has built it, the call draws nothing.
        If Right(ImageName, 4).ToLower = s.c1259 AndAlso ColorDrawing = False Then
            Gl.glCallList(ID)
        Else
            ' Texturing needs ColorDrawing off, a name, and an entry found by ImageExists.
            ' Otherwise the same polygon is drawn in the current colour.
            Dim textured As Boolean = ColorDrawing = False AndAlso _ImageName IsNot Nothing AndAlso ActiveDoc1.s.ImageExists(_ImageName)
            If textured Then
                Dim tmpImg As InstalledImageStructure = CType(ActiveDoc1.s.GetImagesFromStruct(_ImageName), InstalledImageStructure)
                If tmpImg.MapImage = True Then Gl.glColor4f(1.0, 1.0, 1.0, mapcoloralpha)
                Gl.glEnable(Gl.GL_ALPHA_TEST)
                Gl.glEnable(Gl.GL_TEXTURE_2D)
                Gl.glBindTexture(Gl.GL_TEXTURE_2D, tmpImg.ID)
            End If
            Gl.glBegin(Gl.GL_POLYGON)
            For i As Integer = 0 To Points.Count - 1
                ' Multiplying by the image scale maps the corners onto 0 to 2 when the scale is 2,
                ' instead of 0 to 1.
                Gl.glTexCoord2f(TextCoordinate(i).X * _ImageScaleX, TextCoordinate(i).Y * _ImageScaley)
                Gl.glVertex3f(Points(i).X, Points(i).Y, 0)
            Next
            Gl.glEnd()
            If textured Then
                Gl.glDisable(Gl.GL_TEXTURE_2D)
                Gl.glDisable(Gl.GL_ALPHA_TEST)
            End If
        End If
        Gl.glPopMatrix()
    End Sub
    ''' <summary>
    ''' Fills a five-slot list: colour index, layer, then three AtaNull entries. SetProperties reads
    ''' back only the first two.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As ArrayList)
        Dim tmp As New ArrayList
        tmp.Add(_Color.Index)
        tmp.Add(Layer)
        tmp.Add(AtaNull)
        tmp.Add(AtaNull)
        tmp.Add(AtaNull)
        Prop = tmp
    End Sub
    Public Overrides Sub SetProperties(ByVal Prop As ArrayList)
        ' An AtaNull slot means the value is left unchanged.
        If Not Prop(0).ToString = AtaNull Then _Color.Index = CType(Prop(0), Short)
        If Not Prop(1).ToString = AtaNull Then Layer = CType(Prop(1), String)
    End Sub
    ''' <summary>
    ''' Returns the four corners in world X and Y. Each offset is turned about Z by _Rotation and
    ''' shifted by _origin; Z is not added. For s.c1259 names the raw local offsets come back, and
    ''' BBoxupdate then takes that box's position from info.
    ''' </summary>
    Public Sub GetRealBoundingBox(ByRef Pt1 As Vector, ByRef Pt2 As Vector, ByRef Pt3 As Vector, ByRef Pt4 As Vector)
        Dim raw1 As Vector = Points(0)
        Dim raw2 As Vector = Points(1)
        Dim raw3 As Vector = Points(2)
        Dim raw4 As Vector = Points(3)

        If Right(ImageName, 4).ToLower = s.c1259 Then
            Pt1 = raw1
            Pt2 = raw2
            Pt3 = raw3
            Pt4 = raw4
            Exit Sub
        End If

        Dim origin As New Vector(0, 0, 0)
        Dim ekz As New Vector(0, 0, 1)
        Dim aci As Double = _Rotation * Math.PI / 180
        Pt1 = RotateVectorAxis(raw1, ekz, aci)
        Pt2 = RotateVectorAxis(raw2, ekz, aci)
        Pt3 = RotateVectorAxis(raw3, ekz, aci)
        Pt4 = RotateVectorAxis(raw4, ekz, aci)

        Pt1.X += _origin.X
        Pt1.Y += _origin.Y
        Pt2.X += _origin.X
        Pt2.Y += _origin.Y
        Pt3.X += _origin.X
        Pt3.Y += _origin.Y
        Pt4.X += _origin.X
        Pt4.Y += _origin.Y

    End Sub
    ''' <summary>
    ''' Triangulates the polygon in Points by ear clipping, passed as one region numbered 1; fewer
    ''' than three points does nothing. Contours and Triangles are reset to one slot first. A
    ''' non-Nothing result replaces Triangles entirely, with a real triangle at index 0.
    ''' </summary>
    Public Sub RegenTriangulate()
        If Points.Count < 3 Then Exit Sub
        ReDim Contours(0)
        ReDim Triangles(0)
        ReDim Contours(0).Points(Points.Count - 1)
        Dim EarClipping As New Collection
        Dim reg As New reginfo
        reg.SegmentPtler = Points
        reg.RegionNo = 1
        EarClipping.Add(reg)
        Dim E As List(Of TriangleEski) = TriangulateEarClipping.Triangulate(EarClipping)
        If Not E Is Nothing Then
            Triangles = E.ToArray
        End If
    End Sub
    ''' <summary>
    ''' For s.c1259 names with ColorDrawing off, rebuilds display list ID from the file tiles that
    ''' fall inside the active viewport. Every other case only calls drawalt.
    ''' </summary>
    Public Overrides Sub regen()
        If Right(ImageName, 4).ToLower = s.c1259 AndAlso ColorDrawing = False And _ImageName IsNot Nothing Then

            BBoxupdate()
            Dim tmpImg As InstalledImageStructure
            With ActiveDoc1.s
                tmpImg = CType(.GetImagesFromStruct(_ImageName), InstalledImageStructure)
            End With
            Dim ImagePath As String = tmpImg.imageName

            ' The file is opened once per entity, on the first regen, since aux stays zero until
            ' then. The handle and info go onto tmpImg, which is removed and re-added under
            ' _ImageName. The box is recomputed because BBoxupdate needs info's origin.
            If aux = Nothing Then

                OpenEcwFile(ImagePath, 0, 0, 0, 0, 0, 0, aux, info)

                tmpImg.Ecw_aux = aux
                tmpImg.Ecw_info = info

                ActiveDoc1.s.RemoveImageFromStr(_ImageName)
                ActiveDoc1.s.AddImageToStruct(tmpImg, _ImageName)

                BBoxupdate()

            End If

            Dim centerX = ActiveDoc1.ActiveLayOut.ActiveViewport.Center.X
            ' A zero-width viewport box is set up first with SetViewportface so the tile culling
            ' below has real bounds.
            If ActiveDoc1.ActiveLayOut.ActiveViewport.ViewportBox.Width = 0 Then
                ActiveDoc1.SetViewportface(ActiveDoc1.ActiveLayOut.ActiveViewport)
            End If
            ' Shared field, so this block size applies to every image instance.
            imageBlockSize = ecw_imageBlockSize
            Dim viewportbox As RectangleF = ActiveDoc1.ActiveLayOut.ActiveViewport.ViewportBox

            ' Perspective views widen the box by 100 units on each side so tiles near the edge are
            ' still compiled.
            If ActiveDoc1.ActiveLayOut.ActiveViewport.Viewportface = ViewPortName.Perspective Then
                viewportbox.X -= 100.0F
                viewportbox.Y -= 100.0F
                viewportbox.Width += 2 * 100.0F
                viewportbox.Height += 2 * 100.0F
            End If

            ' nSizeX times the cell size is the image width in world units, so detail is four
            ' times image width over view width. The tiles below then come out near a quarter of
            ' the view wide. Example: 10000 pixels at 0.5 gives 5000 units; a 1000-unit view gives
            ' detail 20 and 250-unit tiles, about four across the screen.
            Dim detail As Integer = 4 * CLng(info.nSizeX) * Math.Abs(info.fCellIncrementX) / viewportbox.Width
            If detail < 1 Then detail = 1

            Dim x As Single = BOundingBox.X
            Dim y As Single = BOundingBox.Y
            Dim boy As Single = BOundingBox.Width
            Dim en As Single = BOundingBox.Height

            Dim incx As Double = Math.Abs(info.fCellIncrementX)
            Dim incy As Double = Math.Abs(info.fCellIncrementY)

            ' Tile size in world units, never below 1.
            Dim boxx As Integer = boy / detail
            Dim boyy As Integer = en / detail

            If boxx < 1 Then boxx = 1
            If boyy < 1 Then boyy = 1

            Dim showbounding As Boolean = False


            ' Recompiles list ID in place; drawalt later calls the list by the entity's ID.
            Gl.glDeleteLists(ID, 1)
            Gl.glNewList(ID, Gl.GL_COMPILE)

            Dim listcol As New List(Of Double)
            Gl.glPushMatrix()
            Gl.glColor3f(1, 1, 1)
            Dim i As Integer = -1
            Dim j As Integer = -1
            ' Stops at boy minus half a tile, so a last strip narrower than half a tile is never
            ' started. With 5000 and 250, columns start at 0 to 4750 and i runs 0 to 19.
            For tx As Double = 0 To boy - boxx / 2 Step boxx
                i += 1
                j = -1
                For ty As Double = 0 To en - boyy / 2 Step boyy
                    j += 1
                    Dim p1x = tx
                    Dim p2x = p1x + boxx
                    Dim p1y = ty
                    Dim p2y = p1y + boyy
                    ' Skips tiles outside the viewport widened by one tile. Tile corners are
                    ' shifted by _origin because the list is replayed inside drawalt's
                    ' translation.
                    If p1x + _origin.X > viewportbox.X - boxx AndAlso _
                       p2x + _origin.X < viewportbox.X + viewportbox.Width + boxx AndAlso _
                       p1y + _origin.Y + boyy > viewportbox.Y AndAlso _
                       p2y + _origin.Y - boyy < viewportbox.Y + viewportbox.Height Then

                        ' World offset over cell size gives pixel indices: column 2 of 250-unit
                        ' tiles at 0.5 per pixel reads pixels 1000 to 1500. Columns clamp to 0 to
                        ' nSizeX minus 1, and the row start iy has a lower bound of 1.
                        Dim ix As Integer = Max(Min(i * boxx / incx, info.nSizeX - 1), 0)
                        Dim iy As Integer = Max(Min(j * boyy / incy, info.nSizeY - 1), 1)
                        Dim ix2 As Integer = Max(Min(ix + boxx / incx, info.nSizeX - 1), 0)
                        Dim iy2 As Integer = Max(Min(iy + boyy / incy, info.nSizeY - 1), 0)

                        ' Uploads this tile into texture tmpImg.ID. Because this runs in
                        ' GL_COMPILE, the upload is recorded in the list, so each tile's pixels
                        ' are replayed before its quad.
                        Ecwdrawimage(ImageName, tmpImg.Ecw_aux, tmpImg.Ecw_info, ix, iy, ix2, iy2, tmpImg.ID)

                        Gl.glEnable(Gl.GL_TEXTURE_2D)
                        Gl.glBindTexture(Gl.GL_TEXTURE_2D, tmpImg.ID)
                        Gl.glBegin(Gl.GL_POLYGON)

                        Gl.glTexCoord2f(0, 0)
                        Gl.glVertex2d(p1x, p1y)
                        Gl.glTexCoord2f(1, 0)
                        Gl.glVertex2d(p2x, p1y)
                        Gl.glTexCoord2f(1, 1)
                        Gl.glVertex2d(p2x, p2y)
                        Gl.glTexCoord2f(0, 1)
                        Gl.glVertex2d(p1x, p2y)
                        Gl.glEnd()
                        Gl.glDisable(Gl.GL_TEXTURE_2D)

                        If showbounding Then
                            listcol.AddRange({p1x, p1y, p2x, p2y})
                        End If

                    End If
                Next
            Next

            ' Outlines each compiled tile and the whole image, only when showbounding is True.
            If showbounding Then
                Gl.glDisable(Gl.GL_TEXTURE_2D)
                Gl.glDisable(Gl.GL_LIGHTING)
                Gl.glEnable(Gl.GL_COLOR_MATERIAL)
                Gl.glLineWidth(1)
                Gl.glColor4f(1, 1, 1, 0.5)
                For i = 0 To listcol.Count - 1 - 4 Step 4
                    Dim p1x = listcol(i)
                    Dim p1y = listcol(i + 1)
                    Dim p2x = listcol(i + 2)
                    Dim p2y = listcol(i + 3)

                    Gl.glBegin(2)

                    Gl.glVertex2d(p1x, p1y)
                    Gl.glVertex2d(p2x, p1y)
                    Gl.glVertex2d(p2x, p2y)
                    Gl.glVertex2d(p1x, p2y)

                    Gl.glEnd()
                Next

                Gl.glLineWidth(1)
                Gl.glColor4f(1, 1, 1, 0.5)
                Gl.glBegin(2)
                Gl.glVertex2d(0, 0)
                Gl.glVertex2d(boy, 0)
                Gl.glVertex2d(boy, en)
                Gl.glVertex2d(0, en)
                Gl.glEnd()
                Gl.glEnable(Gl.GL_DEPTH_TEST)
            End If

            listcol.Clear()
            listcol = Nothing
            Gl.glPopMatrix()
            Gl.glEndList()

        Else
            drawalt()
        End If
    End Sub
    ''' <summary>
    ''' Fetches one map tile for the entry under _ImageName. MapProvider 0 to 3 picks the settings
    ''' keys for the label and base URL, and MapType picks a layer string. A URL is then built from
    ''' pixel position, zoom and tile size and passed to imgRequest; any other provider value builds
    ''' no request.
    ''' </summary>
    Public Sub UpdateMapImage()
        Dim tmpImg As InstalledImageStructure
        With ActiveDoc1.s
            tmpImg = CType(.GetImagesFromStruct(_ImageName), InstalledImageStructure)
        End With
        Dim sokaklabel As String = vbNullString
        Dim sokak As String = vbNullString
        Dim sokakbaglanti As String = vbNullString

        Select Case tmpImg.MapProvider
            Case 0
                ' GetSetting returns the saved value under the product name and section
                ' GoogleMapsString, or the given default.
                sokaklabel = GetSetting(My.Application.Info.ProductName, GoogleMapsString, LabelString, vbNullString)
                sokakbaglanti = GetSetting(My.Application.Info.ProductName, GoogleMapsString, LabelUrlString, LabelUrl)
            Case 1

                sokaklabel = GetSetting(My.Application.Info.ProductName, GoogleMapsString, LabelTypeString, vbNullString)
                sokakbaglanti = GetSetting(My.Application.Info.ProductName, GoogleMapsString, UrlString, YahooMapUrl)

                Select Case tmpImg.MapType
                    Case 0
                        sokak = YahooRoadString
                    Case 1
                        sokak = YahooAerialString
                    Case 2
                        sokak = YahooHybridString
                End Select
            Case 2

                sokaklabel = GetSetting(My.Application.Info.ProductName, GoogleMapsString, VirtualEarthName, vbNullString)
                sokakbaglanti = GetSetting(My.Application.Info.ProductName, GoogleMapsString, VeUrl, VeLabelUrl)

                Select Case tmpImg.MapType
                    Case 0
                        sokak = VeRoad
                    Case 1
                        sokak = VeAerial
                    Case 2
                        sokak = VEHybrid
                End Select

            Case 3

                sokaklabel = GetSetting(My.Application.Info.ProductName, GoogleMapsString, WmsLabelName, vbNullString)
                sokakbaglanti = GetSetting(My.Application.Info.ProductName, GoogleMapsString, WmsUrlName, WmsLabelUrl)

                Select Case tmpImg.MapType
                    Case 0
                        sokak = WmsDRG
                    Case 1
                        sokak = WmsDOP
                    Case 2
                        sokak = WmsDGM
                    Case 3
                        sokak = WmsDRGColor
                End Select
        End Select

        ' Zero (Nothing) tile sizes become 256 and a zero zoom becomes 17, so zoom 0 is never
        ' requested.
        If tmpImg.TileWidth = Nothing Then tmpImg.TileWidth = 256
        If tmpImg.TileHeight = Nothing Then tmpImg.TileHeight = 256

        If tmpImg.zoom = Nothing Then tmpImg.zoom = 17

        Select Case tmpImg.MapProvider

            Case 0
                ' Provider 0 addresses a tile by index: pixel position over tile size, rounded by
                ' CLng with halves to even. 384 over 256 gives 2, and 640 over 256 also gives 2.
                Dim tileX2 As Long = CLng(tmpImg.PixelCoordX / tmpImg.TileWidth)
                Dim tileY2 As Long = CLng(tmpImg.PixelCoordY / tmpImg.TileHeight)

                Dim req As HttpWebRequest = CType(WebRequest.Create(sokakbaglanti & tmpImg.zoom & ZString & tileX2 & ZString & tileY2 & JpegString), HttpWebRequest)
                imgRequest(req, tmpImg, GoogleServerString)

            Case 1
                ' FromPixelToLatLng returns latitude in X and longitude in Y, so provider 1 sends
                ' latitude first while providers 2 and 3 send longitude first.
                Dim LatLon As Vector = FromPixelToLatLng(tmpImg.PixelCoordX, tmpImg.PixelCoordY, tmpImg.zoom)

                ' Replace swaps every s.c44 in each number's text for s.c45 before the numbers are
                ' joined with s.c44.
                Dim tmpWebReq As WebRequest = WebRequest.Create(sokakbaglanti & sokak & ZString & Replace(LatLon.X.ToString, s.c44, s.c45, 1, -1) & s.c44 & Replace(LatLon.Y.ToString, s.c44, s.c45, 1, -1) & ZString & tmpImg.zoom & s.c46 & tmpImg.TileWidth & s.c44 & tmpImg.TileHeight & s.c47 & sokaklabel)
                imgRequest(tmpWebReq, tmpImg, YahooServerString)

            Case 2
                Dim LatLon As Vector = FromPixelToLatLng(tmpImg.PixelCoordX, tmpImg.PixelCoordY, tmpImg.zoom)

                Dim tmpWebReq As WebRequest = WebRequest.Create(sokakbaglanti & "?" & Replace(LatLon.Y.ToString, s.c44, s.c45, 1, -1) & s.c44 & Replace(LatLon.X.ToString, s.c44, s.c45, 1, -1) & s.c48 & tmpImg.zoom & s.c49 & sokak & s.c50 & tmpImg.TileWidth & s.c44 & tmpImg.TileHeight)
                imgRequest(tmpWebReq, tmpImg, VeServerString)

            Case 3

                Dim LatLon As Vector = FromPixelToLatLng(tmpImg.PixelCoordX, tmpImg.PixelCoordY, tmpImg.zoom)

                Dim tmpWebReq As WebRequest = WebRequest.Create(sokakbaglanti & s.c51 & sokak & s.c52 & Replace(LatLon.Y.ToString, s.c44, s.c45, 1, -1) & s.c44 & Replace(LatLon.X.ToString, s.c44, s.c45, 1, -1) & s.c53 & tmpImg.zoom & s.c50 & tmpImg.TileWidth & s.c56 & tmpImg.TileHeight & s.c47 & sokaklabel)
                imgRequest(tmpWebReq, tmpImg, WmsServerString)

        End Select

    End Sub
    ''' <summary>
    ''' Downloads one image and installs it as the texture and entry for _ImageName. The decoded
    ''' image is copied into a new Bitmap so the response stream can close, flipped vertically and
    ''' uploaded under the entry's existing texture ID. The old entry is then replaced. Any failure
    ''' only shows a message box with ServerName and the error text.
    ''' </summary>
    Public Sub imgRequest(ByVal req As System.Net.HttpWebRequest, _
                           ByVal imagestruct1 As InstalledImageStructure, _
                           ByVal ServerName As String)
        Try
            req.UserAgent = s.c54
            Using Response1 As WebResponse = req.GetResponse()
                Using responseStream As Stream = Response1.GetResponseStream()
                    Dim srcImg As Image = Bitmap.FromStream(responseStream)
                    Dim bmpOut As Bitmap = New Bitmap(srcImg)
                    srcImg.Dispose()
                    bmpOut.RotateFlip(RotateFlipType.RotateNoneFlipY)
                    LoadTexture(bmpOut, imagestruct1.ID)
                    If ActiveDoc1.s.ImageExists(_ImageName) Then
                        ActiveDoc1.s.RemoveImageFromStr(_ImageName)
                    End If
                    ' Only the fields copied below carry over to the new entry; Ecw_aux and
                    ' Ecw_info are not copied.
                    Dim tmpimg As New InstalledImageStructure
                    tmpimg.image = bmpOut
                    tmpimg.ID = imagestruct1.ID
                    tmpimg.imageName = imagestruct1.imageName
                    tmpimg.MapImage = imagestruct1.MapImage
                    tmpimg.MapProvider = imagestruct1.MapProvider
                    tmpimg.MapType = imagestruct1.MapType
                    tmpimg.PixelCoordX = imagestruct1.PixelCoordX
                    tmpimg.PixelCoordY = imagestruct1.PixelCoordY
                    tmpimg.TileHeight = imagestruct1.TileHeight
                    tmpimg.TileWidth = imagestruct1.TileWidth
                    tmpimg.zoom = imagestruct1.zoom
                    If ActiveDoc1.s.ImageExists(_ImageName) = False Then
                        ActiveDoc1.s.AddImageToStruct(tmpimg, _ImageName)
                    End If
                    Draw()
                    ActiveDoc1.Vp_Refresh()
                End Using
            End Using
        Catch ex As Exception
            MsgBox(ServerName & s.c55 & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Uploads a bitmap as texture id. LockBits in 32bppArgb lays bytes out as B, G, R, A, which
    ''' matches GL_BGRA_EXT. Deleting and then binding the same id recreates the texture under that
    ''' name.
    ''' </summary>
    Public Sub LoadTexture(ByVal Image As Bitmap, ByVal id As Integer)
        Dim bmpRectangle As Rectangle = New Rectangle(0, 0, Image.Width, Image.Height)
        Dim bmpLocked As BitmapData = Image.LockBits(bmpRectangle, ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        Gl.glDeleteTextures(1, id)
        Gl.glEnable(Gl.GL_TEXTURE_2D)
        Gl.glBindTexture(Gl.GL_TEXTURE_2D, id)

        Gl.glTexImage2D(Gl.GL_TEXTURE_2D, 0, Gl.GL_RGBA, Image.Width, Image.Height, 0, Gl.GL_BGRA_EXT, Gl.GL_UNSIGNED_BYTE, bmpLocked.Scan0)
        ' The three environment calls overwrite one another, so GL_DECAL is the mode left set.
        Gl.glTexEnvf(Gl.GL_TEXTURE_ENV, Gl.GL_TEXTURE_ENV_MODE, Gl.GL_REPLACE)
        Gl.glTexEnvf(Gl.GL_TEXTURE_ENV, Gl.GL_TEXTURE_ENV_MODE, Gl.GL_MODULATE)
        Gl.glTexEnvi(Gl.GL_TEXTURE_ENV, Gl.GL_TEXTURE_ENV_MODE, Gl.GL_DECAL)

        ' Linear minification without mipmaps lets a single-level texture be complete; the default
        ' mipmap filter would leave it unusable.
        Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_MAG_FILTER, Gl.GL_LINEAR)
        Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_MIN_FILTER, Gl.GL_LINEAR)

        Image.UnlockBits(bmpLocked)

        ' Clearing these locals neither disposes the bitmap nor touches the caller's reference.
        Image = Nothing
        bmpLocked = Nothing
        bmpRectangle = Nothing

        Gl.glDisable(Gl.GL_TEXTURE_2D)

    End Sub

    ''' <summary>
    ''' Shared across all instances. regen overwrites it from ecw_imageBlockSize, and Ecwdrawimage
    ''' asks for output blocks of this size.
    ''' </summary>
    Private Shared imageBlockSize As Integer = 512
    ''' <summary>
    ''' Shared initializers run in declaration order, so this bitmap is built 512 by 512 and does
    ''' not follow later changes to the block size.
    ''' </summary>
    Private Shared ecw_last_cached_block As Bitmap = New Bitmap(imageBlockSize, imageBlockSize, System.Drawing.Imaging.PixelFormat.Format32bppArgb)


    'Returns the web Mercator projection X/Y coordinates of the point specified in WGS84 datum Lat/Lng coordinates
    Public Function FromLatLngToPixel(ByVal lat As Double, ByVal lng As Double, ByVal zoom As Integer) As Vector
        ' Web Mercator forward projection: x is longitude over 360 from the west edge, and y comes
        ' from the log of (1+sin)/(1-sin). Both are scaled to the map's pixel size at zoom. At
        ' zoom 0 (256 pixels), latitude 0 and longitude 0 give 0.5, so 128.5, which CLng rounds to
        ' 128.
        Dim ret As New Vector()
        ' Latitude is clipped to about 85.05 degrees, where the square Mercator map ends, so the
        ' log stays finite.
        lat = Clip(lat, MinLatitude, MaxLatitude)
        lng = Clip(lng, MinLongitude, MaxLongitude)
        Dim x As Double = (lng + 180) / 360
        Dim sinLatitude As Double = Math.Sin(lat * Math.PI / 180)
        Dim y As Double = 0.5 - Math.Log((1 + sinLatitude) / (1 - sinLatitude)) / (4 * Math.PI)
        Dim mapSize As Vector = GetTileMatrixSizePixel(zoom)
        Dim mapSizeX As Long = mapSize.X
        Dim mapSizeY As Long = mapSize.Y
        ret.X = CLng(Clip(x * mapSizeX + 0.5, 0, mapSizeX - 1))
        ret.Y = CLng(Clip(y * mapSizeY + 0.5, 0, mapSizeY - 1))
        Return ret
    End Function
    Private ReadOnly TILE_SIZE_VECTOR As New Vector(256, 256, 0)
    'Clips a number to the specified minimum and maximum values.
    Protected Function Clip(ByVal n As Double, ByVal minValue As Double, ByVal maxValue As Double) As Double
        Return Math.Min(Math.Max(n, minValue), maxValue)
    End Function
    Private Shared ReadOnly MaxLatitude As Double = 85.05112878
    Private Shared ReadOnly MinLatitude As Double = -85.05112878
    Private Shared ReadOnly MaxLongitude As Double = 180
    Private Shared ReadOnly MinLongitude As Double = -180

    ''' <summary>
    ''' Pixel size of the whole map at a zoom is tile count times 256. Zoom 17 gives 131072 tiles
    ''' and 33554432 pixels per side.
    ''' </summary>
    Public Overridable Function GetTileMatrixSizePixel(ByVal zoom As Integer) As Vector
        Dim tileMatrizSizeXY As Vector = GetTileMatrixSizeXY(zoom)
        Return New Vector(tileMatrizSizeXY.X * TILE_SIZE_VECTOR.X, tileMatrizSizeXY.Y * TILE_SIZE_VECTOR.Y, 0)
    End Function
    Public Overridable Function GetTileMatrixSizeXY(ByVal zoom As Integer) As Vector
        Dim min As Vector = GetTileMatrixMinXY(zoom)
        Dim max As Vector = GetTileMatrixMaxXY(zoom)
        Return New Vector(max.X - min.X + 1, max.Y - min.Y + 1, 0)
    End Function
    'Returns the Lat/Lng in WGS84 datum of the pixel in the Web Mercator projection
    Public Function FromPixelToLatLng(ByVal x As Long, ByVal y As Long, ByVal zoom As Integer) As Vector
        Dim ret As New Vector()
        Dim mapSizeV As Vector = GetTileMatrixSizePixel(zoom)
        Dim mapSizeX As Double = mapSizeV.X
        Dim mapSizeY As Double = mapSizeV.Y
        Dim relativeX As Double = Clip(x, 0, mapSizeX - 1) / mapSizeX - 0.5
        Dim relativeY As Double = 0.5 - Clip(y, 0, mapSizeY - 1) / mapSizeY
        ret.X = 90 - 360 * Math.Atan(Math.Exp(-relativeY * 2 * Math.PI)) / Math.PI
        ret.Y = 360 * relativeX
        Return ret
    End Function
    Public Function GetTileMatrixMinXY(ByVal zoom As Integer) As Vector
        ' In this case, TileMatrixs repeats in both X and Y from MinX and MinY to +Infinity and -Inifinity
        ' but for simplificity and a sane return, we assume that the min is equal o 0 that represents
        ' the left-top Tile of the TileMatrix
        Return New Vector(0, 0, 0)
    End Function
    ''' <summary>
    ''' Index of the last tile per side is 1 shifted left by zoom, minus 1; zoom 2 gives 3.
    ''' </summary>
    Public Function GetTileMatrixMaxXY(ByVal zoom As Integer) As Vector
        ' In this case, TileMatrixs repeats in both X and Y from MinX and MinY to +Infinity and -Inifinity
        ' but for simplificity and a sane return, we assume that the max in X and Y is the
        ' width/height - 1 of the TileMatrix at this zoom level, this represents the right-bottom Tile of the TileMatrix
        Dim sizeXY As Long = 1 << zoom
        Return New Vector(sizeXY - 1, sizeXY - 1, 0)
    End Function

    ''' <summary>
    ''' Each property setter below stores the value, then calls BBoxupdate and regen so the box and
    ''' any tile list follow it.
    ''' </summary>
    <DisplayName("Scale X"), _
                             Category("Image Scale"), _
                             Browsable(True), _
                             [ReadOnly](False), _
                             Bindable(False), _
                             DefaultValue(1), _
                             DesignOnly(False), _
                             Description("Image Scale X")> _
    Public Property ImageScaleX() As Double
        Get
            Return _ImageScaleX
        End Get
        Set(ByVal ScaleX As Double)
            _ImageScaleX = ScaleX
            BBoxupdate()
            regen()
        End Set
    End Property
    <DisplayName("Scale Y"), _
                             Category("Image Scale"), _
                             Browsable(True), _
                             [ReadOnly](False), _
                             Bindable(False), _
                             DefaultValue(1), _
                             DesignOnly(False), _
                             Description("Image Scale Y")> _
        Public Property ImageScaley() As Double
        Get
            Return _ImageScaley
        End Get
        Set(ByVal ScaleY As Double)
            _ImageScaley = ScaleY
            BBoxupdate()
            regen()
        End Set
    End Property

    ''' <summary>
    ''' The setter only assigns when a name is already present; while _ImageName is Nothing the set
    ''' is ignored, and the getter returns vbNullString.
    ''' </summary>
    <DisplayName("Image name"), _
   TypeConverter(GetType(CizimImageList)), _
   Category("Image"), _
   DefaultValue(""), _
   Description("Image name")> _
Public Property ImageName() As String
        Get
            If Not _ImageName Is Nothing Then
                Return _ImageName
            Else
                Return vbNullString

            End If

        End Get
        Set(ByVal image As String)
            If Not _ImageName Is Nothing Then
                _ImageName = image
                BBoxupdate()
                regen()
            End If

        End Set
    End Property

    <DisplayName("Border"), _
                    Category("General"), _
                    DefaultValue("1.0"), _
                    [ReadOnly](False)> _
    Public Property Border() As Boolean
        Get
            Return _border
        End Get
        Set(ByVal chk As Boolean)
            _border = chk
            BBoxupdate()
            regen()
        End Set
    End Property

    <DisplayName("Fix Ratio"), _
                    Category("General"), _
                    DefaultValue("1.0"), _
                    [ReadOnly](False)> _
    Public Property FixRatio() As Boolean
        Get
            Return FixSize
        End Get
        Set(ByVal chk As Boolean)
            FixSize = chk
            BBoxupdate()
            regen()
        End Set
    End Property

    ''' <summary>
    ''' Degrees, rounded to four places when read; the setter stores the value unrounded.
    ''' </summary>
    <DisplayName("Angle"), _
                 Category("Geometry"), _
                 DefaultValue("1.0"), _
                 [ReadOnly](False)> _
    Public Property Angle() As Double
        Get
            Angle = Round(_Rotation, 4)
        End Get
        Set(ByVal inAngle As Double)
            _Rotation = inAngle
            BBoxupdate()
            regen()
        End Set
    End Property

    ''' <summary>
    ''' Shown relative to the viewport BasePoint: _origin.X 5 with BasePoint.X 1000 reads as 1005,
    ''' and setting 1005 stores 5. OriginY and OriginZ apply no such offset.
    ''' </summary>
    <DisplayName("Origin X"), _
                 Category("Geometry"), _
                 DefaultValue("1.0"), _
                 [ReadOnly](False)> _
      Public Property OriginX() As Double

        Get
            With ActiveDoc1.ActiveLayOut.ActiveViewport.BasePoint
                OriginX = Round(_origin.X + .X, 4)
            End With
        End Get
        Set(ByVal inOrigin As Double)
            With ActiveDoc1.ActiveLayOut.ActiveViewport.BasePoint
                _origin.X = inOrigin - .X
            End With
            BBoxupdate()
            regen()
        End Set
    End Property
    <DisplayName("Origin Y"), _
                 Category("Geometry"), _
                 DefaultValue("1.0"), _
                 [ReadOnly](False)> _
   Public Property OriginY() As Double
        Get
            OriginY = Round(_origin.Y, 4)
        End Get
        Set(ByVal inOrigin As Double)
            _origin.Y = inOrigin
            BBoxupdate()
            regen()
        End Set
    End Property

    <DisplayName("Origin Z"), _
              Category("Geometry"), _
              DefaultValue("1.0"), _
              [ReadOnly](False)> _
     Public Property OriginZ() As Double

        Get
            OriginZ = Round(_origin.Z, 4)
        End Get
        Set(ByVal inOrigin As Double)
            _origin.Z = inOrigin
            BBoxupdate()
            regen()
        End Set
    End Property


    ''' <summary>
    ''' Reads one block of the file into a bitmap and uploads it as texture tno. Rows are mirrored
    ''' against nSizeY: with nSizeY 1000, rows 1 to 101 ask for 899 to 999. The last column passed
    ''' is nBottomX minus 1, and the output is imageBlockSize square. A Nothing bitmap leaves the
    ''' texture as it was.
    ''' </summary>
    Public Sub Ecwdrawimage(ByVal imageName As String, ByVal aux As IntPtr, ByVal info As NCSFileViewFileInfo, ByVal nTopX As Integer, ByVal nLeftY As Integer, ByVal nBottomX As Integer, ByVal nRightY As Integer, ByVal tno As Integer)
        Dim bmp As Bitmap = OpenEcwFile(imageName, nTopX, info.nSizeY - nRightY, nBottomX - 1, info.nSizeY - nLeftY, imageBlockSize, imageBlockSize, aux, info)
        If bmp IsNot Nothing Then
            bmp.RotateFlip(RotateFlipType.RotateNoneFlipY)
            LoadTexture(bmp, tno)
        End If
    End Sub

    ''' <summary>
    ''' Projects a world point with the current modelview, projection and viewport through
    ''' gluProject. Window Y counts up from the bottom, so it becomes CanY minus that value, and
    ''' depth is dropped.
    ''' </summary>
    Public Function WorldToScreen(ByVal world_x As Double, ByVal world_y As Double, ByVal world_z As Double) As Vector
        Dim result As Vector
        Dim ScreenCoord As New Vector()


        Dim viewport(3) As Integer
        Dim modelview(15), projection(15) As Double
        Gl.glGetIntegerv(Gl.GL_VIEWPORT, viewport)
        Gl.glGetDoublev(Gl.GL_MODELVIEW_MATRIX, modelview)
        Gl.glGetDoublev(Gl.GL_PROJECTION_MATRIX, projection)

        Dim a As Integer, b As Integer, c As Integer
        Glu.gluProject(world_x, world_y, world_z, modelview, projection, viewport, a, b, c)

        ScreenCoord.X = a
        ScreenCoord.Y = ActiveDoc1.mapControl.CanY - b

        result = ScreenCoord

        Return result

    End Function
End Class
