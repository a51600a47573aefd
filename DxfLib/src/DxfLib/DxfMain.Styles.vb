' Parses dimension-style and text-style entries from a stream of group-code/value records and
' merges them into the Document's style dictionaries, which are reached through late-bound
' property reads. Both readers share the current record in _groupCode and _recordValue, advance it
' with readRecord, and stop at group code 0, leaving that record current for the caller.
' ReadTextStyle registers each new text style in TextStyleList under its handle, and
' dimstyle_deger_isle resolves group code 340 through that list. A dimension style therefore finds
' its text style only if that style was read earlier; otherwise it falls back to a fixed entry.
Imports System.Drawing
Imports ObjLib
Imports App.Text


Namespace DxfLib
Partial Public Class DxfMain

    Public Sub ReadDimentionStyles()
        ' Styles read so far live in this dictionary, fetched late-bound from Document. A new
        ' style is added to it by name further down.
        Dim dimsty_list As Dictionary(Of String, DimensionStyle) = CallByName(Document, StringTable.GetString194(), CallType.Get)
        Dim SelectedDimStyle As New DimensionStyle
        Dim DefaultDimStyle As New DimensionStyle
        Dim DimStyleExists As Boolean

        ' The base style is copied only when this late-bound check on a Document collection
        ' succeeds. Otherwise both locals stay freshly constructed, so the group code 40 fallback
        ' yields DefaultDimStyle's initial value.
        If CBool(CallByName(CallByName(Document, StringTable.GetString23(), CallType.Get), StringTable.GetString51(), CallType.Get, StringTable.GetString49())) Then
            Dim DimstyleName As Object = CallByName(CallByName(Document, StringTable.GetString23(), CallType.Get), StringTable.GetString43(), CallType.Get, StringTable.GetString49())
            DefaultDimStyle = DimstyleName

            SelectedDimStyle.TextStyle = New TextStylesInfo

            SelectedDimStyle.DimArrow1 = DefaultDimStyle.DimArrow1
            SelectedDimStyle.DimArrow2 = DefaultDimStyle.DimArrow2
            SelectedDimStyle.LeaderArrow = DefaultDimStyle.LeaderArrow

            SelectedDimStyle.DimLineColor = DefaultDimStyle.DimLineColor
            SelectedDimStyle.ExtLineColor = DefaultDimStyle.ExtLineColor
            SelectedDimStyle.MarkerType = DefaultDimStyle.MarkerType

            SelectedDimStyle.ExtLineOffset = DefaultDimStyle.ExtLineOffset
            SelectedDimStyle.ExtLineExtend = DefaultDimStyle.ExtLineExtend
            SelectedDimStyle.CenterMarkSize = DefaultDimStyle.CenterMarkSize
            SelectedDimStyle.ArrowSize = DefaultDimStyle.ArrowSize
            If Not (DefaultDimStyle.DimArrow1 Is Nothing) Then
                SelectedDimStyle.DimArrow1.Name = DefaultDimStyle.DimArrow1.Name
                SelectedDimStyle.DimArrow2.Name = DefaultDimStyle.DimArrow2.Name
                SelectedDimStyle.TextStyle.Name = DefaultDimStyle.TextStyle.Name
                SelectedDimStyle.TextColor = DefaultDimStyle.TextColor
                SelectedDimStyle.TextHeight = DefaultDimStyle.TextHeight
                SelectedDimStyle.DIMJUST = DefaultDimStyle.DIMJUST
                SelectedDimStyle.DIMTAD = DefaultDimStyle.DIMTAD
                SelectedDimStyle.TextOffset = DefaultDimStyle.TextOffset
                SelectedDimStyle.DimLengthUnits = DefaultDimStyle.DimLengthUnits
                SelectedDimStyle.LengthPrecision = DefaultDimStyle.LengthPrecision
                SelectedDimStyle.DecimalSeparator = DefaultDimStyle.DecimalSeparator
                SelectedDimStyle.DimScaleLinear = DefaultDimStyle.DimScaleLinear
                SelectedDimStyle.DimAngularUnits = DefaultDimStyle.DimAngularUnits
                SelectedDimStyle.AngularPrecision = DefaultDimStyle.AngularPrecision
                SelectedDimStyle.DimScaleOverall = DefaultDimStyle.DimScaleOverall
            End If
            ' The id is one past the current count: with 3 styles already stored, the new one gets
            ' 4. When the check above fails, id keeps its initial value.
            SelectedDimStyle.id = dimsty_list.Count + 1
        End If
        ' Records before the first group code 2 are skipped, so the name is always the first code
        ' 2 value in the entry.
        readRecord()
        While _groupCode <> 2
            readRecord()
        End While
        SelectedDimStyle.name = _recordValue
        ' The name is compared lowercased with a table entry and replaced by another one, so an
        ' alias maps onto a single stored name.
        If SelectedDimStyle.name.ToLower = StringTable.GetString195() Then
            SelectedDimStyle.name = StringTable.GetString49()
        End If

        ' The first pass handles the code 2 name record itself, which dimstyle_deger_isle has no
        ' case for and ignores. The loop ends on the code 0 that starts the next entry.
        While _groupCode <> 0
            dimstyle_deger_isle(DefaultDimStyle, SelectedDimStyle, _groupCode)
            readRecord()
        End While
        ' A nameless entry is neither stored nor drawn; one more record is read before leaving.
        If SelectedDimStyle.name Is Nothing Then
            readRecord()
            Exit Sub
        End If
        DimStyleExists = False

        ' Matching ignores case. An entry named DIM1 is not added when Dim1 exists, even though
        ' the dictionary key itself is the exact name.
        For Each DimSty As DimensionStyle In dimsty_list.Values
            If DimSty.name.ToLower = SelectedDimStyle.name.ToLower Then
                DimStyleExists = True
                Exit For
            End If
        Next
        If Not DimStyleExists Then
            dimsty_list.Add(SelectedDimStyle.name, SelectedDimStyle)
        End If

        ' All three arrows are replaced with the same DimArrows entry, whatever was copied from
        ' the base style. This runs even when the style was a duplicate and not stored.
        SelectedDimStyle.LeaderArrow = DocumentHost.DimArrows(StringTable.GetString196())
        SelectedDimStyle.DimArrow1 = DocumentHost.DimArrows(StringTable.GetString196())
        SelectedDimStyle.DimArrow2 = DocumentHost.DimArrows(StringTable.GetString196())
        ' ColorDrawing is raised only around the three Draw calls and lowered right after them.
        DocumentHost.ColorDrawing = True

        ' The fill color comes from DimLineColor, which group code 176 may have set while reading.
        SelectedDimStyle.LeaderArrow.colorfilled = SelectedDimStyle.DimLineColor
        SelectedDimStyle.DimArrow1.colorfilled = SelectedDimStyle.DimLineColor
        SelectedDimStyle.DimArrow2.colorfilled = SelectedDimStyle.DimLineColor

        SelectedDimStyle.LeaderArrow.Draw()
        SelectedDimStyle.DimArrow1.Draw()
        SelectedDimStyle.DimArrow2.Draw()
        SelectedDimStyle = Nothing
        DocumentHost.ColorDrawing = False


    End Sub

    ''' <summary>
    ''' Applies the current record's _recordValue to DimStyle1 according to its group code.
    ''' ReadDimentionStyles calls it once per record, and codes with no case are ignored.
    ''' defaultDimStyle is consulted only by code 40.
    ''' </summary>
    Public Sub dimstyle_deger_isle(ByVal defaultDimStyle As DimensionStyle, ByRef DimStyle1 As DimensionStyle, ByVal code1 As Integer)
        Select Case code1
            Case 40
                DimStyle1.DimScaleOverall = ParseDouble(_recordValue)
                ' A zero or negative overall scale is rejected and replaced by the base style's
                ' scale. For example, "0" parses to 0, and the base value is used instead.
                If DimStyle1.DimScaleOverall <= 0 Then
                    DimStyle1.DimScaleOverall = defaultDimStyle.DimScaleOverall
                    Exit Select
                End If
            Case 41
                DimStyle1.ArrowSize = ParseDouble(_recordValue)
            Case 42
                DimStyle1.ExtLineOffset = ParseDouble(_recordValue)
            Case 44
                DimStyle1.ExtLineExtend = ParseDouble(_recordValue)
            Case 45
                DimStyle1.DimRoundoff = ParseDouble(_recordValue)
            Case 46
                DimStyle1.DimLineExtend = ParseDouble(_recordValue)
            Case 47
                DimStyle1.TolerancesUpperLimit = ParseDouble(_recordValue)
            Case 48
                DimStyle1.TolerancesLowerLimit = ParseDouble(_recordValue)
            Case 49
                DimStyle1.ExtLineFixedLength = ParseDouble(_recordValue)
            Case 73
                DimStyle1.TextInsideAlign = ParseDouble(_recordValue)
            Case 74
                DimStyle1.TextOutsideAlign = ParseDouble(_recordValue)
            Case 75
                DimStyle1.ExtLine1Off = ParseDouble(_recordValue)
            Case 76
                DimStyle1.ExtLine2Off = ParseDouble(_recordValue)
            Case 77
                DimStyle1.TextVerticalPlacement = ParseDouble(_recordValue)
            Case 140
                DimStyle1.TextHeight = ParseDouble(_recordValue)
            Case 141
                DimStyle1.CenterMarkSize = ParseDouble(_recordValue)
            Case 143
                DimStyle1.AltUnitsMultiplier = ParseDouble(_recordValue)
            Case 144
                DimStyle1.DimScaleLinear = ParseDouble(_recordValue)
            Case 146
                DimStyle1.TextFractionHeightScale = ParseDouble(_recordValue)
            Case 147
                DimStyle1.TextOffset = ParseDouble(_recordValue)
            Case 148
                DimStyle1.AltUnitsRoundoff = ParseDouble(_recordValue)

            Case 170
                DimStyle1.AltUnitsEnabled = ParseDouble(_recordValue)
            Case 171
                DimStyle1.AltUnitsLengthPrecision = ParseDouble(_recordValue)
            Case 172
                DimStyle1.FitDimLineForce = ParseDouble(_recordValue)
            Case 174
                DimStyle1.FitTextInside = ParseDouble(_recordValue)
            Case 175
                DimStyle1.FitDimLineInside = ParseDouble(_recordValue)
            Case 176
                ' Val reads only the leading number, so non-numeric text gives 0. Values below 0
                ' or above 255 become 256, which in the AutoCAD Color Index means ByLayer. For
                ' example, "300" gives 256, while "7" stays 7.
                Dim Color As Integer = Val(_recordValue)
                If Color < 0 Or Color > 255 Then Color = 256
                DimStyle1.DimLineColor = New AciColor(CShort(Color))
            Case 177
                Dim Color As Integer = Val(_recordValue)
                If Color < 0 Or Color > 255 Then Color = 256
                DimStyle1.ExtLineColor = New AciColor(CShort(Color))
            Case 178
                Dim Color As Integer = Val(_recordValue)
                ' Unlike codes 176 and 177, text color 0 is also turned into 256. Non-numeric text
                ' therefore ends up as 256 here.
                If Color = 0 Then Color = 256
                If Color < 0 Or Color > 255 Then Color = 256
                DimStyle1.TextColor = New AciColor(CShort(Color))

            Case 179
                DimStyle1.AngularPrecision = ParseDouble(_recordValue)
            Case 271
                DimStyle1.LengthPrecision = ParseDouble(_recordValue)
            Case 272
                DimStyle1.TolerancesPrecision = ParseDouble(_recordValue)
            Case 275
                DimStyle1.DimAngularUnits = ParseDouble(_recordValue)
            Case 276
                DimStyle1.FractionalType = ParseDouble(_recordValue)
            Case 277
                DimStyle1.DimLengthUnits = ParseDouble(_recordValue)
            Case 278
                ' The value is a character code: "44" becomes a comma and "46" a period.
                DimStyle1.DecimalSeparator = Chr(Val(_recordValue))
            Case 279
                DimStyle1.FitTextMove = ParseDouble(_recordValue)
            Case 280
                DimStyle1.DIMJUST = ParseDouble(_recordValue)
            Case 281
                DimStyle1.DimLine1Off = ParseDouble(_recordValue)
            Case 282
                DimStyle1.DimLine2Off = ParseDouble(_recordValue)
            Case 283
                DimStyle1.TolerancesVerticalPlacement = ParseDouble(_recordValue)
            Case 289
                DimStyle1.FitOptions = ParseDouble(_recordValue)
            Case 290
                DimStyle1.ExtLineFixed = ParseDouble(_recordValue)
            Case 294
                DimStyle1.TextDirection = ParseDouble(_recordValue)
            Case 340
                Dim TextSty As TextStylesInfo
                ' The value is a handle, matched after trimming against the handles ReadTextStyle
                ' stored. A miss falls back to a fixed entry of Document's text style collection.
                If TextStyleList.Contains(_recordValue.Trim) Then
                    TextSty = TextStyleList(_recordValue.Trim)
                    DimStyle1.TextStyle = TextSty
                Else
                    Dim TextSty1 As Object = CallByName(CallByName(Document, StringTable.GetString24(), CallType.Get), StringTable.GetString43(), CallType.Get, StringTable.GetString49())
                    DimStyle1.TextStyle = TextSty1
                End If
            Case 371
                DimStyle1.DimLineLineweight = Val(_recordValue)
            Case 372
                DimStyle1.ExtLineLineweight = Val(_recordValue)
        End Select
    End Sub

    ''' <summary>
    ''' Reads one text-style entry up to the next group code 0. It then updates the same-named style
    ''' in Document's dictionary, or creates one and registers it in TextStyleList under its handle.
    ''' </summary>
    Public Sub ReadTextStyle()
        Dim name As String = Nothing
        Dim fontfile As String = Nothing
        Dim size As Double = 0.0
        Dim Scale As Double = 0.0
        Dim oblique As Double = 0.0
        ' This default handle is used when the entry has no group code 5.
        Dim handle As String = StringTable.GetString4()
        ' The first call moves past the record that opened the entry. Every Case reads the next
        ' record, so the loop always advances.
        readRecord()
        While _groupCode <> 0
            Select Case _groupCode
                Case 2
                    name = _recordValue
                    If name.ToLower = StringTable.GetString195() Then name = StringTable.GetString49()
                    readRecord()
                Case 3
                    fontfile = _recordValue
                    ' The extension check is case-insensitive through LCase. A name whose last
                    ' four characters match either table entry loses them, so an 8-character name
                    ' keeps its first 4.
                    If LCase(Microsoft.VisualBasic.Right(fontfile, 4)) = StringTable.GetString197() Or LCase(Microsoft.VisualBasic.Right(fontfile, 4)) = StringTable.GetString198() Then
                        fontfile = Microsoft.VisualBasic.Left(fontfile, Len(fontfile) - 4)
                    End If
                    readRecord()
                Case 4
                    readRecord()
                Case 5
                    handle = _recordValue
                    readRecord()
                Case 70
                    Dim flags As Integer = CInt(_recordValue)
                    readRecord()
                Case 71
                    Dim generation As Integer = CInt(_recordValue)
                    readRecord()
                Case 40
                    size = ParseDouble(_recordValue)
                    ' A zero or negative height is stored as 0; for example, -2.5 becomes 0.
                    If size <= 0 Then size = 0
                    readRecord()
                Case 41
                    Scale = ParseDouble(_recordValue)
                    If Scale < 0.01 OrElse Scale > 100 Then
                        Scale = 1
                    End If
                    readRecord()
                Case 50
                    oblique = ParseDouble(_recordValue)
                    If oblique < -85 Then oblique = 0
                    If oblique > 85 Then oblique = 0
                    readRecord()
                Case Else
                    readRecord()
            End Select
        End While
        ' Both a name (code 2) and a font file (code 3) are required; an entry missing either is
        ' dropped without changes.
        If Not String.IsNullOrEmpty(name) And Not String.IsNullOrEmpty(fontfile) Then
            Dim textstyles As Dictionary(Of String, TextStylesInfo) = CallByName(Document, StringTable.GetString24(), CallType.Get)
            ' An existing style is updated in place. It is not added to TextStyleList again, so
            ' its registered handle stays unchanged.
            If textstyles.ContainsKey(name) Then
                Dim TextSty As TextStylesInfo = textstyles(name)
                TextSty.Name = name
                TextSty.FontName = fontfile
                TextSty.FontSize = size
                ' FontName has already taken the unmapped file name. The mapping below only
                ' changes the key used to look up font data.
                Select Case fontfile
                    Case StringTable.GetString199()
                        fontfile = StringTable.GetString49()
                    Case StringTable.GetString200()
                        fontfile = StringTable.GetString49()
                    Case StringTable.GetString201()
                        fontfile = StringTable.GetString202()
                End Select
                ' Only in this branch does a non-default font key get a suffix before the lookup.
                If fontfile <> StringTable.GetString49() Then fontfile += StringTable.GetString203()
                If DocumentHost.FontCollections.Contains(fontfile) Then TextSty.SetCadFont.Fontlar = CallByName(DocumentHost.FontCollections(fontfile), StringTable.GetString204(), CallType.Get)
                ' The default font is used when the key was absent or its property returned
                ' Nothing. FontName is then overwritten so it names the font actually loaded.
                If TextSty.SetCadFont.Fontlar Is Nothing Then
                    TextSty.SetCadFont.Fontlar = CallByName(DocumentHost.FontCollections(StringTable.GetString49()), StringTable.GetString204(), CallType.Get)
                    TextSty.FontName = StringTable.GetString49()
                End If
            Else
                Dim TextSty As New TextStylesInfo
                TextSty.Name = name
                TextSty.FontName = fontfile
                TextSty.FontSize = size
                ' A new style is mapped the same way, except that the third match uses a different
                ' table entry and no suffix is appended before the lookup.
                Select Case fontfile
                    Case StringTable.GetString199()
                        fontfile = StringTable.GetString49()
                    Case StringTable.GetString200()
                        fontfile = StringTable.GetString49()
                    Case StringTable.GetString205()
                        fontfile = StringTable.GetString202()
                End Select
                If DocumentHost.FontCollections.Contains(fontfile) Then TextSty.SetCadFont.Fontlar = CallByName(DocumentHost.FontCollections(fontfile), StringTable.GetString204(), CallType.Get)
                If TextSty.SetCadFont.Fontlar Is Nothing Then
                    TextSty.SetCadFont.Fontlar = CallByName(DocumentHost.FontCollections(StringTable.GetString49()), StringTable.GetString204(), CallType.Get)
                    TextSty.FontName = StringTable.GetString49()
                End If
                ' The ContainsKey check above guarantees the name is not yet a key here.
                textstyles.Add(name, TextSty)

                ' A handle that is already a key, such as two styles that both lack code 5 and
                ' share the default handle, is not added again; the first style keeps it.
                If Not TextStyleList.Contains(handle) Then TextStyleList.Add(TextSty, handle)
            End If

        End If


    End Sub

    Public Shared Sub ReadAcadSharp(ByVal filename As String)
    End Sub

    ''' <summary>
    ''' The values 0 and 1 match the pattern and solid settings of the DXF hatch solid-fill flag.
    ''' </summary>
    Public Enum HatchFillType As Integer
        PatternFill = 0
        SolidFill = 1
    End Enum

    Public Structure imagedef
        Public fileName As String
        Public name As String
        Public width As Integer
        Public factor As Integer
        Public height As Integer
    End Structure
End Class
End Namespace
