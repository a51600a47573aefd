' Draws the tabular data band under a line profile drawing, with a project-information and legend
' block to its left and a plan strip of pole symbols below it. DrawPoleProfile reads one
' ENH_profil: its elevation points fill the upper rows with labels, elevations, chainages and span
' lengths, its polygon vertices get deflection-angle labels, and its poles fill the lower rows and
' the symbol strip at y = -110. The layer, text style and line type are resolved once, through
' late-bound CallByName chains on the active document, and passed to every DrawLabel, Line and
' PolyLineObj call, so all output shares them. The row heights in sozluk drive both the row titles
' and the horizontal grid lines. The chainage of the last collected elevation point fixes where
' the band's right edge ends.
Option Compare Text

Imports EnhProfil
Imports ObjLib

Namespace Drafting
    Partial Module ProfileDrawer

        ''' <summary>
        ''' Everything is drawn in one pass and nothing is returned. Elevation-point data is placed
        ''' at chainage times yatay_olcek, while pole data uses StartPt.X or DirekBastanMesafe
        ''' directly; the division by yatay_olcek further down shows those values are treated as
        ''' already scaled. kotlayer is reassigned along the way (white, grey for two border lines,
        ''' then white again), and each drawing call takes whatever colour is current when it runs.
        ''' </summary>
        Private Sub DrawPoleProfile(yenitril As ENH_profil)
            Dim dikey_olcek, yatay_olcek As Double
            dikey_olcek = yenitril.DikeyOlcek
            yatay_olcek = yenitril.YatayOlcek
            Dim KotPt = yenitril.KotPtler
            Dim kotlayer As New AciColor(1, 1, 1)
            Dim vtx As Object
            Dim pllist As New List(Of PolylineVertex)
            ' Three nested property gets, the last one with an argument, all named by resource
            ' strings. The object found is passed as the layer argument to every drawing call
            ' below.
            Dim cur_intlayer = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.Fu, CallType.Get), ProjectText.TextResources.FV, CallType.Get), ProjectText.TextResources.Fv, CallType.Get, ProjectText.TextResources.OS)
            ' Text style and line type are fetched the same late-bound way, once, and reused by
            ' every label and line.
            Dim cur_Textstyle = CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.FX, CallType.Get), ProjectText.TextResources.Fv, CallType.Get, ProjectText.TextResources.Fx)
            Dim cur_ltype = CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.FY, CallType.Get), ProjectText.TextResources.Fy, CallType.Get, ProjectText.TextResources.FZ)

            Dim xs As Integer
            Dim ln As Double
            Dim fint As Double
            Dim orta As Integer
            Dim txt As String
            Dim p1, p2, p3, p4
            fint = 0
            ' Reading entry 1 expects KotPt to hold at least two points. The value is replaced by
            ' a later assignment before anything uses it.
            fint = KotPt(1).BastanMesafe
            Dim myUTM As New List(Of Vector)
            Dim intPtNo As New List(Of Integer)
            Dim myArrl As New List(Of Double)
            ' myArrl starts with a 0 so that entry k holds the straight distance from collected
            ' point k-1 to point k. Entry 0 belongs to the first point, which has no predecessor.
            myArrl.Add(0)
            For l As Integer = 0 To KotPt.Count - 1
                Dim newp = KotPt(l).utm
                ' Only points with a nonzero SomeNo are kept. intPtNo remembers each kept point's
                ' index in KotPt so the next loop can get back to the full record.
                If KotPt(l).SomeNo <> 0 Then
                    myUTM.Add(newp)
                    intPtNo.Add(l)
                    If myUTM.Count > 1 Then
                        Dim p_before = myUTM(myUTM.Count - 2)
                        Dim cur_p = myUTM(myUTM.Count - 1)
                        ' Planar distance on X and Y only; for example, points at (0,0) and (3,4)
                        ' add 5.
                        ln = Math.Sqrt(((cur_p.X - p_before.X) ^ 2) + ((cur_p.Y - p_before.Y) ^ 2))
                        myArrl.Add(ln)
                    End If

                End If

            Next


            ' fint is reset so that, if no point was collected, the band's right edge later falls
            ' 15 drawing units past x = 0.
            fint = 0
            ' txt ends up holding the chainage text of the last collected point, which the project
            ' block prints later.
            txt = ProjectText.TextResources.dK

            Dim iclist As New ArrayList

            ' For each collected point this loop draws the label, elevation and chainage rows.
            ' From the second point on, it also draws the span length centred in its segment.
            For intx As Integer = 0 To myUTM.Count - 1
                Dim int As Integer = intPtNo(intx)
                fint = KotPt(int).BastanMesafe

                ' The label is shifted left by a document value read through a late-bound lookup.
                ' The same three-step lookup is repeated for the pole columns further down.
                DrawLabel(KotPt(int).label, (fint * yatay_olcek) - CallByName(CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.dX, CallType.Get), ProjectText.TextResources.fR, CallType.Get), ProjectText.TextResources.fr, CallType.Get), -4.5, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                ' Elevation is rounded to two decimals, with one resource substring replaced by
                ' another, and drawn at y = -19 with 90 passed where the label above passes 0.
                DrawLabel(Math.Round(KotPt(int).z, 2).ToString.Replace(ProjectText.TextResources.fS, ProjectText.TextResources.dW), fint * yatay_olcek, -19, 2, 90, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)

                ' iclist keeps each chainage once; Contains compares the boxed Double values, so
                ' only exact repeats are dropped. These values become the tick marks drawn after
                ' the row loop.
                If Not iclist.Contains(fint) Then
                    iclist.Add(fint)
                End If
                ' The chainage is split into thousands and remainder: fint = 1234.567 gives tam =
                ' 1 and art = 234.567, shown as 1, then the eV resource, then 234.57.
                Dim tam As Integer = Math.Floor(fint / 1000)
                Dim art As Double = fint - (tam * 1000)

                DrawLabel(tam & ProjectText.TextResources.eV & Math.Round(art, 2).ToString.Replace(ProjectText.TextResources.fS, ProjectText.TextResources.dW), (fint * yatay_olcek) + 0.5, -34, 2, 90, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)

                txt = tam & ProjectText.TextResources.eV & Math.Round(art, 2).ToString.Replace(ProjectText.TextResources.fS, ProjectText.TextResources.dW)
                If intx > 0 Then
                    ' The span is looked up by SomeNo - 1, not by intx. It is the segment ending
                    ' at this point only while the kept points carry SomeNo 1, 2, 3 and so on, in
                    ' the order they were collected.
                    Dim iclt As Double = myArrl(KotPt(int).SomeNo - 1)
                    Dim ortamesafe As Integer = 0
                    ' ortamesafe is the midpoint chainage, the previous point plus half the span,
                    ' converted to Integer. With a previous chainage of 100 and a span of 50 it is
                    ' 125. When fint is 0 it stays 0.
                    If fint > 0 Then
                        Dim prevIntX As Integer = intPtNo(intx - 1)
                        ortamesafe = KotPt(prevIntX).BastanMesafe + iclt / 2
                    End If

                    ' The span length is placed 5 units left of the scaled midpoint, at y = -40.
                    DrawLabel(Math.Round(iclt, 2).ToString.Replace(ProjectText.TextResources.fS, ProjectText.TextResources.dW), (ortamesafe * yatay_olcek) - 5, -40, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                End If


            Next

            Dim dir As Direk
            Dim Aci As Double
            Dim newPt As Boolean
            ' Deflection labels are drawn only for polygon vertices that have a matching pole;
            ' vertices without one get nothing.
            For dk = 0 To yenitril.polygonlist.Count - 1

                dir = Nothing
                ' A linear search takes the first pole whose point number equals this vertex's
                ' number.
                For dn As Integer = 0 To yenitril.Direkler.Count - 1
                    If yenitril.Direkler(dn).SomeNokta.SomeNo = yenitril.polygonlist(dk).SomeNo Then
                        dir = yenitril.Direkler(dn)
                        Exit For
                    End If
                Next
                newPt = True
                If Not dir Is Nothing Then

                    ' A slack span, an underground crossing, or a zero weight span on either side
                    ' makes the label show 0, because Aci then stays 180.
                    If dir.GevsekBag Then newPt = False
                    If dir.YeraltiGecisi Then newPt = False
                    If dir.DirekAgirlikAcikligiSol = 0 Then newPt = False
                    If dir.DirekAgirlikAcikligiSag = 0 Then newPt = False

                    Aci = 180
                    ' The vertex needs a neighbour on both sides. The upper bound is taken from
                    ' myUTM.Count, the number of collected elevation points, not from polygonlist.
                    If newPt AndAlso (dk > 0 And dk < myUTM.Count - 1) Then

                        Dim p1v = yenitril.polygonlist(dk - 1).utm
                        Dim p2v = yenitril.polygonlist(dk).utm
                        Dim p3v = yenitril.polygonlist(dk + 1).utm
                        Dim pv1 = New Vector(p1v.X, p1v.Y, 0)
                        Dim pv2 = New Vector(p2v.X, p2v.Y, 0)

                        Dim pv3 = New Vector(p3v.X, p3v.Y, 0)
                        Dim v1, v2, v3 As Vector
                        v3 = pv1 - pv2
                        v1 = v3.norm()
                        v3 = pv3 - pv2
                        v2 = v3.norm()
                        ' This is the angle between the directions to the previous and next
                        ' vertex. The dot product is clamped to [-1, 1] before Acos so rounding
                        ' cannot produce NaN. A straight run gives 180, so the printed |180 - Aci|
                        ' is 0; a right-angle turn gives 90.
                        Aci = Math.Acos(Math.Max(-1.0, Math.Min(1.0, v1.dot_product(v1, v2)))) * 180 / Math.PI
                    End If

                    ' The value is rounded to one decimal and placed at the vertex chainage, 70
                    ' units above its Gercek_Coord.Y.
                    DrawLabel(ProjectText.TextResources.fs & Math.Round(Math.Abs(180 - Aci), 1) & ProjectText.TextResources.fT, yenitril.polygonlist(dk).BastanMesafe * yatay_olcek, yenitril.polygonlist(dk).Gercek_Coord.Y + 70, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)

                End If
            Next

            ' Row heights of the band. Entry 0 is unused, so row k reads index k. The running sum
            ' gives each row's bottom edge: -6, -21, -36, -42, -48, -54, -60, -71, -77, -83 and
            ' -89. The whole band is therefore 89 units tall, matching the -89 ends of the title
            ' column lines.
            Dim sozluk(11) As Double
            sozluk(0) = 0
            sozluk(1) = 6
            sozluk(2) = 15
            sozluk(3) = 15
            sozluk(4) = 6
            sozluk(5) = 6
            sozluk(6) = 6
            sozluk(7) = 6
            sozluk(8) = 11
            sozluk(9) = 6
            sozluk(10) = 6
            sozluk(11) = 6


            xs = 0
            ' After row orta's height is added, xs is the depth of that row's bottom edge.
            For orta = 1 To 11
                xs += sozluk(orta)

                kotlayer = New AciColor(1, 1, 1)
                ' The project block is drawn only on the first pass. kt1 = 30 lifts it above the
                ' band's top edge at y = 0.
                If orta = 1 Then
                    'Proje Bilgileri ====================================================================

                    Dim projebilgtip = yenitril.ProjeBilgi
                    Dim kt1 As Double = 30
                    Dim defmf = CallByName(CallByName(AppSession.ActiveMainform1, ProjectText.TextResources.DR, CallType.Get), ProjectText.TextResources.dm, CallType.Get)
                    ' Only the text before the first "." of bolge is shown.
                    DrawLabel(projebilgtip.bolge.Split(".")(0) & ProjectText.TextResources.ft, -75, 60 + kt1, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                    Dim aslenght As Double = 0

                    Dim protipAdi = ProjectText.TextResources.dK

                    ' The first matching substring wins. Three of the four matches also move the
                    ' conductor label 7 units left through aslenght. String.Contains is
                    ' case-sensitive, since Option Compare Text does not apply to it.
                    If projebilgtip.TipProjeAdi.Contains(ProjectText.TextResources.fU) Then
                        protipAdi = ProjectText.TextResources.fU
                        aslenght = 7
                    ElseIf projebilgtip.TipProjeAdi.Contains(ProjectText.TextResources.fu) Then
                        protipAdi = ProjectText.TextResources.fu
                        aslenght = 7

                    ElseIf projebilgtip.TipProjeAdi.Contains(ProjectText.TextResources.fV) Then
                        protipAdi = ProjectText.TextResources.fv
                    ElseIf projebilgtip.TipProjeAdi.Contains(ProjectText.TextResources.fW) Then
                        protipAdi = ProjectText.TextResources.fw
                        aslenght = 7
                    End If
                    DrawLabel(protipAdi & ProjectText.TextResources.fX, -75, 55 + kt1, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)

                    'iletkenTipi
                    Dim iltext As String = ProjectText.TextResources.dK
                    ' The conductor type comes from a late-bound property on a member of the main
                    ' form. A value that matches none of the five enum cases leaves the dK text.
                    Select Case CallByName(defmf, ProjectText.TextResources.dn, CallType.Get)
                        Case iletkentip.iletkentip_2x70Th
                            iltext = ProjectText.TextResources.fx
                        Case iletkentip.iletkentip_Cardinal
                            iltext = ProjectText.TextResources.fY
                        Case iletkentip.iletkentip_Insert3
                            iltext = ProjectText.TextResources.fy
                        Case iletkentip.iletkentip_BlueJay
                            iltext = ProjectText.TextResources.fZ
                        Case iletkentip.iletkentip_DefWHal
                            iltext = ProjectText.TextResources.fz
                    End Select
                    DrawLabel(iltext.ToUpper, -45 - aslenght, 55 + kt1, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                    DrawLabel(ProjectText.TextResources.GA, -75, 50 + kt1, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)

                    Dim izo1, izo2, izo3, izo4 As String
                    izo1 = ProjectText.TextResources.dK
                    izo2 = ProjectText.TextResources.dK
                    izo3 = ProjectText.TextResources.dK
                    izo4 = ProjectText.TextResources.dK


                    ' Under Option Compare Text, this string Select Case and the string = and <>
                    ' comparisons below ignore letter case.
                    Select Case projebilgtip.Gerilimindex
                        Case ProjectText.TextResources.Ga, ProjectText.TextResources.GB
                            izo3 = ProjectText.TextResources.Gb
                        Case ProjectText.TextResources.GC
                            izo3 = ProjectText.TextResources.Gc
                    End Select
                    ' Every pole is scanned. A matching left insulator sets izo1, any other left
                    ' value sets izo2, and a match on any of the three sides can set izo3 or izo4.
                    ' Values are only ever set and never cleared, so a single pole is enough to
                    ' set each one.
                    For dn As Integer = 0 To yenitril.Direkler.Count - 1
                        Select Case yenitril.Direkler(dn).izolatorTipi_sol
                            Case ProjectText.TextResources.GD, ProjectText.TextResources.Gd
                                izo1 = ProjectText.TextResources.GE
                            Case Else
                                izo2 = ProjectText.TextResources.Gh
                        End Select
                        If (yenitril.Direkler(dn).izolatorTipi_sol = ProjectText.TextResources.GI) Or (yenitril.Direkler(dn).izolatorTipi_sag = ProjectText.TextResources.GI) Or (yenitril.Direkler(dn).izolatorTipi_orta = ProjectText.TextResources.GI) Or
                           (yenitril.Direkler(dn).izolatorTipi_sol = ProjectText.TextResources.ew) Or (yenitril.Direkler(dn).izolatorTipi_sag = ProjectText.TextResources.ew) Or (yenitril.Direkler(dn).izolatorTipi_orta = ProjectText.TextResources.ew) Or
                           (yenitril.Direkler(dn).izolatorTipi_sol = ProjectText.TextResources.Gi) Or (yenitril.Direkler(dn).izolatorTipi_sag = ProjectText.TextResources.Gi) Or (yenitril.Direkler(dn).izolatorTipi_orta = ProjectText.TextResources.Gi) Then

                            izo3 = ProjectText.TextResources.GJ
                        End If
                        If (yenitril.Direkler(dn).izolatorTipi_sol = ProjectText.TextResources.Gj) Or (yenitril.Direkler(dn).izolatorTipi_sag = ProjectText.TextResources.Gj) Or (yenitril.Direkler(dn).izolatorTipi_orta = ProjectText.TextResources.Gj) Or
                           (yenitril.Direkler(dn).izolatorTipi_sol = ProjectText.TextResources.Gj) Or (yenitril.Direkler(dn).izolatorTipi_sag = ProjectText.TextResources.Gj) Or (yenitril.Direkler(dn).izolatorTipi_orta = ProjectText.TextResources.Gj) Or
                           (yenitril.Direkler(dn).izolatorTipi_sol = ProjectText.TextResources.Gj) Or (yenitril.Direkler(dn).izolatorTipi_sag = ProjectText.TextResources.Gj) Or (yenitril.Direkler(dn).izolatorTipi_orta = ProjectText.TextResources.Gj) Then
                            izo4 = ProjectText.TextResources.GK
                        End If

                    Next


                    ' Fallbacks: izo1 takes izo2 when no pole matched, and izo3 takes izo4 when
                    ' neither the voltage index nor any pole set it.
                    If izo1 = ProjectText.TextResources.dK Then izo1 = izo2
                    If izo3 = ProjectText.TextResources.dK Then izo3 = izo4


                    DrawLabel(izo3, -59, 50 + kt1, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                    DrawLabel(izo1, -42, 50 + kt1, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)



                    'Separator -5
                    Dim ztoadd As Integer = 0
                    Dim xtoadd As Integer = -15
                    ' When izo4 is set, two extra lines are printed and every later row of the
                    ' block moves down by 5 (ztoadd = -5). The Gl label also moves from x = -75 to
                    ' x = -60, so it lands at y = 70 instead of 75.
                    If izo4 <> ProjectText.TextResources.dK Then
                        DrawLabel(ProjectText.TextResources.Gk, -75, 45 + kt1, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                        DrawLabel(izo4, -70, 45 + kt1, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                        DrawLabel(ProjectText.TextResources.GL, -75, 40 + kt1, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                        ztoadd = -5
                        xtoadd = 0
                    End If

                    DrawLabel(ProjectText.TextResources.Gl, -60 + xtoadd, 45 + ztoadd + kt1, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)

                    DrawLabel(ProjectText.TextResources.GM, -75, 40 + ztoadd + kt1, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)

                    DrawLabel(ProjectText.TextResources.Gm, -75, 35 + ztoadd + kt1, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)

                    'Legend

                    DrawLabel(ProjectText.TextResources.di & 1000 / dikey_olcek, -47, 17 + kt1, 3, 90, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                    ' Both legend texts print 1000 divided by a scale, the vertical one with 90
                    ' passed after the height; a scale of 10 prints 100.
                    DrawLabel(ProjectText.TextResources.di & 1000 / yatay_olcek, -45, 9 + kt1, 3, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)

                    'Legend Graphic
                    p1 = New Vector(-45, 15 + kt1, 0)
                    p2 = New Vector(-30, 15 + kt1, 0)
                    p3 = New Vector(-45, 15 + kt1, 0)
                    p4 = New Vector(-45, 30 + kt1, 0)
                    ' Two axis lines meet at (-45, 45), running 15 units along X and 15 along Y
                    ' since kt1 = 30. Every Line in this method is built with a new GetGlID id,
                    ' then regen and BBoxupdate are called on it.
                    Dim lnx As New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                    lnx.regen()
                    lnx.BBoxupdate()
                    Dim lny As New Line(p3, p4, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                    lny.regen()
                    lny.BBoxupdate()

                    ' Two short lines form an arrowhead at the end of the X axis, with its tip at
                    ' (-27, 45).
                    p1 = New Vector(-30, 14 + kt1, 0)
                    p2 = New Vector(-27, 15 + kt1, 0)
                    p3 = New Vector(-30, 16 + kt1, 0)

                    Dim lncx1, lncx2 As Line
                    lncx1 = New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                    lncx1.regen()
                    lncx1.BBoxupdate()

                    lncx2 = New Line(p2, p3, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                    lncx2.regen()
                    lncx2.BBoxupdate()

                    ' Same construction at the end of the Y axis, with its tip at (-45, 63).
                    p1 = New Vector(-46, 30 + kt1, 0)
                    p2 = New Vector(-45, 33 + kt1, 0)
                    p3 = New Vector(-44, 30 + kt1, 0)

                    Dim lryd1, lryd2 As Line
                    lryd1 = New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                    lryd1.regen()
                    lryd1.BBoxupdate()

                    lryd2 = New Line(p2, p3, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                    lryd2.regen()
                    lryd2.BBoxupdate()

                    ' A short bar at y = 32 from x = -9.7 to -8.3, and a line from its right end
                    ' down to (-9, 30).
                    p1 = New Vector(-9.7, 2 + kt1, 0)
                    p2 = New Vector(-8.3, 2 + kt1, 0)
                    p3 = New Vector(-9, 0 + kt1, 0)

                    Dim lck1, lck2 As Line
                    lck1 = New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                    lck1.regen()
                    lck1.BBoxupdate()

                    lck2 = New Line(p2, p3, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                    lck2.regen()
                    lck2.BBoxupdate()

                    'end legend graphic
                    DrawLabel(ProjectText.TextResources.eV & FormatNumber(yenitril.TabiiZeminKotuBaslangic, 2) & ProjectText.TextResources.fe, -12, 3, 1.5, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)


                    ' txt is the chainage text of the last collected point from the first loop,
                    ' printed after the GN resource.
                    DrawLabel(ProjectText.TextResources.GN & txt, -75, 5 + ztoadd + kt1, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                    DrawLabel(ProjectText.TextResources.Gn, -64, 0 + ztoadd + kt1, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                    DrawLabel(ProjectText.TextResources.GO, -64, -5 + ztoadd + kt1, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)


                    ' Two horizontal lines from x = -50 to -14, each one unit above the y given to
                    ' the Gn and GO labels.
                    p1 = New Vector(-50, 0 + ztoadd + kt1 + 1, 0)
                    p2 = New Vector(-14, 0 + ztoadd + kt1 + 1, 0)
                    p3 = New Vector(-50, -5 + ztoadd + kt1 + 1, 0)
                    p4 = New Vector(-14, -5 + ztoadd + kt1 + 1, 0)

                    Dim lnbg1, lnbg2 As Line
                    lnbg1 = New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                    lnbg1.regen()
                    lnbg1.BBoxupdate()

                    lnbg2 = New Line(p3, p4, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                    lnbg2.regen()
                    lnbg2.BBoxupdate()

                    'separator
                    DrawLabel(ProjectText.TextResources.Go, -75, -10 + ztoadd + kt1, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)

                    'End Proje Bilgileri======================================================================

                End If


                ' Grey is used for the two title-column borders at x = -75 and x = -10, which span
                ' the band's full 89 units. Both are created again on every pass of the loop.
                kotlayer = New AciColor(0.4, 0.4, 0.4)
                p1 = New Vector(-75, 0, 0)
                p2 = New Vector(-75, -89, 0)
                Dim lnli As New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                lnli.regen()
                lnli.BBoxupdate()

                p1 = New Vector(-10, 0, 0)
                p2 = New Vector(-10, -89, 0)
                Dim lnli2 As New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                lnli2.regen()
                lnli2.BBoxupdate()

                ' Back to white, so the row titles and all later geometry use it.
                kotlayer = New AciColor(1, 1, 1)

                Dim graftext As String = ProjectText.TextResources.dK
                Select Case orta
                    Case 1 : graftext = ProjectText.TextResources.GP
                    Case 2 : graftext = ProjectText.TextResources.Gp
                    Case 3 : graftext = ProjectText.TextResources.GQ
                    Case 4 : graftext = ProjectText.TextResources.Gq
                    Case 5 : graftext = ProjectText.TextResources.GR
                    Case 6 : graftext = ProjectText.TextResources.Gr
                    Case 7 : graftext = ProjectText.TextResources.GS
                    Case 8 : graftext = ProjectText.TextResources.Gs
                    Case 9 : graftext = ProjectText.TextResources.GT
                    Case 10 : graftext = ProjectText.TextResources.Gt
                    Case 11 : graftext = ProjectText.TextResources.GU
                End Select


                ' Each title sits 2 units above its row's bottom edge; row 1, with a height of 6,
                ' gets its title at y = -4.
                DrawLabel(graftext, -70, (0 - xs) + 2, 2.5, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
            Next
            Dim cnt As Integer
            ' Tick marks are drawn at every distinct elevation chainage across row 4, from y = -36
            ' to y = -42.
            For cnt = 0 To iclist.Count - 1
                p1 = New Vector(iclist(cnt) * yatay_olcek, -36, 0)
                p2 = New Vector(iclist(cnt) * yatay_olcek, -42, 0)
                Dim ln1 As Line
                ln1 = New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                ln1.regen()
                ln1.BBoxupdate()

            Next

            iclist = Nothing
            p1 = New Vector(-75, 0, 0)
            ' Top edge of the band, from the title column to 15 units past the last collected
            ' chainage, which fint still holds from the first loop.
            p2 = New Vector((fint * yatay_olcek) + 15, 0, 0)
            Dim lnc As New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
            lnc.regen()
            lnc.BBoxupdate()


            xs = 0
            ' The same running sum as before, now drawing each row's bottom line across the full
            ' width. xs ends at 89, which the right border uses.
            For orta = 1 To 11
                xs += sozluk(orta)

                p1 = New Vector(-75, 0 - xs, 0)
                p2 = New Vector((fint * yatay_olcek) + 15, 0 - xs, 0)
                Dim lnli2 As New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                lnli2.regen()
                lnli2.BBoxupdate()
            Next
            p1 = New Vector((fint * yatay_olcek) + 15, 0, 0)
            p2 = New Vector((fint * yatay_olcek) + 15, 0 - xs, 0)
            Dim lnx1 As New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
            lnx1.regen()
            lnx1.BBoxupdate()

            '==================================================
            If yenitril.Direkler.Count > 0 Then
                Dim AraMesafe = yenitril.Direkler(0).DirekSolAciklik
                ' Pole columns: each pole's StartPt.X positions its number, type, the parts of
                ' TraversTipi, span, chainage and angle. They run from y = -52 down to y = -87.
                For Nok As Integer = 0 To yenitril.Direkler.Count - 1
                    Dim Dirk = yenitril.Direkler(Nok)
                    ' With the shared ayirimvar flag off, poles are numbered from 1 (DirekNo + 1);
                    ' with it on, DirekNo is shown as stored.
                    If Not EnhProfil.EnhProfil.ayirimvar Then
                        DrawLabel(Dirk.DirekNo + 1, Dirk.StartPt.X - 1, -52, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                    Else
                        DrawLabel(Dirk.DirekNo, Dirk.StartPt.X - 1, -52, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                    End If
                    Dim kstr As String = ProjectText.TextResources.dK
                    ' Poles with ikizDirek above 0 get the ox prefix before their type.
                    If Dirk.ikizDirek > 0 Then kstr = ProjectText.TextResources.ox
                    DrawLabel(kstr & Dirk.DirekTipi, Dirk.StartPt.X - CallByName(CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.dX, CallType.Get), ProjectText.TextResources.fR, CallType.Get), ProjectText.TextResources.fr, CallType.Get) / 2 - 1, -58, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)

                    Dim itkitip = ProjectText.TextResources.dK
                    Dim tentip = Dirk.TraversTipi

                    Dim izolator = ProjectText.TextResources.dK

                    Dim direkT = CType(CallByName(Dirk.TipProje, ProjectText.TextResources.Gu, CallType.Get), DirekCesitType)
                    If Dirk.TraversTipi IsNot Nothing Then
                        ' A TraversTipi containing the GV resource is split on "|". "A|B" gives
                        ' tentip A and itkitip B; "A|B|C" gives tentip A, izolator B and itkitip
                        ' C. At least two parts are needed, because tens(1) is read in either
                        ' branch.
                        If tentip.Contains(ProjectText.TextResources.GV) Then


                            Dim tens As String() = tentip.Split("|")
                            tentip = tens(0)
                            If tens.Count < 3 Then
                                itkitip = tens(1)
                            Else
                                izolator = tens(1)
                                itkitip = tens(2)

                            End If
                        End If

                        DrawLabel(tentip, Dirk.StartPt.X - CallByName(CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.dX, CallType.Get), ProjectText.TextResources.fR, CallType.Get), ProjectText.TextResources.fr, CallType.Get) / 2 - 3, -63, 1.5, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                    End If
                    ' Parts left at the dK resource are not drawn.
                    If izolator <> ProjectText.TextResources.dK Then DrawLabel(izolator, Dirk.StartPt.X - CallByName(CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.dX, CallType.Get), ProjectText.TextResources.fR, CallType.Get), ProjectText.TextResources.fr, CallType.Get) / 2 - 3, -66, 1.5, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                    If itkitip <> ProjectText.TextResources.dK Then DrawLabel(itkitip, Dirk.StartPt.X - CallByName(CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.dX, CallType.Get), ProjectText.TextResources.fR, CallType.Get), ProjectText.TextResources.fr, CallType.Get) / 2 - 3, -69, 1.5, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)


                    ' BransmanTraversTipi and TraversTipiAlt are drawn on the same y = -69 row as
                    ' itkitip.
                    If Dirk.BransmanTravers Then


                        DrawLabel(Dirk.BransmanTraversTipi, Dirk.StartPt.X - CallByName(CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.dX, CallType.Get), ProjectText.TextResources.fR, CallType.Get), ProjectText.TextResources.fr, CallType.Get) / 2 - 3, -69, 1.5, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                    End If

                    If Dirk.TraversTipiAlt <> ProjectText.TextResources.dK Then
                        DrawLabel(Dirk.TraversTipiAlt, Dirk.StartPt.X - CallByName(CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.dX, CallType.Get), ProjectText.TextResources.fR, CallType.Get), ProjectText.TextResources.fr, CallType.Get) / 2 - 3, -69, 1.5, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                    End If


                    If Nok > 0 Then
                        ' The span to the previous pole is centred between the two poles. Half the
                        ' document offset is removed, then half of DirekSolAciklik scaled by
                        ' yatay_olcek, then 1.5 more. The first pole has no span.
                        DrawLabel(Math.Round(Dirk.DirekSolAciklik, 2).ToString.Replace(ProjectText.TextResources.fS, ProjectText.TextResources.dW), Dirk.StartPt.X - CallByName(CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.dX, CallType.Get), ProjectText.TextResources.fR, CallType.Get), ProjectText.TextResources.fr, CallType.Get) / 2 - (Dirk.DirekSolAciklik * yatay_olcek / 2) - 1.5, -75, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                    End If
                    ' DirekBastanMesafe is divided by yatay_olcek to recover the ground chainage.
                    ' For example, 2468.4 at scale 2 is 1234.2, which is split into 1 and 234.2.
                    Dim tam As Integer = Math.Floor(Dirk.DirekBastanMesafe / yatay_olcek / 1000)
                    Dim art As Double = Dirk.DirekBastanMesafe / yatay_olcek - (tam * 1000)
                    DrawLabel(tam & ProjectText.TextResources.eV & Math.Round(art, 2).ToString.Replace(ProjectText.TextResources.fS, ProjectText.TextResources.dW), Dirk.StartPt.X - CallByName(CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.dX, CallType.Get), ProjectText.TextResources.fR, CallType.Get), ProjectText.TextResources.fr, CallType.Get) / 2 - 3, -81, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)

                    ' The angle is printed in degrees, then converted to gon by 400/360; 90
                    ' degrees prints 100.
                    DrawLabel(FormatNumber(Dirk.DirekAci, 2) & ProjectText.TextResources.GW & FormatNumber((400 * Dirk.DirekAci) / 360, 2) & ProjectText.TextResources.Gw, Dirk.StartPt.X - CallByName(CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.dX, CallType.Get), ProjectText.TextResources.fR, CallType.Get), ProjectText.TextResources.fr, CallType.Get) / 2 - 3, -87, 2, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)

                    ' A tick through the span row at the pole, from y = -71 to y = -77.
                    p1 = New Vector(Dirk.StartPt.X, -71, 0)
                    p2 = New Vector(Dirk.StartPt.X, -77, 0)
                    Dim ln1 As New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                    ln1.regen()
                    ln1.BBoxupdate()

                Next
                '======================================================================================================
                For Nok As Integer = 0 To yenitril.Direkler.Count - 1

                    ' Plan strip along y = -110. DirekBastanMesafe is used directly as x, with no
                    ' scaling.
                    Dim curx As Object = yenitril.Direkler(Nok).DirekBastanMesafe
                    Dim dirPt As New Vector(curx, -110, 0)

                    Dim thisDir = yenitril.Direkler(Nok)
                    If Nok > 0 Then

                        ' Incoming direction from the previous pole, flattened to the XY plane.
                        Dim p1v = yenitril.Direkler(Nok - 1).SomeNokta.utm
                        Dim p2v = thisDir.SomeNokta.utm
                        p1v.Z = 0
                        p2v.Z = 0
                        Dim v0 = p2v - p1v
                        Dim v1 = v0.norm()
                        ' Only inner poles get a direction arrow, since the last pole has no
                        ' outgoing direction. The connecting line below is still drawn for it.
                        If Nok < yenitril.Direkler.Count - 1 Then
                            Dim curdir = yenitril.Direkler(Nok + 1)
                            Dim p3v = curdir.SomeNokta.utm
                            p3v.Z = 0
                            Dim v0_1 = p3v - p2v
                            Dim v2 = v0_1.norm()
                            ' The sign of CalcNormal's Z picks which side the arrow turns to
                            ' below.
                            Dim v3 = v1.CalcNormal(p1v, p2v, p3v)
                            Dim AciRad As Double = 0
                            If Nok > 0 Then
                                ' Turning angle between the incoming and outgoing directions,
                                ' clamped for Acos; it is 0 for a straight run.
                                AciRad = Math.Acos(Math.Max(-1.0, Math.Min(1.0, v1.dot_product(v1.norm, v2.norm))))
                            End If
                            ' A slack span or underground crossing at this pole or the next one
                            ' makes AciRad 0, so the arrow points straight along +X.
                            If thisDir.GevsekBag Then AciRad = 0
                            If thisDir.YeraltiGecisi Then AciRad = 0

                            If curdir.GevsekBag Then AciRad = 0
                            If curdir.YeraltiGecisi Then AciRad = 0
                            ' A NaN angle (NaN coordinates) draws no arrow or label for this
                            ' pole.
                            If Not Double.IsNaN(AciRad) Then

                                Dim pX As Double = 180

                                ' For a negative Z, the arrow turns clockwise from +X by AciRad,
                                ' and the label is 180 plus the turn in degrees, printed in gon. A
                                ' 30 degree turn gives 210, printed as 233.33.
                                If v3.Z < 0 Then
                                    Dim v2R = New Vector(Math.Cos(AciRad), -Math.Sin(AciRad), 0)
                                    Dim p2r = dirPt + 10 * v2R
                                    p1 = New Vector(dirPt.X, dirPt.Y, 0)
                                    p2 = New Vector(p2r.X, p2r.Y, 0)
                                    Dim lnYon As New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)

                                    lnYon.regen()
                                    lnYon.BBoxupdate()

                                    pX += ((AciRad * 180) / Math.PI)
                                    Dim p2r3 = dirPt + 11 * v2R
                                    DrawLabel(FormatNumber((400 * pX) / 360, 2) & ProjectText.TextResources.Gw, p2r3.X, p2r3.Y, 1, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)

                                    DrawArrowHead(dirPt, p2r, 0, cur_intlayer, kotlayer, cur_ltype)
                                Else
                                    ' Otherwise the arrow turns counter-clockwise and the turn is
                                    ' subtracted: 30 degrees gives 150, printed as 166.67. A
                                    ' straight run prints 200 in either branch.
                                    Dim v2L = New Vector(Math.Cos(-AciRad), -Math.Sin(-AciRad), 0)
                                    Dim p2l = dirPt + 10 * v2L
                                    p1 = New Vector(dirPt.X, dirPt.Y, 0)
                                    p2 = New Vector(p2l.X, p2l.Y, 0)

                                    Dim lnYon As New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)

                                    lnYon.regen()
                                    lnYon.BBoxupdate()

                                    pX -= ((AciRad * 180) / Math.PI)
                                    Dim p2r3 = dirPt + 11 * v2L
                                    DrawLabel(FormatNumber((400 * pX) / 360, 2) & ProjectText.TextResources.Gw, p2r3.X, p2r3.Y, 1, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                                    DrawArrowHead(dirPt, p2l, 0, cur_intlayer, kotlayer, cur_ltype)
                                End If
                            End If
                        End If

                        ' The connecting line starts 1.3 past the previous pole, which is the
                        ' symbol radius, and ends at this pole's centre.
                        p1 = New Vector(yenitril.Direkler(Nok - 1).DirekBastanMesafe + 1.3, dirPt.Y, 0)
                        p2 = New Vector(curx, dirPt.Y, 0)
                        Dim ln1x As New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                        ln1x.regen()
                        ln1x.BBoxupdate()
                    End If

                    ' Poles of kinds 154, 155 and 156 are drawn as a square of half-width 1.3 with
                    ' crossing diagonals. All other poles are drawn as a circle of radius 1.3.
                    Dim tipCesit = CallByName(thisDir.TipProje, ProjectText.TextResources.GX, CallType.Get)
                    If tipCesit = DirekCesitType.DirekCesit_154 OrElse
                        tipCesit = DirekCesitType.DirekCesit_155 OrElse
                        tipCesit = DirekCesitType.DirekCesit_156 Then
                        pllist.Clear()
                        vtx = New PolylineVertex
                        ' Each vertex point is assigned late-bound through the property named by
                        ' the [Or] resource. The fifth vertex repeats the first to close the
                        ' square's outline.
                        CallByName(vtx, ProjectText.TextResources.[Or], CallType.Let, New Vector(dirPt.X - 1.3, dirPt.Y - 1.3, 0))
                        pllist.Add(vtx)
                        vtx = New PolylineVertex
                        CallByName(vtx, ProjectText.TextResources.[Or], CallType.Let, New Vector(dirPt.X + 1.3, dirPt.Y - 1.3, 0))
                        pllist.Add(vtx)
                        vtx = New PolylineVertex
                        CallByName(vtx, ProjectText.TextResources.[Or], CallType.Let, New Vector(dirPt.X + 1.3, dirPt.Y + 1.3, 0))
                        pllist.Add(vtx)
                        vtx = New PolylineVertex
                        CallByName(vtx, ProjectText.TextResources.[Or], CallType.Let, New Vector(dirPt.X - 1.3, dirPt.Y + 1.3, 0))
                        pllist.Add(vtx)
                        vtx = New PolylineVertex
                        CallByName(vtx, ProjectText.TextResources.[Or], CallType.Let, New Vector(dirPt.X - 1.3, dirPt.Y - 1.3, 0))
                        pllist.Add(vtx)
                        Dim plyLn As New PolyLineObj(0, AppSession.GetGlID(), pllist.ToArray, True, cur_intlayer, kotlayer, True, cur_ltype, LineWeight.ByLayer)
                        plyLn.BBoxupdate()
                        plyLn.regen()
                        pllist.Clear()
                        pllist.Clear()
                        ' Vertex order bottom-left, top-right, bottom-right, top-left traces both
                        ' diagonals with the right side between them.
                        vtx = New PolylineVertex
                        CallByName(vtx, ProjectText.TextResources.[Or], CallType.Let, New Vector(dirPt.X - 1.3, dirPt.Y - 1.3, 0))
                        pllist.Add(vtx)
                        vtx = New PolylineVertex
                        CallByName(vtx, ProjectText.TextResources.[Or], CallType.Let, New Vector(dirPt.X + 1.3, dirPt.Y + 1.3, 0))
                        pllist.Add(vtx)
                        vtx = New PolylineVertex
                        CallByName(vtx, ProjectText.TextResources.[Or], CallType.Let, New Vector(dirPt.X + 1.3, dirPt.Y - 1.3, 0))
                        pllist.Add(vtx)
                        vtx = New PolylineVertex
                        CallByName(vtx, ProjectText.TextResources.[Or], CallType.Let, New Vector(dirPt.X - 1.3, dirPt.Y + 1.3, 0))
                        pllist.Add(vtx)
                        Dim plyLn2 As New PolyLineObj(0, AppSession.GetGlID(), pllist.ToArray, True, cur_intlayer, kotlayer, True, cur_ltype, LineWeight.ByLayer)
                        plyLn2.BBoxupdate()
                        plyLn2.regen()
                        pllist.Clear()
                    Else

                        pllist.Clear()
                        Dim acc As Double = 0
                        Do
                            Dim nlp1, nlp2 As Double
                            ' Points on a circle of radius 1.3 around dirPt, stepping by π/16
                            ' until the angle passes 2π, which gives about 32 points.
                            nlp1 = dirPt.X + (1.3 * System.Math.Cos(acc))
                            nlp2 = dirPt.Y - (1.3 * System.Math.Sin(acc))

                            vtx = New PolylineVertex
                            CallByName(vtx, ProjectText.TextResources.[Or], CallType.Let, New Vector(nlp1, nlp2, 0))
                            pllist.Add(vtx)
                            acc += (Math.PI / 16)
                        Loop Until acc > (2 * Math.PI)

                        Dim plyLn As New PolyLineObj(0, AppSession.GetGlID(), pllist.ToArray, True, cur_intlayer, kotlayer, True, cur_ltype, LineWeight.ByLayer)
                        plyLn.BBoxupdate()
                        plyLn.regen()
                        pllist.Clear()
                    End If

                    ' Pole number above the symbol, numbered the same way as in the column labels.
                    If Not EnhProfil.EnhProfil.ayirimvar Then
                        DrawLabel(ProjectText.TextResources.Gx & yenitril.Direkler(Nok).DirekNo + 1, dirPt.X - 3, dirPt.Y + 8, 1.5, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                    Else
                        DrawLabel(ProjectText.TextResources.Gx & yenitril.Direkler(Nok).DirekNo, dirPt.X - 3, dirPt.Y + 8, 1.5, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                    End If

                    'tip

                    Dim ttext As String = ProjectText.TextResources.dK
                    If yenitril.Direkler(Nok).ikizDirek > 0 Then ttext = ProjectText.TextResources.ox
                    DrawLabel(ttext & yenitril.Direkler(Nok).DirekTipi, dirPt.X - 1.5, dirPt.Y + 5, 1, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)

                    'kesme
                    If yenitril.Direkler(Nok).SomeNokta.SomeNo > 0 Or yenitril.Direkler(Nok).DirekNo = 0 Then
                        ' The point label is shown for poles standing on a numbered point, and
                        ' always for DirekNo 0.
                        DrawLabel(yenitril.Direkler(Nok).SomeNokta.label, dirPt.X - 1.5, dirPt.Y + 2, 1, 0, cur_intlayer, kotlayer, cur_ltype, cur_Textstyle)
                    End If
                    'akslogoers

                    p1 = New Vector(dirPt.X, dirPt.Y - 1.3, 0)
                    ' A stub below the symbol, from its edge at 1.3 below the centre down to 2
                    ' below it.
                    p2 = New Vector(dirPt.X, dirPt.Y - 2, 0)
                    Dim lnAks As New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                    lnAks.regen()
                    lnAks.BBoxupdate()
                    'toprak
                    p1 = New Vector(dirPt.X - 1, dirPt.Y - 2, 0)
                    ' Ground mark: bars at 2, 2.3 and 2.6 below the centre, 2, 1 and 0.2 units
                    ' wide.
                    p2 = New Vector(dirPt.X + 1, dirPt.Y - 2, 0)
                    Dim lnx2 As New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                    lnx2.regen()
                    lnx2.BBoxupdate()

                    p1 = New Vector(dirPt.X - 0.5, dirPt.Y - 2.3, 0)
                    p2 = New Vector(dirPt.X + 0.5, dirPt.Y - 2.3, 0)
                    Dim lnxt2 As New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                    lnxt2.regen()
                    lnxt2.BBoxupdate()

                    p1 = New Vector(dirPt.X - 0.1, dirPt.Y - 2.6, 0)
                    p2 = New Vector(dirPt.X + 0.1, dirPt.Y - 2.6, 0)
                    Dim lnt As New Line(p1, p2, 0, AppSession.GetGlID(), cur_intlayer, kotlayer, cur_ltype, LineWeight.ByLayer)
                    lnt.regen()
                    lnt.BBoxupdate()

                Next
            End If

        End Sub

    End Module
End Namespace
