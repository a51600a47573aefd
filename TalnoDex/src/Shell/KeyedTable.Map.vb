''' <summary>
''' The names the web map's importers and layer walks (setcadmapclass) call on the document's tables.
''' </summary>
Partial Public Class KeyedTable(Of T)

    Public Const ByLayerName As String = "Bylayer"

    Public Function IsKeyStr(ByVal key As String) As Boolean
        Return ContainsKey(key)
    End Function

    Public Sub addKeyValue(ByVal item As T, ByVal key As String)
        Add(item, key)
    End Sub

    ''' <summary>The item under the name (OpenTASKS draws its points on the layer named after the file).</summary>
    Public Function PickMapStringProvider(ByVal key As String) As T
        Return Me(key)
    End Function

    Public ReadOnly Property collect As IEnumerable(Of T)
        Get
            Return Values
        End Get
    End Property

    ''' <summary>
    ''' The line type table's Bylayer entry: entities drawn with their layer's line type (the name
    ''' Class1.NesneCizgiTipiGuncelle tells apart). It holds no pattern and is added on first use.
    ''' </summary>
    Public ReadOnly Property ByLayer As T
        Get
            If Not ContainsKey(ByLayerName) Then
                Add(ByLayerName, CType(CObj(New CizgiTipi With {.name = ByLayerName, .description = ByLayerName, .LineTypeScale = 1, .id = Count + 1}), T))
            End If
            Return Me(ByLayerName)
        End Get
    End Property

End Class
