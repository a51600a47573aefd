' Part of a Windows Forms dialog that edits a selected drawing symbol and keeps it consistent with
' the symbol-type, kind and facility combo boxes. ConfigureDirekPanels runs whenever the type
' combo changes. It resets the panels to a common layout, adapts groups and item lists to the
' chosen type, and for the transformer type calls trDoldurDirek to add and fill the extra tabs.
' secilensembol_layer_update reads the same combos to derive a block name and a layer name for the
' selected insert. It then moves the insert, and every visible text object bound to it, onto that
' layer. Both rely on classplanlama's shared state (secilenSembolProp, tesistipi, price book,
' insulator defaults) and on late-bound CallByName access to the active document.
Imports System.Runtime.InteropServices
Imports Localization

Namespace Planlama
Partial Public Class DirekProperty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renames the insert's block and moves it plus its bound texts to a layer built from type and
    ''' facility suffix. Example: facility index 5 with the transformer type gives block
    ''' TrafoType&amp;TrafoSuffix and layer TrafoGroupLayer&amp;TrafoSuffix.
    ''' </summary>
    Sub secilensembol_layer_update(ByVal SecilenSembol As ObjLib.BlockInsert)
        ' Inserts whose current layer name already contains the marker are left completely
        ' unchanged.
        If SecilenSembol._Layer.Name.Contains(UiStrings.DirekLayerMarker()) = False Then
            Dim DirekCDed As String = UiStrings.UnsetValue()
            ' Indexes 0 and 1 share one suffix. Any index outside 0 to 7, including -1 for no
            ' selection, leaves the suffix at UnsetValue, which is then appended to both names.
            Select Case FacilityCombo.SelectedIndex
                Case 0
                    DirekCDed = UiStrings.DagitimSuffix()
                Case 1
                    DirekCDed = UiStrings.DagitimSuffix()
                Case 2
                    DirekCDed = UiStrings.OgSuffix()
                Case 3
                    DirekCDed = UiStrings.OgAfSuffix()
                Case 4
                    DirekCDed = UiStrings.EnerjiSuffix()
                Case 5
                    DirekCDed = UiStrings.TrafoSuffix()
                Case 6
                    DirekCDed = UiStrings.SekuSuffix()
                Case 7
                    DirekCDed = UiStrings.TmSuffix()
            End Select

            Dim MahlukNameTR As String = UiStrings.UnsetValue()
            Dim direktipistr As String = DirekTipCombo.Text
            ' Each type picks a base layer name and a block name. The concrete and the MSS types
            ' choose the grounded prefix only for the two grounding kinds. The lattice type always
            ' uses the grounded prefix, and the symbol-only block name gets no suffix. A type text
            ' matching no case leaves BlockName untouched and the layer base at UnsetValue.
            Select Case direktipistr
                Case UiStrings.Beton9mType()
                    MahlukNameTR = UiStrings.Beton9mLayer()
                    If DirekKindCombo.Text = UiStrings.KindTopraklama() Or DirekKindCombo.Text = UiStrings.KindTopraklamaPrizma() Then
                        SecilenSembol.BlockName = String.Concat(UiStrings.GroundedBlockPrefix(), DirekCDed)
                    Else
                        SecilenSembol.BlockName = String.Concat(UiStrings.StandardBlockPrefix(), DirekCDed)
                    End If
                Case UiStrings.Beton12mType()
                    MahlukNameTR = UiStrings.Beton12mLayer()
                    If DirekKindCombo.Text = UiStrings.KindTopraklama() Or DirekKindCombo.Text = UiStrings.KindTopraklamaPrizma() Then
                        SecilenSembol.BlockName = String.Concat(UiStrings.GroundedBlockPrefix(), DirekCDed)
                    Else
                        SecilenSembol.BlockName = String.Concat(UiStrings.StandardBlockPrefix(), DirekCDed)
                    End If
                Case UiStrings.DemirKafesType()
                    MahlukNameTR = UiStrings.DemirKafesLayer()
                    SecilenSembol.BlockName = String.Concat(UiStrings.GroundedBlockPrefix(), DirekCDed)
                Case UiStrings.MssType()
                    MahlukNameTR = UiStrings.MssLayer()
                    If DirekKindCombo.Text = UiStrings.KindTopraklama() Or DirekKindCombo.Text = UiStrings.KindTopraklamaPrizma() Then
                        SecilenSembol.BlockName = String.Concat(UiStrings.GroundedBlockPrefix(), DirekCDed)
                    Else
                        SecilenSembol.BlockName = String.Concat(UiStrings.StandardBlockPrefix(), DirekCDed)
                    End If
                Case UiStrings.AgType()
                    MahlukNameTR = UiStrings.AgType()
                    SecilenSembol.BlockName = String.Concat(UiStrings.AgType(), DirekCDed)
                Case UiStrings.SymbolOnlyType()
                    MahlukNameTR = UiStrings.SymbolOnlyType()
                    SecilenSembol.BlockName = UiStrings.SymbolOnlyType()
                Case UiStrings.TrafoType()
                    MahlukNameTR = UiStrings.TrafoGroupLayer()
                    SecilenSembol.BlockName = String.Concat(UiStrings.TrafoType(), DirekCDed)
                Case UiStrings.WidePanelTypeA()
                    MahlukNameTR = UiStrings.TrafoGroupLayer()
                    SecilenSembol.BlockName = String.Concat(UiStrings.WidePanelTypeA(), DirekCDed)
                Case UiStrings.WidePanelTypeB()
                    MahlukNameTR = UiStrings.TrafoGroupLayer()
                    SecilenSembol.BlockName = String.Concat(UiStrings.WidePanelTypeB(), DirekCDed)
            End Select
            ' The block table is queried late-bound by name. blok1 is replaced only when that name
            ' exists; otherwise it keeps its previous block while BlockName already holds the new
            ' name.
            If CBool(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.BlockTableMember(), CallType.Get), UiStrings.BlockExistsMember(), CallType.Get, SecilenSembol.BlockName)) Then
                SecilenSembol.blok1 = CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.BlockTableMember(), CallType.Get), UiStrings.BlockItemMember(), CallType.Get, SecilenSembol.BlockName)
            End If
            ' The suffix is appended after the block lookup. The layer name is therefore always
            ' base plus suffix, even for the symbol-only type whose block name has none.
            MahlukNameTR &= DirekCDed

            ' Nothing is moved unless a layer with the derived name exists in the document.
            If CBool(CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.LayerHostMember(), CallType.Get), UiStrings.LayerTableMember(), CallType.Get), UiStrings.LayerExistsMember(), CallType.Get, MahlukNameTR)) Then
                Dim LayerName As ObjLib.Layers = CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.LayerHostMember(), CallType.Get), UiStrings.LayerTableMember(), CallType.Get), UiStrings.LayerItemMember(), CallType.Get, MahlukNameTR)
                ' Removal must use the old _Layer before it is reassigned, otherwise the handle
                ' would stay listed in the old layer's collection.
                SecilenSembol._Layer.CollectionEntities.Remove(SecilenSembol.Handle)
                LayerName.CollectionEntities.Add(SecilenSembol.Handle)
                SecilenSembol._Layer = LayerName
                SecilenSembol.regen()

                ' The attribute's DefaultValue is the key that links texts to this symbol; texts
                ' whose Uniqid equals it are treated as belonging to the insert.
                Dim secilensembol_bindAttb As ObjLib.AttributeStructureShort = SecilenSembol.Attributes.Item(UiStrings.SablonBindKey())
                ' Matches are gathered first and moved afterwards, so no layer's entity collection
                ' is changed while it is being enumerated.
                Dim secilendirekYazilar As New List(Of ObjLib.TextObj)
                For Each CurLayer As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.LayerHostMember(), CallType.Get), UiStrings.LayerTableMember(), CallType.Get), UiStrings.LayerItemsMember(), CallType.Get)

                    ' Only visible, unfrozen layers are scanned, so bound texts on hidden or
                    ' frozen layers stay where they are.
                    If CurLayer.IsVisible And Not CurLayer.isFrozen Then

                        For Each Handle0 As IntPtr In CurLayer.CollectionEntities
                            ' Layer collections store GCHandle pointers; FromIntPtr turns each
                            ' back into a handle whose Target is the entity object.
                            Dim Entity1 As GCHandle = GCHandle.FromIntPtr(Handle0)
                            Dim Entity As ObjLib.Entity = Entity1.Target()
                            Dim TypeNumber As Integer = Entity.Type

                            ' A text must be a text object, have the pole-text subtype, and carry
                            ' the matching unique id before it is collected.
                            If TypeNumber = ObjLib.EntityType.objTextObj Then
                                If Entity.TypeAlt = CInt(ObjLib.DocumentHost.enumTextObjectName.DirekYazisiText) Then
                                    Dim textobj As ObjLib.TextObj = CType(Entity, ObjLib.TextObj)
                                    If CInt(textobj.Uniqid) = secilensembol_bindAttb.DefaultValue Then
                                        secilendirekYazilar.Add(textobj)
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
                ' Each bound text gets the same move as the insert: remove from its own layer, add
                ' to the new one, repoint _Layer, then regenerate.
                For Each ynotlar As ObjLib.TextObj In secilendirekYazilar
                    ynotlar._Layer.CollectionEntities.Remove(ynotlar.Handle)
                    LayerName.CollectionEntities.Add(ynotlar.Handle)
                    ynotlar._Layer = LayerName
                    ynotlar.regen()
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fires on every type change and rebuilds the layout from scratch. It first sets a baseline of
    ''' visibility, sizes and positions, then applies per-type overrides, then insulator settings,
    ''' then restores the last saved kind.
    ''' </summary>
    Private Sub ConfigureDirekPanels(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DirekTipCombo.SelectedIndexChanged
        ' Both extra tabs are dropped up front; only the transformer branch, through
        ' trDoldurDirek, adds them back.
        MainTabControl.TabPages.Remove(TrafoTab)
        MainTabControl.TabPages.Remove(TabSalt)

        TraversListView.Items.Clear()
        ' The chosen type text is stored on the shared symbol properties so other code sees it
        ' immediately.
        classplanlama.secilenSembolProp.GenelDirekTipi = DirekTipCombo.Text

        GroupArmaturAci.Visible = False
        DirekTypeGroup.Visible = True
        FacilityStatusGroup.Visible = True
        GroupMulkiyet.Visible = True
        GroupNot.Visible = True
        GroupBoxBuzYukuBolge.Visible = True

        GroupIzolatorTertibi.Enabled = False

        GroupBoxAgTravers.Visible = False
        GroupBox5.Visible = False
        GroupPanoTopluGuc.Visible = False

        PicturePano.Visible = False
        KofreLabelGuc.Visible = False
        KofreTextGuc.Visible = False

        DirekTypeGroup.Height = 70
        LengthCombo.Visible = True
        GroupIzolatorTertibi.Visible = True

        GroupBoxBuzYukuBolge.Visible = True
        GroupBoxKabloPayi.Visible = True
        GroupBoxKabloPayi.Location = New System.Drawing.Point(254, 140)
        GroupBoxKabloPayi.Text = UiStrings.KabloPayiTitle()

        DirekTypeGroup.Width = 170
        DirekKindCombo.Width = 154
        LengthCombo.Width = 154

        FacilityStatusGroup.Location = New System.Drawing.Point(177, 68)

        KofreKesitLabel.Visible = False
        KofreLabelGuc.Visible = False
        Button12.Visible = False
        KesitKofreLabel.Visible = False

        ' Places the length combo three pixels below the kind combo, whatever height the kind
        ' combo has.
        LengthCombo.Top = DirekKindCombo.Top + DirekKindCombo.Height + 3

        DirekKindCombo.DropDownWidth = DirekKindCombo.Width
        LengthCombo.DropDownWidth = LengthCombo.Width
        PotansGroup.Visible = True
        ' The facility list is refilled with eight entries on every type change. The transformer
        ' branch later trims it again through trDoldurDirek.
        FacilityCombo.Items.Clear()
        FacilityCombo.Items.Add(UiStrings.FacilityDagitim())
        FacilityCombo.Items.Add(UiStrings.FacilityDagitim2())
        FacilityCombo.Items.Add(UiStrings.FacilityAydinlatma())
        FacilityCombo.Items.Add(UiStrings.FacilityAydinlatma2())
        FacilityCombo.Items.Add(UiStrings.FacilityOg())
        FacilityCombo.Items.Add(UiStrings.FacilityTr())
        FacilityCombo.Items.Add(UiStrings.FacilitySeku())
        FacilityCombo.Items.Add(UiStrings.FacilityTm())
        ' Restores the saved facility index when it fits the eight-item list, otherwise falls back
        ' to the first entry. For example, tesistipi 9 selects index 0.
        If CInt(classplanlama.tesistipi) < FacilityCombo.Items.Count Then
            FacilityCombo.SelectedIndex = CInt(classplanlama.tesistipi)
        Else
            FacilityCombo.SelectedIndex = 0
        End If

        Select Case DirekTipCombo.Text
            Case UiStrings.Beton9mType()
                DirekKindCombo.Items.Clear()
                DirekKindCombo.Items.AddRange(New Object() {UiStrings.KindDefault(), UiStrings.KindTopraklama(), UiStrings.KindTopraklamaPrizma(), UiStrings.KindBalkonPrizma()})
                DirekKindCombo.SelectedIndex = 0

                PotansGroup.Visible = True
                GroupBoxDurdurucu.Visible = True
                SectionalizerGroup.Visible = False
                GroupBoxDurdurucu.Text = UiStrings.DurdurucuTitle1()
                ' The kind was just set to index 0, the default entry, so this check passes only
                ' if a selection-change handler altered DirekKindCombo.Text in between.
                If DirekKindCombo.Text = UiStrings.KindTopraklama() Then
                    CheckKonsol.Visible = True
                End If
            Case UiStrings.Beton12mType()
                DirekKindCombo.Items.Clear()
                DirekKindCombo.Items.AddRange(New Object() {UiStrings.KindDefault(), UiStrings.KindTopraklama(), UiStrings.KindTopraklamaPrizma(), UiStrings.KindBalkonPrizma()})
                DirekKindCombo.SelectedIndex = 0
                PotansGroup.Visible = True
                GroupBoxDurdurucu.Visible = True
                GroupIzolatorTertibi.Enabled = True
                GroupBoxAgTravers.Visible = True
                GroupBoxDurdurucu.Text = UiStrings.DurdurucuTitle2()
                If DirekTipCombo.Text = UiStrings.Beton12mType() Then
                    TraversPresentCheck.Visible = True
                End If
                If DirekKindCombo.Text = UiStrings.KindTopraklama() Then
                    CheckKonsol.Visible = True
                    If DirekTipCombo.Text = UiStrings.Beton12mType() Then
                        CheckOgKonsol.Visible = True
                    End If
                End If
            Case UiStrings.DemirKafesType()
                DirekKindCombo.Items.Clear()
                DirekKindCombo.Items.AddRange(New Object() {UiStrings.KindTopraklama(), UiStrings.KafesKindTekAlan(), UiStrings.KafesKindTaa(), UiStrings.KafesKindBagli()})
                DirekKindCombo.SelectedIndex = 0
                PotansGroup.Visible = False
                GroupBoxDurdurucu.Visible = False
                SectionalizerGroup.Visible = False
                GroupIzolatorTertibi.Enabled = True
                GroupArmaturAci.Visible = True
                GroupArmaturAci.Left = 177
                PotansGroup.Visible = False
            Case UiStrings.MssType()
                DirekKindCombo.Items.Clear()
                DirekKindCombo.Items.Clear()
                DirekKindCombo.Items.AddRange(New Object() {UiStrings.KindDefault(), UiStrings.KindTopraklama(), UiStrings.KindTopraklamaPrizma(), UiStrings.KindBalkonPrizma(), UiStrings.KindBalkonPiro()})
                DirekKindCombo.SelectedIndex = 0
                PotansGroup.Visible = True
                GroupBoxDurdurucu.Visible = True
                GroupBoxDurdurucu.Text = UiStrings.DurdurucuTitle2()

                PotansGroup.Visible = False
            Case UiStrings.AgType()
                GroupIzolatorTertibi.Visible = False
                GroupBoxBuzYukuBolge.Visible = False
                GroupBoxKabloPayi.Visible = False
                GroupPanoTopluGuc.Visible = True
                GroupPanoTopluGuc.Location = New System.Drawing.Point(177, 140)

                DirekKindCombo.Items.Clear()
                ' The price book name is read late-bound. Any book other than the one matched here
                ' gets the older seven kinds with the fourth preselected; the matched book gets
                ' its own seven with the seventh preselected.
                If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.PriceBookMember(), CallType.Get) <> UiStrings.PriceBook2022() Then
                    DirekKindCombo.Items.AddRange(New Object() {UiStrings.AgKindA(), UiStrings.AgKindB(),
                                                                UiStrings.AgKindC(), UiStrings.AgKindD(),
                                                                UiStrings.AgKindE(), UiStrings.AgKindF(),
                                                                UiStrings.AgKindG()})
                    DirekKindCombo.SelectedIndex = 3
                Else
                    DirekKindCombo.Items.AddRange(New Object() {UiStrings.AgKind2022A(), UiStrings.AgKind2022B(), UiStrings.AgKind2022C(),
                                                                UiStrings.AgKind2022D(), UiStrings.AgKindA(), UiStrings.AgKind2022E(),
                                                                UiStrings.AgKind2022F()})
                    DirekKindCombo.SelectedIndex = 6
                End If
                DirekTypeGroup.Height = 159
                PotansGroup.Visible = False
                GroupBoxDurdurucu.Visible = False
                SectionalizerGroup.Visible = False
            Case UiStrings.TrPoleType()
                GroupIzolatorTertibi.Visible = False
                GroupBoxBuzYukuBolge.Visible = False
                GroupBoxKabloPayi.Visible = False

                DirekKindCombo.Items.Clear()
                DirekKindCombo.Items.Add(UiStrings.TrKindManual())
                DirekKindCombo.Items.Add(UiStrings.TrKindTwoPoles())
                DirekKindCombo.SelectedIndex = 1

                LengthCombo.Items.Clear()

                PotansGroup.Visible = False
                GroupBoxDurdurucu.Visible = False
                SectionalizerGroup.Visible = False

                PotansGroup.Visible = False
                LengthCombo.Visible = False

                KofreKesitLabel.Visible = True
                KofreLabelGuc.Visible = True
                KofreTextGuc.Visible = True
                Button12.Visible = True
                KesitKofreLabel.Visible = True
                ' The shorter group height is used only when no symbol is currently selected in
                ' the form.
                If SecilenSembol Is Nothing Then
                    DirekTypeGroup.Height = 109
                End If

            Case UiStrings.TrafoType()
                TrafoPowerCombo.DropDownStyle = ComboBoxStyle.DropDownList
                ' For this type the kind list, extra tabs and transformer fields all come from
                ' trDoldurDirek instead of being built here.
                trDoldurDirek()
                GroupIzolatorTertibi.Enabled = True

            ' Both wide-panel types share one layout: a wider type group, the facility group moved
            ' down, and a kind list chosen by price book with the first item preselected.
            Case UiStrings.WidePanelTypeA(), UiStrings.WidePanelTypeB()
                TrafoPowerCombo.DropDownStyle = ComboBoxStyle.DropDown
                GroupIzolatorTertibi.Visible = False
                GroupBoxBuzYukuBolge.Visible = False
                GroupBoxKabloPayi.Visible = False
                FacilityStatusGroup.Location = New System.Drawing.Point(177, 140)
                DirekTypeGroup.Width = 316
                DirekKindCombo.Width = 296
                LengthCombo.Width = 296
                ' Removing only when present mirrors the guarded add in trDoldurDirek, so the tab
                ' set never holds duplicates.
                If MainTabControl.TabPages.Contains(TrafoTab) Then
                    MainTabControl.TabPages.Remove(TrafoTab)
                    MainTabControl.TabPages.Remove(TabSalt)
                End If

                DirekKindCombo.Items.Clear()
                If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.PriceBookMember(), CallType.Get) <> UiStrings.PriceBook2022() Then
                    DirekKindCombo.Items.AddRange(New Object() {UiStrings.WideKindA(), UiStrings.WideKindB(), UiStrings.WideKindC()})
                Else
                    DirekKindCombo.Items.AddRange(New Object() {UiStrings.WideKind2022A(), UiStrings.WideKind2022B(), UiStrings.WideKind2022C(), UiStrings.WideKind2022D(),
                                                                UiStrings.WideKind2022E(), UiStrings.WideKind2022F(), UiStrings.WideKind2022G(), UiStrings.WideKind2022H()})
                End If
                DirekKindCombo.SelectedIndex = 0
                PotansGroup.Visible = False
                GroupBoxDurdurucu.Visible = False
                SectionalizerGroup.Visible = False
                PotansGroup.Visible = False

            Case UiStrings.IndirekType()
                If MainTabControl.TabPages.Contains(TrafoTab) Then
                    MainTabControl.TabPages.Remove(TrafoTab)
                    MainTabControl.TabPages.Remove(TabSalt)
                End If

                DirekKindCombo.Items.Clear()
                DirekKindCombo.Items.Clear()
                LengthCombo.Items.Clear()

            ' The symbol-only type hides almost every property group, leaving the symbol itself as
            ' the only thing to edit.
            Case UiStrings.SymbolOnlyType()
                PotansGroup.Visible = False
                GroupBoxDurdurucu.Visible = False
                SectionalizerGroup.Visible = False
                DirekTypeGroup.Visible = False
                FacilityStatusGroup.Visible = False
                GroupMulkiyet.Visible = False
                GroupNot.Visible = False
                GroupBoxBuzYukuBolge.Visible = False
                PotansGroup.Visible = False
        End Select

        ' This overrides every Enabled value set inside the cases above. Only the 12 m concrete
        ' type and the transformer type end up with the insulator group enabled.
        GroupIzolatorTertibi.Enabled = False

        If DirekTipCombo.Text = UiStrings.Beton12mType() Or DirekTipCombo.Text = UiStrings.TrafoType() Then
            GroupIzolatorTertibi.Enabled = True
            ComboIzolatorTertipSol.Visible = True
            ' The stored insulator setting takes priority. When it is unset, a default is built
            ' from the shared material and system values.
            Dim tr_izolator_type As String = classplanlama.secilenSembolProp.DirekIzolatorType
            If tr_izolator_type = UiStrings.UnsetValue() Then
                tr_izolator_type = classplanlama.IzolatorMalzCesidi & UiStrings.IzolatorSeparator() & classplanlama.IzolatorSistipi
            End If
            ' The value must hold at least three semicolon-separated fields, or the indexing below
            ' throws. For "2;X;1", field 0 selects material index 2, field 1 sets arrangement text
            ' "X", and field 2 selects system index 1.
            Dim tr_izolator_type_letter() As String = tr_izolator_type.Split(";"c)

            ComboIzolatorTertipSol.Text = tr_izolator_type_letter(1)
            ' Val reads the leading number of the field, and the result is used directly as a list
            ' index.
            ComboizolatMalzSol.SelectedIndex = Val(tr_izolator_type_letter(0))
            ComboSisTipi.SelectedIndex = Val(tr_izolator_type_letter(2))

            ' Writes back the value actually used, so a built default becomes the symbol's stored
            ' setting.
            classplanlama.secilenSembolProp.DirekIzolatorType = tr_izolator_type
        End If
        Try
            ' Restores the last kind saved in the application's registry settings. If that text is
            ' not in the current list, SelectedIndex stays -1 and the first item is chosen. Any
            ' exception here is swallowed so the layout change still completes.
            DirekKindCombo.Text = GetSetting(UiStrings.AppName(), UiStrings.DirekKindSection(), UiStrings.DirekKindKey(), UiStrings.KindDefault())
            If DirekKindCombo.Items.Count > 0 AndAlso DirekKindCombo.SelectedIndex = -1 Then
                DirekKindCombo.SelectedIndex = 0
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form for the transformer type: ensures both extra tabs exist, fills the kind
    ''' and power lists, and trims facility options. ConfigureDirekPanels calls it after the
    ''' facility list has been refilled, so the three removals find their items.
    ''' </summary>
    Sub trDoldurDirek()
        ' Adding only when absent keeps repeated type changes from inserting the same tab twice.
        If MainTabControl.TabPages.Contains(TrafoTab) = False Then MainTabControl.TabPages.Add(TrafoTab)
        If MainTabControl.TabPages.Contains(TabSalt) = False Then MainTabControl.TabPages.Add(TabSalt)

        tr_gerilim_reset()

        ' Kind and length texts are saved before the kind items are cleared and written back
        ' afterwards, so the user's entries survive the list rebuild.
        Dim text1 As String = DirekKindCombo.Text
        Dim text2 As String = LengthCombo.Text

        DirekKindCombo.Items.Clear()
        DirekKindCombo.Items.AddRange(New Object() {UiStrings.KindTopraklama(), UiStrings.KindDefault(), UiStrings.KindBalkonPrizma()})
        DirekKindCombo.Text = text1
        LengthCombo.Text = text2

        ComboTrafoCinsi.Items.Clear()
        ComboTrafoCinsi.Items.Add(UiStrings.TrafoCinsiDefault())
        ComboTrafoCinsi.SelectedIndex = 0

        TechnicalGroup.Visible = True
        LoadGroup.Visible = True
        LabelSk.Visible = False
        TextBoxSk.Visible = False
        LabelTeias.Visible = False
        TextTeias.Visible = False
        TrafoPowerCombo.Visible = True
        TrafoPowerLabel.Visible = True

        ' Thirteen power ratings are offered, and the seventh is shown as the starting value.
        TrafoPowerCombo.Items.Clear()
        TrafoPowerCombo.Items.Add(UiStrings.TrafoPower01())
        TrafoPowerCombo.Items.Add(UiStrings.TrafoPower02())
        TrafoPowerCombo.Items.Add(UiStrings.TrafoPower03())
        TrafoPowerCombo.Items.Add(UiStrings.TrafoPower04())
        TrafoPowerCombo.Items.Add(UiStrings.TrafoPower05())
        TrafoPowerCombo.Items.Add(UiStrings.TrafoPower06())
        TrafoPowerCombo.Items.Add(UiStrings.TrafoPower07())
        TrafoPowerCombo.Items.Add(UiStrings.TrafoPower08())
        TrafoPowerCombo.Items.Add(UiStrings.TrafoPower09())
        TrafoPowerCombo.Items.Add(UiStrings.TrafoPower10())
        TrafoPowerCombo.Items.Add(UiStrings.TrafoPower11())
        TrafoPowerCombo.Items.Add(UiStrings.TrafoPower12())
        TrafoPowerCombo.Items.Add(UiStrings.TrafoPower13())
        TrafoPowerCombo.Text = UiStrings.TrafoPower07()

        PotansGroup.Visible = False
        GroupBoxDurdurucu.Visible = False
        PotansGroup.Visible = False
        ' These three facility entries are removed by value; removing an item that is not in the
        ' list leaves the list unchanged.
        FacilityCombo.Items.Remove(UiStrings.FacilityTr())
        FacilityCombo.Items.Remove(UiStrings.FacilitySeku())
        FacilityCombo.Items.Remove(UiStrings.FacilityTm())
    End Sub
End Class
End Namespace
