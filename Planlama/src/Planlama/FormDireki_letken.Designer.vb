Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDireki_letken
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
        Me.ConductorGroup = New System.Windows.Forms.GroupBox()
        Me.ConductorLabel = New System.Windows.Forms.Label()
        Me.ConductorButton = New System.Windows.Forms.Button()
        Me.SpecGroup = New System.Windows.Forms.GroupBox()
        Me.ZoneCombo = New System.Windows.Forms.ComboBox()
        Me.PoleTypeCombo = New System.Windows.Forms.ComboBox()
        Me.HeightCombo = New System.Windows.Forms.ComboBox()
        Me.PoleKindCombo = New System.Windows.Forms.ComboBox()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.SecondaryButton = New System.Windows.Forms.Button()
        Me.IceLoadRegionCombo = New System.Windows.Forms.ComboBox()
        Me.ZoneGroup = New System.Windows.Forms.GroupBox()
        Me.ZoneLabel = New System.Windows.Forms.Label()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.ConductorGroup.SuspendLayout()
        Me.SpecGroup.SuspendLayout()
        Me.ZoneGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'ConductorGroup
        '
        Me.ConductorGroup.Controls.Add(Me.ConductorLabel)
        Me.ConductorGroup.Controls.Add(Me.ConductorButton)
        Me.ConductorGroup.Location = New System.Drawing.Point(12, 130)
        Me.ConductorGroup.Name = Localization.UiStrings.tu
        Me.ConductorGroup.Size = New System.Drawing.Size(335, 229)
        Me.ConductorGroup.TabIndex = 4
        Me.ConductorGroup.TabStop = False
        Me.ConductorGroup.Text = Localization.UiStrings.aRV
        '
        'ConductorLabel
        '
        Me.ConductorLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ConductorLabel.Font = New System.Drawing.Font(Localization.UiStrings.ps, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ConductorLabel.Location = New System.Drawing.Point(6, 22)
        Me.ConductorLabel.Name = Localization.UiStrings.aRv
        Me.ConductorLabel.Size = New System.Drawing.Size(296, 22)
        Me.ConductorLabel.TabIndex = 8
        '
        'ConductorButton
        '
        Me.ConductorButton.BackColor = System.Drawing.Color.White
        Me.ConductorButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ConductorButton.Location = New System.Drawing.Point(308, 20)
        Me.ConductorButton.Name = Localization.UiStrings.aRW
        Me.ConductorButton.Size = New System.Drawing.Size(21, 23)
        Me.ConductorButton.TabIndex = 7
        Me.ConductorButton.Text = Localization.UiStrings.amX
        Me.ConductorButton.UseVisualStyleBackColor = False
        '
        'SpecGroup
        '
        Me.SpecGroup.Controls.Add(Me.ZoneCombo)
        Me.SpecGroup.Controls.Add(Me.PoleTypeCombo)
        Me.SpecGroup.Controls.Add(Me.HeightCombo)
        Me.SpecGroup.Controls.Add(Me.PoleKindCombo)
        Me.SpecGroup.Location = New System.Drawing.Point(12, 72)
        Me.SpecGroup.Name = Localization.UiStrings.ok
        Me.SpecGroup.Size = New System.Drawing.Size(335, 52)
        Me.SpecGroup.TabIndex = 5
        Me.SpecGroup.TabStop = False
        Me.SpecGroup.Text = Localization.UiStrings.aRw
        '
        'ZoneCombo
        '
        Me.ZoneCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ZoneCombo.Font = New System.Drawing.Font(Localization.UiStrings.ps, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ZoneCombo.FormattingEnabled = True
        Me.ZoneCombo.Items.AddRange(New Object() {Localization.UiStrings.oD, Localization.UiStrings.od, Localization.UiStrings.oE, Localization.UiStrings.oe, Localization.UiStrings.oF})
        Me.ZoneCombo.Location = New System.Drawing.Point(204, 19)
        Me.ZoneCombo.Name = Localization.UiStrings.aRX
        Me.ZoneCombo.Size = New System.Drawing.Size(125, 21)
        Me.ZoneCombo.TabIndex = 53
        '
        'PoleTypeCombo
        '
        Me.PoleTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PoleTypeCombo.Font = New System.Drawing.Font(Localization.UiStrings.ps, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PoleTypeCombo.FormattingEnabled = True
        Me.PoleTypeCombo.Location = New System.Drawing.Point(65, 19)
        Me.PoleTypeCombo.Name = Localization.UiStrings.RK
        Me.PoleTypeCombo.Size = New System.Drawing.Size(67, 21)
        Me.PoleTypeCombo.TabIndex = 50
        '
        'HeightCombo
        '
        Me.HeightCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HeightCombo.DropDownWidth = 200
        Me.HeightCombo.Font = New System.Drawing.Font(Localization.UiStrings.ps, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.HeightCombo.FormattingEnabled = True
        Me.HeightCombo.Location = New System.Drawing.Point(138, 19)
        Me.HeightCombo.Name = Localization.UiStrings.Rk
        Me.HeightCombo.Size = New System.Drawing.Size(60, 21)
        Me.HeightCombo.TabIndex = 51
        '
        'PoleKindCombo
        '
        Me.PoleKindCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PoleKindCombo.Font = New System.Drawing.Font(Localization.UiStrings.ps, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PoleKindCombo.FormattingEnabled = True
        Me.PoleKindCombo.Items.AddRange(New Object() {Localization.UiStrings.gI, Localization.UiStrings.gi, Localization.UiStrings.gJ, Localization.UiStrings.er})
        Me.PoleKindCombo.Location = New System.Drawing.Point(9, 19)
        Me.PoleKindCombo.Name = Localization.UiStrings.tR
        Me.PoleKindCombo.Size = New System.Drawing.Size(51, 21)
        Me.PoleKindCombo.TabIndex = 52
        '
        'AddButton
        '
        Me.AddButton.Image = CType(Global.App.Symbols.ResourceAccessor.Image002, System.Drawing.Image)
        Me.AddButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AddButton.Location = New System.Drawing.Point(276, 365)
        Me.AddButton.Name = Localization.UiStrings.aRx
        Me.AddButton.Size = New System.Drawing.Size(71, 33)
        Me.AddButton.TabIndex = 6
        Me.AddButton.Text = Localization.UiStrings.mN
        Me.AddButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'SecondaryButton
        '
        Me.SecondaryButton.Image = CType(Global.App.Symbols.ResourceAccessor.Image017, System.Drawing.Image)
        Me.SecondaryButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SecondaryButton.Location = New System.Drawing.Point(199, 365)
        Me.SecondaryButton.Name = Localization.UiStrings.aRY
        Me.SecondaryButton.Size = New System.Drawing.Size(71, 33)
        Me.SecondaryButton.TabIndex = 7
        Me.SecondaryButton.Text = Localization.UiStrings.oS
        Me.SecondaryButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.SecondaryButton.UseVisualStyleBackColor = True
        '
        'IceLoadRegionCombo
        '
        Me.IceLoadRegionCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.IceLoadRegionCombo.Font = New System.Drawing.Font(Localization.UiStrings.ps, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.IceLoadRegionCombo.FormattingEnabled = True
        Me.IceLoadRegionCombo.Items.AddRange(New Object() {Localization.UiStrings.FE, Localization.UiStrings.HU, Localization.UiStrings.Hu, Localization.UiStrings.HV, Localization.UiStrings.Hv})
        Me.IceLoadRegionCombo.Location = New System.Drawing.Point(49, 24)
        Me.IceLoadRegionCombo.Name = Localization.UiStrings.St
        Me.IceLoadRegionCombo.Size = New System.Drawing.Size(65, 21)
        Me.IceLoadRegionCombo.TabIndex = 10
        '
        'ZoneGroup
        '
        Me.ZoneGroup.Controls.Add(Me.ZoneLabel)
        Me.ZoneGroup.Controls.Add(Me.IceLoadRegionCombo)
        Me.ZoneGroup.Location = New System.Drawing.Point(12, 5)
        Me.ZoneGroup.Name = Localization.UiStrings.aRy
        Me.ZoneGroup.Size = New System.Drawing.Size(157, 61)
        Me.ZoneGroup.TabIndex = 9
        Me.ZoneGroup.TabStop = False
        Me.ZoneGroup.Text = Localization.UiStrings.qY
        '
        'ZoneLabel
        '
        Me.ZoneLabel.AutoSize = True
        Me.ZoneLabel.Location = New System.Drawing.Point(6, 27)
        Me.ZoneLabel.Name = Localization.UiStrings.Oy
        Me.ZoneLabel.Size = New System.Drawing.Size(37, 13)
        Me.ZoneLabel.TabIndex = 11
        Me.ZoneLabel.Text = Localization.UiStrings.aRZ
        '
        'ResetButton
        '
        Me.ResetButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ResetButton.Location = New System.Drawing.Point(12, 364)
        Me.ResetButton.Name = Localization.UiStrings.pq
        Me.ResetButton.Size = New System.Drawing.Size(71, 33)
        Me.ResetButton.TabIndex = 10
        Me.ResetButton.Text = Localization.UiStrings.aRz
        Me.ResetButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'FormDireki_letken
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(358, 409)
        Me.Controls.Add(Me.ResetButton)
        Me.Controls.Add(Me.ZoneGroup)
        Me.Controls.Add(Me.SecondaryButton)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.SpecGroup)
        Me.Controls.Add(Me.ConductorGroup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = Localization.UiStrings.arA
        Me.Text = Localization.UiStrings.ara
        Me.ConductorGroup.ResumeLayout(False)
        Me.SpecGroup.ResumeLayout(False)
        Me.ZoneGroup.ResumeLayout(False)
        Me.ZoneGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ConductorGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ConductorLabel As System.Windows.Forms.Label
    Friend WithEvents ConductorButton As System.Windows.Forms.Button
    Friend WithEvents SpecGroup As System.Windows.Forms.GroupBox
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents SecondaryButton As System.Windows.Forms.Button
    Friend WithEvents PoleTypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents HeightCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PoleKindCombo As System.Windows.Forms.ComboBox
    Friend WithEvents IceLoadRegionCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ZoneGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ZoneLabel As System.Windows.Forms.Label
    Friend WithEvents ZoneCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ResetButton As System.Windows.Forms.Button
End Class
End Namespace
