Imports ObjLib
Imports ProjectText
Namespace EnhProfil
Partial Public Class TipProje_34_5_3AWG_Mesnet_1devre_demir

    ''' <summary>
    ''' Supplies the option lists a pole of this project type offers (carrying types, heights,
    ''' crossarm arrangements and crossarm candidates) and rebuilds a pole's type text. The height
    ''' and arrangement lists are built in fixed order and branch only on carrying type and, for
    ''' arrangements, on region. PropGetTraversTipi scans a crossarm table top to bottom, checks
    ''' region and span limits, and logs each accepted row to Drafting.ProfileDrawer.PendingItems
    ''' before returning. DirekTipiGuncelle reads Direktasiyicitip and DirekBoyu from the passed
    ''' pole and writes only its DirekTipi.
    ''' </summary>
    Public Function PropgetDirekTasimaTipleri() As List(Of String)
        ' A new list is built on every call, so a caller can change it without affecting later
        ' calls.
        Return New List(Of String) From {TextResources.ij, TextResources.iK, TextResources.FU, TextResources.ik, TextResources.iL, TextResources.iM, TextResources.il, TextResources.fK}
    End Function

    ''' <summary>
    ''' The list depends only on whether the type is enhTDirek. The other list holds the same
    ''' resource heights as the direkBoylari arrays.
    ''' </summary>
    Public Function PropgetDirekBoylari(ByVal TasimaTip As direktasimatip, ByVal seksiyoner As Boolean, ByVal bolgeno As Integer, ByVal travers_tertip As TraversTertipTip) As List(Of String)
        ' Entries keep the order they are added in, so a list index maps to the same height each
        ' time: six entries for other types, eight for enhTDirek.
        Dim boylar As New List(Of String)
        If TasimaTip <> direktasimatip.enhTDirek Then
            boylar.Add(TextResources.jP)
            boylar.Add(TextResources.jp)
            boylar.Add(TextResources.jQ)
            boylar.Add(TextResources.jq)
            boylar.Add(TextResources.jR)
            boylar.Add(TextResources.jr)
        Else
            boylar.Add(TextResources.ja)
            boylar.Add(TextResources.jB)
            boylar.Add(TextResources.jb)
            boylar.Add(TextResources.jC)
            boylar.Add(TextResources.jc)
            boylar.Add(TextResources.jD)
            boylar.Add(TextResources.jd)
            boylar.Add(TextResources.jE)
        End If
        Return boylar
    End Function

    Public Function PropgetDirekTepe(ByVal ikiz As Integer, ByVal travers_tertip As TraversTertipTip, ByVal TasimaTip As direktasimatip, ByVal bolge As Integer, ByVal aci As Double) As List(Of String)
        Return New List(Of String)
    End Function

    ''' <summary>
    ''' enhTDirek gets no arrangement, and region 1 offers only enhTravers. Entries are enum member
    ''' names, so renaming a member changes the text.
    ''' </summary>
    Public Function PropGetTraversTertip(ByVal TasimaTip As direktasimatip, ByVal bolgeno As Integer) As List(Of String)
        ' Example: a non-enhTDirek type in region 2 yields enhTravers then SahanliklarTers, while
        ' in region 1 it yields enhTravers alone.
        Dim tertipler As New List(Of String)
        Select Case TasimaTip
            Case direktasimatip.enhTDirek
                Return tertipler
        End Select
        tertipler.Add(TraversTertipTip.enhTravers.ToString)
        If bolgeno <> 1 Then
            tertipler.Add(TraversTertipTip.SahanliklarTers.ToString)
        End If
        Return tertipler
    End Function

    ''' <summary>
    ''' Lists the first crossarm whose limits cover the spans, followed by every later row of the
    ''' same region; those later rows are added without their own check. Unlike GetTraversType,
    ''' there is no angle scaling, no GevsekBag or YeraltiGecisi zeroing and no kg filter, and only
    ''' enhAGermeSol reads tasiyiciTraversTablo.
    ''' </summary>
    Public Function PropGetTraversTipi(ByVal travers_tertip_tipi As TraversTertipTip, ByVal Aeb_yanaciklik As Double, ByVal Aq_agirlikaciklik As Double, ByVal bolge As Integer, ByVal direktasimatip1 As direktasimatip, ByVal TraversTertipTip1 As TraversTertipTip, ByVal aci As Double, ByVal gerilim As gerilimtip, ByVal izolatortertip As izolatormesnetgergitip) As List(Of String)
        Dim traversler As New List(Of String)
        ' Terminal poles return before any table is read.
        If direktasimatip1 = direktasimatip.enhTerminal Then Return traversler

        Dim Traverstable(,) As String
        Select Case direktasimatip1
            Case direktasimatip.enhAGermeSol
                Traverstable = tasiyiciTraversTablo
            Case Else
                Traverstable = traversTablo
        End Select

        ' Columns are read as 0 for region, 1 for the crossarm name, 2 and 3 for span limits and 4
        ' for the weight-span limit. Each name must contain a "-" followed by an integer, or the
        ' conversion on the next lines fails.
        For i = 0 To UBound(Traverstable, 1)
            Dim kabul_bolge As String = Traverstable(i, 0)
            Dim ttravers As String = Traverstable(i, 1)
            Dim trindex As Integer = Traverstable(i, 1).Split("-")(1)

            ' The region text is compared with an Integer, so the region column must hold text
            ' that converts to a number.
            If bolge = kabul_bolge Then
                Dim Aeb_yanaciklik_kontrol As Double = 0
                Select Case direktasimatip1
                    Case direktasimatip.enhAGermeSol, direktasimatip.enhPStandartDirek
                        Aeb_yanaciklik_kontrol = Traverstable(i, 3)
                        If gerilim = gerilimtip._2x10000 Then Aeb_yanaciklik_kontrol = Traverstable(i, 2)
                    Case Else
                        ' Only enhAGermeSol selects tasiyiciTraversTablo, so in this branch
                        ' traversTablo is the same table as Traverstable.
                        Aeb_yanaciklik_kontrol = traversTablo(i, 3)
                        ' Column 2 is used for the _2x10000 voltage and column 3 otherwise. For
                        ' example, a 120 span passes a limit of 150.
                        If gerilim = gerilimtip._2x10000 Then Aeb_yanaciklik_kontrol = traversTablo(i, 2)
                End Select

                ' Rows with a zero span limit never start the list, but they can still be appended
                ' after it.
                If Aeb_yanaciklik_kontrol > 0 And Aeb_yanaciklik <= Aeb_yanaciklik_kontrol Then
                    ' The weight-span limit always comes from the selected table, whichever branch
                    ' follows.
                    Dim Aq_agirlikaciklik_kontrol As Double = Traverstable(i, 4)
                    Select Case direktasimatip1
                        Case direktasimatip.enhAGermeSol, direktasimatip.enhPStandartDirek
                            If Aq_agirlikaciklik <= Aq_agirlikaciklik_kontrol Then
                                ' The log line is added before the list is returned. Int
                                ' truncates, so a weight span of 83.7 is shown as 83.
                                Drafting.ProfileDrawer.PendingItems.Add(TextResources.kH & Int(Aq_agirlikaciklik) & TextResources.kh & Aq_agirlikaciklik_kontrol & TextResources.kI & ttravers)
                                traversler.Add(ttravers)
                                ' Later rows of the same region are appended whatever their
                                ' limits. Rows of other regions are skipped, so rows A (region 1),
                                ' B (region 2) and C (region 1) give A, C when A passes.
                                For j = i + 1 To UBound(Traverstable, 1)
                                    Dim sonraki_bolge As String = Traverstable(j, 0)
                                    Dim sonraki_travers As String = Traverstable(j, 1)
                                    Dim sonraki_index As Integer = Traverstable(j, 1).Split("-")(1)
                                    If bolge = sonraki_bolge Then
                                        traversler.Add(sonraki_travers)
                                    End If
                                Next
                                ' The first accepted row ends the scan, so later rows never get
                                ' their own limit check.
                                Return traversler
                            End If

                        ' enhPDurdurucu is in neither case, so its list stays empty.
                        Case direktasimatip.enhADurdurucuSol, direktasimatip.enhNihayetDirek, direktasimatip.enhTDirek, direktasimatip.enhZaviyeDirek
                            ' The acceptance test and the appending loop are the same as in the
                            ' branch above. The two differ only in which carrying types reach
                            ' them.
                            If Aq_agirlikaciklik <= Aq_agirlikaciklik_kontrol Then
                                Drafting.ProfileDrawer.PendingItems.Add(TextResources.kH & Int(Aq_agirlikaciklik) & TextResources.kh & Aq_agirlikaciklik_kontrol & TextResources.kI & ttravers)
                                traversler.Add(ttravers)
                                For j = i + 1 To UBound(Traverstable, 1)
                                    Dim sonraki_bolge As String = Traverstable(j, 0)
                                    Dim sonraki_travers As String = Traverstable(j, 1)
                                    Dim sonraki_index As Integer = Traverstable(j, 1).Split("-")(1)
                                    If bolge = sonraki_bolge Then
                                        traversler.Add(sonraki_travers)
                                    End If
                                Next
                                Return traversler
                            End If
                    End Select
                End If
            End If
        Next
        ' This point is reached when no row of the region passes both limits, or when the type
        ' matches neither case (such as enhPDurdurucu), and the list is then empty.
        Return traversler
    End Function

    ''' <summary>
    ''' Uses the same prefixes as GetDirekType but without the Seksiyoner variants; enhTDirek keeps
    ''' its current DirekTipi.
    ''' </summary>
    Public Sub DirekTipiGuncelle(ByVal dirtip As String, ByRef Direk0 As Direk)
        ' Because Direk0 is passed ByRef, the change reaches the caller even if Direk is a value
        ' type. Types not listed here leave DirekTipi unchanged.
        Select Case Direk0.Direktasiyicitip
            Case direktasimatip.enhTerminal
                Direk0.DirekTipi = TextResources.fK
            Case direktasimatip.enhAGermeSol, direktasimatip.enhPStandartDirek
                ' The text is a prefix resource joined to the height. For example, a height of 12
                ' gives the Ko prefix followed by "12".
                Direk0.DirekTipi = TextResources.Ko & CStr(Direk0.DirekBoyu)
            Case direktasimatip.enhADurdurucuSol, direktasimatip.enhPDurdurucu
                Direk0.DirekTipi = TextResources.KQ & CStr(Direk0.DirekBoyu)
            Case direktasimatip.enhNihayetDirek
                Direk0.DirekTipi = TextResources.je & CStr(Direk0.DirekBoyu)
            Case direktasimatip.enhZaviyeDirek
                Direk0.DirekTipi = TextResources.Ks & CStr(Direk0.DirekBoyu)
        End Select
    End Sub

End Class
End Namespace
