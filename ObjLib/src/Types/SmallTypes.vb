''' <summary>
''' A point as three plain coordinates, for the settings structures.
''' </summary>
<Serializable()>
Public Structure vectorStructure
    Public X As Double
    Public Y As Double
    Public Z As Double
End Structure

''' <summary>
''' The box of a kd-tree cube (KdTreeCube.RectCube).
''' </summary>
Public Class kdCubeVert
End Class

Public Class kmlpoint
End Class

Public Class kmlpolylinelist
End Class

''' <summary>
''' Object-snap switches of the drawing.
''' </summary>
Public Structure ObjSnaps
    Public Endpoint As Boolean
    Public Midpoint As Boolean
    Public Center As Boolean
    Public Node As Boolean
    Public Quadrant As Boolean
    Public Intersection As Boolean
    Public Extension As Boolean
    Public Insertion As Boolean
    Public Perpendicular As Boolean
    Public Tangent As Boolean
    Public Nearest As Boolean
    Public ApparentIntersection As Boolean
    Public Parallel As Boolean
End Structure

''' <summary>
''' Which properties "select similar" compares.
''' </summary>
Public Class DBSettings
    Public Shared similarselect As SimilarSelectSetting

    <Flags()>
    Public Enum SimilarSelectSetting
        Color = 1
        Layer = 2
        CizgiTipi = 4
        CizgiTipiScale = 8
        Width = 16
        Name = 32
    End Enum
End Class

''' <summary>
''' Element names and separator of the layer XML (Layers.rm).
''' </summary>
Public Class resourcemerger
    Public Const Layer As String = "Layer"
    Public Const Id As String = "Id"
    Public Const Name As String = "Name"
    Public Const IsVisible As String = "IsVisible"
    Public Const Color As String = "Color"
    Public Const IsTrueColor As String = "IsTrueColor"
    Public Const Fcol As String = "Fcol"
    Public Const BlockBaslik As String = "BlockBaslik"
    Public Const Virgul As String = ","
End Class
