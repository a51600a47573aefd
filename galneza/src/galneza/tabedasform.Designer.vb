Namespace galneza
Partial Class tabedasform
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(tabedasform))
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.EdsTabPage = New System.Windows.Forms.TabPage()
        Me.ToolStripEdsMetraj = New System.Windows.Forms.ToolStrip()
        Me.ButtonSixteen = New System.Windows.Forms.ToolStripButton()
        Me.ButtonSeventeen = New System.Windows.Forms.ToolStripButton()
        Me.ButtonTwentyTwo = New System.Windows.Forms.ToolStripButton()
        Me.SeparatorEleven = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonTwentyThree = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripCalc = New System.Windows.Forms.ToolStrip()
        Me.DataButton = New System.Windows.Forms.ToolStripButton()
        Me.SolveButton = New System.Windows.Forms.ToolStripButton()
        Me.LoadFlowButton = New System.Windows.Forms.ToolStripButton()
        Me.LossButton = New System.Windows.Forms.ToolStripButton()
        Me.SeparatorFour = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonSeven = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSetting = New System.Windows.Forms.ToolStrip()
        Me.CheckFacilityStatusButton = New System.Windows.Forms.ToolStripButton()
        Me.SeparatorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonNine = New System.Windows.Forms.ToolStripButton()
        Me.ButtonTen = New System.Windows.Forms.ToolStripButton()
        Me.ErrorButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonOne = New System.Windows.Forms.ToolStripButton()
        Me.ButtonSix = New System.Windows.Forms.ToolStripButton()
        Me.ButtonEleven = New System.Windows.Forms.ToolStripButton()
        Me.SeparatorThree = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonTwelve = New System.Windows.Forms.ToolStripButton()
        Me.ButtonThirteen = New System.Windows.Forms.ToolStripButton()
        Me.ButtonFourteen = New System.Windows.Forms.ToolStripButton()
        Me.SeparatorFive = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonEighteenDropDown = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ClickedPointItrf96Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClickedPointWgs84Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.MenuItemTwelve = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemEleven = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorTen = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonEight = New System.Windows.Forms.ToolStripButton()
        Me.LabelDurum = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripDraw = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ButtonThree = New System.Windows.Forms.ToolStripButton()
        Me.ButtonFive = New System.Windows.Forms.ToolStripButton()
        Me.SeparatorSix = New System.Windows.Forms.ToolStripSeparator()
        Me.FourthDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.DirectNumberingMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VoltageDropMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeçilenNoktaGerilimDüşümüHesabıToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorMenuSix = New System.Windows.Forms.ToolStripSeparator()
        Me.TransformerPowerMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorFour2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SingleLineSchemeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BoxSingleLineDiagramMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorMenuNine = New System.Windows.Forms.ToolStripSeparator()
        Me.OgVoltageDropMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorMenuOne = New System.Windows.Forms.ToolStripSeparator()
        Me.ShortCircuitCalcMenu1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShortCircuitCalcMenu2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShortCircuitCalcExcelMenu1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorMenuSeven = New System.Windows.Forms.ToolStripSeparator()
        Me.ExistingPoleTraverseListMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewPoleTraverseListMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.LightingPoleListMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChannelListMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorMenuTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.DirectCoordinateListMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CoordinateSystemMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Wgs84Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElevationPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CoordinatePointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeaderCoordinatePointsItrfMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorMenuThree = New System.Windows.Forms.ToolStripSeparator()
        Me.VectorDiagramMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorMenuFive = New System.Windows.Forms.ToolStripSeparator()
        Me.UpdateDirectTypesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonFifteen = New System.Windows.Forms.ToolStripButton()
        Me.SeparatorEight = New System.Windows.Forms.ToolStripSeparator()
        Me.ColorizeButton = New System.Windows.Forms.ToolStripButton()
        Me.SeparatorNine = New System.Windows.Forms.ToolStripSeparator()
        Me.MainTabControl.SuspendLayout()
        Me.EdsTabPage.SuspendLayout()
        Me.ToolStripEdsMetraj.SuspendLayout()
        Me.ToolStripCalc.SuspendLayout()
        Me.ToolStripSetting.SuspendLayout()
        Me.ToolStripDraw.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.MainTabControl.Controls.Add(Me.EdsTabPage)
        Me.MainTabControl.Location = New System.Drawing.Point(12, 12)
        Me.MainTabControl.Name = "TabControl1"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(1135, 182)
        Me.MainTabControl.TabIndex = 0
        '
        'TabPage1
        '
        Me.EdsTabPage.BackColor = System.Drawing.Color.Silver
        Me.EdsTabPage.Controls.Add(Me.ToolStripEdsMetraj)
        Me.EdsTabPage.Controls.Add(Me.ToolStripCalc)
        Me.EdsTabPage.Controls.Add(Me.ToolStripSetting)
        Me.EdsTabPage.Controls.Add(Me.ToolStripDraw)
        Me.EdsTabPage.Location = New System.Drawing.Point(4, 22)
        Me.EdsTabPage.Name = "TabPage1"
        Me.EdsTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.EdsTabPage.Size = New System.Drawing.Size(1127, 156)
        Me.EdsTabPage.TabIndex = 1
        Me.EdsTabPage.Text = "Harita Cizimi"
        '
        'ToolStripEdsMetraj
        '
        Me.ToolStripEdsMetraj.AutoSize = False
        Me.ToolStripEdsMetraj.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripEdsMetraj.Enabled = False
        Me.ToolStripEdsMetraj.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonSixteen, Me.ButtonSeventeen, Me.ButtonTwentyTwo, Me.SeparatorEleven, Me.ButtonTwentyThree})
        Me.ToolStripEdsMetraj.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStripEdsMetraj.Location = New System.Drawing.Point(546, 46)
        Me.ToolStripEdsMetraj.Name = "ToolStripEdsMetraj"
        Me.ToolStripEdsMetraj.Size = New System.Drawing.Size(116, 78)
        Me.ToolStripEdsMetraj.TabIndex = 229
        Me.ToolStripEdsMetraj.Text = "ToolStrip1"
        '
        'ToolStripTextBox1
        '
        Me.ButtonSixteen.AutoSize = False
        Me.ButtonSixteen.Image = CType(resources.GetObject("ToolStripTextBox1.Image"), System.Drawing.Image)
        Me.ButtonSixteen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonSixteen.Margin = New System.Windows.Forms.Padding(-79, 24, 0, 2)
        Me.ButtonSixteen.Name = "ToolStripTextBox1"
        Me.ButtonSixteen.Size = New System.Drawing.Size(79, 20)
        Me.ButtonSixteen.Text = "Kmden:"
        '
        'BtnToFromKilometer
        '
        Me.ButtonSeventeen.AutoSize = False
        Me.ButtonSeventeen.Image = CType(resources.GetObject("BtnToFromKilometer.Image"), System.Drawing.Image)
        Me.ButtonSeventeen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonSeventeen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonSeventeen.Margin = New System.Windows.Forms.Padding(-79, 45, 0, 2)
        Me.ButtonSeventeen.Name = "BtnToFromKilometer"
        Me.ButtonSeventeen.Size = New System.Drawing.Size(79, 20)
        Me.ButtonSeventeen.Text = "ToolStripButton3"
        Me.ButtonSeventeen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPlus
        '
        Me.ButtonTwentyTwo.AutoSize = False
        Me.ButtonTwentyTwo.Image = CType(resources.GetObject("btnPlus.Image"), System.Drawing.Image)
        Me.ButtonTwentyTwo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonTwentyTwo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonTwentyTwo.Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.ButtonTwentyTwo.Name = "btnPlus"
        Me.ButtonTwentyTwo.Size = New System.Drawing.Size(50, 65)
        Me.ButtonTwentyTwo.Text = "Updt DB"
        Me.ButtonTwentyTwo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonTwentyTwo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator29
        '
        Me.SeparatorEleven.AutoSize = False
        Me.SeparatorEleven.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SeparatorEleven.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SeparatorEleven.Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.SeparatorEleven.Name = "ToolStripSeparator29"
        Me.SeparatorEleven.Size = New System.Drawing.Size(6, 60)
        '
        'btnKilometer
        '
        Me.ButtonTwentyThree.AutoSize = False
        Me.ButtonTwentyThree.Image = CType(resources.GetObject("btnKilometer.Image"), System.Drawing.Image)
        Me.ButtonTwentyThree.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonTwentyThree.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonTwentyThree.Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.ButtonTwentyThree.Name = "btnKilometer"
        Me.ButtonTwentyThree.Size = New System.Drawing.Size(50, 65)
        Me.ButtonTwentyThree.Text = "Yesil"
        Me.ButtonTwentyThree.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonTwentyThree.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripCalc
        '
        Me.ToolStripCalc.AutoSize = False
        Me.ToolStripCalc.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripCalc.Enabled = False
        Me.ToolStripCalc.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DataButton, Me.SolveButton, Me.LoadFlowButton, Me.LossButton, Me.SeparatorFour, Me.ButtonSeven})
        Me.ToolStripCalc.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStripCalc.Location = New System.Drawing.Point(668, 24)
        Me.ToolStripCalc.Name = "ToolStripCalc"
        Me.ToolStripCalc.Size = New System.Drawing.Size(438, 78)
        Me.ToolStripCalc.TabIndex = 228
        Me.ToolStripCalc.Text = "ToolStrip5"
        Me.ToolStripCalc.Visible = False
        '
        'btnAdd
        '
        Me.DataButton.AutoSize = False
        Me.DataButton.Image = CType(resources.GetObject("btnAdd.Image"), System.Drawing.Image)
        Me.DataButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DataButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DataButton.Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.DataButton.Name = "btnAdd"
        Me.DataButton.Size = New System.Drawing.Size(56, 65)
        Me.DataButton.Text = "Ekle"
        Me.DataButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnDelete
        '
        Me.SolveButton.AutoSize = False
        Me.SolveButton.Enabled = False
        Me.SolveButton.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.SolveButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SolveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SolveButton.Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.SolveButton.Name = "btnDelete"
        Me.SolveButton.Size = New System.Drawing.Size(56, 65)
        Me.SolveButton.Text = "Sil"
        Me.SolveButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnJoin
        '
        Me.LoadFlowButton.AutoSize = False
        Me.LoadFlowButton.Enabled = False
        Me.LoadFlowButton.Image = CType(resources.GetObject("btnJoin.Image"), System.Drawing.Image)
        Me.LoadFlowButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.LoadFlowButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LoadFlowButton.Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.LoadFlowButton.Name = "btnJoin"
        Me.LoadFlowButton.Size = New System.Drawing.Size(56, 65)
        Me.LoadFlowButton.Text = "Birlestir"
        Me.LoadFlowButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnDivide
        '
        Me.LossButton.AutoSize = False
        Me.LossButton.Enabled = False
        Me.LossButton.Image = CType(resources.GetObject("btnDivide.Image"), System.Drawing.Image)
        Me.LossButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.LossButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LossButton.Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.LossButton.Name = "btnDivide"
        Me.LossButton.Size = New System.Drawing.Size(56, 65)
        Me.LossButton.Text = "Bol"
        Me.LossButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator22
        '
        Me.SeparatorFour.AutoSize = False
        Me.SeparatorFour.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SeparatorFour.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SeparatorFour.Margin = New System.Windows.Forms.Padding(5, 10, 0, 0)
        Me.SeparatorFour.Name = "ToolStripSeparator22"
        Me.SeparatorFour.Size = New System.Drawing.Size(6, 60)
        '
        'btnIntersect
        '
        Me.ButtonSeven.AutoSize = False
        Me.ButtonSeven.Image = CType(resources.GetObject("btnIntersect.Image"), System.Drawing.Image)
        Me.ButtonSeven.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonSeven.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonSeven.Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.ButtonSeven.Name = "btnIntersect"
        Me.ButtonSeven.Size = New System.Drawing.Size(56, 65)
        Me.ButtonSeven.Text = "Kes"
        Me.ButtonSeven.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSetting
        '
        Me.ToolStripSetting.AutoSize = False
        Me.ToolStripSetting.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripSetting.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckFacilityStatusButton, Me.SeparatorTwo, Me.ButtonNine, Me.ButtonTen, Me.ErrorButton, Me.ToolStripSeparator7, Me.ButtonOne, Me.ButtonSix, Me.ButtonEleven, Me.SeparatorThree, Me.ButtonTwelve, Me.ButtonThirteen, Me.ButtonFourteen, Me.SeparatorFive, Me.ButtonEighteenDropDown, Me.ToolStripDropDownButton1, Me.SeparatorTen, Me.ButtonEight, Me.LabelDurum})
        Me.ToolStripSetting.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStripSetting.Location = New System.Drawing.Point(18, 8)
        Me.ToolStripSetting.Name = "ToolStripSetting"
        Me.ToolStripSetting.Size = New System.Drawing.Size(511, 78)
        Me.ToolStripSetting.TabIndex = 227
        Me.ToolStripSetting.Text = "ToolStrip5"
        '
        'btnSetProjection
        '
        Me.CheckFacilityStatusButton.AutoSize = False
        Me.CheckFacilityStatusButton.Image = CType(resources.GetObject("btnSetProjection.Image"), System.Drawing.Image)
        Me.CheckFacilityStatusButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CheckFacilityStatusButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CheckFacilityStatusButton.Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.CheckFacilityStatusButton.Name = "btnSetProjection"
        Me.CheckFacilityStatusButton.Size = New System.Drawing.Size(60, 65)
        Me.CheckFacilityStatusButton.Text = "Proj"
        Me.CheckFacilityStatusButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckFacilityStatusButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.SeparatorTwo.AutoSize = False
        Me.SeparatorTwo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SeparatorTwo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SeparatorTwo.Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.SeparatorTwo.Name = "ToolStripSeparator4"
        Me.SeparatorTwo.Size = New System.Drawing.Size(6, 60)
        '
        'btnNewCoordinates
        '
        Me.ButtonNine.Image = CType(resources.GetObject("btnNewCoordinates.Image"), System.Drawing.Image)
        Me.ButtonNine.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonNine.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonNine.Margin = New System.Windows.Forms.Padding(0, 3, 0, 2)
        Me.ButtonNine.Name = "btnNewCoordinates"
        Me.ButtonNine.Size = New System.Drawing.Size(94, 20)
        Me.ButtonNine.Text = "Transform"
        Me.ButtonNine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMoveVertices
        '
        Me.ButtonTen.AutoSize = False
        Me.ButtonTen.Image = CType(resources.GetObject("btnMoveVertices.Image"), System.Drawing.Image)
        Me.ButtonTen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonTen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonTen.Margin = New System.Windows.Forms.Padding(-94, 24, 0, 2)
        Me.ButtonTen.Name = "btnMoveVertices"
        Me.ButtonTen.Size = New System.Drawing.Size(94, 20)
        Me.ButtonTen.Text = "Anchor Points"
        Me.ButtonTen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnGrid
        '
        Me.ErrorButton.AutoSize = False
        Me.ErrorButton.Image = CType(resources.GetObject("btnGrid.Image"), System.Drawing.Image)
        Me.ErrorButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ErrorButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ErrorButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ErrorButton.Margin = New System.Windows.Forms.Padding(-94, 45, 0, 2)
        Me.ErrorButton.Name = "btnGrid"
        Me.ErrorButton.Size = New System.Drawing.Size(94, 20)
        Me.ErrorButton.Text = "Grid"
        Me.ErrorButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator7.AutoSize = False
        Me.ToolStripSeparator7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripSeparator7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ToolStripSeparator7.Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.ToolStripSeparator7.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 60)
        '
        'btnRotate
        '
        Me.ButtonOne.AutoSize = False
        Me.ButtonOne.Image = CType(resources.GetObject("btnRotate.Image"), System.Drawing.Image)
        Me.ButtonOne.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOne.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonOne.ImageTransparentColor = System.Drawing.Color.White
        Me.ButtonOne.Margin = New System.Windows.Forms.Padding(0, 3, 0, 2)
        Me.ButtonOne.Name = "btnRotate"
        Me.ButtonOne.Size = New System.Drawing.Size(100, 20)
        Me.ButtonOne.Text = "Move && Rotate"
        Me.ButtonOne.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnScale
        '
        Me.ButtonSix.AutoSize = False
        Me.ButtonSix.Image = CType(resources.GetObject("btnScale.Image"), System.Drawing.Image)
        Me.ButtonSix.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonSix.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonSix.ImageTransparentColor = System.Drawing.Color.White
        Me.ButtonSix.Margin = New System.Windows.Forms.Padding(-100, 24, 0, 2)
        Me.ButtonSix.Name = "btnScale"
        Me.ButtonSix.Size = New System.Drawing.Size(100, 20)
        Me.ButtonSix.Text = "Scale"
        Me.ButtonSix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripButton6
        '
        Me.ButtonEleven.AutoSize = False
        Me.ButtonEleven.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ButtonEleven.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonEleven.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonEleven.ImageTransparentColor = System.Drawing.Color.White
        Me.ButtonEleven.Margin = New System.Windows.Forms.Padding(-100, 45, 0, 2)
        Me.ButtonEleven.Name = "ToolStripButton6"
        Me.ButtonEleven.Size = New System.Drawing.Size(100, 20)
        Me.ButtonEleven.Text = "Projection"
        Me.ButtonEleven.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator26
        '
        Me.SeparatorThree.AutoSize = False
        Me.SeparatorThree.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SeparatorThree.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SeparatorThree.Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.SeparatorThree.Name = "ToolStripSeparator26"
        Me.SeparatorThree.Size = New System.Drawing.Size(6, 60)
        '
        'btnDxf
        '
        Me.ButtonTwelve.Image = CType(resources.GetObject("btnDxf.Image"), System.Drawing.Image)
        Me.ButtonTwelve.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonTwelve.ImageTransparentColor = System.Drawing.Color.White
        Me.ButtonTwelve.Name = "btnDxf"
        Me.ButtonTwelve.Size = New System.Drawing.Size(76, 20)
        Me.ButtonTwelve.Text = "DXF + BoQ"
        '
        'btnKml
        '
        Me.ButtonThirteen.AutoSize = False
        Me.ButtonThirteen.Image = CType(resources.GetObject("btnKml.Image"), System.Drawing.Image)
        Me.ButtonThirteen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonThirteen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonThirteen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonThirteen.Margin = New System.Windows.Forms.Padding(-76, 24, 0, 2)
        Me.ButtonThirteen.Name = "btnKml"
        Me.ButtonThirteen.Size = New System.Drawing.Size(76, 20)
        Me.ButtonThirteen.Text = "Proximity"
        '
        'btnXml
        '
        Me.ButtonFourteen.AutoSize = False
        Me.ButtonFourteen.Image = Global.App.Drawing.ImageResources.Export
        Me.ButtonFourteen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonFourteen.Margin = New System.Windows.Forms.Padding(-76, 45, 0, 2)
        Me.ButtonFourteen.Name = "btnXml"
        Me.ButtonFourteen.Size = New System.Drawing.Size(76, 20)
        Me.ButtonFourteen.Text = "Excel Table"
        '
        'ToolStripSeparator28
        '
        Me.SeparatorFive.AutoSize = False
        Me.SeparatorFive.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SeparatorFive.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SeparatorFive.Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.SeparatorFive.Name = "ToolStripSeparator28"
        Me.SeparatorFive.Size = New System.Drawing.Size(6, 60)
        '
        'ToolStripDropDownButton1
        '
        Me.ButtonEighteenDropDown.AutoSize = False
        Me.ButtonEighteenDropDown.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClickedPointItrf96Menu, Me.ClickedPointWgs84Menu})
        Me.ButtonEighteenDropDown.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ButtonEighteenDropDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonEighteenDropDown.ImageTransparentColor = System.Drawing.Color.White
        Me.ButtonEighteenDropDown.Name = "ToolStripDropDownButton1"
        Me.ButtonEighteenDropDown.Size = New System.Drawing.Size(75, 20)
        '
        'btnEasypointEdas
        '
        Me.ClickedPointItrf96Menu.Name = "btnEasypointEdas"
        Me.ClickedPointItrf96Menu.Size = New System.Drawing.Size(195, 22)
        Me.ClickedPointItrf96Menu.Text = "Easypoint EDAS"
        '
        'btnAllTableEDAS
        '
        Me.ClickedPointWgs84Menu.Name = "btnAllTableEDAS"
        Me.ClickedPointWgs84Menu.Size = New System.Drawing.Size(195, 22)
        Me.ClickedPointWgs84Menu.Text = "All Table EDAS"
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton1.AutoSize = False
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemTwelve, Me.MenuItemEleven})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton2.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripDropDownButton1.Margin = New System.Windows.Forms.Padding(-75, 25, 0, 2)
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton2"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(75, 20)
        '
        'btnRastgele
        '
        Me.MenuItemTwelve.Name = "btnRastgele"
        Me.MenuItemTwelve.Size = New System.Drawing.Size(202, 22)
        Me.MenuItemTwelve.Text = "Rastgele"
        '
        'btnDestekQuery
        '
        Me.MenuItemEleven.Name = "btnDestekQuery"
        Me.MenuItemEleven.Size = New System.Drawing.Size(202, 22)
        Me.MenuItemEleven.Text = "Destek Query"
        '
        'ToolStripSeparator30
        '
        Me.SeparatorTen.AutoSize = False
        Me.SeparatorTen.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SeparatorTen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SeparatorTen.Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.SeparatorTen.Name = "ToolStripSeparator30"
        Me.SeparatorTen.Size = New System.Drawing.Size(6, 60)
        '
        'btnSearching
        '
        Me.ButtonEight.AutoSize = False
        Me.ButtonEight.Image = CType(resources.GetObject("btnSearching.Image"), System.Drawing.Image)
        Me.ButtonEight.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonEight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonEight.Name = "btnSearching"
        Me.ButtonEight.Size = New System.Drawing.Size(50, 65)
        Me.ButtonEight.Text = "Find!"
        Me.ButtonEight.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'LabelDurum
        '
        Me.LabelDurum.Name = "LabelDurum"
        Me.LabelDurum.Size = New System.Drawing.Size(100, 15)
        '
        'ToolStripDraw
        '
        Me.ToolStripDraw.AutoSize = False
        Me.ToolStripDraw.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripDraw.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton2, Me.ButtonThree, Me.ButtonFive, Me.SeparatorSix, Me.FourthDropDownButton, Me.SeparatorOne, Me.ButtonFifteen, Me.SeparatorEight, Me.ColorizeButton, Me.SeparatorNine})
        Me.ToolStripDraw.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStripDraw.Location = New System.Drawing.Point(618, 8)
        Me.ToolStripDraw.Name = "ToolStripDraw"
        Me.ToolStripDraw.Size = New System.Drawing.Size(288, 78)
        Me.ToolStripDraw.TabIndex = 0
        Me.ToolStripDraw.Text = "ToolStrip1"
        '
        'btnPoint
        '
        Me.ToolStripButton2.AutoSize = False
        Me.ToolStripButton2.Image = CType(resources.GetObject("btnPoint.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
        Me.ToolStripButton2.Name = "btnPoint"
        Me.ToolStripButton2.Size = New System.Drawing.Size(79, 20)
        Me.ToolStripButton2.Text = "Catch"
        '
        'btnLine
        '
        Me.ButtonThree.AutoSize = False
        Me.ButtonThree.Image = CType(resources.GetObject("btnLine.Image"), System.Drawing.Image)
        Me.ButtonThree.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonThree.ImageTransparentColor = System.Drawing.Color.White
        Me.ButtonThree.Margin = New System.Windows.Forms.Padding(-79, 24, 0, 2)
        Me.ButtonThree.Name = "btnLine"
        Me.ButtonThree.Size = New System.Drawing.Size(79, 20)
        Me.ButtonThree.Text = "Draw Line"
        '
        'btnSelect
        '
        Me.ButtonFive.AutoSize = False
        Me.ButtonFive.Enabled = False
        Me.ButtonFive.Image = CType(resources.GetObject("btnSelect.Image"), System.Drawing.Image)
        Me.ButtonFive.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonFive.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonFive.Margin = New System.Windows.Forms.Padding(-79, 45, 0, 2)
        Me.ButtonFive.Name = "btnSelect"
        Me.ButtonFive.Size = New System.Drawing.Size(79, 20)
        Me.ButtonFive.Text = "ToolStripButton3"
        Me.ButtonFive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonFive.Visible = False
        '
        'ToolStripSeparator6
        '
        Me.SeparatorSix.AutoSize = False
        Me.SeparatorSix.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SeparatorSix.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SeparatorSix.Margin = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.SeparatorSix.Name = "ToolStripSeparator6"
        Me.SeparatorSix.Size = New System.Drawing.Size(6, 60)
        '
        'ToolStripDropDownButton4
        '
        Me.FourthDropDownButton.AutoSize = False
        Me.FourthDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DirectNumberingMenuItem, Me.VoltageDropMenuItem, Me.SeçilenNoktaGerilimDüşümüHesabıToolStripMenuItem, Me.SeparatorMenuSix, Me.TransformerPowerMenuItem, Me.SeparatorFour2, Me.SingleLineSchemeMenuItem, Me.BoxSingleLineDiagramMenu, Me.SeparatorMenuNine, Me.OgVoltageDropMenuItem, Me.SeparatorMenuOne, Me.ShortCircuitCalcMenu1, Me.SeparatorMenuSeven, Me.ExistingPoleTraverseListMenu, Me.NewPoleTraverseListMenu, Me.LightingPoleListMenu, Me.ChannelListMenu, Me.SeparatorMenuTwo, Me.DirectCoordinateListMenuItem, Me.SeparatorMenuThree, Me.VectorDiagramMenuItem, Me.SeparatorMenuFive, Me.UpdateDirectTypesMenuItem})
        Me.FourthDropDownButton.Image = CType(resources.GetObject("ToolStripDropDownButton4.Image"), System.Drawing.Image)
        Me.FourthDropDownButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FourthDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FourthDropDownButton.Name = "ToolStripDropDownButton4"
        Me.FourthDropDownButton.Size = New System.Drawing.Size(60, 65)
        Me.FourthDropDownButton.Text = "Shp Layer"
        Me.FourthDropDownButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.FourthDropDownButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripMenuItem7
        '
        Me.DirectNumberingMenuItem.Name = "ToolStripMenuItem7"
        Me.DirectNumberingMenuItem.Size = New System.Drawing.Size(354, 22)
        Me.DirectNumberingMenuItem.Text = "Add Shp File"
        '
        'ToolStripMenuItem8
        '
        Me.VoltageDropMenuItem.Name = "ToolStripMenuItem8"
        Me.VoltageDropMenuItem.Size = New System.Drawing.Size(354, 22)
        Me.VoltageDropMenuItem.Text = "Export Shp file with Differences"
        '
        'ToolStripMenuItem12
        '
        Me.SeçilenNoktaGerilimDüşümüHesabıToolStripMenuItem.Name = "ToolStripMenuItem12"
        Me.SeçilenNoktaGerilimDüşümüHesabıToolStripMenuItem.Size = New System.Drawing.Size(354, 22)
        Me.SeçilenNoktaGerilimDüşümüHesabıToolStripMenuItem.Text = "Intersect with Boq"
        '
        'ToolStripSeparator23
        '
        Me.SeparatorMenuSix.Name = "ToolStripSeparator23"
        Me.SeparatorMenuSix.Size = New System.Drawing.Size(351, 6)
        '
        'ToolStripMenuItem3
        '
        Me.TransformerPowerMenuItem.Name = "ToolStripMenuItem3"
        Me.TransformerPowerMenuItem.Size = New System.Drawing.Size(354, 22)
        Me.TransformerPowerMenuItem.Text = "Visible"
        '
        'ToolStripSeparator25
        '
        Me.SeparatorFour2.Name = "ToolStripSeparator25"
        Me.SeparatorFour2.Size = New System.Drawing.Size(351, 6)
        '
        'ToolStripMenuItem17
        '
        Me.SingleLineSchemeMenuItem.Name = "ToolStripMenuItem17"
        Me.SingleLineSchemeMenuItem.Size = New System.Drawing.Size(354, 22)
        Me.SingleLineSchemeMenuItem.Text = "Create Excel File"
        '
        'ToolStripMenuItem6
        '
        Me.BoxSingleLineDiagramMenu.Name = "ToolStripMenuItem6"
        Me.BoxSingleLineDiagramMenu.Size = New System.Drawing.Size(354, 22)
        Me.BoxSingleLineDiagramMenu.Text = "Update Table from Shp"
        '
        'toolstripMenuGCP10
        '
        Me.SeparatorMenuNine.Name = "toolstripMenuGCP10"
        Me.SeparatorMenuNine.Size = New System.Drawing.Size(351, 6)
        '
        'ToolStripMenuItem15
        '
        Me.OgVoltageDropMenuItem.Name = "ToolStripMenuItem15"
        Me.OgVoltageDropMenuItem.Size = New System.Drawing.Size(354, 22)
        Me.OgVoltageDropMenuItem.Text = "Update Eds Format Independet"
        '
        'ToolStripSeparator7
        '
        Me.SeparatorMenuOne.Name = "ToolStripSeparator7"
        Me.SeparatorMenuOne.Size = New System.Drawing.Size(351, 6)
        '
        'ToolStripMenuItem5
        '
        Me.ShortCircuitCalcMenu1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShortCircuitCalcMenu2, Me.ShortCircuitCalcExcelMenu1})
        Me.ShortCircuitCalcMenu1.Name = "ToolStripMenuItem5"
        Me.ShortCircuitCalcMenu1.Size = New System.Drawing.Size(354, 22)
        Me.ShortCircuitCalcMenu1.Text = "Active Point Layer"
        '
        'ToolStripMenuItem13
        '
        Me.ShortCircuitCalcMenu2.Name = "ToolStripMenuItem13"
        Me.ShortCircuitCalcMenu2.Size = New System.Drawing.Size(205, 22)
        Me.ShortCircuitCalcMenu2.Text = "Active"
        '
        'ToolStripMenuItem20
        '
        Me.ShortCircuitCalcExcelMenu1.Name = "ToolStripMenuItem20"
        Me.ShortCircuitCalcExcelMenu1.Size = New System.Drawing.Size(205, 22)
        Me.ShortCircuitCalcExcelMenu1.Text = "No Active"
        '
        'ToolStripMenuItem18
        '
        Me.SeparatorMenuSeven.Name = "ToolStripMenuItem18"
        Me.SeparatorMenuSeven.Size = New System.Drawing.Size(351, 6)
        '
        'ToolStripMenuItem19
        '
        Me.ExistingPoleTraverseListMenu.Name = "ToolStripMenuItem19"
        Me.ExistingPoleTraverseListMenu.Size = New System.Drawing.Size(354, 22)
        Me.ExistingPoleTraverseListMenu.Text = "Move Updated Metraj to Sql"
        '
        'ToolStripMenuItem1
        '
        Me.NewPoleTraverseListMenu.Name = "ToolStripMenuItem1"
        Me.NewPoleTraverseListMenu.Size = New System.Drawing.Size(354, 22)
        Me.NewPoleTraverseListMenu.Text = "Draw Sql"
        '
        'ToolStripMenuItem4
        '
        Me.LightingPoleListMenu.Name = "ToolStripMenuItem4"
        Me.LightingPoleListMenu.Size = New System.Drawing.Size(354, 22)
        Me.LightingPoleListMenu.Text = "Only Update DB"
        '
        'ToolStripMenuItem10
        '
        Me.ChannelListMenu.Name = "ToolStripMenuItem10"
        Me.ChannelListMenu.Size = New System.Drawing.Size(354, 22)
        Me.ChannelListMenu.Text = "List"
        '
        'toolstripMenuImportSearch8
        '
        Me.SeparatorMenuTwo.Name = "toolstripMenuImportSearch8"
        Me.SeparatorMenuTwo.Size = New System.Drawing.Size(351, 6)
        '
        'ToolStripMenuItem11
        '
        Me.DirectCoordinateListMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CoordinateSystemMenuItem, Me.Wgs84Menu, Me.ElevationPointsMenu, Me.CoordinatePointsMenu, Me.LeaderCoordinatePointsItrfMenu})
        Me.DirectCoordinateListMenuItem.Name = "ToolStripMenuItem11"
        Me.DirectCoordinateListMenuItem.Size = New System.Drawing.Size(354, 22)
        Me.DirectCoordinateListMenuItem.Text = "Add  from Aplication"
        '
        'ToolStripMenuItem14
        '
        Me.CoordinateSystemMenuItem.Name = "ToolStripMenuItem14"
        Me.CoordinateSystemMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.CoordinateSystemMenuItem.Text = "Reel"
        '
        'ToolStripMenuItem9
        '
        Me.Wgs84Menu.Name = "ToolStripMenuItem9"
        Me.Wgs84Menu.Size = New System.Drawing.Size(268, 22)
        Me.Wgs84Menu.Text = "Sheft"
        '
        'ToolStripMenuItem21
        '
        Me.ElevationPointsMenu.Name = "ToolStripMenuItem21"
        Me.ElevationPointsMenu.Size = New System.Drawing.Size(268, 22)
        Me.ElevationPointsMenu.Text = "ToolStripMenuItem21"
        '
        'ToolStripMenuItem22
        '
        Me.CoordinatePointsMenu.Name = "ToolStripMenuItem22"
        Me.CoordinatePointsMenu.Size = New System.Drawing.Size(268, 22)
        Me.CoordinatePointsMenu.Text = "ToolStripMenuItem22"
        '
        'ToolStripMenuItem23
        '
        Me.LeaderCoordinatePointsItrfMenu.Name = "ToolStripMenuItem23"
        Me.LeaderCoordinatePointsItrfMenu.Size = New System.Drawing.Size(268, 22)
        Me.LeaderCoordinatePointsItrfMenu.Text = "ToolStripMenuItem23"
        '
        'ToolStripSeparator31
        '
        Me.SeparatorMenuThree.Name = "ToolStripSeparator31"
        Me.SeparatorMenuThree.Size = New System.Drawing.Size(351, 6)
        '
        'ToolStripMenuItem16
        '
        Me.VectorDiagramMenuItem.Name = "ToolStripMenuItem16"
        Me.VectorDiagramMenuItem.Size = New System.Drawing.Size(354, 22)
        Me.VectorDiagramMenuItem.Text = "create siteid"
        '
        'ToolStripSeparator32
        '
        Me.SeparatorMenuFive.Name = "ToolStripSeparator32"
        Me.SeparatorMenuFive.Size = New System.Drawing.Size(351, 6)
        '
        'ToolStripMenuItem2
        '
        Me.UpdateDirectTypesMenuItem.Name = "ToolStripMenuItem2"
        Me.UpdateDirectTypesMenuItem.Size = New System.Drawing.Size(354, 22)
        Me.UpdateDirectTypesMenuItem.Text = "Measure Connected Points"
        '
        'ToolStripSeparator3
        '
        Me.SeparatorOne.AutoSize = False
        Me.SeparatorOne.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SeparatorOne.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SeparatorOne.Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.SeparatorOne.Name = "ToolStripSeparator3"
        Me.SeparatorOne.Size = New System.Drawing.Size(6, 60)
        '
        'btnOperator
        '
        Me.ButtonFifteen.AutoSize = False
        Me.ButtonFifteen.Image = CType(resources.GetObject("btnOperator.Image"), System.Drawing.Image)
        Me.ButtonFifteen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonFifteen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonFifteen.Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.ButtonFifteen.Name = "btnOperator"
        Me.ButtonFifteen.Size = New System.Drawing.Size(50, 65)
        Me.ButtonFifteen.Text = "ToolStripButton1"
        Me.ButtonFifteen.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonFifteen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator9
        '
        Me.SeparatorEight.AutoSize = False
        Me.SeparatorEight.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SeparatorEight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SeparatorEight.Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.SeparatorEight.Name = "ToolStripSeparator9"
        Me.SeparatorEight.Size = New System.Drawing.Size(6, 60)
        '
        'btnDuzenle
        '
        Me.ColorizeButton.AutoSize = False
        Me.ColorizeButton.Image = CType(resources.GetObject("btnDuzenle.Image"), System.Drawing.Image)
        Me.ColorizeButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ColorizeButton.ImageTransparentColor = System.Drawing.Color.White
        Me.ColorizeButton.Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.ColorizeButton.Name = "btnDuzenle"
        Me.ColorizeButton.Size = New System.Drawing.Size(60, 65)
        Me.ColorizeButton.Text = "Profile"
        Me.ColorizeButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ColorizeButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.SeparatorNine.AutoSize = False
        Me.SeparatorNine.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SeparatorNine.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SeparatorNine.Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.SeparatorNine.Name = "ToolStripSeparator1"
        Me.SeparatorNine.Size = New System.Drawing.Size(6, 60)
        '
        'tabedasform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1148, 226)
        Me.Controls.Add(Me.MainTabControl)
        Me.Name = "tabedasform"
        Me.Text = "tabedasform"
        Me.MainTabControl.ResumeLayout(False)
        Me.EdsTabPage.ResumeLayout(False)
        Me.ToolStripEdsMetraj.ResumeLayout(False)
        Me.ToolStripEdsMetraj.PerformLayout()
        Me.ToolStripCalc.ResumeLayout(False)
        Me.ToolStripCalc.PerformLayout()
        Me.ToolStripSetting.ResumeLayout(False)
        Me.ToolStripSetting.PerformLayout()
        Me.ToolStripDraw.ResumeLayout(False)
        Me.ToolStripDraw.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
