' Event handlers and helpers for the pole properties form. They fill LengthCombo with pole type or
' length choices for the selected pole kind, and copy edits from many controls into the shared
' secilenSembolProp object. When a transformer power is picked, they set the fuse rating and
' default Pk, Uk and Ur values from lookup tables. They also switch pole feature flags either on
' secilenSembolProp.DirekFlag or through App.Symbols.EntityExporter.SetPoleFlag.
' OnDirekTipiChanged reads the islemyapma field, and tr_sigorta_sec_guce_gore runs from
' OnTrafoPowerChanged before the table lookup.
Imports Localization
Imports ObjLib

Namespace Planlama
Partial Public Class DirekProperty
    Inherits Form

    ''' <summary>
    ''' Builds the LengthCombo choices from the text in DirekKindCombo. Items are only appended and
    ''' the list is never cleared here, so whatever LengthCombo held before the call is kept. A kind
    ''' that matches no case adds nothing.
    ''' </summary>
    Private Sub FillDirekOptions()

        Dim direkTipiAdi As String = DirekKindCombo.Text

        Select Case direkTipiAdi
            Case UiStrings.PoleKindSeries()
                GroupMuf.Visible = True

                ' GroupMuf is only shown for this kind. Its height is 90 when CheckMuf is checked,
                ' so the extra options fit, and 39 when unchecked.
                If CheckMuf.Checked Then
                    GroupMuf.Height = 90
                Else
                    GroupMuf.Height = 39
                End If

                ' Each i from 10 to 25 is matched against the case labels below, and each label
                ' sets a band of lengths for that i. An i that matches no label adds nothing.
                ' Entries read i & separator & m / 100; for example i = 10 and m = 250 give "10" &
                ' separator & "2.5", and m = 400 gives "4", because the Double result has no
                ' decimals.
                For i = 10 To 25

                    Select Case i

                        Case 9
                            For m = 150 To 350 Step 50
                                LengthCombo.Items.Add(UiStrings.LengthPrefix() & m / 100)
                            Next

                            For m = 400 To 3500 Step 100
                                LengthCombo.Items.Add(UiStrings.LengthPrefix() & m / 100)
                            Next

                        ' Adds 2, 2.5, 3 and 3.5, then whole values from 4 to 35, which is 36
                        ' entries per i.
                        Case 10, 11
                            For m = 200 To 350 Step 50
                                LengthCombo.Items.Add(i & UiStrings.LengthSeparator() & m / 100)
                            Next

                            For m = 400 To 3500 Step 100
                                LengthCombo.Items.Add(i & UiStrings.LengthSeparator() & m / 100)
                            Next


                        ' Same ranges as for 10 and 11: 2 to 3.5 in halves, then 4 to 35.
                        Case UiStrings.HeightCase1(), UiStrings.HeightCase2(), UiStrings.HeightCase3()
                            For m = 200 To 350 Step 50
                                LengthCombo.Items.Add(i & UiStrings.LengthSeparator() & m / 100)
                            Next

                            For m = 400 To 3500 Step 100
                                LengthCombo.Items.Add(i & UiStrings.LengthSeparator() & m / 100)
                            Next


                        ' The upper whole value drops to 33.
                        Case UiStrings.HeightCase4(), UiStrings.HeightCase5()
                            For m = 200 To 350 Step 50
                                LengthCombo.Items.Add(i & UiStrings.LengthSeparator() & m / 100)
                            Next

                            For m = 400 To 3300 Step 100
                                LengthCombo.Items.Add(i & UiStrings.LengthSeparator() & m / 100)
                            Next


                        ' The half steps start at 3, and whole values end at 30.
                        Case UiStrings.HeightCase6(), UiStrings.HeightCase7()
                            For m = 300 To 350 Step 50
                                LengthCombo.Items.Add(i & UiStrings.LengthSeparator() & m / 100)
                            Next

                            For m = 400 To 3000 Step 100
                                LengthCombo.Items.Add(i & UiStrings.LengthSeparator() & m / 100)
                            Next


                        ' 3 and 3.5, then 4 to 26.
                        Case UiStrings.HeightCase8()
                            For m = 300 To 350 Step 50
                                LengthCombo.Items.Add(i & UiStrings.LengthSeparator() & m / 100)
                            Next

                            For m = 400 To 2600 Step 100
                                LengthCombo.Items.Add(i & UiStrings.LengthSeparator() & m / 100)
                            Next


                        ' No half steps: whole values 4 to 26 only.
                        Case UiStrings.HeightCase9(), UiStrings.HeightCase10()
                            For m = 400 To 2600 Step 100
                                LengthCombo.Items.Add(i & UiStrings.LengthSeparator() & m / 100)
                            Next


                        ' Whole values 6 to 25 only.
                        Case UiStrings.HeightCase11(), UiStrings.HeightCase12(), UiStrings.HeightCase13(), UiStrings.HeightCase14()
                            For m = 600 To 2500 Step 100
                                LengthCombo.Items.Add(i & UiStrings.LengthSeparator() & m / 100)
                            Next

                    End Select

                Next
            ' Lattice kind A lists catalog names from DemirdirekTipleriCollection instead of
            ' computed lengths. The Items.Contains check keeps each ADI only once, even when
            ' several catalog rows share a name.
            Case UiStrings.PoleKindLatticeA()
                If DirekTipCombo.Text = UiStrings.TipFirst() Then
                    For Each direkTipi In Direk_travers_tipleri.DemirdirekTipleriCollection
                        ' A row whose Bolge is 0 is listed whatever the region combo shows.
                        ' Otherwise Bolge must equal the selected region text. Or evaluates both
                        ' sides.
                        If direkTipi.Bolge = 0 Or direkTipi.Bolge = ComboBoxBuzYukuBolge.Text Then
                            If direkTipi.Gerilim = UiStrings.TipFirst() And direkTipi.Tipi = UiStrings.PoleKindLatticeA() Then
                                If direkTipi.poz.Contains(UiStrings.PositionCodeA()) Then
                                    If Not LengthCombo.Items.Contains(direkTipi.ADI) Then
                                        LengthCombo.Items.Add(direkTipi.ADI)
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
                ' Uses the same catalog filter as the branch above. Names containing ExcludedNameA
                ' or ExcludedNameB are left out here as well.
                If DirekTipCombo.Text = UiStrings.TipSecond() Then
                    For Each direkTipi In Direk_travers_tipleri.DemirdirekTipleriCollection
                        If direkTipi.Bolge = 0 Or direkTipi.Bolge = ComboBoxBuzYukuBolge.Text Then
                            If direkTipi.Gerilim = UiStrings.TipFirst() And direkTipi.Tipi = UiStrings.PoleKindLatticeA() Then
                                If direkTipi.poz.Contains(UiStrings.PositionCodeA()) Then
                                    If Not LengthCombo.Items.Contains(direkTipi.ADI) And Not direkTipi.ADI.Contains(UiStrings.ExcludedNameA()) And Not direkTipi.ADI.Contains(UiStrings.ExcludedNameB()) Then
                                        LengthCombo.Items.Add(direkTipi.ADI)
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            ' Lattice kind B accepts rows whose poz has either position code. The ADI must contain
            ' RequiredNamePart.
            Case UiStrings.PoleKindLatticeB()
                If DirekTipCombo.Text = UiStrings.TipFirst() Then
                    For Each direkTipi In Direk_travers_tipleri.DemirdirekTipleriCollection
                        If direkTipi.Bolge = 0 Or direkTipi.Bolge = ComboBoxBuzYukuBolge.Text Then
                            If direkTipi.Gerilim = UiStrings.TipFirst() And direkTipi.Tipi = UiStrings.PoleKindLatticeB() Then
                                If direkTipi.poz.Contains(UiStrings.PositionCodeA()) Or direkTipi.poz.Contains(UiStrings.PositionCodeB()) Then
                                    If Not LengthCombo.Items.Contains(direkTipi.ADI) And direkTipi.ADI.Contains(UiStrings.RequiredNamePart()) Then
                                        LengthCombo.Items.Add(direkTipi.ADI)
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If

                ' This branch narrows to PositionCodeB only, still requires RequiredNamePart, and
                ' drops names with either excluded part.
                If DirekTipCombo.Text = UiStrings.TipSecond() Then
                    For Each direkTipi In Direk_travers_tipleri.DemirdirekTipleriCollection
                        If direkTipi.Bolge = 0 Or direkTipi.Bolge = ComboBoxBuzYukuBolge.Text Then
                            If direkTipi.Gerilim = UiStrings.TipFirst() And direkTipi.Tipi = UiStrings.PoleKindLatticeB() Then
                                If direkTipi.poz.Contains(UiStrings.PositionCodeB()) Then
                                    If Not LengthCombo.Items.Contains(direkTipi.ADI) And direkTipi.ADI.Contains(UiStrings.RequiredNamePart()) And Not direkTipi.ADI.Contains(UiStrings.ExcludedNameA()) And Not direkTipi.ADI.Contains(UiStrings.ExcludedNameB()) Then
                                        LengthCombo.Items.Add(direkTipi.ADI)
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            ' Appends the line type arrays in this fixed order. There is no Contains check, so a
            ' name found in two arrays is listed twice.
            Case UiStrings.PoleKindLineTypes()
                LengthCombo.Items.AddRange(Direk_travers_tipleri.enh_swl_zincir)
                LengthCombo.Items.AddRange(Direk_travers_tipleri.enh_raven)
                LengthCombo.Items.AddRange(Direk_travers_tipleri.enh_pigeon)
                LengthCombo.Items.AddRange(Direk_travers_tipleri.enh_pigeon_2_devre)
                LengthCombo.Items.AddRange(Direk_travers_tipleri.enh_pigeon_6_devre)
                LengthCombo.Items.AddRange(Direk_travers_tipleri.enh_pigeon_4_devre)
                LengthCombo.Items.AddRange(Direk_travers_tipleri.enh_266_477)
                LengthCombo.Items.AddRange(Direk_travers_tipleri.enh_477_4devre_3_0_ilaveli)
                LengthCombo.Items.AddRange(Direk_travers_tipleri.enh_477_4devre)
                LengthCombo.Items.AddRange(Direk_travers_tipleri.enh_swl)
            ' Thirty fixed pole type names, added in order.
            Case UiStrings.PoleKindFixedList()
                LengthCombo.Items.AddRange(New Object() {
                                                           UiStrings.FixedPoleType01(),
                                                           UiStrings.FixedPoleType02(),
                                                           UiStrings.FixedPoleType03(),
                                                           UiStrings.FixedPoleType04(),
                                                           UiStrings.FixedPoleType05(),
                                                           UiStrings.FixedPoleType06(),
                                                           UiStrings.FixedPoleType07(),
                                                           UiStrings.FixedPoleType08(),
                                                           UiStrings.FixedPoleType09(),
                                                           UiStrings.FixedPoleType10(),
                                                           UiStrings.FixedPoleType11(),
                                                           UiStrings.FixedPoleType12(),
                                                           UiStrings.FixedPoleType13(),
                                                           UiStrings.FixedPoleType14(),
                                                           UiStrings.FixedPoleType15(),
                                                           UiStrings.FixedPoleType16(),
                                                           UiStrings.FixedPoleType17(),
                                                           UiStrings.FixedPoleType18(),
                                                           UiStrings.FixedPoleType19(),
                                                           UiStrings.FixedPoleType20(),
                                                           UiStrings.FixedPoleType21(),
                                                           UiStrings.FixedPoleType22(),
                                                           UiStrings.FixedPoleType23(),
                                                           UiStrings.FixedPoleType24(),
                                                           UiStrings.FixedPoleType25(),
                                                           UiStrings.FixedPoleType26(),
                                                           UiStrings.FixedPoleType27(),
                                                           UiStrings.FixedPoleType28(),
                                                           UiStrings.FixedPoleType29(),
                                                           UiStrings.FixedPoleType30()
                                                           })
        End Select

    End Sub

    ''' <summary>
    ''' Shows the check state as an image with a red border when checked and a borderless image when
    ''' unchecked. It then keeps bit 512 of DirekFlag in step with the check.
    ''' </summary>
    Private Sub OnDirekFlagChanged(sender As Object, e As EventArgs) Handles AutoTipCheck.CheckedChanged
        If AutoTipCheck.Checked Then
            AutoTipCheck.Image = App.Symbols.ResourceAccessor.Image073()
            AutoTipCheck.ImageAlign = ContentAlignment.MiddleCenter
            AutoTipCheck.BackColor = Color.White
            AutoTipCheck.FlatAppearance.BorderSize = 1
            AutoTipCheck.FlatAppearance.BorderColor = Color.Red
        Else
            AutoTipCheck.Image = App.Symbols.ResourceAccessor.Image139()
            AutoTipCheck.ImageAlign = ContentAlignment.MiddleCenter
            AutoTipCheck.BackColor = Color.White
            AutoTipCheck.FlatAppearance.BorderSize = 0
            AutoTipCheck.FlatAppearance.BorderColor = Color.White

        End If

        If AutoTipCheck.Checked Then
            ' The flag is changed by arithmetic, so the HasFlag guard matters. Starting from 3,
            ' adding gives 515. Adding again to 515 would give 1027, which clears 512 and sets
            ' 1024 instead.
            If Not secilenSembolProp.DirekFlag.HasFlag(CType(512, DirekOzellikFlag)) Then
                secilenSembolProp.DirekFlag += CType(512, DirekOzellikFlag)
            End If
        Else
            ' Subtracts only when the bit is set. Subtracting from a value without bit 512 would
            ' borrow from other bits or turn negative.
            If secilenSembolProp.DirekFlag.HasFlag(CType(512, DirekOzellikFlag)) Then
                secilenSembolProp.DirekFlag -= CType(512, DirekOzellikFlag)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copied on every keystroke, so secilenSembolProp always holds the box's current text.
    ''' </summary>
    Private Sub OnDirekNoChanged(sender As Object, e As EventArgs) Handles DirekNoTextBox.TextChanged

        secilenSembolProp.DirekNo = DirekNoTextBox.Text

    End Sub

    ''' <summary>
    ''' Stores the selected pole type name and decides whether OkButton may be used. It also shows a
    ''' picture for names that contain one of the picture keys.
    ''' </summary>
    Private Sub OnDirekTipiChanged(sender As Object, e As EventArgs) Handles LengthCombo.SelectedIndexChanged

        secilenSembolProp.DirekTipiAdi = LengthCombo.Text

        OkButton.Enabled = True

        ' For TipThird, an empty entry or one starting with MarkerChar keeps the list open so
        ' another entry can be picked. The index is saved and put back around opening the list, so
        ' the selection stays on the same entry. This is skipped while islemyapma is True.
        If DirekTipCombo.Text = UiStrings.TipThird() And islemyapma = False Then
            If LengthCombo.Text = UiStrings.EmptyText() Or Strings.Left(LengthCombo.Text, 1) = UiStrings.MarkerChar() Then
                Dim seciliIndex As Integer = LengthCombo.SelectedIndex
                LengthCombo.DroppedDown = True
                LengthCombo.SelectedIndex = seciliIndex


            End If
        End If

        ' This check does not depend on islemyapma. Such entries always leave OkButton disabled,
        ' overriding the enable above.
        If DirekTipCombo.Text = UiStrings.TipThird() AndAlso (LengthCombo.Text = UiStrings.EmptyText() Or Strings.Left(LengthCombo.Text, 1) = UiStrings.MarkerChar()) Then
            OkButton.Enabled = False
        End If

        ' The picture is reset first, so a name with no key leaves it hidden.
        PicturePano.Visible = False
        PicturePano.Height = 70
        PicturePano.BackgroundImage = Nothing

        ' The keys are tested in order and the first match wins. A name containing both
        ' PictureKey1 and PictureKey2 gets Image131.
        If LengthCombo.Text.Contains(UiStrings.PictureKey1()) Then
            PicturePano.SizeMode = PictureBoxSizeMode.StretchImage
            PicturePano.Image = App.Symbols.ResourceAccessor.Image131()
            PicturePano.Visible = True

        ElseIf LengthCombo.Text.Contains(UiStrings.PictureKey2()) Then
            PicturePano.SizeMode = PictureBoxSizeMode.StretchImage
            PicturePano.Image = App.Symbols.ResourceAccessor.Image132()
            PicturePano.Visible = True

        ElseIf LengthCombo.Text.Contains(UiStrings.PictureKey3()) Then
            PicturePano.SizeMode = PictureBoxSizeMode.StretchImage
            PicturePano.Image = App.Symbols.ResourceAccessor.Image133()
            PicturePano.Visible = True
        ElseIf LengthCombo.Text.Contains(UiStrings.PictureKey4()) Then
            PicturePano.SizeMode = PictureBoxSizeMode.StretchImage
            PicturePano.Image = App.Symbols.ResourceAccessor.Image134()
            PicturePano.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Reads a UTF-8 text file into rows of tab-separated fields. Blank lines and rows whose first
    ''' field equals SkipRowMarker are dropped. A missing file shows a message box and returns an
    ''' empty list. Any exception is swallowed and the rows read so far are returned.
    ''' </summary>
    Private Function ReadTextRows(ByVal dosyaAdi As String) As List(Of String())

        Dim kayitlar As New List(Of String())

        Try
            If System.IO.File.Exists(dosyaAdi) Then
                Dim okuyucu As IO.StreamReader

                okuyucu = My.Computer.FileSystem.OpenTextFileReader(dosyaAdi, System.Text.Encoding.UTF8)

                Do While okuyucu.Peek >= 0
                    ' Trimmed on both sides before the empty test, so a line of spaces counts as
                    ' blank.
                    Dim satir As String = Trim(okuyucu.ReadLine).Trim
                    If satir <> UiStrings.EmptyText() Then
                        ' For example "A", tab, "B" gives {"A", "B"}. Split always returns at
                        ' least one element, so index 0 below exists.
                        Dim okunanSatir() As String = satir.Split(vbTab)

                        If okunanSatir(0) <> UiStrings.SkipRowMarker() Then
                            kayitlar.Add(okunanSatir)
                        End If
                    End If
                Loop

                okuyucu.Close()
            Else
                MsgBox(dosyaAdi & UiStrings.FileNotFoundMessage())
            End If

        Catch ex As Exception
        End Try

        Return kayitlar

    End Function

    ''' <summary>
    ''' Sets or clears the PotansCBSEkle pole flag from the check box, then calls PotansTipiYaz
    ''' after the flag has changed.
    ''' </summary>
    Private Sub OnFlag4Changed(sender As Object, e As EventArgs) Handles StopperCheck.CheckedChanged

        App.Symbols.EntityExporter.SetPoleFlag(DirekOzellikFlag.PotansCBSEkle, StopperCheck.Checked)

        PotansTipiYaz()

    End Sub

    Private Sub OnTesisDurumuChanged(sender As Object, e As EventArgs) Handles FacilityCombo.SelectedIndexChanged

        ' Stores the index, not the text, so it depends on the item order of FacilityCombo.
        secilenSembolProp.TesisDurumu = FacilityCombo.SelectedIndex
    End Sub

    Private Sub OnDurumKoduChanged(sender As Object, e As EventArgs) Handles StatusCodeCombo.SelectedIndexChanged

        secilenSembolProp.DurumKodu = StatusCodeCombo.Text

    End Sub

    Private Sub OnMulkiyetChanged(sender As Object, e As EventArgs) Handles OwnershipCombo.SelectedIndexChanged

        secilenSembolProp.Mulkiyet = OwnershipCombo.Text
    End Sub

    Private Sub NoOpEventHandler(sender As Object, e As EventArgs) Handles RadioMufYatay.CheckedChanged

    End Sub

    Private Sub NoOpEventHandler2(sender As Object, e As EventArgs) Handles RadioMufDikey.CheckedChanged

    End Sub

    ''' <summary>
    ''' Stores the power and toggles the transformer controls. It then sets the fuse rating and
    ''' fills Pk, Uk and Ur from the table row for this power.
    ''' </summary>
    Private Sub OnTrafoPowerChanged(sender As Object, e As EventArgs) Handles TrafoPowerCombo.SelectedIndexChanged

        secilenSembolProp.TrafoGucu = TrafoPowerCombo.Text

        Dim nominalGuc As Double = secilenSembolProp.TrafoGucu

        ' The default number text means no transformer. All transformer controls are hidden and
        ' nothing else runs.
        If TrafoPowerCombo.Text = UiStrings.DefaultNumberText() Then

            TechnicalGroup.Visible = False
            LoadGroup.Visible = False
            Label15.Visible = False
            Label5.Visible = False
            ComboTrafoGerilim.Visible = False
            ComboTrafoGerilim2.Visible = False

            Exit Sub

        End If

        Label15.Visible = True
        Label5.Visible = True
        ComboTrafoGerilim.Visible = True
        ComboTrafoGerilim2.Visible = True

        ' The two NoVariationPower values keep the technical and load groups hidden. Every other
        ' power shows them.
        If Not (TrafoPowerCombo.Text = UiStrings.NoVariationPower1() Or TrafoPowerCombo.Text = UiStrings.NoVariationPower2()) Then
            TechnicalGroup.Visible = True
            LoadGroup.Visible = True
        End If

        ' Runs before the table lookup so ComboBox24 is updated even on the early exit below.
        tr_sigorta_sec_guce_gore()

        ComboBox23.Text = UiStrings.HeightCase4()

        If Not ComboTrafoGerilim2.Text = UiStrings.SpecialVoltageText() Then

            ' Columns used: 0 is the upper power bound, 1 goes to Uk, 2 goes to Pk, and 5 goes to
            ' Ur. Columns 3 and 4 are not read here.
            Dim trVal25_si = {
                            {3150, 6, 3500, 20, 1.0, 1.0},
                            {4000, 7, 4400, 26, 1.0, 1.0},
                            {5000, 7, 5000, 30, 0.9, 1.0},
                            {6300, 7, 6000, 35.5, 0.9, 0.8},
                            {8000, 7, 7000, 41, 0.9, 0.8},
                            {10000, 8, 8700, 49.7, 0.8, 0.8},
                            {12500, 8, 9000, 51, 0.5, 0.65},
                            {16000, 8, 9500, 63, 0.5, 0.55},
                            {20000, 8, 11000, 75, 0.4, 0.55},
                            {25000, 8, 13000, 100, 0.4, 0.55},
                            {31500, 10, 15000, 120, 0.4, 0.55},
                            {40000, 10, 19000, 145, 0.4, 0.5}
                            }

            ' The first row whose bound is at least the power wins. For 7000, rows 3150, 4000,
            ' 5000 and 6300 fail and 8000 matches, giving Pk 7000, Uk 7 and Ur 0.8. Powers above
            ' 40000 match no row and leave the fields as they were.
            For m = 0 To UBound(trVal25_si)

                If Val(TrafoPowerCombo.Text) <= trVal25_si(m, 0) Then
                    ComboBoxTrafoPk.Text = trVal25_si(m, 2).ToString
                    TextTrafoUk.Text = trVal25_si(m, 1).ToString
                    TextTrafoUr.Text = trVal25_si(m, 5).ToString
                    Exit For
                End If

            Next
            ConnectionGroupCombo.Text = UiStrings.DefaultConnectionGroup()
            ' LoadGroup is hidden again on this path, even if it was shown above.
            LoadGroup.Visible = False
            Exit Sub
        End If


        ' The phase count picks trafo_36_kv or trafo_15_kv. Columns 0, 1, 4 and 6 give the bound,
        ' Pk, Uk and Ur. The first row whose bound is at least the power is used.
        If ComboTrafoGerilim2.Text = UiStrings.SpecialVoltageText() Then
            ConnectionGroupCombo.Text = UiStrings.SpecialConnectionGroup()
            If ComboTrafoGerilim.Text = UiStrings.SpecialPhaseCount() Then
                For m = 0 To UBound(trafo_36_kv)
                    If Val(TrafoPowerCombo.Text) <= trafo_36_kv(m, 0) Then
                        ComboBoxTrafoPk.Text = trafo_36_kv(m, 1)
                        TextTrafoUk.Text = trafo_36_kv(m, 4)
                        TextTrafoUr.Text = trafo_36_kv(m, 6)
                        Exit For
                    End If
                Next
            Else
                For m = 0 To UBound(trafo_15_kv)
                    If Val(TrafoPowerCombo.Text) <= Val(trafo_15_kv(m, 0)) Then
                        ComboBoxTrafoPk.Text = trafo_15_kv(m, 1)
                        TextTrafoUk.Text = trafo_15_kv(m, 4)
                        TextTrafoUr.Text = trafo_15_kv(m, 6)
                        Exit For
                    End If
                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' Picks a fuse rating from the power in bands. A power below 51 gets FuseRating01, 51 to 100
    ''' gets FuseRating02, and so on. Text that Val cannot read counts as 0 and gets FuseRating01. A
    ''' power of 2501 or more keeps DefaultFuseRating.
    ''' </summary>
    Sub tr_sigorta_sec_guce_gore()

        Dim trGuc As Double = Val(TrafoPowerCombo.Text)
        Dim trAkım As String = UiStrings.DefaultFuseRating()

        Select Case trGuc
            Case Is < 51
                trAkım = UiStrings.FuseRating01()
            Case Is < 101
                trAkım = UiStrings.FuseRating02()
            Case Is < 161
                trAkım = UiStrings.FuseRating03()
            Case Is < 251
                trAkım = UiStrings.FuseRating04()
            Case Is < 401
                trAkım = UiStrings.FuseRating05()
            Case Is < 501
                trAkım = UiStrings.FuseRating06()
            Case Is < 631
                trAkım = UiStrings.FuseRating07()
            Case Is < 801
                trAkım = UiStrings.FuseRating08()
            Case Is < 1001
                trAkım = UiStrings.FuseRating09()
            Case Is < 1251
                trAkım = UiStrings.FuseRating10()
            Case Is < 1601
                trAkım = UiStrings.FuseRating11()
            Case Is < 2001
                trAkım = UiStrings.FuseRating12()
            Case Is < 2501
                trAkım = UiStrings.FuseRating13()
        End Select

        ' An empty box is seeded first so the split below has text to work on.
        If ComboBox24.Text = UiStrings.EmptyText() Then
            ComboBox24.Text = UiStrings.FuseRatingPrefix() & trAkım
        End If

        ' Takes the part after the first "x". The text must contain an "x", otherwise index 1 is
        ' out of range and an exception is thrown.
        Dim carpimkısmı = ComboBox24.Text.Split("x"c)(1)

        ' Keeps the larger of the current and the computed rating. With a current part of 40 and a
        ' computed 25, 40 stays; with a current 16 it is raised to 25.
        If Val(carpimkısmı) > Val(trAkım) Then
            trAkım = carpimkısmı
        End If

        ComboBox24.Text = UiStrings.FuseRatingPrefix() & trAkım

    End Sub

    Private Sub OnTrafoConnectionGroupChanged(sender As Object, e As EventArgs) Handles ConnectionGroupCombo.SelectedIndexChanged

        secilenSembolProp.TrafoBaglantiGrubu = ConnectionGroupCombo.Text

    End Sub

    Private Sub OnTrafoWindingTypeChanged(sender As Object, e As EventArgs) Handles TrafoWindingTypeCombo.SelectedIndexChanged

        secilenSembolProp.TrafoSargiTipi = TrafoWindingTypeCombo.Text

    End Sub

    Private Sub OnTrafoConnectedLoadChanged(sender As Object, e As EventArgs) Handles ConnectedLoadTextBox.TextChanged

        ' Writing the default text raises TextChanged again. That second pass stores the value,
        ' and this pass then stores it too.
        If ConnectedLoadTextBox.Text = UiStrings.EmptyText() Then
            ConnectedLoadTextBox.Text = UiStrings.DefaultNumberText()
        End If

        secilenSembolProp.TrafoBagliYukToplami = ConnectedLoadTextBox.Text

    End Sub

    Private Sub OnTrafoProbableLoadChanged(sender As Object, e As EventArgs) Handles PotentialLoadTextBox.TextChanged

        ' Val turns text it cannot read into 0, so the stored load is 0 rather than an error.
        secilenSembolProp.TrafoMuhtemelTopluYuk = Val(PotentialLoadTextBox.Text)

    End Sub

    Private Sub OnTrafoPowerFactorChanged(sender As Object, e As EventArgs) Handles PowerFactorTextBox.TextChanged

        ' Clearing the box keeps the previous TrafoCosq value.
        If PowerFactorTextBox.Text = UiStrings.EmptyText() Then Exit Sub

        secilenSembolProp.TrafoCosq = PowerFactorTextBox.Text

    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only when the user picks from the list. Typed or code-set
    ''' text is not stored by this handler.
    ''' </summary>
    Private Sub OnTrafoDiversityChanged(sender As Object, e As EventArgs) Handles TextTrafoDiversite.SelectionChangeCommitted

        secilenSembolProp.TrafoDiversite = TextTrafoDiversite.Text

    End Sub

    ''' <summary>
    ''' Sets or clears the direk_dayanimlisec pole flag. The extra-load controls are hidden first
    ''' and shown again only when checked, so unchecking always leaves them hidden.
    ''' </summary>
    Private Sub OnFlag1Changed(sender As Object, e As EventArgs) Handles PotansPresentCheck.CheckedChanged

        App.Symbols.EntityExporter.SetPoleFlag(DirekOzellikFlag.direk_dayanimlisec, PotansPresentCheck.Checked)

        Label27.Visible = False
        Label28.Visible = False
        ComboPotansBoyu.Visible = False
        ComboPotansIlaveYuk.Visible = False

        If PotansPresentCheck.Checked Then
            TraversPresentCheck.Visible = False
            ' The console checks are cleared as well as hidden, so they stay unchecked while this
            ' option is on.
            CheckKonsol.Checked = False
            CheckOgKonsol.Checked = False
            CheckKonsol.Visible = False
            CheckOgKonsol.Visible = False
            Label27.Visible = True
            Label28.Visible = True
            ComboPotansBoyu.Visible = True
            ComboPotansIlaveYuk.Visible = True
            ComboPotansBoyu.Enabled = True
            ComboPotansIlaveYuk.Enabled = True
            ' Cleared before AddRange so checking the box again does not duplicate the lengths.
            ' Index 0 selects 50.
            ComboPotansBoyu.Items.Clear()
            ComboPotansBoyu.Items.AddRange({50, 100, 150, 200})
            ComboPotansBoyu.SelectedIndex = 0
            ComboPotansBoyu.SelectedIndex = 0
            ' Expects ComboPotansIlaveYuk to already hold items; selecting index 0 on an empty
            ' list throws.
            ComboPotansIlaveYuk.SelectedIndex = 0
            PotansTipiYaz()
        Else
            ComboPotansBoyu.Enabled = False
            ComboPotansIlaveYuk.Enabled = False

            ' When unchecked, the traverse and console checks come back only for the pole tip and
            ' kind that show them.
            If DirekTipCombo.Text = UiStrings.TipFirst() Then
                TraversPresentCheck.Visible = True
            End If
            If DirekKindCombo.Text = UiStrings.PoleKindSeries() Then
                CheckKonsol.Visible = True

                If DirekTipCombo.Text = UiStrings.TipFirst() Then
                    CheckOgKonsol.Visible = True
                End If
            End If

        End If

    End Sub

    Private Sub OnFlag2Changed(sender As Object, e As EventArgs) Handles TraversPresentCheck.CheckedChanged
        ' Sets or clears the BaglantiNoktasiSec pole flag from the check box.
        App.Symbols.EntityExporter.SetPoleFlag(DirekOzellikFlag.BaglantiNoktasiSec, TraversPresentCheck.Checked)
    End Sub

End Class
End Namespace
