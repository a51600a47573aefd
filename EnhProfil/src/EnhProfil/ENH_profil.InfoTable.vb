' Draws, with immediate-mode OpenGL, the data table that sits under a line profile. It labels each
' numbered point with its name, elevation and chainage, and draws dashed drops from ground points
' to the baseline. It writes deflection angles at poles, an eleven-row table with row titles and a
' title block, and a box per pole with number, type, cross-arm types, span, chainage and bearing.
' Everything shares one orthographic frame: x is distance along the route times scale, table rows
' run down from y 0 to -89, and the header column spans x -75 to -10. Option Compare Text makes
' string =, <> and Select Case comparisons below case-insensitive, while String.Contains stays
' case-sensitive.
Option Compare Text

Imports Tao.OpenGl
Imports ObjLib

Namespace EnhProfil
Partial Public Class ENH_profil
    Inherits Entity


    ''' <summary>
    ''' Builds the whole table from class state (polygonlist, CachedPoints, Direkler,
    ''' ElevationValues, TabiiZeminKotuBaslangic) and AppSession settings, sending text through
    ''' textyaz and TextObj and lines straight to GL.
    ''' </summary>
    Sub BigiTablosu()

        ' Any exception ends drawing at the point where it occurs, and nothing is reported, so the
        ' rest of the table is simply not drawn.
        Try


            ' Both are late-bound Objects; vscale stretches heights and scale maps route distance
            ' to x.
            Dim vscale As Object = AppSession.ActiveMainform1.VeriSet.DuseyScale
            Dim scale As Object = AppSession.ActiveMainform1.VeriSet.Scale

            ' When ColorDrawing is on, the current GL colour is left as set by earlier drawing.
            If AppSession.ColorDrawing = False Then Gl.glColor3f(1.0, 1.0, 1.0)

            ' Vertical offset used to place the top band's rows; for example -ByYfark + 24 gives y
            ' -36.
            Const ByYfark As Double = 60

            ' The camera is set to orthographic and centred on the origin, so the fixed table
            ' coordinates below map directly onto the view.
            With AppSession.ActiveDoc1.ActiveCamera
                .projectionType = 2 'Ortogonal
                .Focus = New Vector(0, 0, 0)
            End With


            ' The value read from KotPtler is overwritten at once, so T starts at 0. After the
            ' loop it holds the distance of the last polygonlist entry, which sets the right edge
            ' of every horizontal line; an empty list leaves it 0.
            Dim T As Double = 0
            If KotPtler.Count > 1 Then T = KotPtler(1).BastanMesafe
            T = 0

            ' Keeps the chainage text of the last labelled point, for the title block; it stays at
            ' the placeholder if no point is labelled.
            Dim A_YazarKen_Deger As String = AppSession.BAKMAYIN


            Dim k As Integer

            For k = 0 To polygonlist.Count - 1
                ' T is updated for every point, labelled or not, so its value after the loop
                ' belongs to the last point.
                T = polygonlist(k).BastanMesafe

                If polygonlist(k).SomeNo Then

                    ' The label is shifted left by the camera focal distance, the same offset the
                    ' pole boxes use (halved there).
                    textyaz(polygonlist(k).label, T * scale - AppSession.ActiveDoc1.ActiveCamera.Lens.focaldistance, -4.5, 2, 0, False)


                    Dim DegerString As Double

                    DegerString = Math.Round(polygonlist(k).z, 2)

                    ' Elevation is written vertically (90°) in the band at y 41, and the decimal
                    ' separator is swapped for the display one.
                    textyaz(DegerString.ToString().Replace(AppSession.PointSep, AppSession.Fark_Separator), T * scale, -ByYfark + 11 + 30, 2, 90, False)

                    Dim xn As Double
                    Dim [Rem] As Integer
                    ' Thousands part of the distance; Math.Floor returns a Double that is narrowed
                    ' into the Integer.
                    [Rem] = Math.Floor(T / 1000)

                    ' For example T = 2345.678 gives Rem 2 and xn 345.678. Rounding then yields
                    ' the text "2" & ".5" & "345.68".
                    xn = T - 1000 * [Rem]


                    DegerString = Math.Round(xn, 2)

                    ' The +0.5 nudges the vertical text off the tick mark drawn at the same x.
                    textyaz([Rem].ToString() & ".5" & DegerString.ToString().Replace(AppSession.PointSep, AppSession.Fark_Separator), T * scale + 0.5, -ByYfark + 26, 2, 90, False)

                    A_YazarKen_Deger = [Rem].ToString() & ".5" & DegerString.ToString().Replace(AppSession.PointSep, AppSession.Fark_Separator)

                    ' When mmID is positive, a per-point value from ElevationValues is also
                    ' written, centred at the previous point's distance plus half that value.
                    If mmID > 0 Then
                        Dim UzZam As Double
                        UzZam = ElevationValues(k)

                        Dim RemU As Integer
                        ' RemU is an Integer, so the centre position is rounded to whole units
                        ' before scaling.
                        RemU = 0
                        If T > 0 Then
                            RemU = polygonlist(k - 1).BastanMesafe + (UzZam / 2)
                        End If

                        DegerString = Math.Round(UzZam, 2)

                        textyaz(DegerString.ToString().Replace(AppSession.PointSep, AppSession.Fark_Separator), RemU * scale - 5, -ByYfark + 20, 2, 0, False)
                    End If

                End If


            Next
            ' One short tick per point, from y -36 to -42, whether or not the point is labelled.
            Gl.glBegin(Gl.GL_LINES)
            'Üst çubuk için. Bu çubuk komple çizilecek...
            For k = 0 To polygonlist.Count - 1
                Gl.glVertex3f(polygonlist(k).BastanMesafe * scale, -ByYfark + 24, 0)
                Gl.glVertex3f(polygonlist(k).BastanMesafe * scale, -ByYfark + 18, 0)
            Next
            Gl.glEnd()


            ' Top border of the table, from the header's left edge to 15 units past the last
            ' point.
            Gl.glBegin(Gl.GL_LINES)
            Gl.glVertex3f(-75, 0, 0)
            Gl.glVertex3f(0 + 0 + T * scale + 15, 0, 0)
            Gl.glEnd()


            '__________________kot çizgisi


            If AppSession.ColorDrawing = False Then Gl.glColor3f(1.0, 1.0, 0.0)

            ' The stipple factor 2 doubles each bit of the alternating 0xAAAA pattern, giving
            ' dashes two pixels long.
            Gl.glEnable(Gl.GL_LINE_STIPPLE)

            Gl.glLineStipple(2, &HAAAA)

            Gl.glBegin(Gl.GL_LINES) ' Start drawing a line


            Dim i As Integer

            For i = 0 To CachedPoints.Count - 1
                ' The height is relative to TabiiZeminKotuBaslangic, so a point at that elevation
                ' lands on y 0. For example z = 105, base 100 and vscale 10 give y 50.
                Gl.glVertex3f(CachedPoints(i).Gercek_Coord.X, (CachedPoints(i).z - TabiiZeminKotuBaslangic) * vscale, 0)
                Gl.glVertex3f(CachedPoints(i).Gercek_Coord.X, 0, 0)
            Next
            Gl.glEnd()

            ' Stippling is switched off again so later lines are drawn solid.
            Gl.glDisable(Gl.GL_LINE_STIPPLE)
            If AppSession.ColorDrawing = False Then Gl.glColor3f(1.0, 1.0, 1.0)


            ' A deflection angle is written only at points that have a pole with the same SomeNo;
            ' the first matching pole wins.
            For j As Integer = 0 To polygonlist.Count - 1


                'Direk mi var açıya bakılacak. Eğer direk varsa Direk çeşidiyle yazILACAK....
                Dim DirekSecili As Direk = Nothing


                For k = 0 To Direkler.Count - 1
                    If Direkler(k).SomeNokta.SomeNo = polygonlist(j).SomeNo Then DirekSecili = Direkler(k) : Exit For
                Next

                Dim DirekAciYazsin As Boolean = True
                ' Loose ties, underground crossings and zero weight spans on either side keep the
                ' default 180°, which prints as a deflection of 0.
                If DirekSecili IsNot Nothing Then

                    'Eğer açılma yaptıysa Aci var.. Yoksa aciyi yazmasın...
                    If DirekSecili.GevsekBag Then DirekAciYazsin = False
                    If DirekSecili.YeraltiGecisi Then DirekAciYazsin = False
                    If DirekSecili.DirekAgirlikAcikligiSol = 0 Then DirekAciYazsin = False
                    If DirekSecili.DirekAgirlikAcikligiSag = 0 Then DirekAciYazsin = False

                    Dim AciDegeri As Double


                    AciDegeri = 180.0#
                    If DirekAciYazsin = True Then
                        ' Only interior points have both neighbours, so the end points also keep
                        ' the default.
                        If j > 0 And j < polygonlist.Count - 1 Then

                            'Burası kesin doğru olacak direk açı ona göre yazılacak...
                            'benden önceki bir nokta
                            'Benden sonraki Bir nokta.. Ana noktamız PolygonList(j)
                            Dim P1, P2, P3 As Vector
                            P1 = polygonlist(j - 1).utm
                            P2 = polygonlist(j).utm
                            P3 = polygonlist(j + 1).utm


                            ' The vectors point from this point to its neighbours and use only x
                            ' and y, so elevation has no effect on the angle.
                            Dim P1_P2 As Vector = New Vector(P1.x, P1.Y, 0) - New Vector(P2.x, P2.Y, 0)

                            Dim V1 As Vector = P1_P2.norm

                            Dim P3_P2 As Vector = New Vector(P3.x, P3.Y, 0) - New Vector(P2.x, P2.Y, 0)

                            Dim V2 As Vector = P3_P2.norm

                            ' The clamp keeps rounding error inside Acos's domain; a NaN passes
                            ' through Math.Min/Max unchanged and is caught on the next line,
                            ' leaving 180.
                            Dim Carpim As Double = Math.Max(-1.0#, Math.Min(1.0#, V1.dot_product(V1, V2)))
                            ' A straight run gives dot -1, 180° and a printed deflection of 0; a
                            ' right-angle turn gives dot 0, 90° and a deflection of 90.
                            If Not Double.IsNaN(Carpim) Then AciDegeri = Math.Acos(Carpim) * 180 / Math.PI

                        End If

                    End If


                    TextObj.textStr = AppSession.Aci_DegeriMetin & Math.Round(Math.Abs(180.0# - AciDegeri), 1) & AppSession.derece_tekli_tirnak
                    TextObj.Points(1) = New Vector(0, 0, 0)
                    Dim ordinate As Double = polygonlist(j).Gercek_Coord.Y + 70
                    ' The text is centred on the point's x using the bounding-box width scaled
                    ' like the route, and sits 70 units above the point's drawing y.
                    TextObj.Origin = New Vector(polygonlist(j).BastanMesafe * scale - TextObj.BOundingBox.Width / 2 * scale, ordinate, 0)
                    TextObj.BBoxupdate()
                    TextObj.drawalt()

                End If
            Next


            ' Row heights of the table; row i's bottom line is at minus the running sum. The
            ' heights total 89, which matches the -89 ends of the header borders and the right
            ' border.
            Dim SatirYukseltisi(11) As Double
            SatirYukseltisi(0) = 0
            SatirYukseltisi(1) = 6
            SatirYukseltisi(2) = 15
            SatirYukseltisi(3) = 15
            SatirYukseltisi(4) = 6
            SatirYukseltisi(5) = 6
            SatirYukseltisi(6) = 6
            SatirYukseltisi(7) = 6
            SatirYukseltisi(8) = 11
            SatirYukseltisi(9) = 6
            SatirYukseltisi(10) = 6
            SatirYukseltisi(11) = 6

            Dim FarkToplam As Integer = 0
            ' Row titles are drawn at 2 units above each row's bottom. Row 1 ends at -6 with its
            ' title at -4; row 2 ends at -21 with its title at -19.
            For i = 1 To 11

                FarkToplam = FarkToplam + SatirYukseltisi(i)

                ' The title block is drawn once, during the first row pass, and is lifted 30 units
                ' above the table by Y_Oran.
                If i = 1 Then

                    If AppSession.ColorDrawing = False Then Gl.glColor3f(1.0, 1.0, 1.0)

                    Dim Y_Oran As Double = 30
                    Dim ProjeBilgisi As ProjeBilgiTip = AppSession.ActiveDoc1.Proje.Proje_Bilgisi
                    Dim HatBilgisi As Object = AppSession.ActiveMainform1.VeriSet.HatBilgisi

                    ' Without a project type name or line information the whole title block is
                    ' skipped, but the table rows are still drawn.
                    If ProjeBilgisi.TipProjeAdi IsNot Nothing AndAlso HatBilgisi IsNot Nothing Then

                        ' Only the part of the region before the first dot is shown.
                        textyaz(ProjeBilgisi.bolge.Split(".")(0) & AppSession.il_bilgisi, -75, 60 + Y_Oran, 2, 0, False)
                        Dim Cursize As Double = 0

                        Dim Projetipi As String = AppSession.BAKMAYIN


                        ' The first matching branch wins. Three of the types shift the conductor
                        ' text 7 units left; the OnProje case leaves Cursize at 0.
                        If ProjeBilgisi.TipProjeAdi.Contains(AppSession.Kesit_HatKesiti) Then
                            Projetipi = AppSession.Kesit_HatKesiti
                            Cursize = 7
                        ElseIf ProjeBilgisi.TipProjeAdi.Contains(AppSession.Kesit_kesit) Then
                            Projetipi = AppSession.Kesit_kesit
                            Cursize = 7

                        ElseIf ProjeBilgisi.TipProjeAdi.Contains(AppSession.Kesit_OnProjeKesiti) Then
                            Projetipi = AppSession.Kesit_OnProje
                        ElseIf ProjeBilgisi.TipProjeAdi.Contains(AppSession.Kesit_RankotuKesiti) Then
                            Projetipi = AppSession.Kesit_Rankotu
                            Cursize = 7
                        End If

                        textyaz(Projetipi & AppSession.projesi, -75, 55 + Y_Oran, 2, 0, False)

                        Dim Gerilimi As String = AppSession.BAKMAYIN

                        '_____________________________________
                        Select Case HatBilgisi.iletkentipi
                            Case iletkentip.Carsiz
                                Gerilimi = "AAC " & AppSession.iletkeni_tekli_tirnak
                            Case iletkentip.SingleAreal
                                Gerilimi = AppSession.nokuleneli
                            Case iletkentip.DoubleAreal
                                Gerilimi = AppSession.nokuta_iki_uleneli
                            Case iletkentip.TripleAreal
                                Gerilimi = AppSession.nokuta_uclueneli
                            Case iletkentip.Dörtlü
                                Gerilimi = AppSession.ACSR_ileti_tekli_tirnak
                        End Select


                        textyaz(Gerilimi.ToUpper, -45 - Cursize, 55 + Y_Oran, 2, 0, False)
                        '_____________________________________

                        textyaz(AppSession.diyagram_report, -75, 50 + Y_Oran, 2, 0, False)
                        Dim DirekTip1 As String = AppSession.BAKMAYIN 'Direk tipi 1
                        Dim DirekTip2 As String = AppSession.BAKMAYIN 'Direk tipi 2
                        Dim DirekTip3 As String = AppSession.BAKMAYIN 'Direk tipi 3
                        Dim DirekTip4 As String = AppSession.BAKMAYIN

                        ' The voltage class sets a default for DirekTip3; the pole loop below can
                        ' override it.
                        Select Case ProjeBilgisi.Gerilimindex
                            Case AppSession.AYGERTEK, AppSession.AYGERGE3
                                DirekTip3 = AppSession.IzolatorsuzDirek
                            Case AppSession.ORTAGERILIM
                                DirekTip3 = AppSession.OrtagerDirek
                        End Select
                        ' Every pole is checked, so a later pole's match overwrites an earlier
                        ' one, and each of DirekTip1 to DirekTip4 ends with the last match.
                        For Kere As Integer = 0 To Direkler.Count - 1
                            Select Case Direkler(Kere).izolatorTipi_sol
                                Case AppSession.IzolatorsuzDirek_izolatörsüz_tak, AppSession.IzolatorsuzDirek_iz
                                    DirekTip1 = AppSession.Izolatorsüz
                                Case AppSession.TekliSarklamaDirek_tekli_sarkılamalı_tak, AppSession.TekliSarklamaDirek_tek_tir, AppSession.LvSarklama_TT, AppSession.LvSarklamaDirek_LV_tak, AppSession.LvAsma_TT, AppSession.LvAsmaDirek_LV_asma_tak
                                    DirekTip2 = AppSession.Sarklama
                            End Select
                            ' A tower, fixed-fixed or suspension-suspension set on any of the
                            ' three sides marks the pole type as tower set.
                            If Direkler(Kere).izolatorTipi_sol = AppSession.KuleTakimi_kule_takımı_tak Or
                                Direkler(Kere).izolatorTipi_sag = AppSession.KuleTakimi_kule_takımı_tak Or
                                Direkler(Kere).izolatorTipi_orta = AppSession.KuleTakimi_kule_takımı_tak Or
                                Direkler(Kere).izolatorTipi_sol = AppSession.FixedFix_fixedfix Or
                                Direkler(Kere).izolatorTipi_sag = AppSession.FixedFix_fixedfix Or
                                Direkler(Kere).izolatorTipi_orta = AppSession.FixedFix_fixedfix Or
                                Direkler(Kere).izolatorTipi_sol = AppSession.SuspensiveSuspensive_Ssp_Ssp_tak Or
                                Direkler(Kere).izolatorTipi_sag = AppSession.SuspensiveSuspensive_Ssp_Ssp_tak Or
                                Direkler(Kere).izolatorTipi_orta = AppSession.SuspensiveSuspensive_Ssp_Ssp_tak Then

                                DirekTip3 = AppSession.KuleTakimi
                            End If
                            If Direkler(Kere).izolatorTipi_sol = AppSession.SuspensiveFix_Ssp_fix_tak Or Direkler(Kere).izolatorTipi_sag = AppSession.SuspensiveFix_Ssp_fix_tak Or Direkler(Kere).izolatorTipi_orta = AppSession.SuspensiveFix_Ssp_fix_tak Or
                                Direkler(Kere).izolatorTipi_sol = AppSession.SuspensiveFix_Ssp_fix_tak Or Direkler(Kere).izolatorTipi_sag = AppSession.SuspensiveFix_Ssp_fix_tak Or Direkler(Kere).izolatorTipi_orta = AppSession.SuspensiveFix_Ssp_fix_tak Or
                                Direkler(Kere).izolatorTipi_sol = AppSession.SuspensiveSuspensive_Ssp_Ssp_tak Or Direkler(Kere).izolatorTipi_sag = AppSession.SuspensiveFix_Ssp_fix_tak Or Direkler(Kere).izolatorTipi_orta = AppSession.SuspensiveFix_Ssp_fix_tak Then
                                DirekTip4 = AppSession.Yeralti
                            End If
                        Next
                        ' Each header slot falls back to its second candidate when the first is
                        ' still the placeholder.
                        If DirekTip1 = AppSession.BAKMAYIN Then DirekTip1 = DirekTip2
                        If DirekTip3 = AppSession.BAKMAYIN Then DirekTip3 = DirekTip4


                        textyaz(DirekTip3, -59, 50 + Y_Oran, 2, 0, False)
                        textyaz(DirekTip1, -42, 50 + Y_Oran, 2, 0, False)

                        Dim KabloOynarMi As Integer = 0
                        ' With no cable, iu = -15 puts the operation text at x -75; with a cable
                        ' it moves to -60 beside the cable lines, and the lines below shift down
                        ' 5.
                        Dim iu As Integer = -15

                        If DirekTip4 <> AppSession.BAKMAYIN Then
                            textyaz(AppSession.kablo_tip, -75, 45 + Y_Oran, 2, 0, False)
                            textyaz(DirekTip4, -70, 45 + Y_Oran, 2, 0, False)
                            textyaz(AppSession.kablo_boyu, -75, 40 + Y_Oran, 2, 0, False)
                            KabloOynarMi = -5
                            iu = 0
                        End If


                        textyaz(AppSession.operasyon, -60 + iu, 45 + KabloOynarMi + Y_Oran, 2, 0, False)

                        textyaz(AppSession.direk_omru, -75, 40 + KabloOynarMi + Y_Oran, 2, 0, False)
                        textyaz(AppSession.veri_direk_tekli, -75, 35 + KabloOynarMi + Y_Oran, 2, 0, False)

                        ' Scale ratios are printed as 1000 divided by the scale factor; for
                        ' example a scale of 0.5 prints 2000. The vertical one is rotated 90°
                        ' beside the vertical axis.
                        textyaz(AppSession.DONUSTURSEL & " : " & 1000 / vscale, -47, 17 + Y_Oran, 3, 90, False)
                        textyaz(AppSession.DONUSTURSEL & " : " & 1000 / scale, -45, 9 + Y_Oran, 3, 0, False)


                        ' Axis pair for the scale legend: horizontal from (-45,45) to (-30,45) and
                        ' vertical up to y 60, each closed by a small triangular arrowhead.
                        Gl.glBegin(Gl.GL_LINES)

                        Gl.glVertex3f(-45, 15 + Y_Oran, 0)
                        Gl.glVertex3f(-30, 15 + Y_Oran, 0)
                        Gl.glVertex3f(-45, 15 + Y_Oran, 0)
                        Gl.glVertex3f(-45, 30 + Y_Oran, 0)
                        Gl.glEnd()

                        Gl.glBegin(Gl.GL_LINE_LOOP)

                        Gl.glVertex3f(-30, 14 + Y_Oran, 0)
                        Gl.glVertex3f(-27, 15 + Y_Oran, 0)
                        Gl.glVertex3f(-30, 16 + Y_Oran, 0)

                        Gl.glEnd()

                        Gl.glBegin(Gl.GL_LINE_LOOP)

                        Gl.glVertex3f(-46, 30 + Y_Oran, 0)
                        Gl.glVertex3f(-45, 33 + Y_Oran, 0)
                        Gl.glVertex3f(-44, 30 + Y_Oran, 0)

                        Gl.glEnd()

                        ' Small downward triangle marking the reference level; the base elevation
                        ' is written beside it.
                        Gl.glBegin(Gl.GL_LINE_LOOP)


                        Gl.glVertex3d(-9.7, 2 + Y_Oran, 0)
                        Gl.glVertex3d(-8.3, 2 + Y_Oran, 0)
                        Gl.glVertex3d(-9.0, 0 + Y_Oran, 0)

                        Gl.glEnd()
                        textyaz(".5" & FormatNumber(TabiiZeminKotuBaslangic, 2) & AppSession.AB_text, -12, 3, 1.5, 0, False)

                        ' Appends the chainage of the last labelled point captured in the first
                        ' loop.
                        textyaz(AppSession.FINP_report & A_YazarKen_Deger, -75, 5 + KabloOynarMi + Y_Oran, 2, 0, False)


                        textyaz(AppSession.Emin_poz, -64, 0 + KabloOynarMi + Y_Oran, 2, 0, False)
                        textyaz(AppSession.imza_yeri, -64, -5 + KabloOynarMi + Y_Oran, 2, 0, False)


                        ' Signature lines sit 1 unit above the two text rows they underline.
                        Gl.glBegin(Gl.GL_LINES)

                        Gl.glVertex3f(-50, 0 + KabloOynarMi + Y_Oran + 1, 0)
                        Gl.glVertex3f(-14, 0 + KabloOynarMi + Y_Oran + 1, 0)
                        Gl.glVertex3f(-50, -5 + KabloOynarMi + Y_Oran + 1, 0)
                        Gl.glVertex3f(-14, -5 + KabloOynarMi + Y_Oran + 1, 0)

                        Gl.glEnd()


                        textyaz(AppSession.not_bak, -75, -10 + KabloOynarMi + Y_Oran, 2, 0, False)

                    End If

                End If


                ' Both header borders run the full 89-unit table height and are drawn the same in
                ' every row pass.
                If AppSession.ColorDrawing = False Then Gl.glColor4f(0.4, 0.4, 0.4, 0.5)

                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex3f(-75, 0, 0)
                Gl.glVertex3f(-75, -89, 0)
                Gl.glEnd()


                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex3f(-10, 0, 0)
                Gl.glVertex3f(-10, -89, 0)
                Gl.glEnd()


                If AppSession.ColorDrawing = False Then Gl.glColor3f(1.0, 1.0, 1.0)

                Dim metin_ As String = AppSession.BAKMAYIN
                Select Case i
                    Case 1
                        metin_ = AppSession.pro_yukarı_geri
                    Case 2
                        metin_ = AppSession.atıt
                    Case 3
                        metin_ = AppSession.diyagram_mesafesi
                    Case 4
                        metin_ = AppSession.uzakliklari
                    Case 5
                        metin_ = AppSession.diyagram_farkkot
                    Case 6
                        metin_ = AppSession.miktari
                    Case 7
                        metin_ = AppSession.diyagram_sarf_tok
                    Case 8
                        metin_ = AppSession.dogal
                    Case 9
                        metin_ = AppSession.diyagram_eg_deg
                    Case 10
                        metin_ = AppSession.degeri
                    Case 11
                        metin_ = AppSession.diyagram_aciklanmasi ' Açılma miktarı..
                End Select
                textyaz(metin_, -70, (-FarkToplam + 2), 2.5, 0, False)

            Next
            ' The running sum restarts so the horizontal row lines use the same row bottoms as the
            ' titles.
            FarkToplam = 0
            For i = 1 To 11
                FarkToplam = FarkToplam + SatirYukseltisi(i)

                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex3f(-75, (-FarkToplam), 0)
                ' Row lines end at the same right edge as the top border, 15 units past the last
                ' point.
                Gl.glVertex3f(0 + 0 + T * scale + 15, (-FarkToplam), 0)
                Gl.glEnd()

            Next

            Gl.glBegin(Gl.GL_LINES)
            Gl.glVertex3f(T * scale + 15, 0 - 0, 0)
            Gl.glVertex3f(T * scale + 15, -FarkToplam, 0)
            Gl.glEnd()


            'direk kutucukları

            If Direkler.Count > 0 Then
                Dim EtebSt As Double = Direkler(0).DirekSolAciklik
                ' One box column per pole, anchored at the pole's StartPt.X and shifted left by
                ' half the camera focal distance.
                For i = 0 To Direkler.Count - 1

                    Dim Var1 As Vector = Direkler(i).StartPt
                    Dim Var2 As Vector = Direkler(i).StartPt


                    With Direkler(i)
                        ' With DirekNoYerel off, pole numbers are shown one-based; otherwise
                        ' DirekNo is shown as stored.
                        If AppSession.ActiveMainform1.VeriSet.DirekNoYerel = False Then
                            textyaz((.DirekNo + 1).ToString(), (.StartPt.X - 1), -52, 2, 0, False) 'direk no
                        Else

                            textyaz((.DirekNo).ToString(), .StartPt.X - 1, -52, 2, 0, False) 'direk no
                        End If


                        textyaz(.DirekTipi, .StartPt.X - AppSession.ActiveDoc1.ActiveCamera.Lens.focaldistance / 2 - 1, -58, 2, 0, False)


                        Dim SagTipine As String = AppSession.BAKMAYIN
                        Dim SolTipine As String = .TraversTipi
                        Dim OrtaTipine As String = AppSession.BAKMAYIN
                        Dim Direk_Sicimi As DirekCesitType = .TipProje.DirekCesidi
                        If .TraversTipi IsNot Nothing Then

                            'Orta Ve Sağ Tipleri yazılacak..

                            If SolTipine.Contains(AppSession.BesKollu_Takimi) Then
                                Dim Parca As String() = SolTipine.Split("|")
                                SolTipine = Parca(0)
                                If Parca.Count < 3 Then
                                    SagTipine = Parca(1)
                                    If Direk_Sicimi = DirekCesitType.NormalTakim Then

                                    End If
                                Else
                                    OrtaTipine = Parca(1)
                                    SagTipine = Parca(2)
                                End If

                            End If

                            textyaz(SolTipine, .StartPt.X - AppSession.ActiveDoc1.ActiveCamera.Lens.focaldistance / 2 - 3, -63, 1.5, 0, False)
                        End If

                        If OrtaTipine <> AppSession.BAKMAYIN Then
                            textyaz(OrtaTipine, .StartPt.X - AppSession.ActiveDoc1.ActiveCamera.Lens.focaldistance / 2 - 3, -66, 1.5, 0, False)
                        End If
                        If SagTipine <> AppSession.BAKMAYIN Then
                            textyaz(SagTipine, .StartPt.X - AppSession.ActiveDoc1.ActiveCamera.Lens.focaldistance / 2 - 3, -69, 1.5, 0, False)
                        End If

                        ' Branch and lower cross-arm types are written in the same y -69 row as
                        ' the right-hand type.
                        If .BransmanTravers Then
                            textyaz(.BransmanTraversTipi, .StartPt.X - AppSession.ActiveDoc1.ActiveCamera.Lens.focaldistance / 2 - 3, -69, 1.5, 0, False)

                        End If

                        'Eğer Alt traverse varsa...

                        If .TraversTipiAlt <> AppSession.BAKMAYIN Then
                            textyaz(.TraversTipiAlt, .StartPt.X - AppSession.ActiveDoc1.ActiveCamera.Lens.focaldistance / 2 - 3, -69, 1.5, 0, False)

                        End If

                        ' The first pole has no span to its left, so span text starts from the
                        ' second pole.
                        If i > 0 Then
                            Dim DeltaAciklik As Double
                            DeltaAciklik = Math.Round(.DirekSolAciklik, 2)


                            ' The span is centred under its span by stepping back half the scaled
                            ' span. For example a 40 m span at scale 0.5 is centred 10 units left
                            ' of the pole.
                            textyaz(DeltaAciklik.ToString().Replace(AppSession.PointSep, AppSession.Fark_Separator), .StartPt.X - AppSession.ActiveDoc1.ActiveCamera.Lens.focaldistance / 2 - ((.DirekSolAciklik * scale) / 2) - 1.5, -75, 2, 0, False)

                        End If

                        ' DirekBastanMesafe is stored in scaled units, so dividing by scale
                        ' restores the distance before it is split into thousands and remainder as
                        ' in the top band.
                        Dim RemOrani As Integer = Math.Floor(.DirekBastanMesafe / scale / 1000)
                        Dim XmOrani As Double = (.DirekBastanMesafe / scale) - (RemOrani * 1000)

                        textyaz(RemOrani & ".5" & Math.Round(XmOrani, 2).ToString().Replace(AppSession.PointSep, AppSession.Fark_Separator), .StartPt.X - AppSession.ActiveDoc1.ActiveCamera.Lens.focaldistance / 2 - 3, -81, 2, 0, False)
                        ' The pole angle is printed in degrees and in gon (400 per full turn), so
                        ' 90° also shows as 100.
                        textyaz(FormatNumber(.DirekAci, 2) & AppSession.derece_ & FormatNumber(400 * .DirekAci / 360, 2) & AppSession.gonYonlendirme, .StartPt.X - AppSession.ActiveDoc1.ActiveCamera.Lens.focaldistance / 2 - 3, -87, 2, 0, False)


                        If AppSession.ColorDrawing = False Then Gl.glColor3f(1.0, 1.0, 1.0)

                        ' Tick inside the span row, from y -71 to -77, marking the pole's
                        ' position.
                        Gl.glBegin(Gl.GL_LINES)
                        Gl.glVertex3f(.StartPt.X, -71, 0)
                        Gl.glVertex3f(.StartPt.X, -77, 0)
                        Gl.glEnd()

                    End With

                Next


            End If


        Catch ex As Exception

        End Try

    End Sub

End Class

End Namespace
