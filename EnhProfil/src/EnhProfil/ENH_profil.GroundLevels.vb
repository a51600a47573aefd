' Builds and draws the ground-level profile of a route from the entity's level points in KotPtler.
' KotNoktalariniUTMyeCevir must run first: it sets the datum TabiiZeminKotuBaslangic, numbers the
' points, and fills BastanMesafe and Gercek_Coord from cumulative UTM distances, scaled by PX1
' horizontally and Renk1 vertically. KotCiz reads those coordinates to draw the ground polyline,
' point circles and labels, flags at pole points and a dashed side-profile line. FindGroundLevelAt
' reads the same polyline to get a height at a horizontal position.
Imports Tao.OpenGl
Imports ObjLib
Imports Drafting

Namespace EnhProfil
Partial Public Class ENH_profil
    Inherits ObjLib.Entity

    ' Label markers of the ground points that count as numbered points (placeholders: their text is
    ' not in the repository).
    Private Const g_EnhSatir As String = "g_EnhSatir"
    ''' <summary>
    ''' When a level point has no map point, a label containing any of these markers gives it a
    ''' SomeNo in KotNoktalariniUTMyeCevir.
    ''' </summary>
    Private Const g_EnhIskar As String = "g_EnhIskar"
    Private Const g_EnhYer As String = "g_EnhYer"

    ''' <summary>
    ''' Casts a vertical line at X = a, spanning Y from -10000 to 10000, against each segment of the
    ''' profile polyline. It returns the Y of the first crossing whose X lies within 0.01 of a. Both
    ''' a and the result are in Gercek_Coord units, which are already scaled.
    ''' </summary>
    Private Function FindGroundLevelAt(ByVal a As Double) As Double
        Dim LineSt(1) As Vector
        Dim LineEd(1) As Vector
        LineEd(0) = New Vector(a, 10000, 0)
        LineEd(1) = New Vector(a, -10000, 0)

        Dim tmppivector As Vector
        Dim nopar As Boolean

        ' Count - 2 keeps i + 1 in range. With fewer than two points the loop never runs and 0 is
        ' returned.
        Dim ptsayi As Int32 = Me.KotPtler.Count - 2
        For i = 0 To ptsayi
            LineSt(0) = KotPtler(i).Gercek_Coord
            LineSt(1) = KotPtler(i + 1).Gercek_Coord
            If AppSession.intersection_line_line_no_bbox(LineSt(0), LineSt(1), LineEd(0), LineEd(1), tmppivector, nopar) Then
                ' The first test intersects the lines as unbounded. This check keeps only
                ' crossings that lie inside both segments.
                If AppSession.IntersectionBoundControl(LineSt(0), LineSt(1), LineEd(0), LineEd(1), tmppivector) Then
                    If Math.Abs(tmppivector.X - a) < 0.01 Then
                        Return tmppivector.Y
                    End If
                End If
            End If
        Next
        ' A miss also returns 0, so callers cannot tell a real zero height from no segment
        ' spanning a.
        Return 0
    End Function

    ''' <summary>
    ''' Draws a flag whose pole starts at y = 0 at x = YatayX*Px and rises to DirekTepeSeviye*Rf +
    ''' 18. A pennant 5 units wide sits between +15 and +18 and points right when yon = 1 or left
    ''' when yon = -1. Example: YatayX 50, Px 2, level 10, Rf 1 gives a pole at x 100 reaching y 28,
    ''' with the pennant tip at (105, 25).
    ''' </summary>
    Sub BayrakCiz(ByVal YatayX As Double, ByVal DirekTepeSeviye As Double, ByVal yon As Integer)
        Try
            Dim Rf = AppSession.ActiveMainform1.rVeri.Renk1
            Dim Px = AppSession.ActiveMainform1.rVeri.PX1

            Gl.glBegin(Gl.GL_LINES)
            Gl.glVertex3f(YatayX * Px, 0, 0)
            Gl.glVertex3f(YatayX * Px, DirekTepeSeviye * Rf + 18, 0)
            Gl.glEnd()
            ' Fill mode makes the pennant solid even if polygon mode was left as lines.
            Gl.glPolygonMode(Gl.GL_FRONT_AND_BACK, Gl.GL_FILL)

            Gl.glBegin(Gl.GL_TRIANGLES)
            Gl.glVertex3f(YatayX * Px, DirekTepeSeviye * Rf + 15, 0)
            Gl.glVertex3f(YatayX * Px + (5 * yon), DirekTepeSeviye * Rf + 15, 0)
            Gl.glVertex3f(YatayX * Px, DirekTepeSeviye * Rf + 18, 0)
            ' The same triangle is sent again with reversed winding, so it shows whichever face is
            ' culled.
            Gl.glVertex3f(YatayX * Px, DirekTepeSeviye * Rf + 15, 0)
            Gl.glVertex3f(YatayX * Px, DirekTepeSeviye * Rf + 18, 0)
            Gl.glVertex3f(YatayX * Px + (5 * yon), DirekTepeSeviye * Rf + 15, 0)
            Gl.glEnd()

            Gl.glBegin(Gl.GL_LINES)
            Gl.glVertex3f(YatayX * Px, DirekTepeSeviye * Rf + 12, 0)
            Gl.glVertex3f(YatayX * Px + (5 * yon), DirekTepeSeviye * Rf + 15, 0)
            Gl.glEnd()

        Catch ex As Exception
            ' Drawing errors are shown in a message box and are not passed to the caller.
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Draws the ground profile from Gercek_Coord, which must already be set by
    ''' KotNoktalariniUTMyeCevir. It also writes the yanprofilsol values of the points, taken from
    ''' the finished-level symbols, before drawing the side-profile line from them.
    ''' </summary>
    Sub KotCiz()
        If KotPtler Is Nothing Then
            Return
        End If
        If AppSession.ActiveDoc1.LayoutCont Is Nothing Then Return
        ' The side-profile line is lifted 0.5 level units above the ground line so the two do not
        ' overlap.
        Dim kootzeminfark As Double = 0.5 'cok kuc=k dijitem oldugu icin gorunmuyor
        Dim Rf = AppSession.ActiveMainform1.rVeri.Renk1
        Dim Px = AppSession.ActiveMainform1.rVeri.PX1
        If Not AppSession.ColorDrawing Then
            Gl.glColor4f(0.4, 0.4, 0.4, 0.5)
        End If
        If Not AppSession.ColorDrawing Then
            Gl.glColor3f(1, 1, 1)
        End If
        Gl.glBegin(Gl.GL_LINE_STRIP)
        Dim x, y As Single
        For i = 0 To KotPtler.Count - 1
            x = KotPtler(i).Gercek_Coord.X
            y = KotPtler(i).Gercek_Coord.Y
            Gl.glVertex2f(x, y)
        Next
        Gl.glEnd()

        Gl.glPointSize(5)
        If Not AppSession.ColorDrawing Then
            Gl.glColor3f(0.8, 0.8, 0.8)
        End If

        For i = 0 To KotPtler.Count - 1
            x = KotPtler(i).Gercek_Coord.X
            y = KotPtler(i).Gercek_Coord.Y
            Dim th As Double = 0.5
            Gl.glBegin(Gl.GL_LINE_LOOP)
            ' Each point's circle has radius 0.5 and is approximated by vertices every 0.1
            ' radians.
            For ii = 0 To 2 * Math.PI Step 0.1
                Dim cx = KotPtler(i).Gercek_Coord.X + th * Math.Cos(ii)
                Dim cy = KotPtler(i).Gercek_Coord.Y + th * Math.Sin(ii)
                Gl.glVertex2f(cx, cy)
            Next
            Gl.glEnd()
            If Not AppSession.ColorDrawing Then
                Gl.glColor3f(0.0, 1.0, 1.0)
            End If

            ' The label is drawn rotated -90 one unit below the point and shifted by half its box
            ' width.
            textyaz(KotPtler(i).label, x, y - 1, 0.5, -90, True)

        Next


        If Not AppSession.ColorDrawing Then
            Gl.glColor4f(0.6, 0.9, 0.9, 0.5)
        End If

        Gl.glEnable(Gl.GL_LINE_STIPPLE)
        Gl.glLineStipple(2, &HAAAA)

        ' For each level point the map point list is scanned linearly. A flag is drawn only for a
        ' matched map point whose type is neither Yok nor AG.
        For i = 0 To KotPtler.Count - 1
            x = KotPtler(i).Gercek_Coord.X
            y = KotPtler(i).Gercek_Coord.Y
            ''Direk bul
            For Each p As MapNokta In AppSession.ActiveDoc1.LayoutCont.MapNoktaList
                If p.NoktaEnt.ID = KotPtler(i).Kotmapid Then
                    If p.Tip <> PointKind.Yok AndAlso p.Tip <> PointKind.AG Then
                        ' Flag direction defaults to right, and to left for the last point. If the
                        ' matching pole in Direkler has GevsekBag or YeraltiGecisi, the flag
                        ' points right. If the following pole has one, it points left, and this
                        ' overrides the first rule. The first pole always points right.
                        Dim yon As Integer = 1
                        If i = KotPtler.Count - 1 Then
                            yon = -1
                        End If
                        For ab = 0 To Direkler.Count - 1
                            If Direkler(ab).SomeNokta.Kotmapid = KotPtler(i).Kotmapid Then
                                If Direkler(ab).GevsekBag Then
                                    yon = 1
                                End If
                                If Direkler(ab).YeraltiGecisi Then
                                    yon = 1
                                End If
                                If ab < Direkler.Count - 1 Then
                                    If Direkler(ab + 1).GevsekBag Then
                                        yon = -1
                                    End If
                                    If Direkler(ab + 1).YeraltiGecisi Then
                                        yon = -1
                                    End If
                                End If
                                If ab = 0 Then
                                    yon = 1
                                End If
                                Exit For
                            End If
                        Next
                        ' The pole top is (z - datum + 20)*Rf + 18 above y = 0, so it clears the
                        ' ground point by 20 level units.
                        BayrakCiz(KotPtler(i).BastanMesafe, KotPtler(i).z - Me.TabiiZeminKotuBaslangic + 20, yon)
                        Exit For
                    End If

                End If
            Next
        Next

        Gl.glDisable(Gl.GL_LINE_STIPPLE)

        If Not AppSession.ColorDrawing Then
            Gl.glColor3f(0, 1, 0)
        End If
        ' Symbols with TypeAlt 315 copy their h into yanprofilsol. Points before
        ' GuzergahBastanMesafe1 are skipped, points from there on receive the value, and the first
        ' point at or past GuzergahBastanMesafe2 receives it and ends the scan. Example: a range
        ' 10..30 over points at 0, 12, 25 and 35 sets the last three. The final point is never
        ' examined.
        For i = 0 To Me.enhsembollist.Count - 1
            Dim sm As Enh_sembol = enhsembollist(i)
            If sm.TypeAlt = 315 Then 'yapı alanı finished ground level
                Dim KotDeger As Double = sm.h
                Dim ekledi As Boolean = False
                For j = 0 To KotPtler.Count - 2
                    If sm.GuzergahBastanMesafe2 <= KotPtler(j).BastanMesafe Then
                        KotPtler(j).yanprofilsol = KotDeger
                        ekledi = False
                        Exit For
                    ElseIf sm.GuzergahBastanMesafe1 <= KotPtler(j).BastanMesafe Then
                        ekledi = True
                    End If
                    If ekledi Then
                        KotPtler(j).yanprofilsol = KotDeger
                    End If
                Next
            End If
        Next

        Gl.glColor3f(1, 1, 1)


        ''yan profil ayirma cizgisi cizgisi ciziliyor
        Gl.glLineWidth(1)
        Gl.glEnable(Gl.GL_LINE_STIPPLE)
        Gl.glLineStipple(6, &HAAAA)
        ' Each point contributes a vertex at ground Y + (0.5 + yanprofilsol)*Rf. Extra vertices at
        ' the same X make vertical steps: down to 0.5 when the next level is zero and this one is
        ' positive, or to the next point's level when that level is nonzero. Example with Rf 1:
        ' levels 0 then 3 give y + 0.5, then y + 3.5 at the same X.
        Gl.glBegin(Gl.GL_LINE_STRIP)

        For i = 0 To KotPtler.Count - 1

            Dim tmppozz = kootzeminfark + KotPtler(i).yanprofilsol
            x = KotPtler(i).Gercek_Coord.X
            y = KotPtler(i).Gercek_Coord.Y + (tmppozz) * Rf


            Gl.glVertex3f(x, y, 0)
            If i < KotPtler.Count - 1 Then
                If KotPtler(i + 1).yanprofilsol = 0 And KotPtler(i).yanprofilsol > 0 Then
                    Dim dummypoz As Double = kootzeminfark
                    Gl.glVertex3f(x, KotPtler(i).Gercek_Coord.Y + (dummypoz) * Rf, 0)
                End If
                If KotPtler(i + 1).yanprofilsol <> 0 Then
                    Dim dummypoz As Double = kootzeminfark + KotPtler(i + 1).yanprofilsol
                    Gl.glVertex3f(x, KotPtler(i).Gercek_Coord.Y + (dummypoz) * Rf, 0)
                End If
            End If
        Next
        Gl.glEnd()
        Gl.glDisable(Gl.GL_LINE_STIPPLE)
        Gl.glLineWidth(1)
        If Not AppSession.ColorDrawing Then
            Gl.glColor3f(1, 1, 1)
        End If
    End Sub

    ''' <summary>
    ''' Reuses the shared TextObj for every label. BBoxupdate runs after size, angle and text are
    ''' set, so the width used for centring belongs to this string. Outline is switched off again
    ''' after drawing.
    ''' </summary>
    Sub textyaz(ByVal txt1 As String, x1 As Double, y1 As Double, FontSize1 As Double, ByVal angle1 As Double, ByVal bounding As Boolean)

        TextObj.FontSize = FontSize1
        TextObj.Angle.Z = angle1
        TextObj.textStr = txt1
        TextObj.Points = {New Vector(0, 0, 0), New Vector(0, 0, 0), New Vector(0, 0, 0), New Vector(0, 0, 0)}

        TextObj.BBoxupdate()
        TextObj.Origin.X = x1
        If bounding Then TextObj.Origin.X -= TextObj.BOundingBox.Width / 2
        TextObj.Origin.Y = y1
        TextObj.Outline = True
        TextObj.drawalt()
        TextObj.Outline = False

    End Sub

    ''' <summary>
    ''' Turns the level points into profile coordinates. It sets the datum and maximum level,
    ''' numbers each point, then stores each point's cumulative distance and its scaled coordinates.
    ''' </summary>
    Public Sub KotNoktalariniUTMyeCevir()


        If KotPtler.Count = 0 Then Return

        Dim kotmin As Double = 100000000000000

        Dim dikeyfactor = AppSession.ActiveMainform1.rVeri.Renk1
        Dim yatayfactor = AppSession.ActiveMainform1.rVeri.PX1
        ''kot profili en kucuk kote gore sifirlaniyor

        For i = 0 To KotPtler.Count - 1
            If KotPtler(i).z < kotmin Then
                kotmin = KotPtler(i).z
            End If
        Next
        ' The datum is the lowest z rounded down to a multiple of 10, minus 10. Example: 123.4
        ' gives 120 and then 110; -3 gives -10 and then -20, because Int rounds toward negative
        ' infinity.
        kotmin = 10 * Int(kotmin / 10)
        kotmin -= 10

        TabiiZeminKotuMax = -10000000
        For i = 0 To KotPtler.Count - 1
            If KotPtler(i).z > TabiiZeminKotuMax Then
                TabiiZeminKotuMax = KotPtler(i).z
            End If
        Next

        Me.TabiiZeminKotuBaslangic = kotmin


        'GENEL DEĞİŞKENİ KULLAN HASH IT BURASI COK YAVAS CALISIYORDU
        If ProfileDrawer.PointsById Is Nothing Then
            ProfileDrawer.PointsById = New Dictionary(Of Integer, MapNokta)
        End If

        ' The lookup table is rebuilt on each call from the current map point list. Add throws if
        ' two map points share an ID.
        ProfileDrawer.PointsById.Clear()

        For Each mp As MapNokta In AppSession.ActiveDoc1.LayoutCont.MapNoktaList
            ProfileDrawer.PointsById.Add(mp.NoktaEnt.ID, mp)
        Next


        Dim SN As Integer = 0
        Dim PN As Integer = 0
        Dim tmpUTM As Vector
        Dim tmpPtList As New List(Of Vector)
        Dim tmpMpList As New List(Of Integer)

        For i = 0 To KotPtler.Count - 1
            ' Both counters run across all points. Points matched to Bos, POLIGON or kriko map
            ' points, and unmatched points with a marker label, get consecutive SomeNo values
            ' starting at 1. Every other point gets SomeNo 0 and a consecutive PoligonNo.
            Dim MapN As MapNokta = ProfileDrawer.FindPointById(KotPtler(i).Kotmapid)
            If (Not MapN Is Nothing) Then
                'direk olabilir, poligon olabilir, bos nokta da olabilir.
                'bos nokta, agda target olabilir
                'Her bos nokta ayrı bir ana poligona target olabilir. Bu yüzden kontrollere gerek yok.
                Select Case MapN.Tip
                    Case PointKind.Bos, PointKind.POLIGON, PointKind.kriko
                        tmpUTM = KotPtler(i).utm
                        SN = SN + 1
                        KotPtler(i).SomeNo = SN
                        tmpPtList.Add(tmpUTM)
                        tmpMpList.Add(i)
                    Case Else
                        PN = PN + 1
                        KotPtler(i).SomeNo = 0
                        KotPtler(i).PoligonNo = PN
                        tmpPtList.Add(tmpUTM)
                        tmpMpList.Add(i)
                End Select
            Else
                tmpUTM = KotPtler(i).utm
                If KotPtler(i).label.Contains(g_EnhSatir) Or KotPtler(i).label.Contains(g_EnhIskar) Or KotPtler(i).label.Contains(g_EnhYer) Then
                    SN = SN + 1
                    KotPtler(i).SomeNo = SN
                    tmpPtList.Add(tmpUTM)
                    tmpMpList.Add(i)
                Else
                    PN = PN + 1
                    KotPtler(i).SomeNo = 0
                    KotPtler(i).PoligonNo = PN
                    tmpPtList.Add(tmpUTM)
                    tmpMpList.Add(i)
                End If
            End If
        Next
        ' Every point was added in order, so tmpMpList holds 0 to Count-1. Distance is the
        ' cumulative planar XY distance between consecutive utm points, with z ignored. Example:
        ' (0,0), (3,4), (6,8) give 0, 5 and 10, which become X values 0, 10 and 20 when PX1 is 2.
        Dim ToplamMesafe As Double = 0
        For i = 0 To tmpPtList.Count - 1
            If i = 0 Then
                Dim sayi = tmpMpList(i)
                Dim ept As KotPtStructure = KotPtler(sayi)
                ToplamMesafe = 0
                KotPtler(sayi).BastanMesafe = ToplamMesafe
                ' Y = (z - datum)*Renk1, so the lowest point sits at least 10 level units above y
                ' = 0.
                KotPtler(sayi).Gercek_Coord = New Vector(KotPtler(sayi).BastanMesafe * yatayfactor, (KotPtler(sayi).z - Me.TabiiZeminKotuBaslangic) * dikeyfactor, 0)

            Else
                Dim sayi = tmpMpList(i - 1)
                Dim sayi2 = tmpMpList(i)
                Dim p1 As Vector = KotPtler(sayi).utm
                Dim p2 As Vector = KotPtler(sayi2).utm
                Dim tmpdist As Double = Math.Sqrt((p2.X - p1.X) ^ 2 + (p2.Y - p1.Y) ^ 2)


                ToplamMesafe += tmpdist


                KotPtler(sayi2).BastanMesafe = ToplamMesafe
                KotPtler(sayi2).Gercek_Coord = New Vector(KotPtler(sayi2).BastanMesafe * yatayfactor, (KotPtler(sayi2).z - Me.TabiiZeminKotuBaslangic) * dikeyfactor, 0)

            End If
        Next

    End Sub
End Class
End Namespace
