''' <summary>
''' What the Planlama part's jobs call on the document, beside the tables DrawingDocument holds.
''' </summary>
Partial Public Class DrawingDocument

    ''' <summary>Set when a LAS point cloud has been read into the planning part's point buffers.</summary>
    Public IsLasImport As Boolean

    ''' <summary>The EPSG code of the drawing's coordinates (0: none chosen, 4326: WGS 84 degrees).</summary>
    Public CoordinateSystem As Integer
    Public Property CoordSystem As Integer
        Get
            Return CoordinateSystem
        End Get
        Set(ByVal value As Integer)
            CoordinateSystem = value
        End Set
    End Property
    ''' <summary>The same code as the point form (FormNoktaEkle) reads it.</summary>
    Public ReadOnly Property Prj_des As Integer
        Get
            Return CoordinateSystem
        End Get
    End Property
    ''' <summary>The same code under the names the Planlama part's other jobs read it by.</summary>
    Public ReadOnly Property velpsgkodu As Integer
        Get
            Return CoordinateSystem
        End Get
    End Property
    Public ReadOnly Property EPSGCode As Integer
        Get
            Return CoordinateSystem
        End Get
    End Property
    Public ReadOnly Property ActiveEPSG As Integer
        Get
            Return CoordinateSystem
        End Get
    End Property
    Public ReadOnly Property CrsId As Integer
        Get
            Return CoordinateSystem
        End Get
    End Property
    Public ReadOnly Property epsg_kod As Integer
        Get
            Return CoordinateSystem
        End Get
    End Property

    ''' <summary>The entity type the building items set beside DrawingMode; only held, as the other mode members.</summary>
    Public ColorObject As EntityType

    ''' <summary>
    ''' Makes the layer of that name current (the cable jobs' "Kablolama" before their polyline
    ''' starts), added as the map's importers add one when the page has none (Objects.add).
    ''' </summary>
    Public Sub Akm(ByVal ad As String)
        CurrentLayer = Objects.add(ad)
    End Sub

    ''' <summary>The document's title, shown on the drawing window's tab.</summary>
    Public Baslik As String = ""

    ''' <summary>Sets the document's title (the project folder window names the project folder).</summary>
    Public Sub 设置文档标题(ByVal baslik As String)
        Me.Baslik = baslik
        Dim pencere = View.FindForm()
        If pencere IsNot Nothing Then pencere.Text = baslik
    End Sub

End Class
