Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ArmaturForm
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboTuru = New System.Windows.Forms.ComboBox()
        Me.ComboArmaturGucu = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboTesis = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupPozisyon = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.RadioRight = New System.Windows.Forms.RadioButton()
        Me.RadioBottom = New System.Windows.Forms.RadioButton()
        Me.RadioLeft = New System.Windows.Forms.RadioButton()
        Me.RadioTop = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ComboBoxLed = New System.Windows.Forms.ComboBox()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.GroupPozisyon.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Türü:"
        '
        'ComboTuru
        '
        Me.ComboTuru.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTuru.FormattingEnabled = True
        Me.ComboTuru.Items.AddRange(New Object() {"Flas Tipi", "Kapaklı", "Aplik"})
        Me.ComboTuru.Location = New System.Drawing.Point(59, 28)
        Me.ComboTuru.Name = "ComboTuru"
        Me.ComboTuru.Size = New System.Drawing.Size(89, 21)
        Me.ComboTuru.TabIndex = 1
        '
        'ComboArmaturGucu
        '
        Me.ComboArmaturGucu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboArmaturGucu.FormattingEnabled = True
        Me.ComboArmaturGucu.Items.AddRange(New Object() {"Flas Tipi", "Kapaklı", "Aplik"})
        Me.ComboArmaturGucu.Location = New System.Drawing.Point(59, 55)
        Me.ComboArmaturGucu.Name = "ComboArmaturGucu"
        Me.ComboArmaturGucu.Size = New System.Drawing.Size(159, 21)
        Me.ComboArmaturGucu.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Gücü:"
        '
        'ComboTesis
        '
        Me.ComboTesis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTesis.FormattingEnabled = True
        Me.ComboTesis.Items.AddRange(New Object() {"Işıklı Üçgenleme", "Işıklı Geodezik", "Güneş Enerjili", "Hibrit Enerji", "Rüzgar Enerjisi"})
        Me.ComboTesis.Location = New System.Drawing.Point(59, 82)
        Me.ComboTesis.Name = "ComboTesis"
        Me.ComboTesis.Size = New System.Drawing.Size(116, 21)
        Me.ComboTesis.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Tesis:"
        '
        'GroupPozisyon
        '
        Me.GroupPozisyon.Controls.Add(Me.PictureBox1)
        Me.GroupPozisyon.Controls.Add(Me.RadioRight)
        Me.GroupPozisyon.Controls.Add(Me.RadioBottom)
        Me.GroupPozisyon.Controls.Add(Me.RadioLeft)
        Me.GroupPozisyon.Controls.Add(Me.RadioTop)
        Me.GroupPozisyon.Location = New System.Drawing.Point(12, 146)
        Me.GroupPozisyon.Name = "GroupPozisyon"
        Me.GroupPozisyon.Size = New System.Drawing.Size(110, 86)
        Me.GroupPozisyon.TabIndex = 6
        Me.GroupPozisyon.TabStop = False
        Me.GroupPozisyon.Text = "Blok Konumu"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PictureBox1.Location = New System.Drawing.Point(47, 42)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(13, 12)
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'RadioRight
        '
        Me.RadioRight.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioRight.Location = New System.Drawing.Point(63, 37)
        Me.RadioRight.Name = "RadioRight"
        Me.RadioRight.Size = New System.Drawing.Size(22, 22)
        Me.RadioRight.TabIndex = 4
        Me.RadioRight.UseVisualStyleBackColor = True
        '
        'RadioBottom
        '
        Me.RadioBottom.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioBottom.Checked = True
        Me.RadioBottom.Location = New System.Drawing.Point(42, 57)
        Me.RadioBottom.Name = "RadioBottom"
        Me.RadioBottom.Size = New System.Drawing.Size(22, 22)
        Me.RadioBottom.TabIndex = 3
        Me.RadioBottom.TabStop = True
        Me.RadioBottom.UseVisualStyleBackColor = True
        '
        'RadioLeft
        '
        Me.RadioLeft.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioLeft.Location = New System.Drawing.Point(21, 37)
        Me.RadioLeft.Name = "RadioLeft"
        Me.RadioLeft.Size = New System.Drawing.Size(22, 22)
        Me.RadioLeft.TabIndex = 2
        Me.RadioLeft.UseVisualStyleBackColor = True
        '
        'RadioTop
        '
        Me.RadioTop.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioTop.Location = New System.Drawing.Point(42, 17)
        Me.RadioTop.Name = "RadioTop"
        Me.RadioTop.Size = New System.Drawing.Size(22, 22)
        Me.RadioTop.TabIndex = 0
        Me.RadioTop.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ComboBoxLed)
        Me.GroupBox2.Controls.Add(Me.ComboTuru)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.ComboTesis)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.ComboArmaturGucu)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(294, 128)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Özellikleri Düzenle:"
        '
        'ComboBoxLed
        '
        Me.ComboBoxLed.FormattingEnabled = True
        Me.ComboBoxLed.Items.AddRange(New Object() {"1.5/4", "4.5/5", "6.5/6", "8/7", "9.5/8", "11/9", "13/10", "16/11", "18/12", "20/13", "22/14", "23.5/15", "26/16", "30/17", "36/18", "42/19", "48/20", "55/21", "60/22", "65/23", "70/24"})
        Me.ComboBoxLed.Location = New System.Drawing.Point(224, 55)
        Me.ComboBoxLed.Name = "ComboBoxLed"
        Me.ComboBoxLed.Size = New System.Drawing.Size(64, 21)
        Me.ComboBoxLed.TabIndex = 6
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Image = Global.App.Symbols.ResourceAccessor.Image017()
        Me.ButtonCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCancel.Location = New System.Drawing.Point(236, 198)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(70, 27)
        Me.ButtonCancel.TabIndex = 8
        Me.ButtonCancel.Text = "Kapat"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonOK.Image = Global.App.Symbols.ResourceAccessor.Image002()
        Me.ButtonOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOK.Location = New System.Drawing.Point(141, 198)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(89, 27)
        Me.ButtonOK.TabIndex = 9
        Me.ButtonOK.Text = "Düzenle"
        Me.ButtonOK.UseVisualStyleBackColor = False
        '
        'ArmaturForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(313, 236)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupPozisyon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ArmaturForm"
        Me.Text = "Armatur Düzenle"
        Me.GroupPozisyon.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents ComboArmaturGucu As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupPozisyon As GroupBox
    Friend WithEvents RadioTop As RadioButton
    Friend WithEvents RadioRight As RadioButton
    Friend WithEvents RadioBottom As RadioButton
    Friend WithEvents RadioLeft As RadioButton
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents PictureBox1 As PictureBox
    Public WithEvents ButtonOK As Button
    Public WithEvents ComboTuru As ComboBox
    Public WithEvents ComboTesis As ComboBox
    Public WithEvents ComboBoxLed As ComboBox
End Class
End Namespace
