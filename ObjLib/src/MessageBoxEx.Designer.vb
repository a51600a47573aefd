<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MessageBoxEx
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MessageBoxEx))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelPurgeMessage = New System.Windows.Forms.Label()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.ButtonAll = New System.Windows.Forms.Button()
        Me.Buttonskip = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.ButtonCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 187)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(488, 43)
        Me.Panel1.TabIndex = 0
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(402, 8)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(72, 23)
        Me.ButtonCancel.TabIndex = 0
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(14, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 34)
        Me.Label1.TabIndex = 1
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelPurgeMessage
        '
        Me.LabelPurgeMessage.AutoSize = True
        Me.LabelPurgeMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelPurgeMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.LabelPurgeMessage.Location = New System.Drawing.Point(53, 24)
        Me.LabelPurgeMessage.Name = "LabelPurgeMessage"
        Me.LabelPurgeMessage.Size = New System.Drawing.Size(240, 17)
        Me.LabelPurgeMessage.TabIndex = 2
        Me.LabelPurgeMessage.Text = "Did you want to purge the Item below ?"
        '
        'ButtonOk
        '
        Me.ButtonOk.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ButtonOk.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ButtonOk.Image = CType(resources.GetObject("ButtonOk.Image"), System.Drawing.Image)
        Me.ButtonOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOk.Location = New System.Drawing.Point(91, 61)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(272, 33)
        Me.ButtonOk.TabIndex = 3
        Me.ButtonOk.Text = "Yes this item"
        Me.ButtonOk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'ButtonAll
        '
        Me.ButtonAll.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonAll.FlatAppearance.BorderSize = 0
        Me.ButtonAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ButtonAll.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ButtonAll.Image = CType(resources.GetObject("ButtonAll.Image"), System.Drawing.Image)
        Me.ButtonAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonAll.Location = New System.Drawing.Point(91, 100)
        Me.ButtonAll.Name = "ButtonAll"
        Me.ButtonAll.Size = New System.Drawing.Size(272, 33)
        Me.ButtonAll.TabIndex = 4
        Me.ButtonAll.Text = "Yes all this type items"
        Me.ButtonAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonAll.UseVisualStyleBackColor = True
        '
        'Buttonskip
        '
        Me.Buttonskip.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Buttonskip.FlatAppearance.BorderSize = 0
        Me.Buttonskip.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Buttonskip.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Buttonskip.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Buttonskip.Image = CType(resources.GetObject("Buttonskip.Image"), System.Drawing.Image)
        Me.Buttonskip.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Buttonskip.Location = New System.Drawing.Point(91, 139)
        Me.Buttonskip.Name = "Buttonskip"
        Me.Buttonskip.Size = New System.Drawing.Size(272, 33)
        Me.Buttonskip.TabIndex = 5
        Me.Buttonskip.Text = "No skip the item"
        Me.Buttonskip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Buttonskip.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Buttonskip.UseVisualStyleBackColor = True
        '
        'MessageBoxEx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(488, 230)
        Me.Controls.Add(Me.Buttonskip)
        Me.Controls.Add(Me.ButtonAll)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.LabelPurgeMessage)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Purge Items/Part"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Purge Items/Part"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelPurgeMessage As System.Windows.Forms.Label
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonAll As System.Windows.Forms.Button
    Friend WithEvents Buttonskip As System.Windows.Forms.Button
End Class
