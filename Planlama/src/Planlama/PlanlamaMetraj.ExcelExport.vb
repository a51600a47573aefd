' Writes the rows of ExcelSatirBilgiCollection into a late-bound COM object that the click handler
' creates and then leaves open. Every property access goes through CallByName, with member names
' and cell address prefixes taken from Localization.UiStrings. The handler first sets column
' properties from PlanningState values divided by 7. It then fills a header at row 1 and one sheet
' row per collection item, choosing the columns by each item's SatirTipi. Borders are applied
' through excel_kenarlik and excel_kenarlik_dis, and two properties are set on the application
' object only after all content is written.
Namespace Planlama
Partial Public Class PlanlamaMetraj
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent
    ''' <summary>
    ''' Runs synchronously in the Click handler, so the form waits until every cell has been
    ''' written.
    ''' </summary>
    Private Sub ExportExcelReport(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' The two strings go to CreateObject as the class name and the server name, so the object
        ' comes from COM and all later calls are resolved at run time.
        Dim ExcelApp = CreateObject(Localization.UiStrings.bPf(), Localization.UiStrings.Bx())
        ' Reads a property of the application object, then a property of that result, to get
        ' ExcelBook.
        Dim ExcelBook = CallByName(CallByName(ExcelApp, Localization.UiStrings.bPG(), CallType.Get), Localization.UiStrings.bs(), CallType.Get)
        ' The (1) indexes the returned collection with a 1-based index, giving its first item as
        ' ExcelSheet.
        Dim ExcelSheet = CallByName(ExcelBook, Localization.UiStrings.bPg(), CallType.Get)(1)
        ' Nine slots, indexes 0 to 8, one per report column in the same order as the nine address
        ' prefixes used for the header; the array is refilled on every loop pass.
        Dim excelsat(8) As Object

        ' The Get call passes bPh as the property argument, which selects a range; the Let call
        ' then assigns -4152 to that range's bPI property.
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPh()), Localization.UiStrings.bPI(), CallType.Let, -4152)
        ' The / operator yields a fractional value, so a count of 63 sets 9 and a count of 10 sets
        ' about 1.43 rather than a rounded integer.
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPh()), Localization.UiStrings.bPi(), CallType.Let, App.Symbols.PlanningState.ItemIndex / 7)
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPJ()), Localization.UiStrings.bPi(), CallType.Let, App.Symbols.PlanningState.PrimaryCount / 7)
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPj()), Localization.UiStrings.bPi(), CallType.Let, App.Symbols.PlanningState.SecondaryCount / 7)
        ' ColumnCount is offset by 20 before dividing: ColumnCount 50 gives (50 + 20) / 7 = 10.
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPK()), Localization.UiStrings.bPi(), CallType.Let, (App.Symbols.PlanningState.ColumnCount + 20) / 7)
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPk()), Localization.UiStrings.bPi(), CallType.Let, App.Symbols.PlanningState.ColumnIndex / 7)
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPL()), Localization.UiStrings.bPi(), CallType.Let, App.Symbols.PlanningState.DepthLimit / 7)
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPl()), Localization.UiStrings.bPi(), CallType.Let, App.Symbols.PlanningState.DepthIndex / 7)
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPM()), Localization.UiStrings.bPi(), CallType.Let, App.Symbols.PlanningState.EntryCount / 7)
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPm()), Localization.UiStrings.bPi(), CallType.Let, App.Symbols.PlanningState.GroupIndex / 7)

        ' The same nine ranges now get bPN set to one of three strings: bPn for three of them, bPO
        ' for one and bPo for the other five.
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPh()), Localization.UiStrings.bPN(), CallType.Let, Localization.UiStrings.bPn())
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPJ()), Localization.UiStrings.bPN(), CallType.Let, Localization.UiStrings.bPn())
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPj()), Localization.UiStrings.bPN(), CallType.Let, Localization.UiStrings.bPO())
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPK()), Localization.UiStrings.bPN(), CallType.Let, Localization.UiStrings.bPn())
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPk()), Localization.UiStrings.bPN(), CallType.Let, Localization.UiStrings.bPo())
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPL()), Localization.UiStrings.bPN(), CallType.Let, Localization.UiStrings.bPo())
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPl()), Localization.UiStrings.bPN(), CallType.Let, Localization.UiStrings.bPo())
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPM()), Localization.UiStrings.bPN(), CallType.Let, Localization.UiStrings.bPo())
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPm()), Localization.UiStrings.bPN(), CallType.Let, Localization.UiStrings.bPo())
        ' A nested property is set here: property bPp of the bPP sub-object of the bPJ range gets
        ' 9.
        CallByName(CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPJ()), Localization.UiStrings.bPP(), CallType.Get), Localization.UiStrings.bPp(), CallType.Let, 9)
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPJ()), Localization.UiStrings.bPQ(), CallType.Let, True)
        ' bPj and bPK get the same kind of value on bPI as bPh did above, -4152 and -4108
        ' respectively.
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPj()), Localization.UiStrings.bPI(), CallType.Let, -4152)
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bPK()), Localization.UiStrings.bPI(), CallType.Let, -4108)

        ' hucre is the current sheet row; it starts at 1 for the header, and every address below
        ' is a column prefix followed by this number.
        Dim hucre As Integer = 1
        ' The nine header cells use the same nine prefixes that excelsat fills for data rows, so
        ' the header labels line up with the data columns.
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bR() & hucre), Localization.UiStrings.bPq(), CallType.Let, Localization.UiStrings.bMV())
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.le() & hucre), Localization.UiStrings.bPq(), CallType.Let, Localization.UiStrings.bPR())
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.Oi() & hucre), Localization.UiStrings.bPq(), CallType.Let, Localization.UiStrings.qu())
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.lc() & hucre), Localization.UiStrings.bPq(), CallType.Let, Localization.UiStrings.bPC())
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.aky() & hucre), Localization.UiStrings.bPq(), CallType.Let, Localization.UiStrings.bPc())
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.akZ() & hucre), Localization.UiStrings.bPq(), CallType.Let, Localization.UiStrings.bPD())
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.OM() & hucre), Localization.UiStrings.bPq(), CallType.Let, Localization.UiStrings.bPd())
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.akz() & hucre), Localization.UiStrings.bPq(), CallType.Let, Localization.UiStrings.bPE())
        CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.Oj() & hucre), Localization.UiStrings.bPq(), CallType.Let, Localization.UiStrings.bPe())
        ' The address is bR, the row number, bPr and the row number again, a span on the header
        ' row; its bPP sub-object gets bPS = True, as total rows do later.
        CallByName(CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bR() & hucre & Localization.UiStrings.bPr() & hucre), Localization.UiStrings.bPP(), CallType.Get), Localization.UiStrings.bPS(), CallType.Let, True)

        ' This range is addressed by the row number on both sides of bDp, so it targets the header
        ' row as a whole rather than a span of its cells.
        Dim BaslikSatiri As Object = CallByName(ExcelSheet, Localization.UiStrings.bPs(), CallType.Get, hucre & Localization.UiStrings.bDp() & hucre)
        CallByName(BaslikSatiri, Localization.UiStrings.bPI(), CallType.Let, -4108)
        CallByName(BaslikSatiri, Localization.UiStrings.bPT(), CallType.Let, -4108)
        CallByName(BaslikSatiri, Localization.UiStrings.bPQ(), CallType.Let, True)
        CallByName(BaslikSatiri, Localization.UiStrings.bPt(), CallType.Let, 0)
        CallByName(BaslikSatiri, Localization.UiStrings.bPU(), CallType.Let, False)
        CallByName(BaslikSatiri, Localization.UiStrings.bPu(), CallType.Let, 0)
        CallByName(BaslikSatiri, Localization.UiStrings.bPV(), CallType.Let, False)
        CallByName(BaslikSatiri, Localization.UiStrings.bPv(), CallType.Let, -5002)
        CallByName(BaslikSatiri, Localization.UiStrings.bPW(), CallType.Let, False)
        ' Only the local reference is dropped here; the properties set on the range stay in place.
        BaslikSatiri = Nothing
        ' The header row is the only call passing True for all three flags; the final call after
        ' the loop passes False, False, True.
        excel_kenarlik(ExcelSheet, Localization.UiStrings.bR() & hucre & Localization.UiStrings.bPr() & hucre, True, True, True)
        ' The book-level setting bPw → bPX → bPx is made once, before any data rows are written.
        CallByName(CallByName(CallByName(ExcelBook, Localization.UiStrings.bPw(), CallType.Get), Localization.UiStrings.bPX(), CallType.Get), Localization.UiStrings.bPx(), CallType.Let, False)

        ' Data rows start at row 2, directly under the header.
        hucre = hucre + 1

        For Each exsatir As ExcelSatir In ExcelSatirBilgiCollection
            ' Reflection.Missing.Value fills the optional second parameter of the range property,
            ' so only the single-cell address is used.
            excelsat(0) = CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bR() & hucre, Reflection.Missing.Value)
            ' Only the first column of each data row gets bPI set; the other eight cells keep
            ' their defaults.
            CallByName(excelsat(0), Localization.UiStrings.bPI(), CallType.Let, -4152)
            excelsat(1) = CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.le() & hucre, Reflection.Missing.Value)
            excelsat(2) = CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.Oi() & hucre, Reflection.Missing.Value)
            excelsat(3) = CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.lc() & hucre, Reflection.Missing.Value)
            excelsat(4) = CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.aky() & hucre, Reflection.Missing.Value)
            excelsat(5) = CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.akZ() & hucre, Reflection.Missing.Value)
            excelsat(6) = CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.OM() & hucre, Reflection.Missing.Value)
            excelsat(7) = CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.akz() & hucre, Reflection.Missing.Value)
            excelsat(8) = CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.Oj() & hucre, Reflection.Missing.Value)
            ' Each row type writes a different subset of the nine cells. An item whose SatirTipi
            ' matches no Case writes nothing, but hucre still advances, so it leaves a blank row.
            Select Case exsatir.SatirTipi
                ' These five types share the code and name columns. Only baslik and pozana then
                ' call excel_kenarlik, with different flags.
                Case excelsatirbilgi.baslik, excelsatirbilgi.pozana, excelsatirbilgi.pozalt, excelsatirbilgi.altaciklama, excelsatirbilgi.demMontaj
                    CallByName(excelsat(0), Localization.UiStrings.bPq(), CallType.Let, exsatir.pozno)
                    CallByName(excelsat(1), Localization.UiStrings.bPq(), CallType.Let, exsatir.MalzemeAdi)
                    Select Case exsatir.SatirTipi
                        Case excelsatirbilgi.baslik
                            excel_kenarlik(ExcelSheet, Localization.UiStrings.bR() & hucre & Localization.UiStrings.bPr() & hucre, True, True, False)
                        Case excelsatirbilgi.pozana
                            excel_kenarlik(ExcelSheet, Localization.UiStrings.bR() & hucre & Localization.UiStrings.bPr() & hucre, True, False, False)
                    End Select
                ' A total row leaves the code column empty, puts the name in column 1 and
                ' ToplamKesif in the last column, then sets bPS on the row span as the header did.
                Case excelsatirbilgi.toplam
                    CallByName(excelsat(1), Localization.UiStrings.bPq(), CallType.Let, exsatir.MalzemeAdi)
                    CallByName(excelsat(8), Localization.UiStrings.bPq(), CallType.Let, exsatir.ToplamKesif)
                    excel_kenarlik(ExcelSheet, Localization.UiStrings.bR() & hucre & Localization.UiStrings.bPr() & hucre, True, True, False)
                    CallByName(CallByName(CallByName(ExcelSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bR() & hucre & Localization.UiStrings.bPr() & hucre), Localization.UiStrings.bPP(), CallType.Get), Localization.UiStrings.bPS(), CallType.Let, True)
                ' Material rows always write code, name, quantity and unit. The five amount
                ' columns are written only when nonzero, so a zero amount leaves its cell empty
                ' instead of showing 0.
                Case excelsatirbilgi.malzeme
                    CallByName(excelsat(0), Localization.UiStrings.bPq(), CallType.Let, exsatir.pozno)
                    CallByName(excelsat(1), Localization.UiStrings.bPq(), CallType.Let, exsatir.MalzemeAdi)
                    CallByName(excelsat(2), Localization.UiStrings.bPq(), CallType.Let, exsatir.Miktar)
                    CallByName(excelsat(3), Localization.UiStrings.bPq(), CallType.Let, exsatir.Olcu)
                    If exsatir.Malzeme <> 0 Then CallByName(excelsat(4), Localization.UiStrings.bPq(), CallType.Let, exsatir.Malzeme)
                    If exsatir.MalzemeTutari <> 0 Then CallByName(excelsat(5), Localization.UiStrings.bPq(), CallType.Let, exsatir.MalzemeTutari)
                    If exsatir.Montaj <> 0 Then CallByName(excelsat(6), Localization.UiStrings.bPq(), CallType.Let, exsatir.Montaj)
                    If exsatir.MontajTutari <> 0 Then CallByName(excelsat(7), Localization.UiStrings.bPq(), CallType.Let, exsatir.MontajTutari)
                    If exsatir.ToplamKesif <> 0 Then CallByName(excelsat(8), Localization.UiStrings.bPq(), CallType.Let, exsatir.ToplamKesif)
            End Select

            ' Advances once per item whatever its type, so sheet row = item position + 1.
            hucre = hucre + 1
        Next
        ' The loop leaves hucre one past the last written row. With 3 items, rows 2 to 4 are
        ' written, hucre ends at 5 and is set back to 4. With an empty collection it becomes 1, so
        ' the spans below cover only the header.
        hucre = hucre - 1
        ' This span starts at row 1, so the header and all data rows get one pass with the flags
        ' False, False, True, followed by excel_kenarlik_dis over the same span.
        excel_kenarlik(ExcelSheet, Localization.UiStrings.bR() & 1 & Localization.UiStrings.bPr() & hucre, False, False, True)
        excel_kenarlik_dis(ExcelSheet, Localization.UiStrings.bR() & 1 & Localization.UiStrings.bPr() & hucre)

        ' These two application properties are set only after every cell and border is in place.
        CallByName(ExcelApp, Localization.UiStrings.bPY(), CallType.Let, True)
        CallByName(ExcelApp, Localization.UiStrings.bPy(), CallType.Let, True)
        ' The locals are cleared, but no close or quit call is made, so the COM application keeps
        ' running after the handler returns.
        ExcelSheet = Nothing
        ExcelBook = Nothing
        ExcelApp = Nothing
    End Sub
End Class
End Namespace
