Imports System.Runtime.InteropServices

''' <summary>
''' The document members that the EDS part's jobs (galneza) call, each under the name its
''' caller uses; names for something the document already holds are thin members returning it.
''' </summary>
Partial Public Class DrawingDocument

    ''' <summary>The current page's layout, model space and active model space: the document itself.</summary>
    Public ReadOnly Property ActiveLayout As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property ModelSpace As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property ActiveModelSpace As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property Model As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property GetLayers As LayerTable
        Get
            Return Layers
        End Get
    End Property

    ''' <summary>
    ''' What a TransmissionObj reads when it is made: the drawing (OrjinalDoc, its line type scale),
    ''' the text styles (VarsayilanlariUret) and the line types (CizgiTipiEkle).
    ''' </summary>
    Public ReadOnly Property OrjinalDoc As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property LinetypeScale As Double
        Get
            Return LineTypeScales
        End Get
    End Property
    Public ReadOnly Property VarsayilanlariUret As KeyedTable(Of TextStylesInfo)
        Get
            Return TextStyles
        End Get
    End Property
    Public ReadOnly Property CizgiTipiEkle As KeyedTable(Of CizgiTipi)
        Get
            Return CizgiTipleri
        End Get
    End Property

    ''' <summary>The document's table sets (its layers): the document itself.</summary>
    Public ReadOnly Property Tables As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    ''' <summary>The document under the name the unique-id and group-id counters scan its layers by.</summary>
    Public ReadOnly Property Database As DrawingDocument
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' The load-flow network of the current page: its TransmissionObj elements (buses, branches,
    ''' lines). The solver reaches it as Network, GetEntities and KapasitorOlustur.
    ''' </summary>
    Public ReadOnly Property Network As EdsSebeke
        Get
            Return New EdsSebeke(Varliklar().OfType(Of galneza.TransmissionObj)().ToList())
        End Get
    End Property
    Public ReadOnly Property GetEntities As EdsSebeke
        Get
            Return Network
        End Get
    End Property
    Public ReadOnly Property KapasitorOlustur As EdsSebeke
        Get
            Return Network
        End Get
    End Property

    Public Class EdsSebeke
        ''' <summary>Every element of the network.</summary>
        Public ReadOnly Transmission As List(Of galneza.TransmissionObj)
        Public Settings As New EdsSebekeAyari
        Public Sub New(ByVal elemanlar As List(Of galneza.TransmissionObj))
            Transmission = elemanlar
        End Sub
        ''' <summary>The buses: the bars (TypeAlt 10).</summary>
        Public ReadOnly Property Buses As List(Of galneza.TransmissionObj)
            Get
                Return Transmission.Where(Function(t) t.TypeAlt = 10).ToList()
            End Get
        End Property
        ''' <summary>Every element that is not a bar; the solver takes its lines and transformers from them.</summary>
        Public ReadOnly Property Branches As List(Of galneza.TransmissionObj)
            Get
                Return Transmission.Where(Function(t) t.TypeAlt <> 10).ToList()
            End Get
        End Property
        ''' <summary>The lines and the elements hung on a bar (TypeAlt 5 to 9).</summary>
        Public ReadOnly Property Lines As List(Of galneza.TransmissionObj)
            Get
                Return Transmission.Where(Function(t) t.TypeAlt >= 5 AndAlso t.TypeAlt <= 9).ToList()
            End Get
        End Property
        ''' <summary>The number of buses (the solver sizes its flow tables by it).</summary>
        Public ReadOnly Property LineEuCount As Integer
            Get
                Return Buses.Count
            End Get
        End Property
    End Class

    Public Class EdsSebekeAyari
        Public BaseValues As New EdsTabanDegerleri
    End Class
    Public Class EdsTabanDegerleri
        ''' <summary>Base power of the per-unit system, MVA.</summary>
        Public PowerBase As Double = 1
    End Class

    ''' <summary>The current page's layers (the page owns them).</summary>
    Public Function GetOwnerLayers() As List(Of Layers)
        Return Layers.Values.ToList()
    End Function

    ''' <summary>Every entity on the current page, in layer order.</summary>
    Private Iterator Function Varliklar() As IEnumerable(Of Entity)
        For Each h As IntPtr In Entities.Tumu()
            Dim ent As Entity = TryCast(GCHandle.FromIntPtr(h).Target, Entity)
            If ent IsNot Nothing Then Yield ent
        Next
    End Function

    ''' <summary>The block inserts of the current page, as the handles the layers keep them by.</summary>
    Public ReadOnly Property BlockInserts As List(Of IntPtr)
        Get
            Return Varliklar().OfType(Of BlockInsert)().Select(Function(b) b.Handle).ToList()
        End Get
    End Property

    ''' <summary>Whether every layer of the current page is shown; setting True shows them all.</summary>
    Public Property LayerVisible As Boolean
        Get
            Return Layers.Values.All(Function(l) l.IsVisible)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                For Each lay As Layers In Layers.Values
                    lay.IsVisible = True
                Next
            End If
        End Set
    End Property

    ''' <summary>The selection grips go with the selection (DeleteHandles(False) keeps the view as it is).</summary>
    Public Sub DeleteHandles(ByVal cizimiYenile As Boolean)
        ClearSelection(cizimiYenile)
    End Sub

    ''' <summary>Recomputes every entity's bounding box.</summary>
    Public Sub UpdateBBox()
        For Each ent In Varliklar()
            ent.BBoxupdate()
        Next
    End Sub

    Public Sub RegenAll()
        Regen()
    End Sub

    ''' <summary>Redraws after the layers' visible, locked or frozen state changed.</summary>
    Public Sub UpdateFrozenLayers()
        Redraw()
    End Sub

    ''' <summary>Redraw(False) is the form the parts call before a regen; both redraw the view.</summary>
    Public Sub Redraw(ByVal hemen As Boolean)
        Redraw()
    End Sub

    ''' <summary>Ends a batch of changes (ReDraw(False) … Regen … ReDrawEnd): redraws the view.</summary>
    Public Sub ReDrawEnd()
        Redraw()
    End Sub

    ''' <summary>Rebuilds the entities' display lists after a batch change (FormTopluIslem).</summary>
    Public Sub EntitiesRegen(ByVal hemen As Boolean)
        Regen()
    End Sub

    ''' <summary>Brings the entities' bounding boxes up to date after their attributes changed.</summary>
    Public Sub RehashCollection()
        UpdateBBox()
    End Sub

    ''' <summary>Shows the drawing again (redraws the view).</summary>
    Public Sub sahneyi_goster()
        Redraw()
    End Sub


End Class
