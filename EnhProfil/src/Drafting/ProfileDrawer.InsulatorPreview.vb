' Renders a small preview of the insulators hung on a pole's crossarm onto a Windows Forms paint
' surface. The single routine reads the pole's project type through a late-bound property lookup.
' It then runs a chain of separate blocks keyed on that value. Their value sets do not overlap, so
' at most one block draws per call. Inside the matching block, Direktasiyicitip picks the layout,
' and the pole's insulator type strings pick which ButtonImages bitmap is stamped at each
' hard-coded position. All placement relies on the Graphics transform, which the blocks change
' cumulatively, so the order of transform and draw calls matters.
Option Compare Text

Imports ObjLib
Imports ProjectText

Namespace Drafting
Partial Module ProfileDrawer
    ''' <summary>
    ''' Meant to be called from a control's Paint handler with the pole being previewed. It only
    ''' reads from direk and draws on e.Graphics. If the project type or the Direktasiyicitip value
    ''' is not one of the listed cases, the surface is left cleared white with nothing else drawn.
    ''' Every transform it applies stays on e.Graphics until the paint event ends.
    ''' </summary>
    Public Sub PaintInsulator(direk As Direk, ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Clearing happens before any transform is set, so it covers the whole clip area and
        ' removes the previous frame. The clear fills the clip region, so it would do the same
        ' even if it were moved later.
        e.Graphics.Clear(Color.White)
        ' Later translations are prepended, so they are measured in these scaled units. For
        ' example, the 20,10 offset below lands at 14,7 device pixels, and an image placed at 40,3
        ' lands at 0.7*(40+20)=42, 0.7*(3+10)=9.1.
        e.Graphics.ScaleTransform(0.7, 0.7)
        e.Graphics.TranslateTransform(20, 10)
        ' Antialiasing smooths the edges of the bitmaps, which are scaled by 0.7 (0.49 in the
        ' nested-scale blocks) and would otherwise look jagged.
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' CallByName reads the property named by ProjectTypeProperty from TipProje at run time and
        ' returns an Object. Every Select Case and If below compares this boxed value by late
        ' binding. A type that matches no block leaves only the white background. The property is
        ' read once here, so the same value drives every later test in this call.
        Dim tipProje As Object = CallByName(direk.TipProje, TextResources.ProjectTypeProperty(), CallType.Get)

        ' Handles project types 2, 4, 5, 6 and 8. The nested Select on Direktasiyicitip groups 0
        ' and 4 into a single-type layout and 1, 2, 5 and 7 into a left/right layout. Value 6 gets
        ' its own layout. Any other value draws nothing.
        Select Case tipProje
            Case 2, 4, 6, 8, 5
                Select Case direk.Direktasiyicitip
                    Case 0, 4
                        Dim f As Image = Nothing
                        ' A dash in the middle insulator field means "not chosen". For the lookup
                        ' below it is replaced by a default string, so this layout always draws
                        ' some insulator image, while the original field on direk is left
                        ' unchanged.
                        Dim orta As String = direk.izolatorTipi_orta
                        ' Option Compare Text makes this = comparison, and every other = or <> on
                        ' strings in this file, ignore letter case. The String.Contains calls
                        ' below are .NET methods that Option Compare does not affect, so they stay
                        ' case-sensitive.
                        If orta = "-" Then
                            orta = "Çiçek 70x127"
                        End If
                        ' Four-way choice of the bitmap. If the OrtaKeyword text is present, the
                        ' "Kapac" test picks between two Cicek images. Otherwise the "Kapac" and
                        ' "28xZX6" substrings together pick one of the four Cam images. For
                        ' example, a value with neither OrtaKeyword nor "Kapac" but containing
                        ' "28xZX6" gets Cam_2. A value with "Kapac" and without "28xZX6" gets
                        ' CamKapac.
                        If orta.Contains(TextResources.OrtaKeyword()) Then
                            If Not orta.Contains("Kapac") Then
                                f = ButtonImages.Cicek35x53kapac70
                            Else
                                f = ButtonImages.Cicek70x146
                            End If
                        ElseIf Not orta.Contains("Kapac") Then
                            If Not orta.Contains("28xZX6") Then
                                f = ButtonImages.Cam
                            Else
                                f = ButtonImages.Cam_2
                            End If
                        ElseIf Not orta.Contains("28xZX6") Then
                            f = ButtonImages.CamKapac
                        Else
                            f = ButtonImages.CamKapac_2
                        End If
                        ' The pole type is read again by late binding and compared with
                        ' DirekCesitType.Orta. Only that value takes the Tek arrangements. Every
                        ' other value goes to the Çıkma/Ankraj branch.
                        If CallByName(direk.TipProje, TextResources.PoleTypeProperty(), CallType.Get) = DirekCesitType.Orta Then
                            ' Only Tek_Düz and Tek_V are handled for this pole type. Any other
                            ' TraversTertipTipi draws neither the crossarm nor the insulators.
                            Select Case direk.TraversTertipTipi
                                Case TraversTertipTip.Tek_Düz
                                    ' The crossarm bitmap is drawn first, and the three insulators
                                    ' are drawn on top of it. GDI+ paints each DrawImage over
                                    ' earlier ones, so swapping this order would hide the
                                    ' insulators behind the crossarm.
                                    e.Graphics.DrawImage(ButtonImages.T_TEKDUZ_NEW, CInt(0), CInt(15))
                                    e.Graphics.DrawImage(f, CInt(0), CInt(15))
                                    e.Graphics.DrawImage(f, CInt(40), CInt(3))
                                    e.Graphics.DrawImage(f, CInt(85), CInt(2))
                                Case TraversTertipTip.Tek_V
                                    e.Graphics.DrawImage(ButtonImages.TEKDUZV, CInt(0), CInt(15))
                                    e.Graphics.DrawImage(f, CInt(0), CInt(40))
                                    ' Negative coordinates are fine because of the earlier
                                    ' translation. Here y=-7 plus the 10 offset, scaled by 0.7,
                                    ' puts the image 2.1 pixels below the top edge.
                                    e.Graphics.DrawImage(f, CInt(40), CInt(-7))
                                    e.Graphics.DrawImage(f, CInt(85), CInt(27))
                            End Select
                        Else
                            ' Non-Orta pole types have three arrangements, each with its own
                            ' crossarm bitmap and three insulator positions. A TraversTertipTipi
                            ' outside these three leaves the preview empty.
                            Select Case direk.TraversTertipTipi
                                Case TraversTertipTip.Çıkma_Düz
                                    e.Graphics.DrawImage(ButtonImages.CIKMA_DUZ, CInt(0), CInt(20))
                                    e.Graphics.DrawImage(f, CInt(-5), CInt(10))
                                    e.Graphics.DrawImage(f, CInt(37), CInt(0))
                                    e.Graphics.DrawImage(f, CInt(75), CInt(-3))
                                Case TraversTertipTip.Çıkma_V
                                    e.Graphics.DrawImage(ButtonImages.UCGEN, CInt(5), CInt(5))
                                    e.Graphics.DrawImage(f, CInt(0), CInt(39))
                                    e.Graphics.DrawImage(f, CInt(36), CInt(-15))
                                    e.Graphics.DrawImage(f, CInt(82), CInt(22))
                                Case TraversTertipTip.Ankraj
                                    ' The Ankraj drawing is taller, so the origin is moved up 15
                                    ' scaled units (10.5 pixels). The translation stays on
                                    ' e.Graphics for the rest of this paint call, but nothing
                                    ' after this branch draws in this call.
                                    e.Graphics.TranslateTransform(0, -15)
                                    e.Graphics.DrawImage(ButtonImages.ANKRAJ, CInt(5), CInt(5))
                                    e.Graphics.DrawImage(f, CInt(75), CInt(19))
                                    e.Graphics.DrawImage(f, CInt(12), CInt(68))
                                    e.Graphics.DrawImage(f, CInt(92), CInt(55))
                            End Select
                        End If
                        Exit Select
                    ' Left/right layout. The left and right insulator types are drawn as separate
                    ' sets of three, with the crossarm drawn between them. The middle insulator
                    ' field then adds its own images on top.
                    Case 1, 2, 5, 7
                        ' These Single locals start at 0 on every call. x and y move the whole
                        ' row, while underx and undery move only the center insulator. undery is
                        ' tripled in the center formula, so small values give a large vertical
                        ' shift. Only the V-shaped arrangements change them. For a straight
                        ' arrangement all four stay 0, and the left insulators land at -12,15,
                        ' 30,6 and 73,2.
                        Dim x As Single
                        Dim y As Single
                        Dim underx As Single
                        Dim undery As Single
                        If CallByName(direk.TipProje, TextResources.PoleTypeProperty(), CallType.Get) = DirekCesitType.Orta Then
                            ' For an Orta pole with Tek_V, underx stays 0. This gives the left
                            ' insulators y=25 and undery=-10, so the center one rises by 30.
                            Select Case direk.TraversTertipTipi
                                Case TraversTertipTip.Tek_V
                                    x = 0
                                    y = 25
                                    undery = -10
                            End Select
                        Else
                            ' For a non-Orta Çıkma_V pole, the center left insulator also moves 8
                            ' units left. This makes it sit at 22, 6+25-39=-8.
                            Select Case direk.TraversTertipTipi
                                Case TraversTertipTip.Çıkma_V
                                    x = 0
                                    y = 25
                                    underx = -8
                                    undery = -13
                            End Select
                        End If
                        ' A dash means no left insulator was chosen, and the whole left set is
                        ' skipped. The comparison ignores case because of Option Compare Text.
                        If direk.izolatorTipi_sol <> "-" Then
                            Dim f As Image = Nothing
                            ' The left side picks among four plain Cicek bitmaps by the "Kapac"
                            ' and "28xZX6" substrings. Both tests are case-sensitive.
                            If (direk.izolatorTipi_sol.Contains("Kapac")) Then
                                If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                    f = ButtonImages.Cicek35x53kapac
                                Else
                                    f = ButtonImages.Cicek28xZX6
                                End If
                            Else
                                If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                    f = ButtonImages.Cicek35x53
                                Else
                                    f = ButtonImages.Cicek35x53_2
                                End If
                            End If
                            ' The three left positions are the outer, center and far insulators.
                            ' Worked example for Orta with Tek_V (x=0, y=25, underx=0,
                            ' undery=-10): -12,40, then 30, 6+25-30=1, then 73,27.
                            e.Graphics.DrawImage(f, CSng(-12 + x), CSng(15 + y))
                            e.Graphics.DrawImage(f, CSng(30 + x + underx), CSng(6 + y + undery * 3))
                            e.Graphics.DrawImage(f, CSng(73 + x), CSng(2 + y))
                        End If
                        ' This second pass draws the crossarm after the left insulators and before
                        ' the right ones, so the left set is partly covered by it and the right
                        ' set shows on top. The V arrangements also reset the offsets here, and
                        ' those new values apply to everything drawn after this point.
                        If CallByName(direk.TipProje, TextResources.PoleTypeProperty(), CallType.Get) = DirekCesitType.Orta Then
                            Select Case direk.TraversTertipTipi
                                Case TraversTertipTip.Tek_Düz
                                    e.Graphics.DrawImage(ButtonImages.T_TEKDUZ_NEW, CInt(0), CInt(15))
                                Case TraversTertipTip.Tek_V
                                    e.Graphics.DrawImage(ButtonImages.TEKDUZV, CInt(0), CInt(15))
                                    ' These new values overwrite the left-side offsets. For Tek_V
                                    ' the right side and the middle images now use underx=-15 and
                                    ' undery=-15 instead of 0 and -10.
                                    x = 0
                                    y = 25
                                    underx = -15
                                    undery = -15
                            End Select
                        Else
                            Select Case direk.TraversTertipTipi
                                Case TraversTertipTip.Çıkma_Düz
                                    e.Graphics.DrawImage(ButtonImages.CIKMA_DUZ, CInt(0), CInt(20))
                                Case TraversTertipTip.Çıkma_V
                                    e.Graphics.DrawImage(ButtonImages.UCGEN, CInt(5), CInt(5))
                                    ' For Çıkma_V the right side and the middle images use -17 for
                                    ' both center offsets, replacing the -8 and -13 used for the
                                    ' left side.
                                    x = 0
                                    y = 25
                                    underx = -17
                                    undery = -17
                            End Select
                        End If
                        ' The right-side choice uses the Sag images when "Kapac" is present. The
                        ' non-Kapac choices are the same two bitmaps the left side uses.
                        If (direk.izolatorTipi_sag <> "-") Then
                            Dim f As Image = Nothing
                            If (direk.izolatorTipi_sag.Contains("Kapac")) Then
                                If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                    f = ButtonImages.Cicek35x53kapacSag
                                Else
                                    f = ButtonImages.Cicek28xZX6Sag
                                End If
                            Else
                                If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                    f = ButtonImages.Cicek35x53
                                Else
                                    f = ButtonImages.Cicek35x53_2
                                End If
                            End If
                            ' Worked example for Orta with Tek_V after the reset (x=0, y=25,
                            ' underx=-15, undery=-15): 18,65, then 65-15=50, 35+25-45=15, then
                            ' 100,52.
                            e.Graphics.DrawImage(f, CSng(18 + x), CSng(40 + y))
                            e.Graphics.DrawImage(f, CSng(65 + x + underx), CSng(35 + y + undery * 3))
                            e.Graphics.DrawImage(f, CSng(100 + x), CSng(27 + y))
                        End If
                        ' The middle insulator is matched by exact (case-insensitive) equality,
                        ' not by substring. In this layout a dash is not replaced by the default,
                        ' so "-" or any other text draws no middle images.
                        If direk.izolatorTipi_orta = "Çiçek 35x53" Then
                            ' The center image is placed with undery, not y, so it follows the
                            ' offset set in the second pass. For example, with undery=-15 it lands
                            ' at 40,-12.
                            e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CSng(40 + x), CSng(3 + undery))
                        End If
                        ' Three middle images at the outer, center and far spots, drawn last so
                        ' they sit above both the crossarm and the side insulators.
                        If (direk.izolatorTipi_orta = "Çiçek 70x127") Then
                            e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CSng(-2 + x), CSng(15 + y))
                            e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CSng(42 + x), CSng(3 + undery))
                            e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CSng(88 + x), CSng(2 + y))
                        End If
                        ' Same three spots as the branch above, shifted slightly, for the larger
                        ' bitmap.
                        If (direk.izolatorTipi_orta = "Çiçek 70x146") Then
                            e.Graphics.DrawImage(ButtonImages.Cicek70x146, CSng(-3 + x), CSng(12 + y))
                            e.Graphics.DrawImage(ButtonImages.Cicek70x146, CSng(37 + x), CSng(0 + undery))
                            e.Graphics.DrawImage(ButtonImages.Cicek70x146, CSng(82 + x), CSng(-1 + y))
                        End If
                        Exit Select
                    ' Layout 6 uses one insulator bitmap for all three spots. It is picked from
                    ' the left-side field, and the Kapac variants come from the Sag image set.
                    Case 6
                        Dim f As Image = Nothing
                        ' This layout has no dash guard. A "-" contains neither substring, so it
                        ' still draws Cicek35x53.
                        If (direk.izolatorTipi_sol.Contains("Kapac")) Then
                            If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53kapacSag
                            Else
                                f = ButtonImages.Cicek28xZX6Sag
                            End If
                        Else
                            If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53
                            Else
                                f = ButtonImages.Cicek35x53_2
                            End If
                        End If
                        ' Both pole-type branches set x and y to -4 after drawing, so the offset
                        ' only affects the middle images drawn below.
                        Dim x = 0
                        Dim y = 0
                        ' Orta poles use the ckm_a base image and all others use ckm_l. The
                        ' insulator positions are the same in both branches, and the base is drawn
                        ' first so the insulators sit on top of it.
                        If CallByName(direk.TipProje, TextResources.PoleTypeProperty(), CallType.Get) = DirekCesitType.Orta Then
                            e.Graphics.DrawImage(ButtonImages.ckm_a, CInt(0), CInt(15))
                            e.Graphics.DrawImage(f, CInt(-15), CInt(15))
                            e.Graphics.DrawImage(f, CInt(25), CInt(3))
                            e.Graphics.DrawImage(f, CInt(70), CInt(2))
                            x = -4
                            y = -4
                        Else
                            e.Graphics.DrawImage(ButtonImages.ckm_l, CInt(0), CInt(15))
                            e.Graphics.DrawImage(f, CInt(-15), CInt(15))
                            e.Graphics.DrawImage(f, CInt(25), CInt(3))
                            e.Graphics.DrawImage(f, CInt(70), CInt(2))
                            x = -4
                            y = -4
                        End If

                        ' The middle images are the same as in the left/right layout but with a
                        ' uniform -4 shift. For example, the first 70x127 image lands at -6,11,
                        ' and the center one uses y rather than undery.
                        If direk.izolatorTipi_orta = "Çiçek 70x127" Then
                            e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CInt(-2 + x), CInt(15 + y))
                            e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CInt(42 + x), CInt(3 + y))
                            e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CInt(88 + x), CInt(2 + y))
                        End If
                        If (direk.izolatorTipi_orta = "Çiçek 70x146") Then
                            e.Graphics.DrawImage(ButtonImages.Cicek70x146, CInt(-3 + x), CInt(12 + y))
                            e.Graphics.DrawImage(ButtonImages.Cicek70x146, CInt(37 + x), CInt(0 + y))
                            e.Graphics.DrawImage(ButtonImages.Cicek70x146, CInt(82 + x), CInt(-1 + y))
                        End If
                End Select
        End Select
        ' Handles project types 3, 7, 10 and 21. Its values are disjoint from the first block, so
        ' at most one of these two blocks draws.
        Select Case tipProje
            Case 7, 10, 21, 3

                Select Case direk.Direktasiyicitip
                    Case 0, 4
                        ' Only the single-type layout in this block moves the origin up 15 units.
                        ' The other layouts here keep the base transform.
                        e.Graphics.TranslateTransform(0, -15)
                        Dim f As Image = Nothing
                        Dim orta As String = direk.izolatorTipi_orta
                        If orta = "-" Then
                            orta = "Çiçek 70x127"
                        End If
                        ' The same four-way bitmap choice as the first block. The Kapac and 28xZX6
                        ' tests read the direk field directly, not the local that was defaulted
                        ' from a dash.
                        If orta.Contains(TextResources.OrtaKeyword()) Then
                            If Not direk.izolatorTipi_orta.Contains("Kapac") Then
                                f = ButtonImages.Cicek35x53kapac70
                            Else
                                f = ButtonImages.Cicek70x146
                            End If
                        ElseIf Not direk.izolatorTipi_orta.Contains("Kapac") Then
                            If Not direk.izolatorTipi_orta.Contains("28xZX6") Then
                                f = ButtonImages.Cam
                            Else
                                f = ButtonImages.Cam_2
                            End If
                        ElseIf Not direk.izolatorTipi_orta.Contains("28xZX6") Then
                            f = ButtonImages.CamKapac
                        Else
                            f = ButtonImages.CamKapac_2
                        End If

                        ' For Orta poles this block always draws Tek_Duz with three fixed spots,
                        ' whatever TraversTertipTipi is.
                        If CallByName(direk.TipProje, TextResources.PoleTypeProperty(), CallType.Get) = DirekCesitType.Orta Then
                            e.Graphics.DrawImage(ButtonImages.Tek_Duz, CInt(0), CInt(15))
                            e.Graphics.DrawImage(f, CInt(12), CInt(85))
                            e.Graphics.DrawImage(f, CInt(95), CInt(70))
                            e.Graphics.DrawImage(f, CInt(93), CInt(27))
                        Else
                            ' Non-Orta arrangements follow the first block's pattern. The
                            ' positions here are measured after the -15 shift applied above.
                            Select Case direk.TraversTertipTipi
                                Case TraversTertipTip.Çıkma_Düz
                                    e.Graphics.DrawImage(ButtonImages.CIKMA_DUZ, CInt(0), CInt(20))
                                    e.Graphics.DrawImage(f, CInt(-5), CInt(10))
                                    e.Graphics.DrawImage(f, CInt(37), CInt(0))
                                    e.Graphics.DrawImage(f, CInt(75), CInt(-3))
                                Case TraversTertipTip.Çıkma_V
                                    e.Graphics.DrawImage(ButtonImages.UCGEN, CInt(5), CInt(5))
                                    e.Graphics.DrawImage(f, CInt(0), CInt(39))
                                    e.Graphics.DrawImage(f, CInt(40), CInt(-15))
                                    e.Graphics.DrawImage(f, CInt(82), CInt(22))
                                Case TraversTertipTip.Ankraj
                                    e.Graphics.DrawImage(ButtonImages.ANKRAJ, CInt(5), CInt(5))
                                    e.Graphics.DrawImage(f, CInt(12), CInt(76))
                                    e.Graphics.DrawImage(f, CInt(80), CInt(17))
                                    e.Graphics.DrawImage(f, CInt(95), CInt(61))
                            End Select
                        End If
                        Exit Select
                    ' Left/right layout. Unlike the first block, the crossarm is always
                    ' T_TEKDUZ_NEW, and the offsets are set only once, so the right side and the
                    ' middle reuse the left side's values.
                    Case 1, 2, 5, 7
                        Dim x As Single
                        Dim y As Single
                        Dim underx As Single
                        Dim undery As Single
                        If CallByName(direk.TipProje, TextResources.PoleTypeProperty(), CallType.Get) = DirekCesitType.Orta Then
                            Select Case direk.TraversTertipTipi
                                Case TraversTertipTip.Tek_V
                                    x = 0
                                    y = 25
                                    undery = -10
                            End Select
                        Else
                            ' A non-Orta Çıkma_V pole here uses -15 for both center offsets. For
                            ' example, the left center insulator lands at 15, 6+25-45=-14.
                            Select Case direk.TraversTertipTipi
                                Case TraversTertipTip.Çıkma_V
                                    x = 0
                                    y = 25
                                    underx = -15
                                    undery = -15
                            End Select
                        End If
                        If (direk.izolatorTipi_sol <> "-") Then
                            Dim f As Image = Nothing
                            If (direk.izolatorTipi_sol.Contains("Kapac")) Then
                                If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                    f = ButtonImages.Cicek35x53kapac
                                Else
                                    f = ButtonImages.Cicek28xZX6
                                End If
                            Else
                                If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                    f = ButtonImages.Cicek35x53
                                Else
                                    f = ButtonImages.Cicek35x53_2
                                End If
                            End If
                            ' For a straight arrangement all offsets are 0, so the left set lands
                            ' at -12,15, 30,6 and 73,2.
                            e.Graphics.DrawImage(f, CSng(-12 + x), CSng(15 + y))
                            e.Graphics.DrawImage(f, CSng(30 + x + underx), CSng(6 + y + undery * 3))
                            e.Graphics.DrawImage(f, CSng(73 + x), CSng(2 + y))
                        End If
                        ' The crossarm is drawn between the two sides so that it covers the left
                        ' set and the right set shows on top of it.
                        e.Graphics.DrawImage(ButtonImages.T_TEKDUZ_NEW, CInt(0), CInt(15))
                        If (direk.izolatorTipi_sag <> "-") Then
                            Dim f As Image = Nothing
                            If (direk.izolatorTipi_sag.Contains("Kapac")) Then
                                If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                    f = ButtonImages.Cicek35x53kapacSag
                                Else
                                    f = ButtonImages.Cicek28xZX6Sag
                                End If
                            Else
                                If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                    f = ButtonImages.Cicek35x53
                                Else
                                    f = ButtonImages.Cicek35x53_2
                                End If
                            End If
                            ' With the Çıkma_V values (x=0, y=25, underx=-15, undery=-15), the
                            ' right set lands at 18,65, then 50,15, then 100,52.
                            e.Graphics.DrawImage(f, CSng(18 + x), CSng(40 + y))
                            e.Graphics.DrawImage(f, CSng(65 + x + underx), CSng(35 + y + undery * 3))
                            e.Graphics.DrawImage(f, CSng(100 + x), CSng(27 + y))
                        End If
                        ' Exact, case-insensitive match. A dash or any other string draws no
                        ' middle image in this layout.
                        If direk.izolatorTipi_orta = "Çiçek 35x53" Then
                            e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CSng(40 + x), CSng(3 + undery))
                        End If
                        If (direk.izolatorTipi_orta = "Çiçek 70x127") Then
                            e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CSng(-2 + x), CSng(15 + y))
                            e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CSng(42 + x), CSng(3 + undery))
                            e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CSng(88 + x), CSng(2 + y))
                        End If
                        If (direk.izolatorTipi_orta = "Çiçek 70x146") Then
                            e.Graphics.DrawImage(ButtonImages.Cicek70x146, CSng(-3 + x), CSng(12 + y))
                            e.Graphics.DrawImage(ButtonImages.Cicek70x146, CSng(37 + x), CSng(0 + undery))
                            e.Graphics.DrawImage(ButtonImages.Cicek70x146, CSng(82 + x), CSng(-1 + y))
                        End If
                        Exit Select
                    ' Layout 6 matches the first block: one bitmap chosen from the left field, no
                    ' dash guard, and a -4 shift for the middle images.
                    Case 6
                        Dim f As Image = Nothing
                        If (direk.izolatorTipi_sol.Contains("Kapac")) Then
                            If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53kapacSag
                            Else
                                f = ButtonImages.Cicek28xZX6Sag
                            End If
                        Else
                            If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53
                            Else
                                f = ButtonImages.Cicek35x53_2
                            End If
                        End If
                        Dim x = 0
                        Dim y = 0
                        If CallByName(direk.TipProje, TextResources.PoleTypeProperty(), CallType.Get) = DirekCesitType.Orta Then
                            e.Graphics.DrawImage(ButtonImages.ckm_a, CInt(0), CInt(15))
                            e.Graphics.DrawImage(f, CInt(-15), CInt(15))
                            e.Graphics.DrawImage(f, CInt(25), CInt(3))
                            e.Graphics.DrawImage(f, CInt(70), CInt(2))
                            x = -4
                            y = -4
                        Else
                            e.Graphics.DrawImage(ButtonImages.ckm_l, CInt(0), CInt(15))
                            e.Graphics.DrawImage(f, CInt(-15), CInt(15))
                            e.Graphics.DrawImage(f, CInt(25), CInt(3))
                            e.Graphics.DrawImage(f, CInt(70), CInt(2))
                            x = -4
                            y = -4
                        End If

                        If (direk.izolatorTipi_orta = "Çiçek 70x127") Then
                            e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CInt(-2 + x), CInt(15 + y))
                            e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CInt(42 + x), CInt(3 + y))
                            e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CInt(88 + x), CInt(2 + y))
                        End If
                        If (direk.izolatorTipi_orta = "Çiçek 70x146") Then
                            e.Graphics.DrawImage(ButtonImages.Cicek70x146, CInt(-3 + x), CInt(12 + y))
                            e.Graphics.DrawImage(ButtonImages.Cicek70x146, CInt(37 + x), CInt(0 + y))
                            e.Graphics.DrawImage(ButtonImages.Cicek70x146, CInt(82 + x), CInt(-1 + y))
                        End If
                        Exit Select
                End Select
        End Select
        ' Handles project types 11 and 17. The 15-unit upward shift comes before the
        ' Direktasiyicitip test, so it applies to every layout here, including ones that end up
        ' drawing nothing.
        Select Case tipProje
            Case 11, 17
                e.Graphics.TranslateTransform(0, -15)
                Select Case direk.Direktasiyicitip
                    ' The chosen bitmap is stamped at six fixed spots, two on the upper arm and
                    ' four on the lower arms, after the Tek_two base so they overlay it.
                    Case 0, 4
                        Dim f As Image = Nothing
                        Dim orta As String = direk.izolatorTipi_orta
                        If orta = "-" Then
                            orta = "Çiçek 70x127"
                        End If
                        If orta.Contains(TextResources.OrtaKeyword()) Then
                            If Not direk.izolatorTipi_orta.Contains("Kapac") Then
                                f = ButtonImages.Cicek35x53kapac70
                            Else
                                f = ButtonImages.Cicek70x146
                            End If
                        ElseIf Not direk.izolatorTipi_orta.Contains("Kapac") Then
                            If Not direk.izolatorTipi_orta.Contains("28xZX6") Then
                                f = ButtonImages.Cam
                            Else
                                f = ButtonImages.Cam_2
                            End If
                        ElseIf Not direk.izolatorTipi_orta.Contains("28xZX6") Then
                            f = ButtonImages.CamKapac
                        Else
                            f = ButtonImages.CamKapac_2
                        End If
                        e.Graphics.DrawImage(ButtonImages.Tek_two, CInt(0), CInt(15))
                        e.Graphics.DrawImage(f, CInt(25), CInt(40))
                        e.Graphics.DrawImage(f, CInt(85), CInt(32))
                        e.Graphics.DrawImage(f, CInt(15), CInt(75))
                        e.Graphics.DrawImage(f, CInt(35), CInt(72))
                        e.Graphics.DrawImage(f, CInt(80), CInt(66))
                        e.Graphics.DrawImage(f, CInt(98), CInt(61))
                        Exit Select
                    ' Left/right layout with fixed integer positions and no offset variables. The
                    ' middle insulator field is not drawn for these project types.
                    Case 1, 2, 5, 7
                        If (direk.izolatorTipi_sol <> "-") Then
                            Dim f As Image = Nothing
                            If (direk.izolatorTipi_sol.Contains("Kapac")) Then
                                If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                    f = ButtonImages.Cicek35x53kapac
                                Else
                                    f = ButtonImages.Cicek28xZX6
                                End If
                            Else
                                If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                    f = ButtonImages.Cicek35x53
                                Else
                                    f = ButtonImages.Cicek35x53_2
                                End If
                            End If
                            ' Six left positions. Each matches a right position further down,
                            ' shifted by 10 to 20 units, so the two sides show as separate images.
                            e.Graphics.DrawImage(f, CInt(5), CInt(15))
                            e.Graphics.DrawImage(f, CInt(65), CInt(6))
                            e.Graphics.DrawImage(f, CInt(-5), CInt(52))
                            e.Graphics.DrawImage(f, CInt(15), CInt(48))
                            e.Graphics.DrawImage(f, CInt(60), CInt(41))
                            e.Graphics.DrawImage(f, CInt(80), CInt(41))
                        End If
                        ' Drawing the base between the sides covers the left set with the crossarm
                        ' while the right set stays visible on top.
                        e.Graphics.DrawImage(ButtonImages.Tek_two, CInt(0), CInt(15))
                        If (direk.izolatorTipi_sag <> "-") Then
                            Dim f As Image = Nothing
                            If (direk.izolatorTipi_sag.Contains("Kapac")) Then
                                If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                    f = ButtonImages.Cicek35x53kapacSag
                                Else
                                    f = ButtonImages.Cicek28xZX6Sag
                                End If
                            Else
                                If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                    f = ButtonImages.Cicek35x53
                                Else
                                    f = ButtonImages.Cicek35x53_2
                                End If
                            End If
                            ' Right-side positions. For example, the first spot is 25,30 against
                            ' the left's 5,15, shifted 20 right and 15 down.
                            e.Graphics.DrawImage(f, CInt(25), CInt(30))
                            e.Graphics.DrawImage(f, CInt(85), CInt(21))
                            e.Graphics.DrawImage(f, CInt(15), CInt(67))
                            e.Graphics.DrawImage(f, CInt(35), CInt(63))
                            e.Graphics.DrawImage(f, CInt(80), CInt(56))
                            e.Graphics.DrawImage(f, CInt(100), CInt(56))
                        End If
                        Exit Select
                End Select
        End Select
        ' Project type 18 uses a taller base image. The origin moves up 25 units (17.5 pixels
        ' after the 0.7 scale) for all of its layouts.
        If (tipProje = 18) Then
            e.Graphics.TranslateTransform(0, -25)
            Select Case direk.Direktasiyicitip
                Case 0, 4
                    Dim f As Image = Nothing
                    Dim orta As String = direk.izolatorTipi_orta
                    If orta = "-" Then
                        orta = "Çiçek 70x127"
                    End If
                    If orta.Contains(TextResources.OrtaKeyword()) Then
                        If Not direk.izolatorTipi_orta.Contains("Kapac") Then
                            f = ButtonImages.Cicek35x53kapac70
                        Else
                            f = ButtonImages.Cicek70x146
                        End If
                    ElseIf Not direk.izolatorTipi_orta.Contains("Kapac") Then
                        If Not direk.izolatorTipi_orta.Contains("28xZX6") Then
                            f = ButtonImages.Cam
                        Else
                            f = ButtonImages.Cam_2
                        End If
                    ElseIf Not direk.izolatorTipi_orta.Contains("28xZX6") Then
                        f = ButtonImages.CamKapac
                    Else
                        f = ButtonImages.CamKapac_2
                    End If
                    ' The DC_Topleri1 base image is drawn first. Six spots in three rows of two
                    ' follow, each row about 30 units below the previous one.
                    e.Graphics.DrawImage(ButtonImages.DC_Topleri1, CInt(0), CInt(15))
                    e.Graphics.DrawImage(f, CInt(30), CInt(38))
                    e.Graphics.DrawImage(f, CInt(80), CInt(29))
                    e.Graphics.DrawImage(f, CInt(15), CInt(72))
                    e.Graphics.DrawImage(f, CInt(94), CInt(58))
                    e.Graphics.DrawImage(f, CInt(30), CInt(101))
                    e.Graphics.DrawImage(f, CInt(80), CInt(92))
                    Exit Select
                Case 1, 2, 5, 7
                    ' The left set has six spots. It is skipped entirely when the field is a dash.
                    If (direk.izolatorTipi_sol <> "-") Then
                        Dim f As Image = Nothing
                        If (direk.izolatorTipi_sol.Contains("Kapac")) Then
                            If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53kapac
                            Else
                                f = ButtonImages.Cicek28xZX6
                            End If
                        Else
                            If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53
                            Else
                                f = ButtonImages.Cicek35x53_2
                            End If
                        End If
                        e.Graphics.DrawImage(f, CInt(10), CInt(18))
                        e.Graphics.DrawImage(f, CInt(60), CInt(9))
                        e.Graphics.DrawImage(f, CInt(-5), CInt(52))
                        e.Graphics.DrawImage(f, CInt(74), CInt(38))
                        e.Graphics.DrawImage(f, CInt(10), CInt(81))
                        e.Graphics.DrawImage(f, CInt(60), CInt(72))
                    End If
                    ' The base image is drawn between the two sides, so the right set shows on top
                    ' of it.
                    e.Graphics.DrawImage(ButtonImages.DC_Topleri1, CInt(0), CInt(15))
                    If (direk.izolatorTipi_sag <> "-") Then
                        Dim f As Image = Nothing
                        If (direk.izolatorTipi_sag.Contains("Kapac")) Then
                            If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53kapacSag
                            Else
                                f = ButtonImages.Cicek28xZX6Sag
                            End If
                        Else
                            If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53
                            Else
                                f = ButtonImages.Cicek35x53_2
                            End If
                        End If
                        ' The right-side positions are the single-type spots raised by 5 units.
                        ' For example, 30,33 against 30,38.
                        e.Graphics.DrawImage(f, CInt(30), CInt(33))
                        e.Graphics.DrawImage(f, CInt(80), CInt(24))
                        e.Graphics.DrawImage(f, CInt(15), CInt(67))
                        e.Graphics.DrawImage(f, CInt(94), CInt(53))
                        e.Graphics.DrawImage(f, CInt(30), CInt(96))
                        e.Graphics.DrawImage(f, CInt(80), CInt(87))
                    End If
            End Select
        End If
        ' Project type 9 has no initial shift. Only its single-type layout moves the origin, and
        ' that happens after the bitmap is chosen and before the Ankraj base is drawn.
        If (tipProje = 9) Then
            Select Case direk.Direktasiyicitip
                Case 0, 4
                    Dim f As Image = Nothing
                    Dim orta As String = direk.izolatorTipi_orta
                    If orta = "-" Then
                        orta = "Çiçek 70x127"
                    End If
                    If orta.Contains(TextResources.OrtaKeyword()) Then
                        If Not direk.izolatorTipi_orta.Contains("Kapac") Then
                            f = ButtonImages.Cicek35x53kapac70
                        Else
                            f = ButtonImages.Cicek70x146
                        End If
                    ElseIf Not direk.izolatorTipi_orta.Contains("Kapac") Then
                        If Not direk.izolatorTipi_orta.Contains("28xZX6") Then
                            f = ButtonImages.Cam
                        Else
                            f = ButtonImages.Cam_2
                        End If
                    ElseIf Not direk.izolatorTipi_orta.Contains("28xZX6") Then
                        f = ButtonImages.CamKapac
                    Else
                        f = ButtonImages.CamKapac_2
                    End If
                    ' This shift affects only the draws that follow in this branch. The left/right
                    ' layout of type 9 keeps the unshifted origin.
                    e.Graphics.TranslateTransform(0, -15)
                    e.Graphics.DrawImage(ButtonImages.ANKRAJ, CInt(5), CInt(5))
                    e.Graphics.DrawImage(f, CInt(75), CInt(19))
                    e.Graphics.DrawImage(f, CInt(12), CInt(68))
                    e.Graphics.DrawImage(f, CInt(92), CInt(55))
                    Exit Select
                ' Type 9 always uses a V geometry, so the left-side offsets are set here directly.
                ' For example, the left center insulator lands at 30-4=26, 6+28-42=-8.
                Case 1, 2, 5, 7
                    Dim x As Single = 0
                    Dim y As Single = 28
                    Dim underx As Single = -4
                    Dim undery As Single = -14
                    If (direk.izolatorTipi_sol <> "-") Then
                        Dim f As Image = Nothing
                        If (direk.izolatorTipi_sol.Contains("Kapac")) Then
                            If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53kapac
                            Else
                                f = ButtonImages.Cicek28xZX6
                            End If
                        Else
                            If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53
                            Else
                                f = ButtonImages.Cicek35x53_2
                            End If
                        End If
                        e.Graphics.DrawImage(f, CSng(-12 + x), CSng(15 + y))
                        e.Graphics.DrawImage(f, CSng(30 + x + underx), CSng(6 + y + undery * 3))
                        e.Graphics.DrawImage(f, CSng(73 + x), CSng(2 + y))
                    End If
                    ' The UCGEN base is drawn after the left set, then the offsets are replaced
                    ' for the right side and the middle images. Everything drawn after this line
                    ' uses x=-2, y=25, underx=-18, undery=-17.
                    e.Graphics.DrawImage(ButtonImages.UCGEN, CInt(5), CInt(5))
                    x = -2
                    y = 25
                    underx = -18
                    undery = -17
                    If (direk.izolatorTipi_sag <> "-") Then
                        Dim f As Image = Nothing
                        If (direk.izolatorTipi_sag.Contains("Kapac")) Then
                            If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53kapacSag
                            Else
                                f = ButtonImages.Cicek28xZX6Sag
                            End If
                        Else
                            If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53
                            Else
                                f = ButtonImages.Cicek35x53_2
                            End If
                        End If
                        ' With the replaced offsets the right set lands at 16,65, then 65-2-18=45,
                        ' 35+25-51=9, then 98,52.
                        e.Graphics.DrawImage(f, CSng(18 + x), CSng(40 + y))
                        e.Graphics.DrawImage(f, CSng(65 + x + underx), CSng(35 + y + undery * 3))
                        e.Graphics.DrawImage(f, CSng(100 + x), CSng(27 + y))
                    End If
                    ' The middle images use the second offset set. For example, the 35x53 one
                    ' lands at 38, 3-17=-14.
                    If (direk.izolatorTipi_orta = "Çiçek 35x53") Then
                        e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CSng(40 + x), CSng(3 + undery))
                    End If
                    If (direk.izolatorTipi_orta = "Çiçek 70x127") Then
                        e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CSng(-2 + x), CSng(15 + y))
                        e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CSng(42 + x), CSng(3 + undery))
                        e.Graphics.DrawImage(ButtonImages.Cicek35x53kapac70, CSng(88 + x), CSng(2 + y))
                    End If
                    If (direk.izolatorTipi_orta = "Çiçek 70x146") Then
                        e.Graphics.DrawImage(ButtonImages.Cicek70x146, CSng(-3 + x), CSng(12 + y))
                        e.Graphics.DrawImage(ButtonImages.Cicek70x146, CSng(37 + x), CSng(0 + undery))
                        e.Graphics.DrawImage(ButtonImages.Cicek70x146, CSng(82 + x), CSng(-1 + y))
                    End If
                    Exit Select
            End Select
        End If
        ' Handles project types 12 and 15 together. They share a 15-unit upward shift and the DIC
        ' base image.
        If (tipProje = 12 OrElse tipProje = 15) Then
            e.Graphics.TranslateTransform(0, -15)
            Select Case direk.Direktasiyicitip
                Case 0, 4
                    Dim f As Image = Nothing
                    Dim orta As String = direk.izolatorTipi_orta
                    If orta = "-" Then
                        orta = "Çiçek 70x127"
                    End If
                    If orta.Contains(TextResources.OrtaKeyword()) Then
                        If Not direk.izolatorTipi_orta.Contains("Kapac") Then
                            f = ButtonImages.Cicek35x53kapac70
                        Else
                            f = ButtonImages.Cicek70x146
                        End If
                    ElseIf Not direk.izolatorTipi_orta.Contains("Kapac") Then
                        If Not direk.izolatorTipi_orta.Contains("28xZX6") Then
                            f = ButtonImages.Cam
                        Else
                            f = ButtonImages.Cam_2
                        End If
                    ElseIf Not direk.izolatorTipi_orta.Contains("28xZX6") Then
                        f = ButtonImages.CamKapac
                    Else
                        f = ButtonImages.CamKapac_2
                    End If
                    ' Six spots in three rows. The right column sits further out than in type 18,
                    ' matching the wider DIC image.
                    e.Graphics.DrawImage(ButtonImages.DIC, CInt(5), CInt(5))
                    e.Graphics.DrawImage(f, CInt(28), CInt(32))
                    e.Graphics.DrawImage(f, CInt(106), CInt(19))
                    e.Graphics.DrawImage(f, CInt(15), CInt(71))
                    e.Graphics.DrawImage(f, CInt(112), CInt(55))
                    e.Graphics.DrawImage(f, CInt(28), CInt(102))
                    e.Graphics.DrawImage(f, CInt(106), CInt(87))
                    Exit Select
                Case 1, 2, 5, 7
                    ' Six left spots. The second one has y=-6, which stays on screen because of
                    ' the 10-unit base translation.
                    If (direk.izolatorTipi_sol <> "-") Then
                        Dim f As Image = Nothing
                        If (direk.izolatorTipi_sol.Contains("Kapac")) Then
                            If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53kapac
                            Else
                                f = ButtonImages.Cicek28xZX6
                            End If
                        Else
                            If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53
                            Else
                                f = ButtonImages.Cicek35x53_2
                            End If
                        End If
                        e.Graphics.DrawImage(f, CInt(6), CInt(8))
                        e.Graphics.DrawImage(f, CInt(87), CInt(-6))
                        e.Graphics.DrawImage(f, CInt(-4), CInt(45))
                        e.Graphics.DrawImage(f, CInt(103), CInt(30))
                        e.Graphics.DrawImage(f, CInt(6), CInt(78))
                        e.Graphics.DrawImage(f, CInt(90), CInt(63))
                    End If
                    ' The base is drawn between the two sides, so the crossarm covers the left
                    ' insulators and the right ones show on top.
                    e.Graphics.DrawImage(ButtonImages.DIC, CInt(5), CInt(5))
                    If (direk.izolatorTipi_sag <> "-") Then
                        Dim f As Image = Nothing
                        If (direk.izolatorTipi_sag.Contains("Kapac")) Then
                            If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53kapacSag
                            Else
                                f = ButtonImages.Cicek28xZX6Sag
                            End If
                        Else
                            If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53
                            Else
                                f = ButtonImages.Cicek35x53_2
                            End If
                        End If
                        ' Six right-side spots, each about 20 units right and 20 units down from
                        ' its left counterpart. For example, 27,28 against 6,8.
                        e.Graphics.DrawImage(f, CInt(27), CInt(28))
                        e.Graphics.DrawImage(f, CInt(108), CInt(15))
                        e.Graphics.DrawImage(f, CInt(17), CInt(64))
                        e.Graphics.DrawImage(f, CInt(128), CInt(48))
                        e.Graphics.DrawImage(f, CInt(25), CInt(97))
                        e.Graphics.DrawImage(f, CInt(109), CInt(82))
                    End If
            End Select
        End If
        ' Types 13, 14 and 16 add a second 0.7 scale on top of the first, for 0.49 overall. Worked
        ' example: after the -15 shift, point 153,80 maps to 0.7*(0.7*(80-15)+10)=38.85 down and
        ' 0.7*(0.7*153+20)=88.97 across.
        If (tipProje = 13) Then
            e.Graphics.ScaleTransform(0.7F, 0.7F)
            e.Graphics.TranslateTransform(0, -15)
            Select Case direk.Direktasiyicitip
                Case 0, 4
                    Dim f As Image = Nothing
                    Dim orta As String = direk.izolatorTipi_orta
                    If orta = "-" Then
                        orta = "Çiçek 70x127"
                    End If
                    If orta.Contains(TextResources.OrtaKeyword()) Then
                        If Not direk.izolatorTipi_orta.Contains("Kapac") Then
                            f = ButtonImages.Cicek35x53kapac70
                        Else
                            f = ButtonImages.Cicek70x146
                        End If
                    ElseIf Not direk.izolatorTipi_orta.Contains("Kapac") Then
                        If Not direk.izolatorTipi_orta.Contains("28xZX6") Then
                            f = ButtonImages.Cam
                        Else
                            f = ButtonImages.Cam_2
                        End If
                    ElseIf Not direk.izolatorTipi_orta.Contains("28xZX6") Then
                        f = ButtonImages.CamKapac
                    Else
                        f = ButtonImages.CamKapac_2
                    End If

                    ' TDC_100pct is drawn with twelve spots in three rows. The arrangement is two
                    ' on the top row, four on the middle row and six on the bottom row.
                    e.Graphics.DrawImage(ButtonImages.TDC_100pct, CInt(5), CInt(5))
                    e.Graphics.DrawImage(f, CInt(55), CInt(32))
                    e.Graphics.DrawImage(f, CInt(133), CInt(19))
                    e.Graphics.DrawImage(f, CInt(42), CInt(71))
                    e.Graphics.DrawImage(f, CInt(67), CInt(66))
                    e.Graphics.DrawImage(f, CInt(139), CInt(55))
                    e.Graphics.DrawImage(f, CInt(113), CInt(59))
                    e.Graphics.DrawImage(f, CInt(35), CInt(104))
                    e.Graphics.DrawImage(f, CInt(55), CInt(100))
                    e.Graphics.DrawImage(f, CInt(75), CInt(96))
                    e.Graphics.DrawImage(f, CInt(113), CInt(90))
                    e.Graphics.DrawImage(f, CInt(133), CInt(84))
                    e.Graphics.DrawImage(f, CInt(153), CInt(80))
                    Exit Select
                Case 1, 2, 5, 7
                    ' Twelve left spots in the same 2/4/6 row pattern. They are placed before the
                    ' base image so the crossarm overlays them.
                    If (direk.izolatorTipi_sol <> "-") Then
                        Dim f As Image = Nothing
                        If (direk.izolatorTipi_sol.Contains("Kapac")) Then
                            If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53kapac
                            Else
                                f = ButtonImages.Cicek28xZX6
                            End If
                        Else
                            If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53
                            Else
                                f = ButtonImages.Cicek35x53_2
                            End If
                        End If

                        e.Graphics.DrawImage(f, CInt(45), CInt(7))
                        e.Graphics.DrawImage(f, CInt(116), CInt(-6))
                        e.Graphics.DrawImage(f, CInt(42), CInt(51))
                        e.Graphics.DrawImage(f, CInt(67), CInt(46))
                        e.Graphics.DrawImage(f, CInt(139), CInt(35))
                        e.Graphics.DrawImage(f, CInt(113), CInt(39))
                        e.Graphics.DrawImage(f, CInt(18), CInt(89))
                        e.Graphics.DrawImage(f, CInt(38), CInt(85))
                        e.Graphics.DrawImage(f, CInt(58), CInt(81))
                        e.Graphics.DrawImage(f, CInt(113), CInt(75))
                        e.Graphics.DrawImage(f, CInt(133), CInt(69))
                        e.Graphics.DrawImage(f, CInt(153), CInt(65))
                    End If

                    ' The base is drawn between the two sides. Removing or moving this call
                    ' changes which insulators show over the crossarm.
                    e.Graphics.DrawImage(ButtonImages.TDC_100pct, CInt(5), CInt(5))

                    If (direk.izolatorTipi_sag <> "-") Then
                        Dim f As Image = Nothing
                        If (direk.izolatorTipi_sag.Contains("Kapac")) Then
                            If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53kapacSag
                            Else
                                f = ButtonImages.Cicek28xZX6Sag
                            End If
                        Else
                            If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53
                            Else
                                f = ButtonImages.Cicek35x53_2
                            End If
                        End If

                        ' Twelve right-side spots. The bottom row is shared with the single-type
                        ' layout, except the last three are shifted 10 units right.
                        e.Graphics.DrawImage(f, CInt(65), CInt(22))
                        e.Graphics.DrawImage(f, CInt(133), CInt(9))
                        e.Graphics.DrawImage(f, CInt(52), CInt(61))
                        e.Graphics.DrawImage(f, CInt(77), CInt(56))
                        e.Graphics.DrawImage(f, CInt(149), CInt(45))
                        e.Graphics.DrawImage(f, CInt(123), CInt(49))
                        e.Graphics.DrawImage(f, CInt(35), CInt(104))
                        e.Graphics.DrawImage(f, CInt(55), CInt(100))
                        e.Graphics.DrawImage(f, CInt(75), CInt(96))
                        e.Graphics.DrawImage(f, CInt(123), CInt(90))
                        e.Graphics.DrawImage(f, CInt(143), CInt(84))
                        e.Graphics.DrawImage(f, CInt(163), CInt(80))
                    End If
                    Exit Select
            End Select
        End If
        ' Project type 16 uses the same nested 0.49 scale and -15 shift as type 13, but the TDC
        ' base with two rows of six.
        If (tipProje = 16) Then
            e.Graphics.ScaleTransform(0.7F, 0.7F)
            e.Graphics.TranslateTransform(0, -15)
            Select Case direk.Direktasiyicitip
                Case 0, 4
                    Dim f As Image = Nothing
                    Dim orta As String = direk.izolatorTipi_orta
                    If orta = "-" Then
                        orta = "Çiçek 70x127"
                    End If
                    If orta.Contains(TextResources.OrtaKeyword()) Then
                        If Not direk.izolatorTipi_orta.Contains("Kapac") Then
                            f = ButtonImages.Cicek35x53kapac70
                        Else
                            f = ButtonImages.Cicek70x146
                        End If
                    ElseIf Not direk.izolatorTipi_orta.Contains("Kapac") Then
                        If Not direk.izolatorTipi_orta.Contains("28xZX6") Then
                            f = ButtonImages.Cam
                        Else
                            f = ButtonImages.Cam_2
                        End If
                    ElseIf Not direk.izolatorTipi_orta.Contains("28xZX6") Then
                        f = ButtonImages.CamKapac
                    Else
                        f = ButtonImages.CamKapac_2
                    End If

                    ' The base image is drawn first, then the twelve spots. Each row steps up
                    ' about 5 units per spot from left to right.
                    e.Graphics.DrawImage(ButtonImages.TDC, CInt(5), CInt(5))
                    e.Graphics.DrawImage(f, CInt(35), CInt(41))
                    e.Graphics.DrawImage(f, CInt(55), CInt(35))
                    e.Graphics.DrawImage(f, CInt(75), CInt(30))
                    e.Graphics.DrawImage(f, CInt(113), CInt(25))
                    e.Graphics.DrawImage(f, CInt(133), CInt(20))
                    e.Graphics.DrawImage(f, CInt(153), CInt(15))
                    e.Graphics.DrawImage(f, CInt(35), CInt(94))
                    e.Graphics.DrawImage(f, CInt(55), CInt(90))
                    e.Graphics.DrawImage(f, CInt(75), CInt(86))
                    e.Graphics.DrawImage(f, CInt(113), CInt(80))
                    e.Graphics.DrawImage(f, CInt(133), CInt(74))
                    e.Graphics.DrawImage(f, CInt(153), CInt(70))
                    Exit Select
                Case 1, 2, 5, 7
                    ' Twelve left spots, each about 20 to 30 units up and to the left of the
                    ' matching single-type spot, so the two sides appear apart.
                    If (direk.izolatorTipi_sol <> "-") Then
                        Dim f As Image = Nothing
                        If (direk.izolatorTipi_sol.Contains("Kapac")) Then
                            If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53kapac
                            Else
                                f = ButtonImages.Cicek28xZX6
                            End If
                        Else
                            If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53
                            Else
                                f = ButtonImages.Cicek35x53_2
                            End If
                        End If

                        e.Graphics.DrawImage(f, CInt(5), CInt(11))
                        e.Graphics.DrawImage(f, CInt(25), CInt(5))
                        e.Graphics.DrawImage(f, CInt(45), CInt(0))
                        e.Graphics.DrawImage(f, CInt(83), CInt(-5))
                        e.Graphics.DrawImage(f, CInt(103), CInt(-10))
                        e.Graphics.DrawImage(f, CInt(123), CInt(-15))
                        e.Graphics.DrawImage(f, CInt(25), CInt(64))
                        e.Graphics.DrawImage(f, CInt(45), CInt(60))
                        e.Graphics.DrawImage(f, CInt(65), CInt(56))
                        e.Graphics.DrawImage(f, CInt(103), CInt(50))
                        e.Graphics.DrawImage(f, CInt(123), CInt(44))
                        e.Graphics.DrawImage(f, CInt(143), CInt(40))
                    End If

                    ' The TDC base is drawn between the sides so it covers the left set while the
                    ' right set stays visible above it.
                    e.Graphics.DrawImage(ButtonImages.TDC, CInt(5), CInt(5))

                    If (direk.izolatorTipi_sag <> "-") Then
                        Dim f As Image = Nothing
                        If (direk.izolatorTipi_sag.Contains("Kapac")) Then
                            If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53kapacSag
                            Else
                                f = ButtonImages.Cicek28xZX6Sag
                            End If
                        Else
                            If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53
                            Else
                                f = ButtonImages.Cicek35x53_2
                            End If
                        End If
                        ' Twelve right-side spots, each 20 units right of the left set. For
                        ' example, 25,31 against 5,11.
                        e.Graphics.DrawImage(f, CInt(25), CInt(31))
                        e.Graphics.DrawImage(f, CInt(45), CInt(25))
                        e.Graphics.DrawImage(f, CInt(65), CInt(20))
                        e.Graphics.DrawImage(f, CInt(103), CInt(15))
                        e.Graphics.DrawImage(f, CInt(123), CInt(10))
                        e.Graphics.DrawImage(f, CInt(143), CInt(5))
                        e.Graphics.DrawImage(f, CInt(45), CInt(84))
                        e.Graphics.DrawImage(f, CInt(65), CInt(80))
                        e.Graphics.DrawImage(f, CInt(85), CInt(76))
                        e.Graphics.DrawImage(f, CInt(123), CInt(70))
                        e.Graphics.DrawImage(f, CInt(143), CInt(64))
                        e.Graphics.DrawImage(f, CInt(163), CInt(60))
                    End If
                    Exit Select
            End Select
        End If
        ' Project type 14 also uses the nested 0.49 scale and the -15 shift, with the TDC_100pct
        ' base of type 13 but three full rows of six.
        If (tipProje = 14) Then
            e.Graphics.ScaleTransform(0.7F, 0.7F)
            e.Graphics.TranslateTransform(0, -15)

            Select Case direk.Direktasiyicitip
                Case 0, 4
                    Dim f As Image = Nothing
                    Dim orta As String = direk.izolatorTipi_orta
                    If orta = "-" Then
                        orta = "Çiçek 70x127"
                    End If
                    If orta.Contains(TextResources.OrtaKeyword()) Then
                        If Not orta.Contains("Kapac") Then
                            f = ButtonImages.Cicek35x53kapac70
                        Else
                            f = ButtonImages.Cicek70x146
                        End If
                    ElseIf Not direk.izolatorTipi_orta.Contains("Kapac") Then
                        If Not direk.izolatorTipi_orta.Contains("28xZX6") Then
                            f = ButtonImages.Cam
                        Else
                            f = ButtonImages.Cam_2
                        End If
                    ElseIf Not direk.izolatorTipi_orta.Contains("28xZX6") Then
                        f = ButtonImages.CamKapac
                    Else
                        f = ButtonImages.CamKapac_2
                    End If

                    ' The base is drawn first, then eighteen spots, six per row. The bottom row
                    ' matches type 13's bottom row.
                    e.Graphics.DrawImage(ButtonImages.TDC_100pct, CInt(5), CInt(5))
                    e.Graphics.DrawImage(f, CInt(47), CInt(32))
                    e.Graphics.DrawImage(f, CInt(62), CInt(30))
                    e.Graphics.DrawImage(f, CInt(77), CInt(28))
                    e.Graphics.DrawImage(f, CInt(112), CInt(23))
                    e.Graphics.DrawImage(f, CInt(127), CInt(19))
                    e.Graphics.DrawImage(f, CInt(142), CInt(17))
                    e.Graphics.DrawImage(f, CInt(42), CInt(71))
                    e.Graphics.DrawImage(f, CInt(57), CInt(68))
                    e.Graphics.DrawImage(f, CInt(77), CInt(65))
                    e.Graphics.DrawImage(f, CInt(113), CInt(59))
                    e.Graphics.DrawImage(f, CInt(133), CInt(54))
                    e.Graphics.DrawImage(f, CInt(149), CInt(49))
                    e.Graphics.DrawImage(f, CInt(35), CInt(104))
                    e.Graphics.DrawImage(f, CInt(55), CInt(100))
                    e.Graphics.DrawImage(f, CInt(75), CInt(96))
                    e.Graphics.DrawImage(f, CInt(113), CInt(90))
                    e.Graphics.DrawImage(f, CInt(133), CInt(84))
                    e.Graphics.DrawImage(f, CInt(153), CInt(80))
                    Exit Select
                Case 1, 2, 5, 7
                    ' Eighteen left spots in three rows of six, drawn before the base so the
                    ' crossarm overlays them.
                    If (direk.izolatorTipi_sol <> "-") Then
                        Dim f As Image = Nothing
                        If (direk.izolatorTipi_sol.Contains("Kapac")) Then
                            If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53kapac
                            Else
                                f = ButtonImages.Cicek28xZX6
                            End If
                        Else
                            If (Not direk.izolatorTipi_sol.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53
                            Else
                                f = ButtonImages.Cicek35x53_2
                            End If
                        End If

                        e.Graphics.DrawImage(f, CInt(37), CInt(17))
                        e.Graphics.DrawImage(f, CInt(52), CInt(15))
                        e.Graphics.DrawImage(f, CInt(67), CInt(13))
                        e.Graphics.DrawImage(f, CInt(102), CInt(8))
                        e.Graphics.DrawImage(f, CInt(117), CInt(4))
                        e.Graphics.DrawImage(f, CInt(132), CInt(2))
                        e.Graphics.DrawImage(f, CInt(32), CInt(56))
                        e.Graphics.DrawImage(f, CInt(47), CInt(53))
                        e.Graphics.DrawImage(f, CInt(67), CInt(50))
                        e.Graphics.DrawImage(f, CInt(103), CInt(44))
                        e.Graphics.DrawImage(f, CInt(123), CInt(39))
                        e.Graphics.DrawImage(f, CInt(139), CInt(34))
                        e.Graphics.DrawImage(f, CInt(15), CInt(89))
                        e.Graphics.DrawImage(f, CInt(35), CInt(85))
                        e.Graphics.DrawImage(f, CInt(55), CInt(81))
                        e.Graphics.DrawImage(f, CInt(103), CInt(75))
                        e.Graphics.DrawImage(f, CInt(123), CInt(69))
                        e.Graphics.DrawImage(f, CInt(143), CInt(65))
                    End If

                    ' Drawing order matters here as in every left/right layout: left set, then
                    ' crossarm, then right set on top.
                    e.Graphics.DrawImage(ButtonImages.TDC_100pct, CInt(5), CInt(5))

                    If (direk.izolatorTipi_sag <> "-") Then
                        Dim f As Image = Nothing
                        If (direk.izolatorTipi_sag.Contains("Kapac")) Then
                            If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53kapacSag
                            Else
                                f = ButtonImages.Cicek28xZX6Sag
                            End If
                        Else
                            If (Not direk.izolatorTipi_sag.Contains("28xZX6")) Then
                                f = ButtonImages.Cicek35x53
                            Else
                                f = ButtonImages.Cicek35x53_2
                            End If
                        End If

                        ' Eighteen right-side spots. For example, the first is 60,27 against the
                        ' left's 37,17, about 23 right and 10 down.
                        e.Graphics.DrawImage(f, CInt(60), CInt(27))
                        e.Graphics.DrawImage(f, CInt(75), CInt(25))
                        e.Graphics.DrawImage(f, CInt(90), CInt(23))
                        e.Graphics.DrawImage(f, CInt(115), CInt(18))
                        e.Graphics.DrawImage(f, CInt(130), CInt(14))
                        e.Graphics.DrawImage(f, CInt(145), CInt(12))
                        e.Graphics.DrawImage(f, CInt(55), CInt(66))
                        e.Graphics.DrawImage(f, CInt(70), CInt(63))
                        e.Graphics.DrawImage(f, CInt(90), CInt(60))
                        e.Graphics.DrawImage(f, CInt(116), CInt(54))
                        e.Graphics.DrawImage(f, CInt(136), CInt(49))
                        e.Graphics.DrawImage(f, CInt(152), CInt(44))
                        e.Graphics.DrawImage(f, CInt(38), CInt(99))
                        e.Graphics.DrawImage(f, CInt(58), CInt(95))
                        e.Graphics.DrawImage(f, CInt(78), CInt(91))
                        e.Graphics.DrawImage(f, CInt(116), CInt(85))
                        e.Graphics.DrawImage(f, CInt(136), CInt(79))
                        e.Graphics.DrawImage(f, CInt(156), CInt(75))
                    End If
                    Exit Select
            End Select
        End If
    End Sub

End Module
End Namespace
