Namespace Planlama
Partial Public Class DirekProperty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds LengthCombo from the voltage in DirekTipCombo and the material in DirekKindCombo.
    ''' Afterwards it appends one common item, restores the saved choice, and then applies the
    ''' minimum-size defaults, which override the saved choice for the kinds they cover.
    ''' </summary>
    Private Sub FillDropdownItems(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DirekKindCombo.SelectedIndexChanged
        ' The kind is stored before any branching, so it is recorded even on the early exit below.
        SecilenSembolProp.DirekCinsi = DirekKindCombo.Text
        ' islemyapma is held True while the list is rebuilt and set back to False at the end of
        ' the fill.
        islemyapma = True
        ' Every optional control is hidden first, and each branch shows again only the ones it
        ' needs.
        CheckKonsol.Visible = False
        ' CheckOgKonsol is hidden here on every call. This method's own code shows it again only
        ' when the voltage is gi and the kind is gk. Every other combination ends the fill with it
        ' hidden, and that includes gk under gI.
        CheckOgKonsol.Visible = False
        ' This method's own code shows GroupBox5 again only for the JJ and jK kinds under the gI
        ' and gi voltages. The generated grids, the fixed lists and the other voltages all end the
        ' fill with it hidden.
        GroupBox5.Visible = False
        ' Every branch below adds to a list that has just been emptied, so no entry from the
        ' previous voltage or kind carries over. The selection goes with the items and is set
        ' again only in the tail of the method.
        LengthCombo.Items.Clear()
        ' No line of this method shows GroupMuf again. GroupBoxKabloPayi is not reset here. Only
        ' the et branch hides and shows it, so under any other voltage it keeps whatever
        ' visibility it had before this call.
        GroupMuf.Visible = False
        ' The text is converted to Integer implicitly, so a non-numeric region throws
        ' InvalidCastException before anything is filled. Regions above 3 are treated as 3, so
        ' catalogue rows tagged with a region above 3 never match the filters below.
        Dim bolge As Integer = Me.ComboBoxBuzYukuBolge.Text
        ' Region 5 becomes 3, while region 2 stays 2. A region of 0 is left as it is, and the
        ' region tests further down then pass only catalogue rows tagged 0, because both sides of
        ' their Or compare against 0.
        If bolge > 3 Then bolge = 3
        Dim DirekBoyHec As Double() = {1.5, 2, 2.5, 3, 3.5}
        ' Eight voltage texts are handled. A voltage that matches none of them adds nothing in
        ' this Select. The list then holds only the common item appended after it, and the
        ' saved-selection step can only choose index 0.
        Select Case DirekTipCombo.Text
            ' Leaving here also skips the last line of the method, so islemyapma stays True after
            ' an eu fill. The optional controls stay as the resets above left them.
            Case Localization.UiStrings.eu
                ' This path returns with the list empty, before the trailing item, the saved
                ' selection and the defaults are applied.
                Exit Sub
            ' Under gI four kinds are handled. gk builds a generated size-and-length grid, JJ and
            ' jK take names from Direk_travers_tipleri, and gL takes a fixed array. Any other kind
            ' leaves the list with only the trailing common item.
            Case Localization.UiStrings.gI
                Select Case DirekKindCombo.Text
                    Case Localization.UiStrings.gk
                        ' For gk under gI only CheckKonsol is offered, and CheckOgKonsol stays
                        ' hidden for this voltage.
                        CheckKonsol.Visible = True
                        CheckOgKonsol.Visible = False
                        ' Lengths are counted in hundredths so that integer steps of 50 and 100
                        ' can be used, and each is shown as dBoy / 100. For example, dbm = 10 and
                        ' dBoy = 250 give "10" & FD & "2.5". The decimal separator follows the
                        ' current culture.
                        For dbm As Integer = 9 To 25
                            Select Case dbm
                                Case 9
                                    ' Steps of 50 from 150 to 350 give 1.5, 2, 2.5, 3 and 3.5.
                                    ' Steps of 100 from 400 to 3500 then give 4 through 35, which
                                    ' is 37 entries for this size.
                                    For dBoy As Integer = 150 To 350 Step 50
                                        ' Size 9 entries carry the akx prefix instead of the
                                        ' number. The default at the end builds its text with the
                                        ' same prefix.
                                        LengthCombo.Items.Add(Localization.UiStrings.akx & dBoy / 100)
                                    Next
                                    ' The division is floating-point. 400 / 100 gives 4 and is
                                    ' written without a decimal part, while 150 / 100 gives 1.5,
                                    ' so whole values never carry a trailing fractional part in
                                    ' the item text.
                                    For dBoy As Integer = 400 To 3500 Step 100
                                        LengthCombo.Items.Add(Localization.UiStrings.akx & dBoy / 100)
                                    Next
                                ' Sizes 10 and 11 get the same 37 lengths as size 9, but the text
                                ' carries the size number and FD instead of the akx prefix. For
                                ' example, dbm = 11 and dBoy = 150 give "11" & FD & "1.5".
                                Case 10, 11
                                    For dBoy As Integer = 150 To 350 Step 50
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                    For dBoy As Integer = 400 To 3500 Step 100
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                ' These case labels come from the string table and are compared
                                ' with the loop number. A dbm that equals none of the labels adds
                                ' nothing.
                                Case Localization.UiStrings.pv, Localization.UiStrings.pW, Localization.UiStrings.pw
                                    ' This group starts at 2, so the half steps are 2, 2.5, 3 and
                                    ' 3.5. With the 32 whole lengths from 4 to 35, each matching
                                    ' size gets 36 entries.
                                    For dBoy As Integer = 200 To 350 Step 50
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                    For dBoy As Integer = 400 To 3500 Step 100
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                ' Four half steps from 2 plus the whole lengths 4 to 33 give 4 +
                                ' 30 = 34 entries for each matching size.
                                Case Localization.UiStrings.pX, Localization.UiStrings.px
                                    For dBoy As Integer = 200 To 350 Step 50
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                    ' Sizes in this group stop at 33 instead of 35.
                                    For dBoy As Integer = 400 To 3300 Step 100
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                ' The two half steps 3 and 3.5, plus the 27 whole lengths from 4
                                ' to 30, give 29 entries for each matching size.
                                Case Localization.UiStrings.pY, Localization.UiStrings.py
                                    For dBoy As Integer = 300 To 350 Step 50
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                    ' Sizes in this group start at 3 and stop at 30.
                                    For dBoy As Integer = 400 To 3000 Step 100
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                ' pZ starts at 3 like the group above but stops at 26, so it gives
                                ' 2 + 23 = 25 entries.
                                Case Localization.UiStrings.pZ
                                    For dBoy As Integer = 300 To 350 Step 50
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                    For dBoy As Integer = 400 To 2600 Step 100
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                ' Without half steps, each matching size gets only the 23 whole
                                ' lengths from 4 to 26.
                                Case Localization.UiStrings.ol, Localization.UiStrings.pz
                                    ' There are no half-step lengths here; entries run from 4 to
                                    ' 26.
                                    For dBoy As Integer = 400 To 2600 Step 100
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                ' Each matching size in this group gets 20 entries, lengths 6
                                ' through 25.
                                Case Localization.UiStrings.QA, Localization.UiStrings.Qa, Localization.UiStrings.QB, Localization.UiStrings.nf
                                    ' Entries run from 6 to 25 in whole steps.
                                    For dBoy As Integer = 600 To 2500 Step 100
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                            End Select
                        Next
                    ' JJ under gI shows GroupBox5 and lists ready-made names rather than generated
                    ' size-and-length text.
                    Case Localization.UiStrings.JJ
                        GroupBox5.Visible = True
                        ' The voltage is compared again. On this path it equals gI, so the entries
                        ' come from ag_demir_direklist.
                        Select Case DirekTipCombo.Text
                            Case Localization.UiStrings.gI
                                ' The prebuilt list is appended as it stands, with no region
                                ' filter.
                                LengthCombo.Items.AddRange(Direk_travers_tipleri.ag_demir_direklist)
                            Case Localization.UiStrings.gi
                                LengthCombo.Items.AddRange(Direk_travers_tipleri.ag_og_demir_direklist)
                            Case Else
                                Dim sayi As Integer = bolge
                                If sayi > 3 Then sayi = 3
                                For Each dr As Direk_travers_tipleri.DirekTipleri In Direk_travers_tipleri.DemirdirekTipleriCollection
                                    If dr.Bolge = 0 Or dr.Bolge = sayi Then
                                        If dr.Gerilim = Localization.UiStrings.gI And dr.Tipi = Localization.UiStrings.JJ Then
                                            If dr.poz.Contains(Localization.UiStrings.aNt) Then
                                                If LengthCombo.Items.Contains(dr.ADI) = False Then
                                                    LengthCombo.Items.Add(dr.ADI)
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                        End Select
                    ' jK under gI follows the same pattern as JJ, with the galvaniz list in place
                    ' of the demir list.
                    Case Localization.UiStrings.jK
                        GroupBox5.Visible = True
                        Select Case DirekTipCombo.Text
                            Case Localization.UiStrings.gI
                                ' AddRange adds every element of the array in array order. It does
                                ' not check for names already present and applies no region
                                ' filter, so the region setting has no effect here.
                                LengthCombo.Items.AddRange(Direk_travers_tipleri.ag_galvaniz_direklist)
                            Case Localization.UiStrings.gi
                                LengthCombo.Items.AddRange(Direk_travers_tipleri.ag_og_galvaniz_direklist)
                            Case Else
                                For Each dr As Direk_travers_tipleri.DirekTipleri In Direk_travers_tipleri.DemirdirekTipleriCollection
                                    If dr.Bolge = 0 Or dr.Bolge = bolge Then
                                        If dr.Gerilim = Localization.UiStrings.gI And dr.Tipi = Localization.UiStrings.jK Then
                                            If dr.poz.Contains(Localization.UiStrings.aNU) Then
                                                If LengthCombo.Items.Contains(dr.ADI) = False Then
                                                    LengthCombo.Items.Add(dr.ADI)
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                        End Select
                    Case Localization.UiStrings.gL
                        ' The gL kind gets a fixed array of 30 string-table entries in this order.
                        ' The gL case under gi uses the identical array, so both voltages offer
                        ' the same gL choices and the same saved indexes refer to the same texts.
                        LengthCombo.Items.AddRange(New Object() {Localization.UiStrings.aNu, Localization.UiStrings.aNV, Localization.UiStrings.aNv, Localization.UiStrings.aNW, Localization.UiStrings.aNw, Localization.UiStrings.aNX, Localization.UiStrings.aNx, Localization.UiStrings.aNY, Localization.UiStrings.bB, Localization.UiStrings.aNy, Localization.UiStrings.aNZ, Localization.UiStrings.aNz, Localization.UiStrings.anA, Localization.UiStrings.ana, Localization.UiStrings.anB, Localization.UiStrings.anb, Localization.UiStrings.anC, Localization.UiStrings.anc, Localization.UiStrings.anD, Localization.UiStrings.[and], Localization.UiStrings.bb, Localization.UiStrings.anE, Localization.UiStrings.ane, Localization.UiStrings.anF, Localization.UiStrings.anf, Localization.UiStrings.anG, Localization.UiStrings.ang, Localization.UiStrings.anH, Localization.UiStrings.anh, Localization.UiStrings.anI})
                End Select
            ' The gi branch mirrors the gI branch in shape. It differs in the size range of the
            ' loop, in the ranges for sizes 10 and 11, in showing both bracket options, and in
            ' taking JJ and jK names only from the catalogue collection.
            Case Localization.UiStrings.gi
                Select Case DirekKindCombo.Text
                    Case Localization.UiStrings.gk
                        ' Both bracket options are shown for this voltage, where the gI branch
                        ' shows only CheckKonsol.
                        CheckKonsol.Visible = True
                        CheckOgKonsol.Visible = True
                        ' Sizes run from 10 to 25 here, one fewer than under gI, so no
                        ' akx-prefixed entries are generated for this voltage.
                        For dbm As Integer = 10 To 25
                            Select Case dbm
                                Case 9
                                    For dBoy As Integer = 150 To 350 Step 50
                                        LengthCombo.Items.Add(Localization.UiStrings.akx & dBoy / 100)
                                    Next
                                    For dBoy As Integer = 400 To 3500 Step 100
                                        LengthCombo.Items.Add(Localization.UiStrings.akx & dBoy / 100)
                                    Next
                                Case 10, 11
                                    ' Unlike the gI branch, sizes 10 and 11 here start at 2
                                    ' instead of 1.5.
                                    For dBoy As Integer = 200 To 350 Step 50
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                    ' The four half steps from 2 plus the 32 whole lengths from 4
                                    ' to 35 give sizes 10 and 11 36 entries each here, against 37
                                    ' under gI.
                                    For dBoy As Integer = 400 To 3500 Step 100
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                ' From this group down, every range repeats the gI branch exactly.
                                ' Changing a range in one voltage without the other makes the two
                                ' lists drift apart.
                                Case Localization.UiStrings.pv, Localization.UiStrings.pW, Localization.UiStrings.pw
                                    For dBoy As Integer = 200 To 350 Step 50
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                    For dBoy As Integer = 400 To 3500 Step 100
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                Case Localization.UiStrings.pX, Localization.UiStrings.px
                                    For dBoy As Integer = 200 To 350 Step 50
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                    For dBoy As Integer = 400 To 3300 Step 100
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                Case Localization.UiStrings.pY, Localization.UiStrings.py
                                    For dBoy As Integer = 300 To 350 Step 50
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                    For dBoy As Integer = 400 To 3000 Step 100
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                Case Localization.UiStrings.pZ
                                    For dBoy As Integer = 300 To 350 Step 50
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                    For dBoy As Integer = 400 To 2600 Step 100
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                Case Localization.UiStrings.ol, Localization.UiStrings.pz
                                    For dBoy As Integer = 400 To 2600 Step 100
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                                Case Localization.UiStrings.QA, Localization.UiStrings.Qa, Localization.UiStrings.QB, Localization.UiStrings.nf
                                    For dBoy As Integer = 600 To 2500 Step 100
                                        LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                    Next
                            End Select
                        Next
                    Case Localization.UiStrings.JJ
                        ' Under gi the JJ list is always filtered out of
                        ' DemirdirekTipleriCollection; no prebuilt array is used for this voltage.
                        GroupBox5.Visible = True
                        Select Case DirekTipCombo.Text
                            Case Localization.UiStrings.gi
                                ' A row is kept when it applies to all regions (Bolge = 0) or to
                                ' the chosen region, and when its voltage, type and poz also
                                ' match. The Contains check stops a name shared by several rows
                                ' from being added twice.
                                For Each dr As Direk_travers_tipleri.DirekTipleri In Direk_travers_tipleri.DemirdirekTipleriCollection
                                    ' With bolge = 2, rows tagged 0 or 2 pass and rows tagged 1 or
                                    ' 3 are skipped. Because bolge was clamped at the top, a
                                    ' region setting of 5 matches rows tagged 3.
                                    If dr.Bolge = 0 Or dr.Bolge = bolge Then
                                        ' Only rows whose Gerilim equals gi and whose Tipi equals
                                        ' JJ are offered for this voltage.
                                        If dr.Gerilim = Localization.UiStrings.gi And dr.Tipi = Localization.UiStrings.JJ Then
                                            ' The poz test is a substring test, so any poz text
                                            ' that includes aNt passes, whatever else it holds.
                                            If dr.poz.Contains(Localization.UiStrings.aNt) Then
                                                ' Items.Contains compares items with Equals. Two
                                                ' rows with the same ADI text therefore give a
                                                ' single entry, placed where the first of them
                                                ' appears in the collection.
                                                If LengthCombo.Items.Contains(dr.ADI) = False Then
                                                    LengthCombo.Items.Add(dr.ADI)
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                        End Select
                    Case Localization.UiStrings.jK
                        ' As with JJ, the jK list under gi comes only from the catalogue
                        ' collection, with GroupBox5 shown.
                        GroupBox5.Visible = True
                        Select Case DirekTipCombo.Text
                            Case Localization.UiStrings.gi
                                ' This loop reads the same DemirdirekTipleriCollection as the JJ
                                ' branch. Each row is examined once, in collection order, and that
                                ' order becomes the list order.
                                For Each dr As Direk_travers_tipleri.DirekTipleri In Direk_travers_tipleri.DemirdirekTipleriCollection
                                    ' Rows whose name contains akW and whose poz contains aNU are
                                    ' relabelled jK before the type test. They are listed here
                                    ' whatever type they were loaded with.
                                    If dr.ADI.Contains(Localization.UiStrings.akW) And dr.poz.Contains(Localization.UiStrings.aNU) Then
                                        dr.Tipi = Localization.UiStrings.jK
                                    End If
                                    ' The region filter here is the same as in the JJ branch: a
                                    ' row passes when it is tagged 0 or tagged with the clamped
                                    ' region.
                                    If dr.Bolge = 0 Or dr.Bolge = bolge Then
                                        If dr.Gerilim = Localization.UiStrings.gi And dr.Tipi = Localization.UiStrings.jK Then
                                            ' The poz test accepts either aNt or aNU, which is
                                            ' wider than the JJ test above. JJ needs aNt.
                                            If dr.poz.Contains(Localization.UiStrings.aNt) Or dr.poz.Contains(Localization.UiStrings.aNU) Then
                                                ' Only names containing akW are offered, even among
                                                ' rows that pass the region, voltage, type and poz
                                                ' tests. The Contains check keeps a name shared by
                                                ' several rows from appearing twice.
                                                If LengthCombo.Items.Contains(dr.ADI) = False And dr.ADI.Contains(Localization.UiStrings.akW) Then
                                                    LengthCombo.Items.Add(dr.ADI)
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                        End Select
                    Case Localization.UiStrings.gL
                        ' This is the same 30-entry gL array as under gI, in the same order.
                        LengthCombo.Items.AddRange(New Object() {Localization.UiStrings.aNu, Localization.UiStrings.aNV, Localization.UiStrings.aNv, Localization.UiStrings.aNW, Localization.UiStrings.aNw, Localization.UiStrings.aNX, Localization.UiStrings.aNx, Localization.UiStrings.aNY, Localization.UiStrings.bB, Localization.UiStrings.aNy, Localization.UiStrings.aNZ, Localization.UiStrings.aNz, Localization.UiStrings.anA, Localization.UiStrings.ana, Localization.UiStrings.anB, Localization.UiStrings.anb, Localization.UiStrings.anC, Localization.UiStrings.anc, Localization.UiStrings.anD, Localization.UiStrings.[and], Localization.UiStrings.bb, Localization.UiStrings.anE, Localization.UiStrings.ane, Localization.UiStrings.anF, Localization.UiStrings.anf, Localization.UiStrings.anG, Localization.UiStrings.ang, Localization.UiStrings.anH, Localization.UiStrings.anh, Localization.UiStrings.anI})
                End Select
            Case Localization.UiStrings.gj
                ' The entries are filled by FillDirekOptions, and the common tail below still runs
                ' afterwards.
                FillDirekOptions()
            ' The eR voltage handles three kinds. gk gets a generated grid, and JJ and jK each get
            ' a fixed list of eight string-table entries.
            Case Localization.UiStrings.eR
                Select Case DirekKindCombo.Text
                    Case Localization.UiStrings.gk
                        ' Sizes 12 to 25 each get lengths 8 to 25, which is 14 × 18 = 252 entries.
                        Dim dbm As Integer = 12
                        Do While dbm <= 25
                            Dim dBoy As Integer = 800
                            ' For example, dbm = 12 starts at dBoy = 800, giving "12" & FD & "8",
                            ' and ends at 2500, giving "12" & FD & "25". The outer loop then moves
                            ' on to dbm = 13 and repeats the same 18 lengths.
                            Do While dBoy <= 2500
                                LengthCombo.Items.Add(dbm & Localization.UiStrings.FD & dBoy / 100)
                                dBoy = dBoy + 100
                            Loop
                            dbm = dbm + 1
                        Loop
                        ' The same text is assigned again after the saved-selection step, and that
                        ' later assignment is the one that remains.
                        LengthCombo.Text = Localization.UiStrings.ani
                    ' JJ under eR gets eight fixed entries in this order.
                    Case Localization.UiStrings.JJ
                        LengthCombo.Items.AddRange(New Object() {Localization.UiStrings.alB, Localization.UiStrings.alb, Localization.UiStrings.alC, Localization.UiStrings.alc, Localization.UiStrings.aNA, Localization.UiStrings.aNa, Localization.UiStrings.aNB, Localization.UiStrings.aNb})
                        ' Setting SelectedIndex here can raise LengthCombo's SelectedIndexChanged
                        ' event while islemyapma is still True.
                        LengthCombo.SelectedIndex = 2
                    Case Localization.UiStrings.jK
                        ' jK gets eight fixed entries and no preselected item, so the saved index,
                        ' or index 0, decides what is shown.
                        LengthCombo.Items.AddRange(New Object() {Localization.UiStrings.anJ, Localization.UiStrings.anj, Localization.UiStrings.anK, Localization.UiStrings.ank, Localization.UiStrings.anL, Localization.UiStrings.anl, Localization.UiStrings.anM, Localization.UiStrings.anm})
                End Select
            ' The gJ voltage handles four kinds from fixed arrays or generated names. None of them
            ' uses the region value.
            Case Localization.UiStrings.gJ
                Select Case DirekKindCombo.Text
                    Case Localization.UiStrings.gk
                        LengthCombo.Items.AddRange(Direk_travers_tipleri.ayd_beton_I_list)
                        LengthCombo.Items.AddRange(Direk_travers_tipleri.ayd_beton_II_list)
                    Case Localization.UiStrings.aND
                        ' The aND kind gets 11 fixed entries in this order.
                        LengthCombo.Items.AddRange(New Object() {Localization.UiStrings.anN, Localization.UiStrings.ann, Localization.UiStrings.anO, Localization.UiStrings.ano, Localization.UiStrings.anP, Localization.UiStrings.anp, Localization.UiStrings.anQ, Localization.UiStrings.anq, Localization.UiStrings.anR, Localization.UiStrings.anr, Localization.UiStrings.anS})
                    Case Localization.UiStrings.aNc
                        ' The single list comes first, then the double list.
                        LengthCombo.Items.AddRange(Direk_travers_tipleri.ayd_galv_sac_listesi)
                        LengthCombo.Items.AddRange(Direk_travers_tipleri.ayd_galv_sac_cift_listesi)
                    ' aLO builds 202 entries: 55 for the ans series plus 49 each for anv, anW and
                    ' anw. Entries are added series by series and, within a series, value by
                    ' value, which is the order saved indexes refer to.
                    Case Localization.UiStrings.aLO
                        ' The ans series gets all five suffixes at every value from 50 to 150,
                        ' which is 11 × 5 = 55 entries.
                        For a As Integer = 50 To 150 Step 10
                            ' For example, a = 50 gives ans & "50" & anT. The Integer is turned
                            ' into text by the string concatenation.
                            LengthCombo.Items.Add(Localization.UiStrings.ans & a & Localization.UiStrings.anT)
                            LengthCombo.Items.Add(Localization.UiStrings.ans & a & Localization.UiStrings.ant)
                            LengthCombo.Items.Add(Localization.UiStrings.ans & a & Localization.UiStrings.anU)
                            LengthCombo.Items.Add(Localization.UiStrings.ans & a & Localization.UiStrings.anu)
                            LengthCombo.Items.Add(Localization.UiStrings.ans & a & Localization.UiStrings.anV)
                        Next
                        ' For anv, anW and anw, values 50–60 get the first three suffixes, 70–80
                        ' get four, and 90–150 get all five. That is 6 + 8 + 35 = 49 entries per
                        ' series.
                        For a As Integer = 50 To 60 Step 10
                            LengthCombo.Items.Add(Localization.UiStrings.anv & a & Localization.UiStrings.anT)
                            LengthCombo.Items.Add(Localization.UiStrings.anv & a & Localization.UiStrings.ant)
                            LengthCombo.Items.Add(Localization.UiStrings.anv & a & Localization.UiStrings.anU)
                        Next
                        ' At 70 and 80 the fourth suffix anu is added but not anV, so each of
                        ' these values has four entries.
                        For a As Integer = 70 To 80 Step 10
                            LengthCombo.Items.Add(Localization.UiStrings.anv & a & Localization.UiStrings.anT)
                            LengthCombo.Items.Add(Localization.UiStrings.anv & a & Localization.UiStrings.ant)
                            LengthCombo.Items.Add(Localization.UiStrings.anv & a & Localization.UiStrings.anU)
                            LengthCombo.Items.Add(Localization.UiStrings.anv & a & Localization.UiStrings.anu)
                        Next
                        ' From 90 to 150 each value gets all five suffixes: 7 values × 5 = 35
                        ' entries.
                        For a As Integer = 90 To 150 Step 10
                            LengthCombo.Items.Add(Localization.UiStrings.anv & a & Localization.UiStrings.anT)
                            LengthCombo.Items.Add(Localization.UiStrings.anv & a & Localization.UiStrings.ant)
                            LengthCombo.Items.Add(Localization.UiStrings.anv & a & Localization.UiStrings.anU)
                            LengthCombo.Items.Add(Localization.UiStrings.anv & a & Localization.UiStrings.anu)
                            LengthCombo.Items.Add(Localization.UiStrings.anv & a & Localization.UiStrings.anV)
                        Next

                        ' anW uses the same three bands as anv, with three, four and then five
                        ' suffixes per value.
                        For a As Integer = 50 To 60 Step 10
                            LengthCombo.Items.Add(Localization.UiStrings.anW & a & Localization.UiStrings.anT)
                            LengthCombo.Items.Add(Localization.UiStrings.anW & a & Localization.UiStrings.ant)
                            LengthCombo.Items.Add(Localization.UiStrings.anW & a & Localization.UiStrings.anU)
                        Next
                        For a As Integer = 70 To 80 Step 10
                            LengthCombo.Items.Add(Localization.UiStrings.anW & a & Localization.UiStrings.anT)
                            LengthCombo.Items.Add(Localization.UiStrings.anW & a & Localization.UiStrings.ant)
                            LengthCombo.Items.Add(Localization.UiStrings.anW & a & Localization.UiStrings.anU)
                            LengthCombo.Items.Add(Localization.UiStrings.anW & a & Localization.UiStrings.anu)
                        Next
                        For a As Integer = 90 To 150 Step 10
                            LengthCombo.Items.Add(Localization.UiStrings.anW & a & Localization.UiStrings.anT)
                            LengthCombo.Items.Add(Localization.UiStrings.anW & a & Localization.UiStrings.ant)
                            LengthCombo.Items.Add(Localization.UiStrings.anW & a & Localization.UiStrings.anU)
                            LengthCombo.Items.Add(Localization.UiStrings.anW & a & Localization.UiStrings.anu)
                            LengthCombo.Items.Add(Localization.UiStrings.anW & a & Localization.UiStrings.anV)
                        Next
                        ' anw repeats the same bands again. This completes 3 × 49 = 147 entries
                        ' after the 55 ans entries.
                        For a As Integer = 50 To 60 Step 10
                            LengthCombo.Items.Add(Localization.UiStrings.anw & a & Localization.UiStrings.anT)
                            LengthCombo.Items.Add(Localization.UiStrings.anw & a & Localization.UiStrings.ant)
                            LengthCombo.Items.Add(Localization.UiStrings.anw & a & Localization.UiStrings.anU)
                        Next
                        For a As Integer = 70 To 80 Step 10
                            LengthCombo.Items.Add(Localization.UiStrings.anw & a & Localization.UiStrings.anT)
                            LengthCombo.Items.Add(Localization.UiStrings.anw & a & Localization.UiStrings.ant)
                            LengthCombo.Items.Add(Localization.UiStrings.anw & a & Localization.UiStrings.anU)
                            LengthCombo.Items.Add(Localization.UiStrings.anw & a & Localization.UiStrings.anu)
                        Next
                        For a As Integer = 90 To 150 Step 10
                            LengthCombo.Items.Add(Localization.UiStrings.anw & a & Localization.UiStrings.anT)
                            LengthCombo.Items.Add(Localization.UiStrings.anw & a & Localization.UiStrings.ant)
                            LengthCombo.Items.Add(Localization.UiStrings.anw & a & Localization.UiStrings.anU)
                            LengthCombo.Items.Add(Localization.UiStrings.anw & a & Localization.UiStrings.anu)
                            LengthCombo.Items.Add(Localization.UiStrings.anw & a & Localization.UiStrings.anV)
                        Next
                End Select
            ' The er voltage chooses between two catalogues by SecilenBirimFiyatKitabi.Datalar;
            ' the region value is not used.
            Case Localization.UiStrings.er
                LengthCombo.Items.Clear()
                ' Datalar decides which of two catalogues is listed. The Else branch picks entries
                ' by the position of the kind in DirekKindCombo, not by its text.
                If SecilenBirimFiyatKitabi.Datalar <> Localization.UiStrings.Ck Then
                    Select Case DirekKindCombo.Text
                        ' The aNd kind gets one entry, its own text.
                        Case Localization.UiStrings.aNd
                            LengthCombo.Items.Add(Localization.UiStrings.aNd)
                        Case Localization.UiStrings.aNE
                            ' aNE gets the single entry anX.
                            LengthCombo.Items.Add(Localization.UiStrings.anX)
                        ' aNe gets two entries, anx and anY.
                        Case Localization.UiStrings.aNe
                            LengthCombo.Items.Add(Localization.UiStrings.anx)
                            LengthCombo.Items.Add(Localization.UiStrings.anY)
                        ' aNF gets five entries. any, aOA and aOa also appear, in the same order,
                        ' in the aNf list below.
                        Case Localization.UiStrings.aNF
                            LengthCombo.Items.Add(Localization.UiStrings.any)
                            LengthCombo.Items.Add(Localization.UiStrings.anZ)
                            LengthCombo.Items.Add(Localization.UiStrings.anz)
                            LengthCombo.Items.Add(Localization.UiStrings.aOA)
                            LengthCombo.Items.Add(Localization.UiStrings.aOa)
                            ' The fifth entry, aOa, is selected here, but the saved-selection step
                            ' below runs afterwards.
                            LengthCombo.SelectedIndex = 4
                        ' aNf takes three of the five aNF entries: any, aOA and aOa.
                        Case Localization.UiStrings.aNf
                            LengthCombo.Items.Add(Localization.UiStrings.any)
                            LengthCombo.Items.Add(Localization.UiStrings.aOA)
                            LengthCombo.Items.Add(Localization.UiStrings.aOa)
                        ' aNG gets nine entries, from aOB to aOF.
                        Case Localization.UiStrings.aNG
                            LengthCombo.Items.Add(Localization.UiStrings.aOB)
                            LengthCombo.Items.Add(Localization.UiStrings.aOb)
                            LengthCombo.Items.Add(Localization.UiStrings.aOC)
                            LengthCombo.Items.Add(Localization.UiStrings.aOc)
                            LengthCombo.Items.Add(Localization.UiStrings.aOD)
                            LengthCombo.Items.Add(Localization.UiStrings.aOd)
                            LengthCombo.Items.Add(Localization.UiStrings.aOE)
                            LengthCombo.Items.Add(Localization.UiStrings.aOe)
                            LengthCombo.Items.Add(Localization.UiStrings.aOF)
                        ' aNg gets the first seven of the aNG entries and stops before aOe and
                        ' aOF.
                        Case Localization.UiStrings.aNg
                            LengthCombo.Items.Add(Localization.UiStrings.aOB)
                            LengthCombo.Items.Add(Localization.UiStrings.aOb)
                            LengthCombo.Items.Add(Localization.UiStrings.aOC)
                            LengthCombo.Items.Add(Localization.UiStrings.aOc)
                            LengthCombo.Items.Add(Localization.UiStrings.aOD)
                            LengthCombo.Items.Add(Localization.UiStrings.aOd)
                            LengthCombo.Items.Add(Localization.UiStrings.aOE)
                    End Select
                Else
                    ' Positions 0–1 and 2–3 share the same lists. Any other index, including -1
                    ' when nothing is selected, adds no entries.
                    Select Case DirekKindCombo.SelectedIndex
                        ' Positions 0 and 1 add the same nine entries, aOf through aOj, so the two
                        ' kinds offer identical lists.
                        Case 0
                            LengthCombo.Items.Add(Localization.UiStrings.aOf)
                            LengthCombo.Items.Add(Localization.UiStrings.aOG)
                            LengthCombo.Items.Add(Localization.UiStrings.aOg)
                            LengthCombo.Items.Add(Localization.UiStrings.aOH)
                            LengthCombo.Items.Add(Localization.UiStrings.aOh)
                            LengthCombo.Items.Add(Localization.UiStrings.aOI)
                            LengthCombo.Items.Add(Localization.UiStrings.aOi)
                            LengthCombo.Items.Add(Localization.UiStrings.aOJ)
                            LengthCombo.Items.Add(Localization.UiStrings.aOj)
                        Case 1
                            LengthCombo.Items.Add(Localization.UiStrings.aOf)
                            LengthCombo.Items.Add(Localization.UiStrings.aOG)
                            LengthCombo.Items.Add(Localization.UiStrings.aOg)
                            LengthCombo.Items.Add(Localization.UiStrings.aOH)
                            LengthCombo.Items.Add(Localization.UiStrings.aOh)
                            LengthCombo.Items.Add(Localization.UiStrings.aOI)
                            LengthCombo.Items.Add(Localization.UiStrings.aOi)
                            LengthCombo.Items.Add(Localization.UiStrings.aOJ)
                            LengthCombo.Items.Add(Localization.UiStrings.aOj)
                        ' Positions 2 and 3 add the same five entries, aOK through aOM.
                        Case 2
                            LengthCombo.Items.Add(Localization.UiStrings.aOK)
                            LengthCombo.Items.Add(Localization.UiStrings.aOk)
                            LengthCombo.Items.Add(Localization.UiStrings.aOL)
                            LengthCombo.Items.Add(Localization.UiStrings.aOl)
                            LengthCombo.Items.Add(Localization.UiStrings.aOM)
                        Case 3
                            LengthCombo.Items.Add(Localization.UiStrings.aOK)
                            LengthCombo.Items.Add(Localization.UiStrings.aOk)
                            LengthCombo.Items.Add(Localization.UiStrings.aOL)
                            LengthCombo.Items.Add(Localization.UiStrings.aOl)
                            LengthCombo.Items.Add(Localization.UiStrings.aOM)
                        ' Position 4 gets only aNd, the same text that serves as a kind in the
                        ' other catalogue.
                        Case 4
                            LengthCombo.Items.Add(Localization.UiStrings.aNd)
                        ' Position 5 gets two entries. Its last one, aON, also ends the position 6
                        ' list.
                        Case 5
                            LengthCombo.Items.Add(Localization.UiStrings.aOm)
                            LengthCombo.Items.Add(Localization.UiStrings.aON)
                        ' Position 6 gets five entries ending with aON.
                        Case 6
                            LengthCombo.Items.Add(Localization.UiStrings.aOn)
                            LengthCombo.Items.Add(Localization.UiStrings.aOO)
                            LengthCombo.Items.Add(Localization.UiStrings.aOo)
                            LengthCombo.Items.Add(Localization.UiStrings.aOP)
                            LengthCombo.Items.Add(Localization.UiStrings.aON)
                    End Select
                End If

            ' The et voltage also switches on Datalar. One catalogue lists files found in a
            ' folder, and the other uses fixed lists keyed by the first two characters of the
            ' kind.
            Case Localization.UiStrings.et
                ' The cable allowance group is hidden for every kind and shown again only in the
                ' QA case.
                GroupBoxKabloPayi.Visible = False
                LengthCombo.Items.Clear()
                If SecilenBirimFiyatKitabi.Datalar <> Localization.UiStrings.Ck Then
                    Dim yayilan As Integer = 0
                    ' yayilan is the part of the kind text before the first hyphen, converted
                    ' implicitly to Integer. Non-numeric text throws InvalidCastException. When
                    ' the kind text lacks bq, yayilan stays 0, so only file names starting with
                    ' "0-" match.
                    If DirekKindCombo.Text.Contains(Localization.UiStrings.bq) Then
                        ' Split on a text with no hyphen returns the whole text as element 0, and
                        ' then the whole kind text must convert. For example, a kind text "25-ab"
                        ' gives "25" and yayilan = 25.
                        yayilan = DirekKindCombo.Text.Split("-"c)(0)
                    End If
                    ' The folder path comes from the per-user settings store, with Bx as the
                    ' default when nothing is saved.
                    Dim yol As String = GetSetting(Localization.UiStrings.bv, Localization.UiStrings.bW, Localization.UiStrings.bw, Localization.UiStrings.Bx)
                    ' When the folder is missing the user is told, and the list ends up holding
                    ' only the trailing item added after the Select.
                    If Not IO.Directory.Exists(yol) Then
                        ' The message does not end the method, so the tail still runs.
                        ' DropDownWidth is not changed on this path.
                        MsgBox(Localization.UiStrings.aMo)
                    Else
                        ' Only files directly in the folder are scanned, and subfolders are
                        ' ignored.
                        For Each dosyalar In IO.Directory.GetFiles(yol)
                            ' The test is made on the full path, folder included, not only on the
                            ' file name.
                            If dosyalar.Contains(Localization.UiStrings.bq) Then
                                ' For example, a path ending in "25-ab.ext" gives "25-ab", and
                                ' that is the text shown in the list.
                                Dim dsymi As String = IO.Path.GetFileNameWithoutExtension(dosyalar)
                                ' Files whose part before the first hyphen is not numeric are
                                ' skipped. For example,
                                ' with yayilan = 25 a file named "25-x.ext" is listed as "25-x".
                                ' The extension is dropped and duplicates are not checked, so two
                                ' files differing only in extension give two equal entries.
                                Dim onEk As Double
                                ' A name with no hyphen is tested whole. A file named "25.ext" in
                                ' a path containing bq is therefore also listed when yayilan is
                                ' 25. AndAlso keeps onEk from being compared when parsing fails.
                                If Double.TryParse(dsymi.Split("-"c)(0), onEk) AndAlso onEk = yayilan Then
                                    LengthCombo.Items.Add(dsymi)
                                End If
                            End If
                        Next
                    End If
                Else
                    ' Only the first two characters of the kind text are matched.
                    Select Case Strings.Left(DirekKindCombo.Text, 2)
                        ' The same string-table members that serve as size labels in the gI and gi
                        ' loops are matched here against the first two characters of the kind. px
                        ' gets a single entry.
                        Case Localization.UiStrings.px
                            LengthCombo.Items.Add(Localization.UiStrings.aOp)
                        ' pY gets 94 entries, 14 of them Bx, placed between runs of names. The
                        ' list therefore holds several equal Bx items, and a saved index can land
                        ' on one of them.
                        Case Localization.UiStrings.pY
                            LengthCombo.Items.Add(Localization.UiStrings.aOQ)
                            LengthCombo.Items.Add(Localization.UiStrings.aOq)
                            LengthCombo.Items.Add(Localization.UiStrings.aOR)
                            LengthCombo.Items.Add(Localization.UiStrings.aOr)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aOS)
                            LengthCombo.Items.Add(Localization.UiStrings.aOs)
                            LengthCombo.Items.Add(Localization.UiStrings.aOT)
                            LengthCombo.Items.Add(Localization.UiStrings.aOt)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aOU)
                            LengthCombo.Items.Add(Localization.UiStrings.aOu)
                            LengthCombo.Items.Add(Localization.UiStrings.aOV)
                            LengthCombo.Items.Add(Localization.UiStrings.aOv)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aOW)
                            LengthCombo.Items.Add(Localization.UiStrings.aOw)
                            LengthCombo.Items.Add(Localization.UiStrings.aOX)
                            LengthCombo.Items.Add(Localization.UiStrings.aOx)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aOY)
                            LengthCombo.Items.Add(Localization.UiStrings.aOy)
                            LengthCombo.Items.Add(Localization.UiStrings.aOZ)
                            LengthCombo.Items.Add(Localization.UiStrings.aOz)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aoA)
                            LengthCombo.Items.Add(Localization.UiStrings.aoa)
                            LengthCombo.Items.Add(Localization.UiStrings.aoB)
                            LengthCombo.Items.Add(Localization.UiStrings.aob)
                            LengthCombo.Items.Add(Localization.UiStrings.aoC)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aoc)
                            LengthCombo.Items.Add(Localization.UiStrings.aoD)
                            LengthCombo.Items.Add(Localization.UiStrings.aod)
                            LengthCombo.Items.Add(Localization.UiStrings.aoE)
                            LengthCombo.Items.Add(Localization.UiStrings.aoe)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aoF)
                            LengthCombo.Items.Add(Localization.UiStrings.aof)
                            LengthCombo.Items.Add(Localization.UiStrings.aoG)
                            LengthCombo.Items.Add(Localization.UiStrings.aog)
                            LengthCombo.Items.Add(Localization.UiStrings.aoH)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aoh)
                            LengthCombo.Items.Add(Localization.UiStrings.aoI)
                            LengthCombo.Items.Add(Localization.UiStrings.aoi)
                            LengthCombo.Items.Add(Localization.UiStrings.aoJ)
                            LengthCombo.Items.Add(Localization.UiStrings.aoj)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aoK)
                            LengthCombo.Items.Add(Localization.UiStrings.aok)
                            LengthCombo.Items.Add(Localization.UiStrings.aoL)
                            LengthCombo.Items.Add(Localization.UiStrings.aol)
                            LengthCombo.Items.Add(Localization.UiStrings.aoM)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aom)
                            LengthCombo.Items.Add(Localization.UiStrings.aoN)
                            LengthCombo.Items.Add(Localization.UiStrings.aon)
                            LengthCombo.Items.Add(Localization.UiStrings.aoO)
                            LengthCombo.Items.Add(Localization.UiStrings.aoo)
                            LengthCombo.Items.Add(Localization.UiStrings.aoP)
                            LengthCombo.Items.Add(Localization.UiStrings.aop)


                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aoQ)
                            LengthCombo.Items.Add(Localization.UiStrings.aoq)
                            LengthCombo.Items.Add(Localization.UiStrings.aoR)
                            LengthCombo.Items.Add(Localization.UiStrings.aor)
                            LengthCombo.Items.Add(Localization.UiStrings.aoS)
                            LengthCombo.Items.Add(Localization.UiStrings.aos)
                            LengthCombo.Items.Add(Localization.UiStrings.aoT)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aot)
                            LengthCombo.Items.Add(Localization.UiStrings.aoU)
                            LengthCombo.Items.Add(Localization.UiStrings.aou)
                            LengthCombo.Items.Add(Localization.UiStrings.aoV)
                            LengthCombo.Items.Add(Localization.UiStrings.aov)
                            LengthCombo.Items.Add(Localization.UiStrings.aoW)
                            LengthCombo.Items.Add(Localization.UiStrings.aow)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aoX)
                            LengthCombo.Items.Add(Localization.UiStrings.aox)
                            LengthCombo.Items.Add(Localization.UiStrings.aoY)
                            LengthCombo.Items.Add(Localization.UiStrings.aoy)
                            LengthCombo.Items.Add(Localization.UiStrings.aoZ)
                            LengthCombo.Items.Add(Localization.UiStrings.aoz)
                            LengthCombo.Items.Add(Localization.UiStrings.aPA)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aPa)
                            LengthCombo.Items.Add(Localization.UiStrings.aPB)
                            LengthCombo.Items.Add(Localization.UiStrings.aPb)
                            LengthCombo.Items.Add(Localization.UiStrings.aPC)
                            LengthCombo.Items.Add(Localization.UiStrings.aPc)
                            LengthCombo.Items.Add(Localization.UiStrings.aPD)
                            LengthCombo.Items.Add(Localization.UiStrings.aPd)


                        ' py gets 38 entries, 8 of them Bx placed between runs of names.
                        Case Localization.UiStrings.py
                            LengthCombo.Items.Add(Localization.UiStrings.aPE)
                            LengthCombo.Items.Add(Localization.UiStrings.aPe)
                            LengthCombo.Items.Add(Localization.UiStrings.aPF)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aPf)
                            LengthCombo.Items.Add(Localization.UiStrings.aPG)
                            LengthCombo.Items.Add(Localization.UiStrings.aPg)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aPH)
                            LengthCombo.Items.Add(Localization.UiStrings.aPh)
                            LengthCombo.Items.Add(Localization.UiStrings.aPI)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aPi)
                            LengthCombo.Items.Add(Localization.UiStrings.aPJ)
                            LengthCombo.Items.Add(Localization.UiStrings.aPj)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aPK)
                            LengthCombo.Items.Add(Localization.UiStrings.aPk)
                            LengthCombo.Items.Add(Localization.UiStrings.aPL)
                            LengthCombo.Items.Add(Localization.UiStrings.aPl)
                            LengthCombo.Items.Add(Localization.UiStrings.aPM)
                            LengthCombo.Items.Add(Localization.UiStrings.aPm)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aPN)
                            LengthCombo.Items.Add(Localization.UiStrings.aPn)
                            LengthCombo.Items.Add(Localization.UiStrings.aPO)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aPo)
                            LengthCombo.Items.Add(Localization.UiStrings.aPP)
                            LengthCombo.Items.Add(Localization.UiStrings.aPp)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aPQ)
                            LengthCombo.Items.Add(Localization.UiStrings.aPq)
                            LengthCombo.Items.Add(Localization.UiStrings.aPR)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aPr)
                            LengthCombo.Items.Add(Localization.UiStrings.aPS)
                            LengthCombo.Items.Add(Localization.UiStrings.aPs)

                        ' pZ gets 29 entries, 5 of them Bx.
                        Case Localization.UiStrings.pZ
                            LengthCombo.Items.Add(Localization.UiStrings.aPT)
                            LengthCombo.Items.Add(Localization.UiStrings.aPt)
                            LengthCombo.Items.Add(Localization.UiStrings.aPU)
                            LengthCombo.Items.Add(Localization.UiStrings.aPu)
                            LengthCombo.Items.Add(Localization.UiStrings.aPV)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aPv)
                            LengthCombo.Items.Add(Localization.UiStrings.aPW)
                            LengthCombo.Items.Add(Localization.UiStrings.aPw)
                            LengthCombo.Items.Add(Localization.UiStrings.aPX)
                            LengthCombo.Items.Add(Localization.UiStrings.aPx)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aPY)
                            LengthCombo.Items.Add(Localization.UiStrings.aPy)
                            LengthCombo.Items.Add(Localization.UiStrings.aPZ)
                            LengthCombo.Items.Add(Localization.UiStrings.aPz)
                            LengthCombo.Items.Add(Localization.UiStrings.apA)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.apa)
                            LengthCombo.Items.Add(Localization.UiStrings.apB)
                            LengthCombo.Items.Add(Localization.UiStrings.apb)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.apC)
                            LengthCombo.Items.Add(Localization.UiStrings.apc)
                            LengthCombo.Items.Add(Localization.UiStrings.apD)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.apd)
                            LengthCombo.Items.Add(Localization.UiStrings.apE)
                            LengthCombo.Items.Add(Localization.UiStrings.ape)


                        ' ol gets 89 entries, 14 of them Bx placed between runs of names.
                        Case Localization.UiStrings.ol
                            LengthCombo.Items.Add(Localization.UiStrings.apF)
                            LengthCombo.Items.Add(Localization.UiStrings.apf)
                            LengthCombo.Items.Add(Localization.UiStrings.apG)
                            LengthCombo.Items.Add(Localization.UiStrings.apg)
                            LengthCombo.Items.Add(Localization.UiStrings.apH)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aph)
                            LengthCombo.Items.Add(Localization.UiStrings.apI)
                            LengthCombo.Items.Add(Localization.UiStrings.api)
                            LengthCombo.Items.Add(Localization.UiStrings.apJ)
                            LengthCombo.Items.Add(Localization.UiStrings.apj)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.apK)
                            LengthCombo.Items.Add(Localization.UiStrings.apk)
                            LengthCombo.Items.Add(Localization.UiStrings.apL)
                            LengthCombo.Items.Add(Localization.UiStrings.apl)
                            LengthCombo.Items.Add(Localization.UiStrings.apM)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.apm)
                            LengthCombo.Items.Add(Localization.UiStrings.apN)
                            LengthCombo.Items.Add(Localization.UiStrings.apn)
                            LengthCombo.Items.Add(Localization.UiStrings.apO)
                            LengthCombo.Items.Add(Localization.UiStrings.apo)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.apP)
                            LengthCombo.Items.Add(Localization.UiStrings.app)
                            LengthCombo.Items.Add(Localization.UiStrings.apQ)
                            LengthCombo.Items.Add(Localization.UiStrings.apq)
                            LengthCombo.Items.Add(Localization.UiStrings.apR)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.apr)
                            LengthCombo.Items.Add(Localization.UiStrings.apS)
                            LengthCombo.Items.Add(Localization.UiStrings.aps)
                            LengthCombo.Items.Add(Localization.UiStrings.apT)
                            LengthCombo.Items.Add(Localization.UiStrings.apt)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.apU)
                            LengthCombo.Items.Add(Localization.UiStrings.apu)
                            LengthCombo.Items.Add(Localization.UiStrings.apV)
                            LengthCombo.Items.Add(Localization.UiStrings.apv)
                            LengthCombo.Items.Add(Localization.UiStrings.apW)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.apw)
                            LengthCombo.Items.Add(Localization.UiStrings.apX)
                            LengthCombo.Items.Add(Localization.UiStrings.apx)
                            LengthCombo.Items.Add(Localization.UiStrings.apY)
                            LengthCombo.Items.Add(Localization.UiStrings.apy)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.apZ)
                            LengthCombo.Items.Add(Localization.UiStrings.apz)
                            LengthCombo.Items.Add(Localization.UiStrings.aQA)
                            LengthCombo.Items.Add(Localization.UiStrings.aQa)
                            LengthCombo.Items.Add(Localization.UiStrings.aQB)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aQb)
                            LengthCombo.Items.Add(Localization.UiStrings.aQC)
                            LengthCombo.Items.Add(Localization.UiStrings.aQc)
                            LengthCombo.Items.Add(Localization.UiStrings.aQD)
                            LengthCombo.Items.Add(Localization.UiStrings.aQd)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aQE)
                            LengthCombo.Items.Add(Localization.UiStrings.aQe)
                            LengthCombo.Items.Add(Localization.UiStrings.aQF)
                            LengthCombo.Items.Add(Localization.UiStrings.aQf)
                            LengthCombo.Items.Add(Localization.UiStrings.aQG)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aQg)
                            LengthCombo.Items.Add(Localization.UiStrings.aQH)
                            LengthCombo.Items.Add(Localization.UiStrings.aQh)
                            LengthCombo.Items.Add(Localization.UiStrings.aQI)
                            LengthCombo.Items.Add(Localization.UiStrings.aQi)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aQJ)
                            LengthCombo.Items.Add(Localization.UiStrings.aQj)
                            LengthCombo.Items.Add(Localization.UiStrings.aQK)
                            LengthCombo.Items.Add(Localization.UiStrings.aQk)
                            LengthCombo.Items.Add(Localization.UiStrings.aQL)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aQl)
                            LengthCombo.Items.Add(Localization.UiStrings.aQM)
                            LengthCombo.Items.Add(Localization.UiStrings.aQm)
                            LengthCombo.Items.Add(Localization.UiStrings.aQN)
                            LengthCombo.Items.Add(Localization.UiStrings.aQn)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aQO)
                            LengthCombo.Items.Add(Localization.UiStrings.aQo)
                            LengthCombo.Items.Add(Localization.UiStrings.aQP)
                            LengthCombo.Items.Add(Localization.UiStrings.aQp)
                            LengthCombo.Items.Add(Localization.UiStrings.aQQ)

                        ' pz gets 22 entries, 4 of them Bx. Near the end the runs between Bx items
                        ' shrink to two names each.
                        Case Localization.UiStrings.pz
                            LengthCombo.Items.Add(Localization.UiStrings.aQq)
                            LengthCombo.Items.Add(Localization.UiStrings.aQR)
                            LengthCombo.Items.Add(Localization.UiStrings.aQr)
                            LengthCombo.Items.Add(Localization.UiStrings.aQS)
                            LengthCombo.Items.Add(Localization.UiStrings.aQs)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aQT)
                            LengthCombo.Items.Add(Localization.UiStrings.aQt)
                            LengthCombo.Items.Add(Localization.UiStrings.aQU)
                            LengthCombo.Items.Add(Localization.UiStrings.aQu)
                            LengthCombo.Items.Add(Localization.UiStrings.aQV)
                            LengthCombo.Items.Add(Localization.UiStrings.aQv)
                            LengthCombo.Items.Add(Localization.UiStrings.aQW)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aQw)
                            LengthCombo.Items.Add(Localization.UiStrings.aQX)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aQx)
                            LengthCombo.Items.Add(Localization.UiStrings.aQY)
                            LengthCombo.Items.Add(Localization.UiStrings.Bx)
                            LengthCombo.Items.Add(Localization.UiStrings.aQy)
                            LengthCombo.Items.Add(Localization.UiStrings.aQZ)
                        ' QA gets three entries. It is the one kind in this branch that shows
                        ' GroupBoxKabloPayi.
                        Case Localization.UiStrings.QA
                            LengthCombo.Items.Add(Localization.UiStrings.aQz)
                            LengthCombo.Items.Add(Localization.UiStrings.aqA)
                            LengthCombo.Items.Add(Localization.UiStrings.aqa)
                            ' The group is placed at a fixed point on the form for this kind.
                            GroupBoxKabloPayi.Visible = True : GroupBoxKabloPayi.Location = New Point(5, 140)
                            ' The group's caption is set from aqB each time QA is chosen, so it
                            ' does not depend on any earlier caption.
                            GroupBoxKabloPayi.Text = Localization.UiStrings.aqB
                        ' Qa gets seven entries. GroupBoxKabloPayi stays hidden from the reset at
                        ' the top of this branch.
                        Case Localization.UiStrings.Qa
                            LengthCombo.Items.Add(Localization.UiStrings.aqb)
                            LengthCombo.Items.Add(Localization.UiStrings.aqC)
                            LengthCombo.Items.Add(Localization.UiStrings.aqc)
                            LengthCombo.Items.Add(Localization.UiStrings.aqD)
                            LengthCombo.Items.Add(Localization.UiStrings.aqd)
                            LengthCombo.Items.Add(Localization.UiStrings.aqE)
                            LengthCombo.Items.Add(Localization.UiStrings.aqe)
                    End Select
                    ' The width is widened only in this branch. Nothing in this method sets it
                    ' back for the other branches.
                    LengthCombo.DropDownWidth = 550
                End If

        End Select
        ' This item is appended to every list that reaches this point. The list therefore always
        ' has at least one entry, so index 0 below is always in range.
        LengthCombo.Items.Add(Localization.UiStrings.amw)
        ' Every branch that falls through reaches this step. Its assignment replaces any
        ' SelectedIndex set above, such as the third item in the eR branch or the fifth in the er
        ' branch. Any exception is swallowed here,
        ' and the selection is then left as it was.
        Try
            ' The saved value is read from the per-user VB settings store, with one section per
            ' voltage text and one key per material text. Val turns it into a number, so a
            ' missing setting gives 0. It is used as an index
            ' only when it lies within the list. Otherwise the first item is
            ' selected.
            Dim element As Integer = Val(GetSetting(Localization.UiStrings.bv, DirekTipCombo.Text, DirekKindCombo.Text & Localization.UiStrings.amY, 0))
            ' A saved "3" with five items selects index 3. A saved "7" with five items, or a
            ' negative value, selects index 0 instead. Val returns a Double, and the assignment to
            ' Integer rounds it, so a saved "2.6" becomes index 3.
            If element >= 0 AndAlso element < LengthCombo.Items.Count Then
                ' Setting SelectedIndex raises LengthCombo's SelectedIndexChanged event when the
                ' index changes, and islemyapma is still True at that moment.
                LengthCombo.SelectedIndex = element
            Else
                ' Index 0 is the first entry the branch added, or the common item when the branch
                ' added nothing.
                LengthCombo.SelectedIndex = 0
            End If
        Catch ex As Exception

        End Try

        ' The kind text is tested in order and the first match wins, so a kind containing both akv
        ' and akw takes the akv default. Setting Text selects the matching item when the list
        ' holds one.
        If DirekTipCombo.Text = Localization.UiStrings.gI Then
            ' Under gI the akv and akw kinds both take MinAgDemirDirek. The akv default adds the
            ' akW prefix in front of it, and the akw default uses it bare.
            If DirekKindCombo.Text.Contains(Localization.UiStrings.akv) Then
                LengthCombo.Text = Localization.UiStrings.akW & MinAgDemirDirek
            ElseIf DirekKindCombo.Text.Contains(Localization.UiStrings.akw) Then
                ' The bare value is used as text, so an item is selected only when one equals
                ' MinAgDemirDirek written out as text.
                LengthCombo.Text = MinAgDemirDirek
            ElseIf DirekKindCombo.Text.Contains(Localization.UiStrings.akX) Then
                ' This builds the same akx-prefixed text as the size 9 entries above.
                LengthCombo.Text = Localization.UiStrings.akx & MinimumBetonDirekTepe
            ElseIf DirekKindCombo.Text.Contains(Localization.UiStrings.akY) Then
                ' The akY default is MinAgAgacDirek as it stands, with no prefix.
                LengthCombo.Text = MinAgAgacDirek
            End If
        End If
        ' This block is independent of the gI block above. It tests the same four kind markers in
        ' the same order and uses the Og minimum values.
        If DirekTipCombo.Text = Localization.UiStrings.gi Then
            If DirekKindCombo.Text.Contains(Localization.UiStrings.akv) Then
                ' As under gI, akv adds the akW prefix, here in front of MinOgDemirDirek. The gi
                ' jK branch lists only names containing akW, so this text can select one of them
                ' when the value forms such a name.
                LengthCombo.Text = Localization.UiStrings.akW & MinOgDemirDirek
            ElseIf DirekKindCombo.Text.Contains(Localization.UiStrings.akw) Then
                ' The akw default under gi uses MinOgDemirDirek without a prefix.
                LengthCombo.Text = MinOgDemirDirek
            ElseIf DirekKindCombo.Text.Contains(Localization.UiStrings.akX) Then
                ' This builds the same "size & FD & length" text as the generated entries. For
                ' example, 12 and 4 give the text made for dbm = 12 and dBoy = 400.
                LengthCombo.Text = DirekOgMinDirekBoyu & Localization.UiStrings.FD & MinimumBetonDirekTepeOG
            ElseIf DirekKindCombo.Text.Contains(Localization.UiStrings.akY) Then
                ' The akY default under gi is MinOgAgacDirek as it stands.
                LengthCombo.Text = MinOgAgacDirek
            End If
        End If

        ' This is applied after the saved-selection step so that it overrides it for this voltage
        ' and kind.
        If DirekTipCombo.Text = Localization.UiStrings.eR AndAlso DirekKindCombo.Text = Localization.UiStrings.gk Then
            LengthCombo.Text = Localization.UiStrings.ani
        End If


        ' This uses Contains instead of equality, so any kind text that includes gk gets this
        ' default.
        If DirekTipCombo.Text = Localization.UiStrings.gj AndAlso DirekKindCombo.Text.Contains(Localization.UiStrings.gk) Then
            ' This is set last, after the saved selection. A gj kind containing gk therefore
            ' always ends with this text requested, whatever index was stored.
            LengthCombo.Text = Localization.UiStrings.aqF
        End If

        ' islemyapma goes back to False only after every default assignment above, so any event
        ' those assignments raise still sees it True. The eu early exit never reaches this line.
        islemyapma = False

    End Sub

End Class
End Namespace
