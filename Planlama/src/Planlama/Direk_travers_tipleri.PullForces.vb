' Computes pull loads on a pole from the conductor records in
' classplanlama.diregebagli_iletken_aci_ve_cerleri. Each record is a semicolon-separated string:
' field 0 is a type text, fields 1 and 2 are x and y direction components, field 3 is a force,
' field 4 is a count and field 5 is an angle. Each function groups the records by the angles in
' classplanlama.diregebagli_acilar and returns a scalar or vector load. Most functions also clear
' and refill classplanlama.vectorList with (angle, value, extra) entries, and several write
' BileskeVecHam or BileskeVec. Get_kosede_durdurucu_cer_bileske calls Get_cer_kosede_durdurucu
' three times, so it must copy BileskeVecHam and DefaultValue after each call, before the next
' call overwrites them.
Imports ObjLib
Imports Localization

Namespace Planlama
Partial Public Class Direk_travers_tipleri


    ''' <summary>
    ''' Returns the mean of the field-8 totals of the first two angles. For example, records of 120
    ''' and 80 at the first angle and 100 at the second give (200+100)/2 = 150. With exactly one
    ''' angle it returns 0 and leaves vectorList unchanged.
    ''' </summary>
    Public Shared Function Get_cer_ruzgar_yuku() As Double
        If classplanlama.diregebagli_acilar.Count = 1 Then
            Return 0
        End If
        Dim ilkaci As String = classplanlama.diregebagli_acilar(0)
        Dim ikinciaci As String = classplanlama.diregebagli_acilar(1)
        Dim cer1 As Double = 0
        Dim cer2 As Double = 0
        For Each diregebagli_iletken_aci_ve_cer As String In classplanlama.diregebagli_iletken_aci_ve_cerleri
            Dim deger As String() = diregebagli_iletken_aci_ve_cer.Split(";")
            ' The angle match is a string equality, so angle texts must be written exactly as in
            ' diregebagli_acilar.
            If deger(5) = ilkaci Then
                cer1 += deger(8)
            End If
            If deger(5) = ikinciaci Then
                cer2 += deger(8)
            End If

        Next
        Dim cer As Double = (cer1 + cer2) / 2
        ' Both entries carry the same averaged value, one under each of the first two angles.
        classplanlama.vectorList.Clear()
        classplanlama.vectorList.Add(New Vector(classplanlama.diregebagli_acilar(0), cer, 0))
        classplanlama.vectorList.Add(New Vector(classplanlama.diregebagli_acilar(1), cer, 0))
        Return cer
    End Function

    ''' <summary>
    ''' Picks the angle with the largest field-3 total as the dominant side and sums every record at
    ''' other angles as the opposite side. Returns 2·max·cos(fi/2), where fi is the angle between
    ''' the two sides' directions. For example, max 500 and fi = 60° give 2·500·cos 30° ≈ 866.
    ''' </summary>
    Public Shared Function Get_Bileske_Cer_kosede_tasiyici() As Double
        Dim maxfkuvvet As Double = 0
        Dim maxfkuvvetaci As String = UiStrings.DefaultAngle()
        Dim maxFkuvvetIndex As Integer = 0
        Dim index As Integer = 0
        Dim maxfkuvvetvector As New ObjLib.Vector
        Dim x As Double
        Dim y As Double
        'tasiyicinin aci ve cerlerini bul
        For Each diregebagli_aci As String In classplanlama.diregebagli_acilar
            Dim kuvvet As Double = 0
            For Each diregebagli_iletken_aci_ve_cer As String In classplanlama.diregebagli_iletken_aci_ve_cerleri
                Dim deger As String() = diregebagli_iletken_aci_ve_cer.Split(";")
                Dim aci As Double = deger(5)
                If Math.Abs(aci - diregebagli_aci) < 0.001 Then
                    kuvvet += deger(3)
                    x = deger(1)
                    y = deger(2)
                End If
            Next
            Dim toplamfkuvvet As Double = kuvvet
            ' Strict > keeps the earlier angle on a tie. If every total is 0, the index stays 0
            ' and the angle stays UiStrings.DefaultAngle().
            If toplamfkuvvet > maxfkuvvet Then
                maxfkuvvet = toplamfkuvvet
                maxfkuvvetaci = diregebagli_aci
                maxfkuvvetvector = New ObjLib.Vector(x, y, 0)
                maxFkuvvetIndex = index
            End If
            index += 1
        Next
        'tasiyici disinda kalan iletkenlerin aci ve cerlerini bul
        Dim minfkuvvetindex As Integer = 0
        ' The opposite side is whichever of positions 0 and 1 is not the dominant one, so this
        ' reasoning covers two angles.
        If maxFkuvvetIndex = 0 Then
            minfkuvvetindex = 1
        Else
            minfkuvvetindex = 0
        End If
        Dim minfkuvvet As Double = 0
        Dim minfkuvvetaadedi As Integer = 0
        Dim minfkuvvetvector As New Vector
        For Each diregebagli_iletken_aci_ve_cer As String In classplanlama.diregebagli_iletken_aci_ve_cerleri
            Dim deger As String() = diregebagli_iletken_aci_ve_cer.Split(";")
            ' This compares strings against the dominant angle, not the numeric tolerance used
            ' above. minfkuvvetvector keeps the direction of the last non-matching record.
            If deger(5) <> maxfkuvvetaci Then
                Dim kuvvet As Double = deger(3)
                minfkuvvet += kuvvet
                minfkuvvetaadedi += deger(4)
                minfkuvvetvector = New Vector(deger(1), deger(2), 0)
            End If
        Next
        'vector * (fkuvvet * cos ara aci)

        Dim fi As Double = Math.Acos(maxfkuvvetvector.dot_product(maxfkuvvetvector, minfkuvvetvector))
        Dim XeksenIzdusummax As Double = maxfkuvvet * maxfkuvvetvector.X
        Dim YeksenIzdusummax As Double = maxfkuvvet * maxfkuvvetvector.Y
        Dim XeksenIzdusummin As Double = minfkuvvet * minfkuvvetvector.X
        Dim YeksenIzdusummin As Double = minfkuvvet * minfkuvvetvector.Y

        ' The raw resultant is each side's force times its direction, summed. The return value
        ' uses the cosine formula instead.
        classplanlama.BileskeVecHam = New ObjLib.Vector(XeksenIzdusummax + XeksenIzdusummin, YeksenIzdusummax + YeksenIzdusummin, 0)

        Dim Fileske As Double
        Fileske = maxfkuvvet * 2 * Math.Cos(fi / 2)
        classplanlama.vectorList.Clear()
        classplanlama.vectorList.Add(New Vector(classplanlama.diregebagli_acilar(maxFkuvvetIndex), maxfkuvvet, 0))
        classplanlama.vectorList.Add(New Vector(classplanlama.diregebagli_acilar(minfkuvvetindex), minfkuvvet, 0))
        Return Fileske
    End Function

    ''' <summary>
    ''' End-pole case: adds every positive field-3 force into cer and adds the matching direction
    ''' vectors without weighting. For example, 300 along (1,0) and 200 along (0,1) give cer 500 and
    ''' BileskeVecHam (1,1,0). BileskeVec is the normalised form of that vector.
    ''' </summary>
    Public Shared Function get_cer_nihayet() As Double
        Dim cer As Double = 0
        Dim vec As New Vector
        For Each diregebagli_iletken_aci_ve_cer As String In classplanlama.diregebagli_iletken_aci_ve_cerleri
            Dim deger As String() = diregebagli_iletken_aci_ve_cer.Split(";")
            ' The string field is converted implicitly to a number. Zero or negative forces are
            ' skipped entirely.
            If deger(3) > 0 Then
                cer += deger(3)
                Dim x As Double = deger(1)
                Dim y As Double = deger(2)
                vec += New Vector(x, y, 0)
            End If
        Next
        classplanlama.BileskeVecHam = vec
        classplanlama.BileskeVec = vec.norm()
        classplanlama.vectorList.Clear()
        ' Only one entry is written, under the first angle, holding the whole sum.
        classplanlama.vectorList.Add(New Vector(classplanlama.diregebagli_acilar(0), cer, 0))
        Return cer
    End Function

    ''' <summary>
    ''' For each main-line and branch conductor angle (field 2 of those records), sums the field-3
    ''' forces of pole records within 5° and accumulates the force-weighted x and y across both
    ''' loops. Returns the length of that weighted sum. For example, 400 along (1,0) and 300 along
    ''' (0,1) give √(400²+300²) = 500.
    ''' </summary>
    Public Shared Function Get_Bileske_Cer_bransman() As Double
        Dim x As Double = 0.0
        Dim y As Double = 0.0

        classplanlama.vectorList.Clear()

        ' Reads the first record, so the record list must not be empty.
        Dim tasiyici_aci As String = classplanlama.diregebagli_iletken_aci_ve_cerleri(0).Split(";")(0)
        Dim tasiyici_aci_deger As Double = classplanlama.diregebagli_iletken_aci_ve_cerleri(0).Split(";")(5)


        'anahattaki aci ve cerler icin döndü
        For Each anahatiletken_aci As String In classplanlama.anahatiletkenler
            Dim aci As Double = anahatiletken_aci.Split(";")(2)
            Dim ciz As Double = 0.0

            For Each diregebagli_iletken_aci_ve_cer As String In classplanlama.diregebagli_iletken_aci_ve_cerleri
                Dim deger As String() = diregebagli_iletken_aci_ve_cer.Split(";")
                Dim d_aci As Double = deger(5)
                Dim d_aci_tipi As String = deger(0)
                Dim InTasiyiciAciSeti As Boolean
                InTasiyiciAciSeti = False
                If Math.Abs(d_aci - tasiyici_aci_deger) > 4.99 And d_aci_tipi = tasiyici_aci Then
                    InTasiyiciAciSeti = True
                End If
                ' A record within 5° of more than one listed angle is added once per angle it
                ' matches.
                If Math.Abs(d_aci - aci) < 5 Then
                    Dim xx As Double = deger(1)
                    Dim yy As Double = deger(2)
                    Dim cerr As Double = deger(3)
                    ciz = ciz + cerr
                    x = x + xx * cerr
                    y = y + yy * cerr
                    Dim vv As New Vector(xx, yy, 0)
                End If
            Next

            ' Angles with no matching force add no entry. The Contains check skips an angle/total
            ' pair that is already listed.
            If ciz > 0 Then
                Dim tVec As New Vector(aci, ciz, 0)
                If classplanlama.vectorList.Contains(tVec) = False Then
                    classplanlama.vectorList.Add(tVec)
                End If
            End If
        Next


        ' VecTopHam adds unweighted directions from branch matches only. BileskeVecHam therefore
        ' reflects branch directions, while the returned length covers both loops.
        Dim VecTopHam As New Vector
        'bransmaniletkenler icin döndü
        For Each Brans_iletken_aci As String In classplanlama.Bransmaniletkenler
            Dim aci As Double = Brans_iletken_aci.Split(";")(2)
            Dim ciz As Double = 0.0
            For Each diregebagli_iletken_aci_ve_cer As String In classplanlama.diregebagli_iletken_aci_ve_cerleri
                Dim deger As String() = diregebagli_iletken_aci_ve_cer.Split(";")
                Dim d_aci As Double = deger(5)
                Dim d_aci_tipi As String = deger(0)
                Dim InTasiyiciAciSeti As Boolean
                InTasiyiciAciSeti = False
                If Math.Abs(d_aci - tasiyici_aci_deger) > 4.99 And d_aci_tipi = tasiyici_aci Then
                    InTasiyiciAciSeti = True
                End If
                If Math.Abs(d_aci - aci) < 5 Then
                    Dim xx As Double = deger(1)
                    Dim yy As Double = deger(2)
                    Dim cerr As Double = deger(3)
                    ciz = ciz + cerr
                    x = x + xx * cerr
                    y = y + yy * cerr
                    Dim vv As New Vector(xx, yy, 0)
                    VecTopHam += vv
                End If
            Next
            If ciz > 0 Then
                Dim tVec As New Vector(aci, ciz, 0)
                If classplanlama.vectorList.Contains(tVec) = False Then
                    classplanlama.vectorList.Add(tVec)
                End If
            End If
        Next
        Dim a As Double
        a = Math.Sqrt(x * x + y * y)
        classplanlama.BileskeVecHam = VecTopHam
        Return a
    End Function

    ''' <summary>
    ''' Takes the largest per-angle field-3 total as cer. Sums the forces and field-4 counts of all
    ''' records at other angles, then subtracts that sum scaled by a count-based factor. For
    ''' example, cer 1000, other side 600 and count 4 give factor 0.4, so 1000 − 240 = 760.
    ''' </summary>
    Public Shared Function Get_cer_zayiflatilmis() As Double
        Dim cer As Double = 0
        ' Starts as "0". If no angle total is positive it stays "0", and every record whose field
        ' 5 is not "0" counts as the other side.
        Dim diregebagli_aci As String = 0
        For Each diregebagli_acii As String In classplanlama.diregebagli_acilar
            Dim toplamcer As Double = 0
            For Each diregebagli_iletken_aci_ve_cer As String In classplanlama.diregebagli_iletken_aci_ve_cerleri
                Dim deger As String() = diregebagli_iletken_aci_ve_cer.Split(";")
                If deger(5) = diregebagli_acii Then
                    toplamcer += deger(3)
                End If
            Next
            If toplamcer > cer Then
                cer = toplamcer
                diregebagli_aci = diregebagli_acii
            End If
        Next
        Dim ucgaradedi As Integer = 0
        Dim toplam_cer2 As Double = 0

        For Each diregebagli_iletken_aci_ve_cer As String In classplanlama.diregebagli_iletken_aci_ve_cerleri
            Dim deger As String() = diregebagli_iletken_aci_ve_cer.Split(";")
            If deger(5) <> diregebagli_aci Then
                Dim cerr As Double = deger(3)
                toplam_cer2 += cerr
                ucgaradedi += deger(4)
            End If
        Next
        Dim zayiflatma As Double = 1
        ' The cases are tested in order. Counts 0–2 give 0 (no reduction), 3 gives 0.25, 4 gives
        ' 0.4, 5 gives 0.5, and 6 or more give 0.6. Negative counts also fall into the first case.
        Select Case ucgaradedi
            Case Is < 3
                zayiflatma = 0
            Case Is < 4
                zayiflatma = 0.25
            Case Is < 5
                zayiflatma = 0.4
            Case Is < 6
                zayiflatma = 0.5
            Case Else
                zayiflatma = 0.6
        End Select
        Dim zayiflatilmis_cer As Double = cer - toplam_cer2 * zayiflatma
        classplanlama.vectorList.Clear()
        ' The entries use the angles at positions 0 and 1 whichever angle was largest. The second
        ' entry holds the deducted amount, not the raw other-side sum.
        classplanlama.vectorList.Add(New Vector(classplanlama.diregebagli_acilar(0), cer, 0))
        classplanlama.vectorList.Add(New Vector(classplanlama.diregebagli_acilar(1), toplam_cer2 * zayiflatma, 0))


        Return zayiflatilmis_cer
    End Function

    ''' <summary>
    ''' Builds a per-angle vector from force-weighted directions and keeps the longest as the
    ''' dominant side. Records at other angles form the second side, which can be scaled by the
    ''' count factor. Medium-voltage records count only if og_durdurucu is set, and other records
    ''' only if ag_durdurucu is set. Returns |Cer| + Fort, or a split sum when tip contains
    ''' SplitForceType(). BileskeVecHam is set to Cer.
    ''' </summary>
    Public Shared Function Get_cer_kosede_durdurucu(tip As String, zayiflat As Boolean, Pw As Boolean, og_durdurucu As Boolean, ag_durdurucu As Boolean, demirDirekAciortay As Boolean) As Double
        'maximum kuvvet dogrultusundaki vektor bulunuacak
        Dim MaxFkuvvet_i As Double = 0
        Dim MaxCer1 As Double = 0
        Dim MaxCer2 As Double = 0
        Dim maxfkuvvet_i_aci As String = UiStrings.DefaultAngle()
        Dim max_ruzgar As Double
        Dim ikinci_maxfkuvvet_i As Double
        Dim index As Integer = 0
        Dim maxvector As Vector
        Dim x As Double
        Dim y As Double
        For Each diregebagli_aci As String In classplanlama.diregebagli_acilar
            Dim cer1_i As Double = 0
            Dim cer2_i As Double = 0
            For Each diregebagli_iletken_aci_ve_cer As String In classplanlama.diregebagli_iletken_aci_ve_cerleri
                Dim deger As String() = diregebagli_iletken_aci_ve_cer.Split(";")
                Dim aci As Double = deger(5)
                ' A record counts as medium voltage if field 0 contains any of the five
                ' MediumVoltageType texts.
                Dim isYeddi As Boolean = False
                If deger(0).Contains(UiStrings.MediumVoltageType1()) Then
                    isYeddi = True
                ElseIf deger(0).Contains(UiStrings.MediumVoltageType2()) Then
                    isYeddi = True
                ElseIf deger(0).Contains(UiStrings.MediumVoltageType3()) Then
                    isYeddi = True
                ElseIf deger(0).Contains(UiStrings.MediumVoltageType4()) Then
                    isYeddi = True
                ElseIf deger(0).Contains(UiStrings.MediumVoltageType5()) Then
                    isYeddi = True
                End If
                Dim dahilet As Boolean = False
                If isYeddi Then
                    If og_durdurucu Then
                        dahilet = True
                    Else
                        dahilet = False
                    End If
                Else
                    If ag_durdurucu Then
                        dahilet = True
                    Else
                        dahilet = False
                    End If
                End If
                If dahilet Then
                    If Math.Abs(aci - diregebagli_aci) < 0.001 Then
                        x = deger(1)
                        y = deger(2)
                        cer1_i += deger(3) * x
                        cer2_i += deger(3) * y
                    End If
                End If
            Next
            Dim vec_i As New Vector(cer1_i, cer2_i, 0)
            Dim toplamcer_i As Double = vec_i.Lenght()
            ' max_ruzgar is read from cer_ruzgar_kuvvetleri at the same position as the angle,
            ' taking '|' field 1. That list must therefore follow the order of diregebagli_acilar.
            If toplamcer_i > MaxFkuvvet_i Then
                MaxFkuvvet_i = toplamcer_i
                MaxCer1 = cer1_i
                MaxCer2 = cer2_i
                maxfkuvvet_i_aci = diregebagli_aci
                maxvector = New Vector(x, y, 0)
                'maxküvvetin ureteginde olan rüzgar basıncı da talite edilecek
                max_ruzgar = classplanlama.cer_ruzgar_kuvvetleri(index).Split("|")(1)
            End If

            index += 1
        Next

        ' This keeps field 1 of the last wind entry whose field 2 differs from the dominant angle
        ' text.
        For index = 0 To classplanlama.cer_ruzgar_kuvvetleri.Count - 1
            Dim dizi As String() = classplanlama.cer_ruzgar_kuvvetleri(index).Split("|")


            If dizi(2) <> maxfkuvvet_i_aci Then
                ikinci_maxfkuvvet_i = dizi(1)
            End If

        Next
        'diger taraftaki fkuvvet bulunur.
        Dim fkuvvet_i As Double = 0
        Dim fkuvvet_i2 As Double = 0
        Dim toplamucgaradet As Integer = 0
        Dim vec As New Vector
        Dim xx As Double
        Dim yy As Double

        For Each diregebagli_iletken_aci_ve_cer As String In classplanlama.diregebagli_iletken_aci_ve_cerleri
            Dim deger As String() = diregebagli_iletken_aci_ve_cer.Split(";")

            If deger(5) <> maxfkuvvet_i_aci Then
                Dim isYeddi As Boolean = False
                If deger(0).Contains(UiStrings.MediumVoltageType1()) Then
                    isYeddi = True
                ElseIf deger(0).Contains(UiStrings.MediumVoltageType2()) Then
                    isYeddi = True
                ElseIf deger(0).Contains(UiStrings.MediumVoltageType3()) Then
                    isYeddi = True
                ElseIf deger(0).Contains(UiStrings.MediumVoltageType4()) Then
                    isYeddi = True
                ElseIf deger(0).Contains(UiStrings.MediumVoltageType5()) Then
                    isYeddi = True
                End If

                Dim dahilet As Boolean = False
                If isYeddi Then
                    If og_durdurucu Then
                        ' Field 4 counts are added only for included records, so excluded voltage
                        ' classes do not change the reduction factor.
                        toplamucgaradet += deger(4)
                        dahilet = True
                    Else
                        dahilet = False
                    End If
                Else
                    If ag_durdurucu Then
                        toplamucgaradet += deger(4)
                        dahilet = True
                    Else
                        dahilet = False
                    End If
                End If

                If dahilet Then
                    Dim cer_i As Double = deger(3)
                    xx = deger(1)
                    yy = deger(2)
                    fkuvvet_i += cer_i * xx
                    fkuvvet_i2 += cer_i * yy
                    ' vec ends as the direction of the last included other-side record. It is used
                    ' below for the angle between the sides.
                    vec = New Vector(xx, yy, 0)
                End If
            End If
        Next
        Dim zayiflatma As Double = 1
        Select Case toplamucgaradet
            Case Is < 3
                zayiflatma = 0
            Case Is < 4
                zayiflatma = 0.25
            Case Is < 5
                zayiflatma = 0.4
            Case Is < 6
                zayiflatma = 0.5
            Case Else
                zayiflatma = 0.6
        End Select
        ' Passing zayiflat False applies the second side at full value.
        If zayiflat = False Then
            zayiflatma = 1.0
        End If

        Dim vec_2 As New Vector(fkuvvet_i, fkuvvet_i2, 0)
        Dim fkvtr_2 As Double = vec_2.Lenght()
        Dim CerX As Double = MaxCer1
        Dim CerY As Double = MaxCer2
        Dim CerZayX As Double = fkuvvet_i * zayiflatma
        Dim CerZayY As Double = fkuvvet_i2 * zayiflatma
        ' Dominant vector plus the reduced second side. For example, (800,0) plus (0,−600)·0.5
        ' gives (800,−300), whose length is about 854.4.
        Dim Cer As Vector = New Vector(CerX + CerZayX, CerY + CerZayY, 0)
        classplanlama.BileskeVecHam = Cer
        Dim BileskeVecCercekilmis As Vector = Cer.norm()
        Dim AciortayCercekilmis As Vector = (maxvector + vec) / 2
        ' Both angles are in degrees: bilesketeta is from the dominant direction to the resultant,
        ' and certeta is between the two sides. A NaN from Acos falls back to the first angle
        ' minus 90.
        Dim bilesketeta As Double = Math.Acos(maxvector.dot_product(maxvector, BileskeVecCercekilmis)) * 180 / Math.PI
        Dim certeta As Double = Math.Acos(maxvector.dot_product(maxvector, vec)) * 180 / Math.PI
        Dim Aciortayteta As Double = 0
        If Double.IsNaN(bilesketeta) Then
            bilesketeta = classplanlama.diregebagli_acilar(0) - 90
        End If

        ' Otherwise the reference direction is the unit vector at (first angle − 90°) crossed with
        ' +Z, which turns it by −90°: (cos t, sin t, 0) × (0,0,1) = (sin t, −cos t, 0).
        If demirDirekAciortay Then
            Aciortayteta = certeta / 2 - bilesketeta
        Else
            Dim teta As Double = classplanlama.diregebagli_acilar(0) - 90
            Dim vec1 As New Vector(Math.Cos(teta * Math.PI / 180), Math.Sin(teta * Math.PI / 180), 0)
            Dim crpro As New Vector
            crpro = crpro.crossProduct(vec1, New Vector(0, 0, 1))
            bilesketeta = Math.Acos(maxvector.dot_product(maxvector, crpro)) * 180 / Math.PI
            If Double.IsNaN(bilesketeta) Then
                bilesketeta = teta
            End If
            Aciortayteta = certeta / 2 - bilesketeta
        End If
        Dim Fort As Double = 0
        'rüzgar basıncı fort toplamı

        If Pw Then
            Fort = (max_ruzgar + ikinci_maxfkuvvet_i) * Math.Sin(certeta / 2 * Math.PI / 180) / 2
        End If
        ' The split case adds |Cer|·|sin a| and |Cer|·|cos a|, which is never less than |Cer|. For
        ' example, a = 30° and |Cer| = 1000 give 500 + 866 = 1366.
        If tip.Contains(UiStrings.SplitForceType()) = False Then
            Return Cer.Lenght() + Fort
        Else
            Dim yatay_kuvvet As Double = Math.Abs(Cer.Lenght * Math.Sin(Aciortayteta * Math.PI / 180))
            Dim dikey_kuvvet As Double = Math.Abs(Cer.Lenght * Math.Cos(Aciortayteta * Math.PI / 180))
            ' Stores the reduced second-side length for the caller to read right after this call.
            DefaultValue = Math.Sqrt((CerZayX) ^ 2 + (CerZayY) ^ 2)
            Return yatay_kuvvet + dikey_kuvvet + Fort
        End If
    End Function

    ''' <summary>
    ''' Returns (with wind, unreduced, reduced) loads from three Get_cer_kosede_durdurucu runs. It
    ''' also sets BileskeVecHam, BileskeVec, AciortayVec and vectorList from the largest of the
    ''' three. A single record returns a zero vector and touches no shared state.
    ''' </summary>
    Public Shared Function Get_kosede_durdurucu_cer_bileske(tip As String, og_durdurucu As Boolean, ag_durdurucu As Boolean, demirDirekAciortay As Boolean) As Vector
        If classplanlama.diregebagli_iletken_aci_ve_cerleri.Count = 1 Then
            Return New Vector(0, 0, 0)
        End If
        Dim MaxFkuvvet As Double = 0
        Dim MaxCer1 As Double = 0
        Dim MaxCer2 As Double = 0
        Dim maxfkuvvet_i_aci As String = 0
        Dim ikincifkuvvet_i As Double = 0
        Dim ikinci_maxfkuvvet_aci_index As Integer = 0
        'tasiyici ve ikinci aciyı bulmak için
        Dim index As Integer = 0
        Dim vec As Vector
        Dim x As Double
        Dim y As Double
        For Each diregebagli_aci As String In classplanlama.diregebagli_acilar
            Dim cer1_i As Double = 0
            Dim cer2_i As Double = 0
            For Each diregebagli_iletken_aci_ve_cer As String In classplanlama.diregebagli_iletken_aci_ve_cerleri
                Dim deger As String() = diregebagli_iletken_aci_ve_cer.Split(";")
                Dim aci As Double = deger(5)
                If Math.Abs(aci - diregebagli_aci) < 0.001 Then
                    x = deger(1)
                    y = deger(2)
                    cer1_i += deger(3) * x
                    cer2_i += deger(3) * y
                End If
            Next
            Dim vec_i As New Vector(cer1_i, cer2_i, 0)
            Dim toplamcer_i As Double = vec_i.Lenght()
            If toplamcer_i > MaxFkuvvet Then
                MaxFkuvvet = toplamcer_i
                MaxCer1 = cer1_i
                MaxCer2 = cer2_i
                maxfkuvvet_i_aci = diregebagli_aci
                vec = New Vector(x, y, 0)
            End If

            ' The text field is compared to a Double by implicit conversion. The loop tracks the
            ' position of the largest wind value.
            Dim cerruzr As String = classplanlama.cer_ruzgar_kuvvetleri(index).Split("|")(1)
            If ikincifkuvvet_i < cerruzr Then
                ikinci_maxfkuvvet_aci_index = index
                ikincifkuvvet_i = cerruzr
            End If
            index += 1
        Next

        'diger taraftaki fkuvvet bulunur.

        Dim fkuvvet_i As Double = 0
        Dim fkuvvet_i2 As Double = 0
        Dim fkuvvet_topucgen As Double = 0
        Dim toplamucgaradet As Integer = 0
        Dim vec2 As Vector

        For Each diregebagli_iletken_aci_ve_cer As String In classplanlama.diregebagli_iletken_aci_ve_cerleri
            Dim deger As String() = diregebagli_iletken_aci_ve_cer.Split(";")
            If deger(5) <> maxfkuvvet_i_aci Then
                Dim cer As Double = deger(3)
                x = deger(1)
                y = deger(2)

                fkuvvet_topucgen += cer
                fkuvvet_i += x * cer
                fkuvvet_i2 += y * cer
                toplamucgaradet += deger(4)
                vec2 = New Vector(x, y, 0)
            End If
        Next


        Dim ikincif As Integer = 0
        ' Picks whichever of positions 0 and 1 is not the largest-wind position.
        If ikinci_maxfkuvvet_aci_index = 0 Then
            ikincif = 1
        Else
            ikincif = 0
        End If
        Dim ikinci_FKuvvet As Double = classplanlama.cer_ruzgar_kuvvetleri(ikincif).Split("|")(1)
        Dim teta As Double = Math.Abs(classplanlama.diregebagli_acilar(0) - classplanlama.diregebagli_acilar(1)) * Math.PI / 180 / 2
        Dim gozlem_frt As Double = (ikincifkuvvet_i * Math.Sin(teta) + ikinci_FKuvvet * Math.Sin(teta)) / 2
        ' The sum of the two sides' directions, not normalised. It is stored as AciortayVec.
        Dim Ustvec_ham As Vector = vec + vec2
        Dim soltasiyici_vec As Vector = New Vector(MaxCer1, MaxCer2, 0) + New Vector(fkuvvet_i, fkuvvet_i2, 0)
        Dim alfa As Double = ObjLib.DocumentHost.GetAngle(New Vector(1, 0, 0), soltasiyici_vec.norm())


#Region "Aciortay turune gore sonuc verir"
        Dim Xteta As Double = Math.Abs(ObjLib.DocumentHost.GetAngle(New Vector(1, 0, 0), Ustvec_ham) - alfa) * Math.PI / 180 / 2
        'ustvec ile cer kuvvetinin acisi
        Dim CerKosedurdurucu As Double = Get_cer_kosede_durdurucu(tip, True, False, og_durdurucu, ag_durdurucu, demirDirekAciortay)
        classplanlama.BileskeVecHam1 = classplanlama.BileskeVecHam
        Dim CerFilitli As Double = DefaultValue

        Dim CerKosedurdurucu2 As Double = Get_cer_kosede_durdurucu(tip, False, False, og_durdurucu, ag_durdurucu, demirDirekAciortay)
        classplanlama.BileskeVecHam2 = classplanlama.BileskeVecHam
        Dim CerKosedurdurucu3 As Double = Get_cer_kosede_durdurucu(tip, False, True, og_durdurucu, ag_durdurucu, demirDirekAciortay)
        classplanlama.BileskeVecHam3 = classplanlama.BileskeVecHam
        ' Each pass of the loop reaches the same result. Strict > makes an earlier candidate win
        ' ties.
        Dim max As Double = -1000
        For s As Integer = 1 To 3
            If CerKosedurdurucu > max Then
                classplanlama.BileskeVecHam = classplanlama.BileskeVecHam1
                max = CerKosedurdurucu
            End If
            If CerKosedurdurucu2 > max Then
                classplanlama.BileskeVecHam = classplanlama.BileskeVecHam2
                max = CerKosedurdurucu2
            End If
            If CerKosedurdurucu3 > max Then
                classplanlama.BileskeVecHam = classplanlama.BileskeVecHam3
                max = CerKosedurdurucu3
            End If
        Next
        classplanlama.BileskeVec = classplanlama.BileskeVecHam.norm()
        classplanlama.AciortayVec = Ustvec_ham
        classplanlama.vectorList.Clear()
        Dim filitcer As Double = 0
        ' The reduced second-side length is kept only when the reduced variant is the maximum. It
        ' goes into the Z of the second entry.
        If max = CerKosedurdurucu Then
            filitcer = CerFilitli
        End If
        Dim cerr As Double = Math.Sqrt(MaxCer1 ^ 2 + MaxCer2 ^ 2)
        classplanlama.vectorList.Add(New Vector(maxfkuvvet_i_aci, cerr, 0))
        ' The second entry uses whichever of the first two angles is not the dominant one (string
        ' comparison). Its value is the plain scalar sum of the other-side forces.
        classplanlama.vectorList.Add(New Vector(classplanlama.diregebagli_acilar(If(classplanlama.diregebagli_acilar(0) = maxfkuvvet_i_aci, 1, 0)), fkuvvet_topucgen, filitcer))

        ' X is the wind variant, Y is the unreduced variant and Z is the reduced variant.
        Return New Vector(CerKosedurdurucu3, CerKosedurdurucu2, CerKosedurdurucu)
#End Region
    End Function

End Class
End Namespace
