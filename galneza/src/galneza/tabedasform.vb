' Builds the designer half of a Windows Forms window whose controls sit on four tool strips of
' buttons, separators, drop-down buttons and menu items. Each control field is WithEvents, so any
' method with a Handles clause on one of them is wired up when a control is assigned to that
' field. The constructor runs InitializeComponent, and Dispose releases the component container
' before the base form.
Namespace galneza
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class tabedasform
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private Components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets other code in the same assembly reach these tool strips and their items
    ''' directly. Each field is Nothing until something assigns it.
    ''' </summary>
    Friend WithEvents DrawToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents SettingToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents CalcToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents EdsMetrajToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ButtonSix As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonEleven As System.Windows.Forms.ToolStripButton
    Friend WithEvents SeparatorThree As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ButtonTwelve As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonThirteen As System.Windows.Forms.ToolStripButton
    Friend WithEvents SeparatorFive As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SeparatorEight As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ColorizeButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CoordinateSystemMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Wgs84Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonFourteen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonFifteen As System.Windows.Forms.ToolStripButton
    Friend WithEvents SeparatorNine As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SeparatorTen As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ButtonEighteenDropDown As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ClickedPointWgs84Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClickedPointItrf96Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents MenuItemEleven As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemTwelve As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExistingPoleTraverseListMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewPoleTraverseListMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LightingPoleListMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ElevationPointsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CoordinatePointsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LeaderCoordinatePointsItrfMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BoxSingleLineDiagramMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorFour2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SeçilenNoktaGerilimDüşümüHesabıToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShortCircuitCalcMenu1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShortCircuitCalcMenu2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShortCircuitCalcExcelMenu1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChannelListMenu As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' The field initializer creates this list, empty, for each new form before the constructor
    ''' body runs. It is not part of the Components container, so Dispose does not release it.
    ''' </summary>
    Dim TreeNodes As New List(Of TreeNode)

    ''' <summary>
    ''' Extra setup belongs after the InitializeComponent call, so that it works on the form as that
    ''' call leaves it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes MyBase.Dispose run even if disposing the container throws, so the form's
        ' own resources are still released.
        Try
            ' disposing is False on the finalizer path, where other managed objects may already be
            ' gone, so the container is disposed only on an explicit Dispose. The Nothing check
            ' covers a container that was never created.
            If disposing AndAlso Components IsNot Nothing Then
                Components.Dispose()
            End If
        Finally
            ' Passing disposing through lets the base Form make the same explicit-versus-finalizer
            ' choice for its own resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
