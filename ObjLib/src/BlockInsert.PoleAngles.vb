' Draws the on-screen annotations for a pole insert in non-color mode: a red lock box, and, while
' selected, status labels, arcs with degree labels between consecutive direction angles, side
' markers, a dashed cross line and a magenta direction arrow. direk_aci_ciz reads the insert's
' attributes and its direkBilgi angle list, and issues OpenGL immediate-mode calls around Origin
' and BOundingBox. It relies on two helpers: okciz draws a filled triangular arrowhead, and TxtCiz
' draws a label. TxtCiz reconfigures the single shared Class1.TextObj for every label, so labels
' are drawn one after another, never held at once.
Imports Tao.OpenGl.Gl
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Math
Imports dCapSymbol = ObjLib.ama


Partial Public Class BlockInsert
    Inherits Entity

#Region "Direkler"
    ''' <summary>
    ''' Draws only in non-color mode and only for poles (TypeAlt Direk); the angle markings and labels
    ''' appear only while the pole is selected.
    ''' </summary>
    Public Sub direk_aci_ciz()
        If Class1.ColorDrawing = True Then Exit Sub
        If Not TypeAlt = EntityType.Direk Then Exit Sub
        Dim _Akiscapsymbol As String = dCapSymbol.amq.ahk
        If Attributes.ContainsKey(dCapSymbol.amq.afu) Then
            Dim _txt As String = CStr(Attributes(dCapSymbol.amq.afu).DefaultValue)
            ' When this attribute exists, its value must equal one of three symbols or nothing is
            ' drawn; when the attribute is absent, drawing continues.
            If _txt <> _Akiscapsymbol AndAlso _txt <> dCapSymbol.amq.ahL AndAlso _txt <> dCapSymbol.amq.ahl Then Exit Sub
        End If
        If Attributes IsNot Nothing Then
            Dim akisFlag As DirekOzellikFlag = DirekOzellikFlag.Default
            If Attributes.ContainsKey(dCapSymbol.amq.aEb) Then
                ' The stored integer becomes a combination of DirekOzellikFlag bits; without the
                ' attribute only Default is set, so none of the flag-driven parts below appear.
                akisFlag = CInt(Attributes(dCapSymbol.amq.aEb).DefaultValue)
            End If
            If akisFlag.HasFlag(DirekOzellikFlag.Kilitli) Then
                ' The lock marker sits one unit right of the bounding box; its square spans kx-0.5
                ' to kx+1.3 and ky-0.5 to ky+1.3, a side of 1.8.
                Dim kx As Double = BOundingBox.X + BOundingBox.Width + 1
                Dim ky As Double = BOundingBox.Y + 3
                glColor3f(1.0F, 0.0F, 0.0F)
                glBegin(GL_LINE_LOOP)
                glVertex2f(kx - 1 + 0.5, ky - 1 + 0.5)
                glVertex2f(kx + 0.8 + 0.5, ky - 1 + 0.5)
                glVertex2f(kx + 0.8 + 0.5, ky + 0.8 + 0.5)
                glVertex2f(kx - 1 + 0.5, ky + 0.8 + 0.5)
                glEnd()
                TxtCiz(dCapSymbol.amq.xU, kx, ky, 0.0, New Vector(1, 0, 0), New Vector(1, 1, 1), New Vector(0, 0, 0))
            End If
            If Me.Selected Then
                Dim H As Double = CDbl(Class1.ActiveDoc1.Cv.KQ.Kq.ja)
                If akisFlag.HasFlag(DirekOzellikFlag.Durdurucu) Then
                    TxtCiz(dCapSymbol.amq.Zp, BOundingBox.X - 1, BOundingBox.Y + 3, 0.0, New Vector(1, 0, 0), New Vector(1, 1, 1), New Vector(0, 0, 0))
                End If
                If Attributes.ContainsKey(dCapSymbol.amq.ahQ) Then
                    Dim direkKonumu As direktasimatip = CInt(Attributes(dCapSymbol.amq.ahQ).DefaultValue)
                    TxtCiz(direkKonumu.ToString, BOundingBox.X, BOundingBox.Y - 2, 0.0, New Vector(1, 0, 0), New Vector(1, 1, 1), New Vector(0, 0, 0))
                End If

                Dim dirVec As Vector = BileskeVec.norm * 30
                Dim direkBilgiListesi() As String = {}
                If Not direkBilgi Is Nothing Then
                    direkBilgiListesi = direkBilgi
                End If
                Dim buyukdirekbilgi As New List(Of String)
                Dim eb As String = dCapSymbol.amq.BH
                ' Builds an ascending copy of the angle strings by repeated minimum selection:
                ' each pass picks the smallest entry not yet taken, compared numerically. For
                ' example, {"300","30","120"} gives 30, 120, 300.
                For Each deg As String In direkBilgiListesi
                    Dim min = 100.0 * 100
                    For Each D As String In direkBilgiListesi
                        If buyukdirekbilgi.Contains(D) Then Continue For
                        If D < min Then
                            min = D
                            eb = D
                        End If
                    Next
                    buyukdirekbilgi.Add(eb)
                Next
                Dim direkBuyuklugu As Double = 16
                Dim renk As New Vector(0.4, 0.4, 0.4)

                ' Each sorted angle is paired with the next one, and the last wraps to the first,
                ' so the arcs go round the pole at radius 16.
                For i As Integer = 0 To buyukdirekbilgi.Count - 1
                    Dim yon1 As Double = buyukdirekbilgi(i)
                    Dim yon2 As Double
                    If i < buyukdirekbilgi.Count - 1 Then
                        yon2 = buyukdirekbilgi(i + 1)
                    Else
                        yon2 = buyukdirekbilgi(0)
                    End If
                    Dim E1 As Double = yon1 * PI / 180

                    Dim E2 As Double = yon2 * PI / 180
                    ' Equal angles give no arc; with a single entry, that entry pairs with itself,
                    ' so nothing is drawn.
                    If E1 = E2 Then Continue For
                    ' Unwraps the closing arc so it runs counterclockwise. For 300° to 30°, E2
                    ' becomes 390°, a 90° span; with 30, 120 and 300 the spans are 90, 180 and 90,
                    ' which add up to 360.
                    If E2 < E1 Then
                        E2 += 2 * PI
                    End If
                    glColor3f(renk.X, renk.Y, renk.Z)
                    ' Splits each arc into 30 steps; the loop stops one step short and the
                    ' explicit vertex after it places the end exactly on E2, whatever the
                    ' floating-point step gives.
                    Dim aciAdimi As Double = (E2 - E1) / 30
                    glBegin(GL_LINE_STRIP)
                    For j As Double = E1 To E2 - aciAdimi Step aciAdimi
                        glVertex2f(Origin.X + direkBuyuklugu * Cos(j), Origin.Y + direkBuyuklugu * Sin(j))
                    Next
                    glVertex2f(Origin.X + direkBuyuklugu * Cos(E2), Origin.Y + direkBuyuklugu * Sin(E2))
                    glEnd()

                    ' Fifteen of the thirty steps puts the degree label at the angular midpoint of
                    ' the arc.
                    Dim akisAciOrtasi As New Vector(Origin.X + direkBuyuklugu * Cos(E1 + 15 * aciAdimi), Origin.Y + direkBuyuklugu * Sin(E1 + 15 * aciAdimi), 0)
                    Dim sfeAci As Double = (E2 - E1) * 180 / PI
                    ' The label shows the span in degrees, rounded to one decimal, as in 90 or
                    ' 180.
                    Dim aciTxt As String = Math.Round(sfeAci, 1).ToString

                    TxtCiz(aciTxt, akisAciOrtasi.X, akisAciOrtasi.Y, 0.0, New Vector(1, 0, 0), renk, New Vector(0, 0, 0))

                    Dim A As New Vector(Origin.X + direkBuyuklugu * Cos(E1), Origin.Y + direkBuyuklugu * Sin(E1), 0)
                    ' Aiming from E1 toward a point 0.001 rad behind it puts an arrowhead at the
                    ' arc start pointing clockwise; the C to D pair below puts one at E2 pointing
                    ' counterclockwise.
                    Dim B As New Vector(Origin.X + direkBuyuklugu * Cos(E1 - 0.001), Origin.Y + direkBuyuklugu * Sin(E1 - 0.001), 0)
                    okciz(A, B, 1)

                    Dim C As New Vector(Origin.X + direkBuyuklugu * Cos(E2 - 0.001), Origin.Y + direkBuyuklugu * Sin(E2 - 0.001), 0)
                    Dim D As New Vector(Origin.X + direkBuyuklugu * Cos(E2), Origin.Y + direkBuyuklugu * Sin(E2), 0)
                    okciz(C, D, 1)
                Next

                If Attributes.ContainsKey(dCapSymbol.amq.ahq) Then
                    Dim atr As AttributeStructureShort = Attributes(dCapSymbol.amq.ahq)
                    Dim VargAkisci() As String
                    If atr.DefaultValue <> dCapSymbol.amq.BH Then
                        ' Each piece of the split value becomes one label line, starting 5 units
                        ' right of the direction arrow's tip and stepping 2 units down per line.
                        VargAkisci = atr.DefaultValue.Split(dCapSymbol.amq.Bl)

                        For i As Integer = 0 To VargAkisci.Count - 1
                            TxtCiz(VargAkisci(i), Origin.X + dirVec.X + 5, Origin.Y + dirVec.Y - 2 * i, 0.0, New Vector(1, 0, 0), New Vector(1, 1, 1), New Vector(0, 0, 0))

                        Next
                    End If
                End If

                If akisFlag.HasFlag(DirekOzellikFlag.MufluYatay) Or akisFlag.HasFlag(DirekOzellikFlag.MufluDikey) Then
                    If direkBilgiListesi.Count > 0 Then
                        ' The side marker direction comes from the first stored angle as entered,
                        ' not from the sorted list.
                        Dim ilkbilgi As Double = direkBilgiListesi(0)
                        Dim hdVec As New Vector(Cos(ilkbilgi * PI / 180), Sin(ilkbilgi * PI / 180))
                        Dim mufVec1 As Vector
                        Dim mufVec2 As Vector
                        ' If both flags are set, MufluDikey wins: the two circles sit 2.5 units
                        ' each side of Origin along the first angle. Otherwise they sit along the
                        ' perpendicular to it.
                        If akisFlag.HasFlag(DirekOzellikFlag.MufluDikey) Then
                            mufVec1 = Origin + (hdVec * 2.5)
                            mufVec2 = Origin - (hdVec * 2.5)
                        Else
                            Dim yadVec As New Vector
                            yadVec = yadVec.crossProduct(hdVec, New Vector(0, 0, 1))
                            mufVec1 = Origin + (yadVec * 2.5)
                            mufVec2 = Origin - (yadVec * 2.5)
                        End If
                        glEnable(GL_POLYGON_STIPPLE)
                        glPolygonStipple(Global.A.HatchStipple.DiagonalPattern)
                        glPolygonMode(GL_FRONT, GL_FILL)
                        glColor3f(0.5F, 0.5F, 0.5F)

                        glBegin(GL_POLYGON)
                        ' Each circle has radius 2 and is filled as a polygon, with vertices every
                        ' π/8 rad and the diagonal stipple pattern applied.
                        For Th As Double = 0 To 2 * PI Step PI / 8
                            glVertex2f(mufVec1.X + 2 * Cos(Th), mufVec1.Y + 2 * Sin(Th))
                        Next
                        glEnd()

                        glBegin(GL_POLYGON)
                        For Th As Double = 0 To 2 * PI Step PI / 8
                            glVertex2f(mufVec2.X + 2 * Cos(Th), mufVec2.Y + 2 * Sin(Th))
                        Next
                        glEnd()
                        glDisable(GL_POLYGON_STIPPLE)

                    End If

                End If
                If Attributes.ContainsKey(dCapSymbol.amq.afV) AndAlso Attributes.ContainsKey(dCapSymbol.amq.wy) Then
                    Dim VargAkisciF As Object = Attributes(dCapSymbol.amq.wy).DefaultValue
                    If VargAkisciF = dCapSymbol.amq.ahR OrElse VargAkisciF = dCapSymbol.amq.ahr Then
                        Dim a2 As Object = Attributes(dCapSymbol.amq.afV).DefaultValue

                        Dim aci As Double = Angle.Z

                        Dim X As Double = Cos(aci * PI / 180)
                        Dim Y As Double = Sin(aci * PI / 180)
                        Dim acivec As New Vector(X, Y)
                        ' The dashed line runs through Origin perpendicular to the insert's Z
                        ' rotation, 30 units each side; stipple factor 3 with pattern &HAAAA gives
                        ' evenly spaced dashes.
                        Dim norvec As Vector = norvec.crossProduct(acivec, New Vector(0, 0, 1))
                        glLineWidth(1)
                        glEnable(GL_LINE_STIPPLE)
                        glLineWidth(1)
                        glLineStipple(3, &HAAAA)
                        glBegin(GL_LINES)
                        glVertex2f(Origin.X - (norvec.X * 30), Origin.Y - (norvec.Y * 30))
                        glVertex2f(Origin.X + (norvec.X * 30), Origin.Y + (norvec.Y * 30))
                        glEnd()
                        glDisable(GL_LINE_STIPPLE)
                    End If
                End If
                glLineWidth(1)
                glColor3f(1.0F, 0F, 1.0F)
                glBegin(GL_LINES)
                glVertex2f(Origin.X, Origin.Y)
                ' The magenta line shows BileskeVec's direction at a fixed length of 30, whatever
                ' its own magnitude; it ends in a size-2 arrowhead.
                glVertex2f(Origin.X + dirVec.X, Origin.Y + dirVec.Y)
                glEnd()


                okciz(Origin, Origin + dirVec, 2)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills a triangle whose tip is at p2, pointing from P1 toward p2. Its base is rotangle back
    ''' from the tip and rotangle wide, so size 1 gives a 1 by 1 head and size 2 a 2 by 2 head. Only
    ''' the direction of P1 to p2 matters, not its length.
    ''' </summary>
    Sub okciz(ByVal P1 As Vector, ByVal p2 As Vector, ByVal rotangle As Double)
        Dim yoğsay_aci As Vector = (p2 - P1).norm
        ' Crossing the unit direction with +Z gives the in-plane perpendicular used to spread the
        ' base corners.
        Dim yadVec As Vector = yoğsay_aci.crossProduct(yoğsay_aci, New Vector(0, 0, 1))
        Dim ortaTabanNokta As Vector = p2 - (yoğsay_aci * rotangle)
        Dim okBodyA As Vector = ortaTabanNokta + (yadVec * rotangle / 2)
        Dim okBodyB As Vector = ortaTabanNokta - (yadVec * rotangle / 2)
        glPolygonMode(GL_FRONT_AND_BACK, GL_FILL)
        glBegin(GL_POLYGON)
        glVertex2f(p2.X, p2.Y)
        glVertex2f(okBodyB.X, okBodyB.Y)
        glVertex2f(okBodyA.X, okBodyA.Y)
        glEnd()

    End Sub

    ''' <summary>
    ''' b is the text, (c, d) the position, e the Z rotation in degrees, and g and h the colors
    ''' passed to the filled draw. Every call overwrites the shared text object's string, origin,
    ''' size and angle before drawing.
    ''' </summary>
    Private Sub TxtCiz(ByVal b As String, ByVal c As Double, ByVal d As Double, ByVal e As Double, ByVal f As Vector, ByVal g As Vector, ByVal h As Vector)

        With Class1.TextObj
            .textStr = b
            ' The bounding box is refreshed right after the new string is set, before the origin
            ' and size change.
            .BBoxupdate()
            .Origin = New Vector(c, d, 0)
            .FontSize = 1
            .Angle.X = 0
            .Angle.Y = 0
            .Angle.Z = e

            ' Callers here return early in color mode, so this branch always runs for them.
            If Not Class1.ColorDrawing Then
                .dolgulutext = True
                .Outline = True
                ._Filled = True
                Tao.OpenGl.Gl.glEnable(Tao.OpenGl.Gl.GL_LINE_SMOOTH)
                Tao.OpenGl.Gl.glHint(Tao.OpenGl.Gl.GL_LINE_SMOOTH_HINT, Tao.OpenGl.Gl.GL_NICEST)
                .dolgulu_Drawalt(g, h)
                ' The fill flag and line smoothing are turned back off after drawing, so the
                ' shared text object and GL state do not carry them into later drawing.
                .dolgulutext = False
                Tao.OpenGl.Gl.glDisable(Tao.OpenGl.Gl.GL_LINE_SMOOTH)
            End If

        End With


    End Sub
#End Region


End Class
