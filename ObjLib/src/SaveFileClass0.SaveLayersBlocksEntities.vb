' Reads and writes the layer, block and entity sections of a binary drawing file through the VB
' FileGet/FilePut routines, with each section framed by marker integers. save_layers writes a
' counted list of layer records tagged with their page id. open_layers2 reads such a list back,
' first into LayerList keyed by layer ID and then into each owning page's layer collection.
' save_blocks writes the block definitions followed by every block's member entities, and
' save_entities writes the entities of every page's layers. Both dispatch on entity type to the
' save_entities_* writers, passing an owner that is the page id or the negated block ID, and share
' state through the class fields.
Imports Tao.OpenGl
Imports System.ComponentModel
Imports DotSpatial.Projections
Imports System.Runtime.InteropServices
Imports System.Text
Partial Public Class SaveFileClass0

    ''' <summary>
    ''' open_layers2 uses this as the linetype lookup: keyed by a linetype ID as text, with item 1
    ''' as the fallback, so it must be filled and non-empty before layers are read.
    ''' </summary>
    Dim LayerName As Collection
    Dim LayerDesc As Collection
    ''' <summary>
    ''' Receives each layer read by open_layers2, keyed by its record ID as text; a repeated ID
    ''' makes Collection.Add throw and ends the read.
    ''' </summary>
    Dim LayerList As Collection
    ''' <summary>
    ''' Pages that open_layers2 looks up by each loaded layer's Owner value when SaveOnlyLayer is
    ''' False.
    ''' </summary>
    Dim SayfaStructureList As Collection
    Dim SayfaStructureListName As Collection
    Dim LayerOwner As Collection
    ''' <summary>
    ''' True only while save_blocks is writing block member entities, and reset to False afterwards.
    ''' </summary>
    Dim Saveblocks As Boolean
    ''' <summary>
    ''' Set by save_entities to the page whose entities are being written.
    ''' </summary>
    Dim ActivePage As SayfaStructure
    ''' <summary>
    ''' When True, open_layers2 places every loaded layer on ActiveDoc1.ActiveSayfa instead of the
    ''' page named by its Owner.
    ''' </summary>
    Dim SaveOnlyLayer As Boolean
    ''' <summary>
    ''' When True, save_entities writes only entities whose Selected flag is set.
    ''' </summary>
    Dim Saveselected As Boolean

    ''' <summary>
    ''' Reads a layer count and then that many length-prefixed layer records, with the stream
    ''' positioned just after the marker that save_layers writes before the count. Decoded layers
    ''' collect in LayerList and are then attached to their pages.
    ''' </summary>
    Sub open_layers2(ByVal Fileno As Integer, ByVal doc As Object)
        Dim handle As Integer = 0
        FileGet(Fileno, handle)
        ' A count larger than the file's byte length cannot be valid, so the read stops here
        ' before allocating anything.
        If handle > LOF(Fileno) Then
            Throw New System.IO.InvalidDataException("Invalid layer count in drawing file.")
        End If
        Dim ActiveSayfaStructure As SayfaStructure
        For F As Integer = 1 To handle
            Dim namelen As Integer = 0
            Dim desclen As Integer = 0
            FileGet(Fileno, namelen)
            FileGet(Fileno, desclen)
            Dim remaining As Long = LOF(Fileno) - Seek(Fileno) + 1
            ' Each length must be non-negative and must fit in the bytes left after the two length
            ' integers. For example, with a 500-byte file and Seek at 101, remaining is 400, so a
            ' namelen of 450 is rejected.
            If namelen < 0 OrElse desclen < 0 OrElse namelen > remaining OrElse desclen > remaining Then
                Throw New System.IO.InvalidDataException("Invalid layer record in drawing file.")
            End If
            Dim VerLayers1 As Ver1Layers2 = New Ver1Layers2()
            ' The arrays are sized before FileGet so that it knows how many bytes to read into the
            ' variable-length Name and Description fields; ReDim with upper bound namelen gives
            ' namelen + 1 elements.
            ReDim VerLayers1.Name(namelen)
            ReDim VerLayers1.Description(desclen)
            FileGet(Fileno, VerLayers1)
            Dim Tlayer As New Layers
            With Tlayer
                ' Names are stored as UTF-8 with a trailing NUL, so the NULs and surrounding
                ' spaces are stripped before use.
                .Name = System.Text.Encoding.UTF8.GetString(VerLayers1.Name).TrimEnd(ChrW(0)).Trim()
                Tlayer.Name = Tlayer.Name.Replace("Ñ", "Ð")
                .Description = System.Text.Encoding.UTF8.GetString(VerLayers1.Description).TrimEnd(ChrW(0)).Trim()
                ' T selects the colour form: when False the stored ACI index is used, otherwise
                ' the stored RGB triple.
                If VerLayers1.color.T = False Then
                    .color = New AciColor(VerLayers1.color.i)
                Else

                    .color = New AciColor(VerLayers1.color.R, VerLayers1.color.G, VerLayers1.color.B)

                End If

                .isFrozen = VerLayers1.isFrozen
                .IsLocked = VerLayers1.IsLocked
                .IsVisible = VerLayers1.IsVisible
                ' The stored linetype ID is matched as a key; an unknown ID falls back to the
                ' first linetype instead of failing.
                If LayerName.Contains(VerLayers1.LineType) Then
                    .LineType = LayerName.Item(CStr(VerLayers1.LineType))
                Else
                    .LineType = LayerName.Item(1)
                End If

                ._LineWeight = VerLayers1.LineWeight
                .Kalinlik = VerLayers1.Kalinlik
                .Plot = VerLayers1.Plot
                .Transparency = VerLayers1.Transparency
                .IsShowScale = VerLayers1.IsShowScale
                .Owner = VerLayers1.owner
            End With
            ' Layers are held here first so that all records are read before any page is touched.
            LayerList.Add(Tlayer, VerLayers1.ID.ToString, Nothing, Nothing)
        Next
        ActiveSayfaStructure = Nothing
        For Each layer As Layers In LayerList
            If SaveOnlyLayer = False Then
                ' The owner written by save_layers is the page id, so each layer returns to its
                ' own page unless SaveOnlyLayer redirects all of them to the active page.
                ActiveSayfaStructure = SayfaStructureList.Item(layer.Owner)
            Else
                ActiveSayfaStructure = ActiveDoc1.ActiveSayfa
            End If
            ' A page that already has a layer with this name keeps its existing layer, and the
            ' loaded one is dropped without receiving a GlID or handle.
            If ActiveSayfaStructure.LayerCollection.ContainsKey(layer.Name) = False Then
                ' GlID comes from the document-wide counter, so IDs stay unique across all pages
                ' in this session.
                doc.GlLayercounter += 1
                layer.GlID = doc.GlLayercounter
                ActiveSayfaStructure.LayerCollection.Add(layer.Name, layer)
                Dim HandleLay As New GCHandle()
                ' A normal GCHandle keeps the layer reachable, and its IntPtr form lets code
                ' recover the layer later through GCHandle.FromIntPtr.
                HandleLay = GCHandle.Alloc(layer)
                layer.Handle = GCHandle.ToIntPtr(HandleLay)
                HandleLay = Nothing
            End If
        Next
        ' Consumes the two trailing integers, matching the 0 and 25 that save_layers writes after
        ' its last record.
        Dim nobjects As Integer = 0
        FileGet(Fileno, nobjects)
        FileGet(Fileno, nobjects)
    End Sub
    ''' <summary>
    ''' Writes marker 25, the total layer count across all pages, one record per layer, and then the
    ''' closing 0 and 25.
    ''' </summary>
    Sub save_layers(ByVal Fileno As Integer, ByVal doc As Object, ByVal SaveOnlyLayerName As String)
        'counter
        Dim handle As Integer = 0
        ' With no active structure the method returns before writing anything, including the
        ' markers.
        If doc.ActiveSayfa.ActiveSayfaStructure Is Nothing Then Exit Sub
        ' The count is taken in a first pass because it must precede the records.
        For Each st As SayfaStructure In doc.ActiveSayfa.SayfaStructureList
            For Each Ll As Layers In st.LayerCollection.Values
                handle += 1
            Next
        Next
        FilePut(Fileno, 25)
        FilePut(Fileno, handle)

        For Each st As SayfaStructure In doc.ActiveSayfa.SayfaStructureList
            For Each Ll As Layers In st.LayerCollection.Values
                Dim name As String = Ll.Name
                Dim color As New Ver1AciColor
                color.R = Ll.color.R
                color.G = Ll.color.G
                color.B = Ll.color.B
                color.i = Ll.color.Index
                color.T = Ll.color.UseTrueColor

                Dim NewLayers As New Ver1Layers2
                NewLayers.color = color
                NewLayers.isFrozen = Ll.isFrozen
                NewLayers.IsLocked = Ll.IsLocked
                NewLayers.IsVisible = Ll.IsVisible
                NewLayers.Plot = Ll.Plot
                NewLayers.LineType = Ll.LineType.id
                NewLayers.LineWeight = Ll._LineWeight
                NewLayers.IsShowScale = Ll.IsShowScale
                ' A NUL is appended before encoding, so for "0" the bytes are 0x30 0x00 and
                ' namelen below is 2, which includes the terminator.
                NewLayers.Name = System.Text.Encoding.UTF8.GetBytes(name & vbNullChar)
                ' GlID becomes the record ID, and open_layers2 uses it as the LayerList key.
                NewLayers.ID = Ll.GlID
                ' The page id is stored as owner so that open_layers2 can return the layer to this
                ' page.
                NewLayers.owner = st.id
                NewLayers.Description = System.Text.Encoding.UTF8.GetBytes(Ll.Description & vbNullChar)
                color = Nothing

                ' The byte counts are written ahead of the record so that the reader can size the
                ' arrays before reading it.
                Dim namelen As Integer = NewLayers.Name.Count
                Dim desclen As Integer = NewLayers.Description.Count
                FilePut(Fileno, namelen)
                FilePut(Fileno, desclen)
                FilePut(Fileno, NewLayers)
                NewLayers = Nothing
            Next
        Next
        'sentinel
        FilePut(Fileno, 0)
        FilePut(Fileno, 25)

    End Sub
    ''' <summary>
    ''' Writes the block table, framed by 14 and count at the start and by 0 and 14 at the end, then
    ''' a 100/0 ... 0/100 section holding every block's member entities. Any exception outside the
    ''' per-item handlers skips the remaining writes after showing its message.
    ''' </summary>
    Sub save_blocks(ByVal Fileno As Integer, ByVal doc As Object)
        Dim ct As Integer = doc.BlockList.count
        Try
            FilePut(Fileno, 14)
            FilePut(Fileno, ct)
            For Each Bl As Block In doc.BlockList
                Try
                    ' A block without an ID gets a random one from 100000 to 556122. For example,
                    ' Rnd() = 0.5 gives Int(228061.5) = 228061, so the ID becomes 328061.
                    If Bl.ID = 0 Then Bl.ID = 100000 + Math.Abs(Int(Rnd() * 456123))
                    Dim NewBlock As Ver1Block = New Ver1Block()
                    NewBlock.Name = System.Text.Encoding.UTF8.GetBytes(Bl.Name & vbNullChar)
                    NewBlock.Cathegory = System.Text.Encoding.UTF8.GetBytes(Bl.Cathegory & vbNullChar)
                    NewBlock.ID = Bl.ID
                    NewBlock.Fixscale = Bl.Fixscale
                    NewBlock.Scale = Bl.Scale
                    NewBlock.FixsHeight = Bl.FixsHeight
                    NewBlock.Origin = Bl.Origin
                    ' Unlike the layer records, these lengths exclude the NUL terminator: for "A"
                    ' the array holds 2 bytes and namelen is 1.
                    Dim namelen As Integer = NewBlock.Name.Count - 1
                    Dim desclen As Integer = NewBlock.Cathegory.Count - 1
                    FilePut(Fileno, namelen)
                    FilePut(Fileno, desclen)
                    FilePut(Fileno, NewBlock)
                    NewBlock = Nothing

                Catch ex As Exception
                    ' A failing block shows its message and the loop moves on to the next block,
                    ' but the count written above is not changed.
                    MsgBox(ex.Message)
                End Try
            Next

            ' 0 and 14 close the block table, and 100 and 0 open the entity section, using the
            ' same framing as save_entities.
            FilePut(Fileno, 0)
            FilePut(Fileno, 14)
            FilePut(Fileno, 100)
            FilePut(Fileno, 0)
            ' Raised only for the member-entity pass and cleared after it.
            Saveblocks = True
            For Each Bl As Block In doc.BlockList
                For Each ptr As IntPtr In Bl.Objects
                    ' Members are stored as GCHandle pointers; this lookup sits outside the inner
                    ' Try, so a failure here goes to the outer handler and ends the whole pass.
                    Dim handl = GCHandle.FromIntPtr(ptr)
                    Dim Entt As Entity = handl.Target
                    Try
                        Select Case Entt.Type
                            Case DxfEntityType.Line
                                ' The owner is the negated block ID, so a block with ID 328061
                                ' tags its members with -328061, where page entities pass st.id.
                                save_entities_line(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.LWPolyline
                                save_entities_Polyline(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.Circle
                                save_entities_Circle(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.Arc
                                save_entities_Arc(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.Text
                                save_entities_Text(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.MText
                                save_entities_MText(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.Multiline
                                save_entities_Multiline(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.Spline
                                save_entities_Spline(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.Point
                                save_entities_point(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.DimensionAligned
                                save_entities_Dimention(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.DimensionAngular2Line
                                save_entities_Dimention(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.DimensionAngular3Pt
                                save_entities_Dimention(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.DimensionDiameter
                                save_entities_Dimention(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.DimensionRadius
                                save_entities_Dimention(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.Leader
                                save_entities_Leader(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.Image
                                save_entities_Image(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.Hatch
                                save_entities_Hatch(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.Ellipse
                                save_entities_Ellipse(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.Insert
                                save_entities_insert(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.Ray
                                save_entities_Ray(Entt, 0 - Bl.ID, Fileno)
                            Case DxfEntityType.XLine
                                save_entities_ConsRay(Entt, 0 - Bl.ID, Fileno)
                            ' These types have empty branches, so their entities are written
                            ' nowhere in this pass.
                            Case DxfEntityType.Face3D
                            Case DxfEntityType.Solid
                            Case DxfEntityType.Section
                            Case DxfEntityType.Style
                            Case DxfEntityType.Vport
                            Case DxfEntityType.UCS
                            Case DxfEntityType.ViewPort
                            Case DxfEntityType.wipeout_frame
                        End Select
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Next
            Next
            ' 0 and 100 close the member-entity section.
            Saveblocks = False
            FilePut(Fileno, 0)
            FilePut(Fileno, 100)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the drawing's entities as a section framed by 100/0 and 0/100, walking page, then
    ''' layer, then entity pointer. SaveOnlyLayerName is not read here.
    ''' </summary>
    Sub save_entities(ByVal Fileno As Integer, ByVal SaveOnlyLayerName As String)
        FilePut(Fileno, 100)
        FilePut(Fileno, 0)
        ' Each page's id is passed as the owner of its entities, matching the owner stored in its
        ' layer records.
        For Each st As SayfaStructure In ActiveDoc1.ActiveSayfa.SayfaStructureList
            ActivePage = st
            For Each layer As Layers In st.LayerCollection.Values
                For Each ptr As IntPtr In layer.CollectionEntities
                    ' The pointer lookup and the Selected test run outside the Try, so a failure
                    ' there propagates to the caller instead of being shown per entity.
                    Dim handl = GCHandle.FromIntPtr(ptr)
                    Dim Entt As Entity = handl.Target
                    Dim ShallSave As Boolean = True
                    ' With Saveselected set, unselected entities are skipped entirely.
                    If Saveselected = True Then
                        If Entt.Selected = False Then
                            ShallSave = False
                        End If
                    End If
                    ' A failure in one writer shows its message and the loop continues with the
                    ' next entity.
                    Try
                        If ShallSave = True Then
                            Select Case Entt.Type
                                Case DxfEntityType.Line
                                    save_entities_line(Entt, st.id, Fileno)
                                Case DxfEntityType.LWPolyline
                                    save_entities_Polyline(Entt, st.id, Fileno)
                                Case DxfEntityType.Circle
                                    save_entities_Circle(Entt, st.id, Fileno)
                                Case DxfEntityType.Arc
                                    save_entities_Arc(Entt, st.id, Fileno)
                                Case DxfEntityType.Text
                                    save_entities_Text(Entt, st.id, Fileno)
                                Case DxfEntityType.MText
                                    save_entities_MText(Entt, st.id, Fileno)
                                Case DxfEntityType.Multiline
                                    save_entities_Multiline(Entt, st.id, Fileno)
                                Case DxfEntityType.Spline
                                    save_entities_Spline(Entt, st.id, Fileno)
                                Case DxfEntityType.Point
                                    save_entities_point(Entt, st.id, Fileno)
                                Case DxfEntityType.DimensionAligned
                                    save_entities_Dimention(Entt, st.id, Fileno)
                                Case DxfEntityType.DimensionDiameter
                                    save_entities_Dimention(Entt, st.id, Fileno)
                                Case DxfEntityType.DimensionRadius
                                    save_entities_Dimention(Entt, st.id, Fileno)
                                Case DxfEntityType.DimensionAngular2Line
                                    save_entities_Dimention(Entt, st.id, Fileno)
                                Case DxfEntityType.DimensionAngular3Pt
                                    save_entities_Dimention(Entt, st.id, Fileno)
                                Case DxfEntityType.Leader
                                    save_entities_Leader(Entt, st.id, Fileno)
                                Case DxfEntityType.Image
                                    save_entities_Image(Entt, st.id, Fileno)
                                Case DxfEntityType.Hatch
                                    save_entities_Hatch(Entt, st.id, Fileno)
                                Case DxfEntityType.Ellipse
                                    save_entities_Ellipse(Entt, st.id, Fileno)
                                Case DxfEntityType.Insert
                                    save_entities_insert(Entt, st.id, Fileno)
                                Case DxfEntityType.Ray
                                    save_entities_Ray(Entt, st.id, Fileno)
                                Case DxfEntityType.XLine
                                    save_entities_ConsRay(Entt, st.id, Fileno)
                                Case DxfEntityType.Solid
                                Case DxfEntityType.Face3D
                                Case DxfEntityType.Section
                                Case DxfEntityType.Style
                                Case DxfEntityType.Vport
                                Case DxfEntityType.UCS
                                Case DxfEntityType.ViewPort
                                Case DxfEntityType.wipeout_frame
                                Case DxfEntityType.Dwf
                                Case DxfEntityType.Dgn
                                Case DxfEntityType.Wipeout
                                Case DxfEntityType.Spaceholder
                                Case DxfEntityType.Pdf
                                Case DxfEntityType.DBODY
                                    ' Only DBODY has a body among these cases, since VB cases do
                                    ' not fall through; it is written only when
                                    ' ActiveMainform1.NewToo exists.
                                    If ActiveMainform1.NewToo IsNot Nothing Then
                                        save_entities_enh_profile(Entt, st.id, Fileno)
                                    End If
                            End Select
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Next
            Next
        Next
        ' 0 and 100 close the entity section.
        FilePut(Fileno, 0)
        FilePut(Fileno, 100)
    End Sub
End Class
