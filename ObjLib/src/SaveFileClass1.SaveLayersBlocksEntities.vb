' Writes a drawing's layers, block definitions and entities to a file opened for FilePut, and
' reads back a project-info record for a profile entity. Each section starts with an Integer
' marker (25 for layers, 14 for blocks, 100 for entities) followed by a count or 0, and ends with
' 0 and the same marker again. Layer and block records are each preceded by the byte counts of
' their UTF-8 strings. The saveblock flag is True only while block member entities are written,
' CurrentSayfa tracks the page being written, saveOnlySelected filters entities, and
' currentProjeInfo keeps the last project info read.
Partial Public Class SaveFileClass1

    Dim BlkCollection As Collection
    Dim LayerCollection As Collection
    Dim ShpCollection As Collection
    Dim StyleCollection As Collection
    Dim PSCollection As Collection
    ''' <summary>
    ''' Set True only while save_blocks writes the entities inside blocks, and reset to False both
    ''' on normal completion and when that write throws.
    ''' </summary>
    Dim saveblock As Boolean

    ''' <summary>
    ''' Holds the page whose entities save_entities is currently writing; it is updated before that
    ''' page's layers are walked.
    ''' </summary>
    Dim CurrentSayfa As SayfaStructure
    ''' <summary>
    ''' When True, save_entities writes only entities whose Selected flag is set; unselected ones
    ''' are skipped without writing anything.
    ''' </summary>
    Private saveOnlySelected As Boolean
    ''' <summary>
    ''' Receives the project info built by open_entities_enh_profile, and keeps it even when the
    ''' document has no ProjeBilgileri to attach it to.
    ''' </summary>
    Private currentProjeInfo As ProjeBilgiTip


    ''' <summary>
    ''' Writes every layer of every page as one section; nothing at all is written when
    ''' doc.Pages.Values is Nothing, so the section is then absent rather than empty.
    ''' </summary>
    Public Sub save_layers(ByVal Fileno As Integer, ByVal doc As Object, ByVal SaveOnlyLayerName As String)

        Dim LayersCount As Integer = 0

        'layer sayısını bul
        If doc.Pages.Values Is Nothing = False Then
            ' The total must be written ahead of the records, so all pages are walked once just to
            ' count their layers, e.g. two pages with 3 and 4 layers give 7.
            For Each sayfa As SayfaStructure In doc.Pages.Values
                For Each layerdeger As Layers In sayfa.LayerCollection.Values
                    LayersCount = LayersCount + 1
                Next
            Next
            FilePut(Fileno, 25)
            FilePut(Fileno, LayersCount)

            For Each sayfa As SayfaStructure In doc.Pages.Values

                For Each layerdeger2 As Layers In sayfa.LayerCollection.Values


                    Dim layeradi As String = layerdeger2.Name


                    ' The layer colour is copied field by field into the flat structure that goes
                    ' to the file, including the true-colour switch and the palette index.
                    Dim Col As Ver1AciColor
                    Col = Nothing

                    Col.R = layerdeger2.color.R
                    Col.G = layerdeger2.color.G
                    Col.B = layerdeger2.color.B
                    Col.i = layerdeger2.color.Index
                    Col.T = layerdeger2.color.UseTrueColor

                    Dim OneLayer As Ver1Layers2
                    OneLayer = Nothing

                    OneLayer.color = Col
                    OneLayer.isFrozen = layerdeger2.isFrozen
                    OneLayer.IsLocked = layerdeger2.IsLocked
                    OneLayer.IsVisible = layerdeger2.IsVisible
                    OneLayer.Plot = layerdeger2.Plot


                    ' Only the line type's id is stored, not the line type itself.
                    OneLayer.LineType = layerdeger2.LineType.id
                    OneLayer.LineWeight = layerdeger2._LineWeight
                    OneLayer.IsShowScale = layerdeger2.IsShowScale
                    ' Appending an empty string turns a Nothing name into an empty string so
                    ' GetBytes gets a string; the name is stored as UTF-8 bytes.
                    OneLayer.Name = System.Text.Encoding.UTF8.GetBytes(layeradi & "")
                    OneLayer.ID = layerdeger2.GlID

                    ' The owning page id is stored with each layer, because all pages' layers
                    ' share one flat section.
                    OneLayer.owner = sayfa.id


                    OneLayer.Description = System.Text.Encoding.UTF8.GetBytes(layerdeger2.Description & "")


                    Col = Nothing

                    ' These are full byte counts, not character counts: a name such as "Ağ" has 2
                    ' characters but 3 UTF-8 bytes, so 3 is written.
                    Dim layerNameBytesCount As Integer = OneLayer.Name.Count
                    Dim layerDescriptionBytesCount As Integer = OneLayer.Description.Count

                    ' Both counts go out before the structure so the reader can size the two byte
                    ' arrays before reading the record.
                    FilePut(Fileno, layerNameBytesCount)
                    FilePut(Fileno, layerDescriptionBytesCount)
                    FilePut(Fileno, OneLayer)


                    OneLayer = Nothing

                Next

            Next


            'end of pages
            FilePut(Fileno, 0)

            ' Closing pair of the layer section: the 0 just written, then the marker 25 again.
            FilePut(Fileno, 25)

        End If

    End Sub


    ''' <summary>
    ''' Writes the block table (marker 14 and count), then opens an entity section (100, 0) holding
    ''' every block's member entities, closed by 0 and 100.
    ''' </summary>
    Public Sub save_blocks(ByVal Fileno As Integer, ByVal doc As Object)

        ' The count is taken before the loop and written first, so every block in doc.Blocks must
        ' produce a record for the reader to stay aligned.
        Dim myblocks As Integer = doc.Blocks.count

        Try
            FilePut(Fileno, 14)
            FilePut(Fileno, myblocks)

            For Each myblok As Block In doc.Blocks

                ' A block that throws stops the save, since the block total is already written.
                Try

                    If myblok.ID = 0 Then
                        ' Rnd lies in [0, 1), so Int(Rnd * 456123) is 0 to 456122 and the ID falls
                        ' in 100000 to 556122; the new ID is stored on the block itself, so the
                        ' entities written later use it too.
                        myblok.ID = 100000 + Math.Abs(Int(Rnd() * 456123))
                    End If

                    Dim block_2 As Ver1Block = Nothing

                    block_2.Name = System.Text.Encoding.UTF8.GetBytes(myblok.Name & "")
                    block_2.Cathegory = System.Text.Encoding.UTF8.GetBytes(myblok.Cathegory & "")
                    block_2.ID = myblok.ID
                    block_2.Fixscale = myblok.Fixscale
                    block_2.Scale = myblok.Scale
                    block_2.FixsHeight = myblok.FixsHeight
                    block_2.Origin = myblok.Origin

                    ' Unlike save_layers, these counts are the array's upper bound (Count - 1): a
                    ' 5-byte name writes 4, and an empty name writes -1.
                    Dim blockNameByteCount As Integer = block_2.Name.Count - 1
                    Dim blockCathegoryByteCount As Integer = block_2.Cathegory.Count - 1
                    FilePut(Fileno, blockNameByteCount)
                    FilePut(Fileno, blockCathegoryByteCount)
                    FilePut(Fileno, block_2)

                    block_2 = Nothing

                Catch ex As Exception
                    Throw
                End Try

            Next


            FilePut(Fileno, 0)
            FilePut(Fileno, 14)
            'block entities none ise protective ops için
            FilePut(Fileno, 100)
            FilePut(Fileno, 0)


            saveblock = True
            For Each blok As Block In doc.Blocks
                ' Each stored IntPtr is a GCHandle pointer; FromIntPtr rebuilds the handle and
                ' Target gives back the entity object.
                For Each myhandle As IntPtr In blok.Objects
                    Dim h As System.Runtime.InteropServices.GCHandle
                    h = System.Runtime.InteropServices.GCHandle.FromIntPtr(myhandle)
                    Dim myobje As Entity = h.Target

                    ' A failing entity stops the save.
                    Try
                        Select Case myobje.Type

                            Case objType.Line
                                ' The owner is the negated block ID, e.g. block 100512 gives owner
                                ' -100512, while save_entities passes a page id in the same
                                ' parameter.
                                save_entities_line(myobje, -blok.ID, Fileno)
                            Case objType.Polyline
                                save_entities_Polyline(myobje, -blok.ID, Fileno)
                            Case objType.Circle
                                save_entities_Circle(myobje, -blok.ID, Fileno)
                            Case objType.Arc
                                save_entities_Arc(myobje, -blok.ID, Fileno)
                            Case objType.Text
                                save_entities_Text(myobje, -blok.ID, Fileno)
                            Case objType.MText
                                save_entities_MText(myobje, -blok.ID, Fileno)
                            Case objType.Multiline
                                save_entities_Multiline(myobje, -blok.ID, Fileno)
                            Case objType.Spline
                                save_entities_Spline(myobje, -blok.ID, Fileno)
                            Case objType.Point
                                save_entities_point(myobje, -blok.ID, Fileno)
                            Case objType.Dimension
                                save_entities_Dimention(myobje, -blok.ID, Fileno)
                            Case objType.DimensionAligned
                                save_entities_Dimention(myobje, -blok.ID, Fileno)
                            Case objType.DimensionAngular
                                save_entities_Dimention(myobje, -blok.ID, Fileno)
                            Case objType.DimensionDiameter
                                save_entities_Dimention(myobje, -blok.ID, Fileno)
                            Case objType.DimensionRadius
                                save_entities_Dimention(myobje, -blok.ID, Fileno)
                            Case objType.Leader
                                save_entities_Leader(myobje, -blok.ID, Fileno)
                            Case objType.Image
                                save_entities_Image(myobje, -blok.ID, Fileno)
                            Case objType.Hatch
                                save_entities_Hatch(myobje, -blok.ID, Fileno)
                            Case objType.Ellipse
                                save_entities_Ellipse(myobje, -blok.ID, Fileno)
                            Case objType.insert
                                save_entities_insert(myobje, -blok.ID, Fileno)
                            Case objType.Ray
                                save_entities_Ray(myobje, -blok.ID, Fileno)
                            Case objType.ConsRay
                                save_entities_ConsRay(myobje, -blok.ID, Fileno)
                            ' These measurement and Klemen types write nothing, so they are
                            ' dropped from block contents.
                            Case objType.UcgenAdetOlcusu
                            Case objType.UcgenAlanOlcusu
                            Case objType.AdetAlanOlcusu
                            Case objType.NoktaliUcgenAlanOlcusu
                            Case objType.NoktaliUcgenAdetOlcusu
                            Case objType.Klemen

                        End Select
                    Catch ex As Exception
                        Throw
                    End Try

                Next

            Next
            ' Cleared right after the member loop and before the closing pair is written.
            saveblock = False

            FilePut(Fileno, 0)
            FilePut(Fileno, 100)

        Catch ex As Exception
            ' The flag is reset here as well, so a failed save does not leave it True for later
            ' calls.
            saveblock = False
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes the top-level entities of every page of ActiveDoc1 as one section framed by 100, 0
    ''' and 0, 100, dispatching on each entity's type with the page id as owner.
    ''' </summary>
    Public Sub save_entities(ByVal Fileno As Integer, ByVal SaveOnlyLayerName As String)
        FilePut(Fileno, 100)
        FilePut(Fileno, 0)


        For Each sayfa As SayfaStructure In ActiveDoc1.Pages.Values

            CurrentSayfa = sayfa


            For Each layerdeger As Layers In sayfa.LayerCollection.Values

                ' Entities are reached through the layer that holds them, so an entity is written
                ' once for each layer handle that points to it.
                For Each myhandle As IntPtr In layerdeger.CollectionEntities
                    Dim h As System.Runtime.InteropServices.GCHandle
                    h = System.Runtime.InteropServices.GCHandle.FromIntPtr(myhandle)
                    Dim myobje As Entity = h.Target

                    'SADECE SEÇİLİ KAYDETME İSTENİLİRSE
                    Dim proceed As Boolean = True
                    ' With the selected-only mode on, an unselected entity is skipped but the walk
                    ' goes on to the next one.
                    If saveOnlySelected Then
                        If myobje.Selected = False Then
                            proceed = False
                        End If
                    End If

                    ' Any failure is rethrown at once, so the section is left without its closing
                    ' 0 / 100 pair.
                    Try
                        If proceed Then
                            Select Case myobje.Type


                                Case objType.Line
                                    save_entities_line(myobje, sayfa.id, Fileno)
                                Case objType.Polyline
                                    save_entities_Polyline(myobje, sayfa.id, Fileno)
                                Case objType.Circle
                                    save_entities_Circle(myobje, sayfa.id, Fileno)
                                Case objType.Arc
                                    save_entities_Arc(myobje, sayfa.id, Fileno)
                                Case objType.Text
                                    save_entities_Text(myobje, sayfa.id, Fileno)
                                Case objType.MText
                                    save_entities_MText(myobje, sayfa.id, Fileno)
                                Case objType.Multiline
                                    save_entities_Multiline(myobje, sayfa.id, Fileno)
                                Case objType.Spline
                                    save_entities_Spline(myobje, sayfa.id, Fileno)
                                Case objType.Point
                                    save_entities_point(myobje, sayfa.id, Fileno)
                                Case objType.Dimension
                                    save_entities_Dimention(myobje, sayfa.id, Fileno)
                                Case objType.DimensionAligned
                                    save_entities_Dimention(myobje, sayfa.id, Fileno)
                                Case objType.DimensionAngular
                                    save_entities_Dimention(myobje, sayfa.id, Fileno)
                                Case objType.DimensionDiameter
                                    save_entities_Dimention(myobje, sayfa.id, Fileno)
                                Case objType.DimensionRadius
                                    save_entities_Dimention(myobje, sayfa.id, Fileno)
                                Case objType.Leader
                                    save_entities_Leader(myobje, sayfa.id, Fileno)
                                Case objType.Image
                                    save_entities_Image(myobje, sayfa.id, Fileno)
                                Case objType.Hatch
                                    save_entities_Hatch(myobje, sayfa.id, Fileno)
                                Case objType.Ellipse
                                    save_entities_Ellipse(myobje, sayfa.id, Fileno)
                                Case objType.insert
                                    save_entities_insert(myobje, sayfa.id, Fileno)
                                Case objType.Ray
                                    save_entities_Ray(myobje, sayfa.id, Fileno)
                                Case objType.ConsRay
                                    save_entities_ConsRay(myobje, sayfa.id, Fileno)
                                Case objType.UcgenAdetOlcusu
                                Case objType.UcgenAlanOlcusu
                                Case objType.AdetAlanOlcusu
                                Case objType.NoktaliUcgenAlanOlcusu
                                Case objType.NoktaliUcgenAdetOlcusu
                                Case objType.Klemen
                                    ' do nothing
                                Case objType.EnhProfile
                                    ' A profile entity is written only when ProjectType_Direk,
                                    ' ProjeBilgileri and its ProjeDireklerTip are all set;
                                    ' otherwise it is left out of the file silently.
                                    If Class1.ActiveMainform1.ProjectType_Direk IsNot Nothing Then
                                        If Class1.ActiveDoc1.ProjeBilgileri IsNot Nothing Then
                                            If Class1.ActiveDoc1.ProjeBilgileri.ProjeDireklerTip IsNot Nothing Then
                                                save_entities_enh_profile(myobje, sayfa.id, Fileno)
                                            End If
                                        End If
                                    End If
                            End Select

                        End If
                    Catch ex As Exception
                        Throw
                    End Try
                Next

            Next
        Next

        FilePut(Fileno, 0)
        FilePut(Fileno, 100)

    End Sub

    ''' <summary>
    ''' Reads one project-info record from the file into a new ProjeBilgiTip, stores it in
    ''' currentProjeInfo and, when the document has project info, attaches it there.
    ''' </summary>
    Public Sub open_entities_enh_profile(ByVal Fileno As Integer)
        Dim myActiveLayer As Layers = Class1.ActiveDoc1.ActivePage.LayerCollection.Item("")

        Dim newProfile = Nothing


        Select Case My.Application.Info.ProductName
            Case "", ""

                ' The profile entity is created at the origin with colour (1, 1, 1) and ByLayer
                ' line weight, and becomes the document's ProjeBilgileri.
                newProfile = ActiveMainform1.Entities.InsertDirek(GetGlID, New Vector(0, 0, 0), myActiveLayer, New AciColor(1, 1, 1), LineWeight.ByLayer)
                newProfile.Selected()
                newProfile.IsVisible()

                ActiveDoc1.ProjeBilgileri = newProfile

        End Select

        Dim newProjeBilgiTip As New ProjeBilgiTip

        Dim ilkPos As Vector = Nothing
        ' A Vector is read first only to move past it; its value is not used.
        FileGet(Fileno, ilkPos)

        Dim ilkPos1 As Integer = 0
        FileGet(Fileno, 772)
        ' This Integer decides how many attributes follow: 35 are always read, 3 more when it
        ' exceeds 35 and 1 more when it exceeds 38, so 36 reads 38 attributes and 39 reads all 39.
        FileGet(Fileno, ilkPos1)


        ' Each attOku call consumes one attribute record, so the order of these reads is the field
        ' order in the file; moving one line shifts every later field.
        newProjeBilgiTip.TipProjeAdi = attOku(Fileno).DefaultValue
        newProjeBilgiTip.bolge = attOku(Fileno).DefaultValue
        newProjeBilgiTip.projeiletkenstr = attOku(Fileno).DefaultValue
        newProjeBilgiTip.projeizolatorstr = attOku(Fileno).DefaultValue
        newProjeBilgiTip.projeGerilimstr = attOku(Fileno).DefaultValue
        newProjeBilgiTip.devresay = attOku(Fileno).DefaultValue
        newProjeBilgiTip.OnaylayanKurum = attOku(Fileno).DefaultValue
        newProjeBilgiTip.OnaylayanKurumBirim = attOku(Fileno).DefaultValue
        newProjeBilgiTip.KontrolKurum = attOku(Fileno).DefaultValue
        newProjeBilgiTip.KontrolKurumBirim = attOku(Fileno).DefaultValue
        newProjeBilgiTip.ProjeAdi = attOku(Fileno).DefaultValue
        newProjeBilgiTip.aciklama = attOku(Fileno).DefaultValue
        newProjeBilgiTip.ili = attOku(Fileno).DefaultValue
        newProjeBilgiTip.ilcesi = attOku(Fileno).DefaultValue
        newProjeBilgiTip.mahalle = attOku(Fileno).DefaultValue
        newProjeBilgiTip.firmaAdi = attOku(Fileno).DefaultValue
        newProjeBilgiTip.firmaAdresi = attOku(Fileno).DefaultValue
        newProjeBilgiTip.firmailetisim = attOku(Fileno).DefaultValue
        newProjeBilgiTip.firmaVergiNo = attOku(Fileno).DefaultValue
        newProjeBilgiTip.firmaVergiDairesi = attOku(Fileno).DefaultValue
        newProjeBilgiTip.ProjeLogo = attOku(Fileno).DefaultValue
        newProjeBilgiTip.ProjeNo = attOku(Fileno).DefaultValue
        newProjeBilgiTip.ProjeTarih = attOku(Fileno).DefaultValue
        newProjeBilgiTip.CizenAdi = attOku(Fileno).DefaultValue
        newProjeBilgiTip.CizenUnvani = attOku(Fileno).DefaultValue
        newProjeBilgiTip.CizenOdaNo = attOku(Fileno).DefaultValue
        newProjeBilgiTip.CizenSMMNo = attOku(Fileno).DefaultValue
        newProjeBilgiTip.ElkMuhAdi = attOku(Fileno).DefaultValue
        newProjeBilgiTip.ElkMuhUnvani = attOku(Fileno).DefaultValue
        newProjeBilgiTip.ElkMuhOdaNo = attOku(Fileno).DefaultValue
        newProjeBilgiTip.ElkMuhSMMNo = attOku(Fileno).DefaultValue
        newProjeBilgiTip.HarMuhAdi = attOku(Fileno).DefaultValue
        newProjeBilgiTip.HarMuhUnvani = attOku(Fileno).DefaultValue
        newProjeBilgiTip.HarMuhOdaNo = attOku(Fileno).DefaultValue
        newProjeBilgiTip.HarMuhSMMNo = attOku(Fileno).DefaultValue

        If ilkPos1 > 35 Then
            newProjeBilgiTip.Gerilimindex = attOku(Fileno).DefaultValue
            newProjeBilgiTip.yatayolcek = attOku(Fileno).DefaultValue
            newProjeBilgiTip.dikeyolcek = attOku(Fileno).DefaultValue
        End If

        If ilkPos1 > 38 Then
            newProjeBilgiTip.projeDirekTipstr = attOku(Fileno).DefaultValue
        End If


        ' Kept in the field even when no document project info exists to receive it.
        currentProjeInfo = newProjeBilgiTip

        ' If ProjeBilgileri is Nothing the record is kept only in currentProjeInfo and is not
        ' attached to any document object.
        If ActiveDoc1.ProjeBilgileri Is Nothing = False Then
            ActiveDoc1.ProjeBilgileri.ProjeDireklerTip = currentProjeInfo
        End If


    End Sub


End Class
