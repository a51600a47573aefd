Imports Planlama

Public Class PlanlamaTests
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
End Class
