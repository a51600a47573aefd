' Reads the table and object sections of a DXF stream one record at a time. It turns line types
' and layers into ObjLib objects that are registered on Document, and it collects block names and
' style names as text lines in _blockLines and _headerLines. Every reader shares the cursor held
' in _groupCode and _recordValue, which readRecord advances. Most readers start on the record
' after an item's name and stop on the next group 0 record, so the calling loop tests that record
' as the next item. Document members are reached through late-bound CallByName using names taken
' from StringTable, so the compiler checks none of those calls.
Imports System.IO
Imports System.Text
Imports App.Text
Imports ObjLib

Namespace DxfLib
Partial Public Class DxfMain

    ''' <summary>
    ''' The outer loop reads one record per pass until the value matches StringTable entry 32. When
    ''' it meets entry 98, the inner loop sends each table item to its reader until entry 112
    ''' appears.
    ''' </summary>
    Public Sub readTables()
        While _recordValue <> StringTable.GetString32()

            ' VB string comparison treats Nothing as equal to an empty string, so an empty value
            ' ends the loop as well as a missing one.
            If _recordValue = Nothing Then Exit While

            If _recordValue = StringTable.GetString98() Then
                While _recordValue <> StringTable.GetString112()
                    If _recordValue = Nothing Then Exit While
                    Select Case _recordValue
                        Case StringTable.GetString99()
                            readRecord()
                            ' Skips the whole item by reading until the group code equals the
                            ' number held as text in entry 20.
                            While _groupCode <> CDbl(StringTable.GetString20())
                                readRecord()
                            End While
                        Case StringTable.GetString100()
                            ReadDimentionStyles()
                        Case StringTable.GetString101()
                            ' The handle starts as entry 4 and changes only when a group 5
                            ' arrives, so a matching name read before its group 5 is stored with
                            ' the starting value.
                            Dim recordHandle = StringTable.GetString4()
                            readRecord()
                            While _groupCode <> 0
                                Select Case _groupCode
                                    Case 2
                                        ' Names equal to entry 108 or 109, or whose first
                                        ' character equals entry 111, become the current block
                                        ' name and owner and are stored as "name, separator,
                                        ' handle" lines.
                                        If _recordValue = StringTable.GetString108() Or _recordValue = StringTable.GetString109() Then
                                            _currentName = _recordValue
                                            _currentOwner = recordHandle
                                            _blockLines.Add(_recordValue & StringTable.GetString110() & _currentOwner)
                                        ElseIf Left(_recordValue, 1) = StringTable.GetString111() Then
                                            _currentName = _recordValue
                                            _currentOwner = recordHandle
                                            _blockLines.Add(_recordValue & StringTable.GetString110() & _currentOwner)
                                        End If
                                    Case 5
                                        recordHandle = _recordValue
                                End Select
                                readRecord()
                            End While
                        Case StringTable.GetString102()
                            ReadLineType()
                        Case StringTable.GetString103()
                            ReadLayers()
                        Case StringTable.GetString104()
                            Dim location As Vector
                            Dim scale As Double
                            ' The Do body reads again before its first test, so the record right
                            ' after the item name is never examined.
                            readRecord()
                            Do
                                readRecord()
                                Select Case _groupCode
                                    Case 12
                                        location.X = ParseDouble(_recordValue)
                                    Case 22
                                        location.Y = ParseDouble(_recordValue)
                                    Case 40
                                        scale = ParseDouble(_recordValue)
                                End Select
                            Loop Until _groupCode = 0 And _recordValue = StringTable.GetString112()
                            CallByName(Document, StringTable.GetString113(), CallType.Let, location)
                            ' scale stays 0.0 when the item has no group 40 record.
                            CallByName(Document, StringTable.GetString114(), CallType.Let, scale)
                        Case StringTable.GetString105()
                            ReadTextStyle()
                        Case StringTable.GetString106()
                            readRecord()
                            While _groupCode <> CDbl(StringTable.GetString20())
                                readRecord()
                            End While
                        Case StringTable.GetString107()
                            readRecord()
                            While _groupCode <> CDbl(StringTable.GetString20())
                                readRecord()
                            End While

                        Case Else
                            readRecord()
                    End Select


                End While

            End If

            ' Also moves past the entry 112 record that ended the inner loop.
            readRecord()
        End While

    End Sub

    ''' <summary>
    ''' Builds one CizgiTipi from the records up to the next group 0. It registers the line type
    ''' only if the member named by entry 118, on the collection named by entry 9, returns False for
    ''' the name. When that member returns True, the parsed object is dropped.
    ''' </summary>
    Sub ReadLineType()

        Dim Strdebug = ParseDouble(CStr(CallByName(CallByName(Document, StringTable.GetString93(), CallType.Get), StringTable.GetString115(), CallType.Get)))

        Dim [ctype] As ObjLib.CizgiTipi = New ObjLib.CizgiTipi()

        readRecord()
        While _groupCode <> 0
            Select Case _groupCode
                Case 2
                    [ctype].name = _recordValue
                    Dim vs = _recordValue.Contains(StringTable.GetString116()) Or _recordValue.Contains(StringTable.GetString117())
                    readRecord()

                Case 3

                    [ctype].description = DecodeUnicodeEscapes(_recordValue)
                    readRecord()
                Case 40

                    readRecord()
                Case 49

                    ' The value of group 49 is the segment length. The record after it is read as
                    ' the element type, and Val turns text that is not numeric into 0.
                    Dim d49 = ParseDouble(_recordValue)
                    readRecord()
                    Dim d As Integer = CInt(Val(_recordValue))

                    ' AddLineTypeSegment starts on the element-type record and itself reads up to
                    ' the next group 49 or 0, so this case reads nothing more.
                    AddLineTypeSegment(d, d49, [ctype])


                Case 73

                    readRecord()

                Case Else
                    readRecord()
            End Select
        End While

        ' An item without a group 2 name is discarded.
        If [ctype].name Is Nothing Then Exit Sub
        If CallByName(CallByName(Document, StringTable.GetString9(), CallType.Get), StringTable.GetString118(), CallType.Get, [ctype].name) = False Then
            [ctype].Lenght = 0.0
            If [ctype].LineTypeScale = 0.0 Then
                [ctype].LineTypeScale = 1.0
            End If

            For Each st As ObjLib.CizgiTipiSegType In [ctype].segments
                ' Gaps count by their absolute value: segments of 0.5, -0.25 and 0 give a length
                ' of 0.75.
                [ctype].Lenght += Math.Abs(st.length)
            Next

            ' A pattern with segments whose total is below 0.01 gets scale 100. After that, a
            ' scale still below 0.05 is multiplied by 100, so 0.02 becomes 2.
            If [ctype].Lenght < 0.01 And [ctype].segments.Count > 0 Then
                [ctype].LineTypeScale = 100
            End If

            If [ctype].LineTypeScale < 0.05 Then
                [ctype].LineTypeScale *= 100
            End If

            ' Adds one to the Document counter named by entry 16 and uses the new value as the id,
            ' so ids follow registration order.
            CallByName(Document, StringTable.GetString16(), CallType.Let, CallByName(Document, StringTable.GetString16(), CallType.Get) + 1)
            [ctype].id = CInt(CallByName(Document, StringTable.GetString16(), CallType.Get))
            CallByName(CallByName(Document, StringTable.GetString9(), CallType.Get), StringTable.GetString13(), CallType.Method, [ctype], [ctype].name)
        End If

        [ctype] = Nothing
    End Sub
    ''' <summary>
    ''' Reads the rest of one line-type element, stopping before the next group 49 (the next
    ''' element) or group 0 (the end of the item). It collects the offset, text, rotation, scale and
    ''' text-style handle, then appends segments to mCizgitipi.segments and creates that collection
    ''' on first use.
    ''' </summary>
    Private Sub AddLineTypeSegment(d As Integer, d49 As Double, ByRef mCizgitipi As ObjLib.CizgiTipi)
        Dim str As String = String.Empty
        Dim thandle As String = String.Empty
        Dim vect As Vector = New Vector()
        Dim rot As Double = 0.0
        Dim sc As Double = 0.0

        ' Group 75 is read and discarded, and unknown groups are skipped one record at a time.
        While _groupCode <> 49 And _groupCode <> 0
            Select Case _groupCode
                Case 44
                    vect.X = ParseDouble(_recordValue)
                    readRecord()
                Case 45
                    vect.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 9
                    str = DecodeUnicodeEscapes(_recordValue)
                    readRecord()
                Case 50
                    rot = ParseDouble(_recordValue)
                    readRecord()
                Case 75
                    Dim vs = CShort(Val(_recordValue))
                    readRecord()
                Case 46
                    sc = ParseDouble(_recordValue)
                    readRecord()
                Case 340
                    thandle = _recordValue
                    readRecord()

                Case Else

                    readRecord()
            End Select
        End While


        If mCizgitipi.segments Is Nothing Then mCizgitipi.segments = New Collection()
        Dim elseg As ObjLib.CizgiTipiSegType = New ObjLib.CizgiTipiSegType()
        ' Element types 0 and 1 give type 1 with rt 1, and type 4 gives rt 0 and replaces the text
        ' with entry 4. For any other value, type and rt keep whatever the constructor sets.
        Select Case d
            Case 0
                elseg.type = 1
                elseg.rt = 1
            Case 1
                elseg.type = 1
                elseg.rt = 1
            Case 2
                elseg.type = 2
                elseg.rt = 0
                ' Type 2 appends two segments. The first is a plain type-1 dash carrying the
                ' length. The second is a zero-length type-2 segment carrying the text.
                Dim seg2 As ObjLib.CizgiTipiSegType = New ObjLib.CizgiTipiSegType()
                seg2.length = d49
                seg2.type = 1
                mCizgitipi.segments.Add(seg2)
                d49 = 0.0
            Case 4
                elseg.type = 1
                elseg.rt = 0
                str = StringTable.GetString4()

        End Select

        elseg.text = str
        elseg.shapestyle = Nothing
        elseg.textstylehandle = thandle
        elseg.rotation = rot
        elseg.length = d49
        elseg.offset = vect
        elseg.scale = sc
        mCizgitipi.segments.Add(elseg)

    End Sub
    ''' <summary>
    ''' Reads one layer item into the shared _currentLayer. The layer is registered only when the
    ''' lookup through entries 17, 18 and 41 returns False for its name, and _currentLayer is
    ''' cleared in either case.
    ''' </summary>
    Sub ReadLayers()
        _currentLayer = New Layers()
        ' This colour stays when the item has neither a group 62 nor a group 420 record.
        _currentLayer.color = New ObjLib.AciColor(1.0F, 1.0F, 1.0F)
        readRecord()

        ' Skips forward to the record whose group code equals the number in entry 119 and takes
        ' that record's value as the layer name.
        While _groupCode <> CDbl(StringTable.GetString119())
            readRecord()
        End While

        _currentLayer.Name = _recordValue

        Dim trueColorRead As Boolean = False
        ' Each pass reads before it dispatches. A group 0 record matches no case, so the loop ends
        ' with the cursor on it.
        While _groupCode <> 0
            readRecord()

            Select Case _groupCode
                Case 6
                    ' Names matching entry 120 without regard to case, or entry 121 exactly, are
                    ' rewritten in _recordValue to entry 15 before the lookup.
                    If _recordValue.ToLower = StringTable.GetString120() Or _recordValue = StringTable.GetString121() Then
                        _recordValue = StringTable.GetString15()
                    End If
                    _currentLayer.LineType = CType(CallByName(CallByName(Document, StringTable.GetString9(), CallType.Get), StringTable.GetString43(), CallType.Get, _recordValue), ObjLib.CizgiTipi)
                Case 62
                    Dim vs As Integer = CInt(_recordValue)

                    ' A negative index hides the layer and its absolute value is used, so -7 gives
                    ' a hidden layer with index 7.
                    If vs < 0 Then
                        _currentLayer.IsVisible = False
                        vs = Math.Abs(vs)
                    End If

                    ' The starting colour is itself a true colour, so only a group 420 already
                    ' read keeps the index from being used.
                    If trueColorRead = False Then
                        _currentLayer.color = ObjLib.AciColor.FromCadIndex(CShort(vs))
                    End If
                    ' A ByBlock or ByLayer index is replaced with AciColor.Default.
                    If _currentLayer.color.IsByBlock = True Or _currentLayer.color.IsByLayer = True Then
                        _currentLayer.color = ObjLib.AciColor.Default
                    End If

                Case 70

                Case 370

                    ' Val gives 0 for text that is not numeric, and the integer is cast to
                    ' LineWeight with no range check.
                    _currentLayer._LineWeight = CType(CInt(Val(_recordValue)), ObjLib.LineWeight)

                Case 290

                    ' CBool accepts numeric text, so "0" gives False and any other number gives
                    ' True.
                    _currentLayer.Plot = CBool(_recordValue)
                Case 420

                    ' CInt throws OverflowException for values outside the Integer range.
                    Dim color As Long = CLng(_recordValue)
                    _currentLayer.color = ObjLib.AciColor.FromTrueColor(CInt(color))
                    trueColorRead = True
                Case 1001

            End Select

        End While

        If CallByName(CallByName(CallByName(Document, StringTable.GetString17(), CallType.Get), StringTable.GetString18(), CallType.Get), StringTable.GetString41(), CallType.Get, _currentLayer.Name) = False Then
            ' A layer without a line type falls back to the line type stored under entry 15.
            If _currentLayer.LineType Is Nothing Then _currentLayer.LineType = CType(CallByName(CallByName(Document, StringTable.GetString9(), CallType.Get), StringTable.GetString43(), CallType.Get, StringTable.GetString15()), ObjLib.CizgiTipi)
            CallByName(Document, StringTable.GetString44(), CallType.Let, CallByName(Document, StringTable.GetString44(), CallType.Get) + 1)
            ' Adds one to the Document counter named by entry 44 and uses the new value as the
            ' layer's GlID.
            _currentLayer.GlID = CInt(CallByName(Document, StringTable.GetString44(), CallType.Get))
            Dim hand As Runtime.InteropServices.GCHandle
            ' A normal GCHandle keeps the layer reachable for as long as the handle stays
            ' allocated. Its IntPtr, stored in Handle, lets other code get this object back
            ' through GCHandle.FromIntPtr.
            hand = Runtime.InteropServices.GCHandle.Alloc(_currentLayer)
            _currentLayer.Handle = Runtime.InteropServices.GCHandle.ToIntPtr(hand)
            ' Only the local structure is reset; the allocated handle stays live.
            hand = Nothing
            CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString18(), CallType.Get), StringTable.GetString13(), CallType.Method, _currentLayer.Name, _currentLayer)
            ' The line weight is applied after the layer has been added.
            _currentLayer.LineKalinlikAyarla(_currentLayer._LineWeight)
        End If
        _currentLayer = Nothing
    End Sub

    ''' <summary>
    ''' Dispatches object items until entry 32. Most cases read a single record. Entry 127 first
    ''' skips to the value entry 133 and then hands over to ReadMLineStyles.
    ''' </summary>
    Sub ReadObjects()
        While _recordValue <> StringTable.GetString32()
            Select Case _recordValue
                Case StringTable.GetString122()
                    readspatialfilter()
                Case StringTable.GetString123()
                    ReadStyleNames()
                Case StringTable.GetString124()
                    readRecord()
                Case StringTable.GetString125()
                    readimagedef()
                Case StringTable.GetString126()
                    readRecord()
                Case StringTable.GetString127()
                    While _recordValue <> StringTable.GetString133()
                        readRecord()
                    End While
                    ReadMLineStyles()
                Case StringTable.GetString128()
                    readRecord()
                Case StringTable.GetString129()
                    readRecord()
                Case StringTable.GetString130()
                    readRecord()
                Case StringTable.GetString131()
                    readRecord()
                Case StringTable.GetString132()
                    readRecord()
                Case Else
                    readRecord()
            End Select
        End While
    End Sub


    ''' <summary>
    ''' Each group 3 value is stored in _headerLines with the item's handle, which group 5 gives as
    ''' hex and which is turned into a decimal string. Group 3 values that come before any group 5
    ''' are stored with an empty id.
    ''' </summary>
    Private Sub ReadStyleNames()
        Dim ownerblockrecordid As String = String.Empty
        Dim values As List(Of String) = New List(Of String)

        readRecord()

        While _groupCode <> 0
            Select Case _groupCode
                Case 5
                    ownerblockrecordid = HexToDecimalString(_recordValue)
                    readRecord()
                Case 330
                    readRecord()
                Case 280
                    Dim vs = CBool(_recordValue)
                    readRecord()
                Case 281
                    readRecord()
                Case 3
                    _headerLines.Add(_recordValue & StringTable.GetString110() & ownerblockrecordid)
                    readRecord()

                Case 350
                    Dim targetobject = HexToDecimalString(_recordValue)
                    readRecord()
                Case 360
                    Dim targetobject = HexToDecimalString(_recordValue)
                    readRecord()
                Case 1001
                    readRecord()
                    ' Skips the extended-data records in the 1000–1071 range and leaves the cursor
                    ' on the first record outside it. The outer loop handles that record without
                    ' reading again.
                    While _groupCode >= 1000 AndAlso _groupCode <= 1071
                        readRecord()
                    End While

                Case Else
                    readRecord()
            End Select
        End While
    End Sub

    ''' <summary>
    ''' Works in three phases. The first runs up to the first group 100 and picks up the handle and
    ''' any group 102 block. The second runs to the next group 100 and collects points into locals.
    ''' The third runs to group 0 and stores each group 1 text in _blockLines with the handle.
    ''' </summary>
    Private Sub ReadDimensionEntity()
        Dim cur_handle As String = Nothing
        Dim swap As String = String.Empty
        ' Points 10, 11, 14 and 15 start from fixed values that remain when their groups are
        ' absent.
        Dim point10 As Vector = New Vector(-20.0, -7.5, 0.0)
        Dim point11 As Vector = New Vector(277.0, 202.5, 0.0)
        Dim point12 As Vector
        Dim point14 As Vector = New Vector(25.7, 19.5, 0.0)
        Dim point15 As Vector = New Vector(231.3, 175.5, 0.0)
        Dim point13 As Vector
        Dim point16 As Vector
        Dim point17 As Vector
        Dim typename As String
        Dim _owner As String

        readRecord()

        While _groupCode <> 100 'OWNER
            Select Case _groupCode

                Case 0

                    readRecord()
                Case 5
                    cur_handle = _recordValue
                    readRecord()

                Case 102
                    ' ReadGroupText stops on the closing group 102, so the record after it is read
                    ' here.
                    ReadGroupText()
                    readRecord()
                Case 330
                    readRecord()

                Case Else
                    readRecord()
            End Select
        End While

        readRecord()

        While _groupCode <> 100

            Select Case _groupCode
                Case 100
                    typename = _recordValue
                    readRecord()
                Case 1
                    DecodeUnicodeEscapes(_recordValue)
                    readRecord()
                Case 71
                    Dim attachment = CShort(_recordValue)
                    readRecord()
                Case 10
                    point10.X = ParseDouble(_recordValue)
                    readRecord()
                Case 20
                    point10.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 11
                    point11.X = ParseDouble(_recordValue)
                    readRecord()
                Case 21
                    point11.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 12
                    point12.X = ParseDouble(_recordValue)
                    readRecord()
                Case 22
                    point12.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 32
                    point12.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 14
                    point14.X = ParseDouble(_recordValue)
                    readRecord()
                Case 24
                    point14.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 34
                    point14.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 15
                    point15.X = ParseDouble(_recordValue)
                    readRecord()
                Case 25
                    point15.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 35
                    point15.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 146
                    ParseDouble(_recordValue)
                    readRecord()
                Case 13
                    point13.X = ParseDouble(_recordValue)
                    readRecord()
                Case 23
                    point13.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 33
                    point13.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 16
                    point16.X = ParseDouble(_recordValue)
                    readRecord()
                Case 26
                    point16.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 36
                    point16.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 17
                    point17.X = ParseDouble(_recordValue)
                    readRecord()
                Case 27
                    point17.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 37
                    point17.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 330
                    _owner = _recordValue
                    readRecord()
                Case 1001
                    DecodeUnicodeEscapes(_recordValue)
                    readRecord()
                Case Else
                    readRecord()
            End Select

        End While

        While _groupCode <> 0

            ' Each pass tests the current record and then reads the next one.

            Select Case _groupCode
                Case 1

                    ' Without a group 5 the handle is Nothing, and the concatenation then adds
                    ' nothing after the separator.
                    _blockLines.Add(_recordValue & StringTable.GetString110() & cur_handle)
                    readRecord()
                Case Else
                    readRecord()
            End Select
        End While
    End Sub

    ''' <summary>
    ''' Reads from just after an opening group 102 up to the closing one and returns the last group
    ''' 360 value, or an empty string if there is none. The cursor is left on the closing record.
    ''' </summary>
    Private Function ReadGroupText() As String
        Dim mres = String.Empty
        readRecord()
        While _groupCode <> 102
            Select Case _groupCode
                Case 360
                    mres = _recordValue
            End Select
            readRecord()
        End While
        Return mres
    End Function


    ''' <summary>
    ''' Reads until group 0 and ignores every record. It tests before reading, so it reads nothing
    ''' if the cursor is already on group 0.
    ''' </summary>
    Sub ReadMLineStyles()
        While _groupCode <> 0
            readRecord()
            Select Case _groupCode
                Case 2

                Case 3

            End Select
        End While
    End Sub

    ' Check whether the dxf stream is in binary format
    Public Shared Function IsBinary(ByVal stream As Stream) As Boolean
        ' Read the first 18 characters of the header
        Dim reader As BinaryReader = New BinaryReader(stream)
        ' Chr maps each byte through the ANSI code page. A stream shorter than 18 bytes is not
        ' treated as binary.
        Dim bytes() As Byte = reader.ReadBytes(22)
        ' The reader is never disposed, so the caller's stream stays open. Setting Position
        ' requires a seekable stream.
        If bytes.Length < 18 Then
            reader.BaseStream.Position = 0
            Return False
        End If
        Dim tmp As StringBuilder = New StringBuilder(18)
        For i As Integer = 0 To 17
            tmp.Append(Chr(bytes(i)))
        Next

        ' Rewind the stream
        reader.BaseStream.Position = 0

        ' Only the first 18 bytes are compared with entry 134.
        Return tmp.ToString() = StringTable.GetString134()
    End Function

    ''' <summary>
    ''' Calls ReadEntity once per entity until entry 32 appears, or a group 0 arrives with an empty
    ''' value. After each entity, a _lastHandle lower than the toolstrip member named by entry 40 is
    ''' written to its member named by entry 29, and _entityIndex is incremented.
    ''' </summary>
    Sub ReadEntities(ByVal blokaktifmi As Boolean)
        readRecord()
        While _recordValue <> StringTable.GetString32()
            ReadEntity(blokaktifmi)
            If _lastHandle < CallByName(_coordinateToolStrip, StringTable.GetString40(), CallType.Get) Then
                CallByName(_coordinateToolStrip, StringTable.GetString29(), CallType.Let, _lastHandle)
            End If
            If _groupCode = 0 And _recordValue = Nothing Then Exit While
            _entityIndex += 1
        End While
    End Sub

End Class
End Namespace
