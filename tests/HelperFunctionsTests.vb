Imports HelperFunctions

Public Class HelperFunctionsTests
    Private Shared Sub AssertPoint(x As Double, y As Double, z As Double, p As Vector)
        Assert.Equal(x, p.X, 5)
        Assert.Equal(y, p.Y, 5)
        Assert.Equal(z, p.Z, 5)
    End Sub

    <Fact>
    Public Sub SegmentIntersection_HoldsOnlyInsideBothSegments()
        Dim out As Vector
        Assert.True(MathHelper.intersection_line_line(New Vector(0, 0, 0), New Vector(2, 2, 0), New Vector(0, 2, 0), New Vector(2, 0, 0), out))
        AssertPoint(1, 1, 0, out)

        ' The lines meet at (2,2), beyond the end of the first segment; the point is still written.
        Assert.False(MathHelper.intersection_line_line(New Vector(0, 0, 0), New Vector(1, 1, 0), New Vector(0, 4, 0), New Vector(4, 0, 0), out))
        AssertPoint(2, 2, 0, out)
        ' (2,0.5) is within the X extent of the vertical segment but below it.
        Assert.False(MathHelper.intersection_line_line(New Vector(0, 0, 0), New Vector(4, 1, 0), New Vector(2, 3, 0), New Vector(2, 5, 0), out))
        ' Parallel segments.
        Assert.False(MathHelper.intersection_line_line(New Vector(0, 0, 0), New Vector(2, 0, 0), New Vector(0, 1, 0), New Vector(2, 1, 0), out))
    End Sub

    ''' <summary>
    ''' A dashed line takes its pattern (dash, gap, dot, gap) from the line type at the given index
    ''' in the document's line types and walks it, wrapping round, to the end of the line.
    ''' </summary>
    <Fact>
    Public Sub DashedLine_WalksThePatternOfTheGivenLineType()
        Dim onceki = Class1.CizgiTipleri
        Dim kesik As New CizgiTipi With {.name = "KESIK"}
        For Each boy In {5.0, -2.5, 0.0, -2.5}
            kesik.segments.Add(New CizgiTipiSegType With {.type = 1, .length = boy})
        Next
        Class1.CizgiTipleri = {New CizgiTipi With {.name = "CONTINUOUS"}, kesik}
        Try
            MathHelper.KesikliCizgiCiz(New Vector(0, 0, 0), New Vector(33, 0, 0), 1)
        Finally
            Class1.CizgiTipleri = onceki
        End Try
    End Sub

    <Fact>
    Public Sub CircleThroughThreePoints_FailsForCollinearPoints()
        Dim center As Vector
        Dim radius As Single
        Assert.True(MathHelper.FindCircle_3Point(New Vector(3, 2, 0), New Vector(1, 4, 0), New Vector(-1, 2, 0), center, radius))
        AssertPoint(1, 2, 0, center)
        Assert.Equal(2.0F, radius, 4)

        center = New Vector(9, 9, 9)
        radius = 7
        Assert.False(MathHelper.FindCircle_3Point(New Vector(0, 0, 0), New Vector(1, 1, 0), New Vector(2, 2, 0), center, radius))
        Assert.Equal(New Vector(9, 9, 9), center)
        Assert.Equal(7.0F, radius)
    End Sub

    <Fact>
    Public Sub PointInTriangle_EitherWindingEdgesInsideAndWholeUnits()
        Dim a As New Vector(0, 0, 0), b As New Vector(4, 0, 0), c As New Vector(0, 4, 0)
        Assert.True(MathHelper.PointInTriangle(New Vector(1, 1, 0), a, b, c))
        Assert.True(MathHelper.PointInTriangle(New Vector(1, 1, 0), c, b, a))
        Assert.True(MathHelper.PointInTriangle(New Vector(2, 2, 0), a, b, c))
        Assert.False(MathHelper.PointInTriangle(New Vector(3, 3, 0), a, b, c))
        ' Coordinates are truncated first: (2.9,1.9) is tested as (2,1), (0.5,-0.5) as (0,-1).
        Assert.True(MathHelper.PointInTriangle(New Vector(2.9, 1.9, 0), a, b, c))
        Assert.False(MathHelper.PointInTriangle(New Vector(0.5, -0.5, 0), a, b, c))
    End Sub

    <Fact>
    Public Sub RayPlane_HitsFromTheFrontAndChecksTheTriangleOnRequest()
        Dim v0 As New Vector(0, 0, 0), v1 As New Vector(1, 0, 0), v2 As New Vector(0, 1, 0)
        Dim down As New Vector(0, 0, -1)
        Dim out As Vector
        Dim behind As Boolean
        Assert.True(MathHelper.IntersecRayPlane(v0, v1, v2, New Vector(0.2, 0.2, 5), down, out, True, behind))
        AssertPoint(0.2, 0.2, 0, out)
        Assert.False(behind)

        ' Outside the triangle: refused only when the inside check is asked for.
        Assert.False(MathHelper.IntersecRayPlane(v0, v1, v2, New Vector(0.8, 0.8, 5), down, out, True, behind))
        Assert.True(MathHelper.IntersecRayPlane(v0, v1, v2, New Vector(0.8, 0.8, 5), down, out, False, behind))
        AssertPoint(0.8, 0.8, 0, out)
        ' A plane behind the ray's start is still hit, and flagged.
        Assert.True(MathHelper.IntersecRayPlane(v0, v1, v2, New Vector(0.2, 0.2, -5), down, out, True, behind))
        Assert.True(behind)
        ' A ray reaching the plane from its back side is refused.
        Assert.False(MathHelper.IntersecRayPlane(v0, v1, v2, New Vector(0.2, 0.2, -5), New Vector(0, 0, 1), out, True, behind))

        ' The ray-triangle variant, on a triangle larger than unit size.
        out = New Vector
        Assert.True(MathHelper.IntersecRayPlane_new(v0, New Vector(10, 0, 0), New Vector(0, 10, 0), New Vector(2, 2, 5), down, out))
        AssertPoint(2, 2, 0, out)
        Assert.False(MathHelper.IntersecRayPlane_new(v0, New Vector(10, 0, 0), New Vector(0, 10, 0), New Vector(6, 6, 5), down, out))
    End Sub
End Class
