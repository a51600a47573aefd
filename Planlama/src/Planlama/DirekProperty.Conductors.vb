' Handles the conductor-related controls of the pole property form. Checkbox handlers write pole
' flags through EntityExporter, then show, hide or refill dependent controls. A lookup in an
' embedded table fills the transformer voltage and short-circuit fields. Label and button clicks
' go through iletken_sec, which opens FormYeralti modally and formats the chosen section with
' BuildCableDescription, itself relying on classplanlama. SecilenSembol may be Nothing and is
' checked before its attributes are read. The output-cable panel is rebuilt from scratch whenever
' the output count changes.
Imports ObjLib
Imports App.Symbols
Imports Localization
Imports System.Linq

Namespace Planlama
    Partial Public Class DirekProperty
        Inherits System.Windows.Forms.Form

        Private Sub ArmatureAngleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboArmaturAci.SelectedIndexChanged
            ' The combo text is copied as-is into the selected symbol's properties, so an empty
            ' selection stores empty text.
            classplanlama.secilenSembolProp.AydArmaturAci = ComboArmaturAci.Text
        End Sub

        Private Sub DirectModeToggled(ByVal sender As Object, ByVal e As EventArgs) Handles CheckKonsol.CheckedChanged
            ' The flag is written before any UI change, so it follows the checkbox both when it is
            ' checked and when it is unchecked.
            EntityExporter.SetPoleFlag(DirekOzellikFlag.TOPRAK_ILKE_MARKIZ, CheckKonsol.Checked)
            If CheckKonsol.Checked = True Then
                Label27.Visible = True
                ComboPotansBoyu.Visible = True
                ComboPotansBoyu.Enabled = True
                ' Clearing first keeps repeated checking from appending duplicate options.
                ComboPotansBoyu.Items.Clear()
                PotansPresentCheck.Checked = False
                ' HASSAS is the fallback when no symbol is selected or the symbol lacks the
                ' attribute, which leads to the first option pair below.
                Dim direktasimatiptemp As direktasimatip = direktasimatip.HASSAS
                If Not SecilenSembol Is Nothing Then
                    If SecilenSembol.Attributes.ContainsKey(UiStrings.Direktasimatip) Then
                        ' The attribute's DefaultValue is treated as the stored value and
                        ' converted implicitly to the enum.
                        direktasimatiptemp = SecilenSembol.Attributes(UiStrings.Direktasimatip).DefaultValue
                    End If
                End If

                ' Both branches add TasliAyirmazBetonarme second, so only the first option
                ' differs.
                If direktasimatiptemp = direktasimatip.HASSAS OrElse direktasimatiptemp = direktasimatip.CevreTopraklamasi Then
                    ComboPotansBoyu.Items.Add(UiStrings.AyirmazToprak)
                    ComboPotansBoyu.Items.Add(UiStrings.TasliAyirmazBetonarme)
                Else
                    ComboPotansBoyu.Items.Add(UiStrings.HavaAlicisi)
                    ComboPotansBoyu.Items.Add(UiStrings.TasliAyirmazBetonarme)

                End If
                ' Selecting index 0 keeps the refilled combo from showing blank.
                ComboPotansBoyu.SelectedIndex = 0
            Else
                Label27.Visible = False
                ComboPotansBoyu.Visible = False
                ComboPotansBoyu.Enabled = False

            End If
        End Sub

        Private Sub ReverseModeToggled(ByVal sender As Object, ByVal e As EventArgs) Handles CheckOgKonsol.CheckedChanged
            ' While checked, both presence checkboxes are hidden. When unchecked, the potans
            ' checkbox always returns, and the travers checkbox returns only if the pole type text
            ' equals UiStrings.ahsap.
            EntityExporter.SetPoleFlag(DirekOzellikFlag.TOPRAK_IACK_GARNITURU, CheckOgKonsol.Checked)
            If CheckOgKonsol.Checked Then
                PotansPresentCheck.Visible = False
                TraversPresentCheck.Visible = False
            Else
                PotansPresentCheck.Visible = True
                If DirekTipCombo.Text = UiStrings.ahsap Then
                    TraversPresentCheck.Visible = True
                End If
            End If


        End Sub

        Private Sub ComputeCurrentFromTable(ByVal sender As Object, ByVal e As EventArgs) Handles TextTeias.SelectedIndexChanged
            If Not TextTeias.Text = UiStrings.none Then
                Dim balik = UiStrings.EnerjiAydinlatmaArmaturleri
                Dim mytxtassembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly() ' mevcut assembly alınıyor
                ' The resource name is the assembly name, UiStrings.nk and the table name, and it
                ' is decoded with code page 1254.
                Using stream As IO.Stream = mytxtassembly.GetManifestResourceStream(mytxtassembly.GetName.Name & UiStrings.nk & balik), reader As New IO.StreamReader(stream, System.Text.Encoding.GetEncoding(1254))

                    ' The table is scanned line by line, and Exit While stops at the first row
                    ' whose first two tab-separated columns, joined by a space, equal the combo
                    ' text.
                    While reader.Peek >= 0
                        Dim stringler As String() = Trim(reader.ReadLine).Trim.Split(vbTab)
                        ' Single-column rows are skipped, but a matching row must also have
                        ' columns 2 and 3, or the indexing below throws.
                        If stringler.Count > 1 Then
                            If stringler(0) + UiStrings.space + stringler(1) = TextTeias.Text Then
                                ' Column 2 is compared numerically through implicit conversion.
                                ' Anything above 370 is clamped to 380, so 400 becomes 380 while
                                ' 370 stays.
                                If stringler(2) > 370 Then
                                    stringler(2) = 380
                                End If
                                ' islemyapma is True only while ComboTrafoGerilim is being set
                                ' below, and it is reset right after.
                                classplanlama.islemyapma = True
                                ' If no case matches, ComboTrafoGerilim keeps its previous text.
                                Select Case stringler(2)
                                    Case UiStrings.cLass1
                                        ComboTrafoGerilim.Text = stringler(2)
                                    Case UiStrings.sinif2
                                        ComboTrafoGerilim.Text = UiStrings.sinif2
                                    Case UiStrings.cLass3, UiStrings.Sinif4
                                        ComboTrafoGerilim.Text = UiStrings.cLass3
                                End Select
                                classplanlama.islemyapma = False
                                ' The result is truncated sqrt(3) × voltage × column 3 / 1000,
                                ' with UiStrings.nk removed from column 3. For example, 380 and
                                ' 100 give 1.732×380×100/1000 = 65.8, which becomes 65.
                                TextBoxSk.Text = Int(Math.Sqrt(3) * Val(ComboTrafoGerilim.Text) * Val(stringler(3).Replace(UiStrings.nk, UiStrings.none)) / 1000)

                                Exit While
                            End If
                        End If
                    End While

                End Using
            End If
        End Sub



        ''' <summary>
        ''' Nothing or the none text yields the none text. Any other input must expose PropertyEx
        ''' returning at least 13 entries in a fixed order.
        ''' </summary>
        Private Function BuildCableDescription(ByVal tempObj As Object) As String
            Dim KESIT_TEXT = UiStrings.none
            If tempObj Is Nothing Then
                Return KESIT_TEXT
            Else
                If tempObj = UiStrings.none Then
                    Return KESIT_TEXT
                End If
            End If
            ' Positions 0 to 12 map one-to-one onto the iht fields, so reordering the stored array
            ' would shift every field.
            Dim tip = tempObj.PropertyEx(UiStrings.iletken_history_type)
            Dim iht As New iletken_history_type
            iht.AG2 = tip(0)
            iht.CheckGevsekBag = tip(1)
            iht.CheckToprak = tip(2)
            iht.CheckToprakKesit = tip(3)
            iht.ComboCinsi = tip(4)
            iht.ComboKabloAdedi = tip(5)
            iht.ComboGerilim = tip(6)
            iht.ComboTesisDurumu = tip(7)
            iht.ComboIletkenTertibi = tip(8)
            iht.ComboKabloTipi = tip(9)
            iht.ComboSebekeTuru = tip(10)
            iht.DosemeSekli = tip(11)
            iht.ComboDevreAdedi_ = tip(12)

            Dim KabloSayisi = iht.ComboKabloAdedi
            Dim DevreSayisi = iht.ComboDevreAdedi_
            Dim textDevreSayisi = UiStrings.none
            Dim txtDevre = UiStrings.none
            ' Circuit and cable counts appear only when above 1. For example, DevreSayisi 2 adds
            ' "2" plus Kez in front and Kablo after.
            If DevreSayisi > 1 Then
                textDevreSayisi = CStr(DevreSayisi) + UiStrings.Kez
                txtDevre = UiStrings.Kablo
            End If

            Dim textKabloSayis = UiStrings.none
            Dim textKablo = UiStrings.none

            If KabloSayisi > 1 Then
                textKabloSayis = CStr(KabloSayisi) + UiStrings.Kez
                textKablo = UiStrings.Kablo
            End If

            ' The section key is the text before the first tab of the cable-type entry.
            Dim KESIT = iht.ComboKabloTipi.Split(vbTab)(0)

            Dim temp = classplanlama.get_Kesit_poz_bilgi(iht.ComboKabloTipi, KESIT, iht.ComboIletkenTertibi, iht.ComboGerilim, 2)

            ' temp must contain at least two space-separated parts. The first and second parts are
            ' joined around UiStrings.x, with count prefixes and cable suffixes in between.
            KESIT_TEXT = textDevreSayisi + textKabloSayis + (temp.Split(" "c))(0) + textKablo + txtDevre & UiStrings.x + (temp.Split(" "c))(1)

            Return KESIT_TEXT
        End Function

        ''' <summary>
        ''' Opens the cable dialog below label c, then stores the raw selection in c.Tag and its
        ''' formatted text in c.Text.
        ''' </summary>
        Public Sub iletken_sec(ByVal c As Label)
            Dim KabloKesitFormu As New FormYeralti
            KabloKesitFormu.ComboSebekeTuru.Text = UiStrings.Hava
            ' Only a label named Notr gets NotrKategori; other labels keep the dialog's default
            ' category.
            Select Case c.Name
                Case UiStrings.Notr
                    KabloKesitFormu.GenelKategori = UiStrings.NotrKategori
            End Select
            KabloKesitFormu.KABLO_GERILIM = UiStrings.none

            ' YildizBag gets 2 cables and index 40. Other labels get index 36 when transformer
            ' power is below 101 and 37 otherwise; for example, 100 gives 36 and 160 gives 37.
            ' Empty text parses to 0 and also gives 36.
            Select Case c.Name
                Case UiStrings.YildizBag
                    KabloKesitFormu.KABLO_ADEDI = 2
                    KabloKesitFormu.KABLO_GERILIM = UiStrings.KABLO_GERILIM_3_15_35
                    KabloKesitFormu.KABLO_YALITIM_CINSI = UiStrings.Izole
                    KabloKesitFormu.KABLO_TURU = 0
                    KabloKesitFormu.KABLO_KESIT_INDEX = 40
                Case Else
                    If Val(TrafoPowerCombo.Text) < 101 Then
                        KabloKesitFormu.KABLO_ADEDI = 0
                        KabloKesitFormu.KABLO_GERILIM = UiStrings.KABLO_GERILIM_3_15_35
                        KabloKesitFormu.KABLO_YALITIM_CINSI = UiStrings.Izole
                        KabloKesitFormu.KABLO_TURU = 0
                        KabloKesitFormu.KABLO_KESIT_INDEX = 36
                    Else
                        KabloKesitFormu.KABLO_ADEDI = 0
                        KabloKesitFormu.KABLO_GERILIM = UiStrings.KABLO_GERILIM_3_15_35
                        KabloKesitFormu.KABLO_YALITIM_CINSI = UiStrings.Izole
                        KabloKesitFormu.KABLO_TURU = 0
                        KabloKesitFormu.KABLO_KESIT_INDEX = 37
                    End If
            End Select

            ' Offsets of c, its parent and its grandparent are added to the form's position, which
            ' puts the dialog just below the label. This requires c to have at least two parent
            ' levels.
            KabloKesitFormu.Location = New Point(Me.Left + c.Parent.Parent.Left + c.Parent.Left + c.Left + 2, Me.Top + c.Parent.Parent.Top + c.Parent.Top + c.Top + c.Height + 35)

            KabloKesitFormu.ShowDialog()

            ' The selection is read before Dispose, since the form is unusable afterwards.
            Dim SecilenKesit As String = KabloKesitFormu.SecilenKesit
            KabloKesitFormu.Dispose()

            ' On cancel, the label's tag and text are both cleared.
            If SecilenKesit = UiStrings.IPTAL_Issue_13711_ Then
                c.Tag = Nothing
                c.Text = UiStrings.none
            Else
                Dim KESIT_TEXT = BuildCableDescription(SecilenKesit)

                If SecilenKesit <> UiStrings.none Then
                    c.Tag = SecilenKesit
                    c.Text = KESIT_TEXT

                    Select Case c.Name
                        Case UiStrings.YildizBag

                        Case Else
                            ' For labels other than YildizBag, the text after the first 'x' loses
                            ' Kablo and has y replaced, then is parsed into toprakkesit. CInt
                            ' throws if the part before the first space is not numeric.
                            Dim stringler() As String = KESIT_TEXT.Split("x"c)
                            If stringler(1).Contains(UiStrings.Kablo) Then
                                stringler(1) = stringler(1).Replace(UiStrings.Kablo, UiStrings.none)
                            End If
                            Dim toprakkesit As Integer = CInt(stringler(1).Replace(UiStrings.y, UiStrings.x).Split(" "c)(0))

                    End Select

                End If
            End If

        End Sub

        Private Sub RebuildConductorControls(ByVal sender As Object, ByVal e As EventArgs) Handles ComboCikisSayisi.SelectedIndexChanged
            ' ToArray takes a copy, so disposing controls, which removes them from the panel, does
            ' not disturb the loop.
            For Each ct As Control In PanelCikisKablolari.Controls.Cast(Of Control)().ToArray()
                ct.Dispose()
            Next
            PanelCikisKablolari.Controls.Clear()

            If SecilenSembol Is Nothing Then
                If ComboCikisSayisi.Text <> UiStrings.none Then
                    Dim ar As Integer

                    ' The none text produces no rows. Any other text must be an integer, or CInt
                    ' throws.
                    For ar = 0 To CInt(ComboCikisSayisi.Text) - 1
                        AddInputRow(ar, UiStrings.none, UiStrings.none, CInt(UiStrings.Yox), 15)
                    Next
                End If
            Else
                ' The two attributes are created with the none value when missing, so later reads
                ' of the symbol find them.
                If Not SecilenSembol.Attributes.ContainsKey(UiStrings.PaneliToprakDirenci) Then
                    EntityExporter.AddAttributeToEntity(UiStrings.PaneliToprakDirenci, UiStrings.none, SecilenSembol)
                End If
                If Not SecilenSembol.Attributes.ContainsKey(UiStrings.PaneliToprakIletken) Then
                    EntityExporter.AddAttributeToEntity(UiStrings.PaneliToprakIletken, UiStrings.none, SecilenSembol)
                End If
                If SecilenSembol.Attributes.ContainsKey(UiStrings.PaneliToprakIletken) Then
                    Dim PaneliToprakIletken As String = SecilenSembol.Attributes(UiStrings.PaneliToprakIletken).DefaultValue
                End If
                If ComboCikisSayisi.Text <> UiStrings.none Then
                    Dim ar As Integer

                    For ar = 0 To CInt(ComboCikisSayisi.Text) - 1
                        ' Rows are built exactly as in the no-symbol branch; a symbol only adds
                        ' the attribute setup above.
                        AddInputRow(ar, UiStrings.none, UiStrings.none, CInt(UiStrings.Yox), 15)
                    Next
                End If

            End If

        End Sub

        ''' <summary>
        ''' Clicking the label and clicking Button12 both route to iletken_sec with the same label.
        ''' </summary>
        Private Sub OnFirstConductorClick(ByVal sender As Object, ByVal e As EventArgs) Handles KofreKesitLabel.Click
            iletken_sec(KofreKesitLabel)


        End Sub

        Private Sub OnFirstConductorActivated(ByVal sender As Object, ByVal e As EventArgs) Handles Button12.Click
            iletken_sec(KofreKesitLabel)


        End Sub

        ''' <summary>
        ''' Combobox22 is passed to iletken_sec as a Label, both from its own click and from
        ''' Button4.
        ''' </summary>
        Private Sub OnSecondConductorClick(ByVal sender As Object, ByVal e As EventArgs) Handles Combobox22.Click
            iletken_sec(Combobox22)


        End Sub

        Private Sub OnSecondConductorActivated(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
            iletken_sec(Combobox22)


        End Sub
    End Class
End Namespace
