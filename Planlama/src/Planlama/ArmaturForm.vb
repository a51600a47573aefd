' Dialog that picks an armatur type, power entry, installation kind and placement side, then
' either updates blocks already in the drawing or starts inserting a new one. Changing the type
' refills the power list. OK rebuilds the shared classplanlama.MalzemeAttributeList first. It then
' updates every block in SecilenArmaturler if that list is set, otherwise SecilenArmatur, and
' otherwise prepares BlockInsertForm and puts the active document into block-insert mode.
' armaturguncelle writes the chosen settings into one block, and Grideisle goes the other way,
' loading a block's attributes back into the controls.
Imports ObjLib

Namespace Planlama
Public Class ArmaturForm
    ''' <summary>
    ''' Single block to update on OK; Grideisle sets it, and while it is Nothing (and
    ''' SecilenArmaturler is Nothing) OK inserts a new block instead.
    ''' </summary>
    Public SecilenArmatur As BlockInsert
    ''' <summary>
    ''' When not Nothing, this list takes precedence over SecilenArmatur in ButtonOK_Click.
    ''' </summary>
    Public SecilenArmaturler As List(Of BlockInsert)
    Public TesisDurumu As HesaplaTipi
    ''' <summary>
    ''' Side chosen by the radio buttons: 0 top, 1 left, 2 bottom, 3 right, the same mapping the
    ''' Orientation property uses.
    ''' </summary>
    Public Blocklocation As Integer
    ''' <summary>
    ''' Backing fields for the ArmaturTuru, ArmaturGucu and Orientation properties; they are public,
    ''' so writing them directly bypasses the control updates the property setters perform.
    ''' </summary>
    Public _ArmaturTuru As String
    Public _ArmaturGucu As String
    Public _ArmaturOrientation As Integer

    ''' <summary>
    ''' The power strings added here are the exact Case labels matched in ButtonOK_Click and
    ''' Grideisle, so an entry renamed in one place must be renamed in all three.
    ''' </summary>
    Private Sub comboTuru_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboTuru.SelectedIndexChanged
        ComboArmaturGucu.Items.Clear()
        Select Case ComboTuru.Text
            Case "Flas Tipi"
                ComboArmaturGucu.Items.Add("50 W")
                ComboArmaturGucu.Items.Add("70 W")
                ComboArmaturGucu.Items.Add("100 W")
                ComboArmaturGucu.Items.Add("150 W")
                ComboArmaturGucu.Items.Add("250 W")
                ' Selecting index 0 ensures OK always sees a valid power for the type just chosen.
                ComboArmaturGucu.SelectedIndex = 0
            Case "Kapaklı"
                ComboArmaturGucu.Items.Add("2x36 W")
                ComboArmaturGucu.Items.Add("150 W")
                ComboArmaturGucu.Items.Add("250 W")
                ComboArmaturGucu.SelectedIndex = 0
            Case "Aplik"
                ComboArmaturGucu.Items.Add("1.5/4")
                ComboArmaturGucu.Items.Add("4.5/5")
                ComboArmaturGucu.Items.Add("6.5/6")
                ComboArmaturGucu.Items.Add("8/7")
                ComboArmaturGucu.Items.Add("9.5/8")
                ComboArmaturGucu.Items.Add("11/9")
                ComboArmaturGucu.Items.Add("13/10")
                ComboArmaturGucu.Items.Add("16/11")
                ComboArmaturGucu.Items.Add("18/12")
                ComboArmaturGucu.Items.Add("20/13")
                ComboArmaturGucu.Items.Add("22/14")
                ComboArmaturGucu.Items.Add("23.5/15")
                ComboArmaturGucu.Items.Add("26/16")
                ComboArmaturGucu.Items.Add("30/17")
                ComboArmaturGucu.Items.Add("36/18")
                ComboArmaturGucu.SelectedIndex = 0
                ' The Aplik entry needs a fresh working height, which ButtonOK_Click requires to
                ' be above zero.
                ComboBoxLed.Text = ""
        End Select

        ' Any type change, including one triggered from Grideisle, resets the installation choice
        ' to its first entry, so callers must set ComboTesis after setting the type.
        ComboTesis.SelectedIndex = 0
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' The shared material list is emptied before anything else, so it is empty again if the
        ' Aplik height check below exits early.
        classplanlama.MalzemeAttributeList.Clear()
        ' The installation kind is the combo's index cast to HesaplaTipi, so the combo items must
        ' stay in enum order.
        TesisDurumu = ComboTesis.SelectedIndex
        ' If no radio is checked, Blocklocation keeps whatever value it had before.
        If RadioTop.Checked = True Then Blocklocation = 0
        If RadioLeft.Checked = True Then Blocklocation = 1
        If RadioBottom.Checked = True Then Blocklocation = 2
        If RadioRight.Checked = True Then Blocklocation = 3

        Select Case ComboTuru.Text
            Case "Flas Tipi"
                Select Case ComboArmaturGucu.Text
                    Case "50 W"
                        ' The two-argument If always returns the concatenated string, never "",
                        ' because concatenation cannot yield Nothing; for 50 W the entry is
                        ' "MALZ_LED_50W1;".
                        classplanlama.MalzemeAttributeList.Add(If("MALZ_LED_50W" & CStr(1) & ";", ""))
                        classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_50W" & CStr(1) & ";", ""))
                    Case "70 W"
                        classplanlama.MalzemeAttributeList.Add(If("MALZ_LED_70W" & CStr(1) & ";", ""))
                        classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_70W" & CStr(1) & ";", ""))
                    Case "100 W"
                        classplanlama.MalzemeAttributeList.Add(If("MALZ_LED_100W" & CStr(1) & ";", ""))
                        classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_100W" & CStr(1) & ";", ""))
                    Case "150 W"
                        classplanlama.MalzemeAttributeList.Add(If("MALZ_LED_150W" & CStr(1) & ";", ""))
                        classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_150W" & CStr(1) & ";", ""))

                    Case "250 W"
                        classplanlama.MalzemeAttributeList.Add(If("MALZ_LED_250W" & CStr(1) & ";", ""))
                        classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_250W" & CStr(1) & ";", ""))

                End Select
            Case "Kapaklı"
                Select Case ComboArmaturGucu.Text
                    Case "2x36 W"
                        classplanlama.MalzemeAttributeList.Add(If("MALZ_LED_KAP2x36W" & CStr(1) & ";", ""))
                        classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_KAP2x36W" & CStr(1) & ";", ""))

                    Case "150 W"
                        classplanlama.MalzemeAttributeList.Add(If("MALZ_LED_KAP70W" & CStr(1) & ";", ""))
                        classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_KAP70W" & CStr(1) & ";", ""))

                    Case "250 W"
                        classplanlama.MalzemeAttributeList.Add(If("MALZ_LED_KAP100W" & CStr(1) & ";", ""))
                        classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_KAP100W" & CStr(1) & ";", ""))
                End Select
        End Select

        ' Aplik material codes embed the height text, so the check runs before any code is added:
        ' with ComboBoxLed "3" and "1.5/4" the entry is
        ' "MALZ_ARMATUR_APLIK_1X9W_EVEREST3YUKSEKLIK1;".
        If ComboTuru.Text = "Aplik" Then
            ' Val reads the leading number and yields 0 for empty or non-numeric text, so blank
            ' input also fails here.
            If Val(ComboBoxLed.Text) <= 0 Then
                ComboBoxLed.Focus()
                MsgBox("Çalışma yüksekliğini girin")
                ' Resetting the document's action and selection modes before leaving takes it out
                ' of any pending pick or insert state while the dialog stays open.
                DocumentHost.ActiveDoc1.actionmodenew = 0
                DocumentHost.ActiveDoc1.SelectionMode = 0
                Exit Sub
            End If
            Select Case ComboArmaturGucu.Text
                Case "1.5/4"
                    classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_APLIK_1X9W_EVEREST" & ComboBoxLed.Text & "YUKSEKLIK" & CStr(1) & ";", "")) 'APLIK
                Case "4.5/5"
                    classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_APLIK_2X9W_EVEREST" & ComboBoxLed.Text & "YUKSEKLIK" & CStr(1) & ";", "")) 'APLIK
                Case "6.5/6"
                    classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_APLIK_3X9W_EVEREST" & ComboBoxLed.Text & "YUKSEKLIK" & CStr(1) & ";", "")) 'APLIK
                Case "8/7"
                    classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_APLIK_1X18W_HOLGA" & ComboBoxLed.Text & "YUKSEKLIK" & CStr(1) & ";", "")) 'APLIK
                Case "9.5/8"
                    classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_APLIK_1X36W_HOLGA" & ComboBoxLed.Text & "YUKSEKLIK" & CStr(1) & ";", "")) 'APLIK
                Case "11/9"
                    classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_APLIK_1X60W_HOLGA" & ComboBoxLed.Text & "YUKSEKLIK" & CStr(1) & ";", "")) 'APLIK
                Case "13/10"
                    classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_APLIK_1X120W_HOLGA" & ComboBoxLed.Text & "YUKSEKLIK" & CStr(1) & ";", "")) 'APLIK
                Case "16/11"
                    classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_APLIK_1X30W_EKNO" & ComboBoxLed.Text & "YUKSEKLIK" & CStr(1) & ";", "")) 'APLIK
                Case "18/12"
                    classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_APLIK_1X60W_EKNO" & ComboBoxLed.Text & "YUKSEKLIK" & CStr(1) & ";", "")) 'APLIK
                Case "20/13"
                    classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_APLIK_1X100W_EKNO" & ComboBoxLed.Text & "YUKSEKLIK" & CStr(1) & ";", "")) 'APLIK
                Case "22/14"
                    classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_APLIK_1X18W_ALFA1" & ComboBoxLed.Text & "YUKSEKLIK" & CStr(1) & ";", "")) 'APLIK
                Case "23.5/15"
                    classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_APLIK_1X35W_ALFA1" & ComboBoxLed.Text & "YUKSEKLIK" & CStr(1) & ";", "")) 'APLIK
                Case "26/16"
                    classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_APLIK_1X50W_ALFA1" & ComboBoxLed.Text & "YUKSEKLIK" & CStr(1) & ";", "")) 'APLIK
                Case "30/17"
                    classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_APLIK_1X70W_ALFA1" & ComboBoxLed.Text & "YUKSEKLIK" & CStr(1) & ";", "")) 'APLIK
                Case "36/18"
                    classplanlama.MalzemeAttributeList.Add(If("MALZ_ARMATUR_APLIK_1X150W_ALFA1" & ComboBoxLed.Text & "YUKSEKLIK" & CStr(1) & ";", "")) 'APLIK
            End Select
        End If



        ' Multi-selection update: the dialog is not closed here, and the Exit Sub keeps the
        ' single-block and insert branches from running as well.
        If SecilenArmaturler IsNot Nothing Then
            For Each SecilenArmatur0 As BlockInsert In SecilenArmaturler
                armaturguncelle(SecilenArmatur0)
            Next
            DocumentHost.ActiveDoc1.RegenAll(False) 'Secimleri siliyor
            DocumentHost.ActiveDoc1.clearselections() ' blok secimlerini siliyor
            DocumentHost.ActiveDoc1.ZoomExtents()
            Exit Sub
        End If

        If SecilenArmatur IsNot Nothing Then
            armaturguncelle(SecilenArmatur)
            DocumentHost.ActiveDoc1.RegenAll(False) 'Secimleri siliyor
            DocumentHost.ActiveDoc1.clearselections() 'blok secimlerini siliyor
            DocumentHost.ActiveDoc1.ZoomExtents()
        Else
            ' Insert path: BlockInsertForm receives the side and a template block name chosen from
            ' the installation kind; Gunes shares the template with IsikliUcgenleme, and
            ' RuzgarEnerjisi shares one with Hibrit.
            BlockInsertForm.Blocklocation = Blocklocation
            ' Any HesaplaTipi value not listed leaves BlockInsertForm.BlockName as it was from a
            ' previous insert.
            Select Case TesisDurumu
                Case HesaplaTipi.IsikliUcgenleme
                    BlockInsertForm.BlockName = "ARMUCGEN_ARMATUR_CALISMADIZGISI"
                Case HesaplaTipi.Gunes
                    BlockInsertForm.BlockName = "ARMUCGEN_ARMATUR_CALISMADIZGISI"
                Case HesaplaTipi.IsikliPoligonometri
                    BlockInsertForm.BlockName = "ARMPOLIGON_ARMATUR_CALISMADIZGISI"
                Case HesaplaTipi.Hibrit
                    BlockInsertForm.BlockName = "ARMSTR_ARMATUR_CALISMADIZGISI"
                Case HesaplaTipi.RuzgarEnerjisi
                    BlockInsertForm.BlockName = "ARMSTR_ARMATUR_CALISMADIZGISI"
            End Select

            ' The order matters: action mode is turned off, the block is created, selection is
            ' switched to BlockInsert, and only then is the main form shown and this dialog
            ' closed.
            DocumentHost.ActiveDoc1.ActionMode = False
            DocumentHost.ActiveDoc1.CreateBlock()
            DocumentHost.ActiveDoc1.SelectionMode = EntityType.BlockInsert
            DocumentHost.ActiveMainform1.ShowForm()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Updates one drawing block from the current controls and from the first one or two rows of
    ''' the ArmaturDuzenle grid; the grid-dependent part is skipped when the grid is empty, but the
    ''' TESIS_DURUMU part still runs.
    ''' </summary>
    Public Sub armaturguncelle(armatur1 As BlockInsert)
        Dim tesis As HesaplaTipi = ComboTesis.SelectedIndex
        Dim strCalisma As String = ""

        ' Row 0 supplies the attribute text; with two or more rows, row 0 becomes a working-height
        ' prefix and row 1 becomes the text parsed below.
        If DocumentHost.ActiveMainform1.fmArmaturDuzenle.DataGridArmaturDuzenle.RowCount > 0 Then
            Dim strAttribute As String = DocumentHost.ActiveMainform1.fmArmaturDuzenle.DataGridArmaturDuzenle.Item(0)
            If DocumentHost.ActiveMainform1.fmArmaturDuzenle.DataGridArmaturDuzenle.RowCount > 1 Then
                ' Row 0 must contain a "|", since elements 0 and 1 of its split are both read.
                strCalisma = ";Çalışma Yüksekliği: " & strAttribute.Split("|")(0) & "| " & strAttribute.Split("|")(1) & "    Bağlantı Kablo Uzunluğu(m)    " & CStr(tesis) & ";"
                strAttribute = DocumentHost.ActiveMainform1.fmArmaturDuzenle.DataGridArmaturDuzenle.Item(1)
            End If

            Dim amperagec As Integer = 0
            Dim boylam As Double = 0
            ' Without a ";" the text is not parsed and amperagec stays 0, which matches no case
            ' below, so strCalisma gets no label.
            If strAttribute.Contains(";") Then
                If ComboTuru.Text <> "Aplik" Then
                    ' The value is the first space-separated token after the first "|": "x|150 W;"
                    ' gives 150.
                    amperagec = CInt(strAttribute.Split("|")(1).Split(" ")(0))
                Else
                    ' For Aplik, boylam is the first token after "(" and amperagec the third space
                    ' token; for the segment "(3 m 7", boylam is 3 and amperagec is 7.
                    boylam = CDbl(strAttribute.Split("|")(1).Split("(")(1).Split(" ")(0))
                    amperagec = CInt(strAttribute.Split("|")(1).Split(" ")(2))
                End If
            End If

            Select Case ComboTuru.Text
                Case "Flas Tipi"
                    ' Every type first folds _ARMATUR_KAP and _ARMATUR_APLIK back to _ARMATUR, so
                    ' re-tagging cannot stack suffixes such as _ARMATUR_KAP_KAP.
                    armatur1.BlockName = armatur1.BlockName.Replace("_ARMATUR_KAP", "_ARMATUR").Replace("_ARMATUR_APLIK", "_ARMATUR")
                    ' The name changes even when no block definition of that name exists; blok1 is
                    ' only swapped when the document has one.
                    If DocumentHost.ActiveDoc1.Blocks.ContainsKey(armatur1.BlockName) Then armatur1.blok1 = DocumentHost.ActiveDoc1.Blocks.Item(armatur1.BlockName)
                    Select Case amperagec
                        Case 50
                            strCalisma = strCalisma & "Flaş Yükseklik: " & tesis & ";"
                        Case 70
                            strCalisma = strCalisma & "Flaş Yükseklik: " & tesis & ";"
                        Case 100
                            strCalisma = strCalisma & "Flaş Yükseklik: " & tesis & ";"
                        Case 150
                            strCalisma = strCalisma & "Anten Yüksekliği: " & tesis & ";"
                        Case 250
                            strCalisma = strCalisma & "Anten Yüksekliği: " & tesis & ";"
                        Case 400
                            strCalisma = strCalisma & "Anten Yüksekliği: " & tesis & ";"
                    End Select
                Case "Kapaklı"
                    ' After normalising, every _ARMATUR in the name becomes _ARMATUR_KAP, so
                    ' "X_ARMATUR_APLIK_Y" becomes "X_ARMATUR_KAP_Y".
                    armatur1.BlockName = armatur1.BlockName.Replace("_ARMATUR_KAP", "_ARMATUR").Replace("_ARMATUR_APLIK", "_ARMATUR").Replace("_ARMATUR", "_ARMATUR_KAP")
                    If DocumentHost.ActiveDoc1.Blocks.ContainsKey(armatur1.BlockName) Then armatur1.blok1 = DocumentHost.ActiveDoc1.Blocks.Item(armatur1.BlockName)
                    Select Case amperagec
                        Case 125
                            strCalisma = strCalisma & "Kapak Yüksekliği: " & tesis & ";"
                        Case 250
                            strCalisma = strCalisma & "Kapak Yüksekliği: " & tesis & ";"
                        Case 400
                            strCalisma = strCalisma & "Kapak Yüksekliği: " & tesis & ";"
                    End Select
                Case "Aplik"
                    armatur1.BlockName = armatur1.BlockName.Replace("_ARMATUR_KAP", "_ARMATUR").Replace("_ARMATUR_APLIK", "_ARMATUR").Replace("_ARMATUR", "_ARMATUR_APLIK")
                    If DocumentHost.ActiveDoc1.Blocks.ContainsKey(armatur1.BlockName) Then armatur1.blok1 = DocumentHost.ActiveDoc1.Blocks.Item(armatur1.BlockName)
                    ' Each group subtracts its own offset so the label restarts at 1: amperagec 5
                    ' gives "Sinyalizasyon Yükseklik: 2", 13 gives "Ekno Yükseklik: 2", 15 gives
                    ' "Alfa Yükseklik: 1".
                    Select Case amperagec
                        Case 1, 2, 3
                            strCalisma = strCalisma & "Aplik Yükseklik: " & amperagec & ";Çalışma Metre: " & amperagec & "| Boylam: " & boylam & ";Bağlantı Kablo Uzunluğu(m)    " & tesis & ";"
                        Case 4, 5, 6, 7
                            strCalisma = strCalisma & "Sinyalizasyon Yükseklik: " & amperagec - 3 & ";Çalışma Metre: " & amperagec & "| Boylam: " & boylam & ";Bağlantı Kablo Uzunluğu(m)    " & tesis & ";"
                        Case 8, 9, 10, 11
                            strCalisma = strCalisma & "Scriptomoyer Yükseklik: " & amperagec - 7 & ";Çalışma Metre: " & amperagec & "| Boylam: " & boylam & ";Bağlantı Kablo Uzunluğu(m)    " & tesis & ";"
                        Case 12, 13, 14
                            strCalisma = strCalisma & "Ekno Yükseklik: " & amperagec - 11 & ";Çalışma Metre: " & amperagec & "| Boylam: " & boylam & ";Bağlantı Kablo Uzunluğu(m)    " & tesis & ";"
                        Case 15
                            strCalisma = strCalisma & "Alfa Yükseklik: " & amperagec - 14 & ";Çalışma Metre: " & amperagec & "| Boylam: " & boylam & ";Bağlantı Kablo Uzunluğu(m)    " & tesis & ";"
                    End Select
            End Select

            ' The attribute is read, changed and stored back under the same key, which keeps the
            ' change whether the attribute type is a class or a structure; regen then redraws the
            ' block with the new text.
            If armatur1.Attributes.ContainsKey("ArmaturMenuManuel") = True Then
                Dim itema = armatur1.Attributes("ArmaturMenuManuel")
                itema.DefaultValue = strCalisma
                armatur1.Attributes("ArmaturMenuManuel") = itema
                armatur1.regen()
            End If
        End If

        ' The stored value is the combo index, which Grideisle later converts back with CInt to
        ' restore the selection.
        If armatur1.Attributes.ContainsKey("TESIS_DURUMU") = True Then
            Dim tesisAttr = armatur1.Attributes("TESIS_DURUMU")
            tesisAttr.DefaultValue = ComboTesis.SelectedIndex
            armatur1.Attributes("TESIS_DURUMU") = tesisAttr
            armatur1.regen()
            Select Case ComboTesis.SelectedIndex
                Case HesaplaTipi.IsikliUcgenleme, HesaplaTipi.Gunes
                    ' The energy suffix is rewritten from blok1.Name, not BlockName, and BlockName
                    ' is then synced to the found block; if no block of the rewritten name exists,
                    ' both stay unchanged.
                    Dim strTemp As String = armatur1.blok1.Name.Replace("_ENERJI_RUZG", "_ENERJI_HIBRID").Replace("_ENERJI_GUNES", "_ENERJI_HIBRID") ' tesis durumu
                    If DocumentHost.ActiveDoc1.Blocks.ContainsKey(strTemp) Then
                        armatur1.blok1 = DocumentHost.ActiveDoc1.Blocks.Item(strTemp)
                        armatur1.BlockName = armatur1.blok1.Name
                    End If
                Case HesaplaTipi.IsikliPoligonometri
                    Dim strTemp As String = armatur1.blok1.Name.Replace("_ENERJI_RUZG", "_ENERJI_GUNES").Replace("_ENERJI_HIBRID", "_ENERJI_GUNES") ' tesis durumu
                    If DocumentHost.ActiveDoc1.Blocks.ContainsKey(strTemp) Then
                        armatur1.blok1 = DocumentHost.ActiveDoc1.Blocks.Item(strTemp)
                        armatur1.BlockName = armatur1.blok1.Name
                    End If
                ' Every index other than the three named kinds, including Hibrit and
                ' RuzgarEnerjisi, maps to the _ENERJI_RUZG variant.
                Case Else
                    Dim strTemp As String = armatur1.blok1.Name.Replace("_ENERJI_HIBRID", "_ENERJI_RUZG").Replace("_ENERJI_GUNES", "_ENERJI_RUZG") ' tesis durumu
                    If DocumentHost.ActiveDoc1.Blocks.ContainsKey(strTemp) Then
                        armatur1.blok1 = DocumentHost.ActiveDoc1.Blocks.Item(strTemp)
                        armatur1.BlockName = armatur1.blok1.Name
                    End If
            End Select
            classplanlama.Degistir_tesis_durumu(armatur1, ComboTesis.SelectedIndex)
        End If
    End Sub
    ''' <summary>
    ''' Loads an existing block into the dialog and records it as SecilenArmatur, so a later OK
    ''' updates that block instead of inserting a new one.
    ''' </summary>
    Public Sub Grideisle(secilenArm As BlockInsert)
        SecilenArmatur = secilenArm ' griddedekini almak ıcın

        ' The type is found from the block definition's name containing a type's display text; a
        ' block whose name matches none keeps the current type and power.
        If secilenArm.blok1.Name.Contains("Flas Tipi") Then
            ' When the text matches a list item the combo selects it, which runs the type handler,
            ' refilling the power list and resetting ComboTesis; that is why the power is set
            ' afterwards and the installation last.
            ComboTuru.Text = "Flas Tipi"
            If secilenArm.Attributes IsNot Nothing Then
                If secilenArm.Attributes.ContainsKey("ArmaturMenuManuel") Then
                    Dim ss As String = secilenArm.Attributes("ArmaturMenuManuel").DefaultValue
                    ' All tests run in sequence, so when several labels occur in the text the last
                    ' matching line decides the power.
                    If ss.Contains("Flaş Yükseklik: ") Then ComboArmaturGucu.Text = "50 W"
                    If ss.Contains("Kapak Yükseklik: ") Then ComboArmaturGucu.Text = "70 W"
                    If ss.Contains("Anten Yükseklik: ") Then ComboArmaturGucu.Text = "100 W"
                    If ss.Contains("Kapak Yüksekliği: ") Then ComboArmaturGucu.Text = "150 W"
                    If ss.Contains("Anten Yüksekliği: ") Then ComboArmaturGucu.Text = "250 W"

                End If

            End If
        ElseIf secilenArm.blok1.Name.Contains("Kapaklı") Then
            ComboTuru.Text = "Kapaklı"
            If secilenArm.Attributes IsNot Nothing Then
                If secilenArm.Attributes.ContainsKey("ArmaturMenuManuel") Then
                    Dim ss As String = secilenArm.Attributes("ArmaturMenuManuel").DefaultValue
                    If ss.Contains("Kapak Yüksekliği: ") Then ComboArmaturGucu.Text = "2x36 W"
                    If ss.Contains("Kapak Yüksekliği: ") Then ComboArmaturGucu.Text = "150 W"
                    If ss.Contains("Anten Yüksekliği: ") Then ComboArmaturGucu.Text = "250 W"
                End If

            End If
        ElseIf secilenArm.blok1.Name.Contains("Aplik") Then
            ComboTuru.Text = "Aplik"
            If secilenArm.Attributes IsNot Nothing Then
                If secilenArm.Attributes.ContainsKey("ArmaturMenuManuel") Then
                    Dim ss As String = secilenArm.Attributes("ArmaturMenuManuel").DefaultValue
                    ' Both values come from the third ";"-separated segment; for a segment "x y 7
                    ' (3 m", amperage is 7 (third space token) and boylam is 3 (first token after
                    ' "("). Val returns 0 for non-numeric tokens instead of throwing.
                    Dim amperage = CInt(Val(ss.Split(";")(2).Split(" ")(2)))
                    Dim boylam As Double = Val(ss.Split(";")(2).Split("(")(1).Split(" ")(0))
                    ' A zero length falls back to the per-amperage value saved in the registry
                    ' under YolVeriler/PrefAplik, defaulting to 0.
                    If boylam = 0 Then boylam = GetSetting("YolVeriler", "PrefAplik", CStr(amperage), 0)

                    ' Amperage n selects the nth power entry in the order the type handler adds
                    ' them; values outside 1–15 leave the reset first entry selected.
                    Select Case amperage
                        Case 1
                            ComboArmaturGucu.Text = "1.5/4"
                        Case 2
                            ComboArmaturGucu.Text = "4.5/5"
                        Case 3
                            ComboArmaturGucu.Text = "6.5/6"
                        Case 4
                            ComboArmaturGucu.Text = "8/7"
                        Case 5
                            ComboArmaturGucu.Text = "9.5/8"
                        Case 6
                            ComboArmaturGucu.Text = "11/9"
                        Case 7
                            ComboArmaturGucu.Text = "13/10"
                        Case 8
                            ComboArmaturGucu.Text = "16/11"
                        Case 9
                            ComboArmaturGucu.Text = "18/12"
                        Case 10
                            ComboArmaturGucu.Text = "20/13"
                        Case 11
                            ComboArmaturGucu.Text = "22/14"
                        Case 12
                            ComboArmaturGucu.Text = "23.5/15"
                        Case 13
                            ComboArmaturGucu.Text = "26/16"
                        Case 14
                            ComboArmaturGucu.Text = "30/17"
                        Case 15
                            ComboArmaturGucu.Text = "36/18"
                    End Select
                    ' Written after the type change, because the type handler blanks ComboBoxLed
                    ' for Aplik.
                    ComboBoxLed.Text = CStr(boylam)
                End If

            End If

        End If

        'tesis durumu
        If secilenArm.Attributes IsNot Nothing Then
            If secilenArm.Attributes.ContainsKey("TESIS_DURUMU") Then
                ' Converts the stored index back to the combo selection; this must come after the
                ' type is set or the type handler would reset it to 0.
                Dim tesis As HesaplaTipi = CInt(secilenArm.Attributes("TESIS_DURUMU").DefaultValue)
                ComboTesis.SelectedIndex = tesis
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting the property also sets ComboTuru.Text, which can trigger the type handler and reset
    ''' the power and installation selections.
    ''' </summary>
    Public Property ArmaturTuru() As String
        Get
            Return _ArmaturTuru
        End Get
        Set(value As String)
            _ArmaturTuru = value
            ComboTuru.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Only takes effect if the text matches an entry already in the power list, so set ArmaturTuru
    ''' first.
    ''' </summary>
    Public Property ArmaturGucu() As String
        Get
            Return _ArmaturGucu
        End Get
        Set(value As String)
            _ArmaturGucu = value
            ComboArmaturGucu.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Values 0–3 check the matching radio; any other value is stored but leaves the radios
    ''' unchanged, so ButtonOK_Click would use the old side.
    ''' </summary>
    Public Property Orientation() As Integer
        Get
            Return _ArmaturOrientation
        End Get
        Set(value As Integer)
            _ArmaturOrientation = value
            Select Case value
                Case 0
                    RadioTop.Checked = True
                Case 1
                    RadioLeft.Checked = True
                Case 2
                    RadioBottom.Checked = True
                Case 3
                    RadioRight.Checked = True
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Closing here leaves MalzemeAttributeList, the selected blocks and the document modes
    ''' untouched.
    ''' </summary>
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Close()
    End Sub
End Class
End Namespace
