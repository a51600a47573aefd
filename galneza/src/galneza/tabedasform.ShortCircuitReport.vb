' Builds a tab-separated short-circuit report with a header row, puts it on the clipboard, then
' hands the same text and rows to excelKisaDevreFormatla for formatting.
Imports galneza
Imports System.Math
Imports System.Runtime.InteropServices
Imports Tao.OpenGl
Imports ObjLib
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms

Namespace galneza
Partial Public Class tabedasform
    Inherits System.Windows.Forms.Form

    Public Sub KisaDevreExcelRaporuAl(ExcelListesi As List(Of String()))
        System.Windows.Forms.Clipboard.Clear()

        Dim Metin As String = ""

        Metin = Metin +
                "Durum" + vbTab +
                "Bara" + vbTab +
                "  RG(Ω)" + vbTab +
                "  XG(Ω)" + vbTab +
                "Icc3f(kA)" + vbTab +
                "Xd_usul" + vbTab +
                "Rf(bara)(Ω)" + vbTab +
                "Rf(uzak)(Ω)" + vbTab +
                "Daldirma" + vbTab + Environment.NewLine


        For Each SatirDizisi In ExcelListesi
            ' Columns 0 to 8 line up with the nine header titles, so each row needs at least nine
            ' entries; a shorter array throws.
            For Kolon = 0 To 8
                Metin = Metin + SatirDizisi(Kolon) + vbTab
            Next
            Metin = Metin + Environment.NewLine

        Next

        ' The header row keeps the text non-empty even when the list has no rows.
        Clipboard.SetText(Metin)

        excelKisaDevreFormatla(Metin, ExcelListesi)

    End Sub


End Class

End Namespace
