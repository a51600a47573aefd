''' <summary>
''' Two vertex records; in a new DuvarVertex both ArrayList fields are Nothing until created.
''' </summary>
Public Structure DuvarVertexDetay
    Public Pt As Vector
    Public Type As Integer

    Public NesneID As Integer


End Structure
Public Structure DuvarVertex
    Public Location As Vector
    Public Bulge As Double
    Public Selected As Boolean
    Public UstVertexler As ArrayList

    Public AltVertexler As ArrayList
End Structure
