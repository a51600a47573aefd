Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDatabase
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CheckOgHat = New System.Windows.Forms.CheckBox()
        Me.CheckKabin = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckMusterekDirek = New System.Windows.Forms.CheckBox()
        Me.CheckEnhDirek = New System.Windows.Forms.CheckBox()
        Me.CheckAyirici = New System.Windows.Forms.CheckBox()
        Me.CheckKesici = New System.Windows.Forms.CheckBox()
        Me.CheckTrafo = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckPano = New System.Windows.Forms.CheckBox()
        Me.CheckAydinlatmaDirek = New System.Windows.Forms.CheckBox()
        Me.CheckAgDirek = New System.Windows.Forms.CheckBox()
        Me.CheckBina = New System.Windows.Forms.CheckBox()
        Me.CheckAgHat = New System.Windows.Forms.CheckBox()
        Me.CheckRekortman = New System.Windows.Forms.CheckBox()
        Me.CheckEskiVeriTemizle = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(234, 242)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Import Et"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CheckOgHat
        '
        Me.CheckOgHat.AutoSize = True
        Me.CheckOgHat.Location = New System.Drawing.Point(26, 19)
        Me.CheckOgHat.Name = "CheckOgHat"
        Me.CheckOgHat.Size = New System.Drawing.Size(60, 17)
        Me.CheckOgHat.TabIndex = 1
        Me.CheckOgHat.Text = "OG_HAT"
        Me.CheckOgHat.UseVisualStyleBackColor = True
        '
        'CheckKabin
        '
        Me.CheckKabin.AutoSize = True
        Me.CheckKabin.Location = New System.Drawing.Point(26, 42)
        Me.CheckKabin.Name = "CheckKabin"
        Me.CheckKabin.Size = New System.Drawing.Size(53, 17)
        Me.CheckKabin.TabIndex = 2
        Me.CheckKabin.Text = "Kabin"
        Me.CheckKabin.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckMusterekDirek)
        Me.GroupBox1.Controls.Add(Me.CheckEnhDirek)
        Me.GroupBox1.Controls.Add(Me.CheckAyirici)
        Me.GroupBox1.Controls.Add(Me.CheckKesici)
        Me.GroupBox1.Controls.Add(Me.CheckTrafo)
        Me.GroupBox1.Controls.Add(Me.CheckOgHat)
        Me.GroupBox1.Controls.Add(Me.CheckKabin)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 53)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(142, 182)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Orta Gerilim"
        '
        'CheckMusterekDirek
        '
        Me.CheckMusterekDirek.AutoSize = True
        Me.CheckMusterekDirek.Location = New System.Drawing.Point(26, 157)
        Me.CheckMusterekDirek.Name = "CheckMusterekDirek"
        Me.CheckMusterekDirek.Size = New System.Drawing.Size(98, 17)
        Me.CheckMusterekDirek.TabIndex = 7
        Me.CheckMusterekDirek.Text = "Müşterek Direk"
        Me.CheckMusterekDirek.UseVisualStyleBackColor = True
        '
        'CheckEnhDirek
        '
        Me.CheckEnhDirek.AutoSize = True
        Me.CheckEnhDirek.Location = New System.Drawing.Point(26, 134)
        Me.CheckEnhDirek.Name = "CheckEnhDirek"
        Me.CheckEnhDirek.Size = New System.Drawing.Size(73, 17)
        Me.CheckEnhDirek.TabIndex = 6
        Me.CheckEnhDirek.Text = "EnhDirek"
        Me.CheckEnhDirek.UseVisualStyleBackColor = True
        '
        'CheckAyirici
        '
        Me.CheckAyirici.AutoSize = True
        Me.CheckAyirici.Location = New System.Drawing.Point(26, 111)
        Me.CheckAyirici.Name = "CheckAyirici"
        Me.CheckAyirici.Size = New System.Drawing.Size(53, 17)
        Me.CheckAyirici.TabIndex = 5
        Me.CheckAyirici.Text = "Ayırıcı"
        Me.CheckAyirici.UseVisualStyleBackColor = True
        '
        'CheckKesici
        '
        Me.CheckKesici.AutoSize = True
        Me.CheckKesici.Location = New System.Drawing.Point(26, 88)
        Me.CheckKesici.Name = "CheckKesici"
        Me.CheckKesici.Size = New System.Drawing.Size(54, 17)
        Me.CheckKesici.TabIndex = 4
        Me.CheckKesici.Text = "Kesici"
        Me.CheckKesici.UseVisualStyleBackColor = True
        '
        'CheckTrafo
        '
        Me.CheckTrafo.AutoSize = True
        Me.CheckTrafo.Location = New System.Drawing.Point(26, 65)
        Me.CheckTrafo.Name = "CheckTrafo"
        Me.CheckTrafo.Size = New System.Drawing.Size(51, 17)
        Me.CheckTrafo.TabIndex = 3
        Me.CheckTrafo.Text = "Trafo"
        Me.CheckTrafo.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckPano)
        Me.GroupBox2.Controls.Add(Me.CheckAydinlatmaDirek)
        Me.GroupBox2.Controls.Add(Me.CheckAgDirek)
        Me.GroupBox2.Controls.Add(Me.CheckBina)
        Me.GroupBox2.Controls.Add(Me.CheckAgHat)
        Me.GroupBox2.Controls.Add(Me.CheckRekortman)
        Me.GroupBox2.Location = New System.Drawing.Point(164, 53)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(142, 182)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Alçak Gerilim"
        '
        'CheckPano
        '
        Me.CheckPano.AutoSize = True
        Me.CheckPano.Enabled = False
        Me.CheckPano.Location = New System.Drawing.Point(26, 134)
        Me.CheckPano.Name = "CheckPano"
        Me.CheckPano.Size = New System.Drawing.Size(51, 17)
        Me.CheckPano.TabIndex = 6
        Me.CheckPano.Text = "Pano"
        Me.CheckPano.UseVisualStyleBackColor = True
        '
        'CheckAydinlatmaDirek
        '
        Me.CheckAydinlatmaDirek.AutoSize = True
        Me.CheckAydinlatmaDirek.Enabled = False
        Me.CheckAydinlatmaDirek.Location = New System.Drawing.Point(26, 111)
        Me.CheckAydinlatmaDirek.Name = "CheckAydinlatmaDirek"
        Me.CheckAydinlatmaDirek.Size = New System.Drawing.Size(105, 17)
        Me.CheckAydinlatmaDirek.TabIndex = 5
        Me.CheckAydinlatmaDirek.Text = "Aydınlatma Direk"
        Me.CheckAydinlatmaDirek.UseVisualStyleBackColor = True
        '
        'CheckAgDirek
        '
        Me.CheckAgDirek.AutoSize = True
        Me.CheckAgDirek.Location = New System.Drawing.Point(26, 88)
        Me.CheckAgDirek.Name = "CheckAgDirek"
        Me.CheckAgDirek.Size = New System.Drawing.Size(67, 17)
        Me.CheckAgDirek.TabIndex = 4
        Me.CheckAgDirek.Text = "AG Direk"
        Me.CheckAgDirek.UseVisualStyleBackColor = True
        '
        'CheckBina
        '
        Me.CheckBina.AutoSize = True
        Me.CheckBina.Location = New System.Drawing.Point(26, 65)
        Me.CheckBina.Name = "CheckBina"
        Me.CheckBina.Size = New System.Drawing.Size(47, 17)
        Me.CheckBina.TabIndex = 3
        Me.CheckBina.Text = "Bina"
        Me.CheckBina.UseVisualStyleBackColor = True
        '
        'CheckAgHat
        '
        Me.CheckAgHat.AutoSize = True
        Me.CheckAgHat.Location = New System.Drawing.Point(26, 19)
        Me.CheckAgHat.Name = "CheckAgHat"
        Me.CheckAgHat.Size = New System.Drawing.Size(59, 17)
        Me.CheckAgHat.TabIndex = 1
        Me.CheckAgHat.Text = "AG_HAT"
        Me.CheckAgHat.UseVisualStyleBackColor = True
        '
        'CheckRekortman
        '
        Me.CheckRekortman.AutoSize = True
        Me.CheckRekortman.Location = New System.Drawing.Point(26, 42)
        Me.CheckRekortman.Name = "CheckRekortman"
        Me.CheckRekortman.Size = New System.Drawing.Size(78, 17)
        Me.CheckRekortman.TabIndex = 2
        Me.CheckRekortman.Text = "Rekortman"
        Me.CheckRekortman.UseVisualStyleBackColor = True
        '
        'CheckEskiVeriTemizle
        '
        Me.CheckEskiVeriTemizle.AutoSize = True
        Me.CheckEskiVeriTemizle.Location = New System.Drawing.Point(20, 242)
        Me.CheckEskiVeriTemizle.Name = "CheckEskiVeriTemizle"
        Me.CheckEskiVeriTemizle.Size = New System.Drawing.Size(114, 17)
        Me.CheckEskiVeriTemizle.TabIndex = 5
        Me.CheckEskiVeriTemizle.Text = "Eski Verileri Temizle"
        Me.CheckEskiVeriTemizle.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(336, 299)
        Me.TabControl1.TabIndex = 7
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.ComboBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.CheckEskiVeriTemizle)
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(328, 273)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Import"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(15, 317)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(331, 10)
        Me.ProgressBar1.TabIndex = 8
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(73, 16)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(117, 21)
        Me.ComboBox1.TabIndex = 6
        Me.ComboBox1.Text = "Select Rayon"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Rayon:"
        '
        'FormDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(352, 332)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "FormDatabase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FormDatabase"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckOgHat As System.Windows.Forms.CheckBox
    Friend WithEvents CheckKabin As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckMusterekDirek As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEnhDirek As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAyirici As System.Windows.Forms.CheckBox
    Friend WithEvents CheckKesici As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTrafo As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckPano As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAydinlatmaDirek As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAgDirek As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBina As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAgHat As System.Windows.Forms.CheckBox
    Friend WithEvents CheckRekortman As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEskiVeriTemizle As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
End Class
End Namespace
