' Reads one entity from the group-code/value stream into _currentEntity, then passes that object
' to a type-specific ReadEntity_ reader. ReadEntity is entered with the current record at the
' entity's group code 0. It reads the shared properties (colour, layer, line type, line type
' scale, line weight and owner) in two loops, and uses the text kept in _defaultTextStyleName to
' choose the reader. Every step moves through the shared ReadRecord cursor, and the code checks
' _groupCode and _recordValue after each call. The skip paths and the error path stop at the next
' group code 0.
Imports App.Text
Imports ObjLib
Namespace DxfLib


Partial Public Class DxfMain


    Public Sub ReadEntity(BlockAktif As Boolean)

        ' Reset here and again at the end of the Sub, so a value left from an earlier entity
        ' cannot pick the reader when no group code 0 is current.
        _defaultTextStyleName = StringTable.GetString4()
        ' Defaults for the shared properties; any of them is overwritten if its group code appears
        ' before the reader is chosen.
        _currentEntity._Color = _defaultColor
        _currentEntity._LineWeight = LineWeight.ByObject
        _currentEntity.MyLineType = _activeLayout
        ' The value that goes with group code 0 is kept here and later used as kmt to select the
        ' reader.
        If _groupCode = 0 Then
            _defaultTextStyleName = _recordValue
        End If
        ReadRecord()


        ' Set to True only when a group code 10 ends one of the two loops below.
        _handleSeen = False


        ' First pass over the shared properties. It ends at the first group 100 or jumps ahead on
        ' a group 10.
        Do Until _groupCode = 100


            Select Case _groupCode
                Case = 0
                    ReadRecord()
                    ' A group 0 with no value ends the scan early, leaving the cursor on that
                    ' record.
                    If _recordValue = Nothing Then
                        Exit Do
                    End If
                Case = 5
                    ReadRecord()
                Case 6
                    ' If the lookup of _recordValue on _activeLayer returns False, the entity
                    ' falls back to _activeLayer(1) instead of keeping the earlier line type.
                    If CallByName(_activeLayer, StringTable.GetString118(), CallType.Get, _recordValue) = False Then
                        _currentEntity.MyLineType = _activeLayer(1)
                    Else
                        _currentEntity.MyLineType = CallByName(_activeLayer, StringTable.GetString43(), CallType.Get, _recordValue)
                    End If
                    ReadRecord()
                Case = 62
                    Dim colorInt As Integer = Val(_recordValue)

                    ' A colour number of 0 becomes 256 outside a block, or inside one when
                    ' _useOffset is set. For example, "0" outside a block gives AciColor(256),
                    ' while "0" in a block with _useOffset off stays 0.
                    If Not BlockAktif Or _useOffset Then
                        If colorInt = 0 Then
                            colorInt = 256
                        End If
                    End If

                    _currentEntity._Color = New AciColor(CShort(colorInt))


                    ReadRecord()

                Case = 8

                    ' The layer is set only when the lookup succeeds. Otherwise it stays Nothing
                    ' until the Context2 fallback after both loops.
                    If CallByName(Context, StringTable.GetString41(), CallType.Get, _recordValue) Then
                        _currentEntity._Layer = CallByName(Context, StringTable.GetString19(), CallType.Get, _recordValue)
                    End If
                    ReadRecord()
                Case = 48
                    _currentEntity._LineTypeScale = ParseDouble(_recordValue)
                    ' Values of zero or less become 1. Positive values below 0.01 are multiplied
                    ' by 100, so 0.005 becomes 0.5. Because of the reset first, the second check
                    ' never sees a value of zero or less.
                    If _currentEntity._LineTypeScale <= 0 Then
                        _currentEntity._LineTypeScale = 1
                    End If
                    If _currentEntity._LineTypeScale < 0.01 Then

                        _currentEntity._LineTypeScale *= 100
                    End If
                    ReadRecord()

                Case = 10
                    _handleSeen = True
                    ' The reader takes over at the coordinate records, so the 100 skip at the end
                    ' of the first loop and the second loop are both bypassed.
                    GoTo ReadDetails
                Case = 102
                    ReadRecord()
                Case = 330

                    _currentEntity.owner = _recordValue
                    ' The merge below runs only when the owner handle differs from the last one
                    ' seen. Consecutive entities with the same owner therefore skip the lookups.
                    If _recordValue <> _currentSection Then
                        If CallByName(CallByName(Document, StringTable.GetString135(), CallType.Get), StringTable.GetString51(), CallType.Get, _recordValue) Then
                            Dim layerTable As Object = CallByName(CallByName(Document, StringTable.GetString135(), CallType.Get), StringTable.GetString19(), CallType.Get, _recordValue)


                            ' Each row whose key is missing from layerTable gets the next counter
                            ' value from ActiveDoc1 as its GlID. It is then given a new owner,
                            ' added under its Name, and adjusted with LineKalinlikAyarla(-3). Rows
                            ' already present are left alone.
                            For Each row As Object In CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString18(), CallType.Get)


                                If CallByName(CallByName(layerTable, StringTable.GetString18(), CallType.Get), StringTable.GetString51(), CallType.Get, CallByName(CallByName(row, StringTable.GetString136(), CallType.Get), StringTable.GetString137(), CallType.Get)) = False Then

                                    Dim myLayer As ObjLib.Layers = CallByName(CallByName(row, StringTable.GetString136(), CallType.Get), StringTable.GetString138(), CallType.Get)

                                    CallByName(DocumentHost.ActiveDoc1, StringTable.GetString44(), CallType.Let, CallByName(DocumentHost.ActiveDoc1, StringTable.GetString44(), CallType.Get) + 1)
                                    myLayer.GlID = CallByName(DocumentHost.ActiveDoc1, StringTable.GetString44(), CallType.Get)
                                    myLayer.Owner = CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString139(), CallType.Get)
                                    CallByName(CallByName(layerTable, StringTable.GetString18(), CallType.Get), StringTable.GetString13(), CallType.Method, myLayer.Name, myLayer)
                                    myLayer.LineKalinlikAyarla(-3)

                                End If
                            Next
                            ' layerTable is stored back on Document, and Context is refreshed from
                            ' Document, so later group 8 lookups search the merged set.
                            CallByName(Document, StringTable.GetString45(), CallType.Let, layerTable)
                            Context = CallByName(CallByName(Document, StringTable.GetString17(), CallType.Get), StringTable.GetString18(), CallType.Get)
                        End If


                    End If
                    ' Kept even when no merge ran, so the comparison above always uses the latest
                    ' owner.
                    _currentSection = _recordValue

                    ReadRecord()

                Case = 370
                    _currentEntity._LineWeight = _recordValue
                    ReadRecord()
                Case 420

                    ' CInt throws on a value that is not numeric. The Catch below only covers the
                    ' dispatch, so such an error leaves this Sub.
                    Dim trueColorInt As Integer = CInt(_recordValue)
                    _currentEntity._Color = AciColor.FromTrueColor(trueColorInt)
                    ReadRecord()
                Case Else
                    ReadRecord()
            End Select
            If _recordValue = Nothing Then
                Exit Do
            End If
        Loop
        ' Moves the cursor past the group 100 record that ended the first loop.
        ReadRecord()

ReadDetails:
        ' Second pass over the shared properties, after the first marker. It leaves a group 100 or
        ' group 10 as the current record for the chosen reader.
        Do While _groupCode <> 100

            Select Case _groupCode
                Case = 6
                    If CallByName(_activeLayer, StringTable.GetString118(), CallType.Get, _recordValue) = False Then
                        _currentEntity.MyLineType = _activeLayer(1)
                    Else
                        _currentEntity.MyLineType = CallByName(_activeLayer, StringTable.GetString43(), CallType.Get, _recordValue)
                    End If
                    ReadRecord()

                Case 8
                    If CallByName(Context, StringTable.GetString41(), CallType.Get, _recordValue) Then
                        _currentEntity._Layer = CallByName(Context, StringTable.GetString19(), CallType.Get, _recordValue)
                    End If


                    ReadRecord()

                Case = 420
                    Dim trueColorInt As Integer = CInt(_recordValue)
                    _currentEntity._Color = AciColor.FromTrueColor(trueColorInt)
                    ReadRecord()

                Case = 62
                    Dim colorInt As Integer = Val(_recordValue)

                    If Not BlockAktif Or _useOffset Then
                        If colorInt = 0 Then
                            colorInt = 256
                        End If
                    End If

                    _currentEntity._Color = New AciColor(CShort(colorInt))


                    ReadRecord()


                Case 48
                    _currentEntity._LineTypeScale = ParseDouble(_recordValue)
                    If _currentEntity._LineTypeScale <= 0 Then
                        _currentEntity._LineTypeScale = 1
                    End If
                    If _currentEntity._LineTypeScale < 0.01 Then

                        _currentEntity._LineTypeScale *= 100
                    End If
                    ReadRecord()
                Case = 370
                    _currentEntity._LineWeight = _recordValue
                    ReadRecord()
                Case = 10
                    _handleSeen = True
                    Exit Do

                Case Else
                    ReadRecord()
            End Select
            ' Unlike the first loop, this checks the group code as well, so an empty value under
            ' any other code does not stop the scan.
            If _groupCode = 0 AndAlso _recordValue = Nothing Then
                Exit Do
            End If
        Loop


        ' An entity with no resolved layer is given Context2.
        If _currentEntity._Layer Is Nothing Then _currentEntity._Layer = Context2
        Dim kmt As String

        Try
            kmt = _defaultTextStyleName
            Select Case kmt
                ' Each reader receives the same _currentEntity and is left to read the records
                ' from the current position onward.
                Case StringTable.GetString140()
                    ReadEntity_Line(_currentEntity, BlockAktif)
                Case StringTable.GetString141()
                    ReadEntity_lwPolyLine(_currentEntity, BlockAktif)
                Case StringTable.GetString142()
                    ReadEntity_Text(_currentEntity, BlockAktif)
                Case StringTable.GetString143()
                    ReadEntity_MText(_currentEntity, BlockAktif)
                Case StringTable.GetString144()
                    ReadEntity_Dimension(_currentEntity, BlockAktif)
                Case StringTable.GetString145()
                    ReadEntity_Arc(_currentEntity, BlockAktif)
                Case StringTable.GetString146()
                    ReadEntity_Circle(_currentEntity, BlockAktif)
                Case StringTable.GetString147()
                    ReadEntity_Ellipse(_currentEntity, BlockAktif)
                Case StringTable.GetString148()
                    ReadEntity_Insert(_currentEntity, BlockAktif)
                Case StringTable.GetString149()
                    ReadEntity_Point(_currentEntity, BlockAktif)
                Case StringTable.GetString150()
                    ReadEntity_Attribute(_currentEntity, BlockAktif)
                Case StringTable.GetString151()
                    ReadEntity_spline(_currentEntity, BlockAktif)
                Case StringTable.GetString152()
                    ' When _isSettingEnabled is off, this entity is skipped. Records are read
                    ' until the next group code 0, and a group 0 with no value is stepped over
                    ' once before that.
                    If _isSettingEnabled Then
                        ReadEntity_Hatch(_currentEntity, BlockAktif)

                    Else
                        ReadRecord()
                        If _groupCode = 0 And _recordValue = Nothing Then ReadRecord()

                        If _groupCode = 0 And _recordValue = Nothing Then Exit Select

                        Do Until _groupCode = 0
                            ReadRecord()
                        Loop

                    End If
                Case StringTable.GetString153()
                    ReadEntity_SOLID(_currentEntity, BlockAktif)
                Case StringTable.GetString154()
                    ReadEntity_image(_currentEntity, BlockAktif)
                Case StringTable.GetString155()
                    ReadEntity_PolyLine(_currentEntity, BlockAktif)
                ' Matches but does nothing, so no records are consumed here and the cursor stays
                ' where the second loop stopped.
                Case StringTable.GetString156()
                Case Else
                    ' Unrecognised entity names are skipped up to the next group code 0, leaving
                    ' that record as current.
                    ReadRecord()
                    If _groupCode = 0 And _recordValue = Nothing Then
                        ReadRecord()
                    End If

                    Do Until _groupCode = 0
                        ReadRecord()
                    Loop
            End Select
        Catch ex As Exception

            ' The error is shown to the user rather than rethrown, so reading the file goes on.
            MsgBox(ex.Message)
            ' The rest of the entity is skipped, so reading goes on at the next group code 0.
            Do Until _groupCode = 0
                ReadRecord()
            Loop
        End Try

        'Program Entities Okumasını Bitir--------------------------------------------------------------
        _defaultTextStyleName = StringTable.GetString4()
    End Sub


End Class
End Namespace
