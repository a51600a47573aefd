<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintPreview
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintPreview))
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.ButtonPreview = New System.Windows.Forms.Button()
        Me.CheckBoxForceAllColorToBlack = New System.Windows.Forms.CheckBox()
        Me.GroupBoxPrintScale = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label1DrawingUnit = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.CheckBoxScaleLineWeight = New System.Windows.Forms.CheckBox()
        Me.CheckBoxFitToPaper = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBoxPrintOffset = New System.Windows.Forms.GroupBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.CheckBoxCenterThePrint = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBoxPrintArea = New System.Windows.Forms.GroupBox()
        Me.RadioButtonWindow = New System.Windows.Forms.RadioButton()
        Me.RadioButtonDisplay = New System.Windows.Forms.RadioButton()
        Me.RadioButtonExtents = New System.Windows.Forms.RadioButton()
        Me.ButtonPick = New System.Windows.Forms.Button()
        Me.GroupBoxPrinterDevice = New System.Windows.Forms.GroupBox()
        Me.ButtonChange = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelPaperSize = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelName = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.LabelNumberOfCopies = New System.Windows.Forms.Label()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.RadioButtonPortrait = New System.Windows.Forms.RadioButton()
        Me.RadioButtonLandscape = New System.Windows.Forms.RadioButton()
        Me.GroupBoxPaperState = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBoxPrintScale.SuspendLayout()
        Me.GroupBoxPrintOffset.SuspendLayout()
        Me.GroupBoxPrintArea.SuspendLayout()
        Me.GroupBoxPrinterDevice.SuspendLayout()
        Me.GroupBoxPaperState.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintDocument1
        '
        '
        'ButtonPreview
        '
        Me.ButtonPreview.Location = New System.Drawing.Point(328, 332)
        Me.ButtonPreview.Name = Global.ObjLib.My.Resources.ObjectStr.ButtonPreview
        Me.ButtonPreview.Size = New System.Drawing.Size(84, 25)
        Me.ButtonPreview.TabIndex = 18
        Me.ButtonPreview.Text = Global.ObjLib.My.Resources.ObjectStr.ButtonPreview
        Me.ButtonPreview.UseVisualStyleBackColor = True
        '
        'CheckBoxForceAllColorToBlack
        '
        Me.CheckBoxForceAllColorToBlack.AutoSize = True
        Me.CheckBoxForceAllColorToBlack.Location = New System.Drawing.Point(237, 302)
        Me.CheckBoxForceAllColorToBlack.Name = Global.ObjLib.My.Resources.ObjectStr.CheckBoxForceAllColorToBlack
        Me.CheckBoxForceAllColorToBlack.Size = New System.Drawing.Size(138, 17)
        Me.CheckBoxForceAllColorToBlack.TabIndex = 17
        Me.CheckBoxForceAllColorToBlack.Text = Global.ObjLib.My.Resources.ObjectStr.CheckBoxForceAllColorToBlack
        Me.CheckBoxForceAllColorToBlack.UseVisualStyleBackColor = True
        '
        'GroupBoxPrintScale
        '
        Me.GroupBoxPrintScale.Controls.Add(Me.Label13)
        Me.GroupBoxPrintScale.Controls.Add(Me.Label1DrawingUnit)
        Me.GroupBoxPrintScale.Controls.Add(Me.ComboBox2)
        Me.GroupBoxPrintScale.Controls.Add(Me.CheckBoxScaleLineWeight)
        Me.GroupBoxPrintScale.Controls.Add(Me.CheckBoxFitToPaper)
        Me.GroupBoxPrintScale.Controls.Add(Me.Label10)
        Me.GroupBoxPrintScale.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxPrintScale.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxPrintScale.Location = New System.Drawing.Point(220, 90)
        Me.GroupBoxPrintScale.Name = Global.ObjLib.My.Resources.ObjectStr.GroupBoxPrintScale
        Me.GroupBoxPrintScale.Size = New System.Drawing.Size(282, 129)
        Me.GroupBoxPrintScale.TabIndex = 14
        Me.GroupBoxPrintScale.TabStop = False
        Me.GroupBoxPrintScale.Text = Global.ObjLib.My.Resources.ObjectStr.GroupBoxPrintScale
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(146, 61)
        Me.Label13.Name = Global.ObjLib.My.Resources.ObjectStr.Label13
        Me.Label13.Size = New System.Drawing.Size(47, 13)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = Global.ObjLib.My.Resources.ObjectStr.Label13
        '
        'Label1DrawingUnit
        '
        Me.Label1DrawingUnit.AutoSize = True
        Me.Label1DrawingUnit.Location = New System.Drawing.Point(51, 61)
        Me.Label1DrawingUnit.Name = Global.ObjLib.My.Resources.ObjectStr.Label1DrawingUnit
        Me.Label1DrawingUnit.Size = New System.Drawing.Size(91, 13)
        Me.Label1DrawingUnit.TabIndex = 12
        Me.Label1DrawingUnit.Text = Global.ObjLib.My.Resources.ObjectStr.Label1DrawingUnit
        '
        'ComboBox2
        '
        Me.ComboBox2.Enabled = False
        Me.ComboBox2.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {Global.ObjLib.My.Resources.ObjectStr.ComboBox2_Item1, Global.ObjLib.My.Resources.ObjectStr.ComboBox2_Item2, Global.ObjLib.My.Resources.ObjectStr.ComboBox2_Item3, Global.ObjLib.My.Resources.ObjectStr.ComboBox2_Item4, Global.ObjLib.My.Resources.ObjectStr.ComboBox2_Item5, Global.ObjLib.My.Resources.ObjectStr.ComboBox2_Item6, Global.ObjLib.My.Resources.ObjectStr.ComboBox2_Item7, Global.ObjLib.My.Resources.ObjectStr.ComboBox2_Item8, Global.ObjLib.My.Resources.ObjectStr.ComboBox2_Item9, Global.ObjLib.My.Resources.ObjectStr.ComboBox2_Item10, Global.ObjLib.My.Resources.ObjectStr.ComboBox2_Item11, Global.ObjLib.My.Resources.ObjectStr.ComboBox2_Item12, Global.ObjLib.My.Resources.ObjectStr.ComboBox2_Item13, Global.ObjLib.My.Resources.ObjectStr.ComboBox2_Item14})
        Me.ComboBox2.Location = New System.Drawing.Point(54, 30)
        Me.ComboBox2.Name = Global.ObjLib.My.Resources.ObjectStr.ComboBox2
        Me.ComboBox2.Size = New System.Drawing.Size(105, 21)
        Me.ComboBox2.TabIndex = 9
        Me.ComboBox2.Text = Global.ObjLib.My.Resources.ObjectStr.ComboBox2_Item1
        '
        'CheckBoxScaleLineWeight
        '
        Me.CheckBoxScaleLineWeight.AutoSize = True
        Me.CheckBoxScaleLineWeight.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckBoxScaleLineWeight.Location = New System.Drawing.Point(16, 104)
        Me.CheckBoxScaleLineWeight.Name = Global.ObjLib.My.Resources.ObjectStr.CheckBoxScaleLineWeight
        Me.CheckBoxScaleLineWeight.Size = New System.Drawing.Size(103, 17)
        Me.CheckBoxScaleLineWeight.TabIndex = 8
        Me.CheckBoxScaleLineWeight.Text = Global.ObjLib.My.Resources.ObjectStr.CheckBoxScaleLineWeight
        Me.CheckBoxScaleLineWeight.UseVisualStyleBackColor = True
        '
        'CheckBoxFitToPaper
        '
        Me.CheckBoxFitToPaper.AutoSize = True
        Me.CheckBoxFitToPaper.Checked = True
        Me.CheckBoxFitToPaper.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxFitToPaper.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckBoxFitToPaper.Location = New System.Drawing.Point(16, 81)
        Me.CheckBoxFitToPaper.Name = Global.ObjLib.My.Resources.ObjectStr.CheckBoxFitToPaper
        Me.CheckBoxFitToPaper.Size = New System.Drawing.Size(79, 17)
        Me.CheckBoxFitToPaper.TabIndex = 7
        Me.CheckBoxFitToPaper.Text = Global.ObjLib.My.Resources.ObjectStr.CheckBoxFitToPaper
        Me.CheckBoxFitToPaper.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(13, 33)
        Me.Label10.Name = Global.ObjLib.My.Resources.ObjectStr.Label10
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = Global.ObjLib.My.Resources.ObjectStr.Label10
        '
        'GroupBoxPrintOffset
        '
        Me.GroupBoxPrintOffset.Controls.Add(Me.TextBox2)
        Me.GroupBoxPrintOffset.Controls.Add(Me.Label9)
        Me.GroupBoxPrintOffset.Controls.Add(Me.TextBox1)
        Me.GroupBoxPrintOffset.Controls.Add(Me.CheckBoxCenterThePrint)
        Me.GroupBoxPrintOffset.Controls.Add(Me.Label8)
        Me.GroupBoxPrintOffset.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxPrintOffset.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxPrintOffset.Location = New System.Drawing.Point(2, 225)
        Me.GroupBoxPrintOffset.Name = Global.ObjLib.My.Resources.ObjectStr.GroupBoxPrintOffset
        Me.GroupBoxPrintOffset.Size = New System.Drawing.Size(212, 100)
        Me.GroupBoxPrintOffset.TabIndex = 13
        Me.GroupBoxPrintOffset.TabStop = False
        Me.GroupBoxPrintOffset.Text = Global.ObjLib.My.Resources.ObjectStr.GroupBoxPrintOffset
        '
        'TextBox2
        '
        Me.TextBox2.Enabled = False
        Me.TextBox2.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(37, 73)
        Me.TextBox2.Name = Global.ObjLib.My.Resources.ObjectStr.TextBox2
        Me.TextBox2.Size = New System.Drawing.Size(65, 20)
        Me.TextBox2.TabIndex = 5
        Me.TextBox2.Text = Global.ObjLib.My.Resources.ObjectStr.TextBox2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(14, 76)
        Me.Label9.Name = Global.ObjLib.My.Resources.ObjectStr.Label9
        Me.Label9.Size = New System.Drawing.Size(117, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = Global.ObjLib.My.Resources.ObjectStr.Label9
        '
        'TextBox1
        '
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(37, 47)
        Me.TextBox1.Name = Global.ObjLib.My.Resources.ObjectStr.TextBox1
        Me.TextBox1.Size = New System.Drawing.Size(65, 20)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.Text = Global.ObjLib.My.Resources.ObjectStr.TextBox1
        '
        'CheckBoxCenterThePrint
        '
        Me.CheckBoxCenterThePrint.AutoSize = True
        Me.CheckBoxCenterThePrint.Checked = True
        Me.CheckBoxCenterThePrint.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxCenterThePrint.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckBoxCenterThePrint.Location = New System.Drawing.Point(13, 19)
        Me.CheckBoxCenterThePrint.Name = Global.ObjLib.My.Resources.ObjectStr.CheckBoxCenterThePrint
        Me.CheckBoxCenterThePrint.Size = New System.Drawing.Size(98, 17)
        Me.CheckBoxCenterThePrint.TabIndex = 2
        Me.CheckBoxCenterThePrint.Text = Global.ObjLib.My.Resources.ObjectStr.CheckBoxCenterThePrint
        Me.CheckBoxCenterThePrint.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(14, 50)
        Me.Label8.Name = Global.ObjLib.My.Resources.ObjectStr.Label8
        Me.Label8.Size = New System.Drawing.Size(117, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = Global.ObjLib.My.Resources.ObjectStr.Label8
        '
        'GroupBoxPrintArea
        '
        Me.GroupBoxPrintArea.Controls.Add(Me.RadioButtonWindow)
        Me.GroupBoxPrintArea.Controls.Add(Me.RadioButtonDisplay)
        Me.GroupBoxPrintArea.Controls.Add(Me.RadioButtonExtents)
        Me.GroupBoxPrintArea.Controls.Add(Me.ButtonPick)
        Me.GroupBoxPrintArea.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxPrintArea.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxPrintArea.Location = New System.Drawing.Point(2, 90)
        Me.GroupBoxPrintArea.Name = Global.ObjLib.My.Resources.ObjectStr.GroupBoxPrintArea
        Me.GroupBoxPrintArea.Size = New System.Drawing.Size(212, 129)
        Me.GroupBoxPrintArea.TabIndex = 12
        Me.GroupBoxPrintArea.TabStop = False
        Me.GroupBoxPrintArea.Text = Global.ObjLib.My.Resources.ObjectStr.GroupBoxPrintArea
        '
        'RadioButtonWindow
        '
        Me.RadioButtonWindow.AutoSize = True
        Me.RadioButtonWindow.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RadioButtonWindow.ForeColor = System.Drawing.Color.Black
        Me.RadioButtonWindow.Location = New System.Drawing.Point(18, 90)
        Me.RadioButtonWindow.Name = Global.ObjLib.My.Resources.ObjectStr.RadioButtonWindow
        Me.RadioButtonWindow.Size = New System.Drawing.Size(64, 17)
        Me.RadioButtonWindow.TabIndex = 4
        Me.RadioButtonWindow.Text = Global.ObjLib.My.Resources.ObjectStr.RadioButtonWindow
        Me.RadioButtonWindow.UseVisualStyleBackColor = True
        '
        'RadioButtonDisplay
        '
        Me.RadioButtonDisplay.AutoSize = True
        Me.RadioButtonDisplay.Checked = True
        Me.RadioButtonDisplay.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RadioButtonDisplay.ForeColor = System.Drawing.Color.Black
        Me.RadioButtonDisplay.Location = New System.Drawing.Point(18, 60)
        Me.RadioButtonDisplay.Name = Global.ObjLib.My.Resources.ObjectStr.RadioButtonDisplay
        Me.RadioButtonDisplay.Size = New System.Drawing.Size(59, 17)
        Me.RadioButtonDisplay.TabIndex = 3
        Me.RadioButtonDisplay.TabStop = True
        Me.RadioButtonDisplay.Text = Global.ObjLib.My.Resources.ObjectStr.RadioButtonDisplay
        Me.RadioButtonDisplay.UseVisualStyleBackColor = True
        '
        'RadioButtonExtents
        '
        Me.RadioButtonExtents.AutoSize = True
        Me.RadioButtonExtents.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RadioButtonExtents.ForeColor = System.Drawing.Color.Black
        Me.RadioButtonExtents.Location = New System.Drawing.Point(18, 30)
        Me.RadioButtonExtents.Name = Global.ObjLib.My.Resources.ObjectStr.RadioButtonExtents
        Me.RadioButtonExtents.Size = New System.Drawing.Size(60, 17)
        Me.RadioButtonExtents.TabIndex = 2
        Me.RadioButtonExtents.Text = Global.ObjLib.My.Resources.ObjectStr.RadioButtonExtents
        Me.RadioButtonExtents.UseVisualStyleBackColor = True
        Me.RadioButtonExtents.Visible = False
        '
        'ButtonPick
        '
        Me.ButtonPick.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ButtonPick.ForeColor = System.Drawing.Color.Black
        Me.ButtonPick.Location = New System.Drawing.Point(88, 88)
        Me.ButtonPick.Name = Global.ObjLib.My.Resources.ObjectStr.ButtonPick
        Me.ButtonPick.Size = New System.Drawing.Size(87, 21)
        Me.ButtonPick.TabIndex = 1
        Me.ButtonPick.Text = Global.ObjLib.My.Resources.ObjectStr.ButtonPick
        Me.ButtonPick.UseVisualStyleBackColor = True
        Me.ButtonPick.Visible = False
        '
        'GroupBoxPrinterDevice
        '
        Me.GroupBoxPrinterDevice.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBoxPrinterDevice.Controls.Add(Me.ButtonChange)
        Me.GroupBoxPrinterDevice.Controls.Add(Me.Label4)
        Me.GroupBoxPrinterDevice.Controls.Add(Me.LabelPaperSize)
        Me.GroupBoxPrinterDevice.Controls.Add(Me.Label3)
        Me.GroupBoxPrinterDevice.Controls.Add(Me.LabelName)
        Me.GroupBoxPrinterDevice.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxPrinterDevice.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxPrinterDevice.Location = New System.Drawing.Point(2, 7)
        Me.GroupBoxPrinterDevice.Name = Global.ObjLib.My.Resources.ObjectStr.GroupBoxPrinterDevice
        Me.GroupBoxPrinterDevice.Size = New System.Drawing.Size(500, 76)
        Me.GroupBoxPrinterDevice.TabIndex = 11
        Me.GroupBoxPrinterDevice.TabStop = False
        Me.GroupBoxPrinterDevice.Text = Global.ObjLib.My.Resources.ObjectStr.GroupBoxPrinterDevice
        '
        'ButtonChange
        '
        Me.ButtonChange.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ButtonChange.ForeColor = System.Drawing.Color.Black
        Me.ButtonChange.Location = New System.Drawing.Point(433, 10)
        Me.ButtonChange.Name = Global.ObjLib.My.Resources.ObjectStr.ButtonChange
        Me.ButtonChange.Size = New System.Drawing.Size(61, 24)
        Me.ButtonChange.TabIndex = 8
        Me.ButtonChange.Text = Global.ObjLib.My.Resources.ObjectStr.ButtonChange
        Me.ButtonChange.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(85, 46)
        Me.Label4.Name = Global.ObjLib.My.Resources.ObjectStr.Label4
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = Global.ObjLib.My.Resources.ObjectStr.Label4
        '
        'LabelPaperSize
        '
        Me.LabelPaperSize.AutoSize = True
        Me.LabelPaperSize.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelPaperSize.ForeColor = System.Drawing.Color.Black
        Me.LabelPaperSize.Location = New System.Drawing.Point(17, 47)
        Me.LabelPaperSize.Name = Global.ObjLib.My.Resources.ObjectStr.LabelPaperSize
        Me.LabelPaperSize.Size = New System.Drawing.Size(59, 13)
        Me.LabelPaperSize.TabIndex = 2
        Me.LabelPaperSize.Text = Global.ObjLib.My.Resources.ObjectStr.LabelPaperSize
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(85, 24)
        Me.Label3.Name = Global.ObjLib.My.Resources.ObjectStr.Label3
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = Global.ObjLib.My.Resources.ObjectStr.Label3
        '
        'LabelName
        '
        Me.LabelName.AutoSize = True
        Me.LabelName.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelName.ForeColor = System.Drawing.Color.Black
        Me.LabelName.Location = New System.Drawing.Point(17, 25)
        Me.LabelName.Name = Global.ObjLib.My.Resources.ObjectStr.LabelName
        Me.LabelName.Size = New System.Drawing.Size(38, 13)
        Me.LabelName.TabIndex = 0
        Me.LabelName.Text = Global.ObjLib.My.Resources.ObjectStr.LabelName
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {Global.ObjLib.My.Resources.ObjectStr.ComboBox1_Item1, Global.ObjLib.My.Resources.ObjectStr.ComboBox1_Item2, Global.ObjLib.My.Resources.ObjectStr.ComboBox1_Item3, Global.ObjLib.My.Resources.ObjectStr.ComboBox1_Item4, Global.ObjLib.My.Resources.ObjectStr.ComboBox1_Item5, Global.ObjLib.My.Resources.ObjectStr.ComboBox1_Item6, Global.ObjLib.My.Resources.ObjectStr.ComboBox1_Item7, Global.ObjLib.My.Resources.ObjectStr.ComboBox1_Item8, Global.ObjLib.My.Resources.ObjectStr.ComboBox1_Item9, Global.ObjLib.My.Resources.ObjectStr.ComboBox1_Item10})
        Me.ComboBox1.Location = New System.Drawing.Point(332, 275)
        Me.ComboBox1.Name = Global.ObjLib.My.Resources.ObjectStr.ComboBox1
        Me.ComboBox1.Size = New System.Drawing.Size(50, 21)
        Me.ComboBox1.TabIndex = 1
        Me.ComboBox1.Text = Global.ObjLib.My.Resources.ObjectStr.ComboBox1_Item1
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject(Global.ObjLib.My.Resources.ObjectStr.PrintPreviewDialog1), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = Global.ObjLib.My.Resources.ObjectStr.PrintPreviewDialog1
        Me.PrintPreviewDialog1.Text = Global.ObjLib.My.Resources.ObjectStr.PrintPreviewDialog1
        Me.PrintPreviewDialog1.Visible = False
        '
        'LabelNumberOfCopies
        '
        Me.LabelNumberOfCopies.AutoSize = True
        Me.LabelNumberOfCopies.ForeColor = System.Drawing.Color.Black
        Me.LabelNumberOfCopies.Location = New System.Drawing.Point(233, 278)
        Me.LabelNumberOfCopies.Name = Global.ObjLib.My.Resources.ObjectStr.LabelNumberOfCopies
        Me.LabelNumberOfCopies.Size = New System.Drawing.Size(93, 13)
        Me.LabelNumberOfCopies.TabIndex = 19
        Me.LabelNumberOfCopies.Text = Global.ObjLib.My.Resources.ObjectStr.LabelNumberOfCopies
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(418, 332)
        Me.ButtonCancel.Name = Global.ObjLib.My.Resources.ObjectStr.ButtonCancel
        Me.ButtonCancel.Size = New System.Drawing.Size(84, 25)
        Me.ButtonCancel.TabIndex = 21
        Me.ButtonCancel.Text = Global.ObjLib.My.Resources.ObjectStr.ButtonCancel
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'RadioButtonPortrait
        '
        Me.RadioButtonPortrait.AutoSize = True
        Me.RadioButtonPortrait.Checked = True
        Me.RadioButtonPortrait.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RadioButtonPortrait.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButtonPortrait.Location = New System.Drawing.Point(18, 24)
        Me.RadioButtonPortrait.Name = Global.ObjLib.My.Resources.ObjectStr.RadioButtonPortrait
        Me.RadioButtonPortrait.Size = New System.Drawing.Size(58, 17)
        Me.RadioButtonPortrait.TabIndex = 22
        Me.RadioButtonPortrait.TabStop = True
        Me.RadioButtonPortrait.Text = Global.ObjLib.My.Resources.ObjectStr.RadioButtonPortrait
        Me.RadioButtonPortrait.UseVisualStyleBackColor = True
        '
        'RadioButtonLandscape
        '
        Me.RadioButtonLandscape.AutoSize = True
        Me.RadioButtonLandscape.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RadioButtonLandscape.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButtonLandscape.Location = New System.Drawing.Point(83, 24)
        Me.RadioButtonLandscape.Name = Global.ObjLib.My.Resources.ObjectStr.RadioButtonLandscape
        Me.RadioButtonLandscape.Size = New System.Drawing.Size(78, 17)
        Me.RadioButtonLandscape.TabIndex = 23
        Me.RadioButtonLandscape.Text = Global.ObjLib.My.Resources.ObjectStr.RadioButtonLandscape
        Me.RadioButtonLandscape.UseVisualStyleBackColor = True
        '
        'GroupBoxPaperState
        '
        Me.GroupBoxPaperState.Controls.Add(Me.RadioButtonLandscape)
        Me.GroupBoxPaperState.Controls.Add(Me.RadioButtonPortrait)
        Me.GroupBoxPaperState.Font = New System.Drawing.Font("新細明體", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxPaperState.Location = New System.Drawing.Point(220, 225)
        Me.GroupBoxPaperState.Name = Global.ObjLib.My.Resources.ObjectStr.GroupBoxPaperState
        Me.GroupBoxPaperState.Size = New System.Drawing.Size(282, 98)
        Me.GroupBoxPaperState.TabIndex = 24
        Me.GroupBoxPaperState.TabStop = False
        Me.GroupBoxPaperState.Text = Global.ObjLib.My.Resources.ObjectStr.GroupBoxPaperState
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(2, 332)
        Me.Button1.Name = Global.ObjLib.My.Resources.ObjectStr.Button1
        Me.Button1.Size = New System.Drawing.Size(84, 25)
        Me.Button1.TabIndex = 25
        Me.Button1.Text = Global.ObjLib.My.Resources.ObjectStr.Button1
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PrintPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(510, 369)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.LabelNumberOfCopies)
        Me.Controls.Add(Me.ButtonPreview)
        Me.Controls.Add(Me.CheckBoxForceAllColorToBlack)
        Me.Controls.Add(Me.GroupBoxPrintScale)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.GroupBoxPrintOffset)
        Me.Controls.Add(Me.GroupBoxPrintArea)
        Me.Controls.Add(Me.GroupBoxPrinterDevice)
        Me.Controls.Add(Me.GroupBoxPaperState)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Global.ObjLib.My.Resources.ObjectStr.PrintPreview
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = Global.ObjLib.My.Resources.ObjectStr.PrintPreview
        Me.GroupBoxPrintScale.ResumeLayout(False)
        Me.GroupBoxPrintScale.PerformLayout()
        Me.GroupBoxPrintOffset.ResumeLayout(False)
        Me.GroupBoxPrintOffset.PerformLayout()
        Me.GroupBoxPrintArea.ResumeLayout(False)
        Me.GroupBoxPrintArea.PerformLayout()
        Me.GroupBoxPrinterDevice.ResumeLayout(False)
        Me.GroupBoxPrinterDevice.PerformLayout()
        Me.GroupBoxPaperState.ResumeLayout(False)
        Me.GroupBoxPaperState.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents GroupBoxPrinterDevice As System.Windows.Forms.GroupBox
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabelPaperSize As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxPrintArea As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonPick As System.Windows.Forms.Button
    Friend WithEvents CheckBoxForceAllColorToBlack As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxPrintScale As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxFitToPaper As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxPrintOffset As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxCenterThePrint As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ButtonPreview As System.Windows.Forms.Button
    Friend WithEvents RadioButtonWindow As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDisplay As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonExtents As System.Windows.Forms.RadioButton
    Friend WithEvents LabelNumberOfCopies As System.Windows.Forms.Label
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents RadioButtonPortrait As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonLandscape As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBoxScaleLineWeight As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label1DrawingUnit As System.Windows.Forms.Label
    Friend WithEvents ButtonChange As System.Windows.Forms.Button
    Friend WithEvents GroupBoxPaperState As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
