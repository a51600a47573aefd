' Reads and writes a sectioned binary drawing file through the Visual Basic file-number API.
' SaveFile writes the sections one after another into a new file. OpenFile and OpenFile_into_doc
' first skip two leading blocks. They then read an Integer tag and hand the following bytes to the
' matching section reader, until an unknown tag or the end of the file. Before reading, the
' per-section collections are created and shared with the readers through BolumTablolariniBagla;
' afterwards they are all set to Nothing, so one open call must finish before another starts.
' OpenFile then applies the first page and the map values to the active document, while
' OpenFile_into_doc moves the read entities onto same-named layers of the target document.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Partial Public Class SaveFileClass1
    ''' <summary>
    ''' Set only by OpenFile; progressBaraEkle advances it as sections are read.
    ''' </summary>
    Dim ProgBar As ProgressBar
    ''' <summary>
    ''' Created anew by each open call before the tables are linked, filled by open_textstyles keyed
    ''' by the style id as text, and set to Nothing once reading ends.
    ''' </summary>
    Dim textStyleCollection As Collection
    Dim LinetypeCollection As Collection
    Dim AttributesCollection As Collection
    Dim BlocksCollection As Collection
    Dim dimstyllerCollection As Collection
    Dim LayersCollection As Collection
    Dim multilinestyllerCollection As Collection
    Dim imageStyleCollection As Collection
    Dim layerstyllerCollection As Collection
    Dim layers2Collection As Collection
    Dim Entitiescollection As Collection
    Dim PagesCollection As Collection
    Dim extraCollection1 As Collection
    Dim extraCollection2 As Collection
    Dim Doc1 As Object
    ''' <summary>
    ''' False for OpenFile and True for OpenFile_into_doc; when True, open_textstyles keeps the read
    ''' styles out of the document's style list.
    ''' </summary>
    Dim openFileInDoc As Boolean
    Dim Page As SayfaStructure
    ''' <summary>
    ''' OpenFile copies this value and the next two onto the active page's map after all sections
    ''' are read.
    ''' </summary>
    Dim MapAngle As Vector
    Dim MapLocation As Vector
    Dim MapScale As Vector
    Dim opennewFile As Boolean
    ''' <summary>
    ''' Set by OpenFile_into_doc; the part after its first "|" becomes the default value of the
    ''' attribute added to each moved entity, so the value must contain a "|".
    ''' </summary>
    Dim ProgresKatmanAdi As String
    Dim Layer As Entity
    Dim openFileIsDocProjectPart1 As Boolean
    ''' <summary>
    ''' OpenFile hands this to the document only when its TipProjeAdi is not Nothing.
    ''' </summary>
    Dim ProjeBilgi As New ProjeBilgiTip()
    Public mlStyle As MultilineStructure

    ''' <summary>
    ''' Two length-prefixed blocks precede the first section tag. They are read only to move the
    ''' file position past them. A file that fails on them is closed and its error goes on.
    ''' </summary>
    Private Sub BasBloklariniAtla(ByVal q As Integer)
        Try
            Dim aa As Integer
            FileGet(q, aa)
            Dim catinb() As Byte
            ' aa is used as the array's upper bound, so the array holds aa + 1 bytes; checking
            ' first stops a corrupt length from sizing a buffer larger than the rest of the file.
            EnsureBufferFits(q, aa)
            ReDim catinb(aa)
            ' With ArrayIsDynamic False, no array descriptor is read, so exactly the array's
            ' length in bytes is consumed.
            FileGet(q, catinb, , False, False)
            Dim readedVariableLenght As Integer
            FileGet(q, readedVariableLenght)
            EnsureBufferFits(q, readedVariableLenght)
            Dim buffer(readedVariableLenght) As Byte
            FileGet(q, buffer, , False, False)
        Catch
            FileClose(q)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Treats upperBound as a ReDim bound (upperBound + 1 bytes) and compares it with the bytes
    ''' left, LOF - Seek + 1, because Seek gives the 1-based position of the next byte. Example: a
    ''' 100-byte file at Seek 91 has 10 bytes left, so a bound of 9 passes and 10 throws. A bound of
    ''' -1 (empty array) passes even at the end of the file, and lower values throw. CLng keeps the
    ''' + 1 from overflowing at Integer.MaxValue.
    ''' </summary>
    Private Sub EnsureBufferFits(ByVal Fileno As Integer, ByVal upperBound As Integer)
        If upperBound < -1 OrElse CLng(upperBound) + 1 > LOF(Fileno) - Seek(Fileno) + 1 Then
            Throw New System.IO.InvalidDataException()
        End If
    End Sub

    Public Sub SaveFile(ByVal FileName As String, ByVal Doc1 As Object, ByVal SaveOnlyLayerName As String, ByVal _saveSelected As Boolean)
        ActiveDoc1 = Doc1
        saveOnlySelected = _saveSelected
        Dim outFile As Integer = FreeFile()
        ' Binary mode writes over existing bytes without shortening the file, so deleting first
        ' keeps a shorter save from leaving old bytes at the end.
        System.IO.File.Delete(FileName)
        FileSystem.FileOpen(outFile, FileName, OpenMode.Binary)
        ' The sections go in the order OpenFile reads them (SaveFileClass0.SaveFile's sequence). The
        ' first failure shows its message and stops, leaving only the sections written so far.
        Dim bolumler As Action() = {
            Sub() save_header(outFile),
            Sub() save_Header2(outFile, Doc1),
            Sub() save_pages(outFile, Doc1),
            Sub() save_textstyles(outFile, Doc1),
            Sub() save_linetypes(outFile, Doc1),
            Sub() save_layers(outFile, Doc1, SaveOnlyLayerName),
            Sub() save_attributes(outFile, Doc1),
            Sub() save_multilinestyles(outFile, Doc1),
            Sub() save_image_styles(outFile),
            Sub() save_blocks(outFile, Doc1),
            Sub() save_dimention_styles(outFile),
            Sub() save_textures(outFile),
            Sub() save_entities(outFile, SaveOnlyLayerName)}
        For Each bolum In bolumler
            Try
                bolum()
            Catch EX As Exception
                MsgBox(EX.Message)
                Exit For
            End Try
        Next
        ' Reached even after a failed section, because the loop catches every exception.
        FileSystem.FileClose(outFile)
    End Sub

    ''' <summary>
    ''' The section readers of the partial pieces fill and look up the by-id tables under names of
    ''' their own; every name of one table is pointed at the collection made here, so the entity
    ''' readers find the layers, line types, blocks, pages and styles that the section readers filled.
    ''' </summary>
    Private Sub BolumTablolariniBagla()
        ' The other tables must already exist when this runs: each assignment copies the reference
        ' held at this moment, so a collection created later would not be seen under the other
        ' names.
        PagesCollection = New Collection
        BlocksCollection = New Collection
        textStyles = textStyleCollection
        styles_1510 = textStyleCollection
        Objects = LinetypeCollection
        a = LinetypeCollection
        linetypetable = LinetypeCollection
        Linetyps_1510 = LinetypeCollection
        CizgiTipleri = LinetypeCollection
        CizgiTipileri = LinetypeCollection
        lineTypes = LinetypeCollection
        c = LayersCollection
        Layertable = LayersCollection
        Layers_1510 = LayersCollection
        Layerler = LayersCollection
        LayerList = LayersCollection
        Layers = LayersCollection
        BGCollection = PagesCollection
        D = PagesCollection
        BlockCollection = BlocksCollection
        Blockstable = BlocksCollection
        Blocks_1510 = BlocksCollection
        BlockNames = BlocksCollection
        blocks = BlocksCollection
        m_Blocks = BlocksCollection
        dimensionStyles = dimstyllerCollection
        dimstyles_1510 = dimstyllerCollection
        multilineStyles = multilinestyllerCollection
        imageStyles = imageStyleCollection
    End Sub

    ''' <summary>
    ''' Loads a file into Doc1 as the whole drawing, showing progress by bytes read.
    ''' </summary>
    Public Sub OpenFile(ByVal FileName As String, ByVal Doc1 As Object, ByVal ProgresBar As ProgressBar)
        ActiveDoc1 = Doc1
        Me.opennewFile = False
        Dim fileLenght As Long
        Dim q As Integer
        Dim s As Integer
        q = FreeFile()
        textStyleCollection = New Collection
        LinetypeCollection = New Collection
        LayersCollection = New Collection
        multilinestyllerCollection = New Collection
        imageStyleCollection = New Collection
        dimstyllerCollection = New Collection
        BolumTablolariniBagla()
        fileLenght = FileLen(FileName)
        ' The bar counts bytes, so readers can call progressBaraEkle with the byte counts they
        ' consume.
        ProgresBar.Maximum = fileLenght
        ProgresBar.Visible = True
        ProgresBar.Value = 0
        ProgBar = ProgresBar
        Dim t As Integer = 0
        Dim yazilacaksayi As Integer = 0
        FileOpen(q, FileName, OpenMode.Binary)
        Dim deserializedSayfa As Dictionary(Of String, SayfaStructure)
        ' Outside the Try, so a failure here closes the file and passes the exception to the
        ' caller without a message box.
        BasBloklariniAtla(q)
        Try
            ' Each section starts with an Integer tag. An unknown tag ends reading, and tags 21
            ' and 22 consume nothing more. Any exception also ends reading: its message is shown,
            ' whatever was loaded before it is kept and the file is still closed.
            Do While Not EOF(q)
                If EOF(q) Then Exit Do
                ' Each reader must leave the position at the next section's tag, or the next
                ' Integer read here is taken as the tag.
                FileGet(q, t)
                s += 1
                Select Case t
                    Case 23
                        Call open_header2(q)
                    Case 4
                        Call open_pages(q, Doc1)
                    Case 5
                        Call open_textstyles(q, Doc1)
                    Case 10
                        Call open_linetypes(q, Doc1)
                    Case 11
                        Call open_multilinestyles(q, Doc1)
                    Case 12
                        Call open_image_styles(q, Doc1)
                    Case 13
                        Call open_dim_styles(q)
                    Case 20
                        Call open_layers(q)
                    Case 25
                        Call open_layers2(q, Doc1)
                    Case 15
                        Call open_attributes(q)
                    Case 14
                        Call open_Blocks(q, Doc1)
                    ' These tags carry no payload; the loop goes straight on to the next tag.
                    Case 21, 22
                    Case 100
                        Call open_entities(q)
                    Case Else
                        Exit Do
                End Select
            Loop
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        FileClose(q)
        ProgresBar.Visible = False
        ' The linked names still point at the filled collections; only these fields are cleared,
        ' and the next open call creates fresh ones.
        textStyleCollection = Nothing
        LinetypeCollection = Nothing
        LayersCollection = Nothing
        multilinestyllerCollection = Nothing
        AttributesCollection = Nothing
        BlocksCollection = Nothing
        dimstyllerCollection = Nothing
        layerstyllerCollection = Nothing
        layers2Collection = Nothing
        Entitiescollection = Nothing
        PagesCollection = Nothing
        extraCollection1 = Nothing
        extraCollection2 = Nothing
        imageStyleCollection = Nothing
        ActiveDoc1.drawPage()
        deserializedSayfa = ActiveDoc1.pageCollection


        ' The first entry of the page dictionary supplies the active page name, so at least one
        ' page must exist here. The page struct is replaced only when none is active yet.
        ActiveDoc1.ActiveSayfaAdi = deserializedSayfa.Values(0).SayfaAdi
        If ActiveDoc1.activeSayfaStruct Is Nothing Then
            ActiveDoc1.activeSayfaStruct = deserializedSayfa.Values(0)
        End If
        'map ayarları
        ActiveDoc1.activeSayfaStruct.activeMap.MapZeroLocation = MapLocation
        ActiveDoc1.activeSayfaStruct.activeMap.MapAngle = MapAngle
        ' An X of 0 is taken as no scale read, and a unit scale on all three axes is used instead.
        If MapScale.X = 0 Then MapScale = New Vector(1, 1, 1)
        ActiveDoc1.activeSayfaStruct.activeMap.MlScale = MapScale
        'proje bilgisi ayarlama
        If Not ActiveMainform1.projebilgiForm Is Nothing Then
            If Not ProjeBilgi.TipProjeAdi Is Nothing Then
                ActiveDoc1.BilgiFormu.ProjeBilgiAyari = ProjeBilgi
                Dim pb As ProjeBilgiTip = ActiveDoc1.BilgiFormu.ProjeBilgiAyariAl()

                ActiveMainform1.projebilgiForm.SetText(1, 1)
                ActiveMainform1.projebilgiForm.Render()

                ActiveMainform1.projebilgiForm.doldur = False
                ActiveMainform1.projebilgiForm.bilgiFormtanimla()
            End If

        End If


    End Sub

    ''' <summary>
    ''' Merges a file's contents into an existing document. It shows no progress and sets
    ''' opennewFile so that text styles are not registered with the document.
    ''' </summary>
    Public Sub OpenFile_into_doc(ByVal FileName As String, ByVal Doc1 As Object, ByVal KatmanAdi As String)
        ActiveDoc1 = Doc1
        Me.opennewFile = True
        ProgresKatmanAdi = KatmanAdi
        Dim fileLenght As Long
        Dim q As Integer
        Dim s As Integer
        q = FreeFile()
        textStyleCollection = New Collection
        LinetypeCollection = New Collection
        LayersCollection = New Collection
        multilinestyllerCollection = New Collection
        imageStyleCollection = New Collection
        dimstyllerCollection = New Collection
        BolumTablolariniBagla()
        fileLenght = FileLen(FileName)
        Dim t As Integer = 0
        Dim yazilacaksayi As Integer = 0
        FileOpen(q, FileName, OpenMode.Binary)
        BasBloklariniAtla(q)

        Try
            Do While Not EOF(q)
                If EOF(q) Then Exit Do
                FileGet(q, t)
                s += 1
                Select Case t
                    Case 4 'pages
                        Call open_pages(q, Doc1)
                    Case 5 'textstyles
                        Call open_textstyles(q, Doc1)
                    Case 10 'linetypes
                        Call open_linetypes(q, Doc1)
                    Case 11 'multilinestyles
                        Call open_multilinestyles(q, Doc1)
                    Case 12 'imagestyles
                        Call open_image_styles(q, Doc1)
                    Case 13 'dimstyles
                        Call open_dim_styles(q)
                    Case 14 'Blocks
                        Call open_Blocks(q, Doc1)
                    Case 15 'Attributes
                        Call open_attributes(q)
                    Case 20 'layers
                        Call open_layers(q)
                    Case 21, 22
                    Case 23 'header
                        Call open_header2(q)
                    Case 25 'layers2
                        Call open_layers2(q, Doc1)
                    Case 100 'Entities
                        Call open_entities(q)
                    Case Else
                        Exit Do
                End Select
            Loop
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        FileClose(q)

        Try
            ' Only file layers that hold entities and whose name matches a layer of Doc1 are
            ' merged; entities of other layers stay on the file's own layer objects.
            For Each lay As Layers In LayersCollection
                If lay.CollectionEntities.Count > 0 Then
                    ' Applies the file layer's line weight before its MyLineweight and Kalinlik
                    ' are copied to the matching document layer.
                    lay.LineKalinlikAyarla(lay._LineWeight)

                    If Doc1.LayerCollection.containsLayer(lay.Name) Then
                        Dim newLayer As Layers = Doc1.LayerCollection.item(lay.Name)
                        newLayer._LineWeight = lay.MyLineweight
                        newLayer.Kalinlik = lay.Kalinlik
                        ' Pointers are collected here and moved in a second loop, because removing
                        ' from lay.CollectionEntities while enumerating it would break the For
                        ' Each.
                        Dim EntListe As New List(Of IntPtr)
                        For Each e1 As IntPtr In lay.CollectionEntities
                            ' Entities are kept as GCHandle pointers; FromIntPtr recovers the
                            ' handle and Target the object, and the same pointer is moved between
                            ' layers without freeing the handle.
                            Dim E2 As GCHandle = GCHandle.FromIntPtr(e1)
                            Dim ent As Entity = E2.Target
                            If ent.Attributes Is Nothing Then
                                ent.Attributes = New Dictionary(Of String, AttributeStructureShort)
                            End If
                            ' An entity that already has the KatmanName attribute keeps its value;
                            ' otherwise one is added. Example: a ProgresKatmanAdi of "A|B" gives
                            ' the default value "B".
                            If ent.Attributes.ContainsKey(KatmanName) = False Then
                                Dim attr As New AttributeStructureShort
                                attr.Name = KatmanName
                                attr.DefaultValue = ProgresKatmanAdi.Split("|"c)(1)
                                ent.Attributes.Add(attr.Name, attr)
                            End If
                            EntListe.Add(e1)

                            ent._Layer = newLayer

                            ent.LineWeightUpdate()
                        Next
                        For Each entPtr As IntPtr In EntListe
                            lay.CollectionEntities.Remove(entPtr)
                            newLayer.CollectionEntities.Add(entPtr)
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        textStyleCollection = Nothing
        LinetypeCollection = Nothing
        LayersCollection = Nothing
        multilinestyllerCollection = Nothing
        AttributesCollection = Nothing
        BlocksCollection = Nothing
        dimstyllerCollection = Nothing
        layerstyllerCollection = Nothing
        layers2Collection = Nothing
        Entitiescollection = Nothing
        PagesCollection = Nothing
        extraCollection1 = Nothing
        extraCollection2 = Nothing
        imageStyleCollection = Nothing

    End Sub

    ''' <summary>
    ''' Adds byte1 to the bar, first growing Maximum by Value + byte1 when the sum would pass it.
    ''' Example: Maximum 100, Value 90, byte1 20 gives Maximum 210 and Value 110.
    ''' </summary>
    Public Sub progressBaraEkle(ByVal byte1 As Int32)
        If ProgBar.Value + byte1 > ProgBar.Maximum Then
            ProgBar.Maximum += ProgBar.Value + byte1
        End If


        ProgBar.Value += byte1
    End Sub

    ''' <summary>
    ''' Replaces the four viewports of Page1 with new ones and fits the base viewport to Doc1's
    ''' display area at scale 20. ViewPort(0) is set to a top view only when activeViewPortSay is 0;
    ''' otherwise the four new viewports keep their defaults.
    ''' </summary>
    Public Sub createViewPort(ByVal Doc1 As Object, ByVal Page1 As SayfaStructure)
        For i As Int32 = 0 To 3
            Page1.ViewPort(i) = New ViewPortStructure
        Next
        With Page1.BaseViewPort
            .Left = 0
            .Top = 0
            .width = Doc1.DisplayRectangle.Width
            .Height = Doc1.DisplayRectangle.Height
            .PanPt = New Vector(0, 0, 0)
            .ScaleFactor = New Vector(20, 20, 20)
            .View = ViewPortName.Base
            .Wireframe = False
            .ID = 0

        End With
        If Page1.activeViewPortSay = 0 Then
            With Page1.ViewPort(0)
                .Left = 0
                .Top = 0
                .width = Doc1.DisplayRectangle.Width
                .Height = Doc1.DisplayRectangle.Height
                .PanPt = New Vector(0, 0, 0)
                .ScaleFactor = New Vector(20, 20, 20)
                .View = ViewPortName.Top
                .Wireframe = False
                .ID = 0

            End With
        End If


    End Sub

    ''' <summary>
    ''' Reads a count, then text-style records until a zero name length, which is followed by one
    ''' more Integer. Each record has a length-prefixed name and font name, then seven fields, each
    ''' preceded by an Integer that is read and overwritten.
    ''' </summary>
    Sub open_textstyles(ByVal Fileno As Integer, ByVal doc As Object)
        ' Any non-zero start value enters the loop, because Do Until checks before the first pass.
        Dim LenghtOf_Next_variable As Integer = 5
        Dim Sayi As Integer = 0
        FileGet(Fileno, Sayi)
        Do Until LenghtOf_Next_variable = 0
            Dim ts As New TextStylesInfo

            With ts
                FileGet(Fileno, LenghtOf_Next_variable)

                ' A zero length skips the check; the one-byte buffer it sizes is never read into.
                If LenghtOf_Next_variable <> 0 Then EnsureBufferFits(Fileno, LenghtOf_Next_variable)
                Dim buffer(LenghtOf_Next_variable) As Byte
                If LenghtOf_Next_variable = 0 Then
                    FileGet(Fileno, Sayi)
                    Exit Do
                Else
                    FileGet(Fileno, buffer, , False, False)
                    .Name = OkunanMetin(buffer)

                End If

                FileGet(Fileno, LenghtOf_Next_variable)

                EnsureBufferFits(Fileno, LenghtOf_Next_variable)
                Dim buffer2(LenghtOf_Next_variable) As Byte
                FileGet(Fileno, buffer2, , False, False)
                .FontName = OkunanMetin(buffer2)

                ' The Integer before each fixed field is read only to move past it.
                FileGet(Fileno, LenghtOf_Next_variable)
                FileGet(Fileno, .id)
                FileGet(Fileno, LenghtOf_Next_variable)
                FileGet(Fileno, .FontSize)
                FileGet(Fileno, LenghtOf_Next_variable)
                FileGet(Fileno, .isBackward)
                FileGet(Fileno, LenghtOf_Next_variable)
                FileGet(Fileno, .isUpsideDown)
                FileGet(Fileno, LenghtOf_Next_variable)
                FileGet(Fileno, .isVertical)
                FileGet(Fileno, LenghtOf_Next_variable)
                FileGet(Fileno, .obliqueAngle)
                FileGet(Fileno, LenghtOf_Next_variable)
                FileGet(Fileno, .widthFactor)
            End With
            ' Font choice: the style's own font if loaded, else the font keyed by KatmanName if
            ' present, else the one named by CizimPageEsasFontAdi.
            If FontCollections.Contains(ts.FontName) Then
                ts.SetCadFont = FontCollections(ts.FontName)
            Else
                If Not FontCollections.Contains(KatmanName) Then
                    ts.SetCadFont = FontCollections(CizimPageEsasFontAdi)

                Else
                    ts.SetCadFont = FontCollections(KatmanName)

                End If
            End If

            ' A repeated id makes Collection.Add throw, which ends reading in the caller's Catch.
            textStyleCollection.Add(ts, ts.id.ToString)
        Loop
        ' Styles are added to the document only in OpenFile; for a merge they stay in the
        ' collection for the entity readers.
        If Not opennewFile Then
            doc.Update_textstyle_list()
            For Each item As TextStylesInfo In textStyleCollection
                doc.TextStyle_Add(item.Name, item)
            Next
        End If

    End Sub

End Class
