' Loads a non-binary DXF file into a drawing document, either as the document's own content or,
' when the path contains LAYOUT, as entities gathered under one image entity marked as an external
' reference on the Katmanlayer layer. opendxf seeds default line types and shared references,
' sizes the progress control from the file's line count, then walks the file section by section
' and hands each known section to its reader. The reader, the current record value and the line
' counter live in class fields, so these readers continue from where opendxf leaves the stream.
' Afterwards it closes the streams, builds the external-reference entity in layout mode, resolves
' text styles for line type segments and clears the per-file lookup collections, returning the
' document object it was given.
Imports System.Windows.Forms
Imports AppHelpers
Imports ObjLib
Imports DxfLib.DxfMain
Imports ObjLib.DocumentHost

Namespace DxfLib
Partial Public Class DxfMain
    Dim _currentEntity As New Line
    Private _reader As System.IO.StreamReader
    Private _groupCode As Integer = 0
    Private _recordValue As String = ""
    Private _lastHandle As Long = 0
    ''' <summary>
    ''' Set to the file's total line count before parsing; the main loop stops once _lastHandle
    ''' equals it.
    ''' </summary>
    Private _lineLimit As Long = 1
    ''' <summary>
    ''' Late-bound references, so members such as maximum, Step and CollectionLtypes are resolved at
    ''' run time rather than checked at compile time.
    ''' </summary>
    Private _mainForm, Document, _coordinateToolStrip As Object
    Private _headerLines As List(Of String) = New List(Of String)
    Private _blockLines As List(Of String) = New List(Of String)
    Private BasePoint As Vector
    Private _useOffset As Boolean = False
    ''' <summary>
    ''' Created only in layout mode, and afterwards handed to the external-reference entity as its
    ''' object list.
    ''' </summary>
    Private Entities As List(Of Entity)
    Private _fileTokens As String()
    Private _handleSeen As Boolean
    Private _currentName As String = ""
    Private _currentOwner As String = ""
    Private _defaultTextStyleName As String = ""
    Private _currentBlock As Block
    Private _currentLayer As Layers
    ''' <summary>
    ''' Both collections are cleared at the end of opendxf, so each call starts with empty lookups;
    ''' TextStyleList is looked up by a segment's text style handle and its items expose a name.
    ''' </summary>
    Private EntityGroups As Collection = New Collection
    Private TextStyleList As Collection = New Collection
    Private _isSettingEnabled As Boolean
    Private _defaultColor As AciColor
    Private _activeLayout, Context, _activeLayer, Context2 As Object
    Private _extendedData As Collection = Nothing
    Private GroupNumber As Long = 0
    Private _entityIndex As Integer = 0
    Private _currentSection As String = ""
    Private CurrentHatch As Hatch
    ' DXF section names, markers and default line type names.
    Private Const strEOF As String = "EOF"
    Private Const strSection As String = "SECTION"
    Private Const strHeader As String = "HEADER"
    Private Const strClasses As String = "CLASSES"
    Private Const strTables As String = "TABLES"
    Private Const strBlocks As String = "BLOCKS"
    Private Const strEntities As String = "ENTITIES"
    Private Const strObjects As String = "OBJECTS"
    Private Const strBylayer As String = "BYLAYER"
    Private Const strByBlock As String = "BYBLOCK"
    Private Const strContinuous As String = "CONTINUOUS"
    Private Const strLayout As String = "LAYOUT"
    ' The $DWGCODEPAGE value of files written as UTF-8.
    Private Const strWin1252 As String = "ANSI_1252"
    Private Const TextStyleNameStandart As String = "Standard"
    Private Const Katmanlayer As String = "Katmanlayer"
    Private Const SelectedLayerName As String = "SelectedLayerName"
    Private Const AppName As String = "AppName"

    ''' <summary>
    ''' Returns the same document object passed as MyActivedoc1; ToplamEnt receives the entity
    ''' counter even when reading fails part-way.
    ''' </summary>
    Public Function opendxf(ByVal FileName As String, ByVal myMainForm1 As Object, ByVal MyActivedoc1 As Object, ByVal ToolStripKoordinat1 As Object, ByRef ToplamEnt As Integer, ByVal mapConvert1 As Boolean, ByVal KaynakEpsg1 As Integer, ByVal HedefEpgs1 As Integer) As Object
        CoordinateTransform.IsCustomProjection = mapConvert1
        CoordinateTransform.FromSrid = KaynakEpsg1
        CoordinateTransform.ToSrid = HedefEpgs1
        GroupNumber = DefaultGroupNo
        ' VB GetSetting falls back to True when the stored setting does not exist yet.
        _isSettingEnabled = GetSetting(AppName, "BuyuleCizimAyarlari", "BlyVarsayilanKullan", True)

        If CoordinateTransform.IsCustomProjection Then
            CoordinateTransform.ScaleSource = ActiveMainform1.getmainform
        End If
        _mainForm = myMainForm1
        Document = MyActivedoc1
        Dim flDurumCubugu As Boolean
        Dim collev As Object
        Dim layerColorsL As Collection
        Dim lTypeL As Object
        Dim Dimsty As Dictionary(Of String, DimensionStyle)
        Dim TxtStyleL As Dictionary(Of String, TextStylesInfo)
        Dim layersdic1 As Dictionary(Of String, Layers)

        ' Only an empty line type collection is seeded, with BYLAYER, BYBLOCK and CONTINUOUS given
        ' ids 1 to 3 and stored under their own names as keys, so later lookups by those names
        ' succeed.
        If Document.CollectionLtypes.Count = 0 Then 'varsayılan çizgi tipi ayarlama
            Document.CollectionLtypes.Add()
            Dim sd As New CizgiTipi
            sd.name = strBylayer
            sd.id = 1
            Document.CollectionLtypes.Add(sd, strBylayer)
            sd = New CizgiTipi
            sd.name = strByBlock
            sd.id = 2
            Document.CollectionLtypes.Add(sd, strByBlock)
            sd = New CizgiTipi
            sd.name = strContinuous
            sd.id = 3
            Document.CollectionLtypes.Add(sd, strContinuous)
            Document.CoLayattr = 3
            _entityIndex = 0
        End If
        _defaultColor = New AciColor(256)
        _activeLayout = Document.CollectionLtypes(1)
        Context = Document.AktifLayout.CollectionLayers
        _activeLayer = Document.CollectionLtypes
        Context2 = Document.AktifLayout.CollectionLayers.GetLayer("0")

        flDurumCubugu = False
        _useOffset = False

        ' These references are captured before any section is read and are reassigned to
        ' ActiveDoc1 after a layout import, so what the document holds afterwards is these
        ' captured references.
        collev = ActiveDoc1.CollectionLayouts
        layerColorsL = ActiveDoc1.colleAcilayerColor
        lTypeL = ActiveDoc1.CollectionLtypes
        Dimsty = ActiveDoc1.CollectionDimStyles
        TxtStyleL = ActiveDoc1.CollectionTextStyles
        layersdic1 = ActiveDoc1.AktifLayout.CollectionLayers
        ' Layout mode drops the last 18 characters of the path before opening it and switches on
        ' _useOffset, which later selects the external-reference branch.
        If FileName.Contains(strLayout) Then
            FileName = Left(FileName, FileName.Length - 18)
            _useOffset = True
            Entities = New List(Of Entity)
        End If
        _coordinateToolStrip = ToolStripKoordinat1
        Dim fazla As New System.IO.FileInfo(FileName)
        Dim afilestream As System.IO.Stream = Nothing
        Try
            afilestream = IO.File.Open(FileName, System.IO.FileMode.Open,
                                       System.IO.FileAccess.Read,
                                       System.IO.FileShare.Read)
            If IsBinary(afilestream) Then
                MsgBox(GetStr(37))
            Else
                ' The whole file is read once in code page 1254; if it contains the ANSI_1252
                ' marker the stream is decoded as UTF-8 instead.
                Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(1254)
                If My.Computer.FileSystem.ReadAllText(FileName, System.Text.Encoding.GetEncoding(1254)).Contains(strWin1252) Then
                    enc = System.Text.Encoding.UTF8
                End If
                _lineLimit = System.IO.File.ReadAllLines(FileName).Count()
                ' For a 1000-line file the maximum becomes 1002 and each step covers 100 lines.
                _coordinateToolStrip.maximum = _lineLimit + 2
                _coordinateToolStrip.value = 0
                _coordinateToolStrip.Step = _lineLimit / 10
                _coordinateToolStrip.Style = ProgressBarStyle.Continuous
                _lastHandle = 0
                _reader = New System.IO.StreamReader(afilestream, enc)
                readRecord()
                ' The loop ends when _recordValue becomes Nothing or when _lastHandle reaches the
                ' file's line count, whichever comes first.
                While _recordValue IsNot Nothing
                    ' The EOF marker does not end the loop by itself; the next record is read and
                    ' the Nothing or line-count checks decide when to stop.
                    If _recordValue = strEOF Then
                        readRecord()
                    End If
                    If _lastHandle = _lineLimit Then
                        Exit While
                    End If

                    ' Each known section name goes to its reader and Continue While skips the
                    ' trailing readRecord; every reader except ReadEntities is followed by a
                    ' progress update.
                    If _recordValue = strSection Then
                        readRecord()
                        Select Case _recordValue
                            Case strHeader
                                readHeader()
                                _coordinateToolStrip.value = _lastHandle
                                Continue While
                            Case strClasses
                                readClasses()
                                _coordinateToolStrip.value = _lastHandle
                                Continue While
                            Case strTables
                                readTables()
                                _coordinateToolStrip.value = _lastHandle
                                Continue While
                            Case strBlocks
                                ReadBlocks()
                                _coordinateToolStrip.value = _lastHandle
                                Continue While
                            Case strEntities
                                ReadEntities(flDurumCubugu)
                                Continue While
                            Case strObjects
                                ReadObjects()
                                _coordinateToolStrip.value = _lastHandle
                                Continue While
                            Case Else
                                ' An unknown section name makes the loop skip records until the
                                ' EOF marker or Nothing.
                                Do While _recordValue IsNot Nothing AndAlso _recordValue <> strEOF
                                    readRecord()
                                Loop
                        End Select

                    Else
                        readRecord()
                    End If
                End While
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ToplamEnt = _entityIndex
        ' The progress value is only moved when the counter is below the maximum, keeping it
        ' within the control's range.
        If _lastHandle < _coordinateToolStrip.maximum Then
            _coordinateToolStrip.value = _lastHandle
        End If
        If Not _reader Is Nothing Then
            _reader.Close()
        End If
        If afilestream IsNot Nothing Then
            afilestream.Close()
        End If
        _reader = Nothing
        If _useOffset Then

            ' The Katmanlayer layer is created once per document, with Continuous line type,
            ' ByLayer line weight and a fresh glID taken from the document counter.
            If Document.AktifLayout.CollectionLayers.contains(Katmanlayer) = False Then
                _currentLayer = New Layers()
                _currentLayer.color = New AciColor(1.0F, 1.0F, 1.0F)
                _currentLayer.Name = Katmanlayer
                _currentLayer.LineType = Document.CollectionLtypes.Item("Continuous")
                _currentLayer.Plot = True
                _currentLayer._LineWeight = LineWeight.ByLayer

                Document.glID = Document.glID + 1
                _currentLayer.GlID = Document.glID
                Dim gcH = New Runtime.InteropServices.GCHandle
                ' GCHandle.Alloc keeps the layer reachable by the garbage collector while the
                ' handle exists, and its IntPtr becomes the layer's Handle.
                gcH = Runtime.InteropServices.GCHandle.Alloc(_currentLayer)
                _currentLayer.Handle = Runtime.InteropServices.GCHandle.ToIntPtr(gcH)
                gcH = Nothing
                Document.aktiflayout.CollectionLayers.Add(Katmanlayer, _currentLayer)
                _currentLayer.LineKalinlikAyarla(_currentLayer._LineWeight)
            End If

            Dim katman As Layers
            Dim linetype As CizgiTipi
            katman = Document.AktifLayout.CollectionLayers.Item(Katmanlayer)
            linetype = Document.CollectionLtypes.Item(strBylayer)
            Dim blockid As Integer
            Dim clr As AciColor
            Dim blkEntity As Entity
            Dim ortam As Vector
            ' The image is centred on the negated origin of the drawing extents, with corners 100
            ' units away on each axis; with origin (10, 20, 0) the centre is (-10, -20, 0) and the
            ' corners run from (-110, -120) to (90, 80).
            ortam = CType(Document.AktifLayout.drawingExtents.Origin, Vector) * -1
            blockid = GetGlID()
            clr = New AciColor(256)
            blkEntity = New Images(blockid, ortam,
                                      {ortam + New Vector(-100, -100, 0),
                                      ortam + New Vector(100, -100, 0),
                                      ortam + New Vector(100, 100, 0),
                                      ortam + New Vector(-100, 100, 0)},
                                      {New Vector(-1, -1, 0),
                                      New Vector(1, -1, 0),
                                      New Vector(1, 1, 0),
                                      New Vector(-1, 1, 0)}, katman, 1, FileName, clr, linetype, LineWeight.ByBlock)
            CType(blkEntity, Images).FixRatio = True
            CType(blkEntity, Images)._ImageName = FileName
            blkEntity.TypeAlt = EntityType.ExternalReference
            CType(blkEntity, Images).ext_ref_obj_list = Entities
            ' Each imported entity is removed from its layer's entity collection by handle, so it
            ' stays reachable only through the external-reference entity's list.
            For Each ent In Entities
                ent._Layer.CollectionEntities.Remove(ent.Handle)
            Next
            '  dictionary tiplerini geri yükle
            ActiveDoc1.CollectionLayouts = collev
            ActiveDoc1.colleAcilayerColor = layerColorsL
            ActiveDoc1.CollectionLtypes = lTypeL
            ActiveDoc1.CollectionDimStyles = Dimsty
            ActiveDoc1.CollectionTextStyles = TxtStyleL
            ActiveDoc1.AktifLayout.CollectionLayers = layersdic1
        End If
        _useOffset = False
        'tüm linetypların segmentlerindeki enumların texstyle değerlerini burada set et

        For Each ltype As CizgiTipi In Document.CollectionLtypes
            Dim mycol As New Collection
            For Each seg As CizgiTipiSegType In ltype.segments
                If seg.type = 2 Or seg.type = 4 Then
                    If seg.textstylehandle IsNot Nothing Then
                        If TextStyleList.Contains(seg.textstylehandle) Then
                            Dim ts As Object = TextStyleList(seg.textstylehandle)
                            seg.TextStyle = ActiveDoc1.CollectionTextStyles.Item(ts.name)
                        Else

                            seg.TextStyle = ActiveDoc1.CollectionTextStyles(TextStyleNameStandart)
                        End If
                    Else
                        seg.TextStyle = ActiveDoc1.CollectionTextStyles(TextStyleNameStandart)
                    End If
                    mycol.Add(seg)
                Else
                    mycol.Add(seg)
                End If
            Next
            ltype.segments = mycol
            mycol = Nothing
        Next
        If ActiveMainform1.dlgProperty IsNot Nothing Then
            ' The property dialog refreshes its selection only when the active layout holds a
            ' layer keyed SelectedLayerName.
            If ActiveDoc1.AktifLayout.CollectionLayers.ContainsKey(SelectedLayerName) Then
                ActiveMainform1.dlgProperty.doselect()
            End If
        End If
        EntityGroups.Clear()
        TextStyleList.Clear()
        Return Document
    End Function
End Class
End Namespace
