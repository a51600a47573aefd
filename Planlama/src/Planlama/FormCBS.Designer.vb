Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCBS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCBS))
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.CheckEtiketVarYok = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(299, 475)
        Me.Button2.Name = Global.Localization.UiStrings.pr()
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 16
        Me.Button2.Text = Global.Localization.UiStrings.BlG()
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(380, 475)
        Me.Button1.Name = Global.Localization.UiStrings.pq()
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 15
        Me.Button1.Text = Global.Localization.UiStrings.aWG()
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 146)
        Me.GroupBox1.Name = Global.Localization.UiStrings.tu()
        Me.GroupBox1.Size = New System.Drawing.Size(444, 323)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = Global.Localization.UiStrings.Blg()
        Me.GroupBox1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Location = New System.Drawing.Point(2, 20)
        Me.Panel1.Name = Global.Localization.UiStrings.pm()
        Me.Panel1.Size = New System.Drawing.Size(436, 297)
        Me.Panel1.TabIndex = 0
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {Global.Localization.UiStrings.BlH(), Global.Localization.UiStrings.Blh(), Global.Localization.UiStrings.BlI(), Global.Localization.UiStrings.B(), Global.Localization.UiStrings.Bli(), Global.Localization.UiStrings.P(), Global.Localization.UiStrings.BlJ(), Global.Localization.UiStrings.et(), Global.Localization.UiStrings.Blj(), Global.Localization.UiStrings.BlK(), Global.Localization.UiStrings.Blk(), Global.Localization.UiStrings.eJ(), Global.Localization.UiStrings.ej(), Global.Localization.UiStrings.BlL(), Global.Localization.UiStrings.Bll(), Global.Localization.UiStrings.BlM(), Global.Localization.UiStrings.Blm(), Global.Localization.UiStrings.BlN(), Global.Localization.UiStrings.Bln(), Global.Localization.UiStrings.BlO(), Global.Localization.UiStrings.eu(), Global.Localization.UiStrings.gN()})
        Me.ComboBox1.Location = New System.Drawing.Point(9, 20)
        Me.ComboBox1.Name = Global.Localization.UiStrings.aRr()
        Me.ComboBox1.Size = New System.Drawing.Size(183, 21)
        Me.ComboBox1.TabIndex = 12
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 13)
        Me.GroupBox2.Name = Global.Localization.UiStrings.ok()
        Me.GroupBox2.Size = New System.Drawing.Size(442, 62)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = Global.Localization.UiStrings.Blo()
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject(Global.Localization.UiStrings.BlP()), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(406, 25)
        Me.Button3.Name = Global.Localization.UiStrings.pP()
        Me.Button3.Size = New System.Drawing.Size(30, 23)
        Me.Button3.TabIndex = 1
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(9, 27)
        Me.Label2.Name = Global.Localization.UiStrings.oC()
        Me.Label2.Size = New System.Drawing.Size(392, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ComboBox1)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Location = New System.Drawing.Point(13, 82)
        Me.GroupBox3.Name = Global.Localization.UiStrings.aRy()
        Me.GroupBox3.Size = New System.Drawing.Size(205, 47)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = Global.Localization.UiStrings.Blp()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(13, 481)
        Me.ProgressBar1.Name = Global.Localization.UiStrings.BlQ()
        Me.ProgressBar1.Size = New System.Drawing.Size(253, 11)
        Me.ProgressBar1.TabIndex = 19
        Me.ProgressBar1.Visible = False
        '
        'CheckEtiketVarYok
        '
        Me.CheckEtiketVarYok.AutoSize = True
        Me.CheckEtiketVarYok.Checked = True
        Me.CheckEtiketVarYok.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckEtiketVarYok.Location = New System.Drawing.Point(234, 102)
        Me.CheckEtiketVarYok.Name = Global.Localization.UiStrings.Blq()
        Me.CheckEtiketVarYok.Size = New System.Drawing.Size(82, 17)
        Me.CheckEtiketVarYok.TabIndex = 20
        Me.CheckEtiketVarYok.Text = Global.Localization.UiStrings.BlR()
        Me.CheckEtiketVarYok.UseVisualStyleBackColor = True
        Me.CheckEtiketVarYok.Visible = False
        '
        'FormCBS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(467, 510)
        Me.Controls.Add(Me.CheckEtiketVarYok)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = Global.Localization.UiStrings.Blr()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = Global.Localization.UiStrings.Blr()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button2 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Button3 As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents CheckEtiketVarYok As CheckBox
End Class
End Namespace
