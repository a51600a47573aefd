' Declares part of a dockable panel class that holds state for drawing and tabulating: a bitmap
' with its Graphics, a list of ExcelSatir rows, x and y position counters, three 9-point fonts,
' and two Double totals that start at zero. The constructor builds the designer controls through
' InitializeComponent, and Dispose releases the component container before the base DockContent
' cleanup.
Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class PlanlamaMetraj
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    Public bitmap_kesif As Bitmap
    Public gr_kesif As Graphics
    ''' <summary>
    ''' A new list is created with each instance, so rows can be added without a null check unless
    ''' this public field is reassigned.
    ''' </summary>
    Public ExcelSatirBilgiCollection As New List(Of ExcelSatir)
    Private ScaleFactor As Single
    Public x_seviye As Integer = 0
    Public y_seviye As Integer = 0
    Public y_seviye_ilk As Integer = 40
    Public y_seviye_eski As Integer = 0

    ''' <summary>
    ''' These field initializers run after MyBase.New but before InitializeComponent, so the font
    ''' family comes from the form's font before any designer settings are applied.
    ''' </summary>
    Public fontBaslik As New System.Drawing.Font(Me.Font.FontFamily, 9, FontStyle.Regular)
    Public fontBold As New System.Drawing.Font(Me.Font.FontFamily, 9, FontStyle.Bold)
    Public fontItalic As New System.Drawing.Font(Me.Font.FontFamily, 9, FontStyle.Italic)

    Public Pany As Integer = 0
    Private _textFormat As New StringFormat

    Public nakliyeye_esas_Beton_direk_kilo As Double = 0
    Public nakliyeye_esas_beton_travers_kilo As Double = 0

    Public OzelMetrajPozlari As New List(Of MetrajPozTip)



    Private SortColumnIndex As Integer = 0
    Public metrajMetod As Integer = 0
    Public BirimFiyatYilOrjinal As String = Localization.UiStrings.Bx()
    Private _anchorPoint As Point

    Public Sub New()
        MyBase.New()
        ' Required initialization code for a DockContent derived class
        ' must go below this point.
        InitializeComponent()


    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only when disposing is True, meaning Dispose was
            ' called explicitly rather than from finalization.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Placing this in Finally makes the base cleanup run even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ButtonRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TextBoxTufeIlk As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TextBoxTufeSon As System.Windows.Forms.ToolStripComboBox
End Class
End Namespace
