<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LayerForm
    Inherits System.Windows.Forms.Form

    'Form, bileşen listesini temizlemek için dispose'ı geçersiz kılar.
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

    'Form, Bileşen Tasarımcısı tarafından kullanılır.
    Private components As System.ComponentModel.IContainer

    'Windows Form Tasarımcısı tarafından gerektirilir
    'Bileşen Tasarımcısı kullanılarak değiştirilebilir.
    'Bileşen Tasarımcısını kullanarak değiştirmeyin.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LayerForm))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonNew = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonCurrent = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonOrder = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripShow = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripFrozen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLock = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripColor = New System.Windows.Forms.ToolStripButton()
        Me.TextOverlay = New System.Windows.Forms.TextBox()
        Me.ComboLineWeight = New System.Windows.Forms.ComboBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.DefaultLayer = New System.Windows.Forms.Label()
        Me.TextBoxSearch = New System.Windows.Forms.TextBox()
        Me.PanelLayerToolbar = New System.Windows.Forms.Panel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PanelLayerDescription = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Listview1 = New ObjLib.MyDBListView()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.PanelLayerToolbar.SuspendLayout()
        Me.PanelLayerDescription.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonNew, Me.ToolStripSeparator3, Me.ToolStripButton1, Me.ToolStripSave, Me.ToolStripButtonDelete, Me.ToolStripSeparator1, Me.ToolStripButtonCurrent, Me.ToolStripSeparator2, Me.ToolStripButtonOrder, Me.ToolStripButton2, Me.ToolStripSeparator4, Me.ToolStripShow, Me.ToolStripFrozen, Me.ToolStripLock, Me.ToolStripColor})
        Me.ToolStrip1.Location = New System.Drawing.Point(11, 5)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(587, 25)
        Me.ToolStrip1.TabIndex = 57
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonNew
        '
        Me.ToolStripButtonNew.ForeColor = System.Drawing.Color.Black
        Me.ToolStripButtonNew.Image = CType(resources.GetObject("ToolStripButtonNew.Image"), System.Drawing.Image)
        Me.ToolStripButtonNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonNew.Name = "ToolStripButtonNew"
        Me.ToolStripButtonNew.Size = New System.Drawing.Size(51, 22)
        Me.ToolStripButtonNew.Text = "New"
        Me.ToolStripButtonNew.ToolTipText = "New Layer"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.ForeColor = System.Drawing.Color.Black
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(56, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "Load Layer"
        Me.ToolStripButton1.Visible = False
        '
        'ToolStripSave
        '
        Me.ToolStripSave.ForeColor = System.Drawing.Color.Black
        Me.ToolStripSave.Image = CType(resources.GetObject("ToolStripSave.Image"), System.Drawing.Image)
        Me.ToolStripSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSave.Name = "ToolStripSave"
        Me.ToolStripSave.Size = New System.Drawing.Size(51, 22)
        Me.ToolStripSave.Text = "ToolStripSave"
        Me.ToolStripSave.ToolTipText = "Save Layer"
        Me.ToolStripSave.Visible = False
        '
        'ToolStripButtonDelete
        '
        Me.ToolStripButtonDelete.ForeColor = System.Drawing.Color.Black
        Me.ToolStripButtonDelete.Image = CType(resources.GetObject("ToolStripButtonDelete.Image"), System.Drawing.Image)
        Me.ToolStripButtonDelete.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonDelete.Name = "ToolStripButtonDelete"
        Me.ToolStripButtonDelete.Size = New System.Drawing.Size(70, 22)
        Me.ToolStripButtonDelete.Text = "Delete"
        Me.ToolStripButtonDelete.ToolTipText = "Delete Layer"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonCurrent
        '
        Me.ToolStripButtonCurrent.ForeColor = System.Drawing.Color.Black
        Me.ToolStripButtonCurrent.Image = CType(resources.GetObject("ToolStripButtonCurrent.Image"), System.Drawing.Image)
        Me.ToolStripButtonCurrent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonCurrent.Name = "ToolStripButtonCurrent"
        Me.ToolStripButtonCurrent.Size = New System.Drawing.Size(67, 22)
        Me.ToolStripButtonCurrent.Text = "Current"
        Me.ToolStripButtonCurrent.ToolTipText = "Set As Current"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonOrder
        '
        Me.ToolStripButtonOrder.ForeColor = System.Drawing.Color.Black
        Me.ToolStripButtonOrder.Image = CType(resources.GetObject("ToolStripButtonOrder.Image"), System.Drawing.Image)
        Me.ToolStripButtonOrder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonOrder.Name = "ToolStripButtonOrder"
        Me.ToolStripButtonOrder.Size = New System.Drawing.Size(57, 22)
        Me.ToolStripButtonOrder.Text = "Visibility Ord"
        Me.ToolStripButtonOrder.ToolTipText = "Change Visibility Order"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.ForeColor = System.Drawing.Color.Black
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(85, 22)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        Me.ToolStripButton2.ToolTipText = "Reverse Order"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripShow
        '
        Me.ToolStripShow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripShow.Image = Global.ObjLib.My.Resources.Resources.onD
        Me.ToolStripShow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripShow.Name = "ToolStripShow"
        Me.ToolStripShow.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripShow.Text = "ToolStripButton2"
        '
        'ToolStripFrozen
        '
        Me.ToolStripFrozen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripFrozen.Image = Global.ObjLib.My.Resources.Resources.onF
        Me.ToolStripFrozen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripFrozen.Name = "ToolStripFrozen"
        Me.ToolStripFrozen.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripFrozen.Text = "ToolStripButton1"
        '
        'ToolStripLock
        '
        Me.ToolStripLock.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripLock.Image = Global.ObjLib.My.Resources.Resources.LockOFF
        Me.ToolStripLock.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripLock.Name = "ToolStripLock"
        Me.ToolStripLock.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripLock.Text = "ToolStripButton1"
        '
        'ToolStripColor
        '
        Me.ToolStripColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripColor.ForeColor = System.Drawing.Color.Black
        Me.ToolStripColor.Image = Global.ObjLib.My.Resources.Resources.color
        Me.ToolStripColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripColor.Name = "ToolStripColor"
        Me.ToolStripColor.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripColor.Text = "ToolStripButton2"
        '
        'TextOverlay
        '
        Me.TextOverlay.BackColor = System.Drawing.Color.White
        Me.TextOverlay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextOverlay.ForeColor = System.Drawing.Color.Black
        Me.TextOverlay.Location = New System.Drawing.Point(302, 61)
        Me.TextOverlay.Name = "TextOverlay"
        Me.TextOverlay.Size = New System.Drawing.Size(77, 20)
        Me.TextOverlay.TabIndex = 58
        Me.TextOverlay.Visible = False
        '
        'ComboLineWeight
        '
        Me.ComboLineWeight.BackColor = System.Drawing.Color.White
        Me.ComboLineWeight.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboLineWeight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboLineWeight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboLineWeight.ForeColor = System.Drawing.Color.White
        Me.ComboLineWeight.FormattingEnabled = True
        Me.ComboLineWeight.Location = New System.Drawing.Point(394, 60)
        Me.ComboLineWeight.Name = "ComboLineWeight"
        Me.ComboLineWeight.Size = New System.Drawing.Size(132, 21)
        Me.ComboLineWeight.TabIndex = 62
        Me.ComboLineWeight.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 350)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(821, 22)
        Me.StatusStrip1.TabIndex = 63
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.ForeColor = System.Drawing.Color.Black
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(300, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DefaultLayer
        '
        Me.DefaultLayer.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DefaultLayer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DefaultLayer.Dock = System.Windows.Forms.DockStyle.Top
        Me.DefaultLayer.ForeColor = System.Drawing.Color.Black
        Me.DefaultLayer.Location = New System.Drawing.Point(0, 34)
        Me.DefaultLayer.Name = "DefaultLayer"
        Me.DefaultLayer.Size = New System.Drawing.Size(821, 23)
        Me.DefaultLayer.TabIndex = 64
        Me.DefaultLayer.Text = "Default Layer"
        Me.DefaultLayer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxSearch
        '
        Me.TextBoxSearch.ForeColor = System.Drawing.Color.Gray
        Me.TextBoxSearch.Location = New System.Drawing.Point(500, 8)
        Me.TextBoxSearch.Name = "TextBoxSearch"
        Me.TextBoxSearch.Size = New System.Drawing.Size(309, 20)
        Me.TextBoxSearch.TabIndex = 65
        Me.TextBoxSearch.Text = "Enter Layer Name"
        '
        'PanelLayerToolbar
        '
        Me.PanelLayerToolbar.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelLayerToolbar.Controls.Add(Me.ToolStrip1)
        Me.PanelLayerToolbar.Controls.Add(Me.TextBoxSearch)
        Me.PanelLayerToolbar.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelLayerToolbar.ForeColor = System.Drawing.Color.White
        Me.PanelLayerToolbar.Location = New System.Drawing.Point(0, 0)
        Me.PanelLayerToolbar.Name = "PanelLayerToolbar"
        Me.PanelLayerToolbar.Size = New System.Drawing.Size(821, 34)
        Me.PanelLayerToolbar.TabIndex = 66
        '
        'TextBox1
        '
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Location = New System.Drawing.Point(0, 31)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(821, 90)
        Me.TextBox1.TabIndex = 67
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(103, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(61, 21)
        Me.Button1.TabIndex = 68
        Me.Button1.Text = "Save"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PanelLayerDescription
        '
        Me.PanelLayerDescription.Controls.Add(Me.TextBox1)
        Me.PanelLayerDescription.Controls.Add(Me.Panel3)
        Me.PanelLayerDescription.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelLayerDescription.Location = New System.Drawing.Point(0, 229)
        Me.PanelLayerDescription.Name = "PanelLayerDescription"
        Me.PanelLayerDescription.Size = New System.Drawing.Size(821, 121)
        Me.PanelLayerDescription.TabIndex = 69
        Me.PanelLayerDescription.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ButtonCancel)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(821, 31)
        Me.Panel3.TabIndex = 70
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(170, 5)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(61, 21)
        Me.ButtonCancel.TabIndex = 70
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 69
        Me.Label1.Text = "Layer Description"
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 219)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(821, 10)
        Me.Splitter1.TabIndex = 70
        Me.Splitter1.TabStop = False
        '
        'Listview1
        '
        Me.Listview1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Listview1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Listview1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Listview1.FullRowSelect = True
        Me.Listview1.HideSelection = False
        Me.Listview1.Location = New System.Drawing.Point(0, 57)
        Me.Listview1.MultiSelect = False
        Me.Listview1.Name = "Listview1"
        Me.Listview1.OwnerDraw = True
        Me.Listview1.Size = New System.Drawing.Size(821, 162)
        Me.Listview1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.Listview1.TabIndex = 1
        Me.Listview1.UseCompatibleStateImageBehavior = False
        Me.Listview1.View = System.Windows.Forms.View.Details
        '
        'LayerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(821, 372)
        Me.Controls.Add(Me.ComboLineWeight)
        Me.Controls.Add(Me.TextOverlay)
        Me.Controls.Add(Me.Listview1)
        Me.Controls.Add(Me.DefaultLayer)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.PanelLayerDescription)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.PanelLayerToolbar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimizeBox = False
        Me.Name = "LayerForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "LayerForm"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.PanelLayerToolbar.ResumeLayout(False)
        Me.PanelLayerToolbar.PerformLayout()
        Me.PanelLayerDescription.ResumeLayout(False)
        Me.PanelLayerDescription.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Listview1 As MyDBListView

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonOrder As System.Windows.Forms.ToolStripButton
    Friend WithEvents TextOverlay As System.Windows.Forms.TextBox
    Friend WithEvents ComboLineWeight As System.Windows.Forms.ComboBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents DefaultLayer As System.Windows.Forms.Label
    Friend WithEvents TextBoxSearch As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PanelLayerToolbar As System.Windows.Forms.Panel
    Friend WithEvents ToolStripButtonCurrent As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripShow As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLock As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripColor As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripFrozen As System.Windows.Forms.ToolStripButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PanelLayerDescription As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
End Class
