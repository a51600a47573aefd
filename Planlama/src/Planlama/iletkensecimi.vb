' Holds a form whose cascading combo boxes pick a line's network type, laying mode, voltage, kind,
' cable type, counts and section, and then either update an already drawn polyline or get the
' document ready to draw a new one. Changing the network type runs
' combo_sebeke_turu_havai_kontrol, which fills ComboGerilim. Its selection fills ComboCinsi, that
' fills ComboKabloTipi, and that fills ComboIletkenTertibi from the selected price book. Grideisle
' loads a picked polyline's attributes into the controls and sets ButtonDraw.Text to
' UiStrings.Hc(). ButtonDraw_Click reads that text as its mode flag: Hc() edits, HD() collects
' selections into lists, and any other value prepares drawing. Results go out through shared
' globals such as aktif_iletkenbilgi, iletken_history, MalzemeAttributeList and tesistipi, and
' through settings saved with SaveSetting.
Imports ObjLib
Imports Localization
Imports App.Symbols

Namespace Planlama
    Public Class iletkensecimi
        Dim EditActive As String
        ''' <summary>
        ''' Hit-test result whose SubItem receives the text of TextEdited when
        ''' ComboBoxEdit_LostFocus runs, so it must point at the cell being edited before that
        ''' handler fires.
        ''' </summary>
        Dim Galias As ListViewHitTestInfo
        ''' <summary>
        ''' In-place editor box; ComboBoxEdit_LostFocus copies its text into Galias.SubItem and
        ''' hides it.
        ''' </summary>
        Dim TextEdited As New TextBox
        ''' <summary>
        ''' Polyline being edited. Nothing means the form is in new-drawing mode. Grideisle reads
        ''' every attribute from it, and ButtonDraw_Click passes it to secilen_cizgi_guncelle when
        ''' the button shows UiStrings.Hc().
        ''' </summary>
        Public Secileniletken As ObjLib.PolyLineObj
        ''' <summary>
        ''' Second polyline that shares both endpoints with Secileniletken, found by Grideisle on
        ''' layers whose name contains UiStrings.mS(). ButtonDraw_Click updates it only for network
        ''' type UiStrings.gi().
        ''' </summary>
        Public Secileniletken2ag As ObjLib.PolyLineObj
        Public SecileniletkenList As List(Of ObjLib.PolyLineObj)
        ''' <summary>
        ''' Persistent list of section texts that is only appended to, with a Contains check before
        ''' each add, so repeated fills of the combos add no duplicates here.
        ''' </summary>
        Dim ComboItemsListeklenen As New List(Of String)
        ''' <summary>
        ''' In HD() mode, ButtonDraw_Click clears this list and puts the attribute key first. For a
        ''' laying mode other than UiStrings.Hg(), it then appends a record of composite section,
        ''' section text, cable count, laying mode, network type and installation index.
        ''' </summary>
        Public EklenenKesitList As New List(Of String)

        Public Sub New()
            InitializeComponent()
        End Sub

        ''' <summary>
        ''' Main action. It saves the current choices, and its result depends on ButtonDraw.Text:
        ''' Hc() updates the selected polyline(s) and returns early, HD() stores the choice in lists
        ''' and hides the form, and any other text prepares the document for drawing. Every path
        ''' that gets past the first check calls kablolari_yukle and persists the settings first.
        ''' </summary>
        Private Sub ButtonDraw_Click(sender As System.Object, e As System.EventArgs) Handles ButtonDraw.Click
            ' With no usable section chosen, it shows the UiStrings.BUC() message and stops before
            ' any setting is saved.
            If ComboIletkenTertibi.Text = UiStrings.Bx() Then
                MsgBox(UiStrings.BUC())
                Return
            End If

            kablolari_yukle()
            ' Copies the loose-connection checkbox into the shared GevsekBag flag, clears the
            ' OG/AG second-section text, and drops both drawing templates, so the next drawing
            ' starts from the current choices.
            GevsekBag = CheckGevsekBag.Checked
            iletken_kesit_og_ag = UiStrings.Bx()
            TemplateTaslakdirek = Nothing
            TemplateTaslakiletken = Nothing
            ' Persists the choices under the same keys that iletkenloadsettings reads back.
            ' Voltage, cable count and circuit count are stored as SelectedIndex values, and the
            ' rest as display text.
            SaveSetting(UiStrings.bv(), UiStrings.mn(), UiStrings.mO(), ComboSebekeTuru.Text)
            SaveSetting(UiStrings.bv(), UiStrings.mn(), UiStrings.mo(), ComboDosemeSekli.Text)
            SaveSetting(UiStrings.bv(), UiStrings.mn(), UiStrings.arb(), ComboGerilim.SelectedIndex)
            SaveSetting(UiStrings.bv(), UiStrings.mn(), UiStrings.arC(), ComboCinsi.Text)
            SaveSetting(UiStrings.bv(), UiStrings.mn(), UiStrings.arc(), ComboKabloTipi.Text)
            SaveSetting(UiStrings.bv(), UiStrings.mn(), UiStrings.arD(), ComboKabloAdedi.SelectedIndex)
            SaveSetting(UiStrings.bv(), UiStrings.mn(), UiStrings.ard(), ComboDevreAdedi.SelectedIndex)
            SaveSetting(UiStrings.bv(), UiStrings.mn(), UiStrings.arE(), ComboIletkenTertibi.Text)

            ' Writes the newest history entries, at most nine, to settings keys UiStrings.DC() &
            ' 0, 1, 2 and so on, newest first. Example: Count = 4 gives i = 3, 2, 1, 0 as keys 0
            ' to 3, and the i > -1 guard skips the five negative indices. Count = 12 gives i = 11
            ' down to 3.
            Dim counter As Integer = 0
            For i As Integer = iletken_history.Count - 1 To iletken_history.Count - 9 Step -1
                If i > -1 Then
                    ' A failing entry is skipped. Because counter only grows after a successful
                    ' save, the written keys stay contiguous.
                    Try
                        Dim _Value As ObjLib.iletken_history_type = iletken_history.Values(i)
                        ' Thirteen fields joined by UiStrings.GA(), in the same order as
                        ' SecilenKesitAttribute below, so a saved history string matches its
                        ' dictionary key.
                        Dim _degerler As String = _Value.AG2 & UiStrings.GA() & _Value.CheckGevsekBag & UiStrings.GA() & _Value.CheckToprak & UiStrings.GA() & _Value.CheckToprakKesit & UiStrings.GA() & _Value.ComboCinsi & UiStrings.GA() & _Value.ComboKabloAdedi & UiStrings.GA() & _Value.ComboGerilim & UiStrings.GA() & _Value.ComboTesisDurumu & UiStrings.GA() & _Value.ComboIletkenTertibi & UiStrings.GA() & _Value.ComboKabloTipi & UiStrings.GA() & _Value.ComboSebekeTuru & UiStrings.GA() & _Value.DosemeSekli & UiStrings.GA() & _Value.ComboDevreAdedi_
                        SaveSetting(UiStrings.DB(), UiStrings.Db(), UiStrings.DC() & counter, _degerler)
                        counter += 1
                    Catch ex As Exception

                    End Try
                End If
            Next

            Dim KablolarHatAdet As Integer = 0
            Dim KablolarHatDevreAdedi As Integer = 0
            Dim astring As String = UiStrings.Bx()

            ' The cable type's first tab-separated field (its position code) and the cable count
            ' are read only for laying mode UiStrings.Hg(). Otherwise astring keeps its initial
            ' value and the count stays 0.
            If ComboDosemeSekli.Text = UiStrings.Hg() Then
                astring = ComboKabloTipi.Text.Split(vbTab)(0)
                KablolarHatAdet = Val(ComboKabloAdedi.Text)
            End If
            ' Val parses the leading number once the UiStrings.Hn() suffix is removed; text
            ' without a leading number yields 0.
            KablolarHatDevreAdedi = Val(ComboDevreAdedi.Text.Replace(UiStrings.Hn(), UiStrings.Bx()))
            Dim SecilenParcaPozBirimFiyat As String = ComboIletkenTertibi.Text

            ' Edit mode, entered through Grideisle. The selected polyline is rewritten in place
            ' and no new drawing is prepared.
            If ButtonDraw.Text = UiStrings.Hc() Then
                ' For cable position codes containing any of three markers, the section text is
                ' replaced by what get_Kesit_poz_bilgi returns, cut at the first space.
                If astring.Contains(UiStrings.BUc()) = True Or astring.Contains(UiStrings.BUD()) = True Or astring.Contains(UiStrings.BUd()) = True Then
                    SecilenParcaPozBirimFiyat = get_Kesit_poz_bilgi(ComboKabloTipi.Text, astring, SecilenParcaPozBirimFiyat, ComboGerilim.SelectedIndex, 1)
                    SecilenParcaPozBirimFiyat = SecilenParcaPozBirimFiyat.Split(" ")(0)
                End If

                ' Works on a local copy and writes it back to aktif_iletkenbilgi, so the stored
                ' current info reflects this edit whether the type is a structure or a class.
                Dim temp1 As ObjLib.iletken_history_type = aktif_iletkenbilgi
                If ComboBoxAg2.Visible Then
                    temp1.AG2 = ComboBoxAg2.Text
                Else
                    temp1.AG2 = UiStrings.Bx()
                End If
                temp1.CheckGevsekBag = CheckGevsekBag.Checked
                temp1.CheckToprak = CheckToprak.Checked
                temp1.CheckToprakKesit = ComboCelikList.Text
                temp1.ComboCinsi = ComboCinsi.Text
                temp1.ComboKabloAdedi = KablolarHatAdet
                temp1.ComboDevreAdedi_ = KablolarHatDevreAdedi
                temp1.ComboGerilim = ComboGerilim.SelectedIndex
                temp1.ComboTesisDurumu = ComboTesisDurumu.SelectedIndex
                temp1.ComboIletkenTertibi = ComboIletkenTertibi.Text
                temp1.ComboKabloTipi = ComboKabloTipi.Text
                temp1.ComboSebekeTuru = ComboSebekeTuru.Text
                temp1.DosemeSekli = ComboDosemeSekli.Text

                ' For laying mode UiStrings.HN(), the stored info keeps no cable type.
                Dim astring2 As String = ComboDosemeSekli.Text
                Select Case astring2
                    Case UiStrings.HN()
                        temp1.ComboKabloTipi = UiStrings.Bx()
                End Select
                aktif_iletkenbilgi = temp1

                ' Pushes every current control value onto the edited polyline, including lock,
                ' loose-connection, main-line and sag flags.
                secilen_cizgi_guncelle(Secileniletken, SecilenParcaPozBirimFiyat, ComboKabloTipi.Text, KablolarHatAdet, KablolarHatDevreAdedi, ComboDosemeSekli.Text, ComboGerilim.Text, ComboCinsi.Text, ComboSebekeTuru.Text, ComboTesisDurumu.SelectedIndex, CheckToprak.Checked, ComboCelikList.Text, Combo_kilitli.Checked, CheckGevsekBag.Checked, CheckAnahat.Checked, CheckBoxSehim.Checked)
                ' For network type gi, the paired polyline found by Grideisle gets ComboBoxAg2's
                ' section, with voltage fixed to UiStrings.aRq() and network type to
                ' UiStrings.gI(), and all other values as for the main line.
                If ComboSebekeTuru.Text = UiStrings.gi() Then
                    If Secileniletken2ag IsNot Nothing Then
                        secilen_cizgi_guncelle(Secileniletken2ag, ComboBoxAg2.Text, ComboKabloTipi.Text, KablolarHatAdet, KablolarHatDevreAdedi, ComboDosemeSekli.Text, UiStrings.aRq(), ComboCinsi.Text, UiStrings.gI(), ComboTesisDurumu.SelectedIndex, CheckToprak.Checked, ComboCelikList.Text, Combo_kilitli.Checked, CheckGevsekBag.Checked, CheckAnahat.Checked, CheckBoxSehim.Checked)
                    End If
                End If

                ' Clears the one-off flags and counts in the shared info after the update, so the
                ' next new drawing does not inherit them.
                temp1.CheckGevsekBag = False
                temp1.CheckToprak = False
                temp1.ComboKabloAdedi = 0
                temp1.AG2 = UiStrings.Bx()
                temp1.ComboDevreAdedi_ = 0

                aktif_iletkenbilgi = temp1
                classplanlama.refresh()

                ' Late-bound calls by name on the active document, run after the polyline update.
                CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.mx(), CallType.Method, False)
                CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.mY(), CallType.Method)
                CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.my(), CallType.Method)
                ' Leaves edit mode and resets GevsekBag. The Return keeps the drawing preparation
                ' below from running, and the form stays visible in this branch.
                grideislereset()
                GevsekBag = False
                Return
            End If
            ' Drawing preparation for every mode except HD(): the document is set up by name for a
            ' polyline entity. When the UiStrings.BUE() property reads False, layers are added and
            ' the layer from getLayerTipi_iletken is looked up. The same block runs again further
            ' down.
            If ButtonDraw.Text <> UiStrings.HD() Then
                'General Preparetions
                CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.are(), CallType.Method, UiStrings.arF())
                CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.gP(), CallType.Let, ObjLib.EntityType.PolyLine)
                CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.arf(), CallType.Let, True)
                CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.arG(), CallType.Let, ObjLib.EntityType.PolyLine)
                If CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.BUE(), CallType.Get) = False Then
                    layerleriekle()
                    CableTools.FindLayerByName(getLayerTipi_iletken(ComboSebekeTuru.Text, ComboDosemeSekli.Text, ComboTesisDurumu.SelectedIndex))
                End If
            End If
            ' Same position-code lookup as in edit mode, this time for a new line.
            If astring.Contains(UiStrings.BUc()) = True Or astring.Contains(UiStrings.BUD()) = True Or astring.Contains(UiStrings.BUd()) = True Then
                SecilenParcaPozBirimFiyat = get_Kesit_poz_bilgi(ComboKabloTipi.Text, astring, SecilenParcaPozBirimFiyat, ComboGerilim.SelectedIndex, 1)
                SecilenParcaPozBirimFiyat = SecilenParcaPozBirimFiyat.Split(" ")(0)
            End If

            KablolarHatAdet = 0
            KablolarHatDevreAdedi = 0

            ' When either count combo is visible, the section text is wrapped with the counts in
            ' the order circuit text, cable count & Hn(), section, HM(), HM(). With an empty
            ' circuit or cable combo, the matching pair of parts stays at their initial
            ' UiStrings.Bx() value. Grideisle strips these markers again when it reads the section
            ' back.
            If ComboKabloAdedi.Visible Or ComboDevreAdedi.Visible Then
                KablolarHatAdet = Val(ComboKabloAdedi.Text)
                KablolarHatDevreAdedi = Val(ComboDevreAdedi.Text.Replace(UiStrings.Hn(), UiStrings.Bx()))
                Dim KablolarHat1AG As String = UiStrings.Bx()
                Dim KablolarHat2AG As String = UiStrings.Bx()
                If ComboDevreAdedi.Text <> UiStrings.Bx() Then
                    KablolarHat1AG = ComboDevreAdedi.Text
                    KablolarHat2AG = UiStrings.HM()
                End If
                Dim KablolarHat1OG As String = UiStrings.Bx()
                Dim KablolarHat2OG As String = UiStrings.Bx()
                If ComboKabloAdedi.Text <> UiStrings.Bx() Then
                    KablolarHat1OG = ComboKabloAdedi.Text & UiStrings.Hn()
                    KablolarHat2OG = UiStrings.HM()
                End If
                SecilenParcaPozBirimFiyat = KablolarHat1AG & KablolarHat1OG & SecilenParcaPozBirimFiyat & KablolarHat2OG & KablolarHat2AG
            End If

            ' Builds the current-info record for the new line, as in edit mode, and stores it back
            ' into aktif_iletkenbilgi.
            Dim temp As ObjLib.iletken_history_type = aktif_iletkenbilgi
            If ComboBoxAg2.Visible Then
                temp.AG2 = ComboBoxAg2.Text
            Else
                temp.AG2 = UiStrings.Bx()
            End If

            temp.CheckGevsekBag = CheckGevsekBag.Checked
            temp.CheckToprak = CheckToprak.Checked
            temp.CheckToprakKesit = ComboCelikList.Text
            temp.ComboCinsi = ComboCinsi.Text
            temp.ComboDevreAdedi_ = KablolarHatDevreAdedi
            temp.ComboKabloAdedi = KablolarHatAdet
            temp.ComboGerilim = ComboGerilim.SelectedIndex
            temp.ComboTesisDurumu = ComboTesisDurumu.SelectedIndex
            temp.ComboIletkenTertibi = ComboIletkenTertibi.Text
            temp.ComboKabloTipi = ComboKabloTipi.Text
            temp.ComboSebekeTuru = ComboSebekeTuru.Text
            temp.DosemeSekli = ComboDosemeSekli.Text

            ' Here the cable type is cleared by laying-mode index 0 rather than by comparing text.
            If ComboDosemeSekli.SelectedIndex = 0 Then
                temp.ComboKabloTipi = UiStrings.Bx()
            End If
            aktif_iletkenbilgi = temp

            ' Key for iletken_history and for the saved history strings. The thirteen fields
            ' follow the order used in the save loop above.
            Dim SecilenKesitAttribute As String = temp.AG2 & UiStrings.GA() & temp.CheckGevsekBag & UiStrings.GA() & temp.CheckToprak & UiStrings.GA() & temp.CheckToprakKesit & UiStrings.GA() & temp.ComboCinsi & UiStrings.GA() & temp.ComboKabloAdedi & UiStrings.GA() & temp.ComboGerilim & UiStrings.GA() & temp.ComboTesisDurumu & UiStrings.GA() & temp.ComboIletkenTertibi & UiStrings.GA() & temp.ComboKabloTipi & UiStrings.GA() & temp.ComboSebekeTuru & UiStrings.GA() & temp.DosemeSekli & UiStrings.GA() & temp.ComboDevreAdedi_
            If ButtonDraw.Text <> UiStrings.HD() Then
                ' Adds the choice to history only when the same field combination is not there
                ' yet, then rebuilds the history menu. Duplicates are silently ignored.
                If iletken_history.ContainsKey(SecilenKesitAttribute) = False Then
                    iletken_history.Add(SecilenKesitAttribute, temp)
                End If
                CableTools.RebuildHistoryMenu()
            Else
                ' In HD() mode the history is untouched; the key is put first in EklenenKesitList
                ' instead.
                EklenenKesitList.Clear()
                EklenenKesitList.Add(SecilenKesitAttribute)
            End If

            ' Shows the chosen section as the toolbar button tooltip.
            classplanlama.PlanlamaTab.ToolStripButtonIletken.ToolTipText = temp.ComboIletkenTertibi

            If ButtonDraw.Text <> UiStrings.HD() Then
                'General Preparetions
                CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.are(), CallType.Method, UiStrings.arF())
                CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.gP(), CallType.Let, ObjLib.EntityType.PolyLine)
                CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.arf(), CallType.Let, True)
                CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.arG(), CallType.Let, ObjLib.EntityType.PolyLine)
                If CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.BUE(), CallType.Get) = False Then
                    layerleriekle()
                    CableTools.FindLayerByName(getLayerTipi_iletken(ComboSebekeTuru.Text, ComboDosemeSekli.Text, ComboTesisDurumu.SelectedIndex))
                End If
            Else
                ' HD() mode with laying UiStrings.Hg() adds a material record of cable position
                ' code, section, cable count, voltage text, kind, network type and circuit count.
                ' For network types gJ and er, the earthing checkbox and steel choice are appended
                ' after UiStrings.mP().
                If ComboDosemeSekli.Text = UiStrings.Hg() Then
                    If ComboSebekeTuru.Text <> UiStrings.gJ() And ComboSebekeTuru.Text <> UiStrings.er() Then
                        MalzemeAttributeList.Add(ComboKabloTipi.Text.Split(ControlChars.Tab)(0) & UiStrings.GK() & ComboIletkenTertibi.Text & UiStrings.GK() & KablolarHatAdet & UiStrings.GK() & ComboGerilim.Text & UiStrings.GK() & ComboCinsi.Text & UiStrings.GK() & ComboSebekeTuru.Text & UiStrings.GK() & KablolarHatDevreAdedi)
                    Else
                        MalzemeAttributeList.Add(ComboKabloTipi.Text.Split(ControlChars.Tab)(0) & UiStrings.GK() & ComboIletkenTertibi.Text & UiStrings.GK() & KablolarHatAdet & UiStrings.GK() & ComboGerilim.Text & UiStrings.GK() & ComboCinsi.Text & UiStrings.GK() & ComboSebekeTuru.Text & UiStrings.GK() & KablolarHatDevreAdedi & UiStrings.mP() & CheckToprak.Checked & UiStrings.GA() & ComboCelikList.Text)
                    End If
                Else
                    ' HD() mode with any other laying mode records the composite section in
                    ' EklenenKesitList, then the form hides.
                    EklenenKesitList.Add(SecilenParcaPozBirimFiyat & UiStrings.GK() & ComboIletkenTertibi.Text & UiStrings.GK() & KablolarHatAdet & UiStrings.GK() & ComboDosemeSekli.Text & UiStrings.GK() & ComboSebekeTuru.Text & UiStrings.GK() & ComboTesisDurumu.SelectedIndex)
                End If
                Me.Hide()
            End If

            ' Both material lists are emptied and rebuilt from the current choice, so they hold
            ' only the last confirmed line.
            MalzemeAttributeList.Clear()
            MalzemeAttributeList_og_ag.Clear()
            ' Laying mode Hg() produces one record with the same field layout that Grideisle later
            ' reads by position 0 to 6.
            If ComboDosemeSekli.Text = UiStrings.Hg() Then
                If ComboSebekeTuru.Text <> UiStrings.gJ() And ComboSebekeTuru.Text <> UiStrings.er() Then
                    MalzemeAttributeList.Add(ComboKabloTipi.Text.Split(ControlChars.Tab)(0) & UiStrings.GK() & ComboIletkenTertibi.Text & UiStrings.GK() & KablolarHatAdet & UiStrings.GK() & ComboGerilim.Text & UiStrings.GK() & ComboCinsi.Text & UiStrings.GK() & ComboSebekeTuru.Text & UiStrings.GK() & KablolarHatDevreAdedi)
                Else
                    MalzemeAttributeList.Add(ComboKabloTipi.Text.Split(ControlChars.Tab)(0) & UiStrings.GK() & ComboIletkenTertibi.Text & UiStrings.GK() & KablolarHatAdet & UiStrings.GK() & ComboGerilim.Text & UiStrings.GK() & ComboCinsi.Text & UiStrings.GK() & ComboSebekeTuru.Text & UiStrings.GK() & KablolarHatDevreAdedi & UiStrings.mP() & CheckToprak.Checked & UiStrings.GA() & ComboCelikList.Text)
                End If
            Else
                ' pozlariayikla returns tab-separated position entries with a trailing separator,
                ' so the last split element is skipped. Example: "a<tab>b<tab>" splits into three
                ' parts and adds a and b. A single part means nothing was found: a message is
                ' shown, and the method returns before tesistipi is set and before the form hides.
                Dim _KesitPoz() As String = pozlariayikla(ComboIletkenTertibi.Text, KablolarHatAdet, KablolarHatDevreAdedi, ComboDosemeSekli.Text, ComboSebekeTuru.Text).Split(vbTab)
                If _KesitPoz.Count = 1 Then
                    MsgBox(ComboIletkenTertibi.Text & UiStrings.BUe())
                    Return
                End If
                For index = 0 To _KesitPoz.Count - 2
                    ' A nonzero circuit count is appended to each entry after UiStrings.GK().
                    If KablolarHatDevreAdedi = 0 Then
                        MalzemeAttributeList.Add(_KesitPoz(index))
                    Else
                        MalzemeAttributeList.Add(_KesitPoz(index) & UiStrings.GK() & KablolarHatDevreAdedi)
                    End If
                Next

                ' With ComboBoxAg2 visible and filled, its section is stored in
                ' iletken_kesit_og_ag and its position entries go into the separate OG/AG list,
                ' using the same trailing-element rule. An empty result adds nothing and raises no
                ' message.
                If ComboBoxAg2.Visible Then
                    If ComboBoxAg2.Text <> UiStrings.Bx() Then
                        iletken_kesit_og_ag = ComboBoxAg2.Text
                        Dim _AGKesitPoz() As String = pozlariayikla(ComboBoxAg2.Text, KablolarHatAdet, KablolarHatDevreAdedi, ComboDosemeSekli.Text, ComboSebekeTuru.Text).Split(vbTab)
                        If _AGKesitPoz.Count > 1 Then
                            For index = 0 To _AGKesitPoz.Count - 2
                                MalzemeAttributeList_og_ag.Add(_AGKesitPoz(index))
                            Next
                        End If
                    End If
                End If
            End If
            ' The installation type follows the combo, unless the check below overrides it.
            tesistipi = ComboTesisDurumu.SelectedIndex

            ' When the main form's nested gF().gf() property reads 0, any layer whose name
            ' contains UiStrings.gG() and that holds at least one entity forces tesistipi to
            ' HesaplaTipi.Mevcut. The scan stops at the first such layer.
            If CallByName(CallByName(ObjLib.DocumentHost.ActiveMainform1, UiStrings.gF(), CallType.Get), UiStrings.gf(), CallType.Get) = 0 Then
                Dim edshatvarmi As Boolean = False

                For Each Lyr1 As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.cZ(), CallType.Get), UiStrings.cz(), CallType.Get), UiStrings.eY(), CallType.Get)
                    If Lyr1.Name.Contains(UiStrings.gG()) = True Then
                        If Lyr1.CollectionEntities.Count > 0 Then
                            edshatvarmi = True
                            Exit For
                        End If
                    End If
                Next
                If edshatvarmi = True Then
                    tesistipi = ObjLib.HesaplaTipi.Mevcut
                End If
            End If

            Me.Hide()

        End Sub

        ''' <summary>
        ''' Restores saved choices when the form loads. The method itself returns at once unless the
        ''' form is visible.
        ''' </summary>
        Private Sub iletkensecimi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            iletkenloadsettings()
        End Sub

        ''' <summary>
        ''' Loads the attributes of Secileniletken into the controls and switches ButtonDraw into
        ''' edit mode (text Hc(), red back colour). Secileniletken must be set first. Setting the
        ''' network type and laying mode first makes their change handlers refill the dependent
        ''' lists before the later fields are selected. Showing the form afterwards runs
        ''' VisibleChanged, which resets the button text, so the form must already be visible when
        ''' this is called.
        ''' </summary>
        Sub Grideisle()
            ButtonDraw.BackColor = Drawing.Color.Red
            Dim astring As String = Secileniletken.Attributes(UiStrings.HG()).DefaultValue
            ComboSebekeTuru.Text = astring
            Dim dosemesekli As String = Secileniletken.Attributes(UiStrings.Hf()).DefaultValue
            ComboDosemeSekli.Text = dosemesekli
            ' The Hd() attribute holds an index into ComboTesisDurumu, not a voltage text.
            Dim gerilim As Object = Secileniletken.Attributes(UiStrings.Hd()).DefaultValue
            ComboTesisDurumu.SelectedIndex = gerilim
            Dim cins As String = Secileniletken.Attributes(UiStrings.HE()).DefaultValue
            ' A composite section (containing UiStrings.GK()) splits on "|". Field 1, with the
            ' count and marker strings removed, is the second section for ComboBoxAg2, and field 0
            ' is the main section.
            If cins.Contains(UiStrings.GK()) Then
                Dim kablotipi As String = cins.Split("|")(1).ToString
                kablotipi = kablotipi.Replace(UiStrings.BUF(), UiStrings.Bx()).Replace(UiStrings.HK(), UiStrings.Bx())
                kablotipi = kablotipi.Replace(UiStrings.BUf(), UiStrings.Bx()).Replace(UiStrings.HL(), UiStrings.Bx())
                kablotipi = kablotipi.Replace(UiStrings.Hn(), UiStrings.Bx()).Replace(UiStrings.HM(), UiStrings.Bx())
                cins = cins.Split("|")(0)
                ComboBoxAg2.Text = kablotipi
                Secileniletken2ag = Nothing

                ' Looks for the paired polyline: a visible, unfrozen iletken polyline on a layer
                ' named with UiStrings.mS() whose first and last points both lie within 0.001 of
                ' the selected line's first and last points. Start is compared only with start, so
                ' a polyline drawn in reverse does not match.
                Dim structinsert1Otherway As ObjLib.Vector = Secileniletken.Points(0).Location
                Dim structinsert1 As ObjLib.Vector = Secileniletken.Points(Secileniletken.Points.Count - 1).Location
                For Each LyrTemp As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.cZ(), CallType.Get), UiStrings.cz(), CallType.Get), UiStrings.eY(), CallType.Get)
                    If LyrTemp.IsVisible = False Or LyrTemp.isFrozen Then Continue For
                    If LyrTemp.Name.Contains(UiStrings.mS()) = True Then
                        If LyrTemp.IsVisible Then
                            For Each structentity_ptr As IntPtr In LyrTemp.CollectionEntities
                                ' Layer entity lists hold GCHandle pointers, so each entity is
                                ' recovered through its handle's Target.
                                Dim structentity_hndl As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(structentity_ptr)
                                Dim structentity As ObjLib.Entity = DirectCast(structentity_hndl.Target, ObjLib.Entity)
                                Select Case structentity.Type
                                    Case EntityType.PolyLine
                                        If structentity.TypeAlt = EntityType.iletken Then
                                            Dim structpoly As ObjLib.PolyLineObj = CType(structentity, ObjLib.PolyLineObj)
                                            Dim structinsert2Otherway As ObjLib.Vector = structpoly.Points(0).Location
                                            Dim structinsert2 As ObjLib.Vector = structpoly.Points(structpoly.Points.Count - 1).Location
                                            If (structinsert1Otherway - structinsert2Otherway).Lenght() < 0.001 And (structinsert1 - structinsert2).Lenght() < 0.001 Then
                                                Secileniletken2ag = structpoly
                                                ' This leaves only the entity loop. The layer loop
                                                ' continues, so a match on a later layer replaces an
                                                ' earlier one.
                                                Exit For
                                            End If
                                        End If
                                    Case Else

                                End Select
                            Next
                        End If
                    End If
                Next
            End If

            ' Optional flags are applied only when the attribute exists; otherwise the checkbox
            ' keeps its current state.
            If Secileniletken.Attributes.ContainsKey(UiStrings.mp()) Then
                Dim _GevsekBagAttr As ObjLib.AttributeStructureShort = Secileniletken.Attributes(UiStrings.mp())
                CheckGevsekBag.Checked = _GevsekBagAttr.DefaultValue
            End If

            If Secileniletken.Attributes.ContainsKey(UiStrings.mQ()) Then
                Dim _AnahatAttr As ObjLib.AttributeStructureShort = Secileniletken.Attributes(UiStrings.mQ())
                CheckAnahat.Checked = _AnahatAttr.DefaultValue
            End If

            ' The lock button starts with the unlocked image and switches image only when the mq()
            ' attribute exists and is true.
            Combo_kilitli.Image = CType(ResourceAccessor.Image139(), System.Drawing.Image)
            If Secileniletken.Attributes.ContainsKey(UiStrings.mq()) Then
                Dim _SecilenKesitname As ObjLib.AttributeStructureShort = Secileniletken.Attributes(UiStrings.mq())
                Combo_kilitli.Checked = _SecilenKesitname.DefaultValue
                If Combo_kilitli.Checked Then
                    Combo_kilitli.Image = CType(ResourceAccessor.Image073(), System.Drawing.Image)
                Else
                    Combo_kilitli.Image = CType(ResourceAccessor.Image139(), System.Drawing.Image)
                End If
            End If

            ' For laying mode Hg(), the first attribute whose name contains GK() is parsed as a
            ' "|"-separated material record: 0 cable position code, 1 section, 2 cable count, 3
            ' voltage, 4 kind, 6 circuit count or earthing data. A record with three fields or
            ' fewer stops the parsing.
            If dosemesekli = UiStrings.Hg() Then
                For Each Sel_deg As ObjLib.AttributeStructureShort In Secileniletken.Attributes.Values
                    If Sel_deg.Name.Contains(UiStrings.GK()) = True Then
                        Dim degerler As String = Sel_deg.DefaultValue.ToString
                        Dim SecilenKesitAttribute() As String = degerler.Split("|")
                        If SecilenKesitAttribute.Count <= 3 Then
                            Exit For
                        End If

                        cins = SecilenKesitAttribute(1)
                        ' A section containing UiStrings.cy() keeps only the part after the first
                        ' "x", with UiStrings.Fe() replaced by UiStrings.FB().
                        If cins.Contains(UiStrings.cy()) Then cins = cins.Split("x")(1).Replace(UiStrings.Fe(), UiStrings.FB())
                        ComboGerilim.Text = SecilenKesitAttribute(3)
                        ComboCinsi.Text = SecilenKesitAttribute(4)

                        ' Selects the cable type whose first tab field equals the record's
                        ' position code. Selecting it refills the section list through the
                        ' cable-type change handler, before the section is matched below.
                        For Ind As Integer = 0 To ComboKabloTipi.Items.Count - 1
                            If ComboKabloTipi.Items(Ind).ToString.Split(vbTab)(0) = SecilenKesitAttribute(0) Then
                                ComboKabloTipi.SelectedIndex = Ind
                                Exit For
                            End If
                        Next

                        If SecilenKesitAttribute(2) <> UiStrings.fB() Then ComboKabloAdedi.Text = SecilenKesitAttribute(2)
                        ' Matches the section against each list item, normalizing the item through
                        ' a chain of late-bound calls named by UiStrings and comparing it with the
                        ' normalized record section. If the first chain fails, a second one with
                        ' one extra step is tried, and the first match wins. When nothing matches,
                        ' the section keeps whatever the refill selected.
                        For Ind As Integer = 0 To ComboIletkenTertibi.Items.Count - 1
                            Dim aD As Object = ComboIletkenTertibi.Items(Ind)

                            If CBool(CallByName(CallByName(CallByName(CallByName(CallByName(aD, UiStrings.BUG(), CallType.Get, UiStrings.io(), UiStrings.Bx()),
                                        UiStrings.BUg(), CallType.Get),
                                        UiStrings.Bsk(), CallType.Get),
                                        UiStrings.BUG(), CallType.Get, UiStrings.bz(), UiStrings.Bx()),
                                        UiStrings.bS(), CallType.Get, cins.Replace(UiStrings.io(), UiStrings.Bx()).ToUpper.Trim.Replace(UiStrings.bz(), UiStrings.Bx()))) Then
                                ComboIletkenTertibi.Text = ComboIletkenTertibi.Items(Ind)
                                Exit For
                            ElseIf CBool(CallByName(CallByName(CallByName(CallByName(CallByName(CallByName(aD, UiStrings.BUG(), CallType.Get, UiStrings.io(), UiStrings.Bx()),
                                        UiStrings.BUg(), CallType.Get),
                                        UiStrings.BUG(), CallType.Get, UiStrings.HT(), UiStrings.FD()),
                                        UiStrings.Bsk(), CallType.Get),
                                        UiStrings.BUG(), CallType.Get, UiStrings.bz(), UiStrings.Bx()),
                                        UiStrings.bS(), CallType.Get, cins.Replace(UiStrings.io(), UiStrings.Bx()).ToUpper.Trim.Replace(UiStrings.bz(), UiStrings.Bx()))) Then
                                ComboIletkenTertibi.Text = ComboIletkenTertibi.Items(Ind)
                                Exit For
                            End If
                        Next
                        ' Earthing is cleared first and re-checked only when the record carries
                        ' it.
                        CheckToprak.Checked = False
                        If SecilenKesitAttribute.Count > 6 Then
                            If SecilenKesitAttribute(6) <> UiStrings.Bx() Then
                                ComboDevreAdedi.Text = SecilenKesitAttribute(6) & UiStrings.Hn()
                            End If
                        End If
                        ' For network types gJ and er, field 6 is read as earthing data: split on
                        ' ";", the second ":"-part of the first piece decides the checkbox, and
                        ' the second piece names the steel choice. Any parse failure still checks
                        ' earthing and picks the first steel item.
                        If astring = UiStrings.gJ() Or astring = UiStrings.er() Then
                            If SecilenKesitAttribute.Count > 6 Then
                                Try
                                    Dim SecilenToprak As String() = SecilenKesitAttribute(6).Split(";")
                                    If SecilenToprak(0).Split(":")(1) Then
                                        CheckToprak.Checked = True
                                        ComboCelikList.Text = SecilenToprak(1)
                                    End If
                                Catch ex As Exception
                                    CheckToprak.Checked = True
                                    ComboCelikList.SelectedIndex = 0
                                End Try

                            End If
                        End If
                        Exit For
                    End If
                Next
            Else
                ' For any other laying mode, the circuit count comes from field 2 of the first
                ' GK() attribute and is shown only when it is above zero, with the Hn() suffix.
                ComboDevreAdedi.SelectedIndex = 0
                For Each Sel_deg As ObjLib.AttributeStructureShort In Secileniletken.Attributes.Values
                    If Sel_deg.Name.Contains(UiStrings.GK()) = True Then

                        Dim degerler As String = Sel_deg.DefaultValue.ToString
                        Dim SecilenKablo As String() = degerler.Split("|")

                        If SecilenKablo.Count <= 3 Then
                            Exit For
                        End If
                        ' Converts field 2 implicitly to Integer, so a non-numeric field throws
                        ' here.
                        Dim s As Integer = SecilenKablo(2)
                        If s > 0 Then
                            ComboDevreAdedi.Text = s & UiStrings.Hn()
                            Exit For
                        End If
                        Exit For
                    End If

                Next

                ' The section is taken as the raw text from the HE attribute; no matching against
                ' the list is done.
                ComboIletkenTertibi.Text = cins
                CheckBoxSehim.Visible = False
                CheckBoxSehim.Checked = False
                ' The sag option is offered only for laying HN() with installation index 2, and
                ' its state comes from the mR() attribute when present.
                If ComboDosemeSekli.Text = UiStrings.HN() And ComboTesisDurumu.SelectedIndex = 2 Then
                    CheckBoxSehim.Visible = True
                End If
                If Secileniletken.Attributes.ContainsKey(UiStrings.mR()) Then
                    CheckBoxSehim.Checked = Secileniletken.Attributes(UiStrings.mR()).DefaultValue
                End If
            End If

            Label1.Visible = False
            LabelGerilimBilgi.Visible = False
            LabelAkim.Visible = False
            LabelGerilimBilgi.Visible = False
            ' For four network types, and only when the line carries the mz() info attribute,
            ' current and voltage-drop labels are shown. A missing info or cable object is
            ' replaced by a new default instance.
            If astring = UiStrings.gI() OrElse astring = UiStrings.gJ() OrElse astring = UiStrings.hI() OrElse astring = UiStrings.er() Then
                If Secileniletken.Attributes.ContainsKey(UiStrings.mz()) Then
                    Label1.Visible = True
                    LabelGerilimBilgi.Visible = True
                    LabelAkim.Visible = True
                    LabelGerilimBilgi.Visible = True
                    Dim LabelAkimOf As Object = Secileniletken.Attributes(UiStrings.mz()).DefaultValue
                    Dim secileniIletkeHatBilgs As ObjLib.EdsHatBagliBilgi = If(LabelAkimOf Is Nothing, New ObjLib.EdsHatBagliBilgi, DirectCast(LabelAkimOf, ObjLib.EdsHatBagliBilgi))
                    If Secileniletken.Attributes.ContainsKey(UiStrings.mZ()) Then

                        Dim LabelAkimKesit As Object = Secileniletken.Attributes(UiStrings.mZ()).DefaultValue
                        Dim secilenIletkenKesit As ObjLib.kablotipleri = If(LabelAkimKesit Is Nothing, New ObjLib.kablotipleri, DirectCast(LabelAkimKesit, ObjLib.kablotipleri))
                        LabelAkim.Text = Math.Round(secileniIletkeHatBilgs.Akim, 2) & UiStrings.BUH()
                        Dim CarryCapacity As Double = 0
                        ' Carrying capacity is the X of the air rating for laying HN() and of the
                        ' ground rating otherwise. Current at or above capacity turns the label
                        ' red. Example: 120.456 against 100 shows 120.46 and 100 in red.
                        If ComboDosemeSekli.Text = UiStrings.HN() Then CarryCapacity = secilenIletkenKesit.AkimTasimaHava.X Else CarryCapacity = secilenIletkenKesit.AkimTasimaToprak.X
                        If secileniIletkeHatBilgs.Akim >= CarryCapacity Then
                            LabelAkim.Text += UiStrings.BUh() & Math.Round(CarryCapacity, 2) & UiStrings.BUI()
                            LabelAkim.ForeColor = Drawing.Color.Red
                        Else
                            LabelAkim.Text += UiStrings.BUi() & Math.Round(CarryCapacity, 2) & UiStrings.BUJ()
                            LabelAkim.ForeColor = Drawing.Color.Black
                        End If

                        Dim GerilimDustumu As Double = 0
                        ' The voltage drop sums the Gerilim values of the lines whose IDs are
                        ' listed, "|"-separated, in the BUj() attribute of the block found at the
                        ' line's last point. Example: IDs "12|15" with 2.1 and 3.4 give 5.5. The
                        ' sum is shown to four decimals, in red from 5 upward.
                        Dim IdestkenUctakiPole As ObjLib.Vector = Secileniletken.Points(Secileniletken.Points.Count - 1).Location
                        Dim AltKesitBileseni_Iletken As ObjLib.BlockInsert = EntityExporter.FindNearbyBlock(IdestkenUctakiPole, IdestkenUctakiPole)
                        If AltKesitBileseni_Iletken IsNot Nothing Then
                            If AltKesitBileseni_Iletken.Attributes.ContainsKey(UiStrings.BUj()) Then
                                Dim binden_cok_kesinlestirilen_iletkentekibi() As String = AltKesitBileseni_Iletken.Attributes(UiStrings.BUj()).DefaultValue.ToString.Split("|")
                                For Each item In binden_cok_kesinlestirilen_iletkentekibi
                                    ' Each listed ID is converted implicitly to Integer, so a
                                    ' non-numeric entry throws.
                                    Dim bagli_iletkenid As Integer = item
                                    For Each bagliIletkenLayeridLayers As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.cZ(), CallType.Get), UiStrings.cz(), CallType.Get), UiStrings.DA(), CallType.Get)
                                        For Each bagliIletkenPtr As IntPtr In bagliIletkenLayeridLayers.CollectionEntities
                                            Dim bagliIletkenObjectid As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(bagliIletkenPtr)
                                            Dim bagliIletkeninKes2 As ObjLib.Entity = DirectCast(bagliIletkenObjectid.Target, ObjLib.Entity)
                                            If bagliIletkeninKes2.Type = EntityType.PolyLine Then
                                                If bagliIletkeninKes2.TypeAlt = EntityType.iletken Then
                                                    If bagliIletkeninKes2.ID = bagli_iletkenid Then
                                                        Dim Ağırlık As Object = CType(bagliIletkeninKes2, ObjLib.PolyLineObj).Attributes(UiStrings.mz()).DefaultValue
                                                        Dim bagliIletkenSecilenIletkeHatBilgs As ObjLib.EdsHatBagliBilgi = If(Ağırlık Is Nothing, New ObjLib.EdsHatBagliBilgi, DirectCast(Ağırlık, ObjLib.EdsHatBagliBilgi))
                                                        GerilimDustumu += bagliIletkenSecilenIletkeHatBilgs.Gerilim
                                                        ' Leaves only the entity loop of the current layer;
                                                        ' the other layers are still scanned, so an ID found
                                                        ' on several layers is summed more than once.
                                                        Exit For
                                                    End If
                                                End If
                                            End If
                                        Next
                                    Next
                                Next
                            End If

                            ' Without a block at the end point, the drop label stays visible but
                            ' keeps its previous text.
                            LabelGerilimBilgi.Text = UiStrings.BUK() & Math.Round(GerilimDustumu, 4)
                            If GerilimDustumu >= 5 Then
                                LabelGerilimBilgi.Text += UiStrings.BUk()
                                LabelGerilimBilgi.ForeColor = Drawing.Color.Red
                            Else
                                LabelGerilimBilgi.Text += UiStrings.BUL()
                                LabelGerilimBilgi.ForeColor = Drawing.Color.Black
                            End If
                        End If
                    End If
                End If
            End If
            ' Marks edit mode; ButtonDraw_Click checks for exactly this text.
            ButtonDraw.Text = UiStrings.Hc()
        End Sub

        ''' <summary>
        ''' Leaves edit mode. It restores the default button text and colour, drops both selected
        ''' polylines, resets the loose-connection flag and circuit count, and re-applies the sag
        ''' visibility rule (HN() laying with installation index 2).
        ''' </summary>
        Sub grideislereset()
            ButtonDraw.Text = UiStrings.mN()
            ButtonDraw.BackColor = Drawing.Color.FromKnownColor(KnownColor.Control)
            CheckToprak.Checked = False
            Secileniletken = Nothing
            Secileniletken2ag = Nothing

            ComboDevreAdedi.SelectedIndex = 0
            GevsekBag = False
            CheckBoxSehim.Visible = False
            CheckBoxSehim.Checked = False
            If ComboDosemeSekli.Text = UiStrings.HN() And ComboTesisDurumu.SelectedIndex = 2 Then
                CheckBoxSehim.Visible = True
            End If

        End Sub

        ''' <summary>
        ''' Commits an in-place edit. It has no Handles clause, so it runs only where it is wired up
        ''' elsewhere.
        ''' </summary>
        Private Sub ComboBoxEdit_LostFocus(sender As Object, e As EventArgs)
            Galias.SubItem.Text = TextEdited.Text
            TextEdited.Hide()

        End Sub

        ''' <summary>
        ''' Restores the last saved choices, and only while the form is visible. The price book is
        ''' loaded on first use, and the installation type comes from Aktiftesistipi. The remaining
        ''' fields are restored only when no polyline is selected, so edit mode keeps the values
        ''' Grideisle sets.
        ''' </summary>
        Sub iletkenloadsettings()
            If Visible Then
                If SecilenBirimFiyatKitabi Is Nothing Then bf_tedas_2021.ReadBirimFiyat() : SecilenBirimFiyatKitabi = bf_tedas_2021
                tesistipi = Aktiftesistipi
                ComboTesisDurumu.SelectedIndex = tesistipi

                If Secileniletken Is Nothing Then
                    Dim astring As String = GetSetting(UiStrings.bv(), UiStrings.mn(), UiStrings.mO(), UiStrings.gI())
                    ' A numeric stored network type is replaced by the UiStrings.gI() default.
                    If IsNumeric(astring) Then astring = UiStrings.gI()
                    ComboSebekeTuru.Text = astring
                    ComboDosemeSekli.Text = GetSetting(UiStrings.bv(), UiStrings.mn(), UiStrings.mo(), UiStrings.HN())
                    If ComboDosemeSekli.Text = UiStrings.Bx() Then ComboDosemeSekli.Text = UiStrings.HN()

                End If

                ' Refills the voltage list for the restored network type before its saved index is
                ' applied.
                combo_sebeke_turu_havai_kontrol()
                If Secileniletken Is Nothing Then
                    Dim counter As Integer = 0

                    ' A saved voltage index at or beyond the list length falls back to 0. Example:
                    ' saved 3 with a one-item list gives 0.
                    Dim kntr2 As Integer = GetSetting(UiStrings.bv(), UiStrings.mn(), UiStrings.arb(), 0)
                    If kntr2 >= ComboGerilim.Items.Count Then
                        kntr2 = 0
                    End If
                    ComboGerilim.SelectedIndex = kntr2
                    counter = ComboGerilim.SelectedIndex
                    If ComboGerilim.Items.Count > 0 Then
                        If counter > ComboGerilim.Items.Count Then
                            counter = 0
                        End If
                        ComboGerilim.SelectedIndex = counter
                    End If

                    ' Each further value is restored only when its list has items, so a restore
                    ' never selects into an empty combo. A failure on the section is ignored.
                    If ComboCinsi.Items.Count > 0 Then
                        ComboCinsi.Text = GetSetting(UiStrings.bv(), UiStrings.mn(), UiStrings.arC(), UiStrings.aRR())
                    End If
                    If ComboKabloTipi.Items.Count > 0 Then
                        ComboKabloTipi.Text = GetSetting(UiStrings.bv(), UiStrings.mn(), UiStrings.arc(), 0)
                    End If

                    If ComboKabloAdedi.Items.Count > 0 Then
                        ComboKabloAdedi.SelectedIndex = GetSetting(UiStrings.bv(), UiStrings.mn(), UiStrings.arD(), 0)
                        ComboDevreAdedi.SelectedIndex = GetSetting(UiStrings.bv(), UiStrings.mn(), UiStrings.ard(), 0)
                    End If
                    If ComboIletkenTertibi.Items.Count > 0 Then
                        Try
                            ComboIletkenTertibi.Text = GetSetting(UiStrings.bv(), UiStrings.mn(), UiStrings.arE(), UiStrings.Bx())
                        Catch ex As Exception

                        End Try
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Rebuilds the section list for laying mode HN() by network type. For gi it also fills and
        ''' shows ComboBoxAg2 for the second section. For laying Hg() it leaves the list empty,
        ''' since the cable-type handler fills it. The first entry is selected when any exist.
        ''' </summary>
        Sub iletken_doldur()
            ComboIletkenTertibi.Items.Clear()
            ComboBoxAg2.Visible = False

            Dim astring As String = ComboDosemeSekli.Text
            Select Case astring
                Case UiStrings.HN()
                    Dim astring1 As String = ComboSebekeTuru.Text
                    Select Case astring1
                        Case UiStrings.gI()
                            iletken_ortalamakablo_bina_karisik()
                        Case UiStrings.gi()
                            iletken_ortalamakablo_havai()
                            ComboBoxAg2.Visible = True
                            iletken_ortalamakablo_bina_karisik_ogkilitli()
                        Case UiStrings.gj()
                            combo_OG_kilitli_doldur()
                        Case UiStrings.gJ()
                            iletken_ortalamakablo_bina_karisik()
                        Case UiStrings.hI()
                            iletken_ortalamakablo_bina_karisik()
                    End Select
                Case UiStrings.Hg()

            End Select
            If ComboIletkenTertibi.Items.Count > 0 Then ComboIletkenTertibi.SelectedIndex = 0
            ComboIletkenTertibi.DropDownHeight = 200
        End Sub

        Sub iletken_secim_poznobul()
        End Sub

        ''' <summary>
        ''' Appends a fixed set of section entries to ComboIletkenTertibi, after iletken_doldur has
        ''' cleared it.
        ''' </summary>
        Private Sub iletken_ortalamakablo_havai()
            With ComboIletkenTertibi.Items
                .Add(UiStrings.BUl())
                .Add(UiStrings.BUM())
                .Add(UiStrings.BUm())
                .Add(UiStrings.BUN())
                .Add(UiStrings.BUn())
                .Add(UiStrings.mV())
            End With
        End Sub

        ''' <summary>
        ''' Appends the same fixed entries as iletken_ortalamakablo_havai, in the same order.
        ''' </summary>
        Private Sub combo_OG_kilitli_doldur()
            With ComboIletkenTertibi.Items
                .Add(UiStrings.BUl())
                .Add(UiStrings.BUM())
                .Add(UiStrings.BUm())
                .Add(UiStrings.BUN())
                .Add(UiStrings.BUn())
                .Add(UiStrings.mV())
            End With
        End Sub

        ''' <summary>
        ''' Appends a fixed set of seven section entries to whatever the section combo already
        ''' holds.
        ''' </summary>
        Private Sub iletken_ortalamakablo_yeralti()
            With ComboIletkenTertibi.Items
                .Add(UiStrings.BUO())
                .Add(UiStrings.BUo())
                .Add(UiStrings.BUP())
                .Add(UiStrings.BUp())
                .Add(UiStrings.BUQ())
                .Add(UiStrings.BUq())
                .Add(UiStrings.BUR())
            End With
        End Sub

        ''' <summary>
        ''' Appends a fixed subset of four entries to the section combo without clearing it.
        ''' </summary>
        Private Sub combo_orta_kalin_yeraltikablo_iletken_doldur()
            With ComboIletkenTertibi.Items
                .Add(UiStrings.BUo())
                .Add(UiStrings.BUP())
                .Add(UiStrings.BUp())
                .Add(UiStrings.BUQ())
            End With
        End Sub

        ''' <summary>
        ''' First extends the persistent ComboItemsListeklenen with missing entries, then copies it
        ''' into the section combo, followed by fixed entries. Two of those depend on whether the
        ''' price book's DD() property equals UiStrings.Ck(); the last eight are added in every
        ''' case.
        ''' </summary>
        Private Sub iletken_ortalamakablo_bina_karisik()
            If Not ComboItemsListeklenen.Contains(UiStrings.BUr()) Then ComboItemsListeklenen.Add(UiStrings.BUr())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUS()) Then ComboItemsListeklenen.Add(UiStrings.BUS())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUs()) Then ComboItemsListeklenen.Add(UiStrings.BUs())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUT()) Then ComboItemsListeklenen.Add(UiStrings.BUT())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUt()) Then ComboItemsListeklenen.Add(UiStrings.BUt())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUU()) Then ComboItemsListeklenen.Add(UiStrings.BUU())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUu()) Then ComboItemsListeklenen.Add(UiStrings.BUu())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUV()) Then ComboItemsListeklenen.Add(UiStrings.BUV())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUv()) Then ComboItemsListeklenen.Add(UiStrings.BUv())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUW()) Then ComboItemsListeklenen.Add(UiStrings.BUW())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUw()) Then ComboItemsListeklenen.Add(UiStrings.BUw())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUX()) Then ComboItemsListeklenen.Add(UiStrings.BUX())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUX()) Then ComboItemsListeklenen.Add(UiStrings.BUX())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUx()) Then ComboItemsListeklenen.Add(UiStrings.BUx())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUY()) Then ComboItemsListeklenen.Add(UiStrings.BUY())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUy()) Then ComboItemsListeklenen.Add(UiStrings.BUy())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUZ()) Then ComboItemsListeklenen.Add(UiStrings.BUZ())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUz()) Then ComboItemsListeklenen.Add(UiStrings.BUz())
            If Not ComboItemsListeklenen.Contains(UiStrings.BuA()) Then ComboItemsListeklenen.Add(UiStrings.BuA())
            If Not ComboItemsListeklenen.Contains(UiStrings.Bua()) Then ComboItemsListeklenen.Add(UiStrings.Bua())
            If Not ComboItemsListeklenen.Contains(UiStrings.BuB()) Then ComboItemsListeklenen.Add(UiStrings.BuB())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUx()) Then ComboItemsListeklenen.Add(UiStrings.Bub())

            With ComboIletkenTertibi.Items
                For Each item In ComboItemsListeklenen
                    .Add(item)
                Next
                .Add(UiStrings.BuC())
                .Add(UiStrings.Buc())
                .Add(UiStrings.BuD())
                .Add(UiStrings.Bud())
                .Add(UiStrings.BuE())
                .Add(UiStrings.Bue())
                .Add(UiStrings.BuF())
                .Add(UiStrings.Buf())
                .Add(UiStrings.BuG())
                .Add(UiStrings.Bug())
                .Add(UiStrings.BuH())
                .Add(UiStrings.Buh())
                .Add(UiStrings.BuI())
                .Add(UiStrings.Bui())
                .Add(UiStrings.BuJ())
                .Add(UiStrings.Buj())
                ' Loads the price book on first use, so its DD() property can be read.
                If SecilenBirimFiyatKitabi Is Nothing Then bf_tedas_2021.ReadBirimFiyat() : SecilenBirimFiyatKitabi = bf_tedas_2021
                If CallByName(SecilenBirimFiyatKitabi, UiStrings.DD(), CallType.Get) <> UiStrings.Ck() Then
                    .Add(UiStrings.BuK())
                    .Add(UiStrings.Buk())
                Else
                    .Add(UiStrings.BuL())
                    .Add(UiStrings.Bul())
                End If

                .Add(UiStrings.BuM())
                .Add(UiStrings.Bum())
                .Add(UiStrings.BuN())
                .Add(UiStrings.Bun())
                .Add(UiStrings.BuO())
                .Add(UiStrings.Buo())

                .Add(UiStrings.BuP())
                .Add(UiStrings.Bup())
                .Add(UiStrings.BuQ())
                .Add(UiStrings.Buq())
            End With
        End Sub

        ''' <summary>
        ''' Fills ComboBoxAg2 rather than the main combo, after clearing it, using the same shared
        ''' list and price-book rule as iletken_ortalamakablo_bina_karisik but without its last
        ''' eight entries.
        ''' </summary>
        Private Sub iletken_ortalamakablo_bina_karisik_ogkilitli()
            If Not ComboItemsListeklenen.Contains(UiStrings.BUr()) Then ComboItemsListeklenen.Add(UiStrings.BUr())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUS()) Then ComboItemsListeklenen.Add(UiStrings.BUS())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUs()) Then ComboItemsListeklenen.Add(UiStrings.BUs())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUT()) Then ComboItemsListeklenen.Add(UiStrings.BUT())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUt()) Then ComboItemsListeklenen.Add(UiStrings.BUt())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUU()) Then ComboItemsListeklenen.Add(UiStrings.BUU())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUu()) Then ComboItemsListeklenen.Add(UiStrings.BUu())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUV()) Then ComboItemsListeklenen.Add(UiStrings.BUV())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUv()) Then ComboItemsListeklenen.Add(UiStrings.BUv())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUW()) Then ComboItemsListeklenen.Add(UiStrings.BUW())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUw()) Then ComboItemsListeklenen.Add(UiStrings.BUw())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUX()) Then ComboItemsListeklenen.Add(UiStrings.BUX())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUX()) Then ComboItemsListeklenen.Add(UiStrings.BUX())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUx()) Then ComboItemsListeklenen.Add(UiStrings.BUx())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUY()) Then ComboItemsListeklenen.Add(UiStrings.BUY())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUy()) Then ComboItemsListeklenen.Add(UiStrings.BUy())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUZ()) Then ComboItemsListeklenen.Add(UiStrings.BUZ())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUz()) Then ComboItemsListeklenen.Add(UiStrings.BUz())
            If Not ComboItemsListeklenen.Contains(UiStrings.BuA()) Then ComboItemsListeklenen.Add(UiStrings.BuA())
            If Not ComboItemsListeklenen.Contains(UiStrings.Bua()) Then ComboItemsListeklenen.Add(UiStrings.Bua())
            If Not ComboItemsListeklenen.Contains(UiStrings.BuB()) Then ComboItemsListeklenen.Add(UiStrings.BuB())
            If Not ComboItemsListeklenen.Contains(UiStrings.BUx()) Then ComboItemsListeklenen.Add(UiStrings.Bub())

            ComboBoxAg2.Items.Clear()
            With ComboBoxAg2.Items
                For Each item In ComboItemsListeklenen
                    .Add(item)
                Next

                .Add(UiStrings.BuC())
                .Add(UiStrings.Buc())
                .Add(UiStrings.BuD())
                .Add(UiStrings.Bud())
                .Add(UiStrings.BuE())
                .Add(UiStrings.Bue())
                .Add(UiStrings.BuF())
                .Add(UiStrings.Buf())
                .Add(UiStrings.BuG())
                .Add(UiStrings.Bug())
                .Add(UiStrings.BuH())
                .Add(UiStrings.Buh())
                .Add(UiStrings.BuI())
                .Add(UiStrings.Bui())
                .Add(UiStrings.BuJ())
                .Add(UiStrings.Buj())
                If SecilenBirimFiyatKitabi Is Nothing Then bf_tedas_2021.ReadBirimFiyat() : SecilenBirimFiyatKitabi = bf_tedas_2021
                If CallByName(SecilenBirimFiyatKitabi, UiStrings.DD(), CallType.Get) <> UiStrings.Ck() Then
                    .Add(UiStrings.BuK())
                    .Add(UiStrings.Buk())
                Else
                    .Add(UiStrings.BuL())
                    .Add(UiStrings.Bul())
                End If
            End With
        End Sub

        ''' <summary>
        ''' Appends a fixed set of nine entries to the section combo without clearing it.
        ''' </summary>
        Private Sub iletken_ortalamakablo_yeralti_ogkilitli()
            With ComboIletkenTertibi.Items
                .Add(UiStrings.BuR())
                .Add(UiStrings.Bur())
                .Add(UiStrings.BuS())
                .Add(UiStrings.Bus())
                .Add(UiStrings.BuT())
                .Add(UiStrings.But())
                .Add(UiStrings.BuU())
                .Add(UiStrings.Buu())
                .Add(UiStrings.BuV())
            End With
        End Sub

        ''' <summary>
        ''' Appends a long fixed list of section entries to the section combo without clearing it.
        ''' </summary>
        Private Sub combo_ilkesim_orta_kalin_havai_iletken_doldur()
            With ComboIletkenTertibi.Items
                .Add(UiStrings.Buv())
                .Add(UiStrings.BuW())
                .Add(UiStrings.Buw())
                .Add(UiStrings.BuX())
                .Add(UiStrings.Bux())
                .Add(UiStrings.BuY())
                .Add(UiStrings.Buy())
                .Add(UiStrings.BuZ())
                .Add(UiStrings.Buz())
                .Add(UiStrings.BVA())
                .Add(UiStrings.BVa())
                .Add(UiStrings.BVB())
                .Add(UiStrings.BVb())
                .Add(UiStrings.BVC())
                .Add(UiStrings.BVc())

                .Add(UiStrings.BVD())
                .Add(UiStrings.BVd())
                .Add(UiStrings.BVE())
                .Add(UiStrings.BVe())
                .Add(UiStrings.BVF())
                .Add(UiStrings.BVf())
                .Add(UiStrings.BVG())

                .Add(UiStrings.BVg())
                .Add(UiStrings.BVH())
                .Add(UiStrings.BVh())
                .Add(UiStrings.BVI())
                .Add(UiStrings.BVi())
                .Add(UiStrings.BVJ())
                .Add(UiStrings.BVj())
                .Add(UiStrings.BVK())
                .Add(UiStrings.BVk())

                .Add(UiStrings.BVL())
                .Add(UiStrings.BVl())

                .Add(UiStrings.BVM())
                .Add(UiStrings.BVm())
                .Add(UiStrings.BVN())
                .Add(UiStrings.BVn())
                .Add(UiStrings.BVO())
                .Add(UiStrings.BVo())
                .Add(UiStrings.BVP())
                .Add(UiStrings.BVp())
                .Add(UiStrings.BVQ())
                .Add(UiStrings.BVq())
                .Add(UiStrings.BVR())
                .Add(UiStrings.BVr())
                .Add(UiStrings.BVS())
                .Add(UiStrings.BVs())

                .Add(UiStrings.BVT())
                .Add(UiStrings.BVt())
                .Add(UiStrings.BVU())
                .Add(UiStrings.BVu())
                .Add(UiStrings.BVV())
                .Add(UiStrings.BVv())
                .Add(UiStrings.BVW())
                .Add(UiStrings.BVw())
                .Add(UiStrings.BVX())
                .Add(UiStrings.BVx())
                .Add(UiStrings.BVY())
                .Add(UiStrings.BVy())
                .Add(UiStrings.BVZ())
                .Add(UiStrings.BVz())
                .Add(UiStrings.BvA())
                .Add(UiStrings.Bva())
                .Add(UiStrings.BvB())
                .Add(UiStrings.Bvb())

                .Add(UiStrings.BvC())
                .Add(UiStrings.Bvc())

                .Add(UiStrings.BvD())
                .Add(UiStrings.Bvd())
                .Add(UiStrings.BvE())
                .Add(UiStrings.Bve())
                .Add(UiStrings.BvF())
                .Add(UiStrings.Bvf())
                .Add(UiStrings.BvG())
                .Add(UiStrings.Bvg())
                .Add(UiStrings.BvH())
                .Add(UiStrings.Bvh())
                .Add(UiStrings.BvI())
                .Add(UiStrings.Bvi())
                .Add(UiStrings.BvJ())
                .Add(UiStrings.Bvj())
                .Add(UiStrings.BvK())
                .Add(UiStrings.Bvk())
                .Add(UiStrings.BvL())
                .Add(UiStrings.Bvl())
                .Add(UiStrings.BvM())
                .Add(UiStrings.Bvm())
                .Add(UiStrings.BvN())
            End With
        End Sub

        ''' <summary>
        ''' Any section change, from code or from the user, runs this. When the section text,
        ''' upper-cased and with UiStrings.bz() removed, does not contain UiStrings.li(), the cable
        ''' count resets to its first entry.
        ''' </summary>
        Private Sub ComboIletkenTertibi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboIletkenTertibi.SelectedIndexChanged
            If Not ComboIletkenTertibi.Text.Contains(UiStrings.BkF()) Then
                iletken_secim_poznobul()
            End If
            combo_Kesit_degisim()
            If ComboIletkenTertibi.Text.ToUpper.Replace(UiStrings.bz(), UiStrings.Bx()).Contains(UiStrings.li()) = False Then
                ComboKabloAdedi.SelectedIndex = 0
            End If
        End Sub

        Private Sub combo_Kesit_degisim()
            If ComboDevreAdedi.Text <> UiStrings.Bx() Then
                Dim OGAG As String = ComboDevreAdedi.Text
            End If
            If ComboKabloAdedi.Text <> UiStrings.Bx() Then
                Dim _ACık_DevreAdeti As String = ComboKabloAdedi.Text & UiStrings.Hn()
            End If
        End Sub

        ''' <summary>
        ''' Although named for another control, this handles ComboBoxAg2. A committed choice there
        ''' reruns iletken_doldur, which rebuilds the main section list and, for gi, ComboBoxAg2's
        ''' own list.
        ''' </summary>
        Private Sub ComboKesit_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxAg2.SelectionChangeCommitted
            iletken_doldur()
        End Sub

        ''' <summary>
        ''' SelectionChangeCommitted fires only on a user choice, so text set by Grideisle does not
        ''' trigger these refills.
        ''' </summary>
        Private Sub ComboSebekeTuru_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboSebekeTuru.SelectionChangeCommitted
            iletken_doldur()
        End Sub

        Private Sub ComboTesisDurumu_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboTesisDurumu.SelectionChangeCommitted
            iletken_doldur()
        End Sub

        ''' <summary>
        ''' Switches the layout by laying-mode index. Index 0 clears the kind and voltage lists,
        ''' hides the cable group and uses a 359-pixel form. Index 1 shows the group and uses 470
        ''' pixels. In both cases the labels are placed relative to Button1: at index 1, Label1.Top
        ''' = 393 - Label1.Height - 38. The voltage list is then refilled for the current network
        ''' type.
        ''' </summary>
        Private Sub ComboDosemeSekli_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboDosemeSekli.SelectedIndexChanged
            CheckGevsekBag.Visible = False
            ComboBoxAg2.Visible = False
            ComboKabloAdedi.SelectedIndex = 0
            ComboDevreAdedi.SelectedIndex = 0
            ComboKabloAdedi.Visible = False
            ComboDevreAdedi.Visible = True
            ComboDevreAdedi.SelectedIndex = 0
            Select Case ComboDosemeSekli.SelectedIndex
                Case 0
                    ComboCinsi.Items.Clear()
                    ComboGerilim.Items.Clear()
                    GroupBoxiletken.Visible = False
                    GroupBoxiletken.Visible = False
                    GroupBoxKesit.Top = 152
                    ButtonDraw.Top = 275
                    ButtonCancel.Top = 275
                    Button1.Top = 275
                    Me.Height = 359
                    Label1.Top = Button1.Top - Label1.Height - 8 - 30
                    LabelAkim.Top = Button1.Top - Label1.Height - 10 - 30
                    LabelGerilimBilgi.Top = Button1.Top - Label1.Height - 15
                    ComboKabloAdedi.Visible = False
                    CheckGevsekBag.Visible = True
                Case 1
                    GroupBoxiletken.Visible = True
                    ComboKabloAdedi.Visible = True
                    ComboDevreAdedi.Visible = True
                    GroupBoxiletken.Visible = True
                    GroupBoxiletken.Visible = True

                    GroupBoxKesit.Top = 267
                    ButtonDraw.Top = 393
                    ButtonCancel.Top = 393
                    Button1.Top = 393
                    Me.Height = 470
                    Label1.Top = Button1.Top - Label1.Height - 8 - 30
                    LabelAkim.Top = Button1.Top - Label1.Height - 10 - 30
                    LabelGerilimBilgi.Top = Button1.Top - Label1.Height - 15
                    ComboKabloTipi.DropDownWidth = 420
                    ComboKabloAdedi.Visible = True
            End Select
            combo_sebeke_turu_havai_kontrol()
        End Sub

        ''' <summary>
        ''' Applies the network-type rules. Type hi forces laying Hg(). Laying HN() refills
        ''' sections. The voltage list is rebuilt: one item for five network types, or four items
        ''' for gi and gj with the last one selected. Setting the voltage index starts the cascade
        ''' that refills kind, cable type and section.
        ''' </summary>
        Sub combo_sebeke_turu_havai_kontrol()
            Dim SecilenKesimGrup As String = ComboSebekeTuru.Text
            Select Case SecilenKesimGrup
                Case UiStrings.hi()
                    ComboDosemeSekli.Text = UiStrings.Hg()
            End Select
            If ComboDosemeSekli.Text = UiStrings.HN() Then
                iletken_doldur()
            End If

            ComboGerilim.Items.Clear()
            CheckToprak.Visible = False
            CheckToprak.Checked = False
            ComboCelikList.Visible = False
            ComboDevreAdedi.Visible = False
            CheckBoxSehim.Visible = False
            CheckBoxSehim.Checked = False

            Select Case ComboSebekeTuru.Text
                Case UiStrings.gI(), UiStrings.gJ(), UiStrings.hI(), UiStrings.hi(), UiStrings.er()
                    ComboGerilim.Items.Add(UiStrings.aRq())
                    ComboGerilim.SelectedIndex = 0
                    ' The shared info records only the network group, gI() or gi(), not the exact
                    ' type chosen.
                    aktif_iletkenbilgi.ComboSebekeTuru = UiStrings.gI()
                Case UiStrings.gi(), UiStrings.gj()
                    ComboGerilim.Items.Add(UiStrings.aWJ())
                    ComboGerilim.Items.Add(UiStrings.aWj())
                    ComboGerilim.Items.Add(UiStrings.aWK())
                    ComboGerilim.Items.Add(UiStrings.aWk())
                    ComboGerilim.SelectedIndex = 3
                    aktif_iletkenbilgi.ComboSebekeTuru = UiStrings.gi()

                    ComboDevreAdedi.Visible = True
            End Select

            ' Network types gJ and er force laying Hg() and show the earthing checkbox and steel
            ' list.
            If ComboSebekeTuru.Text = UiStrings.gJ() Or ComboSebekeTuru.Text = UiStrings.er() Then
                ComboDosemeSekli.Text = UiStrings.Hg()
                If ComboDosemeSekli.Text = UiStrings.Hg() Then
                    CheckToprak.Visible = True
                    ComboCelikList.Visible = True
                End If
            End If
            If ComboDosemeSekli.Text = UiStrings.Hg() Then ComboDevreAdedi.Visible = True
        End Sub

        ''' <summary>
        ''' Runs only while the voltage combo is visible. Voltage aRq() offers two kinds, and any
        ''' other voltage offers only mi(). Selecting index 0 continues the cascade into the
        ''' cable-type list.
        ''' </summary>
        Private Sub ComboGerilim_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboGerilim.SelectedIndexChanged
            If ComboGerilim.Visible Then
                ComboCinsi.Items.Clear()
                Select Case ComboGerilim.Text
                    Case UiStrings.aRq()
                        ComboCinsi.Items.Add(UiStrings.aRR())
                        ComboCinsi.Items.Add(UiStrings.mi())
                        ComboCinsi.SelectedIndex = 0
                    Case Else
                        ComboCinsi.Items.Add(UiStrings.mi())
                        ComboCinsi.SelectedIndex = 0
                End Select
            End If

        End Sub

        ''' <summary>
        ''' Rebuilds the section list from the price book's materials for the chosen cable position
        ''' code. The book type, chosen by whether its DD() property equals UiStrings.Ck(), selects
        ''' the matching rule. For some codes, materials whose upper-cased name contains listed
        ''' marker strings are left out. The first section is then selected.
        ''' </summary>
        Private Sub ComboKabloTipi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboKabloTipi.SelectedIndexChanged
            Dim sirketKitabi As Boolean = False
            If SecilenBirimFiyatKitabi Is Nothing Then bf_tedas_2021.ReadBirimFiyat() : SecilenBirimFiyatKitabi = bf_tedas_2021
            If CallByName(SecilenBirimFiyatKitabi, UiStrings.DD(), CallType.Get) = UiStrings.Ck() Then
                sirketKitabi = True
            End If
            ComboIletkenTertibi.Items.Clear()
            Dim kabloPoz As String = ComboKabloTipi.Text.Split(vbTab)(0)
            If Not sirketKitabi Then
                For Each secilenMalzeme As ObjLib.malzeme In CallByName(SecilenBirimFiyatKitabi, UiStrings.IY(), CallType.Get)
                    Dim pozParca As String() = secilenMalzeme.pozno.Split("-")
                    Dim kabloParca As String() = kabloPoz.Split("-")
                    ' Matches materials whose position code starts with the cable code plus
                    ' UiStrings.bq() and whose "-"-separated part count differs by less than 2.
                    ' Example: a 2-part cable code accepts 2- or 3-part codes and rejects 4-part
                    ' ones.
                    If Math.Abs(pozParca.Count - kabloParca.Count) < 2 And Strings.Left(secilenMalzeme.pozno, kabloPoz.Length + 1) = kabloPoz & UiStrings.bq() Then
                        Dim malzemeAdi As String = secilenMalzeme.Malzemeadi.ToUpper.Replace(UiStrings.bz(), UiStrings.Bx())
                        Select Case kabloPoz
                            Case UiStrings.ML()
                                If Not (malzemeAdi.Contains(UiStrings.aXT()) Or malzemeAdi.Contains(UiStrings.aXt()) Or malzemeAdi.Contains(UiStrings.aXU()) Or malzemeAdi.Contains(UiStrings.aXu())) Then
                                    ComboIletkenTertibi.Items.Add(secilenMalzeme.Malzemeadi)
                                End If
                            Case UiStrings.MM()
                                If Not malzemeAdi.Contains(UiStrings.aXV()) Then
                                    ComboIletkenTertibi.Items.Add(secilenMalzeme.Malzemeadi)
                                End If
                            Case UiStrings.ip()
                                If Not malzemeAdi.Contains(UiStrings.aXv()) Then
                                    ComboIletkenTertibi.Items.Add(secilenMalzeme.Malzemeadi)
                                End If
                            Case UiStrings.MN()
                                If Not (malzemeAdi.Contains(UiStrings.aXv()) Or malzemeAdi.Contains(UiStrings.aXW()) Or malzemeAdi.Contains(UiStrings.aXw()) Or malzemeAdi.Contains(UiStrings.aXX()) Or malzemeAdi.Contains(UiStrings.aXx()) Or malzemeAdi.Contains(UiStrings.aXV()) Or malzemeAdi.Contains(UiStrings.aXY()) Or malzemeAdi.Contains(UiStrings.aXy())) Then
                                    ComboIletkenTertibi.Items.Add(secilenMalzeme.Malzemeadi)
                                End If
                            Case UiStrings.Mn()
                                If Not (malzemeAdi.Contains(UiStrings.aXv()) Or malzemeAdi.Contains(UiStrings.aXw()) Or malzemeAdi.Contains(UiStrings.aXx()) Or malzemeAdi.Contains(UiStrings.aXY()) Or malzemeAdi.Contains(UiStrings.aXy())) Then
                                    ComboIletkenTertibi.Items.Add(secilenMalzeme.Malzemeadi)
                                End If
                            Case UiStrings.Mj(), UiStrings.Mo()
                                If Not (malzemeAdi.Contains(UiStrings.aXV()) Or malzemeAdi.Contains(UiStrings.aXy())) Then
                                    ComboIletkenTertibi.Items.Add(secilenMalzeme.Malzemeadi)
                                End If
                            Case Else
                                ComboIletkenTertibi.Items.Add(secilenMalzeme.Malzemeadi)
                        End Select
                    End If
                Next
            Else
                For Each secilenMalzeme As ObjLib.malzeme In CallByName(SecilenBirimFiyatKitabi, UiStrings.IY(), CallType.Get)
                    ' For this book, the third "."-part of the material code is rounded down to
                    ' hundreds and compared as group code. Example: third part 237 gives 200. A
                    ' code with fewer than three parts, or a non-numeric third part, throws.
                    Dim pozYuzluk As Integer = CInt(Math.Round(Math.Floor(CDbl(secilenMalzeme.pozno.Split(".")(2)) / 100), 0) * 100)
                    Dim pozGrubu As String = secilenMalzeme.pozno.Split(".")(0) & UiStrings.FB() & secilenMalzeme.pozno.Split(".")(1) & UiStrings.FB() & pozYuzluk
                    If pozGrubu = kabloPoz Then
                        Dim malzemeAdi As String = secilenMalzeme.Malzemeadi.ToUpper.Replace(UiStrings.bz(), UiStrings.Bx())
                        Select Case kabloPoz
                            Case UiStrings.lx()
                                If Not (malzemeAdi.Contains(UiStrings.aXv()) Or malzemeAdi.Contains(UiStrings.aXw()) Or malzemeAdi.Contains(UiStrings.aXx()) Or malzemeAdi.Contains(UiStrings.aXY())) Then
                                    ComboIletkenTertibi.Items.Add(secilenMalzeme.Malzemeadi)
                                End If
                            Case UiStrings.Ma()
                                If Not (malzemeAdi.Contains(UiStrings.aXZ()) Or malzemeAdi.Contains(UiStrings.aXz()) Or malzemeAdi.Contains(UiStrings.axA()) Or malzemeAdi.Contains(UiStrings.axa())) Then
                                    ComboIletkenTertibi.Items.Add(secilenMalzeme.Malzemeadi)
                                End If
                            Case UiStrings.ME()
                                If Not malzemeAdi.Contains(UiStrings.aXV()) Then
                                    ComboIletkenTertibi.Items.Add(secilenMalzeme.Malzemeadi)
                                End If
                            Case UiStrings.MG()
                                If Not (malzemeAdi.Contains(UiStrings.aXv()) Or malzemeAdi.Contains(UiStrings.aXW()) Or malzemeAdi.Contains(UiStrings.aXw()) Or malzemeAdi.Contains(UiStrings.aXX()) Or malzemeAdi.Contains(UiStrings.aXx()) Or malzemeAdi.Contains(UiStrings.aXV()) Or malzemeAdi.Contains(UiStrings.aXY()) Or malzemeAdi.Contains(UiStrings.aXy())) Then
                                    ComboIletkenTertibi.Items.Add(secilenMalzeme.Malzemeadi)
                                End If
                            Case UiStrings.MO()
                                If Not (malzemeAdi.Contains(UiStrings.aXv()) Or malzemeAdi.Contains(UiStrings.aXW()) Or malzemeAdi.Contains(UiStrings.axB()) Or malzemeAdi.Contains(UiStrings.aXw()) Or malzemeAdi.Contains(UiStrings.aXX()) Or malzemeAdi.Contains(UiStrings.aXx()) Or malzemeAdi.Contains(UiStrings.aXV()) Or malzemeAdi.Contains(UiStrings.aXY()) Or malzemeAdi.Contains(UiStrings.aXy())) Then
                                    ComboIletkenTertibi.Items.Add(secilenMalzeme.Malzemeadi)
                                End If
                            Case UiStrings.MH()
                                If Not (malzemeAdi.Contains(UiStrings.aXV()) Or malzemeAdi.Contains(UiStrings.aXy())) Then
                                    ComboIletkenTertibi.Items.Add(secilenMalzeme.Malzemeadi)
                                End If
                            Case Else
                                ComboIletkenTertibi.Items.Add(secilenMalzeme.Malzemeadi)
                        End Select
                    End If
                Next
            End If
            ' Selecting the first section fires the section change handler, which may reset the
            ' cable count.
            If ComboIletkenTertibi.Items.Count > 0 Then
                ComboIletkenTertibi.SelectedIndex = 0
            End If
        End Sub

        ''' <summary>
        ''' Rebuilds the cable-type list for the chosen kind and voltage, with separate lists for
        ''' the two price-book types. Kind aRR has entries only at voltage aRq(), and only two or
        ''' one of them for network type hi. Any other combination leaves the list empty. The final
        ''' selection of index 0 refills the section list.
        ''' </summary>
        Private Sub ComboCinsi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboCinsi.SelectedIndexChanged
            Dim sirketKitabi As Boolean = False
            If SecilenBirimFiyatKitabi Is Nothing Then bf_tedas_2021.ReadBirimFiyat() : SecilenBirimFiyatKitabi = bf_tedas_2021
            If CallByName(SecilenBirimFiyatKitabi, UiStrings.DD(), CallType.Get) = UiStrings.Ck() Then
                sirketKitabi = True
            End If
            ComboKabloTipi.Items.Clear()
            If Not sirketKitabi Then
                Select Case ComboCinsi.Text
                    Case UiStrings.aRR()
                        Select Case ComboGerilim.Text
                            Case UiStrings.aRq()
                                If ComboSebekeTuru.Text = UiStrings.hi() Then
                                    ComboKabloTipi.Items.Add(UiStrings.aWw())
                                    ComboKabloTipi.SelectedIndex = 0
                                Else
                                    ComboKabloTipi.Items.Add(UiStrings.awm())
                                    ComboKabloTipi.Items.Add(UiStrings.awN())
                                    ComboKabloTipi.Items.Add(UiStrings.awn())
                                    ComboKabloTipi.Items.Add(UiStrings.awO())
                                    ComboKabloTipi.Items.Add(UiStrings.awo())
                                    ComboKabloTipi.Items.Add(UiStrings.awP())
                                    ComboKabloTipi.Items.Add(UiStrings.awp())
                                    ComboKabloTipi.SelectedIndex = 1
                                End If
                        End Select
                    Case UiStrings.mi()
                        Select Case ComboGerilim.Text
                            Case UiStrings.aRq()
                                ComboKabloTipi.Items.Add(UiStrings.awQ())
                                ComboKabloTipi.Items.Add(UiStrings.awq())
                                ComboKabloTipi.Items.Add(UiStrings.awR())
                                ComboKabloTipi.Items.Add(UiStrings.awr())
                                ComboKabloTipi.Items.Add(UiStrings.awS())
                                ComboKabloTipi.Items.Add(UiStrings.aws())
                                ComboKabloTipi.Items.Add(UiStrings.awT())
                                ComboKabloTipi.Items.Add(UiStrings.awt())
                                ComboKabloTipi.Items.Add(UiStrings.awU())
                            Case UiStrings.aWJ()
                                ComboKabloTipi.Items.Add(UiStrings.awu())
                                ComboKabloTipi.Items.Add(UiStrings.awV())
                                ComboKabloTipi.Items.Add(UiStrings.awv())
                                ComboKabloTipi.Items.Add(UiStrings.awW())
                            Case UiStrings.aWj()
                                ComboKabloTipi.Items.Add(UiStrings.aww())
                                ComboKabloTipi.Items.Add(UiStrings.awX())
                                ComboKabloTipi.Items.Add(UiStrings.awx())
                                ComboKabloTipi.Items.Add(UiStrings.awY())
                            Case UiStrings.aWK()
                                ComboKabloTipi.Items.Add(UiStrings.awy())
                                ComboKabloTipi.Items.Add(UiStrings.awZ())
                                ComboKabloTipi.Items.Add(UiStrings.awz())
                                ComboKabloTipi.Items.Add(UiStrings.aXA())
                            Case UiStrings.aWk()
                                ComboKabloTipi.Items.Add(UiStrings.aXa())
                                ComboKabloTipi.Items.Add(UiStrings.aXB())
                                ComboKabloTipi.Items.Add(UiStrings.aXb())
                                ComboKabloTipi.Items.Add(UiStrings.aXC())
                        End Select
                End Select
            Else
                Select Case ComboCinsi.Text
                    Case UiStrings.aRR()
                        Select Case ComboGerilim.Text
                            Case UiStrings.aRq()
                                If ComboSebekeTuru.Text = UiStrings.hi() Then
                                    ComboKabloTipi.Items.Add(UiStrings.Bvn())
                                    ComboKabloTipi.Items.Add(UiStrings.BvO())
                                    ComboKabloTipi.SelectedIndex = 0
                                Else
                                    ComboKabloTipi.Items.Add(UiStrings.aXc())
                                    ComboKabloTipi.Items.Add(UiStrings.aXD())
                                    ComboKabloTipi.Items.Add(UiStrings.aXd())
                                    ComboKabloTipi.Items.Add(UiStrings.aXE())
                                    ComboKabloTipi.Items.Add(UiStrings.aXe())
                                    ComboKabloTipi.Items.Add(UiStrings.aXF())
                                    ComboKabloTipi.Items.Add(UiStrings.aXf())
                                    ComboKabloTipi.SelectedIndex = 1
                                End If
                        End Select
                    Case UiStrings.mi()
                        Select Case ComboGerilim.Text
                            Case UiStrings.aRq()
                                ComboKabloTipi.Items.Add(UiStrings.aXG())
                                ComboKabloTipi.Items.Add(UiStrings.aXg())
                                ComboKabloTipi.Items.Add(UiStrings.aXH())
                                ComboKabloTipi.Items.Add(UiStrings.aXh())
                                ComboKabloTipi.Items.Add(UiStrings.aXI())
                                ComboKabloTipi.Items.Add(UiStrings.aXi())
                                ComboKabloTipi.Items.Add(UiStrings.aXJ())
                                ComboKabloTipi.Items.Add(UiStrings.aXj())
                                ComboKabloTipi.Items.Add(UiStrings.aXK())
                            Case UiStrings.aWJ()
                                ComboKabloTipi.Items.Add(UiStrings.aXk())
                                ComboKabloTipi.Items.Add(UiStrings.aXL())
                                ComboKabloTipi.Items.Add(UiStrings.aXl())
                                ComboKabloTipi.Items.Add(UiStrings.aXM())
                            Case UiStrings.aWj()
                                ComboKabloTipi.Items.Add(UiStrings.aXm())
                                ComboKabloTipi.Items.Add(UiStrings.aXN())
                                ComboKabloTipi.Items.Add(UiStrings.aXn())
                                ComboKabloTipi.Items.Add(UiStrings.aXO())
                            Case UiStrings.aWK()
                                ComboKabloTipi.Items.Add(UiStrings.aXo())
                                ComboKabloTipi.Items.Add(UiStrings.aXP())
                                ComboKabloTipi.Items.Add(UiStrings.aXp())
                                ComboKabloTipi.Items.Add(UiStrings.aXQ())
                            Case UiStrings.aWk()
                                ComboKabloTipi.Items.Add(UiStrings.aXq())
                                ComboKabloTipi.Items.Add(UiStrings.aXR())
                                ComboKabloTipi.Items.Add(UiStrings.aXr())
                                ComboKabloTipi.Items.Add(UiStrings.aXS())
                        End Select
                End Select
            End If
            If ComboKabloTipi.Items.Count > 0 Then
                ComboKabloTipi.SelectedIndex = 0
            End If
        End Sub

        ''' <summary>
        ''' Runs on both show and hide. It clears the cable count, reloads the saved settings
        ''' (effective only while visible), and leaves edit mode unless the button is in HD() mode.
        ''' </summary>
        Private Sub iletkensecimi_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
            ComboKabloAdedi.SelectedIndex = -1

            iletkenloadsettings()

            If ButtonDraw.Text <> UiStrings.HD() Then
                ButtonDraw.Text = UiStrings.mN()
                CheckGevsekBag.Checked = False
                ButtonDraw.BackColor = Drawing.Color.FromKnownColor(KnownColor.Control)
            End If
        End Sub

        ''' <summary>
        ''' Runs on programmatic changes as well, so Grideisle's assignment of the network type also
        ''' rebuilds the voltage list.
        ''' </summary>
        Private Sub ComboSebekeTuru_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboSebekeTuru.SelectedIndexChanged
            combo_sebeke_turu_havai_kontrol()
        End Sub

        ''' <summary>
        ''' Leaves edit mode without hiding the form. Unlike grideislereset, it keeps
        ''' Secileniletken2ag and the other controls.
        ''' </summary>
        Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
            Secileniletken = Nothing
            ButtonDraw.Text = UiStrings.mN()
            ButtonDraw.BackColor = Drawing.Color.FromKnownColor(KnownColor.Control)
        End Sub

        ''' <summary>
        ''' Any change of the earthing check picks the first steel item. Grideisle checks earthing
        ''' before setting the steel text, so its own value replaces this default.
        ''' </summary>
        Private Sub CheckToprak_CheckedChanged(sender As Object, e As EventArgs) Handles CheckToprak.CheckedChanged
            ComboCelikList.SelectedIndex = 0
        End Sub

        ''' <summary>
        ''' Shows the locked or unlocked image to match the check state, the same rule Grideisle
        ''' applies on load.
        ''' </summary>
        Private Sub Combo_kilitli_CheckedChanged(sender As Object, e As EventArgs) Handles Combo_kilitli.CheckedChanged
            If Combo_kilitli.Checked Then
                Combo_kilitli.Image = CType(ResourceAccessor.Image073(), System.Drawing.Image)
            Else
                Combo_kilitli.Image = CType(ResourceAccessor.Image139(), System.Drawing.Image)
            End If
        End Sub

        ''' <summary>
        ''' Drops the selection, resets the button text and hides the form without saving anything.
        ''' </summary>
        Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
            ButtonDraw.Text = UiStrings.mN()
            Secileniletken = Nothing
            Me.Hide()
        End Sub

        ''' <summary>
        ''' Both count combos rerun combo_Kesit_degisim on every index change.
        ''' </summary>
        Private Sub ComboKabloAdedi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboKabloAdedi.SelectedIndexChanged
            combo_Kesit_degisim()
        End Sub

        Private Sub ComboDevreAdedi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboDevreAdedi.SelectedIndexChanged
            combo_Kesit_degisim()
        End Sub

        ''' <summary>
        ''' The sag option appears only for laying HN() with installation index 2, and it is
        ''' unchecked on every change.
        ''' </summary>
        Private Sub ComboTesisDurumu_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboTesisDurumu.SelectedIndexChanged
            CheckBoxSehim.Visible = False
            CheckBoxSehim.Checked = False

            If ComboDosemeSekli.Text = UiStrings.HN() And ComboTesisDurumu.SelectedIndex = 2 Then
                CheckBoxSehim.Visible = True
            End If
        End Sub
    End Class
End Namespace
