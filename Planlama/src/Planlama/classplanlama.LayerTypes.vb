' Maps a conductor's type, laying kind and calculation mode to a drawing layer name, and maps a
' pole's general type and mode to a pole layer name. getLayerTipi_iletken picks a full layer name
' through nested Select blocks. It can then rewrite that name by reading the main form's
' calculation type and the active document's layers through late-bound CallByName on DocumentHost.
' getLayerTipi_direk builds its result from two independent lookups: a type part, followed by a
' mode prefix. Both functions are Shared and keep no fields, so they can be called in any order.
Imports ObjLib
Imports Localization

Namespace Planlama
Partial Public Class classplanlama

#Region "Get Values Functions"
#End Region


    ''' <summary>
    ''' Resolves the layer for a conductor by matching tipi first, then dosemesekli, then
    ''' tesisdurumu. Each match overwrites the default, and any combination not listed keeps
    ''' DefaultLayerName. For example, ConductorTypeB with LayingKindA has no branch, so it returns
    ''' DefaultLayerName unless the fill rewrite below applies.
    ''' </summary>
    Shared Function getLayerTipi_iletken(ByVal tipi As String, ByVal dosemesekli As String, ByVal tesisdurumu As ObjLib.HesaplaTipi) As String
        ' Starting from the default lets every unmatched branch fall through without an Else,
        ' because no inner Select has a Case Else.
        Dim layer As String = Localization.UiStrings.DefaultLayerName
        ' The Case values are members of UiStrings, so whether a given tipi matches depends
        ' entirely on those localized values. Callers must pass exactly the same strings.
        Select Case tipi
            Case Localization.UiStrings.ConductorTypeA
                ' Only LayingKindA and LayingKindB are handled here. Any other laying kind leaves
                ' the default name.
                Select Case dosemesekli
                    Case Localization.UiStrings.LayingKindA
                        Select Case tesisdurumu
                            ' BOSHESAP shares the existing-state layer with mevcut. The BOSHESAP
                            ' case is only told apart later, through the main form check.
                            Case ObjLib.HesaplaTipi.mevcut, ObjLib.HesaplaTipi.BOSHESAP
                                layer = Localization.UiStrings.LayerA1Existing
                            ' Reading from the map (HaritadanOku) also lands on the existing-state
                            ' layer. Three modes therefore give the same name for this pair.
                            Case ObjLib.HesaplaTipi.HaritadanOku
                                layer = Localization.UiStrings.LayerA1Existing
                            ' The remaining modes each get their own layer: vector, allocation,
                            ' current, sketch, section and other. That makes six distinct names
                            ' after the shared existing one.
                            Case ObjLib.HesaplaTipi.VektorelCizim
                                layer = Localization.UiStrings.LayerA1Vector
                            Case ObjLib.HesaplaTipi.TahsisOku
                                layer = Localization.UiStrings.LayerA1Allocation
                            Case ObjLib.HesaplaTipi.suankiDurum
                                layer = Localization.UiStrings.LayerA1Current
                            Case ObjLib.HesaplaTipi.Tip_Kroki
                                layer = Localization.UiStrings.LayerA1Sketch
                            Case ObjLib.HesaplaTipi.Kesit_Profil
                                layer = Localization.UiStrings.LayerA1Section
                            Case ObjLib.HesaplaTipi.Diger
                                layer = Localization.UiStrings.LayerA1Other
                        End Select

                    ' Same mode-to-layer pattern as the LayingKindA block, using the second
                    ' laying-kind family of names.
                    Case Localization.UiStrings.LayingKindB
                        Select Case tesisdurumu
                            Case ObjLib.HesaplaTipi.mevcut, ObjLib.HesaplaTipi.BOSHESAP
                                layer = Localization.UiStrings.LayerA2Existing
                            Case ObjLib.HesaplaTipi.HaritadanOku
                                layer = Localization.UiStrings.LayerA2Existing
                            Case ObjLib.HesaplaTipi.VektorelCizim
                                layer = Localization.UiStrings.LayerA2Vector
                            Case ObjLib.HesaplaTipi.TahsisOku
                                layer = Localization.UiStrings.LayerA2Allocation
                            Case ObjLib.HesaplaTipi.suankiDurum
                                layer = Localization.UiStrings.LayerA2Current
                            Case ObjLib.HesaplaTipi.Tip_Kroki
                                layer = Localization.UiStrings.LayerA2Sketch
                            Case ObjLib.HesaplaTipi.Kesit_Profil
                                layer = Localization.UiStrings.LayerA2Section
                            Case ObjLib.HesaplaTipi.Diger
                                layer = Localization.UiStrings.LayerA2Other
                        End Select
                End Select


            ' ConductorTypeB only has a LayingKindB branch. LayingKindA and any other laying kind
            ' keep the default name.
            Case Localization.UiStrings.ConductorTypeB
                Select Case dosemesekli
                    ' Apart from having a single laying kind, the mode mapping matches the other
                    ' conductor types: mevcut, BOSHESAP and HaritadanOku share one name.
                    Case Localization.UiStrings.LayingKindB
                        Select Case tesisdurumu
                            Case ObjLib.HesaplaTipi.mevcut, ObjLib.HesaplaTipi.BOSHESAP
                                layer = Localization.UiStrings.LayerB2Existing
                            Case ObjLib.HesaplaTipi.HaritadanOku
                                layer = Localization.UiStrings.LayerB2Existing
                            Case ObjLib.HesaplaTipi.VektorelCizim
                                layer = Localization.UiStrings.LayerB2Vector
                            Case ObjLib.HesaplaTipi.TahsisOku
                                layer = Localization.UiStrings.LayerB2Allocation
                            Case ObjLib.HesaplaTipi.suankiDurum
                                layer = Localization.UiStrings.LayerB2Current
                            Case ObjLib.HesaplaTipi.Tip_Kroki
                                layer = Localization.UiStrings.LayerB2Sketch
                            Case ObjLib.HesaplaTipi.Kesit_Profil
                                layer = Localization.UiStrings.LayerB2Section
                            Case ObjLib.HesaplaTipi.Diger
                                layer = Localization.UiStrings.LayerB2Other
                        End Select
                End Select

            ' ConductorTypeC, like types A, D, E and F, has both laying kinds with the full set of
            ' mode layers.
            Case Localization.UiStrings.ConductorTypeC
                Select Case dosemesekli
                    Case Localization.UiStrings.LayingKindA
                        Select Case tesisdurumu
                            Case ObjLib.HesaplaTipi.mevcut, ObjLib.HesaplaTipi.BOSHESAP
                                layer = Localization.UiStrings.LayerC1Existing
                            Case ObjLib.HesaplaTipi.HaritadanOku
                                layer = Localization.UiStrings.LayerC1Existing
                            Case ObjLib.HesaplaTipi.VektorelCizim
                                layer = Localization.UiStrings.LayerC1Vector
                            Case ObjLib.HesaplaTipi.TahsisOku
                                layer = Localization.UiStrings.LayerC1Allocation
                            Case ObjLib.HesaplaTipi.suankiDurum
                                layer = Localization.UiStrings.LayerC1Current
                            Case ObjLib.HesaplaTipi.Tip_Kroki
                                layer = Localization.UiStrings.LayerC1Sketch
                            Case ObjLib.HesaplaTipi.Kesit_Profil
                                layer = Localization.UiStrings.LayerC1Section
                            Case ObjLib.HesaplaTipi.Diger
                                layer = Localization.UiStrings.LayerC1Other
                        End Select

                    Case Localization.UiStrings.LayingKindB
                        Select Case tesisdurumu
                            Case ObjLib.HesaplaTipi.mevcut, ObjLib.HesaplaTipi.BOSHESAP
                                layer = Localization.UiStrings.LayerC2Existing
                            Case ObjLib.HesaplaTipi.HaritadanOku
                                layer = Localization.UiStrings.LayerC2Existing
                            Case ObjLib.HesaplaTipi.VektorelCizim
                                layer = Localization.UiStrings.LayerC2Vector
                            Case ObjLib.HesaplaTipi.TahsisOku
                                layer = Localization.UiStrings.LayerC2Allocation
                            Case ObjLib.HesaplaTipi.suankiDurum
                                layer = Localization.UiStrings.LayerC2Current
                            Case ObjLib.HesaplaTipi.Tip_Kroki
                                layer = Localization.UiStrings.LayerC2Sketch
                            Case ObjLib.HesaplaTipi.Kesit_Profil
                                layer = Localization.UiStrings.LayerC2Section
                            Case ObjLib.HesaplaTipi.Diger
                                layer = Localization.UiStrings.LayerC2Other
                        End Select
                End Select
            ' Same two-laying-kind structure as type C, using the D-family layer names.
            Case Localization.UiStrings.ConductorTypeD
                Select Case dosemesekli
                    Case Localization.UiStrings.LayingKindA
                        Select Case tesisdurumu
                            Case ObjLib.HesaplaTipi.mevcut, ObjLib.HesaplaTipi.BOSHESAP
                                layer = Localization.UiStrings.LayerD1Existing
                            Case ObjLib.HesaplaTipi.HaritadanOku
                                layer = Localization.UiStrings.LayerD1Existing
                            Case ObjLib.HesaplaTipi.VektorelCizim
                                layer = Localization.UiStrings.LayerD1Vector
                            Case ObjLib.HesaplaTipi.TahsisOku
                                layer = Localization.UiStrings.LayerD1Allocation
                            Case ObjLib.HesaplaTipi.suankiDurum
                                layer = Localization.UiStrings.LayerD1Current
                            Case ObjLib.HesaplaTipi.Tip_Kroki
                                layer = Localization.UiStrings.LayerD1Sketch
                            Case ObjLib.HesaplaTipi.Kesit_Profil
                                layer = Localization.UiStrings.LayerD1Section
                            Case ObjLib.HesaplaTipi.Diger
                                layer = Localization.UiStrings.LayerD1Other
                        End Select

                    Case Localization.UiStrings.LayingKindB
                        Select Case tesisdurumu
                            Case ObjLib.HesaplaTipi.mevcut, ObjLib.HesaplaTipi.BOSHESAP
                                layer = Localization.UiStrings.LayerD2Existing
                            Case ObjLib.HesaplaTipi.HaritadanOku
                                layer = Localization.UiStrings.LayerD2Existing
                            Case ObjLib.HesaplaTipi.VektorelCizim
                                layer = Localization.UiStrings.LayerD2Vector
                            Case ObjLib.HesaplaTipi.TahsisOku
                                layer = Localization.UiStrings.LayerD2Allocation
                            Case ObjLib.HesaplaTipi.suankiDurum
                                layer = Localization.UiStrings.LayerD2Current
                            Case ObjLib.HesaplaTipi.Tip_Kroki
                                layer = Localization.UiStrings.LayerD2Sketch
                            Case ObjLib.HesaplaTipi.Kesit_Profil
                                layer = Localization.UiStrings.LayerD2Section
                            Case ObjLib.HesaplaTipi.Diger
                                layer = Localization.UiStrings.LayerD2Other
                        End Select
                End Select
            ' Same structure as types C and D, using the E-family names.
            Case Localization.UiStrings.ConductorTypeE
                Select Case dosemesekli
                    Case Localization.UiStrings.LayingKindA
                        Select Case tesisdurumu

                            Case ObjLib.HesaplaTipi.mevcut, ObjLib.HesaplaTipi.BOSHESAP
                                layer = Localization.UiStrings.LayerE1Existing
                            Case ObjLib.HesaplaTipi.HaritadanOku
                                layer = Localization.UiStrings.LayerE1Existing
                            Case ObjLib.HesaplaTipi.VektorelCizim
                                layer = Localization.UiStrings.LayerE1Vector
                            Case ObjLib.HesaplaTipi.TahsisOku
                                layer = Localization.UiStrings.LayerE1Allocation
                            Case ObjLib.HesaplaTipi.suankiDurum
                                layer = Localization.UiStrings.LayerE1Current
                            Case ObjLib.HesaplaTipi.Tip_Kroki
                                layer = Localization.UiStrings.LayerE1Sketch
                            Case ObjLib.HesaplaTipi.Kesit_Profil
                                layer = Localization.UiStrings.LayerE1Section
                            Case ObjLib.HesaplaTipi.Diger
                                layer = Localization.UiStrings.LayerE1Other
                        End Select
                    Case Localization.UiStrings.LayingKindB
                        Select Case tesisdurumu
                            Case ObjLib.HesaplaTipi.mevcut, ObjLib.HesaplaTipi.BOSHESAP
                                layer = Localization.UiStrings.LayerE2Existing
                            Case ObjLib.HesaplaTipi.HaritadanOku
                                layer = Localization.UiStrings.LayerE2Existing
                            Case ObjLib.HesaplaTipi.VektorelCizim
                                layer = Localization.UiStrings.LayerE2Vector
                            Case ObjLib.HesaplaTipi.TahsisOku
                                layer = Localization.UiStrings.LayerE2Allocation
                            Case ObjLib.HesaplaTipi.suankiDurum
                                layer = Localization.UiStrings.LayerE2Current
                            Case ObjLib.HesaplaTipi.Tip_Kroki
                                layer = Localization.UiStrings.LayerE2Sketch
                            Case ObjLib.HesaplaTipi.Kesit_Profil
                                layer = Localization.UiStrings.LayerE2Section
                            Case ObjLib.HesaplaTipi.Diger
                                layer = Localization.UiStrings.LayerE2Other
                        End Select
                End Select
            ' Same structure again, using the F-family names.
            Case Localization.UiStrings.ConductorTypeF
                Select Case dosemesekli
                    Case Localization.UiStrings.LayingKindA
                        Select Case tesisdurumu
                            Case ObjLib.HesaplaTipi.mevcut, ObjLib.HesaplaTipi.BOSHESAP
                                layer = Localization.UiStrings.LayerF1Existing
                            Case ObjLib.HesaplaTipi.HaritadanOku
                                layer = Localization.UiStrings.LayerF1Existing
                            Case ObjLib.HesaplaTipi.VektorelCizim
                                layer = Localization.UiStrings.LayerF1Vector
                            Case ObjLib.HesaplaTipi.TahsisOku
                                layer = Localization.UiStrings.LayerF1Allocation
                            Case ObjLib.HesaplaTipi.suankiDurum
                                layer = Localization.UiStrings.LayerF1Current
                            Case ObjLib.HesaplaTipi.Tip_Kroki
                                layer = Localization.UiStrings.LayerF1Sketch
                            Case ObjLib.HesaplaTipi.Kesit_Profil
                                layer = Localization.UiStrings.LayerF1Section
                            Case ObjLib.HesaplaTipi.Diger
                                layer = Localization.UiStrings.LayerF1Other
                        End Select
                    Case Localization.UiStrings.LayingKindB
                        Select Case tesisdurumu
                            Case ObjLib.HesaplaTipi.mevcut, ObjLib.HesaplaTipi.BOSHESAP
                                layer = Localization.UiStrings.LayerF2Existing
                            Case ObjLib.HesaplaTipi.HaritadanOku
                                layer = Localization.UiStrings.LayerF2Existing
                            Case ObjLib.HesaplaTipi.VektorelCizim
                                layer = Localization.UiStrings.LayerF2Vector
                            Case ObjLib.HesaplaTipi.TahsisOku
                                layer = Localization.UiStrings.LayerF2Allocation
                            Case ObjLib.HesaplaTipi.suankiDurum
                                layer = Localization.UiStrings.LayerF2Current
                            Case ObjLib.HesaplaTipi.Tip_Kroki
                                layer = Localization.UiStrings.LayerF2Sketch
                            Case ObjLib.HesaplaTipi.Kesit_Profil
                                layer = Localization.UiStrings.LayerF2Section
                            Case ObjLib.HesaplaTipi.Diger
                                layer = Localization.UiStrings.LayerF2Other
                        End Select
                End Select

            ' ConductorTypeG differs from the others: only mevcut and BOSHESAP are mapped, and
            ' both laying kinds give the same LayerG. Every other mode leaves DefaultLayerName.
            Case Localization.UiStrings.ConductorTypeG
                Select Case dosemesekli
                    ' Under this laying kind, modes such as VektorelCizim or suankiDurum have no
                    ' Case and fall through to the default.
                    Case Localization.UiStrings.LayingKindA
                        Select Case tesisdurumu
                            Case ObjLib.HesaplaTipi.mevcut, ObjLib.HesaplaTipi.BOSHESAP
                                layer = Localization.UiStrings.LayerG
                        End Select
                    ' Here mevcut and BOSHESAP are matched, as with the other laying kind.
                    Case Localization.UiStrings.LayingKindB
                        Select Case tesisdurumu
                            Case ObjLib.HesaplaTipi.mevcut, ObjLib.HesaplaTipi.BOSHESAP
                                layer = Localization.UiStrings.LayerG
                        End Select
                End Select

        End Select

        ' Reads a calculation type from the main form through two late-bound property gets, by
        ' member names taken from UiStrings. The test uses that form value, not the tesisdurumu
        ' argument, so the rewrite depends on the application's current mode.
        If CallByName(CallByName(DocumentHost.ActiveMainform1, Localization.UiStrings.MainFormPartName, CallType.Get), Localization.UiStrings.CalculationTypeMemberName, CallType.Get) = ObjLib.HesaplaTipi.BOSHESAP Then
            ' Set to True once a layer whose name contains the fill marker and which has at least
            ' one entity is found.
            Dim varmi As Boolean = False


            ' Walks the layer collection reached from the active document through three late-bound
            ' gets. Each element is converted to ObjLib.Layers as the loop runs.
            For Each item_ As ObjLib.Layers In CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.DocumentPartName, CallType.Get), Localization.UiStrings.DocumentSubPartName, CallType.Get), Localization.UiStrings.LayersMemberName, CallType.Get)
                ' The match is a substring test on the layer name. Every layer whose name includes
                ' FillMarkerLayer is a candidate, not only an exact match.
                If item_.Name.Contains(Localization.UiStrings.FillMarkerLayer) Then
                    ' In a single-line If, both colon-separated statements belong to the Then
                    ' part. The loop therefore stops at the first marker layer that has entities,
                    ' and empty marker layers are skipped.
                    If item_.CollectionEntities.Count > 0 Then varmi = True : Exit For
                End If
            Next
            If varmi = True Then ' karayolu iletken yer dolgu
                ' Each Replace swaps every occurrence of one mode prefix for PrefixCurrent, so
                ' whichever prefix the chosen name contains ends up as the current-state prefix. A
                ' name containing none of them passes through unchanged.
                layer = layer.Replace(Localization.UiStrings.PrefixExisting, Localization.UiStrings.PrefixCurrent)
                layer = layer.Replace(Localization.UiStrings.PrefixVector, Localization.UiStrings.PrefixCurrent)
                layer = layer.Replace(Localization.UiStrings.PrefixAllocation, Localization.UiStrings.PrefixCurrent)
                layer = layer.Replace(Localization.UiStrings.PrefixSketch, Localization.UiStrings.PrefixCurrent)
                layer = layer.Replace(Localization.UiStrings.PrefixSection, Localization.UiStrings.PrefixCurrent)
                layer = layer.Replace(Localization.UiStrings.PrefixOther, Localization.UiStrings.PrefixCurrent)
                tesisdurumu = ObjLib.HesaplaTipi.suankiDurum
                ' The suffix is appended even when no prefix was replaced. A DefaultLayerName
                ' result therefore still comes back with FillLayerSuffix added whenever the fill
                ' condition holds.
                layer = layer + Localization.UiStrings.FillLayerSuffix
            End If
        End If

        ' The result is either the plain lookup value or, in BOSHESAP mode with a populated fill
        ' layer, the rewritten name plus suffix.
        Return layer
    End Function

    ''' <summary>
    ''' Builds a pole layer name from GenelTip and tesisdurumu only. Unlike the conductor lookup, it
    ''' never reads the main form or the document, so there is no fill rewrite here.
    ''' </summary>
    Shared Function getLayerTipi_direk(ByVal GenelTip As String, ByVal DirekTipi As String, ByVal tesisdurumu As ObjLib.HesaplaTipi) As String
        ' Holds the mode prefix. It stays DefaultLayerName if tesisdurumu matches none of the
        ' listed cases.
        Dim layer As String = Localization.UiStrings.DefaultLayerName
        Dim layerType As String
        ' The mode-to-prefix mapping uses the same grouping as the conductor layers: mevcut,
        ' BOSHESAP and HaritadanOku share PrefixExisting.
        Select Case tesisdurumu
            Case ObjLib.HesaplaTipi.mevcut, ObjLib.HesaplaTipi.BOSHESAP
                layer = Localization.UiStrings.PrefixExisting
            Case ObjLib.HesaplaTipi.HaritadanOku
                layer = Localization.UiStrings.PrefixExisting
            Case ObjLib.HesaplaTipi.VektorelCizim
                layer = Localization.UiStrings.PrefixVector
            Case ObjLib.HesaplaTipi.TahsisOku
                layer = Localization.UiStrings.PrefixAllocation
            Case ObjLib.HesaplaTipi.suankiDurum
                layer = Localization.UiStrings.PrefixCurrent
            Case ObjLib.HesaplaTipi.Tip_Kroki
                layer = Localization.UiStrings.PrefixSketch
            Case ObjLib.HesaplaTipi.Kesit_Profil
                layer = Localization.UiStrings.PrefixSection
            Case ObjLib.HesaplaTipi.Diger
                layer = Localization.UiStrings.PrefixOther
        End Select
        ' Set before the Select so that an unrecognised GenelTip still yields a usable base name.
        layerType = Localization.UiStrings.DefaultLayerName
        ' Several general types reuse the conductor type strings (A to E) as keys. Pole and
        ' conductor callers can therefore pass the same type value.
        Select Case GenelTip
            Case Localization.UiStrings.ConductorTypeA
                layerType = Localization.UiStrings.PoleLayerA
            Case Localization.UiStrings.ConductorTypeC
                layerType = Localization.UiStrings.PoleLayerC
            Case Localization.UiStrings.ConductorTypeE
                layerType = Localization.UiStrings.PoleLayerE
            Case Localization.UiStrings.ConductorTypeD
                layerType = Localization.UiStrings.PoleLayerD
            ' For ConductorTypeB the type string itself becomes the layer part, rather than a
            ' separate pole layer name.
            Case Localization.UiStrings.ConductorTypeB
                layerType = Localization.UiStrings.ConductorTypeB
            Case Localization.UiStrings.GeneralTypeH
                layerType = Localization.UiStrings.PoleLayerH
            ' GeneralTypeI, GeneralTypeJ, GeneralTypeK and GeneralTypeL all map to the one shared
            ' pole layer.
            Case Localization.UiStrings.GeneralTypeI
                layerType = Localization.UiStrings.PoleLayerShared
            Case Localization.UiStrings.GeneralTypeJ
                layerType = Localization.UiStrings.PoleLayerShared
            Case Localization.UiStrings.GeneralTypeK, Localization.UiStrings.GeneralTypeL
                layerType = Localization.UiStrings.PoleLayerShared
        End Select
        ' The mode prefix goes after the type part, not before it. For example, ConductorTypeA in
        ' suankiDurum mode gives PoleLayerA followed by PrefixCurrent, and an unknown type and
        ' mode gives DefaultLayerName twice in a row.
        layerType &= layer
        Return layerType
    End Function


End Class
End Namespace
