' Writes a drawing document to a binary file as a sequence of sections and reads such files back,
' either as the whole document (OpenFile) or merged into an existing one (OpenFile_into_doc).
' SaveFile calls one writer per section in a fixed order. Both readers first skip two
' length-prefixed byte blocks, then read an Integer section tag and dispatch to the matching
' reader until end of file or an unknown tag. The z-collections hold objects gathered while
' reading and exist only for the length of one open call. progressBaraEkle relies on ProgressBar1,
' which only OpenFile assigns.
Imports System.Windows.Forms

Partial Public Class SaveFileClass0
    Private ProgressBar1 As ProgressBar
    ''' <summary>
    ''' These fourteen collections are per-read state: each open method recreates six of them before
    ''' reading and sets all fourteen to Nothing when it finishes.
    ''' </summary>
    Private zAttributeCol As Collection
    Private zAttributeFields As Collection
    Private zBlocksCol As Collection
    Private zDimStyleCol As Collection
    Private zEntitiesCol As Collection
    Private zImageLinkCol As Collection
    Private zImageStyleCol As Collection
    Private zLayersCol As Collection
    Private zLinetypesCol As Collection
    Private zMultilineStyleCol As Collection
    Private zPagesCol As Collection
    Private zTexturesCol As Collection
    Private zTextStyleCol As Collection
    Private zViewportsCol As Collection
    Private resultBuffer As Object
    Private preRead As Boolean
    Private Sayfa1 As SayfaStructure
    ''' <summary>
    ''' ExtMin1, BasePoint1 and ExtMax1 are copied into the selected page's viewport at the end of
    ''' OpenFile; an ExtMax1 with X of 0 is replaced there by (1,1,1).
    ''' </summary>
    Private ExtMin1 As Vector
    Private BasePoint1 As Vector
    Private ExtMax1 As Vector
    ''' <summary>
    ''' Set to False by OpenFile and True by OpenFile_into_doc, so code reached during a read can
    ''' tell the two paths apart.
    ''' </summary>
    Private ReadFromOpenFileIntoFileContract As Boolean
    ''' <summary>
    ''' Holds the KatmanAdi argument of OpenFile_into_doc; the text after the first "|" becomes the
    ''' attribute value given to every merged entity.
    ''' </summary>
    Private Secilenkatmanadi As String
    Private Entity1 As Entity
    Private saveSelectedOnly As Boolean
    Public mlStyle As MultilineStructure

    ''' <summary>
    ''' Filled during reading and handed to the document's project info only if both the main form's
    ''' ProjeBilgileri and TipProjeAdi are non-null.
    ''' </summary>
    Dim cProjeBilgiTip As New ProjeBilgiTip


    Public Sub SaveFile(ByVal FileName As String, ByVal Doc1 As Object, ByVal SaveOnlyLayerName As String, ByVal _saveSelected As Boolean)

        ActiveDoc1 = Doc1
        saveSelectedOnly = _saveSelected

        Dim outFile As Integer = FreeFile()
        ' Binary mode does not truncate an existing file, so the old file is removed first to keep
        ' stale trailing bytes from surviving past the new end; File.Delete does not throw if the
        ' file is absent.
        System.IO.File.Delete(FileName)
        FileSystem.FileOpen(outFile, FileName, OpenMode.Binary)

        ' Each section gets its own Try: on the first failure the message is shown, the file is
        ' closed and writing stops, leaving only the sections already written. The order of the
        ' calls fixes the order of sections in the file.
        Try
            save_header(outFile)
        Catch EX As Exception
            MsgBox(EX.Message)
            FileSystem.FileClose(outFile)
            Exit Sub
        End Try

        Try
            save_Header2(outFile, Doc1)
        Catch EX As Exception
            MsgBox(EX.Message)
            FileSystem.FileClose(outFile)
            Exit Sub
        End Try



        Try
            save_pages(outFile, Doc1)
        Catch EX As Exception
            MsgBox(EX.Message)
            FileSystem.FileClose(outFile)
            Exit Sub
        End Try


        Try
            save_textstyles(outFile, Doc1)
        Catch EX As Exception
            MsgBox(EX.Message)
            FileSystem.FileClose(outFile)
            Exit Sub
        End Try


        Try
            save_linetypes(outFile, Doc1)
        Catch EX As Exception
            MsgBox(EX.Message)
            FileSystem.FileClose(outFile)
            Exit Sub
        End Try


        Try
            ' SaveOnlyLayerName is passed to both the layer writer and the entity writer so the
            ' two stay consistent.
            save_layers(outFile, Doc1, SaveOnlyLayerName)
        Catch EX As Exception
            MsgBox(EX.Message)
            FileSystem.FileClose(outFile)
            Exit Sub
        End Try


        Try
            save_attributes(outFile, Doc1)
        Catch EX As Exception
            MsgBox(EX.Message)
            FileSystem.FileClose(outFile)
            Exit Sub
        End Try

        Try
            save_multilinestyles(outFile, Doc1)
        Catch EX As Exception
            MsgBox(EX.Message)
            FileSystem.FileClose(outFile)
            Exit Sub
        End Try


        Try
            save_image_styles(outFile)
        Catch EX As Exception
            MsgBox(EX.Message)
            FileSystem.FileClose(outFile)
            Exit Sub
        End Try


        Try
            save_blocks(outFile, Doc1)
        Catch EX As Exception
            MsgBox(EX.Message)
            FileSystem.FileClose(outFile)
            Exit Sub
        End Try


        Try
            save_dimention_styles(outFile)
        Catch EX As Exception
            MsgBox(EX.Message)
            FileSystem.FileClose(outFile)
            Exit Sub
        End Try


        Try
            save_textures(outFile)
        Catch EX As Exception
            MsgBox(EX.Message)
            FileSystem.FileClose(outFile)
            Exit Sub
        End Try


        Try
            save_entities(outFile, SaveOnlyLayerName)
        Catch EX As Exception
            MsgBox(EX.Message)
            FileSystem.FileClose(outFile)
            Exit Sub
        End Try

        FileSystem.FileClose(outFile)
    End Sub

    Public Sub OpenFile(ByVal FileName As String, ByVal Doc1 As Object, ByVal ProgresBar As ProgressBar)
        Dim InFile As Integer
        Dim BytesRead As Integer
        Dim dwMode As Integer
        Dim readBuffer() As Byte
        Dim readBuffercount As Integer
        Dim resultBytes() As Byte
        Dim resultBuffercount As Integer

        ActiveDoc1 = Doc1

        ' A fresh full read, as opposed to the merge done by OpenFile_into_doc.
        ReadFromOpenFileIntoFileContract = False
        InFile = FreeFile()
        zDimStyleCol = New Microsoft.VisualBasic.Collection
        zAttributeFields = New Microsoft.VisualBasic.Collection
        zLayersCol = New Microsoft.VisualBasic.Collection
        zTextStyleCol = New Microsoft.VisualBasic.Collection
        zImageStyleCol = New Microsoft.VisualBasic.Collection
        zEntitiesCol = New Microsoft.VisualBasic.Collection


        Dim FileLen As Long

        FileLen = FileSystem.FileLen(FileName)
        ' The bar's range is the file size in bytes; progressBaraEkle grows it if the readers
        ' report more than that.
        ProgresBar.Maximum = FileLen

        ProgresBar.Visible = True
        ProgresBar.Value = 0
        ProgressBar1 = ProgresBar

        BytesRead = 0
        dwMode = 0
        FileSystem.FileOpen(InFile, FileName, OpenMode.Binary) ' InFile dosyasını oku
        ' The file starts with an Integer count followed by a byte block, then a second count and
        ' block. Both counts are checked against the file length before any allocation, so a
        ' corrupt count cannot request a huge array.
        FileSystem.FileGet(InFile, readBuffercount)
        If Not IsValidBufferCount(readBuffercount, FileLen) Then
            FileSystem.FileClose(InFile)
            ProgresBar.Visible = False
            Exit Sub
        End If
        Try
            ' ReDim takes an upper bound, so a count of n allocates n+1 bytes and FileGet reads
            ' that many; a count of -1 gives an empty array and reads nothing. These reads advance
            ' the position to the first section tag.
            ReDim readBuffer(readBuffercount)
            FileSystem.FileGet(InFile, readBuffer)
            FileSystem.FileGet(InFile, resultBuffercount)
            If Not IsValidBufferCount(resultBuffercount, FileLen) Then
                FileSystem.FileClose(InFile)
                ProgresBar.Visible = False
                Exit Sub
            End If
            ReDim resultBytes(resultBuffercount)
            FileSystem.FileGet(InFile, resultBytes)
        Catch ex As Exception
            MsgBox(ex.Message)
            FileSystem.FileClose(InFile)
            ProgresBar.Visible = False
            Exit Sub
        End Try

        ' Errors inside a section are reported but not rethrown, so the file is still closed and
        ' the finishing steps below run on whatever was read.
        Try
            While Not FileSystem.EOF(InFile) ' Sona kadar
                ' Redundant with the While test, but harmless.
                If FileSystem.EOF(InFile) Then Exit While
                FileSystem.FileGet(InFile, dwMode)
                ' Counts section tags read, not bytes.
                BytesRead = BytesRead + 1
                Select Case dwMode
                    Case Sections.HEADER
                        open_header2(InFile)
                    Case Sections.PAGES
                        open_pages(InFile, Doc1)
                    Case Sections.TEXTSTYLES
                        open_textstyles(InFile, Doc1)
                    Case Sections.LINETYPES
                        open_linetypes(InFile, Doc1)
                    Case Sections.MULTILINESTYLE
                        open_multilinestyles(InFile, Doc1)
                    Case Sections.IMAGESTYLE
                        open_image_styles(InFile, Doc1)
                    Case Sections.DIMENSIONSTYLES
                        open_dim_styles(InFile)
                    Case Sections.LAYERS
                        open_layers(InFile)
                    Case Sections.LAYERS2
                        open_layers2(InFile, Doc1)
                    Case Sections.ATTRIBUTES
                        open_attributes(InFile)
                    Case Sections.BLOCKS
                        open_Blocks(InFile, Doc1)
                    ' TEXTURE and IMAG_LINK consume only their tag; no further data is read for
                    ' them.
                    Case Sections.TEXTURE
                    Case Sections.ENTITIES
                        open_entities(InFile)
                    Case Sections.IMAG_LINK
                    ' An unrecognised tag ends the loop, since the reader cannot know how long
                    ' that section is.
                    Case Else
                        Exit While
                End Select
            End While
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        FileSystem.FileClose(InFile)
        ProgresBar.Visible = False

        ' Releases the per-read collections so objects gathered during this read are not kept
        ' alive by this instance.
        zDimStyleCol = Nothing
        zAttributeFields = Nothing
        zLayersCol = Nothing
        zTextStyleCol = Nothing
        zAttributeCol = Nothing
        zViewportsCol = Nothing
        zEntitiesCol = Nothing
        zLinetypesCol = Nothing
        zMultilineStyleCol = Nothing
        zPagesCol = Nothing
        zTexturesCol = Nothing
        zBlocksCol = Nothing
        zImageLinkCol = Nothing
        zImageStyleCol = Nothing
        ActiveDoc1.SeciliSayfayiGoster()
        Dim tempSayfas As Dictionary(Of String, SayfaStructure) = ActiveDoc1.Sayfalar
        ' The selected page name is set to the first page in the dictionary's enumeration order,
        ' and that page becomes the selected page only when none is selected yet.
        ActiveDoc1.SeciliSayfaAdi = tempSayfas.Values(0).SayfaAdi
        If ActiveDoc1.SeciliSayfa Is Nothing Then
            ActiveDoc1.SeciliSayfa = tempSayfas.Values(0)
        End If
        ActiveDoc1.SeciliSayfa.seciliViewPort.BasePt = BasePoint1
        ActiveDoc1.SeciliSayfa.seciliViewPort.ExtMin = ExtMin1
        ' A zero X extent is treated as unset; for example, an ExtMax1 of (0,5,0) becomes (1,1,1).
        If ExtMax1.X = 0 Then
            ExtMax1 = New Vector(1, 1, 1)
        End If
        ActiveDoc1.SeciliSayfa.seciliViewPort.ExtMax = ExtMax1

        If ActiveMainform1.ProjeBilgileri IsNot Nothing AndAlso cProjeBilgiTip.TipProjeAdi IsNot Nothing Then
            ActiveDoc1.ProjeBilgisi.proje_bilgi_tip = cProjeBilgiTip
        End If
    End Sub


    ''' <summary>
    ''' Unlike OpenFile, this path takes no progress bar, does not catch errors while reading the
    ''' two leading byte blocks, and changes no page or viewport settings. Sections are read into
    ''' the z-collections and then layers with entities are merged into the current document.
    ''' </summary>
    Public Sub OpenFile_into_doc(ByVal FileName As String, ByVal Doc1 As Object, ByVal KatmanAdi As String)

        ActiveDoc1 = Doc1
        ReadFromOpenFileIntoFileContract = True
        Secilenkatmanadi = KatmanAdi
        Dim InFile As Integer = FreeFile()
        zDimStyleCol = New Microsoft.VisualBasic.Collection
        zAttributeFields = New Microsoft.VisualBasic.Collection
        zLayersCol = New Microsoft.VisualBasic.Collection
        zTextStyleCol = New Microsoft.VisualBasic.Collection
        zImageStyleCol = New Microsoft.VisualBasic.Collection
        zEntitiesCol = New Microsoft.VisualBasic.Collection

        Dim FileLen As Long
        FileLen = FileSystem.FileLen(FileName)

        Dim BytesRead As Integer = 0
        Dim dwMode As Integer = 0
        Dim readBuffer() As Byte
        Dim readBuffercount As Integer
        Dim resultBytes() As Byte
        Dim resultBuffercount As Integer

        FileSystem.FileOpen(InFile, FileName, OpenMode.Binary) ' InFile dosyasını oku
        FileSystem.FileGet(InFile, readBuffercount)
        ' Same length validation and block skipping as in OpenFile.
        If Not IsValidBufferCount(readBuffercount, FileLen) Then
            FileSystem.FileClose(InFile)
            Exit Sub
        End If
        ReDim readBuffer(readBuffercount)
        FileSystem.FileGet(InFile, readBuffer)
        FileSystem.FileGet(InFile, resultBuffercount)
        If Not IsValidBufferCount(resultBuffercount, FileLen) Then
            FileSystem.FileClose(InFile)
            Exit Sub
        End If
        ReDim resultBytes(resultBuffercount)
        FileSystem.FileGet(InFile, resultBytes)
        Try
            While Not FileSystem.EOF(InFile) ' Sona kadar
                If FileSystem.EOF(InFile) Then Exit While
                FileSystem.FileGet(InFile, dwMode)
                BytesRead = BytesRead + 1
                Select Case dwMode
                    Case Sections.PAGES
                        open_pages(InFile, Doc1)
                    Case Sections.TEXTSTYLES
                        open_textstyles(InFile, Doc1)
                    Case Sections.LINETYPES
                        open_linetypes(InFile, Doc1)
                    Case Sections.MULTILINESTYLE
                        open_multilinestyles(InFile, Doc1)
                    Case Sections.IMAGESTYLE
                        open_image_styles(InFile, Doc1)
                    Case Sections.DIMENSIONSTYLES
                        open_dim_styles(InFile)
                    Case Sections.BLOCKS
                        open_Blocks(InFile, Doc1)
                    Case Sections.ATTRIBUTES
                        open_attributes(InFile)
                    Case Sections.LAYERS
                        open_layers(InFile)
                    Case Sections.LAYERS2
                        open_layers2(InFile, Doc1)
                    Case Sections.IMAG_LINK
                    Case Sections.TEXTURE
                    Case Sections.HEADER
                        open_header2(InFile)
                    Case Sections.ENTITIES
                        open_entities(InFile)
                    Case Else
                        Exit While
                End Select
            End While
        Catch ex As Exception
            MsgBox(ex.Message)
            FileSystem.FileClose(InFile)
            Exit Sub
        End Try
        FileSystem.FileClose(InFile)


        Try
            ' Layers without entities are skipped. For each remaining layer, a layer of the same
            ' name is added to the active document, taking over line weight and thickness, and
            ' every entity is moved onto it.
            For Each lay As Layers In zLayersCol
                If Not lay.CollectionEntities.Count > 0 Then Continue For
                lay.LineKalinlikAyarla(lay._LineWeight)
                Dim CloneLay As Layers = ActiveDoc1.LayerCollection.Add(lay.Name)
                CloneLay._LineWeight = lay.MyLineweight
                CloneLay.Kalinlik = lay.Kalinlik
                Dim renewCollection As New List(Of IntPtr)


                For Each entHndl As IntPtr In lay.CollectionEntities
                    ' Entity lists hold GCHandle pointers; FromIntPtr recovers the handle and
                    ' Target gives back the managed Entity.
                    Dim newEntityhndl As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(entHndl)
                    Dim newEntity As Entity = newEntityhndl.Target
                    If newEntity.Attributes Is Nothing Then newEntity.Attributes = New Dictionary(Of String, AttributeStructureShort)
                    If Not newEntity.Attributes.ContainsKey(Class1.Katman_blogunda_yada_Sinir_cizgisinde_verilen_yazi_katmana_KatmanAdI_olarak_atilir) Then
                        ' Split("|"c)(1) takes the second field, e.g. "ZONE|B12" gives "B12".
                        ' Without a "|" the index fails and the outer Catch shows the message,
                        ' ending the merge partway. Existing attributes with this name are left
                        ' untouched.
                        Dim newAtt As New AttributeStructureShort With {.Name = Class1.Katman_blogunda_yada_Sinir_cizgisinde_verilen_yazi_katmana_KatmanAdI_olarak_atilir, .DefaultValue = Secilenkatmanadi.Split("|"c)(1)}
                        newEntity.Attributes.Add(newAtt.Name, newAtt)
                    End If
                    ' Handles are collected here and moved after this loop because changing
                    ' lay.CollectionEntities while For Each enumerates it would throw.
                    renewCollection.Add(entHndl)
                    newEntity._Layer = CloneLay
                    newEntity.LineWeightUpdate()


                Next
                For Each c As IntPtr In renewCollection
                    lay.CollectionEntities.Remove(c)
                    ' The same handle now sits only in the cloned layer's list, matching the
                    ' entity's new _Layer.
                    CloneLay.CollectionEntities.Add(c)
                Next

            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' The collections are cleared even when the merge loop failed, because the Catch above
        ' does not leave the method.
        zDimStyleCol = Nothing
        zAttributeFields = Nothing
        zLayersCol = Nothing
        zTextStyleCol = Nothing
        zAttributeCol = Nothing
        zViewportsCol = Nothing
        zEntitiesCol = Nothing
        zLinetypesCol = Nothing
        zMultilineStyleCol = Nothing
        zPagesCol = Nothing
        zTexturesCol = Nothing
        zBlocksCol = Nothing
        zImageLinkCol = Nothing
        zImageStyleCol = Nothing
    End Sub

    ''' <summary>
    ''' Accepts -1 through fileLength-1. With ReDim's upper-bound rule, -1 yields an empty block and
    ''' fileLength-1 a block as long as the file.
    ''' </summary>
    Private Shared Function IsValidBufferCount(ByVal count As Integer, ByVal fileLength As Long) As Boolean
        Return count >= -1 AndAlso count < fileLength
    End Function

    Public Sub progressBaraEkle(ByVal byte1 As Integer)
        ' Rather than clipping, the maximum grows by the new total: with Maximum 100, Value 90 and
        ' byte1 20, Maximum becomes 210 and Value 110. Requires ProgressBar1 set by OpenFile.
        If ProgressBar1.Value + byte1 > ProgressBar1.Maximum Then
            ProgressBar1.Maximum = ProgressBar1.Maximum + (ProgressBar1.Value + byte1)
        End If
        ProgressBar1.Value = ProgressBar1.Value + byte1
    End Sub

    Public Sub createViewPort(ByVal Doc1 As Object, ByVal Page1 As SayfaStructure)
        Dim i As Integer

        ' Page1.ViewPort needs at least four slots; each one is replaced with a new structure,
        ' discarding earlier settings.
        For i = 0 To 3 Step 1
            Page1.ViewPort(i) = New ViewPortStructure
        Next

        ' The base viewport always covers the whole drawing control, with no pan and a scale
        ' factor of 20 on each axis.
        With Page1.BaseViewPort
            .Left = 0
            .Top = 0
            .width = Doc1.DrawingControl.Width
            .Height = Doc1.DrawingControl.Height


            .PanPt = New Vector(0, 0, 0)
            .ScaleFactor = New Vector(20, 20, 20)
            .View = ViewPortName.Base
            .Wireframe = False
            .ID = 0
        End With
        ' Only a page with no active viewports gets slot 0 configured as a full-size Top view;
        ' otherwise slot 0 stays as freshly created above.
        If Page1.activeViewPortSay = 0 Then
            With Page1.ViewPort(0)
                .Left = 0
                .Top = 0
                .width = Doc1.DrawingControl.Width
                .Height = Doc1.DrawingControl.Height

                .PanPt = New Vector(0, 0, 0)
                .ScaleFactor = New Vector(20, 20, 20)
                .View = ViewPortName.Top
                .Wireframe = False
                .ID = 0
            End With
        End If
    End Sub

End Class
