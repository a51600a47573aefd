' Holds a polyline entity and the code that measures and renders it with OpenGL. The constructor
' stores the raw Points, and regenVertex (called lazily) builds the vertexler array that area,
' triangulation and drawing read from index 1 onward. TriangulateAyarla makes a filled polygon
' counterclockwise, stores it as contour 0 and ear-clips it into Triangles, which
' CalcArea_trimethod later sums. Draw optionally clips a referenced block insert to the bounding
' box through the stencil buffer before the regular drawalt pass and conductor highlighting.
Imports System.Drawing
Imports Tao.OpenGl

Partial Public Class PolyLineObj
    Inherits Entity

    Public _Closed As Boolean
    Public _Border As Boolean
    Public _Filled As Boolean
    Public _Fillcolor As AciColor
    ''' <summary>
    ''' Built from Points by regenVertex; every loop here starts at index 1, so entry 0 is never
    ''' read as a corner.
    ''' </summary>
    Public vertexler As PolylineVertex()
    Public Points() As PolylineVertex 'vertexler without buldes
    ''' <summary>
    ''' TriangulateAyarla rebuilds this with one contour; CalcArea_trimethod indexes it by a
    ''' triangle's object number minus one.
    ''' </summary>
    Public Contours() As ContourStruc
    ''' <summary>
    ''' Each triangle's P1_Obj..P3_Obj minus one selects vertexler when it is 0, otherwise a
    ''' contour.
    ''' </summary>
    Public Triangles As TriangleEski()
    Public Etiket As String = amq.BH
    Public _alpha As Double
    Public _Lenght As Double
    Public _area As Double
    Public koordlist As List(Of etiketkoord)
    ''' <summary>
    ''' IntPtr of a GCHandle whose target Draw casts to a BlockInsert when the subtype is
    ''' clipRegionExport.
    ''' </summary>
    Public spatial_filter_ref_handle As IntPtr
    Public _showlabel As Boolean
    Public FillColorRGB As Vector
    Public OzelRenk As Integer
    Private cif As List(Of Vector)
    Private a As List(Of Vector)
    Public OzelMetre As Double
    Private cig As Double
    Private cih As Double
    Private cii As List(Of PolylineVertex)

    Sub New()
    End Sub

    ''' <summary>
    ''' Fill and border start off, fill alpha starts at 1, and the line type scale is copied from
    ''' the active document at construction time, not tracked afterwards.
    ''' </summary>
    Sub New(ByVal Type As Integer, ByVal ID As Integer, ByVal Points() As PolylineVertex, ByVal Closed As Boolean, ByVal LayerName As Layers, ByVal colors As AciColor,
 ByVal PolygonMode As Boolean, ByVal CizgiTip As CizgiTipi, Optional ByVal lineweight1 As LineWeight = LineWeight.ByLayer)
        ' Type is set to 3 for every polyline, and the object registers itself with InitEntity
        ' while it is being constructed.
        Me.Type = EntityType.PolyLine
        Me.ID = ID
        Me._Closed = Closed
        Me.Points = Points
        _Layer = LayerName
        _Color = colors
        _LineTypeScale = ActiveDoc1.EntitiesCet.DAteScale
        _LineWeight = lineweight1
        MyLineType = CizgiTip
        _Filled = False
        _Fillcolor = New AciColor(256)
        _Border = False
        _alpha = 1
        InitEntity(Me)
    End Sub

    Sub addTriangles(ByVal Triangle1 As TriangleEski)

        ' Appends by growing the array one slot; Triangles must already exist, since Count is read
        ' before the ReDim.
        Dim sayim = Triangles.Count
        ReDim Preserve Triangles(sayim)
        Triangles(sayim) = Triangle1

    End Sub

    ''' <summary>
    ''' Copies the given points into a new contour placed at index Contours.Count, so each call adds
    ''' one entry after any existing ones.
    ''' </summary>
    Sub addContour(ByVal Points1() As Vector)
        If Contours Is Nothing Then
            ReDim Contours(0)
        End If
        Dim sayim = Contours.Count
        ReDim Preserve Contours(sayim)
        ReDim Contours(sayim).Points(Points1.Count - 1)
        Contours(sayim).Points(Points1.Count - 1).Location = Nothing
        For i = 0 To Points1.Count - 1
            Contours(sayim).Points(i).Location = Points1(i)
        Next
    End Sub

    Sub kesiklicizgigenerate()
        ' Passes the current line type so the dashed rendering follows MyLineType.
        Kesikli_drawPolyline(MyLineType)

    End Sub

    ''' <summary>
    ''' The first attribute stored under a name wins; later ones with the same Name are ignored
    ''' rather than replacing it.
    ''' </summary>
    Sub AddAttribute(ByVal Object1 As AttributeStructureShort)

        If Attributes Is Nothing Then
            Attributes = New Dictionary(Of String, AttributeStructureShort)
        End If
        If Attributes.ContainsKey(Object1.Name) = False Then
            Attributes.Add(Object1.Name, Object1)
        End If


    End Sub
    ''' <summary>
    ''' Scans every point for min and max X and Y, starting from sentinels of plus and minus 1e11 so
    ''' the first point always replaces them.
    ''' </summary>
    Overrides Sub BBoxupdate()
        If Not Points Is Nothing Then
            PolylinePointsCount = Points.Count
            Dim tempnokta1, tempnokta2 As Vector
            tempnokta2.X = 100000000000.0
            tempnokta2.Y = 100000000000.0
            tempnokta1.X = -100000000000.0
            tempnokta1.Y = -100000000000.0

            Dim Delta_x As Double
            Dim Delta_y As Double
            For i = 0 To (Points.Count - 1)
                If (Points(i).Location.X < tempnokta2.X) Then
                    tempnokta2.X = Points(i).Location.X
                End If
                If (Points(i).Location.Y < tempnokta2.Y) Then
                    tempnokta2.Y = Points(i).Location.Y
                End If
                If (Points(i).Location.X > tempnokta1.X) Then
                    tempnokta1.X = Points(i).Location.X
                End If
                If (Points(i).Location.Y > tempnokta1.Y) Then
                    tempnokta1.Y = Points(i).Location.Y
                End If
            Next

            Delta_x = Math.Abs(tempnokta2.X - tempnokta1.X)
            Delta_y = Math.Abs(tempnokta2.Y - tempnokta1.Y)
            ' A span under 0.001 becomes 0.01, so a vertical line at x=5 from y=0 to y=10 gets a
            ' 0.01 by 10 box instead of zero width.
            If Delta_x < 1 / 1000 Then
                Delta_x = 1 / 100
            End If
            If Delta_y < 1 / 1000 Then
                Delta_y = 1 / 100
            End If
            BOundingBox.X = tempnokta2.X
            BOundingBox.Y = tempnokta2.Y
            BOundingBox.Width = Delta_x
            BOundingBox.Height = Delta_y

            ' Drill symbols keep the minimum corner as origin but get a fixed 200 by 300 box
            ' regardless of their points.
            If TypeAlt = ObjectTypes.SondajDrillSymbol Then
                BOundingBox.Width = 200
                BOundingBox.Height = 300
            End If

        End If
    End Sub

    Sub TriangulateAyarla()
        If vertexler Is Nothing Then
            regenVertex()
        End If
        Dim sonraki
        Dim sıralamakontrol As Vector

        ' Runs only for filled polylines with 3 to 300 vertex entries; other cases leave Contours
        ' and Triangles as they were.
        If vertexler.Count <= 300 Then
            If vertexler.Count >= 3 Then
                If _Filled Then
                    For i = 1 To vertexler.Count - 1
                        If i < vertexler.Count - 1 Then
                            sonraki = i + 1
                        Else
                            sonraki = 1
                        End If
                        ' Newell's method: the Z sum is twice the signed area in XY. For the
                        ' square (0,0),(1,0),(1,1),(0,1) the terms are 0,0,2,0, giving +2, so a
                        ' negative Z means the points run clockwise.
                        sıralamakontrol.X += (vertexler(i).Location.Y - vertexler(sonraki).Location.Y) * (vertexler(i).Location.Z + vertexler(sonraki).Location.Z)
                        sıralamakontrol.Y += (vertexler(i).Location.Z - vertexler(sonraki).Location.Z) * (vertexler(i).Location.X + vertexler(sonraki).Location.X)
                        sıralamakontrol.Z += (vertexler(i).Location.X - vertexler(sonraki).Location.X) * (vertexler(i).Location.Y + vertexler(sonraki).Location.Y)
                    Next
                    If sıralamakontrol.Z < 0 Then
                        ' Reverses Points, not vertexler, so regenVertex below must run to make
                        ' vertexler follow the new order.
                        Dim sayac = 0
                        Dim ReversePoints() As PolylineVertex
                        ReDim ReversePoints(Points.Count - 1)

                        For i = Points.Count - 1 To 0 Step -1
                            ReversePoints(sayac) = Nothing
                            ReversePoints(sayac).Location = New Vector(Points(i).Location.X, Points(i).Location.Y, Points(i).Location.Z)
                            ReversePoints(sayac).Bulge = Points(i).Bulge
                            sayac += 1
                        Next
                        Points = ReversePoints

                    End If
                    regenVertex()
                    ' Contour 0 holds vertexler(1..n-1), n-1 points, and the same locations go to
                    ' the ear clipper as region 1.
                    ReDim Contours(0)
                    ReDim Triangles(0)
                    ReDim Contours(0).Points(vertexler.Count - 2)
                    Dim Vectors2Dlar(vertexler.Count - 2) As Vector
                    For a As Integer = 1 To vertexler.Count - 1
                        Contours(0).Points(a - 1) = Nothing
                        Contours(0).Points(a - 1).Location = New Vector(vertexler(a).Location.X, vertexler(a).Location.Y, vertexler(a).Location.Z)
                        Vectors2Dlar(a - 1) = vertexler(a).Location
                    Next

                    Dim Segments As New Collection

                    Dim rgnptr As New reginfo
                    rgnptr.SegmentPtler = Vectors2Dlar
                    rgnptr.RegionNo = 1
                    Segments.Add(rgnptr)
                    Dim tri1 = TriangulateEarClipping.Triangulate(Segments)
                    ' If the ear clipper returns Nothing, Triangles stays the one-element array
                    ' made above.
                    If Not tri1 Is Nothing Then
                        Triangles = tri1.ToArray

                    End If


                End If

            End If
        End If
    End Sub


    ''' <summary>
    ''' Shoelace sum over vertexler(1..n-1), wrapping the last entry back to vertexler(1). For the
    ''' unit square (0,0),(1,0),(1,1),(0,1) the terms are 0,2,0,0, and |2/2| gives area 1; the
    ''' absolute value makes the result independent of winding.
    ''' </summary>
    Function CalcAreaNowell() As Double

        If vertexler Is Nothing Then
            regenVertex()
        End If
        Dim fixeddouble, areaKNowell As Double
        areaKNowell = 0
        ' With a survey datum active, each vertex is first converted by UtmNoktasi, so the area is
        ' in easting and northing units.
        If ActiveDoc1.Tale.Svy_Datum.aktifsvy = False Then

            For i = 1 To vertexler.Count - 1
                If i < vertexler.Count - 1 Then
                    areaKNowell += (vertexler(i + 1).Location.X + vertexler(i).Location.X) * (vertexler(i + 1).Location.Y - vertexler(i).Location.Y)
                Else
                    areaKNowell += (vertexler(1).Location.X + vertexler(i).Location.X) * (vertexler(1).Location.Y - vertexler(i).Location.Y)
                End If

            Next

            fixeddouble = Math.Abs(areaKNowell / 2)
            Return fixeddouble
        Else
            For i = 1 To vertexler.Count - 1
                Dim tsvt1 As Vector = UtmNoktasi(vertexler(i).Location)
                If i < vertexler.Count - 1 Then
                    Dim tsvt2 As Vector = UtmNoktasi(vertexler(i + 1).Location)
                    areaKNowell += (tsvt2.X + tsvt1.X) * (tsvt2.Y - tsvt1.Y)
                Else
                    Dim tsvt3 As Vector = UtmNoktasi(vertexler(1).Location)
                    areaKNowell += (tsvt3.X + tsvt1.X) * (tsvt3.Y - tsvt1.Y)
                End If
            Next
            fixeddouble = Math.Abs(areaKNowell / 2)
            Return fixeddouble
        End If

    End Function

    ''' <summary>
    ''' X is divided by the end point's Latitude and Y by its Longitude, offset by the zone's m1 and
    ''' m2 read late-bound from an Object, and scaled down by 100000000 before the DotNetCoords
    ''' conversion; Z is dropped.
    ''' </summary>
    Private Function UtmNoktasi(ByVal b As Vector) As Vector

        Dim Delta_x1 As Double
        Dim delta_y1 As Double
        Dim Utmzone As Object
        Delta_x1 = ActiveMainform1.End_Noktasi.Latitude
        delta_y1 = ActiveMainform1.End_Noktasi.Longitude
        Utmzone = ActiveMainform1.End_Noktasi.UtmZone
        Dim boylam As Double = ((b.X / Delta_x1) + Utmzone.m1) / 100000000
        Dim cum As DotNetCoords.UTMRef = New DotNetCoords.LatLng(((b.Y / delta_y1) + Utmzone.m2) / 100000000, boylam, 0).ToUtmRef()
        Return New Vector(cum.Easting, cum.Northing, 0)
    End Function

    ''' <summary>
    ''' Sums half of norm2 of each triangle's edge cross product; it depends on TriangulateAyarla
    ''' having filled Triangles and Contours first.
    ''' </summary>
    Function CalcArea_trimethod() As Double
        Dim calcAreatriMethod As Double
        calcAreatriMethod = 0
        For i = 0 To Triangles.Count - 1
            Dim TriangleP1, TriangleP2, TriangleP3 As Vector
            Dim tPointObj1 As Integer = Triangles(i).P1_Obj - 1
            If tPointObj1 = 0 Then
                TriangleP1 = vertexler(Triangles(i).P1).Location
            Else
                TriangleP1 = Contours(tPointObj1).Points(Triangles(i).P1).Location
            End If
            tPointObj1 = Triangles(i).P2_Obj - 1
            If tPointObj1 = 0 Then
                TriangleP2 = vertexler(Triangles(i).P2).Location
            Else
                TriangleP2 = Contours(tPointObj1).Points(Triangles(i).P2).Location
            End If
            tPointObj1 = Triangles(i).P3_Obj - 1
            If tPointObj1 = 0 Then
                TriangleP3 = vertexler(Triangles(i).P3).Location
            Else
                TriangleP3 = Contours(tPointObj1).Points(Triangles(i).P3).Location
            End If
            Dim vec1 = TriangleP2 - TriangleP1
            Dim vec2 = TriangleP3 - TriangleP1
            Dim vecprod = vec1.crossProduct(vec1, vec2)
            calcAreatriMethod += vecprod.norm2 / 2
        Next
        Return calcAreatriMethod
    End Function
#Region "Cizim"

    Overrides Sub Draw()
        If TypeAlt = ObjectTypes.clipRegionExport Then
            ' Only a non-zero handle is resolved; the bounding box is shifted by the layout's m1
            ' and TextSize values before use as the clip rectangle.
            If Not spatial_filter_ref_handle = Nothing Then
                Dim tempdevrefer2 = System.Runtime.InteropServices.GCHandle.FromIntPtr(spatial_filter_ref_handle)
                Dim blokinsert1 As BlockInsert
                blokinsert1 = tempdevrefer2.Target
                Dim regclip2 As RectangleF = BOundingBox
                regclip2.X = regclip2.X + ActiveDoc1.Tale.Svy_Datum.layoutler.m1
                regclip2.Y = regclip2.Y + ActiveDoc1.Tale.Svy_Datum.layoutler.TextSize
                clipregionciz(blokinsert1, regclip2)

                ' Mode 3 is GL_LINE_STRIP; a closed polyline repeats vertexler(1) to draw the
                ' closing segment.
                Gl.glBegin(3)
                For i = 1 To vertexler.Count - 1
                    Gl.glVertex3f(vertexler(i).Location.X, vertexler(i).Location.Y, 0)
                Next
                If _Closed Then
                    Gl.glVertex3f(vertexler(1).Location.X, vertexler(1).Location.Y, 0)
                End If
                Gl.glEnd()

            End If

        End If

        Me.drawalt()
        ' Conductor subtypes get extra coloring only when ColorDrawing is off.
        If (TypeAlt = ObjectTypes.YOLTeCL Or TypeAlt = ObjectTypes.YOLTeHD) AndAlso Not Class1.ColorDrawing Then
            If Class1.iletkenrenklendirmeyap Then
                Gl.glColor3f(0.6, 0.4, 0.4)
            ElseIf Class1.iletken_J_renk_goster Then
                If Attributes.ContainsKey(amq.aEL) Then
                    Dim attRef = Attributes(amq.aEL).DefaultValue
                    Dim IletkenbilgiAtt = CType(attRef, EdsHatBagliBilgi)
                    ' A non-zero J factor total draws a 12-pixel, half-transparent overlay in the
                    ' attribute's jrenk color, then the width goes back to
                    ' colorActivedrawingWidth.
                    If Not IletkenbilgiAtt.jfaktoru_toplam = 0 Then
                        Gl.glLineWidth(12)
                        Gl.glEnable(Gl.GL_BLEND)
                        Gl.glColor4f(IletkenbilgiAtt.jrenk.X, IletkenbilgiAtt.jrenk.Y, IletkenbilgiAtt.jrenk.Z, 0.5)

                        Gl.glBegin(3)
                        For i = 1 To vertexler.Count - 1
                            Gl.glVertex3f(vertexler(i).Location.X, vertexler(i).Location.Y, 0)
                        Next
                        Gl.glEnd()
                        Gl.glLineWidth(colorActivedrawingWidth)
                    End If

                End If

            End If

        End If
    End Sub
#End Region

#Region "clipping"
    ''' <summary>
    ''' Clips the insert's display list to reg1 with the stencil buffer; reg1 is drawn after the
    ''' insert's translate, rotate and scale, so it is in that transformed space. Push and pop
    ''' restore the caller's matrix.
    ''' </summary>
    Sub clipregionciz(ByVal insert1 As BlockInsert, ByVal reg1 As RectangleF)

        Gl.glPushMatrix()
        Gl.glTranslated(insert1.Origin.X, insert1.Origin.Y, insert1.Origin.Z)
        If Not insert1.Angle.Z = 0 Then
            Gl.glRotated(insert1.Angle.Z, 0, 0, 1)
        End If
        Gl.glScalef(insert1.Scale.X, insert1.Scale.Y, 1.0)
        'alan
        Gl.glEnable(Gl.GL_STENCIL_TEST)
        Gl.glClear(Gl.GL_STENCIL_BUFFER_BIT)

        Gl.glPolygonMode(Gl.GL_FRONT, Gl.GL_FILL)
        ' Colour and depth writes are off so the rectangle only writes stencil value 1 and leaves
        ' nothing visible.
        Gl.glColorMask(Gl.GL_FALSE, Gl.GL_FALSE, Gl.GL_FALSE, Gl.GL_FALSE)
        Gl.glDepthMask(Gl.GL_FALSE)
        Gl.glStencilFunc(Gl.GL_ALWAYS, 1, 0)
        Gl.glStencilOp(Gl.GL_KEEP, Gl.GL_KEEP, Gl.GL_REPLACE)
        If Not Class1.ColorDrawing Then
            Gl.glColor4f(0.0, 0.0, 0.0, 0.0)
        End If
        Gl.glBegin(Gl.GL_POLYGON)
        Gl.glVertex2f(reg1.X, reg1.Y)
        Gl.glVertex2f(reg1.X + reg1.Width, reg1.Y)
        Gl.glVertex2f(reg1.X + reg1.Width, reg1.Y + reg1.Height)
        Gl.glVertex2f(reg1.X, reg1.Y + reg1.Height)
        Gl.glEnd()

        Gl.glColorMask(Gl.GL_TRUE, Gl.GL_TRUE, Gl.GL_TRUE, Gl.GL_TRUE)
        Gl.glDepthMask(Gl.GL_TRUE)
        ' Only pixels whose stencil equals 1, inside the rectangle, receive the insert's display
        ' list, looked up by insert1.ID.
        Gl.glStencilFunc(Gl.GL_EQUAL, 1, 255)
        Gl.glCallList(insert1.ID)
        Gl.glDisable(Gl.GL_STENCIL_TEST)

        Gl.glPopMatrix()


    End Sub
#End Region
End Class
