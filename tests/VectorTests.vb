''' <summary>
''' Unit tests for Vector's geometry helpers: the orientation of a triangle normal, ray-triangle hit
''' testing with barycentric output, and number parsing that fails softly. Each test calls methods
''' on a fresh Vector, so the tests share no state.
''' </summary>
Public Class VectorTests
    <Fact>
    Public Sub CalcNormal_FollowsVertexOrderAndGivesZeroForCollinearPoints()
        ' The points in this order give a unit normal along -z, even though the edges are 2 and 3
        ' long; reversing their order flips the sign.
        Dim n = New Vector().CalcNormal(New Vector(2, 0, 0), New Vector(0, 0, 0), New Vector(0, 3, 0))
        Assert.Equal(New Vector(0, 0, -1), n)
        ' Collinear points span no plane, so the expected result is the zero vector rather than an
        ' error.
        Assert.Equal(New Vector(0, 0, 0), New Vector().CalcNormal(New Vector(1, 1, 0), New Vector(2, 2, 0), New Vector(3, 3, 0)))
    End Sub

    ''' <summary>A ray that crosses the triangle's plane outside its edges misses; one inside hits with its barycentric coordinates.</summary>
    <Fact>
    Public Sub TriIntersect_MissesOutsideTheEdgesAndGivesBarycentricCoordinatesInside()
        Dim v = New Vector()
        Dim dist As Double, uv As Vector = Nothing
        ' This ray crosses z = 0 at (2,2), where x + y > 1, which lies outside the unit right
        ' triangle.
        Assert.False(v.TriIntersect(New Vector(2, 2, 1), New Vector(0, 0, -1), New Vector(0, 0, 0), New Vector(1, 0, 0), New Vector(0, 1, 0), dist, uv))
        Assert.True(v.TriIntersect(New Vector(0.25, 0.25, 1), New Vector(0, 0, -1), New Vector(0, 0, 0), New Vector(1, 0, 0), New Vector(0, 1, 0), dist, uv))
        ' The third component is 1 - 0.25 - 0.25 = 0.5.
        Assert.Equal(New Vector(0.25, 0.25, 0.5), uv)
        ' The origin is at z = 1 and the direction has unit length, so the hit lies one unit away.
        Assert.Equal(1.0, dist)
    End Sub

    <Fact>
    Public Sub ToDouble_ANumberBeyondTheDecimalRangeReturnsFalseWithoutThrowing()
        Dim d As Decimal
        ' 1E+30 is beyond Decimal's largest value (about 7.9E+28).
        Assert.False(New Vector().toDouble("1E+30", d))
    End Sub
End Class
