' Copies the pole property form's controls into the shared record classplanlama.secilenSembolProp
' and into pole flags through EntityExporter, and keeps the list view of attached materials
' editable. check_box_durum_kontrol collects every field in one pass, while the small handlers
' write single values as their controls change. The shared flag classplanlama.islemyapma guards
' the two transformer voltage combos, so filling one from code does not run the other's handler.
' The material list keeps id, item code, name, quantity and installation type index in columns 0
' to 4. The Tag of ComboMalzAdet and ComboMalzTesisDurumu marks whether the user is in that field,
' so only user edits are pushed back to the selected rows.
Imports ObjLib
Imports App.Symbols
Imports Localization
Namespace Planlama
Partial Public Class DirekProperty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes each checkbox into its pole flag and each field into secilenSembolProp in one pass.
    ''' For panel-type poles it then stores a clamped load and diversity. For the Ayrik, OG, AG and
    ''' Diger types it builds two line-per-row strings and writes them into the selected symbol's
    ''' attributes.
    ''' </summary>
    Sub check_box_durum_kontrol()
        EntityExporter.SetPoleFlag(DirekOzellikFlag.Ag, PotansPresentCheck.Checked)
        EntityExporter.SetPoleFlag(DirekOzellikFlag.Saha, CheckKonsol.Checked)
        EntityExporter.SetPoleFlag(DirekOzellikFlag.CokluNov, CheckOgKonsol.Checked)
        EntityExporter.SetPoleFlag(DirekOzellikFlag.Kardes, TraversPresentCheck.Checked)
        EntityExporter.SetPoleFlag(DirekOzellikFlag.IsOutput, SectionalizerPresentCheck.Checked)
        EntityExporter.SetPoleFlag(DirekOzellikFlag.ENH_IZOLATOR, StopperCheck.Checked)
        EntityExporter.SetPoleFlag(DirekOzellikFlag.ENH_Direk_Findik, CheckAgHatDurdurucu.Checked)
        EntityExporter.SetPoleFlag(DirekOzellikFlag.SeksiyonerAyri, AutoTipCheck.Checked)
        EntityExporter.SetPoleFlag(DirekOzellikFlag.SeksiyonersizSaha, CheckKafes.Checked)
        ' Both cable box flags are cleared first, so at most one is set afterwards, and both stay
        ' off while CheckMuf is unchecked.
        EntityExporter.SetPoleFlag(DirekOzellikFlag.BesiKutuGONO, False)
        EntityExporter.SetPoleFlag(DirekOzellikFlag.BesiKutuHavadaGONO, False)
        If CheckMuf.Checked Then
            If RadioMufYatay.Checked Then
                ' RadioMufYatay.Checked is always True in this branch, so the flag is set.
                EntityExporter.SetPoleFlag(DirekOzellikFlag.BesiKutuGONO, RadioMufYatay.Checked)
            Else
                ' Here the flag follows RadioMufDikey, so if neither radio button is checked, both
                ' flags stay off.
                EntityExporter.SetPoleFlag(DirekOzellikFlag.BesiKutuHavadaGONO, RadioMufDikey.Checked)
            End If
        End If
        Try
            ' The text is stored after the replace, without numeric parsing. An exception is shown
            ' in a message box, and the remaining fields are still saved.
            classplanlama.KofreGuc = KofreTextGuc.Text.Replace(UiStrings.VirguluNokta(), UiStrings.NoktayiVirgulYap())
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        classplanlama.secilenSembolProp.DirekTipiAdi = LengthCombo.Text

        classplanlama.secilenSembolProp.CBS_ID = TextBoxId.Text
        classplanlama.secilenSembolProp.DurumKodu = StatusCodeCombo.Text
        classplanlama.secilenSembolProp.AydArmaturAci = ComboArmaturAci.Text
        classplanlama.secilenSembolProp.AydKonsolAci = ComboKonsolAci.Text
        ' Short-circuit power and bus are saved only for transformer poles; for other types the
        ' earlier values remain.
        If DirekTipCombo.Text = UiStrings.DirekTip_Trafo() Then
            classplanlama.secilenSembolProp.KisaDevreGucu = TextBoxSk.Text
            classplanlama.secilenSembolProp.KisaDevreBarasi = TextTeias.Text
        End If

        If DirekTipCombo.Text = UiStrings.DirekTip_Ayrik() Or DirekTipCombo.Text = UiStrings.Ayrik() Then
            ' Joins three values with UiStrings.Kardes(): the number Val reads from the material
            ' combo (0 for non-numeric text), the arrangement text, and the index of ComboSisTipi
            ' (-1 when nothing is selected).
            classplanlama.secilenSembolProp.DirekIzolatorType = Val(ComboizolatMalzSol.Text) & UiStrings.Kardes() & ComboIzolatorTertipSol.Text & UiStrings.Kardes() & ComboSisTipi.SelectedIndex
        End If

        ' Both strings are reset before the Select, so types that build neither string leave them
        ' as UiStrings.Bos().
        classplanlama.trafo_salt_str_ana = UiStrings.Bos()

        classplanlama.trafo_salt_str = UiStrings.Bos()

        ' Branches on the symbol's stored general type, not on DirekTipCombo.Text, which the
        ' checks above use.
        Select Case classplanlama.secilenSembolProp.GenelDirekTipi

            Case UiStrings.DirekTip_Pano()

                ' Empty or non-numeric text is read as 0.
                Dim trafo_G As Double = 0
                Double.TryParse(TextPanoTopluGuc.Text.Replace(UiStrings.VirguluNokta(), UiStrings.NoktayiVirgulYap()), trafo_G)
                Dim trafo_D As Double = 0
                Double.TryParse(TextPanoDiversite.Text.Replace(UiStrings.VirguluNokta(), UiStrings.NoktayiVirgulYap()), trafo_D)

                ' A negative load is clamped to 0.
                If trafo_G < 0 Then
                    trafo_G = 0
                End If
                ' Diversity must lie strictly between 0 and 1, and anything else becomes 1,
                ' including the 0 left by a failed parse. For example, 0.8 is kept, while 1.2 and
                ' 0 both become 1.
                If trafo_D <= 0 Or trafo_D >= 1 Then 'devre dışı bırakmıyalım
                    trafo_D = 1
                End If
                classplanlama.secilenSembolProp.TrafoMuhtemelTopluYuk = trafo_G

                classplanlama.secilenSembolProp.TrafoDiversite = trafo_D

            Case UiStrings.Ayrik(), UiStrings.DirekTip_OG(), UiStrings.DirekTip_AG(), UiStrings.DirekTip_Diger()
                ' Builds a single row for the input table: three combo texts and Combobox22's Tag,
                ' joined by Kardes and ended by SatirSonu.
                classplanlama.trafo_salt_str_ana = Combobox22.Text & UiStrings.Kardes() & ComboBox24.Text & UiStrings.Kardes() & ComboBox23.Text & UiStrings.Kardes() & Combobox22.Tag & UiStrings.SatirSonu()

                classplanlama.secilenSembolProp.TrafoSokakCikisi = CheckSokakCikisi.Checked

                Try
                    ' Gathers four parallel lists from panel controls, picked by control name and
                    ' visited in collection order. Position i in each list is taken to describe
                    ' the same output.
                    Dim liste As New List(Of String), tagname As New List(Of String), isim As New List(Of String), tag As New List(Of String)
                    For Each ctrl As Control In PanelCikisKablolari.Controls
                        Select Case ctrl.Name
                            Case UiStrings.ProtectionNo()
                                liste.Add(ctrl.Text)
                                tagname.Add(ctrl.Tag)
                            Case UiStrings.ProtectionAmper()
                                isim.Add(ctrl.Text)
                            Case UiStrings.ProtectionCharc()
                                tag.Add(ctrl.Text)
                            Case Else

                        End Select
                    Next
                    classplanlama.trafo_salt_str = UiStrings.Bos()
                    ' Rows are counted from the ProtectionNo controls. Each row holds number,
                    ' ampere, characteristic and the number control's Tag. If another list is
                    ' shorter, Item(i) throws, the catch shows the message, and trafo_salt_str
                    ' keeps the rows built so far.
                    For i = 0 To liste.Count - 1
                        classplanlama.trafo_salt_str += liste.Item(i) & UiStrings.Kardes() & isim.Item(i) & UiStrings.Kardes() & tag.Item(i) & UiStrings.Kardes() & tagname.Item(i) & UiStrings.SatirSonu()
                    Next
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

                If SecilenSembol IsNot Nothing Then
                    Try
                        ' Missing attributes are added with an empty value before being filled
                        ' below. The ContainsKey checks further down still decide whether a write
                        ' happens.
                        If Not SecilenSembol.Attributes.ContainsKey(UiStrings.ENH_TrafoGirisTablosu()) Then

                            EntityExporter.AddAttributeToEntity(UiStrings.ENH_TrafoGirisTablosu(), UiStrings.Bos(), SecilenSembol)
                        End If
                        If Not SecilenSembol.Attributes.ContainsKey(UiStrings.ENH_TrafoKabloCikis()) Then

                            EntityExporter.AddAttributeToEntity(UiStrings.ENH_TrafoKabloCikis(), UiStrings.Bos(), SecilenSembol)
                        End If
                        ' For the two Findik kinds, the X scale is set equal to the Y scale, so
                        ' the symbol is scaled the same on both axes.
                        If DirekKindCombo.Text = UiStrings.DirekTip_Findik_Nov_1() Or DirekKindCombo.Text = UiStrings.DirekTip_Findik_Nov_2() Then
                            SecilenSembol.Scale.X = SecilenSembol.Scale.Y
                        End If
                        If SecilenSembol.Attributes.ContainsKey(UiStrings.ENH_TrafoGirisTablosu()) Then
                            ' The attribute is read, changed and assigned back into the
                            ' dictionary. If AttributeStructureShort is a value type, the read
                            ' gives a copy, and only the write-back stores the change.
                            Dim bir_sah As AttributeStructureShort = SecilenSembol.Attributes(UiStrings.ENH_TrafoGirisTablosu())
                            bir_sah.DefaultValue = classplanlama.trafo_salt_str_ana
                            SecilenSembol.Attributes(UiStrings.ENH_TrafoGirisTablosu()) = bir_sah
                        End If

                        If SecilenSembol.Attributes.ContainsKey(UiStrings.ENH_TrafoKabloCikis()) Then
                            Dim iki_sah As AttributeStructureShort = SecilenSembol.Attributes(UiStrings.ENH_TrafoKabloCikis())
                            iki_sah.DefaultValue = classplanlama.trafo_salt_str
                            SecilenSembol.Attributes(UiStrings.ENH_TrafoKabloCikis()) = iki_sah
                        End If

                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If


        End Select
    End Sub

    ''' <summary>
    ''' Sets the flag at once and shows the length combo only while a sectionalizer is present.
    ''' </summary>
    Private Sub ToggleSectionerPanel(sender As Object, e As EventArgs) Handles SectionalizerPresentCheck.CheckedChanged
        EntityExporter.SetPoleFlag(DirekOzellikFlag.IsOutput, SectionalizerPresentCheck.Checked)
        If SectionalizerPresentCheck.Checked Then
            ComboSeksiyonerBoyu.Visible = True
        Else
            ComboSeksiyonerBoyu.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Enter sets Var() and Leave sets Yok(). The change handlers below copy values to selected
    ''' rows only while the tag is Var(), so values loaded from code in RefreshEditorsFromSelection
    ''' do not overwrite other rows.
    ''' </summary>
    Private Sub SetFirstFieldTag(sender As Object, e As EventArgs) Handles ComboMalzAdet.Enter
        ComboMalzAdet.Tag = UiStrings.Var()
    End Sub
    Private Sub SetFirstFieldAltTag(sender As Object, e As EventArgs) Handles ComboMalzAdet.Leave
        ComboMalzAdet.Tag = UiStrings.Yok()

    End Sub
    Private Sub SetSecondFieldTag(sender As Object, e As EventArgs) Handles ComboMalzTesisDurumu.Enter
        ComboMalzTesisDurumu.Tag = UiStrings.Var()
    End Sub

    Private Sub SetSecondFieldAltTag(sender As Object, e As EventArgs) Handles ComboMalzTesisDurumu.Leave
        ComboMalzTesisDurumu.Tag = UiStrings.Yok()
    End Sub

    ''' <summary>
    ''' Shows the quantity and installation editors only when a row is selected, and loads them from
    ''' columns 3 and 4 of the first selected row.
    ''' </summary>
    Private Sub RefreshEditorsFromSelection(sender As Object, e As EventArgs) Handles TraversListView.SelectedIndexChanged
        ComboMalzAdet.Visible = False
        ComboMalzTesisDurumu.Visible = False
        LabelAdet.Visible = False
        LabelTesis.Visible = False
        If TraversListView.SelectedItems.Count > 0 Then
            ComboMalzAdet.Visible = True
            ComboMalzTesisDurumu.Visible = True
            LabelAdet.Visible = True
            LabelTesis.Visible = True
            ComboMalzAdet.Text = TraversListView.SelectedItems(0).SubItems(3).Text
            ' Column 4 holds the installation type index; Val turns non-numeric text into 0, which
            ' selects the first entry.
            ComboMalzTesisDurumu.SelectedIndex = CInt(Val(TraversListView.SelectedItems(0).SubItems(4).Text))
        End If
    End Sub

    ''' <summary>
    ''' Writes the quantity to every selected row, not only the first one; exceptions are ignored.
    ''' </summary>
    Private Sub ApplyFieldTextToSelection(sender As Object, e As EventArgs) Handles ComboMalzAdet.SelectedIndexChanged
        Try
            If ComboMalzAdet.Tag = UiStrings.Var() Then
                For Each s As ListViewItem In TraversListView.SelectedItems
                    s.SubItems.Item(3).Text = ComboMalzAdet.Text
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The year and the type below are saved only by their handlers; check_box_durum_kontrol does
    ''' not read these combos.
    ''' </summary>
    Private Sub SaveTransformerYear(sender As Object, e As EventArgs) Handles Comboimalyili.SelectedIndexChanged
        classplanlama.secilenSembolProp.TrafoimalYili = Comboimalyili.Text
    End Sub

    Private Sub SaveTransformerType(sender As Object, e As EventArgs) Handles ComboTrafoCinsi.SelectedIndexChanged
        classplanlama.secilenSembolProp.TrafoCinsi = ComboTrafoCinsi.Text
    End Sub

    ''' <summary>
    ''' Does nothing while islemyapma is set, that is, while gerilimlistdegistir or FillRatingList
    ''' is filling the combos.
    ''' </summary>
    Private Sub OnVoltageSelectionChanged(sender As Object, e As EventArgs) Handles ComboTrafoGerilim.SelectedIndexChanged
        If Not classplanlama.islemyapma Then
            gerilimlistdegistir(ComboTrafoGerilim.Text, ComboTrafoGerilim2.Text)
            classplanlama.islemyapma = False
        End If
    End Sub
    ''' <summary>
    ''' Fills the secondary voltage choices from the primary voltage ger1, sets which groups are
    ''' visible, and stores both voltages in secilenSembolProp. islemyapma stays True for the whole
    ''' run, so the SelectedIndexChanged handlers of both combos skip their work while items and
    ''' indexes change here, and it is reset to False at the end.
    ''' </summary>
    Sub gerilimlistdegistir(ByVal ger1 As String, ByVal ger2 As String)
        classplanlama.islemyapma = True
        TechnicalGroup.Visible = True
        LoadGroup.Visible = False
        LabelSk.Visible = False
        TextBoxSk.Visible = False
        TrafoPowerCombo.Visible = True
        TrafoPowerLabel.Visible = True
        classplanlama.islemyapma = True
        ComboTrafoGerilim2.Items.Clear()
        Select Case ger1
            ' For the two low-voltage values, the technical group and power combo are hidden, the
            ' short-circuit field is shown, and only e154 is offered.
            Case UiStrings.AG_Donmez(), UiStrings.AG_Gerilim()
                ComboTrafoGerilim2.Items.Add(UiStrings.e154())
                ComboTrafoGerilim2.SelectedIndex = 0
                TechnicalGroup.Visible = False
                LoadGroup.Visible = False
                LabelSk.Visible = True
                TextBoxSk.Visible = True
                TrafoPowerCombo.Visible = False
                TrafoPowerLabel.Visible = False
            ' Each primary voltage offers only the secondary values listed under it. A ger1 not
            ' listed here leaves ComboTrafoGerilim2 empty.
            Case UiStrings.e154()
                ComboTrafoGerilim2.Items.Add(UiStrings.e0())
                ComboTrafoGerilim2.Items.Add(UiStrings.Evye())
                ComboTrafoGerilim2.Items.Add(UiStrings.eAU2())
                ComboTrafoGerilim2.Items.Add(UiStrings.eAU1())
                ComboTrafoGerilim2.SelectedIndex = 0
            Case UiStrings.eAU1()
                ComboTrafoGerilim2.Items.Add(UiStrings.e0())
                ComboTrafoGerilim2.Items.Add(UiStrings.Evye())
                ComboTrafoGerilim2.SelectedIndex = 0
            Case UiStrings.eAU2()
                ComboTrafoGerilim2.Items.Add(UiStrings.e0())
                ComboTrafoGerilim2.SelectedIndex = 0
            Case UiStrings.Evye()
                ComboTrafoGerilim2.Items.Add(UiStrings.e0())
                ComboTrafoGerilim2.SelectedIndex = 0
        End Select
        If ger1 = UiStrings.AG_Gerilim() Or ger1 = UiStrings.AG_Donmez() Then
            ' For low voltage, the primary list itself is cut down to the two low-voltage values.
            ComboTrafoGerilim.Items.Clear()
            ComboTrafoGerilim.Items.Add(UiStrings.AG_Donmez())
            ComboTrafoGerilim.Items.Add(UiStrings.AG_Gerilim())
            ComboTrafoGerilim2.Items.Clear()
            ComboTrafoGerilim2.Items.Add(UiStrings.e154())
            ComboTrafoGerilim2.SelectedIndex = 0
        End If
        ' An empty ger1 keeps the combo's current text; otherwise the combo text is set to ger1
        ' before saving.
        If ger1 = UiStrings.Bos() Then
            classplanlama.secilenSembolProp.TrafoGerilim1 = ComboTrafoGerilim.Text
        Else
            ComboTrafoGerilim.Text = ger1
            classplanlama.secilenSembolProp.TrafoGerilim1 = ComboTrafoGerilim.Text
        End If


        If ger2 = UiStrings.Bos() Then
            classplanlama.secilenSembolProp.TrafoGerilim2 = ComboTrafoGerilim2.Text
        Else
            ComboTrafoGerilim2.Text = ger2
            classplanlama.secilenSembolProp.TrafoGerilim2 = ComboTrafoGerilim2.Text
        End If
        ' Val returns a Double, which is converted to Boolean. A text with a nonzero leading
        ' number, such as one starting with 10, is written back into the combo. Text with no
        ' leading digits gives 0 and is skipped.
        If Val(classplanlama.secilenSembolProp.TrafoGerilim1) Then
            ComboTrafoGerilim.Text = classplanlama.secilenSembolProp.TrafoGerilim1
        End If

        ' Sets the secondary text to ger2 again, after the primary text was rewritten above.
        If Not ger2 = UiStrings.Bos() Then

            ComboTrafoGerilim2.Text = ger2

        End If

        classplanlama.islemyapma = False
    End Sub

    Private Sub ClearSelectedSymbol(sender As Object, e As EventArgs) Handles ButtonResetCommand.Click
        ' With no selected symbol, code that checks SecilenSembol IsNot Nothing skips its
        ' attribute writes.
        SecilenSembol = Nothing
        OkButton.Text = UiStrings.SecilenSVBos()
        OkButton.BackColor = Color.FromKnownColor(KnownColor.Control)
    End Sub

    Private Sub RemoveSelectedListItems(sender As Object, e As EventArgs) Handles Button3.Click
        Dim toolsil3 As System.Windows.Forms.ListViewItem
        If TraversListView.SelectedItems.Count > 0 Then
            For Each toolsil3 In TraversListView.SelectedItems
                TraversListView.Items.Remove(toolsil3)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Each time the form is shown or hidden, the first tab is selected and the list's column
    ''' widths are reset to fixed pixel values.
    ''' </summary>
    Private Sub ResetListColumnWidths(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        MainTabControl.SelectedTab = MainTabControl.TabPages.Item(0)
        TraversListView.Columns.Item(0).Width = 90
        TraversListView.Columns.Item(1).Width = 60
        TraversListView.Columns.Item(2).Width = 100
        TraversListView.Columns.Item(3).Width = 30
        TraversListView.Columns.Item(4).Width = 30

    End Sub

    Private Sub SaveRegion(sender As Object, e As EventArgs) Handles ComboBoxBuzYukuBolge.SelectedIndexChanged
        classplanlama.secilenSembolProp.Bolge = ComboBoxBuzYukuBolge.Text
    End Sub
    ''' <summary>
    ''' Saved on every keystroke, and again by check_box_durum_kontrol.
    ''' </summary>
    Private Sub SaveCbsId(sender As Object, e As EventArgs) Handles TextBoxId.TextChanged
        classplanlama.secilenSembolProp.CBS_ID = TextBoxId.Text
    End Sub

    ''' <summary>
    ''' Sets the flag as soon as the box changes; check_box_durum_kontrol sets the same flag again
    ''' from the same box.
    ''' </summary>
    Private Sub ApplyFlag8OnCheck(sender As Object, e As EventArgs) Handles CheckAgHatDurdurucu.CheckedChanged

        Dim str_kutu As Boolean = CheckAgHatDurdurucu.Checked


        EntityExporter.SetPoleFlag(DirekOzellikFlag.ENH_Direk_Findik, str_kutu)

    End Sub
    ''' <summary>
    ''' SelectedItem is Nothing when no entry is selected, and that is what gets stored.
    ''' </summary>
    Private Sub SaveSectionerLength(sender As Object, e As EventArgs) Handles ComboSeksiyonerBoyu.SelectedIndexChanged
        classplanlama.secilenSembolProp.DirekSeksiyonerBoyu = ComboSeksiyonerBoyu.SelectedItem
    End Sub
    ''' <summary>
    ''' After the length is stored, PotansTipiYaz recomputes the label from the new value.
    ''' </summary>
    Private Sub SavePotansLengthAndRefresh(sender As Object, e As EventArgs) Handles ComboPotansBoyu.SelectedIndexChanged
        classplanlama.secilenSembolProp.DirekPotansBoyu = ComboPotansBoyu.SelectedItem
        PotansTipiYaz()

    End Sub

    Sub PotansTipiYaz()

        Try
            ' GetPotansYuk returns a "|"-separated string, and the label shows the first part with
            ' the second in parentheses, so "A|B" displays A(B) using the two parenthesis strings.
            ' If there are fewer than two parts, or the call throws, the label keeps its old text.
            Dim tuple_trav As String = Direk_travers_tipleri.GetPotansYuk(classplanlama.secilenSembolProp, SecilenSembol)
            Label28.Text = String.Concat(tuple_trav.Split("|")(0), UiStrings.Parantezac(), tuple_trav.Split("|")(1), UiStrings.ParantezKapa())
        Catch ex As Exception
        End Try

    End Sub
    Private Sub SaveEnhIsolatorType(sender As Object, e As EventArgs) Handles ComboIzolatorTertipSol.SelectedIndexChanged
        ' Saved only while a symbol is selected.
        If SecilenSembol IsNot Nothing Then
            classplanlama.secilenSembolProp.ENH_DIREK_IZOLATOR_TIP_SOL = ComboIzolatorTertipSol.SelectedItem
        End If
    End Sub
    Private Sub ShowTemplateDialog(sender As Object, e As EventArgs) Handles ButtonTemplate.Click

        ' The dialog is modal and is disposed once it closes.
        Dim malzuy As New FormTemplateletken With {.StartPosition = FormStartPosition.CenterParent}

        malzuy.ShowDialog()
        malzuy.Dispose()
    End Sub
    ''' <summary>
    ''' Copy: the selected rows replace any earlier copy in classplanlama.secilenMalzemeList. The
    ''' stored entries are the list's own items, not clones.
    ''' </summary>
    Private Sub CollectSelectedMaterials(sender As Object, e As EventArgs) Handles Button1.Click
        classplanlama.secilenMalzemeList.Clear()

        If TraversListView.SelectedItems.Count > 0 Then
            For Each kopy As ListViewItem In TraversListView.SelectedItems

                classplanlama.secilenMalzemeList.Add(kopy)

            Next
        End If
    End Sub

    ''' <summary>
    ''' Paste: each stored row is cloned, and its id gets exactly one NoktaliVirgul prefix, because
    ''' existing ones are removed first. A failure skips only that row.
    ''' </summary>
    Private Sub AddMaterialsToList(sender As Object, e As EventArgs) Handles Button2.Click


        For Each yedeksonra As ListViewItem In classplanlama.secilenMalzemeList
            Try
                Dim yeni As ListViewItem = DirectCast(yedeksonra.Clone(), ListViewItem)
                yeni.SubItems.Item(0).Text = yeni.SubItems.Item(0).Text.Replace(UiStrings.NoktaliVirgul(), UiStrings.Bos())
                yeni.SubItems.Item(0).Text = UiStrings.NoktaliVirgul() & yeni.SubItems.Item(0).Text
                ' A copy of the stored item is added, so rows still in the list can be pasted and
                ' keep their own text.
                TraversListView.Items.Add(yeni)
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' The AciOrtay flag is set only here; check_box_durum_kontrol does not touch it.
    ''' </summary>
    Private Sub ApplyFlag2048OnCheck(sender As Object, e As EventArgs) Handles CheckAciOrtay.CheckedChanged
        EntityExporter.SetPoleFlag(DirekOzellikFlag.AciOrtay, CheckAciOrtay.Checked)
    End Sub
    ''' <summary>
    ''' Saves the secondary voltage with the replace applied. For transformer poles with primary
    ''' e154 and one of the three listed secondaries, it refills the power list with fixed ratings
    ''' from 500 to 40000. islemyapma blocks gerilimlistdegistir from re-entering, and is cleared at
    ''' the end.
    ''' </summary>
    Private Sub FillRatingList(sender As Object, e As EventArgs) Handles ComboTrafoGerilim2.SelectedIndexChanged
        If Not classplanlama.islemyapma Then
            classplanlama.secilenSembolProp.TrafoGerilim2 = ComboTrafoGerilim2.Text.Replace(UiStrings.VirguluNokta(), UiStrings.NoktayiVirgulYap())
            classplanlama.islemyapma = True
            Select Case DirekTipCombo.Text
                Case UiStrings.DirekTip_Trafo()
                    Dim ger1 As String = ComboTrafoGerilim.Text
                    Select Case ger1
                        Case UiStrings.e154()
                            Dim ger2 As String = ComboTrafoGerilim2.Text
                            Select Case ger2
                                Case UiStrings.eAU1(), UiStrings.eAU2(), UiStrings.Evye()
                                    TrafoPowerCombo.Items.Clear()
                                    TrafoPowerCombo.Items.Add(500)
                                    TrafoPowerCombo.Items.Add(630)
                                    TrafoPowerCombo.Items.Add(800)
                                    TrafoPowerCombo.Items.Add(1000)
                                    TrafoPowerCombo.Items.Add(1250)
                                    TrafoPowerCombo.Items.Add(1600)
                                    TrafoPowerCombo.Items.Add(2000)
                                    TrafoPowerCombo.Items.Add(2500)
                                    TrafoPowerCombo.Items.Add(3150)
                                    TrafoPowerCombo.Items.Add(4000)
                                    TrafoPowerCombo.Items.Add(5000)
                                    TrafoPowerCombo.Items.Add(6300)
                                    TrafoPowerCombo.Items.Add(8000)
                                    TrafoPowerCombo.Items.Add(10000)
                                    TrafoPowerCombo.Items.Add(12500)
                                    TrafoPowerCombo.Items.Add(16000)
                                    TrafoPowerCombo.Items.Add(20000)
                                    TrafoPowerCombo.Items.Add(25000)
                                    TrafoPowerCombo.Items.Add(31500)
                                    TrafoPowerCombo.Items.Add(40000)
                            End Select
                    End Select

                ' Ayrik poles get no power list changes.
                Case UiStrings.Ayrik()

            End Select
            classplanlama.islemyapma = False
        End If

    End Sub
    Private Sub SaveExtraCableAllowance(sender As Object, e As EventArgs) Handles TextKabloPayi.TextChanged
        ' Val reads the leading number, so non-numeric text stores 0.
        classplanlama.secilenSembolProp.DirekEkstraKabloPayi = Val(TextKabloPayi.Text)
    End Sub

    ''' <summary>
    ''' Sets the flag immediately; check_box_durum_kontrol sets the same flag again from CheckKafes.
    ''' </summary>
    Private Sub ApplyFlag4096OnCheck(sender As Object, e As EventArgs) Handles CheckKafes.CheckedChanged
        Dim sahasiz As Boolean = CheckKafes.Checked
        EntityExporter.SetPoleFlag(DirekOzellikFlag.SeksiyonersizSaha, sahasiz)

    End Sub

    Private Sub TriggerFirstAction(sender As Object, e As EventArgs) Handles KopyalaToolStripMenuItem.Click
        CopySelectedItems()
    End Sub

    Private Sub TriggerSecondAction(sender As Object, e As EventArgs) Handles YapistirToolStripMenuItem.Click
        PasteItems()
    End Sub

    Private Sub TriggerThirdAction(sender As Object, e As EventArgs) Handles SilToolStripMenuItem.Click
        DeleteSelectedItems()
    End Sub

    Private Sub ShowContextMenuOnRightClick(sender As Object, e As MouseEventArgs) Handles TraversListView.MouseUp
        If e.Button = MouseButtons.Right Then
            ' The menu opens at the mouse point, relative to the control that raised the event.
            ContextMenuStrip1.Show(DirectCast(sender, Control), e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Opens the material dialog in update mode for the first selected row. The dialog leaves its
    ''' results in classplanlama.MalzemeAttributeList, and only the first entry is used to rebuild
    ''' the row.
    ''' </summary>
    Private Sub AddSelectedItemFromDialog(sender As Object, e As MouseEventArgs) Handles TraversListView.MouseDoubleClick
        If TraversListView.SelectedItems.Count > 0 Then
            ' The item code is the part of column 1 before the first "-".
            Dim malzeme As String = TraversListView.SelectedItems(0).SubItems(1).Text.Split("-")(0)
            If malzeme.Contains(UiStrings.rektifiye_ref()) Then
                ' For codes containing rektifiye_ref, the third dot-separated part is rounded down
                ' to a multiple of 100: 250 gives Floor(2.5) = 2, so 200. The code is then rebuilt
                ' from the first two parts and the rounded value. The code must have at least
                ' three dot-separated parts.
                Dim yuvarla As Integer = Math.Round(Math.Floor(malzeme.Split(".")(2) / 100), 0) * 100
                malzeme = malzeme.Split(".")(0) & UiStrings.VirguluNokta() & malzeme.Split(".")(1) & UiStrings.VirguluNokta() & yuvarla
                If malzeme = UiStrings.AP_LED_3_sont() Then
                    malzeme = UiStrings.iptal()
                End If
            End If


            Dim kimlik As String = TraversListView.SelectedItems(0).SubItems(0).Text
            ' Removes one leading NoktaliVirgul from the id, because the new row adds it back.
            If Strings.Left(kimlik, 1) = UiStrings.NoktaliVirgul() Then
                kimlik = Strings.Right(kimlik, kimlik.Length - 1)
            End If
            ' Quantity and installation type are read before the dialog opens, so they carry over
            ' into the rebuilt row.
            Dim adet As Double = TraversListView.SelectedItems(0).SubItems(3).Text
            Dim tesisat_tip As ObjLib.HesaplaTipi = TraversListView.SelectedItems(0).SubItems(4).Text
            ' Cleared so that only what the dialog adds is read afterwards.
            classplanlama.MalzemeAttributeList.Clear()

            Dim secilen_malzeme As New Formiletken With {.secilenpozno = malzeme,
                                                         .secilenpozadi = TraversListView.SelectedItems(0).SubItems(1).Text,
                                                         .tesistipi = tesisat_tip}
            secilen_malzeme.ButtonOk.Enabled = False
            secilen_malzeme.ButtonGuncelle.Enabled = True
            secilen_malzeme.ButtonListeyeEkle.Enabled = False
            secilen_malzeme.ShowDialog()
            secilen_malzeme.Dispose()

            Dim yaners As String = UiStrings.Bos()
            ' Only the first entry is taken; the loop exits after it.
            For Each malzeme_bellekten_yaz As String In classplanlama.MalzemeAttributeList
                Dim bol() As String = malzeme_bellekten_yaz.Split("|")
                yaners = malzeme_bellekten_yaz
                Exit For
            Next
            ' If the dialog added nothing, the selected row is left unchanged.
            If Not yaners = UiStrings.Bos() Then
                TraversListView.Items.Remove(TraversListView.SelectedItems.Item(0))
                Dim kim As New ListViewItem
                kim.Text = UiStrings.NoktaliVirgul() & kimlik
                ' The code is the part before the first "|"; the name is the second "|" part, cut
                ' at its first ";".
                Dim ipil As String = yaners.Split("|")(0)
                Dim name As String = yaners.Split("|")(1).Split(";")(0)
                Dim adedi As Double = adet

                kim.SubItems.Add(ipil)
                kim.SubItems.Add(name)
                kim.SubItems.Add(adedi)
                kim.SubItems.Add(tesisat_tip)
                Dim toplam As Double = adedi

                Dim egeri As ListViewItem = Nothing

                ' Merges the edited row into an existing row with the same id, code and name. For
                ' example, an existing quantity of 2 plus an edited 3 gives 5. Column 4 is also
                ' compared, so rows with different installation types stay separate.
                For Each kay As ListViewItem In TraversListView.Items
                    If kay.Text = kim.Text And kay.SubItems.Item(1).Text = kim.SubItems.Item(1).Text And kay.SubItems.Item(2).Text = kim.SubItems.Item(2).Text And kay.SubItems.Item(4).Text = kim.SubItems.Item(4).Text Then


                        toplam += kay.SubItems.Item(3).Text
                        kay.SubItems.Item(3).Text = toplam
                        egeri = kay

                        Exit For
                    End If
                Next
                ' Only an edited row with no match is added as a new row; a matched row is
                ' absorbed into the existing one.
                If egeri Is Nothing Then
                    TraversListView.Items.Add(kim)
                End If
                classplanlama.MalzemeAttributeList.Clear()


            End If
        End If
    End Sub

    ''' <summary>
    ''' The form is hidden rather than closed, so the instance and its control values remain for the
    ''' next time it is shown.
    ''' </summary>
    Private Sub HideForm(sender As Object, e As EventArgs) Handles CancelButton.Click
        Me.Hide()
    End Sub
    Private Sub ResizePanelByCheck(sender As Object, e As EventArgs) Handles CheckMuf.CheckedChanged
        ' Only the group's height changes. The radio buttons keep their state, and
        ' check_box_durum_kontrol reads them only while CheckMuf is checked.
        If CheckMuf.Checked Then
            GroupMuf.Height = 90
        Else
            GroupMuf.Height = 39
        End If
    End Sub
    Private Sub SaveExtraPotansLoad(sender As Object, e As EventArgs) Handles ComboPotansIlaveYuk.SelectedIndexChanged

        classplanlama.secilenSembolProp.DirekPotansilaveyuk = Val(ComboPotansIlaveYuk.Text)

    End Sub

    ''' <summary>
    ''' Writes the installation index to column 4 of each selected row, but only while the Tag shows
    ''' the user is in the field; exceptions are ignored.
    ''' </summary>
    Private Sub ApplySecondIndexToSelection(sender As Object, e As EventArgs) Handles ComboMalzTesisDurumu.SelectedIndexChanged
        Try
            If ComboMalzTesisDurumu.Tag = UiStrings.Var() Then
                For Each s As ListViewItem In TraversListView.SelectedItems
                    s.SubItems.Item(4).Text = ComboMalzTesisDurumu.SelectedIndex
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' TextChanged also fires on typing, not only when a list entry is picked, so typed quantities
    ''' reach the selected rows too.
    ''' </summary>
    Private Sub ApplyFieldTextOnChange(sender As Object, e As EventArgs) Handles ComboMalzAdet.TextChanged
        Try
            If ComboMalzAdet.Tag = UiStrings.Var() Then
                For Each s As ListViewItem In TraversListView.SelectedItems
                    s.SubItems.Item(3).Text = ComboMalzAdet.Text
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The same value is saved again by check_box_durum_kontrol.
    ''' </summary>
    Private Sub SaveConsoleAngle(sender As Object, e As EventArgs) Handles ComboKonsolAci.SelectedIndexChanged
        classplanlama.secilenSembolProp.AydKonsolAci = ComboKonsolAci.Text

    End Sub

End Class
End Namespace
