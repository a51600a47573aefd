<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ArrayTabForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ArrayTabForm))
        Me.ToolArrayStrip = New System.Windows.Forms.ToolStrip()
        Me.ArrayRadioButtonRectangular = New System.Windows.Forms.ToolStripButton()
        Me.ArrayRadioButtonPolar = New System.Windows.Forms.ToolStripButton()
        Me.ArrayToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ArrayToolStripLabelRows = New System.Windows.Forms.ToolStripLabel()
        Me.ArrayToolStripLabelColumn = New System.Windows.Forms.ToolStripLabel()
        Me.ArrayToolStripTextBoxRow = New System.Windows.Forms.ToolStripTextBox()
        Me.ArrayToolStripTextBoxColumn = New System.Windows.Forms.ToolStripTextBox()
        Me.ArrayToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ArrayToolStripLabelRowOfs = New System.Windows.Forms.ToolStripLabel()
        Me.ArrayToolStripLabelColOf = New System.Windows.Forms.ToolStripLabel()
        Me.ArrayToolStripTextBoxRowOffset = New System.Windows.Forms.ToolStripTextBox()
        Me.ArrayToolStripTextBoxColumnOffset = New System.Windows.Forms.ToolStripTextBox()
        Me.ArrayToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ArrayToolStripLabelX = New System.Windows.Forms.ToolStripLabel()
        Me.ArrayToolStripLabely = New System.Windows.Forms.ToolStripLabel()
        Me.ArrayToolStripTextBoxX = New System.Windows.Forms.ToolStripTextBox()
        Me.ArrayToolStripTextBoxY = New System.Windows.Forms.ToolStripTextBox()
        Me.ArrayToolStripButtonPick = New System.Windows.Forms.ToolStripButton()
        Me.ArrayToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ArrayToolStripLabelNumberitems = New System.Windows.Forms.ToolStripLabel()
        Me.ArrayToolStripLabelAngBetwItem = New System.Windows.Forms.ToolStripLabel()
        Me.ArrayToolStripLabelangletofill = New System.Windows.Forms.ToolStripLabel()
        Me.ArrayToolStripTextBoxNumbItems = New System.Windows.Forms.ToolStripTextBox()
        Me.ArrayToolStripTextBoxAngtoFill = New System.Windows.Forms.ToolStripTextBox()
        Me.ArrayToolStripTextBoxAngBetwItems = New System.Windows.Forms.ToolStripTextBox()
        Me.ArrayToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ArrayToolStripButtonCreate = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ArrayToolStripButtonCancel = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabArray = New System.Windows.Forms.TabPage()
        Me.ToolArrayStrip.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabArray.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolArrayStrip
        '
        Me.ToolArrayStrip.AutoSize = False
        Me.ToolArrayStrip.BackColor = System.Drawing.SystemColors.Control
        Me.ToolArrayStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolArrayStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArrayRadioButtonRectangular, Me.ArrayRadioButtonPolar, Me.ArrayToolStripSeparator1, Me.ArrayToolStripLabelRows, Me.ArrayToolStripLabelColumn, Me.ArrayToolStripTextBoxRow, Me.ArrayToolStripTextBoxColumn, Me.ArrayToolStripSeparator2, Me.ArrayToolStripLabelRowOfs, Me.ArrayToolStripLabelColOf, Me.ArrayToolStripTextBoxRowOffset, Me.ArrayToolStripTextBoxColumnOffset, Me.ArrayToolStripSeparator3, Me.ArrayToolStripLabelX, Me.ArrayToolStripLabely, Me.ArrayToolStripTextBoxX, Me.ArrayToolStripTextBoxY, Me.ArrayToolStripButtonPick, Me.ArrayToolStripSeparator4, Me.ArrayToolStripLabelNumberitems, Me.ArrayToolStripLabelAngBetwItem, Me.ArrayToolStripLabelangletofill, Me.ArrayToolStripTextBoxNumbItems, Me.ArrayToolStripTextBoxAngtoFill, Me.ArrayToolStripTextBoxAngBetwItems, Me.ArrayToolStripSeparator5, Me.ArrayToolStripButtonCreate, Me.ToolStripSeparator6, Me.ArrayToolStripButtonCancel})
        Me.ToolArrayStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolArrayStrip.Location = New System.Drawing.Point(3, 3)
        Me.ToolArrayStrip.Name = "ToolArrayStrip"
        Me.ToolArrayStrip.Size = New System.Drawing.Size(1275, 97)
        Me.ToolArrayStrip.TabIndex = 0
        Me.ToolArrayStrip.Text = "ToolStrip1"
        '
        'ArrayRadioButtonRectangular
        '
        Me.ArrayRadioButtonRectangular.AutoSize = False
        Me.ArrayRadioButtonRectangular.Checked = True
        Me.ArrayRadioButtonRectangular.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ArrayRadioButtonRectangular.ForeColor = System.Drawing.Color.Black
        Me.ArrayRadioButtonRectangular.Image = CType(resources.GetObject("ArrayRadioButtonRectangular.Image"), System.Drawing.Image)
        Me.ArrayRadioButtonRectangular.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ArrayRadioButtonRectangular.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ArrayRadioButtonRectangular.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.ArrayRadioButtonRectangular.Name = "ArrayRadioButtonRectangular"
        Me.ArrayRadioButtonRectangular.Size = New System.Drawing.Size(74, 85)
        Me.ArrayRadioButtonRectangular.Text = "Rectangular"
        Me.ArrayRadioButtonRectangular.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ArrayRadioButtonPolar
        '
        Me.ArrayRadioButtonPolar.AutoSize = False
        Me.ArrayRadioButtonPolar.ForeColor = System.Drawing.Color.Black
        Me.ArrayRadioButtonPolar.Image = CType(resources.GetObject("ArrayRadioButtonPolar.Image"), System.Drawing.Image)
        Me.ArrayRadioButtonPolar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ArrayRadioButtonPolar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ArrayRadioButtonPolar.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.ArrayRadioButtonPolar.Name = "ArrayRadioButtonPolar"
        Me.ArrayRadioButtonPolar.Size = New System.Drawing.Size(55, 85)
        Me.ArrayRadioButtonPolar.Text = "Polar"
        Me.ArrayRadioButtonPolar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ArrayToolStripSeparator1
        '
        Me.ArrayToolStripSeparator1.AutoSize = False
        Me.ArrayToolStripSeparator1.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ArrayToolStripSeparator1.Name = "ArrayToolStripSeparator1"
        Me.ArrayToolStripSeparator1.Size = New System.Drawing.Size(6, 85)
        '
        'ArrayToolStripLabelRows
        '
        Me.ArrayToolStripLabelRows.AutoSize = False
        Me.ArrayToolStripLabelRows.ForeColor = System.Drawing.Color.Black
        Me.ArrayToolStripLabelRows.Margin = New System.Windows.Forms.Padding(0, 20, 0, 2)
        Me.ArrayToolStripLabelRows.Name = "ArrayToolStripLabelRows"
        Me.ArrayToolStripLabelRows.Size = New System.Drawing.Size(58, 15)
        Me.ArrayToolStripLabelRows.Text = "Rows"
        Me.ArrayToolStripLabelRows.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ArrayToolStripLabelColumn
        '
        Me.ArrayToolStripLabelColumn.AutoSize = False
        Me.ArrayToolStripLabelColumn.ForeColor = System.Drawing.Color.Black
        Me.ArrayToolStripLabelColumn.Margin = New System.Windows.Forms.Padding(-58, 43, 0, 2)
        Me.ArrayToolStripLabelColumn.Name = "ArrayToolStripLabelColumn"
        Me.ArrayToolStripLabelColumn.Size = New System.Drawing.Size(58, 15)
        Me.ArrayToolStripLabelColumn.Text = "Columns"
        '
        'ArrayToolStripTextBoxRow
        '
        Me.ArrayToolStripTextBoxRow.AutoSize = False
        Me.ArrayToolStripTextBoxRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ArrayToolStripTextBoxRow.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.ArrayToolStripTextBoxRow.Margin = New System.Windows.Forms.Padding(1, 15, 1, 0)
        Me.ArrayToolStripTextBoxRow.Name = "ArrayToolStripTextBoxRow"
        Me.ArrayToolStripTextBoxRow.Size = New System.Drawing.Size(70, 23)
        '
        'ArrayToolStripTextBoxColumn
        '
        Me.ArrayToolStripTextBoxColumn.AutoSize = False
        Me.ArrayToolStripTextBoxColumn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ArrayToolStripTextBoxColumn.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.ArrayToolStripTextBoxColumn.Margin = New System.Windows.Forms.Padding(-71, 40, 1, 0)
        Me.ArrayToolStripTextBoxColumn.Name = "ArrayToolStripTextBoxColumn"
        Me.ArrayToolStripTextBoxColumn.Size = New System.Drawing.Size(70, 23)
        '
        'ArrayToolStripSeparator2
        '
        Me.ArrayToolStripSeparator2.AutoSize = False
        Me.ArrayToolStripSeparator2.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ArrayToolStripSeparator2.Name = "ArrayToolStripSeparator2"
        Me.ArrayToolStripSeparator2.Size = New System.Drawing.Size(6, 85)
        '
        'ArrayToolStripLabelRowOfs
        '
        Me.ArrayToolStripLabelRowOfs.AutoSize = False
        Me.ArrayToolStripLabelRowOfs.ForeColor = System.Drawing.Color.Black
        Me.ArrayToolStripLabelRowOfs.Margin = New System.Windows.Forms.Padding(0, 20, 0, 2)
        Me.ArrayToolStripLabelRowOfs.Name = "ArrayToolStripLabelRowOfs"
        Me.ArrayToolStripLabelRowOfs.Size = New System.Drawing.Size(86, 15)
        Me.ArrayToolStripLabelRowOfs.Text = "Row Offset"
        Me.ArrayToolStripLabelRowOfs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ArrayToolStripLabelColOf
        '
        Me.ArrayToolStripLabelColOf.AutoSize = False
        Me.ArrayToolStripLabelColOf.ForeColor = System.Drawing.Color.Black
        Me.ArrayToolStripLabelColOf.Margin = New System.Windows.Forms.Padding(-86, 43, 0, 2)
        Me.ArrayToolStripLabelColOf.Name = "ArrayToolStripLabelColOf"
        Me.ArrayToolStripLabelColOf.Size = New System.Drawing.Size(86, 15)
        Me.ArrayToolStripLabelColOf.Text = "Column Offset"
        Me.ArrayToolStripLabelColOf.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ArrayToolStripTextBoxRowOffset
        '
        Me.ArrayToolStripTextBoxRowOffset.AutoSize = False
        Me.ArrayToolStripTextBoxRowOffset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ArrayToolStripTextBoxRowOffset.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.ArrayToolStripTextBoxRowOffset.Margin = New System.Windows.Forms.Padding(1, 15, 1, 0)
        Me.ArrayToolStripTextBoxRowOffset.Name = "ArrayToolStripTextBoxRowOffset"
        Me.ArrayToolStripTextBoxRowOffset.Size = New System.Drawing.Size(71, 23)
        '
        'ArrayToolStripTextBoxColumnOffset
        '
        Me.ArrayToolStripTextBoxColumnOffset.AutoSize = False
        Me.ArrayToolStripTextBoxColumnOffset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ArrayToolStripTextBoxColumnOffset.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.ArrayToolStripTextBoxColumnOffset.Margin = New System.Windows.Forms.Padding(-72, 40, 1, 0)
        Me.ArrayToolStripTextBoxColumnOffset.Name = "ArrayToolStripTextBoxColumnOffset"
        Me.ArrayToolStripTextBoxColumnOffset.Size = New System.Drawing.Size(71, 23)
        '
        'ArrayToolStripSeparator3
        '
        Me.ArrayToolStripSeparator3.AutoSize = False
        Me.ArrayToolStripSeparator3.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ArrayToolStripSeparator3.Name = "ArrayToolStripSeparator3"
        Me.ArrayToolStripSeparator3.Size = New System.Drawing.Size(6, 85)
        '
        'ArrayToolStripLabelX
        '
        Me.ArrayToolStripLabelX.ForeColor = System.Drawing.Color.White
        Me.ArrayToolStripLabelX.Margin = New System.Windows.Forms.Padding(0, 20, 0, 2)
        Me.ArrayToolStripLabelX.Name = "ArrayToolStripLabelX"
        Me.ArrayToolStripLabelX.Size = New System.Drawing.Size(17, 15)
        Me.ArrayToolStripLabelX.Text = "X:"
        '
        'ArrayToolStripLabely
        '
        Me.ArrayToolStripLabely.ForeColor = System.Drawing.Color.White
        Me.ArrayToolStripLabely.Margin = New System.Windows.Forms.Padding(-17, 43, 0, 2)
        Me.ArrayToolStripLabely.Name = "ArrayToolStripLabely"
        Me.ArrayToolStripLabely.Size = New System.Drawing.Size(17, 15)
        Me.ArrayToolStripLabely.Text = "Y:"
        '
        'ArrayToolStripTextBoxX
        '
        Me.ArrayToolStripTextBoxX.AutoSize = False
        Me.ArrayToolStripTextBoxX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ArrayToolStripTextBoxX.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.ArrayToolStripTextBoxX.Margin = New System.Windows.Forms.Padding(1, 15, 1, 0)
        Me.ArrayToolStripTextBoxX.Name = "ArrayToolStripTextBoxX"
        Me.ArrayToolStripTextBoxX.Size = New System.Drawing.Size(70, 23)
        '
        'ArrayToolStripTextBoxY
        '
        Me.ArrayToolStripTextBoxY.AutoSize = False
        Me.ArrayToolStripTextBoxY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ArrayToolStripTextBoxY.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.ArrayToolStripTextBoxY.Margin = New System.Windows.Forms.Padding(-71, 40, 1, 0)
        Me.ArrayToolStripTextBoxY.Name = "ArrayToolStripTextBoxY"
        Me.ArrayToolStripTextBoxY.Size = New System.Drawing.Size(70, 23)
        '
        'ArrayToolStripButtonPick
        '
        Me.ArrayToolStripButtonPick.AutoSize = False
        Me.ArrayToolStripButtonPick.ForeColor = System.Drawing.Color.Black
        Me.ArrayToolStripButtonPick.Image = CType(resources.GetObject("ArrayToolStripButtonPick.Image"), System.Drawing.Image)
        Me.ArrayToolStripButtonPick.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ArrayToolStripButtonPick.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ArrayToolStripButtonPick.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.ArrayToolStripButtonPick.Name = "ArrayToolStripButtonPick"
        Me.ArrayToolStripButtonPick.Size = New System.Drawing.Size(77, 85)
        Me.ArrayToolStripButtonPick.Text = "Pick"
        Me.ArrayToolStripButtonPick.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ArrayToolStripSeparator4
        '
        Me.ArrayToolStripSeparator4.AutoSize = False
        Me.ArrayToolStripSeparator4.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ArrayToolStripSeparator4.Name = "ArrayToolStripSeparator4"
        Me.ArrayToolStripSeparator4.Size = New System.Drawing.Size(6, 85)
        '
        'ArrayToolStripLabelNumberitems
        '
        Me.ArrayToolStripLabelNumberitems.AutoSize = False
        Me.ArrayToolStripLabelNumberitems.ForeColor = System.Drawing.Color.Black
        Me.ArrayToolStripLabelNumberitems.Margin = New System.Windows.Forms.Padding(0, 7, 0, 2)
        Me.ArrayToolStripLabelNumberitems.Name = "ArrayToolStripLabelNumberitems"
        Me.ArrayToolStripLabelNumberitems.Size = New System.Drawing.Size(130, 15)
        Me.ArrayToolStripLabelNumberitems.Text = "Number of items"
        Me.ArrayToolStripLabelNumberitems.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ArrayToolStripLabelAngBetwItem
        '
        Me.ArrayToolStripLabelAngBetwItem.AutoSize = False
        Me.ArrayToolStripLabelAngBetwItem.ForeColor = System.Drawing.Color.Black
        Me.ArrayToolStripLabelAngBetwItem.Margin = New System.Windows.Forms.Padding(-130, 56, 0, 2)
        Me.ArrayToolStripLabelAngBetwItem.Name = "ArrayToolStripLabelAngBetwItem"
        Me.ArrayToolStripLabelAngBetwItem.Size = New System.Drawing.Size(130, 15)
        Me.ArrayToolStripLabelAngBetwItem.Text = "Angle between items"
        Me.ArrayToolStripLabelAngBetwItem.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ArrayToolStripLabelangletofill
        '
        Me.ArrayToolStripLabelangletofill.AutoSize = False
        Me.ArrayToolStripLabelangletofill.ForeColor = System.Drawing.Color.Black
        Me.ArrayToolStripLabelangletofill.Margin = New System.Windows.Forms.Padding(-130, 32, 0, 2)
        Me.ArrayToolStripLabelangletofill.Name = "ArrayToolStripLabelangletofill"
        Me.ArrayToolStripLabelangletofill.Size = New System.Drawing.Size(130, 15)
        Me.ArrayToolStripLabelangletofill.Text = "Angle to fill"
        Me.ArrayToolStripLabelangletofill.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ArrayToolStripTextBoxNumbItems
        '
        Me.ArrayToolStripTextBoxNumbItems.AutoSize = False
        Me.ArrayToolStripTextBoxNumbItems.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ArrayToolStripTextBoxNumbItems.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.ArrayToolStripTextBoxNumbItems.Margin = New System.Windows.Forms.Padding(1, 5, 1, 0)
        Me.ArrayToolStripTextBoxNumbItems.Name = "ArrayToolStripTextBoxNumbItems"
        Me.ArrayToolStripTextBoxNumbItems.Size = New System.Drawing.Size(71, 23)
        '
        'ArrayToolStripTextBoxAngtoFill
        '
        Me.ArrayToolStripTextBoxAngtoFill.AutoSize = False
        Me.ArrayToolStripTextBoxAngtoFill.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ArrayToolStripTextBoxAngtoFill.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.ArrayToolStripTextBoxAngtoFill.Margin = New System.Windows.Forms.Padding(-72, 30, 1, 0)
        Me.ArrayToolStripTextBoxAngtoFill.Name = "ArrayToolStripTextBoxAngtoFill"
        Me.ArrayToolStripTextBoxAngtoFill.Size = New System.Drawing.Size(71, 23)
        '
        'ArrayToolStripTextBoxAngBetwItems
        '
        Me.ArrayToolStripTextBoxAngBetwItems.AutoSize = False
        Me.ArrayToolStripTextBoxAngBetwItems.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ArrayToolStripTextBoxAngBetwItems.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.ArrayToolStripTextBoxAngBetwItems.Margin = New System.Windows.Forms.Padding(-72, 55, 1, 0)
        Me.ArrayToolStripTextBoxAngBetwItems.Name = "ArrayToolStripTextBoxAngBetwItems"
        Me.ArrayToolStripTextBoxAngBetwItems.Size = New System.Drawing.Size(71, 23)
        '
        'ArrayToolStripSeparator5
        '
        Me.ArrayToolStripSeparator5.AutoSize = False
        Me.ArrayToolStripSeparator5.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ArrayToolStripSeparator5.Name = "ArrayToolStripSeparator5"
        Me.ArrayToolStripSeparator5.Size = New System.Drawing.Size(6, 85)
        '
        'ArrayToolStripButtonCreate
        '
        Me.ArrayToolStripButtonCreate.AutoSize = False
        Me.ArrayToolStripButtonCreate.ForeColor = System.Drawing.Color.Black
        Me.ArrayToolStripButtonCreate.Image = Global.ObjLib.My.Resources.Resources._Array
        Me.ArrayToolStripButtonCreate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ArrayToolStripButtonCreate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ArrayToolStripButtonCreate.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.ArrayToolStripButtonCreate.Name = "ArrayToolStripButtonCreate"
        Me.ArrayToolStripButtonCreate.Size = New System.Drawing.Size(55, 85)
        Me.ArrayToolStripButtonCreate.Text = "Create"
        Me.ArrayToolStripButtonCreate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.AutoSize = False
        Me.ToolStripSeparator6.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 85)
        '
        'ArrayToolStripButtonCancel
        '
        Me.ArrayToolStripButtonCancel.AutoSize = False
        Me.ArrayToolStripButtonCancel.ForeColor = System.Drawing.Color.Black
        Me.ArrayToolStripButtonCancel.Image = Global.ObjLib.My.Resources.Resources.Cancel
        Me.ArrayToolStripButtonCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ArrayToolStripButtonCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ArrayToolStripButtonCancel.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.ArrayToolStripButtonCancel.Name = "ArrayToolStripButtonCancel"
        Me.ArrayToolStripButtonCancel.Size = New System.Drawing.Size(55, 85)
        Me.ArrayToolStripButtonCancel.Text = "Cancel"
        Me.ArrayToolStripButtonCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabArray)
        Me.TabControl1.Location = New System.Drawing.Point(12, -2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1289, 125)
        Me.TabControl1.TabIndex = 1
        '
        'TabArray
        '
        Me.TabArray.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TabArray.Controls.Add(Me.ToolArrayStrip)
        Me.TabArray.ForeColor = System.Drawing.Color.White
        Me.TabArray.Location = New System.Drawing.Point(4, 22)
        Me.TabArray.Name = "TabArray"
        Me.TabArray.Padding = New System.Windows.Forms.Padding(3)
        Me.TabArray.Size = New System.Drawing.Size(1281, 99)
        Me.TabArray.TabIndex = 0
        Me.TabArray.Text = "ARRAY"
        '
        'ArrayTabForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1128, 129)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "ArrayTabForm"
        Me.Text = "ArrayTabForm"
        Me.ToolArrayStrip.ResumeLayout(False)
        Me.ToolArrayStrip.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabArray.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolArrayStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ArrayRadioButtonRectangular As System.Windows.Forms.ToolStripButton
    Friend WithEvents ArrayRadioButtonPolar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ArrayToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ArrayToolStripLabelRows As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ArrayToolStripLabelColumn As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ArrayToolStripTextBoxRow As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ArrayToolStripTextBoxColumn As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ArrayToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ArrayToolStripLabelRowOfs As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ArrayToolStripLabelColOf As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ArrayToolStripTextBoxRowOffset As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ArrayToolStripTextBoxColumnOffset As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ArrayToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ArrayToolStripLabelX As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ArrayToolStripLabely As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ArrayToolStripButtonPick As System.Windows.Forms.ToolStripButton
    Friend WithEvents ArrayToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ArrayToolStripLabelNumberitems As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ArrayToolStripLabelAngBetwItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ArrayToolStripLabelangletofill As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ArrayToolStripTextBoxNumbItems As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ArrayToolStripTextBoxAngtoFill As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ArrayToolStripTextBoxAngBetwItems As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ArrayToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ArrayToolStripButtonCreate As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ArrayToolStripButtonCancel As System.Windows.Forms.ToolStripButton
    Public WithEvents TabControl1 As System.Windows.Forms.TabControl
    Public WithEvents TabArray As System.Windows.Forms.TabPage
    Public WithEvents ArrayToolStripTextBoxX As System.Windows.Forms.ToolStripTextBox
    Public WithEvents ArrayToolStripTextBoxY As System.Windows.Forms.ToolStripTextBox
End Class
