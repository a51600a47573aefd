' Defines a profile entity that the drawing draws with OpenGL and that takes part in the host's
' move, property and clone operations. Draw replays a display list when ID is nonzero; otherwise
' drawalt calls sablonegrisi, which runs only once KotPtler is set and an active document exists.
' Many edit overrides are empty, so rotate, mirror, scale and grip edits do not change this
' entity.
Option Compare Text
Imports Tao.OpenGl
Imports Microsoft.VisualBasic.FileIO
Imports ObjLib
Imports ProjectText
Imports Drafting

Namespace EnhProfil
Partial Public Class ENH_profil
    Inherits Entity
    Public xDatanew As Dictionary(Of String, String)
    Public polygonlist As New List(Of KotPtStructure)
    Dim ElevationValues As New List(Of Double)
    Dim CachedPoints As New List(Of KotPtStructure)
    Dim CurrentLayer As Layers = Nothing
    Public Origin As New Vector
    Public Direkler As New List(Of Direk)
    Public enhsembollist As New List(Of Enh_sembol)
    Public KotPtler() As KotPtStructure
    Dim BasePoint As Vector
    Public TextObj As New TextObj
    Public direklist As New List(Of Direk)
    Public TabiiZeminKotuBaslangic, TabiiZeminKotuMax As Double
    Public ProjeName As String
    Public ProjeBilgi As ProjeBilgiTip
    Public YatayOlcek As Double = 1.0
    Public DikeyOlcek As Double = 1.0
    Public Sub New()

    End Sub
    Public Sub New(ID As Integer, Origin As Vector, ByVal LayerName As Layers, ByVal colors As AciColor,
                   ByVal lineweight1 As LineWeight)

        Type = EntityType.ENH_Profile
        Me.ID = ID
        _Layer = LayerName
        _Color = colors
        ' The line type scale is read through two late-bound property gets, starting from the
        ' active document, and then converted to Double.
        _LineTypeScale = CDbl(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.fb(), CallType.Get), TextResources.fC(), CallType.Get))
        _LineWeight = lineweight1
        ProjeBilgi = New ProjeBilgiTip
        ' This runs last, after type, ID, layer, colour, weight and ProjeBilgi are set, so
        ' InitializeEntity sees a fully set entity.
        ProfileDrawer.InitializeEntity(Me)
    End Sub

    Public Overloads Overrides Sub Draw()
        ' A nonzero ID is used as an OpenGL display list name; with ID 0 the geometry is drawn
        ' immediately instead.
        If ID <> 0 Then
            Gl.glCallList(ID)
        Else
            Me.drawalt()
        End If
    End Sub
    ''' <summary>
    ''' Each Direkler X coordinate is multiplied by the ratio of the new scale to the old one. For
    ''' example, old 1, new 2 and X 10 gives 20. The bounding box and regen follow each change.
    ''' </summary>
    Sub direkYatayGuncelle(scaleeski As Double, scaleyeni As Double)

        For i = 0 To Direkler.Count - 1
            Dim L = CType(Direkler(i), Line)
            L.StartPt.X = L.StartPt.X * (scaleyeni / scaleeski)
            Direkler(i).BBoxupdate()
            Direkler(i).regen()

        Next
    End Sub
    ''' <summary>
    ''' This is the vertical version of the method above: Y is multiplied by scaleyeni / scaleeski,
    ''' then the bounding box is updated and the item is regenerated.
    ''' </summary>
    Sub direkDikeyGuncelle(scaleeski As Double, scaleyeni As Double)

        For i = 0 To Direkler.Count - 1
            Dim L = CType(Direkler(i), Line)
            L.StartPt.Y = L.StartPt.Y * (scaleyeni / scaleeski)
            Direkler(i).BBoxupdate()
            Direkler(i).regen()

        Next
    End Sub
    Overrides Sub drawalt()
        If Not KotPtler Is Nothing Then sablonegrisi(Me)
    End Sub

    ''' <summary>
    ''' The offsets are ignored while dragging and the entity is only redrawn. Origin changes only
    ''' in MoveEnd.
    ''' </summary>
    Public Overloads Overrides Sub Move(dx As Double, dy As Double, dz As Double)
        drawalt()
    End Sub

    Public Overloads Overrides Function GetList() As String
        Return TextResources.dK()
    End Function
    Public Overloads Overrides Sub MoveEnd(dx As Double, dy As Double, dz As Double)
        Origin += New Vector(dx, dy, dz)
    End Sub
    Public Overloads Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
    End Sub
    Public Overloads Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
    End Sub
    Public Overloads Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)

    End Sub
    Public Overloads Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)

    End Sub
    Public Overloads Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)

    End Sub

    Public Overloads Overrides Sub Clone(ByRef Obj As Entity)
        Dim enhkot As New ENH_profil
        ' MemberwiseClone is shallow, so the clone shares the same lists, arrays and objects, such
        ' as Direkler and ProjeBilgi, with the original.
        enhkot = MyBase.MemberwiseClone
        Obj = enhkot
    End Sub
    Public Overloads Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)
    End Sub
    Public Overloads Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
    End Sub
    Public Overloads Overrides Sub GetProperties(ByRef Prop As ArrayList)
        ' The order is colour index first, then layer. SetProperties reads the same two positions.
        Dim ar As New ArrayList
        ar.Add(_Color.Index)
        ar.Add(Layer)


        Prop = ar
    End Sub
    Public Overloads Overrides Sub SetProperties(Prop As ArrayList)
        ' An entry equal to the string from TextResources.fc() leaves that property unchanged.
        If Prop(0).ToString <> TextResources.fc() Then
            Me._Color.Index = Prop(0)
        End If

        If Prop(1).ToString <> TextResources.fc() Then Layer = Prop(1)


    End Sub
    Sub sablonegrisi(ByVal Obj As ENH_profil)


        Gl.glEnable(Gl.GL_LINE_SMOOTH)
        Gl.glEnable(Gl.GL_POLYGON_SMOOTH)
        Gl.glHint(Gl.GL_LINE_SMOOTH_HINT, Gl.GL_NICEST)
        Gl.glHint(Gl.GL_POLYGON_SMOOTH_HINT, Gl.GL_NICEST)
        ' When this is reached through drawalt, Obj is Me, so this assignment keeps Origin as it
        ' is.
        Origin = Obj.Origin
        If Not AppSession.ActiveDoc1 Is Nothing Then
            Me.KotCiz()

            For i As Integer = 1 To Direkler.Count - 1
                Direkler(i).CubeNo = 0
            Next

            For i As Integer = 1 To Direkler.Count - 1

                Direkler(i).CubeNo = 0
                DirekCiz(Direkler(i), Nothing)
            Next
            sembolciz()
            If Not AppSession.ColorDrawing Then
                If Not Obj.Selected Then
                    ' Index 256 follows the AutoCAD ACI "by layer" convention, so the layer's
                    ' colour is used. A selected entity is drawn red instead.
                    If Obj._Color.Index = 256 Then
                        Gl.glColor3f(Obj._Layer.color.gl_r, Obj._Layer.color.gl_g, Obj._Layer.color.gl_b)
                    Else
                        Gl.glColor3f(Obj._Color.gl_r, Obj._Color.gl_g, Obj._Color.gl_b)
                    End If
                Else
                    Gl.glColor3f(1.0!, 0.0!, 0.0!) ' Kırmızı
                End If
            End If

            BigiTablosu()
            bilgitablosu_alt()

            ' Unless ColorDrawing is set, Origin is marked with a red point of size 2.
            If Not AppSession.ColorDrawing Then
                Gl.glPointSize(2)
                Gl.glColor3f(1.0!, 0.0!, 0.0!) ' Kırmızı
            End If

            Gl.glBegin(Gl.GL_POINTS)
            Gl.glVertex3f(Origin.X, Origin.Y, Origin.Z)
            Gl.glEnd()


            ' Smoothing is turned off again only when this late-bound main-form property is not
            ' Nothing. Otherwise it stays enabled for later drawing.
            If Not (CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get) Is Nothing) Then
                Gl.glDisable(Gl.GL_LINE_SMOOTH)
                Gl.glDisable(Gl.GL_POLYGON_SMOOTH)

            End If
        End If

    End Sub
End Class
End Namespace
