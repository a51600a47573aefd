' Edits a working copy of the active document's line types in a dialog and writes that copy back
' on OK. Load clones every document line type into LTypeTumListe, keyed by name. ListBox1 mirrors
' that collection's order: selecting an entry fills the text boxes, and the preview is painted by
' re-parsing the pattern text. LineTypeUpdate commits edits to the selected clone by re-parsing
' the pattern through CizgiTipiStringSegmentEkle, and LinetypeInfoChange blocks those commits
' while the boxes are filled by code. OK replaces the document's collection with the copy, applies
' the selection to the main layer, stores the global scale and rebinds and regenerates every
' entity; Cancel only drops the copy.
Imports System.Runtime.InteropServices

Public Class LineTypeForm
    ''' <summary>
    ''' Preview pen; the Paint handler disposes it and replaces it with a thinner one on every
    ''' paint.
    ''' </summary>
    Dim ltypeviewpic As Pen = New Pen(System.Drawing.Color.Black, 2)
    ''' <summary>
    ''' Working copies of the line types, keyed by name, in the same order as ListBox1 (list index i
    ''' is collection item i+1, since Collection is 1-based). Edits stay here until OK copies them
    ''' into the document, so Cancel leaves the document as it was.
    ''' </summary>
    Dim LTypeTumListe As Collection
    Dim hatucuzunlugu As Integer = 60

    ''' <summary>
    ''' While True, LineTypeUpdate returns at once. LoadCurrentSegments sets it while filling the
    ''' text boxes, so TextBox2's change handler cannot write half-loaded values back into the
    ''' selected type.
    ''' </summary>
    Dim LinetypeInfoChange As Boolean = True

    Public Sub New()

        ' This call is required by the designer.
        Me.InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub LineTypeForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LTypeTumListe = New Collection

        ' Each type is cloned, so edits in the dialog never reach the document's objects before
        ' OK.
        For Each curtype As CizgiTipi In ActiveDoc1.GetLineTypes
            Dim newType As CizgiTipi = curtype.Clone
            LTypeTumListe.Add(newType, newType.name)
        Next
        listboxlistele()
        Label6.Text = ActiveDoc1.MainLayer.LineType.name.ToString
        Dim tmpolcu As Object = ActiveDoc1.fileOptions.DrawingUnits
        ' A zero drawing unit is shown as 1.
        If tmpolcu = 0 Then tmpolcu = 1
        TextBoxGlobalScale.Text = tmpolcu
        LabelCurrentLineType.Text = GetStr(9099)  '"Current line type"
        GroupBoxDetails.Text = GetStr(9092)  '"Line Type Details"
        LabelName.Text = GetStr(9098) '"Name"
        LabelDescription.Text = GetStr(9094) '"Description"
        LabelScale.Text = GetStr(9095)
        ButtonScale.Text = GetStr(9096)
        LabelFormat.Text = GetStr(9091)  '"Pattern"
        LabelPreview.Text = GetStr(9101)  '"Segments preview"

        ButtonNew.Text = GetStr(24)  '"New line type"
        ButtonAddFromFile.Text = GetStr(9102)
        ButtonDelete.Text = GetStr(19)
        ButtonCurrent.Text = GetStr(336)
        ButtonOK.Text = GetStr("ButtonOK")
        ButtonCancel.Text = GetStr(13)  '"Cancel"
        Me.Text = GetStr(9103) '"Line Types"

    End Sub
    ''' <summary>
    ''' Appends segments parsed from a comma-separated pattern to EklenecekCollection. Dash lengths
    ''' become type 1 segments, and a bracketed text shape becomes one type 2 segment placed between
    ''' the dashes before and after it. Only the first bracket pair is read. Any parse error is
    ''' swallowed, so segments appended before the error stay in the collection.
    ''' </summary>
    Public Shared Sub CizgiTipiStringSegmentEkle(ByVal CizgiInfo As String, ByVal prevScale As Double, ByRef EklenecekCollection As Collection)
        Try
            ' Plain form: every field must be a number, and only this branch multiplies lengths by
            ' prevScale. Example: "12.5,-5,0" with prevScale 2 gives lengths 25, -10 and 0.
            If CizgiInfo.Contains("[") = False Then
                Dim array() As String = CizgiInfo.Split(",")
                For Each sAsString As String In array
                    Dim nSegment As New CizgiTipiSegType
                    ' "." is swapped for the culture's decimal separator, so a pattern written
                    ' with "." parses in any culture.
                    nSegment.length = Double.Parse(sAsString.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)) * prevScale
                    nSegment.type = 1
                    EklenecekCollection.Add(nSegment)
                Next

            Else
                Dim shapebaslangic As Integer
                Dim shapebitis As Integer
                shapebaslangic = InStr(CizgiInfo, "[", CompareMethod.Text)
                shapebitis = InStr(CizgiInfo, "]", CompareMethod.Text)
                Dim metin1 As String = Strings.Left(CizgiInfo, shapebaslangic - 1)
                ' metin2 skips the one character after "]", where the comma is expected. Example:
                ' "10,[""A"",STD,S=1],-3" gives metin1 "10," and metin2 "-3"; the empty field
                ' after "10," is dropped by the Trim check.
                Dim metin2 As String = Strings.Right(CizgiInfo, Math.Max(0, CizgiInfo.Length - shapebitis - 1))
                Dim metinshape As String = Mid(CizgiInfo, shapebaslangic + 1, shapebitis - shapebaslangic - 1)

                Dim arr1 As String() = metin1.Split(",")
                Dim arr2 As String() = metin2.Split(",")
                For Each sAsString As String In arr1
                    If sAsString.Trim <> "" Then
                        Dim nSegment As New CizgiTipiSegType
                        nSegment.length = Double.Parse(sAsString.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator))
                        nSegment.type = 1
                        EklenecekCollection.Add(nSegment)
                    End If
                Next

                Dim nSegmentshp As New CizgiTipiSegType
                Dim metin3 As String() = metinshape.Split(",")
                For Each ss As String In metin3
                    ' Tokens are classified in order. The first bare token without "." becomes the
                    ' text, with quotes removed. Later bare tokens name a text style, falling back
                    ' to style "267". Keyed tokens set scale, text, rotation (A= or R=) or
                    ' offsets, with "." replaced by ",". A bare token holding "." before any text
                    ' is set is ignored.
                    If ss.Contains("=") = False And nSegmentshp.text = "" And ss.Contains(".") = False Then
                        nSegmentshp.text = ss.Replace("""", "")
                    ElseIf ss.Contains("=") = False And nSegmentshp.text <> "" Then
                        If ActiveDoc1.TextStyles.Contains(ss) Then
                            nSegmentshp.TextStyle = ActiveDoc1.TextStyles(ss)
                        Else
                            nSegmentshp.TextStyle = ActiveDoc1.TextStyles("267")
                        End If
                    ElseIf ss.Contains("S=") Then
                        nSegmentshp.scale = Double.Parse(ss.Split("=")(1).Replace(".", ","))
                    ElseIf ss.Contains("T=") Then
                        nSegmentshp.text = ss
                    ElseIf ss.Contains("A=") Then
                        nSegmentshp.rotation = Double.Parse(ss.Split("=")(1).Replace(".", ","))
                    ElseIf ss.Contains("R=") Then
                        nSegmentshp.rotation = Double.Parse(ss.Split("=")(1).Replace(".", ","))
                    ElseIf ss.Contains("X=") Then 'x offset
                        nSegmentshp.offset.X = Double.Parse(ss.Split("=")(1).Replace(".", ","))
                    ElseIf ss.Contains("Y=") Then 'y offset
                        nSegmentshp.offset.Y = Double.Parse(ss.Split("=")(1).Replace(".", ","))
                    End If
                Next
                nSegmentshp.type = 2
                ' Gives the shape a style even when no bare style token was present, because the
                ' listing and preview read TextStyle.
                If nSegmentshp.TextStyle Is Nothing Then nSegmentshp.TextStyle = ActiveDoc1.TextStyles("267")

                EklenecekCollection.Add(nSegmentshp)

                For Each sAsString As String In arr2
                    If sAsString.Trim <> "" Then
                        Dim nSegment As New CizgiTipiSegType
                        nSegment.length = Double.Parse(sAsString.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator))
                        nSegment.type = 1
                        EklenecekCollection.Add(nSegment)
                    End If
                Next
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs on every selection change: it puts ButtonNew back into its "new" mode, fills the boxes
    ''' from the selected working copy and repaints the preview.
    ''' </summary>
    Private Sub LoadCurrentSegments(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ButtonNew.Text = GetStr(24)
        LinetypeInfoChange = True
        TextBox1.Enabled = False
        TextBox2.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        hatucuzunlugu = PictureBox1.Width
        ButtonDelete.Enabled = True
        ' The first three entries are treated as fixed: they cannot be deleted, and their boxes
        ' stay disabled.
        If ListBox1.SelectedIndex < 3 Then
            ButtonDelete.Enabled = False
        Else
            TextBox1.Enabled = True
            TextBox2.Enabled = True
            TextBox3.Enabled = True
            TextBox4.Enabled = True
        End If

        PictureBox1.CreateGraphics().Dispose()
        PictureBox1.Invalidate()

        ' The three named entries only show their name; any other item must be a key in
        ' LTypeTumListe.
        Select Case ListBox1.SelectedItem

            Case "ByLayer"
                TextBox1.Text = "ByLayer"
                TextBox2.Text = ""
                TextBox3.Text = ""
            Case "ByBlock"
                TextBox1.Text = "ByBlock"
                TextBox2.Text = ""
                TextBox3.Text = ""
            Case "Continuous"
                TextBox1.Text = "Continuous"
                TextBox2.Text = ""
                TextBox3.Text = ""
            Case Else

                Dim curType As CizgiTipi = LTypeTumListe(ListBox1.SelectedItem)
                TextBox1.Text = curType.name
                TextBox2.Text = curType.description

                Dim strshape As String = ""
                ' Rebuilds the pattern text from the segments. Lengths are written with "." as the
                ' decimal mark, each followed by a comma. Type 2 shapes are written as
                ' "[text,style,scale,rotation,x,y]; " and type 4 as "{style,scale,rotation,x,y];
                ' ". Example: lengths 12.5 and -5 give "12.5,-5,", and the trailing comma is
                ' trimmed to "12.5,-5".
                For i As Integer = 1 To curType.segments.Count
                    Dim tmp As CizgiTipiSegType = curType.segments(i)

                    If tmp.type = 1 Or tmp.type = 0 Then
                        strshape = strshape & Replace(Trim(tmp.length), ",", ".", 1) & ","
                    ElseIf tmp.type = 2 Then
                        ' A missing style defaults to "267", and the default is stored in the
                        ' segment itself.
                        If tmp.TextStyle Is Nothing Then tmp.TextStyle = ActiveDoc1.TextStyles("267")

                        strshape = strshape & "[" & tmp.text & "," & tmp.TextStyle.Name & "," & Replace(tmp.scale, ",", ".", 1) & "," & _
                        Replace(tmp.rotation, ",", ".", 1) & "," & Replace(tmp.offset.X, ",", ".", 1) & "," & Replace(tmp.offset.Y, ",", ".", 1) & "]; "

                    ElseIf tmp.type = 4 Then
                        If tmp.TextStyle Is Nothing Then tmp.TextStyle = ActiveDoc1.TextStyles("267")

                        strshape = strshape & "{" & tmp.TextStyle.Name & "," & Replace(tmp.scale, ",", ".", 1) & "," & _
                        Replace(tmp.rotation, ",", ".", 1) & "," & Replace(tmp.offset.X, ",", ".", 1) & "," & Replace(tmp.offset.Y, ",", ".", 1) & "]; "
                    End If

                Next
                TextBox3.Text = strshape.TrimEnd(","c)

        End Select

        PictureBox1.Invalidate()
        ' Cleared only after every box is filled, so later user edits commit through
        ' LineTypeUpdate.
        LinetypeInfoChange = False

    End Sub

    ''' <summary>
    ''' Paints the preview from the text currently typed in TextBox3 and TextBox4, not from the
    ''' stored segments, so uncommitted edits show. Any exception, such as an unparsable number,
    ''' silently ends the painting.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Try
            ' With PageUnit set to Point, every coordinate and size below is read in points.
            e.Graphics.PageUnit = GraphicsUnit.Point

            ' The old pen is disposed before it is replaced, because a new one is created on every
            ' paint.
            ltypeviewpic.Dispose()
            ltypeviewpic = New Pen(Color.Black, 0.2)

            Dim tmpglscale As String = TextBox4.Text
            ' An empty scale reads as 1, and a non-positive scale is forced to 1.
            If tmpglscale = "" Then tmpglscale = "1"
            Dim globalscale As Double = Double.Parse(tmpglscale)
            If globalscale <= 0 Then globalscale = 1
            Dim tmpdrawing As DrawingProperties = ActiveDoc1.fileOptions

            ' The sample line runs horizontally from x 15 to the box width minus 100, five units
            ' above the vertical middle.
            Dim baslangic As New Vector(15, PictureBox1.Height / 2 - 5, 0)
            Dim bitis As New Vector(PictureBox1.Width - 100, PictureBox1.Height / 2 - 5, 0)
            Dim StartPoint As New PointF(baslangic.X, baslangic.Y)
            Dim EndPoint As New PointF(bitis.X, bitis.Y)
            ' BirimVektor is the step per unit of length. Positions are compared through the norm2
            ' of their offset from the start, against SatirUzunlugu2, the same measure taken for
            ' the whole line.
            Dim Uzunluk As Vector = bitis - baslangic
            Dim BirimVektor As Vector = Uzunluk.norm
            Uzunluk = bitis - baslangic
            Dim SatirUzunlugu2 As Double = Uzunluk.norm2

            ' A zero line-type scale is read as 1.
            Dim ltscale As Double = tmpdrawing.DrawingUnits_LTscale * 1

            If ltscale = 0 Then ltscale = 1

            ' The fixed entries are previewed as one solid line.
            Select Case ListBox1.SelectedItem
                Case "ByLayer"
                    e.Graphics.DrawLine(ltypeviewpic, StartPoint, EndPoint)

                Case "ByBlock"
                    e.Graphics.DrawLine(ltypeviewpic, StartPoint, EndPoint)

                Case "Continuous"
                    e.Graphics.DrawLine(ltypeviewpic, StartPoint, EndPoint)

                Case Else

                    Dim myDP As String = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                    Dim array As New ArrayList

                    Dim strshape As String = ""
                    Dim shape As Boolean = False

                    ' Character scanner. Outside brackets, a comma ends a dash number. "[" starts
                    ' collecting shape fields, keeping their commas, until "]". The last character
                    ' closes a final number as type 0. Every dash and offset is multiplied by
                    ' globalscale. Example: "10,-5,0" yields 10 and -5 as type 1 and 0 as type 0.
                    For i As Integer = 1 To Len(TextBox3.Text)
                        Dim ch As String = Mid(TextBox3.Text, i, 1)
                        If ch = "," And Not shape And strshape <> "" Then
                            Dim nSegment As New CizgiTipiSegType
                            nSegment.length = Double.Parse(Replace(strshape, ".", myDP, 1)) * globalscale
                            nSegment.type = 1
                            array.Add(nSegment)
                            strshape = ""
                            shape = False
                        ElseIf ch = "[" Then
                            shape = True
                        ElseIf ch = "]" Then
                            shape = False
                            ' Shape fields are positional. Field 0 is the quoted text, with its
                            ' first and last characters stripped. Fields 3, 4 and 5 give rotation,
                            ' X offset and Y offset, each read only after an "="; a field without
                            ' "=" leaves the value at 0. Fewer than six fields raise an index
                            ' error that ends the paint. The style is always "267".
                            Dim ShapeMetin() As String = Split(strshape, ",")
                            Dim shp As New CizgiTipiSegType
                            shp.text = Mid(Trim(ShapeMetin(0)), 2, Len(Trim(ShapeMetin(0))) - 2)
                            shp.TextStyle = ActiveDoc1.TextStyles("267")

                            Dim str As String() = Split(ShapeMetin(2), "=")
                            str = Split(ShapeMetin(3), "=")
                            If str.Count > 1 Then
                                Double.TryParse(Replace(str(1), ".", myDP, 1), shp.rotation)
                            End If
                            str = Split(ShapeMetin(4), "=")
                            If str.Count > 1 Then
                                Double.TryParse(Replace(str(1), ".", myDP, 1), shp.offset.X)
                                shp.offset.X *= globalscale
                            End If

                            str = Split(ShapeMetin(5), "=")
                            If str.Count > 1 Then
                                Double.TryParse(Replace(str(1), ".", myDP, 1), shp.offset.Y)
                                shp.offset.Y *= globalscale
                            End If

                            shp.type = 2

                            If shp.type = 2 Then shp.TextStyle = ActiveDoc1.TextStyles("267")
                            array.Add(shp)
                            strshape = ""

                        ElseIf i = Len(TextBox3.Text) Then
                            strshape = strshape & ch
                            Dim nSegment As New CizgiTipiSegType
                            nSegment.length = Double.Parse(Replace(strshape, ".", myDP, 1)) * globalscale
                            nSegment.type = 0
                            array.Add(nSegment)
                            strshape = ""
                            shape = False
                        Else
                            If ch = "," And shape Then strshape = strshape & ch
                            If ch <> "," Then strshape = strshape & ch
                        End If
                    Next


                    ' Walks the pattern again and again from the start point until the position
                    ' passes the end of the line.
                    If array.Count > 0 Then

                        Dim PastLineVektor As Vector = baslangic
                        Dim vektorUzunlugu As Double = 0
                        Dim TasanBaslangic As PointF = EndPoint
                        Do While vektorUzunlugu <= SatirUzunlugu2
                            Dim oncekiUzunluk As Double = vektorUzunlugu
                            For Each ssAsObject As Object In array
                                Dim ss As CizgiTipiSegType
                                If ssAsObject Is Nothing Then
                                    ss = New CizgiTipiSegType 'boş object
                                Else
                                    ss = ssAsObject
                                End If

                                ' The transform is reset before every segment, so a previous
                                ' shape's translation and rotation do not carry over.
                                e.Graphics.ResetTransform()
                                e.Graphics.ScaleTransform(1, 1)

                                Select Case ss.type
                                    Case 0, 1
                                        ' A zero length draws a square dot with side 0.05 ×
                                        ' ltscale. A negative length is a gap that moves forward
                                        ' by its absolute value × ltscale without drawing. A
                                        ' positive length is a dash.
                                        If ss.length = 0 Then ' nokta
                                            Dim PastPoint As New PointF(PastLineVektor.X, PastLineVektor.Y)
                                            Dim kalinlik As Single = 0.05 * ltscale
                                            e.Graphics.FillRectangle(Brushes.Black, PastPoint.X, PastPoint.Y, kalinlik, kalinlik)

                                            Uzunluk = PastLineVektor - baslangic
                                            vektorUzunlugu = Uzunluk.norm2
                                        ElseIf ss.length < 0 Then
                                            PastLineVektor = PastLineVektor + BirimVektor * ss.length * ltscale * -1
                                            Uzunluk = PastLineVektor - baslangic
                                            vektorUzunlugu = Uzunluk.norm2
                                        ElseIf ss.length > 0 Then

                                            Dim PastPoint As New PointF(PastLineVektor.X, PastLineVektor.Y)
                                            Dim BasUzunluk As Double = (PastLineVektor - baslangic).norm2

                                            PastLineVektor = PastLineVektor + BirimVektor * ss.length * ltscale
                                            Uzunluk = PastLineVektor - baslangic
                                            vektorUzunlugu = Uzunluk.norm2
                                            ' A dash whose end stays within the line length is
                                            ' drawn whole; one crossing the end is clipped later.
                                            If vektorUzunlugu <= SatirUzunlugu2 Then
                                                Dim PastPoint2 As New PointF(PastLineVektor.X, PastLineVektor.Y)
                                                e.Graphics.DrawLine(ltypeviewpic, PastPoint, PastPoint2)
                                            ElseIf BasUzunluk < SatirUzunlugu2 Then
                                                ' Only the dash that starts inside the line and ends
                                                ' past it is remembered; its clipped part is drawn
                                                ' after the loop.
                                                TasanBaslangic = PastPoint
                                            End If
                                        End If

                                    Case 2
                                        ' A shape does not move the position forward; it is drawn
                                        ' only if a point one step past the current position still
                                        ' lies on the line.
                                        Uzunluk = PastLineVektor + BirimVektor - baslangic
                                        vektorUzunlugu = Uzunluk.norm2
                                        If vektorUzunlugu <= SatirUzunlugu2 Then

                                            ' The anchor is shifted left by offset X and down by
                                            ' offset Y × 1.2, then the drawing is rotated about
                                            ' it. The font size is style size × shape scale ×
                                            ' ltscale × 2, with scale 0 read as 1. The text starts
                                            ' half the font size above the anchor, so it sits
                                            ' across the line.
                                            Dim Spointshp As New PointF(PastLineVektor.X - ss.offset.X, PastLineVektor.Y + ss.offset.Y * 1.2)
                                            e.Graphics.TranslateTransform(Spointshp.X, Spointshp.Y)
                                            e.Graphics.RotateTransform(ss.rotation)
                                            If ss.scale = 0 Then ss.scale = 1

                                            Dim fntSize As Double = ss.TextStyle.FontSize * ss.scale * ltscale * 2
                                            Dim fnt1 As New Font(Font.FontFamily, CType(fntSize, Single))
                                            e.Graphics.DrawString(ss.text, fnt1, Brushes.Black, New PointF(0, CType(-fntSize / 2, Single)))
                                            e.Graphics.ResetTransform()

                                            fnt1.Dispose()
                                            fnt1 = Nothing
                                        End If

                                End Select

                            Next

                            ' Stops when a full pass did not move forward, such as a pattern of
                            ' only shapes or zero dots; that pattern would otherwise loop forever.
                            If vektorUzunlugu <= oncekiUzunluk Then Exit Do
                        Loop

                        ' TasanBaslangic starts equal to EndPoint, which marks that no dash
                        ' overflowed. When one did, its part from its start to the line end is
                        ' drawn, so the last dash is clipped rather than omitted.
                        If vektorUzunlugu > SatirUzunlugu2 AndAlso TasanBaslangic <> EndPoint Then

                            Dim PastPoint As New PointF(bitis.X, bitis.Y)
                            Dim PastPoint2 As New PointF(TasanBaslangic.X, TasanBaslangic.Y)
                            e.Graphics.DrawLine(ltypeviewpic, PastPoint, PastPoint2)

                        End If



                    End If

            End Select
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Repaints the preview as the scale is typed, because Paint reads TextBox4 directly.
    ''' </summary>
    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        PictureBox1.Invalidate()
    End Sub
    ''' <summary>
    ''' ButtonNew has two modes. The caption "4006", set by KeyDown in TextBox1 or TextBox3, means
    ''' edits are pending, and a click commits them and renames the type. With any other caption, a
    ''' click creates a new type.
    ''' </summary>
    Private Sub ButtonNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonNew.Click
        If ButtonNew.Text = "4006" Then
            ButtonNew.Text = GetStr(24)
            LineTypeUpdate()

            If Not TextBox1.Text = "" Then
                ' A rename needs a new key, so the type is removed under its old key, renamed, and
                ' re-inserted before the item that now holds its old position, which keeps the
                ' list order. Example: index 3 (item 4) of 6; after removal the count is 5, 3 < 5,
                ' so it is inserted before item 4 and lands at item 4 again. A last item is
                ' appended instead.
                If Not LTypeTumListe.Contains(TextBox1.Text) Then

                    Dim secilenCizgiTipi As CizgiTipi = LTypeTumListe(ListBox1.SelectedItem)
                    LTypeTumListe.Remove(secilenCizgiTipi.name)
                    secilenCizgiTipi.name = TextBox1.Text
                    If ListBox1.SelectedIndex < LTypeTumListe.Count Then
                        LTypeTumListe.Add(secilenCizgiTipi, TextBox1.Text, ListBox1.SelectedIndex + 1)
                    Else
                        LTypeTumListe.Add(secilenCizgiTipi, TextBox1.Text)
                    End If
                    ' listboxlistele selects entry 0, so the index is saved first and restored
                    ' afterwards.
                    Dim myindex = ListBox1.SelectedIndex
                    listboxlistele()
                    ListBox1.SelectedIndex = myindex


                End If
            End If
            PictureBox1.Invalidate()
        Else
            Try

                Dim nesne1 As New CizgiTipi

                nesne1.LineTypeScale = 1
                nesne1.description = ""
                nesne1.segments = New Collection

                ' The default pattern "25" is scaled by TextBox4. A non-numeric scale throws, the
                ' error is swallowed and no type is added.
                CizgiTipiStringSegmentEkle("25", Double.Parse(TextBox4.Text), nesne1.segments)


                ' Lenght is the sum of the absolute segment lengths, for example 25 for the
                ' default pattern at scale 1.
                For Each tmp As CizgiTipiSegType In nesne1.segments
                    nesne1.Lenght += Math.Abs(tmp.length)
                Next

                Dim Oldolcak As Boolean = False
                Dim enddef As Integer = 0

                ' Picks the first unused name made of "9104" followed by 1, 2, and so on; if
                ' "91041" exists, the new type is named "91042". The new type takes the next
                ' LtypeCnt as its id.
                Do Until Oldolcak = True

                    enddef = enddef + 1

                    If Not LTypeTumListe.Contains("9104" & enddef) Then

                        nesne1.name = "9104" & enddef
                        ActiveDoc1.LtypeCnt += 1
                        nesne1.id = ActiveDoc1.LtypeCnt
                        LTypeTumListe.Add(nesne1, "9104" & enddef)
                        Oldolcak = True

                    End If

                Loop

                nesne1 = Nothing

                listboxlistele()
                ' Selecting the last entry, the new type, loads it into the boxes.
                ListBox1.SelectedIndex = ListBox1.Items.Count - 1

            Catch ex As Exception

            End Try
        End If


    End Sub

    ''' <summary>
    ''' Refills ListBox1 from LTypeTumListe in collection order and selects the first entry, which
    ''' raises SelectedIndexChanged and reloads the boxes. Errors, such as an empty collection
    ''' making index 0 invalid, are swallowed.
    ''' </summary>
    Public Sub listboxlistele()

        Try
            ListBox1.Items.Clear()

            For Each tip As CizgiTipi In LTypeTumListe
                ListBox1.Items.Add(tip.name)
            Next


            ListBox1.SelectedIndex = 0

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Commit: the document's line type collection is emptied and refilled from the working copies,
    ''' in list order.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click

        Try
            ActiveDoc1.GetLineTypes.Clear()

            For Each asneCizgitipi As CizgiTipi In LTypeTumListe

                ' A type with id 10000 gets the next LtypeCnt as its id. When names repeat, only
                ' the first type with that name is kept.
                If asneCizgitipi.id = 10000 Then
                    ActiveDoc1.LtypeCnt += 1
                    asneCizgitipi.id = ActiveDoc1.LtypeCnt
                End If

                If ActiveDoc1.GetLineTypes.Contains(asneCizgitipi.name) = False Then
                    ActiveDoc1.GetLineTypes.Add(asneCizgitipi, asneCizgitipi.name)
                End If

            Next
            If ListBox1.SelectedIndex >= 0 Then

                ' The first three list positions map to -1, 0 and 1 on the main layer; any other
                ' selection uses the document's object of that name.
                Select Case ListBox1.SelectedIndex
                    Case 0
                        ActiveDoc1.MainLayer.LineType = -1
                    Case 1
                        ActiveDoc1.MainLayer.LineType = 0
                    Case 2
                        ActiveDoc1.MainLayer.LineType = 1
                    Case Else
                        ActiveDoc1.MainLayer.LineType = ActiveDoc1.GetLineTypes(ListBox1.SelectedItem)
                End Select
            End If

            Dim lineWidth As Object = ActiveDoc1.MainLayer.linewidth
            ActiveMainform1.UpdateTreeView(ActiveMainform1.TreeView1, 3, Nothing, Nothing, Nothing, ActiveDoc1.MainLayer.LineType)

            ' The working copy is released, since the document now holds its objects.
            LTypeTumListe = Nothing
        Catch ex As Exception

        End Try

        Dim curdrawing1 As DrawingProperties = ActiveDoc1.fileOptions

        ' The global line-type scale comes from TextBoxGlobalScale, with a non-positive value
        ' forced to 1. It is stored in globalltscale and written back to fileOptions through the
        ' local copy.
        curdrawing1.DrawingUnits_LTscale = TextBoxGlobalScale.Text
        If curdrawing1.DrawingUnits_LTscale <= 0 Then curdrawing1.DrawingUnits_LTscale = 1
        globalltscale = curdrawing1.DrawingUnits_LTscale
        ActiveDoc1.fileOptions = curdrawing1


        ' Every entity on every layer is reached through the GCHandle stored as an IntPtr. An
        ' entity whose line type name exists in the document is rebound to that object, because
        ' the collection now holds the clones rather than the objects entities pointed to.
        ' Entities with a segmented pattern are then regenerated.
        For Each layer1 As Object In ActiveDoc1.MainLayer.Parent.GetLayers

            For Each entityPtr As IntPtr In layer1.Entities

                Dim handle As GCHandle = GCHandle.FromIntPtr(entityPtr)
                Dim lyr As Entity = handle.Target
                ' A handle whose target is Nothing is skipped.
                If lyr IsNot Nothing Then
                    If ActiveDoc1.GetLineTypes.Contains(lyr.MyLineType.name) Then lyr.MyLineType = ActiveDoc1.GetLineTypes(lyr.MyLineType.name)

                    If lyr.MyLineType.segments.Count > 0 Then lyr.regen()
                End If

            Next


        Next
        ' Recomputes, zooms to extents and redraws before the dialog closes.
        ActiveDoc1.upd(False)
        ActiveDoc1.zoomExtents()
        ActiveDoc1.Redraw()

        Me.Close()
    End Sub
    ''' <summary>
    ''' Writes the description and pattern from the boxes into the selected working copy. TextBox4
    ''' is parsed first, so a bad scale leaves the type untouched. The segments are cleared before
    ''' parsing, so a bad pattern keeps only the segments read before the error. Lenght is
    ''' recomputed as the sum of absolute lengths: "10,-5,0" at scale 1 gives 15.
    ''' </summary>
    Public Sub LineTypeUpdate()

        Try
            If LinetypeInfoChange = True Then Exit Sub
            Dim ChangeType As CizgiTipi = LTypeTumListe(ListBox1.SelectedItem)

            ChangeType.description = TextBox2.Text

            Dim yeniOlcek As Double = Double.Parse(TextBox4.Text)
            ChangeType.segments.Clear()

            CizgiTipiStringSegmentEkle(TextBox3.Text, yeniOlcek, ChangeType.segments)
            ChangeType.Lenght = 0

            For Each asks As Object In ChangeType.segments
                Dim seg As CizgiTipiSegType = asks
                ChangeType.Lenght += Math.Abs(seg.length)
            Next

            NesneCizgiTipiGuncelle(ChangeType.name)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Each keystroke in the description commits the whole selected type, unless the guard is set.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        LineTypeUpdate()
    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged


    End Sub

    ''' <summary>
    ''' Any key in the name box puts ButtonNew into commit mode; ButtonNew_Click compares the
    ''' caption with the literal "4006".
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ButtonNew.Text = "4006"
    End Sub

    ''' <summary>
    ''' Cancel drops the working copy; the document's collection was never changed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCancel.Click
        LTypeTumListe = Nothing
        Me.Close()

    End Sub

    ''' <summary>
    ''' Removes the selected non-fixed type from the working copy only. The document loses it on OK,
    ''' because OK rebuilds its collection from this copy. The rename afterwards touches only the
    ''' removed object.
    ''' </summary>
    Private Sub ButtonDeleteIt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonDelete.Click
        If Not ListBox1.SelectedIndex <= 2 Then
            Dim tmp As CizgiTipi = LTypeTumListe(ListBox1.SelectedItem)

            LTypeTumListe.Remove(tmp.name)
            tmp.name = TextBox1.Text

            listboxlistele()
            ListBox1.SelectedIndex = 0

        End If
    End Sub


    ''' <summary>
    ''' Label6 is updated only when the tree's context node text equals the number of list items. It
    ''' shows the main layer's current line type, not the list selection.
    ''' </summary>
    Private Sub ListBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListBox1.MouseDoubleClick
        If ListBox1.SelectedIndex >= 0 And ActiveMainform1.TreeView1.contextnode1.text = ListBox1.Items.Count Then

            Label6.Text = ActiveDoc1.MainLayer.LineType.name

        End If
    End Sub

    ''' <summary>
    ''' Converts "." to "," in the scale, commits, then reloads the list so the boxes show the
    ''' segments as stored. Plain patterns are multiplied by the scale on every commit, so repeated
    ''' clicks compound: "10,-5" at scale 2 shows "20,-10", and clicking again gives "40,-20".
    ''' </summary>
    Private Sub ButtonScale_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonScale.Click
        TextBox4.Text = TextBox4.Text.Replace(".", ",")
        LineTypeUpdate()

        Dim myindex As Integer = ListBox1.SelectedIndex
        listboxlistele()
        ListBox1.SelectedIndex = myindex

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        ButtonNew.Text = "4006"
    End Sub

    ''' <summary>
    ''' Shows the main layer's line type name; the list selection only becomes current through
    ''' ButtonOK.
    ''' </summary>
    Private Sub ButtonCurrent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCurrent.Click
        If ListBox1.SelectedIndex >= 0 Then
            Label6.Text = ActiveDoc1.MainLayer.LineType.name
        End If
    End Sub

    ''' <summary>
    ''' The dialog gets the same Collection object, so the types it adds go straight into the
    ''' working copy; the list is refreshed once it closes.
    ''' </summary>
    Private Sub ButtonAddFromFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAddFromFile.Click
        Dim lfrmfile As New LineTypeFromFile
        lfrmfile.listCollection = Me.LTypeTumListe
        lfrmfile.ShowDialog(Me)
        listboxlistele()

    End Sub


End Class
