' Draws one span of a profile view with immediate-mode OpenGL: from a Direk in Direkler to the
' next one, or to a supplied onlinedirek. Stored coordinates are scaled by two factors read
' late-bound from the active main form. DirekCiz first places text labels and a bracket for flags
' on the two Direk objects. It then either draws a stippled detour polyline and returns, or fits a
' parabola through both top points. Parts of the parabola outside the span are stippled and the
' span itself is solid, followed by a copy lowered by a height threshold. The second Direk
' receives side effects: its ENHsablonDetayNokta list is filled with model-unit points only when
' it is empty on entry, and DirekSolAgirlikX/Y store the lowest-point offset and the lowest
' sampled height.
Imports ObjLib
Imports System.Math
Imports Tao.OpenGl.Gl

Namespace EnhProfil
Partial Public Class ENH_profil
    Inherits Entity
    Public Sub DirekCiz(ByVal Direkk As Direk, ByVal onlinedirek As Direk)

        ' Direkk only supplies the number. The start is the Direkler entry at DirekNo - 1, so
        ' DirekNo acts as a 1-based position, and without onlinedirek the end is the entry right
        ' after it, which must exist.
        Dim esasDirekNo As Integer = Direkk.DirekNo
        ' Comparing an Integer with Nothing tests for zero, so a DirekNo of 0 draws nothing.
        If esasDirekNo = Nothing Then Exit Sub
        Dim sablonnoktaekleme As Boolean = False
        ' Vertical and horizontal scale factors come from late-bound property reads on the active
        ' main form. Stored coordinates are divided by them to get model units, and model values
        ' are multiplied by them to get screen units.
        Dim yukseklikhesapla = CallByName(CallByName(AppSession.ActiveMainform1, ProjectText.TextResources.DR(), CallType.Get), ProjectText.TextResources.dj(), CallType.Get)
        Dim xhesapla = CallByName(CallByName(AppSession.ActiveMainform1, ProjectText.TextResources.DR(), CallType.Get), ProjectText.TextResources.dJ(), CallType.Get)
        Dim direk1 As Direk = Me.Direkler(esasDirekNo - 1)
        direk1.SablonEgrisi.regen()
        ' The start height adds SablonBoyu minus the Seksiyoner and ayirimMesafe allowances when
        ' those flags are set. Example: StartPt.Y 500, vertical scale 10, SablonBoyu 12 and
        ' SeksiyonerBoyu 2 give y1 = 50 + 10 = 60.
        Dim direkfark1 As Double = direk1.SablonBoyu
        If direk1.Seksiyoner Then direkfark1 -= direk1.SeksiyonerBoyu
        If direk1.BransmanTravers Then direkfark1 -= direk1.ayirimMesafe
        Dim y1 As Double = direk1.StartPt.Y / yukseklikhesapla + direkfark1
        Dim x1 As Double = direk1.StartPt.X / xhesapla
        ' The clamp runs after x1 was taken, so x1 and cixsol keep the original X. Later reads of
        ' direk1.StartPt.X in this call, and the stored Direk itself, see -100.
        If direk1.StartPt.X < -100 Then
            direk1.StartPt.X = -100
        End If
        Dim direk2 As Direk = Nothing
        If onlinedirek Is Nothing Then
            direk2 = Me.Direkler(esasDirekNo)
        Else
            direk2 = onlinedirek
        End If
        ' Points are recorded only when the list is empty on entry, so the first draw fills
        ' ENHsablonDetayNokta and later redraws leave it as it is.
        If direk2.ENHsablonDetayNokta.Count = 0 Then sablonnoktaekleme = True

        ' The end height uses direk2's full SablonBoyu, with no allowances deducted.
        direkfark1 = direk2.SablonBoyu

        Dim y2 As Double = direk2.StartPt.Y / yukseklikhesapla + direkfark1
        Dim x2 As Double = direk2.StartPt.X / xhesapla

        ' With YeraltiGecisi set, a stippled polyline drops from direk1's top to 2 units above its
        ' base, runs across to 2 units above direk2's base and rises again. The method returns
        ' afterwards, so no curve is drawn and DirekSolAgirlikX/Y stay unchanged.
        If direk2.YeraltiGecisi Then
            glLineWidth(2)
            If AppSession.ColorDrawing = False Then glColor3f(1, 0, 0)
            glEnable(GL_LINE_STIPPLE)
            Dim esassolx As Double = direk1.StartPt.X
            Dim esassoly As Object = direk1.StartPt.Y + direk1.SablonBoyu * yukseklikhesapla
            Dim esaservix As Double = direk2.StartPt.X
            Dim esaservisoly As Object = direk2.StartPt.Y + direk2.SablonBoyu * yukseklikhesapla
            glBegin(GL_LINE_STRIP)
            glVertex2f(esassolx, esassoly)
            glVertex2f(esassolx + 2, esassoly)
            glVertex2f(esassolx + 2, esassoly - direk1.SablonBoyu * yukseklikhesapla + 2)
            glVertex2f(esaservix - 2, esaservisoly - direk2.SablonBoyu * yukseklikhesapla + 2)
            glVertex2f(esaservix - 2, esaservisoly)
            glVertex2f(esaservix, esaservisoly)
            glEnd()
            ' Start and end points are each added three times, giving ten entries. All are divided
            ' back by the scales into the same model units as x1 and y1.
            If sablonnoktaekleme Then
                direk2.ENHsablonDetayNokta.Add(New Vector(esassolx / xhesapla, esassoly / yukseklikhesapla, 0))
                direk2.ENHsablonDetayNokta.Add(New Vector(esassolx / xhesapla, esassoly / yukseklikhesapla, 0))
                direk2.ENHsablonDetayNokta.Add(New Vector(esassolx / xhesapla, esassoly / yukseklikhesapla, 0))
                direk2.ENHsablonDetayNokta.Add(New Vector(esassolx / xhesapla + 2 / xhesapla, esassoly / yukseklikhesapla, 0))
                direk2.ENHsablonDetayNokta.Add(New Vector(esassolx / xhesapla + 2 / xhesapla, (esassoly - direk1.SablonBoyu * yukseklikhesapla) / yukseklikhesapla + 2 / yukseklikhesapla, 0))
                direk2.ENHsablonDetayNokta.Add(New Vector(esaservix / xhesapla - 2 / xhesapla, (esaservisoly - direk2.SablonBoyu * yukseklikhesapla) / yukseklikhesapla + 2 / yukseklikhesapla, 0))
                direk2.ENHsablonDetayNokta.Add(New Vector(esaservix / xhesapla - 2 / xhesapla, esaservisoly / yukseklikhesapla, 0))
                direk2.ENHsablonDetayNokta.Add(New Vector(esaservix / xhesapla, esaservisoly / yukseklikhesapla, 0))
                direk2.ENHsablonDetayNokta.Add(New Vector(esaservix / xhesapla, esaservisoly / yukseklikhesapla, 0))
                direk2.ENHsablonDetayNokta.Add(New Vector(esaservix / xhesapla, esaservisoly / yukseklikhesapla, 0))
            End If
            glDisable(GL_LINE_STIPPLE)
            If AppSession.ColorDrawing = False Then glColor3f(1, 0, 0)
            ' The label is centred between the two Direk X positions at a fixed height of 10 model
            ' units.
            textyaz(ProjectText.TextResources.fJ(), (esassolx + esaservix) / 2, 10 * yukseklikhesapla, 1, 0, True)
            Exit Sub
        End If

        ' The GevsekBag, AG and Trafo labels sit at fixed offsets from the Direk top, and even
        ' their vertical offsets are multiples of xhesapla.
        If direk1.GevsekBag Then
            Dim gevsekbagx As Object = direk1.StartPt.X - 7 * xhesapla
            Dim gevsekbagy As Object = direk1.StartPt.Y + direk1.SablonBoyu * yukseklikhesapla - 10 * xhesapla
            If AppSession.ColorDrawing = False Then glColor3f(1.0, 0.5, 0.3)
            textyaz(ProjectText.TextResources.fj(), gevsekbagx, gevsekbagy, 1, 0, True)
        End If

        If direk1.Direktasiyicitip = direktasimatip.AG = True Then
            Dim direktasiyicix As Object = direk1.StartPt.X + 7 * xhesapla
            Dim direktasiyiciy As Object = direk1.StartPt.Y + direk1.SablonBoyu * yukseklikhesapla - 5 * xhesapla
            If AppSession.ColorDrawing = False Then glColor3f(1.0, 0.5, 0.3)
            textyaz(ProjectText.TextResources.fK(), direktasiyicix, direktasiyiciy, 1, 0, True)
        End If

        If direk2.Direktasiyicitip = direktasimatip.Trafo = True Then

            Dim direktrafox As Object = direk2.StartPt.X + 8.5 * xhesapla
            Dim direktrafoy As Object = direk2.StartPt.Y + direk2.SablonBoyu * yukseklikhesapla - 13 * xhesapla

            If AppSession.ColorDrawing = False Then glColor3f(1.0, 0.5, 0.3)
            textyaz(ProjectText.TextResources.fk(), direktrafox, direktrafoy, 1, 0, True)
            ' The TrafoGucu value is written one model unit below the Trafo label.
            textyaz(direk2.TrafoGucu & ProjectText.TextResources.fL(), direktrafox, direktrafoy - 1 * yukseklikhesapla, 1, 0, True)

        End If
        ' Draws an open bracket 2.5 model units wide, spanning SeksiyonerBoyu down from direk1's
        ' top, with a label chosen by SeksiyonerTipi. Values outside 0 to 3 keep the default text.
        If direk1.Seksiyoner Then

            Dim Sxoso As Double = direk1.StartPt.X
            Dim Sxose As Object = direk1.StartPt.X + 2.5 * xhesapla
            Dim SyoseUst As Object = direk1.StartPt.Y + direk1.SablonBoyu * yukseklikhesapla
            Dim SyoseAlt As Object = direk1.StartPt.Y + direk1.SablonBoyu * yukseklikhesapla - direk1.SeksiyonerBoyu * yukseklikhesapla


            If AppSession.ColorDrawing = False Then glColor3f(1.0, 0.5, 0.3)
            Dim Sinyaltipi As String = ProjectText.TextResources.fl()
            Select Case direk1.SeksiyonerTipi
                Case 0
                    Sinyaltipi = ProjectText.TextResources.fM()
                Case 1
                    Sinyaltipi = ProjectText.TextResources.fm()
                Case 2
                    Sinyaltipi = ProjectText.TextResources.fN()
                Case 3
                    Sinyaltipi = ProjectText.TextResources.fn()
            End Select

            textyaz(Sinyaltipi, Sxose + 2.34 * xhesapla, (SyoseUst + SyoseAlt) / 2, 1, 0, True)

            glBegin(GL_LINE_STRIP)
            glVertex2f(Sxoso, SyoseUst)
            glVertex2f(Sxose, SyoseUst)
            glVertex2f(Sxose, SyoseAlt)
            glVertex2f(Sxoso, SyoseAlt)
            glEnd()

        End If


        ' For the parabola fit, x1sol is the horizontal span and y12sol the rise from direk1 to
        ' direk2, both in model units.
        Dim y1sol As Double = y1
        Dim y2sol As Double = y2
        Dim x1sol As Double = x2 - x1
        Dim y12sol As Double = y2sol - y1sol
        Dim f1sol As Double = Pow(direk2.SablonEgrisi.a_ort, 2) / (8 * direk2.SablonEgrisi.maximum_egri_katsayisi)

        ' Xm1sol is the horizontal distance from direk1 to the curve's lowest point. With x1sol
        ' 100 and equal heights it is 50. A higher direk2 moves it toward direk1, and past it once
        ' the rise is large enough; a lower direk2 moves it toward and beyond direk2.
        Dim Xm1sol As Double = x1sol / 2 - y12sol * f1sol / x1sol
        ' The division above is Double arithmetic, so a zero span yields Infinity or NaN instead
        ' of an exception, and this check stops before anything is drawn.
        If x1sol = 0 Then Exit Sub
        ' This height threshold, read from the main form, selects red over blue and sets how far
        ' the final copy of the curve is lowered.
        Dim iletken_yukseklik As Double = CallByName(CallByName(AppSession.ActiveMainform1, ProjectText.TextResources.dV(), CallType.Get), ProjectText.TextResources.fO(), CallType.Get)
        If AppSession.ColorDrawing = False Then
            glColor3f(0, 0, 1)
            ' Red marks direk2 when its own iletken_yukseklik is below the threshold or its CubeNo
            ' is 1. Or evaluates both operands.
            If direk2.iletken_yukseklik < iletken_yukseklik Or direk2.CubeNo = 1 Then
                glColor3f(1, 0, 0)
            End If
        End If
        ' The curve is y = car1 * i^2 + hssol, with i measured from the lowest point, and hssol
        ' makes it pass through y1 at i = -Xm1sol. Example: car1 0.001, Xm1sol 50 and y1 20 give
        ' hssol 17.5.
        Dim car1 As Single = direk2.SablonEgrisi.MaxParabol * 1000
        Dim EgimCizgisiSol As New ArrayList()
        Dim ekscikenardegerisol As Double = car1 * Xm1sol * Xm1sol
        Dim hssol As Double = (y1sol - ekscikenardegerisol)
        ' A sample's screen X is (i + Xm1sol) * xhesapla + cixsol, so i = -Xm1sol lands on direk1
        ' and i = x1sol - Xm1sol lands on direk2.
        Dim cixsol As Double = x1 * xhesapla
        glLineWidth(2)
        direk2.DirekSolAgirlikX = Xm1sol
        ' The offset is stored even when this exit is taken. The exit keeps the hidden-side loop,
        ' which steps once per model unit, from running over a thousand iterations.
        If Xm1sol < -1000 Then Exit Sub
        ' ymin starts far above any real height and ends as the lowest height sampled, stippled
        ' parts included.
        Dim ymin As Double = 1000000000000
        Dim yvar As Double = 0
        'sablon basla
        If Xm1sol <= 0 And Xm1sol < x1sol Then
            If AppSession.ColorDrawing = False Then glColor3f(0.5, 0.5, 1)
            glEnable(GL_LINE_STIPPLE)
            glBegin(GL_LINE_STRIP)

            For i = Xm1sol To -1
                yvar = (car1 * i * i) + hssol
                If yvar < ymin Then ymin = yvar
                glVertex3f((i + Xm1sol) * xhesapla + cixsol, yvar * yukseklikhesapla, 0)
            Next
            yvar = car1 * -1 * -1 + hssol
            If yvar < ymin Then ymin = yvar
            ' The dip reuses the height computed for i = -1, not for i = 0.
            glVertex3f((0 + Xm1sol) * xhesapla + cixsol, (yvar - 0.6) * yukseklikhesapla, 0)
            glVertex3f((1 + Xm1sol) * xhesapla + cixsol, yvar * yukseklikhesapla, 0)
            For i = 1 To -Xm1sol
                yvar = (car1 * i * i) + hssol
                If yvar < ymin Then ymin = yvar
                glVertex3f((i + Xm1sol) * xhesapla + cixsol, yvar * yukseklikhesapla, 0)
            Next
            glEnd()

            If AppSession.ColorDrawing = False Then
                glColor3f(0, 0, 1)
                If direk2.iletken_yukseklik < iletken_yukseklik Or direk2.CubeNo = 1 Then
                    glColor3f(1, 0, 0)
                End If
            End If

            glDisable(GL_LINE_STIPPLE)
            glBegin(GL_LINE_STRIP)
            ' Samples step one model unit from direk1. Unless x1sol is whole, the last one falls
            ' short of direk2 (a 100.5 span stops 0.5 early), so the end point is added after the
            ' loop.
            For i = -Xm1sol To x1sol - Xm1sol
                yvar = (car1 * i * i) + hssol
                If yvar < ymin Then ymin = yvar
                glVertex3f((i + Xm1sol) * xhesapla + cixsol, (yvar) * yukseklikhesapla, 0)
                ' Recorded X is x1 plus the offset from direk1, and recorded Y is the curve
                ' height, both unscaled.
                If sablonnoktaekleme Then direk2.ENHsablonDetayNokta.Add(New Vector(x1 + i + Xm1sol, yvar, 0))
            Next
            Dim nokta2 As Double
            nokta2 = x1sol - Xm1sol
            yvar = (car1 * nokta2 * nokta2 + hssol)
            If yvar < ymin Then ymin = yvar
            glVertex3f((nokta2 + Xm1sol) * xhesapla + cixsol, yvar * yukseklikhesapla, 0)
            If sablonnoktaekleme Then direk2.ENHsablonDetayNokta.Add(New Vector(x1 + nokta2 + Xm1sol, yvar, 0))
            glEnd()

        End If
        'devam
        If Xm1sol > 0 And Xm1sol < x1sol Then
            If AppSession.ColorDrawing = False Then
                glColor3f(0, 0, 1)
                If direk2.iletken_yukseklik < iletken_yukseklik Or direk2.CubeNo = 1 Then
                    glColor3f(1, 0, 0)
                End If
            End If
            glBegin(GL_LINE_STRIP)
            For i = -Xm1sol To -1
                yvar = (car1 * i * i) + hssol
                If yvar < ymin Then ymin = yvar
                glVertex3f((i + Xm1sol) * xhesapla + cixsol, yvar * yukseklikhesapla, 0)
                If sablonnoktaekleme Then direk2.ENHsablonDetayNokta.Add(New Vector(x1 + i + Xm1sol, yvar, 0))
            Next
            yvar = car1 * -1 * -1 + hssol
            If yvar < ymin Then ymin = yvar
            glVertex3f((-1 + Xm1sol) * xhesapla + cixsol, yvar * yukseklikhesapla, 0)
            glVertex3f((0 + Xm1sol) * xhesapla + cixsol, (yvar - 0.6) * yukseklikhesapla, 0)
            If sablonnoktaekleme Then direk2.ENHsablonDetayNokta.Add(New Vector(x1 + 0 + Xm1sol, yvar, 0))
            For i = 1 To (x1sol - Xm1sol)
                yvar = (car1 * i * i) + hssol
                If yvar < ymin Then ymin = yvar
                glVertex3f((i + Xm1sol) * xhesapla + cixsol, yvar * yukseklikhesapla, 0)
                If sablonnoktaekleme Then direk2.ENHsablonDetayNokta.Add(New Vector(x1 + i + Xm1sol, yvar, 0))
            Next
            ' The end point is emitted here and again just below, where it is also recorded once.
            yvar = (car1 * (x1sol - Xm1sol) ^ 2 + hssol)
            If yvar < ymin Then ymin = yvar
            glVertex3f((x1sol - Xm1sol + Xm1sol) * xhesapla + cixsol, yvar * yukseklikhesapla, 0)
            Dim nokta2 As Double
            nokta2 = x1sol - Xm1sol
            yvar = (car1 * nokta2 * nokta2 + hssol)
            If yvar < ymin Then ymin = yvar
            glVertex3f((nokta2 + Xm1sol) * xhesapla + cixsol, yvar * yukseklikhesapla, 0)
            If sablonnoktaekleme Then direk2.ENHsablonDetayNokta.Add(New Vector(x1 + nokta2 + Xm1sol, yvar, 0))
            glEnd()
        End If
        ' Here the lowest point is at or beyond direk2. The stippled part runs from direk2 to just
        ' past the lowest point, and the solid span follows as in the first branch.
        If Xm1sol >= x1sol Then
            If AppSession.ColorDrawing = False Then glColor3f(0.5, 0.5, 1)
            glEnable(GL_LINE_STIPPLE)
            glBegin(GL_LINE_STRIP)
            For i = x1sol - Xm1sol To -1
                yvar = (car1 * i * i) + hssol
                If yvar < ymin Then ymin = yvar
                glVertex3f((i + Xm1sol) * xhesapla + cixsol, yvar * yukseklikhesapla, 0)
            Next
            yvar = car1 * -1 * -1 + hssol
            If yvar < ymin Then ymin = yvar
            glVertex3f((0 + Xm1sol) * xhesapla + cixsol, (yvar - 0.6) * yukseklikhesapla, 0)
            glVertex3f((1 + Xm1sol) * xhesapla + cixsol, yvar * yukseklikhesapla, 0)
            glEnd()
            If AppSession.ColorDrawing = False Then
                glColor3f(0, 0, 1)
                If direk2.iletken_yukseklik < iletken_yukseklik Or direk2.CubeNo = 1 Then
                    glColor3f(1, 0, 0)
                End If
            End If
            glDisable(GL_LINE_STIPPLE)
            glBegin(GL_LINE_STRIP)
            For i = -Xm1sol To x1sol - Xm1sol
                yvar = (car1 * i * i) + hssol
                If yvar < ymin Then ymin = yvar
                glVertex3f((i + Xm1sol) * xhesapla + cixsol, yvar * yukseklikhesapla, 0)
                If sablonnoktaekleme Then direk2.ENHsablonDetayNokta.Add(New Vector(x1 + i + Xm1sol, yvar, 0))
            Next
            Dim nokta2 As Double
            nokta2 = x1sol - Xm1sol
            yvar = (car1 * nokta2 * nokta2 + hssol)
            If yvar < ymin Then ymin = yvar
            glVertex3f((nokta2 + Xm1sol) * xhesapla + cixsol, yvar * yukseklikhesapla, 0)
            If sablonnoktaekleme Then direk2.ENHsablonDetayNokta.Add(New Vector(x1 + nokta2 + Xm1sol, yvar, 0))
            glEnd()
        End If
        If AppSession.ColorDrawing = False Then glColor3f(1, 1, 1)
        ' This can be a height outside the span, because the first and third branches sample
        ' stippled points beyond it.
        direk2.DirekSolAgirlikY = ymin
        glLineWidth(1)

        If AppSession.ColorDrawing = False Then glColor3f(1, 1, 0)
        ' Popping GL_ENABLE_BIT restores whether stippling is enabled. The pattern set below is a
        ' line attribute and stays in effect afterwards.
        glPushAttrib(GL_ENABLE_BIT)
        glEnable(GL_LINE_STIPPLE)
        glLineStipple(3, &HAAAA)
        glBegin(GL_LINE_STRIP)
        ' The same parabola, lowered by iletken_yukseklik and drawn only between direk1 and
        ' direk2.
        For i = -Xm1sol To x1sol - Xm1sol
            yvar = direk2.SablonEgrisi.MaxParabol * 1000 * i ^ 2 + hssol - iletken_yukseklik
            glVertex3f((i + Xm1sol) * xhesapla + cixsol, (yvar) * yukseklikhesapla, 0)
        Next
        glEnd()
        glDisable(GL_LINE_STIPPLE)

        glPopAttrib()

    End Sub
End Class
End Namespace
