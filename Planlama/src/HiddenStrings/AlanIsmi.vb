' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace Planlama
    ''' <summary>
    ''' Eight of the eleven values start with the lowercase prefix ali, so a case-sensitive
    ''' comparison needs that exact casing.
    ''' </summary>
    Public NotInheritable Class AlanIsmi
        Public Shared ReadOnly Property aliBransmaniyeGidemez As String = "aliBransmaniyeGidemez"
        Public Shared ReadOnly Property aliCerHesapDurumu As String = "aliCerHesapDurumu"
        Public Shared ReadOnly Property aliDirek_fonksiyonu As String = "aliDirek_fonksiyonu"
        Public Shared ReadOnly Property aliGeom As String = "aliGeom"
        Public Shared ReadOnly Property aliKabloAdi As String = "aliKabloAdi"
        Public Shared ReadOnly Property aliKabloTipi As String = "aliKabloTipi"
        Public Shared ReadOnly Property aliKat As String = "aliKat"
        Public Shared ReadOnly Property aliNotrIletimsiz As String = "aliNotrIletimsiz"
        ''' <summary>
        ''' Unlike the members above, this value and the two after it have no ali prefix, so a
        ''' filter on that prefix skips them.
        ''' </summary>
        Public Shared ReadOnly Property Izolatortipi As String = "Izolatortipi"
        Public Shared ReadOnly Property newgruplu As String = "newgruplu"
        Public Shared ReadOnly Property Ozelief As String = "Ozelief"
    End Class
End Namespace
