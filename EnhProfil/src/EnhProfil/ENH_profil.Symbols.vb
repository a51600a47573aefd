' Draws the profile symbols of each entry in enhsembollist onto the OpenGL profile view and marks
' poles whose outline crosses a symbol's clearance band. The ground elevation points come from the
' active document, and two scale factors come from the main form: distances are multiplied by ds3
' for X and heights by ds2 for Y. For each symbol, sembolciz finds the ground height at both ends
' of the symbol's distance range, falling back to EnYakinKot when no ground segment is hit. It
' then builds the band's lower and upper edge points, draws baseline ticks, a glyph for the symbol
' type, labels and the stippled band. Each pole's template outline is then intersected with the
' band edges, and any pole it crosses gets CubeNo = 1 and is redrawn through DirekCiz.
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Windows.Forms
Imports ObjLib
Imports Tao.OpenGl
Imports System.Math

Namespace EnhProfil

Partial Public Class ENH_profil
    Inherits Entity

#Region "Sembolcizimi"
    ''' <summary>
    ''' Runs once per redraw and issues GL calls directly, so it expects a current GL context.
    ''' Nothing is drawn when the document property is Nothing or the elevation point array is
    ''' Nothing.
    ''' </summary>
    Sub sembolciz()
        Dim k1tabanZ As Double
        Dim k2tabanZ As Double
        ' Vertical lift, in elevation units, added to every ground height that the band rests on.
        ' It becomes a drawing offset only after multiplying by ds2.
        Dim yArtis As Double = 0.5
        ' This early return comes before any GL state is touched, so an empty document leaves
        ' colour and line settings unchanged.
        If CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.Dr(), CallType.Get) Is Nothing Then Exit Sub
        Dim vector1 As Vector
        Dim intersect1 As Boolean

        ' The array holds 128 bytes, which is the 32 by 32 bit pattern glPolygonStipple requires.
        ' It is applied below only for the band fill.
        Dim msk As Byte() = {128, 0, 128, 1, 0, 0, 0, 0, 32, 2, _
     32, 4, 0, 0, 0, 0, 8, 8, 8, 16, _
     0, 0, 0, 0, 2, 32, 2, 64, 0, 0, _
     0, 0, 0, 128, 1, 128, 0, 0, 0, 0, _
     2, 32, 4, 32, 0, 0, 0, 0, 8, 8, _
     16, 8, 0, 0, 0, 0, 32, 2, 64, 2, _
     0, 0, 0, 0, 0, 1, 128, 1, 64, 0, _
     0, 0, 0, 4, 32, 4, 16, 0, 0, 0, _
     0, 16, 8, 16, 4, 0, 0, 0, 0, 64, _
     2, 64, 1, 0, 0, 0, 1, 0, 1, 128, _
     0, 64, 0, 0, 4, 0, 4, 32, 0, 16, _
     0, 0, 16, 0, 16, 8, 0, 4, 0, 0, _
     64, 0, 64, 2, 0, 1, 0, 0}

        ' ds2 scales heights into drawing Y and ds3 scales distances along the route into drawing
        ' X. Both are reused in every vertex computation below.
        Dim ds2 = CallByName(CallByName(AppSession.ActiveMainform1, ProjectText.TextResources.DR(), CallType.Get), ProjectText.TextResources.dj(), CallType.Get)
        Dim ds3 = CallByName(CallByName(AppSession.ActiveMainform1, ProjectText.TextResources.DR(), CallType.Get), ProjectText.TextResources.dJ(), CallType.Get)
        ' Each element supplies BastanMesafe (distance along the route), z (elevation) and
        ' Gercek_Coord (drawing position). The intersection loops pair consecutive elements in
        ' array order.
        Dim secilikotlar As KotPtStructure() = CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.Dr(), CallType.Get), ProjectText.TextResources.fD(), CallType.Get)
        If Not secilikotlar Is Nothing Then
            For i As Integer = 0 To Me.Direkler.Count - 1
                ' Poles are recomputed and their bounding boxes refreshed here, before the
                ' crossing tests further down read ENHsablonDetayNokta.
                If Direkler(i).ENHsablonDetayNokta.Count = 0 Then 'hesaplama önceden yapılmamışsa
                    Direkler(i).HesaplamaYapildi = False
                    DirekCiz(Direkler(i), Nothing)
                    Direkler(i).BBoxupdate()
                    Direkler(i).regen()
                End If
            Next
            For i As Integer = 0 To Me.enhsembollist.Count - 1
                Dim s = Me.enhsembollist(i)
                Select Case s.TypeAlt
                    ' For these types a zero h only raises a message naming the symbol. Drawing
                    ' still continues with h = 0.
                    Case 319, 314, 311, 307, 308, 305, 306, 323, 324, 325, 326
                        If s.h = 0 Then
                            MsgBox(s.KesisimhatiAdi & ProjectText.TextResources.fd())
                        End If

                End Select
                ' A start distance equal to 100000000.0, or type 315, skips the symbol entirely,
                ' including the pole crossing tests.
                If Not (s.GuzergahBastanMesafe1 = 100000000.0 Or s.TypeAlt = 315) Then
                    Gl.glColor3f(0.5, 0.5, 0.5)
                    Dim gecused As Double = 0
                    Dim yerindesembollist As Boolean = False

                    ' gecused becomes the 0.5 lift. Because yerindesembollist is True, interior
                    ' band points below keep that lift as well.
                    yerindesembollist = True
                    gecused = yArtis

                    Dim mimimum_m = s.GuzergahBastanMesafe1
                    Dim maximum_m = s.GuzergahBastanMesafe2
                    Dim current_h = s.Kot
                    Dim tabaniRefKot = TabiiZeminKotuBaslangic
                    Dim _mt1(1) As Vector
                    Dim _realt1(1) As Vector
                    ' The fallback start height is the elevation of the point nearest in distance,
                    ' plus the lift. It is used only when no ground segment meets the probe line
                    ' below.
                    k1tabanZ = EnYakinKot(secilikotlar, mimimum_m) + gecused
                    ' The probe is a vertical line at the start X spanning Y from -10000 to 10000.
                    ' The first lifted ground segment it meets gives a Y that is converted back to
                    ' an elevation as Y / ds2 + TabiiZeminKotuBaslangic. For example, ds2 = 10, Y
                    ' = 52 and a base of 100 give 105.2.
                    _realt1(0) = New Vector(mimimum_m * ds3, 10000, 0)
                    _realt1(1) = New Vector(mimimum_m * ds3, -10000, 0)
                    For k01 As Integer = 0 To secilikotlar.Count - 2
                        _mt1(0) = secilikotlar(k01).Gercek_Coord + New Vector(0, gecused, 0) * ds2
                        _mt1(1) = secilikotlar(k01 + 1).Gercek_Coord + New Vector(0, gecused, 0) * ds2
                        If AppSession.intersection_line_line_no_bbox(_mt1(0), _mt1(1), _realt1(0), _realt1(1), vector1, intersect1) Then
                            If AppSession.IntersectionBoundControl(_mt1(0), _mt1(1), _realt1(0), _realt1(1), vector1) Then

                                k1tabanZ = vector1.Y / ds2 + TabiiZeminKotuBaslangic

                                Exit For
                            End If
                        End If
                    Next

                    ' Same probe as for the start, repeated at the end distance to get the band
                    ' base at the far end.
                    k2tabanZ = EnYakinKot(secilikotlar, maximum_m) + gecused
                    _realt1(0) = New Vector(maximum_m * ds3, 10000, 0)
                    _realt1(1) = New Vector(maximum_m * ds3, -10000, 0)
                    For k02 As Integer = 0 To secilikotlar.Count - 2
                        _mt1(0) = secilikotlar(k02).Gercek_Coord + New Vector(0, gecused, 0) * ds2
                        _mt1(1) = secilikotlar(k02 + 1).Gercek_Coord + New Vector(0, gecused, 0) * ds2
                        If AppSession.intersection_line_line_no_bbox(_mt1(0), _mt1(1), _realt1(0), _realt1(1), vector1, intersect1) Then
                            If AppSession.IntersectionBoundControl(_mt1(0), _mt1(1), _realt1(0), _realt1(1), vector1) Then

                                k2tabanZ = vector1.Y / ds2 + TabiiZeminKotuBaslangic

                                Exit For
                            End If
                        End If
                    Next

                    ' Baseline marker: a slanted tick at each end, going from distance +5 at Y
                    ' -108 to distance -5 at Y -112, then a 3-pixel line at Y -110 joining the two
                    ' ends.
                    Gl.glLineWidth(1)
                    Gl.glBegin(Gl.GL_LINES)
                    Gl.glVertex3f((mimimum_m + 5) * ds3, -108, 0)
                    Gl.glVertex3f((mimimum_m - 5) * ds3, -112, 0)
                    Gl.glVertex3f((maximum_m + 5) * ds3, -108, 0)
                    Gl.glVertex3f((maximum_m - 5) * ds3, -112, 0)
                    Gl.glEnd()

                    Gl.glLineWidth(3)
                    Gl.glBegin(Gl.GL_LINES)
                    Gl.glVertex3f((mimimum_m) * ds3, -110, 0)
                    Gl.glVertex3f((maximum_m) * ds3, -110, 0)
                    Gl.glEnd()

                    Gl.glLineWidth(1)
                    ' Line stipple is switched off so the band outlines below are drawn solid.
                    Gl.glDisable(Gl.GL_LINE_STIPPLE)

                    ' The band base sits h above the ground, and its top is a further
                    ' Max_izinverilen_DuseyMesafe higher.
                    k1tabanZ += s.h
                    k2tabanZ += s.h
                    Dim k1ust As Double = k1tabanZ + s.Max_izinverilen_DuseyMesafe
                    Dim k2ust As Double = k2tabanZ + s.Max_izinverilen_DuseyMesafe
                    ' _mt holds pairs in the order start, each elevation point whose distance lies
                    ' within the range (in array order), then end. Even indices are lower-edge
                    ' points and odd indices upper-edge points. Its count is always even and at
                    ' least 4; for example, two interior points give 8 entries, with 0, 2, 4, 6
                    ' lower and 1, 3, 5, 7 upper.
                    Dim _mt As New List(Of Vector)
                    Dim nesnemergin As Vector
                    nesnemergin = New Vector
                    nesnemergin = New Vector(s.GuzergahBastanMesafe1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic) * ds2, 0)
                    _mt.Add(nesnemergin)
                    nesnemergin = New Vector(s.GuzergahBastanMesafe1 * ds3, (k1ust - TabiiZeminKotuBaslangic) * ds2, 0)
                    _mt.Add(nesnemergin)

                    For Kot_ID As Integer = 0 To secilikotlar.Count - 1
                        If secilikotlar(Kot_ID).BastanMesafe >= s.GuzergahBastanMesafe1 AndAlso secilikotlar(Kot_ID).BastanMesafe <= s.GuzergahBastanMesafe2 Then
                            ' Interior points use the point's own z plus h, not an interpolated
                            ' ground height. The lift is added only while yerindesembollist is
                            ' True.
                            Dim yArtisUygula = gecused
                            If yerindesembollist = False Then
                                yArtisUygula = 0
                            End If

                            nesnemergin = New Vector(secilikotlar(Kot_ID).BastanMesafe * ds3, (secilikotlar(Kot_ID).z + s.h - TabiiZeminKotuBaslangic + yArtisUygula) * ds2, 0)
                            _mt.Add(nesnemergin)
                            nesnemergin = New Vector(secilikotlar(Kot_ID).BastanMesafe * ds3, (secilikotlar(Kot_ID).z + s.h + s.Max_izinverilen_DuseyMesafe - TabiiZeminKotuBaslangic + yArtisUygula) * ds2, 0)
                            _mt.Add(nesnemergin)
                        End If
                    Next
                    nesnemergin = New Vector(s.GuzergahBastanMesafe2 * ds3, (k2tabanZ - TabiiZeminKotuBaslangic) * ds2, 0)
                    _mt.Add(nesnemergin)
                    nesnemergin = New Vector(s.GuzergahBastanMesafe2 * ds3, (k2ust - TabiiZeminKotuBaslangic) * ds2, 0)
                    _mt.Add(nesnemergin)

                    ' htmp is h in drawing units. Glyphs are shifted down by it, so they stand on
                    ' the ground below the band base.
                    Dim htmp = s.h * ds2

                    Select Case s.TypeAlt
                        Case 306, 307, 317, 318
                            Gl.glColor3f(0.5, 0.5, 0.5)
                            Gl.glPushMatrix()
                            Gl.glColor3f(1.0, 1.0, 1.0)
                            Gl.glBegin(Gl.GL_LINE_LOOP)
                            ' Lower edge forward on even indices, then upper edge back on odd
                            ' indices, both lowered by htmp. With 8 entries the loop visits 0, 2,
                            ' 4, 6, 7, 5, 3, 1.
                            For r As Integer = 0 To _mt.Count - 1 Step 2
                                Dim nesnepoint As Vector
                                nesnepoint = _mt(r)
                                Gl.glVertex2f(nesnepoint.X, nesnepoint.Y - htmp)
                            Next
                            For r As Integer = _mt.Count - 1 To 1 Step -2
                                Dim nesnepoint As Vector
                                nesnepoint = _mt(r)
                                Gl.glVertex2f(nesnepoint.X, nesnepoint.Y - htmp)
                            Next
                            Gl.glEnd()
                            Gl.glPopMatrix()
                        ' A single agacciz glyph of height htmp, translated to the band's start
                        ' point at ground level.
                        Case 305
                            Gl.glColor4f(0, 1, 0, 0.5)
                            Gl.glPushMatrix()
                            Gl.glTranslatef(_mt(0).X, _mt(0).Y - htmp, 0)
                            agacciz(htmp)
                            Gl.glPopMatrix()
                        Case 314 ' köşek
                            Gl.glColor4f(0, 1, 0, 0.5)
                            ' Only qq = 0 and qq = Count - 2 pass the test, so glyphs appear at
                            ' the first and last lower points only.
                            For qq As Integer = 0 To _mt.Count - 2 Step 2
                                If qq = 0 Or qq = _mt.Count - 2 Then
                                    Gl.glPushMatrix()
                                    If qq = 0 Or qq > (_mt.Count - 3) Then
                                        Gl.glTranslatef(_mt(qq).X, _mt(qq).Y - htmp, 0)
                                    Else
                                        Gl.glTranslatef(_mt(qq).X, _mt(qq).Y - htmp, 0)
                                    End If
                                    agacciz(htmp)
                                    Gl.glPopMatrix()
                                End If
                            Next
                        ' A vertical line of length htmp hangs below the start base. A stippled
                        ' column two distance units wide then rises from the base by
                        ' Max_izinverilen_DuseyMesafe, followed by its outline. The fill uses
                        ' whichever stipple pattern is current.
                        Case 308, 311, 323, 324, 325, 326
                            Gl.glColor3f(0.5, 0.5, 0.5)
                            Gl.glBegin(Gl.GL_LINES)
                            Gl.glVertex2f(_mt(0).X, (k1tabanZ - TabiiZeminKotuBaslangic) * ds2)
                            Gl.glVertex2f(_mt(0).X, (k1tabanZ - TabiiZeminKotuBaslangic) * ds2 - htmp)
                            Gl.glEnd()
                            Gl.glEnable(Gl.GL_POLYGON_STIPPLE)
                            Gl.glLineWidth(1)
                            Gl.glBegin(Gl.GL_POLYGON)
                            Gl.glVertex2f(_mt(0).X - 1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic) * ds2)
                            Gl.glVertex2f(_mt(0).X + 1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic) * ds2)
                            Gl.glVertex2f(_mt(0).X + 1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic + s.Max_izinverilen_DuseyMesafe) * ds2)
                            Gl.glVertex2f(_mt(0).X - 1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic + s.Max_izinverilen_DuseyMesafe) * ds2)
                            Gl.glEnd()
                            Gl.glDisable(Gl.GL_POLYGON_STIPPLE)
                            Gl.glBegin(Gl.GL_LINE_LOOP)
                            Gl.glVertex2f(_mt(0).X - 1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic) * ds2)
                            Gl.glVertex2f(_mt(0).X + 1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic) * ds2)
                            Gl.glVertex2f(_mt(0).X + 1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic + s.Max_izinverilen_DuseyMesafe) * ds2)
                            Gl.glVertex2f(_mt(0).X - 1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic + s.Max_izinverilen_DuseyMesafe) * ds2)
                            Gl.glEnd()
                        ' Same as the previous case, except the column extends downward from the
                        ' base by Max_izinverilen_DuseyMesafe.
                        Case 319
                            Gl.glColor3f(0.5, 0.5, 0.5)
                            Gl.glBegin(Gl.GL_LINES)
                            Gl.glVertex2f(_mt(0).X, (k1tabanZ - TabiiZeminKotuBaslangic) * ds2)
                            Gl.glVertex2f(_mt(0).X, (k1tabanZ - TabiiZeminKotuBaslangic) * ds2 - htmp)
                            Gl.glEnd()
                            Gl.glEnable(Gl.GL_POLYGON_STIPPLE)
                            Gl.glLineWidth(1)
                            Gl.glBegin(Gl.GL_POLYGON)
                            Gl.glVertex2f(_mt(0).X - 1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic - s.Max_izinverilen_DuseyMesafe) * ds2)
                            Gl.glVertex2f(_mt(0).X + 1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic - s.Max_izinverilen_DuseyMesafe) * ds2)
                            Gl.glVertex2f(_mt(0).X + 1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic) * ds2)
                            Gl.glVertex2f(_mt(0).X - 1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic) * ds2)
                            Gl.glEnd()
                            Gl.glDisable(Gl.GL_POLYGON_STIPPLE)
                            Gl.glBegin(Gl.GL_LINE_LOOP)
                            Gl.glVertex2f(_mt(0).X - 1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic - s.Max_izinverilen_DuseyMesafe) * ds2)
                            Gl.glVertex2f(_mt(0).X + 1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic - s.Max_izinverilen_DuseyMesafe) * ds2)
                            Gl.glVertex2f(_mt(0).X + 1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic) * ds2)
                            Gl.glVertex2f(_mt(0).X - 1 * ds3, (k1tabanZ - TabiiZeminKotuBaslangic) * ds2)
                            Gl.glEnd()
                    End Select

                    Gl.glColor3f(1.0, 1.0, 1.0)
                    ' All three labels are rotated 90 degrees and centred between the first and
                    ' last X. The name sits 25 units below the lowered start point, and the h and
                    ' permitted-distance labels are shifted 1 unit right of it.
                    textyaz(s.KesisimhatiAdi, (_mt(0).X + _mt(_mt.Count - 1).X) / 2, (_mt(0).Y - htmp - 25), 0.7, 90, True)
                    textyaz(ProjectText.TextResources.fE() & s.h & ProjectText.TextResources.fe(), (_mt(0).X + _mt(_mt.Count - 1).X) / 2 + 1, (_mt(0).Y - htmp - 25), 0.7, 90, True)
                    textyaz(ProjectText.TextResources.fF() & s.Max_izinverilen_DuseyMesafe & ProjectText.TextResources.fe(), (_mt(0).X + _mt(_mt.Count - 1).X) / 2 + 1, (_mt(0).Y - htmp - 21), 0.7, 90, True)

                    Gl.glColor3f(0.5, 0.5, 0.5)

                    ' Types 308, 311 and 319 draw their own column, so they get no band fill or
                    ' outline here.
                    If s.TypeAlt <> 308 And s.TypeAlt <> 311 And s.TypeAlt <> 319 Then


                        Gl.glEnable(Gl.GL_POLYGON_STIPPLE)
                        Gl.glPolygonStipple(msk)
                        Gl.glPolygonMode(Gl.GL_FRONT_AND_BACK, Gl.GL_FILL)
                        ' Vertices alternate lower and upper in _mt, so the strip's triangles
                        ' cover the band between consecutive points.
                        Gl.glBegin(Gl.GL_TRIANGLE_STRIP)
                        Gl.glVertex2f(_mt(_mt.Count - 1).X, _mt(_mt.Count - 1).Y)
                        For i2 As Integer = 0 To _mt.Count - 1
                            Gl.glVertex2f(_mt(i2).X, _mt(i2).Y)
                        Next
                        Gl.glEnd()
                        Gl.glDisable(Gl.GL_POLYGON_STIPPLE)

                        Gl.glColor3f(0.7, 0.7, 0.7)

                        ' The outline goes up the start edge, along the upper edge on odd indices,
                        ' down the end edge, then back along the lower edge on even indices.
                        Gl.glBegin(Gl.GL_LINE_LOOP)
                        Gl.glVertex2f(_mt(0).X, _mt(0).Y)
                        Gl.glVertex2f(_mt(1).X, _mt(1).Y)
                        For i2 As Integer = 3 To _mt.Count - 3 Step 2
                            Gl.glVertex2f(_mt(i2).X, _mt(i2).Y)
                        Next
                        Gl.glVertex2f(_mt(_mt.Count - 1).X, _mt(_mt.Count - 1).Y)
                        Gl.glVertex2f(_mt(_mt.Count - 2).X, _mt(_mt.Count - 2).Y)
                        For i2 As Integer = _mt.Count - 2 To 2 Step -2
                            Gl.glVertex2f(_mt(i2).X, _mt(i2).Y)
                        Next
                        Gl.glEnd()
                    End If

                    ' A document text object is configured by property and method names: the
                    ' symbol name is set, then it is placed at the middle of the range at Y -114
                    ' with a 90 degree rotation. After the draw call the rotation is reset to
                    ' zero, so later users of the object start unrotated.
                    Dim yaziNesnesi As Object = CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.dX(), CallType.Get)
                    CallByName(yaziNesnesi, ProjectText.TextResources.ff(), CallType.Let, 1)
                    CallByName(yaziNesnesi, ProjectText.TextResources.fG(), CallType.Let, s.KesisimhatiAdi)
                    CallByName(yaziNesnesi, ProjectText.TextResources.fg(), CallType.Let, New Object() {New Vector() {New Vector(0, 0, 0), New Vector(0, 0, 0), New Vector(0, 0, 0), New Vector(0, 0, 0)}})
                    CallByName(yaziNesnesi, ProjectText.TextResources.fH(), CallType.Method)
                    CallByName(yaziNesnesi, ProjectText.TextResources.fh(), CallType.Let, New Vector((mimimum_m + maximum_m) / 2 * ds3, -114, 0))
                    CallByName(yaziNesnesi, ProjectText.TextResources.fI(), CallType.Let, New Vector(0, 0, 90))
                    CallByName(yaziNesnesi, ProjectText.TextResources.fi(), CallType.Method)
                    CallByName(yaziNesnesi, ProjectText.TextResources.fI(), CallType.Let, New Vector(0, 0, 0))
                    yaziNesnesi = Nothing

                    ' Crossing test: each pole's template outline is checked against this symbol's
                    ' band.
                    For si As Integer = 0 To Me.Direkler.Count - 1

                        Try

                            Dim _mtSablon = Direkler(si).ENHsablonDetayNokta

                            If _mtSablon Is Nothing Then

                            Else
                                For sh As Integer = 0 To _mtSablon.Count - 2


                                    ' Each template segment is scaled into drawing units with the
                                    ' same factors as the band. It is then tested against
                                    ' lower-edge segments (even pairs), upper-edge segments (odd
                                    ' pairs), and the start and end edges.
                                    _realt1(0) = New Vector(_mtSablon(sh).X * ds3, _mtSablon(sh).Y * ds2, 0)
                                    _realt1(1) = New Vector(_mtSablon(sh + 1).X * ds3, _mtSablon(sh + 1).Y * ds2, 0)
                                    For vl As Integer = 0 To _mt.Count - 3 Step 2

                                        Dim compare12 = False
                                        _mt1(0) = _mt(vl)
                                        _mt1(1) = _mt(vl + 2)
                                        If AppSession.intersection_line_line_no_bbox(_mt1(0), _mt1(1), _realt1(0), _realt1(1), vector1, compare12) Then
                                            If AppSession.IntersectionBoundControl(_mt1(0), _mt1(1), _realt1(0), _realt1(1), vector1) Then
                                                ' A hit counts only when the intersection lies below
                                                ' at least one end of the band segment. It then
                                                ' marks the pole and redraws it.
                                                If vector1.Y < _mt1(0).Y Or vector1.Y < _mt1(1).Y Then

                                                    Direkler(si).CubeNo = 1
                                                    DirekCiz(Direkler(si), Nothing)
                                                    ' This leaves only the inner edge loop; the
                                                    ' remaining edge tests for this template segment
                                                    ' still run.
                                                    Exit For
                                                End If
                                            End If
                                        End If

                                    Next

                                    For vl As Integer = 1 To _mt.Count - 3 Step 2

                                        Dim compare12 = False
                                        _mt1(0) = _mt(vl)
                                        _mt1(1) = _mt(vl + 2)
                                        If AppSession.intersection_line_line_no_bbox(_mt1(0), _mt1(1), _realt1(0), _realt1(1), vector1, compare12) Then
                                            If AppSession.IntersectionBoundControl(_mt1(0), _mt1(1), _realt1(0), _realt1(1), vector1) Then
                                                If vector1.Y < _mt1(0).Y Or vector1.Y < _mt1(1).Y Then

                                                    Direkler(si).CubeNo = 1
                                                    DirekCiz(Direkler(si), Nothing)

                                                    Exit For
                                                End If
                                            End If
                                        End If

                                    Next

                                    _mt1(0) = _mt(0)
                                    _mt1(1) = _mt(1)
                                    Dim compare = False
                                    If AppSession.intersection_line_line_no_bbox(_mt1(0), _mt1(1), _realt1(0), _realt1(1), vector1, compare) Then
                                        If AppSession.IntersectionBoundControl(_mt1(0), _mt1(1), _realt1(0), _realt1(1), vector1) Then
                                            If vector1.Y < _mt1(0).Y Or vector1.Y < _mt1(1).Y Then

                                                Direkler(si).CubeNo = 1
                                                DirekCiz(Direkler(si), Nothing)

                                            End If
                                        End If
                                    End If


                                    _mt1(0) = _mt(_mt.Count - 2)
                                    _mt1(1) = _mt(_mt.Count - 1)
                                    Dim compare1 = False
                                    If AppSession.intersection_line_line_no_bbox(_mt1(0), _mt1(1), _realt1(0), _realt1(1), vector1, compare1) Then
                                        If AppSession.IntersectionBoundControl(_mt1(0), _mt1(1), _realt1(0), _realt1(1), vector1) Then
                                            If vector1.Y < _mt1(0).Y Or vector1.Y < _mt1(1).Y Then

                                                Direkler(si).CubeNo = 1
                                                DirekCiz(Direkler(si), Nothing)

                                            End If
                                        End If
                                    End If
                                    ' CubeNo is never cleared in this method, so a pole marked
                                    ' earlier, even by a previous symbol, stops its segment scan
                                    ' after the first segment.
                                    If Direkler(si).CubeNo = 1 Then
                                        Exit For
                                    End If
                                Next


                            End If

                        Catch ex As Exception
                            ' A failure on one pole is shown in a message box, and the loop moves
                            ' on to the next pole.
                            MsgBox(ex.Message)
                        End Try
                    Next

                End If
            Next
            ' Colour is left grey after all symbols unless colour drawing is active.
            If Not AppSession.ColorDrawing Then Gl.glColor3f(0.5, 0.5, 0.5)
        End If
    End Sub

    ''' <summary>
    ''' Returns the z of the point whose BastanMesafe is closest to mesafe. On ties the first match
    ''' wins because of the strict less-than, and an empty array returns TabiiZeminKotuBaslangic.
    ''' For example, points at 0 (z 10) and 20 (z 12) with mesafe 12 have gaps 12 and 8, so the
    ''' result is 12.
    ''' </summary>
    Private Function EnYakinKot(kotlar As KotPtStructure(), mesafe As Double) As Double
        Dim z As Double = TabiiZeminKotuBaslangic
        Dim enKucuk As Double = Double.MaxValue
        For Each k As KotPtStructure In kotlar
            If Abs(k.BastanMesafe - mesafe) < enKucuk Then
                enKucuk = Abs(k.BastanMesafe - mesafe)
                z = k.z
            End If
        Next
        Return z
    End Function

#End Region

End Class


End Namespace
