Namespace Global.A
    Partial Friend NotInheritable Class HatchStipple

        ''' <summary>
        ''' 32 by 32 bit polygon stipple (128 bytes) for hatched areas: the program's diagonal
        ''' hatch mask, the same as TesisatOda's and the ENH profile band's.
        ''' </summary>
        Public Shared ReadOnly DiagonalPattern() As Byte = {128, 0, 128, 1, 0, 0, 0, 0, 32, 2, 32, 4, 0, 0, 0, 0,
            8, 8, 8, 16, 0, 0, 0, 0, 2, 32, 2, 64, 0, 0, 0, 0,
            0, 128, 1, 128, 0, 0, 0, 0, 2, 32, 4, 32, 0, 0, 0, 0,
            8, 8, 16, 8, 0, 0, 0, 0, 32, 2, 64, 2, 0, 0, 0, 0,
            0, 1, 128, 1, 64, 0, 0, 0, 0, 4, 32, 4, 16, 0, 0, 0,
            0, 16, 8, 16, 4, 0, 0, 0, 0, 64, 2, 64, 1, 0, 0, 0,
            1, 0, 1, 128, 0, 64, 0, 0, 4, 0, 4, 32, 0, 16, 0, 0,
            16, 0, 16, 8, 0, 4, 0, 0, 64, 0, 64, 2, 0, 1, 0, 0}

    End Class
End Namespace
