' Produces a 32-bit hash of a string's UTF-16 code units; Nothing and empty strings both return
' the starting constant.
Namespace App.Symbols
    Friend NotInheritable Class Fnv1aHasher
        Friend Shared Function ComputeHash(value As String) As UInteger
            ' FNV-1a hash
            Dim hash As UInteger = &H811C9DC5UI
            If value IsNot Nothing Then
                For index As Integer = 0 To value.Length - 1
                    ' Multiplying in 64 bits and masking to the low 32 bits keeps the product from
                    ' overflowing UInteger.
                    hash = CUInt(((CULng(AscW(value(index))) Xor hash) * &H1000193UL) And &HFFFFFFFFUL)
                Next
            End If
            Return hash
        End Function
    End Class
End Namespace
