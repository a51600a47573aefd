Namespace galneza
Partial Class tabedasform
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(tabedasform))
        Me.SetTabControl(New System.Windows.Forms.TabControl())
        Me.SetTabEds(New System.Windows.Forms.TabPage())
        Me.ToolStripEdsMetraj = New System.Windows.Forms.ToolStrip()
        Me.SetButton16(New System.Windows.Forms.ToolStripButton())
        Me.SetButton17(New System.Windows.Forms.ToolStripButton())
        Me.SetButton22(New System.Windows.Forms.ToolStripButton())
        Me.SetSeparator11(New System.Windows.Forms.ToolStripSeparator())
        Me.SetButton23(New System.Windows.Forms.ToolStripButton())
        Me.ToolStripCalc = New System.Windows.Forms.ToolStrip()
        Me.SetDataButton(New System.Windows.Forms.ToolStripButton())
        Me.SetSolveButton(New System.Windows.Forms.ToolStripButton())
        Me.SetLoadFlowButton(New System.Windows.Forms.ToolStripButton())
        Me.SetLossButton(New System.Windows.Forms.ToolStripButton())
        Me.SetSeparator4(New System.Windows.Forms.ToolStripSeparator())
        Me.SetButton7(New System.Windows.Forms.ToolStripButton())
        Me.ToolStripSetting = New System.Windows.Forms.ToolStrip()
        Me.SetCheckStatusButton(New System.Windows.Forms.ToolStripButton())
        Me.SetSeparator2(New System.Windows.Forms.ToolStripSeparator())
        Me.SetButton9(New System.Windows.Forms.ToolStripButton())
        Me.SetButton10(New System.Windows.Forms.ToolStripButton())
        Me.SetErrorButton(New System.Windows.Forms.ToolStripButton())
        Me.SetSeparator7(New System.Windows.Forms.ToolStripSeparator())
        Me.SetToolbarButton1(New System.Windows.Forms.ToolStripButton())
        Me.SetToolbarButton6(New System.Windows.Forms.ToolStripButton())
        Me.SetToolbarButton11(New System.Windows.Forms.ToolStripButton())
        Me.SetToolbarSeparator3(New System.Windows.Forms.ToolStripSeparator())
        Me.SetToolbarButton12(New System.Windows.Forms.ToolStripButton())
        Me.SetToolbarButton13(New System.Windows.Forms.ToolStripButton())
        Me.SetToolbarButton14(New System.Windows.Forms.ToolStripButton())
        Me.SetToolbarSeparator5(New System.Windows.Forms.ToolStripSeparator())
        Me.SetToolbarDropDownButton18(New System.Windows.Forms.ToolStripDropDownButton())
        Me.SetClickedPointItrf96Menu(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetClickedPointWgs84Menu(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetToolbarDropDownButton1(New System.Windows.Forms.ToolStripDropDownButton())
        Me.SetToolbarMenuItem12(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetToolbarMenuItem11(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetToolbarSeparator10(New System.Windows.Forms.ToolStripSeparator())
        Me.SetButton8(New System.Windows.Forms.ToolStripButton())
        Me.ToolStripDraw = New System.Windows.Forms.ToolStrip()
        Me.SetButton2(New System.Windows.Forms.ToolStripButton())
        Me.SetButton3(New System.Windows.Forms.ToolStripButton())
        Me.SetButton5(New System.Windows.Forms.ToolStripButton())
        Me.SetSeparator6(New System.Windows.Forms.ToolStripSeparator())
        Me.SetDropDownButton(New System.Windows.Forms.ToolStripDropDownButton())
        Me.SetRadialNumberingMenuItem(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetVoltageDropMenuItem(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetSelectedPointVoltageDropMenu(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetMenuSeparator6(New System.Windows.Forms.ToolStripSeparator())
        Me.SetTrafoPowerMenuItem(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetToolbarMenuSeparator4(New System.Windows.Forms.ToolStripSeparator())
        Me.SetSingleLineSchemeMenuItem(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetBoxSingleLineDiagramMenu(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetMenuSeparator9(New System.Windows.Forms.ToolStripSeparator())
        Me.SetLvVoltageDropMenuItem(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetMenuSeparator1(New System.Windows.Forms.ToolStripSeparator())
        Me.SetShortCircuitCalcMenu1(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetShortCircuitCalcMenu2(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetShortCircuitCalcExcelMenu1(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetMenuSeparator7(New System.Windows.Forms.ToolStripSeparator())
        Me.SetExistingPoleTraverseListMenu(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetNewPoleTraverseListMenu(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetLightingPoleListMenu(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetChannelListMenu(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetMenuSeparator2(New System.Windows.Forms.ToolStripSeparator())
        Me.SetRadialCoordinateListMenuItem(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetCurrentCoordinateSystemMenu(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetWgs84Menu(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetElevationPointsMenu(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetCoordinatePointsMenu(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetLeaderCoordinatePointsItrfMenu(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetMenuSeparator3(New System.Windows.Forms.ToolStripSeparator())
        Me.SetVectorDiagramMenuItem(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetMenuSeparator5(New System.Windows.Forms.ToolStripSeparator())
        Me.SetRadialTypesUpdateMenuItem(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetSeparator1(New System.Windows.Forms.ToolStripSeparator())
        Me.SetToolbarButton15(New System.Windows.Forms.ToolStripButton())
        Me.SetToolbarSeparator8(New System.Windows.Forms.ToolStripSeparator())
        Me.SetColorizeButton(New System.Windows.Forms.ToolStripButton())
        Me.SetToolbarSeparator9(New System.Windows.Forms.ToolStripSeparator())
        Me.GetTabControl().SuspendLayout()
        Me.GetTabEds().SuspendLayout()
        Me.ToolStripEdsMetraj.SuspendLayout()
        Me.ToolStripCalc.SuspendLayout()
        Me.ToolStripSetting.SuspendLayout()
        Me.ToolStripDraw.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.GetTabControl().Controls.Add(Me.GetTabEds())
        Me.GetTabControl().Location = New System.Drawing.Point(12, 12)
        Me.GetTabControl().Name = "TabControl1"
        Me.GetTabControl().SelectedIndex = 0
        Me.GetTabControl().Size = New System.Drawing.Size(1135, 182)
        Me.GetTabControl().TabIndex = 0
        '
        'TabPage1
        '
        Me.GetTabEds().BackColor = System.Drawing.Color.Silver
        Me.GetTabEds().Controls.Add(Me.ToolStripEdsMetraj)
        Me.GetTabEds().Controls.Add(Me.ToolStripCalc)
        Me.GetTabEds().Controls.Add(Me.ToolStripSetting)
        Me.GetTabEds().Controls.Add(Me.ToolStripDraw)
        Me.GetTabEds().Location = New System.Drawing.Point(4, 22)
        Me.GetTabEds().Name = "TabPage1"
        Me.GetTabEds().Padding = New System.Windows.Forms.Padding(3)
        Me.GetTabEds().Size = New System.Drawing.Size(1127, 156)
        Me.GetTabEds().TabIndex = 1
        Me.GetTabEds().Text = "Harita Cizimi"
        '
        'ToolStripEdsMetraj
        '
        Me.ToolStripEdsMetraj.AutoSize = False
        Me.ToolStripEdsMetraj.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripEdsMetraj.Enabled = False
        Me.ToolStripEdsMetraj.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetButton16(), Me.GetButton17(), Me.GetButton22(), Me.GetSeparator11(), Me.GetButton23()})
        Me.ToolStripEdsMetraj.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStripEdsMetraj.Location = New System.Drawing.Point(546, 46)
        Me.ToolStripEdsMetraj.Name = "ToolStripEdsMetraj"
        Me.ToolStripEdsMetraj.Size = New System.Drawing.Size(116, 78)
        Me.ToolStripEdsMetraj.TabIndex = 229
        Me.ToolStripEdsMetraj.Text = "ToolStrip1"
        '
        'ToolStripTextBox1
        '
        Me.GetButton16().AutoSize = False
        Me.GetButton16().Image = CType(resources.GetObject("ToolStripTextBox1.Image"), System.Drawing.Image)
        Me.GetButton16().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetButton16().Margin = New System.Windows.Forms.Padding(-79, 24, 0, 2)
        Me.GetButton16().Name = "ToolStripTextBox1"
        Me.GetButton16().Size = New System.Drawing.Size(79, 20)
        Me.GetButton16().Text = "Kmden:"
        '
        'BtnToFromKilometer
        '
        Me.GetButton17().AutoSize = False
        Me.GetButton17().Image = CType(resources.GetObject("BtnToFromKilometer.Image"), System.Drawing.Image)
        Me.GetButton17().ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetButton17().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetButton17().Margin = New System.Windows.Forms.Padding(-79, 45, 0, 2)
        Me.GetButton17().Name = "BtnToFromKilometer"
        Me.GetButton17().Size = New System.Drawing.Size(79, 20)
        Me.GetButton17().Text = "ToolStripButton3"
        Me.GetButton17().TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPlus
        '
        Me.GetButton22().AutoSize = False
        Me.GetButton22().Image = CType(resources.GetObject("btnPlus.Image"), System.Drawing.Image)
        Me.GetButton22().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetButton22().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetButton22().Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.GetButton22().Name = "btnPlus"
        Me.GetButton22().Size = New System.Drawing.Size(50, 65)
        Me.GetButton22().Text = "Updt DB"
        Me.GetButton22().TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.GetButton22().TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator29
        '
        Me.GetSeparator11().AutoSize = False
        Me.GetSeparator11().BackColor = System.Drawing.Color.WhiteSmoke
        Me.GetSeparator11().ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetSeparator11().Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.GetSeparator11().Name = "ToolStripSeparator29"
        Me.GetSeparator11().Size = New System.Drawing.Size(6, 60)
        '
        'btnKilometer
        '
        Me.GetButton23().AutoSize = False
        Me.GetButton23().Image = CType(resources.GetObject("btnKilometer.Image"), System.Drawing.Image)
        Me.GetButton23().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetButton23().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetButton23().Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.GetButton23().Name = "btnKilometer"
        Me.GetButton23().Size = New System.Drawing.Size(50, 65)
        Me.GetButton23().Text = "Yesil"
        Me.GetButton23().TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.GetButton23().TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripCalc
        '
        Me.ToolStripCalc.AutoSize = False
        Me.ToolStripCalc.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripCalc.Enabled = False
        Me.ToolStripCalc.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetDataButton(), Me.GetSolveButton(), Me.GetLoadFlowButton(), Me.GetLossButton(), Me.GetSeparator4(), Me.GetButton7()})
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
        Me.GetDataButton().AutoSize = False
        Me.GetDataButton().Image = CType(resources.GetObject("btnAdd.Image"), System.Drawing.Image)
        Me.GetDataButton().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetDataButton().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetDataButton().Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.GetDataButton().Name = "btnAdd"
        Me.GetDataButton().Size = New System.Drawing.Size(56, 65)
        Me.GetDataButton().Text = "Ekle"
        Me.GetDataButton().TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnDelete
        '
        Me.GetSolveButton().AutoSize = False
        Me.GetSolveButton().Enabled = False
        Me.GetSolveButton().Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.GetSolveButton().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetSolveButton().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetSolveButton().Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.GetSolveButton().Name = "btnDelete"
        Me.GetSolveButton().Size = New System.Drawing.Size(56, 65)
        Me.GetSolveButton().Text = "Sil"
        Me.GetSolveButton().TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnJoin
        '
        Me.GetLoadFlowButton().AutoSize = False
        Me.GetLoadFlowButton().Enabled = False
        Me.GetLoadFlowButton().Image = CType(resources.GetObject("btnJoin.Image"), System.Drawing.Image)
        Me.GetLoadFlowButton().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetLoadFlowButton().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetLoadFlowButton().Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.GetLoadFlowButton().Name = "btnJoin"
        Me.GetLoadFlowButton().Size = New System.Drawing.Size(56, 65)
        Me.GetLoadFlowButton().Text = "Birlestir"
        Me.GetLoadFlowButton().TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnDivide
        '
        Me.GetLossButton().AutoSize = False
        Me.GetLossButton().Enabled = False
        Me.GetLossButton().Image = CType(resources.GetObject("btnDivide.Image"), System.Drawing.Image)
        Me.GetLossButton().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetLossButton().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetLossButton().Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.GetLossButton().Name = "btnDivide"
        Me.GetLossButton().Size = New System.Drawing.Size(56, 65)
        Me.GetLossButton().Text = "Bol"
        Me.GetLossButton().TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator22
        '
        Me.GetSeparator4().AutoSize = False
        Me.GetSeparator4().BackColor = System.Drawing.Color.WhiteSmoke
        Me.GetSeparator4().ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetSeparator4().Margin = New System.Windows.Forms.Padding(5, 10, 0, 0)
        Me.GetSeparator4().Name = "ToolStripSeparator22"
        Me.GetSeparator4().Size = New System.Drawing.Size(6, 60)
        '
        'btnIntersect
        '
        Me.GetButton7().AutoSize = False
        Me.GetButton7().Image = CType(resources.GetObject("btnIntersect.Image"), System.Drawing.Image)
        Me.GetButton7().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetButton7().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetButton7().Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.GetButton7().Name = "btnIntersect"
        Me.GetButton7().Size = New System.Drawing.Size(56, 65)
        Me.GetButton7().Text = "Kes"
        Me.GetButton7().TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSetting
        '
        Me.ToolStripSetting.AutoSize = False
        Me.ToolStripSetting.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripSetting.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetCheckStatusButton(), Me.GetSeparator2(), Me.GetButton9(), Me.GetButton10(), Me.GetErrorButton(), Me.GetSeparator7(), Me.GetButton1(), Me.GetToolbarButton6(), Me.GetToolbarButton11(), Me.GetToolbarSeparator3(), Me.GetToolbarButton12(), Me.GetToolbarButton13(), Me.GetToolbarButton14(), Me.GetToolbarSeparator5(), Me.GetToolbarDropDownButton18(), Me.GetToolbarDropDownButton1(), Me.GetToolbarSeparator10(), Me.GetButton8()})
        Me.ToolStripSetting.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStripSetting.Location = New System.Drawing.Point(18, 8)
        Me.ToolStripSetting.Name = "ToolStripSetting"
        Me.ToolStripSetting.Size = New System.Drawing.Size(511, 78)
        Me.ToolStripSetting.TabIndex = 227
        Me.ToolStripSetting.Text = "ToolStrip5"
        '
        'btnSetProjection
        '
        Me.GetCheckStatusButton().AutoSize = False
        Me.GetCheckStatusButton().Image = CType(resources.GetObject("btnSetProjection.Image"), System.Drawing.Image)
        Me.GetCheckStatusButton().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetCheckStatusButton().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetCheckStatusButton().Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.GetCheckStatusButton().Name = "btnSetProjection"
        Me.GetCheckStatusButton().Size = New System.Drawing.Size(60, 65)
        Me.GetCheckStatusButton().Text = "Proj"
        Me.GetCheckStatusButton().TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.GetCheckStatusButton().TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.GetSeparator2().AutoSize = False
        Me.GetSeparator2().BackColor = System.Drawing.Color.WhiteSmoke
        Me.GetSeparator2().ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetSeparator2().Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.GetSeparator2().Name = "ToolStripSeparator4"
        Me.GetSeparator2().Size = New System.Drawing.Size(6, 60)
        '
        'btnNewCoordinates
        '
        Me.GetButton9().Image = CType(resources.GetObject("btnNewCoordinates.Image"), System.Drawing.Image)
        Me.GetButton9().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetButton9().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetButton9().Margin = New System.Windows.Forms.Padding(0, 3, 0, 2)
        Me.GetButton9().Name = "btnNewCoordinates"
        Me.GetButton9().Size = New System.Drawing.Size(94, 20)
        Me.GetButton9().Text = "Transform"
        Me.GetButton9().TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMoveVertices
        '
        Me.GetButton10().AutoSize = False
        Me.GetButton10().Image = CType(resources.GetObject("btnMoveVertices.Image"), System.Drawing.Image)
        Me.GetButton10().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetButton10().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetButton10().Margin = New System.Windows.Forms.Padding(-94, 24, 0, 2)
        Me.GetButton10().Name = "btnMoveVertices"
        Me.GetButton10().Size = New System.Drawing.Size(94, 20)
        Me.GetButton10().Text = "Anchor Points"
        Me.GetButton10().TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnGrid
        '
        Me.GetErrorButton().AutoSize = False
        Me.GetErrorButton().Image = CType(resources.GetObject("btnGrid.Image"), System.Drawing.Image)
        Me.GetErrorButton().ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetErrorButton().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetErrorButton().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetErrorButton().Margin = New System.Windows.Forms.Padding(-94, 45, 0, 2)
        Me.GetErrorButton().Name = "btnGrid"
        Me.GetErrorButton().Size = New System.Drawing.Size(94, 20)
        Me.GetErrorButton().Text = "Grid"
        Me.GetErrorButton().TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator5
        '
        Me.GetSeparator7().AutoSize = False
        Me.GetSeparator7().BackColor = System.Drawing.Color.WhiteSmoke
        Me.GetSeparator7().ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetSeparator7().Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.GetSeparator7().Name = "ToolStripSeparator5"
        Me.GetSeparator7().Size = New System.Drawing.Size(6, 60)
        '
        'btnRotate
        '
        Me.GetButton1().AutoSize = False
        Me.GetButton1().Image = CType(resources.GetObject("btnRotate.Image"), System.Drawing.Image)
        Me.GetButton1().ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetButton1().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetButton1().ImageTransparentColor = System.Drawing.Color.White
        Me.GetButton1().Margin = New System.Windows.Forms.Padding(0, 3, 0, 2)
        Me.GetButton1().Name = "btnRotate"
        Me.GetButton1().Size = New System.Drawing.Size(100, 20)
        Me.GetButton1().Text = "Move && Rotate"
        Me.GetButton1().TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnScale
        '
        Me.GetToolbarButton6().AutoSize = False
        Me.GetToolbarButton6().Image = CType(resources.GetObject("btnScale.Image"), System.Drawing.Image)
        Me.GetToolbarButton6().ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetToolbarButton6().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetToolbarButton6().ImageTransparentColor = System.Drawing.Color.White
        Me.GetToolbarButton6().Margin = New System.Windows.Forms.Padding(-100, 24, 0, 2)
        Me.GetToolbarButton6().Name = "btnScale"
        Me.GetToolbarButton6().Size = New System.Drawing.Size(100, 20)
        Me.GetToolbarButton6().Text = "Scale"
        Me.GetToolbarButton6().TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripButton6
        '
        Me.GetToolbarButton11().AutoSize = False
        Me.GetToolbarButton11().Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.GetToolbarButton11().ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetToolbarButton11().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetToolbarButton11().ImageTransparentColor = System.Drawing.Color.White
        Me.GetToolbarButton11().Margin = New System.Windows.Forms.Padding(-100, 45, 0, 2)
        Me.GetToolbarButton11().Name = "ToolStripButton6"
        Me.GetToolbarButton11().Size = New System.Drawing.Size(100, 20)
        Me.GetToolbarButton11().Text = "Projection"
        Me.GetToolbarButton11().TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator26
        '
        Me.GetToolbarSeparator3().AutoSize = False
        Me.GetToolbarSeparator3().BackColor = System.Drawing.Color.WhiteSmoke
        Me.GetToolbarSeparator3().ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetToolbarSeparator3().Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.GetToolbarSeparator3().Name = "ToolStripSeparator26"
        Me.GetToolbarSeparator3().Size = New System.Drawing.Size(6, 60)
        '
        'btnDxf
        '
        Me.GetToolbarButton12().Image = CType(resources.GetObject("btnDxf.Image"), System.Drawing.Image)
        Me.GetToolbarButton12().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetToolbarButton12().ImageTransparentColor = System.Drawing.Color.White
        Me.GetToolbarButton12().Name = "btnDxf"
        Me.GetToolbarButton12().Size = New System.Drawing.Size(76, 20)
        Me.GetToolbarButton12().Text = "DXF + BoQ"
        '
        'btnKml
        '
        Me.GetToolbarButton13().AutoSize = False
        Me.GetToolbarButton13().Image = CType(resources.GetObject("btnKml.Image"), System.Drawing.Image)
        Me.GetToolbarButton13().ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetToolbarButton13().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetToolbarButton13().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetToolbarButton13().Margin = New System.Windows.Forms.Padding(-76, 24, 0, 2)
        Me.GetToolbarButton13().Name = "btnKml"
        Me.GetToolbarButton13().Size = New System.Drawing.Size(76, 20)
        Me.GetToolbarButton13().Text = "Proximity"
        '
        'btnXml
        '
        Me.GetToolbarButton14().AutoSize = False
        Me.GetToolbarButton14().Image = Global.App.Drawing.ImageResources.Export
        Me.GetToolbarButton14().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetToolbarButton14().Margin = New System.Windows.Forms.Padding(-76, 45, 0, 2)
        Me.GetToolbarButton14().Name = "btnXml"
        Me.GetToolbarButton14().Size = New System.Drawing.Size(76, 20)
        Me.GetToolbarButton14().Text = "Excel Table"
        '
        'ToolStripSeparator28
        '
        Me.GetToolbarSeparator5().AutoSize = False
        Me.GetToolbarSeparator5().BackColor = System.Drawing.Color.WhiteSmoke
        Me.GetToolbarSeparator5().ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetToolbarSeparator5().Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.GetToolbarSeparator5().Name = "ToolStripSeparator28"
        Me.GetToolbarSeparator5().Size = New System.Drawing.Size(6, 60)
        '
        'ToolStripDropDownButton1
        '
        Me.GetToolbarDropDownButton18().AutoSize = False
        Me.GetToolbarDropDownButton18().DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetClickedPointItrf96Menu(), Me.GetClickedPointWgs84Menu()})
        Me.GetToolbarDropDownButton18().Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.GetToolbarDropDownButton18().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetToolbarDropDownButton18().ImageTransparentColor = System.Drawing.Color.White
        Me.GetToolbarDropDownButton18().Name = "ToolStripDropDownButton1"
        Me.GetToolbarDropDownButton18().Size = New System.Drawing.Size(75, 20)
        '
        'btnEasypointEdas
        '
        Me.GetClickedPointItrf96Menu().Name = "btnEasypointEdas"
        Me.GetClickedPointItrf96Menu().Size = New System.Drawing.Size(195, 22)
        Me.GetClickedPointItrf96Menu().Text = "Easypoint EDAS"
        '
        'btnAllTableEDAS
        '
        Me.GetClickedPointWgs84Menu().Name = "btnAllTableEDAS"
        Me.GetClickedPointWgs84Menu().Size = New System.Drawing.Size(195, 22)
        Me.GetClickedPointWgs84Menu().Text = "All Table EDAS"
        '
        'ToolStripDropDownButton2
        '
        Me.GetToolbarDropDownButton1().AutoSize = False
        Me.GetToolbarDropDownButton1().DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetToolbarMenuItem12(), Me.GetToolbarMenuItem11()})
        Me.GetToolbarDropDownButton1().Image = CType(resources.GetObject("ToolStripDropDownButton2.Image"), System.Drawing.Image)
        Me.GetToolbarDropDownButton1().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetToolbarDropDownButton1().ImageTransparentColor = System.Drawing.Color.White
        Me.GetToolbarDropDownButton1().Margin = New System.Windows.Forms.Padding(-75, 25, 0, 2)
        Me.GetToolbarDropDownButton1().Name = "ToolStripDropDownButton2"
        Me.GetToolbarDropDownButton1().Size = New System.Drawing.Size(75, 20)
        '
        'btnRastgele
        '
        Me.GetToolbarMenuItem12().Name = "btnRastgele"
        Me.GetToolbarMenuItem12().Size = New System.Drawing.Size(202, 22)
        Me.GetToolbarMenuItem12().Text = "Rastgele"
        '
        'btnDestekQuery
        '
        Me.GetToolbarMenuItem11().Name = "btnDestekQuery"
        Me.GetToolbarMenuItem11().Size = New System.Drawing.Size(202, 22)
        Me.GetToolbarMenuItem11().Text = "Destek Query"
        '
        'ToolStripSeparator30
        '
        Me.GetToolbarSeparator10().AutoSize = False
        Me.GetToolbarSeparator10().BackColor = System.Drawing.Color.WhiteSmoke
        Me.GetToolbarSeparator10().ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetToolbarSeparator10().Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.GetToolbarSeparator10().Name = "ToolStripSeparator30"
        Me.GetToolbarSeparator10().Size = New System.Drawing.Size(6, 60)
        '
        'btnSearching
        '
        Me.GetButton8().AutoSize = False
        Me.GetButton8().Image = CType(resources.GetObject("btnSearching.Image"), System.Drawing.Image)
        Me.GetButton8().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetButton8().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetButton8().Name = "btnSearching"
        Me.GetButton8().Size = New System.Drawing.Size(50, 65)
        Me.GetButton8().Text = "Find!"
        Me.GetButton8().TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripDraw
        '
        Me.ToolStripDraw.AutoSize = False
        Me.ToolStripDraw.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripDraw.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetButton2(), Me.GetButton3(), Me.GetButton5(), Me.GetSeparator6(), Me.GetDropDownButton(), Me.GetSeparator1(), Me.GetToolbarButton15(), Me.GetToolbarSeparator8(), Me.GetColorizeButton(), Me.GetToolbarSeparator9()})
        Me.ToolStripDraw.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStripDraw.Location = New System.Drawing.Point(618, 8)
        Me.ToolStripDraw.Name = "ToolStripDraw"
        Me.ToolStripDraw.Size = New System.Drawing.Size(288, 78)
        Me.ToolStripDraw.TabIndex = 0
        Me.ToolStripDraw.Text = "ToolStrip1"
        '
        'btnPoint
        '
        Me.GetButton2().AutoSize = False
        Me.GetButton2().Image = CType(resources.GetObject("btnPoint.Image"), System.Drawing.Image)
        Me.GetButton2().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetButton2().Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
        Me.GetButton2().Name = "btnPoint"
        Me.GetButton2().Size = New System.Drawing.Size(79, 20)
        Me.GetButton2().Text = "Catch"
        '
        'btnLine
        '
        Me.GetButton3().AutoSize = False
        Me.GetButton3().Image = CType(resources.GetObject("btnLine.Image"), System.Drawing.Image)
        Me.GetButton3().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetButton3().ImageTransparentColor = System.Drawing.Color.White
        Me.GetButton3().Margin = New System.Windows.Forms.Padding(-79, 24, 0, 2)
        Me.GetButton3().Name = "btnLine"
        Me.GetButton3().Size = New System.Drawing.Size(79, 20)
        Me.GetButton3().Text = "Draw Line"
        '
        'btnSelect
        '
        Me.GetButton5().AutoSize = False
        Me.GetButton5().Enabled = False
        Me.GetButton5().Image = CType(resources.GetObject("btnSelect.Image"), System.Drawing.Image)
        Me.GetButton5().ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetButton5().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetButton5().Margin = New System.Windows.Forms.Padding(-79, 45, 0, 2)
        Me.GetButton5().Name = "btnSelect"
        Me.GetButton5().Size = New System.Drawing.Size(79, 20)
        Me.GetButton5().Text = "ToolStripButton3"
        Me.GetButton5().TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetButton5().Visible = False
        '
        'ToolStripSeparator6
        '
        Me.GetSeparator6().AutoSize = False
        Me.GetSeparator6().BackColor = System.Drawing.Color.WhiteSmoke
        Me.GetSeparator6().ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetSeparator6().Margin = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.GetSeparator6().Name = "ToolStripSeparator6"
        Me.GetSeparator6().Size = New System.Drawing.Size(6, 60)
        '
        'ToolStripDropDownButton4
        '
        Me.GetDropDownButton().AutoSize = False
        Me.GetDropDownButton().DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetRadialNumberingMenuItem(), Me.GetVoltageDropMenuItem(), Me.GetSelectedPointVoltageDropMenu(), Me.GetMenuSeparator6(), Me.GetTrafoPowerMenuItem(), Me.GetToolbarMenuSeparator4(), Me.GetSingleLineSchemeMenuItem(), Me.GetBoxSingleLineDiagramMenu(), Me.GetMenuSeparator9(), Me.GetLvVoltageDropMenuItem(), Me.GetMenuSeparator1(), Me.GetShortCircuitCalcMenu1(), Me.GetMenuSeparator7(), Me.GetExistingPoleTraverseListMenu(), Me.GetNewPoleTraverseListMenu(), Me.GetLightingPoleListMenu(), Me.GetChannelListMenu(), Me.GetMenuSeparator2(), Me.GetRadialCoordinateListMenuItem(), Me.GetMenuSeparator3(), Me.GetVectorDiagramMenuItem(), Me.GetMenuSeparator5(), Me.GetRadialTypesUpdateMenuItem()})
        Me.GetDropDownButton().Image = CType(resources.GetObject("ToolStripDropDownButton4.Image"), System.Drawing.Image)
        Me.GetDropDownButton().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetDropDownButton().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetDropDownButton().Name = "ToolStripDropDownButton4"
        Me.GetDropDownButton().Size = New System.Drawing.Size(60, 65)
        Me.GetDropDownButton().Text = "Shp Layer"
        Me.GetDropDownButton().TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.GetDropDownButton().TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripMenuItem7
        '
        Me.GetRadialNumberingMenuItem().Name = "ToolStripMenuItem7"
        Me.GetRadialNumberingMenuItem().Size = New System.Drawing.Size(354, 22)
        Me.GetRadialNumberingMenuItem().Text = "Add Shp File"
        '
        'ToolStripMenuItem8
        '
        Me.GetVoltageDropMenuItem().Name = "ToolStripMenuItem8"
        Me.GetVoltageDropMenuItem().Size = New System.Drawing.Size(354, 22)
        Me.GetVoltageDropMenuItem().Text = "Export Shp file with Differences"
        '
        'ToolStripMenuItem12
        '
        Me.GetSelectedPointVoltageDropMenu().Name = "ToolStripMenuItem12"
        Me.GetSelectedPointVoltageDropMenu().Size = New System.Drawing.Size(354, 22)
        Me.GetSelectedPointVoltageDropMenu().Text = "Intersect with Boq"
        '
        'ToolStripSeparator23
        '
        Me.GetMenuSeparator6().Name = "ToolStripSeparator23"
        Me.GetMenuSeparator6().Size = New System.Drawing.Size(351, 6)
        '
        'ToolStripMenuItem3
        '
        Me.GetTrafoPowerMenuItem().Name = "ToolStripMenuItem3"
        Me.GetTrafoPowerMenuItem().Size = New System.Drawing.Size(354, 22)
        Me.GetTrafoPowerMenuItem().Text = "Visible"
        '
        'ToolStripSeparator25
        '
        Me.GetToolbarMenuSeparator4().Name = "ToolStripSeparator25"
        Me.GetToolbarMenuSeparator4().Size = New System.Drawing.Size(351, 6)
        '
        'ToolStripMenuItem17
        '
        Me.GetSingleLineSchemeMenuItem().Name = "ToolStripMenuItem17"
        Me.GetSingleLineSchemeMenuItem().Size = New System.Drawing.Size(354, 22)
        Me.GetSingleLineSchemeMenuItem().Text = "Create Excel File"
        '
        'ToolStripMenuItem6
        '
        Me.GetBoxSingleLineDiagramMenu().Name = "ToolStripMenuItem6"
        Me.GetBoxSingleLineDiagramMenu().Size = New System.Drawing.Size(354, 22)
        Me.GetBoxSingleLineDiagramMenu().Text = "Update Table from Shp"
        '
        'toolstripMenuGCP10
        '
        Me.GetMenuSeparator9().Name = "toolstripMenuGCP10"
        Me.GetMenuSeparator9().Size = New System.Drawing.Size(351, 6)
        '
        'ToolStripMenuItem15
        '
        Me.GetLvVoltageDropMenuItem().Name = "ToolStripMenuItem15"
        Me.GetLvVoltageDropMenuItem().Size = New System.Drawing.Size(354, 22)
        Me.GetLvVoltageDropMenuItem().Text = "Update Eds Format Independet"
        '
        'ToolStripSeparator7
        '
        Me.GetMenuSeparator1().Name = "ToolStripSeparator7"
        Me.GetMenuSeparator1().Size = New System.Drawing.Size(351, 6)
        '
        'ToolStripMenuItem5
        '
        Me.GetShortCircuitCalcMenu1().DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetShortCircuitCalcMenu2(), Me.GetShortCircuitCalcExcelMenu1()})
        Me.GetShortCircuitCalcMenu1().Name = "ToolStripMenuItem5"
        Me.GetShortCircuitCalcMenu1().Size = New System.Drawing.Size(354, 22)
        Me.GetShortCircuitCalcMenu1().Text = "Active Point Layer"
        '
        'ToolStripMenuItem13
        '
        Me.GetShortCircuitCalcMenu2().Name = "ToolStripMenuItem13"
        Me.GetShortCircuitCalcMenu2().Size = New System.Drawing.Size(205, 22)
        Me.GetShortCircuitCalcMenu2().Text = "Active"
        '
        'ToolStripMenuItem20
        '
        Me.GetShortCircuitCalcExcelMenu1().Name = "ToolStripMenuItem20"
        Me.GetShortCircuitCalcExcelMenu1().Size = New System.Drawing.Size(205, 22)
        Me.GetShortCircuitCalcExcelMenu1().Text = "No Active"
        '
        'ToolStripMenuItem18
        '
        Me.GetMenuSeparator7().Name = "ToolStripMenuItem18"
        Me.GetMenuSeparator7().Size = New System.Drawing.Size(351, 6)
        '
        'ToolStripMenuItem19
        '
        Me.GetExistingPoleTraverseListMenu().Name = "ToolStripMenuItem19"
        Me.GetExistingPoleTraverseListMenu().Size = New System.Drawing.Size(354, 22)
        Me.GetExistingPoleTraverseListMenu().Text = "Move Updated Metraj to Sql"
        '
        'ToolStripMenuItem1
        '
        Me.GetNewPoleTraverseListMenu().Name = "ToolStripMenuItem1"
        Me.GetNewPoleTraverseListMenu().Size = New System.Drawing.Size(354, 22)
        Me.GetNewPoleTraverseListMenu().Text = "Draw Sql"
        '
        'ToolStripMenuItem4
        '
        Me.GetLightingPoleListMenu().Name = "ToolStripMenuItem4"
        Me.GetLightingPoleListMenu().Size = New System.Drawing.Size(354, 22)
        Me.GetLightingPoleListMenu().Text = "Only Update DB"
        '
        'ToolStripMenuItem10
        '
        Me.GetChannelListMenu().Name = "ToolStripMenuItem10"
        Me.GetChannelListMenu().Size = New System.Drawing.Size(354, 22)
        Me.GetChannelListMenu().Text = "List"
        '
        'toolstripMenuImportSearch8
        '
        Me.GetMenuSeparator2().Name = "toolstripMenuImportSearch8"
        Me.GetMenuSeparator2().Size = New System.Drawing.Size(351, 6)
        '
        'ToolStripMenuItem11
        '
        Me.GetRadialCoordinateListMenuItem().DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetCurrentCoordinateSystemMenu(), Me.GetWgs84Menu(), Me.GetElevationPointsMenu(), Me.GetCoordinatePointsMenu(), Me.GetLeaderCoordinatePointsItrfMenu()})
        Me.GetRadialCoordinateListMenuItem().Name = "ToolStripMenuItem11"
        Me.GetRadialCoordinateListMenuItem().Size = New System.Drawing.Size(354, 22)
        Me.GetRadialCoordinateListMenuItem().Text = "Add  from Aplication"
        '
        'ToolStripMenuItem14
        '
        Me.GetCurrentCoordinateSystemMenu().Name = "ToolStripMenuItem14"
        Me.GetCurrentCoordinateSystemMenu().Size = New System.Drawing.Size(268, 22)
        Me.GetCurrentCoordinateSystemMenu().Text = "Reel"
        '
        'ToolStripMenuItem9
        '
        Me.GetWgs84Menu().Name = "ToolStripMenuItem9"
        Me.GetWgs84Menu().Size = New System.Drawing.Size(268, 22)
        Me.GetWgs84Menu().Text = "Sheft"
        '
        'ToolStripMenuItem21
        '
        Me.GetElevationPointsMenu().Name = "ToolStripMenuItem21"
        Me.GetElevationPointsMenu().Size = New System.Drawing.Size(268, 22)
        Me.GetElevationPointsMenu().Text = "ToolStripMenuItem21"
        '
        'ToolStripMenuItem22
        '
        Me.GetCoordinatePointsMenu().Name = "ToolStripMenuItem22"
        Me.GetCoordinatePointsMenu().Size = New System.Drawing.Size(268, 22)
        Me.GetCoordinatePointsMenu().Text = "ToolStripMenuItem22"
        '
        'ToolStripMenuItem23
        '
        Me.GetLeaderCoordinatePointsItrfMenu().Name = "ToolStripMenuItem23"
        Me.GetLeaderCoordinatePointsItrfMenu().Size = New System.Drawing.Size(268, 22)
        Me.GetLeaderCoordinatePointsItrfMenu().Text = "ToolStripMenuItem23"
        '
        'ToolStripSeparator31
        '
        Me.GetMenuSeparator3().Name = "ToolStripSeparator31"
        Me.GetMenuSeparator3().Size = New System.Drawing.Size(351, 6)
        '
        'ToolStripMenuItem16
        '
        Me.GetVectorDiagramMenuItem().Name = "ToolStripMenuItem16"
        Me.GetVectorDiagramMenuItem().Size = New System.Drawing.Size(354, 22)
        Me.GetVectorDiagramMenuItem().Text = "create siteid"
        '
        'ToolStripSeparator32
        '
        Me.GetMenuSeparator5().Name = "ToolStripSeparator32"
        Me.GetMenuSeparator5().Size = New System.Drawing.Size(351, 6)
        '
        'ToolStripMenuItem2
        '
        Me.GetRadialTypesUpdateMenuItem().Name = "ToolStripMenuItem2"
        Me.GetRadialTypesUpdateMenuItem().Size = New System.Drawing.Size(354, 22)
        Me.GetRadialTypesUpdateMenuItem().Text = "Measure Connected Points"
        '
        'ToolStripSeparator3
        '
        Me.GetSeparator1().AutoSize = False
        Me.GetSeparator1().BackColor = System.Drawing.Color.WhiteSmoke
        Me.GetSeparator1().ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetSeparator1().Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.GetSeparator1().Name = "ToolStripSeparator3"
        Me.GetSeparator1().Size = New System.Drawing.Size(6, 60)
        '
        'btnOperator
        '
        Me.GetToolbarButton15().AutoSize = False
        Me.GetToolbarButton15().Image = CType(resources.GetObject("btnOperator.Image"), System.Drawing.Image)
        Me.GetToolbarButton15().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetToolbarButton15().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetToolbarButton15().Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.GetToolbarButton15().Name = "btnOperator"
        Me.GetToolbarButton15().Size = New System.Drawing.Size(50, 65)
        Me.GetToolbarButton15().Text = "ToolStripButton1"
        Me.GetToolbarButton15().TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.GetToolbarButton15().TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator9
        '
        Me.GetToolbarSeparator8().AutoSize = False
        Me.GetToolbarSeparator8().BackColor = System.Drawing.Color.WhiteSmoke
        Me.GetToolbarSeparator8().ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetToolbarSeparator8().Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.GetToolbarSeparator8().Name = "ToolStripSeparator9"
        Me.GetToolbarSeparator8().Size = New System.Drawing.Size(6, 60)
        '
        'btnDuzenle
        '
        Me.GetColorizeButton().AutoSize = False
        Me.GetColorizeButton().Image = CType(resources.GetObject("btnDuzenle.Image"), System.Drawing.Image)
        Me.GetColorizeButton().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetColorizeButton().ImageTransparentColor = System.Drawing.Color.White
        Me.GetColorizeButton().Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.GetColorizeButton().Name = "btnDuzenle"
        Me.GetColorizeButton().Size = New System.Drawing.Size(60, 65)
        Me.GetColorizeButton().Text = "Profile"
        Me.GetColorizeButton().TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.GetColorizeButton().TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.GetToolbarSeparator9().AutoSize = False
        Me.GetToolbarSeparator9().BackColor = System.Drawing.Color.WhiteSmoke
        Me.GetToolbarSeparator9().ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetToolbarSeparator9().Margin = New System.Windows.Forms.Padding(1, 10, 0, 0)
        Me.GetToolbarSeparator9().Name = "ToolStripSeparator1"
        Me.GetToolbarSeparator9().Size = New System.Drawing.Size(6, 60)
        '
        'tabedasform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1148, 226)
        Me.Controls.Add(Me.GetTabControl())
        Me.Name = "tabedasform"
        Me.Text = "tabedasform"
        Me.GetTabControl().ResumeLayout(False)
        Me.GetTabEds().ResumeLayout(False)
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
