''' <summary>
''' A 3x3 matrix given row by row; Matrix3 * Vector is the usual matrix-vector product.
''' </summary>
Public Structure Matrix3
    Public M11, M12, M13 As Double
    Public M21, M22, M23 As Double
    Public M31, M32, M33 As Double

    Public Sub New(m11 As Double, m12 As Double, m13 As Double, m21 As Double, m22 As Double, m23 As Double, m31 As Double, m32 As Double, m33 As Double)
        Me.M11 = m11 : Me.M12 = m12 : Me.M13 = m13
        Me.M21 = m21 : Me.M22 = m22 : Me.M23 = m23
        Me.M31 = m31 : Me.M32 = m32 : Me.M33 = m33
    End Sub

    Public Shared Operator *(m As Matrix3, v As Vector) As Vector
        Return New Vector(m.M11 * v.X + m.M12 * v.Y + m.M13 * v.Z, m.M21 * v.X + m.M22 * v.Y + m.M23 * v.Z, m.M31 * v.X + m.M32 * v.Y + m.M33 * v.Z)
    End Operator
End Structure
