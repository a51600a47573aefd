' Drives drawing-side actions on block inserts: listing items in a form, nudging cables named in a
' block's label, tinting OpenGL colour by a lux attribute, and building single-line circuit and
' transformer drawings from templates kept in edsClass.TekHatKaynakDosyalari. Cable references are
' stored in attributes as '|'-separated integer ids, resolved with CableCalculator.FindPolyLine,
' and the pole at a cable end is found with FindPoleAt. The template dictionary is filled lazily
' by RegisterSourceFiles before any template is looked up. CreateCircuitDrawing switches
' ActiveDocumentHost.ActiveDoc1 while it resolves cables and restores it before drawing.
Imports App2
Imports galneza
Imports ObjLib
Imports Tao.OpenGl

Namespace App.Drawing

    Partial Module BlockAttributeUpdater

        ''' <summary>
        ''' Runs FillListView twice: first with no form as a gate, then with a configured form to
        ''' fill it. No form is created when the gate fails.
        ''' </summary>
        Public Sub ShowHatForm()


            ' A False result stops here, before any form is created or shown.
            If FillListView(Nothing) = False Then
                Exit Sub
            End If


            Dim TasarimForm As New galneza.FormHata With {.Text = "Aydınlatma Listesi", .Width = 450}
            ' Shown modeless with the main form as owner, so the method returns while the form
            ' stays open.
            TasarimForm.Show(ActiveDocumentHost.ActiveMainform1)
            TasarimForm.ListView1.Items.Clear()
            TasarimForm.ListView1.View = View.Details
            TasarimForm.ListView1.FullRowSelect = True
            ' Relabels columns 0 to 4 in place, so the form's ListView must already have at least
            ' five columns.
            TasarimForm.ListView1.Columns(0).Text = AttributeKeys.HeaderEtiket
            TasarimForm.ListView1.Columns(1).Text = AttributeKeys.HeaderFazlar
            TasarimForm.ListView1.Columns(2).Text = AttributeKeys.HeaderOdaTipi
            TasarimForm.ListView1.Columns(3).Text = AttributeKeys.HeaderBlokIsim
            TasarimForm.ListView1.Columns(4).Text = AttributeKeys.HeaderReferans
            TasarimForm.ListView1.Columns(4).Width = 100
            ' The return value of this second call is ignored; the form is already visible.
            FillListView(TasarimForm)


        End Sub

        ''' <summary>
        ''' Acts only when the colour mode has the TasarimRenk flag. The CType cast throws
        ''' InvalidCastException if sekil is not a BlockInsert.
        ''' </summary>
        Public Sub MoveConnectedLines(sekil As Entity)
            If ActiveDocumentHost.eds_renk_enum.HasFlag(eds_renk.TasarimRenk) Then
                Dim TasAtt As String = CableCalculator.ReadPrimaryLabel(CType(sekil, BlockInsert))
                Dim TasLamba() As String = TasAtt.Split(New Char() {"|"c})
                ' Only the first element is tested against the empty marker. Any later element
                ' that isn't numeric makes CInt throw, and ids with no matching polyline are
                ' skipped.
                If TasLamba(0) <> AttributeKeys.Empty Then
                    For Each str As String In TasLamba
                        Dim Lamba = CableCalculator.FindPolyLine(CInt(str))
                        If Lamba IsNot Nothing Then
                            Lamba.Move(0, 0, 0)
                        End If
                    Next
                End If
            End If

        End Sub


        ''' <summary>
        ''' Under the ProjeSecim flag, and only when ColorDrawing is False, sets the GL colour from
        ''' the block's lux value. Above 5 it follows cables in the block's label back to a pole and
        ''' re-evaluates from that pole, then restores white.
        ''' </summary>
        Public Sub ColorByCurrentLoad(sekil As Entity)
            If ActiveDocumentHost.eds_renk_enum.HasFlag(eds_renk.ProjeSecim) Then
' GoTo target. A jump restarts evaluation with sekil replaced by the pole found at a cable's first
' point, so the colour is recomputed from that pole's own lux.
Duzelt:
                Dim ODb As BlockInsert = CType(sekil, BlockInsert)
                Dim lux As Double = 0
                If ODb.Attributes.ContainsKey(AttributeKeys.LuxKey) = True Then
                    ' A missing attribute leaves lux at 0. A non-numeric value makes CDbl throw.
                    lux = CDbl(ODb.Attributes.Item(AttributeKeys.LuxKey).DefaultValue)
                End If


                If ActiveDocumentHost.ColorDrawing = False Then
                    ' Cases are tested top to bottom, so the thresholds act as bands. For example,
                    ' lux 3.5 fails >4.9999 and >4 but matches >3, giving (0.4, 0.6, 0, 0.7). Lux
                    ' ≤ 1, including a missing attribute, gives pure green. Alpha is always 0.7.
                    Select Case lux
                        Case Is > 4.9999
                            Tao.OpenGl.Gl.glColor4f(1, 0, 0, 0.7)
                        Case Is > 4
                            Tao.OpenGl.Gl.glColor4f(0.6, 0.4, 0, 0.7)
                        Case Is > 3
                            Tao.OpenGl.Gl.glColor4f(0.4, 0.6, 0, 0.7)
                        Case Is > 2
                            Tao.OpenGl.Gl.glColor4f(0.3, 0.8, 0, 0.7)
                        Case Is > 1
                            Tao.OpenGl.Gl.glColor4f(0.2, 0.9, 0, 0.7)
                        Case Else
                            Tao.OpenGl.Gl.glColor4f(0, 1, 0, 0.7)
                    End Select

                    ' This test is strictly above 5, while red starts above 4.9999. A block with
                    ' lux exactly 5 is drawn red but does not trigger the cable walk.
                    If lux > 5 Then

                        Dim TasAtt As String = CableCalculator.ReadPrimaryLabel(ODb)
                        Dim TasLamba() As String = TasAtt.Split(New Char() {"|"c})
                        If TasLamba(0) <> AttributeKeys.Empty Then
                            For Each str As String In TasLamba
                                Dim Lamba = CableCalculator.FindPolyLine(CInt(str))
                                If Lamba IsNot Nothing Then
                                    Lamba.Move(0, 0, 0)
                                    ' Looks for a pole at the cable's first point. When one is
                                    ' found, the GoTo leaves the For Each, so the remaining cables
                                    ' in this label are not visited.
                                    Dim SigortaKutusu = CableCalculator.FindPoleAt(Lamba.Points(0).Location)
                                    If SigortaKutusu IsNot Nothing Then
                                        sekil = SigortaKutusu
                                        GoTo Duzelt
                                    End If
                                End If
                            Next
                        End If
                    End If
                    ' Reached only once no further jump happens, so white is restored once however
                    ' many poles were chained.
                    Gl.glColor3f(1, 1, 1)
                End If

            End If

        End Sub


        ''' <summary>
        ''' Gathers the block's cables and its source type, then draws one box template followed by
        ''' output rows from a second template. Internal cables fill a fixed number of padded rows;
        ''' other cables get one row each.
        ''' </summary>
        Public Sub CreateCircuitDrawing(Yer As Vector, Lamba As BlockInsert, experiment As Object)

            Dim c_ActiveDoc1 As Object = ActiveDocumentHost.ActiveDoc1
            Try
            ' Cable and pole lookups below run against this document.
            ActiveDocumentHost.ActiveDoc1 = edsClass.mevcut_Class1_ActiveDoc1
            Dim ODb As BlockInsert = Lamba
            If ODb.Attributes IsNot Nothing Then

                Dim TasKablo As String = AttributeKeys.Empty
                Dim vr As PolyLineObj = Nothing
                If ODb.Attributes.ContainsKey(AttributeKeys.TasEtiket) = True Then
                    TasKablo = CStr(ODb.Attributes.Item(AttributeKeys.TasEtiket).DefaultValue)
                    If TasKablo <> AttributeKeys.Empty Then
                        ' Only the first id in TasEtiket is used. vr stays Nothing if the
                        ' attribute is missing, empty, or names no polyline.
                        vr = CableCalculator.FindPolyLine(CInt(TasKablo.Split(CChar("|"))(0)))
                    End If
                End If
                Dim TasHatIc As List(Of PolyLineObj) = New List(Of PolyLineObj)
                Dim TasHat As List(Of PolyLineObj) = New List(Of PolyLineObj)
                If ODb.Attributes.ContainsKey(AttributeKeys.TasKablolar) = True Then
                    Dim TasKablolar() As String = CStr(ODb.Attributes.Item(AttributeKeys.TasKablolar).DefaultValue).Split(CChar("|"))
                    For i = 0 To TasKablolar.Count - 1
                        ' Val returns 0 for empty or non-numeric parts, so they are skipped
                        ' instead of throwing. For example, "12|x|7" looks up ids 12 and 7 only.
                        If Val(TasKablolar(i)) <> 0 Then
                            Dim Tas As PolyLineObj = CableCalculator.FindPolyLine(CInt(Val(TasKablolar(i))))
                            If Tas IsNot Nothing Then
                                ' Sorting is by what sits at the cable's last point. A pole whose
                                ' block name lacks OdaPano sends the cable to TasHat; no pole, or
                                ' an OdaPano pole, sends it to TasHatIc.
                                Dim BL = CableCalculator.FindPoleAt(Tas.Points(Tas.Points.Count - 1).Location)
                                If BL IsNot Nothing Then
                                    If Not BL.BlockName.Contains(AttributeKeys.OdaPano) Then
                                        TasHat.Add(Tas)
                                    Else
                                        TasHatIc.Add(Tas)
                                    End If
                                Else
                                    TasHatIc.Add(Tas)
                                End If

                            End If

                        End If
                    Next
                End If
                ' The template calls below run with the original document active again.
                ActiveDocumentHost.ActiveDoc1 = c_ActiveDoc1


                ' Lazy first-use fill; the Item lookups below rely on the keys it registers.
                If edsClass.TekHatKaynakDosyalari.Count = 0 Then
                    RegisterSourceFiles()
                End If


                Dim TekhatKonum = New Vector

                Dim TekHatkaynak As String = AttributeKeys.Empty
                ' Number of internal output rows drawn: 5 by default, 10 for the A1K3 source.
                Dim Koşucu As Integer = 5

                Dim tekAlan As Integer = 0

                ' Contains tests run in order and the first match wins. Each branch sets the
                ' template key, the rating case tekAlan (0 to 3) and positions. For example, with
                ' A1K3 and Yer (0,0), Yer becomes (0,-274) and TekhatKonum (50,-274). With no
                ' match nothing is drawn.
                If ODb.Attributes.ContainsKey(AttributeKeys.TekKaynak) = True Then
                    Dim Kaynak As String = CStr(ODb.Attributes.Item(AttributeKeys.TekKaynak).DefaultValue)
                    If Kaynak.Contains(AttributeKeys.TekKuAnSS1) = True Then
                        TekHatkaynak = AttributeKeys.TekSS1
                        TekhatKonum = Yer + New Vector(714, -272.31, 0)
                        tekAlan = 0
                    ElseIf Kaynak.Contains(AttributeKeys.TekKuAnA1K3) Then
                        TekHatkaynak = AttributeKeys.TekA1K3
                        Koşucu = 10
                        tekAlan = 1
                        Yer += New Vector(0, -274, 0)
                        TekhatKonum = Yer + New Vector(50, 0, 0)
                    ElseIf Kaynak.Contains(AttributeKeys.TekKuAnSS3) Then

                        TekHatkaynak = AttributeKeys.TekSS3
                        Yer += New Vector(0, -274, 0)
                        TekhatKonum = Yer + New Vector(908.56, -548.82, 0)
                        tekAlan = 2
                    ElseIf Kaynak.Contains(AttributeKeys.TekKuAnA3K4) Then
                        Yer += New Vector(0, -360, 0)
                        TekHatkaynak = AttributeKeys.TekA3K4
                        TekhatKonum = Yer + New Vector(908.56, -548.82, 0)
                        tekAlan = 3
                    End If
                End If


                If TekHatkaynak <> AttributeKeys.Empty Then
                    Dim ss1 As TaslakForm1 = edsClass.TekHatKaynakDosyalari.Item(TekHatkaynak)
                    Dim tasDuzen As String = AttributeKeys.DefaultDuzen
                    Dim tasEtiket As String = AttributeKeys.DefaultEtiket
                    Dim tasSigorta As String = AttributeKeys.DefaultSigorta
                    Dim tassigorta2 As String = AttributeKeys.DefaultKablo
                    Dim tas20Kablo As String = AttributeKeys.DefaultKablo

                    If ODb.Attributes.ContainsKey(AttributeKeys.TasDuzen) Then
                        tasDuzen = CStr(ODb.Attributes.Item(AttributeKeys.TasDuzen).DefaultValue)
                    End If

                    ' With a found label cable, the box shows its label and its length rounded to
                    ' 2 places, e.g. 12.3456 gives "12.35x1,5pt".
                    If vr IsNot Nothing Then
                        tasEtiket = vr.Etiket
                        tasSigorta = Math.Round(vr.Lenght, 2) & "x1,5pt"
                        tassigorta2 = AttributeKeys.DefaultTip
                    End If

                    Select Case tekAlan
                        Case 0
                            tassigorta2 = AttributeKeys.Rating250
                        Case 1
                            tassigorta2 = AttributeKeys.Rating400
                        Case 2
                            tas20Kablo = AttributeKeys.Rating250
                        Case 3
                            tassigorta2 = AttributeKeys.Rating400
                            tas20Kablo = AttributeKeys.Rating400
                    End Select



                    ' The box is placed at Yer after any shift from the source branch. ss1 is then
                    ' switched to the output-row template for both loops.
                    ss1.Create_BOX_Tekhat_ToDrawing(tasDuzen, tasEtiket, tasSigorta, tassigorta2, tas20Kablo, Yer.X, Yer.Y)
                    ss1 = edsClass.TekHatKaynakDosyalari.Item(AttributeKeys.TekCikisKaynak)

                    ' Row labels are indexed by row number. The 16 entries bound both loops; a
                    ' 17th row would raise IndexOutOfRangeException.
                    Dim TkabloR() As String = {AttributeKeys.UnitSuffix, AttributeKeys.CableRow02, AttributeKeys.CableRow03, AttributeKeys.CableRow04, AttributeKeys.CableRow05, AttributeKeys.CableRow06, AttributeKeys.CableRow07, AttributeKeys.CableRow08, AttributeKeys.CableRow09, AttributeKeys.CableRow10, AttributeKeys.CableRow11, AttributeKeys.CableRow12, AttributeKeys.CableRow13, AttributeKeys.CableRow14, AttributeKeys.CableRow15, AttributeKeys.CableRow16}
                    ' Runs exactly Koşucu times whatever TasHatIc holds. Rows beyond the cable
                    ' count keep the default strings. The last argument steps 200 per row, e.g.
                    ' djs 3 gives 602.
                    For djs = 0 To Koşucu - 1
                        Dim Tip As String = AttributeKeys.DefaultTip
                        Dim Uzunluk As String = AttributeKeys.Rating250
                        Dim Siga As String = AttributeKeys.DefaultKablo
                        Dim Kabloz As String = AttributeKeys.DefaultKabloEtiket
                        Dim Etk As String = AttributeKeys.DefaultSigorta
                        Dim Lgt As String = TkabloR(djs)
                        Dim luxt As String = "0.00"
                        If djs < TasHatIc.Count Then
                            Dim ic = TasHatIc.Item(djs)
                            Kabloz = ic.Etiket
                            Etk = Math.Round(ic.Lenght, 2) & "x1,5pt"
                            If ic.Attributes.ContainsKey(AttributeKeys.HatBagliBilgi) Then
                                luxt = Math.Round(CType(ic.Attributes(AttributeKeys.HatBagliBilgi).DefaultValue, EdsHatBagliBilgi).TopluYuk.X / 1000, 2)
                            End If

                            If ic.Attributes.ContainsKey(AttributeKeys.KabloTipi) Then
                                ' Ampacity is bucketed into a rating key, e.g. 180 gives
                                ' Rating250, 120 gives Rating160, and 400 or more gives RatingMax.
                                Siga = Math.Round(CType(ic.Attributes(AttributeKeys.KabloTipi).DefaultValue, kablotipleri).AkimTasimaHava.X, 2)
                                Dim ampDegeri = Val(Siga)
                                If ampDegeri < 160 Then
                                    Siga = AttributeKeys.Rating160
                                ElseIf ampDegeri < 250 Then
                                    Siga = AttributeKeys.Rating250
                                ElseIf ampDegeri < 400 Then
                                    Siga = AttributeKeys.Rating400
                                Else
                                    Siga = AttributeKeys.RatingMax
                                End If
                            End If


                        End If

                        ' Internal rows cap the numeric rating at 160, except in case 3 where rows
                        ' 0 and 1 allow 250. A capped value is written as a bare number without
                        ' the unit suffix.
                        Select Case tekAlan
                            Case 0
                                Tip = AttributeKeys.DefaultTip
                                Uzunluk = AttributeKeys.Rating160
                                If Val(Siga.Replace(AttributeKeys.UnitSuffix, AttributeKeys.Empty)) > 160 Then
                                    Siga = CStr(160)
                                End If
                            Case 1
                                Tip = AttributeKeys.DefaultTip
                                Uzunluk = AttributeKeys.Rating160
                                If Val(Siga.Replace(AttributeKeys.UnitSuffix, AttributeKeys.Empty)) > 160 Then
                                    Siga = CStr(160)
                                End If
                            Case 2
                                Tip = AttributeKeys.DefaultTip
                                Uzunluk = AttributeKeys.Rating160
                                If Val(Siga.Replace(AttributeKeys.UnitSuffix, AttributeKeys.Empty)) > 160 Then
                                    Siga = CStr(160)
                                End If


                            Case 3
                                Tip = AttributeKeys.DefaultTip
                                If djs < 2 Then
                                    Uzunluk = AttributeKeys.Rating250
                                    If Val(Siga.Replace(AttributeKeys.UnitSuffix, AttributeKeys.Empty)) > 250 Then
                                        Siga = CStr(250)
                                    End If
                                Else
                                    Uzunluk = AttributeKeys.Rating160
                                    If Val(Siga.Replace(AttributeKeys.UnitSuffix, AttributeKeys.Empty)) > 160 Then
                                        Siga = CStr(160)
                                    End If
                                End If

                        End Select

                        ss1.CreateBox_Cikis_ToDrawing(luxt, Lgt, Kabloz, Etk, Tip, Siga, Uzunluk, TekhatKonum.X, TekhatKonum.Y, 2 + djs * 200)
                    Next
                    ' One row per external cable, positioned from Yer plus (85,0) instead of
                    ' TekhatKonum, with the same 200 step.
                    For djs = 0 To TasHat.Count - 1
                        Dim Tip As String = AttributeKeys.DefaultTip
                        Dim Uzunluk As String = AttributeKeys.Rating250
                        Dim Siga As String = AttributeKeys.DefaultKablo
                        Dim Kabloz As String = AttributeKeys.DefaultKabloEtiket
                        Dim Etk As String = AttributeKeys.DefaultSigorta
                        Dim Lgt As String = TkabloR(djs)
                        Dim luxt As String = "0.00"

                        ' Every row here has a real cable, so the label defaults set just above
                        ' are always replaced.
                        Dim ic = TasHat.Item(djs)
                        Kabloz = ic.Etiket

                        Etk = Math.Round(ic.Lenght, 2) & "x1,5pt"
                        If ic.Attributes.ContainsKey(AttributeKeys.HatBagliBilgi) Then

                            luxt = Math.Round(CType(ic.Attributes(AttributeKeys.HatBagliBilgi).DefaultValue, EdsHatBagliBilgi).TopluYuk.X / 1000, 2) & AttributeKeys.LoadUnit

                        End If
                        If ic.Attributes.ContainsKey(AttributeKeys.KabloTipi) Then
                            Siga = Math.Round(CType(ic.Attributes(AttributeKeys.KabloTipi).DefaultValue, kablotipleri).AkimTasimaHava.X, 2)
                            Dim ampDegeri = Val(Siga)
                            If ampDegeri < 160 Then
                                Siga = AttributeKeys.Rating160
                            ElseIf ampDegeri < 250 Then
                                Siga = AttributeKeys.Rating250
                            ElseIf ampDegeri < 400 Then
                                Siga = AttributeKeys.Rating400
                            Else
                                Siga = AttributeKeys.RatingMax
                            End If
                        End If

                        ' External rows cap at 250 in case 0 and at 400 otherwise. Cases 2 and 3
                        ' also replace the type text with source-specific constants.
                        Select Case tekAlan
                            Case 0
                                Uzunluk = AttributeKeys.Rating250
                                If Val(Siga.Replace(AttributeKeys.UnitSuffix, AttributeKeys.Empty)) > 250 Then
                                    Siga = CStr(250)
                                End If

                            Case 1
                                Uzunluk = AttributeKeys.Rating400
                                If Val(Siga.Replace(AttributeKeys.UnitSuffix, AttributeKeys.Empty)) > 400 Then
                                    Siga = CStr(400)
                                End If
                            Case 2
                                Tip = AttributeKeys.CikisTipSS3
                                Uzunluk = AttributeKeys.CikisUzunlukSS3
                                If Val(Siga.Replace(AttributeKeys.UnitSuffix, AttributeKeys.Empty)) > 400 Then
                                    Siga = CStr(400)
                                End If

                            Case 3
                                Tip = AttributeKeys.CikisTipA3K4
                                Uzunluk = AttributeKeys.Rating400

                                If Val(Siga.Replace(AttributeKeys.UnitSuffix, AttributeKeys.Empty)) > 400 Then
                                    Siga = CStr(400)
                                End If

                        End Select
                        ss1.CreateBox_Cikis_ToDrawing(luxt, Lgt, Kabloz, Etk, Tip, Siga, Uzunluk, Yer.X + 85, Yer.Y + 0, 2 + djs * 200)

                    Next

                End If
                TasHatIc = Nothing
                TasHat = Nothing
            End If
            Finally
                ' Runs on every exit path, including exceptions from lookups or template calls.
                ActiveDocumentHost.ActiveDoc1 = c_ActiveDoc1
            End Try
        End Sub
        ''' <summary>
        ''' Validates the block's cable list, reads the required lux, and hands the block to one of
        ''' two transformer templates split at 400.
        ''' </summary>
        Public Sub CreateTransformerDrawing(Yer As Vector, Lamba As BlockInsert)
            If ActiveDocumentHost.ActiveDoc1 Is Nothing Then
                Exit Sub
            End If
            ' Late-bound property chain through the active document. A missing member fails at run
            ' time inside CallByName, and CDbl throws on a non-numeric result.
            Dim sira As Double = CDbl(CallByName(CallByName(CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, AttributeKeys.DocPart1, CallType.Get), AttributeKeys.DocPart2, CallType.Get), AttributeKeys.DocPart3, CallType.Get), AttributeKeys.SiraBilgisi, CallType.Get))
            Dim SiraSayisi As Double = CDbl(CallByName(CallByName(CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, AttributeKeys.DocPart1, CallType.Get), AttributeKeys.DocPart2, CallType.Get), AttributeKeys.DocPart3, CallType.Get), AttributeKeys.ToplamSiraSayisi, CallType.Get))

            If Lamba.Attributes.ContainsKey(AttributeKeys.TasKablolar) = False Then
                ' Even on this error path the message reads TasDuzen, so the block must carry that
                ' attribute.
                MsgBox(CStr(Lamba.Attributes.Item(AttributeKeys.TasDuzen).DefaultValue) & AttributeKeys.LimitMessage)
                Exit Sub
            End If
            If Lamba.Attributes.Item(AttributeKeys.TasKablolar).DefaultValue = AttributeKeys.Empty Then


                MsgBox(CStr(Lamba.Attributes.Item(AttributeKeys.TasDuzen).DefaultValue) & AttributeKeys.LimitMessage)
                Exit Sub
            End If
            Dim Resim As String
            If Lamba.Attributes.ContainsKey(AttributeKeys.Resim) = True Then
                Resim = CStr(Lamba.Attributes.Item(AttributeKeys.Resim).DefaultValue)
            End If
            Dim luxIstenen As Double = 0
            Dim ODA_Tipi As String = AttributeKeys.Empty
            Dim Etiket As Integer = 0
            ' TasDuzen and EtiketNo are read only when LuxIstenen exists. Otherwise luxIstenen
            ' stays 0 and ODA_Tipi stays empty, which leads to the first branch below.
            If Lamba.Attributes.ContainsKey(AttributeKeys.LuxIstenen) = True Then
                luxIstenen = CDbl(Lamba.Attributes.Item(AttributeKeys.LuxIstenen).DefaultValue)
                ODA_Tipi = CStr(Lamba.Attributes.Item(AttributeKeys.TasDuzen).DefaultValue)
                Etiket = CInt(Lamba.Attributes.Item(AttributeKeys.EtiketNo).DefaultValue)

            End If
            If edsClass.TekHatKaynakDosyalari.Count = 0 Then
                RegisterSourceFiles()
            End If

            ' Exactly 400 still uses the Aydinlatma400 template; for example, 400.5 switches to
            ' the cabinet template.
            If luxIstenen <= 400 Then
                Dim ss1 As TaslakForm1 = edsClass.TekHatKaynakDosyalari.Item(AttributeKeys.Aydinlatma400)
                ss1.Create_TR_Tekhat_ToDrawing(Lamba, luxIstenen, ODA_Tipi, Yer)
            Else
                Dim ss1 As TaslakForm1 = edsClass.TekHatKaynakDosyalari.Item(AttributeKeys.AydinlatmaKabin)
                ss1.Create_TR_Tekhat_Kabin_ToDrawing(Lamba, luxIstenen, ODA_Tipi, Yer)
            End If

        End Sub

    End Module

End Namespace
