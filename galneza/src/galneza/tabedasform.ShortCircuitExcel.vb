' Builds a formatted worksheet in a new Excel workbook through late-bound COM automation. It
' pastes the clipboard at B6, styles the heading cells in rows 6 and 7, and draws a thin grid over
' B6:L250. It then scans the supplied list to box groups of rows and enlarge two cells in column
' C. The list decides only where formatting goes; it never writes values to the sheet. Most
' formatting acts on Excel's current Selection, so each Select must come just before the
' formatting that follows it.
Namespace galneza
Partial Public Class tabedasform
    Inherits Form

    ''' <summary>
    ''' The clipboard must hold the table before the call, because Paste is the only way data
    ''' reaches the sheet. Sheet rows for group borders and emphasis come from ExcelListesi indexes
    ''' and Count, not from the pasted cells.
    ''' </summary>
    Sub excelKisaDevreFormatla(bilginotu As String,
                          ExcelListesi As List(Of String()))
        ' Declared As Object, so every Excel member call is late bound and resolved at run time,
        ' which requires Option Strict Off.
        Dim oExcel As Object
        Dim oSheet As Object
        'Start a new workbook in Excel.
        oExcel = CreateObject("Excel.Application")
        ' Workbooks.Add returns the new workbook, and its first worksheet is the target of every
        ' later Range and Columns call.
        oSheet = oExcel.Workbooks.Add.Worksheets(1)

        Dim baslikHucresi As Object = oSheet.Range("B4")
        oExcel.ActiveWindow.ScrollRow = 1
        oExcel.ActiveWindow.ScrollColumn = 1
        ' Paste writes to the active sheet at the current selection, so selecting B6 first fixes
        ' where the top-left of the clipboard block lands.
        oSheet.Range("B6").Select()
        oExcel.ActiveSheet.Paste()

        ' Late binding cannot see Excel's named enumerations, so their numeric values are kept in
        ' locals. The two Ortala values are Excel's centered-alignment value.
        Dim OrtalaHorizontal As Integer = -4108
        Dim OrtalaVertical As Integer = -4108
        Dim xlContext As Integer = -5002
        Dim xlGeneral As Integer = 1
        Dim xlDiagonalDown As Integer = 5
        Dim xlDiagonalUp As Integer = 6
        Dim xlNone As Integer = -4142
        Dim xlEdgeLeft As Integer = &H7
        Dim xlContinuous As Integer = 1
        Dim xlThin As Integer = 2
        Dim xlEdgeTop As Integer = &H8
        Dim xlEdgeBottom As Integer = &H9
        Dim xlEdgeRight As Integer = &HA
        Dim xlInsideVertical As Integer = 11
        Dim xlInsideHorizontal As Integer = 12

        'kolon büyültüyorum
        oSheet.Columns("C").ColumnWidth = 24.29
        oSheet.Columns("D").ColumnWidth = 33.57
        oSheet.Columns("E").ColumnWidth = 14.29
        ' Column F is sized through the Selection, and of the three widths assigned in turn only
        ' the last, 15, remains.
        oSheet.Columns("F").Select()
        oSheet.Range("F6").Activate()
        oExcel.Selection.ColumnWidth = 25
        oExcel.Selection.ColumnWidth = 20
        oExcel.Selection.ColumnWidth = 15

        ' Row 6 from B to L becomes bold, centered heading cells. UnMerge keeps each cell
        ' separate, so a later merge affects only the ranges chosen for it.
        oSheet.Range("B6:L6").Select()
        oExcel.Selection.Font.Bold = True
        ' State for the grouping loop: whether a group is open, and the list index where it began.
        Dim grupBasladi As Boolean
        Dim grupBaslangic As Integer
        With oExcel.Selection
            .HorizontalAlignment = OrtalaHorizontal
            .VerticalAlignment = OrtalaVertical
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .IndentLevel = 0
            .ShrinkToFit = False
            .ReadingOrder = xlContext
            .MergeCells = False
        End With
        ' B6 through L6 stay separate heading cells, so every column keeps its own heading
        ' value.
        oExcel.Selection.UnMerge()

        'hücreler birleştirildi
        oSheet.Range("J6:K6").Select()
        ' J6 and K6 are aligned before Merge, so the single merged heading cell keeps its
        ' centering.
        oExcel.Selection.Font.Bold = True
        With oExcel.Selection
            .HorizontalAlignment = OrtalaHorizontal
            .VerticalAlignment = OrtalaVertical
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .IndentLevel = 0
            .ShrinkToFit = False
            .ReadingOrder = xlContext
            .MergeCells = False
        End With
        With oExcel.Selection
            .HorizontalAlignment = OrtalaHorizontal
            .VerticalAlignment = OrtalaVertical
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .IndentLevel = 0
            .ShrinkToFit = False
            .ReadingOrder = xlContext
            .MergeCells = False
        End With
        oExcel.Selection.Merge()

        ' C6:C7 is only aligned and never merged, so C6 and C7 stay two separate cells.
        oSheet.Range("C6:C7").Select()
        With oExcel.Selection
            .HorizontalAlignment = OrtalaHorizontal
            .VerticalAlignment = OrtalaVertical
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .IndentLevel = 0
            .ShrinkToFit = False
            .ReadingOrder = xlContext
            .MergeCells = False
        End With

        ' D6 and D7 merge into one heading two rows tall.
        oSheet.Range("D6:D7").Select()
        With oExcel.Selection
            .HorizontalAlignment = OrtalaHorizontal
            .VerticalAlignment = OrtalaVertical
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .IndentLevel = 0
            .ShrinkToFit = False
            .ReadingOrder = xlContext
            .MergeCells = False
        End With
        oExcel.Selection.Merge()

        ' B6:B7 is first unmerged, then merged and centered. The final block takes
        ' VerticalAlignment from OrtalaHorizontal, which holds the same value, so it is still
        ' centered.
        oSheet.Range("B6:B7").Select()
        With oExcel.Selection
            .HorizontalAlignment = xlGeneral
            .VerticalAlignment = OrtalaVertical
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .IndentLevel = 0
            .ShrinkToFit = False
            .ReadingOrder = xlContext
            .MergeCells = False
        End With
        oExcel.Selection.UnMerge()
        With oExcel.Selection
            .HorizontalAlignment = OrtalaHorizontal
            .VerticalAlignment = OrtalaVertical
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .IndentLevel = 0
            .ShrinkToFit = False
            .ReadingOrder = xlContext
            .MergeCells = False
        End With
        oExcel.Selection.Merge()
        With oExcel.Selection
            .HorizontalAlignment = OrtalaHorizontal
            .VerticalAlignment = OrtalaHorizontal
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .IndentLevel = 0
            .ShrinkToFit = False
            .ReadingOrder = xlContext
            .MergeCells = True
        End With

        ' E7 is one cell, so Merge leaves its size as it is and only the centering shows.
        oSheet.Range("E7").Select()
        With oExcel.Selection
            .HorizontalAlignment = OrtalaHorizontal
            .VerticalAlignment = OrtalaVertical
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .IndentLevel = 0
            .ShrinkToFit = False
            .ReadingOrder = xlContext
            .MergeCells = False
        End With
        oExcel.Selection.Merge()
        With oExcel.Selection
            .HorizontalAlignment = OrtalaHorizontal
            .VerticalAlignment = OrtalaHorizontal
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .IndentLevel = 0
            .ShrinkToFit = False
            .ReadingOrder = xlContext
            .MergeCells = True
        End With

        'sillemele kenarlık ayarla
        oSheet.Range("B6:L250").Select()
        ' All of B6:L250 gets thin continuous outer edges and inside lines with diagonals removed.
        ' That fixed 245-row grid is drawn whatever the length of ExcelListesi.
        oExcel.Selection.Borders(xlDiagonalDown).LineStyle = xlNone
        oExcel.Selection.Borders(xlDiagonalUp).LineStyle = xlNone
        With oExcel.Selection.Borders(xlEdgeLeft)
            .LineStyle = xlContinuous
            .ColorIndex = 0
            .TintAndShade = 0
            .Weight = xlThin
        End With
        With oExcel.Selection.Borders(xlEdgeTop)
            .LineStyle = xlContinuous
            .ColorIndex = 0
            .TintAndShade = 0
            .Weight = xlThin
        End With
        With oExcel.Selection.Borders(xlEdgeBottom)
            .LineStyle = xlContinuous
            .ColorIndex = 0
            .TintAndShade = 0
            .Weight = xlThin
        End With
        With oExcel.Selection.Borders(xlEdgeRight)
            .LineStyle = xlContinuous
            .ColorIndex = 0
            .TintAndShade = 0
            .Weight = xlThin
        End With
        With oExcel.Selection.Borders(xlInsideVertical)
            .LineStyle = xlContinuous
            .ColorIndex = 0
            .TintAndShade = 0
            .Weight = xlThin
        End With
        With oExcel.Selection.Borders(xlInsideHorizontal)
            .LineStyle = xlContinuous
            .ColorIndex = 0
            .TintAndShade = 0
            .Weight = xlThin
        End With

        ' L6 and L7 merge into one heading cell. Its font ends at size 18 because the With block
        ' below overrides the 12 set just before it.
        oSheet.Range("L6:L7").Select()
        With oExcel.Selection
            .HorizontalAlignment = OrtalaHorizontal
            .VerticalAlignment = OrtalaVertical
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .IndentLevel = 0
            .ShrinkToFit = False
            .ReadingOrder = xlContext
            .MergeCells = False
        End With
        oExcel.Selection.Merge()
        oExcel.Selection.Font.Size = 12
        With oExcel.Selection.Font
            .Size = 18
            .Strikethrough = False
            .Superscript = False
            .Subscript = False
            .OutlineFont = False
            .Shadow = False
            .TintAndShade = 0
        End With

        grupBasladi = False
        grupBaslangic = 0
        ' Scans list indexes 5 through Count-7, so for Count 30 it checks 5 to 23. If Count is
        ' below 12 the body never runs. Every entry in that span needs at least two elements, or
        ' element (1) is out of range.
        For TabloSatiri As Integer = 5 To ExcelListesi.Count - 7
            ' VB's And does not short-circuit, so element (1) is read even when no group is open.
            If grupBasladi And ExcelListesi(TabloSatiri)(1) <> "" Then
                grupBasladi = False
                ' Closing a group draws an outline with no inside lines around each column from B
                ' to H separately, over sheet rows grupBaslangic+1 to TabloSatiri. For example, a
                ' group opened at index 8 and closed by index 12 gives boxes B9:B12 through
                ' H9:H12.
                For sutun As Integer = 1 To 7
                    Select Case sutun
                        Case 1
                            oSheet.Range("B" & (grupBaslangic + 1) & ":B" & TabloSatiri).Select()
                        Case 2
                            oSheet.Range("C" & (grupBaslangic + 1) & ":C" & TabloSatiri).Select()
                        Case 3
                            oSheet.Range("D" & (grupBaslangic + 1) & ":D" & TabloSatiri).Select()
                        Case 4
                            oSheet.Range("E" & (grupBaslangic + 1) & ":E" & TabloSatiri).Select()
                        Case 5
                            oSheet.Range("F" & (grupBaslangic + 1) & ":F" & TabloSatiri).Select()
                        Case 6
                            oSheet.Range("G" & (grupBaslangic + 1) & ":G" & TabloSatiri).Select()
                        Case 7
                            oSheet.Range("H" & (grupBaslangic + 1) & ":H" & TabloSatiri).Select()
                    End Select
                    oExcel.Selection.Borders(xlDiagonalDown).LineStyle = xlNone
                    oExcel.Selection.Borders(xlDiagonalUp).LineStyle = xlNone
                    With oExcel.Selection.Borders(xlEdgeLeft)
                        .LineStyle = xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = xlThin
                    End With
                    With oExcel.Selection.Borders(xlEdgeTop)
                        .LineStyle = xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = xlThin
                    End With
                    With oExcel.Selection.Borders(xlEdgeBottom)
                        .LineStyle = xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = xlThin
                    End With
                    With oExcel.Selection.Borders(xlEdgeRight)
                        .LineStyle = xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = xlThin
                    End With
                Next
                ' The closing entry also opens the next group. Adding 1 here plus the For step
                ' resumes the scan two indexes later, at 14 in the example, so the entry right
                ' after a closing one is never checked.
                grupBaslangic = TabloSatiri
                TabloSatiri = TabloSatiri + 1
                grupBasladi = True
            End If
            ' This opens only the first group. Once a group has been closed, grupBasladi stays
            ' True and later groups are opened by the block above.
            If Not grupBasladi And ExcelListesi(TabloSatiri)(1) <> "" Then
                grupBasladi = True
                grupBaslangic = TabloSatiri
            End If
        Next

        ' Column C at sheet rows Count and Count-4 becomes bold at size 14; for Count 30 these are
        ' C30 and C26.
        oSheet.Range("C" & ExcelListesi.Count & ":C" & ExcelListesi.Count).Select()
        oExcel.Selection.Font.Bold = True
        oExcel.Selection.Font.Size = 14
        oSheet.Range("C" & (ExcelListesi.Count - 4) & ":C" & (ExcelListesi.Count - 4)).Select()
        oExcel.Selection.Font.Bold = True
        oExcel.Selection.Font.Size = 14
        ' Column E ends at width 25, replacing the 14.29 set near the start.
        oSheet.Columns("E").ColumnWidth = 25
        ' The sheet is left with B6 selected, 75% zoom and gridlines hidden, so only the drawn
        ' borders show.
        oSheet.Range("B6").Select()
        oExcel.ActiveWindow.Zoom = 75
        oExcel.ActiveWindow.DisplayGridlines = False

        ' Making Excel visible and setting UserControl to True hands the instance to the user, so
        ' it stays open after this method ends.
        oExcel.Visible = True
        oExcel.UserControl = True

        'Release object references.
        oSheet = Nothing
        oExcel = Nothing
    End Sub

End Class
End Namespace
