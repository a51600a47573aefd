Imports Localization

Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Formiletken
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Formiletken))
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.treeviewsablon = New System.Windows.Forms.TreeView
        Me.TextBoxPoz = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ListViewTravers = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.LabelAdet = New System.Windows.Forms.Label
        Me.ComboMalzAdet = New System.Windows.Forms.ComboBox
        Me.ButtonListeyeEkle = New System.Windows.Forms.Button
        Me.ButtonGuncelle = New System.Windows.Forms.Button
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ComboBoxCategori = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonOK
        '
        Me.ButtonOK.Enabled = False
        Me.ButtonOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ButtonOK.Image = CType(resources.GetObject("ButtonOK.Image"), System.Drawing.Image)
        Me.ButtonOK.Location = New System.Drawing.Point(418, 130)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(67, 26)
        Me.ButtonOK.TabIndex = 3
        Me.ButtonOK.Text = "Uygula"
        Me.ButtonOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'treeviewsablon
        '
        Me.treeviewsablon.BackColor = System.Drawing.Color.White
        Me.treeviewsablon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeviewsablon.ForeColor = System.Drawing.Color.Black
        Me.treeviewsablon.Location = New System.Drawing.Point(0, 61)
        Me.treeviewsablon.Name = "treeviewsablon"
        Me.treeviewsablon.Size = New System.Drawing.Size(495, 234)
        Me.treeviewsablon.TabIndex = 24
        '
        'TextBoxPoz
        '
        Me.TextBoxPoz.Location = New System.Drawing.Point(101, 35)
        Me.TextBoxPoz.Name = "TextBoxPoz"
        Me.TextBoxPoz.Size = New System.Drawing.Size(384, 20)
        Me.TextBoxPoz.TabIndex = 25
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.ComboBoxCategori)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.TextBoxPoz)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(495, 61)
        Me.Panel2.TabIndex = 32
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = UiStrings.Bmc
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(368, 130)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(49, 26)
        Me.ButtonCancel.TabIndex = 28
        Me.ButtonCancel.Text = "İptal"
        Me.ButtonCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Silver
        Me.Panel1.Controls.Add(Me.ListViewTravers)
        Me.Panel1.Controls.Add(Me.LabelAdet)
        Me.Panel1.Controls.Add(Me.ComboMalzAdet)
        Me.Panel1.Controls.Add(Me.ButtonListeyeEkle)
        Me.Panel1.Controls.Add(Me.ButtonGuncelle)
        Me.Panel1.Controls.Add(Me.ButtonCancel)
        Me.Panel1.Controls.Add(Me.ButtonOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 295)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(495, 168)
        Me.Panel1.TabIndex = 33
        '
        'ListViewTravers
        '
        Me.ListViewTravers.BackColor = System.Drawing.SystemColors.Window
        Me.ListViewTravers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.ListViewTravers.Font = New System.Drawing.Font(UiStrings.ps, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ListViewTravers.FullRowSelect = True
        Me.ListViewTravers.HideSelection = False
        Me.ListViewTravers.Location = New System.Drawing.Point(3, 6)
        Me.ListViewTravers.Name = "ListViewTravers"
        Me.ListViewTravers.Size = New System.Drawing.Size(357, 159)
        Me.ListViewTravers.TabIndex = 66
        Me.ListViewTravers.UseCompatibleStateImageBehavior = False
        Me.ListViewTravers.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = UiStrings.qt
        Me.ColumnHeader1.Width = 97
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = UiStrings.qU
        Me.ColumnHeader4.Width = 216
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = UiStrings.qu
        Me.ColumnHeader5.Width = 53
        '
        'LabelAdet
        '
        Me.LabelAdet.AutoSize = True
        Me.LabelAdet.Font = New System.Drawing.Font(UiStrings.ps, 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelAdet.Location = New System.Drawing.Point(372, 9)
        Me.LabelAdet.Name = "LabelAdet"
        Me.LabelAdet.Size = New System.Drawing.Size(43, 14)
        Me.LabelAdet.TabIndex = 65
        Me.LabelAdet.Text = UiStrings.pt
        '
        'ComboMalzAdet
        '
        Me.ComboMalzAdet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboMalzAdet.Font = New System.Drawing.Font(UiStrings.ps, 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboMalzAdet.FormattingEnabled = True
        Me.ComboMalzAdet.Items.AddRange(New Object() {UiStrings.FE, UiStrings.HU, UiStrings.Hu, UiStrings.HV, UiStrings.Hv, UiStrings.HW, UiStrings.pU, UiStrings.pu, UiStrings.hH, UiStrings.KI, UiStrings.pV, UiStrings.pv, UiStrings.pW, UiStrings.pw, UiStrings.pX, UiStrings.px,
            UiStrings.pY, UiStrings.py, UiStrings.pZ, UiStrings.ol, UiStrings.pz, UiStrings.QA, UiStrings.Qa, UiStrings.QB, UiStrings.nf, UiStrings.Qb, UiStrings.QC, UiStrings.Qc, UiStrings.QD, UiStrings.Qd, UiStrings.QE, UiStrings.[in],
            UiStrings.Nj, UiStrings.Qe, UiStrings.QF, UiStrings.Kh, UiStrings.Qf, UiStrings.QG, UiStrings.Qg, UiStrings.nG, UiStrings.QH, UiStrings.Qh, UiStrings.QI, UiStrings.Qi, UiStrings.QJ, UiStrings.Qj, UiStrings.QK, UiStrings.Qk,
            UiStrings.QL, UiStrings.ng, UiStrings.Ql, UiStrings.QM, UiStrings.Qm, UiStrings.QN, UiStrings.Qn, UiStrings.QO, UiStrings.Qo, UiStrings.QP, UiStrings.Qp, UiStrings.oM, UiStrings.QQ, UiStrings.Qq, UiStrings.nH, UiStrings.QR,
            UiStrings.om, UiStrings.Qr, UiStrings.QS, UiStrings.Qs, UiStrings.QT, UiStrings.oN, UiStrings.Qt, UiStrings.QU, UiStrings.Qu, UiStrings.QV, UiStrings.[on], UiStrings.Qv, UiStrings.QW, UiStrings.Qw, UiStrings.QX, UiStrings.nh,
            UiStrings.Qx, UiStrings.QY, UiStrings.Qy, UiStrings.QZ, UiStrings.Qz, UiStrings.qA, UiStrings.qa, UiStrings.qB, UiStrings.qb, UiStrings.qC, UiStrings.qc, UiStrings.qD, UiStrings.qd, UiStrings.qE, UiStrings.qe, UiStrings.qF,
            UiStrings.qf, UiStrings.qG, UiStrings.qg, UiStrings.nI, UiStrings.Ro, UiStrings.RP, UiStrings.Rp, UiStrings.RQ, UiStrings.Rq, UiStrings.RR, UiStrings.Rr, UiStrings.RS, UiStrings.Rs, UiStrings.RT, UiStrings.Rt, UiStrings.RU,
            UiStrings.Ru, UiStrings.RV, UiStrings.Rv, UiStrings.RW, UiStrings.Rw, UiStrings.RX, UiStrings.Rx, UiStrings.RY, UiStrings.Ry, UiStrings.RZ, UiStrings.Rz, UiStrings.rA, UiStrings.ni, UiStrings.ra, UiStrings.rB, UiStrings.rb,
            UiStrings.rC, UiStrings.rc, UiStrings.rD, UiStrings.rd, UiStrings.rE, UiStrings.re, UiStrings.rF, UiStrings.rf, UiStrings.rG, UiStrings.rg, UiStrings.rH, UiStrings.rh, UiStrings.rI, UiStrings.ri, UiStrings.rJ, UiStrings.rj,
            UiStrings.rK, UiStrings.rk, UiStrings.rL, UiStrings.rl, UiStrings.rM, UiStrings.oO, UiStrings.rm, UiStrings.rN, UiStrings.rn, UiStrings.rO, UiStrings.ro, UiStrings.rP, UiStrings.rp, UiStrings.rQ, UiStrings.rq, UiStrings.nJ,
            UiStrings.rR, UiStrings.rr, UiStrings.rS, UiStrings.rs, UiStrings.rT, UiStrings.rt, UiStrings.rU, UiStrings.ru, UiStrings.rV, UiStrings.rv, UiStrings.rW, UiStrings.rw, UiStrings.rX, UiStrings.rx, UiStrings.rY, UiStrings.ry,
            UiStrings.rZ, UiStrings.rz, UiStrings.SA, UiStrings.oo, UiStrings.Sz, UiStrings.sA, UiStrings.sa, UiStrings.sB, UiStrings.sb, UiStrings.sC, UiStrings.sc, UiStrings.sD, UiStrings.sd, UiStrings.sE, UiStrings.se, UiStrings.sF,
            UiStrings.sf, UiStrings.sG, UiStrings.sg, UiStrings.sH, UiStrings.sh, UiStrings.sI, UiStrings.si, UiStrings.nj, UiStrings.sJ, UiStrings.sj, UiStrings.sK, UiStrings.sk, UiStrings.sL, UiStrings.sl, UiStrings.sM, UiStrings.sm,
            UiStrings.sN, UiStrings.sn, UiStrings.sO, UiStrings.so, UiStrings.sP, UiStrings.sp, UiStrings.sQ, UiStrings.sq, UiStrings.sR, UiStrings.sr, UiStrings.sS, UiStrings.oP, UiStrings.ss, UiStrings.sT, UiStrings.st, UiStrings.sU,
            UiStrings.su, UiStrings.sV, UiStrings.sv, UiStrings.sW, UiStrings.sw, UiStrings.sX, UiStrings.sx, UiStrings.sY, UiStrings.sy, UiStrings.sZ, UiStrings.sz, UiStrings.TA, UiStrings.Ta, UiStrings.TB, UiStrings.Tb, UiStrings.op,
            UiStrings.TC, UiStrings.Tc, UiStrings.TD, UiStrings.Td, UiStrings.TE, UiStrings.Te, UiStrings.TF, UiStrings.Tf, UiStrings.TG, UiStrings.nK, UiStrings.Tg, UiStrings.TH, UiStrings.Th, UiStrings.TI, UiStrings.Ti, UiStrings.TJ,
            UiStrings.Tj, UiStrings.TK, UiStrings.Tk, UiStrings.TL, UiStrings.Tl, UiStrings.TM, UiStrings.Tm, UiStrings.TN, UiStrings.Tn, UiStrings.HZ, UiStrings.[TO], UiStrings.[To], UiStrings.TP, UiStrings.oQ, UiStrings.Tp, UiStrings.TQ,
            UiStrings.Tq, UiStrings.TR, UiStrings.Tr, UiStrings.TS, UiStrings.Ts, UiStrings.TT, UiStrings.Tt, UiStrings.TU, UiStrings.Tu, UiStrings.TV, UiStrings.Tv, UiStrings.TW, UiStrings.Tw, UiStrings.TX, UiStrings.Tx, UiStrings.TY,
            UiStrings.Ty, UiStrings.TZ, UiStrings.Tz, UiStrings.tA, UiStrings.ta, UiStrings.tB, UiStrings.tb, UiStrings.tC, UiStrings.tc, UiStrings.tD, UiStrings.td, UiStrings.oq, UiStrings.BmD, UiStrings.Bmd, UiStrings.Bgn, UiStrings.BmE,
            UiStrings.Bme, UiStrings.BmF, UiStrings.Bmf, UiStrings.BHB, UiStrings.BmG, UiStrings.Bmg, UiStrings.BHN, UiStrings.BmH, UiStrings.Bmh, UiStrings.BmI, UiStrings.nk, UiStrings.Bmi, UiStrings.BGE, UiStrings.BmJ, UiStrings.Bmj, UiStrings.BmK,
            UiStrings.Bmk, UiStrings.BmL, UiStrings.Bhi, UiStrings.Bml, UiStrings.BmM, UiStrings.Bmm, UiStrings.BmN, UiStrings.Bmn, UiStrings.BhV, UiStrings.Bgb, UiStrings.BmO, UiStrings.Bmo, UiStrings.BmP, UiStrings.Bmp, UiStrings.BmQ, UiStrings.Bmq,
            UiStrings.Bgm, UiStrings.BmR, UiStrings.Bmr, UiStrings.BmS, UiStrings.Bms, UiStrings.BmT, UiStrings.Bmt, UiStrings.Bgz, UiStrings.BmU, UiStrings.BGH, UiStrings.BGt, UiStrings.Bge, UiStrings.Bmu, UiStrings.BmV, UiStrings.BHM, UiStrings.Bgp,
            UiStrings.Bmv, UiStrings.BmW, UiStrings.Bmw, UiStrings.BHD, UiStrings.BmX, UiStrings.Bmx, UiStrings.BHZ, UiStrings.BHP, UiStrings.BmY, UiStrings.Bmy, UiStrings.BmZ, UiStrings.Bmz, UiStrings.Bha, UiStrings.BNA, UiStrings.BNa, UiStrings.BhH,
            UiStrings.BNB, UiStrings.BhK, UiStrings.BNb, UiStrings.BNC, UiStrings.BNc, UiStrings.BND, UiStrings.BhX, UiStrings.Bht, UiStrings.BNd, UiStrings.BNE, UiStrings.BNe, UiStrings.aLf, UiStrings.BNF, UiStrings.BNf, UiStrings.BNG, UiStrings.BNg,
            UiStrings.BNH, UiStrings.BNh, UiStrings.BNI, UiStrings.BNi, UiStrings.BNJ, UiStrings.BNj, UiStrings.BNK, UiStrings.BNk, UiStrings.BNL, UiStrings.BNl, UiStrings.BNM, UiStrings.BNm, UiStrings.BNN, UiStrings.BNn, UiStrings.BNO, UiStrings.nL,
            UiStrings.BNo, UiStrings.BNP, UiStrings.BNp, UiStrings.BNQ, UiStrings.BNq, UiStrings.BNR, UiStrings.BNr, UiStrings.BNS, UiStrings.BNs, UiStrings.BNT, UiStrings.BNt, UiStrings.BNU, UiStrings.BNu, UiStrings.BNV, UiStrings.BNv, UiStrings.BNW,
            UiStrings.BNw, UiStrings.BNX, UiStrings.BNx, UiStrings.BNY, UiStrings.BNy, UiStrings.BNZ, UiStrings.BNz, UiStrings.BnA, UiStrings.Bna, UiStrings.BnB, UiStrings.Bnb, UiStrings.BID, UiStrings.BnC, UiStrings.BhQ, UiStrings.Bnc, UiStrings.BnD,
            UiStrings.BHv, UiStrings.Bnd, UiStrings.BnE, UiStrings.Bne, UiStrings.BnF, UiStrings.Bnf, UiStrings.BHJ, UiStrings.BnG, UiStrings.BgW, UiStrings.Bng, UiStrings.BnH, UiStrings.Bnh, UiStrings.BgJ, UiStrings.BnI, UiStrings.Bni, UiStrings.BnJ,
            UiStrings.Bnj, UiStrings.BnK, UiStrings.Bnk, UiStrings.BnL, UiStrings.Bnl, UiStrings.BnM, UiStrings.Bnm, UiStrings.BnN, UiStrings.Bnn, UiStrings.BnO, UiStrings.Bno, UiStrings.BGn, UiStrings.BnP, UiStrings.Bnp, UiStrings.BGY, UiStrings.BnQ,
            UiStrings.Bnq, UiStrings.BnR, UiStrings.Bnr, UiStrings.BnS, UiStrings.Bns, UiStrings.BnT, UiStrings.Bnt, UiStrings.BnU, UiStrings.Bnu, UiStrings.BnV, UiStrings.Bnv, UiStrings.BnW, UiStrings.hA, UiStrings.Bnw, UiStrings.BnX, UiStrings.Bnx,
            UiStrings.BnY, UiStrings.Bny, UiStrings.BnZ, UiStrings.Bnz, UiStrings.BgG, UiStrings.BOA, UiStrings.BGj, UiStrings.BgS, UiStrings.BOa, UiStrings.BOB, UiStrings.BHF, UiStrings.BOb, UiStrings.BHr, UiStrings.BOC, UiStrings.BOc, UiStrings.BOD,
            UiStrings.BOd, UiStrings.BOE, UiStrings.BhD, UiStrings.UA, UiStrings.BOe, UiStrings.BOF, UiStrings.BhM, UiStrings.BOf, UiStrings.BOG, UiStrings.BOg, UiStrings.BOH, UiStrings.BhZ, UiStrings.BOh, UiStrings.BOI, UiStrings.BOi, UiStrings.asC,
            UiStrings.BOJ, UiStrings.BOj, UiStrings.BOK, UiStrings.BOk, UiStrings.BOL, UiStrings.BOl, UiStrings.BGI, UiStrings.BgU, UiStrings.BGu, UiStrings.BHH, UiStrings.BGl, UiStrings.BHt, UiStrings.BOM, UiStrings.BOm, UiStrings.BON, UiStrings.Bgq,
            UiStrings.BOn, UiStrings.BOO, UiStrings.BhO, UiStrings.BOo, UiStrings.BOP, UiStrings.BHE, UiStrings.BIB, UiStrings.BOp, UiStrings.BOQ, UiStrings.BOq, UiStrings.BOR, UiStrings.BHQ, UiStrings.BOr, UiStrings.BOS, UiStrings.BOs, UiStrings.BOT,
            UiStrings.BOt, UiStrings.BOU, UiStrings.BOu, UiStrings.Bhb, UiStrings.BOV, UiStrings.BOv, UiStrings.BOW, UiStrings.BOw, UiStrings.BOX, UiStrings.BOx, UiStrings.BhL, UiStrings.BOY, UiStrings.BOy, UiStrings.BOZ, UiStrings.BOz, UiStrings.BoA,
            UiStrings.Boa, UiStrings.BoB, UiStrings.BhY, UiStrings.Bob, UiStrings.BoC, UiStrings.Boc, UiStrings.BoD, UiStrings.Bod, UiStrings.BoE, UiStrings.Boe, UiStrings.BoF, UiStrings.Bof, UiStrings.BoG, UiStrings.Bog, UiStrings.BoH, UiStrings.Boh,
            UiStrings.BoI, UiStrings.Boi, UiStrings.BoJ, UiStrings.Boj, UiStrings.BoK, UiStrings.Bok, UiStrings.BoL, UiStrings.Bol, UiStrings.BoM, UiStrings.Bom, UiStrings.BoN, UiStrings.Bon, UiStrings.BoO, UiStrings.Boo, UiStrings.BoP, UiStrings.Bop,
            UiStrings.BoQ, UiStrings.Boq, UiStrings.BoR, UiStrings.Bor, UiStrings.BoS, UiStrings.Bos, UiStrings.BoT, UiStrings.aqL, UiStrings.Bot, UiStrings.BoU, UiStrings.Bou, UiStrings.BoV, UiStrings.Bov, UiStrings.BoW, UiStrings.Bow, UiStrings.BoX,
            UiStrings.Box, UiStrings.BoY, UiStrings.Boy, UiStrings.BoZ, UiStrings.Boz, UiStrings.BPA, UiStrings.BPa, UiStrings.BPB, UiStrings.BPb, UiStrings.BPC, UiStrings.BPc, UiStrings.BPD, UiStrings.BPd, UiStrings.BPE, UiStrings.BPe, UiStrings.BPF,
            UiStrings.BPf, UiStrings.BPG, UiStrings.BPg, UiStrings.BPH, UiStrings.BPh, UiStrings.aNR, UiStrings.BPI, UiStrings.BPi, UiStrings.BPJ, UiStrings.BPj, UiStrings.BPK, UiStrings.BPk, UiStrings.BPL, UiStrings.BPl, UiStrings.BPM, UiStrings.BPm,
            UiStrings.BPN, UiStrings.BPn, UiStrings.BPO, UiStrings.BPo, UiStrings.BPP, UiStrings.BPp, UiStrings.BPQ, UiStrings.BPq, UiStrings.BPR, UiStrings.BPr, UiStrings.BPS, UiStrings.BPs, UiStrings.BPT, UiStrings.BPt, UiStrings.BPU, UiStrings.BPu,
            UiStrings.BPV, UiStrings.BPv, UiStrings.BPW, UiStrings.BPw, UiStrings.BPX, UiStrings.BPx, UiStrings.BPY, UiStrings.BPy, UiStrings.BPZ, UiStrings.BPz, UiStrings.BpA, UiStrings.Bpa, UiStrings.BpB, UiStrings.Bpb, UiStrings.BpC, UiStrings.Bpc,
            UiStrings.BpD, UiStrings.Bpd, UiStrings.BpE, UiStrings.Bpe, UiStrings.BpF, UiStrings.Bpf, UiStrings.BpG, UiStrings.Bpg, UiStrings.BpH, UiStrings.Bph, UiStrings.BpI, UiStrings.Bpi, UiStrings.BpJ, UiStrings.Bpj, UiStrings.BpK, UiStrings.Bpk,
            UiStrings.BpL, UiStrings.Bpl, UiStrings.BpM, UiStrings.Bpm, UiStrings.BpN, UiStrings.Bpn, UiStrings.BpO, UiStrings.Bpo, UiStrings.BpP, UiStrings.Bpp, UiStrings.BpQ, UiStrings.Bpq, UiStrings.BpR, UiStrings.Bpr, UiStrings.BpS, UiStrings.Bps,
            UiStrings.BpT, UiStrings.Bpt, UiStrings.BpU, UiStrings.Bpu, UiStrings.BpV, UiStrings.Bpv, UiStrings.BpW, UiStrings.Bpw, UiStrings.BpX, UiStrings.Bpx, UiStrings.BpY, UiStrings.Bpy, UiStrings.BpZ, UiStrings.Bpz, UiStrings.BQA, UiStrings.BQa,
            UiStrings.BQB, UiStrings.BQb, UiStrings.BQC, UiStrings.BQc, UiStrings.BQD, UiStrings.BQd, UiStrings.BQE, UiStrings.BQe, UiStrings.BQF, UiStrings.BQf, UiStrings.BQG, UiStrings.BHw, UiStrings.BgX, UiStrings.BHK, UiStrings.BgK, UiStrings.BQg,
            UiStrings.BhR, UiStrings.BQH, UiStrings.BQh, UiStrings.BIE, UiStrings.BQI, UiStrings.BGZ, UiStrings.BQi, UiStrings.BQJ, UiStrings.BQj, UiStrings.BQK, UiStrings.BQk, UiStrings.BGo, UiStrings.BQL, UiStrings.BQl, UiStrings.BQM, UiStrings.BQm,
            UiStrings.BQN, UiStrings.BQn, UiStrings.BQO, UiStrings.BQo, UiStrings.BQP, UiStrings.BQp, UiStrings.BQQ, UiStrings.BQq, UiStrings.BQR, UiStrings.BQr, UiStrings.BQS, UiStrings.BQs, UiStrings.BQT, UiStrings.BQt, UiStrings.BQU, UiStrings.BQu,
            UiStrings.BQV, UiStrings.BQv, UiStrings.BQW, UiStrings.BQw, UiStrings.BQX, UiStrings.BQx, UiStrings.BQY, UiStrings.BQy, UiStrings.BQZ, UiStrings.BQz, UiStrings.BgI, UiStrings.BgV, UiStrings.BqA, UiStrings.BGX, UiStrings.BHI, UiStrings.Bqa,
            UiStrings.BGm, UiStrings.BHu, UiStrings.BqB, UiStrings.Bqb, UiStrings.BqC, UiStrings.Bqc, UiStrings.BqD, UiStrings.Bhe, UiStrings.Bqd, UiStrings.BqE, UiStrings.Bqe, UiStrings.BqF, UiStrings.BhP, UiStrings.Bqf, UiStrings.BqG, UiStrings.aNr,
            UiStrings.Bqg, UiStrings.BqH, UiStrings.BIC, UiStrings.Bqh, UiStrings.BqI, UiStrings.Bqi, UiStrings.BqJ, UiStrings.Bqj, UiStrings.BqK, UiStrings.Bqk, UiStrings.BqL, UiStrings.Bql, UiStrings.BqM, UiStrings.Bqm, UiStrings.BqN, UiStrings.Bqn,
            UiStrings.BqO, UiStrings.Bqo, UiStrings.BqP, UiStrings.Bqp, UiStrings.BqQ, UiStrings.Bqq, UiStrings.BqR, UiStrings.Bqr, UiStrings.BqS, UiStrings.Bqs, UiStrings.BqT, UiStrings.Bqt, UiStrings.BqU, UiStrings.Bqu, UiStrings.BqV, UiStrings.Bqv,
            UiStrings.BqW, UiStrings.Bqw, UiStrings.BqX, UiStrings.Bqx, UiStrings.BqY, UiStrings.Bqy, UiStrings.BqZ, UiStrings.Bqz, UiStrings.BRA, UiStrings.BRa, UiStrings.BRB, UiStrings.BRb, UiStrings.BRC, UiStrings.BRc, UiStrings.BRD, UiStrings.BRd,
            UiStrings.BRE, UiStrings.BRe, UiStrings.BRF, UiStrings.BRf, UiStrings.BRG, UiStrings.BRg, UiStrings.BRH, UiStrings.BRh, UiStrings.BRI, UiStrings.BRi, UiStrings.BRJ, UiStrings.BRj, UiStrings.BRK, UiStrings.BRk, UiStrings.BRL, UiStrings.BRl,
            UiStrings.BRM, UiStrings.BRm, UiStrings.BRN, UiStrings.BRn, UiStrings.BRO, UiStrings.BRo, UiStrings.BRP, UiStrings.BRp, UiStrings.BRQ, UiStrings.BRq, UiStrings.BRR, UiStrings.BRr, UiStrings.BRS, UiStrings.BRs, UiStrings.BRT, UiStrings.BRt,
            UiStrings.BRU, UiStrings.BRu, UiStrings.BRV, UiStrings.BRv, UiStrings.BRW, UiStrings.BRw, UiStrings.BRX, UiStrings.BRx, UiStrings.BRY, UiStrings.BRy, UiStrings.BRZ, UiStrings.BRz, UiStrings.BrA, UiStrings.Bra, UiStrings.BrB, UiStrings.Brb,
            UiStrings.BrC, UiStrings.Brc, UiStrings.BrD, UiStrings.Brd, UiStrings.BrE, UiStrings.Bre, UiStrings.BrF, UiStrings.Brf, UiStrings.BrG, UiStrings.Brg, UiStrings.BrH, UiStrings.Brh, UiStrings.BrI, UiStrings.Bri, UiStrings.BrJ, UiStrings.Brj,
            UiStrings.BrK, UiStrings.Brk, UiStrings.BrL, UiStrings.Brl, UiStrings.BrM, UiStrings.Brm, UiStrings.BrN, UiStrings.Brn, UiStrings.BrO, UiStrings.Bro, UiStrings.BrP, UiStrings.Brp, UiStrings.BrQ, UiStrings.Brq, UiStrings.BrR, UiStrings.Brr,
            UiStrings.BrS, UiStrings.Brs, UiStrings.BrT, UiStrings.Brt, UiStrings.BrU, UiStrings.Bru, UiStrings.BrV, UiStrings.Brv, UiStrings.BrW, UiStrings.Brw, UiStrings.BrX, UiStrings.Brx, UiStrings.BrY, UiStrings.Bry, UiStrings.BrZ, UiStrings.Brz,
            UiStrings.BSA, UiStrings.BSa, UiStrings.BSB, UiStrings.BSb, UiStrings.BSC, UiStrings.BSc, UiStrings.BSD, UiStrings.BSd, UiStrings.BSE, UiStrings.BSe, UiStrings.BSF, UiStrings.BSf, UiStrings.BSG, UiStrings.BSg, UiStrings.BSH, UiStrings.BSh,
            UiStrings.BSI, UiStrings.BSi, UiStrings.BSJ, UiStrings.BSj, UiStrings.BSK, UiStrings.BSk, UiStrings.BSL, UiStrings.BSl, UiStrings.BSM, UiStrings.BSm, UiStrings.BSN, UiStrings.BSn, UiStrings.BSO, UiStrings.BSo, UiStrings.BSP, UiStrings.BSp,
            UiStrings.BSQ, UiStrings.BSq, UiStrings.BSR, UiStrings.BSr, UiStrings.BSS, UiStrings.BSs, UiStrings.BST, UiStrings.BSt, UiStrings.BSU, UiStrings.BSu, UiStrings.BSV, UiStrings.BSv, UiStrings.BSW, UiStrings.BSw, UiStrings.BSX, UiStrings.BSx,
            UiStrings.BSY, UiStrings.BSy, UiStrings.BSZ, UiStrings.BSz, UiStrings.BsA, UiStrings.Bsa, UiStrings.BsB, UiStrings.aNS})
        Me.ComboMalzAdet.Location = New System.Drawing.Point(418, 6)
        Me.ComboMalzAdet.Name = "ComboMalzAdet"
        Me.ComboMalzAdet.Size = New System.Drawing.Size(65, 22)
        Me.ComboMalzAdet.TabIndex = 64
        '
        'ButtonListeyeEkle
        '
        Me.ButtonListeyeEkle.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonListeyeEkle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ButtonListeyeEkle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ButtonListeyeEkle.Location = New System.Drawing.Point(366, 34)
        Me.ButtonListeyeEkle.Name = "ButtonListeyeEkle"
        Me.ButtonListeyeEkle.Size = New System.Drawing.Size(117, 30)
        Me.ButtonListeyeEkle.TabIndex = 31
        Me.ButtonListeyeEkle.Text = "Miktarı Güncelle"
        Me.ButtonListeyeEkle.UseVisualStyleBackColor = False
        '
        'ButtonGuncelle
        '
        Me.ButtonGuncelle.Enabled = False
        Me.ButtonGuncelle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ButtonGuncelle.Location = New System.Drawing.Point(366, 88)
        Me.ButtonGuncelle.Name = "ButtonGuncelle"
        Me.ButtonGuncelle.Size = New System.Drawing.Size(117, 26)
        Me.ButtonGuncelle.TabIndex = 29
        Me.ButtonGuncelle.Text = "Listeye Ekle"
        Me.ButtonGuncelle.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonGuncelle.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SilToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(87, 26)
        '
        'SilToolStripMenuItem
        '
        Me.SilToolStripMenuItem.Image = CType(resources.GetObject("SilToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SilToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SilToolStripMenuItem.Name = "SilToolStripMenuItem"
        Me.SilToolStripMenuItem.Size = New System.Drawing.Size(86, 22)
        Me.SilToolStripMenuItem.Text = "Sil(Del)"
        '
        'ComboBoxCategori
        '
        Me.ComboBoxCategori.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCategori.DropDownWidth = 580
        Me.ComboBoxCategori.FormattingEnabled = True
        Me.ComboBoxCategori.Location = New System.Drawing.Point(101, 8)
        Me.ComboBoxCategori.Name = "ComboBoxCategori"
        Me.ComboBoxCategori.Size = New System.Drawing.Size(384, 21)
        Me.ComboBoxCategori.TabIndex = 27
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(46, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Kategori:"
        '
        'Formiletken
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(495, 463)
        Me.Controls.Add(Me.treeviewsablon)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(355, 230)
        Me.Name = "Formiletken"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Keşif Kalemleri"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents treeviewsablon As System.Windows.Forms.TreeView
    Friend WithEvents TextBoxPoz As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButtonGuncelle As System.Windows.Forms.Button
    Friend WithEvents ButtonListeyeEkle As System.Windows.Forms.Button
    Friend WithEvents LabelAdet As System.Windows.Forms.Label
    Friend WithEvents ComboMalzAdet As System.Windows.Forms.ComboBox
    Friend WithEvents ListViewTravers As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SilToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxCategori As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
End Namespace
