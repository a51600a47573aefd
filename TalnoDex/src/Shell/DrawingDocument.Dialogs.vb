Imports System.Runtime.InteropServices

''' <summary>
''' The document members that ObjLib's dialogs call (layers, line types, styles, blocks, hatch, snap and
''' grid, selection-based dialogs), under the names each dialog uses. Each table is the one the
''' document holds; the other names are thin members returning it.
''' </summary>
Partial Public Class DrawingDocument

    ''' <summary>The current multiline style's name (MultiLineForm; the document always holds "MyMLStyle").</summary>
    Public MLStyle As String = VarsayilanCokluCizgi

    Public Const VarsayilanCokluCizgi As String = "MyMLStyle"

    ''' <summary>
    ''' The styles every new document holds for the dialogs: the multiline style "MyMLStyle" (two solid
    ''' lines half a unit either side of the centre, by layer).
    ''' </summary>
    Private Sub DialogVarsayilanlari()
        Dim ml As New MultilineStructure With {.Name = VarsayilanCokluCizgi, .Scale = 1, .id = 1}
        ReDim ml.Elements(1)
        ml.Elements(0) = New MultiLineElement With {.offset = 0.5, .Color = New AciColor(256), .LineType = CizgiTipleri(ContinuousName)}
        ml.Elements(1) = New MultiLineElement With {.offset = -0.5, .Color = New AciColor(256), .LineType = CizgiTipleri(ContinuousName)}
        MultiLineStyles.Add(ml, ml.Name)
    End Sub

    ''' <summary>The multiline styles (MultiLineForm).</summary>
    Public Function GetAllMLines() As KeyedTable(Of MultilineStructure)
        Return MultiLineStyles
    End Function

    ' ---- Layers (LayerForm, LayerOrder, the reference-layer reader) ----

    ''' <summary>The document under the names LayerForm and MultiLineForm reach the current page through.</summary>
    Public ReadOnly Property layout As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property mainviewport As DrawingDocument
        Get
            Return Me
        End Get
    End Property

    ''' <summary>The current page's id as text, the owner a layer records (LayerForm: mainviewport.Name).</summary>
    Public ReadOnly Property Name As String
        Get
            Return CStr(_seciliSayfa.id)
        End Get
    End Property

    ''' <summary>The current layer (LayerForm: layout.activeViewportDoc).</summary>
    Public Property activeViewportDoc As Layers
        Get
            Return CurrentLayer
        End Get
        Set(ByVal value As Layers)
            CurrentLayer = value
        End Set
    End Property

    Public ReadOnly Property layersDoc As KeyedTable(Of Layers)
        Get
            Return Layers
        End Get
    End Property
    Public ReadOnly Property LayerCollection As KeyedTable(Of Layers)
        Get
            Return Layers
        End Get
    End Property

    ''' <summary>The current page's layers; LayerOrder sets them in a new order.</summary>
    Public Property LAYER As Dictionary(Of String, Layers)
        Get
            Return Layers
        End Get
        Set(ByVal value As Dictionary(Of String, Layers))
            If value IsNot Nothing Then _seciliSayfa.LayerCollection = value
        End Set
    End Property

    ''' <summary>The last layer id given (a new layer takes the next).</summary>
    Public Property GlID As Integer
        Get
            Return LayerNo
        End Get
        Set(ByVal value As Integer)
            LayerNo = value
        End Set
    End Property

    Public ReadOnly Property CizgiTipi As KeyedTable(Of CizgiTipi)
        Get
            Return CizgiTipleri
        End Get
    End Property

    ''' <summary>The names of the changes made, newest last (names only; undo goes through OV).</summary>
    Public ReadOnly History As New List(Of String)

    Public Sub EventAddToHistory(ByVal olay As String)
        History.Add(olay)
    End Sub

    ''' <summary>Ends an edit in progress on the layer or entity and shows the result.</summary>
    Public Sub EntityEditStop(ByVal katman As Object, ByVal ent As Object)
        Redraw()
    End Sub

    Public Sub EntityValueChaged()
        Redraw()
    End Sub

    Public Sub regenAllEntities(ByVal tumSayfalar As Boolean)
        Regen()
    End Sub

    Public Sub UpdateAll(ByVal tumSayfalar As Boolean)
        Regen()
    End Sub

    Public Sub ZoomExtends1()
        ZoomExtents()
    End Sub

    ' ---- Line weights (LineWeightForm) ----

    ''' <summary>The document under the name LineWeightForm reads the current line weight through.</summary>
    Public ReadOnly Property CurrentLineWeightStyle As DrawingDocument
        Get
            Return Me
        End Get
    End Property

    Public Property LineWeight As LineWeight
        Get
            Return CurrentLineWeight
        End Get
        Set(ByVal value As LineWeight)
            CurrentLineWeight = value
        End Set
    End Property

    ''' <summary>Whether line weights are shown on screen.</summary>
    Public _DisplayLwt As Boolean

    ''' <summary>The default line weight in hundredths of a millimetre (the weight "Default" stands for).</summary>
    Public DefaultLineWeight As Integer = LineWeight.W25

    ''' <summary>
    ''' Runs a command the dialogs send: a number is the new default line weight in hundredths of a
    ''' millimetre (LineWeightForm), any other command ends the edit in progress (AttributeForm's escape).
    ''' </summary>
    Public Sub Execute(ByVal komut As Object)
        If IsNumeric(komut) Then
            DefaultLineWeight = CInt(komut)
        Else
            EntityEditStop(Nothing, Nothing)
            OznitelikModu()
        End If
    End Sub

    ''' <summary>Redraws (the dialogs' draw(False)/Refresh after a change).</summary>
    Public Sub draw(ByVal Optional tumu As Boolean = False)
        Redraw()
    End Sub

    ' ---- Line types (LineTypeForm, LineTypeFromFile) ----

    Public ReadOnly Property GetLineTypes As KeyedTable(Of CizgiTipi)
        Get
            Return CizgiTipleri
        End Get
    End Property

    ''' <summary>The current line type and weight, as LineTypeForm reads and sets them (MainLayer).</summary>
    Public ReadOnly Property MainLayer As CizimAyarlari
        Get
            Return Objects
        End Get
    End Property


    ''' <summary>The drawing's settings (units, line type scale) under LineTypeForm's name.</summary>
    Public Property fileOptions As DrawingProperties
        Get
            Return Properties
        End Get
        Set(ByVal value As DrawingProperties)
            Properties = value
        End Set
    End Property

    Public Property MyHeaderVariables As MyHeaderVariables
        Get
            Return HeaderVariables
        End Get
        Set(ByVal value As MyHeaderVariables)
            HeaderVariables = value
        End Set
    End Property

    Private _sonCizgiTipiNo As Integer

    ''' <summary>The last line type id given; ids of 10000 mark types loaded from a file and not yet numbered.</summary>
    Public Property LtypeCnt As Integer
        Get
            For Each ct As CizgiTipi In CizgiTipleri.Values
                If ct.id <> 10000 Then _sonCizgiTipiNo = Math.Max(_sonCizgiTipiNo, ct.id)
            Next
            Return _sonCizgiTipiNo
        End Get
        Set(ByVal value As Integer)
            _sonCizgiTipiNo = value
        End Set
    End Property

    Public Sub upd(ByVal tumSayfalar As Boolean)
        Regen()
    End Sub

    ' ---- Dimension styles (DimentionOption) ----

    Private _olcuStilleri As New KeyedTable(Of DimensionStyle)

    ''' <summary>
    ''' The dimension styles (a KeyedTable). DimentionOption hands back a rebuilt dictionary: its entries
    ''' are taken over, in its order.
    ''' </summary>
    Public Property DimensionStyles As Dictionary(Of String, DimensionStyle)
        Get
            Return _olcuStilleri
        End Get
        Set(ByVal value As Dictionary(Of String, DimensionStyle))
            Dim tablo = TryCast(value, KeyedTable(Of DimensionStyle))
            If tablo Is Nothing Then
                tablo = New KeyedTable(Of DimensionStyle)
                For Each kv In value
                    tablo.Add(kv.Key, kv.Value)
                Next
            End If
            _olcuStilleri = tablo
        End Set
    End Property

    ''' <summary>The current dimension style (its name is CurrentDimensionStyleName).</summary>
    Public Property CurrentDimStyle As DimensionStyle
        Get
            Return _olcuStilleri(CurrentDimensionStyleName)
        End Get
        Set(ByVal value As DimensionStyle)
            CurrentDimensionStyleName = value.name
        End Set
    End Property

    Public ReadOnly Property TextStyleDb As KeyedTable(Of TextStylesInfo)
        Get
            Return TextStyles
        End Get
    End Property

    ''' <summary>The attribute definitions (DimentionOption: Attributes(name).Invisible).</summary>
    Public ReadOnly Property Attributes As KeyedTable(Of AttributeStructure)
        Get
            Return Attributs
        End Get
    End Property

    ''' <summary>Whether a block's attribute text of that name is drawn: it is when the attribute is defined.</summary>
    Public Function DrawAttribs(ByVal ad As String) As Boolean
        Return Attributs.ContainsKey(ad)
    End Function

    ''' <summary>The document under the name DimentionOption reaches the layers through (CollectionManager.LayersCollectionInfo).</summary>
    Public ReadOnly Property CollectionManager As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property LayersCollectionInfo As KeyedTable(Of Layers)
        Get
            Return Layers
        End Get
    End Property

    ''' <summary>While True, the view may skip detail when it redraws.</summary>
    Public DrawFast As Boolean

    ''' <summary>Whether the document has changes not yet saved.</summary>
    Public Modified As Boolean

    Public Sub ModifiedDoc(ByVal deger As Boolean)
        Modified = deger
    End Sub

    ''' <summary>Rebuilds the entities after a style change, so dimensions show their style's new values.</summary>
    Public Sub CVKI()
        Regen()
    End Sub

    ' ---- Multiline styles (MultiLineForm) ----

    ''' <summary>The current page as MultiLineForm reads it: its layers by name and as a list (ActiveLayOut.ActiveViewPort).</summary>
    Public ReadOnly Property ActiveViewPort As SayfaGorunumu
        Get
            Return New SayfaGorunumu(Me)
        End Get
    End Property

    Public Class SayfaGorunumu
        Private ReadOnly doc As DrawingDocument

        Public Sub New(ByVal doc As DrawingDocument)
            Me.doc = doc
        End Sub

        Public Function GetLayer(ByVal ad As String) As Layers
            Return doc.Layers(ad)
        End Function

        ''' <summary>The page's layers (each with its entities).</summary>
        Public ReadOnly Property Entities As IEnumerable(Of Layers)
            Get
                Return doc.Layers.Values
            End Get
        End Property
    End Class

    ' ---- Point style (PointStylesForm; PointEnt draws with NoktaTipi and NoktaBoyut) ----

    ''' <summary>The point style: 0 dot, 1 nothing, 2 plus, 3 cross, 4 tick, then the circled and boxed forms.</summary>
    Public idxPtCurStyle As Integer
    ''' <summary>The point size as typed; 0 in bPtSizeAbs means relative to the screen, 1 absolute.</summary>
    Public PtCurSize As Double = 5
    Public bPtSizeAbs As Integer
    ''' <summary>The point size the markers are drawn with.</summary>
    Public PtSizeRel As Double = 5

    Public Property NoktaTipi As Integer
        Get
            Return idxPtCurStyle
        End Get
        Set(ByVal value As Integer)
            idxPtCurStyle = value
        End Set
    End Property
    Public ReadOnly Property NoktaBoyut As Double
        Get
            Return PtSizeRel
        End Get
    End Property

    ''' <summary>The view, whose drawing surface (Page) gives the screen size a relative point size refers to.</summary>
    Public ReadOnly Property Cv As DrawingView
        Get
            Return View
        End Get
    End Property

    Public Sub DrawPLAY(ByVal tumu As Boolean)
        Regen()
    End Sub
    Public Sub RedrawDrawing()
        Redraw()
    End Sub
    Public Sub ResetBuffers()
        Redraw()
    End Sub

    ' ---- Blocks (BlockDefinition, BlockInsertForm, BlocksManager, BlockEditTabForm, AttributeForm) ----

    ''' <summary>The block thumbnails by block name (Class1.BlockImageUpdate draws them; BlockInsertForm and Semboller list them).</summary>
    Public ReadOnly BlockImageList As New ImageList With {.ImageSize = New Size(48, 48), .ColorDepth = ColorDepth.Depth24Bit}

    ''' <summary>The document under the name BlockImageUpdate reaches the thumbnail list through (CurrentViewPort.MyDisplayScreen).</summary>
    Public ReadOnly Property CurrentViewPort As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property MyDisplayScreen As BlokResimleri
        Get
            Return New BlokResimleri(BlockImageList)
        End Get
    End Property

    ''' <summary>Where BlockImageUpdate puts the thumbnails: their size, and each block's image under its name.</summary>
    Public Class BlokResimleri
        Private ReadOnly liste As ImageList
        Public GroupImageBlocks As Boolean

        Public Sub New(ByVal liste As ImageList)
            Me.liste = liste
        End Sub

        Public Property Size As Size
            Get
                Return liste.ImageSize
            End Get
            Set(ByVal value As Size)
                liste.ImageSize = value
            End Set
        End Property

        Public Sub currentImageBlocks(ByVal ad As String, ByVal resim As Bitmap)
            If liste.Images.ContainsKey(ad) Then liste.Images.RemoveByKey(ad)
            liste.Images.Add(ad, resim)
        End Sub
    End Class

    Public ReadOnly Property PlacedBlocks As KeyedTable(Of Block)
        Get
            Return Blocks
        End Get
    End Property
    Public ReadOnly Property BlockTable As KeyedTable(Of Block)
        Get
            Return Blocks
        End Get
    End Property

    ''' <summary>The scale the next insert takes (0: the block's own).</summary>
    Public InsertScale As Double
    ''' <summary>The block BlockDefinition's pick point works on, while a picked base point is awaited.</summary>
    Public entity_NotBlock_Temp As Boolean
    Public entity_NotBlock_Name_Temp As String = ""
    ''' <summary>The mode a dialog asked for (a DrawType: block, block pick point ...).</summary>
    Public Toggle As DrawType

    Public Sub setToggle(ByVal mod1 As DrawType)
        Toggle = mod1
    End Sub

    ''' <summary>The change records by number (BlockDefinition drops those of entities it moves into a block).</summary>
    Public ReadOnly EventList As New Dictionary(Of String, EventItem)

    ''' <summary>
    ''' After BlockDefinition made the block: with "convert to block" (RetainMode 1) the selected
    ''' entities, now in the block, are replaced by an insert of it at the base point.
    ''' </summary>
    Public Sub Block(ByVal taban As Vector)
        If BlockDefinition.RetainMode <> 1 OrElse Not Blocks.ContainsKey(BlockInsertForm.BlockName) Then Return
        OV.Add()
        Dim bi As New BlockInsert(taban, New Vector(1, 1, 1), New Vector(0, 0, 0), BlockInsertForm.BlockName, GetGlID(), CurrentLayer, New AciColor(256), CurrentLinetype, CurrentLineWeight)
        Entities.Add(bi, Nothing, Nothing, UndoRedoEvent.Yeni, Nothing)
        bi.regen()
        Redraw()
    End Sub

    Public Sub DrawRefresh()
        Redraw()
    End Sub

    ''' <summary>How many inserts of the block the drawing holds (a block in use is not deleted).</summary>
    Public Function isignored(ByVal ad As String) As Integer
        Dim n As Integer = 0
        For Each sayfa As SayfaStructure In Sayfalar.Values
            For Each lay As Layers In sayfa.LayerCollection.Values
                For Each h As IntPtr In lay.CollectionEntities
                    Dim bi = TryCast(GCHandle.FromIntPtr(h).Target, BlockInsert)
                    If bi IsNot Nothing AndAlso String.Equals(bi.BlockName, ad, StringComparison.OrdinalIgnoreCase) Then n += 1
                Next
            Next
        Next
        Return n
    End Function

    ' The insert form's preview state (BlockInsertForm).
    Public Get_From_Editor As Boolean
    Public SelectedBlock As Integer

    Public Sub GetFromEditor()
        Redraw()
    End Sub
    Public Sub RestoreFromEditor()
        Redraw()
    End Sub
    Public Sub CloseEditor()
        Redraw()
    End Sub

    ''' <summary>Shows a command's text in the status bar (the command line's echo).</summary>
    Public Sub commandinput1(ByVal metin As String)
        UserText(metin)
    End Sub

    ' The block editor: BlocksManager opens it on a block (its entities on a page of their own, the
    ' block's base point marked), the Block tab's close button ends it (BlockEditTabForm).
    Public BlockEditorBlockName As String = ""
    Public BlockEditEnabled As Boolean
    Public BlockEditorOriginalDefaultBlockOrigin As Vector
    Private blokOncekiSayfa As SayfaStructure
    Public Const BlokEditorSayfasi As String = "*BlockEditor"

    ''' <summary>The document's settings under the name the block editor reads them (Options.DefaultBlock).</summary>
    Public ReadOnly Property Options As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    ''' <summary>The block the block editor works on.</summary>
    Public ReadOnly Property DefaultBlock As Block
        Get
            Return Blocks(BlockEditorBlockName)
        End Get
    End Property
    Public ReadOnly Property BlockEdit As String
        Get
            Return BlockEditorBlockName
        End Get
    End Property
    Public ReadOnly Property LayerTable As DrawingDocument
        Get
            Return Me
        End Get
    End Property

    ''' <summary>Opens the block editor: a page whose layer shows the block's own entities, and the Block tab.</summary>
    Public Sub GenerateBlockEditor(ByVal yeni As Boolean)
        blokOncekiSayfa = SeciliSayfa
        If Sayfalar.ContainsKey(BlokEditorSayfasi) Then Sayfalar.Remove(BlokEditorSayfasi)
        Dim sayfa = SayfaEkle(BlokEditorSayfasi)
        sayfa.LayerCollection("0").CollectionEntities.AddRange(DefaultBlock.Objects)
        Class1.BlockEditTabPageEkle(CType(Class1.ActiveMainform1, MainForm).MainTab)
        ZoomExtents()
    End Sub

    ''' <summary>Marks the block's base point on the editor page with a small cross (not part of the block).</summary>
    Public Sub AddBlockEditSymbol()
        Dim d As Double = Math.Max(1, Math.Max(DefaultBlock.BBoxGen.X, DefaultBlock.BBoxGen.Y)) / 20
        Dim sifir As Layers = Layers("0")
        Dim l1 As New Line(New Vector(-d, 0), New Vector(d, 0), 0, GetGlID(), sifir, New AciColor(1), CurrentLinetype)
        Dim l2 As New Line(New Vector(0, -d), New Vector(0, d), 0, GetGlID(), sifir, New AciColor(1), CurrentLinetype)
        l1.regen()
        l2.regen()
    End Sub

    ''' <summary>Redraws; "BlockEditClose1" (the Block tab's close button) also ends the block editor.</summary>
    Public Sub Redraw(ByVal neden As String)
        If neden = "BlockEditClose1" AndAlso BlockEditEnabled Then
            BlockEditEnabled = False
            Sayfalar.Remove(BlokEditorSayfasi)
            SeciliSayfa = blokOncekiSayfa
            DefaultBlock.Origin = BlockEditorOriginalDefaultBlockOrigin
            Dim ana = CType(Class1.ActiveMainform1, MainForm)
            For Each pg As TabPage In ana.MainTab.TabPages
                If pg.Name = "TabBlockEdit" Then
                    ana.MainTab.TabPages.Remove(pg)
                    Exit For
                End If
            Next
            Regen()
        End If
        Redraw()
    End Sub

    ' ---- Attribute definitions (AttributeForm) ----

    Public ReadOnly Property AttributeDefinitions As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    ''' <summary>The text styles an attribute can take.</summary>
    Public ReadOnly Property AttributeBlocks As IEnumerable(Of TextStylesInfo)
        Get
            Return TextStyles.Values
        End Get
    End Property
    Public Function GetTextStyle(ByVal ad As String) As TextStylesInfo
        Return TextStyles(ad)
    End Function
    Public Function AttributeDefinitionExists(ByVal ad As String) As Boolean
        Return Attributs.ContainsKey(ad)
    End Function
    Public Function GetAttributeDefinition(ByVal ad As String) As AttributeStructure
        Return Attributs(ad)
    End Function
    ''' <summary>Puts the definition under its (possibly new) name.</summary>
    Public Sub UpdateAttributeDefinition(ByVal eskiAd As String, ByVal tanim As AttributeStructure, ByVal yeniAd As String)
        Attributs.Remove(eskiAd)
        Attributs(yeniAd) = tanim
    End Sub

    ''' <summary>
    ''' After AttributeForm's OK (AttributeMode, then its escape through Execute): the definition is placed
    ''' at the form's point, or, with "specify on screen", at the next click (NoktaTiklandi).
    ''' </summary>
    Private Sub OznitelikModu()
        If Not ObjLib.AttributeForm.AttributeMode Then Return
        If ObjLib.AttributeForm.SpecifyOnScreen Then
            KomutIptal()
            UserText("Öznitelik tanımının ekleme noktası: " & ObjLib.AttributeForm.AttributeName)
        Else
            OznitelikYerlestir(ObjLib.AttributeForm.InsertPt)
        End If
    End Sub

    ''' <summary>
    ''' Places AttributeForm's definition at the point: into the document's definitions (attdeflist) and
    ''' onto the current layer as the text showing its name with that AttributeName (what a block defined
    ''' from it carries); then clears AttributeMode.
    ''' </summary>
    Public Sub OznitelikYerlestir(ByVal pt As Vector)
        ObjLib.AttributeForm.AttributeMode = False
        Dim tanim As New AttributeStructure With {.Name = ObjLib.AttributeForm.AttributeName, .Promt = ObjLib.AttributeForm.Promt,
            .DefaultValue = ObjLib.AttributeForm.DefaultValue, .TextStyle = ObjLib.AttributeForm.TextStyle,
            .TextJustification = CInt(Val(ObjLib.AttributeForm.TextJustification)), .TextHeight = ObjLib.AttributeForm.TextHeight,
            .TextRotation = ObjLib.AttributeForm.TextRotation, .Invisible = ObjLib.AttributeForm.Invisible, .Verify = ObjLib.AttributeForm.Verify,
            .Lock = ObjLib.AttributeForm.LockPosition, .Constant = ObjLib.AttributeForm.Constant, .InsertPt = pt,
            .Type = ObjLib.AttributeForm.Type, .TypeValue = ObjLib.AttributeForm.TypeValue}
        Attributs(tanim.Name) = tanim
        OV.Add()
        ' A definition without a height takes 2.5, as the block reader's do.
        Dim yukseklik As Double = If(tanim.TextHeight > 0, tanim.TextHeight, 2.5)
        Dim tx As New TextObj(pt, 0, GetGlID(), CurrentLayer, YeniRenk(), CurrentLinetype, CurrentLineWeight, tanim.TextStyle, CSng(yukseklik), tanim.Name, New Vector(0, 0, tanim.TextRotation), False)
        tx.AttributeName = tanim.Name
        Yerlestir(tx)
        UserText("")
        Redraw()
    End Sub

    Public Sub RegenerateModel(ByVal tumu As Boolean)
        Regen()
    End Sub
    Public Sub UpdateDrawing()
        Redraw()
    End Sub
    Public Sub UpdateCurrentView()
        Redraw()
    End Sub

    ' ---- Symbol palette (Semboller) ----

    Public Sub SetFocusToDrawing()
        View.Focus()
    End Sub

    ''' <summary>Inserts BlockInsertForm's block at the point picked next (a symbol clicked in the palette).</summary>
    Public Sub EftInsertBlock()
        InsertPoint()
    End Sub

    ' ---- Hatch (the hatch tab, Class1.HatchSecimisle) ----

    ''' <summary>Whether the hatch tab lists raster pictures (True) or line patterns (False).</summary>
    Public IsPattern As Boolean
    ''' <summary>The current hatch: its pattern, angle and scale, and whether it is a raster picture.</summary>
    Public PatternName As String = "SOLID"
    Public HatchAngle As Double
    Public HatchScale As Double = 1
    Public RasterImage As Boolean
    ''' <summary>How many boundaries the hatch being built has picked.</summary>
    Public AllContoursSelected As Integer

    Public Property CurrentHatchPaternType As String
        Get
            Return PatternName
        End Get
        Set(ByVal value As String)
            PatternName = value
        End Set
    End Property
    Public Property CurrentHatchAngle As Double
        Get
            Return HatchAngle
        End Get
        Set(ByVal value As Double)
            HatchAngle = value
        End Set
    End Property
    Public Property CurrentHatchScale As Double
        Get
            Return HatchScale
        End Get
        Set(ByVal value As Double)
            HatchScale = value
        End Set
    End Property

    ''' <summary>A message from a tab to the document: taken as a command name.</summary>
    Public Sub SendMessage(ByVal mesaj As String)
        cmd(mesaj)
    End Sub

    ' ---- Array (the array tab) ----

    ''' <summary>The working plane the array tab names when it closes.</summary>
    Public CalismaDuzlemi As String = ""

    Public Sub CalismaDizlemi(ByVal ad As String)
        CalismaDuzlemi = ad
    End Sub
    Public Sub zoom_all(ByVal hizli As Boolean)
        ZoomExtents()
    End Sub
    Public Sub zoom_all_fast2(ByVal hizli As Boolean)
        ZoomExtents()
    End Sub
    Public ReadOnly Property MainView As DrawingView
        Get
            Return View
        End Get
    End Property

    ' ---- Images (ImageForm) ----

    Public ReadOnly Property Images As KeyedTable(Of InstalledImageStructure)
        Get
            Return InstalledImages
        End Get
    End Property

    ''' <summary>The picture mode the image form asks for next (the image is placed in it).</summary>
    Public ActiveFileType As String = ""

    Public Sub changeActiveFileType(ByVal tur As String)
        ActiveFileType = tur
        cmd(tur)
    End Sub

    ' ---- Snap, grid and polar tracking (SnapGridSetting) ----

    ''' <summary>Snap spacing in X and Y.</summary>
    Public SnapGap As New Vector(10, 10)
    ''' <summary>Grid spacing in X and Y; Z is every how many lines a bold one is drawn.</summary>
    Public GridGap As New Vector(10, 10, 5)
    Public SnapToGridNodes As Boolean
    Public GridVisible As Boolean
    Public GridType As Integer
    Public SnapShape As Integer
    Public SnapType As Integer
    ''' <summary>The polar tracking angle increment, in degrees.</summary>
    Public SnapAngle As Double = 90
    Public PolarTrackingOn As Boolean
    ''' <summary>0: polar angles absolute, 1: relative to the last segment.</summary>
    Public PolarMeaure As Integer
    Public PolarLimitTicks As Boolean
    Public PolarLimit As Boolean
    ''' <summary>The running object snaps.</summary>
    Public Snaps As New ObjSnaps With {.Endpoint = True, .Midpoint = True, .Center = True, .Intersection = True}
    ''' <summary>The additional polar angles.</summary>
    Public ReadOnly polarProp As New KutupsalAcilar

    ''' <summary>A clicked point as a running command (or a definition awaiting its point) takes it: ortho, then the snaps.</summary>
    Private Function KomutNoktasi(ByVal pt As Vector) As Vector
        pt = OrtoNokta(pt)
        If (_komut = Komut.Yok OrElse secimBekleniyor) AndAlso Not ObjLib.AttributeForm.AttributeMode Then Return pt
        Return KenetNokta(pt)
    End Function

    ''' <summary>
    ''' A point given to a command as the snap settings take it: the nearest of the entities' own points
    ''' of a kind the running object snaps turn on, within a few pixels; else, with SnapToGridNodes, the
    ''' nearest snap node (SnapGap); else the point itself.
    ''' </summary>
    Public Function KenetNokta(ByVal pt As Vector) As Vector
        Dim enKucuk As Double = Tolerans(8)
        Dim yakalanan As Vector? = Nothing
        For Each h As IntPtr In Entities.Tumu(True)
            Dim ent As Entity = TryCast(GCHandle.FromIntPtr(h).Target, Entity)
            If ent Is Nothing Then Continue For
            For Each k As Vector In KenetNoktalari(ent)
                Dim d As Double = (k - pt).Lenght
                If d <= enKucuk Then
                    enKucuk = d
                    yakalanan = k
                End If
            Next
        Next
        If yakalanan.HasValue Then Return yakalanan.Value
        If Not SnapToGridNodes OrElse SnapGap.X <= 0 OrElse SnapGap.Y <= 0 Then Return pt
        Return New Vector(Math.Round(pt.X / SnapGap.X) * SnapGap.X, Math.Round(pt.Y / SnapGap.Y) * SnapGap.Y, pt.Z)
    End Function

    ''' <summary>
    ''' The entity's grip points of the kinds Snaps turns on: a line's ends and middle (its grips), an
    ''' arc's ends, a polyline's vertices, a circle's or arc's centre, a text's or insert's insertion point.
    ''' </summary>
    Private Function KenetNoktalari(ByVal ent As Entity) As List(Of Vector)
        Dim liste As New List(Of Vector)
        If TypeOf ent Is Line Then
            For Each t In Tutamaklar(ent)
                If If(t.Key = 3, Snaps.Midpoint, Snaps.Endpoint) Then liste.Add(t.Value)
            Next
        ElseIf TypeOf ent Is Arc Then
            Dim a = DirectCast(ent, Arc)
            If Snaps.Center Then liste.Add(a.Center)
            If Snaps.Endpoint Then
                liste.Add(a.Center + New Vector(a._Radius * Math.Cos(a._StartAngle), a._Radius * Math.Sin(a._StartAngle)))
                liste.Add(a.Center + New Vector(a._Radius * Math.Cos(a._EndAngle), a._Radius * Math.Sin(a._EndAngle)))
            End If
        ElseIf TypeOf ent Is Circle Then
            If Snaps.Center Then liste.Add(DirectCast(ent, Circle).Center)
        ElseIf TypeOf ent Is PolyLineObj Then
            Dim pl = DirectCast(ent, PolyLineObj)
            If Snaps.Endpoint AndAlso pl.Points IsNot Nothing Then liste.AddRange(pl.Points.Select(Function(v) v.Location))
        ElseIf TypeOf ent Is TextObj Then
            If Snaps.Insertion Then liste.Add(DirectCast(ent, TextObj).Origin)
        ElseIf TypeOf ent Is BlockInsert Then
            If Snaps.Insertion Then liste.Add(DirectCast(ent, BlockInsert).Origin)
        End If
        Return liste
    End Function

    Public Class KutupsalAcilar
        Private ReadOnly acilar As New List(Of Double)

        Default Public ReadOnly Property Item(ByVal i As Integer) As Double
            Get
                Return acilar(i)
            End Get
        End Property
        Public ReadOnly Property PolarAngleInc As Integer
            Get
                Return acilar.Count
            End Get
        End Property
        Public Sub addPolarAngle(ByVal aci As Double)
            If Not acilar.Contains(aci) Then acilar.Add(aci)
        End Sub
        Public Sub removePolarAngle(ByVal aci As Double)
            acilar.Remove(aci)
        End Sub
    End Class

    Public Sub redrawall()
        Redraw()
    End Sub

    ' ---- Options (FormOptions) ----

    ''' <summary>Applies the options profile made active (ActiveGlobalSettings) by redrawing with it.</summary>
    Public Sub Call_ModifySetting()
        Redraw()
    End Sub

    ' ---- Purge (PurgeForm) and select similar (Select_Similar_Setting) ----

    Public ReadOnly Property MultilineStyle As KeyedTable(Of MultilineStructure)
        Get
            Return MultiLineStyles
        End Get
    End Property
    ''' <summary>The attribute definitions as a list (PurgeForm keeps the text styles they use).</summary>
    Public ReadOnly Property attdeflist As IEnumerable(Of AttributeStructure)
        Get
            Return Attributs.Values
        End Get
    End Property
    ''' <summary>The document under the name select similar reads the layers through (Project.Layers).</summary>
    Public ReadOnly Property Project As DrawingDocument
        Get
            Return Me
        End Get
    End Property

    Public Sub Regen(ByVal tumSayfalar As Boolean)
        Regen()
    End Sub

    ''' <summary>Puts back the entries every document holds, should a purge have taken them: line type CONTINUOUS and the multiline style MyMLStyle.</summary>
    Public Sub DefaultConfiguration()
        If Not CizgiTipleri.ContainsKey(ContinuousName) Then CizgiTipleri.Add(New CizgiTipi With {.name = ContinuousName, .description = "Solid line", .LineTypeScale = 1, .id = 1}, ContinuousName)
        If Not MultiLineStyles.ContainsKey(VarsayilanCokluCizgi) Then DialogVarsayilanlari()
    End Sub

    ''' <summary>Entities whose line type is no longer in the table take the document's own entry of that name, else CONTINUOUS.</summary>
    Public Sub CleanLinetypes()
        For Each h As IntPtr In Entities.Tumu()
            Dim ent = TryCast(GCHandle.FromIntPtr(h).Target, Entity)
            If ent Is Nothing OrElse ent.MyLineType Is Nothing Then Continue For
            If Not CizgiTipleri.ContainsKey(ent.MyLineType.name) Then ent.MyLineType = CizgiTipleri(ContinuousName)
        Next
    End Sub

    ''' <summary>Redraws after the property window changed an entity.</summary>
    Public Sub Invalidate(ByVal tumu As Boolean)
        Redraw()
    End Sub

    ' ---- Entity properties shown in the property window (Line: Drawing.Coordinates.ZeroPoint) ----

    Public ReadOnly Property Drawing As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property Coordinates As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    ''' <summary>The drawing's zero point: coordinates shown in the property window are measured from it.</summary>
    Public ZeroPoint As New Vector(0, 0, 0)

    ''' <summary>The zero point as the arc reads it (CD.CurrentUCS.OriginPoint).</summary>
    Public ReadOnly Property CurrentUCS As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property OriginPoint As Vector
        Get
            Return ZeroPoint
        End Get
    End Property

    ''' <summary>The zero point as the circle (Doc.Settings.aylakpt.Center_X/Y) and the point (Doc.Ayarlar.Orijin.Kısmi_x/y) read it.</summary>
    Public ReadOnly Property aylakpt As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property Ayarlar As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property Orijin As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property Center_X As Double
        Get
            Return ZeroPoint.X
        End Get
    End Property
    Public ReadOnly Property Center_Y As Double
        Get
            Return ZeroPoint.Y
        End Get
    End Property
    Public ReadOnly Property Kısmi_x As Double
        Get
            Return ZeroPoint.X
        End Get
    End Property
    Public ReadOnly Property Kısmi_y As Double
        Get
            Return ZeroPoint.Y
        End Get
    End Property

    Private _renkler As Collection
    ''' <summary>
    ''' The colours the property window's colour list (LayerColor) offers, a row each after ByLayer:
    ''' ByBlock (0) and the colours 1 to 9.
    ''' </summary>
    Public ReadOnly Property MyColors As Collection
        Get
            If _renkler Is Nothing Then
                _renkler = New Collection
                For i As Short = 0 To 9
                    _renkler.Add(New AciColor(i))
                Next
            End If
            Return _renkler
        End Get
    End Property

    Public Sub Reload()
        Regen()
    End Sub
    Public Sub Render()
        Redraw()
    End Sub

    ' ---- Print (PrintPreview) ----

    ''' <summary>The print dialog whose page is being drawn (its PrintPage handler sets it); a block insert reads the page's settings through it.</summary>
    Public borlandc As PrintPreview

    ''' <summary>The centre of the drawing's extents.</summary>
    Public Function GetMinMax() As Vector
        Dim kutu = Extents()
        Return New Vector(kutu.X + kutu.Width / 2, kutu.Y + kutu.Height / 2, 0)
    End Function

    ''' <summary>The corners of the part of the drawing the view shows.</summary>
    Public Sub InputPickBox(ByRef kose1 As Vector, ByRef kose2 As Vector)
        kose1 = View.ScreenToWorld(New Point(0, View.ClientSize.Height))
        kose2 = View.ScreenToWorld(New Point(View.ClientSize.Width, 0))
    End Sub

    ' ---- Text (FontEdit) and the multiline text toolbar (MTextEdit) ----

    ''' <summary>The current text style's name (FontEdit).</summary>
    Public Property TextStyle As String
        Get
            Return CurrentTextStyleName
        End Get
        Set(ByVal value As String)
            CurrentTextStyleName = value
        End Set
    End Property

    ''' <summary>The text FontEdit last asked for: its style, string, height and angle (the text command places it).</summary>
    Public ReadOnly LastTextStyle As New SonYazi

    Public Class SonYazi
        Public StyID As TextStylesInfo
        Public textStr As String = ""
        Public FontSize As Double = 1
        Public Angle As Double
    End Class

    ''' <summary>The document under the name the toolbar reads the current layer through (Data.CurrentLayer).</summary>
    Public ReadOnly Property Data As DrawingDocument
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' A change from the multiline text toolbar, applied to the selected multiline texts: 0 the font (the
    ''' text style of that font, when the document has one), 1 the height, 6 the colour, 7 the attachment
    ''' point. Bold, italic, underline and strike-out (2 to 5) are inline codes of the text and are not set here.
    ''' </summary>
    Public Sub MTextToolbarChange(ByVal tur As Integer, ByVal deger As Object)
        For Each ent As Entity In SelectedObjects.Entities
            Dim mt = TryCast(ent, Mtext)
            If mt Is Nothing Then Continue For
            Select Case tur
                Case 0
                    Dim stil = TextStyles.Values.FirstOrDefault(Function(s) String.Equals(s.FontName, CStr(deger), StringComparison.OrdinalIgnoreCase))
                    If stil IsNot Nothing Then mt.TextStyle = stil
                Case 1
                    If IsNumeric(deger) AndAlso CDbl(deger) > 0 Then mt.FontSize = CSng(deger)
                Case 6
                    If TypeOf deger Is AciColor Then mt._Color = deger
                Case 7
                    mt.AttachmentPoint = CType(CInt(deger), AttachmentPointStyle)
                Case Else
                    Continue For
            End Select
            mt.RegenTextData()
            mt.regen()
            mt.BBoxupdate()
        Next
        Redraw()
    End Sub

    ' ---- Fillet and chamfer (the fillet and chamfer tabs set Class1's radius, lengths and modes) ----

    ''' <summary>
    ''' With the fillet or chamfer tab in front and two lines selected: joins them with an arc of
    ''' Class1.FilletRadius (fillet) or a line cutting Class1.ChamferLenght1/2 off them (chamfer). Each
    ''' line keeps its end away from the corner; in trim mode (0) its other end is moved to the joint. A
    ''' radius or length of 0 meets the lines at their corner. Without "multiple" the tab closes after one.
    ''' </summary>
    Public Function KoseIsle(ByVal pah As Boolean) As Boolean
        Dim cizgiler = SelectedObjects.Entities.OfType(Of Line)().ToList()
        If cizgiler.Count <> 2 Then Return False
        Dim a As Line = cizgiler(0), b As Line = cizgiler(1)
        Dim kose As Vector
        If Not CizgiKesisimi(a.StartPt, a.EndPt, b.StartPt, b.EndPt, kose) Then Return False
        Dim uzakA As Vector = If((a.StartPt - kose).Lenght > (a.EndPt - kose).Lenght, a.StartPt, a.EndPt)
        Dim uzakB As Vector = If((b.StartPt - kose).Lenght > (b.EndPt - kose).Lenght, b.StartPt, b.EndPt)
        Dim u1 As Vector = (uzakA - kose) / (uzakA - kose).Lenght, u2 As Vector = (uzakB - kose) / (uzakB - kose).Lenght
        Dim yari As Double = Math.Acos(Math.Max(-1, Math.Min(1, u1.X * u2.X + u1.Y * u2.Y))) / 2
        If yari < 0.000001 Then Return False
        Dim t1, t2 As Vector
        OV.Add()
        If pah Then
            t1 = kose + u1 * ChamferLenght1
            t2 = kose + u2 * ChamferLenght2
            If (t1 - t2).Lenght > 0 Then Yerlestir(New Line(t1, t2, 0, GetGlID(), a._Layer, YeniRenk(), CurrentLinetype, CurrentLineWeight))
        Else
            Dim d As Double = FilletRadius / Math.Tan(yari)
            t1 = kose + u1 * d
            t2 = kose + u2 * d
            If FilletRadius > 0 Then
                Dim ortay As Vector = (u1 + u2) / (u1 + u2).Lenght
                Dim merkez As Vector = kose + ortay * (FilletRadius / Math.Sin(yari))
                Dim b1 As Double = AciBul(merkez, t1), b2 As Double = AciBul(merkez, t2)
                ' The arc runs counter-clockwise the short way round, between the tangent points.
                Dim fark As Double = b2 - b1
                If fark < 0 Then fark += 2 * Math.PI
                If fark > Math.PI Then
                    Dim s As Double = b1 : b1 = b2 : b2 = s
                End If
                Yerlestir(New Arc(EntityType.Arc, GetGlID(), merkez, FilletRadius, b1, b2, a._Layer, YeniRenk(), CurrentLinetype, CurrentLineWeight))
            End If
        End If
        If If(pah, ChamferMode, FilletMode) = FilletModeStr.trim Then
            KoseyeKadar(a, uzakA, t1)
            KoseyeKadar(b, uzakB, t2)
        End If
        ClearSelection(False)
        Redraw()
        Return True
    End Function

    ''' <summary>The line keeps its far end and gets the joint as its other end.</summary>
    Private Sub KoseyeKadar(ByVal ln As Line, ByVal uzak As Vector, ByVal yeni As Vector)
        If (ln.StartPt - uzak).Lenght < 0.000000001 Then
            OV.Add(ln, yeni - ln.EndPt, Nothing, UndoRedoEvent.EndPt, OV.Sira)
            ln.EndPt = yeni
        Else
            OV.Add(ln, yeni - ln.StartPt, Nothing, UndoRedoEvent.StartPt, OV.Sira)
            ln.StartPt = yeni
        End If
        ln.regen()
        ln.BBoxupdate()
    End Sub

    ''' <summary>Where the two lines, taken as unbounded, cross; False when they are parallel.</summary>
    Public Shared Function CizgiKesisimi(ByVal p1 As Vector, ByVal p2 As Vector, ByVal q1 As Vector, ByVal q2 As Vector, ByRef kesisim As Vector) As Boolean
        Dim d1 As Vector = p2 - p1, d2 As Vector = q2 - q1
        Dim payda As Double = d1.X * d2.Y - d1.Y * d2.X
        If Math.Abs(payda) < 0.000000001 Then Return False
        Dim t As Double = ((q1.X - p1.X) * d2.Y - (q1.Y - p1.Y) * d2.X) / payda
        kesisim = New Vector(p1.X + d1.X * t, p1.Y + d1.Y * t, 0)
        Return True
    End Function

    ''' <summary>The current page's layers as the entities' Layer property finds them (LayerTable.Items.cu(name)).</summary>
    Public ReadOnly Property Items As KeyedTable(Of Layers)
        Get
            Return Layers
        End Get
    End Property

    ''' <summary>The document under the name dimensions reach layers and the view through (CurrentDrawing).</summary>
    Public ReadOnly Property CurrentDrawing As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property ActiveView As DrawingView
        Get
            Return View
        End Get
    End Property

End Class
