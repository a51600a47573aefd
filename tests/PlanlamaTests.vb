Imports Planlama

Public Class PlanlamaTests
    ''' <summary>
    ''' A carrier pole whose two lines meet at 60 degrees, with a 3x70 aerial conductor, gets the
    ''' large fitting pair (the angle rule), not the small set, when the over-50 switch is off.
    ''' </summary>
    <Fact>
    Public Sub LowVoltageInsulators_SharpCarrierPoleWithLargeConductor_GetsThePair()
        classplanlama.diregebagli_acilar.Clear()
        classplanlama.diregebagli_acilar.AddRange({"0", "60"})
        classplanlama.aer50uzeriK1 = 0
        Try
            Dim kayit As String = "A;1;0;800;1;0;" & Localization.UiStrings.BkF & " 3x70+54;40;10;0"
            Dim etiket = Direk_travers_tipleri.getAgIzolator(Nothing, "", New List(Of String) From {kayit}, direktasimatip.TASIYICI_DIREK)
            Assert.Contains(Localization.UiStrings.Lq, etiket)
        Finally
            classplanlama.aer50uzeriK1 = 1
        End Try
    End Sub

    ''' <summary>
    ''' The low-voltage iron crossarm of a pole with a single attached conductor (an end pole) is
    ''' sized without reading a second conductor: span 30 and a straight run give 50, raised to the
    ''' end-pole minimum of 100.
    ''' </summary>
    <Fact>
    Public Sub IronLowVoltageCrossarm_EndPoleWithOneConductor()
        classplanlama.direge_bagli_iletkenlist.Clear()
        classplanlama.direge_bagli_iletkenlist.Add(New PolyLineObj())
        Try
            Dim travers = Direk_travers_tipleri.Get_AG_Travers_tasiyici("", Localization.UiStrings.JJ, False, False, direktasimatip.baslangic, False, 0, 0, 30, 180, 2, "")
            Assert.Equal(Localization.UiStrings.Bko & "2" & Localization.UiStrings.Bkq & "100", travers)
        Finally
            classplanlama.direge_bagli_iletkenlist.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' A carrier pole on a corner takes twice the stronger side's tension times the cosine of half
    ''' the angle between the two sides (records: name;X;Y;tension;count;angle;...).
    ''' </summary>
    <Fact>
    Public Sub CornerCarrierResultant_UsesStrongerSideAndHalfAngle()
        ' The records are read with the current culture's number format.
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        classplanlama.diregebagli_acilar.Clear()
        classplanlama.diregebagli_acilar.AddRange({"0", "120"})
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Clear()
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Add("A;1;0;1000;1;0")
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Add("B;-0.5;0.8660254037844386;600;1;120")

        Dim resultant = Direk_travers_tipleri.Get_Bileske_Cer_kosede_tasiyici()

        Assert.Equal(1000.0, resultant, 6)
        Assert.Equal(New Vector(0, 1000, 0), classplanlama.vectorList(0))
        Assert.Equal(New Vector(120, 600, 0), classplanlama.vectorList(1))
    End Sub

    ''' <summary>
    ''' A dead-end pole carries the sum of the positive tensions; the directions of those
    ''' conductors (not weighted by tension) give the resultant's direction. A slack conductor
    ''' (tension 0) adds nothing.
    ''' </summary>
    <Fact>
    Public Sub DeadEndPole_SumsPositiveTensionsAndTheirDirections()
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        classplanlama.diregebagli_acilar.Clear()
        classplanlama.diregebagli_acilar.Add("0")
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Clear()
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Add("A;1;0;800;1;0")
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Add("B;0;1;450;1;90")
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Add("C;-1;0;0;1;180")

        Dim cer = Direk_travers_tipleri.get_cer_nihayet()

        Assert.Equal(1250.0, cer, 6)
        Assert.Equal(New Vector(1, 1, 0), classplanlama.BileskeVecHam)
        Assert.Equal(Math.Sqrt(0.5), classplanlama.BileskeVec.X, 9)
        Assert.Equal(New Vector(0, 1250, 0), classplanlama.vectorList.Single())
    End Sub

    ''' <summary>
    ''' On a line pole the wind load is the mean of the two sides' conductor wind loads (field 8),
    ''' each side summing its conductors; a pole with a single direction carries none.
    ''' </summary>
    <Fact>
    Public Sub LinePoleWind_IsTheMeanOfBothSides()
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        classplanlama.diregebagli_acilar.Clear()
        classplanlama.diregebagli_acilar.AddRange({"0", "180"})
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Clear()
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Add("A;1;0;800;1;0;K;40;21.12")
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Add("N;1;0;300;1;0;K;40;10")
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Add("A;-1;0;800;1;180;K;50;26.4")

        Assert.Equal((31.12 + 26.4) / 2, Direk_travers_tipleri.Get_cer_ruzgar_yuku(), 9)
        Assert.Equal(New Vector(180, (31.12 + 26.4) / 2, 0), classplanlama.vectorList(1))

        classplanlama.diregebagli_acilar.RemoveAt(1)
        Assert.Equal(0.0, Direk_travers_tipleri.Get_cer_ruzgar_yuku())
    End Sub

    ''' <summary>
    ''' A corner stopper pole shows the strongest side's pull at that side's angle and the other
    ''' side's pull at the other angle, also when another side carries the largest wind and when
    ''' two conductors leave on the same side.
    ''' </summary>
    <Fact>
    Public Sub CornerStopper_ShowsEachSidesPullAtItsOwnAngle()
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        classplanlama.diregebagli_acilar.Clear()
        classplanlama.diregebagli_acilar.AddRange({"0", "90"})
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Clear()
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Add("A;1;0;1000;1;0")
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Add("B;0;1;300;1;90")
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Add("C;0;1;200;1;90")
        classplanlama.cer_ruzgar_kuvvetleri.Clear()
        classplanlama.cer_ruzgar_kuvvetleri.AddRange({"1000|10|0", "300|50|90", "200|20|90"})

        Direk_travers_tipleri.Get_kosede_durdurucu_cer_bileske("", True, True, False)

        Assert.Equal(0.0, classplanlama.vectorList(0).X)
        Assert.Equal(1000.0, classplanlama.vectorList(0).Y, 6)
        Assert.Equal(90.0, classplanlama.vectorList(1).X)
        Assert.Equal(500.0, classplanlama.vectorList(1).Y, 6)
    End Sub

    ''' <summary>
    ''' A branched corner pole whose conductors are all slack (tension 0) has no pull: the result
    ''' is zero, not an error.
    ''' </summary>
    <Fact>
    Public Sub BranchedCornerPole_WithSlackConductors_HasNoPull()
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        classplanlama.diregebagli_acilar.Clear()
        classplanlama.diregebagli_acilar.AddRange({"0", "90", "180"})
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Clear()
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Add("A;1;0;0;1;0")
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Add("B;0;1;0;1;90")
        classplanlama.diregebagli_iletken_aci_ve_cerleri.Add("C;-1;0;0;1;180")

        Assert.Equal(New Vector(0, 0, 0), Direk_travers_tipleri.Get_cer_bileske_tevzi(""))
    End Sub

    ''' <summary>
    ''' A computed overhead conductor carries its line capacitance: 0.0242 / log10(GMD / r) uF per
    ''' km, here 10.5 mm wire at 20 cm flat spacing over 1000 m, about 0.0144 uF.
    ''' </summary>
    <Fact>
    Public Sub ComputedConductor_KeepsItsCapacitance()
        Dim kablo = classplanlama.GetDirenc_r_x_c("A|" & Localization.UiStrings.Iletken67, 1000, True, 20, True)
        Assert.Equal(0.0144, kablo.Kapasitans.X, 4)
    End Sub
End Class
