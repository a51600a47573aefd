<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Semboller
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Semboller))
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.SimpleOpenGlControl1 = New OpenTK.GLControl
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SembolAciText = New System.Windows.Forms.TextBox
        Me.LabelAngle = New System.Windows.Forms.Label
        Me.SembolAngleCheck = New System.Windows.Forms.CheckBox
        Me.SembolScaleText = New System.Windows.Forms.TextBox
        Me.LabelScale = New System.Windows.Forms.Label
        Me.SembolScaleCheck = New System.Windows.Forms.CheckBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.Location = New System.Drawing.Point(0, 54)
        Me.ListView1.Name = ama.amq.dc()
        Me.ListView1.Size = New System.Drawing.Size(315, 279)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'SimpleOpenGlControl1
        '
        Me.SimpleOpenGlControl1.BackColor = System.Drawing.Color.Black
        Me.SimpleOpenGlControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SimpleOpenGlControl1.Location = New System.Drawing.Point(504, 22)
        Me.SimpleOpenGlControl1.Name = ama.amq.ew()
        Me.SimpleOpenGlControl1.Size = New System.Drawing.Size(60, 52)
        Me.SimpleOpenGlControl1.TabIndex = 20
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Panel1.Controls.Add(Me.SembolAciText)
        Me.Panel1.Controls.Add(Me.LabelAngle)
        Me.Panel1.Controls.Add(Me.SembolAngleCheck)
        Me.Panel1.Controls.Add(Me.SembolScaleText)
        Me.Panel1.Controls.Add(Me.LabelScale)
        Me.Panel1.Controls.Add(Me.SembolScaleCheck)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = ama.amq.FX()
        Me.Panel1.Size = New System.Drawing.Size(315, 54)
        Me.Panel1.TabIndex = 21
        '
        'SembolAciText
        '
        Me.SembolAciText.Location = New System.Drawing.Point(39, 29)
        Me.SembolAciText.Name = ama.amq.XJ()
        Me.SembolAciText.Size = New System.Drawing.Size(53, 20)
        Me.SembolAciText.TabIndex = 7
        Me.SembolAciText.Text = ama.amq.Xj()
        '
        'LabelAngle
        '
        Me.LabelAngle.Image = CType(resources.GetObject(ama.amq.XK()), System.Drawing.Image)
        Me.LabelAngle.Location = New System.Drawing.Point(8, 27)
        Me.LabelAngle.Name = ama.amq.eO()
        Me.LabelAngle.Size = New System.Drawing.Size(25, 22)
        Me.LabelAngle.TabIndex = 6
        '
        'SembolAngleCheck
        '
        Me.SembolAngleCheck.AutoSize = True
        Me.SembolAngleCheck.ForeColor = System.Drawing.Color.White
        Me.SembolAngleCheck.Location = New System.Drawing.Point(98, 32)
        Me.SembolAngleCheck.Name = ama.amq.Xk()
        Me.SembolAngleCheck.Size = New System.Drawing.Size(75, 17)
        Me.SembolAngleCheck.TabIndex = 5
        Me.SembolAngleCheck.Text = ama.amq.XL()
        Me.SembolAngleCheck.UseVisualStyleBackColor = True
        '
        'SembolScaleText
        '
        Me.SembolScaleText.Location = New System.Drawing.Point(39, 5)
        Me.SembolScaleText.Name = ama.amq.Xl()
        Me.SembolScaleText.Size = New System.Drawing.Size(53, 20)
        Me.SembolScaleText.TabIndex = 4
        Me.SembolScaleText.Text = ama.amq.XM()
        '
        'LabelScale
        '
        Me.LabelScale.Image = CType(resources.GetObject(ama.amq.Xm()), System.Drawing.Image)
        Me.LabelScale.Location = New System.Drawing.Point(10, 5)
        Me.LabelScale.Name = ama.amq.qp()
        Me.LabelScale.Size = New System.Drawing.Size(21, 23)
        Me.LabelScale.TabIndex = 3
        '
        'SembolScaleCheck
        '
        Me.SembolScaleCheck.AutoSize = True
        Me.SembolScaleCheck.ForeColor = System.Drawing.Color.White
        Me.SembolScaleCheck.Location = New System.Drawing.Point(98, 8)
        Me.SembolScaleCheck.Name = ama.amq.XN()
        Me.SembolScaleCheck.Size = New System.Drawing.Size(75, 17)
        Me.SembolScaleCheck.TabIndex = 2
        Me.SembolScaleCheck.Text = ama.amq.XL()
        Me.SembolScaleCheck.UseVisualStyleBackColor = True
        '
        'Semboller
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(315, 333)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.SimpleOpenGlControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = ama.amq.Xn()
        Me.Text = ama.amq.fo()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents SimpleOpenGlControl1 As OpenTK.GLControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SembolScaleCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SembolAciText As System.Windows.Forms.TextBox
    Friend WithEvents LabelAngle As System.Windows.Forms.Label
    Friend WithEvents SembolAngleCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SembolScaleText As System.Windows.Forms.TextBox
    Friend WithEvents LabelScale As System.Windows.Forms.Label
End Class
