Imports Localization

Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormYeralti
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormYeralti))
        Me.GroupBoxiletken = New System.Windows.Forms.GroupBox()
        Me.ComboSebekeTuru = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboGerilim = New System.Windows.Forms.ComboBox()
        Me.ComboCinsi = New System.Windows.Forms.ComboBox()
        Me.LabelGerilim = New System.Windows.Forms.Label()
        Me.LabelCinsi = New System.Windows.Forms.Label()
        Me.ComboKabloTipi = New System.Windows.Forms.ComboBox()
        Me.GroupBoxKesit = New System.Windows.Forms.GroupBox()
        Me.ComboDevreAdedi = New System.Windows.Forms.ComboBox()
        Me.ComboKabloAdedi = New System.Windows.Forms.ComboBox()
        Me.ComboIletkenTertibi = New System.Windows.Forms.ComboBox()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBoxiletken.SuspendLayout()
        Me.GroupBoxKesit.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxiletken
        '
        Me.GroupBoxiletken.Controls.Add(Me.ComboSebekeTuru)
        Me.GroupBoxiletken.Controls.Add(Me.Label4)
        Me.GroupBoxiletken.Controls.Add(Me.ComboGerilim)
        Me.GroupBoxiletken.Controls.Add(Me.ComboCinsi)
        Me.GroupBoxiletken.Controls.Add(Me.LabelGerilim)
        Me.GroupBoxiletken.Controls.Add(Me.LabelCinsi)
        Me.GroupBoxiletken.Controls.Add(Me.ComboKabloTipi)
        Me.GroupBoxiletken.Font = New System.Drawing.Font(UiStrings.FontName, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GroupBoxiletken.Location = New System.Drawing.Point(12, 12)
        Me.GroupBoxiletken.Name = UiStrings.GroupBoxiletken_Name
        Me.GroupBoxiletken.Size = New System.Drawing.Size(502, 155)
        Me.GroupBoxiletken.TabIndex = 82
        Me.GroupBoxiletken.TabStop = False
        Me.GroupBoxiletken.Text = UiStrings.GroupBoxiletken_Text
        '
        'ComboSebekeTuru
        '
        Me.ComboSebekeTuru.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSebekeTuru.Font = New System.Drawing.Font(UiStrings.FontName, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboSebekeTuru.FormattingEnabled = True
        Me.ComboSebekeTuru.Items.AddRange(New Object() {UiStrings.Hng, UiStrings.AG3, UiStrings.MT, UiStrings.DirekBT, UiStrings.TL, UiStrings.AydinlatmaAg, UiStrings.PTT, UiStrings.Ekipman})
        Me.ComboSebekeTuru.Location = New System.Drawing.Point(60, 31)
        Me.ComboSebekeTuru.Name = UiStrings.ComboSebekeTuru_Name
        Me.ComboSebekeTuru.Size = New System.Drawing.Size(79, 21)
        Me.ComboSebekeTuru.TabIndex = 74
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font(UiStrings.FontName, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label4.Location = New System.Drawing.Point(11, 34)
        Me.Label4.Name = UiStrings.Label4_Name
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 73
        Me.Label4.Text = UiStrings.GerilimSinifi
        '
        'ComboGerilim
        '
        Me.ComboGerilim.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboGerilim.Font = New System.Drawing.Font(UiStrings.FontName, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboGerilim.FormattingEnabled = True
        Me.ComboGerilim.Items.AddRange(New Object() {UiStrings._36KV, UiStrings._15_4_KV, UiStrings._34_5_KV, UiStrings.Kombine_34_5_KV_36KV, UiStrings.Kombine_15_4kv_34_5OrOther})
        Me.ComboGerilim.Location = New System.Drawing.Point(60, 58)
        Me.ComboGerilim.Name = UiStrings.ComboGerilim_Name
        Me.ComboGerilim.Size = New System.Drawing.Size(116, 21)
        Me.ComboGerilim.TabIndex = 67
        '
        'ComboCinsi
        '
        Me.ComboCinsi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCinsi.Font = New System.Drawing.Font(UiStrings.FontName, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboCinsi.FormattingEnabled = True
        Me.ComboCinsi.Items.AddRange(New Object() {UiStrings.XLPE, UiStrings.PVC})
        Me.ComboCinsi.Location = New System.Drawing.Point(60, 85)
        Me.ComboCinsi.Name = UiStrings.ComboCinsi_Name
        Me.ComboCinsi.Size = New System.Drawing.Size(116, 21)
        Me.ComboCinsi.TabIndex = 56
        '
        'LabelGerilim
        '
        Me.LabelGerilim.AutoSize = True
        Me.LabelGerilim.Font = New System.Drawing.Font(UiStrings.FontName, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelGerilim.Location = New System.Drawing.Point(15, 58)
        Me.LabelGerilim.Name = UiStrings.LabelGerilim_Name
        Me.LabelGerilim.Size = New System.Drawing.Size(39, 13)
        Me.LabelGerilim.TabIndex = 66
        Me.LabelGerilim.Text = UiStrings.AnmaGerilimi
        '
        'LabelCinsi
        '
        Me.LabelCinsi.AutoSize = True
        Me.LabelCinsi.Font = New System.Drawing.Font(UiStrings.FontName, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelCinsi.Location = New System.Drawing.Point(6, 85)
        Me.LabelCinsi.Name = UiStrings.LabelCinsi_Name
        Me.LabelCinsi.Size = New System.Drawing.Size(48, 13)
        Me.LabelCinsi.TabIndex = 68
        Me.LabelCinsi.Text = UiStrings.YalTipiCinsi
        '
        'ComboKabloTipi
        '
        Me.ComboKabloTipi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboKabloTipi.Font = New System.Drawing.Font(UiStrings.FontName, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboKabloTipi.FormattingEnabled = True
        Me.ComboKabloTipi.Items.AddRange(New Object() {UiStrings._1, UiStrings._2, UiStrings._4, UiStrings._6, UiStrings._8, UiStrings._10, UiStrings._12, UiStrings._14, UiStrings._16, UiStrings._18, UiStrings._20, UiStrings._22, UiStrings._24, UiStrings._26, UiStrings._28, UiStrings._30, UiStrings._32, UiStrings._34, UiStrings._36, UiStrings.Fazla})
        Me.ComboKabloTipi.Location = New System.Drawing.Point(60, 112)
        Me.ComboKabloTipi.Name = UiStrings.ComboKabloTipi_Name
        Me.ComboKabloTipi.Size = New System.Drawing.Size(433, 21)
        Me.ComboKabloTipi.TabIndex = 72
        '
        'GroupBoxKesit
        '
        Me.GroupBoxKesit.Controls.Add(Me.ComboDevreAdedi)
        Me.GroupBoxKesit.Controls.Add(Me.ComboKabloAdedi)
        Me.GroupBoxKesit.Controls.Add(Me.ComboIletkenTertibi)
        Me.GroupBoxKesit.Location = New System.Drawing.Point(12, 173)
        Me.GroupBoxKesit.Name = UiStrings.GroupBoxKesit_Name
        Me.GroupBoxKesit.Size = New System.Drawing.Size(502, 47)
        Me.GroupBoxKesit.TabIndex = 83
        Me.GroupBoxKesit.TabStop = False
        Me.GroupBoxKesit.Text = UiStrings.GroupBoxKesit_Text
        '
        'ComboDevreAdedi
        '
        Me.ComboDevreAdedi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDevreAdedi.Font = New System.Drawing.Font(UiStrings.FontName, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboDevreAdedi.FormattingEnabled = True
        Me.ComboDevreAdedi.Items.AddRange(New Object() {UiStrings.EmptyText, UiStrings.DevreAdedi1, UiStrings.DevreAdedi2, UiStrings.DevreAdedi3, UiStrings.DevreAdedi4, UiStrings.DevreAdedi5, UiStrings.DevreAdedi6, UiStrings.DevreAdedi7, UiStrings.DevreAdedi8, UiStrings.DevreAdedi9, UiStrings.DevreAdedi10, UiStrings.DevreAdedi11, UiStrings.DevreAdedi12, UiStrings.DevreAdedi13})
        Me.ComboDevreAdedi.Location = New System.Drawing.Point(9, 16)
        Me.ComboDevreAdedi.Name = UiStrings.ComboDevreAdedi_Name
        Me.ComboDevreAdedi.Size = New System.Drawing.Size(46, 21)
        Me.ComboDevreAdedi.TabIndex = 73
        '
        'ComboKabloAdedi
        '
        Me.ComboKabloAdedi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboKabloAdedi.Font = New System.Drawing.Font(UiStrings.FontName, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboKabloAdedi.FormattingEnabled = True
        Me.ComboKabloAdedi.Items.AddRange(New Object() {UiStrings.EmptyText, UiStrings._1, UiStrings._2, UiStrings._4, UiStrings._6, UiStrings._8, UiStrings._10, UiStrings._12, UiStrings._14, UiStrings._16, UiStrings._18, UiStrings._20, UiStrings._22, UiStrings._24, UiStrings._26, UiStrings._28, UiStrings._30, UiStrings._32, UiStrings._34, UiStrings._36, UiStrings.Fazla})
        Me.ComboKabloAdedi.Location = New System.Drawing.Point(60, 16)
        Me.ComboKabloAdedi.Name = UiStrings.ComboKabloAdedi_Name
        Me.ComboKabloAdedi.Size = New System.Drawing.Size(46, 21)
        Me.ComboKabloAdedi.TabIndex = 69
        '
        'ComboIletkenTertibi
        '
        Me.ComboIletkenTertibi.BackColor = System.Drawing.Color.White
        Me.ComboIletkenTertibi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboIletkenTertibi.Font = New System.Drawing.Font(UiStrings.FontName, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboIletkenTertibi.ForeColor = System.Drawing.Color.Black
        Me.ComboIletkenTertibi.FormattingEnabled = True
        Me.ComboIletkenTertibi.Location = New System.Drawing.Point(110, 16)
        Me.ComboIletkenTertibi.Name = UiStrings.ComboIletkenTertibi_Name
        Me.ComboIletkenTertibi.Size = New System.Drawing.Size(383, 21)
        Me.ComboIletkenTertibi.TabIndex = 31
        '
        'ButtonOk
        '
        Me.ButtonOk.Image = CType(resources.GetObject(UiStrings.ButtonOk_Image), System.Drawing.Image)
        Me.ButtonOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOk.Location = New System.Drawing.Point(439, 226)
        Me.ButtonOk.Name = UiStrings.ButtonOk_Name
        Me.ButtonOk.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOk.TabIndex = 84
        Me.ButtonOk.Text = UiStrings.OK
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Image = CType(Global.App.Symbols.ResourceAccessor.Image016, System.Drawing.Image)
        Me.ButtonCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCancel.Location = New System.Drawing.Point(358, 226)
        Me.ButtonCancel.Name = UiStrings.ButtonCancel_Name
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 85
        Me.ButtonCancel.Text = UiStrings.Iptal
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.Location = New System.Drawing.Point(277, 226)
        Me.Button1.Name = UiStrings.Button1_Name
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 86
        Me.Button1.Text = UiStrings.GeriAl
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FormYeralti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(523, 260)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.GroupBoxKesit)
        Me.Controls.Add(Me.GroupBoxiletken)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = UiStrings.FormYeralti_Name
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = UiStrings.FormYeralti_Name
        Me.GroupBoxiletken.ResumeLayout(False)
        Me.GroupBoxiletken.PerformLayout()
        Me.GroupBoxKesit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxiletken As System.Windows.Forms.GroupBox
    Friend WithEvents ComboGerilim As System.Windows.Forms.ComboBox
    Friend WithEvents ComboCinsi As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGerilim As System.Windows.Forms.Label
    Friend WithEvents LabelCinsi As System.Windows.Forms.Label
    Friend WithEvents ComboKabloTipi As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxKesit As System.Windows.Forms.GroupBox
    Friend WithEvents ComboDevreAdedi As System.Windows.Forms.ComboBox
    Friend WithEvents ComboKabloAdedi As System.Windows.Forms.ComboBox
    Friend WithEvents ComboIletkenTertibi As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Public WithEvents ComboSebekeTuru As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
End Namespace
