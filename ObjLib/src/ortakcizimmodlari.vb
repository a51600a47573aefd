Imports System.Runtime.InteropServices
Imports Tao.OpenGl

''' <summary>
''' Drawing helpers the entity classes share: registering a new entity, its on-screen line
''' weight, dashed (line type) drawing on screen and on paper, and vector rotation.
''' </summary>
Friend Module ortakcizimmodlari

    ''' <summary>
    ''' Where the dash pattern stands: chy is the current element of the line type (from 1), chz
    ''' the part of it already used. Callers set 1 and 0 before the first piece of an entity, so
    ''' the pattern goes on across the pieces of a polyline, arc or spline.
    ''' </summary>
    Public chy As Integer = 1
    Public chz As Double = 0

    ''' <summary>
    ''' Called last in an entity's constructor: sets its on-screen thickness and registers it
    ''' (RegisterEntity). Without a layer nothing is done.
    ''' </summary>
    Public Sub InitEntity(ByVal ent As Entity)
        If ent._Layer Is Nothing Then Exit Sub
        UpdateEntityLineWeight(ent, ent._Layer, ent._LineWeight)
        RegisterEntity(ent)
    End Sub

    ''' <summary>
    ''' Gives the entity a GCHandle, so it can be reached through its Handle (block members are
    ''' recorded by Handle). Entities with an ID (drawn ones) join their layer's entity list; block
    ''' members (ID 0) only get the handle, which the block keeps. The text entities call this
    ''' alone, as they keep no thickness of their own (their LineWeightUpdate is empty).
    ''' </summary>
    Public Sub RegisterEntity(ByVal ent As Entity)
        Dim gch As GCHandle = GCHandle.Alloc(ent)
        ent.Handle = GCHandle.ToIntPtr(gch)
        If ent.ID > 0 Then ent._Layer.CollectionEntities.Add(ent.Handle)
    End Sub

    ''' <summary>
    ''' Sets the entity's on-screen thickness from its line weight (ByLayer takes the layer's).
    ''' </summary>
    Public Sub UpdateEntityLineWeight(ByVal ent As Entity, ByVal layer As Layers, ByVal lw As LineWeight)
        ent.kalinlik = GetLayerLineKalinlik(layer, lw)
    End Sub

    ''' <summary>
    ''' Gives a MemberwiseClone copy its own attribute list and colour, so changing the copy
    ''' leaves the source alone.
    ''' </summary>
    Public Sub CopyEntStructure(ByVal kaynak As Entity, ByVal hedef As Entity)
        If kaynak.Attributes IsNot Nothing Then hedef.Attributes = New Dictionary(Of String, AttributeStructureShort)(kaynak.Attributes)
        If kaynak._Color IsNot Nothing Then
            hedef._Color = If(kaynak._Color.UseTrueColor, New AciColor(kaynak._Color.R, kaynak._Color.G, kaynak._Color.B), New AciColor(kaynak._Color.Index))
        End If
    End Sub

    ''' <summary>
    ''' The text a multi-selection puts for a property whose values differ ("*VARIES*", as
    ''' MultiLine.SetProperties spells it); SetProperties leaves such a property unchanged.
    ''' </summary>
    Public Function rm_common_text_for_multi_selection_properties() As String
        Return "*VARIES*"
    End Function

    ''' <summary>
    ''' Pt turned about the axis through the origin by Aci radians, counter-clockwise seen from the
    ''' axis tip (Rodrigues' formula). The axis is used as a direction only, so its length does not
    ''' matter. Example: (1,0,0) about (0,0,1) by π/2 gives (0,1,0).
    ''' </summary>
    Public Function RotateVectorAxis(ByVal Pt As Vector, ByVal Axis As Vector, ByVal Aci As Double) As Vector
        Dim k As Vector = Axis.norm
        Dim c As Double = Math.Cos(Aci)
        Return Pt * c + k.crossProduct(k, Pt) * Math.Sin(Aci) + k * ((k * Pt) * (1 - c))
    End Function

    ''' <summary>
    ''' Cross product of a and b, both taken from the point o.
    ''' </summary>
    Public Function crossproduct(ByVal a As Vector, ByVal o As Vector, ByVal b As Vector) As Vector
        Return a.crossProduct(a - o, b - o)
    End Function

    ''' <summary>
    ''' Print colour of a fill: a ByBlock or ByLayer fill (0, 256) takes the pen's colour, which is
    ''' the entity's own, any other the fill's RGB.
    ''' </summary>
    Public Function RenkToColorPen(ByVal renk As AciColor, ByVal pen1 As Pen) As Color
        If Not renk.UseTrueColor AndAlso (renk.Index = 0 Or renk.Index = 256) Then Return pen1.Color
        Return Color.FromArgb(renk.R, renk.G, renk.B)
    End Function

    Public Function Distance(ByVal p1 As Vector, ByVal p2 As Vector) As Double
        Return p1.Dist(p2)
    End Function

    ''' <summary>
    ''' Draws p1-p2 with OpenGL in the line type lt, scaled by ltscale: dashes as lines, dots as
    ''' points, text elements through Class1.TextObj. Without a pattern the line is solid.
    ''' </summary>
    Public Sub DrawLine(ByVal ent As Entity, ByVal p1 As Vector, ByVal p2 As Vector, ByVal lt As CizgiTipi, ByVal ltscale As Double)
        Dim cizgiler As New List(Of Vector)
        Dim noktalar As New List(Of Vector)
        Dim yazilar As New List(Of KeyValuePair(Of CizgiTipiSegType, Vector))
        DesenYuru(p1, p2, lt, ltscale, cizgiler, noktalar, yazilar)
        Gl.glBegin(Gl.GL_LINES)
        For Each p As Vector In cizgiler
            Gl.glVertex3d(p.X, p.Y, p.Z)
        Next
        Gl.glEnd()
        If noktalar.Count > 0 Then
            Gl.glPointSize(2)
            Gl.glBegin(Gl.GL_POINTS)
            For Each p As Vector In noktalar
                Gl.glVertex3d(p.X, p.Y, p.Z)
            Next
            Gl.glEnd()
        End If
        For Each y As KeyValuePair(Of CizgiTipiSegType, Vector) In yazilar
            YaziHazirla(y.Key, y.Value, p1, p2, ltscale)
            Class1.TextObj.drawalt()
        Next
    End Sub

    ''' <summary>
    ''' The same for printing with GDI+: a point goes to (x * scale1.X - Panpt.X, -(y * scale1.Y -
    ''' Panpt.Y)), as in the entities' Print.
    ''' </summary>
    Public Sub DrawLine(ByVal p1 As Vector, ByVal p2 As Vector, ByVal lt As CizgiTipi, ByVal ltscale As Double, ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        Dim cizgiler As New List(Of Vector)
        Dim noktalar As New List(Of Vector)
        Dim yazilar As New List(Of KeyValuePair(Of CizgiTipiSegType, Vector))
        DesenYuru(p1, p2, lt, ltscale, cizgiler, noktalar, yazilar)
        For i As Integer = 0 To cizgiler.Count - 2 Step 2
            Gr.DrawLine(pen1, KagitNoktasi(cizgiler(i), Panpt, scale1), KagitNoktasi(cizgiler(i + 1), Panpt, scale1))
        Next
        For Each p As Vector In noktalar
            Dim k As PointF = KagitNoktasi(p, Panpt, scale1)
            Gr.FillEllipse(New SolidBrush(pen1.Color), k.X - pen1.Width / 2, k.Y - pen1.Width / 2, pen1.Width, pen1.Width)
        Next
        For Each y As KeyValuePair(Of CizgiTipiSegType, Vector) In yazilar
            YaziHazirla(y.Key, y.Value, p1, p2, ltscale)
            Class1.TextObj.Print(Gr, pen1, Panpt, scale1)
        Next
    End Sub

    Private Function KagitNoktasi(ByVal p As Vector, ByVal Panpt As Vector, ByVal scale1 As Vector) As PointF
        Return New PointF(CSng(p.X * scale1.X - Panpt.X), -CSng(p.Y * scale1.Y - Panpt.Y))
    End Function

    ''' <summary>
    ''' Sets Class1.TextObj for a text element of a line type placed at P on p1-p2: offset along
    ''' and across the line, turned with the line.
    ''' </summary>
    Private Sub YaziHazirla(ByVal seg As CizgiTipiSegType, ByVal P As Vector, ByVal p1 As Vector, ByVal p2 As Vector, ByVal ltscale As Double)
        Dim yon As Vector = (p2 - p1).norm
        Dim dik As Vector = RotateVectorAxis(yon, New Vector(0, 0, 1), Math.PI / 2)
        Dim boy As Double = If(seg.scale = 0, 1, seg.scale)
        If seg.TextStyle IsNot Nothing AndAlso seg.TextStyle.FontSize > 0 Then boy = seg.TextStyle.FontSize * boy
        Class1.TextObj.FontSize = CSng(boy * ltscale)
        Class1.TextObj.TextStyle = seg.TextStyle
        Class1.TextObj.textStr = seg.text
        Class1.TextObj.Angle = New Vector(0, 0, seg.rotation + GetAngle(New Vector(1, 0, 0), yon))
        Class1.TextObj.Origin = P + yon * (seg.offset.X * ltscale) + dik * (seg.offset.Y * ltscale)
    End Sub

    ''' <summary>
    ''' Walks the pattern of lt along p1-p2 from element chy, of which chz is used already, and
    ''' leaves chy and chz where the line ends. Dashes go to cizgiler as start/end pairs, dots to
    ''' noktalar, text elements (type 2, no length of their own) with their place to yazilar. Gaps
    ''' are negative lengths, dots zero.
    ''' With no pattern length, or more than 5000 repeats on the line, it gives one solid dash.
    ''' </summary>
    Private Sub DesenYuru(ByVal p1 As Vector, ByVal p2 As Vector, ByVal lt As CizgiTipi, ByVal ltscale As Double,
                          ByVal cizgiler As List(Of Vector), ByVal noktalar As List(Of Vector), ByVal yazilar As List(Of KeyValuePair(Of CizgiTipiSegType, Vector)))
        Dim boy As Double = (p2 - p1).Lenght
        If boy = 0 Then Exit Sub
        If globalltscale > 0 Then ltscale *= globalltscale
        If ltscale <= 0 Then ltscale = 1
        Dim desenBoyu As Double = 0
        If lt IsNot Nothing Then
            For Each s As CizgiTipiSegType In lt.segments
                desenBoyu += Math.Abs(s.length)
            Next
        End If
        If desenBoyu * ltscale <= 0 OrElse boy / (desenBoyu * ltscale) > 5000 Then
            cizgiler.Add(p1)
            cizgiler.Add(p2)
            Exit Sub
        End If
        Dim yon As Vector = (p2 - p1).norm
        Dim n As Integer = lt.segments.Count
        If chy < 1 Or chy > n Then
            chy = 1
            chz = 0
        End If
        Dim konum As Double = 0
        Do While konum < boy
            Dim seg As CizgiTipiSegType = lt.segments(chy)
            Dim kalan As Double = Math.Max(0, Math.Abs(seg.length) * ltscale - chz)
            Dim bitis As Double = Math.Min(boy, konum + kalan)
            If seg.type = 1 AndAlso seg.length > 0 Then
                cizgiler.Add(p1 + yon * konum)
                cizgiler.Add(p1 + yon * bitis)
            ElseIf seg.type = 1 AndAlso seg.length = 0 Then
                noktalar.Add(p1 + yon * konum)
            ElseIf seg.type <> 1 Then
                yazilar.Add(New KeyValuePair(Of CizgiTipiSegType, Vector)(seg, p1 + yon * konum))
            End If
            If konum + kalan > boy Then
                ' The element goes on in the next piece.
                chz += boy - konum
                Exit Do
            End If
            konum += kalan
            chz = 0
            chy += 1
            If chy > n Then chy = 1
        Loop
    End Sub

End Module
