Imports Tao.OpenGl
Imports System.ComponentModel
''' <summary>
''' The mesh is stored in local coordinates. Its position lives only in the translation of matrix,
''' which Draw applies and BBoxupdate adds to each point.
''' </summary>
Public Class Solid3d
    Inherits ObjLib.Entity
#Region "Properties"
    ' Marker of a property that is not set or differs across a multi-selection.
    Private Const Multiple As String = "*VARIES*"
    Public pt() As Double
    Public n() As Double
    Public tri() As Integer
    Public face()() As Integer
    Public Center As ObjLib.Vector
    Public tx() As Double
    Public matrix() As Single
    Public EditMode As Boolean
    Public BBoxGen As New Vector 'yamuk objelerde kesme oluyor ve genbbox eşit olmuyor.
    Public BagliinsertObject As BlockInsert
    Dim _ballon As Double
    Dim _texturename As String
    Public Overrides Sub BBoxupdate()
        Dim minz As Vector
        Dim maxz As Vector
        ' These are sentinel values of ±1e11. With an empty pt they remain, and each extent comes
        ' out as 2e11.
        minz.X = 100000000000.0
        minz.Y = 100000000000.0
        minz.Z = 100000000000.0
        maxz.X = -100000000000.0
        maxz.Y = -100000000000.0
        maxz.Z = -100000000000.0
        Dim x, y, z As Double
        Dim mn, mx As Vector
        Dim w, h, d As Double
        Dim dx As Single
        Dim dy As Single
        Dim dz As Single

        ' Only the translation part of matrix (elements 12-14) is added to the points. The upper
        ' 3x3 is ignored, which matches the drawn result only while it stays the identity set in
        ' the constructor; Move and MoveEnd leave it that way.
        dx = matrix(12)
        dy = matrix(13)
        dz = matrix(14)
        For i1 As Integer = 0 To pt.Count - 1 Step 3
            x = pt(i1 + 0) + dx
            y = pt(i1 + 1) + dy
            z = pt(i1 + 2) + dz

            If (x < minz.X) Then minz.X = x
            If (y < minz.Y) Then minz.Y = y
            If (z < minz.Z) Then minz.Z = z
            If (x > maxz.X) Then maxz.X = x
            If (y > maxz.Y) Then maxz.Y = y
            If (z > maxz.Z) Then maxz.Z = z
        Next i1

        mn.X = minz.X : mn.Y = minz.Y
        mx.X = maxz.X : mx.Y = maxz.Y

        w = Math.Abs((mn.X) - (mx.X))
        h = Math.Abs((mn.Y) - (mx.Y))
        d = Math.Abs((minz.Z) - (maxz.Z))

        ' Near-zero extents get a minimum so a flat solid still has a selectable box. Example: a
        ' solid lying in z = 5 gives d = 0, which becomes 0.01. Extents between 0.001 and 0.01 are
        ' kept as they are.
        If w < 0.001 Then w = 0.01
        If h < 0.001 Then h = 0.01
        If d < 0.001 Then d = 0.01
        ' BOundingBox is 2D (X, Y, width, height). The depth is stored only in BBoxGen.Z.
        BOundingBox.X = mn.X
        BOundingBox.Y = mn.Y
        BOundingBox.Width = w
        BOundingBox.Height = h
        BBoxGen.X = w
        BBoxGen.Y = h
        BBoxGen.Z = d
    End Sub
#End Region
    Sub New()

    End Sub

    Public Sub New(_Pt() As Double, _face()() As Integer, _center As Vector, ID As Integer, LayerName As Layers, colors As AciColor, lineweight1 As Integer)
        pt = _Pt
        face = _face
        Type = ObjectType.Solid3d
        Me.ID = ID
        _Layer = LayerName
        _Color = colors
        kalinlik = lineweight1
        MyLineType = ActiveDoc1.dwL.gro("Continuous")
        _LineTypeScale = 1
        _LineWeight = lineweight1
        InitEntity(Me)
        ReDim matrix(15)
        matrix(0) = 1.0# : matrix(1) = 0.0# : matrix(2) = 0.0# : matrix(3) = 0.0#
        matrix(4) = 0.0# : matrix(5) = 1.0# : matrix(6) = 0.0# : matrix(7) = 0.0#
        matrix(8) = 0.0# : matrix(9) = 0.0# : matrix(10) = 1.0# : matrix(11) = 0.0#
#Disable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değerini 'float' değerine dönüştürdü.
        ' matrix is column-major as OpenGL expects, so the translation sits in 12-14 and the mesh
        ' points are relative to _center. Single precision limits large coordinates: near
        ' 123456.789 the step is about 0.008.
        matrix(12) = _center.X : matrix(13) = _center.Y : matrix(14) = _center.Z : matrix(15) = 1.0#
#Enable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değerini 'float' değerine dönüştürdü.
    End Sub
    Public Overrides Sub Draw()
        ' Push and pop keep this translation from applying to entities drawn after this one.
        Gl.glPushMatrix()
        Gl.glMultMatrixf(matrix)
        drawalt()
        Gl.glPopMatrix()
    End Sub

    Public Overrides Sub drawalt()
        ' The offset affects only polygons rasterized as lines. triciz turns it off again after
        ' the triangles and before the outline loops.
        Gl.glEnable(Gl.GL_POLYGON_OFFSET_LINE)
        Gl.glPolygonOffset(1.0F, 1.0F)
        triciz()
    End Sub

    Sub triciz()

        Dim nx As Double
        Dim ny As Double
        Dim nz As Double
        'nx i: x noktamız. bağlı olduğu noktası bizimle ilgili değil.
        Dim x, y, z As Double

        Dim ni1 As Integer
        Dim vi1 As Integer
        Dim ni2 As Integer
        Dim vi2 As Integer
        Dim ni3 As Integer
        Dim i As Integer

        Dim tx1 As Double, ty1 As Double, tx2 As Double, ty2 As Double, tx3 As Double, ty3 As Double

        Dim selsel As Boolean
        Dim coi1 As Integer
        Dim coi11 As Integer
        Dim coi2 As Integer
        Dim coi22 As Integer
        Dim coi3 As Integer
        Dim coi33 As Integer

        ' Texturing is set up only when ColorDrawing is False and the name is a key in dwI.
        ' Otherwise the triangles draw in the current colour.
        If ColorDrawing = False Then
            If (Me._texturename <> "") Then
                If ActiveDoc1.dwI IsNot Nothing Then
                    If ActiveDoc1.dwI.ContainsKey(Me._texturename) Then
                        Dim objim As InstalledImageStructure = ActiveDoc1.dwI.gro(Me._texturename)
                        ' With a map image the colour is white with mapcoloralpha, so modulation
                        ' keeps the texture colours and changes only alpha.
                        If objim.MapImage Then Gl.glColor4f(1.0, 1.0, 1.0, mapcoloralpha)
                        Gl.glEnable(Gl.GL_TEXTURE_2D)
                        Gl.glBindTexture(Gl.GL_TEXTURE_2D, objim.ID)
                        Gl.glTexEnvi(Gl.GL_TEXTURE_ENV, Gl.GL_TEXTURE_ENV_MODE, Gl.GL_COMBINE)
                    End If
                End If
            End If
        End If
        Gl.glPolygonMode(Gl.GL_BACK, Gl.GL_FILL)

        If tx Is Nothing Then
            Gl.glBegin(Gl.GL_TRIANGLES)
            ' tri holds 9 integers per triangle, three per corner at i, i+3 and i+6: a point
            ' index, a normal index and a texture index. Point and normal indices are scaled by 3
            ' into pt and n, and texture indices by 2 into tx. Example: corner values 4, 7, 2 read
            ' pt(12..14), n(21..23) and tx(4..5). tri.Count must be a multiple of 9.
            For i = 0 To tri.Count - 1 Step 9


                vi1 = tri(i) * 3
                ni1 = tri(i + 3) * 3
                vi2 = tri(i + 6) * 3
                coi1 = tri(i + 1) * 3
                coi11 = tri(i + 4) * 3
                coi2 = tri(i + 7) * 3
                x = pt(vi1 + 0)
                y = pt(vi1 + 1)
                z = pt(vi1 + 2)
#Disable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'integer' değerine dönüştürüldü.
                nx = n(coi1)
                ny = n(coi1 + 1)
                nz = n(coi1 + 2)
#Enable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'integer' değerine dönüştürüldü.
                Gl.glNormal3f(nx, ny, nz)
                Gl.glVertex3f(x, y, z)

                x = pt(ni1 + 0)
                y = pt(ni1 + 1)
                z = pt(ni1 + 2)
#Disable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'integer' değerine dönüştürüldü.
                nx = n(coi11)
                ny = n(coi11 + 1)
                nz = n(coi11 + 2)
#Enable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'integer' değerine dönüştürüldü.
                Gl.glNormal3f(nx, ny, nz)
                Gl.glVertex3f(x, y, z)

                x = pt(vi2 + 0)
                y = pt(vi2 + 1)
                z = pt(vi2 + 2)
#Disable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'integer' değerine dönüştürüldü.
                nx = n(coi2)
                ny = n(coi2 + 1)
                nz = n(coi2 + 2)
#Enable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'integer' değerine dönüştürüldü.
                Gl.glNormal3f(nx, ny, nz)
                Gl.glVertex3f(x, y, z)

            Next i
            Gl.glEnd()

        Else
            'TEXTURE visible
            Gl.glBegin(Gl.GL_TRIANGLES)
            For i = 0 To tri.Count - 1 Step 9
                vi1 = tri(i) * 3
                ni1 = tri(i + 3) * 3
                vi2 = tri(i + 6) * 3

                coi1 = tri(i + 1) * 3
                coi11 = tri(i + 4) * 3
                coi2 = tri(i + 7) * 3
                coi3 = tri(i + 2) * 2
                coi33 = tri(i + 5) * 2
                coi22 = tri(i + 8) * 2

                x = pt(vi1 + 0)
                y = pt(vi1 + 1)
                z = pt(vi1 + 2)
                'texture 
#Disable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'integer' değerine dönüştürüldü.
                nx = n(coi1)
                ny = n(coi1 + 1)
                nz = n(coi1 + 2)
                tx1 = tx(coi3)
                ty1 = tx(coi3 + 1)
#Enable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'integer' değerine dönüştürüldü.
                ' glTexCoord2f and glNormal3f set the current state that glVertex3f captures, so
                ' both must come before the vertex call.
                Gl.glTexCoord2f(tx1, ty1)
                Gl.glNormal3f(nx, ny, nz)
                Gl.glVertex3f(x, y, z)
                '1 
                x = pt(ni1 + 0)
                y = pt(ni1 + 1)
                z = pt(ni1 + 2)
#Disable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'integer' değerine dönüştürüldü.

                nx = n(coi11)
                ny = n(coi11 + 1)
                nz = n(coi11 + 2)
                tx2 = tx(coi33)
                ty2 = tx(coi33 + 1)
#Enable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'integer' değerine dönüştürüldü.
                Gl.glTexCoord2f(tx2, ty2)
                Gl.glNormal3f(nx, ny, nz)
                Gl.glVertex3f(x, y, z)
                '2
                x = pt(vi2 + 0)
                y = pt(vi2 + 1)
                z = pt(vi2 + 2)
#Disable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'integer' değerine dönüştürüldü.
                nx = n(coi2)
                ny = n(coi2 + 1)
                nz = n(coi2 + 2)
                tx3 = tx(coi22)
                ty3 = tx(coi22 + 1)
#Enable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'integer' değerine dönüştürüldü.
                Gl.glTexCoord2f(tx3, ty3)
                Gl.glNormal3f(nx, ny, nz)
                Gl.glVertex3f(x, y, z)
                '3
            Next
            Gl.glEnd()
        End If
        Gl.glDisable(Gl.GL_POLYGON_OFFSET_LINE)

        If ColorDrawing = False Then
            ' selsel is forced False, so the outline is drawn only when Selected, in black.
            selsel = False

            If Selected Or selsel Then
                If Selected Then
                    Gl.glColor3f(0.0F, 0.0F, 0.0F)
                Else
                    Gl.glColor3f(0.7F, 0.7F, 0.7F)
                End If
                For j As Integer = 0 To tri.Count - 1 Step 9
                    Gl.glBegin(Gl.GL_LINE_LOOP)
                    coi1 = tri(j + 1) * 3
                    If coi1 < n.Count - 1 Then
#Disable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'integer' değerine dönüştürüldü.
                        nx = n(coi1)
                        ny = n(coi1 + 1)
                        nz = n(coi1 + 2)
#Enable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'integer' değerine dönüştürüldü.
                    End If


                    ni1 = tri(j + 0) * 3
                    ni2 = tri(j + 3) * 3
                    ni3 = tri(j + 6) * 3
#Disable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'integer' değerine dönüştürüldü.
                    x = pt(ni1 + 0)
                    y = pt(ni1 + 1)
                    z = pt(ni1 + 2)
#Enable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'integer' değerine dönüştürüldü.
                    Gl.glVertex3f(x, y, z)
                    x = pt(ni2 + 0)
                    y = pt(ni2 + 1)
                    z = pt(ni2 + 2)
                    Gl.glVertex3f(x, y, z)
                    x = pt(ni3 + 0)
                    y = pt(ni3 + 1)
                    z = pt(ni3 + 2)
                    Gl.glVertex3f(x, y, z)

                    Gl.glEnd()
                Next
            End If
        End If


        ' Binding texture 0 keeps this solid's texture from carrying over to the next entity.
        ' GL_TEXTURE_2D is left enabled.
        Gl.glEnable(Gl.GL_TEXTURE_2D)
        Gl.glBindTexture(Gl.GL_TEXTURE_2D, 0)
    End Sub
    Sub faceciz()
        Dim nx As Double
        Dim ny As Double
        Dim nz As Double

        Dim x, y, z As Double
        Dim tx1 As Double, ty1 As Double
        Dim i As Integer
        Dim coi1 As Integer
        Dim index As Integer
        Dim tx_index As Integer

        If ColorDrawing = False Then
            If (Me._texturename <> "") Then
                If ActiveDoc1.dwI IsNot Nothing Then
                    If ActiveDoc1.dwI.ContainsKey(Me._texturename) Then
                        Dim objim As InstalledImageStructure = ActiveDoc1.dwI.gro(Me._texturename)
                        If objim.MapImage Then Gl.glColor4f(1.0, 1.0, 1.0, mapcoloralpha)
                        Gl.glEnable(Gl.GL_TEXTURE_2D)
                        Gl.glBindTexture(Gl.GL_TEXTURE_2D, objim.ID)
                        Gl.glTexEnvi(Gl.GL_TEXTURE_ENV, Gl.GL_TEXTURE_ENV_MODE, Gl.GL_COMBINE)
                    End If
                End If
            End If
        End If

        ' In each face row, element 0 is the corner count and element 2 is one normal index for
        ' the whole face, so shading is flat. Corners start at element 9 as (point index, texture
        ' index) pairs. Example: a count of 4 reads elements 9..16. tx must be set here, because
        ' this path has no untextured branch.
        For i = 0 To face.Count - 1
            Gl.glBegin(Gl.GL_POLYGON)

            coi1 = face(i)(2) * 3
            nx = n(coi1)
            ny = n(coi1 + 1)
            nz = n(coi1 + 2)
            Gl.glNormal3f(nx, ny, nz)

            For j As Integer = 0 To face(i)(0) * 2 - 1 Step 2
                index = face(i)(9 + j) * 3
                tx_index = face(i)(9 + j + 1) * 2
                tx1 = tx(tx_index)
                ty1 = tx(tx_index + 1)
                Gl.glTexCoord2f(tx1, ty1)
                x = pt(index + 0)
                y = pt(index + 1)
                z = pt(index + 2)
                Gl.glVertex3f(x, y, z)
            Next j

            Gl.glEnd()
        Next i

        Gl.glDisable(Gl.GL_POLYGON_OFFSET_LINE)

        ' check if there is selected
        If ColorDrawing = False Then
            Dim selsel As Boolean
            ' selsel is True, so every face is outlined: red when Selected, dark grey otherwise.
            selsel = True
            If Selected Or selsel Then
                ' Lighting is off while outlining so the line colour is not shaded. It is switched
                ' on afterwards regardless of its earlier state.
                Gl.glDisable(Gl.GL_LIGHTING)
                If Selected Then
                    Gl.glColor3f(1.0F, 0.0F, 0.0F)
                Else
                    Gl.glColor3f(0.2F, 0.2F, 0.2F)
                End If

                For j As Integer = 0 To face.Count - 1
                    Gl.glBegin(Gl.GL_LINE_LOOP)

                    For k As Integer = 0 To face(j)(0) * 2 - 1 Step 2
                        index = face(j)(9 + k) * 3
                        x = pt(index + 0)
                        y = pt(index + 1)
                        z = pt(index + 2)
                        Gl.glVertex3f(x, y, z)
                    Next k

                    Gl.glEnd()
                Next j
                Gl.glEnable(Gl.GL_LIGHTING)
            End If
        End If
    End Sub

    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Dim xx As Single, yy As Single, zz As Single
        ' The translation is shifted only for this preview draw and then restored. The stored
        ' position changes only in MoveEnd.
        xx = matrix(12) : yy = matrix(13) : zz = matrix(14)
#Disable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'single' değerine dönüştürüldü.
        matrix(12) += dx : matrix(13) += dy : matrix(14) += dz
#Enable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'single' değerine dönüştürüldü.
        Try
            Draw()
        Finally
            matrix(12) = xx : matrix(13) = yy : matrix(14) = zz
        End Try
    End Sub
    Public Overrides Function GetList() As String
        Return ""
    End Function
    Public Overrides Sub Print(ByVal Gr As Drawing.Graphics, ByVal pen1 As Drawing.Pen, Panpt As Vector, scale1 As Vector)

    End Sub
    Public Overrides Sub MoveEnd(dx As Double, dy As Double, dz As Double) 'translation DXF deki gruplar için geçiçi olarak eklendi.
#Disable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'single' değerine dönüştürüldü.
        matrix(12) += dx : matrix(13) += dy : matrix(14) += dz
#Enable Warning BC42016 ' Olası yüzde kayıplı dönüştürme, 'double' değeri 'single' değerine dönüştürüldü.

        BBoxupdate() 'required.
        '13 Aralık 2013 her transformdan sonra BBOX gerekli çünkü hızlı selection
        '3d cizimlerinde hata yapıyordu ve bunun yerine bddraw ile çiziliyor. bddraw bbox kullanıyor.
        'draw() gerekli degil gereksiz her kopyalamada çalışıyor.
        'örneği: transform ile 40 kez block kopyalıyoruz her kopyalamada boundingbox update gerekli.
    End Sub

    Public Overrides Sub MoveGrip(GripNo As Integer, Pt As Vector, rawcoord As Vector)
        Gl.glPointSize(4)
        Gl.glBegin(Gl.GL_POINTS)
        ' The grip preview marks the raw cursor point at z = 0 as a 4-pixel dot. MoveGripEnd
        ' changes nothing.
        Gl.glVertex3d(rawcoord.X, rawcoord.Y, 0)
        Gl.glEnd()
    End Sub

    Public Overrides Sub MoveGripEnd(GripNo As Integer, Pt As Vector, rawcoord As Vector)

    End Sub

    Public Overrides Sub Rotate(p1 As Vector, EksenPt2 As Vector, Aci As Double)
        Draw()
    End Sub

    Public Overrides Sub RotateEnd(p1 As Vector, EksenPt2 As Vector, Aci As Double)
    End Sub
    Public Overrides Sub Mirror(p1 As Vector, p2 As Vector)

    End Sub
    Public Overrides Sub MirrorEnd(p1 As Vector, p2 As Vector)

    End Sub
    Public Overrides Sub ScaleEnd(p1 As Vector, sFactor As Vector)

    End Sub
    Public Overrides Sub regen()
    End Sub
    Public Overrides Sub Clone(ByRef Obj As Entity)
        ' MemberwiseClone is shallow, so the copy shares pt, n, tri, face and tx with the
        ' original. Only matrix gets its own array below, which lets the copy move without moving
        ' the source. Editing a mesh array in place changes every copy.
        Obj = DirectCast(MemberwiseClone(), Solid3d)
        Dim matr(15) As Single
        For i As Integer = 0 To 15
            matr(i) = matrix(i)
        Next
        DirectCast(Obj, Solid3d).matrix = matr
    End Sub
    Public Overrides Sub EkrandaCizim(PolyPoints() As PolylineVertex, newMousePt As Vector) 'yeni kopya obje burdan çizilir.
    End Sub
    Public Overrides Sub LineWeightUpdate()
        UpdateEntityLineWeight(Me, _Layer, _LineWeight)
    End Sub
    Public Overrides Sub GetProperties(ByRef Prop As ArrayList)
        Dim nprop As New ArrayList
        nprop.Add(_Color.Index)
        nprop.Add(Layer)
        ' Slots 2 and 3 always hold Multiple, so SetProperties skips them.
        nprop.Add(Multiple)
        nprop.Add(Multiple)
        nprop.Add(_LineWeight)
        Prop = nprop
    End Sub
    Public Overrides Sub SetProperties(Prop As ArrayList)
        ' Properties are read by position, matching GetProperties: 0 is the colour index, 1 the
        ' layer and 4 the line weight. Entries equal to Multiple are left unchanged, and slots 2 and 3
        ' are never read back.
        If Not Prop(0).ToString = Multiple Then _Color.Index = Prop(0)
        If Not Prop(1).ToString = Multiple Then Layer = Prop(1)
        If Not Prop(4).ToString = Multiple Then _LineWeight = Prop(4)
    End Sub
    <CategoryAttribute("Image"), DefaultValue(""), DisplayName("Texture name"), TypeConverter(GetType(CizimImageList)), Description("Texture name")>
    Property TextureName As String
        Get
            Return _texturename
        End Get
        Set(value As String)
            ' Drawing reads _texturename on every draw, so a new name shows at the next redraw. An
            ' empty name, or one missing from dwI, draws untextured.
            _texturename = value
            regen()
        End Set
    End Property
End Class
