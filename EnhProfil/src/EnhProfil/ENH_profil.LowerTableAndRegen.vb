' Draws the lower information strip of the profile view with OpenGL, and rebuilds the profile's
' pole and point lists on regeneration. regen collects and orders the Direk entities through
' regen_direkListesi. It redraws poles whose HesaplamaYapildi flag is False, together with their
' neighbours, and snaps labelled poles onto the nearest KotPtler point. It then runs further
' regeneration steps, rebuilds polygonlist, ElevationValues and CachedPoints, and recompiles the
' display list through gllistguncelle. bilgitablosu_alt reads the ordered Direkler list and draws,
' for each pole, a bearing arrow, a connector, a type symbol, labels and a grounding mark. The
' HesaplamaYapildi flags are the shared state that decides which poles a regen reprocesses; regen
' sets them all to True when it ends.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Tao.OpenGl
Imports ObjLib
Imports ProjectText
Namespace EnhProfil
Partial Public Class ENH_profil
    Inherits ObjLib.Entity
    ''' <summary>
    ''' Draws nothing when KotPtler is empty. Otherwise it visits the poles in Direkler order, which
    ''' regen_direkListesi sorts by StartPt.X, so each pole's neighbours in the list are its
    ''' neighbours along the profile.
    ''' </summary>
    Sub bilgitablosu_alt()
        Dim c As Double
        If KotPtler.Count = 0 Then Exit Sub
        AppSession.ActiveMainform1.GL_Main.dj()
        AppSession.ActiveMainform1.GL_Main.dJ()
        ' The fixed greys and whites below are applied only when ColorDrawing is False; in colour
        ' mode the current GL colour is kept.
        If AppSession.ColorDrawing = False Then GL.glColor3f(0.7, 0.7, 0.7)

        Dim Pt2, Pt1 As Vector
        For i = 0 To Direkler.Count - 1
            Pt1 = Direkler(i).StartPt
            Pt2 = Direkler(i).StartPt
            c = Direkler(i).DirekBastanMesafe

            ' Every pole symbol sits on one horizontal row at Y = -110, placed at X equal to the
            ' pole's distance from the start.
            Pt2 = New Vector(c, -110, 0)

            Dim curdirek As Direk = Direkler(i)
            Dim prevdirek As Direk = Nothing
            Dim aPt_pre As New Vector
            If i > 0 Then
                prevdirek = Direkler(i - 1)
                ' aPt_pre is the unit planar direction from the previous pole to this one. For the
                ' first pole it stays a default Vector.
                aPt_pre = GetPlanarDirection(curdirek, prevdirek)
            End If
            ' Together with the nested i > 0 test, only poles that have both a previous and a next
            ' pole get a bearing arrow, so the first and last poles get none.
            If i < Direkler.Count - 1 Then
                Dim nextdirek As Direk = Direkler(i + 1)
                Dim aPt_next As Vector = GetPlanarDirection(nextdirek, curdirek)
                '** add the additional bearing angle
                Dim BearingsAngle_Next As Double = 0
                ' The turn angle between the incoming and outgoing directions. The dot product is
                ' clamped to [-1, 1] so that rounding cannot push Acos out of its domain and
                ' return NaN. A straight line gives 0 rad; a right-angle turn gives about 1.5708
                ' rad.
                If i > 0 Then BearingsAngle_Next = Math.Acos(Math.Max(-1.0, Math.Min(1.0, aPt_pre.dot_product(aPt_pre.norm, aPt_next.norm))))
                ' If either pole of the span has GevsekBag or YeraltiGecisi set, the turn is
                ' treated as zero. The arrow then points along +X and the label reads 200.00.
                If curdirek.GevsekBag = True Then BearingsAngle_Next = 0
                If curdirek.YeraltiGecisi = True Then BearingsAngle_Next = 0
                If nextdirek.GevsekBag = True Then BearingsAngle_Next = 0
                If nextdirek.YeraltiGecisi = True Then BearingsAngle_Next = 0
                If i > 0 Then
                    Dim dir1 As Vector = prevdirek.SomeNokta.utm
                    Dim dir2 As Vector = curdirek.SomeNokta.utm
                    Dim dir3 As Vector = nextdirek.SomeNokta.utm
                    dir1.Z = 0
                    dir2.Z = 0
                    dir3.Z = 0
                    ' The Z sign of the normal through the three planar pole positions tells which
                    ' way the line turns. That sign picks whether the arrow is rotated below or
                    ' above the row and whether the turn is added to or subtracted from 180
                    ' degrees.
                    Dim NormalVec As Vector = aPt_pre.CalcNormal(dir1, dir2, dir3)
                    Dim angToNorth As Double = 180
                    If NormalVec.Z < 0 Then
                        ' (cos a, -sin a) rotates the +X direction by -a. The arrow is 10 units
                        ' long and its text sits 1 unit beyond the tip.
                        Dim direkVecatts As New Vector(Math.Cos(BearingsAngle_Next), -Math.Sin(BearingsAngle_Next), 0)
                        Dim P2 As Vector = Pt2 + 10 * direkVecatts
                        GL.glBegin(GL.GL_LINES)
                        GL.glVertex2f(Pt2.X, Pt2.Y)
                        GL.glVertex2f(P2.X, P2.Y)
                        GL.glEnd()
                        ' Converts the turn to degrees and offsets it from 180. A 30 degree turn
                        ' gives 210 here and 150 in the other branch.
                        angToNorth += (BearingsAngle_Next * 180.0) / Math.PI
                        Dim txt As Vector = Pt2 + 11 * direkVecatts
                        ' Converts degrees to a 400-per-turn scale: 210 degrees prints as 233.33,
                        ' and 150 degrees as 166.67.
                        textyaz(FormatNumber(400 * angToNorth / 360, 2) & TextResources.Gw(), txt.X, txt.Y, 1, 0, False)
                        ' Rotation 0 makes okciz place a filled arrowhead at P2 pointing away from
                        ' Pt2.
                        okciz(Pt2, P2, 0)
                    Else
                        ' Mirror of the branch above: the direction is (cos a, sin a), so the
                        ' arrow turns the other way.
                        Dim direkVecatts As New Vector(Math.Cos(-BearingsAngle_Next), -Math.Sin(-BearingsAngle_Next), 0)
                        Dim P2 As Vector = Pt2 + 10 * direkVecatts
                        GL.glBegin(GL.GL_LINES)
                        GL.glVertex2f(Pt2.X, Pt2.Y)
                        GL.glVertex2f(P2.X, P2.Y)
                        GL.glEnd()
                        angToNorth -= (BearingsAngle_Next * 180.0) / Math.PI
                        Dim txt As Vector = Pt2 + 11 * direkVecatts
                        textyaz(FormatNumber(400 * angToNorth / 360, 2) & TextResources.Gw(), txt.X, txt.Y, 1, 0, False)
                        okciz(Pt2, P2, 0)
                    End If
                End If
            End If

            ' Draws the red connector on the row from the right edge of the previous pole's symbol
            ' (1.3 is the symbol's half-size) to this pole's centre.
            If i > 0 Then
                Dim xlast As Double = Direkler(i - 1).DirekBastanMesafe
                If AppSession.ColorDrawing = False Then GL.glColor3f(1, 0, 0)
                GL.glBegin(GL.GL_LINES)
                GL.glVertex2f(xlast + 1.3, Pt2.Y)
                GL.glVertex2f(c, Pt2.Y)
                GL.glEnd()
                If AppSession.ColorDrawing = False Then GL.glColor3f(1, 1, 1)
            End If

            'draw symbol
            If AppSession.ColorDrawing = False Then GL.glColor3f(0, 1, 1)
            ' Bentmast, Mixed and Rigidmast type projects get a 2.6-unit square with both
            ' diagonals. Every other type gets a circle of the same 1.3 radius.
            Select Case curdirek.TipProje.DirekCesit
                Case DirekCesitType.Bentmast_TipProje, DirekCesitType.Mixed_TipProje, DirekCesitType.Rigidmast_TipProje
                    GL.glBegin(GL.GL_LINE_STRIP)
                    GL.glVertex3d(Pt2.X - 1.3, Pt2.Y - 1.3, 0)
                    GL.glVertex3d(Pt2.X + 1.3, Pt2.Y - 1.3, 0)
                    GL.glVertex3d(Pt2.X + 1.3, Pt2.Y + 1.3, 0)
                    GL.glVertex3d(Pt2.X - 1.3, Pt2.Y + 1.3, 0)
                    GL.glVertex3d(Pt2.X - 1.3, Pt2.Y - 1.3, 0)
                    GL.glEnd()
                    GL.glBegin(GL.GL_LINES)
                    GL.glVertex3d(Pt2.X - 1.3, Pt2.Y - 1.3, 0)
                    GL.glVertex3d(Pt2.X + 1.3, Pt2.Y + 1.3, 0)
                    GL.glVertex3d(Pt2.X + 1.3, Pt2.Y - 1.3, 0)
                    GL.glVertex3d(Pt2.X - 1.3, Pt2.Y + 1.3, 0)
                    GL.glEnd()
                Case Else
                    GL.glBegin(GL.GL_LINE_LOOP)
                    Dim angle As Double = 0
                    ' Approximates the circle in 0.1 rad steps, giving about 63 vertices from 0 to
                    ' 6.2 rad. GL_LINE_LOOP closes the last gap back to the start.
                    Do
                        Dim x1 As Double = Pt2.X + 1.3 * Math.Cos(angle)
                        Dim y1 As Double = Pt2.Y + 1.3 * Math.Sin(angle)
                        GL.glVertex3d(x1, y1, 0)
                        angle += 0.1
                    Loop While (angle <= 2 * Math.PI)
                    GL.glEnd()
            End Select
            If AppSession.ColorDrawing = False Then GL.glColor3f(1, 1, 1)
            'draw the text
            If AppSession.ActiveMainform1.GL_Main.Visible = False Then
                ' + binds tighter than &, so the number is incremented before it is joined to the
                ' prefix. The zero-based DirekNo is shown one-based only while GL_Main is hidden.
                textyaz(TextResources.Gx() & Direkler(i).DirekNo + 1, Pt2.X - 3, Pt2.Y + 8, 1.5, 0, False)
            Else
                textyaz(TextResources.Gx() & Direkler(i).DirekNo, Pt2.X - 3, Pt2.Y + 8, 1.5, 0, False)
            End If
            ' Poles with ikizDirek above zero get the GY prefix in front of their type text.
            If Direkler(i).ikizDirek > 0 Then
                textyaz(TextResources.GY() & Direkler(i).DirekTipi, Pt2.X - 1.5, Pt2.Y + 5, 1, 0, False)
            Else
                textyaz(Direkler(i).DirekTipi, Pt2.X - 1.5, Pt2.Y + 5, 1, 0, False)
            End If


            ' The point label is written for the first pole and for any pole whose point has a
            ' nonzero SomeNo.
            If Direkler(i).SomeNokta.SomeNo > 0 Or i = 0 Then
                textyaz(Direkler(i).SomeNokta.label, Pt2.X - 1.5, Pt2.Y + 2, 1, 0, False)
            End If

            'draw the grounding sign
            GL.glBegin(GL.GL_LINES)
            GL.glVertex2f(Pt2.X, Pt2.Y - 1.3)
            GL.glVertex2f(Pt2.X, Pt2.Y - 2)
            GL.glVertex2f(Pt2.X - 1, Pt2.Y - 2)
            GL.glVertex2f(Pt2.X + 1, Pt2.Y - 2)

            GL.glVertex2f(Pt2.X - 0.5, Pt2.Y - 2.3)
            GL.glVertex2f(Pt2.X + 0.5, Pt2.Y - 2.3)

            GL.glVertex2f(Pt2.X - 0.1, Pt2.Y - 2.6)
            GL.glVertex2f(Pt2.X + 0.1, Pt2.Y - 2.6)
            GL.glEnd()
        Next
        If AppSession.ColorDrawing = False Then GL.glColor3f(1, 1, 1)
    End Sub
    ''' <summary>
    ''' Returns the unit vector from b to a in the horizontal plane. Z is zeroed before subtracting,
    ''' so elevation differences do not tilt the direction used for the turn angles.
    ''' </summary>
    Private Function GetPlanarDirection(ByVal a As Direk, ByVal b As Direk) As Vector
        Dim aPt As Vector = a.SomeNokta.utm : Dim bPt As Vector = b.SomeNokta.utm
        aPt.Z = 0 : bPt.Z = 0 '2 boyutlu vektor
        Return (aPt - bPt).norm()
    End Function

    ''' <summary>
    ''' For a unit axis Vec through the origin, this is the axis-angle rotation of Pt by
    ''' RotationAngle radians: v(v·p)(1-cos) + p cos + (v×p) sin. Example: Pt (1,0,0) about (0,0,1)
    ''' by π/2 gives (0,1,0).
    ''' </summary>
    Public Function RotateVectorEksende(ByVal Pt As Vector, ByVal Vec As Vector, ByVal RotationAngle As Double) As Vector
        'Set up the constants
        Dim sin As Double = Math.Sin(RotationAngle)
        Dim cos As Double = Math.Cos(RotationAngle)
        '		Compute the components of the rotated vector. We do not need to pre-normalize v as the formula takes care of this.


        'Output:
        Return New Vector( _
            (Vec.X * (Vec.X * Pt.X + Vec.Y * Pt.Y + Vec.Z * Pt.Z)) + ((Pt.X * (Vec.Y * Vec.Y + Vec.Z * Vec.Z) - Vec.X * (Vec.Y * Pt.Y + Vec.Z * Pt.Z)) * cos) + (((-Vec.Z) * Pt.Y + Vec.Y * Pt.Z) * sin), _
            (Vec.Y * (Vec.X * Pt.X + Vec.Y * Pt.Y + Vec.Z * Pt.Z)) + ((Pt.Y * (Vec.X * Vec.X + Vec.Z * Vec.Z) - Vec.Y * (Vec.X * Pt.X + Vec.Z * Pt.Z)) * cos) + ((Vec.Z * Pt.X - Vec.X * Pt.Z) * sin), _
            (Vec.Z * (Vec.X * Pt.X + Vec.Y * Pt.Y + Vec.Z * Pt.Z)) + ((Pt.Z * (Vec.X * Vec.X + Vec.Y * Vec.Y) - Vec.Z * (Vec.X * Pt.X + Vec.Y * Pt.Y)) * cos) + ((-Vec.Y * Pt.X + Vec.X * Pt.Y) * sin) _
        )
    End Function

    ''' <summary>
    ''' Draws a filled triangle with its tip at p2. Vec is the unit direction P1→p2, and Vec2 = Vec
    ''' × Z is perpendicular to it in the drawing plane. Only rotangle values 0 and 90 set the base
    ''' points; the calls in this file pass 0.
    ''' </summary>
    Public Sub okciz(ByVal P1 As Vector, ByVal p2 As Vector, ByVal rotangle As Double)
        Dim Pt As Vector
        Dim Vec As Vector = (p2 - P1).norm
        Dim Vec2 As Vector = Vec.crossProduct(Vec, New Vector(0, 0, 1))
        Dim P4 As Vector
        If rotangle = 90 Then
            Pt = p2 + Vec2
            P4 = Pt + Vec * 0.3
            Pt = Pt - Vec * 0.3
        End If
        If rotangle = 0 Then
            ' Rotation 0: the base is centred 1 unit behind the tip and is 0.6 wide across the
            ' shaft.
            Pt = p2 - Vec
            P4 = Pt + Vec2 * 0.3
            Pt = Pt - Vec2 * 0.3
        End If

        GL.glBegin(GL.GL_POLYGON)
        GL.glVertex2f(p2.X, p2.Y)
        GL.glVertex2f(P4.X, P4.Y)
        GL.glVertex2f(Pt.X, Pt.Y)
        GL.glEnd()
    End Sub
    Public Overrides Sub BBoxupdate()
        ' The box is a fixed 500 by 500 square centred on Origin, whatever the profile contains.
        BOundingBox.X = Origin.X - 250
        BOundingBox.Y = Origin.Y - 250
        BOundingBox.Width = 500 : BOundingBox.Height = 500
    End Sub
    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)

    End Sub
    Public Overrides Sub LineWeightUpdate()
        Drafting.ProfileDrawer.SetEntityThickness(Me, Me._Layer, Me._LineWeight)
    End Sub
    Public Overrides Sub Print(ByVal Gr As System.Drawing.Graphics, ByVal pen1 As System.Drawing.Pen, ByVal Panpt As ObjLib.Vector, ByVal scale1 As ObjLib.Vector)

    End Sub
    ''' <summary>
    ''' Stops when this entity has ID 0 or when the active document has no profile or coordinate
    ''' systems.
    ''' </summary>
    Public Overrides Sub regen()
        If Me.ID = 0 Then Exit Sub
        If AppSession.ActiveDoc1.Enh_profil Is Nothing Then Exit Sub
        If AppSession.ActiveDoc1.Enh_profil.CoordSystems Is Nothing Then Exit Sub
        If AppSession.ActiveDoc1.Enh_profil Is Nothing Then Exit Sub

        ' With Panel2Collapsed, the active profile keeps only its first five poles. With eight
        ' poles, for example, indices 5 to 7 are removed from their layers' entity collections and
        ' dropped from Direkler.
        If AppSession.ActiveMainform1.Panel2Collapsed Then
            Dim a As ENH_profil = AppSession.ActiveDoc1.Enh_profil
            If Not (a Is Nothing) Then
                If a.Direkler.Count > 5 Then
                    Dim newdir As New List(Of Direk)
                    For ind = 0 To 4
                        Dim aa As Direk = a.Direkler(ind)
                        newdir.Add(aa)
                    Next
                    For ind = 5 To a.Direkler.Count - 1
                        Dim aa As Direk = a.Direkler(ind)
                        aa._Layer.CollectionEntities.Remove(aa.Handle)
                    Next
                    a.Direkler = newdir
                End If
            End If
        End If


        ' Each regeneration step has its own Try with an empty Catch, so a failure in one step
        ' does not prevent the later steps and leaves no trace.
        Try
            regen_direkListesi()
        Catch ex As Exception
        End Try

        'oluşan pointler nerde ise
        '----------------------------
        For i = 0 To Direkler.Count - 1
            ' Only uncomputed poles are redrawn, together with the pole before and after.
            ' Resetting a neighbour's flag to False also makes it eligible for the snapping pass
            ' below.
            If Direkler(i).HesaplamaYapildi = False Then
                Direkler(i).ENHsablonDetayNokta.Clear()
                DirekCiz(Direkler(i), Nothing) 'sonra direk şablon bulunabilir
                Direkler(i).BBoxupdate()
                Direkler(i).regen()
                '----------------------------
                'bir önceki kamulastirma sınırı ve kamulastirma çizgilerini de yenileştirmekte fayda var.
                If i > 0 Then
                    Direkler(i - 1).HesaplamaYapildi = False
                    Direkler(i - 1).ENHsablonDetayNokta.Clear()
                    DirekCiz(Direkler(i - 1), Nothing) 'sonra direk şablon bulunabilir
                    Direkler(i - 1).regen()
                End If
                If i < Direkler.Count - 1 Then
                    Dim nextWasComputed As Boolean = Direkler(i + 1).HesaplamaYapildi
                    Direkler(i + 1).HesaplamaYapildi = False
                    Direkler(i + 1).ENHsablonDetayNokta.Clear()
                    DirekCiz(Direkler(i + 1), Nothing) 'sonra direk şablon bulunabilir
                    Direkler(i + 1).regen()
                    ' The next pole was just redrawn, so it is skipped unless it was itself not yet
                    ' computed. Its HesaplamaYapildi stays False, so the snapping loop below still
                    ' visits it.
                    If nextWasComputed Then i += 1
                End If
            End If
        Next

        '* direk kot noktasını bul
        '------------------------------
        For i = 0 To Direkler.Count - 1
            Dim direk As Direk = Direkler(i)
            If Direkler(i).HesaplamaYapildi = False Then
                ' Option Compare Text makes this label comparison case-insensitive. Only poles
                ' still carrying the dK label are snapped.
                If direk.SomeNokta.label = TextResources.dK() Then
                    Dim mind As Double = 10000
                    Dim index As Integer = -1
                    For k = 0 To KotPtler.Count - 1
                        ' Compares the point's distance, scaled by YatayOlcek, with the pole's
                        ' drawing X. With YatayOlcek 2, a point at 50 lies at X 100: a pole at
                        ' 100.4 snaps to it, but one at 101.5 does not.
                        Dim cc As Double = Math.Abs(KotPtler(k).BastanMesafe * YatayOlcek - direk.StartPt.X)
                        If cc < mind Then
                            mind = cc
                            index = k
                        End If
                    Next
                    If index > -1 And mind < 1 Then 'nokta bulundu
                        direk.SomeNokta = KotPtler(index)
                        direk.DirekBastanMesafe = direk.SomeNokta.BastanMesafe
                        direk.StartPt.X = direk.DirekBastanMesafe * YatayOlcek
                        ' A KotBul result with Z above -1 counts as a found ground point.
                        ' Otherwise StartPt keeps the snapped X and its old Y.
                        Dim newpt As Vector = direk.KotBul(direk.StartPt.X)
                        If newpt.Z > -1 Then
                            direk.StartPt.X = newpt.X
                            direk.StartPt.Y = newpt.Y
                        End If
                        direk.regen()
                    End If
                End If
            End If
        Next

        'KOT NOKTASI OLUSTURALIM son olarak
        '-----------------------------------
        For i = 0 To Direkler.Count - 1
            Dim direk As Direk = Direkler(i)
            If Direkler(i).HesaplamaYapildi = False Then
                If direk.SomeNokta.label = TextResources.dK() Then
                    Dim mind As Double = 10000
                    Dim index As Integer = -1
                    If index > -1 And mind < 1 Then 'nokta bulundu
                        direk.SomeNokta = KotPtler(index)
                        direk.DirekBastanMesafe = direk.SomeNokta.BastanMesafe
                        direk.StartPt.X = direk.DirekBastanMesafe * YatayOlcek
                        Dim newpt As Vector = direk.KotBul(direk.StartPt.X)
                        If newpt.Z > -1 Then
                            direk.StartPt.X = newpt.X
                            direk.StartPt.Y = newpt.Y
                        End If
                        direk.regen()
                    End If
                End If
            End If

        Next

        Try
            regen_direkKotlari()
        Catch ex As Exception

        End Try

        Try
            regen_direkTipiBelirleme()
        Catch ex As Exception

        End Try


        Try
            regenKamulastirma()
        Catch ex As Exception

        End Try

        Try
            regen_Sembollistesi()
        Catch ex As Exception
        End Try

        ' GCHandle.FromIntPtr recovers each managed entity from the handle stored in a layer.
        ' Every ENH_Direk on every layer then refreshes its bounding box after the steps above
        ' have moved poles.
        For Each ly As Layers In AppSession.ActiveDoc1.LayerManager.LayersTreeView.Layers
            For Each handle As IntPtr In ly.CollectionEntities
                Dim gch As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(handle)
                Dim ent As Entity = gch.Target
                Select Case ent.Type
                    Case ObjLib.EntityType.ENH_Direk
                        ent.BBoxupdate()
                End Select
            Next
        Next

        ' polygonlist keeps the KotPtler points with nonzero SomeNo, in list order.
        ' ElevationValues starts with 0 and gains the planar UTM distance between each consecutive
        ' pair, so both lists stay the same length. Points at (0,0) and (3,4) give [0, 5].
        Me.polygonlist.Clear() : ElevationValues.Clear() : CachedPoints.Clear()
        ElevationValues.Add(0)
        For i = 0 To KotPtler.Count - 1
            Dim k As KotPtStructure = KotPtler(i)
            If KotPtler(i).SomeNo = 0 Then Continue For
            Me.polygonlist.Add(KotPtler(i))
            If polygonlist.Count > 1 Then

                Dim pt1 As Vector = polygonlist.Item(polygonlist.Count - 2).utm
                Dim pt2 As Vector = polygonlist.Item(polygonlist.Count - 1).utm
                Dim d As Double = Math.Sqrt((pt2.X - pt1.X) ^ 2 + (pt2.Y - pt1.Y) ^ 2)
                ElevationValues.Add(d)
            End If

        Next


        For i = 0 To KotPtler.Count - 1
            Dim k As KotPtStructure = KotPtler(i)
            ' String.Contains is ordinal and case-sensitive, unlike the = comparisons that Option
            ' Compare Text affects.
            If KotPtler(i).label.Contains(TextResources.Gy()) = False Then Continue For
            Me.CachedPoints.Add(KotPtler(i))
        Next

        ' The display list is recompiled only after the lists above are rebuilt.
        gllistguncelle()

        ' Marking every pole as computed means the next regen skips them unless their flags are
        ' reset to False again.
        For i = 0 To Direkler.Count - 1
            Direkler(i).HesaplamaYapildi = True
        Next

    End Sub
    ''' <summary>
    ''' Returns the dK text followed by one line for each KotPtler point with nonzero SomeNo that
    ''' has no pole within 0.0001 of its scaled X. If every point has a pole, only the dK text is
    ''' returned.
    ''' </summary>
    Public Function DirekSomeControl() As String
        DirekSomeControl = TextResources.dK()
        For i = 0 To KotPtler.Count - 1
            If KotPtler(i).SomeNo <> 0 Then
                Dim bulunma As Boolean = False
                For ii = 0 To Direkler.Count - 1
                    Dim curd As Direk = Direkler(ii)
                    If Math.Abs(KotPtler(i).BastanMesafe * YatayOlcek - curd.StartPt.X) < 0.0001 Then 'nokta bulundu
                        bulunma = True
                        Exit For
                    End If

                Next
                If bulunma = False Then
                    DirekSomeControl &= KotPtler(i).label & TextResources.GZ() & Environment.NewLine
                End If
            End If

        Next
    End Function
    Sub gllistguncelle()
        ' Replaces the display list named by this entity's ID. If drawalt throws, glEndList still
        ' runs, so the list is always closed, though it may be partly filled.
        GL.glDeleteLists(ID, 1)
        GL.glNewList(ID, GL.GL_COMPILE)
        Try
            drawalt()
        Catch ex As Exception

        End Try

        GL.glEndList()
    End Sub
    Public Sub regen_direkListesi()
        direklist.Clear()
        Dim direkcount As Integer
        If Not (AppSession.ActiveDoc1.Enh_profil Is Nothing) Then
            ' Held as Object, so the ITK member is resolved late-bound under Option Strict Off.
            Dim entCollection As Object = AppSession.ActiveDoc1.Enh_profil.Layermanager
            For Each handle As IntPtr In entCollection.ITK
                Dim gch As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(handle)
                Dim ent As Entity = gch.Target
                If ent Is Nothing Then Continue For
                If ent.Type <> ObjLib.EntityType.ENH_Direk Then Continue For
                Dim k As Direk = ent
                k.kullanildi = 0
                direklist.Add(k)
                ' kullanildi is reset to 0 here to mark the pole as not yet placed by the ordering
                ' loop below.
                If k.HesaplamaYapildi = False Then k.regen()
            Next

        End If
        direkcount = 0
        Direkler.Clear()
        ' Selection sort: each pass takes the unplaced pole with the smallest StartPt.X. Because
        ' the comparison is strict, the first of several poles with equal X wins. A pole at or
        ' beyond X = 1e10 is never picked. DirekNo is numbered from 0 in X order.
        For ii = 0 To direklist.Count
            Dim min As Double = 10000000000
            Dim direk As Direk = Nothing
            For Each d As Direk In direklist
                If d.kullanildi = 0 AndAlso d.StartPt.X < min Then min = d.StartPt.X : direk = d
            Next
            If direk Is Nothing = False Then
                direk.kullanildi = 1
                Direkler.Add(direk)
                direk.DirekNo = direkcount
                direkcount += 1
            End If
        Next
    End Sub


End Class
End Namespace
