''' <summary>The table members that ObjLib's dialogs call (LayerForm, the reference-layer reader).</summary>
Partial Public Class KeyedTable(Of T)

    ''' <summary>Adds the item under the name, or puts it in place of the one standing there.</summary>
    Public Sub AddEditTable(ByVal key As String, ByVal item As T)
        Me(key) = item
    End Sub

    Public Function containsLayer(ByVal key As String) As Boolean
        Return ContainsKey(key)
    End Function

    ''' <summary>Whether an item stands under the name (BlockDefinition).</summary>
    Public Function OneNameExist(ByVal key As String) As Boolean
        Return ContainsKey(key)
    End Function

    ''' <summary>The item of that name (FontEdit: TextStyles.TextStyle(name)).</summary>
    Public Function TextStyle(ByVal key As String) As T
        Return Me(key)
    End Function

    ''' <summary>Adds or removes an entry (ImageForm's image table).</summary>
    Public Sub addImage(ByVal item As T, ByVal key As String)
        Add(key, item)
    End Sub
    Public Sub deleteImage(ByVal key As String)
        Remove(key)
    End Sub

    ''' <summary>The items (ImageForm walks the pages through Sayfalar.CK).</summary>
    Public ReadOnly Property CK As ValueCollection
        Get
            Return Values
        End Get
    End Property

End Class
