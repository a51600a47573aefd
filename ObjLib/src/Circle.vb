' Holds a circle entity (centre, radius, fill, border and line type) and draws it with OpenGL,
' prints it through GDI+ and builds circles tangent to other circles, lines and points. regen
' resolves the fill colour and recompiles the display list numbered ID from drawalt, and Draw
' replays that list, so a geometry or colour change shows only after regen. Move, Rotate, Mirror
' and MoveGrip draw immediate-mode geometry without changing the entity, while MoveEnd, RotateEnd,
' MirrorEnd and ScaleEnd change Center or _radius. The circle_ttt methods turn each given object
' into a row linear in x, y and r through the coeff overloads, solve for the centre in terms of r,
' and get r from a quadratic; solutions go to ActiveDoc1.CiziliyorModunaGec.
Imports Tao.OpenGl
Imports System.Drawing
Imports System.Drawing.Drawing2D
Public Class Circle

    Inherits Entity
    ''' <summary>
    ''' Centre in drawing coordinates; every vertex sent to OpenGL uses only its X and Y with Z 0,
    ''' though MoveEnd and Center_Z still change Z.
    ''' </summary>
    Public Center As Vector
    ''' <summary>
    ''' When nonzero, Draw bypasses the display list and drawalt divides the radius by
    ''' ActiveDoc1.Doc.View.GorunenPix.X; e.g. _radius 10 with GorunenPix.X 0.5 draws radius 20.
    ''' </summary>
    Public OzelRenk As Integer
    ''' <summary>
    ''' Radius in drawing units; Diameter, Circumference and Area read and write it, and ScaleEnd
    ''' multiplies it by sFactor.X only.
    ''' </summary>
    Public _radius As Double
    ''' <summary>
    ''' Read only on the filled path of drawalt: a filled circle gets an outline only when this is
    ''' True, while an unfilled circle always draws its outline.
    ''' </summary>
    Public _Border As Boolean
    Public _Filled As Boolean
    ''' <summary>
    ''' Fill colour; an index of 0 or 256 makes it defer to the entity or layer colour, resolved by
    ''' regen, drawalt and the FillColor property.
    ''' </summary>
    Public _Fillcolor As AciColor
    ''' <summary>
    ''' Resolved fill colour with red, green and blue in X, Y and Z, on the same scale as gl_r, gl_g
    ''' and gl_b (which Print multiplies by 255); recomputed before each use.
    ''' </summary>
    Public FillColorRGB As Vector
    ''' <summary>
    ''' Fill opacity given to glColor4f and, times 255, to Color.FromArgb in Print; the full
    ''' constructor sets 1, the parameterless one leaves 0.
    ''' </summary>
    Public _alpha As Double
    ' Name of the line type that defers to the layer's, the layer a circle without a line type is
    ' put on, and the marker of a property that differs across a multi-selection.
    Private Const FMS As String = "FMS"
    Private Const dp_CurrentLayer As String = "dp_CurrentLayer"
    Private Const Multiple As String = "*VARIES*"
    ''' <summary>
    ''' Only _Fillcolor is created, so MyLineType stays Nothing and the first regen supplies a line
    ''' type and the current layer.
    ''' </summary>
    Sub New()
        _Fillcolor = New AciColor
    End Sub

    ''' <summary>
    ''' The Type argument is kept in TypeAlt while Type itself is always ObjectTypes.Circles; the
    ''' circle starts unfilled, without border, fully opaque and with fill index 256.
    ''' </summary>
    Sub New(ByVal Type As Int32, ByVal ID As Int32, ByVal Center As Vector, ByVal radius1 As Double, ByVal LayerName As Layers, ByVal colors As AciColor, ByVal CizgiTip As CizgiTipi, Optional ByVal lineweight1 As LineWeight = LineWeight.ByLayer)

        _Fillcolor = New AciColor
        Me.Type = ObjectTypes.Circles
        Me.TypeAlt = Type
        Me.ID = ID
        Me.Center = Center
        Me._radius = radius1
        Me._Layer = LayerName
        Me._Color = colors
        MyLineType = CizgiTip
        ' The line type scale starts from the document's cizgikalinligi value, not from an
        ' argument.
        Me._LineTypeScale = ActiveDoc1.Doc.cizgikalinligi
        Me._LineWeight = lineweight1
        Me._Filled = False
        _Fillcolor = New AciColor(256)
        Me._Border = False
        _alpha = 1
        ' InitEntity is called last, after every field is set.
        Call InitEntity(Me)


    End Sub
    ''' <summary>
    ''' Recompiles the display list numbered ID after resolving FillColorRGB; with ID 0 only a
    ''' missing line type is filled in and nothing is compiled. Draw replays this list, so property
    ''' setters and the End methods call regen after changing the circle.
    ''' </summary>
    Public Overrides Sub regen()
        ' drawalt reads MyLineType.name, so a circle without a line type gets line type 1 and is
        ' moved to the current layer before anything is drawn.
        If MyLineType Is Nothing Then

            MyLineType = ActiveDoc1.CizgiTipiGetir(1)
            _Layer = ActiveDoc1.Doc.Documentlayers.GetItem(dp_CurrentLayer)

        End If
        If Not ID = 0 Then
            If _Filled Then
                ' Explicit entity colour (index neither 0 nor 256): a fill index of 0 or 256 takes
                ' the entity colour, any other index its own components. E.g. entity index 1 with
                ' fill 256 fills in entity colour 1.
                If Me._Color.Index <> 0 And Me._Color.Index <> 256 Then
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
                    ' Entity colour 0 or 256: fill 256 takes the layer colour unless the entity
                    ' uses true colour, then its own components; fill 0 falls to Case Else and
                    ' uses _Fillcolor's own components.
                    Select Case _Fillcolor.Index
                        Case 256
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
            ' Deleting then recompiling under the same number replaces the old geometry;
            ' GL_COMPILE records drawalt's calls without drawing them now.
            GL.glDeleteLists(ID, 1)
            GL.glNewList(ID, GL.GL_COMPILE)
            drawalt()
            GL.glEndList()
        End If
    End Sub
    ''' <summary>
    ''' Sets BOundingBox to the square around the circle, widened by 0.001 so a zero radius still
    ''' gives a non-empty box. E.g. centre (10, 10), radius 5: X 5, Y 5, Width and Height 10.001.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        Dim x1, x2, y1, y2 As Double
        x1 = Center.X - _radius
        y1 = Center.Y - _radius
        x2 = 2 * _radius
        y2 = 2 * _radius
        BOundingBox.X = x1
        BOundingBox.Y = y1
        BOundingBox.Width = 2 * _radius + 0.001
        BOundingBox.Height = 2 * _radius + 0.001
    End Sub
    Public Overrides Sub Draw()
        ' The compiled list is used only when ID is nonzero and OzelRenk is 0; otherwise drawalt
        ' emits geometry now, reading GorunenPix.X afresh on each call.
        If Me.ID <> 0 And Me.OzelRenk = 0 Then
            GL.glCallList(Me.ID)
            Exit Sub
        End If
        drawalt()
    End Sub
    ''' <summary>
    ''' Emits the circle in immediate mode: an outline (one loop, or chords through KesikliDraw)
    ''' when unfilled, or a fill polygon and an optional border when filled. With ColorDrawing True
    ''' no colour or blend state is set, so the caller's current colour is used.
    ''' </summary>
    Public Overrides Sub drawalt()
        Dim xy As Vector
        Dim da As Double
        ' Angle step from segmentsayisi. E.g. with 36 segments da ≈ 0.17453; the loops stop at
        ' 6.28, so alfa takes 36 values from 0 to 35·da ≈ 6.1087.
        da = (2 * Math.PI / segmentsayisi)
        Dim linetemp As Double = Me._radius
        If Me.OzelRenk <> 0 Then
            ' Only the radius is divided, not the centre; e.g. radius 3 with GorunenPix.X 0.25
            ' draws radius 12.
            linetemp = linetemp / ActiveDoc1.Doc.View.GorunenPix.X
        End If
        Dim ozellinetipi As CizgiTipi = MyLineType
        ' The FMS line type stands for the layer's line type, so the segments tests below look at
        ' the layer's pattern.
        If MyLineType.name = FMS Then

            ozellinetipi = _Layer.LineType
        End If

        If Not _Filled Then


            ' A line type with no segments is drawn as one GL_LINE_LOOP, which joins the last
            ' vertex back to the first; any segments send the outline to KesikliDraw.
            If ozellinetipi.segments.Count = 0 Then
                GL.glBegin(Tao.OpenGl.Gl.GL_LINE_LOOP)
                For alfa As Double = 0 To 6.28 Step da   '2*Pi daiairenin localcoordinat
                    xy.X = Center.X + linetemp * Math.Cos(alfa)
                    xy.Y = Center.Y + linetemp * Math.Sin(alfa)
                    GL.glVertex3f(xy.X, xy.Y, 0)
                Next
                GL.glEnd()
            Else
                KesikliDraw(ozellinetipi)

            End If

        End If
        If _Filled Then
            ' Under ColorDrawing the blend and colour set-up below is skipped and the polygon
            ' takes whatever colour is current.
            If Not ColorDrawing Then
                GL.glEnable(GL.GL_BLEND)

                ' With an ID, a fill index of 0 or 256 resolves like the by-layer case of regen
                ' whatever the entity colour index is; with ID 0 the shared ColorFillDrawing
                ' colour is used.
                If ID <> 0 Then
                    If Me._Fillcolor IsNot Nothing Then
                        Select Case Me._Fillcolor.Index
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
                GL.glRenderMode(GL.GL_FILL)

                GL.glEnable(GL.GL_BLEND)
                ' Standard alpha blending: _alpha 1 paints the fill opaque, 0.5 mixes it half and
                ' half with what is already drawn.
                GL.glBlendFunc(GL.GL_SRC_ALPHA, GL.GL_ONE_MINUS_SRC_ALPHA)

                GL.glColor4f(FillColorRGB.X, FillColorRGB.Y, FillColorRGB.Z, _alpha)

            End If
            ' Polygon mode is set to filled for this polygon and back to GL_FRONT with GL_LINE
            ' afterwards, which is the mode the method leaves behind.
            GL.glPolygonMode(GL.GL_FRONT_AND_BACK, GL.GL_FILL)

            GL.glBegin(GL.GL_POLYGON)
            For alfa As Double = 0 To 6.28 Step da   '2*Pi daiairenin local coordinat
                xy.X = Center.X + linetemp * Math.Cos(alfa)
                xy.Y = Center.Y + linetemp * Math.Sin(alfa)
                GL.glVertex3f(xy.X, xy.Y, 0)
            Next
            ' The loop stops short of 6.28 (at 6.1087 with 36 segments), so this extra vertex at
            ' angle 6.28 brings the polygon edge back close to angle 0.
            xy.X = Center.X + linetemp * Math.Cos(6.28)
            xy.Y = Center.Y + linetemp * Math.Sin(6.28)
            GL.glVertex3f(xy.X, xy.Y, 0)
            GL.glEnd()
            GL.glPolygonMode(GL.GL_FRONT, GL.GL_LINE)

            If Not ColorDrawing Then


                ' The outline colour uses the layer colour only for index 256; every other index,
                ' 0 included, uses the entity colour's components.
                Select Case _Color.Index
                    Case 256
                        GL.glColor3f(_Layer.color.gl_r, _Layer.color.gl_g, _Layer.color.gl_b)
                    Case Else
                        GL.glColor3f(_Color.gl_r, _Color.gl_g, _Color.gl_b)
                End Select
            End If
            ' Without _Border a filled circle has no outline, since the outline branch above runs
            ' only for unfilled circles.
            If _Border Then
                If ozellinetipi.segments.Count = 0 Then
                    GL.glBegin(Tao.OpenGl.Gl.GL_LINE_LOOP)
                    For alfa As Double = 0 To 6.28 Step da   '2*Pi daiairenin local coordinat
                        xy.X = Center.X + linetemp * Math.Cos(alfa)
                        xy.Y = Center.Y + linetemp * Math.Sin(alfa)
                        GL.glVertex3f(xy.X, xy.Y, 0)
                    Next
                    GL.glEnd()
                Else
                    KesikliDraw(ozellinetipi)
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws this radius around CenterPt without changing the entity; Rotate and Mirror call it
    ''' with the moved centre. Each GL_LINES pair runs from alfa to alfa + da, so the last pair
    ''' already ends near angle 2π.
    ''' </summary>
    Public Sub DrawEkranda(ByVal CenterPt As Vector)
        Dim da As Double
        Dim sPt, Fpt As New Vector
        da = (2 * Math.PI / segmentsayisi)
        GL.glBegin(GL.GL_LINES)

        For alfa As Double = 0 To 6.28 Step da
            sPt.X = CenterPt.X + _radius * Math.Cos(alfa)
            sPt.Y = CenterPt.Y + _radius * Math.Sin(alfa)
            Fpt.X = CenterPt.X + _radius * Math.Cos(alfa + da)
            Fpt.Y = CenterPt.Y + _radius * Math.Sin(alfa + da)

            GL.glVertex3f(sPt.X, sPt.Y, 0)
            GL.glVertex3f(Fpt.X, Fpt.Y, 0)
        Next
        GL.glEnd()

    End Sub

    ''' <summary>
    ''' Patterned outline: splits the circle into chords and passes each chord to DrawLine
    ''' with the line type and the scale.
    ''' </summary>
    Public Sub KesikliDraw(ByVal CizgiTip1 As CizgiTipi)
        Dim da As Double
        Dim sPt, Fpt As Vector
        da = (2 * Math.PI / segmentsayisi)
        ' Combined line type scale; a product of 0 becomes 1 so the chords are not drawn with a
        ' zero scale.
        Dim lTscale As Double = LinetypeScale * MyLineType.LineTypeScale
        If lTscale = 0 Then
            lTscale = 1
        End If
        chy = 1
        chz = 0
        Dim izlemeBitti As Boolean = False
        Dim sayisayisi As Integer = segmentsayisi
        Dim vec As Vector
        ' Lowers the chord count one at a time while the first chord's norm2 is below a quarter of
        ' the line type's Lenght, stopping before the count drops under 9. E.g. from 12 with
        ' chords still short, da becomes 2π/11, 2π/10, 2π/9, and the loop exits at 8 keeping 2π/9.
        While Not izlemeBitti
            sPt.X = Center.X + _radius * Math.Cos(0)
            sPt.Y = Center.Y + _radius * Math.Sin(0)
            Fpt.X = Center.X + _radius * Math.Cos(da)
            Fpt.Y = Center.Y + _radius * Math.Sin(da)
            vec = sPt - Fpt

            If vec.norm2 < MyLineType.Lenght / 4 Then
                sayisayisi -= 1

                If sayisayisi < 9 Then
                    Exit While
                End If
                da = (2 * Math.PI / sayisayisi)

            Else
                izlemeBitti = True
                Exit While

            End If
        End While
        ' Each chord runs from alfa to alfa + da and goes to DrawLine with the combined scale, so
        ' neighbouring chords share their end points.
        For alfa As Double = 0 To 6.28 Step da   '2*Pi daiairenin localcoordinat
            sPt.X = Center.X + _radius * Math.Cos(alfa)
            sPt.Y = Center.Y + _radius * Math.Sin(alfa)
            Fpt.X = Center.X + _radius * Math.Cos(alfa + da)
            Fpt.Y = Center.Y + _radius * Math.Sin(alfa + da)
            DrawLine(Me, sPt, Fpt, MyLineType, lTscale)

        Next

    End Sub
    ''' <summary>
    ''' Opens a GL_LINES batch that glBitir closes; what is emitted between the two must come as
    ''' vertex pairs.
    ''' </summary>
    Public Sub glBasla()

        GL.glBegin(GL.GL_LINES)
    End Sub
    Public Sub glBitir()

        GL.glEnd()
    End Sub

    ''' <summary>
    ''' Runs KesikliDraw with the entity's own line type, without the FMS substitution drawalt
    ''' makes.
    ''' </summary>
    Public Sub kesiklicizgigenerate()
        Me.KesikliDraw(Me.MyLineType)
    End Sub

    ''' <summary>
    ''' Draws the outline shifted by dx and dy while Center stays put; MoveEnd applies the same
    ''' offsets. dz does not affect this drawing, since every vertex is drawn at Z 0.
    ''' </summary>
    Public Overloads Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Dim xy As Vector
        Dim da As Double = (2 * Math.PI / segmentsayisi)
        GL.glBegin(GL.GL_LINE_LOOP)
        For alfa As Double = 0 To 6.28 Step da   '2*Pi daiairenin local coordinat
            xy.X = Center.X + _radius * Math.Cos(alfa)
            xy.Y = Center.Y + _radius * Math.Sin(alfa)

            GL.glVertex3f(xy.X + dx, xy.Y + dy, 0)
        Next
        GL.glEnd()
        If Me._Filled Then
            Dim Tempradius As Double = Me._radius
            GL.glPolygonMode(GL.GL_FRONT, GL.GL_FILL)
            If Not ColorDrawing Then
                GL.glBegin(GL.GL_POLYGON)
                For alfa As Double = 0 To 6.28 Step da   '2*Pi daiairenin local coordinat
                    xy.X = Center.X + Tempradius * Math.Cos(alfa)
                    xy.Y = Center.Y + Tempradius * Math.Sin(alfa)
                    GL.glVertex3f(xy.X, xy.Y, 0)
                Next
                xy.X = Center.X + Tempradius * Math.Cos(6.28)
                xy.Y = Center.Y + Tempradius * Math.Sin(6.28)
                GL.glVertex3f(xy.X, xy.Y, 0)
                GL.glEnd()
                GL.glPolygonMode(GL.GL_FRONT, GL.GL_LINE)

            End If

        End If
    End Sub
    ''' <summary>
    ''' Returns two lines of script text declaring a variable and creating the circle from the layer
    ''' name, Center.ToString and CStr(_radius); colour, fill and line type are not carried.
    ''' </summary>
    Public Overrides Function GetList() As String
        GetList = "dim temppolyline as clsdllc.Circle" & vbNewLine _
                   & "temppolyline=objcreatecircl(""" & _Layer.Name & """,""" & Center.ToString & """,""" & CStr(_radius) & """)"


    End Function
    ''' <summary>
    ''' Only Center changes; neither the box nor the display list is refreshed here, so Draw shows
    ''' the old position until BBoxupdate and regen run.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Center.X = Center.X + dx
        Center.Y = Center.Y + dy
        Center.Z = Center.Z + dz
    End Sub

    ''' <summary>
    ''' Grip 0 redraws the same radius around rawcoord; any higher grip keeps the centre and uses
    ''' rawcoord's distance from it as radius. E.g. centre (0, 0) and rawcoord (3, 4) draw radius 5.
    ''' Negative grip numbers draw nothing.
    ''' </summary>
    Public Overrides Sub MoveGrip(ByVal GripNo As Int32, ByVal Pt As Vector, ByVal rawcoord As Vector)
        Select Case GripNo

            Case 0
                GL.glBegin(GL.GL_LINE_LOOP)
                ' The 0.1 step gives 63 vertices, alfa 0 to 6.2, whatever segmentsayisi is.
                For alfa As Double = 0 To 6.28 Step 0.1
                    Dim vx As Single = rawcoord.X + _radius * Math.Cos(alfa)
                    Dim vy As Single = rawcoord.Y + _radius * Math.Sin(alfa)
                    GL.glVertex3f(vx, vy, 0)
                Next
                GL.glEnd()

            Case Is > 0
                Dim RadiusMoveGrip As Single = Math.Sqrt((Math.Pow((Center.X - rawcoord.X), 2)) + (Math.Pow((Center.Y - rawcoord.Y), 2)))
                GL.glBegin(GL.GL_LINE_LOOP)
                For alfa As Double = 0 To 6.28 Step 0.1
                    Dim vx As Single = Center.X + RadiusMoveGrip * Math.Cos(alfa)
                    Dim vy As Single = Center.Y + RadiusMoveGrip * Math.Sin(alfa)
                    GL.glVertex3f(vx, vy, 0)
                Next
                GL.glEnd()
        End Select

    End Sub
    Public Overrides Sub MoveGripEnd(ByVal GripNo As Int32, ByVal Pt As Vector, ByVal rawcoord As Vector)
    End Sub

    ''' <summary>
    ''' Only the centre is rotated, through RotateVectorAxis with EksenPt2 and Aci after shifting p1
    ''' to the origin; the radius is kept and the entity is not changed.
    ''' </summary>
    Public Overloads Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        Dim CircleCenter As Vector = Center - p1
        Dim rotatedPt As Vector = RotateVectorAxis(CircleCenter, EksenPt2, Aci) + p1
        Me.DrawEkranda(rotatedPt)
    End Sub

    ''' <summary>
    ''' Applies the same rotation to Center, then refreshes the box and the display list.
    ''' </summary>
    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        Dim eksen As New Vector(1, 0, 0)
        Dim templine As Vector = Center - p1     'daireyiorjinegetir
        Dim rotatedPt As Vector = RotateVectorAxis(templine, EksenPt2, Aci) + p1

        Center = rotatedPt
        BBoxupdate()
        regen()
    End Sub
    ''' <summary>
    ''' Projects the centre onto the line p1–p2: u is the projection parameter and v2 the foot
    ''' point; the drawn centre is v2 plus the unit direction from the centre to v2 times (v1 −
    ''' v2).norm2. E.g. p1 (0,0,0), p2 (1,0,0), centre (2,3,0): u = 2, v2 = (2,0,0). p1 equal to p2
    ''' leaves the denominator zero.
    ''' </summary>
    Public Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim v1 As Vector = Me.Center
        Dim u As Double = ((v1.X - p1.X) * (p2.X - p1.X) + (v1.Y - p1.Y) * (p2.Y - p1.Y) + (v1.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        Dim v2 As New Vector(p1.X + u * (p2.X - p1.X) _
                        , p1.Y + u * (p2.Y - p1.Y) _
                        , p1.Z + u * (p2.Z - p1.Z))
        Dim TempRadius As Double = (v1 - v2).norm2
        Dim v3 As New Vector
        v3 = (v2 - v1).norm
        Dim nihaiPt As Vector = v2 + v3 * TempRadius
        Me.DrawEkranda(nihaiPt)
    End Sub
    ''' <summary>
    ''' Same construction as Mirror, but the result becomes Center and the display list and box are
    ''' refreshed; the radius is kept.
    ''' </summary>
    Public Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim v1 As Vector = Me.Center
        Dim u As Double = ((v1.X - p1.X) * (p2.X - p1.X) + (v1.Y - p1.Y) * (p2.Y - p1.Y) + (v1.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        Dim v2 As New Vector(p1.X + u * (p2.X - p1.X) _
                        , p1.Y + u * (p2.Y - p1.Y) _
                        , p1.Z + u * (p2.Z - p1.Z))
        Dim Tempradius As Double = (v1 - v2).norm2
        Dim v3 As New Vector
        v3 = (v2 - v1).norm
        Dim nihaiPt As Vector = v2 + v3 * Tempradius
        Center = nihaiPt
        Me.regen()
        Me.BBoxupdate()

    End Sub
    ''' <summary>
    ''' The unit direction from p1 to the centre is scaled component-wise by sFactor and stretched
    ''' by the centre's norm2 distance from p1; the radius follows sFactor.X alone, e.g. radius 2
    ''' with sFactor.X 3 becomes 6.
    ''' </summary>
    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)
        Dim sin As Vector = (Center - p1).norm

        Dim newCenterPt As Vector = p1 + (Center - p1).norm2 * New Vector(sin.X * sFactor.X, sin.Y * sFactor.Y, sin.Z * sFactor.Z)
        Dim templine1 As Vector = Center
        Dim tempradius As Double = _radius
        Center = newCenterPt
        _radius *= sFactor.X
        Me.BBoxupdate()
        Me.regen()
    End Sub
    ''' <summary>
    ''' Draws one red 5-pixel point at the centre whatever gripno is, and leaves the current colour
    ''' red and the point size 5.
    ''' </summary>
    Public Sub gripDraw(gripno As Integer)
        GL.glColor3f(1, 0, 0)
        GL.glPointSize(5.0F)
        GL.glBegin(GL.GL_POINTS)
        GL.glVertex3f(Center.X, Center.Y, 0)
        GL.glEnd()


    End Sub
    ''' <summary>
    ''' MemberwiseClone copies one level deep. _Fillcolor is shared with the copy, and the copy keeps
    ''' the same ID, so both refer to the same display list number. The copy gets a colour of its own,
    ''' since SetProperties changes the colour's index in place.
    ''' </summary>
    Public Overrides Sub Clone(ByRef Obj As Entity)
        Obj = DirectCast(Me.MemberwiseClone, Circle)
        Obj._Color = If(_Color.UseTrueColor, New AciColor(_Color.R, _Color.G, _Color.B), New AciColor(_Color.Index))
    End Sub


    Public Overrides Sub EkrandaCizim(PolyPoints() As PolylineVertex, newMousePt As Vector)
        Exit Sub
    End Sub

    ''' <summary>
    ''' UpdateEntityLineWeight is given this circle, its layer and _LineWeight, then regen
    ''' recompiles the display list.
    ''' </summary>
    Public Overrides Sub LineWeightUpdate()
        UpdateEntityLineWeight(Me, _Layer, _LineWeight)
        Me.regen()
    End Sub

    ''' <summary>
    ''' Draws into a GDI+ Graphics: X is scaled by scale1.X and shifted by −Panpt.X, Y likewise and
    ''' then negated. Continuous line types use DrawArc and FillEllipse on the bounding square;
    ''' patterned ones a polygon fill and chords through DrawLine.
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        Dim X1 As Single
        Dim y1 As Single
        ' Abs keeps the square's size positive when scale1.X is negative; the radius follows
        ' scale1.X only, even when scale1.Y differs.
        Dim Tempradius As Single = Math.Abs(_radius * scale1.X)
        ' xbas and ybas are the square's corner before Y is negated. E.g. centre (10, 5), radius
        ' 2, scale1 (3, 3), Panpt (0, 0): Tempradius 6, xbas 24, ybas 21, so the 12×12 square
        ' starts at (24, −21) and is centred at (30, −15).
        Dim xbas As Single = Center.X * scale1.X - Panpt.X - Tempradius
        Dim ybas As Single = Center.Y * scale1.Y - Panpt.Y + Tempradius
        Dim vec1 As Vector
        Dim FillColor As Drawing.Color
        If MyLineType.segments.Count = 0 Then
            If Me._Filled = False Then

                Gr.DrawArc(pen1, xbas, -ybas, Tempradius * 2, Tempradius * 2, 0, 360)
                Exit Sub
            End If
            ' FromArgb takes integers from 0 to 255, so _alpha and the gl_ components must lie
            ' within 0..1 here or an ArgumentException is thrown; the Doubles are rounded on
            ' conversion.
            FillColor = Color.FromArgb(_alpha * 255, _Fillcolor.gl_r * 255, _Fillcolor.gl_g * 255, _Fillcolor.gl_b * 255)
            ' A fill index of 0 or 256 prints in the shared ColorFillDrawing colour rather than
            ' the layer or entity colour drawalt would pick.
            Select Case Me._Fillcolor.Index

                Case 0, 256
                    FillColor = Color.FromArgb(_alpha * 255, 255 * ColorFillDrawing.gl_r, 255 * ColorFillDrawing.gl_g, 255 * ColorFillDrawing.gl_b)
            End Select
            ' With color_scudu set every fill prints black.
            If ActiveDoc1.color_scudu Then
                FillColor = Drawing.Color.Black
            End If
            Gr.FillEllipse(New Drawing.SolidBrush(FillColor), xbas, -ybas, Tempradius * 2, Tempradius * 2)
            If Me.Border Then
                Gr.DrawArc(pen1, xbas, -ybas, Tempradius * 2, Tempradius * 2, 0, 360)

            End If
        Else
            Dim da As Double = (2 * Math.PI / segmentsayisi)
            Dim vec2 As Vector
            Dim Gpoints As New List(Of PointF)
            ' With a patterned line, the fill is a polygon through 0..2π plus a repeated end
            ' point. Its colour comes from RenkToColorPen rather than ColorFillDrawing.
            If Me._Filled Then
                For alfa As Double = 0 To 2 * Math.PI Step da   '2*Pi daiairenin local coordinat
                    vec1.X = Center.X + _radius * Math.Cos(alfa)
                    vec1.Y = Center.Y + _radius * Math.Sin(alfa)
                    X1 = vec1.X * scale1.X - Panpt.X
                    y1 = vec1.Y * scale1.Y - Panpt.Y
                    Gpoints.Add(New PointF(X1, -y1))
                Next
                vec1.X = Center.X + _radius * Math.Cos(2 * Math.PI)
                vec1.Y = Center.Y + _radius * Math.Sin(2 * Math.PI)
                X1 = vec1.X * scale1.X - Panpt.X
                y1 = vec1.Y * scale1.Y - Panpt.Y
                Gpoints.Add(New PointF(X1, -y1))
                Dim polPoints() As PointF = Gpoints.ToArray
                ' The fill colour here comes from RenkToColorPen with the pen, not from the
                ' alpha-based FromArgb above.
                Dim FillColor1 As Drawing.Color = RenkToColorPen(_Fillcolor, pen1)
                If ActiveDoc1.color_scudu Then
                    FillColor1 = Drawing.Color.Black
                End If
                Gr.FillPolygon(New Drawing.SolidBrush(FillColor1), polPoints)

            End If
            ' Same combined scale as KesikliDraw, with 0 turned into 1.
            Dim mylineTipScale As Double = LinetypeScale * MyLineType.LineTypeScale
            If mylineTipScale = 0 Then
                mylineTipScale = 1
            End If
            chy = 1
            chz = 0
            ' Unlike KesikliDraw, chords are not coarsened; every chord at the plain segmentsayisi
            ' step goes to the printing DrawLine overload.
            For alfa As Double = 0 To 2 * Math.PI Step da   '2*Pi daiairenin local coordinat
                vec1.X = Center.X + _radius * Math.Cos(alfa)
                vec1.Y = Center.Y + _radius * Math.Sin(alfa)
                vec2.X = Center.X + _radius * Math.Cos(alfa + da)
                vec2.Y = Center.Y + _radius * Math.Sin(alfa + da)
                DrawLine(vec1, vec2, Me.MyLineType, mylineTipScale, Gr, pen1, Panpt, scale1)
            Next
            ' A final chord ending exactly at angle 2π is drawn after the loop, so the outline
            ' reaches the start point even when the stepped angle stops short of 2π.
            vec1.X = Center.X + _radius * Math.Cos(2 * Math.PI - da)
            vec1.Y = Center.Y + _radius * Math.Sin(2 * Math.PI - da)
            vec2.X = Center.X + _radius * Math.Cos(2 * Math.PI)
            vec2.Y = Center.Y + _radius * Math.Sin(2 * Math.PI)
            DrawLine(vec1, vec2, Me.MyLineType, mylineTipScale, Gr, pen1, Panpt, scale1)
            Gpoints = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Circles tangent to three circles. Each coeff(circle, s, circle, s) row subtracts two squared
    ''' tangency conditions |P − ci|² = (ri − si·r)², which cancels x², y² and r² and leaves a row
    ''' linear in x, y and r.
    ''' </summary>
    Public Sub circle_ttt_ciz_ttt(ByVal circ1 As Circle, ByVal Circ2 As Circle, ByVal Circ3 As Circle, ByVal s1 As Integer, ByVal s2 As Integer, ByVal s3 As Integer)
        Dim coef(1) As Object
        coef(0) = coeff(circ1, s1, Circ2, s2)
        coef(1) = coeff(Circ2, s2, Circ3, s3)
        ' m solves the two rows with r left free: x = m11·r + m12, y = m21·r + m22.
        Dim m As Double(,) = coeff(coef)
        Dim m11 As Double = m(0, 0)
        Dim m12 As Double = m(0, 1)
        Dim m21 As Double = m(1, 0)
        Dim m22 As Double = m(1, 1)
        ' b1 and b2 are the offsets of the r = 0 centre from circ1's centre, so the squared
        ' distance to circ1's centre is (m11·r + b1)² + (m21·r + b2)².
        Dim b1 As Double = m12 - circ1.Center.X
        Dim b2 As Double = m22 - circ1.Center.Y
        ' Setting that equal to (r1 − s1·r)² gives a·r² − 2·gamma1·r − (b1² + b2² − r1²) = 0 with
        ' a = 1 − m11² − m21²; b is gamma1² + a·(b1² + b2² − r1²), a quarter of the discriminant,
        ' written out.
        Dim a As Double = 1 - (m11 * m11) - (m21 * m21)
        Dim b As Double = ((m11 * m11) + (m21 * m21)) * circ1._radius * circ1._radius _
            + 2 * ((m11 * b1) + (m21 * b2)) * circ1._radius * s1 _
            + (1 - m11 * m11) * b2 * b2 _
            + (1 - m21 * m21) * b1 * b1 _
            + 2 * m11 * m21 * b1 * b2

        ' b must be positive for two distinct real radii; otherwise nothing is drawn.
        If b > 0 Then
            Dim sqrt_b As Double = Math.Sqrt(b)
            Dim gamma1 As Double = circ1._radius * s1 + m11 * b1 + m21 * b2
            Dim k1 As Double = (gamma1 + sqrt_b) / (a)
            Dim k2 As Double = (gamma1 - sqrt_b) / (a)
            ' Each root k goes back into x = m11·k + m12, y = m21·k + m22 to give its centre.
            Dim sln1 As Double = m11 * k1 + m12
            Dim sln2 As Double = m11 * k2 + m12
            Dim sln3 As Double = m21 * k1 + m22
            Dim sln4 As Double = m21 * k2 + m22
            Dim q(1) As Object
            ' Abs is taken after the centres are computed, so a negative root gives radius |k|
            ' around the centre found for k; only a zero root is dropped.
            k1 = Math.Abs(k1)
            k2 = Math.Abs(k2)


            If k1 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln1, sln3, 0), k1)

            End If
            If k2 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln2, sln4, 0), k2)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same scheme as circle_ttt_ciz_ttt with a line as third object: coeff(line1, s3) gives the
    ''' row that puts the centre at signed distance r from the line, and the quadratic is taken
    ''' against one of the circles.
    ''' </summary>
    Public Sub circle_ttt_ciz_ccl(ByVal circ1 As Circle, ByVal Circ2 As Circle, ByVal line1 As Line, ByVal s1 As Integer, ByVal s2 As Integer, ByVal s3 As Integer)
        Dim coef(1)() As Double
        coef(0) = coeff(circ1, s1, Circ2, s2)
        coef(1) = coeff(line1, s3)
        Dim m As Double(,) = coeff(coef)
        Dim m11 As Double = m(0, 0)
        Dim m12 As Double = m(0, 1)
        Dim m21 As Double = m(1, 0)
        Dim m22 As Double = m(1, 1)
        Dim tempRadius As Double = circ1._radius
        Dim radius_calc As Vector = circ1.Center
        ' When Circ2's centre lies inside circ1 and circ1 is the larger, the quadratic uses
        ' Circ2's centre and radius, still with sign s1. E.g. circ1 radius 10 at (0,0), Circ2
        ' radius 2 at (3,0): 3 < 10 and 10 > 2, so Circ2 is used.
        If (Circ2.Center - circ1.Center).Lenght < circ1._radius AndAlso circ1._radius > Circ2._radius Then
            tempRadius = Circ2._radius
            radius_calc = Circ2.Center
        End If
        Dim b1 As Double = m12 - radius_calc.X
        Dim b2 As Double = m22 - radius_calc.Y
        Dim a As Double = 1 - (m11 * m11) - (m21 * m21)
        Dim b As Double = ((m11 * m11) + (m21 * m21)) * tempRadius * tempRadius _
            + 2 * ((m11 * b1) + (m21 * b2)) * tempRadius * s1 _
            + (1 - m11 * m11) * b2 * b2 _
            + (1 - m21 * m21) * b1 * b1 _
            + 2 * m11 * m21 * b1 * b2

        If b > 0 Then
            Dim sqrt_b As Double = Math.Sqrt(b)
            Dim gamma1 As Double = tempRadius * s1 + m11 * b1 + m21 * b2
            Dim k1 As Double = (gamma1 + sqrt_b) / (a)
            Dim k2 As Double = (gamma1 - sqrt_b) / (a)
            Dim sln1 As Double = m11 * k1 + m12
            Dim sln2 As Double = m11 * k2 + m12
            Dim sln3 As Double = m21 * k1 + m22
            Dim sln4 As Double = m21 * k2 + m22
            Dim q(1) As Object
            k1 = Math.Abs(k1)
            k2 = Math.Abs(k2)


            If k1 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln1, sln3, 0), k1)

            End If
            If k2 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln2, sln4, 0), k2)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Circles tangent to one circle and two lines: both rows come from the lines, so the circle
    ''' enters only through the quadratic. Returns True when at least one circle was passed on,
    ''' False when b ≤ 0 or both roots are zero.
    ''' </summary>
    Public Function circle_ttt_ciz_cll(ByVal circ1 As Circle, ByVal line1 As Line, ByVal line2 As Line, ByVal s1 As Integer, ByVal s2 As Integer, ByVal s3 As Integer) As Boolean
        Dim coefCirName As Boolean = False
        Dim coef(1) As Object
        coef(0) = coeff(line1, s2)
        coef(1) = coeff(line2, s3)
        Dim m As Double(,) = coeff(coef)
        Dim m11 As Double = m(0, 0)
        Dim m12 As Double = m(0, 1)
        Dim m21 As Double = m(1, 0)
        Dim m22 As Double = m(1, 1)
        Dim b1 As Double = m12 - circ1.Center.X
        Dim b2 As Double = m22 - circ1.Center.Y
        Dim a As Double = 1 - (m11 * m11) - (m21 * m21)
        Dim b As Double = ((m11 * m11) + (m21 * m21)) * circ1._radius * circ1._radius _
            + 2 * ((m11 * b1) + (m21 * b2)) * circ1._radius * s1 _
            + (1 - m11 * m11) * b2 * b2 _
            + (1 - m21 * m21) * b1 * b1 _
            + 2 * m11 * m21 * b1 * b2

        If b > 0 Then
            Dim sqrt_b As Double = Math.Sqrt(b)
            Dim gamma1 As Double = circ1._radius * s1 + m11 * b1 + m21 * b2
            Dim k1 As Double = (gamma1 + sqrt_b) / (a)
            Dim k2 As Double = (gamma1 - sqrt_b) / (a)
            Dim sln1 As Double = m11 * k1 + m12
            Dim sln2 As Double = m11 * k2 + m12
            Dim sln3 As Double = m21 * k1 + m22
            Dim sln4 As Double = m21 * k2 + m22
            Dim q(1) As Object
            k1 = Math.Abs(k1)
            k2 = Math.Abs(k2)


            If k1 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln1, sln3, 0), k1)
                coefCirName = True
            End If
            If k2 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln2, sln4, 0), k2)
                coefCirName = True
            End If

        Else

            Return False

        End If
        Return coefCirName
    End Function
    ''' <summary>
    ''' Circles of a given radius r3 tangent to two circles, found by intersecting an offset circle
    ''' around c1 of radius R1 = r1 + s1·r3 with one around c2 of radius R2 = s2·r2 + s1·r3. The
    ''' eight cases try every choice of s1, s2 and the side s3.
    ''' </summary>
    Public Sub circle_ttr(circ1 As Circle,
                   circ2 As Circle,
                   r3 As Double)

        Dim c1 As Vector = circ1.Center : Dim C1_copy As Vector = circ1.Center
        Dim c2 As Vector = circ2.Center : Dim C2_Copy As Vector = circ2.Center
        Dim r1 As Double = circ1._radius
        Dim r2 As Double = circ2._radius

        Dim dir, perp As Vector
        Dim s1, s2, s3 As Integer
        dir = (c1 - c2).norm
        Dim d2 As Double = (c1 - c2).Lenght
        ' perp lies in the XY plane at right angles to dir, giving the two sides of the centre
        ' line between which s3 chooses.
        perp = dir.crossProduct(dir, New Vector(0, 0, 1)).norm

        For i As Integer = 1 To 8

            Select Case i
                Case 1 : s1 = 1 : s2 = 1 : s3 = 1
                Case 2 : s1 = -1 : s2 = 1 : s3 = 1
                Case 3 : s1 = 1 : s2 = -1 : s3 = 1
                Case 4 : s1 = -1 : s2 = -1 : s3 = 1
                Case 5 : s1 = 1 : s2 = 1 : s3 = -1
                Case 6 : s1 = -1 : s2 = 1 : s3 = -1
                Case 7 : s1 = 1 : s2 = -1 : s3 = -1
                Case 8 : s1 = -1 : s2 = -1 : s3 = -1
            End Select
            ' temp is the distance from c1, toward c2, to the chord through both intersections,
            ' (d² + R1² − R2²)/(2d), and h2 = R1² − temp². E.g. d 10, R1 6, R2 8: temp = (100 + 36
            ' − 64)/20 = 3.6, h2 = 36 − 12.96 = 23.04, h = 4.8.
            Dim temp As Double = (d2 ^ 2 - (s2 * r2 + s1 * r3) ^ 2 + (r1 + s1 * r3) ^ 2) / (2 * d2)
            Dim h2 As Double = (r1 + s1 * r3) ^ 2 - temp ^ 2

            ' A non-positive h2 means the offset circles do not cross for this sign case, and it
            ' is skipped.
            If h2 > 0 Then
                Dim h As Double = Math.Sqrt(h2)
                ' −dir points from c1 toward c2, so the centre lies temp along the centre line
                ' from c1 and h off it on the side s3 picks.
                Dim c3 As Vector = c1 - dir * temp - s3 * h * perp
                ActiveDoc1.CiziliyorModunaGec(c3, r3)

            End If
        Next
    End Sub
    ''' <summary>
    ''' Circles of radius r3 tangent to two lines. The slopes are only compared, to choose between
    ''' the parallel case and the case of crossing lines.
    ''' </summary>
    Public Sub circle_ttr(Line1 As Line,
                   Line2 As Line,
                   r3 As Double)
        Dim m1 As Double
        If Line1.EndPt.X <> Line1.StartPt.X Then
            m1 = (Line1.EndPt.Y - Line1.StartPt.Y) / (Line1.EndPt.X - Line1.StartPt.X)
        Else
            m1 = 0.1
        End If
        Dim m2 As Double
        If Line2.EndPt.X <> Line2.StartPt.X Then
            m2 = (Line2.EndPt.Y - Line2.StartPt.Y) / (Line2.EndPt.X - Line2.StartPt.X)
        Else
            m2 = m2 + 0.1
        End If
        ' Parallel case: d is Line2's end point's signed distance from Line1 divided by Line1's
        ' length, Pmp1 its foot on Line1, and the circle sits halfway with half the gap as radius,
        ' so r3 is not read. E.g. Line1 (0,0)–(10,0), end point (5,4): d = −0.4, foot (5,0),
        ' centre (5,2), radius 2.
        If m1 = m2 Then
            Dim L1p1x As Double = Line1.StartPt.X
            Dim L1p1y As Double = Line1.StartPt.Y
            Dim L1p2x As Double = Line1.EndPt.X
            Dim L1p2y As Double = Line1.EndPt.Y
            Dim L2p1x As Double = Line2.EndPt.X
            Dim L2p1y As Double = Line2.EndPt.Y
            Dim d As Double = ((L1p2y - L1p1y) * (L2p1x - L1p1x) - (L1p2x - L1p1x) * (L2p1y - L1p1y)) / ((L1p2y - L1p1y) ^ 2 + (L1p2x - L1p1x) ^ 2)
            Dim Pmp1x As Double = L2p1x - d * (L1p2y - L1p1y)
            Dim Pmp1y As Double = L2p1y + d * (L1p2x - L1p1x)
            Dim r As Double = Math.Sqrt((Pmp1x - L2p1x) ^ 2 + (Pmp1y - L2p1y) ^ 2) / 2
            Dim Center As New Vector((L2p1x + Pmp1x) / 2, (L2p1y + Pmp1y) / 2, 0)
            ActiveDoc1.CiziliyorModunaGec(Center, r)

        Else
            Dim pasxy As New Vector
            Dim paralelMi As Boolean
            ' Crossing case: pasxy is the intersection, and the four cases pair each direction of
            ' Line1 with each direction of Line2 (points 10000 units out), one per angle the lines
            ' form.
            If intersection_line_line_no_bbox(Line1.StartPt, Line1.EndPt, Line2.StartPt, Line2.EndPt, pasxy, paralelMi) Then
                Dim dir10 As Vector
                Dim dir2 As Vector
                Dim p0_p10 As Vector
                Dim p0 As Vector
                Dim p2 As Vector
                dir10 = (Line1.EndPt - Line1.StartPt).norm
                dir2 = (Line2.EndPt - Line2.StartPt).norm
                For I As Integer = 1 To 4
                    Select Case I
                        Case 1
                            p0_p10 = pasxy + (10000 * dir10)
                            p0 = pasxy
                            p2 = pasxy + (10000 * dir2)
                        Case 2
                            p0_p10 = pasxy - (10000 * dir10)
                            p0 = pasxy
                            p2 = pasxy + (10000 * dir2)
                        Case 3
                            p0_p10 = pasxy - (10000 * dir10)
                            p0 = pasxy
                            p2 = pasxy - (10000 * dir2)
                        Case 4
                            p0_p10 = pasxy + (10000 * dir10)
                            p0 = pasxy
                            p2 = pasxy - (10000 * dir2)
                    End Select
                    ' d2 is the unit bisector of the chosen directions and t, the acos of its dot
                    ' product with Line1's direction, is half the angle between them; at r3 /
                    ' sin(t) along the bisector the centre is r3 from both lines. E.g.
                    ' perpendicular lines: t = 45°, so r3 1 puts the centre 1.4142 from pasxy.
                    Dim d As Vector = (p0_p10 - p0).norm : Dim d2 As Vector = (d + (p2 - p0).norm).norm
                    Dim perp As Vector = (p0_p10 - p0).norm
                    Dim t As Double = Math.Acos(perp.dot_product(d2, perp))
                    Dim r1 As Double = r3 / Math.Sin(t)

                    Dim cen As Vector = p0 + (d2 * r1)
                    ActiveDoc1.CiziliyorModunaGec(cen, r3)

                Next

            End If

        End If
    End Sub

    ''' <summary>
    ''' Circles tangent to two circles and through a point: coeff treats point1 as a circle of
    ''' radius 0, so the second row pairs circ2 with the point and circ1 still supplies the
    ''' quadratic.
    ''' </summary>
    Public Sub circle_ttt_ciz_ccp(ByVal circ1 As Circle,
                           ByVal circ2 As Circle,
                           ByVal point1 As PointEnt,
                           ByVal s1 As Integer,
                           ByVal s2 As Integer,
                           ByVal s3 As Integer)
        Dim coef(1) As Object
        coef(0) = coeff(circ1, s1, circ2, s2)
        coef(1) = coeff(circ2, s2, point1, 1)
        Dim m As Double(,) = coeff(coef)
        Dim m11 As Double = m(0, 0)
        Dim m12 As Double = m(0, 1)
        Dim m21 As Double = m(1, 0)
        Dim m22 As Double = m(1, 1)
        Dim b1 As Double = m12 - circ1.Center.X
        Dim b2 As Double = m22 - circ1.Center.Y
        Dim a As Double = 1 - (m11 * m11) - (m21 * m21)
        Dim b As Double = ((m11 * m11) + (m21 * m21)) * circ1._radius * circ1._radius _
            + 2 * ((m11 * b1) + (m21 * b2)) * circ1._radius * s1 _
            + (1 - m11 * m11) * b2 * b2 _
            + (1 - m21 * m21) * b1 * b1 _
            + 2 * m11 * m21 * b1 * b2

        If b > 0 Then
            Dim sqrt_b As Double = Math.Sqrt(b)
            Dim gamma1 As Double = circ1._radius * s1 + m11 * b1 + m21 * b2
            Dim k1 As Double = (gamma1 + sqrt_b) / (a)
            Dim k2 As Double = (gamma1 - sqrt_b) / (a)
            Dim sln1 As Double = m11 * k1 + m12
            Dim sln2 As Double = m11 * k2 + m12
            Dim sln3 As Double = m21 * k1 + m22
            Dim sln4 As Double = m21 * k2 + m22
            Dim q(1) As Object
            k1 = Math.Abs(k1)
            k2 = Math.Abs(k2)


            If k1 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln1, sln3, 0), k1)

            End If

            If k2 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln2, sln4, 0), k2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same system as circle_ttt_ciz_ccp, but only the root (gamma1 − √b)/a is passed on; r1 is not
    ''' read.
    ''' </summary>
    Public Sub circle_ttt_ciz_ccp1(ByVal circ1 As Circle,
                            ByVal circ2 As Circle,
                            ByVal point1 As PointEnt,
                            ByVal s1 As Integer,
                            ByVal s2 As Integer,
                            ByVal s3 As Integer, r1 As Double)
        Dim coef(1) As Object
        coef(0) = coeff(circ1, s1, circ2, s2)
        coef(1) = coeff(circ2, s2, point1, 1)
        Dim m As Double(,) = coeff(coef)
        Dim m11 As Double = m(0, 0)
        Dim m12 As Double = m(0, 1)
        Dim m21 As Double = m(1, 0)
        Dim m22 As Double = m(1, 1)
        Dim b1 As Double = m12 - circ1.Center.X
        Dim b2 As Double = m22 - circ1.Center.Y
        Dim a As Double = 1 - (m11 * m11) - (m21 * m21)
        Dim b As Double = ((m11 * m11) + (m21 * m21)) * circ1._radius * circ1._radius _
            + 2 * ((m11 * b1) + (m21 * b2)) * circ1._radius * s1 _
            + (1 - m11 * m11) * b2 * b2 _
            + (1 - m21 * m21) * b1 * b1 _
            + 2 * m11 * m21 * b1 * b2

        If b > 0 Then
            Dim sqrt_b As Double = Math.Sqrt(b)
            Dim gamma1 As Double = circ1._radius * s1 + m11 * b1 + m21 * b2
            Dim k1 As Double = (gamma1 + sqrt_b) / (a)
            Dim k2 As Double = (gamma1 - sqrt_b) / (a)
            Dim sln2 As Double = m11 * k2 + m12
            Dim sln4 As Double = m21 * k2 + m22
            Dim q(1) As Object
            k1 = Math.Abs(k1)
            k2 = Math.Abs(k2)

            If k2 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln2, sln4, 0), k2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' One circle, a line and a point: the circle-to-point row and the line row give the centre in
    ''' terms of r, and circ1 supplies the quadratic.
    ''' </summary>
    Public Sub circle_ttt_ciz_clp(ByVal circ1 As Circle,
                           ByVal line1 As Line,
                           ByVal point1 As PointEnt,
                           ByVal s1 As Integer,
                           ByVal s2 As Integer,
                           ByVal s3 As Integer)
        Dim coef(1) As Object
        coef(0) = coeff(circ1, s1, point1, 1)
        coef(1) = coeff(line1, s2)
        Dim m As Double(,) = coeff(coef)
        Dim m11 As Double = m(0, 0)
        Dim m12 As Double = m(0, 1)
        Dim m21 As Double = m(1, 0)
        Dim m22 As Double = m(1, 1)
        Dim b1 As Double = m12 - circ1.Center.X
        Dim b2 As Double = m22 - circ1.Center.Y
        Dim a As Double = 1 - (m11 * m11) - (m21 * m21)
        Dim b As Double = ((m11 * m11) + (m21 * m21)) * circ1._radius * circ1._radius _
            + 2 * ((m11 * b1) + (m21 * b2)) * circ1._radius * s1 _
            + (1 - m11 * m11) * b2 * b2 _
            + (1 - m21 * m21) * b1 * b1 _
            + 2 * m11 * m21 * b1 * b2

        If b > 0 Then
            Dim sqrt_b As Double = Math.Sqrt(b)
            Dim gamma1 As Double = circ1._radius * s1 + m11 * b1 + m21 * b2
            Dim k1 As Double = (gamma1 + sqrt_b) / (a)
            Dim k2 As Double = (gamma1 - sqrt_b) / (a)
            Dim sln1 As Double = m11 * k1 + m12
            Dim sln2 As Double = m11 * k2 + m12
            Dim sln3 As Double = m21 * k1 + m22
            Dim sln4 As Double = m21 * k2 + m22
            Dim q(1) As Object
            k1 = Math.Abs(k1)
            k2 = Math.Abs(k2)


            If k1 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln1, sln3, 0), k1)

            End If
            If k2 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln2, sln4, 0), k2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Circles tangent to three lines: the three coeff(line) rows form a 3×3 system in x, y and r,
    ''' so no quadratic is needed. a is the determinant of the x, y and r columns, and a zero a
    ''' draws nothing.
    ''' </summary>
    Public Sub circle_ttt_ciz_lll(ByVal line1 As Line,
                           ByVal line2 As Line,
                           ByVal line3 As Line,
                           ByVal s1 As Integer,
                           ByVal s2 As Integer,
                           ByVal s3 As Integer)
        Dim coef(2) As Object
        coef(0) = coeff(line1, s1)
        coef(1) = coeff(line2, s2)
        coef(2) = coeff(line3, s3)
        Dim a As Object = (coef(0)(1) * coef(1)(2) * coef(2)(3)) + (coef(0)(2) * coef(1)(3) * coef(2)(1)) + (coef(0)(3) * coef(1)(1) * coef(2)(2)) - (coef(2)(1) * coef(1)(2) * coef(0)(3)) - (coef(2)(2) * coef(1)(3) * coef(0)(1)) - (coef(2)(3) * coef(1)(1) * coef(0)(2))
        If a <> 0 Then
            ' c, d and e replace the x, y and r columns with RHS, so f = c/a and g = d/a are the
            ' centre and r = e/a the radius by Cramer's rule.
            Dim c As Object = (coef(0)(0) * coef(1)(2) * coef(2)(3)) + (coef(0)(2) * coef(1)(3) * coef(2)(0)) + (coef(0)(3) * coef(1)(0) * coef(2)(2)) - (coef(2)(0) * coef(1)(2) * coef(0)(3)) - (coef(2)(2) * coef(1)(3) * coef(0)(0)) - (coef(2)(3) * coef(1)(0) * coef(0)(2))
            Dim d As Object = (coef(0)(1) * coef(1)(0) * coef(2)(3)) + (coef(0)(0) * coef(1)(3) * coef(2)(1)) + (coef(0)(3) * coef(1)(1) * coef(2)(0)) - (coef(2)(1) * coef(1)(0) * coef(0)(3)) - (coef(2)(0) * coef(1)(3) * coef(0)(1)) - (coef(2)(3) * coef(1)(1) * coef(0)(0))
            Dim e As Object = (coef(0)(1) * coef(1)(2) * coef(2)(0)) + (coef(0)(2) * coef(1)(0) * coef(2)(1)) + (coef(0)(0) * coef(1)(1) * coef(2)(2)) - (coef(2)(1) * coef(1)(2) * coef(0)(0)) - (coef(2)(2) * coef(1)(0) * coef(0)(1)) - (coef(2)(0) * coef(1)(1) * coef(0)(2))
            Dim f As Object = c / a
            Dim g As Object = d / a
            Dim r As Object = e / a
            ' r enters the rows linearly, so e/a is the radius itself. A negative e/a fails the
            ' r > 0 test, so no circle is drawn for these sides.
            If r > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(f, g, 0), r)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Circles through two points and tangent to circ1: the point–point row is the perpendicular
    ''' bisector, with r coefficient 0, and circ1 supplies the quadratic.
    ''' </summary>
    Public Sub circle_ttt_ciz_cpp(ByVal circ1 As Circle,
                           ByVal point1 As PointEnt,
                           ByVal point2 As PointEnt,
                           ByVal s1 As Integer,
                           ByVal s2 As Integer,
                           ByVal s3 As Integer)
        Dim coef(1) As Object
        coef(0) = coeff(circ1, s1, point1, 1)
        coef(1) = coeff(point1, 1, point2, 1)
        Dim m As Double(,) = coeff(coef)
        Dim m11 As Double = m(0, 0)
        Dim m12 As Double = m(0, 1)
        Dim m21 As Double = m(1, 0)
        Dim m22 As Double = m(1, 1)
        Dim b1 As Double = m12 - circ1.Center.X
        Dim b2 As Double = m22 - circ1.Center.Y
        Dim a As Double = 1 - (m11 * m11) - (m21 * m21)
        Dim b As Double = ((m11 * m11) + (m21 * m21)) * circ1._radius * circ1._radius _
            + 2 * ((m11 * b1) + (m21 * b2)) * circ1._radius * s1 _
            + (1 - m11 * m11) * b2 * b2 _
            + (1 - m21 * m21) * b1 * b1 _
            + 2 * m11 * m21 * b1 * b2

        If b > 0 Then
            Dim sqrt_b As Double = Math.Sqrt(b)
            Dim gamma1 As Double = circ1._radius * s1 + m11 * b1 + m21 * b2
            Dim k1 As Double = (gamma1 + sqrt_b) / (a)
            Dim k2 As Double = (gamma1 - sqrt_b) / (a)
            Dim sln1 As Double = m11 * k1 + m12
            Dim sln2 As Double = m11 * k2 + m12
            Dim sln3 As Double = m21 * k1 + m22
            Dim sln4 As Double = m21 * k2 + m22
            Dim q(1) As Object
            k1 = Math.Abs(k1)
            k2 = Math.Abs(k2)

            If k1 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln1, sln3, 0), k1)

            End If
            If k2 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln2, sln4, 0), k2)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Circles tangent to two lines and through point1: the point acts as a circle of radius 0, so
    ''' the quadratic loses its radius terms and gamma1 is m11·b1 + m21·b2.
    ''' </summary>
    Public Sub circle_ttt_ciz_llp(ByVal Line1 As Line,
                           ByVal line2 As Line,
                           ByVal point1 As PointEnt,
                           ByVal s1 As Integer,
                           ByVal s2 As Integer,
                           ByVal s3 As Integer)
        Dim coef(1) As Object
        coef(0) = coeff(Line1, s2)
        coef(1) = coeff(line2, s3)
        Dim m As Double(,) = coeff(coef)
        Dim m11 As Double = m(0, 0)
        Dim m12 As Double = m(0, 1)
        Dim m21 As Double = m(1, 0)
        Dim m22 As Double = m(1, 1)
        Dim b1 As Double = m12 - point1.X
        Dim b2 As Double = m22 - point1.Y
        Dim a As Double = 1 - (m11 * m11) - (m21 * m21)
        Dim b As Double = (1 - m11 * m11) * b2 * b2 _
            + (1 - m21 * m21) * b1 * b1 _
            + 2 * m11 * m21 * b1 * b2
        ' A negative b is retried with Line1 reversed, then with Line2 reversed, then with both,
        ' each only while b stays negative. Reversing a line negates its cx, cy and RHS but not
        ' cr, which equals flipping that line's side sign.
        If b < 0 Then
            Dim Line12 As New Line
            Line12.StartPt = Line1.EndPt
            Line12.EndPt = Line1.StartPt
            coef(0) = coeff(Line12, s2)
            coef(1) = coeff(line2, s3)
            m = coeff(coef)
            m11 = m(0, 0)
            m12 = m(0, 1)
            m21 = m(1, 0)
            m22 = m(1, 1)
            b1 = m12 - point1.X
            b2 = m22 - point1.Y
            a = 1 - (m11 * m11) - (m21 * m21)
            b = (1 - m11 * m11) * b2 * b2 _
                        + (1 - m21 * m21) * b1 * b1 _
                        + 2 * m11 * m21 * b1 * b2
        End If
        If b < 0 Then
            Dim Line22 As New Line
            Line22.StartPt = line2.EndPt
            Line22.EndPt = line2.StartPt
            coef(0) = coeff(Line1, s2)
            coef(1) = coeff(Line22, s3)
            m = coeff(coef)
            m11 = m(0, 0)
            m12 = m(0, 1)
            m21 = m(1, 0)
            m22 = m(1, 1)
            b1 = m12 - point1.X
            b2 = m22 - point1.Y
            a = 1 - (m11 * m11) - (m21 * m21)
            b = (1 - m11 * m11) * b2 * b2 _
                        + (1 - m21 * m21) * b1 * b1 _
                        + 2 * m11 * m21 * b1 * b2
        End If

        If b < 0 Then
            Dim Line12 As New Line
            Line12.StartPt = Line1.EndPt
            Line12.EndPt = Line1.StartPt
            Dim Line22 As New Line
            Line22.StartPt = line2.EndPt
            Line22.EndPt = line2.StartPt
            coef(0) = coeff(Line12, s2)
            coef(1) = coeff(Line22, s3)
            m = coeff(coef)
            m11 = m(0, 0)
            m12 = m(0, 1)
            m21 = m(1, 0)
            m22 = m(1, 1)
            b1 = m12 - point1.X
            b2 = m22 - point1.Y
            a = 1 - (m11 * m11) - (m21 * m21)
            b = (1 - m11 * m11) * b2 * b2 _
                        + (1 - m21 * m21) * b1 * b1 _
                        + 2 * m11 * m21 * b1 * b2
        End If
        If b > 0 Then
            Dim sqrt_b As Double = Math.Sqrt(b)
            Dim gamma1 As Double = m11 * b1 + m21 * b2
            Dim k1 As Double = (gamma1 + sqrt_b) / (a)
            Dim k2 As Double = (gamma1 - sqrt_b) / (a)
            Dim sln1 As Double = m11 * k1 + m12
            Dim sln2 As Double = m11 * k2 + m12
            Dim sln3 As Double = m21 * k1 + m22
            Dim sln4 As Double = m21 * k2 + m22
            Dim q(1) As Object
            k1 = Math.Abs(k1)
            k2 = Math.Abs(k2)


            If k1 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln1, sln3, 0), k1)

            End If
            If k2 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln2, sln4, 0), k2)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Circles through two points and tangent to Line1: the bisector row and the line row give the
    ''' centre in terms of r, and point1 as a zero-radius circle gives the quadratic.
    ''' </summary>
    Public Sub circle_ttt_ciz_lpp(ByVal Line1 As Line,
                           ByVal point1 As PointEnt,
                           ByVal point2 As PointEnt,
                           ByVal s1 As Integer,
                           ByVal s2 As Integer,
                           ByVal s3 As Integer)
        Dim coef(1) As Object
        coef(0) = coeff(point1, 1, point2, 1)
        coef(1) = coeff(Line1, s3)
        Dim m As Double(,) = coeff(coef)
        Dim m11 As Double = m(0, 0)
        Dim m12 As Double = m(0, 1)
        Dim m21 As Double = m(1, 0)
        Dim m22 As Double = m(1, 1)
        Dim b1 As Double = m12 - point1.X
        Dim b2 As Double = m22 - point1.Y
        Dim a As Double = 1 - (m11 * m11) - (m21 * m21)
        Dim b As Double = (1 - m11 * m11) * b2 * b2 _
            + (1 - m21 * m21) * b1 * b1 _
            + 2 * m11 * m21 * b1 * b2
        If b > 0 Then
            Dim sqrt_b As Double = Math.Sqrt(b)
            Dim gamma1 As Double = m11 * b1 + m21 * b2
            Dim k1 As Double = (gamma1 + sqrt_b) / (a)
            Dim k2 As Double = (gamma1 - sqrt_b) / (a)
            Dim sln1 As Double = m11 * k1 + m12
            Dim sln2 As Double = m11 * k2 + m12
            Dim sln3 As Double = m21 * k1 + m22
            Dim sln4 As Double = m21 * k2 + m22
            Dim q(1) As Object
            k1 = Math.Abs(k1)
            k2 = Math.Abs(k2)


            If k1 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln1, sln3, 0), k1)

            End If
            If k2 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln2, sln4, 0), k2)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Circle through three points. Both rows come from point pairs with r coefficient 0, so m11 =
    ''' m21 = 0, a = 1, the centre is (m12, m22), b = b1² + b2² and the roots ±√b both give the
    ''' distance to point1. E.g. (0,0), (2,0), (0,2): centre (1,1), radius √2 ≈ 1.4142.
    ''' </summary>
    Public Sub circle_ttt_ciz_ppp(ByVal point1 As PointEnt,
                           ByVal point2 As PointEnt,
                           ByVal point3 As PointEnt,
                           ByVal s1 As Integer,
                           ByVal s2 As Integer,
                           ByVal s3 As Integer)
        Dim coef(1) As Object
        coef(0) = coeff(point1, 1, point2, 1)
        coef(1) = coeff(point2, 1, point3, 1)
        Dim m As Double(,) = coeff(coef)
        Dim m11 As Double = m(0, 0)
        Dim m12 As Double = m(0, 1)
        Dim m21 As Double = m(1, 0)
        Dim m22 As Double = m(1, 1)
        Dim b1 As Double = m12 - point1.X
        Dim b2 As Double = m22 - point1.Y
        Dim a As Double = 1 - (m11 * m11) - (m21 * m21)
        Dim b As Double = ((m11 * m11) + (m21 * m21)) * 0 _
            + 2 * ((m11 * b1) + (m21 * b2)) * 0 _
            + (1 - m11 * m11) * b2 * b2 _
            + (1 - m21 * m21) * b1 * b1 _
            + 2 * m11 * m21 * b1 * b2
        If b > 0 Then
            Dim sqrt_b As Double = Math.Sqrt(b)
            Dim gamma1 As Double = m11 * b1 + m21 * b2
            Dim k1 As Double = (gamma1 + sqrt_b) / (a)
            Dim k2 As Double = (gamma1 - sqrt_b) / (a)
            Dim sln1 As Double = m11 * k1 + m12
            Dim sln2 As Double = m11 * k2 + m12
            Dim sln3 As Double = m21 * k1 + m22
            Dim sln4 As Double = m21 * k2 + m22
            Dim q(1) As Object
            k1 = Math.Abs(k1)
            k2 = Math.Abs(k2)


            If k1 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln1, sln3, 0), k1)

            End If
            If k2 > 0 Then
                ActiveDoc1.CiziliyorModunaGec(New Vector(sln2, sln4, 0), k2)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Row {RHS, cx, cy, cr} for cx·x + cy·y + cr·r = RHS, from subtracting circ1's squared
    ''' tangency condition from circ2's. E.g. circ1 at (0,0) and circ2 at (4,0), both radius 1, s1 =
    ''' s2 = −1: RHS 16, cx 8, cy 0, cr 0, so x = 2.
    ''' </summary>
    Private Function coeff(ByVal circ1 As Circle,
                   ByVal s1 As Integer,
                   ByVal circ2 As Circle,
                   ByVal s2 As Integer) As Double()
        Dim RHS As Double = circ2.Center.X * circ2.Center.X - circ1.Center.X * circ1.Center.X _
        + circ2.Center.Y * circ2.Center.Y - circ1.Center.Y * circ1.Center.Y _
        + circ1._radius * circ1._radius - circ2._radius * circ2._radius
        Dim cx As Double = 2 * (circ2.Center.X - circ1.Center.X)
        Dim cy As Double = 2 * (circ2.Center.Y - circ1.Center.Y)
        Dim cr As Double = 2 * (s1 * circ1._radius - s2 * circ2._radius)
        Dim Temp(3) As Double
        Temp(0) = RHS
        Temp(1) = cx
        Temp(2) = cy
        Temp(3) = cr
        Return Temp
    End Function

    ''' <summary>
    ''' Same row with the second object a point of radius 0, so s2 has no effect on it.
    ''' </summary>
    Private Function coeff(ByVal circ1 As Circle,
                   ByVal s1 As Integer,
                   ByVal point1 As PointEnt,
                   ByVal s2 As Integer) As Double()
        Dim RHS As Double = point1.X * point1.X - circ1.Center.X * circ1.Center.X _
        + point1.Y * point1.Y - circ1.Center.Y * circ1.Center.Y _
        + circ1._radius * circ1._radius - 0

        Dim cx As Double = 2 * (point1.X - circ1.Center.X)
        Dim cy As Double = 2 * (point1.Y - circ1.Center.Y)
        Dim cr As Double = 2 * (s1 * circ1._radius - s2 * 0)
        Dim Temp(3) As Double
        Temp(0) = RHS
        Temp(1) = cx
        Temp(2) = cy
        Temp(3) = cr
        Return Temp
    End Function

    ''' <summary>
    ''' Row for two points: their perpendicular bisector, with cr 0, so neither sign matters.
    ''' </summary>
    Private Function coeff(ByVal point1 As PointEnt,
                   ByVal s1 As Integer,
                   ByVal point2 As PointEnt,
                   ByVal s2 As Integer) As Double()
        Dim r1 As Integer = 0
        Dim RHS As Double = point2.X * point2.X - point1.X * point1.X _
        + point2.Y * point2.Y - point1.Y * point1.Y _
        + r1 - 0

        Dim cx As Double = 2 * (point2.X - point1.X)
        Dim cy As Double = 2 * (point2.Y - point1.Y)
        Dim cr As Integer = 2 * (s1 * r1 - s2 * 0)
        Dim Temp(3) As Double
        Temp(0) = RHS
        Temp(1) = cx
        Temp(2) = cy
        Temp(3) = cr
        Return Temp
    End Function
    ''' <summary>
    ''' Solves two rows {d, a, b, c}, meaning a·x + b·y + c·r = d, for x and y by Cramer's rule with
    ''' r left free, returning {{m11, m12}, {m21, m22}} for x = m11·r + m12 and y = m21·r + m22.
    ''' </summary>
    Private Function coeff(ByVal coef As Object) As Double(,)
        ' 1e-10 is added so rows whose x and y parts are parallel do not divide by an exact zero;
        ' they give very large m values instead.
        Dim det As Double = coef(0)(1) * coef(1)(2) _
        - coef(1)(1) * coef(0)(2) + 1.0E-10
        Dim m11 As Double = coef(1)(3) * coef(0)(2) _
        - coef(0)(3) * coef(1)(2)
        Dim m12 As Double = coef(0)(0) * coef(1)(2) _
        - coef(1)(0) * coef(0)(2)
        Dim m21 As Double = coef(1)(1) * coef(0)(3) _
        - coef(0)(1) * coef(1)(3)
        Dim m22 As Double = coef(0)(1) * coef(1)(0) _
        - coef(1)(1) * coef(0)(0)
        Return New Double(,) {{m11 / det, m12 / det}, {m21 / det, m22 / det}}
    End Function
    ''' <summary>
    ''' Row for the line through StartPt and EndPt: q·(x − x1) − p·(y − y1) equals the signed
    ''' distance times √(p² + q²), set here to s1·r times that length. E.g. (0,0) to (10,0) with s1
    ''' 1: −10·y − 10·r = 0, so y = −r.
    ''' </summary>
    Private Function coeff(ByVal line1 As Line,
                   ByVal s1 As Integer) As Double()
        Dim x1 As Double = line1.StartPt.X
        Dim y1 As Double = line1.StartPt.Y
        Dim x2 As Double = line1.EndPt.X
        Dim y2 As Double = line1.EndPt.Y
        Dim p As Double = x2 - x1
        Dim q As Double = y2 - y1
        Dim RHS As Double = q * x1 - p * y1
        Dim cx As Double = q
        Dim cy As Double = -p
        Dim cr As Double = -s1 * Math.Sqrt(p * p + q * q)
        Dim Temp(3) As Double
        Temp(0) = RHS
        Temp(1) = cx
        Temp(2) = cy
        Temp(3) = cr
        Return Temp
    End Function
    ''' <summary>
    ''' Five entries in fixed order: colour index, layer, line type, line type scale, line weight;
    ''' SetProperties reads the same positions.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As ArrayList)
        Dim temparray As New ArrayList
        temparray.Add(_Color.Index)
        temparray.Add(Me.Layer)
        temparray.Add(Me.MyLineType)
        temparray.Add(Me.LinetypeScale)
        temparray.Add(_LineWeight)


        Prop = temparray
    End Sub
    ''' <summary>
    ''' Prop must hold at least five entries in GetProperties' order. Nothing here rebuilds the
    ''' display list, so Draw shows the old look until regen runs.
    ''' </summary>
    Public Overrides Sub SetProperties(ByVal Prop As ArrayList)
        ' An entry equal to Multiple leaves that property as it is.
        If Prop(0).ToString <> Multiple Then
            _Color.Index = Prop(0)
        End If
        If Prop(1).ToString <> Multiple Then
            Me.Layer = Prop(1)
        End If
        If Prop(2).ToString <> Multiple Then
            Me.MyLineType = Prop(2)
        End If

        If Prop(3).ToString <> Multiple Then
            Me.LinetypeScale = Prop(3)
        End If
        If Prop(4).ToString <> Multiple Then
            _LineWeight = CInt(Prop(4))
        End If

    End Sub
    <System.ComponentModel.DisplayNameAttribute("Center X")>
    <System.ComponentModel.CategoryAttribute("Geometry Center")>
    <System.ComponentModel.ReadOnlyAttribute(False)>
    <System.ComponentModel.DefaultValue("1.0")>
    Public Property Center_X() As Double
        Get
            ' The getter shows Center.X plus aylakpt.Center_X from the document settings, rounded
            ' to 4 places, and the setter subtracts it again. E.g. offset 100 and Center.X
            ' 12.34567 read as 112.3457; writing 150 stores 50.
            Dim ayla1kpt As Object = ActiveDoc1.Doc.Settings.aylakpt
            Return Math.Round(Center.X + ayla1kpt.Center_X, 4)
        End Get
        Set(ByVal value As Double)
            Dim ayla1kpt As Object = ActiveDoc1.Doc.Settings.aylakpt
            Me.Center.X = value - ayla1kpt.Center_X
            Me.regen()
            Me.BBoxupdate()
        End Set
    End Property
    <System.ComponentModel.DisplayNameAttribute("Center Y")>
    <System.ComponentModel.CategoryAttribute("Geometry Center")>
    <System.ComponentModel.ReadOnlyAttribute(False)>
    <System.ComponentModel.DefaultValue("1.0")>
    Public Property Center_Y() As Double
        Get
            ' Same offset scheme as Center_X, using aylakpt.Center_Y.
            Dim ayla1kpt As Object = ActiveDoc1.Doc.Settings.aylakpt
            Return Math.Round(Center.Y + ayla1kpt.Center_Y, 4)
        End Get
        Set(ByVal value As Double)
            Dim ayla1kpt As Object = ActiveDoc1.Doc.Settings.aylakpt
            Me.Center.Y = value - ayla1kpt.Center_Y
            Me.regen()
            Me.BBoxupdate()
        End Set
    End Property
    <System.ComponentModel.DisplayNameAttribute("Center Z")>
    <System.ComponentModel.CategoryAttribute("Geometry Center")>
    <System.ComponentModel.ReadOnlyAttribute(False)>
    <System.ComponentModel.DefaultValue("1.0")>
    Public Property Center_Z() As Double
        Get
            ' Z has no offset, and its setter refreshes neither the display list nor the box, both
            ' of which use only X and Y.
            Return Math.Round(Center.Z, 4)
        End Get
        Set(ByVal value As Double)
            Me.Center.Z = value
        End Set
    End Property
    ''' <summary>The radius under the name intersection_line_circle reads.</summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property radius() As Double
        Get
            Return _radius
        End Get
    End Property
    <System.ComponentModel.DisplayNameAttribute("Radius")>
    <System.ComponentModel.CategoryAttribute("Geometry Size")>
    <System.ComponentModel.ReadOnlyAttribute(False)>
    <System.ComponentModel.DefaultValue("1.0")>
    Public Property cRadius() As Double
        Get
            Return Math.Round(Me._radius, 4)
        End Get
        Set(ByVal value As Double)
            ' Unlike Diameter, Circumference and Area, any value, zero or negative included, is
            ' stored.
            Me._radius = value
            Me.regen()
            Me.BBoxupdate()
        End Set
    End Property
    <System.ComponentModel.DisplayNameAttribute("Diameter")>
    <System.ComponentModel.CategoryAttribute("Geometry Size")>
    <System.ComponentModel.ReadOnlyAttribute(False)>
    <System.ComponentModel.DefaultValue("1.0")>
    Public Property Diameter() As Double
        Get
            Return Math.Round(Me._radius * 2, 4)
        End Get
        Set(ByVal value As Double)
            ' Zero or negative values are ignored; e.g. 10 sets _radius to 5.
            If value > 0 Then
                Me._radius = value / 2
                Me.regen()
                Me.BBoxupdate()
            End If

        End Set
    End Property
    <System.ComponentModel.DisplayNameAttribute("Circumference")>
    <System.ComponentModel.CategoryAttribute("Geometry Size")>
    <System.ComponentModel.ReadOnlyAttribute(False)>
    <System.ComponentModel.DefaultValue("1.0")>
    Public Property Circumference() As Double
        Get
            Return Math.Round(2 * Math.PI * Me._radius, 4)
        End Get
        Set(ByVal value As Double)
            ' E.g. 31.4159 sets _radius ≈ 5.0000; zero or negative is ignored.
            If value > 0 Then
                Me._radius = value / (2 * Math.PI)
                Me.regen()
                Me.BBoxupdate()
            End If

        End Set
    End Property
    <System.ComponentModel.DisplayNameAttribute("Area")>
    <System.ComponentModel.CategoryAttribute("Geometry Size")>
    <System.ComponentModel.ReadOnlyAttribute(False)>
    <System.ComponentModel.DefaultValue("1.0")>
    Public Property Area() As Double
        Get
            Return Math.Round(Math.PI * Me._radius * Me._radius, 4)
        End Get
        Set(ByVal value As Double)
            ' E.g. 78.5398 sets _radius to √(78.5398 / π) ≈ 5; zero or negative is ignored.
            If value > 0 Then
                Me._radius = Math.Sqrt(value / (Math.PI))
                Me.regen()
                Me.BBoxupdate()
            End If

        End Set
    End Property

    <System.ComponentModel.DisplayNameAttribute("Border")>
    <System.ComponentModel.CategoryAttribute("General Polygon")>
    <System.ComponentModel.ReadOnlyAttribute(False)>
    <System.ComponentModel.DefaultValue("1.0")>
    Public Property Border() As Boolean
        Get
            Return Me._Border
        End Get
        Set(ByVal value As Boolean)
            ' regen recompiles the list so the border shows; the box does not change.
            Me._Border = value
            Me.regen()
        End Set
    End Property

    <System.ComponentModel.DisplayNameAttribute("Filled")>
    <System.ComponentModel.CategoryAttribute("General Polygon")>
    <System.ComponentModel.ReadOnlyAttribute(False)>
    <System.ComponentModel.DefaultValue("1.0")>
    Public Property Filled() As Boolean
        Get
            Return Me._Filled

        End Get
        Set(ByVal value As Boolean)
            ' regen recompiles the list, switching drawalt between the outline path and the fill
            ' path.
            Me._Filled = value
            Me.regen()
        End Set
    End Property

    <System.ComponentModel.DisplayNameAttribute("Fill color")>
    <System.ComponentModel.CategoryAttribute("General Polygon")>
    <System.ComponentModel.Description("Fill color")>
    <System.ComponentModel.Editor(GetType(UITypeEditor_Layer_color), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property FillColor() As AciColor
        Get
            ' Reading the property also stores the effective fill colour in SecilenLayerColor, by
            ' the same rules as regen, while the value returned is the raw _Fillcolor.
            If Me._Color.Index <> 0 And Me._Color.Index <> 256 Then
                Select Case _Fillcolor.Index
                    Case 0, 256
                        SecilenLayerColor = Me._Color
                    Case Else
                        SecilenLayerColor = Me._Fillcolor
                End Select

            Else
                Select Case Me._Fillcolor.Index

                    Case 0, 256
                        If _Color.UseTrueColor = False Then
                            SecilenLayerColor = _Layer.color
                        Else
                            SecilenLayerColor = _Color
                        End If
                    Case Else
                        SecilenLayerColor = Me._Fillcolor
                End Select
            End If
            Return Me._Fillcolor
        End Get
        Set(ByVal value As AciColor)
            ' The AciColor object itself is stored, not copied. An index of 0 or 256 puts the
            ' layer colour into FillColorRGB, which regen recomputes whenever ID is nonzero.
            _Fillcolor = value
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


            Me.regen()
        End Set
    End Property

    <System.ComponentModel.DisplayNameAttribute("Alpha")>
    <System.ComponentModel.CategoryAttribute("General Polygon")>
    <System.ComponentModel.ReadOnlyAttribute(False)>
    <System.ComponentModel.DefaultValue("1.0")>
    Public Property Alpha() As Double
        Get
            Return Math.Round(Me._alpha, 4)
        End Get
        Set(ByVal value As Double)
            ' Any value is kept; Print needs _alpha·255 within 0..255 for Color.FromArgb.
            Me._alpha = value
            Me.regen()
        End Set
    End Property




End Class
