' Draws quantity-takeoff rows onto gr_kesif and mirrors each drawn row into the export buffer
' through metraj_excel_satir_ekle. Each method resolves an item number against
' classplanlama.SecilenBirimFiyatKitabi and reads its quantity text. It then draws the number
' right-aligned before a column anchor and the text left-aligned after it, and advances y_seviye.
' The methods share x_seviye, y_seviye, _textFormat and gr_kesif, so rows stack in call order and
' every call leaves _textFormat aligned Near. When the book's KullanicinAdi equals UiStrings.cY,
' caller-supplied values replace looked-up ones.
Imports ObjLib
Imports App.Symbols
Imports Localization

Namespace Planlama
Partial Public Class PlanlamaMetraj
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Writes a main-item row, preceded by a black separator line from x_seviye to w. The item
    ''' number has UiStrings.bq replaced by UiStrings.FB and, when FB is present, is cut to the text
    ''' before its first period.
    ''' </summary>
    Sub MetrajAnaPozYaz(Pozkok As String, poznoAna As String, w As Integer, poz_02$, poz_o_str2$, poz_malzeme$)
        Dim pozno As String
        Dim pozmiktar As Object
        y_seviye = y_seviye + 0
        gr_kesif.DrawLine(Pens.Black, New Point(x_seviye, y_seviye), New Point(w, y_seviye))
        y_seviye += 5

        pozno = poznoAna.Replace(UiStrings.bq, UiStrings.FB)
        If pozno.Contains(UiStrings.FB) Then pozno = pozno.Split(CChar("."))(0)
        ' Fully late-bound: the book property named UiStrings.Bsf is fetched with CallByName, and
        ' VarYok(...).teklif_miktar is resolved at run time, so a wrong member name fails only
        ' when this line executes.
        pozmiktar = CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.Bsf, CallType.Get).VarYok(pozno).teklif_miktar
        If classplanlama.SecilenBirimFiyatKitabi.KullanicinAdi = UiStrings.cY Then
            pozno = poz_02
            Select Case poznoAna
                Case UiStrings.[is]
                    pozno = UiStrings.boX
            End Select
        End If
        ' The number ends at ItemIndex + 5 and the text starts at ItemIndex + 15. For example,
        ' ItemIndex 100 puts the number's right edge at x = 105 and the text at x = 115, a
        ' 10-pixel gap.
        _textFormat.Alignment = StringAlignment.Far
        x_seviye = 10 + PlanningState.ItemIndex - 5
        gr_kesif.DrawString(pozno, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), _textFormat)
        _textFormat.Alignment = StringAlignment.Near
        x_seviye = 10 + PlanningState.ItemIndex + 5
        gr_kesif.DrawString(pozmiktar, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), _textFormat)
        y_seviye += 15

        ' Only pozmiktar reaches the export below, so for this book the exported quantity is
        ' poz_o_str2, while the row is keyed by Pozkok rather than by the drawn number.
        If classplanlama.SecilenBirimFiyatKitabi.KullanicinAdi = UiStrings.cY Then
            pozno = poz_02
            pozmiktar = poz_o_str2
        End If
        metraj_excel_satir_ekle(PlanningState.CalculationMode, excelsatirbilgi.pozana, Pozkok, pozmiktar, 0, 0, 0, 0, 0, 0, 0, 0)
    End Sub
    ''' <summary>
    ''' Same as MetrajAnaPozYaz, but with no separator line. For books whose KitapTuru is
    ''' UiStrings.Ck, an item number rejected by the late-bound UiStrings.Di check is rebuilt before
    ''' the quantity lookup.
    ''' </summary>
    Sub MetrajAnaPozYaz_2025(Pozkok As String, poznoAna As String, w As Integer, poz_02$, poz_o_str2$, poz_malzeme$)
        Dim pozno As String
        Dim pozmiktar As Object
        y_seviye = y_seviye + 0
        y_seviye += 5

        pozno = poznoAna.Replace(UiStrings.bq, UiStrings.FB)
        If pozno.Contains(UiStrings.FB) Then pozno = pozno.Split(CChar("."))(0)
        If classplanlama.SecilenBirimFiyatKitabi.KitapTuru = UiStrings.Ck Then
            If CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.Bsf, CallType.Get), UiStrings.Di, CallType.Get, pozno) = False Then
                ' This requires poznoAna to have at least three period-separated parts and a
                ' numeric third part. The third part is rounded down to hundreds: "1234" gives
                ' Floor(12.34) = 12, times 100 = 1200, and the rebuilt number is part0 FB part1 FB
                ' 1200.
                Dim lastpart% = Math.Round(Math.Floor(CDbl(poznoAna.Split(CChar("."))(2)) / 100), 0) * 100
                pozno = poznoAna.Split(CChar("."))(0) & UiStrings.FB & poznoAna.Split(CChar("."))(1) & UiStrings.FB & lastpart
            End If
        End If
        pozmiktar = CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.Bsf, CallType.Get).VarYok(pozno).teklif_miktar
        If classplanlama.SecilenBirimFiyatKitabi.KullanicinAdi = UiStrings.cY Then
            pozno = poz_02
            Select Case poznoAna
                Case UiStrings.[is]
                    pozno = UiStrings.boX
            End Select
        End If
        _textFormat.Alignment = StringAlignment.Far
        x_seviye = 10 + PlanningState.ItemIndex - 5
        gr_kesif.DrawString(pozno, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), _textFormat)
        _textFormat.Alignment = StringAlignment.Near
        x_seviye = 10 + PlanningState.ItemIndex + 5
        ' Text narrower than PrimaryCount is drawn on one line. Otherwise it wraps inside a box
        ' PrimaryCount - 5 wide and 50 high, and the row gets 10 extra pixels. With PrimaryCount
        ' 200 and a width of 250, the box is 195 wide and y_seviye advances 30 instead of 20.
        Dim boyut2 As SizeF
        boyut2 = gr_kesif.MeasureString(pozmiktar, PictureKesif.Font)
        If boyut2.Width < PlanningState.PrimaryCount Then
            gr_kesif.DrawString(pozmiktar, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), _textFormat)
        Else
            gr_kesif.DrawString(pozmiktar, PictureKesif.Font, Brushes.Black, New Rectangle(x_seviye, y_seviye, PlanningState.PrimaryCount - 5, 50), _textFormat)
            y_seviye += 10
        End If
        y_seviye += 15

        If classplanlama.SecilenBirimFiyatKitabi.KullanicinAdi = UiStrings.cY Then
            pozno = poz_02
            pozmiktar = poz_o_str2
        End If
        metraj_excel_satir_ekle(PlanningState.CalculationMode, excelsatirbilgi.pozana, Pozkok, pozmiktar, 0, 0, 0, 0, 0, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Writes a sub-item row. If poz_malzeme splits into more than two hyphen parts, its first two
    ''' parts joined by UiStrings.bq become the candidate number. Pozkok wins whenever the book
    ''' accepts it; otherwise the candidate is repaired.
    ''' </summary>
    Sub MetrajAltPozYaz(Pozkok As String, poznoAna As String, w As Integer, poz_02$, poz_o_str2$, poz_malzeme$)
        Dim malzemeParca$() = poz_malzeme.Split(CChar("-"))
        If malzemeParca.Count > 2 Then
            poznoAna = malzemeParca(0) & UiStrings.bq & malzemeParca(1)
        End If

        Dim pozmiktar As Object
        If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.Bsf, CallType.Get).PozNoGecerliMi(Pozkok) Then
            poznoAna = Pozkok
        Else
            If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.Bsf, CallType.Get).PozNoGecerliMi(poznoAna) = False Then
                ' A candidate equal to UiStrings.Kj gets UiStrings.jw appended. A dotted one has
                ' its last separator turned into UiStrings.bq and the earlier ones into
                ' UiStrings.FB.
                If poznoAna = UiStrings.Kj Then
                    poznoAna = poznoAna & UiStrings.jw
                ElseIf poznoAna.Contains(".") Then
                    ' Example: "A.B.C" builds "A" & FB & "B" & FB, drops one trailing character,
                    ' then appends bq & "C". The drop removes the trailing FB only when FB is a
                    ' single character.
                    Dim pozParca = poznoAna.Split(CChar("."))
                    poznoAna = UiStrings.Bx
                    For s As Integer = 0 To pozParca.Count - 2 Step 1
                        poznoAna &= pozParca(s) & UiStrings.FB
                    Next
                    poznoAna = Strings.Left(poznoAna, poznoAna.Length - 1)
                    poznoAna &= UiStrings.bq & pozParca(pozParca.Count - 1)
                End If
                If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.Bsf, CallType.Get).PozNoGecerliMi(poznoAna) = False Then
                    If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.Bsf, CallType.Get).PozNoGecerliMi(poznoAna & UiStrings.jw) = False Then
                    End If
                End If
            End If
        End If

        y_seviye = y_seviye + 0
        ' The lookup uses whatever number survived the checks above. It is not re-validated here,
        ' so a still-unknown number is handled by VarYok itself.
        pozmiktar = CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.Bsf, CallType.Get).VarYok(poznoAna).teklif_miktar
        If classplanlama.SecilenBirimFiyatKitabi.KullanicinAdi = UiStrings.cY Then
            ' For the cY book, a poz_02 equal to UiStrings.Bx keeps the looked-up number, with
            ' UiStrings.is shown as UiStrings.boX. Any other poz_02 replaces it for both drawing
            ' and export.
            Select Case poz_02
                Case UiStrings.Bx
                    Select Case poznoAna
                        Case UiStrings.[is]
                            poznoAna = UiStrings.boX
                    End Select
                Case Else
                    poznoAna = poz_02
            End Select
        End If

        _textFormat.Alignment = StringAlignment.Far
        x_seviye = 10 + PlanningState.ItemIndex - 5
        gr_kesif.DrawString(poznoAna, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), _textFormat)
        _textFormat.Alignment = StringAlignment.Near
        x_seviye = 10 + PlanningState.ItemIndex + 5
        Dim boyut As SizeF
        boyut = gr_kesif.MeasureString(pozmiktar, PictureKesif.Font)
        If boyut.Width < PlanningState.PrimaryCount Then
            gr_kesif.DrawString(pozmiktar, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), _textFormat)
        Else
            gr_kesif.DrawString(pozmiktar, PictureKesif.Font, Brushes.Black, New Rectangle(x_seviye, y_seviye, PlanningState.PrimaryCount - 5, 50), _textFormat)
            y_seviye += 10
        End If


        ' Sub rows are exported under the drawn number poznoAna, unlike main rows, which use
        ' Pozkok. The trailing 5 pixels separate consecutive sub rows.
        metraj_excel_satir_ekle(PlanningState.CalculationMode, excelsatirbilgi.pozalt, poznoAna, pozmiktar, 0, 0, 0, 0, 0, 0, 0, 0)
        y_seviye += 5
    End Sub
    ''' <summary>
    ''' This variant does no number repair. It reads the quantity through the book property named
    ''' UiStrings.IY and the member named UiStrings.bJG on the VarYok result, both resolved at run
    ''' time by CallByName.
    ''' </summary>
    Sub MetrajAltPozYaz_2025(Pozkok As String, poznoAna As String, w As Integer, poz_02$, poz_o_str2$, poz_malzeme$)
        Dim pozmiktar As Object
        Dim boyut As SizeF
        y_seviye = y_seviye + 0
        pozmiktar = CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.IY, CallType.Get).VarYok(poznoAna), UiStrings.bJG, CallType.Get)
        If classplanlama.SecilenBirimFiyatKitabi.KullanicinAdi = UiStrings.cY Then
            Select Case poz_02
                Case UiStrings.Bx
                    Select Case poznoAna
                        Case UiStrings.[is]
                            poznoAna = UiStrings.boX
                    End Select
                Case Else
                    poznoAna = poz_02
            End Select
        End If
        _textFormat.Alignment = StringAlignment.Far
        x_seviye = 10 + PlanningState.ItemIndex - 5
        gr_kesif.DrawString(poznoAna, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), _textFormat)
        _textFormat.Alignment = StringAlignment.Near
        x_seviye = 10 + PlanningState.ItemIndex + 5
        ' The wrapping rule matches MetrajAnaPozYaz_2025: text wider than PrimaryCount wraps into
        ' a PrimaryCount - 5 box and adds 10 pixels.
        boyut = gr_kesif.MeasureString(pozmiktar, PictureKesif.Font)
        If boyut.Width < PlanningState.PrimaryCount Then
            gr_kesif.DrawString(pozmiktar, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), _textFormat)
        Else
            gr_kesif.DrawString(pozmiktar, PictureKesif.Font, Brushes.Black, New Rectangle(x_seviye, y_seviye, PlanningState.PrimaryCount - 5, 50), _textFormat)
            y_seviye += 10
        End If

        metraj_excel_satir_ekle(PlanningState.CalculationMode, excelsatirbilgi.pozalt, poznoAna, pozmiktar, 0, 0, 0, 0, 0, 0, 0, 0)
        y_seviye += 5
    End Sub

End Class

End Namespace
