' Works out insulator and fitting quantities for one Direk and passes each to EnhAddMalzeme or
' EnhAddMalzeme_2025. get_izolator_ayikla builds two parallel strings, one of counts and one of
' types, with one part per position taken from izolatorTipi_sol, izolatorTipi_orta and
' izolatorTipi_sag according to Direktasiyicitip. izolator_incele splits both strings, sends each
' type's insulator line, then calls izo_demir_gonder for the fitting of that part. Both senders
' choose between the two material routines by reading the selected price book's year member
' through late binding.
Imports Localization
Imports ObjLib

Namespace Planlama
Partial Public Class classplanlama

    ''' <summary>
    ''' Part index t matches positions in get_izolator_ayikla: 0 is izolatorTipi_sol, 1 is
    ''' izolatorTipi_orta and 2 is izolatorTipi_sag for the three-part cases. Single-part cases only
    ''' ever reach t = 0.
    ''' </summary>
    Public Shared Sub izolator_incele(dir1 As Direk)
        Dim izo_ayikla_str = get_izolator_ayikla(dir1)
        ' The types string stays NoneValue when izolatorTipi_orta is Nothing, for carrying types
        ' with no case, and for hatsonu with both spans zero, so nothing is sent for those poles.
        If izo_ayikla_str(1) = UiStrings.NoneValue() Then Exit Sub

        ' The parts are split on '-', so this relies on PartSeparator producing that character.
        ' Otherwise counts and types will not line up by index.
        Dim tipler() As String = izo_ayikla_str(1).Split("-"c)
        Dim adetler() As String = izo_ayikla_str(0).Split("-"c)
        For t As Integer = 0 To adetler.Count - 1
            ' Parts holding NoneValue or SkipValue are passed over entirely, so they get no
            ' insulator line and no fitting.
            If tipler(t) <> UiStrings.NoneValue() And tipler(t) <> UiStrings.SkipValue() Then
                Dim demir_adet As Integer = 0
                Dim adet As Integer
                Dim devresay As Integer
                Dim flag_iletkentipi As Boolean = False
                Dim izo_tipi As String
                Dim adet2 As Integer


                ' The first two characters are compared with LvPrefix and then dropped. Only the
                ' remainder is parsed for a circuit count and a type.
                If Left(tipler(t), 2) = UiStrings.LvPrefix() Then
                    Dim ag_tipi As String = Right(tipler(t), Len(tipler(t)) - 2)
                    adet = adetler(t)

                    If ag_tipi.Contains(UiStrings.CircuitMark()) = True Then
                        ' The text before the first 'x' becomes the circuit count. With the
                        ' circuit mark present, a remainder splitting into 2 and a type, with a
                        ' count of 3, gives adet2 = 2 * 3 * 2 = 12.
                        devresay = ag_tipi.Split("x"c)(0)
                        izo_tipi = ag_tipi.Split("x"c)(1)
                    Else
                        devresay = 1
                        izo_tipi = ag_tipi
                    End If
                    adet2 = devresay * adet * 2
                    ' For LvPrefix types, the fitting count used in the durekdirek/hatsonuAG case
                    ' is fixed at 3, whatever the part count.
                    demir_adet = 3
                    flag_iletkentipi = True
                Else
                    adet = adetler(t)

                    If tipler(t).Contains(UiStrings.CircuitMark()) = True Then
                        devresay = tipler(t).Split("x"c)(0)
                        izo_tipi = tipler(t).Split("x"c)(1)
                    Else
                        devresay = 1
                        izo_tipi = tipler(t)
                    End If
                    ' Without LvPrefix there is no doubling. A count of 6 with no circuit mark
                    ' gives adet2 = 6 and demir_adet = 6.
                    adet2 = devresay * adet
                    demir_adet = adet
                End If

                ' The book's year member is read by name at run time. Any book not matching
                ' CurrentPriceBookYear goes through the older EnhAddMalzeme routine.
                If CallByName(SecilenBirimFiyatKitabi, UiStrings.PriceBookYearMember(), CallType.Get) <> UiStrings.CurrentPriceBookYear() Then
                    EnhAddMalzeme(5, izo_tipi, adet2, 0, False, False, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.PoleKindMember(), CallType.Get), DirekCesitType))
                Else
                    EnhAddMalzeme_2025(5, izo_tipi, adet2, 0, False, False, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.PoleKindMember(), CallType.Get), DirekCesitType))
                End If


                ' Only the three fitted insulator types get the position-dependent fittings below.
                ' Every other type falls to the single binding call at the end.
                If izo_tipi = UiStrings.FittedInsulator1() OrElse izo_tipi = UiStrings.FittedInsulator2() OrElse izo_tipi = UiStrings.FittedInsulator3() Then
                    Select Case dir1.Direktasiyicitip
                        Case direktasimatip.durekdirek, direktasimatip.hatsonuAG
                            ' flag_iletkentipi is True only when the part began with LvPrefix, so
                            ' it selects the ortaAG fitting over ortaOG.
                            If flag_iletkentipi = False Then
                                izo_demir_gonder(izolatormesnetgergitip.ortaOG, dir1, demir_adet, 1)
                            Else
                                izo_demir_gonder(izolatormesnetgergitip.ortaAG, dir1, demir_adet, 1)
                            End If
                        Case direktasimatip.hatsonu, direktasimatip.kose, direktasimatip.baglantikosesi_b, direktasimatip.Kose_Ana
                            ' When both spans are nonzero, each of the three parts picks its
                            ' fitting from its own position's type string. This is checked for
                            ' LvPrefix anywhere in the string, not only at the start.
                            If dir1.DirekSolAciklik > 0 And dir1.DirekSagAciklik > 0 Then
                                If t = 0 Then
                                    If dir1.izolatorTipi_sol.Contains(UiStrings.LvPrefix()) = False Then
                                        izo_demir_gonder(izolatormesnetgergitip.solSagOG, dir1, adet, 1)
                                    Else
                                        izo_demir_gonder(izolatormesnetgergitip.solSagAG, dir1, adet, 1)
                                    End If
                                End If
                                If t = 1 Then
                                    If dir1.izolatorTipi_orta.Contains(UiStrings.LvPrefix()) = False Then
                                        izo_demir_gonder(izolatormesnetgergitip.solSagBag_OG, dir1, adet, 1)
                                    Else
                                        izo_demir_gonder(izolatormesnetgergitip.solSagBag_AG, dir1, adet, 1)
                                    End If
                                End If
                                If t = 2 Then
                                    If dir1.izolatorTipi_sag.Contains(UiStrings.LvPrefix()) = False Then
                                        izo_demir_gonder(izolatormesnetgergitip.solSagOG, dir1, adet, 1)
                                    Else
                                        izo_demir_gonder(izolatormesnetgergitip.solSagAG, dir1, adet, 1)
                                    End If
                                End If
                            ElseIf dir1.DirekSolAciklik > 0 Then
                                If dir1.izolatorTipi_sol.Contains(UiStrings.LvPrefix()) = False Then
                                    izo_demir_gonder(izolatormesnetgergitip.solSagOG, dir1, adet, 1)
                                Else
                                    izo_demir_gonder(izolatormesnetgergitip.solSagAG, dir1, adet, 1)
                                End If
                            ElseIf dir1.DirekSagAciklik > 0 Then
                                If dir1.izolatorTipi_sag.Contains(UiStrings.LvPrefix()) = False Then
                                    izo_demir_gonder(izolatormesnetgergitip.solSagOG, dir1, adet, 1)
                                Else
                                    izo_demir_gonder(izolatormesnetgergitip.solSagAG, dir1, adet, 1)
                                End If
                            End If
                        ' sonkose produces only two parts, so only t = 0 and t = 1 are handled.
                        Case direktasimatip.sonkose
                            If t = 0 Then
                                If dir1.izolatorTipi_sol.Contains(UiStrings.LvPrefix()) = False Then
                                    izo_demir_gonder(izolatormesnetgergitip.solSagOG, dir1, adet, 1)
                                Else
                                    izo_demir_gonder(izolatormesnetgergitip.solSagAG, dir1, adet, 1)
                                End If
                            End If
                            If t = 1 Then
                                If dir1.izolatorTipi_orta.Contains(UiStrings.LvPrefix()) = False Then
                                    izo_demir_gonder(izolatormesnetgergitip.solSagBag_OG, dir1, adet, 1)
                                Else
                                    izo_demir_gonder(izolatormesnetgergitip.solSagBag_AG, dir1, adet, 1)
                                End If
                            End If
                    End Select
                Else
                    ' Non-fitted types send a binding fitting with the full insulator quantity,
                    ' circuits and LvPrefix doubling included.
                    izo_demir_gonder(izolatormesnetgergitip.solSagBag_OG, dir1, 1 * adet2, 1)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The quantity sent is adet * devresay, and every call shown passes devresay = 1. The
    ''' solSagBag_AG case doubles that, so adet 4 sends 8 binding fittings.
    ''' </summary>
    Public Shared Sub izo_demir_gonder(izolator_askitertibati As izolatormesnetgergitip, dir1 As Direk, adet As Integer, devresay As Integer)
        ' The year check repeats the one in izolator_incele, so the fitting always goes to the
        ' same routine as its insulator.
        If CallByName(SecilenBirimFiyatKitabi, UiStrings.PriceBookYearMember(), CallType.Get) <> UiStrings.CurrentPriceBookYear() Then
            Select Case izolator_askitertibati
                Case izolatormesnetgergitip.ortaOG
                    ' Category 8 fittings carry dir1.SablonEgrisi.iletkenTipi. Category 7 binding
                    ' fittings below pass 0 instead.
                    EnhAddMalzeme(8, UiStrings.MvMiddleFitting(), adet * devresay, dir1.SablonEgrisi.iletkenTipi, False, False, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.PoleKindMember(), CallType.Get), DirekCesitType))
                Case izolatormesnetgergitip.solSagOG
                    EnhAddMalzeme(8, UiStrings.MvSideFitting(), adet * devresay, dir1.SablonEgrisi.iletkenTipi, False, False, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.PoleKindMember(), CallType.Get), DirekCesitType))
                Case izolatormesnetgergitip.ortaAG
                    EnhAddMalzeme(8, UiStrings.LvMiddleFitting(), adet * devresay, dir1.SablonEgrisi.iletkenTipi, False, False, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.PoleKindMember(), CallType.Get), DirekCesitType))
                Case izolatormesnetgergitip.solSagAG
                    EnhAddMalzeme(8, UiStrings.LvSideFitting(), adet * devresay, dir1.SablonEgrisi.iletkenTipi, False, False, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.PoleKindMember(), CallType.Get), DirekCesitType))
                Case izolatormesnetgergitip.solSagBag_OG
                    EnhAddMalzeme(7, UiStrings.BindingFitting(), adet * devresay, 0, False, False, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.PoleKindMember(), CallType.Get), DirekCesitType))
                Case izolatormesnetgergitip.solSagBag_AG
                    EnhAddMalzeme(7, UiStrings.BindingFitting(), 2 * adet * devresay, 0, False, False, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.PoleKindMember(), CallType.Get), DirekCesitType))
            End Select
        Else
            Select Case izolator_askitertibati
                Case izolatormesnetgergitip.ortaOG
                    EnhAddMalzeme_2025(8, UiStrings.MvMiddleFitting(), adet * devresay, dir1.SablonEgrisi.iletkenTipi, False, False, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.PoleKindMember(), CallType.Get), DirekCesitType))
                Case izolatormesnetgergitip.solSagOG
                    EnhAddMalzeme_2025(8, UiStrings.MvSideFitting(), adet * devresay, dir1.SablonEgrisi.iletkenTipi, False, False, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.PoleKindMember(), CallType.Get), DirekCesitType))
                Case izolatormesnetgergitip.ortaAG
                    EnhAddMalzeme_2025(8, UiStrings.LvMiddleFitting(), adet * devresay, dir1.SablonEgrisi.iletkenTipi, False, False, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.PoleKindMember(), CallType.Get), DirekCesitType))
                Case izolatormesnetgergitip.solSagAG
                    EnhAddMalzeme_2025(8, UiStrings.LvSideFitting(), adet * devresay, dir1.SablonEgrisi.iletkenTipi, False, False, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.PoleKindMember(), CallType.Get), DirekCesitType))

                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' izole kep

                Case izolatormesnetgergitip.solSagBag_OG
                    EnhAddMalzeme_2025(7, UiStrings.BindingFitting(), adet * devresay, 0, False, False, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.PoleKindMember(), CallType.Get), DirekCesitType))
                Case izolatormesnetgergitip.solSagBag_AG
                    EnhAddMalzeme_2025(7, UiStrings.BindingFitting(), 2 * adet * devresay, 0, False, False, dir1.Direk_Tesis_Durumu, CType(CallByName(dir1.TipProje, UiStrings.PoleKindMember(), CallType.Get), DirekCesitType))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns {counts, types}, each a PartSeparator-joined string whose parts correspond by index.
    ''' If izolatorTipi_orta is Nothing, both elements are NoneValue.
    ''' </summary>
    Public Shared Function get_izolator_ayikla(dir1 As Direk) As String()


        Dim izolator_tipi_gonder As String

        Dim izolator_adet_gonder As String

        If dir1.izolatorTipi_orta Is Nothing Then
            Return {UiStrings.NoneValue(), UiStrings.NoneValue()}
        End If
        ' The nominal value is read by name from TipProje and converted with CInt. A value that
        ' cannot be converted throws here.
        Dim nominalgerilim_ As Integer = CInt(CallByName(dir1.TipProje, UiStrings.NominalMember(), CallType.Get))

        ' The per-part count is three times the nominal value, so a nominal of 10 gives 30.
        Dim izolator_yuk_tasıma As Integer = 3 * nominalgerilim_

        izolator_adet_gonder = UiStrings.NoneValue()
        izolator_tipi_gonder = UiStrings.NoneValue()

        Select Case dir1.Direktasiyicitip
            Case direktasimatip.durekdirek, direktasimatip.hatsonuAG
                ' A middle type containing SingleUnitMark counts as one unit. The Integer 1 is
                ' stored as the string "1".
                If dir1.izolatorTipi_orta.Contains(UiStrings.SingleUnitMark()) Then
                    izolator_adet_gonder = 1
                Else
                    izolator_adet_gonder = izolator_yuk_tasıma
                End If

                izolator_tipi_gonder = dir1.izolatorTipi_orta
            Case direktasimatip.bariyerdirek
                izolator_adet_gonder = izolator_yuk_tasıma
                izolator_tipi_gonder = dir1.izolatorTipi_orta
            Case direktasimatip.hatsonu
                izolator_adet_gonder = izolator_yuk_tasıma
                ' With one nonzero span, the type comes from that side. If only the right span is
                ' nonzero, the right type wins because it is assigned last.
                If dir1.DirekSolAciklik <> 0 Then
                    izolator_tipi_gonder = dir1.izolatorTipi_sol
                End If
                If dir1.DirekSagAciklik <> 0 Then
                    izolator_tipi_gonder = dir1.izolatorTipi_sag
                End If
                ' Both spans nonzero overwrite the single-side result with three parts. For a
                ' nominal of 10 and a middle type without SingleUnitMark, the counts become 30,
                ' 30, 30 in order sol, orta, sag.
                If dir1.DirekSolAciklik <> 0 And dir1.DirekSagAciklik <> 0 Then
                    izolator_tipi_gonder = dir1.izolatorTipi_sol

                    If dir1.izolatorTipi_orta.Contains(UiStrings.SingleUnitMark()) Then
                        ' The += on a String concatenates here, so the count text grows part by
                        ' part rather than being added numerically.
                        izolator_adet_gonder += UiStrings.PartSeparator() & 1
                    Else
                        izolator_adet_gonder += UiStrings.PartSeparator() & izolator_yuk_tasıma
                    End If

                    izolator_tipi_gonder += UiStrings.PartSeparator() & dir1.izolatorTipi_orta
                    izolator_adet_gonder += UiStrings.PartSeparator() & izolator_yuk_tasıma
                    izolator_tipi_gonder += UiStrings.PartSeparator() & dir1.izolatorTipi_sag
                End If

            Case direktasimatip.sonkose
                izolator_adet_gonder = izolator_yuk_tasıma

                izolator_tipi_gonder = dir1.izolatorTipi_sol
                izolator_adet_gonder += UiStrings.PartSeparator() & 1
                ' This changes the Direk itself. A NoneValue middle type is replaced with
                ' DefaultMiddleInsulator, and later reads of izolatorTipi_orta see the default.
                If dir1.izolatorTipi_orta = UiStrings.NoneValue() Then
                    dir1.izolatorTipi_orta = UiStrings.DefaultMiddleInsulator()
                End If
                izolator_tipi_gonder += UiStrings.PartSeparator() & dir1.izolatorTipi_orta

            ' These corner types always get three parts: the computed count for izolatorTipi_sol,
            ' 1 for izolatorTipi_orta, and the computed count for izolatorTipi_sag. No spans are
            ' checked here.
            Case direktasimatip.kose, direktasimatip.baglantikosesi_b, direktasimatip.Kose_Ana
                izolator_adet_gonder = izolator_yuk_tasıma
                izolator_tipi_gonder = dir1.izolatorTipi_sol

                izolator_adet_gonder += UiStrings.PartSeparator() & 1
                izolator_tipi_gonder += UiStrings.PartSeparator() & dir1.izolatorTipi_orta

                izolator_adet_gonder += UiStrings.PartSeparator() & izolator_yuk_tasıma
                izolator_tipi_gonder += UiStrings.PartSeparator() & dir1.izolatorTipi_sag
        End Select

        ' The counts come first, matching izolator_incele's use of index 0 for counts and index 1
        ' for types.
        Return {izolator_adet_gonder, izolator_tipi_gonder}

    End Function
End Class
End Namespace
