Imports TalnoDex

Public Class MapTests
    <Fact>
    Public Sub WebMercator_PixelsCentreTheWorldClampAtTheEdgeAndInvert()
        Dim px, py As Long
        ' At level 1 the world is 512 pixels wide, so the equator and prime meridian map to pixel
        ' 256 on both axes.
        setcadmapclass.LatLongToPixelXY(0, 0, 1, px, py)
        Assert.Equal({256L, 256L}, {px, py})
        ' Points beyond the map's edges clamp to pixel 0 on both axes.
        setcadmapclass.LatLongToPixelXY(89, -190, 1, px, py)
        Assert.Equal({0L, 0L}, {px, py})

        Dim lat, lon As Double
        setcadmapclass.LatLongToPixelXY(36.885928, 30.66958, 16, px, py)
        ' At level 16 the world is 16,777,216 pixels wide, so CInt holds the pixels. A round trip
        ' loses at most one pixel, within four decimals.
        setcadmapclass.PixelXYToLatLong(CInt(px), CInt(py), 16, lat, lon)
        Assert.Equal(36.885928, lat, 4)
        Assert.Equal(30.66958, lon, 4)
    End Sub
End Class
