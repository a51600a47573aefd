' Fills in default attributes on a block insert according to its TypeAlt. Most attributes are
' added through AddAttributeToEntity only when their key is missing, so values a block already
' carries survive repeated calls. Some are added without a key check, either through
' AddAttributeToEntity or through block.AddAttribute. For Paket_KutuBlok and Trafo_MerkoBlok the
' aLM value is chosen from block.blok1.FixsHeight. For Pano_Blok, substrings of the block name and
' layer name pick a category that decides which further attributes are added and whether the
' active main form's project data is read; the branch ends with direk_ek_semboller_ekle, an
' optional direk_etiket_ekle and regen.
Namespace App.Symbols
Partial Module EntityExporter

    ''' <summary>
    ''' Mutates block in place and returns nothing. Block types other than the listed ones and
    ''' Pano_Blok are left with at most an empty Attributes dictionary.
    ''' </summary>
    Public Sub InitializeAttributes(ByVal block As ObjLib.BlockInsert)
        ' Creating the dictionary up front is what lets every later ContainsKey call and indexer
        ' read run on a block that has never had attributes.
        If block.Attributes Is Nothing Then block.Attributes = New Dictionary(Of String, ObjLib.AttributeStructureShort)
        Select Case block.TypeAlt
            ' Each default here is guarded by ContainsKey, so calling this again on the same block
            ' keeps the values the user has already set.
            Case ObjLib.EntityType.DingilCihazBlok 'Din. cihaz blok
                If block.Attributes.ContainsKey(Localization.UiStrings.ir) = False Then AddAttributeToEntity(Localization.UiStrings.ir, Localization.UiStrings.hi, block)
                If block.Attributes.ContainsKey(Localization.UiStrings.aLL) = False Then AddAttributeToEntity(Localization.UiStrings.aLL, Localization.UiStrings.bfm, block)
                If block.Attributes.ContainsKey(Localization.UiStrings.aLl) = False Then AddAttributeToEntity(Localization.UiStrings.aLl, Localization.UiStrings.Bx, block)
                ' GetUniqID is called only when Hm is absent, so an existing identifier is kept;
                ' the Pano_Blok branch below behaves differently.
                If block.Attributes.ContainsKey(Localization.UiStrings.Hm) = False Then AddAttributeToEntity(Localization.UiStrings.Hm, ObjLib.DocumentHost.GetUniqID(), block)
                ' In a single-line If, every statement after Then, including the Dim and the call,
                ' runs only when aLM is missing; the stored value is 0.
                If block.Attributes.ContainsKey(Localization.UiStrings.aLM) = False Then Dim kofreguc As Double = 0 : AddAttributeToEntity(Localization.UiStrings.aLM, kofreguc, block)
                If block.Attributes.ContainsKey(Localization.UiStrings.bfN) = False Then AddAttributeToEntity(Localization.UiStrings.bfN, Localization.UiStrings.Bx, block)
                If block.Attributes.ContainsKey(Localization.UiStrings.He) = False Then AddAttributeToEntity(Localization.UiStrings.He, Localization.UiStrings.Bx, block)
                If block.Attributes.ContainsKey(Localization.UiStrings.bfn) = False Then AddAttributeToEntity(Localization.UiStrings.bfn, Localization.UiStrings.Bx, block)
            ' These three types share the same guarded defaults. Only Paket_KutuBlok and
            ' Trafo_MerkoBlok have an inner case for aLM, so a Panel_DagitimBlok gets no aLM
            ' default from this method.
            Case ObjLib.EntityType.Paket_KutuBlok, ObjLib.EntityType.Panel_DagitimBlok, ObjLib.EntityType.Trafo_MerkoBlok 'Paket kutu blok , Trafo Merkez blok
                If block.Attributes.ContainsKey(Localization.UiStrings.ir) = False Then AddAttributeToEntity(Localization.UiStrings.ir, Localization.UiStrings.hi, block)
                If block.Attributes.ContainsKey(Localization.UiStrings.aLL) = False Then AddAttributeToEntity(Localization.UiStrings.aLL, Localization.UiStrings.Bx, block)
                If block.Attributes.ContainsKey(Localization.UiStrings.aLl) = False Then AddAttributeToEntity(Localization.UiStrings.aLl, Localization.UiStrings.Bx, block)
                If block.Attributes.ContainsKey(Localization.UiStrings.Hm) = False Then AddAttributeToEntity(Localization.UiStrings.Hm, ObjLib.DocumentHost.GetUniqID(), block)
                If block.Attributes.ContainsKey(Localization.UiStrings.He) = False Then AddAttributeToEntity(Localization.UiStrings.He, Localization.UiStrings.Bx, block)
                If block.Attributes.ContainsKey(Localization.UiStrings.bfn) = False Then AddAttributeToEntity(Localization.UiStrings.bfn, Localization.UiStrings.Bx, block)
                ' aLM is computed only when absent, so a value already on the block is never
                ' recalculated from FixsHeight.
                If block.Attributes.ContainsKey(Localization.UiStrings.aLM) = False Then
                    Select Case block.TypeAlt
                        Case ObjLib.EntityType.Paket_KutuBlok 'Paket kutu blok
                            Dim kofreguc As Double = 0
                            ' The case values are not contiguous. FixsHeight 2 or 3, or anything
                            ' above 12, matches no case and leaves kofreguc at 0, which is still
                            ' stored. Example: FixsHeight 7 stores 2000, and FixsHeight 4 stores
                            ' 600.
                            Select Case block.blok1.FixsHeight
                                Case 0
                                    kofreguc = 300
                                Case 1
                                    kofreguc = 300
                                Case 4
                                    kofreguc = 600
                                Case 5
                                    kofreguc = 300
                                Case 6
                                    kofreguc = 300
                                Case 11
                                    kofreguc = 300
                                Case 7
                                    kofreguc = 2000
                                Case 10
                                    kofreguc = 2500
                                Case 9
                                    kofreguc = 2500
                                Case 8
                                    kofreguc = 500
                                Case 12
                                    kofreguc = 2500
                            End Select
                            AddAttributeToEntity(Localization.UiStrings.aLM, kofreguc, block)
                        Case ObjLib.EntityType.Trafo_MerkoBlok 'Trafo Merkez blok
                            ' The defaults (0, aLA, 1) are what an unlisted FixsHeight such as 3
                            ' ends up with, so the stored text is then built from aLA, bq, Bx and
                            ' 0.
                            Dim kofreguc As Double = 0
                            Dim kofreguctipi As String = Localization.UiStrings.aLA
                            Dim birimgoster As Integer = 1
                            ' Each case sets all three values together. Heights 2 and 4 give the
                            ' same result, and so do 5 and 6.
                            Select Case block.blok1.FixsHeight
                                Case 0
                                    kofreguc = 40
                                    birimgoster = 1
                                    kofreguctipi = Localization.UiStrings.aLA
                                Case 1
                                    kofreguc = 100
                                    birimgoster = 4
                                    kofreguctipi = Localization.UiStrings.lb
                                Case 2
                                    kofreguc = 40
                                    birimgoster = 1
                                    kofreguctipi = Localization.UiStrings.Oi
                                Case 4
                                    kofreguc = 40
                                    birimgoster = 1
                                    kofreguctipi = Localization.UiStrings.Oi
                                Case 5
                                    kofreguc = 40
                                    birimgoster = 2
                                    kofreguctipi = Localization.UiStrings.aLC
                                Case 6
                                    kofreguc = 40
                                    birimgoster = 2
                                    kofreguctipi = Localization.UiStrings.aLC
                            End Select
                            ' birimgoster is converted to text by the & operator. Example:
                            ' FixsHeight 1 gives "4" & Fd here.
                            Dim metrem As String = birimgoster & Localization.UiStrings.Fd
                            ' A multiplier of 1 is replaced by Bx, so single units carry no count
                            ' prefix. FixsHeight 0 therefore yields aLA & bq & Bx & "40".
                            If birimgoster = 1 Then metrem = Localization.UiStrings.Bx
                            ' Unlike the Paket_KutuBlok case, aLM is stored as one concatenated
                            ' string (type, separator, count prefix, number) rather than a Double.
                            ' Example: FixsHeight 1 gives lb & bq & "4" & Fd & "100".
                            AddAttributeToEntity(Localization.UiStrings.aLM, kofreguctipi & Localization.UiStrings.bq & metrem & kofreguc, block)
                    End Select
                End If
            Case Else
                ' Within Case Else only Pano_Blok does any work; any other TypeAlt falls through
                ' untouched.
                If block.TypeAlt = ObjLib.EntityType.Pano_Blok Then
                    ' p starts as the full block name and is reused below as the category
                    ' selector. If none of the later Contains tests match, it keeps the raw name,
                    ' and the Select Case on p then matches only if the name equals a case string
                    ' exactly.
                    Dim p As String = block.blok1.Name
                    ' ir gets eu up front only for names containing mv. This matters later,
                    ' because the eu category can only be reached through the same mv test, so its
                    ' read of ir finds the key.
                    If (p.Contains(Localization.UiStrings.mv) AndAlso block.Attributes.ContainsKey(Localization.UiStrings.ir) = False) Then AddAttributeToEntity(Localization.UiStrings.ir, Localization.UiStrings.eu, block)
                    Dim mtpm As New ObjLib.AttributeStructureShort
                    mtpm = New ObjLib.AttributeStructureShort
                    mtpm.Name = Localization.UiStrings.Hm
                    mtpm.DefaultValue = Localization.UiStrings.Bx
                    ' Hm is added here without a ContainsKey check, and its value is then
                    ' overwritten below.
                    block.AddAttribute(mtpm)
                    ' Unlike the other block types, a Pano_Blok gets a newly fetched GetUniqID
                    ' value on every call, replacing any identifier it already had.
                    Dim uniqueId As Integer = ObjLib.DocumentHost.GetUniqID()
                    Dim mtpm2 As ObjLib.AttributeStructureShort = block.Attributes(Localization.UiStrings.Hm)
                    mtpm2.DefaultValue = uniqueId
                    ' The entry is read into a local, changed, then removed and re-added under the
                    ' same key, so the dictionary ends up holding the changed DefaultValue. The
                    ' same read-change-write-back pattern is used for aLN and bBx further down.
                    block.Attributes.Remove(Localization.UiStrings.Hm) : block.Attributes.Add(Localization.UiStrings.Hm, mtpm2)
                    If block.Attributes.ContainsKey(Localization.UiStrings.aLL) = False Then
                        mtpm = New ObjLib.AttributeStructureShort
                        mtpm.Name = Localization.UiStrings.aLL
                        mtpm.DefaultValue = Localization.UiStrings.Bx
                        block.AddAttribute(mtpm)
                    End If
                    ' NE, aLm and bfN, and later bfo and bfP, go through block.AddAttribute with
                    ' no key check. What happens to a duplicate key depends on AddAttribute.
                    mtpm = New ObjLib.AttributeStructureShort
                    mtpm.Name = Localization.UiStrings.NE
                    mtpm.DefaultValue = Localization.UiStrings.fB
                    block.AddAttribute(mtpm)
                    mtpm = New ObjLib.AttributeStructureShort
                    mtpm.DefaultValue = Localization.UiStrings.FE
                    mtpm.Name = Localization.UiStrings.aLm
                    block.AddAttribute(mtpm)

                    mtpm = New ObjLib.AttributeStructureShort
                    mtpm.Name = Localization.UiStrings.bfN
                    mtpm.DefaultValue = Localization.UiStrings.Bx
                    block.AddAttribute(mtpm)

                    ' These guarded defaults guarantee that Hf exists before it is read into
                    ' durum2 below.
                    If block.Attributes.ContainsKey(Localization.UiStrings.HC) = False Then AddAttributeToEntity(Localization.UiStrings.HC, Localization.UiStrings.Bx, block)
                    If block.Attributes.ContainsKey(Localization.UiStrings.aLl) = False Then AddAttributeToEntity(Localization.UiStrings.aLl, Localization.UiStrings.Bx, block)
                    If block.Attributes.ContainsKey(Localization.UiStrings.alQ) = False Then AddAttributeToEntity(Localization.UiStrings.alQ, Localization.UiStrings.Bx, block)
                    If block.Attributes.ContainsKey(Localization.UiStrings.Hf) = False Then AddAttributeToEntity(Localization.UiStrings.Hf, Localization.UiStrings.Bx, block)
                    If block.Attributes.ContainsKey(Localization.UiStrings.bBT) = False Then AddAttributeToEntity(Localization.UiStrings.bBT, Localization.UiStrings.Bx, block)
                    If block.Attributes.ContainsKey(Localization.UiStrings.alR) = False Then AddAttributeToEntity(Localization.UiStrings.alR, Localization.UiStrings.alr, block)
                    If block.Attributes.ContainsKey(Localization.UiStrings.als) = False Then AddAttributeToEntity(Localization.UiStrings.als, Localization.UiStrings.ng, block)
                    If block.Attributes.ContainsKey(Localization.UiStrings.NF) = False Then AddAttributeToEntity(Localization.UiStrings.NF, Localization.UiStrings.bfO, block)

                    mtpm = New ObjLib.AttributeStructureShort
                    mtpm.Name = Localization.UiStrings.bfo : mtpm.DefaultValue = Localization.UiStrings.bcn : block.AddAttribute(mtpm)
                    mtpm = New ObjLib.AttributeStructureShort
                    mtpm.Name = Localization.UiStrings.bfP : mtpm.DefaultValue = Localization.UiStrings.bcn : block.AddAttribute(mtpm)

                    If block.Attributes.ContainsKey(Localization.UiStrings.Oq) = False Then
                        mtpm = New ObjLib.AttributeStructureShort
                        mtpm.Name = Localization.UiStrings.Oq : mtpm.DefaultValue = Localization.UiStrings.fB : block.AddAttribute(mtpm)
                    End If
                    ' The tests run in order and the first match wins. A name containing both bfp
                    ' and mv becomes eQ, not eu, and so skips the eu-specific defaults.
                    If block.blok1.Name.Contains(Localization.UiStrings.bfp) Then
                        p = Localization.UiStrings.eQ
                    ElseIf block.blok1.Name.Contains(Localization.UiStrings.Nb) Then
                        p = Localization.UiStrings.eR
                    ElseIf block.blok1.Name.Contains(Localization.UiStrings.mu) Then
                        p = Localization.UiStrings.er : p = Localization.UiStrings.er
                    ElseIf block.blok1.Name.Contains(Localization.UiStrings.bfQ) Then
                        p = Localization.UiStrings.eS
                    ElseIf block.blok1.Name.Contains(Localization.UiStrings.ND) Then
                        p = Localization.UiStrings.et
                    ElseIf block.blok1.Name.Contains(Localization.UiStrings.Nd) Then
                        p = Localization.UiStrings.BP
                    ElseIf block.blok1.Name.Contains(Localization.UiStrings.Nc) Then
                        p = Localization.UiStrings.aD
                    ElseIf block.blok1.Name.Contains(Localization.UiStrings.mv) Then
                        p = Localization.UiStrings.eu
                    End If
                    ' durum2 starts from the stored Hf value and is only overridden by the
                    ' category checks that follow. For eS, for example, it keeps the Hf value.
                    Dim durum2 As String = CStr(block.Attributes(Localization.UiStrings.Hf).DefaultValue)
                    'durum kontrolleri
                    Select Case p
                        Case Localization.UiStrings.eQ 'Pano blok sac plastik
                            ' For the eQ category the layer name refines durum2, again first match
                            ' wins. If no layer substring matches, durum2 stays at the Hf value.
                            If block._Layer.Name.Contains(Localization.UiStrings.bfq) Then
                                durum2 = Localization.UiStrings.gI
                            ElseIf block._Layer.Name.Contains(Localization.UiStrings.bfR) Then
                                durum2 = Localization.UiStrings.gJ
                            ElseIf block._Layer.Name.Contains(Localization.UiStrings.bfr) Then
                                durum2 = Localization.UiStrings.gi
                            ElseIf block._Layer.Name.Contains(Localization.UiStrings.NG) Then
                                durum2 = Localization.UiStrings.gj
                            End If
                        ' For the other categories durum2 simply takes the category value itself.
                        Case Localization.UiStrings.eR
                            durum2 = Localization.UiStrings.eR
                        Case Localization.UiStrings.er
                            durum2 = Localization.UiStrings.er
                        Case Localization.UiStrings.et
                            durum2 = Localization.UiStrings.et
                        Case Localization.UiStrings.BP
                            durum2 = Localization.UiStrings.BP
                        Case Localization.UiStrings.aD
                            durum2 = Localization.UiStrings.aD
                        Case Localization.UiStrings.eu
                            durum2 = Localization.UiStrings.eu
                    End Select
                    Select Case p
                        Case Localization.UiStrings.eu
                            ' In the eu branch Ne is added before it is read a few lines further
                            ' down, and aLM defaults to Planlama.classplanlama.KofreGuc rather
                            ' than to a FixsHeight lookup.
                            If block.Attributes.ContainsKey(Localization.UiStrings.Ne) = False Then AddAttributeToEntity(Localization.UiStrings.Ne, Localization.UiStrings.eu, block)
                            If block.Attributes.ContainsKey(Localization.UiStrings.aLM) = False Then AddAttributeToEntity(Localization.UiStrings.aLM, Planlama.classplanlama.KofreGuc, block)
                            If block.Attributes.ContainsKey(Localization.UiStrings.bBx) = False Then AddAttributeToEntity(Localization.UiStrings.bBx, Localization.UiStrings.Bx, block)
                            ' asu, alp, alq, alT, jn, bfT and alS are passed to
                            ' AddAttributeToEntity with no ContainsKey check, so their result on a
                            ' block that already has them is decided by AddAttributeToEntity.
                            AddAttributeToEntity(Localization.UiStrings.asu, Localization.UiStrings.Bx, block)
                            If block.Attributes.ContainsKey(Localization.UiStrings.aLN) = False Then AddAttributeToEntity(Localization.UiStrings.aLN, Localization.UiStrings.Bx, block)
                            If block.Attributes.ContainsKey(Localization.UiStrings.Hd) = False Then AddAttributeToEntity(Localization.UiStrings.Hd, ObjLib.HesaplaTipi.GucDegeri, block)
                            If block.Attributes.ContainsKey(Localization.UiStrings.bfS) = False Then AddAttributeToEntity(Localization.UiStrings.bfS, Localization.UiStrings.Bx, block)
                            AddAttributeToEntity(Localization.UiStrings.alp, Localization.UiStrings.SP, block)
                            AddAttributeToEntity(Localization.UiStrings.alq, Localization.UiStrings.bfs, block)
                            AddAttributeToEntity(Localization.UiStrings.alT, ObjLib.direktasimatip.BoruYolu, block)
                            ' direk_ek_semboller_ekle runs before jn is added. The non-eu branch
                            ' below keeps the same order.
                            block.direk_ek_semboller_ekle(block) : AddAttributeToEntity(Localization.UiStrings.jn, Localization.UiStrings.Bx, block)

                            AddAttributeToEntity(Localization.UiStrings.bfT, Localization.UiStrings.Bx, block)
                            AddAttributeToEntity(Localization.UiStrings.alS, Localization.UiStrings.Bx, block)


                            Dim guc_tipi As String = CStr(block.Attributes(Localization.UiStrings.ir).DefaultValue)
                            Dim hesaplamatipi As String = CStr(block.Attributes(Localization.UiStrings.Ne).DefaultValue)
                            Dim buggucdegeri As ObjLib.AttributeStructureShort = block.Attributes(Localization.UiStrings.aLN)
                            ' An aLN still holding Bx is replaced with amw and written back, so a
                            ' blank aLN does not remain after initialisation.
                            If buggucdegeri.DefaultValue = Localization.UiStrings.Bx Then
                                buggucdegeri.DefaultValue = Localization.UiStrings.amw
                                block.Attributes.Remove(Localization.UiStrings.aLN) : block.Attributes.Add(Localization.UiStrings.aLN, buggucdegeri)
                            End If

                        ' This branch covers every category except eu, eS and BM. Because the p
                        ' Select already chose this branch, reassigning p inside it does not
                        ' change which branch runs.
                        Case Localization.UiStrings.eQ, Localization.UiStrings.eR, Localization.UiStrings.er, Localization.UiStrings.et, Localization.UiStrings.BP, Localization.UiStrings.aD 'pano blok, motor blok
                            ' ir is seeded with durum2 only when absent, so the layer-derived
                            ' value applies to new blocks only.
                            If block.Attributes.ContainsKey(Localization.UiStrings.ir) = False Then
                                AddAttributeToEntity(Localization.UiStrings.ir, durum2, block)
                                ' Extra project attributes are added only when the project
                                ' dictionary form exists, durum2 is gj, and AktifEnhTipProje is
                                ' already set. The project type is then re-fetched from bft.fa by
                                ' the toz key.
                                If Not ObjLib.DocumentHost.ActiveMainform1.pFormProjeSozlugu Is Nothing Then
                                    If durum2 = Localization.UiStrings.gj Then
                                        If Not Planlama.classplanlama.AktifEnhTipProje Is Nothing Then
                                            Planlama.classplanlama.AktifEnhTipProje = ObjLib.DocumentHost.ActiveMainform1.pFormProjeSozlugu.bft.fa(ObjLib.EnhTipProje.toz.ToString)
                                            ' Val parses the leading number of bfU and yields 0
                                            ' when the text has none, so Nf is numeric. The keys
                                            ' that follow are registered with Nothing as their
                                            ' value.
                                            AddAttributeToEntity(Localization.UiStrings.Nf, Val(Planlama.classplanlama.AktifEnhTipProje.bfU), block)
                                            AddAttributeToEntity(Localization.UiStrings.bfu, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bfV, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bfv, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bfW, Nothing, block)
                                            AddAttributeToEntity(Localization.UiStrings.bfw, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bfX, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bfx, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bfY, Nothing, block)
                                            AddAttributeToEntity(Localization.UiStrings.bfy, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bfZ, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bfz, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bGA, Nothing, block)
                                            AddAttributeToEntity(Localization.UiStrings.bGa, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bGB, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bGb, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bGC, Nothing, block)
                                            AddAttributeToEntity(Localization.UiStrings.bGc, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bGD, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bGd, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bGE, Nothing, block)
                                            AddAttributeToEntity(Localization.UiStrings.bGe, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bGF, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bGf, Nothing, block) : AddAttributeToEntity(Localization.UiStrings.bGG, Nothing, block)
                                            AddAttributeToEntity(Localization.UiStrings.bGg, Nothing, block)
                                        End If
                                    End If
                                End If

                            End If
                            ' This check runs before the default Ne is added a few lines below.
                            ' Only a Ne value the block already carried can reach the p
                            ' reassignment here.
                            If block.Attributes.ContainsKey(Localization.UiStrings.Ne) Then
                                Dim hesapla_tipi As String = CStr(block.Attributes(Localization.UiStrings.Ne).DefaultValue)

                                If hesapla_tipi.Contains(Localization.UiStrings.bR) Then
                                ElseIf hesapla_tipi = Localization.UiStrings.gL Then
                                End If
                                If durum2 = Localization.UiStrings.gj OrElse durum2 = Localization.UiStrings.eR OrElse durum2 = Localization.UiStrings.gI OrElse durum2 = Localization.UiStrings.gi Then
                                    If hesapla_tipi = Localization.UiStrings.JJ Then
                                        p = Localization.UiStrings.eq
                                    Else
                                        p = Localization.UiStrings.eQ
                                    End If
                                End If
                            End If
                            ' newktipi defaults to gk and is overridden by DirekCinsi when the
                            ' active project has an OzelDirekProperty. That value is cast directly
                            ' to DirekProp.
                            Dim newktipi As String = Localization.UiStrings.gk
                            Dim direktipiproplerref As Object = ObjLib.DocumentHost.ActiveMainform1.AktifEnhTipProje.OzelDirekProperty
                            If Not direktipiproplerref Is Nothing Then
                                Dim direktipiprop As ObjLib.DirekProp = CType(ObjLib.DocumentHost.ActiveMainform1.AktifEnhTipProje.OzelDirekProperty, ObjLib.DirekProp)
                                newktipi = direktipiprop.DirekCinsi
                            End If
                            If block.Attributes.ContainsKey(Localization.UiStrings.Ne) = False Then AddAttributeToEntity(Localization.UiStrings.Ne, newktipi, block)

                            If block.Attributes.ContainsKey(Localization.UiStrings.bBx) = False Then AddAttributeToEntity(Localization.UiStrings.bBx, Localization.UiStrings.pv, block)
                            AddAttributeToEntity(Localization.UiStrings.asu, Localization.UiStrings.Bx, block)
                            If block.Attributes.ContainsKey(Localization.UiStrings.aLN) = False Then AddAttributeToEntity(Localization.UiStrings.aLN, Localization.UiStrings.Bx, block)
                            ' At this point aLN, bBx and Ne are all present because of the guarded
                            ' adds just above, so these indexer reads find their keys.
                            Dim ket As String = block.Attributes(Localization.UiStrings.aLN).DefaultValue
                            Dim kval As Double = Val(block.Attributes(Localization.UiStrings.bBx).DefaultValue)
                            Dim hesapla_tp As String = block.Attributes(Localization.UiStrings.Ne).DefaultValue
                            ' When the calculation type is gk, FD and one hundredth of bBx are
                            ' appended to aLN once. The FD check stops repeated calls from
                            ' appending again. Example: bBx "250" gives kval 250, and 2.5 is
                            ' appended after FD.
                            If hesapla_tp = Localization.UiStrings.gk Then
                                If ket.Contains(Localization.UiStrings.FD) = False Then
                                    ket = ket & Localization.UiStrings.FD & kval / 100
                                    Dim att_tmp As ObjLib.AttributeStructureShort = block.Attributes(Localization.UiStrings.aLN)
                                    att_tmp.DefaultValue = ket : block.Attributes(Localization.UiStrings.aLN) = att_tmp
                                    att_tmp = block.Attributes(Localization.UiStrings.bBx)
                                    ' bBx is written back as the Double produced by Val, so text
                                    ' such as "250" is stored as the number 250, and non-numeric
                                    ' text becomes 0.
                                    att_tmp.DefaultValue = kval : block.Attributes(Localization.UiStrings.bBx) = att_tmp
                                End If

                            End If

                            ' Unlike the eu branch, aLM here is passed Bx with no key check.
                            AddAttributeToEntity(Localization.UiStrings.aLM, Localization.UiStrings.Bx, block)

                            If block.Attributes.ContainsKey(Localization.UiStrings.Hd) = False Then AddAttributeToEntity(Localization.UiStrings.Hd, ObjLib.HesaplaTipi.GucDegeri, block)
                            If block.Attributes.ContainsKey(Localization.UiStrings.bfS) = False Then AddAttributeToEntity(Localization.UiStrings.bfS, Localization.UiStrings.Bx, block)
                            AddAttributeToEntity(Localization.UiStrings.alp, Localization.UiStrings.SP, block)
                            AddAttributeToEntity(Localization.UiStrings.alq, Localization.UiStrings.bfs, block)
                            AddAttributeToEntity(Localization.UiStrings.alT, ObjLib.direktasimatip.BoruYolu, block)
                            block.direk_ek_semboller_ekle(block)
                            ' Only blocks whose durum2 is eR are passed to the active project's
                            ' bck, after the extra symbols have been added.
                            If durum2 = Localization.UiStrings.eR Then 'motor blok
                                ObjLib.DocumentHost.ActiveMainform1.AktifEnhTipProje.bck(block)
                            End If

                            AddAttributeToEntity(Localization.UiStrings.jn, Localization.UiStrings.Bx, block)

                            AddAttributeToEntity(Localization.UiStrings.bfT, Localization.UiStrings.Bx, block)

                            AddAttributeToEntity(Localization.UiStrings.alS, Localization.UiStrings.Bx, block)


                            AddAttributeToEntity(Localization.UiStrings.bGh, Localization.UiStrings.Bx, block)
                            AddAttributeToEntity(Localization.UiStrings.bGI, Localization.UiStrings.Bx, block)
                            Dim guc_tipi As String = CStr(block.Attributes(Localization.UiStrings.ir).DefaultValue)
                            Dim hesaplamatipi As String = CStr(block.Attributes(Localization.UiStrings.Ne).DefaultValue)
                            ' This is the same blank-aLN replacement as in the eu branch. It runs
                            ' after the kval suffix step, so an aLN that received a suffix is no
                            ' longer equal to Bx and is left alone.
                            Dim buggucdegeri As ObjLib.AttributeStructureShort = block.Attributes(Localization.UiStrings.aLN)
                            If buggucdegeri.DefaultValue = Localization.UiStrings.Bx Then
                                buggucdegeri.DefaultValue = Localization.UiStrings.amw
                                block.Attributes.Remove(Localization.UiStrings.aLN) : block.Attributes.Add(Localization.UiStrings.aLN, buggucdegeri)
                            End If
                            ' The combined test reduces to guc_tipi equal to gJ. In that case aMf
                            ' and aMG are seeded with pX when they are missing.
                            If guc_tipi <> Localization.UiStrings.gI AndAlso guc_tipi = Localization.UiStrings.gJ Then
                                If block.Attributes.ContainsKey(Localization.UiStrings.aMf) = False Then AddAttributeToEntity(Localization.UiStrings.aMf, Localization.UiStrings.pX, block)
                                If block.Attributes.ContainsKey(Localization.UiStrings.aMG) = False Then AddAttributeToEntity(Localization.UiStrings.aMG, Localization.UiStrings.pX, block)
                            End If
                        ' The eS category only seeds ir with eS and adds none of the symbol or
                        ' calculation attributes.
                        Case Localization.UiStrings.eS
                            If block.Attributes.ContainsKey(Localization.UiStrings.ir) = False Then AddAttributeToEntity(Localization.UiStrings.ir, Localization.UiStrings.eS, block)
                        ' The BM case adds bGi, bGJ and bGj through block.AddAttribute with no key
                        ' check.
                        Case Localization.UiStrings.BM

                            mtpm = New ObjLib.AttributeStructureShort
                            mtpm.Name = Localization.UiStrings.bGi : mtpm.DefaultValue = Localization.UiStrings.fB : block.AddAttribute(mtpm)

                            mtpm = New ObjLib.AttributeStructureShort
                            mtpm.Name = Localization.UiStrings.bGJ : mtpm.DefaultValue = Localization.UiStrings.Bx : block.AddAttribute(mtpm)

                            mtpm = New ObjLib.AttributeStructureShort
                            mtpm.Name = Localization.UiStrings.bGj : mtpm.DefaultValue = Localization.UiStrings.Bx : block.AddAttribute(mtpm)
                    End Select

                    ' direk_etiket_ekle runs only while IsRunning is true. regen is called for
                    ' every Pano_Blok, whichever category was chosen.
                    If IsRunning Then
                        block.direk_etiket_ekle(block)

                    End If
                    block.regen()

                End If

        End Select

    End Sub

End Module
End Namespace
