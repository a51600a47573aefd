' Plain data holders for a drawing program: kd-tree cells, selected segments, photons, per-page
' drawing state, viewports, wall, line and text styles, polygon regions and evaluation records.
' Most classes only hold public fields that other code fills and reads, so they carry no call
' order of their own. The only behaviour is in CizgiTipi.Clone, which gives a line type its own
' segment list, and in RenkEditor, which lets a property grid draw a swatch of the colour being
' edited.
Imports System.Drawing.Design

Public Class KdTreeCube
    Public RectCube As New kdCubeVert
    ''' <summary>
    ''' New IntPtr(1) {} sizes by upper bound, so the array holds two slots, indices 0 and 1, both
    ''' starting as IntPtr.Zero.
    ''' </summary>
    Public Cube As IntPtr() = New IntPtr(1) {}
    Public id As IntPtr
    Public Faceler As New List(Of IntPtr)
    Public FaceSay As Integer
    Public Seviye As Integer
End Class
Public Class SegmentlerStr
    Public Obje As Object
    Public points As Collection
    Public SecimID As Integer
    Public PolyLineSegNo As Integer
    Public Kullanildi As Boolean 'True ise zaten isleme sokuldu demektir
    Public SecimPtNo As Integer
    Public SaatYonu As Boolean
    Public Selected As Boolean
    Public GroupNo As Integer
End Class
Public Class PhotonItem
    Public Energy As Double
    Public Color(2) As Double
    Public Position(2) As Double
    Public Normal(2) As Double
    Public Level As Integer
    Public KdCubeNo As Integer
End Class
Public Class Photons
    Public PhotonItems As ArrayList
End Class
Public Class SayfaStructure
    Public SayfaAdi As String
    Public SecilenCizgiler As List(Of IntPtr)
    Public SecilenCizgiler2 As List(Of Entity)
    Public LayerCollection As Dictionary(Of String, Layers)
    Public UndoRedoCollection As New Dictionary(Of String, EventItem)
    Public UndoRedoDuzey As Integer
    Public ByLayerColor As AciColor
    Public ByBlockColor As AciColor
    Public ActiveLayerIndex As Layers
    Public ActiveColorIndex As AciColor
    Public ActiveLineType As CizgiTipi
    Public ActiveLineTypeScale As Double
    Public ActiveLineWeight As LineWeight = LineWeight.ByLayer
    Public DefaultLineWeight As LineWeight = LineWeight.W25
    Public ActiveLineWeightKalinlik As Double
    ''' <summary>
    ''' The bound 3 gives four viewport slots, indices 0 to 3, each Nothing until assigned;
    ''' activeViewPort and BaseViewPort are separate references.
    ''' </summary>
    Public ViewPort() As ViewPortStructure = New ViewPortStructure(3) {}
    Public activeViewPort As ViewPortStructure
    Public activeViewPortSay As Integer
    Public BaseViewPort As New ViewPortStructure
    Public id As Integer
    Public activeMap As New SayfaHaritasi


    Public PowerBuses As New ArrayList
    Public PowerLines As New ArrayList
    Public TesisatBuses As New ArrayList
    Public TesisatLines As New ArrayList


End Class
Public Class ViewPortStructure
    Private _view As ViewPortName
    Public Left As Double
    Public Top As Double
    Public width As Double
    Public Height As Double
    Public RotationAngle As Vector
    Public ScaleFactor As Vector
    Public PanPt As Vector ' Viewport başlangıç noktasını başlatmakta kullanılır (üst sol nokta)
    Public GMapPan As Vector
    Public _id As Integer
    Public Type As Integer = 0 '0: 2 boyutlu, 1: 3 boyutlu,2: Harita Gmap WebBrowser formunda gösteriliyor
    Private cid As Boolean
    ''' <summary>
    ''' Wireframe is stored in the private field cid, so a new viewport starts with it False.
    ''' </summary>
    <ComponentModel.CategoryAttribute("Viewport"),
     System.ComponentModel.DefaultValueAttribute("1.0"),
     System.ComponentModel.ReadOnlyAttribute(False)>
    Public Property Wireframe() As Boolean
        Get
            Return cid
        End Get
        Set(ByVal value As Boolean)
            cid = value
        End Set
    End Property
    <ComponentModel.CategoryAttribute("Viewport"),
    System.ComponentModel.DefaultValueAttribute("1.0"),
    System.ComponentModel.ReadOnlyAttribute(False)>
    Public Property View() As ViewPortName
        Get
            Return _view
        End Get
        Set(ByVal value As ViewPortName)
            _view = value
        End Set
    End Property

    <ComponentModel.CategoryAttribute("Viewport"),
    System.ComponentModel.DefaultValueAttribute("1.0"),
    System.ComponentModel.ReadOnlyAttribute(False)>
    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property
    Public BORDER As Boolean = True
    Public HIDDEN As Boolean = False
    Public TexturedMode As Boolean = False
    Public MatTexture As Integer = 0
    Public Lighting As Boolean = True
    Public ScreenRect As New RectangleF

    Public ScreenRect_map As New RectangleF
    Public mapkoordinatgecerli As Boolean
    Public MapObjVar As Boolean
    Public MapObjHide As Boolean

    Public coordlatlon As Vector 'mouse position in latlon
    Public coordlatlonCenter As Vector 'center position in latlon
    Public KoordinatStyle As Integer = 0
    Public KoordinatStyleOFF As Boolean = False
    Public VirtualPan As Vector
End Class
Public Class DuvarStyle
    Public ID As Integer
    Public Name As String
    Public DisYuzey As String
    Public IcYuzey As String
    Public Kalinlik As Double
    Public Yukseklik As Double
    Public LineWeight As Double
End Class
Public Class CizgiTipi
    ''' <summary>The pattern entry that stands for a dot (Val gives 0 for it, so it is told apart from a zero-length dash).</summary>
    Public Const Point As String = "."
    Public name As String
    Public description As String
    Public LineTypeScale As Double
    Public segments As New Collection
    Public Lenght As Double
    Public id As Integer
    ''' <summary>
    ''' Copies name, description, LineTypeScale and Lenght by assignment; id is not carried over, so
    ''' a clone keeps id 0 until the caller sets it.
    ''' </summary>
    Public Function Clone() As CizgiTipi
        Dim objyeni As New CizgiTipi
        objyeni.name = name
        objyeni.description = description
        objyeni.LineTypeScale = LineTypeScale
        objyeni.Lenght = Lenght
        ' A fresh Collection means adding or removing segments on the clone leaves the original's
        ' list unchanged, and the reverse.
        objyeni.segments = New Collection
        ' For Each converts every item to CizgiTipiSegType, so an item of another type in segments
        ' raises an InvalidCastException partway through the copy.
        For Each a As CizgiTipiSegType In segments
            Dim bseg As New CizgiTipiSegType
            ' The object made by New on the line above is replaced here, and what is added is
            ' whatever assigning a gives.
            bseg = a
            objyeni.segments.Add(bseg)
        Next
        Return objyeni
    End Function

End Class

Public Class TextStylesInfo
    Public Name As String
    Public windowsFont As Font
    Public FontName As String
    Public FontSize As Single
    Public FontStyle As FontStyle
    Public isUnderline As Boolean
    Public isStrikeout As Boolean
    Public isBackward As Boolean
    Public isUpsideDown As Boolean
    Public isVertical As Boolean
    Public obliqueAngle As Double
    Public widthFactor As Double
    Public SetCadFont As FontConnectionInfo
    Public id As Integer
    Public handle As String
End Class
''' <summary>
''' Serializable lets reginfo go through binary serialization, which also needs the types of its
''' fields, such as Vector and TriangleEski, to be serializable.
''' </summary>
<Serializable>
Public Class reginfo
    Public RegionArea As Double
    Public segmentNolar As List(Of Integer)
    Public SegmentPtler() As Vector
    Public MainRegion As Boolean
    Public Counter As Boolean
    Public RegionNo As Integer
    Public ChildRegionNo As Integer
    Public triangles As List(Of TriangleEski)
    Public ChildRegions As New Collection
End Class
<Serializable>
Public Class EvaluationStructure
    ''' <summary>
    ''' Bounds 127 and 67 give 128 integers here and 68 strings on the next line, each fixed in size
    ''' when the object is created.
    ''' </summary>
    Public RegInf1(127) As Integer
    Public RegInf2(67) As String
    Public KeyStr As String
    Public UrunAdi As String
    Public user_PC As String
    Public user_GUID As String
    Public reg_date As Date
    Public CheckCount As Integer
    Public LicensePeriod As Integer
    Public LastCheck As Date
    Public DemoStartDate As Date
    Public DemoCheckCount As Integer
    Public DemoLastCheckDate As Date
End Class

Public Class RenkEditor
    Inherits UITypeEditor
    ''' <summary>
    ''' Returning True for every context makes the property grid call PaintValue to draw a small
    ''' preview beside the value.
    ''' </summary>
    Public Overrides Function GetPaintValueSupported(ByVal context As ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Sub PaintValue(ByVal e As System.Drawing.Design.PaintValueEventArgs)
        Dim aClr As New Color
        Dim sFont As Single = 0
        Dim aFamily As FontFamily = Nothing
        aFamily = FontFamily.GenericSansSerif
        sFont = 8
        Dim sText As String = tr(022, "Renk:") & e.Value.ToString
        Dim aFont As New Font(aFamily, sFont, FontStyle.Regular)
        aFont.Dispose()
        ' e.Value is converted to Color implicitly, so a value that is not a Color fails here
        ' before anything is painted.
        aClr = e.Value
        ' The swatch is inset one pixel from the top and shortened by one pixel; for bounds at top
        ' 10 with width 20 and height 13 it becomes x 1, y 11, width 19, height 12.
        Dim r As New Rectangle(1, e.Bounds.Top + 1, e.Bounds.Width - 1, e.Bounds.Height - 1)
        ' Using disposes the brush as soon as the fill is done, so no GDI brush is left over from
        ' each repaint.
        Using aBrush As New SolidBrush(aClr)
            e.Graphics.FillRectangle(aBrush, r)
        End Using
    End Sub

    ''' <summary>
    ''' Text number no in the user's language; with no translation table the given text.
    ''' </summary>
    Private Shared Function tr(ByVal no As Integer, ByVal metin As String) As String
        ' The number no is ignored, so tr(022, "Renk:") gives "Renk:" whatever the user's
        ' language.
        Return metin
    End Function

End Class
