' Stand-in for Excel automation, which Mono can't reach (no COM). CreateObject("Excel.Application")
' makes this class (its ProgId and full name fit). Only the members that the program calls are here;
' they write a real workbook through ClosedXML. Setting Visible saves it as an .xlsx file in the temp
' folder and hands it to the desktop's program for such files.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Excel

    <ProgId("Excel.Application")>
    Public Class Application

        Private ReadOnly _workbooks As Workbooks
        Private _visible As Boolean

        Public Sub New()
            _workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        Friend Property ActiveWorkbook As Workbook

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                If ActiveWorkbook Is Nothing Then Return Nothing
                Return ActiveWorkbook.ActiveSheet
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                If ActiveWorkbook Is Nothing Then Return Nothing
                Return ActiveWorkbook.Window
            End Get
        End Property

        ''' <summary>
        ''' The range last selected on the active sheet.
        ''' </summary>
        Public ReadOnly Property Selection As Range
            Get
                Dim ws As Worksheet = ActiveSheet
                If ws Is Nothing Then Return Nothing
                Return ws.Selection
            End Get
        End Property

        ''' <summary>
        ''' Setting it True saves each open workbook (see Workbook.Show).
        ''' </summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                If value Then
                    For Each wb As Workbook In _workbooks.Items
                        wb.Show()
                    Next
                End If
            End Set
        End Property

        Public Property UserControl As Boolean
        Public Property ScreenUpdating As Boolean = True
    End Class

    Public Class Workbooks
        Private ReadOnly _app As Application
        Friend ReadOnly Items As New List(Of Workbook)

        Friend Sub New(ByVal app As Application)
            _app = app
        End Sub

        ''' <summary>
        ''' A new workbook with one sheet, which becomes the active one.
        ''' </summary>
        Public Function Add() As Workbook
            Dim wb As New Workbook(_app, Items.Count + 1)
            Items.Add(wb)
            _app.ActiveWorkbook = wb
            Return wb
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly _app As Application
        Private ReadOnly _number As Integer
        Private ReadOnly _sheets As Sheets
        Private _savedPath As String
        Friend ReadOnly Book As ClosedXML.Excel.XLWorkbook
        Friend ReadOnly Window As Window

        Friend Sub New(ByVal app As Application, ByVal number As Integer)
            _app = app
            _number = number
            Book = New ClosedXML.Excel.XLWorkbook()
            _sheets = New Sheets(Me)
            _sheets.AddSheet("Sheet1")
            Window = New Window(Me)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return _app
            End Get
        End Property

        ''' <summary>
        ''' Worksheets(n) is the n-th sheet (from 1) or the sheet of that name; Worksheets() is the
        ''' collection.
        ''' </summary>
        Public Function Worksheets(Optional ByVal index As Object = Nothing) As Object
            If index Is Nothing Then Return _sheets
            Return _sheets(index)
        End Function

        Friend ReadOnly Property ActiveSheet As Worksheet
            Get
                Return _sheets.Active
            End Get
        End Property

        ''' <summary>
        ''' Saves the workbook as BookN.xlsx in the temp folder (a new name each time Excel would
        ''' show it anew) and asks the desktop to open it; a machine without such a program keeps
        ''' the file only.
        ''' </summary>
        Friend Sub Show()
            If _savedPath Is Nothing Then
                _savedPath = Path.Combine(Path.GetTempPath(), "Book" & _number & "_" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".xlsx")
            End If
            Book.SaveAs(_savedPath)
            Try
                Process.Start(New ProcessStartInfo(_savedPath) With {.UseShellExecute = True})
            Catch ex As Exception
            End Try
        End Sub

        Friend ReadOnly Property SavedPath As String
            Get
                Return _savedPath
            End Get
        End Property
    End Class

    Public Class Sheets
        Private ReadOnly _wb As Workbook
        Private ReadOnly _list As New List(Of Worksheet)
        Friend Active As Worksheet

        Friend Sub New(ByVal wb As Workbook)
            _wb = wb
        End Sub

        Friend Sub AddSheet(ByVal name As String)
            Dim ws As New Worksheet(_wb, _wb.Book.Worksheets.Add(name))
            _list.Add(ws)
            If Active Is Nothing Then Active = ws
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Object) As Worksheet
            Get
                If TypeOf index Is String Then
                    Return _list.First(Function(w) String.Equals(w.Sheet.Name, CStr(index), StringComparison.OrdinalIgnoreCase))
                End If
                Return _list(CInt(index) - 1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The view of a workbook: zoom, grid lines and the scrolled-to row and column of the active
    ''' sheet.
    ''' </summary>
    Public Class Window
        Private ReadOnly _wb As Workbook

        Friend Sub New(ByVal wb As Workbook)
            _wb = wb
        End Sub

        Public Property ScrollRow As Integer = 1
        Public Property ScrollColumn As Integer = 1

        Public Property Zoom As Object
            Get
                Return _wb.ActiveSheet.Sheet.SheetView.ZoomScale
            End Get
            Set(ByVal value As Object)
                _wb.ActiveSheet.Sheet.SheetView.ZoomScale = CInt(value)
            End Set
        End Property

        Public Property DisplayGridlines As Boolean
            Get
                Return _wb.ActiveSheet.Sheet.ShowGridLines
            End Get
            Set(ByVal value As Boolean)
                _wb.ActiveSheet.Sheet.ShowGridLines = value
            End Set
        End Property
    End Class

End Namespace
