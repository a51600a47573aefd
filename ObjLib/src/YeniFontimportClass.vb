' Converts an installed font into the program's own glyph data. For each of four styles, every
' character in chf is drawn as a GDI+ outline path at size 1, turned into Y-up polygon contours,
' nested into outlines with holes and ear-clipped into triangles. FontYukle runs the passes and
' the progress text, and owns one GraphicsPath that it resets before each character and hands to
' harfOku, which rescales the points and calls FontProcess. FontProcess flattens Bézier runs with
' GetQuadraticBezierPoints, drops repeated points with ptinlist, fixes winding and nests contours
' by containment. The metrics and glyph collection are then written with BinaryFormatter to a file
' named after the font and registered in FontCollections under that name.
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary

Imports System.Drawing.Drawing2D

Public Class YeniFontimportClass
    Private Structure IntersectionInfo
        Dim R1 As Integer
        Dim R2 As Integer
        Dim R3 As Integer
        Dim R4 As Integer
        Dim LineSideConst As LineSTD
    End Structure

    Private Structure JointInfo
        Dim pt1 As Vector
        Dim pt2 As Vector
        Dim pt1_pt2_line As LineSTD
    End Structure

    Private Structure LineSTD
        Dim A As Double
        Dim B As Double
        Dim C As Double
        Dim D As Double
    End Structure

    ''' <summary>
    ''' Imports the named font and reports progress through TextObj, which is late bound, so any
    ''' object with a settable Text and a Refresh method works. Every glyph goes into one Collection
    ''' that becomes tfontconninfo.Fontlar. The file is written only after all four passes finish,
    ''' so an exception escaping before then leaves no file and nothing registered.
    ''' </summary>
    Public Shared Sub FontYukle(fontname1 As String, TextObj As Object)
        Dim path As New GraphicsPath
        Dim tfonttip As FontStyle
        Dim tfonttext As String
        tfonttext = FontCodeMap.ChBn
        tfonttip = Nothing
        Dim fontname As String
        fontname = fontname1
        Dim exetesting As Boolean = False

        ' Incremented once per character of every pass, repeated chf entries included, so it
        ' reaches maxkmt exactly when the last pass ends and the text reads 100%.
        Dim kmt As Integer = 0
        ' This is the progress denominator: the shown percentage is kmt × 100 / maxkmt, so kmt
        ' at half of maxkmt shows 50%.
        Dim maxkmt As Integer = chf.Length * 4

        Dim kareCollection As Collection
        kareCollection = New Collection
        Dim kare1 As System.Windows.Forms.Form
        kare1 = New System.Windows.Forms.Form
        ' The form is never shown; it only supplies a Graphics for DpiY and MeasureString, and
        ' both are disposed at the end of the method.
        Dim _gr As Graphics = kare1.CreateGraphics()

        Dim tfontconninfo As FontConnectionInfo
        tfontconninfo = Nothing
        Dim Fontlar As Collection
        Fontlar = New Collection
        tfontconninfo.FontName = fontname
        Dim t_font_temp As Font
        t_font_temp = New Font(fontname, 1, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim pxize_mmtopx As Double
        ' Factor applied to font design units; at DpiY 96 it is 1.4 / 96 / 25.4 ≈ 0.000574, so a
        ' family line spacing of 2048 units is stored as about 1.176.
        pxize_mmtopx = 1.4 / _gr.DpiY / 25.4
        tfontconninfo.FontLineSpacing = t_font_temp.FontFamily.GetLineSpacing(FontStyle.Regular) * pxize_mmtopx
        tfontconninfo.EmHeight = t_font_temp.FontFamily.GetEmHeight(FontStyle.Regular) * pxize_mmtopx
        tfontconninfo.CellAscent = t_font_temp.FontFamily.GetCellAscent(FontStyle.Regular) * pxize_mmtopx
        tfontconninfo.CellDescent = t_font_temp.FontFamily.GetCellDescent(FontStyle.Regular) * pxize_mmtopx
        tfonttext = FontCodeMap.ChBn

        ' Each pass pairs a style with the key prefix harfOku puts before every glyph key, so each
        ' character is stored once per style under a different key.
        For fstype = 1 To 4
            Select Case fstype
                Case 1
                    tfonttext = FontCodeMap.ChBn
                    tfonttip = FontStyle.Regular
                Case 2
                    tfonttext = FontCodeMap.Ch2
                    tfonttip = FontStyle.Bold
                Case 3
                    tfonttext = FontCodeMap.Ch0
                    tfonttip = FontStyle.Italic
                Case 4
                    tfonttext = FontCodeMap.ChK
                    tfonttip = FontStyle.Bold Or FontStyle.Italic
            End Select

            Dim t_font As Font
            t_font = New Font(fontname, 1, tfonttip, GraphicsUnit.Pixel)
            Dim itlc1 As Boolean = False

            ' True only on the third pass, where the prefix is FontCodeMap.Ch0 and the style is
            ' Italic; it goes to harfOku's italic parameter.
            If tfonttext = FontCodeMap.Ch0 Then
                itlc1 = True
            End If

            For ech = 0 To chf.Count - 1
                kmt += 1
                ' Without the reset the path would keep the outlines of all earlier characters and
                ' each glyph would contain them too.
                path.Reset()

                ' chf holds strings; under late-bound conversion the Char takes the first
                ' character of each entry.
                Dim chr1 As Char = chf(ech)
                Dim chr11 As String
                Dim ascii1 As Integer
                ' The chf entry equal to FontCodeMap.Chl is imported as the double-quote
                ' character, so that glyph's outline and key come from the quote.
                If chr1 = FontCodeMap.Chl Then
                    chr1 = """"c
                    chr11 = chr1
                    ascii1 = Asc(chr1)
                    Dim ascii11 As Integer
                    ascii11 = AscW(chr1)
                    If ascii11 <> ascii1 Then
                        ascii1 = ascii11
                    End If
                Else

                    chr11 = chr1
                    ascii1 = Asc(chr1)
                    Dim ascii11 As Integer
                    ascii11 = AscW(chr1)
                    If ascii11 <> ascii1 Then
                        ascii1 = ascii11
                    End If
                End If

                If exetesting = False Then
                    ' Size 1 at the origin matches the 1-pixel t_font used for measuring, so
                    ' outline coordinates and measured width share one scale before harfOku
                    ' rescales them.
                    path.AddString(chr11, t_font.FontFamily, tfonttip, 1, New Point(0, 0), StringFormat.GenericDefault)
                Else
                    Dim pfc As New PrivateFontCollection
                    path.AddString(chr11, pfc.Families(0), tfonttip, 1, New Point(0, 0), StringFormat.GenericDefault)
                End If
                Dim lenstring1 As SizeF
                ' GenericTypographic measures without the padding of the default format; for
                ' outline glyphs harfOku uses this width as the advance.
                lenstring1 = _gr.MeasureString(CStr(chr11), t_font, 1, StringFormat.GenericTypographic)
                harfOku(chr11, tfonttext, lenstring1.Width, lenstring1.Height, tfontconninfo.CellDescent, Fontlar, exetesting, path, itlc1)
                ' DoEvents lets the window repaint between glyphs so the progress text updates
                ' during the long loop, and it also lets other queued UI events run mid-import.
                Application.DoEvents()
                TextObj.Text = "Reading Font File CybeFen " + " - " + fontname1 + "  " & CInt((kmt * 100 / maxkmt)) & "% Complete"
                TextObj.Refresh()
            Next

        Next
        path = Nothing
        tfontconninfo.Fontlar = Fontlar
        Fontlar = Nothing

        Dim deneObj As BinaryFormatter
        deneObj = New BinaryFormatter
        Dim fstr11 As FileStream
        If exetesting = True Then
            fstr11 = New FileStream(ConstantsYeni.Path_Fonts, FileMode.Create, FileAccess.Write, FileShare.None)
            deneObj.Serialize(fstr11, tfontconninfo)
            fstr11.Close()
        Else
            ' FileMode.Create replaces any earlier file for the same font; the content is the
            ' BinaryFormatter stream of tfontconninfo, whatever the extension.
            fstr11 = New FileStream(Application.StartupPath & "\Data\Fonts\" & fontname & ".dll", FileMode.Create, FileAccess.Write, FileShare.None)
            deneObj.Serialize(fstr11, tfontconninfo)
            fstr11.Close()
        End If
        path = Nothing

        FontCollections.Add(tfontconninfo, tfontconninfo.FontName)
        tfontconninfo = Nothing
        _gr.Dispose()
        kare1.Dispose()
    End Sub
    ''' <summary>
    ''' Turns one character's outline path into a Fonts glyph and adds it to FontCollection under
    ''' FontStyleEk &amp; "U" &amp; code; prefix P and "A" gives "PU65". All work sits in a Try with
    ''' an empty Catch. Any failure, including the duplicate-key error Collection.Add raises for a
    ''' character already stored in this style, silently leaves that glyph out while the import goes
    ''' on.
    ''' </summary>
    Public Shared Sub harfOku(harftext As String, FontStyleEk As String, harfw As Double, harfh As Double, decent1 As Double, FontCollection As Collection, singleStroke As Boolean, graphics_path As Drawing2D.GraphicsPath, italic As Boolean)

        Try
            Dim NodePts() As Vector
            ReDim NodePts(graphics_path.PathPoints.Count - 1)
            Dim NodeType() As Integer
            ReDim NodeType(graphics_path.PathPoints.Count - 1)
            Dim fntsax As Integer
            Dim fntntgc As Integer

            Dim harfbbx As System.Drawing.RectangleF
            harfbbx = graphics_path.GetBounds

            ' singleStroke picks 1.56 over 1.4 and also decides below whether the measured width
            ' replaces the advance.
            Dim fntscalex As Single = 1
            If singleStroke = True Then
                fntscalex = 1.56
            Else
                fntscalex = 1.4
            End If

            ' Shifts X left by 0.25, flips Y so y = harfh maps to 0 and values grow upward, then
            ' lowers everything by 1.1 × the descent. With scale 1.4, harfh 1.2 and decent1 0.1,
            ' path point (0.5, 0.2) becomes X = 0.25 × 1.4 = 0.35 and Y = 1.0 × 1.4 − 0.11 = 1.29.
            For i = 0 To graphics_path.PathPoints.Count - 1
                NodePts(i) = New Vector
                NodePts(i).X = (graphics_path.PathPoints(i).X - 0.25) * fntscalex
                NodePts(i).Y = (harfh - graphics_path.PathPoints(i).Y) * fntscalex - (decent1 * 1.1)
            Next

            ' Types are copied index for index, so NodeType(i) always describes NodePts(i);
            ' FontProcess depends on this pairing.
            For i = 0 To graphics_path.PathPoints.Count - 1
                NodeType(i) = graphics_path.PathTypes(i)
            Next

            Dim nfont As Fonts
            nfont = New Fonts
            nfont.SingleLine = False
            nfont = FontProcess(NodePts, NodeType)
            nfont.textStr = harftext
            nfont.BBoxupdate()
            ' For outline fonts the advance becomes the typographic width scaled like the points,
            ' replacing the width BBoxupdate took from the outline's bounds.
            If singleStroke = False Then
                nfont.BBoxGen.X = harfw * fntscalex
            End If
            ' When Asc and AscW differ AscW is kept, so the key number is always the AscW value.
            fntntgc = AscW(harftext)
            fntsax = Asc(harftext)
            If fntntgc <> fntsax Then
                fntsax = fntntgc
            End If

            FontCollection.Add(nfont, FontStyleEk & "U" & fntsax)

            nfont = Nothing
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Characters imported in each pass, in order. Glyph36, Glyph97, Glyph74, Glyph89, Glyph51,
    ''' Glyph59 and Glyph174 each occur twice. The second occurrence builds the same key, so its Add
    ''' fails in harfOku and the first glyph stays, though the progress count includes both.
    ''' </summary>
    Private Shared chf() As String = {
        FontCodeMap.Glyph1,
        FontCodeMap.Chl,
        FontCodeMap.Glyph3,
        FontCodeMap.Glyph4,
        FontCodeMap.Glyph5,
        FontCodeMap.Glyph6,
        FontCodeMap.Glyph7,
        FontCodeMap.Glyph8,
        FontCodeMap.Glyph9,
        FontCodeMap.Glyph10,
        FontCodeMap.Glyph11,
        FontCodeMap.Glyph12,
        FontCodeMap.Glyph13,
        FontCodeMap.Glyph14,
        FontCodeMap.Glyph15,
        FontCodeMap.Glyph16,
        FontCodeMap.Glyph17,
        FontCodeMap.Glyph18,
        FontCodeMap.Glyph19,
        FontCodeMap.Glyph20,
        FontCodeMap.Glyph21,
        FontCodeMap.Glyph22,
        FontCodeMap.Glyph23,
        FontCodeMap.Glyph24,
        FontCodeMap.Glyph25,
        FontCodeMap.Glyph26,
        FontCodeMap.Glyph27,
        FontCodeMap.Glyph28,
        FontCodeMap.Glyph29,
        FontCodeMap.Glyph30,
        FontCodeMap.Glyph31,
        FontCodeMap.Glyph32,
        FontCodeMap.Glyph33,
        FontCodeMap.Ch2,
        FontCodeMap.ChK,
        FontCodeMap.Glyph36,
        FontCodeMap.Glyph37,
        FontCodeMap.Glyph38,
        FontCodeMap.Glyph39,
        FontCodeMap.Glyph40,
        FontCodeMap.Glyph41,
        FontCodeMap.Glyph42,
        FontCodeMap.Ch0,
        FontCodeMap.Glyph44,
        FontCodeMap.Glyph45,
        FontCodeMap.Glyph46,
        FontCodeMap.Glyph47,
        FontCodeMap.Glyph48,
        FontCodeMap.Glyph49,
        FontCodeMap.Glyph50,
        FontCodeMap.Glyph51,
        FontCodeMap.Glyph52,
        FontCodeMap.Glyph53,
        FontCodeMap.Glyph54,
        FontCodeMap.Glyph55,
        FontCodeMap.Glyph56,
        FontCodeMap.Glyph57,
        FontCodeMap.Glyph58,
        FontCodeMap.Glyph59,
        FontCodeMap.Glyph60,
        FontCodeMap.Glyph61,
        FontCodeMap.Glyph62,
        FontCodeMap.Glyph63,
        FontCodeMap.Glyph64,
        FontCodeMap.Glyph65,
        FontCodeMap.Glyph66,
        FontCodeMap.Glyph67,
        FontCodeMap.Glyph68,
        FontCodeMap.Glyph69,
        FontCodeMap.Glyph70,
        FontCodeMap.Glyph71,
        FontCodeMap.Glyph72,
        FontCodeMap.Glyph73,
        FontCodeMap.Glyph74,
        FontCodeMap.Glyph75,
        FontCodeMap.Glyph76,
        FontCodeMap.Glyph77,
        FontCodeMap.Glyph78,
        FontCodeMap.Glyph79,
        FontCodeMap.Glyph80,
        FontCodeMap.Glyph81,
        FontCodeMap.Glyph82,
        FontCodeMap.Glyph83,
        FontCodeMap.Glyph84,
        FontCodeMap.Glyph85,
        FontCodeMap.Glyph86,
        FontCodeMap.Glyph87,
        FontCodeMap.Glyph88,
        FontCodeMap.Glyph89,
        FontCodeMap.Glyph90,
        FontCodeMap.Glyph91,
        FontCodeMap.Glyph92,
        FontCodeMap.Glyph93,
        FontCodeMap.Glyph94,
        FontCodeMap.Glyph95,
        FontCodeMap.Glyph96,
        FontCodeMap.Glyph97,
        FontCodeMap.Glyph98,
        FontCodeMap.Glyph99,
        FontCodeMap.Glyph100,
        FontCodeMap.Glyph101,
        FontCodeMap.Glyph102,
        FontCodeMap.Glyph103,
        FontCodeMap.Glyph104,
        FontCodeMap.Glyph105,
        FontCodeMap.Glyph106,
        FontCodeMap.Glyph107,
        FontCodeMap.Glyph36,
        FontCodeMap.Glyph97,
        FontCodeMap.Glyph110,
        FontCodeMap.Glyph111,
        FontCodeMap.Glyph112,
        FontCodeMap.Glyph113,
        FontCodeMap.Glyph114,
        FontCodeMap.Glyph74,
        FontCodeMap.Glyph116,
        FontCodeMap.Glyph117,
        FontCodeMap.Glyph118,
        FontCodeMap.Glyph119,
        FontCodeMap.Glyph120,
        FontCodeMap.Glyph121,
        FontCodeMap.Glyph122,
        FontCodeMap.Glyph123,
        FontCodeMap.Glyph124,
        FontCodeMap.Glyph125,
        FontCodeMap.Glyph126,
        FontCodeMap.Glyph127,
        FontCodeMap.Glyph89,
        FontCodeMap.Glyph129,
        FontCodeMap.Glyph130,
        FontCodeMap.Glyph131,
        FontCodeMap.Glyph132,
        FontCodeMap.Glyph51,
        FontCodeMap.Glyph59,
        FontCodeMap.Glyph135,
        FontCodeMap.Glyph136,
        FontCodeMap.Glyph137,
        FontCodeMap.Glyph138,
        FontCodeMap.Glyph139,
        FontCodeMap.Glyph140,
        FontCodeMap.Glyph141,
        FontCodeMap.Glyph142,
        FontCodeMap.Glyph143,
        FontCodeMap.Glyph144,
        FontCodeMap.Glyph145,
        FontCodeMap.Glyph146,
        FontCodeMap.Glyph147,
        FontCodeMap.Glyph148,
        FontCodeMap.Glyph149,
        FontCodeMap.Glyph150,
        FontCodeMap.Glyph151,
        FontCodeMap.Glyph152,
        FontCodeMap.Glyph153,
        FontCodeMap.Glyph154,
        FontCodeMap.Glyph155,
        FontCodeMap.Glyph156,
        FontCodeMap.Glyph157,
        FontCodeMap.Glyph158,
        FontCodeMap.Glyph159,
        FontCodeMap.Glyph160,
        FontCodeMap.Glyph161,
        FontCodeMap.Glyph162,
        FontCodeMap.Glyph163,
        FontCodeMap.Glyph164,
        FontCodeMap.Glyph165,
        FontCodeMap.Glyph166,
        FontCodeMap.Glyph167,
        FontCodeMap.Glyph168,
        FontCodeMap.Glyph169,
        FontCodeMap.Glyph170,
        FontCodeMap.Glyph171,
        FontCodeMap.Glyph172,
        FontCodeMap.Glyph173,
        FontCodeMap.Glyph174,
        FontCodeMap.Glyph174,
        FontCodeMap.Glyph176,
        FontCodeMap.Glyph177,
        FontCodeMap.Glyph178,
        FontCodeMap.Glyph179,
        FontCodeMap.Glyph180,
        FontCodeMap.Glyph181,
        FontCodeMap.Glyph182,
        FontCodeMap.Glyph183,
        FontCodeMap.Glyph184,
        FontCodeMap.Glyph185,
        FontCodeMap.Glyph186,
        FontCodeMap.Glyph187,
        FontCodeMap.Glyph188,
        FontCodeMap.Glyph189,
        FontCodeMap.Glyph190,
        FontCodeMap.Glyph191,
        FontCodeMap.Glyph192,
        FontCodeMap.Glyph193,
        FontCodeMap.Glyph194,
        FontCodeMap.Glyph195,
        FontCodeMap.Glyph196,
        FontCodeMap.Glyph197,
        FontCodeMap.Glyph198,
        FontCodeMap.Glyph199,
        FontCodeMap.Glyph200,
        FontCodeMap.Glyph201,
        FontCodeMap.Glyph202,
        FontCodeMap.Glyph203,
        FontCodeMap.Glyph204,
        FontCodeMap.Glyph205,
        FontCodeMap.Glyph206,
        FontCodeMap.Glyph207,
        FontCodeMap.Glyph208,
        FontCodeMap.Glyph209,
        FontCodeMap.Glyph210,
        FontCodeMap.Glyph211,
        FontCodeMap.Glyph212,
        FontCodeMap.Glyph213,
        FontCodeMap.Glyph214,
        FontCodeMap.Glyph215,
        FontCodeMap.Glyph216,
        FontCodeMap.Glyph217,
        FontCodeMap.Glyph218,
        FontCodeMap.Glyph219,
        FontCodeMap.Glyph220,
        FontCodeMap.Glyph221,
        FontCodeMap.Glyph222,
        FontCodeMap.Glyph223,
        FontCodeMap.Glyph224,
        FontCodeMap.Glyph225,
        FontCodeMap.Glyph226,
        FontCodeMap.Glyph227,
        FontCodeMap.Glyph228,
        FontCodeMap.Glyph229,
        FontCodeMap.Glyph230,
        FontCodeMap.Glyph231,
        FontCodeMap.Glyph232,
        FontCodeMap.Glyph233,
        FontCodeMap.Glyph234
    }

    ''' <summary>
    ''' TextData and typedata must be the same length and index-aligned. Contours are stored in
    ''' Regionim from index 1; slot 0 keeps its default and every later loop skips it. A contour
    ''' whose points all lie inside another becomes that contour's child. Each contour inside no
    ''' other is triangulated together with its children.
    ''' </summary>
    Public Shared Function FontProcess(ByVal TextData() As Vector, ByVal typedata() As Integer) As Fonts
        Dim Regionim(0) As reginfo
        Dim intsections_main(0) As IntersectionInfo
        Dim T_joints(0) As JointInfo
        Dim zero As New Vector(0, 0, 0)
        Dim itembisayisi As Integer
        Dim ptlist As New List(Of Vector)
        Dim t_ptlist_left As New List(Of Vector)

        ' Types follow GDI+ PathPointType: 0 starts a figure, 1 is a line point, 3 a Bézier point,
        ' and larger values carry flag bits such as close-subpath, which Case Is > 3 treats as a
        ' contour end.
        For t = 0 To typedata.Count - 1
            Dim yeniEDL As Boolean = False
            Select Case typedata(t)
                ' A figure start discards any points left from an unfinished figure.
                Case 0
                    t_ptlist_left.Clear()
                    t_ptlist_left.Add(TextData(t))
                Case 1
                    t_ptlist_left.Add(TextData(t))
                ' Collects the Bézier run: the point before it, every consecutive type-3 point,
                ' and the first point after the run. Setting t to one before that last point makes
                ' the outer For revisit it, usually in Case Is > 3, where it is added again and
                ' closes the contour. ptinlist removes the duplicate later.
                Case 3
                    ptlist.Clear()
                    ' With only the start point collected, it is cleared because the sampled curve
                    ' begins with that same point.
                    If t_ptlist_left.Count = 1 Then
                        ptlist.Add(TextData(t - 1))
                        t_ptlist_left.Clear()
                    Else
                        ptlist.Add(TextData(t - 1))
                    End If
                    For r_count = t To typedata.Count - 1
                        ' If the run reaches the last index, that point ends the curve and the
                        ' contour is finished in this same iteration.
                        If r_count = typedata.Count - 1 Then
                            ptlist.Add(TextData(r_count))
                            t = r_count
                            yeniEDL = True
                            Exit For
                        ElseIf typedata(r_count) <> 3 Then
                            ptlist.Add(TextData(r_count))
                            t = r_count - 1
                            Exit For
                        ElseIf typedata(r_count) = 3 Then
                            ptlist.Add(TextData(r_count))
                            t = r_count
                        End If
                    Next


                    ' With exactly three points no group of four exists, so
                    ' GetQuadraticBezierPoints returns only the last point.
                    If ptlist.Count > 2 Then
                        Dim arc_pts() As Vector
                        arc_pts = GetQuadraticBezierPoints(ptlist, 2)
                        For Each jpt In arc_pts
                            t_ptlist_left.Add(jpt)
                        Next
                    End If

                ' A flagged Bézier end point is added here as a plain point, its curve having
                ' already been sampled in Case 3.
                Case Is > 3

                    t_ptlist_left.Add(TextData(t))

                    yeniEDL = True
            End Select

            ' The contour also closes at the last index without a close flag, so an open final
            ' figure still becomes a contour.
            If yeniEDL = True Or t = typedata.Count - 1 Then
                Dim unq As New List(Of Vector)
                ' Keeps the first of any points within 1e-8, dropping repeats from shared Bézier
                ' endpoints and revisited closing points that would give zero-length edges.
                For u = 0 To t_ptlist_left.Count - 1
                    If ptinlist(unq, t_ptlist_left(u)) = False Then
                        unq.Add(t_ptlist_left(u))
                    End If
                Next
                t_ptlist_left = unq
                unq = Nothing
                Dim normalvector As Vector
                normalvector = normalvector.CalcNormalPolygon(t_ptlist_left.ToArray)

                ' Reversing contours with a negative Z normal gives all of them one orientation
                ' before area calculation and triangulation.
                If normalvector.Z < 0 Then
                    t_ptlist_left.Reverse()
                End If

                ' itembisayisi both counts contours and indexes them, so Regionim grows by one per
                ' contour and slot 0 stays unused.
                itembisayisi += 1
                ReDim Preserve Regionim(itembisayisi)
                Regionim(itembisayisi) = New reginfo
                Regionim(itembisayisi).RegionArea = GetAreaCalcAreaNowell(t_ptlist_left.ToArray)
                ReDim Regionim(itembisayisi).SegmentPtler(t_ptlist_left.Count - 1)
                For ptlc = 0 To t_ptlist_left.Count - 1
                    Regionim(itembisayisi).SegmentPtler(ptlc) = New Vector(t_ptlist_left(ptlc).X, t_ptlist_left(ptlc).Y, 0)
                Next
                yeniEDL = False

                t_ptlist_left.Clear()
            End If
        Next


        ' Tests every ordered pair, with x as the candidate parent. y counts as inside x only if
        ' every one of its points tests inside x's polygon. Counter = True then marks y as a child
        ' so it is not triangulated on its own.
        For x = 1 To Regionim.Count - 1
            Regionim(x).RegionNo = x
            For y = 1 To Regionim.Count - 1
                If x <> y Then
                    Dim intersectionCounter As Integer = 0
                    For rec1 = 0 To Regionim(y).SegmentPtler.Count - 1
                        If TestPtinPolygon(Regionim(x).SegmentPtler, Regionim(y).SegmentPtler(rec1)) = True Then
                            intersectionCounter += 1
                        End If
                    Next
                    If intersectionCounter = Regionim(y).SegmentPtler.Count Then
                        Regionim(x).ChildRegionNo += 1
                        If Regionim(x).ChildRegions Is Nothing Then Regionim(x).ChildRegions = New Collection
                        Regionim(x).ChildRegions.Add(Regionim(y))
                        Regionim(y).Counter = True
                    End If

                End If
            Next

        Next

        ' BBoxupdate derives the glyph's bounds from the contours before any triangles are added.
        Dim fntItems As Fonts
        fntItems = New Fonts(New Vector(0, 0, 0), InsertMode.Normal, 0, FontCodeMap.Glyph16, FontCodeMap.ChBn, 1, FontCodeMap.ChBn, 0)
        fntItems.Contours = Regionim
        fntItems.BBoxupdate()
        Dim clonecollection As Collection
        clonecollection = New Collection
        ' Only contours with Counter False start a group: the outer contour first, then its
        ' children, so the ear clipper gets an outline followed by its holes.
        For z = 1 To fntItems.Contours.Count - 1
            If fntItems.Contours(z).Counter = False Then 'true ise ondan sahiptir
                clonecollection.Clear()
                fntItems.Contours(z).RegionNo = z
                clonecollection.Add(fntItems.Contours(z))

                For Each chReg As reginfo In fntItems.Contours(z).ChildRegions
                    clonecollection.Add(chReg)
                Next
                Dim ccount1 As List(Of TriangleEski)
                ccount1 = TriangulateEarClipping.Triangulate_with_region(clonecollection)
                For Each kli In ccount1
                    fntItems.triangles.Add(kli)
                Next
            End If

        Next

        Return fntItems
    End Function

    ''' <summary>
    ''' Evaluates the cubic Bernstein form on groups of four points, stepping 3 so neighbouring
    ''' segments share an endpoint. The step is 1 / limiter; with limiter 2, t takes 0, 0.5 and 1,
    ''' so P0..P3 yields P0, (P0 + 3P1 + 3P2 + P3) / 8 and P3. The last input point is always
    ''' appended, which repeats P3 here.
    ''' </summary>
    Public Shared Function GetQuadraticBezierPoints(Ptler As List(Of Vector), limiter As Integer) As Vector()
        Dim tcopy1 As Double = 1 / limiter
        Dim newlist As New List(Of Vector)
        For i = 0 To Ptler.Count - 1 - 3 Step 3 '4 er list dolaşılıyor. her gurupta , 1 baslanıc , 1 eger , 2 bekleyen nokta , veya 2 uclu egri varsa 2 kontrol noktası var son nokta listedki 0  3 al goruyor 2 kontrol noktası var 
            ' Exit For stops at the first t above 1, so the bound 2 is never reached and t = 1 is
            ' the last sample.
            For t As Double = 0 To 2 Step tcopy1
                If t > 1 Then Exit For
                Dim pt As Vector
                pt = New Vector
                pt = Math.Pow((1 - t), 3) * Ptler(i) + 3 * Math.Pow((1 - t), (2)) * t * Ptler(i + 1) + 3 * Math.Pow((1 - t), (1)) * Math.Pow(t, 2) * Ptler(i + 2) + Math.Pow(t, 3) * Ptler(i + 3)
                newlist.Add(pt)
            Next
        Next

        ' Points after the last complete group are not sampled; with five points, P0..P3 are
        ' sampled and only P4 is appended.
        newlist.Add(Ptler(Ptler.Count - 1))
        Return newlist.ToArray
    End Function

    ''' <summary>
    ''' Compares X and Y separately against 1e-8, a box test rather than a distance test, and
    ''' ignores Z.
    ''' </summary>
    Private Shared Function ptinlist(ptlist As List(Of Vector), Mpt As Vector) As Boolean
        For Each lpt In ptlist
            If Math.Abs(lpt.X - Mpt.X) < 0.00000001 Then
                If Math.Abs(lpt.Y - Mpt.Y) < 0.00000001 Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Placement mode handed to a new glyph (Fonts.TypeAlt).
    ''' </summary>
    Private Enum InsertMode
        ''' <summary>
        ''' FontProcess passes this value to the Fonts constructor for every glyph.
        ''' </summary>
        Normal = 0
    End Enum
End Class
