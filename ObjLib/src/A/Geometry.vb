' Builds smooth 3-D point sequences from control points and defines angle constants. BSplineCurve
' blends all control points with weights from BasisFunctions. CubicSplineCurve evaluates
' per-segment cubics, which SplineCoefficients derives by solving for interior second derivatives
' with SolveTridiagonal. Both return UBound(Points)*Segments+1 samples, the first and last pinned
' to the first and last control points.
Imports ObjLib
Namespace Global.A
Friend Module Geometry
    Public Const DegToRad As Double = 2 * Math.PI / 360 ' Converts Degrees to Radians...
    Public Const RadToDeg As Double = 180 / Math.PI ' Converts Radians to Degrees...
    ''' <summary>
    ''' One degree is 10/9 of a gradian.
    ''' </summary>
    Public Const DegToGrad As Double = 1 / 0.9
    Public Const GradToDeg As Double = 0.9
    Public Const HalfPi As Double = Math.PI / 2
    Public Const Pi As Double = Math.PI
    Public Const ThreeHalfPi As Double = 1.5 * Math.PI
    Public Const TwoPi As Double = 2 * Math.PI

    ''' <summary>
    ''' Segments is the number of samples per control-point interval, so 4 points with Segments 10
    ''' give 31 samples.
    ''' </summary>
    Public Function BSplineCurve(ByVal Points() As Vector, ByVal Order As Integer, ByVal Segments As Integer) As Vector()
        Dim Result(UBound(Points) * Segments) As Vector
        Dim LastPoint As Long = UBound(Points)
        Dim LastResult As Long = UBound(Result)
        Dim I, J As Long
        Dim Range, U As Double
        Dim Tolerance As Double = 0.0000001

        ' Range is the last knot value that BasisFunctions builds. With 4 points and Order 3,
        ' Range is 2, and sample 15 of 30 gets U = 15/30*2 = 1.
        Range = LastPoint - Order + 2
        Result(0).X = Points(0).X
        Result(0).Y = Points(0).Y
        Result(0).Z = Points(0).Z
        For I = 1 To LastResult - 1
            U = I / LastResult * Range
            ' At the last knot no basis span contains U and every weight would be zero, so the
            ' last control point is copied instead; the tolerance catches rounding.
            If Math.Abs(U - Range) <= Tolerance Then
                Result(I).X = Points(LastPoint).X
                Result(I).Y = Points(LastPoint).Y
                Result(I).Z = Points(LastPoint).Z
            Else
                Dim Weights() As Double = BasisFunctions(LastPoint, U, Order)
                Result(I).X = 0
                Result(I).Y = 0
                Result(I).Z = 0
                For J = 0 To LastPoint
                    Result(I).X = Result(I).X + Weights(J) * Points(J).X
                    Result(I).Y = Result(I).Y + Weights(J) * Points(J).Y
                    Result(I).Z = Result(I).Z + Weights(J) * Points(J).Z
                Next
            End If
        Next
        ' The final sample is copied rather than evaluated, because U would equal Range there.
        Result(LastResult).X = Points(LastPoint).X
        Result(LastResult).Y = Points(LastPoint).Y
        Result(LastResult).Z = Points(LastPoint).Z

        Return Result
    End Function

    ''' <summary>
    ''' Interpolates every point, placing the points evenly on a parameter that runs from 0 to 1.
    ''' </summary>
    Public Function CubicSplineCurve(ByVal Points() As Vector, ByVal Segments As Integer) As Vector()
        Dim Result(UBound(Points) * Segments) As Vector
        Dim LastPoint As Long = UBound(Points)
        Dim LastResult As Long = UBound(Result)
        Dim I, Index As Long
        Dim Start, T As Double
        ' Coefficients(k, s) is the T^(k-1) term of segment s, with segments numbered from 1.
        Dim Coefficients(,) As Vector = SplineCoefficients(Points, LastPoint + 1)

        Result(0).X = Points(0).X
        Result(0).Y = Points(0).Y
        Result(0).Z = Points(0).Z
        For I = 1 To LastResult - 1
            Dim Fraction As Double = I / LastResult
            ' Finds the 1-based segment that holds Fraction, clamped at the end. With 3 points,
            ' Segments 4 and I=5: Fraction is 0.625, Index is Int(1.25)+1 = 2, Start is 0.5 and T
            ' is 0.125.
            Index = CLng(Int(Fraction * LastPoint) + 1)
            If Index > LastPoint Then Index = LastPoint

            Start = (Index - 1) / LastPoint
            ' T stays in the 0-to-1 parameter units that the coefficients were built with; it is
            ' not rescaled per segment.
            T = Fraction - Start
            Result(I).X = Coefficients(4, Index).X * T ^ 3 + Coefficients(3, Index).X * T ^ 2 + Coefficients(2, Index).X * T + Coefficients(1, Index).X
            Result(I).Y = Coefficients(4, Index).Y * T ^ 3 + Coefficients(3, Index).Y * T ^ 2 + Coefficients(2, Index).Y * T + Coefficients(1, Index).Y
            Result(I).Z = Coefficients(4, Index).Z * T ^ 3 + Coefficients(3, Index).Z * T ^ 2 + Coefficients(2, Index).Z * T + Coefficients(1, Index).Z
        Next
        Result(LastResult).X = Points(LastPoint).X
        Result(LastResult).Y = Points(LastPoint).Y
        Result(LastResult).Z = Points(LastPoint).Z
        Return Result
    End Function

    ''' <summary>
    ''' Count is the number of points. Solves M(i-1) + 4M(i) + M(i+1) = 6(second
    ''' difference)/Spacing^2 for the interior second derivatives M, then turns each interval into a
    ''' cubic. With two points the system is empty, every M stays zero, and the segment is a
    ''' straight line.
    ''' </summary>
    Public Function SplineCoefficients(ByVal Points() As Vector, ByVal Count As Long) As Vector(,)
        Dim I As Long
        Dim Spacing As Double
        Dim Moments(Count) As Vector
        Dim RightSide(Count) As Vector
        Dim Coefficients(4, Count) As Vector
        Dim Lower(Count) As Double
        Dim Diagonal(Count) As Double
        Dim Upper(Count) As Double

        Spacing = 1 / (Count - 1)
        For I = 1 To Count - 2
            Lower(I) = 1
            Diagonal(I) = 4
            Upper(I) = 1
        Next
        For I = 1 To Count - 2
            RightSide(I).X = 6 * (Points(I + 1).X - 2 * Points(I).X + Points(I - 1).X) / Spacing / Spacing
            RightSide(I).Y = 6 * (Points(I + 1).Y - 2 * Points(I).Y + Points(I - 1).Y) / Spacing / Spacing
            RightSide(I).Z = 6 * (Points(I + 1).Z - 2 * Points(I).Z + Points(I - 1).Z) / Spacing / Spacing
        Next
        ' Fills Moments(1..Count-2) through the shared array, so the return value is not needed.
        SolveTridiagonal(Lower, Diagonal, Upper, RightSide, Moments, Count - 2)

        ' Shifts the moments up one slot so that Moments(i) belongs to Points(i-1). Working from
        ' the top down copies each value before it is overwritten.
        For I = 1 To Count - 2
            Moments(Count - I).X = Moments(Count - 1 - I).X
            Moments(Count - I).Y = Moments(Count - 1 - I).Y
            Moments(Count - I).Z = Moments(Count - 1 - I).Z
        Next
        ' Zero curvature at both ends gives the natural-spline end condition.
        Moments(1).X = 0
        Moments(Count).X = 0

        Moments(1).Y = 0
        Moments(Count).Y = 0

        Moments(1).Z = 0
        Moments(Count).Z = 0
        For I = 1 To Count - 1
            Coefficients(4, I).X = (Moments(I + 1).X - Moments(I).X) / 6 / Spacing
            Coefficients(4, I).Y = (Moments(I + 1).Y - Moments(I).Y) / 6 / Spacing
            Coefficients(4, I).Z = (Moments(I + 1).Z - Moments(I).Z) / 6 / Spacing
            Coefficients(3, I).X = Moments(I).X / 2
            Coefficients(3, I).Y = Moments(I).Y / 2
            Coefficients(3, I).Z = Moments(I).Z / 2
            Coefficients(2, I).X = (Points(I).X - Points(I - 1).X) / Spacing - (2 * Moments(I).X + Moments(I + 1).X) * Spacing / 6
            Coefficients(2, I).Y = (Points(I).Y - Points(I - 1).Y) / Spacing - (2 * Moments(I).Y + Moments(I + 1).Y) * Spacing / 6
            Coefficients(2, I).Z = (Points(I).Z - Points(I - 1).Z) / Spacing - (2 * Moments(I).Z + Moments(I + 1).Z) * Spacing / 6
            Coefficients(1, I).X = Points(I - 1).X
            Coefficients(1, I).Y = Points(I - 1).Y
            Coefficients(1, I).Z = Points(I - 1).Z
        Next
        Return Coefficients
    End Function

    ''' <summary>
    ''' Runs the Thomas algorithm over rows 1..N and writes the result into the caller's Solution
    ''' array. A zero pivot stops early and leaves Solution partly filled; a runtime error makes the
    ''' function return Nothing.
    ''' </summary>
    Public Function SolveTridiagonal(ByVal Lower() As Double, ByVal Diagonal() As Double, ByVal Upper() As Double, ByVal RightSide() As Vector, ByVal Solution() As Vector, ByVal N As Long) As Vector()
        On Error GoTo ErrorHandler
        Dim I As Long
        Dim Pivot As Double
        Dim Factors(N) As Double

        If Diagonal(1) = 0 Then
            Return Solution
        End If

        Pivot = Diagonal(1)

        Solution(1).X = RightSide(1).X / Pivot
        Solution(1).Y = RightSide(1).Y / Pivot
        Solution(1).Z = RightSide(1).Z / Pivot

        For I = 2 To N
            ' This multiplier is kept for back substitution.
            Factors(I) = Upper(I - 1) / Pivot
            Pivot = Diagonal(I) - Lower(I) * Factors(I)
            If Pivot = 0 Then
                Return Solution
            End If
            Solution(I).X = (RightSide(I).X - Lower(I) * Solution(I - 1).X) / Pivot
            Solution(I).Y = (RightSide(I).Y - Lower(I) * Solution(I - 1).Y) / Pivot
            Solution(I).Z = (RightSide(I).Z - Lower(I) * Solution(I - 1).Z) / Pivot
        Next

        For I = N - 1 To 1 Step -1
            Solution(I).X = Solution(I).X - Factors(I + 1) * Solution(I + 1).X
            Solution(I).Y = Solution(I).Y - Factors(I + 1) * Solution(I + 1).Y
            Solution(I).Z = Solution(I).Z - Factors(I + 1) * Solution(I + 1).Z
        Next
        Return Solution
ErrorHandler:
    End Function

    ''' <summary>
    ''' Returns one weight per control point for U using Cox-de Boor recursion up to Order. Any 0/0
    ''' term counts as zero.
    ''' </summary>
    Private Function BasisFunctions(ByVal LastIndex As Long, ByVal U As Double, ByVal Order As Long) As Double()
        Dim I, Level As Long
        Dim Left, Right, LeftSpan, RightSpan, LeftValue, RightValue As Double
        Dim Result(LastIndex + 1) As Double
        Dim Basis(LastIndex + 1) As Object
        Dim Knots(LastIndex + Order + 1) As Double

        ' The knot sequence for LastIndex 3 and Order 3 is 0,0,0,1,2,2,2,2.
        For I = 0 To LastIndex + Order + 1
            If I < Order Then
                Knots(I) = 0
            End If
            If I >= Order And I <= LastIndex Then
                Knots(I) = I - Order + 1
            End If
            If I > LastIndex Then
                Knots(I) = LastIndex - Order + 2
            End If
        Next
        ' The weight is 1 only on the half-open span [Knots(I), Knots(I+1)) that holds U.
        For I = 0 To LastIndex
            Basis(I) = 0.0
            If U >= Knots(I) And U < Knots(I + 1) Then Basis(I) = 1.0
            If Knots(I) = 0 And Knots(I + 1) = 0 Then Basis(I) = 0.0
        Next
        For Level = 2 To Order
            For I = 0 To LastIndex
                LeftValue = CDbl((U - Knots(I)) * Basis(I))
                LeftSpan = Knots(I + Level - 1) - Knots(I)
                If LeftSpan = 0 Then
                    Left = 0
                Else
                    Left = LeftValue / LeftSpan
                End If
                RightValue = CDbl((Knots(I + Level) - U) * Basis(I + 1))
                RightSpan = Knots(I + Level) - Knots(I + 1)
                If RightSpan = 0 Then
                    Right = 0
                Else
                    Right = RightValue / RightSpan
                End If
                Result(I) = Left + Right
            Next
            ' Values are copied back only after the whole level is done, because each level reads
            ' the previous one.
            For I = 0 To LastIndex
                Basis(I) = Result(I)
            Next
        Next
        Return Result
    End Function
End Module
End Namespace
