Imports System.Runtime.InteropServices

''' <summary>
''' The drawing document: pages (SayfaStructure, each with its layers and viewports), line types, text
''' styles, blocks, dimension styles and the current drawing settings. The parts reach it late-bound
''' through Class1.ActiveDoc1 and call one table under several names; each table is held once and the
''' other names are thin properties returning it.
''' </summary>
Public Class DrawingDocument

    Public View As DrawingView
    Public FileName As String = ""

    Public Sayfalar As New KeyedTable(Of SayfaStructure)
    Private _seciliSayfa As SayfaStructure
    Public CizgiTipleri As New KeyedTable(Of CizgiTipi)
    Public Blocks As New KeyedTable(Of Block)
    Public MultiLineStyles As New KeyedTable(Of MultilineStructure)
    Public InstalledImages As New KeyedTable(Of InstalledImageStructure)
    Public Attributs As New KeyedTable(Of AttributeStructure)
    Public Properties As New DrawingProperties With {.BackColor = New AciColor(0, 0, 0), .DrawingUnits_LTscale = 1}
    Public HeaderVariables As New MyHeaderVariables
    Public ProjeBilgileri As New ProjeBilgiTip

    Public CurrentTextStyleName As String = StandardName
    Public CurrentDimensionStyleName As String = StandardName
    Public CurrentColor As New AciColor(256)
    Public CurrentLineWeight As LineWeight = LineWeight.ByLayer
    Public dynamicblockscaleMode As DynamicBlockScaleMode
    Public drawingUnits_AngleFormat As Integer
    Public EnableMeasurementWhileDrawing As Boolean
    ' The current colour index, line type index and line weight as the header section keeps them.
    Public layerindex As Integer
    Public cizgitipi_index As Integer
    Public elemankalinligi As Integer
    Public LayerNo As Integer
    Public SonSayfaNo As Integer

    ' Drawing extents and limits as the header section writes them.
    Public DrawingExt_Min As Integer
    Public DrawingExt_max As Integer
    Public DrawingLimit_Max As Integer
    Public DrawingLimit_min As Integer
    ''' <summary>The map type saved with the drawing.</summary>
    Public aEw As satelliteMapType

    Public Const StandardName As String = "Standard"
    Public Const ContinuousName As String = "CONTINUOUS"
    Public Const ModelName As String = "Model"

    Public Sub New(ByVal view As DrawingView)
        Me.View = view
        Dim surekli As New CizgiTipi With {.name = ContinuousName, .description = "Solid line", .LineTypeScale = 1, .id = 1}
        CizgiTipleri.Add(surekli, ContinuousName)
        Dim yazi As FontConnectionInfo = If(FontCollections.Count > 0, FontCollections(1), Nothing)
        TextStyles.Add(StandardName, New TextStylesInfo With {.Name = StandardName, .FontName = yazi.FontName, .SetCadFont = yazi, .widthFactor = 1, .id = 1})
        DimentionModule.CreateDimArrows()
        Dim ok As Block = DimArrows(DimentionModule.ok2)
        DimensionStyles.Add(StandardName, New DimensionStyle With {.name = StandardName, .LeaderArrow = ok, .DimArrow1 = ok, .DimArrow2 = ok, .TextStyle = TextStyles(StandardName)})
        SayfaEkle(ModelName)
        DialogVarsayilanlari()
    End Sub

    ''' <summary>Adds a page with layer "0" and its four viewports and makes it the current page.</summary>
    Public Function SayfaEkle(ByVal ad As String) As SayfaStructure
        SonSayfaNo += 1
        Dim sayfa As New SayfaStructure With {.SayfaAdi = ad, .id = SonSayfaNo}
        sayfa.LayerCollection = New LayerTable
        sayfa.SecilenCizgiler = New List(Of IntPtr)
        sayfa.SecilenCizgiler2 = New List(Of Entity)
        For i = 0 To 3
            sayfa.ViewPort(i) = New ViewPortStructure With {.ID = i, .PanPt = New Vector(0, 100), .ScaleFactor = New Vector(5, 5, 5), .View = ViewPortName.Top}
        Next
        sayfa.activeViewPort = sayfa.ViewPort(0)
        sayfa.BaseViewPort = sayfa.ViewPort(0)
        LayerNo += 1
        Dim sifir As New Layers("0", New AciColor(7), False, False, True, CizgiTipleri(ContinuousName), LineWeight.Default1) With {.GlID = LayerNo, .Owner = CStr(sayfa.id)}
        sayfa.LayerCollection.Add("0", sifir)
        sayfa.ActiveLayerIndex = sifir
        sayfa.ActiveColorIndex = New AciColor(256)
        sayfa.ByLayerColor = New AciColor(256)
        sayfa.ByBlockColor = New AciColor(0)
        sayfa.ActiveLineType = CizgiTipleri(ContinuousName)
        sayfa.ActiveLineTypeScale = 1
        Sayfalar.Add(ad, sayfa)
        _seciliSayfa = sayfa
        Return sayfa
    End Function

    ''' <summary>The current page.</summary>
    Public Property SeciliSayfa As SayfaStructure
        Get
            Return _seciliSayfa
        End Get
        Set(ByVal value As SayfaStructure)
            _seciliSayfa = value
        End Set
    End Property

    ''' <summary>The document itself, for callers that reach its members through Doc/Document/ActiveSayfa.</summary>
    Public ReadOnly Property Doc As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property Document As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property ActiveSayfa As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property ActiveSayfaStructure As SayfaStructure
        Get
            Return _seciliSayfa
        End Get
    End Property
    Public ReadOnly Property SayfaStructureList As KeyedTable(Of SayfaStructure)
        Get
            Return Sayfalar
        End Get
    End Property

    Public ReadOnly Property LineTypes As KeyedTable(Of CizgiTipi)
        Get
            Return CizgiTipleri
        End Get
    End Property
    Public ReadOnly Property BlockList As KeyedTable(Of Block)
        Get
            Return Blocks
        End Get
    End Property
    Public ReadOnly Property GI As KeyedTable(Of MultilineStructure)
        Get
            Return MultiLineStyles
        End Get
    End Property
    Public ReadOnly Property Bh As KeyedTable(Of InstalledImageStructure)
        Get
            Return InstalledImages
        End Get
    End Property
    Public ReadOnly Property Cl As KeyedTable(Of DimensionStyle)
        Get
            Return DimensionStyles
        End Get
    End Property
    ''' <summary>The attribute definitions; the save routine hands back a name-keyed Collection of them.</summary>
    Public Property dl As Object
        Get
            Return Attributs
        End Get
        Set(ByVal value As Object)
            Dim tablo As New KeyedTable(Of AttributeStructure)
            For Each itm As AttributeStructure In value
                tablo.Add(itm, itm.Name)
            Next
            Attributs = tablo
        End Set
    End Property

    ''' <summary>The attribute definitions by name (a text that stands for an attribute stores its id).</summary>
    Public ReadOnly Property custshapes As KeyedTable(Of AttributeStructure)
        Get
            Return Attributs
        End Get
    End Property
    ''' <summary>Line type scale of the drawing (the header's LTscale).</summary>
    Public ReadOnly Property cizgikalinligi As Double
        Get
            Return Properties.DrawingUnits_LTscale
        End Get
    End Property
    Public ReadOnly Property LineTypeScales As Double
        Get
            Return Properties.DrawingUnits_LTscale
        End Get
    End Property
    ''' <summary>The name of the current page; setting it makes that page current.</summary>
    Public Property AktifSayfa As String
        Get
            Return _seciliSayfa.SayfaAdi
        End Get
        Set(ByVal value As String)
            _seciliSayfa = Sayfalar(value)
        End Set
    End Property
    Public Property ActiveSayfaAdi As String
        Get
            Return AktifSayfa
        End Get
        Set(ByVal value As String)
            AktifSayfa = value
        End Set
    End Property
    Public Property AktifSayfaYapisi As SayfaStructure
        Get
            Return _seciliSayfa
        End Get
        Set(ByVal value As SayfaStructure)
            _seciliSayfa = value
        End Set
    End Property
    Public Property activeSayfaStruct As SayfaStructure
        Get
            Return _seciliSayfa
        End Get
        Set(ByVal value As SayfaStructure)
            _seciliSayfa = value
        End Set
    End Property
    Public ReadOnly Property pageCollection As KeyedTable(Of SayfaStructure)
        Get
            Return Sayfalar
        End Get
    End Property

    ''' <summary>The drawing area in pixels (the view's).</summary>
    Public ReadOnly Property DisplayRectangle As Rectangle
        Get
            Return View.DisplayRectangle
        End Get
    End Property
    ' The header section's names for the same settings.
    Public ReadOnly Property GetDrawingProperties As DrawingProperties
        Get
            Return Properties
        End Get
    End Property
    Public ReadOnly Property dmStyleIndex As Integer
        Get
            Return cizgitipi_index
        End Get
    End Property
    Public ReadOnly Property FirstViewportid As Integer
        Get
            Return layerindex
        End Get
    End Property
    Public ReadOnly Property dmCizgiOrnekID As Integer
        Get
            Return elemankalinligi
        End Get
    End Property
    ''' <summary>The hatch area colour the header keeps (not used by the reader).</summary>
    Public Getdmhatchareacolor As Integer
    Public ReadOnly Property dmDimStyleName As String
        Get
            Return CurrentDimensionStyleName
        End Get
    End Property
    Public ReadOnly Property FirstViewport As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    ''' <summary>The drawing's extents as the header section saves them.</summary>
    Public ReadOnly Property DrawingLimits As CizimSinirlari
        Get
            Dim kutu = Extents()
            Return New CizimSinirlari With {.Min = New Vector(kutu.Left, kutu.Top), .Max = New Vector(kutu.Right, kutu.Bottom), .Center = New Vector(kutu.Left + kutu.Width / 2, kutu.Top + kutu.Height / 2)}
        End Get
    End Property
    Public Class CizimSinirlari
        Public Min As Vector
        Public Max As Vector
        Public Center As Vector
    End Class

    Public ReadOnly Property Pages As KeyedTable(Of SayfaStructure)
        Get
            Return Sayfalar
        End Get
    End Property
    Public Property GetAttributeList As Object
        Get
            Return dl
        End Get
        Set(ByVal value As Object)
            dl = value
        End Set
    End Property
    Public ReadOnly Property GetTextStyleList As KeyedTable(Of TextStylesInfo)
        Get
            Return _textStyles
        End Get
    End Property
    Public ReadOnly Property GetMultiLine_Style As KeyedTable(Of MultilineStructure)
        Get
            Return MultiLineStyles
        End Get
    End Property
    Public ReadOnly Property getImageStyles As KeyedTable(Of InstalledImageStructure)
        Get
            Return InstalledImages
        End Get
    End Property
    Public ReadOnly Property getDimensionStyles As KeyedTable(Of DimensionStyle)
        Get
            Return DimensionStyles
        End Get
    End Property
    Public Function HasBlockDef(ByVal ad As String) As Boolean
        Return Attributs.ContainsKey(ad)
    End Function
    Public Function GetBlockDef(ByVal ad As String) As AttributeStructure
        Return Attributs(ad)
    End Function
    ''' <summary>Empties the text style list before a file's styles are added.</summary>
    Public Sub Update_textstyle_list()
        TextStyles.Clear()
    End Sub
    Public Sub TextStyle_Add(ByVal ad As String, ByVal stil As TextStylesInfo)
        TextStyles(ad) = stil
    End Sub
    Public ReadOnly Property Bloklar As KeyedTable(Of Block)
        Get
            Return Blocks
        End Get
    End Property
    Public ReadOnly Property Dimstyles As KeyedTable(Of DimensionStyle)
        Get
            Return DimensionStyles
        End Get
    End Property
    ''' <summary>The current page's layers.</summary>
    Public ReadOnly Property Layers As LayerTable
        Get
            ' A page read from a file comes with a plain Dictionary; it is taken over into a table.
            Dim tablo = TryCast(_seciliSayfa.LayerCollection, LayerTable)
            If tablo Is Nothing Then
                tablo = New LayerTable
                For Each kv In _seciliSayfa.LayerCollection
                    tablo.Add(kv.Key, kv.Value)
                Next
                _seciliSayfa.LayerCollection = tablo
            End If
            Return tablo
        End Get
    End Property

    ''' <summary>The current layer (the page's ActiveLayerIndex).</summary>
    Public Property CurrentLayer As Layers
        Get
            Return _seciliSayfa.ActiveLayerIndex
        End Get
        Set(ByVal value As Layers)
            _seciliSayfa.ActiveLayerIndex = value
        End Set
    End Property

    Public Property CurrentLinetype As CizgiTipi
        Get
            Return _seciliSayfa.ActiveLineType
        End Get
        Set(ByVal value As CizgiTipi)
            _seciliSayfa.ActiveLineType = value
        End Set
    End Property

    ''' <summary>Line type by 1-based position (Line.regen and Circle.regen ask for 1, the solid line).</summary>
    Public Function get_LineType(ByVal index As Integer) As CizgiTipi
        Return CizgiTipleri(index)
    End Function

    ''' <summary>Bounding box of every entity on the visible layers of the current page.</summary>
    Public Function Extents() As RectangleF
        Dim kutu As RectangleF = RectangleF.Empty
        For Each lay As Layers In Layers.Values
            If Not lay.IsVisible Then Continue For
            For Each h As IntPtr In lay.CollectionEntities
                Dim ent As Entity = TryCast(GCHandle.FromIntPtr(h).Target, Entity)
                If ent Is Nothing Then Continue For
                ent.BBoxupdate()
                kutu = If(kutu.IsEmpty, ent.BOundingBox, RectangleF.Union(kutu, ent.BOundingBox))
            Next
        Next
        Return kutu
    End Function

    ''' <summary>Shows the current page after a file is read: rebuilds the display lists and redraws.</summary>
    Public Sub drawPage()
        Regen()
    End Sub

    Public Sub Redraw()
        View.Invalidate()
    End Sub

    ''' <summary>Rebuilds every entity's display list, then redraws.</summary>
    Public Sub Regen()
        View.MakeCurrent()
        For Each sayfa As SayfaStructure In Sayfalar.Values
            For Each lay As Layers In sayfa.LayerCollection.Values
                For Each h As IntPtr In lay.CollectionEntities
                    Dim ent As Entity = TryCast(GCHandle.FromIntPtr(h).Target, Entity)
                    If ent IsNot Nothing Then ent.regen()
                Next
            Next
        Next
        Redraw()
    End Sub

    Public Sub ZoomExtents()
        View.ZoomExtents()
    End Sub

End Class
