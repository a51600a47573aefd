' Reads dimension, TEXT and MTEXT entities from a DXF group-code stream, and turns MTEXT inline
' formatting into plain text. Each reader works through the shared fields _groupCode and
' _recordValue, calling readRecord until group code 0 marks the next entity; that record is left
' current for the caller. The dimension readers only fill points and a rotation on a
' DimentionTaslak the caller passes in. The text readers build a TextObj or Mtext, resolve its
' text style from the document, and either attach it to the current block or place it in the
' drawing using _useOffset, BasePoint and GroupNumber.
Imports System.Text
Imports ObjLib
Imports App.Text

Namespace DxfLib
Partial Public Class DxfMain

    ''' <summary>
    ''' Reads the type-specific part of a linear dimension. Groups 13/23 and 14/24 give the X and Y
    ''' of the two reference points and group 50 gives the rotation. The Z groups are consumed, but
    ''' both Z coordinates are set to 0. The first readRecord moves past the record that was current
    ''' on entry.
    ''' </summary>
    Public Sub ReadEntity_Dimension_Linear(ByVal DimTaslak As DimentionTaslak)
        readRecord()
        ' Every branch below must call readRecord, or this loop would spin on the same record
        ' forever.
        Do While _groupCode <> 0
            Select Case _groupCode
                Case 13
                    DimTaslak.firstreferencepoint.X = ParseDouble(_recordValue)
                    readRecord()
                Case 23
                    DimTaslak.firstreferencepoint.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 33
                    DimTaslak.firstreferencepoint.Z = 0
                    readRecord()
                Case 14
                    DimTaslak.secondreferencepoint.X = ParseDouble(_recordValue)
                    readRecord()
                Case 24
                    DimTaslak.secondreferencepoint.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 34
                    DimTaslak.secondreferencepoint.Z = 0
                    readRecord()
                Case 50
                    DimTaslak.Rotation = ParseDouble(_recordValue)
                    readRecord()
                ' Group 1001 opens extended data. The inner loop reads everything up to the next
                ' group 0, so no group after the extended data in this entity reaches the dispatch
                ' above.
                Case 1001
                    Do While _groupCode <> 0
                        Select Case _groupCode
                            ' Each readRecord takes a whole code/value pair, so these codes
                            ' advance one record like the others.
                            Case 1040, 1070
                                readRecord()

                            Case Else
                                readRecord()
                        End Select
                    Loop
                ' Unlisted groups are skipped one record at a time.
                Case Else
                    readRecord()
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Builds a new DimensionStyle whose text style comes from a property chain read by name on
    ''' DimStGet, while every other setting is taken from DimStO. The text style's Name is
    ''' overwritten with DimStO's after the object is taken from DimStGet, so the result carries
    ''' DimStO's text style name.
    ''' </summary>
    Private Function CopyDimensionStyle(ByVal DimStO As DimensionStyle, ByVal DimStGet As Object) As DimensionStyle
        Dim DimSt As New DimensionStyle
        DimSt.TextStyle = CType(CallByName(CallByName(DimStGet, StringTable.GetString189(), CallType.Get), StringTable.GetString190(), CallType.Get), TextStylesInfo)
        DimSt.DimArrow1 = DimStO.DimArrow1
        DimSt.DimArrow2 = DimStO.DimArrow2
        DimSt.LeaderArrow = DimStO.LeaderArrow
        DimSt.DimLineColor = DimStO.DimLineColor
        DimSt.ExtLineColor = DimStO.ExtLineColor
        DimSt.MarkerType = DimStO.MarkerType
        DimSt.ExtLineOffset = DimStO.ExtLineOffset
        DimSt.ExtLineExtend = DimStO.ExtLineExtend
        DimSt.CenterMarkSize = DimStO.CenterMarkSize
        DimSt.ArrowSize = DimStO.ArrowSize
        DimSt.DimArrow1.Name = DimStO.DimArrow1.Name
        DimSt.DimArrow2.Name = DimStO.DimArrow2.Name
        DimSt.TextStyle.Name = DimStO.TextStyle.Name
        DimSt.TextColor = DimStO.TextColor
        DimSt.TextHeight = DimStO.TextHeight
        DimSt.DIMJUST = DimStO.DIMJUST
        DimSt.DIMTAD = DimStO.DIMTAD
        DimSt.TextOffset = DimStO.TextOffset
        DimSt.DimLengthUnits = DimStO.DimLengthUnits
        DimSt.LengthPrecision = DimStO.LengthPrecision
        DimSt.DecimalSeparator = DimStO.DecimalSeparator
        DimSt.DimScaleLinear = DimStO.DimScaleLinear
        DimSt.DimAngularUnits = DimStO.DimAngularUnits
        DimSt.AngularPrecision = DimStO.AngularPrecision
        DimSt.DimScaleOverall = DimStO.DimScaleOverall
        ' The id is one more than an integer read through a property chain on the document; if
        ' that value is 7, the new style gets id 8. CInt throws if the late-bound value cannot be
        ' converted.
        DimSt.id = CInt(CallByName(CallByName(Me.Document, StringTable.GetString23(), CallType.Get), StringTable.GetString10(), CallType.Get) + 1)
        Return DimSt
    End Function
    ''' <summary>
    ''' Reads a radial dimension. Groups 15/25 give the X and Y of firstreferencepoint, the Z group
    ''' is consumed with Z set to 0, and group 40 is consumed without being stored.
    ''' </summary>
    Public Sub ReadEntity_Dimension_Radius(ByVal DimTaslak As DimentionTaslak)

        readRecord()
        Do While _groupCode <> 0
            Select Case _groupCode
                Case 15
                    DimTaslak.firstreferencepoint.X = ParseDouble(_recordValue)
                    readRecord()
                Case 25
                    DimTaslak.firstreferencepoint.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 35
                    DimTaslak.firstreferencepoint.Z = 0
                    readRecord()
                Case 40
                    readRecord()
                Case 1001
                    Do While _groupCode <> 0
                        Select Case _groupCode
                            Case 1040, 1070
                                readRecord()

                            Case Else
                                readRecord()
                        End Select
                    Loop
                Case Else
                    readRecord()
            End Select
        Loop
    End Sub
    ''' <summary>
    ''' Handles records the same way as the radius reader: one point from groups 15/25 with Z set to
    ''' 0, group 40 consumed unused, and extended data read through to the next group 0.
    ''' </summary>
    Public Sub ReadEntity_Dimension_Diameter(ByVal DimTaslak As DimentionTaslak)

        readRecord()
        Do While _groupCode <> 0
            Select Case _groupCode
                Case 15
                    DimTaslak.firstreferencepoint.X = ParseDouble(_recordValue)
                    readRecord()
                Case 25
                    DimTaslak.firstreferencepoint.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 35
                    DimTaslak.firstreferencepoint.Z = 0
                    readRecord()
                Case 40
                    readRecord()
                Case 1001
                    Do While _groupCode <> 0
                        Select Case _groupCode
                            Case 1040, 1070
                                readRecord()

                            Case Else
                                readRecord()
                        End Select
                    Loop
                Case Else
                    readRecord()
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Reads a three-point angular dimension into three points, each with Z set to 0: 13/23 go to
    ''' firstreferencepoint, 14/24 to secondreferencepoint and 15/25 to definitionPoint.
    ''' </summary>
    Public Sub ReadEntity_Dimension_Angular3Point(ByVal DimTaslak As DimentionTaslak)
        readRecord()
        Do While _groupCode <> 0
            Select Case _groupCode
                Case 13
                    DimTaslak.firstreferencepoint.X = ParseDouble(_recordValue)
                    readRecord()
                Case 23
                    DimTaslak.firstreferencepoint.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 33
                    DimTaslak.firstreferencepoint.Z = 0
                    readRecord()
                Case 14
                    DimTaslak.secondreferencepoint.X = ParseDouble(_recordValue)
                    readRecord()
                Case 24
                    DimTaslak.secondreferencepoint.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 34
                    DimTaslak.secondreferencepoint.Z = 0
                    readRecord()
                Case 15
                    DimTaslak.definitionPoint.X = ParseDouble(_recordValue)
                    readRecord()
                Case 25
                    DimTaslak.definitionPoint.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 35
                    DimTaslak.definitionPoint.Z = 0
                    readRecord()

                Case 1001
                    Do While _groupCode <> 0
                        Select Case _groupCode
                            Case 1040, 1070
                                readRecord()

                            Case Else
                                readRecord()
                        End Select
                    Loop
                Case Else
                    readRecord()
            End Select
        Loop
    End Sub
    ''' <summary>
    ''' Reads a two-point angular dimension into four points, with every Z set to 0. Groups 13/23
    ''' and 14/24 give the first line's start and end, 15/25 the second line's start, and 16/26
    ''' midTextPoint.
    ''' </summary>
    Public Sub ReadEntity_Dimension_Angular2Point(ByVal DimTaslak As DimentionTaslak)
        readRecord()
        Do While _groupCode <> 0
            Select Case _groupCode
                Case 13
                    DimTaslak.FirstLineStrtPt.X = ParseDouble(_recordValue)
                    readRecord()
                Case 23
                    DimTaslak.FirstLineStrtPt.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 33
                    DimTaslak.FirstLineStrtPt.Z = 0
                    readRecord()
                Case 14
                    DimTaslak.FirstLineEndPt.X = ParseDouble(_recordValue)
                    readRecord()
                Case 24
                    DimTaslak.FirstLineEndPt.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 34
                    DimTaslak.FirstLineEndPt.Z = 0
                    readRecord()
                Case 15
                    DimTaslak.SecondLineStrtPt.X = ParseDouble(_recordValue)
                    readRecord()
                Case 25
                    DimTaslak.SecondLineStrtPt.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 35
                    DimTaslak.SecondLineStrtPt.Z = 0
                    readRecord()
                Case 16
                    DimTaslak.midTextPoint.X = ParseDouble(_recordValue)
                    readRecord()
                Case 26
                    DimTaslak.midTextPoint.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 36
                    DimTaslak.midTextPoint.Z = 0
                    readRecord()
                Case 1001
                    Do While _groupCode <> 0
                        Select Case _groupCode
                            Case 1040, 1070
                                readRecord()

                            Case Else
                                readRecord()
                        End Select
                    Loop
                ' Groups 17 to 22 are consumed without being stored, the same as any other
                ' unlisted group.
                Case 17, 18, 19, 20, 21, 22
                    readRecord()
                Case Else
                    readRecord()
            End Select
        Loop
    End Sub
    ''' <summary>
    ''' Reads an ordinate dimension. Groups 13/23 and 14/24 fill the two reference points with Z set
    ''' to 0, and nothing else is kept.
    ''' </summary>
    Public Sub ReadEntity_Dimension_Ordinate(ByVal DimTaslak As DimentionTaslak)

        readRecord()
        Do While _groupCode <> 0
            Select Case _groupCode
                Case 13
                    DimTaslak.firstreferencepoint.X = ParseDouble(_recordValue)
                    readRecord()
                Case 23
                    DimTaslak.firstreferencepoint.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 33
                    DimTaslak.firstreferencepoint.Z = 0
                    readRecord()
                Case 14
                    DimTaslak.secondreferencepoint.X = ParseDouble(_recordValue)
                    readRecord()
                Case 24
                    DimTaslak.secondreferencepoint.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 34
                    DimTaslak.secondreferencepoint.Z = 0
                    readRecord()
                Case 1001
                    Do While _groupCode <> 0
                        Select Case _groupCode
                            Case 1040, 1070
                                readRecord()

                            Case Else
                                readRecord()
                        End Select
                    Loop
                Case Else
                    readRecord()
            End Select
        Loop
    End Sub
    ''' <summary>
    ''' Reads a TEXT entity and creates a TextObj from it. Layer, color, line type, line weight and
    ''' line type scale are taken from Ent1, which carries only those common properties here.
    ''' BlockAktif chooses between storing the text in the current block and placing it in the
    ''' drawing.
    ''' </summary>
    Public Sub ReadEntity_Text(ByVal Ent1 As Line, ByVal BlockAktif As Boolean)
        Dim Text As String = StringTable.GetString4()
        Dim Insertion As Vector
        ' 2.5 is the height used when group 40 is missing or not positive.
        Dim High As Double = 2.5
        Dim Rotation As New Vector(0, 0, 0)
        Dim TextStyle As String = StringTable.GetString4()
        ' ScaleX stays 0 unless group 41 arrives, and 0 means no horizontal scaling is applied
        ' below.
        Dim ScaleX As Double = 0
        readRecord()
        Do While _groupCode <> 0
            Select Case _groupCode
                Case 1
                    Text = _recordValue
                    readRecord()
                Case 7
                    ' A group 7 value equal to TextStyle's starting value is replaced by the
                    ' default style name, so the style lookup below is never asked for that value.
                    If _recordValue = StringTable.GetString4() Then _recordValue = StringTable.GetString49()
                    TextStyle = _recordValue
                    readRecord()
                Case 10
                    Insertion.X = ParseDouble(_recordValue)
                    readRecord()
                Case 20
                    Insertion.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 30
                    Insertion.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 40
                    High = ParseDouble(_recordValue)
                    ' A zero or negative height, such as 0 or -1, falls back to 2.5.
                    If High <= 0 Then High = 2.5
                    readRecord()
                Case 41
                    ScaleX = ParseDouble(_recordValue)
                    readRecord()
                Case 50
                    ' Only the Z component of Rotation is set, so the text turns within the XY
                    ' plane.
                    Rotation.Z = ParseDouble(_recordValue)
                    readRecord()
                Case Else
                    readRecord()
            End Select
        Loop
        ' Also covers a TEXT record with no group 7 at all.
        If TextStyle = StringTable.GetString4() Then TextStyle = StringTable.GetString49()


        ' A fresh handle comes from DocumentHost; block members get 0 instead, a few lines below.
        Dim HandleVal As Integer = DocumentHost.GetGlID()
        Dim NColor As AciColor = Ent1._Color
        Dim tS As TextStylesInfo = Nothing
        ' Text styles are looked up by name in a dictionary read by name from the document. An
        ' unknown name falls back to the default style, and Item throws KeyNotFoundException if
        ' that default key is also absent.
        Dim DimStyle As Dictionary(Of String, TextStylesInfo) = CType(CallByName(Me.Document, StringTable.GetString24(), CallType.Get), Dictionary(Of String, TextStylesInfo))
        If DimStyle.ContainsKey(TextStyle) = True Then
            tS = DimStyle.Item(TextStyle)
        Else
            tS = DimStyle.Item(StringTable.GetString49())
        End If

        If BlockAktif = True Then HandleVal = 0
        ' The projection transform applies to top-level text, and to block text only when
        ' _useOffset is set; other block text keeps its raw coordinates.
        If BlockAktif = False Or (BlockAktif = True And Me._useOffset = True) Then
            If AppHelpers.CoordinateTransform.IsCustomProjection = True Then
                Insertion = AppHelpers.CoordinateTransform.TransformCoordinate(Insertion)
            End If
        End If

        Dim Ent As New TextObj(Insertion, 7, HandleVal, Ent1._Layer, NColor, Ent1.MyLineType, Ent1._LineWeight, tS, High, Text, Rotation, False)
        ' Line type scale is not a constructor argument, so it is copied after construction.
        Ent._LineTypeScale = Ent1._LineTypeScale

        ' Group 41 multiplies the existing X scale. A Scale.X of 1 with group 41 = 0.8 becomes
        ' 0.8, while the default of 0 leaves it unchanged.
        If ScaleX <> 0 Then
            Ent.Scale.X *= ScaleX
        End If
        ' With _useOffset, MoveEnd receives the negated X and Y of BasePoint with a Z offset of 0,
        ' so BasePoint (100, 200) gives the arguments (-100, -200, 0). The entity is then added to
        ' Entities.
        If Me._useOffset = True Then
            Ent.MoveEnd(-Me.BasePoint.X, -Me.BasePoint.Y, 0)
            Me.Entities.Add(Ent)
        End If
        ' Block text is regenerated and its bounds updated before its handle is recorded in the
        ' current block. Otherwise, when an integer read through a document property chain is
        ' nonzero, MoveEnd is given the negatives of two sibling values from the same chain.
        If BlockAktif = True Then
            Ent.regen()
            Ent.BBoxupdate()
            Me._currentBlock.Objects.Add(Ent.Handle)
        ElseIf CallByName(CallByName(CallByName(CallByName(Me.Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString167(), CallType.Get) <> 0 Then
            Ent.MoveEnd(-CallByName(CallByName(CallByName(CallByName(Me.Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString168(), CallType.Get), -CallByName(CallByName(CallByName(CallByName(Me.Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString169(), CallType.Get), 0)
        End If

        ' Only top-level text is given the current GroupNumber, stored as a string.
        If BlockAktif = False Then
            Ent.GroupNo = CStr(GroupNumber)
        End If
        Ent = Nothing
    End Sub
    ''' <summary>
    ''' Reads an MTEXT entity into an Mtext object. It follows the same style lookup, projection,
    ''' offset and block rules as the TEXT reader, but only when some text was read.
    ''' </summary>
    Public Sub ReadEntity_MText(ByVal Ent1 As Line, ByVal BlockAktif As Boolean)
        Dim Text As String = StringTable.GetString4()
        Dim Insertion As Vector
        Dim High As Double = 2.5
        Dim Rotation As New Vector(0, 0, 0)
        ' Defaults when a group is absent: width 10, line spacing factor 1 and bottom-left
        ' attachment. Rotation Z stays 0 unless group 50 or a text direction sets it.
        Dim Width As Double = 10
        Dim LineSpacingFactor As Double = 1
        Dim TextDirection As Vector
        Dim TextDirectionBool As Boolean = False
        Dim Attachment As AttachmentPointStyle = AttachmentPointStyle.BottomLeft
        Dim TextStyle As String = StringTable.GetString4()
        readRecord()
        Do While _groupCode <> 0

            Select Case _groupCode
                Case 1
                    ' Groups 1 and 3 are appended in the order they are read, so text split across
                    ' several records is joined back into one string.
                    Text = Text & _recordValue
                    readRecord()
                Case 3
                    Text = Text & _recordValue
                    readRecord()
                Case 7
                    If _recordValue = StringTable.GetString4() Then _recordValue = StringTable.GetString49()
                    TextStyle = _recordValue
                    readRecord()
                Case 10
                    Insertion.X = ParseDouble(_recordValue)
                    readRecord()
                Case 20
                    Insertion.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 30
                    Insertion.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 11
                    TextDirection.X = ParseDouble(_recordValue)
                    readRecord()
                Case 21
                    TextDirection.Y = ParseDouble(_recordValue)
                    readRecord()
                ' Only group 31 marks the direction as read, so groups 11 and 21 without 31 leave
                ' Rotation as group 50 set it.
                Case 31
                    TextDirection.Z = ParseDouble(_recordValue)
                    TextDirectionBool = True
                    readRecord()
                Case 40
                    High = ParseDouble(_recordValue)
                    ' Unlike TEXT, a missing height stays 2.5 but a non-positive group 40 value
                    ' becomes 1.
                    If High <= 0 Then High = 1
                    readRecord()
                Case 41
                    Width = ParseDouble(_recordValue)
                    ' Negative widths become 0, and a width of 0 is kept as it is.
                    If Width <= 0 Then Width = 0
                    readRecord()
                Case 44
                    LineSpacingFactor = ParseDouble(_recordValue)
                    ' A non-positive spacing factor, such as 0, becomes 10, while a missing one
                    ' stays 1.
                    If LineSpacingFactor <= 0 Then LineSpacingFactor = 10
                    readRecord()
                Case 50
                    ' Group 50 is in degrees, the unit Mtext keeps in Angle.Z.
                    Rotation.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 71
                    ' Val reads the leading number of the value and gives 0 if there is none; the
                    ' result is cast directly to AttachmentPointStyle.
                    Attachment = CType(CInt(Val(_recordValue)), AttachmentPointStyle)
                    readRecord()
                Case 72
                    ' Group 72 is consumed without being stored.
                    readRecord()
                Case Else
                    readRecord()
            End Select
        Loop
        Dim HandleVal As Integer = DocumentHost.GetGlID()
        Dim NColor As AciColor = Ent1._Color
        ' A text direction overrides any group 50 rotation. Rotation.Z becomes the angle
        ' DocumentHost.GetAngle gives between the X axis and that direction.
        If TextDirectionBool = True Then
            Rotation.Z = DocumentHost.GetAngle(New Vector(1, 0, 0), TextDirection)
        End If
        If TextStyle = StringTable.GetString4() Then TextStyle = StringTable.GetString49()
        Dim tS As TextStylesInfo = Nothing
        Dim DimStyle As Dictionary(Of String, TextStylesInfo) = CType(CallByName(Me.Document, StringTable.GetString24(), CallType.Get), Dictionary(Of String, TextStylesInfo))
        If DimStyle.ContainsKey(TextStyle) = True Then
            tS = DimStyle.Item(TextStyle)
        Else
            tS = DimStyle.Item(StringTable.GetString49())
        End If
        If BlockAktif = True Then HandleVal = 0
        ' If no group 1 or 3 record arrived, Text still equals its starting value, so no entity is
        ' created and the handle drawn above goes unused.
        If Text <> StringTable.GetString4() Then
            If BlockAktif = False Or (BlockAktif = True And Me._useOffset = True) Then
                If AppHelpers.CoordinateTransform.IsCustomProjection = True Then
                    Insertion = AppHelpers.CoordinateTransform.TransformCoordinate(Insertion)
                End If
            End If

            Dim Ent As New Mtext(Insertion, HandleVal, Ent1._Layer, NColor, Ent1.MyLineType, Ent1._LineWeight, tS, High, Text, Rotation, Width, LineSpacingFactor, Attachment)
            ' Bounds are updated right after construction, before any move, and again after regen
            ' for block members.
            Ent.BBoxupdate()
            If Me._useOffset = True Then
                Ent.MoveEnd(-Me.BasePoint.X, -Me.BasePoint.Y, 0)
                Me.Entities.Add(Ent)
            End If
            If BlockAktif = True Then
                Ent.regen()
                Ent.BBoxupdate()
                Me._currentBlock.Objects.Add(Ent.Handle)
            ElseIf CallByName(CallByName(CallByName(CallByName(Me.Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString167(), CallType.Get) <> 0 Then
                Ent.MoveEnd(-CallByName(CallByName(CallByName(CallByName(Me.Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString168(), CallType.Get), -CallByName(CallByName(CallByName(CallByName(Me.Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString169(), CallType.Get), 0)
            End If
            If BlockAktif = False Then
                Ent.GroupNo = CStr(GroupNumber)
            End If
            Ent = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Turns MTEXT inline formatting into plain text, one character at a time. After a backslash,
    ''' \\, \{ and \} give the literal character, \P gives a line break, and \L, \l, \O, \o, \K, \k
    ''' and \X are dropped. Any other code is skipped through its terminating semicolon. For
    ''' example, {\fArial;Hi}\PWorld becomes Hi, a newline, then World.
    ''' </summary>
    Public Function DecodeMtext(ByVal Txt As String) As String

        Dim sb As StringBuilder = New StringBuilder
        Dim myEnumrt As CharEnumerator = Txt.GetEnumerator()

        Do While myEnumrt.MoveNext
            Dim ch As Char = myEnumrt.Current

            If ch = "\"c Then
                Dim we As Boolean
                ' A backslash at the very end of the string ends decoding and returns what has
                ' been built so far.
                If myEnumrt.MoveNext = False Then Return sb.ToString
                ch = myEnumrt.Current

                If ch = "\"c Or ch = "{"c Or ch = "}"c Then
                    sb.Append(ch)
                ElseIf ch = "L"c Or ch = "l"c Or ch = "O"c Or ch = "o"c Or ch = "K"c Or ch = "k"c Or ch = "P"c Or ch = "X"c Then

                    If ch = "P"c Then
                        sb.Append(Environment.NewLine)
                    End If

                Else
                    ' For \S the characters up to the semicolon are kept, so \S1/2; yields 1/2.
                    ' For other codes, such as \f, those characters are discarded.
                    we = ch = "S"c
                    Do Until ch = ";"c

                        ' If no semicolon follows, the rest of the string is consumed and the
                        ' partial result is returned.
                        If myEnumrt.MoveNext = False Then Return sb.ToString
                        ch = myEnumrt.Current
                        If we = True Then
                            If ch <> ";"c Then
                                sb.Append(ch)
                            End If
                        End If
                    Loop
                End If
            Else
                ' Plain characters are copied, and bare braces, which only group formatting, are
                ' dropped.
                If Not (ch = "{"c Or ch = "}"c) Then
                    sb.Append(ch)
                End If
            End If

        Loop

        Return sb.ToString
    End Function

End Class
End Namespace
