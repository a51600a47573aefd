' A radius dimension entity for the OpenGL drawing view and for GDI+ printing. It keeps a first
' and a second reference point and a text point, draws leader lines from the text point to both
' references, and draws an arrow at the second reference. DimDataUpdate rebuilds the dimension's
' TextObj and its angle, so it must run before drawalt or Print use DimAngle or the text. regen
' then compiles drawalt into the OpenGL display list numbered ID, and Draw replays that list.
' MyDimStyle is dereferenced throughout and is not set by either constructor, so it has to be
' assigned before any update, drawing or printing. The edit operations (MoveEnd, ScaleEnd,
' RotateEnd, MirrorEnd, MoveGrip) transform the stored points first and recompute the text
' afterwards.
Imports Tao.OpenGl

Public Class DimentionRadius
    Inherits Entity
    Public ColorCurrent As Vector
    Public offset As Double
    Public Rotation As Double
    Public definitionPoint As Vector
    Public FirstLineStrtPt As Vector
    Public FirstLineEndPt As Vector
    Public SecondLineStrtPt As Vector
    Public SecondLineEndPt As Vector
    ''' <summary>
    ''' First reference point: the lines are drawn toward it, and the text point is kept on the ray
    ''' from it through the second reference.
    ''' </summary>
    Public firstreferencepoint As Vector
    ''' <summary>
    ''' Second reference point: the arrow is placed here, and the measured length is taken from the
    ''' first reference to this point.
    ''' </summary>
    Public secondreferencepoint As Vector
    ''' <summary>
    ''' Anchor for the text and the shared end of both drawn lines; the constructor and MoveGrip
    ''' snap it onto the reference ray.
    ''' </summary>
    Public midTextPoint As Vector
    ''' <summary>
    ''' Supplies scales, precision, colors, arrow and text settings; every update, draw and print
    ''' path reads it without a null check.
    ''' </summary>
    Public MyDimStyle As DimensionStyle
    Public dimensionType As DimensionType
    Public attachmentPoint As MTextAttachmentPoint
    Public lineSpacingStyle As MTextLineSpacingStyle
    ''' <summary>
    ''' When it equals amq.BH the measured length is shown; any other value replaces the number as
    ''' the text.
    ''' </summary>
    Public userText As String
    Public DimText As String
    ''' <summary>
    ''' Width and height of the text measured while unrotated; used to shift the origin so that the
    ''' text ends at the text point.
    ''' </summary>
    Public DimTextsize As SizeF
    Public TextAngle As Double
    Public TextObj As New TextObj
    ''' <summary>
    ''' Direction from the text point toward the second reference, relative to +X, as returned by
    ''' GetAngle; glRotatef treats it as degrees.
    ''' </summary>
    Public DimAngle As Double
    Private cfu As Boolean
    Public lineSpacing As Double
    Public OzelRenk As Integer

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Keeps the given points, style attributes and ID, then derives midTextPoint and
    ''' definitionPoint from them; a missing color falls back to index 256.
    ''' </summary>
    Sub New(ByVal FirstRefPt As Vector, ByVal SecondRefPt As Vector, Tp As Integer, ByVal midtextPoint1 As Vector, ByVal RotatedAngle As Double, ID As Integer _
            , LayerName As Layers, colors As AciColor, CizgiTip As CizgiTipi, ByVal lineweight1 As Integer)
        FirstRefPt.Z = 0
        SecondRefPt.Z = 0 'bunlar tüm objectler zaten. 2 d oldukları için yaptım
        midtextPoint1.Z = 0
        Me.Type = EntityType.Radius
        Me.ID = ID
        Me._Layer = LayerName
        Me._Color = colors
        If Me._Color Is Nothing Then
            Me._Color = New AciColor(256)
        End If
        Me.Rotation = RotatedAngle
        Me.MyLineType = CizgiTip
        Me._LineTypeScale = 1
        Me._LineWeight = lineweight1
        Me.firstreferencepoint = FirstRefPt
        Me.secondreferencepoint = SecondRefPt
        Me.dimensionType = DimensionType.Radius
        Me.midTextPoint = midtextPoint1
        ' The text point only sets the distance along the reference direction; its own direction
        ' is discarded.
        Dim mHypotenuse As Double = (midtextPoint1 - FirstRefPt).norm2()
        Dim segmentAngleVector As Vector = (SecondRefPt - FirstRefPt).norm()

        ' Example: first (0,0), second (10,0), given text point (3,4): the distance is 5, so
        ' midTextPoint becomes (5,0) on the reference ray.
        Me.midTextPoint = FirstRefPt + (mHypotenuse * segmentAngleVector)
        ' Mirror of the second reference through the first; with the numbers above this gives
        ' (-10,0).
        Me.definitionPoint = FirstRefPt - (segmentAngleVector * (FirstRefPt - SecondRefPt).norm2())

        InitEntity(Me)
    End Sub
    Public Sub DimDataUpdate()
        Dim LangeP As Double
        ' Flattening Z keeps the lengths, the perpendicular and the angle in the XY plane.
        secondreferencepoint.Z = 0 : firstreferencepoint.Z = 0 : midTextPoint.Z = 0
        ' Measured length scaled by the style's linear factor, e.g. points 10 apart with
        ' DimScaleLinear 2 give 20.
        LangeP = (firstreferencepoint - secondreferencepoint).norm2() * MyDimStyle.DimScaleLinear
        Dim vectr2s As Vector = (secondreferencepoint - midTextPoint).norm
        Dim vecrp As New Vector
        ' Crossing the direction with +Z and negating it turns the direction 90 degrees
        ' counterclockwise: (1,0,0) becomes (0,1,0), the side the text is lifted toward.
        vecrp = vecrp.crossProduct(vectr2s, New Vector(0, 0, 1)).norm * -1
        DimAngle = GetAngle(New Vector(1, 0, 0), vectr2s)

        ' The rounded Double is stored as text; LengthPrecision sets the number of decimals, e.g.
        ' 12.3456 with precision 2 gives 12.35.
        DimText = Math.Round(LangeP, MyDimStyle.LengthPrecision)
        ' Only in this branch is the number recomputed and wrapped with the amq prefix, amq.EX and
        ' the style suffix; otherwise the user's text follows the prefix unchanged.
        If userText = amq.BH Then
            DimText = Math.Round(Distance(firstreferencepoint, secondreferencepoint) * MyDimStyle.DimScaleLinear, MyDimStyle.LengthPrecision)
            TextObj.textStr = amq.cf & DimText & amq.EX & MyDimStyle.suffix
        Else
            TextObj.textStr = amq.cf & userText
        End If

        ' The text runs opposite to the arrow direction, so 0 degrees becomes 180.
        TextAngle = DimAngle + 180
        Dim xtsize As Double
        xtsize = MyDimStyle.TextStyle.FontSize
        ' A style font size of 0 means the style's TextHeight is used instead, and both are scaled
        ' by DimScaleOverall.
        If xtsize = 0 Then xtsize = MyDimStyle.TextHeight
        TextObj.FontSize = xtsize * MyDimStyle.DimScaleOverall

        TextObj.TextStyle = MyDimStyle.TextStyle
        TextObj._Layer = _Layer
        TextObj._Color = MyDimStyle.TextColor


        ' The box is measured with no rotation so DimTextsize holds the true width and height of
        ' the text and not the extent of a rotated box.
        TextObj.Angle.Z = 0
        TextObj.BBoxupdate()

        DimTextsize = New SizeF(TextObj.BOundingBox.Width, TextObj.BOundingBox.Height)
        TextObj.Angle.Z = TextAngle


        ' DIMTIH 0 keeps the text horizontal and 1 aligns it with the line; any other value keeps
        ' the TextAngle set just above.
        Select Case MyDimStyle.DIMTIH
            Case 0
                TextObj.Angle.Z = 0
            Case 1
                TextObj.Angle.Z = TextAngle
        End Select


        ' Refreshes the box for the final angle before the origin is placed.
        TextObj.BBoxupdate()

        ' The Double angle is tested as a Boolean, so any nonzero angle takes the aligned branch
        ' and exactly 0 takes the horizontal one.
        If TextObj.Angle.Z Then
            ' Text point left of the arrow: the text is turned another 180 degrees so it does not
            ' read upside down, and is lifted along the perpendicular. Example: first (0,0),
            ' second (10,0), text point (5,0) and DimAngle 0 give an angle of 360 and the origin
            ' (5, TextOffset*DimScaleOverall).
            If midTextPoint.X < secondreferencepoint.X Then
                TextObj.Angle.Z = TextAngle + 180
                TextObj.Origin = midTextPoint + (vecrp * (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall))
            Else
                ' Otherwise the text is pushed to the other side of the line and moved one text
                ' width toward the arrow, so its far end sits at the text point.
                TextObj.Origin = midTextPoint - (vecrp * (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall)) + (vectr2s * DimTextsize.Width)
            End If
        Else
            ' Horizontal text sits above the text point; when the first reference lies right of
            ' the second, it is shifted left by its width so it ends at the text point.
            If firstreferencepoint.X > secondreferencepoint.X Then
                TextObj.Origin = midTextPoint + (New Vector(0, 1, 0) * (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall)) _
                    - (New Vector(1, 0, 0) * DimTextsize.Width)
            Else
                TextObj.Origin = midTextPoint + (New Vector(0, 1, 0) * (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall))
            End If
        End If
        ' Rebuilds the text's own drawing data after its origin, angle and style have changed.
        TextObj.regen()
    End Sub

    ''' <summary>
    ''' Box around the two references and the text point only; the text extent and the arrow are not
    ''' included.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        Dim maxpt, minpt As Vector
        minpt = New Vector
        maxpt = New Vector
        ' Start values of plus or minus 1e11 are beaten by any real coordinate on the first
        ' comparison.
        maxpt.X = -10 ^ 11
        maxpt.Y = -10 ^ 11
        minpt.X = 10 ^ 11
        minpt.Y = 10 ^ 11

        If Me.firstreferencepoint.X < minpt.X Then minpt.X = Me.firstreferencepoint.X
        If Me.firstreferencepoint.Y < minpt.Y Then minpt.Y = Me.firstreferencepoint.Y
        If Me.secondreferencepoint.X < minpt.X Then minpt.X = Me.secondreferencepoint.X
        If Me.secondreferencepoint.Y < minpt.Y Then minpt.Y = Me.secondreferencepoint.Y
        If Me.midTextPoint.X < minpt.X Then minpt.X = Me.midTextPoint.X
        If Me.midTextPoint.Y < minpt.Y Then minpt.Y = Me.midTextPoint.Y

        'Checking with Max'
        If Me.firstreferencepoint.X > maxpt.X Then maxpt.X = Me.firstreferencepoint.X
        If Me.firstreferencepoint.Y > maxpt.Y Then maxpt.Y = Me.firstreferencepoint.Y
        If Me.secondreferencepoint.X > maxpt.X Then maxpt.X = Me.secondreferencepoint.X
        If Me.secondreferencepoint.Y > maxpt.Y Then maxpt.Y = Me.secondreferencepoint.Y
        If Me.midTextPoint.X > maxpt.X Then maxpt.X = Me.midTextPoint.X
        If Me.midTextPoint.Y > maxpt.Y Then maxpt.Y = Me.midTextPoint.Y
        Dim h_boyut As Double
        Dim g_boyut As Double
        g_boyut = Math.Abs(minpt.X - maxpt.X)
        h_boyut = Math.Abs(minpt.Y - maxpt.Y)
        ' A degenerate side, e.g. a horizontal dimension from (0,0) to (10,0), gets 0.01 instead
        ' of 0, so the box keeps a positive area.
        If g_boyut < 0.001 Then g_boyut = 0.01
        If h_boyut < 0.001 Then h_boyut = 0.01
        BOundingBox.X = minpt.X
        BOundingBox.Y = minpt.Y
        BOundingBox.Width = g_boyut
        BOundingBox.Height = h_boyut
    End Sub

    Public Overrides Sub Draw()
        ' The compiled list is used only when there is a list ID and no global color override;
        ' otherwise the entity is drawn immediately.
        If Me.ID <> 0 And Class1.ColorDrawing = False Then
            Tao.OpenGl.Gl.glCallList(Me.ID)
        Else
            drawalt()
        End If

    End Sub

    Public Overrides Sub regen()
        ' With no line type, the document's line type 1 and the layer named by amq.BW are assigned
        ' as defaults.
        If MyLineType Is Nothing Then
            MyLineType = Class1.ActiveDoc1.ctrlLineType(1)
            _Layer = Class1.ActiveDoc1.Document.ctrlLayer.ctrlLayerdefault(amq.BW)
        End If
        ' The text and angle must be current before they are compiled into the list.
        Me.DimDataUpdate()
        ' ID 0 means no display list, so nothing is compiled.
        If ID Then
            Gl.glDeleteLists(ID, 1)
            Gl.glNewList(ID, Gl.GL_COMPILE)
            'Delete the display list since we're going to recompile it.'
            drawalt()
            Tao.OpenGl.Gl.glEndList()
        End If

    End Sub

    Public Overrides Sub drawalt()
        ' When ColorDrawing is set, the color the caller set is kept; otherwise the entity color
        ' wins, and the by-layer index 256 falls through to the dimension line color, whose own 0
        ' or 256 index falls through to the layer color.
        If Class1.ColorDrawing = False Then
            If _Color Is Nothing Then _Color = New AciColor(256)
            If Me._Color.Index <> 256 Then
                Gl.glColor3f(Me._Color.gl_r, Me._Color.gl_g, Me._Color.gl_b)
            Else
                Select Case Me.MyDimStyle.DimLineColor.Index
                    Case 0, 256
                        Gl.glColor3f(Me._Layer.color.gl_r, Me._Layer.color.gl_g, Me._Layer.color.gl_b)
                    Case Else
                        Gl.glColor3f(Me.MyDimStyle.DimLineColor.gl_r, _
                                        Me.MyDimStyle.DimLineColor.gl_g, _
                                        Me.MyDimStyle.DimLineColor.gl_b)
                End Select
            End If
        End If
        ' Line width follows the layer for ByBlock and ByLayer and otherwise the style's dimension
        ' line width; it is only set while lineweight display is on.
        If Class1.ActiveDoc1.gz_lineweight = True Then
            Select Case Me.MyDimStyle.DimLineLineweight
                Case LineWeight.ByBlock, LineWeight.ByLayer
                    Gl.glLineWidth(_Layer.Kalinlik) 'kalınlık
                Case Else
                    Gl.glLineWidth(Me.MyDimStyle._DimLineKalinlik)
            End Select
        End If

        Gl.glBegin(Gl.GL_LINES)

        ' Two segments meet at the text point: one toward the arrow at the second reference and
        ' one toward the first reference.
        Gl.glVertex3f(secondreferencepoint.X, secondreferencepoint.Y, 0)
        Gl.glVertex3f(midTextPoint.X, midTextPoint.Y, 0)
        Gl.glEnd()

        Gl.glBegin(Gl.GL_LINES)
        Gl.glVertex3f(midTextPoint.X, midTextPoint.Y, 0)
        Gl.glVertex3f(firstreferencepoint.X, firstreferencepoint.Y, 0)

        Gl.glEnd()

        ' The arrow is drawn only when its on-screen size (style size times overall scale times
        ' camera scale) exceeds 0.5; the text is drawn inside this same branch, so both disappear
        ' together.
        If MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall * Class1.ActiveDoc1.Document.ctrlCamera.Camera.scaleFactor > 0.5 Then
            Gl.glPushMatrix()
            Gl.glTranslatef(secondreferencepoint.X, secondreferencepoint.Y, secondreferencepoint.Z)
            ' The arrow is drawn in a local frame: moved to the second reference, turned by
            ' DimAngle degrees, and scaled to the arrow size.
            Gl.glRotatef(DimAngle, 0.0F, 0.0F, 1.0F)

            Dim arrowScale As Double = MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall
            Gl.glScalef(arrowScale, arrowScale, arrowScale)

            If Not Class1.ColorDrawing Then
                ' ColorDrawing is raised around the arrow call so the arrow keeps the color
                ' already set here, then it is restored.
                Class1.ColorDrawing = True
                MyDimStyle.DimArrow1.drawalt(0)
                Class1.ColorDrawing = False
            End If

            ' The pop restores the matrix before the text is drawn, so the text is not moved,
            ' turned or scaled with the arrow.
            Gl.glPopMatrix()
            If Class1.ColorDrawing = False Then
                ' Text color is the style's text color unless its index is 256, in which case the
                ' layer color is used.
                If Me.MyDimStyle.TextColor.Index <> 256 Then
                    Gl.glColor3f(Me.MyDimStyle.TextColor.gl_r, _
                                            Me.MyDimStyle.TextColor.gl_g, _
                                            Me.MyDimStyle.TextColor.gl_b)
                Else
                    Gl.glColor3f(Me._Layer.color.gl_r, _
                                        Me._Layer.color.gl_g, _
                                        Me._Layer.color.gl_b)
                End If
                If Class1.ColorDrawing = True Then TextObj.Outline = True
                TextObj.drawalt()
                TextObj.Outline = False
            End If

        End If
        Gl.glDisable(Gl.GL_LINE_STIPPLE)


    End Sub

    ''' <summary>
    ''' Preview only: the current geometry is drawn shifted by the offset inside a pushed matrix,
    ''' and no stored point changes.
    ''' </summary>
    Public Overrides Sub Move(dx As Double, dy As Double, dz As Double)
        Gl.glPushMatrix()
        Gl.glTranslated(dx, dy, dz)
        If Class1.ColorDrawing = False Then
            drawalt()
        Else
            drawalt()
        End If
        Gl.glPopMatrix()
    End Sub

    Public Overrides Function GetList() As String
        Return amq.BH
    End Function

    ''' <summary>
    ''' Commits a move by adding the same offset to every stored point, then rebuilds the text at
    ''' the new place.
    ''' </summary>
    Public Overrides Sub MoveEnd(dx As Double, dy As Double, dz As Double)
        Dim vc As New Vector(dx, dy, dz)

        Me.definitionPoint += vc
        Me.FirstLineStrtPt += vc
        Me.FirstLineEndPt += vc
        Me.SecondLineStrtPt += vc
        Me.SecondLineEndPt += vc
        Me.firstreferencepoint += vc
        Me.secondreferencepoint += vc
        Me.midTextPoint += vc
        DimDataUpdate()

    End Sub

    ''' <summary>
    ''' Only grip 3 moves the text point; for any grip the text point is snapped back onto the
    ''' reference ray at its current distance from the first reference.
    ''' </summary>
    Public Overrides Sub MoveGrip(GripNo As Integer, Pt As Vector, rawcoord As Vector)
        Select Case GripNo
            Case 3
                Me.midTextPoint = rawcoord
        End Select
        Dim mHypotenuse As Double = (midTextPoint - firstreferencepoint).norm2()
        Dim segmentAngleVector As Vector = (secondreferencepoint - firstreferencepoint).norm()

        ' Example: first (0,0), second (0,10), dragged to (3,4): the distance 5 gives the text
        ' point (0,5).
        Me.midTextPoint = firstreferencepoint + (mHypotenuse * segmentAngleVector)

        DimDataUpdate()
        ' Draws the result with a zero offset as a preview of the edited geometry.
        Me.Move(0, 0, 0)
    End Sub

    Public Overrides Sub MoveGripEnd(GripNo As Integer, Pt As Vector, rawcoord As Vector)

    End Sub
    ''' <summary>
    ''' Each point is moved to p1 plus its offset from p1 scaled per axis, since the length times
    ''' the scaled unit vector equals the scaled offset. Example: p1 (0,0,0), point (2,3,0), factor
    ''' (2,2,1) gives (4,6,0).
    ''' </summary>
    Public Overrides Sub ScaleEnd(p1 As Vector, sFactor As Vector)
        Dim vctr As Vector = (definitionPoint - p1).norm
        definitionPoint = p1 + ((definitionPoint - p1).norm2() * New Vector(vctr.X * sFactor.X, vctr.Y * sFactor.Y, vctr.Z * sFactor.Z))
        vctr = (FirstLineStrtPt - p1).norm
        FirstLineStrtPt = p1 + ((FirstLineStrtPt - p1).norm2() * New Vector(vctr.X * sFactor.X, vctr.Y * sFactor.Y, vctr.Z * sFactor.Z))
        vctr = (FirstLineEndPt - p1).norm
        FirstLineEndPt = p1 + ((FirstLineEndPt - p1).norm2() * New Vector(vctr.X * sFactor.X, vctr.Y * sFactor.Y, vctr.Z * sFactor.Z))
        vctr = (SecondLineStrtPt - p1).norm
        SecondLineStrtPt = p1 + ((SecondLineStrtPt - p1).norm2() * New Vector(vctr.X * sFactor.X, vctr.Y * sFactor.Y, vctr.Z * sFactor.Z))
        vctr = (SecondLineEndPt - p1).norm
        SecondLineEndPt = p1 + ((SecondLineEndPt - p1).norm2() * New Vector(vctr.X * sFactor.X, vctr.Y * sFactor.Y, vctr.Z * sFactor.Z))
        vctr = (firstreferencepoint - p1).norm
        firstreferencepoint = p1 + ((firstreferencepoint - p1).norm2() * New Vector(vctr.X * sFactor.X, vctr.Y * sFactor.Y, vctr.Z * sFactor.Z))
        vctr = (secondreferencepoint - p1).norm
        secondreferencepoint = p1 + ((secondreferencepoint - p1).norm2() * New Vector(vctr.X * sFactor.X, vctr.Y * sFactor.Y, vctr.Z * sFactor.Z))
        vctr = (midTextPoint - p1).norm
        midTextPoint = p1 + ((midTextPoint - p1).norm2() * New Vector(vctr.X * sFactor.X, vctr.Y * sFactor.Y, vctr.Z * sFactor.Z))
        ' The text is rebuilt from the scaled points, the display list is recompiled, and the box
        ' is refreshed.
        DimDataUpdate()
        regen()
        BBoxupdate()
    End Sub

    Public Overrides Sub Rotate(p1 As Vector, EksenPt2 As Vector, Aci As Double)

    End Sub

    ''' <summary>
    ''' Each point is turned by passing RotateVectorAxis its offset from p1, with the axis point and
    ''' the angle, and then adding p1 back, so the rotation happens around p1.
    ''' </summary>
    Public Overrides Sub RotateEnd(p1 As Vector, EksenPt2 As Vector, Aci As Double)
        Dim vctr As Vector
        vctr = definitionPoint - p1
        definitionPoint = RotateVectorAxis(vctr, EksenPt2, Aci) + p1
        vctr = FirstLineStrtPt - p1
        FirstLineStrtPt = RotateVectorAxis(vctr, EksenPt2, Aci) + p1
        vctr = FirstLineEndPt - p1
        FirstLineEndPt = RotateVectorAxis(vctr, EksenPt2, Aci) + p1

        vctr = SecondLineStrtPt - p1
        SecondLineStrtPt = RotateVectorAxis(vctr, EksenPt2, Aci) + p1
        vctr = SecondLineEndPt - p1
        SecondLineEndPt = RotateVectorAxis(vctr, EksenPt2, Aci) + p1
        vctr = firstreferencepoint - p1
        firstreferencepoint = RotateVectorAxis(vctr, EksenPt2, Aci) + p1
        vctr = secondreferencepoint - p1
        secondreferencepoint = RotateVectorAxis(vctr, EksenPt2, Aci) + p1
        vctr = midTextPoint - p1
        midTextPoint = RotateVectorAxis(vctr, EksenPt2, Aci) + p1
        DimDataUpdate()
        BBoxupdate()
        regen()
    End Sub

    Public Overrides Sub Clone(ByRef Obj As Entity)
        ' MemberwiseClone is shallow, so the copy gets its own TextObj and, when a color is
        ' present, a new color made from RGB or from the index, so neither object is shared with
        ' the original.
        Obj = Me.MemberwiseClone
        Dim aPix1 As New Size
        Dim newText As New TextObj
        CType(Obj, DimentionRadius).TextObj = newText
        If Me._Color IsNot Nothing Then CType(Obj, DimentionRadius)._Color = If(Me._Color.UseTrueColor, New AciColor(Me._Color.R, Me._Color.G, Me._Color.B), New AciColor(Me._Color.Index))
        ' The copy's new text object is filled from the copied points and style, and its measured
        ' size is then reset to an empty size.
        CType(Obj, DimentionRadius).DimDataUpdate()
        CType(Obj, DimentionRadius).DimTextsize = aPix1

    End Sub

    Public Overrides Sub EkrandaCizim(PolyPoints() As PolylineVertex, newMousePt As Vector)

    End Sub

    Public Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)

    End Sub

    ''' <summary>
    ''' Every stored point is reflected across the line through p1 and p2, then the text, box and
    ''' display list are rebuilt.
    ''' </summary>
    Public Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
        Me.definitionPoint = Me.findOriginOfReflection(Me.definitionPoint, p1, p2)
        Me.FirstLineStrtPt = Me.findOriginOfReflection(FirstLineStrtPt, p1, p2)
        Me.FirstLineEndPt = Me.findOriginOfReflection(FirstLineEndPt, p1, p2)
        Me.SecondLineStrtPt = Me.findOriginOfReflection(SecondLineStrtPt, p1, p2)
        Me.SecondLineEndPt = Me.findOriginOfReflection(SecondLineEndPt, p1, p2)
        Me.firstreferencepoint = Me.findOriginOfReflection(firstreferencepoint, p1, p2)
        Me.secondreferencepoint = Me.findOriginOfReflection(Me.secondreferencepoint, p1, p2)
        Me.midTextPoint = Me.findOriginOfReflection(Me.midTextPoint, p1, p2)
        DimDataUpdate()
        BBoxupdate()
        regen()

    End Sub
    ''' <summary>
    ''' Reflects a point across the line through p1 and p2, using the foot of the perpendicular as
    ''' the midpoint.
    ''' </summary>
    Private Function findOriginOfReflection(ByVal pointIn As Vector, ByVal p1 As Vector, ByVal p2 As Vector) As Vector
        Dim pt0 As Vector = pointIn
        ' t is the position of the foot along p1 to p2, as a fraction of that segment: dot(point -
        ' p1, p2 - p1) divided by the squared length of p2 - p1.
        Dim t As Double = ((pt0.X - p1.X) * (p2.X - p1.X) + (pt0.Y - p1.Y) * (p2.Y - p1.Y) + (pt0.Z - p1.Z) * (p2.Z - p1.Z)) / _
                 ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + _
                 (p2.Z - p1.Z) * (p2.Z - p1.Z)) 'it assumes line equation has been converted to standard form'
        Dim x As New Vector(p1.X + t * (p2.X - p1.X), p1.Y + t * (p2.Y - p1.Y), p1.Z + t * (p2.Z - p1.Z))
        'This will be half the reflected vector hence to find the refected vector
        Dim MeasuredLen As Double = (pt0 - x).norm2
        Dim DirctUnitvec As Vector = (x - pt0).norm
        ' Stepping from the foot away from the point by the same distance gives 2*foot - point.
        ' Example: line (0,0,0) to (1,0,0) and point (3,2,0) give t 3, foot (3,0,0) and reflection
        ' (3,-2,0).
        Return x + DirctUnitvec * (MeasuredLen)

    End Function
    Public Overrides Sub LineWeightUpdate()
        UpdateEntityLineWeight(Me, Me._Layer, Me._LineWeight)
    End Sub

    ''' <summary>
    ''' Prints with GDI+: world points are scaled, shifted by Panpt, and Y is negated because GDI+ Y
    ''' grows downward.
    ''' </summary>
    Public Overrides Sub Print(Gr As Drawing.Graphics, pen1 As Drawing.Pen, Panpt As Vector, scale1 As Vector)


        Dim l1, t1, l2, t2 As Single
        Dim pen3 As Drawing.Pen = Nothing
        Dim ColorEnt As Drawing.Color = pen1.Color
        Dim kalemKalinlik As Double = pen1.Width
        'WORLD POINT TO GDI POINT, AND UPDATE GDI+ ELEMENTS, STYLE, SIZE
        If Class1.ActiveDoc1.derr Then
            ColorEnt = Drawing.Color.Black
        Else
            Select Case Me.MyDimStyle.DimLineColor.Index
                Case 0, 256
                    ColorEnt = System.Drawing.Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                Case Else
                    ColorEnt = System.Drawing.Color.FromArgb(MyDimStyle.DimLineColor.R, MyDimStyle.DimLineColor.G, MyDimStyle.DimLineColor.B)
            End Select
            If ColorEnt.R = 255 And ColorEnt.G = 255 And ColorEnt.B = 255 Then
                ColorEnt = Drawing.Color.Black
            End If
        End If

        ' Pen width comes from the layer's lineweight for ByBlock and ByLayer and otherwise from
        ' the style's dimension line width, converted by GetPenWidthPrint.
        Select Case Me.MyDimStyle.DimLineLineweight
            Case LineWeight.ByBlock, LineWeight.ByLayer
                kalemKalinlik = Class1.GetPenWidthPrint(Me._Layer._LineWeight, pen1) 'kalınlık
            Case Else
                kalemKalinlik = Class1.GetPenWidthPrint(MyDimStyle._DimLineKalinlik, pen1)
        End Select

        pen3 = New Drawing.Pen(ColorEnt, kalemKalinlik)

        ' First segment from the text point to the second reference, then a second from the text
        ' point to the first reference.
        l1 = CSng((Me.midTextPoint.X * scale1.X - Panpt.X))
        t1 = CSng(Me.midTextPoint.Y * scale1.Y - Panpt.Y)
        l2 = CSng(Me.secondreferencepoint.X * scale1.X - Panpt.X)
        t2 = CSng(Me.secondreferencepoint.Y * scale1.Y - Panpt.Y)

        Gr.DrawLine(pen3, l1, -t1, l2, -t2)

        l2 = CSng(Me.firstreferencepoint.X * scale1.X - Panpt.X)
        t2 = CSng(Me.firstreferencepoint.Y * scale1.Y - Panpt.Y)
        Gr.DrawLine(pen3, l1, -t1, l2, -t2)


        If Class1.ActiveDoc1.derr Then
            ColorEnt = Drawing.Color.Black
        Else
            Select Case Me.MyDimStyle.DimLineColor.Index
                Case 0, 256
                    ColorEnt = System.Drawing.Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                Case Else
                    ColorEnt = System.Drawing.Color.FromArgb(MyDimStyle.DimLineColor.R, MyDimStyle.DimLineColor.G, MyDimStyle.DimLineColor.B)
            End Select
            If ColorEnt.R = 255 And ColorEnt.G = 255 And ColorEnt.B = 255 Then
                ColorEnt = Drawing.Color.Black
            End If
        End If
        pen3.Dispose()
        pen3 = New Drawing.Pen(ColorEnt, kalemKalinlik)

        ' Arrow size in print units: the style arrow size times the overall scale times the X
        ' print scale.
        Dim boyut As Double = Me.MyDimStyle.ArrowSize * Me.MyDimStyle.DimScaleOverall * scale1.X
        l1 = CSng(Me.secondreferencepoint.X * scale1.X - Panpt.X)
        t1 = CSng(Me.secondreferencepoint.Y * scale1.Y - Panpt.Y)


        ' The arrow is drawn in a frame moved to the second reference and turned by the negated
        ' angle, because the print Y axis is flipped.
        Gr.TranslateTransform(l1, -t1)
        Gr.RotateTransform(CSng(-Me.DimAngle))
        MyDimStyle.DimArrow1.Print(Gr, pen3, Panpt, New Vector(boyut, boyut, boyut))
        ' Clears the transform so the text that follows is printed in plain page coordinates.
        Gr.ResetTransform()
        If Class1.ActiveDoc1.derr Then
            ColorEnt = Drawing.Color.Black
        Else
            Select Case Me.MyDimStyle.TextColor.Index
                Case 0, 256
                    ColorEnt = System.Drawing.Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                Case Else
                    ColorEnt = System.Drawing.Color.FromArgb(MyDimStyle.TextColor.R, MyDimStyle.TextColor.G, MyDimStyle.TextColor.B)
            End Select
            If ColorEnt.R = 255 And ColorEnt.G = 255 And ColorEnt.B = 255 Then
                ColorEnt = Drawing.Color.Black
            End If
        End If
        ' The text copies the dimension's selection state and current text style before it prints
        ' itself.
        Me.TextObj.Selected = Me.Selected
        Me.TextObj.TextStyle = MyDimStyle.TextStyle
        pen3.Dispose()
        pen3 = New Drawing.Pen(ColorEnt, kalemKalinlik)
        Me.TextObj.Print(Gr, pen3, Panpt, scale1)
        pen3.Dispose()

    End Sub

    ''' <summary>
    ''' Returns, in this order, the color index, the layer and the line weight.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As System.Collections.ArrayList)
        Dim arr As New ArrayList
        arr.Add(_Color.Index)
        arr.Add(Me.Layer)
        arr.Add(_LineWeight)
        Prop = arr
    End Sub

    Public Overrides Sub SetProperties(ByVal Prop As System.Collections.ArrayList)
        ' Any entry whose text equals amq.jA is left unchanged, so callers can leave single
        ' properties alone.
        If Prop(0).ToString <> amq.jA Then
            Me._Color.Index = Prop(0)
        End If
        If Prop(1).ToString <> amq.jA Then
            Me.Layer = Prop(1)
        End If
        If Prop(4).ToString <> amq.jA Then
            Me._LineWeight = Prop(4)
        End If
    End Sub

    <ComponentModel.DisplayName("Dimention Style"), _
    System.ComponentModel.TypeConverter(GetType(UITypeEditor_DimStyles)), _
        ComponentModel.Category("Styles"), ComponentModel.ReadOnly(False), ComponentModel.DefaultValue("")> _
    Public Property Style() As String
        Get
            Return Me.MyDimStyle.name
        End Get
        Set(ByVal value As String)

            ' Replaces the style with the one the document finds by this name and rebuilds the
            ' text; the display list is not recompiled here.
            Me.MyDimStyle = Class1.ActiveDoc1.Ctrldimstyles.find(value)
            Me.DimDataUpdate()
        End Set
    End Property

    <System.ComponentModel.DisplayName("First reference X"), _
    ComponentModel.DefaultValue("0.0"), _
    ComponentModel.Category("Geometry"), _
    System.ComponentModel.ReadOnly(False)> _
    Public Property firstrefx() As Double
        Get
            ' Displayed rounded to 4 decimals; the stored coordinate keeps its full precision.
            Return Math.Round(Me.firstreferencepoint.X, 4)
        End Get
        Set(value As Double)
            ' Each coordinate setter refreshes the box, the text and the display list, so the
            ' property grid shows and draws the change at once.
            Me.firstreferencepoint.X = value
            BBoxupdate()
            DimDataUpdate()
            regen()
        End Set
    End Property
    <System.ComponentModel.DisplayName("First reference Y"), _
   ComponentModel.DefaultValue("0.0"), _
    ComponentModel.Category("Geometry"), _
    System.ComponentModel.ReadOnly(False)> _
    Public Property firstrefy() As Double
        Get
            Return Math.Round(Me.firstreferencepoint.Y, 4)
        End Get
        Set(value As Double)
            Me.firstreferencepoint.Y = value
            BBoxupdate()
            DimDataUpdate()
            regen()
        End Set
    End Property

    <System.ComponentModel.DisplayName("Second reference X"), _
   ComponentModel.DefaultValue("0.0"), _
    ComponentModel.Category("Geometry"), _
    System.ComponentModel.ReadOnly(False)> _
    Public Property Secondrefx() As Double
        Get
            Return Math.Round(Me.secondreferencepoint.X, 4)
        End Get
        Set(value As Double)
            Me.secondreferencepoint.X = value
            BBoxupdate()
            DimDataUpdate()
            regen()
        End Set
    End Property
    <System.ComponentModel.DisplayName("Second reference Y"), _
   ComponentModel.DefaultValue("0.0"), _
    ComponentModel.Category("Geometry"), _
    System.ComponentModel.ReadOnly(False)> _
    Public Property secondrefy() As Double
        Get
            Return Math.Round(Me.secondreferencepoint.Y, 4)
        End Get
        Set(value As Double)
            Me.secondreferencepoint.Y = value
            BBoxupdate()
            DimDataUpdate()
            regen()
        End Set
    End Property

    <System.ComponentModel.DisplayName("Text pos X"), _
   ComponentModel.DefaultValue("0.0"), _
    ComponentModel.Category("Geometry"), _
    System.ComponentModel.ReadOnly(False)> _
    Public Property TextPosx() As Double
        Get
            Return Math.Round(Me.midTextPoint.X, 4)
        End Get
        Set(value As Double)
            Me.midTextPoint.X = value
            BBoxupdate()
            DimDataUpdate()
            regen()
        End Set
    End Property
    <System.ComponentModel.DisplayName("Text pos Y"), _
   ComponentModel.DefaultValue("0.0"), _
    ComponentModel.Category("Geometry"), _
    System.ComponentModel.ReadOnly(False)> _
    Public Property TextPosy() As Double
        Get
            Return Math.Round(Me.midTextPoint.Y, 4)
        End Get
        Set(value As Double)
            Me.midTextPoint.Y = value
            BBoxupdate()
            DimDataUpdate()
            regen()
        End Set
    End Property

    <System.ComponentModel.DisplayName("Text Override"), _
    ComponentModel.DefaultValue(""), _
    ComponentModel.Category("User Text"), _
    System.ComponentModel.ReadOnly(False)> _
    Public Property TextOverride() As String
        Get
            Return Me.userText
        End Get
        Set(value As String)
            ' Setting amq.BH brings back the measured length as the text; any other string is
            ' shown in its place.
            Me.userText = value
            BBoxupdate()
            Me.DimDataUpdate()
            Me.regen()
        End Set
    End Property



End Class
