' Turns each pole's stored calculation record into a four-column text row and writes the rows into
' a new sheet of a late-bound COM application. BuildDirectionRows walks the poles of an ENH_profil
' and skips poles with no calculation data. For each remaining pole it parses numbers from a
' delimited string, computes a combined value, and compares a sixth value against it; the finished
' list goes straight to WriteRowsToWorkbook. The writer creates the application object, fills a
' title, headers and one row per list entry from row 4 down, then borders the header and data
' block and leaves the application visible. Labels, member names and cell addresses all come from
' ProjectText.TextResources, so every COM member is resolved by name at run time, and Option
' Compare Text makes string comparisons in this file case-insensitive.
Option Compare Text

Imports EnhProfil
Imports ObjLib

Namespace Drafting
Partial Module ProfileDrawer

    ''' <summary>
    ''' Builds one String(3) per pole that has calculation data, in pole order, and passes the whole
    ''' list to WriteRowsToWorkbook; nothing is returned. Poles whose HesapData is empty produce no
    ''' row, so the row count can be smaller than Direkler.Count.
    ''' </summary>
    Sub BuildDirectionRows(ByVal _enhprofil As ENH_profil)
        Dim lisfen = New List(Of String())
        Dim i As Integer
        Dim sayac As Integer = 0
        For i = 0 To _enhprofil.Direkler.Count - 1
            Dim _direk As Direk = _enhprofil.Direkler(i)
            If _direk.HesapData.Count > 0 Then
                ' The type label starts as DefaultText, and type code 3 maps to that same text, so
                ' code 3 and any code not listed below give identical labels.
                Dim direknotip As String = ProjectText.TextResources.DefaultText()
                Select Case _direk.Direktasiyicitip
                    Case 0
                        direknotip = ProjectText.TextResources.PoleTypeText0()
                    Case 4
                        direknotip = ProjectText.TextResources.PoleTypeText4()
                    Case 1
                        direknotip = ProjectText.TextResources.PoleTypeText1()
                    Case 2
                        direknotip = ProjectText.TextResources.PoleTypeText2()
                    Case 5
                        direknotip = ProjectText.TextResources.PoleTypeText5()
                    Case 7
                        direknotip = ProjectText.TextResources.PoleTypeText7()
                    Case 3
                        direknotip = ProjectText.TextResources.DefaultText()
                End Select

                sayac = sayac + 1
                ' The record at HesapData index 1 is read as text and split on "|", and its second
                ' segment is split on ";". Fields 1 to 6 are used and field 0 is ignored, so the
                ' record needs at least one "|" and seven ";"-separated fields or the indexing
                ' throws.
                Dim DirekArr() As String = _direk.HesapData(1).ToString.Split("|")(1).Split(";")
                ' Each field is converted from String to Double by implicit late conversion, which
                ' follows the current culture's number format; a non-numeric field throws an
                ' InvalidCastException.
                Dim DirekKM As Double = DirekArr(1)
                Dim Direk_sol_u_asimi As Double = DirekArr(2)
                Dim Direk_hasar_derinligi As Double = DirekArr(3)
                Dim Direk_sag_u_asimi As Double = DirekArr(4)
                Dim Direk_alt_femsi_cutsu_asimi As Double = DirekArr(5)
                Dim Direk_alt_flans_cutsu_asimi As Double = DirekArr(6)
                ' Multiplication binds before subtraction, so this is (KM × left) − depth + (right
                ' × femsi). Example: fields 2, 3, 1, 4 and 0.5 give 6 − 1 + 2 = 7.
                Dim sumalt As Double = DirekKM * Direk_sol_u_asimi - Direk_hasar_derinligi + Direk_sag_u_asimi * Direk_alt_femsi_cutsu_asimi
                Dim DirekNotformat(3) As String
                ' Reads a member of the active main form and then a flag member of that object,
                ' both named by resource text. When the flag is False the shown pole number is
                ' DirekNo + 1; otherwise it is DirekNo as stored.
                If CallByName(CallByName(ObjLib.AppSession.ActiveMainform1, ProjectText.TextResources.MainFormMemberName(), CallType.Get), ProjectText.TextResources.MainFormFlagName(), CallType.Get) = False Then
                    DirekNotformat(0) = _direk.DirekNo + 1
                Else
                    DirekNotformat(0) = _direk.DirekNo
                End If
                DirekNotformat(1) = direknotip
                ' Relation word placed between the two compared values: GreaterRelationText only
                ' when the flange value is strictly above sumalt, RelationText otherwise,
                ' including equality.
                Dim durumiki As String = ProjectText.TextResources.RelationText()
                If Direk_alt_flans_cutsu_asimi > sumalt Then durumiki = ProjectText.TextResources.GreaterRelationText()
                ' Each of the five inputs to sumalt is rounded to 2 decimals on its own, so the
                ' shown inputs need not reproduce the rounded sumalt exactly. The separators run
                ' ValueSeparator1, 2, 3, then 1 again.
                DirekNotformat(2) = Math.Round(DirekKM, 2) & ProjectText.TextResources.ValueSeparator1() & Math.Round(Direk_sol_u_asimi, 2) & ProjectText.TextResources.ValueSeparator2() & Math.Round(Direk_hasar_derinligi, 2) & ProjectText.TextResources.ValueSeparator3() & Math.Round(Direk_sag_u_asimi, 2) & ProjectText.TextResources.ValueSeparator1() & Math.Round(Direk_alt_femsi_cutsu_asimi, 2)
                Dim direknotformat3 As String = ProjectText.TextResources.CheckPrefixText() & Math.Round(Direk_alt_flans_cutsu_asimi, 2) & durumiki & Math.Round(sumalt, 2)
                Dim direknotformat3k As String = direknotformat3 & ProjectText.TextResources.CheckResultText()
                ' Only a strictly smaller flange value switches to CheckResultBelowText. With
                ' sumalt 7, a value of 8 gives the greater relation with CheckResultText, 6 gives
                ' RelationText with CheckResultBelowText, and exactly 7 gives RelationText with
                ' CheckResultText.
                If Direk_alt_flans_cutsu_asimi < sumalt Then direknotformat3k = direknotformat3 & ProjectText.TextResources.CheckResultBelowText()
                DirekNotformat(3) = direknotformat3k
                lisfen.Add(DirekNotformat)
            End If
        Next
        ' The list is written even when empty, in which case the sheet gets only the title and
        ' headers.
        WriteRowsToWorkbook(lisfen)
    End Sub

    ''' <summary>
    ''' Writes the row list to the first sheet of a newly added book in a new COM application
    ''' instance. Every call is late-bound through CallByName, so a wrong member name in the
    ''' resources fails only at run time.
    ''' </summary>
    Sub WriteRowsToWorkbook(ByVal liste As List(Of String()))

        Dim oSheet As Object
        ' The second CreateObject argument is the server name, taken here from DefaultText.
        Dim oExcel As Object = CreateObject(ProjectText.TextResources.AppProgId(), ProjectText.TextResources.DefaultText())
        ' Gets the books collection, adds a book through a property get, and takes sheet 1 of the
        ' new book.
        oSheet = CallByName(CallByName(CallByName(oExcel, ProjectText.TextResources.AppBooksMember(), CallType.Get), ProjectText.TextResources.BooksAddMember(), CallType.Get), ProjectText.TextResources.BookSheetsMember(), CallType.Get)(1)

        CallByName(oSheet, ProjectText.TextResources.SheetRangeMember(), CallType.Get, ProjectText.TextResources.TitleCellAddress())
        ' Most writes select a range and then set a value or format on the application's
        ' Selection, so each Select must come before the set that follows it.
        CallByName(CallByName(oSheet, ProjectText.TextResources.SheetRangeMember(), CallType.Get, ProjectText.TextResources.TitleAreaAddress()), ProjectText.TextResources.RangeSelectMember(), CallType.Method)
        CallByName(CallByName(oExcel, ProjectText.TextResources.AppSelectionMember(), CallType.Get), ProjectText.TextResources.SelectionValueMember(), CallType.Let, ProjectText.TextResources.TitleText())
        CallByName(CallByName(CallByName(oExcel, ProjectText.TextResources.AppSelectionMember(), CallType.Get), ProjectText.TextResources.SelectionFontMember(), CallType.Get), ProjectText.TextResources.FontBoldMember(), CallType.Let, True)
        CallByName(CallByName(CallByName(oExcel, ProjectText.TextResources.AppSelectionMember(), CallType.Get), ProjectText.TextResources.SelectionFontMember(), CallType.Get), ProjectText.TextResources.FontSizeMember(), CallType.Let, 16)
        ' Both resource-named column ranges get width 42.
        CallByName(CallByName(oSheet, ProjectText.TextResources.SheetColumnsMember(), CallType.Get, ProjectText.TextResources.WideColumnAddress1()), ProjectText.TextResources.ColumnWidthMember(), CallType.Let, 42)
        CallByName(CallByName(oSheet, ProjectText.TextResources.SheetColumnsMember(), CallType.Get, ProjectText.TextResources.WideColumnAddress2()), ProjectText.TextResources.ColumnWidthMember(), CallType.Let, 42)
        ' The four header cells are selected and filled one after another, above the data rows
        ' that begin at row 4.
        CallByName(CallByName(oSheet, ProjectText.TextResources.SheetRangeMember(), CallType.Get, ProjectText.TextResources.HeaderAddress1()), ProjectText.TextResources.RangeSelectMember(), CallType.Method)
        CallByName(CallByName(oExcel, ProjectText.TextResources.AppSelectionMember(), CallType.Get), ProjectText.TextResources.SelectionValueMember(), CallType.Let, ProjectText.TextResources.HeaderText1())
        CallByName(CallByName(oSheet, ProjectText.TextResources.SheetRangeMember(), CallType.Get, ProjectText.TextResources.HeaderAddress2()), ProjectText.TextResources.RangeSelectMember(), CallType.Method)
        CallByName(CallByName(oExcel, ProjectText.TextResources.AppSelectionMember(), CallType.Get), ProjectText.TextResources.SelectionValueMember(), CallType.Let, ProjectText.TextResources.HeaderText2())
        CallByName(CallByName(oSheet, ProjectText.TextResources.SheetRangeMember(), CallType.Get, ProjectText.TextResources.HeaderAddress3()), ProjectText.TextResources.RangeSelectMember(), CallType.Method)
        CallByName(CallByName(oExcel, ProjectText.TextResources.AppSelectionMember(), CallType.Get), ProjectText.TextResources.SelectionValueMember(), CallType.Let, ProjectText.TextResources.HeaderText3())
        CallByName(CallByName(oSheet, ProjectText.TextResources.SheetRangeMember(), CallType.Get, ProjectText.TextResources.HeaderAddress4()), ProjectText.TextResources.RangeSelectMember(), CallType.Method)
        CallByName(CallByName(oExcel, ProjectText.TextResources.AppSelectionMember(), CallType.Get), ProjectText.TextResources.SelectionValueMember(), CallType.Let, ProjectText.TextResources.HeaderText4())

        ' Each list entry fills columns 2 through 5 of one row, starting at row 4; after the loop,
        ' nrow is one past the last written row.
        Dim nrow As Integer = 4
        For Each yy In liste
            CallByName(CallByName(oSheet, ProjectText.TextResources.SheetRangeMember(), CallType.Get, CallByName(oSheet, ProjectText.TextResources.SheetCellsMember(), CallType.Get, nrow, 2), CallByName(oSheet, ProjectText.TextResources.SheetCellsMember(), CallType.Get, nrow, 5)), ProjectText.TextResources.RangeSelectMember(), CallType.Method)
            ' The value assigned is a one-element Object array that holds the row's String array.
            CallByName(CallByName(oExcel, ProjectText.TextResources.AppSelectionMember(), CallType.Get), ProjectText.TextResources.SelectionValueMember(), CallType.Let, New Object() {yy})
            nrow = nrow + 1
        Next

        ' Selects from row 3, column 2 to the last data row, column 5, which is the block that
        ' gets borders. With an empty list, nrow − 1 is 3 and only row 3 is selected.
        CallByName(CallByName(oSheet, ProjectText.TextResources.SheetRangeMember(), CallType.Get, CallByName(oSheet, ProjectText.TextResources.SheetCellsMember(), CallType.Get, 3, 2), CallByName(oSheet, ProjectText.TextResources.SheetCellsMember(), CallType.Get, nrow - 1, 5)), ProjectText.TextResources.RangeSelectMember(), CallType.Method)
        ' Border indices 5 and 6 of the selection get line style −4142 before border indices 7 to
        ' 12 are styled.
        CallByName(CallByName(CallByName(oExcel, ProjectText.TextResources.AppSelectionMember(), CallType.Get), ProjectText.TextResources.BordersMember(), CallType.Get, 5), ProjectText.TextResources.LineStyleMember(), CallType.Let, -4142)
        CallByName(CallByName(CallByName(oExcel, ProjectText.TextResources.AppSelectionMember(), CallType.Get), ProjectText.TextResources.BordersMember(), CallType.Get, 6), ProjectText.TextResources.LineStyleMember(), CallType.Let, -4142)

        Dim oBorder As Object
        'Xətlərlə çərçivələyir.
        oBorder = CallByName(CallByName(oExcel, ProjectText.TextResources.AppSelectionMember(), CallType.Get), ProjectText.TextResources.BordersMember(), CallType.Get, 7)
        ' Border indices 7 to 12 each receive the same four settings in turn: line style 1, color
        ' index 0, tint 0 and weight 2.
        CallByName(oBorder, ProjectText.TextResources.LineStyleMember(), CallType.Let, 1)
        CallByName(oBorder, ProjectText.TextResources.ColorIndexMember(), CallType.Let, 0)
        CallByName(oBorder, ProjectText.TextResources.TintMember(), CallType.Let, 0)
        CallByName(oBorder, ProjectText.TextResources.WeightMember(), CallType.Let, 2)
        oBorder = Nothing
        oBorder = CallByName(CallByName(oExcel, ProjectText.TextResources.AppSelectionMember(), CallType.Get), ProjectText.TextResources.BordersMember(), CallType.Get, 8)
        CallByName(oBorder, ProjectText.TextResources.LineStyleMember(), CallType.Let, 1)
        CallByName(oBorder, ProjectText.TextResources.ColorIndexMember(), CallType.Let, 0)
        CallByName(oBorder, ProjectText.TextResources.TintMember(), CallType.Let, 0)
        CallByName(oBorder, ProjectText.TextResources.WeightMember(), CallType.Let, 2)
        oBorder = Nothing
        oBorder = CallByName(CallByName(oExcel, ProjectText.TextResources.AppSelectionMember(), CallType.Get), ProjectText.TextResources.BordersMember(), CallType.Get, 9)
        CallByName(oBorder, ProjectText.TextResources.LineStyleMember(), CallType.Let, 1)
        CallByName(oBorder, ProjectText.TextResources.ColorIndexMember(), CallType.Let, 0)
        CallByName(oBorder, ProjectText.TextResources.TintMember(), CallType.Let, 0)
        CallByName(oBorder, ProjectText.TextResources.WeightMember(), CallType.Let, 2)
        oBorder = Nothing
        oBorder = CallByName(CallByName(oExcel, ProjectText.TextResources.AppSelectionMember(), CallType.Get), ProjectText.TextResources.BordersMember(), CallType.Get, 10)
        CallByName(oBorder, ProjectText.TextResources.LineStyleMember(), CallType.Let, 1)
        CallByName(oBorder, ProjectText.TextResources.ColorIndexMember(), CallType.Let, 0)
        CallByName(oBorder, ProjectText.TextResources.TintMember(), CallType.Let, 0)
        CallByName(oBorder, ProjectText.TextResources.WeightMember(), CallType.Let, 2)
        oBorder = Nothing
        oBorder = CallByName(CallByName(oExcel, ProjectText.TextResources.AppSelectionMember(), CallType.Get), ProjectText.TextResources.BordersMember(), CallType.Get, 11)
        CallByName(oBorder, ProjectText.TextResources.LineStyleMember(), CallType.Let, 1)
        CallByName(oBorder, ProjectText.TextResources.ColorIndexMember(), CallType.Let, 0)
        CallByName(oBorder, ProjectText.TextResources.TintMember(), CallType.Let, 0)
        CallByName(oBorder, ProjectText.TextResources.WeightMember(), CallType.Let, 2)
        oBorder = Nothing
        oBorder = CallByName(CallByName(oExcel, ProjectText.TextResources.AppSelectionMember(), CallType.Get), ProjectText.TextResources.BordersMember(), CallType.Get, 12)
        CallByName(oBorder, ProjectText.TextResources.LineStyleMember(), CallType.Let, 1)
        CallByName(oBorder, ProjectText.TextResources.ColorIndexMember(), CallType.Let, 0)
        CallByName(oBorder, ProjectText.TextResources.TintMember(), CallType.Let, 0)
        CallByName(oBorder, ProjectText.TextResources.WeightMember(), CallType.Let, 2)
        oBorder = Nothing

        ' The application is made visible and placed under user control, so it stays open after
        ' this method drops its references; the book is neither saved nor closed here.
        CallByName(oExcel, ProjectText.TextResources.VisibleMember(), CallType.Let, True)
        CallByName(oExcel, ProjectText.TextResources.UserControlMember(), CallType.Let, True)
        oSheet = Nothing
        oExcel = Nothing

    End Sub


End Module
End Namespace
