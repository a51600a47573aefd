Namespace Planlama
Partial Class DirekProperty
    Inherits System.Windows.Forms.Form

    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupMulkiyet As System.Windows.Forms.GroupBox
    Friend WithEvents LabelAdet As System.Windows.Forms.Label
    Friend WithEvents ComboMalzAdet As System.Windows.Forms.ComboBox
    Friend WithEvents ComboMalzTesisDurumu As System.Windows.Forms.ComboBox
    Friend WithEvents LabelTesis As System.Windows.Forms.Label
    Friend WithEvents GroupBoxAgTravers As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxGenel As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Comboimalyili As System.Windows.Forms.ComboBox
    Friend WithEvents ComboTrafoCinsi As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ComboTrafoGerilim As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextTrafoUk As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonResetCommand As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBoxBuzYukuBolge As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxBuzYukuBolge As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxID As System.Windows.Forms.TextBox
    Friend WithEvents GroupNot As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonTemplateDirek As System.Windows.Forms.Button
    Friend WithEvents ButtonTemplate As System.Windows.Forms.Button
    Friend WithEvents GroupIzolatorTertibi As System.Windows.Forms.GroupBox
    Friend WithEvents ComboIzolatorTertipSol As System.Windows.Forms.ComboBox
    Friend WithEvents CheckAgHatDurdurucu As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxDurdurucu As System.Windows.Forms.GroupBox
    Friend WithEvents ComboPotansBoyu As System.Windows.Forms.ComboBox
    Friend WithEvents ComboSeksiyonerBoyu As System.Windows.Forms.ComboBox
    Friend WithEvents TextKabloPayi As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxKabloPayi As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckAciOrtay As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabelSK As System.Windows.Forms.Label
    Friend WithEvents TextBoxSK As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxTrafoPk As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboTrafoGerilim2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckKafes As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents KopyalaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents YapistirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
