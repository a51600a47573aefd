' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace Planlama
    ''' <summary>
    ''' Shared ReadOnly auto-properties give each value once, when the type initializes, and callers
    ''' read it through the class name; no member depends on another at run time.
    ''' </summary>
    Public NotInheritable Class AG_Havai_iletken_OG
        Public Shared ReadOnly Property OG_3F_3_havai_OG_de_kilitli_Direk As String = "OG_3F_3_havai_OG_de_kilitli_Direk"
        Public Shared ReadOnly Property OG_3F_3_havai_OG_Vibrasyona_dirençli_Direk As String = "OG_3F_3_havai_OG_Vibrasyona_dirençli_Direk"
        ''' <summary>
        ''' These four share one prefix and differ only in the last segment, so a StartsWith test on
        ''' that prefix matches all four.
        ''' </summary>
        Public Shared ReadOnly Property OG_3F_3_kilitli_Icmek_Eklenecek_result_ilave As String = "OG_3F_3_kilitli_Icmek_Eklenecek_result_ilave"
        Public Shared ReadOnly Property OG_3F_3_kilitli_Icmek_Eklenecek_result_kilit As String = "OG_3F_3_kilitli_Icmek_Eklenecek_result_kilit"
        Public Shared ReadOnly Property OG_3F_3_kilitli_Icmek_Eklenecek_result_KopraEK As String = "OG_3F_3_kilitli_Icmek_Eklenecek_result_KopraEK"
        Public Shared ReadOnly Property OG_3F_3_kilitli_Icmek_Eklenecek_result_KopraTERK As String = "OG_3F_3_kilitli_Icmek_Eklenecek_result_KopraTERK"
        Public Shared ReadOnly Property OG_3F_TM_havai_iletken_Celik As String = "OG_3F_TM_havai_iletken_Celik"
        ''' <summary>
        ''' Its value is the value of the property above followed by _Icmek_Eklenecek_result, so
        ''' editing one string without the other breaks that relation.
        ''' </summary>
        Public Shared ReadOnly Property OG_3F_TM_havai_iletken_Celik_Icmek_Eklenecek_result As String = "OG_3F_TM_havai_iletken_Celik_Icmek_Eklenecek_result"
        Public Shared ReadOnly Property OG_3F_TR_havai_iletken_Celik As String = "OG_3F_TR_havai_iletken_Celik"
        Public Shared ReadOnly Property OG_3F_TR_havai_iletken_Celik_Icmek_Eklenecek_result As String = "OG_3F_TR_havai_iletken_Celik_Icmek_Eklenecek_result"
    End Class
End Namespace
