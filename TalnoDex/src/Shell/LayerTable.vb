''' <summary>
''' A page's layer table (the document's Layers). The parts reach the layers through it under
''' several names; each is a thin member over the one table.
''' </summary>
Public Class LayerTable
    Inherits KeyedTable(Of Layers)

    ''' <summary>The table itself, for callers that walk it as the layer dictionary.</summary>
    Public ReadOnly Property LayerDictionary As LayerTable
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property GetAll As LayerTable
        Get
            Return Me
        End Get
    End Property

    ''' <summary>The selected special-line symbols (their handles) the metraj editor gathers.</summary>
    Public ReadOnly OzelCizgiSembol As New List(Of IntPtr)

    ''' <summary>The layers in name order.</summary>
    Public ReadOnly Property SortLayer As List(Of Layers)
        Get
            Return Values.OrderBy(Function(l) l.Name, StringComparer.OrdinalIgnoreCase).ToList()
        End Get
    End Property

    ''' <summary>The layer at a 0-based position (LayerForm falls back on Values(0) when no layer is current).</summary>
    Public Overloads ReadOnly Property Values(ByVal index As Integer) As Layers
        Get
            Return MyBase.Values.ElementAt(index)
        End Get
    End Property

    ''' <summary>The table itself, for callers that ask for its layer collection.</summary>
    Public ReadOnly Property CollectionLayers As LayerTable
        Get
            Return Me
        End Get
    End Property

    ''' <summary>The layers, for callers that walk them as a list.</summary>
    Public ReadOnly Property ci As List(Of Layers)
        Get
            Return Values.ToList()
        End Get
    End Property

    ''' <summary>The layer of that name, for callers that have checked or made it first (the settings
    ''' dialog's copy buttons, the angle dimension's layers).</summary>
    Public Overloads Function Add(ByVal key As String) As Layers
        Return Me(key)
    End Function

    ''' <summary>The layers as a list (the hatch-block pass of the box single-line diagram).</summary>
    Public Function GetList() As List(Of Layers)
        Return Values.ToList()
    End Function
    Public ReadOnly Property GetLayers As List(Of Layers)
        Get
            Return Values.ToList()
        End Get
    End Property

End Class
