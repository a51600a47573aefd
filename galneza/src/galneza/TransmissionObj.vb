' Draws and edits a polyline entity whose look depends on TypeAlt, using OpenGL for the screen and
' GDI+ for printing. Subtype 10 is a band with input and output stubs; subtypes 5 to 9 are
' connection lines with end symbols and text labels read from the xDataNew dictionary. Points
' holds the editable vertices. regenVertex copies them into the 1-based vertexler array and, for
' subtype 10, builds GripPoints; BBoxupdate and the Draw path read both. Linking code matches
' objects in FreeList2 against subtype-10 bands in FreeList1 through the "Bagimsizlik_No", "Bina1"
' and "Bina2" keys. The two shared fields back properties that are common to every instance.
Imports System.ComponentModel
Imports ObjLib
Imports Tao.OpenGl

Namespace galneza
Public Class TransmissionObj
    Inherits ObjLib.PolyLineObj
    Dim _deger1 As Double
    Dim _deger2 As Double
    Dim _katman As ObjLib.Layers = Nothing
    Dim _vektor As ObjLib.Vector
    Dim _katsayi As Double = 0.2
    ''' <summary>
    ''' String-keyed attributes for the drawing and linking code. Values are stored as strings and
    ''' converted to numbers or Boolean when read. Subtypes 5 to 9 read it in DrawOtomasyon without
    ''' a Nothing check, so those subtypes need it filled with every key they read. A missing key
    ''' makes the Dictionary indexer throw KeyNotFoundException.
    ''' </summary>
    Public xDataNew As Dictionary(Of String, String)
    ''' <summary>
    ''' A single text object is reused for every label, so any property one label does not set
    ''' carries over from the previous label.
    ''' </summary>
    Public TaslakTextObj As ObjLib.TextObj 'Projenin Ozel nesnelerinde kullanilacaksa tanimlamasi bu sekilde yapilmali
    ''' <summary>
    ''' For subtype 10, _girisNo is the number of stubs drawn on one side of the band and _cikisNo
    ''' the number on the other. _cikisNo also divides the band length into the spacing step, so it
    ''' must not be zero.
    ''' </summary>
    Public _girisNo As Integer
    Public _cikisNo As Integer
    ''' <summary>
    ''' For subtype 10, the gap between neighbouring stubs as a fraction of the step (band length /
    ''' _cikisNo). _fiderUzunluk below is the stub length in drawing units, and blkScale does not
    ''' scale it.
    ''' </summary>
    Public _baragirismes As Double
    Public _fiderUzunluk As Double
    ''' <summary>
    ''' Shared fields hold one value for all instances, so setting DosemeSekli or Kesit on any
    ''' object changes it for every object and for the converter's list.
    ''' </summary>
    Private Shared _dosemeSekli As ObjLib.TesisHavaiYeralti
    Private Shared _kesit As String
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The Type argument is not read; Type is always set to EntityType.TransmissionObj. TypeAlt is
    ''' not set here, so the drawing subtype has to be assigned by the caller.
    ''' </summary>
    Public Sub New(ByVal Type As Integer, ByVal ID As Integer, ByVal Points() As ObjLib.PolylineVertex, ByVal Closed As Boolean, ByVal LayerName As ObjLib.Layers, ByVal colors As ObjLib.AciColor, ByVal PolygonMode As Boolean, ByVal CizgiTip As ObjLib.CizgiTipi, Optional ByVal lineweight1 As Integer = ObjLib.LineWeight.ByLayer)
        Me.Type = EntityType.TransmissionObj
        Me.ID = ID
        _Closed = Closed
        Me.Points = Points
        _Layer = LayerName
        _Color = colors
        ' The line type scale is copied from the active document once, at construction time.
        _LineTypeScale = ActiveDocumentHost.ActiveDoc1.OrjinalDoc.LinetypeScale
        _LineWeight = lineweight1
        MyLineType = CizgiTip
        _Filled = False
        ' 256 is the colour index that DrawOtomasyon treats as "use the layer colour" when it
        ' checks _Color.
        _Fillcolor = New ObjLib.AciColor(256)
        _Border = True
        ' Defaults for a subtype-10 band: one stub on each side, stubs spaced 0.1 of the step
        ' apart, and stubs 0.1 units long.
        _girisNo = 1
        _cikisNo = 1
        _baragirismes = 0.1
        _fiderUzunluk = 0.1
        'Projenin Ozel nesnelerinde kullanilacaksa tanimlamasi bu sekilde yapilmali
        TaslakTextObj = New ObjLib.TextObj
        ' The active document's defaults must contain an "Sc" entry; the Item lookup depends on
        ' it.
        TaslakTextObj.TextStyle = ActiveDocumentHost.ActiveDoc1.VarsayilanlariUret.Item("Sc")
        ' Runs last, after every field is set, because it resolves the line type, sets the line
        ' weight and registers the finished object with its layer.
        OrtakLayerSettingsBBoxUpdate(Me) 'Layer ve cizgi tipini ayarla
    End Sub
    ''' <summary>
    ''' Does nothing when Item has no layer. Otherwise, for a positive ID it resolves the line type,
    ''' then sets the thickness, then allocates a GCHandle. Handle stores the handle's IntPtr so
    ''' other code can get back to the entity, and positive-ID items are also added to their layer's
    ''' CollectionEntities. A handle made with GCHandle.Alloc keeps the object reachable until the
    ''' handle is freed.
    ''' </summary>
    Public Sub OrtakLayerSettingsBBoxUpdate(ByVal Item As ObjLib.Entity)
        If (Not (Item._Layer) Is Nothing) Then
            Dim gch As Runtime.InteropServices.GCHandle
            If Item.ID > 0 Then
                ' With no line type, both the line type and the layer are replaced, the layer by
                ' the document's "ByLayer" layer. The thickness step below then uses that
                ' replacement layer.
                If Item.MyLineType Is Nothing Then
                    Item.MyLineType = ActiveDocumentHost.ActiveDoc1.CizgiTipiEkle(1)
                    Item._Layer = ActiveDocumentHost.ActiveDoc1.Cizim.Katmanlar.KatmanEkle("ByLayer")
                End If
                ' "PorjeDefault" and "CizgiTipindenOku" take the layer's line type. Any other name
                ' is looked up in the document's table, and an unknown name falls back to the
                ' "PorjeDefault" entry itself rather than to the layer's line type.
                Select Case Item.MyLineType.name
                    Case "PorjeDefault", "CizgiTipindenOku"
                        Item.MyLineType = Item._Layer.LineType
                    Case Else
                        If ActiveDocumentHost.ActiveDoc1.CizgiTipiEkle.CizgiTipiKontrol(Item.MyLineType.name) Then
                            Item.MyLineType = ActiveDocumentHost.ActiveDoc1.CizgiTipiEkle.Item(Item.MyLineType.name)
                        Else
                            Item.MyLineType = ActiveDocumentHost.ActiveDoc1.CizgiTipiEkle.Item("PorjeDefault")
                        End If

                End Select
            End If

            ' Must run after the line-type block, because that block may have swapped Item._Layer.
            LineKalinlikAyarla(Item, Item._Layer, Item._LineWeight)
            gch = New Runtime.InteropServices.GCHandle
            gch = Runtime.InteropServices.GCHandle.Alloc(Item)
            Item.Handle = Runtime.InteropServices.GCHandle.ToIntPtr(gch)
            If Item.ID > 0 Then
                Item._Layer.CollectionEntities.Add(Runtime.InteropServices.GCHandle.ToIntPtr(gch))
            End If
            ' These assignments only clear local copies; Item is passed ByVal, so the caller's
            ' reference is unchanged.
            gch = Nothing
            Item = Nothing
        End If
    End Sub
    ''' <summary>
    ''' A line weight of -1 takes the layer's Kalinlik, and a zero value on the layer is first
    ''' raised to 1, which changes the layer itself. Any other value is resolved by
    ''' ActiveDocumentHost from the layer and the weight.
    ''' </summary>
    Public Sub LineKalinlikAyarla(ByVal Obj As ObjLib.Entity, ByVal Layer1 As ObjLib.Layers, ByVal LineweightName As Integer)
        If LineweightName = -1 Then
            If Layer1.Kalinlik = 0 Then Layer1.Kalinlik = 1
            Obj.kalinlik = Layer1.Kalinlik
        Else
            Obj.kalinlik = ActiveDocumentHost.GetLayerLineKalinlik(Layer1, LineweightName)
        End If
    End Sub
    ''' <summary>
    ''' vertexler holds Points.Count + 1 slots, so a Count of 1 means Points was empty when it was
    ''' last built. Both that case and a missing array trigger a rebuild before drawing.
    ''' </summary>
    Public Overrides Sub Draw()
        If vertexler Is Nothing Then
            regenVertex()
        ElseIf vertexler.Count = 1 Then
            regenVertex()
        End If

        DrawOtomasyon()
    End Sub
    ''' <summary>
    ''' Finds the minimum and maximum of the vertices and of any grip points, starting from ±1e11
    ''' sentinels. The box is only as current as vertexler: it is rebuilt here only when it is
    ''' Nothing, so callers that change Points call regenVertex first, as MoveGripEnd and RotateEnd
    ''' do.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        If Me.Points Is Nothing Then Exit Sub
        Dim ptMax As ObjLib.Vector
        Dim ptMin As ObjLib.Vector
        Dim dx As Double
        Dim dy As Double

        If vertexler Is Nothing Then
            Me.regenVertex()
        End If

        ptMin.X = 1.0E+11
        ptMin.Y = 1.0E+11
        ptMax.X = -1.0E+11
        ptMax.Y = -1.0E+11

        ' Starts at 1 because regenVertex fills slots 1 to Points.Count and leaves slot 0 unused.
        For i = 1 To vertexler.Count - 1 'IN VERTEXLER +1
            If vertexler(i).Location.X < ptMin.X Then
                ptMin.X = vertexler(i).Location.X
            End If

            If vertexler(i).Location.Y < ptMin.Y Then
                ptMin.Y = vertexler(i).Location.Y
            End If

            If vertexler(i).Location.X > ptMax.X Then
                ptMax.X = vertexler(i).Location.X
            End If

            If vertexler(i).Location.Y > ptMax.Y Then
                ptMax.Y = vertexler(i).Location.Y
            End If
        Next
        ' For subtype 10 this includes the midpoint at index 0 and every stub tip, so the stubs
        ' fall inside the box.
        If (Not Me.GripPoints Is Nothing) Then
            For i = 0 To GripPoints.Count - 1
                If GripPoints(i).X < ptMin.X Then
                    ptMin.X = GripPoints(i).X
                End If

                If GripPoints(i).Y < ptMin.Y Then
                    ptMin.Y = GripPoints(i).Y
                End If

                If GripPoints(i).X > ptMax.X Then
                    ptMax.X = GripPoints(i).X
                End If

                If GripPoints(i).Y > ptMax.Y Then
                    ptMax.Y = GripPoints(i).Y
                End If
            Next
        End If

        dx = Math.Abs(ptMin.X - ptMax.X)
        dy = Math.Abs(ptMin.Y - ptMax.Y)


        ' A degenerate extent is widened so the box never has zero width or height. A horizontal
        ' line from (0,0) to (10,0) gives dy = 0, which becomes 0.01.
        If dx < 0.001 Then
            dx = 0.01
        End If

        If dy < 0.001 Then
            dy = 0.01
        End If

        ' dxy kullanıldıgında dxy koordinatı düzeltiliyor.
        If Not Me.TypeAlt = 0 Then
            ' Any subtype other than 0 gets a square box with the larger side. In the example
            ' above dy becomes 10, and with the 0.01 margins below the box is X=-0.01, Y=-0.01,
            ' W=10.02, H=10.02.
            If dx > dy Then
                dy = dx
            Else
                dx = dy
            End If
        End If

        Me.BOundingBox.X = ptMin.X - 0.01
        Me.BOundingBox.Y = ptMin.Y - 0.01
        Me.BOundingBox.Width = dx + 0.02
        Me.BOundingBox.Height = dy + 0.02

    End Sub

    ''' <summary>
    ''' Draws the shape for the current TypeAlt. Subtypes not listed in the Select draw nothing.
    ''' Only the first two Points define the symbol geometry, so every subtype needs at least two
    ''' points.
    ''' </summary>
    Public Sub DrawOtomasyon()
        Dim cizimlay As ObjLib.Layers = Me._Layer
        ' Converts drawing units so symbols keep their size across scales. A PafdaBirOlcum of 500
        ' gives 0.002. A zero divisor gives Infinity under Double division, and that case falls
        ' back to 1.
        Dim blkScale As Double = 1 / ActiveDocumentHost.ActiveDoc1.OrjinalDoc.Eskes32.OrtohanePaftasi.PafdaBirOlcum
        If Double.IsInfinity(blkScale) Then blkScale = 1
        Dim textsize As Double
        Select Case Me.TypeAlt
            ' Subtype 10 is a filled quad of half-width genislik*blkScale around the first
            ' segment. The sideways direction norm90 comes from the cross product of the segment
            ' direction with the Z axis.
            Case 10 ' Avm baglantı
                Dim pt1 As ObjLib.Vector = Me.Points(0).Location
                Dim pt2 As ObjLib.Vector = Me.Points(1).Location
                Dim Cntrpt As ObjLib.Vector
                Dim vec As ObjLib.Vector
                Dim dx As ObjLib.Vector
                vec = pt2 - pt1
                Dim norm As ObjLib.Vector = vec.norm
                Dim norm90 As ObjLib.Vector = norm.crossProduct(norm, New ObjLib.Vector(0, 0, 1))
                Dim genislik As Double = 5
                If ActiveDocumentHost.ColorDrawing Then genislik = 25
                Cntrpt = pt1 - norm90 * genislik * blkScale
                dx = pt1 + norm90 * genislik * blkScale
                Dim Cntrpt1 As ObjLib.Vector = pt2 - norm90 * genislik * blkScale
                Dim dx1 As ObjLib.Vector = pt2 + norm90 * genislik * blkScale

                Gl.glPolygonMode(Gl.GL_FRONT_AND_BACK, Gl.GL_FILL)
                Gl.glBegin(Gl.GL_POLYGON)
                Gl.glVertex3f(dx.X, dx.Y, 0)
                Gl.glVertex3f(dx1.X, dx1.Y, 0)
                Gl.glVertex3f(Cntrpt1.X, Cntrpt1.Y, 0)
                Gl.glVertex3f(Cntrpt.X, Cntrpt.Y, 0)
                Gl.glEnd()
                textsize = 100 / ActiveDocumentHost.ActiveDoc1.OrjinalDoc.Eskes32.OrtohanePaftasi.PafdaBirOlcum
                vec = pt1 - pt2
                ' The stub step is the band length divided by _cikisNo.
                Dim adim As Double = vec.Lenght / Me._cikisNo
                Dim ortanokta As ObjLib.Vector = (pt1 + pt2) / 2
                Dim plEleman = 0
                Gl.glBegin(Gl.GL_LINES)
                ' Input stubs point toward -norm90 and output stubs toward +norm90, centred on the
                ' midpoint and _baragirismes*adim apart. For length 100, _cikisNo 2 and
                ' _baragirismes 0.1, the step is 50 and the spacing 5. One input sits at offset 0;
                ' two outputs sit at -2.5 and +2.5. regenVertex uses the same formulas for
                ' GripPoints, so both places must change together.
                For i = 1 To Me._girisNo
                    plEleman += 1
                    pt1 = ortanokta - norm * Me._baragirismes * adim * (Me._girisNo + 1) / 2 + norm * Me._baragirismes * adim * i
                    pt2 = pt1 - norm90 * Me._fiderUzunluk
                    Gl.glVertex3f(pt1.X, pt1.Y, 0)
                    Gl.glVertex3f(pt2.X, pt2.Y, 0)
                Next
                For i = 1 To Me._cikisNo
                    plEleman += 1
                    pt1 = ortanokta - norm * Me._baragirismes * adim * (Me._cikisNo + 1) / 2 + norm * Me._baragirismes * adim * i
                    pt2 = pt1 + norm90 * Me._fiderUzunluk
                    Gl.glVertex3f(pt1.X, pt1.Y, 0)
                    Gl.glVertex3f(pt2.X, pt2.Y, 0)
                Next
                Gl.glEnd()
                ' The "TypeAlt" key read here is separate from Me.TypeAlt. A string value of "3"
                ' equals 3 after VB's implicit conversion and adds the second part of the label
                ' text.
                If Not Me.xDataNew Is Nothing Then
                    With Me.TaslakTextObj
                        If Me.xDataNew("TypeAlt") = 3 Then
                            .textStr = Me.xDataNew("Bagimsizlik_No") & "MerkezAvm"
                        Else
                            .textStr = Me.xDataNew("Bagimsizlik_No")
                        End If
                        .FontSize = 16 * blkScale
                        ' Labels start 10*blkScale to the right of the dx1 corner; the second line
                        ' sits 30*blkScale lower and keeps the first line's FontSize.
                        .Origin = dx1 + New ObjLib.Vector(10 * blkScale, 0, 0)
                        .Outline = False
                    End With
                    Me.TaslakTextObj.drawalt()
                    With Me.TaslakTextObj
                        If Me.xDataNew("TypeAlt") = 3 Then
                            .textStr = "İlişkiliKoordinatlar:" & Me.xDataNew("Koordinat1") & "; " & Me.xDataNew("Koordinat2") & ")"
                        Else
                            .textStr = "İlişkiliKoordinatlar:" & Me.xDataNew("Koordinat1")
                        End If
                        .Origin = dx1 + New ObjLib.Vector(10 * blkScale, -30 * blkScale, 0)
                        .Outline = False
                    End With
                    Me.TaslakTextObj.drawalt()
                    Me.TaslakTextObj.Outline = False
                End If
            ' Subtype 8 draws a polyline with an arrowhead at Points(1). Offset grows with
            ' "Baglanti_sayisi": a value of 2 with blkScale 1 gives 40.
            Case 8 ' Kablo
                Dim pt11 As ObjLib.Vector = Me.Points(0).Location
                Dim pt22 As ObjLib.Vector = Me.Points(1).Location
                Dim Offset As Double = Me.xDataNew("Baglanti_sayisi") * 20 * blkScale
                Dim vcc As ObjLib.Vector = pt22 - pt11
                Dim norml As ObjLib.Vector = vcc.norm
                Dim dmm2 As ObjLib.Vector = Me.Points(1).Location + Offset * norml
                ' Colour order: layer colour, then the object's own colour unless its index is
                ' 256, then grey when "TeminEdilmediMi" converts to False. A selected object is
                ' red. With ColorDrawing on, no colour is set, so the current GL colour is used.
                If Not ActiveDocumentHost.ColorDrawing Then
                    If Not Me.Selected Then
                        Gl.glColor3f(cizimlay.color.gl_r, cizimlay.color.gl_g, cizimlay.color.gl_b)
                        If Me._Color.Index <> 256 Then Gl.glColor3f(Me._Color.gl_r, Me._Color.gl_g, Me._Color.gl_b)
                        If Me.TypeAlt = 8 AndAlso Not CBool(Me.xDataNew("TeminEdilmediMi")) Then Gl.glColor3f(0.3, 0.3, 0.3) ' Temin Edilmemiş ise gri renk ver.
                    Else
                        Gl.glColor3f(1.0F, 0, 0)
                    End If
                End If
                Gl.glBegin(Gl.GL_LINE_STRIP)
                ' Starts at slot 1 because slot 0 of vertexler is unused.
                For i = 1 To Me.vertexler.Count - 1
                    Gl.glVertex3f(Me.vertexler(i).Location.X, Me.vertexler(i).Location.Y, Me.vertexler(i).Location.Z)
                Next
                Gl.glEnd()

                Dim dd3 As ObjLib.Vector = norml.crossProduct(norml, New ObjLib.Vector(0, 0, 1))

                ' Both barbs go Offset/2 back along the line and Offset/4 to each side. For Offset
                ' 40, that is 20 back and 10 to each side.
                Dim PointB As ObjLib.Vector = pt22 - norml * Offset / 2 + dd3 * Offset / 4
                Dim PointC As ObjLib.Vector = pt22 - norml * Offset / 2 - dd3 * Offset / 4

                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex3f(pt22.X, pt22.Y, 0)
                Gl.glVertex3f(PointB.X, PointB.Y, 0)

                Gl.glVertex3f(pt22.X, pt22.Y, 0)
                Gl.glVertex3f(PointC.X, PointC.Y, 0)
                Gl.glEnd()
                Dim aci As Double = GetAngle(New ObjLib.Vector(1, 0, 0), norml)
                ' vertexler(2) is Points(1). The labels sit 10 left and 30 down from it, then 30
                ' further down, all scaled by blkScale.
                Dim Pointaltbasligi As ObjLib.Vector = Me.vertexler(2).Location + New ObjLib.Vector(-10 * blkScale, -30 * blkScale, 0)

                Dim altbasligi As ObjLib.Vector = Pointaltbasligi + New ObjLib.Vector(0, -30 * blkScale, 0)
                With Me.TaslakTextObj
                    .textStr = Me.xDataNew("Kablo_No") & "Kablo"
                    .FontSize = 16 * blkScale
                    .Origin = Pointaltbasligi
                    .Outline = True
                End With
                Me.TaslakTextObj.drawalt()
                With Me.TaslakTextObj
                    .textStr = Me.xDataNew("XeTBa") & "Bağlantısı"
                    .Origin = altbasligi
                    .Outline = True
                End With
                Me.TaslakTextObj.drawalt()

            ' Subtype 9 draws two bars across the end, each Offset long. The second bar sits
            ' 0.6*20*blkScale, or 12 units at scale 1, past Points(1).
            Case 9
                Dim pt11 As ObjLib.Vector = Me.Points(0).Location
                Dim pt22 As ObjLib.Vector = Me.Points(1).Location
                Dim Offset As Double = Me.xDataNew("Baglanti_sayisi") * 20 * blkScale
                Dim vcc As ObjLib.Vector = pt22 - pt11
                Dim norml As ObjLib.Vector = vcc.norm
                Dim dmm2 As ObjLib.Vector = Me.Points(1).Location + Offset * norml
                If Not ActiveDocumentHost.ColorDrawing Then
                    If Not Me.Selected Then
                        Gl.glColor3f(cizimlay.color.gl_r, cizimlay.color.gl_g, cizimlay.color.gl_b)
                        If Me._Color.Index <> 256 Then Gl.glColor3f(Me._Color.gl_r, Me._Color.gl_g, Me._Color.gl_b)
                        If Me.TypeAlt = 9 AndAlso Not CBool(Me.xDataNew("TeminEdilmediMi")) Then Gl.glColor3f(0.3, 0.3, 0.3)

                    Else
                        Gl.glColor3f(1.0F, 0, 0)
                    End If
                End If
                Gl.glBegin(Gl.GL_LINE_STRIP)
                For i = 1 To Me.vertexler.Count - 1
                    Gl.glVertex3f(Me.vertexler(i).Location.X, Me.vertexler(i).Location.Y, Me.vertexler(i).Location.Z)
                Next
                Gl.glEnd()

                Dim dd3 As ObjLib.Vector = norml.crossProduct(norml, New ObjLib.Vector(0, 0, 1))
                Dim PointB As ObjLib.Vector = pt22 + dd3 * Offset / 2
                Dim PointC As ObjLib.Vector = pt22 - dd3 * Offset / 2

                Dim PointB1 As ObjLib.Vector = pt22 + norml * 0.6 * 20 * blkScale + dd3 * Offset / 2
                Dim PointC1 As ObjLib.Vector = pt22 + norml * 0.6 * 20 * blkScale - dd3 * Offset / 2

                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex3f(PointB.X, PointB.Y, 0)
                Gl.glVertex3f(PointC.X, PointC.Y, 0)
                Gl.glVertex3f(PointB1.X, PointB1.Y, 0)
                Gl.glVertex3f(PointC1.X, PointC1.Y, 0)
                Gl.glEnd()
                Dim aci As Double = GetAngle(New ObjLib.Vector(1, 0, 0), norml)
                Dim PointBaglantiNo As ObjLib.Vector
                Dim PointRPNettebiligi As ObjLib.Vector
                ' Lines within 45° of vertical put the labels to the right of dmm2. Upward lines
                ' shift them down and downward lines shift them up. Other lines go to the right
                ' when they point toward +X and to the left otherwise. The horizontal shift uses
                ' Offset, which already contains blkScale, times a second blkScale. With blkScale
                ' 1 and Offset 20, the vertical case shifts 0.8*20*30 = 480.
                If (Math.Abs(aci - 90) < 45) Or (Math.Abs(aci - 270) < 45) Then
                    If norml.Y > 0 Then
                        ' '90 derece
                        PointBaglantiNo = dmm2 + New ObjLib.Vector(0.8 * Offset * 1.5 * 20 * blkScale, -24 * blkScale, 0)
                        PointRPNettebiligi = dmm2 + New ObjLib.Vector(0.8 * Offset * 1.5 * 20 * blkScale, -50 * blkScale, 0)
                    Else
                        PointBaglantiNo = dmm2 + New ObjLib.Vector(0.8 * Offset * 1.5 * 20 * blkScale, 36 * blkScale, 0)
                        PointRPNettebiligi = dmm2 + New ObjLib.Vector(0.8 * Offset * 1.5 * 20 * blkScale, 10 * blkScale, 0)
                    End If
                ElseIf norml.X > 0 Then  'yazi aciklamasinin kiriga nazaran koordinati
                    '0 derece
                    PointBaglantiNo = dmm2 + New ObjLib.Vector(0.5 * Offset * 1.5 * 20 * blkScale, -24 * blkScale, 0)
                    PointRPNettebiligi = dmm2 + New ObjLib.Vector(0.5 * Offset * 1.5 * 20 * blkScale, 6 * blkScale, 0)
                Else
                    '180 Derece
                    PointBaglantiNo = dmm2 + New ObjLib.Vector(-0.5 * Offset * 1.5 * 20 * blkScale - 80 * blkScale, -24 * blkScale, 0)
                    PointRPNettebiligi = dmm2 + New ObjLib.Vector(-0.5 * Offset * 1.5 * 20 * blkScale - 80 * blkScale, 6 * blkScale, 0)
                End If
                With Me.TaslakTextObj
                    .textStr = Me.xDataNew("Baglanti_No") & "Bağlantısı"
                    .FontSize = 16 * blkScale
                    .Origin = PointBaglantiNo
                    .Outline = True
                End With
                Me.TaslakTextObj.drawalt()
                With Me.TaslakTextObj
                    .textStr = Me.xDataNew("XeBm") & "Bağlantısı"
                    .Origin = PointRPNettebiligi
                    .Outline = True
                End With
                Me.TaslakTextObj.drawalt()
            ' Subtype 7 draws a circle of radius Offset centred at dmm2, which lies Offset beyond
            ' Points(1), so the circle passes through the end point. A dot also sits
            ' BiriminicizgiUzunlugu*20*blkScale in from the start.
            Case 7 'Sayaçlı Ölçüm Borna  

                Dim pt11 As ObjLib.Vector = Me.Points(0).Location
                Dim pt22 As ObjLib.Vector = Me.Points(1).Location

                Dim Offset As Double = Me.xDataNew("Baglanti_sayisi") * 20 * blkScale
                Dim vcc As ObjLib.Vector = pt22 - pt11
                Dim norml As ObjLib.Vector = vcc.norm
                Dim dmm As ObjLib.Vector = pt11 + CType(norml * ActiveDocumentHost.ActiveDoc1.BiriminicizgiUzunlugu * 20 * blkScale, ObjLib.Vector)

                Dim dmm2 As ObjLib.Vector = Me.Points(1).Location + Offset * norml
                If Not ActiveDocumentHost.ColorDrawing Then
                    If (Not Me.Selected) Then
                        Gl.glColor3f(cizimlay.color.gl_r, cizimlay.color.gl_g, cizimlay.color.gl_b)
                        If Me._Color.Index <> 256 Then Gl.glColor3f(Me._Color.gl_r, Me._Color.gl_g, Me._Color.gl_b)
                        If Me.TypeAlt = 7 AndAlso Not CBool(Me.xDataNew("TeminEdilmediMi")) Then Gl.glColor3f(0.3, 0.3, 0.3)
                    Else
                        Gl.glColor3f(1.0F, 0, 0)
                    End If
                End If
                Gl.glBegin(Gl.GL_LINE_STRIP)
                For i = 1 To Me.vertexler.Count - 1
                    Gl.glVertex3f(Me.vertexler(i).Location.X, Me.vertexler(i).Location.Y, Me.vertexler(i).Location.Z)
                Next

                Gl.glEnd()
                Gl.glBegin(Gl.GL_LINES)

                ' Each step draws one chord from u to u+dongu. With segmentsayisi 36, dongu is
                ' about 0.1745. Values of u run up to about 6.109, because the next one passes
                ' 6.28, so 36 chords close the circle at about 6.283.
                Dim dongu As Double = 2 * Math.PI / ActiveDocumentHost.segmentsayisi
                Dim PointA As ObjLib.Vector
                Dim PointB As ObjLib.Vector
                For u = 0 To 6.28 Step dongu
                    PointA.X = dmm2.X + Offset * Math.Cos(u)
                    PointA.Y = dmm2.Y + Offset * Math.Sin(u)
                    PointB.X = dmm2.X + Offset * Math.Cos(u + dongu)
                    PointB.Y = dmm2.Y + Offset * Math.Sin(u + dongu)
                    Gl.glVertex3f(PointA.X, PointA.Y, PointA.Z)
                    Gl.glVertex3f(PointB.X, PointB.Y, PointB.Z)
                Next
                Gl.glEnd()
                Dim aci As Double = GetAngle(New ObjLib.Vector(1, 0, 0), norml)

                ' The "I" mark sits 15*blkScale left of and below the circle centre; the two
                ' labels follow 30*blkScale apart below it.
                Dim polinotutmaninikutuorta As ObjLib.Vector = dmm2 + New ObjLib.Vector(-30 * blkScale / 2, -30 * blkScale / 2, 0)
                Dim Pointaltbasligi1 As ObjLib.Vector = polinotutmaninikutuorta + New ObjLib.Vector(-10 * blkScale, -30 * blkScale, 0)
                Dim altbasligi As ObjLib.Vector = Pointaltbasligi1 + New ObjLib.Vector(0, -30 * blkScale, 0)
                With Me.TaslakTextObj
                    .textStr = "I"
                    .FontSize = 30 * blkScale
                    .Origin = polinotutmaninikutuorta
                    .Outline = True
                End With
                Me.TaslakTextObj.drawalt()
                With Me.TaslakTextObj
                    .textStr = Me.xDataNew("Sayac_No") & "Kablo"
                    .FontSize = 16 * blkScale
                    .Origin = Pointaltbasligi1
                    .Outline = True
                End With
                Me.TaslakTextObj.drawalt()
                With Me.TaslakTextObj
                    .textStr = Me.xDataNew("XeSA") & "Bağlantısı "
                    .Origin = altbasligi
                    .Outline = True
                End With
                Me.TaslakTextObj.drawalt()

                ' These colours are the reverse of the line colours: a False "TeminEdilmediMi"
                ' gives grey and a True one gives red. The point size is not set in this branch,
                ' so it is whatever size was set last.
                If Not ActiveDocumentHost.ColorDrawing Then

                    If Not CBool(Me.xDataNew("TeminEdilmediMi")) Then
                        Gl.glColor3f(0.3, 0.3, 0.3)
                    Else
                        Gl.glColor3f(1.0F, 0, 0)
                    End If
                    Gl.glBegin(Gl.GL_POINTS)
                    Gl.glVertex3f(dmm.X, dmm.Y, dmm.Z)
                    Gl.glEnd()
                End If
            ' Subtype 5 is a plain polyline with end dots. Subtype 6 adds an oval of two circles
            ' and three labels. Both share the colour rules of the other subtypes.
            Case 5, 6
                If Not ActiveDocumentHost.ColorDrawing Then
                    If (Not Me.Selected) Then
                        Gl.glColor3f(cizimlay.color.gl_r, cizimlay.color.gl_g, cizimlay.color.gl_b)
                        If Me._Color.Index <> 256 Then Gl.glColor3f(Me._Color.gl_r, Me._Color.gl_g, Me._Color.gl_b)
                        If (Me.TypeAlt = 5 Or Me.TypeAlt = 6) AndAlso Not CBool(Me.xDataNew("TeminEdilmediMi")) Then Gl.glColor3f(0.3, 0.3, 0.3)
                    Else
                        Gl.glColor3f(1.0F, 0, 0)
                    End If
                End If
                If Me.TypeAlt = 5 Then
                    Gl.glBegin(Gl.GL_LINE_STRIP)
                    For i = 1 To Me.vertexler.Count - 1
                        Gl.glVertex3f(Me.vertexler(i).Location.X, Me.vertexler(i).Location.Y, Me.vertexler(i).Location.Z)
                    Next
                    Gl.glEnd()
                End If
                ' oval
                If Me.TypeAlt = 6 Then
                    Dim Offset As Double = Me.xDataNew("Baglanti_sayisi") * blkScale * 20
                    Dim pt11 As ObjLib.Vector = Me.Points(0).Location
                    Dim pt22 As ObjLib.Vector = Me.Points(1).Location
                    Dim vcc2 As ObjLib.Vector = pt22 - pt11
                    Dim norml1 As ObjLib.Vector = vcc2.norm
                    Dim cntr As ObjLib.Vector = (pt11 + pt22) / 2
                    ' Burada baglantı sayısı ise hangi eksende olduğu bulunuyor.
                    Dim Pointx1 As ObjLib.Vector = cntr + ActiveDocumentHost.InsertForm.BlkScaleX * 1.5 * Offset * norml1
                    Dim Pointy1 As ObjLib.Vector = cntr - ActiveDocumentHost.InsertForm.BlkScaleX * 1.5 * Offset * norml1
                    Gl.glBegin(Gl.GL_LINES)
                    Gl.glVertex3f(Pointx1.X, Pointx1.Y, Pointx1.Z)
                    Gl.glVertex3f(pt22.X, pt22.Y, pt22.Z)
                    Gl.glVertex3f(Pointy1.X, Pointy1.Y, Pointy1.Z)
                    Gl.glVertex3f(pt11.X, pt11.Y, pt11.Z)
                    Gl.glEnd()

                End If

                If Me.TypeAlt = 5 Or Me.TypeAlt = 6 Then
                    Dim pt1 As ObjLib.Vector = Me.Points(0).Location
                    Dim vec As ObjLib.Vector = Me.Points(1).Location - pt1
                    Dim norm As ObjLib.Vector = vec.norm
                    ' The end dots sit BiriminicizgiUzunlugu*20*blkScale inward from the first and
                    ' last points. The last one uses Points(Count - 2), so at least two points are
                    ' needed.
                    Dim dmm As ObjLib.Vector = pt1 + CType(norm * ActiveDocumentHost.ActiveDoc1.BiriminicizgiUzunlugu * blkScale * 20, ObjLib.Vector)
                    Dim pt11 As ObjLib.Vector = Me.Points(Me.Points.Count - 2).Location
                    Dim pt22 As ObjLib.Vector = Me.Points(Me.Points.Count - 1).Location
                    Dim vec1 As ObjLib.Vector = pt11 - pt22
                    Dim norm1 As ObjLib.Vector = vec1.norm
                    Dim dmm1 As ObjLib.Vector = pt22 + CType(norm1 * ActiveDocumentHost.ActiveDoc1.BiriminicizgiUzunlugu * blkScale * 20, ObjLib.Vector)
                    If Not ActiveDocumentHost.ColorDrawing Then
                        Gl.glPointSize(7)
                        If Not CBool(Me.xDataNew("TeminEdilmediMi")) Then
                            Gl.glColor3f(0.3, 0.3, 0.3)
                        Else
                            Gl.glColor3f(1.0F, 0, 0)
                        End If
                        Gl.glBegin(Gl.GL_POINTS)
                        Gl.glVertex3f(dmm.X, dmm.Y, dmm.Z)
                        Gl.glEnd()
                        Gl.glBegin(Gl.GL_POINTS)
                        Gl.glVertex3f(dmm1.X, dmm1.Y, dmm1.Z)
                        Gl.glEnd()
                    End If
                End If
                If Me.TypeAlt = 6 Then
                    Dim pt11 As ObjLib.Vector = Me.Points(0).Location
                    Dim pt22 As ObjLib.Vector = Me.Points(1).Location
                    Dim vc As ObjLib.Vector = pt22 - pt11
                    Dim norm As ObjLib.Vector = vc.norm
                    Dim cntr As ObjLib.Vector = (pt11 + pt22) / 2
                    Dim Offset As Double = Me.xDataNew("Baglanti_sayisi") * blkScale * 20
                    ' Burada baglantı sayısı ise hangi eksende olduğu bulunuyor.
                    Dim Pointx1 As ObjLib.Vector = cntr + 0.5 * Offset * ActiveDocumentHost.InsertForm.BlkScaleX * norm
                    Dim Pointy1 As ObjLib.Vector = cntr - 0.5 * Offset * ActiveDocumentHost.InsertForm.BlkScaleX * norm

                    If Not ActiveDocumentHost.ColorDrawing Then
                        If Not Me.Selected Then
                            Gl.glColor3f(cizimlay.color.gl_r, cizimlay.color.gl_g, cizimlay.color.gl_b)
                            If Me._Color.Index <> 256 Then Gl.glColor3f(Me._Color.gl_r, Me._Color.gl_g, Me._Color.gl_b)
                            If (Me.TypeAlt = 5 Or Me.TypeAlt = 6) AndAlso Not CBool(Me.xDataNew("TeminEdilmediMi")) Then Gl.glColor3f(0.3, 0.3, 0.3) ' Temin Edilmemiş ise gri renk ver.
                        Else
                            Gl.glColor3f(1.0F, 0, 0)
                        End If
                    End If
                    Gl.glBegin(Gl.GL_LINES)
                    Dim dongu As Double = 2 * Math.PI / ActiveDocumentHost.segmentsayisi
                    Dim PointA As ObjLib.Vector
                    Dim PointB As ObjLib.Vector
                    For u = 0 To 6.28 Step dongu
                        PointA.X = Pointx1.X + Offset * Math.Cos(u)
                        PointA.Y = Pointx1.Y + Offset * Math.Sin(u)
                        PointB.X = Pointx1.X + Offset * Math.Cos(u + dongu)
                        PointB.Y = Pointx1.Y + Offset * Math.Sin(u + dongu)
                        Gl.glVertex3f(PointA.X, PointA.Y, PointA.Z)
                        Gl.glVertex3f(PointB.X, PointB.Y, PointB.Z)
                    Next
                    ' Nokta ikinciler icinde  
                    For u = 0 To 6.28 Step dongu
                        PointA.X = Pointy1.X + Offset * Math.Cos(u)
                        PointA.Y = Pointy1.Y + Offset * Math.Sin(u)
                        PointB.X = Pointy1.X + Offset * Math.Cos(u + dongu)
                        PointB.Y = Pointy1.Y + Offset * Math.Sin(u + dongu)
                        Gl.glVertex3f(PointA.X, PointA.Y, PointA.Z)
                        Gl.glVertex3f(PointB.X, PointB.Y, PointB.Z)
                    Next
                    Gl.glEnd()


                    Dim aci As Double = GetAngle(New ObjLib.Vector(1, 0, 0), norm)
                    Dim PointBaglantiNo As ObjLib.Vector
                    Dim PointBaglantiNo1 As ObjLib.Vector
                    Dim PointKuuApimi As ObjLib.Vector

                    ' Near-vertical lines put the three labels to the right of the midpoint, past
                    ' the oval; other lines stack them below it. Consecutive lines are
                    ' 1.3*20*blkScale apart.
                    If (Math.Abs(aci - 90) < 45) Or (Math.Abs(aci - 270) < 45) Then  'Yönüne göre yaziyi yanina ekleyecek

                        PointBaglantiNo = cntr + New ObjLib.Vector(Offset + 1 * blkScale * 20, 0.5 * blkScale * 20, 0)
                        PointBaglantiNo1 = cntr + New ObjLib.Vector(Offset + 1 * blkScale * 20, -0.8 * blkScale * 20, 0)
                        PointKuuApimi = cntr + New ObjLib.Vector(Offset + 1 * blkScale * 20, -2.1 * blkScale * 20, 0)
                    Else
                        PointBaglantiNo = cntr + New ObjLib.Vector(-1.8 * blkScale * 20, -Offset - 1 * blkScale * 20 - 0.5 * blkScale * 20, 0)
                        PointBaglantiNo1 = cntr + New ObjLib.Vector(-1.8 * blkScale * 20, -Offset - 1 * blkScale * 20 - 1.8 * blkScale * 20, 0)
                        PointKuuApimi = cntr + New ObjLib.Vector(-1.8 * blkScale * 20, -Offset - 1 * blkScale * 20 - 3.1 * blkScale * 20, 0)
                    End If

                    With Me.TaslakTextObj
                        ' Only this branch resets Angle.Z. Because the text object is shared, the
                        ' zero angle carries over to later labels drawn with it.
                        .Angle.Z = 0
                        .textStr = Me.xDataNew("Pano_No") & "PanoNo"
                        .FontSize = 0.8 * blkScale * 20
                        .Origin = PointBaglantiNo
                    End With
                    Me.TaslakTextObj.drawalt()
                    With Me.TaslakTextObj
                        .textStr = Me.xDataNew("GiriS_No") & "Giriş " & Me.xDataNew("Variable_2_101") & "MitPano"
                        .Origin = PointBaglantiNo1
                    End With
                    Me.TaslakTextObj.drawalt()
                    With Me.TaslakTextObj
                        .textStr = Me.xDataNew("Sira_No") & "SıraNo"
                        .Origin = PointKuuApimi
                    End With
                    Me.TaslakTextObj.drawalt()

                End If
        End Select
    End Sub
    ''' <summary>
    ''' Returns the angle in degrees from p1 to p2, from 0 to 360. The acos of the normalised dot
    ''' product gives 0 to 180, and any p2 with negative Y is mirrored to 360 minus that value; the
    ''' two checks together cover every X. For p1=(1,0,0) and p2=(0,-1,0): acos(0) = 90, which
    ''' becomes 270.
    ''' </summary>
    Function GetAngle(ByVal p1 As ObjLib.Vector, ByVal p2 As ObjLib.Vector) As Double
        Dim res As Double
        res = Math.Acos(p1.dot_product(p1.norm, p2.norm)) * 180.0 / Math.PI
        If (p2.Y < 0 And p2.X <= 0) Then
            res = 360 - res
        End If
        If (p2.Y < 0 And p2.X > 0) Then
            res = 360 - res
        End If
        GetAngle = res
    End Function

    ''' <summary>
    ''' A drag preview only: the GL matrix is translated, the shape drawn, and the matrix restored.
    ''' Points change only in MoveEnd.
    ''' </summary>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Gl.glPushMatrix()
        Gl.glTranslated(dx, dy, dz)
        DrawOtomasyon()
        Gl.glPopMatrix()
    End Sub

    Public Overrides Function GetList() As String
        Return "Park_ATP_Trafo"
    End Function
    ''' <summary>
    ''' Applies the move to every stored point and rebuilds vertexler from the moved points.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        For i = 0 To Me.Points.Count - 1
            Me.Points(i).Location.X += dx
            Me.Points(i).Location.Y += dy
            Me.Points(i).Location.Z += dz
        Next
        Me.regenVertex()

    End Sub
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As ObjLib.Vector, ByVal rawcoord As ObjLib.Vector)

    End Sub
    ''' <summary>
    ''' The order matters: BBoxupdate reads vertexler and GripPoints, so regenVertex must run first.
    ''' </summary>
    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As ObjLib.Vector, ByVal rawcoord As ObjLib.Vector)
        Me.regenVertex()
        Me.BBoxupdate()
        Me.regen()
    End Sub
    ''' <summary>
    ''' Each point is shifted so p1 becomes the origin, rotated about the axis direction EksenPt2 by
    ''' Aci, then shifted back. Aci is passed to Math.Sin and Math.Cos, so it is in radians.
    ''' </summary>
    Public Overrides Sub RotateEnd(ByVal p1 As ObjLib.Vector, ByVal EksenPt2 As ObjLib.Vector, ByVal Aci As Double)
        For i = 0 To Me.Points.Count - 1
            Dim vec As ObjLib.Vector
            vec = New ObjLib.Vector()
            vec = Me.Points(i).Location - p1
            vec = RotateVectorEksende(vec, EksenPt2, Aci) + p1
            Me.Points(i).Location = vec
            vec = New ObjLib.Vector()
        Next
        Me.regenVertex()
        Me.BBoxupdate()
        Me.regen()
    End Sub
    ''' <summary>
    ''' Rotates Pt about an axis through the origin with direction Vec, using the standard
    ''' axis-angle formula; the expression reduces to it only when Vec has unit length. For
    ''' Vec=(0,0,1), Pt=(1,0,0) and an angle of π/2, the result is (0,1,0), a counterclockwise turn.
    ''' </summary>
    Function RotateVectorEksende(ByVal Pt As ObjLib.Vector, ByVal Vec As ObjLib.Vector, ByVal RotationAngle As Double) As ObjLib.Vector
        Dim sin = Math.Sin(RotationAngle)
        Dim cos = Math.Cos(RotationAngle)
        Dim x1 = Vec.X * (Vec.X * Pt.X + Vec.Y * Pt.Y + Vec.Z * Pt.Z) + (Pt.X * (Vec.Y * Vec.Y + Vec.Z * Vec.Z) - Vec.X * (Vec.Y * Pt.Y + Vec.Z * Pt.Z)) * cos + (-Vec.Z * Pt.Y + Vec.Y * Pt.Z) * sin
        Dim y1 = Vec.Y * (Vec.X * Pt.X + Vec.Y * Pt.Y + Vec.Z * Pt.Z) + (Pt.Y * (Vec.X * Vec.X + Vec.Z * Vec.Z) - Vec.Y * (Vec.X * Pt.X + Vec.Z * Pt.Z)) * cos + (Vec.Z * Pt.X - Vec.X * Pt.Z) * sin
        Dim z1 = Vec.Z * (Vec.X * Pt.X + Vec.Y * Pt.Y + Vec.Z * Pt.Z) + (Pt.Z * (Vec.X * Vec.X + Vec.Y * Vec.Y) - Vec.Z * (Vec.X * Pt.X + Vec.Y * Pt.Y)) * cos + (-Vec.Y * Pt.X + Vec.X * Pt.Y) * sin
        RotateVectorEksende = New ObjLib.Vector(x1, y1, z1)
    End Function
    ''' <summary>
    ''' For subtypes 5 to 9, finds which subtype-10 bands in FreeList1 contain this line's first and
    ''' last points. It then writes "Bina1", "Bina2" and "TeminEdilmediMi" as 0 or 1; the dictionary
    ''' stores these numbers as strings. Every item in FreeList1 must be a TransmissionObj with a
    ''' "Bagimsizlik_No" key, or the loop's cast or lookup throws.
    ''' </summary>
    Public Sub OtomasyonBaglantiContontrol()
        If Not Me.xDataNew Is Nothing Then
            Select Case Me.TypeAlt
                Case 5, 6, 7, 8, 9

                    Dim eleman As TransmissionObj = Me
                    Dim countPt As Integer = eleman.Points.Count - 1
                    ' Both end points and the band polygons are multiplied by 1000 before the
                    ' Single-precision Region test, so the two use the same scale.
                    Dim eleman1point As New System.Drawing.PointF(eleman.Points(0).Location.X * 1000, eleman.Points(0).Location.Y * 1000)
                    Dim eleman2point As New System.Drawing.PointF(eleman.Points(countPt).Location.X * 1000, eleman.Points(countPt).Location.Y * 1000)
                    Dim Bn1No As Integer = 0
                    Dim Bn2No As Integer = 0
                    Dim blkScale As Double = 1 / ActiveDocumentHost.ActiveDoc1.OrjinalDoc.Eskes32.OrtohanePaftasi.PafdaBirOlcum
                    If Double.IsInfinity(blkScale) Then blkScale = 1

                    Dim ptNType8 As ObjLib.Vector
                    Dim ptc As ObjLib.Vector
                    Dim ptd As ObjLib.Vector
                    Dim ptgType8 As System.Drawing.PointF
                    Dim ptcType8 As System.Drawing.PointF
                    Dim ptdType8 As System.Drawing.PointF
                    Dim ptdtype7 As System.Drawing.PointF
                    Dim ptlfl As ObjLib.Vector
                    For Each eleman1 As TransmissionObj In ActiveDocumentHost.ActiveDoc1.OrjinalDoc.FreeList1
                        Dim pta1 As ObjLib.Vector = eleman1.Points(0).Location
                        Dim pta12 As ObjLib.Vector = eleman1.Points(1).Location
                        Dim veca1 As ObjLib.Vector = pta12 - pta1
                        Dim norma1 As ObjLib.Vector = veca1.norm
                        Dim cuuapDrta1 As ObjLib.Vector = norma1.crossProduct(norma1, New ObjLib.Vector(0, 0, 1))
                        ' Each band is the first segment of the FreeList1 object widened by
                        ' 20*blkScale on each side. This test width does not depend on the
                        ' genislik used when drawing. The corners are listed in order around the
                        ' quad.
                        ptc = (pta1 - cuuapDrta1 * 20 * blkScale) * 1000
                        ptd = (pta1 + cuuapDrta1 * 20 * blkScale) * 1000
                        ptNType8 = (pta12 - cuuapDrta1 * 20 * blkScale) * 1000
                        ptlfl = (pta12 + cuuapDrta1 * 20 * blkScale) * 1000
                        ptgType8 = New System.Drawing.PointF(ptd.X, ptd.Y)
                        ptdtype7 = New System.Drawing.PointF(ptlfl.X, ptlfl.Y)
                        ptdType8 = New System.Drawing.PointF(ptNType8.X, ptNType8.Y)
                        ptcType8 = New System.Drawing.PointF(ptc.X, ptc.Y)
                        Dim gp2asd As New System.Drawing.Drawing2D.GraphicsPath
                        gp2asd.AddPolygon(New System.Drawing.PointF() {ptgType8, ptdtype7, ptdType8, ptcType8})
                        Dim regionn As New System.Drawing.Region(gp2asd)
                        ' The loop does not stop at a hit, so when bands overlap the last matching
                        ' one wins. A band whose "Bagimsizlik_No" is 0 looks the same as no hit.
                        If regionn.IsVisible(eleman1point) Then Bn1No = eleman1.xDataNew("Bagimsizlik_No")
                        If regionn.IsVisible(eleman2point) Then Bn2No = eleman1.xDataNew("Bagimsizlik_No")
                        regionn.Dispose()
                        gp2asd.Dispose()
                        gp2asd = Nothing
                    Next

                    Select Case Me.TypeAlt
                        Case 5, 6
                            ' A two-ended line counts as linked only when both ends fall in
                            ' different bands. Otherwise all three keys are reset to 0.
                            If Bn1No = 0 Or Bn2No = 0 Or Bn1No = Bn2No Then
                                eleman.xDataNew("Bina1") = 0
                                eleman.xDataNew("Bina2") = 0
                                eleman.xDataNew("TeminEdilmediMi") = 0
                            Else
                                eleman.xDataNew("Bina1") = Bn1No
                                eleman.xDataNew("Bina2") = Bn2No
                                eleman.xDataNew("TeminEdilmediMi") = 1
                            End If
                        ' Single-ended subtypes need only the start point inside a band.
                        Case 7, 8, 9
                            If Bn1No = 0 Then
                                eleman.xDataNew("Bina1") = 0
                                eleman.xDataNew("TeminEdilmediMi") = 0
                            Else
                                eleman.xDataNew("Bina1") = Bn1No
                                eleman.xDataNew("TeminEdilmediMi") = 1
                            End If
                    End Select
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Called with the dx,dy a subtype-10 band moved by. Each FreeList2 object whose "Bina1" or
    ''' "Bina2" matches this band's "Bagimsizlik_No" has its linked points shifted, then rebuilt.
    ''' The String number is compared with Integer values through VB's implicit conversion. Every
    ''' item must be a TransmissionObj with a "Bina1" key, and subtypes 5 and 6 also need "Bina2".
    ''' </summary>
    Public Sub OtomasyonBagliNesneleriGuncelle(ByVal dx As Double, ByVal dy As Double)
        If Not Me.xDataNew Is Nothing Then
            Dim Bina_No As String = Me.xDataNew("Bagimsizlik_No")

            For Each eleman As TransmissionObj In ActiveDocumentHost.ActiveDoc1.OrjinalDoc.FreeList2
                Dim countPt As Integer = eleman.Points.Count - 1
                Dim eleman1point As New System.Drawing.PointF(eleman.Points(0).Location.X, eleman.Points(0).Location.Y)
                Dim eleman2point As New System.Drawing.PointF(eleman.Points(countPt).Location.X, eleman.Points(countPt).Location.Y)
                Dim Bn1No As Integer = eleman.xDataNew("Bina1")
                Select Case eleman.TypeAlt
                    Case 5
                        Dim OtomasyonfBinaNoGiris As Integer = eleman.xDataNew("Bina2")
                        ' For subtype 5 the linked end moves by dx,dy. When there are more than
                        ' two points, the neighbouring point moves only in X, so that bend keeps
                        ' its Y.
                        If OtomasyonfBinaNoGiris = Bina_No Then
                            eleman.Points(countPt).Location += New ObjLib.Vector(dx, dy, 0)
                            If countPt - 1 <> 0 Then
                                eleman.Points(countPt - 1).Location += New ObjLib.Vector(dx, 0, 0)
                            End If
                            eleman.regenVertex()
                            eleman.BBoxupdate()
                            eleman.regen()
                        End If
                        If Bn1No = Bina_No Then
                            eleman.Points(0).Location += New ObjLib.Vector(dx, dy, 0)
                            If eleman.Points.Count <> 2 Then
                                eleman.Points(1).Location += New ObjLib.Vector(dx, 0, 0)
                            End If
                            eleman.regenVertex()
                            eleman.BBoxupdate()
                            eleman.regen()
                        End If

                    Case 7, 8, 9
                        ' Subtypes 7 to 9 shift both first points, so the first segment moves as a
                        ' whole and keeps its direction and length.
                        If Bn1No = Bina_No Then
                            eleman.Points(0).Location += New ObjLib.Vector(dx, dy, 0)
                            eleman.Points(1).Location += New ObjLib.Vector(dx, dy, 0)
                            eleman.regenVertex()
                            eleman.BBoxupdate()
                            eleman.regen()
                        End If
                    ' Subtype 6 moves Points(0) for "Bina1" and Points(1) for "Bina2" on their
                    ' own, so the segment stretches.
                    Case 6
                        Dim Bn2No As Integer = eleman.xDataNew("Bina2")
                        If Bn1No = Bina_No Then
                            eleman.Points(0).Location += New ObjLib.Vector(dx, dy, 0)
                            eleman.regenVertex()
                            eleman.BBoxupdate()
                            eleman.regen()
                        End If
                        If Bn2No = Bina_No Then
                            eleman.Points(1).Location += New ObjLib.Vector(dx, dy, 0)
                            eleman.regenVertex()
                            eleman.BBoxupdate()
                            eleman.regen()
                        End If
                End Select
            Next
        End If
    End Sub
    ''' <summary>
    ''' ReDim makes Points.Count + 1 slots; slot 0 keeps its default value and slots 1 to Count
    ''' mirror Points. Every loop over vertexler in this class therefore starts at 1.
    ''' </summary>
    Public Overloads Sub regenVertex()
        ReDim vertexler(Me.Points.Count)
        For i = 1 To Me.Points.Count
            vertexler(i).Location = Me.Points(i - 1).Location
        Next

        If Me.TypeAlt = 10 Then

            Dim pt1 As ObjLib.Vector = Me.Points(0).Location
            Dim pt2 As ObjLib.Vector = Me.Points(1).Location
            Dim ortanokta As ObjLib.Vector = (pt1 + pt2) / 2
            Dim vec As ObjLib.Vector = pt2 - pt1
            Dim norm As ObjLib.Vector = vec.norm
            Dim norm90 As ObjLib.Vector = norm.crossProduct(norm, New ObjLib.Vector(0, 0, 1))
            ' GripPoints gets _girisNo + _cikisNo + 1 entries: the midpoint at index 0, then the
            ' input stub tips, then the output stub tips. For one input and two outputs that is 4
            ' entries.
            ReDim Me.GripPoints(Me._girisNo + Me._cikisNo)
            Me.GripPoints(0) = (pt1 + pt2) / 2

            Dim textsize As Double = 100 / ActiveDocumentHost.ActiveDoc1.OrjinalDoc.Eskes32.OrtohanePaftasi.PafdaBirOlcum
            Dim uzunluk As Double = (pt1 - pt2).Lenght / Me._cikisNo
            Dim plEleman = 0
            For i = 1 To Me._girisNo
                plEleman += 1
                pt1 = ortanokta - norm * Me._baragirismes * uzunluk * (Me._girisNo + 1) / 2 + norm * Me._baragirismes * uzunluk * i
                pt2 = pt1 - norm90 * Me._fiderUzunluk
                Me.GripPoints(plEleman) = pt2
            Next
            For i = 1 To Me._cikisNo
                plEleman += 1
                pt1 = ortanokta - norm * Me._baragirismes * uzunluk * (Me._cikisNo + 1) / 2 + norm * Me._baragirismes * uzunluk * i
                pt2 = pt1 + norm90 * Me._fiderUzunluk
                Me.GripPoints(plEleman) = pt2
            Next
        End If
    End Sub
    ''' <summary>
    ''' MemberwiseClone makes a shallow copy, so reference fields such as TaslakTextObj, vertexler
    ''' and GripPoints stay shared with the original. Points and xDataNew are then rebuilt so the
    ''' copy can be edited on its own. The copy is registered in FreeList1 when TypeAlt is 10 and in
    ''' FreeList2 otherwise.
    ''' </summary>
    Public Overrides Sub Clone(ByRef Obj As ObjLib.Entity)
        Dim copyObj As New galneza.TransmissionObj

        copyObj = MemberwiseClone()

        ' ReDim without Preserve gives the copy a new array, which the loop fills with fresh
        ' Location values and the original Bulge values.
        ReDim copyObj.Points(Me.Points.Count - 1)
        For i = 0 To Me.Points.Count - 1
            copyObj.Points(i).Location = New ObjLib.Vector
            copyObj.Points(i).Location.X = Me.Points(i).Location.X
            copyObj.Points(i).Location.Y = Me.Points(i).Location.Y
            copyObj.Points(i).Location.Z = Me.Points(i).Location.Z
            copyObj.Points(i).Bulge = Me.Points(i).Bulge

        Next
        copyObj.xDataNew = New Dictionary(Of String, String)
        If Not Me.xDataNew Is Nothing Then
            For Each kvp As KeyValuePair(Of String, String) In Me.xDataNew
                copyObj.xDataNew.Add(kvp.Key, kvp.Value)
            Next
        End If

        Select Case Me.TypeAlt
            Case 10
                ' A copied band takes a "Bagimsizlik_No" one higher than the value Bna_Ust
                ' returns. This keeps it from sharing the original's number, which the linking
                ' code matches on.
                Dim binaNo = ActiveDocumentHost.ActiveDoc1.OrjinalDoc.FreeList1.Bna_Ust()
                copyObj.xDataNew("Bagimsizlik_No") = binaNo + 1
                ActiveDocumentHost.ActiveDoc1.OrjinalDoc.FreeList1.Add(copyObj)
            Case Else
                ActiveDocumentHost.ActiveDoc1.OrjinalDoc.FreeList2.Add(copyObj)
        End Select

        Obj = copyObj
    End Sub
    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As ObjLib.PolylineVertex, ByVal newMousePt As ObjLib.Vector)
    End Sub
    ''' <summary>
    ''' Prints only the polyline through Points, without symbols or labels. Each coordinate is
    ''' scaled, then offset by Panpt, and Y is negated because GDI+ Y grows downward.
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As System.Drawing.Graphics, ByVal pen1 As System.Drawing.Pen, ByVal Panpt As ObjLib.Vector, ByVal scale1 As ObjLib.Vector)

        Dim X1 As Single
        Dim Y1 As Single
        Dim X11 As Single
        Dim Y11 As Single
        For i = 0 To Me.Points.Count - 2
            X1 = Me.Points(i).Location.X * scale1.X - Panpt.X
            Y1 = Me.Points(i).Location.Y * scale1.Y - Panpt.Y
            X11 = Me.Points(i + 1).Location.X * scale1.X - Panpt.X
            Y11 = Me.Points(i + 1).Location.Y * scale1.Y - Panpt.Y
            Gr.DrawLine(pen1, X1, -Y1, X11, -Y11)
        Next
        'Son nokta ile ilk noktayi bagliyor
        If Me.Closed Then
            X1 = Me.Points(Me.Points.Count - 1).Location.X * scale1.X - Panpt.X
            Y1 = Me.Points(Me.Points.Count - 1).Location.Y * scale1.Y - Panpt.Y
            X11 = Me.Points(0).Location.X * scale1.X - Panpt.X
            Y11 = Me.Points(0).Location.Y * scale1.Y - Panpt.Y
            Gr.DrawLine(pen1, X1, -Y1, X11, -Y11)
        End If
    End Sub
    ''' <summary>
    ''' The five slots are colour index, layer, line type, line type scale and line weight.
    ''' SetProperties reads them back in the same positions.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As System.Collections.ArrayList)
        Dim Objproperties As New System.Collections.ArrayList()
        Objproperties.Add(_Color.Index)
        Objproperties.Add(MyBase.Layer)
        Objproperties.Add(MyBase.MyLineType)
        Objproperties.Add(MyBase.LinetypeScale)
        Objproperties.Add(MyBase._LineWeight)
        Prop = Objproperties
    End Sub
    Public Overrides Sub SetProperties(ByVal Prop As System.Collections.ArrayList)
        ' A slot holding "ÇokluId" leaves that property unchanged.
        If Not Prop(0).ToString = "ÇokluId" Then _Color.Index = Prop(0)
        If Not Prop(1).ToString = "ÇokluId" Then MyBase.Layer = Prop(1)
        If Not Prop(2).ToString = "ÇokluId" Then MyBase.MyLineType = Prop(2)
        If Not Prop(3).ToString = "ÇokluId" Then MyBase.LinetypeScale = Prop(3)
        If Not Prop(4).ToString = "ÇokluId" Then MyBase._LineWeight = Prop(4)
    End Sub

    ''' <summary>
    ''' Gives the property grid a dropdown for Kesit. The choices depend on the shared _dosemeSekli:
    ''' value 0 gives the first pair and any other value the second.
    ''' </summary>
    Public Class TransmissionStrinConvertor
        Inherits StringConverter

        Public Overrides Function GetStandardValuesSupported(ByVal context As ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overrides Function GetStandardValues(ByVal context As ComponentModel.ITypeDescriptorContext) As ComponentModel.TypeConverter.StandardValuesCollection
            Dim a1 As New List(Of String)
            Select Case TransmissionObj._dosemeSekli
                Case 0
                    a1.Add("PVC")
                    a1.Add("AG_NYBBY10KV")
                Case Else
                    a1.Add("Muflu")
                    a1.Add("GR_NYBBY10KV")
            End Select
            Return New TypeConverter.StandardValuesCollection(a1.ToArray)
        End Function

        ''' <summary>
        ''' Returning False lets the grid accept typed values that are not in the list.
        ''' </summary>
        Public Overrides Function GetStandardValuesExclusive(ByVal context As ComponentModel.ITypeDescriptorContext) As Boolean
            Return False
        End Function
    End Class
    <System.ComponentModel.Category("İletken")>
    <System.ComponentModel.DefaultValue("")>
    <System.ComponentModel.ReadOnly(False)>
    Public Property DosemeSekli As ObjLib.TesisHavaiYeralti
        Get
            Return _dosemeSekli
        End Get
        Set(ByVal value As ObjLib.TesisHavaiYeralti)
            ' Writes the shared field, so the change applies to every instance and changes the
            ' Kesit choices at once.
            _dosemeSekli = value
        End Set
    End Property

    <System.ComponentModel.TypeConverter(GetType(TransmissionStrinConvertor))>
    <System.ComponentModel.Category("İletken")>
    <System.ComponentModel.DefaultValue("")>
    <System.ComponentModel.ReadOnly(False)>
    Public Property Kesit As String
        Get
            Return _kesit
        End Get
        Set(ByVal value As String)
            ' Shared like DosemeSekli, so every instance reports the last value set.
            _kesit = value
        End Set
    End Property

End Class
End Namespace
