' Holds one conductor's load and temperature tables, solves the tension for a span, and turns it
' into two parabola coefficients that are drawn as a curve. The constructor sets the region and
' span, then fills the tables through IletkenOzellikleriniAyarla, then calls regen. regen goes
' through Get_Param, Get_Pn and Get_Tn into the cubic solver Tn, and stores the results in
' MaxParabol and MinParabol. drawalt (OpenGL) and Print (GDI+) only read those two fields, so
' regen must run again whenever the conductor, region, span or special temperature changes.
Imports System.Drawing
Imports Tao.OpenGl

Public Class Enhsablon
    Inherits Entity
    ' Number formats the load and sag results are rounded with.
    Private Const ndöküm As String = "ndöküm"
    Private Const ł As String = "ł"

    Public mesnet_zincir As Integer
    Public Origin As Vector

    'tipe hakimdir
    Public MyParam As Tn_Param

    'iletkene hakimdir
    Public Name As String
    Public iletkenTipi As iletkentip
    Public D As Double
    Public S As Double
    Public P0 As Double
    Public NK As Integer
    Public k As Double
    Public IEi As Double
    Public IEs As Double
    Public Wi As Double  'rüzgar yükü ai
    Public tmax As Double
    Public ZM As Integer
    Public ZM_1bolge As Integer
    ''' <summary>
    ''' Pbuz, Sizaklik_Min, Sizaklik_Max and akr hold five entries each, indexed by region number
    ''' minus one (0 to 4). Pruz holds three entries, read by Pn_Mode 1 to 3 in Get_Pn.
    ''' </summary>
    Public Pbuz(4) As Double
    Public Pruz(2) As Double
    Public Sizaklik_Min(4) As Double
    Public Sizaklik_Max(4) As Double
    Public akr(4) As Double

    ''' <summary>
    ''' Both are written only by regen and read by Print and drawalt. They are the coefficients
    ''' divided by (a_ort/2)^2 * 1000.
    ''' </summary>
    Public MaxParabol As Double
    Public MinParabol As Double

    '*********************ANA PARAMETRELER
    Public bolgeno As Integer
    Public a_ort As Double
    Public minimum_egri_katsayisi As Double   'parabol csformunda düsey olcekten bagimsiz katsayi
    Public maximum_egri_katsayisi As Double   'parabol csformunda düsey olcekten bagimsiz katsayi
    Public MyA As Double
    Public MyB As Double
    ''' <summary>
    ''' drawalt reads MyL as the plotted span a. The constructor sets it to 400, after regen has
    ''' run.
    ''' </summary>
    Public MyL As Double
    Public MyL0 As Double

    ''' <summary>
    ''' When ozelSablon is 1, regen replaces the maximum-case temperature with ozel_sicaklik.
    ''' </summary>
    Public ozelSablon As Integer
    Public ozel_sicaklik As Double
    Public Ozel_MaxParabol As Double
    Public Ozel_MinParabol As Double

    ''' <summary>
    ''' These values are the same as the Pn_Mode cases of Get_Pn and Get_Pn2: 0 is bare P0, 1 to 3
    ''' are the three Pruz entries, 4 adds Pbuz once and 5 adds it twice.
    ''' </summary>
    Public Const Buz0Ruzgar0 As Integer = 0
    Public Const Ruzgar100 As Integer = 1
    Public Const Ruzgar70 As Integer = 2
    Public Const Ruzgar42 As Integer = 3
    Public Const Buz100 As Integer = 4
    Public Const Buz200 As Integer = 5

    ''' <summary>
    ''' These are zero-based region indices, the same as the Location argument of Get_Param and the
    ''' Bolge argument of Get_Sehim and t_max.
    ''' </summary>
    Public Const Bolge1 As Integer = 0
    Public Const Bolge2 As Integer = 1
    Public Const Bolge3 As Integer = 2
    Public Const Bolge4 As Integer = 3
    Public Const Bolge5 As Integer = 4

    ''' <summary>
    ''' Values 0 to 4 line up with the Kablo cases of Get_Sehim.
    ''' </summary>
    Public Const awg3 As Integer = 0
    Public Const raven As Integer = 1
    Public Const pigeon As Integer = 2
    Public Const partridge As Integer = 3
    Public Const hawk As Integer = 4


    Public Sub New()

    End Sub
    ''' <summary>
    ''' The order matters. bolgeno must be set before IletkenOzellikleriniAyarla, because that
    ''' method picks tmax from the region. The tables must be filled before regen, because regen
    ''' indexes them by bolgeno - 1. A bolgeno outside 1 to 5 makes those array reads throw.
    ''' </summary>
    Public Sub New(ID As Integer, Origin As Vector, LayerName As Layers, colors As AciColor, lineweight1 As LineWeight, iletkentipi As iletkentip, Bolgeno1 As Integer, a_ort1 As Double, yatayolcek1 As Double, dikeyolcek1 As Double, mesnet_zincir1 As Integer)
        Me.[Type] = 49
        Me.ID = ID
        Me.Origin = Origin
        Me._Layer = LayerName
        Me._Color = colors
        Me._LineTypeScale = ActiveDoc1.Settings.CizgiTipiOlcegi
        Me._LineWeight = lineweight1
        Me.iletkenTipi = iletkentipi
        Me.bolgeno = Bolgeno1
        Me.a_ort = a_ort1
        IletkenOzellikleriniAyarla(iletkentipi, Me)
        Me.mesnet_zincir = mesnet_zincir1

        Me.regen()

        MyA = 24
        MyB = 24
        MyL = 400 'mesafe
        MyL0 = 0  'kaç metre sonra baslayacak
        InitEntity(Me)
    End Sub

    ''' <summary>
    ''' This draws a drag preview at the shifted origin, then puts the origin back in Finally, even
    ''' if drawing throws. Only MoveEnd changes the stored position.
    ''' </summary>
    Public Overrides Sub Move(dx As Double, dy As Double, dz As Double)
        Origin.X += dx
        Origin.Y += dy
        Try
            drawalt()
        Finally
            Origin.X -= dx
            Origin.Y -= dy
        End Try
    End Sub

    Public Overrides Sub MoveEnd(dx As Double, dy As Double, dz As Double)
        Origin.X += dx
        Origin.Y += dy
    End Sub

    Public Overrides Sub Mirror(p1 As Vector, p2 As Vector)

    End Sub

    Public Overrides Sub MirrorEnd(p1 As Vector, p2 As Vector)

    End Sub

    Public Overrides Sub Rotate(p1 As Vector, EksenPt2 As Vector, Aci As Double)

    End Sub

    Public Overrides Sub RotateEnd(p1 As Vector, EksenPt2 As Vector, Aci As Double)

    End Sub

    Public Overrides Sub ScaleEnd(p1 As Vector, sFactor As Vector)

    End Sub

    Public Overrides Sub Draw()

    End Sub

    ''' <summary>
    ''' MemberwiseClone is shallow, so the clone shares the Pbuz, Pruz, Sizaklik and akr arrays with
    ''' this instance. Writing into an element of one changes the other.
    ''' </summary>
    Public Overrides Sub Clone(ByRef Obj As Entity)
        Obj = DirectCast(Me.MemberwiseClone(), Enhsablon)
    End Sub

    Public Overrides Sub GetProperties(ByRef Prop As ArrayList)

    End Sub

    Public Overrides Sub SetProperties(Prop As ArrayList)

    End Sub

    ''' <summary>
    ''' Draws 301 points, for tt from -150 to 150, as a polyline in screen space. Myscale_X and
    ''' Myscale_Y are Object, so the multiplications below are late-bound.
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        Dim myscale_Y As Object = ActiveMainform1.ActiveView.Myscale_Y
        Dim Myscale_X As Object = ActiveMainform1.ActiveView.Myscale_X
        Dim parabol As New List(Of PointF)

        ' fark is the vertical offset between the two curves. For example, MaxParabol 3e-6 and
        ' MinParabol 1e-6 give fark = 2.
        Dim fark As Double = MaxParabol * 1000000 - MinParabol * 1000000

        For tt As Integer = -150 To 150
            Dim LL = MaxParabol * 1000 * (tt ^ 2) + fark 'LL düsey

            Dim px As Single = (tt * Myscale_X) * scale1.X + Origin.X - Panpt.X
            Dim py As Single = (LL * myscale_Y) * scale1.Y + Origin.Y - Panpt.Y
            ' The y value is negated because GDI+ y grows downward, while the drawing's y grows
            ' upward.
            parabol.Add(New PointF(px, -py))
        Next

        Gr.DrawLines(pen1, parabol.ToArray)
    End Sub

    Public Overrides Sub LineWeightUpdate()

    End Sub

    ''' <summary>
    ''' The box is a fixed 200 by 200 square centred on Origin. It does not depend on the span or
    ''' the curve.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        BOundingBox.X = Origin.X - 100
        BOundingBox.Y = Origin.Y - 100
        BOundingBox.Width = 200
        BOundingBox.Height = 200
    End Sub

    Public Overrides Sub EkrandaCizim(PolyPoints As PolylineVertex(), newMousePt As Vector)

    End Sub

    ''' <summary>
    ''' Computes two coefficients with the form Pn * a_ort^2 / (8 * Tn), the same formula as Fn. The
    ''' minimum one uses the bare conductor at the region's lowest temperature. The maximum one uses
    ''' the ice load at -5.
    ''' </summary>
    Public Overrides Sub regen()

        ' Location is bolgeno - 1, Pn_Mode 0 gives bare P0, and E_Mode 0 gives IEs. For example,
        ' bolgeno 3 uses Sizaklik_Min(2) = -25.
        MyParam = Get_Param(Me, bolgeno - 1, 0, 0)

        Dim TnDegeri = Get_Tn(Me, MyParam, Sizaklik_Min(bolgeno - 1), a_ort)
        Me.minimum_egri_katsayisi = MyParam.Pn * a_ort ^ 2 / (8 * TnDegeri)

        ' Pn_Mode 4 is P0 plus Pbuz for the region. For region index 0, Get_Param ignores Pn_Mode
        ' and keeps P0, so region 1 has no ice term.
        MyParam = Get_Param(Me, bolgeno - 1, 4, 0)
        Dim maximum_nitelik_temp = -5

        ' For region 1 the maximum case uses Sizaklik_Max(0) instead of -5; this is 50 for every
        ' conductor type filled in this class.
        If bolgeno = 1 Then maximum_nitelik_temp = Sizaklik_Max(bolgeno - 1)

        ' Get_Tn takes the temperature as Integer, so a fractional ozel_sicaklik is rounded when
        ' it is passed.
        If ozelSablon = 1 Then maximum_nitelik_temp = ozel_sicaklik

        TnDegeri = Get_Tn(Me, MyParam, maximum_nitelik_temp, a_ort)
        maximum_egri_katsayisi = MyParam.Pn * a_ort ^ 2 / (8 * TnDegeri)

        Dim L1 As Integer = 400

        ' Multiplying by 100000 / L1 and then by L1 / 100000 leaves MaxParabol equal to the
        ' coefficient / ((a_ort/2)^2 * 1000), up to floating-point rounding.
        Me.MaxParabol = maximum_egri_katsayisi / ((a_ort / 2) ^ 2 * 1000) * 100000 / (L1)
        Me.MinParabol = minimum_egri_katsayisi / ((a_ort / 2) ^ 2 * 1000) * 100000 / L1
        Me.MaxParabol = Me.MaxParabol * (L1) / 100000
        Me.MinParabol = Me.MinParabol * (L1) / 100000

        ' Rebuilds both coefficients from the parabola values, so the fields and the coefficients
        ' stay consistent.
        Me.maximum_egri_katsayisi = Me.MaxParabol * (a_ort / 2) ^ 2 * 1000
        Me.minimum_egri_katsayisi = Me.MinParabol * (a_ort / 2) ^ 2 * 1000

    End Sub

    ''' <summary>
    ''' Draws the curve in local coordinates, with the left support at x 0 and height MyA, and the
    ''' right support at x a. The vertex sits at x1. A 0.6 dip in the line marks the lowest point.
    ''' </summary>
    Public Overrides Sub drawalt()

        ' Every exit pops this matrix, the early return included, so the OpenGL matrix stack stays
        ' balanced.
        Gl.glPushMatrix()
        Gl.glTranslated(Origin.X, Origin.Y, Origin.Z)
        Dim myscale_Y As Object = ActiveMainform1.ActiveView.Myscale_Y
        Dim Myscale_X As Object = ActiveMainform1.ActiveView.Myscale_X


        Dim LL As Single = MaxParabol * 1000
        ' These locals hide the MyA and MyB fields for the rest of the method. With both at 12, h
        ' is 0, so x1 is a / 2. For a positive span, only the middle branch then runs.
        Dim MyA As Double = 12
        Dim MyB As Double = 12
        Dim a As Double = MyL
        Dim h As Double = MyB - MyA
        ' maximum_egri_katsayisi is Pn * a_ort^2 / (8 * Tn), so x works out to Tn / Pn.
        Dim x As Double = (a_ort ^ 2 / (8 * maximum_egri_katsayisi))
        ' x1 is the vertex distance from the left support. It moves away from midspan a/2 by h * x
        ' / a when the support heights differ.
        Dim x1 As Double = a / 2 - ((h * x) / a)
        Dim dx1f As Double = a / 2
        Dim dxf As Double = (h * x) / a

        ' A zero span draws nothing. With a = 0, x1 above is already NaN or infinite, since
        ' dividing doubles by zero does not throw.
        If a = 0 Then
            Gl.glPopMatrix()
            Exit Sub
        End If


        Dim aset As New ArrayList

        ' yN is the rise from the vertex to the left support. LLL then puts the vertex so that x0
        ' = -x1 lands exactly at height MyA.
        Dim yN = LL * x1 * x1

        Dim LLL = MyA - yN

        Dim lll2 As Double = 0 * Myscale_X

        Gl.glLineWidth(2)
        Dim ylast As Double = 1000000000000

        Dim YS = 0.0

        'sol bolge
        If (x1 < 0) And (x1 < a) Then
            ' This branch is for a vertex left of the left support. The off-span stretch is drawn
            ' with line stippling; the span itself is redrawn solid from plot x 0 (x0 = -x1) to
            ' plot x a (x0 = a - x1).
            Gl.glEnable(Gl.GL_LINE_STIPPLE)
            Gl.glBegin(Gl.GL_LINE_STRIP)
            For x0 As Double = x1 To -1
                YS = LL * x0 * x0 + LLL
                If YS < ylast Then
                    ylast = YS
                End If
                Gl.glVertex3f((x0 + x1) * Myscale_X + lll2, YS * myscale_Y, 0)
            Next

            Gl.glVertex3f((0.0 + x1) * Myscale_X + lll2, (YS - 0.6) * myscale_Y, 0)
            Gl.glVertex3f((1.0 + x1) * Myscale_X + lll2, YS * myscale_Y, 0)

            For x0 As Double = 1 To -x1 Step 1
                YS = LL * x0 * x0 + LLL
                If YS < ylast Then
                    ylast = YS
                End If
                Gl.glVertex3f((x0 + x1) * Myscale_X + lll2, YS * myscale_Y, 0)
            Next

            Gl.glEnd()
            Gl.glDisable(Gl.GL_LINE_STIPPLE)
            Gl.glBegin(Gl.GL_LINE_STRIP)
            For x0 As Double = -x1 To a - x1
                YS = LL * x0 * x0 + LLL
                If YS < ylast Then
                    ylast = YS
                End If
                Gl.glVertex3f((x0 + x1) * Myscale_X + lll2, YS * myscale_Y, 0)
            Next

            Gl.glEnd()
        End If

        'sag bolge duz 
        If (x1 > 0) And (x1 < a) Then
            ' This branch is for a vertex inside the span. It steps by 1 from the left support to
            ' the vertex, adds the marker, then steps on to the right support.
            Gl.glBegin(Gl.GL_LINE_STRIP)

            For x0 As Double = -x1 To -1 Step 1
                YS = LL * x0 * x0 + LLL
                If YS < ylast Then
                    ylast = YS
                End If
                Gl.glVertex3f((x0 + x1) * Myscale_X + lll2, YS * myscale_Y, 0)
            Next
            ' These two vertices make the 0.6 notch at the vertex, drawn with the last YS of the
            ' left loop.
            Gl.glVertex3f((-1.0 + x1) * Myscale_X + lll2, YS * myscale_Y, 0)
            Gl.glVertex3f((0.0 + x1) * Myscale_X + lll2, (YS - 0.6) * myscale_Y, 0)

            For x0 As Double = 1 To a - x1 Step 1
                YS = LL * x0 * x0 + LLL
                If YS < ylast Then
                    ylast = YS
                End If
                Gl.glVertex3f((x0 + x1) * Myscale_X + lll2, YS * myscale_Y, 0)
            Next

            ' A Double loop with Step 1 can stop short of a - x1 when x1 is fractional, so the
            ' right support is added exactly. For a = 400 and x1 = 200, it repeats the point at
            ' 200.
            YS = LL * (a - x1) ^ 2 + LLL
            If YS < ylast Then
                ylast = YS
            End If
            Gl.glVertex3f((a - x1 + x1) * Myscale_X + lll2, YS * myscale_Y, 0)
            Gl.glEnd()

        End If

        'ortadan sonra
        If x1 > a Then
            ' This branch is for a vertex past the right support. When x1 is exactly 0 or exactly
            ' a, none of the three branches draws anything.
            Gl.glEnable(Gl.GL_LINE_STIPPLE)
            Gl.glBegin(Gl.GL_LINE_STRIP)
            For x0 As Double = a - x1 To -1 Step 1
                YS = LL * x0 * x0 + LLL
                If YS < ylast Then
                    ylast = YS
                End If
                Gl.glVertex3f((x0 + x1) * Myscale_X + lll2, YS * myscale_Y, 0)
            Next
            Gl.glVertex3f((0.0 + x1) * Myscale_X + lll2, (YS - 0.6) * myscale_Y, 0)
            Gl.glVertex3f((1.0 + x1) * Myscale_X + lll2, YS * myscale_Y, 0)
            Gl.glEnd()
            Gl.glDisable(Gl.GL_LINE_STIPPLE)
            Gl.glBegin(Gl.GL_LINE_STRIP)


            ' Plot x is x0 + x1, so this strip always spans 0 to a.
            For x0 As Double = -x1 To a - x1 Step 1
                YS = LL * x0 * x0 + LLL
                If YS < ylast Then
                    ylast = YS
                End If
                Gl.glVertex3f((x0 + x1) * Myscale_X + lll2, YS * myscale_Y, 0)
            Next
            Gl.glEnd()
        End If

        Gl.glLineWidth(1)

        Gl.glPopMatrix()

    End Sub

    Public Overrides Sub MoveGrip(GripNo As Integer, Pt As Vector, rawcoord As Vector)

    End Sub
    Public Overrides Sub MoveGripEnd(GripNo As Integer, Pt As Vector, rawcoord As Vector)

    End Sub

    Public Overrides Function GetList() As String
        Return ObjDictionary.ObjTxt_EnhSablonLisT
    End Function

    ''' <summary>
    ''' Each Case writes literal values for one conductor type. Any other iletkentip leaves every
    ''' field and array element at zero. Each Pbuz(i) equals the matching Buzfactor(i) * Sqrt(D) in
    ''' Get_Pn2. For example, Hawk gives 0.2 * Sqrt(21.8) = 0.9338.
    ''' </summary>
    Private Sub IletkenOzellikleriniAyarla(ByVal tip As iletkentip, ByRef iletken As Enhsablon)
        With iletken

            Select Case tip

                Case iletkentip.Hawk

                    .Name = ObjDictionary.Txt_Hawk
                    .D = 21.8
                    .S = 281.1
                    .IEi = 6200
                    .IEs = 8000
                    .k = 1.89E-05
                    .NK = 8820
                    .P0 = 0.9749
                    .tmax = 2248.8
                    .ZM = 8
                    .ZM_1bolge = 8
                    .Wi = 1.1554 'rüzgar yükü ai

                    .Pbuz(0) = 0
                    .Pbuz(1) = 0.9338
                    .Pbuz(2) = 1.4007
                    .Pbuz(3) = 2.3345
                    .Pbuz(4) = 5.6029

                    .Pruz(0) = 1.5117
                    .Pruz(1) = 1.2667
                    .Pruz(2) = 1.0889

                    .Sizaklik_Min(0) = -10      ' Ocak icin asagi cekilirse en kötü durum
                    .Sizaklik_Min(1) = -15
                    .Sizaklik_Min(2) = -25
                    .Sizaklik_Min(3) = -30
                    .Sizaklik_Min(4) = -30

                    .Sizaklik_Max(0) = 50       ' Bölge nin en depe noktası
                    .Sizaklik_Max(1) = 45       ' Bölge nin en depe noktası
                    .Sizaklik_Max(2) = 40       ' Bölge nin en depe noktası
                    .Sizaklik_Max(3) = 40       ' Bölge nin en depe noktası
                    .Sizaklik_Max(4) = 40       ' Bölge nin en depe noktası

                    .akr = {160.56, 92.29, 98.87, 75.72, 36.81}
                Case iletkentip.Partridge

                    .Name = ObjDictionary.Txt_Partridge
                    .D = 16.28
                    .S = 156.86
                    .IEi = 6200
                    .IEs = 7700
                    .k = 1.89E-05
                    .NK = 5100
                    .P0 = 0.5438
                    .tmax = 1729.2
                    .ZM = 11
                    .ZM_1bolge = 11
                    .Wi = 0.8628 'rüzgar yükü ai

                    .Pbuz(0) = 0
                    .Pbuz(1) = 0.807
                    .Pbuz(2) = 1.2105
                    .Pbuz(3) = 2.0174
                    .Pbuz(4) = 4.8418

                    .Pruz(0) = 1.021
                    .Pruz(1) = 0.8138
                    .Pruz(2) = 0.6548

                    .Sizaklik_Min(0) = -10      ' Ocak icin asagi cekilirse en kötü durum
                    .Sizaklik_Min(1) = -15
                    .Sizaklik_Min(2) = -25
                    .Sizaklik_Min(3) = -30
                    .Sizaklik_Min(4) = -30

                    .Sizaklik_Max(0) = 50       ' Bölge nin en depe noktası
                    .Sizaklik_Max(1) = 45       ' Bölge nin en depe noktası
                    .Sizaklik_Max(2) = 40       ' Bölge nin en depe noktası
                    .Sizaklik_Max(3) = 40       ' Bölge nin en depe noktası
                    .Sizaklik_Max(4) = 40       ' Bölge nin en depe noktası

                    .akr = {165, 94, 98, 73, 34.54}
                Case iletkentip.Raven
                    .Name = ObjDictionary.Txt_Raven
                    .D = 10.11
                    .S = 62.44
                    .IEi = 6500
                    .IEs = 8000
                    .k = 1.91E-05
                    .NK = 1940
                    .P0 = 0.2162
                    .tmax = 686.18
                    .ZM = 11
                    .ZM_1bolge = 11
                    .Wi = 0.643 'rüzgar yükü ai

                    .Pbuz(0) = 0
                    .Pbuz(1) = 0.6359
                    .Pbuz(2) = 0.9539
                    .Pbuz(3) = 1.5898
                    .Pbuz(4) = 3.8155

                    .Pruz(0) = 0.67832
                    .Pruz(1) = 0.4992
                    .Pruz(2) = 0.3458

                    .Sizaklik_Min(0) = -10      ' Ocak icin asagi cekilirse en kötü durum
                    .Sizaklik_Min(1) = -15
                    .Sizaklik_Min(2) = -25
                    .Sizaklik_Min(3) = -30
                    .Sizaklik_Min(4) = -30

                    .Sizaklik_Max(0) = 50       ' Bölge nin en depe noktası
                    .Sizaklik_Max(1) = 45       ' Bölge nin en depe noktası
                    .Sizaklik_Max(2) = 40       ' Bölge nin en depe noktası
                    .Sizaklik_Max(3) = 40       ' Bölge nin en depe noktası
                    .Sizaklik_Max(4) = 40       ' Bölge nin en depe noktası

                    .akr = {56.38, 57.15, 10.97, 40.97, 18.25}
                Case iletkentip.Swallow
                    .Name = ObjDictionary.Txt_Swallow
                    .D = 7.14
                    .S = 31.14
                    .IEi = 6500
                    .IEs = 8000
                    .k = 1.92E-05
                    .NK = 1023
                    .P0 = 0.1078
                    .tmax = 342.54
                    .ZM = 11
                    .ZM_1bolge = 11
                    .Wi = 0.377 'rüzgar yükü ai

                    .Pbuz(0) = 0
                    .Pbuz(1) = 0.5344
                    .Pbuz(2) = 0.8016
                    .Pbuz(3) = 1.336
                    .Pbuz(4) = 3.2065

                    .Pruz(0) = 0.392
                    .Pruz(1) = 0.285
                    .Pruz(2) = 0.192

                    .Sizaklik_Min(0) = -10      ' Ocak icin asagi cekilirse en kötü durum
                    .Sizaklik_Min(1) = -15
                    .Sizaklik_Min(2) = -25
                    .Sizaklik_Min(3) = -30
                    .Sizaklik_Min(4) = -30

                    .Sizaklik_Max(0) = 50       ' Bölge nin en depe noktası
                    .Sizaklik_Max(1) = 45       ' Bölge nin en depe noktası
                    .Sizaklik_Max(2) = 40       ' Bölge nin en depe noktası
                    .Sizaklik_Max(3) = 40       ' Bölge nin en depe noktası
                    .Sizaklik_Max(4) = 40       ' Bölge nin en depe noktası

                    .akr = {75.57, 36.72, 36.43, 25.53, 11.1}
                Case iletkentip.Pigeon
                    .Name = ObjDictionary.Txt_Pigeon
                    .D = 12.75
                    .S = 99.3
                    .IEi = 6500
                    .IEs = 8000
                    .k = 1.91E-05
                    .NK = 3030
                    .P0 = 0.3439
                    .tmax = 1091.53
                    .ZM = 11
                    .ZM_1bolge = 11
                    .Wi = 0.7433 'rüzgar yükü ai

                    .Pbuz(0) = 0
                    .Pbuz(1) = 0.7141
                    .Pbuz(2) = 1.0712
                    .Pbuz(3) = 1.7853
                    .Pbuz(4) = 4.2848

                    .Pruz(0) = 0.8186
                    .Pruz(1) = 0.6232
                    .Pruz(2) = 0.4637

                    .Sizaklik_Min(0) = -10      ' Ocak icin asagi cekilirse en kötü durum
                    .Sizaklik_Min(1) = -15
                    .Sizaklik_Min(2) = -25
                    .Sizaklik_Min(3) = -30
                    .Sizaklik_Min(4) = -30

                    .Sizaklik_Max(0) = 50       ' Bölge nin en depe noktası
                    .Sizaklik_Max(1) = 45       ' Bölge nin en depe noktası
                    .Sizaklik_Max(2) = 40       ' Bölge nin en depe noktası
                    .Sizaklik_Max(3) = 40       ' Bölge nin en depe noktası
                    .Sizaklik_Max(4) = 40       ' Bölge nin en depe noktası

                    .akr = {137.25, 73.9, 76.18, 55.63, 25.31}
            End Select
        End With

        ' This overwrites the tmax literal from the Case above with ZM * S. For Hawk that is 8 *
        ' 281.1 = 2248.8, but the Partridge literal 1729.2 becomes 11 * 156.86 = 1725.46.
        Me.tmax = Me.ZM * S
        If Me.bolgeno = 1 Then
            tmax = Me.ZM_1bolge * S
        End If
    End Sub

    Public Sub Pn_buz(ByVal Mycable As Enhsablon, ByVal Location As Integer, ByVal Buz As Integer)

    End Sub
    ''' <summary>
    ''' Reads the load from the tables. Location only matters for modes 4 and 5. A mode outside 0 to
    ''' 5 returns 0.
    ''' </summary>
    Public Function Get_Pn(ByVal Mycable As Enhsablon, ByVal Location As Integer, ByVal Pn_Mode As Integer) As Double
        Select Case Pn_Mode
            Case 0
                Get_Pn = Mycable.P0
            Case 1
                Get_Pn = Mycable.Pruz(0)
            Case 2
                Get_Pn = Mycable.Pruz(1)
            Case 3
                Get_Pn = Mycable.Pruz(2)
            Case 4
                Get_Pn = Mycable.Pbuz(Location) + Mycable.P0
            Case 5
                Get_Pn = Mycable.Pbuz(Location) * 2 + Mycable.P0
        End Select

    End Function


    ''' <summary>
    ''' Computes the same loads from P0, Wi and D instead of the tables. For Hawk, mode 1 gives
    ''' Sqrt(0.9749^2 + 1.1554^2) = 1.5117, which matches Pruz(0). Format returns a String, which is
    ''' converted back to Double on return.
    ''' </summary>
    Public Function Get_Pn2(ByVal Mycable As Enhsablon, ByVal Location As Integer, ByVal Pn_Mode As Integer) As Double
        Dim Buzfactor = New Double() {0, 0.2, 0.3, 0.5, 1.2}
        Select Case Pn_Mode
            Case 0
                Get_Pn2 = Mycable.P0

            Case 1
                Get_Pn2 = Format(Math.Sqrt((Mycable.P0 ^ 2 + Mycable.Wi ^ 2)), ndöküm)
            Case 2
                Get_Pn2 = Format(Math.Sqrt((Mycable.P0 ^ 2 + (0.7 * Mycable.Wi) ^ 2)), ndöküm)
            Case 3
                Get_Pn2 = Format(Math.Sqrt((Mycable.P0 ^ 2 + (0.42 * Mycable.Wi) ^ 2)), ndöküm)
            Case 4
                ' Mode 4 for Hawk at Location 1 gives 0.9749 + 0.2 * Sqrt(21.8), which is about
                ' 1.9087.
                Get_Pn2 = Format(Mycable.P0 + Buzfactor(Location) * Math.Sqrt(Mycable.D), ndöküm)
            Case 5
                Get_Pn2 = Format(Mycable.P0 + 2 * Buzfactor(Location) * Math.Sqrt(Mycable.D), ndöküm)
        End Select
    End Function

    ''' <summary>
    ''' T1 and P1 describe the starting state, and Pn is the load of the state Tn solves for. E is
    ''' chosen by Get_Param.
    ''' </summary>
    Public Structure Tn_Param
        Public T1 As Integer
        Public Pn As Double
        Public P1 As Double
        Public E As Double
    End Structure

    Public Structure Sh_Param
        Public T1 As Integer
        Public Mode As Integer
    End Structure
    Public Structure MyTravers
        Public FirstP As Double()
        Public SecondP As Double()
        Public ThirtP As Double()
        Public Name As String
        Public isC As Boolean
        Public T_Schema As Integer
        Public iz_len As Double
    End Structure
    Public Structure Alfaalfai
        Public alfa42 As Double
        Public alfai42 As Double
        Public alfa70 As Double
        Public alfai70 As Double
    End Structure
    '''''hava bilgileri
    '***Pn ve Wi zaten iletkeni var

    '***TMAX iletkendedir
    '***T1 zaten değneğin içinde

    Public Function Get_Param(ByVal Mycable As Enhsablon, ByVal Location As Integer, ByVal Pn_Mode As Integer, ByVal E_Mode As Integer) As Tn_Param

        ' Starting from Nothing means a Location outside 0 to 4 returns zero T1, P1 and Pn, with
        ' only E set.
        Get_Param = Nothing
        Select Case Location
            ' Region index 0 starts from the wind load Pruz(0) at 5 degrees. Pn stays bare P0
            ' whatever Pn_Mode is.
            Case 0
                Get_Param.P1 = Get_Pn(Mycable, Location, 1)  'rüzgarlı başlangıç
                Get_Param.T1 = 5
                Get_Param.Pn = Get_Pn(Mycable, Location, 0)
            ' Region indices 1 to 4 start from the ice load at -5 degrees, and Pn follows Pn_Mode.
            Case 1
                Get_Param.P1 = Get_Pn(Mycable, Location, 4)
                Get_Param.T1 = -5
                Get_Param.Pn = Get_Pn(Mycable, Location, Pn_Mode)
            Case 2
                Get_Param.P1 = Get_Pn(Mycable, Location, 4)
                Get_Param.T1 = -5
                Get_Param.Pn = Get_Pn(Mycable, Location, Pn_Mode)
            Case 3
                Get_Param.P1 = Get_Pn(Mycable, Location, 4)
                Get_Param.T1 = -5
                Get_Param.Pn = Get_Pn(Mycable, Location, Pn_Mode)
            Case 4
                Get_Param.P1 = Get_Pn(Mycable, Location, 4)
                Get_Param.T1 = -5
                Get_Param.Pn = Get_Pn(Mycable, Location, Pn_Mode)
        End Select

        ' Only E_Mode 1 selects IEi. Every other value selects IEs.
        If E_Mode = 1 Then
            Get_Param.E = Mycable.IEi
        Else
            Get_Param.E = Mycable.IEs
        End If

    End Function
    ''' <summary>
    ''' Returns a starting temperature and a Pn_Mode for each Kablo and Bolge index. A combination
    ''' that is not listed returns T1 0 and Mode 0.
    ''' </summary>
    Public Function Get_Sehim(ByVal Kablo As Integer, ByVal Bolge As Integer) As Sh_Param
        Get_Sehim = Nothing
        Select Case Kablo
            Case 0, 1

                Select Case Bolge

                    Case 0
                        Get_Sehim.T1 = 5
                        Get_Sehim.Mode = 1 ' Rüzgar
                    Case 1, 2, 3, 4
                        Get_Sehim.T1 = -5
                        Get_Sehim.Mode = 4 'Buz
                End Select

            Case 2, 3
                Select Case Bolge

                    Case 0
                        Get_Sehim.T1 = 50
                        Get_Sehim.Mode = 0


                    Case 1
                        Get_Sehim.T1 = 45
                        Get_Sehim.Mode = 0


                    Case 2, 3, 4
                        Get_Sehim.T1 = -5
                        Get_Sehim.Mode = 4 'Buz

                End Select
            Case 4
                Select Case Bolge

                    Case 0
                        Get_Sehim.T1 = 50
                        Get_Sehim.Mode = 0
                    Case 1
                        Get_Sehim.T1 = 45
                        Get_Sehim.Mode = 0
                    Case 2, 3, 4
                        Get_Sehim.T1 = 40
                        Get_Sehim.Mode = 0
                End Select
        End Select

    End Function
    ''' <summary>
    ''' The region test reads this instance's bolgeno, not TCable's. For region 1 it uses ZM_1bolge
    ''' * S instead of TCable.tmax.
    ''' </summary>
    Public Function Get_Tn(ByVal TCable As Enhsablon, ByVal TParam As Tn_Param, ByVal t As Integer, ByVal a As Double) As Double
        Dim tmax_Temp = TCable.tmax

        If bolgeno = 1 Then
            tmax_Temp = TCable.S * TCable.ZM_1bolge
        End If

        Get_Tn = Tn(tmax_Temp, TParam.T1, TParam.P1, t, TParam.Pn, a, TParam.E, TCable.S, TCable.k)
    End Function
    ''' <summary>
    ''' For example, Pn 1, ar 400 and Tn 2000 give 1 * 160000 / 8 / 2000 = 10 before formatting.
    ''' </summary>
    Public Function Fn(ByVal Tn As Double, ByVal Pn As Double, ByVal ar As Double) As Double
        Fn = Format(Pn * ar ^ 2 / 8 / Tn, ł)
    End Function

    ''' <summary>
    ''' This is Fn with ar fixed at 100, since 100^2 = 10000.
    ''' </summary>
    Public Function Get_K(ByVal Tn As Double, ByVal Pn As Double) As Double
        Get_K = Format(Pn * 10000 / 8 / Tn, ndöküm)
    End Function

    ''' <summary>
    ''' Solves Tn^3 + p * Tn^2 + q = 0 for the tension at the new temperature t_n and load P_n,
    ''' starting from tmax at t_1 and p_1. The parameters and the result are untyped, so the
    ''' arithmetic is late-bound on Object values.
    ''' </summary>
    Public Function Tn(ByVal tmax, ByVal t_1, ByVal p_1, ByVal t_n, ByVal P_n, ByVal Aort, ByVal E, ByVal S, ByVal ß)
        Dim p, q, D As Double
        ' p gathers the starting-state term, -tmax and the temperature-change term. q carries the
        ' new load.
        p = S * E * Aort ^ 2 * p_1 ^ 2 / 24 / tmax ^ 2 - tmax + S * ß * E * (t_n - t_1)
        q = -S * E * P_n ^ 2 * Aort ^ 2 / 24
        ' Substituting Tn = y - p/3 gives the depressed cubic y^3 + p2*y + q2 = 0. q2 = 2p^3/27 +
        ' q, written here as p^3/13.5.
        Dim q2 As Double = p ^ 3 / 13.5 + q
        Dim p2 As Double = -p ^ 2 / 3
        ' D is the Cardano discriminant. A positive D means one real root. Otherwise there are
        ' three real roots and the trigonometric form below is used.
        D = q2 ^ 2 / 4 + p2 ^ 3 / 27

        If D > 0 Then
            Dim x1, x2 As Double
            x1 = -q2 / 2 + Math.Sqrt(D)
            x2 = -q2 / 2 - Math.Sqrt(D)

            ' Raising a negative Double to 1/3 gives NaN, so the cube root is taken of the
            ' magnitude and the sign is put back.
            If x1 > 0 Then
                x1 = x1 ^ (1 / 3)
            Else
                x1 = -x1
                x1 = -(x1 ^ (1 / 3))
            End If

            If x2 > 0 Then
                x2 = x2 ^ (1 / 3)
            Else
                x2 = -x2
                x2 = -(x2 ^ (1 / 3))
            End If

            Tn = x1 + x2 - p / 3
        Else
            ' When p is positive, A is the cosine of three times the root angle. It must lie
            ' strictly inside -1 to 1, or the square root below gives NaN.
            Dim A As Double = -(13.5 * q / p ^ 3 + 1)
            ' For |A| < 1, Atan(A / Sqrt(1 - A^2)) equals Asin(A). gamma is therefore (1.5707795 -
            ' Asin(A)) / 3.
            Dim mhata As Double = Math.Atan(A / Math.Sqrt(-A ^ 2 + 1))
            Dim gamma As Double = (-mhata + 1.5707795) / 3
            ' 2 * Sqrt(-p2/3) is 2|p|/3, and the root is moved back by -p/3 to undo the
            ' substitution.
            Tn = 2 * Math.Sqrt(-(p2 / 3)) * Math.Cos(gamma) - p / 3
        End If

    End Function

    ''' <summary>
    ''' Fn solved for the span: a = Sqrt(8 * T * f / P). Here f is (Ds - U/150) / (2 * sindeg) minus
    ''' liz. A negative radicand gives NaN.
    ''' </summary>
    Public Function ADs(ByVal U As Double, ByVal Ds As Double, ByVal tn5 As Double, ByVal P0 As Double, ByVal sindeg As Double, ByVal liz As Double) As Double
        ADs = Math.Sqrt(8 * tn5 * ((Ds - U / 150) / (2 * sindeg) - liz) / P0)
    End Function
    ''' <summary>
    ''' Same inversion, with f = 4 * (Df - U/150)^2 - liz and load P1.
    ''' </summary>
    Public Function ADf(ByVal U As Double, ByVal Df As Double, ByVal Tn As Double, ByVal P1 As Double, ByVal liz As Double) As Double
        ADf = Math.Sqrt(8 * Tn * ((4 * (Df - U / 150) ^ 2) - liz) / P1)
    End Function

    ''' <summary>
    ''' Returns the same values as Sizaklik_Max for region indices 0 to 4. Any other index returns
    ''' 0.
    ''' </summary>
    Public Function t_max(ByVal Bolge As Integer) As Integer
        Select Case Bolge
            Case 0
                t_max = 50
            Case 1
                t_max = 45
            Case 2, 3, 4
                t_max = 40
        End Select
    End Function
End Class
