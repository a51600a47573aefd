' Stand-in for Excel automation, which Mono can't reach (no COM): a worksheet over a ClosedXML sheet.
' Only the members that the program calls are here.
Imports ClosedXML.Excel

Namespace Excel

    Public Class Worksheet
        Private ReadOnly _wb As Workbook
        Friend ReadOnly Sheet As IXLWorksheet
        Friend Selection As Range

        Friend Sub New(ByVal wb As Workbook, ByVal sheet As IXLWorksheet)
            _wb = wb
            Me.Sheet = sheet
            Selection = New Range(Me, sheet.Range("A1"))
        End Sub

        ''' <summary>
        ''' The cells of an A1-style address ("B4", "B6:L250").
        ''' </summary>
        Public Function Range(ByVal address As String) As Range
            Return New Range(Me, Sheet.Range(address))
        End Function

        ''' <summary>
        ''' Whole columns by letter ("C", or "C:E").
        ''' </summary>
        Public Function Columns(ByVal address As String) As Range
            Dim a As String = If(address.Contains(":"), address, address & ":" & address)
            Return New Range(Me, Sheet.Range(a))
        End Function

        ''' <summary>
        ''' Pastes the clipboard's text at the top-left cell of the selection: lines become rows,
        ''' tabs separate cells; numbers are stored as numbers, other text as text.
        ''' </summary>
        Public Sub Paste()
            Dim text As String = Nothing
            Try
                If Clipboard.ContainsText() Then text = Clipboard.GetText()
            Catch ex As Runtime.InteropServices.ExternalException
            End Try
            If String.IsNullOrEmpty(text) Then Return
            Dim first As IXLCell = Selection.Cells.FirstCell()
            Dim lines As String() = text.Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
            Dim count As Integer = lines.Length
            If count > 0 AndAlso lines(count - 1) = "" Then count -= 1
            For r As Integer = 0 To count - 1
                Dim fields As String() = lines(r).Split(ControlChars.Tab)
                For c As Integer = 0 To fields.Length - 1
                    Dim cell As IXLCell = first.CellBelow(r).CellRight(c)
                    Dim number As Double
                    If fields(c) = "" Then
                        Continue For
                    ElseIf Double.TryParse(fields(c), Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, number) Then
                        cell.Value = number
                    Else
                        cell.Value = fields(c)
                    End If
                Next
            Next
        End Sub
    End Class

End Namespace
