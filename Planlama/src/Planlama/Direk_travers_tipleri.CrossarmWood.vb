' Rebuilds the travers list kept in a pole symbol's UiStrings.jn attribute from a "|"-separated
' input whose entries are ";"-separated fields. Old items that start with UiStrings.cy or contain
' UiStrings.NG are carried over. Each new entry is matched by code prefix and name against the
' item list read from SecilenBirimFiyatKitabi through its UiStrings.IY property, or in one branch
' against DemirdirekTipleriCollection. Each match becomes a record of kind tag, item code, name,
' count and calculation type. Records with equal code and name are then merged by summing counts,
' and the attribute is rewritten with the merged records followed by the UiStrings.cy records.
Imports Localization
Imports ObjLib
Namespace Planlama
Partial Public Class Direk_travers_tipleri

    ''' <summary>
    ''' Field 0 of each entry picks the branch, field 1 is the count and field 2 the text or code.
    ''' bolge filters steel pole types, and potansvar switches the UiStrings.BjR branch from the
    ''' catalog to DemirdirekTipleriCollection. Nothing is returned; the result is the rewritten
    ''' attribute on DirekSembol.
    ''' </summary>
    Public Shared Sub TraversBilgisiisle_agac(DirekSembol As BlockInsert, traverstipiStr As String, bolge As Integer, potansvar As Boolean, BetonKonsolVarAG As Boolean, BetonKonsolVarOG As Boolean)
        ' Both attributes are read before the early-exit check; HesaplamaTipi becomes the last
        ' field of every record built below.
        Dim DirekFlags As DirekOzellikFlag = DirekSembol.Attributes(UiStrings.NE).DefaultValue
        Dim HesaplamaTipi As HesaplaTipi = DirekSembol.Attributes(UiStrings.Hd).DefaultValue
        ' Leaves the symbol untouched when it carries the Hatali flag or while the shared
        ' GeciciKilit lock is set.
        If DirekFlags.HasFlag(DirekOzellikFlag.Hatali) Or GeciciKilit = True Then Return
        ' Without the UiStrings.jn attribute there is nowhere to store the result, and an input
        ' equal to UiStrings.Bx leaves the stored list as it was.
        If DirekSembol.Attributes.ContainsKey(UiStrings.jn) And traverstipiStr <> UiStrings.Bx Then
            Dim traversleri As String() = traverstipiStr.Split("|")
            Dim DirekAtrrs As AttributeStructureShort = DirekSembol.Attributes.Item(UiStrings.jn)
            ' Read before the attribute is reset on the next line, so the old items can still be
            ' filtered into Listem.
            Dim PreviousValue As String() = DirekAtrrs.DefaultValue.ToString.Split("|")
            DirekAtrrs.DefaultValue = UiStrings.Bx
            Dim Listem As New List(Of String)
            Dim ControList As New List(Of String)
            For Each item In PreviousValue
                ' The UiStrings.cy items are appended verbatim at the end, while kept items
                ' without that prefix (those containing UiStrings.NG) take part in the count merge
                ' with the new records.
                If item <> UiStrings.Bx AndAlso (Left(item, 1) = UiStrings.cy Or item.Contains(UiStrings.NG)) Then
                    Listem.Add(item)
                End If
            Next
            ControList.ToArray()
            ControList = Nothing

            ' Each "|"-separated part is handled on its own; an entry whose field 0 matches none
            ' of the three kinds adds nothing.
            For i = 0 To traversleri.Count - 1
                Dim travers1 As String() = traversleri(i).Split(";")
                Select Case travers1(0)
                    Case UiStrings.BjR
                        Dim txt As String = travers1(2)
                        ' Field 1 is converted implicitly to Integer, so a non-numeric count
                        ' throws here.
                        Dim adet As Integer = travers1(1)
                        Dim pozno As String = UiStrings.BKp
                        Dim txt2 As String = txt
                        If Not potansvar Then
                            Dim pozlistesineklenecek As String = ""
                            ' Without potansvar, the code prefix is chosen by the first marker the
                            ' text contains, tested in the order UiStrings.BkD, UiStrings.Bkd,
                            ' UiStrings.BKs. When none is present, prefix UiStrings.BKp and the
                            ' unchanged text are used.
                            If txt.Contains(UiStrings.BkD) Then
                                pozno = UiStrings.KX
                                Dim kisalt As String = txt.Split("-")(1)
                                ' Takes the part after the first "-" and inserts UiStrings.FB
                                ' after its first character, e.g. a segment "ABC" becomes "A" & FB
                                ' & "BC". A text without "-" gives Split a single element, and the
                                ' index throws.
                                txt2 = Left(kisalt, 1) & UiStrings.FB & Mid(kisalt, 2, Len(kisalt))
                            ElseIf txt.Contains(UiStrings.Bkd) Then
                                pozno = UiStrings.Kx
                                Dim kisalt As String = txt.Split("-")(1)
                                txt2 = Left(kisalt, 1) & UiStrings.FB & Mid(kisalt, 2, Len(kisalt))
                            ElseIf txt.Contains(UiStrings.BKs) Then
                                pozno = UiStrings.Kz
                                Dim kisalt As String = txt.Split("-")(1)
                                txt2 = Left(kisalt, 1) & UiStrings.FB & Mid(kisalt, 2, Len(kisalt))
                            End If
                            ' Only the first catalog item whose code starts with the prefix and
                            ' whose name contains txt2, ignoring case, is recorded. With no match
                            ' the entry adds nothing.
                            For Each ohs As malzeme In CallByName(SecilenBirimFiyatKitabi, UiStrings.IY, CallType.Get)
                                If Left(ohs.pozno, pozno.Length) = pozno AndAlso ohs.Malzemeadi.ToLower.Contains(txt2.ToLower) Then
                                    pozlistesineklenecek = UiStrings.BKv & ohs.pozno & UiStrings.GA & ohs.Malzemeadi.Trim & UiStrings.GA & adet & UiStrings.GA & HesaplamaTipi
                                    Listem.Add(pozlistesineklenecek)
                                    Exit For
                                End If
                            Next
                        Else
                            ' With potansvar the entry is resolved against steel pole types
                            ' instead of the catalog.
                            pozno = UiStrings.Bjs
                            txt2 = txt
                            For Each direk As DirekTipleri In DemirdirekTipleriCollection
                                ' A type with Bolge 0 matches any bolge passed in; otherwise the
                                ' regions must be equal, and ADI must equal the text exactly.
                                If direk.Bolge = 0 Or direk.Bolge = bolge Then
                                    If direk.ADI = txt Then
                                        ' The recorded name is ADI, UiStrings.jx, Kg and
                                        ' UiStrings.Bju concatenated, and the code comes from the
                                        ' type's poz.
                                        txt2 = direk.ADI & UiStrings.jx & direk.Kg & UiStrings.Bju
                                        pozno = direk.poz
                                        Dim pozlistesineklenecek As String = UiStrings.BjW & pozno & UiStrings.GA & txt2 & UiStrings.GA & adet & UiStrings.GA & HesaplamaTipi
                                        Listem.Add(pozlistesineklenecek)
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    Case UiStrings.Bjr
                        Dim txt As String = travers1(2)
                        Dim adet As Integer = travers1(1)
                        ' Two tables map the entry text to a code prefix and a name filter. Text
                        ' found in neither keeps prefix UiStrings.Bjw and uses the text itself as
                        ' the filter.
                        Dim PozNoFindstring As String = UiStrings.Bjw
                        Dim PozNonoktalarla As String = txt
                        ' The catalog's UiStrings.DD property is read late-bound; comparing it
                        ' with UiStrings.Ck picks which table applies. In the second table every
                        ' filter is UiStrings.Bx, which accepts any name with the prefix.
                        If CallByName(SecilenBirimFiyatKitabi, UiStrings.DD, CallType.Get) <> UiStrings.Ck Then
                            Select Case txt
                                Case UiStrings.Lj
                                    PozNoFindstring = UiStrings.ki : PozNonoktalarla = UiStrings.Kd
                                Case UiStrings.BjX
                                    PozNoFindstring = UiStrings.BKa : PozNonoktalarla = UiStrings.BKB
                                Case UiStrings.Bjx
                                    PozNoFindstring = UiStrings.BKb : PozNonoktalarla = UiStrings.Kd
                                Case UiStrings.BjY
                                    PozNoFindstring = UiStrings.BKC : PozNonoktalarla = UiStrings.BKB
                                Case UiStrings.bf
                                    PozNoFindstring = UiStrings.kj : PozNonoktalarla = UiStrings.bf
                                Case UiStrings.Jk
                                    PozNoFindstring = UiStrings.kk : PozNonoktalarla = UiStrings.Jk
                                Case UiStrings.JL
                                    PozNoFindstring = UiStrings.kl : PozNonoktalarla = UiStrings.JL
                                Case UiStrings.Bjy
                                    PozNoFindstring = UiStrings.BKc : PozNonoktalarla = UiStrings.Jk
                                Case UiStrings.BjZ
                                    PozNoFindstring = UiStrings.BKD : PozNonoktalarla = UiStrings.JL
                                Case UiStrings.Bjz
                                    PozNoFindstring = UiStrings.BKd : PozNonoktalarla = UiStrings.Bx
                                Case UiStrings.BKA
                                    PozNoFindstring = UiStrings.BKE : PozNonoktalarla = UiStrings.Bx
                                Case UiStrings.BjL
                                    PozNoFindstring = UiStrings.kj : PozNonoktalarla = UiStrings.Bx
                                Case UiStrings.kh
                                    PozNoFindstring = UiStrings.km : PozNonoktalarla = UiStrings.Bx
                            End Select
                        Else
                            Select Case txt
                                Case UiStrings.axw
                                    PozNoFindstring = UiStrings.BKe : PozNonoktalarla = UiStrings.Bx
                                Case UiStrings.Lj
                                    PozNoFindstring = UiStrings.LK : PozNonoktalarla = UiStrings.Bx
                                Case UiStrings.BjX
                                    PozNoFindstring = UiStrings.BKF : PozNonoktalarla = UiStrings.Bx
                                Case UiStrings.Bjx
                                    PozNoFindstring = UiStrings.BKf : PozNonoktalarla = UiStrings.Bx

                                Case UiStrings.BjY
                                    PozNoFindstring = UiStrings.BKG : PozNonoktalarla = UiStrings.Bx
                                Case UiStrings.bf
                                    PozNoFindstring = UiStrings.Lk : PozNonoktalarla = UiStrings.Bx
                                Case UiStrings.Jk
                                    PozNoFindstring = UiStrings.LL : PozNonoktalarla = UiStrings.Bx
                                Case UiStrings.JL
                                    PozNoFindstring = UiStrings.Ll : PozNonoktalarla = UiStrings.Bx

                                Case UiStrings.Bjy
                                    PozNoFindstring = UiStrings.BKg : PozNonoktalarla = UiStrings.Bx
                                Case UiStrings.BjZ
                                    PozNoFindstring = UiStrings.BKH : PozNonoktalarla = UiStrings.Bx
                                Case UiStrings.Bjz
                                    PozNoFindstring = UiStrings.BKh : PozNonoktalarla = UiStrings.Bx
                                Case UiStrings.BKA
                                    PozNoFindstring = UiStrings.BKI : PozNonoktalarla = UiStrings.Bx
                                Case UiStrings.BjL
                                    PozNoFindstring = UiStrings.Lk : PozNonoktalarla = UiStrings.Bx
                                Case UiStrings.kh
                                    PozNoFindstring = UiStrings.LM : PozNonoktalarla = UiStrings.Bx
                            End Select
                        End If
                        ' An entry with more than four fields carries its own code prefix in field
                        ' 2, which overrides both tables and accepts any name.
                        If travers1.Count > 4 Then
                            PozNoFindstring = travers1(2)
                            PozNonoktalarla = UiStrings.Bx
                        End If
                        ' The first pass matches the current code. The second pass matches
                        ' pozno_eski but still records the current code. An item whose current
                        ' code also matches is skipped in the second pass.
                        For Each ohs As malzeme In CallByName(SecilenBirimFiyatKitabi, UiStrings.IY, CallType.Get)
                            ' UiStrings.bz is replaced with UiStrings.Bx in the item name before
                            ' the case-insensitive containment test.
                            If Left(ohs.pozno, PozNoFindstring.Length) = PozNoFindstring AndAlso (ohs.Malzemeadi.Replace(UiStrings.bz, UiStrings.Bx).ToLower.Contains(PozNonoktalarla.ToLower) Or PozNonoktalarla = UiStrings.Bx) Then
                                Dim pozlistesineklenecek As String = UiStrings.Bjj & ohs.pozno & UiStrings.GA & ohs.Malzemeadi.Trim & UiStrings.GA & adet & UiStrings.GA & HesaplamaTipi
                                Listem.Add(pozlistesineklenecek)
                                Exit For
                            End If
                        Next
                        For Each ohs As malzeme In CallByName(SecilenBirimFiyatKitabi, UiStrings.IY, CallType.Get)
                            ' Each pass may add one record, so one entry can yield two records
                            ' with different codes. They merge later only if their code and name
                            ' are equal.
                            If Left(ohs.pozno_eski, PozNoFindstring.Length) = PozNoFindstring AndAlso Left(ohs.pozno, PozNoFindstring.Length) <> PozNoFindstring AndAlso (ohs.Malzemeadi.Replace(UiStrings.bz, UiStrings.Bx).ToLower.Contains(PozNonoktalarla.ToLower) Or PozNonoktalarla = UiStrings.Bx) Then
                                Dim pozlistesineklenecek As String = UiStrings.Bjj & ohs.pozno & UiStrings.GA & ohs.Malzemeadi.Trim & UiStrings.GA & adet & UiStrings.GA & HesaplamaTipi
                                Listem.Add(pozlistesineklenecek)
                                Exit For
                            End If
                        Next
                    ' Same two-table scheme as the UiStrings.Bjr branch, applied to the text with
                    ' UiStrings.bq removed. Here an unlisted text leaves the prefix at
                    ' UiStrings.Bx and keeps the text as the name filter.
                    Case UiStrings.BjS
                        Dim txt As String = travers1(2).Replace(UiStrings.bq, UiStrings.Bx)
                        Dim adet As Integer = travers1(1)
                        Dim pozno As String = UiStrings.Bx
                        Dim txt2 As String = txt
                        If CallByName(SecilenBirimFiyatKitabi, UiStrings.DD, CallType.Get) <> UiStrings.Ck Then
                            Select Case txt
                                Case UiStrings.Lm
                                    pozno = UiStrings.BKi
                                    ' For UiStrings.Lm the count is split into two ready-made
                                    ' records, two thirds and one third, each rounded down. For
                                    ' example, adet 9 gives 6 and 3, while adet 2 gives 0 and 0,
                                    ' so the first becomes 2 and the second is skipped.
                                    Dim adet1 As Double = 2 * Int(adet / 3)
                                    Dim adet2 As Double = Int(adet / 3)
                                    If adet1 = 0 Then adet1 = adet
                                    Dim ilcididondurulecek As String = UiStrings.BKJ & adet1 & UiStrings.GA & HesaplamaTipi
                                    Listem.Add(ilcididondurulecek)
                                    ' Exit Select leaves only the inner Select Case txt. The
                                    ' override check and the catalog search below still run with
                                    ' prefix UiStrings.BKi and the text as filter.
                                    If adet2 = 0 Then Exit Select
                                    ilcididondurulecek = UiStrings.BKJ & adet2 & UiStrings.GA & HesaplamaTipi
                                    Listem.Add(ilcididondurulecek)

                                Case UiStrings.LN
                                    pozno = UiStrings.BKj : txt2 = UiStrings.Bx
                                Case UiStrings.Ln
                                    pozno = UiStrings.BKK : txt2 = UiStrings.Bx
                                Case UiStrings.LO
                                    pozno = UiStrings.BKk : txt2 = UiStrings.Bx
                                Case UiStrings.Lo
                                    pozno = UiStrings.BKL : txt2 = UiStrings.Bx
                                Case UiStrings.LP
                                    pozno = UiStrings.BKl : txt2 = UiStrings.Bx
                                Case UiStrings.Lp
                                    pozno = UiStrings.BKM : txt2 = UiStrings.Bx
                                Case UiStrings.LQ
                                    pozno = UiStrings.BKm : txt2 = UiStrings.Bx
                                Case UiStrings.Lq
                                    pozno = UiStrings.nB : txt2 = UiStrings.Bx
                                Case UiStrings.KB
                                    pozno = UiStrings.nB : txt2 = UiStrings.Bx
                                Case UiStrings.KC
                                    pozno = UiStrings.BKN : txt2 = UiStrings.Bx
                                Case UiStrings.Ka
                                    pozno = UiStrings.BKn : txt2 = UiStrings.Bx
                                Case UiStrings.Kb
                                    pozno = UiStrings.BKO : txt2 = UiStrings.Bx
                            End Select
                        Else
                            Select Case txt
                                Case UiStrings.Lm
                                    pozno = UiStrings.BKi
                                    ' Same count split as the other table, with UiStrings.BKo as
                                    ' the record head.
                                    Dim adet1 As Double = 2 * Int(adet / 3)
                                    Dim adet2 As Double = Int(adet / 3)
                                    If adet1 = 0 Then adet1 = adet
                                    Dim ilcididondurulecek As String = UiStrings.BKo & adet1 & UiStrings.GA & HesaplamaTipi
                                    Listem.Add(ilcididondurulecek)
                                    If adet2 = 0 Then Exit Select
                                    ilcididondurulecek = UiStrings.BKo & adet2 & UiStrings.GA & HesaplamaTipi
                                    Listem.Add(ilcididondurulecek)

                                Case UiStrings.LN
                                    pozno = UiStrings.Ls : txt2 = UiStrings.Bx
                                Case UiStrings.Ln
                                    pozno = UiStrings.LT : txt2 = UiStrings.Bx
                                Case UiStrings.LO
                                    pozno = UiStrings.Lt : txt2 = UiStrings.Bx
                                Case UiStrings.Lo
                                    pozno = UiStrings.LU : txt2 = UiStrings.Bx
                                Case UiStrings.LP
                                    pozno = UiStrings.Lu : txt2 = UiStrings.Bx
                                Case UiStrings.Lp
                                    pozno = UiStrings.LV : txt2 = UiStrings.Bx
                                Case UiStrings.LQ
                                    pozno = UiStrings.Lv : txt2 = UiStrings.Bx
                                Case UiStrings.Lq
                                    pozno = UiStrings.LW : txt2 = UiStrings.Bx
                                Case UiStrings.KB
                                    pozno = UiStrings.LW : txt2 = UiStrings.Bx
                                Case UiStrings.KC
                                    pozno = UiStrings.Lw : txt2 = UiStrings.Bx
                                Case UiStrings.Ka
                                    pozno = UiStrings.LX : txt2 = UiStrings.Bx
                                Case UiStrings.Kb
                                    pozno = UiStrings.Lx : txt2 = UiStrings.Bx
                            End Select
                        End If
                        ' Only a text left unmapped by the tables and having more than three
                        ' fields takes field 2 as the prefix. This is the raw field, before
                        ' UiStrings.bq is removed, and it accepts any name.
                        If travers1.Count > 3 And pozno = UiStrings.Bx Then
                            pozno = travers1(2)
                            txt2 = UiStrings.Bx
                        End If
                        ' The catalog search and the pozno_eski second pass below mirror the
                        ' UiStrings.Bjr branch and tag records with UiStrings.BKP.
                        For Each ohs As malzeme In CallByName(SecilenBirimFiyatKitabi, UiStrings.IY, CallType.Get)
                            If Left(ohs.pozno, pozno.Length) = pozno AndAlso (ohs.Malzemeadi.Replace(UiStrings.bz, UiStrings.Bx).ToLower.Contains(txt2.ToLower) Or txt2 = UiStrings.Bx) Then
                                Dim pozlistesineklenecek As String = UiStrings.BKP & ohs.pozno & UiStrings.GA & ohs.Malzemeadi.Trim & UiStrings.GA & adet & UiStrings.GA & HesaplamaTipi
                                Listem.Add(pozlistesineklenecek)
                                Exit For
                            End If
                        Next
                        For Each ohs As malzeme In CallByName(SecilenBirimFiyatKitabi, UiStrings.IY, CallType.Get)
                            If Left(ohs.pozno_eski, pozno.Length) = pozno AndAlso Left(ohs.pozno, pozno.Length) <> pozno AndAlso (ohs.Malzemeadi.Replace(UiStrings.bz, UiStrings.Bx).ToLower.Contains(txt2.ToLower) Or txt2 = UiStrings.Bx) Then
                                Dim pozlistesineklenecek As String = UiStrings.BKP & ohs.pozno & UiStrings.GA & ohs.Malzemeadi.Trim & UiStrings.GA & adet & UiStrings.GA & HesaplamaTipi
                                Listem.Add(pozlistesineklenecek)
                                Exit For
                            End If
                        Next
                End Select

            Next

            ' Collects the distinct keys (field 1 joined to field 2 with UiStrings.GA) of every
            ' record not tagged UiStrings.cy, in first-seen order. Kept old items must split into
            ' at least four fields, or the indexing here or in the sum throws.
            Dim yenitravers As New List(Of String)

            For Each item In Listem
                Dim itemtmp As String() = item.Split(";")
                If Left(itemtmp(0), 1) <> UiStrings.cy Then
                    If Not yenitravers.Contains(itemtmp(1) & UiStrings.GA & itemtmp(2)) Then yenitravers.Add(itemtmp(1) & UiStrings.GA & itemtmp(2))
                End If
            Next

            Dim nihaiTraverslistesi As New List(Of String)
            For Each newTravers In yenitravers
                ' Sums field 3 of every non-UiStrings.cy record with this key, e.g. counts 2 and 3
                ' under one key give a merged count of 5. CDbl parses the field, and each addition
                ' is converted back to Integer, so fractional counts are rounded.
                Dim toplamadet As Integer = 0
                Dim referans As String = UiStrings.Bx
                For Each oldTravers In Listem
                    Dim olditemtmp As String() = oldTravers.Split(";")
                    If olditemtmp(1) & UiStrings.GA & olditemtmp(2) = newTravers And Left(olditemtmp(0), 1) <> UiStrings.cy Then
                        toplamadet += CDbl(olditemtmp(3))
                        ' The first record with the key supplies the kind tag, name, calculation
                        ' type and any further fields of the merged record.
                        If referans = UiStrings.Bx Then referans = oldTravers
                    End If
                Next
                Dim itemtmp As String() = referans.Split(";")
                itemtmp(3) = toplamadet
                Dim txt As String = UiStrings.Bx
                ' Puts UiStrings.GA after every field, so the merged record ends with a trailing
                ' UiStrings.GA.
                For i = 0 To itemtmp.Count - 1
                    txt = txt & itemtmp(i) & UiStrings.GA
                Next
                nihaiTraverslistesi.Add(txt)
            Next
            yenitravers = Nothing
            ' The value is rebuilt from scratch: merged records first, each followed by
            ' UiStrings.GK.
            DirekAtrrs.DefaultValue = UiStrings.Bx
            For Each nihaiTraverss In nihaiTraverslistesi
                DirekAtrrs.DefaultValue &= nihaiTraverss & UiStrings.GK
            Next
            ' UiStrings.cy records are never merged. They follow in Listem order with their text
            ' unchanged: kept old items first, then any new ones.
            For Each newTravers In Listem
                If Left(newTravers.Split(";")(0), 1) = UiStrings.cy Then
                    DirekAtrrs.DefaultValue &= newTravers & UiStrings.GK
                End If
            Next
            ' Stores DirekAtrrs back under UiStrings.jn so the symbol's attribute holds the
            ' rebuilt value.
            DirekSembol.Attributes(UiStrings.jn) = DirekAtrrs
            nihaiTraverslistesi = Nothing
        End If
    End Sub

End Class
End Namespace
