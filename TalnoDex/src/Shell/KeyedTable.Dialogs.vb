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

    ''' <summary>The table itself under the name PurgeForm reads it by (Layers.Items).</summary>
    Public ReadOnly Property Items As KeyedTable(Of T)
        Get
            Return Me
        End Get
    End Property

    ''' <summary>The current layer, for the layer table (PurgeForm: Layers.Current).</summary>
    Public Property Current As Layers
        Get
            Return CType(Class1.ActiveDoc1, DrawingDocument).CurrentLayer
        End Get
        Set(ByVal value As Layers)
            CType(Class1.ActiveDoc1, DrawingDocument).CurrentLayer = value
        End Set
    End Property

    ''' <summary>The item of that name (an entity's Layer property: LayerTable.Items.cu(name)).</summary>
    Public Function cu(ByVal key As String) As T
        Return Me(key)
    End Function

End Class
