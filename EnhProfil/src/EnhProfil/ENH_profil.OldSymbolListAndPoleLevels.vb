' Works out where map symbols fall along a pole route, and the angle at each inner pole. Symbols
' are taken from enhsembollist and checked against consecutive pole pairs in Direkler. A two-point
' symbol gets one station where it crosses a span. A polygon symbol gets a station range built
' from its overlap with each pole's expropriation polygon. Pole stations and inner-pole angles are
' written back onto the Direk objects. The main form's graphics object is fetched because GDI+
' region tests need one.
Option Compare Text

Imports ObjLib
Imports System.Math
Imports DotNetCoords
Imports System.Drawing.Drawing2D

Namespace EnhProfil
Partial Public Class ENH_profil
    Inherits ObjLib.Entity

    Sub regen_Sembollistesi_eski()
        ' The document-level symbol list serves here only as an empty-check and as the source of
        ' the first entry's lat/long, which is converted to UTM.
        Dim ListeAdres As Object = ActiveDoc1.Sembol_listesiNesnesi
        If ListeAdres Is Nothing Then Exit Sub
        If ListeAdres.Count = 0 Then Exit Sub

        Dim firstLatLng As LatLng = New LatLng(ListeAdres(0).Lat, ListeAdres(0).Lng)
        Dim utm As UTMRef = firstLatLng.ToUtmRef
        Dim LngZone As Integer = utm.LngZone
        Dim latzone As String = utm.LatZone.ToString

        Dim ProfilVec As Vector = New Vector(utm.Easting, utm.Northing)


        Dim g As System.Drawing.Graphics = ActiveMainform1.gg


        ' Each symbol is handled on its own, with only its coordinate count choosing the path. A
        ' count of two is treated as a line crossing, and more than two as a polygon. A symbol
        ' with fewer than two points is left unchanged.
        For j = 0 To enhsembollist.Count - 1


            Dim enhSembol As Enh_sembol = enhsembollist(j)

            If enhSembol.UtmCoords.Count = 2 Then


                Dim utm2(1) As Vector
                Dim v21, v22 As Vector
                v21 = enhSembol.UtmCoords(0)
                v22 = enhSembol.UtmCoords(1)

                ' Walks consecutive pole pairs (i, i+1), so a route with N poles has N-1 spans.
                ' The first span the crossing falls on wins, because of Exit For.
                For i = 0 To Direkler.Count - 2
                    Dim d1, d2 As Direk
                    d1 = Direkler(i)
                    d2 = Direkler(i + 1)
                    utm2(0) = d1.SomeNokta.utm
                    utm2(1) = d2.SomeNokta.utm
                    ' Z is zeroed so every length below is a plan (2D) distance.
                    utm2(0).Z = 0
                    utm2(1).Z = 0
                    Dim intersectpoints As Vector
                    Dim intersectYN As Boolean
                    If intersection_line_line_no_bbox(utm2(0), utm2(1), v21, v22, intersectpoints, intersectYN) Then

                        Dim l1, l2, l3 As Double
                        l1 = (intersectpoints - utm2(0)).Lenght
                        l2 = (intersectpoints - utm2(1)).Lenght
                        l3 = (utm2(1) - utm2(0)).Lenght
                        ' Keeps the intersection only if it lies on the span. For example, with a
                        ' span of 100, a hit 30 from the first pole gives 30+70=100 and is
                        ' accepted. A hit beyond the second pole gives 120+20=140 and is rejected.
                        ' The tolerance is 0.1 in UTM units.
                        If Abs(l3 - (l1 + l2)) < 0.1 Then

                            Dim l As Double
                            l = (utm2(0) - intersectpoints).Lenght
                            ' The station is the first pole's distance from the start plus the
                            ' distance along the span. Both ends get the same value, since a
                            ' crossing is a single point.
                            enhSembol.GuzergahBastanMesafe1 = d1.DirekBastanMesafe + l
                            enhSembol.GuzergahBastanMesafe2 = d1.DirekBastanMesafe + l
                            Exit For
                        End If
                    End If

                Next


            End If

            If enhSembol.UtmCoords.Count > 2 Then


                Dim IntersectYN As Boolean = False


                ' Collects the index of every span whose pole polygon the symbol touches. Contains
                ' checks keep each index only once.
                Dim sembolDirekNolari As New ArrayList

                ' Points are stored with Z used as a tag. Z holds the span index i for a symbol
                ' vertex inside that pole's polygon, and -1 for a polygon-edge crossing added
                ' later.
                Dim values2 As New List(Of Vector)


                For k = 0 To enhSembol.UtmCoords.Count - 1
                    Dim p As Vector = enhSembol.UtmCoords(k)


                    Dim d1 As Direk

                    For i = 0 To Direkler.Count - 2
                        Dim d2 As Direk
                        d1 = Direkler(i)
                        d2 = Direkler(i + 1)
                        Dim v1, v2 As Vector
                        v1 = d1.SomeNokta.utm
                        v2 = d2.SomeNokta.utm
                        v1.z = 0
                        v2.z = 0


                        ' The expropriation polygon belongs to the first pole of the span. Poles
                        ' without one are skipped entirely for this vertex.
                        Dim direkkamu() As Vector = d1.KamulastirmaPointsUtm
                        If Not direkkamu Is Nothing Then
                            If TestPtinPolygon(direkkamu, p) Then

                                values2.Add(New Vector(p.X, p.Y, i))

                                If Not sembolDirekNolari.Contains(i) Then
                                    sembolDirekNolari.Add(i)
                                End If
                            Else

                                ' When the vertex is outside, overlap is tested with GDI+ regions
                                ' instead. Both polygons are converted to single-precision PointF,
                                ' the regions are intersected, and a non-empty result marks the
                                ' span as touched without recording any point.
                                Dim gp As New GraphicsPath
                                Dim points2 As New List(Of PointF)


                                For iz = 0 To direkkamu.Count - 1
                                    points2.Add(New PointF(direkkamu(iz).X, direkkamu(iz).Y))

                                Next
                                gp.AddPolygon(points2.ToArray)

                                points2 = Nothing

                                Dim region1 As Region = New Region(gp)

                                Dim gp2 As New GraphicsPath
                                Dim points As New List(Of PointF)


                                For iz = 0 To enhSembol.UtmCoords.Count - 1
                                    points.Add(New PointF(enhSembol.UtmCoords(iz).X, enhSembol.UtmCoords(iz).Y))
                                Next
                                gp2.AddPolygon(points.ToArray)
                                points = Nothing

                                region1.Intersect(gp2)

                                ' Region.IsEmpty needs a Graphics context, which is why g was
                                ' taken from the main form.
                                If Not region1.IsEmpty(g) Then

                                    If Not sembolDirekNolari.Contains(i) Then
                                        sembolDirekNolari.Add(i)
                                    End If

                                End If
                                ' The regions and paths hold unmanaged GDI+ handles, so they are
                                ' disposed on every pass through the inner loop.
                                region1.Dispose()
                                gp2.Dispose()
                                gp.Dispose()


                            End If

                        End If

                    Next


                Next

                Dim DirekKamuSinirKesisim As New List(Of Vector)


                If sembolDirekNolari.Count > -1 Then
                    Dim values3 As New ArrayList
                    ' For each touched span, every symbol edge is tested against every polygon
                    ' edge. Both polygons are treated as closed, because the last vertex wraps to
                    ' index 0.
                    For ss2 = 0 To sembolDirekNolari.Count - 1

                        Dim dirno = sembolDirekNolari(ss2)
                        Dim d2 As Direk = Direkler(CInt(dirno))
                        Dim d1kamu() As Vector = d2.KamulastirmaPointsUtm


                        For k = 0 To enhSembol.UtmCoords.Count - 1


                            Dim sembnok As Vector = enhSembol.UtmCoords(k)
                            Dim sembsonnok As Vector
                            If k < enhSembol.UtmCoords.Count - 1 Then
                                sembsonnok = enhSembol.UtmCoords(k + 1)
                            Else
                                sembsonnok = enhSembol.UtmCoords(0)
                            End If


                            Dim k2last As Integer = d1kamu.Count - 1

                            Dim line1(1) As Vector
                            For k3 = 0 To k2last
                                line1(0) = d1kamu(k3)
                                If k3 < k2last Then
                                    line1(1) = d1kamu(k3 + 1)
                                Else
                                    line1(1) = d1kamu(0)
                                End If

                                Dim intersectpoint As Vector
                                Dim intersectbool As Boolean
                                If intersection_line_line_no_bbox(line1(0), line1(1), sembnok, sembsonnok, intersectpoint, intersectbool) Then

                                    ' A second check on the same segments must also pass before
                                    ' the crossing is kept. It is stored with Z = -1 so the later
                                    ' projection loop skips it.
                                    If IntersectionBoundControl(line1(0), line1(1), sembnok, sembsonnok, intersectpoint) Then
                                        values2.Add(New Vector(intersectpoint.X, intersectpoint.Y, -1))

                                        'sondurumun alınması
                                        If d2.DirekNo < Me.Direkler.Count - 1 Then
                                            Dim stp, sonp As Vector
                                            stp = d2.SomeNokta.utm
                                            sonp = Direkler(d2.DirekNo + 1).SomeNokta.utm
                                            stp.Z = 0
                                            sonp.Z = 0

                                            Dim a_noktabandongusuaci As Double
                                            Dim x, y As Double

                                            ' Projects the crossing onto the line through this
                                            ' pole and the next. a is the signed cross product
                                            ' divided by the squared span length, and the foot is
                                            ' P minus a times (dy, -dx). For example, with
                                            ' stp=(0,0), sonp=(10,0) and P=(3,4), a is -0.4, the
                                            ' foot is (3,0), and le is 3.
                                            a_noktabandongusuaci = ((sonp.Y - stp.Y) * (intersectpoint.X - stp.X) - (sonp.X - stp.X) * (intersectpoint.Y - stp.Y)) / ((sonp.Y - stp.Y) ^ 2 + (sonp.X - stp.X) ^ 2)
                                            x = intersectpoint.X - a_noktabandongusuaci * (sonp.Y - stp.Y)
                                            y = intersectpoint.Y + a_noktabandongusuaci * (sonp.X - stp.X)
                                            Dim le As Double = (stp - New Vector(x, y, 0)).Lenght
                                            values3.Add(d2.DirekBastanMesafe + le)
                                            DirekKamuSinirKesisim.Add(New Vector(x, y))

                                        End If
                                    End If

                                End If
                            Next


                        Next

                    Next

                    ' Symbol vertices found inside a polygon are projected the same way. Each is
                    ' projected onto the span given by its Z tag.
                    For k2 = 0 To values2.Count - 1

                        If values2(k2).Z <> -1 Then

                            Dim direkNo As Double = values2(k2).Z
                            Dim d2 As Direk = Direkler(direkNo)
                            Dim d1kamu() As Vector = d2.KamulastirmaPointsUtm

                            If direkNo < Me.Direkler.Count - 1 Then
                                Dim stp, sonp As Vector
                                stp = d2.SomeNokta.utm
                                sonp = Direkler(direkNo + 1).SomeNokta.utm
                                stp.Z = 0
                                sonp.Z = 0

                                Dim a_noktabandongusuaci As Double
                                Dim x, y As Double

                                a_noktabandongusuaci = ((sonp.Y - stp.Y) * (values2(k2).X - stp.X) - (sonp.X - stp.X) * (values2(k2).Y - stp.Y)) / ((sonp.Y - stp.Y) ^ 2 + (sonp.X - stp.X) ^ 2)
                                x = values2(k2).X - a_noktabandongusuaci * (sonp.Y - stp.Y)
                                y = values2(k2).Y + a_noktabandongusuaci * (sonp.X - stp.X)

                                Dim le As Double = (stp - New Vector(x, y)).Lenght
                                values3.Add(d2.DirekBastanMesafe + le)
                                DirekKamuSinirKesisim.Add(New Vector(x, y, -1))

                            End If
                        End If
                    Next
                    ' values2 is replaced by the projected foot points. These foot points, not the
                    ' raw vertices or crossings, become the symbol's IntersectPoints.
                    values2.Clear()
                    For Each v In DirekKamuSinirKesisim
                        values2.Add(v)
                    Next

                    enhsembollist.Item(j).IntersectPoints = values2.ToArray
                    ' The route range is the minimum and maximum of all stations. If no station
                    ' was produced, the ±100000000 start values are what gets stored.
                    Dim mesafe1 As Double = 100000000
                    Dim mesafe2 As Double = -100000000
                    For ss = 0 To values3.Count - 1
                        If values3(ss) < mesafe1 Then
                            mesafe1 = values3(ss)
                        End If
                        If values3(ss) > mesafe2 Then
                            mesafe2 = values3(ss)
                        End If
                    Next
                    enhsembollist(j).GuzergahBastanMesafe1 = mesafe1
                    enhsembollist(j).GuzergahBastanMesafe2 = mesafe2
                    DirekKamuSinirKesisim = Nothing
                    values2 = Nothing
                End If

                ' Only polygon symbols have their horizontal distance reset to 0 here.
                enhsembollist.Item(j).YatayMesafe = 0
            End If
        Next


        g = Nothing

    End Sub

    Sub regenKamulastirma()

    End Sub

    ''' <summary>
    ''' Sets each pole's distance from the start, then the deflection angle at every inner pole.
    ''' Poles already marked HesaplamaYapildi are skipped in both passes.
    ''' </summary>
    Sub regen_direkKotlari()

        Dim bastanuzaklik As Double = ActiveMainform1.ENH_mdi.dY
        Dim yataycozunurluk As Double = ActiveMainform1.ENH_mdi.YatayCozunurluk
        Dim uzunluk As Double


        ' A route with one pole or none has no spans, so nothing is changed.
        If Direkler.Count > 1 Then
            For j = 0 To Direkler.Count - 1
                Dim direk As Direk = Direkler(j)

                If direk.HesaplamaYapildi = False Then
                    Dim pt As Vector

                    pt = direk.StartPt
                    uzunluk = direk.StartPt.X / yataycozunurluk
                    ' The station is the pole point's BastanMesafe scaled by the horizontal
                    ' resolution from the MDI settings.
                    direk.DirekBastanMesafe = direk.SomeNokta.BastanMesafe * yataycozunurluk

                    ' An X of 0 or NaN is treated as a missing UTM position. The code then looks
                    ' backward and forward for the nearest poles that do have one.
                    If direk.SomeNokta.utm.X = 0 Or Double.IsNaN(direk.SomeNokta.utm.X) Then
                        If direk.DirekNo > 0 Then

                            Dim utm1, utm2 As Vector
                            For k = direk.DirekNo - 1 To 0 Step -1
                                If Not Direkler.Item(k).SomeNokta.utm.X = 0 And Not Double.IsNaN(Direkler.Item(k).SomeNokta.utm.X) Then
                                    utm1 = Direkler.Item(k).SomeNokta.utm
                                    utm1.Z = 0

                                    pt = Direkler.Item(k).StartPt

                                    Exit For
                                End If
                            Next
                            For k = direk.DirekNo + 1 To Direkler.Count - 1
                                If Not Direkler.Item(k).SomeNokta.utm.X = 0 And Not Double.IsNaN(Direkler.Item(k).SomeNokta.utm.X) Then
                                    utm2 = Direkler.Item(k).SomeNokta.utm
                                    utm2.Z = 0

                                    pt = Direkler.Item(k).StartPt
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                End If
            Next
            ' The first and last poles are excluded, because an angle needs a neighbour on each
            ' side.
            For j = 1 To Direkler.Count - 2


                If Direkler(j).HesaplamaYapildi = False Then
                    Dim direk As Direk = Direkler(j)

                    Dim l As Double = direk.DirekBastanMesafe * yataycozunurluk
                    Dim pt As New Vector(l, -110)

                    Dim pton1, pton2, pton3 As Direk
                    pton1 = Direkler(j - 1)
                    pton2 = Direkler(j)
                    pton3 = Direkler(j + 1)
                    Dim utm1 As Vector = pton1.SomeNokta.utm

                    Dim utm As Vector = pton2.SomeNokta.utm

                    Dim utm2 As Vector = pton3.SomeNokta.utm
                    utm2.Z = 0
                    utm.Z = 0
                    utm1.Z = 0
                    ' If any of the three poles has a point label equal to the None symbol type, a
                    ' method on the main form is invoked by late binding. Return then ends the
                    ' whole routine, so later poles keep their previous angles.
                    If pton1.SomeNokta.label = ObjLib.Nokta_sembol_tipi.None.ToString Or pton2.SomeNokta.label = ObjLib.Nokta_sembol_tipi.None.ToString Or pton3.SomeNokta.label = ObjLib.Nokta_sembol_tipi.None.ToString Then
                        CallByName(CallByName(ActiveMainform1, ProjectText.TextResources.gh(), CallType.Get), ProjectText.TextResources.gI(), CallType.Method)
                        Return
                    End If


                    ' Both arms are unit vectors from the middle pole toward its neighbours. Acos
                    ' of their dot product gives the angle between them, for example 180 degrees
                    ' for three poles in a straight line.
                    Dim v1 As ObjLib.Vector = (utm1 - utm).norm
                    Dim v2 As ObjLib.Vector = (utm2 - utm).norm
                    Dim aci As Double
                    aci = Acos(v1.dot_product(v1.norm, v2.norm))


                    Dim normal As ObjLib.Vector = v1.CalcNormal(utm1, utm, utm2)

                    ' A NaN from Acos becomes 0, and the rule below then turns that into 180.
                    If Double.IsNaN(aci) Then
                        aci = 0
                    End If
                    If normal.Z < 0 Then
                        Direkler(j).DirekAci = (aci * 180 / PI)
                    Else
                        Direkler(j).DirekAci = (aci * 180 / PI)
                    End If

                    ' Angles under 0.1 degrees are stored as 180.
                    If Direkler(j).DirekAci < 0.1 Then Direkler(j).DirekAci = 180

                    ' Values above 180 are folded back, so 190 would become 170.
                    If Direkler(j).DirekAci > 180 Then
                        Dim fark As Double = Direkler(j).DirekAci - 180
                        Direkler(j).DirekAci = 180 - fark
                    End If

                    ' The angle is forced to 180 when the next pole is an underground crossing, or
                    ' when this pole is a loose span or an underground crossing.
                    If pton3.YeraltiGecisi = True Or pton2.GevsekBag Or pton2.YeraltiGecisi Then
                        Direkler(j).DirekAci = 180
                    End If

                End If
            Next

        End If

    End Sub
End Class
End Namespace
