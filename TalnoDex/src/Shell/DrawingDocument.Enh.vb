''' <summary>
''' What the overhead-line profile part (EnhProfil) reaches on the document: the active profile and
''' conductor template, the map points, routes and obstacles of an ENH project, its coordinate
''' system, and the names under which the part reaches the document's layers, settings and views.
''' Where the part uses several names for one thing, one member holds it and the others return it.
''' </summary>
Partial Public Class DrawingDocument

    Private _enhProfil As EnhProfil.ENH_profil

    ''' <summary>The active profile (EnhTab, ProfileCalculator and the factories reach it so).</summary>
    Public Property Dr As EnhProfil.ENH_profil
        Get
            Return _enhProfil
        End Get
        Set(ByVal value As EnhProfil.ENH_profil)
            _enhProfil = value
        End Set
    End Property
    Public Property ActiveProfil As EnhProfil.ENH_profil
        Get
            Return _enhProfil
        End Get
        Set(ByVal value As EnhProfil.ENH_profil)
            _enhProfil = value
        End Set
    End Property
    Public ReadOnly Property Enh_profil As EnhProfil.ENH_profil
        Get
            Return _enhProfil
        End Get
    End Property

    ''' <summary>The active profile's poles in order (the pole entity finds its neighbours by them).</summary>
    Public ReadOnly Property Direkler As List(Of Direk)
        Get
            If _enhProfil Is Nothing Then Return New List(Of Direk)
            Return _enhProfil.Direkler
        End Get
    End Property

    ''' <summary>The active profile's ground points, where its poles find the ground (two names).</summary>
    Public ReadOnly Property DirekObjectProfilListe As KotPtStructure()
        Get
            If _enhProfil Is Nothing OrElse _enhProfil.KotPtler Is Nothing Then Return New KotPtStructure() {}
            Return _enhProfil.KotPtler
        End Get
    End Property
    Public ReadOnly Property DirekObjectListe As KotPtStructure()
        Get
            Return DirekObjectProfilListe
        End Get
    End Property

    ''' <summary>The active conductor template (sag curve) that new poles and the analysis take.</summary>
    Public ld As Enhsablon

    ''' <summary>The routes of the ENH project (each a list of map point IDs).</summary>
    Public MapGuzergahlari As New List(Of MapGuzergah)
    Public Property Guzergahlar As List(Of MapGuzergah)
        Get
            Return MapGuzergahlari
        End Get
        Set(ByVal value As List(Of MapGuzergah))
            MapGuzergahlari = value
        End Set
    End Property
    Public ReadOnly Property GuzergahListesi As List(Of MapGuzergah)
        Get
            Return MapGuzergahlari
        End Get
    End Property

    ''' <summary>The map points of the ENH project, keyed by their label.</summary>
    Public MapNoktalari As Dictionary(Of String, MapNokta) = New KeyedTable(Of MapNokta)
    Public ReadOnly Property EnhMapNoktalar As Dictionary(Of String, MapNokta)
        Get
            Return MapNoktalari
        End Get
    End Property
    Public ReadOnly Property Noktalar As Dictionary(Of String, MapNokta)
        Get
            Return MapNoktalari
        End Get
    End Property
    ''' <summary>The map point table as the profile reaches its items (fo.fP).</summary>
    Public ReadOnly Property fo As Dictionary(Of String, MapNokta)
        Get
            Return MapNoktalari
        End Get
    End Property
    ''' <summary>The map points as a list (the profile's ground line looks its points up in it).</summary>
    Public ReadOnly Property MapNoktaList As List(Of MapNokta)
        Get
            Return MapNoktalari.Values.ToList()
        End Get
    End Property


    ''' <summary>The obstacles (ground symbols) of the ENH project.</summary>
    Public MapEngelleri As New List(Of MapEngel)
    Public ReadOnly Property EngelListesi As List(Of MapEngel)
        Get
            Return MapEngelleri
        End Get
    End Property
    Public ReadOnly Property Engeller As List(Of MapEngel)
        Get
            Return MapEngelleri
        End Get
    End Property

    ''' <summary>The EPSG code of the drawing's coordinates (0: none; held as CoordinateSystem) and the name it is shown under.</summary>
    Public Property SRID As Integer
        Get
            Return CoordinateSystem
        End Get
        Set(ByVal value As Integer)
            CoordinateSystem = value
        End Set
    End Property
    Public defaultCRSShow As String
    Public ReadOnly Property Ll As Integer
        Get
            Return SRID
        End Get
    End Property

    ''' <summary>The property grid that shows the selection, while one is open.</summary>
    Public selectedObjectProps As PropertyGrid

    ''' <summary>The project information (the header's name for ProjeBilgileri).</summary>
    Public Property ProjeBilgiileri As ProjeBilgiTip
        Get
            Return ProjeBilgileri
        End Get
        Set(ByVal value As ProjeBilgiTip)
            ProjeBilgileri = value
        End Set
    End Property

    ' The settings new electrical symbols (poles) are drawn with: the drawing's current ones.
    Public ReadOnly Property ElektrikSembolLayer As Layers
        Get
            Return CurrentLayer
        End Get
    End Property
    Public ReadOnly Property ElektrikSembolColor As AciColor
        Get
            Return CurrentColor
        End Get
    End Property
    Public ReadOnly Property ElektrikSembolLType As CizgiTipi
        Get
            Return CurrentLinetype
        End Get
    End Property
    Public ReadOnly Property ElektrikSembolLTypeScale As Double
        Get
            Return Properties.DrawingUnits_LTscale
        End Get
    End Property
    Public ReadOnly Property ElektrikSembolLWeight As LineWeight
        Get
            Return CurrentLineWeight
        End Get
    End Property

    ' The drawing's current colour, line type and weight under the names LayerAyarla reads.
    Public ReadOnly Property Color As AciColor
        Get
            Return CurrentColor
        End Get
    End Property
    Public ReadOnly Property Tip As CizgiTipi
        Get
            Return CurrentLinetype
        End Get
    End Property
    Public ReadOnly Property Kalinlik As LineWeight
        Get
            Return CurrentLineWeight
        End Get
    End Property


    ''' <summary>The line type scale under the name the conductor template reads it by.</summary>
    Public ReadOnly Property CizgiTipiOlcegi As Double
        Get
            Return Properties.DrawingUnits_LTscale
        End Get
    End Property

    ''' <summary>The standard text style (the ENH reader gives new poles' labels this one).</summary>
    Public ReadOnly Property Standard As TextStylesInfo
        Get
            Return TextStyles(StandardName)
        End Get
    End Property

    ''' <summary>
    ''' The settings of layer "0" that the ENH reader gives its points and route, and the grid and
    ''' snap settings it turns on for a coordinate system.
    ''' </summary>
    Public ReadOnly Property LayerZero As KatmanSifir
        Get
            Return New KatmanSifir(Layers("0"), Me)
        End Get
    End Property
    Public Class KatmanSifir
        Public ReadOnly Layer As Layers
        Public ReadOnly Grid As IzgaraAyari
        Public Sub New(ByVal katman As Layers, ByVal belge As DrawingDocument)
            Layer = katman
            Grid = New IzgaraAyari(belge)
        End Sub
        Public ReadOnly Property LType As CizgiTipi
            Get
                Return Layer.LineType
            End Get
        End Property
        Public ReadOnly Property LColor As AciColor
            Get
                Return Layer.color
            End Get
        End Property
        Public ReadOnly Property Lweight As LineWeight
            Get
                Return Layer._LineWeight
            End Get
        End Property
    End Class

    ''' <summary>The document's grid and snap settings (those the snap/grid dialog writes) under the ENH reader's names.</summary>
    Public Class IzgaraAyari
        Private ReadOnly belge As DrawingDocument
        Public Sub New(ByVal belge As DrawingDocument)
            Me.belge = belge
        End Sub
        Public Property Visible As Boolean
            Get
                Return belge.GridVisible
            End Get
            Set(ByVal value As Boolean)
                belge.GridVisible = value
            End Set
        End Property
        Public Property SnapOn As Boolean
            Get
                Return belge.SnapToGridNodes
            End Get
            Set(ByVal value As Boolean)
                belge.SnapToGridNodes = value
            End Set
        End Property
        Public Property GridTip As Integer
            Get
                Return belge.GridType
            End Get
            Set(ByVal value As Integer)
                belge.GridType = value
            End Set
        End Property
    End Class

    ''' <summary>The active profile as the template dialog re-renders it (ESP.render()).</summary>
    Public ReadOnly Property ESP As ProfilCizimi
        Get
            Return New ProfilCizimi(Me)
        End Get
    End Property
    Public Class ProfilCizimi
        Private ReadOnly belge As DrawingDocument
        Public Sub New(ByVal belge As DrawingDocument)
            Me.belge = belge
        End Sub
        ''' <summary>Rebuilds the active profile's drawing, when there is a profile.</summary>
        Public Sub render()
            If belge.Dr Is Nothing Then Return
            belge.View.MakeCurrent()
            belge.Dr.regen()
        End Sub
    End Class
    ''' <summary>Draws the view at once.</summary>
    Public Sub Update()
        View.Refresh()
    End Sub

    ' The document under the names the profile part reaches its settings, layer table, layout and
    ' views by.
    Public ReadOnly Property Ronesans As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property System_Variables As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property TextStyleCollection As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property Settings As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property CADdoc As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property LayerManager As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property LayersTreeView As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property LayoutCont As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    ''' <summary>The current page (its ActiveViewPort is saved and put back around the profile commands).</summary>
    Public ReadOnly Property Gorunum As SayfaStructure
        Get
            Return _seciliSayfa
        End Get
    End Property
    Public ReadOnly Property Fu As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    ''' <summary>The layer table (Fu.FV), whose items (fP) are the current page's layers.</summary>
    Public ReadOnly Property FV As KeyedTable(Of Layers)
        Get
            Return Layers
        End Get
    End Property

    ''' <summary>The handles of every entity on the current page's layers.</summary>
    Public ReadOnly Property ITK As List(Of IntPtr)
        Get
            Return Entities.Tumu()
        End Get
    End Property


    ''' <summary>
    ''' The profile commands switch view updates off while they rebuild; the shell's view draws only
    ''' when it is asked to (Redraw, Regen), so there is nothing to hold back.
    ''' </summary>
    Public Sub ViewupdateEnable(ByVal acik As Boolean)
    End Sub

    ''' <summary>The document has one page tab, the view; arranging the tabs shows the current page.</summary>
    Public Sub ReArrangeTabs()
        Redraw()
    End Sub

    ''' <summary>Rebuilds the display lists and redraws.</summary>
    Public Sub Refresh()
        Regen()
    End Sub

End Class

''' <summary>
''' The document's text style table; its active style is the one new texts take (the document's
''' current style).
''' </summary>
Public Class TextStyleTable
    Inherits KeyedTable(Of TextStylesInfo)

    Public ReadOnly Property ActiveTextStyle As TextStylesInfo
        Get
            Dim doc = TryCast(Class1.ActiveDoc1, DrawingDocument)
            Dim ad As String = If(doc Is Nothing, DrawingDocument.StandardName, doc.CurrentTextStyleName)
            Return If(ContainsKey(ad), Me(ad), Nothing)
        End Get
    End Property

    ''' <summary>The current style under the name a point's label reads it by.</summary>
    Public ReadOnly Property Aktif As TextStylesInfo
        Get
            Return ActiveTextStyle
        End Get
    End Property

End Class
