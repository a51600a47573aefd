Imports galneza

Public Class GalnezaTests
    ''' <summary>
    ''' The load flow's conductor parameters: R = L / (κ·A) with κ 56 for copper and 35 for
    ''' aluminium, and XL = 2π·50·4.6e-4·log10(GMD / r)·L/1000, where GMD is the spacing for the
    ''' triangle layout and spacing·2^(1/3) for the flat one.
    ''' </summary>
    <Fact>
    Public Sub GetDirenc_ResistanceFromSectionAndReactanceFromSpacing()
        Dim pa As New PowerAnaliz
        Dim r, xl, xc As Double
        pa.GetDirenc(IletkenType.Steel_Aluminyum_Kablo, 1000, False, 10, False, r, xl, xc)
        Assert.Equal(0.420267, r, 6)
        Assert.Equal(0.271516, xl, 6)
        pa.GetDirenc(IletkenType.Steel_Aluminyum_Kablo, 1000, True, 10, True, r, xl, xc)
        Assert.Equal(0.672427, r, 6)
        Assert.Equal(0.286017, xl, 6)
    End Sub
End Class
