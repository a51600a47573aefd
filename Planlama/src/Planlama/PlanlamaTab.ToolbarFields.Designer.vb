Namespace Planlama
Partial Class PlanlamaTab
    Inherits System.Windows.Forms.Form

    Friend WithEvents DropDownButton4 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ChannelButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DropDownButton1 As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripButtonKm As System.Windows.Forms.ToolStripButton
    Friend WithEvents MergeSelectedRoutesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMetraj As System.Windows.Forms.ToolStripDropDownButton
    Public WithEvents ToolStripButton21 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FoldersMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Button6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Separator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExternalReferenceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripButtonIletken As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents Separator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DirectConductorSettingMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColladaModelMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AutoPointMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Separator17 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents BuildingDropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripGuzergahLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SelectedAreaMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedObjectsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator64 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SearchOnMapMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator86 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem43 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem44 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator88 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HideRouteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PointMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BuildingMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Im38033kvMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Im15433kvMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Im33158kvMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Im33105kvMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Im3363kvMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Im15863kvMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransformerDropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents Tr3304kvMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tr15804kvMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProtectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator94 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator124 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Button1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents PointCloudMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Wgs84PointMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DxfMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NcnNoktaMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
