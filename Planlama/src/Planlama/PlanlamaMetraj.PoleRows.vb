' Renders the quantity takeoff sheet onto an off-screen bitmap through the shared gr_kesif
' graphics, and mirrors most drawn rows into the Excel row list through metraj_excel_satir_ekle.
' refresh_picture builds the bitmap and its graphics. hesaptazele clears them, restarts the
' vertical cursor y_seviye and runs the calculation for each selected region. The row writers draw
' pole and transport lines at the current cursor and move it down. In every writer, column x
' positions come from the same running sum of PlanningState widths that Metraj_kesif_baslik_ciz
' uses for its grid lines, so changing a width moves the grid and the values together.
Imports ObjLib
Imports App.Symbols
Imports Localization
Imports WeifenLuo.WinFormsUI.Docking
Namespace Planlama
Partial Public Class PlanlamaMetraj
    Inherits DockContent

#Region "Metraj"
#End Region

    ''' <summary>
    ''' Draws one or two concrete pole rows and returns their summed material quantity. The first
    ''' row takes WidthTotal as its quantity and the second takes HeightTotal; the second row's
    ''' installation figure is scaled by 1.7 while the removal figure is not. Example: WidthTotal 3,
    ''' HeightTotal 2, MontajToplami 10 and DemontajToplami 4 give 3*(10+4)=42, then 2*(17+4)=42, so
    ''' 84 is returned. MontajToplami is ByVal, so the scaling stays local. All four PlanningState
    ''' totals are zeroed at the end, so callers must fill them before each call.
    ''' </summary>
    Function Metraj_Beton_direk_toplam_yaz(ByVal MetrajPozTip1 As MetrajPozTip, MontajToplami As Double, DemontajToplami As Double, ByVal CiftDirek As Boolean, ByVal MontajPozu As String) As Double
        Dim sf As New StringFormat
        Dim MalzemeNo As String = MetrajPozTip1.MalzemePozu
        ' A code carrying the variant marker is cut at its first hyphen, so the marker test and
        ' the Select Case below see only the part before it.
        If MalzemeNo.Contains(UiStrings.PozVariantMarker) Then
            MalzemeNo = MalzemeNo.Split("-")(0)
        End If
        ' The default text is overwritten at once; the concrete pole label is also the description
        ' passed to the Excel rows.
        Dim yazi As String = UiStrings.DefaultText
        yazi = UiStrings.ConcretePoleLabel
        ' Grid lines sit at x 10 and 10+ItemIndex, so the label starts 5 px inside the second
        ' column.
        x_seviye = 10 + PlanningState.ItemIndex + 5
        y_seviye += 5
        gr_kesif.DrawString(yazi, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)
        ' For special-marker codes and the ten listed pole codes, AreaTotal replaces HeightTotal
        ' and DepthTotal replaces WidthTotal, discarding whatever was there before.
        If MalzemeNo.Contains(UiStrings.SpecialPozMarker) Then
            PlanningState.HeightTotal = PlanningState.AreaTotal
            PlanningState.WidthTotal = PlanningState.DepthTotal
        End If
        Select Case MalzemeNo
            Case UiStrings.PolePoz1, UiStrings.PolePoz2, UiStrings.PolePoz3, UiStrings.PolePoz4, UiStrings.PolePoz5, UiStrings.PolePoz6, UiStrings.PolePoz7, UiStrings.PolePoz8, UiStrings.PolePoz9, UiStrings.PolePoz10
                PlanningState.HeightTotal = PlanningState.AreaTotal
                PlanningState.WidthTotal = PlanningState.DepthTotal
        End Select
        ' A width of exactly 1 becomes 0, so pass 1 draws nothing and that 1 is not added to the
        ' transport weight at the end.
        If PlanningState.WidthTotal = 1 Then
            PlanningState.WidthTotal = 0
        End If
        Dim MalzemeToplami As Double = 0
        Dim Miktar As Double
        ' Pass 1 writes the WidthTotal row and pass 2 the HeightTotal row. A zero HeightTotal ends
        ' the loop, while a zero WidthTotal only skips pass 1.
        For dlk_Ust_Kasa As Integer = 1 To 2
            If dlk_Ust_Kasa = 1 Then
                Miktar = PlanningState.WidthTotal
            Else
                If PlanningState.HeightTotal = 0.0# Then
                    Exit For
                Else
                    Miktar = PlanningState.HeightTotal
                End If
            End If
            If Miktar <> 0 Then
                Dim MontajAciklama As String
                ' Only the second row gets a sub-heading. The cursor moves 20 px down, the label
                ' is drawn (a special variant when the code has the special marker), and a
                ' zero-valued subtitle row goes into the Excel list before the data row.
                If dlk_Ust_Kasa = 2 Then
                    y_seviye += 20
                    ' The scaled value stays in effect for this pass's data row, so the printed
                    ' unit figure, the product and MalzemeMiktari all use it.
                    MontajToplami = MontajToplami * 1.7
                    MontajAciklama = UiStrings.SecondRowLabel
                    If MalzemeNo.Contains(UiStrings.SpecialPozMarker) Then
                        MontajAciklama = UiStrings.SecondRowSpecialLabel
                    End If
                    x_seviye = 10 + PlanningState.ItemIndex + 5
                    sf.Alignment = StringAlignment.Near
                    gr_kesif.DrawString(MontajAciklama, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)

                    metraj_excel_satir_ekle(MetrajPozTip1.HesaplamaYontemi, excelsatirbilgi.altaciklama, MontajPozu, MontajAciklama, 0, 0, 0, 0, 0, 0, 0, 0)

                End If
            End If

            ' Values line up with the grid of Metraj_kesif_baslik_ciz. The quantity is
            ' right-aligned 5 px inside the third column's right edge and the unit is centred in
            ' the fourth column. The unit figure, product and material end 5 px inside the
            ' seventh, eighth and ninth columns, and the fifth and sixth columns stay empty.
            If Miktar <> 0 Then
                sf.Alignment = StringAlignment.Center
                gr_kesif.DrawString(UiStrings.UnitText, PictureKesif.Font, Brushes.Black, New Point(PlanningState.ItemIndex + PlanningState.PrimaryCount + PlanningState.SecondaryCount + PlanningState.ColumnCount / 2 + 10, y_seviye), sf)
                sf.Alignment = StringAlignment.Far
                x_seviye = PlanningState.ItemIndex + PlanningState.PrimaryCount + PlanningState.SecondaryCount + 5
                sf.Alignment = StringAlignment.Far
                gr_kesif.DrawString(FormatNumber(Miktar, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)
                x_seviye = PlanningState.ItemIndex + PlanningState.PrimaryCount + PlanningState.ColumnCount + PlanningState.SecondaryCount + PlanningState.ColumnIndex + PlanningState.DepthLimit + PlanningState.DepthIndex
                gr_kesif.DrawString(FormatNumber(MontajToplami, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye + 5, y_seviye), sf)
                x_seviye += PlanningState.EntryCount
                sf.Alignment = StringAlignment.Far
                gr_kesif.DrawString(FormatNumber(Miktar * MontajToplami, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye + 5, y_seviye), sf)

                ' Material counts installation plus removal per unit: a quantity of 3 with 10 and
                ' 4 gives 42, while the product column shows only 3*10=30.
                Dim MalzemeMiktari = (Miktar * (MontajToplami + DemontajToplami))

                MalzemeToplami += MalzemeMiktari
                x_seviye += PlanningState.GroupIndex
                gr_kesif.DrawString(FormatNumber(MalzemeMiktari, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye + 5, y_seviye), sf)

                ' The Excel row carries the quantity, unit, unit figure, product and material in
                ' the order they appear on screen.
                metraj_excel_satir_ekle(MetrajPozTip1.HesaplamaYontemi, excelsatirbilgi.malzeme, MontajPozu, yazi, Miktar, UiStrings.UnitText, 0, 0, MontajToplami, Miktar * MontajToplami, MalzemeMiktari, 0)

            End If
        Next
        PlanningState.ShowDetails = False
        ' Transport bases build up across calls: WidthTotal+HeightTotal goes into the pole weight
        ' and DepthTotal+AreaTotal into nakliyeye_esas_beton_travers_kilo. When the code
        ' substitution above applied, both receive the same sum unless the width was reset from 1.
        nakliyeye_esas_Beton_direk_kilo += (PlanningState.WidthTotal + PlanningState.HeightTotal)
        nakliyeye_esas_beton_travers_kilo += (PlanningState.DepthTotal + PlanningState.AreaTotal)
        ' Zeroing the totals and setting NoSelection to -1 readies the shared state for the next
        ' item. Any caller that needs these totals must read them before this call.
        PlanningState.WidthTotal = 0
        PlanningState.HeightTotal = 0
        PlanningState.DepthTotal = 0
        PlanningState.AreaTotal = 0
        PlanningState.NoSelection = -1
        PlanningState.ShowDetails = False
        Return MalzemeToplami
    End Function

    ''' <summary>
    ''' Draws one transport row, adds its Excel row, then moves the cursor 20 px down. The amount
    ''' miktar*bf appears in both the product and the material column. This method uses the
    ''' form-level _textFormat and leaves its alignment at Far.
    ''' </summary>
    Public Sub metraj_betondirek_nakliye_yaz(ByVal nakliyepoz1 As ObjLib.malzeme, ByVal SatirAdi As String, ByVal miktar As Double, ByVal bf As Double)
        x_seviye = 10 + PlanningState.ItemIndex + 5
        y_seviye += 5
        _textFormat.Alignment = StringAlignment.Near
        ' A label narrower than the second column is drawn on one line. A wider label wraps into a
        ' box PrimaryCount-30 wide and 50 px high, while the row step stays 20 px.
        Dim olcu As SizeF = gr_kesif.MeasureString(SatirAdi, PictureKesif.Font)
        If olcu.Width < PlanningState.PrimaryCount Then
            gr_kesif.DrawString(SatirAdi, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), _textFormat)
        Else
            gr_kesif.DrawString(SatirAdi, PictureKesif.Font, Brushes.Black, New Rectangle(x_seviye, y_seviye, PlanningState.PrimaryCount - 30, 50), _textFormat)
        End If
        _textFormat.Alignment = StringAlignment.Far
        x_seviye = PlanningState.ItemIndex + PlanningState.PrimaryCount + PlanningState.SecondaryCount + 5
        ' The screen shows the quantity rounded to a whole number, but the Excel row receives the
        ' unrounded miktar.
        gr_kesif.DrawString(FormatNumber(miktar, 0).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), _textFormat)
        ' Labels containing either exclude marker get no unit, either on screen or in Excel; the
        ' same test is repeated inline in the Excel call.
        If Not SatirAdi.Contains(UiStrings.TransportExcludeMarker1) And Not SatirAdi.Contains(UiStrings.TransportExcludeMarker2) Then
            _textFormat.Alignment = StringAlignment.Center
            x_seviye = PlanningState.ItemIndex + PlanningState.PrimaryCount + PlanningState.SecondaryCount + PlanningState.ColumnCount / 2 + 9
            gr_kesif.DrawString(UiStrings.TransportUnitText, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), _textFormat)
        End If
        _textFormat.Alignment = StringAlignment.Far
        x_seviye = PlanningState.ItemIndex + PlanningState.PrimaryCount + PlanningState.ColumnCount + PlanningState.SecondaryCount + PlanningState.ColumnIndex + PlanningState.DepthLimit + PlanningState.DepthIndex
        gr_kesif.DrawString(FormatNumber(bf, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye + 5, y_seviye), _textFormat)
        x_seviye += PlanningState.EntryCount
        _textFormat.Alignment = StringAlignment.Far
        gr_kesif.DrawString(FormatNumber(miktar * bf, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye + 5, y_seviye), _textFormat)
        x_seviye += PlanningState.GroupIndex
        gr_kesif.DrawString(FormatNumber(miktar * bf, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye + 5, y_seviye), _textFormat)
        y_seviye += 20
        metraj_excel_satir_ekle(PlanningState.CalculationMode, excelsatirbilgi.malzeme, nakliyepoz1.pozno, SatirAdi, miktar, If(Not SatirAdi.Contains(UiStrings.TransportExcludeMarker1) And Not SatirAdi.Contains(UiStrings.TransportExcludeMarker2), UiStrings.TransportUnitText, String.Empty), 0, 0, bf, miktar * bf, miktar * bf, 0)
    End Sub

    ''' <summary>
    ''' Draws a single iron pole row with WidthTotal as its quantity and returns
    ''' WidthTotal*(MontajToplami+DemontajToplami), for example 4*(6+2)=32. It reads no second total
    ''' and does not zero WidthTotal; only NoSelection and ShowDetails are reset.
    ''' </summary>
    Function Metraj_Demir_direk_toplam_yaz(ByVal MetrajPozTip1 As MetrajPozTip, MontajToplami As Double, DemontajToplami As Double) As Double
        Dim sf As New StringFormat
        Dim yazi As String = UiStrings.IronPoleLabel
        If MetrajPozTip1.ProjeTipi_Musterek_or_UzunAralikli = 1 Then
            yazi = UiStrings.IronPoleLabel
        End If
        Dim MalzemeMiktari As Double
        Dim MalzemeNo As String = MetrajPozTip1.MalzemePozu
        ' Codes are compared in full here, with no variant suffix stripped. The first four pole
        ' codes get the alternative label, and the Excel row records that label.
        Select Case MalzemeNo
            Case UiStrings.PolePoz1, UiStrings.PolePoz2, UiStrings.PolePoz3, UiStrings.PolePoz4
                yazi = UiStrings.IronPoleAltLabel
        End Select
        x_seviye = 10 + PlanningState.ItemIndex + 5
        y_seviye += 0
        gr_kesif.DrawString(yazi, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)
        sf.Alignment = StringAlignment.Center
        gr_kesif.DrawString(UiStrings.UnitText, PictureKesif.Font, Brushes.Black, New Point(PlanningState.ItemIndex + PlanningState.PrimaryCount + PlanningState.SecondaryCount + PlanningState.ColumnCount / 2 + 10, y_seviye), sf)
        sf.Alignment = StringAlignment.Far
        x_seviye = PlanningState.ItemIndex + PlanningState.PrimaryCount + PlanningState.SecondaryCount + 5
        sf.Alignment = StringAlignment.Far
        gr_kesif.DrawString(FormatNumber(PlanningState.WidthTotal, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)
        x_seviye = PlanningState.ItemIndex + PlanningState.PrimaryCount + PlanningState.ColumnCount + PlanningState.SecondaryCount + PlanningState.ColumnIndex + PlanningState.DepthLimit + PlanningState.DepthIndex
        gr_kesif.DrawString(FormatNumber(MontajToplami, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye + 5, y_seviye), sf)
        x_seviye += PlanningState.EntryCount
        sf.Alignment = StringAlignment.Far
        gr_kesif.DrawString(FormatNumber(PlanningState.WidthTotal * MontajToplami, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye + 5, y_seviye), sf)
        MalzemeMiktari = (PlanningState.WidthTotal * (MontajToplami + DemontajToplami))
        ' The 5 px is added to x_seviye itself, so the material value ends at the same x as in the
        ' concrete writer, which adds 5 when drawing.
        x_seviye += PlanningState.GroupIndex + 5
        gr_kesif.DrawString(FormatNumber(MalzemeMiktari, 2).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), sf)

        ' There is no leading advance (y += 0), so the row sits at the cursor left by the previous
        ' writer. Afterwards the cursor moves 20 px for project type 1 and 10 px otherwise.
        If MetrajPozTip1.ProjeTipi_Musterek_or_UzunAralikli = 1 Then
            y_seviye += 20
        Else
            y_seviye += 10
        End If

        metraj_excel_satir_ekle(MetrajPozTip1.HesaplamaYontemi, excelsatirbilgi.malzeme, MetrajPozTip1.MalzemePozu, yazi, PlanningState.WidthTotal, UiStrings.UnitText, 0, 0, MontajToplami, PlanningState.WidthTotal * MontajToplami, MalzemeMiktari, 0)

        PlanningState.NoSelection = -1
        PlanningState.ShowDetails = False
        Return MalzemeMiktari
    End Function

    ''' <summary>
    ''' Draws the table frame and column captions for the section that starts at y_seviye_eski.
    ''' Boundaries start at x 10 and add ItemIndex, PrimaryCount, SecondaryCount, ColumnCount,
    ''' ColumnIndex, DepthLimit, DepthIndex, EntryCount and GroupIndex in turn, giving ten vertical
    ''' rules and nine columns. The bottom line and the rules end at y_seviye+50, so the frame
    ''' encloses only rows drawn before the call.
    ''' </summary>
    Public Sub Metraj_kesif_baslik_ciz(ByVal w As Integer)
        Dim h As Integer = PictureKesif.Width
        Dim bas_x As Integer = 10
        Dim bas_y As Integer = y_seviye + 60

        ' The horizontal lines mark the top of the header (+10), the separator between header and
        ' body (+50) and the bottom edge, each running from x 10 to w.
        gr_kesif.DrawLine(Pens.Black, New Point(bas_x, y_seviye_eski + 10), New Point(w, y_seviye_eski + 10))
        gr_kesif.DrawLine(Pens.Black, New Point(bas_x, y_seviye_eski + 50), New Point(w, y_seviye_eski + 50))
        gr_kesif.DrawLine(Pens.Black, New Point(bas_x, bas_y - 10), New Point(w, bas_y - 10))

        bas_x = 10
        gr_kesif.DrawLine(Pens.Black, New Point(bas_x, y_seviye_eski + 10), New Point(bas_x, bas_y - 10))

        bas_x = bas_x + PlanningState.ItemIndex
        gr_kesif.DrawLine(Pens.Black, New Point(bas_x, y_seviye_eski + 10), New Point(bas_x, bas_y - 10))

        bas_x = bas_x + PlanningState.PrimaryCount
        gr_kesif.DrawLine(Pens.Black, New Point(bas_x, y_seviye_eski + 10), New Point(bas_x, bas_y - 10))

        bas_x = bas_x + PlanningState.SecondaryCount
        gr_kesif.DrawLine(Pens.Black, New Point(bas_x, y_seviye_eski + 10), New Point(bas_x, bas_y - 10))

        bas_x = bas_x + PlanningState.ColumnCount
        gr_kesif.DrawLine(Pens.Black, New Point(bas_x, y_seviye_eski + 10), New Point(bas_x, bas_y - 10))

        bas_x = bas_x + PlanningState.ColumnIndex
        gr_kesif.DrawLine(Pens.Black, New Point(bas_x, y_seviye_eski + 10), New Point(bas_x, bas_y - 10))

        bas_x = bas_x + PlanningState.DepthLimit
        gr_kesif.DrawLine(Pens.Black, New Point(bas_x, y_seviye_eski + 10), New Point(bas_x, bas_y - 10))

        bas_x = bas_x + PlanningState.DepthIndex
        gr_kesif.DrawLine(Pens.Black, New Point(bas_x, y_seviye_eski + 10), New Point(bas_x, bas_y - 10))

        bas_x = bas_x + PlanningState.EntryCount
        gr_kesif.DrawLine(Pens.Black, New Point(bas_x, y_seviye_eski + 10), New Point(bas_x, bas_y - 10))

        bas_x = bas_x + PlanningState.GroupIndex
        gr_kesif.DrawLine(Pens.Black, New Point(bas_x, y_seviye_eski + 10), New Point(bas_x, bas_y - 10))

        ' The first caption sits in a 30x30 box, and the second is centred on the middle of its
        ' column. The rest sit in fixed-width boxes that start at the column's left edge or 5 px
        ' past it, where longer text wraps or is clipped.
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        bas_x = 10

        gr_kesif.DrawString(UiStrings.HeaderColumn1, fontBaslik, Brushes.Black, New Rectangle(bas_x + 10, y_seviye_eski + 15, 30, 30), sf)

        bas_x = bas_x + PlanningState.ItemIndex
        gr_kesif.DrawString(UiStrings.HeaderColumn2, fontBaslik, Brushes.Black, New Point(bas_x + (PlanningState.PrimaryCount / 2), y_seviye_eski + 20), sf)

        bas_x = bas_x + PlanningState.PrimaryCount
        gr_kesif.DrawString(UiStrings.HeaderColumn3, fontBaslik, Brushes.Black, New Rectangle(bas_x, y_seviye_eski + 20, 80, 30), sf)

        bas_x = bas_x + PlanningState.SecondaryCount
        gr_kesif.DrawString(UiStrings.HeaderColumn4, fontBaslik, Brushes.Black, New Rectangle(bas_x, y_seviye_eski + 20, 35, 30), sf)

        bas_x = bas_x + PlanningState.ColumnCount
        gr_kesif.DrawString(UiStrings.HeaderColumn5, fontBaslik, Brushes.Black, New Rectangle(bas_x + 5, y_seviye_eski + 15, 60, 30), sf)

        bas_x = bas_x + PlanningState.ColumnIndex
        gr_kesif.DrawString(UiStrings.HeaderColumn6, fontBaslik, Brushes.Black, New Rectangle(bas_x + 5, y_seviye_eski + 15, 80, 30), sf)

        bas_x = bas_x + PlanningState.DepthLimit
        gr_kesif.DrawString(UiStrings.HeaderColumn7, fontBaslik, Brushes.Black, New Rectangle(bas_x, y_seviye_eski + 15, 80, 30), sf)

        bas_x = bas_x + PlanningState.DepthIndex
        gr_kesif.DrawString(UiStrings.HeaderColumn8, fontBaslik, Brushes.Black, New Rectangle(bas_x + 5, y_seviye_eski + 15, 80, 30), sf)

        bas_x = bas_x + PlanningState.EntryCount
        gr_kesif.DrawString(UiStrings.HeaderColumn9, fontBaslik, Brushes.Black, New Rectangle(bas_x + 5, y_seviye_eski + 15, 110, 30), sf)
    End Sub

    ''' <summary>
    ''' Rebuilds the off-screen bitmap and its Graphics at the panel width minus 11, keeping the
    ''' current height. The new pair is created before the old pair is disposed, so if creation
    ''' throws, the empty catch leaves the previous pair in use. A zero width or height becomes 100,
    ''' since a Bitmap cannot have a zero dimension.
    ''' </summary>
    Public Sub refresh_picture()
        Try
            PictureKesif.Width = PanelPicture.Width - 11
            If ScaleFactor = 0 Then ScaleFactor = 1
            If PictureKesif.Width = 0 Then PictureKesif.Width = 100
            If PictureKesif.Height = 0 Then PictureKesif.Height = 100

            Dim yeniBitmap As New Bitmap(PictureKesif.Width, PictureKesif.Height)
            Dim yeniGr As Graphics = Graphics.FromImage(yeniBitmap)
            If gr_kesif IsNot Nothing Then gr_kesif.Dispose()
            If bitmap_kesif IsNot Nothing Then
                ' The PictureBox is switched to the new bitmap before the old one is disposed, so
                ' it never shows a disposed image. If it was showing a different image, that image
                ' stays.
                If PictureKesif.Image Is bitmap_kesif Then PictureKesif.Image = yeniBitmap
                bitmap_kesif.Dispose()
            End If
            bitmap_kesif = yeniBitmap
            gr_kesif = yeniGr
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A panel resize sets the picture height to 800 px past the last cursor position, rebuilds the
    ''' bitmap at that size and redraws. Each hesaptazele clears the surface and restarts the
    ''' cursors, so the second call redraws the sheet rather than appending to it.
    ''' </summary>
    Private Sub HandleResize(sender As Object, e As EventArgs) Handles Panelpicture.Resize
        PictureKesif.Height = y_seviye + 800
        refresh_picture()
        hesaptazele()
        hesaptazele()
    End Sub

    ''' <summary>
    ''' Redraws the whole sheet from scratch. It clears the surface and the Excel row list, puts the
    ''' header top at 90 and the rows at 40, then runs the calculation for the regions chosen in
    ''' ComboTrBolgesi. gr_kesif must already exist from refresh_picture. The price book code
    ''' decides between hesapyap_2025 and hesapyap.
    ''' </summary>
    Public Sub hesaptazele()
        gr_kesif.Clear(Color.White)
        ExcelSatirBilgiCollection.Clear()
        y_seviye_eski = 90
        y_seviye_ilk = 40
        y_seviye = 40
        Dim yeni As Boolean = False
        If classplanlama.SecilenBirimFiyatKitabi.YokErgSec = UiStrings.NewBookCode Then yeni = True

        Dim toplam_genislik As Integer = x_seviye + PlanningState.ItemIndex + PlanningState.PrimaryCount + PlanningState.SecondaryCount + PlanningState.ColumnCount + PlanningState.ColumnIndex + PlanningState.DepthLimit + PlanningState.DepthIndex + PlanningState.EntryCount + PlanningState.GroupIndex

        ' The grouped text gives each region a title and an Excel text row, and moves
        ' y_seviye_eski to 60 px below that region's content so the next frame starts there. The
        ' default text runs every region with no titles and no header move. Any other text runs
        ' only the region whose key matches it, and if no key matches, the surface stays blank
        ' after the clear.
        If ComboTrBolgesi.Text = UiStrings.RegionsGroupedText Then
            For Each item In PlanningState.ItemsByCode

                _textFormat.Alignment = StringAlignment.Near
                ' The title is drawn at x 0, 15 px below the cursor, as the key followed by the
                ' suffix.
                gr_kesif.DrawString(item.Key & UiStrings.RegionTitleSuffix, fontBold, Brushes.Black, New Point(0, y_seviye + 15), _textFormat)
                metraj_excel_satir_ekle(PlanningState.CalculationMode, excelsatirbilgi.yazi, item.Key & UiStrings.RegionTitleSuffix, item.Key & UiStrings.RegionTitleSuffix, 0, UiStrings.DefaultText, 0, 0, 0, 0, 0, 0)

                If yeni = False Then
                    hesapyap(item.Value)
                Else
                    hesapyap_2025(item.Value)
                End If
                y_seviye_eski = y_seviye + 60
            Next
        Else
            If ComboTrBolgesi.Text = UiStrings.DefaultText Then
                For Each item In PlanningState.ItemsByCode
                    If yeni = False Then
                        hesapyap(item.Value)
                    Else
                        hesapyap_2025(item.Value)
                    End If
                Next
            Else
                For Each item In PlanningState.ItemsByCode
                    If item.Key = ComboTrBolgesi.Text Then
                        If yeni = False Then
                            hesapyap(item.Value)
                        Else
                            hesapyap_2025(item.Value)
                        End If
                    End If
                Next
            End If
        End If
    End Sub

End Class

End Namespace
