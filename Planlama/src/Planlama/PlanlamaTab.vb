' Holds the toolbar controls of a Windows Forms form as WithEvents fields: buttons, a combo box,
' drop-down buttons and menu items. Because they are WithEvents, methods in any part of this
' partial class can bind to their events with Handles clauses.
Namespace Planlama
Partial Public Class PlanlamaTab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public fields are reachable from outside the assembly. Each stays Nothing until assigned.
    ''' Assigning a new control moves any Handles-bound handlers from the old control to the new
    ''' one.
    ''' </summary>
    Public WithEvents ToolHaritaCheckButton As System.Windows.Forms.ToolStripButton
    Public WithEvents TooLComboCoordinat As System.Windows.Forms.ToolStripComboBox
    Public WithEvents ToolButtonHarita As System.Windows.Forms.ToolStripDropDownButton

    ''' <summary>
    ''' Friend menu items are visible only within this assembly. Each field is a separate control
    ''' once assigned, even where names look alike.
    ''' </summary>
    Friend WithEvents DxfMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NcnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KmlMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DxfDrawingExchangeFormatMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NcnNoktaDosyalariToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KmlGoogleEarthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecilenNesnelerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripOlcu As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripAlan As System.Windows.Forms.ToolStripButton
    Friend WithEvents KmzMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripGuzergah As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents GuzergahMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents YanProfilMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OtomatikGuzergahCizMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripEngel As System.Windows.Forms.ToolStripDropDownButton
    ''' <summary>
    ''' Nothing in these declarations groups these buttons or links their checked states.
    ''' </summary>
    Public WithEvents ToolStripStart As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripSome As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripKazik As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripCross As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripFinish As System.Windows.Forms.ToolStripButton
End Class
End Namespace
