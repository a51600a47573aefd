Namespace galneza
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAyarlar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAyarlar))
        Me.ComboProjeTesisDurumu = New System.Windows.Forms.ComboBox()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPageGenel = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ButtonYenidenMevcuda = New System.Windows.Forms.Button()
        Me.ButtonMevcuttanYeniye = New System.Windows.Forms.Button()
        Me.ButtonCopyToNew = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPageGenel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboProjeTesisDurumu
        '
        Me.ComboProjeTesisDurumu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboProjeTesisDurumu.FormattingEnabled = True
        Me.ComboProjeTesisDurumu.Items.AddRange(New Object() {My.Resources.mdlScriptstr00459, My.Resources.mdlScriptstr02480})
        Me.ComboProjeTesisDurumu.Location = New System.Drawing.Point(16, 24)
        Me.ComboProjeTesisDurumu.Name = My.Resources.mdlScriptstr02562
        Me.ComboProjeTesisDurumu.Size = New System.Drawing.Size(195, 21)
        Me.ComboProjeTesisDurumu.TabIndex = 0
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(151, 213)
        Me.ButtonOK.Name = My.Resources.mdlScriptstr02281
        Me.ButtonOK.Size = New System.Drawing.Size(131, 23)
        Me.ButtonOK.TabIndex = 2
        Me.ButtonOK.Text = My.Resources.mdlScriptstr02550
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(70, 213)
        Me.ButtonCancel.Name = My.Resources.mdlScriptstr02282
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = My.Resources.mdlScriptstr01235
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPageGenel)
        Me.TabControl1.Location = New System.Drawing.Point(8, 12)
        Me.TabControl1.Name = My.Resources.mdlScriptstr02568
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(278, 195)
        Me.TabControl1.TabIndex = 4
        '
        'TabPageGenel
        '
        Me.TabPageGenel.Controls.Add(Me.GroupBox1)
        Me.TabPageGenel.Location = New System.Drawing.Point(4, 22)
        Me.TabPageGenel.Name = My.Resources.mdlScriptstr02551
        Me.TabPageGenel.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageGenel.Size = New System.Drawing.Size(270, 169)
        Me.TabPageGenel.TabIndex = 0
        Me.TabPageGenel.Text = My.Resources.mdlScriptstr00570
        Me.TabPageGenel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ButtonYenidenMevcuda)
        Me.GroupBox1.Controls.Add(Me.ButtonMevcuttanYeniye)
        Me.GroupBox1.Controls.Add(Me.ButtonCopyToNew)
        Me.GroupBox1.Controls.Add(Me.ComboProjeTesisDurumu)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = My.Resources.mdlScriptstr02552
        Me.GroupBox1.Size = New System.Drawing.Size(254, 157)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = My.Resources.mdlScriptstr02479
        '
        'ButtonYenidenMevcuda
        '
        Me.ButtonYenidenMevcuda.Location = New System.Drawing.Point(16, 123)
        Me.ButtonYenidenMevcuda.Name = My.Resources.mdlScriptstr02553
        Me.ButtonYenidenMevcuda.Size = New System.Drawing.Size(195, 23)
        Me.ButtonYenidenMevcuda.TabIndex = 4
        Me.ButtonYenidenMevcuda.Text = My.Resources.mdlScriptstr00460
        Me.ButtonYenidenMevcuda.UseVisualStyleBackColor = True
        Me.ButtonYenidenMevcuda.Visible = False
        '
        'ButtonMevcuttanYeniye
        '
        Me.ButtonMevcuttanYeniye.Location = New System.Drawing.Point(16, 93)
        Me.ButtonMevcuttanYeniye.Name = My.Resources.mdlScriptstr02556
        Me.ButtonMevcuttanYeniye.Size = New System.Drawing.Size(195, 23)
        Me.ButtonMevcuttanYeniye.TabIndex = 3
        Me.ButtonMevcuttanYeniye.Text = My.Resources.mdlScriptstr00572
        Me.ButtonMevcuttanYeniye.UseVisualStyleBackColor = True
        Me.ButtonMevcuttanYeniye.Visible = False
        '
        'ButtonCopyToNew
        '
        Me.ButtonCopyToNew.Image = CType(resources.GetObject(My.Resources.mdlScriptstr02554), System.Drawing.Image)
        Me.ButtonCopyToNew.Location = New System.Drawing.Point(16, 63)
        Me.ButtonCopyToNew.Name = My.Resources.mdlScriptstr02233
        Me.ButtonCopyToNew.Size = New System.Drawing.Size(195, 24)
        Me.ButtonCopyToNew.TabIndex = 2
        Me.ButtonCopyToNew.Tag = My.Resources.mdlScriptstr02479
        Me.ButtonCopyToNew.Text = My.Resources.mdlScriptstr02479
        Me.ButtonCopyToNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonCopyToNew.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.ListBox1)
        Me.GroupBox2.Location = New System.Drawing.Point(364, 34)
        Me.GroupBox2.Name = My.Resources.mdlScriptstr01219
        Me.GroupBox2.Size = New System.Drawing.Size(311, 212)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = My.Resources.mdlScriptstr02481
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(230, 183)
        Me.Button2.Name = My.Resources.mdlScriptstr00614
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = My.Resources.mdlScriptstr02482
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(10, 30)
        Me.ListBox1.Name = My.Resources.mdlScriptstr02555
        Me.ListBox1.ScrollAlwaysVisible = True
        Me.ListBox1.Size = New System.Drawing.Size(295, 147)
        Me.ListBox1.TabIndex = 0
        '
        'FormAyarlar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(288, 248)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = My.Resources.mdlScriptstr02557
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = My.Resources.mdlScriptstr02557
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageGenel.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ComboProjeTesisDurumu As Windows.Forms.ComboBox
    Friend WithEvents ButtonOK As Windows.Forms.Button
    Friend WithEvents ButtonCancel As Windows.Forms.Button
    Friend WithEvents TabControl1 As Windows.Forms.TabControl
    Friend WithEvents TabPageGenel As Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents ButtonCopyToNew As Windows.Forms.Button
    Friend WithEvents GroupBox2 As Windows.Forms.GroupBox
    Friend WithEvents Button2 As Windows.Forms.Button
    Friend WithEvents ListBox1 As Windows.Forms.ListBox
    Friend WithEvents ButtonMevcuttanYeniye As Windows.Forms.Button
    Friend WithEvents ButtonYenidenMevcuda As Windows.Forms.Button
End Class
End Namespace
