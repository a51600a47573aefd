''' <summary>
''' The members the web map (setcadmapclass) calls on the document: its importers, layer walks,
''' tile refresh, pan and route.
''' </summary>
Partial Public Class DrawingDocument

    Private _ayarlar As CizimAyarlari

    ''' <summary>The drawing's current settings and layers, as the map's profile, KML and elevation jobs reach them.</summary>
    Public ReadOnly Property Objects As CizimAyarlari
        Get
            If _ayarlar Is Nothing Then _ayarlar = New CizimAyarlari(Me)
            Return _ayarlar
        End Get
    End Property
    Public ReadOnly Property getDatabase As CizimAyarlari
        Get
            Return Objects
        End Get
    End Property

    ''' <summary>The current line type (OpenOGHAT's new layer takes it).</summary>
    Public ReadOnly Property CizgiTipiF As CizgiTipi
        Get
            Return CurrentLinetype
        End Get
    End Property

    ''' <summary>The last layer GL id given out; the importers raise it before giving a new layer its id.</summary>
    Public Property LayerCount As Integer
        Get
            Return LayerNo
        End Get
        Set(ByVal value As Integer)
            LayerNo = value
        End Set
    End Property
    Public Property MaxLayerID As Integer
        Get
            Return LayerNo
        End Get
        Set(ByVal value As Integer)
            LayerNo = value
        End Set
    End Property

    Public Sub AddLayer(ByVal lay As Layers)
        Layers.Add(lay.Name, lay)
    End Sub

    ''' <summary>The map type ("Title,MapType") chosen for this drawing.</summary>
    Public SnapModeOption As String = ""

    ''' <summary>The map's pixel area: the view's.</summary>
    Public ReadOnly Property Maps As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property PixelData As Size
        Get
            Return View.ClientSize
        End Get
    End Property

    ''' <summary>The drawing view is a plan view.</summary>
    Public perspective As Boolean

    ''' <summary>The map's pan (pixels at its zoom level) and zoom level when the tiles were last asked for.</summary>
    Public PixelX As Long
    Public PixelY As Long
    Public Zoom As Double

    Public ReadOnly Property view1 As DrawingView
        Get
            Return View
        End Get
    End Property

    ''' <summary>Rebuilds the display lists and redraws (the flag is not used).</summary>
    Public Sub update(ByVal tumu As Boolean)
        Regen()
    End Sub

    ''' <summary>The line types under the name points take theirs by (PointEnt: Tiplerimiz.Item("Solid"), Tiplerimiz(1)).</summary>
    Public ReadOnly Property Tiplerimiz As CizgiTipiAdlari
        Get
            Return New CizgiTipiAdlari(CizgiTipleri)
        End Get
    End Property

    Public Sub zoomAll()
        ZoomExtents()
    End Sub

End Class

''' <summary>
''' The document's current line type, colour, line weight and layer and its layer table, under the
''' names the map code (Objects.*, getDatabase.*) and LineTypeForm (MainLayer.*) use.
''' </summary>
Public Class CizimAyarlari

    Private ReadOnly _doc As DrawingDocument

    Public Sub New(ByVal doc As DrawingDocument)
        _doc = doc
    End Sub

    Public ReadOnly Property Parent As DrawingDocument
        Get
            Return _doc
        End Get
    End Property

    ''' <summary>
    ''' The current line type. LineTypeForm sets a line type, or for the list's first three entries
    ''' their position as -1, 0 or 1, which stands for that entry.
    ''' </summary>
    Public Property LineType As Object
        Get
            Return _doc.CurrentLinetype
        End Get
        Set(ByVal value As Object)
            If TypeOf value Is CizgiTipi Then
                _doc.CurrentLinetype = value
            ElseIf CInt(value) + 2 <= _doc.CizgiTipleri.Count Then
                _doc.CurrentLinetype = _doc.CizgiTipleri(CInt(value) + 2)
            End If
        End Set
    End Property

    Public ReadOnly Property linewidth As LineWeight
        Get
            Return _doc.CurrentLineWeight
        End Get
    End Property

    Public ReadOnly Property CollectionLayers As KeyedTable(Of Layers)
        Get
            Return _doc.Layers
        End Get
    End Property

    Public ReadOnly Property Color As AciColor
        Get
            Return _doc.CurrentColor
        End Get
    End Property

    Public ReadOnly Property LineTypes As CizgiTipi
        Get
            Return _doc.CurrentLinetype
        End Get
    End Property
    Public ReadOnly Property getCizgiTipi As CizgiTipi
        Get
            Return _doc.CurrentLinetype
        End Get
    End Property

    Public ReadOnly Property LineWeight As LineWeight
        Get
            Return _doc.CurrentLineWeight
        End Get
    End Property

    Public ReadOnly Property currentlayer As Layers
        Get
            Return _doc.CurrentLayer
        End Get
    End Property

    ''' <summary>The text styles an attribute definition can take (AttributeForm: Objects.AttributeBlocks, Objects.GetTextStyle).</summary>
    Public ReadOnly Property AttributeBlocks As IEnumerable(Of TextStylesInfo)
        Get
            Return _doc.AttributeBlocks
        End Get
    End Property
    Public Function GetTextStyle(ByVal ad As String) As TextStylesInfo
        Return _doc.GetTextStyle(ad)
    End Function

    ''' <summary>The layer table as the route adds its layer to it.</summary>
    Public ReadOnly Property getLayers As CizimAyarlari
        Get
            Return Me
        End Get
    End Property

    ''' <summary>The layer of that name, added (white, solid) when the page has none.</summary>
    Public Function add(ByVal ad As String) As Layers
        If _doc.Layers.ContainsKey(ad) Then Return _doc.Layers(ad)
        _doc.LayerNo += 1
        Dim lay As New Layers(ad, New AciColor(7), False, False, True, _doc.CizgiTipleri(DrawingDocument.ContinuousName), LineWeight.Default1) With {.GlID = _doc.LayerNo, .Owner = CStr(_doc.SeciliSayfa.id)}
        _doc.Layers.Add(ad, lay)
        Return lay
    End Function

End Class

''' <summary>
''' The line type table as points reach it: by position (1 is the solid line) or by name, "Solid"
''' being the solid line, which the document keeps as CONTINUOUS.
''' </summary>
Public Class CizgiTipiAdlari

    Public Const SolidName As String = "Solid"
    Private ReadOnly _tablo As KeyedTable(Of CizgiTipi)

    Public Sub New(ByVal tablo As KeyedTable(Of CizgiTipi))
        _tablo = tablo
    End Sub

    Default Public ReadOnly Property Item(ByVal ad As String) As CizgiTipi
        Get
            Return _tablo(If(String.Equals(ad, SolidName, StringComparison.OrdinalIgnoreCase), DrawingDocument.ContinuousName, ad))
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal sira As Integer) As CizgiTipi
        Get
            Return _tablo(sira)
        End Get
    End Property

End Class
