' A Windows Forms dialog whose controls, grouped into tabs and group boxes, take text, combo,
' check and radio input about a single item, plus a public field through which a caller can hand
' the form an ObjLib.BlockInsert. The constructor builds the form through InitializeComponent, and
' Dispose releases the private component container before handing off to the base form.
Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DirekProperty
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents, so methods with Handles clauses on these fields receive
    ''' their events; assigning a different control to one of these fields detaches those handlers
    ''' from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents DirekMainTabs As System.Windows.Forms.TabControl
    Friend WithEvents DirekNoBox As System.Windows.Forms.TextBox
    Friend WithEvents HeightCombo As System.Windows.Forms.ComboBox
    Friend WithEvents DirekOwnershipCombo As System.Windows.Forms.ComboBox
    Friend WithEvents JetTraversCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PotansCheck As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents DirekArresterCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SectionalizerCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents FacilityLabel As System.Windows.Forms.Label
    Friend WithEvents GeneralGroup As System.Windows.Forms.GroupBox
    Friend WithEvents IdBox As System.Windows.Forms.TextBox
    Friend WithEvents ArresterGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CableClearanceBox As System.Windows.Forms.TextBox
    Friend WithEvents CableClearanceGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SkBox As System.Windows.Forms.TextBox
    Friend WithEvents CageCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaltTab As System.Windows.Forms.TabPage
    Friend WithEvents MufHorizontalRadio As System.Windows.Forms.RadioButton
    Friend WithEvents MufVerticalRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ArmatureAngleGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ArmatureAngleCombo As System.Windows.Forms.ComboBox
    Friend WithEvents BracketAngleCombo As System.Windows.Forms.ComboBox
    Friend WithEvents BracketCheck As System.Windows.Forms.CheckBox
    Friend WithEvents TeiasCombo As System.Windows.Forms.ComboBox
    Friend WithEvents KofrePowerBox As System.Windows.Forms.TextBox
    Friend WithEvents OutputCablesPanel As System.Windows.Forms.Panel
    Friend WithEvents PanoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents PanoBulkPowerBox As System.Windows.Forms.TextBox
    Friend WithEvents PanoDiversityBox As System.Windows.Forms.TextBox
    Friend WithEvents PanoExistingPowerBox As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Public so that code outside the form can set or read the chosen block insert; as a reference
    ''' field it holds Nothing until something assigns it.
    ''' </summary>
    Public SecilenSembol As ObjLib.BlockInsert

    ''' <summary>
    ''' Creating the form runs InitializeComponent before anything else in the constructor.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even when releasing the component container
        ' throws.
        Try
            ' The container is released only when disposing is True, and the Nothing check covers
            ' a form whose container was never created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' The base form then disposes itself, receiving the same disposing flag so it can tell
            ' which kind of cleanup applies.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
