' Imports 3D meshes from an XML model file that the user picks, and adds one solid per material
' entry of each mesh to the active document. ImportXmlModels takes the mesh names from the face
' elements and collects each mesh's whitespace-separated index tokens from the geometry section.
' For each mesh it builds a lookup of raw data text keyed by layer name, then resolves vertex,
' normal and texture tokens through that lookup. SolidYap parses those tokens with the invariant
' culture, builds the Solid3d, moves the translation into the last matrix row, turns the axes half
' a turn about X through RotateVectorEksende, and moves the solid to the middle of the document
' limits.
Imports System.Xml
Imports System.Globalization
Imports ObjLib
Imports Localization

Namespace Planlama
Partial Public Class PlanlamaTab
    Inherits Form

    ''' <summary>
    ''' No exception is caught here, so a malformed file or a missing dictionary key reaches the
    ''' caller, but only after the Finally has turned off the wait cursor.
    ''' </summary>
    Private Sub ImportXmlModels(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColladaModelMenuItem.Click

        'https://stackoverflow.com/questions/12420431/storing-child-node-innertext-value-in-a-string-array
        Application.UseWaitCursor = True

        Dim dialog As New OpenFileDialog()
        ' The Try starts after the wait cursor is switched on, so the Finally turns it off after
        ' Cancel as well as after any failure while loading or parsing.
        Try

        dialog.Title = UiStrings.Open
        dialog.InitialDirectory = System.IO.Directory.GetCurrentDirectory()
        dialog.Filter = UiStrings.XmlFilter

        ' Cancel skips all work, and the Finally still runs.
        If dialog.ShowDialog(Me) = DialogResult.OK Then

            ' load
            Dim faces As XmlNodeList

            Dim doc As New XmlDocument

            Dim fl As String = dialog.FileName()
            Using reader As XmlReader = XmlReader.Create(fl)

                doc.Load(fl)
                ' xml ok1

                ' get faces
                faces = doc.GetElementsByTagName(UiStrings.Faces)

                ' get mesh names
                Dim meshNames As New List(Of String)
                For Each face As XmlElement In faces
                    ' The first attribute is taken as the mesh name, whatever its name is, and an
                    ' element with no attributes throws here. The same rule is used again in the
                    ' second loop, so the keys match mesh_dic.
                    Dim mesh_name As String = face.Attributes(0).Value
                    meshNames.Add(mesh_name)
                Next


                ' hdr0 geometry
                Dim geomtries As XmlNodeList
                geomtries = doc.GetElementsByTagName(UiStrings.Geoms)

                Dim meshes() As String
                meshes = {}
                Dim mesh_dic As New Dictionary(Of String, String())

                ' find every node
                ' e.g. cube.e cube.f ...
                ' and add to dictionary
                For Each geoms As XmlElement In geomtries
                    ' For each geometry element, each known mesh name is searched in every child,
                    ' so the work grows with names times nodes.
                    For Each mesh_name As String In meshNames
                        For Each geom As XmlElement In geoms
                            ' get nodes by name
                            For Each node As XmlElement In geom

                                ' This is a substring test on the whole markup, so a name such as
                                ' cube also matches a node that only mentions cube2. The first
                                ' matching node in each child wins, because of the Exit For.
                                If node.OuterXml.Contains(mesh_name) Then
                                    ' Newlines become spaces before splitting on whitespace.
                                    ' Empty entries from doubled separators are dropped.
                                    Dim sx As String() = node.InnerText.Replace(UiStrings.ReturnN, UiStrings.Space).Split(New Char() {Chr(32), Chr(9), Chr(13), Chr(10)}, StringSplitOptions.RemoveEmptyEntries)

                                    ' Add throws an ArgumentException if the same mesh name
                                    ' matches in a second child or geometry element.
                                    mesh_dic.Add(mesh_name, sx)
                                    Exit For
                                End If
                            Next

                        Next
                    Next
                Next

                ' foreach names
                For Each mesh As XmlElement In faces
                    Dim mesh_name As String = mesh.Attributes(0).Value

                    ' xml ok2 light load materials
                    Dim properties As XmlNodeList = mesh.GetElementsByTagName(UiStrings.Materials)
                    Dim materials As XmlNodeList = mesh.GetElementsByTagName(UiStrings.Val)

                    ' The lookup is rebuilt for each mesh, so layer keys only need to be unique
                    ' within one mesh.
                    Dim propertiesDic As New Dictionary(Of String, String)

                    ' Get HDR0
                    For Each HDR As Object In materials
                        ' HDR is typed Object, so GetAttribute is resolved at run time.
                        Dim HDR0_name = HDR.GetAttribute(UiStrings.LayerKey)

                        For Each x As Object In HDR
                            Dim p_name = x.InnerText
                            ' Only the first child whose member named by UiStrings.DataMember
                            ' equals UiStrings.Text supplies the text for this layer. A repeated
                            ' layer key makes Add throw.
                            If CallByName(x, UiStrings.DataMember, CallType.Get) = UiStrings.Text Then

                                propertiesDic.Add(HDR0_name, p_name)
                                Exit For
                            End If
                        Next

                    Next

                    ' Each materials element under the mesh produces a separate SolidYap call with
                    ' its own arrays and matrix.
                    For Each properti As Object In properties
                        Dim children = properti.GetElementsByTagName(UiStrings.ChildTag)
                        ' The arrays start empty, so any kind that no child declares reaches
                        ' SolidYap as a zero-length array.
                        Dim v As String() = {}
                        Dim t As String() = {}
                        Dim n As String() = {}
                        Dim matrix As String() = {}

                        For Each element As Xml.XmlElement In children
                            Dim dat = element.Attributes(UiStrings.Dat)
                            Dim child_name = element.Attributes(UiStrings.Val).Value

                            Select Case dat.Value
                                Case UiStrings.Face

                                    ' triangles
                                    Dim ch1 As XmlNodeList = mesh.GetElementsByTagName(UiStrings.FaceIndex)
                                    For Each x2 As Xml.XmlElement In ch1
                                        'https://stackoverflow.com/questions/19858737/how-to-read-correctly-last-modified-node-in-vb-net
                                        Dim indices As XmlNodeList = x2.GetElementsByTagName(UiStrings.ChildTag)
                                        For Each x3 As Xml.XmlElement In indices
                                            Dim dat2 = x3.Attributes(UiStrings.ChildTag)
                                            Dim child_name2 = x3.Attributes(UiStrings.Val).Value
                                            ' Only the first index element of each face-index node
                                            ' is read, because of the Exit For. Its value, with
                                            ' UiStrings.Point replaced by UiStrings.Hc, must be a
                                            ' layer key from propertiesDic, or the lookup throws
                                            ' KeyNotFoundException.
                                            v = propertiesDic(child_name2.Replace(UiStrings.Point, UiStrings.Hc)).Replace(UiStrings.ReturnN, UiStrings.Space).Split(New Char() {Chr(32), Chr(9), Chr(13), Chr(10)}, StringSplitOptions.RemoveEmptyEntries)

                                            Exit For
                                        Next
                                    Next

                                Case UiStrings.Nodal

                                    ' normals
                                    n = propertiesDic(child_name.Replace(UiStrings.Point, UiStrings.Hc)).Replace(UiStrings.ReturnN, UiStrings.Space).Split(New Char() {Chr(32), Chr(9), Chr(13), Chr(10)}, StringSplitOptions.RemoveEmptyEntries)

                                Case UiStrings.Texture

                                    ' textures
                                    t = propertiesDic(child_name.Replace(UiStrings.Point, UiStrings.Hc)).Replace(UiStrings.ReturnN, UiStrings.Space).Split(New Char() {Chr(32), Chr(9), Chr(13), Chr(10)}, StringSplitOptions.RemoveEmptyEntries)

                            End Select
                        Next


                        ' The first matrix element's text is split through a late-bound call using
                        ' UiStrings.MatrixSeparator. SolidYap needs either 16 tokens or none.
                        matrix = CType(CallByName(properti.GetElementsByTagName(UiStrings.Matrix)(0).InnerText, UiStrings.SplitMember, CallType.Get, UiStrings.MatrixSeparator), String())

                        ' This throws KeyNotFoundException if the geometry search never matched
                        ' this mesh name.
                        Dim XX() = mesh_dic(mesh_name)

                        SolidYap(v, n, t, XX, matrix, dialog.FileName(), mesh_name)


                    Next


                Next

            End Using


        End If

        Finally
            Application.UseWaitCursor = False
        End Try
        dialog = Nothing

    End Sub


    ''' <summary>
    ''' v and n must hold a multiple of three tokens and t a multiple of two. Otherwise the i + 1 or
    ''' i + 2 index runs past the end of the array.
    ''' </summary>
    Sub SolidYap(ByVal v As String(), ByVal n As String(), ByVal t As String(), ByVal tri As String(), ByVal matrix As String(), ByVal filename As String, ByVal mesh_name As String)

        DocumentHost.ActiveDoc1.ZoomAllAfterRegen = True

        Dim lay As Layers = CType(CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.LayerOwnerMember, CallType.Get), UiStrings.LayerCollectionMember, CallType.Get), UiStrings.AddMember, CallType.Get, UiStrings.Feature), Layers)

        Dim fnt = CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.FontOwnerMember, CallType.Get), UiStrings.FontMember, CallType.Get, UiStrings.FontName)

        ' Each output array has the same length as its token array, so the flat x, y, z layout is
        ' kept unchanged.
        Dim xyz1(v.Count - 1) As Double
        For i As Integer = 0 To v.Count - 1 Step 3
            xyz1(i) = Double.Parse(v(i), CultureInfo.InvariantCulture)
            xyz1(i + 1) = Double.Parse(v(i + 1), CultureInfo.InvariantCulture)
            xyz1(i + 2) = Double.Parse(v(i + 2), CultureInfo.InvariantCulture)
        Next

        Dim xyz2(n.Count - 1) As Double

        For i As Integer = 0 To n.Count - 1 Step 3
            xyz2(i) = Double.Parse(n(i), CultureInfo.InvariantCulture)
            xyz2(i + 1) = Double.Parse(n(i + 1), CultureInfo.InvariantCulture)
            xyz2(i + 2) = Double.Parse(n(i + 2), CultureInfo.InvariantCulture)
        Next

        Dim xyz3(t.Count - 1) As Double

        For i As Integer = 0 To t.Count - 1 Step 2
            xyz3(i) = Double.Parse(t(i), CultureInfo.InvariantCulture)
            xyz3(i + 1) = Double.Parse(t(i + 1), CultureInfo.InvariantCulture)
            ' no third dimenson 
        Next

        ' When tri is empty, this declares a zero-length array, and the copy below is skipped.
        ' Each token is converted to Integer as it is assigned, so a non-integer token throws.
        Dim triangles(tri.Count - 1) As Integer

        If tri.Count > 0 Then
            For i As Integer = 0 To tri.Count - 1
                triangles(i) = tri(i)
            Next
        End If

        Dim idxidx As Integer()() = {}
        For i As Integer = 0 To xyz1.Count - 1 Step 3

        Next

        Dim sobj As New ObjLib.Solid3d(xyz1, idxidx, New Vector(0, 0, 0), DocumentHost.GetGlID(), lay,
                                       New AciColor(256), -1)

        sobj.tri = triangles
        sobj.n = xyz2
        sobj.tx = xyz3

        ' A file with no matrix gets the 4x4 identity. The integers become strings here so that
        ' the parse below treats both cases the same way.
        If matrix.Length = 0 Then
            ReDim matrix(15)
            matrix(0) = 1
            matrix(1) = 0
            matrix(2) = 0
            matrix(3) = 0

            matrix(4) = 0
            matrix(5) = 1
            matrix(6) = 0
            matrix(7) = 0

            matrix(8) = 0
            matrix(9) = 0
            matrix(10) = 1
            matrix(11) = 0

            matrix(12) = 0
            matrix(13) = 0
            matrix(14) = 0
            matrix(15) = 1
        End If

        ' The matrix is stored as 16 singles.
        Dim floats(15) As Single

        For j As Integer = 0 To 15
            floats(j) = CSng(Double.Parse(matrix(j), CultureInfo.InvariantCulture))
        Next

        ' The translation is read from elements 3, 7 and 11, added into 12, 13 and 14, and then
        ' cleared. For example, tokens with 5 at index 3 and 0 at index 12 end with floats(12) = 5
        ' and floats(3) = 0.
        floats(12) += Double.Parse(matrix(3), CultureInfo.InvariantCulture)
        floats(3) = 0

        floats(13) += Double.Parse(matrix(7), CultureInfo.InvariantCulture)
        floats(7) = 0

        floats(14) += Double.Parse(matrix(11), CultureInfo.InvariantCulture)
        floats(11) = 0

        sobj.matrix = floats

        Dim pt1 As Vector
        Dim pt2 As Vector

        DocumentHost.ActiveDoc1.GetDocLimit(pt1, pt2)

        ' These are the first three components of the first three groups of four, which are the
        ' axis vectors of the matrix. Elements 12 to 14 keep the translation unchanged.
        Dim c1 As ObjLib.Vector = New Vector(sobj.matrix(0), sobj.matrix(1), sobj.matrix(2))
        Dim c2 As ObjLib.Vector = New Vector(sobj.matrix(4), sobj.matrix(5), sobj.matrix(6))
        Dim c3 As ObjLib.Vector = New Vector(sobj.matrix(8), sobj.matrix(9), sobj.matrix(10))

        Dim vecx As New Vector(1, 0, 0)
        Dim vecy As New Vector(0, 1, 0)
        Dim vecz As New Vector(0, 0, 1)

        ' With axis (1,0,0) and angle pi, cos is -1 and sin is nearly zero. So a column (a,b,c)
        ' becomes (a,-b,-c) up to rounding, which flips each axis vector about X.
        c1 = RotateVectorEksende(c1, vecx, 3.141592653589793)
        c2 = RotateVectorEksende(c2, vecx, 3.141592653589793)
        c3 = RotateVectorEksende(c3, vecx, 3.141592653589793)

        sobj.matrix(0) = c1.X
        sobj.matrix(1) = c1.Y
        sobj.matrix(2) = c1.Z

        sobj.matrix(4) = c2.X
        sobj.matrix(5) = c2.Y
        sobj.matrix(6) = c2.Z

        sobj.matrix(8) = c3.X
        sobj.matrix(9) = c3.Y
        sobj.matrix(10) = c3.Z

        ' The solid is moved to the middle of the document limits in XY, at height zero. For
        ' example, limits (0,0) and (10,4) give (5,2,0).
        sobj.MoveEnd((pt1.X + pt2.X) / 2, (pt1.Y + pt2.Y) / 2, 0)

        ' The bounds are refreshed after the matrix and the move, before regen.
        sobj.BBoxupdate()
        sobj.regen()

    End Sub

    ''' <summary>
    ''' Rotates Pt about an axis through the origin along Vec, by RotationAngle radians. The formula
    ''' is correct only when Vec has unit length.
    ''' </summary>
    Function RotateVectorEksende(Pt As Vector, Vec As Vector, RotationAngle As Double) As Vector

        Dim sn As Double = Math.Sin(RotationAngle)
        Dim cs As Double = Math.Cos(RotationAngle)

        ' Each component is the axis part, Vec times the dot product, plus the perpendicular
        ' remainder scaled by cos, plus the cross-product term scaled by sin.
        Dim _x As Double = Vec.X * (Vec.X * Pt.X + Vec.Y * Pt.Y + Vec.Z * Pt.Z) + (Pt.X * (Vec.Y * Vec.Y + Vec.Z * Vec.Z) - Vec.X * (Vec.Y * Pt.Y + Vec.Z * Pt.Z)) * cs + (-Vec.Z * Pt.Y + Vec.Y * Pt.Z) * sn
        Dim _y As Double = Vec.Y * (Vec.X * Pt.X + Vec.Y * Pt.Y + Vec.Z * Pt.Z) + (Pt.Y * (Vec.X * Vec.X + Vec.Z * Vec.Z) - Vec.Y * (Vec.X * Pt.X + Vec.Z * Pt.Z)) * cs + (Vec.Z * Pt.X - Vec.X * Pt.Z) * sn
        Dim _z As Double = Vec.Z * (Vec.X * Pt.X + Vec.Y * Pt.Y + Vec.Z * Pt.Z) + (Pt.Z * (Vec.X * Vec.X + Vec.Y * Vec.Y) - Vec.Z * (Vec.X * Pt.X + Vec.Y * Pt.Y)) * cs + (-Vec.Y * Pt.X + Vec.X * Pt.Y) * sn

        Return New Vector(_x, _y, _z)

    End Function

End Class

End Namespace
