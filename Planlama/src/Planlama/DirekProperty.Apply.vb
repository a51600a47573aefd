' Handles the OK click of the pole property form. It copies the form's controls into the shared
' classplanlama state and the selected symbol's properties, then updates an existing drawing
' symbol or starts inserting a new one. Control runs from top to bottom: late-bound pushes to the
' main form, material rows from TraversListView, then a branch on GenelDirekTipi that checks cable
' input or reads transformer fields, and finally saved combo choices. A failed check shows a
' message and leaves with Exit Sub, but the state writes made before it are kept. The method reads
' and writes classplanlama fields directly, so the order of its steps decides what the export and
' grid calls at the end see.
Namespace Planlama
Partial Public Class DirekProperty
    Inherits Form

    Private Sub ApplyDirekSettings(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        ' Late-bound chain: the gF member of the active main form is read, and three of its
        ' properties are then set to the selected symbol's TesisDurumu. This happens before any
        ' check below, so the push stands even when the handler later aborts.
        CallByName(CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.gF(), CallType.Get), Localization.UiStrings.amT(), CallType.Let, classplanlama.secilenSembolProp.TesisDurumu)
        CallByName(CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.gF(), CallType.Get), Localization.UiStrings.amt(), CallType.Let, classplanlama.secilenSembolProp.TesisDurumu)
        CallByName(CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.gF(), CallType.Get), Localization.UiStrings.amU(), CallType.Let, classplanlama.secilenSembolProp.TesisDurumu)

        ' These shared-state writes also come before the checks, so an abort further down still
        ' leaves YeniDirekNo set and both templates cleared.
        classplanlama.YeniDirekNo = DirekNoTextBox.Text
        classplanlama.TemplateTaslakdirek = Nothing
        classplanlama.TemplateTaslakiletken = Nothing
        check_box_durum_kontrol()

        ' When the checkbox is ticked, at least one row must have a first column that contains the
        ' nP text. If none does, the user sees a message and nothing after this point runs: the
        ' material list is not rebuilt and the form stays open.
        If SectionalizerPresentCheck.Checked = True Then
            Dim varMi As Boolean = False
            For Each Item As ListViewItem In TraversListView.Items
                If Item.SubItems(0).Text.Contains(Localization.UiStrings.nP()) = True Then
                    varMi = True
                    Exit For
                End If
            Next
            If varMi = False Then
                MsgBox(Localization.UiStrings.amu())
                Exit Sub
            End If
        End If
        ' The list is cleared first so it holds exactly one entry per current row. Each entry is
        ' the row text plus sub-items 1 to 4, separated by GA and ended with GK, so every row
        ' needs at least five sub-items.
        classplanlama.secilenSembolProp.MalzemePozList.Clear()
        For Each Item As ListViewItem In TraversListView.Items
            classplanlama.secilenSembolProp.MalzemePozList.Add(Item.Text & Localization.UiStrings.GA() & Item.SubItems(1).Text & Localization.UiStrings.GA() & Item.SubItems(2).Text & Localization.UiStrings.GA() & Item.SubItems(3).Text & Localization.UiStrings.GA() & Item.SubItems(4).Text & Localization.UiStrings.GK())
        Next

        Select Case classplanlama.secilenSembolProp.GenelDirekTipi
            Case Localization.UiStrings.eu()
                ' The two cable checks run only when DirekTypeGroup is taller than 70 pixels. A
                ' shorter group skips them and goes straight to the conversion below.
                If DirekTypeGroup.Height > 70 Then
                    If KofreKesitLabel.Text = Localization.UiStrings.Bx() Then
                        MsgBox(Localization.UiStrings.amV())
                        Exit Sub
                    End If
                    ' The text goes through the same FB-to-Fe replacement used on the next
                    ' conversion. It is then compared numerically to zero through implicit
                    ' conversion, so zero or negative input is rejected with a message.
                    If KofreTextGuc.Text.Replace(Localization.UiStrings.FB(), Localization.UiStrings.Fe()) <= 0 Then
                        MsgBox(Localization.UiStrings.amv())
                        Exit Sub
                    End If
                End If
                Dim cable_length As Double = KofreTextGuc.Text.Replace(Localization.UiStrings.FB(), Localization.UiStrings.Fe())

                ' The section data comes from the label's Tag, while the check above tested the
                ' label's Text. The two must be kept in step by whatever code fills the label.
                classplanlama.KofreKesit = KofreKesitLabel.Tag

                classplanlama.KofreGuc = cable_length

                ' When KofreKesit equals Bx, nothing is parsed and aktif_iletkenbilgi and
                ' MalzemeAttributeList are left exactly as they were.
                If classplanlama.KofreKesit = Localization.UiStrings.Bx() Then
                Else

                    ' Tag is expected to be a record of at least thirteen semicolon-separated
                    ' fields in the fixed order read below, index 0 to 12.
                    Dim spl As String() = classplanlama.KofreKesit.Split(New Char() {CType(";", Char)})

                    ' The filled record is assigned back to classplanlama.aktif_iletkenbilgi after
                    ' the With block, so the shared field holds the new values whether the type is
                    ' a structure or a class.
                    Dim iletkenBilgi As ObjLib.iletken_history_type = classplanlama.aktif_iletkenbilgi
                    With iletkenBilgi
                        .AG2 = spl(0)
                        .CheckGevsekBag = spl(1)
                        .CheckToprak = spl(2)
                        .CheckToprakKesit = spl(3)
                        .ComboCinsi = spl(4)
                        .ComboKabloAdedi = spl(5)
                        .ComboGerilim = spl(6)
                        .ComboTesisDurumu = spl(7)
                        .ComboIletkenTertibi = spl(8)
                        .ComboKabloTipi = spl(9)
                        .ComboSebekeTuru = spl(10)
                        .DosemeSekli = spl(11)
                        .ComboDevreAdedi_ = spl(12)
                    End With
                    classplanlama.aktif_iletkenbilgi = iletkenBilgi

                    ' After clearing, the list holds exactly one entry. It is the part of
                    ' ComboKabloTipi before the first tab, followed by six more conductor fields,
                    ' each joined by GK.
                    classplanlama.MalzemeAttributeList.Clear()

                    classplanlama.MalzemeAttributeList.Add(
                                                            iletkenBilgi.ComboKabloTipi.Split(
                                                                New Char() {CType(vbTab, Char)})(0) &
                                                        Localization.UiStrings.GK() &
                                                        iletkenBilgi.ComboIletkenTertibi &
                                                        Localization.UiStrings.GK() &
                                                        iletkenBilgi.ComboKabloAdedi &
                                                        Localization.UiStrings.GK() &
                                                        iletkenBilgi.ComboGerilim &
                                                        Localization.UiStrings.GK() &
                                                        iletkenBilgi.ComboCinsi &
                                                        Localization.UiStrings.GK() &
                                                        iletkenBilgi.ComboSebekeTuru &
                                                        Localization.UiStrings.GK() &
                                                        iletkenBilgi.ComboDevreAdedi_
                                                        )

                End If
            Case Localization.UiStrings.aD
                ' Every conversion in this branch is inside the Try. A failure stops the remaining
                ' assignments without a message, and the handler goes on to the saved settings and
                ' the symbol update with whatever was assigned before it.
                Try
                    classplanlama.secilenSembolProp.TrafoGerilim1 = ComboTrafoGerilim.Text
                    classplanlama.secilenSembolProp.TrafoGerilim2 = ComboTrafoGerilim2.Text
                    classplanlama.secilenSembolProp.TrafoGucu = TrafoPowerCombo.Text
                    ' A TrafoGerilim1 of 380 or 154 forces TrafoGucu to 0, overriding the value
                    ' just read from TrafoPowerCombo.
                    If classplanlama.secilenSembolProp.TrafoGerilim1 = 380 Or classplanlama.secilenSembolProp.TrafoGerilim1 = 154 Then
                        classplanlama.secilenSembolProp.TrafoGucu = 0
                    End If

                    classplanlama.secilenSembolProp.TrafoCinsi = ComboTrafoCinsi.Text
                    classplanlama.secilenSembolProp.TrafoBaglantiGrubu = ConnectionGroupCombo.Text
                    classplanlama.secilenSembolProp.TrafoSargiTipi = TrafoWindingTypeCombo.Text
                    classplanlama.secilenSembolProp.TrafoUk = TextTrafoUk.Text
                    classplanlama.secilenSembolProp.TrafoUkr = TextTrafoUr.Text
                    classplanlama.secilenSembolProp.TrafoPk = ComboBoxTrafoPk.Text
                    ' An input equal to Bx is replaced by its default before conversion, and the
                    ' default is written back into the control so the form shows the value that
                    ' was stored. The same pattern repeats for each load, factor and year field.
                    If ConnectedLoadTextBox.Text = Localization.UiStrings.Bx() Then
                        ConnectedLoadTextBox.Text = Localization.UiStrings.fB()
                    End If
                    classplanlama.secilenSembolProp.TrafoBagliYukToplami = CDbl(ConnectedLoadTextBox.Text)

                    If Me.PotentialLoadTextBox.Text = Localization.UiStrings.Bx() Then
                        Me.PotentialLoadTextBox.Text = Localization.UiStrings.fB()
                    End If
                    classplanlama.secilenSembolProp.TrafoMuhtemelTopluYuk = CDbl(Me.PotentialLoadTextBox.Text)
                    If PowerFactorTextBox.Text = Localization.UiStrings.Bx() Then
                        PowerFactorTextBox.Text = Localization.UiStrings.amW()
                    End If
                    classplanlama.secilenSembolProp.TrafoCosq = CDbl(PowerFactorTextBox.Text)
                    If TextTrafoDiversite.Text = Localization.UiStrings.Bx() Then
                        TextTrafoDiversite.Text = Localization.UiStrings.nI()
                    End If
                    ' Diversity has two replaced inputs, Bx and FE, and both map to the same nI
                    ' default.
                    If TextTrafoDiversite.Text = Localization.UiStrings.FE() Then
                        TextTrafoDiversite.Text = Localization.UiStrings.nI()
                    End If
                    classplanlama.secilenSembolProp.TrafoDiversite = CDbl(TextTrafoDiversite.Text)
                    If Comboimalyili.Text = Localization.UiStrings.Bx() Then
                        Comboimalyili.Text = Localization.UiStrings.aja()
                    End If
                    classplanlama.secilenSembolProp.TrafoimalYili = CInt(Comboimalyili.Text)
                Catch ex As Exception

                End Try

            Case Localization.UiStrings.eR,
                Localization.UiStrings.et,
                Localization.UiStrings.BP,
                Localization.UiStrings.o

                ' TrafoGerilim1 is taken from the combo only when it still equals Bx, so an
                ' earlier value is kept. In this branch TrafoGerilim2 is never assigned, and only
                ' its combo text is overwritten.
                If classplanlama.secilenSembolProp.TrafoGerilim1 = Localization.UiStrings.Bx Then
                    classplanlama.secilenSembolProp.TrafoGerilim1 = ComboTrafoGerilim.Text
                End If
                ComboTrafoGerilim2.Text = Localization.UiStrings.aMI()

                If classplanlama.secilenSembolProp.GenelDirekTipi = Localization.UiStrings.et Then
                    ' The first two characters of DirekKindCombo pick the power table. For the px
                    ' prefix nothing is derived, so TrafoPowerCombo keeps its current text.
                    Dim getir As String = Microsoft.VisualBasic.Left(DirekKindCombo.Text, 2)
                    Select Case getir
                        Case Localization.UiStrings.px

                        Case Localization.UiStrings.pY,
                            Localization.UiStrings.py,
                            Localization.UiStrings.ol
                            If LengthCombo.Text <> Localization.UiStrings.amw Then
                                ' The number is the third dot-separated part of the first
                                ' space-separated token of LengthCombo. For example, "A.B.1250 x"
                                ' gives 1250, which is below 1300 and so selects 630.
                                Dim yil As Integer = LengthCombo.Text.Split(New Char() {CType(" ", Char)})(0).Split(New Char() {CType(".", Char)})(2)
                                ' Bands are 100 wide from below 1200 up to 2600, and the sequence
                                ' 400, 630, 1000, 1250, 1600 repeats every 500. A value of 2600 or
                                ' more matches no band and leaves TrafoGucu unchanged.
                                If yil < 1200 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 400
                                ElseIf yil < 1300 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 630
                                ElseIf yil < 1400 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 1000
                                ElseIf yil < 1500 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 1250
                                ElseIf yil < 1600 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 1600
                                ElseIf yil < 1700 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 400
                                ElseIf yil < 1800 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 630
                                ElseIf yil < 1900 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 1000
                                ElseIf yil < 2000 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 1250
                                ElseIf yil < 2100 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 1600
                                ElseIf yil < 2200 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 400
                                ElseIf yil < 2300 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 630
                                ElseIf yil < 2400 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 1000
                                ElseIf yil < 2500 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 1250
                                ElseIf yil < 2600 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 1600
                                End If
                                TrafoPowerCombo.Text = classplanlama.secilenSembolProp.TrafoGucu
                            Else
                                TrafoPowerCombo.Text = 0
                            End If

                        Case Localization.UiStrings.pZ
                            If LengthCombo.Text <> Localization.UiStrings.amw Then
                                Dim yil As Integer = LengthCombo.Text.Split(New Char() {CType(" ", Char)})(0).Split(New Char() {CType(".", Char)})(2)
                                ' This table repeats 400, 630, 1000 every 300 from below 1200 up
                                ' to 1700. For example, 1450 falls below 1500 and gives 400, and
                                ' 1700 or more leaves TrafoGucu unchanged.
                                If yil < 1200 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 400
                                ElseIf yil < 1300 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 630
                                ElseIf yil < 1400 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 1000
                                ElseIf yil < 1500 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 400
                                ElseIf yil < 1600 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 630
                                ElseIf yil < 1700 Then
                                    classplanlama.secilenSembolProp.TrafoGucu = 1000
                                End If
                                TrafoPowerCombo.Text = classplanlama.secilenSembolProp.TrafoGucu
                            Else
                                TrafoPowerCombo.Text = 0
                            End If
                    End Select

                End If

                ' This branch has no Try, so unlike the aD branch a non-numeric value in any of
                ' the converted controls below raises out of the handler.
                If TrafoPowerCombo.Text = Localization.UiStrings.amX Then
                    TrafoPowerCombo.Text = Localization.UiStrings.fB()
                End If
                classplanlama.secilenSembolProp.TrafoGucu = CDbl(TrafoPowerCombo.Text)

                classplanlama.secilenSembolProp.TrafoCinsi = ComboTrafoCinsi.Text
                classplanlama.secilenSembolProp.TrafoBaglantiGrubu = ConnectionGroupCombo.Text
                classplanlama.secilenSembolProp.TrafoSargiTipi = TrafoWindingTypeCombo.Text
                classplanlama.secilenSembolProp.TrafoUk = TextTrafoUk.Text
                classplanlama.secilenSembolProp.TrafoUkr = TextTrafoUr.Text
                classplanlama.secilenSembolProp.TrafoPk = ComboBoxTrafoPk.Text
                If ConnectedLoadTextBox.Text = Localization.UiStrings.Bx() Then
                    ConnectedLoadTextBox.Text = Localization.UiStrings.fB()
                End If
                classplanlama.secilenSembolProp.TrafoBagliYukToplami = CDbl(ConnectedLoadTextBox.Text)
                If Me.PotentialLoadTextBox.Text = Localization.UiStrings.Bx() Then
                    Me.PotentialLoadTextBox.Text = Localization.UiStrings.fB()
                End If
                classplanlama.secilenSembolProp.TrafoMuhtemelTopluYuk = CDbl(Me.PotentialLoadTextBox.Text)
                If PowerFactorTextBox.Text = Localization.UiStrings.Bx() Then
                    PowerFactorTextBox.Text = Localization.UiStrings.amW()
                End If
                classplanlama.secilenSembolProp.TrafoCosq = CDbl(PowerFactorTextBox.Text)
                If TextTrafoDiversite.Text = Localization.UiStrings.Bx() Then
                    TextTrafoDiversite.Text = Localization.UiStrings.nI()
                End If
                If TextTrafoDiversite.Text = Localization.UiStrings.FE() Then
                    TextTrafoDiversite.Text = Localization.UiStrings.nI()
                End If
                classplanlama.secilenSembolProp.TrafoDiversite = CDbl(TextTrafoDiversite.Text)
                If Comboimalyili.Text = Localization.UiStrings.Bx() Then
                    Comboimalyili.Text = Localization.UiStrings.aja()
                End If
                classplanlama.secilenSembolProp.TrafoimalYili = CInt(Comboimalyili.Text)

        End Select


        ' SaveSetting stores both combo texts in the Visual Basic per-user registry settings under
        ' the bv application and the amx section. They are saved whenever a type-specific check
        ' has not already aborted.
        SaveSetting(Localization.UiStrings.bv, Localization.UiStrings.amx, Localization.UiStrings.amY, LengthCombo.Text)
        SaveSetting(Localization.UiStrings.bv, Localization.UiStrings.amx, Localization.UiStrings.amy, DirekKindCombo.Text)
        classplanlama.secilenSembolProp.DirekTipiAdi = LengthCombo.Text

        classplanlama.SonDirekTipi = classplanlama.secilenSembolProp.GenelDirekTipi
        ' An existing selected symbol is updated in place. Otherwise a new symbol is inserted, or
        ' a copy is prepared, depending on the button caption.
        If Not SecilenSembol Is Nothing Then

            ' check_box_durum_kontrol runs a second time here, after all property values have been
            ' written, just before the block update reads them.
            check_box_durum_kontrol()

            App.Symbols.EntityExporter.UpdatePoleBlock(classplanlama.secilenSembolProp, SecilenSembol)

            secilensembol_layer_update(SecilenSembol)

            ' The type refresh and regen run after the block and layer updates, so the redraw
            ' reflects the new properties. The three late-bound document calls follow it.
            SecilenSembol.DirekTipiGuncelle(False)
            SecilenSembol.regen()
            CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.mx(), CallType.Method, False)
            CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.mY(), CallType.Method)
            CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.my(), CallType.Method)

            Grideisle(SecilenSembol)
            ' The material list is cleared only after the export and grid calls, so those calls
            ' run while it still holds the rows built earlier.
            classplanlama.secilenSembolProp.MalzemePozList.Clear()

            CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.gF(), CallType.Get), Localization.UiStrings.amZ(), CallType.Get), Localization.UiStrings.amz(), CallType.Method)
            ' Exit Sub skips the Me.Hide at the end, so on this path the form is not hidden by
            ' this handler.
            Exit Sub

        Else
            ' A caption other than HD inserts a new symbol. The HD caption instead keeps the
            ' current properties as secilenSembolProp_copy and changes the caption to mN.
            If OkButton.Text <> Localization.UiStrings.HD Then
                If classplanlama.secilenSembolProp.GenelDirekTipi = Localization.UiStrings.gj Then
                    ' A gj pole whose DirekTipiAdi is one of these eight names is inserted as type
                    ' eR, and GenelDirekTipi is changed before the insert call reads it.
                    If {Localization.UiStrings.alB, Localization.UiStrings.alb, Localization.UiStrings.alC, Localization.UiStrings.alc, Localization.UiStrings.aNA, Localization.UiStrings.aNa, Localization.UiStrings.aNB, Localization.UiStrings.aNb}.Contains(classplanlama.secilenSembolProp.DirekTipiAdi) Then
                        classplanlama.secilenSembolProp.GenelDirekTipi = Localization.UiStrings.eR
                    End If
                End If
                classplanlama.direk_sembol_ekle(classplanlama.secilenSembolProp.GenelDirekTipi,
                                                classplanlama.secilenSembolProp.DirekCinsi,
                                                OwnershipCombo.Text,
                                                FacilityCombo.SelectedIndex)
            Else
                classplanlama.secilenSembolProp_copy = Nothing

                ' This assigns secilenSembolProp itself to the copy field, with no cloning in this
                ' code.
                classplanlama.secilenSembolProp_copy = classplanlama.secilenSembolProp
                OkButton.Text = Localization.UiStrings.mN()
            End If
        End If
        Me.Hide()
    End Sub

End Class
End Namespace
