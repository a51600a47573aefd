Namespace Planlama
Partial Class PlanlamaTab
    Inherits System.Windows.Forms.Form

    Friend WithEvents KatmanlariListeleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IletkenKesitGosterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DirekNoGosterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuzergahKotGuncelleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripComboDatum As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SecilenIletkeniEtiketleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecilenDirekEtiketleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
