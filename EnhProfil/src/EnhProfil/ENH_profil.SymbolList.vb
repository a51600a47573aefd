' Places each symbol in enhsembollist along the profile route and then sets averaged spans on runs
' of poles. The route is the chain of KotPtler points, and each point carries a cumulative
' BastanMesafe. A symbol's position is written as along-route distances: the route point's
' BastanMesafe plus the offset of a perpendicular foot on that route segment, stored in
' GuzergahBastanMesafe1 and 2. A symbol takes one of three paths: TypeAlt 315, a two-vertex
' segment, or a polyline tested against a safety band around each route segment. In the polyline
' path, the band corners are saved on KotPtler by the first loop and read back by the second loop.
Option Compare Text

Imports DotNetCoords
Imports Tao.OpenGl
Imports ObjLib
Imports System.Math
Imports System.Drawing.Drawing2D

Namespace EnhProfil
Partial Public Class ENH_profil
    Inherits Entity

#Region "RegenStart"

    ''' <summary>
    ''' Tekil tanimlanan tasima(trifaze,monofaze,hatlar gibi) ve yapi(yer kablosu, kanal ,boru... gibi)elemanlarinin konumlarini bulur ve gerekli parametrelerini hesapliyor
    ''' </summary>
    Public Sub regen_Sembollistesi()

        ' Document is held as Object, so Layers, direk and the other members are resolved
        ' late-bound at run time. Only the symbol pass depends on this check; the pole pass at the
        ' end runs outside it.
        Dim belge As Object = ActiveDoc1.Document

        If belge IsNot Nothing Then
            ' An absent or empty layer list leaves the whole method, so the pole averaging at the
            ' end is skipped as well.
            If belge.Layers Is Nothing Then Exit Sub
            If belge.Layers.Count = 0 Then Exit Sub


            Dim trfcrd As DotNetCoords.LatLng
            Dim utm7m32 As DotNetCoords.UTMRef
            Dim pt1X As Double
            Dim pt1Y As Double
            Dim zonenumbr As Integer
            Dim northernhemi As String


            '''' UTM0 NOKTASI BULUNUYOR. Z=0
            trfcrd = New DotNetCoords.LatLng(belge.[Layers](0).Point3ds.X, belge.[Layers](0).Point3ds.Y)
            ' The first layer's Point3ds X and Y go into LatLng as latitude and longitude and are
            ' converted to UTM; the zone number, zone letter, easting and northing are then read
            ' from the result.
            utm7m32 = trfcrd.ToUtmRef()

            zonenumbr = utm7m32.LngZone
            northernhemi = utm7m32.LatZone.ToString()

            pt1X = utm7m32.Easting
            pt1Y = utm7m32.Northing


            Dim ptsel1 As Vector
            ptsel1 = New Vector(pt1X, pt1Y, 0)


            ' This Graphics from the main form is used only as the context that Region.IsEmpty
            ' needs in the polyline path.
            Dim g As Graphics = ActiveMainform1.CreateGraphics


            ' A symbol with TypeAlt 315 takes the first path whatever its vertex count; otherwise
            ' two vertices mean a straight segment and more than two a polyline. Symbols of
            ' another type with fewer than two vertices are left unchanged.
            For i = 0 To enhsembollist.Count - 1 Step 1
                Dim nketle As Enh_sembol = enhsembollist(i) ''    tanimli semboller olustuguna gore mesafeyi belirleyebilmek icin en yakin noktalardan gecen dogruyu bul

                ' Each symbol segment's start and end points are dropped perpendicularly onto
                ' every route segment. The smallest along-route distance found for start points
                ' becomes GuzergahBastanMesafe1, and the largest found for end points becomes
                ' GuzergahBastanMesafe2.
                If nketle.TypeAlt = 315 Then

                    Dim percrs() As Vector = New Vector(1) {}

                    Dim guzergahkonum1 As Vector
                    Dim guzergahkonum2 As Vector
                    Dim per0 As Vector
                    Dim bolgesec0 As Boolean
                    Dim per As Vector
                    Dim bolgesec1 As Boolean
                    ' If no projection is accepted, these starting values remain, leaving 1e8 as
                    ' the start distance and -1e8 as the end distance.
                    Dim minbastanmes0 As Double = 100000000
                    Dim maxbastanmes0 As Double = -100000000

                    For ii = 0 To nketle.UtmCoords.Count - 2

                        guzergahkonum1 = nketle.UtmCoords(ii)
                        guzergahkonum2 = nketle.UtmCoords(ii + 1)
                        ' minmesafe is reset for each symbol segment, so a candidate counts only
                        ' when its route segment is the nearest seen so far for this point.
                        Dim minmesafe As Double = 1000000

                        For bc = 0 To KotPtler.Count - 2

                            Dim solpt As Vector = KotPtler(bc).utm
                            Dim sagpt As Vector = KotPtler(bc + 1).utm

                            ' This is the foot of the perpendicular onto the route line: k =
                            ' (dy·(px−x1) − dx·(py−y1)) / (dx²+dy²), foot = (px − k·dy, py +
                            ' k·dx). Example: for route (0,0)–(10,0) and point (3,4), k = (0·3 −
                            ' 10·4)/100 = −0.4 and the foot is (3,0), so mskc is 4 and the offset
                            ' along the route is 3. Two coincident route points make the Double
                            ' denominator zero.
                            Dim katsayi As Double = ((sagpt.Y - solpt.Y) * (guzergahkonum1.X - solpt.X) - (sagpt.X - solpt.X) * (guzergahkonum1.Y - solpt.Y)) / (Pow((sagpt.Y - solpt.Y), 2) + Pow((sagpt.X - solpt.X), 2))
                            Dim dikX As Double = guzergahkonum1.X - katsayi * (sagpt.Y - solpt.Y)
                            Dim dikY As Double = guzergahkonum1.Y + katsayi * (sagpt.X - solpt.X)

                            Dim enyakinkotmukavesapt As New Vector(dikX, dikY, 0)

                            Dim mskc As Double = (guzergahkonum1 - enyakinkotmukavesapt).Lenght

                            Dim blgsecililetgkt As Boolean

                            ' The line from the point to its foot is intersected with the route
                            ' segment, and IntersectionBoundControl, given the returned per0,
                            ' decides whether this route segment is accepted.
                            blgsecililetgkt = intersection_line_line_no_bbox(solpt, sagpt, guzergahkonum1, enyakinkotmukavesapt, per0, bolgesec0)
                            If blgsecililetgkt Then
                                If IntersectionBoundControl(solpt, sagpt, guzergahkonum1, enyakinkotmukavesapt, per0) Then
                                    If mskc < minmesafe Then
                                        minmesafe = mskc
                                        ' The along-route distance is the segment's starting
                                        ' BastanMesafe plus the distance from that starting point
                                        ' to the foot.
                                        Dim bstnmsfc As Double = KotPtler(bc).BastanMesafe + (solpt - enyakinkotmukavesapt).Lenght

                                        If bstnmsfc < minbastanmes0 Then
                                            minbastanmes0 = bstnmsfc
                                        End If

                                    End If
                                End If
                            End If
                        Next

                        ' The same search is repeated for the segment's end point, but here the
                        ' largest along-route distance is kept.
                        minmesafe = 1000000

                        For bc = 0 To KotPtler.Count - 2

                            Dim solpt As Vector = KotPtler(bc).utm
                            Dim sagpt As Vector = KotPtler(bc + 1).utm

                            Dim katsayi As Double = ((sagpt.Y - solpt.Y) * (guzergahkonum2.X - solpt.X) - (sagpt.X - solpt.X) * (guzergahkonum2.Y - solpt.Y)) / (Pow((sagpt.Y - solpt.Y), 2) + Pow((sagpt.X - solpt.X), 2))
                            Dim dikX As Double = guzergahkonum2.X - katsayi * (sagpt.Y - solpt.Y)
                            Dim dikY As Double = guzergahkonum2.Y + katsayi * (sagpt.X - solpt.X)

                            Dim enyakinkotmukavesapt As New Vector(dikX, dikY, 0)

                            Dim mskc2 As Double = (guzergahkonum2 - enyakinkotmukavesapt).Lenght

                            Dim blgsecililetgkt As Boolean


                            blgsecililetgkt = intersection_line_line_no_bbox(solpt, sagpt, guzergahkonum2, enyakinkotmukavesapt, per, bolgesec1)
                            If blgsecililetgkt Then
                                If IntersectionBoundControl(solpt, sagpt, guzergahkonum2, enyakinkotmukavesapt, per) Then
                                    If mskc2 < minmesafe Then
                                        minmesafe = mskc2
                                        Dim bstnmsfc As Double = KotPtler(bc).BastanMesafe + (solpt - enyakinkotmukavesapt).Lenght
                                        If bstnmsfc > maxbastanmes0 Then
                                            maxbastanmes0 = bstnmsfc
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next

                    ' Across several symbol segments, the minimum is taken over all start points
                    ' and the maximum over all end points, so the pair covers the symbol's whole
                    ' extent along the route.
                    nketle.GuzergahBastanMesafe1 = minbastanmes0
                    nketle.GuzergahBastanMesafe2 = maxbastanmes0

                End If

                ''   EGER DUZ SEGMENT ise
                If nketle.UtmCoords.Count = 2 And nketle.TypeAlt <> 315 Then

                    ' For a straight segment, the symbol's two ends are intersected as lines with
                    ' each route segment. The first route segment whose crossing lies on both
                    ' pieces fixes the position.
                    Dim percrs() As Vector = New Vector(1) {}

                    Dim ucnoktaalti As Vector = nketle.UtmCoords(0)
                    Dim ucnoktasonu As Vector = nketle.UtmCoords(1)
                    ' Z is zeroed on both ends so that the planar range and length tests below
                    ' ignore elevation.
                    ucnoktaalti.Z = 0
                    ucnoktasonu.Z = 0

                    For bc = 0 To KotPtler.Count - 2

                        percrs(0) = KotPtler(bc).utm
                        percrs(0).Z = 0
                        percrs(1) = KotPtler(bc + 1).utm
                        percrs(1).Z = 0


                        Dim per As Vector
                        Dim bolgesec1 As Boolean
                        Dim blgsecililetgkt As Boolean
                        ' Containment on the symbol's side is not left to this call; it is checked
                        ' by the X and Y range tests that follow.
                        blgsecililetgkt = intersection_line_line_no_bbox(percrs(0), percrs(1), ucnoktaalti, ucnoktasonu, per, bolgesec1)


                        If blgsecililetgkt Then
                            Dim varmikesisimnoktta As Boolean = False


                            ' per must lie within the symbol segment's X range, whichever end is
                            ' smaller; the Y range is tested only after X passes.
                            If ucnoktaalti.X < ucnoktasonu.X Then

                                If per.X >= ucnoktaalti.X And per.X <= ucnoktasonu.X Then
                                    varmikesisimnoktta = True
                                End If

                            Else

                                If per.X >= ucnoktasonu.X And per.X <= ucnoktaalti.X Then
                                    varmikesisimnoktta = True
                                End If

                            End If

                            If varmikesisimnoktta Then

                                varmikesisimnoktta = False

                                If ucnoktaalti.Y < ucnoktasonu.Y Then

                                    If per.Y >= ucnoktaalti.Y And per.Y <= ucnoktasonu.Y Then
                                        varmikesisimnoktta = True
                                    End If

                                Else

                                    If per.Y >= ucnoktasonu.Y And per.Y <= ucnoktaalti.Y Then
                                        varmikesisimnoktta = True
                                    End If

                                End If


                                If varmikesisimnoktta Then
                                    Dim perucalti As Double = (per - percrs(0)).Lenght
                                    Dim perucsonu As Double = (per - percrs(1)).Lenght
                                    Dim nketleboyu As Double = (percrs(1) - percrs(0)).Lenght

                                    ' The two distances from per to the route segment's ends add
                                    ' up to its length only when per lies between them. Example:
                                    ' for length 10, distances 4 and 6 sum to 10 and pass, while a
                                    ' point 2 beyond the far end gives 12 + 2 = 14 and fails; 0.1
                                    ' is the allowed slack.
                                    If Abs(nketleboyu - (perucalti + perucsonu)) < 0.1 Then
                                        Dim ucnoktayagore As Double = (percrs(0) - per).Lenght

                                        Dim ucnoktasonuagore As Double = (percrs(1) - per).Lenght
                                        ' The symbol meets the route at one place, so both
                                        ' distances get the same value, and Exit For keeps the
                                        ' first matching route segment.
                                        nketle.GuzergahBastanMesafe1 = KotPtler(bc).BastanMesafe + ucnoktayagore
                                        nketle.GuzergahBastanMesafe2 = KotPtler(bc).BastanMesafe + ucnoktayagore

                                        Exit For
                                    End If
                                End If

                            End If

                        End If
                    Next
                End If

                ''   EGER POLYLINE ise
                If nketle.UtmCoords.Count > 2 And nketle.TypeAlt <> 315 Then

                    ' A route segment is recorded when a symbol vertex lies inside its safety band
                    ' or when the band overlaps the symbol's outline. intersectlstKotGzrgh holds
                    ' each such segment index once, and intersectpoints holds the inside vertices
                    ' with the segment index in Z.
                    Dim intersectlstKotGzrgh As New ArrayList
                    Dim intersectpoints As New List(Of Vector)
                    For i1 = 0 To nketle.UtmCoords.Count - 1

                        Dim etk As Vector
                        etk = nketle.UtmCoords(i1)


                        For bc = 0 To KotPtler.Count - 2
                            Dim vecsol As Vector = KotPtler(bc).utm
                            Dim vecsag As Vector = KotPtler(bc + 1).utm
                            ' This is the half-width of the band on each side of the route
                            ' segment, in the units of the UTM coordinates.
                            Dim emniyetboyu As Double = 4

                            ''  guzergahlarin merkez noktalarindan paralel emniyet cizgileri olusturuldu.

                            Dim testkonum As Vector = (vecsag - vecsol).norm
                            ' Crossing the unit direction with the Z axis and negating gives a
                            ' unit normal in the plane. The corners are the segment ends offset by
                            ' ±4 along that normal, ordered so that they trace the rectangle's
                            ' outline.
                            Dim per As Vector = testkonum.crossProduct(testkonum, New Vector(0, 0, 1)) * -1

                            Dim emnyetcizgisisol As Vector = vecsol + per * emniyetboyu
                            Dim emniyetcizgisisag As Vector = vecsol - per * emniyetboyu


                            Dim vecsolalt As Vector = vecsag - per * emniyetboyu
                            Dim vecsagalt As Vector = vecsag + per * emniyetboyu


                            Dim polypointsemniyet() As Vector = {emnyetcizgisisol, emniyetcizgisisag, vecsolalt, vecsagalt}

                            ' The corners are stored on the route point so the edge-crossing loop
                            ' below can reuse them; they depend only on bc, so each symbol vertex
                            ' rewrites the same values.
                            KotPtler(bc).emniyetnoktalari = polypointsemniyet

                            ''Eger nokta dogrunun emniyetarulg icindeyse
                            If Not polypointsemniyet Is Nothing Then
                                If TestPtinPolygon(polypointsemniyet, etk) Then

                                    ' Z carries the route segment index bc, which is never
                                    ' negative, keeping these entries apart from the -1 mark used
                                    ' for edge crossings.
                                    intersectpoints.Add(New Vector(etk.X, etk.Y, bc))

                                    If Not intersectlstKotGzrgh.Contains(bc) Then
                                        intersectlstKotGzrgh.Add(bc)
                                    End If

                                Else
                                    ' When the vertex is outside, the band and the symbol's vertex
                                    ' ring become GDI+ polygons of single-precision PointF. A
                                    ' non-empty Region intersection also records the segment, and
                                    ' AddPolygon closes the symbol ring.
                                    Dim gps As New System.Drawing.Drawing2D.GraphicsPath
                                    Dim lstflpolptsf As New List(Of PointF)
                                    For sf = 0 To polypointsemniyet.Count - 1
                                        lstflpolptsf.Add(New PointF(polypointsemniyet(sf).X, polypointsemniyet(sf).Y))
                                    Next

                                    gps.AddPolygon(lstflpolptsf.ToArray)
                                    lstflpolptsf = Nothing
                                    Dim rgn As New Region(gps)

                                    Dim featurePath As New System.Drawing.Drawing2D.GraphicsPath
                                    lstflpolptsf = New List(Of PointF)


                                    For sf = 0 To nketle.UtmCoords.Count - 1
                                        lstflpolptsf.Add(New PointF(nketle.UtmCoords(sf).X, nketle.UtmCoords(sf).Y))
                                    Next

                                    featurePath.AddPolygon(lstflpolptsf.ToArray)
                                    lstflpolptsf = Nothing
                                    rgn.Intersect(featurePath)

                                    If rgn.IsEmpty(g) = False Then

                                        If Not intersectlstKotGzrgh.Contains(bc) Then
                                            intersectlstKotGzrgh.Add(bc)
                                        End If

                                    End If

                                End If
                            End If
                        Next
                    Next
                    ' kesisimnoktaları gathers the feet on the route line, while dictionary
                    ' gathers their along-route distances.
                    Dim kesisimnoktaları As New List(Of Vector)

                    ' Count is never negative, so this block always runs.
                    If intersectlstKotGzrgh.Count > -1 Then ''  onemsizbir if ancak hangi durumda> 0 olacagi bilinmiyor.

                        ''    kesisim nokta olusan kotlar bulundu.

                        Dim dictionary As New ArrayList
                        Dim minbastanmes As Double
                        Dim maxbastanmes As Double

                        For clntr29 = 0 To intersectlstKotGzrgh.Count - 1

                            Dim intrslst = intersectlstKotGzrgh(clntr29)
                            ' These are the band corners saved for this route segment by the
                            ' vertex loop above.
                            Dim kesisimnoktalari() As Vector = KotPtler(intrslst).emniyetnoktalari


                            ' Each symbol edge, including the closing edge from the last vertex
                            ' back to the first, is intersected with each of the four band edges,
                            ' which are also treated as closed.
                            For j21 = 0 To nketle.UtmCoords.Count - 1

                                Dim pnt1kes, pnt2kes As Vector

                                pnt1kes = nketle.UtmCoords(j21)
                                If j21 < nketle.UtmCoords.Count - 1 Then
                                    pnt2kes = nketle.UtmCoords(j21 + 1)
                                Else
                                    pnt2kes = nketle.UtmCoords(0)
                                End If

                                Dim percrs(1) As Vector

                                For i21 = 0 To kesisimnoktalari.Count - 1
                                    percrs(0) = kesisimnoktalari(i21)
                                    If i21 < kesisimnoktalari.Count - 1 Then
                                        percrs(1) = kesisimnoktalari(i21 + 1)
                                    Else
                                        percrs(1) = kesisimnoktalari(0)
                                    End If

                                    Dim per As Vector
                                    Dim bolgesec1 As Boolean
                                    Dim blgsecililetgkt As Boolean

                                    blgsecililetgkt = intersection_line_line_no_bbox(percrs(0), percrs(1), pnt1kes, pnt2kes, per, bolgesec1)


                                    If blgsecililetgkt Then
                                        If IntersectionBoundControl(percrs(0), percrs(1), pnt1kes, pnt2kes, per) Then
                                            ' Band-edge crossings are marked with Z = -1 so that
                                            ' the inside-vertex loop below skips them.
                                            intersectpoints.Add(New Vector(per.X, per.Y, -1))
                                            ' Recorded indices are at most KotPtler.Count - 2, so
                                            ' a next route point exists to project onto; the foot
                                            ' is added with Z 0.
                                            If intrslst < KotPtler.Count - 1 Then
                                                Dim konumtay1 As Vector = KotPtler(intrslst).utm
                                                Dim konumtay2 As Vector = KotPtler(intrslst + 1).utm
                                                Dim katsayi As Double = ((konumtay2.Y - konumtay1.Y) * (per.X - konumtay1.X) - (konumtay2.X - konumtay1.X) * (per.Y - konumtay1.Y)) / (Pow((konumtay2.Y - konumtay1.Y), 2) + Pow((konumtay2.X - konumtay1.X), 2))
                                                Dim dikX As Double = per.X - katsayi * (konumtay2.Y - konumtay1.Y)
                                                Dim dikY As Double = per.Y + katsayi * (konumtay2.X - konumtay1.X)
                                                Dim mskc As Double = (konumtay1 - New Vector(dikX, dikY, 0)).Lenght
                                                dictionary.Add(KotPtler(intrslst).BastanMesafe + mskc)
                                                kesisimnoktaları.Add(New Vector(dikX, dikY, 0))
                                            End If
                                        End If
                                    End If
                                Next

                            Next

                        Next

                        ' Inside-vertex entries are projected onto the route segment whose index
                        ' their Z holds, adding one distance and a foot marked Z = -1.
                        For clntr44 = 0 To intersectpoints.Count - 1
                            If intersectpoints(clntr44).Z <> -1 Then

                                Dim intsctltindx As Double = intersectpoints(clntr44).Z


                                Dim konumtay1 As Vector = KotPtler(intsctltindx).utm


                                If intsctltindx < KotPtler.Count - 1 Then

                                    Dim konumtay2 As Vector = KotPtler(intsctltindx + 1).utm
                                    Dim katsayi As Double = ((konumtay2.Y - konumtay1.Y) * (intersectpoints(clntr44).X - konumtay1.X) - (konumtay2.X - konumtay1.X) * (intersectpoints(clntr44).Y - konumtay1.Y)) / (Pow((konumtay2.Y - konumtay1.Y), 2) + Pow((konumtay2.X - konumtay1.X), 2))
                                    Dim dikX As Double = intersectpoints(clntr44).X - katsayi * (konumtay2.Y - konumtay1.Y)
                                    Dim dikY As Double = intersectpoints(clntr44).Y + katsayi * (konumtay2.X - konumtay1.X)
                                    Dim mskc As Double = (konumtay1 - New Vector(dikX, dikY, 0)).Lenght
                                    dictionary.Add(KotPtler(intsctltindx).BastanMesafe + mskc)
                                    kesisimnoktaları.Add(New Vector(dikX, dikY, -1))

                                End If

                            End If


                        Next

                        ' After the feet are copied in, the symbol's IntersectPoints holds points
                        ' on the route line: Z 0 comes from band-edge crossings and -1 from inside
                        ' vertices.
                        intersectpoints.Clear()

                        For Each itm In kesisimnoktaları
                            intersectpoints.Add(itm)
                        Next

                        enhsembollist(i).IntersectPoints = intersectpoints.ToArray

                        minbastanmes = 100000000
                        maxbastanmes = -100000000


                        ' The minimum and maximum along-route distances give the symbol's extent;
                        ' with no hits, they stay at 1e8 and -1e8.
                        For clntr33 = 0 To dictionary.Count - 1
                            If dictionary(clntr33) < minbastanmes Then
                                minbastanmes = dictionary(clntr33)
                            End If
                            If dictionary(clntr33) > maxbastanmes Then
                                maxbastanmes = dictionary(clntr33)
                            End If
                        Next

                        enhsembollist(i).GuzergahBastanMesafe1 = minbastanmes
                        enhsembollist(i).GuzergahBastanMesafe2 = maxbastanmes
                        kesisimnoktaları = Nothing
                        intersectpoints = Nothing


                    End If

                    ' Only symbols on the polyline path have YatayMesafe reset here.
                    enhsembollist(i).YatayMesafe = 0

                End If

            Next

            g = Nothing
        End If


        ' Starting at index 1, each pole of one of the five listed end types closes a run made of
        ' itself and the unbroken chain of askikirik or askiyatay poles just before it. That chain
        ' is read through belge.direk, not Direkler.
        For i = 1 To Direkler.Count - 1
            Dim secilidirek As Direk = Direkler(i)
            If secilidirek.Direktasiyicitip = direktasimatip.uclirkargirdi Or secilidirek.Direktasiyicitip = direktasimatip.ucsungergirdi Or secilidirek.Direktasiyicitip = direktasimatip.gerildi Or secilidirek.Direktasiyicitip = direktasimatip.kompakt Or secilidirek.Direktasiyicitip = direktasimatip.ayrikizolator Then

                '''                hareketli hareketsiz ask
                Dim direklis As New ArrayList
                direklis.Add(secilidirek)


                For clntr2 = i - 1 To 0 Step -1
                    ' The backward walk stops at the first pole that is not askikirik or
                    ' askiyatay, or once index 0 has been read.
                    Dim directek As Direk = belge.direk(clntr2)

                    If directek.Direktasiyicitip = direktasimatip.askikirik Or directek.Direktasiyicitip = direktasimatip.askiyatay Then
                        direklis.Add(directek)
                    Else
                        Exit For
                    End If

                Next

                ' An end pole with no such chain before it takes its own DirekSolAciklik as
                ' DirekAort.
                If direklis.Count = 1 Then

                    Dim acklik As Double = secilidirek.DirekSolAciklik
                    secilidirek.DirekAort = acklik
                End If

                If direklis.Count > 1 Then

                    Dim toplam As Double = 0
                    Dim toplam2 As Double = 0

                    For Each direktek As Direk In direklis

                        Dim direkvrlmesognc As Double = direktek.DirekSolAciklik
                        toplam += Math.Pow(direkvrlmesognc, 3)
                        toplam2 += direkvrlmesognc

                    Next
                    Dim aort As Double


                    ' This cube-weighted mean span, sqrt(Σa³/Σa), is the usual ruling-span
                    ' formula. Example: spans 100 and 200 give sqrt((1,000,000 + 8,000,000)/300) =
                    ' sqrt(30,000) ≈ 173.2.
                    aort = Math.Sqrt(toplam / toplam2)

                    For Each direktek As Direk In direklis

                        ' Every pole in the run, the end pole included, is tagged with the negated
                        ' index of the end pole. The end pole comes first in direklis and is then
                        ' overwritten with aort, so only it holds the averaged span.
                        direktek.DirekAort = i * -1

                    Next


                    secilidirek.DirekAort = aort
                End If

            End If
        Next

    End Sub




#End Region


End Class
End Namespace
