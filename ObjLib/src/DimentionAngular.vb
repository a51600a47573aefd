' Represents an angular dimension and derives everything it draws from four line end points, a
' vertex (firstreferencepoint) and a radius (offset): the arc, two extension lines, two arrow
' positions and the value text. DimDataUpdate does all of that geometry and requires MyDimStyle
' and the line end points to be set first. regen runs it and then compiles drawalt into the OpenGL
' display list numbered by ID, which Draw replays, while Print repeats the same drawing through
' GDI+. The transform methods ending in End edit only the stored defining points and, except
' MoveEnd, call BBoxupdate and regen so the derived points follow.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports Tao.OpenGl

Public Class DimentionAngular
    Inherits Entity
    Public ColorCurrent As Vector
    ''' <summary>
    ''' Radius of the dimension arc, measured from firstreferencepoint; also how far the extension
    ''' lines reach.
    ''' </summary>
    Public offset As Double
    Public Rotation As Double
    Public definitionPoint As Vector
    ''' <summary>
    ''' End points of the two measured lines; DimDataUpdate picks two of these four as the ends of
    ''' the measured sector.
    ''' </summary>
    Public FirstLineStrtPt As Vector
    Public FirstLineEndPt As Vector
    Public SecondLineStrtPt As Vector
    Public SecondLineEndPt As Vector
    ''' <summary>
    ''' Vertex of the angle: the arc centre and the origin of every direction and distance in
    ''' DimDataUpdate.
    ''' </summary>
    Public firstreferencepoint As Vector
    Public secondreferencepoint As Vector
    ''' <summary>
    ''' Chooses which sector is measured, since DimDataUpdate keeps the sector containing its
    ''' direction and then moves it onto that sector's bisector.
    ''' </summary>
    Public midTextPoint As Vector
    Public MyDimStyle As DimensionStyle
    Public dimensionType As DimensionType
    Public attachmentPoint As MTextAttachmentPoint
    Public lineSpacingStyle As MTextLineSpacingStyle
    Public userText As String
    ' userText of a measured (not overridden) value, the text between prefix, value and suffix,
    ' and the marker of a property that differs across a multi-selection.
    Private Const AcadStr As String = ""
    Private Const Ayirici As String = "Ayirici"
    Private Const ProGridNotAvailableValue As String = "*VARIES*"
    ''' <summary>
    ''' Measured angle in degrees, rounded and stored as text.
    ''' </summary>
    Public DimText As String
    Public DimTextsize As SizeF
    Public TextAngle As Double
    Public TextObj As New TextObj
    Public DimVector As Vector
    ''' <summary>
    ''' YonVec1 is the unit direction from the vertex to the text point; YonVec2 is perpendicular to
    ''' it in the XY plane and gives the text angle.
    ''' </summary>
    Public YonVec1 As Vector
    Public YonVec2 As Vector

    ''' <summary>
    ''' UzantiPt1/2 are the chosen line end points; Bas points start each extension line just past
    ''' them and Son points end it on the arc.
    ''' </summary>
    Public UzantiPt1 As Vector
    Public UzantiPt2 As Vector
    Public UzantiBasPt1 As Vector
    Public UzantiBasPt2 As Vector
    Public UzantiSonPt1 As Vector
    Public UzantiSonPt2 As Vector

    ''' <summary>
    ''' Arrow positions at the two ends of the arc.
    ''' </summary>
    Public DimP1 As Vector
    ''' <summary>
    ''' Only X is used: it holds the arrow rotation in degrees for the matching DimP point.
    ''' </summary>
    Public Dimp1_text As Vector
    Public DimP2 As Vector
    Public Dimp2_text As Vector

    Public DimAngle As Double
    ''' <summary>
    ''' Start and end of the measured sector in degrees, counter-clockwise from Angular1; angular2
    ''' may be smaller when the sector crosses 0.
    ''' </summary>
    Public Angular1 As Double
    Public angular2 As Double

    Dim cfv As Boolean
    Public lineSpacing As Double
    Public OzelRenk As Integer

    Sub New()

    End Sub

    ''' <summary>
    ''' All given points are flattened to Z = 0. Colour defaults to index 256, which drawalt treats
    ''' as deferring to the style and layer. The four line end points and MyDimStyle are not set
    ''' here and must be assigned before regen or DimDataUpdate runs.
    ''' </summary>
    Sub New(ByVal FirstRefPt As Vector, ByVal SecondRefPt As Vector, ByVal Tp As Integer, ByVal midtextPoint1 As Vector, ByVal RotatedAngle As Double, ByVal ID As Integer, ByVal LayerName As Layers, ByVal colors As AciColor, ByVal CizgiTip As CizgiTipi, ByVal lineweight1 As Integer)
        FirstRefPt.Z = 0.0
        SecondRefPt.Z = 0.0
        midtextPoint1.Z = 0.0
        Me.Type = ObjectTypeEnum.DimentionAngular
        Me.ID = ID
        Me._Layer = LayerName
        Me._Color = colors
        If Me._Color Is Nothing Then Me._Color = New AciColor(256)
        Me.Rotation = RotatedAngle
        Me.MyLineType = CizgiTip
        Me._LineTypeScale = 1.0
        Me._LineWeight = lineweight1
        Me.firstreferencepoint = FirstRefPt
        Me.secondreferencepoint = SecondRefPt
        Me.dimensionType = DimensionType.Angular

        Me.midTextPoint = midtextPoint1
        ' The radius is the distance from the vertex to the text point, so the arc passes through
        ' where the text was placed.
        Me.offset = (midtextPoint1 - FirstRefPt).norm2()

        InitEntity(Me)
    End Sub
    ''' <summary>
    ''' Flow: sort the angles of the line end points around the vertex, keep the pair bracketing the
    ''' text direction, then place arrows, extension lines, value and text from that pair. Reads
    ''' MyDimStyle throughout.
    ''' </summary>
    Sub DimDataUpdate()
        Me.FirstLineStrtPt.Z = 0.0
        Me.firstreferencepoint.Z = 0.0
        Me.FirstLineEndPt.Z = 0.0
        Me.SecondLineStrtPt.Z = 0.0
        Me.SecondLineEndPt.Z = 0.0

        ' Distances of each line end point from the vertex; points within 1e-6 of the vertex have
        ' no usable direction and are skipped below.
        Dim t1 As Double = (Me.FirstLineStrtPt - Me.firstreferencepoint).norm2
        Dim t2 As Double = (Me.FirstLineEndPt - Me.firstreferencepoint).norm2
        Dim t3 As Double = (Me.SecondLineStrtPt - Me.firstreferencepoint).norm2
        Dim t4 As Double = (Me.SecondLineEndPt - Me.firstreferencepoint).norm2
        Dim yon1 As Vector = (Me.FirstLineStrtPt - Me.firstreferencepoint).norm
        Dim yon2 As Vector = (Me.FirstLineEndPt - Me.firstreferencepoint).norm
        Dim yon3 As Vector = (Me.SecondLineStrtPt - Me.firstreferencepoint).norm
        Dim yon4 As Vector = (Me.SecondLineEndPt - Me.firstreferencepoint).norm

        ' Polar angle of each end point about the vertex, measured from +X; the code treats these
        ' as degrees, converting with PI/180 further down.
        Dim angle1 As Double = GetAngle(New Vector(1, 0), yon1)
        Dim angle2 As Double = GetAngle(New Vector(1, 0), yon2)
        Dim angle3 As Double = GetAngle(New Vector(1, 0), yon3)
        Dim angle4 As Double = GetAngle(New Vector(1, 0), yon4)

        Dim tmpArraAngles As New ArrayList
        Dim tmparraAnglesSorted As New ArrayList
        Dim tmparraPts As New ArrayList
        If t1 > 0.000001 Then tmpArraAngles.Add(angle1)
        If t2 > 0.000001 Then tmpArraAngles.Add(angle2)
        If t3 > 0.000001 Then tmpArraAngles.Add(angle3)
        If t4 > 0.000001 Then tmpArraAngles.Add(angle4)
        Dim Min As Double
        ' Selection sort into ascending order. The For bound is read once, so it runs once per
        ' original entry even though entries are removed as it goes.
        For i As Integer = 1 To tmpArraAngles.Count
            Min = 1000000000000
            For Each Ad As Double In tmpArraAngles
                If Ad < Min Then Min = Ad
            Next
            ' Remove drops only the first equal boxed Double, so duplicate angles both reach the
            ' sorted list.
            tmpArraAngles.Remove(Min)
            tmparraAnglesSorted.Add(Min)
        Next
        ' Maps each sorted angle back to a point, testing angle1 to angle4 in that order; with
        ' equal angles the first match wins. If the matched point sits exactly on the vertex, the
        ' other end of the same line is used.
        For i As Integer = 0 To tmparraAnglesSorted.Count - 1
            Dim ongec As Object = tmparraAnglesSorted(i)

            If ongec = angle1 Then
                If t1 <> 0 Then
                    tmparraPts.Add(Me.FirstLineStrtPt)
                Else
                    tmparraPts.Add(Me.FirstLineEndPt)
                End If
            ElseIf ongec = angle2 Then
                If t2 <> 0 Then
                    tmparraPts.Add(Me.FirstLineEndPt)
                Else
                    tmparraPts.Add(Me.FirstLineStrtPt)
                End If
            ElseIf ongec = angle3 Then
                If t3 <> 0 Then
                    tmparraPts.Add(Me.SecondLineStrtPt)
                Else
                    tmparraPts.Add(Me.SecondLineEndPt)
                End If
            ElseIf ongec = angle4 Then
                If t4 <> 0 Then
                    tmparraPts.Add(Me.SecondLineEndPt)
                Else
                    tmparraPts.Add(Me.SecondLineStrtPt)
                End If
            End If
        Next
        Dim t5 As Boolean = False
        Dim YatayYon As Vector = New Vector(1, 0, 0)
        ' Direction of the text point; the sector that strictly contains it is the one measured.
        Dim mdeg As Double = GetAngle(YatayYon, (Me.midTextPoint - Me.firstreferencepoint).norm)
        For i As Integer = 0 To tmparraAnglesSorted.Count - 2
            Dim out As Double = tmparraAnglesSorted(i)
            Dim uzanti1Pt As Vector = tmparraPts(i)
            Dim sonraki As Double = tmparraAnglesSorted(i + 1)
            Dim uzanti2Pt As Vector = tmparraPts(i + 1)
            ' Example: sorted angles 0, 45, 180, 225 with the text at 100 degrees pick 45 and 180.
            ' A text direction exactly on a line angle matches no pair and falls through to the
            ' wrap case.
            If mdeg > out And mdeg < sonraki Then
                Me.UzantiPt1 = uzanti1Pt
                Me.UzantiPt2 = uzanti2Pt
                Me.Angular1 = out
                Me.angular2 = sonraki
                t5 = True
                Exit For
            End If
        Next
        ' Wrap case: the sector crossing 0 degrees, from the last angle to the first. With the
        ' example above and the text at 300 degrees, this gives 225 to 0. With only one usable
        ' point, both ends are that point and the angle is 0. With none, the previous values stay.
        If t5 = False And tmparraAnglesSorted.Count > 0 Then
            Dim out As Double = tmparraAnglesSorted(tmparraAnglesSorted.Count - 1)
            Dim uzanti1Pt As Vector = tmparraPts(tmparraAnglesSorted.Count - 1)
            Dim sonraki As Double = tmparraAnglesSorted(0)
            Dim uzanti2Pt As Vector = tmparraPts(0)
            Me.UzantiPt1 = uzanti1Pt
            Me.UzantiPt2 = uzanti2Pt
            Me.Angular1 = out
            Me.angular2 = sonraki
        End If
        Dim Out1 As Double = Me.Angular1 * Math.PI / 180
        Dim Out2 As Double = Me.angular2 * Math.PI / 180
        ' Keeps the arc counter-clockwise. For 225 to 0 the end becomes 2*PI, so the sweep is 135
        ' degrees and not -225.
        If Out2 < Out1 Then
            Out2 = Out2 + 2 * Math.PI
        End If

        ' Arrow tips are the sector ends on the arc of radius offset.
        Me.DimP1 = Me.firstreferencepoint + Me.offset * New Vector(Math.Cos(Out1), Math.Sin(Out1))
        Me.DimP2 = Me.firstreferencepoint + Me.offset * New Vector(Math.Cos(Out2), Math.Sin(Out2))
        ' Points one degree outside each end of the arc; the reversed direction from them to the
        ' tip gives the tangent the arrow points along.
        Dim A1f1ext2 As Vector = Me.firstreferencepoint + Me.offset * New Vector(Math.Cos(Out1 - (1 * Math.PI) / 180), Math.Sin(Out1 - (1 * Math.PI) / 180))
        Dim A2f2ext2 As Vector = Me.firstreferencepoint + Me.offset * New Vector(Math.Cos(Out2 + (1 * Math.PI) / 180), Math.Sin(Out2 + (1 * Math.PI) / 180))
        ' Arrow angles are stored in Dimp1_text.X and Dimp2_text.X and used by glRotatef and
        ' RotateTransform.
        Me.Dimp1_text.X = GetAngle(New Vector(1, 0), (A1f1ext2 - Me.DimP1).norm * -1)
        Me.Dimp2_text.X = GetAngle(New Vector(1, 0), (A2f2ext2 - Me.DimP2).norm * -1)

        t1 = (Me.UzantiPt1 - Me.firstreferencepoint).norm2
        t2 = (Me.UzantiPt2 - Me.firstreferencepoint).norm2
        yon1 = (Me.UzantiPt1 - Me.firstreferencepoint).norm
        yon2 = (Me.UzantiPt2 - Me.firstreferencepoint).norm
        ' Extension lines start ExtLineOffset (scaled) beyond the chosen point, moving away from
        ' the vertex.
        Me.UzantiBasPt1 = Me.UzantiPt1 + yon1 * Me.MyDimStyle.ExtLineOffset * Me.MyDimStyle.DimScaleOverall
        Me.UzantiBasPt2 = Me.UzantiPt2 + yon2 * Me.MyDimStyle.ExtLineOffset * Me.MyDimStyle.DimScaleOverall
        ' Extension lines end on the arc at the same direction.
        Me.UzantiSonPt1 = Me.firstreferencepoint + yon1 * Me.offset
        Me.UzantiSonPt2 = Me.firstreferencepoint + yon2 * Me.offset
        ' When the arc lies inside the chosen point (offset smaller than its distance), start and
        ' end coincide and the extension line has no length. Example: point at 10, radius 6.
        If Me.offset < t1 Then
            Me.UzantiSonPt1 = Me.UzantiBasPt1
        End If
        If Me.offset < t2 Then
            Me.UzantiSonPt2 = Me.UzantiBasPt2
        End If
        ' Sweep of the sector. The wrap example 225 to 0 gives 0 + (360 - 225) = 135, rounded to
        ' LengthPrecision decimals.
        If angular2 < Angular1 Then
            Me.DimText = Math.Round(angular2 + (360 - Angular1), MyDimStyle.LengthPrecision)
        Else
            Me.DimText = Math.Round(angular2 - Angular1, MyDimStyle.LengthPrecision)
        End If
        ' Uses the measured text unless the user override differs from AcadStr, in which case the
        ' override is shown verbatim.
        If Me.userText = AcadStr Then
            Me.TextObj.textStr = MyDimStyle.prefix & Ayirici & Me.DimText & Ayirici & MyDimStyle.suffix
        Else
            Me.TextObj.textStr = Me.userText
        End If

        ' Bisector angle of the sector. The wrap example gives 225 + (135 + 0) / 2 = 292.5.
        Dim aci1 As Double = 0.0
        If angular2 < Angular1 Then
            aci1 = Angular1 + ((360 - Angular1) + angular2) / 2
        Else
            aci1 = Angular1 + (angular2 - Angular1) / 2
        End If

        ' Overwrites the user's text point with the bisector at radius offset + TextOffset. It
        ' stays inside the same sector, so later updates pick the same pair.
        Me.midTextPoint = Me.firstreferencepoint + (Me.offset + Me.MyDimStyle.TextOffset) * New Vector(Math.Cos(aci1 * Math.PI / 180), Math.Sin(aci1 * Math.PI / 180))
        Me.YonVec1 = (Me.midTextPoint - Me.firstreferencepoint).norm
        ' The cross product with +Z turns the radial direction 90 degrees in the plane, so the
        ' text runs along the arc.
        YonVec2 = Me.YonVec1.crossProduct(YonVec1, New Vector(0, 0, 1))
        Me.TextAngle = GetAngle(New Vector(1, 0), YonVec2)
        ' Style font size wins; TextHeight is the fallback when it is 0. Both are multiplied by
        ' DimScaleOverall.
        Dim fontheight As Double = MyDimStyle.TextStyle.FontSize
        If fontheight = 0 Then fontheight = MyDimStyle.TextHeight
        TextObj.FontSize = fontheight * MyDimStyle.DimScaleOverall
        TextObj.TextStyle = MyDimStyle.TextStyle
        TextObj._Layer = _Layer
        TextObj._Color = New AciColor(256)
        ' Text is measured at the origin with no rotation, so DimTextsize is the unrotated width
        ' and height.
        TextObj.Angle.Z = 0.0
        TextObj.Points(1) = New Vector(0, 0, 0)
        TextObj.BBoxupdate()
        Me.DimTextsize = New SizeF(TextObj.BOundingBox.Width, TextObj.BOundingBox.Height)
        TextObj.Angle.Z = Me.TextAngle
        ' DIMTAD 0 draws the text horizontal and 1 along the arc. Any other value keeps TextAngle,
        ' already set on the line above.
        Select Case MyDimStyle.DIMTAD
            Case 0
                TextObj.Angle.Z = 0.0
            Case 1
                TextObj.Angle.Z = Me.TextAngle
        End Select
        TextObj.BBoxupdate()
        ' Pushes the text out by the scaled TextOffset. yon2 here is the direction to UzantiPt2,
        ' set a few lines above, and the text is shifted against it by a quarter of its width.
        Me.TextObj.Origin = Me.midTextPoint + Me.YonVec1 * (Me.MyDimStyle.TextOffset * Me.MyDimStyle.DimScaleOverall) - yon2 * DimTextsize.Width / 4
        tmpArraAngles = Nothing
        TextObj.regen()
    End Sub
    ''' <summary>
    ''' Box is the full circle square of side 2*offset centred on the vertex.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        Dim p1 As New Vector
        Dim p2 As New Vector
        p1.X = 100000000000.0 * -1
        p1.Y = p1.X
        p2.X = 100000000000.0
        p2.Y = p2.X

        p2 = firstreferencepoint - New Vector(offset, offset)
        Dim w1 As Double = 2 * offset
        Dim h1 As Double = 2 * offset
        BOundingBox.X = p2.X
        BOundingBox.Y = p2.Y
        BOundingBox.Width = w1
        BOundingBox.Height = h1
    End Sub

    ''' <summary>
    ''' Replays the compiled list when one exists. With ID 0, or while ColorDrawing is set, it draws
    ''' directly so the caller's colour state applies.
    ''' </summary>
    Public Overrides Sub Draw()
        If Me.ID <> 0 And ColorDrawing = False Then
            Gl.glCallList(Me.ID)
        Else
            drawalt()
            Exit Sub
        End If
    End Sub
    Public Overrides Sub regen()
        ' An entity without a line type gets line type 1 and is rebound to the layer of the same
        ' name in the active layer manager.
        If Me.MyLineType Is Nothing Then
            Me.MyLineType = ActiveDoc1.GetLineType(1)
            Me._Layer = ActiveDoc1.LyrManager.AktifLayer.getLayer(Me._Layer.Name)
        End If

        DimDataUpdate()

        ' ID doubles as the display list name: the old list is deleted and rebuilt from drawalt,
        ' so Draw shows the updated geometry.
        If Me.ID <> 0 Then
            Gl.glDeleteLists(Me.ID, 1)
            Gl.glNewList(Me.ID, Gl.GL_COMPILE)
            drawalt()
            Gl.glEndList()
        End If
    End Sub
    ''' <summary>
    ''' Draws arc, extension lines, and, when large enough on screen, arrows and text. No glColor
    ''' calls are made while ColorDrawing is set, so the current colour is used.
    ''' </summary>
    Public Overrides Sub drawalt()
        Dim curarc As New Arc
        curarc.Center = Me.firstreferencepoint
        curarc._StartAngle = Me.Angular1 * Math.PI / 180
        curarc._EndAngle = Me.angular2 * Math.PI / 180
        curarc._Radius = Me.offset

        ' Same counter-clockwise rule as DimDataUpdate, so a sector crossing 0 degrees is drawn
        ' the short way.
        If curarc._StartAngle > curarc._EndAngle Then
            curarc._EndAngle += 2.0 * Math.PI
        End If

        ' Colour precedence: entity colour unless index 256, then DimLineColor unless 0 or 256,
        ' then layer colour.
        If ColorDrawing = False Then
            If Me._Color Is Nothing Then Me._Color = New AciColor(256)
            If Not Me._Color.Index = 256 Then
                Gl.glColor3f(Me._Color.gl_r, Me._Color.gl_g, Me._Color.gl_b)
            Else
                Select Case Me.MyDimStyle.DimLineColor.Index
                    Case 0, 256
                        Gl.glColor3f(Me._Layer.color.gl_r, Me._Layer.color.gl_g, Me._Layer.color.gl_b)
                    Case Else
                        Gl.glColor3f(Me.MyDimStyle.DimLineColor.gl_r, Me.MyDimStyle.DimLineColor.gl_g, Me.MyDimStyle.DimLineColor.gl_b)
                End Select
            End If
        End If
        ' Lineweight -2 or -1 in the style means the layer's thickness is used.
        If ActiveDoc1.IsLineWeightEnabled = True Then
            Select Case Me.MyDimStyle.DimLineLineweight
                Case -2, -1
                    Gl.glLineWidth(Me._Layer.Kalinlik)
                Case Else
                    Gl.glLineWidth(Me.MyDimStyle._DimLineKalinlik)
            End Select
        End If
        ' Arc is split into segmentsayisi equal steps; it is skipped when a step is 1e-5 radians
        ' or less, as for a zero sweep.
        Dim FarkAci As Double = Math.Abs(curarc._StartAngle - curarc._EndAngle)
        Dim dtt As Double = FarkAci / segmentsayisi
        Dim pt1 As New Vector
        If dtt > 0.00001 Then
            Gl.glBegin(Gl.GL_LINE_STRIP)
            ' Stops one step short and adds the exact end point after the loop, so floating step
            ' drift cannot miss or overshoot the end.
            For Rad As Double = curarc._StartAngle To curarc._EndAngle - dtt Step dtt
                pt1.X = curarc.Center.X + curarc._Radius * Math.Cos(Rad)
                pt1.Y = curarc.Center.Y + curarc._Radius * Math.Sin(Rad)
                Gl.glVertex3f(pt1.X, pt1.Y, 0)
            Next
            pt1.X = curarc.Center.X + curarc._Radius * Math.Cos(curarc._EndAngle)
            pt1.Y = curarc.Center.Y + curarc._Radius * Math.Sin(curarc._EndAngle)
            Gl.glVertex3f(pt1.X, pt1.Y, 0)
            Gl.glEnd()
        End If

        ' Both extension lines are drawn as separate segments from Bas to Son points; zero-length
        ' ones draw nothing visible.
        Gl.glBegin(Gl.GL_LINES)
        Gl.glVertex3f(Me.UzantiBasPt1.X, Me.UzantiBasPt1.Y, 0)
        Gl.glVertex3f(Me.UzantiSonPt1.X, Me.UzantiSonPt1.Y, 0)
        Gl.glVertex3f(Me.UzantiBasPt2.X, Me.UzantiBasPt2.Y, 0)
        Gl.glVertex3f(Me.UzantiSonPt2.X, Me.UzantiSonPt2.Y, 0)

        Gl.glEnd()
        ' Arrows and text are drawn only when the scaled arrow size exceeds 0.5 after multiplying
        ' by the viewport scale, so at small zoom only the arc and extension lines appear.
        If Me.MyDimStyle.ArrowSize * Me.MyDimStyle.DimScaleOverall * ActiveDoc1.LyrManager.Owner.Viewport.Scale > 0.5 Then
            Gl.glPushMatrix()
            Gl.glTranslatef(Me.DimP1.X, Me.DimP1.Y, Me.DimP1.Z)
            Gl.glRotatef(Me.Dimp1_text.X + 180, 0, 0, 1.0)
            Gl.glScalef(Me.MyDimStyle.ArrowSize * Me.MyDimStyle.DimScaleOverall, Me.MyDimStyle.ArrowSize * Me.MyDimStyle.DimScaleOverall, Me.MyDimStyle.ArrowSize * Me.MyDimStyle.DimScaleOverall)
            ' The arrow block is drawn with ColorDrawing forced on so it takes the colour set
            ' above, then the flag is restored. When ColorDrawing is already on, the arrow is not
            ' drawn.
            If ColorDrawing = False Then
                ColorDrawing = True
                Me.MyDimStyle.DimArrow1.drawalt(0)
                ColorDrawing = False
            End If
            Gl.glPopMatrix()

            Gl.glPushMatrix()
            Gl.glTranslatef(Me.DimP2.X, Me.DimP2.Y, Me.DimP2.Z)
            Gl.glRotatef(Me.Dimp2_text.X - 180, 0, 0, 1.0)
            Gl.glScalef(Me.MyDimStyle.ArrowSize * Me.MyDimStyle.DimScaleOverall, Me.MyDimStyle.ArrowSize * Me.MyDimStyle.DimScaleOverall, Me.MyDimStyle.ArrowSize * Me.MyDimStyle.DimScaleOverall)
            If ColorDrawing = False Then
                ColorDrawing = True
                Me.MyDimStyle.DimArrow2.drawalt(0)
                ColorDrawing = False
            End If
            Gl.glPopMatrix()

            ' Text colour is TextColor unless its index is 256, then layer colour; a missing
            ' TextColor is created as 256.
            If ColorDrawing = False Then
                If Me.MyDimStyle.TextColor Is Nothing Then Me.MyDimStyle.TextColor = New AciColor(256)
                If Not Me.MyDimStyle.TextColor.Index = 256 Then
                    Gl.glColor3f(Me.MyDimStyle.TextColor.gl_r, Me.MyDimStyle.TextColor.gl_g, Me.MyDimStyle.TextColor.gl_b)
                Else
                    Gl.glColor3f(Me._Layer.color.gl_r, Me._Layer.color.gl_g, Me._Layer.color.gl_b)
                End If
            End If

            Gl.glPushMatrix()
            Me.TextObj.drawalt()
            Gl.glPopMatrix()
        End If
        Gl.glDisable(Gl.GL_LINE_STIPPLE)


    End Sub
    ''' <summary>
    ''' Preview only: draws the dimension offset by dx, dy, dz inside a pushed matrix and changes no
    ''' stored point.
    ''' </summary>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Gl.glPushMatrix()
        Gl.glTranslated(dx, dy, dz)
        If ColorDrawing = False Then
            drawalt()
        Else
            drawalt()
        End If
        Gl.glPopMatrix()
    End Sub
    Public Overrides Function GetList() As String
        Return AcadStr
    End Function
    ''' <summary>
    ''' Commits a translation to the stored defining points and extension line ends; it does not
    ''' call regen.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Dim vec As New Vector(dx, dy, dz)
        Me.definitionPoint += vec
        Me.FirstLineStrtPt += vec
        Me.FirstLineEndPt += vec
        Me.SecondLineStrtPt += vec
        Me.SecondLineEndPt += vec
        Me.firstreferencepoint += vec
        Me.secondreferencepoint += vec
        Me.midTextPoint += vec

        Me.UzantiBasPt1 += vec
        Me.UzantiBasPt2 += vec
        Me.UzantiSonPt1 += vec
        Me.UzantiSonPt2 += vec
    End Sub
    ''' <summary>
    ''' Grip 3 sets the radius to the cursor distance from the vertex and puts the text point at the
    ''' cursor, so dragging it also picks the sector. Any grip then recomputes and draws an
    ''' immediate preview.
    ''' </summary>
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
        Select Case GripNo
            Case 3
                Me.offset = (rawcoord - Me.firstreferencepoint).norm2
                Me.midTextPoint = rawcoord
        End Select
        Me.DimDataUpdate()
        Me.Move(0, 0, 0)
    End Sub
    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)

    End Sub
    ''' <summary>
    ''' Scales each stored point about p1 component by component and scales the radius by the X
    ''' factor only, then rebuilds.
    ''' </summary>
    Public Overrides Sub ScaleEnd(p1 As Vector, sFactor As Vector)
        Dim normvec As Vector
        normvec = (Me.definitionPoint - p1).norm
        ' Distance times the scaled unit direction equals the offset from p1 scaled per axis.
        ' Example: offset (3,4), factor (2,2) gives 5 * (1.2,1.6) = (6,8).
        Me.definitionPoint = p1 + (Me.definitionPoint - p1).norm2 * New Vector(normvec.X * sFactor.X, normvec.Y * sFactor.Y, normvec.Z * sFactor.Z)
        normvec = (Me.FirstLineStrtPt - p1).norm
        Me.FirstLineStrtPt = p1 + (Me.FirstLineStrtPt - p1).norm2 * New Vector(normvec.X * sFactor.X, normvec.Y * sFactor.Y, normvec.Z * sFactor.Z)
        normvec = (Me.FirstLineEndPt - p1).norm
        Me.FirstLineEndPt = p1 + (Me.FirstLineEndPt - p1).norm2 * New Vector(normvec.X * sFactor.X, normvec.Y * sFactor.Y, normvec.Z * sFactor.Z)
        normvec = (Me.SecondLineStrtPt - p1).norm
        Me.SecondLineStrtPt = p1 + (Me.SecondLineStrtPt - p1).norm2 * New Vector(normvec.X * sFactor.X, normvec.Y * sFactor.Y, normvec.Z * sFactor.Z)
        normvec = (Me.SecondLineEndPt - p1).norm
        Me.SecondLineEndPt = p1 + (Me.SecondLineEndPt - p1).norm2 * New Vector(normvec.X * sFactor.X, normvec.Y * sFactor.Y, normvec.Z * sFactor.Z)
        normvec = (Me.firstreferencepoint - p1).norm
        Me.firstreferencepoint = p1 + (Me.firstreferencepoint - p1).norm2 * New Vector(normvec.X * sFactor.X, normvec.Y * sFactor.Y, normvec.Z * sFactor.Z)
        normvec = (Me.secondreferencepoint - p1).norm
        Me.secondreferencepoint = p1 + (Me.secondreferencepoint - p1).norm2 * New Vector(normvec.X * sFactor.X, normvec.Y * sFactor.Y, normvec.Z * sFactor.Z)
        normvec = (Me.midTextPoint - p1).norm
        Me.midTextPoint = p1 + (Me.midTextPoint - p1).norm2 * New Vector(normvec.X * sFactor.X, normvec.Y * sFactor.Y, normvec.Z * sFactor.Z)
        Me.offset *= sFactor.X

        BBoxupdate()
        regen()
    End Sub
    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)

    End Sub
    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        ' Every stored point is turned about p1 by RotateVectorAxis. The radius needs no change under
        ' rotation.
        Dim vec0 As Vector
        vec0 = Me.definitionPoint - p1
        Me.definitionPoint = (RotateVectorAxis(vec0, EksenPt2, Aci)) + p1

        vec0 = Me.FirstLineStrtPt - p1
        Me.FirstLineStrtPt = (RotateVectorAxis(vec0, EksenPt2, Aci)) + p1

        vec0 = Me.FirstLineEndPt - p1
        Me.FirstLineEndPt = (RotateVectorAxis(vec0, EksenPt2, Aci)) + p1

        vec0 = Me.SecondLineStrtPt - p1
        Me.SecondLineStrtPt = (RotateVectorAxis(vec0, EksenPt2, Aci)) + p1

        vec0 = Me.SecondLineEndPt - p1
        Me.SecondLineEndPt = (RotateVectorAxis(vec0, EksenPt2, Aci)) + p1

        vec0 = Me.firstreferencepoint - p1
        Me.firstreferencepoint = (RotateVectorAxis(vec0, EksenPt2, Aci)) + p1

        vec0 = Me.secondreferencepoint - p1
        Me.secondreferencepoint = (RotateVectorAxis(vec0, EksenPt2, Aci)) + p1

        vec0 = Me.midTextPoint - p1
        Me.midTextPoint = (RotateVectorAxis(vec0, EksenPt2, Aci)) + p1
        BBoxupdate()
        regen()
    End Sub

    Public Overrides Sub Clone(ByRef Obj As Entity)
        ' MemberwiseClone is shallow, so the copy shares MyDimStyle and the other reference
        ' fields with this instance; it gets a TextObj and a colour of its own.
        Obj = Me.MemberwiseClone
        Dim ds1 As New Size
        Dim ts1 As New TextObj
        CType(Obj, DimentionAngular).DimTextsize = ds1
        CType(Obj, DimentionAngular).TextObj = ts1
        CopyEntStructure(Me, Obj)
    End Sub
    Public Overrides Sub EkrandaCizim(PolyPoints() As PolylineVertex, newMousePt As Vector)

    End Sub
    Public Overrides Sub Mirror(p1 As Vector, p2 As Vector)

    End Sub
    ''' <summary>
    ''' Reflects every stored point across the line through p1 and p2. regen then re-picks the
    ''' sector from the mirrored text point.
    ''' </summary>
    Public Overrides Sub MirrorEnd(p1 As Vector, p2 As Vector)
        Me.definitionPoint = Me.GetMirror(Me.definitionPoint, p1, p2)
        Me.FirstLineStrtPt = Me.GetMirror(Me.FirstLineStrtPt, p1, p2)
        Me.FirstLineEndPt = Me.GetMirror(Me.FirstLineEndPt, p1, p2)
        Me.SecondLineStrtPt = Me.GetMirror(Me.SecondLineStrtPt, p1, p2)
        Me.SecondLineEndPt = Me.GetMirror(Me.SecondLineEndPt, p1, p2)
        Me.firstreferencepoint = Me.GetMirror(Me.firstreferencepoint, p1, p2)
        Me.secondreferencepoint = Me.GetMirror(Me.secondreferencepoint, p1, p2)
        Me.midTextPoint = Me.GetMirror(Me.midTextPoint, p1, p2)

        BBoxupdate()
        regen()
    End Sub
    ''' <summary>
    ''' Reflects Pt0 across the infinite line through line1 and line2, which must differ or the
    ''' divisor is zero.
    ''' </summary>
    Private Function GetMirror(ByVal Pt0 As Vector, ByVal line1 As Vector, ByVal Line2 As Vector) As Vector
        Dim pt As Vector = Pt0
        ' t is the projection parameter of the point on the line; pro is the foot of the
        ' perpendicular.
        Dim t As Double = ((pt.X - line1.X) * (Line2.X - line1.X) + (pt.Y - line1.Y) * (Line2.Y - line1.Y) + (pt.Z - line1.Z) * (Line2.Z - line1.Z)) / ((Line2.X - line1.X) * (Line2.X - line1.X) + (Line2.Y - line1.Y) * (Line2.Y - line1.Y) + (Line2.Z - line1.Z) * (Line2.Z - line1.Z))
        Dim pro As New Vector(line1.X + t * (Line2.X - line1.X), line1.Y + t * (Line2.Y - line1.Y), line1.Z + t * (Line2.Z - line1.Z))
        Dim l1 As Double = (pt - pro).norm2
        Dim yon As Vector = (pro - pt).norm
        ' The reflection is the foot plus the vector from the point to the foot. Example: line
        ' (0,0)-(1,0) and point (2,3) give foot (2,0) and result (2,-3).
        Return pro + yon * l1
    End Function

    Public Overrides Sub LineWeightUpdate()
        UpdateEntityLineWeight(Me, Me._Layer, CInt(Me._LineWeight))
    End Sub
    ''' <summary>
    ''' GDI+ output: world coordinates become page coordinates as value*scale - pan, with Y negated
    ''' because page Y grows downwards.
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        Dim Pt1, Pt2 As Vector
        Dim CPen As Pen = Nothing
        Dim NewColor As Color = pen1.Color
        Dim NewLWeight As Double = pen1.Width
        ' Printblack forces black. Otherwise DimLineColor is used, or the layer colour for index 0
        ' or 256, and pure white becomes black so it shows on paper.
        If ActiveDoc1.Printblack Then
            NewColor = Color.Black
        Else
            Select Case Me.MyDimStyle.DimLineColor.Index
                Case 0, 256
                    NewColor = Color.FromArgb(Me._Layer.color.R, Me._Layer.color.G, Me._Layer.color.B)
                Case Else
                    NewColor = Color.FromArgb(Me.MyDimStyle.DimLineColor.R, Me.MyDimStyle.DimLineColor.G, Me.MyDimStyle.DimLineColor.B)
            End Select
            If (NewColor.R = 255 And NewColor.G = 255 And NewColor.B = 255) Then NewColor = Color.Black
        End If
        ' Same lineweight rule as drawalt, converted to a pen width by Class1.GetPenWidthPrint.
        Select Case Me.MyDimStyle.DimLineLineweight
            Case -2, -1
                NewLWeight = Class1.GetPenWidthPrint(Me._Layer._LineWeight, pen1)
            Case Else
                NewLWeight = Class1.GetPenWidthPrint(Me.MyDimStyle._DimLineKalinlik, pen1)
        End Select
        CPen = New Pen(NewColor, NewLWeight)

        ' First and second extension lines are printed from their Bas to their Son points.
        Pt1.X = Me.UzantiBasPt1.X * scale1.X - Panpt.X
        Pt1.Y = Me.UzantiBasPt1.Y * scale1.Y - Panpt.Y
        Pt2.X = Me.UzantiSonPt1.X * scale1.X - Panpt.X
        Pt2.Y = Me.UzantiSonPt1.Y * scale1.Y - Panpt.Y
        Gr.DrawLine(CPen, CSng(Pt1.X), CSng(-Pt1.Y), CSng(Pt2.X), CSng(-Pt2.Y))

        Pt1.X = Me.UzantiBasPt2.X * scale1.X - Panpt.X
        Pt1.Y = Me.UzantiBasPt2.Y * scale1.Y - Panpt.Y
        Pt2.X = Me.UzantiSonPt2.X * scale1.X - Panpt.X
        Pt2.Y = Me.UzantiSonPt2.Y * scale1.Y - Panpt.Y
        Gr.DrawLine(CPen, CSng(Pt1.X), CSng(-Pt1.Y), CSng(Pt2.X), CSng(-Pt2.Y))

        Dim curarc As New Arc
        curarc.Center.X = Me.firstreferencepoint.X
        curarc.Center.Y = Me.firstreferencepoint.Y
        curarc._StartAngle = Me.Angular1 * Math.PI / 180
        curarc._EndAngle = Me.angular2 * Math.PI / 180
        curarc._Radius = Me.offset
        If curarc._StartAngle > curarc._EndAngle Then curarc._EndAngle += 2.0 * Math.PI

        Dim FarkAci As Double = Math.Abs(curarc._StartAngle - curarc._EndAngle)
        Dim dtt As Double = FarkAci / segmentsayisi
        Dim arcPt1, arcPt2 As New Vector
        If dtt > 0.00001 Then
            Dim s1 As Double = curarc._StartAngle
            Dim s2 As Double = curarc._EndAngle
            ' Arc is printed as chords between successive step angles, using the same step rule as
            ' drawalt.
            For Rad As Double = s1 To s2 - dtt Step dtt
                arcPt1.X = curarc.Center.X + curarc._Radius * Math.Cos(Rad)
                arcPt1.Y = curarc.Center.Y + curarc._Radius * Math.Sin(Rad)
                arcPt2.X = curarc.Center.X + curarc._Radius * Math.Cos(Rad + dtt)
                arcPt2.Y = curarc.Center.Y + curarc._Radius * Math.Sin(Rad + dtt)
                Pt1.X = arcPt1.X * scale1.X - Panpt.X
                Pt1.Y = arcPt1.Y * scale1.Y - Panpt.Y
                Pt2.X = arcPt2.X * scale1.X - Panpt.X
                Pt2.Y = arcPt2.Y * scale1.Y - Panpt.Y
                Gr.DrawLine(CPen, CSng(Pt1.X), CSng(-Pt1.Y), CSng(Pt2.X), CSng(-Pt2.Y))
            Next
            ' Closing chord from the exact end angle back to the last computed point, so the
            ' printed arc reaches its end.
            arcPt1.X = curarc.Center.X + curarc._Radius * Math.Cos(s2)
            arcPt1.Y = curarc.Center.Y + curarc._Radius * Math.Sin(s2)
            Pt1.X = arcPt1.X * scale1.X - Panpt.X
            Pt1.Y = arcPt1.Y * scale1.Y - Panpt.Y
            Pt2.X = arcPt2.X * scale1.X - Panpt.X
            Pt2.Y = arcPt2.Y * scale1.Y - Panpt.Y
            Gr.DrawLine(CPen, CSng(Pt1.X), CSng(-Pt1.Y), CSng(Pt2.X), CSng(-Pt2.Y))
        End If
        ' Arrow size in page units, using the X scale for all three axes.
        Dim size1 As Double = Me.MyDimStyle.ArrowSize * Me.MyDimStyle.DimScaleOverall * scale1.X


        Pt1.X = Me.DimP1.X * scale1.X - Panpt.X
        Pt1.Y = Me.DimP1.Y * scale1.Y - Panpt.Y
        Gr.TranslateTransform(CSng(Pt1.X), CSng(-Pt1.Y))
        ' Angles are negated because RotateTransform turns clockwise in a Y-down page. The
        ' transform is reset after each arrow.
        Gr.RotateTransform(-CSng(Me.Dimp1_text.X + 180))
        Me.MyDimStyle.DimArrow1.Print(Gr, CPen, Panpt, New Vector(size1, size1, size1))
        Gr.ResetTransform()

        Pt1.X = Me.DimP2.X * scale1.X - Panpt.X
        Pt1.Y = Me.DimP2.Y * scale1.Y - Panpt.Y
        Gr.TranslateTransform(CSng(Pt1.X), CSng(-Pt1.Y))
        Gr.RotateTransform(-CSng(Me.Dimp2_text.X - 180))
        Me.MyDimStyle.DimArrow2.Print(Gr, CPen, Panpt, New Vector(size1, size1, size1))
        Gr.ResetTransform()

        ' Text colour follows the same rule with TextColor, while the pen width stays that of the
        ' dimension line.
        If ActiveDoc1.Printblack Then
            NewColor = Color.Black
        Else
            Select Case Me.MyDimStyle.TextColor.Index
                Case 0, 256
                    NewColor = Color.FromArgb(Me._Layer.color.R, Me._Layer.color.G, Me._Layer.color.B)
                Case Else
                    NewColor = Color.FromArgb(Me.MyDimStyle.TextColor.R, Me.MyDimStyle.TextColor.G, Me.MyDimStyle.TextColor.B)
            End Select
            If (NewColor.R = 255 And NewColor.G = 255 And NewColor.B = 255) Then NewColor = Color.Black
        End If
        ' Text is regenerated and given the current selection state and style before printing with
        ' a fresh pen; both pens are disposed.
        Me.TextObj.regen()
        Me.TextObj.Selected = Me.Selected
        Me.TextObj.TextStyle = Me.MyDimStyle.TextStyle
        CPen.Dispose()
        CPen = New Pen(NewColor, NewLWeight)
        Me.TextObj.Print(Gr, CPen, Panpt, scale1)
        CPen.Dispose()

    End Sub
    ''' <summary>
    ''' Returns colour index, layer and lineweight, in that order.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As ArrayList)
        Dim Props As New ArrayList
        Props.Add(Me._Color.Index)
        Props.Add(Me.Layer)
        Props.Add(Me._LineWeight)
        Prop = Props
    End Sub
    ''' <summary>
    ''' Reads entries 0, 1 and 4, and leaves a property unchanged when its entry shows
    ''' ProGridNotAvailableValue.
    ''' </summary>
    Public Overrides Sub SetProperties(ByVal Prop As ArrayList)
        If Not Prop(0).ToString = ProGridNotAvailableValue Then Me._Color.Index = Prop(0)
        If Not Prop(1).ToString = ProGridNotAvailableValue Then Me.Layer = Prop(1)
        If Not Prop(4).ToString = ProGridNotAvailableValue Then Me._LineWeight = Prop(4)
    End Sub

    ''' <summary>
    ''' Exposed in the property grid by style name; the editor is UITypeEditor_DimStyles.
    ''' </summary>
    <Category("Styles"), DisplayName("Dimention Style"), TypeConverter(GetType(UITypeEditor_DimStyles)), DefaultValue(""), [ReadOnly](False)>
    Public Property Style As String
        Get
            Return MyDimStyle.name
        End Get
        Set(value As String)
            ' Looks up the named style and then recomputes geometry and the display list, since
            ' every size and colour rule above reads MyDimStyle.
            MyDimStyle = ActiveDoc1.DimStyleManager.GetDimStyle(value)
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property
    ''' <summary>
    ''' Setting this to a value other than AcadStr replaces the measured text; setting it back to
    ''' AcadStr restores it.
    ''' </summary>
    <Category("User Text"), DisplayName("Text Override"), DefaultValue(""), [ReadOnly](False)>
    Public Property TextOverride As String
        Get
            Return userText
        End Get
        Set(value As String)
            ' Recomputes after storing so the text object and display list show the new string.
            userText = value
            BBoxupdate()
            DimDataUpdate()
            Me.regen()
        End Set
    End Property
End Class
