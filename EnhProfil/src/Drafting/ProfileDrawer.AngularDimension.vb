' Builds two drafting entities for profile drawings: a three-vertex arrowhead polyline at the end
' of a segment, and an angular dimension whose geometry is stored as offsets from a base point.
' Both look up a line type object on the active document through late-bound CallByName access, use
' ACI color 256 and by-layer line weight, and take a new ID from AppSession.GetGlID for the entity
' they create.
Imports ObjLib
Imports DotNetCoords
Imports System.Math
Imports Tao.OpenGl
Imports ProjectText

Namespace Drafting
Partial Module ProfileDrawer

    ''' <summary>
    ''' The arrow tip sits at p2 and points away from p1. For example, with p1=(0,0), p2=(10,0) and
    ''' yukseklik 0, Dir=(1,0,0), normal=(0,-1,0) and Orta=(9,0), so the wings are (9,-0.3) and
    ''' (9,0.3).
    ''' </summary>
    Public Sub AddArrowhead(ByVal p1 As Vector, p2 As Vector, yukseklik As Double, ByVal lay As Layers)
        Dim Dir As Vector = (p2 - p1).norm()
        ' Crossing Dir with +Z gives a unit vector perpendicular to Dir in the XY plane.
        Dim normal As Vector = Dir.crossProduct(Dir, New Vector(0, 0, 1))
        Dim ae As Vector
        Dim fe As Vector
        ' With 90 the arrow is turned sideways: its base is shifted one unit along normal and
        ' spreads 0.3 each way along Dir.
        If yukseklik = 90 Then
            Dim Orta As Vector = p2 + normal
            ae = Orta + Dir * 0.3
            fe = Orta - Dir * 0.3
        End If
        If yukseklik = 0 Then
            Dim Orta As Vector = p2 - Dir
            ae = Orta + normal * 0.3
            fe = Orta - normal * 0.3
        End If
        Dim LT2 As Object = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.FY(), CallType.Get), TextResources.Fy(), CallType.Get, TextResources.FZ())
        Dim LT1 As Object = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.FX(), CallType.Get), TextResources.Fv(), CallType.Get, TextResources.Fx())
        Dim Color1 As New AciColor(256)
        Dim pl As PolyLineObj
        Dim PLVertex As PolylineVertex
        Dim VerticesList As New List(Of PolylineVertex)
        ' Resetting the vertex to its default value before each use keeps earlier settings out of
        ' the next list entry.
        PLVertex = Nothing
        ' Vertices are written with Z=0, so the triangle lies flat in the drawing plane whatever
        ' the input heights.
        PLVertex.Location = New Vector(p2.X, p2.Y, 0)
        VerticesList.Add(PLVertex)
        PLVertex = Nothing
        PLVertex.Location = New Vector(ae.X, ae.Y, 0)
        VerticesList.Add(PLVertex)
        PLVertex = Nothing
        PLVertex.Location = New Vector(fe.X, fe.Y, 0)
        VerticesList.Add(PLVertex)
        pl = New PolyLineObj(0, AppSession.GetGlID(), VerticesList.ToArray(), True, lay, Color1, False, LT2, LineWeight.ByLayer)
        CallByName(pl, TextResources.fH(), CallType.Method)
        CallByName(pl, TextResources.dR(), CallType.Method)
        VerticesList.Clear()
        VerticesList = Nothing

    End Sub
    ''' <summary>
    ''' p1 is the base point. p4 is the vertex, p3 and p5 end the two arms, and p2 places the text,
    ''' and all of them are stored as offsets from p1.
    ''' </summary>
    Public Sub AddAngularDimension(ByVal p1 As Vector, p2 As Vector, p3 As Vector, p4 As Vector, p5 As Vector, yukseklik As Double, ByVal lay As Layers)
        Dim LT2 As Object = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.FY(), CallType.Get), TextResources.Fy(), CallType.Get, TextResources.FZ())
        Dim LT1 As Object = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.FX(), CallType.Get), TextResources.Fv(), CallType.Get, TextResources.Fx())
        Dim Color1 As New AciColor(256)
        ' Z is cleared so the stored offsets lie in the XY plane, while p2 is left as given.
        p3.Z = 0
        p4.Z = 0
        p5.Z = 0
        p1.Z = 0
        ' The constructor gets the vertex-to-arm offsets, and the properties below then set every
        ' reference point from the same base.
        Dim Dim2 As DimentionAngular = New DimentionAngular(p4 - p1, p3 - p1, 0, p2, 0, AppSession.GetGlID(), lay, Color1, LT2, LineWeight.ByLayer)
        With Dim2
            .MyDimStyle = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.oH(), CallType.Get), TextResources.Fv(), CallType.Get, CallByName(CallByName(AppSession.ActiveDoc1, TextResources.oh(), CallType.Get), TextResources.lQ(), CallType.Get))
            .midTextPoint = p2 - p1
            .firstreferencepoint = p4 - p1
            .secondreferencepoint = p4 - p1
            .FirstLineStrtPt = p4 - p1
            .FirstLineEndPt = p3 - p1
            .SecondLineStrtPt = p4 - p1
            .SecondLineEndPt = p5 - p1
            .offset = 10
            ' These three update calls come after every point and the offset are set, so the
            ' bounding box and dimension data are built from the final geometry.
            .BBoxupdate()
            .DimDataUpdate()
            .regen()
        End With

    End Sub
End Module
End Namespace
