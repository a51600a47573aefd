' Computes transport quantities for concrete poles, concrete traverses and wood poles. It draws
' their labels onto the estimate drawing surface, records description rows for spreadsheet export
' and returns the summed quantity × rate. Each calculation reads totals from PlanningState or an
' accumulated weight field, takes rates from the selected unit price book through late-bound
' CallByName lookups, and passes quantity and rate to a row writer. All methods share the drawing
' cursor x_seviye/y_seviye, gr_kesif and _textFormat, and each one moves y_seviye down, so the
' order of calls sets the vertical layout. The wood pole path splits the distance into bands and
' hands each pole length and band to metraj_agac_nakliye_hesap2.
Imports App.Symbols
Imports Localization
Imports ObjLib

Namespace Planlama
Partial Public Class PlanlamaMetraj
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Copies the twelve arguments into one ExcelSatir value and appends it to
    ''' ExcelSatirBilgiCollection, so rows are exported in the order this is called.
    ''' Description-only rows in this file pass zeros and blank text for every numeric and unit
    ''' field.
    ''' </summary>
    Public Sub metraj_excel_satir_ekle(ByVal HesaplamaTipi As HesaplaTipi, ByVal SatirTipi As excelsatirbilgi, ByVal pozno As String, ByVal MalzemeAdi As String, ByVal Miktar As Double, ByVal Olcu As String, ByVal malzeme As Double, ByVal MalzemeTutari As Double, ByVal montaj As Double, ByVal montajtutari As Double, ByVal ToplamKesif As Double, ByVal toplam As Double)
        Dim esb As ExcelSatir
        esb.HesaplamaTipi = HesaplamaTipi
        esb.SatirTipi = SatirTipi
        esb.pozno = pozno

        esb.MalzemeAdi = MalzemeAdi

        esb.Miktar = Miktar
        esb.Olcu = Olcu
        esb.Malzeme = malzeme
        esb.MalzemeTutari = MalzemeTutari
        esb.Montaj = montaj
        esb.MontajTutari = montajtutari
        esb.ToplamKesif = ToplamKesif
        esb.Toplam = toplam
        ExcelSatirBilgiCollection.Add(esb)
    End Sub

    ''' <summary>
    ''' Returns the transport total for concrete poles as the sum of quantity × rate over three
    ''' rows. It returns 0 when ScaleFactor is not positive or when the price book lacks the first
    ''' concrete key.
    ''' </summary>
    Public Function Metraj_beton_direk_nakliye_hesap() As Double
        Dim NakliyeyeEsasKilo, toplamnakliyekilo As Double

        toplamnakliyekilo = 0
        If PlanningState.ScaleFactor > 0 Then
            ' The accumulated weight is read and then cleared before anything else. This means
            ' each accumulation is used once, and a repeated call without new accumulation works
            ' on 0.
            NakliyeyeEsasKilo = nakliyeye_esas_Beton_direk_kilo
            nakliyeye_esas_Beton_direk_kilo = 0

            ' Resets the cursor to the left indent and moves it down one line before drawing the
            ' weight header. The header is drawn even when the price-book check below fails.
            x_seviye = 10 + PlanningState.ItemIndex + 5
            y_seviye += 15


            _textFormat.Alignment = StringAlignment.Near
            gr_kesif.DrawString(UiStrings.ConcretePoleWeightText & FormatNumber(NakliyeyeEsasKilo, 0) & UiStrings.WeightSuffixText, PictureKesif.Font, Brushes.Black, New Rectangle(x_seviye, y_seviye, PlanningState.PrimaryCount, 50), _textFormat)
            y_seviye += 15

            ' The nested CallByName first reads the price book member from
            ' SecilenBirimFiyatKitabi, then calls its Contains member with the first concrete key.
            ' Only that key is checked; the other two keys are read without a check.
            If CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.PriceBookMemberName, CallType.Get), UiStrings.ContainsMemberName, CallType.Get, UiStrings.ConcreteItemKey1) Then

                Dim Beton10cm As malzeme = CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.PriceBookMemberName, CallType.Get), UiStrings.ItemMemberName, CallType.Get, UiStrings.ConcreteItemKey1)
                Dim Beton20cm As malzeme = CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.PriceBookMemberName, CallType.Get), UiStrings.ItemMemberName, CallType.Get, UiStrings.ConcreteItemKey2)
                Dim Beton30cm As malzeme = CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.PriceBookMemberName, CallType.Get), UiStrings.ItemMemberName, CallType.Get, UiStrings.ConcreteItemKey3)

                Dim Betonmontaj10cm As Double
                Dim Betonmontaj20cm As Double
                Dim beton40mmemniyetdemiri As Double
                ' RowCount picks which of the three Montaj rate columns applies. For any value
                ' other than 1, 2 or 3 the rates stay at their default 0, so every row adds
                ' nothing to the total.
                Select Case PlanningState.RowCount
                    Case 1
                        Betonmontaj10cm = Beton10cm.Montaj1
                        Betonmontaj20cm = Beton20cm.Montaj1
                        beton40mmemniyetdemiri = Beton30cm.Montaj1
                    Case 2
                        Betonmontaj10cm = Beton10cm.Montaj2
                        Betonmontaj20cm = Beton20cm.Montaj2
                        beton40mmemniyetdemiri = Beton30cm.Montaj2
                    Case 3
                        Betonmontaj10cm = Beton10cm.Montaj3
                        Betonmontaj20cm = Beton20cm.Montaj3
                        beton40mmemniyetdemiri = Beton30cm.Montaj3
                End Select

                ' Computes a ceiling of weight × 0.001 / 20 by flooring (weight − 1) and adding 1.
                ' For 45000: 44.999 / 20 = 2.24995, floor 2, result 3. For 40000: 1.99995, floor
                ' 1, result 2. For 0: floor(−0.00005) = −1, result 0.
                Dim toplamdirek As Integer = CInt(Math.Floor((NakliyeyeEsasKilo - 1) * 0.001 / 20) + 1)
                Dim Kazi2050 As String = UiStrings.ConcretePoleRow1Text
                metraj_betondirek_nakliye_yaz(Beton10cm, Kazi2050, toplamdirek, Betonmontaj10cm)
                toplamnakliyekilo += toplamdirek * Betonmontaj10cm

                ' The count is reused for the second row. It is (first count − 1) × 10 plus ten
                ' times the fractional part of weight × 0.001 / 10. For 45000: (3 − 1) × 10 + (4.5
                ' − 4) × 10 = 25. For 40000: 10 + 0 = 10. CInt rounds halves to even.
                toplamdirek = CInt((toplamdirek - 1) * 10 + ((NakliyeyeEsasKilo * 0.001 / 10) - Math.Floor(NakliyeyeEsasKilo * 0.001 / 10)) * 10)
                Dim Kazi0520 As String = UiStrings.ConcretePoleRow2Text
                metraj_betondirek_nakliye_yaz(Beton20cm, Kazi0520, toplamdirek, Betonmontaj20cm)
                toplamnakliyekilo += toplamdirek * Betonmontaj20cm
                y_seviye += 10
                Dim nakliye As String = UiStrings.ConcretePoleTransportText & FormatNumber(NakliyeyeEsasKilo * 0.001, 2).ToString & UiStrings.SeparatorText & FormatNumber(PlanningState.ScaleFactor, 0) & UiStrings.TransportSuffixText
                ' The third row's quantity is ScaleFactor × weight × 0.001, using the third item's
                ' rate. For weight 45000 and ScaleFactor 50 the quantity is 2250. The same product
                ' is added to the total on the next line.
                metraj_betondirek_nakliye_yaz(Beton30cm, nakliye, PlanningState.ScaleFactor * NakliyeyeEsasKilo * 0.001, beton40mmemniyetdemiri)
                toplamnakliyekilo += PlanningState.ScaleFactor * NakliyeyeEsasKilo * 0.001 * beton40mmemniyetdemiri
                y_seviye += 15

            End If
        End If

        ' The returned value is Σ quantity × rate over the rows written above, not a weight in
        ' kilograms.
        Return toplamnakliyekilo
    End Function

    ''' <summary>
    ''' Works like the concrete pole calculation but writes a single transport row. Nothing is drawn
    ''' unless the price book contains the first concrete key.
    ''' </summary>
    Public Function Metraj_beton_travers_nakliye_hesap() As Double
        Dim toplamnakliyekilo, NakliyeyeEsasKilo As Double
        toplamnakliyekilo = 0
        If PlanningState.ScaleFactor > 0 Then
            NakliyeyeEsasKilo = nakliyeye_esas_beton_travers_kilo
            ' The accumulated traverse weight is cleared even when the key check below fails. In
            ' that case the weight is dropped without being drawn or costed.
            nakliyeye_esas_beton_travers_kilo = 0
            ' The key check comes before any drawing here. A missing key therefore leaves y_seviye
            ' unchanged, unlike the pole method, which always draws its weight header.
            If CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.PriceBookMemberName, CallType.Get), UiStrings.ContainsMemberName, CallType.Get, UiStrings.ConcreteItemKey1) Then

                Dim Travers10cm As malzeme = CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.PriceBookMemberName, CallType.Get), UiStrings.ItemMemberName, CallType.Get, UiStrings.ConcreteItemKey1)
                Dim Beton20cm As malzeme = CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.PriceBookMemberName, CallType.Get), UiStrings.ItemMemberName, CallType.Get, UiStrings.ConcreteItemKey2)
                Dim Beton30cm As malzeme = CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.PriceBookMemberName, CallType.Get), UiStrings.ItemMemberName, CallType.Get, UiStrings.ConcreteItemKey3)

                Dim beton40mmemniyetdemiri As Double
                Select Case PlanningState.RowCount
                    Case 1
                        beton40mmemniyetdemiri = Beton30cm.Montaj1
                    Case 2
                        beton40mmemniyetdemiri = Beton30cm.Montaj2
                    Case 3
                        beton40mmemniyetdemiri = Beton30cm.Montaj3
                End Select

                Dim toplamdirek As Integer = CInt(Int(NakliyeyeEsasKilo * 0.001 / 20))
                If (NakliyeyeEsasKilo * 0.001 / 20) > toplamdirek Then
                    toplamdirek += 1
                End If


                ' Cursor handling matches the pole method: left indent from ItemIndex, one line
                ' down, header, then another line down.
                x_seviye = 10 + PlanningState.ItemIndex + 5
                y_seviye += 15

                _textFormat.Alignment = StringAlignment.Near
                gr_kesif.DrawString(UiStrings.TraverseWeightText & FormatNumber(NakliyeyeEsasKilo, 0) & UiStrings.WeightSuffixText, PictureKesif.Font, Brushes.Black, New Rectangle(x_seviye, y_seviye, PlanningState.PrimaryCount, 50), _textFormat)
                y_seviye += 15
                Dim nakliye As String = UiStrings.TraverseTransportText & FormatNumber(NakliyeyeEsasKilo * 0.001, 2).ToString & UiStrings.SeparatorText & FormatNumber(PlanningState.ScaleFactor, 0) & UiStrings.TransportSuffixText
                ' Quantity is ScaleFactor × weight × 0.001 and the rate comes from the third
                ' concrete item's Montaj column. For 12000 and ScaleFactor 30 the quantity is 360.
                metraj_betondirek_nakliye_yaz(Travers10cm, nakliye, PlanningState.ScaleFactor * NakliyeyeEsasKilo * 0.001, beton40mmemniyetdemiri)
                toplamnakliyekilo += PlanningState.ScaleFactor * NakliyeyeEsasKilo * 0.001 * beton40mmemniyetdemiri
                ' Leaves a smaller 5-unit gap than the pole method's 15, so whatever is drawn next
                ' sits closer.
                y_seviye += 5

            End If
        End If

        Return toplamnakliyekilo
    End Function



    ''' <summary>
    ''' Returns the wood pole transport total over up to four distance bands. BaseQuantity is the
    ''' distance and is split as 0–100, 100–300, 300–600 and beyond 600. Each pole length with a
    ''' nonzero count adds one row per band it reaches.
    ''' </summary>
    Public Function Metraj_agac_direk_nakliye_hesap() As Double
        Dim tahtadoseme As Boolean = PlanningState.WidthTotal
        Dim toplamnakliyekilo As Double = 0

        ' With no positive distance, nothing is drawn or exported and the result is 0.
        If PlanningState.BaseQuantity > 0 Then

            ' Each length's count is one total plus twice a second total from PlanningState. Later
            ' code treats a count of exactly 0 as "skip this length".
            Dim boy8m As Double = PlanningState.VolumeTotal + 2 * PlanningState.MarginTotal
            Dim boy9m As Double = PlanningState.WeightTotal + 2 * PlanningState.GrandTotal
            Dim boy10m As Double = PlanningState.LengthTotal + 2 * PlanningState.SubTotal
            Dim boy11m As Double = PlanningState.DepthTotal + 2 * PlanningState.TaxTotal
            Dim boy12m As Double = PlanningState.CostTotal + 2 * PlanningState.NetTotal

            x_seviye = 10 + PlanningState.ItemIndex + 5
            y_seviye += 15


            _textFormat.Alignment = StringAlignment.Near
            Dim nakliye As String = UiStrings.WoodPoleDistanceText & PlanningState.BaseQuantity & UiStrings.WoodPoleDistanceSuffixText
            gr_kesif.DrawString(nakliye, PictureKesif.Font, Brushes.Black, New Rectangle(x_seviye, y_seviye, PlanningState.PrimaryCount, 50), _textFormat)
            y_seviye += 15
            ' Each header drawn on the surface is also recorded as a description row, so the
            ' spreadsheet export follows the same order as the drawing.
            metraj_excel_satir_ekle(PlanningState.CalculationMode, excelsatirbilgi.altaciklama, UiStrings.BlankText, nakliye, 0, UiStrings.BlankText, 0, 0, 0, 0, 0, 0)

            y_seviye += 5
            nakliye = UiStrings.WoodPoleBand1Text
            _textFormat.Alignment = StringAlignment.Near
            gr_kesif.DrawString(nakliye, PictureKesif.Font, Brushes.Black, New Rectangle(x_seviye, y_seviye, PlanningState.PrimaryCount, 50), _textFormat)
            y_seviye += 15
            metraj_excel_satir_ekle(PlanningState.CalculationMode, excelsatirbilgi.altaciklama, UiStrings.BlankText, nakliye, 0, UiStrings.BlankText, 0, 0, 0, 0, 0, 0)

            ' The first band always passes a fixed distance of 100 with row kind 1, whatever the
            ' actual BaseQuantity. These Double counts go to Integer parameters, so VB rounds them
            ' to the nearest even integer on halves.
            If boy8m <> 0 Then
                toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole8mText, 8, 1, boy8m, 100)
            End If

            If boy9m <> 0 Then
                toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole9mText, 9, 1, boy9m, 100)
            End If

            If boy10m <> 0 Then
                toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole10mText, 10, 1, boy10m, 100)
            End If

            If boy11m <> 0 Then
                toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole11mText, 11, 1, boy11m, 100)
            End If

            If boy12m <> 0 Then
                toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole12mText, 12, 1, boy12m, 100)
            End If


            ' The second band covers the distance beyond 100, capped at 200. For BaseQuantity 450
            ' the first band gives 100, this band 200, the third band 150 and the fourth band
            ' nothing.
            If PlanningState.BaseQuantity > 100 Then
                Dim toplamkm As Double = (PlanningState.BaseQuantity - 100)
                If PlanningState.BaseQuantity > 300 Then
                    toplamkm = 200
                End If
                nakliye = UiStrings.WoodPoleBand2Text
                _textFormat.Alignment = StringAlignment.Near
                x_seviye = 10 + PlanningState.ItemIndex + 5
                y_seviye += 15
                gr_kesif.DrawString(nakliye, PictureKesif.Font, Brushes.Black, New Rectangle(x_seviye, y_seviye, PlanningState.PrimaryCount, 50), _textFormat)
                y_seviye += 15
                metraj_excel_satir_ekle(PlanningState.CalculationMode, excelsatirbilgi.altaciklama, UiStrings.BlankText, nakliye, 0, UiStrings.BlankText, 0, 0, 0, 0, 0, 0)
                ' Bands two to four all pass row kind 2, so they use the second price item's rate,
                ' while the first band uses row kind 1.
                If boy8m <> 0 Then
                    toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole8mText, 8, 2, boy8m, toplamkm)
                End If

                If boy9m <> 0 Then
                    toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole9mText, 9, 2, boy9m, toplamkm)
                End If

                If boy10m <> 0 Then
                    toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole10mText, 10, 2, boy10m, toplamkm)
                End If

                If boy11m <> 0 Then
                    toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole11mText, 11, 2, boy11m, toplamkm)
                End If

                If boy12m <> 0 Then
                    toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole12mText, 12, 2, boy12m, toplamkm)
                End If

            End If
            ' The third band covers the distance beyond 300, capped at 300 once BaseQuantity
            ' exceeds 600. For 250 this block is skipped entirely.
            If PlanningState.BaseQuantity > 300 Then
                Dim toplamkm As Double = (PlanningState.BaseQuantity - 300)
                If PlanningState.BaseQuantity > 600 Then
                    toplamkm = 300
                End If
                nakliye = UiStrings.WoodPoleBand3Text
                _textFormat.Alignment = StringAlignment.Near
                x_seviye = 10 + PlanningState.ItemIndex + 5
                y_seviye += 15

                ' Measures the header so that a short one is drawn on a single line at a point. A
                ' header wider than PrimaryCount is wrapped into a rectangle 30 units narrower,
                ' with 10 extra units of vertical space for the second line.
                Dim bos As SizeF = gr_kesif.MeasureString(nakliye, PictureKesif.Font)
                If bos.Width < (PlanningState.PrimaryCount) Then
                    gr_kesif.DrawString(nakliye, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), _textFormat)
                Else
                    gr_kesif.DrawString(nakliye, PictureKesif.Font, Brushes.Black, New Rectangle(x_seviye, y_seviye, PlanningState.PrimaryCount - 30, 50), _textFormat)
                    y_seviye += 10
                End If
                y_seviye += 15
                metraj_excel_satir_ekle(PlanningState.CalculationMode, excelsatirbilgi.altaciklama, UiStrings.BlankText, nakliye, 0, UiStrings.BlankText, 0, 0, 0, 0, 0, 0)


                If boy8m <> 0 Then
                    toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole8mText, 8, 2, boy8m, toplamkm)
                End If

                If boy9m <> 0 Then
                    toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole9mText, 9, 2, boy9m, toplamkm)
                End If

                If boy10m <> 0 Then
                    toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole10mText, 10, 2, boy10m, toplamkm)
                End If

                If boy11m <> 0 Then
                    toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole11mText, 11, 2, boy11m, toplamkm)
                End If

                If boy12m <> 0 Then
                    toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole12mText, 12, 2, boy12m, toplamkm)
                End If
            End If

            ' The last band has no cap: for BaseQuantity 900 it passes 300, and for 2000 it passes
            ' 1400.
            If PlanningState.BaseQuantity > 600 Then
                Dim toplamkm As Double = (PlanningState.BaseQuantity - 600)
                nakliye = UiStrings.WoodPoleBand4Text
                _textFormat.Alignment = StringAlignment.Near
                x_seviye = 10 + PlanningState.ItemIndex + 5
                y_seviye += 15
                Dim bos As SizeF = gr_kesif.MeasureString(nakliye, PictureKesif.Font)
                If bos.Width < (PlanningState.PrimaryCount) Then
                    gr_kesif.DrawString(nakliye, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), _textFormat)
                Else
                    gr_kesif.DrawString(nakliye, PictureKesif.Font, Brushes.Black, New Rectangle(x_seviye, y_seviye, PlanningState.PrimaryCount - 30, 50), _textFormat)
                    y_seviye += 10
                End If
                y_seviye += 15
                metraj_excel_satir_ekle(PlanningState.CalculationMode, excelsatirbilgi.altaciklama, UiStrings.BlankText, nakliye, 0, UiStrings.BlankText, 0, 0, 0, 0, 0, 0)


                If boy8m <> 0 Then
                    toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole8mText, 8, 2, boy8m, toplamkm)
                End If

                If boy9m <> 0 Then
                    toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole9mText, 9, 2, boy9m, toplamkm)
                End If

                If boy10m <> 0 Then
                    toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole10mText, 10, 2, boy10m, toplamkm)
                End If

                If boy11m <> 0 Then
                    toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole11mText, 11, 2, boy11m, toplamkm)
                End If

                If boy12m <> 0 Then
                    toplamnakliyekilo += metraj_agac_nakliye_hesap2(UiStrings.WoodPole12mText, 12, 2, boy12m, toplamkm)
                End If
            End If
        End If
        Return toplamnakliyekilo
    End Function

    ''' <summary>
    ''' Builds one transport row for a pole length and row kind: it draws the row and returns count
    ''' × distance × rate. No selects the rate source: 1 and 2 are used in this file, and 3 and 4
    ''' choose other price items. For a No outside 1–4 nothing is drawn and the function returns its
    ''' default 0.
    ''' </summary>
    Public Function metraj_agac_nakliye_hesap2(ByVal SatirAdi As String, ByVal Direkboy As Integer, ByVal No As Integer, ByVal DirekAdet As Integer, ByVal NakliyeKm As Integer) As Double
        Dim ahirdirek As Double
        Dim sayirtdirek As Double
        Dim destekdirek As Double
        Dim kuskonmazdirek As Double


        ' Lengths other than 8–12 keep the 8 m code set here as the default. The code becomes the
        ' suffix of every price-book key built below.
        Dim Birimad As String = UiStrings.Length8mCode
        Select Case Direkboy
            Case 8
                Birimad = UiStrings.Length8mCode

            Case 9
                Birimad = UiStrings.Length9mCode

            Case 10
                Birimad = UiStrings.Length10mCode

            Case 11
                Birimad = UiStrings.Length11mCode

            Case 12
                Birimad = UiStrings.Length12mCode

        End Select

        ' Four price items are looked up by prefix plus length code with no Contains check first,
        ' so all four keys must exist for the selected length even though only one rate is used.
        Dim kuskonmaz As malzeme = CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.PriceBookMemberName, CallType.Get), UiStrings.ItemMemberName, CallType.Get, UiStrings.KuskonmazKeyPrefix & Birimad)
        Dim Sayirtac As malzeme = CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.PriceBookMemberName, CallType.Get), UiStrings.ItemMemberName, CallType.Get, UiStrings.SayirtacKeyPrefix & Birimad)
        Dim ahir As malzeme = CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.PriceBookMemberName, CallType.Get), UiStrings.ItemMemberName, CallType.Get, UiStrings.AhirKeyPrefix & Birimad)

        Dim destekdireksatir As malzeme = CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.PriceBookMemberName, CallType.Get), UiStrings.ItemMemberName, CallType.Get, UiStrings.DestekKeyPrefix & Birimad)


        ' Like the concrete methods, a RowCount outside 1–3 leaves all four rates at 0, and the
        ' returned amount is then 0.
        Select Case PlanningState.RowCount

            Case 1
                kuskonmazdirek = kuskonmaz.Montaj1
                sayirtdirek = Sayirtac.Montaj1
                ahirdirek = ahir.Montaj1
                destekdirek = destekdireksatir.Montaj1
            Case 2
                kuskonmazdirek = kuskonmaz.Montaj2
                sayirtdirek = Sayirtac.Montaj2
                ahirdirek = ahir.Montaj2
                destekdirek = destekdireksatir.Montaj2
            Case 3
                kuskonmazdirek = kuskonmaz.Montaj3
                sayirtdirek = Sayirtac.Montaj3
                ahirdirek = ahir.Montaj3
                destekdirek = destekdireksatir.Montaj3
        End Select


        ' The label shows count, distance and their product. For 7 poles over 100 it shows 7, 100
        ' and 700, then the suffix text.
        SatirAdi = SatirAdi & UiStrings.PoleCountText & DirekAdet & UiStrings.SeparatorText & NakliyeKm & UiStrings.ResultSeparatorText & (DirekAdet * NakliyeKm) & UiStrings.PoleCountSuffixText

        ' Each branch writes the row through metraj_agacdirek_nakliye_yaz and then moves the
        ' cursor back up 10 units. For 7 × 100 at a rate of 2.5, it returns 1750.
        Select Case No
            Case 1
                metraj_agacdirek_nakliye_yaz(SatirAdi, DirekAdet * NakliyeKm, kuskonmazdirek)
                y_seviye -= 10
                metraj_agac_nakliye_hesap2 = ((DirekAdet * NakliyeKm) * kuskonmazdirek)
            Case 2
                metraj_agacdirek_nakliye_yaz(SatirAdi, DirekAdet * NakliyeKm, sayirtdirek)
                y_seviye -= 10
                metraj_agac_nakliye_hesap2 = ((DirekAdet * NakliyeKm) * sayirtdirek)
            Case 3
                metraj_agacdirek_nakliye_yaz(SatirAdi, (DirekAdet * NakliyeKm), ahirdirek)
                y_seviye -= 10
                metraj_agac_nakliye_hesap2 = ((DirekAdet * NakliyeKm) * ahirdirek)
            Case 4
                metraj_agacdirek_nakliye_yaz(SatirAdi, (DirekAdet * NakliyeKm), destekdirek)
                y_seviye -= 10
                metraj_agac_nakliye_hesap2 = ((DirekAdet * NakliyeKm) * destekdirek)
        End Select
    End Function


End Class
End Namespace
