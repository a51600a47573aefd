' Resets the pole property form to its defaults and builds one row of input controls.
' GrideisleReset clears the selected symbol, creates a fresh DirekProp in secilenSembolProp and
' resets the controls. It then derives a default pole length from the pole type and kind, and
' mirrors checkbox states into EntityExporter.SetPoleFlag. Last it calls tr_gerilim_reset, which
' reads the transformer voltages just written into secilenSembolProp to rebuild the voltage, power
' and table-driven combos. Both routines hold islemyapma True while they work. AddInputRow adds
' one row of controls to PanelCikisKablolari, and each row is wired to its own LabelClickHandler.
Imports App.Symbols
Imports ObjLib

Namespace Planlama
Partial Public Class DirekProperty
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the whole form state in a fixed order. Controls are reset first, then
    ''' secilenSembolProp is filled from them, then pole flags are pushed. Transformer lists are
    ''' rebuilt last, because tr_gerilim_reset depends on values set here.
    ''' </summary>
    Public Sub GrideisleReset()
        ' Kept True until the end of the routine, so any code that checks this flag sees the form
        ' as busy while controls are repopulated.
        islemyapma = True
        Combobox22.Text = Localization.UiStrings.Bx()
        Combobox22.Tag = Nothing
        ' The type group is resized only for the eu pole type; other types keep their current
        ' height.
        If DirekTipCombo.Text = Localization.UiStrings.eu Then
            DirekTypeGroup.Height = 109
        End If

        Label27.Visible = False
        Label28.Visible = False
        TraversPresentCheck.Visible = False
        ComboPotansBoyu.Visible = False
        ComboPotansIlaveYuk.Visible = False

        ' Both angle combos take the integer 15, which is converted to its text form by implicit
        ' conversion.
        ComboKonsolAci.Text = 15
        ComboArmaturAci.Text = 15
        CheckKonsol.Checked = False
        CheckKonsol.Visible = False
        CheckOgKonsol.Checked = False
        CheckOgKonsol.Visible = False

        ' Clearing SecilenSembol here means the Is Nothing test below is met, so the
        ' default-filling block runs on every reset.
        SecilenSembol = Nothing
        secilenSembolProp = New DirekProp
        tesistipi = Aktiftesistipi
        If OkButton.Text <> Localization.UiStrings.HD() Then OkButton.Text = Localization.UiStrings.akV()
        OkButton.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        CheckMuf.Checked = False

        If SecilenSembol Is Nothing Then

            ' A second fresh DirekProp replaces the one made just above. Its two lists are created
            ' empty so that later code can add to them without meeting Nothing.
            secilenSembolProp = New DirekProp

            With secilenSembolProp
                .MalzemePozList = New List(Of String)
                .DirekTopluYukProfili = New List(Of String)
            End With

            ' The AutoTip flag is cleared on the exporter here. It is set again further down from
            ' AutoTipCheck, which is unchecked on the next line.
            EntityExporter.SetPoleFlag(DirekOzellikFlag.AutoTip, False)

            AutoTipCheck.Checked = False
            ComboBoxBuzYukuBolge.Text = classplanlama.BuzyukuBolge
            ' If the type combo holds the Bx string it is replaced with gI, so the length defaults
            ' below match a pole type.
            If DirekTipCombo.Text = Localization.UiStrings.Bx() Then DirekTipCombo.Text = Localization.UiStrings.gI()
            If OkButton.Text <> Localization.UiStrings.HD() Then OkButton.Text = Localization.UiStrings.mN()

            DirekNoTextBox.Text = Localization.UiStrings.Bx()


            PotansPresentCheck.Checked = False
            StopperCheck.Checked = False
            TraversPresentCheck.Checked = False
            PotansPresentCheck.Checked = False
            SectionalizerPresentCheck.Checked = False

            ComboBoxBuzYukuBolge.Text = classplanlama.BuzyukuBolge
            ' The facility combo index comes from the active facility type copied into tesistipi
            ' above, so the index must be within the combo's item range.
            FacilityCombo.SelectedIndex = tesistipi

        End If

        CheckKafes.Checked = False
        CheckAciOrtay.Checked = False

        OwnershipCombo.SelectedIndex = 0

        If GroupPanoTopluGuc.Visible Then
            TextPanoMevcutGuc.Text = Localization.UiStrings.Rd
            TextPanoTopluGuc.Text = Localization.UiStrings.Rd
            TextPanoDiversite.Text = Localization.UiStrings.Rb
        End If

        ' These copies happen after the defaults above, so secilenSembolProp reflects the reset
        ' form rather than the previous selection.
        secilenSembolProp.GenelDirekTipi = DirekTipCombo.Text
        secilenSembolProp.DirekNo = DirekNoTextBox.Text
        secilenSembolProp.Bolge = ComboBoxBuzYukuBolge.Text

        If AutoTipCheck.Checked Then
            AutoTipCheck.Image = ResourceAccessor.Image073()
            EntityExporter.SetPoleFlag(DirekOzellikFlag.AutoTip, True)
        Else
            AutoTipCheck.Image = ResourceAccessor.Image139()
            EntityExporter.SetPoleFlag(DirekOzellikFlag.AutoTip, False)
        End If

        secilenSembolProp.DirekCinsi = DirekKindCombo.Text

        ' Length defaults are applied only when the length combo already has items.
        If LengthCombo.Items.Count > 0 Then
            Try
                ' The pole kind is matched by substring in a fixed order, and the first matching
                ' branch wins. For example, a kind text containing both the akv and akw strings
                ' takes the akv branch and gets the akW prefix.
                If DirekTipCombo.Text = Localization.UiStrings.gI() Then

                    If DirekKindCombo.Text.Contains(Localization.UiStrings.akv()) Then
                        LengthCombo.Text = Localization.UiStrings.akW() & MinAgDemirDirek
                    ElseIf DirekKindCombo.Text.Contains(Localization.UiStrings.akw()) Then
                        LengthCombo.Text = MinAgDemirDirek
                    ElseIf DirekKindCombo.Text.Contains(Localization.UiStrings.akX()) Then
                        LengthCombo.Text = Localization.UiStrings.akx() & MinimumBetonDirekTepe
                    ElseIf DirekKindCombo.Text.Contains(Localization.UiStrings.akY()) Then
                        LengthCombo.Text = MinAgAgacDirek
                    End If
                End If

                ' Same substring order as the gI branch, using the OG minimums instead.
                If DirekTipCombo.Text = Localization.UiStrings.gi Then

                    If DirekKindCombo.Text.Contains(Localization.UiStrings.akv()) Then
                        LengthCombo.Text = Localization.UiStrings.akW() & MinOgDemirDirek
                    ElseIf DirekKindCombo.Text.Contains(Localization.UiStrings.akw()) Then
                        LengthCombo.Text = MinOgDemirDirek
                    ElseIf DirekKindCombo.Text.Contains(Localization.UiStrings.akX()) Then
                        ' The concrete OG length is built from three parts: the minimum pole
                        ' length, the FD separator and the OG top value.
                        LengthCombo.Text = DirekOgMinDirekBoyu & Localization.UiStrings.FD & MinimumBetonDirekTepeOG
                    ElseIf DirekKindCombo.Text.Contains(Localization.UiStrings.akY()) Then
                        LengthCombo.Text = MinOgAgacDirek
                    End If
                End If

            Catch ex As Exception

            End Try
        End If

        ' The stopper and bisector flags follow their checkboxes, which were both unchecked
        ' earlier in this routine.
        EntityExporter.SetPoleFlag(DirekOzellikFlag.Durdurucu, StopperCheck.Checked)
        EntityExporter.SetPoleFlag(DirekOzellikFlag.AciOrtay, CheckAciOrtay.Checked)

        secilenSembolProp.TesisDurumu = FacilityCombo.SelectedIndex
        secilenSembolProp.DurumKodu = StatusCodeCombo.Text
        secilenSembolProp.Mulkiyet = OwnershipCombo.Text

        ' Both transformer voltages are reset before tr_gerilim_reset runs, because that routine
        ' picks its voltage lists from these two values.
        secilenSembolProp.TrafoGerilim1 = Localization.UiStrings.Bx()
        secilenSembolProp.TrafoGerilim2 = Localization.UiStrings.Bx()

        ' A length-allowance field holding the Bx string is given the fB default.
        If TextKabloPayi.Text = Localization.UiStrings.Bx() Then TextKabloPayi.Text = Localization.UiStrings.fB()

        If AutoTipCheck.Checked Then
            AutoTipCheck.Image = ResourceAccessor.Image073()
            EntityExporter.SetPoleFlag(DirekOzellikFlag.AutoTip, True)
        Else
            AutoTipCheck.Image = ResourceAccessor.Image139()
            EntityExporter.SetPoleFlag(DirekOzellikFlag.AutoTip, False)
        End If

        ' When the potans option is checked, its length list is refilled with 50, 100, 150 and
        ' 200, and 50 is selected.
        If PotansPresentCheck.Checked Then
            EntityExporter.SetPoleFlag(DirekOzellikFlag.Potans, True)

            ComboPotansBoyu.Items.Clear()
            ComboPotansBoyu.Items.AddRange(New Object() {50, 100, 150, 200})
            ComboPotansBoyu.SelectedIndex = 0
        Else
            EntityExporter.SetPoleFlag(DirekOzellikFlag.Potans, False)
        End If

        If TraversPresentCheck.Checked Then
            EntityExporter.SetPoleFlag(DirekOzellikFlag.Travers, True)
        Else
            EntityExporter.SetPoleFlag(DirekOzellikFlag.Travers, False)
        End If

        ' The traverse list is emptied before the transformer combos are rebuilt.
        TraversListView.Items.Clear()
        tr_gerilim_reset()

        If DirekKindCombo.Text = Localization.UiStrings.gk Then
            CheckKonsol.Visible = True
        End If

        ' Only the gi and gj pole types show the traverse and OG console options. They also take
        ' the insulator material index from IzolatorMalzCesidi.
        If DirekTipCombo.Text = Localization.UiStrings.gi Or DirekTipCombo.Text = Localization.UiStrings.gj Then
            TraversPresentCheck.Visible = True
            CheckOgKonsol.Visible = True
            ComboizolatMalzSol.SelectedIndex = IzolatorMalzCesidi
            Select Case IzolatorDuzeni
                Case 0
                Case Else
            End Select
        End If

        ' Cleared here even if tr_gerilim_reset returned early without clearing it.
        islemyapma = False
    End Sub

    ''' <summary>
    ''' Adds one row of five controls at vertical slot ilk. ilk also indexes the 16-entry caption
    ''' array, so it must be 0 to 15. With ilk = 2, the caption sits at y = 14 + 2*23 = 60 and the
    ''' clickable label at y = 56.
    ''' </summary>
    Private Sub AddInputRow(ByVal ilk As Integer, ByVal aTEXT As String, ByVal atag As String, ByVal gecicigucdeger As Integer, ByVal Gstr1 As Integer)

        Dim clickHandler As LabelClickHandler = Nothing
        ' Each row gets its own handler. The handler owns the row's clickable label as Target, and
        ' the form is its Owner.
        clickHandler = New LabelClickHandler(clickHandler)
        clickHandler.Owner = Me

        Dim ozelliklistesi As String() = New String() {Localization.UiStrings.bR(), Localization.UiStrings.le(), Localization.UiStrings.Oi(), Localization.UiStrings.lc(), Localization.UiStrings.aky(), Localization.UiStrings.akZ(), Localization.UiStrings.OM(), Localization.UiStrings.akz(), Localization.UiStrings.Oj(), Localization.UiStrings.aLA(), Localization.UiStrings.aLa(), Localization.UiStrings.aLB(), Localization.UiStrings.aLb(), Localization.UiStrings.lb(), Localization.UiStrings.OK(), Localization.UiStrings.aLC()}

        Dim yeniLabel As New Label
        clickHandler.Target = New Label
        Dim Buton1 As New Button
        Dim yenicombobox1 As New ComboBox
        Dim yenicombobox2 As New ComboBox

        yeniLabel.Name = Localization.UiStrings.aLc()
        clickHandler.Target.Name = Localization.UiStrings.aLD()
        Buton1.Name = Localization.UiStrings.aLd()
        yenicombobox1.Name = Localization.UiStrings.aLE()
        yenicombobox2.Name = Localization.UiStrings.aLe()

        yenicombobox1.DropDownStyle = ComboBoxStyle.DropDownList
        yenicombobox2.DropDownStyle = ComboBoxStyle.DropDownList

        clickHandler.Target.AutoSize = False
        yeniLabel.AutoSize = True

        ' The caption comes from ozelliklistesi by row index, so an ilk outside 0 to 15 raises an
        ' index error.
        yeniLabel.Text = ozelliklistesi(ilk)
        yeniLabel.Location = New Point(4, 14 + (ilk * 23))


        clickHandler.Target.FlatStyle = FlatStyle.Flat
        clickHandler.Target.BorderStyle = BorderStyle.FixedSingle

        clickHandler.Target.Text = aTEXT
        clickHandler.Target.Tag = atag
        clickHandler.Target.Size = New Size(162, 21)
        ' The label spans x = 24 to 186, and the button placed at x = 169 with width 16 lies over
        ' its right end.
        clickHandler.Target.Location = New Point(24, 10 + (ilk * 23))

        Buton1.Image = ResourceAccessor.Image101()
        Buton1.FlatStyle = FlatStyle.Flat
        Buton1.FlatAppearance.BorderSize = 0
        Buton1.Location = New Point(169, 11 + (ilk * 23))
        Buton1.Size = New Size(16, 19)

        ' The first combo offers 160, 250 and 400 and is preset to gecicigucdeger.
        yenicombobox1.Items.AddRange(New Object() {160, 250, 400})
        yenicombobox1.Text = gecicigucdeger
        yenicombobox1.Location = New Point(190, 10 + (ilk * 23))
        yenicombobox1.Size = New Size(45, 21)

        ' The second combo lists the integers 3 to 100, which is 98 items, and is preset to Gstr1.
        For j As Integer = 3 To 100
            yenicombobox2.Items.Add(j)
        Next

        yenicombobox2.Text = Gstr1
        yenicombobox2.Location = New Point(240, 10 + (ilk * 23))
        yenicombobox2.Size = New Size(40, 21)

        ' Clicks on the label and on the button go to the same handler instance. That instance
        ' handles them with different methods, and both act on the same row.
        AddHandler clickHandler.Target.Click, AddressOf clickHandler.HandleClick

        AddHandler Buton1.Click, AddressOf clickHandler.HandleDoubleClick

        PanelCikisKablolari.Controls.AddRange(New System.Windows.Forms.Control() {yeniLabel, clickHandler.Target, Buton1, yenicombobox1, yenicombobox2})

        ' Brought to the front so the button stays above the overlapping label and receives its
        ' clicks.
        Buton1.BringToFront()

    End Sub

    ''' <summary>
    ''' Rebuilds the transformer winding, voltage, power and table-based lists from
    ''' secilenSembolProp.TrafoGerilim1 and TrafoGerilim2. The caller must set those values first.
    ''' </summary>
    Public Sub tr_gerilim_reset()
        islemyapma = True
        TrafoWindingTypeCombo.Items.Clear()
        TrafoWindingTypeCombo.Items.Add(Localization.UiStrings.Nl())
        TrafoWindingTypeCombo.Items.Add(Localization.UiStrings.aLF())
        TrafoWindingTypeCombo.SelectedIndex = 0

        ' On the aD pole type, both voltage lists depend on whether TrafoGerilim1 is above 150.
        ' For example, a value of 154 gives the aLf/rO list with its second item selected, while
        ' exactly 150 falls to the Nj/aLG list.
        If DirekTipCombo.Text = Localization.UiStrings.aD Then 'trafo direği 
            ComboTrafoGerilim.Items.Clear()
            ' Val reads only the leading numeric part of the string, so text with no leading
            ' number counts as 0.
            If Val(secilenSembolProp.TrafoGerilim1) > 150 Then
                ComboTrafoGerilim.Items.Add(Localization.UiStrings.aLf)
                ComboTrafoGerilim.Items.Add(Localization.UiStrings.rO)
            Else
                ComboTrafoGerilim.Items.Add(Localization.UiStrings.Nj)
                ComboTrafoGerilim.Items.Add(Localization.UiStrings.aLG)
            End If

            ComboTrafoGerilim.SelectedIndex = 1

            ComboTrafoGerilim2.Items.Clear()
            If Val(secilenSembolProp.TrafoGerilim1) > 150 Then
                ComboTrafoGerilim2.Items.Add(Localization.UiStrings.Nj)
                ComboTrafoGerilim2.SelectedIndex = 0
            Else
                ComboTrafoGerilim2.Items.Add(Localization.UiStrings.NL)
                ComboTrafoGerilim2.Items.Add(Localization.UiStrings.Nk)
                ComboTrafoGerilim2.Items.Add(Localization.UiStrings.NK)
                ComboTrafoGerilim2.Items.Add(Localization.UiStrings.Nj)

                ComboTrafoGerilim2.SelectedIndex = 3
            End If
            ' The aD branch returns here, so the power, table and year settings below are skipped
            ' for it.
            Exit Sub

        Else

            ComboTrafoGerilim.Items.Clear()
            ' On other pole types, a value below 150 gives four choices with the fourth (Nj)
            ' selected. A value of exactly 150 or more leaves only Nj.
            If Val(secilenSembolProp.TrafoGerilim1) < 150 Then
                ComboTrafoGerilim.Items.Add(Localization.UiStrings.NL)
                ComboTrafoGerilim.Items.Add(Localization.UiStrings.Nk)
                ComboTrafoGerilim.Items.Add(Localization.UiStrings.NK)
                ComboTrafoGerilim.Items.Add(Localization.UiStrings.Nj)
                ComboTrafoGerilim.SelectedIndex = 3
            Else
                ComboTrafoGerilim.Items.Add(Localization.UiStrings.Nj)
                ComboTrafoGerilim.SelectedIndex = 0
            End If

            ' A stored secondary voltage other than aLg or Bx replaces the primary list with just
            ' the stored TrafoGerilim1.
            If secilenSembolProp.TrafoGerilim2 <> Localization.UiStrings.aLg() And secilenSembolProp.TrafoGerilim2 <> Localization.UiStrings.Bx() Then
                ComboTrafoGerilim.Items.Clear()
                ComboTrafoGerilim.Items.Add(secilenSembolProp.TrafoGerilim1)
                ComboTrafoGerilim.SelectedIndex = 0
            End If


            ComboTrafoGerilim2.Items.Clear()

            ' The secondary list holds a single item: either the stored secondary voltage or aLg.
            If secilenSembolProp.TrafoGerilim2 <> Localization.UiStrings.aLg() And secilenSembolProp.TrafoGerilim2 <> Localization.UiStrings.Bx() Then
                ComboTrafoGerilim2.Items.Add(secilenSembolProp.TrafoGerilim2)
            Else
                ComboTrafoGerilim2.Items.Add(Localization.UiStrings.aLg)
            End If
            ComboTrafoGerilim2.SelectedIndex = 0

        End If

        ComboTrafoGerilim.Text = secilenSembolProp.TrafoGerilim1
        ComboTrafoGerilim2.Text = secilenSembolProp.TrafoGerilim2

        TrafoPowerCombo.SelectedIndex = 0
        ConnectionGroupCombo.SelectedIndex = 9
        ' This selects the second entry of the current Uk list. When the table branch below runs,
        ' it refills that list and selects its first entry.
        TextTrafoUk.SelectedIndex = 1

        ComboBoxTrafoPk.Items.Clear()
        ' Power and Uk/Ur lists are filled from a transformer table only when the secondary is
        ' aLg. The trafo_36_kv table is used when the primary is Nj; otherwise trafo_15_kv is
        ' used.
        If ComboTrafoGerilim2.Text = Localization.UiStrings.aLg() Then
            If ComboTrafoGerilim.Text = Localization.UiStrings.Nj Then

                ' UBound with no dimension argument gives the last row index, so every row is
                ' read. Column 1 feeds the power list.
                Dim ust As Integer = UBound(trafo_36_kv)
                For i = 0 To ust
                    ComboBoxTrafoPk.Items.Add(trafo_36_kv(i, 1))
                Next i

                TextTrafoUk.Items.Clear()
                ' Column 4 values, with FB replaced by Fe, are added only once each. For example,
                ' rows holding 4, 4 and 6 produce two entries.
                For i = 0 To ust
                    Dim t_36_varis_no As String = trafo_36_kv(i, 4).ToString.Replace(Localization.UiStrings.FB, Localization.UiStrings.Fe)
                    If TextTrafoUk.Items.Contains(t_36_varis_no) = False Then
                        TextTrafoUk.Items.Add(t_36_varis_no)
                    End If
                Next

                TextTrafoUr.Items.Clear()
                ' Column 6 feeds the Ur list in the same way as Uk, including the de-duplication.
                For i = 0 To ust
                    Dim t_36_varis_no As String = trafo_36_kv(i, 6).ToString.Replace(Localization.UiStrings.FB, Localization.UiStrings.Fe)
                    If TextTrafoUr.Items.Contains(t_36_varis_no) = False Then
                        TextTrafoUr.Items.Add(t_36_varis_no)
                    End If
                Next
                ' Selecting index 1 needs the table to have at least two rows.
                ComboBoxTrafoPk.SelectedIndex = 1
                TextTrafoUk.SelectedIndex = 0
                TextTrafoUr.SelectedIndex = 0
            Else
                Dim ust As Integer = UBound(trafo_15_kv)
                For i = 0 To ust
                    ComboBoxTrafoPk.Items.Add(trafo_15_kv(i, 1))
                Next i

                TextTrafoUk.Items.Clear()
                For i = 0 To ust
                    Dim t_36_varis_no As String = trafo_15_kv(i, 4).ToString.Replace(Localization.UiStrings.FB, Localization.UiStrings.Fe)
                    If TextTrafoUk.Items.Contains(t_36_varis_no) = False Then
                        TextTrafoUk.Items.Add(t_36_varis_no)
                    End If
                Next

                TextTrafoUr.Items.Clear()
                For i = 0 To ust
                    Dim t_36_varis_no As String = trafo_15_kv(i, 6).ToString.Replace(Localization.UiStrings.FB, Localization.UiStrings.Fe)
                    If TextTrafoUr.Items.Contains(t_36_varis_no) = False Then
                        TextTrafoUr.Items.Add(t_36_varis_no)
                    End If
                Next
                ComboBoxTrafoPk.SelectedIndex = 1
                TextTrafoUk.SelectedIndex = 0
                TextTrafoUr.SelectedIndex = 0
            End If
        End If

        ' Index 10 requires the year combo to hold at least eleven items.
        Comboimalyili.SelectedIndex = 10

        Dim ArizadaAcmaKoduA As String = Localization.UiStrings.Bx()
        Dim arizadaAcmaKoduGiris As String = TrafoPowerCombo.Text
        ' A power text equal to fB is treated as the nI power code when the code below is chosen.
        If TrafoPowerCombo.Text = Localization.UiStrings.fB Then arizadaAcmaKoduGiris = Localization.UiStrings.nI()

        Dim generate As Boolean = False

        If generate = True Then
            Select Case arizadaAcmaKoduGiris
                Case Localization.UiStrings.nf, Localization.UiStrings.nG, Localization.UiStrings.ng : ArizadaAcmaKoduA = Localization.UiStrings.aLH
                Case Localization.UiStrings.nH, Localization.UiStrings.nh, Localization.UiStrings.nI : ArizadaAcmaKoduA = Localization.UiStrings.aLh
                Case Localization.UiStrings.ni, Localization.UiStrings.nJ : ArizadaAcmaKoduA = Localization.UiStrings.aLI
                Case Localization.UiStrings.nj, Localization.UiStrings.nK : ArizadaAcmaKoduA = Localization.UiStrings.aLi
                Case Localization.UiStrings.nk, Localization.UiStrings.nL : ArizadaAcmaKoduA = Localization.UiStrings.aLJ
            End Select
        End If

        ' Only the text before the first '|' is used, and it is split on ';' into fields.
        Dim arizaarr As String() = ArizadaAcmaKoduA.Split("|"c)(0).Split(";"c)

        If arizaarr.Count >= 2 Then
            ' Fields 0 and 2 fill the two fault-code combos, and then the fuse is chosen from the
            ' power.
            Combobox22.Text = arizaarr(0)
            ComboBox23.Text = arizaarr(2)
            tr_sigorta_sec_guce_gore()

            ArizadaAcmaKoduA = Localization.UiStrings.Bx()


            If generate Then

                Select Case arizadaAcmaKoduGiris
                    Case Localization.UiStrings.nf, Localization.UiStrings.nG, Localization.UiStrings.ng, Localization.UiStrings.nH, Localization.UiStrings.nh, Localization.UiStrings.nI : ArizadaAcmaKoduA = Localization.UiStrings.aLj
                    Case Localization.UiStrings.ni, Localization.UiStrings.nJ : ArizadaAcmaKoduA = Localization.UiStrings.aLK
                    Case Localization.UiStrings.nj, Localization.UiStrings.nK, Localization.UiStrings.nk, Localization.UiStrings.nL : ArizadaAcmaKoduA = Localization.UiStrings.aLk
                End Select

                arizaarr = ArizadaAcmaKoduA.Split("|"c)(0).Split(";"c)
            End If

            ' The busy flag is cleared here only when the field check above succeeds.
            islemyapma = False
        End If
    End Sub

End Class
End Namespace
