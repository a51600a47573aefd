Option Compare Text

Imports ObjLib

Namespace EnhProfil
Partial Public Class ENH_profil
    Inherits ObjLib.Entity

    ''' <summary>
    ''' Works out each pole's type from its type project: GetDirekType checks the pole against the
    ''' project's limit table (height, region, wind span, weight span, line angle) and writes the
    ''' type name, the table values and any breach into the pole's Logdata. Poles with no type
    ''' project or no template are left as they are.
    ''' </summary>
    Sub regen_direkTipiBelirleme()
        For i = 0 To Direkler.Count - 1
            Dim direk As Direk = Direkler(i)
            If direk.TipProje Is Nothing OrElse direk.SablonEgrisi Is Nothing Then Continue For
            Dim onceki As Direk = If(i > 0, Direkler(i - 1), Nothing)
            direk.TipProje.GetDirekType(direk, direk.DirekBoyu, direk.SablonEgrisi.bolgeno, direk.Direktasiyicitip, direk.izolatorTipi_orta, direk.DirekAci, direk.direkAw, direk.DirekAgirlikAcikligi, direk.SablonEgrisi.a_ort, onceki)
        Next
    End Sub

End Class
End Namespace
