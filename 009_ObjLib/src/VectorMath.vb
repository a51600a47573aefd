''' <summary>
''' Rotation of a point about an axis through the origin.
''' </summary>
Public Module VectorMath

    ''' <summary>
    ''' Rotates Pt about the axis Eksen by Aci radians, counter-clockwise when looking against
    ''' Eksen (Rodrigues' formula). Eksen must be unit length or the result is scaled. Example:
    ''' (1,0,0) about (0,0,1) by π/2 gives (0,1,0).
    ''' </summary>
    Public Function RotateAboutAxis(ByVal Pt As Vector, ByVal Eksen As Vector, ByVal Aci As Double) As Vector
        Dim sn As Double = Math.Sin(Aci)
        Dim cs As Double = Math.Cos(Aci)
        Dim d As Double = Eksen.X * Pt.X + Eksen.Y * Pt.Y + Eksen.Z * Pt.Z

        Return New Vector(Eksen.X * d + (Pt.X * (Eksen.Y * Eksen.Y + Eksen.Z * Eksen.Z) - Eksen.X * (Eksen.Y * Pt.Y + Eksen.Z * Pt.Z)) * cs + (-Eksen.Z * Pt.Y + Eksen.Y * Pt.Z) * sn,
                          Eksen.Y * d + (Pt.Y * (Eksen.X * Eksen.X + Eksen.Z * Eksen.Z) - Eksen.Y * (Eksen.X * Pt.X + Eksen.Z * Pt.Z)) * cs + (Eksen.Z * Pt.X - Eksen.X * Pt.Z) * sn,
                          Eksen.Z * d + (Pt.Z * (Eksen.X * Eksen.X + Eksen.Y * Eksen.Y) - Eksen.Z * (Eksen.X * Pt.X + Eksen.Y * Pt.Y)) * cs + (-Eksen.Y * Pt.X + Eksen.X * Pt.Y) * sn)
    End Function

End Module
