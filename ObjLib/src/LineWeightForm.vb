' Lets the user choose the document's current line weight, a default weight and a scale for how
' thick weights are drawn on screen, then applies them to the document. Every weight is addressed
' by one index from 0 to 26: 0 is ByLayer, 1 is ByBlock, 2 is Default1, and 3 to 26 are the widths
' W0 up to W211. getindexfromType, getdefaultweightIndex and the Apply handler translate between
' that index and LineWeight, and CizgiKalinlikCiz turns an index into a label and a width in
' millimetres. The list view shows all 27 indexes, while the combo box starts at index 3, so combo
' position p stands for index p + 3. The shared defaultWeight, displayMilimeter and
' Class1.EkranKalinlikAyari are read by both draw handlers, so each handler that changes one
' invalidates the controls, and the document's weights change only in the Apply handler.
Imports System.Math
Public Class LineWeightForm

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Last label built by GetdefaultWeightStr, returned again unchanged when it is given an index
    ''' outside 3 to 26.
    ''' </summary>
    Private Shared defaultstring As String = LanguageFile.Milimeter
    ''' <summary>
    ''' Width in millimetres that CizgiKalinlikCiz gives the Default row (index 2); 0.25 until
    ''' GetdefaultWeightStr matches an index and overwrites it. Being shared, it keeps its value
    ''' from one opening of the form to the next.
    ''' </summary>
    Private Shared defaultWeight As Double = 0.25

    ''' <summary>
    ''' Form-level font used by ListView1_DrawItem for every row label.
    ''' </summary>
    Dim fontfam As FontFamily = FontFamily.GenericSansSerif
    Dim fontt As Font = New Font(fontfam, 8, FontStyle.Regular)

    Private Sub LineweightsForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        ListView1.Columns.Clear()
        ' One headerless column wide enough for the drawn sample line and its label, which
        ' ListView1_DrawItem places at X+5 and X+45.
        ListView1.Columns.Add("")
        ListView1.Columns(0).Width = 133


        'listview item add
        'load lineweights to listview
        ListView1.Columns(0).Text = LanguageFile.lineweight
        ' Adds 27 rows so that a row's position is the same 0 to 26 index used by CizgiKalinlikCiz
        ' and the Apply handler. The row text is only a placeholder, because ListView1_DrawItem
        ' draws each row's label from its index.
        Dim i As Integer = 0
        While i <= 26
            ListView1.Items.Add(i.ToString)
            i += 1
        End While
        ListView1.Invalidate()
        ' Starts on the row of the document's current weight, which Apply writes back. This raises
        ' SelectedIndexChanged, which fills Label2.
        ListView1.Items(CInt(getindexfromType(ActiveDoc1.CurrentLineWeightStyle.LineWeight))).Selected = True

        'comboboxi doldur
        Dim i2 As Integer = 0
        ' Adds 25 entries. ComboBox1_DrawItem labels each entry from its position plus 3 rather
        ' than from this text.
        While i2 <= 24
            ComboBox1.Items.Add(LanguageFile.Milimeter)
            i2 += 1
        End While
        ComboBox1.Invalidate()

        ' The returned string is ignored. The call is made so that the shared defaultWeight
        ' matches the document's current weight before any row is drawn.
        ' A current weight with no width of its own (ByLayer, ByBlock, Default: index 0) leaves the
        ' combo with no selection, the state getdefaultweight reads as index 2.
        Dim itm As Integer = getdefaultweightIndex() : GetdefaultWeightStr(itm)
        ' Converts the weight index back to a combo position. Example: W25 gives index 10 and
        ' position 7; index 0 gives -3, which Max raises to -1.
        ComboBox1.SelectedIndex = Math.Max(itm - 3, -1)


        'load trackbar starts here
        Class1.EkranKalinlikAyari = GetSetting(LanguageFile.ActionString, LanguageFile.DefaultLWT, LanguageFile.DefaultLWTValue, 9)

        ' Maps the scale onto the track bar, whose ValueChanged handler sets the scale to Value *
        ' 3. Example: the default 9 gives position 3. If the position differs from the bar's
        ' current value, ValueChanged rewrites the scale as that position times 3, so a stored 10
        ' becomes 9.
        Dim displa As Integer = Class1.EkranKalinlikAyari / 3
        ' Clamps the position to 0 to 10. The top end matches the ceiling in
        ' TrackBar1_ValueChanged, where 10 * 3 = 30 is cut to 27.78.
        If displa > 10 Then displa = 10
        If displa <= 0 Then displa = 0
        TrackBar1.Value = displa

        'disp line weight checkbox load eelments starts here
        If ActiveDoc1._DisplayLwt = True Then
            ' Mirrors the document's display flag; the Apply handler writes the box back to
            ' _DisplayLwt.
            Me.CheckBoxDisplayLineWeiht.Checked = True
        Else
            Me.CheckBoxDisplayLineWeiht.Checked = False
        End If


        ' Replaces the designer captions with localized text.
        GroupBoxLineWeights.Text = GetStr(LanguageFile.LineWeightsStr)
        GroupBoxUnits.Text = GetStr(LanguageFile.Units)
        RadioButtonMm.Text = GetStr(LanguageFile.Milimeter)
        RadioButtonInch.Text = GetStr(LanguageFile.Inches)
        CheckBoxDisplayLineWeiht.Text = GetStr(LanguageFile.DisplayLineWeight)
        LabelDefault.Text = GetStr(LanguageFile.DefaultStr)
        GroupBoxAdjustDisplayScale.Text = GetStr(LanguageFile.AdjustDisplayScale)
        ButtonApply.Text = GetStr(LanguageFile.Apply)
        ButtonCancel.Text = GetStr(LanguageFile.Cancel)
        Me.LabelCurrentLineWeight.Text = GetStr(LanguageFile.CurrentLineWeight)
        Me.Text = GetStr(LanguageFile.LineweightSettings)


    End Sub

    ''' <summary>
    ''' Maps the document's current LineWeight to the 3 to 26 index. ByLayer, ByBlock, Default1 and
    ''' any other value fall through and give 0, which Load turns into "no combo selection".
    ''' </summary>
    Public Shared Function getdefaultweightIndex() As Integer
        Dim defaultlwt = ActiveDoc1.CurrentLineWeightStyle.LineWeight
        Dim defaultweightindex As Integer = 0
        Select Case defaultlwt
            Case LineWeight.W0 : defaultweightindex = 3
            Case LineWeight.W5 : defaultweightindex = 4
            Case LineWeight.W9 : defaultweightindex = 5
            Case LineWeight.W13 : defaultweightindex = 6
            Case LineWeight.W15 : defaultweightindex = 7
            Case LineWeight.W18 : defaultweightindex = 8
            Case LineWeight.W20 : defaultweightindex = 9
            Case LineWeight.W25 : defaultweightindex = 10
            Case LineWeight.W30 : defaultweightindex = 11
            Case LineWeight.W35 : defaultweightindex = 12
            Case LineWeight.W40 : defaultweightindex = 13
            Case LineWeight.W50 : defaultweightindex = 14
            Case LineWeight.W53 : defaultweightindex = 15
            Case LineWeight.W60 : defaultweightindex = 16
            Case LineWeight.W70 : defaultweightindex = 17
            Case LineWeight.W80 : defaultweightindex = 18
            Case LineWeight.W90 : defaultweightindex = 19
            Case LineWeight.W100 : defaultweightindex = 20
            Case LineWeight.W106 : defaultweightindex = 21
            Case LineWeight.W120 : defaultweightindex = 22
            Case LineWeight.W140 : defaultweightindex = 23
            Case LineWeight.W158 : defaultweightindex = 24
            Case LineWeight.W200 : defaultweightindex = 25
            Case LineWeight.W211 : defaultweightindex = 26
        End Select
        Return defaultweightindex
    End Function

    ''' <summary>
    ''' Turns the combo selection back into the whole number in the matching LineWeight member's
    ''' name, which the Apply handler passes to ActiveDoc1.Execute. Example: position 7 gives index
    ''' 10 and returns 25, for W25. No selection (-1) gives index 2, which matches no case, so the
    ''' result is 0, the same as position 0 (W0).
    ''' </summary>
    Public Function getdefaultweight() As Integer
        Dim defaultindex As Integer = ComboBox1.SelectedIndex + 3
        Dim defaultweight As Integer = 0
        Select Case defaultindex
            Case 3 : defaultweight = 0
            Case 4 : defaultweight = 5
            Case 5 : defaultweight = 9
            Case 6 : defaultweight = 13
            Case 7 : defaultweight = 15
            Case 8 : defaultweight = 18
            Case 9 : defaultweight = 20
            Case 10 : defaultweight = 25
            Case 11 : defaultweight = 30
            Case 12 : defaultweight = 35
            Case 13 : defaultweight = 40
            Case 14 : defaultweight = 50
            Case 15 : defaultweight = 53
            Case 16 : defaultweight = 60
            Case 17 : defaultweight = 70
            Case 18 : defaultweight = 80
            Case 19 : defaultweight = 90
            Case 20 : defaultweight = 100
            Case 21 : defaultweight = 106
            Case 22 : defaultweight = 120
            Case 23 : defaultweight = 140
            Case 24 : defaultweight = 158
            Case 25 : defaultweight = 200
            Case 26 : defaultweight = 211
        End Select
        Return defaultweight
    End Function

    ''' <summary>
    ''' Sets both the shared label and the shared default width for index 3 to 26 and returns the
    ''' label. Any other index leaves both fields untouched and returns the previous label. Index 3
    ''' is labelled 0 but given a width of 0.01, so its sample line is still drawn.
    ''' </summary>
    Public Shared Function GetdefaultWeightStr(index As Integer) As String

        ' Widths in the table are millimetres. For inches they are multiplied by 0.03937007874 and
        ' rounded to 4 decimals. Example: index 10 in inches gives 0.25 * 0.03937007874 =
        ' 0.009842..., shown as 0.0098. The stored defaultWeight stays in millimetres either way.
        Dim unittype As Double = 1
        Dim metstring As String = LanguageFile.Milimeter
        If displayMilimeter = True Then ' milimeter select
            unittype = 1
        Else ' inch select
            unittype = 0.03937007874 ' milimeter →› inch donusumu
            metstring = LanguageFile.Inches
        End If

        Select Case index
            Case 3 : defaultstring = Round(0 * unittype, 4) & metstring : defaultWeight = 0.01
            Case 4 : defaultstring = Round(0.05 * unittype, 4) & metstring : defaultWeight = 0.05
            Case 5 : defaultstring = Round(0.09 * unittype, 4) & metstring : defaultWeight = 0.09
            Case 6 : defaultstring = Round(0.13 * unittype, 4) & metstring : defaultWeight = 0.13
            Case 7 : defaultstring = Round(0.15 * unittype, 4) & metstring : defaultWeight = 0.15
            Case 8 : defaultstring = Round(0.18 * unittype, 4) & metstring : defaultWeight = 0.18
            Case 9 : defaultstring = Round(0.2 * unittype, 4) & metstring : defaultWeight = 0.2
            Case 10 : defaultstring = Round(0.25 * unittype, 4) & metstring : defaultWeight = 0.25
            Case 11 : defaultstring = Round(0.3 * unittype, 4) & metstring : defaultWeight = 0.3
            Case 12 : defaultstring = Round(0.35 * unittype, 4) & metstring : defaultWeight = 0.35
            Case 13 : defaultstring = Round(0.4 * unittype, 4) & metstring : defaultWeight = 0.4
            Case 14 : defaultstring = Round(0.5 * unittype, 4) & metstring : defaultWeight = 0.5
            Case 15 : defaultstring = Round(0.53 * unittype, 4) & metstring : defaultWeight = 0.53
            Case 16 : defaultstring = Round(0.6 * unittype, 4) & metstring : defaultWeight = 0.6
            Case 17 : defaultstring = Round(0.7 * unittype, 4) & metstring : defaultWeight = 0.7
            Case 18 : defaultstring = Round(0.8 * unittype, 4) & metstring : defaultWeight = 0.8
            Case 19 : defaultstring = Round(0.9 * unittype, 4) & metstring : defaultWeight = 0.9
            Case 20 : defaultstring = Round(1 * unittype, 4) & metstring : defaultWeight = 1
            Case 21 : defaultstring = Round(1.06 * unittype, 4) & metstring : defaultWeight = 1.06
            Case 22 : defaultstring = Round(1.2 * unittype, 4) & metstring : defaultWeight = 1.2
            Case 23 : defaultstring = Round(1.4 * unittype, 4) & metstring : defaultWeight = 1.4
            Case 24 : defaultstring = Round(1.58 * unittype, 4) & metstring : defaultWeight = 1.58
            Case 25 : defaultstring = Round(2 * unittype, 4) & metstring : defaultWeight = 2
            Case 26 : defaultstring = Round(2.11 * unittype, 4) & metstring : defaultWeight = 2.11
        End Select
        Return defaultstring
    End Function

    ''' <summary>
    ''' Returns the width in millimetres for a LineWeight by way of its index. ByLayer, ByBlock,
    ''' Default1 and unlisted values (indexes 0 to 2) fall through to 0.25. W0 gives 0.01, not 0.
    ''' </summary>
    Public Shared Function getWeightfromType(lwtype As LineWeight) As Double
        Dim Result As Double = 0.25
        Select Case CInt(getindexfromType(lwtype))
            Case 3 : Result = 0.01
            Case 4 : Result = 0.05
            Case 5 : Result = 0.09
            Case 6 : Result = 0.13
            Case 7 : Result = 0.15
            Case 8 : Result = 0.18
            Case 9 : Result = 0.2
            Case 10 : Result = 0.25
            Case 11 : Result = 0.3
            Case 12 : Result = 0.35
            Case 13 : Result = 0.4
            Case 14 : Result = 0.5
            Case 15 : Result = 0.53
            Case 16 : Result = 0.6
            Case 17 : Result = 0.7
            Case 18 : Result = 0.8
            Case 19 : Result = 0.9
            Case 20 : Result = 1
            Case 21 : Result = 1.06
            Case 22 : Result = 1.2
            Case 23 : Result = 1.4
            Case 24 : Result = 1.58
            Case 25 : Result = 2
            Case 26 : Result = 2.11
        End Select
        Return Result
    End Function

    ''' <summary>
    ''' Central LineWeight to index map used for the list selection at Load and by
    ''' getWeightfromType. Values not listed give 0, the same as ByLayer. The result is computed as
    ''' an Integer but returned as a Double, so callers convert it with CInt.
    ''' </summary>
    Public Shared Function getindexfromType(lwtype As LineWeight) As Double
        Dim Result As Integer = 0
        Select Case lwtype
            Case LineWeight.ByLayer
                Result = 0
            Case LineWeight.ByBlock
                Result = 1
            Case LineWeight.Default1
                Result = 2
            Case LineWeight.W0
                Result = 3
            Case LineWeight.W5
                Result = 4
            Case LineWeight.W9
                Result = 5
            Case LineWeight.W13
                Result = 6
            Case LineWeight.W15
                Result = 7
            Case LineWeight.W18
                Result = 8
            Case LineWeight.W20
                Result = 9
            Case LineWeight.W25
                Result = 10
            Case LineWeight.W30
                Result = 11
            Case LineWeight.W35
                Result = 12
            Case LineWeight.W40
                Result = 13
            Case LineWeight.W50
                Result = 14
            Case LineWeight.W53
                Result = 15
            Case LineWeight.W60
                Result = 16
            Case LineWeight.W70
                Result = 17
            Case LineWeight.W80
                Result = 18
            Case LineWeight.W90
                Result = 19
            Case LineWeight.W100
                Result = 20
            Case LineWeight.W106
                Result = 21
            Case LineWeight.W120
                Result = 22
            Case LineWeight.W140
                Result = 23
            Case LineWeight.W158
                Result = 24
            Case LineWeight.W200
                Result = 25
            Case LineWeight.W211
                Result = 26
        End Select
        Return Result
    End Function

    ''' <summary>
    ''' Fills the two ByRef outputs with the display label and the width in millimetres for an
    ''' index, using the same unit rule as GetdefaultWeightStr. ByLayer and ByBlock draw at a fixed
    ''' 0.25. The Default row follows the shared defaultWeight, so it changes with the combo choice.
    ''' An index outside 0 to 26 leaves the caller's starting values in place.
    ''' </summary>
    Public Shared Sub CizgiKalinlikCiz(inddex As Integer, ByRef LineweightName As String, ByRef PenHeight As Single)
        Dim unittype As Double = 1
        Dim metstring As String = LanguageFile.Milimeter
        If displayMilimeter = True Then ' milimeter select
            unittype = 1
        Else ' inch select
            unittype = 0.03937007874 ' milimeter →› inch donusumu
            metstring = LanguageFile.Inches
        End If

        Select Case inddex
            Case 0 : LineweightName = LanguageFile.LineWeightsByLayer : PenHeight = 0.25
            Case 1 : LineweightName = LanguageFile.LineWeightsByBlock : PenHeight = 0.25
            Case 2 : LineweightName = LanguageFile.LineWeightsDefault : PenHeight = defaultWeight
            Case 3 : LineweightName = Round(0 * unittype, 4) & metstring : PenHeight = 0.01
            Case 4 : LineweightName = Round(0.05 * unittype, 4) & metstring : PenHeight = 0.05
            Case 5 : LineweightName = Round(0.09 * unittype, 4) & metstring : PenHeight = 0.09
            Case 6 : LineweightName = Round(0.13 * unittype, 4) & metstring : PenHeight = 0.13
            Case 7 : LineweightName = Round(0.15 * unittype, 4) & metstring : PenHeight = 0.15
            Case 8 : LineweightName = Round(0.18 * unittype, 4) & metstring : PenHeight = 0.18
            Case 9 : LineweightName = Round(0.2 * unittype, 4) & metstring : PenHeight = 0.2
            Case 10 : LineweightName = Round(0.25 * unittype, 4) & metstring : PenHeight = 0.25
            Case 11 : LineweightName = Round(0.3 * unittype, 4) & metstring : PenHeight = 0.3
            Case 12 : LineweightName = Round(0.35 * unittype, 4) & metstring : PenHeight = 0.35
            Case 13 : LineweightName = Round(0.4 * unittype, 4) & metstring : PenHeight = 0.4
            Case 14 : LineweightName = Round(0.5 * unittype, 4) & metstring : PenHeight = 0.5
            Case 15 : LineweightName = Round(0.53 * unittype, 4) & metstring : PenHeight = 0.53
            Case 16 : LineweightName = Round(0.6 * unittype, 4) & metstring : PenHeight = 0.6
            Case 17 : LineweightName = Round(0.7 * unittype, 4) & metstring : PenHeight = 0.7
            Case 18 : LineweightName = Round(0.8 * unittype, 4) & metstring : PenHeight = 0.8
            Case 19 : LineweightName = Round(0.9 * unittype, 4) & metstring : PenHeight = 0.9
            Case 20 : LineweightName = Round(1 * unittype, 4) & metstring : PenHeight = 1
            Case 21 : LineweightName = Round(1.06 * unittype, 4) & metstring : PenHeight = 1.06
            Case 22 : LineweightName = Round(1.2 * unittype, 4) & metstring : PenHeight = 1.2
            Case 23 : LineweightName = Round(1.4 * unittype, 4) & metstring : PenHeight = 1.4
            Case 24 : LineweightName = Round(1.58 * unittype, 4) & metstring : PenHeight = 1.58
            Case 25 : LineweightName = Round(2 * unittype, 4) & metstring : PenHeight = 2
            Case 26 : LineweightName = Round(2.11 * unittype, 4) & metstring : PenHeight = 2.11
        End Select
    End Sub

    Private Sub ComboBox1_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBox1.DrawItem

        Dim lweigstr As String = LanguageFile.Milimeter
        Dim PenH As Single = 1.0!
        ' Shifts the combo position by 3 into the shared index. When WinForms passes -1 (no
        ' entry), the result is 2, so the Default label and width are drawn.
        CizgiKalinlikCiz(e.Index + 3, lweigstr, PenH)

        ' Converts millimetres to a pen width in pixels that is scaled by the display setting.
        ' Example: 0.25 mm at the default scale 9 gives 0.25 * 9 * 1.68 / 2.645833333, about 1.43.
        ' At the minimum scale 2.645833333, the width is simply mm * 1.68. Unlike the list view,
        ' this width is kept as a Single and is not raised to 1.
        Dim p As New Pen(Color.Black, PenH * Class1.EkranKalinlikAyari * 1.68 / 2.645833333)
        e.DrawBackground()
        Dim fontfam As FontFamily = Nothing
        fontfam = FontFamily.GenericSansSerif
        Dim fontt As Font = New Font(fontfam, 8, FontStyle.Regular)
        e.Graphics.DrawLine(p, New Point(e.Bounds.X + 1, e.Bounds.Y + e.Bounds.Height / 2), New Point(e.Bounds.X + 30, e.Bounds.Y + e.Bounds.Height / 2))
        e.Graphics.DrawString(lweigstr, fontt, System.Drawing.Brushes.Black, New Point(e.Bounds.X + 33, e.Bounds.Y + 2))
        e.DrawFocusRectangle()

    End Sub

    Private Sub TrackBar1_ValueChanged(sender As Object, e As EventArgs) Handles TrackBar1.ValueChanged
        ' Sets the scale that both draw handlers multiply widths by. It is clamped to 2.645833333
        ' through 27.7812499965 (10.5 times the lower bound). Example: position 0 gives 0, which
        ' is raised to the minimum; position 10 gives 30, which is cut to the maximum.
        Class1.EkranKalinlikAyari = TrackBar1.Value * 3
        If Class1.EkranKalinlikAyari < 2.645833333 Then Class1.EkranKalinlikAyari = 2.645833333
        If Class1.EkranKalinlikAyari > 27.781249996499998 Then Class1.EkranKalinlikAyari = 27.781249996499998
        ' Repaints both lists so their sample lines take the new scale.
        ListView1.Invalidate()
        ComboBox1.Invalidate()

    End Sub

    Private Sub ButtonApply_Click(sender As Object, e As EventArgs) Handles ButtonApply.Click
        ' Runs before the current weight is read from the list. Execute receives the default width
        ' as the whole number from getdefaultweight.
        Class1.LineWeightListGuncelle()
        ActiveDoc1.Execute(getdefaultweight())

        'current line weight başlıyor
        Dim selind As Integer = 0
        ' With no row selected, the index stays 0, so the current weight becomes ByLayer.
        If Me.ListView1.SelectedIndices.Count > 0 Then selind = Me.ListView1.SelectedIndices(0)
        ' Inverse of getindexfromType: list row index to LineWeight.
        Select Case selind
            Case 0 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.ByLayer
            Case 1 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.ByBlock
            Case 2 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.Default1
            Case 3 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W0
            Case 4 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W5
            Case 5 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W9
            Case 6 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W13
            Case 7 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W15
            Case 8 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W18
            Case 9 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W20
            Case 10 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W25
            Case 11 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W30
            Case 12 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W35
            Case 13 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W40
            Case 14 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W50
            Case 15 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W53
            Case 16 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W60
            Case 17 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W70
            Case 18 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W80
            Case 19 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W90
            Case 20 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W100
            Case 21 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W106
            Case 22 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W120
            Case 23 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W140
            Case 24 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W158
            Case 25 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W200
            Case 26 : ActiveDoc1.CurrentLineWeightStyle.LineWeight = LineWeight.W211
        End Select

        ' Passes the new current weight on to the main form, using the main form's own
        ' EditItemIndex.
        ActiveMainform1.getsetEditItemvalues(ActiveMainform1.EditItemIndex, 2, Nothing, Nothing, ActiveDoc1.CurrentLineWeightStyle.LineWeight, Nothing)

        If CheckBoxDisplayLineWeiht.Checked = True Then
            ActiveDoc1._DisplayLwt = True
        Else
            ActiveDoc1._DisplayLwt = False
        End If

        ActiveMainform1.Cizdir()


        ' Each layer's Childrens stores entities as GCHandle pointers, which are turned back into
        ' the Entity objects here. Only entities that carry their own weight, neither ByLayer nor
        ' ByBlock, are regenerated in this loop, after _DisplayLwt and the current weight have
        ' already been set.
        For Each varr As Object In ActiveDoc1.CurrentLineWeightStyle.View.BHsLayers
            For Each EntIntPtr As Object In varr.Childrens
                Dim handle1 As IntPtr
                If EntIntPtr Is Nothing Then
                    handle1 = Nothing
                Else
                    handle1 = CType((EntIntPtr), IntPtr)
                End If
                Dim enetityy As Entity = CType(System.Runtime.InteropServices.GCHandle.FromIntPtr(handle1).Target, Entity)
                If enetityy IsNot Nothing Then
                    If enetityy._LineWeight <> LineWeight.ByLayer And enetityy._LineWeight <> LineWeight.ByBlock Then
                        enetityy.regen()
                    End If
                End If
            Next
        Next

        ' Redraws the document after the per-entity regeneration above.
        ActiveDoc1.draw(False)
        ActiveDoc1.Regen()
        ActiveDoc1.Refresh()
        ' Stores the display scale under the keys that Load reads, so the track bar position is
        ' kept for the next opening.
        SaveSetting(LanguageFile.ActionString, LanguageFile.DefaultLWT, LanguageFile.DefaultLWTValue, Class1.EkranKalinlikAyari)


        Me.Close()


    End Sub

    ''' <summary>
    ''' Also handles TrackBar1.Scroll. displayMilimeter is shared with the static label builders, so
    ''' the invalidations make both lists rebuild their labels in millimetres.
    ''' </summary>
    Private Sub RadioButtonMm_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonMm.CheckedChanged, TrackBar1.Scroll
        displayMilimeter = True
        ListView1.Invalidate()
        ComboBox1.Invalidate()
    End Sub

    Private Sub RadioButtonInch_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonInch.CheckedChanged
        ' Switches the shared unit flag to inches and repaints both lists so every label is
        ' rebuilt from the millimetre table.
        displayMilimeter = False
        ListView1.Invalidate()
        ComboBox1.Invalidate()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Converts the combo position to an index as in ComboBox1_DrawItem. Calling
        ' GetdefaultWeightStr updates the shared defaultWeight, and invalidating the list redraws
        ' its Default row (index 2) at the new width. Label2 is not updated here.
        Dim item As Integer = ComboBox1.SelectedIndex + 3
        GetdefaultWeightStr(item)
        ListView1.Invalidate()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        Dim lweigstr As String = LanguageFile.Milimeter
        Dim PenH As Single = 1.0!

        Dim selind As Integer = 0
        ' Also runs when the selection is cleared; index 0 is then used, so Label2 shows the
        ' ByLayer label.
        If Me.ListView1.SelectedIndices.Count > 0 Then selind = Me.ListView1.SelectedIndices(0)
        CizgiKalinlikCiz(selind, lweigstr, PenH)

        Label2.Text = lweigstr

    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub ListView1_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles ListView1.DrawItem
        Dim lweigstr As String = LanguageFile.Milimeter
        Dim PenH As Single = 1.0!
        ' List rows are indexed directly (0 to 26), so this handler draws ByLayer, ByBlock and
        ' Default, which the combo box never lists.
        CizgiKalinlikCiz(e.Item.Index, lweigstr, PenH)

        ' Same pixel formula as the combo box, but stored in an Integer (rounded by the
        ' conversion) and raised to at least 1, so thin weights at a low scale still show as a
        ' 1-pixel line.
        Dim pixsize As Integer = PenH * Class1.EkranKalinlikAyari * 1.68 / 2.645833333
        If pixsize < 1 Then pixsize = 1

        Dim p As Pen = New Pen(Color.Black, pixsize)
        e.DrawBackground()
        Dim secilibrush As Brush = Brushes.Black
        ' A selected row is drawn white on a blue fill; other rows keep the default background and
        ' are drawn in black.
        If e.Item.Selected Then
            e.Graphics.FillRectangle(Brushes.Blue, e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
            p = New Pen(Color.White, pixsize)
            secilibrush = Brushes.White
        End If

        ' Sample line from X+5 to X+40 at mid-height, with the label drawn at X+45 in the
        ' form-level font.
        e.Graphics.DrawLine(p, New Point(e.Bounds.X + 5, e.Bounds.Y + e.Bounds.Height / 2), New Point(e.Bounds.X + 40, e.Bounds.Y + e.Bounds.Height / 2))
        e.Graphics.DrawString(lweigstr, fontt, secilibrush, New Point(e.Bounds.X + 45, e.Bounds.Y + 2))

        e.DrawFocusRectangle()

    End Sub


End Class
