' Represents a single point stored as _x, _y, _z, drawn in OpenGL as a marker plus an optional
' text label, and printed through GDI+. The marker shape comes from the document's NoktaTipi.
' drawalt decides from scaleFactor and TypeAlt whether the marker and label appear, then
' recomputes the marker size A, which every shape routine reads; the Print helpers reuse whatever
' A the last drawalt left. Transforms come in pairs: Move, Rotate, Mirror and MoveGrip only draw a
' preview, while MoveEnd, RotateEnd, MirrorEnd and ScaleEnd write the new coordinates and refresh
' the bounding box. The X, Y and Etiket setters call regen, which derives TypeAlt from the label
' text.
Imports System.ComponentModel
Imports System.Drawing
Imports Tao.OpenGl
Imports Tipler = ObjLib.EntityType

Public Class PointEnt
    Inherits Entity

    ''' <summary>
    ''' Raw stored coordinates; the X and Y properties add the document origin offset (or use the
    ''' 4326 branch) when exposing them.
    ''' </summary>
    Public _x As Double
    Public _y As Double
    Public _z As Double
    Public OzelRenk As Integer
    Public PointStyle As Integer
    ''' <summary>
    ''' Marker size in drawing units, set in drawalt as NoktaBoyut / scaleFactor; e.g. NoktaBoyut 5
    ''' with scaleFactor 2 gives A = 2.5, so the plus arms reach 2.5 and the circle radius is 1.25.
    ''' </summary>
    Private A As Double


    ''' <summary>
    ''' "_" acts as the no-label value: drawalt skips the text when label equals it.
    ''' </summary>
    Public label As String = "_"
    ' Marker of a property that is not set or differs across a multi-selection.
    Private Const prop_notset As String = "*VARIES*"
    Public kaynak_epsg As Integer
    ''' <summary>
    ''' When equal to 4326, the X and Y properties switch to the scaled conversion through the
    ''' source coordinate system instead of the origin offset.
    ''' </summary>
    Public hedef_epsg As Integer

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Takes the line type "Solid" from the active document, so ActiveDoc1 must be set; lineweight1
    ''' feeds both kalinlik and _LineWeight. InitEntity runs last so it receives the fully populated
    ''' entity.
    ''' </summary>
    Public Sub New(ByVal Pt As Vector, ByVal Tp As Integer, ByVal ID As Integer, LayerName As Layers, colors As AciColor, lineweight1 As Integer)
        _x = Pt.x
        _y = Pt.y
        _z = Pt.z
        Type = Tipler.Point
        Me.ID = ID
        _Layer = LayerName
        _Color = colors
        kalinlik = lineweight1
        MyLineType = ActiveDoc1.Tiplerimiz.Item("Solid")
        _LineTypeScale = 1.0
        _LineWeight = lineweight1


        InitEntity(Me)
    End Sub

    ''' <summary>
    ''' A fixed 20 by 20 box centred on the point, independent of zoom or marker size; a point at
    ''' (100, 50) gets a box starting at (90, 40).
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        BOundingBox.X = _x - 10
        BOundingBox.Y = _y - 10
        BOundingBox.Width = 20
        BOundingBox.Height = 20
    End Sub

    Public Overrides Sub Draw()
        drawalt()
    End Sub

    Public Overrides Sub drawalt()
        ' Both default to True, so with no active document the marker and the label are always
        ' drawn.
        Dim Prop_Draw, Label_draw As Boolean
        Prop_Draw = True
        Label_draw = True

        ' With a document, the marker needs a positive scaleFactor, and the label needs
        ' scaleFactor above 0.1 for TypeAlt 1 to 4 or above 10 otherwise; at scaleFactor 5, a
        ' TypeAlt 2 point shows its label but a TypeAlt 0 point does not.
        If ActiveMainform1.ActiveDoc IsNot Nothing Then
            Label_draw = False
            Prop_Draw = False
            If Class1.scaleFactor > 0 Then
                Prop_Draw = True
            End If

            Select Case TypeAlt
                Case Is = 1, 2, 3, 4 'sondaj

                    If scaleFactor > 0.1 Then
                        Label_draw = True
                    End If
                Case Else
                    If scaleFactor > 10 Then
                        Label_draw = True
                    End If
            End Select
        End If

        ' The marker block runs when either flag is set, so a visible label also brings its
        ' marker.
        If Prop_Draw Or (Label_draw) Then
            A = ActiveDoc1.NoktaBoyut / scaleFactor
            ' When ColorDrawing is False, TypeAlt 3 forces green, 4 red, 1 blue and 2 magenta; any
            ' other TypeAlt keeps the current GL color.
            If ColorDrawing = False Then
                Select Case Me.Typealt

                    Case Is = 3
                        Gl.glColor3f(0.0F, 1.0F, 0.0F)
                    Case Is = 4
                        Gl.glColor3f(1.0F, 0.0F, 0.0F)
                    Case Is = 1
                        Gl.glColor3f(0.0F, 0.0F, 1.0F)
                    Case Is = 2
                        Gl.glColor3f(1.0F, 0.0F, 1.0F)
                End Select
            End If

            ' NoktaTipi 0 draws a dot, 1 nothing, 2 a plus, 3 a diagonal cross and 4 a short
            ' upward tick; 5 to 9 add a circle to those five, 10 to 14 add a square, and 15 to 19
            ' add both. Values outside 0 to 19 draw no marker.
            Select Case ActiveDoc1.NoktaTipi
                Case Is = 0
                    NoktaCiz()
                Case Is = 1

                Case Is = 2
                    NoktaArtiCiz()
                Case Is = 3
                    NoktaCarpiCiz()
                Case Is = 4
                    NoktaCizgiCiz()
                Case Is = 5
                    NoktaDaireCiz()
                    NoktaCiz()


                Case Is = 6
                    NoktaDaireCiz()
                Case Is = 7
                    NoktaDaireCiz()
                    NoktaArtiCiz()


                Case Is = 8
                    NoktaDaireCiz()
                    NoktaCarpiCiz()
                Case Is = 9
                    NoktaDaireCiz()
                    NoktaCizgiCiz()


                Case Is = 10
                    NoktaKareCiz()
                    NoktaCiz()
                Case Is = 11
                    NoktaKareCiz()
                Case Is = 12
                    NoktaKareCiz()
                    NoktaArtiCiz()


                Case Is = 13
                    NoktaKareCiz()
                    NoktaCarpiCiz()
                Case Is = 14
                    NoktaKareCiz()
                    NoktaCizgiCiz()


                Case Is = 15
                    NoktaDaireCiz()
                    NoktaKareCiz()
                    NoktaCiz()
                Case Is = 16
                    NoktaDaireCiz()
                    NoktaKareCiz()
                Case Is = 17
                    NoktaDaireCiz()
                    NoktaKareCiz()
                    NoktaArtiCiz()


                Case Is = 18
                    NoktaDaireCiz()
                    NoktaKareCiz()
                    NoktaCarpiCiz()
                Case Is = 19
                    NoktaDaireCiz()
                    NoktaKareCiz()
                    NoktaCizgiCiz()

            End Select
        End If

        If Label_draw Then
            ' Reuses the shared Class1.TextObj, overwriting its text, size, angles and origin on
            ' every call, so nothing set there by earlier callers survives. Font size starts at
            ' 0.3 and becomes 1.0 for TypeAlt 1 to 4; the origin is offset by (0.3, 0.1) when
            ' TypeAlt is nonzero, else by (0.1, 0.05).
            If label <> "_" Then
                Dim trext As TextObj

                trext = Class1.TextObj
                Dim yaziYuksekligi As Object = ActiveDoc1.Doc.YaziStili.Aktif.Yukseklik
                trext.textStr = label
                trext.FontSize = 0.3
                trext.Angle.X = 0
                trext.Angle.Y = 0
                trext.Angle.Z = 0

                If TypeAlt <> 0 Then
                    trext.Origin = New Vector(_x + 0.3, _y + 0.1, 0)
                Else
                    trext.Origin = New Vector(_x + 0.1, _y + 0.05, 0)

                End If


                Select Case TypeAlt
                    Case Is = 1, 2, 3, 4

                        trext.FontSize = 1.0
                End Select


                ' The push and pop keep any matrix change made while drawing the text from
                ' affecting later entities.
                Gl.glPushMatrix()
                trext.drawalt()
                Gl.glPopMatrix()

            End If

        End If


    End Sub

    ''' <summary>
    ''' Draws a 2-pixel GL point with z forced to 0, then restores the point size to 1 so later
    ''' point drawing is unaffected.
    ''' </summary>
    Sub NoktaCiz()
        'nokta

        Gl.glPointSize(2)
        Gl.glBegin(Gl.GL_POINTS)


        Gl.glVertex3f(_x, _y, 0)

        Gl.glEnd()
        Gl.glPointSize(1)
    End Sub

    ''' <summary>
    ''' Horizontal and vertical segments, each running from -A to +A around the point.
    ''' </summary>
    Sub NoktaArtiCiz()
        Gl.glBegin(Gl.GL_LINES)
        Gl.glVertex3f(_x - A, _y, 0)
        Gl.glVertex3f(_x + A, _y, 0)

        Gl.glVertex3f(_x, _y - A, 0)
        Gl.glVertex3f(_x, _y + A, 0)
        Gl.glEnd()

    End Sub

    Sub NoktaCarpiCiz()
        Gl.glBegin(Gl.GL_LINES)
        Dim X1 As Double
        Dim Y1 As Double
        ' The 45 degree cosine and sine put each diagonal arm at length A; with A = 2, X1 = Y1 ≈
        ' 1.414.
        X1 = A * Math.Cos(Math.PI / 180 * 45)
        Y1 = A * Math.Sin(Math.PI / 180 * 45)

        Gl.glVertex3f(_x - X1, _y - Y1, 0)
        Gl.glVertex3f(_x + X1, _y + Y1, 0)

        Gl.glVertex3f(_x + X1, _y - Y1, 0)
        Gl.glVertex3f(_x - X1, _y + Y1, 0)

        Gl.glEnd()

    End Sub

    ''' <summary>
    ''' A single segment from the point straight up by A / 2.
    ''' </summary>
    Sub NoktaCizgiCiz()
        Gl.glBegin(Gl.GL_LINES)

        Gl.glVertex3f(_x, _y, 0)
        Gl.glVertex3f(_x, _y + A / 2, 0)

        Gl.glEnd()

    End Sub

    ''' <summary>
    ''' Closed square of side A centred on the point; with A = 4 the corners sit at ±2 in x and y.
    ''' </summary>
    Sub NoktaKareCiz()
        Gl.glBegin(Gl.GL_LINE_LOOP)

        Dim X1 As Double
        X1 = A / 2

        Gl.glVertex3f(_x - X1, _y - X1, 0)
        Gl.glVertex3f(_x + X1, _y - X1, 0)

        Gl.glVertex3f(_x + X1, _y + X1, 0)

        Gl.glVertex3f(_x - X1, _y + X1, 0)
        Gl.glEnd()
    End Sub

    ''' <summary>
    ''' Approximates a circle of radius A / 2 with a 16-step line strip. Repeated floating-point
    ''' steps may stop just short of 2π, so the extra vertex at 2π after the loop closes the strip.
    ''' </summary>
    Sub NoktaDaireCiz()
        Dim R1 As Double
        Dim PI2 As Double
        Dim teta1 As Double
        Dim X1 As Double
        Dim Y1 As Double

        R1 = A / 2
        PI2 = (2 * Math.PI)
        teta1 = PI2 / 16
        Gl.glBegin(Gl.GL_LINE_STRIP)

        For teta2 As Double = 0 To PI2 Step teta1
            X1 = R1 * Math.Cos(teta2)
            Y1 = R1 * Math.Sin(teta2)
            Gl.glVertex3f(_x + X1, _y + Y1, 0)
        Next


        X1 = R1 * Math.Cos(PI2)
        Y1 = R1 * Math.Sin(PI2)
        Gl.glVertex3f(_x + X1, _y + Y1, 0)

        Gl.glEnd()
    End Sub

    'Overrides da ortak ozellikler

    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        ' Preview only: redraws the point where it is, without using the offsets; MoveEnd applies
        ' them.
        Me.Draw()


    End Sub

    Public Overloads Overrides Function GetList() As String
        ' Returns the no-label sentinel "_" as this entity's list text.
        Return "_"
    End Function

    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)

        _x += dx
        _y += dy
        ' Builds the new z from the Z property, which is rounded to 4 decimals; _z 1.23456 with dz
        ' 1 becomes 2.2346.
        _z = Z + dz

        ' Each *End method refreshes the box here because the stored coordinates just changed.
        BBoxupdate()

    End Sub

    ''' <summary>
    ''' Draws a 4-pixel marker at the raw cursor position without changing the stored coordinates.
    ''' </summary>
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
        Gl.glPointSize(4)
        Gl.glBegin(Gl.GL_POINTS)
        Gl.glVertex3d(rawcoord.X, rawcoord.Y, 0.0)

        Gl.glEnd()
    End Sub

    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)

    End Sub

    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        ' Translates so p1 is the origin, rotates by Aci about the axis EksenPt2 through
        ' RotateVectorAxis, translates back and draws the preview point; nothing is stored.
        Dim pnext As New Vector(_x - p1.X, _y - p1.Y, Me.Z - p1.Z)

        pnext = RotateVectorAxis(pnext, EksenPt2, Aci)
        pnext = pnext + p1

        Gl.glPointSize(1)
        Gl.glBegin(Gl.GL_POINTS)
        Gl.glVertex3f(pnext.X, pnext.Y, 0)

        Gl.glEnd()
    End Sub

    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        ' Same rotation as the preview, but the result replaces the stored coordinates.
        Dim pnext As New Vector(_x - p1.X, _y - p1.Y, Me.Z - p1.Z)

        pnext = RotateVectorAxis(pnext, EksenPt2, Aci)
        pnext = pnext + p1

        _x = pnext.X
        _y = pnext.Y
        _z = pnext.Z

        BBoxupdate()
    End Sub

    Public Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim p0 As New Vector(_x, _y, 0)
        ' u is the projection parameter of the point onto the line p1–p2, dot(p0 - p1, p2 - p1) /
        ' |p2 - p1|², so p1 and p2 must differ or the denominator is zero. With p1 (0,0,0), p2
        ' (4,0,0) and the point (2,3): u = 8 / 16 = 0.5 and inter = (2,0,0), the foot of the
        ' perpendicular.
        Dim u As Double = ((p0.X - p1.X) * (p2.X - p1.X) + (p0.Y - p1.Y) * (p2.Y - p1.Y) + (p0.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))

        Dim inter As New Vector(p1.X + u * (p2.X - p1.X), p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
        Dim d1 As Double
        Dim un As Vector

        d1 = (p0 - inter).norm2
        un = (inter - p0).norm
        Dim pnext As Vector
        ' The preview point is placed from the foot inter, offset by d1 along un, the direction
        ' from the point toward the line; it is drawn but not stored.
        pnext = inter + un * d1

        Gl.glPointSize(1)
        Gl.glBegin(Gl.GL_POINTS)
        Gl.glVertex3f(pnext.X, pnext.Y, 0)

        Gl.glEnd()

    End Sub

    Public Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
        ' p0 starts with z 0, not _z, so the stored z afterwards comes from this computation, not
        ' from the old height.
        Dim p0 As New Vector(_x, _y, 0)
        Dim u As Double = ((p0.X - p1.X) * (p2.X - p1.X) + (p0.Y - p1.Y) * (p2.Y - p1.Y) + (p0.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))

        Dim inter As New Vector(p1.X + u * (p2.X - p1.X), p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
        Dim d1 As Double
        Dim un As Vector

        d1 = (p0 - inter).norm2
        un = (inter - p0).norm
        Dim pnext As Vector
        pnext = inter + un * d1

        _x = pnext.X
        _y = pnext.Y
        _z = pnext.Z
        BBoxupdate()

    End Sub

    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)
        Dim p0 As New Vector(_x, _y, 0)
        Dim un As Vector = (p0 - p1).norm

        Dim pnext As Vector
        ' Scales the point's offset from p1 axis by axis: the direction un is multiplied
        ' component-wise by sFactor, then multiplied by norm2 of the offset and added back to p1.
        pnext = p1 + (p0 - p1).norm2 * (New Vector(un.X * sFactor.X, un.Y * sFactor.Y, un.Z * sFactor.Z))

        _x = pnext.X
        _y = pnext.Y
        _z = pnext.Z

        BBoxupdate()
    End Sub

    ''' <summary>
    ''' A missing line type is replaced by entry 1 of Tiplerimiz, and the layer is reset to "0" at
    ''' the same time.
    ''' </summary>
    Public Overrides Sub regen()
        If MyLineType Is Nothing Then
            MyLineType = ActiveDoc1.Tiplerimiz(1)

            _Layer = ActiveDoc1.Doc.Layers.Item("0")
        End If

        If ColorDrawing = False Then


            ' Checks the label for "SK", "SM", "SO" and "SN" in that order, case-sensitive, and
            ' the first match wins, so "SK-SM" gives SK. With no match, KOORDİNAT is kept and
            ' anything else becomes NORMAL. The whole step is skipped when ColorDrawing is True.
            If label.Contains("SK") Then
                TypeAlt = SondajTipi.SK

            ElseIf label.Contains("SM") Then
                TypeAlt = SondajTipi.SM
            ElseIf label.Contains("SO") Then
                TypeAlt = SondajTipi.SO
            ElseIf label.Contains("SN") Then
                TypeAlt = SondajTipi.SN
            ElseIf TypeAlt = SondajTipi.KOORDİNAT Then

            Else
                TypeAlt = SondajTipi.NORMAL
            End If
        End If

    End Sub

    Public Overrides Sub Clone(ByRef Obj As Entity)

        ' MemberwiseClone makes a shallow copy, so reference-type fields are shared with the
        ' original rather than duplicated.
        Obj = Me.MemberwiseClone

    End Sub

    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)

    End Sub

    Public Overrides Sub LineWeightUpdate()

        ' Line weight resolution is delegated to the shared helper, with the layer passed in
        ' alongside the entity's own weight.
        UpdateEntityLineWeight(Me, _Layer, _LineWeight)


    End Sub

    Public Overrides Sub Print(ByVal Gr As System.Drawing.Graphics, ByVal pen1 As System.Drawing.Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        ' Uses the same NoktaTipi dispatch as drawalt. The helpers scale by the field A, so the
        ' printed size follows the last screen draw.
        Select Case ActiveDoc1.NoktaTipi
            Case Is = 0
                PrintNoktaCiz(Gr, pen1, Panpt, scale1)
            Case Is = 1

            Case Is = 2
                PrintNoktaArtiCiz(Gr, pen1, Panpt, scale1)
            Case Is = 3
                PrintNoktaCarpiCiz(Gr, pen1, Panpt, scale1)
            Case Is = 4
                PrintNoktaCizgiCiz(Gr, pen1, Panpt, scale1)
            Case Is = 5
                PrintNoktaDaireCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaCiz(Gr, pen1, Panpt, scale1)


            Case Is = 6
                PrintNoktaDaireCiz(Gr, pen1, Panpt, scale1)
            Case Is = 7
                PrintNoktaDaireCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaArtiCiz(Gr, pen1, Panpt, scale1)


            Case Is = 8
                PrintNoktaDaireCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaCarpiCiz(Gr, pen1, Panpt, scale1)

            Case Is = 9
                PrintNoktaDaireCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaCizgiCiz(Gr, pen1, Panpt, scale1)


            Case Is = 10
                PrintNoktaKareCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaCiz(Gr, pen1, Panpt, scale1)
            Case Is = 11
                PrintNoktaKareCiz(Gr, pen1, Panpt, scale1)
            Case Is = 12
                PrintNoktaKareCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaArtiCiz(Gr, pen1, Panpt, scale1)


            Case Is = 13
                PrintNoktaKareCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaCarpiCiz(Gr, pen1, Panpt, scale1)
            Case Is = 14
                PrintNoktaKareCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaCizgiCiz(Gr, pen1, Panpt, scale1)


            Case Is = 15
                PrintNoktaDaireCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaKareCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaCiz(Gr, pen1, Panpt, scale1)

            Case Is = 16
                PrintNoktaDaireCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaKareCiz(Gr, pen1, Panpt, scale1)

            Case Is = 17
                PrintNoktaDaireCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaKareCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaArtiCiz(Gr, pen1, Panpt, scale1)


            Case Is = 18
                PrintNoktaDaireCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaKareCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaCarpiCiz(Gr, pen1, Panpt, scale1)
            Case Is = 19
                PrintNoktaDaireCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaKareCiz(Gr, pen1, Panpt, scale1)
                PrintNoktaCizgiCiz(Gr, pen1, Panpt, scale1)

        End Select
    End Sub


    Sub PrintNoktaCiz(ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)


        ' This local A shadows the field: the printed dot is a filled square whose side equals the
        ' pen width.
        Dim A As Single
        A = pen1.Width
        Dim x1, y1 As Single
        ' Maps world to page as value * scale - Panpt, and y is negated at the call because GDI+ y
        ' grows downward. With _x 10, scale 2, Panpt.X 5 and width 2: x1 = 20 - 5 - 2 = 13.
        x1 = _x * scale1.X - Panpt.X - scale1.X * A / 2
        y1 = _y * scale1.Y - Panpt.Y + scale1.Y * A / 2
        Gr.FillRectangle(New SolidBrush(pen1.Color), x1, -y1, A, A)
    End Sub

    Sub PrintNoktaArtiCiz(ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        Dim x1, y1, x2, y2 As Single
        ' Me.A names the marker-size field explicitly, giving arms of A scaled per axis.
        x1 = _x * scale1.X - Panpt.X - Me.A * scale1.X
        y1 = _y * scale1.Y - Panpt.Y
        x2 = _x * scale1.X - Panpt.X + Me.A * scale1.X
        y2 = _y * scale1.Y - Panpt.Y

        Gr.DrawLine(pen1, x1, -y1, x2, -y2)
        x1 = _x * scale1.X - Panpt.X
        y1 = _y * scale1.Y - Panpt.Y - Me.A * scale1.Y
        x2 = _x * scale1.X - Panpt.X
        y2 = _y * scale1.Y - Panpt.Y + Me.A * scale1.Y


        Gr.DrawLine(pen1, x1, -y1, x2, -y2)
    End Sub


    Sub PrintNoktaCizgiCiz(ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        Dim x1, y1, x2, y2 As Single
        x1 = _x * scale1.X - Panpt.X
        y1 = _y * scale1.Y - Panpt.Y
        x2 = _x * scale1.X - Panpt.X
        ' The tick height uses scale1.X for its vertical extent.
        y2 = _y * scale1.Y - Panpt.Y + (Me.A / 2) * scale1.X

        Gr.DrawLine(pen1, x1, -y1, x2, -y2)
    End Sub

    Sub PrintNoktaDaireCiz(ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        Dim R1, x1, y1 As Single
        ' Radius A / 2 in page units. DrawArc from 0 through 360 degrees traces the full circle
        ' inside the square whose top-left corner is (x1, -y1).
        R1 = Me.A * scale1.X / 2
        x1 = _x * scale1.X - Panpt.X - R1
        y1 = _y * scale1.Y - Panpt.Y + R1
        Gr.DrawArc(pen1, x1, -y1, R1 * 2, R1 * 2, 0, 360)
    End Sub

    Sub PrintNoktaCarpiCiz(ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
    End Sub

    Sub PrintNoktaKareCiz(ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
    End Sub

    Public Overrides Sub GetProperties(ByRef Prop As ArrayList)
        ' Five slots in fixed order: color index, layer, two prop_notset placeholders, and line
        ' weight; SetProperties reads by the same positions.
        Dim PropertyList As New ArrayList
        PropertyList.Add(_color.Index)
        PropertyList.Add(Layer)
        PropertyList.Add(prop_notset)
        PropertyList.Add(prop_notset)
        PropertyList.Add(_LineWeight)
        Prop = PropertyList
    End Sub

    Public Overrides Sub SetProperties(ByVal Prop As System.Collections.ArrayList)
        ' Applies only slots 0, 1 and 4, and skips any slot still holding prop_notset; Prop must
        ' hold at least five items.
        If Prop.Item(0).ToString <> prop_notset Then
            _color.Index = CType(Prop(0), Short)
        End If

        If Prop.Item(1).ToString <> prop_notset Then
            Layer = CType(Prop(1), String)
        End If


        If Prop.Item(4).ToString <> prop_notset Then
            _LineWeight = CType(Prop(4), Integer)
        End If


    End Sub


    ''' <summary>
    ''' With no source coordinate system, or hedef_epsg other than 4326, returns _x + Orijin.Kısmi_x
    ''' rounded to 4 places: _x 12.345678 with Kısmi_x 1000 gives 1012.3457. In the 4326 case it
    ''' returns (_x / FalseEasting + Kaydirma.Kısmi_x) / 100000000 rounded to 8 places. The members
    ''' are bound late through Object variables.
    ''' </summary>
    <CategoryAttribute("Geometry")> _
     <System.ComponentModel.DefaultValueAttribute("0.0")> _
     <System.ComponentModel.ReadOnly(False)> _
       Public Property X() As Double
        Get
            Dim b As Object
            Dim katman As Object
            katman = ActiveDoc1.Doc.Ayarlar.Orijin

            If ActiveMainform1.krdnt_sstm_src IsNot Nothing Then
                b = ActiveMainform1.krdnt_sstm_src.Kaydirma
                Dim olcek, a1 As Object

                olcek = ActiveMainform1.krdnt_sstm_src.FalseEasting
                a1 = ActiveMainform1.krdnt_sstm_src.CentralMeridian

                If hedef_epsg = 4326 Then
                    Dim x1, y1 As Object
                    x1 = (((_x / olcek) + b.Kısmi_x) / 100000000)


                    y1 = (((_y / a1) + b.Kısmi_y) / 100000000)


                    Return Math.Round(x1, 8)
                Else
                    Return Math.Round((_x + katman.Kısmi_x), 4)
                End If
            Else
                Return Math.Round((_x + katman.Kısmi_x), 4)
            End If
        End Get


        Set(ByVal value As Double)
            Dim b As Object

            Dim katman As Object
            katman = ActiveDoc1.Doc.Ayarlar.Orijin
            If ActiveMainform1.krdnt_sstm_src IsNot Nothing Then
                b = ActiveMainform1.krdnt_sstm_src.Kaydirma

                Dim olcek, a1 As Object

                olcek = ActiveMainform1.krdnt_sstm_src.FalseEasting
                a1 = ActiveMainform1.krdnt_sstm_src.CentralMeridian
                If hedef_epsg = 4326 Then
                    Dim x1, y1 As Object
                    ' Inverts the getter's 4326 branch: value times 100000000, minus
                    ' Kaydirma.Kısmi_x, times FalseEasting. The box is then refreshed and regen
                    ' runs before the early exit.
                    x1 = ((value * 100000000) - b.Kısmi_x)


                    x1 = x1 * olcek
                    _x = x1
                    BBoxupdate()
                    Me.regen()
                    Exit Property
                End If
            End If
            ' Inverts the origin offset, so setting X to 1012.3457 with Kısmi_x 1000 stores _x =
            ' 12.3457.
            _x = value - katman.Kısmi_x
            BBoxupdate()
            Me.regen()
        End Set
    End Property


    ''' <summary>
    ''' Mirrors X, using Kısmi_y for the offset and CentralMeridian as the divisor in the 4326
    ''' branch.
    ''' </summary>
    <CategoryAttribute("Geometry")> _
  <System.ComponentModel.DefaultValueAttribute("0.0")> _
  <System.ComponentModel.ReadOnly(False)> _
    Public Property Y() As Double
        Get
            Dim b As Object


            Dim katman As Object
            katman = ActiveDoc1.Doc.Ayarlar.Orijin
            If ActiveMainform1.krdnt_sstm_src IsNot Nothing Then
                b = ActiveMainform1.krdnt_sstm_src.Kaydirma

                Dim olcek, a1 As Object

                olcek = ActiveMainform1.krdnt_sstm_src.FalseEasting
                a1 = ActiveMainform1.krdnt_sstm_src.CentralMeridian

                If hedef_epsg = 4326 Then
                    Dim x1, y1 As Object
                    x1 = (((_x / olcek) + b.Kısmi_x) / 100000000)

                    y1 = (((_y / a1) + b.Kısmi_y) / 100000000)

                    Return Math.Round(y1, 8)
                Else
                    Return Math.Round((_y + katman.Kısmi_y), 4)
                End If
            Else
                Return Math.Round((_y + katman.Kısmi_y), 4)
            End If
        End Get

        Set(ByVal value As Double)
            Dim b, olcek As Object
            Dim katman As Object
            katman = ActiveDoc1.Doc.Ayarlar.Orijin
            If ActiveMainform1.krdnt_sstm_src IsNot Nothing Then
                b = ActiveMainform1.krdnt_sstm_src.Kaydirma
                Dim a1 As Object
                olcek = ActiveMainform1.krdnt_sstm_src.FalseEasting


                a1 = ActiveMainform1.krdnt_sstm_src.CentralMeridian

                If hedef_epsg = 4326 Then
                    Dim x1, y1 As Object
                    ' Inverts the Y getter's 4326 branch: value times 100000000, minus
                    ' Kaydirma.Kısmi_y, times CentralMeridian.
                    y1 = ((value * 100000000) - b.Kısmi_y)

                    y1 = y1 * a1
                    _y = y1
                    BBoxupdate()
                    Me.regen()
                    Exit Property
                End If
            End If
            ' Inverts the origin offset using Kısmi_y.
            _y = value - katman.Kısmi_y
            BBoxupdate()
            Me.regen()
        End Set
    End Property

    <CategoryAttribute("Geometry")> _
    <System.ComponentModel.DefaultValueAttribute("0.0")> _
    <System.ComponentModel.ReadOnly(False)> _
    Public Property Z() As Double
        Get
            ' Z has no origin or coordinate-system conversion, only rounding to 4 places, and its
            ' setter does not call regen.
            Return Math.Round(_z, 4)

        End Get
        Set(ByVal value As Double)
            _z = value
            BBoxupdate()
        End Set
    End Property


    <CategoryAttribute("Adı")> _
         <System.ComponentModel.DefaultValueAttribute("")> _
         <System.ComponentModel.ReadOnly(False)> _
    Public Property Etiket() As String
        Get
            ' Exposes label directly. Setting it calls regen, so a label such as "SM3" immediately
            ' changes TypeAlt and with it the marker color and label thresholds.
            Return label
        End Get
        Set(ByVal value As String)
            label = value
            Me.regen()
        End Set

    End Property

End Class
