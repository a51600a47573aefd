' Handles the region, city and year pickers, the item list and the add, run and delete buttons of
' the planning quantity form, and keeps PlanningState in step with what the user picks. Picking a
' city sets the region combo through GetBolgeFromSehir, and that change fires the region handler,
' which stores and persists the region. The run button first applies the year setup in
' Bfiyatguncelle and then dispatches on metrajMetod. Items added by hand or deleted from the list
' go into or out of the first list in PlanningState.ItemsByCode, and most handlers end by calling
' hesaptazele.
Imports ObjLib
Imports ObjLib.CAD
Imports App.Symbols
Imports Localization

Namespace Planlama
Partial Public Class PlanlamaMetraj
   Inherits WeifenLuo.WinFormsUI.Docking.DockContent

   ''' <summary>
   ''' Runs both when the user picks a region and when ComboIl_SelectedIndexChanged sets
   ''' SelectedIndex. The text is converted implicitly into RowCount and saved as the "Bolge"
   ''' setting, so it is kept between sessions.
   ''' </summary>
   Private Sub ComboBolge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBolge.SelectedIndexChanged
      PlanningState.RowCount = ComboBolge.Text
      SaveSetting(UiStrings.bv(), UiStrings.CI(), "Bolge", ComboBolge.Text)

      hesaptazele()
   End Sub

   Private Sub ComboIl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSehir.SelectedIndexChanged
      ' Region numbers start at 1 and combo indexes at 0, so region 2 selects index 1. A city
      ' missing from the table yields 0 and thus index -1, which clears the region selection.
      Me.ComboBolge.SelectedIndex = GetBolgeFromSehir(Me.ComboBoxSehir.Text) - 1
      SaveSetting(UiStrings.bv(), UiStrings.CI(), "Il", Me.ComboBoxSehir.Text)
   End Sub

   ''' <summary>
   ''' Compares the city name in order against the UiStrings entries, and the first match returns
   ''' its region 1, 2 or 3.
   ''' </summary>
   Public Function GetBolgeFromSehir(ByVal il As String) As Integer
      Select Case il
         Case UiStrings.bmJ()
            Return 2
         Case UiStrings.bmj()
            Return 3
         Case UiStrings.bmK()
            Return 2
         Case UiStrings.bmk()
            Return 3
         Case UiStrings.bmL()
            Return 2
         Case UiStrings.bml()
            Return 2
         Case UiStrings.bmM()
            Return 2
         Case UiStrings.bmm()
            Return 2
         Case UiStrings.bmN()
            Return 3
         Case UiStrings.bmn()
            Return 3
         Case UiStrings.bmO()
            Return 1
         Case UiStrings.bmo()
            Return 1
         Case UiStrings.bmP()
            Return 2
         Case UiStrings.bmp()
            Return 3
         Case UiStrings.bmQ()
            Return 3
         Case UiStrings.bmq()
            Return 1
         Case UiStrings.bmR()
            Return 3
         Case UiStrings.bmr()
            Return 3
         Case UiStrings.bmS()
            Return 2
         Case UiStrings.bms()
            Return 2
         Case UiStrings.bmT()
            Return 1
         Case UiStrings.bmt()
            Return 1
         Case UiStrings.bmU()
            Return 2
         Case UiStrings.bmu()
            Return 2
         Case UiStrings.bmV()
            Return 2
         Case UiStrings.bmv()
            Return 3
         Case UiStrings.bmW()
            Return 2
         Case UiStrings.bmw()
            Return 1
         Case UiStrings.bmX()
            Return 3
         Case UiStrings.bmx()
            Return 3
         Case UiStrings.bmY()
            Return 3
         Case UiStrings.bmy()
            Return 2
         Case UiStrings.bmZ()
            Return 2
         Case UiStrings.bmz()
            Return 3
         Case UiStrings.bNA()
            Return 3
         Case UiStrings.bNa()
            Return 3
         Case UiStrings.bNB()
            Return 2
         Case UiStrings.bNb()
            Return 3
         Case UiStrings.bNC()
            Return 2
         Case UiStrings.bNc()
            Return 1
         Case UiStrings.bND()
            Return 1
         Case UiStrings.bNd()
            Return 3
         Case UiStrings.bNE()
            Return 2
         Case UiStrings.bNe()
            Return 2
         Case UiStrings.bNF()
            Return 3
         Case UiStrings.bNf()
            Return 2
         Case UiStrings.bNG()
            Return 2
         Case UiStrings.bNg()
            Return 2
         Case UiStrings.bNH()
            Return 2
         Case UiStrings.bNh()
            Return 1
         Case UiStrings.bNI()
            Return 2
         Case UiStrings.bNi()
            Return 1
         Case UiStrings.bNJ()
            Return 2
         Case UiStrings.bNj()
            Return 2
         Case UiStrings.bNK()
            Return 3
         Case UiStrings.bNk()
            Return 1
         Case UiStrings.bNL()
            Return 3
         Case UiStrings.bNl()
            Return 2
         Case UiStrings.bNM()
            Return 2
         Case UiStrings.bNm()
            Return 3
         Case UiStrings.bNN()
            Return 2
         Case UiStrings.bNn()
            Return 2
         Case UiStrings.bNO()
            Return 3
         Case UiStrings.bNo()
            Return 2
         Case UiStrings.bNP()
            Return 3
         Case UiStrings.bNp()
            Return 1
         Case UiStrings.bNQ()
            Return 2
         Case UiStrings.bNq()
            Return 3
         Case UiStrings.bNR()
            Return 2
         Case UiStrings.bNr()
            Return 3
         Case UiStrings.bNS()
            Return 3
         Case UiStrings.bNs()
            Return 3
         Case UiStrings.bNT()
            Return 1
         Case UiStrings.bNt()
            Return 2
         Case UiStrings.bNU()
            Return 3
         Case UiStrings.bNu()
            Return 3
         Case UiStrings.bNV()
            Return 2
         Case UiStrings.bNv()
            Return 3
         Case UiStrings.bNW()
            Return 1
         Case UiStrings.bNw()
            Return 2
         Case UiStrings.bNX()
            Return 2
         ' Any name that matches no entry returns 0. Callers subtract 1 from the result, so 0 must
         ' stay the no-match value for the region combo to be cleared rather than set.
         Case Else
            Return 0
      End Select
   End Function


   Private Sub btnMetrajYap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
      ' While an operation is pending, the click is ignored without a message.
      If classplanlama.islemyapma = True Then
         Exit Sub
      End If

      ' Runs before the dispatch so that the year choice is applied before any quantity run
      ' starts.
      Bfiyatguncelle()
      ' The flag is True only while the dispatched run is in progress.
      classplanlama.MetrajFormAcik = True

      ' Values 0 and 2 both call MetrajYapKomut, with False and True respectively, and 1 calls
      ' MetrajYapTrafo. Any other value runs nothing, but the refreshes below still happen.
      Select Case metrajMetod
         Case 0
            classplanlama.MetrajYapKomut(False)
         Case 1
            classplanlama.MetrajYapTrafo()
         Case 2
            classplanlama.MetrajYapKomut(True)
      End Select

      classplanlama.MetrajFormAcik = False
      hesaptazele()

      ' The material combo is refilled after the run, and the figures are refreshed once more
      ' after that.
      PriceListHelpers.FillMaterialCombo(ToolStripComboBox1)
      hesaptazele()
   End Sub

#Region "Hesaplama Tipi"
   Public Sub Bfiyatguncelle()
      ' The year text "300" switches the toolbar to date-range mode, which shows the date combos
      ' and hides region and city. Any other text does the reverse.
      If ComboBoxYil.Text = "300" Then
         ComboBolge.Visible = False
         ComboBoxSehir.Visible = False
         StartDateComboBox.Visible = True
         EndDateComboBox.Visible = True
         SecondSeparator.Visible = True
         ' Each date combo goes to its first entry only when nothing is selected yet. Setting
         ' index 0 on an empty combo throws.
         If StartDateComboBox.SelectedIndex < 0 Then StartDateComboBox.SelectedIndex = 0
         If EndDateComboBox.SelectedIndex < 0 Then EndDateComboBox.SelectedIndex = 0
      Else
         ComboBolge.Visible = True
         ComboBoxSehir.Visible = True
         StartDateComboBox.Visible = False
         EndDateComboBox.Visible = False
         SecondSeparator.Visible = False
      End If

      ' The year text is passed on in both branches.
      classplanlama.bfGuncelle(ComboBoxYil.Text)
   End Sub

   Private Sub CBTip_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxHesaplamaYontem.SelectedIndexChanged
      ' Stores the raw index, so the order of the combo's entries defines the mode numbers, and a
      ' cleared combo stores -1.
      PlanningState.CalculationMode = ComboBoxHesaplamaYontem.SelectedIndex
   End Sub

   Private Sub buragekle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEkle.Click
      hesapeklebasla()
   End Sub

   Sub hesapeklebasla()
      Dim vNokta As String = ToolStripStatusLabel1.Text
      ' The chosen poz is read from the status label. A label equal to UiStrings.Bx() means
      ' nothing has been chosen yet.
      If vNokta = UiStrings.Bx() Then
         MsgBox("Önce eklemek istediğiniz pozu seçiniz!")
         Exit Sub
      ElseIf TextBoxMetraj.Text = UiStrings.Bx() Then
         MsgBox("Miktar değeri boş bırakılamaz!")
         TextBoxMetraj.Focus()
         Exit Sub
      End If

      ' Defaults to the string "0" through implicit conversion. This value is used when the label
      ' has no selection part.
      Dim bselect As String = 0
      If vNokta.Contains(UiStrings.GA()) Then
         ' The label is split on ';', so for "A;B" bselect becomes "A" and vNokta becomes "B".
         bselect = vNokta.Split(";"c)(0)
         vNokta = vNokta.Split(";"c)(1)
      End If

      ' A typed '.' becomes ',' so that "2.5" reads as 2,5 under a comma-decimal culture. Text
      ' that is not a number is rejected with a message.
      Dim mikatr As Double
      If Not Double.TryParse(TextBoxMetraj.Text.Replace(".", ","), mikatr) Then
         MsgBox("Miktar değeri geçersiz!")
         TextBoxMetraj.Focus()
         Exit Sub
      End If

      Dim caprapor As Boolean
      ' Both checkboxes are one-shot options: each is read for this item and then unchecked, so
      ' the next item starts without them.
      If CheckBoxCiftDirek.Checked = True Then
         caprapor = True
         CheckBoxCiftDirek.Checked = False
      End If

      Dim Kalite As Integer = 0
      If CheckBoxBuyukAralikli.Checked = True Then
         Kalite = 1
         CheckBoxBuyukAralikli.Checked = False
      End If

      ' The item type is parsed from the unit label, and the calculation mode in effect right now
      ' is stored with the item.
      Dim block1 As New MetrajPozTip(bselect, vNokta, mikatr, PlanningState.ParseItemType(LabelMetrajMiktar.Text), caprapor, Kalite, PlanningState.CalculationMode)
      block1.Ozelpoz = True

      ' The new item goes only into the first value list of ItemsByCode. When the collection is
      ' empty, the item is dropped without notice.
      If PlanningState.ItemsByCode.Count > 0 Then
         PlanningState.ItemsByCode.Values(0).Add(block1)
      End If

      hesaptazele()

      hesaptazele()
   End Sub
#End Region

   Private Sub BListSayfa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
      ' Pany is reset to 0 before the refresh.
      Pany = 0
      hesaptazele()

      hesaptazele()
   End Sub

   Private Sub ListView1_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListViewPozMalzemeler.ItemSelectionChanged
      ' The grid edits the object held in the row's Tag directly, not a copy of it.
      PropertyGrid1.SelectedObject = e.Item.Tag

      PropertyGrid1.Invalidate()
   End Sub

   Private Sub PropertyGridsPlan_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs)
      ' Refreshes after a grid edit so that changes to a tagged item show up in the figures.
      hesaptazele()
   End Sub

   Private Sub guncelle_malz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
      If TextBoxBetonNakliye.Text <> UiStrings.Bx() Then
         ' As in hesapeklebasla, '.' becomes ',' before the implicit conversion. A field equal to
         ' UiStrings.Bx() leaves the stored value unchanged.
         PlanningState.ScaleFactor = TextBoxBetonNakliye.Text.Replace(".", ",")
      End If
      If TextBoxAgacNakliye.Text <> UiStrings.Bx() Then
         PlanningState.BaseQuantity = TextBoxAgacNakliye.Text.Replace(".", ",")
      End If

      hesaptazele()
   End Sub

   Private Sub dgvPoz_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewPozMalzemeler.MouseClick
      If e.Button = MouseButtons.Right Then
         ' Only a right click opens the menu, and it appears at the screen cursor position.
         ContextMenuStrip1.Show(Cursor.Position)
      End If
   End Sub

   Private Sub tsmElemanDelAyap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SilToolStripMenuItem.Click
      ' Each selected row's Tag is removed from the first value list of ItemsByCode, the same list
      ' that hesapeklebasla adds to.
      For Each vI As ListViewItem In ListViewPozMalzemeler.SelectedItems
         If PlanningState.ItemsByCode.Count > 0 Then
            Dim mpsingle = DirectCast(vI.Tag, MetrajPozTip)

            PlanningState.ItemsByCode.Values(0).Remove(mpsingle)

         End If
      Next

      ' The grid is cleared because it may still show an object that was just removed.
      PropertyGrid1.SelectedObject = Nothing
      PropertyGrid1.Invalidate()

      hesaptazele()
   End Sub

End Class
End Namespace
