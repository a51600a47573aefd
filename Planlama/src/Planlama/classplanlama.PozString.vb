' Looks up a material code in the selected unit price book and returns one semicolon-separated
' record of category, matched code, name, quantity and installation type. When the book's flag is
' not "YokYeniFiyatKitabi", a single prefix search runs. Otherwise the code is first rewritten
' through fixed tables, then tried as an exact code, as a hundred-group code, and as a prefix of
' old codes, in that order. If nothing matches, a message box names the code and "ğ" is returned.
Namespace Planlama
Partial Public Class classplanlama

    Shared Function getPozStr(kategori As String, arananpoz As String, aranankesit As String, malzemeadi As String, adet As Double, tesistipi1 As ObjLib.HesaplaTipi) As String
        Dim strPoz = ""
        Dim cmlz As ObjLib.malzeme
        If SecilenBirimFiyatKitabi.akillisecili <> "YokYeniFiyatKitabi" Then
            For Each cmlz In SecilenBirimFiyatKitabi.pozlar
                ' "Y" is replaced before lowercasing, so only a capital Y in the book's name
                ' changes, while aranankesit is only lowercased. The returned name is the caller's
                ' malzemeadi, not the book's.
                If Microsoft.VisualBasic.Left(cmlz.pozno, arananpoz.Length) = arananpoz AndAlso cmlz.Malzemeadi.Replace("Y", "ğ").ToLower.Contains(aranankesit.ToLower) Then
                    ' The quantity's decimal point becomes a comma, so 2.5 is written as "2,5",
                    ' which keeps it from being read as a field separator.
                    Return kategori & ";" & cmlz.pozno & ";" & malzemeadi & ";" & adet.ToString.Replace(".", ",") & ";" & tesistipi1
                End If

            Next
        Else
            ' Every "AG" becomes "ANO", so "AG.17.163" becomes "ANO.17.163", and the second table
            ' then turns it into "ANO.17.170".
            If arananpoz.Contains("AG") Then
                arananpoz = arananpoz.Replace("AG", "ANO")
            End If
            ' Each table runs once, in order, so a result is not remapped by the same table.
            ' "4N.28" becomes "4N.09" and stays, while an input of "4N.09" becomes "4N.01".
            Select Case arananpoz
                Case "EKG"
                    arananpoz = "4N.01"
                Case "4N.09"
                    arananpoz = "4N.01"
                Case "EKH"
                    arananpoz = "4N.02"
                Case "EKJ"
                    arananpoz = "4N.03"
                Case "EKD"
                    arananpoz = "4N.11"
                Case "4N.28"
                    arananpoz = "4N.09"
                Case "4N.29"
                    arananpoz = "4N.09"
            End Select

            Select Case arananpoz
                Case "EKD"
                    arananpoz = "4N.11"
                Case "4N.08"
                    arananpoz = "4NY.01"
                Case "ANO.17.163"
                    arananpoz = "ANO.17.170"
                Case "4N.28"
                    arananpoz = "4N.09"
                Case "ANO.17.039"
                    arananpoz = "ANO.17.090"
                Case "4N.14"
                    arananpoz = "4N.04"
                Case "ANO.17.007"
                    arananpoz = "ANO.17.080"
                Case "ANO.17.018"
                    arananpoz = "ANO.17.080"
                Case "ANO.17.028"
                    arananpoz = "ANO.17.090"
                Case ""
                    arananpoz = ""
            End Select
            ' Only dotted codes try the exact match, which returns the book's own name, and the
            ' hundred-group match.
            If arananpoz.Contains(".") Then
                For Each cmlz In SecilenBirimFiyatKitabi.pozlar
                    If cmlz.pozno = arananpoz Then
                        Return kategori & ";" & cmlz.pozno & ";" & cmlz.Malzemeadi & ";" & adet.ToString.Replace(".", ",") & ";" & tesistipi1
                    End If
                Next

                For Each cmlz In SecilenBirimFiyatKitabi.pozlar
                    Dim ayirma() As String = cmlz.pozno.Split(".")
                    ' The third part is rounded down to its hundred, so "ANO.17.163" groups as
                    ' "ANO.17.100". Codes without at least three dot-separated parts and a
                    ' numeric third part are skipped.
                    If ayirma.Length < 3 OrElse Not IsNumeric(ayirma(2)) Then Continue For
                    Dim yedekpoz As Integer = Math.Round(Math.Floor(ayirma(2) / 100), 0) * 100

                    Dim ayirpn = cmlz.pozno.Split(".")
                    Dim strnopn = ayirpn(0) & "." & ayirpn(1) & "." & yedekpoz
                    ' An aranankesit of "ğ" accepts any name. Both sides get the Y-to-ğ change,
                    ' and dots in aranankesit also become "ğ".
                    If strnopn = arananpoz AndAlso (cmlz.Malzemeadi.ToLower.Replace("Y", "ğ").Contains(aranankesit.ToLower.Replace("Y", "ğ").Replace(".", "ğ")) Or aranankesit = "ğ") Then
                        Return kategori & ";" & cmlz.pozno & ";" & cmlz.Malzemeadi & ";" & adet.ToString.Replace(".", ",") & ";" & tesistipi1
                    End If

                Next
            End If
            ' Matches the code as a prefix of the old code pozno_eski but returns the current
            ' pozno. An empty arananpoz matches the first entry whose name passes, because Left
            ' with length zero gives "".
            For Each cmlz In SecilenBirimFiyatKitabi.pozlar
                If Microsoft.VisualBasic.Left(cmlz.pozno_eski, arananpoz.Length) = arananpoz AndAlso (cmlz.Malzemeadi.ToLower.Contains(aranankesit.ToLower) Or aranankesit = "ğ") Then

                    Return kategori & ";" & cmlz.pozno & ";" & malzemeadi & ";" & adet.ToString.Replace(".", ",") & ";" & tesistipi1
                End If
            Next
            ' Drops everything from the first hyphen, so "4N.01-2" becomes "4N.01" before the
            ' old-code search is retried.
            arananpoz = arananpoz.Split("-")(0)
            For Each cmlz In SecilenBirimFiyatKitabi.pozlar
                If Microsoft.VisualBasic.Left(cmlz.pozno_eski, arananpoz.Length) = arananpoz AndAlso (cmlz.Malzemeadi.ToLower.Contains(aranankesit.ToLower) Or aranankesit = "ğ") Then

                    Return kategori & ";" & cmlz.pozno & ";" & malzemeadi & ";" & adet.ToString.Replace(".", ",") & ";" & tesistipi1
                End If
            Next
        End If

        MsgBox(arananpoz & " nolu poz bulunamadı")
        Return "ğ"
    End Function

End Class
End Namespace
