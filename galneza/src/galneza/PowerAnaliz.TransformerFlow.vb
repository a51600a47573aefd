' Works out transformer losses, load paths and conductor impedance for a power-flow study of the
' active document's network. PowerSolve zeroes the energy fields on the transmission objects and
' stops if none has ElemanTipi 3. It then clears the bus arrays, enables or disables lines by
' whether their end points fall inside a transmission object's bounding box, and rolls each line's
' energy figures onto its start bus. After that it calls PrepareData and, for each time slice of
' the selected analyser profile, newtonRaphson followed by YukAkisi. Yukakisi_trafo adds one
' hour's losses of energised transformers into LossReport.TrLoss, trafo_yuk_akisi adds a load to
' each branch on a path walked through NetworkPlanner, and GetDirenc returns resistance and
' reactance for a conductor through ByRef arguments.
Imports System.Drawing
Imports System.Numerics
Imports Vector = ObjLib.Vector
Imports ObjLib
Imports ObjLib.ActiveDocumentHost
Imports App.Drawing
Imports App2


Namespace galneza
Partial Public Class PowerAnaliz


    ''' <summary>
    ''' saatindex picks both the load-profile sample and the LossReport.TrLoss slot, so it must be
    ''' valid for both. Nothing is reset here, so calling this twice for the same hour doubles that
    ''' hour's totals.
    ''' </summary>
    Sub Yukakisi_trafo(ByVal saatindex As Integer)

        ' Any exception, such as a missing idkey attribute or a saatindex outside the profile,
        ' shows its message and abandons the transformers not yet visited; losses already added
        ' for this hour stay.
        Try

            For Each Trafo As BlockInsert In Trafolistesi


                If Trafo.Attributes.ContainsKey(AttributeKeys.DeviceType) Then
                    ' Only transformers whose device type equals Enerjinakli are counted; all
                    ' others add nothing.
                    If Trafo.Attributes(AttributeKeys.DeviceType).DefaultValue = AttributeKeys.Enerjinakli Then
                        Dim b As String = CStr(Trafo.Attributes(AttributeKeys.idkey).DefaultValue)
                        ' Val reads the leading number of the rating text and the result is
                        ' rounded to Integer, so "160" and "160 kVA" both give 160, while
                        ' non-numeric text gives 0 and is then skipped.
                        Dim trafokVA As Integer = Val(Trafo.Attributes(AttributeKeys.SulamalıGuc).DefaultValue)


                        ' Transformers with no profile under their idkey, or with a zero rating, add no loss.
                        If TrafoYukProfili.ContainsKey(b) AndAlso trafokVA <> 0 Then

                            Dim KayipK As Double
                            Dim KayipC As Double

                            ' Unoload enters the copper-loss denominator together with the 0.65
                            ' factor below.
                            Dim Unoload As Double = 0.95

                            ' KayipK is added unchanged, while KayipC is scaled by the square of
                            ' loading. Only the listed ratings match; any other rating, such as 30
                            ' or 3150, leaves both at zero, so that unit adds a zero vector.
                            Select Case trafokVA
                                ' Every rating from 0 to 25 shares the smallest row; 0 itself
                                ' never gets here because of the check above.
                                Case 0 To 25
                                    KayipK = 0.16
                                    KayipC = 0.8
                                Case 40
                                    KayipK = 0.2
                                    KayipC = 1.07
                                Case 50
                                    KayipK = 0.23
                                    KayipC = 1.25
                                Case 63
                                    KayipK = 0.27
                                    KayipC = 1.43
                                Case 80
                                    KayipK = 0.32
                                    KayipC = 1.67
                                Case 100
                                    KayipK = 0.38
                                    KayipC = 1.95
                                Case 125
                                    KayipK = 0.44
                                    KayipC = 2.2
                                Case 160
                                    KayipK = 0.52
                                    KayipC = 2.55
                                Case 200
                                    KayipK = 0.64
                                    KayipC = 2.95
                                Case 250
                                    KayipK = 0.78
                                    KayipC = 3.5
                                Case 315
                                    KayipK = 0.93
                                    KayipC = 4.11
                                Case 400
                                    KayipK = 1.12
                                    KayipC = 4.9
                                Case 500
                                    KayipK = 1.3
                                    KayipC = 5.7
                                Case 630
                                    KayipK = 1.45
                                    KayipC = 6.65
                                Case 800
                                    KayipK = 1.75
                                    KayipC = 8.7
                                Case 1000
                                    KayipK = 2.0
                                    KayipC = 10.5
                                Case 1250
                                    KayipK = 2.25
                                    KayipC = 13
                                Case 1600
                                    KayipK = 2.8
                                    KayipC = 17
                                Case 2000
                                    KayipK = 3.2
                                    KayipC = 21
                                Case 2500
                                    KayipK = 3.8
                                    KayipC = 24
                            End Select


                            ' Example: p = 100 on a 160 kVA unit gives 2.55 * (100 / (160 * 0.65 *
                            ' 0.95))^2 = 2.55 * (100 / 98.8)^2 ≈ 2.612. A rating of zero is
                            ' skipped above, since it would divide by zero and give Infinity or
                            ' NaN, with no exception.
                            Dim Pcu = KayipC * (TrafoYukProfili(b).p(saatindex) / (trafokVA * 0.65 * Unoload)) ^ 2

                            Dim x = (KayipK + Pcu) / (trafokVA)


                            ' X collects the constant KayipK and Y the load-dependent Pcu, summed
                            ' over all counted transformers for that hour; the 160 kVA example
                            ' above adds (0.52, 2.612, 0).
                            LossReport.TrLoss(saatindex) += New Vector(KayipK, Pcu, 0)


                        End If
                    End If

                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Adds Loadkw to the P of the branch touching the transformer's node, then to each branch
    ''' reached by calling FindNextBranch from the current branch's BagliNode1. For example, a 50 kW
    ''' load whose path has three branches before the stopping one raises each of those three P
    ''' values by 50. P is only ever increased, so calling twice for the same transformer counts its
    ''' load twice.
    ''' </summary>
    Sub trafo_yuk_akisi(ByVal secilentr As BlockInsert, ByVal Loadkw As Double)
        'Planlama modülü içindeki aktif güce bağlı olan toprak seviyesi hattını bulur

        Dim btrn As PlanlamaNodes = Nothing

        ' The node is matched by position: the first node whose screen coordinates lie within 0.1
        ' of the block origin on both axes. If none matches, the method does nothing.
        For Each b As PlanlamaNodes In Nodeler
            If Math.Abs(secilentr.Origin.X - b.ScreenCoord.X) < 0.1 AndAlso Math.Abs(secilentr.Origin.Y - b.ScreenCoord.Y) < 0.1 Then
                btrn = b
                Exit For
            End If
        Next

        If btrn IsNot Nothing Then
            Dim ogbas As PlanlamaOgHat = Nothing
            ' Takes the first branch in list order that has the node at either end.
            For Each og As PlanlamaOgHat In NetworkPlanner.Branches

                If og.BagliNode1.ID = btrn.ID Or og.BagliNode2.ID = btrn.ID Then
                    ogbas = og
                    Exit For
                End If

            Next


            If ogbas IsNot Nothing AndAlso ogbas.BagliNode1 IsNot Nothing Then

                ogbas.islemgordu = True
                ogbas.P += Loadkw

                ' Branch IDs are turned back into GCHandles to reach each branch's PolyLineObj.
                Dim handogbaş As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(ogbas.ID)
                Dim polyogbaş As PolyLineObj = DirectCast(handogbaş.Target, PolyLineObj)
                Dim tempnode As PlanlamaNodes = Nothing

                tempnode = ogbas.BagliNode1
                ' The walk relies on FindNextBranch eventually returning a branch whose BagliNode1
                ' is Nothing. islemgordu is set on the nodes and branches passed, but it is not
                ' checked here to stop the walk.
                While 1 = 1
                    tempnode.islemgordu = True
                    Dim ogsonraki As PlanlamaOgHat = NetworkPlanner.FindNextBranch(tempnode)

                    ' The stopping branch is neither marked nor given the load.
                    If ogsonraki.BagliNode1 Is Nothing Then
                        Exit While
                    End If
                    Dim handogsonraki As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(ogsonraki.ID)
                    Dim polyogsonraki As PolyLineObj = DirectCast(handogsonraki.Target, PolyLineObj)

                    ogsonraki.islemgordu = True
                    ogsonraki.P += Loadkw

                    ' Always stepping to BagliNode1 fixes the walk's direction; BagliNode2 is
                    ' never followed.
                    tempnode = ogsonraki.BagliNode1

                End While

            End If

        End If

    End Sub

    ''' <summary>
    ''' The Select sets capkesit, R_Gmd and DC for the conductor type. A type with no Case leaves
    ''' them at zero, so R becomes positive infinity for a positive length and XL takes the
    ''' logarithm of a division by zero, with no exception raised.
    ''' </summary>
    Sub GetDirenc(iletkenType As IletkenType, ByVal Uzunluk_Meter As Double, ByVal Aluminyum As Boolean, ByVal iletkenlerArasiMesafe As Double, ByVal YatayTertip As Boolean, ByRef R As Double, ByRef XL As Double, ByRef XC As Double)
        'Aldığı Kablo cinsi uzunluk(m) bilgisine göre Kablo Direnç XL ve Kapasitans değerlerini bulur ve bu değerleri verir.
        'iletkenlerArasiMesafe (cm)
        Dim capkesit As Double
        Dim R20Cu As Double = 56 'm/(Ω mm2)
        Dim R20Al As Double = 35 'm/(Ω mm2)
        Dim Rest As Double

        Dim DC As Double = 0.0
        Dim R_Gmd As Double = 0.0

        If Aluminyum Then
            Rest = R20Al
        Else
            Rest = R20Cu
        End If


        Select Case iletkenType
            Case IletkenType.Essential_1X25
                capkesit = 21.14
                R_Gmd = 5.88
                DC = 1.177
            Case IletkenType.Steel_Aluminyum_Kablo
                capkesit = 42.49
                R_Gmd = 8.34
                DC = 1.3218
            Case IletkenType.Yalıtımli_Ethylen_Propilen_Kablosu
                capkesit = 53.48
                R_Gmd = 9.36
                DC = 1.8745
            Case IletkenType.Yalıtımlı_Kablo
                capkesit = 67.14
                R_Gmd = 10.5
                DC = 2.1028

            Case IletkenType.Izole_KisaPlastikIletken
                capkesit = 26.69
                R_Gmd = 7.14
                DC = 1.5386
            Case IletkenType.Izole_EthylenPropylenIletken
                capkesit = 53.52
                R_Gmd = 10.11
                DC = 2.1786
            Case IletkenType.BasicALproip
                capkesit = 85.12
                R_Gmd = 12.75
                DC = 2.7476
            Case IletkenType.bakir50
                capkesit = 134.87
                R_Gmd = 16.28
                DC = 6.6068
            Case IletkenType.bakir95
                capkesit = 241.65
                R_Gmd = 21.77
                DC = 8.846

        End Select

        ' Example: 1000 m of Essential_1X25 in aluminium gives 1000 / (35 * 21.14) = 1000 / 739.9
        ' ≈ 1.352 Ω; in copper the same length gives 1000 / (56 * 21.14) ≈ 0.845 Ω.
        R = (Uzunluk_Meter) / (Rest * capkesit)

        Dim d As Double = iletkenlerArasiMesafe
        Dim GMR As Double = 0.0
        DC = DC / 1000

        ' For a horizontal layout the mean spacing is the cube root of d·d·2d, about 1.26·d;
        ' otherwise it is d itself. Dividing by 100 turns the centimetre spacing into metres, so d
        ' = 40 gives 0.504 horizontal or 0.4 otherwise.
        If YatayTertip Then
            GMR = (d * d * 2 * d) ^ (1 / 3)
            GMR = GMR / 100
        Else
            GMR = (d * d * d) ^ (1 / 3)
            GMR = GMR / 100
        End If

        ' 50 Hz system frequency.
        Dim Freq As Integer = 50
        ' The 0.001 factor below counts the length in kilometres. Example: d = 40 cm, not
        ' horizontal, Essential_1X25, 1000 m: GMR / DC = 0.4 / 0.001177 ≈ 339.8, Log10 ≈ 2.531,
        ' RwuGmr ≈ 1.164e-3 and XL ≈ 314.16 * 1.164e-3 ≈ 0.366 Ω.
        Dim RwuGmr As Double = (4.6 * Math.Log10(GMR / DC) * 0.0001)
        XL = 0.001 * Uzunluk_Meter * 2 * Math.PI * Freq * RwuGmr

        Dim R_Gmr As Double = R_Gmd / 1000 / 2
        Dim RwuGmd As Double = 0.0242 / Math.Log10(GMR / R_Gmr)

        ' XC is returned as zero whatever the inputs.
        XC = 0.0

    End Sub


    ''' <summary>
    ''' Sets PowerAnalizCancelled to True and returns early when no transmission object has
    ''' ElemanTipi 3; otherwise it stays False.
    ''' </summary>
    Public Sub PowerSolve(fromDate As Date, toDate As Date)
        Dim istrafo = False
        PowerAnalizCancelled = False


        ' The six energy fields must be zeroed before the line loop below adds onto them with +=;
        ' without this, a second run would add to the previous totals. CDbl on ElemanTipi throws
        ' if that field is not numeric, and nothing here catches it.
        For Each obj As TransmissionObj In ActiveDoc1.Network.Transmission

            obj.xDataNew(AttributeKeys.ENakledilenEnerji) = CStr(0)
            obj.xDataNew(AttributeKeys.ETrafoKayip_Demir) = CStr(0)
            obj.xDataNew(AttributeKeys.ETrafoKayip_Bakır) = CStr(0)
            obj.xDataNew(AttributeKeys.enerjiKaybi) = CStr(0)
            obj.xDataNew(AttributeKeys.EHattanGelenEnerji) = CStr(0)
            obj.xDataNew(AttributeKeys.EHatKayip) = CStr(0)

            If CDbl(obj.xDataNew(AttributeKeys.ElemanTipi)) = 3 Then
                istrafo = True
            End If

        Next

        If istrafo = False Then
            MsgBox(AttributeKeys.YukAnaliziyapilmaz)
            PowerAnalizCancelled = True
            Exit Sub
        End If


        ' Bus index 0 is left as it is. Each bus from index 1 gets one-element PQ, PV and S arrays
        ' and zero G and B, so values from an earlier run do not carry over.
        For i = 1 To Buss.Count - 1
            ReDim Buss(i).PQ(0)
            ReDim Buss(i).PV(0)
            ReDim Buss(i).S(0)

            Buss(i).G = 0
            Buss(i).B = 0

        Next


        Dim sbaseHesap As Double = CDbl(1 / ActiveDoc1.Network.Settings.BaseValues.PowerBase)


        For Each hat As TransmissionObj In ActiveDoc1.Network.Lines

            ' Only line subtypes 5 to 9 are checked and aggregated; other lines keep their enabled
            ' state.
            If hat.TypeAlt = 5 Or hat.TypeAlt = 6 Or hat.TypeAlt = 7 Or hat.TypeAlt = 8 Or hat.TypeAlt = 9 Then

                With hat
                    Dim ltot As Integer = CInt(.Points.Count) - 1 'Hat polyline vertex sayısı.
                    Dim p1 As New PointF(CSng(.Points(0).Location.X), CSng(.Points(0).Location.Y))
                    Dim pLast As New PointF(CSng(.Points(ltot).Location.X), CSng(.Points(ltot).Location.Y))

                    'Hatların ilk ve son noktalarının hangi baralarda birleştiği bilgisi sorgulanır.

                    Dim bus1 As Integer = 0
                    Dim bus2 As Integer = 0


                    ' There is no early exit, so when several bounding boxes contain the same end
                    ' point, the last one in list order sets the bus number. A value of 0 means no
                    ' object contains that point.
                    For Each tra As TransmissionObj In ActiveDoc1.Network.Transmission
                        If tra.BOundingBox.Contains(p1) Then bus1 = tra.xDataNew(AttributeKeys.BusNumber)
                        If tra.BOundingBox.Contains(pLast) Then bus2 = tra.xDataNew(AttributeKeys.BusNumber)
                    Next

                    'Hattın sonuna trafo bağlanmasını engellemek için;

                    Select Case hat.TypeAlt
                        Case 5, 6 'Indirici hattı
                            ' Subtypes 5 and 6 need two different buses. A line that is free at
                            ' either end, or that returns to the same bus, is disabled and its
                            ' enerjikesit and akilimler are zeroed.
                            If bus1 = 0 Or bus2 = 0 Or bus1 = bus2 Then
                                hat.xDataNew.Item(AttributeKeys.enerjikesit) = CStr(0)
                                hat.xDataNew.Item(AttributeKeys.akilimler) = CStr(0)
                                hat.xDataNew.Item(AttributeKeys.enabled) = CStr(0)
                            Else
                                hat.xDataNew.Item(AttributeKeys.enabled) = CStr(1)
                            End If
                        Case 7, 8, 9 'AlcalCak hattı
                            ' Subtypes 7 to 9 only need their start point on a bus; the end may be
                            ' free.
                            If bus1 = 0 Then
                                hat.xDataNew.Item(AttributeKeys.enerjikesit) = CStr(0)
                                hat.xDataNew.Item(AttributeKeys.enabled) = CStr(0)
                            Else
                                hat.xDataNew.Item(AttributeKeys.enabled) = CStr(1) 'trafo taban enerjilendirilmeli
                                If hat.TypeAlt = 7 Then ' OG Kablosu
                                    ' Bus numbers are used as 1-based positions in Transmission,
                                    ' so bus 1 maps to Transmission(0) and a bus number must not
                                    ' exceed the list count. Double.Parse uses the current culture
                                    ' and throws on empty or non-numeric text.
                                    ActiveDoc1.Network.Transmission(bus1 - 1).xDataNew(AttributeKeys.ETrafoKayip_Bakır) += Double.Parse(hat.xDataNew.Item(AttributeKeys.ETrafoKayip_Bakır))
                                    ActiveDoc1.Network.Transmission(bus1 - 1).xDataNew(AttributeKeys.enerjiKaybi) += Double.Parse(hat.xDataNew.Item(AttributeKeys.enerjiKaybi))
                                End If
                                If hat.TypeAlt = 8 Then 'AG Kablosu
                                    ActiveDoc1.Network.Transmission(bus1 - 1).xDataNew(AttributeKeys.ENakledilenEnerji) += Double.Parse(hat.xDataNew.Item(AttributeKeys.ENakledilenEnerji))
                                    ActiveDoc1.Network.Transmission(bus1 - 1).xDataNew(AttributeKeys.ETrafoKayip_Demir) += Double.Parse(hat.xDataNew.Item(AttributeKeys.ETrafoKayip_Demir))

                                End If
                                If hat.TypeAlt = 9 Then 'AG pano
                                    ActiveDoc1.Network.Transmission(bus1 - 1).xDataNew(AttributeKeys.EHattanGelenEnerji) += Double.Parse(hat.xDataNew.Item(AttributeKeys.EHattanGelenEnerji))
                                    ActiveDoc1.Network.Transmission(bus1 - 1).xDataNew(AttributeKeys.EHatKayip) += Double.Parse(hat.xDataNew.Item(AttributeKeys.EHatKayip))

                                End If
                            End If

                    End Select

                End With
            End If
        Next

        ' PrepareData runs only after the enabled flags and bus totals above are set.
        PrepareData()

        sbase = 1

        'Yük profili değişkeni ilk hesaplanan zaman diliminden başlayarak tüm zaman dilimleri için döndürülür. 
        For zamandilimi = 0 To AnalizorYukProfili(analizorid).v.Count - 1

            'Hesaplamanın ilk yapıldığı yer

            Vbase = AnalizorYukProfili(analizorid).v(zamandilimi)


            ' Each slice is solved with that slice's voltage base and an sbase of 1, and YukAkisi
            ' then uses the same slice index. The number of slices is the count of v samples in
            ' the selected analyser profile, so an empty profile runs no solve.
            newtonRaphson(zamandilimi, Vbase, sbase)


            YukAkisi(zamandilimi)


        Next
    End Sub

End Class
End Namespace
