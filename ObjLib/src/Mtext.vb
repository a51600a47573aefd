' A multi-line text entity that draws glyph by glyph with OpenGL and prints through GDI+.
' RegenTextData turns the coded string textStr into plain UnformattedText, a per-character map
' unformattedinfo into the style list kelimebloklari, and wrapped lines in satirlarrMText;
' BBoxupdate then sets the four corner Points from those line sizes and the attachment point.
' drawalt, Print and the caret methods walk the lines with the shared cursor fields ai, hatay and
' CurrenChar, while HarfYaz or HarfYazPrint draws one glyph and advances ai. Preview methods
' change Origin, Angle or MLineWidth, draw, then restore them; the matching End methods keep the
' change and call BBoxupdate and regen.
Imports Tao.OpenGl
Imports System.Globalization
Imports System.Drawing

Public Class Mtext
    Inherits TextObj
    ''' <summary>
    ''' Copy of Points(3), the top-left box corner relative to Origin, taken at the start of each
    ''' layout walk; Print reads it without refreshing it, so it holds whatever the last drawalt or
    ''' caret walk stored.
    ''' </summary>
    Dim Points0 As Vector
    ''' <summary>
    ''' Wrap width in drawing units. Zero means no wrapping: RegenTextData then wraps at a very
    ''' large width, and the next BBoxupdate replaces the zero with the measured box width.
    ''' </summary>
    Public MLineWidth As Double
    ''' <summary>
    ''' Multiplier applied to every line height that RegenTextData computes; 1 keeps the font's own
    ''' spacing, 2 doubles it.
    ''' </summary>
    Public MlineSpacing As Double
    ''' <summary>
    ''' Chooses where Origin sits on the box in BBoxupdate and how each line is shifted horizontally
    ''' inside MLineWidth when drawing.
    ''' </summary>
    Public AttachmentPoint As AttachmentPointStyle
    ''' <summary>
    ''' Set by GetBeamPosition to the font size of the character under the click, stored in both X
    ''' and Y.
    ''' </summary>
    Public BeamHeight As Vector
    ''' <summary>
    ''' Horizontal pen position shared between the layout walkers and HarfYaz/HarfYazPrint, which
    ''' advance it by each glyph's width; RegenTextData also uses it as the width of the line being
    ''' filled.
    ''' </summary>
    Dim ai As Double
    ''' <summary>
    ''' Bottom of the line being drawn: each walker starts it at the top corner and subtracts the
    ''' line's height before drawing that line.
    ''' </summary>
    Dim hatay As Double
    ''' <summary>
    ''' Lower end of the edit selection, copied from BeamPos/BeamPos2 in sorted order by drawalt;
    ''' HarfYaz highlights characters whose CurrenChar is greater than this and at most FormatSonu.
    ''' </summary>
    Dim FormatBaslangic As Integer
    Dim FormatSonu As Integer
    ''' <summary>
    ''' One-based number of the character being laid out, counted the same way as the indices of
    ''' unformattedinfo. Declared Object, so the additions and comparisons on it are late bound.
    ''' </summary>
    Dim CurrenChar As Object
    ''' <summary>
    ''' Wrapped lines holding Text, Width and Height; valid entries run from 0 to SatirSayisi.
    ''' </summary>
    Public satirlarrMText() As MTextSatirBilgi
    ''' <summary>
    ''' Index of the last filled entry of satirlarrMText; RegenTextData starts it at -1 and raises
    ''' it once per line added.
    ''' </summary>
    Dim SatirSayisi As Integer
    ''' <summary>
    ''' Extra alignment taken from switch codes inside the text by RegenTextData; when it is
    ''' MiddleCenter, drawalt and Print add a second half-gap shift on top of the AttachmentPoint
    ''' shift.
    ''' </summary>
    Dim attachment As AttachmentPointStyle
    ''' <summary>
    ''' Style list indexed by unformattedinfo. Entry 0 is the base style built from TextStyle;
    ''' fontayristir appends one entry per parsed run of text.
    ''' </summary>
    Public kelimebloklari As List(Of MTextLineStyle)
    Public UnformattedText As String
    ''' <summary>
    ''' Per-character style index for UnformattedText, one-based, sized with 200 spare entries.
    ''' Entries never assigned stay 0 and so use the base style; a value of -1 makes the walkers
    ''' draw with the default font and the entity colour.
    ''' </summary>
    Public unformattedinfo() As Integer
    ''' <summary>
    ''' Run state while parsing codes; fontayristir copies these four flags and FColor into each new
    ''' style. fstyleStalik becomes the style's Bold flag.
    ''' </summary>
    Dim fstyleUnderline As Boolean
    Dim fstyleStrikeout As Boolean
    Dim fstyleStalik As Boolean
    Dim fstyleItalic As Boolean
    Dim FColor As AciColor

    Public Sub New()
        ' The line array must have an element 0, since drawalt and BBoxupdate read
        ' satirlarrMText(0) before any layout.
        ReDim satirlarrMText(0)
    End Sub
    Public Sub New(Pt As Vector, ID As Integer, LayerName As Layers, colors As AciColor, CizgiTip As CizgiTipi, lineweight1 As LineWeight, _
                   TextStyle1 As TextStylesInfo, fontSize1 As Single, StringText As String, angle1 As Vector, MLineWidth1 As Double, lineSpacing1 As Double, AttachmentPoint1 As Integer)
        ReDim satirlarrMText(0)
        Me.Origin = Pt
        Me.Type = EntityType.MText
        Me.ID = ID
        Me._Layer = LayerName
        Me.FontSize = fontSize1
        Me.TextStyle = TextStyle1
        Me.textStr = StringText
        Me.Angle = angle1
        Me._Color = colors
        ' Fill colour starts at index 256, the same index that drawalt treats as "take the layer
        ' colour".
        Me._Fillcolor = New AciColor(256)
        Me.MyLineType = CizgiTip
        Me._LineTypeScale = 1.0
        Me._LineWeight = lineweight1
        Me.MLineWidth = MLineWidth1
        Me.MlineSpacing = lineSpacing1
        Me.AttachmentPoint = CType(AttachmentPoint1, AttachmentPointStyle)
        Me.Outline = False
        ' Runs after textStr, TextStyle, FontSize, Scale-independent sizes, MLineWidth and
        ' MlineSpacing are set, because the parse and the line wrap read all of them.
        Me.RegenTextData()

        RegisterEntity(Me)

    End Sub
    ''' <summary>
    ''' Replays the display list that regen compiled when the entity has an ID and ColorDrawing is
    ''' off; otherwise the glyphs are drawn directly.
    ''' </summary>
    Public Overrides Sub Draw()
        If Me.ID <> 0 And ColorDrawing = False Then
            Gl.glCallList(ID)
        Else

            Call drawalt()

        End If
    End Sub
    ''' <summary>
    ''' Builds the four corners in text space (0 bottom-left, 1 bottom-right, 2 top-right, 3
    ''' top-left, relative to Origin) from the laid-out lines, then takes the min/max of
    ''' GetRealBoundingBox's four points as BOundingBox. Lines must already be laid out by
    ''' RegenTextData.
    ''' </summary>
    Overrides Sub BBoxupdate()
        Dim minpt, maxpt As Vector
        Dim width1, height1 As Double
        Dim j As Integer
        ' Text equal to CHR_SPACE leaves Points and BOundingBox as they were.
        If textStr <> CHR_SPACE Then
            minpt.X = 100000000000.0
            minpt.Y = 100000000000.0
            maxpt.X = -100000000000.0
            maxpt.Y = -100000000000.0

            Dim textheight As Double = 0.0
            Dim textwidth As Double = 0.0

            ' Height is the sum of all line heights and width the widest line, but never less than
            ' MLineWidth, so a short text still spans its wrap width.
            For j = 0 To Me.SatirSayisi
                textheight = textheight + satirlarrMText(j).Height
            Next
            For j = 0 To Me.SatirSayisi
                If textwidth < satirlarrMText(j).Width Then textwidth = satirlarrMText(j).Width
            Next
            If textwidth < Me.MLineWidth Then textwidth = Me.MLineWidth

            ' Example, TopLeft with lines of height 2 and 3, widths 10 and 6, MLineWidth 8: height
            ' 5, width 10, corners (0,-5), (10,-5), (10,0.7), (0,0.7); the top edge is raised by
            ' 0.35 of the first line height (0.35 × 2).
            Select Case Me.AttachmentPoint
                Case AttachmentPointStyle.TopLeft
                    Me.Points(0) = New Vector(0.0, -textheight, 0.0)
                    Me.Points(1) = New Vector(textwidth, -textheight, 0.0)
                    Me.Points(2) = New Vector(textwidth, 0.0, 0.0)
                    Me.Points(3) = New Vector(0.0, 0.0, 0.0)
                    Me.Points(2).Y += Me.satirlarrMText(0).Height * 0.35
                    Me.Points(3).Y += Me.satirlarrMText(0).Height * 0.35
                Case AttachmentPointStyle.TopCenter
                    Me.Points(0) = New Vector(-textwidth / 2.0, -textheight, 0.0)
                    Me.Points(1) = New Vector(textwidth / 2.0, -textheight, 0.0)
                    Me.Points(2) = New Vector(textwidth / 2.0, 0.0, 0.0)
                    Me.Points(3) = New Vector(-textwidth / 2.0, 0.0, 0.0)
                    Me.Points(2).Y += Me.satirlarrMText(0).Height * 0.35
                    Me.Points(3).Y += Me.satirlarrMText(0).Height * 0.35
                Case AttachmentPointStyle.TopRight
                    Me.Points(0) = New Vector(-textwidth, -textheight, 0.0)
                    Me.Points(1) = New Vector(0.0, -textheight, 0.0)
                    Me.Points(2) = New Vector(0.0, 0.0, 0.0)
                    Me.Points(3) = New Vector(-textwidth, 0.0, 0.0)
                    Me.Points(2).Y += Me.satirlarrMText(0).Height * 0.35
                    Me.Points(3).Y += Me.satirlarrMText(0).Height * 0.35
                Case AttachmentPointStyle.MiddleLeft
                    ' Middle cases split the height evenly around Origin and get no extra top
                    ' margin.
                    Me.Points(0) = New Vector(0.0, -textheight / 2.0, 0.0)
                    Me.Points(1) = New Vector(textwidth, -textheight / 2.0, 0.0)
                    Me.Points(2) = New Vector(textwidth, textheight / 2.0, 0.0)
                    Me.Points(3) = New Vector(0.0, textheight / 2.0, 0.0)
                Case AttachmentPointStyle.MiddleCenter
                    Me.Points(0) = New Vector(-textwidth / 2.0, -textheight / 2.0, 0.0)
                    Me.Points(1) = New Vector(textwidth / 2.0, -textheight / 2.0, 0.0)
                    Me.Points(2) = New Vector(textwidth / 2.0, textheight / 2.0, 0.0)
                    Me.Points(3) = New Vector(-textwidth / 2.0, textheight / 2.0, 0.0)
                Case AttachmentPointStyle.MiddleRight
                    Me.Points(0) = New Vector(-textwidth, -textheight / 2.0, 0.0)
                    Me.Points(1) = New Vector(0.0, -textheight / 2.0, 0.0)
                    Me.Points(2) = New Vector(0.0, textheight / 2.0, 0.0)
                    Me.Points(3) = New Vector(-textwidth, textheight / 2.0, 0.0)
                Case AttachmentPointStyle.BottomLeft
                    Me.Points(0) = New Vector(0.0, 0.0, 0.0)
                    Me.Points(1) = New Vector(textwidth, 0.0, 0.0)
                    Me.Points(2) = New Vector(textwidth, textheight, 0.0)
                    Me.Points(3) = New Vector(0.0, textheight, 0.0)
                Case AttachmentPointStyle.BottomCenter
                    Me.Points(0) = New Vector(-textwidth / 2.0, 0.0, 0.0)
                    Me.Points(1) = New Vector(textwidth / 2.0, 0.0, 0.0)
                    Me.Points(2) = New Vector(textwidth / 2.0, textheight, 0.0)
                    Me.Points(3) = New Vector(-textwidth / 2.0, textheight, 0.0)
                Case AttachmentPointStyle.BottomRight
                    Me.Points(0) = New Vector(-textwidth, 0.0, 0.0)
                    Me.Points(1) = New Vector(0.0, 0.0, 0.0)
                    Me.Points(2) = New Vector(0.0, textheight, 0.0)
                    Me.Points(3) = New Vector(-textwidth, textheight, 0.0)
            End Select
            Dim labelpoints(3) As Vector
            Me.GetRealBoundingBox(labelpoints(0), labelpoints(1), labelpoints(2), labelpoints(3))

            For j = 0 To 3
                If labelpoints(j).X < minpt.X Then minpt.X = labelpoints(j).X
                If labelpoints(j).Y < minpt.Y Then minpt.Y = labelpoints(j).Y
                If labelpoints(j).X > maxpt.X Then maxpt.X = labelpoints(j).X
                If labelpoints(j).Y > maxpt.Y Then maxpt.Y = labelpoints(j).Y
            Next j
            width1 = Math.Abs(minpt.X - maxpt.X)
            height1 = Math.Abs(minpt.Y - maxpt.Y)
            ' A zero-size box is widened to 0.01 so later code never works with an empty
            ' rectangle.
            If width1 < 0.001 Then width1 = 0.01
            If height1 < 0.001 Then height1 = 0.01
            Me.BOundingBox.X = CSng(minpt.X)
            Me.BOundingBox.Y = CSng(minpt.Y)
            Me.BOundingBox.Width = CSng(width1)
            Me.BOundingBox.Height = CSng(height1)
            ' With no wrap width set, the measured width becomes the wrap width, so the next
            ' RegenTextData wraps at it.
            If Me.MLineWidth = 0.0 Then
                Me.MLineWidth = width1
            End If
        End If

    End Sub
    Sub BBoxupdate2()

    End Sub
    Overrides Sub regen()
        ' An entity built with the parameterless constructor has no line type; it gets the
        ' document's line type at index 1 and a layer created from newLayerName.
        If Me.MyLineType Is Nothing Then
            Me.MyLineType = CType(ActiveDoc1.CizgiTipisi(1), CizgiTipi)
            Me._Layer = CType(ActiveDoc1.Catmanager.Layers.CreateLayers(newLayerName), Layers)
        End If
        Me.Selected = False

        ' Deletes and recompiles display list ID so that Draw replays the current glyphs; without
        ' an ID the text is drawn at once instead.
        If Me.ID <> 0 Then
            Gl.glDeleteLists(Me.ID, 1)
            Gl.glNewList(Me.ID, Gl.GL_COMPILE)
            drawalt()
            Gl.glEndList()
        Else
            Call drawalt()
        End If
    End Sub
    ''' <summary>
    ''' Strips formatting codes from S and returns the plain text, also stored in StringTexts.
    ''' FontName receives the font of a font command found at the very start of S; otherwise it is
    ''' left unchanged. The result is typed Object because no return type is given.
    ''' </summary>
    Function UnformatMtext(ByVal S As String, ByRef FontName As String, ByRef StringTexts As String)
        Dim i1, ii, ii1, ii2, i As Integer
        Dim x As String
        Dim x1() As String
        Dim temp, ss As String

        temp = Left(S, 4)
        ' i1 is still 0 here, so a matching four-character header is dropped by keeping S from its
        ' fifth character on.
        If temp = RTF_FORMAT_STRING OrElse temp = RTF_FORMAT_STRING1 OrElse temp = RTF_FORMAT_STRING2 Then
            S = Mid(S, i1 + 5)
        End If

        i = 1
' Repeats while REPLACE_STRING occurs: the character two places after it picks which sequence is
' replaced throughout S; an unknown code leaves this loop for the code scan.
NewConstant:
        i1 = InStr(S, REPLACE_STRING)
        If i1 = 0 Then GoTo ProcNext
        x = Mid(S, i1 + 2, 1)
        ''''''''''''''
        Select Case x
            Case REPLACE_CODE_1
                S = Replace(S, REPLACE_STRING1, REPLACE_CHR0)
            Case REPLACE_CODE_2
                S = Replace(S, REPLACE_STRING3, REPLACE_CHR1)
            Case REPLACE_CODE_3
                S = Replace(S, REPLACE_STRING7, REPLACE_CHR3)
            Case REPLACE_CODE_4
                S = Replace(S, REPLACE_STRING9, REPLACE_CHR0)
            Case REPLACE_CODE_5
                S = Replace(S, REPLACE_STRING11, REPLACE_CHR1)
            Case REPLACE_CODE_6
                S = Replace(S, REPLACE_STRING13, REPLACE_CHR3)
            Case Else
                GoTo ProcNext
        End Select
        GoTo NewConstant
        '''''''''''''''''''''
ProcNext:
        ' Scans from position i for the next backslash code, compared case-insensitively; the two
        ' characters starting there select the action, and an unrecognised code ends the scan.
        i1 = InStr(i, S, FONT_MARK_STRING, CompareMethod.Text)
        If i1 = 0 Then GoTo ExitProc
        ss = Mid(S, i1, 2)
        Select Case ss

            Case FONT_iSTYLE_SELECTOR

                ' The first ';' in S is searched from the start, so everything up to and including
                ' it is dropped, not only the code.
                ii1 = InStr(1, S, FONT_ENDING_CHR, CompareMethod.Binary)
                S = Mid(S, ii1 + 1)

            Case FONT_COMMAND_F
                ii2 = InStr(i1 + 2, S, FONT_ENDING_CHR, CompareMethod.Text)
                ii = InStr(1, S, FONT_COMMAND_F, CompareMethod.Text)
                ' Only a font command within the first two characters supplies FontName; its text
                ' up to '|' is the name. Every later occurrence of the same code is removed up to
                ' its ';' by the loop below.
                If ii < 3 Then
                    x1 = Split(Mid(S, i1 + 2, ii2 - 4), "|")
                    FontName = x1(0)
                    S = Left(S, i1 - 1) & Mid(S, ii2 + 1)
                    ii = InStr(1, S, ss, CompareMethod.Text)
                End If
                GoTo NextConst2
NextConst1:
                ii2 = InStr(ii, S, FONT_ENDING_CHR, CompareMethod.Text)
                S = Left(S, ii - 1) & Mid(S, ii2 + 1)
                ii = InStr(1, S, ss, CompareMethod.Text)
NextConst2:
                If ii > 0 Then GoTo NextConst1

            ' A paired toggle: the code and the next occurrence of its lower-case form are removed
            ' and the text between them is kept; with no closing partner only the two code
            ' characters go.
            Case FONT_UKRF_STRING, FONT_UKRF_STRING2
                Dim x0 As String = LCase(ss)
                ii2 = InStr(i1 + 2, S, x0, CompareMethod.Text)
                If ii2 = 0 Then
                    S = Left(S, i1 - 1) & Mid(S, i1 + 2)
                Else
                    S = Left(S, i1 - 1) & Mid(S, i1 + 2, ii2 - (i1 + 2)) & Mid(S, ii2 + 2)
                End If

            Case FONT_COMMAND_H
                ' The separator is searched first, then FONT_ACTIVE_CHR, then
                ' FONT_COMMANDswitch_A, taking the first found before the ending ';'; the code and
                ' ';' are dropped and FONT_SEPERATOR_CHR is put where the separator was.
                ii2 = InStr(i1 + 2, S, FONT_ENDING_CHR, CompareMethod.Text)
                ii1 = InStr(i1 + 2, S, FONT_SEPERATOR_CHR, CompareMethod.Text)
                If ii1 = 0 Or ii1 > ii2 Then ii1 = InStr(i1 + 2, S, FONT_ACTIVE_CHR, CompareMethod.Text)
                If ii1 = 0 Or ii1 > ii2 Then ii1 = InStr(i1 + 2, S, FONT_COMMANDswitch_A, CompareMethod.Text)
                S = Left(S, i1 - 1) & Mid(S, i1 + 2, ii1 - (i1 + 2)) & FONT_SEPERATOR_CHR & Mid(S, ii1 + 1, ii2 - (ii1 + 1)) & Mid(S, ii2 + 1)

            Case REPLACE_STRING2
                S = Replace(S, REPLACE_STRING2, REPLACE_STRING14, 1, -1, CompareMethod.Binary)

            Case REPLACE_STRING10
                ' Moving i past the code keeps the next scan from finding the inserted backslash
                ' again.
                i = i1 + 2
                S = Replace(S, REPLACE_STRING10, FONT_MARK_STRING, 1, -1, CompareMethod.Binary)

            Case REPLACE_STRING12
                i = i1 + 2
                S = Replace(S, REPLACE_STRING12, CHR_SPACE, 1, -1, CompareMethod.Binary)
                ii2 = InStr(i1 + 2, S, FONT_ENDING_CHR, CompareMethod.Text)
                If ii2 = 0 Then
                    S = Left(S, i1 - 1) & Mid(S, i1 + 2)
                Else
                    S = Left(S, i1 - 1) & Mid(S, ii2 + 2)
                End If


            Case REPLACE_STRING5
                ' This code is kept; i steps over it and the loop after the scan converts it.
                i = i1 + 1

            Case Else
                GoTo ExitProc

        End Select
        GoTo ProcNext
        '''''''''''''''''''''
ExitProc:
NextConst5:
        ' Every remaining REPLACE_STRING5 is replaced two characters at a time by REPLACE_CHR7
        ' until none is left.
        i1 = InStr(1, S, REPLACE_STRING5, CompareMethod.Text)
        If i1 = 0 Then GoTo ExitProc1
        S = Left(S, i1 - 1) & REPLACE_CHR7 & Mid(S, i1 + 2)
        GoTo NextConst5
ExitProc1:

        ' Group marks are removed last, after all codes inside them are gone.
        S = Replace(S, REPLACE_CHR8, CHR_SPACE)
        S = Replace(S, REPLACE_CHR9, CHR_SPACE)

        StringTexts = S

        UnformatMtext = StringTexts
    End Function
    ''' <summary>
    ''' Draws every laid-out line with the current model-view matrix moved to Origin and rotated by
    ''' Angle X, then Y, then Z (degrees). Needs RegenTextData and BBoxupdate to have run, since it
    ''' reads line data and Points(3).
    ''' </summary>
    Overrides Sub drawalt()
        If Me.UnformattedText IsNot Nothing Then
            Gl.glPushMatrix()
            'MODEL VIEW MATRIX ANA noktaya çekiliyor.
            If Me.Scale.X < 0.0 Then
                Gl.glTranslatef(CSng(Me.Origin.X + Me.MLineWidth), CSng(Me.Origin.Y), CSng(Me.Origin.Z))
            Else
                Gl.glTranslatef(CSng(Me.Origin.X), CSng(Me.Origin.Y), CSng(Me.Origin.Z))
            End If

            Gl.glRotated(Me.Angle.X, 1, 0, 0)
            Gl.glRotated(Me.Angle.Y, 0, 1, 0)
            Gl.glRotated(Me.Angle.Z, 0, 0, 1)

            ' Filled text switches front faces to fill mode; it is set back to line mode at the
            ' end unless the entity is selected.
            If Me._Filled Then
                Gl.glPolygonMode(Gl.GL_FRONT, Gl.GL_FILL)
            End If
            ai = 0.0
            Dim str() As String = Me.UnformattedText.Split(CChar(Chr(13)))

            Dim z As Object = FontCollections(TextStylesInfo.getdefaultfont)
            Dim cadfont As FontConnectionInfo = CType(z, FontConnectionInfo)
            ' The two caret positions may be in either order; they are sorted so the highlight
            ' test in HarfYaz can use one range.
            If Me.EditMode = True Then
                FormatBaslangic = Me.BeamPos
                FormatSonu = Me.BeamPos2
                If FormatBaslangic > FormatSonu Then
                    FormatBaslangic = Me.BeamPos2
                    FormatSonu = Me.BeamPos
                End If
            End If

            Me.Points0.X = Me.Points(3).X
            Me.Points0.Y = Me.Points(3).Y
            hatay = Me.Points0.Y
            CurrenChar = 0
            If Me.satirlarrMText(0).Text IsNot Nothing Then
                For i = 0 To Me.satirlarrMText.Count - 1
                    ' hatay drops by the line height before the line is drawn, so each line sits
                    ' on its own bottom edge below the previous one.
                    hatay = hatay - Me.satirlarrMText(i).Height
                    ai = Me.Points0.X
                    ' Centred lines start half the free width in, right-aligned lines the whole
                    ' free width in. Example: MLineWidth 10, line width 6, TopCenter: start =
                    ' Points(3).X + 2.
                    Select Case Me.AttachmentPoint
                        Case AttachmentPointStyle.TopCenter, AttachmentPointStyle.MiddleCenter, AttachmentPointStyle.BottomCenter
                            ai = ai + (Me.MLineWidth - Me.satirlarrMText(i).Width) / 2.0
                        Case AttachmentPointStyle.TopRight, AttachmentPointStyle.MiddleRight, AttachmentPointStyle.BottomRight
                            ai = ai + (Me.MLineWidth - Me.satirlarrMText(i).Width)
                    End Select
                    ' A MiddleCenter switch from the text adds the same half gap again; with
                    ' TopCenter above that makes the example shift 4.
                    Select Case attachment
                        Case AttachmentPointStyle.MiddleCenter
                            ai = ai + (Me.MLineWidth - Me.satirlarrMText(i).Width) / 2.0
                        Case AttachmentPointStyle.MiddleLeft

                        Case AttachmentPointStyle.MiddleRight

                    End Select
                    ' Every character, paragraph marks included, raises CurrenChar, keeping it
                    ' equal to the index RegenTextData used for the same character in
                    ' unformattedinfo.
                    For j = 1 To Me.satirlarrMText(i).Text.Length
                        Dim sch As String = Mid(Me.satirlarrMText(i).Text, j, 1)
                        CurrenChar = CurrenChar + 1
                        ' A paragraph mark is drawn as a space, so it only advances ai by the
                        ' space width.
                        If sch = REPLACE_CHR2 Then
                            sch = REPLACE_STRING14
                        End If
                        ' Default-font characters take the layer colour when the entity colour
                        ' index is 256, else the entity colour. When ColorDrawing is set no colour
                        ' is issued and the colour already current in OpenGL is used.
                        If Me.unformattedinfo(CurrenChar) = -1 Then
                            If ColorDrawing = False Then
                                If Me._Color.Index = 256 Then
                                    Gl.glColor3f(CSng(Me._Layer.color.gl_r), CSng(Me._Layer.color.gl_g), CSng(Me._Layer.color.gl_b))
                                Else
                                    Gl.glColor3f(CSng(Me._Color.gl_r), CSng(Me._Color.gl_g), CSng(Me._Color.gl_b))
                                End If
                            End If
                            ' Passing Nothing as the style makes HarfYaz use TextStyle's
                            ' bold/italic and underline flags; the size is FontSize × 0.8 without
                            ' Scale.X.
                            HarfYaz(sch, cadfont, Nothing, CDbl(Me.FontSize) * 0.8)
                        Else
                            Dim style1 As MTextLineStyle = Me.kelimebloklari.Item(Me.unformattedinfo(CurrenChar))
                            If ColorDrawing = False Then
                                ' Style colour indices 256 and 0 both fall back to the layer
                                ' colour.
                                If style1.Color.Index = 256 Or style1.Color.Index = 0 Then
                                    Gl.glColor3f(CSng(Me._Layer.color.gl_r), CSng(Me._Layer.color.gl_g), CSng(Me._Layer.color.gl_b))
                                Else
                                    Gl.glColor3f(CSng(style1.Color.gl_r), CSng(style1.Color.gl_g), CSng(style1.Color.gl_b))
                                End If
                            End If
                            ' Styled glyphs are sized as style factor × FontSize × Scale.X × 0.8,
                            ' the same product RegenTextData used for widths and heights.
                            HarfYaz(sch, style1.Fonts, style1, style1.FontSize * Me.FontSize * Me.Scale.X * 0.8)

                        End If
                    Next j
                Next i
            End If

            If Me._Filled = True And Me.Selected = False Then
                Gl.glPolygonMode(Gl.GL_FRONT, Gl.GL_LINE)
            End If

            Gl.glPopMatrix()
        End If

    End Sub
    ''' <summary>
    ''' Adds style blocks carrying the given bold, italic, size, font and colour. Text with no ';'
    ''' becomes one block whose Linewidth and LineHeight come from GetTextWidth.
    ''' </summary>
    Sub KelimeBlokEkle(ByVal text1 As String, ByVal bo As Boolean, ByVal it As Boolean, ByVal fsize1 As Double, ByVal fonts1 As FontConnectionInfo, ByVal color1 As AciColor)
        If text1 <> CHR_SPACE Then
            Dim z As String() = text1.Split(CChar(";"))
            If z.Length = 1 Then
                Dim mtextStyle As New MTextLineStyle
                mtextStyle.Text = text1
                mtextStyle.Bold = bo
                mtextStyle.Italic = it
                mtextStyle.FontSize = fsize1
                mtextStyle.Fonts = fonts1
                mtextStyle.Color = color1
                Dim vec0 As Vector = GetTextWidth(text1, fonts1, fsize1)

                mtextStyle.Linewidth = vec0.X
                mtextStyle.LineHeight = vec0.Y
                Me.kelimebloklari.Add(mtextStyle)
                Exit Sub
            End If
            For i = 1 To z.Length
                Dim imax As Integer = InStr(i, z(i), REPLACE_STRING5, CompareMethod.Text)
                If imax <> 0 Then
                    Dim t As String = Mid(z(i), i, imax - i) & REPLACE_CHR2
                    Dim mtextStyle As New MTextLineStyle
                    mtextStyle.Text = t
                    mtextStyle.Bold = bo
                    mtextStyle.Italic = it
                    mtextStyle.FontSize = fsize1
                    mtextStyle.Fonts = fonts1
                    mtextStyle.Color = color1

                    Dim vec0 As Vector = GetTextWidth(text1, fonts1, fsize1)
                    mtextStyle.Linewidth = vec0.X
                    mtextStyle.LineHeight = vec0.Y
                    Me.kelimebloklari.Add(mtextStyle)
                    i = imax + 1
                Else
                    Dim t As String = Mid(z(i), i, z(i).Length - i + 1)
                    Dim mtextStyle As New MTextLineStyle
                    mtextStyle.Text = t
                    mtextStyle.Bold = bo
                    mtextStyle.Italic = it
                    mtextStyle.FontSize = fsize1
                    mtextStyle.Fonts = fonts1
                    mtextStyle.Color = color1
                    Dim vec0 As Vector = GetTextWidth(text1, fonts1, fsize1)
                    mtextStyle.Linewidth = vec0.X
                    mtextStyle.LineHeight = vec0.Y
                    Me.kelimebloklari.Add(mtextStyle)
                    Exit Sub
                End If
            Next i
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds all derived text data from textStr: the style list, UnformattedText with its
    ''' per-character style map, and the wrapped lines. BBoxupdate and regen must follow for the box
    ''' and display list to match. Any exception is shown in a message box and swallowed, leaving
    ''' the data partly rebuilt.
    ''' </summary>
    Sub RegenTextData()
        Try
            ' A fresh list each time: style indices in unformattedinfo are only valid against the
            ' list built in the same pass.
            Me.kelimebloklari = Nothing
            Me.kelimebloklari = New List(Of MTextLineStyle)
            Dim style0 As New MTextLineStyle
            style0.Bold = False
            style0.Italic = False
            style0.FontSize = 1
            style0.Fonts = Me.TextStyle.SetCadFont
            style0.Color = Me._Color
            style0.Underline = Me.TextStyle.isUnderline
            style0.StrikeOut = Me.TextStyle.isStrikeout
            Me.kelimebloklari.Add(style0)
            Dim ss As String = CHR_SPACE
            Dim sonkarakterno As Integer = 1
            ' Text without an opening group mark is wrapped as one group, so the parse loop below
            ' always finds a closing REPLACE_CHR9.
            If Me.textStr.Contains(REPLACE_CHR8) = False Then Me.textStr = FONT_MARK_STRING2 & Me.textStr & REPLACE_CHR9

            ' When the first closing mark comes before the first opening mark, another opener is
            ' put in front so that closing mark gets a partner.
            If Me.textStr.Contains(REPLACE_CHR9) Then
                Dim kapa1 As Integer = InStr(Mid(Me.textStr, 1, Me.textStr.Length), REPLACE_CHR9, CompareMethod.Text)
                Dim kapa2 As Integer = InStr(Mid(Me.textStr, 1, Me.textStr.Length - 1), REPLACE_CHR8, CompareMethod.Text)
                If Not Me.textStr.Contains(REPLACE_CHR8) Or kapa2 > kapa1 Then
                    Me.textStr = FONT_MARK_STRING2 & Me.textStr
                End If
            End If
            Dim MText0 As String = Me.textStr
            ' Each long-code escape is turned into one Unicode character: of the six characters
            ' after the escape's first character, the last four are read as hex. Example: digits
            ' 0041 give 65, the letter A.
            If Me.textStr.Contains(LONG_CODE_MARK_STRING) Then
                For i = 1 To Me.textStr.Count - 1
                    ss = Mid(Me.textStr, i, 2)
                    If ss = LONG_CODE_MARK_STRING Then
                        Dim unicode_degeri As Integer = Integer.Parse(Mid(Me.textStr, i + 1, 6).Substring(2), NumberStyles.HexNumber)
                        MText0 += ChrW(unicode_degeri)
                        ' Skips the six characters of the escape; with the loop's own step the
                        ' scan resumes after them.
                        i += 6
                        sonkarakterno = i
                    Else
                        MText0 += Mid(Me.textStr, i, 1)
                    End If
                Next i
                ' The loop stops one character short of the end, so the last two characters are
                ' appended when the last escape did not already cover them.
                If sonkarakterno < Me.textStr.Length Then MText0 += Right(Me.textStr, 2)
                If MText0 <> CHR_SPACE Then Me.textStr = MText0
            End If
            Me.fstyleStalik = False
            Me.fstyleItalic = False
            Me.FColor = Me._Color
            Dim fsizekatsayi As Double = CDbl(Me.FontSize)
            Dim fsize As Double = 1.0
            Dim fonts1 As FontConnectionInfo = Me.TextStyle.SetCadFont
            Dim MTextstring1 As String = Me.textStr

            ' REPLACE_STRING5 becomes the paragraph mark vbCr, so the Split on Chr(13) below
            ' breaks paragraphs there.
            MTextstring1 = MTextstring1.Replace(REPLACE_STRING5, REPLACE_CHR2)

            ' With FONT_COMMANDswitch_B present, E, D or F (checked in that order) sets Bottom,
            ' Middle or Top centre and is removed. Without it, C, G and H are tested in turn, so H
            ' wins over G and G over C.
            If MTextstring1.Contains(FONT_COMMANDswitch_B) Then
                If MTextstring1.Contains(FONT_COMMANDswitch_E) Then
                    Me.attachment = AttachmentPointStyle.BottomCenter
                    MTextstring1 = MTextstring1.Replace(FONT_COMMANDswitch_E, CHR_SPACE)
                ElseIf MTextstring1.Contains(FONT_COMMANDswitch_D) Then
                    Me.attachment = AttachmentPointStyle.MiddleCenter
                    MTextstring1 = MTextstring1.Replace(FONT_COMMANDswitch_D, CHR_SPACE)
                ElseIf MTextstring1.Contains(FONT_COMMANDswitch_F) Then
                    Me.attachment = AttachmentPointStyle.TopCenter
                    MTextstring1 = MTextstring1.Replace(FONT_COMMANDswitch_F, CHR_SPACE)
                End If
            Else
                If MTextstring1.Contains(FONT_COMMANDswitch_C) Then
                    Me.attachment = AttachmentPointStyle.MiddleCenter
                End If
                If MTextstring1.Contains(FONT_COMMANDswitch_G) Then
                    Me.attachment = AttachmentPointStyle.MiddleRight
                End If
                If MTextstring1.Contains(FONT_COMMANDswitch_H) Then
                    Me.attachment = AttachmentPointStyle.MiddleLeft
                End If

            End If
            MTextstring1 = MTextstring1.Replace(FONT_COMMANDswitch_C, CHR_SPACE)
            MTextstring1 = MTextstring1.Replace(FONT_COMMANDswitch_G, CHR_SPACE)
            MTextstring1 = MTextstring1.Replace(FONT_COMMANDswitch_H, CHR_SPACE)
            MTextstring1 = MTextstring1.Replace(FONT_COMMANDswitch_I, CHR_SPACE)

            MTextstring1 = MTextstring1.Replace(REPLACE_STRING2, CHR_SPACE)
            MTextstring1 = MTextstring1.Replace(FONT_COMMANDswitch_K, CHR_SPACE)
            Me.UnformattedText = CHR_SPACE
            ' Every character starts on style 0 until fontayristir assigns its run's index; the
            ' 200 spare entries cover text added by the parse.
            ReDim Me.unformattedinfo(MTextstring1.Length + 200)
            For i = 0 To Me.unformattedinfo.Count - 1
                unformattedinfo(i) = 0
            Next
            Dim i1 As Integer = 1
            ' Each pass handles text before the next FONT_CHR as plain text, then parses the code
            ' group up to the first closing mark and cuts the string after it; with no FONT_CHR
            ' left, the rest is plain text.
            Do While MTextstring1.Length <> 0
                Dim j As Integer = InStr(MTextstring1, FONT_CHR, CompareMethod.Text)
                If j = 0 Then
                    Me.UnformattedText += Left(MTextstring1, MTextstring1.Length)
                    Exit Do
                End If
                Dim txt As String = Mid(MTextstring1, i1, j - 1)
                ' Plain text starting with the style selector is dropped instead of added.
                If i1 <= j - 1 And Left(txt, 2) <> FONT_iSTYLE_SELECTOR Then Me.UnformattedText += txt

                Dim i2 As Integer = InStr(MTextstring1, REPLACE_CHR9, CompareMethod.Text)
                ' Size, bold, italic, colour, underline and strikeout are reset for each group,
                ' but fonts1 is not, so a font chosen in one group carries into the next.
                fsize = 1.0

                Me.fstyleStalik = False
                Me.fstyleItalic = False
                Me.FColor = Me.Color
                Me.fstyleUnderline = False
                Me.fstyleStrikeout = False
                Dim i22 As Integer = i2 - j - 1
                Dim fontaystir22 As String
                If i22 > 0 Then
                    fontaystir22 = Mid(MTextstring1, j + 1, i22)
                    Do
                        ' A group holding several font commands is cut before each later one, and
                        ' each part is parsed on its own. ytr is found in the text without its
                        ' first character, so the first ytr characters are exactly the text before
                        ' that font command.
                        Dim ytr As Integer = InStr(Mid(fontaystir22, 2, fontaystir22.Length - 2), FONT_COMMAND_F, CompareMethod.Text)
                        If ytr = 0 Then
                            Call fontayristir(fontaystir22, fonts1, fsize)
                            Exit Do
                        End If
                        Dim sadecetext As String = Mid(fontaystir22, 1, ytr)
                        Call fontayristir(sadecetext, fonts1, fsize)
                        fontaystir22 = Mid(fontaystir22, ytr + 1, fontaystir22.Length - ytr)
                    Loop
                End If
                MTextstring1 = Mid(MTextstring1, i2 + 1, MTextstring1.Length - j - 1)
                i1 = 1
            Loop
            ' Resized to the final text length plus spare room; existing style indices are kept.
            ReDim Preserve Me.unformattedinfo(Me.UnformattedText.Length + 200)

            Dim list1() As String = Me.UnformattedText.Split(Chr(13))
            Me.SatirSayisi = -1
            Dim currentcharno As Integer = 0
            ReDim satirlarrMText(0)
            Dim sonkelime As String = CHR_SPACE
            Dim temp As Double = Me.MLineWidth
            ' A zero wrap width becomes a very large one, so each paragraph stays on a single
            ' line.
            If temp = 0.0 Then temp = 1000000.0
            Dim sonwidh As Double
            For i = 0 To list1.Count - 1
                Me.ai = 0.0
                sonwidh = 0.0
                ' Words are split on spaces and each word but the last gets a separator space
                ' back, so the characters counted here match UnformattedText one for one.
                Dim list2() As String = list1(i).Split(CChar(" "))
                sonkelime = CHR_SPACE
                For j = 0 To list2.Count - 1
                    If list2(j) = CHR_SPACE Then list2(j) = REPLACE_STRING14
                    Dim w As Double = 0.0
                    Dim h As Double = 0.0
                    Dim sonkelime2 As String = list2(j)

                    If j < list2.Count - 1 Then sonkelime2 += REPLACE_STRING14

                    For i1 = 1 To sonkelime2.Length
                        ss = Mid(sonkelime2, i1, 1)
                        currentcharno = currentcharno + 1
                        ' Paragraph marks add no width or height. Each other character adds its
                        ' glyph width, and the word height is the largest (line spacing + descent)
                        ' × sizes × MlineSpacing × Scale.X × 0.8 among its characters.
                        If ss <> REPLACE_CHR2 Then
                            If Me.unformattedinfo(currentcharno) = -1 Then
                                w += Me.GetHarfwidth(ss, fonts1, Me.FontSize * 0.8, False, False)
                                If h < (fonts1.FontLineSpacing + fonts1.CellDescent) * Me.FontSize * Me.MlineSpacing * Me.Scale.X * 0.8 Then
                                    h = (fonts1.FontLineSpacing + fonts1.CellDescent) * Me.FontSize * Me.MlineSpacing * Me.Scale.X * 0.8
                                End If
                            Else
                                Dim mstyle As MTextLineStyle = Me.kelimebloklari.Item(Me.unformattedinfo(currentcharno))
                                ' A font reporting no line spacing gets a fixed value here, before
                                ' the height below uses it.
                                If mstyle.Fonts.FontLineSpacing = 0 Then mstyle.Fonts.FontLineSpacing = 1.3521161417322833
                                w += Me.GetHarfwidth(ss, mstyle.Fonts, mstyle.FontSize * Me.FontSize * 0.8, mstyle.Bold, mstyle.Italic)
                                If h < (mstyle.Fonts.FontLineSpacing + mstyle.Fonts.CellDescent) * mstyle.FontSize * Me.FontSize * Me.MlineSpacing * Me.Scale.X * 0.8 Then
                                    h = (mstyle.Fonts.FontLineSpacing + mstyle.Fonts.CellDescent) * mstyle.FontSize * Me.FontSize * Me.MlineSpacing * Me.Scale.X * 0.8
                                End If
                            End If

                        End If
                    Next i1
                    ' A word that would pass the wrap width closes the current line with the words
                    ' already on it. Example: width 10, line at 8, word of 3: 11 > 10, so the line
                    ' is kept at width 8 and the word starts a new line at 0, then ai becomes 3.
                    If w + Me.ai > temp Then
                        Me.SatirSayisi += 1
                        ReDim Preserve satirlarrMText(Me.SatirSayisi)
                        satirlarrMText(Me.SatirSayisi).Height = sonwidh
                        satirlarrMText(Me.SatirSayisi).Width = Me.ai
                        satirlarrMText(Me.SatirSayisi).Text = sonkelime
                        sonkelime = CHR_SPACE
                        Me.ai = 0.0
                        sonwidh = 0.0

                    End If
                    Me.ai += w
                    sonkelime += sonkelime2
                    If sonwidh < h Then sonwidh = h
                Next
                ' A paragraph with any height is flushed as a line; every paragraph but the last
                ' gets its vbCr back, so CurrenChar in the walkers counts it.
                If sonwidh > 0.0 Then
                    Me.SatirSayisi += 1
                    ReDim Preserve satirlarrMText(Me.SatirSayisi)
                    satirlarrMText(Me.SatirSayisi).Height = sonwidh
                    satirlarrMText(Me.SatirSayisi).Width = Me.ai
                    satirlarrMText(Me.SatirSayisi).Text = sonkelime
                    If i <> list1.Count - 1 Then
                        satirlarrMText(Me.SatirSayisi).Text += REPLACE_CHR2
                    End If


                End If

            Next i

            ' No line was added at all (empty text): a single space line is made, its height from
            ' the style of the last character counted, without the 0.8 factor used above.
            If satirlarrMText(satirlarrMText.Count - 1).Text Is Nothing Then
                Dim lastMTextLineStyle As MTextLineStyle = Me.kelimebloklari.Item(unformattedinfo(currentcharno))
                sonwidh = (lastMTextLineStyle.Fonts.FontLineSpacing + lastMTextLineStyle.Fonts.CellDescent) * _
                lastMTextLineStyle.FontSize * Me.FontSize * Me.MlineSpacing * Me.Scale.X
                Me.SatirSayisi += 1
                ReDim Preserve satirlarrMText(Me.SatirSayisi)
                satirlarrMText(Me.SatirSayisi).Height = sonwidh
                satirlarrMText(Me.SatirSayisi).Width = Me.ai
                satirlarrMText(Me.SatirSayisi).Text = REPLACE_STRING14
            End If
            ' A last line ending in a paragraph mark means the final paragraph was empty; it gets
            ' its own space line so the box and caret walk include it.
            If satirlarrMText(satirlarrMText.Count - 1).Text.Contains(REPLACE_CHR2) Then
                Dim lastMTextLineStyle As MTextLineStyle = Me.kelimebloklari.Item(unformattedinfo(currentcharno))
                sonwidh = (lastMTextLineStyle.Fonts.FontLineSpacing + lastMTextLineStyle.Fonts.CellDescent) * _
                lastMTextLineStyle.FontSize * Me.FontSize * Me.MlineSpacing * Me.Scale.X
                Me.SatirSayisi += 1
                ReDim Preserve satirlarrMText(Me.SatirSayisi)
                satirlarrMText(Me.SatirSayisi).Height = sonwidh
                satirlarrMText(Me.SatirSayisi).Width = Me.ai
                satirlarrMText(Me.SatirSayisi).Text = REPLACE_STRING14
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Writes textStr back from UnformattedText and the per-character styles: characters with style
    ''' -1 are copied as they are, and each run of characters sharing one style index is written in
    ''' one group opened with REPLACE_CHR8 and closed with REPLACE_CHR9 when it needs any codes.
    ''' </summary>
    Sub stringUpdate()
        Dim s1 As String = CHR_SPACE
        Dim bold As Integer = 0
        Dim italic As Integer = 0
        Dim fontstyle As Integer = 0
        Dim kelimebası As Boolean = False
        For i = 1 To Me.UnformattedText.Length
            ' Stops when the text is longer than the style map.
            If i > Me.unformattedinfo.Count - 1 Then Exit For
            Dim ascii As String = Mid(Me.UnformattedText, i, 1)
            Dim satırno As Integer = Me.unformattedinfo(i)
            If satırno = -1 Then
                s1 += ascii
            Else
                Dim lastMTextLineStyle As MTextLineStyle = Me.kelimebloklari.Item(satırno)
                kelimebası = False
                ' A space never opens a group or writes codes; it is only copied as part of the
                ' run.
                If ascii <> REPLACE_STRING14 Then
                    If lastMTextLineStyle.Bold = True Then bold = 1 Else bold = 0
                    If lastMTextLineStyle.Italic = True Then italic = 1 Else italic = 0
                    If lastMTextLineStyle.Bold = True And lastMTextLineStyle.Italic = True Then bold = 1 : italic = 1

                    ' Style numbers follow System.Drawing.FontStyle bits, Bold = 1 and Italic = 2,
                    ' so they can be compared with TextStyle.FontStyle. Example: bold only gives
                    ' 1; against a Regular text style the font code is written with flags 1 and 0.
                    If bold = 0 And italic = 0 Then
                        fontstyle = 0
                    ElseIf bold = 1 And italic = 0 Then
                        fontstyle = 1
                    ElseIf bold = 0 And italic = 1 Then
                        fontstyle = 2
                    ElseIf bold = 1 And italic = 1 Then
                        fontstyle = 3
                    End If

                    If lastMTextLineStyle.Fonts.FontName <> Me.TextStyle.SetCadFont.FontName Or CInt(Me.TextStyle.FontStyle) <> fontstyle Then

                        If lastMTextLineStyle.Bold = True Then bold = 1 Else bold = 0
                        If lastMTextLineStyle.Italic = True Then italic = 1 Else italic = 0
                        s1 += REPLACE_CHR8
                        kelimebası = True
                        s1 += FONT_COMMAND_F & lastMTextLineStyle.Fonts.FontName & FONT_SEPERATOR_CHR2 & CStr(bold) & FONT_SEPERATOR_CHR3 & CStr(italic) & FONT_SEPERATOR_CHR4
                    End If
                    If lastMTextLineStyle.Color.Index <> Me._Color.Index Then
                        If Not kelimebası Then
                            s1 += REPLACE_CHR8 : kelimebası = True
                        End If
                        s1 += FONT_COMMAND_COLOR & CStr(lastMTextLineStyle.Color.Index) & FONT_ENDING_CHR
                    End If
                    ' Size factors 0 and 1 count as "base size" and write no height code; the
                    ' decimal point is written as a comma, the form fontayristir reads back.
                    If lastMTextLineStyle.FontSize <> Me.TextStyle.FontSize And lastMTextLineStyle.FontSize <> 0 And lastMTextLineStyle.FontSize <> 1 Then
                        If Not kelimebası Then
                            s1 += REPLACE_CHR8 : kelimebası = True
                        End If
                        Dim dts As String = CStr(lastMTextLineStyle.FontSize)
                        s1 += FONT_COMMAND_HEIGHT & dts.Replace(DECIMAL_SEPERATOR_DOT, DECIMAL_SEPERATOR_COMMA) & FONT_COMMAND_HEIGHT_END
                    End If
                    If lastMTextLineStyle.Underline = True Then
                        If Not kelimebası Then
                            s1 += REPLACE_CHR8 : kelimebası = True
                        End If
                        s1 += FONT_UKRF_STRING
                    End If
                    If lastMTextLineStyle.StrikeOut = True Then
                        If Not kelimebası Then
                            s1 += REPLACE_CHR8 : kelimebası = True
                        End If
                        s1 += FONT_COMMAND_STRIKE
                    End If
                End If
                Dim sq As Integer = i
                ' Extends the run while the next characters share the style index, then i jumps to
                ' its end so the loop's step lands on the first character after it.
                For j = i + 1 To Me.UnformattedText.Length
                    If Me.unformattedinfo(j) <> satırno Or j = Me.UnformattedText.Length Then Exit For
                    sq = j
                Next j
                s1 += Mid(Me.UnformattedText, i, sq - i + 1)
                If kelimebası Then
                    s1 += REPLACE_CHR9
                End If
                i = sq
                kelimebası = False
            End If
        Next i
        Me.textStr = s1
    End Sub
    ''' <summary>
    ''' Width is the sum of glyph advances × FontSize1; characters with no glyph in the font add
    ''' nothing. Height is (line spacing + descent) × FontSize1. Example: advances 0.6 and 0.7 at
    ''' size 2 give width 2.6.
    ''' </summary>
    Function GetTextWidth(ByVal Text1 As String, ByVal Font1 As FontConnectionInfo, ByVal FontSize1 As Double) As Vector
        Dim temp1 As Double = 0.0
        Dim maxascii As Integer = Len(Text1)

        For i = 1 To maxascii
            Dim harf As String = Mid(Text1, i, 1)
            Dim value0 As Integer = AscW(harf)
            Dim value As Integer = Asc(harf)
            ' Swapping in AscW when the two codes differ means the key always uses the Unicode
            ' code of the character.
            If value0 <> value Then
                value = value0
            End If
            If Font1.Fontlar.Contains(FONT_NO_ECONOMIC + CStr(value)) Then
                Dim f As Fonts = CType(Font1.Fontlar(FONT_NO_ECONOMIC + CStr(value)), Fonts)

                If f IsNot Nothing Then
                    temp1 = temp1 + f.BBoxGen.X * FontSize1
                End If
            End If
        Next i

        Return New Vector(temp1, (Font1.FontLineSpacing + Font1.CellDescent) * FontSize1, 0.0)
    End Function

    ''' <summary>
    ''' Parses one code segment, updating the ByRef font and size and the run flags, and appends any
    ''' text it carries to UnformattedText with a new style entry. The size stays changed for later
    ''' segments of the same group.
    ''' </summary>
    Sub fontayristir(ByVal FontStr As String, ByRef fonts1 As FontConnectionInfo, ByRef fsizeKatsayi As Double)
        Dim s() As String = FontStr.Split(CChar(";"))
        If s.Length = 0 Then
            ReDim s(0)
            s(0) = FontStr
        End If
        For k = 0 To s.Length - 1
            Dim harf0 As String = CHR_SPACE
            Dim sf As String = Left(s(k), 2)
            ' A font command split on '|': a single part is taken as text; three or more parts
            ' give bold (second part not J1), italic (third part not J) and the font looked up by
            ' name, falling back to the default font.
            If sf = FONT_COMMAND_F Then
                Dim str3() As String = Right(s(k), s(k).Length - 2).Split(CChar("|"))
                If str3.Count = 1 Then harf0 = str3(0)
                If str3.Count > 2 Then
                    If str3(1) = FONT_COMMANDswitch_J1 Then
                        fstyleStalik = False
                    Else
                        fstyleStalik = True
                    End If
                    If str3(2) = FONT_COMMANDswitch_J Then
                        fstyleItalic = False
                    Else
                        fstyleItalic = True
                    End If
                    Dim s2 As String = str3(0)
                    If FontCollections.Contains(s2) Then
                        fonts1 = CType(FontCollections(s2), FontConnectionInfo)
                    Else
                        fonts1 = CType(FontCollections(TextStylesInfo.getdefaultfont), FontConnectionInfo)
                    End If
                End If
            Else
                harf0 = CHR_SPACE
                Dim harf1 As String = s(k)
                ' Text before the first backslash is kept as text; the rest is split on
                ' backslashes and each piece is picked by its first character.
                If Left(harf1, 1) <> FONT_MARK_STRING Then
                    Dim i7 As Integer = InStr(harf1, FONT_MARK_STRING, CompareMethod.Text)
                    If i7 <> 0 Then
                        harf0 += Mid(harf1, 1, i7 - 1)
                        harf1 = Mid(harf1, i7, harf1.Length - i7 + 1)
                    Else
                        harf0 += harf1
                        harf1 = CHR_SPACE
                    End If
                End If
                If harf1 <> CHR_SPACE Then
                    Dim s0() As String = harf1.Split(CChar("\"))
                    For m = 0 To s0.Count - 1
                        If s0(m) <> CHR_SPACE Then
                            Dim ss As String = Left(s0(m), 1)
                            Select Case ss
                                ' VB cases do not fall through: these codes are skipped, and only
                                ' FONT_UZUNKTXTNOP sets the size.
                                Case FONT_UZUNKTXTN
                                Case FONT_COMMAND_E
                                Case FONT_COMMAND_A
                                Case FONT_COMMAND_D1
                                Case FONT_COMMAND_D
                                Case REPLACE_CODE_2
                                Case FONT_COMMAND_K
                                Case FONT_COMMAND_F1
                                Case FONT_COMMAND_C
                                Case FONT_UZUNKTXTNOP
                                    ' Drops the code character and the last character, turns ','
                                    ' into '.', and converts. Example: a piece of code, 1,5 and
                                    ' one closing character gives 1.5.
                                    fsizeKatsayi = CDbl(Replace(Mid(s0(m), 2, s0(m).Length - 2), DECIMAL_SEPERATOR_COMMA, DECIMAL_SEPERATOR_DOT, 1, -1, CompareMethod.Binary))
                                Case FONT_COMMANDswitch_D1
                                    fstyleUnderline = True
                                    ' Underline and strikeout switches change the flag and keep
                                    ' the rest of the piece as text.
                                    If s0(m).Length > 1 Then harf0 += Right(s0(m), s0(m).Length - 1)
                                Case FONT_COMMANDswitch_E1
                                    fstyleUnderline = False
                                    If s0(m).Length > 1 Then harf0 += Right(s0(m), s0(m).Length - 1)
                                Case FONT_COMMANDswitch_G1
                                    fstyleStrikeout = True
                                    If s0(m).Length > 1 Then harf0 += Right(s0(m), s0(m).Length - 1)
                                Case FONT_COMMANDswitch_H1
                                    fstyleStrikeout = False
                                    If s0(m).Length > 1 Then harf0 += Right(s0(m), s0(m).Length - 1)
                                Case REPLACE_CODE_6
                                    ' The rest of the piece is read as a colour index and becomes
                                    ' the run colour.
                                    Dim ii1 As Short = CShort(Right(s0(m), s0(m).Length - 1))
                                    Me.FColor = New AciColor(ii1)
                                Case Else
                                    harf0 += s0(m)
                            End Select
                        End If
                    Next
                End If
            End If

            ' Example: UnformattedText of length 5 and run text "abc" give value 6; the new style
            ' index is written to entries 6, 7 and 8.
            If harf0 <> CHR_SPACE Then
                Dim value As Integer = Me.UnformattedText.Length + 1
                Me.UnformattedText += harf0
                Dim mstyle As New MTextLineStyle
                mstyle.Bold = fstyleStalik
                mstyle.Italic = fstyleItalic
                mstyle.FontSize = fsizeKatsayi
                mstyle.Fonts = fonts1
                mstyle.Color = Me.FColor
                mstyle.Underline = fstyleUnderline
                mstyle.StrikeOut = fstyleStrikeout
                Me.kelimebloklari.Add(mstyle)
                Dim value1 As Integer = Me.kelimebloklari.Count - 1
                For i = value To Me.UnformattedText.Length
                    Me.unformattedinfo(i) = value1
                Next
            End If


        Next k

    End Sub
    ''' <summary>
    ''' Draws one glyph at (ai, hatay), adds its underline, strikeout, selection highlight and
    ''' caret, and advances ai by the glyph's width. Glyph sets are chosen by a name prefix for
    ''' bold, italic or both.
    ''' </summary>
    Sub HarfYaz(ByVal Text1 As String, ByVal FontSetcad As FontConnectionInfo, ByVal mtextlinestyle1 As MTextLineStyle, ByVal Fontsize1 As Double)
        Dim stylename As String = CHR_SPACE
        Dim styleunderline As Boolean
        Dim stylestrikeout As Boolean


        ' A style with no colour is the base style, so bold and italic come from
        ' TextStyle.FontStyle; a combination other than the four listed, such as bold with
        ' underline, uses the regular glyphs.
        If Not mtextlinestyle1.Color Is Nothing Then
            If mtextlinestyle1.Bold = True And mtextlinestyle1.Italic = True Then
                stylename = REPLACE_CODE_6
            ElseIf mtextlinestyle1.Bold = True And mtextlinestyle1.Italic = False Then
                stylename = FONT_BOLD_STYLE
            ElseIf mtextlinestyle1.Bold = False And mtextlinestyle1.Italic = True Then
                stylename = REPLACE_STRING16
            End If
            styleunderline = mtextlinestyle1.Underline
            stylestrikeout = mtextlinestyle1.StrikeOut
        Else
            Select Case Me.TextStyle.FontStyle
                Case System.Drawing.FontStyle.Regular

                Case System.Drawing.FontStyle.Bold
                    stylename = FONT_BOLD_STYLE
                Case System.Drawing.FontStyle.Italic
                    stylename = REPLACE_STRING16
                Case System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic
                    stylename = REPLACE_CODE_6
                Case System.Drawing.FontStyle.Strikeout

                Case System.Drawing.FontStyle.Underline

            End Select
            styleunderline = Me.TextStyle.isUnderline
            stylestrikeout = Me.TextStyle.isStrikeout
        End If
        Dim startpok As Double
        Dim Startposy As Double
        Dim width1 As Double

        ' A space draws nothing and advances 0.3 × size. Example: size 2 moves ai by 0.6.
        If Text1 = REPLACE_STRING14 Then
            startpok = Me.ai
            width1 = 0.3 * Fontsize1
            Startposy = Me.hatay
            Me.ai = Me.ai + width1
        End If
        If Text1 <> REPLACE_STRING14 Then
            Dim value0 As Integer = AscW(Text1)
            Dim value As Integer = Asc(Text1)
            If value0 <> value Then
                value = value0
            End If
            If FontSetcad.Fontlar.Contains(stylename + FONT_NO_ECONOMIC + CStr(value)) Then
                Dim f As Fonts = CType(FontSetcad.Fontlar(stylename + FONT_NO_ECONOMIC + CStr(value)), Fonts)
                ' The glyph object holds its own position, so x and y are set right before it is
                ' drawn.
                f.x = Me.ai
                f.y = Me.hatay
                ' startpok is the left edge of the glyph's ink (its BBox1 offset added) and width1
                ' its advance; the underline, strikeout, highlight and caret below use both.
                startpok = f.x + f.BBox1.X * Fontsize1
                Startposy = Me.hatay
                width1 = f.BBoxGen.X * Fontsize1

                f.z = 0.0
                ' Single-line fonts are always drawn plainly; filled text is drawn filled with an
                ' outline added when selected, and other text as outlines only.
                If f.SingleLine Then
                    f.Draw(0, Fontsize1, Fontsize1)
                ElseIf Me._Filled Then
                    f.Draw(0, Fontsize1, Fontsize1)
                    If Me.Selected Then
                        f.DrawOutline(0, Fontsize1, Fontsize1)
                    End If
                Else
                    f.DrawOutline(0, Fontsize1, Fontsize1)
                End If

                Me.ai = Me.ai + f.BBoxGen.X * Fontsize1
            End If
        End If
        If styleunderline = True Then
            Dim fonts1 As FontConnectionInfo = Me.TextStyle.SetCadFont
            If Not mtextlinestyle1.Color Is Nothing Then fonts1 = mtextlinestyle1.Fonts
            ' The underline runs under the line bottom by the font's descent × size, across the
            ' glyph's advance.
            Dim p1 As New Vector(startpok, Me.hatay - fonts1.CellDescent * Fontsize1, 0.0)
            Dim p2 As Vector = p1 + New Vector(width1, 0.0, 0.0)
            Gl.glBegin(Gl.GL_LINES)
            Gl.glVertex2f(CSng(p1.X), CSng(p1.Y))
            Gl.glVertex2f(CSng(p2.X), CSng(p2.Y))
            Gl.glEnd()
        End If
        If stylestrikeout = True Then
            Dim fonts1 As FontConnectionInfo = Me.TextStyle.SetCadFont
            If Not mtextlinestyle1.Color Is Nothing Then fonts1 = mtextlinestyle1.Fonts
            Dim genislik1 As Double = 0.2 * Fontsize1
            ' Strikeout sits at half of (EmHeight − descent) × size above the line bottom.
            ' Example: size 1 puts g at 0.2, and the line runs from startpok − 0.4 to startpok +
            ' width1.
            Dim p1 As New Vector(startpok - genislik1, Me.hatay + (fonts1.EmHeight - fonts1.CellDescent) * Fontsize1 * 0.5, 0.0)
            Gl.glBegin(Gl.GL_LINES)
            Gl.glVertex2f(CSng(p1.X - genislik1), CSng(p1.Y))
            Gl.glVertex2f(CSng(p1.X + width1 + genislik1), CSng(p1.Y))
            Gl.glEnd()
        End If
        If Me.EditMode = True Then


            ' The caret size is 5 divided by the view's zoom factor, in drawing units.
            Dim BeamWidth As Double = 5 / ActiveDoc1.Catmanager.View.Camera.Zoomfactor
            If Me.FormatBaslangic <> Me.FormatSonu Then
                If (Me.CurrenChar > Me.FormatBaslangic) And (Me.CurrenChar <= Me.FormatSonu) Then
                    Gl.glColor4f(0.2, 0.2, 0.9, 0.6)
                    Dim cx = width1
                    Dim cx0 = startpok
                    Gl.glBegin(Gl.GL_POLYGON)
                    Gl.glVertex3f(CSng(cx0), CSng(Startposy), 0.0)
                    Gl.glVertex3f(CSng(cx0 + cx), CSng(Startposy), 0.0)
                    Gl.glVertex3f(CSng(cx0 + cx), CSng(Startposy + Fontsize1), 0.0)
                    Gl.glVertex3f(CSng(cx0), CSng(Startposy + Fontsize1), 0.0)
                    Gl.glEnd()
                End If
            End If
            ' The caret is drawn before the character after BeamPos2, only during the on phase of
            ' the flash. For a space the width is negated, so the caret sits right of startpok
            ' instead of left: with width 0.5 it is at startpok + 1 instead of startpok − 1.
            If CurrenChar = BeamPos2 + 1 And Me.TimerFlashDurum = True Then
                Gl.glColor3f(CSng(Me.BeamColor.X), CSng(Me.BeamColor.Y), CSng(Me.BeamColor.Z))
                If Text1 = REPLACE_STRING14 Then BeamWidth = BeamWidth * -1
                Dim cx = startpok - BeamWidth * 2
                Dim cy = Startposy - BeamWidth
                Dim cy2 = Startposy + Fontsize1 + BeamWidth
                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex3f(CSng(cx), CSng(cy), 0.0)
                Gl.glVertex3f(CSng(cx), CSng(cy2), 0.0)
                Gl.glVertex3f(CSng(cx - BeamWidth), CSng(cy), 0.0)
                Gl.glVertex3f(CSng(cx + BeamWidth), CSng(cy), 0.0)
                Gl.glVertex3f(CSng(cx - BeamWidth), CSng(cy2), 0.0)
                Gl.glVertex3f(CSng(cx + BeamWidth), CSng(cy2), 0.0)
                Gl.glEnd()
            End If
        End If
    End Sub

    ''' <summary>
    ''' GDI+ version of HarfYaz for printing: same glyph choice and advance, with text points mapped
    ''' as x × scale − pan and y flipped as −(y × scale − pan).
    ''' </summary>
    Sub HarfYazPrint(ByVal Text1 As String, ByVal FontSetcad As FontConnectionInfo, ByVal mtextlinestyle1 As MTextLineStyle, ByVal Fontsize1 As Double, ByVal scale1 As Vector, ByVal panpt As Vector, ByVal gr As System.Drawing.Graphics, ByVal pen1 As Pen)
        Dim stylename As String = CHR_SPACE
        Dim styleunderline As Boolean
        Dim stylestrikeout As Boolean
        If Not mtextlinestyle1.Color Is Nothing Then
            If mtextlinestyle1.Bold = True And mtextlinestyle1.Italic = True Then
                stylename = REPLACE_CODE_6
            ElseIf mtextlinestyle1.Bold = True And mtextlinestyle1.Italic = False Then
                stylename = FONT_BOLD_STYLE
            ElseIf mtextlinestyle1.Bold = False And mtextlinestyle1.Italic = True Then
                stylename = REPLACE_STRING16
            End If
            styleunderline = mtextlinestyle1.Underline
            stylestrikeout = mtextlinestyle1.StrikeOut
        Else
            Select Case Me.TextStyle.FontStyle
                Case System.Drawing.FontStyle.Regular

                Case System.Drawing.FontStyle.Bold
                    stylename = FONT_BOLD_STYLE
                Case System.Drawing.FontStyle.Italic
                    stylename = REPLACE_STRING16
                Case System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic
                    stylename = REPLACE_CODE_6
                Case System.Drawing.FontStyle.Strikeout

                Case System.Drawing.FontStyle.Underline

            End Select
            styleunderline = Me.TextStyle.isUnderline
            stylestrikeout = Me.TextStyle.isStrikeout

        End If
        Dim startpok As Double
        Dim Startposy As Double
        Dim width1 As Double

        If Text1 = REPLACE_STRING14 Then
            startpok = Me.ai
            width1 = 0.3 * Fontsize1
            Startposy = Me.hatay
            Me.ai = Me.ai + width1
        End If
        If Text1 <> REPLACE_STRING14 Then
            Dim value0 As Integer = AscW(Text1)
            Dim value As Integer = Asc(Text1)
            If value0 <> value Then
                value = value0
            End If
            If FontSetcad.Fontlar.Contains(stylename + FONT_NO_ECONOMIC + CStr(value)) Then
                Dim f As Fonts = CType(FontSetcad.Fontlar(stylename + FONT_NO_ECONOMIC + CStr(value)), Fonts)
                f.x = Me.ai
                f.y = Me.hatay
                startpok = f.x + f.BBox1.X * Fontsize1
                Startposy = Me.hatay
                width1 = f.BBoxGen.X * Fontsize1
                f.z = 0.0
                ' Outline-only text prints no glyph; only filled text or single-line fonts are
                ' drawn.
                If Me._Filled Or f.SingleLine Then
                    f.DrawPrint(0, Fontsize1, Fontsize1, scale1, New Vector(0, 0, 0), gr, pen1)
                End If
                Me.ai = Me.ai + f.BBoxGen.X * Fontsize1
            End If
        End If
        If styleunderline = True Then
            Dim fonts1 As FontConnectionInfo = Me.TextStyle.SetCadFont
            If Not mtextlinestyle1.Color Is Nothing Then fonts1 = mtextlinestyle1.Fonts
            Dim p1 As New Vector(startpok, Me.hatay - fonts1.CellDescent * Fontsize1, 0.0)
            Dim p2 As Vector = p1 + New Vector(width1, 0.0, 0.0)
            Dim pplist(1) As PointF
            pplist(0) = New PointF(CSng(p1.X * scale1.X - panpt.X), CSng((p1.Y * scale1.Y - panpt.Y) * -1))
            pplist(1) = New PointF(CSng(p2.X * scale1.X - panpt.X), CSng((p2.Y * scale1.Y - panpt.Y) * -1))
            gr.DrawLines(pen1, pplist)
        End If
        If stylestrikeout = True Then
            Dim fonts1 As FontConnectionInfo = Me.TextStyle.SetCadFont
            If Not mtextlinestyle1.Color Is Nothing Then fonts1 = mtextlinestyle1.Fonts
            Dim genislik1 As Double = 0.2 * Fontsize1
            ' Here the strikeout runs from startpok − 0.2 × size to startpok + width1.
            Dim p1 As New Vector(startpok - genislik1, Me.hatay + (fonts1.EmHeight - fonts1.CellDescent) * Fontsize1 * 0.5, 0.0)
            Dim p2 As Vector = p1 + New Vector(width1 + genislik1, 0.0, 0.0)
            Dim pplist(1) As PointF
            pplist(0) = New PointF(CSng(p1.X * scale1.X - panpt.X), CSng((p1.Y * scale1.Y - panpt.Y) * -1))
            pplist(1) = New PointF(CSng(p2.X * scale1.X - panpt.X), CSng((p2.Y * scale1.Y - panpt.Y) * -1))
            gr.DrawLines(pen1, pplist)
        End If
    End Sub
    ''' <summary>
    ''' Advance width of one character at the given size: 0.3 × size for a space, the glyph's
    ''' advance from the bold/italic glyph set, or 0 when the font has no such glyph.
    ''' </summary>
    Function GetHarfwidth(ByVal Text1 As String, ByVal FontSetcad As FontConnectionInfo, ByVal Fontsize1 As Double, ByVal bold1 As Boolean, ByVal italic1 As Boolean) As Double
        Dim temp As Double
        If Text1 = REPLACE_STRING14 Then
            temp = 0.3 * Fontsize1
        Else
            Dim stylename As String = CHR_SPACE
            If bold1 = True And italic1 = True Then
                stylename = REPLACE_CODE_6
            ElseIf bold1 = True And italic1 = False Then
                stylename = FONT_BOLD_STYLE
            ElseIf bold1 = False And italic1 = True Then
                stylename = REPLACE_STRING16
            End If
            If Text1 <> REPLACE_STRING14 Then
                Dim value0 As Integer = AscW(Text1)
                Dim value As Integer = Asc(Text1)
                If value0 <> value Then
                    value = value0
                End If
                If FontSetcad.Fontlar.Contains(stylename + FONT_NO_ECONOMIC + CStr(value)) Then
                    Dim f As Fonts = CType(FontSetcad.Fontlar(stylename + FONT_NO_ECONOMIC + CStr(value)), Fonts)
                    temp = f.BBoxGen.X * Fontsize1
                    Return temp
                End If
            End If
            temp = 0.0
        End If
        Return temp
    End Function
    ''' <summary>
    ''' Preview of a move: Origin is offset, the text drawn directly, then Origin and Selected are
    ''' restored in Finally so the entity is unchanged even if drawing fails.
    ''' </summary>
    Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Dim tempselected As Boolean = Me.Selected
        Dim i As Integer
        ' Selected is forced on while drawing, so filled text stays in fill mode and gets its
        ' outline.
        Me.Selected = True
        Dim origin0 As Vector = Me.Origin
        Me.Origin.X += dx
        Me.Origin.Y += dy
        Me.Origin.Z += dz
        Dim temp As Boolean = Me.Selected
        Me.Selected = True
        Try
            Me.drawalt()
        Finally
            Me.Selected = temp
            Me.Origin = origin0
            Me.Selected = tempselected
        End Try
        ' After the restore, a selected entity with object snap mode 0 gets its GetRealBoundingBox
        ' outline, closed by repeating the first corner.
        If Me.Selected And ActiveDoc1.ObjectSnapMode = 0 Then
            Dim labelpoints(3) As Vector
            Me.GetRealBoundingBox(labelpoints(0), labelpoints(1), labelpoints(2), labelpoints(3))
            Gl.glBegin(Gl.GL_LINE_STRIP)
            For i = 0 To labelpoints.Count - 1
                Gl.glVertex3f(CSng(labelpoints(i).X), CSng(labelpoints(i).Y), 0.0!)
            Next
            Gl.glVertex3f(CSng(labelpoints(0).X), CSng(labelpoints(0).Y), 0.0!)
            Gl.glEnd()
        End If
    End Sub
    Overrides Function GetList() As String
        Return CHR_SPACE
    End Function
    ''' <summary>
    ''' Hit test: the click is turned into text space by rotating it by −Rotation around Origin,
    ''' then lines are walked top to bottom. The caret goes before the first character whose
    ''' midpoint is right of the click on a line whose bottom is below the click, or to that line's
    ''' end. Example: widths 1 and 1 from 0, click at 1.2: the first midpoint 0.5 fails, the second
    ''' 1.5 passes, so BeamPos is 1. Returns 0 if nothing matches.
    ''' </summary>
    Function GetBeamPosition(ByVal p1 As Vector) As Integer
        Dim value1 As Double
        Dim cx, cx0 As Double
        Dim harfwidth As Double
        Dim value0 As Vector

        value1 = CDbl(Me.FontSize)
        cx = 0.0
        harfwidth = 0.0
        value0 = RotateVectorAxis(p1 - Me.Origin, New Vector(0.0, 0.0, 1.0), -Me.Rotation * Math.PI / 180.0)

        cx = 0.0
        Dim str() As String = Me.UnformattedText.Split(CChar(Chr(13)))
        Dim z As Object = FontCollections(TextStylesInfo.getdefaultfont)
        Dim cadfont As FontConnectionInfo = CType(z, FontConnectionInfo)

        Me.Points0.X = Me.Points(3).X
        Me.Points0.Y = Me.Points(3).Y
        hatay = Me.Points0.Y
        cx0 = 0.0
        CurrenChar = 0
        For i = 0 To Me.satirlarrMText.Count - 1
            Me.hatay = Me.hatay - Me.satirlarrMText(i).Height
            cx = Me.Points0.X
            ' Alignment here uses BOundingBox.Width and no text switch shift, where drawalt uses
            ' MLineWidth and the attachment field.
            Select Case Me.AttachmentPoint
                Case AttachmentPointStyle.TopCenter, AttachmentPointStyle.MiddleCenter, AttachmentPointStyle.BottomCenter
                    cx = cx + (Me.BOundingBox.Width - Me.satirlarrMText(i).Width) / 2.0
                Case AttachmentPointStyle.TopRight, AttachmentPointStyle.MiddleRight, AttachmentPointStyle.BottomRight
                    cx = cx + (Me.BOundingBox.Width - Me.satirlarrMText(i).Width)
            End Select

            For j = 1 To Me.satirlarrMText(i).Text.Length
                Dim sch As String = Mid(Me.satirlarrMText(i).Text, j, 1)
                CurrenChar = CurrenChar + 1
                If sch <> REPLACE_CHR2 Then
                    If Me.unformattedinfo(CurrenChar) = -1 Then
                        cx0 = Me.FontSize * 0.8
                        harfwidth = GetHarfwidth(sch, cadfont, Me.FontSize * 0.8, False, False)
                    Else
                        Dim style1 As MTextLineStyle = Me.kelimebloklari.Item(Me.unformattedinfo(CurrenChar))
                        If style1.FontSize = 0 Then style1.FontSize = 1
                        cx0 = style1.FontSize * Me.FontSize * 0.8
                        harfwidth = GetHarfwidth(sch, style1.Fonts, style1.FontSize * Me.FontSize * 0.8, style1.Bold, style1.Italic)
                    End If
                End If
                cx = cx + harfwidth
                If value0.X < cx - harfwidth / 2.0 And value0.Y > Me.hatay Then
                    Me.BeamPos = CurrenChar - 1
                    BeamPos2 = CurrenChar - 1
                    Me.BeamHeight = New Vector(cx0, cx0, 0.0)
                    GetBeamPosition = Me.BeamPos
                    Exit Function
                End If
            Next j
            If value0.X < cx And value0.Y > Me.hatay Then
                Me.BeamPos = CurrenChar
                BeamPos2 = CurrenChar
                Me.BeamHeight = New Vector(cx0, cx0, 0.0)
                GetBeamPosition = Me.BeamPos
                Exit Function
            End If
        Next i


        GetBeamPosition = 0
    End Function
    ''' <summary>
    ''' Sets the caret by character number: beamm 1 sets BeamPos, 2 sets BeamPos2, 3 both; no = 0
    ''' sets them to 0. Returns BeamPos, or 0 when character no is not reached.
    ''' </summary>
    Function GetBeamPositionFromInt(ByVal satir222 As Integer, ByVal no As Integer, ByVal beamm As Integer) As Integer
        Dim cx As Double
        Dim cy As Double
        Dim i As Integer
        Dim j As Integer
        Dim k As Double
        Dim p2 As Vector

        cx = 0.0
        cy = 0.0

        Dim z As Object = FontCollections(TextStylesInfo.getdefaultfont)
        Dim cadfont As FontConnectionInfo = CType(z, FontConnectionInfo)


        Me.Points0.X = Me.Points(3).X
        Me.Points0.Y = Me.Points(3).Y
        hatay = Me.Points0.Y
        CurrenChar = 0
        For i = 0 To Me.satirlarrMText.Count - 1
            Me.hatay = Me.hatay - Me.satirlarrMText(i).Height
            cx = Me.Points0.X
            Select Case Me.AttachmentPoint
                Case AttachmentPointStyle.TopCenter, AttachmentPointStyle.MiddleCenter, AttachmentPointStyle.BottomCenter
                    cx = cx + (Me.BOundingBox.Width - Me.satirlarrMText(i).Width) / 2.0
                Case AttachmentPointStyle.TopRight, AttachmentPointStyle.MiddleRight, AttachmentPointStyle.BottomRight
                    cx = cx + (Me.BOundingBox.Width - Me.satirlarrMText(i).Width)
            End Select

            For j = 1 To Me.satirlarrMText(i).Text.Length
                Dim sch As String = Mid(Me.satirlarrMText(i).Text, j, 1)
                CurrenChar = CurrenChar + 1
                If sch <> REPLACE_CHR2 Then
                    If Me.unformattedinfo(CurrenChar) = -1 Then
                        k = Me.FontSize
                        cy = Me.GetHarfwidth(sch, cadfont, Me.FontSize * 0.8, False, False)
                    Else
                        Dim style1 As MTextLineStyle = Me.kelimebloklari.Item(Me.unformattedinfo(CurrenChar))
                        k = Me.FontSize
                        cy = Me.GetHarfwidth(sch, style1.Fonts, style1.FontSize * Me.FontSize * 0.8, style1.Bold, style1.Italic)
                    End If
                End If
                cx = cx + cy
                If no = 0 Then
                    p2 = RotateVectorAxis(New Vector(cx - cy, hatay, 0.0), New Vector(0.0, 0.0, 1.0), Me.Rotation * Math.PI / 180.0) + Me.Origin
                    Dim p3 As Vector = RotateVectorAxis(New Vector(cx, hatay, 0.0), New Vector(0.0, 0.0, 1.0), Me.Rotation * Math.PI / 180.0) + Me.Origin
                    If beamm = 1 Then Me.BeamPos = 0
                    If beamm = 2 Then Me.BeamPos2 = 0
                    If beamm = 3 Then Me.BeamPos = 0 : BeamPos2 = 0

                    Return Me.BeamPos
                ElseIf CurrenChar = no Then
                    p2 = RotateVectorAxis(New Vector(cx - cy, hatay, 0.0), New Vector(0.0, 0.0, 1.0), Me.Rotation * Math.PI / 180.0) + Me.Origin
                    Dim p3 As Vector = RotateVectorAxis(New Vector(cx, hatay, 0.0), New Vector(0.0, 0.0, 1.0), Me.Rotation * Math.PI / 180.0) + Me.Origin
                    If beamm = 1 Then Me.BeamPos = CurrenChar
                    If beamm = 2 Then Me.BeamPos2 = CurrenChar
                    If beamm = 3 Then Me.BeamPos = CurrenChar : BeamPos2 = CurrenChar

                    Return Me.BeamPos

                End If
            Next j
        Next i

        Return 0
    End Function
    ''' <summary>
    ''' Both calls set both caret fields, so BeamPos from the first point is saved and put back
    ''' after the second; BeamPos is kept at 0 or above.
    ''' </summary>
    Function GetBeamPositionSelected(ByVal p1 As Vector, ByVal p2 As Vector) As Vector
        Me.GetBeamPosition(p1)
        Dim temp As Integer = Me.BeamPos
        Me.GetBeamPosition(p2)
        Dim temp2 As Integer = BeamPos2
        Me.BeamPos = temp
        If Me.BeamPos < 0 Then Me.BeamPos = 0

    End Function
    ''' <summary>
    ''' Commits a move by changing Origin only; callers follow it with BBoxupdate and regen.
    ''' </summary>
    Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Origin.X += dx
        Origin.Y += dy
        Origin.Z += dz
    End Sub
    ''' <summary>
    ''' Draws a drag preview for a grip: 0 moves the whole text, 1 to 4 are corners that change the
    ''' wrap width, 5 to 8 are edges drawn as a rubber box. The drag is rotated by −Angle.Z so it is
    ''' applied along the text's own axes.
    ''' </summary>
    Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
        'grip noktasında gripten azalan size göre çizgi çekiyor.
        Dim dx, dy, dz As Double
        dx = rawcoord.X - Pt.X
        dy = rawcoord.Y - Pt.Y
        dz = rawcoord.Z - Pt.Z
        Select Case GripNo
            Case 0
                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex3d(Pt.X, Pt.Y, 0.0#)
                Gl.glVertex3d(rawcoord.X, rawcoord.Y, 0.0#)
                Gl.glEnd()
                Me.Move(dx, dy, dz)
            Case 1, 2, 3, 4
                Dim dummypoints(3) As Vector
                Dim i As Integer
                For i = 0 To 3
                    dummypoints(i) = Me.Points(i)
                Next i
                Dim dpt5 As Vector
                dpt5 = RotateVectorAxis(New Vector(dx, dy, 0.0), New Vector(0.0, 0.0, 1.0), -Me.Angle.Z * Math.PI / 180.0)
                Select Case GripNo
                    ' Grip 1 moves corner 0 fully, corner 1 in Y and corner 3 in X, so the
                    ' bottom-left corner is dragged and the box stays rectangular.
                    Case 1
                        dummypoints(0) += New Vector(dpt5.X, dpt5.Y, 0.0)
                        dummypoints(1) += New Vector(0.0, dpt5.Y, 0.0)
                        dummypoints(3) += New Vector(dpt5.X, 0.0, 0.0)
                    Case 2
                        dummypoints(1) += New Vector(dpt5.X, 0.0, 0.0)
                        dummypoints(2) += New Vector(dpt5.X, 0.0, 0.0)
                    Case 3
                        dummypoints(1) += New Vector(dpt5.X, 0.0, 0.0)
                        dummypoints(2) += New Vector(dpt5.X, dpt5.Y, 0.0)
                        dummypoints(3) += New Vector(0.0, dpt5.Y, 0.0)
                    Case 4
                        dummypoints(2) += New Vector(0.0, dpt5.Y, 0.0)
                        dummypoints(3) += New Vector(dpt5.X, dpt5.Y, 0.0)
                        dummypoints(0) += New Vector(dpt5.X, 0.0, 0.0)
                End Select
                Dim lmwtemp As Double
                lmwtemp = Me.MLineWidth
                ' The preview width is the length of the bottom edge; the text is re-wrapped at it
                ' and drawn, then only MLineWidth is restored, so the line layout keeps the
                ' preview width until the next RegenTextData.
                Me.MLineWidth = (dummypoints(1) - dummypoints(0)).Lenght
                Me.RegenTextData()
                Me.Selected = False
                Try
                    Me.drawalt()
                Finally
                    Me.MLineWidth = lmwtemp
                End Try
                Dim p1, p2, p3, p4 As Vector
                p1 = Me.Points(0) : p2 = Me.Points(1) : p3 = Me.Points(2) : p4 = Me.Points(3)
                Me.Selected = False
                Gl.glLineWidth(1.0!)
                Me.Points(0) = p1 : Me.Points(1) = p2 : Me.Points(2) = p3 : Me.Points(3) = p4


            Case 5, 6, 7, 8
                Dim gripindex1, gripindex2 As Integer
                Dim dummypoints(3) As Vector
                Dim dpt5, genislikeksen As Vector
                Dim genislikkayma As Double
                For i = 0 To 3
                    dummypoints(i) = Me.Points(i)
                Next i
                ' Grip 5 moves corners 0 and 1 (bottom), 6 corners 1 and 2 (right), 7 corners 2
                ' and 3 (top), 8 corners 3 and 0 (left), the second index wrapping to 1. Each edge
                ' moves only along its own normal; for grip 5 the negated axis and negated drag
                ' give a move of dy.
                gripindex1 = GripNo - 4
                gripindex2 = GripNo - 3
                If GripNo = 8 Then gripindex2 = 1
                dpt5 = RotateVectorAxis(New Vector(dx, dy, 0.0), New Vector(0.0, 0.0, 1.0), -Me.Angle.Z * Math.PI / 180.0)
                Select Case GripNo
                    Case 5
                        genislikeksen = New Vector(0, -1, 0)
                        genislikkayma = dpt5.Y * (-1)
                    Case 6
                        genislikeksen = New Vector(1, 0, 0)
                        genislikkayma = dpt5.X
                    Case 7
                        genislikeksen = New Vector(0, 1, 0)
                        genislikkayma = dpt5.Y
                    Case 8
                        genislikeksen = New Vector(-1, 0, 0)
                        genislikkayma = dpt5.X * (-1)
                End Select
                dummypoints(gripindex1 - 1) += genislikeksen * genislikkayma
                dummypoints(gripindex2 - 1) += genislikeksen * genislikkayma
                Gl.glPushMatrix()
                'MODEL VIEW MATRIX ANA noktaya çekiliyor.
                Gl.glTranslated(Me.Origin.X, Me.Origin.Y, Me.Origin.Z)
                Gl.glRotated(Me.Angle.Z, 0, 0, 1)

                Gl.glBegin(Gl.GL_LINE_LOOP)
                Dim vecunitx As New Vector(1, 0, 0)
                For i = 0 To dummypoints.Count - 1
                    Dim p As Vector = dummypoints(i)
                    Gl.glVertex3f(CSng(p.X), CSng(p.Y), 0.0)
                Next
                Gl.glEnd()
                Gl.glPopMatrix()

        End Select
    End Sub
    ''' <summary>
    ''' Commits a grip drag. Grip 0 moves Origin, refreshes the box and display list, and records an
    ''' undo step with the offset. Other grips set a new wrap width from the dragged corners and
    ''' re-lay the text.
    ''' </summary>
    Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
        'grip noktalarından sabitlenerek size göre yeni pt. sistemi oluşturuluyor.
        Dim textobj0 As TextObj = Me
        Dim dx, dy, dz As Double
        dx = rawcoord.X - Pt.X
        dy = rawcoord.Y - Pt.Y
        dz = rawcoord.Z - Pt.Z
        Select Case GripNo
            Case 0
                textobj0.MoveEnd(dx, dy, dz)
                Me.BBoxupdate()
                Me.regen()
                ActiveDoc1.UndoStack.AddUndo(textobj0, New Vector(dx, dy, dz), Nothing, UndoRedoEvent.Tasi, ActiveDoc1.UndoStack.UndoIndex)
            Case 1, 2, 3, 4
                Dim dummypoints(3) As Vector
                Dim i As Integer

                For i = 0 To 3
                    dummypoints(i) = textobj0.Points(i)
                Next i
                Dim dpt5 As Vector
                dpt5 = RotateVectorAxis(New Vector(dx, dy, 0.0), New Vector(0.0, 0.0, 1.0), -textobj0.Angle.Z * Math.PI / 180.0)
                Select Case GripNo
                    Case 1
                        dummypoints(0) += New Vector(dpt5.X, dpt5.Y, 0.0)
                        dummypoints(1) += New Vector(0.0, dpt5.Y, 0.0)
                        dummypoints(3) += New Vector(dpt5.X, 0.0, 0.0)
                    Case 2
                        dummypoints(0) += New Vector(0.0, dpt5.Y, 0.0)
                        dummypoints(1) += New Vector(dpt5.X, dpt5.Y, 0.0)
                        dummypoints(2) += New Vector(dpt5.X, 0.0, 0.0)
                    Case 3
                        dummypoints(1) += New Vector(dpt5.X, 0.0, 0.0)
                        dummypoints(2) += New Vector(dpt5.X, dpt5.Y, 0.0)
                        dummypoints(3) += New Vector(0.0, dpt5.Y, 0.0)
                    Case 4
                        dummypoints(2) += New Vector(0.0, dpt5.Y, 0.0)
                        dummypoints(3) += New Vector(dpt5.X, dpt5.Y, 0.0)
                        dummypoints(0) += New Vector(dpt5.X, 0.0, 0.0)
                End Select
                ' BBoxupdate recomputes Points from the re-wrapped lines, so of the dragged
                ' corners only the width they give survives. RegenTextData must come before it
                ' because BBoxupdate reads line sizes, and regen last so the display list uses the
                ' new corners.
                textobj0.Points = dummypoints
                MLineWidth = (dummypoints(1) - dummypoints(0)).Lenght
                Me.RegenTextData()
                Me.BBoxupdate2()
                textobj0.BBoxupdate()
                Me.regen()
            Case 5, 6, 7, 8
                Dim dummypoints(3) As Vector
                Dim dpt5, genislikeksen As Vector
                Dim genislikkayma As Double
                Dim gripindex1, gripindex2 As Integer
                For i = 0 To 3
                    dummypoints(i) = textobj0.Points(i)
                Next i
                gripindex1 = GripNo - 4
                gripindex2 = GripNo - 3
                If GripNo = 8 Then gripindex2 = 1
                dpt5 = RotateVectorAxis(New Vector(dx, dy, 0.0), New Vector(0.0, 0.0, 1.0), -textobj0.Angle.Z * Math.PI / 180.0)
                Select Case GripNo
                    Case 5
                        genislikeksen = New Vector(0, -1, 0)
                        genislikkayma = dpt5.Y * (-1)
                    Case 6
                        genislikeksen = New Vector(1, 0, 0)
                        genislikkayma = dpt5.X
                    Case 7
                        genislikeksen = New Vector(0, 1, 0)
                        genislikkayma = dpt5.Y
                    Case 8
                        genislikeksen = New Vector(-1, 0, 0)
                        genislikkayma = dpt5.X * (-1)
                End Select
                dummypoints(gripindex1 - 1) += genislikeksen * genislikkayma
                dummypoints(gripindex2 - 1) += genislikeksen * genislikkayma
                textobj0.Points = dummypoints
                MLineWidth = (dummypoints(1) - dummypoints(0)).Lenght
                Me.RegenTextData()
                textobj0.BBoxupdate()
                Me.regen()
        End Select
    End Sub
    ''' <summary>
    ''' Preview of a rotation: Origin is turned around p1 about axis EksenPt2 by Aci radians and
    ''' Angle.Z gains the same angle in degrees; both are restored after drawing.
    ''' </summary>
    Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        Dim dp As Vector = Me.Origin - p1
        Dim pts As Vector = RotateVectorAxis(dp, EksenPt2, Aci) + p1
        Dim origin0 As New Vector(Me.Origin.X, Me.Origin.Y, Me.Origin.Z)
        Me.Origin = pts
        Dim angle0 As Vector = New Vector(Me.Angle.X, Me.Angle.Y, Me.Angle.Z)
        Me.Angle.Z += Aci * 180.0 / Math.PI
        Try
            Me.Draw()
        Finally
            Me.Origin = origin0
            Me.Angle = angle0
        End Try
    End Sub
    ''' <summary>
    ''' Commits the rotation, then refreshes the box before recompiling the display list.
    ''' </summary>
    Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        Dim tempvektor As New Vector(1, 0, 0)
        Dim dp As Vector = Me.Origin - p1
        Dim pts As Vector = RotateVectorAxis(dp, EksenPt2, Aci) + p1
        Me.Origin = pts
        Me.Angle.Z += Aci * 180.0 / Math.PI
        Me.BBoxupdate()
        Me.regen()
    End Sub
    ''' <summary>
    ''' Preview of a mirror in the line through p1 and p2, which must differ or the projection
    ''' divides by zero. Origin and a point one unit along +X are each reflected through the foot of
    ''' their perpendicular; the direction between the two reflections gives the new angle. Origin,
    ''' Angle and Scale.Y are restored after drawing.
    ''' </summary>
    Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim temp0 As Double
        Dim temp1 As Double
        Dim temp2 As Double
        Dim translatevektor As Vector
        Dim translatevektor2 As Vector
        Dim rot1 As Double

        Dim origin0 As New Vector(Me.Origin.X, Me.Origin.Y, Me.Origin.Z)
        Dim angle0 As Vector = New Vector(Me.Angle.X, Me.Angle.Y, Me.Angle.Z)
        Dim u As Double
        Dim scale0 As Double

        scale0 = Me.Scale.Y
        temp0 = Me.Origin.X
        temp1 = Me.Origin.Y
        temp2 = Me.Origin.Z
        ' u is the projection parameter: (O − p1)·(p2 − p1) / |p2 − p1|², so p1 + u(p2 − p1) is
        ' the foot of the perpendicular from Origin.
        u = ((temp0 - p1.X) * (p2.X - p1.X) + (temp1 - p1.Y) * (p2.Y - p1.Y) + (temp2 - p1.Z) * (p2.Z - p1.Z)) / _
      ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))

        Dim polaryerinde As New Vector(p1.X + u * (p2.X - p1.X), _
          p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
        Dim ediktir As Double = (Origin - polaryerinde).norm2
        Dim ionsuz As Vector = (polaryerinde - Origin).norm
        Dim kesisimnoktasi As Vector = polaryerinde + ionsuz * ediktir
        Dim nok As Vector = Origin + New Vector(1, 0, 0)
        temp0 = nok.X
        temp1 = nok.Y
        temp2 = nok.Z
        u = ((temp0 - p1.X) * (p2.X - p1.X) + (temp1 - p1.Y) * (p2.Y - p1.Y) + (temp2 - p1.Z) * (p2.Z - p1.Z)) / _
      ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))

        polaryerinde = New Vector(p1.X + u * (p2.X - p1.X), p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
        ediktir = (nok - polaryerinde).norm2
        ionsuz = (polaryerinde - nok).norm
        Dim kesisimnoktasi1 As Vector = polaryerinde + ionsuz * ediktir

        translatevektor = New Vector(1, 0, 0)
        translatevektor2 = (kesisimnoktasi1 - kesisimnoktasi).norm
        rot1 = GetAngle(translatevektor, translatevektor2)
        Me.Angle.Z = rot1 - Me.Angle.Z
        Me.Origin = kesisimnoktasi
        ' One wrap of 360 degrees brings the angle back into range.
        If Math.Abs(Me.Angle.Z) > 360.0 Then
            If Me.Angle.Z < 0 Then
                Me.Angle.Z += 360.0
            Else
                Me.Angle.Z -= 360.0
            End If
        End If

        ' An angle between 90 and 270 degrees would show the text upside down, so it is turned by
        ' 180 and Origin moved back by the box width along the new direction, keeping the text
        ' over the same span.
        If Math.Abs(Me.Angle.Z) > 90.0 And Math.Abs(Me.Angle.Z) < 270.0 Then
            Me.Angle.Z += 180.0
            Dim br As New Vector(Math.Cos(Me.Angle.Z * Math.PI / 180.0), Math.Sin(Me.Angle.Z * Math.PI / 180.0), 0.0)
            Me.Origin -= br * Me.BOundingBox.Width
        End If

        Try
            Me.Draw()
        Finally
            Me.Origin = origin0
            Me.Angle = angle0
            Me.Scale.Y = scale0
        End Try
    End Sub
    ''' <summary>
    ''' Commits the same mirror calculation as the preview, then recompiles and refreshes the box.
    ''' </summary>
    Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim origin0 As New Vector(Me.Origin.X, Me.Origin.Y, Me.Origin.Z)
        Dim angle0 As Vector = New Vector(Me.Angle.X, Me.Angle.Y, Me.Angle.Z)
        Dim scale0 As Vector = Me.Scale


        Dim temp0 As Double = Me.Origin.X
        Dim temp1 As Double = Me.Origin.Y
        Dim temp2 As Double = Me.Origin.Z
        Dim u As Double = ((temp0 - p1.X) * (p2.X - p1.X) + (temp1 - p1.Y) * (p2.Y - p1.Y) + (temp2 - p1.Z) * (p2.Z - p1.Z)) / _
      ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))

        Dim polaryerinde As New Vector(p1.X + u * (p2.X - p1.X), _
          p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
        Dim ediktir As Double = (Origin - polaryerinde).norm2
        Dim ionsuz As Vector = (polaryerinde - Origin).norm
        Dim kesisimnoktasi As Vector = polaryerinde + ionsuz * ediktir


        temp0 = Origin.X + 1
        temp1 = Origin.Y
        temp2 = Origin.Z
        u = ((temp0 - p1.X) * (p2.X - p1.X) + (temp1 - p1.Y) * (p2.Y - p1.Y) + (temp2 - p1.Z) * (p2.Z - p1.Z)) / _
      ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))

        polaryerinde = New Vector(p1.X + u * (p2.X - p1.X), p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
        ediktir = (Origin + New Vector(1.0, 0.0, 0.0) - polaryerinde).norm2
        ionsuz = (polaryerinde - (Origin + New Vector(1.0, 0.0, 0.0))).norm
        Dim p00 As Vector = polaryerinde + ionsuz * ediktir

        Dim translatevektor As New Vector(1, 0, 0)
        Dim translatevektor2 As Vector = (p00 - kesisimnoktasi).norm
        Dim rot1 As Double = GetAngle(translatevektor, translatevektor2)
        Me.Angle.Z = rot1 - Me.Angle.Z
        Me.Origin = kesisimnoktasi
        If Math.Abs(Me.Angle.Z) > 360.0 Then
            If Me.Angle.Z < 0 Then
                Me.Angle.Z += 360.0
            Else
                Me.Angle.Z -= 360.0
            End If
        End If

        If Math.Abs(Me.Angle.Z) > 90.0 And Math.Abs(Me.Angle.Z) < 270.0 Then
            Me.Angle.Z += 180.0
            Dim br As New Vector(Math.Cos(Me.Angle.Z * Math.PI / 180.0), Math.Sin(Me.Angle.Z * Math.PI / 180.0), 0.0)
            Me.Origin -= br * Me.BOundingBox.Width
        End If

        Me.regen()
        Me.BBoxupdate()
    End Sub
    ''' <summary>
    ''' Moves Origin away from p1 by the per-axis factors and multiplies Scale by the X factor only.
    ''' RegenTextData is not called, so line heights computed with the old Scale.X stay until the
    ''' text is next re-laid out.
    ''' </summary>
    Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)
        Dim origin0 As Vector = Me.Origin
        Dim v0 As Vector = (origin0 - p1).norm

        Dim lineend As Vector = p1 + (origin0 - p1).norm2 * New Vector(v0.X * sFactor.X, v0.Y * sFactor.Y, v0.Z * sFactor.Z)
        Me.Origin = lineend
        Dim angle0 As Vector = New Vector(Me.Angle.X, Me.Angle.Y, Me.Angle.Z)
        Me.Scale *= sFactor.X
        Me.regen()
        Me.BBoxupdate()
    End Sub
    ''' <summary>
    ''' MemberwiseClone makes a shallow copy: the clone shares the line array, style list and style
    ''' map with this entity until RegenTextData on either one replaces them.
    ''' </summary>
    Public Overrides Sub Clone(ByRef Obj As Entity)
        Dim NewObj As New TextObj
        NewObj = MemberwiseClone()
        Obj = NewObj
    End Sub
    Overrides Sub EkrandaCizim(ByVal PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)

    End Sub
    Overrides Sub LineWeightUpdate()

    End Sub
    ''' <summary>
    ''' Prints through GDI+: the Graphics is moved to Origin in page space (scale minus pan, Y
    ''' flipped) and rotated by −Angle.Z because of that flip, the lines are printed with zero pan,
    ''' and both transforms are undone at the end in reverse order.
    ''' </summary>
    Overrides Sub Print(ByVal Gr As System.Drawing.Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        Dim cx, cy As Single
        If Me.Scale.X < 0.0 Then
            cx = CSng((Me.Origin.X + Me.BOundingBox.Width) * scale1.X - Panpt.X)
            cy = CSng((Me.Origin.Y) * scale1.Y - Panpt.Y)
        Else
            cx = CSng(Me.Origin.X * scale1.X - Panpt.X)
            cy = CSng(Me.Origin.Y * scale1.Y - Panpt.Y)
        End If
        Gr.TranslateTransform(cx, -cy)
        Gr.RotateTransform(CSng(-Me.Angle.Z))
        Me.ai = 0.0
        Dim str() As String = Me.UnformattedText.Split(CChar(Chr(13)))
        Dim z As Object = FontCollections(TextStylesInfo.getdefaultfont)
        Dim cadfont As FontConnectionInfo = CType(z, FontConnectionInfo)

        Me.hatay = Me.Points0.Y
        CurrenChar = 0
        For i = 0 To Me.satirlarrMText.Count - 1
            Me.hatay = Me.hatay - Me.satirlarrMText(i).Height
            ai = Me.Points0.X
            Select Case Me.AttachmentPoint
                Case AttachmentPointStyle.TopCenter, AttachmentPointStyle.MiddleCenter, AttachmentPointStyle.BottomCenter
                    ai = ai + (Me.MLineWidth - Me.satirlarrMText(i).Width) / 2.0
                Case AttachmentPointStyle.TopRight, AttachmentPointStyle.MiddleRight, AttachmentPointStyle.BottomRight
                    ai = ai + (Me.MLineWidth - Me.satirlarrMText(i).Width)
            End Select
            Select Case attachment
                Case AttachmentPointStyle.MiddleCenter
                    ai = ai + (Me.MLineWidth - Me.satirlarrMText(i).Width) / 2.0
                Case AttachmentPointStyle.MiddleLeft

                Case AttachmentPointStyle.MiddleRight

            End Select
            For j = 1 To Me.satirlarrMText(i).Text.Length
                Dim sch As String = Mid(Me.satirlarrMText(i).Text, j, 1)
                CurrenChar = CurrenChar + 1
                If sch = REPLACE_CHR2 Then
                    sch = REPLACE_STRING14
                End If
                If Me.unformattedinfo(CurrenChar) = -1 Then

                    HarfYazPrint(sch, cadfont, Nothing, CDbl(Me.FontSize) * 0.8, scale1, New Vector(0, 0, 0), Gr, pen1)
                Else
                    Dim style1 As MTextLineStyle = Me.kelimebloklari.Item(Me.unformattedinfo(CurrenChar))
                    ' Pen colour per styled character: dark colour mode always uses black; indices
                    ' 256 and 0 take the layer colour; colour 7 prints white as black and black as
                    ' white. Default-font characters keep the incoming pen.
                    If ActiveDoc1.DarkColors Then
                        pen1 = New Pen(System.Drawing.Color.Black, pen1.Width)
                    Else
                        If style1.Color.Index = 256 Or style1.Color.Index = 0 Then
                            If Me._Layer.color.Index = 7 Then
                                If Me._Layer.color.R = 255 And Me._Layer.color.G = 255 And Me._Layer.color.B = 255 Then
                                    pen1 = New Pen(System.Drawing.Color.Black, pen1.Width)
                                ElseIf Me._Layer.color.R = 0 And Me._Layer.color.G = 0 And Me._Layer.color.B = 0 Then
                                    pen1 = New Pen(System.Drawing.Color.White, pen1.Width)
                                End If
                            Else
                                pen1 = New Pen(System.Drawing.Color.FromArgb(CInt(Me._Layer.color.R), CInt(Me._Layer.color.G), CInt(Me._Layer.color.B)), pen1.Width)
                            End If
                        ElseIf style1.Color.Index = 7 Then
                            If style1.Color.R = 255 And style1.Color.G = 255 And style1.Color.B = 255 Then
                                pen1 = New Pen(System.Drawing.Color.Black, pen1.Width)
                            ElseIf style1.Color.R = 0 And style1.Color.G = 0 And style1.Color.B = 0 Then
                                pen1 = New Pen(System.Drawing.Color.White, pen1.Width)
                            End If
                        Else
                            pen1 = New Pen(System.Drawing.Color.FromArgb(CInt(style1.Color.R), CInt(style1.Color.G), CInt(style1.Color.B)), pen1.Width)
                        End If
                    End If


                    HarfYazPrint(sch, style1.Fonts, style1, style1.FontSize * Me.FontSize * Me.Scale.X * 0.8, scale1, New Vector(0, 0, 0), Gr, pen1)

                End If
            Next j
        Next i
        Gr.RotateTransform(CSng(Me.Angle.Z))
        Gr.TranslateTransform(-cx, cy)
    End Sub

#Region "Originals"
    <System.ComponentModel.Category("Text"), System.ComponentModel.DefaultValue(""), System.ComponentModel.ReadOnly(False)> _
    Public Property Text() As String
        Get
            ' Paragraph marks are returned as REPLACE_STRING5 codes, the form RegenTextData turns
            ' back into marks.
            Return Replace(Me.textStr, REPLACE_CHR2, REPLACE_STRING5, 1, -1, CompareMethod.Binary)
        End Get
        Set(ByVal Value As String)
            Me.textStr = Value
            ' Setting the text re-parses it and recompiles the display list; the box is not
            ' refreshed here.
            Me.RegenTextData()
            Me.regen()
        End Set
    End Property
    ''' <summary>
    ''' Returns colour index and layer, then three C1 entries.
    ''' </summary>
    Overrides Sub GetProperties(ByRef Prop As System.Collections.ArrayList)
        Dim List As New System.Collections.ArrayList()
        List.Add(Me._Color.Index)
        List.Add(Me.Layer)
        List.Add(C1)
        List.Add(C1)
        List.Add(C1)
        Prop = List
    End Sub
    Overrides Sub SetProperties(ByVal Prop As System.Collections.ArrayList)
        ' An entry equal to C1 means "leave unchanged".
        If Not (Prop(0).ToString = C1) Then
            Me._Color.Index = CShort(Prop(0))
        End If
        If Not (Prop(1).ToString = C1) Then
            Me.Layer = CStr(Prop(1))
        End If
    End Sub
#End Region
#Region "Sabitler"
    ' Values that the code beside them fixes: CHR_SPACE is the empty start of every text built up
    ' here and the no-text test; REPLACE_STRING14 is the word separator that Split(" ") removes and
    ' the wrap loop puts back; REPLACE_CHR2 is the paragraph mark that Split(Chr(13)) removes and
    ' each line gets back; FONT_MARK_STRING starts the codes that fontayristir splits on backslash;
    ' FONT_ENDING_CHR ends the codes that fontayristir splits on ';'.
    Private Const CHR_SPACE As String = ""
    Private Const REPLACE_STRING14 As String = " "
    Private Const REPLACE_CHR2 As String = vbCr
    Private Const FONT_MARK_STRING As String = "\"
    Private Const FONT_ENDING_CHR As String = ";"
    ''' <summary>
    ''' '.' and ',' are swapped when sizes are written by stringUpdate and read by fontayristir.
    ''' </summary>
    Private Const DECIMAL_SEPERATOR_DOT As String = "."
    Private Const DECIMAL_SEPERATOR_COMMA As String = ","
    ' The rest are placeholders: each holds its own name.
    Private Const RTF_FORMAT_STRING As String = "RTF_FORMAT_STRING"
    Private Const RTF_FORMAT_STRING1 As String = "RTF_FORMAT_STRING1"
    Private Const RTF_FORMAT_STRING2 As String = "RTF_FORMAT_STRING2"
    Private Const REPLACE_STRING As String = "REPLACE_STRING"
    Private Const REPLACE_STRING1 As String = "REPLACE_STRING1"
    Private Const REPLACE_STRING2 As String = "REPLACE_STRING2"
    Private Const REPLACE_STRING3 As String = "REPLACE_STRING3"
    Private Const REPLACE_STRING5 As String = "REPLACE_STRING5"
    Private Const REPLACE_STRING7 As String = "REPLACE_STRING7"
    Private Const REPLACE_STRING9 As String = "REPLACE_STRING9"
    Private Const REPLACE_STRING10 As String = "REPLACE_STRING10"
    Private Const REPLACE_STRING11 As String = "REPLACE_STRING11"
    Private Const REPLACE_STRING12 As String = "REPLACE_STRING12"
    Private Const REPLACE_STRING13 As String = "REPLACE_STRING13"
    Private Const REPLACE_STRING16 As String = "REPLACE_STRING16"
    Private Const REPLACE_CODE_1 As String = "REPLACE_CODE_1"
    Private Const REPLACE_CODE_2 As String = "REPLACE_CODE_2"
    Private Const REPLACE_CODE_3 As String = "REPLACE_CODE_3"
    Private Const REPLACE_CODE_4 As String = "REPLACE_CODE_4"
    Private Const REPLACE_CODE_5 As String = "REPLACE_CODE_5"
    Private Const REPLACE_CODE_6 As String = "REPLACE_CODE_6"
    Private Const REPLACE_CHR0 As String = "REPLACE_CHR0"
    Private Const REPLACE_CHR1 As String = "REPLACE_CHR1"
    Private Const REPLACE_CHR3 As String = "REPLACE_CHR3"
    Private Const REPLACE_CHR7 As String = "REPLACE_CHR7"
    Private Const REPLACE_CHR8 As String = "REPLACE_CHR8"
    Private Const REPLACE_CHR9 As String = "REPLACE_CHR9"
    Private Const FONT_MARK_STRING2 As String = "FONT_MARK_STRING2"
    Private Const FONT_iSTYLE_SELECTOR As String = "FONT_iSTYLE_SELECTOR"
    Private Const FONT_CHR As String = "FONT_CHR"
    Private Const LONG_CODE_MARK_STRING As String = "LONG_CODE_MARK_STRING"
    Private Const FONT_NO_ECONOMIC As String = "FONT_NO_ECONOMIC"
    Private Const FONT_BOLD_STYLE As String = "FONT_BOLD_STYLE"
    Private Const FONT_COMMAND_A As String = "FONT_COMMAND_A"
    Private Const FONT_COMMAND_C As String = "FONT_COMMAND_C"
    Private Const FONT_COMMAND_COLOR As String = "FONT_COMMAND_COLOR"
    Private Const FONT_COMMAND_D As String = "FONT_COMMAND_D"
    Private Const FONT_COMMAND_D1 As String = "FONT_COMMAND_D1"
    Private Const FONT_COMMAND_E As String = "FONT_COMMAND_E"
    Private Const FONT_COMMAND_F As String = "FONT_COMMAND_F"
    Private Const FONT_COMMAND_F1 As String = "FONT_COMMAND_F1"
    Private Const FONT_COMMAND_H As String = "FONT_COMMAND_H"
    Private Const FONT_COMMAND_HEIGHT As String = "FONT_COMMAND_HEIGHT"
    Private Const FONT_COMMAND_HEIGHT_END As String = "FONT_COMMAND_HEIGHT_END"
    Private Const FONT_COMMAND_K As String = "FONT_COMMAND_K"
    Private Const FONT_COMMAND_STRIKE As String = "FONT_COMMAND_STRIKE"
    Private Const FONT_COMMANDswitch_A As String = "FONT_COMMANDswitch_A"
    Private Const FONT_COMMANDswitch_B As String = "FONT_COMMANDswitch_B"
    Private Const FONT_COMMANDswitch_C As String = "FONT_COMMANDswitch_C"
    Private Const FONT_COMMANDswitch_D As String = "FONT_COMMANDswitch_D"
    Private Const FONT_COMMANDswitch_D1 As String = "FONT_COMMANDswitch_D1"
    Private Const FONT_COMMANDswitch_E As String = "FONT_COMMANDswitch_E"
    Private Const FONT_COMMANDswitch_E1 As String = "FONT_COMMANDswitch_E1"
    Private Const FONT_COMMANDswitch_F As String = "FONT_COMMANDswitch_F"
    Private Const FONT_COMMANDswitch_G As String = "FONT_COMMANDswitch_G"
    Private Const FONT_COMMANDswitch_G1 As String = "FONT_COMMANDswitch_G1"
    Private Const FONT_COMMANDswitch_H As String = "FONT_COMMANDswitch_H"
    Private Const FONT_COMMANDswitch_H1 As String = "FONT_COMMANDswitch_H1"
    Private Const FONT_COMMANDswitch_I As String = "FONT_COMMANDswitch_I"
    Private Const FONT_COMMANDswitch_J As String = "FONT_COMMANDswitch_J"
    Private Const FONT_COMMANDswitch_J1 As String = "FONT_COMMANDswitch_J1"
    Private Const FONT_COMMANDswitch_K As String = "FONT_COMMANDswitch_K"
    Private Const FONT_SEPERATOR_CHR As String = "FONT_SEPERATOR_CHR"
    Private Const FONT_SEPERATOR_CHR2 As String = "FONT_SEPERATOR_CHR2"
    Private Const FONT_SEPERATOR_CHR3 As String = "FONT_SEPERATOR_CHR3"
    Private Const FONT_SEPERATOR_CHR4 As String = "FONT_SEPERATOR_CHR4"
    Private Const FONT_ACTIVE_CHR As String = "FONT_ACTIVE_CHR"
    Private Const FONT_UKRF_STRING As String = "FONT_UKRF_STRING"
    Private Const FONT_UKRF_STRING2 As String = "FONT_UKRF_STRING2"
    Private Const FONT_UZUNKTXTN As String = "FONT_UZUNKTXTN"
    Private Const FONT_UZUNKTXTNOP As String = "FONT_UZUNKTXTNOP"
    Private Const C1 As String = "C1"
    Private Const newLayerName As String = "newLayerName"
#End Region
End Class
