Namespace galneza
''' <summary>
''' Dense matrix helpers for the Newton-Raphson step: the product of two matrices and the inverse
''' of a square one (Gauss-Jordan elimination with partial pivoting).
''' </summary>
Public NotInheritable Class MatLib

    ''' <summary>
    ''' Row-by-column product: a is n by m, b must be m by p, and the result is n by p, so a 2 by 3
    ''' times a 3 by 1 gives a 2 by 1.
    ''' </summary>
    Public Shared Function Multiply(ByVal a(,) As Double, ByVal b(,) As Double) As Double(,)
        Dim n As Integer = a.GetLength(0), m As Integer = a.GetLength(1), p As Integer = b.GetLength(1)
        If b.GetLength(0) <> m Then Throw New ArgumentException("Matrix sizes do not match.")
        Dim c(n - 1, p - 1) As Double
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To p - 1
                Dim s As Double = 0
                For k As Integer = 0 To m - 1
                    ' Cell (i, j) is the dot product of row i of a with column j of b.
                    s += a(i, k) * b(k, j)
                Next
                c(i, j) = s
            Next
        Next
        Return c
    End Function

    ''' <summary>Throws when the matrix is not square or is singular.</summary>
    Public Shared Function Inv(ByVal a(,) As Double) As Double(,)
        Dim n As Integer = a.GetLength(0)
        If a.GetLength(1) <> n Then Throw New ArgumentException("Matrix is not square.")
        ' The work array holds a on the left and the identity on the right, n rows by 2n columns;
        ' the row steps that turn the left half into the identity turn the right half into the
        ' inverse.
        Dim w(n - 1, 2 * n - 1) As Double
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To n - 1
                w(i, j) = a(i, j)
            Next
            w(i, n + i) = 1
        Next
        For col As Integer = 0 To n - 1
            Dim piv As Integer = col
            For r As Integer = col + 1 To n - 1
                ' The row with the largest absolute value in this column, from the diagonal down,
                ' becomes the pivot, so for [[0,1],[1,0]] row 1 is swapped up in the first column.
                If Math.Abs(w(r, col)) > Math.Abs(w(piv, col)) Then piv = r
            Next
            If w(piv, col) = 0 Then Throw New ArithmeticException("Matrix is singular.")
            If piv <> col Then
                For j As Integer = 0 To 2 * n - 1
                    Dim t As Double = w(col, j) : w(col, j) = w(piv, j) : w(piv, j) = t
                Next
            End If
            Dim d As Double = w(col, col)
            For j As Integer = 0 To 2 * n - 1
                w(col, j) /= d
            Next
            ' Rows above and below are both cleared in this column, so no back-substitution is
            ' needed; with a = [[2,0],[0,4]] the result is [[0.5,0],[0,0.25]].
            For r As Integer = 0 To n - 1
                If r <> col AndAlso w(r, col) <> 0 Then
                    Dim f As Double = w(r, col)
                    For j As Integer = 0 To 2 * n - 1
                        w(r, j) -= f * w(col, j)
                    Next
                End If
            Next
        Next
        Dim result(n - 1, n - 1) As Double
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To n - 1
                result(i, j) = w(i, n + j)
            Next
        Next
        Return result
    End Function

End Class
End Namespace
