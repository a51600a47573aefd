Imports EnhProfil

Public Class EnhProfilTests
    ''' <summary>
    ''' The state-change equation of the conductor: the same temperature and load as the reference
    ''' state give back the reference tension, and a hotter state slackens the conductor.
    ''' </summary>
    <Fact>
    Public Sub CalcTn_KeepsTheReferenceStateAndSlackensWhenHotter()
        Dim liste As New EnhMontajListesi
        Dim ayni As Double = liste.calcTn(8.0, -5.0, 0.0035, -5.0, 0.0035, 200.0, 7700.0, 1.0, 0.0000189)
        Dim sicak As Double = liste.calcTn(8.0, -5.0, 0.0035, 40.0, 0.0035, 200.0, 7700.0, 1.0, 0.0000189)
        Assert.Equal(8.0, ayni, 9)
        Assert.InRange(sicak, 5.0, 5.2)
    End Sub
End Class
