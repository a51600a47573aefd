' Loads the attributes of one selected block insert into the controls of the pole property form,
' and changes the symbol where values are missing or out of range. Grideisle stores the symbol in
' SecilenSembol and raises classplanlama.islemyapma while it fills controls. It first reads the
' type, number and id, and for one type it fills a short set of fields and returns early.
' Otherwise, when the Ne attribute exists, it decodes the display text, maps the DirekOzellikFlag
' bits to check boxes, and then fills sections chosen by the type text: insulator lists, output
' cable rows, transformer voltages and traverse rows. Missing attributes are added with defaults
' before they are read, and some chosen values are written into classplanlama.secilenSembolProp
' for other code. Helper methods such as PotansTipiYaz, trdoldurIM, trDoldurDirek, trdoldurkabin,
' tr_sigorta_sec_guce_gore and AddInputRow are called partway through, after the controls they
' follow have been set.
Imports ObjLib
Imports Localization
Imports App.Symbols

Namespace Planlama
Partial Public Class DirekProperty
    Inherits Form

    ''' <summary>
    ''' Values are read through Attributes(key).DefaultValue, and many keys are read without a
    ''' ContainsKey check, so those attributes must already exist on direksembol. Opening the form
    ''' can also add attributes to the symbol or rewrite them, so loading it is not read-only.
    ''' </summary>
    Public Sub Grideisle(ByVal direksembol As BlockInsert)
        ' The OK button's text and colour are set on every load, before any field is filled.
        OkButton.Text = UiStrings.Hc
        OkButton.BackColor = Color.Red
        ' SecilenSembol must be set here, before the insulator and console branches read it; the
        ' insulator branch dereferences it without a Nothing check.
        SecilenSembol = direksembol
        ' Combobox22 and its Tag are cleared so a previous symbol's selection does not carry over;
        ' they are filled again only when the HB record has enough fields.
        Combobox22.Text = UiStrings.Bx
        Combobox22.Tag = Nothing
        ' Raised before any control is filled and lowered before the method returns.
        classplanlama.islemyapma = True
        ' This type text decides every later branch, through comparisons with eu, gi, eR, er, gj,
        ' gJ, aD and others.
        DirekTipCombo.Text = direksembol.Attributes(UiStrings.ir).DefaultValue
        DirekNoTextBox.Text = direksembol.Attributes(UiStrings.aLL).DefaultValue
        TextBoxId.Text = direksembol.Attributes(UiStrings.aLl).DefaultValue

        ' For type eu, only the kind, group height and power text apply. The method lowers the
        ' flag itself and returns, because the Return skips the reset at the end.
        If DirekTipCombo.Text = UiStrings.eu Then
            If direksembol.Attributes.ContainsKey(UiStrings.Ne) = True Then
                Dim direkTrafoturu As String = direksembol.Attributes(UiStrings.Ne).DefaultValue
                DirekKindCombo.Text = direkTrafoturu
            End If
            ' The group height is set to 70 pixels in this branch only; no other branch changes
            ' it.
            DirekTypeGroup.Height = 70
            KofreTextGuc.Text = direksembol.Attributes(UiStrings.aLM).DefaultValue
            classplanlama.islemyapma = False
            Return
        End If

        ' This is read for every type except eu, before the Ne check, so a symbol without Ne still
        ' gets this field.
        ComboBoxBuzYukuBolge.Text = direksembol.Attributes(UiStrings.aLm).DefaultValue

        ' Everything from here to the end of the method sits inside this check, so a symbol
        ' without Ne gets only the fields set above.
        If direksembol.Attributes.ContainsKey(UiStrings.Ne) = True Then
            ' KabinTrafoTuru stays UiStrings.Bx when aLN is missing, and the gk case below turns
            ' that value into aLo.
            Dim KabinTrafoTuru As String = UiStrings.Bx

            If direksembol.Attributes.ContainsKey(UiStrings.aLN) Then
                KabinTrafoTuru = direksembol.Attributes(UiStrings.aLN).DefaultValue
            End If
            ' mntHucre keeps the raw ir attribute as a string, so later branches compare the
            ' stored value rather than the combo's text.
            Dim mntHucre As String = direksembol.Attributes(UiStrings.ir).DefaultValue
            Dim direkTrafoturu As String = direksembol.Attributes(UiStrings.Ne).DefaultValue
            Select Case direkTrafoturu
                Case UiStrings.gk : direkTrafoturu = UiStrings.gk
                Case UiStrings.JJ : direkTrafoturu = UiStrings.JJ
                Case UiStrings.gL : direkTrafoturu = UiStrings.gL
                Case UiStrings.aLn : direkTrafoturu = UiStrings.aLn
                Case UiStrings.jK : direkTrafoturu = UiStrings.jK
                Case UiStrings.aLO : direkTrafoturu = UiStrings.aLO
            End Select

            ' The kind is written to the combo first, and the following Select matches the combo's
            ' Text, so it sees the value the combo kept.
            DirekKindCombo.Text = direkTrafoturu
            Select Case DirekKindCombo.Text
                Case UiStrings.gk

                    ' For gk, a value equal to UiStrings.Bx becomes aLo; then every aLP substring
                    ' is replaced with akx before it is shown in LengthCombo.
                    If KabinTrafoTuru = UiStrings.Bx Then KabinTrafoTuru = UiStrings.aLo

                    KabinTrafoTuru = KabinTrafoTuru.Replace(UiStrings.aLP, UiStrings.akx)
                    LengthCombo.Text = KabinTrafoTuru

                Case UiStrings.gL
                    ' For gL, each FD substring is replaced with bq before display.
                    LengthCombo.Text = KabinTrafoTuru.Replace(UiStrings.FD, UiStrings.bq)

                Case UiStrings.JJ, UiStrings.jK

                    Dim dogru As Boolean = False
                    ' dogru can only become true when the raw type equals gj; for other types it
                    ' stays False.
                    If mntHucre = UiStrings.gj Then

                        dogru = True
                        ' The comparison uses the uppercased text. A value in the first list sets
                        ' dogru back to False; the other listed values keep it True.
                        Select Case KabinTrafoTuru.ToUpper
                            Case UiStrings.aLp, UiStrings.aLQ, UiStrings.aLq, UiStrings.aLR, UiStrings.aLr,
                                 UiStrings.aLS, UiStrings.aLs, UiStrings.aLT, UiStrings.aLt, UiStrings.aLU,
                                 UiStrings.aLu, UiStrings.aLV, UiStrings.aLv, UiStrings.aLW,
                                 UiStrings.aLw, UiStrings.aLX, UiStrings.aLx, UiStrings.aLY, UiStrings.aLy,
                                 UiStrings.aLZ, UiStrings.aLz, UiStrings.alA, UiStrings.ala, UiStrings.alB,
                                 UiStrings.alb, UiStrings.alC, UiStrings.alc
                                dogru = False

                            Case UiStrings.alD
                            Case UiStrings.ald
                            Case UiStrings.akX
                            Case UiStrings.alE
                            Case UiStrings.aLa
                            Case UiStrings.aLB
                            Case UiStrings.ale
                            Case UiStrings.alF
                            Case UiStrings.OY
                            Case UiStrings.aLC
                            Case UiStrings.alf
                            Case UiStrings.alG
                            Case UiStrings.alg

                            Case UiStrings.alH
                            Case UiStrings.alh
                            Case UiStrings.alI
                            Case UiStrings.ali
                            Case UiStrings.alJ
                            Case UiStrings.alj
                            Case UiStrings.alK
                            Case UiStrings.alk
                            Case UiStrings.alL
                            Case UiStrings.all
                            Case UiStrings.alM
                            Case UiStrings.lb
                            Case UiStrings.alm
                            Case UiStrings.alN
                            Case UiStrings.aln
                            Case UiStrings.alO
                        End Select
                    End If
                    If dogru Then
                        If KabinTrafoTuru.Contains(UiStrings.HT) Then
                            LengthCombo.Text = KabinTrafoTuru
                        Else
                            If KabinTrafoTuru.Contains(UiStrings.bq) Then
                                LengthCombo.Text = KabinTrafoTuru
                            Else
                                LengthCombo.Text = KabinTrafoTuru
                            End If
                        End If
                    Else
                        ' For JJ and jK, the length combo shows KabinTrafoTuru with no substring
                        ' replacement.
                        LengthCombo.Text = KabinTrafoTuru
                    End If
                Case Else
                    ' For any other kind, alo substrings are replaced with alP.
                    LengthCombo.Text = KabinTrafoTuru.Replace(UiStrings.alo, UiStrings.alP)
            End Select

            ' With no NE attribute the flag set stays 0, so every HasFlag test below is false and
            ' each box is cleared.
            Dim direk_ozellik As ObjLib.DirekOzellikFlag = 0
            If (direksembol.Attributes.ContainsKey(UiStrings.NE) = True) Then
                direk_ozellik = direksembol.Attributes(UiStrings.NE).DefaultValue
            End If

            ' Each flag is both set and cleared explicitly, so check states left by a previous
            ' symbol are always overwritten.
            If direk_ozellik.HasFlag(DirekOzellikFlag.MTrafo) = True Then
                AutoTipCheck.Checked = True
            Else
                AutoTipCheck.Checked = False
            End If
            If direk_ozellik.HasFlag(DirekOzellikFlag.NoktaKablo) = True Then
                StopperCheck.Checked = True
            Else
                StopperCheck.Checked = False
            End If
            If direk_ozellik.HasFlag(DirekOzellikFlag.AEKKablo) = True Then
                CheckAgHatDurdurucu.Checked = True
            Else
                CheckAgHatDurdurucu.Checked = False
            End If
            If direk_ozellik.HasFlag(DirekOzellikFlag.Dles_Kablo) = True Then
                CheckAciOrtay.Checked = True
            Else
                CheckAciOrtay.Checked = False
            End If

            If direk_ozellik.HasFlag(DirekOzellikFlag.DiglKablo) = True Then
                CheckKafes.Checked = True
            Else
                CheckKafes.Checked = False
            End If
            ' Either of the two fuse flags checks CheckMuf.
            If direk_ozellik.HasFlag(DirekOzellikFlag.Fuze) = True Or
                direk_ozellik.HasFlag(DirekOzellikFlag.Ikuze) = True Then
                CheckMuf.Checked = True
            Else
                CheckMuf.Checked = False
            End If

            ' Val returns 0 for text that does not start with a number, which selects the first
            ' item. An index beyond the item count raises ArgumentOutOfRangeException.
            FacilityCombo.SelectedIndex = Val(direksembol.Attributes(UiStrings.Hd).DefaultValue)

            StatusCodeCombo.Text = direksembol.Attributes(UiStrings.alp).DefaultValue
            ' The material combo copies the facility combo's index, so it needs at least as many
            ' items as FacilityCombo.
            ComboMalzTesisDurumu.SelectedIndex = FacilityCombo.SelectedIndex

            OwnershipCombo.Text = direksembol.Attributes(UiStrings.alQ).DefaultValue

            Dim ozellikler As String() = direksembol.Attributes(UiStrings.alq).DefaultValue.Split(UiStrings.GK)

            ' A missing alR is added with value alr before the read below, so that read always
            ' finds the key; the symbol keeps the added attribute.
            If direksembol.Attributes.ContainsKey(UiStrings.alR) = False Then
                EntityExporter.AddAttributeToEntity(UiStrings.alR, UiStrings.alr, direksembol)
            End If
            ComboSeksiyonerBoyu.Text = direksembol.Attributes(UiStrings.alR).DefaultValue
            TextKabloPayi.Text = direksembol.Attributes(UiStrings.alS).DefaultValue
            ' All console and extension controls are hidden first, and the flag branches below
            ' show only those that apply.
            CheckKonsol.Visible = False
            CheckOgKonsol.Visible = False
            Label27.Visible = False
            Label28.Visible = False
            ComboPotansBoyu.Visible = False
            ComboPotansIlaveYuk.Visible = False

            ' SiyiriciDirek shows and checks the console box and builds the extension length list.
            If direk_ozellik.HasFlag(DirekOzellikFlag.SiyiriciDirek) = True Then
                CheckKonsol.Visible = True
                CheckKonsol.Checked = True

                PotansPresentCheck.Checked = False
                If CheckKonsol.Checked = True Then
                    Label27.Visible = True
                    ComboPotansBoyu.Visible = True
                    ComboPotansBoyu.Enabled = True
                    ComboPotansBoyu.Items.Clear()
                    ' The default qC is added before the length is read, so a symbol without als
                    ' shows qC.
                    If direksembol.Attributes.ContainsKey(UiStrings.als) = False Then
                        EntityExporter.AddAttributeToEntity(UiStrings.als, UiStrings.qC, direksembol)
                    End If
                    ' direktipi stays 0 when SecilenSembol has no alT; 0 and IDirek get the qC/nj
                    ' list, and every other value gets nI/nj.
                    Dim direktipi As ObjLib.direktasimatip = 0
                    If SecilenSembol IsNot Nothing Then

                        If SecilenSembol.Attributes.ContainsKey(UiStrings.alT) Then
                            direktipi = CType(SecilenSembol.Attributes(UiStrings.alT).DefaultValue, ObjLib.direktasimatip)
                        End If
                    End If
                    If direktipi = 0 OrElse direktipi = ObjLib.direktasimatip.IDirek Then
                        ComboPotansBoyu.Items.Add(UiStrings.qC)
                        ComboPotansBoyu.Items.Add(UiStrings.nj)
                    Else
                        ComboPotansBoyu.Items.Add(UiStrings.nI)
                        ComboPotansBoyu.Items.Add(UiStrings.nj)
                    End If

                    ' Index 0 is selected first, then the stored text is applied. If that text
                    ' matches no item the index becomes -1, and the next line returns it to 0.
                    ComboPotansBoyu.SelectedIndex = 0
                    ComboPotansBoyu.Text = direksembol.Attributes(UiStrings.als).DefaultValue
                    If ComboPotansBoyu.SelectedIndex = -1 Then ComboPotansBoyu.SelectedIndex = 0
                End If
            Else
                CheckKonsol.Checked = False
            End If
            ' TaramaBaslangic is tested after SiyiriciDirek and overrides it: both console boxes
            ' are cleared and the extension box is checked.
            If (direk_ozellik.HasFlag(DirekOzellikFlag.TaramaBaslangic) = True) Then
                CheckKonsol.Checked = False
                CheckOgKonsol.Checked = False
                PotansPresentCheck.Checked = True


                ' Defaults ng and fB are added so the length and extra-load reads below find their
                ' keys.
                If direksembol.Attributes.ContainsKey(UiStrings.als) = False Then
                    EntityExporter.AddAttributeToEntity(UiStrings.als, UiStrings.ng, direksembol)
                End If

                If direksembol.Attributes.ContainsKey(UiStrings.alt) = False Then
                    EntityExporter.AddAttributeToEntity(UiStrings.alt, UiStrings.fB, direksembol)
                End If

                Label27.Visible = True
                Label28.Visible = True
                ComboPotansBoyu.SelectedIndex = 0
                ComboPotansIlaveYuk.SelectedIndex = 0
                ComboPotansBoyu.Visible = True
                ComboPotansIlaveYuk.Visible = True
                ComboPotansBoyu.Items.Clear()
                ' The items are the integers 50, 100, 150 and 200. A stored "100" matches the
                ' second item and selects index 1; a value such as "75" matches nothing and falls
                ' back to index 0, which is 50.
                ComboPotansBoyu.Items.AddRange({50, 100, 150, 200})
                ComboPotansBoyu.SelectedIndex = 0
                ComboPotansBoyu.Text = direksembol.Attributes(UiStrings.als).DefaultValue
                If ComboPotansBoyu.SelectedIndex = -1 Then ComboPotansBoyu.SelectedIndex = 0

                ComboPotansIlaveYuk.Text = direksembol.Attributes(UiStrings.alt).DefaultValue

                ' PotansTipiYaz runs only after both extension combos hold their loaded values.
                PotansTipiYaz()


            Else
                ' Without TaramaBaslangic, CheckKonsol becomes visible for kind gk, and
                ' CheckOgKonsol as well when the type is gi. Their checked states are left as set
                ' above.
                PotansPresentCheck.Checked = False

                If DirekKindCombo.Text = UiStrings.gk Then

                    CheckKonsol.Visible = True
                    If DirekTipCombo.Text = UiStrings.gi Then
                        CheckOgKonsol.Visible = True
                    End If
                End If
            End If


            ' The earthing flag maps to the traverse box and the lighting flag to the
            ' sectionalizer box, each set or cleared explicitly.
            If (direk_ozellik.HasFlag(DirekOzellikFlag.TopraklamaliDirekHucre) = True) Then
                TraversPresentCheck.Checked = True
            Else
                TraversPresentCheck.Checked = False
            End If

            If (direk_ozellik.HasFlag(DirekOzellikFlag.Aydınlatma) = True) Then
                SectionalizerPresentCheck.Checked = True
            Else
                SectionalizerPresentCheck.Checked = False
            End If

            ' For types gi and eR, the TrafoGrubu flag shows and checks CheckOgKonsol and clears
            ' the extension box, overriding the TaramaBaslangic result above.
            If DirekTipCombo.Text = UiStrings.gi Or DirekTipCombo.Text = UiStrings.eR Then
                If direk_ozellik.HasFlag(DirekOzellikFlag.TrafoGrubu) = True Then
                    CheckOgKonsol.Visible = True
                    CheckOgKonsol.Checked = True
                    PotansPresentCheck.Checked = False
                Else
                    CheckOgKonsol.Checked = False
                End If


                Dim malzTipi As String
                ' The insulator arrangement list is rebuilt only when the symbol has alT;
                ' otherwise the combo keeps its earlier items.
                If (SecilenSembol.Attributes.ContainsKey(UiStrings.alT)) Then
                    Dim direktipi As ObjLib.direktasimatip = CType(SecilenSembol.Attributes(UiStrings.alT).DefaultValue, ObjLib.direktasimatip)
                    ComboIzolatorTertipSol.Items.Clear()
                    ' For type eR the stored value is replaced by Trafo. Trafo matches none of the
                    ' cases below, so the list stays empty and only the Text set from malzTipi
                    ' shows a value.
                    If DirekTipCombo.Text = UiStrings.eR Then
                        direktipi = ObjLib.direktasimatip.Trafo
                    End If
                    Select Case direktipi
                        Case ObjLib.direktasimatip.IDirek, ObjLib.direktasimatip.Dubara
                            ComboIzolatorTertipSol.Items.Add(UiStrings.aLb)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.bR)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alU)
                        Case ObjLib.direktasimatip.TrafoGurubu, ObjLib.direktasimatip.AEK
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alu)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alV)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alv)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alW)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alw)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alX)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alx)
                        Case ObjLib.direktasimatip.TakimDirek
                            ComboIzolatorTertipSol.Items.Add(UiStrings.OM)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alY)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.aly)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alZ)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alz)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.aMA)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.aMa)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.aMB)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.aMb)
                        Case ObjLib.direktasimatip.TGTaramali
                            ComboIzolatorTertipSol.Items.Add(UiStrings.aLb)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.aly)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.bR)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alU)
                        Case ObjLib.direktasimatip.AEKTrafoGrubu
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alu)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alV)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alv)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alW)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alw)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alX)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.alx)
                        Case ObjLib.direktasimatip.TGTakim
                            ComboIzolatorTertipSol.Items.Add(UiStrings.aMC)
                            ComboIzolatorTertipSol.Items.Add(UiStrings.aMc)
                    End Select

                End If
                ' An index is selected only when items exist, because setting SelectedIndex to 0
                ' on an empty combo raises an exception.
                If ComboIzolatorTertipSol.Items.Count > 0 Then
                    ComboIzolatorTertipSol.SelectedIndex = 0
                End If

                ' When the stored value equals UiStrings.Bx, the string is built from
                ' classplanlama's insulator material and system type joined by aMD.
                malzTipi = direksembol.Attributes(UiStrings.NF).DefaultValue
                If malzTipi = UiStrings.Bx Then malzTipi = classplanlama.IzolatorMalzCesidi & UiStrings.aMD & classplanlama.IzolatorSistipi
                ' The split must yield at least three parts: part 0 is the material index, part 1
                ' the arrangement text and part 2 the system-type index. Fewer parts raise
                ' IndexOutOfRangeException.
                Dim malzTipiMekVals As String() = malzTipi.Split(";")
                ComboIzolatorTertipSol.Text = malzTipiMekVals(1)
                ComboizolatMalzSol.SelectedIndex = Val(malzTipiMekVals(0))
                ' Example: "1;A;3" with four system types selects index 3, while "1;A;5" is out of
                ' range and selects 0.
                If Val(malzTipiMekVals(2)) < ComboSisTipi.Items.Count Then
                    ComboSisTipi.SelectedIndex = Val(malzTipiMekVals(2))
                Else
                    ComboSisTipi.SelectedIndex = 0
                End If
                ' The resolved string, including any default built above, is stored in the shared
                ' secilenSembolProp for other code to read.
                classplanlama.secilenSembolProp.DirekIzolatorType = malzTipi
            End If


            If DirekTipCombo.Text = UiStrings.gj Then
                ' For type gj, the member named by UiStrings.aMd is called late-bound on the aLN
                ' value with arguments bq and Bx. Here aLN must exist, unlike in the optional read
                ' near the top.
                LengthCombo.Text = CallByName(direksembol.Attributes(UiStrings.aLN).DefaultValue, UiStrings.aMd, CallType.Get, UiStrings.bq, UiStrings.Bx)
            End If

            ' For type er, the output cable rows come from Hb, which holds records split by "|"
            ' and fields split by ";".
            If DirekTipCombo.Text = UiStrings.er Then
                Dim trstr As String = UiStrings.Bx
                If direksembol.Attributes.ContainsKey(UiStrings.Hb) Then
                    trstr = direksembol.Attributes(UiStrings.Hb).DefaultValue
                End If

                ComboCikisSayisi.Text = UiStrings.Bx
                If trstr <> UiStrings.Bx Then


                    If trstr.Contains(UiStrings.GK) Then
                        Dim SecilenDeger As String() = trstr.Split("|")
                        ' The element after the last "|" is not counted as a row. For example,
                        ' "r1|r2|" splits into three elements, shows 2, and builds rows 0 and 1.
                        ComboCikisSayisi.Text = SecilenDeger.Count - 1
                        If SecilenDeger.Count > 0 Then
                            For i = 0 To SecilenDeger.Count - 2
                                Dim trafo As String() = SecilenDeger(i).Split(";")

                                ' A record with more than two fields passes fields 0 to 2 to
                                ' AddInputRow. Fields from index 3 onward are joined with GA only
                                ' when there are more than eight fields. Shorter records get an
                                ' empty row with 160 and 15.
                                If trafo.Count > 2 Then
                                    Dim dgn As String() = trafo(0).Split
                                    Dim gc As String = UiStrings.Bx
                                    If trafo.Count > 8 Then
                                        For k = 3 To trafo.Count - 1
                                            gc = gc & trafo(k) & UiStrings.GA
                                        Next
                                    End If
                                    AddInputRow(i, trafo(0), gc, trafo(1), trafo(2))
                                Else

                                    AddInputRow(i, UiStrings.Bx, UiStrings.Bx, 160, 15)
                                End If
                            Next
                        End If
                    End If
                End If
            End If

            If DirekTipCombo.Text = UiStrings.er Then
                ' The panel texts are reset only while their group is visible; the aME and aMF
                ' values then overwrite them using format aMe.
                If GroupPanoTopluGuc.Visible Then
                    TextPanoMevcutGuc.Text = UiStrings.Rd
                    TextPanoTopluGuc.Text = UiStrings.Rd
                    TextPanoDiversite.Text = UiStrings.Rb
                End If
                If direksembol.Attributes.ContainsKey(UiStrings.aME) = True Then
                    Dim toplamuzunluk As Double = direksembol.Attributes(UiStrings.aME).DefaultValue
                    TextPanoTopluGuc.Text = toplamuzunluk.ToString(UiStrings.aMe)
                End If

                If (direksembol.Attributes.ContainsKey(UiStrings.aMF) = True) Then
                    Dim toplamuzunluk As Double = direksembol.Attributes(UiStrings.aMF).DefaultValue
                    TextPanoDiversite.Text = toplamuzunluk.ToString(UiStrings.aMe)
                End If
            End If

            ' For type gJ, missing console and armature angle attributes are created with value 15
            ' before the combos read them.
            If DirekTipCombo.Text = UiStrings.gJ Then
                If Not (direksembol.Attributes.ContainsKey(UiStrings.aMf)) Then
                    Dim attr As ObjLib.AttributeStructureShort
                    attr = New ObjLib.AttributeStructureShort
                    attr.Name = UiStrings.aMf
                    attr.DefaultValue = 15
                    direksembol.AddAttribute(attr)
                End If
                If Not (direksembol.Attributes.ContainsKey(UiStrings.aMG)) Then
                    Dim attr As ObjLib.AttributeStructureShort
                    attr = New ObjLib.AttributeStructureShort
                    attr.Name = UiStrings.aMG
                    attr.DefaultValue = 15
                    direksembol.AddAttribute(attr)
                End If
                ComboKonsolAci.Text = direksembol.Attributes(UiStrings.aMf).DefaultValue
                ComboArmaturAci.Text = direksembol.Attributes(UiStrings.aMG).DefaultValue

            End If

            If DirekTipCombo.Text = UiStrings.aD Then
                ' gz and HA are read after the defaults below are added.
                If Not (direksembol.Attributes.ContainsKey(UiStrings.gU)) Then
                    Dim attr As ObjLib.AttributeStructureShort
                    attr = New ObjLib.AttributeStructureShort
                    ' A missing power attribute gets UA as its default.
                    attr.Name = UiStrings.gU
                    attr.DefaultValue = UiStrings.UA
                    direksembol.AddAttribute(attr)
                End If

                If Not (direksembol.Attributes.ContainsKey(UiStrings.gz)) Then
                    Dim deger As ObjLib.AttributeStructureShort
                    deger = New ObjLib.AttributeStructureShort
                    deger.Name = UiStrings.gz
                    deger.DefaultValue = UiStrings.rO
                    direksembol.AddAttribute(deger)
                End If

                If Not (direksembol.Attributes.ContainsKey(UiStrings.HA)) Then
                    Dim deger As ObjLib.AttributeStructureShort
                    deger = New ObjLib.AttributeStructureShort
                    deger.Name = UiStrings.HA
                    deger.DefaultValue = UiStrings.Nj
                    direksembol.AddAttribute(deger)
                End If
                ' Both voltages are stored in secilenSembolProp before trdoldurIM runs, and the
                ' voltage combos are set only after it returns.
                classplanlama.secilenSembolProp.TrafoGerilim1 = direksembol.Attributes(UiStrings.gz).DefaultValue
                classplanlama.secilenSembolProp.TrafoGerilim2 = direksembol.Attributes(UiStrings.HA).DefaultValue
                trdoldurIM()
                ComboTrafoGerilim.Text = direksembol.Attributes(UiStrings.gz).DefaultValue
                ComboTrafoGerilim2.Text = direksembol.Attributes(UiStrings.HA).DefaultValue

                ' The aMg and aMH attributes are read only for voltages aLf and rO, so they must
                ' exist in that case.
                If ComboTrafoGerilim.Text = UiStrings.aLf Or ComboTrafoGerilim.Text = UiStrings.rO Then
                    TextTeias.Text = direksembol.Attributes(UiStrings.aMg).DefaultValue
                    TextBoxSk.Text = direksembol.Attributes(UiStrings.aMH).DefaultValue
                End If
                TrafoPowerCombo.Text = direksembol.Attributes(UiStrings.gU).DefaultValue
                ComboTrafoCinsi.Text = direksembol.Attributes(UiStrings.gu).DefaultValue
                ConnectionGroupCombo.Text = direksembol.Attributes(UiStrings.gV).DefaultValue
                TrafoWindingTypeCombo.Text = direksembol.Attributes(UiStrings.gv).DefaultValue
                TextTrafoUk.Text = direksembol.Attributes(UiStrings.gW).DefaultValue
                TextTrafoUr.Text = direksembol.Attributes(UiStrings.gw).DefaultValue
                ComboBoxTrafoPk.Text = direksembol.Attributes(UiStrings.gX).DefaultValue
                ConnectedLoadTextBox.Text = direksembol.Attributes(UiStrings.gx).DefaultValue
                PotentialLoadTextBox.Text = direksembol.Attributes(UiStrings.gY).DefaultValue
                PowerFactorTextBox.Text = direksembol.Attributes(UiStrings.gy).DefaultValue
                TextTrafoDiversite.Text = direksembol.Attributes(UiStrings.gZ).DefaultValue
                ' A diversity value equal to FE is replaced with nI, both on screen and in the
                ' symbol through UpdateAttributeValue.
                If (TextTrafoDiversite.Text = UiStrings.FE) Then
                    TextTrafoDiversite.Text = UiStrings.nI
                    EntityExporter.UpdateAttributeValue(UiStrings.gZ, UiStrings.nI, direksembol)
                End If
                Comboimalyili.Text = direksembol.Attributes(UiStrings.Ha).DefaultValue

                ' By default the technical group and the power controls are shown. For voltages
                ' aLf and rO they are hidden and the Sk and Teias fields are shown instead; the
                ' load group is hidden in both cases.
                TechnicalGroup.Visible = True
                LoadGroup.Visible = False
                LabelSk.Visible = False
                TextBoxSk.Visible = False
                LabelTeias.Visible = False
                TextTeias.Visible = False
                TrafoPowerCombo.Visible = True
                TrafoPowerLabel.Visible = True

                Dim secilen As String = ComboTrafoGerilim.Text
                If secilen <> UiStrings.aLf AndAlso secilen <> UiStrings.rO Then
                    If secilen = UiStrings.Nj OrElse secilen = UiStrings.NK Then
                    Else
                    End If
                Else

                    'ÖLÇÜ TÜRÜ VE SİSTEM TİPİ
                    TechnicalGroup.Visible = False
                    LoadGroup.Visible = False
                    LabelSk.Visible = True
                    TextBoxSk.Visible = True
                    LabelTeias.Visible = True
                    TextTeias.Visible = True
                    TrafoPowerCombo.Visible = False
                    TrafoPowerLabel.Visible = False
                End If

            End If

            ' Types eR, et, BP and o share the transformer section, which reads gz and HA without
            ' defaults, so both keys must already exist.
            If DirekTipCombo.Text = UiStrings.eR Or DirekTipCombo.Text = UiStrings.et Or DirekTipCombo.Text = UiStrings.BP Or DirekTipCombo.Text = UiStrings.o Then

                CheckSokakCikisi.Checked = False
                If (direksembol.Attributes.ContainsKey(UiStrings.aMh) = True) Then
                    ' The stored value is converted with CType to Boolean, so it must be text or a
                    ' value that converts to True or False.
                    CheckSokakCikisi.Checked = CType(direksembol.Attributes(UiStrings.aMh).DefaultValue, Boolean)
                End If

                classplanlama.secilenSembolProp.TrafoGerilim1 = direksembol.Attributes(UiStrings.gz).DefaultValue
                ' A secondary voltage above 33 is replaced with aLg, and the entry is assigned
                ' back to the dictionary. For example, "34.5" gives Val 34.5, which is above 33,
                ' so it is replaced.
                If Val(direksembol.Attributes(UiStrings.HA).DefaultValue) > 33 Then
                    Dim gerilimAttr As ObjLib.AttributeStructureShort = direksembol.Attributes(UiStrings.HA)
                    gerilimAttr.DefaultValue = UiStrings.aLg
                    direksembol.Attributes(UiStrings.HA) = gerilimAttr
                End If
                classplanlama.secilenSembolProp.TrafoGerilim2 = direksembol.Attributes(UiStrings.HA).DefaultValue

                ' Type eR fills the lists through trDoldurDirek. The cabin types use trdoldurkabin
                ' and also make both voltage combos visible.
                Select Case mntHucre
                    Case UiStrings.eR

                        trDoldurDirek()

                    Case UiStrings.et, UiStrings.BP, UiStrings.o
                        trdoldurkabin()
                        ComboTrafoGerilim.Visible = True
                        ComboTrafoGerilim2.Visible = True
                End Select

                TrafoPowerCombo.Text = direksembol.Attributes(UiStrings.gU).DefaultValue
                ComboTrafoCinsi.Text = direksembol.Attributes(UiStrings.gu).DefaultValue
                ConnectionGroupCombo.Text = direksembol.Attributes(UiStrings.gV).DefaultValue
                TrafoWindingTypeCombo.Text = direksembol.Attributes(UiStrings.gv).DefaultValue
                TextTrafoUk.Text = direksembol.Attributes(UiStrings.gW).DefaultValue
                ' Missing gw and gX attributes are added with fB before the reads below.
                If (direksembol.Attributes.ContainsKey(UiStrings.gw) = False) Then
                    Dim deger As ObjLib.AttributeStructureShort
                    deger = New ObjLib.AttributeStructureShort
                    deger.Name = UiStrings.gw
                    Dim d As String = UiStrings.fB
                    deger.DefaultValue = d
                    direksembol.AddAttribute(deger)
                End If
                TextTrafoUr.Text = direksembol.Attributes(UiStrings.gw).DefaultValue
                If (direksembol.Attributes.ContainsKey(UiStrings.gX) = False) Then
                    Dim deger As ObjLib.AttributeStructureShort
                    deger = New ObjLib.AttributeStructureShort
                    deger.Name = UiStrings.gX
                    Dim d As String = UiStrings.fB
                    deger.DefaultValue = d
                    direksembol.AddAttribute(deger)
                End If

                ComboBoxTrafoPk.Text = direksembol.Attributes(UiStrings.gX).DefaultValue
                ConnectedLoadTextBox.Text = direksembol.Attributes(UiStrings.gx).DefaultValue
                PotentialLoadTextBox.Text = direksembol.Attributes(UiStrings.gY).DefaultValue
                PowerFactorTextBox.Text = direksembol.Attributes(UiStrings.gy).DefaultValue
                TextTrafoDiversite.Text = direksembol.Attributes(UiStrings.gZ).DefaultValue
                If (TextTrafoDiversite.Text = UiStrings.FE) Then
                    TextTrafoDiversite.Text = UiStrings.nI
                    EntityExporter.UpdateAttributeValue(UiStrings.gZ, UiStrings.nI, direksembol)
                End If
                Comboimalyili.Text = direksembol.Attributes(UiStrings.Ha).DefaultValue

                ' Both voltages are captured here and applied to the combos at the end of this
                ' branch, after the lists have been rebuilt. A secondary voltage of fB or above 33
                ' is shown as aMI.
                Dim akulcap As String = direksembol.Attributes(UiStrings.gz).DefaultValue
                Dim yuksgerilim As String = direksembol.Attributes(UiStrings.HA).DefaultValue
                If yuksgerilim = UiStrings.fB Or Val(yuksgerilim) > 33 Then yuksgerilim = UiStrings.aMI
                Dim secenek As Boolean = False
                If secenek Then
                    If Not (direksembol.Attributes.ContainsKey(UiStrings.HB)) Then
                        Dim deger As ObjLib.AttributeStructureShort
                        deger = New ObjLib.AttributeStructureShort
                        deger.Name = UiStrings.HB
                        Dim gerilim As String = UiStrings.Bx
                        Select Case TrafoPowerCombo.Text
                            Case UiStrings.nf
                                gerilim = UiStrings.aMi
                            Case UiStrings.nG
                                gerilim = UiStrings.aMi
                            Case UiStrings.ng
                                gerilim = UiStrings.aMi
                            Case UiStrings.nH
                                gerilim = UiStrings.aMJ
                            Case UiStrings.nh
                                gerilim = UiStrings.aMJ
                            Case UiStrings.nI
                                gerilim = UiStrings.aMJ
                            Case UiStrings.ni
                                gerilim = UiStrings.aMj
                            Case UiStrings.nJ
                                gerilim = UiStrings.aMj
                            Case UiStrings.nj
                                gerilim = UiStrings.aMK
                            Case UiStrings.nK
                                gerilim = UiStrings.aMK
                            Case UiStrings.nk
                                gerilim = UiStrings.aMk
                            Case UiStrings.nL
                                gerilim = UiStrings.aMk
                        End Select
                        deger.DefaultValue = gerilim
                        direksembol.AddAttribute(deger)
                    End If
                End If
                ' Only the first "|" record of HB is used. Its fields from index 3 onward are
                ' joined with GA into gc.
                Dim gerilim2 As String = UiStrings.Bx
                If (direksembol.Attributes.ContainsKey(UiStrings.HB) = True) Then
                    gerilim2 = direksembol.Attributes(UiStrings.HB).DefaultValue
                    If gerilim2 <> UiStrings.Bx Then
                        If gerilim2.Contains(UiStrings.GK) Then
                            Dim SecilenDeger As String = gerilim2.Split("|")(0)
                            Dim Trafo As String() = SecilenDeger.Split(";")
                            Dim gc As String = UiStrings.Bx
                            For k = 3 To Trafo.Count - 1
                                gc = gc & Trafo(k) & UiStrings.GA
                            Next
                            Dim seed = gc.Split(";")
                            ' If gc has fewer than ten ";" parts, Combobox22 is cleared. Otherwise
                            ' field 0 is shown, gc is stored in Tag, and the two other combos get
                            ' fields 1 and 2.
                            If seed.Count < 10 Then
                                Select Case Trafo(0)
                                    Case UiStrings.aML
                                        gc = UiStrings.aMM
                                    Case UiStrings.aMl
                                        gc = UiStrings.aMm
                                End Select
                                Combobox22.Text = UiStrings.Bx
                                Combobox22.Tag = Nothing
                            Else
                                Combobox22.Text = Trafo(0)
                                Combobox22.Tag = gc
                                ComboBox24.Text = Trafo(1)
                                ' tr_sigorta_sec_guce_gore is called after ComboBox24 receives
                                ' field 1 and before ComboBox23 receives field 2, so ComboBox23's
                                ' text is applied last.
                                tr_sigorta_sec_guce_gore()
                                ComboBox23.Text = Trafo(2)
                            End If

                        End If
                    End If
                End If

                If secenek Then
                    If Not (direksembol.Attributes.ContainsKey(UiStrings.Hb)) Then
                        Dim deger As ObjLib.AttributeStructureShort
                        deger = New ObjLib.AttributeStructureShort
                        deger.Name = UiStrings.Hb
                        Dim gerilim As String = UiStrings.Bx
                        Select Case TrafoPowerCombo.Text
                            Case UiStrings.nf
                                gerilim = UiStrings.aLj
                            Case UiStrings.nG
                                gerilim = UiStrings.aLj
                            Case UiStrings.ng
                                gerilim = UiStrings.aLj
                            Case UiStrings.nH
                                gerilim = UiStrings.aLj
                            Case UiStrings.nh
                                gerilim = UiStrings.aLj
                            Case UiStrings.nI
                                gerilim = UiStrings.aLj
                            Case UiStrings.ni
                                gerilim = UiStrings.aMN
                            Case UiStrings.nJ
                                gerilim = UiStrings.aMN
                            Case UiStrings.nj
                                gerilim = UiStrings.aMn
                            Case UiStrings.nK
                                gerilim = UiStrings.aMn
                            Case UiStrings.nk
                                gerilim = UiStrings.aMn
                            Case UiStrings.nL
                                gerilim = UiStrings.aMn
                        End Select
                        deger.DefaultValue = gerilim
                        direksembol.AddAttribute(deger)
                    End If
                End If
                Dim gerilim3 As String = UiStrings.Bx
                If (direksembol.Attributes.ContainsKey(UiStrings.Hb) = True) Then
                    gerilim3 = direksembol.Attributes(UiStrings.Hb).DefaultValue
                End If

                ' The count and the panel are reset before the rebuild, so rows from a previous
                ' symbol never remain when Hb is absent.
                ComboCikisSayisi.Text = UiStrings.fB
                PanelCikisKablolari.Controls.Clear()
                If gerilim3 <> UiStrings.Bx Then
                    If gerilim3.Contains(UiStrings.GK) Then
                        Dim SecilenDeger As String() = gerilim3.Split("|")
                        ComboCikisSayisi.Text = SecilenDeger.Count - 1
                        PanelCikisKablolari.Controls.Clear()
                        If SecilenDeger.Count > 0 Then
                            For i = 0 To SecilenDeger.Count - 2
                                Dim trafo As String() = SecilenDeger(i).Split(";")

                                If trafo.Count > 2 Then
                                    ' A record whose first field equals UiStrings.Bx adds no row
                                    ' but is still counted in ComboCikisSayisi.
                                    If trafo(0) <> UiStrings.Bx Then
                                        Dim dgn As String() = trafo(0).Split
                                        Dim gc As String = UiStrings.Bx
                                        If trafo.Count > 8 Then
                                            For k = 3 To trafo.Count - 1
                                                gc = gc & trafo(k) & UiStrings.GA
                                            Next
                                        End If
                                        AddInputRow(i, trafo(0), gc, trafo(1), trafo(2))
                                    End If
                                Else
                                    AddInputRow(i, UiStrings.Bx, UiStrings.Bx, 160, 15)
                                End If
                            Next
                        End If
                    End If
                End If
                ' The flag is raised around the two voltage assignments and lowered again, so the
                ' code after this point runs with islemyapma False.
                classplanlama.islemyapma = True
                ComboTrafoGerilim.Text = akulcap
                ComboTrafoGerilim2.Text = yuksgerilim
                classplanlama.islemyapma = False
                ' The transformer tab is invalidated so it repaints with the loaded values.
                TrafoTab.Invalidate()
            End If
            ' Each traverse record needs at least five ";" fields, or indexing raises
            ' IndexOutOfRangeException; the element after the last separator is skipped.
            If direksembol.Attributes.ContainsKey(UiStrings.jn) Then
                Dim ozellikdeger As String() = direksembol.Attributes(UiStrings.jn).DefaultValue.Split(UiStrings.GK)
                TraversListView.Items.Clear()
                For i = 0 To ozellikdeger.Count - 2
                    Dim trafo As String() = ozellikdeger(i).Split(";")
                    Dim lvi As New ListViewItem
                    lvi.Text = trafo(0)
                    lvi.SubItems.Add(trafo(1))
                    lvi.SubItems.Add(trafo(2))
                    lvi.SubItems.Add(trafo(3))
                    lvi.SubItems.Add(trafo(4))
                    TraversListView.Items.Add(lvi)
                Next
            End If

            ' For type aMO, the layers are reached through late-bound property gets cZ, cz and DA
            ' on the active document. Only layers that are visible and not frozen are walked.
            If mntHucre = UiStrings.aMO Then
                Dim direkler As New List(Of ObjLib.PointEnt)
                For Each layer As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.cZ, CallType.Get), UiStrings.cz, CallType.Get), UiStrings.DA, CallType.Get)
                    If layer.IsVisible = True And layer.isFrozen = False Then

                        For Each member1 As IntPtr In layer.CollectionEntities
                            ' GCHandle.FromIntPtr needs each IntPtr to come from GCHandle.ToIntPtr
                            ' and still be allocated; Target then returns the Entity it refers to.
                            Dim h1 As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(member1)
                            Dim ent1 As ObjLib.Entity = h1.Target


                            ' Only entities of type Point are cast to PointEnt and examined.
                            Select Case ent1.Type
                                Case EntityType.Point
                                    Dim oPntEnt As ObjLib.PointEnt = ent1


                                    If oPntEnt.Etiket = UiStrings.Bx Then


                                    End If


                            End Select
                        Next

                    End If
                Next
            End If
        End If
        ' Lowers the flag raised at the start.
        classplanlama.islemyapma = False

    End Sub


End Class
End Namespace
