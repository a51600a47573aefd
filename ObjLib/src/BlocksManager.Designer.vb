<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BlocksManager
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SimpleOpenGlControl1 = New OpenTK.GLControl()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.LabelView = New System.Windows.Forms.Label()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.ButtonEdit = New System.Windows.Forms.Button()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'SimpleOpenGlControl1
        '
        Me.SimpleOpenGlControl1.BackColor = System.Drawing.Color.Black
        Me.SimpleOpenGlControl1.Location = New System.Drawing.Point(355, 20)
        Me.SimpleOpenGlControl1.Name = Global.DRADETO.Global_.resources_SKED.GetStringDx43()
        Me.SimpleOpenGlControl1.Size = New System.Drawing.Size(219, 200)
        Me.SimpleOpenGlControl1.TabIndex = 20
        '
        'ListView1
        '
        Me.ListView1.Location = New System.Drawing.Point(9, 20)
        Me.ListView1.Name = Global.DRADETO.Global_.resources_SKED.GetStringDx10()
        Me.ListView1.Size = New System.Drawing.Size(340, 200)
        Me.ListView1.TabIndex = 21
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'LabelView
        '
        Me.LabelView.AutoSize = True
        Me.LabelView.Location = New System.Drawing.Point(443, 4)
        Me.LabelView.Name = Global.DRADETO.Global_.resources_SKED.GetStringDx34()
        Me.LabelView.Size = New System.Drawing.Size(30, 13)
        Me.LabelView.TabIndex = 22
        Me.LabelView.Text = Global.DRADETO.Global_.resources_SKED.GetStringDx29()
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Location = New System.Drawing.Point(355, 226)
        Me.ButtonDelete.Name = Global.DRADETO.Global_.resources_SKED.GetStringDx21()
        Me.ButtonDelete.Size = New System.Drawing.Size(69, 29)
        Me.ButtonDelete.TabIndex = 25
        Me.ButtonDelete.Text = Global.DRADETO.Global_.resources_SKED.GetStringDx40()
        Me.ButtonDelete.UseVisualStyleBackColor = True
        '
        'ButtonEdit
        '
        Me.ButtonEdit.Location = New System.Drawing.Point(430, 226)
        Me.ButtonEdit.Name = Global.DRADETO.Global_.resources_SKED.GetStringDx19()
        Me.ButtonEdit.Size = New System.Drawing.Size(69, 29)
        Me.ButtonEdit.TabIndex = 27
        Me.ButtonEdit.Text = Global.DRADETO.Global_.resources_SKED.GetStringDx39()
        Me.ButtonEdit.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(505, 226)
        Me.ButtonClose.Name = Global.DRADETO.Global_.resources_SKED.GetStringDx41()
        Me.ButtonClose.Size = New System.Drawing.Size(69, 29)
        Me.ButtonClose.TabIndex = 29
        Me.ButtonClose.Text = Global.DRADETO.Global_.resources_SKED.GetStringDx42()
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'BlocksManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(584, 262)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.ButtonEdit)
        Me.Controls.Add(Me.ButtonDelete)
        Me.Controls.Add(Me.LabelView)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.SimpleOpenGlControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Global.DRADETO.Global_.resources_SKED.GetStringDx44()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = Global.DRADETO.Global_.resources_SKED.GetStringDx45()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SimpleOpenGlControl1 As OpenTK.GLControl
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents LabelView As System.Windows.Forms.Label
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonEdit As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
End Class
