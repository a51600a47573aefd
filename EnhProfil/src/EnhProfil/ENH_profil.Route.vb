' Draws a line route and its towers in OpenGL immediate mode, in UTM plan coordinates.
' drawEnhGuzergah measures distances along the KotPtler polyline to place each enhsembol entry,
' either as a point or as a stretch of line. It then draws every tower in Direkler with its number
' and, when a main-form option is set, its Kamulastirma outline, labelled chord half-lengths and
' foundation rectangle. Those outlines come from regenKamulastirma, which runs first when the
' first tower has none. All text goes through one EnhMontajListesi instance shared by both loops.
Option Compare Text

Imports ObjLib
Imports Tao.OpenGl

Namespace EnhProfil
Partial Public Class ENH_profil
    Inherits ObjLib.Entity

    Public Sub drawEnhGuzergah()

        ' Returns without drawing unless both the main-form property chain and the active
        ' document's property resolve to objects; the members are reached by late binding through
        ' CallByName, with names taken from TextResources.
        If CallByName(CallByName(AppSession.ActiveMainform1, ProjectText.TextResources.gi(), CallType.Get), ProjectText.TextResources.gJ(), CallType.Get) Is Nothing Then Exit Sub
        If CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.Dr(), CallType.Get) Is Nothing Then Exit Sub

        Dim la As New EnhMontajListesi

        Dim cc = CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.Dr(), CallType.Get)

        ' An empty route draws nothing; every placement below walks consecutive pairs of KotPtler.
        If KotPtler.Length > 0 Then
            Dim st1 = CallByName(CallByName(CallByName(AppSession.ActiveMainform1, ProjectText.TextResources.gi(), CallType.Get), ProjectText.TextResources.gj(), CallType.Get), ProjectText.TextResources.gK(), CallType.Get)
            Dim st2 = CallByName(CallByName(CallByName(AppSession.ActiveMainform1, ProjectText.TextResources.gi(), CallType.Get), ProjectText.TextResources.gj(), CallType.Get), ProjectText.TextResources.gk(), CallType.Get)
            Dim kpl As KotPtStructure() = KotPtler

            ' With colour drawing off, everything below is drawn in white; otherwise the current
            ' GL colour is kept.
            If AppSession.ColorDrawing = False Then Gl.glColor3f(1, 1, 1)

            ' Only the first tower is checked, so outlines are rebuilt when that tower has none.
            If Direkler.Count > 0 AndAlso Direkler(0).KamulastirmaPointsUtm Is Nothing Then
                regenKamulastirma()
            End If


            For i = 0 To enhsembollist.Count - 1
                Dim enhsembol = enhsembollist(i)
                Dim weh = 0.0
                ' Entries with exactly two coordinates become one point. weh accumulates segment
                ' lengths to find the segment holding GuzergahBastanMesafe1, and the point is
                ' offset from that segment's start by the distance minus its BastanMesafe. The
                ' tests are strict, so a distance exactly on a vertex or beyond the route draws
                ' nothing.
                If enhsembol.UtmCoords.Count = 2 Then
                    For m = 0 To kpl.Length - 2
                        Dim s = kpl(m).utm
                        Dim e = kpl(m + 1).utm
                        Dim norm = (e - s).norm
                        Dim L As Double = (e - s).Lenght
                        ' Example: with segments of 100 and 50 and a distance of 120, the first
                        ' test fails (120 is not below 100), weh becomes 100, and the point falls
                        ' in the second segment, 20 along it when that vertex's BastanMesafe is
                        ' 100.
                        If enhsembol.GuzergahBastanMesafe1 > weh And enhsembol.GuzergahBastanMesafe1 < weh + L Then
                            Dim p1 As Vector = s + norm * (enhsembol.GuzergahBastanMesafe1 - kpl(m).BastanMesafe)
                            Gl.glPointSize(6)
                            Gl.glBegin(Gl.GL_POINTS)
                            Gl.glVertex2f(p1.X, p1.Y)
                            Gl.glEnd()
                            Exit For
                        Else
                            weh += L
                        End If
                    Next
                End If
                ' weh is reset so the strip walk below measures from the route's first vertex
                ' again.
                weh = 0
                ' Entries with more than two coordinates become a strip from GuzergahBastanMesafe1
                ' to GuzergahBastanMesafe2. A segment adds the start point if it lies inside, the
                ' segment end when the stretch runs past it, the end point if it lies inside, and
                ' both vertices when the segment is fully covered.
                If enhsembol.UtmCoords.Count > 2 Then

                    Gl.glLineWidth(4)
                    Gl.glBegin(Gl.GL_LINE_STRIP)

                    ' Example: with segments of 100 and 50 and distances of 30 and 120, the first
                    ' segment adds the point at 30 and its end vertex, and the second adds the
                    ' point 20 along it, giving a three-vertex strip.
                    For m = 0 To kpl.Length - 2
                        Dim s = kpl(m).utm
                        Dim e = kpl(m + 1).utm
                        Dim norm = (e - s).norm
                        Dim L As Double = (e - s).Lenght
                        If enhsembol.GuzergahBastanMesafe1 > weh And enhsembol.GuzergahBastanMesafe1 < weh + L Then
                            Dim p1 As Vector = s + norm * (enhsembol.GuzergahBastanMesafe1 - kpl(m).BastanMesafe)
                            Gl.glVertex2f(p1.X, p1.Y)
                            If enhsembol.GuzergahBastanMesafe2 > weh And enhsembol.GuzergahBastanMesafe2 > weh + L Then
                                p1 = e
                                Gl.glVertex2f(p1.X, p1.Y)
                            End If
                        End If
                        If enhsembol.GuzergahBastanMesafe2 > weh And enhsembol.GuzergahBastanMesafe2 < weh + L Then
                            Dim p2 As Vector = s + norm * (enhsembol.GuzergahBastanMesafe2 - kpl(m).BastanMesafe)
                            Gl.glVertex2f(p2.X, p2.Y)
                            If enhsembol.GuzergahBastanMesafe2 > weh And enhsembol.GuzergahBastanMesafe2 > weh + L Then
                                p2 = e
                                Gl.glVertex2f(p2.X, p2.Y)
                            End If

                        End If
                        If enhsembol.GuzergahBastanMesafe1 <= weh And enhsembol.GuzergahBastanMesafe2 > weh + L Then

                            Dim p2 As Vector = s
                            Gl.glVertex2f(p2.X, p2.Y)
                            p2 = e
                            Gl.glVertex2f(p2.X, p2.Y)

                        End If

                        weh += L
                    Next


                    Gl.glEnd()
                    ' Line width goes back to 1 so that later drawing is not thickened.
                    Gl.glLineWidth(1)
                End If

            Next

            ' Each tower takes its direction from the next one; the last takes it from the one
            ' before, and a lone tower uses an angle of zero.
            For i = 0 To Direkler.Count - 1
                Dim direk = Direkler(i)
                Dim p3 As Vector = direk.SomeNokta.utm
                Gl.glPointSize(9)
                Gl.glBegin(Gl.GL_POINTS)
                Gl.glVertex2f(p3.X, p3.Y)
                Gl.glEnd()
                ' The tower number is written just right of and below the tower point, unrotated.
                la.textyaz(direk.DirekNo, p3.X + 2, p3.Y - 4, 3, 0)

                Dim q3 As Vector = p3
                Dim p4 As Vector = p3
                If i < Direkler.Count - 1 Then
                    p4 = Direkler(i + 1).SomeNokta.utm
                ElseIf i > 0 Then
                    q3 = Direkler(i - 1).SomeNokta.utm
                End If
                ' Heights are dropped so the direction and its angle are measured in plan only.
                p3.Z = 0
                q3.Z = 0
                p4.Z = 0
                Dim geh As Double = 0
                ' geh is the angle of the direction from the X axis, as computed by
                ' AppSession.GetAngle, and it rotates the width labels below.
                If Direkler.Count > 1 Then geh = AppSession.GetAngle(New Vector(1, 0, 0), (p4 - q3).norm)
                ' The outline, labels and foundation are drawn only when this late-bound main-form
                ' option is True.
                If CallByName(CallByName(AppSession.ActiveMainform1, ProjectText.TextResources.dV(), CallType.Get), ProjectText.TextResources.gL(), CallType.Get) = True Then
                    Gl.glEnable(Gl.GL_LINE_STIPPLE)
                    Gl.glLineStipple(2, 43690)
                    Dim yk3 As New List(Of Vector)
                    Gl.glBegin(Gl.GL_LINE_LOOP)
                    ' The outline needs at least seven points, since indices 1 to 6 are read
                    ' below; points 1–6 and 2–5 are then joined by chords.
                    For Each pt3 In direk.KamulastirmaPointsUtm
                        yk3.Add(pt3)
                        Gl.glVertex2f(pt3.X, pt3.Y)

                    Next

                    Gl.glEnd()

                    Gl.glBegin(Gl.GL_LINES)
                    Gl.glVertex2f(yk3(1).X, yk3(1).Y)
                    Gl.glVertex2f(yk3(6).X, yk3(6).Y)

                    Gl.glVertex2f(yk3(2).X, yk3(2).Y)
                    Gl.glVertex2f(yk3(5).X, yk3(5).Y)

                    Gl.glEnd()

                    Dim kyazs As Double = 1.25
                    ' Each of the pairs 1–6, 2–5 and 3–4 is labelled twice with half its length,
                    ' rounded to two decimals, halfway between each end and the pair's midpoint;
                    ' ends at (0,0) and (20,0) give 10 at (5,0) and at (15,0).
                    Dim l3 As Double = (direk.KamulastirmaPointsUtm(1) - direk.KamulastirmaPointsUtm(6)).Lenght / 2
                    Dim m3 = (direk.KamulastirmaPointsUtm(1) + direk.KamulastirmaPointsUtm(6)) / 2
                    Dim n = (direk.KamulastirmaPointsUtm(1) + m3) / 2
                    la.textyaz(Math.Round(l3, 2), n.X, n.Y, kyazs, geh)
                    n = (direk.KamulastirmaPointsUtm(6) + m3) / 2
                    la.textyaz(Math.Round(l3, 2), n.X, n.Y, kyazs, geh)

                    l3 = (direk.KamulastirmaPointsUtm(2) - direk.KamulastirmaPointsUtm(5)).Lenght / 2
                    m3 = (direk.KamulastirmaPointsUtm(2) + direk.KamulastirmaPointsUtm(5)) / 2
                    n = (direk.KamulastirmaPointsUtm(2) + m3) / 2
                    la.textyaz(Math.Round(l3, 2), n.X, n.Y, kyazs, geh)
                    n = (direk.KamulastirmaPointsUtm(5) + m3) / 2
                    la.textyaz(Math.Round(l3, 2), n.X, n.Y, kyazs, geh)

                    l3 = (direk.KamulastirmaPointsUtm(3) - direk.KamulastirmaPointsUtm(4)).Lenght / 2
                    m3 = (direk.KamulastirmaPointsUtm(3) + direk.KamulastirmaPointsUtm(4)) / 2
                    n = (direk.KamulastirmaPointsUtm(3) + m3) / 2
                    la.textyaz(Math.Round(l3, 2), n.X, n.Y, kyazs, geh)
                    n = (direk.KamulastirmaPointsUtm(4) + m3) / 2
                    la.textyaz(Math.Round(l3, 2), n.X, n.Y, kyazs, geh)

                    ' Stippling is turned off here so the foundation rectangle is drawn solid.
                    Gl.glDisable(Gl.GL_LINE_STIPPLE)


                    ' The foundation is an axis-aligned rectangle centred on the tower point and
                    ' not rotated by geh; TemelGenisligiEn spans X and TemelGenisligiBoy spans Y,
                    ' so 4 by 6 gives corners at ±2, ±3.
                    Dim a As Double = direk.TemelGenisligiEn / 2
                    Dim b As Double = direk.TemelGenisligiBoy / 2

                    Dim a3 = p3 + New Vector(-a, -b, 0)
                    Dim b3 = p3 + New Vector(a, -b, 0)
                    Dim c3 = p3 + New Vector(a, b, 0)
                    Dim d3 = p3 + New Vector(-a, b, 0)

                    Gl.glBegin(Gl.GL_LINE_LOOP)
                    Gl.glVertex2f(a3.X, a3.Y)
                    Gl.glVertex2f(b3.X, b3.Y)
                    Gl.glVertex2f(c3.X, c3.Y)
                    Gl.glVertex2f(d3.X, d3.Y)
                    Gl.glEnd()
                    yk3 = Nothing
                End If

            Next

            la = Nothing

        End If


    End Sub

End Class
End Namespace
