' Reacts to a selection in the material tree by resetting the status bar and quantity controls,
' moving the red highlight to the newly chosen node and recording that node in
' CableTools.SelectedTreeNode. It then picks the unit name shown beside the quantity box. The
' node's Tag is trimmed to a category key and matched against fixed groups of localized keys. When
' no group matches, the tag is looked up by item number in the unit price book currently selected
' in classplanlama. SelectedTreeNode is the only state carried from one selection to the next.
Imports Tao.OpenGl
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports App.Symbols

Namespace Planlama
Partial Public Class PlanlamaMetraj
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Runs after each TreeView1 selection. Every path through it first puts the panel back into a
    ''' disabled state, so nothing from the previous selection stays enabled.
    ''' </summary>
    Private Sub OnTreeNodeSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' The status bar is cleared first and only shows "text + separator + tag" when the tag
        ' differs from the Bx() value, so nodes without a real tag leave no stale text.
        ToolStripStatusLabel1.Text = Localization.UiStrings.Bx()
        If e.Node.Tag <> Localization.UiStrings.Bx() Then ToolStripStatusLabel1.Text = e.Node.Text & Localization.UiStrings.GA() & e.Node.Tag

        ' The add button, quantity box, its label and the unit text start disabled or blank. The
        ' later branches turn them back on only for taggable nodes.
        ButtonEkle.Enabled = False
        LabelMetrajMiktar.Text = Localization.UiStrings.Bx()
        TextBoxMetraj.Enabled = False
        Labelmiktar.Enabled = False



            ' The two pole checkboxes default to disabled. Only the bnQ() check below and the
            ' blv()/Kj() cases enable them again.
            CheckBoxCiftDirek.Enabled = False
            CheckBoxBuyukAralikli.Enabled = False




        ' Restores the previous selection to black and forgets it before anything else. This keeps
        ' at most one red node, and it means a click on an untagged node still drops the old
        ' selection.
        If CableTools.SelectedTreeNode IsNot Nothing Then
            CableTools.SelectedTreeNode.ForeColor = Color.Black
            CableTools.SelectedTreeNode = Nothing

        End If
        ' A node with no tag jumps to label 10 at the end, so the comparisons and string splitting
        ' below never see Nothing.
        If e.Node.Tag Is Nothing Then GoTo 10
        ' Only tagged nodes become the current selection: they turn red, enable the add button and
        ' are stored for other code reading CableTools.SelectedTreeNode.
        If e.Node.Tag <> Localization.UiStrings.Bx() Then
            ButtonEkle.Enabled = True
            e.Node.ForeColor = Color.Red
            CableTools.SelectedTreeNode = e.Node
            ' MalzemeKat keeps the tag up to the first "_" and is the key used in the price book
            ' lookup. MalzemeKatShort also drops everything from the first "-" and is the key used
            ' by the Select Case.
            Dim MalzemeKat As String = e.Node.Tag
            If MalzemeKat = Localization.UiStrings.Bx() Or MalzemeKat Is Nothing Then GoTo 10
            ' Example: when the cy() test passes, a tag such as "A-1_B" becomes "A-1". Without
            ' that test the full tag is kept.
            If MalzemeKat.Contains(Localization.UiStrings.cy()) Then MalzemeKat = MalzemeKat.Split(CChar("_"))(0)
            Dim MalzemeKatShort As String = MalzemeKat
            ' Continuing the example, when the bq() test passes, "A-1" gives the short key "A".
            ' MalzemeKat itself stays "A-1".
            If MalzemeKatShort.Contains(Localization.UiStrings.bq()) Then MalzemeKatShort = MalzemeKatShort.Split(CChar("-"))(0)
            ' The Dahil unit name is the default. It stays on screen for any branch below that
            ' sets nothing else, and when the price book search finds no match.
            LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Dahil)
            TextBoxMetraj.Enabled = True
            Labelmiktar.Enabled = True
            ' Any short key containing the bnQ() text enables both pole checkboxes, even if it
            ' also matches one of the cases below.
            If MalzemeKatShort.Contains(Localization.UiStrings.bnQ()) Then
                CheckBoxCiftDirek.Enabled = True

                CheckBoxBuyukAralikli.Enabled = True
                LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Dahil)
            End If

            ' Each matching case sets a fixed unit name and returns at once, so the price book
            ' search below runs only for keys that no case lists. Case order matters only if a key
            ' appears in more than one list, because the first match wins.
            Select Case MalzemeKatShort


                Case Localization.UiStrings.Bjs(), Localization.UiStrings.jL(), Localization.UiStrings.bgV(), Localization.UiStrings.Bjt()
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Dahil)
                    Return
                Case Localization.UiStrings.bMJ(), Localization.UiStrings.bMj(), Localization.UiStrings.bMK(), Localization.UiStrings.bMk()
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Metre)
                    Return
                Case Localization.UiStrings.blv()
                    CheckBoxCiftDirek.Enabled = True
                    CheckBoxBuyukAralikli.Enabled = True
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Dahil)
                    Return
                Case Localization.UiStrings.Kj()
                    CheckBoxCiftDirek.Enabled = True
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Dahil)
                    Return
                Case Localization.UiStrings.bls(), Localization.UiStrings.bjb(), Localization.UiStrings.blT(),
                     Localization.UiStrings.blt(), Localization.UiStrings.blU(), Localization.UiStrings.blu()
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Metre)
                    Return
                Case Localization.UiStrings.bpB(), Localization.UiStrings.bpb()
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Adet)
                    Return
                Case Localization.UiStrings.bpC()
                    ' Here the full, untrimmed tag decides the result. Only the exact bQf() tag
                    ' shows Adet. Other tags with this short key keep the Dahil default and still
                    ' return without a price book search.
                    If e.Node.Tag = Localization.UiStrings.bQf() Then LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Adet)
                    Return
                Case Localization.UiStrings.bpc()
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Adet)
                    Return
                Case Localization.UiStrings.bpD(), Localization.UiStrings.bpd()
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Metre)
                    Return
                Case Localization.UiStrings.hH(), Localization.UiStrings.bny(), Localization.UiStrings.bpE(),
                     Localization.UiStrings.iK(), Localization.UiStrings.ik(), Localization.UiStrings.iJ(),
                     Localization.UiStrings.ij(), Localization.UiStrings.bpe(), Localization.UiStrings.bpF(),
                     Localization.UiStrings.bpf(), Localization.UiStrings.hh(), Localization.UiStrings.iL(),
                     Localization.UiStrings.bpG()
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Metre)
                    Return
                Case Localization.UiStrings.bpg()
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Takim)
                    Return
                Case Localization.UiStrings.bpH()
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Kilogram)
                    Return
                Case Localization.UiStrings.pw(), Localization.UiStrings.bph()
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Adet)
                    Return
                Case Localization.UiStrings.[in](), Localization.UiStrings.ls(), Localization.UiStrings.lt(),
                     Localization.UiStrings.lZ(), Localization.UiStrings.MD(), Localization.UiStrings.lU(),
                     Localization.UiStrings.MA(), Localization.UiStrings.lV(), Localization.UiStrings.MB(),
                     Localization.UiStrings.MC(), Localization.UiStrings.lW(), Localization.UiStrings.bpI(),
                     Localization.UiStrings.lX(), Localization.UiStrings.Mf(), Localization.UiStrings.bpi(),
                     Localization.UiStrings.lY(), Localization.UiStrings.Me(), Localization.UiStrings.Mg(),
                     Localization.UiStrings.bpJ(), Localization.UiStrings.bpj(), Localization.UiStrings.bpK(),
                     Localization.UiStrings.bpk(), Localization.UiStrings.bpL(), Localization.UiStrings.bpl(),
                     Localization.UiStrings.bpM(), Localization.UiStrings.bpm(), Localization.UiStrings.bpN(),
                     Localization.UiStrings.bpn(), Localization.UiStrings.bpO(), Localization.UiStrings.bpo(),
                     Localization.UiStrings.bpP(), Localization.UiStrings.bpp(), Localization.UiStrings.bpQ(),
                     Localization.UiStrings.bpq(), Localization.UiStrings.bpR(), Localization.UiStrings.bpr(),
                     Localization.UiStrings.bpS(), Localization.UiStrings.bps(), Localization.UiStrings.mG(),
                     Localization.UiStrings.bpT(), Localization.UiStrings.bpt(), Localization.UiStrings.bpU(),
                     Localization.UiStrings.mg(), Localization.UiStrings.bpu(), Localization.UiStrings.bpV()
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Metre)
                    Return
                Case Localization.UiStrings.bpv(), Localization.UiStrings.bpW(), Localization.UiStrings.bpw(),
                     Localization.UiStrings.bpX(), Localization.UiStrings.bpx(), Localization.UiStrings.bpY(),
                     Localization.UiStrings.bpy(), Localization.UiStrings.bpZ(), Localization.UiStrings.bpz(),
                     Localization.UiStrings.bQA(), Localization.UiStrings.bQa(), Localization.UiStrings.bQB(),
                     Localization.UiStrings.bQb(), Localization.UiStrings.bQC(), Localization.UiStrings.bQc(),
                     Localization.UiStrings.lr(), Localization.UiStrings.bQD(), Localization.UiStrings.MS(),
                     Localization.UiStrings.MT(), Localization.UiStrings.MU(), Localization.UiStrings.MV(),
                     Localization.UiStrings.MW(), Localization.UiStrings.MX(), Localization.UiStrings.bQd(),
                     Localization.UiStrings.MY(), Localization.UiStrings.MZ(), Localization.UiStrings.mA(),
                     Localization.UiStrings.mB(), Localization.UiStrings.bQE(), Localization.UiStrings.iQ(),
                     Localization.UiStrings.mE()
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Metre)
                    Return
                Case Localization.UiStrings.bQe(), Localization.UiStrings.bQF()
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Kilogram)
                    Return
                Case Localization.UiStrings.QF()
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(ObjLib.olcutip.Adet)
                    Return
                ' An empty Case Else lets unmatched keys fall through to the lookup instead of
                ' returning.
                Case Else
            End Select

            ' The collection is read late-bound through the property named by IY() on the selected
            ' price book, and each element is treated as ObjLib.malzeme.
            For Each clx As ObjLib.malzeme In CallByName(classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.IY(), CallType.Get)
                ' The match uses MalzemeKat, which is trimmed only at "_", not the shorter
                ' dash-trimmed key. The first entry whose pozno equals it supplies its own Olcu
                ' unit.
                If clx.pozno = MalzemeKat Then
                    LabelMetrajMiktar.Text = PlanningState.ItemTypeToName(clx.Olcu)
                    Return
                End If
            Next


        End If
10:
    End Sub
End Class
End Namespace
