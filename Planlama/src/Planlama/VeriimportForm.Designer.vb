Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VeriimportForm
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
        Me.ComboProjection = New System.Windows.Forms.ComboBox()
        Me.TextBoxEpsgCodes = New System.Windows.Forms.TextBox()
        Me.ButtonAcSakla = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Labelepsg = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboProjection
        '
        Me.ComboProjection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboProjection.Font = New System.Drawing.Font(Global.Localization.UiStrings.sans, 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboProjection.FormattingEnabled = True
        Me.ComboProjection.Items.AddRange(New Object() {Global.Localization.UiStrings.geographic_coordinates, Global.Localization.UiStrings.utm_zones, Global.Localization.UiStrings.itm, Global.Localization.UiStrings.irtm})
        Me.ComboProjection.Location = New System.Drawing.Point(87, 41)
        Me.ComboProjection.Name = Global.Localization.UiStrings.combobocprojection
        Me.ComboProjection.Size = New System.Drawing.Size(173, 23)
        Me.ComboProjection.TabIndex = 0
        '
        'TextBoxEpsgCodes
        '
        Me.TextBoxEpsgCodes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TextBoxEpsgCodes.Font = New System.Drawing.Font(Global.Localization.UiStrings.sans, 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBoxEpsgCodes.Location = New System.Drawing.Point(6, 134)
        Me.TextBoxEpsgCodes.Multiline = True
        Me.TextBoxEpsgCodes.Name = Global.Localization.UiStrings.txtbox
        Me.TextBoxEpsgCodes.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.TextBoxEpsgCodes.Size = New System.Drawing.Size(339, 56)
        Me.TextBoxEpsgCodes.TabIndex = 14
        '
        'ButtonAcSakla
        '
        Me.ButtonAcSakla.Enabled = False
        Me.ButtonAcSakla.Image = Global.App.Symbols.ResourceAccessor.Image033
        Me.ButtonAcSakla.Location = New System.Drawing.Point(262, 196)
        Me.ButtonAcSakla.Name = Global.Localization.UiStrings.btnacsakla
        Me.ButtonAcSakla.Size = New System.Drawing.Size(83, 40)
        Me.ButtonAcSakla.TabIndex = 4
        Me.ButtonAcSakla.Text = Global.Localization.UiStrings.btnacsaklatext
        Me.ButtonAcSakla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonAcSakla.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Image = Global.App.Symbols.ResourceAccessor.Image017
        Me.ButtonCancel.Location = New System.Drawing.Point(158, 151)
        Me.ButtonCancel.Name = Global.Localization.UiStrings.btncancel
        Me.ButtonCancel.Size = New System.Drawing.Size(83, 31)
        Me.ButtonCancel.TabIndex = 15
        Me.ButtonCancel.Text = Global.Localization.UiStrings.cancel
        Me.ButtonCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 44)
        Me.Label1.Name = Global.Localization.UiStrings.lbl
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = Global.Localization.UiStrings.projection
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Labelepsg)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ComboProjection)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox1.Name = Global.Localization.UiStrings.grp
        Me.GroupBox1.Size = New System.Drawing.Size(339, 116)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = Global.Localization.UiStrings.ssdef
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 80)
        Me.Label2.Name = Global.Localization.UiStrings.lbl2
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = Global.Localization.UiStrings.epsg
        '
        'Labelepsg
        '
        Me.Labelepsg.BackColor = System.Drawing.Color.White
        Me.Labelepsg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Labelepsg.Font = New System.Drawing.Font(Global.Localization.UiStrings.sans, 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Labelepsg.Location = New System.Drawing.Point(87, 80)
        Me.Labelepsg.Name = Global.Localization.UiStrings.lbl3
        Me.Labelepsg.Size = New System.Drawing.Size(73, 19)
        Me.Labelepsg.TabIndex = 18
        Me.Labelepsg.Text = Global.Localization.UiStrings.label0
        '
        'VeriimportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(357, 248)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TextBoxEpsgCodes)
        Me.Controls.Add(Me.ButtonAcSakla)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = Global.Localization.UiStrings.frm
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = Global.Localization.UiStrings.inputepsg
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ComboProjection As System.Windows.Forms.ComboBox
    Public WithEvents ButtonAcSakla As System.Windows.Forms.Button
    Friend WithEvents TextBoxEpsgCodes As System.Windows.Forms.TextBox
    Public WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Labelepsg As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
End Namespace
