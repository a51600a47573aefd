' Builds the material list for a single pole and stores it in a block attribute. It first resets
' the shared MetrajPozItems list and PlanningState.MeasurementItems. The pole's material kind,
' read by name from TipProje, then decides which items go to EnhAddMalzeme_2025 and
' EntityExporter.ProcessMaterial. After that come the common conductor and Seksiyoner entries,
' izolator_incele and, for Trafo poles, tr_malzeme_secimi. Last, the attribute keyed by
' UiStrings.jn() is split into records, records of the fifteen listed types are dropped, and those
' types are written again from MetrajPozItems, so a second run on the same pole replaces them
' instead of adding duplicates.
Imports ObjLib

Namespace Planlama
Partial Public Class classplanlama

    Shared Sub enh_metrajagonder_2025(ByVal dir1 As Direk, ByVal planlamadirek As BlockInsert)
        ' MetrajPozItems is shared, not local, so it is emptied first; otherwise items gathered
        ' for an earlier pole would be written into this pole's attribute at the end.
        MetrajPozItems.Clear()

        App.Symbols.PlanningState.MeasurementItems = Nothing
        ' A fresh list is assigned instead of clearing the old one, so any code still holding the
        ' previous list keeps its contents.
        App.Symbols.PlanningState.MeasurementItems = New List(Of MetrajPozTip)


        ' These three values are the defaults; the material-kind branches below overwrite them,
        ' and the Normal and Kompozit branches pass them on to ProcessMaterial.
        Dim direkcinsi As String = Localization.UiStrings.gk()
        Dim diregi1 As String = dir1.DirekTipi
        Dim diregicap2 As String = Localization.UiStrings.Bx()
        ' CallByName reads a TipProje property by the name UiStrings.iS() returns, late-bound at
        ' run time. The result is compared with DirekCesitType values, and the same read is
        ' repeated as the last argument of most EnhAddMalzeme_2025 calls.
        Select Case CallByName(dir1.TipProje, Localization.UiStrings.iS(), CallType.Get)
            Case DirekCesitType.Beton
                direkcinsi = Localization.UiStrings.gL()
            Case DirekCesitType.Celik
                direkcinsi = Localization.UiStrings.gk()
                diregicap2 = Localization.UiStrings.jy()
                ' Only steel poles that carry a transformer get this extra item. A TrafoGucu of
                ' 250 takes the iT() item and 400 takes the it() item, because the boundary value
                ' 250 falls into the first branch.
                If dir1.Direktasiyicitip = direktasimatip.Trafo Then
                    If dir1.TrafoGucu <= 250 Then
                        EnhAddMalzeme_2025(3, Localization.UiStrings.iT(), 1, 0, , True, dir1.Direk_Tesis_Durumu, CallByName(dir1.TipProje, Localization.UiStrings.iS(), CallType.Get))
                    Else
                        EnhAddMalzeme_2025(3, Localization.UiStrings.it(), 1, 0, , True, dir1.Direk_Tesis_Durumu, CallByName(dir1.TipProje, Localization.UiStrings.iS(), CallType.Get))
                    End If
                End If
                ' The pole type itself is recorded with first argument 1 and quantity 1 before any
                ' cross-arm items.
                EnhAddMalzeme_2025(1, dir1.DirekTipi, 1, 0, , True, dir1.Direk_Tesis_Durumu, CallByName(dir1.TipProje, Localization.UiStrings.iS(), CallType.Get))

                If dir1.TraversTipi IsNot Nothing Then
                    Dim taversno As String = dir1.TraversTipi
                    Dim traversnosag As String = Localization.UiStrings.Bx()
                    Dim traversnoust As String = Localization.UiStrings.Bx()
                    ' When TraversTipi contains the GK() marker, it is read as up to three
                    ' '|'-separated parts: the first becomes taversno, the second traversnosag,
                    ' and an optional third traversnoust. Parts that are absent keep the Bx()
                    ' default.
                    If taversno.Contains(Localization.UiStrings.GK()) Then
                        taversno = dir1.TraversTipi.Split("|"c)(0)
                        traversnosag = dir1.TraversTipi.Split("|"c)(1)
                        If dir1.TraversTipi.Split("|"c).Count > 2 Then traversnoust = dir1.TraversTipi.Split("|"c)(2)
                    End If
                    ' VB evaluates this as (taversno = Bx()) = False, so the item is added only
                    ' when the part differs from the Bx() default it started with. The same
                    ' pattern guards the other two parts.
                    If taversno = Localization.UiStrings.Bx() = False Then
                        Dim traversIsmu As Boolean = False
                        ' The flag is set from a lower-cased check, but Replace is case-sensitive,
                        ' so both the iU() and iu() forms are removed before the name is passed as
                        ' the item with traversIsmu.
                        If taversno.ToLower.Contains(Localization.UiStrings.iU()) Then traversIsmu = True
                        taversno = taversno.Replace(Localization.UiStrings.iU(), Localization.UiStrings.Bx()).Replace(Localization.UiStrings.iu(), Localization.UiStrings.Bx())
                        EnhAddMalzeme_2025(3, taversno, 1, 0, traversIsmu, True, dir1.Direk_Tesis_Durumu, CallByName(dir1.TipProje, Localization.UiStrings.iS(), CallType.Get))
                    End If
                    If traversnosag = Localization.UiStrings.Bx() = False Then
                        Dim traversIsmu As Boolean = False
                        If traversnosag.ToLower.Contains(Localization.UiStrings.iU()) Then traversIsmu = True
                        traversnosag = traversnosag.Replace(Localization.UiStrings.iU(), Localization.UiStrings.Bx()).Replace(Localization.UiStrings.iu(), Localization.UiStrings.Bx())
                        EnhAddMalzeme_2025(3, traversnosag, 1, 0, traversIsmu, True, dir1.Direk_Tesis_Durumu, CallByName(dir1.TipProje, Localization.UiStrings.iS(), CallType.Get))
                    End If
                    If traversnoust = Localization.UiStrings.Bx() = False Then
                        Dim traversIsmu As Boolean = False
                        If traversnoust.ToLower.Contains(Localization.UiStrings.iU()) Then traversIsmu = True
                        traversnoust = traversnoust.Replace(Localization.UiStrings.iU(), Localization.UiStrings.Bx()).Replace(Localization.UiStrings.iu(), Localization.UiStrings.Bx())
                        EnhAddMalzeme_2025(3, traversnoust, 1, 0, traversIsmu, True, dir1.Direk_Tesis_Durumu, CallByName(dir1.TipProje, Localization.UiStrings.iS(), CallType.Get))
                    End If
                    If dir1.BransmanTraversTipi = Localization.UiStrings.Bx() = False Then
                        Dim altotomatikseri As String = Localization.UiStrings.Bx()
                        Select Case dir1.BransmanTraversTipi
                            Case Localization.UiStrings.iV()
                                altotomatikseri = Localization.UiStrings.JC()
                            Case Localization.UiStrings.iv()
                                altotomatikseri = Localization.UiStrings.Jc()
                            Case Localization.UiStrings.iW()
                                altotomatikseri = Localization.UiStrings.JD()
                            Case Localization.UiStrings.iw()
                                altotomatikseri = Localization.UiStrings.Jd()
                            Case Localization.UiStrings.iX()
                                altotomatikseri = Localization.UiStrings.JE()
                            Case Localization.UiStrings.ix()
                                altotomatikseri = Localization.UiStrings.Je()
                            Case Localization.UiStrings.iY()
                                altotomatikseri = Localization.UiStrings.JF()
                            Case Localization.UiStrings.iy()
                                altotomatikseri = Localization.UiStrings.Jf()
                            Case Localization.UiStrings.iZ()
                                altotomatikseri = Localization.UiStrings.JG()
                            Case Localization.UiStrings.iz()
                                altotomatikseri = Localization.UiStrings.Jg()
                            Case Localization.UiStrings.JA()
                                altotomatikseri = Localization.UiStrings.JH()
                            Case Localization.UiStrings.Ja()
                                altotomatikseri = Localization.UiStrings.Jh()
                            Case Localization.UiStrings.JB()
                                altotomatikseri = Localization.UiStrings.JI()
                            Case Localization.UiStrings.Jb()
                                altotomatikseri = Localization.UiStrings.Ji()
                        End Select

                        ' Matched extras use first argument 4 and fourth argument 1, and they do
                        ' not pass Direk_Tesis_Durumu, unlike the cross-arm items above.
                        If altotomatikseri = Localization.UiStrings.Bx() = False Then
                            EnhAddMalzeme_2025(4, altotomatikseri, 1, 1)
                        End If

                        ' Independently of the mapping, a branch type containing FD() is also
                        ' recorded itself under first argument 3, with the Direk_Tesis_Durumu
                        ' argument left at its default.
                        If dir1.BransmanTraversTipi.Contains(Localization.UiStrings.FD()) Then
                            EnhAddMalzeme_2025(3, dir1.BransmanTraversTipi, 1, 0, , True, , CallByName(dir1.TipProje, Localization.UiStrings.iS(), CallType.Get))
                        End If
                    End If
                End If

            Case DirekCesitType.Normal
                direkcinsi = Localization.UiStrings.JJ()
                diregicap2 = Localization.UiStrings.jZ()
                ' Every bq() occurrence is removed from the pole type before it goes to
                ' ProcessMaterial; dir1.DirekTipi itself stays unchanged.
                diregi1 = diregi1.Replace(Localization.UiStrings.bq(), Localization.UiStrings.Bx())
                App.Symbols.EntityExporter.ProcessMaterial(Localization.UiStrings.gj(), direkcinsi, diregi1, dir1.Direk_Tesis_Durumu, 2, diregicap2, 0)

                If dir1.TraversTipi IsNot Nothing Then
                    ' A TraversTipi equal to the Bx() default is set to Nothing on dir1 itself.
                    ' Callers see this change, and the cross-arm block below is then skipped for
                    ' that pole.
                    If dir1.TraversTipi = Localization.UiStrings.Bx() = True Then dir1.TraversTipi = Nothing
                End If

                If dir1.TraversTipi IsNot Nothing Then
                    Dim altestekotomatikseri As String = Localization.UiStrings.Bx()
                    If dir1.TraversTipi = Localization.UiStrings.Bx() = False Then
                        Dim travnorulik As String = Localization.UiStrings.Bx()
                        Dim travno_isma As Boolean = False
                        ' travno_isma turns True when any of the left, right or middle isolator
                        ' types contains one of JK(), bf(), Jk() or JL(). All three izolatorTipi
                        ' fields must be non-null here, because Contains on Nothing throws
                        ' NullReferenceException.
                        If dir1.izolatorTipi_sol.Contains(Localization.UiStrings.JK()) Or dir1.izolatorTipi_sol.Contains(Localization.UiStrings.bf()) Or dir1.izolatorTipi_sol.Contains(Localization.UiStrings.Jk()) Or dir1.izolatorTipi_sol.Contains(Localization.UiStrings.JL()) Then travno_isma = True
                        If dir1.izolatorTipi_sag.Contains(Localization.UiStrings.JK()) Or dir1.izolatorTipi_sag.Contains(Localization.UiStrings.bf()) Or dir1.izolatorTipi_sag.Contains(Localization.UiStrings.Jk()) Or dir1.izolatorTipi_sag.Contains(Localization.UiStrings.JL()) Then travno_isma = True
                        If dir1.izolatorTipi_orta.Contains(Localization.UiStrings.JK()) Or dir1.izolatorTipi_orta.Contains(Localization.UiStrings.bf()) Or dir1.izolatorTipi_orta.Contains(Localization.UiStrings.Jk()) Or dir1.izolatorTipi_orta.Contains(Localization.UiStrings.JL()) Then travno_isma = True

                        ' This reads as (travno_isma = False) = True, so the first table is used
                        ' when no isolator type matched. The two tables agree for JP, Jp, JQ, Jq,
                        ' JR and Jr. For example, bC gives JS here but Jz in the second table, and
                        ' only the second table handles Jy and JZ.
                        If travno_isma = False = True Then
                            ' Jl() is replaced with bq() before matching, so both spellings of a
                            ' cross-arm type hit the same Case.
                            Dim taversTip = dir1.TraversTipi.Replace(Localization.UiStrings.Jl(), Localization.UiStrings.bq())
                            Select Case taversTip
                                Case Localization.UiStrings.bC()
                                    altestekotomatikseri = Localization.UiStrings.JS()
                                Case Localization.UiStrings.JM()
                                    altestekotomatikseri = Localization.UiStrings.Js()
                                Case Localization.UiStrings.Jm()
                                    altestekotomatikseri = Localization.UiStrings.JT()
                                Case Localization.UiStrings.JN()
                                    altestekotomatikseri = Localization.UiStrings.Jt()
                                Case Localization.UiStrings.Jn()
                                    altestekotomatikseri = Localization.UiStrings.JU()
                                Case Localization.UiStrings.JO()
                                    altestekotomatikseri = Localization.UiStrings.Ju()
                                Case Localization.UiStrings.Jo()
                                    altestekotomatikseri = Localization.UiStrings.JV()
                                Case Localization.UiStrings.JP()
                                    altestekotomatikseri = Localization.UiStrings.Jv()
                                Case Localization.UiStrings.Jp()
                                    altestekotomatikseri = Localization.UiStrings.JW()
                                Case Localization.UiStrings.JQ()
                                    altestekotomatikseri = Localization.UiStrings.Jw()
                                Case Localization.UiStrings.Jq()
                                    altestekotomatikseri = Localization.UiStrings.JX()
                                Case Localization.UiStrings.JR()
                                    altestekotomatikseri = Localization.UiStrings.Jx()
                                Case Localization.UiStrings.Jr()
                                    altestekotomatikseri = Localization.UiStrings.JY()
                            End Select
                        Else
                            Dim taversTip = dir1.TraversTipi.Replace(Localization.UiStrings.Jl(), Localization.UiStrings.bq())
                            Select Case taversTip
                                Case Localization.UiStrings.JP()
                                    altestekotomatikseri = Localization.UiStrings.Jv()
                                Case Localization.UiStrings.Jp()
                                    altestekotomatikseri = Localization.UiStrings.JW()
                                Case Localization.UiStrings.JQ()
                                    altestekotomatikseri = Localization.UiStrings.Jw()
                                Case Localization.UiStrings.Jq()
                                    altestekotomatikseri = Localization.UiStrings.JX()
                                Case Localization.UiStrings.JR()
                                    altestekotomatikseri = Localization.UiStrings.Jx()
                                Case Localization.UiStrings.bC()
                                    altestekotomatikseri = Localization.UiStrings.Jz()
                                Case Localization.UiStrings.JM()
                                    altestekotomatikseri = Localization.UiStrings.jA()
                                Case Localization.UiStrings.Jm()
                                    altestekotomatikseri = Localization.UiStrings.ja()
                                Case Localization.UiStrings.JN()
                                    altestekotomatikseri = Localization.UiStrings.jB()
                                Case Localization.UiStrings.Jn()
                                    altestekotomatikseri = Localization.UiStrings.jb()
                                Case Localization.UiStrings.Jy()
                                    altestekotomatikseri = Localization.UiStrings.jC()
                                Case Localization.UiStrings.JZ()
                                    altestekotomatikseri = Localization.UiStrings.jc()
                                Case Localization.UiStrings.JO()
                                    altestekotomatikseri = Localization.UiStrings.jD()
                                Case Localization.UiStrings.Jo()
                                    altestekotomatikseri = Localization.UiStrings.jd()
                                Case Localization.UiStrings.Jr()
                                    altestekotomatikseri = Localization.UiStrings.JY()
                            End Select
                        End If


                        If altestekotomatikseri = Localization.UiStrings.Bx() = False Then
                            ' The mapped item gets the jE() suffix appended and, unlike the branch
                            ' extras, carries Direk_Tesis_Durumu.
                            EnhAddMalzeme_2025(4, altestekotomatikseri & Localization.UiStrings.jE(), 1, 1, , True, dir1.Direk_Tesis_Durumu)
                        End If
                        ' The lower cross-arm type has its own five-entry table.
                        ' altestekotomatikseri is reset first so the upper result is not recorded
                        ' a second time when no lower Case matches.
                        If dir1.TraversTipiAlt = Localization.UiStrings.Bx() = False Then
                            altestekotomatikseri = Localization.UiStrings.Bx()
                            Select Case dir1.TraversTipiAlt
                                Case Localization.UiStrings.je()
                                    altestekotomatikseri = Localization.UiStrings.jH()
                                Case Localization.UiStrings.jF()
                                    altestekotomatikseri = Localization.UiStrings.jh()
                                Case Localization.UiStrings.jf()
                                    altestekotomatikseri = Localization.UiStrings.jI()
                                Case Localization.UiStrings.jG()
                                    altestekotomatikseri = Localization.UiStrings.ji()
                                Case Localization.UiStrings.jg()
                                    altestekotomatikseri = Localization.UiStrings.jJ()
                            End Select

                            If altestekotomatikseri = Localization.UiStrings.Bx() = False Then
                                EnhAddMalzeme_2025(4, altestekotomatikseri & Localization.UiStrings.jE(), 1, 1, , True, dir1.Direk_Tesis_Durumu)
                            End If
                        End If
                        ' This is the same branch table as the steel path, but here it is gated by
                        ' the BransmanTravers flag rather than by a non-default
                        ' BransmanTraversTipi. A True flag with an unmatched type adds nothing.
                        If dir1.BransmanTravers = True Then
                            travnorulik = Localization.UiStrings.Bx()
                            Select Case dir1.BransmanTraversTipi
                                Case Localization.UiStrings.iV()
                                    travnorulik = Localization.UiStrings.JC()
                                Case Localization.UiStrings.iv()
                                    travnorulik = Localization.UiStrings.Jc()
                                Case Localization.UiStrings.iW()
                                    travnorulik = Localization.UiStrings.JD()
                                Case Localization.UiStrings.iw()
                                    travnorulik = Localization.UiStrings.Jd()
                                Case Localization.UiStrings.iX()
                                    travnorulik = Localization.UiStrings.JE()
                                Case Localization.UiStrings.ix()
                                    travnorulik = Localization.UiStrings.Je()
                                Case Localization.UiStrings.iY()
                                    travnorulik = Localization.UiStrings.JF()
                                Case Localization.UiStrings.iy()
                                    travnorulik = Localization.UiStrings.Jf()
                                Case Localization.UiStrings.iZ()
                                    travnorulik = Localization.UiStrings.JG()
                                Case Localization.UiStrings.iz()
                                    travnorulik = Localization.UiStrings.Jg()
                                Case Localization.UiStrings.JA()
                                    travnorulik = Localization.UiStrings.JH()
                                Case Localization.UiStrings.Ja()
                                    travnorulik = Localization.UiStrings.Jh()
                                Case Localization.UiStrings.JB()
                                    travnorulik = Localization.UiStrings.JI()
                                Case Localization.UiStrings.Jb()
                                    travnorulik = Localization.UiStrings.Ji()
                            End Select

                            If travnorulik = Localization.UiStrings.Bx() = False Then
                                EnhAddMalzeme_2025(4, travnorulik, 1, 1)
                            End If
                        End If
                    Else
                        ' Because + binds tighter than &, DirekNo + 1 is added first and then
                        ' joined with the jj() text, so the pole number shown is one-based.
                        MsgBox(dir1.DirekNo + 1 & Localization.UiStrings.jj())
                    End If
                End If

            Case DirekCesitType.Ahsap
                direkcinsi = Localization.UiStrings.jK()
            Case DirekCesitType.Kompozit
                direkcinsi = Localization.UiStrings.jk()
                diregicap2 = Localization.UiStrings.jL()
                ' Kompozit poles go to ProcessMaterial with the unmodified DirekTipi, whereas the
                ' Normal branch strips bq() first.
                App.Symbols.EntityExporter.ProcessMaterial(Localization.UiStrings.gj(), direkcinsi, diregi1, dir1.Direk_Tesis_Durumu, 2, diregicap2, 0)
        End Select

        ' The conductor quantity is three times DirekSolAciklik, so a left span of 40 records 120.
        ' Both the material name and the fourth argument are TipProje properties read by name.
        EnhAddMalzeme_2025(6, CallByName(dir1.TipProje, Localization.UiStrings.iS(), CallType.Get), 3 * dir1.DirekSolAciklik, CallByName(dir1.TipProje, Localization.UiStrings.jl(), CallType.Get), , True, dir1.Direk_Tesis_Durumu, CallByName(dir1.TipProje, Localization.UiStrings.iS(), CallType.Get))
        ' When Seksiyoner is set, two items are added: SeksiyonerTipi as text with quantity 1, and
        ' the jm() item with quantity 3.
        If dir1.Seksiyoner = True Then
            EnhAddMalzeme_2025(11, CStr(dir1.SeksiyonerTipi), 1, 0, , True, dir1.Direk_Tesis_Durumu, CallByName(dir1.TipProje, Localization.UiStrings.iS(), CallType.Get))
            EnhAddMalzeme_2025(12, Localization.UiStrings.jm(), 3, 0, , True, dir1.Direk_Tesis_Durumu, CallByName(dir1.TipProje, Localization.UiStrings.iS(), CallType.Get))
        End If

        ' These run after the pole-specific items and before the attribute is rebuilt, so anything
        ' they add to MetrajPozItems is included in the output below.
        izolator_incele(dir1)
        If dir1.Direktasiyicitip = direktasimatip.Trafo Then
            tr_malzeme_secimi(planlamadirek)
        End If

        ' The attribute is looked up by key, and its DefaultValue holds the pole's material
        ' records as one '|'-separated string.
        Dim deng As AttributeStructureShort = planlamadirek.Attributes(Localization.UiStrings.jn())

        ' CStr of DefaultValue is split without checking for Nothing first, so the attribute is
        ' expected to exist and hold text.
        Dim donangokunacak_metin() As String = CStr(deng.DefaultValue).Split("|"c)


        Dim metrajstring As String = Localization.UiStrings.Bx()
        ' Entries whose type is listed below are dropped because they are regenerated from
        ' MetrajPozItems; all other entries are kept as they were. The same types are re-emitted
        ' below.
        For Each metinSatiri As String In donangokunacak_metin
            ' The record type is the first ';'-separated field; a record without ';' uses its
            ' whole text as the type.
            Dim kayitTipi = metinSatiri.Split(";"c)(0)
            Select Case kayitTipi

                Case Localization.UiStrings.jO()
                Case Localization.UiStrings.jo()
                Case Localization.UiStrings.jP()
                Case Localization.UiStrings.jp()
                Case Localization.UiStrings.jQ()
                Case Localization.UiStrings.jq()
                Case Localization.UiStrings.jR()
                Case Localization.UiStrings.jr()
                Case Localization.UiStrings.jS()
                Case Localization.UiStrings.js()
                Case Localization.UiStrings.jT()
                Case Localization.UiStrings.jt()
                Case Localization.UiStrings.jU()
                Case Localization.UiStrings.ju()
                Case Localization.UiStrings.jV()
                Case Else
                    ' Kept records are rejoined with the GK() separator after each one, so the
                    ' rebuilt string ends with that separator. Records equal to the Bx() default
                    ' are dropped.
                    If metinSatiri = Localization.UiStrings.Bx() = False Then
                        metrajstring = metrajstring & metinSatiri & Localization.UiStrings.GK()
                    End If
            End Select
        Next

        ' Items whose MalzemePozu contains jv() are never written; of the rest, only those whose
        ' MalzemeGenelTipi is in the same fifteen-type list used above are kept, and Continue For
        ' skips all others.
        For Each itm In MetrajPozItems

            If itm.MalzemePozu.Contains(Localization.UiStrings.jv()) = False = True Then

                Select Case itm.MalzemeGenelTipi
                    Case Localization.UiStrings.jO()
                    Case Localization.UiStrings.jo()
                    Case Localization.UiStrings.jP()
                    Case Localization.UiStrings.jp()
                    Case Localization.UiStrings.jQ()
                    Case Localization.UiStrings.jq()
                    Case Localization.UiStrings.jR()
                    Case Localization.UiStrings.jr()
                    Case Localization.UiStrings.jS()
                    Case Localization.UiStrings.js()
                    Case Localization.UiStrings.jT()
                    Case Localization.UiStrings.jt()
                    Case Localization.UiStrings.jU()
                    Case Localization.UiStrings.ju()
                    Case Localization.UiStrings.jV()
                    Case Else
                        Continue For
                End Select


                If itm.MalzemeGenelTipi = Localization.UiStrings.jq() = True Then
                    ' For jq-type items whose poz contains jW(), the poz becomes its text before
                    ' the first '-' followed by jw(), so X-Y becomes X plus jw(). This changes the
                    ' item inside MetrajPozItems as well.
                    If itm.MalzemePozu.Contains(Localization.UiStrings.jW()) = True Then itm.MalzemePozu = itm.MalzemePozu.Split("-"c)(0) & Localization.UiStrings.jw()
                End If


                Select Case itm.MalzemePozu
                    Case Localization.UiStrings.jX(), Localization.UiStrings.jz()
                        ' Fields are joined with GA(). For the jX() and jz() pozes the record also
                        ' carries Kilo_orjinal between the jx() and jY() markers, ahead of _Miktar
                        ' and HesaplamaYontemi.
                        metrajstring = metrajstring & itm.MalzemeGenelTipi & Localization.UiStrings.GA() & itm.MalzemePozu & Localization.UiStrings.GA() & itm.MalzemeAdi & Localization.UiStrings.jx() & CStr(itm.Kilo_orjinal) & Localization.UiStrings.jY() & CStr(itm._Miktar) & Localization.UiStrings.GA() & CStr(itm.HesaplamaYontemi) & Localization.UiStrings.GK()
                    Case Else
                        metrajstring = metrajstring & itm.MalzemeGenelTipi & Localization.UiStrings.GA() & itm.MalzemePozu & Localization.UiStrings.GA() & itm.MalzemeAdi & Localization.UiStrings.GA() & CStr(itm._Miktar) & Localization.UiStrings.GA() & CStr(itm.HesaplamaYontemi) & Localization.UiStrings.GK()
                End Select
            End If
        Next
        ' The kept records come first and the regenerated ones after them, so record order in the
        ' attribute can differ from what it was before.
        deng.DefaultValue = metrajstring

        ' Assigning deng back under the same key is what stores the rebuilt string on the block
        ' insert.
        planlamadirek.Attributes(Localization.UiStrings.jn()) = deng

    End Sub


End Class
End Namespace
