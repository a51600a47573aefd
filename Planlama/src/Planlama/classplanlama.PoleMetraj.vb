' Builds a list of material items for one pole and stores it as text in an attribute of the
' planning block. enh_metrajagonder first resets the shared MetrajPozItems list and
' PlanningState.MeasurementItems. It then branches on the pole kind, read late-bound from
' dir1.TipProje, and adds items through EnhAddMalzeme or EntityExporter.ProcessMaterial. Span and
' sectionalizer items follow for every kind, then izolator_incele(dir1) runs. Finally the jn
' attribute text is split into entries, entries of fifteen listed general types are dropped, and
' matching items of MetrajPozItems are serialized in their place.
Imports ObjLib
Imports App.Symbols
Imports Localization

Namespace Planlama
    Partial Public Class classplanlama

        ''' <summary>
        ''' Takes the pole data in dir1 and the block whose jn attribute holds the stored list. dir1
        ''' is changed as well: an AhsapBetonDirek pole whose TraversTipi equals UiStrings.Bx() has
        ''' it set to Nothing. Each EnhAddMalzeme call passes dir1.Direk_Tesis_Durumu, or 0 for the
        ''' branch cross-arm iron items. It also passes a DirekCesitType, which is either fixed at
        ''' AhsapBetonDirek or the pole's own kind, read again with CallByName at every call rather
        ''' than kept in a variable.
        ''' </summary>
        Public Shared Sub enh_metrajagonder(ByVal dir1 As Direk, ByVal planlamadirek As ObjLib.BlockInsert)
            ' Clearing comes before anything is added because the last loop serializes all of
            ' MetrajPozItems; leftover items from an earlier pole would otherwise be written into
            ' this pole's attribute.
            MetrajPozItems.Clear()
            PlanningState.MeasurementItems = Nothing
            PlanningState.MeasurementItems = New List(Of MetrajPozTip)
            ' These are defaults for when no Case overrides them. The local TraversTipi starts as
            ' dir1.DirekTipi, not as the pole's cross-arm type, and only the AhsapBetonDirek and
            ' DuzAG branches pass it on.
            Dim MalzemeTipi As String = UiStrings.gk()
            Dim TraversTipi As String = dir1.DirekTipi
            Dim ustyapi As String = UiStrings.Bx()
            Dim travers, traversalt1, traversalt2, bransmanTravers As String
            Dim hasTraverskaracurufix As Boolean
            Dim hasTraverskaracuruFix2 As Boolean
            Dim hasTraverskaracuruFix3 As Boolean
            Dim traversDemirPozu As String
            Dim hasBransmanTraversDemir As Boolean
            Dim bransmanTraversPozu As String

            ' CallByName reads, late-bound, the property of dir1.TipProje named by UiStrings.iS(),
            ' and the result is compared with DirekCesitType members. A kind outside the five
            ' Cases adds nothing here but still reaches the item at the end of the Select and the
            ' attribute rewrite.
            Select Case CallByName(dir1.TipProje, UiStrings.iS(), CallType.Get)
                ' A BetonDirek pole, like a BagDirek one, adds no item in its own branch; it still
                ' receives the item added after the Select and, when set, the sectionalizer items.
                Case DirekCesitType.BetonDirek
                    MalzemeTipi = UiStrings.gL()

                Case DirekCesitType.AhsapDirek
                    MalzemeTipi = UiStrings.gk()
                    ustyapi = UiStrings.is()
                    ' A Direktasiyicitip of 6 adds one extra code-3 item chosen by TrafoGucu: a
                    ' TrafoGucu of 250 selects UiStrings.iT(), while 251 selects UiStrings.it().
                    If dir1.Direktasiyicitip = 6 Then
                        If dir1.TrafoGucu <= 250 Then
                            EnhAddMalzeme(3, UiStrings.iT(), 1, 0, False, True, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.iS(), CallType.Get), DirekCesitType))
                        Else
                            EnhAddMalzeme(3, UiStrings.it(), 1, 0, False, True, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.iS(), CallType.Get), DirekCesitType))
                        End If
                    End If
                    ' Every AhsapDirek pole adds its DirekTipi here as one code-1 item, before any
                    ' cross-arm is looked at.
                    EnhAddMalzeme(1, dir1.DirekTipi, 1, 0, False, True, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.iS(), CallType.Get), DirekCesitType))
                    If Not dir1.TraversTipi Is Nothing Then
                        travers = dir1.TraversTipi
                        traversalt1 = UiStrings.Bx()
                        traversalt2 = UiStrings.Bx()
                        ' When the GK() marker is present, the value holds up to three
                        ' '|'-separated slots. For "A|B|C", travers is A, traversalt1 is B and
                        ' traversalt2 is C; for "A|B", traversalt2 keeps its Bx() value and is
                        ' skipped below. Index 1 is read without a count check, so a marked value
                        ' needs at least one '|'.
                        If travers.Contains(UiStrings.GK()) Then
                            travers = dir1.TraversTipi.Split({"|"c})(0)
                            traversalt1 = dir1.TraversTipi.Split({"|"c})(1)
                            If dir1.TraversTipi.Split({"|"c}).Count > 2 Then traversalt2 = dir1.TraversTipi.Split({"|"c})(2)
                        End If
                        ' Each of the three slots is handled the same way: a slot still equal to
                        ' Bx() is skipped, and otherwise one code-3 item is added.
                        If travers <> UiStrings.Bx() Then
                            hasTraverskaracurufix = False
                            ' The marker is looked for in a lowercase copy, but removal runs on
                            ' the original text with both UiStrings.iU() and UiStrings.iu(). The
                            ' found flag goes to EnhAddMalzeme as its fifth argument, and the
                            ' cleaned text becomes the item.
                            If travers.ToLower.Contains(UiStrings.iU()) Then
                                hasTraverskaracurufix = True
                            End If
                            travers = travers.Replace(UiStrings.iU(), UiStrings.Bx()).Replace(UiStrings.iu(), UiStrings.Bx())
                            EnhAddMalzeme(3, travers, 1, 0, hasTraverskaracurufix, True, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.iS(), CallType.Get), DirekCesitType))
                        End If
                        If traversalt1 <> UiStrings.Bx() Then
                            hasTraverskaracuruFix2 = False
                            If traversalt1.ToLower.Contains(UiStrings.iU()) Then
                                hasTraverskaracuruFix2 = True
                            End If
                            traversalt1 = traversalt1.Replace(UiStrings.iU(), UiStrings.Bx()).Replace(UiStrings.iu(), UiStrings.Bx())
                            EnhAddMalzeme(3, traversalt1, 1, 0, hasTraverskaracuruFix2, True, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.iS(), CallType.Get), DirekCesitType))
                        End If
                        If traversalt2 <> UiStrings.Bx() Then
                            hasTraverskaracuruFix3 = False
                            If traversalt2.ToLower.Contains(UiStrings.iU()) Then
                                hasTraverskaracuruFix3 = True
                            End If
                            traversalt2 = traversalt2.Replace(UiStrings.iU(), UiStrings.Bx()).Replace(UiStrings.iu(), UiStrings.Bx())
                            EnhAddMalzeme(3, traversalt2, 1, 0, hasTraverskaracuruFix3, True, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.iS(), CallType.Get), DirekCesitType))
                        End If

                        ' Branch handling sits inside the TraversTipi check, so an AhsapDirek pole
                        ' without a TraversTipi gets no branch items even when BransmanTraversTipi
                        ' is set.
                        If dir1.BransmanTraversTipi <> UiStrings.Bx() Then
                            traversDemirPozu = UiStrings.Bx()
                            bransmanTravers = dir1.BransmanTraversTipi
                            ' Fourteen branch types map one-to-one to an iron position. An
                            ' unlisted type leaves traversDemirPozu at Bx(), so no iron item is
                            ' added. The same table is used again for AhsapBetonDirek poles.
                            Select Case bransmanTravers
                                Case UiStrings.iV()
                                    traversDemirPozu = UiStrings.JC()
                                Case UiStrings.iv()
                                    traversDemirPozu = UiStrings.Jc()
                                Case UiStrings.iW()
                                    traversDemirPozu = UiStrings.JD()
                                Case UiStrings.iw()
                                    traversDemirPozu = UiStrings.Jd()
                                Case UiStrings.iX()
                                    traversDemirPozu = UiStrings.JE()
                                Case UiStrings.ix()
                                    traversDemirPozu = UiStrings.Je()
                                Case UiStrings.iY()
                                    traversDemirPozu = UiStrings.JF()
                                Case UiStrings.iy()
                                    traversDemirPozu = UiStrings.Jf()
                                Case UiStrings.iZ()
                                    traversDemirPozu = UiStrings.JG()
                                Case UiStrings.iz()
                                    traversDemirPozu = UiStrings.Jg()
                                Case UiStrings.JA()
                                    traversDemirPozu = UiStrings.JH()
                                Case UiStrings.Ja()
                                    traversDemirPozu = UiStrings.Jh()
                                Case UiStrings.JB()
                                    traversDemirPozu = UiStrings.JI()
                                Case UiStrings.Jb()
                                    traversDemirPozu = UiStrings.Ji()
                            End Select
                            ' The iron item passes 0 instead of the pole's installation state,
                            ' together with a fixed AhsapBetonDirek kind, unlike the other items
                            ' in this branch.
                            If traversDemirPozu <> UiStrings.Bx() Then EnhAddMalzeme(4, traversDemirPozu, 1, 1, False, True, 0, DirekCesitType.AhsapBetonDirek)
                            ' A branch type containing FD() is also added as a code-3 item of its
                            ' own, on top of any iron position found above.
                            If dir1.BransmanTraversTipi.Contains(UiStrings.FD()) Then
                                EnhAddMalzeme(3, dir1.BransmanTraversTipi, 1, 0, False, True, 0, CType(CallByName(dir1.TipProje, UiStrings.iS(), CallType.Get), DirekCesitType))
                            End If

                        End If
                    End If

                Case DirekCesitType.AhsapBetonDirek
                    MalzemeTipi = UiStrings.JJ()
                    ustyapi = UiStrings.Jj()
                    ' At this point the local TraversTipi still holds dir1.DirekTipi;
                    ' UiStrings.bq() is removed from it before it goes to ProcessMaterial with the
                    ' fixed arguments 2 and 0.
                    TraversTipi = TraversTipi.Replace(UiStrings.bq(), UiStrings.Bx())
                    EntityExporter.ProcessMaterial(UiStrings.gj(), MalzemeTipi, TraversTipi, dir1.Direk_Tesis_Durumu, 2, ustyapi, 0)
                    ' A TraversTipi equal to Bx() is turned into Nothing on dir1 itself. The check
                    ' that follows then treats it like a missing one, and the change remains on
                    ' the pole object after this call returns.
                    If Not dir1.TraversTipi Is Nothing Then
                        If dir1.TraversTipi = UiStrings.Bx() Then
                            dir1.TraversTipi = Nothing
                        End If
                    End If
                    If Not dir1.TraversTipi Is Nothing Then
                        traversDemirPozu = UiStrings.Bx()
                        If Not dir1.TraversTipi = UiStrings.Bx() Then
                            bransmanTraversPozu = UiStrings.Bx()
                            hasBransmanTraversDemir = False

                            ' Or does not short-circuit, so all twelve Contains calls run, and
                            ' izolatorTipi_sol, izolatorTipi_sag and izolatorTipi_orta must all be
                            ' non-Nothing here. A match of any of the four markers on any side
                            ' selects the second iron table.
                            If dir1.izolatorTipi_sol.Contains(UiStrings.JK()) Or dir1.izolatorTipi_sol.Contains(UiStrings.bf()) Or
                               dir1.izolatorTipi_sol.Contains(UiStrings.Jk()) Or dir1.izolatorTipi_sol.Contains(UiStrings.JL()) Then
                                hasBransmanTraversDemir = True
                            End If
                            If dir1.izolatorTipi_sag.Contains(UiStrings.JK()) Or dir1.izolatorTipi_sag.Contains(UiStrings.bf()) Or
                               dir1.izolatorTipi_sag.Contains(UiStrings.Jk()) Or dir1.izolatorTipi_sag.Contains(UiStrings.JL()) Then
                                hasBransmanTraversDemir = True
                            End If
                            If dir1.izolatorTipi_orta.Contains(UiStrings.JK()) Or dir1.izolatorTipi_orta.Contains(UiStrings.bf()) Or
                               dir1.izolatorTipi_orta.Contains(UiStrings.Jk()) Or dir1.izolatorTipi_orta.Contains(UiStrings.JL()) Then
                                hasBransmanTraversDemir = True
                            End If

                            ' Without a marker the first table applies. Before the lookup,
                            ' UiStrings.Jl() in the type is replaced with UiStrings.bq(); this is
                            ' done in both tables.
                            If hasBransmanTraversDemir = False Then
                                'travers demir
                                Select Case dir1.TraversTipi.Replace(UiStrings.Jl(), UiStrings.bq())
                                    Case UiStrings.bC()
                                        traversDemirPozu = UiStrings.JS()
                                    Case UiStrings.JM()
                                        traversDemirPozu = UiStrings.Js()
                                    Case UiStrings.Jm()
                                        traversDemirPozu = UiStrings.JT()
                                    Case UiStrings.JN()
                                        traversDemirPozu = UiStrings.Jt()
                                    Case UiStrings.Jn()
                                        traversDemirPozu = UiStrings.JU()
                                    Case UiStrings.JO()
                                        traversDemirPozu = UiStrings.Ju()
                                    Case UiStrings.Jo()
                                        traversDemirPozu = UiStrings.JV()
                                    Case UiStrings.JP()
                                        traversDemirPozu = UiStrings.Jv()
                                    Case UiStrings.Jp()
                                        traversDemirPozu = UiStrings.JW()
                                    Case UiStrings.JQ()
                                        traversDemirPozu = UiStrings.Jw()
                                    Case UiStrings.Jq()
                                        traversDemirPozu = UiStrings.JX()
                                    Case UiStrings.JR()
                                        traversDemirPozu = UiStrings.Jx()
                                    Case UiStrings.Jr()
                                        traversDemirPozu = UiStrings.JY()
                                End Select
                            Else
                                'trafonun üstündeki travers icin demir pozu
                                Select Case dir1.TraversTipi.Replace(UiStrings.Jl(), UiStrings.bq())
                                    ' With a marker the second table applies. Keys JP, Jp, JQ, Jq,
                                    ' JR and Jr give the same positions as in the first table; bC,
                                    ' JM, Jm, JN, Jn, JO and Jo give different ones; Jy and JZ
                                    ' exist only here. A type matching no key leaves
                                    ' traversDemirPozu at Bx().
                                    Case UiStrings.JP()
                                        traversDemirPozu = UiStrings.Jv()
                                    Case UiStrings.Jp()
                                        traversDemirPozu = UiStrings.JW()
                                    Case UiStrings.JQ()
                                        traversDemirPozu = UiStrings.Jw()
                                    Case UiStrings.Jq()
                                        traversDemirPozu = UiStrings.JX()
                                    Case UiStrings.JR()
                                        traversDemirPozu = UiStrings.Jx()
                                    Case UiStrings.bC()
                                        traversDemirPozu = UiStrings.Jz()
                                    Case UiStrings.JM()
                                        traversDemirPozu = UiStrings.jA()
                                    Case UiStrings.Jm()
                                        traversDemirPozu = UiStrings.ja()
                                    Case UiStrings.JN()
                                        traversDemirPozu = UiStrings.jB()
                                    Case UiStrings.Jn()
                                        traversDemirPozu = UiStrings.jb()
                                    Case UiStrings.Jy()
                                        traversDemirPozu = UiStrings.jC()
                                    Case UiStrings.JZ()
                                        traversDemirPozu = UiStrings.jc()
                                    Case UiStrings.JO()
                                        traversDemirPozu = UiStrings.jD()
                                    Case UiStrings.Jo()
                                        traversDemirPozu = UiStrings.jd()
                                    Case UiStrings.Jr()
                                        traversDemirPozu = UiStrings.JY()
                                End Select

                            End If
                            ' Unlike the branch iron items, the cross-arm iron position gets
                            ' UiStrings.jE() appended and carries the pole's installation state.
                            If traversDemirPozu <> UiStrings.Bx() Then
                                EnhAddMalzeme(4, traversDemirPozu & UiStrings.jE(), 1, 1, False, True, dir1.Direk_Tesis_Durumu, DirekCesitType.AhsapBetonDirek)
                            End If
                            ' The lower cross-arm has its own five-entry table. traversDemirPozu
                            ' is reset first, so the upper position is not added a second time
                            ' when TraversTipiAlt matches no entry.
                            If dir1.TraversTipiAlt <> UiStrings.Bx() Then
                                bransmanTraversPozu = UiStrings.Bx()
                                traversDemirPozu = UiStrings.Bx()
                                Select Case dir1.TraversTipiAlt
                                    Case UiStrings.je()
                                        traversDemirPozu = UiStrings.jH()
                                    Case UiStrings.jF()
                                        traversDemirPozu = UiStrings.jh()
                                    Case UiStrings.jf()
                                        traversDemirPozu = UiStrings.jI()
                                    Case UiStrings.jG()
                                        traversDemirPozu = UiStrings.ji()
                                    Case UiStrings.jg()
                                        traversDemirPozu = UiStrings.jJ()
                                End Select
                                If traversDemirPozu <> UiStrings.Bx() Then
                                    EnhAddMalzeme(4, traversDemirPozu & UiStrings.jE(), 1, 1, False, True, dir1.Direk_Tesis_Durumu, DirekCesitType.AhsapBetonDirek)
                                End If
                            End If
                            ' For AhsapBetonDirek poles, branch iron is gated by the
                            ' BransmanTravers flag rather than by BransmanTraversTipi being set.
                            ' The fourteen-entry table is the same as before, no jE() suffix is
                            ' added, and the state passed is 0.
                            If dir1.BransmanTravers Then
                                bransmanTraversPozu = UiStrings.Bx()
                                Select Case dir1.BransmanTraversTipi
                                    Case UiStrings.iV()
                                        bransmanTraversPozu = UiStrings.JC()
                                    Case UiStrings.iv()
                                        bransmanTraversPozu = UiStrings.Jc()
                                    Case UiStrings.iW()
                                        bransmanTraversPozu = UiStrings.JD()
                                    Case UiStrings.iw()
                                        bransmanTraversPozu = UiStrings.Jd()
                                    Case UiStrings.iX()
                                        bransmanTraversPozu = UiStrings.JE()
                                    Case UiStrings.ix()
                                        bransmanTraversPozu = UiStrings.Je()
                                    Case UiStrings.iY()
                                        bransmanTraversPozu = UiStrings.JF()
                                    Case UiStrings.iy()
                                        bransmanTraversPozu = UiStrings.Jf()
                                    Case UiStrings.iZ()
                                        bransmanTraversPozu = UiStrings.JG()
                                    Case UiStrings.iz()
                                        bransmanTraversPozu = UiStrings.Jg()
                                    Case UiStrings.JA()
                                        bransmanTraversPozu = UiStrings.JH()
                                    Case UiStrings.Ja()
                                        bransmanTraversPozu = UiStrings.Jh()
                                    Case UiStrings.JB()
                                        bransmanTraversPozu = UiStrings.JI()
                                    Case UiStrings.Jb()
                                        bransmanTraversPozu = UiStrings.Ji()
                                End Select
                                If bransmanTraversPozu <> UiStrings.Bx() Then
                                    EnhAddMalzeme(4, bransmanTraversPozu, 1, 1, False, True, 0, DirekCesitType.AhsapBetonDirek)
                                End If
                            End If
                        Else
                            MsgBox(dir1.DirekNo + 1 & UiStrings.jj())
                        End If
                    End If

                Case DirekCesitType.BagDirek
                    MalzemeTipi = UiStrings.jK()

                Case DirekCesitType.DuzAG
                    MalzemeTipi = UiStrings.jk()
                    ustyapi = UiStrings.jL()
                    ' DuzAG poles go to ProcessMaterial with the pole type in TraversTipi and
                    ' ustyapi set to jL(); this branch adds no EnhAddMalzeme item.
                    EntityExporter.ProcessMaterial(UiStrings.gj(), MalzemeTipi, TraversTipi, dir1.Direk_Tesis_Durumu, 2, ustyapi, 0)
            End Select

            ' This code-6 item is added for every pole, whatever its kind. Its item text is the
            ' pole-kind property converted to a string, and its third argument is 3 *
            ' DirekSolAciklik, so a DirekSolAciklik of 40 gives 120. Its fourth argument is the
            ' TipProje property named by UiStrings.jl(), read as a Double.
            EnhAddMalzeme(6, CStr(CallByName(dir1.TipProje, UiStrings.iS(), CallType.Get)), 3 * dir1.DirekSolAciklik, CDbl(CallByName(dir1.TipProje, UiStrings.jl(), CallType.Get)), False, True, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.iS(), CallType.Get), DirekCesitType))

            ' A sectionalizer adds four items with fixed third arguments that do not depend on the
            ' span: 1 for the SeksiyonerTipi item, then 3, 3 and 15 for the items below.
            If dir1.Seksiyoner Then
                EnhAddMalzeme(11, dir1.SeksiyonerTipi, 1, 0, False, True, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.iS(), CallType.Get), DirekCesitType))
                'sekiyoner zincir 3 metre
                EnhAddMalzeme(15, UiStrings.jM(), 3, 0, False, True, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.iS(), CallType.Get), DirekCesitType))
                'sekiyoner göbek saç
                EnhAddMalzeme(12, UiStrings.jm(), 3, 0, False, True, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.iS(), CallType.Get), DirekCesitType))
                'sekiyoner göbek izolatörü
                EnhAddMalzeme(13, UiStrings.jN(), 15, 0, False, True, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.iS(), CallType.Get), DirekCesitType))
            End If


            ' izolator_incele runs after all pole-kind and sectionalizer items, and before
            ' MetrajPozItems is read for serialization further down.
            izolator_incele(dir1)

            ' DefaultValue must not be Nothing, because its text is split directly. It holds the
            ' stored list as '|'-separated entries whose first ';'-separated field is the general
            ' type.
            Dim atr As ObjLib.AttributeStructureShort = planlamadirek.Attributes(UiStrings.jn())
            Dim veriler As String() = CStr(atr.DefaultValue).Split({"|"c})
            Dim metrajstr As String = UiStrings.Bx()
            For Each metrajelemani As String In veriler
                Dim eleman As String = metrajelemani.Split({";"c})(0)
                ' Entries of the fifteen listed types fall into the empty Case and are dropped.
                ' Every other entry not equal to Bx() is kept as it was, followed by GK().
                Select Case eleman
                    Case UiStrings.jO(), UiStrings.jo(), UiStrings.jP(), UiStrings.jp(), UiStrings.jQ(),
                         UiStrings.jq(), UiStrings.jR(), UiStrings.jr(), UiStrings.jS(), UiStrings.js(), UiStrings.jT(),
                         UiStrings.jt(), UiStrings.jU(), UiStrings.ju(), UiStrings.jV()
                    Case Else
                        If metrajelemani <> UiStrings.Bx() Then metrajstr &= metrajelemani & UiStrings.GK()
                End Select
            Next

            ' The types removed from the stored list by the filter above are the types listed
            ' here, so they are written back after a run.
            For Each malz As MetrajPozTip In MetrajPozItems
                ' Items whose position contains UiStrings.jv() are never written, and only items
                ' of the same fifteen types are appended. The rebuilt text is therefore the kept
                ' entries followed by the new ones.
                If Not malz.MalzemePozu.Contains(UiStrings.jv()) Then
                    Select Case malz.MalzemeGenelTipi
                        Case UiStrings.jO(), UiStrings.jo(), UiStrings.jP(), UiStrings.jp(), UiStrings.jQ(),
                             UiStrings.jq(), UiStrings.jR(), UiStrings.jr(), UiStrings.jS(), UiStrings.js(), UiStrings.jT(),
                             UiStrings.jt(), UiStrings.jU(), UiStrings.ju(), UiStrings.jV()

                            ' For type jq() with a position containing jW(), the text before the
                            ' first '-' is kept and jw() is appended, so "X-Y" becomes "X"
                            ' followed by jw(). A position without '-' keeps its whole text before
                            ' jw() is added.
                            If malz.MalzemeGenelTipi = UiStrings.jq() AndAlso malz.MalzemePozu.Contains(UiStrings.jW()) Then
                                malz.MalzemePozu = malz.MalzemePozu.Split({"-"c})(0) & UiStrings.jw()
                            End If
                            ' Each entry joins type, position, name, the _Miktar value and the
                            ' HesaplamaYontemi value as an integer with GA(), and ends with GK().
                            ' For position jX(), the separator after the name is replaced by jx(),
                            ' Kilo_orjinal and jY().
                            Select Case malz.MalzemePozu
                                Case UiStrings.jX()
                                    metrajstr &= malz.MalzemeGenelTipi & UiStrings.GA() & malz.MalzemePozu & UiStrings.GA() & malz.MalzemeAdi & UiStrings.jx() & malz.Kilo_orjinal & UiStrings.jY() & malz._Miktar & UiStrings.GA() & CInt(malz.HesaplamaYontemi) & UiStrings.GK()

                                Case Else
                                    metrajstr &= malz.MalzemeGenelTipi & UiStrings.GA() & malz.MalzemePozu & UiStrings.GA() & malz.MalzemeAdi & UiStrings.GA() & malz._Miktar & UiStrings.GA() & CInt(malz.HesaplamaYontemi) & UiStrings.GK()

                            End Select
                    End Select
                End If
            Next
            'metraj yazılıyor
            atr.DefaultValue = metrajstr
            ' Writing atr back into Attributes is what stores the new text on the block. Assigning
            ' DefaultValue on the local alone would not reach the block if the indexer hands out a
            ' copy.
            planlamadirek.Attributes(UiStrings.jn()) = atr
        End Sub

    End Class
End Namespace
