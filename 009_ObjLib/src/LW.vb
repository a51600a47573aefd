''' <summary>
''' On-screen stroke thickness of an entity from its line weight.
''' </summary>
Public Module LW

    ''' <summary>
    ''' ByLayer and ByBlock take the layer's thickness. Any other weight is converted the way
    ''' Layers.LineKalinlikAyarla converts a layer's weight, Default1 included.
    ''' </summary>
    Public Sub ChangeEntityLW(ByVal ent As Entity, ByVal lay As Layers, ByVal lineweight1 As Integer)
        If lineweight1 = LineWeight.ByLayer OrElse lineweight1 = LineWeight.ByBlock Then
            ent.kalinlik = lay.Kalinlik
        Else
            Dim olcu As New Layers
            olcu.LineKalinlikAyarla(lineweight1)
            ent.kalinlik = olcu.Kalinlik
        End If
    End Sub

End Module
