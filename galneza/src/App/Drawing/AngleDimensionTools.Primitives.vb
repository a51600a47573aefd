' Helpers that build the entities of an angle dimension: straight lines, a filled circle, a filled
' triangular arrowhead and a text label. Each one creates its object with a fresh id from
' ActiveDocumentHost.GetGlID and the given layer, color and line type, then calls regen and then
' BBoxupdate on it. Integer offsets and the circle radius are multiplied by sc, so callers pass
' unscaled values.
Imports ObjLib

Namespace App.Drawing
Partial Module AngleDimensionTools
    Public Sub DrawBranchLines(L As Vector, sc As Double, GCCAKATMANI As Layers, GCCRENGI As AciColor, CizgiTipi As CizgiTipi, dsa As Integer, dsa2 As Integer, dsa3 As Integer, dsa4 As Integer)

        ' Both lines start at L. For example, with dsa=10, dsa2=0 and sc=2, the first line ends at
        ' L+(20,0,0).
        Dim ilkc As New Line(L, L + New Vector(dsa * sc, dsa2 * sc, 0), 0, ActiveDocumentHost.GetGlID, GCCAKATMANI, GCCRENGI, CizgiTipi, LineWeight.ByLayer)
        ilkc.regen()
        ilkc.BBoxupdate()
        Dim ikinci As New Line(L, L + New Vector(dsa3 * sc, dsa4 * sc, 0), 0, ActiveDocumentHost.GetGlID, GCCAKATMANI, GCCRENGI, CizgiTipi, LineWeight.ByLayer)
        ikinci.regen()
        ikinci.BBoxupdate()
    End Sub
    Public Sub DrawOffsetLine(L As Vector, sc As Double, GCCAKATMANI As Layers, GCCRENGI As AciColor, CizgiTipi As CizgiTipi, dsa As Integer, dsa2 As Integer, dsa3 As Integer, dsa4 As Integer)
        ' Unlike DrawBranchLines, both ends are offsets from L, so the line need not pass through
        ' L.
        Dim lc As New Line(L + New Vector(dsa * sc, dsa2 * sc, 0), L + New Vector(dsa3 * sc, dsa4 * sc, 0), 0, ActiveDocumentHost.GetGlID, GCCAKATMANI, GCCRENGI, CizgiTipi, LineWeight.ByLayer)
        lc.regen()
        lc.BBoxupdate()
    End Sub
    Public Sub DrawFilledCircle(L As Vector, sc As Double, GCCAKATMANI As Layers, GCCRENGI As AciColor, CizgiTipi As CizgiTipi)

        ' The radius scales with sc, so sc=0.5 gives a radius of 20.
        Dim c As New Circle(4, ActiveDocumentHost.GetGlID, L, 40 * sc, GCCAKATMANI, GCCRENGI, CizgiTipi, LineWeight.ByLayer)
        c._Filled = True
        c.regen()
        c.BBoxupdate()
    End Sub
    Public Sub DrawArrowhead(L As Vector, L2 As Vector, hbr As Double, tyyr As Double, GCCAKATMANI As Layers, GCCRENGI As AciColor, CizgiTipi As CizgiTipi)
        ' Unit vector from L toward L2, so the arrow tip sits at L2.
        Dim direction As Vector = (L2 - L).norm()

        ' Crossing the direction with the Z axis gives a unit vector perpendicular to it in the XY
        ' plane, used to spread the base corners.
        Dim zAx As Vector = direction.crossProduct(direction, New Vector(0, 0, 1))

        ' The base centre lies hbr back from the tip, so the arrow is hbr long and hbr wide.
        Dim triangleBaseMiddle As Vector = L2 - direction * hbr

        ' Triangle points
        Dim trianglePoint1 As Vector = triangleBaseMiddle + zAx * hbr / 2
        Dim trianglePoint2 As Vector = triangleBaseMiddle - zAx * hbr / 2

        ' Create pline representing triangle
        Dim vertices As New List(Of PolylineVertex)
        Dim vert As PolylineVertex

        vert = New PolylineVertex
        vert.Location = L2
        vertices.Add(vert)

        vert = New PolylineVertex
        vert.Location = trianglePoint2
        vertices.Add(vert)

        vert = New PolylineVertex
        vert.Location = trianglePoint1
        vertices.Add(vert)

        Dim triangleObject As New PolyLineObj(3, ActiveDocumentHost.GetGlID, vertices.ToArray, True, GCCAKATMANI, GCCRENGI, True, CizgiTipi, LineWeight.ByLayer)
        triangleObject._Filled = True
        ' The fill uses the same color as the outline.
        triangleObject._Fillcolor = GCCRENGI
        triangleObject.regen()
        triangleObject.BBoxupdate()
    End Sub
    Public Sub DrawText(yazi As String, sc As Double, loc As Vector, GCCAKATMANI As Layers, GCCRENGI As AciColor, CizgiTipi As CizgiTipi, sty As TextStylesInfo)
        Dim yaziObj As New TextObj(loc, 7, ActiveDocumentHost.GetGlID, GCCAKATMANI, GCCRENGI, CizgiTipi, LineWeight.ByLayer, sty, sc, yazi, New Vector(0, 0, 0), False)
        yaziObj.regen()
        yaziObj.BBoxupdate()
    End Sub
End Module
End Namespace
