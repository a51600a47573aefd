' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class dxfatt
    ''' <summary>
    ''' bos_deger here and EtiketOzelDegerler.bos_deger hold the same text, so once read, a value
    ''' cannot show which of the two it came from.
    ''' </summary>
    Public Shared ReadOnly Property bos_deger As String = "bos_deger"
    Public Shared ReadOnly Property Mod_adi_yok As String = "Mod_adi_yok"
    Public Shared ReadOnly Property ModulAdi As String = "ModulAdi"
    Public Shared ReadOnly Property ObjOzellikFlag As String = "ObjOzellikFlag"
    Public Shared ReadOnly Property sifir_deger As String = "sifir_deger"
    Public Shared ReadOnly Property toprak_adi As String = "toprak_adi"
    Public Shared ReadOnly Property TrafoKVA As String = "TrafoKVA"
    ''' <summary>
    ''' Nested classes group keys under dxfatt; each is reached through its path, such as
    ''' dxfatt.Direk.DirekTemelTekne, and holds its own shared read-only values.
    ''' </summary>
    Public NotInheritable Class Direk
        Public Shared ReadOnly Property DirekTemelTekne As String = "DirekTemelTekne"
    End Class
    Public NotInheritable Class EtiketOzelDegerler
        Public Shared ReadOnly Property Ayirac As String = "Ayirac"
        Public Shared ReadOnly Property bos_deger As String = "bos_deger"
        Public Shared ReadOnly Property ozel_etiket_yok As String = "ozel_etiket_yok"
    End Class
    Public NotInheritable Class MalzemeAdiTemel
        ''' <summary>
        ''' Tekne is capitalised and tekneurdan is not, so a case-sensitive StartsWith("Tekne")
        ''' matches Tekne but not tekneurdan or tekneurdanoge.
        ''' </summary>
        Public Shared ReadOnly Property Tekne As String = "Tekne"
        Public Shared ReadOnly Property tekneurdan As String = "tekneurdan"
        Public Shared ReadOnly Property tekneurdanoge As String = "tekneurdanoge"
        Public Shared ReadOnly Property Temel As String = "Temel"
    End Class
    ''' <summary>
    ''' Ahsap, celik and cubuk here share their text with the like-named members of
    ''' dxfattOGRalasels, so a string match treats them as equal.
    ''' </summary>
    Public NotInheritable Class OGTipiTanimlari
        Public Shared ReadOnly Property Ahsap As String = "Ahsap"
        Public Shared ReadOnly Property alasvar As String = "alasvar"
        Public Shared ReadOnly Property berdart As String = "berdart"
        Public Shared ReadOnly Property Beton As String = "Beton"
        Public Shared ReadOnly Property betonpike As String = "betonpike"
        Public Shared ReadOnly Property celik As String = "celik"
        Public Shared ReadOnly Property cubuk As String = "cubuk"
        Public Shared ReadOnly Property sunta As String = "sunta"
    End Class
End Class
