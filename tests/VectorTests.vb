Public Class VectorTests
    <Fact>
    Public Sub CalcNormal_FollowsVertexOrderAndGivesZeroForCollinearPoints()
        Dim n = New Vector().CalcNormal(New Vector(2, 0, 0), New Vector(0, 0, 0), New Vector(0, 3, 0))
        Assert.Equal(New Vector(0, 0, -1), n)
        Assert.Equal(New Vector(0, 0, 0), New Vector().CalcNormal(New Vector(1, 1, 0), New Vector(2, 2, 0), New Vector(3, 3, 0)))
    End Sub
End Class
