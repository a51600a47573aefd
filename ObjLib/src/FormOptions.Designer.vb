Partial Class FormOptions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
       Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormOptions))
       Me.TabControlOptions = New System.Windows.Forms.TabControl
       Me.TabPageGeneral = New System.Windows.Forms.TabPage
       Me.GroupBoxGeneralMisc = New System.Windows.Forms.GroupBox
       Me.TrackBarPercentages = New System.Windows.Forms.TrackBar
       Me.TextBoxPercentages = New System.Windows.Forms.TextBox
       Me.GroupBoxGeneralPictureSize = New System.Windows.Forms.GroupBox
       Me.TextBoxPictureSize = New System.Windows.Forms.TextBox
       Me.LabelPictureSize = New System.Windows.Forms.Label
       Me.LabelPicHeight = New System.Windows.Forms.Label
       Me.TextBoxPicWidth = New System.Windows.Forms.TextBox
       Me.TextBoxPicHeight = New System.Windows.Forms.TextBox
       Me.LabelPicWidth = New System.Windows.Forms.Label
       Me.GroupBoxGeneralBackground = New System.Windows.Forms.GroupBox
       Me.CheckBoxGeneralBackgroundSolid = New System.Windows.Forms.CheckBox
       Me.CheckBoxGeneralBackgroundGradient = New System.Windows.Forms.CheckBox
       Me.CheckBoxGeneralBackgroundImage = New System.Windows.Forms.CheckBox
       Me.GroupBoxGeneralColours = New System.Windows.Forms.GroupBox
       Me.LabelGeneralColour11 = New System.Windows.Forms.Label
       Me.ComboBoxGeneralColour11 = New System.Windows.Forms.ComboBox
       Me.LabelGeneralColour10 = New System.Windows.Forms.Label
       Me.ComboBoxGeneralColour10 = New System.Windows.Forms.ComboBox
       Me.LabelGeneralColour9 = New System.Windows.Forms.Label
       Me.ComboBoxGeneralColour9 = New System.Windows.Forms.ComboBox
       Me.LabelGeneralColour8 = New System.Windows.Forms.Label
       Me.ButtonGeneralSetColours = New System.Windows.Forms.Button
       Me.ComboBoxGeneralColour8 = New System.Windows.Forms.ComboBox
       Me.LabelGeneralColour7 = New System.Windows.Forms.Label
       Me.ButtonGeneralResetColours = New System.Windows.Forms.Button
       Me.ComboBoxGeneralColour7 = New System.Windows.Forms.ComboBox
       Me.LabelGeneralColour6 = New System.Windows.Forms.Label
       Me.ComboBoxGeneralColour6 = New System.Windows.Forms.ComboBox
       Me.LabelGeneralColour5 = New System.Windows.Forms.Label
       Me.ComboBoxGeneralColour5 = New System.Windows.Forms.ComboBox
       Me.LabelGeneralColour4 = New System.Windows.Forms.Label
       Me.ComboBoxGeneralColour4 = New System.Windows.Forms.ComboBox
       Me.LabelGeneralColour3 = New System.Windows.Forms.Label
       Me.ComboBoxGeneralColour3 = New System.Windows.Forms.ComboBox
       Me.LabelGeneralColour2 = New System.Windows.Forms.Label
       Me.ComboBoxGeneralColour2 = New System.Windows.Forms.ComboBox
       Me.ComboBoxGeneralScheme = New System.Windows.Forms.ComboBox
       Me.LabelGeneralColour1 = New System.Windows.Forms.Label
       Me.ComboBoxGeneralColour1 = New System.Windows.Forms.ComboBox
       Me.LabelGeneralScheme = New System.Windows.Forms.Label
       Me.LabelGeneralSystem = New System.Windows.Forms.Label
       Me.ComboBoxGeneralSystem = New System.Windows.Forms.ComboBox
       Me.GroupBoxGeneralKeys = New System.Windows.Forms.GroupBox
       Me.CheckBoxGeneralKeysShift = New System.Windows.Forms.CheckBox
       Me.CheckBoxGeneralKeysLock = New System.Windows.Forms.CheckBox
       Me.CheckBoxGeneralKeysAlt = New System.Windows.Forms.CheckBox
       Me.CheckBoxGeneralKeysCtrl = New System.Windows.Forms.CheckBox
       Me.TabPageSymbols = New System.Windows.Forms.TabPage
       Me.GroupBoxSymbolsDates = New System.Windows.Forms.GroupBox
       Me.LabelSymbolsDatesDay = New System.Windows.Forms.Label
       Me.ComboBoxSymbolsDatesDay = New System.Windows.Forms.ComboBox
       Me.LabelSymbolsDatesWeek = New System.Windows.Forms.Label
       Me.ComboBoxSymbolsDatesWeek = New System.Windows.Forms.ComboBox
       Me.LabelSymbolsDatesMonth = New System.Windows.Forms.Label
       Me.ComboBoxSymbolsDatesYear = New System.Windows.Forms.ComboBox
       Me.LabelSymbolsDatesYear = New System.Windows.Forms.Label
       Me.ComboBoxSymbolsDatesMonth = New System.Windows.Forms.ComboBox
       Me.GroupBoxSymbolsOthers = New System.Windows.Forms.GroupBox
       Me.LabelSymbolsOthersFont = New System.Windows.Forms.Label
       Me.ComboBoxSymbolsOthersFont = New System.Windows.Forms.ComboBox
       Me.LabelSymbolsOthersSymbols = New System.Windows.Forms.Label
       Me.ComboBoxSymbolsOthersSymbols = New System.Windows.Forms.ComboBox
       Me.LabelSymbolsOthersSigns = New System.Windows.Forms.Label
       Me.ComboBoxSymbolsOthersSigns = New System.Windows.Forms.ComboBox
       Me.GroupBoxGeneralProjection = New System.Windows.Forms.GroupBox
       Me.TextBoxProjectionDistance = New System.Windows.Forms.TextBox
       Me.LabelProjectionDistance = New System.Windows.Forms.Label
       Me.CheckBoxProjectionPerspective = New System.Windows.Forms.CheckBox
       Me.CheckBoxProjectionIsometric60 = New System.Windows.Forms.CheckBox
       Me.CheckBoxProjectionIsometric = New System.Windows.Forms.CheckBox
       Me.CheckBoxProjectionFlat = New System.Windows.Forms.CheckBox
       Me.GroupBoxZoomFactor = New System.Windows.Forms.GroupBox
       Me.TrackBarZoomFactor = New System.Windows.Forms.TrackBar
       Me.PictureBoxZoomFactor = New System.Windows.Forms.PictureBox
       Me.GroupBoxGlobalUnits = New System.Windows.Forms.GroupBox
       Me.PictureBoxGlobalUnits = New System.Windows.Forms.PictureBox
       Me.TrackBarGlobalUnits = New System.Windows.Forms.TrackBar
       Me.GroupBoxGlobalSelections = New System.Windows.Forms.GroupBox
       Me.LabelMeasureUnits = New System.Windows.Forms.Label
       Me.ComboBoxMeasureUnits = New System.Windows.Forms.ComboBox
       Me.TextBoxTitle = New System.Windows.Forms.TextBox
       Me.LabelTitle = New System.Windows.Forms.Label
       Me.CheckBoxViewNi = New System.Windows.Forms.CheckBox
       Me.CheckBoxViewCampus = New System.Windows.Forms.CheckBox
       Me.CheckBoxViewSea = New System.Windows.Forms.CheckBox
       Me.CheckBoxGlobe = New System.Windows.Forms.CheckBox
       Me.CheckBoxPanelOnImage = New System.Windows.Forms.CheckBox
       Me.TabPageText = New System.Windows.Forms.TabPage
       Me.GroupBoxTextFonts = New System.Windows.Forms.GroupBox
       Me.GroupBoxTextSize = New System.Windows.Forms.GroupBox
       Me.PictureBoxTextSize = New System.Windows.Forms.PictureBox
       Me.TextBoxTextBorder = New System.Windows.Forms.TextBox
       Me.LabelTextBorder = New System.Windows.Forms.Label
       Me.LabelTextFont = New System.Windows.Forms.Label
       Me.ButtonTextFont = New System.Windows.Forms.Button
       Me.TextBoxTextFont = New System.Windows.Forms.TextBox
       Me.PictureBoxTextShift = New System.Windows.Forms.PictureBox
       Me.PictureBoxTextSelect = New System.Windows.Forms.PictureBox
       Me.TextBoxTextSize = New System.Windows.Forms.TextBox
       Me.LabelTextSize = New System.Windows.Forms.Label
       Me.TextBoxEquationSize = New System.Windows.Forms.TextBox
       Me.LabelEquationSize = New System.Windows.Forms.Label
       Me.CheckBoxTextShift = New System.Windows.Forms.CheckBox
       Me.CheckBoxTextSelect = New System.Windows.Forms.CheckBox
       Me.GroupBoxTextLinesPrimaryLines = New System.Windows.Forms.GroupBox
       Me.CheckBoxTextLinesDash = New System.Windows.Forms.CheckBox
       Me.PictureBoxTextLinesColourPrimaryLines = New System.Windows.Forms.PictureBox
       Me.CheckBoxTextLinesPixelWidth = New System.Windows.Forms.CheckBox
       Me.CheckBoxTextLinesColour = New System.Windows.Forms.CheckBox
       Me.LabelTextLinesColours = New System.Windows.Forms.Label
       Me.ComboBoxTextLinesColours = New System.Windows.Forms.ComboBox
       Me.GroupBoxTextImage = New System.Windows.Forms.GroupBox
       Me.ButtonTextImage = New System.Windows.Forms.Button
       Me.PictureBoxTextImage = New System.Windows.Forms.PictureBox
       Me.TextBoxTextImage = New System.Windows.Forms.TextBox
       Me.LabelTextImage = New System.Windows.Forms.Label
       Me.GroupBoxTextTitle = New System.Windows.Forms.GroupBox
       Me.LabelTextTitleColours = New System.Windows.Forms.Label
       Me.ComboBoxTextTitleColours = New System.Windows.Forms.ComboBox
       Me.TabPageViews = New System.Windows.Forms.TabPage
       Me.GroupBoxViewsDirectedView = New System.Windows.Forms.GroupBox
       Me.CheckBoxViewsDirectedViewAltPan = New System.Windows.Forms.CheckBox
       Me.CheckBoxViewsDirectedViewShowMap = New System.Windows.Forms.CheckBox
       Me.CheckBoxViewsDirectedFollow = New System.Windows.Forms.CheckBox
       Me.GroupBoxViewsLatLong = New System.Windows.Forms.GroupBox
       Me.CheckBoxViewsLatLongAltPan = New System.Windows.Forms.CheckBox
       Me.CheckBoxViewsLatLongShowMap = New System.Windows.Forms.CheckBox
       Me.CheckBoxViewsLatLongSideOnMap = New System.Windows.Forms.CheckBox
       Me.GroupBoxViewsBackground = New System.Windows.Forms.GroupBox
       Me.TrackBarViewsBackground = New System.Windows.Forms.TrackBar
       Me.PictureBoxViewsBackground = New System.Windows.Forms.PictureBox
       Me.GroupBoxViewsView = New System.Windows.Forms.GroupBox
       Me.PictureBoxViewsView = New System.Windows.Forms.PictureBox
       Me.TrackBarViewsView = New System.Windows.Forms.TrackBar
       Me.TabPagePoints = New System.Windows.Forms.TabPage
       Me.ButtonTextPointsColours = New System.Windows.Forms.Button
       Me.ButtonTextPrimeColours = New System.Windows.Forms.Button
       Me.ButtonTextHoraColours = New System.Windows.Forms.Button
       Me.ButtonTextDegreeColours = New System.Windows.Forms.Button
       Me.ButtonTextSignColours = New System.Windows.Forms.Button
       Me.ListBoxTextPoints = New System.Windows.Forms.ListBox
       Me.ButtonOK = New System.Windows.Forms.Button
       Me.ButtonCancel = New System.Windows.Forms.Button
       Me.LabelSystem = New System.Windows.Forms.Label
       Me.LabelSystemName = New System.Windows.Forms.Label
       Me.TabControlOptions.SuspendLayout()
       Me.TabPageGeneral.SuspendLayout()
       Me.GroupBoxGeneralMisc.SuspendLayout()
       CType(Me.TrackBarPercentages, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.GroupBoxGeneralPictureSize.SuspendLayout()
       Me.GroupBoxGeneralBackground.SuspendLayout()
       Me.GroupBoxGeneralColours.SuspendLayout()
       Me.GroupBoxGeneralKeys.SuspendLayout()
       Me.TabPageSymbols.SuspendLayout()
       Me.GroupBoxSymbolsDates.SuspendLayout()
       Me.GroupBoxSymbolsOthers.SuspendLayout()
       Me.GroupBoxGeneralProjection.SuspendLayout()
       Me.GroupBoxZoomFactor.SuspendLayout()
       CType(Me.TrackBarZoomFactor, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.PictureBoxZoomFactor, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.GroupBoxGlobalUnits.SuspendLayout()
       CType(Me.PictureBoxGlobalUnits, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.TrackBarGlobalUnits, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.GroupBoxGlobalSelections.SuspendLayout()
       Me.TabPageText.SuspendLayout()
       Me.GroupBoxTextFonts.SuspendLayout()
       Me.GroupBoxTextSize.SuspendLayout()
       CType(Me.PictureBoxTextSize, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.PictureBoxTextShift, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.PictureBoxTextSelect, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.GroupBoxTextLinesPrimaryLines.SuspendLayout()
       CType(Me.PictureBoxTextLinesColourPrimaryLines, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.GroupBoxTextImage.SuspendLayout()
       CType(Me.PictureBoxTextImage, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.GroupBoxTextTitle.SuspendLayout()
       Me.TabPageViews.SuspendLayout()
       Me.GroupBoxViewsDirectedView.SuspendLayout()
       Me.GroupBoxViewsLatLong.SuspendLayout()
       Me.GroupBoxViewsBackground.SuspendLayout()
       CType(Me.TrackBarViewsBackground, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.PictureBoxViewsBackground, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.GroupBoxViewsView.SuspendLayout()
       CType(Me.PictureBoxViewsView, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.TrackBarViewsView, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.TabPagePoints.SuspendLayout()
       Me.SuspendLayout()
       '
       'TabControlOptions
       '
       Me.TabControlOptions.Controls.Add(Me.TabPageGeneral)
       Me.TabControlOptions.Controls.Add(Me.TabPageSymbols)
       Me.TabControlOptions.Controls.Add(Me.TabPageText)
       Me.TabControlOptions.Controls.Add(Me.TabPageViews)
       Me.TabControlOptions.Controls.Add(Me.TabPagePoints)
       Me.TabControlOptions.Location = New System.Drawing.Point(12, 35)
       Me.TabControlOptions.Multiline = True
       Me.TabControlOptions.Name = "TabControlOptions"
       Me.TabControlOptions.SelectedIndex = 0
       Me.TabControlOptions.Size = New System.Drawing.Size(661, 408)
       Me.TabControlOptions.TabIndex = 0
       '
       'TabPageGeneral
       '
       Me.TabPageGeneral.BackColor = System.Drawing.Color.White
       Me.TabPageGeneral.Controls.Add(Me.GroupBoxGeneralMisc)
       Me.TabPageGeneral.Controls.Add(Me.GroupBoxGeneralPictureSize)
       Me.TabPageGeneral.Controls.Add(Me.GroupBoxGeneralBackground)
       Me.TabPageGeneral.Controls.Add(Me.GroupBoxGeneralColours)
       Me.TabPageGeneral.Controls.Add(Me.GroupBoxGeneralKeys)
       Me.TabPageGeneral.Location = New System.Drawing.Point(4, 22)
       Me.TabPageGeneral.Name = "TabPageGeneral"
       Me.TabPageGeneral.Padding = New System.Windows.Forms.Padding(3)
       Me.TabPageGeneral.Size = New System.Drawing.Size(653, 382)
       Me.TabPageGeneral.TabIndex = 0
       Me.TabPageGeneral.Text = "General"
       '
       'GroupBoxGeneralMisc
       '
       Me.GroupBoxGeneralMisc.Controls.Add(Me.TrackBarPercentages)
       Me.GroupBoxGeneralMisc.Controls.Add(Me.TextBoxPercentages)
       Me.GroupBoxGeneralMisc.Location = New System.Drawing.Point(11, 331)
       Me.GroupBoxGeneralMisc.Name = "GroupBoxGeneralMisc"
       Me.GroupBoxGeneralMisc.Size = New System.Drawing.Size(426, 45)
       Me.GroupBoxGeneralMisc.TabIndex = 0
       Me.GroupBoxGeneralMisc.TabStop = False
       Me.GroupBoxGeneralMisc.Text = "Text Transparency"
       '
       'TrackBarPercentages
       '
       Me.TrackBarPercentages.AutoSize = False
       Me.TrackBarPercentages.Location = New System.Drawing.Point(118, 14)
       Me.TrackBarPercentages.Maximum = 100
       Me.TrackBarPercentages.Minimum = 1
       Me.TrackBarPercentages.Name = "TrackBarPercentages"
       Me.TrackBarPercentages.Size = New System.Drawing.Size(221, 24)
       Me.TrackBarPercentages.TabIndex = 4
       Me.TrackBarPercentages.TickStyle = System.Windows.Forms.TickStyle.None
       Me.TrackBarPercentages.Value = 8
       '
       'TextBoxPercentages
       '
       Me.TextBoxPercentages.Location = New System.Drawing.Point(345, 15)
       Me.TextBoxPercentages.Name = "TextBoxPercentages"
       Me.TextBoxPercentages.Size = New System.Drawing.Size(66, 20)
       Me.TextBoxPercentages.TabIndex = 2
       '
       'GroupBoxGeneralPictureSize
       '
       Me.GroupBoxGeneralPictureSize.Controls.Add(Me.TextBoxPictureSize)
       Me.GroupBoxGeneralPictureSize.Controls.Add(Me.LabelPictureSize)
       Me.GroupBoxGeneralPictureSize.Controls.Add(Me.LabelPicHeight)
       Me.GroupBoxGeneralPictureSize.Controls.Add(Me.TextBoxPicWidth)
       Me.GroupBoxGeneralPictureSize.Controls.Add(Me.TextBoxPicHeight)
       Me.GroupBoxGeneralPictureSize.Controls.Add(Me.LabelPicWidth)
       Me.GroupBoxGeneralPictureSize.Location = New System.Drawing.Point(443, 8)
       Me.GroupBoxGeneralPictureSize.Name = "GroupBoxGeneralPictureSize"
       Me.GroupBoxGeneralPictureSize.Size = New System.Drawing.Size(204, 368)
       Me.GroupBoxGeneralPictureSize.TabIndex = 15
       Me.GroupBoxGeneralPictureSize.TabStop = False
       Me.GroupBoxGeneralPictureSize.Text = "Picture Size"
       '
       'TextBoxPictureSize
       '
       Me.TextBoxPictureSize.Location = New System.Drawing.Point(157, 62)
       Me.TextBoxPictureSize.Name = "TextBoxPictureSize"
       Me.TextBoxPictureSize.Size = New System.Drawing.Size(44, 20)
       Me.TextBoxPictureSize.TabIndex = 8
       Me.TextBoxPictureSize.Text = "%"
       '
       'LabelPictureSize
       '
       Me.LabelPictureSize.Location = New System.Drawing.Point(6, 65)
       Me.LabelPictureSize.Name = "LabelPictureSize"
       Me.LabelPictureSize.Size = New System.Drawing.Size(145, 13)
       Me.LabelPictureSize.TabIndex = 9
       Me.LabelPictureSize.Text = "Panel Percentage Size"
       Me.LabelPictureSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
       '
       'LabelPicHeight
       '
       Me.LabelPicHeight.Location = New System.Drawing.Point(6, 91)
       Me.LabelPicHeight.Name = "LabelPicHeight"
       Me.LabelPicHeight.Size = New System.Drawing.Size(145, 13)
       Me.LabelPicHeight.TabIndex = 7
       Me.LabelPicHeight.Text = "Bitmap Height"
       Me.LabelPicHeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
       '
       'TextBoxPicWidth
       '
       Me.TextBoxPicWidth.Location = New System.Drawing.Point(157, 36)
       Me.TextBoxPicWidth.Name = "TextBoxPicWidth"
       Me.TextBoxPicWidth.Size = New System.Drawing.Size(44, 20)
       Me.TextBoxPicWidth.TabIndex = 4
       Me.TextBoxPicWidth.Text = "%"
       '
       'TextBoxPicHeight
       '
       Me.TextBoxPicHeight.Location = New System.Drawing.Point(158, 88)
       Me.TextBoxPicHeight.Name = "TextBoxPicHeight"
       Me.TextBoxPicHeight.Size = New System.Drawing.Size(43, 20)
       Me.TextBoxPicHeight.TabIndex = 6
       Me.TextBoxPicHeight.Text = "1000"
       '
       'LabelPicWidth
       '
       Me.LabelPicWidth.Location = New System.Drawing.Point(6, 39)
       Me.LabelPicWidth.Name = "LabelPicWidth"
       Me.LabelPicWidth.Size = New System.Drawing.Size(145, 13)
       Me.LabelPicWidth.TabIndex = 5
       Me.LabelPicWidth.Text = "Bitmap Width"
       Me.LabelPicWidth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
       '
       'GroupBoxGeneralBackground
       '
       Me.GroupBoxGeneralBackground.Controls.Add(Me.CheckBoxGeneralBackgroundSolid)
       Me.GroupBoxGeneralBackground.Controls.Add(Me.CheckBoxGeneralBackgroundGradient)
       Me.GroupBoxGeneralBackground.Controls.Add(Me.CheckBoxGeneralBackgroundImage)
       Me.GroupBoxGeneralBackground.Location = New System.Drawing.Point(434, 261)
       Me.GroupBoxGeneralBackground.Name = "GroupBoxGeneralBackground"
       Me.GroupBoxGeneralBackground.Size = New System.Drawing.Size(213, 115)
       Me.GroupBoxGeneralBackground.TabIndex = 14
       Me.GroupBoxGeneralBackground.TabStop = False
       Me.GroupBoxGeneralBackground.Text = "Background"
       Me.GroupBoxGeneralBackground.Visible = False
       '
       'CheckBoxGeneralBackgroundSolid
       '
       Me.CheckBoxGeneralBackgroundSolid.AutoSize = True
       Me.CheckBoxGeneralBackgroundSolid.Location = New System.Drawing.Point(9, 70)
       Me.CheckBoxGeneralBackgroundSolid.Name = "CheckBoxGeneralBackgroundSolid"
       Me.CheckBoxGeneralBackgroundSolid.Size = New System.Drawing.Size(150, 17)
       Me.CheckBoxGeneralBackgroundSolid.TabIndex = 2
       Me.CheckBoxGeneralBackgroundSolid.Text = "Solid Background Colour"
       Me.CheckBoxGeneralBackgroundSolid.UseVisualStyleBackColor = True
       Me.CheckBoxGeneralBackgroundSolid.Visible = False
       '
       'CheckBoxGeneralBackgroundGradient
       '
       Me.CheckBoxGeneralBackgroundGradient.AutoSize = True
       Me.CheckBoxGeneralBackgroundGradient.Location = New System.Drawing.Point(9, 47)
       Me.CheckBoxGeneralBackgroundGradient.Name = "CheckBoxGeneralBackgroundGradient"
       Me.CheckBoxGeneralBackgroundGradient.Size = New System.Drawing.Size(128, 17)
       Me.CheckBoxGeneralBackgroundGradient.TabIndex = 1
       Me.CheckBoxGeneralBackgroundGradient.Text = "Gradient Background"
       Me.CheckBoxGeneralBackgroundGradient.UseVisualStyleBackColor = True
       Me.CheckBoxGeneralBackgroundGradient.Visible = False
       '
       'CheckBoxGeneralBackgroundImage
       '
       Me.CheckBoxGeneralBackgroundImage.AutoSize = True
       Me.CheckBoxGeneralBackgroundImage.Location = New System.Drawing.Point(9, 23)
       Me.CheckBoxGeneralBackgroundImage.Name = "CheckBoxGeneralBackgroundImage"
       Me.CheckBoxGeneralBackgroundImage.Size = New System.Drawing.Size(106, 17)
       Me.CheckBoxGeneralBackgroundImage.TabIndex = 0
       Me.CheckBoxGeneralBackgroundImage.Text = "Image Surface"
       Me.CheckBoxGeneralBackgroundImage.UseVisualStyleBackColor = True
       Me.CheckBoxGeneralBackgroundImage.Visible = False
       '
       'GroupBoxGeneralColours
       '
       Me.GroupBoxGeneralColours.Controls.Add(Me.LabelGeneralColour11)
       Me.GroupBoxGeneralColours.Controls.Add(Me.ComboBoxGeneralColour11)
       Me.GroupBoxGeneralColours.Controls.Add(Me.LabelGeneralColour10)
       Me.GroupBoxGeneralColours.Controls.Add(Me.ComboBoxGeneralColour10)
       Me.GroupBoxGeneralColours.Controls.Add(Me.LabelGeneralColour9)
       Me.GroupBoxGeneralColours.Controls.Add(Me.ComboBoxGeneralColour9)
       Me.GroupBoxGeneralColours.Controls.Add(Me.LabelGeneralColour8)
       Me.GroupBoxGeneralColours.Controls.Add(Me.ButtonGeneralSetColours)
       Me.GroupBoxGeneralColours.Controls.Add(Me.ComboBoxGeneralColour8)
       Me.GroupBoxGeneralColours.Controls.Add(Me.LabelGeneralColour7)
       Me.GroupBoxGeneralColours.Controls.Add(Me.ButtonGeneralResetColours)
       Me.GroupBoxGeneralColours.Controls.Add(Me.ComboBoxGeneralColour7)
       Me.GroupBoxGeneralColours.Controls.Add(Me.LabelGeneralColour6)
       Me.GroupBoxGeneralColours.Controls.Add(Me.ComboBoxGeneralColour6)
       Me.GroupBoxGeneralColours.Controls.Add(Me.LabelGeneralColour5)
       Me.GroupBoxGeneralColours.Controls.Add(Me.ComboBoxGeneralColour5)
       Me.GroupBoxGeneralColours.Controls.Add(Me.LabelGeneralColour4)
       Me.GroupBoxGeneralColours.Controls.Add(Me.ComboBoxGeneralColour4)
       Me.GroupBoxGeneralColours.Controls.Add(Me.LabelGeneralColour3)
       Me.GroupBoxGeneralColours.Controls.Add(Me.ComboBoxGeneralColour3)
       Me.GroupBoxGeneralColours.Controls.Add(Me.LabelGeneralColour2)
       Me.GroupBoxGeneralColours.Controls.Add(Me.ComboBoxGeneralColour2)
       Me.GroupBoxGeneralColours.Controls.Add(Me.ComboBoxGeneralScheme)
       Me.GroupBoxGeneralColours.Controls.Add(Me.LabelGeneralColour1)
       Me.GroupBoxGeneralColours.Controls.Add(Me.ComboBoxGeneralColour1)
       Me.GroupBoxGeneralColours.Controls.Add(Me.LabelGeneralScheme)
       Me.GroupBoxGeneralColours.Controls.Add(Me.LabelGeneralSystem)
       Me.GroupBoxGeneralColours.Controls.Add(Me.ComboBoxGeneralSystem)
       Me.GroupBoxGeneralColours.Location = New System.Drawing.Point(11, 8)
       Me.GroupBoxGeneralColours.Name = "GroupBoxGeneralColours"
       Me.GroupBoxGeneralColours.Size = New System.Drawing.Size(426, 320)
       Me.GroupBoxGeneralColours.TabIndex = 4
       Me.GroupBoxGeneralColours.TabStop = False
       Me.GroupBoxGeneralColours.Text = "Colours"
       '
       'LabelGeneralColour11
       '
       Me.LabelGeneralColour11.Location = New System.Drawing.Point(5, 295)
       Me.LabelGeneralColour11.Name = "LabelGeneralColour11"
       Me.LabelGeneralColour11.Size = New System.Drawing.Size(160, 13)
       Me.LabelGeneralColour11.TabIndex = 40
       Me.LabelGeneralColour11.Text = "Other"
       Me.LabelGeneralColour11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
       '
       'ComboBoxGeneralColour11
       '
       Me.ComboBoxGeneralColour11.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxGeneralColour11.DropDownHeight = 200
       Me.ComboBoxGeneralColour11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxGeneralColour11.FormattingEnabled = True
       Me.ComboBoxGeneralColour11.IntegralHeight = False
       Me.ComboBoxGeneralColour11.Location = New System.Drawing.Point(172, 292)
       Me.ComboBoxGeneralColour11.Name = "ComboBoxGeneralColour11"
       Me.ComboBoxGeneralColour11.Size = New System.Drawing.Size(125, 21)
       Me.ComboBoxGeneralColour11.TabIndex = 39
       '
       'LabelGeneralColour10
       '
       Me.LabelGeneralColour10.Location = New System.Drawing.Point(5, 273)
       Me.LabelGeneralColour10.Name = "LabelGeneralColour10"
       Me.LabelGeneralColour10.Size = New System.Drawing.Size(160, 13)
       Me.LabelGeneralColour10.TabIndex = 38
       Me.LabelGeneralColour10.Text = "Other"
       Me.LabelGeneralColour10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
       '
       'ComboBoxGeneralColour10
       '
       Me.ComboBoxGeneralColour10.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxGeneralColour10.DropDownHeight = 200
       Me.ComboBoxGeneralColour10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxGeneralColour10.FormattingEnabled = True
       Me.ComboBoxGeneralColour10.IntegralHeight = False
       Me.ComboBoxGeneralColour10.Location = New System.Drawing.Point(172, 270)
       Me.ComboBoxGeneralColour10.Name = "ComboBoxGeneralColour10"
       Me.ComboBoxGeneralColour10.Size = New System.Drawing.Size(125, 21)
       Me.ComboBoxGeneralColour10.TabIndex = 37
       '
       'LabelGeneralColour9
       '
       Me.LabelGeneralColour9.Location = New System.Drawing.Point(5, 251)
       Me.LabelGeneralColour9.Name = "LabelGeneralColour9"
       Me.LabelGeneralColour9.Size = New System.Drawing.Size(160, 13)
       Me.LabelGeneralColour9.TabIndex = 36
       Me.LabelGeneralColour9.Text = "Symbols"
       Me.LabelGeneralColour9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
       '
       'ComboBoxGeneralColour9
       '
       Me.ComboBoxGeneralColour9.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxGeneralColour9.DropDownHeight = 200
       Me.ComboBoxGeneralColour9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxGeneralColour9.FormattingEnabled = True
       Me.ComboBoxGeneralColour9.IntegralHeight = False
       Me.ComboBoxGeneralColour9.Location = New System.Drawing.Point(172, 248)
       Me.ComboBoxGeneralColour9.Name = "ComboBoxGeneralColour9"
       Me.ComboBoxGeneralColour9.Size = New System.Drawing.Size(125, 21)
       Me.ComboBoxGeneralColour9.TabIndex = 35
       '
       'LabelGeneralColour8
       '
       Me.LabelGeneralColour8.Location = New System.Drawing.Point(5, 229)
       Me.LabelGeneralColour8.Name = "LabelGeneralColour8"
       Me.LabelGeneralColour8.Size = New System.Drawing.Size(160, 13)
       Me.LabelGeneralColour8.TabIndex = 34
       Me.LabelGeneralColour8.Text = "Labels"
       Me.LabelGeneralColour8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
       '
       'ButtonGeneralSetColours
       '
       Me.ButtonGeneralSetColours.Location = New System.Drawing.Point(309, 42)
       Me.ButtonGeneralSetColours.Name = "ButtonGeneralSetColours"
       Me.ButtonGeneralSetColours.Size = New System.Drawing.Size(111, 21)
       Me.ButtonGeneralSetColours.TabIndex = 16
       Me.ButtonGeneralSetColours.Text = "Set Colours"
       Me.ButtonGeneralSetColours.UseVisualStyleBackColor = True
       '
       'ComboBoxGeneralColour8
       '
       Me.ComboBoxGeneralColour8.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxGeneralColour8.DropDownHeight = 200
       Me.ComboBoxGeneralColour8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxGeneralColour8.FormattingEnabled = True
       Me.ComboBoxGeneralColour8.IntegralHeight = False
       Me.ComboBoxGeneralColour8.Location = New System.Drawing.Point(172, 226)
       Me.ComboBoxGeneralColour8.Name = "ComboBoxGeneralColour8"
       Me.ComboBoxGeneralColour8.Size = New System.Drawing.Size(125, 21)
       Me.ComboBoxGeneralColour8.TabIndex = 33
       '
       'LabelGeneralColour7
       '
       Me.LabelGeneralColour7.Location = New System.Drawing.Point(5, 207)
       Me.LabelGeneralColour7.Name = "LabelGeneralColour7"
       Me.LabelGeneralColour7.Size = New System.Drawing.Size(160, 13)
       Me.LabelGeneralColour7.TabIndex = 32
       Me.LabelGeneralColour7.Text = "Selection"
       Me.LabelGeneralColour7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
       '
       'ButtonGeneralResetColours
       '
       Me.ButtonGeneralResetColours.Location = New System.Drawing.Point(309, 69)
       Me.ButtonGeneralResetColours.Name = "ButtonGeneralResetColours"
       Me.ButtonGeneralResetColours.Size = New System.Drawing.Size(111, 21)
       Me.ButtonGeneralResetColours.TabIndex = 18
       Me.ButtonGeneralResetColours.Text = "Reset Colours"
       Me.ButtonGeneralResetColours.UseVisualStyleBackColor = True
       '
       'ComboBoxGeneralColour7
       '
       Me.ComboBoxGeneralColour7.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxGeneralColour7.DropDownHeight = 200
       Me.ComboBoxGeneralColour7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxGeneralColour7.FormattingEnabled = True
       Me.ComboBoxGeneralColour7.IntegralHeight = False
       Me.ComboBoxGeneralColour7.Location = New System.Drawing.Point(172, 204)
       Me.ComboBoxGeneralColour7.Name = "ComboBoxGeneralColour7"
       Me.ComboBoxGeneralColour7.Size = New System.Drawing.Size(125, 21)
       Me.ComboBoxGeneralColour7.TabIndex = 31
       '
       'LabelGeneralColour6
       '
       Me.LabelGeneralColour6.Location = New System.Drawing.Point(5, 185)
       Me.LabelGeneralColour6.Name = "LabelGeneralColour6"
       Me.LabelGeneralColour6.Size = New System.Drawing.Size(160, 13)
       Me.LabelGeneralColour6.TabIndex = 30
       Me.LabelGeneralColour6.Text = "Highlight"
       Me.LabelGeneralColour6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
       '
       'ComboBoxGeneralColour6
       '
       Me.ComboBoxGeneralColour6.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxGeneralColour6.DropDownHeight = 200
       Me.ComboBoxGeneralColour6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxGeneralColour6.FormattingEnabled = True
       Me.ComboBoxGeneralColour6.IntegralHeight = False
       Me.ComboBoxGeneralColour6.Location = New System.Drawing.Point(172, 182)
       Me.ComboBoxGeneralColour6.Name = "ComboBoxGeneralColour6"
       Me.ComboBoxGeneralColour6.Size = New System.Drawing.Size(125, 21)
       Me.ComboBoxGeneralColour6.TabIndex = 29
       '
       'LabelGeneralColour5
       '
       Me.LabelGeneralColour5.Location = New System.Drawing.Point(5, 163)
       Me.LabelGeneralColour5.Name = "LabelGeneralColour5"
       Me.LabelGeneralColour5.Size = New System.Drawing.Size(160, 13)
       Me.LabelGeneralColour5.TabIndex = 28
       Me.LabelGeneralColour5.Text = "Grid"
       Me.LabelGeneralColour5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
       '
       'ComboBoxGeneralColour5
       '
       Me.ComboBoxGeneralColour5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxGeneralColour5.DropDownHeight = 200
       Me.ComboBoxGeneralColour5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxGeneralColour5.FormattingEnabled = True
       Me.ComboBoxGeneralColour5.IntegralHeight = False
       Me.ComboBoxGeneralColour5.Location = New System.Drawing.Point(172, 160)
       Me.ComboBoxGeneralColour5.Name = "ComboBoxGeneralColour5"
       Me.ComboBoxGeneralColour5.Size = New System.Drawing.Size(125, 21)
       Me.ComboBoxGeneralColour5.TabIndex = 27
       '
       'LabelGeneralColour4
       '
       Me.LabelGeneralColour4.Location = New System.Drawing.Point(5, 141)
       Me.LabelGeneralColour4.Name = "LabelGeneralColour4"
       Me.LabelGeneralColour4.Size = New System.Drawing.Size(160, 13)
       Me.LabelGeneralColour4.TabIndex = 26
       Me.LabelGeneralColour4.Text = "Points"
       Me.LabelGeneralColour4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
       '
       'ComboBoxGeneralColour4
       '
       Me.ComboBoxGeneralColour4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxGeneralColour4.DropDownHeight = 200
       Me.ComboBoxGeneralColour4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxGeneralColour4.FormattingEnabled = True
       Me.ComboBoxGeneralColour4.IntegralHeight = False
       Me.ComboBoxGeneralColour4.Location = New System.Drawing.Point(172, 138)
       Me.ComboBoxGeneralColour4.Name = "ComboBoxGeneralColour4"
       Me.ComboBoxGeneralColour4.Size = New System.Drawing.Size(125, 21)
       Me.ComboBoxGeneralColour4.TabIndex = 25
       '
       'LabelGeneralColour3
       '
       Me.LabelGeneralColour3.Location = New System.Drawing.Point(5, 119)
       Me.LabelGeneralColour3.Name = "LabelGeneralColour3"
       Me.LabelGeneralColour3.Size = New System.Drawing.Size(160, 13)
       Me.LabelGeneralColour3.TabIndex = 24
       Me.LabelGeneralColour3.Text = "Lines"
       Me.LabelGeneralColour3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
       '
       'ComboBoxGeneralColour3
       '
       Me.ComboBoxGeneralColour3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxGeneralColour3.DropDownHeight = 200
       Me.ComboBoxGeneralColour3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxGeneralColour3.FormattingEnabled = True
       Me.ComboBoxGeneralColour3.IntegralHeight = False
       Me.ComboBoxGeneralColour3.Location = New System.Drawing.Point(172, 116)
       Me.ComboBoxGeneralColour3.Name = "ComboBoxGeneralColour3"
       Me.ComboBoxGeneralColour3.Size = New System.Drawing.Size(125, 21)
       Me.ComboBoxGeneralColour3.TabIndex = 23
       '
       'LabelGeneralColour2
       '
       Me.LabelGeneralColour2.Location = New System.Drawing.Point(5, 97)
       Me.LabelGeneralColour2.Name = "LabelGeneralColour2"
       Me.LabelGeneralColour2.Size = New System.Drawing.Size(160, 13)
       Me.LabelGeneralColour2.TabIndex = 22
       Me.LabelGeneralColour2.Text = "Text"
       Me.LabelGeneralColour2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
       '
       'ComboBoxGeneralColour2
       '
       Me.ComboBoxGeneralColour2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxGeneralColour2.DropDownHeight = 200
       Me.ComboBoxGeneralColour2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxGeneralColour2.FormattingEnabled = True
       Me.ComboBoxGeneralColour2.IntegralHeight = False
       Me.ComboBoxGeneralColour2.Location = New System.Drawing.Point(172, 94)
       Me.ComboBoxGeneralColour2.Name = "ComboBoxGeneralColour2"
       Me.ComboBoxGeneralColour2.Size = New System.Drawing.Size(125, 21)
       Me.ComboBoxGeneralColour2.TabIndex = 21
       '
       'ComboBoxGeneralScheme
       '
       Me.ComboBoxGeneralScheme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxGeneralScheme.FormattingEnabled = True
       Me.ComboBoxGeneralScheme.Items.AddRange(New Object() {"Default"})
       Me.ComboBoxGeneralScheme.Location = New System.Drawing.Point(148, 46)
       Me.ComboBoxGeneralScheme.Name = "ComboBoxGeneralScheme"
       Me.ComboBoxGeneralScheme.Size = New System.Drawing.Size(149, 21)
       Me.ComboBoxGeneralScheme.TabIndex = 20
       '
       'LabelGeneralColour1
       '
       Me.LabelGeneralColour1.Location = New System.Drawing.Point(5, 75)
       Me.LabelGeneralColour1.Name = "LabelGeneralColour1"
       Me.LabelGeneralColour1.Size = New System.Drawing.Size(160, 13)
       Me.LabelGeneralColour1.TabIndex = 13
       Me.LabelGeneralColour1.Text = "Background"
       Me.LabelGeneralColour1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
       '
       'ComboBoxGeneralColour1
       '
       Me.ComboBoxGeneralColour1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxGeneralColour1.DropDownHeight = 200
       Me.ComboBoxGeneralColour1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxGeneralColour1.FormattingEnabled = True
       Me.ComboBoxGeneralColour1.IntegralHeight = False
       Me.ComboBoxGeneralColour1.Location = New System.Drawing.Point(172, 72)
       Me.ComboBoxGeneralColour1.Name = "ComboBoxGeneralColour1"
       Me.ComboBoxGeneralColour1.Size = New System.Drawing.Size(125, 21)
       Me.ComboBoxGeneralColour1.TabIndex = 12
       '
       'LabelGeneralScheme
       '
       Me.LabelGeneralScheme.AutoSize = True
       Me.LabelGeneralScheme.Location = New System.Drawing.Point(96, 49)
       Me.LabelGeneralScheme.Name = "LabelGeneralScheme"
       Me.LabelGeneralScheme.Size = New System.Drawing.Size(46, 13)
       Me.LabelGeneralScheme.TabIndex = 9
       Me.LabelGeneralScheme.Text = "Scheme"
       '
       'LabelGeneralSystem
       '
       Me.LabelGeneralSystem.AutoSize = True
       Me.LabelGeneralSystem.Location = New System.Drawing.Point(6, 21)
       Me.LabelGeneralSystem.Name = "LabelGeneralSystem"
       Me.LabelGeneralSystem.Size = New System.Drawing.Size(74, 13)
       Me.LabelGeneralSystem.TabIndex = 7
       Me.LabelGeneralSystem.Text = "Colour System"
       '
       'ComboBoxGeneralSystem
       '
       Me.ComboBoxGeneralSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxGeneralSystem.FormattingEnabled = True
       Me.ComboBoxGeneralSystem.Items.AddRange(New Object() {"Default"})
       Me.ComboBoxGeneralSystem.Location = New System.Drawing.Point(86, 18)
       Me.ComboBoxGeneralSystem.Name = "ComboBoxGeneralSystem"
       Me.ComboBoxGeneralSystem.Size = New System.Drawing.Size(211, 21)
       Me.ComboBoxGeneralSystem.TabIndex = 0
       '
       'GroupBoxGeneralKeys
       '
       Me.GroupBoxGeneralKeys.Controls.Add(Me.CheckBoxGeneralKeysShift)
       Me.GroupBoxGeneralKeys.Controls.Add(Me.CheckBoxGeneralKeysLock)
       Me.GroupBoxGeneralKeys.Controls.Add(Me.CheckBoxGeneralKeysAlt)
       Me.GroupBoxGeneralKeys.Controls.Add(Me.CheckBoxGeneralKeysCtrl)
       Me.GroupBoxGeneralKeys.Location = New System.Drawing.Point(434, 123)
       Me.GroupBoxGeneralKeys.Name = "GroupBoxGeneralKeys"
       Me.GroupBoxGeneralKeys.Size = New System.Drawing.Size(213, 253)
       Me.GroupBoxGeneralKeys.TabIndex = 1
       Me.GroupBoxGeneralKeys.TabStop = False
       Me.GroupBoxGeneralKeys.Text = "Keys"
       Me.GroupBoxGeneralKeys.Visible = False
       '
       'CheckBoxGeneralKeysShift
       '
       Me.CheckBoxGeneralKeysShift.AutoSize = True
       Me.CheckBoxGeneralKeysShift.Location = New System.Drawing.Point(9, 99)
       Me.CheckBoxGeneralKeysShift.Name = "CheckBoxGeneralKeysShift"
       Me.CheckBoxGeneralKeysShift.Size = New System.Drawing.Size(142, 17)
       Me.CheckBoxGeneralKeysShift.TabIndex = 4
       Me.CheckBoxGeneralKeysShift.Text = "Shift + Left Mouse"
       Me.CheckBoxGeneralKeysShift.UseVisualStyleBackColor = True
       '
       'CheckBoxGeneralKeysLock
       '
       Me.CheckBoxGeneralKeysLock.AutoSize = True
       Me.CheckBoxGeneralKeysLock.Location = New System.Drawing.Point(9, 76)
       Me.CheckBoxGeneralKeysLock.Name = "CheckBoxGeneralKeysLock"
       Me.CheckBoxGeneralKeysLock.Size = New System.Drawing.Size(88, 17)
       Me.CheckBoxGeneralKeysLock.TabIndex = 3
       Me.CheckBoxGeneralKeysLock.Text = "Lock Onto"
       Me.CheckBoxGeneralKeysLock.UseVisualStyleBackColor = True
       '
       'CheckBoxGeneralKeysAlt
       '
       Me.CheckBoxGeneralKeysAlt.AutoSize = True
       Me.CheckBoxGeneralKeysAlt.Location = New System.Drawing.Point(9, 51)
       Me.CheckBoxGeneralKeysAlt.Name = "CheckBoxGeneralKeysAlt"
       Me.CheckBoxGeneralKeysAlt.Size = New System.Drawing.Size(178, 17)
       Me.CheckBoxGeneralKeysAlt.TabIndex = 2
       Me.CheckBoxGeneralKeysAlt.Text = "Alt + Left Mouse Selects All"
       Me.CheckBoxGeneralKeysAlt.UseVisualStyleBackColor = True
       '
       'CheckBoxGeneralKeysCtrl
       '
       Me.CheckBoxGeneralKeysCtrl.AutoSize = True
       Me.CheckBoxGeneralKeysCtrl.Location = New System.Drawing.Point(9, 28)
       Me.CheckBoxGeneralKeysCtrl.Name = "CheckBoxGeneralKeysCtrl"
       Me.CheckBoxGeneralKeysCtrl.Size = New System.Drawing.Size(176, 17)
       Me.CheckBoxGeneralKeysCtrl.TabIndex = 1
       Me.CheckBoxGeneralKeysCtrl.Text = "Ctrl + Left Mouse Selects"
       Me.CheckBoxGeneralKeysCtrl.UseVisualStyleBackColor = True
       '
       'TabPageSymbols
       '
       Me.TabPageSymbols.BackColor = System.Drawing.Color.White
       Me.TabPageSymbols.Controls.Add(Me.GroupBoxSymbolsDates)
       Me.TabPageSymbols.Controls.Add(Me.GroupBoxSymbolsOthers)
       Me.TabPageSymbols.Controls.Add(Me.GroupBoxGeneralProjection)
       Me.TabPageSymbols.Controls.Add(Me.GroupBoxZoomFactor)
       Me.TabPageSymbols.Controls.Add(Me.GroupBoxGlobalUnits)
       Me.TabPageSymbols.Controls.Add(Me.GroupBoxGlobalSelections)
       Me.TabPageSymbols.Location = New System.Drawing.Point(4, 22)
       Me.TabPageSymbols.Name = "TabPageSymbols"
       Me.TabPageSymbols.Padding = New System.Windows.Forms.Padding(3)
       Me.TabPageSymbols.Size = New System.Drawing.Size(653, 382)
       Me.TabPageSymbols.TabIndex = 1
       Me.TabPageSymbols.Text = "Symbols"
       '
       'GroupBoxSymbolsDates
       '
       Me.GroupBoxSymbolsDates.Controls.Add(Me.LabelSymbolsDatesDay)
       Me.GroupBoxSymbolsDates.Controls.Add(Me.ComboBoxSymbolsDatesDay)
       Me.GroupBoxSymbolsDates.Controls.Add(Me.LabelSymbolsDatesWeek)
       Me.GroupBoxSymbolsDates.Controls.Add(Me.ComboBoxSymbolsDatesWeek)
       Me.GroupBoxSymbolsDates.Controls.Add(Me.LabelSymbolsDatesMonth)
       Me.GroupBoxSymbolsDates.Controls.Add(Me.ComboBoxSymbolsDatesYear)
       Me.GroupBoxSymbolsDates.Controls.Add(Me.LabelSymbolsDatesYear)
       Me.GroupBoxSymbolsDates.Controls.Add(Me.ComboBoxSymbolsDatesMonth)
       Me.GroupBoxSymbolsDates.Location = New System.Drawing.Point(481, 96)
       Me.GroupBoxSymbolsDates.Name = "GroupBoxSymbolsDates"
       Me.GroupBoxSymbolsDates.Size = New System.Drawing.Size(166, 280)
       Me.GroupBoxSymbolsDates.TabIndex = 7
       Me.GroupBoxSymbolsDates.TabStop = False
       Me.GroupBoxSymbolsDates.Text = "Dates Display"
       '
       'LabelSymbolsDatesDay
       '
       Me.LabelSymbolsDatesDay.AutoSize = True
       Me.LabelSymbolsDatesDay.Location = New System.Drawing.Point(5, 162)
       Me.LabelSymbolsDatesDay.Name = "LabelSymbolsDatesDay"
       Me.LabelSymbolsDatesDay.Size = New System.Drawing.Size(88, 13)
       Me.LabelSymbolsDatesDay.TabIndex = 21
       Me.LabelSymbolsDatesDay.Text = "Number of Days"
       '
       'ComboBoxSymbolsDatesDay
       '
       Me.ComboBoxSymbolsDatesDay.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxSymbolsDatesDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxSymbolsDatesDay.FormattingEnabled = True
       Me.ComboBoxSymbolsDatesDay.Location = New System.Drawing.Point(34, 181)
       Me.ComboBoxSymbolsDatesDay.Name = "ComboBoxSymbolsDatesDay"
       Me.ComboBoxSymbolsDatesDay.Size = New System.Drawing.Size(126, 21)
       Me.ComboBoxSymbolsDatesDay.TabIndex = 20
       '
       'LabelSymbolsDatesWeek
       '
       Me.LabelSymbolsDatesWeek.AutoSize = True
       Me.LabelSymbolsDatesWeek.Location = New System.Drawing.Point(5, 115)
       Me.LabelSymbolsDatesWeek.Name = "LabelSymbolsDatesWeek"
       Me.LabelSymbolsDatesWeek.Size = New System.Drawing.Size(85, 13)
       Me.LabelSymbolsDatesWeek.TabIndex = 19
       Me.LabelSymbolsDatesWeek.Text = "Days of the Week"
       '
       'ComboBoxSymbolsDatesWeek
       '
       Me.ComboBoxSymbolsDatesWeek.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxSymbolsDatesWeek.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxSymbolsDatesWeek.FormattingEnabled = True
       Me.ComboBoxSymbolsDatesWeek.Location = New System.Drawing.Point(34, 133)
       Me.ComboBoxSymbolsDatesWeek.Name = "ComboBoxSymbolsDatesWeek"
       Me.ComboBoxSymbolsDatesWeek.Size = New System.Drawing.Size(126, 21)
       Me.ComboBoxSymbolsDatesWeek.TabIndex = 18
       '
       'LabelSymbolsDatesMonth
       '
       Me.LabelSymbolsDatesMonth.AutoSize = True
       Me.LabelSymbolsDatesMonth.Location = New System.Drawing.Point(5, 68)
       Me.LabelSymbolsDatesMonth.Name = "LabelSymbolsDatesMonth"
       Me.LabelSymbolsDatesMonth.Size = New System.Drawing.Size(101, 13)
       Me.LabelSymbolsDatesMonth.TabIndex = 17
       Me.LabelSymbolsDatesMonth.Text = "Traditional Month"
       '
       'ComboBoxSymbolsDatesYear
       '
       Me.ComboBoxSymbolsDatesYear.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxSymbolsDatesYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxSymbolsDatesYear.FormattingEnabled = True
       Me.ComboBoxSymbolsDatesYear.Location = New System.Drawing.Point(34, 37)
       Me.ComboBoxSymbolsDatesYear.Name = "ComboBoxSymbolsDatesYear"
       Me.ComboBoxSymbolsDatesYear.Size = New System.Drawing.Size(126, 21)
       Me.ComboBoxSymbolsDatesYear.TabIndex = 16
       '
       'LabelSymbolsDatesYear
       '
       Me.LabelSymbolsDatesYear.AutoSize = True
       Me.LabelSymbolsDatesYear.Location = New System.Drawing.Point(5, 21)
       Me.LabelSymbolsDatesYear.Name = "LabelSymbolsDatesYear"
       Me.LabelSymbolsDatesYear.Size = New System.Drawing.Size(113, 13)
       Me.LabelSymbolsDatesYear.TabIndex = 15
       Me.LabelSymbolsDatesYear.Text = "Traditional Year Name"
       '
       'ComboBoxSymbolsDatesMonth
       '
       Me.ComboBoxSymbolsDatesMonth.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxSymbolsDatesMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxSymbolsDatesMonth.FormattingEnabled = True
       Me.ComboBoxSymbolsDatesMonth.Location = New System.Drawing.Point(34, 85)
       Me.ComboBoxSymbolsDatesMonth.Name = "ComboBoxSymbolsDatesMonth"
       Me.ComboBoxSymbolsDatesMonth.Size = New System.Drawing.Size(126, 21)
       Me.ComboBoxSymbolsDatesMonth.TabIndex = 14
       '
       'GroupBoxSymbolsOthers
       '
       Me.GroupBoxSymbolsOthers.Controls.Add(Me.LabelSymbolsOthersFont)
       Me.GroupBoxSymbolsOthers.Controls.Add(Me.ComboBoxSymbolsOthersFont)
       Me.GroupBoxSymbolsOthers.Controls.Add(Me.LabelSymbolsOthersSymbols)
       Me.GroupBoxSymbolsOthers.Controls.Add(Me.ComboBoxSymbolsOthersSymbols)
       Me.GroupBoxSymbolsOthers.Controls.Add(Me.LabelSymbolsOthersSigns)
       Me.GroupBoxSymbolsOthers.Controls.Add(Me.ComboBoxSymbolsOthersSigns)
       Me.GroupBoxSymbolsOthers.Location = New System.Drawing.Point(206, 257)
       Me.GroupBoxSymbolsOthers.Name = "GroupBoxSymbolsOthers"
       Me.GroupBoxSymbolsOthers.Size = New System.Drawing.Size(269, 119)
       Me.GroupBoxSymbolsOthers.TabIndex = 6
       Me.GroupBoxSymbolsOthers.TabStop = False
       Me.GroupBoxSymbolsOthers.Text = "Other Symbols Display"
       '
       'LabelSymbolsOthersFont
       '
       Me.LabelSymbolsOthersFont.AutoSize = True
       Me.LabelSymbolsOthersFont.Location = New System.Drawing.Point(2, 83)
       Me.LabelSymbolsOthersFont.Name = "LabelSymbolsOthersFont"
       Me.LabelSymbolsOthersFont.Size = New System.Drawing.Size(132, 13)
       Me.LabelSymbolsOthersFont.TabIndex = 18
       Me.LabelSymbolsOthersFont.Text = "Astrological Signs Font"
       '
       'ComboBoxSymbolsOthersFont
       '
       Me.ComboBoxSymbolsOthersFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxSymbolsOthersFont.FormattingEnabled = True
       Me.ComboBoxSymbolsOthersFont.Items.AddRange(New Object() {"10", "100", "1000", "10000", "20000", "30000", "50", "500", "5000", "50000", "60000", "65536", "70000", "80000", "90000", "97", "98", "99", "9999", "99999", "999999"})
       Me.ComboBoxSymbolsOthersFont.Location = New System.Drawing.Point(190, 80)
       Me.ComboBoxSymbolsOthersFont.Name = "ComboBoxSymbolsOthersFont"
       Me.ComboBoxSymbolsOthersFont.Size = New System.Drawing.Size(70, 21)
       Me.ComboBoxSymbolsOthersFont.TabIndex = 17
       '
       'LabelSymbolsOthersSymbols
       '
       Me.LabelSymbolsOthersSymbols.AutoSize = True
       Me.LabelSymbolsOthersSymbols.Location = New System.Drawing.Point(13, 56)
       Me.LabelSymbolsOthersSymbols.Name = "LabelSymbolsOthersSymbols"
       Me.LabelSymbolsOthersSymbols.Size = New System.Drawing.Size(121, 13)
       Me.LabelSymbolsOthersSymbols.TabIndex = 16
       Me.LabelSymbolsOthersSymbols.Text = "Other Symbols"
       '
       'ComboBoxSymbolsOthersSymbols
       '
       Me.ComboBoxSymbolsOthersSymbols.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxSymbolsOthersSymbols.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxSymbolsOthersSymbols.FormattingEnabled = True
       Me.ComboBoxSymbolsOthersSymbols.Location = New System.Drawing.Point(139, 53)
       Me.ComboBoxSymbolsOthersSymbols.Name = "ComboBoxSymbolsOthersSymbols"
       Me.ComboBoxSymbolsOthersSymbols.Size = New System.Drawing.Size(121, 21)
       Me.ComboBoxSymbolsOthersSymbols.TabIndex = 15
       '
       'LabelSymbolsOthersSigns
       '
       Me.LabelSymbolsOthersSigns.AutoSize = True
       Me.LabelSymbolsOthersSigns.Location = New System.Drawing.Point(14, 29)
       Me.LabelSymbolsOthersSigns.Name = "LabelSymbolsOthersSigns"
       Me.LabelSymbolsOthersSigns.Size = New System.Drawing.Size(120, 13)
       Me.LabelSymbolsOthersSigns.TabIndex = 14
       Me.LabelSymbolsOthersSigns.Text = "Astrological Signs"
       '
       'ComboBoxSymbolsOthersSigns
       '
       Me.ComboBoxSymbolsOthersSigns.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxSymbolsOthersSigns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxSymbolsOthersSigns.FormattingEnabled = True
       Me.ComboBoxSymbolsOthersSigns.Location = New System.Drawing.Point(139, 26)
       Me.ComboBoxSymbolsOthersSigns.Name = "ComboBoxSymbolsOthersSigns"
       Me.ComboBoxSymbolsOthersSigns.Size = New System.Drawing.Size(121, 21)
       Me.ComboBoxSymbolsOthersSigns.TabIndex = 13
       '
       'GroupBoxGeneralProjection
       '
       Me.GroupBoxGeneralProjection.Controls.Add(Me.TextBoxProjectionDistance)
       Me.GroupBoxGeneralProjection.Controls.Add(Me.LabelProjectionDistance)
       Me.GroupBoxGeneralProjection.Controls.Add(Me.CheckBoxProjectionPerspective)
       Me.GroupBoxGeneralProjection.Controls.Add(Me.CheckBoxProjectionIsometric60)
       Me.GroupBoxGeneralProjection.Controls.Add(Me.CheckBoxProjectionIsometric)
       Me.GroupBoxGeneralProjection.Controls.Add(Me.CheckBoxProjectionFlat)
       Me.GroupBoxGeneralProjection.Location = New System.Drawing.Point(206, 96)
       Me.GroupBoxGeneralProjection.Name = "GroupBoxGeneralProjection"
       Me.GroupBoxGeneralProjection.Size = New System.Drawing.Size(269, 155)
       Me.GroupBoxGeneralProjection.TabIndex = 5
       Me.GroupBoxGeneralProjection.TabStop = False
       Me.GroupBoxGeneralProjection.Text = "Projection / Distance"
       '
       'TextBoxProjectionDistance
       '
       Me.TextBoxProjectionDistance.Location = New System.Drawing.Point(210, 120)
       Me.TextBoxProjectionDistance.Name = "TextBoxProjectionDistance"
       Me.TextBoxProjectionDistance.Size = New System.Drawing.Size(41, 20)
       Me.TextBoxProjectionDistance.TabIndex = 9
       Me.TextBoxProjectionDistance.Text = "76000"
       '
       'LabelProjectionDistance
       '
       Me.LabelProjectionDistance.AutoSize = True
       Me.LabelProjectionDistance.Location = New System.Drawing.Point(13, 123)
       Me.LabelProjectionDistance.Name = "LabelProjectionDistance"
       Me.LabelProjectionDistance.Size = New System.Drawing.Size(191, 13)
       Me.LabelProjectionDistance.TabIndex = 10
       Me.LabelProjectionDistance.Text = "Perspective Projection Distance (m)"
       '
       'CheckBoxProjectionPerspective
       '
       Me.CheckBoxProjectionPerspective.AutoSize = True
       Me.CheckBoxProjectionPerspective.Location = New System.Drawing.Point(58, 97)
       Me.CheckBoxProjectionPerspective.Name = "CheckBoxProjectionPerspective"
       Me.CheckBoxProjectionPerspective.Size = New System.Drawing.Size(170, 17)
       Me.CheckBoxProjectionPerspective.TabIndex = 3
       Me.CheckBoxProjectionPerspective.Text = "Perspective Projection"
       Me.CheckBoxProjectionPerspective.UseVisualStyleBackColor = True
       Me.CheckBoxProjectionPerspective.Visible = False
       '
       'CheckBoxProjectionIsometric60
       '
       Me.CheckBoxProjectionIsometric60.AutoSize = True
       Me.CheckBoxProjectionIsometric60.Location = New System.Drawing.Point(34, 74)
       Me.CheckBoxProjectionIsometric60.Name = "CheckBoxProjectionIsometric60"
       Me.CheckBoxProjectionIsometric60.Size = New System.Drawing.Size(153, 17)
       Me.CheckBoxProjectionIsometric60.TabIndex = 2
       Me.CheckBoxProjectionIsometric60.Text = "Isometric Projection (60 deg)"
       Me.CheckBoxProjectionIsometric60.UseVisualStyleBackColor = True
       Me.CheckBoxProjectionIsometric60.Visible = False
       '
       'CheckBoxProjectionIsometric
       '
       Me.CheckBoxProjectionIsometric.AutoSize = True
       Me.CheckBoxProjectionIsometric.Location = New System.Drawing.Point(34, 51)
       Me.CheckBoxProjectionIsometric.Name = "CheckBoxProjectionIsometric"
       Me.CheckBoxProjectionIsometric.Size = New System.Drawing.Size(92, 17)
       Me.CheckBoxProjectionIsometric.TabIndex = 1
       Me.CheckBoxProjectionIsometric.Text = "Isometric 3D"
       Me.CheckBoxProjectionIsometric.UseVisualStyleBackColor = True
       '
       'CheckBoxProjectionFlat
       '
       Me.CheckBoxProjectionFlat.AutoSize = True
       Me.CheckBoxProjectionFlat.Location = New System.Drawing.Point(16, 28)
       Me.CheckBoxProjectionFlat.Name = "CheckBoxProjectionFlat"
       Me.CheckBoxProjectionFlat.Size = New System.Drawing.Size(78, 17)
       Me.CheckBoxProjectionFlat.TabIndex = 0
       Me.CheckBoxProjectionFlat.Text = "Flat 2D"
       Me.CheckBoxProjectionFlat.UseVisualStyleBackColor = True
       '
       'GroupBoxZoomFactor
       '
       Me.GroupBoxZoomFactor.Controls.Add(Me.TrackBarZoomFactor)
       Me.GroupBoxZoomFactor.Controls.Add(Me.PictureBoxZoomFactor)
       Me.GroupBoxZoomFactor.Location = New System.Drawing.Point(324, 6)
       Me.GroupBoxZoomFactor.Name = "GroupBoxZoomFactor"
       Me.GroupBoxZoomFactor.Size = New System.Drawing.Size(323, 84)
       Me.GroupBoxZoomFactor.TabIndex = 4
       Me.GroupBoxZoomFactor.TabStop = False
       Me.GroupBoxZoomFactor.Text = "Global Zoom Factor"
       '
       'TrackBarZoomFactor
       '
       Me.TrackBarZoomFactor.AutoSize = False
       Me.TrackBarZoomFactor.LargeChange = 4
       Me.TrackBarZoomFactor.Location = New System.Drawing.Point(90, 33)
       Me.TrackBarZoomFactor.Maximum = 50
       Me.TrackBarZoomFactor.Minimum = 2
       Me.TrackBarZoomFactor.Name = "TrackBarZoomFactor"
       Me.TrackBarZoomFactor.Size = New System.Drawing.Size(208, 24)
       Me.TrackBarZoomFactor.TabIndex = 2
       Me.TrackBarZoomFactor.TickStyle = System.Windows.Forms.TickStyle.None
       Me.TrackBarZoomFactor.Value = 8
       '
       'PictureBoxZoomFactor
       '
       Me.PictureBoxZoomFactor.BackColor = System.Drawing.Color.Black
       Me.PictureBoxZoomFactor.Location = New System.Drawing.Point(16, 20)
       Me.PictureBoxZoomFactor.Name = "PictureBoxZoomFactor"
       Me.PictureBoxZoomFactor.Size = New System.Drawing.Size(52, 52)
       Me.PictureBoxZoomFactor.TabIndex = 2
       Me.PictureBoxZoomFactor.TabStop = False
       '
       'GroupBoxGlobalUnits
       '
       Me.GroupBoxGlobalUnits.Controls.Add(Me.PictureBoxGlobalUnits)
       Me.GroupBoxGlobalUnits.Controls.Add(Me.TrackBarGlobalUnits)
       Me.GroupBoxGlobalUnits.Location = New System.Drawing.Point(11, 6)
       Me.GroupBoxGlobalUnits.Name = "GroupBoxGlobalUnits"
       Me.GroupBoxGlobalUnits.Size = New System.Drawing.Size(304, 84)
       Me.GroupBoxGlobalUnits.TabIndex = 3
       Me.GroupBoxGlobalUnits.TabStop = False
       Me.GroupBoxGlobalUnits.Text = "Global Units"
       '
       'PictureBoxGlobalUnits
       '
       Me.PictureBoxGlobalUnits.BackColor = System.Drawing.Color.Black
       Me.PictureBoxGlobalUnits.Location = New System.Drawing.Point(16, 20)
       Me.PictureBoxGlobalUnits.Name = "PictureBoxGlobalUnits"
       Me.PictureBoxGlobalUnits.Size = New System.Drawing.Size(52, 52)
       Me.PictureBoxGlobalUnits.TabIndex = 1
       Me.PictureBoxGlobalUnits.TabStop = False
       '
       'TrackBarGlobalUnits
       '
       Me.TrackBarGlobalUnits.AutoSize = False
       Me.TrackBarGlobalUnits.LargeChange = 4
       Me.TrackBarGlobalUnits.Location = New System.Drawing.Point(83, 33)
       Me.TrackBarGlobalUnits.Maximum = 50
       Me.TrackBarGlobalUnits.Minimum = 2
       Me.TrackBarGlobalUnits.Name = "TrackBarGlobalUnits"
       Me.TrackBarGlobalUnits.Size = New System.Drawing.Size(199, 24)
       Me.TrackBarGlobalUnits.TabIndex = 0
       Me.TrackBarGlobalUnits.TickStyle = System.Windows.Forms.TickStyle.None
       Me.TrackBarGlobalUnits.Value = 8
       '
       'GroupBoxGlobalSelections
       '
       Me.GroupBoxGlobalSelections.Controls.Add(Me.LabelMeasureUnits)
       Me.GroupBoxGlobalSelections.Controls.Add(Me.ComboBoxMeasureUnits)
       Me.GroupBoxGlobalSelections.Controls.Add(Me.TextBoxTitle)
       Me.GroupBoxGlobalSelections.Controls.Add(Me.LabelTitle)
       Me.GroupBoxGlobalSelections.Controls.Add(Me.CheckBoxViewNi)
       Me.GroupBoxGlobalSelections.Controls.Add(Me.CheckBoxViewCampus)
       Me.GroupBoxGlobalSelections.Controls.Add(Me.CheckBoxViewSea)
       Me.GroupBoxGlobalSelections.Controls.Add(Me.CheckBoxGlobe)
       Me.GroupBoxGlobalSelections.Controls.Add(Me.CheckBoxPanelOnImage)
       Me.GroupBoxGlobalSelections.Location = New System.Drawing.Point(11, 96)
       Me.GroupBoxGlobalSelections.Name = "GroupBoxGlobalSelections"
       Me.GroupBoxGlobalSelections.Size = New System.Drawing.Size(189, 280)
       Me.GroupBoxGlobalSelections.TabIndex = 1
       Me.GroupBoxGlobalSelections.TabStop = False
       Me.GroupBoxGlobalSelections.Text = "Global Selections"
       '
       'LabelMeasureUnits
       '
       Me.LabelMeasureUnits.AutoSize = True
       Me.LabelMeasureUnits.Location = New System.Drawing.Point(13, 28)
       Me.LabelMeasureUnits.Name = "LabelMeasureUnits"
       Me.LabelMeasureUnits.Size = New System.Drawing.Size(80, 13)
       Me.LabelMeasureUnits.TabIndex = 14
       Me.LabelMeasureUnits.Text = "Measure Units"
       '
       'ComboBoxMeasureUnits
       '
       Me.ComboBoxMeasureUnits.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
       Me.ComboBoxMeasureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxMeasureUnits.FormattingEnabled = True
       Me.ComboBoxMeasureUnits.Location = New System.Drawing.Point(38, 47)
       Me.ComboBoxMeasureUnits.Name = "ComboBoxMeasureUnits"
       Me.ComboBoxMeasureUnits.Size = New System.Drawing.Size(126, 21)
       Me.ComboBoxMeasureUnits.TabIndex = 13
       '
       'TextBoxTitle
       '
       Me.TextBoxTitle.Location = New System.Drawing.Point(32, 181)
       Me.TextBoxTitle.Name = "TextBoxTitle"
       Me.TextBoxTitle.Size = New System.Drawing.Size(126, 20)
       Me.TextBoxTitle.TabIndex = 7
       Me.TextBoxTitle.Text = "Title"
       '
       'LabelTitle
       '
       Me.LabelTitle.AutoSize = True
       Me.LabelTitle.Location = New System.Drawing.Point(13, 161)
       Me.LabelTitle.Name = "LabelTitle"
       Me.LabelTitle.Size = New System.Drawing.Size(163, 13)
       Me.LabelTitle.TabIndex = 8
       Me.LabelTitle.Text = "Title Text"
       '
       'CheckBoxViewNi
       '
       Me.CheckBoxViewNi.AutoSize = True
       Me.CheckBoxViewNi.Location = New System.Drawing.Point(26, 218)
       Me.CheckBoxViewNi.Name = "CheckBoxViewNi"
       Me.CheckBoxViewNi.Size = New System.Drawing.Size(132, 17)
       Me.CheckBoxViewNi.TabIndex = 6
       Me.CheckBoxViewNi.Text = "NI View"
       Me.CheckBoxViewNi.UseVisualStyleBackColor = True
       Me.CheckBoxViewNi.Visible = False
       '
       'CheckBoxViewCampus
       '
       Me.CheckBoxViewCampus.AutoSize = True
       Me.CheckBoxViewCampus.Location = New System.Drawing.Point(16, 240)
       Me.CheckBoxViewCampus.Name = "CheckBoxViewCampus"
       Me.CheckBoxViewCampus.Size = New System.Drawing.Size(129, 17)
       Me.CheckBoxViewCampus.TabIndex = 5
       Me.CheckBoxViewCampus.Text = "Campus View"
       Me.CheckBoxViewCampus.UseVisualStyleBackColor = True
       Me.CheckBoxViewCampus.Visible = False
       '
       'CheckBoxViewSea
       '
       Me.CheckBoxViewSea.AutoSize = True
       Me.CheckBoxViewSea.Location = New System.Drawing.Point(16, 112)
       Me.CheckBoxViewSea.Name = "CheckBoxViewSea"
       Me.CheckBoxViewSea.Size = New System.Drawing.Size(148, 17)
       Me.CheckBoxViewSea.TabIndex = 4
       Me.CheckBoxViewSea.Text = "Millenium Sea View"
       Me.CheckBoxViewSea.UseVisualStyleBackColor = True
       '
       'CheckBoxGlobe
       '
       Me.CheckBoxGlobe.AutoSize = True
       Me.CheckBoxGlobe.Location = New System.Drawing.Point(43, 257)
       Me.CheckBoxGlobe.Name = "CheckBoxGlobe"
       Me.CheckBoxGlobe.Size = New System.Drawing.Size(154, 17)
       Me.CheckBoxGlobe.TabIndex = 3
       Me.CheckBoxGlobe.Text = "Natural Earth 3D Globe"
       Me.CheckBoxGlobe.UseVisualStyleBackColor = True
       Me.CheckBoxGlobe.Visible = False
       '
       'CheckBoxPanelOnImage
       '
       Me.CheckBoxPanelOnImage.AutoSize = True
       Me.CheckBoxPanelOnImage.Location = New System.Drawing.Point(16, 89)
       Me.CheckBoxPanelOnImage.Name = "CheckBoxPanelOnImage"
       Me.CheckBoxPanelOnImage.Size = New System.Drawing.Size(157, 17)
       Me.CheckBoxPanelOnImage.TabIndex = 2
       Me.CheckBoxPanelOnImage.Text = "Panel on Image Millennium"
       Me.CheckBoxPanelOnImage.UseVisualStyleBackColor = True
       '
       'TabPageText
       '
       Me.TabPageText.BackColor = System.Drawing.Color.White
       Me.TabPageText.Controls.Add(Me.GroupBoxTextFonts)
       Me.TabPageText.Controls.Add(Me.GroupBoxTextLinesPrimaryLines)
       Me.TabPageText.Controls.Add(Me.GroupBoxTextImage)
       Me.TabPageText.Controls.Add(Me.GroupBoxTextTitle)
       Me.TabPageText.Location = New System.Drawing.Point(4, 22)
       Me.TabPageText.Name = "TabPageText"
       Me.TabPageText.Size = New System.Drawing.Size(653, 382)
       Me.TabPageText.TabIndex = 3
       Me.TabPageText.Text = "Text"
       '
       'GroupBoxTextFonts
       '
       Me.GroupBoxTextFonts.Controls.Add(Me.GroupBoxTextSize)
       Me.GroupBoxTextFonts.Controls.Add(Me.LabelTextFont)
       Me.GroupBoxTextFonts.Controls.Add(Me.ButtonTextFont)
       Me.GroupBoxTextFonts.Controls.Add(Me.TextBoxTextFont)
       Me.GroupBoxTextFonts.Controls.Add(Me.PictureBoxTextShift)
       Me.GroupBoxTextFonts.Controls.Add(Me.PictureBoxTextSelect)
       Me.GroupBoxTextFonts.Controls.Add(Me.TextBoxTextSize)
       Me.GroupBoxTextFonts.Controls.Add(Me.LabelTextSize)
       Me.GroupBoxTextFonts.Controls.Add(Me.TextBoxEquationSize)
       Me.GroupBoxTextFonts.Controls.Add(Me.LabelEquationSize)
       Me.GroupBoxTextFonts.Controls.Add(Me.CheckBoxTextShift)
       Me.GroupBoxTextFonts.Controls.Add(Me.CheckBoxTextSelect)
       Me.GroupBoxTextFonts.Location = New System.Drawing.Point(315, 14)
       Me.GroupBoxTextFonts.Name = "GroupBoxTextFonts"
       Me.GroupBoxTextFonts.Size = New System.Drawing.Size(315, 270)
       Me.GroupBoxTextFonts.TabIndex = 13
       Me.GroupBoxTextFonts.TabStop = False
       Me.GroupBoxTextFonts.Text = "Fonts"
       '
       'GroupBoxTextSize
       '
       Me.GroupBoxTextSize.Controls.Add(Me.PictureBoxTextSize)
       Me.GroupBoxTextSize.Controls.Add(Me.TextBoxTextBorder)
       Me.GroupBoxTextSize.Controls.Add(Me.LabelTextBorder)
       Me.GroupBoxTextSize.Location = New System.Drawing.Point(284, 5)
       Me.GroupBoxTextSize.Name = "GroupBoxTextSize"
       Me.GroupBoxTextSize.Size = New System.Drawing.Size(315, 72)
       Me.GroupBoxTextSize.TabIndex = 14
       Me.GroupBoxTextSize.TabStop = False
       Me.GroupBoxTextSize.Text = "Text Size"
       Me.GroupBoxTextSize.Visible = False
       '
       'PictureBoxTextSize
       '
       Me.PictureBoxTextSize.ErrorImage = Nothing
       Me.PictureBoxTextSize.Image = CType(resources.GetObject("PictureBoxTextSize.Image"), System.Drawing.Image)
       Me.PictureBoxTextSize.InitialImage = Nothing
       Me.PictureBoxTextSize.Location = New System.Drawing.Point(16, 26)
       Me.PictureBoxTextSize.Name = "PictureBoxTextSize"
       Me.PictureBoxTextSize.Size = New System.Drawing.Size(16, 16)
       Me.PictureBoxTextSize.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
       Me.PictureBoxTextSize.TabIndex = 14
       Me.PictureBoxTextSize.TabStop = False
       '
       'TextBoxTextBorder
       '
       Me.TextBoxTextBorder.Location = New System.Drawing.Point(207, 26)
       Me.TextBoxTextBorder.Name = "TextBoxTextBorder"
       Me.TextBoxTextBorder.Size = New System.Drawing.Size(57, 20)
       Me.TextBoxTextBorder.TabIndex = 12
       Me.TextBoxTextBorder.Text = "0"
       '
       'LabelTextBorder
       '
       Me.LabelTextBorder.AutoSize = True
       Me.LabelTextBorder.Location = New System.Drawing.Point(40, 29)
       Me.LabelTextBorder.Name = "LabelTextBorder"
       Me.LabelTextBorder.Size = New System.Drawing.Size(159, 13)
       Me.LabelTextBorder.TabIndex = 13
       Me.LabelTextBorder.Text = "Drag Border Size (Not in Use)"
       '
       'LabelTextFont
       '
       Me.LabelTextFont.AutoSize = True
       Me.LabelTextFont.Location = New System.Drawing.Point(32, 155)
       Me.LabelTextFont.Name = "LabelTextFont"
       Me.LabelTextFont.Size = New System.Drawing.Size(32, 13)
       Me.LabelTextFont.TabIndex = 20
       Me.LabelTextFont.Text = "Font"
       Me.LabelTextFont.Visible = False
       '
       'ButtonTextFont
       '
       Me.ButtonTextFont.Location = New System.Drawing.Point(284, 152)
       Me.ButtonTextFont.Name = "ButtonTextFont"
       Me.ButtonTextFont.Size = New System.Drawing.Size(23, 20)
       Me.ButtonTextFont.TabIndex = 19
       Me.ButtonTextFont.Text = "..."
       Me.ButtonTextFont.UseVisualStyleBackColor = True
       Me.ButtonTextFont.Visible = False
       '
       'TextBoxTextFont
       '
       Me.TextBoxTextFont.Location = New System.Drawing.Point(70, 152)
       Me.TextBoxTextFont.Name = "TextBoxTextFont"
       Me.TextBoxTextFont.Size = New System.Drawing.Size(208, 20)
       Me.TextBoxTextFont.TabIndex = 18
       Me.TextBoxTextFont.Visible = False
       '
       'PictureBoxTextShift
       '
       Me.PictureBoxTextShift.ErrorImage = Nothing
       Me.PictureBoxTextShift.Image = CType(resources.GetObject("PictureBoxTextShift.Image"), System.Drawing.Image)
       Me.PictureBoxTextShift.InitialImage = Nothing
       Me.PictureBoxTextShift.Location = New System.Drawing.Point(16, 103)
       Me.PictureBoxTextShift.Name = "PictureBoxTextShift"
       Me.PictureBoxTextShift.Size = New System.Drawing.Size(16, 16)
       Me.PictureBoxTextShift.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
       Me.PictureBoxTextShift.TabIndex = 17
       Me.PictureBoxTextShift.TabStop = False
       '
       'PictureBoxTextSelect
       '
       Me.PictureBoxTextSelect.ErrorImage = Nothing
       Me.PictureBoxTextSelect.Image = CType(resources.GetObject("PictureBoxTextSelect.Image"), System.Drawing.Image)
       Me.PictureBoxTextSelect.InitialImage = Nothing
       Me.PictureBoxTextSelect.Location = New System.Drawing.Point(16, 34)
       Me.PictureBoxTextSelect.Name = "PictureBoxTextSelect"
       Me.PictureBoxTextSelect.Size = New System.Drawing.Size(16, 16)
       Me.PictureBoxTextSelect.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
       Me.PictureBoxTextSelect.TabIndex = 16
       Me.PictureBoxTextSelect.TabStop = False
       '
       'TextBoxTextSize
       '
       Me.TextBoxTextSize.Location = New System.Drawing.Point(70, 126)
       Me.TextBoxTextSize.Name = "TextBoxTextSize"
       Me.TextBoxTextSize.Size = New System.Drawing.Size(57, 20)
       Me.TextBoxTextSize.TabIndex = 14
       Me.TextBoxTextSize.Text = "22"
       '
       'LabelTextSize
       '
       Me.LabelTextSize.AutoSize = True
       Me.LabelTextSize.Location = New System.Drawing.Point(133, 129)
       Me.LabelTextSize.Name = "LabelTextSize"
       Me.LabelTextSize.Size = New System.Drawing.Size(145, 13)
       Me.LabelTextSize.TabIndex = 15
       Me.LabelTextSize.Text = "Default Text Size (10 to 30)"
       '
       'TextBoxEquationSize
       '
       Me.TextBoxEquationSize.Location = New System.Drawing.Point(70, 57)
       Me.TextBoxEquationSize.Name = "TextBoxEquationSize"
       Me.TextBoxEquationSize.Size = New System.Drawing.Size(57, 20)
       Me.TextBoxEquationSize.TabIndex = 12
       Me.TextBoxEquationSize.Text = "25"
       '
       'LabelEquationSize
       '
       Me.LabelEquationSize.AutoSize = True
       Me.LabelEquationSize.Location = New System.Drawing.Point(133, 60)
       Me.LabelEquationSize.Name = "LabelEquationSize"
       Me.LabelEquationSize.Size = New System.Drawing.Size(108, 13)
       Me.LabelEquationSize.TabIndex = 13
       Me.LabelEquationSize.Text = "Fonts, Equation Size"
       '
       'CheckBoxTextShift
       '
       Me.CheckBoxTextShift.AutoSize = True
       Me.CheckBoxTextShift.Location = New System.Drawing.Point(43, 103)
       Me.CheckBoxTextShift.Name = "CheckBoxTextShift"
       Me.CheckBoxTextShift.Size = New System.Drawing.Size(171, 17)
       Me.CheckBoxTextShift.TabIndex = 11
       Me.CheckBoxTextShift.Text = "Shift + Left Mouse Applies to All"
       Me.CheckBoxTextShift.UseVisualStyleBackColor = True
       '
       'CheckBoxTextSelect
       '
       Me.CheckBoxTextSelect.AutoSize = True
       Me.CheckBoxTextSelect.Location = New System.Drawing.Point(43, 34)
       Me.CheckBoxTextSelect.Name = "CheckBoxTextSelect"
       Me.CheckBoxTextSelect.Size = New System.Drawing.Size(99, 17)
       Me.CheckBoxTextSelect.TabIndex = 10
       Me.CheckBoxTextSelect.Text = "Select in Code"
       Me.CheckBoxTextSelect.UseVisualStyleBackColor = True
       '
       'GroupBoxTextLinesPrimaryLines
       '
       Me.GroupBoxTextLinesPrimaryLines.Controls.Add(Me.CheckBoxTextLinesDash)
       Me.GroupBoxTextLinesPrimaryLines.Controls.Add(Me.PictureBoxTextLinesColourPrimaryLines)
       Me.GroupBoxTextLinesPrimaryLines.Controls.Add(Me.CheckBoxTextLinesPixelWidth)
       Me.GroupBoxTextLinesPrimaryLines.Controls.Add(Me.CheckBoxTextLinesColour)
       Me.GroupBoxTextLinesPrimaryLines.Controls.Add(Me.LabelTextLinesColours)
       Me.GroupBoxTextLinesPrimaryLines.Controls.Add(Me.ComboBoxTextLinesColours)
       Me.GroupBoxTextLinesPrimaryLines.Location = New System.Drawing.Point(8, 81)
       Me.GroupBoxTextLinesPrimaryLines.Name = "GroupBoxTextLinesPrimaryLines"
       Me.GroupBoxTextLinesPrimaryLines.Size = New System.Drawing.Size(301, 203)
       Me.GroupBoxTextLinesPrimaryLines.TabIndex = 12
       Me.GroupBoxTextLinesPrimaryLines.TabStop = False
       Me.GroupBoxTextLinesPrimaryLines.Text = "Primary Lines"
       '
       'CheckBoxTextLinesDash
       '
       Me.CheckBoxTextLinesDash.AutoSize = True
       Me.CheckBoxTextLinesDash.Location = New System.Drawing.Point(71, 104)
       Me.CheckBoxTextLinesDash.Name = "CheckBoxTextLinesDash"
       Me.CheckBoxTextLinesDash.Size = New System.Drawing.Size(126, 17)
       Me.CheckBoxTextLinesDash.TabIndex = 18
       Me.CheckBoxTextLinesDash.Text = "Dash Lines"
       Me.CheckBoxTextLinesDash.UseVisualStyleBackColor = True
       '
       'PictureBoxTextLinesColourPrimaryLines
       '
       Me.PictureBoxTextLinesColourPrimaryLines.ErrorImage = Nothing
       Me.PictureBoxTextLinesColourPrimaryLines.Image = CType(resources.GetObject("PictureBoxTextLinesColourPrimaryLines.Image"), System.Drawing.Image)
       Me.PictureBoxTextLinesColourPrimaryLines.InitialImage = Nothing
       Me.PictureBoxTextLinesColourPrimaryLines.Location = New System.Drawing.Point(16, 56)
       Me.PictureBoxTextLinesColourPrimaryLines.Name = "PictureBoxTextLinesColourPrimaryLines"
       Me.PictureBoxTextLinesColourPrimaryLines.Size = New System.Drawing.Size(32, 32)
       Me.PictureBoxTextLinesColourPrimaryLines.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
       Me.PictureBoxTextLinesColourPrimaryLines.TabIndex = 18
       Me.PictureBoxTextLinesColourPrimaryLines.TabStop = False
       '
       'CheckBoxTextLinesPixelWidth
       '
       Me.CheckBoxTextLinesPixelWidth.AutoSize = True
       Me.CheckBoxTextLinesPixelWidth.Location = New System.Drawing.Point(71, 81)
       Me.CheckBoxTextLinesPixelWidth.Name = "CheckBoxTextLinesPixelWidth"
       Me.CheckBoxTextLinesPixelWidth.Size = New System.Drawing.Size(149, 17)
       Me.CheckBoxTextLinesPixelWidth.TabIndex = 11
       Me.CheckBoxTextLinesPixelWidth.Text = "Line Pixel Width"
       Me.CheckBoxTextLinesPixelWidth.UseVisualStyleBackColor = True
       '
       'CheckBoxTextLinesColour
       '
       Me.CheckBoxTextLinesColour.AutoSize = True
       Me.CheckBoxTextLinesColour.Location = New System.Drawing.Point(71, 58)
       Me.CheckBoxTextLinesColour.Name = "CheckBoxTextLinesColour"
       Me.CheckBoxTextLinesColour.Size = New System.Drawing.Size(130, 17)
       Me.CheckBoxTextLinesColour.TabIndex = 10
       Me.CheckBoxTextLinesColour.Text = "Colour of Lines"
       Me.CheckBoxTextLinesColour.UseVisualStyleBackColor = True
       '
       'LabelTextLinesColours
       '
       Me.LabelTextLinesColours.AutoSize = True
       Me.LabelTextLinesColours.Location = New System.Drawing.Point(13, 32)
       Me.LabelTextLinesColours.Name = "LabelTextLinesColours"
       Me.LabelTextLinesColours.Size = New System.Drawing.Size(52, 13)
       Me.LabelTextLinesColours.TabIndex = 9
       Me.LabelTextLinesColours.Text = "Colours"
       '
       'ComboBoxTextLinesColours
       '
       Me.ComboBoxTextLinesColours.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxTextLinesColours.FormattingEnabled = True
       Me.ComboBoxTextLinesColours.Items.AddRange(New Object() {"Default"})
       Me.ComboBoxTextLinesColours.Location = New System.Drawing.Point(71, 29)
       Me.ComboBoxTextLinesColours.Name = "ComboBoxTextLinesColours"
       Me.ComboBoxTextLinesColours.Size = New System.Drawing.Size(214, 21)
       Me.ComboBoxTextLinesColours.TabIndex = 8
       '
       'GroupBoxTextImage
       '
       Me.GroupBoxTextImage.Controls.Add(Me.ButtonTextImage)
       Me.GroupBoxTextImage.Controls.Add(Me.PictureBoxTextImage)
       Me.GroupBoxTextImage.Controls.Add(Me.TextBoxTextImage)
       Me.GroupBoxTextImage.Controls.Add(Me.LabelTextImage)
       Me.GroupBoxTextImage.Location = New System.Drawing.Point(8, 290)
       Me.GroupBoxTextImage.Name = "GroupBoxTextImage"
       Me.GroupBoxTextImage.Size = New System.Drawing.Size(622, 78)
       Me.GroupBoxTextImage.TabIndex = 7
       Me.GroupBoxTextImage.TabStop = False
       Me.GroupBoxTextImage.Text = "Image"
       '
       'ButtonTextImage
       '
       Me.ButtonTextImage.Location = New System.Drawing.Point(526, 51)
       Me.ButtonTextImage.Name = "ButtonTextImage"
       Me.ButtonTextImage.Size = New System.Drawing.Size(23, 20)
       Me.ButtonTextImage.TabIndex = 2
       Me.ButtonTextImage.Text = "..."
       Me.ButtonTextImage.UseVisualStyleBackColor = True
       '
       'PictureBoxTextImage
       '
       Me.PictureBoxTextImage.ErrorImage = Nothing
       Me.PictureBoxTextImage.Image = CType(resources.GetObject("PictureBoxTextImage.Image"), System.Drawing.Image)
       Me.PictureBoxTextImage.InitialImage = Nothing
       Me.PictureBoxTextImage.Location = New System.Drawing.Point(16, 39)
       Me.PictureBoxTextImage.Name = "PictureBoxTextImage"
       Me.PictureBoxTextImage.Size = New System.Drawing.Size(32, 32)
       Me.PictureBoxTextImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
       Me.PictureBoxTextImage.TabIndex = 17
       Me.PictureBoxTextImage.TabStop = False
       '
       'TextBoxTextImage
       '
       Me.TextBoxTextImage.Location = New System.Drawing.Point(68, 51)
       Me.TextBoxTextImage.Name = "TextBoxTextImage"
       Me.TextBoxTextImage.Size = New System.Drawing.Size(452, 20)
       Me.TextBoxTextImage.TabIndex = 1
       '
       'LabelTextImage
       '
       Me.LabelTextImage.AutoSize = True
       Me.LabelTextImage.Location = New System.Drawing.Point(68, 25)
       Me.LabelTextImage.Name = "LabelTextImage"
       Me.LabelTextImage.Size = New System.Drawing.Size(152, 13)
       Me.LabelTextImage.TabIndex = 0
       Me.LabelTextImage.Text = "Image File"
       '
       'GroupBoxTextTitle
       '
       Me.GroupBoxTextTitle.Controls.Add(Me.LabelTextTitleColours)
       Me.GroupBoxTextTitle.Controls.Add(Me.ComboBoxTextTitleColours)
       Me.GroupBoxTextTitle.Location = New System.Drawing.Point(8, 14)
       Me.GroupBoxTextTitle.Name = "GroupBoxTextTitle"
       Me.GroupBoxTextTitle.Size = New System.Drawing.Size(301, 61)
       Me.GroupBoxTextTitle.TabIndex = 6
       Me.GroupBoxTextTitle.TabStop = False
       Me.GroupBoxTextTitle.Text = "Title"
       '
       'LabelTextTitleColours
       '
       Me.LabelTextTitleColours.AutoSize = True
       Me.LabelTextTitleColours.Location = New System.Drawing.Point(13, 29)
       Me.LabelTextTitleColours.Name = "LabelTextTitleColours"
       Me.LabelTextTitleColours.Size = New System.Drawing.Size(52, 13)
       Me.LabelTextTitleColours.TabIndex = 9
       Me.LabelTextTitleColours.Text = "Colours"
       '
       'ComboBoxTextTitleColours
       '
       Me.ComboBoxTextTitleColours.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
       Me.ComboBoxTextTitleColours.FormattingEnabled = True
       Me.ComboBoxTextTitleColours.Items.AddRange(New Object() {"Default"})
       Me.ComboBoxTextTitleColours.Location = New System.Drawing.Point(71, 26)
       Me.ComboBoxTextTitleColours.Name = "ComboBoxTextTitleColours"
       Me.ComboBoxTextTitleColours.Size = New System.Drawing.Size(214, 21)
       Me.ComboBoxTextTitleColours.TabIndex = 8
       '
       'TabPageViews
       '
       Me.TabPageViews.Controls.Add(Me.GroupBoxViewsDirectedView)
       Me.TabPageViews.Controls.Add(Me.GroupBoxViewsLatLong)
       Me.TabPageViews.Controls.Add(Me.GroupBoxViewsBackground)
       Me.TabPageViews.Controls.Add(Me.GroupBoxViewsView)
       Me.TabPageViews.Location = New System.Drawing.Point(4, 22)
       Me.TabPageViews.Name = "TabPageViews"
       Me.TabPageViews.Size = New System.Drawing.Size(653, 382)
       Me.TabPageViews.TabIndex = 5
       Me.TabPageViews.Text = "Views"
       Me.TabPageViews.UseVisualStyleBackColor = True
       '
       'GroupBoxViewsDirectedView
       '
       Me.GroupBoxViewsDirectedView.Controls.Add(Me.CheckBoxViewsDirectedViewAltPan)
       Me.GroupBoxViewsDirectedView.Controls.Add(Me.CheckBoxViewsDirectedViewShowMap)
       Me.GroupBoxViewsDirectedView.Controls.Add(Me.CheckBoxViewsDirectedFollow)
       Me.GroupBoxViewsDirectedView.Location = New System.Drawing.Point(333, 101)
       Me.GroupBoxViewsDirectedView.Name = "GroupBoxViewsDirectedView"
       Me.GroupBoxViewsDirectedView.Size = New System.Drawing.Size(314, 268)
       Me.GroupBoxViewsDirectedView.TabIndex = 8
       Me.GroupBoxViewsDirectedView.TabStop = False
       Me.GroupBoxViewsDirectedView.Text = "Directed View"
       '
       'CheckBoxViewsDirectedViewAltPan
       '
       Me.CheckBoxViewsDirectedViewAltPan.AutoSize = True
       Me.CheckBoxViewsDirectedViewAltPan.Location = New System.Drawing.Point(16, 51)
       Me.CheckBoxViewsDirectedViewAltPan.Name = "CheckBoxViewsDirectedViewAltPan"
       Me.CheckBoxViewsDirectedViewAltPan.Size = New System.Drawing.Size(131, 17)
       Me.CheckBoxViewsDirectedViewAltPan.TabIndex = 6
       Me.CheckBoxViewsDirectedViewAltPan.Text = "Panning used to Alt"
       Me.CheckBoxViewsDirectedViewAltPan.UseVisualStyleBackColor = True
       '
       'CheckBoxViewsDirectedViewShowMap
       '
       Me.CheckBoxViewsDirectedViewShowMap.AutoSize = True
       Me.CheckBoxViewsDirectedViewShowMap.Location = New System.Drawing.Point(16, 28)
       Me.CheckBoxViewsDirectedViewShowMap.Name = "CheckBoxViewsDirectedViewShowMap"
       Me.CheckBoxViewsDirectedViewShowMap.Size = New System.Drawing.Size(160, 17)
       Me.CheckBoxViewsDirectedViewShowMap.TabIndex = 5
       Me.CheckBoxViewsDirectedViewShowMap.Text = "Shows Angular Direction"
       Me.CheckBoxViewsDirectedViewShowMap.UseVisualStyleBackColor = True
       '
       'CheckBoxViewsDirectedFollow
       '
       Me.CheckBoxViewsDirectedFollow.AutoSize = True
       Me.CheckBoxViewsDirectedFollow.Location = New System.Drawing.Point(16, 109)
       Me.CheckBoxViewsDirectedFollow.Name = "CheckBoxViewsDirectedFollow"
       Me.CheckBoxViewsDirectedFollow.Size = New System.Drawing.Size(144, 17)
       Me.CheckBoxViewsDirectedFollow.TabIndex = 2
       Me.CheckBoxViewsDirectedFollow.Text = "Follow Ground Position"
       Me.CheckBoxViewsDirectedFollow.UseVisualStyleBackColor = True
       Me.CheckBoxViewsDirectedFollow.Visible = False
       '
       'GroupBoxViewsLatLong
       '
       Me.GroupBoxViewsLatLong.Controls.Add(Me.CheckBoxViewsLatLongAltPan)
       Me.GroupBoxViewsLatLong.Controls.Add(Me.CheckBoxViewsLatLongShowMap)
       Me.GroupBoxViewsLatLong.Controls.Add(Me.CheckBoxViewsLatLongSideOnMap)
       Me.GroupBoxViewsLatLong.Location = New System.Drawing.Point(11, 101)
       Me.GroupBoxViewsLatLong.Name = "GroupBoxViewsLatLong"
       Me.GroupBoxViewsLatLong.Size = New System.Drawing.Size(308, 268)
       Me.GroupBoxViewsLatLong.TabIndex = 7
       Me.GroupBoxViewsLatLong.TabStop = False
       Me.GroupBoxViewsLatLong.Text = "Latitude/Longitude View"
       '
       'CheckBoxViewsLatLongAltPan
       '
       Me.CheckBoxViewsLatLongAltPan.AutoSize = True
       Me.CheckBoxViewsLatLongAltPan.Location = New System.Drawing.Point(16, 74)
       Me.CheckBoxViewsLatLongAltPan.Name = "CheckBoxViewsLatLongAltPan"
       Me.CheckBoxViewsLatLongAltPan.Size = New System.Drawing.Size(169, 17)
       Me.CheckBoxViewsLatLongAltPan.TabIndex = 6
       Me.CheckBoxViewsLatLongAltPan.Text = "Pan Around Image to Restore"
       Me.CheckBoxViewsLatLongAltPan.UseVisualStyleBackColor = True
       '
       'CheckBoxViewsLatLongShowMap
       '
       Me.CheckBoxViewsLatLongShowMap.AutoSize = True
       Me.CheckBoxViewsLatLongShowMap.Location = New System.Drawing.Point(16, 28)
       Me.CheckBoxViewsLatLongShowMap.Name = "CheckBoxViewsLatLongShowMap"
       Me.CheckBoxViewsLatLongShowMap.Size = New System.Drawing.Size(59, 17)
       Me.CheckBoxViewsLatLongShowMap.TabIndex = 5
       Me.CheckBoxViewsLatLongShowMap.Text = "Image"
       Me.CheckBoxViewsLatLongShowMap.UseVisualStyleBackColor = True
       '
       'CheckBoxViewsLatLongSideOnMap
       '
       Me.CheckBoxViewsLatLongSideOnMap.AutoSize = True
       Me.CheckBoxViewsLatLongSideOnMap.Location = New System.Drawing.Point(16, 51)
       Me.CheckBoxViewsLatLongSideOnMap.Name = "CheckBoxViewsLatLongSideOnMap"
       Me.CheckBoxViewsLatLongSideOnMap.Size = New System.Drawing.Size(62, 17)
       Me.CheckBoxViewsLatLongSideOnMap.TabIndex = 2
       Me.CheckBoxViewsLatLongSideOnMap.Text = "Side on"
       Me.CheckBoxViewsLatLongSideOnMap.UseVisualStyleBackColor = True
       '
       'GroupBoxViewsBackground
       '
       Me.GroupBoxViewsBackground.Controls.Add(Me.TrackBarViewsBackground)
       Me.GroupBoxViewsBackground.Controls.Add(Me.PictureBoxViewsBackground)
       Me.GroupBoxViewsBackground.Location = New System.Drawing.Point(333, 6)
       Me.GroupBoxViewsBackground.Name = "GroupBoxViewsBackground"
       Me.GroupBoxViewsBackground.Size = New System.Drawing.Size(314, 89)
       Me.GroupBoxViewsBackground.TabIndex = 6
       Me.GroupBoxViewsBackground.TabStop = False
       Me.GroupBoxViewsBackground.Text = "Background / Sky"
       '
       'TrackBarViewsBackground
       '
       Me.TrackBarViewsBackground.AutoSize = False
       Me.TrackBarViewsBackground.BackColor = System.Drawing.Color.White
       Me.TrackBarViewsBackground.LargeChange = 4
       Me.TrackBarViewsBackground.Location = New System.Drawing.Point(90, 33)
       Me.TrackBarViewsBackground.Maximum = 50
       Me.TrackBarViewsBackground.Minimum = 1
       Me.TrackBarViewsBackground.Name = "TrackBarViewsBackground"
       Me.TrackBarViewsBackground.Size = New System.Drawing.Size(208, 24)
       Me.TrackBarViewsBackground.TabIndex = 2
       Me.TrackBarViewsBackground.TickStyle = System.Windows.Forms.TickStyle.None
       Me.TrackBarViewsBackground.Value = 8
       '
       'PictureBoxViewsBackground
       '
       Me.PictureBoxViewsBackground.BackColor = System.Drawing.Color.Black
       Me.PictureBoxViewsBackground.Location = New System.Drawing.Point(16, 20)
       Me.PictureBoxViewsBackground.Name = "PictureBoxViewsBackground"
       Me.PictureBoxViewsBackground.Size = New System.Drawing.Size(52, 52)
       Me.PictureBoxViewsBackground.TabIndex = 2
       Me.PictureBoxViewsBackground.TabStop = False
       '
       'GroupBoxViewsView
       '
       Me.GroupBoxViewsView.Controls.Add(Me.PictureBoxViewsView)
       Me.GroupBoxViewsView.Controls.Add(Me.TrackBarViewsView)
       Me.GroupBoxViewsView.Location = New System.Drawing.Point(11, 6)
       Me.GroupBoxViewsView.Name = "GroupBoxViewsView"
       Me.GroupBoxViewsView.Size = New System.Drawing.Size(308, 89)
       Me.GroupBoxViewsView.TabIndex = 5
       Me.GroupBoxViewsView.TabStop = False
       Me.GroupBoxViewsView.Text = "Views Map"
       '
       'PictureBoxViewsView
       '
       Me.PictureBoxViewsView.BackColor = System.Drawing.Color.Black
       Me.PictureBoxViewsView.Location = New System.Drawing.Point(16, 20)
       Me.PictureBoxViewsView.Name = "PictureBoxViewsView"
       Me.PictureBoxViewsView.Size = New System.Drawing.Size(52, 52)
       Me.PictureBoxViewsView.TabIndex = 1
       Me.PictureBoxViewsView.TabStop = False
       '
       'TrackBarViewsView
       '
       Me.TrackBarViewsView.AutoSize = False
       Me.TrackBarViewsView.BackColor = System.Drawing.Color.White
       Me.TrackBarViewsView.LargeChange = 4
       Me.TrackBarViewsView.Location = New System.Drawing.Point(83, 33)
       Me.TrackBarViewsView.Maximum = 50
       Me.TrackBarViewsView.Minimum = 1
       Me.TrackBarViewsView.Name = "TrackBarViewsView"
       Me.TrackBarViewsView.Size = New System.Drawing.Size(199, 24)
       Me.TrackBarViewsView.TabIndex = 0
       Me.TrackBarViewsView.TickStyle = System.Windows.Forms.TickStyle.None
       Me.TrackBarViewsView.Value = 8
       '
       'TabPagePoints
       '
       Me.TabPagePoints.BackColor = System.Drawing.Color.White
       Me.TabPagePoints.Controls.Add(Me.ButtonTextPointsColours)
       Me.TabPagePoints.Controls.Add(Me.ButtonTextPrimeColours)
       Me.TabPagePoints.Controls.Add(Me.ButtonTextHoraColours)
       Me.TabPagePoints.Controls.Add(Me.ButtonTextDegreeColours)
       Me.TabPagePoints.Controls.Add(Me.ButtonTextSignColours)
       Me.TabPagePoints.Controls.Add(Me.ListBoxTextPoints)
       Me.TabPagePoints.Location = New System.Drawing.Point(4, 22)
       Me.TabPagePoints.Name = "TabPagePoints"
       Me.TabPagePoints.Size = New System.Drawing.Size(653, 382)
       Me.TabPagePoints.TabIndex = 4
       Me.TabPagePoints.Text = "Points"
       '
       'ButtonTextPointsColours
       '
       Me.ButtonTextPointsColours.Location = New System.Drawing.Point(517, 134)
       Me.ButtonTextPointsColours.Name = "ButtonTextPointsColours"
       Me.ButtonTextPointsColours.Size = New System.Drawing.Size(130, 24)
       Me.ButtonTextPointsColours.TabIndex = 6
       Me.ButtonTextPointsColours.Text = "Points Colours"
       Me.ButtonTextPointsColours.UseVisualStyleBackColor = True
       '
       'ButtonTextPrimeColours
       '
       Me.ButtonTextPrimeColours.Location = New System.Drawing.Point(517, 104)
       Me.ButtonTextPrimeColours.Name = "ButtonTextPrimeColours"
       Me.ButtonTextPrimeColours.Size = New System.Drawing.Size(130, 24)
       Me.ButtonTextPrimeColours.TabIndex = 5
       Me.ButtonTextPrimeColours.Text = "Prime Colours"
       Me.ButtonTextPrimeColours.UseVisualStyleBackColor = True
       '
       'ButtonTextHoraColours
       '
       Me.ButtonTextHoraColours.Location = New System.Drawing.Point(517, 74)
       Me.ButtonTextHoraColours.Name = "ButtonTextHoraColours"
       Me.ButtonTextHoraColours.Size = New System.Drawing.Size(130, 24)
       Me.ButtonTextHoraColours.TabIndex = 4
       Me.ButtonTextHoraColours.Text = "Hora Colours"
       Me.ButtonTextHoraColours.UseVisualStyleBackColor = True
       '
       'ButtonTextDegreeColours
       '
       Me.ButtonTextDegreeColours.Location = New System.Drawing.Point(517, 44)
       Me.ButtonTextDegreeColours.Name = "ButtonTextDegreeColours"
       Me.ButtonTextDegreeColours.Size = New System.Drawing.Size(130, 24)
       Me.ButtonTextDegreeColours.TabIndex = 3
       Me.ButtonTextDegreeColours.Text = "Degree Colours"
       Me.ButtonTextDegreeColours.UseVisualStyleBackColor = True
       '
       'ButtonTextSignColours
       '
       Me.ButtonTextSignColours.Location = New System.Drawing.Point(517, 14)
       Me.ButtonTextSignColours.Name = "ButtonTextSignColours"
       Me.ButtonTextSignColours.Size = New System.Drawing.Size(130, 24)
       Me.ButtonTextSignColours.TabIndex = 2
       Me.ButtonTextSignColours.Text = "Sign Colours"
       Me.ButtonTextSignColours.UseVisualStyleBackColor = True
       '
       'ListBoxTextPoints
       '
       Me.ListBoxTextPoints.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
       Me.ListBoxTextPoints.FormattingEnabled = True
       Me.ListBoxTextPoints.ItemHeight = 16
       Me.ListBoxTextPoints.Items.AddRange(New Object() {"All Points"})
       Me.ListBoxTextPoints.Location = New System.Drawing.Point(12, 14)
       Me.ListBoxTextPoints.Name = "ListBoxTextPoints"
       Me.ListBoxTextPoints.Size = New System.Drawing.Size(499, 340)
       Me.ListBoxTextPoints.TabIndex = 0
       '
       'ButtonOK
       '
       Me.ButtonOK.Location = New System.Drawing.Point(483, 451)
       Me.ButtonOK.Name = "ButtonOK"
       Me.ButtonOK.Size = New System.Drawing.Size(87, 24)
       Me.ButtonOK.TabIndex = 1
       Me.ButtonOK.Text = "OK"
       Me.ButtonOK.UseVisualStyleBackColor = True
       '
       'ButtonCancel
       '
       Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
       Me.ButtonCancel.Location = New System.Drawing.Point(576, 451)
       Me.ButtonCancel.Name = "ButtonCancel"
       Me.ButtonCancel.Size = New System.Drawing.Size(87, 24)
       Me.ButtonCancel.TabIndex = 2
       Me.ButtonCancel.Text = "Cancel"
       Me.ButtonCancel.UseVisualStyleBackColor = True
       '
       'LabelSystem
       '
       Me.LabelSystem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
       Me.LabelSystem.Location = New System.Drawing.Point(7, 9)
       Me.LabelSystem.Name = "LabelSystem"
       Me.LabelSystem.Size = New System.Drawing.Size(116, 13)
       Me.LabelSystem.TabIndex = 3
       Me.LabelSystem.Text = "Characteristics System"
       Me.LabelSystem.TextAlign = System.Drawing.ContentAlignment.MiddleRight
       '
       'LabelSystemName
       '
       Me.LabelSystemName.AutoSize = True
       Me.LabelSystemName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
       Me.LabelSystemName.Location = New System.Drawing.Point(122, 8)
       Me.LabelSystemName.Name = "LabelSystemName"
       Me.LabelSystemName.Size = New System.Drawing.Size(21, 15)
       Me.LabelSystemName.TabIndex = 4
       Me.LabelSystemName.Text = "All"
       '
       'FormOptions
       '
       Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
       Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
       Me.BackColor = System.Drawing.Color.WhiteSmoke
       Me.CancelButton = Me.ButtonCancel
       Me.ClientSize = New System.Drawing.Size(675, 482)
       Me.Controls.Add(Me.LabelSystemName)
       Me.Controls.Add(Me.ButtonCancel)
       Me.Controls.Add(Me.ButtonOK)
       Me.Controls.Add(Me.LabelSystem)
       Me.Controls.Add(Me.TabControlOptions)
       Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
       Me.MaximizeBox = False
       Me.MinimizeBox = False
       Me.Name = "FormOptions"
       Me.Text = "Program Options"
       Me.TabControlOptions.ResumeLayout(False)
       Me.TabPageGeneral.ResumeLayout(False)
       Me.GroupBoxGeneralMisc.ResumeLayout(False)
       Me.GroupBoxGeneralMisc.PerformLayout()
       CType(Me.TrackBarPercentages, System.ComponentModel.ISupportInitialize).EndInit()
       Me.GroupBoxGeneralPictureSize.ResumeLayout(False)
       Me.GroupBoxGeneralPictureSize.PerformLayout()
       Me.GroupBoxGeneralBackground.ResumeLayout(False)
       Me.GroupBoxGeneralBackground.PerformLayout()
       Me.GroupBoxGeneralColours.ResumeLayout(False)
       Me.GroupBoxGeneralColours.PerformLayout()
       Me.GroupBoxGeneralKeys.ResumeLayout(False)
       Me.GroupBoxGeneralKeys.PerformLayout()
       Me.TabPageSymbols.ResumeLayout(False)
       Me.GroupBoxSymbolsDates.ResumeLayout(False)
       Me.GroupBoxSymbolsDates.PerformLayout()
       Me.GroupBoxSymbolsOthers.ResumeLayout(False)
       Me.GroupBoxSymbolsOthers.PerformLayout()
       Me.GroupBoxGeneralProjection.ResumeLayout(False)
       Me.GroupBoxGeneralProjection.PerformLayout()
       Me.GroupBoxZoomFactor.ResumeLayout(False)
       CType(Me.TrackBarZoomFactor, System.ComponentModel.ISupportInitialize).EndInit()
       CType(Me.PictureBoxZoomFactor, System.ComponentModel.ISupportInitialize).EndInit()
       Me.GroupBoxGlobalUnits.ResumeLayout(False)
       CType(Me.PictureBoxGlobalUnits, System.ComponentModel.ISupportInitialize).EndInit()
       CType(Me.TrackBarGlobalUnits, System.ComponentModel.ISupportInitialize).EndInit()
       Me.GroupBoxGlobalSelections.ResumeLayout(False)
       Me.GroupBoxGlobalSelections.PerformLayout()
       Me.TabPageText.ResumeLayout(False)
       Me.GroupBoxTextFonts.ResumeLayout(False)
       Me.GroupBoxTextFonts.PerformLayout()
       Me.GroupBoxTextSize.ResumeLayout(False)
       Me.GroupBoxTextSize.PerformLayout()
       CType(Me.PictureBoxTextSize, System.ComponentModel.ISupportInitialize).EndInit()
       CType(Me.PictureBoxTextShift, System.ComponentModel.ISupportInitialize).EndInit()
       CType(Me.PictureBoxTextSelect, System.ComponentModel.ISupportInitialize).EndInit()
       Me.GroupBoxTextLinesPrimaryLines.ResumeLayout(False)
       Me.GroupBoxTextLinesPrimaryLines.PerformLayout()
       CType(Me.PictureBoxTextLinesColourPrimaryLines, System.ComponentModel.ISupportInitialize).EndInit()
       Me.GroupBoxTextImage.ResumeLayout(False)
       Me.GroupBoxTextImage.PerformLayout()
       CType(Me.PictureBoxTextImage, System.ComponentModel.ISupportInitialize).EndInit()
       Me.GroupBoxTextTitle.ResumeLayout(False)
       Me.GroupBoxTextTitle.PerformLayout()
       Me.TabPageViews.ResumeLayout(False)
       Me.GroupBoxViewsDirectedView.ResumeLayout(False)
       Me.GroupBoxViewsDirectedView.PerformLayout()
       Me.GroupBoxViewsLatLong.ResumeLayout(False)
       Me.GroupBoxViewsLatLong.PerformLayout()
       Me.GroupBoxViewsBackground.ResumeLayout(False)
       CType(Me.TrackBarViewsBackground, System.ComponentModel.ISupportInitialize).EndInit()
       CType(Me.PictureBoxViewsBackground, System.ComponentModel.ISupportInitialize).EndInit()
       Me.GroupBoxViewsView.ResumeLayout(False)
       CType(Me.PictureBoxViewsView, System.ComponentModel.ISupportInitialize).EndInit()
       CType(Me.TrackBarViewsView, System.ComponentModel.ISupportInitialize).EndInit()
       Me.TabPagePoints.ResumeLayout(False)
       Me.ResumeLayout(False)
       Me.PerformLayout()

    End Sub

    Friend WithEvents TabPageGeneral As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxGeneralMisc As System.Windows.Forms.GroupBox
    Friend WithEvents TrackBarPercentages As System.Windows.Forms.TrackBar
    Friend WithEvents TextBoxPercentages As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxGeneralPictureSize As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxPictureSize As System.Windows.Forms.TextBox
    Friend WithEvents LabelPictureSize As System.Windows.Forms.Label
    Friend WithEvents LabelPicHeight As System.Windows.Forms.Label
    Friend WithEvents TextBoxPicWidth As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPicHeight As System.Windows.Forms.TextBox
    Friend WithEvents LabelPicWidth As System.Windows.Forms.Label
    Friend WithEvents GroupBoxGeneralBackground As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxGeneralBackgroundSolid As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxGeneralBackgroundGradient As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxGeneralBackgroundImage As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxGeneralColours As System.Windows.Forms.GroupBox
    Friend WithEvents LabelGeneralColour11 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGeneralColour11 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGeneralColour10 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGeneralColour10 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGeneralColour9 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGeneralColour9 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGeneralColour8 As System.Windows.Forms.Label
    Friend WithEvents ButtonGeneralSetColours As System.Windows.Forms.Button
    Friend WithEvents ComboBoxGeneralColour8 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGeneralColour7 As System.Windows.Forms.Label
    Friend WithEvents ButtonGeneralResetColours As System.Windows.Forms.Button
    Friend WithEvents ComboBoxGeneralColour7 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGeneralColour6 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGeneralColour6 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGeneralColour5 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGeneralColour5 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGeneralColour4 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGeneralColour4 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGeneralColour3 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGeneralColour3 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGeneralColour2 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGeneralColour2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxGeneralScheme As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGeneralColour1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGeneralColour1 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGeneralScheme As System.Windows.Forms.Label
    Friend WithEvents LabelGeneralSystem As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGeneralSystem As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxGeneralKeys As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxGeneralKeysShift As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxGeneralKeysLock As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxGeneralKeysAlt As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxGeneralKeysCtrl As System.Windows.Forms.CheckBox
    Friend WithEvents TabPageSymbols As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxSymbolsDates As System.Windows.Forms.GroupBox
    Friend WithEvents LabelSymbolsDatesDay As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSymbolsDatesDay As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSymbolsDatesWeek As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSymbolsDatesWeek As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSymbolsDatesMonth As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSymbolsDatesYear As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSymbolsDatesYear As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSymbolsDatesMonth As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxSymbolsOthers As System.Windows.Forms.GroupBox
    Friend WithEvents LabelSymbolsOthersFont As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSymbolsOthersFont As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSymbolsOthersSymbols As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSymbolsOthersSymbols As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSymbolsOthersSigns As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSymbolsOthersSigns As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxGeneralProjection As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxProjectionDistance As System.Windows.Forms.TextBox
    Friend WithEvents LabelProjectionDistance As System.Windows.Forms.Label
    Friend WithEvents CheckBoxProjectionPerspective As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxProjectionIsometric60 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxProjectionIsometric As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxProjectionFlat As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxZoomFactor As System.Windows.Forms.GroupBox
    Friend WithEvents TrackBarZoomFactor As System.Windows.Forms.TrackBar
    Friend WithEvents PictureBoxZoomFactor As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBoxGlobalUnits As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBoxGlobalUnits As System.Windows.Forms.PictureBox
    Friend WithEvents TrackBarGlobalUnits As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBoxGlobalSelections As System.Windows.Forms.GroupBox
    Friend WithEvents LabelMeasureUnits As System.Windows.Forms.Label
    Friend WithEvents ComboBoxMeasureUnits As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxTitle As System.Windows.Forms.TextBox
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents CheckBoxViewNi As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxViewCampus As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxViewSea As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxGlobe As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxPanelOnImage As System.Windows.Forms.CheckBox
    Friend WithEvents TabPageText As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxTextFonts As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxTextSize As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBoxTextSize As System.Windows.Forms.PictureBox
    Friend WithEvents TextBoxTextBorder As System.Windows.Forms.TextBox
    Friend WithEvents LabelTextBorder As System.Windows.Forms.Label
    Friend WithEvents LabelTextFont As System.Windows.Forms.Label
    Friend WithEvents ButtonTextFont As System.Windows.Forms.Button
    Friend WithEvents TextBoxTextFont As System.Windows.Forms.TextBox
    Friend WithEvents PictureBoxTextShift As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxTextSelect As System.Windows.Forms.PictureBox
    Friend WithEvents TextBoxTextSize As System.Windows.Forms.TextBox
    Friend WithEvents LabelTextSize As System.Windows.Forms.Label
    Friend WithEvents TextBoxEquationSize As System.Windows.Forms.TextBox
    Friend WithEvents LabelEquationSize As System.Windows.Forms.Label
    Friend WithEvents CheckBoxTextShift As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTextSelect As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxTextLinesPrimaryLines As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxTextLinesDash As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBoxTextLinesColourPrimaryLines As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBoxTextLinesPixelWidth As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTextLinesColour As System.Windows.Forms.CheckBox
    Friend WithEvents LabelTextLinesColours As System.Windows.Forms.Label
    Friend WithEvents ComboBoxTextLinesColours As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxTextImage As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonTextImage As System.Windows.Forms.Button
    Friend WithEvents PictureBoxTextImage As System.Windows.Forms.PictureBox
    Friend WithEvents TextBoxTextImage As System.Windows.Forms.TextBox
    Friend WithEvents LabelTextImage As System.Windows.Forms.Label
    Friend WithEvents GroupBoxTextTitle As System.Windows.Forms.GroupBox
    Friend WithEvents LabelTextTitleColours As System.Windows.Forms.Label
    Friend WithEvents ComboBoxTextTitleColours As System.Windows.Forms.ComboBox
    Friend WithEvents TabPageViews As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxViewsDirectedView As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxViewsDirectedViewAltPan As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxViewsDirectedViewShowMap As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxViewsDirectedFollow As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxViewsLatLong As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxViewsLatLongAltPan As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxViewsLatLongShowMap As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxViewsLatLongSideOnMap As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxViewsBackground As System.Windows.Forms.GroupBox
    Friend WithEvents TrackBarViewsBackground As System.Windows.Forms.TrackBar
    Friend WithEvents PictureBoxViewsBackground As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBoxViewsView As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBoxViewsView As System.Windows.Forms.PictureBox
    Friend WithEvents TrackBarViewsView As System.Windows.Forms.TrackBar
    Friend WithEvents TabPagePoints As System.Windows.Forms.TabPage
    Friend WithEvents ButtonTextPointsColours As System.Windows.Forms.Button
    Friend WithEvents ButtonTextPrimeColours As System.Windows.Forms.Button
    Friend WithEvents ButtonTextHoraColours As System.Windows.Forms.Button
    Friend WithEvents ButtonTextDegreeColours As System.Windows.Forms.Button
    Friend WithEvents ButtonTextSignColours As System.Windows.Forms.Button
    Friend WithEvents ListBoxTextPoints As System.Windows.Forms.ListBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents LabelSystem As System.Windows.Forms.Label
    Friend WithEvents LabelSystemName As System.Windows.Forms.Label

    Friend WithEvents CbColorTheme As System.Windows.Forms.ComboBox
    Friend WithEvents CheckAutoRasterPerform As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoundaryBoxOnGroup As System.Windows.Forms.CheckBox
    Friend WithEvents CheckDispAutoTrackInfo As System.Windows.Forms.CheckBox
    Friend WithEvents CheckDispFullScreenVec As System.Windows.Forms.CheckBox
    Friend WithEvents CheckDispPolatTracVec As System.Windows.Forms.CheckBox
    Friend WithEvents CheckDspPrintArea As System.Windows.Forms.CheckBox
    Friend WithEvents CheckDsPrBackground As System.Windows.Forms.CheckBox
    Friend WithEvents CheckExplodeDimention As System.Windows.Forms.CheckBox
    Friend WithEvents CheckExportExplodeBlock As System.Windows.Forms.CheckBox
    Friend WithEvents CheckGripsGrip As System.Windows.Forms.CheckBox
    Friend WithEvents CheckGripSingleGripOnGroup As System.Windows.Forms.CheckBox
    Friend WithEvents CheckGripsTips As System.Windows.Forms.CheckBox
    Friend WithEvents CheckLayoutSheet As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPerformFill As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPerformHighlight As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSaveEvery30Minute As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSelectObjectGrouping As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShiftEdit As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShowTxtBndry As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSlctCurrentLayer As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSnapMagnet As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSnapMark As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSnpApershow As System.Windows.Forms.CheckBox
    Friend WithEvents CheckUnselectEntityAftr As System.Windows.Forms.CheckBox
    Friend WithEvents cmbBrowseBtn As System.Windows.Forms.Button
    Friend WithEvents CmbColorOption1 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbColorOption2 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbColorOption3 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbColorOption4 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbColorOption5 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbGrip_ON_Grip As System.Windows.Forms.ComboBox
    Friend WithEvents CmbGrip_ON_HowerColor As System.Windows.Forms.ComboBox
    Friend WithEvents CmbGrip_ON_Sel_Gp As System.Windows.Forms.ComboBox
    Friend WithEvents CmbGripLineColor As System.Windows.Forms.ComboBox
    Friend WithEvents cmbGripLineColorONHover As System.Windows.Forms.ComboBox
    Friend WithEvents CmbGripOptGripColor As System.Windows.Forms.ComboBox
    Friend WithEvents CmbGripOptGripHighlight As System.Windows.Forms.ComboBox
    Friend WithEvents CmbGripOptSelectControl1 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbGripOptSelectControl2 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbGripOptSelectionCondition As System.Windows.Forms.ComboBox
    Friend WithEvents CmbGripOptTips As System.Windows.Forms.ComboBox
    Friend WithEvents CmbGripOptTipsBG As System.Windows.Forms.ComboBox
    Friend WithEvents CmbGripSelectCrossingColor As System.Windows.Forms.ComboBox
    Friend WithEvents CmbGripSelectSelectionColor As System.Windows.Forms.ComboBox
    Friend WithEvents CmbSlctAreaColor As System.Windows.Forms.ComboBox
    Friend WithEvents CmbSlctSelectColor As System.Windows.Forms.ComboBox
    Friend WithEvents Combo_Solid_Color_BOrder As System.Windows.Forms.ComboBox
    Friend WithEvents Combo_Solid_Color_BOrder2 As System.Windows.Forms.ComboBox
    Friend WithEvents Combo_Solid_Color_BOrder3 As System.Windows.Forms.ComboBox
    Friend WithEvents Combo_Solid_Color_Box_Alpha As System.Windows.Forms.ComboBox
    Friend WithEvents Combo_Solid_Grip_Border As System.Windows.Forms.ComboBox
    Friend WithEvents Combo_Solid_Grip_Hover As System.Windows.Forms.ComboBox
    Friend WithEvents Combo_Solid_Grip_Selected As System.Windows.Forms.ComboBox
    Friend WithEvents Combo_Solid_Grip_Unselected As System.Windows.Forms.ComboBox
    Friend WithEvents ComboColorThemeSelect As System.Windows.Forms.ComboBox
    Friend WithEvents Drive_BlutoothText As System.Windows.Forms.TextBox
    Friend WithEvents GlobalSettings_Window As System.Windows.Forms.ListBox
    Friend WithEvents Grip_Sel_Tab_control As System.Windows.Forms.TabControl
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents lbl7 As System.Windows.Forms.Label
    Friend WithEvents lbl8 As System.Windows.Forms.Label
    Friend WithEvents lbl9 As System.Windows.Forms.Label
    Friend WithEvents lbl10 As System.Windows.Forms.Label
    Friend WithEvents lbl11 As System.Windows.Forms.Label
    Friend WithEvents listboxContexts As System.Windows.Forms.ListBox
    Friend WithEvents ListSetConfig As System.Windows.Forms.ListBox
    Friend WithEvents Name_Global_Settings1 As System.Windows.Forms.Label
    Friend WithEvents OPGridTopicList As System.Windows.Forms.ListBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents pic1 As System.Windows.Forms.ComboBox
    Friend WithEvents pic2 As System.Windows.Forms.ComboBox
    Friend WithEvents pic3 As System.Windows.Forms.ComboBox
    Friend WithEvents pic4 As System.Windows.Forms.ComboBox
    Friend WithEvents pic5 As System.Windows.Forms.ComboBox
    Friend WithEvents pic6 As System.Windows.Forms.ComboBox
    Friend WithEvents pic7 As System.Windows.Forms.ComboBox
    Friend WithEvents pic8 As System.Windows.Forms.ComboBox
    Friend WithEvents pic9 As System.Windows.Forms.ComboBox
    Friend WithEvents pic10 As System.Windows.Forms.ComboBox
    Friend WithEvents pic11 As System.Windows.Forms.ComboBox
    Friend WithEvents ScrollBarCrossSize As System.Windows.Forms.HScrollBar
    Friend WithEvents ScrollBarGripSize As System.Windows.Forms.HScrollBar
    Friend WithEvents ScrollBoxSize As System.Windows.Forms.HScrollBar
    Friend WithEvents ScrollPickBoxSize As System.Windows.Forms.HScrollBar
    Friend WithEvents ScrollSnpApertureSize As System.Windows.Forms.HScrollBar
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TextArcCreaseSeg As System.Windows.Forms.TextBox
    Friend WithEvents TextDspAppearThres As System.Windows.Forms.TextBox
    Friend WithEvents TextDspCrossSize As System.Windows.Forms.TextBox
    Friend WithEvents TextPolyCurveSeg As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupExt As System.Windows.Forms.TextBox
    Friend WithEvents txtBackupPath As System.Windows.Forms.TextBox
    Friend WithEvents txtFile_ConvPath As System.Windows.Forms.TextBox
    Friend WithEvents txtGripObjSlctLimit As System.Windows.Forms.TextBox
    Friend WithEvents txtProfileName2 As System.Windows.Forms.TextBox
    Friend WithEvents txtRecentFile As System.Windows.Forms.TextBox
    Friend WithEvents txtSlctObjectLimit As System.Windows.Forms.TextBox
    Friend WithEvents txtTimeToSave As System.Windows.Forms.TextBox
    Friend WithEvents UpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents UpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents UpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents UpDown6 As System.Windows.Forms.NumericUpDown

End Class
