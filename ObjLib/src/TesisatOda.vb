' Models a room as a closed, filled polyline entity that draws its area with a stipple fill and
' lays a grid of fitting points over it. The constructor builds the triangulation and vertex data
' from the outline, and Draw then renders those triangles and places the points from the fitting
' count, column count and column orientation. While the room is dragged it is only redrawn.
' MoveEnd moves the stored points and then refreshes the vertices and the bounding box, which the
' fitting grid reads. Room category, type and minimum lux are read-only in the property grid,
' while the fitting settings can be edited.
Option Explicit On
Imports Tao.OpenGl
Imports System.Drawing.Pen
Imports ObjLib.ObjDxf
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports DotNetCoords
Imports sdd = System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports ObjLib.GrafikGpu


Public Class TesisatOda : Inherits PolyLineObj

    Dim alan As Double
    Dim cevre As Double

    Dim mekanSeviye As Layers = Nothing
    Dim mekanGiydirmeYonu As Vector
    Public _OdaKategori As String

    Public _OdaTuru As String

    Public _OdaMinimumAydSiddeti As Integer

    Public _armatur_sayisi As Integer

    Public _Armatur_kolon_say As Integer

    Public _Armatur_kolon_yerlesim As Integer

    Sub New()

    End Sub

    ''' <summary>
    ''' Each room starts with one fitting in one column along X, so the grid is a single point at
    ''' the centre of the bounding box. TriangulateAyarla builds the triangles from Points, and Draw
    ''' renders those triangles.
    ''' </summary>
    Sub New(ByVal Type As Integer, ByVal ID As Integer, ByVal Points() As PolylineVertex, _
            ByVal Closed As Boolean, ByVal LayerName As Layers, ByVal colors As AciColor, ByVal PolygonMode As Boolean, ByVal CizgiTip As CizgiTipi, ByVal lineweight1 As Integer)
        Me.Type = EntityType.TesisatOda
        Me.ID = ID
        Me._Closed = Closed
        Me.Points = Points
        Me._Layer = LayerName
        Me._Color = colors
        Me._LineTypeScale = ActiveDoc1.ActiveLayout.LineTypeGenerator
        Me._LineWeight = lineweight1
        Me.MyLineType = CizgiTip
        Me._Filled = True
        Me._Fillcolor = New AciColor(256)
        Me._Border = True
        Me._armatur_sayisi = 1
        Me._Armatur_kolon_say = 1
        Me._Armatur_kolon_yerlesim = 0
        Me.TriangulateAyarla()
        Me.regenVertex()

    End Sub

    ''' <summary>
    ''' Sums the floor area over the triangles built by TriangulateAyarla, so it follows Points as
    ''' they were at the last triangulation.
    ''' </summary>
    Private Function TumOdaAlan() As Double

        Dim toplamalan As Double = 0
        Dim _P1 As Vector
        Dim _P2 As Vector
        Dim _P3 As Vector

        For i = 0 To Me.Triangles.Count - 1
            Dim t As Integer = TriangleS(i).P1_Obj
            If t = 0 Then
                _P1 = Me.Points(TriangleS(i).P1).Location
            Else
                _P1 = Me.Contours(t).Points(TriangleS(i).P1).Location
            End If

            t = TriangleS(i).P2_Obj
            If t = 0 Then
                _P2 = Me.Points(TriangleS(i).P2).Location
            Else
                _P2 = Me.Contours(t).Points(TriangleS(i).P2).Location
            End If

            t = TriangleS(i).P3_Obj
            If t = 0 Then
                _P3 = Me.Points(TriangleS(i).P3).Location
            Else
                _P3 = Me.Contours(t).Points(TriangleS(i).P3).Location
            End If

            Dim _P2P1 As Vector = _P2 - _P1
            Dim _P3P1 As Vector = _P3 - _P1

            ' Half the length of the cross product of two edge vectors is the triangle's area. For
            ' (0,0), (4,0) and (0,3), the cross product is (0,0,12), which gives an area of 6.
            ' Triangles.Count and TriangleS name the same member, because VB is case-insensitive.
            Dim sonuc As Vector = _P2P1.crossProduct(_P2P1, _P3P1)
            toplamalan = toplamalan + sonuc.norm2 / 2
        Next

        Return toplamalan
    End Function

    Public Overrides Sub Draw()
        ' A vertex list holding a single entry is rebuilt before drawing, so the triangles are
        ' drawn from current vertex data.
        If Me.vertexler.Count = 1 Then
            Me.regenVertex()
        End If

        ' The hatch stipple applies only to an unselected room, so a selected room is filled
        ' solid. It is switched off again after the triangles are drawn in either case, so it does
        ' not leak into later GL drawing.
        If Not Selected Then
            Gl.glEnable(Gl.GL_POLYGON_STIPPLE)

            Gl.glPolygonStipple(taramaDeseni)

        End If

        Me.TriangleDraw()


        Gl.glDisable(Gl.GL_POLYGON_STIPPLE)

        ' Fitting points are drawn only when ColorDrawing is False and the column count is not
        ' 0, as 10-pixel white points.
        If ColorDrawing = False AndAlso _Armatur_kolon_say <> 0 Then


            Dim minx As New Vector(Me.BOundingBox.X, Me.BOundingBox.Y, 0)
            Dim maxx As Vector = minx + New Vector(Me.BOundingBox.Width, Me.BOundingBox.Height, 0)
            Dim dx As Double
            Dim dy As Double

            ' The bounding box is split into equal cells, and points fall on the inner grid lines
            ' only. With 6 fittings in 2 columns, dx is width/3 and the row count is 3, so dy is
            ' height/4.
            dx = (maxx.X - minx.X) / (_Armatur_kolon_say + 1)
            ' The / operator divides as Double and then rounds half-to-even into the Integer. So 5
            ' fittings in 2 columns gives 2 rows (four points), and 7 in 2 gives 4 rows (eight
            ' points).
            Dim satir_say As Integer = Me._armatur_sayisi / _Armatur_kolon_say

            dy = (maxx.Y - minx.Y) / (satir_say + 1)
            Gl.glPointSize(10)
            Gl.glColor3f(1, 1, 1)

            If _Armatur_kolon_yerlesim = 0 Then
                For k As Integer = 1 To _Armatur_kolon_say
                    Dim objx As Double = minx.X + dx * k
                    For n = 1 To satir_say
                        Dim objy As Double = minx.Y + dy * n
                        Gl.glBegin(Gl.GL_POINTS)

                        ' The points are drawn at a fixed Z of 260 and fill the bounding
                        ' rectangle, whatever the polygon's actual shape.
                        Gl.glVertex3f(CSng(objx), CSng(objy), 260)

                        Gl.glEnd()
                    Next
                Next
            Else
                ' Any nonzero orientation swaps the axes. Columns are then stacked along Y, and
                ' each column's points are spread along X.
                satir_say = Me._armatur_sayisi / _Armatur_kolon_say
                dx = (maxx.X - minx.X) / (satir_say + 1)

                dy = (maxx.Y - minx.Y) / (_Armatur_kolon_say + 1)

                For n = 1 To _Armatur_kolon_say
                    Dim objy As Double = minx.Y + dy * n
                    For k As Integer = 1 To satir_say
                        Dim objx As Double = minx.X + dx * k
                        Gl.glBegin(Gl.GL_POINTS)

                        Gl.glVertex3f(CSng(objx), CSng(objy), 260)

                        Gl.glEnd()
                    Next
                Next
            End If
        End If
    End Sub

    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, dz As Double)
        ' While the room is being dragged its points are not changed, and only the triangles are
        ' redrawn. The offset is applied once, in MoveEnd.
        Me.TriangleDraw()
    End Sub

    Public Overrides Function GetList() As String
        Return ActiveMainform1.getPolyLine_ObjList
    End Function

    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, dz As Double)
        ' Every point is shifted by the full offset. regenVertex and BBoxupdate then follow, so
        ' the drawn shape and the bounding box used by the fitting grid move with the points.
        For j = 0 To Me.Points.Count - 1
            Me.Points(j).Location.X = Me.Points(j).Location.X + dx
            Me.Points(j).Location.Y = Me.Points(j).Location.Y + dy
            Me.Points(j).Location.Z = Me.Points(j).Location.Z + dz
        Next
        Me.regenVertex()
        Me.BBoxupdate()
    End Sub

    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, rawcoord As Vector)

    End Sub

    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, rawcoord As Vector)

    End Sub

    ''' <summary>
    ''' MemberwiseClone copies field references, so ReDim gives the clone its own Points array. Each
    ''' Location is then rebuilt as a new Vector with copied coordinates and bulge, so moving the
    ''' clone leaves the original's points alone. Other reference fields, such as the triangles and
    ''' contours, are not rebuilt here and stay shared.
    ''' </summary>
    Public Overrides Sub Clone(ByRef Obj As Entity)
        Dim dd As New TesisatOda
        dd = MemberwiseClone()
        ReDim dd.Points(Me.Points.Count - 1)
        For j = 0 To Me.Points.Count - 1
            dd.Points(j).Location = New Vector
            dd.Points(j).Location.X = Me.Points(j).Location.X
            dd.Points(j).Location.Y = Me.Points(j).Location.Y
            dd.Points(j).Location.Z = Me.Points(j).Location.Z
            dd.Points(j).Bulge = Me.Points(j).Bulge

        Next
        Obj = dd
    End Sub

    Public Overrides Sub EkrandaCizim(Polypoints() As PolylineVertex, newMousePt As Vector)

    End Sub

    Public Overrides Sub Print(ByVal Gr As System.Drawing.Graphics, ByVal pen1 As Drawing.Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)

        ' Each point is scaled, then shifted by the pan offset, and Y is negated because GDI+ Y
        ' grows downward. For example, (10,5) with scale 2 and pan (4,6) maps to (16,-4). The
        ' segments are drawn straight, and bulge is not used.
        For i = 0 To Me.Points.Count - 2
            Dim startpointx As Single = Me.Points(i).Location.X * scale1.X - Panpt.X
            Dim startpointy As Single = Me.Points(i).Location.Y * scale1.Y - Panpt.Y
            Dim endpointx As Single = Me.Points(i + 1).Location.X * scale1.X - Panpt.X
            Dim endpointy As Single = Me.Points(i + 1).Location.Y * scale1.Y - Panpt.Y

            Gr.DrawLine(pen1, startpointx, -startpointy, endpointx, -endpointy)
        Next
        ' A closed room gets one more segment, from the last point back to the first.
        If Me.Closed = True Then
            Dim startpointx As Single = Me.Points(Me.Points.Count - 1).Location.X * scale1.X - Panpt.X
            Dim startpointy As Single = Me.Points(Me.Points.Count - 1).Location.Y * scale1.Y - Panpt.Y
            Dim endpointx As Single = Me.Points(0).Location.X * scale1.X - Panpt.X
            Dim endpointy As Single = Me.Points(0).Location.Y * scale1.Y - Panpt.Y

            Gr.DrawLine(pen1, startpointx, -startpointy, endpointx, -endpointy)
        End If
    End Sub

    Public Overrides Sub GetProperties(ByRef Prop As System.Collections.ArrayList)
        ' The order is fixed as colour index, layer, line type, line type scale and line weight.
        ' SetProperties reads back the same positions.
        Dim GeneralP As New System.Collections.ArrayList
        GeneralP.Add(Me._Color.Index)
        GeneralP.Add(Me.Layer)
        GeneralP.Add(Me.MyLineType)
        GeneralP.Add(Me.LinetypeScale)
        GeneralP.Add(Me._LineWeight)
        Prop = GeneralP
    End Sub

    Public Overrides Sub SetProperties(ByVal Prop As System.Collections.ArrayList)
        ' An entry equal to "*Varies*" leaves its field unchanged, and each of the five positions
        ' is checked on its own.
        If Prop(0).ToString <> "*Varies*" Then
            Me._Color.Index = Prop(0)
        End If
        If Prop(1).ToString <> "*Varies*" Then
            Me.Layer = Prop(1)
        End If
        If Prop(2).ToString <> "*Varies*" Then
            Me.MyLineType = Prop(2)
        End If
        If Prop(3).ToString <> "*Varies*" Then
            Me.LinetypeScale = Prop(3)
        End If
        If Prop(4).ToString <> "*Varies*" Then
            Me._LineWeight = Prop(4)
        End If
    End Sub

    Public Sub OdaDuvarParcala()

    End Sub

    ''' <summary>
    ''' The ReadOnly attribute only locks this value in the property grid, and code can still set it
    ''' through the setter.
    ''' </summary>
    <System.ComponentModel.DisplayName("Mekan Kategorisi"), System.ComponentModel.Category("Other"), System.ComponentModel.DefaultValue(""), System.ComponentModel.ReadOnly(True)> _
    Public Property MekanKategori() As String
        Get
            Return _OdaKategori
        End Get
        Set(ByVal value As String)
            _OdaKategori = value
        End Set
    End Property

    <System.ComponentModel.DisplayName("Oda Türü"), System.ComponentModel.Category("Other"), System.ComponentModel.DefaultValue(""), System.ComponentModel.ReadOnly(True)> _
     Public Property OdaTuru() As String
        Get
            Return _OdaTuru
        End Get
        Set(ByVal value As String)
            _OdaTuru = value
        End Set
    End Property


    <System.ComponentModel.DisplayName("Minimum Ayd. Şiddeti (Lüx)"), System.ComponentModel.Category("Other"), System.ComponentModel.DefaultValue(""), System.ComponentModel.ReadOnly(True)> _
      Public Property MinAydDuzeyi() As Integer
        Get
            Return _OdaMinimumAydSiddeti
        End Get
        Set(ByVal value As Integer)
            _OdaMinimumAydSiddeti = value
        End Set
    End Property

    ''' <summary>
    ''' Draw divides this count by the column count to get the number of rows, so a change shows on
    ''' the next draw.
    ''' </summary>
    <System.ComponentModel.DisplayName("Armatür Sayısı"), System.ComponentModel.Category("Armatür Yerleşimi"), System.ComponentModel.DefaultValue(""), System.ComponentModel.ReadOnly(False)> _
     Public Property armatur_sayisi() As Integer
        Get
            Return _armatur_sayisi
        End Get
        Set(ByVal value As Integer)
            _armatur_sayisi = value
        End Set
    End Property
    ''' <summary>
    ''' A value of 0 turns off the fitting grid in Draw, which also avoids dividing by zero there.
    ''' </summary>
    <System.ComponentModel.DisplayName("Kolon Sayısı"), System.ComponentModel.Category("Armatür Yerleşimi"), System.ComponentModel.DefaultValue(""), System.ComponentModel.ReadOnly(False)> _
     Public Property Armatur_kolon_say() As Integer
        Get
            Return _Armatur_kolon_say
        End Get
        Set(ByVal value As Integer)
            _Armatur_kolon_say = value
        End Set
    End Property
    ''' <summary>
    ''' Draw tests only for 0, so every other value gives the swapped layout.
    ''' </summary>
    <System.ComponentModel.DisplayName("Kolon yönü"), System.ComponentModel.Category("Armatür Yerleşimi"), System.ComponentModel.DefaultValue(""), System.ComponentModel.ReadOnly(False)> _
     Public Property Armatur_kolon_yerlesim() As Integer
        '0 başlangıcında yerleşim sorsulu yerleşim dı kolonlar x deki yerleşim noktaları y de olmak üzere yerleşim yapılsın yerleştirsin çizgi tabanlı yerleşim yaptırıyoruz, 
        '1 başlangıcındada kolonlar y deki yerleşim noktaları x de geçerek
        'yerleşsin tabii tabanda noktaları hesaplattırıyoruz
        Get
            Return _Armatur_kolon_yerlesim
        End Get
        Set(ByVal value As Integer)
            _Armatur_kolon_yerlesim = value
        End Set
    End Property

    Private caprazDesen() As Byte = New Byte() {&H81S, &H81S, &H81S, &H81S, &H42S, &H42S, &H42S, &H42S, &H24S, &H24S, &H24S, &H24S, &H18S, &H18S, &H18S, &H18S, _
        &H18S, &H18S, &H18S, &H18S, &H24S, &H24S, &H24S, &H24S, &H42S, &H42S, &H42S, &H42S, &H81S, &H81S, &H81S, &H81S, _
        &H81S, &H81S, &H81S, &H81S, &H42S, &H42S, &H42S, &H42S, &H24S, &H24S, &H24S, &H24S, &H18S, &H18S, &H18S, &H18S, _
        &H18S, &H18S, &H18S, &H18S, &H24S, &H24S, &H24S, &H24S, &H42S, &H42S, &H42S, &H42S, &H81S, &H81S, &H81S, &H81S, _
        &H81S, &H81S, &H81S, &H81S, &H42S, &H42S, &H42S, &H42S, &H24S, &H24S, &H24S, &H24S, &H18S, &H18S, &H18S, &H18S, _
        &H18S, &H18S, &H18S, &H18S, &H24S, &H24S, &H24S, &H24S, &H42S, &H42S, &H42S, &H42S, &H81S, &H81S, &H81S, &H81S, _
        &H81S, &H81S, &H81S, &H81S, &H42S, &H42S, &H42S, &H42S, &H24S, &H24S, &H24S, &H24S, &H18S, &H18S, &H18S, &H18S, _
        &H18S, &H18S, &H18S, &H18S, &H24S, &H24S, &H24S, &H24S, &H42S, &H42S, &H42S, &H42S, &H81S, &H81S, &H81S, &H81S}

    Private egikDesen() As Byte = New Byte() {&H80S, &H0S, &H80S, &H1S, &H40S, &H1S, &H40S, &H2S, &H20S, &H2S, &H20S, &H4S, &H10S, &H4S, &H10S, &H8S, _
        &H8S, &H8S, &H8S, &H10S, &H4S, &H10S, &H4S, &H20S, &H2S, &H20S, &H2S, &H40S, &H1S, &H40S, &H1S, &H80S, _
        &H0S, &H80S, &H1S, &H80S, &H1S, &H40S, &H2S, &H40S, &H2S, &H20S, &H4S, &H20S, &H4S, &H10S, &H8S, &H10S, _
        &H8S, &H8S, &H10S, &H8S, &H10S, &H4S, &H20S, &H4S, &H20S, &H2S, &H40S, &H2S, &H40S, &H1S, &H80S, &H1S, _
        &H80S, &H1S, &H80S, &H1S, &H40S, &H2S, &H40S, &H2S, &H20S, &H4S, &H20S, &H4S, &H10S, &H8S, &H10S, &H8S, _
        &H8S, &H10S, &H8S, &H10S, &H4S, &H20S, &H4S, &H20S, &H2S, &H40S, &H2S, &H40S, &H1S, &H80S, &H1S, &H80S, _
        &H1S, &H80S, &H1S, &H80S, &H2S, &H40S, &H2S, &H40S, &H4S, &H20S, &H4S, &H20S, &H8S, &H10S, &H8S, &H10S, _
        &H10S, &H8S, &H10S, &H8S, &H20S, &H4S, &H20S, &H4S, &H40S, &H2S, &H40S, &H2S, &H80S, &H1S, &H80S, &H1S}
    Private yardimciListe As New System.Collections.ArrayList

    ''' <summary>
    ''' This array is passed to glPolygonStipple in Draw, which reads 128 bytes as a 32 by 32 bit
    ''' mask for the fill of an unselected room.
    ''' </summary>
    Private taramaDeseni() As Byte = New Byte() {&H80S, &H0S, &H80S, &H1S, &H0S, &H0S, &H0S, &H0S, &H20S, &H2S, &H20S, &H4S, &H0S, &H0S, &H0S, &H0S, _
        &H8S, &H8S, &H8S, &H10S, &H0S, &H0S, &H0S, &H0S, &H2S, &H20S, &H2S, &H40S, &H0S, &H0S, &H0S, &H0S, _
        &H0S, &H80S, &H1S, &H80S, &H0S, &H0S, &H0S, &H0S, &H2S, &H20S, &H4S, &H20S, &H0S, &H0S, &H0S, &H0S, _
        &H8S, &H8S, &H10S, &H8S, &H0S, &H0S, &H0S, &H0S, &H20S, &H2S, &H40S, &H2S, &H0S, &H0S, &H0S, &H0S, _
        &H0S, &H1S, &H80S, &H1S, &H40S, &H0S, &H0S, &H0S, &H0S, &H4S, &H20S, &H4S, &H10S, &H0S, &H0S, &H0S, _
        &H0S, &H10S, &H8S, &H10S, &H4S, &H0S, &H0S, &H0S, &H0S, &H40S, &H2S, &H40S, &H1S, &H0S, &H0S, &H0S, _
        &H1S, &H0S, &H1S, &H80S, &H0S, &H40S, &H0S, &H0S, &H4S, &H0S, &H4S, &H20S, &H0S, &H10S, &H0S, &H0S, _
        &H10S, &H0S, &H10S, &H8S, &H0S, &H4S, &H0S, &H0S, &H40S, &H0S, &H40S, &H2S, &H0S, &H1S, &H0S, &H0S}


End Class
