<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MainForm
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DosyaMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.YeniMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AcMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.KaydetMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FarkliKaydetMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CikisMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainTab = New System.Windows.Forms.TabControl()
        Me.CizimPage = New System.Windows.Forms.TabPage()
        Me.CizimToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ZoomExtentsButton = New System.Windows.Forms.ToolStripButton()
        Me.DuzenPage = New System.Windows.Forms.TabPage()
        Me.DuzenToolStrip = New System.Windows.Forms.ToolStrip()
        Me.停靠管理面板 = New WeifenLuo.WinFormsUI.Docking.DockPanel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.KoordinatLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.MainTab.SuspendLayout()
        Me.CizimPage.SuspendLayout()
        Me.CizimToolStrip.SuspendLayout()
        Me.DuzenPage.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DosyaMenu})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1024, 24)
        '
        'DosyaMenu
        '
        Me.DosyaMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.YeniMenu, Me.AcMenu, Me.KaydetMenu, Me.FarkliKaydetMenu, Me.CikisMenu})
        Me.DosyaMenu.Name = "DosyaMenu"
        Me.DosyaMenu.Text = "&Dosya"
        '
        'YeniMenu
        '
        Me.YeniMenu.Name = "YeniMenu"
        Me.YeniMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.YeniMenu.Text = "&Yeni"
        '
        'AcMenu
        '
        Me.AcMenu.Name = "AcMenu"
        Me.AcMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.AcMenu.Text = "&Aç..."
        '
        'KaydetMenu
        '
        Me.KaydetMenu.Name = "KaydetMenu"
        Me.KaydetMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.KaydetMenu.Text = "&Kaydet"
        '
        'FarkliKaydetMenu
        '
        Me.FarkliKaydetMenu.Name = "FarkliKaydetMenu"
        Me.FarkliKaydetMenu.Text = "&Farklı Kaydet..."
        '
        'CikisMenu
        '
        Me.CikisMenu.Name = "CikisMenu"
        Me.CikisMenu.Text = "Çı&kış"
        '
        'MainTab
        '
        Me.MainTab.Controls.Add(Me.CizimPage)
        Me.MainTab.Controls.Add(Me.DuzenPage)
        Me.MainTab.Dock = System.Windows.Forms.DockStyle.Top
        Me.MainTab.Location = New System.Drawing.Point(0, 24)
        Me.MainTab.Name = "MainTab"
        Me.MainTab.SelectedIndex = 0
        Me.MainTab.Size = New System.Drawing.Size(1024, 182)
        '
        'CizimPage
        '
        Me.CizimPage.Controls.Add(Me.CizimToolStrip)
        Me.CizimPage.Name = "CizimPage"
        Me.CizimPage.Text = "Çizim"
        Me.CizimPage.UseVisualStyleBackColor = True
        '
        'CizimToolStrip
        '
        Me.CizimToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomExtentsButton})
        Me.CizimToolStrip.Name = "CizimToolStrip"
        '
        'ZoomExtentsButton
        '
        Me.ZoomExtentsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ZoomExtentsButton.Name = "ZoomExtentsButton"
        Me.ZoomExtentsButton.Text = "Tümünü Göster"
        '
        'DuzenPage
        '
        Me.DuzenPage.Controls.Add(Me.DuzenToolStrip)
        Me.DuzenPage.Name = "DuzenPage"
        Me.DuzenPage.Text = "Düzen"
        Me.DuzenPage.UseVisualStyleBackColor = True
        '
        'DuzenToolStrip
        '
        Me.DuzenToolStrip.Name = "DuzenToolStrip"
        '
        '停靠管理面板
        '
        Me.停靠管理面板.Dock = System.Windows.Forms.DockStyle.Fill
        Me.停靠管理面板.DocumentStyle = WeifenLuo.WinFormsUI.Docking.DocumentStyle.DockingWindow
        Me.停靠管理面板.Name = "停靠管理面板"
        Me.停靠管理面板.Theme = New DockPanelPlainTheme.PlainTheme()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KoordinatLabel, Me.ProgressBar1})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Size = New System.Drawing.Size(1024, 22)
        '
        'KoordinatLabel
        '
        Me.KoordinatLabel.Name = "KoordinatLabel"
        Me.KoordinatLabel.Size = New System.Drawing.Size(200, 17)
        Me.KoordinatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(200, 16)
        Me.ProgressBar1.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Tüm dosyalar|*.*"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "Tüm dosyalar|*.*"
        '
        'MainForm
        '
        Me.ClientSize = New System.Drawing.Size(1024, 720)
        Me.Controls.Add(Me.停靠管理面板)
        Me.Controls.Add(Me.MainTab)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = False
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainForm"
        Me.Text = "TalnoDex"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.MainTab.ResumeLayout(False)
        Me.CizimPage.ResumeLayout(False)
        Me.CizimPage.PerformLayout()
        Me.CizimToolStrip.ResumeLayout(False)
        Me.CizimToolStrip.PerformLayout()
        Me.DuzenPage.ResumeLayout(False)
        Me.DuzenPage.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents DosyaMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents YeniMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AcMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KaydetMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FarkliKaydetMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CikisMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainTab As System.Windows.Forms.TabControl
    Friend WithEvents CizimPage As System.Windows.Forms.TabPage
    Friend WithEvents CizimToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ZoomExtentsButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DuzenPage As System.Windows.Forms.TabPage
    Friend WithEvents DuzenToolStrip As System.Windows.Forms.ToolStrip
    Public WithEvents 停靠管理面板 As WeifenLuo.WinFormsUI.Docking.DockPanel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents KoordinatLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
End Class
