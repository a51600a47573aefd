Namespace Planlama
Partial Class DirekProperty
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SilToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabSalt As System.Windows.Forms.TabPage
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ComboBox23 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox24 As System.Windows.Forms.ComboBox
    Friend WithEvents TextTrafoDiversite As System.Windows.Forms.ComboBox
    Friend WithEvents GroupMuf As System.Windows.Forms.GroupBox
    Friend WithEvents CheckMuf As System.Windows.Forms.CheckBox
    Friend WithEvents RadioMufYatay As System.Windows.Forms.RadioButton
    Friend WithEvents RadioMufDikey As System.Windows.Forms.RadioButton
    Friend WithEvents ComboSisTipi As System.Windows.Forms.ComboBox
    Friend WithEvents ComboizolatMalzSol As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ComboPotansIlaveYuk As System.Windows.Forms.ComboBox
    Friend WithEvents GroupArmaturAci As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboArmaturAci As System.Windows.Forms.ComboBox
    Friend WithEvents ComboKonsolAci As System.Windows.Forms.ComboBox
    Friend WithEvents CheckKonsol As System.Windows.Forms.CheckBox
    Friend WithEvents CheckOgKonsol As System.Windows.Forms.CheckBox
    Friend WithEvents LabelTeias As System.Windows.Forms.Label
    Friend WithEvents TextTeias As System.Windows.Forms.ComboBox
    Friend WithEvents TextTrafoUr As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Combobox22 As System.Windows.Forms.Label
    Friend WithEvents KofreLabelGuc As System.Windows.Forms.Label
    Friend WithEvents KofreTextGuc As System.Windows.Forms.TextBox
    Friend WithEvents KesitKofreLabel As System.Windows.Forms.Label
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents KofreKesitLabel As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PanelCikisKablolari As System.Windows.Forms.Panel
    Friend WithEvents ComboCikisSayisi As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckSokakCikisi As System.Windows.Forms.CheckBox
    Friend WithEvents PicturePano As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GroupPanoTopluGuc As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextPanoTopluGuc As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextPanoDiversite As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextPanoMevcutGuc As System.Windows.Forms.TextBox
End Class
End Namespace
