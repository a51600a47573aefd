' Enh_sembol is a filled, bordered polygon symbol drawn with OpenGL on top of PolyLineObj. The
' constructor stores the vertices and sets a color and 0.15 alpha. It then calls renkdegistir,
' which picks Max_izinverilen_DuseyMesafe and a default KesisimhatiAdi from TypeAlt. regen copies
' Points into the flat UtmCoords array, resolves FillColorRGB, ear-clips UtmCoords into Triangles
' and calls Draw; drawalt then outlines the polygon, writes the name at the bounding-box centre
' and fills the triangles by their UtmCoords indices. drawalt_elektrikhat, aciciz and okciz draw a
' separate dashed-line, arc and arrow diagram around the local origin, and getSablonKesisim
' evaluates a parabola between SolDirek and SagDirek.
Imports DotSpatial.Projections
Imports Tao.OpenGl
Public Class Enh_sembol
    Inherits PolyLineObj
    Public h As Double
    Public profilCoord As Vector
    ''' <summary>
    ''' Written by RotateEnd in degrees, converted from the radian angle it receives.
    ''' </summary>
    Public aci As Double

    'Triangulate''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public UtmCoords() As Vector
    Public IntersectPoints() As Vector
    ''' <summary>
    ''' getSablonKesisim averages these two to place the symbol's middle along the route.
    ''' </summary>
    Public GuzergahBastanMesafe1, GuzergahBastanMesafe2 As Double
    Public KesisimhatiAdi As String
    ''' <summary>
    ''' drawalt_elektrikhat maps this to a voltage text; any value outside its six cases leaves the
    ''' text as msg.Tanimsiz.
    ''' </summary>
    Public KesisimhatiGerilim As gerilimtip
    ''' <summary>
    ''' Zero keeps the dashed line in drawalt_elektrikhat horizontal; any other value rotates it to
    ''' 180 minus this many degrees.
    ''' </summary>
    Public KesisimhatiAci As Double
    Public YatayMesafe As Double
    ''' <summary>
    ''' Filled per TypeAlt by renkdegistir; types with no case there leave it at its current value,
    ''' 0 on a new object.
    ''' </summary>
    Public Max_izinverilen_DuseyMesafe As Double
    Public Max_izinverilen_YatayMesafe As Double
    Public kullanildi As Boolean
    ''' <summary>
    ''' Set in the constructor only when the first vertex has a non-zero Z, otherwise it stays 0.
    ''' </summary>
    Public Kot As Double
    ''' <summary>
    ''' One TextObj is reused for every label: each textyaz call overwrites its size, angle, text
    ''' and origin before drawing it.
    ''' </summary>
    Public TextObj As New TextObj
    ''' <summary>
    ''' Both must be assigned before getSablonKesisim, which reads their template and distance
    ''' fields directly.
    ''' </summary>
    Public SolDirek, SagDirek As Direk
    Public OrjPoints() As PolylineVertex
    Dim A() As Byte = {170, 170, 170, 170, 0, 0, 0, 0, 170, 170, 170, 170, 0, 0, 0, 0, 170, 170, 170, 170, 0, 0, 0, 0, 170, 170, 170, 170, 0, 0, 0, 0, 170, 170, 170, 170, 0, 0, 0, 0, 170, 170, 170, 170, 0, 0, 0, 0, 170, 170, 170, 170, 0, 0, 0, 0, 170, 170, 170, 170, 0, 0, 0, 0, 170, 170, 170, 170, 0, 0, 0, 0, 170, 170, 170, 170, 0, 0, 0, 0, 170, 170, 170, 170, 0, 0, 0, 0, 170, 170, 170, 170, 0, 0, 0, 0, 170, 170, 170, 170, 0, 0, 0, 0, 170, 170, 170, 170, 0, 0, 0, 0, 170, 170, 170, 170, 0, 0, 0, 0, 170, 170, 170, 170, 0, 0, 0, 0}

    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Points must hold at least one vertex because Points(0) is read at the end; Type is stored as
    ''' TypeAlt and selects the defaults renkdegistir applies.
    ''' </summary>
    Sub New(Type As Integer, Points() As PolylineVertex, Closed As Boolean)
        MyBase.New()

        Me.ID = Me.ID

        Me._Closed = Closed
        Me.Points = Points

        Me._Filled = True
        Me._Border = True


        ' Alpha used for the translucent fill in drawalt.
        Me._alpha = 0.15
        Me.Type = ObjectType.enhSembol
        Me.TypeAlt = Type
        ' Starting from msg.Tanimsiz lets renkdegistir replace the name with the type's default.
        Me.KesisimhatiAdi = msg.Tanimsiz
        Me._Color = New AciColor(7)
        ' Must follow the TypeAlt and KesisimhatiAdi assignments, since renkdegistir switches on
        ' the first and tests the second.
        renkdegistir()
        ' Index 7 is neither 0 nor 256, so regen later takes the fill RGB straight from this
        ' color.
        Me._Fillcolor = Me._Color
        If Me.Points(0).Location.Z <> 0 Then
            Me.Kot = Me.Points(0).Location.Z
        End If


    End Sub

    ''' <summary>
    ''' Delegates all drawing to drawalt.
    ''' </summary>
    Public Overrides Sub Draw()

        drawalt()

    End Sub

    ''' <summary>
    ''' Runs nothing when the member named by msg.AktifUye on ActiveMainform1 returns Nothing. A
    ''' default name is written only while KesisimhatiAdi is still msg.Tanimsiz, so a name set
    ''' earlier survives repeated calls; the limit is overwritten every time.
    ''' </summary>
    Sub renkdegistir()
        If CallByName(ActiveMainform1, msg.AktifUye, CallType.Get) IsNot Nothing Then
            Select Case Me.TypeAlt
                ' These five types change neither the limit nor the name.
                Case enhSembolTip.mEnerjiNakli, enhSembolTip.ATardGelis, enhSembolTip.aTardDonus, enhSembolTip.aTDeDonus, enhSembolTip.azBDonus
                Case enhSembolTip.enHankKulubesi
                    Max_izinverilen_DuseyMesafe = 5
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi1
                    End If
                Case enhSembolTip.enHmonoZ
                    Max_izinverilen_DuseyMesafe = 5
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi2
                    End If
                Case enhSembolTip.enHtekHirorbD
                    Max_izinverilen_DuseyMesafe = 11
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi3
                    End If
                Case enhSembolTip.enHanaKnd
                    Max_izinverilen_DuseyMesafe = 15
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi4
                    End If
                Case enhSembolTip.enHAG_eczSus
                    Max_izinverilen_DuseyMesafe = 6
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi5
                    End If

                Case enhSembolTip.enHAf_ZS
                    Max_izinverilen_DuseyMesafe = 7
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi6
                    End If

                Case enhSembolTip.enHAT_gal_ZS
                    Max_izinverilen_DuseyMesafe = 7
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi7
                    End If

                Case enhSembolTip.enHAT
                    Max_izinverilen_DuseyMesafe = 9
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi8
                    End If

                Case enhSembolTip.EnHCk
                    Max_izinverilen_DuseyMesafe = 14
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi9
                    End If

                Case enhSembolTip.enHCA
                    Max_izinverilen_DuseyMesafe = 12.5
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi10
                    End If

                Case enhSembolTip.enHaTHtK_bs_zs
                    Max_izinverilen_DuseyMesafe = 9
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi11
                    End If

                Case enhSembolTip.enHaT_ZS
                    Max_izinverilen_DuseyMesafe = 2.5
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi12
                    End If

                Case enhSembolTip.enHNH
                    Max_izinverilen_DuseyMesafe = 3.5
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi13
                    End If

                Case enhSembolTip.enHAG_MRK
                    Max_izinverilen_DuseyMesafe = 3
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi14
                    End If

                Case enhSembolTip.enHKlp_Srl
                    Max_izinverilen_DuseyMesafe = 3
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi15
                    End If

                Case enhSembolTip.enHAydHt_ATG_bSrl
                    Max_izinverilen_DuseyMesafe = 9
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi16
                    End If

                Case enhSembolTip.enHKlp_ZemAB
                    Max_izinverilen_DuseyMesafe = 3
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi17
                    End If

                Case enhSembolTip.enHKsk_bglnt
                    Max_izinverilen_DuseyMesafe = 3.5
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi18
                    End If
                Case enhSembolTip.enH_ayrKs
                    Max_izinverilen_DuseyMesafe = 5
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi19
                    End If
                Case enhSembolTip.EnHaTHtG_bs
                    Max_izinverilen_DuseyMesafe = 8
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi20
                    End If
                Case enhSembolTip.EnHAT_bLgCZm
                    Max_izinverilen_DuseyMesafe = 5
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi21
                    End If
                Case enhSembolTip.enHAT_nkt
                    ' This type sets the limit explicitly to 0.
                    Max_izinverilen_DuseyMesafe = 0
                    If Me.KesisimhatiAdi = msg.Tanimsiz Then
                        Me.KesisimhatiAdi = msg.KesisimAdi22
                    End If
            End Select

        End If
    End Sub
    ''' <summary>
    ''' Outline first, then the centred name, then fill and border. Each step uses the current GL
    ''' color unless ColorDrawing is False, where the fill and border set their own colors.
    ''' </summary>
    Overrides Sub drawalt()
        If CallByName(ActiveMainform1, msg.AktifUye, CallType.Get) IsNot Nothing Then
            Dim clrdrw As Boolean = ColorDrawing
            Dim Clr_Arazisembol As Object = CallByName(CallByName(ActiveMainform1, msg.AktifUye, CallType.Get), msg.Faktor1Uyesi, CallType.Get)
            Dim Clr_ElevationCurve As Object = CallByName(CallByName(ActiveMainform1, msg.AktifUye, CallType.Get), msg.Faktor2Uyesi, CallType.Get)
            clrdrw = ColorDrawing

            Gl.glBegin(Gl.GL_LINE_STRIP)
            ' The strip visits every point and then repeats Points(0), so the ring is closed
            ' whatever _Closed says; an empty Points fails at the Points(0) read.
            For i As Integer = 0 To Me.Points.Count - 1
                Dim pt As Vector = Me.Points(i).Location
                Gl.glVertex2f(pt.X, pt.Y)
            Next
            Dim ptFirst As Vector = Me.Points(0).Location
            Gl.glVertex2f(ptFirst.X, ptFirst.Y)
            Gl.glEnd()

            ' No name is written while it is still the undefined placeholder.
            If Me.KesisimhatiAdi <> msg.Tanimsiz Then
                ' Centre of the bounding box: a box at X=10 with Width=4 gives 12; font size 4, no
                ' rotation.
                textyaz(Me.KesisimhatiAdi, (Me.BOundingBox.X + Me.BOundingBox.Width / 2), (Me.BOundingBox.Y + Me.BOundingBox.Height / 2), 4, 0)
            End If

            ' Fill needs at least three points, matching the three-vertex minimum in
            ' TriangulateAyarla.
            If Me._Filled = True And Me.Points.Count > 2 Then
                Gl.glEnable(Gl.GL_BLEND)
                If ColorDrawing = False Then
                    ' Blended with _alpha, 0.15 by default, so the fill stays translucent over
                    ' what lies beneath.
                    Gl.glColor4f(Me.FillColorRGB.X, Me.FillColorRGB.Y, Me.FillColorRGB.Z, Me._alpha)
                End If
                ' Front faces are filled only while the triangles are drawn, then switched back to
                ' line mode.
                Gl.glPolygonMode(Gl.GL_FRONT, Gl.GL_FILL)
                Me.Drawaltfilled()
                Gl.glPolygonMode(Gl.GL_FRONT, Gl.GL_LINE)

                If Me._Border = True Then
                    If ColorDrawing = False Then


                        ' Index 256 means the layer's color is used for the border.
                        If Me._Color.Index = 256 Then
                            Gl.glColor3f(Me._Layer.color.gl_r, Me._Layer.color.gl_g, Me._Layer.color.gl_b)
                        Else
                            Gl.glColor3f(Me._Color.gl_r, Me._Color.gl_g, Me._Color.gl_b)
                        End If

                    End If

                    ' The border repeats the closed outline in the chosen color, over the fill.
                    Gl.glBegin(Gl.GL_LINE_STRIP)
                    For i As Integer = 0 To Me.Points.Count - 1
                        Dim pt As Vector = Me.Points(i).Location
                        Gl.glVertex2f(pt.X, pt.Y)
                    Next
                    Dim ptLast As Vector = Me.Points(0).Location
                    Gl.glVertex2f(ptLast.X, ptLast.Y)
                    Gl.glEnd()


                End If
            End If
        End If

    End Sub
    Sub Drawaltfilled()
        TriangleDraw()
    End Sub
    ''' <summary>
    ''' Emits each stored triangle as three UtmCoords vertices; when Triangles is Nothing nothing is
    ''' drawn.
    ''' </summary>
    Sub TriangleDraw()
        If Me.Triangles IsNot Nothing Then
            Gl.glBegin(Gl.GL_TRIANGLES)
            For i As Integer = 0 To Me.Triangles.Count - 1

                Dim Ptfirst As Vector = Me.UtmCoords(Triangles(i).P1)
                Dim PtNext As Vector = Me.UtmCoords(Triangles(i).P2)
                Dim PtL As Vector = Me.UtmCoords(Triangles(i).P3)

                Gl.glVertex2f(Ptfirst.X, Ptfirst.Y)
                Gl.glVertex2f(PtNext.X, PtNext.Y)
                Gl.glVertex2f(PtL.X, PtL.Y)

            Next

            Gl.glEnd()

        End If
    End Sub
    ''' <summary>
    ''' Runs only for a filled symbol whose vertexler holds at least three entries. UtmCoords is
    ''' copied into a single contour and a single region, which TriangulateEarClipping.Triangulate
    ''' turns into the Triangles array.
    ''' </summary>
    Sub TriangulateAyarla()

        If Me.vertexler.Count >= 3 Then
            If Me._Filled Then
                ReDim Me.Contours(0)
                ' The one-slot array is replaced by the triangulation result below.
                ReDim Me.Triangles(0)
                Me.Contours(0).Points = New PolylineVertex(Me.UtmCoords.Count - 1) {}
                Dim seg(Me.UtmCoords.Count - 1) As Vector
                For i As Integer = 0 To Me.UtmCoords.Count - 1
                    Dim orjcoord As Vector = UtmCoords(i)
                    ' Each slot is cleared before its Location is set, keeping only the X and Y of
                    ' UtmCoords.
                    Me.Contours(0).Points(i) = Nothing
                    Me.Contours(0).Points(i).Location = New Vector(orjcoord.X, orjcoord.Y, 0)
                    seg(i) = orjcoord
                Next

                Dim reginfos As New Collection
                Dim reginfo As New reginfo
                reginfo.SegmentPtler = seg
                ' Only one region is passed, so it is numbered 1.
                reginfo.RegionNo = 1
                reginfos.Add(reginfo)

                Dim ereg As List(Of TriangleEski) = TriangulateEarClipping.Triangulate(reginfos)
                Me.Triangles = ereg.ToArray
            End If
        End If

    End Sub
    ''' <summary>
    ''' Stores the angle in degrees (pi/2 gives 90), then refreshes the bounding box and rebuilds
    ''' and redraws through regen.
    ''' </summary>
    Public Overrides Sub RotateEnd(p1 As ObjLib.Vector, EksenPt2 As ObjLib.Vector, Aci As Double)
        Me.aci = Aci * 180 / Math.PI
        Me.BBoxupdate()
        Me.regen()
    End Sub

    ''' <summary>
    ''' Draws at the local origin a 20-unit dashed line with the voltage text, the name and an angle
    ''' arc. With KesisimhatiAci=60 the line runs at 120 degrees: ptplus20 becomes (-10, 17.32) and
    ''' both ends move back 9 units along (-0.5, 0.866), giving (4.5, -7.79) to (-5.5, 9.53).
    ''' </summary>
    Sub drawalt_elektrikhat(YatayOlcek As Double, dikeyolcek As Double)
        Dim OrjPt As New Vector(0, 0, 0)
        Dim ptplus20 As New Vector(20, 0, 0)
        Dim UnitVect As Vector = (ptplus20 - OrjPt).norm
        Dim AdditionalAngle As Double = 0
        If Me.KesisimhatiAci <> 0 Then
            AdditionalAngle = 180 - Me.KesisimhatiAci
            ptplus20 = OrjPt + New Vector(20 * Math.Cos(AdditionalAngle * Math.PI / 180), 20 * Math.Sin(AdditionalAngle * Math.PI / 180), 0)
            UnitVect = (ptplus20 - OrjPt).norm
            OrjPt -= 9 * UnitVect
            ptplus20 -= 9 * UnitVect
        End If

        Dim GerilimTxt As String = msg.Tanimsiz
        Select Case Me.KesisimhatiGerilim
            Case gerilimtip.kV_1
                GerilimTxt = msg.Gerilim1kV
            Case gerilimtip.kV_17_5
                GerilimTxt = msg.Gerilim17kV
            Case gerilimtip.kV_36
                GerilimTxt = msg.Gerilim36kV
            Case gerilimtip.kV_72_5
                GerilimTxt = msg.Gerilim72kV
            Case gerilimtip.kV_170
                GerilimTxt = msg.Gerilim170kV
            Case gerilimtip.kV_420
                GerilimTxt = msg.Gerilim420kV

        End Select

        ' Perpendicular to the line in the XY plane, used to offset the two labels to opposite
        ' sides.
        Dim normVect As Vector = UnitVect.crossProduct(UnitVect, New Vector(0, 0, 1))
        ' The arc is drawn before the flip below, so it uses the unflipped angle.
        aciciz(AdditionalAngle)

        ' Above 90 degrees the text angle gains 180 (120 becomes 300) and both direction vectors
        ' reverse, so the labels turn round and swap sides of the line.
        If AdditionalAngle > 90 Then
            AdditionalAngle += 180
            UnitVect *= -1
            normVect *= -1
        End If
        ' The voltage text sits 4 units along the line and 0.5 to one side; the name sits 1 unit
        ' to the other side.
        Dim gerilimpt As Vector = UnitVect * 4 - normVect * 0.5
        Dim kapampt As Vector = UnitVect * 4 + normVect * 1
        ' This type uses a different prefix before the voltage text.
        If Me.TypeAlt = enhSembolTip.enHKlp_ZemAB Then
            textyaz(msg.GerilimOnEki1 + GerilimTxt, gerilimpt.X, gerilimpt.Y + 1 / 2, 6 / 10, AdditionalAngle)
        Else
            textyaz(msg.GerilimOnEki2 + GerilimTxt, gerilimpt.X, gerilimpt.Y + 1 / 2, 6 / 10, AdditionalAngle)
        End If

        textyaz(Me.KesisimhatiAdi, kapampt.X, kapampt.Y, 6 / 10, AdditionalAngle)

        Gl.glEnable(Gl.GL_LINE_STIPPLE)
        ' Pattern &HAAAA alternates single on and off bits, and factor 5 stretches each bit over 5
        ' pixels, giving short even dashes.
        Gl.glLineStipple(5, &HAAAA)
        Gl.glBegin(Gl.GL_LINES)
        Gl.glVertex2f(OrjPt.X, OrjPt.Y)
        Gl.glVertex2f(ptplus20.X, ptplus20.Y)
        Gl.glEnd()

        Gl.glDisable(Gl.GL_LINE_STIPPLE)

    End Sub
    Sub direkbaslikyaz(colonlar() As Double)

    End Sub

    ''' <summary>
    ''' Heights at both towers are StartPt.Y divided by the value read through msg.Faktor1Uyesi,
    ''' plus SablonBoyu. The span is the difference of their DirekBastanMesafe values, and
    ''' Orta_mesafe is the symbol's midpoint plus kaymax, measured from the left tower. Example:
    ''' towers at 100 and 300 with equal heights give a span of 200 and parDisAdi 100; with route
    ''' distances 180 and 220 and kaymax 0, Orta_mesafe is 100, the squared term vanishes and the
    ''' result is yerden_x1.
    ''' </summary>
    Function getSablonKesisim(kaymax As Double) As Double
        Dim Faktor1 As Object = CallByName(CallByName(ActiveMainform1, msg.AktifUye, CallType.Get), msg.Faktor1Uyesi, CallType.Get)
        Dim faktor2 As Object = CallByName(CallByName(ActiveMainform1, msg.AktifUye, CallType.Get), msg.Faktor2Uyesi, CallType.Get)
        Dim solDirekYerel As Direk = Me.SolDirek
        Dim SablonBoy1 As Double = solDirekYerel.SablonBoyu
        Dim SablonHavYuk1 As Double = solDirekYerel.StartPt.Y / Faktor1
        Dim GuzBasMesaf1 As Double = solDirekYerel.DirekBastanMesafe

        Dim sagDirekYerel As Direk = Me.SagDirek

        Dim SablonBoy2 As Double = sagDirekYerel.SablonBoyu
        Dim SablonHavYuk2 As Double = sagDirekYerel.StartPt.Y / Faktor1
        Dim GuzBasMesaf2 As Double = sagDirekYerel.DirekBastanMesafe

        Dim YbKullBas As Double = SablonHavYuk1 + SablonBoy1
        Dim YbKullbit As Double = SablonHavYuk2 + SablonBoy2

        Dim YbKullBoy As Double = GuzBasMesaf2 - GuzBasMesaf1
        Dim YBKullanBoy As Double = YbKullbit - YbKullBas

        Dim Orta_mesafe As Double = (Me.GuzergahBastanMesafe1 + Me.GuzergahBastanMesafe2) / 2 + kaymax - GuzBasMesaf1
        ' The parabola's low point is at half the span, shifted by the height difference scaled by
        ' tmax over Pn and the span.
        Dim parDisAdi As Double = YbKullBoy / 2 - sagDirekYerel.SablonEgrisi.tmax * YBKullanBoy / (sagDirekYerel.SablonEgrisi.MyParam.Pn * YbKullBoy)
        ' Sag from the left tower down to that low point: Pn times parDisAdi squared over 2 times
        ' tmax; the sign inside the square has no effect.
        Dim parDuseryer3 As Double = sagDirekYerel.SablonEgrisi.MyParam.Pn * (-1 * parDisAdi) ^ 2 / (2 * sagDirekYerel.SablonEgrisi.tmax)

        ' Height of the low point above the left tower's reference.
        Dim yerden_x1 As Double = YbKullBas - parDuseryer3
        Dim parduseryere As Double = GuzBasMesaf1 * faktor2
        ' Parabola value at Orta_mesafe, using MaxParabol scaled by 1000 and lifted by yerden_x1.
        Dim sablonkesisim As Double = sagDirekYerel.SablonEgrisi.MaxParabol * 1000 * (Orta_mesafe - parDisAdi) ^ 2 + yerden_x1
        Return sablonkesisim
    End Function

    ''' <summary>
    ''' Fills the shared TextObj and draws it between a matrix push and pop, so any transform
    ''' TextObj.drawalt applies is undone afterwards.
    ''' </summary>
    Sub textyaz(txt1 As String, x1 As Double, y1 As Double, FontSize1 As Double, angle1 As Double)
        Me.TextObj.FontSize = FontSize1
        Me.TextObj.Angle.Z = angle1
        Me.TextObj.textStr = txt1
        Me.TextObj.Origin.X = x1
        Me.TextObj.Origin.Y = y1

        Gl.glPushMatrix()
        Me.TextObj.drawalt()
        Gl.glPopMatrix()

    End Sub
    ''' <summary>
    ''' Order matters: vertices are refreshed, UtmCoords is rebuilt from Points, the fill color is
    ''' resolved, TriangulateAyarla reads the new UtmCoords, and only then is the symbol drawn.
    ''' </summary>
    Overrides Sub regen()
        Me.regenVertex()

        ' With zero points this yields an empty array.
        ReDim Me.UtmCoords(Me.Points.Count - 1)
        Dim cnt As Integer = Me.Points.Count
        For i As Integer = 0 To Me.Points.Count - 1
            Dim tespt As New Vector(Me.Points(i).Location.X, Me.Points(i).Location.Y, 0)
            Me.UtmCoords(i) = tespt
        Next

        If Me._Filled Then
            ' When _Color is an explicit index (not 0 or 256), the fill uses _Color unless
            ' _Fillcolor has its own explicit index.
            If Me._Color.Index <> 0 And Me._Color.Index <> 256 Then
                Select Case Me._Fillcolor.Index
                    Case 0, 256
                        Me.FillColorRGB.X = Me._Color.gl_r
                        Me.FillColorRGB.Y = Me._Color.gl_g
                        Me.FillColorRGB.Z = Me._Color.gl_b
                    Case Else
                        Me.FillColorRGB.X = Me._Fillcolor.gl_r
                        Me.FillColorRGB.Y = Me._Fillcolor.gl_g
                        Me.FillColorRGB.Z = Me._Fillcolor.gl_b
                End Select
            Else
                Select Case Me._Fillcolor.Index
                    Case 0, 256
                        ' When _Color is index 0 or 256 and neither color has an explicit index,
                        ' the fill takes the layer's color unless _Color is a true color.
                        If Me._Color.UseTrueColor = False Then
                            Me.FillColorRGB.X = Me._Layer.color.gl_r
                            Me.FillColorRGB.Y = Me._Layer.color.gl_g
                            Me.FillColorRGB.Z = Me._Layer.color.gl_b
                        Else
                            Me.FillColorRGB.X = Me._Color.gl_r
                            Me.FillColorRGB.Y = Me._Color.gl_g
                            Me.FillColorRGB.Z = Me._Color.gl_b
                        End If
                    Case Else
                        Me.FillColorRGB.X = Me._Fillcolor.gl_r
                        Me.FillColorRGB.Y = Me._Fillcolor.gl_g
                        Me.FillColorRGB.Z = Me._Fillcolor.gl_b
                End Select
            End If
            Me.TriangulateAyarla()
        End If

        Me.Draw()

    End Sub

    ''' <summary>
    ''' Draws a radius-3 arc from aci degrees to 180 degrees in 32 steps, an arrowhead at its start
    ''' and the text 180 minus aci. For aci=120 the step is about 0.0327 rad and the label reads
    ''' 60.00 followed by msg.AciEki. When aci is 180 or more the step is not positive and nothing
    ''' is drawn.
    ''' </summary>
    Sub aciciz(aci As Double)
        Dim rotangle As Double = Math.PI
        Dim rad As Double = aci * Math.PI / 180
        Dim aralik As Double = (rotangle - rad) / 32

        If aralik > 0 Then
            Dim p1 As Vector = New Vector(0, 0, 0)

            Dim ci1X As Double, ci1Y As Double

            Gl.glBegin(Gl.GL_LINE_STRIP)
            ' The step is a floating value, so the last vertex can land just short of 180 degrees.
            For i As Double = rad To rotangle Step aralik
                ci1X = p1.X + 3 * Math.Cos(i)
                ci1Y = p1.Y + 3 * Math.Sin(i)
                Gl.glVertex2f(ci1X, ci1Y)

            Next
            Gl.glEnd()
            ci1X = p1.X + 3 * Math.Cos(rad)
            ci1Y = p1.Y + 3 * Math.Sin(rad)
            Dim ci1pt As Vector = New Vector(ci1X, ci1Y, 0)
            Dim CiUnitVect As Vector = (ci1pt - p1).norm
            Dim tangetPt As Vector = p1 + CiUnitVect * 7
            ' Mode 90 puts the arrowhead base beside the arc's start point rather than behind it.
            okciz(p1, ci1pt, 90)

            Dim ortarad As Double = (rotangle + rad) / 2
            Dim nrm As Vector = New Vector(0 + 3 * Math.Cos(ortarad), -130 + 3 * Math.Sin(ortarad), 0)
            Dim ortaptUv As Vector = (nrm - p1).norm
            Dim ortaPt As Vector = p1 - ortaptUv * 1
            ' Two decimals, drawn upright at a fixed offset of (-3, +2) from ortaPt with font size
            ' 0.7.
            textyaz(FormatNumber(180 - aci, 2) + msg.AciEki, ortaPt.X - 3, ortaPt.Y + 2, 7 / 10, 0)


        End If
    End Sub
    ''' <summary>
    ''' Draws a filled triangle with its tip at p2 and a base 0.6 wide. Mode 90 places the base one
    ''' unit along the perpendicular of P1 to p2; mode 0 places it one unit back along that
    ''' direction.
    ''' </summary>
    Sub okciz(P1 As Vector, p2 As Vector, rotangle As Double)
        Dim solpt, sagpt As Vector
        Dim unitVect As Vector = (p2 - P1).norm
        Dim unitNormVect As Vector = unitVect.crossProduct(unitVect, New Vector(0, 0, 1)) * -1

        If rotangle = 90 Then
            Dim nrml As Vector = p2 + unitNormVect
            solpt = nrml + unitVect * 0.3
            sagpt = nrml - unitVect * 0.3

        End If

        If rotangle = 0 Then
            Dim nrml As Vector = p2 - unitVect
            solpt = nrml + unitNormVect * 0.3
            sagpt = nrml - unitNormVect * 0.3

        End If

        Gl.glBegin(Gl.GL_POLYGON)
        Gl.glVertex2f(p2.X, p2.Y)
        Gl.glVertex2f(solpt.X, solpt.Y)
        Gl.glVertex2f(sagpt.X, sagpt.Y)
        Gl.glEnd()
    End Sub

    ''' <summary>
    ''' Always returns the undefined-name text.
    ''' </summary>
    Overrides Function GetList() As String
        Return msg.Tanimsiz
    End Function

End Class
