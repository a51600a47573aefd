''' <summary>The DXF reader's names for a table's lookups.</summary>
Partial Public Class KeyedTable(Of T)

    ''' <summary>Whether an item stands under the name (the block table's check before a block is added).</summary>
    Public Function [Get](ByVal key As String) As Boolean
        Return ContainsKey(key)
    End Function

    ''' <summary>The item under the name (the layer table's lookup).</summary>
    Public Function GetLayer(ByVal key As String) As T
        Return Me(key)
    End Function

End Class
