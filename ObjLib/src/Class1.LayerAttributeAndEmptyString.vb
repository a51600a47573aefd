Partial Public Class Class1

    ''' <summary>Attribute that records the source layer name on entities moved into another layer.</summary>
    Public Const Katman_blogunda_yada_Sinir_cizgisinde_verilen_yazi_katmana_KatmanAdI_olarak_atilir As String = "Katman_blogunda_yada_Sinir_cizgisinde_verilen_yazi_katmana_KatmanAdI_olarak_atilir"

    ''' <summary>The empty string (galneza calls it as mf.Class1.BOŞ_STRİNG()).</summary>
    Public Shared Function BOŞ_STRİNG() As String
        Return ""
    End Function

End Class
