Imports System.IO
Imports System.Text
Imports ObjLib
Imports ObjLib.DocumentHost
Imports System.Drawing

Namespace DxfLib
Partial Public Class DxfMain


    'Handling ATTRIB entities
    'returns the description of a text tag
    Public Function ReadAttribute(ByVal BlockAktif As Boolean) As AttributeStructure
        ' Parses an ATTRIB entity, keeps one shared AttributeStructure per name in
        ' Document.InstalledBlocks with the latest insert point, and returns the structure built
        ' from this record.
        Dim attribute As New AttributeStructure
        readRecord()
        ' Skips everything before the first subclass marker (group 100). If the entity ends first,
        ' the loop stops on group 0 and nothing is parsed.
        While _groupCode <> 100 AndAlso _groupCode <> 0
            readRecord()
        End While
        ' Moves past the subclass marker so the field loop starts on the first real group. Any
        ' later group 100 records fall to Case Else.
        If _groupCode = 100 Then
            readRecord()
        End If
        ' Each branch reads exactly one record, so the loop always advances and ends on the next
        ' entity's group 0, which stays current for the caller.
        While _groupCode <> 0
            Select Case _groupCode
                Case 1 'default value
                    attribute.DefaultValue = _recordValue
                    readRecord()
                Case 2 'owning block name
                    ' Takes the value's bytes in the system default code page and reads them back
                    ' as UTF-8, so the stored name can differ from the raw record when it holds
                    ' non-ASCII characters.
                    attribute.Name = System.Text.Encoding.UTF8.GetString(System.Text.Encoding.Default.GetBytes(_recordValue.ToString))
                    readRecord()
                Case 10
                    attribute.InsertPt.X = ParseDouble(_recordValue)
                    readRecord()
                Case 20
                    attribute.InsertPt.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 70
                    Dim attributeFlags As Integer = CInt(_recordValue)
                    readRecord()
                Case Else
                    readRecord()
            End Select
        End While
        ' The first attribute seen under a name is registered with a String value type. Later
        ' records with the same name reuse that entry.
        If Document.InstalledBlocks.Get(attribute.Name) = False Then
            attribute.TypeValue = GetType(String)
            Document.InstalledBlocks.Add(attribute, attribute.Name)
        End If
        ' Fetches the stored entry, which may be one added earlier, not the structure just parsed.
        Dim Attrib As AttributeStructure = CType(Document.InstalledBlocks.Get(attribute.Name), AttributeStructure)
        ' Only the insert point is taken from this record; Type and TypeValue are not read from it,
        ' so the stored entry keeps its own.
        Attrib.InsertPt = attribute.InsertPt

        ' Removes the entry and adds it again under the same key, so the updated insert point
        ' replaces the stored one.
        Document.InstalledBlocks.Remove(attribute.Name)
        Document.InstalledBlocks.Add(Attrib, attribute.Name)

        ' The returned value is the freshly parsed record, not the stored entry, so a DefaultValue
        ' read here is not copied into an entry that already existed.
        ReadAttribute = attribute
    End Function


    'skips an MLINE entity
    Public Sub ReadMLine()
        ' Reads before it tests, so the record current on entry is discarded. If that record is
        ' already group 0, nothing is consumed.
        While _groupCode <> 0
            readRecord()
            Select Case _groupCode
                Case 2
                Case 3

            End Select
        End While
    End Sub


    'loads the image of an IMAGEDEF and assigns its path to the images that use it
    Public Sub readimagedef()
        ' imagehandle links this definition to image entities, reactor records its owner, and
        ' imageName ends up as the path used for loading and lookup.
        Dim imagehandle As String = Nothing
        Dim reactor As String = Nothing
        Dim imageName As String = Nothing

        readRecord()
        While _groupCode <> 0
            Select Case _groupCode
                Case 5
                    ' Handles are stored as decimal strings, the same form compared against entity
                    ' image names at the end.
                    imagehandle = HexToDecimalString(_recordValue)
                    readRecord()
                Case 1
                    imageName = DecodeUnicodeEscapes(_recordValue)
                    readRecord()
                Case 10
                    Dim retVal1 As Double = ParseDouble(_recordValue)
                    readRecord()
                Case 20
                    Dim retVal1 As Double = ParseDouble(_recordValue)
                    readRecord()
                Case 11
                    Dim retVal1 As Double = ParseDouble(_recordValue)
                    readRecord()
                Case 21
                    Dim retVal1 As Double = ParseDouble(_recordValue)
                    readRecord()

                Case 102
                    ' Inside the reactor group only the first 330 pointer is kept. The inner loop
                    ' runs to the closing 102 record.
                    If _recordValue = "{ACAD_REACTORS" Then
                        readRecord()
                        While _groupCode <> 102
                            If _groupCode = 330 Then
                                If String.IsNullOrEmpty(reactor) Then
                                    reactor = HexToDecimalString(_recordValue)
                                End If
                            End If

                            readRecord()
                        End While
                    End If
                    ' Consumes the closing 102. For a 102 group other than reactors, it consumes
                    ' that 102 record itself.
                    readRecord()

                Case 281 '*
                    Dim imageVisibility As Integer = CInt(_recordValue) 'ImageVisibility
                    readRecord()
                Case 330
                    ' A 330 outside the reactor group overwrites any reactor taken from inside it.
                    reactor = HexToDecimalString(_recordValue)
                    readRecord()
                Case Else


                    readRecord()
            End Select
        End While
        ' A definition that names an owner but carries no handle cannot be matched to entities, so
        ' parsing stops with an exception.
        If Not reactor Is Nothing AndAlso imagehandle Is Nothing Then
            Throw New NullReferenceException()
        End If
        Dim imagetexture As Bitmap = Nothing

        ' Images are cached by path. Only the first definition using a path loads a bitmap and
        ' requests a texture ID.
        If ActiveDoc1.InstalledImages.Get(imageName) = False Then
            ' When the full path does not exist, the bare file name is tried relative to the
            ' working directory. If neither exists, nothing is loaded or cached, but the loop
            ' below still renames entities to the original path.
            If Not File.Exists(imageName) Then
                If File.Exists(Path.GetFileName(imageName)) Then
                    imageName = Path.GetFileName(imageName)
                    imagetexture = New Bitmap(imageName)
                End If
            Else
                imagetexture = New Bitmap(imageName)
            End If

            If imagetexture IsNot Nothing Then

                Dim newInstalledImage As New InstalledImageStructure
                newInstalledImage.imageName = imageName
                ' Rotate180FlipX is the same as a vertical flip. It is applied once, before
                ' caching, so cached images are not flipped again.
                imagetexture.RotateFlip(RotateFlipType.Rotate180FlipX)
                newInstalledImage.image = imagetexture
                Dim textureid = GetTextureID()
                newInstalledImage.ID = textureid
                ActiveDoc1.InstalledImages.Add(newInstalledImage, newInstalledImage.imageName)
                ObjLib.ImageForm.LoadTexture(imagetexture, textureid)
                activeImage = newInstalledImage.imageName
                imagetexture = Nothing
                newInstalledImage = Nothing

            End If

        Else


            ' A cached image is reloaded as a texture under its existing ID rather than a new one.
            imagetexture = ActiveDoc1.InstalledImages.Get(imageName).image
            ObjLib.ImageForm.LoadTexture(imagetexture, ActiveDoc1.InstalledImages.Get(imageName).ID)
            activeImage = imageName
            imagetexture = Nothing
        End If


        ' Image entities read earlier hold the definition's decimal handle in _ImageName, so those
        ' entities must be parsed before this definition for the path to reach them.
        For Each glImage As Images In EntityGroups 'assigns path to each wipeout image in the list
            If glImage._ImageName = imagehandle Then
                glImage._ImageName = imageName
            End If
        Next
    End Sub

    'temporary reading of SPATIAL_FILTER
    Public Sub readspatialfilter()
        ' Holds the latest group 10 X until a group 20 arrives, so vertices depend on 10 preceding
        ' 20 in the file.
        Dim ptCoordx As Double
        Dim lineptlist As New List(Of PolylineVertex)
        readRecord()
        While _groupCode <> 0
            Select Case _groupCode
                Case 5
                    Dim handle As String = HexToDecimalString(_recordValue)
                    readRecord()
                Case 70
                    Dim filterFlags As Integer = CInt(_recordValue)
                    readRecord()
                Case 10
                    ptCoordx = ParseDouble(_recordValue)
                    readRecord()
                Case 20
                    ' Each group 20 completes one vertex at Z 0. A 20 without a fresh 10 reuses
                    ' the previous X, or 0 for the first vertex.
                    Dim ptCoordY As Double = ParseDouble(_recordValue)

                    Dim liner As New PolylineVertex
                    liner.Location = New Vector(ptCoordx, ptCoordY, 0)
                    lineptlist.Add(liner)

                    readRecord()
                Case Else
                    readRecord()
            End Select
        End While
        ' The clip boundary is always placed on layer "0".
        Dim layer = Document.Layers._Layers.Get("0")
        ' Colour 256 is the DXF ACI code for ByLayer. The line type is taken from index 1 of
        ' Document.LineTypes.
        Dim clipBoundary = CType(New PolyLineObj(EntityType.PolyLine, GetGlID, lineptlist.ToArray, True, layer, New AciColor(256), False, Document.LineTypes(1), (-1)), Entity)
        clipBoundary._LineTypeScale = 1
        ' TypeAlt marks the polyline as a spatial filter, not an ordinary drawing polyline.
        clipBoundary.TypeAlt = EntityType.SPATIAL_FILTER
    End Sub

    Public Sub ReadBlocks()
        readRecord()
        ' Stops at ENDSEC or when the value is empty, since VB treats Nothing and "" as equal in
        ' string comparison. Only the value is tested, not the group code.
        While (_recordValue <> "ENDSEC") And (_recordValue <> Nothing)
            Select Case _recordValue
                Case "BLOCK"
                    ' ReadBlock returns positioned after the block's ENDBLK handling, so the
                    ' dispatch loop continues from there.
                    ReadBlock()
                Case Else
                    readRecord()
            End Select
        End While

    End Sub
    'returns a block and all its entities
    Public Sub ReadBlock()
        readRecord()
        ' _currentBlock is the block that ReadEntity(True) callers append handles to. A fresh one
        ' is made only when no block is in progress.
        If _currentBlock Is Nothing Then
            'create a temporary block and start defining it
            _currentBlock = New Block
            While _groupCode <> 0
                Select Case _groupCode
                    Case 1
                        readRecord()
                    Case 2
                        _currentBlock.Name = _recordValue
                        readRecord()
                    Case 3
                        readRecord()
                    Case 5
                        readRecord()
                    Case 8
                        readRecord()
                    Case 10
                        _currentBlock.Origin.X = ParseDouble(_recordValue)
                        readRecord()
                    Case 20
                        _currentBlock.Origin.Y = ParseDouble(_recordValue)
                        readRecord()
                    Case 30
                        _currentBlock.Origin.Z = ParseDouble(_recordValue)
                        readRecord()
                    Case 70
                        readRecord()
                    Case Else
                        'we're not ready for this so ignore it
                        readRecord()
                End Select
            End While

            If _currentBlock.Name IsNot Nothing Then
                ' Model and paper space blocks are never registered, but their entities are still
                ' read into the temporary block below.
                If Not _currentBlock.Name.Contains("*Model_Space") And Not _currentBlock.Name.Contains("*Paper_Space") Then
                    ' On a duplicate name the first definition stays registered and this one's
                    ' entities go only to the discarded temporary block.
                    If Document.InstalledBlocks.Get(_currentBlock.Name) = False Then
                        Dim gl_ID = GetGlID()
                        _currentBlock.ID = gl_ID
                        Document.InstalledBlocks.Add(_currentBlock, _currentBlock.Name)  'else block with the same name exist !
                    End If
                End If
            Else
                ' A block with no group 2 is still registered, with a new ID and a Nothing key.
                Dim gl_ID = GetGlID()
                _currentBlock.ID = gl_ID
                Document.InstalledBlocks.Add(_currentBlock, _currentBlock.Name)
            End If

            ' ReadEntity must advance the reader on every call, or this loop never reaches ENDBLK.
            While (_recordValue <> "ENDBLK") And (_recordValue <> Nothing)
                ReadEntity(True)
            End While
            ' Clearing the field lets the next BLOCK start a new definition. Block-mode entity
            ' readers need it set while they run.
            _currentBlock = Nothing 'destroy temporary block

        Else
            ' With a block already in progress, the header is only skipped and no entities are
            ' read here.
            While _groupCode <> 0
                Select Case _groupCode
                    Case 1
                        readRecord()
                    Case 2
                        readRecord()
                    Case 3
                        readRecord()
                    Case 5
                        readRecord()
                    Case 8
                        readRecord()
                    Case 10
                        readRecord()
                    Case 20
                        readRecord()
                    Case 30
                        readRecord()
                    Case 70
                        readRecord()
                    Case Else
                        readRecord()
                End Select
            End While
        End If
    End Sub
    'returns misc. entity
    Public Sub ReadUnknownEnt()

        ' Like ReadMLine, discards records through to the next group 0, which is left current.
        While _groupCode <> 0
            readRecord()
            'ignore the record
            Select Case _groupCode 'for debugging convenience only
                Case 2  'SEE DWG EDS
                Case 3
            End Select
        End While
    End Sub
    ''' <summary>
    '''  line reading
    ''' </summary>
    ''' <param name="Ent1"></param>
    ''' <param name="BlockAktif"></param>
    Public Sub ReadEntity_Line(ByVal Ent1 As Line, ByVal BlockAktif As Boolean)
        ' Starts from the record after the LINE marker. Missing coordinates stay at the Vector
        ' defaults.
        readRecord()
        Dim ptStart As New Vector
        Dim ptEnd As New Vector
        While _groupCode <> 0
            Select Case _groupCode
                Case 10
                    ptStart.X = ParseDouble(_recordValue)
                    readRecord()
                Case 20
                    ptStart.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 30
                    ptStart.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 11
                    ptEnd.X = ParseDouble(_recordValue)
                    readRecord()
                Case 21
                    ptEnd.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 31
                    ptEnd.Z = ParseDouble(_recordValue)
                    readRecord()

                Case 39

                    ' Thickness is parsed but not kept.
                    ParseDouble(_recordValue) 'member of PLINE Vertex
                    readRecord()
                Case 1001 'Krokimodule
                    ' _extendedData is a class field that is created once and never cleared here,
                    ' so values from several entities pile up in it.
                    If _extendedData Is Nothing Then
                        _extendedData = New Collection
                    End If
                    'introduces appid 1001-1070 strings right after line
                    readRecord()

                Case 1000
                    ' Group 1000 strings and 1040 reals are appended in file order as raw text.
                    _extendedData.Add(_recordValue)
                    readRecord()
                Case 1040
                    _extendedData.Add(_recordValue)
                    readRecord()
                Case Else
                    'we're not ready for this, but we need to read past it
                    readRecord()
            End Select
        End While
        Dim glID As Integer = GetGlID()
        Dim CizgininRengi As AciColor = Ent1._Color
        ' Block members get handle 0. The fresh ID from GetGlID is dropped.
        If BlockAktif Then
            glID = 0
        End If
        ' The projection applies to all top-level lines. Inside a block it applies only in offset
        ' mode.
        If (Not BlockAktif Or _useOffset) AndAlso AppHelpers.CoordinateTransform.IsCustomProjection Then
            ptStart = AppHelpers.CoordinateTransform.TransformCoordinate(ptStart)
            ptEnd = AppHelpers.CoordinateTransform.TransformCoordinate(ptEnd)
        End If

        Dim Line11 As New Line(ptStart, ptEnd, 1, glID, Ent1._Layer, CizgininRengi, Ent1.MyLineType, Ent1._LineWeight)
        Line11._LineTypeScale = Ent1._LineTypeScale
        If BlockAktif = False Then
            Line11.GroupNo = GroupNumber
        End If
        ' In offset mode the base point is subtracted after projection; for example, BasePoint
        ' (900, 400) gives MoveEnd(-900, -400, 0). Only offset-mode lines are added to Entities.
        If _useOffset = True Then
            Line11.MoveEnd(-BasePoint.X, -BasePoint.Y, 0)
            Entities.Add(Line11)
        End If

        ' Block members are regenerated and bounded before their handle is recorded in
        ' _currentBlock, which must be set by ReadBlock.
        If BlockAktif = True Then
            Line11.regen()
            Line11.BBoxupdate()
            _currentBlock.Objects.Add(Line11.Handle)

        Else
            ' Outside blocks, a nonzero UCS world offset is subtracted in XY only.
            If Document.Layout.UCSActive.WorldcoordOffset.Length <> 0 Then
                Line11.MoveEnd(-Document.Layout.UCSActive.WorldcoordOffset.X, -Document.Layout.UCSActive.WorldcoordOffset.Y, 0)
            End If

        End If


        ' Only top-level lines are tagged with the current group number.
        If BlockAktif = False Then
            Line11.GroupNo = GroupNumber
        End If
        Line11 = Nothing

    End Sub



End Class
End Namespace
