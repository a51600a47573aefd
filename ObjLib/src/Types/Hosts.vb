''' <summary>
''' DocumentHost, ActiveDocumentHost, AppSession, DrawingSession and mainFrmKernel are the parts'
''' names for Class1; each adds only the members its own callers use. Text constants whose value
''' is not in the repository hold their own name.
''' </summary>
Public Class DocumentHost
    Inherits Class1

    ''' <summary>
    ''' Shared, so the whole process sees one path through DocumentHost and every instance rather
    ''' than one path per document.
    ''' </summary>
    Public Shared CurrentDwgPath As String = ""
    ''' <summary>
    ''' Each Const is compiled into the code that uses it. Changing a value here reaches a caller in
    ''' another assembly only after that caller is rebuilt.
    ''' </summary>
    Public Const gerilimyazisiatt As String = "gerilimyazisiatt"
    Public Const gerilim_iletkensiz2 As String = "gerilim_iletkensiz2"
    Public Const gerilim_iletken_0_4 As String = "gerilim_iletken_0_4"
    Public Const gerilim_BaraIletken_0_4 As String = "gerilim_BaraIletken_0_4"
    Public Const gerilim_iletkenli2 As String = "gerilim_iletkenli2"
    Public Const gerilim_iletken_14_36 As String = "gerilim_iletken_14_36"
    Public Const gerilim_iletken_14_36_2 As String = "gerilim_iletken_14_36_2"
    Public Const gerilim_BaraIletken_14_36 As String = "gerilim_BaraIletken_14_36"
    Public Const gerilim_BaraIletken_14_36_2 As String = "gerilim_BaraIletken_14_36_2"
    Public Const Gerilimal_iletken_10 As String = "Gerilimal_iletken_10"
    Public Const Gerilimal_BaraIletken_10 As String = "Gerilimal_BaraIletken_10"
    Public Const Gerilimorta As String = "Gerilimorta"
    ''' <summary>
    ''' This identifier and its text contain a non-ASCII letter (ü). Any lookup or comparison using
    ''' this text must match that character exactly.
    ''' </summary>
    Public Const gerilimsembolüelektrikatt As String = "gerilimsembolüelektrikatt"
    Public Const lastattvalue As String = "lastattvalue"
    Public Const sonsuzzz As String = "sonsuzzz"
    Public Const pro As String = "pro"

    ''' <summary>
    ''' No explicit values are given, so Arazi is 0 and Sembol is 1. Inserting a member before them
    ''' would change any numbers already stored.
    ''' </summary>
    Public Enum ObjectEnumAlt
        Arazi
        Sembol
    End Enum

    ''' <summary>
    ''' DirekYazisiText is the only member and has the value 0.
    ''' </summary>
    Public Enum enumTextObjectName
        DirekYazisiText
    End Enum

    ''' <summary>
    ''' This is nested in DocumentHost and is reached as DocumentHost.LanguageManager.
    ''' </summary>
    Public Class LanguageManager
        ''' <summary>
        ''' Returns its key unchanged, so GetLangResStr("A") gives "A". An unknown key never fails,
        ''' and a Nothing key gives Nothing back.
        ''' </summary>
        Public Shared Function GetLangResStr(key As String) As String
            Return key
        End Function
    End Class

    Public Class Lang
        ''' <summary>
        ''' Because the value equals the name, passing it through GetLangResStr shows this constant
        ''' name as the message text.
        ''' </summary>
        Public Const LANG_MAINFORM_IMAGE_LOAD_ERROR As String = "LANG_MAINFORM_IMAGE_LOAD_ERROR"
    End Class
End Class

''' <summary>
''' Adds three text constants to Class1 and nothing else.
''' </summary>
Public Class ActiveDocumentHost
    Inherits Class1

    Public Const NullUnselect As String = "NullUnselect"
    Public Const Unchecked As String = "Unchecked"
    Public Const BeginningPoint As String = "BeginningPoint"
End Class

''' <summary>
''' Holds the text constants used for reports, pole assemblies and section names; every member is a
''' Const, so nothing here holds state.
''' </summary>
Public Class AppSession
    Inherits Class1

    Public Const BAKMAYIN As String = "BAKMAYIN"
    Public Const PointSep As String = "PointSep"
    Public Const Fark_Separator As String = "Fark_Separator"
    Public Const Aci_DegeriMetin As String = "Aci_DegeriMetin"
    Public Const derece_tekli_tirnak As String = "derece_tekli_tirnak"
    Public Const il_bilgisi As String = "il_bilgisi"
    Public Const Kesit_HatKesiti As String = "Kesit_HatKesiti"
    Public Const Kesit_kesit As String = "Kesit_kesit"
    Public Const Kesit_OnProjeKesiti As String = "Kesit_OnProjeKesiti"
    Public Const Kesit_OnProje As String = "Kesit_OnProje"
    Public Const Kesit_RankotuKesiti As String = "Kesit_RankotuKesiti"
    Public Const Kesit_Rankotu As String = "Kesit_Rankotu"
    Public Const projesi As String = "projesi"
    Public Const iletkeni_tekli_tirnak As String = "iletkeni_tekli_tirnak"
    Public Const nokuleneli As String = "nokuleneli"
    Public Const nokuta_iki_uleneli As String = "nokuta_iki_uleneli"
    Public Const nokuta_uclueneli As String = "nokuta_uclueneli"
    Public Const ACSR_ileti_tekli_tirnak As String = "ACSR_ileti_tekli_tirnak"
    Public Const diyagram_report As String = "diyagram_report"
    Public Const AYGERTEK As String = "AYGERTEK"
    Public Const AYGERGE3 As String = "AYGERGE3"
    Public Const IzolatorsuzDirek As String = "IzolatorsuzDirek"
    Public Const ORTAGERILIM As String = "ORTAGERILIM"
    Public Const OrtagerDirek As String = "OrtagerDirek"
    ''' <summary>
    ''' The name and value contain Turkish letters (ö, ü), like several constants below (ı in
    ''' TekliSarklamaDirek_tekli_sarkılamalı_tak, KuleTakimi_kule_takımı_tak, pro_yukarı_geri and
    ''' atıt). Comparisons against these values must use the same characters.
    ''' </summary>
    Public Const IzolatorsuzDirek_izolatörsüz_tak As String = "IzolatorsuzDirek_izolatörsüz_tak"
    Public Const IzolatorsuzDirek_iz As String = "IzolatorsuzDirek_iz"
    Public Const Izolatorsüz As String = "Izolatorsüz"
    Public Const TekliSarklamaDirek_tekli_sarkılamalı_tak As String = "TekliSarklamaDirek_tekli_sarkılamalı_tak"
    Public Const TekliSarklamaDirek_tek_tir As String = "TekliSarklamaDirek_tek_tir"
    Public Const LvSarklama_TT As String = "LvSarklama_TT"
    Public Const LvSarklamaDirek_LV_tak As String = "LvSarklamaDirek_LV_tak"
    Public Const LvAsma_TT As String = "LvAsma_TT"
    Public Const LvAsmaDirek_LV_asma_tak As String = "LvAsmaDirek_LV_asma_tak"
    Public Const Sarklama As String = "Sarklama"
    Public Const KuleTakimi_kule_takımı_tak As String = "KuleTakimi_kule_takımı_tak"
    Public Const FixedFix_fixedfix As String = "FixedFix_fixedfix"
    Public Const SuspensiveSuspensive_Ssp_Ssp_tak As String = "SuspensiveSuspensive_Ssp_Ssp_tak"
    Public Const KuleTakimi As String = "KuleTakimi"
    Public Const SuspensiveFix_Ssp_fix_tak As String = "SuspensiveFix_Ssp_fix_tak"
    Public Const Yeralti As String = "Yeralti"
    Public Const kablo_tip As String = "kablo_tip"
    Public Const kablo_boyu As String = "kablo_boyu"
    Public Const operasyon As String = "operasyon"
    Public Const direk_omru As String = "direk_omru"
    Public Const veri_direk_tekli As String = "veri_direk_tekli"
    Public Const DONUSTURSEL As String = "DONUSTURSEL"
    Public Const AB_text As String = "AB_text"
    Public Const FINP_report As String = "FINP_report"
    Public Const Emin_poz As String = "Emin_poz"
    Public Const imza_yeri As String = "imza_yeri"
    Public Const not_bak As String = "not_bak"
    Public Const pro_yukarı_geri As String = "pro_yukarı_geri"
    Public Const atıt As String = "atıt"
    Public Const diyagram_mesafesi As String = "diyagram_mesafesi"
    Public Const uzakliklari As String = "uzakliklari"
    Public Const diyagram_farkkot As String = "diyagram_farkkot"
    Public Const miktari As String = "miktari"
    Public Const diyagram_sarf_tok As String = "diyagram_sarf_tok"
    Public Const dogal As String = "dogal"
    Public Const diyagram_eg_deg As String = "diyagram_eg_deg"
    Public Const degeri As String = "degeri"
    Public Const diyagram_aciklanmasi As String = "diyagram_aciklanmasi"
    Public Const BesKollu_Takimi As String = "BesKollu_Takimi"
    Public Const derece_ As String = "derece_"
    Public Const gonYonlendirme As String = "gonYonlendirme"
End Class

''' <summary>
''' Units is an empty nested class, so code can name DrawingSession.Units as a type but can use none
''' of its members.
''' </summary>
Public Class DrawingSession
    Inherits Class1

    Public Class Units
    End Class
End Class

''' <summary>
''' Declares no members of its own; everything comes from Class1.
''' </summary>
Public Class mainFrmKernel
    Inherits Class1
End Class
