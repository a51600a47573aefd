''' <summary>
''' A triangle of a triangulated outline: three vertex numbers and the contours they belong to.
''' Fonts are binary-serialized with their triangles.
''' </summary>
<Serializable()>
Public Structure TriangleEski
    Public P1 As Integer
    Public P2 As Integer
    Public P3 As Integer
    Public P1_Obj As Integer
    Public P2_Obj As Integer
    Public P3_Obj As Integer
    Public P1_child_Obj As Integer
    Public P2_child_Obj As Integer
    Public P3_child_Obj As Integer
End Structure

''' <summary>
''' A contour point with its place in the source outline, used by the ear-clipping triangulation.
''' </summary>
Public Structure PtOzel
    Public pt As Vector
    Public ContourNo As Integer
    Public ChildContourNo As Integer
    Public VertexNo As Integer
    Public index As Integer
End Structure

''' <summary>
''' One outline of a polyline or image (Ver1ContourStruc is its file record).
''' </summary>
Public Structure ContourStruc
    Public Points() As PolylineVertex
    Public TextCoordinate() As Vector
End Structure

''' <summary>
''' A grip picked on an entity: the entity handle, the grip number and its point.
''' </summary>
Public Class SecimInfo
    Public ObjeNo As IntPtr
    Public GripNo As Integer
    Public Pt As Vector
End Class
