Namespace Planlama
Partial Class DirekProperty
    Inherits System.Windows.Forms.Form

    Friend WithEvents TraversTab As System.Windows.Forms.TabPage
    Friend WithEvents DirekTab As System.Windows.Forms.TabPage
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents DirekNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AutoTipCheck As System.Windows.Forms.CheckBox
    Friend WithEvents DirekKindCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FacilityCombo As System.Windows.Forms.ComboBox
    Friend WithEvents LengthCombo As System.Windows.Forms.ComboBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents DirekTipCombo As System.Windows.Forms.ComboBox
    Friend WithEvents OwnershipCombo As System.Windows.Forms.ComboBox
    Friend WithEvents DirekTypeGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TraversPresentCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PotansPresentCheck As System.Windows.Forms.CheckBox
    Friend WithEvents FacilityStatusGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TrafoTab As System.Windows.Forms.TabPage
    Friend WithEvents TrafoWindingLabel As System.Windows.Forms.Label
    Friend WithEvents TrafoWindingTypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TrafoPowerCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TrafoPowerLabel As System.Windows.Forms.Label
    Friend WithEvents PowerFactorLabel As System.Windows.Forms.Label
    Friend WithEvents PowerFactorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PotentialLoadLabel As System.Windows.Forms.Label
    Friend WithEvents PotentialLoadTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ConnectedLoadTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ConnectedLoadLabel As System.Windows.Forms.Label
    Friend WithEvents PotentialLoadUnitLabel As System.Windows.Forms.Label
    Friend WithEvents ConnectionGroupCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ConnectionGroupLabel As System.Windows.Forms.Label
    Friend WithEvents LoadGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TechnicalGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TraversLabel As System.Windows.Forms.Label
    Friend WithEvents TraversListView As System.Windows.Forms.ListView
    Friend WithEvents TraversColumn4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TraversColumn5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TraversColumn6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents StatusCodeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents StopperCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents PotansGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SectionalizerPresentCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SectionalizerGroup As System.Windows.Forms.GroupBox
    Friend WithEvents MaterialColumn1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MaterialLabel As System.Windows.Forms.Label
    Friend WithEvents MaterialCategoryCombo As System.Windows.Forms.ComboBox
    Friend WithEvents MaterialColumn2 As System.Windows.Forms.ColumnHeader
End Class
End Namespace
