' Draws the longitudinal profile held in an ENH_profil onto the active document. It draws a
' polyline and circles through the survey points, pennant flags at points that match a pole entry,
' and each pole's vertical line with its notation texts and tip marker; it finishes with a stepped
' ground-level polyline. Layer groups, the text style and the continuous line type are looked up
' by name through late-bound CallByName chains on AppSession.ActiveDoc1 before any drawing. The
' kotcizgipts list is reused as a scratch vertex buffer by every polyline and cleared between
' uses, and each entity gets its ID from AppSession.GetGlID and is regenerated and bounding-box
' updated. The pole loop also calls DrawParabolicSheet for every pole after the first and raises
' the _gridOriginY field.
Option Compare Text
Imports System.Math
Imports ObjLib
Imports ObjLib.ObjTransform
Imports ProjectText

Namespace Drafting
    Partial Module ProfileDrawer

        ''' <summary>
        ''' Pole flags and pole labels use DikeyOlcek to multiply heights and YatayOlcek to multiply
        ''' distances from the start. Survey-point coordinates in Gercek_Coord are used as already
        ''' placed, without any scaling here.
        ''' </summary>
        Public Sub DrawProfile(ByVal e As EnhProfil.ENH_profil)

            ' Base offset in profile height units, before DikeyOlcek is applied. It is added to
            ' every point's yanprofilsol when the ground-level line is built.
            Dim Yatay0Dusey1 As Double = 0.5
            Dim DikeyOlcek As Double = e.DikeyOlcek
            Dim Yatay_Olcek As Double = e.YatayOlcek
            Dim POint1x As Double
            Dim PoInt1y As Double
            ' These are declared As Object and reused. drsbootpt and drstoppt hold the end points
            ' of several different lines in turn, and direkadi holds each pole text in turn: a
            ' type value, a formatted number or a string.
            Dim drsbootpt As Object
            Dim drstoppt As Object
            Dim direkadi As Object

            'tabii zemin
            Dim tabiizemincizgi_gostergrubu = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember, CallType.Get), TextResources.LayerTableMember, CallType.Get), TextResources.NamedItemMember, CallType.Get, TextResources.OlusturulanKotPtleriTabiiZeminCizgisiGosterimGrubu)

            Dim kotstyle = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.TextStyleTableMember, CallType.Get), TextResources.NamedItemMember, CallType.Get, TextResources.ProfileTextStyleName)

            ' Colour index 256 is used for every entity except the pole lines. It is set to the
            ' same value again before the ground line is drawn.
            Dim kotcolor As New AciColor(256S)

            Dim kotProfilicizgitipi = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LineTypeTableMember, CallType.Get), TextResources.LineTypeItemMember, CallType.Get, TextResources.Continuous)

            'yatay kot cizgisi
            Dim kotyatayobje_gostergrubu = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember, CallType.Get), TextResources.LayerTableMember, CallType.Get), TextResources.NamedItemMember, CallType.Get, TextResources.OlusturulanEnhYatayKotCizgisiGosterimGrubu)

            Dim tabiizeminnokta_gostergrubu = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember, CallType.Get), TextResources.LayerTableMember, CallType.Get), TextResources.NamedItemMember, CallType.Get, TextResources.OlusturulanKotPtleriTabiiZeminNoktasiGosterimGrubu)
            Dim tabiizeminmalzeme_gostergrubu = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember, CallType.Get), TextResources.LayerTableMember, CallType.Get), TextResources.NamedItemMember, CallType.Get, TextResources.OlusturulanKotPtleriTabiiZeminMalzemesiGosterimGrubu)

            'yatay kot solda - sağda
            Dim paftayazisiyatayyol_gostergrubu = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember, CallType.Get), TextResources.LayerTableMember, CallType.Get), TextResources.NamedItemMember, CallType.Get, TextResources.PaftaYazisiGosterimGrubu)

            'ön şablon 
            Dim ust_gostergrubu = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember, CallType.Get), TextResources.LayerTableMember, CallType.Get), TextResources.NamedItemMember, CallType.Get, TextResources.OlusturulanKotPtleriUstSablonGosterimGrubu)

            'gradyan ve aks
            Dim gradyanaks_gostergrubu = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember, CallType.Get), TextResources.LayerTableMember, CallType.Get), TextResources.NamedItemMember, CallType.Get, TextResources.OlusturulanEnhProfiliGradyan_EnhAksGosterimGrubu)

            ' All drawing below depends on this layer being on. When it is off, the method only
            ' performs the lookups above and draws nothing.
            If CBool(CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember, CallType.Get), TextResources.LayerTableMember, CallType.Get), TextResources.LayerIsOnMember, CallType.Get, TextResources.OlusturulanEnhYatayKotCizgisiGosterimGrubu)) Then


                ' Vertex buffer shared by every polyline in this method. Each polyline constructor
                ' receives a ToArray copy, so clearing the list afterwards leaves polylines
                ' already created unchanged.
                Dim kotcizgipts As New List(Of PolylineVertex)
                For sayac = 0 To e.KotPtler.Count - 1

                    POint1x = e.KotPtler(sayac).Gercek_Coord.X
                    PoInt1y = e.KotPtler(sayac).Gercek_Coord.Y

                    kotcizgipts.Add(New PolylineVertex With {.Location = New ObjLib.Vector(POint1x, PoInt1y, 0)})

                Next

                ' Open, unfilled polyline through every survey point, in list order.
                Dim kotcizgipoly As New ObjLib.PolyLineObj(0,
                                                 AppSession.GetGlID,
                                                 kotcizgipts.ToArray,
                                                 False,
                                                 kotyatayobje_gostergrubu,
                                                 kotcolor,
                                                 False,
                                                 kotProfilicizgitipi,
                                                 -1)
                kotcizgipoly.BBoxupdate()
                kotcizgipoly.regen()

                'point
                Dim kotptobje_gostergrubu = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember, CallType.Get), TextResources.LayerTableMember, CallType.Get), TextResources.NamedItemMember, CallType.Get, TextResources.KotPtNoktasiGosterimGrubu)
                Dim kotptlabel_gostergrup = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember, CallType.Get), TextResources.LayerTableMember, CallType.Get), TextResources.NamedItemMember, CallType.Get, TextResources.KotPtNoktaNumarasiGosterimGrubu)
                Dim kotptyaricap As Double = 0.5

                'yatay kot noktaları ve sayıları
                For sayac = 0 To e.KotPtler.Count - 1


                    POint1x = e.KotPtler(sayac).Gercek_Coord.X
                    PoInt1y = e.KotPtler(sayac).Gercek_Coord.Y

                    ' A circle of radius 0.5 is centred on each survey point, on the point layer
                    ' group.
                    Dim kotptcember As New ObjLib.Circle(4,
                                                   AppSession.GetGlID,
                                                   New ObjLib.Vector(POint1x, PoInt1y, 0),
                                                   kotptyaricap,
                                                   kotptobje_gostergrubu,
                                                   kotcolor,
                                                   kotProfilicizgitipi,
                                                   -1)
                    kotptcember.BBoxupdate()
                    kotptcember.regen()


                    ' The point's label is placed 1 unit below the point, passing 0.5 and -90 to
                    ' DrawScaledLabel.
                    DrawScaledLabel(e.KotPtler(sayac).label, POint1x, PoInt1y - 1, 0.5, -90, 1, kotptlabel_gostergrup, kotcolor, kotProfilicizgitipi, kotstyle)

                    'direk label

                    For Each dr As MapNokta In PointsByName.Values

                        ' Linear search over every mapped point for the one whose entity ID equals
                        ' this survey point's Kotmapid. This makes the work a nested scan for each
                        ' survey point.
                        If dr.NoktaEnt.ID = e.KotPtler(sayac).Kotmapid Then
                            ' Only a non-zero Tip other than SonDirekNoktasi gets a flag. If the
                            ' ID matches but this test fails, the scan goes on through the
                            ' remaining entries.
                            If CBool(dr.Tip) And Not dr.Tip = PointKind.SonDirekNoktasi Then


                                'direk labeli
                                Dim drssayi As Integer = 1

                                ' drssayi sets the flag's horizontal direction: +1 points right
                                ' and -1 points left. It defaults to +1, or to -1 for the last
                                ' survey point.
                                If sayac = e.KotPtler.Count - 1 Then
                                    drssayi = -1
                                End If

                                'buraya direk geçiş var mı onu bul
                                For sayacgecis = 0 To e.Direkler.Count - 1

                                    ' The first pole whose SomeNokta matches this point overrides
                                    ' the default, with later tests winning. It gives +1 if that
                                    ' pole has GevsekBag or YeraltiGecisi, then -1 if the next
                                    ' pole has either, then +1 whenever it is the first pole.
                                    ' Example: a plain pole 3 followed by a GevsekBag pole 4 gives
                                    ' -1; pole 0 always gives +1.
                                    If e.Direkler(sayacgecis).SomeNokta.Kotmapid = e.KotPtler(sayac).Kotmapid Then

                                        If e.Direkler(sayacgecis).GevsekBag Then drssayi = 1
                                        If e.Direkler(sayacgecis).YeraltiGecisi Then drssayi = 1

                                        If sayacgecis < e.Direkler.Count - 1 Then
                                            If e.Direkler(sayacgecis + 1).GevsekBag Then drssayi = -1
                                            If e.Direkler(sayacgecis + 1).YeraltiGecisi Then drssayi = -1
                                        End If

                                        If sayacgecis = 0 Then drssayi = 1

                                        Exit For

                                    End If
                                Next

                                ' Flag anchor in profile units: X is the distance from the start,
                                ' and Y is the height above the starting ground level plus 20.
                                ' Example: BastanMesafe 100, z 105 and TabiiZeminKotuBaslangic 100
                                ' give (100, 25). With YatayOlcek 1 and DikeyOlcek 2, the mast
                                ' then runs from (100, 0) to (100, 68).
                                Dim direklabelpt As New Vector(e.KotPtler(sayac).BastanMesafe, e.KotPtler(sayac).z - e.TabiiZeminKotuBaslangic + 20, 0)
                                drsbootpt = New Vector(direklabelpt.X * Yatay_Olcek, 0, 0)
                                drstoppt = New Vector(direklabelpt.X * Yatay_Olcek, direklabelpt.Y * DikeyOlcek + 18, 0)

                                ' The mast always starts at y 0, whatever the survey point's
                                ' Gercek_Coord, and goes on the top template layer group.
                                Dim drsbooyzi As New Line(drsbootpt, drstoppt, 0, AppSession.GetGlID, ust_gostergrubu, kotcolor, kotProfilicizgitipi, LineWeight.ByLayer)
                                drsbooyzi._LineTypeScale = 0.5
                                drsbooyzi.regen()
                                drsbooyzi.BBoxupdate()


                                ' _gridOriginY only grows here and ends at the highest mast top
                                ' among all flags. It is not a local, so the value persists after
                                ' this method returns.
                                If _gridOriginY < drstoppt.Y Then _gridOriginY = drstoppt.Y

                                ' The buffer still holds the survey-line vertices, or a previous
                                ' flag's vertices, so it is emptied first.
                                kotcizgipts.Clear()

                                ' Pennant corners continuing the example with drssayi 1: (100,
                                ' 65), (105, 65) and (100, 68). The shape is closed, filled grey
                                ' and bordered. With drssayi -1 the middle corner moves to x 95.
                                kotcizgipts.Add(New PolylineVertex With {.Location = New ObjLib.Vector(direklabelpt.X * Yatay_Olcek, direklabelpt.Y * DikeyOlcek + 15, 0)})
                                kotcizgipts.Add(New PolylineVertex With {.Location = New ObjLib.Vector(direklabelpt.X * Yatay_Olcek + 5 * drssayi, direklabelpt.Y * DikeyOlcek + 15, 0)})
                                kotcizgipts.Add(New PolylineVertex With {.Location = New ObjLib.Vector(direklabelpt.X * Yatay_Olcek, direklabelpt.Y * DikeyOlcek + 18, 0)})


                                Dim drslabelpoly As New ObjLib.PolyLineObj(0,
                                                 AppSession.GetGlID,
                                                 kotcizgipts.ToArray,
                                                 True,
                                                 ust_gostergrubu,
                                                 kotcolor,
                                                 True,
                                                 kotProfilicizgitipi,
                                                 -1)

                                drslabelpoly._LineTypeScale = 0.5
                                drslabelpoly.FillColorRGB = New Vector(0.5, 0.5, 0.5)
                                drslabelpoly._Filled = True
                                drslabelpoly._Border = True

                                kotcizgipts.Clear()

                                drslabelpoly.regen()
                                drslabelpoly.BBoxupdate()

                                ' A slanted stroke runs from 3 units below the pennant's lower
                                ' edge to its free corner: (100, 62) to (105, 65) in the example.
                                drsbootpt = New Vector(direklabelpt.X * Yatay_Olcek, direklabelpt.Y * DikeyOlcek + 12, 0)
                                drstoppt = New Vector(direklabelpt.X * Yatay_Olcek + 5 * drssayi, direklabelpt.Y * DikeyOlcek + 15, 0)

                                Dim drslinelabel As New Line(drsbootpt, drstoppt, 0, AppSession.GetGlID, ust_gostergrubu, kotcolor, kotProfilicizgitipi, LineWeight.ByLayer)
                                drslinelabel._LineTypeScale = 0.5
                                drslinelabel.regen()
                                drslinelabel.BBoxupdate()

                                ' Ends the mapped-point scan after the first flag, so each survey
                                ' point gets at most one flag.
                                Exit For

                            End If
                        End If
                    Next

                Next

                'kot ptlerinin iletkenleri
                Dim iletkencizgi_gostergrubu = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember, CallType.Get), TextResources.LayerTableMember, CallType.Get), TextResources.NamedItemMember, CallType.Get, TextResources.OlusturulanEnhDirekCizgisiGosterimGrubu)
                Dim iletkenkotcolor As New AciColor(1, 1, 1)


                'ilk ada bir Line çiziyoruz...

                For cizgisayac = 0 To e.Direkler.Count - 1


                    Dim directasarrow As Direk = e.Direkler(cizgisayac)

                    drsbootpt = directasarrow.StartPt
                    drstoppt = directasarrow.StartPt + New Vector(0, directasarrow.SablonBoyu * DikeyOlcek, 0)

                    ' The line colour depends on the carrier type. Any type without a case falls
                    ' back to (1, 1, 1), the same as the initial value.
                    Select Case directasarrow.Direktasiyicitip
                        Case ObjLib.direktasimatip.SenyalTabelasi
                            iletkenkotcolor = New AciColor(1, 0, 1)
                        Case ObjLib.direktasimatip.Muhendisligi
                            iletkenkotcolor = New AciColor(0, 1, 0)
                        Case ObjLib.direktasimatip.iletken_tasiyici_tel_gosterim
                            iletkenkotcolor = New AciColor(0, 1, 1)
                        Case ObjLib.direktasimatip.AydinlatmaTesisati
                            iletkenkotcolor = New AciColor(1, 1, 0)
                        Case ObjLib.direktasimatip.ElektrikHattiDirekBasTablosu
                            iletkenkotcolor = New AciColor(0.3, 0.5, 0.1)
                        Case Else
                            iletkenkotcolor = New AciColor(1, 1, 1)

                    End Select


                    Dim direkcizgisi As New Line(drsbootpt, drstoppt, 0, AppSession.GetGlID, iletkencizgi_gostergrubu, iletkenkotcolor, kotProfilicizgitipi, LineWeight.ByLayer)
                    direkcizgisi.regen()
                    direkcizgisi.BBoxupdate()

                    ' This layer group is looked up again for every pole.
                    Dim DirekNotasyonGosterimGrubu = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember, CallType.Get), TextResources.LayerTableMember, CallType.Get), TextResources.NamedItemMember, CallType.Get, TextResources.EnhDirekNotasyonGosterimGrubu)

                    'direk NO

                    If AppSession.ActiveMainform1.RibbKotPtOldCheckBox.Checked = False Then
                        ' With the checkbox unchecked the displayed number is DirekNo + 1; when
                        ' checked, DirekNo is shown as stored. The pole texts are stacked above
                        ' EndPt.Y: the number at +14, the type at +10, the cross-arm at +6 and the
                        ' span text at +3.
                        DrawScaledLabel(directasarrow.DirekNo + 1, directasarrow.StartPt.X - 0.5, directasarrow.EndPt.Y + 22 - 8, 1.5, 0, 1, DirekNotasyonGosterimGrubu, kotcolor, kotProfilicizgitipi, kotstyle)
                    Else
                        DrawScaledLabel(directasarrow.DirekNo, directasarrow.StartPt.X - 0.5, directasarrow.EndPt.Y + 22 - 8, 1.5, 0, 1, DirekNotasyonGosterimGrubu, kotcolor, kotProfilicizgitipi, kotstyle)
                    End If

                    ' Span text: DirekAgirlikAcikligi rounded to one decimal, so 37.46 becomes
                    ' 37.5. For AydinlatmaTesisati carriers it is replaced by a fixed resource
                    ' text. The label joins iletkenTespiti, a separator resource and this value.
                    Dim drscapiolcu As String = CStr(Math.Round(directasarrow.DirekAgirlikAcikligi, 1))

                    If directasarrow.Direktasiyicitip = ObjLib.direktasimatip.AydinlatmaTesisati Then
                        drscapiolcu = TextResources.iletkenGagasi
                    End If

                    DrawScaledLabel(directasarrow.iletkenTespiti & TextResources.izgikucuk & drscapiolcu, directasarrow.StartPt.X, directasarrow.EndPt.Y + 11 - 8, 1.5, 0, 1, DirekNotasyonGosterimGrubu, kotcolor, kotProfilicizgitipi, kotstyle)

                    direkadi = directasarrow.DirekTipi

                    ' An ikizDirek value above zero adds a resource string in front of the type
                    ' text.
                    If directasarrow.ikizDirek > 0 Then direkadi = TextResources.IkincitelDirekIzgi & direkadi 'prefix

                    DrawScaledLabel(direkadi, directasarrow.StartPt.X, directasarrow.EndPt.Y + 18 - 8, 1.5, 0, 1, DirekNotasyonGosterimGrubu, kotcolor, kotProfilicizgitipi, kotstyle)

                    ' The _4 arrangement gets no cross-arm label. Other values show the enum name
                    ' with TraversTipIsim replaced by TraversTipSuffix.
                    If directasarrow.TraversTertipTipi <> TraversTertipTip._4 Then
                        direkadi = (directasarrow.TraversTertipTipi.ToString.Replace(TextResources.TraversTipIsim, TextResources.TraversTipSuffix))

                        DrawScaledLabel(direkadi, directasarrow.StartPt.X, directasarrow.EndPt.Y + 14 - 8, 1.5, 0, 1, DirekNotasyonGosterimGrubu, kotcolor, kotProfilicizgitipi, kotstyle)
                    End If

                    Dim direk_gostergrubu = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember, CallType.Get), TextResources.LayerTableMember, CallType.Get), TextResources.NamedItemMember, CallType.Get, TextResources.OlusturulanEnhDirekGosterimGrubu)

                    'sablon boyu sağ tarafa

                    Dim sablonuzunlugu As Double = directasarrow.SablonBoyu
                    ' Template length is shown with two decimals, rotated 90, 1 unit left of the
                    ' pole at half its drawn height less 2. For example, SablonBoyu 12 and
                    ' DikeyOlcek 10 put it at StartPt.Y + 58.
                    direkadi = FormatNumber(Math.Round(sablonuzunlugu, 2), 2)
                    DrawScaledLabel(direkadi, directasarrow.StartPt.X - 1, directasarrow.StartPt.Y + sablonuzunlugu * DikeyOlcek / 2 - 2, 1.5, 90, 1, DirekNotasyonGosterimGrubu, kotcolor, kotProfilicizgitipi, kotstyle)

                    'direk ucu işareti
                    Dim direknoktasi_gostergrubu = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember, CallType.Get), TextResources.LayerTableMember, CallType.Get), TextResources.NamedItemMember, CallType.Get, TextResources.OlusturulanEnhDirekNoktasiGosterimGrubu)

                    ' Cleared before building the tip marker.
                    kotcizgipts.Clear()

                    Dim direkucpt As New PolylineVertex
                    ' Tip marker: a closed, filled triangle 1.4 wide. Its upper edge is 2 above
                    ' EndPt.Y and its lowest corner sits at EndPt.Y on the pole axis.
                    direkucpt.Location = New ObjLib.Vector(directasarrow.StartPt.X - 0.7, directasarrow.EndPt.Y + 2, 0)
                    kotcizgipts.Add(direkucpt)
                    direkucpt.Location = New ObjLib.Vector(directasarrow.StartPt.X + 0.7, directasarrow.EndPt.Y + 2, 0)
                    kotcizgipts.Add(direkucpt)
                    direkucpt.Location = New ObjLib.Vector(directasarrow.StartPt.X + 0, directasarrow.EndPt.Y, 0)
                    kotcizgipts.Add(direkucpt)

                    Dim direkucpoly As New ObjLib.PolyLineObj(0,
                                                 AppSession.GetGlID,
                                                 kotcizgipts.ToArray,
                                                 True,
                                                 direknoktasi_gostergrubu,
                                                 kotcolor,
                                                 True,
                                                 kotProfilicizgitipi,
                                                 -1)
                    direkucpoly.regen()
                    direkucpoly.BBoxupdate()

                    kotcizgipts.Clear()

                    ' Runs for every pole except the first, passing the current index.
                    ' DrawParabolicSheet therefore runs Count - 1 times and never runs with zero
                    ' or one pole.
                    If cizgisayac > 0 Then
                        DrawParabolicSheet(e, cizgisayac, tabiizeminnokta_gostergrubu, tabiizeminmalzeme_gostergrubu, gradyanaks_gostergrubu, paftayazisiyatayyol_gostergrubu, kotcolor, kotProfilicizgitipi)
                    End If

                    ' A zero iletken_yukseklik means no height label. Otherwise the value, with
                    ' two decimals and a suffix resource, goes half the scaled DirekSolAciklik to
                    ' the left of the pole and 3 units above the scaled iletken_yukseklik_pt.Y.
                    ' For example, StartPt.X 200, DirekSolAciklik 40 and YatayOlcek 1 give x 180.
                    If directasarrow.iletken_yukseklik <> 0 Then

                        Dim iletkenyukseklik_gostergrubu = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember, CallType.Get), TextResources.LayerTableMember, CallType.Get), TextResources.NamedItemMember, CallType.Get, TextResources.OlusturulanEnhDirekGosterimGrubu)
                        Dim yukseklikyaziboyu As Object = 1.5
                        Dim yukseklikyazipt As ObjLib.Vector
                        yukseklikyazipt.Z = 0

                        direkadi = FormatNumber(Math.Round(directasarrow.iletken_yukseklik, 2), 2) & TextResources.IletkenYukseklikSuffix
                        DrawScaledLabel(direkadi, directasarrow.StartPt.X - directasarrow.DirekSolAciklik * Yatay_Olcek / 2, directasarrow.iletken_yukseklik_pt.Y * DikeyOlcek + 5 - 2, 1.5, 0, 1, DirekNotasyonGosterimGrubu, kotcolor, kotProfilicizgitipi, kotstyle)

                    End If

                Next


                ' Colour and buffer are reset before the ground-level line.
                kotcolor = New AciColor(256S)
                kotcizgipts.Clear()


                'zemin seviyelik cizgici
                For sayac = 0 To e.KotPtler.Count - 1

                    ' Each survey point is lifted by (0.5 + yanprofilsol) times DikeyOlcek.
                    ' Example: Y 50, yanprofilsol 2 and DikeyOlcek 10 give a vertex at 75.
                    Dim drszeminoeldut As Double = Yatay0Dusey1 + e.KotPtler(sayac).yanprofilsol

                    POint1x = e.KotPtler(sayac).Gercek_Coord.X
                    PoInt1y = e.KotPtler(sayac).Gercek_Coord.Y + drszeminoeldut * DikeyOlcek

                    kotcizgipts.Add(New PolylineVertex With {.Location = New ObjLib.Vector(POint1x, PoInt1y, 0)})

                    ' Extra vertices go at the current point's X, so changes in yanprofilsol
                    ' appear as vertical steps. The last point gets no extra vertex.
                    If sayac < e.KotPtler.Count - 1 Then

                        ' When the value drops from positive to zero, a vertex is added at the
                        ' base offset directly below. In the example it sits at 50 + 0.5 * 10 =
                        ' 55, under the vertex at 75.
                        If e.KotPtler(sayac + 1).yanprofilsol = 0 And e.KotPtler(sayac).yanprofilsol > 0 Then

                            Dim drszemintaban As Double = Yatay0Dusey1
                            Dim zemintabanY As Double = e.KotPtler(sayac).Gercek_Coord.Y + drszemintaban * DikeyOlcek
                            kotcizgipts.Add(New PolylineVertex With {.Location = New ObjLib.Vector(POint1x, zemintabanY, 0)})

                        End If

                        ' When the next value is non-zero, a vertex is added at the current Y with
                        ' the next point's offset. For example, a next yanprofilsol of 1 gives 50
                        ' + 15 = 65, and the segment to the next point then runs parallel to the
                        ' survey line. When both values are zero no vertex is added and the line
                        ' goes straight on.
                        If e.KotPtler(sayac + 1).yanprofilsol <> 0 Then

                            Dim drssonrakizemin As Double = Yatay0Dusey1 + e.KotPtler(sayac + 1).yanprofilsol
                            Dim sonrakizeminY As Double = e.KotPtler(sayac).Gercek_Coord.Y + drssonrakizemin * DikeyOlcek
                            kotcizgipts.Add(New PolylineVertex With {.Location = New ObjLib.Vector(POint1x, sonrakizeminY, 0)})

                        End If

                    End If

                Next

                ' The ground line is an open, unfilled polyline on the natural-ground line layer
                ' group, with line type scale 1.
                Dim zeminpoly As New ObjLib.PolyLineObj(0,
                                                 AppSession.GetGlID,
                                                 kotcizgipts.ToArray,
                                                 False,
                                                 tabiizemincizgi_gostergrubu,
                                                 kotcolor,
                                                 False,
                                                 kotProfilicizgitipi,
                                                 -1)
                zeminpoly._LineTypeScale = 1
                zeminpoly.regen()
                zeminpoly.BBoxupdate()

                kotcizgipts.Clear()
                kotcizgipts.Clear()

            End If

        End Sub
    End Module
End Namespace
