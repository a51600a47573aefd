' Declares the designer-side half of a Windows Forms window: a tab control with one profile page
' and a toolbar of labels, combo boxes, buttons, separators and drop-down menu items. It also
' holds a few state fields for the form's other code. Dispose releases the designer's component
' container before the base form is disposed. Because the controls are declared WithEvents,
' handlers elsewhere in the class can attach to them with Handles clauses.
Namespace EnhProfil
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EnhTab
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if disposing the container throws, so the
        ' form's window handle and child controls are still released.
        Try
            ' Components are released only on explicit disposal, when disposing is True. The
            ' finalizer path passes False and leaves other managed objects alone. The Nothing
            ' check covers a form whose container was never created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, assigning a new control to one moves its Handles-clause
    ''' handlers from the old instance to the new one. Friend access lets other code in the same
    ''' assembly reach the controls directly.
    ''' </summary>
    Friend WithEvents _mainTabs As System.Windows.Forms.TabControl
    Friend WithEvents _profileTab As System.Windows.Forms.TabPage
    Friend WithEvents _enhToolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents _templateLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _separator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _templateCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents _directFetchButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _separator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _refreshButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _lengthLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _directLengthCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents _settingsButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _projectTypeLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _projectTypeCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents _functionLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _functionCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents _separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _goToButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _deleteButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _label7 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _label2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _label8 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _label9 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _label1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _exportButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _label10 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _separator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _menuDropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents _tnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _akrMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _menuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _directDistributionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _deflectionTableMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _agawAccountMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _label11 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _directCoordinateMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _amaxAccountsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _separator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _menuDropDownButton4 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents _autoPlaceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _label12 As System.Windows.Forms.ToolStripLabel

    ''' <summary>
    ''' Holds Integer's default of zero until other code assigns it.
    ''' </summary>
    Dim _currentIndex As Integer
    ''' <summary>
    ''' Each entry is a two-dimensional string array. The list is created empty rather than Nothing,
    ''' so Add and Count work before anything is loaded.
    ''' </summary>
    Dim _loadedTables As New List(Of String(,))
    ''' <summary>
    ''' Starts as Nothing, so any code that reads it must check for Nothing or assign it first.
    ''' </summary>
    Dim _profileList As ListView = Nothing
    ''' <summary>
    ''' Starts as True rather than Boolean's default of False, so it reads True before any other
    ''' code changes it.
    ''' </summary>
    Dim _initialized As Boolean = True
End Class
End Namespace
