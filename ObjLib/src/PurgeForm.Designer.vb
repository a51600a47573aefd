<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PurgeForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PurgeForm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckPurgeTextstyle = New System.Windows.Forms.CheckBox()
        Me.CheckPurgeMlinestyle = New System.Windows.Forms.CheckBox()
        Me.CheckPurgeLinetype = New System.Windows.Forms.CheckBox()
        Me.CheckPurgeLayer = New System.Windows.Forms.CheckBox()
        Me.CheckPurgeDimension = New System.Windows.Forms.CheckBox()
        Me.CheckPurgeBlock = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAsk = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CheckEmtyText = New System.Windows.Forms.CheckBox()
        Me.CheckZeroLenght = New System.Windows.Forms.CheckBox()
        Me.ButtonPurge = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.CheckPurgeTextstyle)
        Me.GroupBox1.Controls.Add(Me.CheckPurgeMlinestyle)
        Me.GroupBox1.Controls.Add(Me.CheckPurgeLinetype)
        Me.GroupBox1.Controls.Add(Me.CheckPurgeLayer)
        Me.GroupBox1.Controls.Add(Me.CheckPurgeDimension)
        Me.GroupBox1.Controls.Add(Me.CheckPurgeBlock)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(173, 193)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Purge Type"
        '
        'CheckPurgeTextstyle
        '
        Me.CheckPurgeTextstyle.Image = CType(resources.GetObject("CheckPurgeTextstyle.Image"), System.Drawing.Image)
        Me.CheckPurgeTextstyle.Location = New System.Drawing.Point(6, 162)
        Me.CheckPurgeTextstyle.Name = "CheckPurgeTextstyle"
        Me.CheckPurgeTextstyle.Size = New System.Drawing.Size(130, 25)
        Me.CheckPurgeTextstyle.TabIndex = 5
        Me.CheckPurgeTextstyle.Text = "Text Style"
        Me.CheckPurgeTextstyle.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckPurgeTextstyle.UseVisualStyleBackColor = True
        '
        'CheckPurgeMlinestyle
        '
        Me.CheckPurgeMlinestyle.Image = CType(resources.GetObject("CheckPurgeMlinestyle.Image"), System.Drawing.Image)
        Me.CheckPurgeMlinestyle.Location = New System.Drawing.Point(6, 136)
        Me.CheckPurgeMlinestyle.Name = "CheckPurgeMlinestyle"
        Me.CheckPurgeMlinestyle.Size = New System.Drawing.Size(130, 23)
        Me.CheckPurgeMlinestyle.TabIndex = 4
        Me.CheckPurgeMlinestyle.Text = "Text Style"
        Me.CheckPurgeMlinestyle.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckPurgeMlinestyle.UseVisualStyleBackColor = True
        '
        'CheckPurgeLinetype
        '
        Me.CheckPurgeLinetype.Checked = True
        Me.CheckPurgeLinetype.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckPurgeLinetype.Image = CType(resources.GetObject("CheckPurgeLinetype.Image"), System.Drawing.Image)
        Me.CheckPurgeLinetype.Location = New System.Drawing.Point(6, 110)
        Me.CheckPurgeLinetype.Name = "CheckPurgeLinetype"
        Me.CheckPurgeLinetype.Size = New System.Drawing.Size(117, 23)
        Me.CheckPurgeLinetype.TabIndex = 3
        Me.CheckPurgeLinetype.Text = "Linetypes"
        Me.CheckPurgeLinetype.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckPurgeLinetype.UseVisualStyleBackColor = True
        '
        'CheckPurgeLayer
        '
        Me.CheckPurgeLayer.Checked = True
        Me.CheckPurgeLayer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckPurgeLayer.Image = CType(resources.GetObject("CheckPurgeLayer.Image"), System.Drawing.Image)
        Me.CheckPurgeLayer.Location = New System.Drawing.Point(6, 81)
        Me.CheckPurgeLayer.Name = "CheckPurgeLayer"
        Me.CheckPurgeLayer.Size = New System.Drawing.Size(109, 26)
        Me.CheckPurgeLayer.TabIndex = 2
        Me.CheckPurgeLayer.Text = "Layers"
        Me.CheckPurgeLayer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckPurgeLayer.UseVisualStyleBackColor = True
        '
        'CheckPurgeDimension
        '
        Me.CheckPurgeDimension.Image = CType(resources.GetObject("CheckPurgeDimension.Image"), System.Drawing.Image)
        Me.CheckPurgeDimension.Location = New System.Drawing.Point(6, 50)
        Me.CheckPurgeDimension.Name = "CheckPurgeDimension"
        Me.CheckPurgeDimension.Size = New System.Drawing.Size(160, 28)
        Me.CheckPurgeDimension.TabIndex = 1
        Me.CheckPurgeDimension.Text = "Dimension Style"
        Me.CheckPurgeDimension.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckPurgeDimension.UseVisualStyleBackColor = True
        '
        'CheckPurgeBlock
        '
        Me.CheckPurgeBlock.Checked = True
        Me.CheckPurgeBlock.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckPurgeBlock.Image = CType(resources.GetObject("CheckPurgeBlock.Image"), System.Drawing.Image)
        Me.CheckPurgeBlock.Location = New System.Drawing.Point(6, 23)
        Me.CheckPurgeBlock.Name = "CheckPurgeBlock"
        Me.CheckPurgeBlock.Size = New System.Drawing.Size(117, 24)
        Me.CheckPurgeBlock.TabIndex = 0
        Me.CheckPurgeBlock.Text = "Blocks"
        Me.CheckPurgeBlock.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckPurgeBlock.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.CheckBox8)
        Me.GroupBox2.Controls.Add(Me.CheckBoxAsk)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(203, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(170, 75)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Others"
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.ForeColor = System.Drawing.Color.Black
        Me.CheckBox8.Location = New System.Drawing.Point(6, 50)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(126, 17)
        Me.CheckBox8.TabIndex = 2
        Me.CheckBox8.Text = "Recursively purge"
        Me.CheckBox8.UseVisualStyleBackColor = True
        Me.CheckBox8.Visible = False
        '
        'CheckBoxAsk
        '
        Me.CheckBoxAsk.AutoSize = True
        Me.CheckBoxAsk.Checked = True
        Me.CheckBoxAsk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxAsk.ForeColor = System.Drawing.Color.Black
        Me.CheckBoxAsk.Location = New System.Drawing.Point(6, 27)
        Me.CheckBoxAsk.Name = "CheckBoxAsk"
        Me.CheckBoxAsk.Size = New System.Drawing.Size(156, 17)
        Me.CheckBoxAsk.TabIndex = 1
        Me.CheckBoxAsk.Text = "Confirm each item to purge"
        Me.CheckBoxAsk.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckEmtyText)
        Me.GroupBox3.Controls.Add(Me.CheckZeroLenght)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Black
        Me.GroupBox3.Location = New System.Drawing.Point(203, 105)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(170, 100)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Remove"
        '
        'CheckEmtyText
        '
        Me.CheckEmtyText.AutoSize = True
        Me.CheckEmtyText.Location = New System.Drawing.Point(6, 56)
        Me.CheckEmtyText.Name = "CheckEmtyText"
        Me.CheckEmtyText.Size = New System.Drawing.Size(100, 17)
        Me.CheckEmtyText.TabIndex = 2
        Me.CheckEmtyText.Text = "Empty texts"
        Me.CheckEmtyText.UseVisualStyleBackColor = True
        '
        'CheckZeroLenght
        '
        Me.CheckZeroLenght.AutoSize = True
        Me.CheckZeroLenght.Location = New System.Drawing.Point(6, 33)
        Me.CheckZeroLenght.Name = "CheckZeroLenght"
        Me.CheckZeroLenght.Size = New System.Drawing.Size(111, 17)
        Me.CheckZeroLenght.TabIndex = 1
        Me.CheckZeroLenght.Text = "Zero lenght lines"
        Me.CheckZeroLenght.UseVisualStyleBackColor = True
        '
        'ButtonPurge
        '
        Me.ButtonPurge.Location = New System.Drawing.Point(216, 222)
        Me.ButtonPurge.Name = "ButtonPurge"
        Me.ButtonPurge.Size = New System.Drawing.Size(75, 23)
        Me.ButtonPurge.TabIndex = 2
        Me.ButtonPurge.Text = "Purge"
        Me.ButtonPurge.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(298, 222)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "Close"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'PurgeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(389, 257)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonPurge)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "PurgeForm"
        Me.Text = "Purge"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckPurgeTextstyle As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPurgeMlinestyle As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPurgeLinetype As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPurgeLayer As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPurgeDimension As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPurgeBlock As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAsk As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckEmtyText As System.Windows.Forms.CheckBox
    Friend WithEvents CheckZeroLenght As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonPurge As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class
