''' <summary>
''' One polyline vertex. Written field by field into the drawing file (FilePut/FileGet), so the
''' field order is the record layout.
''' </summary>
Public Structure PolylineVertex
    Public Location As Vector
    Public Bulge As Double
    Public StartWidth As Double
    Public EndWidth As Double
End Structure
