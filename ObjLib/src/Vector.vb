Imports System.Math

''' <summary>
''' Value type: assigning or passing a Vector copies all three components, so changing a copy leaves
''' the original alone.
''' </summary>
<Serializable()> Public Structure Vector
    Public X As Double
    Public Y As Double
    Public Z As Double

    Sub New(ByVal xx As Double, ByVal yy As Double, Optional ByVal zz As Double = 0)
        X = xx
        Y = yy
        Z = zz
    End Sub
    ''' <summary>
    ''' The names the ENH reader reads a point converted to WGS 84 by (decimal degrees: X longitude,
    ''' Y latitude) and puts its elevation back under (Z); they hold nothing of their own.
    ''' </summary>
    Public ReadOnly Property nDD_MapX As Double
        Get
            Return X
        End Get
    End Property
    Public ReadOnly Property nDD_MapY As Double
        Get
            Return Y
        End Get
    End Property
    Public Property yukseklik As Double
        Get
            Return Z
        End Get
        Set(ByVal value As Double)
            Z = value
        End Set
    End Property
    Public Shared Operator -(ByVal vector1 As Vector, ByVal vector2 As Vector) As Vector
        Return New Vector(vector1.X - vector2.X, vector1.Y - vector2.Y, vector1.Z - vector2.Z)
    End Operator

    Public Shared Operator *(ByVal vector1 As Vector, ByVal scalar As Double) As Vector
        Return New Vector(vector1.X * scalar, vector1.Y * scalar, vector1.Z * scalar)
    End Operator

    Public Shared Operator *(ByVal vector1 As Vector, ByVal vector2 As Vector) As Double
        Return (vector1.X * vector2.X + vector1.Y * vector2.Y + vector1.Z * vector2.Z)
    End Operator

    Public Shared Operator *(ByVal scalar As Double, ByVal vector1 As Vector) As Vector
        Return New Vector(vector1.X * scalar, vector1.Y * scalar, vector1.Z * scalar)
    End Operator

    Public Shared Operator +(ByVal vector1 As Vector, ByVal vector2 As Vector) As Vector
        Return New Vector(vector1.X + vector2.X, vector1.Y + vector2.Y, vector1.Z + vector2.Z)
    End Operator

    Public Shared Operator /(ByVal vector1 As Vector, ByVal scalar As Double) As Vector
        Return New Vector(vector1.X / scalar, vector1.Y / scalar, vector1.Z / scalar)
    End Operator

    ''' <summary>
    ''' Divides component by component. If any component of vector2 is zero, the result is the
    ''' default (0,0,0), not infinity or an exception.
    ''' </summary>
    Public Shared Operator /(ByVal vector1 As Vector, ByVal vector2 As Vector) As Vector
        Dim vec As Vector
        If vector2.X <> 0 And vector2.Y <> 0 And vector2.Z <> 0 Then
            vec = New Vector(vector1.X / vector2.X, vector1.Y / vector2.Y, vector1.Z / vector2.Z)
        End If
        Return vec
    End Operator
    ''' <summary>
    ''' Returns the unit vector, e.g. (3,4,0) gives (0.6,0.8,0). A zero-length vector returns
    ''' (0,0,0) rather than NaN.
    ''' </summary>
    Public Function norm() As Vector
        Dim n As Double = Sqrt(X * X + Y * Y + Z * Z)

        If n <= 0.0 Then
            Return New Vector(0, 0, 0)
        Else
            Return New Vector(X / n, Y / n, Z / n)
        End If

    End Function
    ''' <summary>
    ''' Returns the same length as Lenght; neither one normalizes.
    ''' </summary>
    Public Function norm2() As Double
        Return Sqrt(X * X + Y * Y + Z * Z)
    End Function
    Public Function Lenght() As Double
        Return Sqrt(X * X + Y * Y + Z * Z)
    End Function
    Public Function Dist(ByVal v As Vector) As Double
        Return (v - Me).Lenght
    End Function

    ''' <summary>
    ''' Reads only its arguments and never the instance, so any Vector can be used to call it.
    ''' </summary>
    Public Function dot_product(ByVal v1 As Vector, ByVal v2 As Vector) As Double
        Return v1.X * v2.X + v1.Y * v2.Y + v1.Z * v2.Z
    End Function
    Public Function crossProduct(ByVal v1 As Vector, ByVal v2 As Vector) As Vector
        Dim vector As New Vector
        vector.X = v1.Y * v2.Z - v1.Z * v2.Y
        vector.Y = v1.Z * v2.X - v1.X * v2.Z
        vector.Z = v1.X * v2.Y - v1.Y * v2.X
        Return vector
    End Function
    ''' <summary>
    ''' Z component of the cross product of the XY parts, e.g. (1,0,z)x(0,1,z) = 1; the sign gives
    ''' the turning direction.
    ''' </summary>
    Public Function Cross(ByVal v1 As Vector, ByVal v2 As Vector) As Double
        Return (v1.X * v2.Y - v1.Y * v2.X)
    End Function

    ''' <summary>
    ''' Parses with Double.TryParse under the current culture, so "1,5" and "1.5" are read
    ''' differently by locale. Returns False when value is not a number.
    ''' </summary>
    Function toDouble(ByVal value As String, ByRef Out As Decimal) As Boolean

        Dim d As Double
        If Double.TryParse(value, d) AndAlso Abs(d) < CDbl(Decimal.MaxValue) Then
            Out = CDec(d)
            Return True
        Else
            Return False
        End If

    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Transforms a vector from ProjectView to the world coordinate set.
    'The result depends on the current modelview matrix M.In formulas:
    'Result.x=Vector.x * M[0] + Vector.y * M[4] + Vector.z * M[8] + M[12]
    'Result.y = Vector.x * M[1] + Vector.y * M[5] + Vector.z * M[9] + M[13]
    'Result.z = Vector.x * M[2] + Vector.y * M[6] + Vector.z * M[10] + M[14]
    'Hence, we transform the vector only by the upper three lines of the
    'matrix. But since usually we are working with unit vectors, a
    'normalization of the result is adequate, so the result has to be
    'normalized afterwards!
    Public Function ToWorld(ByVal Pt As Vector, ByVal ViewMatrix() As Single) As Vector

        ' ViewMatrix needs at least 15 elements, read column-major with the translation at 12-14;
        ' the result is not normalized here.
        Return New Vector(Pt.X * ViewMatrix(0) + Pt.Y * ViewMatrix(4) + Pt.Z * ViewMatrix(8), Pt.X * ViewMatrix(1) + Pt.Y * ViewMatrix(5) + Pt.Z * ViewMatrix(9), Pt.X * ViewMatrix(2) + Pt.Y * ViewMatrix(6) + Pt.Z * ViewMatrix(10)) + New Vector(ViewMatrix(12), ViewMatrix(13), ViewMatrix(14))

    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' this function lets us detect the intecction beetween a line or a ray
    ' and a triagle. t output the intecrpolation factors are given
    Public Function TriIntersect(ByVal RayStart As Vector, ByVal RayDir As Vector, ByVal v0 As Vector, ByVal v1 As Vector, ByVal v2 As Vector, ByRef Dist As Double, ByRef uvVector As Vector) As Boolean

        ' Dist is measured in multiples of RayDir's length, so it is a true distance only when
        ' RayDir is a unit vector.
        Dim Edge1 As Vector
        Dim Edge2 As Vector
        Dim PVec As Vector
        Dim Det As Double
        Dim Inv_Det As Double
        Dim TVec As Vector
        'Find the edge created from the vertices
        Edge1 = v1 - v0
        Edge2 = v2 - v0

        'Now we begin the calculations to get the determinant
        'First, get the cross product of the ray and an edge
        PVec = RayDir.crossProduct(RayDir, Edge2)

        'Now get the dot product of the calculated PVec and first edge
        Det = Edge1.dot_product(Edge1, PVec)

        ' A negative determinant is rejected as well as a near-zero one, so only triangles facing
        ' against the ray can register a hit.
        If (Det < 0.000000001) Then Return False

        'Next, calculate an intermediate value 1/Det for later use
        Inv_Det = 1.0 / Det

        'Find the distance from v0 to the rayOrigin
        TVec = RayStart - v0

        'X = barycentric X
        Dim X As Double
        'baryY = barycentric Y
        Dim baryY As Double

        X = TVec.dot_product(TVec, PVec) * Inv_Det
        If X < 0.0 Or X > 1.0 Then Return False

        'Prepare to get the V coordinate
        PVec = TVec.crossProduct(TVec, Edge1)

        baryY = RayDir.dot_product(RayDir, PVec) * Inv_Det
        If baryY < 0.0 Or X + baryY > 1.0 Then Return False

        'Calculate the distance
        Dist = Edge2.dot_product(Edge2, PVec) * Inv_Det

        uvVector = New Vector(X, baryY, 1 - X - baryY)
        Return True
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' this function calculate the normal of a tri given its 3 vertices
    Public Function CalcNormal(ByVal v1 As Vector, ByVal v2 As Vector, ByVal v3 As Vector) As Vector
        Dim vectNorm As Vector
        ' The operand order fixes the direction, e.g. v1=(1,0,0), v2=(0,0,0), v3=(0,1,0) gives
        ' (0,0,-1).
        vectNorm = vectNorm.crossProduct((v3 - v2), (v1 - v2))
        ' Collinear or repeated vertices give zero length; (0,0,0) is returned for them.
        If vectNorm.Lenght = 0 Then
            Return New Vector(0, 0, 0)
        Else
            Return vectNorm.norm
        End If
    End Function
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' questa funzione calcola il vettore normale ad uin poligono (deve essere planare)
    ' Retturn the normal to a poligon with the (planar ) vertexes
    Public Function CalcNormalPolygon(ByVal Points As ArrayList) As Vector
        ' Elements are read late-bound and must expose X, Y and Z. For the same point order, this
        ' gives the opposite sign to the Vector() overload. An empty list returns (0,0,0).
        Dim vectNorm As New Vector
        Dim NextInd As Integer
        For ind As Integer = 0 To Points.Count - 1
            NextInd = ind + 1
            If ind = Points.Count - 1 Then NextInd = 0
            vectNorm.X = vectNorm.X + (Points(ind).Y + Points(NextInd).Y) * (Points(ind).Z - Points(NextInd).Z)
            vectNorm.Y = vectNorm.Y + (Points(ind).Z + Points(NextInd).Z) * (Points(ind).X - Points(NextInd).X)
            vectNorm.Z = vectNorm.Z + (Points(ind).X + Points(NextInd).X) * (Points(ind).Y - Points(NextInd).Y)
        Next
        Return vectNorm.norm

    End Function

    Public Function CalcNormalPolygon(ByVal Points() As Vector) As Vector
        Dim vectNorm As New Vector
        Dim NextInd As Integer
        ' The last point pairs with the first to close the loop. Fewer than three distinct points
        ' give (0,0,0).
        For ind As Integer = 0 To Points.Count - 1
            NextInd = ind + 1
            If ind = Points.Count - 1 Then NextInd = 0
            vectNorm.X += (Points(ind).Z + Points(NextInd).Z) * (Points(ind).Y - Points(NextInd).Y)
            vectNorm.Y += (Points(ind).X + Points(NextInd).X) * (Points(ind).Z - Points(NextInd).Z)
            vectNorm.Z += (Points(ind).Y + Points(NextInd).Y) * (Points(ind).X - Points(NextInd).X)
        Next
        Return vectNorm.norm

    End Function

    'Restituisce il vettore normale ad un poligono in base ad una lista di vettori passati
    Public Function CalcNormalPolygonVec(ByVal Points As List(Of Vector)) As Vector
        ' Lists of more than 300 points skip the sum and return +Z as is.
        If Points.Count > 300 Then Return New Vector(0, 0, 1)
        Dim vectNorm As New Vector
        Dim NextInd As Integer
        For ind As Integer = 0 To Points.Count - 1
            NextInd = ind + 1
            If ind = Points.Count - 1 Then NextInd = 0
            vectNorm.X += (Points(ind).Z + Points(NextInd).Z) * (Points(ind).Y - Points(NextInd).Y)
            vectNorm.Y += (Points(ind).X + Points(NextInd).X) * (Points(ind).Z - Points(NextInd).Z)
            vectNorm.Z += (Points(ind).Y + Points(NextInd).Y) * (Points(ind).X - Points(NextInd).X)
        Next
        Return vectNorm.norm
    End Function

    ''' <summary>
    ''' Only Z can be non-zero, so the result is (0,0,1), (0,0,-1) or zero. Square
    ''' (0,0),(1,0),(1,1),(0,1) sums to 2 and gives (0,0,1).
    ''' </summary>
    Public Function CalcNormalPolygon(ByVal Points() As PointF) As Vector
        Dim vectNorm As New Vector
        Dim NextInd As Integer
        For ind As Integer = 0 To Points.Count - 1
            NextInd = ind + 1
            If ind = Points.Count - 1 Then NextInd = 0
            vectNorm.X += 0.0F * (Points(ind).Y - Points(NextInd).Y)
            vectNorm.Y += (Points(ind).X + Points(NextInd).X) * 0.0F
            vectNorm.Z += (Points(ind).Y + Points(NextInd).Y) * (Points(ind).X - Points(NextInd).X)
        Next
        Return vectNorm.norm

    End Function

    Public Overrides Function ToString() As String
        ' The & operator formats with the current culture, so the decimal separator depends on
        ' locale.
        Return Math.Round(X, 4) & Space(4) & Math.Round(Y, 4) & Space(4) & Math.Round(Z, 4)
    End Function

End Structure
