' Stand-in for Excel automation, which Mono can't reach (no COM): a cell range over a ClosedXML range,
' with the Excel constants that the program passes turned into ClosedXML styles. Only the members
' that the program calls are here.
Imports ClosedXML.Excel

Namespace Excel

    Public Class Range
        Private ReadOnly _ws As Worksheet
        Friend ReadOnly Cells As IXLRange

        Friend Sub New(ByVal ws As Worksheet, ByVal cells As IXLRange)
            _ws = ws
            Me.Cells = cells
        End Sub

        Private ReadOnly Property Style As IXLStyle
            Get
                Return Cells.Style
            End Get
        End Property

        Public Sub [Select]()
            _ws.Selection = Me
        End Sub

        ''' <summary>
        ''' Makes the cell active; inside the current selection the selection stays, else the
        ''' cell becomes the selection.
        ''' </summary>
        Public Sub Activate()
            If Not _ws.Selection.Cells.Contains(Cells) Then _ws.Selection = Me
        End Sub

        Public Property Value As Object
            Get
                ' Only the first cell is read, so a range of several cells gives one value, unlike
                ' Excel, which gives a two-dimensional array for such a range.
                Dim v As XLCellValue = Cells.FirstCell().Value
                If v.IsBlank Then Return Nothing
                If v.IsNumber Then Return v.GetNumber()
                If v.IsBoolean Then Return v.GetBoolean()
                If v.IsDateTime Then Return v.GetDateTime()
                Return v.ToString()
            End Get
            Set(ByVal value As Object)
                Cells.Value = XLCellValue.FromObject(value)
            End Set
        End Property

        Public Sub Merge()
            Cells.Merge()
        End Sub

        Public Sub UnMerge()
            Cells.Unmerge()
        End Sub

        Public Property MergeCells As Boolean
            Get
                Return Cells.IsMerged()
            End Get
            Set(ByVal value As Boolean)
                If value Then Cells.Merge() Else Cells.Unmerge()
            End Set
        End Property

        Public Property ColumnWidth As Double
            Get
                ' The first column's width is returned even when the range's columns differ,
                ' unlike Excel, which gives Null then.
                Return _ws.Sheet.Column(Cells.RangeAddress.FirstAddress.ColumnNumber).Width
            End Get
            Set(ByVal value As Double)
                For c As Integer = Cells.RangeAddress.FirstAddress.ColumnNumber To Cells.RangeAddress.LastAddress.ColumnNumber
                    _ws.Sheet.Column(c).Width = value
                Next
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Style.Font)
            End Get
        End Property

        Public Function Borders(ByVal index As Integer) As Border
            Return New Border(Cells, index)
        End Function

        ''' <summary>xlGeneral 1, xlLeft -4131, xlCenter -4108, xlRight -4152, xlJustify -4130,
        ''' xlDistributed -4117, xlFill 5, xlCenterAcrossSelection 7.</summary>
        Public Property HorizontalAlignment As Integer
            Get
                ' Always reports xlGeneral, whatever the setter stored, unlike Excel, which reads
                ' the range's alignment back.
                Return 1
            End Get
            Set(ByVal value As Integer)
                Select Case value
                    Case -4131 : Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
                    Case -4108 : Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
                    Case -4152 : Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right
                    Case -4130 : Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Justify
                    Case -4117 : Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Distributed
                    Case 5 : Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Fill
                    Case 7 : Style.Alignment.Horizontal = XLAlignmentHorizontalValues.CenterContinuous
                    Case Else : Style.Alignment.Horizontal = XLAlignmentHorizontalValues.General
                End Select
            End Set
        End Property

        ''' <summary>xlTop -4160, xlCenter -4108, xlBottom -4107, xlJustify -4130, xlDistributed
        ''' -4117.</summary>
        Public Property VerticalAlignment As Integer
            Get
                ' Always reports xlBottom, not the alignment set below, unlike Excel, which reads
                ' it back.
                Return -4107
            End Get
            Set(ByVal value As Integer)
                Select Case value
                    Case -4160 : Style.Alignment.Vertical = XLAlignmentVerticalValues.Top
                    Case -4108 : Style.Alignment.Vertical = XLAlignmentVerticalValues.Center
                    Case -4130 : Style.Alignment.Vertical = XLAlignmentVerticalValues.Justify
                    Case -4117 : Style.Alignment.Vertical = XLAlignmentVerticalValues.Distributed
                    Case Else : Style.Alignment.Vertical = XLAlignmentVerticalValues.Bottom
                End Select
            End Set
        End Property

        Public Property WrapText As Boolean
            Get
                Return Style.Alignment.WrapText
            End Get
            Set(ByVal value As Boolean)
                Style.Alignment.WrapText = value
            End Set
        End Property

        ''' <summary>Text rotation in degrees.</summary>
        Public Property Orientation As Integer
            Get
                Return Style.Alignment.TextRotation
            End Get
            Set(ByVal value As Integer)
                Style.Alignment.TextRotation = value
            End Set
        End Property

        Public Property IndentLevel As Integer
            Get
                Return Style.Alignment.Indent
            End Get
            Set(ByVal value As Integer)
                Style.Alignment.Indent = value
            End Set
        End Property

        Public Property ShrinkToFit As Boolean
            Get
                Return Style.Alignment.ShrinkToFit
            End Get
            Set(ByVal value As Boolean)
                Style.Alignment.ShrinkToFit = value
            End Set
        End Property

        ''' <summary>xlContext -5002, xlLTR -5003, xlRTL -5004.</summary>
        Public Property ReadingOrder As Integer
            Get
                ' Always reports xlContext, not the order set below, unlike Excel, which reads it
                ' back.
                Return -5002
            End Get
            Set(ByVal value As Integer)
                Select Case value
                    Case -5003 : Style.Alignment.ReadingOrder = XLAlignmentReadingOrderValues.LeftToRight
                    Case -5004 : Style.Alignment.ReadingOrder = XLAlignmentReadingOrderValues.RightToLeft
                    Case Else : Style.Alignment.ReadingOrder = XLAlignmentReadingOrderValues.ContextDependent
                End Select
            End Set
        End Property

        ''' <summary>Kept for the callers; the file format has no separate flag for it.</summary>
        Public Property AddIndent As Boolean
    End Class

    ''' <summary>
    ''' The font of a range.
    ''' </summary>
    Public Class Font
        Private ReadOnly _font As IXLFont

        Friend Sub New(ByVal font As IXLFont)
            _font = font
        End Sub

        Public Property Bold As Boolean
            Get
                Return _font.Bold
            End Get
            Set(ByVal value As Boolean)
                _font.Bold = value
            End Set
        End Property

        Public Property Size As Double
            Get
                Return _font.FontSize
            End Get
            Set(ByVal value As Double)
                _font.FontSize = value
            End Set
        End Property

        Public Property Strikethrough As Boolean
            Get
                Return _font.Strikethrough
            End Get
            Set(ByVal value As Boolean)
                _font.Strikethrough = value
            End Set
        End Property

        Public Property Superscript As Boolean
            Get
                Return _font.VerticalAlignment = XLFontVerticalTextAlignmentValues.Superscript
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    _font.VerticalAlignment = XLFontVerticalTextAlignmentValues.Superscript
                ElseIf Superscript Then
                    _font.VerticalAlignment = XLFontVerticalTextAlignmentValues.Baseline
                End If
            End Set
        End Property

        Public Property Subscript As Boolean
            Get
                Return _font.VerticalAlignment = XLFontVerticalTextAlignmentValues.Subscript
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    _font.VerticalAlignment = XLFontVerticalTextAlignmentValues.Subscript
                ElseIf Subscript Then
                    _font.VerticalAlignment = XLFontVerticalTextAlignmentValues.Baseline
                End If
            End Set
        End Property

        Public Property Shadow As Boolean
            Get
                Return _font.Shadow
            End Get
            Set(ByVal value As Boolean)
                _font.Shadow = value
            End Set
        End Property

        ''' <summary>Kept for the callers; outline fonts exist only on the Mac.</summary>
        Public Property OutlineFont As Boolean

        ''' <summary>Kept for the callers; 0 leaves the colour as it is.</summary>
        Public Property TintAndShade As Double
    End Class

    ''' <summary>
    ''' One edge of a range's border: xlDiagonalDown 5, xlDiagonalUp 6, xlEdgeLeft 7, xlEdgeTop 8,
    ''' xlEdgeBottom 9, xlEdgeRight 10, xlInsideVertical 11, xlInsideHorizontal 12.
    ''' </summary>
    Public Class Border
        Private ReadOnly _cells As IXLRange
        Private ReadOnly _index As Integer
        ''' <summary>
        ''' Borders(i) builds a new Border on each call, starting at xlNone and xlThin. LineStyle
        ''' and Weight therefore read back only what this object was given, not the edge on the
        ''' sheet as Excel's do. A fresh Border given only a Weight applies xlNone and clears that
        ''' edge.
        ''' </summary>
        Private _lineStyle As Integer = -4142
        Private _weight As Integer = 2

        Friend Sub New(ByVal cells As IXLRange, ByVal index As Integer)
            _cells = cells
            _index = index
        End Sub

        ''' <summary>xlNone -4142 clears the edge; any other style draws it (xlDash -4115, xlDot
        ''' -4118, xlDouble -4119, else continuous).</summary>
        Public Property LineStyle As Integer
            Get
                Return _lineStyle
            End Get
            Set(ByVal value As Integer)
                _lineStyle = value
                Apply()
            End Set
        End Property

        ''' <summary>xlHairline 1, xlThin 2, xlMedium -4138, xlThick 4.</summary>
        Public Property Weight As Integer
            Get
                Return _weight
            End Get
            Set(ByVal value As Integer)
                _weight = value
                Apply()
            End Set
        End Property

        ''' <summary>Kept for the callers; 0 is the automatic colour.</summary>
        Public Property ColorIndex As Integer

        ''' <summary>Kept for the callers; 0 leaves the colour as it is.</summary>
        Public Property TintAndShade As Double

        Private Function StyleValue() As XLBorderStyleValues
            Select Case _lineStyle
                Case -4142 : Return XLBorderStyleValues.None
                Case -4115 : Return If(_weight = -4138, XLBorderStyleValues.MediumDashed, XLBorderStyleValues.Dashed)
                Case -4118 : Return XLBorderStyleValues.Dotted
                Case -4119 : Return XLBorderStyleValues.Double
            End Select
            Select Case _weight
                Case 1 : Return XLBorderStyleValues.Hair
                Case -4138 : Return XLBorderStyleValues.Medium
                Case 4 : Return XLBorderStyleValues.Thick
                Case Else : Return XLBorderStyleValues.Thin
            End Select
        End Function

        ''' <summary>
        ''' The outer edges go on the cells along that edge, the inside lines between each pair of
        ''' neighbouring columns or rows, the diagonals on every cell.
        ''' </summary>
        Private Sub Apply()
            Dim s As XLBorderStyleValues = StyleValue()
            Select Case _index
                Case 5
                    _cells.Style.Border.DiagonalDown = s <> XLBorderStyleValues.None
                    _cells.Style.Border.DiagonalBorder = s
                Case 6
                    _cells.Style.Border.DiagonalUp = s <> XLBorderStyleValues.None
                    _cells.Style.Border.DiagonalBorder = s
                Case 7 : _cells.FirstColumn().Style.Border.LeftBorder = s
                Case 8 : _cells.FirstRow().Style.Border.TopBorder = s
                Case 9 : _cells.LastRow().Style.Border.BottomBorder = s
                Case 10 : _cells.LastColumn().Style.Border.RightBorder = s
                Case 11
                    For Each col As IXLRangeColumn In _cells.Columns().Skip(1)
                        col.Style.Border.LeftBorder = s
                    Next
                    For Each col As IXLRangeColumn In _cells.Columns().Take(_cells.ColumnCount() - 1)
                        col.Style.Border.RightBorder = s
                    Next
                Case 12
                    For Each row As IXLRangeRow In _cells.Rows().Skip(1)
                        row.Style.Border.TopBorder = s
                    Next
                    For Each row As IXLRangeRow In _cells.Rows().Take(_cells.RowCount() - 1)
                        row.Style.Border.BottomBorder = s
                    Next
            End Select
        End Sub
    End Class

End Namespace
