' Turns a cable cross-section text into unit-price items, returned as "pozno;name;count;" triples
' joined into one string, and works out a pole type from a drawing block. pozlariayikla tries its
' rules in a fixed order: two-letter prefix codes first, then overhead material-name matches, then
' the fixed section codes, and last a lookup against the selected price book. That price book is
' the shared SecilenBirimFiyatKitabi field, so it must be set before either lookup runs.
' GetDirekType gates on the product name and the block's type attribute before handing off to
' Direk_travers_tipleri.
Imports System.Xml.Serialization
Imports ObjLib

Namespace Planlama
Partial Public Class classplanlama

    ''' <summary>
    ''' Declared as Object and used late-bound, so it must expose a ToList whose elements are
    ''' malzeme items; it is shared by every call on the class.
    ''' </summary>
    Public Shared SecilenBirimFiyatKitabi As Object

    Public Shared Function pozlariayikla(ByVal TextKesit As String, kabloadedi As String, devreadedi As String, ByVal dosemesekli As String, ByVal sebeke_turu As String) As String

        ' This is taken before any "+4d" suffix is added below, so GetKesitAdlari always receives
        ' the caller's original text in lower case.
        Dim kesit_kisa As String = TextKesit.ToLower

        ' Only the first two characters are tested, so an input such as "AL25" takes this branch
        ' while "3x95al70" does not.
        Dim harfkisim As String = Left(TextKesit.ToLower, 2)
        If harfkisim = "n8" Or harfkisim = "al" Then

            ' Each prefix has a default code that a matching Case below can override. Tracing
            ' "AL25": no Case equals it, so the result is "150al;AL25;1;".
            Dim onek As String = ""
            If harfkisim = "al" Then
                onek = "150al"

                ' The match is on the original-case TextKesit, not the lowered copy, so the
                ' comparison is case-sensitive.
                Select Case TextKesit
                    Case "3x50al70"
                        onek = "50al"
                    Case "3x150al150"
                        onek = "150al"
                    Case "3x95al95"
                        onek = "95al"
                    Case "3x150al95"
                        onek = "150al"
                    Case "3x240al120"
                        onek = "240al"
                    Case "3x240al240"
                        onek = "240al"
                    Case "3x70al70"
                        onek = "70al"
                    Case "3x70al50"
                        onek = "150al"
                    Case "3x95al70"
                        onek = "95al"
                    Case "3x95al50"
                        onek = "95al"
                    Case "3x150al120"
                        onek = "150al"
                    Case "3x120al50"
                        onek = "120al"
                    Case "3x120al70"
                        onek = "120al"
                    Case "3x120al95"
                        onek = "120al"
                    Case "3x120al120"
                        onek = "120al"
                    Case "3x150al70"
                        onek = "150al"
                    Case "3x150al240"
                        onek = "150al"
                    Case "3x185al95"
                        onek = "185al"
                    Case "3x185al120"
                        onek = "185al"
                End Select
            Else
                onek = "35cu"

                Select Case TextKesit
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "35cu"
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "?"
                    Case "?"
                        onek = "?"
                End Select
            End If

            ' The input is returned unchanged as the name field, with a count of 1. Nothing from
            ' the price book is consulted on this path.
            Return onek & ";" & TextKesit & ";" & 1 & ";"
        End If

        If dosemesekli = "Havai Hat" Then
            ' The first price-book item whose code matches and whose normalized name contains the
            ' normalized input ends the whole function with a count of 1. If none matches, control
            ' carries on to the rules below.
            For Each pozsnc As malzeme In SecilenBirimFiyatKitabi.ToList()

                If pozsnc.pozno.Contains("?") Or pozsnc.pozno_eski.Contains("?") Then
                    ' Both sides are lowercased, stripped of "ı" and cut at the first '.', so only
                    ' the text before any dot takes part in the comparison.
                    Dim malzemeadi_kisa As String = pozsnc.Malzemeadi.ToLower.Replace("ı", "").Split(".")(0)
                    Dim arananmalz_kisa As String = TextKesit.ToLower.Replace("ı", "").Split(".")(0)
                    If malzemeadi_kisa.Contains(arananmalz_kisa) Then
                        Return pozsnc.pozno & ";" & pozsnc.Malzemeadi & ";" & 1 & ";"
                    End If
                End If

            Next
        End If

        If sebeke_turu = "Yeraltı Hat" Then
            If Not TextKesit.Contains("4d") Then
                ' Under this network type, "3x95cu95" becomes "3x95cu95+4d", so it no longer
                ' equals any fixed case below and goes on to the table lookup.
                TextKesit = TextKesit & "+4d"
            End If
        End If

        ' These codes map straight to a fixed price code without reading the price book.
        Select Case TextKesit.ToLower
            Case "1x70al95"
                Return "70al24" & ";" & "70al24" & ";" & 1 & ";"
            Case "170cu25"
                Return "170cu25" & ";" & "170cu25" & ";" & 1 & ";"
            Case "1x70al120"
                Return "70al120" & ";" & "70al120" & ";" & 1 & ";"
            Case "1x120al120"
                Return "120al120" & ";" & "120al120" & ";" & 1 & ";"
            Case "1x120nh00"
                Return "120NH00" & ";" & "120NH00" & ";" & 1 & ";"
            Case "3x150cu150"
                Return "150Cu" & ";" & "150Cu" & ";" & 1 & ";"
            Case "3x50cu50"
                Return "50Cu" & ";" & "50Cu" & ";" & 1 & ";"
            Case "3x70cu70"
                Return "70Cu" & ";" & "70Cu" & ";" & 1 & ";"
            Case "3x95cu95"
                Return "95Cu" & ";" & "95Cu" & ";" & 1 & ";"
            Case "3x95cu150"
                Return "150Cu" & ";" & "150Cu" & ";" & 1 & ";"
        End Select

        Dim kablo_onay As Boolean = False

        Dim pozadi_agac As String = ""
        Dim pozadi As String = ""
        Dim pozadi_kablo As String = ""
        Dim kablo_olcusu As String = ""
        ' Each returned entry is read as "count|section" with an optional third "|size" field.
        Dim kablo_kesiti_tablodanalinan As List(Of String) = GetKesitAdlari(kesit_kisa, dosemesekli, Val(devreadedi), kablo_olcusu)

        For k As Integer = 0 To kablo_kesiti_tablodanalinan.Count - 1
            ' Val gives 0 for a missing or non-numeric count, which is raised to 1. For example,
            ' "2|x" yields a count of 2.
            Dim kablo_sayisi As Integer = Val(kablo_kesiti_tablodanalinan(k).Split("|")(0))
            If kablo_sayisi = 0 Then kablo_sayisi = 1
            ' An entry without a '|' has no index 1, and this line would throw.
            Dim kablo_kesiti As String = kablo_kesiti_tablodanalinan(k).Split("|")(1)
            pozadi = kablo_kesiti
            Dim kablokesititablosuBoyut As String() = kablo_kesiti_tablodanalinan(k).Split("|")
            ' Only entries with a size field change the search group. Otherwise pozadi_agac keeps
            ' whatever value an earlier entry left in it.
            If kablokesititablosuBoyut.Count > 2 Then
                kablo_olcusu = kablokesititablosuBoyut(2)

                Select Case kablo_kesiti
                    Case "?", "?", "?", "?", "?"
                        pozadi_agac = "?"
                        If kablo_onay Then
                            pozadi_agac = "?"
                        End If

                    Case "?", "?", "?", "?"
                        pozadi_agac = "?"
                        If kablo_onay Then
                            pozadi_agac = "?"
                        End If
                End Select

                If kablo_olcusu = "?" Then
                    pozadi_agac = "?"
                    If kablo_onay Then
                        pozadi_agac = "?"
                    End If
                    pozadi = pozadi.Replace("?", "")
                    pozadi = pozadi.Replace("ı", "?")
                    pozadi = pozadi.Replace("?", "?")
                    pozadi = pozadi.Replace("?", "?")
                    pozadi = pozadi.Replace("?", "")
                End If

                If kablo_olcusu.Contains("?") Then
                    pozadi_agac = kablo_olcusu
                    If kablo_onay Then
                        pozadi_agac = kablo_olcusu
                    End If
                    ' This takes the text before the first '^' of TextKesit, which may already
                    ' carry the "+4d" suffix added above.
                    pozadi = TextKesit.Split("^")(0) & "?"
                End If
            End If

            ' j counts the search passes for this entry. The first pass uses the current group,
            ' and up to two more passes follow with different groups.
            Dim j As Integer = 0
            Do
                j += 1

                pozadi = pozadi.Replace("ı", "").ToLower

                For Each pozsnc As malzeme In SecilenBirimFiyatKitabi.ToList

                    Dim kayitaekle As Boolean = False
                    ' String.Contains returns True for an empty group. The <> "" test on the next
                    ' line is what stops an empty group from matching every item.
                    If pozsnc.pozno.Contains(pozadi_agac) Or pozsnc.pozno_eski.Contains(pozadi_agac) Then
                        kayitaekle = True
                    End If

                    If kayitaekle = True And pozadi_agac <> "" Then
                        If pozsnc.Malzemeadi.Replace("ı", "").Replace("?", "").Split(".")(0).ToLower.Contains(pozadi) Then
                            ' Results accumulate across all entries. Each match adds one triple
                            ' carrying this entry's cable count.
                            pozadi_kablo = pozadi_kablo & pozsnc.pozno & ";" & pozsnc.Malzemeadi & ";" & kablo_sayisi & ";"
                            ' Leaves the scan on the first matching item, so each pass adds at
                            ' most one item.
                            GoTo devam
                        End If
                    End If
                Next

devam:
                ' Retries run only while nothing at all has been found, including by earlier
                ' entries. Once any entry matches, later entries get a single pass.
                If pozadi_kablo = "" And dosemesekli = "?" Then
                    If sebeke_turu = "?" Then
                        If j = 1 Then
                            pozadi_agac = "?"
                            ' Keeping only the text before the first '+' drops suffixes such as
                            ' "+4d" for the retry.
                            pozadi = pozadi.Split("+")(0)
                        ElseIf j = 2 Then
                            pozadi_agac = "?"
                            pozadi = pozadi.Split("+")(0)
                        Else
                            ' A third failed pass gives up on this entry and moves on to the next
                            ' entry.
                            Exit Do
                        End If
                    Else
                        If j = 1 Then
                            pozadi_agac = "?"
                            pozadi = pozadi.Split("+")(0)
                        ElseIf j = 2 Then
                            pozadi_agac = "?"
                            pozadi = pozadi.Split("+")(0)
                        Else
                            Exit Do
                        End If
                    End If
                Else
                    Exit Do
                End If

            Loop
        Next

        ' The result is an empty string when no entry matched or the list was empty.
        Return pozadi_kablo

    End Function

    Public Shared Function GetDirekType(direk As BlockInsert) As String

        ' For the listed product names the pole type is not computed at all and an empty string is
        ' returned. Any other name falls through.
        Select Case My.Application.Info.ProductName
            Case "?"
                Return ""
            Case "?"
                Return ""
            Case "?"
        End Select

        ' The type is read from the attribute's DefaultValue on the block, not from any value
        ' entered on the drawing.
        Dim DirekTipi As String = CType(direk.Attributes("?").DefaultValue, String)

        ' Pole types outside the four accepted values give an empty result without calling the
        ' calculator.
        If Not (DirekTipi = "?" OrElse DirekTipi = "?" OrElse DirekTipi = "?" OrElse DirekTipi = "?") Then
            Return ""
        End If

        Dim direktype As String = Direk_travers_tipleri.DirekTipiHesaplaBasla(direk)

        If direktype <> "" Then
            direktype = Direk_travers_tipleri.DirekTipiHesaplaBasla(direk)
        End If
        If DirekTipi = "?" Then
            ' This is called for its side effects only. Its result does not change the returned
            ' type.
            Call tr_malzeme_secimi(direk)
        End If

        Return direktype

    End Function


End Class
End Namespace
