' Missing constants of this class. Each holds its own name as a key, except where the name spells
' the value or the code that reads it fixes it (noted beside the value).
Namespace Planlama
Partial Public Class DirekProperty
    Private Const AktardigininUzerineKopyalamakIstediginizEminmisiniz As String = "AktardigininUzerineKopyalamakIstediginizEminmisiniz"
    Private Const Birim_Fiyat_Kodu_Teklifler_Diğer As String = "Birim_Fiyat_Kodu_Teklifler_Diğer"
    Private Const BosLOptionBirimFiyat As String = "BosLOptionBirimFiyat"
    Private Const BosLOptionNormal As String = "BosLOptionNormal"
    Private Const Kabin_Travers_Kategori As String = "Kabin_Travers_Kategori"
    Private Const ManuelEkleBirimFiyat As String = "ManuelEkleBirimFiyat"
    Private Const SecilenMalzemeKopyala As String = "SecilenMalzemeKopyala|" ' the paste reads rows after the first "|"
    Private Const SecilenMalzemeleriListedenKaldirmakİstediginizeEminmisiniz As String = "SecilenMalzemeleriListedenKaldirmakİstediginizeEminmisiniz"
    Private Const asciUcgrtsgrb As String = "asciUcgrtsgrb"
    Private Const ayiraArti As String = ";" ' the paste splits a row on ";"
    Private Const ayiraNokta As String = "|" ' the paste splits rows on "|"
    Private Const noktaGrb As String = "." ' manifest resource names join assembly and file with "."
    Private Const secBirimFiyat As String = "secBirimFiyat"
    Private Const teklifteOnYuzeYazilacaklarGrb As String = "teklifteOnYuzeYazilacaklarGrb"
End Class
End Namespace
