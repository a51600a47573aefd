Namespace galneza
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PoleVoltageForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PoleVoltageForm))
        Me.TopLabel = New System.Windows.Forms.Label()
        Me.ButtonNumaralandirma = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ButtonGerilim = New System.Windows.Forms.Button()
        Me.VoltageExcelButton = New System.Windows.Forms.Button()
        Me.PoleTree = New System.Windows.Forms.TreeView()
        Me.NumberGroup = New System.Windows.Forms.GroupBox()
        Me.LockedNumberCheck = New System.Windows.Forms.CheckBox()
        Me.ExistingNumberCheck = New System.Windows.Forms.CheckBox()
        Me.TrLowVoltageExitCheck = New System.Windows.Forms.CheckBox()
        Me.EarthingButton = New System.Windows.Forms.Button()
        Me.BulkLightingButton = New System.Windows.Forms.Button()
        Me.ArmGroup = New System.Windows.Forms.GroupBox()
        Me.DiversityPercentLabel = New System.Windows.Forms.Label()
        Me.FacilityCombo = New System.Windows.Forms.ComboBox()
        Me.DirectAttachCheck = New System.Windows.Forms.CheckBox()
        Me.PhaseLabel = New System.Windows.Forms.Label()
        Me.TypeLabel = New System.Windows.Forms.Label()
        Me.ArmatureCombo = New System.Windows.Forms.ComboBox()
        Me.SystemTypeCombo = New System.Windows.Forms.ComboBox()
        Me.DiversityGroup = New System.Windows.Forms.GroupBox()
        Me.DiversityTextBox = New System.Windows.Forms.TextBox()
        Me.DiversityLabel = New System.Windows.Forms.Label()
        Me.NumberGroup.SuspendLayout()
        Me.ArmGroup.SuspendLayout()
        Me.DiversityGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopLabel
        '
        Me.TopLabel.AutoSize = True
        Me.TopLabel.Location = New System.Drawing.Point(9, 9)
        Me.TopLabel.Name = "TopLabel"
        Me.TopLabel.Size = New System.Drawing.Size(77, 13)
        Me.TopLabel.TabIndex = 1
        Me.TopLabel.Text = "Hedef Iletken"
        '
        'ButtonNumaralandirma
        '
        Me.ButtonNumaralandirma.Enabled = False
        Me.ButtonNumaralandirma.Location = New System.Drawing.Point(547, 282)
        Me.ButtonNumaralandirma.Name = "ButtonNumaralandirma"
        Me.ButtonNumaralandirma.Size = New System.Drawing.Size(119, 37)
        Me.ButtonNumaralandirma.TabIndex = 2
        Me.ButtonNumaralandirma.Text = "Direk Numaralandırma"
        Me.ButtonNumaralandirma.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.CancelButton.Location = New System.Drawing.Point(6, 282)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(70, 37)
        Me.CancelButton.TabIndex = 3
        Me.CancelButton.Text = "Close"
        Me.CancelButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'ButtonGerilim
        '
        Me.ButtonGerilim.Enabled = False
        Me.ButtonGerilim.Image = CType(resources.GetObject("ButtonGerilim.Image"), System.Drawing.Image)
        Me.ButtonGerilim.Location = New System.Drawing.Point(414, 282)
        Me.ButtonGerilim.Name = "ButtonGerilim"
        Me.ButtonGerilim.Size = New System.Drawing.Size(119, 37)
        Me.ButtonGerilim.TabIndex = 4
        Me.ButtonGerilim.Text = "Gerilim Düşümü"
        Me.ButtonGerilim.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonGerilim.UseVisualStyleBackColor = True
        '
        'VoltageExcelButton
        '
        Me.VoltageExcelButton.Enabled = False
        Me.VoltageExcelButton.Image = CType(resources.GetObject("ButtonGerilimExcel.Image"), System.Drawing.Image)
        Me.VoltageExcelButton.Location = New System.Drawing.Point(79, 282)
        Me.VoltageExcelButton.Name = "VoltageExcelButton"
        Me.VoltageExcelButton.Size = New System.Drawing.Size(82, 37)
        Me.VoltageExcelButton.TabIndex = 5
        Me.VoltageExcelButton.Text = "Excel"
        Me.VoltageExcelButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.VoltageExcelButton.UseVisualStyleBackColor = True
        Me.VoltageExcelButton.Visible = False
        '
        'PoleTree
        '
        Me.PoleTree.Location = New System.Drawing.Point(6, 34)
        Me.PoleTree.Name = "PoleTree"
        Me.PoleTree.Size = New System.Drawing.Size(295, 140)
        Me.PoleTree.TabIndex = 6
        '
        'NumberGroup
        '
        Me.NumberGroup.Controls.Add(Me.LockedNumberCheck)
        Me.NumberGroup.Controls.Add(Me.ExistingNumberCheck)
        Me.NumberGroup.Location = New System.Drawing.Point(322, 102)
        Me.NumberGroup.Name = "NumberGroup"
        Me.NumberGroup.Size = New System.Drawing.Size(295, 72)
        Me.NumberGroup.TabIndex = 8
        Me.NumberGroup.TabStop = False
        Me.NumberGroup.Text = "Numara https://contact.example"
        Me.NumberGroup.Visible = False
        '
        'LockedNumberCheck
        '
        Me.LockedNumberCheck.AutoSize = True
        Me.LockedNumberCheck.Location = New System.Drawing.Point(6, 41)
        Me.LockedNumberCheck.Name = "LockedNumberCheck"
        Me.LockedNumberCheck.Size = New System.Drawing.Size(165, 17)
        Me.LockedNumberCheck.TabIndex = 1
        Me.LockedNumberCheck.Text = "Kilitli Etiketleri koruyarak yap"
        Me.LockedNumberCheck.UseVisualStyleBackColor = True
        '
        'ExistingNumberCheck
        '
        Me.ExistingNumberCheck.AutoSize = True
        Me.ExistingNumberCheck.Checked = True
        Me.ExistingNumberCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ExistingNumberCheck.Location = New System.Drawing.Point(6, 19)
        Me.ExistingNumberCheck.Name = "ExistingNumberCheck"
        Me.ExistingNumberCheck.Size = New System.Drawing.Size(166, 17)
        Me.ExistingNumberCheck.TabIndex = 0
        Me.ExistingNumberCheck.Text = "Mevcut Direk Mahallini Değiştir"
        Me.ExistingNumberCheck.UseVisualStyleBackColor = True
        '
        'TrLowVoltageExitCheck
        '
        Me.TrLowVoltageExitCheck.AutoSize = True
        Me.TrLowVoltageExitCheck.Location = New System.Drawing.Point(16, 19)
        Me.TrLowVoltageExitCheck.Name = "TrLowVoltageExitCheck"
        Me.TrLowVoltageExitCheck.Size = New System.Drawing.Size(177, 17)
        Me.TrLowVoltageExitCheck.TabIndex = 1
        Me.TrLowVoltageExitCheck.Text = "Trafo Cıkısından başlat (TR-AG)"
        Me.TrLowVoltageExitCheck.UseVisualStyleBackColor = True
        '
        'EarthingButton
        '
        Me.EarthingButton.Location = New System.Drawing.Point(289, 280)
        Me.EarthingButton.Name = "EarthingButton"
        Me.EarthingButton.Size = New System.Drawing.Size(119, 39)
        Me.EarthingButton.TabIndex = 9
        Me.EarthingButton.Text = "Hat Sonu TM/Anahtar"
        Me.EarthingButton.UseVisualStyleBackColor = True
        Me.EarthingButton.Visible = False
        '
        'BulkLightingButton
        '
        Me.BulkLightingButton.Location = New System.Drawing.Point(167, 280)
        Me.BulkLightingButton.Name = "BulkLightingButton"
        Me.BulkLightingButton.Size = New System.Drawing.Size(119, 39)
        Me.BulkLightingButton.TabIndex = 10
        Me.BulkLightingButton.Text = "YG AYD"
        Me.BulkLightingButton.UseVisualStyleBackColor = True
        Me.BulkLightingButton.Visible = False
        '
        'ArmGroup
        '
        Me.ArmGroup.Controls.Add(Me.DiversityPercentLabel)
        Me.ArmGroup.Controls.Add(Me.FacilityCombo)
        Me.ArmGroup.Controls.Add(Me.DirectAttachCheck)
        Me.ArmGroup.Controls.Add(Me.PhaseLabel)
        Me.ArmGroup.Controls.Add(Me.TypeLabel)
        Me.ArmGroup.Controls.Add(Me.ArmatureCombo)
        Me.ArmGroup.Controls.Add(Me.SystemTypeCombo)
        Me.ArmGroup.Location = New System.Drawing.Point(634, 30)
        Me.ArmGroup.Name = "ArmGroup"
        Me.ArmGroup.Size = New System.Drawing.Size(295, 120)
        Me.ArmGroup.TabIndex = 11
        Me.ArmGroup.TabStop = False
        Me.ArmGroup.Text = "ARMATUR"
        '
        'DiversityPercentLabel
        '
        Me.DiversityPercentLabel.AutoSize = True
        Me.DiversityPercentLabel.Location = New System.Drawing.Point(11, 76)
        Me.DiversityPercentLabel.Name = "DiversityPercentLabel"
        Me.DiversityPercentLabel.Size = New System.Drawing.Size(75, 13)
        Me.DiversityPercentLabel.TabIndex = 6
        Me.DiversityPercentLabel.Text = "Armatur Gücü"
        '
        'FacilityCombo
        '
        Me.FacilityCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FacilityCombo.FormattingEnabled = True
        Me.FacilityCombo.Items.AddRange(New Object() {"40A+0kVar", "25A+0kVar", "", "", ""})
        Me.FacilityCombo.Location = New System.Drawing.Point(92, 73)
        Me.FacilityCombo.Name = "FacilityCombo"
        Me.FacilityCombo.Size = New System.Drawing.Size(148, 21)
        Me.FacilityCombo.TabIndex = 5
        '
        'DirectAttachCheck
        '
        Me.DirectAttachCheck.AutoSize = True
        Me.DirectAttachCheck.Location = New System.Drawing.Point(92, 100)
        Me.DirectAttachCheck.Name = "DirectAttachCheck"
        Me.DirectAttachCheck.Size = New System.Drawing.Size(127, 17)
        Me.DirectAttachCheck.TabIndex = 4
        Me.DirectAttachCheck.Text = "Direk Atlama İzinleri"
        Me.DirectAttachCheck.UseVisualStyleBackColor = True
        '
        'PhaseLabel
        '
        Me.PhaseLabel.AutoSize = True
        Me.PhaseLabel.Location = New System.Drawing.Point(50, 49)
        Me.PhaseLabel.Name = "PhaseLabel"
        Me.PhaseLabel.Size = New System.Drawing.Size(36, 13)
        Me.PhaseLabel.TabIndex = 3
        Me.PhaseLabel.Text = "Modüle"
        '
        'TypeLabel
        '
        Me.TypeLabel.AutoSize = True
        Me.TypeLabel.Location = New System.Drawing.Point(20, 22)
        Me.TypeLabel.Name = "TypeLabel"
        Me.TypeLabel.Size = New System.Drawing.Size(66, 13)
        Me.TypeLabel.TabIndex = 2
        Me.TypeLabel.Text = ""
        '
        'ArmatureCombo
        '
        Me.ArmatureCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ArmatureCombo.FormattingEnabled = True
        Me.ArmatureCombo.Items.AddRange(New Object() {"Herbiri", "Triplex", "Dublex"})
        Me.ArmatureCombo.Location = New System.Drawing.Point(92, 46)
        Me.ArmatureCombo.Name = "ArmatureCombo"
        Me.ArmatureCombo.Size = New System.Drawing.Size(148, 21)
        Me.ArmatureCombo.TabIndex = 1
        '
        'SystemTypeCombo
        '
        Me.SystemTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SystemTypeCombo.FormattingEnabled = True
        Me.SystemTypeCombo.Items.AddRange(New Object() {"Herbiri", "Triplex", "Dublex"})
        Me.SystemTypeCombo.Location = New System.Drawing.Point(92, 19)
        Me.SystemTypeCombo.Name = "SystemTypeCombo"
        Me.SystemTypeCombo.Size = New System.Drawing.Size(148, 21)
        Me.SystemTypeCombo.TabIndex = 0
        '
        'DiversityGroup
        '
        Me.DiversityGroup.Controls.Add(Me.DiversityTextBox)
        Me.DiversityGroup.Controls.Add(Me.DiversityLabel)
        Me.DiversityGroup.Controls.Add(Me.TrLowVoltageExitCheck)
        Me.DiversityGroup.Location = New System.Drawing.Point(322, 20)
        Me.DiversityGroup.Name = "DiversityGroup"
        Me.DiversityGroup.Size = New System.Drawing.Size(295, 76)
        Me.DiversityGroup.TabIndex = 12
        Me.DiversityGroup.TabStop = False
        Me.DiversityGroup.Text = "Gerilim Düşümü ve Sayaç Dağılımı"
        '
        'DiversityTextBox
        '
        Me.DiversityTextBox.Enabled = False
        Me.DiversityTextBox.Location = New System.Drawing.Point(131, 39)
        Me.DiversityTextBox.Name = "DiversityTextBox"
        Me.DiversityTextBox.Size = New System.Drawing.Size(60, 20)
        Me.DiversityTextBox.TabIndex = 4
        '
        'DiversityLabel
        '
        Me.DiversityLabel.AutoSize = True
        Me.DiversityLabel.Location = New System.Drawing.Point(19, 42)
        Me.DiversityLabel.Name = "DiversityLabel"
        Me.DiversityLabel.Size = New System.Drawing.Size(106, 13)
        Me.DiversityLabel.TabIndex = 3
        Me.DiversityLabel.Text = "Tesisin Getirdiği Sayaç"
        '
        'PoleVoltageForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(958, 341)
        Me.Controls.Add(Me.DiversityGroup)
        Me.Controls.Add(Me.ArmGroup)
        Me.Controls.Add(Me.PoleTree)
        Me.Controls.Add(Me.NumberGroup)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.ButtonNumaralandirma)
        Me.Controls.Add(Me.TopLabel)
        Me.Controls.Add(Me.VoltageExcelButton)
        Me.Controls.Add(Me.ButtonGerilim)
        Me.Controls.Add(Me.EarthingButton)
        Me.Controls.Add(Me.BulkLightingButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "PoleVoltageForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LV"
        Me.NumberGroup.ResumeLayout(False)
        Me.NumberGroup.PerformLayout()
        Me.ArmGroup.ResumeLayout(False)
        Me.ArmGroup.PerformLayout()
        Me.DiversityGroup.ResumeLayout(False)
        Me.DiversityGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TopLabel As System.Windows.Forms.Label
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Public WithEvents ButtonNumaralandirma As System.Windows.Forms.Button
    Public WithEvents ButtonGerilim As System.Windows.Forms.Button
    Friend WithEvents VoltageExcelButton As System.Windows.Forms.Button
    Friend WithEvents PoleTree As TreeView
    Friend WithEvents NumberGroup As GroupBox
    Friend WithEvents ExistingNumberCheck As CheckBox
    Friend WithEvents TrLowVoltageExitCheck As CheckBox
    Friend WithEvents EarthingButton As Button
    Friend WithEvents BulkLightingButton As Button
    Friend WithEvents ArmGroup As GroupBox
    Friend WithEvents ArmatureCombo As ComboBox
    Friend WithEvents SystemTypeCombo As ComboBox
    Friend WithEvents DirectAttachCheck As CheckBox
    Friend WithEvents PhaseLabel As Label
    Friend WithEvents TypeLabel As Label
    Friend WithEvents LockedNumberCheck As CheckBox
    Friend WithEvents DiversityGroup As GroupBox
    Friend WithEvents DiversityLabel As Label
    Friend WithEvents DiversityTextBox As TextBox
    Friend WithEvents DiversityPercentLabel As Label
    Friend WithEvents FacilityCombo As ComboBox
End Class
End Namespace
