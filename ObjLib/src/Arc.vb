' Represents a drawable circular arc: it stores a centre, a radius, start and end angles in
' radians and optional fill, border and alpha, and draws itself through OpenGL or GDI+. regen
' normalizes the angles, resolves the fill colour into FillColorRGB and compiles drawalt into the
' OpenGL display list named by ID; Draw replays that list, or draws directly when ID is 0. The
' preview methods (Move, MoveGrip, Rotate, Mirror) only emit temporary geometry and leave the
' fields alone. Their *End counterparts write the fields and then call BBoxupdate and regen. The
' property-grid setters change the geometry and then call regen, and most of them also call
' BBoxupdate, so the compiled list stays in step with the fields.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Design
Imports System.ComponentModel
Imports Tao.OpenGl
Imports VectorOperations

Public Class Arc
    Inherits Entity
    ''' <summary>
    ''' Drawing always emits z = 0, so only X and Y of the centre affect what is shown. Z is read by
    ''' Center_Z, Start_Z and End_Z and changed by the 3D transforms.
    ''' </summary>
    Public Center As Vector
    Public OzelRenk As Integer
    ''' <summary>
    ''' Angles are in radians. After the normalization in the constructor, regen or BBoxupdate,
    ''' _EndAngle is not below _StartAngle and may exceed 2π. For example, start 5 and end 1 become
    ''' start 5 and end 1 + 2π ≈ 7.283.
    ''' </summary>
    Public _EndAngle As Double
    Public _StartAngle As Double
    Public _Radius As Double
    ''' <summary>
    ''' In the unfilled path of drawalt, the strip starts and ends at the centre, which gives a
    ''' closed wedge outline. In the filled path, the outline is drawn on top of the polygon.
    ''' </summary>
    Public _Border As Boolean
    ''' <summary>
    ''' Selects the polygon branch in drawalt and the FillPolygon branches in Print.
    ''' </summary>
    Public _Filled As Boolean
    ''' <summary>
    ''' An index of 0 or 256 means the fill follows another colour. regen picks the entity colour or
    ''' the layer colour, and Print uses ColorFillDrawing.
    ''' </summary>
    Public _Fillcolor As AciColor
    ''' <summary>
    ''' X, Y and Z hold the red, green and blue fill components in GL's 0–1 float range. regen,
    ''' drawalt and the FillColor setter write them, and drawalt reads them for glColor4f.
    ''' </summary>
    Public FillColorRGB As Vector
    ''' <summary>
    ''' Used directly as the GL alpha and multiplied by 255 for GDI+ in Print. Color.FromArgb throws
    ''' for components outside 0–255, so Print needs a value between 0 and 1.
    ''' </summary>
    Public _alpha As Double = 1
    ' Name of the line type that defers to the layer's, and the marker of a property that differs
    ' across a multi-selection.
    Private Const En_son_cizgi_tipi As String = "En_son_cizgi_tipi"
    Private Const GeneralPropChar As String = "*VARIES*"
    ''' <summary>
    ''' Builds a bare instance without calling InitEntity. MoveGrip uses one only as a scratch
    ''' object to call DrawArc and draw3pArc.
    ''' </summary>
    Sub New()
    End Sub
    ''' <summary>
    ''' The Type parameter is kept in TypeAlt, while Type itself is always 44. The fill starts as
    ''' ByLayer (256), unfilled and without a border. The new entity is registered through
    ''' InitEntity.
    ''' </summary>
    Sub New(ByVal Type As Integer, ByVal ID As Integer, ByVal Center As Vector, ByVal _radius1 As Double, ByVal _StartAngle1 As Double, _
            ByVal _EndAngle1 As Double, ByVal LayerName As Layers, ByVal colors As AciColor, ByVal CizgiTip As CizgiTipi, ByVal lineweight1 As LineWeight)
        Me.Type = EntityType.Arc
        TypeAlt = Type
        Me.ID = ID
        Me.Center = Center
        _Radius = _radius1
        _StartAngle = _StartAngle1
        _EndAngle = _EndAngle1
        _Layer = LayerName
        _Color = colors
        MyLineType = CizgiTip
        ' The line type scale comes from the document's current setting, not from a parameter.
        _LineTypeScale = ActiveDoc1.CD.Currentlinetypescale
        _LineWeight = lineweight1
        _Filled = False
        _Fillcolor = New AciColor(256)
        _Border = False
        ' Worked cases for these three steps. Start 5, end 1 gives end 7.283. Start 7, end 8 gives
        ' 0.717 and 1.717. Start 1, end 1 gives end 1 + 1 + 0.1 = 2.1. regen and BBoxupdate repeat
        ' the same steps.
        If _StartAngle > _EndAngle Then
            _EndAngle += 2 * Math.PI
        End If
        If _StartAngle > 2 * Math.PI Then
            _StartAngle -= 2 * Math.PI
            _EndAngle -= 2 * Math.PI
        End If
        If _StartAngle = _EndAngle Then
            _EndAngle += _StartAngle + 0.1
        End If
        InitEntity(Me)
    End Sub

    ''' <summary>
    ''' Must follow any change to geometry or style. Draw replays the compiled list when ID is not
    ''' 0, so the screen would otherwise keep the old shape.
    ''' </summary>
    Public Overrides Sub regen()
        ' With no line type, both the line type and the layer are reset together: the line type to
        ' document line type 1 and the layer to "0". drawalt reads MyLineType.name and would
        ' otherwise dereference Nothing.
        If MyLineType Is Nothing Then
            MyLineType = ActiveDoc1.GetLineType(1)
            _Layer = ActiveDoc1.CD.Layers.GetLayer("0")
        End If
        If _StartAngle > _EndAngle Then
            _EndAngle += 2 * Math.PI
        End If
        If _StartAngle > 2 * Math.PI Then
            _StartAngle -= 2 * Math.PI
            _EndAngle -= 2 * Math.PI
        End If
        If _StartAngle = _EndAngle Then
            _EndAngle += _StartAngle + 0.1
        End If

        ' Entities with ID 0 have no display list. Draw renders them directly through drawalt
        ' instead.
        If ID <> 0 Then
            If _Filled Then
                ' Fill colour resolution for an explicit entity colour (index other than 0 or
                ' 256). A fill index of 0 or 256 takes the entity colour; any other fill index
                ' uses the fill colour itself. For example, entity colour 1 with fill 256 fills in
                ' colour 1.
                If _Color.Index <> 0 And _Color.Index <> 256 Then
                    Select Case _Fillcolor.Index
                        Case 0, 256
                            FillColorRGB.X = _Color.gl_r
                            FillColorRGB.Y = _Color.gl_g
                            FillColorRGB.Z = _Color.gl_b
                        Case Else
                            FillColorRGB.X = _Fillcolor.gl_r
                            FillColorRGB.Y = _Fillcolor.gl_g
                            FillColorRGB.Z = _Fillcolor.gl_b
                    End Select
                Else
                    ' The entity colour here is 0 or 256. A fill of 0 or 256 then takes the layer
                    ' colour, unless the entity uses a true colour, in which case the entity's own
                    ' RGB is used.
                    Select Case _Fillcolor.Index
                        Case 0, 256
                            If _Color.UseTrueColor = False Then
                                FillColorRGB.X = _Layer.color.gl_r
                                FillColorRGB.Y = _Layer.color.gl_g
                                FillColorRGB.Z = _Layer.color.gl_b
                            Else
                                FillColorRGB.X = _Color.gl_r
                                FillColorRGB.Y = _Color.gl_g
                                FillColorRGB.Z = _Color.gl_b
                            End If
                        Case Else
                            FillColorRGB.X = _Fillcolor.gl_r
                            FillColorRGB.Y = _Fillcolor.gl_g
                            FillColorRGB.Z = _Fillcolor.gl_b
                    End Select


                End If
            End If
            ' The old list under this ID is deleted before a new one is recorded. GL_COMPILE only
            ' records drawalt's commands and does not execute them, so nothing appears on screen
            ' until Draw calls glCallList.
            Gl.glDeleteLists(ID, 1)
            Gl.glNewList(ID, Gl.GL_COMPILE)
            drawalt()
            Gl.glEndList()
        End If
    End Sub
    ''' <summary>
    ''' Samples the arc at angle steps and keeps the minimum and maximum X and Y of the sampled
    ''' points. Widths or heights below 0.001 become 0.01, so a flat or tiny arc still gets a box
    ''' with area.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        Dim minpt, maxpt, newpt As Vector
        Dim width1, height1 As Double
        ' Sentinel extremes: the first sampled point replaces all four values.
        minpt.X = 100000000000.0
        minpt.Y = 100000000000.0
        maxpt.X = -100000000000.0
        maxpt.Y = -100000000000.0
        ' The step is taken from the stored angles before the normalization below, so it uses the
        ' raw |start − end| divided by segmentsayisi.
        Dim aci1 As Double = Math.Abs(_StartAngle - _EndAngle)
        Dim step1 As Double = aci1 / segmentsayisi
        ' A step of zero would keep the While loop from advancing. The 0.1 floor keeps the loop
        ' finite.
        If step1 < 1.0E-10 Then
            step1 = 0.1
        End If
        If _StartAngle > _EndAngle Then
            _EndAngle += 2 * Math.PI
        End If
        If _StartAngle > 2 * Math.PI Then
            _StartAngle -= 2 * Math.PI
            _EndAngle -= 2 * Math.PI
        End If
        If _StartAngle = _EndAngle Then
            _EndAngle += _StartAngle + 0.1
        End If
        Dim i As Double = _StartAngle

        ' Sampling begins at the start angle and stops at the last step not past the end. The
        ' final sample can fall up to one step short of _EndAngle.
        While i <= _EndAngle
            newpt.X = Center.X + _Radius * Math.Cos(i)
            newpt.Y = Center.Y + _Radius * Math.Sin(i)
            If newpt.X < minpt.X Then
                minpt.X = newpt.X
            End If
            If newpt.Y < minpt.Y Then
                minpt.Y = newpt.Y
            End If
            If newpt.X > maxpt.X Then
                maxpt.X = newpt.X
            End If
            If newpt.Y > maxpt.Y Then
                maxpt.Y = newpt.Y
            End If
            i += step1
        End While
        width1 = Math.Abs(minpt.X - maxpt.X)
        height1 = Math.Abs(minpt.Y - maxpt.Y)
        If width1 < 0.001 Then
            width1 = 0.01
        End If
        If height1 < 0.001 Then
            height1 = 0.01
        End If
        BOundingBox.X = minpt.X
        BOundingBox.Y = minpt.Y
        BOundingBox.Width = width1
        BOundingBox.Height = height1
    End Sub
    ''' <summary>
    ''' Replays the display list compiled in regen, or renders on the spot for entities without an
    ''' ID.
    ''' </summary>
    Public Overrides Sub Draw()
        If ID <> 0 Then
            Gl.glCallList(ID)
        Else
            drawalt()
        End If
    End Sub
    ''' <summary>
    ''' Emits the arc as GL primitives along one of three paths. Unfilled arcs with a continuous
    ''' line type become a line strip. Unfilled arcs whose line type has segments go through
    ''' KesikliDraw. Filled arcs become a polygon fanned from the centre, with an optional outline.
    ''' </summary>
    Public Overrides Sub drawalt()
        Dim pt As Vector
        Dim i, step1 As Double
        Dim CizgiTip As CizgiTipi
        ' A span so small that the step falls under 1e-10 draws nothing.
        step1 = Math.Abs(_StartAngle - _EndAngle) / segmentsayisi
        If step1 < 1.0E-10 Then
            Exit Sub
        End If

        CizgiTip = MyLineType
        If MyLineType.name = En_son_cizgi_tipi Then
            CizgiTip = _Layer.LineType
        End If

        If _Filled = False Then
            ' A line type with no segments is drawn as one continuous strip. Otherwise KesikliDraw
            ' splits the arc into pieces that go through DrawLine.
            If CizgiTip.segments.Count = 0 Then
                Gl.glBegin(Gl.GL_LINE_STRIP)
                If _Border = True Then
                    Gl.glVertex3f(Center.X, Center.Y, 0)
                End If
                ' A For loop over Doubles with a fractional Step may stop just short of _EndAngle
                ' because of rounding. The end point is therefore added explicitly after the loop.
                For i = _StartAngle To _EndAngle Step step1
                    pt.X = Center.X + _Radius * Math.Cos(i)
                    pt.Y = Center.Y + _Radius * Math.Sin(i)
                    Gl.glVertex3f(pt.X, pt.Y, 0)
                Next
                pt.X = Center.X + _Radius * Math.Cos(_EndAngle)
                pt.Y = Center.Y + _Radius * Math.Sin(_EndAngle)
                Gl.glVertex3f(pt.X, pt.Y, 0)
                If _Border = True Then
                    Gl.glVertex3f(Center.X, Center.Y, 0)
                End If
                Gl.glEnd()
            Else
                KesikliDraw(CizgiTip)
            End If
            Exit Sub
        End If


        ' When ColorDrawing is true, no colour is set here, and the polygon takes whatever GL
        ' colour is current.
        If ColorDrawing = False Then
            ' Entities with an ID take their fill colour from _Fillcolor, resolved as in regen's
            ' second case. Entities without an ID fill with ColorFillDrawing.
            If ID <> 0 Then
                ' When _Fillcolor is Nothing, FillColorRGB keeps whatever value it last held.
                If _Fillcolor IsNot Nothing Then
                    Gl.glEnable(Gl.GL_BLEND)
                    Select Case _Fillcolor.Index
                        Case 0, 256
                            If _Color.UseTrueColor = False Then
                                FillColorRGB.X = _Layer.color.gl_r
                                FillColorRGB.Y = _Layer.color.gl_g
                                FillColorRGB.Z = _Layer.color.gl_b
                            Else
                                FillColorRGB.X = _Color.gl_r
                                FillColorRGB.Y = _Color.gl_g
                                FillColorRGB.Z = _Color.gl_b
                            End If
                        Case Else
                            FillColorRGB.X = _Fillcolor.gl_r
                            FillColorRGB.Y = _Fillcolor.gl_g
                            FillColorRGB.Z = _Fillcolor.gl_b
                    End Select
                End If
            Else
                FillColorRGB.X = ColorFillDrawing.gl_r
                FillColorRGB.Y = ColorFillDrawing.gl_g
                FillColorRGB.Z = ColorFillDrawing.gl_b
            End If
            Gl.glRenderMode(Gl.GL_FILL)
            Gl.glEnable(Gl.GL_BLEND)
            ' Standard alpha blending: the result is src·α + dst·(1 − α). For example, _alpha 0.5
            ' mixes the fill half and half with what is already drawn.
            Gl.glBlendFunc(Gl.GL_SRC_ALPHA, Gl.GL_ONE_MINUS_SRC_ALPHA)
            Gl.glColor4f(FillColorRGB.X, FillColorRGB.Y, FillColorRGB.Z, _alpha)
        End If
        Gl.glPolygonMode(Gl.GL_FRONT_AND_BACK, Gl.GL_FILL)
        ' The polygon starts at the centre and then follows the arc, which gives a pie-slice
        ' shape.
        Gl.glBegin(Gl.GL_POLYGON)
        Gl.glVertex3f(Center.X, Center.Y, 0)
        For i = _StartAngle To _EndAngle Step step1
            pt.X = Center.X + _Radius * Math.Cos(i)
            pt.Y = Center.Y + _Radius * Math.Sin(i)
            Gl.glVertex3f(pt.X, pt.Y, 0)
        Next
        pt.X = Center.X + _Radius * Math.Cos(_EndAngle)
        pt.Y = Center.Y + _Radius * Math.Sin(_EndAngle)
        Gl.glVertex3f(pt.X, pt.Y, 0)

        Gl.glEnd()

        ' Front faces are left in line mode after this call. The state is not restored at the end
        ' of the method.
        Gl.glPolygonMode(Gl.GL_FRONT, Gl.GL_LINE)
        If ColorDrawing = False Then
            ' Index 256 makes the outline follow the layer colour. Other indices use the entity's
            ' own RGB.
            If _Color.Index = 256 Then
                Gl.glColor3f(_Layer.color.gl_r, _Layer.color.gl_g, _Layer.color.gl_b)
            Else
                Gl.glColor3f(_Color.gl_r, _Color.gl_g, _Color.gl_b)
            End If
        End If
        If _Border = True Then
            If CizgiTip.segments.Count = 0 Then
                ' GL_LINE_LOOP closes itself back to the first arc vertex, so the chord between
                ' the two ends is drawn without an extra vertex.
                Gl.glBegin(Gl.GL_LINE_LOOP)
                For i = _StartAngle To _EndAngle Step step1
                    pt.X = Center.X + _Radius * Math.Cos(i)
                    pt.Y = Center.Y + _Radius * Math.Sin(i)
                    Gl.glVertex3f(pt.X, pt.Y, 0)
                Next
                pt.X = Center.X + _Radius * Math.Cos(_EndAngle)
                pt.Y = Center.Y + _Radius * Math.Sin(_EndAngle)
                Gl.glVertex3f(pt.X, pt.Y, 0)
                ' This code runs only after the unfilled case has returned above, so _Filled is
                ' always True at this point and the start vertex is always appended.
                If _Filled Then
                    pt.X = Center.X + _Radius * Math.Cos(_StartAngle)
                    pt.Y = Center.Y + _Radius * Math.Sin(_StartAngle)
                    Gl.glVertex3f(pt.X, pt.Y, 0)
                End If
                Gl.glEnd()

            Else
                KesikliDraw(CizgiTip)
            End If

            Dim tempS As Vector
            Gl.glBegin(Gl.GL_POINTS)
            tempS = Center + New Vector(_Radius * Math.Cos(_StartAngle), _Radius * Math.Sin(_StartAngle), 0)
            Gl.glVertex3f(tempS.X, tempS.Y, 0)
            Gl.glVertex3f(pt.X, pt.Y, 0)
            Gl.glEnd()
        End If

    End Sub

    ''' <summary>
    ''' Draws an arc of this entity's radius around a given centre as separate GL_LINES pairs.
    ''' Rotate and Mirror use it for previews. Equal angles draw nothing, and an end below the start
    ''' gets 2π added.
    ''' </summary>
    Public Sub DrawEkranda(ByVal CenterPt As Vector, ByVal startAng1 As Double, ByVal endAng1 As Double)
        Dim step1 As Double
        Dim sonendangle As Double
        If startAng1 - endAng1 = 0 Then Exit Sub
        Dim pt1 As Vector
        Dim pt2 As Vector
        If endAng1 < startAng1 Then
            endAng1 += 2 * Math.PI
        End If
        step1 = Math.Abs(startAng1 - endAng1) / segmentsayisi
        Gl.glBegin(Gl.GL_LINES)
        ' The loop stops one step before the end. For example, angles 0 to π/2 with segmentsayisi
        ' 4 give a step of π/8, so i runs 0, π/8, 2π/8, 3π/8 and sonendangle reaches π/2. The last
        ' pair below closes the gap that rounding may leave.
        For i As Double = startAng1 To endAng1 - step1 Step step1
            sonendangle = i + step1
            pt1.X = CenterPt.X + _Radius * Math.Cos(i)
            pt1.Y = CenterPt.Y + _Radius * Math.Sin(i)
            pt2.X = CenterPt.X + _Radius * Math.Cos(i + step1)
            pt2.Y = CenterPt.Y + _Radius * Math.Sin(i + step1)
            Gl.glVertex3f(pt1.X, pt1.Y, 0)
            Gl.glVertex3f(pt2.X, pt2.Y, 0)
        Next
        pt2.X = CenterPt.X + _Radius * Math.Cos(sonendangle)
        pt2.Y = CenterPt.Y + _Radius * Math.Sin(sonendangle)
        pt1.X = CenterPt.X + _Radius * Math.Cos(endAng1)
        pt1.Y = CenterPt.Y + _Radius * Math.Sin(endAng1)
        Gl.glVertex3f(pt1.X, pt1.Y, 0)
        Gl.glVertex3f(pt2.X, pt2.Y, 0)
        Gl.glEnd()

    End Sub

    ''' <summary>
    ''' Splits the arc into chords and passes each one to DrawLine with the line type and the
    ''' combined scale, so that DrawLine lays out the pattern on each chord. Note that the method
    ''' writes a normalized _EndAngle back to the field.
    ''' </summary>
    Public Sub KesikliDraw(ByVal CizgiTip1 As CizgiTipi)
        Dim pt1, pt2 As Vector
        Dim i As Double
        Dim step1 As Double
        Dim LTscale As Double
        Dim onsegment, devamet As Boolean
        Dim sayi As Integer

        Dim sonendangle As Double

        If _StartAngle > _EndAngle Then
            _EndAngle += 2 * Math.PI
        End If
        step1 = Math.Abs(_StartAngle - _EndAngle) / segmentsayisi
        If step1 < 0.0000001 Then Exit Sub
        ' The scale is the entity's line type scale multiplied by the line type's own. A product
        ' of 0 is replaced by 1.
        LTscale = Me.LinetypeScale * Me.MyLineType.LineTypeScale
        If LTscale = 0 Then
            LTscale = 1
        End If

        ' These module-level values are set to 1 and 0 before the DrawLine calls, both here and in
        ' Print.
        chy = 1
        chz = 0
        devamet = False
        sayi = segmentsayisi
        ' Reduces the chord count while a chord is shorter than a quarter of the line type's
        ' Lenght. The chord is measured from angle 0. Each retry sets the step to 2π/sayi, so the
        ' step is a fraction of a full circle, not of this arc's span. If every chord stays short,
        ' sayi steps down to 9 with step 2π/9 and then exits at 8.
        While devamet = False
            pt1.X = Center.X + _Radius * Math.Cos(0)
            pt1.Y = Center.Y + _Radius * Math.Sin(0)
            pt2.X = Center.X + _Radius * Math.Cos(step1)
            pt2.Y = Center.Y + _Radius * Math.Sin(step1)
            Dim e2 As Vector = pt1 - pt2
            If e2.norm2 < MyLineType.Lenght / 4 Then
                sayi -= 1
                If sayi < 9 Then
                    Exit While
                End If
                step1 = 2 * Math.PI / sayi
            Else
                devamet = True
                Exit While
            End If

        End While

        ' Starting at _StartAngle means that when the loop body never runs, the closing chord
        ' below covers the whole arc.
        sonendangle = _StartAngle
        ' With a step of 2π/9 ≈ 0.698 on a π/2 arc, i takes start and start + 0.698. That gives
        ' two chords, and the closing chord runs from start + 1.396 to the end.
        For i = _StartAngle To _EndAngle - step1 Step step1
            sonendangle = i + step1
            pt1.X = Center.X + _Radius * Math.Cos(i)
            pt1.Y = Center.Y + _Radius * Math.Sin(i)
            pt2.X = Center.X + _Radius * Math.Cos(i + step1)
            pt2.Y = Center.Y + _Radius * Math.Sin(i + step1)
            DrawLine(Me, pt1, pt2, MyLineType, LTscale)
            onsegment = False
        Next
        ' The final chord goes from the last angle the loop reached to _EndAngle. It absorbs both
        ' the short remainder and any iteration lost to floating rounding.
        pt2.X = Center.X + _Radius * Math.Cos(sonendangle)
        pt2.Y = Center.Y + _Radius * Math.Sin(sonendangle)
        pt1.X = Center.X + _Radius * Math.Cos(_EndAngle)
        pt1.Y = Center.Y + _Radius * Math.Sin(_EndAngle)
        DrawLine(Me, pt1, pt2, MyLineType, LTscale)
        ' A filled arc also gets the straight chord between its end points.
        If _Filled Then
            pt2.X = Center.X + _Radius * Math.Cos(_EndAngle)
            pt2.Y = Center.Y + _Radius * Math.Sin(_EndAngle)
            pt1.X = Center.X + _Radius * Math.Cos(_StartAngle)
            pt1.Y = Center.Y + _Radius * Math.Sin(_StartAngle)
            DrawLine(Me, pt1, pt2, MyLineType, LTscale)

        End If

    End Sub


    ''' <summary>
    ''' glBasla and glBitir must be called in pairs. Between them, each two glVertex calls form one
    ''' line segment.
    ''' </summary>
    Public Sub glBasla()
        Gl.glBegin(Gl.GL_LINES)
    End Sub
    Public Sub glBitir()
        Gl.glEnd()
    End Sub
    ''' <summary>
    ''' Fits a circle through the three points with FindCircle_3Point and draws it through DrawArc.
    ''' Nothing is drawn when the fit returns False.
    ''' </summary>
    Public Sub draw3pArc(ByVal P1 As Vector, ByVal p2 As Vector, ByVal p3 As Vector) 'draws arc with 3 point format
        Dim centerPt As Vector
        Dim r As Double
        If FindCircle_3Point(P1, p2, p3, centerPt, r) Then
            Dim xVektor, yVektor As Vector
            xVektor = (p2 - P1).norm
            yVektor = (p3 - P1).norm
            Dim ters As Boolean = False
            ' The Z component of crossProduct decides the order of the points. A negative Z marks
            ' them as reversed, and start and end are then swapped below, so the arc is always
            ' swept from the smaller angle towards the larger.
            Dim crossVec As Vector = xVektor.crossProduct(xVektor, yVektor)
            If crossVec.Z < 0 Then
                ters = True
            End If
            Dim StartAngle, EndAngle, p2Angle As Double
            ' GetAngle returns degrees here. The code adds 360 to it and multiplies by π/180 to
            ' get radians.
            StartAngle = GetAngle(New Vector(1, 0, 0), (P1 - centerPt).norm)
            p2Angle = GetAngle(New Vector(1, 0, 0), (p2 - centerPt).norm)
            EndAngle = GetAngle(New Vector(1, 0, 0), (p3 - centerPt).norm)
            Dim StartAngleRad, EndangleRad As Double

            If ters = False Then
                If StartAngle > EndAngle Then
                    EndAngle += 360
                End If
                StartAngleRad = StartAngle * Math.PI / 180
                EndangleRad = EndAngle * Math.PI / 180
            Else

                If StartAngle > EndAngle Then

                    EndAngle += 360
                End If

                StartAngleRad = EndAngle * Math.PI / 180
                EndangleRad = StartAngle * Math.PI / 180

            End If
            ' After the swap the start can exceed the end. For example, a reversed start of 30°
            ' and end of 300° gives start 300° and end 30°, and end becomes 30° + 360° = 390°.
            If StartAngleRad > EndangleRad Then
                EndangleRad += 2 * Math.PI
            End If
            DrawArc(centerPt, r, StartAngleRad, EndangleRad)
        End If

    End Sub

    ''' <summary>
    ''' Each loop pass emits both ends of a chord. In a LINE_STRIP this repeats the inner vertices
    ''' but traces the same polyline. If the step is 1e-5 or less, only an empty glBegin/glEnd pair
    ''' is issued.
    ''' </summary>
    Public Sub DrawArc(ByVal center As Vector, ByVal _radius As Double, ByVal _StartAngle1 As Double, ByVal _EndAngle1 As Double)
        Gl.glBegin(Gl.GL_LINE_STRIP)
        If _StartAngle1 > _EndAngle1 Then _EndAngle1 += 2 * Math.PI
        Dim pt1, pt2 As Vector
        Dim step1 As Double
        step1 = Math.Abs(_StartAngle1 - _EndAngle1) / segmentsayisi
        If step1 > 0.00001 Then
            Dim sonendangle As Double
            ' sonendangle starts at 0 here, not at the start angle. If the loop does not run, the
            ' last pair below joins the end point to angle 0.
            sonendangle = 0
            For i As Double = _StartAngle1 To _EndAngle1 - step1 Step step1
                sonendangle = i + step1
                pt1.X = center.X + _radius * Math.Cos(i)
                pt1.Y = center.Y + _radius * Math.Sin(i)
                pt2.X = center.X + _radius * Math.Cos(i + step1)
                pt2.Y = center.Y + _radius * Math.Sin(i + step1)
                Gl.glVertex3f(pt1.X, pt1.Y, 0)
                Gl.glVertex3f(pt2.X, pt2.Y, 0)
            Next
            pt2.X = center.X + _radius * Math.Cos(sonendangle)
            pt2.Y = center.Y + _radius * Math.Sin(sonendangle)
            pt1.X = center.X + _radius * Math.Cos(_EndAngle1)
            pt1.Y = center.Y + _radius * Math.Sin(_EndAngle1)
            Gl.glVertex3f(pt1.X, pt1.Y, 0)
            Gl.glVertex3f(pt2.X, pt2.Y, 0)
        End If
        Gl.glEnd()
    End Sub
    ''' <summary>
    ''' Runs KesikliDraw with the entity's own line type. It emits immediately, outside any display
    ''' list.
    ''' </summary>
    Public Sub kesiklicizgigenerate()
        KesikliDraw(MyLineType)
    End Sub
    ''' <summary>
    ''' Preview only: shifts the centre, draws, and restores the centre in Finally, so the entity is
    ''' unchanged even if drawalt throws. With an ID of 0, drawalt emits directly.
    ''' </summary>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Dim tempCenter As Vector = Center
        Center.X += dx
        Center.Y += dy
        Center.Z += dz
        Try
            drawalt()
        Finally
            Center = tempCenter
        End Try
    End Sub
    ''' <summary>
    ''' Only Center changes here. This method does not rebuild the display list or the bounding box.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Center.X += dx
        Center.Y += dy
        Center.Z += dz
    End Sub
    ''' <summary>
    ''' Copies the geometry into a scratch Arc and draws the edited shape. Grip 0 moves the whole
    ''' arc to rawcoord as its new centre. Grips 1, 2 and 3 replace the start, middle and end point
    ''' of a three-point arc. Pt is not read.
    ''' </summary>
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
        Dim arc1 As New Arc
        arc1.Center = Center
        arc1._Radius = _Radius
        arc1._StartAngle = _StartAngle
        arc1._EndAngle = _EndAngle
        Dim startP, midP, endP As New Vector
        Dim Centerpt As Vector
        If GripNo = 0 Then
            Centerpt = rawcoord
        Else
            Centerpt = arc1.Center
        End If
        startP.X = Centerpt.X + arc1._Radius * Math.Cos(arc1._StartAngle)
        startP.Y = Centerpt.Y + arc1._Radius * Math.Sin(arc1._StartAngle)
        Dim MidAngle As Double
        ' For start 1 and end 3, the middle is at 2. The else branch computes (start + end +
        ' 2π)/2. For example, start 5 and end 1 give 5 + 0.6416 + 0.5 = 6.1416, which is the
        ' midpoint of 5 and 1 + 2π.
        If arc1._StartAngle < arc1._EndAngle Then
            midP.X = Centerpt.X + arc1._Radius * Math.Cos((arc1._StartAngle + arc1._EndAngle) / 2)
            midP.Y = Centerpt.Y + arc1._Radius * Math.Sin((arc1._StartAngle + arc1._EndAngle) / 2)
        Else
            MidAngle = (2 * Math.PI - arc1._StartAngle) / 2
            MidAngle = arc1._StartAngle + MidAngle + arc1._EndAngle / 2
            midP.X = Centerpt.X + arc1._Radius * Math.Cos(MidAngle)
            midP.Y = Centerpt.Y + arc1._Radius * Math.Sin(MidAngle)

        End If
        endP.X = Centerpt.X + arc1._Radius * Math.Cos(arc1._EndAngle)
        endP.Y = Centerpt.Y + arc1._Radius * Math.Sin(arc1._EndAngle)
        Select Case GripNo
            Case 0
                Dim lastCenter As Vector = arc1.Center
                arc1.DrawArc(rawcoord, arc1._Radius, arc1._StartAngle, arc1._EndAngle)
            Case 1
                arc1.draw3pArc(rawcoord, midP, endP)
            Case 2
                arc1.draw3pArc(startP, rawcoord, endP)
            Case 3
                arc1.draw3pArc(startP, midP, rawcoord)
        End Select
        arc1 = Nothing
    End Sub
    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
    End Sub
    ''' <summary>
    ''' Builds the text listing. Angles are shown in degrees, so _StartAngle π/2 prints as 90.
    ''' </summary>
    Public Overrides Function GetList() As String
        GetList = vbLf & "  Layer : " & _Layer.Name & vbLf & "  Center Pt: " & Center.ToString & vbLf & "  Radius: " & CStr(_Radius) & vbLf & "  Start Angle: " & CStr(_StartAngle * 180.0 / Math.PI) & vbLf & "  End Angle: " & CStr(_EndAngle * 180.0 / Math.PI) & vbLf
    End Function
    ''' <summary>
    ''' Preview of a rotation about p1 with axis EksenPt2 by Aci through RotateVectorAxis. The
    ''' method rotates the centre and the start, middle and end points, measures the new angles, and
    ''' draws through DrawEkranda. No field changes.
    ''' </summary>
    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        Dim newcenter As Vector = Center - p1
        newcenter = RotateVectorAxis(newcenter, EksenPt2, Aci) + p1
        Dim startP, midP, endP As New Vector
        Dim MidAngle As Double
        startP.X = Center.X + _Radius * Math.Cos(_StartAngle)
        startP.Y = Center.Y + _Radius * Math.Sin(_StartAngle)

        If _StartAngle < _EndAngle Then
            midP.X = Center.X + _Radius * Math.Cos((_StartAngle + _EndAngle) / 2)
            midP.Y = Center.Y + _Radius * Math.Sin((_StartAngle + _EndAngle) / 2)
        Else
            MidAngle = (2 * Math.PI - _StartAngle) / 2
            MidAngle = _StartAngle + MidAngle + _EndAngle / 2
            midP.X = Center.X + _Radius * Math.Cos(MidAngle)
            midP.Y = Center.Y + _Radius * Math.Sin(MidAngle)

        End If
        endP.X = Center.X + _Radius * Math.Cos(_EndAngle)
        endP.Y = Center.Y + _Radius * Math.Sin(_EndAngle)
        startP = RotateVectorAxis(startP - p1, EksenPt2, Aci) + p1
        midP = RotateVectorAxis(midP - p1, EksenPt2, Aci) + p1
        endP = RotateVectorAxis(endP - p1, EksenPt2, Aci) + p1

        Dim newcenter1 As Vector = newcenter
        Dim xvec As Vector = (endP - midP).norm
        Dim yvec As Vector = (startP - midP).norm
        Dim ters As Boolean = False
        ' A negative Z of crossProduct on (end − mid) and (start − mid) means the rotation
        ' reversed the winding. The two angles are then swapped so the sweep still runs from start
        ' to end.
        Dim crossvec As Vector = xvec.crossProduct(xvec, yvec)
        If crossvec.Z < 0 Then
            ters = True
        End If
        Dim StartAngle, EndAngle As Double
        Dim xekseni As New Vector(1, 0, 0)
        Dim dirpt1 As Vector = (startP - newcenter1).norm
        ' Acos returns 0 to π. A negative Y flips the result to 2π − a so the full circle is
        ' covered. For example, direction (0, −1) gives π/2, which becomes 3π/2.
        StartAngle = Math.Acos(xekseni.dot_product(xekseni, dirpt1))
        If dirpt1.Y < 0 Then
            StartAngle = 2 * Math.PI - StartAngle
        End If
        Dim dirpt2 As Vector = (endP - newcenter1).norm
        EndAngle = Math.Acos(xekseni.dot_product(xekseni, dirpt2))
        If dirpt2.Y < 0 Then
            EndAngle = 2 * Math.PI - EndAngle
        End If
        If ters = True Then
            Dim tempswap As Double = StartAngle
            StartAngle = EndAngle
            EndAngle = tempswap
        End If
        DrawEkranda(newcenter, StartAngle, EndAngle)
    End Sub
    ''' <summary>
    ''' Same geometry as Rotate, but the results are stored. Center is set before the angles are
    ''' measured so that they are taken from the new centre. BBoxupdate runs before regen, and both
    ''' normalize the new angles.
    ''' </summary>
    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        Dim newcenter As Vector = Center - p1
        newcenter = RotateVectorAxis(newcenter, EksenPt2, Aci) + p1

        Dim startP, midP, endP As New Vector
        Dim MidAngle As Double
        startP.X = Center.X + _Radius * Math.Cos(_StartAngle)
        startP.Y = Center.Y + _Radius * Math.Sin(_StartAngle)

        If _StartAngle < _EndAngle Then
            midP.X = Center.X + _Radius * Math.Cos((_StartAngle + _EndAngle) / 2)
            midP.Y = Center.Y + _Radius * Math.Sin((_StartAngle + _EndAngle) / 2)
        Else
            MidAngle = (2 * Math.PI - _StartAngle) / 2
            MidAngle = _StartAngle + MidAngle + _EndAngle / 2
            midP.X = Center.X + _Radius * Math.Cos(MidAngle)
            midP.Y = Center.Y + _Radius * Math.Sin(MidAngle)
        End If
        endP.X = Center.X + _Radius * Math.Cos(_EndAngle)
        endP.Y = Center.Y + _Radius * Math.Sin(_EndAngle)
        startP = RotateVectorAxis(startP - p1, EksenPt2, Aci) + p1
        midP = RotateVectorAxis(midP - p1, EksenPt2, Aci) + p1
        endP = RotateVectorAxis(endP - p1, EksenPt2, Aci) + p1
        Center = newcenter

        Dim xvec As Vector = (endP - midP).norm
        Dim yvec As Vector = (startP - midP).norm
        Dim ters As Boolean = False
        Dim crossvec As Vector = xvec.crossProduct(xvec, yvec)
        If crossvec.Z < 0 Then
            ters = False
        End If
        Dim StartAngle, EndAngle As Double
        Dim xekseni As New Vector(1, 0, 0)
        Dim dirpt1 As Vector = (startP - Center).norm
        StartAngle = Math.Acos(xekseni.dot_product(xekseni, dirpt1))
        If dirpt1.Y < 0 Then
            StartAngle = 2 * Math.PI - StartAngle
        End If
        Dim dirpt2 As Vector = (endP - Center).norm
        EndAngle = Math.Acos(xekseni.dot_product(xekseni, dirpt2))
        If dirpt2.Y < 0 Then
            EndAngle = 2 * Math.PI - EndAngle
        End If
        If ters = True Then
            Dim tempswap As Double = StartAngle
            StartAngle = EndAngle
            EndAngle = tempswap
        End If
        _StartAngle = StartAngle
        _EndAngle = EndAngle
        Center = newcenter
        BBoxupdate()
        regen()

    End Sub
    ''' <summary>
    ''' Preview of a reflection across the line through p1 and p2. u is the projection parameter of
    ''' the centre on that line, and midPt is the foot of the perpendicular. The new centre is
    ''' lenght1 further along the direction from the centre to the foot. If p1 equals p2, the
    ''' denominator is 0 and u becomes NaN or infinite.
    ''' </summary>
    Public Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim newcenter As Vector = Center
        ' Worked case: p1 (0,0,0), p2 (1,0,0) and centre (2,3,0) give u = 2/1 = 2 and a foot at
        ' (2,0,0).
        Dim u As Double = ((newcenter.X - p1.X) * (p2.X - p1.X) + (newcenter.Y - p1.Y) * (p2.Y - p1.Y) + (newcenter.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        Dim midPt As New Vector(p1.X + u * (p2.X - p1.X), p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
        Dim lenght1 As Double = (newcenter - midPt).norm2
        Dim dirVec As Vector = (midPt - newcenter).norm
        Dim newCenterPoint1 As Vector = midPt + dirVec * lenght1

        Dim startP, midP, endP As New Vector
        Dim MidAngle As Double
        Dim NewAngle1, NewAngle2 As Double

        If TypeAlt = EntityType.Arc Then 'if arc
            startP.X = Center.X + _Radius * Math.Cos(_StartAngle)
            startP.Y = Center.Y + _Radius * Math.Sin(_StartAngle)
            If _StartAngle < _EndAngle Then
                midP.X = Center.X + _Radius * Math.Cos((_StartAngle + _EndAngle) / 2)
                midP.Y = Center.Y + _Radius * Math.Sin((_StartAngle + _EndAngle) / 2)
            Else
                MidAngle = (2 * Math.PI - _StartAngle) / 2
                MidAngle = _StartAngle + MidAngle + _EndAngle / 2
                midP.X = Center.X + _Radius * Math.Cos(MidAngle)
                midP.Y = Center.Y + _Radius * Math.Sin(MidAngle)
            End If
            endP.X = Center.X + _Radius * Math.Cos(_EndAngle)
            endP.Y = Center.Y + _Radius * Math.Sin(_EndAngle)

            ' The start, middle and end points are reflected one by one with the same projection
            ' formula. The angles are then measured around the reflected centre.
            newcenter = startP
            u = ((newcenter.X - p1.X) * (p2.X - p1.X) + (newcenter.Y - p1.Y) * (p2.Y - p1.Y) + (newcenter.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
            midPt = New Vector(p1.X + u * (p2.X - p1.X), p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
            lenght1 = (newcenter - midPt).norm2
            dirVec = (midPt - newcenter).norm
            startP = midPt + dirVec * lenght1

            newcenter = midP
            u = ((newcenter.X - p1.X) * (p2.X - p1.X) + (newcenter.Y - p1.Y) * (p2.Y - p1.Y) + (newcenter.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
            midPt = New Vector(p1.X + u * (p2.X - p1.X), p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
            lenght1 = (newcenter - midPt).norm2
            dirVec = (midPt - newcenter).norm
            midP = midPt + dirVec * lenght1

            newcenter = endP
            u = ((newcenter.X - p1.X) * (p2.X - p1.X) + (newcenter.Y - p1.Y) * (p2.Y - p1.Y) + (newcenter.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
            midPt = New Vector(p1.X + u * (p2.X - p1.X), p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
            lenght1 = (newcenter - midPt).norm2
            dirVec = (midPt - newcenter).norm
            endP = midPt + dirVec * lenght1

            Dim xvec As Vector = (endP - midP).norm
            Dim yvec As Vector = (startP - midP).norm
            Dim ters As Boolean = False
            Dim crossvec As Vector = xvec.crossProduct(xvec, yvec)
            ' A reflection reverses winding, and the cross-product test detects it. The two angles
            ' are then swapped so the drawn sweep keeps going from the smaller angle.
            If crossvec.Z < 0 Then
                ters = True
            End If
            Dim xekseni As New Vector(1, 0, 0)
            Dim dirpt1 As Vector = (startP - newCenterPoint1).norm
            NewAngle1 = Math.Acos(xekseni.dot_product(xekseni, dirpt1))
            If dirpt1.Y < 0 Then
                NewAngle1 = 2 * Math.PI - NewAngle1
            End If
            Dim dirpt2 As Vector = (endP - newCenterPoint1).norm
            NewAngle2 = Math.Acos(xekseni.dot_product(xekseni, dirpt2))
            If dirpt2.Y < 0 Then
                NewAngle2 = 2 * Math.PI - NewAngle2
            End If
            If ters = True Then
                Dim tempswap As Double = NewAngle1
                NewAngle1 = NewAngle2
                NewAngle2 = tempswap
            End If
        End If
        ' For TypeAlt values other than EntityType.Arc, NewAngle1 and NewAngle2 stay 0, so DrawEkranda returns
        ' without drawing anything.
        DrawEkranda(newCenterPoint1, NewAngle1, NewAngle2)

    End Sub
    ''' <summary>
    ''' Same reflection as Mirror, but the results are stored. For TypeAlt values other than
    ''' EntityType.Arc, only the centre moves. The bounding box and display list are rebuilt at the
    ''' end.
    ''' </summary>
    Public Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim newcenter As Vector = Center
        Dim u As Double = ((newcenter.X - p1.X) * (p2.X - p1.X) + (newcenter.Y - p1.Y) * (p2.Y - p1.Y) + (newcenter.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        Dim midPt As New Vector(p1.X + u * (p2.X - p1.X), p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
        Dim lenght1 As Double = (newcenter - midPt).norm2
        Dim dirVec As Vector = (midPt - newcenter).norm
        Dim newCenterPoint1 As Vector = midPt + dirVec * lenght1

        Dim startP, midP, endP As New Vector
        Dim MidAngle As Double
        Dim NewAngle1, NewAngle2 As Double


        If TypeAlt = EntityType.Arc Then 'if arc
            startP.X = Center.X + _Radius * Math.Cos(_StartAngle)
            startP.Y = Center.Y + _Radius * Math.Sin(_StartAngle)
            If _StartAngle < _EndAngle Then
                midP.X = Center.X + _Radius * Math.Cos((_StartAngle + _EndAngle) / 2)
                midP.Y = Center.Y + _Radius * Math.Sin((_StartAngle + _EndAngle) / 2)
            Else
                MidAngle = (2 * Math.PI - _StartAngle) / 2
                MidAngle = _StartAngle + MidAngle + _EndAngle / 2
                midP.X = Center.X + _Radius * Math.Cos(MidAngle)
                midP.Y = Center.Y + _Radius * Math.Sin(MidAngle)
            End If
            endP.X = Center.X + _Radius * Math.Cos(_EndAngle)
            endP.Y = Center.Y + _Radius * Math.Sin(_EndAngle)

            newcenter = startP
            u = ((newcenter.X - p1.X) * (p2.X - p1.X) + (newcenter.Y - p1.Y) * (p2.Y - p1.Y) + (newcenter.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
            midPt = New Vector(p1.X + u * (p2.X - p1.X), p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
            lenght1 = (newcenter - midPt).norm2
            dirVec = (midPt - newcenter).norm
            startP = midPt + dirVec * lenght1

            newcenter = midP
            u = ((newcenter.X - p1.X) * (p2.X - p1.X) + (newcenter.Y - p1.Y) * (p2.Y - p1.Y) + (newcenter.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
            midPt = New Vector(p1.X + u * (p2.X - p1.X), p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
            lenght1 = (newcenter - midPt).norm2
            dirVec = (midPt - newcenter).norm
            midP = midPt + dirVec * lenght1

            newcenter = endP
            u = ((newcenter.X - p1.X) * (p2.X - p1.X) + (newcenter.Y - p1.Y) * (p2.Y - p1.Y) + (newcenter.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
            midPt = New Vector(p1.X + u * (p2.X - p1.X), p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
            lenght1 = (newcenter - midPt).norm2
            dirVec = (midPt - newcenter).norm
            endP = midPt + dirVec * lenght1

            Dim xvec As Vector = (endP - midP).norm
            Dim yvec As Vector = (startP - midP).norm
            Dim ters As Boolean = False
            Dim crossvec As Vector = xvec.crossProduct(xvec, yvec)
            If crossvec.Z < 0 Then
                ters = True
            End If
            Dim xekseni As New Vector(1, 0, 0)
            Dim dirpt1 As Vector = (startP - newCenterPoint1).norm
            NewAngle1 = Math.Acos(xekseni.dot_product(xekseni, dirpt1))
            If dirpt1.Y < 0 Then
                NewAngle1 = 2 * Math.PI - NewAngle1
            End If
            Dim dirpt2 As Vector = (endP - newCenterPoint1).norm
            NewAngle2 = Math.Acos(xekseni.dot_product(xekseni, dirpt2))
            If dirpt2.Y < 0 Then
                NewAngle2 = 2 * Math.PI - NewAngle2
            End If
            If ters = True Then
                Dim tempswap As Double = NewAngle1
                NewAngle1 = NewAngle2
                NewAngle2 = tempswap
            End If
            _StartAngle = NewAngle1
            _EndAngle = NewAngle2
        End If
        Center = newCenterPoint1
        BBoxupdate()
        regen()
    End Sub
    ''' <summary>
    ''' The new centre is p1 plus the distance to p1 times the per-axis-scaled direction. For
    ''' example, p1 at the origin, a centre at (2,1,0) and a factor of (3,3,1) give (6,3,0). Only
    ''' sFactor.X scales the radius.
    ''' </summary>
    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)
        Dim dirVec As Vector = (Center - p1).norm
        Dim newmerkez As Vector = p1 + (Center - p1).Lenght * New Vector(dirVec.X * sFactor.X, dirVec.Y * sFactor.Y, dirVec.Z * sFactor.Z)
        Center = newmerkez
        _Radius *= sFactor.X
        BBoxupdate()
        regen()
    End Sub
    ''' <summary>
    ''' Draws one red 5-pixel point: 1 is the centre, 2 the start and 3 the end. Other numbers
    ''' produce an empty batch. This numbering differs from MoveGrip's, where 0 is the centre and
    ''' 1–3 are start, middle and end. The point size is left at 5.
    ''' </summary>
    Public Sub gripDraw(ByVal gripno As Integer)
        Gl.glColor3f(1, 0, 0)
        Gl.glPointSize(5)
        Gl.glBegin(Gl.GL_POINTS)
        Select Case gripno
            Case 1
                Gl.glVertex3f(Center.X, Center.Y, 0)
            Case 2
                Dim pt As Vector
                pt = Center + New Vector(_Radius * Math.Cos(_StartAngle), _Radius * Math.Sin(_StartAngle), 0)
                Gl.glVertex3f(pt.X, pt.Y, 0)
            Case 3
                Dim pt As Vector
                pt = Center + New Vector(_Radius * Math.Cos(_EndAngle), _Radius * Math.Sin(_EndAngle), 0)
                Gl.glVertex3f(pt.X, pt.Y, 0)

        End Select
        Gl.glEnd()
    End Sub
    ''' <summary>
    ''' MemberwiseClone makes a shallow copy. Object fields such as _Fillcolor are shared with the
    ''' copy, not duplicated; the copy gets a colour of its own, since SetProperties changes the
    ''' colour's index in place.
    ''' </summary>
    Public Overrides Sub Clone(ByRef Obj As Entity)
        Obj = CType(Me.MemberwiseClone(), Arc)
        Obj._Color = If(_Color.UseTrueColor, New AciColor(_Color.R, _Color.G, _Color.B), New AciColor(_Color.Index))
    End Sub
    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)
    End Sub
    ''' <summary>
    ''' Converts the enum to Integer for UpdateEntityLineWeight together with the layer. regen then
    ''' recompiles so that the list reflects the new weight.
    ''' </summary>
    Public Overrides Sub LineWeightUpdate()
        Dim lw1 As Integer = CInt(Me._LineWeight)
        UpdateEntityLineWeight(Me, Me._Layer, lw1)
        regen()
    End Sub
    ''' <summary>
    ''' Draws the arc onto a GDI+ surface. Each point maps to (x·scale.X − Pan.X, −(y·scale.Y −
    ''' Pan.Y)), where the sign flip suits GDI+'s downward Y axis. For example, (10, 5) with scale 2
    ''' and pan (4, 6) becomes (16, −4).
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        Dim mypointX, mypointY As Single
        Dim Ptx As Vector
        Dim pt1, pt2 As Vector
        Dim i As Double
        Dim step1 As Double
        Dim LTscale As Double
        Dim onsegment As Boolean
        Dim sonendangle As Double

        ' Local copies keep printing from changing the stored angles, which KesikliDraw does not
        ' avoid.
        Dim startAngl As Double = _StartAngle
        Dim EndAng As Double = _EndAngle
        If startAngl > EndAng Then
            EndAng += 2 * Math.PI
        End If
        step1 = (EndAng - startAngl) / segmentsayisi
        Dim ArcPointList As New System.Collections.Generic.List(Of PointF)
        If step1 > 0.00001 Then
            If Me.MyLineType.segments.Count = 0 Then
                ' The end point may be missed because of Double rounding, so it is appended after
                ' the loop.
                For i = startAngl To EndAng Step step1
                    Ptx.X = Center.X + _Radius * Math.Cos(i)
                    Ptx.Y = Center.Y + _Radius * Math.Sin(i)
                    mypointX = CSng(Ptx.X * scale1.X - Panpt.X)
                    mypointY = CSng(Ptx.Y * scale1.Y - Panpt.Y)
                    ArcPointList.Add(New PointF(mypointX, -mypointY))
                    onsegment = True
                Next
                Ptx.X = Center.X + _Radius * Math.Cos(EndAng)
                Ptx.Y = Center.Y + _Radius * Math.Sin(EndAng)
                mypointX = CSng(Ptx.X * scale1.X - Panpt.X)
                mypointY = CSng(Ptx.Y * scale1.Y - Panpt.Y)
                ArcPointList.Add(New PointF(mypointX, -mypointY))


                ' A filled arc closes through the centre, so FillPolygon paints a wedge.
                If Me._Filled = True Then
                    Ptx.X = Center.X
                    Ptx.Y = Center.Y
                    mypointX = CSng(Ptx.X * scale1.X - Panpt.X)
                    mypointY = CSng(Ptx.Y * scale1.Y - Panpt.Y)
                    ArcPointList.Add(New PointF(mypointX, -mypointY))
                End If
                Dim points1() As PointF = ArcPointList.ToArray
                If Me._Filled = False Then
                    Gr.DrawLines(pen1, points1)
                Else
                    ' The alpha goes through CInt, which rounds halves to even. For example, 0.5 ×
                    ' 255 = 127.5 becomes 128. A fill index of 0 or 256 switches to
                    ' ColorFillDrawing, and ZeminRenksiz forces black.
                    Dim renk1 As Color = Color.FromArgb(CInt(Me._alpha * 255), CInt(Me._Fillcolor.gl_r * 255), CInt(Me._Fillcolor.gl_g * 255), CInt(Me._Fillcolor.gl_b * 255))
                    Select Case Me._Fillcolor.Index
                        Case 0, 256
                            renk1 = Color.FromArgb(CInt(Me._alpha * 255), CInt(ColorFillDrawing.gl_r * 255), CInt(ColorFillDrawing.gl_g * 255), CInt(ColorFillDrawing.gl_b * 255))

                    End Select
                    If ActiveDoc1.ZeminRenksiz = True Then
                        renk1 = Color.Black
                    End If
                    Gr.FillPolygon(New SolidBrush(renk1), points1)
                    If Me._Border = True Then
                        Gr.DrawLines(pen1, points1)
                    End If
                End If
            Else
                ' With a patterned line type, the fill polygon omits the centre, so the area
                ' between the arc and its chord is filled. The chords are then patterned through
                ' DrawLine.
                If Me._Filled = True Then
                    For i = startAngl To EndAng - step1 Step step1
                        Ptx.X = Center.X + _Radius * Math.Cos(i)
                        Ptx.Y = Center.Y + _Radius * Math.Sin(i)
                        mypointX = CSng(Ptx.X * scale1.X - Panpt.X)
                        mypointY = CSng(Ptx.Y * scale1.Y - Panpt.Y)
                        ArcPointList.Add(New PointF(mypointX, -mypointY))
                        onsegment = True
                    Next
                    Ptx.X = Center.X + _Radius * Math.Cos(EndAng)
                    Ptx.Y = Center.Y + _Radius * Math.Sin(EndAng)
                    mypointX = CSng(Ptx.X * scale1.X - Panpt.X)
                    mypointY = CSng(Ptx.Y * scale1.Y - Panpt.Y)
                    ArcPointList.Add(New PointF(mypointX, -mypointY))

                    Dim points1() As PointF = ArcPointList.ToArray

                    Dim renk1 As Color = RenkToColorPen(Me._Fillcolor, pen1)
                    If ActiveDoc1.ZeminRenksiz = True Then
                        renk1 = Color.Black
                    End If
                    Gr.FillPolygon(New SolidBrush(renk1), points1)
                End If
                Dim CizgiTip As CizgiTipi
                CizgiTip = Me.MyLineType

                LTscale = Me.LinetypeScale * Me.MyLineType.LineTypeScale
                If LTscale = 0 Then
                    LTscale = 1
                End If
                chy = 1
                chz = 0
                sonendangle = 0
                chy = 1
                chz = 0
                ' Same chord walk as KesikliDraw. The last pass stops one step early and the chord
                ' after the loop finishes the arc.
                For i = startAngl To EndAng - step1 Step step1
                    sonendangle = i + step1
                    pt1.X = Center.X + _Radius * Math.Cos(i)
                    pt1.Y = Center.Y + _Radius * Math.Sin(i)

                    pt2.X = Center.X + _Radius * Math.Cos(i + step1)
                    pt2.Y = Center.Y + _Radius * Math.Sin(i + step1)
                    DrawLine(pt1, pt2, CizgiTip, LTscale, Gr, pen1, Panpt, scale1)
                    onsegment = False
                Next
                pt2.X = Center.X + _Radius * Math.Cos(sonendangle)
                pt2.Y = Center.Y + _Radius * Math.Sin(sonendangle)
                pt1.X = Center.X + _Radius * Math.Cos(_EndAngle)
                pt1.Y = Center.Y + _Radius * Math.Sin(_EndAngle)
                DrawLine(pt1, pt2, CizgiTip, LTscale, Gr, pen1, Panpt, scale1)
                If Me._Filled = True Then
                    pt2.X = Center.X + _Radius * Math.Cos(EndAng)
                    pt2.Y = Center.Y + _Radius * Math.Sin(EndAng)
                    pt1.X = Center.X + _Radius * Math.Cos(startAngl)
                    pt1.Y = Center.Y + _Radius * Math.Sin(startAngl)
                    DrawLine(pt1, pt2, CizgiTip, LTscale, Gr, pen1, Panpt, scale1)
                End If
            End If

        End If
        ArcPointList = Nothing

    End Sub

    ''' <summary>
    ''' The fixed order is colour index, layer, line type, line type scale, line weight.
    ''' SetProperties reads the same positions, so both methods must change together.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As ArrayList)
        Dim prop1 As New ArrayList

        prop1.Add(Me._Color.Index)
        prop1.Add(Me.Layer)
        prop1.Add(MyLineType)
        prop1.Add(LinetypeScale)
        prop1.Add(Me._LineWeight)
        Prop = prop1
    End Sub

    ''' <summary>
    ''' A position whose text equals GeneralPropChar is left as it is. This lets a multi-selection
    ''' edit only the fields the user changed. The colour index is written into the existing
    ''' AciColor object.
    ''' </summary>
    Public Overrides Sub SetProperties(ByVal Prop As ArrayList)
        If Prop(0).ToString <> GeneralPropChar Then
            Me._Color.Index = CShort(Prop(0))
        End If
        If Prop(1).ToString <> GeneralPropChar Then
            Me.Layer = CStr(Prop(1))
        End If
        If Prop(2).ToString <> GeneralPropChar Then

            Me.MyLineType = CType(Prop(2), CizgiTipi)
        End If
        If Prop(3).ToString <> GeneralPropChar Then
            Me.LinetypeScale = CDbl(Prop(3))
        End If
        If Prop(4).ToString <> GeneralPropChar Then
            Me._LineWeight = CType(Prop(4), LineWeight)
        End If

    End Sub
    ''' <summary>
    ''' Returns the start, middle and end points of circ1 through the ByRef parameters. Only X and Y
    ''' are assigned, so Z keeps the caller's value. The middle uses the same two-case formula as
    ''' MoveGrip.
    ''' </summary>
    Public Sub Find3pFromCircle(ByVal circ1 As Arc, ByRef p1 As Vector, ByRef p2 As Vector, ByRef p3 As Vector)

        p1.X = circ1.Center.X + circ1._Radius * Math.Cos(circ1._StartAngle)
        p1.Y = circ1.Center.Y + circ1._Radius * Math.Sin(circ1._StartAngle)
        Dim midAngle As Double
        If circ1._StartAngle < circ1._EndAngle Then
            p2.X = circ1.Center.X + circ1._Radius * Math.Cos((circ1._StartAngle + circ1._EndAngle) / 2)
            p2.Y = circ1.Center.Y + circ1._Radius * Math.Sin((circ1._StartAngle + circ1._EndAngle) / 2)
        Else
            midAngle = (2 * Math.PI - circ1._StartAngle) / 2
            midAngle = circ1._StartAngle + midAngle + circ1._EndAngle / 2
            p2.X = circ1.Center.X + circ1._Radius * Math.Cos(midAngle)
            p2.Y = circ1.Center.Y + circ1._Radius * Math.Sin(midAngle)
        End If
        p3.X = circ1.Center.X + circ1._Radius * Math.Cos(circ1._EndAngle)
        p3.Y = circ1.Center.Y + circ1._Radius * Math.Sin(circ1._EndAngle)
    End Sub


    ''' <summary>
    ''' Same fit and orientation logic as draw3pArc, but the resulting centre, radius and angles are
    ''' stored in the fields. When FindCircle_3Point returns False, the arc keeps its previous
    ''' geometry.
    ''' </summary>
    Public Sub FindCircleFrom3p(ByVal p1 As Vector, ByVal p2 As Vector, ByVal p3 As Vector)
        Dim centerPt As Vector = New Vector(0, 0, 0)
        Dim r As Double
        If FindCircle_3Point(p1, p2, p3, centerPt, r) Then
            Dim xVektor, yVektor As Vector
            xVektor = (p2 - p1).norm
            yVektor = (p3 - p1).norm
            Dim ters As Boolean = False
            Dim crossVec As Vector = xVektor.crossProduct(xVektor, yVektor)
            If crossVec.Z < 0 Then
                ters = True
            End If
            Dim StartAngle, EndAngle, p2Angle As Double
            StartAngle = GetAngle(New Vector(1, 0, 0), (p1 - centerPt).norm)

            p2Angle = GetAngle(New Vector(1, 0, 0), (p2 - centerPt).norm)
            EndAngle = GetAngle(New Vector(1, 0, 0), (p3 - centerPt).norm)
            Dim StartAngleRad, EndangleRad As Double

            If ters = False Then
                If StartAngle > EndAngle Then

                    EndAngle += 360
                End If
                StartAngleRad = StartAngle * Math.PI / 180
                EndangleRad = EndAngle * Math.PI / 180
            Else

                If StartAngle > EndAngle Then

                    EndAngle += 360
                End If

                StartAngleRad = EndAngle * Math.PI / 180
                EndangleRad = StartAngle * Math.PI / 180

            End If
            If StartAngleRad > EndangleRad Then
                EndangleRad += 2 * Math.PI
            End If
            _Radius = r
            Me.Center = centerPt
            _StartAngle = StartAngleRad
            _EndAngle = EndangleRad
            regen()
            BBoxupdate()
        End If
    End Sub
    ''' <summary>The radius under the name intersection_line_circle reads.</summary>
    <Browsable(False)>
    Public ReadOnly Property radius() As Double
        Get
            Return _Radius
        End Get
    End Property
    <DisplayName("Radius")> _
    <CategoryAttribute("Geometry Size"), _
    DefaultValueAttribute("1.0")> <System.ComponentModel.ReadOnly(False)> _
    Public Property cRadius() As Double
        Get
            ' The getter rounds to 4 decimals. The setter takes any value unchecked and rebuilds
            ' the list and the box.
            Return Math.Round(_Radius, 4)
        End Get
        Set(ByVal Value As Double)
            _Radius = Value
            regen()
            BBoxupdate()
        End Set
    End Property
    <DisplayName("Start X")> _
    <CategoryAttribute("Geometry Endpoints"), _
    DefaultValueAttribute("1.0")> <System.ComponentModel.ReadOnly(False)> _
    Public Property Start_X() As Double
        Get
            ' Coordinates are shown relative to the UCS origin: the origin is added on read and
            ' subtracted on write. For example, an origin of (10, 0) shows a stored start X of 2
            ' as 12, and entering 15 stores 5. loc is an Object, so .X is resolved at run time.
            Dim pt As Vector = Center + New Vector(_Radius * Math.Cos(_StartAngle), _Radius * Math.Sin(_StartAngle), 0)
            Dim loc As Object = ActiveDoc1.CD.CurrentUCS.OriginPoint
            Return Math.Round(pt.X + loc.X, 4)
        End Get
        Set(ByVal value As Double)
            ' Any exception while refitting is caught and discarded, and the arc then keeps
            ' whatever state it had reached.
            Try

                Dim pt As Vector = Center + New Vector(_Radius * Math.Cos(_StartAngle), _Radius * Math.Sin(_StartAngle), 0)

                ' The setter rebuilds the arc through the moved start, the current middle at
                ' (start + end)/2, and the unchanged end. It then calls FindCircleFrom3p, which
                ' sets the radius and angles.
                Dim ptmid As Vector = Center + New Vector(_Radius * Math.Cos((_StartAngle + _EndAngle) / 2), _Radius * Math.Sin((_StartAngle + _EndAngle) / 2), 0)

                Dim pt2 As Vector = Center + New Vector(_Radius * Math.Cos(_EndAngle), _Radius * Math.Sin(_EndAngle), 0)
                Dim loc As Object = ActiveDoc1.CD.CurrentUCS.OriginPoint
                pt.X = value - loc.X
                FindCircleFrom3p(pt, ptmid, pt2)
                regen()
                BBoxupdate()
            Catch ex As Exception

            End Try
        End Set
    End Property
    <DisplayName("Start Y")> _
    <CategoryAttribute("Geometry Endpoints"), _
    DefaultValueAttribute("1.0")> <System.ComponentModel.ReadOnly(False)> _
    Public Property Start_Y() As Double
        Get
            Dim pt As Vector = Center + New Vector(_Radius * Math.Cos(_StartAngle), _Radius * Math.Sin(_StartAngle), 0)
            Dim loc As Object = ActiveDoc1.CD.CurrentUCS.OriginPoint
            Return Math.Round(pt.Y + loc.Y, 4)
        End Get
        Set(ByVal value As Double)
            ' Same refit as Start_X, applied to Y, but without the Try block, so exceptions reach
            ' the caller.
            Dim pt As Vector = Center + New Vector(_Radius * Math.Cos(_StartAngle), _Radius * Math.Sin(_StartAngle), 0)

            Dim ptmid As Vector = Center + New Vector(_Radius * Math.Cos((_StartAngle + _EndAngle) / 2), _Radius * Math.Sin((_StartAngle + _EndAngle) / 2), 0)

            Dim pt2 As Vector = Center + New Vector(_Radius * Math.Cos(_EndAngle), _Radius * Math.Sin(_EndAngle), 0)
            Dim loc As Object = ActiveDoc1.CD.CurrentUCS.OriginPoint
            pt.Y = value - loc.Y
            FindCircleFrom3p(pt, ptmid, pt2)
            regen()
            BBoxupdate()
        End Set
    End Property
    <DisplayName("Start Z")> _
    <CategoryAttribute("Geometry Endpoints"), _
    DefaultValueAttribute("1.0")> <System.ComponentModel.ReadOnly(False)> _
    Public Property Start_Z() As Double
        Get
            ' The vector added to Center has Z 0, so this returns Center.Z rounded.
            Dim pt As Vector = Center + New Vector(_Radius * Math.Cos(_StartAngle), _Radius * Math.Sin(_StartAngle), 0)
            Return Math.Round(pt.Z, 4)
        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    <DisplayName("Center X")> _
    <CategoryAttribute("Geometry Center"), _
    DefaultValueAttribute("1.0")> <System.ComponentModel.ReadOnly(False)> _
    Public Property Center_X() As Double
        Get
            Dim loc As Object = ActiveDoc1.CD.CurrentUCS.OriginPoint
            Return Math.Round(Me.Center.X + loc.X, 4)
        End Get
        Set(ByVal value As Double)
            Dim loc As Object = ActiveDoc1.CD.CurrentUCS.OriginPoint
            ' Only the centre moves. The radius and angles are kept, so the whole arc shifts with
            ' it.
            Me.Center.X = value - loc.X
            regen()
            BBoxupdate()
        End Set
    End Property
    <DisplayName("Center Y")> _
    <CategoryAttribute("Geometry Center"), _
    DefaultValueAttribute("1.0")> <System.ComponentModel.ReadOnly(False)> _
    Public Property Center_Y() As Double
        Get
            Dim loc As Object = ActiveDoc1.CD.CurrentUCS.OriginPoint
            Return Math.Round(Me.Center.Y + loc.Y, 4)
        End Get
        Set(ByVal value As Double)
            Dim loc As Object = ActiveDoc1.CD.CurrentUCS.OriginPoint
            Me.Center.Y = value - loc.Y
            regen()
            BBoxupdate()
        End Set
    End Property


    <DisplayName("Center Z")> _
    <CategoryAttribute("Geometry Center"), _
    DefaultValueAttribute("1.0")> <System.ComponentModel.ReadOnly(False)> _
    Public Property Center_Z() As Double
        Get
            Return Math.Round(Me.Center.Z, 4)

        End Get
        Set(ByVal value As Double)

            Me.Center.Z = value

            regen()
        End Set
    End Property

    <DisplayName("End X")> _
    <CategoryAttribute("Geometry Endpoints"), _
    DefaultValueAttribute("1.0")> <System.ComponentModel.ReadOnly(False)> _
    Public Property End_X() As Double
        Get
            Dim pt As Vector = Center + New Vector(_Radius * Math.Cos(_EndAngle), _Radius * Math.Sin(_EndAngle), 0)
            Dim loc As Object = ActiveDoc1.CD.CurrentUCS.OriginPoint
            Return Math.Round(pt.X + loc.X, 4)
        End Get
        Set(ByVal value As Double)
            ' Moves the end point in X and refits through the current start and middle with
            ' FindCircleFrom3p.
            Dim pt As Vector = Center + New Vector(_Radius * Math.Cos(_StartAngle), _Radius * Math.Sin(_StartAngle), 0)

            Dim ptmid As Vector = Center + New Vector(_Radius * Math.Cos((_StartAngle + _EndAngle) / 2), _Radius * Math.Sin((_StartAngle + _EndAngle) / 2), 0)

            Dim pt2 As Vector = Center + New Vector(_Radius * Math.Cos(_EndAngle), _Radius * Math.Sin(_EndAngle), 0)
            Dim loc As Object = ActiveDoc1.CD.CurrentUCS.OriginPoint
            pt2.X = value - loc.X
            FindCircleFrom3p(pt, ptmid, pt2)
            regen()
            BBoxupdate()
        End Set
    End Property
    <DisplayName("End Y")> _
    <CategoryAttribute("Geometry Endpoints"), _
    DefaultValueAttribute("1.0")> <System.ComponentModel.ReadOnly(False)> _
    Public Property End_Y() As Double
        Get
            Dim pt As Vector = Center + New Vector(_Radius * Math.Cos(_EndAngle), _Radius * Math.Sin(_EndAngle), 0)
            Dim loc As Object = ActiveDoc1.CD.CurrentUCS.OriginPoint
            Return Math.Round(pt.Y + loc.Y, 4)
        End Get
        Set(ByVal value As Double)
            Dim pt As Vector = Center + New Vector(_Radius * Math.Cos(_StartAngle), _Radius * Math.Sin(_StartAngle), 0)

            Dim ptmid As Vector = Center + New Vector(_Radius * Math.Cos((_StartAngle + _EndAngle) / 2), _Radius * Math.Sin((_StartAngle + _EndAngle) / 2), 0)

            Dim pt2 As Vector = Center + New Vector(_Radius * Math.Cos(_EndAngle), _Radius * Math.Sin(_EndAngle), 0)
            Dim loc As Object = ActiveDoc1.CD.CurrentUCS.OriginPoint
            ' Same refit as End_X, applied to Y.
            pt2.Y = value - loc.Y
            FindCircleFrom3p(pt, ptmid, pt2)
            regen()
            BBoxupdate()
        End Set
    End Property

    <DisplayName("End Z")> _
    <CategoryAttribute("Geometry Endpoints"), _
    DefaultValueAttribute("1.0")> <System.ComponentModel.ReadOnly(False)> _
    Public Property End_Z() As Double
        Get
            Dim pt As Vector = Center + New Vector(_Radius * Math.Cos(_EndAngle), _Radius * Math.Sin(_EndAngle), 0)
            Return Math.Round(pt.Z, 4)
        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    <DisplayName("Start Angle")> _
    <CategoryAttribute("Geometry Angle"), _
    DefaultValueAttribute("1.0")> <System.ComponentModel.ReadOnly(False)> _
    Public Property StartAngleProp() As Double
        Get
            ' Subtracts 2π once when the stored angle is above 2π, then converts to degrees. For
            ' example, 7 rad becomes 0.7168 rad, shown as 41.0705.
            Dim tempangle As Double = _StartAngle
            If tempangle > 2 * Math.PI Then
                tempangle = tempangle - 2 * Math.PI
            End If
            Return Math.Round(tempangle * 180 / Math.PI, 4)
        End Get
        Set(ByVal value As Double)
            ' A value that equals the end angle in radians is ignored. regen then normalizes the
            ' pair. For example, setting 300° while the end is 1 rad turns the end into 1 + 2π.
            If (value) * Math.PI / 180 <> _EndAngle Then
                _StartAngle = value * Math.PI / 180
                regen()
                BBoxupdate()

            End If
        End Set
    End Property

    <DisplayName("End Angle")> _
    <CategoryAttribute("Geometry Angle"), _
    DefaultValueAttribute("1.0")> <System.ComponentModel.ReadOnly(False)> _
    Public Property EndAngleProp() As Double
        Get
            Dim tempangle As Double = _EndAngle
            If tempangle > 2 * Math.PI Then
                tempangle = tempangle - 2 * Math.PI
            End If
            Return Math.Round(tempangle * 180 / Math.PI, 4)
        End Get
        Set(ByVal value As Double)
            ' A value that equals the start angle is ignored. This setter calls regen but not
            ' BBoxupdate.
            If (value) * Math.PI / 180 <> _StartAngle Then

                _EndAngle = value * Math.PI / 180
                regen()
            End If
        End Set
    End Property
    <DisplayName("Chord Lenght")> _
    <CategoryAttribute("Geometry Size"), _
    DefaultValueAttribute("1.0")> <System.ComponentModel.ReadOnly(False)> _
    Public Property ChordLenght() As Double
        Get
            ' Returns span × radius, which is the length along the arc. For example, radius 2 and
            ' a span of π/2 give 3.1416.
            Return Math.Round((_EndAngle - _StartAngle) * _Radius, 4)
        End Get
        Set(ByVal value As Double)
            Dim tempValue As Double = value
            ' Values beyond the full circumference are capped. For example, radius 2 and a value
            ' of 20 give 12.566, so the end becomes start + 2π. The new end is the start plus
            ' value/radius, and a radius of 0 divides by zero.
            If tempValue > 2 * Math.PI * _Radius Then
                tempValue = 2 * Math.PI * _Radius
            End If
            _EndAngle = (tempValue) / _Radius + _StartAngle
            regen()
        End Set
    End Property
    <DisplayName("Border")> _
    <CategoryAttribute("General Polygon"), _
    DefaultValueAttribute("1.0")> <System.ComponentModel.ReadOnly(False)> _
    Public Property Border() As Boolean
        Get
            Return _Border
        End Get
        Set(ByVal value As Boolean)
            ' regen recompiles the list so the change appears. The bounding box is unaffected.
            _Border = value
            regen()
        End Set
    End Property
    <DisplayName("Filled")> _
    <CategoryAttribute("General Polygon"), _
    DefaultValueAttribute("1.0")> <System.ComponentModel.ReadOnly(False)> _
    Public Property Filled() As Boolean
        Get
            Return _Filled
        End Get
        Set(ByVal value As Boolean)
            _Filled = value
            regen()
        End Set
    End Property
    <DisplayName("Fill color")> _
    <CategoryAttribute("General Polygon"), _
    Description("Fill color"), _
    Editor(GetType(UITypeEditor_Layer_color), GetType(UITypeEditor))> _
    Public Property FillColor() As AciColor
        Get
            ' Reading this property also sets SecilenLayerColor to the fill colour resolved as in
            ' regen. The getter still returns _Fillcolor itself.
            If _Color.Index <> 0 And _Color.Index <> 256 Then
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
            ' Index 0 or 256 uses the layer colour here, whatever the entity colour is. regen,
            ' called next, recomputes FillColorRGB when the arc is filled and has an ID.
            Select Case _Fillcolor.Index
                Case 0, 256
                    FillColorRGB.X = _Layer.color.gl_r
                    FillColorRGB.Y = _Layer.color.gl_g
                    FillColorRGB.Z = _Layer.color.gl_b
                Case Else
                    FillColorRGB.X = _Fillcolor.gl_r
                    FillColorRGB.Y = _Fillcolor.gl_g
                    FillColorRGB.Z = _Fillcolor.gl_b
            End Select
            regen()
        End Set
    End Property
    <DisplayName("Alpha")> _
    <CategoryAttribute("General Polygon"), _
    DefaultValueAttribute("1.0")> <System.ComponentModel.ReadOnly(False)> _
    Public Property Alpha() As Double
        Get
            Return Math.Round(_alpha, 4)
        End Get
        Set(ByVal value As Double)
            ' No range check is made here. Print passes _alpha × 255 to Color.FromArgb, which
            ' accepts only 0–255.
            _alpha = value
            regen()
        End Set
    End Property
End Class
