''' <summary>
''' Where a page's web map sits under the drawing: the drawing point of the map origin, its rotation
''' and its scale, as the drawing file's reader sets them.
''' </summary>
Public Class SayfaHaritasi
    Public MapZeroLocation As Vector
    Public MapAngle As Vector
    Public MlScale As New Vector(1, 1, 1)
End Class
