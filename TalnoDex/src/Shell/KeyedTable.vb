''' <summary>
''' A document table (pages, layers, line types, blocks, styles) keyed by name, case-insensitively. The
''' parts reach these tables in two styles: as a Dictionary (Item(name), ContainsKey, Values,
''' Add(name, item), typed For Each over pairs) and as a VB Collection (Add(item, name), 1-based
''' Item(index), Contains/Contain(name), late-bound For Each over the items); this one table serves both.
''' </summary>
Partial Public Class KeyedTable(Of T)
    Inherits Dictionary(Of String, T)
    Implements IEnumerable

    Public Sub New()
        MyBase.New(StringComparer.OrdinalIgnoreCase)
    End Sub

    Public Overloads Sub Add(ByVal item As T, ByVal key As String)
        MyBase.Add(key, item)
    End Sub

    Default Public Overloads Property Item(ByVal index As Integer) As T
        Get
            Return Values.ElementAt(index - 1)
        End Get
        Set(ByVal value As T)
            Me(Keys.ElementAt(index - 1)) = value
        End Set
    End Property

    ''' <summary>Empties the table before a file's records are added to it.</summary>
    Public Sub ilkAdd()
        Clear()
    End Sub

    ''' <summary>Whether an item stands under the name (the line type table's name for ContainsKey).</summary>
    Public Function TurToplamSaye(ByVal key As String) As Boolean
        Return ContainsKey(key)
    End Function

    ''' <summary>Whether an item stands under the name (the line type table's check before Item).</summary>
    Public Function CizgiTipiKontrol(ByVal key As String) As Boolean
        Return ContainsKey(key)
    End Function

    ''' <summary>Adds the item under the name, replacing one that stands there.</summary>
    Public Sub TipEkle(ByVal item As T, ByVal key As String)
        Me(key) = item
    End Sub

    Public Function Contains(ByVal key As String) As Boolean
        Return ContainsKey(key)
    End Function

    Public Function Contain(ByVal key As String) As Boolean
        Return ContainsKey(key)
    End Function

    ''' <summary>The items, as the profile part (EnhProfil) reads a table's contents.</summary>
    Public ReadOnly Property fP As List(Of T)
        Get
            Return Values.ToList()
        End Get
    End Property

    ''' <summary>Late-bound For Each (the Collection style) walks the items, not the pairs.</summary>
    Private Function ItemEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Values.GetEnumerator()
    End Function

End Class
