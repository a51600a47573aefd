Partial Public Structure Vector
    ''' <summary>
    ''' Returns this vector turned by Aci radians about an axis through the origin (right-hand rule,
    ''' Rodrigues' formula). The axis need not be of unit length.
    ''' </summary>
    Public Function RotateAbout(ByVal Eksen As Vector, ByVal Aci As Double) As Vector
        Dim k As Vector = Eksen.norm()
        Dim cosA As Double = Math.Cos(Aci)
        Dim sinA As Double = Math.Sin(Aci)
        Return Me * cosA + k.crossProduct(k, Me) * sinA + k * ((k * Me) * (1 - cosA))
    End Function
End Structure
