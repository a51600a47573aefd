' Rebuilds the crossarm list stored on a pole symbol from an encoded crossarm-type string, with
' each entry becoming one priced record taken from the selected unit-price book or the iron pole
' type collection. Existing notes in the attribute are kept, new records are built per entry
' group, records with the same pozno and name are merged by summing their quantities, and the
' result is written back under TraversNotKey. The group-1 path depends on three flags: potansvar
' and the two concrete-console flags choose between plain, console and iron lookups. The shared
' state read here includes SecilenBirimFiyatKitabi, bf_tedas_2021, DemirdirekTipleriCollection and
' GeciciKilit.
Imports ObjLib
Imports Localization

Namespace Planlama
Partial Public Class Direk_travers_tipleri
    ''' <summary>
    ''' Writes its result only into the TraversNotKey attribute of DirekSembol and returns nothing.
    ''' traverstipiStr holds '|'-separated entries; each entry is ';'-separated with the group code
    ''' at index 0, a count at index 1 and a type string at index 2. Groups 1 to 3 read index 2
    ''' without checking its length, so an entry with fewer than three fields throws.
    ''' </summary>
    Public Shared Sub TraversBilgisiisle_beton(DirekSembol As BlockInsert, traverstipiStr As String, bolge As Integer, potansvar As Boolean, BetonKonsolVarAG As Boolean, BetonKonsolVarOG As Boolean)
        ' The property flags and the calculation type are read before the lock check so that
        ' hesaplatipi can be written into every record built below. Both keys must exist on the
        ' symbol.
        Dim DirekOzellikFlag As DirekOzellikFlag = CType(DirekSembol.Attributes(UiStrings.DirekOzellikKey()).DefaultValue, DirekOzellikFlag)
        Dim hesaplatipi As HesaplaTipi = DirekSembol.Attributes(UiStrings.HesaplaTipiKey()).DefaultValue
        ' A locked pole type or the global GeciciKilit stops the method before anything is read or
        ' written, so the stored crossarm list stays exactly as it was.
        If DirekOzellikFlag.HasFlag(ObjLib.DirekOzellikFlag.DirekTipi_Kilit) Or GeciciKilit = True Then Exit Sub
        Dim traversmiktarlistesi As List(Of String) = New List(Of String)
        ' Nothing is rebuilt when the symbol has no note attribute or when the input equals
        ' NotSet; in both cases the attribute keeps its old value.
        If DirekSembol.Attributes.ContainsKey(UiStrings.TraversNotKey()) And traverstipiStr <> UiStrings.NotSet() Then
            'boş olmayan notlar ancak konsol yazılarına karışmamalı
            Dim dizi() As String = traverstipiStr.Split("|")
            Dim att As AttributeStructureShort = DirekSembol.Attributes(UiStrings.TraversNotKey())
            ' The old attribute value is split on '|' so that notes written earlier can be carried
            ' into the rebuilt list.
            Dim d As String() = att.DefaultValue.ToString.Split("|")
            Dim TraversAttributeBoş As List(Of String) = New List(Of String)
            Dim korunanNotlar As List(Of String) = New List(Of String)
            For Each note As String In d
                If note <> UiStrings.NotSet() Then
                    ' An old line is kept when it starts with NotPrefix or contains NotIsareti.
                    ' Kept lines go into the working list and into korunanNotlar, which the merge
                    ' step uses to tell them apart from priced records.
                    If Left(note, 1) = UiStrings.NotPrefix() Or note.Contains(UiStrings.NotIsareti()) Then
                        traversmiktarlistesi.Add(note)
                        korunanNotlar.Add(note)
                    End If
                End If
            Next
            TraversAttributeBoş.ToArray()
            TraversAttributeBoş = Nothing

            ' The loop stops one short of the last piece. For an input like 'A|B|', Split gives
            ' three pieces and only 'A' and 'B' are read. Text after the final '|' is never
            ' processed.
            For i As Integer = 0 To dizi.Count - 2
                Dim bilgi() As String = dizi(i).Split(";")
                ' bilgi(0) selects the group. CInt on bilgi(1) throws if the count is not numeric.
                Select Case bilgi(0)
                    Case UiStrings.TraversGrubu1()
                        Dim adet As String = bilgi(2)
                        Dim drmvAdi As Integer = CInt(bilgi(1))
                        Dim fiyattanimi As String
                        Dim BirimfiyatsozlugutanimAdi As String
                        Dim belirlenentraversadi As String = UiStrings.Grup1VarsayilanPoz()
                        Dim traversadi As String = adet
                        ' The first path runs only when there is no potans and no concrete
                        ' console. Any console flag takes the console path. Potans alone, with
                        ' both console flags false, falls to the iron pole path at the Else below.
                        If potansvar = False And BetonKonsolVarAG = False And BetonKonsolVarOG = False Then
                            BirimfiyatsozlugutanimAdi = UiStrings.NotSet()
                            ' The type tests run in order and the first substring found wins, so a
                            ' type string that contains an earlier one is caught by the earlier
                            ' branch. Tip10 and Tip11 both lead to Grup1Poz10, and no match leaves
                            ' Grup1VarsayilanPoz.
                            If adet.Contains(UiStrings.Grup1Tip1()) Then
                                belirlenentraversadi = UiStrings.Grup1Poz1()
                            ElseIf adet.Contains(UiStrings.Grup1Tip2()) Then
                                belirlenentraversadi = UiStrings.Grup1Poz2()
                            ElseIf adet.Contains(UiStrings.Grup1Tip3()) Then
                                belirlenentraversadi = UiStrings.Grup1Poz3()
                            ElseIf adet.Contains(UiStrings.Grup1Tip4()) Then
                                belirlenentraversadi = UiStrings.Grup1Poz4()
                            ElseIf adet.Contains(UiStrings.Grup1Tip5()) Then
                                belirlenentraversadi = UiStrings.Grup1Poz5()
                            ElseIf adet.Contains(UiStrings.Grup1Tip6()) Then
                                belirlenentraversadi = UiStrings.Grup1Poz6()
                            ElseIf adet.Contains(UiStrings.Grup1Tip7()) Then
                                belirlenentraversadi = UiStrings.Grup1Poz7()
                            ElseIf adet.Contains(UiStrings.Grup1Tip8()) Then
                                belirlenentraversadi = UiStrings.Grup1Poz8()
                            ElseIf adet.Contains(UiStrings.Grup1Tip9()) Then
                                belirlenentraversadi = UiStrings.Grup1Poz9()
                            ElseIf adet.Contains(UiStrings.Grup1Tip10()) Then
                                belirlenentraversadi = UiStrings.Grup1Poz10()
                            ElseIf adet.Contains(UiStrings.Grup1Tip11()) Then
                                belirlenentraversadi = UiStrings.Grup1Poz10()
                            End If
                            ' For a dictionary-style type, the name filter is rebuilt from the
                            ' part after the first '/': for 'x/abc', traversadi becomes 'a' +
                            ' TanimEki + 'bc'. Mid with a length past the end returns the rest of
                            ' the string. A type without '/' throws on index 1.
                            If adet.Contains(UiStrings.SozlukIsareti()) Then
                                BirimfiyatsozlugutanimAdi = adet.Split("/")(1)
                                traversadi = Left(BirimfiyatsozlugutanimAdi, 1) + UiStrings.TanimEki() + Mid(BirimfiyatsozlugutanimAdi, 2, Len(BirimfiyatsozlugutanimAdi))
                            End If

                            ' CallByName reads a property of the selected price book by its name
                            ' through late binding. The TEDAS book takes a two-step route: the
                            ' name comes from bf_tedas_2021, and the pozno comes from the selected
                            ' book.
                            If CallByName(SecilenBirimFiyatKitabi, UiStrings.FiyatKitabiAlani(), CallType.Get) = UiStrings.TedasKitabi() Then
                                fiyattanimi = UiStrings.NotSet()
                                ' The TEDAS collection is filled on first use only. Later calls
                                ' reuse the loaded list.
                                If bf_tedas_2021.publiccollection.Count = 0 Then bf_tedas_2021.ReadBirimFiyat()
                                'poznolara göre
                                For Each malzemebilgi As malzeme In bf_tedas_2021.publiccollection
                                    ' The first TEDAS item whose pozno starts with the chosen
                                    ' prefix and whose name contains traversadi (case-insensitive)
                                    ' supplies fiyattanimi. If no item matches, fiyattanimi stays
                                    ' NotSet.
                                    If Left(malzemebilgi.pozno, belirlenentraversadi.Length) = belirlenentraversadi Then
                                        'malzemeadıda traverstipiadı varsa kullan
                                        If malzemebilgi.Malzemeadi.ToLower.Contains(traversadi.ToLower) Then
                                            fiyattanimi = malzemebilgi.Malzemeadi
                                            Exit For
                                        End If
                                    End If
                                Next
                                ' traversadi goes back to the raw type string here because the
                                ' dictionary-style name was needed only for the TEDAS name search
                                ' above.
                                traversadi = adet
                                If belirlenentraversadi = UiStrings.Grup1VarsayilanPoz() Then belirlenentraversadi = UiStrings.Grup1TedasVarsayilanPoz()
                                ' The TEDAS prefix overrides are applied in sequence. If adet
                                ' contains one of Tip1–Tip5 and also one of Tip6–Tip11, the second
                                ' line runs last and PozB wins.
                                If adet.Contains(UiStrings.Grup1Tip1()) Or adet.Contains(UiStrings.Grup1Tip2()) Or adet.Contains(UiStrings.Grup1Tip3()) Or adet.Contains(UiStrings.Grup1Tip4()) Or adet.Contains(UiStrings.Grup1Tip5()) Then belirlenentraversadi = UiStrings.Grup1TedasPozA()
                                If adet.Contains(UiStrings.Grup1Tip6()) Or adet.Contains(UiStrings.Grup1Tip7()) Or adet.Contains(UiStrings.Grup1Tip8()) Or adet.Contains(UiStrings.Grup1Tip9()) Or adet.Contains(UiStrings.Grup1Tip10()) Or adet.Contains(UiStrings.Grup1Tip11()) Then belirlenentraversadi = UiStrings.Grup1TedasPozB()
                                ' Only the pozno prefix is matched in this lookup. The record
                                ' takes its pozno from this item but its name from fiyattanimi
                                ' found above, and only the first matching item is added.
                                For Each malzemebilgi As malzeme In CallByName(SecilenBirimFiyatKitabi, UiStrings.MalzemeListesiAlani(), CallType.Get)
                                    If Left(malzemebilgi.pozno, belirlenentraversadi.Length) = belirlenentraversadi Then
                                        ' The merge step splits records on ';' and reads fields 1
                                        ' to 3 as pozno, name and quantity. Every record built in
                                        ' this method has to keep those positions, with the count
                                        ' from bilgi(1) as the quantity.
                                        Dim ss As String = UiStrings.Grup1Kayit() + malzemebilgi.pozno + UiStrings.AlanAyraci() + fiyattanimi.Trim + UiStrings.AlanAyraci() + CStr(drmvAdi) + UiStrings.AlanAyraci() + CStr(hesaplatipi)
                                        traversmiktarlistesi.Add(ss)
                                        Exit For
                                    End If
                                Next
                            Else
                                'malzemeadıda traverstipiadı varsa kullan
                                For Each malzemebilgi As malzeme In CallByName(SecilenBirimFiyatKitabi, UiStrings.MalzemeListesiAlani(), CallType.Get)
                                    ' For non-TEDAS books, an item must match both the pozno
                                    ' prefix and the name filter, and its own trimmed name goes
                                    ' into the record. If nothing matches, this entry adds no
                                    ' record.
                                    If Left(malzemebilgi.pozno, belirlenentraversadi.Length) = belirlenentraversadi Then
                                        If malzemebilgi.Malzemeadi.ToLower.Contains(traversadi.ToLower) Then
                                            Dim ss As String = UiStrings.Grup1Kayit() + malzemebilgi.pozno + UiStrings.AlanAyraci() + malzemebilgi.Malzemeadi.Trim + UiStrings.AlanAyraci() + CStr(drmvAdi) + UiStrings.AlanAyraci() + CStr(hesaplatipi)
                                            traversmiktarlistesi.Add(ss)
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                        ElseIf BetonKonsolVarAG = True Or BetonKonsolVarOG = True Then
                            ' The console prefix starts as NotSet. The exact KonsolTip matches
                            ' come first, and the dictionary-style substring checks below override
                            ' them when both apply.
                            belirlenentraversadi = UiStrings.NotSet()
                            If adet = UiStrings.KonsolTip1() Then
                                belirlenentraversadi = UiStrings.KonsolPoz1()
                                traversadi = UiStrings.NotPrefix() + adet
                            ElseIf adet = UiStrings.KonsolTip2() Then
                                belirlenentraversadi = UiStrings.KonsolPoz2()
                                traversadi = UiStrings.NotPrefix() + adet
                            ElseIf adet = UiStrings.KonsolTip3() Then
                                belirlenentraversadi = UiStrings.KonsolPoz3()
                                traversadi = UiStrings.NotPrefix() + adet
                            ElseIf adet = UiStrings.KonsolTip4() Then
                                belirlenentraversadi = UiStrings.KonsolPoz4()
                                traversadi = UiStrings.NotPrefix() + adet
                            End If
                            ' These substring tests share the '/'-split rule of the plain path, so
                            ' a matching type without '/' throws here too.
                            If adet.Contains(UiStrings.Grup1Tip1()) Then
                                belirlenentraversadi = UiStrings.KonsolSozlukPoz1()
                                Dim sozluktanimAdi As String = adet.Split("/")(1)
                                traversadi = Left(sozluktanimAdi, 1) + UiStrings.TanimEki() + Mid(sozluktanimAdi, 2, Len(sozluktanimAdi))
                            ElseIf adet.Contains(UiStrings.Grup1Tip2()) Then
                                belirlenentraversadi = UiStrings.KonsolSozlukPoz2()
                                Dim sozluktanimAdi As String = adet.Split("/")(1)
                                traversadi = Left(sozluktanimAdi, 1) + UiStrings.TanimEki() + Mid(sozluktanimAdi, 2, Len(sozluktanimAdi))
                            ElseIf adet.Contains(UiStrings.Grup1Tip6()) Then
                                belirlenentraversadi = UiStrings.KonsolSozlukPoz3()
                                Dim sozluktanimAdi As String = adet.Split("/")(1)
                                traversadi = Left(sozluktanimAdi, 1) + UiStrings.TanimEki() + Mid(sozluktanimAdi, 2, Len(sozluktanimAdi))
                            End If
                            ' Continue For skips to the next '|' entry when the type matched no
                            ' console case, so no console record is added for it.
                            If belirlenentraversadi = UiStrings.NotSet() Then Continue For
                            ' In the console lookup, the first item whose pozno starts with the
                            ' chosen prefix is used. Its name is not checked.
                            For Each malzemebilgi As malzeme In CallByName(SecilenBirimFiyatKitabi, UiStrings.MalzemeListesiAlani(), CallType.Get)
                                If Left(malzemebilgi.pozno, belirlenentraversadi.Length) = belirlenentraversadi Then
                                    Dim ss As String = UiStrings.Grup1Kayit() + malzemebilgi.pozno + UiStrings.AlanAyraci() + malzemebilgi.Malzemeadi.Trim + UiStrings.AlanAyraci() + CStr(drmvAdi) + UiStrings.AlanAyraci() + CStr(hesaplatipi)
                                    traversmiktarlistesi.Add(ss)
                                    Exit For
                                End If
                            Next

                        Else
                            belirlenentraversadi = UiStrings.Grup1DemirVarsayilanPoz()
                            traversadi = adet
                            ' Iron pole types with Bolge 0 apply in every region, while others
                            ' must equal bolge. The name must equal adet exactly, and only the
                            ' first match is added. With no match, the entry adds nothing.
                            For Each yeni As DirekTipleri In DemirdirekTipleriCollection
                                If yeni.Bolge = 0 Or yeni.Bolge = bolge Then
                                    If yeni.ADI = adet Then
                                        ' The record name is built from the type name, its Kg
                                        ' value and the two fixed suffixes. The pozno comes from
                                        ' the iron type itself, so no price book lookup is done.
                                        traversadi = yeni.ADI + UiStrings.DemirAdEki() + CStr(yeni.Kg) + UiStrings.DemirKgEki()
                                        belirlenentraversadi = yeni.poz
                                        Dim cs As String = UiStrings.Grup1DemirKayit() + belirlenentraversadi + UiStrings.AlanAyraci() + traversadi + UiStrings.AlanAyraci() + CStr(drmvAdi) + UiStrings.AlanAyraci() + CStr(hesaplatipi)
                                        traversmiktarlistesi.Add(cs)
                                        Exit For
                                    End If
                                End If
                            Next
                        End If

                    Case UiStrings.TraversGrubu2()
                        Dim adet As String = bilgi(2)
                        Dim drmvAdi As Integer = CInt(bilgi(1))
                        ' fiyattanimi is used here as a pozno prefix and belirlenentraversadi as a
                        ' name filter. A type that matches no case keeps the default prefix and
                        ' uses the raw type as the filter.
                        Dim fiyattanimi As String = UiStrings.Grup2VarsayilanPoz()
                        Dim belirlenentraversadi As String = adet
                        If CallByName(SecilenBirimFiyatKitabi, UiStrings.FiyatKitabiAlani(), CallType.Get) <> UiStrings.TedasKitabi() Then
                            ' In the non-TEDAS table, several types share one name filter, such as
                            ' Tip1 and Tip3 with Grup2AdA. Tip12 reuses Grup2Poz5 and sets its
                            ' filter to NotSet.
                            Select Case adet
                                Case UiStrings.Grup2Tip1()
                                    fiyattanimi = UiStrings.Grup2Poz1()
                                    belirlenentraversadi = UiStrings.Grup2AdA()
                                Case UiStrings.Grup2Tip2()
                                    fiyattanimi = UiStrings.Grup2Poz2()
                                    belirlenentraversadi = UiStrings.Grup2AdB()
                                Case UiStrings.Grup2Tip3()
                                    fiyattanimi = UiStrings.Grup2Poz3()
                                    belirlenentraversadi = UiStrings.Grup2AdA()
                                Case UiStrings.Grup2Tip4()
                                    fiyattanimi = UiStrings.Grup2Poz4()
                                    belirlenentraversadi = UiStrings.Grup2AdB()
                                Case UiStrings.Grup2Tip5()
                                    fiyattanimi = UiStrings.Grup2Poz5()
                                    belirlenentraversadi = UiStrings.Grup2Tip5()
                                Case UiStrings.Grup2Tip6()
                                    fiyattanimi = UiStrings.Grup2Poz6()
                                    belirlenentraversadi = UiStrings.Grup2Tip6()
                                Case UiStrings.Grup2Tip7()
                                    fiyattanimi = UiStrings.Grup2Poz7()
                                    belirlenentraversadi = UiStrings.Grup2Tip7()
                                Case UiStrings.Grup2Tip8()
                                    fiyattanimi = UiStrings.Grup2Poz8()
                                    belirlenentraversadi = UiStrings.Grup2Tip6()
                                Case UiStrings.Grup2Tip9()
                                    fiyattanimi = UiStrings.Grup2Poz9()
                                    belirlenentraversadi = UiStrings.Grup2Tip7()
                                Case UiStrings.Grup2Tip10()
                                    fiyattanimi = UiStrings.Grup2Poz10()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup2Tip11()
                                    fiyattanimi = UiStrings.Grup2Poz11()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup2Tip12()
                                    fiyattanimi = UiStrings.Grup2Poz5()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup2Tip13()
                                    fiyattanimi = UiStrings.Grup2Poz12()
                                    belirlenentraversadi = UiStrings.NotSet()
                            End Select
                        Else
                            ' In the TEDAS table, every known type sets its filter to NotSet, so
                            ' only the pozno prefix decides which item is chosen.
                            Select Case adet
                                Case UiStrings.Grup2Tip14()
                                    fiyattanimi = UiStrings.Grup2TedasPoz13()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup2Tip1()
                                    fiyattanimi = UiStrings.Grup2TedasPoz1()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup2Tip2()
                                    fiyattanimi = UiStrings.Grup2TedasPoz2()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup2Tip3()
                                    fiyattanimi = UiStrings.Grup2TedasPoz3()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup2Tip4()
                                    fiyattanimi = UiStrings.Grup2TedasPoz4()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup2Tip5()
                                    fiyattanimi = UiStrings.Grup2TedasPoz5()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup2Tip6()
                                    fiyattanimi = UiStrings.Grup2TedasPoz6()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup2Tip7()
                                    fiyattanimi = UiStrings.Grup2TedasPoz7()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup2Tip8()
                                    fiyattanimi = UiStrings.Grup2TedasPoz8()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup2Tip9()
                                    fiyattanimi = UiStrings.Grup2TedasPoz9()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup2Tip10()
                                    fiyattanimi = UiStrings.Grup2TedasPoz10()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup2Tip11()
                                    fiyattanimi = UiStrings.Grup2TedasPoz11()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup2Tip12()
                                    fiyattanimi = UiStrings.Grup2TedasPoz5()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup2Tip13()
                                    fiyattanimi = UiStrings.Grup2TedasPoz12()
                                    belirlenentraversadi = UiStrings.NotSet()
                            End Select
                        End If

                        ' An entry with more than four fields overrides the tables: its type
                        ' string itself becomes the pozno prefix and the filter becomes NotSet.
                        If bilgi.Count > 4 Then
                            fiyattanimi = bilgi(2)
                            belirlenentraversadi = UiStrings.NotSet()
                        End If

                        For Each malzemebilgi As malzeme In CallByName(SecilenBirimFiyatKitabi, UiStrings.MalzemeListesiAlani(), CallType.Get)
                            ' MalzemeAdiCikarilan is removed from each item name before the
                            ' case-insensitive filter test. The first item that passes both checks
                            ' gives the only group-2 record for this entry.
                            If Left(malzemebilgi.pozno, fiyattanimi.Length) = fiyattanimi AndAlso malzemebilgi.Malzemeadi.Replace(UiStrings.MalzemeAdiCikarilan(), UiStrings.NotSet()).ToLower.Contains(belirlenentraversadi.ToLower) Then
                                Dim ss As String = UiStrings.Grup2Kayit() + malzemebilgi.pozno + UiStrings.AlanAyraci() + malzemebilgi.Malzemeadi.Trim + UiStrings.AlanAyraci() + CStr(drmvAdi) + UiStrings.AlanAyraci() + CStr(hesaplatipi)
                                traversmiktarlistesi.Add(ss)
                                Exit For
                            End If
                        Next

                    Case UiStrings.TraversGrubu3()
                        ' The group-3 type is read with AdetCikarilan removed, so the case tables
                        ' below compare the cleaned string. The override further down reads the
                        ' uncleaned bilgi(2).
                        Dim adet As String = bilgi(2).Replace(UiStrings.AdetCikarilan(), UiStrings.NotSet())
                        Dim drmvAdi As Integer = CInt(bilgi(1))
                        Dim fiyattanimi As String = UiStrings.NotSet()
                        Dim belirlenentraversadi As String = adet
                        If CallByName(SecilenBirimFiyatKitabi, UiStrings.FiyatKitabiAlani(), CallType.Get) <> UiStrings.TedasKitabi() Then
                            Select Case adet
                                Case UiStrings.Grup3Tip1()
                                    fiyattanimi = UiStrings.Grup3Poz1()
                                    ' The count is split into a single part b and a double part a
                                    ' = 2b, using integer division by three. For a count of 9, b
                                    ' is 3 and a is 6. For 2, b falls back to 2 and a is 0. For 0,
                                    ' neither record is written.
                                    Dim a As Double = 2 * Int(drmvAdi / 3)
                                    Dim b As Double = Int(drmvAdi / 3)
                                    If b = 0 Then b = drmvAdi
                                    If b <> 0 Then
                                        If potansvar = False Then
                                            ' Potans poles use one record prefix for both parts.
                                            ' Otherwise the single and double parts get separate
                                            ' prefixes, each followed by its quantity and
                                            ' hesaplatipi.
                                            Dim as1 As String = UiStrings.Grup3TekKayit() + CStr(b) + UiStrings.AlanAyraci() + CStr(hesaplatipi)
                                            traversmiktarlistesi.Add(as1)
                                        Else
                                            Dim as2 As String = UiStrings.Grup3PotansKayit() + CStr(b) + UiStrings.AlanAyraci() + CStr(hesaplatipi)
                                            traversmiktarlistesi.Add(as2)
                                        End If

                                    End If
                                    If a <> 0 Then
                                        If potansvar = False Then
                                            Dim cs As String = UiStrings.Grup3CiftKayit() + CStr(a) + UiStrings.AlanAyraci() + CStr(hesaplatipi)
                                            traversmiktarlistesi.Add(cs)
                                        Else
                                            Dim cs As String = UiStrings.Grup3PotansKayit() + CStr(a) + UiStrings.AlanAyraci() + CStr(hesaplatipi)
                                            traversmiktarlistesi.Add(cs)
                                        End If

                                    End If
                                    ' Exit Select leaves only this inner Select. The catalogue
                                    ' lookup further down still runs with Grup3Poz1 as prefix and
                                    ' adet as name filter, so Tip1 can add a priced record besides
                                    ' its split records.
                                    Exit Select
                                Case UiStrings.Grup3Tip2()
                                    fiyattanimi = UiStrings.Grup3Poz2()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip3()
                                    fiyattanimi = UiStrings.Grup3Poz3()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip4()
                                    fiyattanimi = UiStrings.Grup3Poz4()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip5()
                                    fiyattanimi = UiStrings.Grup3Poz5()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip6()
                                    fiyattanimi = UiStrings.Grup3Poz6()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip7()
                                    fiyattanimi = UiStrings.Grup3Poz7()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip8()
                                    fiyattanimi = UiStrings.Grup3Poz8()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip9()
                                    fiyattanimi = UiStrings.Grup3Poz9()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip10()
                                    ' Tip9 and Tip10 share the same pozno prefix. Every case from
                                    ' Tip2 to Tip13 sets the name filter to NotSet, so the prefix
                                    ' alone picks the item.
                                    fiyattanimi = UiStrings.Grup3Poz9()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip11()
                                    fiyattanimi = UiStrings.Grup3Poz10()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip12()
                                    fiyattanimi = UiStrings.Grup3Poz11()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip13()
                                    fiyattanimi = UiStrings.Grup3Poz12()
                                    belirlenentraversadi = UiStrings.NotSet()
                            End Select
                        Else
                            Select Case adet
                                Case UiStrings.Grup3Tip1()
                                    fiyattanimi = UiStrings.Grup3Poz1()
                                    ' The TEDAS branch splits the count exactly as the branch
                                    ' above, with TEDAS record prefixes. Its Tip1 prefix is the
                                    ' same Grup3Poz1.
                                    Dim a As Double = 2 * Int(drmvAdi / 3)
                                    Dim b As Double = Int(drmvAdi / 3)
                                    If b = 0 Then b = drmvAdi
                                    If b <> 0 Then
                                        If potansvar = False Then
                                            Dim as1 As String = UiStrings.Grup3TedasTekKayit() + CStr(b) + UiStrings.AlanAyraci() + CStr(hesaplatipi)
                                            traversmiktarlistesi.Add(as1)
                                        Else
                                            Dim asp As String = UiStrings.Grup3TedasPotansKayit() + CStr(b) + UiStrings.AlanAyraci() + CStr(hesaplatipi)
                                            traversmiktarlistesi.Add(asp)
                                        End If

                                    End If
                                    If a <> 0 Then
                                        If potansvar = False Then
                                            Dim cs As String = UiStrings.Grup3TedasCiftKayit() + CStr(a) + UiStrings.AlanAyraci() + CStr(hesaplatipi)
                                            traversmiktarlistesi.Add(cs)
                                        Else
                                            Dim csp As String = UiStrings.Grup3TedasPotansKayit() + CStr(a) + UiStrings.AlanAyraci() + CStr(hesaplatipi)
                                            traversmiktarlistesi.Add(csp)
                                        End If

                                    End If
                                    Exit Select
                                Case UiStrings.Grup3Tip2()
                                    fiyattanimi = UiStrings.Grup3TedasPoz2()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip3()
                                    fiyattanimi = UiStrings.Grup3TedasPoz3()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip4()
                                    fiyattanimi = UiStrings.Grup3TedasPoz4()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip5()
                                    fiyattanimi = UiStrings.Grup3TedasPoz5()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip6()
                                    fiyattanimi = UiStrings.Grup3TedasPoz6()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip7()
                                    fiyattanimi = UiStrings.Grup3TedasPoz7()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip8()
                                    fiyattanimi = UiStrings.Grup3TedasPoz8()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip9()
                                    fiyattanimi = UiStrings.Grup3TedasPoz9()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip10()
                                    fiyattanimi = UiStrings.Grup3TedasPoz9()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip11()
                                    fiyattanimi = UiStrings.Grup3TedasPoz10()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip12()
                                    fiyattanimi = UiStrings.Grup3TedasPoz11()
                                    belirlenentraversadi = UiStrings.NotSet()
                                Case UiStrings.Grup3Tip13()
                                    fiyattanimi = UiStrings.Grup3TedasPoz12()
                                    belirlenentraversadi = UiStrings.NotSet()
                            End Select
                        End If

                        ' The raw type string is used as a pozno prefix only when no table case
                        ' matched and the entry has more than three fields. In that case the name
                        ' filter is set to NotSet.
                        If bilgi.Count > 3 And fiyattanimi = UiStrings.NotSet() Then
                            fiyattanimi = bilgi(2)
                            belirlenentraversadi = UiStrings.NotSet()
                        End If

                        'belirlenentraversadi serigrafı
                        For Each malzemebilgi As malzeme In CallByName(SecilenBirimFiyatKitabi, UiStrings.MalzemeListesiAlani(), CallType.Get)
                            ' This follows the same first-match rule as group 2. The group-3
                            ' record prefix keeps these records apart from group 1 and group 2
                            ' records during the merge.
                            If Left(malzemebilgi.pozno, fiyattanimi.Length) = fiyattanimi AndAlso malzemebilgi.Malzemeadi.Replace(UiStrings.MalzemeAdiCikarilan(), UiStrings.NotSet()).ToLower.Contains(belirlenentraversadi.ToLower) Then
                                Dim ss As String = UiStrings.Grup3Kayit() + malzemebilgi.pozno + UiStrings.AlanAyraci() + malzemebilgi.Malzemeadi.Trim + UiStrings.AlanAyraci() + CStr(drmvAdi) + UiStrings.AlanAyraci() + CStr(hesaplatipi)
                                traversmiktarlistesi.Add(ss)
                                Exit For
                            End If
                        Next
                    ' Entries with any other group code are skipped and add nothing.
                    Case Else

                End Select

            Next

            Dim traversattname As String = DirekSembol.Attributes(UiStrings.TraversKey()).DefaultValue
            Dim konsolattname As String = DirekSembol.Attributes(UiStrings.KonsolKey()).DefaultValue

            ' tarliktipilist collects each distinct field-1 and field-2 pair in order of first
            ' appearance. Its order sets the order of the merged records.
            Dim tarliktipilist As List(Of String) = New List(Of String)
            For Each str As String In traversmiktarlistesi
                Dim malzemebilgi() As String = str.Split(";")
                ' A line is a note when its first character is NotPrefix or when it is one of
                ' the kept notes. Notes are not grouped here and are appended after the records.
                If Left(malzemebilgi(0), 1) <> UiStrings.NotPrefix() And Not korunanNotlar.Contains(str) Then
                    If tarliktipilist.Contains(malzemebilgi(1) + UiStrings.AlanAyraci() + malzemebilgi(2)) = False Then tarliktipilist.Add(malzemebilgi(1) + UiStrings.AlanAyraci() + malzemebilgi(2))
                End If
            Next
            Dim traversmiktarlistesi2 As List(Of String) = New List(Of String)
            For Each ex As String In tarliktipilist
                ' The total is an Integer, so each CDbl quantity added is converted back to a
                ' whole number. Two records with the same fields 1 and 2 and quantities 2 and 3
                ' merge into one record with quantity 5.
                Dim tarliktoplam As Integer = 0
                Dim malzemesi As String = UiStrings.NotSet()
                For Each yy As String In traversmiktarlistesi
                    Dim malzemebilgi() As String = yy.Split(";")
                    If Not korunanNotlar.Contains(yy) AndAlso Left(malzemebilgi(0), 1) <> UiStrings.NotPrefix() AndAlso malzemebilgi(1) + UiStrings.AlanAyraci() + malzemebilgi(2) = ex Then
                        tarliktoplam = tarliktoplam + CDbl(malzemebilgi(3))
                        ' The first record with this key is used as the template. Its prefix and
                        ' its hesaplatipi field carry into the merged line.
                        If malzemesi = UiStrings.NotSet() Then malzemesi = yy
                    End If
                Next
                ' The template is always found, because each key came from a record in the same
                ' list. Only field 3 is replaced.
                Dim ss() As String = malzemesi.Split(";")
                ss(3) = CStr(tarliktoplam)
                Dim sstoplam As String = UiStrings.NotSet()
                ' Every field, the last one included, is followed by AlanAyraci. A merged record
                ' therefore ends with that separator, unlike the records built above.
                For n As Integer = 0 To ss.Count - 1
                    sstoplam += ss(n) + UiStrings.AlanAyraci()
                Next
                traversmiktarlistesi2.Add(sstoplam)
            Next

            tarliktipilist = Nothing

            ' The attribute is cleared and then filled in two passes: merged records first, then
            ' notes in list order. Each line ends with KayitAyraci.
            att.DefaultValue = UiStrings.NotSet()
            For Each s As String In traversmiktarlistesi2
                att.DefaultValue &= s + UiStrings.KayitAyraci()
            Next
            For Each s2 As String In traversmiktarlistesi
                Dim malzemebilgi() As String = s2.Split(";")
                ' The same note test as in the grouping step is used here, so every line left out
                ' of the merge is written back unchanged.
                If Left(malzemebilgi(0), 1) = UiStrings.NotPrefix() Or korunanNotlar.Contains(s2) Then att.DefaultValue &= s2 + UiStrings.KayitAyraci()
            Next


            ' The edited att is stored back under TraversNotKey. If AttributeStructureShort is a
            ' value type, this line is the only way the changes reach the symbol.
            DirekSembol.Attributes(UiStrings.TraversNotKey()) = att
            traversmiktarlistesi2 = Nothing
            traversmiktarlistesi = Nothing
        End If
    End Sub
End Class
End Namespace
