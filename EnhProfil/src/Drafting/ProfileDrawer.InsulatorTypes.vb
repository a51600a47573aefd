' Fills in the left, middle and right insulator type strings on a pole record and returns a
' support/voltage category through the ByRef gerilimindex argument. AssignInsulatorTypes reads the
' project info and the pole's project type through late-bound property calls. It then derives a
' default insulator standard from the project's voltage index and branches on the pole's carrier
' type to decide which slots to fill and which category to report. Option Compare Text makes every
' = and <> string comparison in this module case-insensitive. As a side effect, a Nothing
' Gerilimindex on the project info is written back as 0.
Option Compare Text

Imports ObjLib

Namespace Drafting
Partial Module ProfileDrawer
    ''' <summary>
    ''' If dirk.TipProje is Nothing, or the carrier type matches none of the cases, the method
    ''' returns without assigning gerilimindex, so the caller's incoming value is kept.
    ''' </summary>
    Public Sub AssignInsulatorTypes(ByRef dirk As ObjLib.Direk, ByRef gerilimindex As izolatormesnetgergitip)
        ' The project info comes from the active document through two chained CallByName property
        ' reads, with property names supplied by the resources. This runs before the TipProje
        ' check, so it happens even when nothing else does.
        Dim pj As ObjLib.ProjeBilgiTip = CType(CallByName(CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.Dr(), CallType.Get), ProjectText.TextResources.DS(), CallType.Get), ObjLib.ProjeBilgiTip)
        If dirk.TipProje IsNot Nothing Then
            Dim TipProje As EnhTipProje = CType(CallByName(dirk.TipProje, ProjectText.TextResources.iR(), CallType.Get), EnhTipProje)
            ' Project type 5 survives only for the two carrier types listed in the inner Select.
            ' Any other carrier type is handled as type 4 from here on. Only the local copy
            ' changes; dirk.TipProje is not modified.
            If TipProje = 5 Then
                Select Case dirk.Direktasiyicitip
                    Case direktasimatip.mesnetdirektipi, direktasimatip.mesnetdirALtyapitip
                    Case Else
                        TipProje = 4
                End Select
            End If
            ' The standard stays at the dK value unless Gerilimindex is 0, -1 or 1. For example, a
            ' Nothing Gerilimindex becomes 0, which selects Gf, or ir when the conductor type read
            ' from TipProje is AG.
            Dim izo_imal_Standart As String = ProjectText.TextResources.dK()
            ' This assignment persists on the shared project info object, not just locally.
            If pj.Gerilimindex Is Nothing Then pj.Gerilimindex = 0
            Select Case pj.Gerilimindex
                Case 0, -1
                    izo_imal_Standart = ProjectText.TextResources.Gf()
                    If CallByName(dirk.TipProje, ProjectText.TextResources.dn(), CallType.Get) = iletkentip.AG Then
                        izo_imal_Standart = ProjectText.TextResources.ir()
                    End If

                Case 1
                    izo_imal_Standart = ProjectText.TextResources.Ge()
            End Select
            Select Case dirk.Direktasiyicitip
                Case direktasimatip.mesnetdirtasitip
                    ' This carrier type leaves every slot and gerilimindex untouched.
                    Exit Sub
                Case direktasimatip.mesnetdirektipi, direktasimatip.mesnetdirALtyapitip
                    ' For these carriers the side slots are always cleared, and only the middle
                    ' slot can carry an insulator.
                    dirk.izolatorTipi_sol = ProjectText.TextResources.dK()
                    dirk.izolatorTipi_sag = ProjectText.TextResources.dK()

                    Select Case TipProje
                        Case EnhTipProje.MesnetdaAG,
                         EnhTipProje.IstasyonAG,
                         EnhTipProje.SigortalıPanoAG,
                         EnhTipProje.PanoAG
                            gerilimindex = izolatormesnetgergitip.AG
                            ' The middle slot is defaulted only while it still holds the dK value,
                            ' so an existing value is kept.
                            If dirk.izolatorTipi_orta = ProjectText.TextResources.dK() Then
                                dirk.izolatorTipi_orta = ProjectText.TextResources.GD()
                            End If

                        Case Else
                            gerilimindex = izolatormesnetgergitip.YG
                            If dirk.izolatorTipi_orta = ProjectText.TextResources.dK() Then
                                dirk.izolatorTipi_orta = izo_imal_Standart
                            End If
                            ' String.Contains compares ordinally, so unlike the = checks this
                            ' match is case-sensitive despite Option Compare Text.
                            If dirk.izolatorTipi_orta.Contains(ProjectText.TextResources.PW()) Then
                                gerilimindex = izolatormesnetgergitip.BilinmeyenYG
                                Exit Sub 'bilinmeyen gerilim yg
                            End If
                    End Select
                ' Every exit from this branch sets MesnetTek. The checks below only choose where
                ' the method returns, not the result.
                Case direktasimatip.mesnetdirenhtip, direktasimatip.mesnetdirHesaptip, direktasimatip.direkDidimtip
                    ' And does not short-circuit, so all three comparisons run. When both sides
                    ' are unset and the middle is not Gd, all three slots are rebuilt from
                    ' scratch.
                    If dirk.izolatorTipi_sol = ProjectText.TextResources.dK() And dirk.izolatorTipi_sag = ProjectText.TextResources.dK() And Not dirk.izolatorTipi_orta = ProjectText.TextResources.Gd() Then
                        dirk.izolatorTipi_orta = ProjectText.TextResources.dK()
                        Select Case TipProje
                            ' Unlike the mesnetdirektipi branch, this AG group also includes
                            ' AydinlatmaAG.
                            Case EnhTipProje.MesnetdaAG, EnhTipProje.IstasyonAG, EnhTipProje.SigortalıPanoAG, EnhTipProje.PanoAG, EnhTipProje.AydinlatmaAG
                                dirk.izolatorTipi_sol = izo_imal_Standart
                                dirk.izolatorTipi_sag = izo_imal_Standart
                                dirk.izolatorTipi_orta = ProjectText.TextResources.Hw()
                                gerilimindex = izolatormesnetgergitip.MesnetTek
                                Exit Sub

                            Case Else
                                dirk.izolatorTipi_sol = izo_imal_Standart
                                dirk.izolatorTipi_orta = ProjectText.TextResources.dK()
                                dirk.izolatorTipi_sag = izo_imal_Standart
                                gerilimindex = izolatormesnetgergitip.MesnetTek
                                Exit Sub

                        End Select
                    End If
                    If dirk.izolatorTipi_sol <> ProjectText.TextResources.dK() And dirk.izolatorTipi_sag <> ProjectText.TextResources.dK() And dirk.izolatorTipi_orta = ProjectText.TextResources.GD() Then
                        gerilimindex = izolatormesnetgergitip.MesnetTek
                        Exit Sub
                    End If
                    If dirk.izolatorTipi_sol <> ProjectText.TextResources.dK() And dirk.izolatorTipi_sag <> ProjectText.TextResources.dK() And dirk.izolatorTipi_orta = ProjectText.TextResources.Hw() Then
                        gerilimindex = izolatormesnetgergitip.MesnetTek
                        Exit Sub
                    End If

                    If dirk.izolatorTipi_sol = ProjectText.TextResources.dK() And dirk.izolatorTipi_sag = ProjectText.TextResources.dK() And dirk.izolatorTipi_orta = ProjectText.TextResources.Hw() Then
                        gerilimindex = izolatormesnetgergitip.MesnetTek
                        Exit Sub
                    End If
                    gerilimindex = izolatormesnetgergitip.MesnetTek
                    Exit Sub
                ' This follows the same pattern as the previous branch, and every exit again sets
                ' MesnetTek. The difference is that for AG projects a side receives the standard
                ' only when that side has a span.
                Case direktasimatip.mesnetdirSekonderTip
                    If dirk.izolatorTipi_sol = ProjectText.TextResources.dK() And dirk.izolatorTipi_sag = ProjectText.TextResources.dK() And Not dirk.izolatorTipi_orta = ProjectText.TextResources.Gd() Then
                        dirk.izolatorTipi_orta = ProjectText.TextResources.dK()
                        Select Case TipProje
                            Case EnhTipProje.MesnetdaAG, EnhTipProje.IstasyonAG, EnhTipProje.SigortalıPanoAG, EnhTipProje.PanoAG
                                ' Example: with DirekSolAciklik 0 and DirekSagAciklik 40, the left
                                ' slot stays at the dK value and the right gets the standard. The
                                ' middle keeps the dK value set just above because the both-sides
                                ' test fails. The left slot is also skipped whenever YeraltiGecisi
                                ' is True.
                                If dirk.DirekSolAciklik > 0 And Not dirk.YeraltiGecisi Then dirk.izolatorTipi_sol = izo_imal_Standart
                                If dirk.DirekSagAciklik > 0 Then dirk.izolatorTipi_sag = izo_imal_Standart
                                If dirk.izolatorTipi_sol <> ProjectText.TextResources.dK() And dirk.izolatorTipi_sag <> ProjectText.TextResources.dK() Then
                                    dirk.izolatorTipi_orta = ProjectText.TextResources.Hw()
                                End If
                                gerilimindex = izolatormesnetgergitip.MesnetTek
                                Exit Sub

                            Case Else

                                dirk.izolatorTipi_sol = izo_imal_Standart
                                dirk.izolatorTipi_orta = ProjectText.TextResources.Hw()
                                dirk.izolatorTipi_sag = izo_imal_Standart
                                gerilimindex = izolatormesnetgergitip.MesnetTek
                                Exit Sub

                        End Select
                    End If
                    If dirk.izolatorTipi_sol <> ProjectText.TextResources.dK() And dirk.izolatorTipi_sag <> ProjectText.TextResources.dK() And dirk.izolatorTipi_orta = ProjectText.TextResources.GD() Then
                        gerilimindex = izolatormesnetgergitip.MesnetTek
                        Exit Sub
                    End If
                    If dirk.izolatorTipi_sol <> ProjectText.TextResources.dK() And dirk.izolatorTipi_sag <> ProjectText.TextResources.dK() And dirk.izolatorTipi_orta = ProjectText.TextResources.Hw() Then
                        gerilimindex = izolatormesnetgergitip.MesnetTek
                        Exit Sub
                    End If

                    If dirk.izolatorTipi_sol = ProjectText.TextResources.dK() And dirk.izolatorTipi_sag = ProjectText.TextResources.dK() And dirk.izolatorTipi_orta = ProjectText.TextResources.Hw() Then
                        gerilimindex = izolatormesnetgergitip.MesnetTek
                        Exit Sub
                    End If
                    gerilimindex = izolatormesnetgergitip.MesnetTek
                    Exit Sub

                ' The right slot is never touched for this carrier type.
                Case direktasimatip.mesnetdirTrafoTEKtip
                    If dirk.izolatorTipi_orta <> ProjectText.TextResources.Gd() Then
                        dirk.izolatorTipi_sol = izo_imal_Standart

                        dirk.izolatorTipi_orta = ProjectText.TextResources.GD()
                        gerilimindex = izolatormesnetgergitip.MesnetTek
                        Exit Sub
                    Else
                        ' When the middle slot already equals Gd, the result depends only on the
                        ' left slot: filled gives MesnetTek, while the dK value gives AG.
                        If dirk.izolatorTipi_sol <> ProjectText.TextResources.dK() Then
                            gerilimindex = izolatormesnetgergitip.MesnetTek
                            Exit Sub
                        Else
                            gerilimindex = izolatormesnetgergitip.AG
                            Exit Sub
                        End If
                    End If
            End Select


        End If
    End Sub
End Module
End Namespace
