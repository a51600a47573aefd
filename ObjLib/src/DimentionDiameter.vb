' Models a diameter dimension. The first reference point is the centre, the second lies on the
' circle, and definitionPoint is the second point mirrored through the first, so the label shows
' twice the radius. DimDataUpdate derives the direction, angle, label, text placement and snapped
' text point from the reference points and MyDimStyle. regen runs it and then compiles an OpenGL
' display list that Draw replays. Each edit method and property setter changes the stored points
' and then reruns that pipeline, and Print repeats the screen drawing through GDI+.
Imports Tao.OpenGl
Imports System.ComponentModel
''' <summary>
''' Geometry is held in public Vector fields so that edit commands and property setters can change
''' it directly. The derived fields (cfs, normalVector, DimAngle, DimText, the text origin) are only
''' current after DimDataUpdate has run.
''' </summary>
Public Class DimentionDiameter
    Inherits Entity
    Public ColorCurrent As Vector
    Public offset As Double
    Public Rotation As Double
    ''' <summary>
    ''' The far end of the diameter, found by stepping the radius length from the first reference
    ''' point away from the second. For example, first (0,0) and second (5,0) give (-5,0).
    ''' </summary>
    Public definitionPoint As Vector
    Public FirstLineStrtPt As Vector
    Public FirstLineEndPt As Vector
    Public SecondLineStrtPt As Vector
    Public SecondLineEndPt As Vector
    Public firstreferencepoint As Vector
    Public secondreferencepoint As Vector
    ''' <summary>
    ''' This point is kept on the line through the two reference points. Its distance from the first
    ''' point is what survives each update, not its original position.
    ''' </summary>
    Public midTextPoint As Vector
    ''' <summary>
    ''' It is dereferenced by DimDataUpdate, drawalt, Print and the Style getter, but neither
    ''' constructor sets it. It must therefore be assigned before any of those run.
    ''' </summary>
    Public MyDimStyle As DimensionStyle
    Public dimensionType As DimensionType
    Public attachmentPoint As MTextAttachmentPoint
    Public lineSpacingStyle As MTextLineSpacingStyle
    Public userText As String
    Public DimText As String
    ''' <summary>
    ''' Measured while the text angle is 0, so Width runs along the text's own baseline whatever the
    ''' final rotation.
    ''' </summary>
    Public DimTextsize As System.Drawing.SizeF
    Public TextAngle As Double
    Public TextObj As New TextObj
    ''' <summary>
    ''' The unit direction from the first to the second reference point. It is used both as the axis
    ''' the text is shifted back along and as the source of DimAngle.
    ''' </summary>
    Private cfs As Vector
    Private normalVector As Vector
    Private pointB As Vector
    Private pointB2 As Vector
    Private pointC As Vector
    Private pointC2 As Vector
    Private pointD As Vector
    Private pointD2 As Vector
    Private pointE As Vector
    Public DimP1 As Vector
    Public Dimp1_text As Vector
    Public DimP2 As Vector
    Public Dimp2_text As Vector
    ''' <summary>
    ''' The angle of cfs from the X axis. glRotatef and RotateTransform treat it as degrees, which
    ''' is why the code adds 180 to it to reverse an arrow or the text.
    ''' </summary>
    Public DimAngle As Double
    Public Angular1 As Double
    Public angular2 As Double
    Dim cft As Boolean
    Public lineSpacing As Double
    Public OzelRenk As Integer
    Sub New()
    End Sub
    ''' <summary>
    ''' Stores the attributes, then derives midTextPoint and definitionPoint the same way
    ''' DimDataUpdate does. It leaves MyDimStyle unset and does not build the label.
    ''' </summary>
    Sub New(ByVal FirstRefPt As Vector, ByVal SecondRefPt As Vector, ByVal Tp As Integer, ByVal midtextPoint1 As Vector, ByVal RotatedAngle As Double, ByVal ID As Integer, ByVal LayerName As Layers, ByVal colors As AciColor, ByVal CizgiTip As CizgiTipi, ByVal lineweight1 As Integer)
        Type = eEntityType.DimentionDiameter
        ' Z is forced to 0 so all derived points, lines and arrows stay in the XY plane.
        FirstRefPt.Z = 0
        SecondRefPt.Z = 0
        midtextPoint1.Z = 0
        Me.ID = ID
        Me._Layer = LayerName
        Me._Color = colors
        ' A missing colour becomes index 256. drawalt treats that index as a cue to take the
        ' colour from the dimension style or the layer.
        If _Color Is Nothing Then
            _Color = New AciColor(256S)
        End If
        Rotation = RotatedAngle
        Me.MyLineType = CizgiTip
        _LineTypeScale = 1
        _LineWeight = lineweight1
        firstreferencepoint = FirstRefPt
        secondreferencepoint = SecondRefPt
        dimensionType = DimensionType.Diameter
        midTextPoint = midtextPoint1
        ' The text point keeps only its distance from the first point and is turned onto the
        ' reference line. For example, first (0,0), second (5,0) and text point (0,3) give a
        ' distance of 3 and a midTextPoint of (3,0).
        Dim dist = (midtextPoint1 - FirstRefPt).norm2
        Dim dir = (SecondRefPt - FirstRefPt).norm
        midTextPoint = FirstRefPt + dist * dir
        definitionPoint = FirstRefPt - dir * (FirstRefPt - SecondRefPt).norm2
        InitEntity(Me)
    End Sub

    ''' <summary>
    ''' Recomputes everything derived from the reference points, the text point and MyDimStyle,
    ''' including the label string and the TextObj origin and angle. regen, the edit methods and the
    ''' property setters all rely on it.
    ''' </summary>
    Public Sub DimDataUpdate()
        secondreferencepoint.Z = 0
        firstreferencepoint.Z = 0
        midTextPoint.Z = 0
        ' The diameter is twice the reference distance, scaled by DimScaleLinear. For example, a
        ' radius of 5 at scale 1 gives 10, which is then rounded to LengthPrecision decimals.
        Dim distance As Double = (firstreferencepoint - secondreferencepoint).norm2 * 2 * MyDimStyle.DimScaleLinear
        cfs = (secondreferencepoint - firstreferencepoint).norm
        normalVector = cfs.crossProduct(cfs, New Vector(0, 0, 1)).norm
        DimAngle = GetAngle(New Vector(1, 0, 0), cfs)
        DimText = Math.Round(distance, MyDimStyle.LengthPrecision)
        ' A userText equal to acadstrings.dimBH means "show the measured value", and GetList
        ' returns the same marker. Any other userText replaces the number entirely but still gets
        ' the diameter prefix.
        If userText = acadstrings.dimBH Then
            DimText = Math.Round(ortakcizimmodlari.Distance(firstreferencepoint, secondreferencepoint) * MyDimStyle.DimScaleLinear * 2, MyDimStyle.LengthPrecision)
            TextObj.textStr = acadstrings.dimdia & DimText & acadstrings.dimEX & MyDimStyle.suffix
        Else
            TextObj.textStr = acadstrings.dimdia & userText
        End If
        TextAngle = DimAngle
        Dim fontHeight As Double = MyDimStyle.TextStyle.FontSize
        ' A text style with font size 0 falls back to the dimension style's TextHeight, and the
        ' result is then scaled by DimScaleOverall.
        If fontHeight = 0 Then fontHeight = MyDimStyle.TextHeight
        TextObj.FontSize = fontHeight * MyDimStyle.DimScaleOverall
        TextObj.TextStyle = MyDimStyle.TextStyle
        TextObj._Layer = _Layer
        TextObj._Color = New AciColor(256S)
        ' The angle is zeroed before BBoxupdate so the measured width and height are those of
        ' unrotated text. The rotation is put back straight afterwards.
        TextObj.Angle.Z = 0
        TextObj.BBoxupdate()
        DimTextsize = New System.Drawing.SizeF(TextObj.BOundingBox.Width, TextObj.BOundingBox.Height)
        TextObj.Angle.Z = TextAngle


        ' 0 forces horizontal text and 1 aligns it with the dimension. Any other value leaves the
        ' aligned angle from the line above.
        Select Case MyDimStyle.DIMTIH
            Case 0
                TextObj.Angle.Z = 0
            Case 1
                TextObj.Angle.Z = TextAngle
        End Select
        TextObj.BBoxupdate()

        ' For aligned text pointing rightward, the origin is pulled back by the text width so the
        ' text ends at midTextPoint, offset to one side by TextOffset. Leftward dimensions instead
        ' turn the text by 180 degrees so it is not drawn upside down, and start it at
        ' midTextPoint on the other side.
        If TextObj.Angle.Z <> 0 Then
            If firstreferencepoint.X < secondreferencepoint.X Then
                TextObj.Origin = midTextPoint - normalVector * (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall) - cfs * DimTextsize.Width
            Else
                TextObj.Angle.Z = TextAngle + 180
                TextObj.Origin = midTextPoint + normalVector * (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall)
            End If
        Else
            ' Horizontal text always sits TextOffset above midTextPoint. When the dimension runs
            ' leftward it is shifted left by its width so it grows away from the second point.
            If firstreferencepoint.X > secondreferencepoint.X Then
                TextObj.Origin = midTextPoint + New Vector(0, 1, 0) * (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall) - New Vector(1, 0, 0) * DimTextsize.Width
            Else
                TextObj.Origin = midTextPoint + New Vector(0, 1, 0) * (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall)
            End If
        End If

        ' Snaps midTextPoint back onto the reference line at its current distance from the first
        ' point. This happens after the text origin was placed from the unsnapped point, and it is
        ' why setting TextPosx or TextPosy alone slides the text along the line.
        Dim textDistance As Double
        textDistance = (midTextPoint - firstreferencepoint).norm2
        Dim dimDirection As Vector
        dimDirection = (secondreferencepoint - firstreferencepoint).norm
        midTextPoint = firstreferencepoint + textDistance * dimDirection

        definitionPoint = firstreferencepoint - dimDirection * (firstreferencepoint - secondreferencepoint).norm2
        ' TextObj is regenerated last so it picks up the final string, size, style, angle and
        ' origin.
        TextObj.regen()

    End Sub
    ''' <summary>
    ''' The box spans the two reference points, the definition point and the text point. Starting
    ''' extremes of ±1e11 let the first point always replace them.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        Dim t1, t2 As Vector
        t1 = New Vector() 'max
        t2 = New Vector() 'min
        t1.X = -100000000000.0
        t1.Y = -100000000000.0
        t2.X = 100000000000.0
        t2.Y = 100000000000.0

        If firstreferencepoint.X < t2.X Then t2.X = firstreferencepoint.X
        If firstreferencepoint.Y < t2.Y Then t2.Y = firstreferencepoint.Y

        If secondreferencepoint.X < t2.X Then t2.X = secondreferencepoint.X
        If secondreferencepoint.Y < t2.Y Then t2.Y = secondreferencepoint.Y

        If midTextPoint.X < t2.X Then t2.X = midTextPoint.X
        If midTextPoint.Y < t2.Y Then t2.Y = midTextPoint.Y

        If definitionPoint.X < t2.X Then t2.X = definitionPoint.X
        If definitionPoint.Y < t2.Y Then t2.Y = definitionPoint.Y


        If firstreferencepoint.X > t1.X Then t1.X = firstreferencepoint.X
        If firstreferencepoint.Y > t1.Y Then t1.Y = firstreferencepoint.Y

        If secondreferencepoint.X > t1.X Then t1.X = secondreferencepoint.X
        If secondreferencepoint.Y > t1.Y Then t1.Y = secondreferencepoint.Y

        If midTextPoint.X > t1.X Then t1.X = midTextPoint.X
        If midTextPoint.Y > t1.Y Then t1.Y = midTextPoint.Y

        If definitionPoint.X > t1.X Then t1.X = definitionPoint.X
        If definitionPoint.Y > t1.Y Then t1.Y = definitionPoint.Y


        Dim w, h As Double
        w = Math.Abs(t2.X - t1.X)
        h = Math.Abs(t2.Y - t1.Y)

        ' Collinear or coincident points would give a zero-size box. Any side under 0.001 is
        ' widened to 0.01, so, for example, a horizontal dimension gets a height of 0.01.
        If w < 1 / 1000 Then w = 10 / 1000
        If h < 1 / 1000 Then h = 10 / 1000

        BOundingBox.X = t2.X
        BOundingBox.Y = t2.Y
        BOundingBox.Width = w
        BOundingBox.Height = h

    End Sub
    Public Overrides Sub Draw()
        ' The compiled display list is replayed only when the entity has a list ID and
        ' ColorDrawing is off. Otherwise the geometry is issued immediately through drawalt.
        If ID <> 0 And Not Class1.ColorDrawing Then
            Gl.glCallList(ID)
        Else
            drawalt()
        End If
    End Sub
    ''' <summary>
    ''' Entities without a line type get the table's entry 1 and the default layer before anything
    ''' is drawn. DimDataUpdate runs before the list is compiled so the list records current
    ''' geometry.
    ''' </summary>
    Public Overrides Sub regen()
        If MyLineType Is Nothing Then
            MyLineType = Class1.ActiveDoc1.CizgiTipTable(1)
            _Layer = Class1.ActiveDoc1.Document.Tabakalar.Layer_Renamed(acadstrings.defaultLayerName)
        End If

        DimDataUpdate()

        If ID <> 0 Then
            ' The old list is deleted and rebuilt under GL_COMPILE, so drawalt's commands are
            ' recorded rather than executed here.
            Gl.glDeleteLists(ID, 1)
            Gl.glNewList(ID, Gl.GL_COMPILE)
            drawalt()
            Gl.glEndList()
        End If

    End Sub
    ''' <summary>
    ''' Issues the dimension's GL commands: two line segments, then the arrows and text. The colour
    ''' is only chosen here when ColorDrawing is off; otherwise the caller's current GL colour is
    ''' kept.
    ''' </summary>
    Public Overrides Sub drawalt()
        If Not Class1.ColorDrawing Then

            If _Color Is Nothing Then _Color = New AciColor(256S)

            ' Entity index 256 defers to the style's line colour. Style index 0 or 256 defers
            ' again, to the layer colour.
            If _Color.Index <> 256 Then
                Gl.glColor3f(_Color.gl_r, _Color.gl_g, _Color.gl_b)
            Else
                Select Case MyDimStyle.DimLineColor.Index
                    Case Is = 0
                        Gl.glColor3f(_Layer.color.gl_r, _Layer.color.gl_g, _Layer.color.gl_b)
                    Case Is = 256
                        Gl.glColor3f(_Layer.color.gl_r, _Layer.color.gl_g, _Layer.color.gl_b)
                    Case Else
                        Gl.glColor3f(MyDimStyle.DimLineColor.gl_r, MyDimStyle.DimLineColor.gl_g, MyDimStyle.DimLineColor.gl_b)
                End Select

            End If
        End If

        If Class1.ActiveDoc1.showLineweight = True Then

            Select Case MyDimStyle.DimLineLineweight

                ' Style lineweights -1 and -2 take the layer's width. Any other value uses the
                ' style's own dimension-line width.
                Case -1, -2
                    Gl.glLineWidth(_Layer.Kalinlik)
                Case Else
                    Gl.glLineWidth(MyDimStyle._DimLineKalinlik)
            End Select

        End If
        ' The first segment joins the snapped text point to the second reference point. The second
        ' joins the two ends of the diameter.
        Gl.glBegin(Gl.GL_LINES)
        Gl.glVertex3f(midTextPoint.X, midTextPoint.Y, 0)
        Gl.glVertex3f(secondreferencepoint.X, secondreferencepoint.Y, 0)
        Gl.glEnd()
        Gl.glBegin(Gl.GL_LINES)
        Gl.glVertex3f(definitionPoint.X, definitionPoint.Y, 0)
        Gl.glVertex3f(secondreferencepoint.X, secondreferencepoint.Y, 0)
        Gl.glEnd()
        ' Arrows and text are skipped when their on-screen size is at or below 0.5. For example,
        ' an arrow size of 0.18 at scale 1 needs a zoom factor above about 2.78.
        If MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall * Class1.ActiveDoc1.Document.Views.CurrentView.GetZoomfactor > 0.5 Then
            Gl.glPushMatrix()
            Gl.glTranslatef(secondreferencepoint.X, secondreferencepoint.Y, secondreferencepoint.Z)
            ' Arrow 1 sits at the circle point turned 180 degrees from DimAngle, so it faces the
            ' opposite way to arrow 2 at definitionPoint.
            Gl.glRotatef(DimAngle + 180, 0, 0, 1)

            Dim scale As Double = MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall
            Gl.glScalef(scale, scale, scale)
            ' The arrow is only drawn when ColorDrawing is off. The flag is raised for the
            ' duration of the call and lowered again afterwards.
            If Not Class1.ColorDrawing Then
                Class1.ColorDrawing = True
                MyDimStyle.DimArrow1.drawalt(0)
                Class1.ColorDrawing = False
            End If

            Gl.glPopMatrix()
            Gl.glPushMatrix()
            Gl.glTranslatef(definitionPoint.X, definitionPoint.Y, definitionPoint.Z)
            Gl.glRotatef(DimAngle, 0, 0, 1)
            Gl.glScalef(scale, scale, scale)
            If Not Class1.ColorDrawing Then
                Class1.ColorDrawing = True
                MyDimStyle.DimArrow2.drawalt(0)
                Class1.ColorDrawing = False
            End If

            Gl.glPopMatrix()

            If Not Class1.ColorDrawing Then
                If MyDimStyle.TextColor.Index <> 256 Then
                    Gl.glColor3f(MyDimStyle.TextColor.gl_r, MyDimStyle.TextColor.gl_g, MyDimStyle.TextColor.gl_b)
                Else
                    Gl.glColor3f(_Layer.color.gl_r, _Layer.color.gl_g, _Layer.color.gl_b)
                End If
            End If
            ' In ColorDrawing mode the text is drawn as an outline. The flag is cleared afterwards
            ' so later draws of the same TextObj are unaffected.
            If Class1.ColorDrawing Then
                TextObj.Outline = True
            End If
            TextObj.drawalt()
            TextObj.Outline = False
        End If
        ' Leaves line stippling off for whatever is drawn next.
        Gl.glDisable(Gl.GL_LINE_STIPPLE)
    End Sub
    ''' <summary>
    ''' A live preview only: the whole dimension is drawn shifted by (dx, dy, dz) inside a pushed
    ''' matrix, and no stored point changes.
    ''' </summary>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Gl.glPushMatrix()
        Gl.glTranslated(dx, dy, dz)
        If Not Class1.ColorDrawing Then
            drawalt()
        Else
            drawalt()
        End If
        Gl.glPopMatrix()
    End Sub

    Public Overrides Function GetList() As String
        Return acadstrings.dimBH
    End Function

    ''' <summary>
    ''' Commits a move by adding the displacement to every stored point the method lists, then
    ''' rederives the label and text placement.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Dim displac As Vector = New Vector(dx, dy, dz)
        definitionPoint += displac
        FirstLineStrtPt += displac
        FirstLineEndPt += displac
        SecondLineStrtPt += displac
        SecondLineEndPt += displac
        firstreferencepoint += displac
        secondreferencepoint += displac
        midTextPoint += displac
        pointC2 += displac
        pointD += displac
        pointD2 += displac
        pointE += displac
        DimDataUpdate()
    End Sub
    ''' <summary>
    ''' Only grip 3 moves anything; it drops the text point at the raw cursor position. The point is
    ''' then snapped onto the reference line and a preview drawn; for example, first (0,0), second
    ''' (5,0) and a drag to (0,4) give (4,0).
    ''' </summary>
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)

        Select Case GripNo

            Case 3
                midTextPoint = rawcoord
        End Select
        Dim textDistance As Double
        textDistance = (midTextPoint - firstreferencepoint).norm2
        Dim dimDirection As Vector
        dimDirection = (secondreferencepoint - firstreferencepoint).norm
        midTextPoint = firstreferencepoint + textDistance * dimDirection
        DimDataUpdate()
        Move(0, 0, 0)

    End Sub

    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)

    End Sub
    ''' <summary>
    ''' Each point becomes p1 plus its offset from p1 scaled per axis. For example, p1 (0,0), a
    ''' point at (2,3) and factors (2,2,1) give (4,6).
    ''' </summary>
    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)

        Dim dir = (definitionPoint - p1).norm
        definitionPoint = p1 + (definitionPoint - p1).norm2 * New Vector(dir.X * sFactor.X, dir.Y * sFactor.Y, dir.Z * sFactor.Z)

        dir = (FirstLineStrtPt - p1).norm
        FirstLineStrtPt = p1 + (FirstLineStrtPt - p1).norm2 * New Vector(dir.X * sFactor.X, dir.Y * sFactor.Y, dir.Z * sFactor.Z)

        dir = (FirstLineEndPt - p1).norm
        FirstLineEndPt = p1 + (FirstLineEndPt - p1).norm2 * New Vector(dir.X * sFactor.X, dir.Y * sFactor.Y, dir.Z * sFactor.Z)

        dir = (SecondLineStrtPt - p1).norm
        SecondLineStrtPt = p1 + (SecondLineStrtPt - p1).norm2 * New Vector(dir.X * sFactor.X, dir.Y * sFactor.Y, dir.Z * sFactor.Z)

        dir = (SecondLineEndPt - p1).norm
        SecondLineEndPt = p1 + (SecondLineEndPt - p1).norm2 * New Vector(dir.X * sFactor.X, dir.Y * sFactor.Y, dir.Z * sFactor.Z)

        dir = (firstreferencepoint - p1).norm
        firstreferencepoint = p1 + (firstreferencepoint - p1).norm2 * New Vector(dir.X * sFactor.X, dir.Y * sFactor.Y, dir.Z * sFactor.Z)

        dir = (secondreferencepoint - p1).norm
        secondreferencepoint = p1 + (secondreferencepoint - p1).norm2 * New Vector(dir.X * sFactor.X, dir.Y * sFactor.Y, dir.Z * sFactor.Z)

        dir = (midTextPoint - p1).norm
        midTextPoint = p1 + (midTextPoint - p1).norm2 * New Vector(dir.X * sFactor.X, dir.Y * sFactor.Y, dir.Z * sFactor.Z)


        ' regen runs DimDataUpdate again before recompiling, so the label and text placement match
        ' the scaled points.
        DimDataUpdate()
        regen()
        BBoxupdate()
    End Sub
    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)

    End Sub
    ''' <summary>
    ''' Each point is made relative to p1, turned by RotateVectorAxis using EksenPt2 and Aci, and
    ''' shifted back.
    ''' </summary>
    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        Dim pt3 As Vector
        pt3 = definitionPoint - p1
        definitionPoint = RotateVectorAxis(pt3, EksenPt2, Aci) + p1
        pt3 = FirstLineStrtPt - p1
        FirstLineStrtPt = RotateVectorAxis(pt3, EksenPt2, Aci) + p1
        pt3 = FirstLineEndPt - p1
        FirstLineEndPt = RotateVectorAxis(pt3, EksenPt2, Aci) + p1
        pt3 = SecondLineStrtPt - p1
        SecondLineStrtPt = RotateVectorAxis(pt3, EksenPt2, Aci) + p1
        pt3 = SecondLineEndPt - p1
        SecondLineEndPt = RotateVectorAxis(pt3, EksenPt2, Aci) + p1
        pt3 = firstreferencepoint - p1
        firstreferencepoint = RotateVectorAxis(pt3, EksenPt2, Aci) + p1
        pt3 = secondreferencepoint - p1
        secondreferencepoint = RotateVectorAxis(pt3, EksenPt2, Aci) + p1
        pt3 = midTextPoint - p1
        midTextPoint = RotateVectorAxis(pt3, EksenPt2, Aci) + p1
        DimDataUpdate()
        BBoxupdate()
        regen()
    End Sub
    Public Overrides Sub Clone(ByRef Obj As Entity)
        ' MemberwiseClone shares reference-type fields with the original rather than copying them;
        ' the copy gets a TextObj and a colour of its own.
        ' The text size is cleared and is measured again on the next update.
        Obj = Me.MemberwiseClone
        Dim es As New System.Drawing.Size
        Dim t As New TextObj
        CType(Obj, DimentionDiameter).DimTextsize = es
        CType(Obj, DimentionDiameter).TextObj = t
        CopyEntStructure(Me, Obj)
    End Sub
    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)
    End Sub
    Public Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)
    End Sub
    ''' <summary>
    ''' Mirrors every stored point across the line through p1 and p2, then rebuilds the derived
    ''' data. definitionPoint is derived again from the mirrored references.
    ''' </summary>
    Public Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
        definitionPoint = MirrorPoint(definitionPoint, p1, p2)
        FirstLineStrtPt = MirrorPoint(FirstLineStrtPt, p1, p2)
        FirstLineEndPt = MirrorPoint(FirstLineEndPt, p1, p2)
        SecondLineStrtPt = MirrorPoint(SecondLineStrtPt, p1, p2)
        SecondLineEndPt = MirrorPoint(SecondLineEndPt, p1, p2)
        firstreferencepoint = MirrorPoint(firstreferencepoint, p1, p2)
        secondreferencepoint = MirrorPoint(secondreferencepoint, p1, p2)
        midTextPoint = MirrorPoint(midTextPoint, p1, p2)

        DimDataUpdate()
        BBoxupdate()
        regen()
    End Sub
    ''' <summary>
    ''' Reflects a point across the line from Noktasi to Yonvec by projecting it to the foot uzt and
    ''' stepping the same distance past it. For example, the line (0,0)-(1,0) and the point (2,3)
    ''' give u 2, foot (2,0) and result (2,-3). The two line points must differ, or the denominator
    ''' is zero.
    ''' </summary>
    Private Function MirrorPoint(ByVal Koordinat As Vector, ByVal Noktasi As Vector, ByVal Yonvec As Vector) As Vector
        Dim pt3 As Vector = Koordinat
        Dim u As Double = ((pt3.X - Noktasi.X) * (Yonvec.X - Noktasi.X) + (pt3.Y - Noktasi.Y) * (Yonvec.Y - Noktasi.Y) + (pt3.Z - Noktasi.Z) * (Yonvec.Z - Noktasi.Z)) / ((Yonvec.X - Noktasi.X) * (Yonvec.X - Noktasi.X) + (Yonvec.Y - Noktasi.Y) * (Yonvec.Y - Noktasi.Y) + (Yonvec.Z - Noktasi.Z) * (Yonvec.Z - Noktasi.Z))
        Dim uzt As New Vector(Noktasi.X + u * (Yonvec.X - Noktasi.X), Noktasi.Y + u * (Yonvec.Y - Noktasi.Y), Noktasi.Z + u * (Yonvec.Z - Noktasi.Z))
        Dim Distance = (pt3 - uzt).norm2
        Dim dir = (uzt - pt3).norm
        Return uzt + dir * Distance
    End Function
    Public Overrides Sub LineWeightUpdate()
        UpdateEntityLineWeight(Me, _Layer, _LineWeight)
    End Sub
    ''' <summary>
    ''' Prints the same two segments, arrows and text through GDI+. It maps world coordinates as
    ''' x*scale - pan and negates Y, because GDI+ Y grows downward.
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As Drawing.Graphics, ByVal pen1 As Drawing.Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        Dim newpen As System.Drawing.Pen = Nothing
        Dim renk As System.Drawing.Color = pen1.Color
        Dim kalinlik As Double = pen1.Width
        Dim dx, dy, dx1, dy1 As Single
        ' hatchPrintBlack prints everything black. Otherwise the colour follows the same
        ' style-then-layer rules as the screen, and pure white becomes black so it shows on paper.
        If Class1.ActiveDoc1.hatchPrintBlack Then
            renk = Drawing.Color.Black
        Else
            Select Case MyDimStyle.DimLineColor.Index
                Case Is = 0
                    renk = Drawing.Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                Case Is = 256
                    renk = Drawing.Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                Case Else
                    renk = Drawing.Color.FromArgb(MyDimStyle.DimLineColor.R, MyDimStyle.DimLineColor.G, MyDimStyle.DimLineColor.B)
            End Select

            If (renk.R = 255 And renk.G = 255 And renk.B = 255) Then
                renk = Drawing.Color.Black
            End If

        End If
        Select Case MyDimStyle.DimLineLineweight
            Case -1, -2
                kalinlik = Class1.GetPenWidthPrint(_Layer._LineWeight, pen1)
            Case Else
                kalinlik = Class1.GetPenWidthPrint(MyDimStyle._DimLineKalinlik, pen1)
        End Select
        newpen = New Pen(renk, kalinlik)

        dx = midTextPoint.X * scale1.X - Panpt.X : dy = midTextPoint.Y * scale1.Y - Panpt.Y
        dx1 = secondreferencepoint.X * scale1.X - Panpt.X : dy1 = secondreferencepoint.Y * scale1.Y - Panpt.Y
        Gr.DrawLine(newpen, dx, -dy, dx1, -dy1)

        dx = definitionPoint.X * scale1.X - Panpt.X : dy = definitionPoint.Y * scale1.Y - Panpt.Y
        dx1 = secondreferencepoint.X * scale1.X - Panpt.X : dy1 = secondreferencepoint.Y * scale1.Y - Panpt.Y
        Gr.DrawLine(newpen, dx, -dy, dx1, -dy1)

        If Class1.ActiveDoc1.hatchPrintBlack Then
            renk = Drawing.Color.Black
        Else
            Select Case MyDimStyle.DimLineColor.Index
                Case Is = 0
                    renk = Drawing.Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                Case Is = 256
                    renk = Drawing.Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                Case Else
                    renk = Drawing.Color.FromArgb(MyDimStyle.DimLineColor.R, MyDimStyle.DimLineColor.G, MyDimStyle.DimLineColor.B)
            End Select


            If (renk.R = 255 And renk.G = 255 And renk.B = 255) Then
                renk = Drawing.Color.Black
            End If
        End If
        newpen.Dispose()
        newpen = New Pen(renk, kalinlik)

        ' The arrow size includes the print scale, and rotations are negated because the flipped Y
        ' axis reverses the turning direction. ResetTransform returns Gr to identity, not to any
        ' transform it held on entry.
        Dim scale As Double = MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall * scale1.X
        dx = secondreferencepoint.X * scale1.X - Panpt.X : dy = secondreferencepoint.Y * scale1.Y - Panpt.Y
        Gr.TranslateTransform(dx, -dy)
        Gr.RotateTransform(-(DimAngle + 180))
        MyDimStyle.DimArrow1.Print(Gr, newpen, Panpt, New Vector(scale, scale, scale))
        Gr.ResetTransform()

        dx = definitionPoint.X * scale1.X - Panpt.X : dy = definitionPoint.Y * scale1.Y - Panpt.Y
        Gr.TranslateTransform(dx, -dy)
        Gr.RotateTransform(-DimAngle)
        MyDimStyle.DimArrow2.Print(Gr, newpen, Panpt, New Vector(scale, scale, scale))
        Gr.ResetTransform()

        If Class1.ActiveDoc1.hatchPrintBlack Then
            renk = Drawing.Color.Black
        Else
            Select Case MyDimStyle.TextColor.Index
                Case Is = 0
                    renk = Drawing.Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                Case Is = 256
                    renk = Drawing.Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                Case Else
                    renk = Drawing.Color.FromArgb(MyDimStyle.TextColor.R, MyDimStyle.TextColor.G, MyDimStyle.TextColor.B)
            End Select


            If (renk.R = 255 And renk.G = 255 And renk.B = 255) Then
                renk = Drawing.Color.Black
            End If
        End If
        ' The text colour follows TextColor, falling back to the layer colour for 0 or 256. Each
        ' pen is disposed before it is replaced.
        TextObj.Selected = Me.Selected
        TextObj.TextStyle = MyDimStyle.TextStyle
        newpen.Dispose()
        newpen = New Pen(renk, kalinlik)
        TextObj.Print(Gr, newpen, Panpt, scale1)
        newpen.Dispose()
    End Sub
    ''' <summary>
    ''' Returns three entries, in order: colour index, layer and lineweight.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As System.Collections.ArrayList)
        Dim col As New Collections.ArrayList
        col.Add(_Color.Index)
        col.Add(Layer)
        col.Add(_LineWeight)
        Prop = col
    End Sub
    Public Overrides Sub SetProperties(ByVal Prop As System.Collections.ArrayList)
        ' An entry whose text equals acadstrings.dimVaries leaves the matching value untouched.
        If Prop(0).ToString <> acadstrings.dimVaries Then
            _Color.Index = Prop(0)
        End If
        If Prop(1).ToString <> acadstrings.dimVaries Then
            Layer = Prop(1)
        End If
        If Prop(4).ToString <> acadstrings.dimVaries Then
            _LineWeight = Prop(4)
        End If

    End Sub
    <DisplayName("Dimention Style"), TypeConverterAttribute(GetType(UITypeEditor_DimStyles)), Category("Styles"), DefaultValue(""), [ReadOnly](False)> _
    Public Property Style() As String
        Get
            Return MyDimStyle.name
        End Get
        Set(ByVal value As String)
            ' MyDimStyle is replaced before DimDataUpdate because that update reads the new
            ' style's scales, precision and text settings.
            MyDimStyle = Class1.ActiveDoc1.DimStyleTable.Item(value)
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property
    <CategoryAttribute("Geometry"), DefaultValue("0.0"), ReadOnlyAttribute(False), DisplayName("First reference X")> Public Property firstrefx() As Double
        Get
            ' Rounding to 4 decimals affects only the displayed value; the stored coordinate keeps
            ' full precision.
            Return Math.Round(firstreferencepoint.X, 4)
        End Get
        Set(ByVal value As Double)
            firstreferencepoint.X = value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property
    <CategoryAttribute("Geometry"), DefaultValue("0.0"), ReadOnlyAttribute(False), DisplayName("First reference Y")> Public Property firstrefy() As Double
        Get
            Return Math.Round(firstreferencepoint.Y, 4)
        End Get
        Set(ByVal value As Double)
            firstreferencepoint.Y = value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property
    <CategoryAttribute("Geometry"), DefaultValue("0.0"), ReadOnlyAttribute(False), DisplayName("Second reference X")> Public Property Secondrefx() As Double
        Get
            Return Math.Round(secondreferencepoint.X, 4)
        End Get
        Set(ByVal value As Double)
            secondreferencepoint.X = value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property
    <CategoryAttribute("Geometry"), DefaultValue("0.0"), ReadOnlyAttribute(False), DisplayName("Second reference Y")> Public Property secondrefy() As Double
        Get
            Return Math.Round(secondreferencepoint.Y, 4)
        End Get
        Set(ByVal value As Double)
            secondreferencepoint.Y = value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property

    <CategoryAttribute("Geometry"), DefaultValue("0.0"), ReadOnlyAttribute(False), DisplayName("Text pos X")> Public Property TextPosx() As Double
        Get
            Return Math.Round(midTextPoint.X, 4)
        End Get
        Set(ByVal value As Double)
            ' DimDataUpdate snaps the text point back onto the reference line, so a new X value
            ' ends up as a distance along that line.
            midTextPoint.X = value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property
    <CategoryAttribute("Geometry"), DefaultValue("0.0"), ReadOnlyAttribute(False), DisplayName("Text pos Y")> Public Property TextPosy() As Double
        Get
            Return Math.Round(midTextPoint.Y, 4)
        End Get
        Set(ByVal value As Double)
            midTextPoint.Y = value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property

    <CategoryAttribute("User Text"), DefaultValue(""), ReadOnlyAttribute(False), DisplayName("Text Override")> Public Property TextOverride() As String
        Get
            Return userText
        End Get
        Set(ByVal value As String)
            ' Setting acadstrings.dimBH restores the measured diameter. Any other value becomes
            ' the label after the diameter prefix.
            userText = value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property
End Class
