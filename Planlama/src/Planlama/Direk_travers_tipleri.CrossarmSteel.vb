' Rebuilds the crossarm list held in a pole symbol's YeniTraversListesi attribute from a group
' string separated by "|". Each group is split on ";" and, by the kind in its first field, becomes
' at most one entry: Secilenduz groups are looked up in DemirdirekTipleriCollection by region and
' name, and Berti and Konsol groups are looked up in the selected unit price book's materials by
' position-code prefix and name fragment. Earlier entries survive only if they carry the separator
' flag or contain y.deg. Non-separator entries are then merged on their second and third fields,
' with the fourth field summed. The list is written back with merged entries first and separator
' entries last.
Imports ObjLib
Namespace Planlama
Partial Public Class Direk_travers_tipleri

    Public Shared Sub traversBilgisiisle_demir(ByVal DirekSembol As BlockInsert, ByVal traverstipiStr As String, ByVal bolge As Integer, ByVal potansvar As Boolean, ByVal BetonKonsolVarAG As Boolean, ByVal BetonKonsolVarOG As Boolean)
        Dim dirFLAG As DirekOzellikFlag = DirekSembol.Attributes(y.FlagDirekOzellik).DefaultValue
        Dim iHesaplaTipi As HesaplaTipi = DirekSembol.Attributes(y.SecenekHesapla).DefaultValue
        Dim SayisalDeger As String = CStr(DirekSembol.Attributes(y.SayisalDeger).DefaultValue)
        ' Nothing is changed when the symbol is flagged as not to be scaled or while
        ' classplanlama.GeciciKilit is set. Both operands of Or are evaluated.
        If dirFLAG.HasFlag(DirekOzellikFlag.Ölçeklenmemeli) Or classplanlama.GeciciKilit Then Exit Sub
        If DirekSembol.Attributes.ContainsKey(y.YeniTraversListesi) = False Then Exit Sub
        If traverstipiStr = y.BosString Then Exit Sub
        Dim traversGrubu = traverstipiStr.Split("|")
        Dim attr As AttributeStructureShort = DirekSembol.Attributes(y.YeniTraversListesi)
        Dim traversListobj = attr.DefaultValue
        Dim traversListStr = traversListobj.ToString
        Dim traversliste = traversListStr.Split("|")
        Dim Traverslist As New List(Of String)
        Dim Yeni_Traverslist As New List(Of String)
        ' Only entries from the stored list that start with the separator flag or contain y.deg
        ' are carried over. Crossarm entries from earlier runs are therefore replaced on each
        ' call, not added to again.
        Traverslist = traversliste.Where(Function(x) x <> y.BosString AndAlso (Left(x, 1) = y.FlagTraversYazıSeperator Or x.Contains(y.deg))).ToList
        Dim taverslist As String() = Yeni_Traverslist.ToArray
        Yeni_Traverslist = Nothing
        ' The loop stops one short of the end because the group string is expected to end with
        ' "|". For "A;2;X|B;1;Y|" Split gives three items, and only items 0 and 1 are processed. A
        ' string with no trailing "|" silently loses its last group.
        For i = 0 To traversGrubu.Count - 2 'son item boş olduğu için çıkartıyoruz
            ' Each group needs at least three fields (kind, number, type name), or reading
            ' tipGrup(1) and tipGrup(2) throws.
            Dim tipGrup = traversGrubu(i).Split(";")
            Select Case tipGrup(0)
                Case y.Secilenduz
                    Dim Yeni_traversStr As String = tipGrup(2).ToUpper
                    ' The number field gets the FlagNoktaAyırac to Virgul replacement before CInt,
                    ' which parses with the current culture and rounds. Berti and Konsol groups
                    ' skip this replacement.
                    Dim Uzunlugu As Integer = CInt(tipGrup(1).Replace(y.FlagNoktaAyırac, y.Virgul))
                    Dim Yeni_traversStrDef = Yeni_traversStr.Replace(y.TraversSembolAdiDegistirme, y.BosString).ToUpper.Replace(y.FlagNoktaAyırac, y.Virgul)
                    Dim frstChar As String = y.FlagTraversYazıDemir
                    Dim DefTraverstipiStr As String = Yeni_traversStr
                    If Left(Yeni_traversStr.ToLower, 1) = y.FlagTraversYazıSür Then frstChar = y.FlagTraversYazıSür2
                    Dim Yeni_traverstr As String
                    For Each smbı In DemirdirekTipleriCollection
                        ' A catalogue item with Bolge 0 matches every region. The name is
                        ' compared, uppercased and with separators replaced, against both the raw
                        ' type name and the version with TraversSembolAdiDegistirme removed. Only
                        ' the first match produces an entry, and a type with no match adds
                        ' nothing.
                        If (smbı.Bolge = 0 Or smbı.Bolge = bolge) AndAlso (smbı.ADI.ToUpper.Replace(y.FlagNoktaAyırac, y.Virgul) = Yeni_traversStr Or smbı.ADI.ToUpper.Replace(y.FlagNoktaAyırac, y.Virgul) = Yeni_traversStrDef) Then
                            DefTraverstipiStr = smbı.ADI & y.BoslukUzunluksembolu & smbı.Kg & y.Kg
                            frstChar = smbı.poz

                            ' With the price book whose Tarih equals y.FiyatKitabiTarihi, the
                            ' catalogue position codes FlagTraversYazıDemir and
                            ' FlagTraversYazıSür2 are swapped for that book's codes. Any other
                            ' code passes through unchanged.
                            If classplanlama.SecilenBirimFiyatKitabi.Tarih = y.FiyatKitabiTarihi Then
                                Select Case frstChar
                                    Case y.FlagTraversYazıDemir
                                        frstChar = y.FlagTraversYazıDemir2
                                    Case y.FlagTraversYazıSür2
                                        frstChar = y.FlagTraversYazıNokta
                                End Select
                            End If

                            ' Fields are joined with y.Comma. The merge step below splits entries
                            ' on ";" and reads fields by index, so this separator has to match for
                            ' the key and count positions to line up.
                            Yeni_traverstr = y.FlagTraversYazıDemirOnEk & frstChar & y.Comma & DefTraverstipiStr & y.Comma & Uzunlugu & y.Comma & iHesaplaTipi
                            Traverslist.Add(Yeni_traverstr)
                            Exit For
                        End If
                    Next
                ' Berti groups choose a position-code prefix (frstChar) and a name fragment
                ' (defStr) from the type name. Separate tables apply to the y.FiyatKitabiTarihi
                ' price book and to all others. An unlisted type keeps BertiPozVarsayilan and uses
                ' its own text as the fragment.
                Case y.Berti
                    Dim DefaultTraverstipiStr = tipGrup(2)
                    Dim Uzunlugu As Integer = CInt(tipGrup(1))
                    Dim frstChar As String = y.BertiPozVarsayilan
                    Dim defStr = DefaultTraverstipiStr
                    If classplanlama.SecilenBirimFiyatKitabi.Tarih <> y.FiyatKitabiTarihi Then
                        Select Case DefaultTraverstipiStr
                            Case y.BertiTip1
                                frstChar = y.BertiPozA1
                                defStr = y.BertiAdA1
                            Case y.BertiTip2
                                frstChar = y.BertiPozA2
                                defStr = y.BertiAdA2
                            Case y.BertiTip3
                                frstChar = y.BertiPozA3
                                defStr = y.BertiAdA1
                            Case y.BertiTip4
                                frstChar = y.BertiPozA4
                                defStr = y.BertiAdA2
                            Case y.BertiTip5
                                frstChar = y.BertiPozA5
                                defStr = y.BertiTip5
                            Case y.BertiTip6
                                frstChar = y.BertiPozA6
                                defStr = y.BertiTip6
                            Case y.BertiTip7
                                frstChar = y.BertiPozA7
                                defStr = y.BertiTip7
                            Case y.BertiTip8
                                frstChar = y.BertiPozA8
                                defStr = y.BertiTip6
                            Case y.BertiTip9
                                frstChar = y.BertiPozA9
                                defStr = y.BertiTip7
                            Case y.BertiTip10
                                frstChar = y.BertiPozA10
                                defStr = y.BosString
                            Case y.BertiTip11
                                frstChar = y.BertiPozA11
                                defStr = y.BosString
                            Case y.BertiTip12
                                frstChar = y.BertiPozA5
                                defStr = y.BosString
                            Case y.BertiTip13
                                frstChar = y.BertiPozA13
                                defStr = y.BosString
                        End Select
                    Else
                        Select Case DefaultTraverstipiStr
                            Case y.BertiTip0
                                frstChar = y.BertiPozB0
                                defStr = y.BosString
                            Case y.BertiTip1
                                frstChar = y.BertiPozB1
                                defStr = y.BosString
                            Case y.BertiTip2
                                frstChar = y.BertiPozB2
                                defStr = y.BosString
                            Case y.BertiTip3
                                frstChar = y.BertiPozB3
                                defStr = y.BosString
                            Case y.BertiTip4
                                frstChar = y.BertiPozB4
                                defStr = y.BosString
                            Case y.BertiTip5
                                frstChar = y.BertiPozB5
                                defStr = y.BosString
                            Case y.BertiTip6
                                frstChar = y.BertiPozB6
                                defStr = y.BosString
                            Case y.BertiTip7
                                frstChar = y.BertiPozB7
                                defStr = y.BosString
                            Case y.BertiTip8
                                frstChar = y.BertiPozB8
                                defStr = y.BosString
                            Case y.BertiTip9
                                frstChar = y.BertiPozB9
                                defStr = y.BosString
                            Case y.BertiTip10
                                frstChar = y.BertiPozB10
                                defStr = y.BosString
                            Case y.BertiTip11
                                frstChar = y.BertiPozB11
                                defStr = y.BosString
                            Case y.BertiTip12
                                frstChar = y.BertiPozB5
                                defStr = y.BosString
                            Case y.BertiTip13
                                frstChar = y.BertiPozB13
                                defStr = y.BosString
                        End Select
                    End If
                    ' A group with more than four fields overrides the table: its third field
                    ' becomes the position prefix and the name filter is reset to y.BosString.
                    If tipGrup.Count > 4 Then
                        frstChar = tipGrup(2)
                        defStr = y.BosString
                    End If
                    For Each mlz As malzeme In classplanlama.SecilenBirimFiyatKitabi.Malzemeler
                        ' The material name has y.Bosluk removed and is lowercased, but defStr is
                        ' only lowercased. A fragment that contains y.Bosluk can therefore never
                        ' match. The first material that passes both tests wins, so the price
                        ' book's order decides ties.
                        If Left(mlz.pozno, frstChar.Length) = frstChar AndAlso mlz.Malzemeadi.Replace(y.Bosluk, y.BosString).ToLower.Contains(defStr.ToLower) Then
                            'MARDALAN, SAPLI- Delik sayısı-Hesapla Tipi
                            Dim Yeni_traverstr = y.FlagTraversYazıBerti & mlz.pozno & y.Comma & mlz.Malzemeadi.Trim & y.Comma & Uzunlugu & y.Comma & iHesaplaTipi
                            Traverslist.Add(Yeni_traverstr)
                            Exit For
                        End If
                    Next
                ' Konsol groups follow the Berti pattern, except that TraversSembolAdiDegistirme
                ' is stripped from the type name first and the default prefix is y.BosString.
                Case y.Konsol
                    Dim DefaultTraverstipiStr = tipGrup(2).Replace(y.TraversSembolAdiDegistirme, y.BosString)
                    Dim Uzunlugu As Integer = CInt(tipGrup(1))
                    Dim frstChar As String = y.BosString
                    Dim defStr = DefaultTraverstipiStr
                    If classplanlama.SecilenBirimFiyatKitabi.Tarih <> y.FiyatKitabiTarihi Then
                        Select Case DefaultTraverstipiStr
                            Case y.KonsolTip1
                                frstChar = y.KonsolPoz1
                                ' For KonsolTip1, two companion entries are added before the
                                ' material lookup, one with twice a third of the quantity and one
                                ' with a third of it. For example, with Uzunlugu 7, Int(7/3) is 2,
                                ' giving entries with 4 and 2.
                                Dim ciftAdet As Double = 2 * Int(Uzunlugu / 3)
                                Dim tekAdet As Double = Int(Uzunlugu / 3)
                                ' When the quantity is below 3 the doubled share floors to 0, so
                                ' the quantity itself is used and the second entry is skipped. For
                                ' example, Uzunlugu 2 gives a single entry with 2.
                                If ciftAdet = 0 Then ciftAdet = Uzunlugu
                                Dim ekTravers As String = y.KonsolTraversOnEkA & ciftAdet & y.Comma & iHesaplaTipi
                                Traverslist.Add(ekTravers)
                                If tekAdet <> 0 Then
                                    ekTravers = y.KonsolTraversOnEkA & tekAdet & y.Comma & iHesaplaTipi
                                    Traverslist.Add(ekTravers)
                                End If
                            ' KonsolTip1 alone leaves defStr as the type text. After its companion
                            ' entries, the material search still runs with KonsolPoz1 and that
                            ' text as the name filter.
                            Case y.KonsolTip2
                                frstChar = y.KonsolPozA2
                                defStr = y.BosString
                            Case y.KonsolTip3
                                frstChar = y.KonsolPozA3
                                defStr = y.BosString
                            Case y.KonsolTip4
                                frstChar = y.KonsolPozA4
                                defStr = y.BosString
                            Case y.KonsolTip5
                                frstChar = y.KonsolPozA5
                                defStr = y.BosString
                            Case y.KonsolTip6
                                frstChar = y.KonsolPozA6
                                defStr = y.BosString
                            Case y.KonsolTip7
                                frstChar = y.KonsolPozA7
                                defStr = y.BosString
                            Case y.KonsolTip8
                                frstChar = y.KonsolPozA8
                                defStr = y.BosString
                            Case y.KonsolTip9
                                frstChar = y.KonsolPozA9
                                defStr = y.BosString
                            Case y.KonsolTip10
                                frstChar = y.KonsolPozA9
                                defStr = y.BosString
                            Case y.KonsolTip11
                                frstChar = y.KonsolPozA11
                                defStr = y.BosString
                            Case y.KonsolTip12
                                frstChar = y.KonsolPozA12
                                defStr = y.BosString
                            Case y.KonsolTip13
                                frstChar = y.KonsolPozA13
                                defStr = y.BosString
                        End Select
                    Else
                        ' The KonsolTip1 branch here matches the one above but uses
                        ' KonsolTraversOnEkB as the prefix for the companion entries.
                        Select Case DefaultTraverstipiStr
                            Case y.KonsolTip1
                                frstChar = y.KonsolPoz1
                                Dim ciftAdet As Double = 2 * Int(Uzunlugu / 3)
                                Dim tekAdet As Double = Int(Uzunlugu / 3)
                                If ciftAdet = 0 Then ciftAdet = Uzunlugu
                                Dim ekTravers As String = y.KonsolTraversOnEkB & ciftAdet & y.Comma & iHesaplaTipi
                                Traverslist.Add(ekTravers)
                                If tekAdet <> 0 Then
                                    ekTravers = y.KonsolTraversOnEkB & tekAdet & y.Comma & iHesaplaTipi
                                    Traverslist.Add(ekTravers)
                                End If
                            Case y.KonsolTip2
                                frstChar = y.KonsolPozB2
                                defStr = y.BosString
                            Case y.KonsolTip3
                                frstChar = y.KonsolPozB3
                                defStr = y.BosString
                            Case y.KonsolTip4
                                frstChar = y.KonsolPozB4
                                defStr = y.BosString
                            Case y.KonsolTip5
                                frstChar = y.KonsolPozB5
                                defStr = y.BosString
                            Case y.KonsolTip6
                                frstChar = y.KonsolPozB6
                                defStr = y.BosString
                            Case y.KonsolTip7
                                frstChar = y.KonsolPozB7
                                defStr = y.BosString
                            Case y.KonsolTip8
                                frstChar = y.KonsolPozB8
                                defStr = y.BosString
                            Case y.KonsolTip9
                                frstChar = y.KonsolPozB9
                                defStr = y.BosString
                            Case y.KonsolTip10
                                frstChar = y.KonsolPozB9
                                defStr = y.BosString
                            Case y.KonsolTip11
                                frstChar = y.KonsolPozB11
                                defStr = y.BosString
                            Case y.KonsolTip12
                                frstChar = y.KonsolPozB12
                                defStr = y.BosString
                            Case y.KonsolTip13
                                frstChar = y.KonsolPozB13
                                defStr = y.BosString
                        End Select
                    End If
                    ' Unlike Berti, the override needs only more than three fields and applies
                    ' only when no table entry set a prefix. An unlisted type then uses the
                    ' group's third field as its position prefix.
                    If tipGrup.Count > 3 And frstChar = y.BosString Then
                        frstChar = tipGrup(2)
                        defStr = y.BosString
                    End If
                    For Each mlz As malzeme In classplanlama.SecilenBirimFiyatKitabi.Malzemeler
                        If Left(mlz.pozno, frstChar.Length) = frstChar AndAlso mlz.Malzemeadi.Replace(y.Bosluk, y.BosString).ToLower.Contains(defStr.ToLower) Then
                            'MARDALAN, SAPLI- Delik sayısı-Hesapla Tipi
                            Dim Yeni_traverstr = y.FlagTraversYazıKonsol & mlz.pozno & y.Comma & mlz.Malzemeadi.Trim & y.Comma & Uzunlugu & y.Comma & iHesaplaTipi
                            Traverslist.Add(Yeni_traverstr)
                            Exit For
                        End If
                    Next
            End Select
        Next

        'Check traverlist'duplicates
        'to sort all traverslist and calculete again
        'For that reason to compare change a traverslist coloumns
        Dim Yeni_Traverslist_NoDuplicate As New List(Of String)
        ' Holds each distinct merge key, fields 1 and 2 joined by y.Comma, in order of first
        ' appearance. That order becomes the order of the merged entries in the stored list.
        Dim forcompare_Traverslist As New List(Of String)


        For Each dupl In Traverslist
            Dim traversDuplicates As String() = dupl.Split(";"c)
            ' Every entry without the separator flag must have at least four ";" fields, or
            ' indexing here or in the summing loop throws. This includes entries kept from the old
            ' list because they contain y.deg.
            If Left(traversDuplicates(0), 1) <> y.FlagTraversYazıSeperator AndAlso Not forcompare_Traverslist.Contains(traversDuplicates(1) & y.Comma & traversDuplicates(2)) Then
                forcompare_Traverslist.Add(traversDuplicates(1) & y.Comma & traversDuplicates(2))
            End If
        Next

        For Each karsilastir In forcompare_Traverslist
            Dim toplam As Integer = 0
            Dim ilkTravers As String = y.BosString
            For Each trav In Traverslist
                Dim travParcalari As String() = trav.Split(";"c)
                If Left(travParcalari(0), 1) <> y.FlagTraversYazıSeperator AndAlso (travParcalari(1) & y.Comma & travParcalari(2) = karsilastir And Left(travParcalari(0), 1) <> y.FlagTraversYazıSeperator) Then
                    ' Field 3 of every entry with this key is summed. Each step is rounded back to
                    ' Integer, so fractional counts are lost. For example, "2" and "3" give 5.
                    toplam = CInt(toplam + CDbl(travParcalari(3)))
                    If ilkTravers = y.BosString Then ilkTravers = trav
                End If
            Next
            ' The first entry with the key supplies every other field, and only field 3 is
            ' replaced by the total. Later duplicates contribute nothing but their count.
            Dim parcalar As String() = ilkTravers.Split(";"c)
            parcalar(3) = CStr(toplam)
            Dim birlesikTravers As String = y.BosString
            ' A y.Comma is appended after every field, including the last, so each merged entry
            ' ends with a trailing separator.
            For i = 0 To parcalar.Count - 1
                birlesikTravers = birlesikTravers & parcalar(i) & y.Comma
            Next
            Yeni_Traverslist_NoDuplicate.Add(birlesikTravers)
        Next
        forcompare_Traverslist = Nothing
        ' The attribute string is rebuilt from scratch, and each entry is followed by
        ' y.TraversListeAyirac. The next call splits this string on "|", so that separator must
        ' match for the list to read back.
        attr.DefaultValue = y.BosString
        For Each trav In Yeni_Traverslist_NoDuplicate
            attr.DefaultValue &= trav & y.TraversListeAyirac
        Next

        ' Separator-flagged entries bypass merging and are appended after all merged entries,
        ' keeping their relative order.
        For Each trav In Traverslist
            If Left(trav.Split(";"c)(0), 1) = y.FlagTraversYazıSeperator Then attr.DefaultValue &= trav & y.TraversListeAyirac
        Next
        ' attr is assigned back into the Attributes collection, so the rebuilt string is stored
        ' there even if attr holds its own copy of the value.
        DirekSembol.Attributes(y.YeniTraversListesi) = attr
        Yeni_Traverslist_NoDuplicate = Nothing
    End Sub


End Class
End Namespace
