Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlanlamaKlasorForm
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
        Me.components = New System.ComponentModel.Container()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(Localization.UiStrings.bQv)
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(Localization.UiStrings.bQW)
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(Localization.UiStrings.bQw, New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2})
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(Localization.UiStrings.bQX)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlanlamaKlasorForm))
        Me.TreeViewKlasor = New System.Windows.Forms.TreeView()
        Me.imagelistYerler = New System.Windows.Forms.ImageList(Me.components)
        Me.ContexKlasor = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EkleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ÖzelliklerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.RaporlarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MetrajToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.PlanlamaMetrajToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProjeBilgileriToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.KlasörAyarıToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GüncelleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripRenkDuzeni = New System.Windows.Forms.ToolStripComboBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ÖzelliklerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContexKlasor.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeViewKlasor
        '
        Me.TreeViewKlasor.CheckBoxes = True
        Me.TreeViewKlasor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewKlasor.FullRowSelect = True
        Me.TreeViewKlasor.ImageIndex = 0
        Me.TreeViewKlasor.ImageList = Me.imagelistYerler
        Me.TreeViewKlasor.Location = New System.Drawing.Point(0, 27)
        Me.TreeViewKlasor.Name = Localization.UiStrings.bQx
        TreeNode1.ImageKey = Localization.UiStrings.bQY
        TreeNode1.Name = Localization.UiStrings.bQv
        TreeNode1.SelectedImageIndex = 2
        TreeNode1.Text = Localization.UiStrings.bQv
        TreeNode2.ImageKey = Localization.UiStrings.bQY
        TreeNode2.Name = Localization.UiStrings.bQW
        TreeNode2.SelectedImageIndex = 2
        TreeNode2.Text = Localization.UiStrings.bQW
        TreeNode3.ImageKey = Localization.UiStrings.bQy
        TreeNode3.Name = Localization.UiStrings.bQZ
        TreeNode3.Text = Localization.UiStrings.bQw
        TreeNode4.ImageKey = Localization.UiStrings.bQY
        TreeNode4.Name = Localization.UiStrings.bQX
        TreeNode4.SelectedImageIndex = 2
        TreeNode4.Text = Localization.UiStrings.bQX
        Me.TreeViewKlasor.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode3, TreeNode4})
        Me.TreeViewKlasor.SelectedImageIndex = 0
        Me.TreeViewKlasor.Size = New System.Drawing.Size(377, 261)
        Me.TreeViewKlasor.TabIndex = 0
        '
        'imagelistYerler
        '
        Me.imagelistYerler.ImageStream = CType(resources.GetObject(Localization.UiStrings.bQz()), System.Windows.Forms.ImageListStreamer)
        Me.imagelistYerler.TransparentColor = System.Drawing.Color.Fuchsia
        Me.imagelistYerler.Images.SetKeyName(0, Localization.UiStrings.bqA)
        Me.imagelistYerler.Images.SetKeyName(1, Localization.UiStrings.bQY)
        Me.imagelistYerler.Images.SetKeyName(2, Localization.UiStrings.bqa)
        Me.imagelistYerler.Images.SetKeyName(3, Localization.UiStrings.bQy)
        Me.imagelistYerler.Images.SetKeyName(4, Localization.UiStrings.bqB)
        Me.imagelistYerler.Images.SetKeyName(5, Localization.UiStrings.bqb)
        '
        'ContexKlasor
        '
        Me.ContexKlasor.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EkleToolStripMenuItem, Me.ToolStripMenuItem9, Me.ToolStripSeparator2, Me.ToolStripMenuItem10, Me.ToolStripSeparator3, Me.ToolStripMenuItem11, Me.ToolStripSeparator4, Me.ÖzelliklerToolStripMenuItem})
        Me.ContexKlasor.Name = Localization.UiStrings.bqC
        Me.ContexKlasor.Size = New System.Drawing.Size(165, 132)
        '
        'EkleToolStripMenuItem
        '
        Me.EkleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem7, Me.ToolStripSeparator1, Me.ToolStripMenuItem8})
        Me.EkleToolStripMenuItem.Name = Localization.UiStrings.bqc
        Me.EkleToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.EkleToolStripMenuItem.Text = Localization.UiStrings.mN
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = Localization.UiStrings.bqD
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(115, 22)
        Me.ToolStripMenuItem7.Text = Localization.UiStrings.BTQ
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = Localization.UiStrings.bmF
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(112, 6)
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = Localization.UiStrings.bqd
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(115, 22)
        Me.ToolStripMenuItem8.Text = Localization.UiStrings.bqE
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = Localization.UiStrings.bqe
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(164, 22)
        Me.ToolStripMenuItem9.Text = Localization.UiStrings.bqF
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = Localization.UiStrings.bmH
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(161, 6)
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = Localization.UiStrings.bqf
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(164, 22)
        Me.ToolStripMenuItem10.Text = Localization.UiStrings.bqG
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = Localization.UiStrings.bNy
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(161, 6)
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = Localization.UiStrings.bqg
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(164, 22)
        Me.ToolStripMenuItem11.Text = Localization.UiStrings.bqH
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = Localization.UiStrings.bmI
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(161, 6)
        '
        'ÖzelliklerToolStripMenuItem
        '
        Me.ÖzelliklerToolStripMenuItem.Name = Localization.UiStrings.bqh
        Me.ÖzelliklerToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.ÖzelliklerToolStripMenuItem.Text = Localization.UiStrings.bqI
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RaporlarToolStripMenuItem, Me.GüncelleToolStripMenuItem, Me.ToolStripRenkDuzeni})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = Localization.UiStrings.bqi
        Me.MenuStrip1.Size = New System.Drawing.Size(377, 27)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = Localization.UiStrings.bqi
        '
        'RaporlarToolStripMenuItem
        '
        Me.RaporlarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MetrajToolStripMenuItem1, Me.ToolStripMenuItem3, Me.PlanlamaMetrajToolStripMenuItem, Me.ToolStripMenuItem1, Me.ProjeBilgileriToolStripMenuItem, Me.ToolStripMenuItem4, Me.KlasörAyarıToolStripMenuItem1})
        Me.RaporlarToolStripMenuItem.Image = CType(resources.GetObject(Localization.UiStrings.bqJ()), System.Drawing.Image)
        Me.RaporlarToolStripMenuItem.Name = Localization.UiStrings.bqj
        Me.RaporlarToolStripMenuItem.Size = New System.Drawing.Size(79, 23)
        Me.RaporlarToolStripMenuItem.Text = Localization.UiStrings.bqK()
        '
        'MetrajToolStripMenuItem1
        '
        Me.MetrajToolStripMenuItem1.Image = CType(resources.GetObject(Localization.UiStrings.bqk()), System.Drawing.Image)
        Me.MetrajToolStripMenuItem1.Name = Localization.UiStrings.bqL()
        Me.MetrajToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.MetrajToolStripMenuItem1.Text = Localization.UiStrings.bql()
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = Localization.UiStrings.bqM
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(177, 6)
        '
        'PlanlamaMetrajToolStripMenuItem
        '
        Me.PlanlamaMetrajToolStripMenuItem.Name = Localization.UiStrings.bqm
        Me.PlanlamaMetrajToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.PlanlamaMetrajToolStripMenuItem.Text = Localization.UiStrings.bnL()
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = Localization.UiStrings.aks
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(177, 6)
        '
        'ProjeBilgileriToolStripMenuItem
        '
        Me.ProjeBilgileriToolStripMenuItem.Image = CType(resources.GetObject(Localization.UiStrings.bqN()), System.Drawing.Image)
        Me.ProjeBilgileriToolStripMenuItem.Name = Localization.UiStrings.bqn
        Me.ProjeBilgileriToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ProjeBilgileriToolStripMenuItem.Text = Localization.UiStrings.Bxx
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = Localization.UiStrings.bqO
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(177, 6)
        '
        'KlasörAyarıToolStripMenuItem1
        '
        Me.KlasörAyarıToolStripMenuItem1.Image = CType(resources.GetObject(Localization.UiStrings.bqo()), System.Drawing.Image)
        Me.KlasörAyarıToolStripMenuItem1.Name = Localization.UiStrings.bqP
        Me.KlasörAyarıToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.KlasörAyarıToolStripMenuItem1.Text = Localization.UiStrings.bqp
        '
        'GüncelleToolStripMenuItem
        '
        Me.GüncelleToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GüncelleToolStripMenuItem.Image = CType(resources.GetObject(Localization.UiStrings.bqQ()), System.Drawing.Image)
        Me.GüncelleToolStripMenuItem.Name = Localization.UiStrings.bqq
        Me.GüncelleToolStripMenuItem.Size = New System.Drawing.Size(28, 23)
        '
        'ToolStripRenkDuzeni
        '
        Me.ToolStripRenkDuzeni.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripRenkDuzeni.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ToolStripRenkDuzeni.Items.AddRange(New Object() {Localization.UiStrings.bqR, Localization.UiStrings.bqr})
        Me.ToolStripRenkDuzeni.Name = Localization.UiStrings.bqS
        Me.ToolStripRenkDuzeni.Size = New System.Drawing.Size(121, 23)
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ÖzelliklerToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = Localization.UiStrings.akP
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(123, 26)
        '
        'ÖzelliklerToolStripMenuItem1
        '
        Me.ÖzelliklerToolStripMenuItem1.Name = Localization.UiStrings.bqs
        Me.ÖzelliklerToolStripMenuItem1.Size = New System.Drawing.Size(122, 22)
        Me.ÖzelliklerToolStripMenuItem1.Text = Localization.UiStrings.bqI
        '
        'PlanlamaKlasorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(377, 288)
        Me.Controls.Add(Me.TreeViewKlasor)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = Localization.UiStrings.bqT
        Me.Text = Localization.UiStrings.bqt
        Me.ContexKlasor.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TreeViewKlasor As System.Windows.Forms.TreeView
    Friend WithEvents imagelistYerler As System.Windows.Forms.ImageList
    Friend WithEvents ContexKlasor As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EkleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ÖzelliklerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents RaporlarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MetrajToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ProjeBilgileriToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KlasörAyarıToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ÖzelliklerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GüncelleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripRenkDuzeni As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents PlanlamaMetrajToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
End Class
End Namespace
