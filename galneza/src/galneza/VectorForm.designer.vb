Namespace galneza
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VectorForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VectorForm))
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.CheckSecili = New System.Windows.Forms.CheckBox()
        Me.ComboOlcek = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonOk
        '
        Me.ButtonOk.Image = CType(resources.GetObject(App2.AttributeKeys.gE()), System.Drawing.Image)
        Me.ButtonOk.Location = New System.Drawing.Point(120, 122)
        Me.ButtonOk.Name = App2.AttributeKeys.ge()
        Me.ButtonOk.Size = New System.Drawing.Size(82, 31)
        Me.ButtonOk.TabIndex = 0
        Me.ButtonOk.Text = App2.AttributeKeys.Io()
        Me.ButtonOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Image = CType(resources.GetObject(App2.AttributeKeys.gf()), System.Drawing.Image)
        Me.ButtonCancel.Location = New System.Drawing.Point(32, 122)
        Me.ButtonCancel.Name = App2.AttributeKeys.du()
        Me.ButtonCancel.Size = New System.Drawing.Size(82, 31)
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.Text = App2.AttributeKeys.[as]()
        Me.ButtonCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'CheckSecili
        '
        Me.CheckSecili.AutoSize = True
        Me.CheckSecili.Checked = True
        Me.CheckSecili.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckSecili.Enabled = False
        Me.CheckSecili.Location = New System.Drawing.Point(56, 60)
        Me.CheckSecili.Name = App2.AttributeKeys.Jx()
        Me.CheckSecili.Size = New System.Drawing.Size(90, 17)
        Me.CheckSecili.TabIndex = 2
        Me.CheckSecili.Text = App2.AttributeKeys.JY()
        Me.CheckSecili.UseVisualStyleBackColor = True
        '
        'ComboOlcek
        '
        Me.ComboOlcek.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboOlcek.FormattingEnabled = True
        Me.ComboOlcek.Items.AddRange(New Object() {App2.AttributeKeys.Jy(), App2.AttributeKeys.JZ(), App2.AttributeKeys.Jz(), App2.AttributeKeys.jA(), App2.AttributeKeys.ja()})
        Me.ComboOlcek.Location = New System.Drawing.Point(56, 19)
        Me.ComboOlcek.Name = App2.AttributeKeys.jB()
        Me.ComboOlcek.Size = New System.Drawing.Size(97, 21)
        Me.ComboOlcek.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 22)
        Me.Label1.Name = App2.AttributeKeys.z()
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = App2.AttributeKeys.jb()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboOlcek)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CheckSecili)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = App2.AttributeKeys.dW()
        Me.GroupBox1.Size = New System.Drawing.Size(190, 89)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = App2.AttributeKeys.jC()
        '
        'VectorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(219, 165)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = App2.AttributeKeys.jc()
        Me.Text = App2.AttributeKeys.jc()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents CheckSecili As System.Windows.Forms.CheckBox
    Friend WithEvents ComboOlcek As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
End Namespace
