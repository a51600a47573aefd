' Finds planlama_direk block inserts on visible, unfrozen layers whose names pass an
' include/exclude text test, and writes each qualifying block a CableNumbersKey attribute listing
' the IDs of PrimaryLines that end near it. It works in two passes: first it collects the blocks,
' then it processes each one, so layer enumeration finishes before any attribute changes. Before
' the geometry step, the shared PrimaryLines and SecondaryLines collections are normalised:
' LineInfoKey attributes are rewrapped, missing FlagKey attributes are added, and secondary lines
' are recoloured and redrawn. Nearby line ends are ordered by the angle of their first segment
' against the X axis, and IDs already present in the block's PoleNumberKey text are left out.
Imports ObjLib

Namespace App.Drawing
Partial Module CableCalculator

    ''' <summary>
    ''' Each processed block is expected to carry a DirectionKey attribute, and every primary line
    ''' with attributes a LineInfoKey one, because both are read without a ContainsKey check.
    ''' </summary>
    Public Sub ProcessHatchBlocks()
        ' Candidates are gathered first and processed later, so no attribute is edited while the
        ' layer entity collections are being walked.
        Dim sablon As New List(Of BlockInsert)

        For Each lay1 As Layers In ActiveDocumentHost.ActiveDoc1.Layers.GetList
            If lay1.IsVisible And Not lay1.isFrozen Then
                ' Both tests compare against the upper-cased layer name, so an include or exclude
                ' text containing lower-case letters can never match.
                If lay1.Name.ToUpper.Contains(App2.AttributeKeys.LayerIncludeText()) And Not lay1.Name.ToUpper.Contains(App2.AttributeKeys.LayerExcludeText()) Then
                    For Each ptff As IntPtr In lay1.CollectionEntities
                        ' Entities are held as GCHandle pointers, and Target recovers the managed
                        ' object behind each one.
                        Dim en As Entity = Runtime.InteropServices.GCHandle.FromIntPtr(ptff).Target
                        ' Both the generic Insert type and the alternative planlama_direk type
                        ' must match, so other inserts on the same layer are ignored.
                        If en.Type = EntityType.Insert And en.TypeAlt = EntityType.planlama_direk Then
                            Dim blin As BlockInsert = en
                            sablon.Add(blin)
                        End If
                    Next
                End If
            End If
        Next

        For Each sab As BlockInsert In sablon
            ' direk_nos keeps the default unless the block has a PoleNumberKey attribute and its
            ' block definition name does not contain the excluded name.
            Dim direk_nos As String = App2.AttributeKeys.DefaultPoleNumbers()
            If sab.Attributes.ContainsKey(App2.AttributeKeys.PoleNumberKey()) And Not sab.blok1.Name.ToUpper.Contains(App2.AttributeKeys.ExcludedBlockName()) Then
                direk_nos = sab.Attributes(App2.AttributeKeys.PoleNumberKey()).DefaultValue
            End If
            ' Blocks whose value equals BlankText are skipped, unless the gecici_enerji flag is
            ' set, in which case every collected block is processed.
            If direk_nos <> App2.AttributeKeys.BlankText() Or galneza.edsClass.gecici_enerji Then
                ' Makes sure a CableNumbersKey attribute exists even if no nearby lines are found
                ' later, so the block ends up with at least a blank value.
                If sab.Attributes.ContainsKey(App2.AttributeKeys.CableNumbersKey()) = False Then
                    Dim atrs As New AttributeStructureShort
                    atrs.Name = App2.AttributeKeys.CableNumbersKey()
                    atrs.DefaultValue = App2.AttributeKeys.BlankText()
                    sab.Attributes(App2.AttributeKeys.CableNumbersKey()) = atrs
                End If

                Dim yon_ As Integer = sab.Attributes(App2.AttributeKeys.DirectionKey()).DefaultValue

                Dim lsil As Integer = 0
                ' lsil decides whether the cable scan runs. FlagKey is read with Val, so
                ' non-numeric text gives 0, and a missing FlagKey is created with value 0.
                If sab.Attributes.ContainsKey(App2.AttributeKeys.FlagKey()) Then
                    lsil = Val(sab.Attributes(App2.AttributeKeys.FlagKey()).DefaultValue)
                Else
                    Dim rtt5 As New AttributeStructureShort
                    rtt5.Name = App2.AttributeKeys.FlagKey()
                    rtt5.DefaultValue = 0
                    sab.Attributes.Add(App2.AttributeKeys.FlagKey(), rtt5)
                End If
                ' AltFlagKey, when present, fully overrides FlagKey. For example, FlagKey "1" with
                ' AltFlagKey "0" gives lsil 0, and the block gets no cable scan.
                If sab.Attributes.ContainsKey(App2.AttributeKeys.AltFlagKey()) Then
                    lsil = Val(sab.Attributes(App2.AttributeKeys.AltFlagKey()).DefaultValue)
                End If

                If lsil <> 0 Then
                    Dim kablo_noss As String = App2.AttributeKeys.BlankText()
                    ' Runs once per processed block over all primary lines. It replaces each
                    ' LineInfoKey entry with a fresh AttributeStructureShort holding the same
                    ' value and adds a zero FlagKey where one is absent.
                    For Each pll1 As PolyLineObj In PrimaryLines
                        Dim std As New Stack(Of PolyLineObj)
                        If pll1.Attributes IsNot Nothing Then
                            Dim bilgi As EdsHatBagliBilgi = pll1.Attributes(App2.AttributeKeys.LineInfoKey()).DefaultValue
                            pll1.Attributes.Remove(App2.AttributeKeys.LineInfoKey())
                            Dim rtt2 As New AttributeStructureShort
                            rtt2.Name = App2.AttributeKeys.LineInfoKey()
                            rtt2.DefaultValue = bilgi
                            pll1.Attributes(App2.AttributeKeys.LineInfoKey()) = rtt2
                            If Not pll1.Attributes.ContainsKey(App2.AttributeKeys.FlagKey()) Then
                                Dim rtt4 As New AttributeStructureShort
                                rtt4.Name = App2.AttributeKeys.FlagKey()
                                rtt4.DefaultValue = 0
                                pll1.Attributes.Add(App2.AttributeKeys.FlagKey(), rtt4)
                            End If
                        End If

                    Next
                    ' Secondary lines with a LineInfoKey get a fixed dark grey colour, are
                    ' regenerated and have their labels refreshed, and the info value is then
                    ' written back under the same key.
                    For Each pll1 As PolyLineObj In SecondaryLines
                        If pll1.Attributes IsNot Nothing Then
                            Dim std As New Stack(Of PolyLineObj)
                            If pll1.Attributes.ContainsKey(App2.AttributeKeys.LineInfoKey()) Then
                                Dim rtt3 As AttributeStructureShort = pll1.Attributes(App2.AttributeKeys.LineInfoKey())
                                Dim bilgi As EdsHatBagliBilgi = rtt3.DefaultValue
                                pll1._Color = New AciColor(0.2, 0.2, 0.2)
                                pll1.regen()
                                pll1.direk_etiket_guncelle()
                                rtt3.DefaultValue = bilgi
                                pll1.Attributes(App2.AttributeKeys.LineInfoKey()) = rtt3
                            End If
                        End If


                    Next

                    ' These two lists stay index-aligned: the nth line entry matches the nth
                    ' angle, and the ordering step relies on this.
                    Dim uzaktaki_direk_cizgileri As New List(Of PolyLineObj)
                    Dim uzaklar As New List(Of Double)

                    ' The minimum tracker starts very high and the maximum at 0, so if no angle
                    ' exceeds 0, en_uzaktaki_ind stays 0.
                    Dim enyakin_uzaklik As Double = 100000000000
                    Dim enyakinindeki_ind As Integer = 0
                    Dim en_uzaktaki_uzaklik As Double = 0
                    Dim en_uzaktaki_ind As Integer = 0

                    For Each pll1 As PolyLineObj In PrimaryLines
                        Dim std As New Stack(Of PolyLineObj)
                        Dim eid As Integer = pll1.ID
                        Dim mm As EdsHatBagliBilgi
                        If pll1.Attributes IsNot Nothing Then
                            If pll1.Attributes.ContainsKey(App2.AttributeKeys.LineInfoKey()) Then
                                mm = pll1.Attributes(App2.AttributeKeys.LineInfoKey()).DefaultValue
                                ' The first vertex counts as touching the block when its distance
                                ' from the block origin is less than half the bounding-box width.
                                Dim gir As Vector = (pll1.Points(0).Location)
                                Dim gidecek_pt_in As Vector = sab.Origin

                                Dim df As Vector = gir - gidecek_pt_in
                                If df.Lenght() < sab.BOundingBox.Width / 2 Then
                                    uzaktaki_direk_cizgileri.Add(pll1)
                                    Dim gir2 As Vector = pll1.Points(1).Location
                                    ' This is the angle between the X axis and the unit direction
                                    ' from the end vertex toward its neighbouring vertex, which is
                                    ' the direction in which the line leaves the block.
                                    Dim aradaki_aci As Double = ActiveDocumentHost.GetAngle(New Vector(1, 0, 0), (gir2 - gir).norm)
                                    uzaklar.Add(aradaki_aci)
                                    If aradaki_aci < enyakin_uzaklik Then
                                        enyakinindeki_ind = uzaklar.Count - 1
                                        enyakin_uzaklik = aradaki_aci
                                    End If
                                    If aradaki_aci > en_uzaktaki_uzaklik Then
                                        en_uzaktaki_ind = uzaklar.Count - 1
                                        en_uzaktaki_uzaklik = aradaki_aci
                                    End If
                                End If

                                ' The last vertex is tested the same way, with the second-last
                                ' vertex giving the direction. A line with both ends in range is
                                ' added twice, once per end, each with its own angle.
                                gir = pll1.Points(pll1.Points.Count - 1).Location
                                gidecek_pt_in = sab.Origin
                                df = gir - gidecek_pt_in
                                If df.Lenght() < sab.BOundingBox.Width / 2 Then
                                    uzaktaki_direk_cizgileri.Add(pll1)
                                    Dim gir2 As Vector = pll1.Points(pll1.Points.Count - 1 - 1).Location
                                    Dim aradaki_aci As Double = ActiveDocumentHost.GetAngle(New Vector(1, 0, 0), (gir2 - gir).norm)
                                    uzaklar.Add(aradaki_aci)
                                    If aradaki_aci < enyakin_uzaklik Then
                                        enyakinindeki_ind = uzaklar.Count - 1
                                        enyakin_uzaklik = aradaki_aci
                                    End If
                                    If aradaki_aci > en_uzaktaki_uzaklik Then
                                        en_uzaktaki_ind = uzaklar.Count - 1
                                        en_uzaktaki_uzaklik = aradaki_aci
                                    End If
                                End If

                            End If
                        End If
                    Next

                    ' tüm uzaktakiler sýralanacak ve ilk el þurs olanýný bulalým. 
                    Dim dizer As New List(Of PolyLineObj)
                    Dim didizer As New List(Of Integer)
                    ' Ordering starts with the smallest-angle entry, then adds the largest-angle
                    ' entry unless it is the same one.
                    If uzaktaki_direk_cizgileri.Count > 0 Then
                        dizer.Add(uzaktaki_direk_cizgileri(enyakinindeki_ind))
                        didizer.Add(enyakinindeki_ind)
                        If enyakinindeki_ind <> en_uzaktaki_ind Then
                            dizer.Add(uzaktaki_direk_cizgileri(en_uzaktaki_ind))
                            didizer.Add(en_uzaktaki_ind)
                        End If
                        ' Each pass picks the unused entry that minimises the reference minus its
                        ' angle, where the reference is the angle of the last added entry,
                        ' starting at the largest. For angles 30, 200 and 90, the order starts 30,
                        ' 200; with reference 200 only 90 remains (difference 110), so the order
                        ' is 30, 200, 90.
                        Dim gecisSayisi As Integer = 0
                        Do
                            gecisSayisi += 1
                            en_uzaktaki_ind = -1
                            Dim enKucukFark As Double = 1000000
                            For i1 As Integer = 0 To uzaklar.Count - 1
                                ' Differences can be negative, so an unused angle above the
                                ' reference beats any angle below it.
                                If en_uzaktaki_uzaklik - uzaklar(i1) < enKucukFark Then
                                    If Not didizer.Contains(i1) Then
                                        enKucukFark = en_uzaktaki_uzaklik - uzaklar(i1)
                                        en_uzaktaki_ind = i1
                                    End If
                                End If
                            Next

                            ' This check runs before adding, so the loop exits on the pass after
                            ' the last entry is placed. gecisSayisi caps the loop at 1001 passes.
                            If didizer.Count = uzaktaki_direk_cizgileri.Count Then Exit Do
                            If en_uzaktaki_ind <> -1 Then
                                dizer.Add(uzaktaki_direk_cizgileri(en_uzaktaki_ind))
                                en_uzaktaki_uzaklik = uzaklar(en_uzaktaki_ind)
                                didizer.Add(en_uzaktaki_ind)
                            End If

                        Loop Until gecisSayisi > 1000


                        Labels2.Clear()
                        kablo_noss = App2.AttributeKeys.BlankText()
                        ' direk_nos is split on the pipe character, and any line whose ID matches
                        ' one of the parts is left out of the cable list.
                        Dim oncekiler() As String = direk_nos.Split("|")
                        For Each dey As PolyLineObj In dizer

                            If oncekiler.Contains(dey.ID) = False Then
                                ' Each kept ID is followed by Separator, so the string ends with a
                                ' trailing separator. A line added for both of its ends appears
                                ' twice unless it is excluded.
                                kablo_noss += dey.ID & App2.AttributeKeys.Separator()

                            End If
                        Next
                        ' A new attribute object replaces the existing CableNumbersKey entry
                        ' rather than editing it. When no line ends are near the block, this step
                        ' is skipped and the blank or earlier value stays.
                        Dim rtt121 As New AttributeStructureShort
                        rtt121.Name = App2.AttributeKeys.CableNumbersKey()
                        rtt121.DefaultValue = kablo_noss
                        sab.Attributes(App2.AttributeKeys.CableNumbersKey()) = rtt121
                    End If

                End If
            End If
        Next


    End Sub

End Module
End Namespace
