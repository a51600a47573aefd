' Selects and checks Direk, travers, insulator and foundation data for one project template by
' looking values up in fixed tables held as fields. GetSablonBoyu gives the template length.
' GetDirekType names the Direk and compares its angle and spans with the height row of a Direk
' table. GetTraversType walks a travers table until a row's side span and weight span limits admit
' the Direk. Results go back by overwriting fields of the Direk passed in, and warnings go to
' Drafting.ProfileDrawer.PendingItems and the Direk's Logdata. GetDirekType clears Logdata at its
' start, so calling it after GetTraversType discards what GetTraversType logged. Option Compare
' Text makes string = and <> case-insensitive here, while String.Contains stays case-sensitive.
Option Compare Text
Imports ObjLib
Imports EnhProfil
Imports ProjectText
Namespace EnhProfil
Partial Public Class TipProje_34_5_3AWG_Mesnet_1devre_demir
    ''' <summary>
    ''' Template defaults exposed as public fields. Inside GetSablonBoyu a local traverstertip hides
    ''' the field of that name, and inside GetizolatorType the gerilim parameter does the same.
    ''' </summary>
    Public [Type] As EnhTipProje = EnhTipProje.TipProje_34_5_3AWG_Mesnet_1devre_demir
    Public iletkentipi = iletkentip.Swallow
    Public DirekTipi = DirekCesitType.CelikKafes
    Public DevreSayisi = 1
    Public gerilim As ObjLib.gerilimtip
    Public izolator = izolatormesnetgergitip.Izolatorsuz
    Public traverstertip = TraversTertipTip.enhTravers
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Returns Direk1.DirekBoyu plus an offset built from the carrier type, the travers arrangement
    ''' and the insulator kind. Example: DirekBoyu 14, enhAGermeSol, SahanliklarTers and izotip
    ''' still Izolatorsuz give 14 - 1.5 - 2.5 + 0.25 = 10.25. It also writes to Direk1:
    ''' travers_acikliklari is cleared, TraversTertipTipi may be reset and
    ''' D_alt_ust_travers_mesafesi is set. Callers see these side effects even if they ignore the
    ''' result.
    ''' </summary>
    Public Function GetSablonBoyu(ByRef Direk1 As Direk) As Double
        Direk1.travers_acikliklari = Nothing
        Dim sablonboyu As Double = Direk1.DirekBoyu
        Dim traverstertip As TraversTertipTip = Direk1.TraversTertipTipi
        ' Both locals are copied before the arrangement is normalised below, and the offset switch
        ' uses the copied carrier type.
        Dim tasimatipi As direktasimatip = Direk1.Direktasiyicitip
        Dim bolgeno As Integer = Direk1.SablonEgrisi.bolgeno
        Dim izotip As izolatormesnetgergitip = izolatormesnetgergitip.Izolatorsuz


        ' Any arrangement other than the two listed is forced to enhTravers, so the
        ' SahanliklarTers test further down only ever sees these two values.
        Select Case Direk1.TraversTertipTipi
            Case TraversTertipTip.enhTravers, TraversTertipTip.SahanliklarTers
            Case Else
                Direk1.TraversTertipTipi = TraversTertipTip.enhTravers
        End Select

        ' izotip starts as Izolatorsuz. The +0.25 step below tests whatever value it holds after
        ' this call.
        Drafting.ProfileDrawer.AssignInsulatorTypes(Direk1, izotip)

        Dim mesafe As Double = 0
        ' Base offset is -1.5 for enhAGermeSol and enhPStandartDirek, -2.0 for enhTDirek and -1.8
        ' for every other carrier type.
        Select Case tasimatipi
            Case direktasimatip.enhAGermeSol, direktasimatip.enhPStandartDirek
                mesafe -= 1.5
            Case direktasimatip.enhTDirek
                mesafe -= 2.0
            Case Else
                mesafe -= 1.8
        End Select
        ' Reset first, so a Direk that was SahanliklarTers on an earlier call does not keep 2.5
        ' after it has been switched to enhTravers.
        Direk1.D_alt_ust_travers_mesafesi = 0


        ' SahanliklarTers lowers the result by a further 2.5 and records the same 2.5 as the gap
        ' between the lower and upper travers.
        If Direk1.TraversTertipTipi = TraversTertipTip.SahanliklarTers Then
            mesafe += -2.5
            Direk1.D_alt_ust_travers_mesafesi = 2.5
        End If

        ' Both insulator-less kinds add 0.25 back onto the offset.
        If izotip = izolatormesnetgergitip.Izolatorsuz Or izotip = izolatormesnetgergitip.Izolatorsuz_Zemine_BC90 Then
            mesafe += 0.25
        End If
        Return sablonboyu + mesafe
    End Function
    ''' <summary>
    ''' Names the Direk through DirekTipi and checks its angle aci, its span aw and its weight span
    ''' aq against the DirekBoyu row of its carrier type's table. A text goes to PendingItems and
    ''' Logdata for each limit that is broken. Checks do not stop at the first problem: every test
    ''' of the branch taken runs and logs on its own. The limits used end up in direk_aci_tablo,
    ''' direk_aw_tablo and direk_ag_tablo, and the span including its angle addition ends up in
    ''' aw_azaltmali. The return value only tells the path: dK for enhTerminal, -1 when no table
    ''' applies, 0 otherwise.
    ''' </summary>
    Public Function GetDirekType(ByRef SecimDirek1 As Direk, ByVal DirekBoyu As Double, ByVal bolge As Integer, ByVal direktasimatip1 As direktasimatip, ByVal izolator_tipi As String, ByVal aci As Double, ByVal aw As Double, ByVal aq As Double, ByVal a_ort As Double, ByVal SecimDirek0 As Direk) As String

        ' Reset so that an early return below leaves 0 here rather than the value from an earlier
        ' call.
        SecimDirek1.aw_azaltmali = 0

        ' This test reads the Direk's own carrier type, while the switches below use the
        ' direktasimatip1 parameter, so a mismatch between the two changes which branch runs.
        If SecimDirek1.Direktasiyicitip = direktasimatip.enhTerminal Then Return TextResources.dK
        Dim print As String = TextResources.dK
        ' Cleared so Logdata holds only this check's messages; anything logged earlier, including
        ' by GetTraversType, is dropped.
        SecimDirek1.Logdata.Clear()


        ' DirekTipi is a TextResources prefix followed by SecimDirek1.DirekBoyu, not by the
        ' DirekBoyu parameter. Seksiyoner swaps in a different prefix for the stopper and end
        ' types.
        Select Case direktasimatip1
            Case direktasimatip.enhAGermeSol, direktasimatip.enhPStandartDirek
                SecimDirek1.DirekTipi = TextResources.Ko & CStr(SecimDirek1.DirekBoyu)
                ' A zero left or right weight span ends the check at once with 0, before any table
                ' value is stored. direk_aci_tablo, direk_aw_tablo and direk_ag_tablo therefore
                ' keep what they held before.
                If SecimDirek1.DirekAgirlikAcikligiSol = 0 Then
                    print = TextResources.KP
                    Drafting.ProfileDrawer.PendingItems.Add(print)
                    SecimDirek1.Logdata.Add(print)
                    Return 0
                End If
                If SecimDirek1.DirekAgirlikAcikligiSag = 0 Then
                    print = TextResources.Kp
                    Drafting.ProfileDrawer.PendingItems.Add(print)
                    SecimDirek1.Logdata.Add(print)
                    Return 0
                End If
            Case direktasimatip.enhADurdurucuSol, direktasimatip.enhPDurdurucu
                SecimDirek1.DirekTipi = TextResources.KQ & CStr(SecimDirek1.DirekBoyu)
                ' When Seksiyoner and GevsekBag are both set, a left span over 20 adds a message.
                ' That message is appended to print rather than replacing it.
                If SecimDirek1.Seksiyoner Then
                    SecimDirek1.DirekTipi = TextResources.Kq & CStr(SecimDirek1.DirekBoyu)

                    If SecimDirek1.GevsekBag Then
                        If SecimDirek1.DirekSolAciklik > 20 Then
                            print &= TextResources.KR & SecimDirek1.DirekSolAciklik & TextResources.Kr
                            Drafting.ProfileDrawer.PendingItems.Add(print)
                            SecimDirek1.Logdata.Add(print)
                        End If
                    End If
                End If
            Case direktasimatip.enhNihayetDirek
                SecimDirek1.DirekTipi = TextResources.je & CStr(SecimDirek1.DirekBoyu)
                If SecimDirek1.Seksiyoner Then
                    SecimDirek1.DirekTipi = TextResources.KS & CStr(SecimDirek1.DirekBoyu)

                    ' Same GevsekBag rule on the left span as for the stopper types above.
                    If SecimDirek1.GevsekBag Then
                        If SecimDirek1.DirekSolAciklik > 20 Then
                            print &= TextResources.KR & SecimDirek1.DirekSolAciklik & TextResources.Kr
                            Drafting.ProfileDrawer.PendingItems.Add(print)
                            SecimDirek1.Logdata.Add(print)
                        End If
                    End If
                End If

            Case direktasimatip.enhZaviyeDirek
                SecimDirek1.DirekTipi = TextResources.Ks & CStr(SecimDirek1.DirekBoyu)
        End Select

        ' table stays Nothing for enhTDirek and for any type not listed, which makes the method
        ' return -1 after aw_azaltmali has been set.
        Dim table As Double(,) = Nothing
        Dim Aeb_yanaciklik_tablo As Double = 0
        Select Case direktasimatip1
            Case direktasimatip.enhAGermeSol
                table = germeDirekTablo
                ' At aci = 180 no addition is made. Otherwise the addition is a per-region
                ' coefficient times 180 - aci. Example: DirekBoyu 18, bolge 1 and aci 170 give
                ' 4.69 × 10 = 46.9.
                If aci = 180 Then
                Else
                    Dim aci2 = 180 - aci
                    ' Heights 10 to 16 use a larger region-1 coefficient than the other heights,
                    ' and regions 2 to 5 share one set of values. A bolge outside 1 to 5 leaves
                    ' the coefficient at 0.
                    Select Case DirekBoyu
                        Case 10, 12, 14, 16
                            Select Case bolge
                                Case 1
                                    Aeb_yanaciklik_tablo = 5.64
                                Case 2
                                    Aeb_yanaciklik_tablo = 3.1
                                Case 3
                                    Aeb_yanaciklik_tablo = 2
                                Case 4, 5
                                    Aeb_yanaciklik_tablo = 1.22
                            End Select
                        Case Else
                            Select Case bolge
                                Case 1
                                    Aeb_yanaciklik_tablo = 4.69
                                Case 2
                                    Aeb_yanaciklik_tablo = 3.1
                                Case 3
                                    Aeb_yanaciklik_tablo = 2
                                Case 4, 5
                                    Aeb_yanaciklik_tablo = 1.22
                            End Select
                    End Select

                    print &= TextResources.KT & CStr(bolge) & TextResources.Kt & CStr(Aeb_yanaciklik_tablo) & TextResources.fc & CStr(Int(aci2)) & TextResources.Ez & CStr(Int(Aeb_yanaciklik_tablo * aci2)) & TextResources.KU

                    Aeb_yanaciklik_tablo *= aci2
                End If
            Case direktasimatip.enhPStandartDirek

                table = germeDirekTablo
                If aci = 180 Then
                Else
                    Dim aci2 = 180 - aci
                    ' enhPStandartDirek uses its own coefficients whatever its height. Example:
                    ' bolge 2 and aci 175 give 10.15 × 5 = 50.75.
                    Select Case bolge
                        Case 1
                            Aeb_yanaciklik_tablo = 15.86
                        Case 2
                            Aeb_yanaciklik_tablo = 10.15
                        Case 3
                            Aeb_yanaciklik_tablo = 7.15
                        Case 4, 5
                            Aeb_yanaciklik_tablo = 4.41
                    End Select

                    print &= TextResources.KT & CStr(bolge) & TextResources.Kt & CStr(Aeb_yanaciklik_tablo) & TextResources.fc & CStr(Int(aci2)) & TextResources.Ez & CStr(Int(Aeb_yanaciklik_tablo * aci2)) & TextResources.KU

                    Aeb_yanaciklik_tablo *= aci2
                End If
            Case direktasimatip.enhADurdurucuSol, direktasimatip.enhPDurdurucu
                table = durdurucuDirekTablo

            Case direktasimatip.enhNihayetDirek
                table = nihayetDirekTablo

            Case direktasimatip.enhZaviyeDirek
                table = zaviyeDirekTablo

        End Select

        ' aw_azaltmali is aw plus the angle addition, so aw 250 with 46.9 gives 296.9. This sum,
        ' not the raw aw, is what the span checks below compare. A zero right weight span drops
        ' the addition.
        SecimDirek1.aw_azaltmali = aw + Aeb_yanaciklik_tablo
        If SecimDirek1.DirekAgirlikAcikligiSag = 0 Then SecimDirek1.aw_azaltmali = aw
        aw = SecimDirek1.aw_azaltmali

        ' -1 is returned after aw_azaltmali is set but before any of the table fields at the end
        ' are written.
        If table Is Nothing Then Return -1


        Dim Ag_yanaciklik_tablo As Double = 0
        Dim Ag_agirlikaciklik_tablo As Double = 0
        Dim aw_tablo As Double = 0
        Dim row As Integer = 0
        ' Finds the first row whose column 0 equals the DirekBoyu parameter. A height missing from
        ' the table leaves row at 0, so the limits of the height-10 row are used with no message.
        For i = 0 To UBound(table, 1)
            Select Case table(i, 0)
                Case DirekBoyu
                    row = i
                    Exit For
            End Select
        Next

        ' Column use below: column 1 limits aw, column 2 or 3 limits aq, and column 4 or 5 gives
        ' the smallest allowed aci. enhAGermeSol, enhPStandartDirek, enhADurdurucuSol and
        ' enhNihayetDirek take aq from column 3 only for bolge 4. enhPDurdurucu and enhZaviyeDirek
        ' take it from column 2 only for bolge 1.
        Select Case direktasimatip1
            Case direktasimatip.enhAGermeSol, direktasimatip.enhPStandartDirek

                ' Region 1 reads the angle limit from column 4 and other regions from column 5.
                ' For the 12 row of germeDirekTablo that is 171 or 165.
                Select Case bolge
                    Case 1
                        Ag_yanaciklik_tablo = table(row, 4)
                    Case Else
                        Ag_yanaciklik_tablo = table(row, 5)
                End Select
                If direktasimatip1 = direktasimatip.enhAGermeSol Then

                    If aci <> 180 Then
                        print = TextResources.Ku
                        Drafting.ProfileDrawer.PendingItems.Add(print)
                        SecimDirek1.Logdata.Add(print)
                    End If

                End If

                ' Flags an angle below the table minimum, for example aci 160 against a limit of
                ' 171.
                If aci < Ag_yanaciklik_tablo Then
                    print = TextResources.KV & CStr(Ag_yanaciklik_tablo) & TextResources.Kv
                    Drafting.ProfileDrawer.PendingItems.Add(print)
                    SecimDirek1.Logdata.Add(print)
                End If

                aw_tablo = table(row, 1)

                ' aw already holds aw_azaltmali at this point. A Direk whose plain span fits can
                ' still fail here once the angle addition is counted.
                If aw > aw_tablo Then
                    print = TextResources.KW & CStr(Math.Round(aw, 2)) & TextResources.Kw & CStr(aw_tablo) & TextResources.KX
                    Drafting.ProfileDrawer.PendingItems.Add(print)
                    SecimDirek1.Logdata.Add(print)
                End If
                Select Case bolge
                    Case 4
                        Ag_agirlikaciklik_tablo = table(row, 3)
                    Case Else
                        Ag_agirlikaciklik_tablo = table(row, 2)
                End Select
                If aq > Ag_agirlikaciklik_tablo Then
                    print = TextResources.Kx & CStr(Math.Round(aq, 2)) & TextResources.KY & CStr(Ag_agirlikaciklik_tablo) & TextResources.Ky
                    Drafting.ProfileDrawer.PendingItems.Add(print)
                    SecimDirek1.Logdata.Add(print)
                End If
                ' A zero aq gets its own message, separate from the aq limit test above.
                If aq = 0 Then
                    print = TextResources.Kp
                    Drafting.ProfileDrawer.PendingItems.Add(print)
                    SecimDirek1.Logdata.Add(print)
                End If
                If SecimDirek1.DirekAgirlikAcikligiSol = 0 Then
                    print = TextResources.KZ
                    Drafting.ProfileDrawer.PendingItems.Add(print)
                    SecimDirek1.Logdata.Add(print)
                End If
            Case direktasimatip.enhADurdurucuSol
                ' enhADurdurucuSol accepts only a straight line, so any aci other than 180 is
                ' reported together with its value.
                If aci <> 180 Then
                    print = TextResources.Kz & CStr(Math.Round(aci, 2)) & TextResources.kA
                    Drafting.ProfileDrawer.PendingItems.Add(print)
                    SecimDirek1.Logdata.Add(print)
                End If

                aw_tablo = table(row, 1)
                If aw > aw_tablo Then
                    print = TextResources.ka & CStr(Math.Round(aw, 2)) & TextResources.KY & CStr(aw_tablo) & TextResources.kB
                    Drafting.ProfileDrawer.PendingItems.Add(print)
                    SecimDirek1.Logdata.Add(print)
                End If
                Select Case bolge
                    Case 4
                        Ag_agirlikaciklik_tablo = table(row, 3)
                    Case Else
                        Ag_agirlikaciklik_tablo = table(row, 2)
                End Select
                If aq > Ag_agirlikaciklik_tablo Then
                    print = TextResources.kb & CStr(Math.Round(aq, 2)) & TextResources.kC & CStr(Ag_agirlikaciklik_tablo) & TextResources.kB
                    Drafting.ProfileDrawer.PendingItems.Add(print)
                    SecimDirek1.Logdata.Add(print)
                End If

                ' Reported when either the left weight span or DirekSagAciklik is zero; the right
                ' side is tested on its plain span, not its weight span.
                If (SecimDirek1.DirekAgirlikAcikligiSol = 0) Or (SecimDirek1.DirekSagAciklik = 0) Then
                    print = TextResources.kc
                    Drafting.ProfileDrawer.PendingItems.Add(print)
                    SecimDirek1.Logdata.Add(print)
                End If

            Case direktasimatip.enhNihayetDirek
                Select Case bolge
                    Case 1
                        Ag_yanaciklik_tablo = table(row, 4)
                    Case Else
                        Ag_yanaciklik_tablo = table(row, 5)
                End Select
                ' enhNihayetDirek is only checked when DirekNo is above 0. GevsekBag skips the
                ' angle test but not the aq test, and an aci of 0 is never reported as too small.
                If SecimDirek1.DirekNo > 0 Then
                    If Not SecimDirek1.GevsekBag Then
                        If (aci > 0) And (aci < Ag_yanaciklik_tablo) Then
                            print = TextResources.kD & CStr(Ag_yanaciklik_tablo) & TextResources.kd
                            Drafting.ProfileDrawer.PendingItems.Add(print)
                            SecimDirek1.Logdata.Add(print)
                        End If
                    End If
                    Select Case bolge
                        Case 4
                            Ag_agirlikaciklik_tablo = table(row, 3)
                        Case Else
                            Ag_agirlikaciklik_tablo = table(row, 2)
                    End Select
                    If aq > Ag_agirlikaciklik_tablo Then
                        print = TextResources.kb & CStr(Math.Round(aq, 2)) & TextResources.kC & CStr(Ag_agirlikaciklik_tablo) & TextResources.kE
                        Drafting.ProfileDrawer.PendingItems.Add(print)
                        SecimDirek1.Logdata.Add(print)
                    End If

                End If
            Case direktasimatip.enhPDurdurucu
                ' Any positive aci is reported. No angle column is read for enhPDurdurucu, so
                ' direk_aci_tablo ends up as 0.
                If aci > 0 Then
                    print = TextResources.ke
                    Drafting.ProfileDrawer.PendingItems.Add(print)
                    SecimDirek1.Logdata.Add(print)
                End If
                Select Case bolge
                    Case 1
                        Ag_agirlikaciklik_tablo = table(row, 2)
                    Case Else
                        Ag_agirlikaciklik_tablo = table(row, 3)
                End Select
                If aq > Ag_agirlikaciklik_tablo Then
                    print = TextResources.kb & CStr(Math.Round(aq, 2)) & TextResources.kC & CStr(Ag_agirlikaciklik_tablo) & TextResources.kF
                    Drafting.ProfileDrawer.PendingItems.Add(print)
                    SecimDirek1.Logdata.Add(print)
                End If

            Case direktasimatip.enhZaviyeDirek
                ' enhZaviyeDirek reads the angle limit from column 4 in every region, and every
                ' row of zaviyeDirekTablo holds 90 there.
                Ag_yanaciklik_tablo = table(row, 4)

                If SecimDirek1.DirekNo > 0 Then
                    ' Reads the Direk at index DirekNo - 1 of a collection fetched late-bound from
                    ' AppSession.ActiveDoc1, using member names held in TextResources. A name that
                    ' does not resolve throws at run time, and the DirekNo > 0 test keeps the
                    ' index from going negative. The checks only run when that Direk's
                    ' DirekSolAciklik is above 0.
                    If CType(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr, CallType.Get), TextResources.gH, CallType.Get, SecimDirek1.DirekNo - 1), Direk).DirekSolAciklik > 0 Then
                        If (aci > 0) And (aci < Ag_yanaciklik_tablo) Then
                            print = TextResources.kD & CStr(Ag_yanaciklik_tablo) & TextResources.kd
                            Drafting.ProfileDrawer.PendingItems.Add(print)
                            SecimDirek1.Logdata.Add(print)
                        End If

                        Select Case bolge
                            Case 1
                                Ag_agirlikaciklik_tablo = table(row, 2)
                            Case Else
                                Ag_agirlikaciklik_tablo = table(row, 3)
                        End Select
                        If aq > Ag_agirlikaciklik_tablo Then
                            print = TextResources.kb & CStr(Math.Round(aq, 2)) & TextResources.kC & CStr(Ag_agirlikaciklik_tablo) & TextResources.kE
                            Drafting.ProfileDrawer.PendingItems.Add(print)
                            SecimDirek1.Logdata.Add(print)
                        End If
                    End If
                End If
        End Select

        If SecimDirek1.Direktasiyicitip = direktasimatip.enhTerminal Then
            SecimDirek1.Logdata.Clear()
        End If

        ' Limits the branch taken never read stay at 0. For example, aw_tablo stays 0 for
        ' enhNihayetDirek, enhPDurdurucu and enhZaviyeDirek.
        SecimDirek1.direk_aci_tablo = Ag_yanaciklik_tablo
        SecimDirek1.direk_aw_tablo = aw_tablo
        SecimDirek1.direk_ag_tablo = Ag_agirlikaciklik_tablo
        Return 0 '0 yeni tipi ifade eder
    End Function
    ''' <summary>
    ''' Height lists per carrier type, initialised from TextResources members when the object is
    ''' created.
    ''' </summary>
    Dim direkBoylariGerme() As Integer = {TextResources.jP, TextResources.jp, TextResources.jQ, TextResources.jq, TextResources.jR, TextResources.jr}
    ''' <summary>
    ''' Rows for heights 10 to 20 used for enhAGermeSol and enhPStandartDirek, laid out as height,
    ''' aw limit, two aq limits and two smallest angles. Example: the 14 row allows aw up to 261 and
    ''' aq up to 300 or 200.
    ''' </summary>
    Dim germeDirekTablo(,) As Double = {{10, 401, 300, 200, 168, 162.33}, {12, 316, 300, 200, 171, 165}, {14, 261, 300, 200, 173, 165.33}, {16, 261, 300, 200, 173, 165.33}, {18, 177, 300, 200, 175, 165.33}, {20, 177, 300, 200, 175, 165.33}}
    Dim direkBoylariDurdurucu() As Integer = {TextResources.jP, TextResources.jp, TextResources.jQ, TextResources.jq, TextResources.jR, TextResources.jr}
    ''' <summary>
    ''' Same layout for the stopper types. Heights 18 and 20 allow a smaller aw, 613, than the
    ''' shorter heights, which allow 937.
    ''' </summary>
    Dim durdurucuDirekTablo(,) As Double = {{10, 937, 300, 200, 147, 136}, {12, 937, 300, 200, 147, 136}, {14, 937, 300, 200, 147, 136}, {16, 937, 300, 200, 147, 136}, {18, 613, 300, 200, 154, 140}, {20, 613, 300, 200, 154, 140}}
    Dim direkBoylariNihayet() As Integer = {TextResources.jP, TextResources.jp, TextResources.jQ, TextResources.jq, TextResources.jR, TextResources.jr}
    ''' <summary>
    ''' The enhNihayetDirek and enhZaviyeDirek tables hold 0 in column 1, and GetDirekType never
    ''' reads that column for those types.
    ''' </summary>
    Dim nihayetDirekTablo(,) As Double = {{10, 0, 300, 200, 126, 154}, {12, 0, 300, 200, 126, 154}, {14, 0, 300, 200, 126, 154}, {16, 0, 300, 200, 126, 154}, {18, 0, 300, 200, 126, 154}, {20, 0, 300, 200, 126, 154}}
    Dim direkBoylariZaviye() As Integer = {TextResources.jP, TextResources.jp, TextResources.jQ, TextResources.jq, TextResources.jR, TextResources.jr}
    Dim zaviyeDirekTablo(,) As Double = {{10, 0, 300, 200, 90, 90}, {12, 0, 300, 200, 90, 90}, {14, 0, 300, 200, 90, 90}, {16, 0, 300, 200, 90, 90}, {18, 0, 300, 200, 90, 90}, {20, 0, 300, 200, 90, 90}}
    Dim tasiyiciTraversTipleri() As String = {TextResources.jS, TextResources.js, TextResources.jT, TextResources.jt, TextResources.jU, TextResources.ju, TextResources.jV}
    ''' <summary>
    ''' Rows GetTraversType uses for enhAGermeSol and enhPStandartDirek. Column 0 is the region,
    ''' compared with bolge as a number. Column 1 is the travers name, which must contain "-"
    ''' followed by a number. Columns 2 and 3 are the side span limits for _2x10000 and for every
    ''' other voltage, and column 4 is the weight span limit. Numeric columns are converted from
    ''' TextResources values when read. Rows are tried from the top and the first one that passes
    ''' wins, so the order within a region decides the choice.
    ''' </summary>
    Dim tasiyiciTraversTablo(,) As String = {{TextResources.dq, TextResources.jS, TextResources.jv, TextResources.hc, TextResources.hj},
{TextResources.dq, TextResources.js, TextResources.jW, TextResources.jw, TextResources.hj},
{TextResources.dq, TextResources.jT, TextResources.jX, TextResources.jx, TextResources.hj},
{TextResources.dq, TextResources.jt, TextResources.jY, TextResources.jy, TextResources.hj},
{TextResources.dq, TextResources.jU, TextResources.jZ, TextResources.jz, TextResources.hj},
{TextResources.GC, TextResources.jS, TextResources.Ga, TextResources.Ga, TextResources.hj},
{TextResources.GC, TextResources.js, TextResources.KA, TextResources.Ka, TextResources.hj},
{TextResources.GC, TextResources.jT, TextResources.KB, TextResources.Kb, TextResources.hj},
{TextResources.GC, TextResources.jt, TextResources.KC, TextResources.Kc, TextResources.hj},
{TextResources.GC, TextResources.jU, TextResources.KD, TextResources.Kd, TextResources.hj},
{TextResources.GC, TextResources.ju, TextResources.KE, TextResources.Ke, TextResources.hj},
{TextResources.IP, TextResources.jS, TextResources.Ga, TextResources.Ga, TextResources.hj},
{TextResources.IP, TextResources.js, TextResources.hc, TextResources.KF, TextResources.hj},
{TextResources.IP, TextResources.jT, TextResources.Kf, TextResources.hD, TextResources.hj},
{TextResources.IP, TextResources.jt, TextResources.KG, TextResources.jv, TextResources.hj},
{TextResources.IP, TextResources.jU, TextResources.gt, TextResources.Kg, TextResources.hj},
{TextResources.IP, TextResources.ju, TextResources.KH, TextResources.Kh, TextResources.hj},
{TextResources.Ip, TextResources.jS, TextResources.Ga, TextResources.Ga, TextResources.Ga},
{TextResources.Ip, TextResources.js, TextResources.KI, TextResources.Ki, TextResources.gU},
{TextResources.Ip, TextResources.jT, TextResources.KF, TextResources.gs, TextResources.gU},
{TextResources.Ip, TextResources.jt, TextResources.hC, TextResources.hb, TextResources.gU},
{TextResources.Ip, TextResources.jU, TextResources.KJ, TextResources.Kj, TextResources.gU},
{TextResources.Ip, TextResources.ju, TextResources.KK, TextResources.KG, TextResources.gU},
{TextResources.Ip, TextResources.jV, TextResources.gt, TextResources.Kk, TextResources.gU}}
    Dim traversTipleri() As String = {TextResources.KL, TextResources.Kl, TextResources.KM, TextResources.Km, TextResources.KN, TextResources.Kn, TextResources.KO}
    ''' <summary>
    ''' Same layout as tasiyiciTraversTablo, used for all other carrier types that reach the table
    ''' scan.
    ''' </summary>
    Dim traversTablo(,) As String = {{TextResources.dq, TextResources.KL, TextResources.jv, TextResources.hc, TextResources.hj},
{TextResources.dq, TextResources.Kl, TextResources.jW, TextResources.jw, TextResources.hj},
{TextResources.dq, TextResources.KM, TextResources.jX, TextResources.jx, TextResources.hj},
{TextResources.dq, TextResources.Km, TextResources.jY, TextResources.jy, TextResources.hj},
{TextResources.dq, TextResources.KN, TextResources.jZ, TextResources.jz, TextResources.gu},
{TextResources.dq, TextResources.Kn, TextResources.Ga, TextResources.Ga, TextResources.hj},
{TextResources.GC, TextResources.KL, TextResources.Ga, TextResources.Ga, TextResources.hj},
{TextResources.GC, TextResources.Kl, TextResources.KA, TextResources.Ka, TextResources.hj},
{TextResources.GC, TextResources.KM, TextResources.KB, TextResources.Kb, TextResources.hj},
{TextResources.GC, TextResources.Km, TextResources.KC, TextResources.Kc, TextResources.hj},
{TextResources.GC, TextResources.KN, TextResources.KD, TextResources.Kd, TextResources.gu},
{TextResources.GC, TextResources.Kn, TextResources.KE, TextResources.Ke, TextResources.hj},
{TextResources.IP, TextResources.KL, TextResources.Ga, TextResources.Ga, TextResources.hj},
{TextResources.IP, TextResources.Kl, TextResources.hc, TextResources.KF, TextResources.hj},
{TextResources.IP, TextResources.KM, TextResources.Kf, TextResources.hD, TextResources.hj},
{TextResources.IP, TextResources.Km, TextResources.KG, TextResources.jv, TextResources.hj},
{TextResources.IP, TextResources.KN, TextResources.gt, TextResources.Kg, TextResources.gu},
{TextResources.IP, TextResources.Kn, TextResources.KH, TextResources.Kh, TextResources.hj},
{TextResources.Ip, TextResources.KL, TextResources.Ga, TextResources.Ga, TextResources.Ga},
{TextResources.Ip, TextResources.Kl, TextResources.KI, TextResources.Ki, TextResources.gU},
{TextResources.Ip, TextResources.KM, TextResources.KF, TextResources.gs, TextResources.gU},
{TextResources.Ip, TextResources.Km, TextResources.hC, TextResources.hb, TextResources.gU},
{TextResources.Ip, TextResources.KN, TextResources.KJ, TextResources.Kj, TextResources.gU},
{TextResources.Ip, TextResources.Kn, TextResources.KK, TextResources.KG, TextResources.gU},
{TextResources.Ip, TextResources.KO, TextResources.gt, TextResources.Kk, TextResources.gU}}

    ''' <summary>
    ''' Foundation rows read by GetTemelOlculeri. Each row is a height, two dimensions it prints,
    ''' then the largest aw the row allows. Each height has several rows in rising order of aw and
    ''' of column 2, so the first row that fits is also the smallest.
    ''' </summary>
    Dim temelTasiyiciAgir(,) As Double = {{10, 1.6, 0.7, 139}, {10, 1.6, 0.8, 200}, {10, 1.6, 0.9, 252}, {12, 1.6, 0.8, 117}, {12, 1.6, 0.9, 185}, {12, 1.6, 1, 316},
       {12, 1.6, 1.1, 394}, {14, 1.6, 1, 140}, {14, 1.6, 1.1, 291}, {14, 1.6, 1.2, 363}, {16, 1.6, 1.1, 200}, {16, 1.6, 1.2, 272}, {16, 1.6, 1.3, 341},
       {18, 1.6, 1.1, 140}, {18, 1.6, 1.2, 200}, {18, 1.6, 1.4, 327}, {20, 1.6, 1.3, 186}, {20, 1.6, 1.4, 200}, {20, 1.6, 1.5, 318}}
    Dim temelTasiyiciNormal(,) As Double = {{10, 1.1, 0.8, 139}, {10, 1.1, 0.9, 200}, {12, 1.1, 0.9, 117}, {12, 1.1, 1, 200}, {14, 1.1, 1.2, 140}, {14, 1.1, 1.3, 200}, {16, 1.1, 1.3, 200}, {18, 1.1, 1.3, 140}, {18, 1.1, 1.5, 200},
{20, 1.1, 1.5, 131}, {20, 1.1, 1.6, 200}}

    ''' <summary>
    ''' A single row with no height column. GetTemelOlculeri returns it for any height when the soil
    ''' is enhYumusak.
    ''' </summary>
    Dim temelTasiyiciYumusak(,) As Double = {{1.9, 0.5, 1.3, 2}}

    ''' <summary>
    ''' Each row is a height followed by two dimensions. GetTemelOlculeri prints column 2 twice and
    ''' then column 1.
    ''' </summary>
    Dim temelDurdurucuAgir(,) As Double = {{10, 1.9, 1}, {12, 1.9, 1.1}, {14, 1.9, 1.2}, {16, 1.9, 1.3}, {18, 1.9, 1.4}, {20, 1.9, 1.5}}

    Dim temelDurdurucuNormal(,) As Double = {{10, 1.25, 1.1}, {12, 1.25, 1.2}, {14, 1.25, 1.3}, {16, 1.25, 1.4}, {18, 1.25, 1.5}, {20, 1.25, 1.6}}
    ''' <summary>
    ''' enhYumusak rows hold a height and four more values, printed in the column order 3, 3, 4, 4,
    ''' 1, 2.
    ''' </summary>
    Dim temelDurdurucuYumusak(,) As Double = {{10, 1.9, 0.5, 1.3, 2}, {12, 1.9, 0.5, 1.3, 2}, {14, 1.9, 0.5, 1.3, 2}, {16, 1.9, 0.5, 1.4, 2.1}, {18, 1.9, 0.5, 1.5, 2.2}, {20, 1.9, 0.5, 1.6, 2.3}}
    Dim temelNihayetAgir(,) As Double = {{10, 1.9, 1.2}, {12, 1.9, 1.3}, {14, 1.9, 1.5}, {16, 1.9, 1.6}, {18, 1.9, 1.7}, {20, 1.9, 1.8}} 'nihayetdirektemel1
    Dim temelNihayetNormal(,) As Double = {{10, 1.25, 1.2}, {12, 1.25, 1.4}, {14, 1.25, 1.5}, {16, 1.25, 1.6}, {18, 1.25, 1.8}, {20, 1.25, 1.8}} 'nihayetdirektemel2
    Dim temelNihayetYumusak(,) As Double = {{10, 1.9, 0.5, 1.3, 2}, {12, 1.9, 0.5, 1.4, 2.1}, {14, 1.9, 0.5, 1.5, 2.1}, {16, 1.9, 0.5, 1.7, 2.4}, {18, 1.9, 0.5, 1.8, 2.5}, {20, 1.9, 0.5, 1.9, 2.6}} 'nihayetdirektemel3
    Dim temelZaviyeAgir(,) As Double = {{10, 1.9, 1.4}, {12, 1.9, 1.6}, {14, 1.9, 1.7}, {16, 1.9, 1.9}, {18, 1.9, 2}, {20, 1.9, 2.1}}
    Dim temelZaviyeNormal(,) As Double = {{10, 1.25, 1.5}, {12, 1.25, 1.6}, {14, 1.25, 1.8}, {16, 1.5, 2}, {18, 1.5, 2}, {20, 1.5, 2}}
    Dim temelZaviyeYumusak(,) As Double = {{10, 1.9, 0.5, 1.5, 2.2}, {12, 1.9, 0.5, 1.7, 2.4}, {14, 1.9, 0.5, 1.9, 2.6}, {16, 1.9, 0.5, 2, 2.7}, {18, 1.9, 0.5, 2.2, 2.9}, {20, 1.9, 0.5, 2.3, 3}} 'zaviyedirektemel3
    ''' <summary>
    ''' Keyed by DirekTepeKuvveti rather than height (15, 25, 35, 50). GetTemelOlculeri prints
    ''' columns 1 to 4 of the row that matches exactly.
    ''' </summary>
    Dim temelTDirek(,) As Double = {{15, 2.1, 0, 1.3, 1.3}, {25, 2.1, 0, 2.1, 1.4}, {35, 2.1, 0.5, 2.5, 1.8}, {50, 2.1, 0.5, 2.9, 2.2}}

    ''' <summary>
    ''' Picks a travers name for the Direk. For enhTDirek the name comes straight from region
    ''' thresholds. Other types scan a travers table with the side span scaled for the angle. The
    ''' result is the first row of the region whose side span and weight span limits hold, and those
    ''' limits are stored in travers_aw_tablo and travers_ag_tablo. For Seksiyoner Direks it also
    ''' sets TraversTipi and TraversTipiAlt. When no row fits, a message goes to Logdata and dK is
    ''' returned.
    ''' </summary>
    Public Function GetTraversType(ByRef SecimDirek1 As Direk, ByVal Aeb_yanaciklik As Double, ByVal Aq_agirlikaciklik As Double, ByVal bolge As Integer, ByVal direktasimatip1 As direktasimatip, ByVal TraversTertipTip1 As TraversTertipTip, ByVal aci As Double, ByVal gerilim As gerilimtip, ByVal izolatortertip As izolatormesnetgergitip) As String
        If direktasimatip1 = direktasimatip.enhTerminal Then Return TextResources.dK
        Drafting.ProfileDrawer.AssignInsulatorTypes(SecimDirek1, izolatortertip)

        ' An empty array with no rows, so the scan below does nothing when no branch assigns a
        ' table.
        Dim Traverstable(,) As String = New String(-1, -1) {}

        Select Case direktasimatip1
            Case direktasimatip.enhAGermeSol, direktasimatip.enhPStandartDirek
                Traverstable = tasiyiciTraversTablo
            Case direktasimatip.enhTDirek
                ' The setting read late-bound from ActiveMainform1 is compared with kG without
                ' regard to case. If it differs, or the insulator kind is insulator-less, the name
                ' comes from thresholds on the unscaled Aeb_yanaciklik. Otherwise kG itself is
                ' returned.
                If CStr(CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV, CallType.Get), TextResources.kf, CallType.Get)) <> TextResources.kG Or izolatortertip = izolatormesnetgergitip.Izolatorsuz Or izolatortertip = izolatormesnetgergitip.Izolatorsuz_Zemine_BC90 Then
                    Select Case bolge
                        Case 1
                            ' Thresholds are tried in order, so bolge 2 with Aeb_yanaciklik 150
                            ' gives KM. A span at or above the last threshold, or a bolge outside
                            ' 1 to 5, falls through with the empty table and ends with the Logdata
                            ' message and dK.
                            Select Case Aeb_yanaciklik
                                Case Is < 121
                                    Return TextResources.KL
                                Case Is < 163
                                    Return TextResources.Kl
                                Case Is < 205
                                    Return TextResources.KM
                                Case Is < 226
                                    Return TextResources.Km
                                Case Is < 245
                                    Return TextResources.KN
                            End Select
                        Case 2
                            Select Case Aeb_yanaciklik
                                Case Is < 127
                                    Return TextResources.Kl
                                Case Is < 160
                                    Return TextResources.KM
                                Case Is < 177
                                    Return TextResources.Km
                                Case Is < 192
                                    Return TextResources.KN
                            End Select
                        Case 3
                            Select Case Aeb_yanaciklik
                                Case Is < 107
                                    Return TextResources.Kl
                                Case Is < 131
                                    Return TextResources.KM
                                Case Is < 143
                                    Return TextResources.Km
                                Case Is < 155
                                    Return TextResources.KN
                            End Select
                        Case 4, 5
                            Select Case Aeb_yanaciklik
                                Case Is < 85
                                    Return TextResources.Kl
                                Case Is < 101
                                    Return TextResources.KM
                                Case Is < 111
                                    Return TextResources.Km
                                Case Is < 120
                                    Return TextResources.KN
                            End Select
                    End Select
                Else
                    Return TextResources.kG
                End If
            Case Else

                Traverstable = traversTablo

        End Select
        ' The side span is divided by sin(aci/2), with aci in degrees. An aci of 180 leaves it
        ' unchanged, 160 turns 100 into about 101.5, and 60 doubles it. An aci of 0 is skipped,
        ' which also avoids dividing by zero.
        If aci <> 0 Then
            Aeb_yanaciklik = Aeb_yanaciklik * 1 / Math.Sin(aci * Math.PI / 180 / 2)
        End If


        ' The scaled value is kept here, before the zeroing below, and later chooses
        ' TraversTipiAlt for Seksiyoner Direks.
        Dim Aeb_aci_csv = Aeb_yanaciklik
        ' With GevsekBag or YeraltiGecisi both spans become 0. Any row of the region with
        ' non-negative limits then passes, and the first such row is taken.
        If SecimDirek1.GevsekBag Or SecimDirek1.YeraltiGecisi Then
            Aeb_yanaciklik = 0
            Aq_agirlikaciklik = 0
        End If

        For i = 0 To UBound(Traverstable, 1)
            Dim kabul_bolge As String = Traverstable(i, 0)
            Dim ttravers As String = Traverstable(i, 1)
            ' Converts the part after the first "-" to Integer. A name without "-", or with a
            ' non-numeric part there, throws.
            Dim trindex As Integer = Traverstable(i, 1).Split("-")(1)
            Dim enhsekdegistir As Boolean = True
            ' Names containing kg are only eligible when the Direk is already SahanliklarTers.
            If ttravers.Contains(TextResources.kg) And Not SecimDirek1.TraversTertipTipi = TraversTertipTip.SahanliklarTers Then enhsekdegistir = False


            ' kabul_bolge is a string, and = with an Integer compares the two as numbers.
            If bolge = kabul_bolge And enhsekdegistir Then


                Dim Aeb_yanaciklik_kontrol As Double = 0
                Select Case direktasimatip1
                    Case direktasimatip.enhAGermeSol, direktasimatip.enhPStandartDirek
                        Aeb_yanaciklik_kontrol = Traverstable(i, 3)
                        ' Column 2 is the side span limit for _2x10000 and column 3 the limit for
                        ' every other voltage.
                        If gerilim = gerilimtip._2x10000 Then Aeb_yanaciklik_kontrol = Traverstable(i, 2)

                    Case Else
                        Aeb_yanaciklik_kontrol = traversTablo(i, 3)
                        If gerilim = gerilimtip._2x10000 Then Aeb_yanaciklik_kontrol = traversTablo(i, 2)
                End Select

                ' Reset for each region row tried. If no row fits, it stays at dK.
                SecimDirek1.TraversTipiAlt = TextResources.dK
                If Aeb_yanaciklik <= Aeb_yanaciklik_kontrol Then

                    Dim Aq_agirlikaciklik_kontrol As Double = Traverstable(i, 4)
                    Select Case direktasimatip1
                        ' Nothing matches the enum's zero value. Carrier types named in neither
                        ' case never return from the loop.
                        Case Nothing, direktasimatip.enhAGermeSol, direktasimatip.enhPStandartDirek
                            If Aq_agirlikaciklik <= Aq_agirlikaciklik_kontrol Then
                                ' The pending note records the weight span, its limit and the
                                ' chosen name.
                                Drafting.ProfileDrawer.PendingItems.Add(TextResources.kH & Int(Aq_agirlikaciklik) & TextResources.kh & Aq_agirlikaciklik_kontrol & TextResources.kI & ttravers)
                                SecimDirek1.travers_aw_tablo = Aeb_yanaciklik_kontrol
                                SecimDirek1.travers_ag_tablo = Aq_agirlikaciklik_kontrol
                                If ttravers.Contains(TextResources.kg) Then
                                    ' Choosing a kg name switches the Direk to SahanliklarTers,
                                    ' which GetSablonBoyu then counts with its extra -2.5.
                                    SecimDirek1.TraversTertipTipi = TraversTertipTip.SahanliklarTers
                                End If
                                Return ttravers
                            End If

                        Case direktasimatip.enhADurdurucuSol, direktasimatip.enhNihayetDirek, direktasimatip.enhPDurdurucu, direktasimatip.enhTDirek, direktasimatip.enhZaviyeDirek
                            If Aq_agirlikaciklik <= Aq_agirlikaciklik_kontrol Then
                                Drafting.ProfileDrawer.PendingItems.Add(TextResources.kH & Int(Aq_agirlikaciklik) & TextResources.kh & Aq_agirlikaciklik_kontrol & TextResources.kI & ttravers)
                                SecimDirek1.travers_aw_tablo = Aeb_yanaciklik_kontrol
                                SecimDirek1.travers_ag_tablo = Aq_agirlikaciklik_kontrol
                                If ttravers.Contains(TextResources.kg) Then
                                    SecimDirek1.TraversTertipTipi = TraversTertipTip.SahanliklarTers
                                End If
                                ' For Seksiyoner Direks, TraversTipi becomes the two halves of the
                                ' name joined by ki. TraversTipiAlt starts as kJ, which is kept
                                ' for a bolge outside 1 to 5, and is otherwise picked from region
                                ' thresholds on the scaled span. A name containing KL is returned
                                ' as Kl instead.
                                If SecimDirek1.Seksiyoner Then
                                    SecimDirek1.TraversTipi = ttravers.Split("-")(0) & TextResources.ki & ttravers.Split("-")(1)
                                    SecimDirek1.TraversTipiAlt = TextResources.kJ

                                    If ttravers.Contains(TextResources.KL) Then ttravers = TextResources.Kl


                                    Select Case bolge
                                        Case 1
                                            ' Each region has its own rising thresholds. For
                                            ' example, bolge 1 gives kJ for 130 and kL for 230,
                                            ' and bolge 3 gives kK for 115.
                                            Select Case Aeb_aci_csv
                                                Case Is < 120
                                                    SecimDirek1.TraversTipiAlt = TextResources.kj
                                                Case Is < 162
                                                    SecimDirek1.TraversTipiAlt = TextResources.kJ
                                                Case Is < 204
                                                    SecimDirek1.TraversTipiAlt = TextResources.kK
                                                Case Is < 225
                                                    SecimDirek1.TraversTipiAlt = TextResources.kk
                                                Case Else
                                                    SecimDirek1.TraversTipiAlt = TextResources.kL
                                            End Select
                                        Case 2
                                            Select Case Aeb_aci_csv
                                                Case Is < 94
                                                    SecimDirek1.TraversTipiAlt = TextResources.kj
                                                Case Is < 126
                                                    SecimDirek1.TraversTipiAlt = TextResources.kJ
                                                Case Is < 159
                                                    SecimDirek1.TraversTipiAlt = TextResources.kK
                                                Case Is < 176
                                                    SecimDirek1.TraversTipiAlt = TextResources.kk
                                                Case Else
                                                    SecimDirek1.TraversTipiAlt = TextResources.kL
                                            End Select
                                        Case 3
                                            Select Case Aeb_aci_csv
                                                Case Is < 79
                                                    SecimDirek1.TraversTipiAlt = TextResources.kj
                                                Case Is < 106
                                                    SecimDirek1.TraversTipiAlt = TextResources.kJ
                                                Case Is < 130
                                                    SecimDirek1.TraversTipiAlt = TextResources.kK
                                                Case Is < 142
                                                    SecimDirek1.TraversTipiAlt = TextResources.kk
                                                Case Else
                                                    SecimDirek1.TraversTipiAlt = TextResources.kL
                                            End Select
                                        Case 4, 5

                                            Select Case Aeb_aci_csv
                                                Case Is < 62
                                                    SecimDirek1.TraversTipiAlt = TextResources.kj
                                                Case Is < 84
                                                    SecimDirek1.TraversTipiAlt = TextResources.kJ
                                                Case Is < 100
                                                    SecimDirek1.TraversTipiAlt = TextResources.kK
                                                Case Is < 110
                                                    SecimDirek1.TraversTipiAlt = TextResources.kk
                                                Case Else
                                                    SecimDirek1.TraversTipiAlt = TextResources.kL
                                            End Select
                                    End Select
                                End If

                                Return ttravers


                            End If
                    End Select
                End If
            End If

        Next
        ' Reached when no row of the region passes. Unlike GetDirekType, this only appends to
        ' Logdata and does not clear it first.
        SecimDirek1.Logdata.Add(TextResources.kl)
        Return TextResources.dK


    End Function

    ''' <summary>
    ''' Builds an insulator text from izolatorAdi, klemensTipi and mesnetTipi joined by ei, chosen
    ''' by insulator kind, conductor type and voltage. The design load, the larger of a load from P0
    ''' and S and one from NK, is compared with izolatorDayanimi. Only the insulator-less kinds set
    ''' that strength (11.8); the others leave 0 and always pass. Example: P0 0.05 and S 40 give 5,
    ''' NK 1200 gives 0.9 × 1200 × 9.807 / 1000 ≈ 9.53, and 9.53 ≤ 11.8 passes. A load above 11.8
    ''' returns dK.
    ''' </summary>
    Public Function GetizolatorType(ByVal iletkenSablon As Enhsablon, ByVal direktasimatip1 As direktasimatip, ByVal gerilim As gerilimtip, ByVal izolatortertip As izolatormesnetgergitip, ByVal izolatorTipi As String) As String
        ' 0.0025 scales the product of P0, 1000 and S. The 9.807 below is standard gravity.
        Dim ruzgarYuku As Double = iletkenSablon.P0 * 1000 * iletkenSablon.S
        ruzgarYuku *= 0.0025
        Dim kopmaYuku As Double = 0.9 * iletkenSablon.NK * 9.807 / 1000
        Dim hesapYuku As Double = 0
        If ruzgarYuku > kopmaYuku Then
            hesapYuku = ruzgarYuku
        Else
            hesapYuku = kopmaYuku
        End If
        Dim izolatorAdi As String = TextResources.dK
        Dim izolatorDayanimi As Double = 0
        Dim mesnetTipi As String = TextResources.dK
        ' Initialised from the number 0, so it holds "0" whenever no branch below assigns it, for
        ' example for the insulator-less kinds.
        Dim klemensTipi As String = 0
        Dim sonuc As String

        ' A voltage other than _2x10000 and _34500, or a conductor type not listed, leaves
        ' izolatorAdi at dK. mesnetTipi is set only for the insulator-less kinds.
        Select Case izolatortertip
            Case izolatormesnetgergitip.Izolatorsuz, izolatormesnetgergitip.Izolatorsuz_Zemine_BC90
                Select Case gerilim
                    Case gerilimtip._2x10000
                        izolatorAdi = TextResources.kM
                        izolatorDayanimi = 11.8
                        Select Case direktasimatip1
                            Case direktasimatip.enhAGermeSol, direktasimatip.enhPStandartDirek
                                mesnetTipi = TextResources.km
                            Case Else
                                mesnetTipi = TextResources.kN
                        End Select
                    Case gerilimtip._34500
                        izolatorAdi = TextResources.kn
                        izolatorDayanimi = 11.8
                        Select Case direktasimatip1
                            Case direktasimatip.enhAGermeSol, direktasimatip.enhPStandartDirek
                                mesnetTipi = TextResources.kO
                            Case Else
                                mesnetTipi = TextResources.ko
                        End Select
                End Select
            Case izolatormesnetgergitip.Gergi
                Select Case iletkenSablon.iletkenTipi
                    Case iletkentip.Swallow, iletkentip.Raven, iletkentip.Pigeon, iletkentip.Partridge
                        izolatorAdi = TextResources.ew
                        Select Case gerilim
                            Case gerilimtip._2x10000
                                klemensTipi = TextResources.kP
                            Case gerilimtip._34500
                                klemensTipi = TextResources.kp
                        End Select
                    Case iletkentip.Hawk
                        izolatorAdi = TextResources.Gi
                        Select Case gerilim
                            Case gerilimtip._2x10000
                                klemensTipi = TextResources.kP
                            Case gerilimtip._34500
                                klemensTipi = TextResources.kQ
                        End Select
                End Select
            Case izolatormesnetgergitip.GergiCift
                Select Case iletkenSablon.iletkenTipi
                    Case iletkentip.Swallow, iletkentip.Raven, iletkentip.Pigeon, iletkentip.Partridge
                        izolatorAdi = TextResources.ew
                        Select Case gerilim
                            Case gerilimtip._2x10000
                                klemensTipi = TextResources.kq
                            Case gerilimtip._34500
                                klemensTipi = TextResources.kR
                        End Select
                    Case iletkentip.Hawk
                        izolatorAdi = TextResources.Gi
                        Select Case gerilim
                            Case gerilimtip._2x10000
                                klemensTipi = TextResources.kq
                            Case gerilimtip._34500
                                klemensTipi = TextResources.kr
                        End Select
                End Select
            Case izolatormesnetgergitip.Mesnet
                ' For Mesnet and MesnetCift, Partridge gets the Gi name that Gergi gives to Hawk,
                ' and Hawk gets kS.
                Select Case iletkenSablon.iletkenTipi
                    Case iletkentip.Swallow, iletkentip.Raven, iletkentip.Pigeon
                        izolatorAdi = TextResources.ew
                        Select Case gerilim
                            Case gerilimtip._2x10000
                                klemensTipi = TextResources.kQ
                            Case gerilimtip._34500
                                klemensTipi = TextResources.kp
                        End Select
                    Case iletkentip.Partridge
                        izolatorAdi = TextResources.Gi
                        Select Case gerilim
                            Case gerilimtip._2x10000
                                klemensTipi = TextResources.kQ
                            Case gerilimtip._34500
                                klemensTipi = TextResources.kp
                        End Select
                    Case iletkentip.Hawk
                        izolatorAdi = TextResources.kS
                        Select Case gerilim
                            Case gerilimtip._2x10000
                                klemensTipi = TextResources.kQ
                            Case gerilimtip._34500
                                klemensTipi = TextResources.kp
                        End Select
                End Select
            Case izolatormesnetgergitip.MesnetCift
                Select Case iletkenSablon.iletkenTipi
                    Case iletkentip.Swallow, iletkentip.Raven, iletkentip.Pigeon
                        izolatorAdi = TextResources.ew
                        Select Case gerilim
                            Case gerilimtip._2x10000
                                klemensTipi = TextResources.kr
                            Case gerilimtip._34500
                                klemensTipi = TextResources.kR
                        End Select
                    Case iletkentip.Partridge
                        izolatorAdi = TextResources.Gi
                        Select Case gerilim
                            Case gerilimtip._2x10000
                                klemensTipi = TextResources.kr
                            Case gerilimtip._34500
                                klemensTipi = TextResources.kR
                        End Select
                    Case iletkentip.Hawk
                        izolatorAdi = TextResources.kS
                        Select Case gerilim
                            Case gerilimtip._2x10000
                                klemensTipi = TextResources.kr
                            Case gerilimtip._34500
                                klemensTipi = TextResources.kR
                        End Select
                End Select
        End Select

        sonuc = TextResources.dK
        ' A strength of 0 means no limit is applied.
        If hesapYuku <= izolatorDayanimi Or izolatorDayanimi = 0 Then
            sonuc = izolatorAdi & TextResources.ei & klemensTipi & TextResources.ei & mesnetTipi
        End If
        Return sonuc
    End Function

    ''' <summary>
    ''' Returns a Vector holding a side length twice and then its square, for Direks with TemelTipNo
    ''' above 0. The side comes from the EnhProfil.istimlakdata_ helper for the carrier type. The
    ''' row passed is DirekBoyu - 10, so 4 for a height of 14. The soil argument is always
    ''' enhNormal, whatever the Direk's TemelZeminTip. Other carrier types, and a TemelTipNo of 0 or
    ''' less, give Nothing.
    ''' </summary>
    Public Function GetKamulastirmaAlani(ByVal direk1 As Direk) As Vector
        Dim alan As Vector = Nothing
        If direk1.TemelTipNo > 0 Then
            Dim satir As Double = direk1.DirekBoyu - 10
            Dim zemin As enhZeminTip = enhZeminTip.enhNormal
            Select Case direk1.Direktasiyicitip
                Case direktasimatip.enhAGermeSol, direktasimatip.enhPStandartDirek
                    Dim kenar As Double = EnhProfil.istimlakdata_tasiyici(satir, zemin)
                    alan = New Vector(kenar, kenar, kenar * kenar)
                Case direktasimatip.enhADurdurucuSol, direktasimatip.enhPDurdurucu
                    Dim kenar As Double = EnhProfil.istimlakdata_durdurucu(satir, zemin)
                    alan = New Vector(kenar, kenar, kenar * kenar)
                Case direktasimatip.enhNihayetDirek
                    Dim kenar As Double = EnhProfil.istimlakdata_nihayet(satir, zemin)
                    alan = New Vector(kenar, kenar, kenar * kenar)
                Case direktasimatip.enhZaviyeDirek
                    Dim kenar As Double = EnhProfil.istimlakdata_zaviye(satir, zemin)
                    alan = New Vector(kenar, kenar, kenar * kenar)
            End Select
        End If
        Return alan
    End Function

    ''' <summary>
    ''' Looks up a fixed value by region and average span, counting only exact matches. Example:
    ''' bolgeno 2 and aort 200 give 186.08. An aort of 175, a bolgeno of 5, or aort 250 in region 4
    ''' all give 0.
    ''' </summary>
    Public Function GetTn(ByVal bolgeno As Integer, ByVal aort As Integer) As Double
        Dim tn As Double = 0
        Select Case bolgeno
            Case 1
                Select Case aort
                    Case 150
                        tn = 212.92
                    Case 200
                        tn = 208.17
                    Case 250
                        tn = 205.85
                End Select
            Case 2
                Select Case aort
                    Case 150
                        tn = 191.47
                    Case 200
                        tn = 186.08
                    Case 250
                        tn = 183.54
                End Select
            Case 3
                Select Case aort
                    Case 150
                        tn = 133.13
                    Case 200
                        tn = 130.13
                    Case 250
                        tn = 128.78
                End Select
            Case 4
                Select Case aort
                    Case 100
                        tn = 84.6
                    Case 150
                        tn = 81.77
                End Select
        End Select
        Return tn
    End Function

    ''' <summary>
    ''' Returns Nothing for every Direk, so callers must handle a missing Vector.
    ''' </summary>
    Public Function GetBurulmaMomenti(ByVal Direk1 As Direk) As Vector
        Return Nothing
    End Function

End Class
End Namespace
