' Creates drafting entities for the profile drawing: filled triangular arrowheads, a hatched
' symmetric stepped outline and text labels. Each routine builds an ObjLib object with a new ID
' from AppSession.GetGlID, then calls regen and BBoxupdate on it before returning. Both label
' routines shift their X by the module field _horizontalScale, so changing that field moves every
' label; DrawScaledLabel also centres its text on the shifted X. Arrowhead size and outline widths
' are fixed drawing units, and only the outline's heights scale with its height argument.
Imports Tao.OpenGl
Imports ObjLib
Namespace Drafting
Partial Module ProfileDrawer
    
    ''' <summary>
    ''' Direction is the unit vector from tail to tip, and normal is its cross product with +Z: a
    ''' unit vector in the XY plane turned clockwise from direction. Only angle values of exactly 0
    ''' and 90 place the base corners. Example with tail (0,0) and tip (10,0): normal is (0,-1).
    ''' Angle 0 gives corners (9,-0.3) and (9,0.3), so the head points along the line. Angle 90
    ''' gives corners (10.3,-1) and (9.7,-1), so the head points toward +Y, across the line.
    ''' </summary>
    Public Sub DrawArrowHead(ByVal tailPoint As Vector, ByVal tipPoint As Vector, ByVal angle As Double, ByVal layer As ObjLib.Layers, ByVal lineColor As ObjLib.AciColor, ByVal lineType As ObjLib.CizgiTipi)

        Dim direction As Vector = (tipPoint - tailPoint).norm
        Dim leftPoint As Vector
        Dim rightPoint As Vector
        Dim normal As Vector = direction.crossProduct(direction, New Vector(0, 0, 1))
        If angle = 90 Then

            Dim baseCenter As Vector = tipPoint + normal
            leftPoint = baseCenter + (direction * (3 / 10))
            rightPoint = baseCenter - (direction * (3 / 10))
        End If
        If angle = 0 Then
            Dim vb As Vector = (tipPoint - direction)
            leftPoint = vb + (normal * (3 / 10))
            rightPoint = vb - (normal * (3 / 10))
        End If

        Dim vertices As New List(Of PolylineVertex)


        ' Every vertex keeps only X and Y, so the head lies flat at Z 0 whatever the inputs' Z.
        Dim firstVertex = New PolylineVertex()
        firstVertex.Location = New Vector(tipPoint.X, tipPoint.Y, 0)

        vertices.Add(firstVertex)

        Dim secondVertex = New PolylineVertex()
        secondVertex.Location = New Vector(leftPoint.X, leftPoint.Y, 0)

        vertices.Add(secondVertex)

        Dim thirdVertex = New PolylineVertex()
        thirdVertex.Location = New Vector(rightPoint.X, rightPoint.Y, 0)

        vertices.Add(thirdVertex)

        ' The triangle is passed as closed, then given a mid-grey fill with a border before it is
        ' regenerated.
        Dim arrow As New PolyLineObj(0, AppSession.GetGlID, vertices.ToArray, True, layer, lineColor, False, lineType, LineWeight.ByLayer)
        arrow._Fillcolor = New AciColor(0.5, 0.5, 0.5)
        arrow._Filled = True
        arrow._Border = True
        arrow.regen()
        arrow.BBoxupdate()

        vertices = Nothing

    End Sub

    ''' <summary>
    ''' Traces an outline symmetric about origin's X: a trunk from X -1 to 1 rising to height/5,
    ''' then three tiers narrowing upward to an apex at height. The X offsets are fixed units and
    ''' only the Y values scale, so for height 10 the steps sit at Y 2, 3.33, 5 and 8.33, with the
    ''' apex at 10.
    ''' </summary>
    Private Sub DrawTickMarks(ByVal origin As Vector, ByVal width As Double, ByVal depth As Double, ByVal height As Double, ByVal layer As ObjLib.Layers, ByVal lineColor As ObjLib.AciColor, ByVal lineType As ObjLib.CizgiTipi)
        'Profil çiz
        Dim vertices As New List(Of PolylineVertex)
        ' Declared As Object, so the .Location assignments bind late and need Option Strict Off.
        Dim tmpvtx As Object = New PolylineVertex
        tmpvtx.Location = New Vector(0, 0, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(1, 0, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(1, height / 5, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(5, height / 5, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(3, height / 3, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(4, height / 3, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(2, height / 2, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(3, height / 2, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(1, height / 1.2, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(0, height, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(-1, height / 1.2, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(-3, height / 2, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(-2, height / 2, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(-4, height / 3, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(-3, height / 3, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(-5, height / 5, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(-1, height / 5, 0) + origin
        vertices.Add(tmpvtx)
        tmpvtx = New PolylineVertex
        tmpvtx.Location = New Vector(-1, 0, 0) + origin
        vertices.Add(tmpvtx)

        ' The outline is passed as open and drawn in colour index 7; CreateHatchFromPolyline then
        ' fills the same shape green.
        Dim pl As New PolyLineObj(0, AppSession.GetGlID, vertices.ToArray, False, layer, New AciColor(7), False, lineType, LineWeight.ByLayer)
        pl.regen()
        pl.BBoxupdate()

        vertices = Nothing

        CreateHatchFromPolyline(pl, layer, New AciColor(0.0F, 1.0F, 0.0F), lineType)

    End Sub
    ''' <summary>
    ''' Only Z of the rotation vector is set, so its X and Y stay at their zero defaults. The label
    ''' is returned after regen and BBoxupdate, so callers receive it with its bounding box already
    ''' computed.
    ''' </summary>
    Private Function DrawLabel(ByVal text As String, ByVal x As Double, ByVal y As Double, ByVal textHeight As Double, ByVal rotation As Double, ByVal layer As ObjLib.Layers, ByVal textColor As ObjLib.AciColor, ByVal lineType As ObjLib.CizgiTipi, ByVal textStyle As TextStylesInfo) As TextObj
        Dim vctr As Vector
        vctr.Z = rotation
        ' Shifted right by _horizontalScale, the same offset DrawScaledLabel applies before it
        ' centres its text.
        Dim textOrigin As New Vector(x + _horizontalScale, y, 0)
        Dim tx2 As New TextObj(textOrigin, 0, AppSession.GetGlID, layer, textColor, lineType, LineWeight.ByLayer, textStyle, CSng(textHeight), text, vctr, False)

        tx2.regen()
        tx2.BBoxupdate()
        Return tx2
    End Function
    Private Sub DrawScaledLabel(ByVal text As String, ByVal x As Double, ByVal y As Double, ByVal textHeight As Double, ByVal rotation As Double, ByVal scaleX As Double, ByVal layer As ObjLib.Layers, ByVal textColor As ObjLib.AciColor, ByVal lineType As ObjLib.CizgiTipi, ByVal textStyle As TextStylesInfo)
        Dim rotationVector As Vector
        rotationVector.Z = rotation
        ' The label is first built at the origin so its width can be measured with the X scale
        ' applied.
        Dim label As New TextObj(New Vector(0, 0, 0), 0, AppSession.GetGlID, layer, textColor, lineType, LineWeight.ByLayer, textStyle, CSng(textHeight), text, rotationVector, False)
        label.Scale.X = scaleX
        ' This update has to follow the scale change, so that the width read on the next line
        ' includes scaleX.
        label.BBoxupdate()
        ' Centres the text on x + _horizontalScale: with x 100, _horizontalScale 5 and a width of
        ' 8, the origin X becomes 101.
        label.Origin = New Vector(x + _horizontalScale - CDbl(label.BOundingBox.Width / 2), y, 0)
        ' Run again after moving the origin so the bounding box follows the label's new position.
        label.BBoxupdate()
        label.regen()
    End Sub


End Module
End Namespace
