' Writes the rows of ExcelSatirBilgiCollection into a new spreadsheet file through late-bound COM
' calls, in which every member name is taken from UiStrings and invoked with CallByName. saveExcel
' creates the automation object, gets a workbook and its first sheet, and formats nine columns. It
' then fills two caption rows and a header row at row 6, writes one sheet row per ExcelSatir from
' row 7 on, and draws borders over the whole table with excel_kenarlik and excel_kenarlik_dis.
' Finally it saves to Filename. The Finally block closes the workbook and quits the automation
' object even when a step throws.
Imports App.Symbols
Imports Localization

Namespace Planlama
Partial Public Class PlanlamaMetraj
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    Sub saveExcel(ByVal Filename As String)
        Dim obj_ex As Object
        ' The second argument of CreateObject is the server name. This call sits outside the Try,
        ' so if it fails the exception propagates before any cleanup runs.
        obj_ex = CreateObject(UiStrings.bPf(), UiStrings.Bx())
        Dim objBook As Object = Nothing
        Try
        ' objBook is assigned inside the Try and starts as Nothing. If this line throws, the
        ' Finally block skips closing the book but still quits obj_ex.
        objBook = CallByName(CallByName(obj_ex, UiStrings.bPG(), CallType.Get), UiStrings.bs(), CallType.Get)
        ' The (1) indexes the collection returned by the property get, so the sheet is the first
        ' item of that collection.
        Dim obj_sheet As Object = CallByName(objBook, UiStrings.bPg(), CallType.Get)(1)

        ' The array holds nine slots, indices 0 to 8, one per table column. The slots are refilled
        ' for every data row in the loop below.
        Dim hucreler(8) As Object

        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPh()), UiStrings.bPI(), CallType.Let, -4152)
        ' Each PlanningState value is divided by 7 with floating-point division before it is
        ' assigned, so a value of 70 yields 10 and a value of 10 yields about 1.43. The result is
        ' not truncated.
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPh()), UiStrings.bPi(), CallType.Let, PlanningState.ItemIndex / 7)
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPJ()), UiStrings.bPi(), CallType.Let, PlanningState.PrimaryCount / 7)
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPj()), UiStrings.bPi(), CallType.Let, PlanningState.SecondaryCount / 7)
        ' This column adds 20 before dividing, so a ColumnCount of 50 gives (50 + 20) / 7 = 10.
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPK()), UiStrings.bPi(), CallType.Let, (PlanningState.ColumnCount + 20) / 7)
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPk()), UiStrings.bPi(), CallType.Let, PlanningState.ColumnIndex / 7)
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPL()), UiStrings.bPi(), CallType.Let, PlanningState.DepthLimit / 7)
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPl()), UiStrings.bPi(), CallType.Let, PlanningState.DepthIndex / 7)
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPM()), UiStrings.bPi(), CallType.Let, PlanningState.EntryCount / 7)
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPm()), UiStrings.bPi(), CallType.Let, PlanningState.GroupIndex / 7)
        ' The next nine lines set the same property on the same nine column ranges that were just
        ' given their divided values. Each gets one of three UiStrings values.
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPh()), UiStrings.bPN(), CallType.Let, UiStrings.bPn())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPJ()), UiStrings.bPN(), CallType.Let, UiStrings.bPn())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPj()), UiStrings.bPN(), CallType.Let, UiStrings.bPO())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPK()), UiStrings.bPN(), CallType.Let, UiStrings.bPn())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPk()), UiStrings.bPN(), CallType.Let, UiStrings.bPo())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPL()), UiStrings.bPN(), CallType.Let, UiStrings.bPo())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPl()), UiStrings.bPN(), CallType.Let, UiStrings.bPo())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPM()), UiStrings.bPN(), CallType.Let, UiStrings.bPo())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPm()), UiStrings.bPN(), CallType.Let, UiStrings.bPo())
        CallByName(CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPJ()), UiStrings.bPP(), CallType.Get), UiStrings.bPp(), CallType.Let, 9)
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPJ()), UiStrings.bPQ(), CallType.Let, True)
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPj()), UiStrings.bPI(), CallType.Let, -4152)
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bPK()), UiStrings.bPI(), CallType.Let, -4108)
        ' Rows 2 and 3 form the caption area above the table. The cell in the second column-prefix
        ' position takes a fixed string, and the cell in the third position takes a prefix joined
        ' with the selected combo box text.
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.le() & 2), UiStrings.bPq(), CallType.Let, UiStrings.bQG())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.le() & 3), UiStrings.bPq(), CallType.Let, UiStrings.bQg())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.Oi() & 2), UiStrings.bPq(), CallType.Let, UiStrings.bz() & ComboBoxYil.Text)
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bQH()), UiStrings.bPN(), CallType.Let, UiStrings.bPn())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.Oi() & 3), UiStrings.bPq(), CallType.Let, UiStrings.bz() & ComboBolge.Text)
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.le() & 2 & UiStrings.bQh() & 2), UiStrings.bPI(), CallType.Let, -4131)
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.le() & 3 & UiStrings.bQh() & 3), UiStrings.bPI(), CallType.Let, -4131)
        ' Row 6 is the header row, and data rows start at row 7. The final border ranges at the
        ' end of the method are also anchored at row 6.
        Dim Rowindex As Integer = 6
        ' The nine header cells use the same column prefixes, in the same order, as hucreler(0) to
        ' hucreler(8) in the loop. A column added here must also be added to the array, the loop
        ' and the array size.
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bR() & Rowindex), UiStrings.bPq(), CallType.Let, UiStrings.bMV())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.le() & Rowindex), UiStrings.bPq(), CallType.Let, UiStrings.bPR())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.Oi() & Rowindex), UiStrings.bPq(), CallType.Let, UiStrings.qu())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.lc() & Rowindex), UiStrings.bPq(), CallType.Let, UiStrings.bPC())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.aky() & Rowindex), UiStrings.bPq(), CallType.Let, UiStrings.bPc())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.akZ() & Rowindex), UiStrings.bPq(), CallType.Let, UiStrings.bPD())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.OM() & Rowindex), UiStrings.bPq(), CallType.Let, UiStrings.bPd())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.akz() & Rowindex), UiStrings.bPq(), CallType.Let, UiStrings.bPE())
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.Oj() & Rowindex), UiStrings.bPq(), CallType.Let, UiStrings.bPe())
        CallByName(CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bR() & Rowindex & UiStrings.bPr() & Rowindex), UiStrings.bPP(), CallType.Get), UiStrings.bPS(), CallType.Let, True)
        ' This range is addressed by row number only ("6" joined with a separator and "6"). The
        ' formatting below therefore applies to the entire header row, not just the nine table
        ' columns.
        Dim baslikAraligi As Object = CallByName(obj_sheet, UiStrings.bPs(), CallType.Get, Rowindex & UiStrings.bDp() & Rowindex)
        CallByName(baslikAraligi, UiStrings.bPI(), CallType.Let, -4108)
        CallByName(baslikAraligi, UiStrings.bPT(), CallType.Let, -4108)
        CallByName(baslikAraligi, UiStrings.bPQ(), CallType.Let, True)
        CallByName(baslikAraligi, UiStrings.bPt(), CallType.Let, 0)
        CallByName(baslikAraligi, UiStrings.bPU(), CallType.Let, False)
        CallByName(baslikAraligi, UiStrings.bPu(), CallType.Let, 0)
        CallByName(baslikAraligi, UiStrings.bPV(), CallType.Let, False)
        CallByName(baslikAraligi, UiStrings.bPv(), CallType.Let, -5002)
        CallByName(baslikAraligi, UiStrings.bPW(), CallType.Let, False)
        baslikAraligi = Nothing
        ' The header row gets excel_kenarlik with all three flags True, while data rows below use
        ' other flag combinations.
        excel_kenarlik(obj_sheet, UiStrings.bR() & Rowindex & UiStrings.bPr() & Rowindex, True, True, True)
        CallByName(CallByName(CallByName(objBook, UiStrings.bPw(), CallType.Get), UiStrings.bPX(), CallType.Get), UiStrings.bPx(), CallType.Let, False)
        ' Each loop pass writes exactly one sheet row and then advances. Items whose SatirTipi
        ' matches no case below still consume a row, leaving it blank apart from the first cell's
        ' property set at the top of the loop.
        Rowindex = Rowindex + 1
        For Each stir As ExcelSatir In ExcelSatirBilgiCollection
            ' The nine cell ranges are fetched before any branch runs, so every case below can
            ' write to any column of the current row.
            hucreler(0) = CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bR() & Rowindex, System.Reflection.Missing.Value)
            CallByName(hucreler(0), UiStrings.bPI(), CallType.Let, -4152)
            hucreler(1) = CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.le() & Rowindex, System.Reflection.Missing.Value)
            hucreler(2) = CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.Oi() & Rowindex, System.Reflection.Missing.Value)
            hucreler(3) = CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.lc() & Rowindex, System.Reflection.Missing.Value)
            hucreler(4) = CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.aky() & Rowindex, System.Reflection.Missing.Value)
            hucreler(5) = CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.akZ() & Rowindex, System.Reflection.Missing.Value)
            hucreler(6) = CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.OM() & Rowindex, System.Reflection.Missing.Value)
            hucreler(7) = CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.akz() & Rowindex, System.Reflection.Missing.Value)
            hucreler(8) = CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.Oj() & Rowindex, System.Reflection.Missing.Value)
            ' This flag records whether the item's MalzemeAdi matched one of the four special
            ' names below. When it did, the pozno value is not written into the first column
            ' further down.
            Dim kenarlik_cizildi As Boolean = False
            Select Case stir.MalzemeAdi
                ' All four name cases do the same thing: a border with flags True, True, False, a
                ' True value set on a property of the row range, and the flag set. A name match is
                ' checked before SatirTipi, so these rows receive this treatment whatever their
                ' type.
                Case UiStrings.bnw()
                    excel_kenarlik(obj_sheet, UiStrings.bR() & Rowindex & UiStrings.bPr() & Rowindex, True, True, False)
                    CallByName(CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bR() & Rowindex & UiStrings.bPr() & Rowindex), UiStrings.bPP(), CallType.Get), UiStrings.bPS(), CallType.Let, True)
                    kenarlik_cizildi = True
                Case UiStrings.bnX()
                    excel_kenarlik(obj_sheet, UiStrings.bR() & Rowindex & UiStrings.bPr() & Rowindex, True, True, False)
                    CallByName(CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bR() & Rowindex & UiStrings.bPr() & Rowindex), UiStrings.bPP(), CallType.Get), UiStrings.bPS(), CallType.Let, True)
                    kenarlik_cizildi = True
                Case UiStrings.bnx()
                    excel_kenarlik(obj_sheet, UiStrings.bR() & Rowindex & UiStrings.bPr() & Rowindex, True, True, False)
                    CallByName(CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bR() & Rowindex & UiStrings.bPr() & Rowindex), UiStrings.bPP(), CallType.Get), UiStrings.bPS(), CallType.Let, True)
                    kenarlik_cizildi = True
                Case UiStrings.bnY()
                    excel_kenarlik(obj_sheet, UiStrings.bR() & Rowindex & UiStrings.bPr() & Rowindex, True, True, False)
                    CallByName(CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bR() & Rowindex & UiStrings.bPr() & Rowindex), UiStrings.bPP(), CallType.Get), UiStrings.bPS(), CallType.Let, True)
                    kenarlik_cizildi = True
            End Select
            Select Case stir.SatirTipi
                ' These five row types share one layout: pozno in the first column and the name in
                ' the second. The altaciklama type and rows flagged by a name match leave the
                ' first column empty.
                Case excelsatirbilgi.baslik, excelsatirbilgi.pozana, excelsatirbilgi.pozalt, excelsatirbilgi.altaciklama, excelsatirbilgi.demMontaj
                    If Not kenarlik_cizildi And Not stir.SatirTipi = excelsatirbilgi.altaciklama Then CallByName(hucreler(0), UiStrings.bPq(), CallType.Let, stir.pozno)
                    CallByName(hucreler(1), UiStrings.bPq(), CallType.Let, stir.MalzemeAdi)
                    Select Case stir.SatirTipi
                        ' Among the five, only baslik and pozana get an extra border; baslik uses
                        ' True, True, False and pozana uses True, False, False. A baslik row whose
                        ' name also matched above is bordered twice with the same flags.
                        Case excelsatirbilgi.baslik
                            excel_kenarlik(obj_sheet, UiStrings.bR() & Rowindex & UiStrings.bPr() & Rowindex, True, True, False)
                        Case excelsatirbilgi.pozana
                            excel_kenarlik(obj_sheet, UiStrings.bR() & Rowindex & UiStrings.bPr() & Rowindex, True, False, False)
                    End Select
                ' Total rows write only the name and ToplamKesif, into the second and ninth
                ' columns. They are bordered and flagged like the special-name rows.
                Case excelsatirbilgi.toplam
                    CallByName(hucreler(1), UiStrings.bPq(), CallType.Let, stir.MalzemeAdi)
                    CallByName(hucreler(8), UiStrings.bPq(), CallType.Let, stir.ToplamKesif)
                    excel_kenarlik(obj_sheet, UiStrings.bR() & Rowindex & UiStrings.bPr() & Rowindex, True, True, False)
                    CallByName(CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bR() & Rowindex & UiStrings.bPr() & Rowindex), UiStrings.bPP(), CallType.Get), UiStrings.bPS(), CallType.Let, True)
                Case excelsatirbilgi.yazi
                    CallByName(hucreler(1), UiStrings.bPq(), CallType.Let, stir.MalzemeAdi)
                    CallByName(CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bR() & Rowindex & UiStrings.bPr() & Rowindex), UiStrings.bPP(), CallType.Get), UiStrings.bPS(), CallType.Let, True)
                    ' For text rows, a sub-object of the row range is fetched, and five properties
                    ' on it are set to fixed values. The reference is released right after.
                    Dim yaziBicimi As Object = CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bR() & Rowindex & UiStrings.bPr() & Rowindex), UiStrings.bQI(), CallType.Get)
                    CallByName(yaziBicimi, UiStrings.bQi(), CallType.Let, 1)
                    CallByName(yaziBicimi, UiStrings.bQJ(), CallType.Let, -4105)
                    CallByName(yaziBicimi, UiStrings.bQj(), CallType.Let, 8)
                    CallByName(yaziBicimi, UiStrings.bpA(), CallType.Let, 0.799981688894314)
                    CallByName(yaziBicimi, UiStrings.bQK(), CallType.Let, 0)
                    yaziBicimi = Nothing
                ' Material rows always write name, Miktar and Olcu. Each of the five amount fields
                ' is written only when it is non-zero, so a zero leaves its cell empty instead of
                ' showing 0.
                Case excelsatirbilgi.malzeme
                    CallByName(hucreler(1), UiStrings.bPq(), CallType.Let, stir.MalzemeAdi)
                    CallByName(hucreler(2), UiStrings.bPq(), CallType.Let, stir.Miktar)
                    CallByName(hucreler(3), UiStrings.bPq(), CallType.Let, stir.Olcu)
                    If stir.Malzeme <> 0 Then CallByName(hucreler(4), UiStrings.bPq(), CallType.Let, stir.Malzeme)
                    If stir.MalzemeTutari <> 0 Then CallByName(hucreler(5), UiStrings.bPq(), CallType.Let, stir.MalzemeTutari)
                    If stir.Montaj <> 0 Then CallByName(hucreler(6), UiStrings.bPq(), CallType.Let, stir.Montaj)
                    If stir.MontajTutari <> 0 Then CallByName(hucreler(7), UiStrings.bPq(), CallType.Let, stir.MontajTutari)
                    If stir.ToplamKesif <> 0 Then CallByName(hucreler(8), UiStrings.bPq(), CallType.Let, stir.ToplamKesif)
            End Select
            Rowindex = Rowindex + 1
        Next
        ' The loop leaves Rowindex one past the last written row, so this steps back to the last
        ' one. With an empty collection it returns to 6, and the ranges below cover only the
        ' header row.
        Rowindex = Rowindex - 1

        ' The border ranges span from header row 6 to the last data row, so they must be drawn
        ' after the loop has fixed Rowindex.
        excel_kenarlik(obj_sheet, UiStrings.bR() & 6 & UiStrings.bPr() & Rowindex, False, False, True)
        excel_kenarlik_dis(obj_sheet, UiStrings.bR() & 6 & UiStrings.bPr() & Rowindex)
        CallByName(CallByName(obj_ex, UiStrings.bPX(), CallType.Get), UiStrings.bQk(), CallType.Let, 1)
        CallByName(CallByName(obj_ex, UiStrings.bPX(), CallType.Get), UiStrings.bQL(), CallType.Let, 1)
        CallByName(CallByName(obj_sheet, UiStrings.bPH(), CallType.Get, UiStrings.bQl()), UiStrings.bQM(), CallType.Method)
        ' The save call passes twelve positional arguments: Filename first, 2 in the seventh
        ' position and Type.Missing for the rest. The saved file therefore holds everything
        ' written above.
        CallByName(objBook, UiStrings.bQm(), CallType.Method, Filename, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, 2, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing)
        hucreler = Nothing
        hucreler = Nothing
        obj_sheet = Nothing
        Finally
            ' Close is called with False after the save has already happened. The same call runs
            ' on the exception path and discards the unsaved workbook, after which the exception
            ' still reaches the caller because there is no Catch.
            If objBook IsNot Nothing Then CallByName(objBook, "Close", CallType.Method, False)
            If obj_ex IsNot Nothing Then CallByName(obj_ex, "Quit", CallType.Method)
        End Try
        ' These releases run only when the Try completed without an exception. On failure the
        ' Finally block has already closed and quit before the exception leaves the method.
        objBook = Nothing
        obj_ex = Nothing
    End Sub

End Class

End Namespace
