Namespace galneza
Partial Class tabedasform
    Inherits System.Windows.Forms.Form

    Friend WithEvents MainTabControl As TabControl
    Friend WithEvents EdsTabPage As TabPage
    Friend WithEvents CheckFacilityStatusButton As ToolStripButton
    Friend WithEvents SolveButton As ToolStripButton
    Public WithEvents ToolStripDraw As ToolStrip
    Public WithEvents ToolStripSetting As ToolStrip
    Public WithEvents ToolStripCalc As ToolStrip
    Friend WithEvents SeparatorTwo As ToolStripSeparator
    Friend WithEvents DataButton As ToolStripButton
    Friend WithEvents LoadFlowButton As ToolStripButton
    Friend WithEvents LossButton As ToolStripButton
    Friend WithEvents SeparatorFour As ToolStripSeparator
    Friend WithEvents ButtonSeven As ToolStripButton
    Friend WithEvents ToolStripButton2 As ToolStripButton
    Friend WithEvents ButtonThree As ToolStripButton
    Friend WithEvents ButtonFive As ToolStripButton
    Friend WithEvents SeparatorOne As ToolStripSeparator
    Friend WithEvents ButtonNine As ToolStripButton
    Friend WithEvents ButtonTen As ToolStripButton
    Friend WithEvents ErrorButton As ToolStripButton
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ButtonEight As ToolStripButton
    Public WithEvents ToolStripEdsMetraj As ToolStrip
    Friend WithEvents ButtonSixteen As ToolStripButton
    Friend WithEvents ButtonSeventeen As ToolStripButton
    Friend WithEvents ButtonTwentyTwo As ToolStripButton
    Friend WithEvents SeparatorEleven As ToolStripSeparator
    Friend WithEvents ButtonTwentyThree As ToolStripButton
    Friend WithEvents FourthDropDownButton As ToolStripDropDownButton
    Friend WithEvents TransformerPowerMenuItem As ToolStripMenuItem
    Friend WithEvents DirectNumberingMenuItem As ToolStripMenuItem
    Friend WithEvents VoltageDropMenuItem As ToolStripMenuItem
    Friend WithEvents SeparatorMenuOne As ToolStripSeparator
    Friend WithEvents SeparatorMenuTwo As ToolStripSeparator
    Friend WithEvents DirectCoordinateListMenuItem As ToolStripMenuItem
    Friend WithEvents SeparatorMenuThree As ToolStripSeparator
    Friend WithEvents VectorDiagramMenuItem As ToolStripMenuItem
    Friend WithEvents SeparatorMenuFive As ToolStripSeparator
    Friend WithEvents UpdateDirectTypesMenuItem As ToolStripMenuItem
    Friend WithEvents SeparatorSix As ToolStripSeparator
    Friend WithEvents OgVoltageDropMenuItem As ToolStripMenuItem
    Friend WithEvents SeparatorMenuSix As ToolStripSeparator
    Friend WithEvents SeparatorMenuSeven As ToolStripSeparator
    Friend WithEvents SingleLineSchemeMenuItem As ToolStripMenuItem
    Friend WithEvents SeparatorMenuNine As ToolStripSeparator
    Friend WithEvents ButtonOne As ToolStripButton
    Friend WithEvents LabelDurum As ToolStripLabel
End Class
End Namespace
