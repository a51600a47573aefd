''' <summary>
''' The names under which the DXF reader (DxfLib.DxfMain.opendxf) and writer (DxfSave2007) reach the
''' document's tables; each returns the one table the document holds.
''' </summary>
Partial Public Class DrawingDocument

    Public Property CollectionLtypes As KeyedTable(Of CizgiTipi)
        Get
            Return CizgiTipleri
        End Get
        Set(ByVal value As KeyedTable(Of CizgiTipi))
            CizgiTipleri = value
        End Set
    End Property
    Public Property CollectionDimStyles As KeyedTable(Of DimensionStyle)
        Get
            Return DimensionStyles
        End Get
        Set(ByVal value As KeyedTable(Of DimensionStyle))
            DimensionStyles = value
        End Set
    End Property
    Public Property CollectionTextStyles As Dictionary(Of String, TextStylesInfo)
        Get
            Return TextStyles
        End Get
        Set(ByVal value As Dictionary(Of String, TextStylesInfo))
            TextStyles = value
        End Set
    End Property
    ''' <summary>The pages (the reader's layouts).</summary>
    Public Property CollectionLayouts As KeyedTable(Of SayfaStructure)
        Get
            Return Sayfalar
        End Get
        Set(ByVal value As KeyedTable(Of SayfaStructure))
            Sayfalar = value
        End Set
    End Property
    ''' <summary>
    ''' The layers' ACI colours as the DXF reader keeps them aside around an external-reference read
    ''' and puts them back; nothing else fills or reads it.
    ''' </summary>
    Public colleAcilayerColor As New Collection
    Public ReadOnly Property InstalledBlocks As KeyedTable(Of Block)
        Get
            Return Blocks
        End Get
    End Property
    ''' <summary>The current page as the reader calls it; its layers are CollectionLayers.</summary>
    Public ReadOnly Property AktifLayout As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    ''' <summary>The current page's layers; setting it gives the page that table.</summary>
    Public Property CollectionLayers As KeyedTable(Of Layers)
        Get
            Return Layers
        End Get
        Set(ByVal value As KeyedTable(Of Layers))
            _seciliSayfa.LayerCollection = value
        End Set
    End Property
    ''' <summary>The header variables of the last DXF file read.</summary>
    Public Property AcadVerLoaded As MyHeaderVariables
        Get
            Return HeaderVariables
        End Get
        Set(ByVal value As MyHeaderVariables)
            HeaderVariables = value
        End Set
    End Property
    ''' <summary>The drawing units and line type scale that a DXF header sets.</summary>
    Public Property HeaderProperties As DrawingProperties
        Get
            Return Properties
        End Get
        Set(ByVal value As DrawingProperties)
            Properties = value
        End Set
    End Property

End Class
