' Draws a text entity with OpenGL one glyph at a time. Each character is looked up in the text
' style's glyph collection (TextStyle.SetCadFont.Fontlar) and placed at a running x offset that
' grows by BBoxGen.X × FontSize per glyph. regen compiles drawalt into the display list ID that
' Draw replays. BBoxupdate2 measures the text into the local Points rectangle, and BBoxupdate
' rotates and offsets that rectangle into BOundingBox. For editing, the GetBeamPosition functions
' turn points or indices into the caret pair BeamPos/BeamPos2, which drawalt reads while EditMode
' is set. Move, Rotate and Mirror draw a temporary preview and then restore state; their *End
' variants commit the change and refresh. Print and Print2 render to a System.Drawing Graphics
' instead.
Imports System.Drawing
Imports Tao.OpenGl
Imports ObjLib.EntityData
Public Class TextObj : Inherits Entity
    Public Origin As Vector
    ''' <summary>
    ''' When True, drawalt switches to two-sided fill with culling off around the glyphs, and glyphs
    ''' that are not SingleLine are filled instead of outlined. Print draws those glyphs only while
    ''' this is True.
    ''' </summary>
    Public _Filled As Boolean = True
    Public _Fillcolor As AciColor
    Public dolgulutext As Boolean

    Public _Border As Boolean
    Public Outline As Boolean
    ''' <summary>
    ''' Supplies the glyph collection, width factor, oblique angle and the upside-down, backward,
    ''' underline and strikeout flags. When it is Nothing, regen, drawalt and dolgulu_Drawalt fall
    ''' back to ActiveDoc1.TextStyles.Item(hmlanguage.Ge), while BBoxupdate2 returns without
    ''' measuring.
    ''' </summary>
    Public TextStyle As TextStylesInfo
    ''' <summary>
    ''' Multiplies every glyph's BBoxGen size into a drawing advance. It also sets the height of the
    ''' edit highlight and the base for the underline, strikeout and space offsets.
    ''' </summary>
    Public FontSize As Single
    ''' <summary>
    ''' Holds the text after the constructor's marker rewriting; the Text property writes it
    ''' directly.
    ''' </summary>
    Public textStr As String
    ''' <summary>
    ''' Rotation in degrees that drawalt applies about X, then Y, then Z. Angle.Z is also exposed as
    ''' Rotation and is read in degrees by GetRealBoundingBox and GetBeamPosition.
    ''' </summary>
    Public Angle As Vector
    ''' <summary>
    ''' X scales the width in drawalt and in BBoxupdate2's measured width. A negative X makes
    ''' drawalt and Print shift the origin right by BOundingBox.Width, so the mirrored glyphs still
    ''' cover the same span.
    ''' </summary>
    Public Scale As New Vector(1, 1, 1)

    Public OzelRenk As Integer

    ''' <summary>
    ''' When this differs from hmlanguage.BH and names an entry in ActiveDoc1.Attributes, that
    ''' attribute's WidtFactor multiplies the width factor in drawalt and Print.
    ''' </summary>
    Public AttributeName As String = hmlanguage.BH

    ''' <summary>
    ''' Corners of the unrotated text rectangle, relative to Origin, written by BBoxupdate2 in the
    ''' order (0,0), (w,0), (w,h), (0,h). A zero-length Points(1) means the rectangle has not been
    ''' measured yet; ScaleEnd resets it to force a new measurement.
    ''' </summary>
    Public Points(0 To 3) As Vector
    ''' <summary>
    ''' BeamPos and BeamPos2 are caret ends counted as the number of characters before the caret.
    ''' drawalt highlights characters whose 1-based index lies in (min, max] and puts the caret
    ''' before character BeamPos2 + 1.
    ''' </summary>
    Public BeamPos As Integer
    Public BeamPos2 As Integer

    ''' <summary>
    ''' Key prefix that regen picks from the style's FontStyle. drawalt, dolgulu_Drawalt and Print
    ''' use it when building glyph keys. BBoxupdate2 and the beam functions build keys without it.
    ''' </summary>
    Private FontsSetString As String = hmlanguage.BH

    ''' <summary>
    ''' drawalt draws the selection highlight and caret only while EditMode is True. The caret also
    ''' needs TimerFlashDurum to be nonzero.
    ''' </summary>
    Public EditMode As Boolean
    Public TimerFlashDurum As Integer
    ''' <summary>
    ''' RGB components, each passed to glColor3f, for the caret lines.
    ''' </summary>
    Public BeamColor As Vector

    Public Uniqid As Double

    Public EtiketTipi As EtiketType

    Private CachedWidth As Double

    ''' <summary>
    ''' Text alignments by their DXF numbers: vertical (the MText attachment point) and horizontal
    ''' (group 72).
    ''' </summary>
    Public Enum ALTY
        MT_MIDDLE_LEFT = 4
    End Enum
    Public Enum ALTX
        LEFT = 0
    End Enum

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the arguments, sets Type to 7 and a line type scale of 1, and gives the fill colour
    ''' AciColor(256). It then rewrites marker sequences in the text before registering the entity.
    ''' </summary>
    Public Sub New(ByVal Pt As ObjLib.Vector, ByVal Tp As Integer, ByVal ID As Integer, ByVal LayerName As ObjLib.Layers, ByVal colors As ObjLib.AciColor, ByVal CizgiTip As ObjLib.CizgiTipi, ByVal lineweight1 As ObjLib.LineWeight, ByVal TextStyle1 As TextStylesInfo, ByVal fontSize1 As Single, ByVal StringText As String, ByVal angle1 As Vector, ByVal MText1 As Boolean)
        Origin = Pt
        Type = 7
        Me.ID = ID
        _Layer = LayerName
        FontSize = fontSize1
        TextStyle = TextStyle1
        textStr = StringText
        Me.Angle = angle1
        _Color = colors
        _Fillcolor = New AciColor(256)
        MyLineType = CizgiTip
        _LineTypeScale = 1
        _LineWeight = lineweight1
        Outline = False

        '''' örtmeli simge cins notaları burada oluşturuluyor
        Dim d As String = textStr

        ' Each pass finds hmlanguage.aLn and reads the single character two positions after its
        ' start, which selects the Replace pair to apply across the whole string. The loop ends
        ' only when the marker is no longer found or that character matches no case.
        Do
            Dim p As Integer = InStr(d, hmlanguage.aLn)
            If p = 0 Then Exit Do
            Dim s As String = Mid(d, p + 2, 1)
            Select Case s
                Case hmlanguage.zD
                    d = Replace(d, hmlanguage.aLO, hmlanguage.aaU)
                Case hmlanguage.zK
                    d = Replace(d, hmlanguage.aLo, hmlanguage.aaq)
                Case hmlanguage.zC
                    d = Replace(d, hmlanguage.aLP, hmlanguage.aaM)
                Case hmlanguage.Zp
                    d = Replace(d, hmlanguage.aLp, hmlanguage.aaU)
                Case hmlanguage.Zw
                    d = Replace(d, hmlanguage.aLQ, hmlanguage.aaq)
                Case hmlanguage.Zo
                    d = Replace(d, hmlanguage.aLq, hmlanguage.aaM)
                Case Else
                    Exit Do
            End Select
        Loop
        textStr = d

        ' Registration runs last, so the entity is registered with its final, rewritten textStr.
        RegisterEntity(Me)

    End Sub

    ''' <summary>
    ''' A nonzero ID replays the list compiled by regen, so any state change is visible only after
    ''' regen runs. With ID 0, drawalt draws immediately every time.
    ''' </summary>
    Public Overrides Sub Draw()


        If ID <> 0 Then
            Gl.glCallList(ID)
        Else
            drawalt()
        End If

    End Sub

    ''' <summary>
    ''' Produces the axis-aligned box of the rotated text rectangle in drawing coordinates. For
    ''' example, with Rotation 0, Origin (5,5) and measured Points of 10 × 2.5, the corners are
    ''' (5,5) to (15,7.5), giving X=5, Y=5, Width=10, Height=2.5.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        Dim pt1min, pt1max As ObjLib.Vector
        pt1min.X = 100000000000.0
        pt1min.Y = 100000000000.0
        pt1max.X = -100000000000.0
        pt1max.Y = -100000000000.0

        ' Makes sure four slots exist before Points(1) is read, in case Points was replaced by an
        ' empty array.
        If Points.Count = 0 Then ReDim Points(0 To 3)

        ' Measurement runs only while Points(1) still has zero length; otherwise the rectangle
        ' already stored in Points is reused.
        If Points(1).Lenght = 0 Then
            BBoxupdate2()
        End If


        Dim rpoint(0 To 3) As Vector
        ' Returns the four corners already rotated by Rotation and moved to Origin; the loop keeps
        ' their extremes.
        GetRealBoundingBox(rpoint(0), rpoint(1), rpoint(2), rpoint(3))

        Dim i As Integer
        For i = 0 To 3
            If rpoint(i).X < pt1min.X Then pt1min.X = rpoint(i).X
            If rpoint(i).Y < pt1min.Y Then pt1min.Y = rpoint(i).Y
            If rpoint(i).X > pt1max.X Then pt1max.X = rpoint(i).X
            If rpoint(i).Y > pt1max.Y Then pt1max.Y = rpoint(i).Y
        Next i

        Dim halfwidth, halfheight As Double
        halfwidth = Math.Abs(pt1min.X - pt1max.X)
        halfheight = Math.Abs(pt1min.Y - pt1max.Y)

        ' Sizes under 0.001, as for a vertical or empty extent, become 0.01, so the box never has
        ' zero width or height.
        If halfwidth < 0.001 Then halfwidth = 0.01
        If halfheight < 0.001 Then halfheight = 0.01

        BOundingBox.X = pt1min.X
        BOundingBox.Y = pt1min.Y
        BOundingBox.Width = halfwidth
        BOundingBox.Height = halfheight

    End Sub

    ''' <summary>
    ''' Measures the text with the unprefixed glyph keys and writes a w × h rectangle into Points. w
    ''' is the summed advance times Scale.X; h is the largest BBoxGen.Y × FontSize seen. For
    ''' example, "AB" with FontSize 2.5, where each glyph has BBoxGen (0.6,1.0), gives advances 1.5
    ''' and 3.0 and a 3.0 × 2.5 rectangle when Scale.X is 1.
    ''' </summary>
    Public Sub BBoxupdate2()
        If TextStyle Is Nothing = True Then Exit Sub

        Dim pt1min, pt1max As ObjLib.Vector
        pt1min.X = 100000000000.0
        pt1min.Y = 100000000000.0
        pt1max.X = -100000000000.0
        pt1max.Y = -100000000000.0

        Dim TextAr() As String = {textStr}

        Dim toplam As Double = 0
        Dim polyheight As Double = 0

        Dim widthfactor As Double = FontSize

        Dim karakter As String
        Dim i As Integer
        For i = 1 To Len(textStr)
            karakter = Mid(textStr, i, 1)

            ' Here hmlanguage.EX advances a full FontSize, whereas drawalt, dolgulu_Drawalt, Print
            ' and the beam functions advance it by 0.4 × FontSize.
            If karakter = hmlanguage.EX Then
                toplam = toplam + 1 * FontSize
            End If

            Dim horizadvance As Double = 0
            If karakter <> hmlanguage.EX And karakter <> hmlanguage.xk 'boşluk karakteri yoksa
                ' Characters with an Asc code of 33 or less, and hmlanguage.EX and hmlanguage.xk,
                ' add no glyph advance.
                If Asc(karakter) > 33 Then
                    Dim KontrolSTR As Integer = AscW(karakter)

                    Dim OLDASCC As Integer = Asc(karakter)
                    ' Whether or not the two codes match, the key ends up using the AscW (UTF-16)
                    ' number, so non-ASCII characters are looked up by code point rather than by
                    ' code-page value.
                    If OLDASCC <> KontrolSTR Then
                        OLDASCC = KontrolSTR
                    End If
                    'String ayracı ascw=kısa asc uzun bu yüzden yanyana komutlar denince okuma yapmıyor diğerinde okuyor
                    If TextStyle.SetCadFont.Fontlar.Contains(hmlanguage.aBa & CStr(OLDASCC)) Then
                        Dim fontNesnesi As Fonts = TextStyle.SetCadFont.Fontlar.Item(hmlanguage.aBa & CStr(OLDASCC))
                        If fontNesnesi Is Nothing = False Then
                            ' The glyph comes from the style's shared collection and is a
                            ' reference type, so the x and y written here stay on it until the
                            ' next caller positions the same glyph.
                            fontNesnesi.x = toplam
                            fontNesnesi.y = 0
                            polyheight = fontNesnesi.BBoxGen.Y * FontSize
                            horizadvance = fontNesnesi.BBoxGen.X * FontSize

                            toplam = toplam + horizadvance
                        End If
                    End If
                End If
            End If

            ''''''''' bbox başlar
            If pt1max.X < toplam Then pt1max.X = toplam
            If pt1max.Y < polyheight Then pt1max.Y = polyheight
            If pt1min.X > (Origin.X + toplam) Then pt1min.X = Origin.X + toplam
            If pt1min.Y > (Origin.Y + polyheight) Then pt1min.Y = Origin.Y + polyheight

        Next

        Dim widthesas, heightesas As Double

        widthesas = pt1max.X * Scale.X
        heightesas = pt1max.Y

        ' For empty text, pt1max.X stays at -1e11. With a positive Scale.X the width falls below
        ' 0.001 and becomes 4; the height likewise becomes 4.
        If widthesas < 0.001 Then
            widthesas = 4
        End If

        If heightesas < 0.001 Then
            heightesas = 4
        End If

        ' If Scale.X is negative and nothing was measured, -1e11 × -1 gives 1e11, which is caught
        ' here and replaced by a 10 × 2.5 rectangle.
        If Math.Abs(widthesas) > 10000000000.0 Then
            pt1min = Origin
            widthesas = 10
            heightesas = 2.5
        End If

        Points(0) = New ObjLib.Vector(0, 0, 0)
        Points(1) = New ObjLib.Vector(widthesas, 0, 0)
        Points(2) = New ObjLib.Vector(widthesas, heightesas, 0)
        Points(3) = New ObjLib.Vector(0, heightesas, 0)


    End Sub

    ''' <summary>
    ''' Rotates the four local corners about the Z axis by Rotation (degrees converted to radians),
    ''' then adds Origin's X and Y. The Z values are left as the rotation produced them.
    ''' </summary>
    Public Sub GetRealBoundingBox(ByRef Pt1 As ObjLib.Vector, ByRef Pt2 As ObjLib.Vector, ByRef Pt3 As ObjLib.Vector, ByRef Pt4 As ObjLib.Vector)
        Dim Pt1Plan1 As Vector = Points(0)
        Dim Pt1Plan2 As Vector = Points(1)
        Dim Pt1Plan3 As Vector = Points(2)
        Dim Pt1Plan4 As Vector = Points(3)

        ' This local Origin hides the field of the same name, which is why the offsets below must
        ' say Me.Origin.
        Dim Origin As Vector = New Vector(0, 0, 0)
        Dim EksenNorm As Vector = New Vector(0, 0, 1)
        Dim Aci As Double = (Rotation * Math.PI) / 180

        Pt1 = RotateVectorAxis(Pt1Plan1, EksenNorm, Aci)
        Pt2 = RotateVectorAxis(Pt1Plan2, EksenNorm, Aci)
        Pt3 = RotateVectorAxis(Pt1Plan3, EksenNorm, Aci)
        Pt4 = RotateVectorAxis(Pt1Plan4, EksenNorm, Aci)


        Pt1.X = Pt1.X + Me.Origin.X : Pt1.Y = Pt1.Y + Me.Origin.Y
        Pt2.X = Pt2.X + Me.Origin.X : Pt2.Y = Pt2.Y + Me.Origin.Y
        Pt3.X = Pt3.X + Me.Origin.X : Pt3.Y = Pt3.Y + Me.Origin.Y
        Pt4.X = Pt4.X + Me.Origin.X : Pt4.Y = Pt4.Y + Me.Origin.Y
    End Sub

    ''' <summary>
    ''' Creates the dictionary on first use. Dictionary.Add throws ArgumentException when an
    ''' attribute with the same Name is already present.
    ''' </summary>
    Public Sub AddAttribute(ByVal Object1 As AttributeStructureShort)
        If Attributes Is Nothing Then
            Attributes = New Dictionary(Of String, AttributeStructureShort)
        End If

        Attributes.Add(Object1.Name, Object1)
    End Sub

    ''' <summary>
    ''' Fills in a missing line type and layer through late-bound property reads on ActiveDoc1,
    ''' picks the glyph key prefix, and recompiles the display list when ID is nonzero.
    ''' </summary>
    Public Overrides Sub regen()
        If MyLineType Is Nothing Then
            MyLineType = ActiveDoc1.LineTypes(1)
            _Layer = CallByName(CallByName(CallByName(ActiveDoc1, hmlanguage.Cv, CallType.Get), hmlanguage.CW, CallType.Get), hmlanguage.Bi, CallType.Get, hmlanguage.BW)
        End If

        ' Selected is cleared before compiling, so the extra outline that drawalt draws for
        ' selected glyphs is not recorded into the list.
        Selected = False

        FontsSetString = hmlanguage.BH

        If TextStyle Is Nothing = True Then
            TextStyle = ActiveDoc1.TextStyles.Item(hmlanguage.Ge)
        End If

        ' System.Drawing.FontStyle has Bold = 1 and Italic = 2, so the combined case matches 3.
        ' Any other value, including Regular, keeps the hmlanguage.BH prefix.
        Select Case TextStyle.FontStyle
            Case FontStyle.Bold
                FontsSetString = hmlanguage.cg
            Case FontStyle.Italic
                FontsSetString = hmlanguage.ZS
            Case FontStyle.Bold + FontStyle.Italic
                FontsSetString = hmlanguage.Zo
        End Select

        ' The old list is deleted and recompiled under the same ID, so Draw shows the current
        ' state from then on.
        If ID <> 0 Then
            Gl.glDeleteLists(ID, 1)
            Gl.glNewList(ID, Gl.GL_COMPILE)

            drawalt()

            Gl.glEndList()
        End If

    End Sub

    ''' <summary>
    ''' Draws the text in the local frame: translate to Origin, rotate by Angle, then scale by Scale
    ''' and the width factor. Because OpenGL applies the last-specified transform first, glyph
    ''' vertices are scaled, then rotated about Z, Y and X, then translated.
    ''' </summary>
    Public Overrides Sub drawalt()
        If _Filled Then
            Gl.glPolygonMode(Gl.GL_FRONT_AND_BACK, Gl.GL_FILL)
            Gl.glDisable(Gl.GL_CULL_FACE)
            Gl.glCullFace(Gl.GL_BACK)
        End If

        Gl.glPushMatrix()


        If TextStyle Is Nothing Then
            If ActiveDoc1.TextStyles Is Nothing = True Then
                Exit Sub
            Else
                TextStyle = ActiveDoc1.TextStyles.Item(hmlanguage.Ge)
            End If
        End If

        ' A negative Scale.X mirrors the glyphs around x = 0, so the origin moves right by the box
        ' width. For example, with Origin.X 5, Width 10 and Scale.X -1, the translation goes to 15
        ' and a glyph at local x 3 lands at 12.
        If Scale.X < 0 Then
            Gl.glTranslatef(Origin.X + BOundingBox.Width, Origin.Y, Origin.Z)
        Else
            Gl.glTranslatef(Origin.X, Origin.Y, Origin.Z)
        End If

        Gl.glRotated(Angle.X, 1, 0, 0)
        Gl.glRotated(Angle.Y, 0, 1, 0)
        Gl.glRotated(Angle.Z, 0, 0, 1)


        Dim widthfactor As Double

        ' A style width factor of zero counts as 1. The attribute factor then multiplies it, and
        ' isBackward negates it. For example, a style factor 0.8, attribute factor 1.5 and
        ' backward flag give an X scale of Scale.X × -1.2.
        widthfactor = TextStyle.widthFactor
        If widthfactor = 0 Then
            widthfactor = 1
        End If

        ''''''''''''''''''''''' attr value start karakter solla'''''''''''''''''''''''''''''''''''''
        If AttributeName <> hmlanguage.BH Then
            If ActiveDoc1.Attributes.Contains(AttributeName) Then
                Dim att As AttributeStructure = ActiveDoc1.Attributes.Item(AttributeName)
                If att.WidtFactor = 0 Then att.WidtFactor = 1
                widthfactor *= att.WidtFactor
            End If
        End If

        ''''''''''''''''''''''' attr value end karakter solla'''''''''''''''''''''''''''''''''''''

        Dim hj As Double = 1
        ' isUpsideDown flips the Y scale through hj.
        If TextStyle.isUpsideDown Then hj = -1
        If TextStyle.isBackward Then widthfactor = widthfactor * -1
        Gl.glScalef(Scale.X * widthfactor, Scale.Y * hj, Scale.Z)


        Dim toplam As Double = 0

        ' For MText containing hmlanguage.Bl, only the text before the first "|" is drawn. If it
        ' also contains hmlanguage.aLR, the array becomes a single hmlanguage.BH element instead.
        Dim AciArray() As String = {textStr}

        If textStr <> hmlanguage.BH Then
            Dim karakter As String

            If TypeAlt = ObjectName.MText Then
                If AciArray(0).Contains(hmlanguage.Bl) Then
                    If Not AciArray(0).Contains(hmlanguage.aLR) Then
                        AciArray = AciArray(0).Split(CChar("|"))
                    Else
                        AciArray = {hmlanguage.BH}
                    End If
                End If
            End If

            Dim i As Integer

            For i = 1 To Len(AciArray(0))
                karakter = Mid(AciArray(0), i, 1)

                If karakter = hmlanguage.EX Then
                    toplam = toplam + (0.4 * FontSize)
                End If

                Dim horizadvance As Double = 0
                If karakter <> hmlanguage.EX And karakter <> hmlanguage.xk Then 'boşluk karakteri yoksa
                    ' Keys here carry FontsSetString, so bold, italic or bold-italic glyph sets
                    ' are used. A character with no entry in the collection draws nothing and adds
                    ' no advance.
                    If Asc(karakter) > 33 Then
                        Dim KontrolSTR As Integer = AscW(karakter)

                        Dim OLDASCC As Integer = Asc(karakter)
                        If OLDASCC <> KontrolSTR Then
                            OLDASCC = KontrolSTR
                        End If
                        'String ayracı ascw=kısa asc uzun bu yüzden yanyana komutlar denince okuma yapmıyor diğerinde okuyor
                        If TextStyle.SetCadFont.Fontlar.Contains(FontsSetString & hmlanguage.aBa & CStr(OLDASCC)) Then
                            Dim fontNesnesi As Fonts = TextStyle.SetCadFont.Fontlar.Item(FontsSetString & hmlanguage.aBa & CStr(OLDASCC))
                            If fontNesnesi Is Nothing = False Then
                                fontNesnesi.x = toplam
                                fontNesnesi.y = 0
                                fontNesnesi.ObliqAngle = TextStyle.obliqueAngle
                                fontNesnesi.z = 0
                                ' SingleLine glyphs are always drawn with Draw. Other glyphs are
                                ' filled or outlined according to _Filled, and selected text gets
                                ' an outline on top.
                                If fontNesnesi.SingleLine Then
                                    fontNesnesi.Draw(0, FontSize, FontSize)
                                Else
                                    If _Filled = True Then

                                        fontNesnesi.Draw(0, FontSize, FontSize)
                                    Else
                                        fontNesnesi.DrawOutline(0, FontSize, FontSize)
                                    End If

                                    If Selected Then fontNesnesi.DrawOutline(0, FontSize, FontSize)

                                End If

                                toplam = toplam + (fontNesnesi.BBoxGen.X * FontSize)
                            End If
                        End If
                    End If
                End If

            Next

            ''''''''''''''''''edit yazı bakışı
            If EditMode Then
                Dim p1 As Integer
                Dim p2 As Integer
                If EditMode Then
                    p1 = BeamPos
                    p2 = BeamPos2
                    ' Swapping puts the smaller end in p1, so a selection dragged backwards
                    ' highlights the same characters. For example, BeamPos 4 and BeamPos2 1
                    ' highlight characters 2 to 4.
                    If p1 > p2 Then
                        p1 = BeamPos2
                        p2 = BeamPos
                    End If
                End If

                toplam = 0
                ' caretSize is 5 divided by a value read through the document's CallByName chain. The
                ' caret overhang and tick half-length are both caretSize.
                Dim caretSize As Double = 5 / CallByName(CallByName(CallByName(CallByName(ActiveDoc1, hmlanguage.Cv, CallType.Get), hmlanguage.KQ, CallType.Get), hmlanguage.Kq, CallType.Get), hmlanguage.ja, CallType.Get)

                Dim previousObje As Fonts = Nothing
                For i = 1 To Len(AciArray(0))
                    karakter = Mid(AciArray(0), i, 1)

                    ' These have no initializer, so VB keeps their values from the previous
                    ' iteration when the current character sets none of them.
                    Dim x1, y1, x2 As Double


                    If karakter = hmlanguage.EX Then
                        x1 = toplam
                        x2 = 0.4 * FontSize

                        toplam = toplam + (0.4 * FontSize)
                    End If

                    ' Unlike the drawing pass, this lookup applies neither the Asc > 33 test nor
                    ' the hmlanguage.xk exclusion.
                    If karakter <> hmlanguage.EX Then 'boşluk karakteri yoksa
                        Dim KontrolSTR As Integer = AscW(karakter)


                        Dim OLDASCC As Integer = Asc(karakter)
                        If OLDASCC <> KontrolSTR Then
                            OLDASCC = KontrolSTR
                        End If
                        'String ayracı ascw=kısa asc uzun bu yüzden yanyana komutlar denince okuma yapmıyor diğerinde okuyor
                        If TextStyle.SetCadFont.Fontlar.Contains(FontsSetString & hmlanguage.aBa & CStr(OLDASCC)) Then
                            previousObje = TextStyle.SetCadFont.Fontlar.Item(FontsSetString & hmlanguage.aBa & CStr(OLDASCC))
                            If previousObje Is Nothing = False Then
                                x1 = toplam
                                y1 = 0
                                x2 = previousObje.BBoxGen.X * FontSize

                                toplam = toplam + (previousObje.BBoxGen.X * FontSize)
                            End If
                        End If
                    End If

                    ' Each selected character gets a translucent blue quad from its start x1 over
                    ' its advance x2, reaching FontSize above the baseline.
                    If p1 <> p2 Then
                        If i > p1 And i <= p2 Then
                            Gl.glColor4f(0.2, 0.2, 0.9, 0.6)

                            Gl.glBegin(Gl.GL_POLYGON)

                            Gl.glVertex3f(x1, y1, 0)
                            Gl.glVertex3f(x1 + x2, y1, 0)
                            Gl.glVertex3f(x1 + x2, y1 + FontSize, 0)
                            Gl.glVertex3f(x1, y1 + FontSize, 0)
                            Gl.glEnd()
                        End If
                    End If

                    ' (i = BeamPos2 + 1) is evaluated first. True converts to -1, so the bitwise
                    ' And yields TimerFlashDurum itself, and the caret is drawn only when
                    ' TimerFlashDurum is nonzero.
                    If i = BeamPos2 + 1 And TimerFlashDurum Then

                        Gl.glColor3f(BeamColor.X, BeamColor.Y, BeamColor.Z)

                        ' The caret line is 2 × caretSize left of the character start. It runs from caretSize
                        ' below the baseline to caretSize above FontSize, with ticks 2 × caretSize wide at
                        ' both ends.
                        Dim rnk = x1 - (caretSize * 2)

                        Dim caretBottom = y1 - caretSize

                        Dim caretTop = y1 + FontSize + caretSize

                        Gl.glBegin(Gl.GL_LINES)

                        Gl.glVertex3f(rnk, caretBottom, 0)
                        Gl.glVertex3f(rnk, caretTop, 0)

                        Gl.glVertex3f(rnk - caretSize, caretBottom, 0)
                        Gl.glVertex3f(rnk + caretSize, caretBottom, 0)

                        Gl.glVertex3f(rnk - caretSize, caretTop, 0)
                        Gl.glVertex3f(rnk + caretSize, caretTop, 0)

                        Gl.glEnd()
                    End If

                Next

            End If


            ' Non-single-stroke fonts get a band 0.1 × FontSize thick, running from 0.2 × FontSize
            ' left of the start to the end of the advance. For example, with FontSize 2, advance
            ' 10 and CellDescent 0.2, the band spans x -0.4 to 10 and y -0.6 to -0.4.
            If TextStyle.isUnderline Then
                If TextStyle.SetCadFont.isSingleStroke = False Then 'Tezkar olmaması durumu için

                    Dim ekhesap As Double = 0.1 * FontSize
                    Dim ekWidth As Double = 0.2 * FontSize
                    Dim shiftunderline As New ObjLib.Vector(-ekWidth, -TextStyle.SetCadFont.CellDescent * FontSize - ekhesap)

                    Dim pUnderline1 As ObjLib.Vector = shiftunderline
                    Dim pUnderline2 As ObjLib.Vector = pUnderline1 + New ObjLib.Vector(toplam + ekWidth, 0)
                    Dim pUnderline3 As ObjLib.Vector = pUnderline2 + New ObjLib.Vector(0, ekhesap)
                    Dim pUnderline4 As ObjLib.Vector = pUnderline3 + New ObjLib.Vector(-toplam - ekWidth, 0)


                    Gl.glBegin(Gl.GL_POLYGON)
                    Gl.glVertex2f(pUnderline1.X, pUnderline1.Y)
                    Gl.glVertex2f(pUnderline2.X, pUnderline2.Y)
                    Gl.glVertex2f(pUnderline3.X, pUnderline3.Y)
                    Gl.glVertex2f(pUnderline4.X, pUnderline4.Y)
                    Gl.glEnd()
                Else


                    ' Single-stroke fonts get one line at -CellDescent × FontSize, extended 0.2 ×
                    ' FontSize past both ends.
                    Dim ekWidth As Double = 0.2 * FontSize
                    Dim shiftunderline As New ObjLib.Vector(0, -TextStyle.SetCadFont.CellDescent * FontSize)

                    Gl.glBegin(Gl.GL_LINES)
                    Gl.glVertex2f(shiftunderline.X - ekWidth, shiftunderline.Y)
                    Gl.glVertex2f(shiftunderline.X + toplam + ekWidth, shiftunderline.Y)
                    Gl.glEnd()
                End If
            End If

            ' The filled strikeout band's bottom sits at half of (EmHeight − CellDescent) ×
            ' FontSize, minus 0.1 × FontSize. For example, EmHeight 1, CellDescent 0.2 and
            ' FontSize 2 put the band between y 0.6 and 0.8.
            If TextStyle.isStrikeout Then
                If TextStyle.SetCadFont.isSingleStroke = False Then

                    Dim ekhesap As Double = 0.1 * FontSize
                    Dim ekWidth As Double = 0.2 * FontSize

                    Dim shiftunderline As New ObjLib.Vector(-ekWidth, (TextStyle.SetCadFont.EmHeight - TextStyle.SetCadFont.CellDescent) * FontSize * 0.5 - ekhesap)

                    Dim pUnderline1 As ObjLib.Vector = shiftunderline
                    Dim pUnderline2 As ObjLib.Vector = pUnderline1 + New ObjLib.Vector(toplam + ekWidth, 0)
                    Dim pUnderline3 As ObjLib.Vector = pUnderline2 + New ObjLib.Vector(0, ekhesap)
                    Dim pUnderline4 As ObjLib.Vector = pUnderline3 + New ObjLib.Vector(-toplam - ekWidth, 0)

                    Gl.glBegin(Gl.GL_POLYGON)
                    Gl.glVertex2f(pUnderline1.X, pUnderline1.Y)
                    Gl.glVertex2f(pUnderline2.X, pUnderline2.Y)
                    Gl.glVertex2f(pUnderline3.X, pUnderline3.Y)
                    Gl.glVertex2f(pUnderline4.X, pUnderline4.Y)
                    Gl.glEnd()
                Else


                    Dim ekWidth As Double = 0.2 * FontSize

                    ' The single-stroke strikeout sits at half of (EmHeight − 2 × CellDescent) ×
                    ' FontSize; the same example values place it at y 0.6.
                    Dim shiftunderline As New ObjLib.Vector(0, (TextStyle.SetCadFont.EmHeight - (2 * TextStyle.SetCadFont.CellDescent)) * FontSize * 0.5)
                    Gl.glBegin(Gl.GL_LINES)
                    Gl.glVertex2f(shiftunderline.X - ekWidth, shiftunderline.Y)
                    Gl.glVertex2f(shiftunderline.X + toplam + ekWidth, shiftunderline.Y)
                    Gl.glEnd()

                End If
            End If

        End If

        Gl.glPopMatrix()
        ' Returns to front-face fill with back-face culling enabled after the two-sided fill set
        ' up at the start.
        If _Filled Then

            Gl.glPolygonMode(Gl.GL_FRONT, Gl.GL_FILL)

            Gl.glEnable(Gl.GL_CULL_FACE)
            Gl.glCullFace(Gl.GL_BACK)
        End If

    End Sub

    ''' <summary>
    ''' Draws each glyph twice. First comes a border in kenarRengi at line width 3, shifted by
    ''' -0.025 × FontSize. Then comes the glyph in dolguRengi at 0.95 × FontSize, both filled and
    ''' outlined, over the border.
    ''' </summary>
    Public Sub dolgulu_Drawalt(ByVal dolguRengi As ObjLib.Vector, ByVal kenarRengi As ObjLib.Vector)
        Gl.glPushMatrix()


        If TextStyle Is Nothing = True Then
            TextStyle = ActiveDoc1.TextStyles.Item(hmlanguage.Ge)
        End If

        If Scale.X < 0 Then
            Gl.glTranslatef(Origin.X + BOundingBox.Width, Origin.Y, Origin.Z)
        Else
            Gl.glTranslatef(Origin.X, Origin.Y, Origin.Z)
        End If

        Gl.glRotated(Angle.X, 1, 0, 0)
        Gl.glRotated(Angle.Y, 0, 1, 0)
        Gl.glRotated(Angle.Z, 0, 0, 1)

        Dim widthfactor As Double

        widthfactor = TextStyle.widthFactor
        If widthfactor = 0 Then
            widthfactor = 1
        End If

        Dim hj As Double = 1
        If TextStyle.isUpsideDown Then hj = -1
        If TextStyle.isBackward Then widthfactor = widthfactor * -1


        If _Filled Then
            Gl.glPolygonMode(Gl.GL_FRONT, Gl.GL_FILL)
        End If
        Dim toplam As Double = 0
        For i = 1 To Len(textStr)
            Dim karakter As String = Mid(textStr, i, 1)

            If karakter = hmlanguage.EX Then
                toplam += (0.4 * FontSize)

            End If


            If karakter <> hmlanguage.EX And karakter <> hmlanguage.xk Then 'boşluk karakteri yoksa
                If Asc(karakter) > 33 Then
                    Dim KontrolSTR As Integer = AscW(karakter)

                    Dim OLDASCC As Integer = Asc(karakter)
                    If OLDASCC <> KontrolSTR Then
                        OLDASCC = KontrolSTR
                    End If
                    'String ayracı ascw=kısa asc uzun bu yüzden yanyana komutlar denince okuma yapmıyor diğerinde okuyor
                    If TextStyle.SetCadFont.Fontlar.Contains(Me.FontsSetString & hmlanguage.aBa & CStr(OLDASCC)) Then
                        Dim fontNesnesi As Fonts = TextStyle.SetCadFont.Fontlar.Item(Me.FontsSetString & hmlanguage.aBa & CStr(OLDASCC))
                        If fontNesnesi Is Nothing = False Then
                            fontNesnesi.x = toplam
                            fontNesnesi.y = 0
                            fontNesnesi.ObliqAngle = TextStyle.obliqueAngle
                            fontNesnesi.z = 0

                            ' The thick border is drawn first so the smaller fill drawn next
                            ' covers its inner part, leaving a coloured rim.
                            Gl.glColor3f(kenarRengi.X, kenarRengi.Y, kenarRengi.Z)
                            Gl.glLineWidth(3)
                            fontNesnesi.DrawOutline(-FontSize * 0.025, 0, FontSize)
                            Gl.glLineWidth(1)

                            Gl.glColor3f(dolguRengi.X, dolguRengi.Y, dolguRengi.Z)
                            fontNesnesi.Draw(0, 0, FontSize * 0.95)
                            fontNesnesi.DrawOutline(0, 0, FontSize * 0.95)



                        End If

                        toplam = toplam + (fontNesnesi.BBoxGen.X * FontSize)
                    End If
                End If
            End If

        Next

        Gl.glPopMatrix()

    End Sub
    ''' <summary>
    ''' Turns a drawing point into a caret index. The point is moved into the text's frame by
    ''' subtracting Origin and rotating by -Rotation. The text is then walked until the point falls
    ''' left of a character's midpoint. Both caret ends are set, which collapses any selection.
    ''' </summary>
    Public Function GetBeamPosition(ByVal p1 As Vector) As Integer
        Dim h As Double = FontSize

        Dim p4 As ObjLib.Vector = RotateVectorAxis((p1 - Origin), New Vector(0, 0, 1), -((Rotation * Math.PI) / 180))

        Dim toplam As Double = 0
        Dim horizadvance As Double = 0
        For i = 1 To textStr.Length
            Dim karakter As String = Mid(textStr, i, 1)

            If karakter = hmlanguage.EX Then
                toplam += (0.4 * h)
            End If

            horizadvance = 0
            If karakter <> hmlanguage.EX And karakter <> hmlanguage.xk Then 'boşluk karakteri yoksa
                If Asc(karakter) > 33 Then
                    Dim KontrolSTR As Integer = AscW(karakter)

                    Dim OLDASCC As Integer = Asc(karakter)
                    If OLDASCC <> KontrolSTR Then
                        OLDASCC = KontrolSTR
                    End If
                    'String ayracı ascw=kısa asc uzun bu yüzden yanyana komutlar denince okuma yapmıyor diğerinde okuyor
                    Dim fontNesnesi As Fonts = TextStyle.SetCadFont.Fontlar.Item(hmlanguage.aBa & CStr(OLDASCC))
                    If fontNesnesi Is Nothing = False Then
                        fontNesnesi.x = toplam
                        fontNesnesi.y = 0
                        horizadvance = fontNesnesi.BBoxGen.X * FontSize
                        toplam = toplam + horizadvance
                    End If
                End If
            End If

            ' The comparison uses the midpoint of the character just passed. For example, with two
            ' glyphs 1.5 wide, local x 0.5 gives 0, x 1.0 gives 1 and x 4 gives 2, the text
            ' length.
            If p4.X < toplam - (horizadvance / 2) Then
                If karakter = hmlanguage.EX Then
                    horizadvance = (0.4 * h)
                End If

                BeamPos = i - 1
                BeamPos2 = i - 1

                Return BeamPos
            End If

        Next

        BeamPos = textStr.Length
        BeamPos2 = textStr.Length

        Return BeamPos

    End Function
    ''' <summary>
    ''' Sets BeamPos from p1 and BeamPos2 from p2. The second GetBeamPosition call overwrites both
    ''' ends, so the p1 result is saved first and restored into BeamPos afterwards.
    ''' </summary>
    Public Function GetBeamPositionSelected(ByVal p1 As Vector, ByVal p2 As Vector) As Vector
        GetBeamPosition(p1)
        Dim FirstBeamPos As Integer = BeamPos

        GetBeamPosition(p2)
        Dim SecondBeamPos As Integer = BeamPos2

        BeamPos = FirstBeamPos

        If BeamPos < 0 Then
            BeamPos = 0
        End If

    End Function
    ''' <summary>
    ''' Puts caret end no into BeamPos (beamm 1), BeamPos2 (beamm 2) or both (beamm 3) and returns
    ''' BeamPos. The glyph walk positions glyphs but does not change which branch runs. Indices 1 to
    ''' the length are handled inside the loop, 0 and values past the length after it, and a
    ''' negative no returns 0 without setting anything.
    ''' </summary>
    Public Function GetBeamPositionFromInt(ByVal no As Integer, ByVal beamm As Integer) As Integer
        Dim h As Double = FontSize
        Dim toplam As Double = 0
        Dim horizadvance As Double = 0

        Dim glyph As Fonts = Nothing

        For i = 1 To textStr.Length
            Dim karakter As String = Mid(textStr, i, 1)

            If karakter = hmlanguage.EX Then
                toplam += (0.4 * h)
            End If

            horizadvance = 0
            If karakter <> hmlanguage.EX And karakter <> hmlanguage.xk Then 'boşluk karakteri yoksa
                If Asc(karakter) > 33 Then
                    Dim KontrolSTR As Integer = AscW(karakter)

                    Dim OLDASCC As Integer = Asc(karakter)
                    If OLDASCC <> KontrolSTR Then
                        OLDASCC = KontrolSTR
                    End If

                    'String ayracı ascw=kısa asc uzun bu yüzden yanyana komutlar denince okuma yapmıyor diğerinde okuyor
                    If TextStyle.SetCadFont.Fontlar.Contains(hmlanguage.aBa & CStr(OLDASCC)) Then
                        glyph = TextStyle.SetCadFont.Fontlar.Item(hmlanguage.aBa & CStr(OLDASCC))
                    Else
                        ' A character missing from the collection is positioned using the glyph
                        ' stored under code 39 instead.
                        glyph = TextStyle.SetCadFont.Fontlar.Item(hmlanguage.aBa & CStr(39))
                    End If


                    If glyph Is Nothing = False Then
                        glyph.x = toplam
                        glyph.y = 0
                        If karakter <> hmlanguage.EX Then
                            horizadvance = glyph.BBoxGen.X * FontSize
                            toplam = toplam + horizadvance
                        End If

                    End If
                End If
            End If

            If i = no Then
                If beamm = 1 Then BeamPos = no
                If beamm = 2 Then BeamPos2 = no
                ' In a single-line If, all statements joined by colons belong to Then, so beamm 3
                ' sets both ends.
                If beamm = 3 Then BeamPos = no : BeamPos2 = no


                Return BeamPos
            End If

        Next

        If no = 0 Then
            Dim p1 As Vector = Origin
            If beamm = 1 Then BeamPos = no
            If beamm = 2 Then BeamPos2 = no
            If beamm = 3 Then BeamPos = no : BeamPos2 = no


            Return BeamPos
        ElseIf no > textStr.Length Then


            If beamm = 1 Then BeamPos = no
            If beamm = 2 Then BeamPos2 = no
            If beamm = 3 Then BeamPos = no : BeamPos2 = no


            Return BeamPos
        End If

        Return 0


    End Function

    ''' <summary>
    ''' Preview of a move. Origin is shifted temporarily, the text is drawn immediately as selected,
    ''' and Finally restores Selected and Origin even if drawing throws, so the entity itself is
    ''' unchanged.
    ''' </summary>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)

        Dim ts As New Vector

        ts = Origin  'eski değer

        Origin.X += dx
        Origin.Y += dy
        Origin.Z += dz

        Dim ts2 As Boolean = Selected
        Selected = True

        Try
            Me.drawalt()
        Finally
            Selected = ts2

            Origin = ts
        End Try

    End Sub


    Public Overrides Function GetList() As String
        Return hmlanguage.aLr & hmlanguage.aJI & _Layer.Name & hmlanguage.xK & hmlanguage.aLS & textStr & hmlanguage.xK
    End Function

    ''' <summary>
    ''' Commits the offset without refreshing. MoveGripEnd follows it with BBoxupdate and regen.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Origin.X = Origin.X + dx
        Origin.Y = Origin.Y + dy
        Origin.Z = Origin.Z + dz

    End Sub


    ''' <summary>
    ''' Preview of a rotation: Origin turns about p1 around the axis EksenPt2 by Aci radians, and
    ''' Angle.Z gains Aci in degrees (π/2 adds 90). Both are restored after Draw.
    ''' </summary>
    Public Overrides Sub Rotate(ByVal p1 As ObjLib.Vector, ByVal EksenPt2 As ObjLib.Vector, ByVal Aci As Double)
        Dim Origin1Norm As Vector = Origin - p1
        Dim newPoint As Vector = RotateVectorAxis(Origin1Norm, EksenPt2, Aci) + p1

        Dim savedOrigin As New Vector(Origin.X, Origin.Y, Origin.Z)
        Origin = newPoint

        Dim savedAngle As New Vector(Angle.X, Angle.Y, Angle.Z)
        Angle.Z += Aci * 180 / Math.PI
        Try
            Draw()
        Finally
            Origin = savedOrigin
            Angle = savedAngle
        End Try
    End Sub


    ''' <summary>
    ''' Committed rotation: the same Origin and Angle.Z update as Rotate, then a new bounding box
    ''' and a recompiled display list.
    ''' </summary>
    Public Overrides Sub RotateEnd(ByVal p1 As ObjLib.Vector, ByVal EksenPt2 As ObjLib.Vector, ByVal Aci As Double)

        Dim EksenYONU As New Vector(1, 0, 0)
        Dim Origin1Norm As Vector = Origin - p1

        Dim newPoint As Vector = RotateVectorAxis(Origin1Norm, EksenPt2, Aci) + p1
        Origin = newPoint
        Angle.Z += Aci * 180 / Math.PI

        BBoxupdate()
        regen()
    End Sub

    ''' <summary>
    ''' Preview of a mirror across the line through p1 and p2. k is the projection parameter of the
    ''' point on that line and alt the foot point. The new point lies beyond alt along the direction
    ''' from v to alt, scaled by guc. Mirroring Origin + (1,0,0) too gives the mirrored X direction,
    ''' whose angle from +X sets the new Angle.Z. All changed fields are restored after Draw.
    ''' </summary>
    Public Overrides Sub Mirror(ByVal p1 As ObjLib.Vector, ByVal p2 As ObjLib.Vector)
        Dim savedOrigin As New Vector(Origin.X, Origin.Y, Origin.Z)
        Dim savedAngle As New Vector(Angle.X, Angle.Y, Angle.Z)
        Dim savedScaleY As Double = Scale.Y

        Dim v As Vector = Origin
        Dim k As Double = ((v.X - p1.X) * (p2.X - p1.X) + (v.Y - p1.Y) * (p2.Y - p1.Y) + (v.Z - p1.Z) * (p2.Z - p1.Z)) /
                          ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        Dim alt As New Vector(p1.X + k * (p2.X - p1.X), p1.Y + k * (p2.Y - p1.Y), p1.Z + k * (p2.Z - p1.Z))
        Dim guc As Double = (v - alt).norm2
        Dim birimvec As Vector = (alt - v).norm
        Dim np As Vector = alt + birimvec * guc

        v = Origin + New Vector(1, 0, 0)
        k = ((v.X - p1.X) * (p2.X - p1.X) + (v.Y - p1.Y) * (p2.Y - p1.Y) + (v.Z - p1.Z) * (p2.Z - p1.Z)) /
                           ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        alt = New Vector(p1.X + k * (p2.X - p1.X), p1.Y + k * (p2.Y - p1.Y), p1.Z + k * (p2.Z - p1.Z))
        guc = (v - alt).norm2
        birimvec = (alt - v).norm
        Dim np2 As Vector = alt + birimvec * guc

        p1 = New Vector(1, 0, 0)
        p2 = (np2 - np).norm
        Dim nangle As Double = GetAngle(p1, p2)

        Angle.Z = nangle - Angle.Z
        Origin = np

        ' A single correction of 360 is applied only when the magnitude exceeds 360.
        If Math.Abs(Angle.Z) > 360 Then
            If Angle.Z < 0 Then
                Angle.Z += 360
            Else
                Angle.Z -= 360
            End If

        End If

        ' Text that would read leftward is turned by 180 and moved back along its new direction by
        ' the box width. For example, Angle.Z 180 becomes 360, the direction is (1,0), and with
        ' Width 10 an origin of (-5,0) moves to (-15,0).
        If Math.Abs(Angle.Z) > 90 And Math.Abs(Angle.Z) < 270 Then
            Angle.Z += 180
            Dim newDirection As New Vector(Math.Cos(Angle.Z * Math.PI / 180), Math.Sin(Angle.Z * Math.PI / 180), 0)
            Origin -= newDirection * CDbl(BOundingBox.Width)
        End If

        Try
            Draw()
        Finally
            Origin = savedOrigin
            Angle = savedAngle
            Scale.Y = savedScaleY
        End Try

    End Sub

    ''' <summary>
    ''' Same mirror computation as Mirror, but the result is kept. The width used in the 180°
    ''' correction is the BOundingBox from before this mirror, since BBoxupdate runs only
    ''' afterwards.
    ''' </summary>
    Public Overrides Sub MirrorEnd(ByVal p1 As ObjLib.Vector, ByVal p2 As ObjLib.Vector)
        Dim savedOrigin As New Vector(Origin.X, Origin.Y, Origin.Z)
        Dim savedAngle As New Vector(Angle.X, Angle.Y, Angle.Z)
        Dim savedScaleY As Double = Scale.Y

        Dim v As Vector = Origin
        Dim k As Double = ((v.X - p1.X) * (p2.X - p1.X) + (v.Y - p1.Y) * (p2.Y - p1.Y) + (v.Z - p1.Z) * (p2.Z - p1.Z)) /
                          ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        Dim alt As New Vector(p1.X + k * (p2.X - p1.X), p1.Y + k * (p2.Y - p1.Y), p1.Z + k * (p2.Z - p1.Z))
        Dim guc As Double = (v - alt).norm2
        Dim birimvec As Vector = (alt - v).norm
        Dim np As Vector = alt + birimvec * guc

        v = Origin + New Vector(1, 0, 0)
        k = ((v.X - p1.X) * (p2.X - p1.X) + (v.Y - p1.Y) * (p2.Y - p1.Y) + (v.Z - p1.Z) * (p2.Z - p1.Z)) /
                           ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        alt = New Vector(p1.X + k * (p2.X - p1.X), p1.Y + k * (p2.Y - p1.Y), p1.Z + k * (p2.Z - p1.Z))
        guc = (v - alt).norm2
        birimvec = (alt - v).norm
        Dim np2 As Vector = alt + birimvec * guc

        p1 = New Vector(1, 0, 0)
        p2 = (np2 - np).norm
        Dim nangle As Double = GetAngle(p1, p2)

        Angle.Z = nangle - Angle.Z
        Origin = np


        If Math.Abs(Angle.Z) > 360 Then
            If Angle.Z < 0 Then
                Angle.Z += 360
            Else
                Angle.Z -= 360
            End If

        End If

        If Math.Abs(Angle.Z) > 90 And Math.Abs(Angle.Z) < 270 Then
            Angle.Z += 180
            Dim newDirection As New Vector(Math.Cos(Angle.Z * Math.PI / 180), Math.Sin(Angle.Z * Math.PI / 180), 0)
            Origin -= newDirection * CDbl(BOundingBox.Width)
        End If

        regen()
        BBoxupdate()

    End Sub

    ''' <summary>
    ''' Moves Origin along the line from p1, scaling the direction components by sFactor, and scales
    ''' FontSize by sFactor.X alone. For example, a height of 2.5 with factor 2 becomes 5.
    ''' </summary>
    Public Overrides Sub ScaleEnd(ByVal p1 As ObjLib.Vector, ByVal sFactor As ObjLib.Vector)  'origin değişir
        Dim nPosition As Vector = Origin
        Dim vec As Vector = (nPosition - p1).norm
        Dim xp, yp, zp As Double
        xp = vec.X * sFactor.X
        yp = vec.Y * sFactor.Y
        zp = vec.Z * sFactor.Z
        Dim birimvec As Vector = New Vector(xp, yp, zp)
        Dim newpt As Vector = p1 + ((nPosition - p1).norm2 * birimvec)
        Origin = newpt

        Dim savedAngle As New Vector(Angle.X, Angle.Y, Angle.Z)

        FontSize *= sFactor.X

        ' Zeroing Points(1) makes the following BBoxupdate measure the text again at the new
        ' FontSize rather than reuse the old rectangle.
        Points(1) = New Vector(0, 0, 0)


        '''''''''''''''''''''''' güncelleme


        regen()
        BBoxupdate()
    End Sub

    ''' <summary>
    ''' Every grip moves the whole text; GripNo is ignored, and the preview offset is rawcoord − Pt.
    ''' </summary>
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As ObjLib.Vector, ByVal rawcoord As ObjLib.Vector)
        Me.Move((rawcoord.X - Pt.X), (rawcoord.Y - Pt.Y), (rawcoord.Z - Pt.Z))
    End Sub

    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As ObjLib.Vector, ByVal rawcoord As ObjLib.Vector)
        Me.MoveEnd((rawcoord.X - Pt.X), (rawcoord.Y - Pt.Y), (rawcoord.Z - Pt.Z))

        BBoxupdate()
        regen()
        ' Records the committed offset as a UndoRedoEvent.Tasi entry, after the geometry and
        ' display list have been refreshed.
        ActiveDoc1.UndoRedo.Add(Me, New Vector((rawcoord.X - Pt.X), (rawcoord.Y - Pt.Y), (rawcoord.Z - Pt.Z)), Nothing, UndoRedoEvent.Tasi, ActiveDoc1.UndoRedo.Last_act_index)
    End Sub

    ''' <summary>
    ''' MemberwiseClone is shallow. Reference fields such as the Points array, TextStyle and
    ''' Attributes are shared with the original, so writing Points(i) on one changes the other. ID
    ''' is copied too, so both replay the same display list.
    ''' </summary>
    Public Overrides Sub Clone(ByRef Obj As Entity)
        Dim nesne As New TextObj

        nesne = MemberwiseClone()

        Obj = nesne
    End Sub

    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As ObjLib.PolylineVertex, ByVal newMousePt As ObjLib.Vector)

    End Sub

    Public Overrides Sub LineWeightUpdate()

    End Sub

    ''' <summary>
    ''' Prints the glyphs through DrawPrint on a GDI+ Graphics. The drawing origin's Y is negated
    ''' for GDI's downward axis, and Angle.Z is negated because GDI+ rotates clockwise. Any
    ''' exception is caught and ignored, so one failing text does not stop the print.
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As System.Drawing.Graphics, ByVal pen1 As System.Drawing.Pen, ByVal Panpt As ObjLib.Vector, ByVal scale1 As ObjLib.Vector)
        If Me.textStr = hmlanguage.BH Then Return

        Try
            Dim calcX, calcY As Single
            If Scale.X < 0 Then
                calcX = (Origin.X + BOundingBox.Width) * scale1.X - Panpt.X
                calcY = Origin.Y * scale1.Y - Panpt.Y
            Else
                calcX = Origin.X * scale1.X - Panpt.X
                calcY = Origin.Y * scale1.Y - Panpt.Y
            End If

            Gr.TranslateTransform(calcX, -calcY)
            Gr.RotateTransform(-Angle.Z)


            Dim widthfactor As Double

            widthfactor = TextStyle.widthFactor
            If widthfactor = 0 Then
                widthfactor = 1
            End If

            ' The horizontal factor becomes widthFactor × 0.6, and × 0.7 more for MText containing
            ' hmlanguage.Bl. For example, a style factor of 1 on such MText gives 0.42 × scale1.X.
            scale1.X *= widthfactor

            Dim hj As Double = 1
            If TextStyle.isUpsideDown Then hj = -1
            If TextStyle.isBackward Then widthfactor = widthfactor * -1

            ''''''''''''''''''''''' attr value start karakter solla'''''''''''''''''''''''''''''''''''''
            If AttributeName <> hmlanguage.BH Then
                If ActiveDoc1.Attributes.Contains(AttributeName) Then
                    Dim att As AttributeStructure = ActiveDoc1.Attributes.Item(AttributeName)
                    If att.WidtFactor = 0 Then att.WidtFactor = 1
                    widthfactor *= att.WidtFactor
                End If

            End If

            ''''''''''''''''''''''' attr value end karakter solla'''''''''''''''''''''''''''''''''''''


            Dim toplam As Double = 0
            Dim AciArray As String = Me.textStr


            '''''''''''''' sonradan eklendi teksst boxun çıktı yükseklği uyması için
            If TypeAlt = ObjectName.MText Then
                If AciArray.Contains(hmlanguage.Bl) Then
                    ' For MText, only the part before the first "|" is printed.
                    AciArray = AciArray.Split(CChar("|"))(0)
                    scale1.X *= 0.7
                End If
            End If

            scale1.X *= 0.6

            For i = 1 To Len(AciArray)
                Dim karakter As String = Mid(AciArray, i, 1)

                If karakter = hmlanguage.EX Then
                    toplam = toplam + (0.4 * FontSize)
                End If




                If karakter <> hmlanguage.EX And karakter <> hmlanguage.xk Then 'boşluk karakteri yoksa
                    If Asc(karakter) > 33 Then
                        Dim KontrolSTR As Integer = AscW(karakter)

                        Dim OLDASCC As Integer = Asc(karakter)
                        If OLDASCC <> KontrolSTR Then
                            OLDASCC = KontrolSTR
                        End If
                        'String ayracı ascw=kısa asc uzun bu yüzden yanyana komutlar denince okuma yapmıyor diğerinde okuyor
                        If TextStyle.SetCadFont.Fontlar.Contains(FontsSetString & hmlanguage.aBa & CStr(OLDASCC)) Then
                            Dim fontNesnesi As Fonts = TextStyle.SetCadFont.Fontlar.Item(FontsSetString & hmlanguage.aBa & CStr(OLDASCC))
                            If fontNesnesi Is Nothing = False Then
                                fontNesnesi.x = toplam
                                fontNesnesi.y = 0
                                fontNesnesi.ObliqAngle = TextStyle.obliqueAngle
                                fontNesnesi.z = 0

                                ' SingleLine glyphs always print. Other glyphs print only while
                                ' _Filled is True; an unfilled, non-single-line glyph adds its
                                ' advance but draws nothing.
                                If fontNesnesi.SingleLine Then
                                    fontNesnesi.DrawPrint(0, FontSize, FontSize, scale1, New Vector(0, 0, 0), Gr, pen1)
                                ElseIf _Filled = True Then 'draw normal olan ama bazı dwglerde problem yaratan yer normalde drawoutline kullanılıyor
                                    fontNesnesi.DrawPrint(0, FontSize, FontSize, scale1, New Vector(0, 0, 0), Gr, pen1)
                                End If

                                toplam = toplam + (fontNesnesi.BBoxGen.X * FontSize)
                            End If
                        End If
                    End If
                End If

            Next
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Prints the string with GDI+ DrawString in the style's FontName, without using the glyph
    ''' collection. Origin is scaled by scale1 and insertScale before the pan is subtracted. The
    ''' transform is reset at both ends, so any earlier transform on Gr is discarded.
    ''' </summary>
    Public Sub Print2(ByVal Gr As System.Drawing.Graphics, ByVal pen1 As System.Drawing.Pen, ByVal Originpt As ObjLib.Vector, ByVal RotationPt As ObjLib.Vector, ByVal Panpt As ObjLib.Vector, ByVal scale1 As ObjLib.Vector, ByVal insertScale As ObjLib.Vector)

        Dim calcX, calcY As Single
        calcX = (Origin.X * scale1.X * insertScale.X) - Panpt.X
        calcY = (Origin.Y * scale1.Y * insertScale.Y) - Panpt.Y

        ' k2 is the point size, FontSize × |scale1.X × insertScale.Y| × 3.7795, and k (the same
        ' product × 1.8) is the upward shift applied before drawing. For example, FontSize 2.5
        ' with unit scales gives k2 ≈ 9.449 and k = 4.5.
        Dim k As Double = (FontSize * Math.Abs(scale1.X * insertScale.Y) * 1.8)
        Dim k2 As Single = CSng(FontSize * Math.Abs(scale1.X * insertScale.Y) * 3.7795)
        Dim font1 As New Font(TextStyle.FontName, k2, FontStyle.Regular)

        Gr.ResetTransform()
        Gr.TranslateTransform(calcX, -calcY)
        Gr.RotateTransform(-(Rotation + RotationPt.Z))
        ''''''''scrren conversion 200214
        Gr.TranslateTransform(0, -k)
        Gr.DrawString(textStr, font1, Brushes.Black, 0, 0)

        Gr.ResetTransform()

    End Sub

    ''' <summary>
    ''' Position 0 holds the colour index and position 1 the layer; the last three are
    ''' hmlanguage.jA.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As System.Collections.ArrayList)
        Dim Properties As New ArrayList

        Properties.Add(_Color.Index)
        Properties.Add(Layer)

        Properties.Add(hmlanguage.jA)
        Properties.Add(hmlanguage.jA)
        Properties.Add(hmlanguage.jA)


        Prop = Properties
    End Sub

    ''' <summary>
    ''' Only the first two entries are read. An entry whose ToString equals hmlanguage.jA leaves
    ''' that value unchanged; otherwise position 0 is converted to a Short colour index and position
    ''' 1 to a layer name.
    ''' </summary>
    Public Overrides Sub SetProperties(ByVal Prop As ArrayList)

        If Prop(0).ToString <> hmlanguage.jA Then
            _Color.Index = CShort(Prop(0))
        End If


        If Prop(1).ToString <> hmlanguage.jA Then
            Layer = CStr(Prop(1))
        End If

    End Sub

    ''' <summary>
    ''' Setting the text runs regen and then BBoxupdate, which measures again only when Points(1)
    ''' has zero length.
    ''' </summary>
    <System.ComponentModel.Category("Text"), System.ComponentModel.DefaultValue("")> _
    <System.ComponentModel.ReadOnly(False)> _
    Public Property Text() As String
        Get
            Return textStr
        End Get
        Set(ByVal Value As String)
            textStr = Value
            regen()
            BBoxupdate()
        End Set
    End Property

    ''' <summary>
    ''' The style is looked up by name in ActiveDoc1.TextStyles and cast to TextStylesInfo before
    ''' the display list is rebuilt.
    ''' </summary>
    <System.ComponentModel.TypeConverterAttribute(GetType(UITypeEditor_TextStyles))> _
    <System.ComponentModel.DisplayName("Text Style"), System.ComponentModel.Category("Styles"), System.ComponentModel.DefaultValue("")> _
    <System.ComponentModel.ReadOnly(False)> _
    Public Property Style() As String
        Get
            Return TextStyle.Name
        End Get
        Set(ByVal value As String)
            TextStyle = CType(ActiveDoc1.TextStyles.Item(value), TextStylesInfo)
            regen()
            BBoxupdate()
        End Set
    End Property


    ''' <summary>
    ''' Changing Filled recompiles the display list, so the fill or outline choice in drawalt takes
    ''' effect.
    ''' </summary>
    <System.ComponentModel.DisplayName("Filled"), System.ComponentModel.Category("General"), System.ComponentModel.DefaultValue("1.0")> _
    <System.ComponentModel.ReadOnly(False)> _
    Public Property Filled() As Boolean
        Get
            Return _Filled
        End Get
        Set(ByVal Value As Boolean)
            _Filled = Value
            regen()
            BBoxupdate()
        End Set
    End Property

    ''' <summary>
    ''' The displayed X is Origin.X plus an offset read late-bound through ActiveDoc1, and the
    ''' setter subtracts the same offset. For example, with an offset of 100, Origin.X 5 shows as
    ''' 105, and entering 110 stores 10.
    ''' </summary>
    <System.ComponentModel.DisplayName("Position X"), System.ComponentModel.Category("Geometry"), System.ComponentModel.DefaultValue("1.0")> _
    <System.ComponentModel.ReadOnly(False)> _
    Public Property PosX() As Double
        Get
            Dim ddd = CallByName(CallByName(CallByName(ActiveDoc1, hmlanguage.Cv, CallType.Get), hmlanguage.adK, CallType.Get), hmlanguage.adk, CallType.Get)
            Return Math.Round(Origin.X + CallByName(ddd, hmlanguage.eH, CallType.Get), 4)
        End Get
        Set(ByVal value As Double)
            Dim ddd = CallByName(CallByName(CallByName(ActiveDoc1, hmlanguage.Cv, CallType.Get), hmlanguage.adK, CallType.Get), hmlanguage.adk, CallType.Get)
            Origin.X = CDbl(value - CallByName(ddd, hmlanguage.eH, CallType.Get))
            regen()
            BBoxupdate()
        End Set
    End Property

    ''' <summary>
    ''' Maps to Scale.X, rounded to 2 decimals when read. This is separate from the style's
    ''' widthFactor, which drawalt multiplies in.
    ''' </summary>
    <System.ComponentModel.DisplayName("WidthFactor"), System.ComponentModel.Category("Geometry"), System.ComponentModel.DefaultValue("1.0")> _
    <System.ComponentModel.ReadOnly(False)> _
    Public Property WidthFactor() As Double
        Get
            Return Math.Round(Scale.X, 2)
        End Get
        Set(ByVal value As Double)
            Scale.X = value
            regen()
            BBoxupdate()
        End Set
    End Property

    <System.ComponentModel.DisplayName("Position Y"), System.ComponentModel.Category("Geometry"), System.ComponentModel.DefaultValue("1.0")> _
    <System.ComponentModel.ReadOnly(False)> _
    Public Property PosY() As Double
        Get
            Return Math.Round(Origin.Y, 4)
        End Get
        Set(ByVal value As Double)
            Origin.Y = value
            regen()
            BBoxupdate()
        End Set
    End Property

    ''' <summary>
    ''' Unlike the X and Y positions, setting Z does not rebuild the display list or the bounding
    ''' box.
    ''' </summary>
    <System.ComponentModel.DisplayName("Position Z"), System.ComponentModel.Category("Geometry"), System.ComponentModel.DefaultValue("1.0")> _
    <System.ComponentModel.ReadOnly(False)> _
    Public Property PosZ() As Double
        Get
            Return Math.Round(Origin.Z, 4)
        End Get
        Set(ByVal value As Double)
            Origin.Z = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes Angle.Z in degrees, rounded to 4 decimals when read.
    ''' </summary>
    <System.ComponentModel.DisplayName("Rotation"), System.ComponentModel.Category("Geometry"), System.ComponentModel.DefaultValue("1.0")> _
    <System.ComponentModel.ReadOnly(False)> _
    Public Property Rotation() As Double
        Get
            Return Math.Round(Angle.Z, 4)
        End Get
        Set(ByVal value As Double)
            Angle.Z = value
            regen()
            BBoxupdate()
        End Set
    End Property

    ''' <summary>
    ''' Height is FontSize, stored as Single, so the Double written here loses precision beyond
    ''' Single.
    ''' </summary>
    <System.ComponentModel.DisplayName("Height"), System.ComponentModel.Category("Geometry"), System.ComponentModel.DefaultValue("1.0")> _
    <System.ComponentModel.ReadOnly(False)> _
    Public Property Height() As Double
        Get
            Return Math.Round(FontSize, 4)
        End Get
        Set(ByVal value As Double)
            FontSize = CSng(value)
            regen()
            BBoxupdate()
        End Set
    End Property

End Class
