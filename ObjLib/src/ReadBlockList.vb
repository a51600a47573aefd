Imports ObjLib.Class1
Imports System.IO
Imports System.Text

''' <summary>
''' All parsing state lives in module fields shared by every reader, so only one file can be parsed
''' at a time. opendxfBlocks resets that state through vars_yukle before each parse.
''' </summary>
Public Module ReadBlockList

#Region "Variables"
    ''' <summary>
    ''' Block definitions keyed by block name; Microsoft.VisualBasic.Collection keys compare without
    ''' regard to case. ReadBlock adds to it, opendxfBlocks returns it and ReadEntity_Insert
    ''' resolves block names against it.
    ''' </summary>
    Public MyBlokCollection As Collection
    ''' <summary>
    ''' Attribute definitions keyed by their re-encoded name. ReadEntity_Attribute stores the first
    ''' definition of each name, and ReadAttribute looks up the definition for every attribute value
    ''' it reads, so definitions must be parsed before the inserts that use them.
    ''' </summary>
    Public MyAttributeCollection As Collection
    ''' <summary>
    ''' Dimension styles read from the tables, keyed by style name. Its count also sets the id that
    ''' dimtArguView gives to the style copies it makes.
    ''' </summary>
    Public MyDimentionStyles As Collection
    ''' <summary>
    ''' Layers keyed by name, each with a GlID handed out by ReadLayers. ReadEntity resolves code 8
    ''' against it and falls back to the key from ama.amq.BW(), so that layer has to exist before
    ''' entities are read.
    ''' </summary>
    Public MyLayerCollection As Collection
    Public MyTextStyleCollection As Collection
    ''' <summary>
    ''' Counts the block definitions that ReadBlock actually stores; skipped and duplicate blocks
    ''' are not counted.
    ''' </summary>
    Public MyLayerDrawingObjCount As Integer
    ''' <summary>
    ''' Header values kept as strings; ReadLineType reads CeLtScale from here to scale linetype dash
    ''' lengths.
    ''' </summary>
    Public MyYeniHeaderVariables As MyHeaderVariables
    ''' <summary>
    ''' Linetypes keyed by name and numbered from 1 in the order they are read. ReadEntity uses
    ''' Item(1), the first linetype read, as the default for every entity, so this collection must
    ''' not be empty when entities are parsed.
    ''' </summary>
    Public MyLineTypeCollection As Collection
    ''' <summary>
    ''' Text styles keyed by style name, filled by ReadTextStyle; ReadEntity_Text and
    ''' dimstyle_deger_isle look styles up here.
    ''' </summary>
    Private D_TextStyles As Collection
    ''' <summary>
    ''' Reader behind readRecord. It is created in opendxfBlocks and set to Nothing in its Finally
    ''' block, so every read method has to run inside an opendxfBlocks call.
    ''' </summary>
    Private DxfStream As StreamReader
    ''' <summary>
    ''' Block currently being filled by ReadBlock. Entity readers called with BlockAktif True add
    ''' their objects' handles to it, so that flag is only meaningful while ReadBlock is running.
    ''' </summary>
    Private Blok1 As Block
    ''' <summary>
    ''' Hatch under construction in ReadEntity_Hatch; readHatchPattern writes the pattern angle and
    ''' scale into it through its ByRef parameter, and it is set to Nothing when the hatch is
    ''' finished.
    ''' </summary>
    Private hatch1 As Hatch
    ''' <summary>
    ''' Text styles keyed by the handle string from their code-5 record, filled by ReadTextStyle
    ''' next to D_TextStyles so dimstyle_deger_isle can resolve a code-340 handle to a style.
    ''' </summary>
    Private d_textstlhndls As New Collection
    ''' <summary>
    ''' Last layer id handed out by ReadLayers; after each reset the first new layer gets 1.
    ''' </summary>
    Private c_LayerID As Integer = 0
    ''' <summary>
    ''' Group code of the current record. At end of file ReadLine returns Nothing, which VB converts
    ''' to 0, so the many loops that stop on code 0 also stop at the end of the file.
    ''' </summary>
    Private i_code As Integer = 0
    ''' <summary>
    ''' Value of the current record; it becomes Nothing at end of file, which the section loops test
    ''' so they stop there.
    ''' </summary>
    Private s_value As String = ama.amq.BH()
    ''' <summary>
    ''' Number of lines consumed so far, two per readRecord call; FitsInFile subtracts it from
    ''' _char_line to see how many lines remain.
    ''' </summary>
    Private _char_code As Long = 0
    ''' <summary>
    ''' Total number of lines in the file, counted by opendxfBlocks before parsing starts;
    ''' FitsInFile uses it to cap counts read from the file.
    ''' </summary>
    Private _char_line As Long = 1
    ''' <summary>
    ''' Name taken from the table entry whose code-2 value matched ama.amq.iZ() in readTables.
    ''' </summary>
    Private bboxhandle As String = ama.amq.BH()
    ''' <summary>
    ''' Code-5 handle of the table entry that matched in readTables. ReadEntity_3DFACE and
    ''' ReadEntity_Dimension keep an entity outside a block only when its owner equals this value or
    ''' this value still equals ama.amq.BH().
    ''' </summary>
    Private bboxOwnerhandle As String = ama.amq.BH()
    ''' <summary>
    ''' Code-0 value of the entity ReadEntity is reading, which is its type name and selects the
    ''' type-specific reader.
    ''' </summary>
    Private Fileinfo As String = ama.amq.BH()
#End Region

    ''' <summary>
    ''' Resets the shared collections that the readers fill and the cursor counters, so a second
    ''' opendxfBlocks call does not mix in layers, linetypes or styles from an earlier file.
    ''' </summary>
    Private Sub vars_yukle()
        MyBlokCollection = New Collection
        MyAttributeCollection = New Collection
        MyDimentionStyles = New Collection
        MyLayerCollection = New Collection
        MyLayerDrawingObjCount = 0
        MyYeniHeaderVariables = New MyHeaderVariables
        MyLineTypeCollection = New Collection
        c_LayerID = 0
        D_TextStyles = New Collection
        i_code = 0
        s_value = ama.amq.BH()
        _char_code = 0
        _char_line = 1
        bboxhandle = ama.amq.BH()
        bboxOwnerhandle = ama.amq.BH()
        Fileinfo = ama.amq.BH()
    End Sub

    ''' <summary>
    ''' Parses FileName and returns the block definitions found in it, or Nothing after showing a
    ''' message box when the file cannot be opened. Layers, linetypes and styles stay in the module
    ''' collections as a side effect. An exception raised while counting or parsing is not caught
    ''' here; the Finally block closes the reader and the stream before the exception leaves this
    ''' function.
    ''' </summary>
    Public Function opendxfBlocks(FileName As String) As Collection
        MyBlokCollection = New Collection
        vars_yukle()
        Dim DxfFileInfo As New System.IO.FileInfo(FileName)
        Dim stream As System.IO.Stream = Nothing
        Try
            ' FileShare.ReadWrite lets the file be read while another program still has it open
            ' for writing.
            stream = File.Open(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try

        Try
        ' line counter
        Using lineCounter As New StreamReader(File.Open(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            ' The count starts from zero again, so the placeholder value set by vars_yukle is
            ' replaced by the real number of lines. The file is opened a second time for this, and
            ' the count is the basis for every FitsInFile cap.
            _char_line = 0
            Do While lineCounter.ReadLine() IsNot Nothing
                _char_line += 1
            Loop
        End Using

        ' reset counter processed lines
        _char_code = 0
        ' Bytes are decoded with code page 1254 unless the file begins with a byte order mark, in
        ' which case the encoding detected from the mark is used.
        DxfStream = New StreamReader(stream, System.Text.Encoding.GetEncoding(1254), True)

        ' Loads the first record so the loop below can test s_value straight away.
        Call readRecord()
        Dim exitloop As Boolean = False
        ' Each pass looks at the current record: a value equal to ama.amq.IZ() is stepped over, or
        ' ends the parse once the blocks section has started; a value equal to ama.amq.Iz() opens
        ' a section whose name is in the next record; any other record is skipped. End of file
        ' also ends the loop.
        Do While (Not s_value Is Nothing)

            If s_value = ama.amq.IZ() Then
                ' ReadBlocks returns on the record whose value equals ama.amq.IZ(), so once
                ' exitloop is set the parse ends there and any later section is not read.
                If exitloop Then Exit Do
                Call readRecord()
            End If

            If s_value = ama.amq.Iz() Then
                Call readRecord()
                ' Each section reader is entered with the cursor on the section-name record and
                ' returns on the record that closes its section.
                Select Case s_value
                    Case ama.amq.iA()
                        '' ReadHeader reads all headers
                        Call readHeader()
                    Case ama.amq.ia()
                        ' ReadClasses reads the classe section where class definitions
                        ' for DXF, OLE, entities, and objects appear.
                        Call readClasses()
                    Case ama.amq.iB()
                        Call readTables()
                    Case ama.amq.ib()
                        '' Reading Blokcs is stopped here
                        exitloop = True
                        Call ReadBlocks()
                    Case Else
                        ' A section name that is not listed here ends the whole parse, so nothing
                        ' after an unrecognised section is read.
                        Exit Do
                End Select
            Else
                Call readRecord()
            End If
        Loop

        Finally
        ' reseting vars
        If DxfStream IsNot Nothing Then DxfStream.Close()
        ' DxfStream is still Nothing when the line count fails, so the stream is closed on its own
        ' as well; closing it after the reader has already closed it does not throw.
        stream.Close()
        DxfStream = Nothing
        stream = Nothing
        End Try
        ' The caller receives the MyBlokCollection object itself. A later opendxfBlocks call does
        ' not alter it, because vars_yukle assigns a new Collection instead of emptying this one.
        Return MyBlokCollection
    End Function

    ''' <summary>
    ''' Drops the module's references to the shared collections. A collection returned earlier by
    ''' opendxfBlocks stays usable by whoever holds it, and opendxfBlocks creates new collections on
    ''' its next run.
    ''' </summary>
    Public Sub clearCollection()
        MyBlokCollection = Nothing
        MyAttributeCollection = Nothing
        MyDimentionStyles = Nothing
        MyLayerCollection = Nothing
        MyYeniHeaderVariables = Nothing
        MyLineTypeCollection = Nothing
        D_TextStyles = Nothing
    End Sub

    ''' <summary>
    ''' Moves the cursor by one group code/value pair. The code line is converted to Integer
    ''' implicitly, so a code line that is not a number raises InvalidCastException; past the end of
    ''' the file the code becomes 0 and the value Nothing. _char_code grows by two on every call,
    ''' even when the lines were missing.
    ''' </summary>
    Public Sub readRecord()
        ' reads one group code and its value
        i_code = DxfStream.ReadLine()
        s_value = DxfStream.ReadLine()
        _char_code += 2
    End Sub

    ''' <summary>
    ''' Reads header variables until the record whose value equals ama.amq.IZ(). When a record's
    ''' value matches one of the listed variable names, the next record is read and its value stored
    ''' as a string in the matching yeniVars property; a record with any other value is stepped over
    ''' one at a time.
    ''' </summary>
    Public Sub readHeader()
        Dim yeniVars As New MyHeaderVariables
        ' End of file also stops the loop, since s_value is Nothing there.
        Do While (s_value IsNot Nothing AndAlso s_value <> ama.amq.IZ())
            Select Case s_value
                Case ama.amq.iC()
                    Call readRecord()
                    yeniVars.[AcadVer] = s_value
                Case ama.amq.ic()
                    Call readRecord()
                    yeniVars.[HandleSeed] = s_value
                Case ama.amq.iD()
                    Call readRecord()
                    yeniVars.[Angbase] = s_value
                Case ama.amq.id()
                    Call readRecord()
                    yeniVars.[Angdir] = s_value
                Case ama.amq.iE()
                    Call readRecord()
                    yeniVars.[AttMode] = s_value
                Case ama.amq.ie()
                    Call readRecord()
                    yeniVars.[AUnits] = s_value
                Case ama.amq.iF()
                    Call readRecord()
                    yeniVars.[AUprec] = s_value
                Case ama.amq.[if]()
                    Call readRecord()
                    yeniVars.[CeColor] = s_value
                Case ama.amq.iG()
                    Call readRecord()
                    yeniVars.[CeLtScale] = s_value
                Case ama.amq.ig()
                    Call readRecord()
                    yeniVars.[CeLweight] = s_value
                Case ama.amq.iH()
                    Call readRecord()
                    yeniVars.[CeLtype] = s_value
                Case ama.amq.ih()
                    Call readRecord()
                    yeniVars.[CLayer] = s_value
                Case ama.amq.iI()
                    Call readRecord()
                    yeniVars.[CMLJust] = s_value
                Case ama.amq.ii()
                    Call readRecord()
                    yeniVars.[CMLScale] = s_value
                Case ama.amq.iJ()
                    Call readRecord()
                    yeniVars.[CMLStyle] = s_value
                Case ama.amq.ij()
                    Call readRecord()
                    yeniVars.[DimStyle] = s_value
                Case ama.amq.iK()
                    Call readRecord()
                    yeniVars.[TextSize] = s_value
                Case ama.amq.ik()
                    Call readRecord()
                    yeniVars.[TextStyle] = s_value
                Case ama.amq.iL()
                    Call readRecord()
                    yeniVars.[LUnits] = s_value
                Case ama.amq.il()
                    Call readRecord()
                    yeniVars.[LUprec] = s_value
                Case ama.amq.iM()
                    Call readRecord()
                    yeniVars.[DwgCodePage] = s_value
                Case ama.amq.im()
                    Call readRecord()
                    yeniVars.[Extnames] = s_value
                Case ama.amq.iN()
                    Call readRecord()
                    yeniVars.[InsBase] = s_value
                Case ama.amq.[in]()
                    Call readRecord()
                    yeniVars.[InsUnits] = s_value
                Case ama.amq.iO()
                    Call readRecord()
                    yeniVars.[LastSavedBy] = s_value
                Case ama.amq.io()
                    Call readRecord()
                    yeniVars.[LwDisplay] = s_value
                Case ama.amq.iP()
                    Call readRecord()
                    yeniVars.[LtScale] = s_value
                Case ama.amq.ip()
                    Call readRecord()
                    yeniVars.[PdMode] = s_value
                Case ama.amq.iQ()
                    Call readRecord()
                    yeniVars.[PdSize] = s_value
                Case ama.amq.iq()
                    Call readRecord()
                    yeniVars.[PLineGen] = s_value
                Case ama.amq.iR()
                    Call readRecord()
                    yeniVars.[PsLtScale] = s_value
                Case ama.amq.ir()
                    Call readRecord()
                    yeniVars.[TdCreate] = s_value
                Case ama.amq.iS()
                    Call readRecord()
                    yeniVars.[TduCreate] = s_value
                Case ama.amq.[is]()
                    Call readRecord()
                    yeniVars.[TdUpdate] = s_value
                Case ama.amq.iT()
                    Call readRecord()
                    yeniVars.[TduUpdate] = s_value
                Case ama.amq.it()
                    Call readRecord()
                    yeniVars.[TdinDwg] = s_value
                Case ama.amq.iU()
                    Call readRecord()
                    yeniVars.[Measurement] = s_value
                Case Else
                    Call readRecord()
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Steps over every record of the classes section up to the record whose value equals
    ''' ama.amq.IZ(), or to the end of the file; nothing from it is kept.
    ''' </summary>
    Public Sub readClasses()
        Do While (s_value IsNot Nothing AndAlso s_value <> ama.amq.IZ())
            Call readRecord()
        Loop
    End Sub

    ''' <summary>
    ''' Walks the tables section up to its closing record. Inside a table that starts with a value
    ''' equal to ama.amq.iu(), each entry is dispatched by its value to a reader that consumes one
    ''' entry and leaves the cursor on the next code-0 record; the inner Select then examines that
    ''' record again. The linetype, layer and text style handle readers are entered after skipping
    ''' ahead to the record whose value equals ama.amq.iz(), while ReadDimentionStyles does that
    ''' skip itself.
    ''' </summary>
    Public Sub readTables()
        'Tables consist of zero or more tables and is terminated by a zero-length table.
        Do While (s_value IsNot Nothing AndAlso s_value <> ama.amq.IZ())
            ' readin section name which needs to be Tables
            If s_value = ama.amq.iu() Then
                ' The table ends at the record whose value equals ama.amq.JA(); the readRecord at
                ' the bottom of the outer loop then steps past it.
                Do While (s_value IsNot Nothing AndAlso s_value <> ama.amq.JA())
                    Select Case s_value
                        Case ama.amq.iV()
                            Call readRecord()
                        Case ama.amq.CI()
                            Call ReadDimentionStyles()
                        Case ama.amq.iv()
                            ' While scanning this table, the latest code-5 handle is remembered in
                            ' ownerhandle. When a code-2 value equals ama.amq.iZ(), bboxhandle and
                            ' bboxOwnerhandle take that name and the handle seen before it. The
                            ' scan stops on the next code-0 record.
                            Dim ownerhandle As String = ama.amq.BH()
                            Call readRecord()
                            Do While (i_code <> 0)
                                Select Case i_code
                                    Case 2
                                        If s_value = ama.amq.iZ() Then
                                            bboxhandle = s_value
                                            bboxOwnerhandle = ownerhandle
                                        End If
                                    Case 5
                                        ownerhandle = s_value
                                End Select
                                Call readRecord()
                            Loop
                        Case ama.amq.iW()
                            Do While (s_value IsNot Nothing AndAlso s_value <> ama.amq.iz())
                                Call readRecord()
                            Loop
                            Call ReadLineType()
                        Case ama.amq.iw()
                            Do While (s_value IsNot Nothing AndAlso s_value <> ama.amq.iz())
                                Call readRecord()
                            Loop
                            Call ReadLayers()
                        Case ama.amq.iX()
                            Call readRecord()
                        Case ama.amq.ix()
                            Do While (s_value IsNot Nothing AndAlso s_value <> ama.amq.iz())
                                Call readRecord()
                            Loop
                            Call readTextsStyleHndls()
                        Case ama.amq.iY()
                            Call readRecord()
                        Case ama.amq.iy()
                            Call readRecord()
                        Case Else
                            Call readRecord()
                    End Select
                Loop
            End If
            ' Steps past the record that closed a table, or past any record outside a table, so
            ' every pass of the outer loop moves the cursor forward.
            Call readRecord()
        Loop
    End Sub

    ''' <summary>
    ''' Consumes the rest of one table entry up to the next code-0 record without storing anything
    ''' from it. When it is entered with i_code already 0 it returns at once and reads nothing.
    ''' </summary>
    Private Sub readTextsStyleHndls()
        Do While (i_code <> 0)
            Call readRecord()
            Select Case i_code
                Case 2
                Case 3
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Reads one linetype entry into a CizgiTipi and adds it to MyLineTypeCollection under its
    ''' name, unless that name is already present. Dash lengths from code 49 are multiplied by the
    ''' header's CeLtScale, or by 1 when the name contains ama.amq.Ja() or ama.amq.JB().
    ''' </summary>
    Public Sub ReadLineType()
        Dim scalefact As Double = ToDouble(MyYeniHeaderVariables.CeLtScale)

        Dim MainLineType As New CizgiTipi
        ' Skips forward to the record whose code equals ama.amq.FW() and takes that record's value
        ' as the linetype name; the records before it are discarded.
        Call readRecord()
        Do While (i_code <> (ama.amq.FW()))
            Call readRecord()
        Loop
        MainLineType.name = s_value

        If s_value.Contains(ama.amq.Ja()) Or s_value.Contains(ama.amq.JB()) Then
            scalefact = 1
        End If

        ' Reads the rest of the entry up to the next code-0 record; only the description (code 3)
        ' and the segment values (code 49) are kept.
        Do While (i_code <> 0)
            Call readRecord()

            Select Case i_code
                ' Case 3: Descriptive text for the linetype.
                Case 3
                    MainLineType.description = s_value

                Case 49
                    If MainLineType.segments Is Nothing Then MainLineType.segments = New Collection
                    Dim uzunluk As Double = CDbl(s_value)
                    Dim geciciSegGrup As New CizgiTipiSegType
                    ' A value containing ama.amq.Jb() becomes a text segment of type 1 holding the
                    ' parsed number; any other value becomes a length segment of type 0, scaled by
                    ' scalefact. Example: a value of 0.5 with a CeLtScale of 2 gives a length of
                    ' 1.
                    If Not s_value.Contains(ama.amq.Jb()) Then
                        geciciSegGrup.length = ToDouble(s_value) * scalefact
                        geciciSegGrup.type = 0
                    Else
                        geciciSegGrup.text = uzunluk
                        geciciSegGrup.type = 1
                    End If
                    MainLineType.segments.Add(geciciSegGrup)
            End Select

        Loop

        If MainLineType.name IsNot Nothing Then
            If Not MyLineTypeCollection.Contains(MainLineType.name) Then
                ' Lenght is set to 0 just before it is tested, so that test holds for every
                ' linetype and one with at least one segment gets LineTypeScale 100. A scale that
                ' is still below 0.05 after this is multiplied by 100.
                MainLineType.Lenght = 0
                If MainLineType.LineTypeScale = 0 Then MainLineType.LineTypeScale = 1
                If MainLineType.Lenght < 0.01 And MainLineType.segments.Count > 0 Then MainLineType.LineTypeScale = 100
                If MainLineType.LineTypeScale < 0.05 Then
                    MainLineType.LineTypeScale *= 100
                End If
                ' Ids follow the insertion order and start at 1, so Item(id) and Item(name) return
                ' the same linetype.
                MainLineType.id = MyLineTypeCollection.Count + 1
                MyLineTypeCollection.Add(MainLineType, MainLineType.name)
            End If
        End If
        MainLineType = Nothing
    End Sub

    ''' <summary>
    ''' Reads layer records up to the next code-0 record. A code-2 name starts a new Layers object,
    ''' which is stored with the next GlID only when the name is new; the color, linetype, plot flag
    ''' and lineweight codes that follow are written to that object. When entered with i_code
    ''' already 0 it returns without reading.
    ''' </summary>
    Public Sub ReadLayers()
        Dim yeniLayer As Layers = Nothing
        Do While (i_code <> 0)
            Call readRecord()
            Select Case i_code
                Case 2
                    yeniLayer = New Layers
                    yeniLayer.Name = s_value
                    ' Because Collection keys ignore case, names that differ only in case count as
                    ' duplicates; the later fields of a duplicate entry change an object that is
                    ' not stored.
                    If Not MyLayerCollection.Contains(yeniLayer.Name) Then
                        c_LayerID += 1
                        yeniLayer.GlID = c_LayerID
                        MyLayerCollection.Add(yeniLayer, yeniLayer.Name)
                    End If
                Case 62
                    Dim colIndex As Integer = CInt(s_value)
                    ' A negative color index marks the layer hidden while the color itself is
                    ' kept; for example -3 gives a hidden layer with index 3.
                    If colIndex < 0 Then
                        yeniLayer.IsVisible = False
                        colIndex = Math.Abs(colIndex)
                    End If
                    yeniLayer.color = AciColor.FromCadIndex(colIndex)
                    ' TrueColor
                Case 420
                    ' Whichever of codes 62 and 420 comes later in the entry decides the layer
                    ' color.
                    yeniLayer.color = AciColor.FromTrueColor(CInt(s_value))
                Case 6
                    ' A linetype name that has not been read falls back to the entry keyed by
                    ' ama.amq.cc(), so the linetype table has to be parsed before the layer table.
                    If MyLineTypeCollection.Contains(s_value) Then
                        yeniLayer.LineType = MyLineTypeCollection.Item(s_value)
                    Else
                        yeniLayer.LineType = MyLineTypeCollection.Item(ama.amq.cc())
                    End If
                Case 290
                    ' CBool converts the text of the value, so "0" gives False and "1" gives True.
                    yeniLayer.Plot = CBool(s_value)
                Case 370
                    yeniLayer._LineWeight = CInt(s_value)
                Case 70
                Case 1001
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Walks an objects section up to the record whose value equals ama.amq.IZ(). Entries matching
    ''' ama.amq.JD() go to readimagedef, entries matching ama.amq.JE() go to ReadMLineStyles after
    ''' skipping to the record matching ama.amq.JH(), and every other record is stepped over one at
    ''' a time.
    ''' </summary>
    Public Sub ReadObjects()
        Do While (s_value <> ama.amq.IZ())
            Select Case s_value
                Case ama.amq.JC()
                    Call readRecord()
                Case ama.amq.Jc()
                    Call readRecord()
                Case ama.amq.JD()
                    Call readimagedef()
                Case ama.amq.Jd()
                    Call readRecord()
                Case ama.amq.JE()
                    Do While (s_value <> ama.amq.JH())
                        Call readRecord()
                    Loop
                    Call ReadMLineStyles()
                Case ama.amq.Je()
                    Call readRecord()
                Case ama.amq.JF()
                    Call readRecord()
                Case ama.amq.Jf()
                    Call readRecord()
                Case ama.amq.JG()
                    Call readRecord()
                Case ama.amq.Jg()
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Consumes the rest of one entry up to the next code-0 record without keeping any value; it
    ''' returns at once when i_code is already 0.
    ''' </summary>
    Public Sub ReadMLineStyles()

        Do While (i_code <> 0)
            Call readRecord()
            Select Case i_code
                Case 2
                Case 3
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Compares the first 18 bytes of the stream, each turned into a character by Chr, with the
    ''' string from ama.amq.Jh(). Up to 22 bytes are read, so the stream must hold at least 18 bytes
    ''' for the indexing to work, and it must be seekable because the position is reset afterwards.
    ''' </summary>
    Function IsBinary(ByVal stream As Stream) As Boolean
        Dim reader = New BinaryReader(stream)
        Dim headerBytes = reader.ReadBytes(22)
        Dim sb = New StringBuilder(18)
        For i = 0 To 17
            sb.Append(Chr(headerBytes(i)))
        Next i
        ' Resetting to position 0 lets the caller read the stream from the start. The BinaryReader
        ' is not disposed, since disposing it would also close the stream.
        reader.BaseStream.Position = 0
        Return sb.ToString() = ama.amq.Jh()
    End Function

    ''' <summary>
    ''' Reads entities one after another up to the record whose value equals ama.amq.IZ(); each
    ''' ReadEntity call consumes one entity and leaves the cursor on the next code-0 record.
    ''' BlockAktif is False here, so nothing is added to Blok1.
    ''' </summary>
    Public Sub ReadEntities()
        Call readRecord()
        Do While (s_value <> ama.amq.IZ())
            ReadEntity(False)
        Loop
    End Sub

    ''' <summary>
    ''' Reads one entity. The shared fields (owner handle, layer, color, linetype, lineweight,
    ''' linetype scale) go into the template Ent1, then Fileinfo, the entity's type name, picks the
    ''' type-specific reader, which consumes the records up to the next code-0 record. Exceptions
    ''' thrown by those readers are shown in a message box and the cursor stays where the failure
    ''' happened. BlockAktif is passed on so each reader knows whether to add its object to Blok1.
    ''' </summary>
    Public Sub ReadEntity(BlockAktif As Boolean)
        Fileinfo = ama.amq.BH()
        Dim Ent1 As New Line
        ' Defaults used when the entity does not give its own values. Item(1) throws when
        ' MyLineTypeCollection is empty, and that exception is raised outside the Try below.
        Ent1._Color = New AciColor(256)
        Ent1._LineWeight = LineWeight.ByLayer
        Ent1.MyLineType = MyLineTypeCollection.Item(1)
        ' The type name is taken only when the cursor is on a code-0 record; otherwise Fileinfo
        ' keeps the value from ama.amq.BH().
        If i_code = 0 Then
            Fileinfo = s_value
        End If
        Call readRecord()
        ' First pass: steps over the handle, reactor groups and other records up to the first
        ' code-100 subclass marker, keeping only the owner handle from code 330.
        Do While (i_code <> 100)
            Select Case i_code
                Case 0
                    Call readRecord()

                Case 5
                    Call readRecord()
                Case 102
                    Call readRecord()
                Case 330 'Child
                    Ent1.owner = s_value
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
            ' Comparing a String with Nothing through = is also true for an empty string, so a
            ' code-0 record with an empty value ends this pass as well as the end of the file
            ' does.
            If i_code = 0 And s_value = Nothing Then
                '' dxf file error
                Exit Do
            End If
        Loop

        ' Steps past the first code-100 record so the second pass begins on the shared entity
        ' fields.
        Call readRecord()

        ' Second pass: reads the shared fields up to the second code-100 marker, which is where
        ' the type-specific reader later starts.
        Do While (i_code <> 100)
            Select Case i_code
                Case 8
                    ' Layer names are trimmed before the lookup; an unknown name leaves _Layer
                    ' empty so the fallback after the loop applies.
                    If MyLayerCollection.Contains(Trim(s_value)) Then
                        Ent1._Layer = MyLayerCollection.Item(Trim(s_value))
                    End If
                    Call readRecord()
                Case 62
                    Dim colindex1 As Integer = Val(s_value)

                    ' A color index of 0 is turned into 256 only for entities outside a block;
                    ' block members keep 0.
                    If BlockAktif = False Then
                        If colindex1 = 0 Then colindex1 = 256
                    End If

                    ' CType to Short throws OverflowException for an index outside the Short
                    ' range, and this happens before the Try below, so the exception leaves
                    ' ReadEntity.
                    Ent1._Color = New AciColor(CType(colindex1, Short))

                    Call readRecord()
                Case 420
                    Dim colIndex As Integer = CInt(s_value)
                    Ent1._Color = AciColor.FromTrueColor(colIndex)
                    Call readRecord()
                Case 6
                    ' An unknown linetype name falls back to the first linetype read, the same
                    ' default the template starts with.
                    If Not MyLineTypeCollection.Contains(s_value) Then
                        Ent1.MyLineType = MyLineTypeCollection.Item(1)
                    Else
                        Ent1.MyLineType = MyLineTypeCollection.Item(s_value)
                    End If
                    Call readRecord()
                Case 370
                    Ent1._LineWeight = CInt(s_value)
                    Call readRecord()
                Case 48
                    ' A scale that is zero or negative becomes 1, and one below 0.01 is multiplied
                    ' by 100: 0.005 becomes 0.5, while 0.02 is kept.
                    Ent1._LineTypeScale = ToDouble(s_value)
                    If Ent1._LineTypeScale <= 0 Then Ent1._LineTypeScale = 1
                    If Ent1._LineTypeScale < 0.01 Then Ent1._LineTypeScale *= 100

                    Call readRecord()

                Case Else
                    Call readRecord()
            End Select
            If i_code = 0 AndAlso s_value = Nothing Then
                '' dxf file error
                Exit Do
            End If

        Loop
        ' Entities without a known layer go to the layer keyed by ama.amq.BW(); if that key is
        ' missing, Collection.Item throws here, before the type reader runs and outside its Try.
        If Ent1._Layer Is Nothing Then Ent1._Layer = MyLayerCollection.Item(ama.amq.BW())
        ' GetSetting reads a stored per-user application setting, and True is used when the
        ' setting is absent. It is read again for every entity and decides whether hatches are
        ' parsed or stepped over.
        Dim AlternativeDimensionRender As Boolean = CBool(GetSetting(ama.amq.Gm(), ama.amq.JI(), ama.amq.Ji(), CStr(True)))

        Try
            ' Each type reader is entered with the cursor on the second code-100 record and has to
            ' stop on the next code-0 record, which is where the calling loop expects the next
            ' entity to begin.
            Select Case Fileinfo
                Case ama.amq.JJ() : ReadEntity_Line(Ent1, BlockAktif)
                Case ama.amq.Jj() : ReadEntity_lwPolyLine(Ent1, BlockAktif)
                Case ama.amq.JK() : ReadEntity_Text(Ent1, BlockAktif)
                Case ama.amq.Jk() : ReadEntity_MText(Ent1, BlockAktif)

                Case ama.amq.JL() : ReadEntity_Dimension(Ent1, BlockAktif)
                Case ama.amq.Jl() : ReadEntity_Arc(Ent1, BlockAktif)
                Case ama.amq.JM() : ReadEntity_Circle(Ent1, BlockAktif)
                Case ama.amq.Co() : ReadEntity_Ellipse(Ent1, BlockAktif)
                Case ama.amq.Jm() : ReadEntity_Insert(Ent1, BlockAktif)
                Case ama.amq.JN() : ReadEntity_Point(Ent1, BlockAktif)
                Case ama.amq.Jn() : ReadEntity_Attribute(Ent1, BlockAktif)
                Case ama.amq.CN() : ReadEntity_spline(Ent1, BlockAktif)

                Case ama.amq.JO()
                    If AlternativeDimensionRender = True Then
                        ReadEntity_Hatch(Ent1, BlockAktif)
                    Else
                        'olmayan bir entity bulunursa enity i atlamaya yarar
                        Call readRecord()
                        ' A code-0 record with an empty value directly after the marker is stepped
                        ' over, so the skip loop below then runs to the next code-0 record.
                        If i_code = 0 And s_value = Nothing Then
                            '' dxf file error
                            Call readRecord()
                        End If

                        Do While (i_code <> 0)
                            Call readRecord()
                        Loop
                    End If

                Case ama.amq.Jo() : ReadEntity_SOLID(Ent1, BlockAktif)
                Case ama.amq.JP() : ReadEntity_PolyLine(Ent1, BlockAktif)

                ' Entity types without a reader are stepped over record by record up to the next
                ' code-0 record.
                Case Else
                    'olmayan bir entity bulunursa enity i atlamaya yarar
                    Call readRecord()
                    If i_code = 0 And s_value = Nothing Then
                        '' dxf file error
                        Call readRecord()
                    End If

                    Do While (i_code <> 0)
                        Call readRecord()
                    Loop

            End Select

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Fileinfo is reset so a later call that does not start on a code-0 record cannot pick up
        ' this entity's type name.
        Ent1 = Nothing
        Fileinfo = ama.amq.BH()
    End Sub

    ''' <summary>
    ''' Reads one attribute entity that follows an insert and returns its name and value, completed
    ''' with the insertion point, Type and TypeValue copied from the attribute definition of the
    ''' same name. The first loop skips to the first code-100 record, the next readRecord moves past
    ''' it, and the main loop then reads up to the next code-0 record.
    ''' </summary>
    Public Function ReadAttribute() As AttributeStructureShort
        Dim yeniAttStructure As New AttributeStructureShort
        Call readRecord()
        Do While (i_code <> 100)
            Call readRecord()
        Loop
        Call readRecord()
        Do While (i_code <> 0)
            Select Case i_code
                Case 2
                    ' The value is turned into bytes with Encoding.Default and decoded as UTF-8,
                    ' the same conversion ReadEntity_Attribute applies to definition names, so the
                    ' lookup below compares names converted the same way. Names made only of ASCII
                    ' characters come out unchanged.
                    yeniAttStructure.[Name] = System.Text.Encoding.UTF8.GetString(System.Text.Encoding.[Default].GetBytes(s_value.ToString()))
                    Call readRecord()
                Case 1
                    yeniAttStructure.DefaultValue = s_value
                    Call readRecord()
                Case 70
                    Dim flag As Integer = CInt(s_value)
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop

        ' Collection.Item throws for a missing key, so an attribute whose definition was not read
        ' earlier ends in an exception. ReadEntity_Insert reports that exception and drops the
        ' insert.
        Dim yeniAtt As AttributeStructure = MyAttributeCollection.Item(yeniAttStructure.[Name])
        yeniAttStructure.[InsertPt] = yeniAtt.[InsertPt]
        yeniAttStructure.Type = yeniAtt.Type
        yeniAttStructure.TypeValue = yeniAtt.TypeValue

        Return yeniAttStructure
    End Function

    ''' <summary>
    ''' Consumes the rest of one entity up to the next code-0 record without keeping any value; it
    ''' returns at once when i_code is already 0.
    ''' </summary>
    Public Sub ReadMLine()
        Do While (i_code <> 0)
            Call readRecord()
            Select Case i_code
                Case 2
                Case 3
            End Select
        Loop
    End Sub

    Public Sub readimagedef()
        Dim Imagehandle As String = Nothing
        Dim ihandle2 As String = Nothing
        Call readRecord()
        Do While (i_code <> 0)
            Select Case i_code
                Case 5
                    Imagehandle = decode(s_value)
                    Call readRecord()
                Case 1
                    Call tbName(s_value)
                    Call readRecord()
                Case 10
                    Call ToDouble(s_value)
                    Call readRecord()
                Case 20
                    Call ToDouble(s_value)
                    Call readRecord()
                Case 11
                    Call ToDouble(s_value)
                    Call readRecord()
                Case 21
                    Call ToDouble(s_value)
                    Call readRecord()
                Case 102
                    ' Inside the reactor group that starts with ama.amq.Jp(), only the first
                    ' code-330 handle is taken. The group ends at the next code-102 record, which
                    ' the readRecord after this block steps over.
                    If s_value = ama.amq.Jp() Then
                        Call readRecord()
                        Do While (i_code <> 102)
                            If i_code = 330 AndAlso String.IsNullOrEmpty(ihandle2) Then ihandle2 = decode(s_value)
                            Call readRecord()
                        Loop
                    End If
                    Call readRecord()

                Case 281
                    Dim i_VisibilityFlag As Integer = CInt(s_value)
                    Call readRecord()
                Case 330
                    ' A plain code-330 record outside the reactor group replaces any owner handle
                    ' taken inside it.
                    ihandle2 = decode(s_value)
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop

        If ihandle2 IsNot Nothing Then
            If Imagehandle Is Nothing Then Throw New NullReferenceException
        End If
    End Sub

    ''' <summary>
    ''' Reads block definitions until the record whose value equals ama.amq.IZ(), or one whose value
    ''' is Nothing or empty, since &lt;&gt; Nothing is false for an empty string too. Records
    ''' matching ama.amq.JQ() start a definition handled by ReadBlock and all others are stepped
    ''' over. The cursor is left on the closing record, where opendxfBlocks ends the parse.
    ''' </summary>
    Public Sub ReadBlocks()
        Call readRecord()
        Do While (s_value <> ama.amq.IZ() And s_value <> Nothing)

            Select Case s_value
                Case ama.amq.JQ()
                    Call ReadBlock()
                Case Else
                    Call readRecord()
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Reads one block definition: its header codes up to the next code-0 record, then member
    ''' entities through ReadEntity(True) until the record whose value equals ama.amq.Jr(). Members
    ''' are parsed even when the block is not stored, so the cursor stays in step; their handles
    ''' then go to a Block that is dropped at the end. bboxupdate runs after all members are in
    ''' Blok1.Objects.
    ''' </summary>
    Public Sub ReadBlock()
        Call readRecord()
        Blok1 = New Block
        Do While (i_code <> 0)
            Select Case i_code
                Case 1
                    Call readRecord()
                Case 5
                    Call readRecord()
                Case 8
                    Call readRecord()
                Case 2
                    Blok1.Name = s_value
                    Call readRecord()
                Case 70
                    Call readRecord()
                Case 10
                    Blok1.Origin.X = ToDouble(s_value)
                    Call readRecord()
                Case 20
                    Blok1.Origin.Y = ToDouble(s_value)
                    Call readRecord()
                Case 30
                    Blok1.Origin.Z = ToDouble(s_value)
                    Call readRecord()
                Case 3
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop
        ' A block is stored when its name is new, does not start with the two characters from
        ' ama.amq.Jq(), and contains neither ama.amq.JR() nor ama.amq.iZ(). Its ID is the next
        ' position in MyBlokCollection, so the first stored block gets 1 and the third gets 3.
        If Not (MyBlokCollection.Contains(Blok1.Name) OrElse (Left(Blok1.Name, 2) = ama.amq.Jq() Or Blok1.Name.Contains(ama.amq.JR()) Or Blok1.Name.Contains(ama.amq.iZ()))) Then
            MyLayerDrawingObjCount += 1
            Dim bID As Integer = MyBlokCollection.Count + 1
            Blok1.ID = bID
            MyBlokCollection.Add(Blok1, Blok1.Name)
        End If


        ' Each pass consumes one member entity; the loop also stops at end of file, where s_value
        ' is Nothing.
        Do While (s_value IsNot Nothing AndAlso s_value <> ama.amq.Jr())
            ReadEntity(True)
        Loop

        ' The bounding box is computed once, after every member has been added.
        Blok1.bboxupdate()

        Blok1 = Nothing
    End Sub

    ''' <summary>
    ''' Consumes the rest of one entity up to the next code-0 record without keeping any value; it
    ''' returns at once when i_code is already 0.
    ''' </summary>
    Public Sub ReadUnknownEnt()
        Do While (i_code <> 0)
            Call readRecord()
            Select Case i_code
                Case 2
                Case 3
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Reads a line's start point (codes 10/20/30) and end point (codes 11/21/31) up to the next
    ''' code-0 record, then builds a Line that takes its layer, color, linetype, lineweight and
    ''' linetype scale from the template Ent1. Thickness is parsed and not used.
    ''' </summary>
    Public Sub ReadEntity_Line(Ent1 As Line, BlockAktif As Boolean)
        Dim lp1, lp2 As Vector
        Dim xDataList As Collection = Nothing
        Call readRecord()
        Do While (i_code <> 0)
            Select Case i_code
                Case 10
                    lp1.X = ToDouble(s_value)
                    Call readRecord()
                Case 20
                    lp1.Y = ToDouble(s_value)
                    Call readRecord()
                Case 30
                    lp1.Z = ToDouble(s_value)
                    Call readRecord()
                Case 11
                    lp2.X = ToDouble(s_value)
                    Call readRecord()
                Case 21
                    lp2.Y = ToDouble(s_value)
                    Call readRecord()
                Case 31
                    lp2.Z = ToDouble(s_value)
                    Call readRecord()
                Case 39 'Line thickness
                    Call ToDouble(s_value)
                    Call readRecord()
                Case 1001
                    ' Code 1001 starts a new extended-data list; the 1000 and 1040 values after it
                    ' are appended as strings.
                    xDataList = New Collection
                    Call readRecord()
                Case 1000
                    xDataList.Add(s_value)
                    Call readRecord()
                Case 1040
                    xDataList.Add(s_value)
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop

        ' GetGlID is called for every line, and the id is then replaced by 0 for a block member.
        Dim glid As Integer = GetGlID()
        Dim entcolor As AciColor = Ent1._Color
        If BlockAktif = True Then glid = 0
        Dim l1 As Line = New Line(lp1, lp2, 1, glid, Ent1._Layer, entcolor, Ent1.MyLineType, Ent1._LineWeight)
        l1._LineTypeScale = Ent1._LineTypeScale
        ' For a block member the new line's handle is appended to Blok1.Objects, so the block
        ' lists its members by handle.
        If BlockAktif Then Blok1.Objects.Add(l1.Handle)
        l1 = Nothing
        xDataList = Nothing
    End Sub

    ''' <summary>
    ''' Reads the four corners of a solid (codes 10 to 13, each with its 20 and 30 partners) up to
    ''' the next code-0 record and stores them as a filled PolyLineObj.
    ''' </summary>
    Public Sub ReadEntity_SOLID(Ent1 As Line, BlockAktif As Boolean)
        Call readRecord()
        Dim pk1, Pk2, pk3, pk4 As Vector
        Dim Propaties1 As Boolean = False
        Dim v1(3) As PolylineVertex

        Do While (i_code <> 0)
            Select Case i_code
                Case 10
                    pk1.X = ToDouble(s_value)
                    Call readRecord()
                Case 20
                    pk1.Y = ToDouble(s_value)
                    Call readRecord()
                Case 30
                    pk1.Z = ToDouble(s_value)
                    Call readRecord()
                Case 11
                    Pk2.X = ToDouble(s_value)
                    Call readRecord()
                Case 21
                    Pk2.Y = ToDouble(s_value)
                    Call readRecord()
                Case 31
                    Pk2.Z = ToDouble(s_value)
                    Call readRecord()
                Case 12
                    pk3.X = ToDouble(s_value)
                    Call readRecord()
                Case 22
                    pk3.Y = ToDouble(s_value)
                    Call readRecord()
                Case 32
                    pk3.Z = ToDouble(s_value)
                    Call readRecord()
                Case 13
                    pk4.X = ToDouble(s_value)
                    Call readRecord()
                Case 23
                    pk4.Y = ToDouble(s_value)
                    Call readRecord()
                Case 33
                    pk4.Z = ToDouble(s_value)
                    Call readRecord()
                Case 70
                    Call ToDouble(s_value)
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop
        Dim glid As Integer = GetGlID()
        Dim entcolor As AciColor = Ent1._Color
        If BlockAktif = True Then glid = 0

        ' The corners are placed in the order 1, 2, 4, 3, because a solid lists its third and
        ' fourth corners crosswise. Example: corners (0,0), (1,0), (0,1), (1,1) become the outline
        ' (0,0), (1,0), (1,1), (0,1).
        v1(0) = New PolylineVertex
        v1(0).Location = New Vector(pk1.X, pk1.Y, pk1.Z)
        v1(1) = New PolylineVertex
        v1(1).Location = New Vector(Pk2.X, Pk2.Y, Pk2.Z)
        v1(2) = New PolylineVertex
        v1(2).Location = New Vector(pk4.X, pk4.Y, pk4.Z)
        v1(3) = New PolylineVertex
        v1(3).Location = New Vector(pk3.X, pk3.Y, pk3.Z)
        Dim P1 As New PolyLineObj(3, glid, v1, Propaties1, Ent1._Layer, entcolor, False, Ent1.MyLineType, Ent1._LineWeight)

        P1._LineTypeScale = Ent1._LineTypeScale
        P1._Filled = True
        ' A block member is regenerated before its handle is stored in the block.
        If BlockAktif Then
            P1.regen()
            Blok1.Objects.Add(P1.Handle)
        End If
        P1 = Nothing
    End Sub

    ''' <summary>
    ''' Reads a leader's vertex list up to the next code-0 record and builds a Leader object from
    ''' it. Codes 3 and 71 to 77 and the normal vectors are read past without being kept.
    ''' </summary>
    Public Sub ReadEntity_Leader(Ent1 As Line, BlockAktif As Boolean)
        Dim xDataList As Collection = Nothing
        Dim txtStyleHandle As String = ama.amq.BH()
        Dim vert() As PolylineVertex = Nothing
        Call readRecord()

        Do While (i_code <> 0)
            Select Case i_code
                Case 3
                    Call readRecord()
                Case 71
                    Call readRecord()
                Case 72
                    Call readRecord()
                Case 73
                    Call readRecord()
                Case 74
                    Call readRecord()
                Case 75
                    Call readRecord()
                Case 76
                    Call readRecord()
                Case 77
                    Call readRecord()
                ' Each code-10 record starts a vertex whose Y is taken from the next record and
                ' whose Z is read only when the record after that has code 30. The array grows by
                ' one element per vertex, and the inner loop keeps going while the next record is
                ' another code 10.
                Case 10
                    'vertices
                    Do While i_code = 10
                        Dim id1x As Integer = 0
                        If vert Is Nothing Then
                            ReDim vert(0)
                            id1x = 0
                        Else
                            id1x = vert.Count
                            ReDim Preserve vert(id1x)
                        End If
                        vert(id1x).Location = New Vector
                        vert(id1x).Location.X = ToDouble(s_value)
                        Call readRecord()
                        vert(id1x).Location.Y = ToDouble(s_value)
                        Call readRecord()
                        If i_code = 30 Then
                            vert(id1x).Location.Z = ToDouble(s_value)
                            Call readRecord()
                        End If
                    Loop
                Case 340
                    txtStyleHandle = s_value
                    Call readRecord()
                Case 210
                    Call readRecord()
                Case 220
                    Call readRecord()
                Case 230
                    Call readRecord()
                Case 213
                    Call readRecord()
                Case 223
                    Call readRecord()
                Case 233
                    Call readRecord()
                Case 1001
                    xDataList = New Collection
                    Call readRecord()
                Case 1000
                    xDataList.Add(s_value)
                    Call readRecord()
                Case 1040
                    xDataList.Add(s_value)
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop

        Dim glid As Integer = GetGlID()
        Dim entcolor As AciColor = Ent1._Color
        If BlockAktif = True Then glid = 0
        txtStyleHandle = ama.amq.BH()
        Dim g As New Leader(18, glid, vert, txtStyleHandle, Ent1._Layer, entcolor, False, Ent1.MyLineType, Ent1._LineWeight)
        g._LineTypeScale = Ent1._LineTypeScale
        If BlockAktif Then Blok1.Objects.Add(g.Handle)
        g = Nothing
        xDataList = Nothing
    End Sub

    ''' <summary>
    ''' Reads a hatch: pattern name (code 2), boundary paths (from code 91, read by
    ''' ReadHatchBoundaryPaths) and pattern data (from code 75, read by readHatchPattern). The
    ''' boundary is then moved so its average point becomes the hatch origin, and a Hatch object is
    ''' built from the moved segments. An exception while reading is shown with the prefix from
    ''' ama.amq.JS(), and the hatch is still built from whatever was read.
    ''' </summary>
    Public Sub ReadEntity_Hatch(Ent1 As Line, BlockAktif As Boolean)
        Call readRecord()

        ' hatch1 is a module field so readHatchPattern can store the angle and scale in it; it is
        ' set to Nothing at the end of this method.
        hatch1 = New Hatch
        Dim Pat1Def As New HatcDefinitionStructure
        Pat1Def.PatternItems = New Collection
        Dim numPaths As Integer

        Try
            Do While (i_code <> 0)
                Select Case i_code
                    Case 2
                        hatch1._PatternName = tbName(s_value)
                        Call readRecord()

                    Case 210
                        Call readRecord()

                    Case 220
                        Call readRecord()

                    Case 230
                        Call readRecord()

                    ' ReadHatchBoundaryPaths consumes the path records itself, so no readRecord
                    ' follows here.
                    Case 91
                        numPaths = Val(s_value)
                        hatch1.Segments = ReadHatchBoundaryPaths(numPaths)

                    Case 70
                        ' SolidFlag = s_value
                        Call readRecord()

                    Case 71
                        Dim associative As Integer = CInt(Val(s_value))
                        Call readRecord()

                    ' readHatchPattern is entered on this code-75 record and reads on to the next
                    ' code-0 record, which also ends this loop.
                    Case 75
                        Pat1Def.PatternName = hatch1._PatternName
                        Call readHatchPattern(Pat1Def, hatch1) ' out Origin, rotation, and scale

                    Case Else
                        Call readRecord()

                End Select
            Loop
        Catch ex As Exception
            MsgBox(ama.amq.JS() & ex.Message)

        End Try
        Dim glid As Integer = GetGlID()
        Dim entcolor As AciColor = Ent1._Color

        If BlockAktif = True Then glid = 0
        ' When no boundary segment was read, no Hatch object is built.
        If hatch1.Segments.Count > 0 Then

            If BlockAktif = True Then
                glid = 0
            End If
            ' The origin is the average of sample points from the boundary: both ends of each
            ' line, every vertex of each polyline (elliptic and spline edges arrive as polylines),
            ' and the centre of each circle or arc; segments of type 2 add nothing. Example: one
            ' polyline path with vertices (0,0), (4,0), (4,2), (0,2) gives the origin (2,1).
            hatch1.Origin = New Vector(0, 0, 0)

            Dim hatchlerinSegmentSayisi As Integer = 0

            For i = 1 To hatch1.Segments.Count
                Dim SegObj As Entity = DirectCast(hatch1.Segments.Item(i), SegmentlerStr).Obje
                Select Case SegObj.Type
                    Case 2 'Ellipse
                    Case EntityType.Line 'line
                        Dim lin1 As Line = CType(SegObj, Line)
                        hatch1.Origin += lin1.StartPt
                        hatchlerinSegmentSayisi += 1

                        hatch1.Origin += lin1.EndPt
                        hatchlerinSegmentSayisi += 1
                    Case EntityType.PolyLine 'polyline
                        Dim pl1 As PolyLineObj = CType(SegObj, PolyLineObj)
                        For j = 0 To pl1.Points.Count - 1
                            hatch1.Origin += pl1.Points(j).Location
                            hatchlerinSegmentSayisi += 1
                        Next
                    Case EntityType.Circle 'circle
                        Dim cir1 As Circle = CType(SegObj, Circle)
                        hatch1.Origin += cir1.Center
                        hatchlerinSegmentSayisi += 1
                    Case EntityType.Arc
                        Dim Arc1 As Arc = CType(SegObj, Arc)
                        hatch1.Origin += Arc1.Center
                        hatchlerinSegmentSayisi += 1
                End Select
            Next

            ' A boundary that gave no sample points keeps the origin at (0,0).
            If hatchlerinSegmentSayisi <> 0 Then
                hatch1.Origin /= hatchlerinSegmentSayisi
            End If

            ' Block members keep their boundary in block coordinates, so the shift in the loop
            ' below is by zero for them.
            If BlockAktif = True Then hatch1.Origin = New Vector(0, 0, 0)

            ' Each segment object and its sample points are moved by minus the origin, so the
            ' boundary ends up relative to hatch1.Origin; polylines regenerate their vertices
            ' after the move.
            For j = 1 To hatch1.Segments.Count
                Dim seg1 As SegmentlerStr = hatch1.Segments.Item(j)
                Dim obje1 As Entity = seg1.Obje
                obje1.MoveEnd(-hatch1.Origin.X, -hatch1.Origin.Y, 0)

                If obje1.Type = EntityType.PolyLine Then
                    Dim pl1o As PolyLineObj = CType(obje1, PolyLineObj)
                    pl1o.regenVertex()
                    obje1 = pl1o
                End If

                hatch1.Segments.Item(j).obje = obje1
                Dim yenipc As New Collection
                For q = 1 To seg1.points.Count
                    yenipc.Add(CType(seg1.points.Item(q), Vector) - hatch1.Origin)
                Next
                hatch1.Segments.Item(j).points = yenipc
                yenipc = Nothing
            Next

            Dim vertattr() As PolylineVertex = New PolylineVertex(0) {}

            ' A hatch scale of 0 becomes 5 before the Hatch object is built.
            If hatch1.HatchScale = 0 Then hatch1.HatchScale = 5
            Dim hatch1Obj As New Hatch(10, glid, New Vector(0, 0, 0), vertattr, Ent1._Layer, entcolor, Ent1.MyLineType, hatch1._PatternName, hatch1.HatchAngle, hatch1.HatchScale, Ent1._LineWeight)
            hatch1Obj.Origin = hatch1.Origin
            hatch1Obj.Segments = hatch1.Segments

            hatch1Obj.HatchRegionBul(False)
            hatch1Obj.HatchRegionSirala()
            If BlockAktif = True Then
                Blok1.Objects.Add(hatch1Obj.Handle)
            End If
            hatch1Obj = Nothing
        End If
        hatch1 = Nothing
    End Sub

    ''' <summary>
    ''' Reads the pattern part of a hatch, starting on its code-75 record and ending on the next
    ''' code-0 record: the angle (code 52) and scale (code 41) go into hatch1, and the definition
    ''' lines announced by code 78 go into Pattern1 through ReadPatDefs. The pattern is then added
    ''' to HatchPatternsCollection under its name unless that name is already there, so the first
    ''' hatch using a name defines that pattern.
    ''' </summary>
    Public Sub readHatchPattern(ByRef Pattern1 As HatcDefinitionStructure, ByRef hatch1 As Hatch)
        Dim angle2 As Double = 0
        Dim Scale As Double = 1

        Do While (i_code <> 0)
            Select Case i_code
                Case 52
                    hatch1.HatchAngle = ToDouble(s_value)
                    Call readRecord()
                Case 41
                    Scale = ToDouble(s_value)
                    ' A scale that is zero or negative becomes 1 before it is stored.
                    If Scale <= 0 Then Scale = 1
                    hatch1.HatchScale = Scale
                    Call readRecord()
                Case 47
                    Call readRecord()
                Case 98
                    Call readRecord()

                Case 10
                    Call readRecord()
                Case 20
                    Call readRecord()

                Case 75
                    Dim hatchStyle As String = s_value
                    Call readRecord()
                Case 76
                    Dim hatchpattype As String = s_value
                    Call readRecord()

                Case 77
                    Call readRecord()

                Case 78
                    ' number of patterns
                    Dim numDefinitionLines As Short = CShort(s_value)
                    ' angle2 is never changed in this method, so ReadPatDefs always receives 0
                    ' from here.
                    Call ReadPatDefs(Pattern1, Scale, angle2, numDefinitionLines)
                Case 450
                    ' A gradient flag of 1 is followed by the gradient records: the thirteen
                    ' readRecord calls step over the flag record and the twelve after it. Any
                    ' other value steps over the flag record only.
                    If CDbl(s_value) = 1 Then
                        Call readRecord()
                        Call readRecord()
                        Call readRecord()
                        Call readRecord()
                        Call readRecord()
                        Call readRecord()
                        Call readRecord()
                        Call readRecord()
                        Call readRecord()
                        Call readRecord()
                        Call readRecord()
                        Call readRecord()
                        Call readRecord()
                    Else
                        Call readRecord()
                    End If

                Case Else
                    Call readRecord()
            End Select
        Loop
        If Not HatchPatternsCollection.Contains(Pattern1.PatternName) Then
            HatchPatternsCollection.Add(Pattern1, Pattern1.PatternName)
        End If
    End Sub

    ''' <summary>
    ''' Reads numDefinitionLines pattern lines by position rather than by code: each line is angle,
    ''' base X, base Y, offset X, offset Y, dash count, then that many dash lengths, one record
    ''' each. It starts by stepping past the code-78 record. Scale is reset to 1 for every line, so
    ''' the value passed in has no effect on the result.
    ''' </summary>
    Private Sub ReadPatDefs(ByRef Pattern1 As HatcDefinitionStructure, ByVal Scale As Double, ByVal angle2 As Double, ByVal numDefinitionLines As Short)
        Call readRecord()
        Dim DefinitionLine1 As HatcDefinitionDetailStructure
        Dim lineData1 As Vector, lineOffset As Vector
        For i = 0 To numDefinitionLines - 1
            DefinitionLine1 = New HatcDefinitionDetailStructure
            Dim lineAngle As Double = ToDouble(s_value)
            Call readRecord()

            lineData1.X = ToDouble(s_value)
            Call readRecord()

            lineData1.Y = ToDouble(s_value)
            Call readRecord()

            lineOffset.X = ToDouble(s_value)
            Call readRecord()

            lineOffset.Y = ToDouble(s_value)
            Call readRecord()

            Dim numdashes As Short = CShort(s_value)
            Call readRecord()

            Scale = 1
            ' Rotates the base point by minus angle2; with angle2 = 0 the sine is 0 and the cosine
            ' 1, so the base point is unchanged.
            Dim a1 As Double = Math.Sin(angle2 * Math.PI / 180)
            Dim a2 As Double = Math.Cos(angle2 * Math.PI / 180)
            lineData1 = New Vector(a2 * lineData1.X / Scale + a1 * lineData1.Y / Scale, -1 * a1 * lineData1.X / Scale + a2 * lineData1.Y / Scale, 0)

            ' The offset is rotated by minus the line angle, so it is expressed along and across
            ' the line. Example: angle 90 with offset (-1, 0) gives about (0, 1), no shift along
            ' the line and one unit across it; the cosine of 90 degrees comes out near 6e-17
            ' rather than exactly 0.
            Dim a3 As Double = Math.Sin(lineAngle * Math.PI / 180)
            Dim a4 As Double = Math.Cos(lineAngle * Math.PI / 180)
            lineOffset = New Vector(a4 * lineOffset.X / Scale + a3 * lineOffset.Y / Scale, -1 * a3 * lineOffset.X / Scale + a4 * lineOffset.Y / Scale, 0)

            DefinitionLine1.angle = lineAngle - angle2
            DefinitionLine1.x = lineData1.X
            DefinitionLine1.y = lineData1.Y
            DefinitionLine1.dx = lineOffset.X
            DefinitionLine1.dy = lineOffset.Y
            ' A line without dashes still gets a one-element dash array holding 0.
            DefinitionLine1.dashes = New Double(0) {}
            If numdashes > 0 Then
                ReDim DefinitionLine1.dashes(numdashes - 1)
                For k = 0 To numdashes - 1
                    DefinitionLine1.dashes(k) = ToDouble(s_value) / Scale
                    Call readRecord()
                Next
            End If
            Pattern1.PatternItems.Add(DefinitionLine1)
        Next
    End Sub

    ' replaces \U+XXXX escapes with their characters
    Private Function tbName(escapedName As String) As String
        ' Nothing and empty strings are returned as they are. An escape is replaced only when the
        ' whole seven-character form \U+XXXX fits, with four hex digits after the plus sign;
        ' otherwise the backslash is copied as text. Example: X\U+0041Y gives XAY.
        If String.IsNullOrEmpty(escapedName) Then
            Return escapedName
        End If
        Dim nameLength As Integer = escapedName.Length
        Dim sb As New StringBuilder
        For h = 0 To nameLength - 1
            Dim ch As Char = escapedName(h)
            If ch = "\"c AndAlso h + 6 < nameLength Then
                If escapedName(h + 1) = "U"c OrElse escapedName(h + 1) = "u"c Then
                    Dim charCode As Integer
                    If escapedName(h + 2) = "+"c AndAlso Integer.TryParse(escapedName.Substring(h + 3, 4), System.Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture, charCode) Then
                        ch = ChrW(charCode)
                        ' Changing the For counter skips the six characters of the escape after
                        ' the backslash, and Next then moves on to the character after the last
                        ' hex digit.
                        h += 6
                    End If
                End If
            End If
            sb.Append(ch)
        Next
        Return sb.ToString()
    End Function

    ' code 90, vertex count is first given in a polyline or circle
    '            92 flag, which is:
    '               bit coded; 1 = External; 2 = Polyline; 4 = Derived;
    Public Function ReadHatchBoundaryPaths(numPaths As Integer) As Collection

        Call readRecord() ' code = 92
        ' Each boundary piece becomes a SegmentlerStr keyed by its 1-based position as a string,
        ' with GroupNo telling which path it belongs to; two paths give group numbers 1 and 2.
        Dim segmentler As New Collection

        Dim GroupNo As Integer = 0
        ' The loop stops after numPaths paths, leaving the records after the last path for
        ' ReadEntity_Hatch, or earlier at a code-0 record.
        Do While (i_code <> 0 And GroupNo < numPaths)
            Select Case i_code
                Case 92
                    Dim flag As HatchBoundaryPathTypeFlag = HatchBoundaryPathTypeFlag.External Or HatchBoundaryPathTypeFlag.Derived
                    flag = CInt(Val(s_value))

                    ' A polyline path is read in one go by ReadEdgePolylineBoundaryPath; its
                    ' sample points are copied from vertexler starting at index 1, so the element
                    ' at index 0 is not among them.
                    If flag.HasFlag(HatchBoundaryPathTypeFlag.Polyline) Then
                        Dim pl1h As New PolyLineObj
                        pl1h.Type = EntityType.PolyLine
                        pl1h.Points = ReadEdgePolylineBoundaryPath()
                        GroupNo += 1
                        pl1h.regenVertex()
                        Dim segmentlers As New SegmentlerStr
                        segmentlers.Obje = pl1h
                        segmentlers.GroupNo = GroupNo
                        segmentlers.SecimID = segmentler.Count + 1
                        segmentlers.points = New Collection
                        For t = 1 To pl1h.vertexler.Count - 1
                            segmentlers.points.Add(pl1h.vertexler(t).Location)
                        Next
                        segmentler.Add(segmentlers, segmentlers.SecimID.ToString)
                        pl1h = Nothing
                    Else
                        ' edge path
                        Call readRecord()
                    End If

                ' Code 93 gives an edge path's edge count; the path becomes the next group and
                ' ReadEdgeBoundaryPath reads that many edges.
                Case 93
                    Dim numedges1 As Double = Val(s_value)
                    GroupNo += 1
                    ReadEdgeBoundaryPath(numedges1, segmentler, GroupNo)
                Case Else
                    Call readRecord()
            End Select
        Loop

        Return segmentler
    End Function

    ''' <summary>
    ''' Reads numedges edges of one boundary path, each starting at an edge-type record, and appends
    ''' every edge to segmentler as a SegmentlerStr carrying GroupNo and sample points. Values are
    ''' taken by position, so each edge type expects its records in the fixed order read below; an
    ''' unknown type steps over one record and still counts as an edge.
    ''' </summary>
    Public Sub ReadEdgeBoundaryPath(numedges As Integer, segmentler As Collection, GroupNo As Integer)
        ' Moves from the code-93 record to the first edge-type record.
        Call readRecord()
        ' now read numedges number of edges
        Dim Bulges1(0) As PolylineVertex
        For i As Integer = 1 To numedges
            Dim edgeType As Double = Val(s_value)
            ' Type 1 is a straight edge read as start X, start Y, end X and end Y; its two end
            ' points are its sample points.
            If edgeType = 1 Then
                Call readRecord()
                Dim sx10 As Double = ToDouble(s_value)
                Call readRecord()
                Dim sx20 As Double = ToDouble(s_value)
                Call readRecord()
                Dim sx11 As Double = ToDouble(s_value)
                Call readRecord()
                Dim sx21 As Double = ToDouble(s_value)
                Call readRecord()

                Dim l1 As New Line
                l1.Type = EntityType.Line
                l1.StartPt = New Vector(sx10, sx20, 0)
                l1.EndPt = New Vector(sx11, sx21, 0)
                Dim segmentlers As New SegmentlerStr
                segmentlers.Obje = l1
                segmentlers.GroupNo = GroupNo
                segmentlers.SecimID = segmentler.Count + 1
                segmentlers.points = New Collection
                segmentlers.points.Add(l1.StartPt)
                segmentlers.points.Add(l1.EndPt)
                segmentler.Add(segmentlers, segmentlers.SecimID.ToString)
                l1 = Nothing
            ElseIf edgeType = 2 Then
                ' Type 2 is a circular arc read as centre X, centre Y, radius, start angle and end
                ' angle in degrees, and a direction flag.
                Call readRecord()
                Dim ddx101 As Double = ToDouble(s_value)
                Call readRecord()
                Dim ddx201 As Double = ToDouble(s_value)
                Call readRecord()
                Dim ddx40 As Double = ToDouble(s_value)
                Call readRecord()
                Dim ddx50 As Double = ToDouble(s_value)
                Call readRecord()
                Dim ddx51 As Double = ToDouble(s_value)
                Call readRecord()
                Dim ddx73 As Integer = CInt(Val(s_value)) '1 ise dogru ise saat yönü tersine
                Call readRecord()

                ' arc paths
                Dim L2 As New Arc
                L2.Type = EntityType.Arc
                L2.Center = New Vector(ddx101, ddx201, 0)
                L2._StartAngle = ddx50 * Math.PI / 180
                L2._EndAngle = ddx51 * Math.PI / 180
                L2._Radius = ddx40
                ' An arc crossing 0 degrees gets its end pushed up by a full turn: start 350 and
                ' end 10 become about 6.109 and 6.458 radians, a 20-degree sweep.
                If L2._StartAngle > L2._EndAngle Then
                    L2._EndAngle += 2.0F * Math.PI
                End If

                Dim segmentlers As New SegmentlerStr
                segmentlers.Obje = L2
                segmentlers.GroupNo = GroupNo
                segmentlers.SecimID = segmentler.Count + 1
                segmentlers.points = New Collection
                ' The shared segmentsayisi is set to 32 for the sampling and restored afterwards.
                ' The loop normally gives 32 points from the start up to one step before the end,
                ' and the exact end point is added after it.
                Dim segsayisi As Integer = segmentsayisi
                segmentsayisi = 32
                Dim _angle As Double = Math.Abs(L2._StartAngle - L2._EndAngle) / segmentsayisi
                For ang As Double = L2._StartAngle To L2._EndAngle - _angle Step _angle
                    Dim _x As Double = L2.Center.X + L2._Radius * Math.Cos(ang)
                    Dim _y As Double = L2.Center.Y + L2._Radius * Math.Sin(ang)
                    segmentlers.points.Add(New Vector(_x, _y, 0))
                Next

                Dim _xlast As Double = L2.Center.X + L2._Radius * Math.Cos(L2._EndAngle)
                Dim _ylast As Double = L2.Center.Y + L2._Radius * Math.Sin(L2._EndAngle)
                segmentlers.points.Add(New Vector(_xlast, _ylast, 0))
                segmentsayisi = segsayisi
                segmentler.Add(segmentlers, segmentlers.SecimID.ToString)
                L2 = Nothing
            ElseIf edgeType = 3 Then
                ' Type 3 is an elliptic arc read as centre, major-axis end point relative to the
                ' centre, ratio, start and end angle in degrees, and a counter-clockwise flag.
                Call readRecord()
                Dim ec10 As Double = ToDouble(s_value)

                Call readRecord()
                Dim ec20 As Double = ToDouble(s_value)

                Call readRecord()
                Dim ec11 As Double = ToDouble(s_value)

                Call readRecord()
                Dim ec21 As Double = ToDouble(s_value)

                Call readRecord()
                Dim ec40 As Double = ToDouble(s_value)

                Call readRecord()
                Dim ec50 As Double = ToDouble(s_value)

                Call readRecord()
                Dim ec51 As Double = ToDouble(s_value)

                Call readRecord()
                Dim ccw As Boolean = CBool(Val(s_value)) 'ellipse CCW orientation flag
                Call readRecord()

                Dim ell3 As New Ellipse
                ell3.Type = EntityType.Ellipse
                ell3.m_center = New Vector(ec10, ec20, 0)
                ' The major axis is doubled and the ratio halved, the same convention
                ' ReadEntity_Ellipse uses when it builds an Ellipse.
                ell3.m_MajorAxisPt = New Vector(ec11, ec21, 0) * 2.0
                ell3.Ratio = ec40 / 2
                ' A clockwise edge is mirrored: start 30 and end 90 become 270 and 330 degrees,
                ' stored in radians.
                If ccw Then
                    ell3.m_startAngle = ec50 * Math.PI / 180
                    ell3.m_endAngle = ec51 * Math.PI / 180
                Else
                    ell3.m_startAngle = (2.0F * Math.PI) - ec51 * Math.PI / 180
                    ell3.m_endAngle = (2.0F * Math.PI) - ec50 * Math.PI / 180
                End If

                ' Each angle t is turned into the direction of the vector (b cos t, a sin t)
                ' measured by GetAngle from the X axis, whose degree result is converted back to
                ' radians. Here a is the length of the major axis as read and b is a times the
                ' ratio as read.
                Dim majo As Vector = ell3.m_MajorAxisPt
                Dim a As Double = ell3.m_MajorAxisPt.Lenght / 2
                Dim b As Double = (a * ell3.Ratio * 2)

                Dim sin1 As Double = Math.Sin(0)
                Dim cos1 As Double = Math.Cos(0)
                Dim sin2 As Double = Math.Sin(ell3.m_startAngle)
                Dim cos2 As Double = Math.Cos(ell3.m_startAngle)
                Dim sangle_ As Double = b * cos2 * cos1 - a * sin2 * sin1
                Dim eangle_ As Double = b * cos2 * sin1 + a * sin2 * cos1
                Dim zz As Double = GetAngle(New Vector(1, 0, 0), New Vector(sangle_, eangle_, 0))

                ell3.m_startAngle = zz * Math.PI / 180
                sin2 = Math.Sin(ell3.m_endAngle)
                cos2 = Math.Cos(ell3.m_endAngle)

                sangle_ = b * cos2 * cos1 - a * sin2 * sin1
                eangle_ = b * cos2 * sin1 + a * sin2 * cos1
                zz = GetAngle(New Vector(1, 0, 0), New Vector(sangle_, eangle_, 0))

                ell3.m_endAngle = zz * Math.PI / 180
                ' An end angle below the start after this conversion is pushed up by a full turn.
                If ell3.m_endAngle < ell3.m_startAngle Then ell3.m_endAngle += 2 * Math.PI
                Dim segsayisi As Integer = segmentsayisi
                ' The ellipse is sampled with the shared segmentsayisi set to 64, and the previous
                ' value is restored right after.
                segmentsayisi = 64
                ell3.regenVertex()
                segmentsayisi = segsayisi

                ' The sampled ellipse is stored as a polyline, so ReadEntity_Hatch averages and
                ' moves it like any other polyline.
                Dim pl2 As New PolyLineObj
                pl2.Type = EntityType.PolyLine
                ReDim pl2.Points(ell3.vertexler.Count - 1)
                For j = 0 To ell3.vertexler.Count - 1
                    pl2.Points(j) = New PolylineVertex
                    pl2.Points(j).Location = ell3.vertexler(j)
                Next
                pl2.regenVertex()

                Dim segmentlers As New SegmentlerStr
                segmentlers.Obje = pl2
                segmentlers.GroupNo = GroupNo
                segmentlers.SecimID = segmentler.Count + 1
                segmentlers.points = New Collection
                For j = 0 To ell3.vertexler.Count - 1
                    segmentlers.points.Add(ell3.vertexler(j))
                Next
                segmentler.Add(segmentlers, segmentlers.SecimID.ToString)
                pl2 = Nothing
            ElseIf edgeType = 4 Then
                ' Type 4 is a spline edge read as degree, rational flag, periodic flag, knot
                ' count, control point count, the knots, then each control point as X, Y and an
                ' optional weight.
                Call readRecord()
                Dim nk As Double = Val(s_value)
                Call readRecord()
                Dim p2510 As Boolean = CBool(Val(s_value))
                Call readRecord()
                Dim p2610 As Boolean = CBool(Val(s_value))
                Call readRecord()
                ' Both counts are capped by FitsInFile, knots at two lines each and control points
                ' at four. Example: with 1000 lines in the file and 960 read, a knot count of 500
                ' becomes 20.
                Dim sx10 As Double = FitsInFile(Val(s_value), 2)
                Dim knots(CInt(sx10)) As Double
                Call readRecord()
                Dim nControlPoints As Double = FitsInFile(Val(s_value), 4)
                Call readRecord()
                For j As Double = 1 To sx10
                    Call ToDouble(s_value)
                    Call readRecord()
                Next j
                Dim YeniPts As New ArrayList

                For j As Double = 1 To nControlPoints

                    Dim sx11 As Double = ToDouble(s_value)
                    Call readRecord()
                    Dim sx21 As Double = ToDouble(s_value)
                    Call readRecord()

                    ' A weight is read only when the next record has code 42, so weighted and
                    ' unweighted control points go through the same loop.
                    If i_code = 42 Then
                        Call ToDouble(s_value)
                        Call readRecord()
                    End If
                    YeniPts.Add(New Vector(sx11, sx21, 0))
                Next
                Dim Spline1 As New Spline
                Spline1.Type = EntityType.Spline
                Spline1.TypeAlt = 1
                ReDim Spline1.Points(YeniPts.Count - 1)

                For j = 0 To YeniPts.Count - 1
                    Spline1.Points(j) = New PolylineVertex
                    Spline1.Points(j).Location = CType(YeniPts.Item(j), Vector)
                Next
                ' The spline is evaluated by regenVertex, and its vertexler become both the points
                ' of a plain polyline and the segment's sample points.
                Spline1.regenVertex()

                Dim pl2 As New PolyLineObj
                pl2.Type = EntityType.PolyLine
                ReDim pl2.Points(Spline1.vertexler.Count - 1)
                For j = 0 To Spline1.vertexler.Count - 1
                    pl2.Points(j) = New PolylineVertex
                    pl2.Points(j).Location = Spline1.vertexler(j)
                Next

                Dim segmentlers As New SegmentlerStr
                segmentlers.Obje = pl2
                segmentlers.GroupNo = GroupNo
                segmentlers.points = New Collection
                For j = 0 To Spline1.vertexler.Count - 1
                    segmentlers.points.Add(Spline1.vertexler(j))
                Next
                segmentlers.SecimID = segmentler.Count + 1
                segmentler.Add(segmentlers, segmentlers.SecimID.ToString)
                pl2 = Nothing
            Else
                ' An unknown edge type steps over one record and the For loop still counts it as
                ' an edge.
                Call readRecord()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads a polyline boundary path by position: the bulge flag, the closed flag, the vertex
    ''' count, then X, Y and, when the bulge flag is set, a bulge for each vertex. It starts on the
    ''' code-92 record and ends on the record after the last vertex.
    ''' </summary>
    Public Function ReadEdgePolylineBoundaryPath() As PolylineVertex()
        Call readRecord()
        Dim bulge As Boolean = CBool(Val(s_value))
        Dim bu1 As Double = 0
        Call readRecord()
        Dim closedloop As Double = Val(s_value)
        Call readRecord()
        ' The count is capped by FitsInFile at four lines per vertex. A count of 0 gives array
        ' bounds 0 to -1, which is an empty array, and the loop below does not run.
        Dim numvertex As Double = FitsInFile(Val(s_value), 4)
        Call readRecord()

        Dim polylineerx(numvertex - 1) As PolylineVertex
        For i = 0 To numvertex - 1
            Dim x As Double = ToDouble(s_value)
            Call readRecord()
            Dim y As Double = ToDouble(s_value)
            Call readRecord()
            ' Vertices read without a bulge get 0.
            bu1 = 0
            If bulge Then
                bu1 = ToDouble(s_value)
                Call readRecord()
            End If
            polylineerx(i) = New PolylineVertex
            polylineerx(i).Location = New Vector(x, y, 0)
            polylineerx(i).Bulge = bu1
        Next
        Return polylineerx
    End Function

    ''' <summary>
    ''' Reads a point's location and its code-39 value, which is kept as the point size. CInt rounds
    ''' that size to the nearest whole number with halves going to even: 2.5 gives 2 and 3.5 gives
    ''' 4.
    ''' </summary>
    Public Sub ReadEntity_Point(Ent1 As Line, BlockAktif As Boolean)
        Dim lp1 As Vector
        Dim pointSize As Double = 1
        Dim xDataList As Collection = Nothing
        Call readRecord()
        Do While (i_code <> 0)
            Select Case i_code
                Case 10
                    lp1.X = ToDouble(s_value)
                    Call readRecord()
                Case 20
                    lp1.Y = ToDouble(s_value)
                    Call readRecord()
                Case 30
                    lp1.Z = ToDouble(s_value)
                    Call readRecord()
                Case 39
                    pointSize = ToDouble(s_value)
                    Call readRecord()
                Case 1001
                    xDataList = New Collection
                    Call readRecord()
                Case 1000
                    xDataList.Add(s_value)
                    Call readRecord()
                Case 1040
                    xDataList.Add(s_value)
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop
        Dim glid As Integer = GetGlID()
        Dim entcolor As AciColor = Ent1._Color
        If BlockAktif = True Then glid = 0

        Dim pt1 As New PointEnt(lp1, 1, glid, Ent1._Layer, entcolor, CInt(pointSize))

        If BlockAktif Then Blok1.Objects.Add(pt1.Handle)
        pt1 = Nothing
        xDataList = Nothing
    End Sub

    ''' <summary>
    ''' Reads the first two corners of a 3D face (the code-10 and code-11 groups) and turns them
    ''' into a Line; the other corner codes are stepped over. Any exception is shown in a message
    ''' box and the cursor stays where it stopped.
    ''' </summary>
    Public Sub ReadEntity_3DFACE(Ent1 As Line, BlockAktif As Boolean)
        Dim lp1, lp2 As Vector
        Try
            Dim xDataList As Collection = Nothing
            Call readRecord()
            Do While (i_code <> 0)
                Select Case i_code
                    Case 10
                        lp1.X = ToDouble(s_value)
                        Call readRecord()
                    Case 20
                        lp1.Y = ToDouble(s_value)
                        Call readRecord()
                    Case 30
                        lp1.Z = ToDouble(s_value)
                        Call readRecord()
                    Case 11
                        lp2.X = ToDouble(s_value)
                        Call readRecord()
                    Case 21
                        lp2.Y = ToDouble(s_value)
                        Call readRecord()
                    Case 31
                        lp2.Z = ToDouble(s_value)
                        Call readRecord()
                        'Line thickness
                    Case 39
                        Call ToDouble(s_value)
                        Call readRecord()
                    Case 1001
                        xDataList = New Collection

                        Call readRecord()
                    Case 1000
                        xDataList.Add(s_value)
                        Call readRecord()
                    Case 1040
                        xDataList.Add(s_value)
                        Call readRecord()
                    Case Else
                        Call readRecord()
                End Select
            Loop
            Dim glid As Integer = GetGlID()
            Dim entcolor As AciColor = Ent1._Color

            ' Outside a block a face becomes a line only when its owner equals bboxOwnerhandle or
            ' bboxOwnerhandle still equals ama.amq.BH(). Inside a block the Line is put together
            ' field by field and registered through a GCHandle.
            If BlockAktif = False Then
                If Ent1.owner = bboxOwnerhandle Or bboxOwnerhandle = ama.amq.BH() Then
                    With New Line(lp1, lp2, 1, glid, Ent1._Layer, entcolor, Ent1.MyLineType, Ent1._LineWeight)
                        ._LineTypeScale = Ent1._LineTypeScale
                    End With
                End If
            Else
                Dim l1 As New Line
                l1.StartPt = lp1
                l1.EndPt = lp2
                l1._Layer = Ent1._Layer
                l1.MyLineType = Ent1.MyLineType
                l1._LineTypeScale = Ent1._LineTypeScale
                l1._LineWeight = Ent1._LineWeight
                l1._Color = entcolor
                Dim gh1 As New Runtime.InteropServices.GCHandle
                ' GCHandle.Alloc creates a Normal handle, which keeps the line from being
                ' collected until the handle is freed; ToIntPtr gives the number stored in Handle,
                ' which GCHandle.FromIntPtr can turn back into the line.
                gh1 = Runtime.InteropServices.GCHandle.Alloc(l1)
                l1.Handle = Runtime.InteropServices.GCHandle.ToIntPtr(gh1)
                gh1 = Nothing
                l1.Type = EntityType.Line
                l1.BBoxupdate()
                Blok1.Objects.Add(l1.Handle)
                l1 = Nothing
            End If
            xDataList = Nothing

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reads a lightweight polyline. Each code-20 record completes a vertex using the X from the
    ''' latest code 10, and codes 40, 41 and 42 that follow apply to the vertex just completed. The
    ''' array is sized from code 90 and grows when more vertices arrive than were declared.
    ''' </summary>
    Public Sub ReadEntity_lwPolyLine(Ent1 As Line, BlockAktif As Boolean)
        Call readRecord()
        Dim alpha As Double
        Dim curvedevice As Double
        Dim vertexnumber As Integer = 0
        Dim currentvertex As Integer = 0
        Dim vertexEbat As New PolylineVertex
        Dim Closed1 As Boolean = False
        Dim vert(0) As PolylineVertex
        Dim UseElevation As Boolean = False
        Do While (i_code <> 0)
            Select Case i_code
                Case 38
                    Call ToDouble(s_value)
                    Call readRecord()
                Case 39
                    Call ToDouble(s_value)
                    Call readRecord()
                Case 43
                    ' A constant width applies to every vertex completed after it, as both start
                    ' and end width.
                    alpha = ToDouble(s_value)
                    readRecord()
                Case 40  'startwidth
                    If currentvertex > 0 Then vert(currentvertex - 1).StartWidth = ToDouble(s_value)
                    readRecord()
                Case 41  'endwidth
                    If currentvertex > 0 Then vert(currentvertex - 1).EndWidth = ToDouble(s_value)
                    readRecord()
                Case 70 'polyline flags
                    ' Only exact values are compared: 1 closes the polyline, the single bits 2 to
                    ' 128 leave it open, and any other positive value, such as 3 or 129, also
                    ' closes it.
                    Dim polyganSettingFlagsinint As Double = Val(s_value)
                    If polyganSettingFlagsinint > 0 Then
                        If polyganSettingFlagsinint = 1 Then
                            Closed1 = True
                        ElseIf polyganSettingFlagsinint = 2 Then
                        ElseIf polyganSettingFlagsinint = 4 Then
                        ElseIf polyganSettingFlagsinint = 8 Then
                        ElseIf polyganSettingFlagsinint = 16 Then
                        ElseIf polyganSettingFlagsinint = 32 Then
                        ElseIf polyganSettingFlagsinint = 64 Then
                        ElseIf polyganSettingFlagsinint = 128 Then
                        Else
                            Closed1 = True
                        End If
                    End If
                    Call readRecord()

                Case 90 'vertexnumber
                    ' The declared count is capped at four lines per vertex. ReDim without
                    ' Preserve clears the array, so code 90 has to come before the first vertex.
                    vertexnumber = FitsInFile(Val(s_value), 4) - 1
                    ReDim vert(vertexnumber)
                    Call readRecord()

                Case 10
                    curvedevice = ToDouble(s_value)  'xcoordinate
                    Call readRecord()

                Case 20
                    Dim y As Double = ToDouble(s_value)  'ycoordinate
                    vertexEbat = New PolylineVertex
                    vertexEbat.Location = New Vector(curvedevice, y, 0)
                    If alpha <> 0 Then
                        vertexEbat.StartWidth = alpha
                        vertexEbat.EndWidth = alpha
                    End If
                    ' A vertex beyond the declared count extends the array by one; with fewer
                    ' vertices than declared, the unused slots keep what ReDim put there.
                    If currentvertex >= vert.Length Then ReDim Preserve vert(currentvertex)
                    vert(currentvertex) = vertexEbat
                    currentvertex += 1
                    Call readRecord()
                Case 42  'bulge
                    If currentvertex > 0 Then vert(currentvertex - 1).Bulge = ToDouble(s_value)
                    Call readRecord()

                Case Else
                    Call readRecord()
            End Select
        Loop
        Dim glid As Integer = GetGlID()
        Dim entcolor As AciColor = Ent1._Color
        If BlockAktif = True Then glid = 0
        Dim n As Vector
        If UseElevation AndAlso vert.Count > 2 Then
            n = n.CalcNormal(vert(2).Location - vert(1).Location, vert(1).Location - vert(0).Location, vert(0).Location - vert(2).Location)
            If n.Z > 0 Then
                Dim vert2(vert.Count - 1) As PolylineVertex
                For i = vert.Count - 1 To 0 Step -1
                    vert2(vert.Count - 1 - i) = vert(i)
                Next
                vert = vert2
                vert2 = Nothing
            End If
        End If
        Dim p1 As New PolyLineObj(3, glid, vert, Closed1, Ent1._Layer, entcolor, False, Ent1.MyLineType, Ent1._LineWeight)
        p1._LineTypeScale = Ent1._LineTypeScale
        If BlockAktif Then Blok1.Objects.Add(p1.Handle)
        p1 = Nothing
    End Sub

    ''' <summary>
    ''' Reads an old-style polyline: its header up to the first code-0 record, then one vertex
    ''' entity per record whose value equals ama.amq.JT() until the record whose value equals
    ''' ama.amq.Jt(), then that closing entity up to the next code-0 record. Each vertex keeps its X
    ''' and Y; Z is set to 0 and bulges and widths are stepped over.
    ''' </summary>
    Public Sub ReadEntity_PolyLine(Ent1 As Line, BlockAktif As Boolean)
        Call readRecord()
        Dim Propaties1 As Boolean = False
        Dim v1(0) As PolylineVertex
        Do While (i_code <> 0)
            Select Case i_code
                Case 38
                    Call ToDouble(s_value)
                    Call readRecord()
                Case 30
                    Call ToDouble(s_value)
                    Call readRecord()
                Case 39
                    Call ToDouble(s_value)
                    Call readRecord()
                Case 70 'flag 1 polyline is closed same as number 75. things shold be handled more
                    Dim polylineFlag As Integer = CInt(s_value)
                    ' Only bit 1 of the flags is used: 9 (8 + 1) gives a closed polyline and 8 an
                    ' open one.
                    If (polylineFlag And 1) = 1 Then Propaties1 = True
                    Call readRecord()
                Case 75
                    Dim surfaceType As Integer = CInt(s_value)
                    Call readRecord()
                Case 71 'vertexnumber
                    Call readRecord()
                Case 72
                    Call readRecord()
                Case 210
                    'normal
                    Call readRecord()
                Case 220
                    'normal
                    Call readRecord()
                Case 230
                    'normal
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop
        Dim Vertices As New List(Of PolylineVertex)
        ' The vertex loop ends at the record whose value equals ama.amq.Jt(), or at end of file.
        Do While s_value IsNot Nothing AndAlso s_value <> ama.amq.Jt()
            If s_value = ama.amq.JT() Then
                Call readRecord()
                Dim vert As New PolylineVertex
                Do While (i_code <> 0)
                    Select Case i_code
                        '' vertex handle
                        Case 5
                            Call decode(s_value)
                            Call readRecord()
                        Case 8
                            Call readRecord()
                        Case 62
                            Call readRecord()
                        Case 420
                            Call readRecord()
                        Case 6

                            Call readRecord()
                        Case 10
                            vert.Location.X = ToDouble(s_value)
                            Call readRecord()
                        Case 20
                            vert.Location.Y = ToDouble(s_value)
                            Call readRecord()
                        Case 30
                            vert.Location.Z = 0
                            Call readRecord()
                        Case 40
                            Call readRecord()
                        Case 41
                            Call readRecord()
                        Case 42
                            Call readRecord()
                        Case 70
                            Call readRecord()
                        Case 71
                            Call readRecord()
                        Case 72
                            Call readRecord()
                        Case 73
                            Call readRecord()
                        Case 74
                            Call readRecord()
                        Case Else
                            Call readRecord()
                    End Select
                Loop
                Vertices.Add(vert)
            End If
        Loop
        ' reading the seqend

        Call readRecord()
        Do While (i_code <> 0)
            Select Case i_code
                Case 5
                    Call decode(s_value)
                    Call readRecord()
                Case 8
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop

        v1 = Vertices.ToArray()
        Vertices = Nothing


        Dim glid As Integer = GetGlID()
        Dim entcolor As AciColor = Ent1._Color
        If BlockAktif = True Then glid = 0
        Dim p1 As New PolyLineObj(3, glid, v1, Propaties1, Ent1._Layer, entcolor, False, Ent1.MyLineType, Ent1._LineWeight)
        p1._LineTypeScale = Ent1._LineTypeScale
        If BlockAktif Then Blok1.Objects.Add(p1.Handle)
        p1 = Nothing
    End Sub

    ''' <summary>
    ''' Reads a spline. Points from code-10 groups collect in Vertices, sized by code 73, and points
    ''' from code-11 groups collect in v1, sized by code 74. The spline is built from v1 when curve
    ''' is 0 and from Vertices otherwise.
    ''' </summary>
    Public Sub ReadEntity_spline(Ent1 As Line, BlockAktif As Boolean)
        Call readRecord()
        Dim curve As Integer = 0
        Dim nControlPoints As Integer = 0
        Dim Vertice As New PolylineVertex
        Dim Propaties1 As Boolean = False
        Dim v1(0) As PolylineVertex
        Dim nFitPoints As Integer = 0
        Dim Vertices(0) As PolylineVertex
        Do While (i_code <> 0)
            Select Case i_code
                Case 70 'flag 1 spline is closed 8 planar 1064 linear, same with 75. things should be handled more
                    Dim splineflag As Double = Val(s_value)
                    ' Propaties1 is True when bit 1 or bit 2 of the flags is set. curve is 0 only
                    ' for the exact value 1064; 8 and every other value give 1.
                    Propaties1 = (CInt(splineflag) And 3) <> 0
                    If splineflag = 8 Then
                        curve = 1 '  this the default setttings cubic
                    ElseIf splineflag = 1064 Then
                        curve = 0 ' linear
                    Else
                        curve = 1 ' this the default setttings cubic
                    End If
                    Call readRecord()


                Case 73 ' controlpoint
                    ' Codes 73 and 74 resize their arrays without Preserve, capped at four lines
                    ' per point, so they must come before the points they size.
                    ReDim Vertices(FitsInFile(Val(s_value), 4) - 1)
                    Call readRecord()

                Case 74
                    ReDim v1(FitsInFile(Val(s_value), 4) - 1)
                    Call readRecord()
                    '' -------------------------------------------------
                Case 10
                    nFitPoints += 1
                    Vertice = New PolylineVertex
                    Vertice.Location = New Vector
                    Vertice.Location.X = ToDouble(s_value)
                    ' A point beyond the declared count grows the array by one. Y and Z are
                    ' written into the latest point and are dropped when no point has started yet.
                    If nFitPoints > Vertices.Length Then ReDim Preserve Vertices(nFitPoints - 1)
                    Vertices(nFitPoints - 1) = Vertice
                    Call readRecord()
                Case 20
                    If nFitPoints > 0 Then Vertices(nFitPoints - 1).Location.Y = ToDouble(s_value)
                    Call readRecord()
                Case 30
                    If nFitPoints > 0 Then Vertices(nFitPoints - 1).Location.Z = ToDouble(s_value)
                    Call readRecord()
                    '' -------------------------------------------------
                Case 11
                    nControlPoints += 1
                    Vertice = New PolylineVertex
                    Vertice.Location = New Vector

                    Vertice.Location.X = ToDouble(s_value)
                    If nControlPoints > v1.Length Then ReDim Preserve v1(nControlPoints - 1)
                    v1(nControlPoints - 1) = Vertice
                    Call readRecord()

                Case 21
                    If nControlPoints > 0 Then v1(nControlPoints - 1).Location.Y = ToDouble(s_value)
                    Call readRecord()
                Case 31
                    If nControlPoints > 0 Then v1(nControlPoints - 1).Location.Z = ToDouble(s_value)
                    Call readRecord()
                    '' -------------------------------------------------
                Case Else
                    Call readRecord()
            End Select
        Loop
        Dim glid As Integer = GetGlID()
        Dim entcolor As AciColor = Ent1._Color
        If BlockAktif = True Then glid = 0
        Dim v2(0) As PolylineVertex
        If curve = 0 Then
            v2 = v1
        Else
            v2 = Vertices
        End If
        Dim Spline1 As New Spline(14, glid, v2, Propaties1, Ent1._Layer, entcolor, False, Ent1.MyLineType, Ent1._LineWeight)
        Spline1._LineTypeScale = Ent1._LineTypeScale
        Spline1.TypeAlt = curve
        If BlockAktif Then Blok1.Objects.Add(Spline1.Handle)
        Spline1 = Nothing
    End Sub

    ''' <summary>
    ''' Reads a circle's centre and radius; the centre's Z is forced to 0, and a radius that is zero
    ''' or negative becomes 1, which is also the value when code 40 is absent.
    ''' </summary>
    Public Sub ReadEntity_Circle(Ent1 As Line, BlockAktif As Boolean)
        Dim center1 As Vector
        Dim rad1 As Double = 1
        Call readRecord()

        Do While (i_code <> 0)
            Select Case i_code
                Case 10
                    center1.X = ToDouble(s_value)
                    Call readRecord()
                Case 20
                    center1.Y = ToDouble(s_value)
                    Call readRecord()
                Case 30
                    center1.Z = 0
                    Call readRecord()
                Case 40
                    rad1 = ToDouble(s_value)
                    If rad1 <= 0 Then rad1 = 1
                    Call readRecord()
                Case 39
                    Call ToDouble(s_value)
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop
        Dim glid As Integer = GetGlID()
        Dim entcolor As AciColor = Ent1._Color
        If BlockAktif = True Then glid = 0
        Dim crc1 As New Circle(4, glid, center1, rad1, Ent1._Layer, entcolor, Ent1.MyLineType, Ent1._LineWeight)
        crc1._LineTypeScale = Ent1._LineTypeScale
        If BlockAktif Then Blok1.Objects.Add(crc1.Handle)
        crc1 = Nothing
    End Sub

    ''' <summary>
    ''' Reads an ellipse: centre, major-axis end point relative to the centre (codes 11/21), ratio,
    ''' start and end parameters, and the extrusion direction; the Z of the centre and of the axis
    ''' are forced to 0.
    ''' </summary>
    Public Sub ReadEntity_Ellipse(Ent1 As Line, BlockAktif As Boolean)
        Dim Center1, VAxis As Vector
        Dim ratio1 As Double = 1
        Dim normal1 As Vector
        Dim parameters(1) As Double

        Call readRecord()

        Do While (i_code <> 0)
            Select Case i_code
                Case 10
                    Center1.X = ToDouble(s_value)
                    Call readRecord()
                Case 20
                    Center1.Y = ToDouble(s_value)
                    Call readRecord()
                Case 30
                    Center1.Z = 0
                    Call readRecord()
                Case 11
                    VAxis.X = ToDouble(s_value)
                    Call readRecord()
                Case 21
                    VAxis.Y = ToDouble(s_value)
                    Call readRecord()
                Case 31
                    VAxis.Z = 0
                    Call readRecord()
                Case 40
                    ratio1 = ToDouble(s_value)
                    Call readRecord()
                Case 41
                    parameters(0) = ToDouble(s_value)
                    Call readRecord()
                Case 42
                    parameters(1) = ToDouble(s_value)
                    Call readRecord()
                Case 210
                    normal1.X = ToDouble(s_value)
                    Call readRecord()
                Case 220
                    normal1.Y = ToDouble(s_value)
                    Call readRecord()
                Case 230
                    normal1.Z = ToDouble(s_value)
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop
        Dim glid As Integer = GetGlID()
        Dim entcolor As AciColor = Ent1._Color
        If BlockAktif = True Then glid = 0
        Dim strtang As Double = parameters(0)
        Dim endang As Double = parameters(1)
        ' A downward extrusion mirrors the parameter range: start 0 and end pi/2 become 3pi/2 and
        ' 2pi.
        If normal1.Z < 0 Then
            strtang = (2 * Math.PI) - parameters(1)
            endang = (2 * Math.PI) - parameters(0)
        End If

        ' The axis is doubled and the ratio halved, as in ReadEdgeBoundaryPath; the parameters are
        ' passed in radians as read.
        Dim ell1 As Ellipse = New Ellipse(Center1, strtang, endang, VAxis * 2.0, ratio1 / 2, 45, glid, Ent1._Layer, entcolor, Ent1.MyLineType, Ent1._LineWeight)
        ell1._LineTypeScale = Ent1._LineTypeScale
        If BlockAktif Then Blok1.Objects.Add(ell1.Handle)
        ell1 = Nothing
    End Sub

    ''' <summary>
    ''' Reads an arc's centre, radius and angles. The angles are converted from degrees to radians,
    ''' so 90 becomes about 1.571, and a missing angle stays 0. The centre's Z is forced to 0 and a
    ''' radius that is zero or negative becomes 1.
    ''' </summary>
    Public Sub ReadEntity_Arc(Ent1 As Line, BlockAktif As Boolean)
        Dim Center1 As Vector
        Dim rad1 As Double = 1

        Call readRecord()
        Dim strtangle1 As Double
        Dim endangle1 As Double

        Do While (i_code <> 0)
            Select Case i_code
                Case 10  'Center X
                    Center1.X = ToDouble(s_value)
                    Call readRecord()
                Case 20  'Center Y
                    Center1.Y = ToDouble(s_value)
                    Call readRecord()
                Case 30  'centerZ
                    Center1.Z = 0
                    Call readRecord()
                Case 40  'radius
                    rad1 = ToDouble(s_value)
                    If rad1 <= 0 Then rad1 = 1
                    Call readRecord()
                Case 39
                    Call ToDouble(s_value)
                    Call readRecord()
                Case 50  'start angle
                    strtangle1 = ToDouble(s_value) * Math.PI / 180
                    Call readRecord()
                Case 51  'end angle
                    endangle1 = ToDouble(s_value) * Math.PI / 180
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop
        Dim glid As Integer = GetGlID()
        Dim entcolor As AciColor = Ent1._Color
        If BlockAktif = True Then glid = 0
        Dim a1 As New Arc(44, glid, Center1, rad1, strtangle1, endangle1, Ent1._Layer, entcolor, Ent1.MyLineType, Ent1._LineWeight)
        a1._LineTypeScale = Ent1._LineTypeScale
        If BlockAktif Then Blok1.Objects.Add(a1.Handle)
        a1 = Nothing
    End Sub

    ''' <summary>
    ''' Bit values of an attribute's code-70 flags. Visible is 0, so HasFlag(Visible) is true for
    ''' any value; ReadEntity_Attribute tests Hidden, Constant and Verify.
    ''' </summary>
    Public Enum AttributeFlag
        Visible = 0         ' If set attribute is visible (retired in newer DXF versions - use invisible field instead)
        Hidden = 1          ' If set attribute is invisible
        Invisible = Hidden
        Constant = 2        ' If set this is a constant attribute
        Verify = 4          ' If set verification is required on input of this attribute
        Predefined = 8      ' If set the attribute is predefined
    End Enum

    ''' <summary>
    ''' Bit values of a hatch boundary path's code-92 flags; ReadHatchBoundaryPaths tests the
    ''' Polyline bit to choose between a polyline path and an edge path.
    ''' </summary>
    Public Enum HatchBoundaryPathTypeFlag
        [Default] = 0
        External = 1
        Polyline = 2
        Derived = 4
        Textbox = 8
        Outermost = 16
    End Enum

    ''' <summary>
    ''' Reads a dimension in two stages: the shared records up to the code-100 marker of a known
    ''' dimension kind, then a kind-specific reader chosen from the type in code 70. The style named
    ''' by code 3 is looked up in ActiveDoc1.DimensionTypes, falling back to the key from
    ''' ama.amq.GF(). Outside blocks, and only when the owner passes the bboxOwnerhandle test, a
    ''' dimension object is built and updated; inside blocks the records are read and no object is
    ''' built.
    ''' </summary>
    Public Sub ReadEntity_Dimension(Ent1 As Line, BlockAktif As Boolean)
        Dim gergeciciBaslangic As Vector
        Dim tmpDimPosPoint As Vector
        Dim diketlik As DimensionType
        Dim uptext As String = ama.amq.BH()
        Dim dstyleName As String = ama.amq.Ge()
        Dim typeMarkerFound As Boolean = False
        Dim gergeciciDimType As DimentionTaslak = New DimentionTaslak()
        Dim tamdegerindeficeri As Integer = 0
        Dim gergecicitext As New Mtext
        Call readRecord()

        Do While (Not typeMarkerFound)
            ' read every line in dim entity
            Select Case i_code
                Case 1
                    uptext = s_value
                    ' Text that starts with the two characters from ama.amq.JU() keeps only what
                    ' follows them.
                    If Left(uptext, 2) = ama.amq.JU() Then uptext = Right(uptext, Len(uptext) - 2)
                    Call readRecord()
                Case 2
                    'block name
                    Dim blockName As String = s_value
                    Call readRecord()
                Case 3
                    dstyleName = s_value
                    Call readRecord()
                Case 10
                    tmpDimPosPoint.X = ToDouble(s_value)
                    Call readRecord()
                Case 20
                    tmpDimPosPoint.Y = ToDouble(s_value)
                    Call readRecord()
                Case 30
                    tmpDimPosPoint.Z = 0
                    Call readRecord()
                Case 11
                    gergeciciBaslangic.X = ToDouble(s_value)
                    Call readRecord()
                Case 21
                    gergeciciBaslangic.Y = ToDouble(s_value)
                    Call readRecord()
                Case 31
                    gergeciciBaslangic.Z = ToDouble(s_value)
                    Call readRecord()
                Case 70
                    Dim myTmpIntegerDimtype As Double
                    Dim myTmpIntegerDimtypedegerleri As Double
                    myTmpIntegerDimtype = Val(s_value)
                    ' tamdegerindeficeri keeps the raw flag value for the ordinate case further
                    ' down; only the copy in myTmpIntegerDimtype is reduced.
                    tamdegerindeficeri = myTmpIntegerDimtype
                    myTmpIntegerDimtypedegerleri = myTmpIntegerDimtype
                    ' Bits 32, 64 and 128 are removed to leave the type number. For example, 166 =
                    ' 128 + 32 + 6 gives 6, and 161 gives 1. diketlik is set whether or not bit 32
                    ' is present.
                    If myTmpIntegerDimtypedegerleri >= 128 Then
                        myTmpIntegerDimtype -= 128
                        If myTmpIntegerDimtype >= 64 Then
                            myTmpIntegerDimtype -= 64
                            If myTmpIntegerDimtype >= 32 Then
                                myTmpIntegerDimtype -= 32
                                diketlik = CType(myTmpIntegerDimtype, DimensionType)
                            End If
                        End If
                        If myTmpIntegerDimtype >= 32 Then
                            myTmpIntegerDimtype -= 32
                            diketlik = CType(myTmpIntegerDimtype, DimensionType)
                        Else
                            diketlik = CType(myTmpIntegerDimtype, DimensionType)
                        End If

                    ElseIf myTmpIntegerDimtypedegerleri >= 64 Then
                        myTmpIntegerDimtype -= 64
                        If myTmpIntegerDimtype >= 32 Then
                            myTmpIntegerDimtype -= 32
                            diketlik = CType(myTmpIntegerDimtype, DimensionType)

                        Else
                            diketlik = CType(myTmpIntegerDimtype, DimensionType)
                        End If
                    ElseIf myTmpIntegerDimtypedegerleri >= 32 Then
                        myTmpIntegerDimtype -= 32
                        diketlik = CType(myTmpIntegerDimtype, DimensionType)
                    Else
                        diketlik = CType(myTmpIntegerDimtype, DimensionType)
                    End If
                    Call readRecord()
                Case 51
                    Call ToDouble(s_value)
                    Call readRecord()
                Case 100
                    Select Case s_value
                        ' One of these subclass values ends the shared part; the kind-specific
                        ' reader then starts by reading past this record.
                        Case ama.amq.Ju(), ama.amq.JV(), ama.amq.Jv(), ama.amq.JW(), ama.amq.Jw(), ama.amq.JX(), ama.amq.Jx()
                            typeMarkerFound = True
                        Case Else
                            ' An unsupported dimension kind is skipped up to the next code 0.
                            Do
                                Call readRecord()
                            Loop Until i_code = 0
                            ' The whole entity has been consumed, so nothing is built for it.
                            Return
                    End Select
                Case Else
                    Call readRecord()
            End Select
        Loop
        If ActiveDoc1.DimensionTypes.ContainsKey(dstyleName) Then
            gergeciciDimType.MyDimStyle = ActiveDoc1.DimensionTypes.Item(dstyleName)
        Else
            gergeciciDimType.MyDimStyle = ActiveDoc1.DimensionTypes.Item(ama.amq.GF())
        End If

        ' Each kind-specific reader fills gergeciciDimType up to the next code-0 record, which is
        ' the next entity.
        Select Case diketlik
            Case DimensionType.Aligned
                ReadEntity_Dimension_Aligned(gergeciciDimType)
            Case DimensionType.Linear
                ReadEntity_Dimension_Linear(gergeciciDimType)
            Case DimensionType.Radius
                ReadEntity_Dimension_Radius(gergeciciDimType)
            Case DimensionType.Diameter
                ReadEntity_Dimension_Diameter(gergeciciDimType)
            Case DimensionType.Angular3Point
                ReadEntity_Dimension_Angular3Point(gergeciciDimType)
            Case DimensionType.Angular
                ReadEntity_Dimension_Angular2Point(gergeciciDimType)
            Case DimensionType.Ordinate
                ReadEntity_Dimension_Ordinate(gergeciciDimType)
        End Select

        Dim glid As Integer = GetGlID()
        Dim entcolor As AciColor = Ent1._Color

        If BlockAktif = False Then
            If Ent1.owner = bboxOwnerhandle Or bboxOwnerhandle = ama.amq.BH() Then
                Select Case diketlik
                    Case DimensionType.Angular, DimensionType.Angular3Point
                    Case DimensionType.Aligned
                        Dim uzakFP1, uzakFP12 As Vector
                        ' The dimension line point is moved onto the line through the midpoint of
                        ' the two reference points, at the distance of the nearer reference point
                        ' and along norm() of the offset from that point; a tie uses the second
                        ' point. Example: references (0,0) and (10,0) with point (0,5): the first
                        ' is nearer, 5 against about 11.18, so its offset is used.
                        uzakFP1 = tmpDimPosPoint - gergeciciDimType.secondreferencepoint
                        Dim vLength1 As Double = uzakFP1.Lenght
                        uzakFP1 = tmpDimPosPoint - gergeciciDimType.firstreferencepoint
                        Dim vLenght2 As Double = uzakFP1.Lenght
                        If vLength1 <= vLenght2 Then
                            uzakFP1 = tmpDimPosPoint - gergeciciDimType.secondreferencepoint
                            uzakFP12 = uzakFP1.norm()
                            tmpDimPosPoint = (gergeciciDimType.secondreferencepoint + gergeciciDimType.firstreferencepoint) / 2 + uzakFP12 * vLength1
                        Else
                            uzakFP1 = tmpDimPosPoint - gergeciciDimType.firstreferencepoint
                            uzakFP12 = uzakFP1.norm()
                            tmpDimPosPoint = (gergeciciDimType.secondreferencepoint + gergeciciDimType.firstreferencepoint) / 2 + uzakFP12 * vLenght2
                        End If
                        Dim dimAl As New DimentionAligned(gergeciciDimType.firstreferencepoint, gergeciciDimType.secondreferencepoint, CInt(diketlik), tmpDimPosPoint, gergeciciDimType.Rotation, glid, Ent1._Layer, entcolor, Ent1.MyLineType, Ent1._LineWeight)
                        dimAl.userText = uptext
                        dimAl.MyDimStyle = gergeciciDimType.MyDimStyle
                        dimAl.DimDataUpdate()

                    Case DimensionType.Linear
                        ' A rotation of exactly 90 makes the dimension vertical: the second point
                        ' takes the first point's X and the points are ordered by Y. Any other
                        ' rotation orders them by X. Example: (5,0) and (1,3) at 0 degrees are
                        ' swapped to (1,3) and (5,0).
                        If gergeciciDimType.Rotation = 90 Then
                            ' 90 degree change point 1 - x = point 2 - x
                            gergeciciDimType.secondreferencepoint.X = gergeciciDimType.firstreferencepoint.X
                            If gergeciciDimType.firstreferencepoint.Y > gergeciciDimType.secondreferencepoint.Y Then
                                Dim tmp22 As Vector = gergeciciDimType.firstreferencepoint
                                gergeciciDimType.firstreferencepoint = gergeciciDimType.secondreferencepoint
                                gergeciciDimType.secondreferencepoint = tmp22
                            End If
                        Else
                            If gergeciciDimType.firstreferencepoint.X > gergeciciDimType.secondreferencepoint.X Then
                                Dim tmp21 As Vector = gergeciciDimType.firstreferencepoint
                                gergeciciDimType.firstreferencepoint = gergeciciDimType.secondreferencepoint
                                gergeciciDimType.secondreferencepoint = tmp21
                            End If
                        End If
                        Dim dimlin1 As New DimentionLinear(gergeciciDimType.firstreferencepoint, gergeciciDimType.secondreferencepoint, CInt(diketlik), tmpDimPosPoint, gergeciciDimType.Rotation, glid, Ent1._Layer, entcolor, Ent1.MyLineType, Ent1._LineWeight)
                        dimlin1.userText = uptext
                        dimlin1.MyDimStyle = gergeciciDimType.MyDimStyle

                        dimlin1.DimDataUpdate()
                    Case DimensionType.Radius
                        Dim dimRadius As New DimentionRadius(tmpDimPosPoint, gergeciciDimType.firstreferencepoint, CInt(diketlik), gergeciciBaslangic, gergeciciDimType.Rotation, glid, Ent1._Layer, entcolor, Ent1.MyLineType, Ent1._LineWeight)
                        dimRadius.userText = uptext
                        dimRadius.MyDimStyle = gergeciciDimType.MyDimStyle
                        dimRadius.DimDataUpdate()
                    Case DimensionType.Diameter
                        Dim uzakFP1 As Vector = gergeciciDimType.firstreferencepoint - tmpDimPosPoint
                        ' The position moves by half the distance to the first reference point,
                        ' along norm() of that offset.
                        tmpDimPosPoint += uzakFP1.Lenght / 2 * uzakFP1.norm()
                        Dim dimdia1 As New DimentionDiameter(tmpDimPosPoint, gergeciciDimType.firstreferencepoint, CInt(diketlik), gergeciciBaslangic, gergeciciDimType.Rotation, glid, Ent1._Layer, entcolor, Ent1.MyLineType, Ent1._LineWeight)
                        dimdia1.userText = uptext
                        dimdia1.MyDimStyle = gergeciciDimType.MyDimStyle
                        dimdia1.DimDataUpdate()

                    Case DimensionType.Ordinate
                        Dim vert(2) As PolylineVertex
                        vert(0).Location = gergeciciDimType.firstreferencepoint
                        vert(1).Location = gergeciciDimType.secondreferencepoint
                        vert(2).Location = gergeciciDimType.secondreferencepoint

                        Dim lead1Obj As New Leader(18, glid, vert, ama.amq.BH(), Ent1._Layer, entcolor, False, Ent1.MyLineType, Ent1._LineWeight)
                        ' The raw code-70 value picks the leader variant: a value above 38 gives
                        ' 1, exactly 0 gives 0, anything else gives 2. For example 166 gives 1 and
                        ' 6 gives 2.
                        If tamdegerindeficeri > 38 Then
                            lead1Obj.TypeAlt = 1
                        ElseIf tamdegerindeficeri = 0 Then
                            lead1Obj.TypeAlt = 0
                        Else
                            lead1Obj.TypeAlt = 2
                        End If
                        lead1Obj.DimDataUpdate()
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the two reference points of an aligned dimension (the code-13 and code-14 groups) up
    ''' to the next code-0 record, with their Z forced to 0. An extended-data block starting at code
    ''' 1001 replaces the dimension's style with a copy made by dimtArguView and consumes every
    ''' remaining record of the entity.
    ''' </summary>
    Public Sub ReadEntity_Dimension_Aligned(DimTaslak As DimentionTaslak)
        Call readRecord()
        Do While (i_code <> 0)
            Select Case i_code
                Case 13
                    DimTaslak.firstreferencepoint.X = ToDouble(s_value)
                    Call readRecord()
                Case 23
                    DimTaslak.firstreferencepoint.Y = ToDouble(s_value)
                    Call readRecord()
                Case 33
                    DimTaslak.firstreferencepoint.Z = 0
                    Call readRecord()
                Case 14
                    DimTaslak.secondreferencepoint.X = ToDouble(s_value)
                    Call readRecord()
                Case 24
                    DimTaslak.secondreferencepoint.Y = ToDouble(s_value)
                    Call readRecord()
                Case 34
                    DimTaslak.secondreferencepoint.Z = 0
                    Call readRecord()
                Case 1001
                    Dim TmpDimType As DimensionStyle = dimtArguView(DimTaslak.MyDimStyle, DimTaslak)
                    Do Until i_code = 0
                        Select Case i_code
                            ' readRecord takes a whole code/value pair, so codes 1040 and 1070
                            ' step over one record like the others.
                            Case 1040, 1070
                                Call readRecord()
                            Case Else
                                Call readRecord()
                        End Select
                    Loop
                    ' Because the extended data is stepped over, the copy carries the same values
                    ' as the style it was made from.
                    DimTaslak.MyDimStyle = TmpDimType
                Case Else
                    Call readRecord()
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Works like ReadEntity_Dimension_Aligned and also reads the rotation in degrees from code 50,
    ''' which ReadEntity_Dimension compares with 90.
    ''' </summary>
    Public Sub ReadEntity_Dimension_Linear(DimTaslak As DimentionTaslak)
        Call readRecord()
        Do While (i_code <> 0)
            Select Case i_code
                Case 13
                    DimTaslak.firstreferencepoint.X = ToDouble(s_value)
                    Call readRecord()
                Case 23
                    DimTaslak.firstreferencepoint.Y = ToDouble(s_value)
                    Call readRecord()
                Case 33
                    DimTaslak.firstreferencepoint.Z = 0
                    Call readRecord()
                Case 14
                    DimTaslak.secondreferencepoint.X = ToDouble(s_value)
                    Call readRecord()
                Case 24
                    DimTaslak.secondreferencepoint.Y = ToDouble(s_value)
                    Call readRecord()
                Case 34
                    DimTaslak.secondreferencepoint.Z = 0
                    Call readRecord()
                Case 50
                    DimTaslak.Rotation = ToDouble(s_value)
                    Call readRecord()
                Case 1001
                    Dim TmpDimType As DimensionStyle = dimtArguView(DimTaslak.MyDimStyle, DimTaslak)
                    Do Until i_code = 0
                        Select Case i_code
                            Case 1040, 1070
                                Call readRecord()
                            Case Else
                                Call readRecord()
                        End Select
                    Loop
                    DimTaslak.MyDimStyle = TmpDimType
                Case Else
                    Call readRecord()
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Copies the listed fields of dimt into a new DimensionStyle and gives it the id after the
    ''' last one in MyDimentionStyles; fields that are not listed keep DimensionStyle's defaults.
    ''' The text style is read late-bound through xobj.MyDimStyle, and every caller passes the
    ''' dimension whose MyDimStyle is dimt.
    ''' </summary>
    Private Function dimtArguView(dimt As DimensionStyle, xobj As Object) As DimensionStyle
        Dim gergeciciBaslangic As New DimensionStyle
        gergeciciBaslangic.TextStyle = xobj.MyDimStyle.TextStyle
        gergeciciBaslangic.DimArrow1 = dimt.DimArrow1
        gergeciciBaslangic.DimArrow2 = dimt.DimArrow2
        gergeciciBaslangic.LeaderArrow = dimt.LeaderArrow
        gergeciciBaslangic.DimLineColor = dimt.DimLineColor
        gergeciciBaslangic.ExtLineColor = dimt.ExtLineColor
        gergeciciBaslangic.MarkerType = dimt.MarkerType
        gergeciciBaslangic.ExtLineOffset = dimt.ExtLineOffset
        gergeciciBaslangic.ExtLineExtend = dimt.ExtLineExtend
        gergeciciBaslangic.CenterMarkSize = dimt.CenterMarkSize
        gergeciciBaslangic.ArrowSize = dimt.ArrowSize
        gergeciciBaslangic.DimArrow1.Name = dimt.DimArrow1.Name
        gergeciciBaslangic.DimArrow2.Name = dimt.DimArrow2.Name
        gergeciciBaslangic.TextStyle.Name = dimt.TextStyle.Name
        gergeciciBaslangic.TextColor = dimt.TextColor
        gergeciciBaslangic.TextHeight = dimt.TextHeight
        gergeciciBaslangic.DIMJUST = dimt.DIMJUST
        gergeciciBaslangic.DIMTAD = dimt.DIMTAD
        gergeciciBaslangic.TextOffset = dimt.TextOffset
        gergeciciBaslangic.DimLengthUnits = dimt.DimLengthUnits
        gergeciciBaslangic.LengthPrecision = dimt.LengthPrecision
        gergeciciBaslangic.DecimalSeparator = dimt.DecimalSeparator
        gergeciciBaslangic.DimScaleLinear = dimt.DimScaleLinear
        gergeciciBaslangic.DimAngularUnits = dimt.DimAngularUnits
        gergeciciBaslangic.AngularPrecision = dimt.AngularPrecision
        gergeciciBaslangic.DimScaleOverall = dimt.DimScaleOverall
        gergeciciBaslangic.id = MyDimentionStyles.Count + 1
        Return gergeciciBaslangic
    End Function

    ''' <summary>
    ''' Reads a radius dimension's code-15 point up to the next code-0 record; code 40 is stepped
    ''' over. Extended data is handled as in ReadEntity_Dimension_Aligned.
    ''' </summary>
    Public Sub ReadEntity_Dimension_Radius(DimTaslak As DimentionTaslak)
        Call readRecord()
        Do While (i_code <> 0)
            Select Case i_code
                Case 15
                    DimTaslak.firstreferencepoint.X = ToDouble(s_value)
                    Call readRecord()
                Case 25
                    DimTaslak.firstreferencepoint.Y = ToDouble(s_value)
                    Call readRecord()
                Case 35
                    DimTaslak.firstreferencepoint.Z = 0
                    Call readRecord()
                Case 40
                    Call readRecord()
                Case 1001
                    Dim TmpDimType As DimensionStyle = dimtArguView(DimTaslak.MyDimStyle, DimTaslak)
                    Do Until i_code = 0
                        Select Case i_code
                            Case 1040, 1070
                                Call readRecord()
                            Case Else
                                Call readRecord()
                        End Select
                    Loop
                    DimTaslak.MyDimStyle = TmpDimType
                Case Else
                    Call readRecord()
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Reads a diameter dimension's code-15 point up to the next code-0 record; code 40 is stepped
    ''' over. Extended data is handled as in ReadEntity_Dimension_Aligned.
    ''' </summary>
    Public Sub ReadEntity_Dimension_Diameter(DimTaslak As DimentionTaslak)
        Call readRecord()
        Do While (i_code <> 0)
            Select Case i_code
                Case 15
                    DimTaslak.firstreferencepoint.X = ToDouble(s_value)
                    Call readRecord()
                Case 25
                    DimTaslak.firstreferencepoint.Y = ToDouble(s_value)
                    Call readRecord()
                Case 35
                    DimTaslak.firstreferencepoint.Z = 0
                    Call readRecord()
                Case 40
                    Call readRecord()
                Case 1001
                    Dim TmpDimType As DimensionStyle = dimtArguView(DimTaslak.MyDimStyle, DimTaslak)
                    Do Until i_code = 0
                        Select Case i_code
                            Case 1040, 1070
                                Call readRecord()
                            Case Else
                                Call readRecord()
                        End Select
                    Loop
                    DimTaslak.MyDimStyle = TmpDimType
                Case Else
                    Call readRecord()

            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Reads the code-13, 14 and 15 points into firstreferencepoint, secondreferencepoint and
    ''' definitionPoint, each with Z forced to 0, up to the next code-0 record.
    ''' </summary>
    Public Sub ReadEntity_Dimension_Angular3Point(DimTaslak As DimentionTaslak)
        Call readRecord()
        Do While (i_code <> 0)
            Select Case i_code
                Case 13
                    DimTaslak.firstreferencepoint.X = ToDouble(s_value)
                    Call readRecord()
                Case 23
                    DimTaslak.firstreferencepoint.Y = ToDouble(s_value)
                    Call readRecord()
                Case 33
                    DimTaslak.firstreferencepoint.Z = 0
                    Call readRecord()
                Case 14
                    DimTaslak.secondreferencepoint.X = ToDouble(s_value)
                    Call readRecord()
                Case 24
                    DimTaslak.secondreferencepoint.Y = ToDouble(s_value)
                    Call readRecord()
                Case 34
                    DimTaslak.secondreferencepoint.Z = 0
                    Call readRecord()
                Case 15
                    DimTaslak.definitionPoint.X = ToDouble(s_value)
                    Call readRecord()
                Case 25
                    DimTaslak.definitionPoint.Y = ToDouble(s_value)
                    Call readRecord()
                Case 35
                    DimTaslak.definitionPoint.Z = 0
                    Call readRecord()
                Case 1001
                    Dim TmpDimType As DimensionStyle = dimtArguView(DimTaslak.MyDimStyle, DimTaslak)
                    Do Until i_code = 0
                        Select Case i_code
                            Case 1040, 1070
                                Call readRecord()
                            Case Else
                                Call readRecord()
                        End Select
                    Loop
                    DimTaslak.MyDimStyle = TmpDimType
                Case Else
                    Call readRecord()
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Reads the two lines of a two-line angular dimension: codes 13 and 14 give start and end of
    ''' the first line, codes 15 and 16 start and end of the second, each with Z forced to 0.
    ''' </summary>
    Public Sub ReadEntity_Dimension_Angular2Point(DimTaslak As DimentionTaslak)
        Call readRecord()
        Do While (i_code <> 0)
            Select Case i_code
                Case 13
                    DimTaslak.FirstLineStrtPt.X = ToDouble(s_value)
                    Call readRecord()
                Case 23
                    DimTaslak.FirstLineStrtPt.Y = ToDouble(s_value)
                    Call readRecord()
                Case 33
                    DimTaslak.FirstLineStrtPt.Z = 0
                    Call readRecord()
                Case 14
                    DimTaslak.FirstLineEndPt.X = ToDouble(s_value)
                    Call readRecord()
                Case 24
                    DimTaslak.FirstLineEndPt.Y = ToDouble(s_value)
                    Call readRecord()
                Case 34
                    DimTaslak.FirstLineEndPt.Z = 0
                    Call readRecord()
                Case 15
                    DimTaslak.SecondLineStrtPt.X = ToDouble(s_value)
                    Call readRecord()
                Case 25
                    DimTaslak.SecondLineStrtPt.Y = ToDouble(s_value)
                    Call readRecord()
                Case 35
                    DimTaslak.SecondLineStrtPt.Z = 0
                    Call readRecord()
                Case 16
                    DimTaslak.SecondLineEndPt.X = ToDouble(s_value)
                    Call readRecord()
                Case 26
                    DimTaslak.SecondLineEndPt.Y = ToDouble(s_value)
                    Call readRecord()
                Case 36
                    DimTaslak.SecondLineEndPt.Z = 0
                    Call readRecord()
                Case 1001
                    Dim TmpDimType As DimensionStyle = dimtArguView(DimTaslak.MyDimStyle, DimTaslak)
                    Do Until i_code = 0
                        Select Case i_code
                            Case 1040, 1070
                                Call readRecord()
                            Case Else
                                Call readRecord()
                        End Select
                    Loop
                    DimTaslak.MyDimStyle = TmpDimType
                Case Else
                    Call readRecord()
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Reads the code-13 and code-14 points, which ReadEntity_Dimension turns into a three-vertex
    ''' leader whose last two vertices are both the second point.
    ''' </summary>
    Public Sub ReadEntity_Dimension_Ordinate(DimTaslak As DimentionTaslak)
        Call readRecord()
        Do While (i_code <> 0)
            Select Case i_code
                Case 13
                    DimTaslak.firstreferencepoint.X = ToDouble(s_value)
                    Call readRecord()
                Case 23
                    DimTaslak.firstreferencepoint.Y = ToDouble(s_value)
                    Call readRecord()
                Case 33
                    DimTaslak.firstreferencepoint.Z = 0
                    Call readRecord()
                Case 14
                    DimTaslak.secondreferencepoint.X = ToDouble(s_value)
                    Call readRecord()
                Case 24
                    DimTaslak.secondreferencepoint.Y = ToDouble(s_value)
                    Call readRecord()
                Case 34
                    DimTaslak.secondreferencepoint.Z = 0
                    Call readRecord()
                Case 1001
                    Dim TmpDimType As DimensionStyle = dimtArguView(DimTaslak.MyDimStyle, DimTaslak)
                    Do Until i_code = 0
                        Select Case i_code
                            Case 1040, 1070
                                Call readRecord()
                            Case Else
                                Call readRecord()
                        End Select
                    Loop
                    DimTaslak.MyDimStyle = TmpDimType
                Case Else
                    Call readRecord()
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Reads a single-line text: string, style name, insertion point, height and rotation. The
    ''' height starts at 2.5, and a zero or negative height also gives 2.5. The style comes from
    ''' D_TextStyles, or from ActiveDoc1.TextStyles under the key from ama.amq.Ge() when the name is
    ''' unknown.
    ''' </summary>
    Public Sub ReadEntity_Text(Ent1 As Line, BlockAktif As Boolean)
        Dim Text As String = ama.amq.BH()
        Dim textpoz1 As Vector
        Dim height1 As Double = 2.5
        Dim Normal As New Vector(0, 0, 0)
        Dim textstylename As String = ama.amq.BH()

        Call readRecord()
        Do While (i_code <> 0)
            Select Case i_code
                Case 1
                    Text = s_value
                    Call readRecord()
                Case 7
                    ' A style name equal to the value from ama.amq.BH() is replaced by the key
                    ' from ama.amq.Ge(); the same replacement after the loop covers an entity
                    ' without code 7.
                    If s_value = ama.amq.BH() Then
                        s_value = ama.amq.Ge()
                    End If
                    textstylename = s_value
                    Call readRecord()

                Case 10
                    textpoz1.X = ToDouble(s_value)
                    Call readRecord()
                Case 20
                    textpoz1.Y = ToDouble(s_value)
                    Call readRecord()
                Case 30
                    textpoz1.Z = ToDouble(s_value)
                    Call readRecord()
                Case 40
                    height1 = ToDouble(s_value)
                    If height1 <= 0 Then height1 = 2.5
                    Call readRecord()
                Case 41
                    Call readRecord()
                Case 50
                    ' The rotation in degrees is carried in Normal.Z while X and Y stay 0;
                    ' ReadEntity_MText and ReadEntity_Attribute pass rotation the same way.
                    Normal.Z = ToDouble(s_value)
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop
        If textstylename = ama.amq.BH() Then textstylename = ama.amq.Ge()
        Dim glid As Integer = GetGlID()
        Dim entcolor As AciColor = Ent1._Color
        Dim txtstyleobj As TextStylesInfo = Nothing

        If D_TextStyles.Contains(textstylename) Then
            txtstyleobj = D_TextStyles.Item(textstylename)

        Else
            txtstyleobj = ActiveDoc1.TextStyles.Item(ama.amq.Ge())
        End If
        If BlockAktif = True Then glid = 0
        Dim t1 As New TextObj(textpoz1, 7, glid, Ent1._Layer, entcolor, Ent1.MyLineType, Ent1._LineWeight, txtstyleobj, CType(height1, Single), Text, Normal, False)
        t1._LineTypeScale = Ent1._LineTypeScale
        ' if Entity is in a block then add it into block entity collection
        If BlockAktif Then Blok1.Objects.Add(t1.Handle)
        t1 = Nothing
    End Sub

    ''' <summary>
    ''' Reads a multi-line text and builds an Mtext object when its text differs from the value from
    ''' ama.amq.BH(). Values that are zero or negative get fallbacks: height 1, reference width
    ''' 1000, line spacing 10; values that are absent keep the starting 2.5, 10 and 1.
    ''' </summary>
    Public Sub ReadEntity_MText(Ent1 As Line, BlockAktif As Boolean)
        Dim Gorunumazmtext As String = ama.amq.BH()
        Dim textpoz1 As Vector
        Dim height1 As Double = 2.5
        Dim Normal As New Vector(0, 0, 0)
        Dim refwidth As Double = 10
        Dim interspace As Double = 1
        Dim Direction As Vector
        Dim isDirextionGiven As Boolean = False
        Dim alignment As AttachmentPointStyle = AttachmentPointStyle.BottomLeft
        Dim tstylename As String = ama.amq.BH()
        Call readRecord()
        Do While (i_code <> 0)
            Select Case i_code
                Case 1
                    Gorunumazmtext = s_value
                    Call readRecord()
                Case 7
                    If s_value = ama.amq.BH() Then
                        s_value = ama.amq.Ge()
                    End If
                    tstylename = s_value
                    Call readRecord()
                Case 10
                    textpoz1.X = ToDouble(s_value)
                    Call readRecord()
                Case 20
                    textpoz1.Y = ToDouble(s_value)
                    Call readRecord()
                Case 30
                    textpoz1.Z = ToDouble(s_value)
                    Call readRecord()
                Case 11
                    Direction.X = ToDouble(s_value)
                    Call readRecord()
                Case 21
                    Direction.Y = ToDouble(s_value)
                    Call readRecord()
                Case 31
                    Direction.Z = ToDouble(s_value)
                    ' Only code 31 marks the direction as given, so a direction written with codes
                    ' 11 and 21 alone does not change the rotation.
                    isDirextionGiven = True
                    Call readRecord()
                Case 40
                    height1 = ToDouble(s_value)
                    If height1 <= 0 Then height1 = 1
                    Call readRecord()
                Case 41
                    refwidth = ToDouble(s_value)
                    If refwidth <= 0 Then refwidth = 1000
                    Call readRecord()
                Case 44
                    interspace = ToDouble(s_value)
                    If interspace <= 0 Then interspace = 10
                    Call readRecord()
                Case 50
                    ' Code 50 is stored in degrees; when a direction is given, it is replaced
                    ' below by an angle in degrees.
                    Normal.Z = ToDouble(s_value)
                    Call readRecord()
                Case 71
                    ' The attachment code is cast to AttachmentPointStyle as read, without a range
                    ' check.
                    alignment = CInt(Val(s_value))
                    Call readRecord()
                Case 72
                    ' drawing direction
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop
        Dim glid As Integer = GetGlID()
        Dim entcolor As AciColor = Ent1._Color
        If isDirextionGiven Then
            ' A given direction replaces the code-50 rotation with its angle in degrees: (0, 1)
            ' gives 90 and (-1, 0) gives 180.
            Dim angle As Double = Math.Atan2(Direction.Y, Direction.X) * 180 / Math.PI
            Normal.Z = angle
        End If
        If tstylename = ama.amq.BH() Then tstylename = ama.amq.Ge()

        Dim txtstyleObj As TextStylesInfo = Nothing
        ' Unlike ReadEntity_Text, the style is looked up in ActiveDoc1.TextStyles, not in
        ' D_TextStyles.
        If ActiveDoc1.TextStyles.ContainsKey(tstylename) Then
            txtstyleObj = CType(ActiveDoc1.TextStyles.Item(tstylename), TextStylesInfo)
        Else
            txtstyleObj = CType(ActiveDoc1.TextStyles.Item(ama.amq.Ge()), TextStylesInfo)
        End If
        If BlockAktif = True Then glid = 0
        If Gorunumazmtext <> ama.amq.BH() Then
            Call Gorunumazmtext.Contains(ama.amq.Jy())

            Dim mTxt1 As New Mtext(textpoz1, glid, Ent1._Layer, entcolor, Ent1.MyLineType, Ent1._LineWeight, txtstyleObj, CType(height1, Single), Gorunumazmtext, Normal, refwidth, interspace, alignment)

            mTxt1.BBoxupdate()
            If BlockAktif Then Blok1.Objects.Add(mTxt1.Handle)
            mTxt1 = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Strips multi-line text formatting and returns the plain text. Backslash escapes of \, { and
    ''' } give that character; \L, \l, \O, \o, \K, \k and \X are dropped; \P gives a line break; any
    ''' other code is dropped up to and including the next semicolon, except \S, whose characters up
    ''' to the semicolon are kept. Unescaped braces are removed. Example: {\fArial;Hi}\PBye gives
    ''' Hi, a line break, then Bye.
    ''' </summary>
    Function DecodeMtext(Txt As String) As String

        Dim str As String = Txt
        Dim formatedStr As StringBuilder = New StringBuilder

        Dim iter As CharEnumerator = str.GetEnumerator()
        While (iter.MoveNext())

            Dim c As Char = iter.Current

            If (c = "\"c) Then
                If (iter.MoveNext()) Then
                    c = iter.Current
                Else

                    ' A backslash at the very end of the text is dropped.
                    Return formatedStr.ToString()
                End If

                If (c = "\"c Or c = "{"c Or c = "}"c) Then

                    formatedStr.Append(c)
                ElseIf (c = "L"c Or c = "l"c Or c = "O"c Or c = "o"c Or c = "K"c Or c = "k"c Or c = "P"c Or c = "X"c) Then
                    ' Only uppercase P is in the list above; a lowercase \p goes to the branch
                    ' below and is skipped up to the next semicolon.
                    If (c = "P"c) Then

                        formatedStr.Append(Environment.NewLine)
                    End If
                Else
                    ' '\S' keeps its stacked characters, other codes are skipped up to ';'
                    Dim keepChars As Boolean = (c = "S"c)

                    ' When the code letter itself is a semicolon the loop does not run, so \;
                    ' produces nothing.
                    While (c <> ";"c)

                        If (iter.MoveNext()) Then
                            c = iter.Current
                        Else

                            ' Text that ends inside a code returns what was built so far.
                            Return formatedStr.ToString()
                        End If

                        If (keepChars AndAlso c <> ";"c) Then

                            formatedStr.Append(c)
                        End If
                    End While

                End If
            ElseIf Not (c = "{"c Or c = "}"c) Then
                formatedStr.Append(c)
            End If

        End While
        Return formatedStr.ToString()
    End Function


    ''' <summary>
    ''' Reads an attribute definition entity: name, prompt, default value, flags, insertion point,
    ''' height, rotation, justification and style. The first definition of each name is stored in
    ''' MyAttributeCollection with TypeValue String, and a TextObj showing the attribute name is
    ''' built at the insertion point.
    ''' </summary>
    Public Sub ReadEntity_Attribute(Ent1 As Line, BlockAktif As Boolean)
        Dim objAttrib1 As New AttributeStructure
        objAttrib1.TextStyle = ActiveDoc1.TextStyles.Item(ama.amq.Ge())
        objAttrib1.TextJustification = 0
        Call readRecord()
        Dim horJustification As Integer
        Dim verJustification As Integer
        Do While (i_code <> 0)
            Select Case i_code
                Case 2
                    objAttrib1.[Name] = System.Text.Encoding.UTF8.GetString(System.Text.Encoding.[Default].GetBytes(s_value.ToString()))
                    Call readRecord()
                Case 3
                    objAttrib1.[Promt] = s_value
                    Call readRecord()
                Case 1
                    objAttrib1.[DefaultValue] = s_value
                    Call readRecord()
                Case 70
                    ' Field flags
                    Dim Flags1 As AttributeFlag = AttributeFlag.Visible Or Int(s_value)
                    ' Example: flags 5 (1 + 4) mark the attribute invisible and needing
                    ' verification, while Constant stays unset.
                    If Flags1.HasFlag(AttributeFlag.Hidden) Then objAttrib1.Invisible = True
                    If Flags1.HasFlag(AttributeFlag.Constant) Then objAttrib1.Constant = True
                    If Flags1.HasFlag(AttributeFlag.Verify) Then objAttrib1.Verify = True
                    Call readRecord()
                Case 10
                    objAttrib1.[InsertPt].X = ToDouble(s_value)
                    Call readRecord()
                Case 20
                    objAttrib1.[InsertPt].Y = ToDouble(s_value)
                    Call readRecord()
                Case 30
                    objAttrib1.[InsertPt].Z = ToDouble(s_value)
                    Call readRecord()
                Case 40
                    objAttrib1.[TextHeight] = ToDouble(s_value)
                    If objAttrib1.[TextHeight] <= 0 Then objAttrib1.[TextHeight] = 2.5
                    Call readRecord()
                Case 50
                    objAttrib1.[TextRotation] = ToDouble(s_value)
                    Call readRecord()
                Case 71
                    horJustification = CInt(s_value)
                    Call readRecord()
                Case 72
                    verJustification = CInt(s_value)
                    Call readRecord()
                Case 7
                    'Style name
                    If ActiveDoc1.TextStyles.ContainsKey(s_value) Then
                        objAttrib1.TextStyle = ActiveDoc1.TextStyles.Item(s_value)
                    End If
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop

        ' getjus receives the code-72 value as its first argument and the code-71 value as its
        ' second.
        objAttrib1.TextJustification = CInt(getjus(verJustification, horJustification))
        Dim glid As Integer = GetGlID()
        Dim entcolor As AciColor = Ent1._Color

        ' A repeated name keeps the first definition, but every repeat still produces its own
        ' TextObj below.
        If Not MyAttributeCollection.Contains(objAttrib1.[Name]) Then
            objAttrib1.[TypeValue] = GetType(String)
            MyAttributeCollection.Add(objAttrib1, objAttrib1.[Name])
        End If
        ' The rotation is passed in degrees in the Z of a vector, as ReadEntity_Text does, and the
        ' text uses the style keyed by ama.amq.Ge() rather than objAttrib1.TextStyle.
        Dim attText1 As New TextObj(objAttrib1.[InsertPt], 0, glid, Ent1._Layer, entcolor, Ent1.MyLineType, Ent1._LineWeight, ActiveDoc1.TextStyles(ama.amq.Ge()), CType(objAttrib1.[TextHeight], Single), objAttrib1.[Name], New Vector(0, 0, objAttrib1.[TextRotation]), False)
        attText1.AttributeName = objAttrib1.[Name]
        attText1._LineTypeScale = Ent1._LineTypeScale
        If BlockAktif Then Blok1.Objects.Add(attText1.Handle)
        attText1 = Nothing
        objAttrib1 = Nothing
    End Sub

    ''' <summary>
    ''' Maps a pair of justification codes to an AttachmentPointStyle: hj 0, 1 or 2 picks left,
    ''' centre or right, and vj 3, 2 or 1 picks top, middle or bottom; for example (2, 1) gives
    ''' BottomRight. Any pair not handled here returns 0 cast to AttachmentPointStyle, the starting
    ''' value of dtp.
    ''' </summary>
    Private Function getjus(hj As Integer, vj As Integer) As AttachmentPointStyle
        Dim dtp As AttachmentPointStyle
        If hj = 0 AndAlso vj = 3 Then
            dtp = AttachmentPointStyle.TopLeft

        ElseIf hj = 1 AndAlso vj = 3 Then
            dtp = AttachmentPointStyle.TopCenter

        ElseIf hj = 2 AndAlso vj = 3 Then
            dtp = AttachmentPointStyle.TopRight

        ElseIf hj = 0 AndAlso vj = 2 Then
            dtp = AttachmentPointStyle.MiddleLeft

        ElseIf hj = 1 AndAlso vj = 2 Then
            dtp = AttachmentPointStyle.MiddleCenter

        ElseIf hj = 2 AndAlso vj = 2 Then
            dtp = AttachmentPointStyle.MiddleRight

        ElseIf hj = 0 AndAlso vj = 1 Then
            dtp = AttachmentPointStyle.BottomLeft

        ElseIf hj = 1 AndAlso vj = 1 Then
            dtp = AttachmentPointStyle.BottomCenter

        ElseIf hj = 2 AndAlso vj = 1 Then
            dtp = AttachmentPointStyle.BottomRight

        ElseIf hj = 0 AndAlso vj = 0 Then
            dtp = AttachmentPointStyle.Default1

        End If
        ' With vj 0, hj 0 gives Default1 from the chain above, while hj 1 and 2 give TopCenter and
        ' TopRight from this second test.
        If hj = 1 AndAlso vj = 0 Then 'BaseLine
            dtp = AttachmentPointStyle.TopCenter

        ElseIf hj = 2 AndAlso vj = 0 Then
            dtp = AttachmentPointStyle.TopRight
        End If
        Return dtp
    End Function

    ''' <summary>
    ''' Reads an image: insertion point, U and V vectors, the image definition handle converted by
    ''' decode, and the clip boundary vertices. It then builds an Images object whose corners are
    ''' the clip boundary's bounding box, centred on its midpoint.
    ''' </summary>
    Public Sub ReadEntity_image(Ent1 As Line, BlockAktif As Boolean)
        Dim onsol As Vector = New Vector
        Dim kenararigU As Vector = New Vector
        Dim kenararigv As Vector = New Vector
        Dim imageLnk1 As String = Nothing
        Dim x As Double = 0
        Dim verts As New List(Of Vector)
        Call readRecord()

        Do While i_code <> 0
            Select Case i_code
                Case 10
                    onsol.X = ToDouble(s_value)
                    Call readRecord()
                Case 20
                    onsol.Y = ToDouble(s_value)
                    Call readRecord()
                Case 30
                    onsol.Z = ToDouble(s_value)
                    Call readRecord()
                Case 11
                    kenararigU.X = ToDouble(s_value)
                    Call readRecord()
                Case 21
                    kenararigU.Y = ToDouble(s_value)
                    Call readRecord()
                Case 31
                    kenararigU.Z = ToDouble(s_value)
                    Call readRecord()
                Case 12
                    kenararigv.X = ToDouble(s_value)
                    Call readRecord()
                Case 22
                    kenararigv.Y = ToDouble(s_value)
                    Call readRecord()
                Case 32
                    kenararigv.Z = ToDouble(s_value)
                    Call readRecord()
                Case 13
                    Call ToDouble(s_value)
                    Call readRecord()
                Case 23
                    Call ToDouble(s_value)
                    Call readRecord()
                Case 340
                    imageLnk1 = decode(s_value)
                    Call readRecord()
                Case 70
                    Dim imageflag As Integer = CInt(s_value)
                    Call readRecord()
                Case 280
                    Dim cliprecord As Boolean = CBool(s_value)
                    Call readRecord()
                Case 281
                    Dim bright As Short = CShort(s_value)
                    Call readRecord()
                Case 282
                    Dim contrast As Short = CShort(s_value)
                    Call readRecord()
                Case 283
                    Dim fade As Short = CShort(s_value)
                    Call readRecord()
                Case 71 'clipping type
                    Dim j_OrderHoweClipped As Integer = CInt(s_value)
                    Call readRecord()
                Case 91
                    Call readRecord()
                Case 14
                    x = ToDouble(s_value)
                    Call readRecord()
                ' Each code-24 record completes a clip vertex with the X from the latest code 14.
                Case 24
                    verts.Add(New Vector(x, ToDouble(s_value), 0))
                    Call readRecord()

                Case 1001
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop

        Dim nor As Vector
        nor = nor.crossProduct(kenararigU, kenararigv)
        ' Starting values for the bounding box. With no clip vertices they stay as they are, so
        ' the midpoint is (0,0) and the corners lie 1e11 units out.
        Dim Xmin As Double = 100000000000.0
        Dim ymin As Double = 100000000000.0
        Dim Xmax As Double = -100000000000.0
        Dim ymax As Double = -100000000000.0

        For I = 0 To verts.Count - 1
            If verts.Item(I).X < Xmin Then Xmin = verts.Item(I).X
            If verts.Item(I).Y < ymin Then ymin = verts.Item(I).Y

            If verts.Item(I).X > Xmax Then Xmax = verts.Item(I).X
            If verts.Item(I).Y > ymax Then ymax = verts.Item(I).Y

        Next
        ' Example: clip vertices (0,0) and (4,2) give the midpoint (2,1) and corners (-2,-1),
        ' (2,-1), (2,1), (-2,1).
        Dim midpointimg As New Vector((Xmax + Xmin) / 2, (ymax + ymin) / 2, 0)
        Dim tmp(3) As Vector
        tmp(0) = New Vector(Xmin, ymin, 0) - midpointimg
        tmp(1) = New Vector(Xmax, ymin, 0) - midpointimg
        tmp(2) = New Vector(Xmax, ymax, 0) - midpointimg
        tmp(3) = New Vector(Xmin, ymax, 0) - midpointimg
        For I = 0 To verts.Count - 1
            Dim x1 As Double = verts.Item(I).X - midpointimg.X
            Dim y1 As Double = verts.Item(I).Y - midpointimg.Y
            verts.Item(I) = New Vector(x1, y1, 0)
        Next

        Dim glid As Integer = GetGlID()
        Dim entcolor As AciColor = Ent1._Color
        If BlockAktif = True Then glid = 0
        Dim img1RING As Vector() = New Vector(3) {}
        img1RING(0) = New Vector(0, 0, 0)
        img1RING(1) = New Vector(1, 0, 0)
        img1RING(2) = New Vector(1, 1, 0)
        img1RING(3) = New Vector(0, 1, 0)

        Dim img1 As New Images(CLng(glid), midpointimg, tmp, img1RING, Ent1._Layer, 1, activeImage, entcolor, Ent1.MyLineType, Ent1._LineWeight)
        img1._ImageName = imageLnk1
        If BlockAktif Then Blok1.Objects.Add(img1.Handle)
        img1 = Nothing
    End Sub

    ''' <summary>
    ''' Reads an insert and, when attribute entities follow it, those entities and their closing
    ''' record, then builds a BlockInsert for the named block with its position, scale, rotation and
    ''' attribute values.
    ''' </summary>
    Public Sub ReadEntity_Insert(Ent1 As Line, BlockAktif As Boolean)
        Dim j_BasePoint As Vector
        ' An exception shows a message and drops the insert, and the stream is moved on to the
        ' next code-0 record.
        Try
            Dim scale1 As New Vector(1, 1, 1)
            Dim blockname As String = ama.amq.BH()
            Dim inang As Double = 0
            Dim Normal As New Vector(0, 0, 1)
            Dim Propaties1 As New Collection ' first Name than value
            Call readRecord()
            Do While (i_code <> 0)
                Select Case i_code
                    Case 2
                        blockname = s_value
                        Call readRecord()
                    Case 10
                        j_BasePoint.X = ToDouble(s_value)
                        Call readRecord()
                    Case 20
                        j_BasePoint.Y = ToDouble(s_value)
                        Call readRecord()
                    Case 30
                        j_BasePoint.Z = ToDouble(s_value)
                        Call readRecord()
                    Case 41
                        scale1.X = ToDouble(s_value)
                        Call readRecord()
                    Case 42
                        scale1.Y = ToDouble(s_value)
                        Call readRecord()
                    Case 43
                        scale1.Z = ToDouble(s_value)
                        Call readRecord()
                    Case 50
                        inang = ToDouble(s_value)
                        Call readRecord()
                    Case 210
                        Normal.X = ToDouble(s_value)
                        Call readRecord()
                    Case 220
                        Normal.Y = ToDouble(s_value)
                        Call readRecord()
                    Case 230
                        Normal.Z = ToDouble(s_value)
                        Call readRecord()
                    Case 1001
                        Propaties1.Add(s_value)
                        Call readRecord()
                    Case 1000
                        Propaties1.Add(s_value)
                        Call readRecord()
                    Case Else
                        Call readRecord()
                End Select
            Loop
            Propaties1 = Nothing
            Dim attributs As ArrayList = Nothing
            ' When attribute entities follow, the cursor is on a record whose value equals
            ' ama.amq.Jz(). Each ReadAttribute call consumes one attribute, up to the record whose
            ' value equals ama.amq.Jt(); that record's own fields are then skipped to the next
            ' code-0 record.
            If s_value = ama.amq.Jz() Then
                attributs = New ArrayList
                Do Until s_value Is Nothing OrElse s_value = ama.amq.Jt()
                    Dim lastattr As AttributeStructureShort = ReadAttribute()
                    attributs.Add(lastattr)
                Loop
                Call readRecord()

                Do While (i_code <> 0)
                    Call readRecord()
                Loop
            End If

            ' Inserts of blocks named ama.amq.iZ() or ama.amq.JR() are consumed and dropped;
            ' ReadBlock likewise leaves out blocks whose names contain these values.
            If blockname = ama.amq.iZ() Or blockname = ama.amq.JR() Then Return
            Dim glid As Integer = GetGlID()
            Dim entcolor As AciColor = Ent1._Color
            If BlockAktif = True Then glid = 0
            ' Any extrusion other than exactly (0,0,1) moves the base point through Transform and
            ' negates the X and Z scale factors.
            If Normal.X = 0 And Normal.Y = 0 And Normal.Z = 1 Then
                ' nothing to do
            Else
                j_BasePoint = Transform(j_BasePoint, Normal)
                scale1.Z *= -1
                scale1.X *= -1
            End If
            Dim v1 As New Vector(0, 0, inang)
            Dim m_BlockInsert As New BlockInsert(j_BasePoint, scale1, v1, blockname, glid, Ent1._Layer, entcolor, Ent1.MyLineType, Ent1._LineWeight)
            ' When the constructor did not attach a block, the definition is taken from
            ' MyBlokCollection by name; an unknown name leaves blok1 empty.
            If m_BlockInsert.blok1 Is Nothing Then
                If MyBlokCollection.Contains(blockname) Then m_BlockInsert.blok1 = DirectCast(MyBlokCollection.Item(blockname), Block)
            End If

            m_BlockInsert._LineTypeScale = Ent1._LineTypeScale
            If attributs IsNot Nothing Then
                ' Attribute values are keyed by name, so when a name repeats the last value read
                ' wins.
                m_BlockInsert.Attributes = New Dictionary(Of String, AttributeStructureShort)
                For Each att As AttributeStructureShort In attributs
                    m_BlockInsert.Attributes(att.Name) = att
                Next
            End If

            If BlockAktif Then Blok1.Objects.Add(m_BlockInsert.Handle)
            m_BlockInsert = Nothing
        Catch ex1 As Exception
            MsgBox(ex1.Message)
            Do While (i_code <> 0)
                Call readRecord()
            Loop
        End Try
    End Sub

    ''' <summary>
    ''' Returns Basepoint unchanged for the exact normal (0,0,1) and otherwise multiplies it by the
    ''' matrix built by Matrix_OCS.
    ''' </summary>
    Public Function Transform(Basepoint As Vector, Normal1 As Vector) As Vector
        Dim tempResult As Vector
        If Normal1.X = 0 And Normal1.Y = 0 And Normal1.Z = 1 Then
            ' Nothing to do
            tempResult = Basepoint
        Else
            Dim blockMatrix As Matrix3 = Matrix_OCS(Normal1) ' Matrix from WCS to OCS
            tempResult = blockMatrix * Basepoint
        End If
        Return tempResult
    End Function

    ''' <summary>
    ''' Builds a 3x3 matrix from ocsX, ocsY and the normal. The helper axis for ocsX is the world Y
    ''' axis when both the X and Y parts of the normal are smaller than 1/64 (0.015625) in size, and
    ''' the world Z axis otherwise; ocsY comes from the normal and ocsX.
    ''' </summary>
    Private Function Matrix_OCS(ByVal normal As Vector) As Matrix3
        'Transformation matrix used to transform world coordinates into object coordinates.
        normal.norm()
        Dim Ax As Vector = New Vector(0, 1, 0)
        Dim Az As Vector = New Vector(0, 0, 1)
        Dim ocsX As New Vector
        If (Math.Abs(normal.X) < (1 / 64)) AndAlso (Math.Abs(normal.Y) < (1 / 64)) Then
            ocsX = ocsX.crossProduct(Ax, normal)
        Else
            ocsX = ocsX.crossProduct(Az, normal)
        End If
        ocsX.norm()
        Dim ocsY As Vector = ocsX.crossProduct(normal, ocsX)
        ocsY.norm()

        ' The nine values are grouped by coordinate: first the X parts of ocsX, ocsY and the
        ' normal, then their Y parts, then their Z parts.
        Return New Matrix3(ocsX.X, ocsY.X, normal.X, ocsX.Y, ocsY.Y, normal.Y, ocsX.Z, ocsY.Z, normal.Z)
    End Function

    ' parses a number written with the invariant culture, 0 when it is not a number
    Private Function ToDouble(s As String) As Double
        Dim d As Double
        ' Example: "2.5" gives 2.5 and "1e3" gives 1000, while "1,5" and Nothing give 0, because
        ' NumberStyles.Float does not allow group separators.
        If Double.TryParse(s, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, d) Then
            Return d
        End If
        Return 0
    End Function

    ' limits a count given in the file to the items that the remaining lines can still hold
    Private Function FitsInFile(count As Double, linesPerItem As Integer) As Double
        ' Example: 1000 lines in the file with 900 read leave 100; at four lines per item at most
        ' 25 items fit, so a count of 1000000 becomes 25. Past the end of the file the limit is 0,
        ' and a negative count is returned unchanged.
        Dim available As Long = Math.Max(0L, (_char_line - _char_code) \ linesPerItem)
        Return Math.Min(count, CDbl(available))
    End Function

    ''' <summary>
    ''' Parses a hexadecimal handle and returns its value formatted with the format string from
    ''' ama.amq.ja(); text that is not hexadecimal gives "0". Example: "1F" parses to 31 before
    ''' formatting, and sixteen hex digits with the top bit set parse as a negative Long.
    ''' </summary>
    Private Function decode(s As String) As String
        Dim d As Long
        If Long.TryParse(s, System.Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture, d) Then
            Return d.ToString(ama.amq.ja())
        End If
        Return CStr(0)
    End Function

    ''' <summary>
    ''' Reads one dimension style entry into a new DimensionStyle seeded from the style keyed by
    ''' ama.amq.GF() in ActiveDoc1.DimensionTypes, then adds it to MyDimentionStyles under its name.
    ''' Sizes that are negative take the seed style's value, and scales that are zero or negative
    ''' are replaced. Any exception, including a duplicate name rejected by Collection.Add, is shown
    ''' in a message box.
    ''' </summary>
    Public Sub ReadDimentionStyles()
        Try
            Dim defaultDimStyle As DimensionStyle = ActiveDoc1.DimensionTypes.Item(ama.amq.GF())

            Dim tmpDimStyle As New DimensionStyle
            tmpDimStyle.TextStyle = ActiveDoc1.TextStyles.Item(ama.amq.Ge())
            tmpDimStyle.DimArrow1 = defaultDimStyle.DimArrow1
            tmpDimStyle.DimArrow2 = defaultDimStyle.DimArrow2
            tmpDimStyle.LeaderArrow = defaultDimStyle.LeaderArrow
            tmpDimStyle.DimLineColor = defaultDimStyle.DimLineColor
            tmpDimStyle.ExtLineColor = defaultDimStyle.ExtLineColor
            tmpDimStyle.MarkerType = defaultDimStyle.MarkerType
            tmpDimStyle.ExtLineOffset = defaultDimStyle.ExtLineOffset
            tmpDimStyle.ExtLineExtend = defaultDimStyle.ExtLineExtend
            tmpDimStyle.CenterMarkSize = defaultDimStyle.CenterMarkSize
            tmpDimStyle.ArrowSize = defaultDimStyle.ArrowSize
            tmpDimStyle.DimArrow1.Name = defaultDimStyle.DimArrow1.Name
            tmpDimStyle.DimArrow2.Name = defaultDimStyle.DimArrow2.Name
            tmpDimStyle.TextStyle.Name = defaultDimStyle.TextStyle.Name
            tmpDimStyle.TextColor = defaultDimStyle.TextColor
            tmpDimStyle.TextHeight = defaultDimStyle.TextHeight
            tmpDimStyle.DIMJUST = defaultDimStyle.DIMJUST
            tmpDimStyle.DIMTAD = defaultDimStyle.DIMTAD
            tmpDimStyle.TextOffset = defaultDimStyle.TextOffset
            tmpDimStyle.DimLengthUnits = defaultDimStyle.DimLengthUnits
            tmpDimStyle.LengthPrecision = defaultDimStyle.LengthPrecision
            tmpDimStyle.DecimalSeparator = defaultDimStyle.DecimalSeparator
            tmpDimStyle.DimScaleLinear = defaultDimStyle.DimScaleLinear
            tmpDimStyle.DimAngularUnits = defaultDimStyle.DimAngularUnits
            tmpDimStyle.AngularPrecision = defaultDimStyle.AngularPrecision
            tmpDimStyle.DimScaleOverall = defaultDimStyle.DimScaleOverall
            ' Skips to the record whose value equals ama.amq.iz(), where the entry starts, before
            ' reading its codes.
            Do While (s_value IsNot Nothing AndAlso Not (s_value = ama.amq.iz()))
                Call readRecord()
            Loop

            Do While (i_code <> 0)
                Select Case i_code
                    Case 2
                        tmpDimStyle.name = s_value
                        Call readRecord()
                    Case 40
                        tmpDimStyle.DimScaleOverall = ToDouble(s_value)
                        If tmpDimStyle.DimScaleOverall <= 0 Then tmpDimStyle.DimScaleOverall = defaultDimStyle.DimScaleOverall
                        Call readRecord()
                    Case 41
                        tmpDimStyle.ArrowSize = ToDouble(s_value)
                        If tmpDimStyle.ArrowSize < 0 Then tmpDimStyle.ArrowSize = defaultDimStyle.ArrowSize
                        Call readRecord()
                    Case 42
                        tmpDimStyle.ExtLineOffset = ToDouble(s_value)
                        If tmpDimStyle.ExtLineOffset < 0 Then tmpDimStyle.ExtLineOffset = defaultDimStyle.ExtLineOffset
                        Call readRecord()
                    Case 43
                        Call readRecord()
                    Case 44
                        tmpDimStyle.ExtLineExtend = ToDouble(s_value)
                        If tmpDimStyle.ExtLineExtend < 0 Then tmpDimStyle.ExtLineExtend = defaultDimStyle.ExtLineExtend
                        Call readRecord()
                    Case 45
                        Call readRecord()
                    Case 46
                        Call readRecord()
                    Case 140
                        tmpDimStyle.TextHeight = ToDouble(s_value)
                        If tmpDimStyle.TextHeight < 0 Then tmpDimStyle.TextHeight = defaultDimStyle.TextHeight
                        Call readRecord()
                    Case 141
                        tmpDimStyle.CenterMarkSize = ToDouble(s_value)
                        Call readRecord()
                    Case 144
                        tmpDimStyle.DimScaleLinear = ToDouble(s_value)
                        ' Unlike the other sizes, a linear scale that is zero or negative becomes
                        ' 1 rather than the seed style's value.
                        If tmpDimStyle.DimScaleLinear <= 0 Then tmpDimStyle.DimScaleLinear = 1
                        Call readRecord()
                    Case 147
                        tmpDimStyle.TextOffset = ToDouble(s_value)
                        If tmpDimStyle.TextOffset < 0 Then tmpDimStyle.TextOffset = defaultDimStyle.TextOffset
                        Call readRecord()
                    Case 176
                        Dim colorIndex As Integer = CInt(Val(s_value))
                        ' Color indexes are stored as read; dimstyle_deger_isle, in contrast,
                        ' turns a text color of 0 into 256.
                        tmpDimStyle.DimLineColor = New AciColor(CType(colorIndex, Short))

                        Call readRecord()

                    Case 177
                        Dim colorIndex As Integer = CInt(Val(s_value))
                        tmpDimStyle.ExtLineColor = New AciColor(CType(colorIndex, Short))

                        Call readRecord()

                    Case 178
                        Dim colorIndex As Integer = CInt(Val(s_value))
                        tmpDimStyle.TextColor = New AciColor(CType(colorIndex, Short))

                        Call readRecord()

                    Case 179
                        ' Negative precisions are ignored, so the seed style's value stays.
                        If ToDouble(s_value) >= 0 Then tmpDimStyle.AngularPrecision = CShort(ToDouble(s_value))
                        Call readRecord()
                    Case 271
                        If ToDouble(s_value) >= 0 Then tmpDimStyle.LengthPrecision = CShort(ToDouble(s_value))
                        Call readRecord()
                    Case 275
                        tmpDimStyle.DimAngularUnits = CType(ToDouble(s_value), AngleUnitType)
                        Call readRecord()
                    Case 276
                        tmpDimStyle.FractionalType = CType(ToDouble(s_value), FractionFormatType)
                        Call readRecord()
                    Case 277
                        tmpDimStyle.DimLengthUnits = CType(ToDouble(s_value), LinearUnitType)
                        Call readRecord()
                    Case 278
                        ' The value is a character code: 44 gives a comma and 46 a period.
                        tmpDimStyle.DecimalSeparator = Chr(CInt(Val(s_value)))
                        Call readRecord()
                    Case 280
                        tmpDimStyle.DIMJUST = CInt(s_value)
                        Call readRecord()

                    Case 340
                        ' The code-340 handle is not looked up; with or without this code the
                        ' style keyed by ama.amq.Ge() is used.
                        tmpDimStyle.TextStyle = ActiveDoc1.TextStyles.Item(ama.amq.Ge())
                        Call readRecord()
                    Case 341 ' Dimension leader block name handle
                        Call readRecord()

                    Case 342 ' Arrow first block handle
                        Call readRecord()

                    Case 343 ' Arrow second block handle
                        Call readRecord()

                    Case 344 ' Dimension leader block name handle
                        Call readRecord()
                    Case 346

                        Call readRecord()

                    Case 347 ' Arrow block name handle
                        Call readRecord()
                    Case 371
                        tmpDimStyle.DimLineLineweight = CInt(Val(s_value))
                        Call readRecord()

                    Case 372

                        tmpDimStyle.ExtLineLineweight = CType(CInt(Val(s_value)), LineWeight)
                        Call readRecord()
                    Case Else
                        Call readRecord()
                End Select
            Loop
            ' An entry without a code-2 name is not stored; the extra readRecord steps past the
            ' code-0 record that ended it.
            If tmpDimStyle.name Is Nothing Then
                Call readRecord()
                Return
            End If
            ' A style whose lower-case name equals ama.amq.jb() is read but not stored.
            If LCase(tmpDimStyle.name) <> ama.amq.jb() Then MyDimentionStyles.Add(tmpDimStyle, tmpDimStyle.name)
            tmpDimStyle = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Applies one dimension-style value, the current s_value, to DimStyle1 according to code1. It
    ''' does not move the cursor, so the caller reads the next record. Only codes 40 and 178 are
    ''' adjusted: an overall scale that is zero or negative takes the default style's value, and a
    ''' text color of 0 becomes 256.
    ''' </summary>
    Public Sub dimstyle_deger_isle(defaultDimStyle As DimensionStyle, ByRef DimStyle1 As DimensionStyle, code1 As Integer)
        Select Case code1
            Case 3

                Dim nepetunbilmiyorum As String = s_value
            Case 40
                DimStyle1.DimScaleOverall = ToDouble(s_value)
                If DimStyle1.DimScaleOverall <= 0 Then DimStyle1.DimScaleOverall = defaultDimStyle.DimScaleOverall
            Case 41
                DimStyle1.ArrowSize = ToDouble(s_value)
            Case 42
                DimStyle1.ExtLineOffset = ToDouble(s_value)
            Case 44
                DimStyle1.ExtLineExtend = ToDouble(s_value)
            Case 45
                DimStyle1.DimRoundoff = ToDouble(s_value)
            Case 46
                DimStyle1.DimLineExtend = ToDouble(s_value)
            Case 47
                DimStyle1.TolerancesUpperLimit = ToDouble(s_value)
            Case 48
                DimStyle1.TolerancesLowerLimit = ToDouble(s_value)
            Case 49
                DimStyle1.ExtLineFixedLength = ToDouble(s_value)
            Case 73
                DimStyle1.TextInsideAlign = CInt(ToDouble(s_value))
            Case 74
                DimStyle1.TextOutsideAlign = CInt(ToDouble(s_value))
            Case 75
                DimStyle1.ExtLine1Off = CInt(ToDouble(s_value))
            Case 76
                DimStyle1.ExtLine2Off = CInt(ToDouble(s_value))
            Case 77
                DimStyle1.TextVerticalPlacement = CInt(ToDouble(s_value))
            Case 140
                DimStyle1.TextHeight = ToDouble(s_value)
            Case 141
                DimStyle1.CenterMarkSize = ToDouble(s_value)
            Case 143
                DimStyle1.AltUnitsMultiplier = ToDouble(s_value)
            Case 144
                DimStyle1.DimScaleLinear = ToDouble(s_value)
            Case 146
                DimStyle1.TextFractionHeightScale = ToDouble(s_value)
            Case 147
                DimStyle1.TextOffset = ToDouble(s_value)
            Case 148

                DimStyle1.AltUnitsRoundoff = ToDouble(s_value)
            Case 170
                DimStyle1.AltUnitsEnabled = CInt(ToDouble(s_value))
            Case 171
                DimStyle1.AltUnitsLengthPrecision = CInt(ToDouble(s_value))
            Case 172
                DimStyle1.FitDimLineForce = CInt(ToDouble(s_value))
            Case 174
                DimStyle1.FitTextInside = CInt(ToDouble(s_value))
            Case 175
                DimStyle1.FitDimLineInside = CInt(ToDouble(s_value))
            Case 176
                Dim valx1 As Integer = CInt(Val(s_value))
                DimStyle1.DimLineColor = New AciColor(CType(valx1, Short))
            Case 177
                Dim valx1 As Integer = CInt(Val(s_value))
                DimStyle1.ExtLineColor = New AciColor(CType(valx1, Short))
            Case 178
                Dim valx1 As Integer = CInt(Val(s_value))
                If valx1 = 0 Then valx1 = 256
                DimStyle1.TextColor = New AciColor(CType(valx1, Short))
            Case 179
                DimStyle1.AngularPrecision = CShort(ToDouble(s_value))
            Case 271
                DimStyle1.LengthPrecision = CShort(ToDouble(s_value))
            Case 272
                DimStyle1.TolerancesPrecision = CShort(ToDouble(s_value))
            Case 275
                DimStyle1.DimAngularUnits = CType(ToDouble(s_value), AngleUnitType)
            Case 276

                DimStyle1.FractionalType = CType(ToDouble(s_value), FractionFormatType)
            Case 277
                DimStyle1.DimLengthUnits = CType(ToDouble(s_value), LinearUnitType)
            Case 278
                DimStyle1.DecimalSeparator = Chr(CInt(Val(s_value)))

            Case 279
                DimStyle1.FitTextMove = CInt(ToDouble(s_value))
            Case 280
                DimStyle1.DIMJUST = CInt(ToDouble(s_value))
            Case 281

                DimStyle1.DimLine1Off = CInt(ToDouble(s_value))

            Case 282

                DimStyle1.DimLine2Off = CInt(ToDouble(s_value))
            Case 283
                DimStyle1.TolerancesVerticalPlacement = CInt(ToDouble(s_value))
            Case 289

                DimStyle1.FitOptions = CInt(ToDouble(s_value))
            Case 290
                DimStyle1.ExtLineFixed = CInt(ToDouble(s_value))
            Case 294
                DimStyle1.TextDirection = CInt(ToDouble(s_value))
            Case 340

                ' The handle is trimmed before the lookup in d_textstlhndls; an unknown handle
                ' falls back to the style keyed by ama.amq.Ge() in D_TextStyles.
                If d_textstlhndls.Contains(s_value.Trim) Then
                    Dim styleByHandle As TextStylesInfo = d_textstlhndls.Item(s_value.Trim)
                    DimStyle1.TextStyle = styleByHandle
                Else
                    DimStyle1.TextStyle = D_TextStyles.Item(ama.amq.Ge())
                End If

            Case 371
                DimStyle1.DimLineLineweight = CInt(Val(s_value))
            Case 372
                DimStyle1.ExtLineLineweight = CType(CInt(Val(s_value)), LineWeight)
        End Select
    End Sub

    ''' <summary>
    ''' Reads one text style entry up to the next code-0 record and either updates the style of the
    ''' same name in D_TextStyles or creates it. A new style is registered under both its name and
    ''' its code-5 handle. The name and the font name must both be non-empty, otherwise nothing
    ''' changes.
    ''' </summary>
    Public Sub ReadTextStyle()
        Dim tstylename As String = Nothing
        Dim TStylefontname As String = Nothing
        Dim TStylesize As Double = 0.0
        Dim TStylewidth As Double = 0
        Dim TStyleobliqueAngle As Double = 0
        Dim textstylehandle As String = ama.amq.BH()
        Call readRecord()
        Do While (i_code <> 0)
            Select Case i_code
                Case 2
                    tstylename = s_value
                    Call readRecord()
                Case 3
                    TStylefontname = s_value
                    ' A font name whose last four characters, in lower case, equal the value from
                    ' ama.amq.jC() or ama.amq.jc() loses those four characters.
                    If LCase(Right(TStylefontname, 4)) = ama.amq.jC() Or LCase(Right(TStylefontname, 4)) = ama.amq.jc() Then _
                        TStylefontname = Left(TStylefontname, Len(TStylefontname) - 4)
                    Call readRecord()
                Case 4
                    Dim bigFontName As String = s_value
                    Call readRecord()
                Case 5
                    textstylehandle = s_value
                    Call readRecord()
                Case 70
                    Dim flag100 As Integer = CInt(s_value)

                    Call readRecord()
                Case 71
                    Dim flag101 As Integer = CInt(s_value)
                    Call readRecord()

                Case 40
                    TStylesize = ToDouble(s_value)
                    ' Sizes that are zero or negative are stored as 0.
                    If TStylesize <= 0 Then TStylesize = 0
                    Call readRecord()

                Case 41

                    TStylewidth = ToDouble(s_value)
                    ' Width factors outside 0.01 to 100 become 1, and oblique angles outside -85
                    ' to 85 degrees become 0.
                    If TStylewidth < 0.01 OrElse TStylewidth > 100 Then TStylewidth = 1
                    Call readRecord()
                Case 50
                    TStyleobliqueAngle = ToDouble(s_value)
                    If TStyleobliqueAngle < -85 OrElse TStyleobliqueAngle > 85 Then TStyleobliqueAngle = 0
                    Call readRecord()
                Case Else
                    Call readRecord()
            End Select
        Loop

        If Not String.IsNullOrEmpty(tstylename) And Not String.IsNullOrEmpty(TStylefontname) Then
            If D_TextStyles.Contains(tstylename) Then
                Dim TextStylegerge As TextStylesInfo = D_TextStyles.Item(tstylename)
                TextStylegerge.Name = tstylename
                TextStylegerge.FontName = TStylefontname
                TextStylegerge.FontSize = CType(TStylesize, Single)
                Select Case TStylefontname
                    ' Some font names are mapped to the font keyed by ama.amq.Ge() or
                    ' ama.amq.je(); any other name except the Ge() key then gets the suffix from
                    ' ama.amq.cf() before the FontCollections lookup.
                    Case ama.amq.jD()
                        TStylefontname = ama.amq.Ge()
                    Case ama.amq.jd()
                        TStylefontname = ama.amq.Ge()
                    Case ama.amq.jE()
                        TStylefontname = ama.amq.je()
                End Select
                If TStylefontname <> ama.amq.Ge() Then TStylefontname &= ama.amq.cf()
                If FontCollections.Contains(TStylefontname) Then
                    TextStylegerge.SetCadFont.Fontlar = FontCollections.Item(TStylefontname).Fontlar
                End If
                ' A font that is not in FontCollections falls back to the Ge() font, and FontName
                ' is changed to match it.
                If TextStylegerge.SetCadFont.Fontlar Is Nothing Then
                    TextStylegerge.SetCadFont.Fontlar = FontCollections.Item(ama.amq.Ge()).Fontlar
                    TextStylegerge.FontName = ama.amq.Ge()
                End If
            Else
                Dim emptyStyle As New TextStylesInfo
                Dim TextStylegerge As New TextStylesInfo
                TextStylegerge.Name = tstylename
                TextStylegerge.FontName = TStylefontname
                TextStylegerge.FontSize = CType(TStylesize, Single)
                Select Case TStylefontname
                    Case ama.amq.jD()
                        TStylefontname = ama.amq.Ge()
                    Case ama.amq.jd()
                        TStylefontname = ama.amq.Ge()
                    Case ama.amq.jf()
                        TStylefontname = ama.amq.je()

                End Select
                If TStylefontname <> ama.amq.Ge() Then TStylefontname &= ama.amq.cf()
                If FontCollections.Contains(TStylefontname) Then
                    TextStylegerge.SetCadFont.Fontlar = FontCollections.Item(TStylefontname).Fontlar
                End If
                If TextStylegerge.SetCadFont.Fontlar Is Nothing Then
                    TextStylegerge.SetCadFont.Fontlar = FontCollections.Item(ama.amq.Ge()).Fontlar
                    TextStylegerge.FontName = ama.amq.Ge()
                End If
                ' The style is registered by name for ReadEntity_Text and by handle for
                ' dimstyle_deger_isle; the update branch above leaves d_textstlhndls unchanged.
                D_TextStyles.Add(TextStylegerge, tstylename)
                d_textstlhndls.Add(TextStylegerge, textstylehandle)
                TextStylegerge = Nothing
            End If

        End If
    End Sub

End Module
