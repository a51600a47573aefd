' Missing constants of this class. Each holds its own name as a key, except where the name spells
' the value or the code that reads it fixes it (noted beside the value).
Namespace Planlama
Partial Public Class Direk_travers_tipleri
    Private Const ayrac_atribut_arasi_element As String = "|" ' keys holding it are split on "|"
    Private Const ayrac_icinde_malzeme As String = ";" ' records are split on ";"
    Private Const ayrac_malzeme_kodu As String = "." ' rejoins a code split on "."
    Private Const ayrac_cap_bilgisi As String = "ayrac_cap_bilgisi"
    Private Const ayrac_icinde_malzeme_cap As String = "ayrac_icinde_malzeme_cap"
    Private Const ayrac_icinde_malzeme_cinsleri As String = "ayrac_icinde_malzeme_cinsleri"
    Private Const iSifir As String = "0" ' a zero tension field
    Private Const iSifre As String = "iSifre"
    Private Const iAyracBos As String = "" ' empty
    Private Const iAyracBosuk As String = "" ' an empty value
    Private Const irekorAyrac0 As String = "irekorAyrac0"
    Private Const malzemeKisaAyrac As String = "malzemeKisaAyrac"
    Private Const iAgAlumunyum As String = "iAgAlumunyum"
    Private Const iAgAsma As String = "iAgAsma"
    Private Const iAlumunyum As String = "iAlumunyum"
    Private Const iAsma As String = "iAsma"
    Private Const iCerTabloluMalzeme1 As String = "iCerTabloluMalzeme1"
    Private Const iCerTabloluMalzeme2 As String = "iCerTabloluMalzeme2"
    Private Const iCokluIletkenMalzeme1 As String = "iCokluIletkenMalzeme1"
    Private Const iCokluIletkenMalzeme2 As String = "iCokluIletkenMalzeme2"
    Private Const iIletkenAdiEski As String = "iIletkenAdiEski"
    Private Const iIletkenAdiYeni As String = "iIletkenAdiYeni"
    Private Const iOG10hatmalz As String = "iOG10hatmalz"
    Private Const iOG15hatmalz As String = "iOG15hatmalz"
    Private Const iOG1hatmalz As String = "iOG1hatmalz"
    Private Const iOG35hatmalz As String = "iOG35hatmalz"
    Private Const iOG3hatmalz As String = "iOG3hatmalz"
    Private Const iTesisatsiz As String = "iTesisatsiz"
    Private Const iTesisatti As String = "iTesisatti"
    Private Const iYeraltiKoruyucuIletken As String = "iYeraltiKoruyucuIletken"
    Private Const iYeraltiNotruIletken As String = "iYeraltiNotruIletken"
    Private Const tipAnaHatTRAFO As String = "tipAnaHatTRAFO"
    Private Const tipAykirimli As String = "tipAykirimli"
    Private Const tipDilimlenmis As String = "tipDilimlenmis"
    Private Const tipKomple As String = "tipKomple"
    Private Const tipKoseAciuygu As String = "tipKoseAciuygu"
    Private Const tipKoseli As String = "tipKoseli"
    Private Const tipPolyBrivalixCombo As String = "tipPolyBrivalixCombo"
    Private Const tipPolyCombo As String = "tipPolyCombo"
    Private Const BuzlanmaLV15 As String = "BuzlanmaLV15"
    Private Const BuzlanmaMV10 As String = "BuzlanmaMV10"
    Private Const YBeyaz_izo_siyah_Baslik As String = "YBeyaz_izo_siyah_Baslik"
    Private Const YEnerjiHattiIzolator As String = "YEnerjiHattiIzolator"
    Private Const Branser As String = "Branser"

    ''' <summary>Geometry kinds stored in a conductor's aliGeom attribute.</summary>
    Private NotInheritable Class GeometriTipi
        Public Const AnaHat As String = "AnaHat"
    End Class
End Class
End Namespace
