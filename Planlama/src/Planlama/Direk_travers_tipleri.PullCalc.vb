' Decides how a pole symbol carries the conductors that end at it, and records that decision on
' the symbol. CerHesapla first gathers main-line conductor polylines from visible, unfrozen layers
' whose first or last point lies in the pole's bounding box. For each material key on each
' conductor it computes a table-based tension, a diameter-based wind force and a direction angle,
' and stores them as ';'-separated records in shared lists. Those records are grouped by
' direction: none clears the lists, one makes an end pole, two compare the angle between them, and
' three or more pick the two heaviest directions as the main line and file the rest as branches.
' The chosen function, a possibly rewritten insulator type and flags on the Ozelief attribute are
' then written back to the pole, and direge_bagli_iletkenlist, anahatiletkenler and
' Bransmaniletkenler are only appended to here.
Imports ObjLib
Imports App.Symbols

Namespace Planlama
Partial Public Class Direk_travers_tipleri

    ''' <summary>
    ''' Results come back through ByRef arguments: buzyuku accumulates ice load and is not reset
    ''' here, direk_fonksiyonu receives the chosen function, and aciortay receives the bisector
    ''' angle. durdurucu is passed by value, so changes to it steer only this call. bolge picks
    ''' column bolge - 1 of the tension tables, so it is expected to be 1 to 5.
    ''' </summary>
    Public Shared Sub CerHesapla(DirekSembol As BlockInsert, bolge As Integer, tip As String, genel As String, durdurucu As Boolean, ByRef buzyuku As Double, ByRef direk_fonksiyonu As direktasimatip, ByRef aciortay As Double)
        ' Only visible, unfrozen layers are scanned, so conductors on hidden or frozen layers
        ' never count toward the pole.
        For Each butun_layer As Layers In DocumentHost.ActiveDoc1.Layers
            If butun_layer.IsVisible = True And butun_layer.isFrozen = False Then

                For Each iletkenEtity In butun_layer.CollectionEntities
                    ' Each layer entry is an IntPtr to a GCHandle whose Target is the entity;
                    ' entries whose target is Nothing are skipped.
                    Dim EntityId1 As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(iletkenEtity)
                    Dim Sembols As Entity = EntityId1.Target
                    If Sembols IsNot Nothing Then
                        Select Case Sembols.Type
                            Case EntityType.PolyLine
                                If Sembols.TypeAlt = EntityType.iletken Then

                                    Dim iletken As PolyLineObj = Sembols
                                    Dim geomtipi As String = iletken.Attributes(AlanIsmi.aliGeom).DefaultValue
                                    Dim katnotr As String = iletken.Attributes(AlanIsmi.aliKat).DefaultValue
                                    ' Only main-line geometry is considered, and conductors whose
                                    ' label contains Branser are left out.
                                    If geomtipi = GeometriTipi.AnaHat And iletken.Etiket.Contains(Branser) = False Then
                                        Dim ekle As Boolean = False
                                        ' A conductor belongs to this pole when its first point,
                                        ' or failing that its last point, lies inside the pole's
                                        ' bounding box; the ekle flag keeps a conductor with both
                                        ' ends inside from being added twice.
                                        If DirekSembol.BOundingBox.Contains(New PointF(iletken.Points(0).Location.X, iletken.Points(0).Location.Y)) Then
                                            ekle = True
                                            direge_bagli_iletkenlist.Add(iletken)
                                        End If

                                        If ekle = False Then
                                            If DirekSembol.BOundingBox.Contains(New PointF(iletken.Points(iletken.Points.Count - 1).Location.X, iletken.Points(iletken.Points.Count - 1).Location.Y)) Then
                                                ekle = True
                                                direge_bagli_iletkenlist.Add(iletken)
                                            End If
                                        End If
                                    End If
                                End If

                        End Select

                    End If
                Next
            End If
        Next


        ' Regions outside 1 to 5 keep a factor of 0, so they add no ice load later.
        Dim acifarki As Double = 0
        Select Case bolge
            Case 1
                acifarki = 0
            Case 2
                acifarki = 0.2
            Case 3
                acifarki = 0.3
            Case 4
                acifarki = 0.5
            Case 5
                acifarki = 1.2
        End Select

        ' These three shared lists are rebuilt on every call, unlike direge_bagli_iletkenlist,
        ' which was only added to above.
        diregebagli_iletken_aci_ve_cerleri.Clear()
        diregebagli_acilar.Clear()
        Dim oomerkezi As Vector = New Vector(0, 0, 0)
        cer_ruzgar_kuvvetleri.Clear()
        For Each ibagli In direge_bagli_iletkenlist

            Dim cerarasi As Double = 0
            Dim cerruzgarsiz As Double = 0
            ' The span length used for wind force is rounded up to a standard value. With
            ' AgHatKirkMetreAyarla set, 35 m becomes 40, 45 m becomes 50 and 63 m stays 63.
            ' Without it, anything above 40 m, including 63 m, becomes 50.
            Dim lenght As Double = ibagli.Lenght
            If AgHatKirkMetreAyarla = True Then
                If lenght <= 40 Then
                    lenght = 40
                ElseIf lenght <= 50 Then
                    lenght = 50
                Else
                    lenght = ibagli.Lenght()
                End If
            Else
                If lenght <= 40 Then
                    lenght = 40
                Else
                    lenght = 50
                End If
            End If


            Dim aci As Double = 0
            Dim agNotrIletimsiz As Boolean = False
            ' Three optional per-conductor attributes fall back to defaults when missing or
            ' Nothing: the neutral-nonconducting flag, which zeroes this conductor's forces; the
            ' branch-cannot-go flag, which can later force the main-line pair; and the calculation
            ' state copied into each record.
            If ibagli.Attributes.ContainsKey(AlanIsmi.aliNotrIletimsiz) Then
                Dim hatatt As AttributeStructureShort = ibagli.Attributes(AlanIsmi.aliNotrIletimsiz)
                If hatatt.DefaultValue IsNot Nothing Then
                    agNotrIletimsiz = hatatt.DefaultValue
                End If
            End If
            Dim bransmaniyelerGidemez As Boolean = False
            If ibagli.Attributes.ContainsKey(AlanIsmi.aliBransmaniyeGidemez) Then
                Dim hatatt As AttributeStructureShort = ibagli.Attributes(AlanIsmi.aliBransmaniyeGidemez)
                If hatatt.DefaultValue IsNot Nothing Then
                    bransmaniyelerGidemez = hatatt.DefaultValue
                End If
            End If

            Dim hesapTipi = HesaplaTipi.Hesaplansin
            If ibagli.Attributes.ContainsKey(AlanIsmi.aliCerHesapDurumu) Then
                Dim hatDurumu As AttributeStructureShort = ibagli.Attributes(AlanIsmi.aliCerHesapDurumu)
                If hatDurumu.DefaultValue IsNot Nothing Then
                    hesapTipi = hatDurumu.DefaultValue
                End If
            End If

            ' Only attribute keys containing ayrac_atribut_arasi_element describe conductor
            ' material. Such a key is split on '|' into the material code (part 0, cut at the
            ' first '-'), the conductor description (part 1) and, for multi-conductor materials,
            ' the conductor count (part 2).
            For Each objAttribute In ibagli.Attributes.Keys
                If objAttribute.Contains(ayrac_atribut_arasi_element) Then
                    Dim attribute_elemanlari As String() = objAttribute.Split("|"c)
                    Dim malzeme As String = attribute_elemanlari(0).Split("-"c)(0)
                    Dim iletkenculacapsayisi As Integer = 1
                    Dim iletkencerideger, iletkenRuzIdeger As Double
                    iletkencerideger = 0
                    iletkenRuzIdeger = 0
                    If SecilenBirimFiyatKitabi = FiyatKitabi.Galrilio Then
                        If malzeme.Contains(ayrac_icinde_malzeme_cinsleri) Then
                            ' With the Galrilio price book, a dotted material code has its third
                            ' part rounded down to hundreds, so a third part of 345 becomes 300.
                            ' The code is then rebuilt with ayrac_malzeme_kodu between the parts.
                            Dim mami As Integer = Math.Floor(malzeme.Split("."c)(2) / 100) * 100
                            malzeme = malzeme.Split("."c)(0) & ayrac_malzeme_kodu & malzeme.Split("."c)(1) & ayrac_malzeme_kodu & mami
                        End If
                    End If
                    Select Case malzeme
                        Case iCerTabloluMalzeme1, iCerTabloluMalzeme2
                            ' For tabled materials, the description is normalised into the key
                            ' used by the tension tables. Tension is then looked up in
                            ' ComponentValues for corner types and in col otherwise, at column
                            ' bolge - 1.
                            attribute_elemanlari(1) = attribute_elemanlari(1).Replace(iIletkenAdiEski, iIletkenAdiYeni)
                            Dim iletkencapayir As String
                            iletkencapayir = attribute_elemanlari(1).Replace(iTesisatti, iTesisatsiz).Split("("c)(0)
                            iletkencapayir = iletkencapayir.Replace(ayrac_cap_bilgisi, iTesisatti) & ayrac_icinde_malzeme_cap

                            If tip = tipKoseli Or tip = tipKoseAciuygu Then
                                ' A nonzero AerNotrKatsayi bypasses the tables: the second-to-last
                                ' space-separated token of the key is read as an integer and
                                ' multiplied by the coefficient.
                                If AerNotrKatsayi = 0 Then
                                    iletkencerideger = ComponentValues(iletkencapayir)(bolge - 1)
                                Else
                                    Dim boslukayis As String() = iletkencapayir.Split(" "c)

                                    iletkencerideger = CInt(boslukayis(boslukayis.Count - 2).Replace(irekorAyrac0, iAyracBosuk)) * AerNotrKatsayi

                                End If
                            Else
                                If AerNotrKatsayi = 0 Then
                                    iletkencerideger = col(iletkencapayir)(bolge - 1)
                                Else
                                    Dim boslukayis As String() = iletkencapayir.Split(" "c)
                                    iletkencerideger = CInt(boslukayis(boslukayis.Count - 2).Replace(irekorAyrac0, iAyracBosuk)) * AerNotrKatsayi
                                End If
                            End If
                            Dim selectedOlcu As kablotipleri = Nothing
                            If ibagli.Attributes.ContainsKey(AlanIsmi.aliKabloTipi) Then

                                Dim hatatt As AttributeStructureShort = ibagli.Attributes(AlanIsmi.aliKabloTipi)
                                If hatatt.DefaultValue IsNot Nothing Then
                                    selectedOlcu = hatatt.DefaultValue
                                End If
                            Else
                                MsgBox(ibagli.ID & " yes Attribute")
                            End If
                            ' A positive Direnc20_derece is the condition for computing ice and
                            ' wind for this key; otherwise a message is shown and both stay
                            ' unchanged.
                            If selectedOlcu.Direnc20_derece > 0 Then

                                ' Ice load accumulates over every tabled key of every conductor.
                                ' In region 4 with Dm = 16, 0.5 × √16 = 2 is added.
                                buzyuku += acifarki * Math.Sqrt(selectedOlcu.Dm)

                                ' Wind force = shape factor × 44 × diameter in mm × 0.001 × span
                                ' length. The factor is 1.2 below 12.5 mm, 1.1 below 15.8 mm and
                                ' 1.0 otherwise, so Dw = 10 mm on a 40 m span gives 1.2 × 44 ×
                                ' 0.01 × 40 = 21.12.
                                Dim afakt As Double = 1
                                Dim dcapı As Double = selectedOlcu.Dw
                                If dcapı < 12.5 Then
                                    afakt = 1.2
                                ElseIf dcapı < 15.8 Then
                                    afakt = 1.1
                                Else
                                    afakt = 1.0
                                End If
                                Dim Cicl As Double = 44.0
                                iletkenRuzIdeger = afakt * Cicl * selectedOlcu.Dw * 0.001 * lenght
                            Else
                                MsgBox(ibagli.ID & " yes Attribute")
                            End If

                        ' For multi-conductor and underground materials, the table key is the
                        ' first word of the description, with the aluminium and suspended names
                        ' mapped to their low-voltage keys. Both tension and wind are multiplied
                        ' by the conductor count from part 2, so three conductors with a table
                        ' value of 120 give 360.
                        Case iCokluIletkenMalzeme1, iYeraltiKoruyucuIletken, iCokluIletkenMalzeme2, iYeraltiNotruIletken
                            Dim iletkencap As String = attribute_elemanlari(1).Split(" "c)(0)
                            iletkenculacapsayisi = attribute_elemanlari(2)
                            Dim malztesisat As String = iletkencap

                            If malztesisat = iAlumunyum Then
                                malztesisat = iAgAlumunyum
                            End If
                            If malztesisat = iAsma Then
                                malztesisat = iAgAsma
                            End If

                            If tip = tipKoseli Or tip = tipKoseAciuygu Then
                                iletkencerideger = iletkenculacapsayisi * ComponentValues(malztesisat)(bolge - 1)
                            Else
                                iletkencerideger = iletkenculacapsayisi * col(malztesisat)(bolge - 1)
                            End If
                            Dim selectedOlcu As kablotipleri = Nothing
                            If ibagli.Attributes.ContainsKey(AlanIsmi.aliKabloTipi) Then

                                Dim hatatt As AttributeStructureShort = ibagli.Attributes(AlanIsmi.aliKabloTipi)
                                If hatatt.DefaultValue IsNot Nothing Then
                                    selectedOlcu = hatatt.DefaultValue
                                End If
                            Else
                                MsgBox(ibagli.ID & " yes Attribute")
                            End If
                            ' This branch uses diameter D instead of Dw, and adds no ice load.
                            If selectedOlcu.Direnc20_derece > 0 Then

                                Dim afakt As Double = 1
                                Dim dcapı As Double = selectedOlcu.D
                                If dcapı < 12.5 Then
                                    afakt = 1.2
                                ElseIf dcapı < 15.8 Then
                                    afakt = 1.1
                                Else
                                    afakt = 1.0
                                End If
                                Dim Cicl As Double = 44.0
                                iletkenRuzIdeger = iletkenculacapsayisi * afakt * Cicl * selectedOlcu.D * 0.001 * lenght
                            Else
                                MsgBox(ibagli.ID & " yes Attribute")
                            End If

                    End Select

                    ' Scaling depends on line kind. For tipAnaHatTRAFO and tipAykirimli, every
                    ' material except the two underground ones is scaled by 0.81, so 100 becomes
                    ' 81. For tipPolyCombo, corner types raise the underground ones by 1.437, and
                    ' full or sliced types scale the others by 0.727. Other genel values leave
                    ' both values as they are.
                    Select Case genel
                        Case tipAnaHatTRAFO, tipAykirimli

                            If malzeme <> iYeraltiKoruyucuIletken And malzeme <> iYeraltiNotruIletken Then
                                iletkencerideger = iletkencerideger * 0.81
                                iletkenRuzIdeger = iletkenRuzIdeger * 0.81
                            End If
                        Case tipPolyCombo
                            Select Case tip
                                Case tipKoseli, tipKoseAciuygu
                                    If malzeme = iYeraltiKoruyucuIletken Or malzeme = iYeraltiNotruIletken Then
                                        iletkencerideger = iletkencerideger * 1.437
                                        iletkenRuzIdeger = iletkenRuzIdeger * 1.437
                                    End If
                                Case tipKomple, tipDilimlenmis
                                    If malzeme <> iYeraltiKoruyucuIletken And malzeme <> iYeraltiNotruIletken Then
                                        iletkencerideger = iletkencerideger * 0.727
                                        iletkenRuzIdeger = iletkenRuzIdeger * 0.727
                                    End If
                            End Select
                    End Select
                    If agNotrIletimsiz Then
                        iletkencerideger = 0
                        iletkenRuzIdeger = 0
                    End If
                    ' Directions are taken in the horizontal plane. The endpoints are swapped when
                    ' needed so that ipoin1 is the end nearer the pole origin, which makes vekt
                    ' point away from the pole along the conductor.
                    Dim ipoin1 As Vector = ibagli.Points(0).Location
                    Dim ipoin2 As Vector = ibagli.Points(ibagli.Points.Count - 1).Location
                    Dim dkökeni As Vector = DirekSembol.Origin
                    ipoin1.Z = 0
                    ipoin2.Z = 0
                    dkökeni.Z = 0
                    If (ipoin2 - dkökeni).Lenght < (ipoin1 - dkökeni).Lenght Then
                        ipoin1 = ibagli.Points(ibagli.Points.Count - 1).Location
                        ipoin2 = ibagli.Points(0).Location
                        ipoin1.Z = 0
                        ipoin2.Z = 0
                    End If

                    Dim vekt1 As Vector = (ipoin2 - ipoin1)
                    Dim vekt As Vector = vekt1.norm
                    oomerkezi += vekt
                    ' The angle from the x axis is snapped to an already recorded angle when the
                    ' two differ by less than 15 or by more than 345 (the wrap-around of a full
                    ' turn). So 20 merges into an existing 10, and 2 merges into an existing 355,
                    ' letting nearly collinear conductors share one direction key.
                    aci = DocumentHost.GetAngle(New Vector(1, 0, 0), vekt)
                    For Each ittera As Double In diregebagli_acilar
                        If Math.Abs(aci - ittera) < 15 Or Math.Abs(aci - ittera) > 345 Then
                            aci = ittera

                            Exit For
                        End If
                    Next
                    ' When the cable name holds several elements, only the part before '|' is
                    ' kept.
                    Dim ibagliKabloAdi As String = ibagli.Attributes(AlanIsmi.aliKabloAdi).DefaultValue
                    If ibagliKabloAdi.Contains(ayrac_atribut_arasi_element) Then
                        ibagliKabloAdi = ibagliKabloAdi.Split("|"c)(0)
                    End If
                    If agNotrIletimsiz Then
                        iletkencerideger = 0


                    End If
                    ' The conductor count is stored as a positive value.
                    If iletkenculacapsayisi < 0 Then
                        iletkenculacapsayisi = iletkenculacapsayisi * -1
                    End If
                    ' ignoreWb marks conductors whose far end is closer to the pole origin than
                    ' the bounding-box width, that is, spans shorter than the symbol is wide.
                    Dim ignoreWb As Boolean = False
                    If (ipoin2 - dkökeni).Lenght < DirekSembol.BOundingBox.Width Then
                        ignoreWb = True
                    End If
                    ' Later code reads this record by splitting on ';': 0 is the description, 1
                    ' and 2 the unit direction X and Y, 3 tension, 4 conductor count, 5 snapped
                    ' angle, 6 cable name, 7 span length, 8 wind force, 9 calculation state, 10
                    ' ignoreWb and 11 the branch-cannot-go flag. Reordering the fields breaks
                    ' every Split index below.
                    diregebagli_iletken_aci_ve_cerleri.Add(attribute_elemanlari(1) & ayrac_icinde_malzeme & vekt.X & ayrac_icinde_malzeme & vekt.Y & ayrac_icinde_malzeme & iletkencerideger & ayrac_icinde_malzeme & iletkenculacapsayisi & ayrac_icinde_malzeme & aci & ayrac_icinde_malzeme & ibagliKabloAdi & ayrac_icinde_malzeme & (ipoin2 - ipoin1).Lenght & ayrac_icinde_malzeme & iletkenRuzIdeger & ayrac_icinde_malzeme & hesapTipi & ayrac_icinde_malzeme & ignoreWb & ayrac_icinde_malzeme & bransmaniyelerGidemez)

                    ' diregebagli_acilar holds each distinct snapped angle once, in first-seen
                    ' order, and its count is the number of directions.
                    If diregebagli_acilar.Contains(aci) = False Then
                        diregebagli_acilar.Add(aci)
                    End If
                    cerarasi += iletkencerideger
                    cerruzgarsiz += iletkenRuzIdeger
                End If

            Next
            ' One entry per conductor holds its summed tension, summed wind and last computed
            ' angle. A conductor with no material key still adds an entry with zeros and angle 0.
            cer_ruzgar_kuvvetleri.Add(cerarasi & ayrac_atribut_arasi_element & cerruzgarsiz & ayrac_atribut_arasi_element & aci)
        Next
        oomerkezi.Lenght()

        ' aciortay is reset here, so the no-direction path and any path below that does not set it
        ' return 0.
        aciortay = 0
        Dim diregebagli_aci_Count As Integer = diregebagli_acilar.Count

        Dim izolatoragidecekhatlar = New List(Of String)
        Dim izolatoragitmeyecekhatlar = New List(Of String)
        ' For every type except tipPolyBrivalixCombo, the direction count is recomputed. Only
        ' records whose tension field differs from iSifir are counted, so conductors zeroed as
        ' neutral-nonconducting do not count. Distinct angles are counted across both lists.
        If genel <> tipPolyBrivalixCombo Then
            Dim izolatorsonuc As Boolean = False
            For Each ch In diregebagli_iletken_aci_ve_cerleri
                Dim hat_aci_yon = ch.Split(";"c)
                If hat_aci_yon(3) <> iSifir Then
                    izolatorsonuc = False
                    ' A record goes to the insulator list when its description contains any of the
                    ' five medium-voltage material names; both lists hold each angle text once.
                    If hat_aci_yon(0).Contains(iOG1hatmalz) Then izolatorsonuc = True
                    If hat_aci_yon(0).Contains(iOG10hatmalz) Then izolatorsonuc = True
                    If hat_aci_yon(0).Contains(iOG15hatmalz) Then izolatorsonuc = True
                    If hat_aci_yon(0).Contains(iOG3hatmalz) Then izolatorsonuc = True
                    If hat_aci_yon(0).Contains(iOG35hatmalz) Then izolatorsonuc = True
                    If izolatorsonuc = True Then
                        If izolatoragidecekhatlar.Contains(hat_aci_yon(5)) = False Then
                            izolatoragidecekhatlar.Add(hat_aci_yon(5))
                        End If
                    Else
                        If izolatoragitmeyecekhatlar.Contains(hat_aci_yon(5)) = False Then
                            izolatoragitmeyecekhatlar.Add(hat_aci_yon(5))
                        End If
                    End If

                End If
            Next
            Dim izolatoragidecekhatlartekliste = New List(Of String)
            For Each str_var1 In izolatoragidecekhatlar
                If izolatoragidecekhatlartekliste.Contains(str_var1) = False Then
                    izolatoragidecekhatlartekliste.Add(str_var1)
                End If
            Next
            For Each str_var1 In izolatoragitmeyecekhatlar
                If izolatoragidecekhatlartekliste.Contains(str_var1) = False Then
                    izolatoragidecekhatlartekliste.Add(str_var1)
                End If
            Next
            diregebagli_aci_Count = izolatoragidecekhatlartekliste.Count
            izolatoragidecekhatlartekliste = Nothing
        End If

        ' The decision depends on the direction count. With none, the record lists are cleared and
        ' direk_fonksiyonu stays as passed in.
        If diregebagli_aci_Count = 0 Then
            diregebagli_acilar.Clear()
            diregebagli_iletken_aci_ve_cerleri.Clear()
        ElseIf diregebagli_aci_Count = 1 Then
            ' A single direction makes an end pole, with the first angle of diregebagli_acilar as
            ' the bisector.
            direk_fonksiyonu = direktasimatip.Uc
            aciortay = diregebagli_acilar(0)
        ElseIf diregebagli_aci_Count = 2 Then
            Dim lvectorList = New List(Of Vector)
            ' For tipAnaHatTRAFO, one vector is taken per insulator-bound angle, from the first
            ' record at that angle with a medium-voltage material. Otherwise one vector is taken
            ' per distinct angle, from the first record at that angle.
            If genel = tipAnaHatTRAFO Then
                For Each str_var1 In izolatoragidecekhatlar
                    For Each mhat In diregebagli_iletken_aci_ve_cerleri
                        Dim hat_aci_yon = mhat.Split(";"c)
                        Dim izolatorsonuc As Boolean = False
                        If hat_aci_yon(0).Contains(iOG1hatmalz) Then izolatorsonuc = True
                        If hat_aci_yon(0).Contains(iOG10hatmalz) Then izolatorsonuc = True
                        If hat_aci_yon(0).Contains(iOG15hatmalz) Then izolatorsonuc = True
                        If hat_aci_yon(0).Contains(iOG3hatmalz) Then izolatorsonuc = True
                        If hat_aci_yon(0).Contains(iOG35hatmalz) Then izolatorsonuc = True
                        If hat_aci_yon(5) = str_var1 And izolatorsonuc = True Then
                            lvectorList.Add(New Vector(CDbl(hat_aci_yon(1)), CDbl(hat_aci_yon(2)), 0))
                            Exit For
                        End If
                    Next
                Next
            Else
                For Each str_var1 In diregebagli_acilar
                    For Each mhat In diregebagli_iletken_aci_ve_cerleri
                        Dim hat_aci_yon = mhat.Split(";"c)
                        If hat_aci_yon(5) = str_var1 Then
                            lvectorList.Add(New Vector(CDbl(hat_aci_yon(1)), CDbl(hat_aci_yon(2)), 0))
                            Exit For
                        End If
                    Next
                Next
            End If

            ' The angle between the first two direction vectors comes from the dot product of unit
            ' vectors, and it stays 180 when fewer than two vectors were found. Opposite
            ' directions (1,0) and (-1,0) give acos(-1) = 180 and a bisector of 90; perpendicular
            ' ones give 90 and a bisector of 45.
            Dim acideger As Single = 180
            If lvectorList.Count > 1 Then

                Dim m1 As Vector = lvectorList(0)
                Dim m2 As Vector = lvectorList(1)

                acideger = m1.dot_product(m1, m2)
                acideger = Math.Acos(acideger) * 180 / Math.PI
            End If
            aciortay = acideger / 2

            lvectorList = Nothing

            ' When both lists are filled and exactly one direction is not insulator-bound, the
            ' izolatorlokumsuz flag is set on the pole if missing. The flag value is added with +=
            ' only after HasFlag reports it absent, so the addition sets just that bit.
            If izolatoragidecekhatlar.Count > 0 And izolatoragitmeyecekhatlar.Count > 0 And izolatoragitmeyecekhatlar.Count = 1 Then
                If DirekSembol.Attributes.ContainsKey(AlanIsmi.Ozelief) Then
                    Dim ozelief As AttributeStructureShort = DirekSembol.Attributes(AlanIsmi.Ozelief)
                    Dim olagelensec = CType(ozelief.DefaultValue, DirekOzellikFlag)
                    If olagelensec.HasFlag(DirekOzellikFlag.izolatorlokumsuz) = 0 Then
                        olagelensec += DirekOzellikFlag.izolatorlokumsuz
                        ozelief.DefaultValue = olagelensec
                        DirekSembol.Attributes(AlanIsmi.Ozelief) = ozelief
                    End If


                End If
            End If
            ' For tipKomple, above 179.9 is Normal and anything else is BasTasiOR. For other types, above
            ' 179.9 is Normal, above 120 is BasTasiOR, and anything else is a stop.
            If tip = tipKomple Then
                If acideger > 179.9 Then
                    direk_fonksiyonu = direktasimatip.Normal
                Else
                    direk_fonksiyonu = direktasimatip.BasTasiOR
                End If
            Else
                If acideger > 179.9 Then
                    direk_fonksiyonu = direktasimatip.Normal
                ElseIf acideger > 120 Then
                    direk_fonksiyonu = direktasimatip.BasTasiOR
                Else
                    ' A sharp turn, such as 90, makes a stop pole. For the two line kinds named,
                    ' the izolatorlokumsuz flag is also added, but only when GetOtomImapdato
                    ' returns 0.
                    direk_fonksiyonu = direktasimatip.Dur
                    durdurucu = True

                    If genel = tipAnaHatTRAFO Or genel = tipPolyBrivalixCombo Then
                        Dim ozelief As AttributeStructureShort = DirekSembol.Attributes(AlanIsmi.Ozelief)
                        Dim olagelensec = CType(ozelief.DefaultValue, DirekOzellikFlag)
                        If olagelensec.HasFlag(DirekOzellikFlag.izolatorlokumsuz) = 0 Then
                            If DocumentHost.ActiveDoc1.GetOtomImapdato = 0 Then
                                olagelensec += DirekOzellikFlag.izolatorlokumsuz
                                ozelief.DefaultValue = olagelensec
                                DirekSembol.Attributes(AlanIsmi.Ozelief) = ozelief
                            End If

                        End If

                    End If
                End If

                ' For non-komple types, when the first two collected conductors carry different
                ' labels, durdurucu is reset to whether Travers_durdurucu is already set. The flag
                ' is then added if missing, again only when GetOtomImapdato returns 0. On a pole
                ' without the flag, this call therefore sees durdurucu as False while later calls
                ' see it as True.
                Dim iletkenid1 As String = direge_bagli_iletkenlist(0).Etiket
                Dim iletkenid2 As String = direge_bagli_iletkenlist(1).Etiket
                If iletkenid1 <> iletkenid2 Then
                    durdurucu = False
                    Dim ozelief As AttributeStructureShort = DirekSembol.Attributes(AlanIsmi.Ozelief)
                    Dim olagelensec = CType(ozelief.DefaultValue, DirekOzellikFlag)
                    If olagelensec.HasFlag(DirekOzellikFlag.Travers_durdurucu) Then
                        durdurucu = True
                    End If
                    If olagelensec.HasFlag(DirekOzellikFlag.Travers_durdurucu) = 0 Then
                        If DocumentHost.ActiveDoc1.GetOtomImapdato = 0 Then
                            olagelensec += DirekOzellikFlag.Travers_durdurucu
                            ozelief.DefaultValue = olagelensec
                            DirekSembol.Attributes(AlanIsmi.Ozelief) = ozelief
                        End If

                    End If
                End If
            End If

            If izolatoragitmeyecekhatlar.Count > 0 Then
                If izolatoragidecekhatlar.Count <> izolatoragitmeyecekhatlar.Count Then
                    If DirekSembol.Attributes.ContainsKey(AlanIsmi.Ozelief) Then
                        Dim ozelief As AttributeStructureShort = DirekSembol.Attributes(AlanIsmi.Ozelief)
                        Dim olagelensec = CType(ozelief.DefaultValue, DirekOzellikFlag)
                        If olagelensec.HasFlag(DirekOzellikFlag.izolatorlokumsuz) = 0 Then
                            If DocumentHost.ActiveDoc1.GetOtomImapdato = 0 Then
                            End If
                        End If
                    End If
                End If


            End If
            ' A stop setting overrides the angle rule: a straight line (180) becomes Dur, and any
            ' other angle becomes Sureklitransferkes.
            If durdurucu = True Then
                If acideger = 180 Then
                    direk_fonksiyonu = direktasimatip.Dur
                Else
                    direk_fonksiyonu = direktasimatip.Sureklitransferkes

                End If
            End If

        Else
            ' With three or more directions, one summary is built per distinct angle: the last
            ' cable name, the summed tension, the angle and the last branch-cannot-go flag among
            ' its records. Records are matched by comparing the angle text with the stored Double.
            Dim cer_kabloArasi_kabloRuzgarı_diger_hatAcireleri = New List(Of String)
            For Each ittera In diregebagli_acilar
                Dim ortaktablaaci As String = iSifre
                Dim index_toplam As Double = 0
                Dim aciheraberdurdurucu As Boolean = False
                For Each ibagli In diregebagli_iletken_aci_ve_cerleri
                    If ibagli.Split(";"c)(5) = ittera Then
                        ortaktablaaci = ibagli.Split(";"c)(6)
                        index_toplam += ibagli.Split(";"c)(3)

                        aciheraberdurdurucu = CBool(ibagli.Split(";"c)(11))
                    End If
                Next
                cer_kabloArasi_kabloRuzgarı_diger_hatAcireleri.Add(ortaktablaaci & ayrac_icinde_malzeme & index_toplam & ayrac_icinde_malzeme & ittera & ayrac_icinde_malzeme & aciheraberdurdurucu)
            Next

            ' The main line is the pair of directions with the largest summed tension. The first
            ' pass takes the maximum, with the first winning ties and only positive sums counting;
            ' the second pass takes the maximum among the other angles. For sums of 300 at 0, 500
            ' at 90 and 200 at 180, the pair is 90 and 0.
            Dim index_hat_aci As String = iSifre
            Dim max_hat_Cerarasi As Double = 0
            For Each mhatindex In cer_kabloArasi_kabloRuzgarı_diger_hatAcireleri
                If max_hat_Cerarasi < mhatindex.Split(";"c)(1) Then
                    max_hat_Cerarasi = mhatindex.Split(";"c)(1)
                    index_hat_aci = mhatindex.Split(";"c)(2)
                End If
            Next
            Dim max_hat_Cerarasione As Double = 0
            Dim index_hat_malzelisekund As String = iSifre
            For Each mhatindex In cer_kabloArasi_kabloRuzgarı_diger_hatAcireleri

                If mhatindex.Split(";"c)(2) <> index_hat_aci Then
                    If max_hat_Cerarasione < mhatindex.Split(";"c)(1) Then
                        max_hat_Cerarasione = mhatindex.Split(";"c)(1)
                        index_hat_malzelisekund = mhatindex.Split(";"c)(2)
                    End If
                End If
            Next
            ' -100000 marks "not found". If two different angles carry the branch-cannot-go flag,
            ' the first two such angles replace the tension-based pair.
            Dim akima1 As Double = -100000
            Dim akima2 As Double = -100000
            For Each itera As String In cer_kabloArasi_kabloRuzgarı_diger_hatAcireleri
                If CBool(itera.Split(";"c)(3)) = True And akima1 = -100000 Then
                    akima1 = itera.Split(";"c)(2)
                End If
            Next
            For Each itera As String In cer_kabloArasi_kabloRuzgarı_diger_hatAcireleri
                If CBool(itera.Split(";"c)(3)) = True And akima2 = -100000 And akima1 <> itera.Split(";"c)(2) Then
                    akima2 = itera.Split(";"c)(2)
                End If
            Next
            If Not akima1 = -100000 And Not akima2 = -100000 Then
                index_hat_aci = akima1
                index_hat_malzelisekund = akima2
            End If
            Dim caci1 As Double = CDbl(index_hat_aci)
            Dim caci2 As Double = CDbl(index_hat_malzelisekund)
            ' Every record whose angle is less than 5 away from either main angle goes to
            ' anahatiletkenler, and the rest go to Bransmaniletkenler. Each entry holds the main
            ' angle, the cable name and the record's own angle, and is added once.
            If genel = tipAnaHatTRAFO Then
                For Each ibagli In diregebagli_iletken_aci_ve_cerleri
                    Dim aciici As Double = CDbl(ibagli.Split(";"c)(5))
                    If Math.Abs(aciici - caci1) < 5 Or Math.Abs(aciici - caci2) < 5 Then
                        Dim eleman As String = index_hat_aci & ayrac_icinde_malzeme & ibagli.Split(";"c)(6) & ayrac_icinde_malzeme & ibagli.Split(";"c)(5)
                        If anahatiletkenler.Contains(eleman) = False Then
                            anahatiletkenler.Add(eleman)
                        End If
                    Else
                        Dim eleman As String = index_hat_aci & ayrac_icinde_malzeme & ibagli.Split(";"c)(6) & ayrac_icinde_malzeme & ibagli.Split(";"c)(5)
                        If Bransmaniletkenler.Contains(eleman) = False Then
                            Bransmaniletkenler.Add(eleman)
                        End If
                    End If
                Next
            Else
                For Each ibagli In diregebagli_iletken_aci_ve_cerleri
                    Dim aciici As Double = CDbl(ibagli.Split(";"c)(5))
                    If Math.Abs(aciici - caci1) < 5 Or Math.Abs(aciici - caci2) < 5 Then
                        Dim eleman As String = index_hat_aci & ayrac_icinde_malzeme & ibagli.Split(";"c)(6) & ayrac_icinde_malzeme & ibagli.Split(";"c)(5)
                        If anahatiletkenler.Contains(eleman) = False Then
                            anahatiletkenler.Add(eleman)
                        End If
                    Else
                        Dim eleman As String = index_hat_aci & ayrac_icinde_malzeme & ibagli.Split(";"c)(6) & ayrac_icinde_malzeme & ibagli.Split(";"c)(5)
                        If Bransmaniletkenler.Contains(eleman) = False Then
                            Bransmaniletkenler.Add(eleman)
                        End If
                    End If
                Next
            End If


            cer_kabloArasi_kabloRuzgarı_diger_hatAcireleri = Nothing

            ' A stop pole here becomes Kulpdurdurucu with no bisector.
            If durdurucu Then
                direk_fonksiyonu = direktasimatip.Kulpdurdurucu
                aciortay = 0
            Else
                Dim durdurucu_tek As Boolean = True
                ' With more than one main-line entry, the first entry's angle is compared with the
                ' first entry whose angle differs, or with the second entry if none differs. The
                ' difference is folded to at most 180, and above 120 the pole becomes
                ' Kademelidurdurucu with half of it as bisector. Angles 10 and 200 differ by 190,
                ' which folds to 170 and gives a bisector of 85.
                If anahatiletkenler.Count > 1 Then
                    Dim akidik1 As Double = CDbl(anahatiletkenler(0).Split(";"c)(2))
                    Dim akidik2 As Double = CDbl(anahatiletkenler(1).Split(";"c)(2))
                    For Each anahat In anahatiletkenler
                        If CDbl(anahat.Split(";"c)(2)) <> akidik1 Then
                            akidik2 = CDbl(anahat.Split(";"c)(2))
                            Exit For
                        End If
                    Next
                    Dim aktfarki As Double = Math.Abs(akidik1 - akidik2)
                    If aktfarki > 180 Then
                        aktfarki = 360 - aktfarki
                    End If
                    If aktfarki > 120 Then
                        direk_fonksiyonu = direktasimatip.Kademelidurdurucu
                        aciortay = aktfarki / 2
                        durdurucu_tek = False
                    End If
                End If

                ' Otherwise, except for tipPolyCombo, the Travers_durdurucu flag is read and added
                ' as in the two-direction case, and the pole becomes Kulpdurdurucu. For
                ' tipPolyCombo, direk_fonksiyonu stays as passed in.
                If durdurucu_tek = True Then
                    If genel <> tipPolyCombo Then
                        durdurucu = False
                        Dim ozelief As AttributeStructureShort = DirekSembol.Attributes(AlanIsmi.Ozelief)
                        Dim olagelensec = CType(ozelief.DefaultValue, DirekOzellikFlag)
                        If olagelensec.HasFlag(DirekOzellikFlag.Travers_durdurucu) Then
                            durdurucu = True
                        End If
                        If olagelensec.HasFlag(DirekOzellikFlag.Travers_durdurucu) = 0 Then
                            If DocumentHost.ActiveDoc1.GetOtomImapdato = 0 Then
                                olagelensec += DirekOzellikFlag.Travers_durdurucu
                                ozelief.DefaultValue = olagelensec
                                DirekSembol.Attributes(AlanIsmi.Ozelief) = ozelief
                            End If
                        End If

                        direk_fonksiyonu = direktasimatip.Kulpdurdurucu
                        aciortay = 0
                    End If

                End If

            End If

        End If
        ' When the function changes and an insulator attribute exists, the middle field of its
        ' ';'-separated value is replaced to suit the function. With fewer than three fields, the
        ' last field stands in for the third. An empty value is first replaced by a default. Functions not listed keep
        ' YEnerjiHattiIzolator.
        If DirekSembol.Attributes.ContainsKey(AlanIsmi.aliDirek_fonksiyonu) = False Then
            ' A pole without a function attribute simply gets one. The insulator type is rewritten
            ' only when an existing function attribute differs from the new function.
            EntityExporter.AddAttributeToEntity(AlanIsmi.aliDirek_fonksiyonu, direk_fonksiyonu, DirekSembol)
        Else
            Dim mevcut_direk_fonksiyonu As AttributeStructureShort = DirekSembol.Attributes(AlanIsmi.aliDirek_fonksiyonu)
            ' The stored value is converted with CInt and compared with the enum value.
            Dim mevcut_direk_fonksiyonu_id = CInt(mevcut_direk_fonksiyonu.DefaultValue)

            If mevcut_direk_fonksiyonu_id <> direk_fonksiyonu Then
                If DirekSembol.Attributes.ContainsKey(AlanIsmi.Izolatortipi) = True Then
                    Dim izolatortipi As String = DirekSembol.Attributes(AlanIsmi.Izolatortipi).DefaultValue
                    If izolatortipi = iAyracBosuk Then
                        izolatortipi = IzolatorMalzCesidi & malzemeKisaAyrac & IzolatorSistipi
                    End If
                    Dim yazimalzemefarki() As String = izolatortipi.Split(";"c)
                    izolatortipi = YEnerjiHattiIzolator

                    Select Case direk_fonksiyonu
                        Case direktasimatip.Normal, direktasimatip.BasTasiOR
                            izolatortipi = YEnerjiHattiIzolator
                        Case direktasimatip.Dur, direktasimatip.Sureklitransferkes, direktasimatip.Kademelidurdurucuakiyeli
                            izolatortipi = YBeyaz_izo_siyah_Baslik
                        Case direktasimatip.Uc
                            izolatortipi = BuzlanmaLV15
                        Case direktasimatip.Sureklitransferkesakiyeli
                            izolatortipi = BuzlanmaMV10
                    End Select
                    ' The new value keeps field 0 and the third field of the old value. So "a;b;c"
                    ' with function Uc becomes a, BuzlanmaLV15 and c joined by
                    ' ayrac_icinde_malzeme, and a single-field "a" gives a, the type, and a again.
                    Dim izolaeklenecek_gercek_malzeme = yazimalzemefarki(0) & ayrac_icinde_malzeme & izolatortipi & ayrac_icinde_malzeme & yazimalzemefarki(Math.Min(2, yazimalzemefarki.Length - 1))

                    EntityExporter.SetBlockAttribute(AlanIsmi.Izolatortipi, izolaeklenecek_gercek_malzeme, DirekSembol)

                End If
            End If
            ' The function attribute is rewritten whenever it already exists, even when its value
            ' is unchanged.
            EntityExporter.SetBlockAttribute(AlanIsmi.aliDirek_fonksiyonu, CStr(direk_fonksiyonu), DirekSembol)
        End If
        ' The newgruplu attribute is ensured with iAyracBos as its initial value, and an existing
        ' value is left alone.
        If DirekSembol.Attributes.ContainsKey(AlanIsmi.newgruplu) = False Then
            EntityExporter.AddAttributeToEntity(AlanIsmi.newgruplu, iAyracBos, DirekSembol)
        End If
    End Sub

End Class
End Namespace
