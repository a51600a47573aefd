Imports System.Runtime.InteropServices

''' <summary>
''' What the text-style manager (FontImport) reads and writes on the document: the text styles, which
''' it hands back as a new Dictionary, and the redraw calls after it applies a style.
''' </summary>
Partial Public Class DrawingDocument

    Private ReadOnly _textStyles As New TextStyleTable

    ''' <summary>
    ''' The text styles by name. A Dictionary assigned to it (the manager's edited styles) is taken
    ''' into the document's table.
    ''' </summary>
    Public Property TextStyles As Dictionary(Of String, TextStylesInfo)
        Get
            Return _textStyles
        End Get
        Set(ByVal value As Dictionary(Of String, TextStylesInfo))
            If value Is _textStyles Then Return
            _textStyles.Clear()
            For Each kv In value
                _textStyles.Add(kv.Key, kv.Value)
            Next
        End Set
    End Property

    ''' <summary>The text styles under the name a point's label reads them by (YaziStili.Aktif.Yukseklik).</summary>
    Public ReadOnly Property YaziStili As TextStyleTable
        Get
            Return _textStyles
        End Get
    End Property

    ''' <summary>Redraws the view.</summary>
    Public Sub Refresh(ByVal tumu As Boolean)
        Redraw()
    End Sub

    ''' <summary>Updates the bounding box of every entity of every page.</summary>
    Public Sub BBoxupdate()
        For Each sayfa As SayfaStructure In Sayfalar.Values
            For Each lay As Layers In sayfa.LayerCollection.Values
                For Each h As IntPtr In lay.CollectionEntities
                    Dim ent As Entity = TryCast(GCHandle.FromIntPtr(h).Target, Entity)
                    If ent IsNot Nothing Then ent.BBoxupdate()
                Next
            Next
        Next
    End Sub

End Class
