' Turns a polyline's stored Points into a flat vertex array, resolves its drawing and fill
' colours, and draws it as a plain, wide or dashed border or as filled triangles. It also works
' out where a segment label goes and how long it is. regenVertex fills vertexler with an empty
' entry at index 0, so drawalt_border starts at index 1 and TriangleDraw adds 1 to each triangle
' index. regen calls regenVertex first and then applies colour, clip and attribute rules.
' TriangleDraw falls back to regen, regenVertex and TriangulateAyarla when drawing from stale
' triangles throws.
Imports System.Math
Imports ObjLib.Entity
Imports ObjLib.ObjRenkTablosu
Imports Tao.OpenGl.Gl
Imports System.Windows.Forms
Imports ObjLib.PropertyGridOzellik
Imports System.ComponentModel
Imports System.Drawing
Imports DotNetCoords


Partial Public Class PolyLineObj
    Inherits Entity

    Private arcPoints As List(Of Vector)
    ''' <summary>
    ''' Largest start or end width found over all Points in the last regenVertex pass.
    ''' drawalt_border uses zero here to pick the thin line strip over plinewidtCiz.
    ''' </summary>
    Private width As Double
    Private endwidth As Double
    Private temiz_vertexler As List(Of PolylineVertex)


    ''' <summary>
    ''' Scans the tab-separated rows from Primerler.GetPrimers and only considers rows with exactly
    ''' four fields. The first row whose cleaned first field equals kodadi comes back joined with
    ''' ";": the row "K1&lt;tab&gt;a&lt;tab&gt;b&lt;tab&gt;c" with kodadi "K1" gives "K1;a;b;c". An
    ''' empty string is returned when no row matches.
    ''' </summary>
    Public Function GetPrimerMalz(ByVal kodadi As String) As String
        Dim PrimerlerStr() As String = ActiveMainform1.Primerler.GetPrimers
        For i As Integer = 0 To PrimerlerStr.Length - 1
            Dim sonuc() As String = PrimerlerStr(i).Split({ChrW(9)})
            If sonuc.Count = 4 Then
                ' "\n\n" is a plain VB literal, so this removes the four characters backslash, n,
                ' backslash, n rather than line breaks, and only then compares with kodadi.
                sonuc(0) = sonuc(0).Replace("\n\n", "")
                If sonuc(0) = kodadi Then
                    Return sonuc(0) & ";" & sonuc(1) & ";" & sonuc(2) & ";" & sonuc(3)
                End If
            End If
        Next
        Return ""
    End Function


    ''' <summary>
    ''' Loads the text object from Class1.TextObj with the string, size, origin and a rotation about
    ''' Z only, with X scale 1, then draws it.
    ''' </summary>
    Private Sub drawText1(ByVal str As String, ByVal size As Double, ByVal angle_tmp As Double, ByVal origin As Vector)
        Dim t As TextObj = Class1.TextObj
        t.textStr = str
        t.FontSize = size
        t.Angle.X = 0
        t.Angle.Y = 0
        t.Angle.Z = angle_tmp
        t.Origin = origin
        t.Scale.X = 1
        ' The push/pop pair keeps any matrix change made inside drawalt from carrying over to
        ' later drawing.
        glPushMatrix()
        t.drawalt()
        glPopMatrix()
    End Sub
    ''' <summary>
    ''' Uses the polyline's own line type unless its name is empty, in which case the layer's line
    ''' type applies. A line type with no segments is solid and is drawn directly, while one with
    ''' segments is dashed along each vertex pair by DrawLine, scaled by the entity and line-type
    ''' scales.
    ''' </summary>
    Public Sub drawalt_border()
        Dim ltype As CizgiTipi = MyLineType
        If MyLineType.name = "" Then
            ltype = _Layer.LineType
        End If
        If ltype.segments.Count = 0 Then
            ' vertexler.Count - 1 = 1 means a single real vertex after the placeholder. Zero width
            ' or that case gives a thin GL_LINE_STRIP, and any other case goes to plinewidtCiz for
            ' a wide outline.
            If (width = 0 Or vertexler.Count - 1 = 1) Then
                glBegin(GL_LINE_STRIP)
                For i As Integer = 1 To vertexler.Count - 1
                    glVertex3f(vertexler(i).Location.X, vertexler(i).Location.Y, 0)
                Next
                ' A closed polyline gets vertex 1 repeated at the end of the strip so the last
                ' point joins back to the first.
                If _Closed = True Then
                    glVertex3f(vertexler(1).Location.X, vertexler(1).Location.Y, 0)
                End If
                glEnd()
            Else
                plinewidtCiz("", Nothing, Nothing, Nothing, Nothing)
            End If
            Exit Sub
        End If
        ' Entity scale times line-type scale, with a product of 0 treated as 1 so dashes are never
        ' scaled to nothing. For example, scales 2 and 0.5 give 1.
        Dim linegen As Double = LinetypeScale * ltype.LineTypeScale
        If linegen = 0 Then linegen = 1
        chy = 1
        chz = 0
        ' Runs from index 1 to Count - 2 so that each pass pairs vertex i with vertex i + 1, and
        ' index 0, the placeholder, is never read.
        For i As Integer = 1 To vertexler.Count - 2
            DrawLine(Me, vertexler(i).Location, vertexler(i + 1).Location, ltype, linegen)
        Next
    End Sub

    ''' <summary>
    ''' Walks every entity handle in every collection of the active model, turns it back into an
    ''' object with GCHandle.FromIntPtr, and returns the first Point entity whose ID equals id, or
    ''' Nothing when none does.
    ''' </summary>
    Public Function getPoint(ByVal id As Integer) As PointEnt
        For Each ent In ActiveDoc1.models.ActiveModel.CollectionEntities
            For Each handle As IntPtr In ent.collectionEntities
                Dim objHandle2 As System.Runtime.InteropServices.GCHandle
                objHandle2 = System.Runtime.InteropServices.GCHandle.FromIntPtr(handle)
                Dim ent1 As Entity = objHandle2.Target
                If ent1.Type = ObjType.Point Then
                    If id = ent1.ID Then
                        Return ent1
                    End If
                End If
            Next
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Puts the two Y arguments into X and Y of the result, with Z set to 0. The X arguments play
    ''' no part in it.
    ''' </summary>
    Private Function kotanejeneigiHesapla(ByVal start_x, ByVal end_x, ByVal start_y, ByVal end_y) As Vector
        Return New Vector(CDbl(start_y), CDbl(end_y), 0)
    End Function

    ''' <summary>
    ''' Text is only drawn when scaleFactor is not below 1, and then the scale is forced to 1. Font
    ''' size therefore depends only on TypeAlt: 1.5 for the sondizi types, 1.3 for talvegcizgisi and
    ''' 2 otherwise.
    ''' </summary>
    Private Sub glyaziYaz(ByVal str As String, ByVal origin As Vector, ByVal angle_deg As Double)
        Dim scale_fonts As Double = scaleFactor

        If Not (scale_fonts < 1) Then
            scale_fonts = 1

            Dim textObj As TextObj = Class1.TextObj
            textObj.textStr = str
            textObj.Origin = origin

            Select Case TypeAlt
                Case EntityType.sondizi, EntityType.sondizi_alt
                    textObj.FontSize = 1.5 / scale_fonts
                Case EntityType.talvegcizgisi
                    textObj.FontSize = 1.3 / scale_fonts
                Case Else
                    textObj.FontSize = 2 / scale_fonts
            End Select
            textObj.Angle.X = 0
            textObj.Angle.Y = 0
            textObj.Angle.Z = angle_deg

            ' Text appears only when ColorDrawing is False. It is drawn filled and outlined, with
            ' colour vectors (1,1,1) and (0,0,0), and line smoothing is set to the nicest hint for
            ' this call only.
            If ColorDrawing = False Then
                textObj.dolgulutext = True
                textObj.Outline = True
                textObj._Filled = True
                glEnable(GL_LINE_SMOOTH)
                glHint(GL_LINE_SMOOTH_HINT, GL_NICEST)
                textObj.dolgulu_Drawalt(New Vector(1, 1, 1), New Vector(0, 0, 0))
                ' dolgulutext is turned back off after drawing, while Outline and _Filled stay as
                ' set here.
                textObj.dolgulutext = False
                glDisable(GL_LINE_SMOOTH)
            End If

            textObj = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Gives the label origin, unit direction, reading angle and segment length for p1 to p2. The
    ''' origin is the segment midpoint moved one unit sideways, and textOrigin is always in drawing
    ''' coordinates even when the length is measured geographically.
    ''' </summary>
    Private Function olcuEtiketYeriHesapla(ByVal p1 As Vector, ByVal p2 As Vector, ByRef textOrigin As Vector, ByRef dirvec As Vector, ByRef angle_degree As Double, ByRef lenght As Double) As Vector
        Dim unitX As New Vector(1, 0, 0)

        dirvec = (p2 - p1).norm
        'textleri uygun yone cevir
        angle_degree = GetAngle(unitX, dirvec)
        Dim hNormal As Vector

        Dim sag1_sol2 As Integer = 1
        ' An angle strictly between 90 and 270 would read upside down, so it is turned 180 degrees
        ' and the side flag becomes -1. For example, a direction of (-1,0) at 180 becomes 360.
        If angle_degree > 90 And angle_degree < 270 Then
            angle_degree = angle_degree + 180
            sag1_sol2 = -1
        End If
        'textleri uygun yone cevir bitti

        Dim ortadaKi As Vector = dirvec * (p2 - p1).Lenght / 2

        ' With the usual right-hand cross product, dirvec x (0,0,1) = (dy,-dx,0), so the negated
        ' result points to the left of travel, and the side flag mirrors it for flipped text. Both
        ' (0,0)->(10,0) and (10,0)->(0,0) end with textOrigin (5,1), the same side of the line.
        Dim offsetVec As Vector = -1 * dirvec.crossProduct(dirvec, New Vector(0, 0, 1)) * sag1_sol2

        textOrigin = p1 + ortadaKi + offsetVec

        Dim uzunluk As Double = (p2 - p1).Lenght

        ' With geographic coordinates on, each drawing point is scaled back through the offset
        ' values and the coordinate origin into longitude and latitude. The LatLng is then
        ' converted by DotNetCoords to UTM, so the length is measured in easting and northing.
        If ActiveDoc1.models.settings.GeographicCoordinateOn = True Then
            'coordinat sistemi enlem ve boylamsa utm'ye cevir.
            Dim altnoktaLng As Double = (p1.X / ActiveMainform1.koordinatAyar.offsetdeger + ActiveMainform1.koordinatAyar.koordinatOrijin.X) / 100000000
            Dim altnoktaLat As Double = (p1.Y / ActiveMainform1.koordinatAyar.OFFSETDEGER1 + ActiveMainform1.koordinatAyar.koordinatOrijin.Y) / 100000000
            Dim altnoktaLatLng As New LatLng(altnoktaLat, altnoktaLng, 0)
            Dim ustnoktaLng As Double = (p2.X / ActiveMainform1.koordinatAyar.offsetdeger + ActiveMainform1.koordinatAyar.koordinatOrijin.X) / 100000000
            Dim ustnoktaLat As Double = (p2.Y / ActiveMainform1.koordinatAyar.OFFSETDEGER1 + ActiveMainform1.koordinatAyar.koordinatOrijin.Y) / 100000000
            Dim ustnoktaLatLng As New LatLng(ustnoktaLat, ustnoktaLng, 0)
            ' p1 and p2 are passed ByVal, so replacing them with UTM points changes only this
            ' method's length, not the caller's points or textOrigin.
            p1 = New Vector(altnoktaLatLng.ToUtmRef.Easting, altnoktaLatLng.ToUtmRef.Northing, 0)
            p2 = New Vector(ustnoktaLatLng.ToUtmRef.Easting, ustnoktaLatLng.ToUtmRef.Northing, 0)
            uzunluk = (p2 - p1).Lenght
        End If

        lenght = uzunluk
        Return hNormal
    End Function

    ''' <summary>
    ''' Direction of the polyline from its first to its last point, that direction's angle in
    ''' degrees turned by 180 when it would read upside down (rot is then -1, else 1), and the
    ''' length (Lenght).
    ''' </summary>
    Public Sub GetUzunlukAci(ByRef yon As Vector, ByRef aci As Double, ByRef rot As Integer, ByRef uzunluk As Double)
        ' Uses only the first and last entries of Points, ignoring any vertices in between, and
        ' needs at least one point.
        yon = (Points(Points.Count - 1).Location - Points(0).Location).norm
        aci = GetAngle(New Vector(1, 0, 0), yon)
        rot = 1
        If aci > 90 And aci < 270 Then aci += 180 : rot = -1
        uzunluk = Lenght
    End Sub

    ''' <summary>
    ''' regen's step for a polyline that is part of a dimension: its colour, fill and attributes
    ''' stay as the dimension set them, only the box follows the new vertices.
    ''' </summary>
    Private Sub DIM1()
        BBoxupdate()
    End Sub

    Public Sub Drawaltfilled()
        TriangleDraw()
    End Sub

    ''' <summary>
    ''' Fills the polygon from Triangles, each triangle giving three vertex indices. When Triangles
    ''' is Nothing, TriangulateAyarla builds them first, and drawing is skipped if it still produces
    ''' none.
    ''' </summary>
    Public Sub TriangleDraw()
        Dim beginAcik As Boolean = False
        Try
            glPolygonMode(GL_FRONT_AND_BACK, GL_FILL)
            If Not Triangles Is Nothing Then
                glBegin(GL_TRIANGLES)
                beginAcik = True
                For i As Integer = 0 To Triangles.Count - 1
                    ' Triangle indices count from 0 over real vertices, while vertexler keeps an
                    ' empty entry at 0, hence the +1.
                    Dim tria As Vector = vertexler(Triangles(i).P1 + 1).Location
                    Dim trib As Vector = vertexler(Triangles(i).P2 + 1).Location
                    Dim tric As Vector = vertexler(Triangles(i).P3 + 1).Location
                    glVertex2f(tria.X, tria.Y)

                    glVertex2f(trib.X, trib.Y)

                    glVertex2f(tric.X, tric.Y)
                Next
                glEnd()
            Else
                ' Triangles are built only on demand, so the first fill after a change to the
                ' points triangulates here.
                TriangulateAyarla()
                If Triangles Is Nothing Then Exit Sub

                glBegin(GL_TRIANGLES)
                beginAcik = True
                For i As Integer = 0 To Triangles.Count - 1
                    Dim tria As Vector = vertexler(Triangles(i).P1 + 1).Location
                    Dim trib As Vector = vertexler(Triangles(i).P2 + 1).Location
                    Dim tric As Vector = vertexler(Triangles(i).P3 + 1).Location
                    glVertex2f(tria.X, tria.Y)

                    glVertex2f(trib.X, trib.Y)

                    glVertex2f(tric.X, tric.Y)
                Next
                glEnd()
            End If
        Catch ex As Exception
            ' glBegin must be matched by glEnd before any other GL state call, so an open begin is
            ' closed first. Then vertices, triangles and polygon mode are rebuilt from scratch and
            ' drawing is tried once more outside any Try.
            If beginAcik Then glEnd()
            regen()
            regenVertex()
            TriangulateAyarla()
            glPolygonMode(GL_FRONT_AND_BACK, GL_FILL)
            If Triangles Is Nothing Then Exit Sub
            glBegin(GL_TRIANGLES)
            For i As Integer = 0 To Triangles.Count - 1
                Dim tria As Vector = vertexler(Triangles(i).P1 + 1).Location
                Dim trib As Vector = vertexler(Triangles(i).P2 + 1).Location
                Dim tric As Vector = vertexler(Triangles(i).P3 + 1).Location
                glVertex2f(tria.X, tria.Y)

                glVertex2f(trib.X, trib.Y)

                glVertex2f(tric.X, tric.Y)
            Next
            glEnd()
        End Try
    End Sub

    ''' <summary>
    ''' Opens GL_POLYGON for a filled polyline and GL_LINES otherwise. Each call must be matched by
    ''' glBitir, which only issues glEnd.
    ''' </summary>
    Public Sub glBasla()
        If Filled = True Then
            glBegin(GL_POLYGON)
        Else
            glBegin(GL_LINES)
        End If
    End Sub

    Public Sub glBitir()
        glEnd()
    End Sub

    ''' <summary>
    ''' Rebuilds vertices, then sets the current GL colour and fill colour, links a TABAN polyline
    ''' to the block insert that encloses it, and applies attribute-driven label updates and
    ''' recolouring.
    ''' </summary>
    Public Overrides Sub regen()

        ' A polyline without a line type is given line type 1 and moved to layer "0"; both are set
        ' only in this case.
        If MyLineType Is Nothing Then
            MyLineType = ActiveDoc1.GetCizgiTipi(1)
            _Layer = ActiveDoc1.models.ActiveModel.GetLayer("0")
        End If

        regenVertex()
        ' Dimension subtypes stop right after the vertex rebuild, so none of the colour, clip or
        ' attribute steps below touch them.
        If TypeAlt = ObjType.DIMALTAXIS Or TypeAlt = ObjType.DIMALTDIAMETER Or TypeAlt = ObjType.DIMALTLINEARORIENTED Or TypeAlt = ObjType.DIMALTRADIUS Then
            DIM1()
            Exit Sub
        End If

        Select Case TypeAlt
            Case ObjType.ALANPOLY
                Etiket = Lenght & " m"
        End Select

        ' A missing colour becomes index 256. Both 256 and 0 draw in the layer colour, and true
        ' colour or any other index draws in the entity colour. The chosen RGB is also copied to
        ' colorActivedrawingcolor for later drawing code.
        If _Color Is Nothing Then _Color = New AciColor(256S)
        If _Color.UseTrueColor = True Then
            glColor3f(_Color.gl_r, _Color.gl_g, _Color.gl_b)
            colorActivedrawingcolor.gl_r = Color.gl_r
            colorActivedrawingcolor.gl_g = Color.gl_g
            colorActivedrawingcolor.gl_b = Color.gl_b
        Else
            If _Color.Index = 256 Or _Color.Index = 0 Then
                glColor3f(_Layer.color.gl_r, _Layer.color.gl_g, _Layer.color.gl_b)
                colorActivedrawingcolor.gl_r = _Layer.color.gl_r
                colorActivedrawingcolor.gl_g = _Layer.color.gl_g
                colorActivedrawingcolor.gl_b = _Layer.color.gl_b
            Else
                glColor3f(_Color.gl_r, _Color.gl_g, _Color.gl_b)
                colorActivedrawingcolor.gl_r = Color.gl_r
                colorActivedrawingcolor.gl_g = Color.gl_g
                colorActivedrawingcolor.gl_b = Color.gl_b
            End If
        End If
        ' The fill colour follows the same rule as the line colour, with 256 or 0 meaning the
        ' layer colour, and is only worked out when the polyline is filled.
        If _Filled Then
            If _Fillcolor.Index = 256 Or _Fillcolor.Index = 0 Then
                FillColorRGB = New Vector(_Layer.color.gl_r, _Layer.color.gl_g, _Layer.color.gl_b)
            Else
                FillColorRGB = New Vector(_Fillcolor.gl_r, _Fillcolor.gl_g, _Fillcolor.gl_b)
            End If
        End If
        'polyline layerindeki elemanlari mpolygonun clipsinin icinde olanlara referans yap..
        If TypeAlt = ObjType.TABAN Then
            ' Reads Points(1) and, with more than two points, Points(2), so a TABAN polyline needs
            ' at least two points here.
            Dim polyheighth As Double = Math.Abs(Me.Points(1).Location.X - Me.Points(0).Location.X)
            Dim polywidth As Double = Math.Abs(Me.Points(1).Location.Y - Me.Points(0).Location.Y)
            If Me.Points.Count > 2 Then
                polyheighth = Math.Abs(Me.Points(2).Location.X - Me.Points(0).Location.X)
                polywidth = Math.Abs(Me.Points(2).Location.Y - Me.Points(0).Location.Y)
            End If
            For Each Lay As Layers In ActiveDoc1.models.ActiveModel.CollectionEntities
                If Lay.IsVisible = True And Lay.isFrozen = False Then
                    For Each el2 As IntPtr In Lay.CollectionEntities
                        Dim objHandle As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(el2)
                        Dim ent As Entity = objHandle.Target
                        If ent.Type = ObjType.BlockINSERT Then
                            Dim entdgr As BlockInsert = DirectCast(ent, BlockInsert)
                            ' Every block insert on a visible, unfrozen layer has its flag reset,
                            ' and it is set again only when its bounding box contains this
                            ' polyline's. spatial_filter_ref_handle ends up holding the last such
                            ' block found.
                            entdgr.clipregionvar = False
                            If entdgr.BOundingBox.Contains(Me.BOundingBox) = True Then
                                entdgr.clipregionvar = True
                            End If
                            If entdgr.clipregionvar = True Then
                                Me.spatial_filter_ref_handle = entdgr.Handle
                                entdgr.clipregionvar = True
                            End If
                        End If
                    Next
                End If
            Next
        End If

        ' Attribute work runs only when the polyline has attributes. Selected polylines refresh
        ' their labels directly, and every one is passed to EtiketGonder.
        If Not Me.Attributes Is Nothing Then
            If selected = True Then direk_etiket_guncelle()

            ActiveMainform1.EtiketAyar.EtiketGonder(Me)

            '## yazi guncelle ##
            If CBool(ActiveMainform1.EtiketAyar.HatRenklendir) AndAlso Me.Attributes.ContainsKey("projeid") Then
                Dim siramisl As EdsHatBagliBilgi
                Dim while1 As Object = Me.Attributes("projeid").DefaultValue
                siramisl = while1


                ' A line whose project data is not energised and carries a current of 0 or more
                ' turns index 8, and any other line goes back to 256, the layer colour. A new
                ' AciColor is made only when the index actually differs.
                If siramisl.Enerjili = False And siramisl.AkimTasima >= 0 Then
                    If Not _Color.Index = 8 Then _Color = New AciColor(8S)
                Else
                    If Not _Color.Index = 256 Then _Color = New AciColor(256S)
                End If
                ' Text labels of subtype planlama_text_etiket on the polyline's own layer, if
                ' visible and not frozen, whose Uniqid equals projeuniqid, take this polyline's
                ' colour and are regenerated.
                If Me.Attributes.ContainsKey("projeuniqid") = True Then
                    Dim projeid As Long = Me.Attributes("projeuniqid").DefaultValue
                    For Each Layers As Layers In ActiveDoc1.models.ActiveModel.layers
                        If Layers.IsVisible = True And Not Layers.isFrozen AndAlso Layers.Name = _Layer.Name Then
                            For Each handl As IntPtr In Layers.CollectionEntities
                                Dim objHandle3 As System.Runtime.InteropServices.GCHandle
                                objHandle3 = System.Runtime.InteropServices.GCHandle.FromIntPtr(handl)
                                Dim en As Entity = objHandle3.Target
                                If Not en Is Nothing Then
                                    Select Case en.Type
                                        Case ObjType.TEXT
                                            If en.TypeAlt = EntityType.planlama_text_etiket Then
                                                Dim yz As TextObj = en
                                                If CLng(yz.Uniqid) = projeid Then
                                                    yz._Color = _Color
                                                    yz.regen()
                                                End If
                                            End If
                                    End Select


                                End If
                            Next

                        End If
                    Next

                End If
            End If
            If Me.Attributes.ContainsKey("Linetype") = True Then
                Dim hatTipi As String = CStr(Me.Attributes("Linetype").DefaultValue)
                Dim hatAltTipi As String = ""
                If Me.Attributes.ContainsKey("LinetypeAlt") = True Then
                    hatAltTipi = CStr(Me.Attributes("LinetypeAlt").DefaultValue)
                End If
                ' Only product "UrunC" runs the length check. It needs length control turned on,
                ' line type TipA or TipB with subtype AltTipA, and a length above MaxHatUzunlugu.
                Dim urunAdi As String = My.Application.Info.ProductName
                Select Case urunAdi
                    Case "UrunA"
                    Case "UrunB"
                    Case "UrunC"
                        If ActiveMainform1.EtiketAyar IsNot Nothing AndAlso CBool(ActiveMainform1.EtiketAyar.UzunlukKontrolu) Then
                            If hatTipi = "TipA" OrElse hatTipi = "TipB" Then
                                If hatAltTipi = "AltTipA" AndAlso Lenght > ActiveMainform1.EtiketAyar.MaxHatUzunlugu Then
                                    ' The true colour (1,1,0) goes into _Color only. The glColor3f
                                    ' call made earlier in this regen is not repeated, so GL keeps
                                    ' the earlier colour for now.
                                    _Color = New AciColor(1.0F, 1.0F, 0.0F)
                                End If
                            End If
                        End If
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Flattens Points into vertexler and records the largest width. Straight points become
    ''' vertices, while each bulged segment is handed to draw3pArc as start point, middle point and
    ''' end point.
    ''' </summary>
    Public Sub regenVertex()
        ' With no Points, vertexler and width keep their previous values.
        If Me.Points.Count = 0 Then Exit Sub
        Try
            Dim width As Double
            width = 0
            Dim endwidth As Double
            Dim maxWidth As Double = 0
            Dim temiz_vertexler As New List(Of PolylineVertex)
            ' The empty first entry is the index-0 placeholder that drawalt_border and
            ' TriangleDraw skip. The local width, endwidth and temiz_vertexler used here hide the
            ' class fields of the same names.
            temiz_vertexler.Add(Nothing)

            ReDim Me.vertexler(0)
            Dim bulgeCenter As Vector = Nothing

            For ii As Integer = 0 To Me.Points.Count - 1
                width = Me.Points(ii).StartWidth
                endwidth = Me.Points(ii).EndWidth

                If width > maxWidth Then maxWidth = width
                If endwidth > maxWidth Then maxWidth = endwidth
                ' A point with zero bulge adds one vertex carrying its own start and end widths. A
                ' bulged point adds no entry to temiz_vertexler; its segment goes only to
                ' draw3pArc.
                If Me.Points(ii).Bulge = 0 Then
                    Dim vv As PolylineVertex = Nothing
                    vv.Location = Me.Points(ii).Location
                    vv.StartWidth = width
                    vv.EndWidth = endwidth
                    temiz_vertexler.Add(vv)
                Else
                    Dim i1 As Integer = ii + 1
                    ' On a closed polyline, the last point's bulged segment runs back to
                    ' Points(0), so i1 wraps to 0.
                    If ii = Me.Points.Count - 1 Then
                        i1 = 0
                        ' An open polyline's last bulge has no next point, so that last point is
                        ' added as a plain vertex and the loop stops.
                        If Me.Closed = False Then
                            Dim vv As PolylineVertex = Nothing
                            vv.Location = Me.Points(ii).Location
                            vv.StartWidth = width
                            vv.EndWidth = endwidth
                            temiz_vertexler.Add(vv)
                            Exit For
                        End If
                    End If

                    ' Midpoint of the chord from this point to the next one.
                    bulgeCenter = Me.Points(ii).Location + (Me.Points(i1).Location - Me.Points(ii).Location) / 2

                    Dim mes As Double = (Me.Points(ii).Location - Me.Points(i1).Location).norm2 / 2 * Me.Points(ii).Bulge
                    Dim unitz As New Vector(0, 0, 1)

                    Dim td As Vector = Nothing

                    td = (Me.Points(i1).Location - Me.Points(ii).Location).norm
                    Dim td2 As Vector = Nothing
                    ' td2 = td x (0,0,1) is the chord direction turned clockwise. For a chord from
                    ' (0,0) to (2,0), td is (1,0) and td2 is (0,-1), so a positive bulge moves the
                    ' middle point below that chord.
                    td2 = td2.crossProduct(td, unitz)
                    Dim yeniarccenter As Vector = Nothing

                    yeniarccenter.X = bulgeCenter.X + (mes * td2.X)
                    yeniarccenter.Y = bulgeCenter.Y + (mes * td2.Y)
                    draw3pArc(Me.Points(ii).Location, yeniarccenter, Me.Points(i1).Location)
                End If
            Next

            ' A closed polyline whose last segment is straight gets Points(0) appended again,
            ' which closes the vertex list. A bulged last segment was already closed by the
            ' wrapped arc.
            If Me.Closed Then
                If Me.Points(Me.Points.Count - 1).Bulge = 0 Then
                    Dim vv As PolylineVertex = Nothing
                    vv.Location = Me.Points(0).Location
                    vv.StartWidth = Me.Points(0).StartWidth
                    vv.EndWidth = Me.Points(0).EndWidth
                    temiz_vertexler.Add(vv)
                End If
            End If
            ' vertexler is replaced as a whole only after the loop finishes, and Me.width takes
            ' the largest start or end width seen, such as 0.5 for widths 0.2, 0.5 and 0.
            Me.vertexler = temiz_vertexler.ToArray
            temiz_vertexler = Nothing
            Me.width = maxWidth
            Return
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
End Class
