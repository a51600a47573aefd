Namespace Planlama
Partial Class PlanlamaTab
    Inherits System.Windows.Forms.Form

    Friend WithEvents _dropDownButton4 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents _isletmeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _korumaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _channelButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _dropDownButton1 As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripButtonKm As System.Windows.Forms.ToolStripButton
    Friend WithEvents _mergeSelectedRoutesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _guzergahGizleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMetraj As System.Windows.Forms.ToolStripDropDownButton
    Public WithEvents ToolStripButton21 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _foldersMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _label4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _comboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents _button6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _separator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _externalReferenceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripButtonIletken As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents _separator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _directConductorSettingMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _noktaBulutuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _colladaModelMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _autoPointMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _separator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _noktaEkleWgs84ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _seciliAlanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _buildingDropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents _binaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _im38033KvToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _im33158KvToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _im33105KvToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _im3363KvToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _im15863KvToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolStripButtonTr As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents _tr3304KvToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _tr10504KvMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
