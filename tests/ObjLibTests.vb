Public Class ObjLibTests
    <Fact>
    Public Sub Line_RotateScaleAndMoveEnd_TransformBothEndsAndTheBoundingBox()
        Dim ln As New Line(New Vector(1, 0), New Vector(3, 0), 0, 0, Nothing, New AciColor(1), New CizgiTipi)
        ln.RotateEnd(New Vector(0, 0), New Vector(0, 0, 1), Math.PI / 2)
        Assert.Equal(0.0, ln.StartPt.X, 9) : Assert.Equal(1.0, ln.StartPt.Y, 9)
        Assert.Equal(0.0, ln.EndPt.X, 9) : Assert.Equal(3.0, ln.EndPt.Y, 9)
        ln.ScaleEnd(New Vector(0, 0), New Vector(2, 2, 2))
        Assert.Equal(6.0, ln.EndPt.Y, 9)
        ln.MoveEnd(5, 1, 0)
        ln.BBoxupdate()
        Assert.Equal(New RectangleF(5, 3, 1, 4), ln.BOundingBox)
    End Sub
End Class
