' Lets the user browse, create, delete and edit the dimension styles held in
' ActiveDoc1.DimensionStyles, with a small OpenGL preview of a linear dimension drawn in the
' selected style. Selecting a list entry stores that style in DimStylesNew and calls
' dimlistUpdate, which copies the style's values into the controls and redraws the preview. Most
' change handlers write one control value into DimStylesNew and then call dimlistUpdate again. The
' IsProgramChange flag is raised while code sets control values, so those handlers return early
' instead of recursing. OK runs dimStyleSave to parse the text boxes and rebuild the style
' dictionary, then rebinds and regenerates dimension entities on layers whose Visible is False
' before closing.
Imports System.Runtime.InteropServices
Imports Tao.OpenGl.Gl
Public Class DimentionOption
#Region "Field"

    ''' <summary>
    ''' The style currently shown and edited. ListBox1_SelectedIndexChanged and dimlistUpdate set
    ''' it, and the change handlers and dimStyleSave write into it. It is Nothing until a list entry
    ''' has been selected, so the handlers that dereference it need Load to have selected a style
    ''' first.
    ''' </summary>
    Private DimStylesNew As DimensionStyle
    ''' <summary>
    ''' True while code itself is assigning control values. The SelectedIndexChanged handlers that
    ''' check it return at once, so assigning SelectedIndex inside dimlistUpdate does not call
    ''' dimlistUpdate again. dimStyleSave also returns without saving while it is True.
    ''' </summary>
    Private IsProgramChange As Boolean = False

#End Region
#Region "Sub Rutine"
    ''' <summary>
    ''' Fills the owner-drawn combos with blank rows, lists every style, selects the current one and
    ''' then sets the captions. Each dimlistUpdate call clears the flag in its Finally, so once one
    ''' has run the rest of this method runs with the flag False, and the text style assignment
    ''' below does fire its change handler.
    ''' </summary>
    Private Sub DimentionOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        IsProgramChange = True
        Dim SelectedNumber As Integer
        Dim dimStyles As System.Collections.Generic.Dictionary(Of String, DimensionStyle)
        Dim textStyles As System.Collections.Generic.Dictionary(Of String, TextStylesInfo)
        Dim i As Integer
        ' 257 rows, 0 to 256. drawColorCombo paints row 0 as ByLayer, row 1 as ByBlock and row n
        ' from 2 up as ACI color n - 1, so row 256 is color 255. dimlistUpdate picks rows by the
        ' same rule, so this count must stay in step with it.
        For i = 0 To 256
            ComboDimLineColor.Items.Add(" ")
            ComboDimExLineColor.Items.Add(" ")
            ComboTextColor.Items.Add(" ")
        Next

        ComboLineWeight.Items.Clear()
        ComboExLineWeight.Items.Clear()
        ' Each lineweight combo gets 27 blank rows, 0 to 26, which drawComboLineWeight paints.
        For i = 0 To 26
            ComboLineWeight.Items.Add(" ")
            ComboExLineWeight.Items.Add(" ")
        Next

        ' Stays 0 when no style's name equals the current style's name, and the first entry is
        ' then selected.
        SelectedNumber = 0
        dimStyles = ActiveDoc1.DimensionStyles
        ' List order follows the dictionary's enumeration order, and ButtonDelete_Click refuses to
        ' delete the first two list positions.
        For Each item As DimensionStyle In dimStyles.Values
            ListBox1.Items.Add(item.name)
            ' Matching is by name only. dimlistUpdate runs here for the current style before the
            ' list selection below. Setting ListBox1.SelectedIndex then raises
            ' ListBox1_SelectedIndexChanged, which stores the style in DimStylesNew and runs
            ' dimlistUpdate a second time.
            If item.name = ActiveDoc1.CurrentDimStyle.name Then
                SelectedNumber = ListBox1.Items.Count - 1
                dimlistUpdate(item)
            End If
        Next
        ListBox1.SelectedIndex = SelectedNumber

        ' dimlistUpdate ran before these names were added, so the text style selection is set
        ' again below once the combo is filled.
        textStyles = ActiveDoc1.TextStyleDb
        For Each item As TextStylesInfo In textStyles.Values
            ComboTextStyle.Items.Add(item.Name)
        Next
        ' Shows the text style of the style selected above.
        ComboTextStyle.SelectedItem = DimStylesNew.TextStyle.Name

        ' Captions are fetched by key through GetStr after the data is loaded, and each key string
        ' is passed exactly as written.
        TabMain.Text = GetStr("Main")
        TabLines.Text = GetStr("Lines")
        TabText.Text = GetStr("Text")
        TabUnits.Text = GetStr("Units")
        LabelStyles.Text = GetStr("Styles")
        LabelPreview.Text = GetStr("Preview")
        LabelName.Text = GetStr("Name")
        LabelCurDimStyle.Text = GetStr("CurrentDimensionStyle")
        ButtonNew.Text = GetStr("New")
        ButtonDelete.Text = GetStr("Delete")
        ButtonSetCurrent.Text = GetStr("SetCurrent")
        ButtonOK.Text = GetStr("ButtonOK")
        ButtonCancel.Text = GetStr("Cancel")
        GroupBoxDimentionLines.Text = GetStr("DimensionLines")
        LabelDimentionLinesColor.Text = GetStr("Color")
        LabelDimentionLinesLineweight.Text = GetStr("Lineweight")
        GroupBoxExtentionLines.Text = GetStr("ExtensionLines")
        LabelExtentionLinesColor.Text = GetStr("ExtensionColor")
        LabelExtentionLinesLineWeight.Text = GetStr("LineWeight")
        LabelExtentionLinesOffsetFromOrigin.Text = GetStr("OffsetfromOrigin")
        LabelExtentionLinesExtent.Text = GetStr("ExtensionAbovingLine")
        GroupBoxCenterMarksForCircles.Text = GetStr("CenterMarksForCircles")
        RadioButtonCenterMarkNone.Text = GetStr("None")
        RadioButtonCenterMarkMark.Text = GetStr("Mark")
        RadioButtonCenterMarkLine.Text = GetStr("Line")
        LabelCenterMarkSize.Text = GetStr("Size")
        GroupBoxArrowHeads.Text = GetStr("ArrowHeads")
        LabelArrowHeads1.Text = GetStr("First")
        LabelArrowHeads2.Text = GetStr("Second")
        LabelArrowHeadsLeader.Text = GetStr("Leader")
        LabelArrowHeadsArrowSize.Text = GetStr("ArrowSize")
        GroupBoxTextAppearance.Text = GetStr("TextAppearance")
        LabelTextTextStyle.Text = GetStr("TextStyle")
        LabelTextTextColor.Text = GetStr("TextColor")
        LabelTextTextHeight.Text = GetStr("TextHeight")
        GroupBoxTextPlacement.Text = GetStr("TextPlacement")
        GroupBoxTextPlacementVertical.Text = GetStr("VerticalPlacement")
        GroupBoxTextPlacementAligment.Text = GetStr("HorizontalPlacement")
        LabelTextPlacementOffsetFromDimline.Text = GetStr("TextOffsetFromTextLine")
        GroupBoxUnitTextAppearance.Text = GetStr("UnitFormat")
        LabelUnitUnitFormat.Text = GetStr("Unitformat")
        LabelUnitPrecision.Text = GetStr("Precision")
        LabelUnitDecimalSeperator.Text = GetStr("DecimalSeparator")
        LabelUnitRoundOff.Text = GetStr("RoundOff")
        LabelUnitPrefix.Text = GetStr("Prefix")
        LabelUnitSuffix.Text = GetStr("Suffix")
        LabelUnitMeasurementScale.Text = GetStr("Scale")
        CheckBoxTextSupress.Text = GetStr("Suppress")
        GroupBoxAngularDimention.Text = GetStr("AngularDimension")
        LabelAngularUnitFormat.Text = GetStr("AngularUnitformat")
        LabelAngularPrecision.Text = GetStr("AngularPrecision")
        CheckBoxAngularSupress.Text = GetStr("AngularSuppress")
        LabelOverallScale.Text = GetStr("OverallScale")
        Me.Text = GetStr("DimensionStyleManager")

        IsProgramChange = False
    End Sub

    ''' <summary>
    ''' Owner-draw routine shared by the dimension line and extension line color combos. Each row
    ''' gets a swatch and a label taken from the row index. Rows 0 and 1 are ByLayer and ByBlock and
    ''' use an ACI 7 swatch. Row n above 1 is ACI color n - 1, labelled by name for rows 2 to 10 and
    ''' by number otherwise. For example, row 4 shows the label Green over AciColor(3), and row 20
    ''' shows "19".
    ''' </summary>
    Public Sub drawColorCombo(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Dim outlineCol As New Color
        Dim drawFont As Font
        Dim fSize As Single = 0
        Dim colorstr As String = " "
        Dim drawFamily As FontFamily = Nothing

        drawFamily = FontFamily.GenericSansSerif
        fSize = 8
        Dim l_t As Rectangle
        Dim tmp As Integer
        tmp = e.Index
        ' The default label is the ACI number as text; the Select below overrides it for rows 0 to
        ' 10.
        colorstr = e.Index - 1
        Select Case e.Index
            Case 0
                colorstr = "ByLayer"
            Case 1
                colorstr = "ByBlock"
            Case 2
                colorstr = "Red"
            Case 3
                colorstr = "Yellow"
            Case 4
                colorstr = "Green"
            Case 5
                colorstr = "Cyan"
            Case 6
                colorstr = "Blue"
            Case 7
                colorstr = "Magenta"
            Case 8
                colorstr = "White"
            Case 9
                colorstr = "Gray"
            Case 10
                colorstr = "Light Gray"
        End Select

        drawFont = New Font(drawFamily, fSize, FontStyle.Regular)

        ' Both special rows take the ACI 7 swatch, and every other row uses the ACI color one
        ' below its index.
        Select Case e.Index
            Case 0
                Dim AciColorTmp As New AciColor(7)
                outlineCol = System.Drawing.Color.FromArgb(AciColorTmp.R, AciColorTmp.G, AciColorTmp.B)
            Case 1
                Dim AciColorTmp As New AciColor(7)
                outlineCol = System.Drawing.Color.FromArgb(AciColorTmp.R, AciColorTmp.G, AciColorTmp.B)
            Case Else
                Dim AciColorTmp As New AciColor(e.Index - 1)
                outlineCol = System.Drawing.Color.FromArgb(AciColorTmp.R, AciColorTmp.G, AciColorTmp.B)
        End Select

        ' The background is drawn first, so the selection highlight lies under the swatch and text
        ' rather than over them.
        e.DrawBackground()

        'draw color rectangle
        l_t = New Rectangle(15, e.Bounds.Top + 2, e.Bounds.Height - 5, e.Bounds.Height - 5)
        Using swatchBrush As New SolidBrush(outlineCol)
            e.Graphics.FillRectangle(swatchBrush, l_t)
        End Using
        e.Graphics.DrawRectangle(Pens.Black, l_t)

        'draw text with regular font
        drawFont.Dispose()
        drawFont = New Font(drawFamily, fSize, FontStyle.Regular)
        e.Graphics.DrawString(colorstr, drawFont, Brushes.Black, New RectangleF(e.Bounds.X + l_t.Width + 22, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height))
        e.DrawFocusRectangle()
        drawFont.Dispose()
        drawFont = Nothing
    End Sub

    ''' <summary>
    ''' Both line color combos share one painter, so their row layout is identical. ComboTextColor
    ''' uses DimentionOption_LoadDrawItem, which repeats the same layout.
    ''' </summary>
    Private Sub ComboDimLineColor_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboDimLineColor.DrawItem
        drawColorCombo(sender, e)
    End Sub

    Private Sub ComboDimExLineColor_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboDimExLineColor.DrawItem
        drawColorCombo(sender, e)
    End Sub

    ''' <summary>
    ''' Owner-draw routine for the two lineweight combos. It draws a black sample line whose pen
    ''' width follows the row's weight, then the row's label. Row n is handed to
    ''' LineWeightForm.CizgiKalinlikCiz as n - 1 together with the label and weight variables. If
    ''' that call leaves them as they start, the row shows a blank label and a weight of 1.
    ''' </summary>
    Public Sub drawComboLineWeight(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Dim drawFont As Font
        Dim drawFamily As FontFamily = Nothing

        drawFamily = FontFamily.GenericSansSerif
        e.DrawBackground()

        'çizgide yazılması için
        Dim yazi As String = " "
        'Çizgi Kalınlığınıda bir değişkene aktaralım..
        Dim Kalinlik As Single = 1

        'cizgi kalinligi degiskenini dolduralım
        LineWeightForm.CizgiKalinlikCiz(e.Index - 1, yazi, Kalinlik)

        ' Pen width is weight × EkranKalinlikAyari × 1.68 / 2.645833333. This is the same factor
        ' DimKalinlikAyarla uses, but here there is no truncation and no minimum of 1. If
        ' EkranKalinlikAyari were 1, a weight of 0.25 would give a pen about 0.16 wide.
        Dim bm As New Pen(Color.Black, Kalinlik * EkranKalinlikAyari * 1.68 / 2.645833333)

        drawFont = New Font(drawFamily, 8, FontStyle.Regular)
        ' The sample runs from X + 5 to X + 40 at the row's vertical middle, and the label starts
        ' at X + 50, 10 pixels past its end.
        e.Graphics.DrawLine(bm, New Point(e.Bounds.X + 5, e.Bounds.Y + e.Bounds.Height / 2), New Point(e.Bounds.X + 40, e.Bounds.Y + e.Bounds.Height / 2))
        drawFont = New Font(drawFamily, 8, FontStyle.Regular)
        e.Graphics.DrawString(yazi, drawFont, Brushes.Black, New RectangleF(e.Bounds.X + 50, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height))
    End Sub
    ''' <summary>
    ''' ComboLineWeight and ComboExLineWeight share drawComboLineWeight, so their 27 rows look the
    ''' same.
    ''' </summary>
    Private Sub ComboDimLineLineWeight_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboLineWeight.DrawItem
        drawComboLineWeight(sender, e)
    End Sub
    Private Sub DimentionSet_DimStyleLineWeight_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboExLineWeight.DrawItem
        drawComboLineWeight(sender, e)
    End Sub

    ''' <summary>
    ''' Returns when nothing is selected, as happens while the New and Delete buttons clear and
    ''' refill the list. The list shows style names and the lookup uses them as dictionary keys, so
    ''' each key must equal its style's name. ButtonNew_Click and dimStyleSave keep this rule by
    ''' keying on the name.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        DimStylesNew = ActiveDoc1.DimensionStyles(ListBox1.SelectedItem)
        dimlistUpdate(DimStylesNew)

    End Sub

    ''' <summary>
    ''' Walks a block's entity list and calls Move with the negated block origin for polylines,
    ''' plain or drawable attribute text, and text objects, each inside a glPushMatrix/glPopMatrix
    ''' pair; other entity types are passed over. dimlistUpdate calls it for each arrow block after
    ''' setting a translate, rotate and scale. The push/pop pair restores that matrix after each
    ''' call.
    ''' </summary>
    Sub DrawBlokk(ByVal Blok1 As Block)

        Dim myhandler As GCHandle
        Dim myent As Entity

        Dim CurScl As Vector

        CurScl = New Vector(1, 1, 1)
        For Each HandlePtr As System.IntPtr In Blok1.Objects

            ' Each list entry is a GCHandle stored as an IntPtr. FromIntPtr needs a handle that is
            ' still allocated, and the target must be an Entity or DirectCast throws.
            myhandler = GCHandle.FromIntPtr(HandlePtr)
            myent = DirectCast(myhandler.Target, Entity)

            Select Case myent.Type

                Case tObjType.Attrib
                Case tObjType.Dimension
                Case tObjType.Line3d
                Case tObjType.Pline3d
                    Dim TmpPLine As PolyLineObj
                    ' The cast checks that an entity tagged Pline3d is a PolyLineObj. A mismatch
                    ' throws InvalidCastException, which reaches dimlistUpdate's Catch.
                    TmpPLine = DirectCast(myent, PolyLineObj)
                    glPushMatrix()
                    myent.Move(-Blok1.Origin.x, -Blok1.Origin.y, -Blok1.Origin.z)
                    glPopMatrix()
                Case tObjType.HatchPattern
                Case tObjType.Leader
                Case tObjType.MLine
                Case tObjType.Point3d
                Case tObjType.Poligon3d
                Case tObjType.Solid
                Case tObjType.Spline
                Case tObjType.Text
                    Dim ct As TextObj
                    ct = DirectCast(myent, TextObj)
                    ' A single-space AttributeName marks plain text, which is always handled.
                    ' Attribute text is handled only when ActiveDoc1.DrawAttribs holds True for
                    ' its name and the attribute is not Invisible.
                    If ct.AttributeName = " " Then
                        glPushMatrix()
                        myent.Move(-Blok1.Origin.x, -Blok1.Origin.y, -Blok1.Origin.z)
                        glPopMatrix()
                    Else
                        If ActiveDoc1.DrawAttribs(ct.AttributeName) = True Then
                            If ActiveDoc1.Attributes(ct.AttributeName).Invisible = False Then
                                glPushMatrix()
                                myent.Move(-Blok1.Origin.x, -Blok1.Origin.y, -Blok1.Origin.z)
                                glPopMatrix()
                            End If
                        End If
                    End If
                ' TextObj entities are handled without the attribute checks applied to Text.
                Case tObjType.TextObj
                    glPushMatrix()
                    myent.Move(-Blok1.Origin.x, -Blok1.Origin.y, -Blok1.Origin.z)
                    glPopMatrix()
                Case tObjType.Mtext
                Case Else

            End Select

        Next HandlePtr

    End Sub

    ''' <summary>
    ''' Copies every setting of DimStyle1 into the controls, makes DimStyle1 the edited style and
    ''' redraws the OpenGL preview. Control assignments run with IsProgramChange True so the change
    ''' handlers stay quiet. The Finally clears the flag whether or not anything failed. Any
    ''' exception is swallowed by the empty Catch, so a bad value ends the update at that point,
    ''' with the controls partly set and the preview not swapped.
    ''' </summary>
    Public Sub dimlistUpdate(ByVal DimStyle1 As DimensionStyle)

        Dim fnt As Single
        Dim fontName As String

        Dim selectedindex As Integer

        Try

            IsProgramChange = True

            ' Makes the preview control's GL context current so all GL calls below draw into it,
            ' and sizes the viewport to the control's current width and height.
            SimpleOpenGlControl1.MakeCurrent()
            glViewport(0, 0, SimpleOpenGlControl1.Width, SimpleOpenGlControl1.Height)

            '****************burada parameterleri alınır
            selectedindex = DimStyle1.DimLineLineweight

            ' Rows are 0 ObjeTanimli, 1 TabAraligi and 2 Tanimsiz, then 3 to 26 for WD0 up to
            ' WD211 in increasing order. DimensionSet_DimStyleLineWeight_SelectedIndexChanged maps
            ' rows back with the inverse table, so WD50 shows as row 14 and row 14 stores WD50. A
            ' value not listed leaves the previous row selected.
            Select Case selectedindex

                Case ObjeKalinligi.WD25
                    ComboLineWeight.SelectedIndex = 10
                Case ObjeKalinligi.WD30
                    ComboLineWeight.SelectedIndex = 11
                Case ObjeKalinligi.WD35
                    ComboLineWeight.SelectedIndex = 12
                Case ObjeKalinligi.WD40
                    ComboLineWeight.SelectedIndex = 13
                Case ObjeKalinligi.WD50
                    ComboLineWeight.SelectedIndex = 14
                Case ObjeKalinligi.WD53
                    ComboLineWeight.SelectedIndex = 15
                Case ObjeKalinligi.WD60
                    ComboLineWeight.SelectedIndex = 16
                Case ObjeKalinligi.WD70
                    ComboLineWeight.SelectedIndex = 17
                Case ObjeKalinligi.WD80
                    ComboLineWeight.SelectedIndex = 18
                Case ObjeKalinligi.WD90
                    ComboLineWeight.SelectedIndex = 19
                Case ObjeKalinligi.WD100
                    ComboLineWeight.SelectedIndex = 20
                Case ObjeKalinligi.WD106
                    ComboLineWeight.SelectedIndex = 21
                Case ObjeKalinligi.WD120
                    ComboLineWeight.SelectedIndex = 22
                Case ObjeKalinligi.WD140
                    ComboLineWeight.SelectedIndex = 23
                Case ObjeKalinligi.WD158
                    ComboLineWeight.SelectedIndex = 24
                Case ObjeKalinligi.WD200
                    ComboLineWeight.SelectedIndex = 25
                Case ObjeKalinligi.WD211
                    ComboLineWeight.SelectedIndex = 26

                Case ObjeKalinligi.ObjeTanimli
                    ComboLineWeight.SelectedIndex = 0
                Case ObjeKalinligi.TabAraligi
                    ComboLineWeight.SelectedIndex = 1
                Case ObjeKalinligi.Tanimsiz
                    ComboLineWeight.SelectedIndex = 2

                Case ObjeKalinligi.WD0
                    ComboLineWeight.SelectedIndex = 3
                Case ObjeKalinligi.WD5
                    ComboLineWeight.SelectedIndex = 4
                Case ObjeKalinligi.WD9
                    ComboLineWeight.SelectedIndex = 5

                Case ObjeKalinligi.WD13
                    ComboLineWeight.SelectedIndex = 6
                Case ObjeKalinligi.WD15
                    ComboLineWeight.SelectedIndex = 7
                Case ObjeKalinligi.WD18
                    ComboLineWeight.SelectedIndex = 8
                Case ObjeKalinligi.WD20
                    ComboLineWeight.SelectedIndex = 9

            End Select
            ' Color index to row: 0 selects row 1, the row painted ByBlock; ColorType.ByLayer
            ' selects row 0; ACI n selects row n + 1. For example, ACI 5 selects row 6, the row
            ' labelled Blue. ComboDimLineColor_SelectedIndexChanged applies the inverse, row - 1.
            Select Case DimStyle1.DimLineColor.Index
                Case 0
                    ComboDimLineColor.SelectedIndex = 1
                Case ColorType.ByLayer
                    ComboDimLineColor.SelectedIndex = 0
                Case Else
                    ComboDimLineColor.SelectedIndex = DimStyle1.DimLineColor.Index + 1
            End Select

            'DimensionLines Linear Part
            Select Case DimStyle1.ExtLineColor.Index
                Case 0
                    ComboDimExLineColor.SelectedIndex = 1
                Case ColorType.ByLayer
                    ComboDimExLineColor.SelectedIndex = 0
                Case Else
                    ComboDimExLineColor.SelectedIndex = DimStyle1.ExtLineColor.Index + 1
            End Select

            ' Rows follow the same order as ComboLineWeight but are matched here against
            ' LineWeight members: ByLayer row 0, ByBlock row 1, Default1 row 2, and W0 to W211
            ' rows 3 to 26. ComboExLineWeight_SelectedIndexChanged writes ObjeKalinligi members
            ' for the same rows, and dimStyleSave reads the field through CInt.
            Select Case DimStyle1.ExtLineLineweight
                Case LineWeight.W25
                    ComboExLineWeight.SelectedIndex = 10
                Case LineWeight.W30
                    ComboExLineWeight.SelectedIndex = 11
                Case LineWeight.W35
                    ComboExLineWeight.SelectedIndex = 12
                Case LineWeight.W40
                    ComboExLineWeight.SelectedIndex = 13
                Case LineWeight.W50
                    ComboExLineWeight.SelectedIndex = 14
                Case LineWeight.W53
                    ComboExLineWeight.SelectedIndex = 15
                Case LineWeight.W60
                    ComboExLineWeight.SelectedIndex = 16
                Case LineWeight.W70
                    ComboExLineWeight.SelectedIndex = 17
                Case LineWeight.W80
                    ComboExLineWeight.SelectedIndex = 18
                Case LineWeight.W90
                    ComboExLineWeight.SelectedIndex = 19
                Case LineWeight.W100
                    ComboExLineWeight.SelectedIndex = 20
                Case LineWeight.W106
                    ComboExLineWeight.SelectedIndex = 21
                Case LineWeight.W120
                    ComboExLineWeight.SelectedIndex = 22
                Case LineWeight.W140
                    ComboExLineWeight.SelectedIndex = 23
                Case LineWeight.W158
                    ComboExLineWeight.SelectedIndex = 24
                Case LineWeight.W200
                    ComboExLineWeight.SelectedIndex = 25
                Case LineWeight.W211
                    ComboExLineWeight.SelectedIndex = 26

                Case LineWeight.ByLayer
                    ComboExLineWeight.SelectedIndex = 0
                Case LineWeight.ByBlock
                    ComboExLineWeight.SelectedIndex = 1
                Case LineWeight.Default1
                    ComboExLineWeight.SelectedIndex = 2

                Case LineWeight.W0
                    ComboExLineWeight.SelectedIndex = 3
                Case LineWeight.W5
                    ComboExLineWeight.SelectedIndex = 4
                Case LineWeight.W9
                    ComboExLineWeight.SelectedIndex = 5

                Case LineWeight.W13
                    ComboExLineWeight.SelectedIndex = 6
                Case LineWeight.W15
                    ComboExLineWeight.SelectedIndex = 7
                Case LineWeight.W18
                    ComboExLineWeight.SelectedIndex = 8
                Case LineWeight.W20
                    ComboExLineWeight.SelectedIndex = 9

            End Select

            'Text Part
            Select Case DimStyle1.TextColor.Index
                ' Uses the same mapping as the dimension line color. The text color row is set
                ' once more further down, after DimStylesNew is replaced.
                Case 0
                    ComboTextColor.SelectedIndex = 1
                Case ColorType.ByLayer
                    ComboTextColor.SelectedIndex = 0
                Case Else
                    ComboTextColor.SelectedIndex = DimStyle1.TextColor.Index + 1
            End Select

            'MarkerType:
            '0 None
            '1 Mark
            '2 Line
            Select Case DimStyle1.MarkerType
                ' Any MarkerType other than 0, 1 or 2 leaves the radio buttons as they were.
                Case 0
                    RadioButtonCenterMarkNone.Checked = True
                Case 1
                    RadioButtonCenterMarkMark.Checked = True
                Case 2
                    RadioButtonCenterMarkLine.Checked = True
            End Select

            ' Numbers become text through VB's conversion, which formats with the current culture.
            ' dimStyleSave parses them back with Double.TryParse, also in the current culture, so
            ' values such as 0.0625 round-trip.
            TextExtLineOffset.Text = DimStyle1.ExtLineOffset
            TextExtLineExtent.Text = DimStyle1.ExtLineExtend
            TextCenterSize.Text = DimStyle1.CenterMarkSize

            'arrowheads
            TextArrowSize.Text = DimStyle1.ArrowSize

            ' Arrow blocks are recognised by name, a prefix followed by a style name: ClosedFilled
            ' row 0, Closed row 1, Dot row 3, Oblique row 4. Row 2 is never chosen here, and an
            ' unmatched name keeps the previous row. The style name comes from DimStylesNew rather
            ' than DimStyle1. Every caller except the first call in Load passes DimStylesNew
            ' itself, so the two agree.
            Select Case DimStyle1.DimArrow1.Name
                Case "_ClosedFilled" + DimStylesNew.name
                    ComboArrow1.SelectedIndex = 0
                Case "_Closed" + DimStylesNew.name
                    ComboArrow1.SelectedIndex = 1
                Case "_Dot" + DimStylesNew.name
                    ComboArrow1.SelectedIndex = 3
                Case "_Oblique" + DimStylesNew.name
                    ComboArrow1.SelectedIndex = 4
            End Select

            Select Case DimStyle1.DimArrow2.Name
                Case "_ClosedFilled" + DimStylesNew.name
                    ComboArrow2.SelectedIndex = 0
                Case "_Closed" + DimStylesNew.name
                    ComboArrow2.SelectedIndex = 1
                Case "_Dot" + DimStylesNew.name
                    ComboArrow2.SelectedIndex = 3
                Case "_Oblique" + DimStylesNew.name
                    ComboArrow2.SelectedIndex = 4
            End Select

            ' The leader combo is always reset to row 0 whatever LeaderArrow holds, so a choice
            ' made in ComboLeader is not shown back after its own dimlistUpdate call.
            ComboLeader.SelectedIndex = 0

            ' From here on DimStylesNew is the style being shown, so the DIMTIH read just below
            ' and the preview use DimStyle1's values.
            DimStylesNew = DimStyle1
            ComboTextStyle.SelectedItem = DimStyle1.TextStyle.Name

            Select Case DimStyle1.TextColor.Index
                Case 0
                    ComboTextColor.SelectedIndex = 1
                Case ColorType.ByLayer
                    ComboTextColor.SelectedIndex = 0
                Case Else
                    ComboTextColor.SelectedIndex = DimStyle1.TextColor.Index + 1
            End Select

            TextBoxTextHeight.Text = DimStyle1.TextHeight
            ' DIMTAD and DIMTIH are used directly as row numbers. A value with no matching row
            ' throws ArgumentOutOfRangeException, and the Catch then ends the update before the
            ' preview is drawn.
            ComboTextVertical.SelectedIndex = DimStyle1.DIMTAD
            ComboTextRotation.SelectedIndex = DimStylesNew.DIMTIH
            TextBoxTextOffset.Text = DimStyle1.TextOffset

            'units
            TextUnitFormat.SelectedIndex = DimStyle1.DimLengthUnits - 1
            TextUnitPrecision.SelectedIndex = DimStyle1.LengthPrecision
            ' Separator to row: period 0, comma 1, space 2.
            ' ComboDecimalSeparator_SelectedIndexChanged maps back by item text instead of by row.
            Select Case DimStyle1.DecimalSeparator
                Case ","c
                    ComboUnitDecimalSep.SelectedIndex = 1
                Case " "c
                    ComboUnitDecimalSep.SelectedIndex = 2
                Case "."c
                    ComboUnitDecimalSep.SelectedIndex = 0
            End Select
            TextUnitRoundOff.Text = DimStyle1.DimRoundoff
            TextUnitPrefix.Text = DimStyle1.prefix
            TextUnitSuffix.Text = DimStyle1.suffix
            TextUnitMeasurementScale.Text = DimStyle1.DimScaleLinear
            ' Angular units and both precisions are also used directly as row numbers, with the
            ' same out-of-range rule as DIMTAD.
            ComboAngularUnit.SelectedIndex = DimStyle1.DimAngularUnits
            ComboAngularPrecision.SelectedIndex = DimStyle1.AngularPrecision
            TextUnitOverallScale.Text = DimStyle1.DimScaleOverall

            '******************Bu dimensionStyle name textbox’a
            TextBox1.Enabled = True
            TextBox1.Text = DimStylesNew.name
            If DimStylesNew.name = "Standard" Or DimStylesNew.name = "Annotative" Then
                TextBox1.Enabled = False
            End If

            '*****************burada preview cizilir

            glScaled(1.0, 1.0, 1.0)

            'ByBlock
            Dim Blkclr(3) As Byte
            ' The preview is drawn into the back buffer and shown by SwapBuffers at the end.
            ' Because glClearColor comes after glClear, the black it sets applies to the next
            ' clear, not this one.
            glDrawBuffer(GL_BACK)
            glLoadIdentity()

            glClear(GL_COLOR_BUFFER_BIT Or GL_DEPTH_BUFFER_BIT)
            glClearColor(0.0, 0.0, 0.0, 1.0)

            ' A fixed linear dimension is built for the preview only: reference points at x -10
            ' and +10 on the X axis, the text point 10 above, and offset 5, using the edited
            ' style.
            Dim previewDim As New DimentionLinear

            previewDim.MyDimStyle = DimStylesNew
            previewDim.firstreferencepoint = New Vector(-10.0, 0.0, 0.0)
            previewDim.secondreferencepoint = New Vector(10.0, 0.0, 0.0)

            previewDim.Rotation = 0
            previewDim.midTextPoint = New Vector(0.0, 10.0, 0.0)

            previewDim.offset = 5.0

            ' The label is the norm2 of the gap between the two reference points with two
            ' decimals; the points lie 20 apart on X.
            previewDim.DimText = Format((previewDim.secondreferencepoint - previewDim.firstreferencepoint).norm2(), "#0.00")
            fontName = DimStylesNew.TextStyle.FontName
            fnt = DimStylesNew.TextHeight
            ' A GDI font with the style's font name at TextHeight points exists only to measure
            ' the label. It is disposed right after MeasureText fills DimTextsize.
            Dim MyFont As New System.Drawing.Font(fontName, fnt, FontStyle.Regular)
            previewDim.DimTextsize = TextRenderer.MeasureText(previewDim.DimText, MyFont)
            MyFont.Dispose()
            MyFont = Nothing

            previewDim.MyDimStyle = DimStylesNew
            previewDim.Layer = "0"

            ' Class1.TextObj is a shared text object reused for the label. Each update overwrites
            ' its style, angle, string, size, layer and color, so those fields come from this
            ' call's style. Its size is TextHeight × DimScaleOverall; for example, 0.18 × 1 =
            ' 0.18.
            Class1.TextObj.TextStyle = previewDim.MyDimStyle.TextStyle

            Class1.TextObj.Angle.Z = previewDim.TextAngle - 90
            Class1.TextObj.textStr = previewDim.DimText

            Class1.TextObj.FontSize = DimStylesNew.TextHeight * DimStylesNew.DimScaleOverall

            Class1.TextObj._Layer = ActiveDoc1.CollectionManager.LayersCollectionInfo.Item("0")
            Class1.TextObj._Color = New AciColor(ColorType.ByLayer)
            ' Model transform: scale by 0.08, then translate by (0, -7, 0) in scaled units, so a
            ' point maps to 0.08 × (p - (0, 7, 0)). X from -10 to 10 becomes -0.8 to 0.8, and y 0
            ' becomes -0.56. Both stay inside the -1 to 1 range left by the identity projection
            ' set in SimpleOpenGlControl1_Load.
            glLoadIdentity()
            glScalef(0.08, 0.08, 0.08)
            glTranslatef(0, -7, 0)

            'vertexlerini ekranda görünür
            glColor3f(0.5, 0.5, 0.5)
            glBegin(GL_LINES)
            glVertex3f(previewDim.firstreferencepoint.X, previewDim.firstreferencepoint.Y, previewDim.firstreferencepoint.Z)
            glVertex3f(previewDim.secondreferencepoint.X, previewDim.secondreferencepoint.Y, previewDim.secondreferencepoint.Z)

            glVertex3f(previewDim.firstreferencepoint.X, previewDim.firstreferencepoint.Y, previewDim.firstreferencepoint.Z)
            glVertex3f(previewDim.firstreferencepoint.X, previewDim.firstreferencepoint.Y - 3, previewDim.firstreferencepoint.Z)

            glVertex3f(previewDim.secondreferencepoint.X, previewDim.secondreferencepoint.Y, previewDim.secondreferencepoint.Z)
            glVertex3f(previewDim.secondreferencepoint.X, previewDim.secondreferencepoint.Y - 3, previewDim.secondreferencepoint.Z)

            glEnd()
            ' The dimension object then draws itself with the edited style. DimP1, DimP2 and
            ' DimAngle are read below, after this call.
            previewDim.Draw()

            ' Text whose color index is 0 or ByLayer is drawn white, which shows against the black
            ' background. Other colors use the ACI color's GL components.
            If DimStyle1.TextColor.Index = 0 Or DimStyle1.TextColor.Index = ColorType.ByLayer Then

                glColor3f(1.0, 1.0, 1.0)

            Else

                glColor3f(DimStyle1.TextColor.gl_r, DimStyle1.TextColor.gl_g, DimStyle1.TextColor.gl_b)

            End If

            Class1.TextObj.drawalt()

            ' The arrowheads take the dimension line color by the same rule.
            Select Case DimStyle1.DimLineColor.Index
                Case 0, ColorType.ByLayer
                    glColor3f(1.0, 1.0, 1.0)
                Case Else
                    glColor3f(DimStyle1.DimLineColor.gl_r, DimStyle1.DimLineColor.gl_g, DimStyle1.DimLineColor.gl_b)
            End Select

            ' Arrow 1 is placed at DimP1 turned by DimAngle + 180, and arrow 2 at DimP2 turned by
            ' DimAngle, so the two face opposite ways. Both are scaled by ArrowSize ×
            ' DimScaleOverall, so with 0.18 and 1 a block feature one unit long is drawn 0.18
            ' long.
            glPushMatrix()
            glTranslatef(previewDim.DimP1.x, previewDim.DimP1.y, previewDim.DimP1.z)
            glRotatef(previewDim.DimAngle + 180, 0, 0, 1.0)

            Dim rayscale As Double = previewDim.MyDimStyle.ArrowSize * previewDim.MyDimStyle.DimScaleOverall
            glScalef(rayscale, rayscale, rayscale)
            DrawBlokk(previewDim.MyDimStyle.DimArrow1)
            glPopMatrix()
            glPushMatrix()
            glTranslatef(previewDim.DimP2.x, previewDim.DimP2.y, previewDim.DimP2.z)
            glRotatef(previewDim.DimAngle, 0, 0, 1.0)

            glScalef(rayscale, rayscale, rayscale)
            DrawBlokk(previewDim.MyDimStyle.DimArrow2)
            glPopMatrix()

            ' Presents the back buffer; until this runs, the control keeps showing the previous
            ' preview.
            SimpleOpenGlControl1.SwapBuffers()

            IsProgramChange = False
        Catch ex As Exception
        Finally
            IsProgramChange = False
        End Try


    End Sub

    ''' <summary>
    ''' Maps the chosen item's text to the arrow block in ActiveDoc1.Blocks named prefix + style
    ''' name. Items whose text matches none of the four keep the current arrow but still refresh the
    ''' preview. Because block names include the style name, each style looks up its own set of
    ''' arrow blocks.
    ''' </summary>
    Private Sub ComboArrow1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboArrow1.SelectedIndexChanged
        If Me.IsProgramChange = True Then Exit Sub
        Select Case ComboArrow1.SelectedItem
            Case "Closed Filled"
                DimStylesNew.DimArrow1 = ActiveDoc1.Blocks.Item("_ClosedFilled" & DimStylesNew.name)
            Case "Closed"
                DimStylesNew.DimArrow1 = ActiveDoc1.Blocks.Item("_Closed" & DimStylesNew.name)
            Case "Dot"
                DimStylesNew.DimArrow1 = ActiveDoc1.Blocks.Item("_Dot" & DimStylesNew.name)
            Case "Oblique"
                DimStylesNew.DimArrow1 = ActiveDoc1.Blocks.Item("_Oblique" & DimStylesNew.name)
        End Select
        dimlistUpdate(DimStylesNew)

    End Sub

    ''' <summary>
    ''' Same mapping as ComboArrow1, applied to the second arrow.
    ''' </summary>
    Private Sub ComboArrow2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboArrow2.SelectedIndexChanged
        If Me.IsProgramChange = True Then Exit Sub

        Select Case ComboArrow2.SelectedItem
            Case "Closed Filled"
                DimStylesNew.DimArrow2 = ActiveDoc1.Blocks.Item("_ClosedFilled" & DimStylesNew.name)
            Case "Closed"
                DimStylesNew.DimArrow2 = ActiveDoc1.Blocks.Item("_Closed" & DimStylesNew.name)
            Case "Dot"
                DimStylesNew.DimArrow2 = ActiveDoc1.Blocks.Item("_Dot" & DimStylesNew.name)
            Case "Oblique"
                DimStylesNew.DimArrow2 = ActiveDoc1.Blocks.Item("_Oblique" & DimStylesNew.name)
        End Select

        dimlistUpdate(DimStylesNew)

    End Sub

    ''' <summary>
    ''' Saves the edited style, then handles every layer whose Visible is False. On each such layer
    ''' it clears Selected on every entity and, for the five dimension kinds, rebinds the style and
    ''' recomputes the dimension. Finally it marks the document, redraws and closes.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' dimStyleSave returns without saving while the flag is True, so the flag is cleared
        ' first.
        IsProgramChange = False
        dimStyleSave()
        ActiveDoc1.DrawFast = False
        ActiveDoc1.Redraw()
        ' Read after dimStyleSave, which has replaced ActiveDoc1.DimensionStyles with a rebuilt
        ' dictionary.
        Dim dimStyles As System.Collections.Generic.Dictionary(Of String, DimensionStyle) = ActiveDoc1.DimensionStyles
        ' Layers are handled as Object, so Visible and HandlersList are bound at run time.
        For Each obje As Object In ActiveDoc1.CollectionManager.LayersCollectionInfo.Values
            If obje.Visible = False Then
                For Each HandlePtr As IntPtr In obje.HandlersList
                    Dim FoundElementGcHandler As GCHandle = GCHandle.FromIntPtr(HandlePtr)
                    Dim FoundElement As Entity = DirectCast(FoundElementGcHandler.Target, Entity)
                    ' Selection is cleared for every entity on such a layer, not only for
                    ' dimensions.
                    FoundElement.Selected = False
                    Select Case FoundElement.Type
                        Case tObjType.Dimension
                            Dim DMindd As DimentionLinear
                            DMindd = DirectCast(FoundElement, DimentionLinear)
                            ' Rebinds the dimension to the style object now stored under its style
                            ' name. A dimension whose style name is no longer a key of dimStyles,
                            ' such as a style deleted in this dialog, keeps its current style object.
                            If dimStyles.ContainsKey(DMindd.MyDimStyle.name) Then DMindd.MyDimStyle = dimStyles(DMindd.MyDimStyle.name)
                            ' After the style is rebound, DimDataUpdate, regen and BBoxupdate run
                            ' in this order, the same for each of the five dimension kinds.
                            DMindd.DimDataUpdate()
                            DMindd.regen()
                            DMindd.BBoxupdate()
                        Case tObjType.DimAligned
                            Dim DMindd As DimentionAligned
                            DMindd = DirectCast(FoundElement, DimentionAligned)
                            If dimStyles.ContainsKey(DMindd.MyDimStyle.name) Then DMindd.MyDimStyle = dimStyles(DMindd.MyDimStyle.name)
                            DMindd.DimDataUpdate()
                            DMindd.regen()
                            DMindd.BBoxupdate()
                        Case tObjType.DimRadial
                            Dim DMindd As DimentionRadius
                            DMindd = DirectCast(FoundElement, DimentionRadius)
                            If dimStyles.ContainsKey(DMindd.MyDimStyle.name) Then DMindd.MyDimStyle = dimStyles(DMindd.MyDimStyle.name)
                            DMindd.DimDataUpdate()
                            DMindd.regen()
                            DMindd.BBoxupdate()
                        Case tObjType.DimDiameter
                            Dim DMindd As DimentionDiameter
                            DMindd = DirectCast(FoundElement, DimentionDiameter)
                            If dimStyles.ContainsKey(DMindd.MyDimStyle.name) Then DMindd.MyDimStyle = dimStyles(DMindd.MyDimStyle.name)
                            DMindd.DimDataUpdate()
                            DMindd.regen()
                            DMindd.BBoxupdate()
                        Case tObjType.DimAngular
                            Dim DMindd As DimentionAngular
                            DMindd = DirectCast(FoundElement, DimentionAngular)
                            If dimStyles.ContainsKey(DMindd.MyDimStyle.name) Then DMindd.MyDimStyle = dimStyles(DMindd.MyDimStyle.name)
                            DMindd.DimDataUpdate()
                            DMindd.regen()
                            DMindd.BBoxupdate()
                    End Select
                Next HandlePtr
            End If
        Next
        ' ModifiedDoc and CVKI run once after all layers are handled, and a second Redraw follows
        ' the regeneration before the form closes.
        ActiveDoc1.ModifiedDoc(False)
        ActiveDoc1.CVKI()
        ActiveDoc1.Redraw()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Makes the edited style the document's current style and shows its name. Text box values are
    ''' not parsed here; that happens only in dimStyleSave.
    ''' </summary>
    Private Sub ButtonSetCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSetCurrent.Click

        ActiveDoc1.CurrentDimStyle = DimStylesNew
        LabelCurrentDimStyle.Text = DimStylesNew.name
    End Sub

    ''' <summary>
    ''' Sets identity projection and modelview, so preview vertices end up in the -1 to 1 clip range
    ''' with no camera. dimlistUpdate's 0.08 scale relies on this.
    ''' </summary>
    Private Sub SimpleOpenGlControl1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles SimpleOpenGlControl1.Load
        glViewport(0, 0, SimpleOpenGlControl1.Width, SimpleOpenGlControl1.Height)
        glMatrixMode(GL_PROJECTION)
        glLoadIdentity()
        glMatrixMode(GL_MODELVIEW)
    End Sub

    ''' <summary>
    ''' Runs on every close, whether from OK, Cancel or the window frame, and ignores any exception
    ''' from Undotkn.
    ''' </summary>
    Private Sub DimentionOption_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            ActiveDoc1.Undotkn()

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Runs when the tab changes. The single preview control is moved onto the newly selected tab
    ''' page and placed there at (240, 29); adding a control to another Controls collection removes
    ''' it from its old parent.
    ''' </summary>
    Private Sub ListBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        TabControl1.SelectedTab.Controls.Add(SimpleOpenGlControl1)

        SimpleOpenGlControl1.Location = New System.Drawing.Point(240, 29)
    End Sub

    ''' <summary>
    ''' Row to color index: row 0 ByLayer, row 1 ByBlock, row n ACI n - 1, so row 6 stores ACI 5.
    ''' This is the inverse of the mapping in dimlistUpdate. A new AciColor replaces the old one,
    ''' and the preview is redrawn.
    ''' </summary>
    Private Sub ComboDimLineColor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboDimLineColor.SelectedIndexChanged
        If Me.IsProgramChange = True Then Exit Sub

        Dim selectedindex As Integer = 0
        Select Case ComboDimLineColor.SelectedIndex
            Case 0
                selectedindex = ColorType.ByLayer
            Case 1
                selectedindex = ColorType.ByBlock
            Case Else
                selectedindex = ComboDimLineColor.SelectedIndex - 1
        End Select
        DimStylesNew.DimLineColor = New AciColor(selectedindex)
        dimlistUpdate(DimStylesNew)

    End Sub

    ''' <summary>
    ''' Same row mapping as the dimension line color, applied to extension lines.
    ''' </summary>
    Private Sub ComboDimExLineColor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboDimExLineColor.SelectedIndexChanged
        If Me.IsProgramChange = True Then Exit Sub

        Dim selectedindex As Integer = 0
        Select Case ComboDimExLineColor.SelectedIndex
            Case 0
                selectedindex = ColorType.ByLayer
            Case 1
                selectedindex = ColorType.ByBlock
            Case Else
                selectedindex = ComboDimExLineColor.SelectedIndex - 1
        End Select
        DimStylesNew.ExtLineColor = New AciColor(selectedindex)
        dimlistUpdate(DimStylesNew)
    End Sub

    ''' <summary>
    ''' Same row mapping, applied to the dimension text color.
    ''' </summary>
    Private Sub CombotextColor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboTextColor.SelectedIndexChanged
        If Me.IsProgramChange = True Then Exit Sub

        Dim selectedindex As Integer = 0
        Select Case ComboTextColor.SelectedIndex
            Case 0
                selectedindex = ColorType.ByLayer
            Case 1
                selectedindex = ColorType.ByBlock
            Case Else
                selectedindex = ComboTextColor.SelectedIndex - 1
        End Select
        DimStylesNew.TextColor = New AciColor(selectedindex)
        dimlistUpdate(DimStylesNew)

    End Sub

    ''' <summary>
    ''' Owner-draw routine for ComboTextColor, with the same row rules and layout as drawColorCombo.
    ''' Rows 0 and 1 are ByLayer and ByBlock on an ACI 7 swatch, and row n above 1 is ACI n - 1.
    ''' </summary>
    Private Sub DimentionOption_LoadDrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboTextColor.DrawItem
        Dim outlineCol As New Color
        Dim drawFont As Font
        Dim fSize As Single = 0
        Dim colorstr As String = " "
        Dim drawFamily As FontFamily = Nothing

        drawFamily = FontFamily.GenericSansSerif
        fSize = 8
        Dim l_t As Rectangle
        Dim tmp As Integer
        tmp = e.Index
        colorstr = e.Index - 1
        Select Case e.Index
            Case 0
                colorstr = "ByLayer"
            Case 1
                colorstr = "ByBlock"
            Case 2
                colorstr = "Red"
            Case 3
                colorstr = "Yellow"
            Case 4
                colorstr = "Green"
            Case 5
                colorstr = "Cyan"
            Case 6
                colorstr = "Blue"
            Case 7
                colorstr = "Magenta"
            Case 8
                colorstr = "White"
            Case 9
                colorstr = "Gray"
            Case 10
                colorstr = "Light Gray"
        End Select

        drawFont = New Font(drawFamily, fSize, FontStyle.Regular)

        Select Case e.Index
            Case 0
                Dim AciColorTmp As New AciColor(7)
                outlineCol = System.Drawing.Color.FromArgb(AciColorTmp.R, AciColorTmp.G, AciColorTmp.B)
            Case 1
                Dim AciColorTmp As New AciColor(7)
                outlineCol = System.Drawing.Color.FromArgb(AciColorTmp.R, AciColorTmp.G, AciColorTmp.B)
            Case Else
                Dim AciColorTmp As New AciColor(e.Index - 1)
                outlineCol = System.Drawing.Color.FromArgb(AciColorTmp.R, AciColorTmp.G, AciColorTmp.B)
        End Select

        e.DrawBackground()

        'draw color rectangle
        l_t = New Rectangle(15, e.Bounds.Top + 2, e.Bounds.Height - 5, e.Bounds.Height - 5)
        e.Graphics.FillRectangle(New SolidBrush(outlineCol), l_t)
        e.Graphics.DrawRectangle(Pens.Black, l_t)

        'draw text with regular font
        drawFont = New Font(drawFamily, fSize, FontStyle.Regular)
        e.Graphics.DrawString(colorstr, drawFont, Brushes.Black, New RectangleF(e.Bounds.X + l_t.Width + 22, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height))
        e.DrawFocusRectangle()
        drawFont = Nothing
    End Sub

    ''' <summary>
    ''' Maps rows 0 to 26 to ObjeKalinligi members in the order used by dimlistUpdate. With no row
    ''' selected (-1) nothing matches, and 0 is stored.
    ''' </summary>
    Private Sub ComboExLineWeight_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboExLineWeight.SelectedIndexChanged

        If Me.IsProgramChange = True Then Exit Sub

        Dim selectedindex As Integer = 0
        Select Case ComboExLineWeight.SelectedIndex
            Case 0
                selectedindex = ObjeKalinligi.ObjeTanimli
            Case 1
                selectedindex = ObjeKalinligi.TabAraligi
            Case 2
                selectedindex = ObjeKalinligi.Tanimsiz
            Case 3
                selectedindex = ObjeKalinligi.WD0
            Case 4
                selectedindex = ObjeKalinligi.WD5
            Case 5
                selectedindex = ObjeKalinligi.WD9
            Case 6
                selectedindex = ObjeKalinligi.WD13
            Case 7
                selectedindex = ObjeKalinligi.WD15
            Case 8
                selectedindex = ObjeKalinligi.WD18
            Case 9
                selectedindex = ObjeKalinligi.WD20
            Case 10
                selectedindex = ObjeKalinligi.WD25
            Case 11
                selectedindex = ObjeKalinligi.WD30
            Case 12
                selectedindex = ObjeKalinligi.WD35
            Case 13
                selectedindex = ObjeKalinligi.WD40
            Case 14
                selectedindex = ObjeKalinligi.WD50
            Case 15
                selectedindex = ObjeKalinligi.WD53
            Case 16
                selectedindex = ObjeKalinligi.WD60
            Case 17
                selectedindex = ObjeKalinligi.WD70
            Case 18
                selectedindex = ObjeKalinligi.WD80
            Case 19
                selectedindex = ObjeKalinligi.WD90
            Case 20
                selectedindex = ObjeKalinligi.WD100
            Case 21
                selectedindex = ObjeKalinligi.WD106
            Case 22
                selectedindex = ObjeKalinligi.WD120
            Case 23
                selectedindex = ObjeKalinligi.WD140
            Case 24
                selectedindex = ObjeKalinligi.WD158
            Case 25
                selectedindex = ObjeKalinligi.WD200
            Case 26
                selectedindex = ObjeKalinligi.WD211
        End Select

        ' Stored as an Integer, while dimlistUpdate compares this field against LineWeight members
        ' when choosing the row.
        DimStylesNew.ExtLineLineweight = selectedindex

        dimlistUpdate(DimStylesNew)

    End Sub
    ''' <summary>
    ''' Inverse of the ComboLineWeight mapping in dimlistUpdate: row 14 stores WD50 and row 0 stores
    ''' ObjeTanimli. With no row selected, 0 is stored.
    ''' </summary>
    Private Sub DimensionSet_DimStyleLineWeight_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboLineWeight.SelectedIndexChanged

        If Me.IsProgramChange = True Then Exit Sub

        Dim selectedindex As Integer = 0
        Select Case ComboLineWeight.SelectedIndex
            Case 0
                selectedindex = ObjeKalinligi.ObjeTanimli
            Case 1
                selectedindex = ObjeKalinligi.TabAraligi
            Case 2
                selectedindex = ObjeKalinligi.Tanimsiz
            Case 3
                selectedindex = ObjeKalinligi.WD0
            Case 4
                selectedindex = ObjeKalinligi.WD5
            Case 5
                selectedindex = ObjeKalinligi.WD9
            Case 6
                selectedindex = ObjeKalinligi.WD13
            Case 7
                selectedindex = ObjeKalinligi.WD15
            Case 8
                selectedindex = ObjeKalinligi.WD18
            Case 9
                selectedindex = ObjeKalinligi.WD20
            Case 10
                selectedindex = ObjeKalinligi.WD25
            Case 11
                selectedindex = ObjeKalinligi.WD30
            Case 12
                selectedindex = ObjeKalinligi.WD35
            Case 13
                selectedindex = ObjeKalinligi.WD40
            Case 14
                selectedindex = ObjeKalinligi.WD50
            Case 15
                selectedindex = ObjeKalinligi.WD53
            Case 16
                selectedindex = ObjeKalinligi.WD60
            Case 17
                selectedindex = ObjeKalinligi.WD70
            Case 18
                selectedindex = ObjeKalinligi.WD80
            Case 19
                selectedindex = ObjeKalinligi.WD90
            Case 20
                selectedindex = ObjeKalinligi.WD100
            Case 21
                selectedindex = ObjeKalinligi.WD106
            Case 22
                selectedindex = ObjeKalinligi.WD120
            Case 23
                selectedindex = ObjeKalinligi.WD140
            Case 24
                selectedindex = ObjeKalinligi.WD158
            Case 25
                selectedindex = ObjeKalinligi.WD200
            Case 26
                selectedindex = ObjeKalinligi.WD211
        End Select

        DimStylesNew.DimLineLineweight = selectedindex

        dimlistUpdate(DimStylesNew)

    End Sub

    ''' <summary>
    ''' Owner-draw routine for the arrow and leader combos: row 0 a filled triangle, rows 1 and 2 an
    ''' outlined triangle, row 3 a filled dot, row 4 an oblique stroke, row 5 an open circle, row 6
    ''' text only. Each shape has a short stem from x 0, and the label starts at X + 21. The labels
    ''' for rows 0, 1, 3 and 4 equal the strings the arrow change handlers map to blocks.
    ''' </summary>
    Public Sub drawArrowHead(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Dim drawFont As Font
        Dim drawFamily As FontFamily = Nothing

        drawFamily = FontFamily.GenericSansSerif
        drawFont = New Font(drawFamily, 8, FontStyle.Regular)
        Dim drawText As String = " "

        e.DrawBackground()
        Select Case e.Index

            Case 0

                Dim bm As New Pen(Color.Black, 1)
                ' Tip at x 19 on the row's middle, base at x 9, 3 pixels inside the top and
                ' bottom. For a 16-pixel row at top 30, the points are (19, 38), (9, 33) and (9,
                ' 43).
                Dim ArrowHead As Point() = {New Point(19, e.Bounds.Top + e.Bounds.Height / 2), _
                New Point(9, e.Bounds.Top + 3), _
                New Point(9, e.Bounds.Bottom - 3)}
                e.Graphics.FillPolygon(Brushes.Black, ArrowHead)
                e.Graphics.DrawLine(New Pen(Color.Black, 1), _
                New Point(0, e.Bounds.Y + e.Bounds.Height / 2), New Point(9, e.Bounds.Y + e.Bounds.Height / 2))
                drawText = "Closed Filled"
            Case 1

                Dim bm As New Pen(Color.Black, 1)
                Dim ArrowHead As Point() = {New Point(18, e.Bounds.Top + e.Bounds.Height / 2), _
                New Point(9, e.Bounds.Top + 4), _
                New Point(9, e.Bounds.Bottom - 4)}
                e.Graphics.DrawPolygon(New Pen(Color.Black, 1), ArrowHead)
                e.Graphics.DrawLine(New Pen(Color.Black, 1), _
                 New Point(0, e.Bounds.Y + e.Bounds.Height / 2), New Point(9, e.Bounds.Y + e.Bounds.Height / 2))
                drawText = "Closed"
            Case 2

                Dim bm As New Pen(Color.Black, 1)
                Dim ArrowHead As Point() = {New Point(18, e.Bounds.Top + e.Bounds.Height / 2), _
                New Point(9, e.Bounds.Top + 4), _
                New Point(9, e.Bounds.Bottom - 4)}
                e.Graphics.DrawPolygon(New Pen(Color.Black, 1), ArrowHead)
                e.Graphics.DrawLine(New Pen(Color.Black, 1), _
              New Point(0, e.Bounds.Y + e.Bounds.Height / 2), New Point(9, e.Bounds.Y + e.Bounds.Height / 2))

                drawText = "Closed Blank"
            Case 3

                Dim bm As New Pen(Color.Black, 1)
                ' The dot fills a 9 × 9 square starting at x 9, 3 pixels below the row top.
                e.Graphics.FillEllipse(Brushes.Black, New Rectangle(9, e.Bounds.Y + 3, 9, 9))
                e.Graphics.DrawLine(New Pen(Color.Black, 1), _
            New Point(0, e.Bounds.Y + e.Bounds.Height / 2), New Point(8, e.Bounds.Y + e.Bounds.Height / 2))
                drawText = "Dot"
            Case 4

                Dim bm As New Pen(Color.Black, 1)
                e.Graphics.DrawLine(New Pen(Color.Black, 1), New Point(10, e.Bounds.Bottom - 3), New Point(14, e.Bounds.Y + 3))
                e.Graphics.DrawLine(New Pen(Color.Black, 1), New Point(0, e.Bounds.Y + e.Bounds.Height / 2), New Point(12, e.Bounds.Y + e.Bounds.Height / 2))
                drawText = "Oblique"
            Case 5

                Dim bm As New Pen(Color.Black, 1)

                e.Graphics.DrawArc(New Pen(Color.Black, 1), New Rectangle(9, e.Bounds.Y + 3, 9, 9), 0, 360)
                e.Graphics.DrawLine(New Pen(Color.Black, 1), _
             New Point(0, e.Bounds.Y + e.Bounds.Height / 2), New Point(8, e.Bounds.Y + e.Bounds.Height / 2))
                drawText = "Open Dot"
            Case 6

                ' Row 6 draws only its label, and rows beyond 6 draw a blank label.
                drawText = "None"

        End Select

        drawFont = New Font(drawFamily, 8, FontStyle.Regular)
        e.Graphics.DrawString(drawText, drawFont, Brushes.Black, New RectangleF(e.Bounds.X + 21, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height))

    End Sub
    ''' <summary>
    ''' The arrow 1, arrow 2 and leader combos share drawArrowHead, so their rows look the same.
    ''' </summary>
    Private Sub ComboTextStyle_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboArrow1.DrawItem, ComboArrow2.DrawItem, ComboLeader.DrawItem
        drawArrowHead(e)
    End Sub

    ''' <summary>
    ''' Works like the arrow handlers but sets LeaderArrow. The dimlistUpdate call then resets this
    ''' combo to row 0 with the flag raised, so the stored arrow is kept while the combo shows row
    ''' 0.
    ''' </summary>
    Private Sub ComboLeader_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboLeader.SelectedIndexChanged
        If Me.IsProgramChange = True Then Exit Sub
        Select Case ComboLeader.SelectedItem
            Case "Closed Filled"
                DimStylesNew.LeaderArrow = ActiveDoc1.Blocks.Item("_ClosedFilled" & DimStylesNew.name)
            Case "Closed"
                DimStylesNew.LeaderArrow = ActiveDoc1.Blocks.Item("_Closed" & DimStylesNew.name)
            Case "Dot"
                DimStylesNew.LeaderArrow = ActiveDoc1.Blocks.Item("_Dot" & DimStylesNew.name)
            Case "Oblique"
                DimStylesNew.LeaderArrow = ActiveDoc1.Blocks.Item("_Oblique" & DimStylesNew.name)
        End Select
        dimlistUpdate(DimStylesNew)
    End Sub

    ''' <summary>
    ''' Has no IsProgramChange check, so it also runs when dimlistUpdate sets the row and then
    ''' writes the same value back. It does not redraw the preview. Row r stores r + 1.
    ''' </summary>
    Private Sub ComboUnitFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextUnitFormat.SelectedIndexChanged
        DimStylesNew.DimLengthUnits = TextUnitFormat.SelectedIndex + 1
    End Sub

    ''' <summary>
    ''' The row index is stored as the precision, with no flag check and no preview refresh.
    ''' </summary>
    Private Sub UnitPrecision_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextUnitPrecision.SelectedIndexChanged
        DimStylesNew.LengthPrecision = TextUnitPrecision.SelectedIndex
    End Sub

    ''' <summary>
    ''' Matches by item text, so the items must read Period, Comma and Space; any other text leaves
    ''' the separator unchanged.
    ''' </summary>
    Private Sub ComboDecimalSeparator_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboUnitDecimalSep.SelectedIndexChanged

        Select Case ComboUnitDecimalSep.SelectedItem

            Case "Period"
                DimStylesNew.DecimalSeparator = "."c
            Case "Comma"
                DimStylesNew.DecimalSeparator = ","c
            Case "Space"
                DimStylesNew.DecimalSeparator = " "c

        End Select

    End Sub

    ''' <summary>
    ''' Blocks typing of the current culture's digit group separator, so typed values reach
    ''' Double.TryParse in dimStyleSave without it. Convert.ToChar needs the separator to be exactly
    ''' one character and throws otherwise.
    ''' </summary>
    Private Sub TextExtLineExtent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextExtLineExtent.KeyPress
        Dim NSp As String = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
        If e.KeyChar = NSp Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same group separator filter, for the text offset box.
    ''' </summary>
    Private Sub TextBoxTextOffset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxTextOffset.KeyPress
        Dim NSp As String = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
        If e.KeyChar = NSp Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filter, for the arrow size box.
    ''' </summary>
    Private Sub TextArrowSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextArrowSize.KeyPress
        Dim NSp As String = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
        If e.KeyChar = NSp Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filter, for the center mark size box.
    ''' </summary>
    Private Sub TextCenterSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextCenterSize.KeyPress
        Dim NSp As String = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
        If e.KeyChar = NSp Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filter, for the extension line offset box.
    ''' </summary>
    Private Sub TextExtLineOffset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextExtLineOffset.KeyPress
        Dim NSp As String = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
        If e.KeyChar = NSp Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Parses the text boxes into DimStylesNew and sets the arrow blocks' fill color and redraws
    ''' them. It then swaps a rebuilt dictionary into ActiveDoc1.DimensionStyles and refreshes the
    ''' preview. It does nothing while IsProgramChange is True.
    ''' </summary>
    Public Sub dimStyleSave()
        Dim style1 As New System.Collections.Generic.Dictionary(Of String, DimensionStyle)
        If Me.IsProgramChange = True Then Exit Sub

        ' Parsing uses the current culture, matching how dimlistUpdate wrote the values; an empty
        ' height box gives a TextHeight of 0.
        Double.TryParse(TextBoxTextHeight.Text, DimStylesNew.TextHeight)
        Double.TryParse(TextBoxTextOffset.Text, DimStylesNew.TextOffset)
        Double.TryParse(TextExtLineOffset.Text, DimStylesNew.ExtLineOffset)
        Double.TryParse(TextExtLineExtent.Text, DimStylesNew.ExtLineExtend)
        Double.TryParse(TextCenterSize.Text, DimStylesNew.CenterMarkSize)
        Double.TryParse(TextArrowSize.Text, DimStylesNew.ArrowSize)
        ' Unlike the lines above, empty or non-numeric text here keeps the previous overall scale
        ' instead of writing 0.
        Dim overallScale As Double
        If Double.TryParse(TextUnitOverallScale.Text, overallScale) Then DimStylesNew.DimScaleOverall = overallScale

        ' Pixel widths derived from the two lineweight fields; DimKalinlikAyarla gives the scale
        ' and the minimum of 1.
        DimStylesNew._DimLineKalinlik = DimKalinlikAyarla(DimStylesNew.DimLineLineweight)
        DimStylesNew._ExtLineKalinlik = DimKalinlikAyarla(CInt(DimStylesNew.ExtLineLineweight))

        DimStylesNew.prefix = TextUnitPrefix.Text
        DimStylesNew.suffix = TextUnitSuffix.Text
        Double.TryParse(TextUnitMeasurementScale.Text, DimStylesNew.DimScaleLinear)

        ' All three arrow blocks, the leader arrow included, take the dimension line color before
        ' they are redrawn.
        DimStylesNew.LeaderArrow.colorfilled = DimStylesNew.DimLineColor
        DimStylesNew.DimArrow1.colorfilled = DimStylesNew.DimLineColor
        DimStylesNew.DimArrow2.colorfilled = DimStylesNew.DimLineColor

        DimStylesNew.LeaderArrow.Draw()
        DimStylesNew.DimArrow1.Draw()
        DimStylesNew.DimArrow2.Draw()

        ' Rebuilds the dictionary in the same enumeration order, keyed by each style's name, with
        ' DimStylesNew in place of the entry that has its name. Two styles with the same name make
        ' Add throw ArgumentException, which nothing here catches.
        For Each dimns As DimensionStyle In ActiveDoc1.DimensionStyles.Values
            If dimns.name = DimStylesNew.name Then
                style1.Add(DimStylesNew.name, DimStylesNew)
            Else
                style1.Add(dimns.name, dimns)
            End If
        Next

        ' The new dictionary replaces the document's, and ButtonOK_Click reads
        ' ActiveDoc1.DimensionStyles after this returns.
        ActiveDoc1.DimensionStyles = style1
        style1 = Nothing
        ' Shows the parsed values back, so a box whose text failed to parse now reads 0.
        dimlistUpdate(DimStylesNew)
    End Sub

    ''' <summary>
    ''' Looks up the selected name in ActiveDoc1.TextStyleDb. Load fills this combo from the same
    ''' dictionary's Name values, so each key must equal its style's Name.
    ''' </summary>
    Private Sub ComboTextStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboTextStyle.SelectedIndexChanged

        If Me.IsProgramChange = True Then Exit Sub

        'Styleinfo değişimi için
        DimStylesNew.TextStyle = ActiveDoc1.TextStyleDb.Item(ComboTextStyle.SelectedItem)

        dimlistUpdate(DimStylesNew)

    End Sub

    Private Sub TextBoxTextHeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxTextHeight.KeyPress
        Dim NSp As String = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
        If e.KeyChar = NSp Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Rows 0 and 1 set DIMTAD to the same number. Any other row changes nothing but still
    ''' refreshes the preview.
    ''' </summary>
    Private Sub ComboTextVertical_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboTextVertical.SelectedIndexChanged
        If Me.IsProgramChange = True Then Exit Sub

        Select Case ComboTextVertical.SelectedIndex
            Case 0
                DimStylesNew.DIMTAD = 0
            Case 1
                DimStylesNew.DIMTAD = 1
        End Select
        dimlistUpdate(DimStylesNew)
    End Sub

    ''' <summary>
    ''' Same rule as the vertical placement combo, applied to DIMTIH.
    ''' </summary>
    Private Sub ComboTextRotation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboTextRotation.SelectedIndexChanged
        If Me.IsProgramChange = True Then Exit Sub

        Select Case ComboTextRotation.SelectedIndex
            Case 0
                DimStylesNew.DIMTIH = 0
            Case 1
                DimStylesNew.DIMTIH = 1
        End Select
        dimlistUpdate(DimStylesNew)
    End Sub

    'DimensionLines object kalınlığını getirir.
    Function DimKalinlikAyarla(ByVal ObjLineWeight As Integer) As Double

        ' Turns an ObjeKalinligi value into an on-screen line width in whole units of at least 1.
        ' ObjeTanimli and TabAraligi have no case and keep the starting weight of 1, while
        ' Tanimsiz is treated as 0.25.
        Dim ObjectKalinigi As Single = 1

        Select Case ObjLineWeight

            Case ObjeKalinligi.Tanimsiz
                ObjectKalinigi = 0.25
            Case ObjeKalinligi.WD0
                ObjectKalinigi = 0.01
            Case ObjeKalinligi.WD5
                ObjectKalinigi = 0.05
            Case ObjeKalinligi.WD9
                ObjectKalinigi = 0.09
            Case ObjeKalinligi.WD13
                ObjectKalinigi = 0.13
            Case ObjeKalinligi.WD15
                ObjectKalinigi = 0.15
            Case ObjeKalinligi.WD18
                ObjectKalinigi = 0.18
            Case ObjeKalinligi.WD20
                ObjectKalinigi = 0.2
            Case ObjeKalinligi.WD25
                ObjectKalinigi = 0.25
            Case ObjeKalinligi.WD30
                ObjectKalinigi = 0.3
            Case ObjeKalinligi.WD35
                ObjectKalinigi = 0.35
            Case ObjeKalinligi.WD40
                ObjectKalinigi = 0.4
            Case ObjeKalinligi.WD50
                ObjectKalinigi = 0.5
            Case ObjeKalinligi.WD53
                ObjectKalinigi = 0.53
            Case ObjeKalinligi.WD60
                ObjectKalinigi = 0.6
            Case ObjeKalinligi.WD70
                ObjectKalinigi = 0.7
            Case ObjeKalinligi.WD80
                ObjectKalinigi = 0.8
            Case ObjeKalinligi.WD90
                ObjectKalinigi = 0.9
            Case ObjeKalinligi.WD100
                ObjectKalinigi = 1
            Case ObjeKalinligi.WD106
                ObjectKalinigi = 1.06
            Case ObjeKalinligi.WD120
                ObjectKalinigi = 1.2
            Case ObjeKalinligi.WD140
                ObjectKalinigi = 1.4
            Case ObjeKalinligi.WD158
                ObjectKalinigi = 1.58
            Case ObjeKalinligi.WD200
                ObjectKalinigi = 2
            Case ObjeKalinligi.WD211
                ObjectKalinigi = 2.11
        End Select

        ' Weight × EkranKalinlikAyari × 1.68 / 2.645833333, truncated by Int. If
        ' EkranKalinlikAyari were 4, WD211 would give 2.11 × 4 × 0.635 ≈ 5.36, which becomes 5,
        ' and WD50 would give about 1.27, which becomes 1.
        DimKalinlikAyarla = Int(ObjectKalinigi * EkranKalinlikAyari * 1.68 / 2.645833333)
        ' Thin weights that truncate to 0 are raised to 1, so the result is never below 1.
        If DimKalinlikAyarla < 1 Then DimKalinlikAyarla = 1

        Return DimKalinlikAyarla

    End Function

    ''' <summary>
    ''' Same filter, for the measurement scale box.
    ''' </summary>
    Private Sub TextUnitMeasurementScale_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextUnitMeasurementScale.KeyPress
        Dim NSp As String = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
        If e.KeyChar = NSp Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filter, for the overall scale box.
    ''' </summary>
    Private Sub TextUnitOverallScale_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextUnitOverallScale.KeyPress
        Dim NSp As String = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
        If e.KeyChar = NSp Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Creates a style with fixed defaults, named DimStyle followed by the number of styles plus
    ''' one, and adds it to the document's dictionary. It then refills the list and selects the last
    ''' entry, which loads it through ListBox1_SelectedIndexChanged. Any exception is shown in a
    ''' message box.
    ''' </summary>
    Private Sub ButtonNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNew.Click
        Dim style1 As New System.Collections.Generic.Dictionary(Of String, DimensionStyle)
        Try
            ' style1 now refers to the document's own dictionary, so the Add in the Else branch
            ' below also adds to it.
            style1 = ActiveDoc1.DimensionStyles

            Dim dim2Style As New DimensionStyle
            ' With 3 styles the new one gets id 4 and the name DimStyle4. If a deletion has left
            ' DimStyle4 in use, the name check below applies.
            dim2Style.id = style1.Count + 1

            dim2Style.name = "DimStyle" & dim2Style.id
            'DimensionLines Object
            dim2Style.DimLineColor = New AciColor(ColorType.ByLayer)
            dim2Style.DimLineLineweight = ObjeKalinligi.ObjeTanimli
            'DimensionLines Linear Part
            dim2Style.BaseLineSpacing = 0.38
            dim2Style.ExtLineColor = New AciColor(ColorType.ByLayer)
            dim2Style.ExtLineLineweight = LineWeight.ByLayer
            dim2Style.ExtLineOffset = 0.0625
            dim2Style.ExtLineExtend = 0.18

            dim2Style.CenterMarkSize = 0.09
            dim2Style.MarkerType = 1

            'arrowheads
            dim2Style.LeaderArrow = DimArrows("ClosedFilled")
            dim2Style.DimArrow1 = DimArrows("ClosedFilled")
            dim2Style.DimArrow2 = DimArrows("ClosedFilled")
            dim2Style.ArrowSize = 0.18
            'Text Part
            dim2Style.TextStyle = ActiveDoc1.TextStyleDb.Item("Standard")
            dim2Style.TextColor = New AciColor(ColorType.ByLayer)
            dim2Style.TextHeight = 0.18
            dim2Style.DIMTAD = 1
            dim2Style.DIMTIH = 1
            dim2Style.DIMTOH = 1
            dim2Style.DIMJUST = 0
            dim2Style.TextOffset = 0.09
            dim2Style.DimScaleOverall = 1
            'units
            dim2Style.AngularPrecision = 0
            dim2Style.LengthPrecision = 2 'dimdec
            dim2Style.DecimalSeparator = "."c 'dimdsep
            dim2Style.DimScaleLinear = 1 'dimlfac
            dim2Style.DimLengthUnits = LinearUnitType.Decimal
            dim2Style.DimAngularUnits = AngleUnitType.DecimalDegrees
            dim2Style.FractionalType = FractionFormatType.Horizontal
            dim2Style.suppressLinearLeadingZeros = False
            dim2Style.suppressLinearTrailingZeros = False
            dim2Style.suppressAngularLeadingZeros = False
            dim2Style.suppressAngularTrailingZeros = False
            dim2Style.suppressZeroFeet = True
            dim2Style.suppressZeroInches = True
            dim2Style.DimRoundoff = 0.0

            dim2Style.LeaderArrow.colorfilled = dim2Style.DimLineColor

            'dimArrow
            dim2Style.DimArrow1.colorfilled = dim2Style.DimLineColor
            dim2Style.DimArrow2.colorfilled = dim2Style.DimLineColor

            dim2Style.LeaderArrow.Draw()
            'dimArrow
            dim2Style.DimArrow1.Draw()
            dim2Style.DimArrow2.Draw()

            ' On a name clash, the name becomes DimStyle plus a random whole number from 0 to
            ' 999999. That second name is not checked, so a further clash makes Add throw and the
            ' Catch shows the message.
            If style1.ContainsKey(dim2Style.name) = False Then
                ActiveDoc1.DimensionStyles.Add(dim2Style.name, dim2Style)
            Else
                dim2Style.name = "DimStyle" & Int(VBMath.Rnd() * 1000000)
                style1.Add(dim2Style.name, dim2Style)
            End If

            ' Clearing the list raises SelectedIndexChanged with no item, which
            ' ListBox1_SelectedIndexChanged ignores.
            ListBox1.Items.Clear()

            For Each item As DimensionStyle In style1.Values
                ListBox1.Items.Add(item.name)
            Next

            ' Selecting the last entry loads it into the controls; this is the new style when the
            ' dictionary enumerates it last.
            ListBox1.SelectedIndex = ListBox1.Items.Count - 1

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected style only from list position 2 onward, so the first two entries cannot
    ''' be removed. Removal uses the displayed name as the key. The list is then refilled and the
    ''' first entry selected, which loads that style.
    ''' </summary>
    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        If ListBox1.SelectedIndex > 1 Then

            Dim style1 As System.Collections.Generic.Dictionary(Of String, DimensionStyle)
            style1 = ActiveDoc1.DimensionStyles()
            style1.Remove(CStr(ListBox1.SelectedItem))

            ListBox1.Items.Clear()
            For Each item As DimensionStyle In style1.Values
                ListBox1.Items.Add(item.name)
            Next
            ListBox1.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Closes without calling dimStyleSave, so text box values are not parsed; FormClosing still
    ''' calls Undotkn.
    ''' </summary>
    Private Sub Buttoncanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub SimpleOpenGlControl1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SimpleOpenGlControl1.Paint

    End Sub

#End Region

End Class
