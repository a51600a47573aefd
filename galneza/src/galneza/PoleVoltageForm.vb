' A form that lets the user pick a node from a tree of drawing blocks and run calculations or
' symbol placement from it. Each node's text holds a block ID as its second "|" field. The
' handlers resolve that ID by scanning every layer for the block, then read its kaynakNodu
' attribute as a source number. gerilim_hazirla is the shared step: it fills
' CableCalculator.SpareBlocks, Grids and Notes for the handlers that run after it, while the
' symbol handlers rebuild ConnectionRecords and ChainRecords through RegenerateDrawing. The form
' Text and SecilenNoktaGerilimDusumu choose, in Load and in gerilim_hazirla, between
' selected-point, marker and default modes, and the button handlers raise edsClass.gecici_enerji
' only around their calculation and regeneration calls.
Imports ObjLib
Imports App.Drawing
Imports galneza.edasLang
Imports System.ComponentModel
Namespace galneza
Partial Public Class PoleVoltageForm
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Yeni Gerilim düşümü kısmı 
    ''' </summary>
    Public SecilenNoktaGerilimDusumu As Boolean
    ''' <summary>
    ''' Set by gerilim_hazirla to the tree-selected block ID whenever SecilenNoktaGerilimDusumu is
    ''' on, before that ID may be replaced by a linked pole's ID.
    ''' </summary>
    Public SecilenNoktaGerilimDusumu_ID As Integer

    ''' <summary>
    ''' Pole blocks that GetDirekInsert and GetDirekByID search in list order; both return the first
    ''' match, so with duplicates the earlier entry wins.
    ''' </summary>
    Private aliletkenuclari As New List(Of BlockInsert)
    ''' <summary>
    ''' Polylines that GetIletkenPolylineByID searches in list order; the first ID match wins.
    ''' </summary>
    Private alpolylineler As New List(Of PolyLineObj)

    ''' <summary>
    ''' Pairs one polyline with one block, plus a processed flag and a sequence number, so one link
    ''' of a path can be carried as a single value.
    ''' </summary>
    Public Structure BaglantiYolu
        Public iletken As PolyLineObj
        Public direk As BlockInsert
        Public islemGordu As Boolean
        Public Numara As Integer
    End Structure

    ''' <summary>
    ''' Renumbers from the selected node. It resolves the node's block to its source number, resets
    ''' block values from that number and runs the calculation. It then collects the pole blocks
    ''' with that ID, stamps numbers on linked blocks whose BAGLIDIREK equals the source number, and
    ''' finally rebuilds the drawing from the source number with direk_no_guncelle raised.
    ''' </summary>
    Private Sub ButtonNumaralandirma_Click(sender As Object, e As EventArgs) Handles ButtonNumaralandirma.Click
        If PoleTree.SelectedNode Is Nothing Then
            MsgBox(hatNoktasıSeçilmedi)
            Exit Sub
        End If
        edsClass.direk_no_guncelle = False

        CableCalculator.Labels2.Clear()
        'Direkleri temizle
        ActiveDocumentHost.ActiveDoc1.ModelSpace.ClearSelection()

        Dim no As Integer = 0
        ' TreeNode.ToString puts the type name before the text, and that prefix stays in field 0,
        ' so field 1 is still the block ID; the implicit conversion to Integer throws if that
        ' field is not numeric.
        Dim hedef_enerji_nodu As Integer = PoleTree.SelectedNode.ToString.Split("|")(1)

        ' Finds the block with that ID and reads its kaynakNodu value; if none is found, or the
        ' value is 0, no stays 0 and is passed on as it is.
        For Each lay As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()
            For Each ent In lay.CollectionEntities
                ' Layer entity collections hold GCHandle pointers, so each entry is turned back
                ' into its managed Entity through the handle's Target.
                Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)
                If nesne.Type = ENTYPE.BLOCKINSERT Then
                    If nesne.ID = hedef_enerji_nodu Then
                        Dim ag As BlockInsert = nesne
                        If ag.Attributes.ContainsKey(kaynakNodu) Then
                            no = ag.Attributes(kaynakNodu).DefaultValue
                            ' This leaves only the entity loop; the check after it stops the layer
                            ' loop once no is nonzero.
                            Exit For
                        End If

                    End If
                End If
            Next
            If no <> 0 Then Exit For

        Next

        ' Values are reset from the source number first, then the calculation runs; the export
        ' handler uses the same reset-then-calculate order in the marker modes.
        BlockAttributeUpdater.ResetBlockValues(no)

        ' gecici_enerji is raised only for the duration of this call and lowered right after; the
        ' other button handlers bracket their calculation and regeneration calls the same way.
        edsClass.gecici_enerji = True
        gerilim_hazirla()
        edsClass.gecici_enerji = False

        ' From here to the end of the handler, direk_no_guncelle stays True, covering both
        ' ApplyPoleNumber and RegenerateDrawing.
        edsClass.direk_no_guncelle = True
        ' gerilim_hazirla has just filled SpareBlocks for its own node; clearing it means the list
        ' holds only the pole blocks found below.
        CableCalculator.SpareBlocks.Clear()

        For Each lay As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()
            ' Layer names are compared uppercased, so these names match only if the constants are
            ' uppercase as well.
            If lay.Name.ToUpper = ConstLar.LinePowerLayerName Or lay.Name.ToUpper = ConstLar.LineLVPowerLayerName Then
                For Each ent In lay.CollectionEntities
                    Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)
                    If nesne.Type = ENTYPE.BLOCKINSERT AndAlso nesne.ID = hedef_enerji_nodu AndAlso nesne.TypeAlt = ENTALT.Direk Then
                        Dim ag2 As BlockInsert = nesne
                        CableCalculator.SpareBlocks.Add(ag2)
                    End If
                Next
            End If
            ' On these two layers only the ID and the pole subtype are tested before the cast.
            If lay.Name.ToUpper = AGTRAFOLayer Or lay.Name.ToUpper = TrAGCikisLayer Then
                For Each ent In lay.CollectionEntities
                    Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)

                    If nesne.ID = hedef_enerji_nodu AndAlso nesne.TypeAlt = ENTALT.Direk Then
                        Dim ag2 As BlockInsert = nesne
                        CableCalculator.SpareBlocks.Add(ag2)
                    End If
                Next
            End If
        Next

        For Each lay As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()
            ' Blocks on layers whose uppercased name contains any of the five NameConst markers
            ' are checked for a BAGLIDIREK link; names that also contain DirekKatLayer are
            ' skipped.
            If lay.Name.ToUpper.Contains(NameConst.cAyrac) Or lay.Name.ToUpper.Contains(NameConst.cTMAyrac) Or lay.Name.ToUpper.Contains(NameConst.cTMHucre) Or lay.Name.ToUpper.Contains(NameConst.cAGHucre) Or lay.Name.ToUpper.Contains(NameConst.cOGHucre) Then
                If Not lay.Name.ToUpper.Contains(DirekKatLayer) Then
                    For Each ent In lay.CollectionEntities
                        Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)
                        If nesne.Type = ENTYPE.BLOCKINSERT Then
                            Dim BagliBlokBlogu As BlockInsert = nesne
                            If BagliBlokBlogu.Attributes IsNot Nothing Then
                                If BagliBlokBlogu.Attributes.ContainsKey("BAGLIDIREK") Then

                                    ' Val yields 0 for text that does not start with a number, so
                                    ' an empty or non-numeric link reads as 0.
                                    Dim bagliobe As Integer = Val(BagliBlokBlogu.Attributes("BAGLIDIREK").DefaultValue)
                                    ' Compares the link with the source number of the first
                                    ' collected pole block; this needs SpareBlocks to hold at
                                    ' least one block, since indexing (0) on an empty list throws.
                                    If CInt(CableCalculator.SpareBlocks(0).Attributes(kaynakNodu).DefaultValue) = bagliobe Then
                                        CableCalculator.ApplyPoleNumber(BagliBlokBlogu, kaynakDegil)
                                    End If
                                End If

                            End If
                        End If

                    Next
                End If
            End If
        Next

        edsClass.gecici_enerji = True
        ' Rebuilds the drawing from the source number, again with gecici_enerji raised only around
        ' the call.
        CableCalculator.RegenerateDrawing(no)
        edsClass.gecici_enerji = False
        edsClass.direk_no_guncelle = False

        ' The three calls refresh the view in this order; the same sequence ends the symbol
        ' handlers below.
        ActiveDocumentHost.ActiveDoc1.Redraw(False) : ActiveDocumentHost.ActiveDoc1.Regen() : ActiveDocumentHost.ActiveDoc1.Redraw()
    End Sub
    ''' <summary>
    ''' Returns the first listed block whose origin lies closer to the point than half the block's
    ''' bounding-box width. For a width of 4, a point 1.5 away matches, and one exactly 2 away does
    ''' not, because the test is strict. Returns Nothing when no block is close enough.
    ''' </summary>
    Public Function GetDirekInsert(arananPt As Vector) As BlockInsert
        'Direk için vector arandık...
        For Each brk In aliletkenuclari
            If (brk.Origin - arananPt).Lenght < brk.BOundingBox.Width / 2 Then
                Return brk
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Linear search by ID; returns Nothing when no polyline has it.
    ''' </summary>
    Public Function GetIletkenPolylineByID(arananID As Integer) As PolyLineObj
        For Each brk In alpolylineler
            If brk.ID = arananID Then
                Return brk
            End If
        Next
        Return Nothing

    End Function
    ''' <summary>
    ''' The same ID search over the pole list; returns the first match or Nothing.
    ''' </summary>
    Public Function GetDirekByID(arananID As Integer) As BlockInsert
        'Direk için vector arandık...
        For Each brk In aliletkenuclari
            If brk.ID = arananID Then
                Return brk
            End If
        Next
        Return Nothing

    End Function
    ''' <summary>
    ''' Adds an attribute whose Name equals its key, with the given value as DefaultValue; no check
    ''' for an existing key is made here, unlike the readers elsewhere that test ContainsKey first.
    ''' </summary>
    Public Sub direkAttributeEkle(direk1 As BlockInsert, name As String, value As String)
        Dim ATStr As AttributeStructureShort
        ATStr = New AttributeStructureShort
        ATStr.Name = name
        ATStr.DefaultValue = value
        direk1.Attributes.Add(name, ATStr)
    End Sub

    ''' <summary>
    ''' Sets up the form for one of three modes. With SecilenNoktaGerilimDusumu set, the tree lists
    ''' the user's selected pole blocks of four categories. Otherwise, if the form Text contains one
    ''' of four marker strings, the tree lists each block CollectDistributionBlocks gathered.
    ''' Otherwise it builds a three-level tree: ExcelSAR blocks at the top, the pole numbers from
    ''' each one's BagliElemanList below them, and the other distribution blocks that list that pole
    ''' at the bottom.
    ''' </summary>
    Private Sub Gerilim_LoadEDG(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Raised for as long as the form is open; Closing_form lowers it again.
        ActiveDocumentHost.iletkenrenklendirmeyap = True
        PoleTree.Nodes.Clear()
        ExistingNumberCheck.Checked = False
        DiversityGroup.Visible = False
        FacilityCombo.SelectedIndex = 0
        Me.Width = 326
        EarthingButton.Left = BulkLightingButton.Left
        ButtonGerilim.Left = BulkLightingButton.Left
        ButtonNumaralandirma.Left = BulkLightingButton.Left

        ' All six buttons share one row at 300 and the three groups share one spot at 180, so the
        ' visibility settings below decide which group is seen.
        CancelButton.Top = 6 * 50
        VoltageExcelButton.Top = 6 * 50
        ButtonGerilim.Top = 6 * 50
        BulkLightingButton.Top = 6 * 50
        EarthingButton.Top = 6 * 50
        ButtonNumaralandirma.Top = 6 * 50

        DiversityGroup.Left = 6
        DiversityGroup.Top = 3 * 60

        NumberGroup.Left = 6
        NumberGroup.Top = 3 * 60

        ArmGroup.Left = 6
        ArmGroup.Top = 3 * 60

        ' Assigning Checked raises the change handlers when the value changes, and they save the
        ' setting and write the same value back to edsClass.
        LockedNumberCheck.Checked = edsClass.Numaralandir_kilitli_direk
        ExistingNumberCheck.Checked = edsClass.Numaralandir_mevcut_direk
        If SecilenNoktaGerilimDusumu Then

            NumberGroup.Visible = False
            ArmGroup.Visible = False
            DiversityGroup.Visible = True
            ButtonGerilim.Enabled = True
            VoltageExcelButton.Enabled = True
            ' Values are reset from 0 before the blocks are collected, and the form Text is passed
            ' on as the mode marker.
            BlockAttributeUpdater.ResetBlockValues(0)
            NetworkPlanner.CollectDistributionBlocks(Me.Text)
            For Each lay As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers
                For Each ent In lay.CollectionEntities

                    Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)

                    ' Only entities the user has selected in the drawing can become tree nodes.
                    If nesne.Selected Then
                        If nesne.Type = ENTYPE.BLOCKINSERT Then
                            If nesne.TypeAlt = ENTALT.Direk Then
                                Dim ag As BlockInsert = nesne
                                Dim katagori As String = kaynakDegil

                                If ag.Attributes.ContainsKey(DirekEnStr) Then
                                    katagori = ag.Attributes(DirekEnStr).DefaultValue

                                    ' A pole is listed only when its DirekEnStr category equals
                                    ' one of these four constants and it also carries an
                                    ' enerjiKategori value.
                                    If katagori = DirekTrafoTesis OrElse katagori = DirekTrafoAyrac OrElse katagori = DirekAyrac OrElse katagori = DirekKat Then
                                        If ag.Attributes.ContainsKey(enerjiKategori) Then
                                            Dim enerjid As Object = ag.Attributes(enerjiKategori).DefaultValue
                                            ' The node text is the category, then
                                            ' enerjiLayerAyrac, then the block ID; the handlers
                                            ' read the ID back as the second "|" field.
                                            PoleTree.Nodes.Add((enerjid & enerjiLayerAyrac) & ag.ID)


                                        End If

                                    End If
                                End If

                            End If
                        End If
                    End If
                Next
            Next
        Else
            ' The same four marker checks appear again in gerilim_hazirla and the export handler,
            ' so a form opened in a marker mode follows the marker paths there as well.
            If (Text.Contains(hatsonubaglanmısmı)) Or (Text.Contains(ExcelMetraj)) Or (Text.Contains(ExcelGerilimDüşümü)) Or (Text.Contains(ExcelSayacDagilim)) Then

                BlockAttributeUpdater.ResetBlockValues(0)
                NetworkPlanner.CollectDistributionBlocks(Text)
                For Each ag As BlockInsert In CableCalculator.SpareBlocks

                    ' Blocks without enerjiKategori are listed under TrAgCikis.
                    Dim katagori As String = TrAgCikis
                    If ag.Attributes.ContainsKey(enerjiKategori) Then
                        katagori = ag.Attributes(enerjiKategori).DefaultValue
                    End If
                    PoleTree.Nodes.Add(katagori & enerjiLayerAyrac & ag.ID)

                Next
                ' With nothing listed, the three action buttons are disabled, since each of them
                ' needs a selected node.
                If PoleTree.Nodes.Count = 0 Then
                    ButtonGerilim.Enabled = False
                    VoltageExcelButton.Enabled = False
                    ButtonNumaralandirma.Enabled = False
                Else
                    ButtonGerilim.Enabled = True
                    VoltageExcelButton.Enabled = True
                    ButtonNumaralandirma.Enabled = True
                End If
            Else
                ' Default mode: every distribution block is collected.
                NetworkPlanner.CollectAllDistributionBlocks(Text)
                PoleTree.Visible = True
                Dim alexc As New List(Of BlockInsert)
                Dim bastanSecilenler As List(Of TreeNode)
                For Each ag As BlockInsert In CableCalculator.SpareBlocks
                    ' Blocks whose block name contains ExcelSAR become top nodes; every other
                    ' block goes into alexc, to be placed under pole numbers later.
                    If ag.blok1.Name.Contains(ExcelSAR) Then
                        Dim katagori As String = TrAgCikis
                        If ag.Attributes.ContainsKey(enerjiKategori) Then
                            katagori = ag.Attributes(enerjiKategori).DefaultValue
                        End If
                        Dim trafonode As New TreeNode

                        ' The suffix keeps the ID as the second "|" field, and gerilim_hazirla
                        ' looks for this suffix to decide whether to call RefreshActiveDoc.
                        trafonode.Text = katagori & enerjiLayerAyrac & ag.ID & "| Bağlı Eleman Listesi"
                        PoleTree.Nodes.Add(trafonode)
                    Else
                        alexc.Add(ag)
                    End If
                Next
                bastanSecilenler = New List(Of TreeNode)

                ' Selecting each top node in turn raises AfterSelect for it, which refills
                ' SpareBlocks and DiversityTextBox. The last node stays selected, so
                ' gerilim_hazirla below runs for that node. With an empty tree, SelectedNode stays
                ' Nothing, and gerilim_hazirla shows its message and returns.
                For Each n1 As TreeNode In PoleTree.Nodes
                    PoleTree.SelectedNode = n1
                    bastanSecilenler.Add(n1)

                Next
                BlockAttributeUpdater.ResetBlockValues(0)
                gerilim_hazirla()

                For Each n1 As TreeNode In bastanSecilenler

                    ' Field 1 of the node text is the block ID; it is kept as a string and
                    ' compared with entity IDs by implicit conversion.
                    Dim no As String = n1.Text.Split("|")(1)
                    Dim direk As BlockInsert = Nothing

                    For Each lay As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()
                        ' The block is searched on six power and cable layers; Exit For leaves
                        ' only the entity loop, so a block with the same ID on a later layer
                        ' replaces the earlier find.
                        If lay.Name.ToUpper = ConstLar.LinePowerLayerName Or lay.Name.ToUpper = ConstLar.LineLVPowerLayerName Or lay.Name.ToUpper = LineAGPowerLayerName Or lay.Name.ToUpper = LineLVCBName Or lay.Name.ToUpper = LineAGCBName Or lay.Name.ToUpper = LineOGCBName Then
                            For Each ent In lay.CollectionEntities
                                Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)

                                If nesne.Type = ENTYPE.BLOCKINSERT AndAlso nesne.ID = no Then
                                    direk = nesne
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                    If direk IsNot Nothing AndAlso direk.Attributes.ContainsKey(BagliElemanList) Then
                        Dim bagli As String = direk.Attributes(BagliElemanList).DefaultValue
                        If bagli IsNot Nothing Then
                            ' BagliElemanList holds pole numbers separated by "|".
                            Dim str() As String = bagli.Split("|")

                            ' A trailing field equal to kaynakDegil is dropped, so {12, 15,
                            ' kaynakDegil} becomes {12, 15}; a list made of that single field
                            ' becomes an empty array and adds no children.
                            If (str(str.Count - 1) = kaynakDegil) Then
                                ReDim Preserve str(str.Count - 2)
                            End If
                            ' The Integer loop variable converts each field, so a non-numeric
                            ' field throws here.
                            For Each bg As Integer In str
                                Dim n2 As New TreeNode
                                n2.Text = direkNodePrefix & bg
                                n1.Nodes.Add(n2)


                                For Each blok In alexc

                                    ' Matches whole "|" fields of the primary label, so pole 1
                                    ' does not match the label 12|15 but does match 1|15. A block
                                    ' whose label lists several poles appears under each of them.
                                    If CableCalculator.ReadPrimaryLabel(blok).Split("|").Contains(CStr(bg)) Then

                                        Dim katagori As String = YukDegil
                                        If blok.Attributes.ContainsKey(enerjiKategori) Then
                                            katagori = blok.Attributes(enerjiKategori).DefaultValue
                                        End If
                                        Dim n3 As New TreeNode

                                        ' The grandchild text ends with enerji_temp_ayrac after
                                        ' the ID.
                                        n3.Text = katagori & enerjiLayerAyrac & blok.ID & enerji_temp_ayrac
                                        n2.Nodes.Add(n3)
                                    End If

                                Next

                            Next


                        End If
                    End If
                Next

                ' Unlike the marker branch, a non-empty tree here enables only two buttons and
                ' leaves ButtonNumaralandirma as it was.
                If PoleTree.Nodes.Count = 0 Then
                    ButtonGerilim.Enabled = False
                    VoltageExcelButton.Enabled = False
                    ButtonNumaralandirma.Enabled = False
                Else
                    ButtonGerilim.Enabled = True
                    VoltageExcelButton.Enabled = True

                End If
            End If
            ' Each If below runs on its own, so when Text holds several markers, the last matching
            ' block sets the final state; DiversityGroup, shown for sayacdagilim, is hidden again
            ' by any of the three later matches.
            NumberGroup.Visible = False
            ArmGroup.Visible = False
            If Text.Contains(sayacdagilim) Then DiversityGroup.Visible = True

            If Text.Contains(ExcelGerilimDüşümü) Then

                ButtonGerilim.Visible = False
                VoltageExcelButton.Visible = False
                ButtonNumaralandirma.Visible = False
                EarthingButton.Visible = True
                DiversityGroup.Visible = False


            End If
            If Text.Contains(ExcelMetraj) Then

                ButtonGerilim.Visible = False
                VoltageExcelButton.Visible = False
                ButtonNumaralandirma.Visible = True
                EarthingButton.Visible = False
                NumberGroup.Visible = True

                DiversityGroup.Visible = False
            End If
            If Text.Contains(ExcelSayacDagilim) Then

                ButtonGerilim.Visible = False
                VoltageExcelButton.Visible = False
                ButtonNumaralandirma.Visible = False
                EarthingButton.Visible = False
                NumberGroup.Visible = False
                BulkLightingButton.Visible = True
                ArmGroup.Visible = True
                ' Setting index 0 raises SelectedIndexChanged, which fills ArmatureCombo with the
                ' matching items.
                SystemTypeCombo.SelectedIndex = 0
                DiversityGroup.Visible = False
            End If

        End If

    End Sub
    Private Sub Closing_form(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        ' Lowers the flag that the Load handler raised.
        ActiveDocumentHost.iletkenrenklendirmeyap = False
    End Sub
    Private Sub ButtonCikis_click(sender As Object, e As EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the calculation for the selected node and shows CableCalculator.Notes. The notes are
    ''' joined, each followed by three line breaks, then copied to the clipboard and shown in a
    ''' modal, resizable window with a scrolling text box.
    ''' </summary>
    Private Sub ButtonExcel_Click(sender As Object, e As EventArgs) Handles ButtonGerilim.Click
        If PoleTree.SelectedNode Is Nothing Then
            MsgBox(hatNoktasıSeçilmedi)
            Exit Sub
        End If
        edsClass.gecici_enerji = True
        gerilim_hazirla()
        edsClass.gecici_enerji = False

        Dim message2 As String = kaynakDegil
        Dim tb As TextBox
        ' message2 starts as kaynakDegil, so it differs from that value only when Notes has at
        ' least one entry; with none, nothing is copied or shown.
        For Each enrc As String In CableCalculator.Notes

            message2 = message2 & enrc & System.Environment.NewLine & System.Environment.NewLine & System.Environment.NewLine

        Next

        If message2 <> kaynakDegil Then
            Clipboard.SetText(message2)
            Dim f As New Form With {
                .StartPosition = FormStartPosition.CenterScreen,
                .FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
                }
            tb = New TextBox
            f.Controls.Add(tb)
            f.Size = New Size(1000, 600)
            tb.Multiline = True
            tb.Dock = DockStyle.Fill
            tb.Text = message2
            tb.ScrollBars = ScrollBars.Vertical
            ' Places the caret at the end of the text with nothing selected.
            tb.SelectionStart = tb.Text.Length
            tb.SelectionLength = 0
            f.Focus()
            ' ShowDialog blocks until the window is closed.
            f.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Opens a new workbook through late-bound COM automation and writes fixed header labels into
    ''' rows 1 to 27, then shows the application with gridlines hidden. Each cell address is a
    ''' column prefix joined with a row number, for example hdr1 &amp; 4 for row 4 of that column.
    ''' </summary>
    Public Sub excel_gerilim()
        Dim xapp As Object = CreateObject(ExcelLibraryName, kaynakDegil)
        Dim xwb As Object = xapp.Workbooks.Add
        ' Worksheets is indexed from 1, so this is the first sheet.
        Dim xsh As Object = xwb.Worksheets()(1)

        xsh.Range(hdr1 & 1).Value = hdrbaslik1
        xsh.Range(hdr3 & 1).Value = hdrbaslik2
        xsh.Range(hdr3 & 2).Value = hdrbaslik21

        xsh.Range(hdr1 & 4).Value = hdrbaslik3
        xsh.Range(hdr1 & 5).Value = hdrbaslik4
        xsh.Range(hdr1 & 6).Value = hdrbaslik5

        xsh.Range(hdr1 & 7).Value = hdrbaslik6
        xsh.Range(hdr2 & 7).Value = hdrbaslik61
        xsh.Range(hdr1 & 8).Value = hdrbaslik7
        xsh.Range(hdr2 & 8).Value = hdrbaslik71
        xsh.Range(hdr1 & 9).Value = hdrbaslik8
        xsh.Range(hdr1 & 10).Value = hdrbaslik9
        xsh.Range(hdr1 & 11).Value = hdrbaslik10
        xsh.Range(hdr1 & 12).Value = hdrbaslik11
        xsh.Range(hdr1 & 13).Value = hdrbaslik12
        xsh.Range(hdr1 & 14).Value = hdrbaslik13
        xsh.Range(hdr1 & 15).Value = hdrbaslik14
        xsh.Range(hdr1 & 16).Value = hdrbaslik15
        xsh.Range(hdr1 & 17).Value = hdrbaslik16
        xsh.Range(hdr1 & 18).Value = hdrbaslik17
        xsh.Range(hdr1 & 19).Value = hdrbaslik18
        xsh.Range(hdr1 & 20).Value = hdrbaslik19
        xsh.Range(hdr1 & 21).Value = hdrbaslik20
        xsh.Range(hdr1 & 22).Value = hdrbaslik16
        xsh.Range(hdr1 & 23).Value = hdrbaslik22
        xsh.Range(hdr1 & 24).Value = hdrbaslik23
        xsh.Range(hdr1 & 25).Value = hdrbaslik24
        xsh.Range(hdr1 & 26).Value = hdrbaslik25
        xsh.Range(hdr1 & 27).Value = hdrbaslik26

        xwb.Application.ActiveWindow.DisplayGridlines = False
        xapp.Visible = True
        xapp.ScreenUpdating = True
        ' Dropping the three references lets the COM objects be released.
        xsh = Nothing
        xwb = Nothing
        xapp = Nothing
    End Sub

    ''' <summary>
    ''' The common calculation step. It resets Scale, Grids and Notes, then resolves the selected
    ''' node to a block ID (no) and to that block's source number (secilenoktano). It rebuilds
    ''' SpareBlocks from the pole blocks with that ID, reading their scale value on the way. Finally
    ''' it either regenerates the drawing and builds padded tables (marker modes) or builds the drop
    ''' table for the ID.
    ''' </summary>
    Public Sub gerilim_hazirla()
        PaletteLoader.Scale = 1
        CableCalculator.Grids.Clear()
        CableCalculator.Notes.Clear()
        edsClass.direk_no_guncelle = False
        Dim no As Integer = 0
        If PoleTree.SelectedNode Is Nothing Then
            MsgBox(hatNoktasıSeçilmedi)
            Exit Sub
        End If
        ' A node whose text lacks enerjiLayerAyrac is treated the same as having no selection.
        If PoleTree.SelectedNode.Text.Contains(enerjiLayerAyrac) = False Then
            MsgBox(hatNoktasıSeçilmedi)
            Exit Sub
        End If

        ' Field 1 of the text is the block ID; the implicit conversion throws for non-numeric
        ' text.
        no = PoleTree.SelectedNode.Text.Split("|")(1)
        Dim secilenoktano As Integer = 0
        'enerjili tepe trafosundan başlarsak gerilim düşümü
        If SecilenNoktaGerilimDusumu Then
            ' In selected-point mode the ID can be replaced. The first selected pole of the four
            ' categories that has a BAGLIDIREK link supplies the source number, and a pole on a
            ' layer containing cOGPowerLayer whose kaynakNodu equals that number supplies the new
            ' ID. For example, BAGLIDIREK 7 and such a pole with ID 310 and kaynakNodu 7 give no =
            ' 310 and secilenoktano = 7.
            SecilenNoktaGerilimDusumu_ID = no
            For Each lay As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()

                If Not lay.Name.ToUpper.Contains(DirekKatLayer) Then
                    For Each ent In lay.CollectionEntities
                        Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)

                        If nesne.Selected Then
                            If nesne.Type = ENTYPE.BLOCKINSERT Then
                                If nesne.TypeAlt = ENTALT.Direk Then
                                    Dim ag As BlockInsert = nesne
                                    If ag.Attributes IsNot Nothing Then
                                        If ag.Attributes.ContainsKey(DirekEnStr) Then
                                            Dim katagori As Object = ag.Attributes(DirekEnStr).DefaultValue
                                            If katagori = DirekTrafoTesis OrElse katagori = DirekTrafoAyrac OrElse katagori = DirekAyrac OrElse katagori = DirekKat Then
                                                If ag.Attributes.ContainsKey("BAGLIDIREK") Then
                                                    ' Val reads an empty or non-numeric link as 0, which
                                                    ' later ends in the DireknotYok message.
                                                    secilenoktano = Val(ag.Attributes("BAGLIDIREK").DefaultValue)

                                                    For Each lay2 As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()
                                                        If lay2.Name.Contains(cOGPowerLayer) Then

                                                            For Each ent2 In lay2.CollectionEntities
                                                                Dim nesne2 = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent2).Target, Entity)
                                                                If nesne2.Type = ENTYPE.BLOCKINSERT AndAlso nesne2.TypeAlt = ENTALT.Direk Then
                                                                    Dim ag2 As BlockInsert = nesne2
                                                                    If ag2.Attributes.ContainsKey(kaynakNodu) Then
                                                                        If secilenoktano = Val(ag2.Attributes(kaynakNodu).DefaultValue) Then
                                                                            no = ag2.ID
                                                                            GoTo NoktaBulundu
                                                                        End If

                                                                    End If
                                                                End If
                                                            Next
                                                        End If
                                                    Next
                                                    ' Reached when no cOGPowerLayer pole matches: no
                                                    ' keeps the tree ID, secilenoktano keeps the link
                                                    ' value, and the generic lookup below is skipped in
                                                    ' both cases.
                                                    GoTo NoktaBulundu
                                                End If
                                            End If
                                        End If
                                    End If


                                End If
                            End If
                        End If
                    Next

                End If

            Next
        End If
        ' Generic lookup: the block with ID no supplies secilenoktano from its kaynakNodu, and the
        ' scan stops at the first such block whose value is nonzero.
        Dim blkref As BlockInsert
        For Each lay As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()

            For Each ent In lay.CollectionEntities

                Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)

                If nesne.Type = ENTYPE.BLOCKINSERT Then
                    If nesne.ID = no Then
                        blkref = nesne
                        If blkref.Attributes.ContainsKey(kaynakNodu) Then
                            secilenoktano = blkref.Attributes(kaynakNodu).DefaultValue
                            Exit For

                        End If
                    End If
                End If


            Next
            If secilenoktano <> 0 Then Exit For
        Next
NoktaBulundu:
        ' A zero source number, whether the block was not found or its value read as 0, ends the
        ' step with a message naming the ID.
        If secilenoktano = 0 Then
            MsgBox(no & DireknotYok)
            Exit Sub
        End If
        ' SpareBlocks is rebuilt from the pole blocks with ID no on four power and cable layers,
        ' and on the AGTRAFO and TrAGCikis layers.
        CableCalculator.SpareBlocks.Clear()
        For Each lay As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()
            If lay.Name.ToUpper = ConstLar.LinePowerLayerName Or lay.Name.ToUpper = ConstLar.LineLVPowerLayerName Or lay.Name.ToUpper = LineAGPowerLayerName Or lay.Name.ToUpper = LineLVCBName Then
                For Each ent In lay.CollectionEntities
                    Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)
                    If nesne.Type = ENTYPE.BLOCKINSERT AndAlso nesne.ID = no AndAlso nesne.TypeAlt = ENTALT.Direk Then
                        Dim ag2 As BlockInsert = nesne

                        CableCalculator.SpareBlocks.Add(ag2)
                        If ag2.Attributes.ContainsKey(kaynakPropTransformOrani) Then
                            Dim tempstr As String = ag2.Attributes(kaynakPropTransformOrani).DefaultValue

                            ' An attribute equal to kaynakDegil is replaced by kablokat before it
                            ' is shown and parsed.
                            If tempstr = kaynakDegil Then
                                tempstr = kablokat
                            End If
                            DiversityTextBox.Text = tempstr
                            ' A positive value is read as a percentage: 80 gives Scale 0.8 and 150
                            ' gives 1.5. Zero or non-numeric text shows Diversiteerror2 and keeps
                            ' the Scale of 1 set at the start of the method.
                            If Val(tempstr) > 0 Then
                                PaletteLoader.Scale = CDbl(tempstr)
                                PaletteLoader.Scale = PaletteLoader.Scale / 100
                                If PaletteLoader.Scale < 0 Then
                                    PaletteLoader.Scale = 1
                                    MsgBox(Diversiteerror)
                                End If
                            Else
                                MsgBox(Diversiteerror2)
                            End If
                        End If
                    End If
                Next
            End If
            If lay.Name.ToUpper = AGTRAFOLayer Or lay.Name.ToUpper = TrAGCikisLayer Then


                For Each ent In lay.CollectionEntities
                    Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)

                    ' On these two layers the entity type is not tested, only the ID and the pole
                    ' subtype.
                    If nesne.ID = no AndAlso nesne.TypeAlt = ENTALT.Direk Then
                        Dim ag2 As BlockInsert = nesne
                        CableCalculator.SpareBlocks.Add(ag2)
                    End If

                Next
            End If
        Next

        ' The marker modes take a separate path: the drawing is rebuilt from the source node
        ' number, and gerilim_hazirla_ag gets the block ID.
        If (Text.Contains(hatsonubaglanmısmı)) Or (Text.Contains(ExcelMetraj)) Or (Text.Contains(ExcelGerilimDüşümü)) Or (Text.Contains(ExcelSayacDagilim)) Then
            ' The marker modes use the source number for regeneration and the block ID for the
            ' tables.
            CableCalculator.RegenerateDrawing(secilenoktano)
            gerilim_hazirla_ag(no)
            Exit Sub
        End If

        Dim bagliListeSecildi As Boolean = False
        ' Top nodes built for ExcelSAR blocks in the default Load branch carry this suffix; for
        ' those, the active document is refreshed before the table is built.
        If PoleTree.SelectedNode IsNot Nothing AndAlso PoleTree.SelectedNode.Text.Contains(" Bağlı Eleman Listesi") Then
            bagliListeSecildi = True
        End If
        If bagliListeSecildi Then
            CableCalculator.RefreshActiveDoc()
        End If
        ' Grids and Notes, cleared at the start of this method, are read by the callers after it
        ' returns.
        CableCalculator.BuildDropTable(no)
    End Sub
    ''' <summary>
    ''' Marker modes: builds the drop table for block no and gives each grid the 25 rows (0 to 24)
    ''' that the marker-mode export fills; the added rows start empty.
    ''' </summary>
    Private Sub gerilim_hazirla_ag(ByVal no As Integer)
        CableCalculator.BuildDropTable(no)
        For i As Integer = 0 To CableCalculator.Grids.Count - 1
            Dim grid As String(,) = CableCalculator.Grids(i)
            ' For example, a grid with upper bounds (16, 8) becomes one with bounds (24, 8): rows
            ' 0 to 16 are copied and rows 17 to 24 stay Nothing. Grids that already have 25 or
            ' more rows are kept unchanged.
            If grid.GetUpperBound(0) < 24 Then
                ' Array bounds in these declarations are upper indices, so (24, n) gives 25 rows.
                Dim wide(24, grid.GetUpperBound(1)) As String
                For r As Integer = 0 To grid.GetUpperBound(0)
                    For c As Integer = 0 To grid.GetUpperBound(1)
                        wide(r, c) = grid(r, c)
                    Next
                Next
                CableCalculator.Grids(i) = wide
            End If
        Next
    End Sub
    ''' <summary>
    ''' Exports the grids to a worksheet for the selected node. It resolves the node's source
    ''' number, runs the calculation, fills empty cells with kaynakDegil and hands Grids to
    ''' ExportGridsToWorksheet, showing a wait cursor for the whole run.
    ''' </summary>
    Private Sub Buttonetikdirekler_Click(sender As Object, e As EventArgs) Handles VoltageExcelButton.Click
        If PoleTree.SelectedNode Is Nothing Then
            MsgBox(hatNoktasıSeçilmedi)
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        Dim bulunannodestr As String = PoleTree.SelectedNode.Text.Split("|")(1)

        Dim no As Integer = 0
        For Each lay As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()
            For Each ent In lay.CollectionEntities
                Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)
                If nesne.Type = ENTYPE.BLOCKINSERT Then
                    If nesne.ID = bulunannodestr Then
                        Dim ag As BlockInsert = nesne
                        If ag.Attributes.ContainsKey(kaynakNodu) Then
                            no = ag.Attributes(kaynakNodu).DefaultValue

                            Exit For
                        End If
                    End If
                End If

            Next
            If no <> 0 Then Exit For

        Next
        ' Without a source number, the cursor is restored before the handler leaves.
        If no = 0 Then
            MsgBox(bulunannodestr & DireknotYok)
            Cursor = Cursors.Default
            Exit Sub
        End If
        ' Raised here for both branches and lowered after the export.
        edsClass.gecici_enerji = True
        If (Text.Contains(hatsonubaglanmısmı)) Or (Text.Contains(ExcelMetraj)) Or (Text.Contains(ExcelGerilimDüşümü)) Or (Text.Contains(ExcelSayacDagilim)) Then
            ' The marker modes reset block values from the source node first. Both modes export the
            ' grids to a worksheet.
            BlockAttributeUpdater.ResetBlockValues(no)
            gerilim_hazirla()
            For Each bl In CableCalculator.Grids
                ' The fill width comes from the column upper bound: 11 gives (11 - 1) / 2 - 1 = 4,
                ' so columns 1 to 3 are filled. The "/" yields a Double, which the Integer rounds,
                ' so 10 gives 3.5, which rounds to 4.
                Dim sol As Integer = (bl.GetUpperBound(1) - 1) / 2 - 1
                ' Rows 0 to 24 exist because gerilim_hazirla pads every grid to 25 rows in the
                ' same marker modes.
                For k = 0 To 24
                    For t = 1 To sol - 1
                        If bl(k, t) Is Nothing Then
                            bl(k, t) = kaynakDegil
                        End If
                    Next

                Next
            Next

            AngleDimensionTools.ExportGridsToWorksheet(CableCalculator.Grids)
        Else
            gerilim_hazirla()
            For Each bl In CableCalculator.Grids
                Dim sol As Integer = (bl.GetUpperBound(1) - 1) / 2 - 1
                ' Here only rows 0 to 16 are filled, so each grid is expected to have at least 17
                ' rows.
                For k = 0 To 16
                    For t = 1 To sol - 1
                        If bl(k, t) Is Nothing Then
                            bl(k, t) = kaynakDegil
                        End If
                    Next

                Next
            Next
            AngleDimensionTools.ExportGridsToWorksheet(CableCalculator.Grids)
        End If

        edsClass.gecici_enerji = False
        Cursor = Cursors.Default
    End Sub



    ''' <summary>
    ''' Enables the three actions only while a tree node is selected; it runs when this check box
    ''' changes, not when the selection changes.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged_EDG(sender As Object, e As EventArgs) Handles TrLowVoltageExitCheck.CheckedChanged
        If Not PoleTree.SelectedNode Is Nothing Then
            ButtonGerilim.Enabled = True
            VoltageExcelButton.Enabled = True
            ButtonNumaralandirma.Enabled = True
        Else
            ButtonGerilim.Enabled = False
            VoltageExcelButton.Enabled = False
            ButtonNumaralandirma.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Places direkTopraklamaKodu and AnahtarKodu symbols for the selected source. It collects the
    ''' source's pole blocks, clears the connection and chain records and regenerates them, then
    ''' keeps each chain record whose first field appears in no other record. Every connection
    ''' record pointing at such a pole then gets both symbols added to the block it references.
    ''' </summary>
    Private Sub ButtonDirekNumara_Click(sender As Object, e As EventArgs) Handles EarthingButton.Click
        If PoleTree.SelectedNode Is Nothing Then
            MsgBox(hatNoktasıSeçilmedi)
            Exit Sub
        End If
        edsClass.direk_no_guncelle = False
        CableCalculator.SpareBlocks.Clear()


        Dim bulunannodestr As Integer = PoleTree.SelectedNode.ToString.Split("|")(1)

        Dim no As Integer = 0
        Dim toprakmerkezindirekler As List(Of String)
        For Each lay As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()
            For Each ent In lay.CollectionEntities
                Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)
                If nesne.Type = ENTYPE.BLOCKINSERT Then
                    If nesne.ID = bulunannodestr Then
                        Dim ag2 As BlockInsert = nesne
                        If ag2.Attributes.ContainsKey(kaynakNodu) Then
                            no = ag2.Attributes(kaynakNodu).DefaultValue
                            Exit For
                        End If

                    End If
                End If
            Next
            If no <> 0 Then Exit For
        Next
        If no = 0 Then
            MsgBox(bulunannodestr & DireknotYok)
            Exit Sub
        End If
        ' Unlike gerilim_hazirla, only two power layer names are searched here, plus the AGTRAFO
        ' and TrAGCikis layers.
        For Each lay As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()
            If lay.Name.ToUpper = ConstLar.LinePowerLayerName Or lay.Name.ToUpper = ConstLar.LineLVPowerLayerName Then
                For Each ent In lay.CollectionEntities
                    Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)
                    If nesne.Type = ENTYPE.BLOCKINSERT AndAlso nesne.ID = bulunannodestr AndAlso nesne.TypeAlt = ENTALT.Direk Then
                        Dim ag2 As BlockInsert = nesne
                        CableCalculator.SpareBlocks.Add(ag2)
                    End If
                Next
            End If
            If lay.Name.ToUpper = AGTRAFOLayer Or lay.Name.ToUpper = TrAGCikisLayer Then
                For Each ent In lay.CollectionEntities
                    Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)

                    If nesne.ID = bulunannodestr Then

                        Dim ag2 As BlockInsert = nesne

                        If nesne.TypeAlt = ENTALT.Direk Then
                            CableCalculator.SpareBlocks.Add(ag2)
                        End If
                    End If
                Next
            End If
        Next

        ' Both record lists are cleared, so the loops below see only what RegenerateDrawing(no)
        ' adds for this source.
        CableCalculator.ConnectionRecords.Clear()
        CableCalculator.ChainRecords.Clear()
        edsClass.gecici_enerji = True
        CableCalculator.RegenerateDrawing(no)
        edsClass.gecici_enerji = False
        'ChainRecords içinde ilk direkten geçen ve bağlı 2.direkler olacak

        toprakmerkezindirekler = New List(Of String)
        ' A record's first field is kept only if no other record holds it in any field. With 5|6|7
        ' and 7|8, for example, 5 is kept and 7 is not, since 7 appears in 5|6|7. Records that are
        ' equal as strings are skipped against each other.
        For Each tp In CableCalculator.ChainRecords

            Dim dirno As String = tp.Split("|")(0)
            Dim blgt As Boolean = False
            For Each tp2 In CableCalculator.ChainRecords
                If tp = tp2 Then Continue For

                Dim ab() As String = tp2.Split("|")
                For k = 0 To ab.Length - 1

                    If ab(k) = dirno Then
                        blgt = True

                        Exit For
                    End If
                Next
                If blgt Then Exit For
            Next
            If blgt = False Then
                toprakmerkezindirekler.Add(dirno)

            End If

        Next

        For Each tp In toprakmerkezindirekler
            Dim tpdirno As Integer = tp
            ' Connection records are "|"-separated; field 2 is compared with the pole number, and
            ' field 0 names the block passed to FindBlockInsert.
            For Each dr3 In CableCalculator.ConnectionRecords
                Dim refno As Integer = CInt(dr3.Split("|")(0))
                If CInt(dr3.Split("|")(2)) = tpdirno Then
                    Dim direk = CableCalculator.FindBlockInsert(refno)
                    ' Blocks that FindBlockInsert cannot find are skipped.
                    If (direk Is Nothing = False) Then
                        sembolekle(direk, direkTopraklamaKodu)
                        sembolekle(direk, AnahtarKodu)
                    End If


                End If


            Next
        Next

        ActiveDocumentHost.ActiveDoc1.Redraw(False) : ActiveDocumentHost.ActiveDoc1.Regen() : ActiveDocumentHost.ActiveDoc1.Redraw()

        edsClass.direk_no_guncelle = False

    End Sub
    ''' <summary>
    ''' Adds one symbol next to a pole block, after removing any earlier copy of the same symbol for
    ''' that pole's source number, so repeated runs do not stack copies.
    ''' </summary>
    Public Sub sembolekle(entdirek As BlockInsert, sembol As String)
        ' The default spot is a third of the block height below the origin, unrotated; origin (10,
        ' 20) and height 9 give (10, 17). AnahtarKodu uses the same spot, direkTopraklamaKodu goes
        ' a third of the height to the left rotated -90, and HAT_ALCAK_SEM goes half the width to
        ' the right rotated 90.
        Dim sprypt As Vector = entdirek.Origin - New Vector(0, 1, 0) * entdirek.BOundingBox.Height / 3
        Dim ang As New Vector(0, 0, 0)
        If sembol = AnahtarKodu Then
            sprypt = entdirek.Origin - New Vector(0, 1, 0) * entdirek.BOundingBox.Height / 3
            ang = New Vector(0, 0, 0)
        End If
        If sembol = direkTopraklamaKodu Then
            sprypt = entdirek.Origin - New Vector(1, 0, 0) * entdirek.BOundingBox.Height / 3
            ang = New Vector(0, 0, -90)
        End If
        If sembol = "HAT_ALCAK_SEM" Then
            sprypt = entdirek.Origin + New Vector(1, 0, 0) * entdirek.BOundingBox.Width / 2
            ang = New Vector(0, 0, 90)
        End If


        ' Both attributes are read without a ContainsKey check, so the pole block must carry
        ' kaynakNodu and ToprakInfo.
        Dim direkenergid As Integer = entdirek.Attributes(kaynakNodu).DefaultValue
        Dim toprakA As String = entdirek.Attributes(ToprakInfo).DefaultValue
        Dim RefArr As ArrayList = New ArrayList ' arraylist
        Dim bn As String
        For Each lay As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()
            ' Only visible, unfrozen layers are searched, so copies on hidden or frozen layers
            ' stay in place.
            If (lay.IsVisible And Not lay.isFrozen) Then
                For Each entitycntr In lay.CollectionEntities
                    Dim entitty = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(entitycntr).Target, Entity)
                    Dim basetype As ENTYPE = entitty.Type


                    If basetype = ENTYPE.BLOCKINSERT Then
                        If entitty.TypeAlt = ENTALT.LevhaSembol Then
                            Dim blk As BlockInsert = DirectCast(entitty, BlockInsert)
                            If blk.Attributes.ContainsKey(kaynakNodu) AndAlso (CInt(blk.Attributes(kaynakNodu).DefaultValue) = direkenergid And blk.blok1.Name = sembol) Then
                                ' Handles are only collected here and removed afterwards, which
                                ' keeps the removal out of the loops that enumerate those
                                ' collections.
                                RefArr.Add(entitycntr)

                            End If

                        End If


                    End If

                Next
            End If
        Next
        For i = 0 To RefArr.Count - 1
            Try

                ' Each entity is removed from its own layer's collection; a failing removal is
                ' ignored and the rest go on.
                DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(RefArr(i)).Target, Entity)._Layer.CollectionEntities.Remove(RefArr(i))
            Catch ex As Exception
            End Try
        Next
        RefArr = Nothing
        bn = sembol

        ' The symbol is drawn in color index 32 and carries the pole's source number and
        ' ToprakInfo value.
        entdirek.direk_topraklama__sembol_ekle(sprypt, ang, bn, direkenergid, New AciColor(32), toprakA)
        entdirek.regen()
    End Sub
    ''' <summary>
    ''' Saves the choice with SaveSetting and mirrors it into edsClass, which the Load handler reads
    ''' back.
    ''' </summary>
    Private Sub CheckMevcutDirekNumara_CheckedChanged(sender As Object, e As EventArgs) Handles ExistingNumberCheck.CheckedChanged
        SaveSetting(arm_ayargrubu, nesne_degiskenleri, Numaralandir_mevcut_Atlanamayan, ExistingNumberCheck.Checked)
        edsClass.Numaralandir_mevcut_direk = ExistingNumberCheck.Checked

    End Sub

    ''' <summary>
    ''' Places symbols chosen by SystemTypeCombo and ArmatureCombo along the chains of the selected
    ''' source. The chain records are merged into one pole order, longest first. Every pole in that
    ''' order, or every second one when DirectAttachCheck is set, then has its old symbols removed
    ''' and a new one added.
    ''' </summary>
    Private Sub ButtonTopluArmatur_Click(sender As Object, e As EventArgs) Handles BulkLightingButton.Click
        If PoleTree.SelectedNode Is Nothing Then
            MsgBox(hatNoktasıSeçilmedi)
            Exit Sub
        End If
        edsClass.direk_no_guncelle = False
        CableCalculator.SpareBlocks.Clear()

        Dim bulunannodestr As Integer = PoleTree.SelectedNode.ToString.Split("|")(1)
        bulunannodestr = PoleTree.SelectedNode.Text.Split("|")(1)
        Dim no As Integer = 0

        For Each lay As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()

            For Each ent In lay.CollectionEntities
                Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)
                If nesne.Type = ENTYPE.BLOCKINSERT AndAlso nesne.ID = bulunannodestr Then
                    Dim ag As BlockInsert = nesne
                    If ag.Attributes.ContainsKey(kaynakNodu) Then
                        no = ag.Attributes(kaynakNodu).DefaultValue

                        Exit For
                    End If
                End If
            Next
            If no <> 0 Then Exit For
        Next
        If no = 0 Then
            MsgBox(bulunannodestr & DireknotYok)
            Exit Sub
        End If
        For Each lay As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()
            If lay.Name.ToUpper = ConstLar.LinePowerLayerName Or lay.Name.ToUpper = ConstLar.LineLVPowerLayerName Then
                For Each ent In lay.CollectionEntities
                    Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)
                    If nesne.Type = ENTYPE.BLOCKINSERT AndAlso nesne.ID = bulunannodestr Then
                        Dim ag2 As BlockInsert = nesne
                        If nesne.TypeAlt = ENTALT.Direk Then
                            CableCalculator.SpareBlocks.Add(ag2)
                        End If
                    End If
                Next
            End If
            If lay.Name.ToUpper = AGTRAFOLayer Or lay.Name.ToUpper = TrAGCikisLayer Then
                For Each ent In lay.CollectionEntities
                    Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)

                    If nesne.ID = bulunannodestr Then
                        Dim ag2 As BlockInsert = nesne
                        If nesne.TypeAlt = ENTALT.Direk Then
                            CableCalculator.SpareBlocks.Add(ag2)
                        End If


                    End If
                Next
            End If
        Next


        CableCalculator.ConnectionRecords.Clear()
        CableCalculator.ChainRecords.Clear()
        edsClass.gecici_enerji = True
        CableCalculator.RegenerateDrawing(no)
        edsClass.gecici_enerji = False

        Dim siraliDirekler As List(Of Integer)
        Dim atlamaIzni As Boolean
        Dim adim As Integer
        Dim tesis As HesaplaTipi
        siraliDirekler = New List(Of Integer)
        atlamaIzni = False
        If DirectAttachCheck.Checked Then
            atlamaIzni = True
        End If
        adim = 1
        If atlamaIzni Then
            adim = 2
        End If

        Dim enUzunKayit As String
        Dim enBuyukAdet As Integer
        ' Each pass takes the record with the most fields (the first one on a tie), removes it and
        ' appends its poles not yet listed; the loop ends because each pass removes one record.
        ' For example, 1|2|3|4, 3|5 and 4|6|7 give 1, 2, 3, 4, 6, 7, 5.
        While CableCalculator.ChainRecords.Count <> 0
            enUzunKayit = kaynakDegil
            enBuyukAdet = -1
            For Each kayit As String In CableCalculator.ChainRecords
                Dim adet As Integer = kayit.Split("|").Count
                If adet > enBuyukAdet Then
                    enBuyukAdet = adet
                    enUzunKayit = kayit
                End If
            Next
            CableCalculator.ChainRecords.Remove(enUzunKayit)
            For Each direkNo As Integer In enUzunKayit.Split("|")
                If Not siraliDirekler.Contains(direkNo) Then
                    siraliDirekler.Add(direkNo)
                End If
            Next
        End While

        ' The combo index is cast directly to HesaplaTipi, so the item order must follow the
        ' enum's values.
        tesis = CType(FacilityCombo.SelectedIndex, HesaplaTipi)
        ' With step 2, the order 1, 2, 3, 4, 6, 7, 5 yields poles 1, 3, 6 and 5.
        For i = 0 To siraliDirekler.Count - 1 Step adim
            Dim tpdirno As Integer = siraliDirekler(i)
            For Each dr3 In CableCalculator.ConnectionRecords
                Dim refno As Integer = CInt(dr3.Split("|")(0))
                If CInt(dr3.Split("|")(2)) = tpdirno Then
                    Dim direk = CableCalculator.FindBlockInsert(refno)
                    If (direk Is Nothing = False) Then
                        ' The first call, with sil True, removes the pole's existing symbols; the
                        ' second, with False, adds the new one.
                        armaturekle(direk, SystemTypeCombo.Text, ArmatureCombo.Text, True, tesis)
                        armaturekle(direk, SystemTypeCombo.Text, ArmatureCombo.Text, False, tesis)
                    End If


                End If


            Next
        Next


        ActiveDocumentHost.ActiveDoc1.Redraw(False) : ActiveDocumentHost.ActiveDoc1.Regen() : ActiveDocumentHost.ActiveDoc1.Redraw()
        edsClass.direk_no_guncelle = False
    End Sub
    ''' <summary>
    ''' With sil False, adds one symbol to the pole. poz_guc is split on spaces into a code (token
    ''' 0) and an angle (token 1), and the block name is built from the system type plus a suffix
    ''' chosen by tesis. Matching entries are queued in ChildEditablePred, and the symbol is
    ''' inserted near the origin, rotated by the angle. With sil True, removes the pole's matching
    ''' symbols and their linked texts.
    ''' </summary>
    Public Sub armaturekle(entdirek As BlockInsert, sembol As String, poz_guc As String, sil As Boolean, tesis As HesaplaTipi)
        If sil = False Then
            Dim bl As String = kaynakDegil

            Dim p As String = kaynakDegil

            Dim pkod As String = ArmaturKod

            ' poz_guc must have at least two space-separated tokens, since index 1 throws
            ' otherwise; "X 45", for example, gives pkod X and p 45.
            pkod = poz_guc.Split(" ")(0)
            p = poz_guc.Split(" ")(1)

            Dim at As String = Threephase

            ' Tesis values outside the three cases keep Threephase.
            Select Case tesis
                Case HesaplaTipi.Enerjili
                    at = PlumbingSingle
                Case HesaplaTipi.Gercek
                    at = ThreePhaseDout
                Case HesaplaTipi.Gallenk
                    at = Omegaatalama
            End Select

            ' Dublex also forces p to 0, so that symbol is inserted unrotated; a system type
            ' outside the three cases is used unchanged as the block name.
            Select Case sembol
                Case "Herbiri"
                    sembol = UlasimCBOMM1 & at
                Case "Triplex"
                    sembol = UlasimCBHSUO3 & at
                Case "Dublex"
                    sembol = DirekBasilabilirOGA & at
                    p = 0
            End Select
            ' bl joins the code, the angle and tesis with enerjiLayerAyrac; below, it is only
            ' tested for ArmaturTipKodu.
            bl = pkod & enerjiLayerAyrac & p & enerjiLayerAyrac & tesis


            ' ChildEditablePred is cleared on each call, so it holds only the entries added for
            ' this pole.
            ActiveDocumentHost.ActiveMainform1.ActiveChildMDI.ChildEditablePred.ClearSelection()

            If (poz_guc.Contains(Akip_Yonet_Cüm)) Then

                Dim darmatur As String = pkod
                Dim virg As String = p & SonVirgul

                Select Case darmatur

                    Case PotaAkim_Araligi, AR
                        ' Each entry joins the matched prefix, the angle with SonVirgul, tesis and
                        ' separators; the pkod entry after the Select is added whenever the outer
                        ' test holds, even when no case matched.
                        ActiveDocumentHost.ActiveMainform1.ActiveChildMDI.ChildEditablePred.Add(If(OGA & virg & enerjiLayerAyrac & tesis & enerjiLayerAyrac, kaynakDegil))
                    Case TE
                        ActiveDocumentHost.ActiveMainform1.ActiveChildMDI.ChildEditablePred.Add(If(TDA & virg & enerjiLayerAyrac & tesis & enerjiLayerAyrac, kaynakDegil))
                    Case ASF
                        ActiveDocumentHost.ActiveMainform1.ActiveChildMDI.ChildEditablePred.Add(If(AHF & virg & enerjiLayerAyrac & tesis & enerjiLayerAyrac, kaynakDegil))
                    Case CB
                        ActiveDocumentHost.ActiveMainform1.ActiveChildMDI.ChildEditablePred.Add(If(CBA & virg & enerjiLayerAyrac & tesis & enerjiLayerAyrac, kaynakDegil))
                    Case BS
                        ActiveDocumentHost.ActiveMainform1.ActiveChildMDI.ChildEditablePred.Add(If(BSA & virg & enerjiLayerAyrac & tesis & enerjiLayerAyrac, kaynakDegil))
                End Select
                ActiveDocumentHost.ActiveMainform1.ActiveChildMDI.ChildEditablePred.Add(If(darmatur & enerjiLayerAyrac & virg & enerjiLayerAyrac & tesis & enerjiLayerAyrac, kaynakDegil))
            End If

            If bl.Contains(ArmaturTipKodu) Then

                Dim darmatur As String = pkod
                Dim virg As String = p & SonVirgul

                Select Case darmatur
                    Case ArmaturTip1
                        ActiveDocumentHost.ActiveMainform1.ActiveChildMDI.ChildEditablePred.Add(If(ArmaturKomut1 & tesis & enerjiLayerAyrac, kaynakDegil))
                    Case ArmaturTip2
                        ActiveDocumentHost.ActiveMainform1.ActiveChildMDI.ChildEditablePred.Add(If(ArmaturKomut2 & tesis & enerjiLayerAyrac, kaynakDegil))
                    Case ArmaturTip3
                        ActiveDocumentHost.ActiveMainform1.ActiveChildMDI.ChildEditablePred.Add(If(ArmaturKomut3 & tesis & enerjiLayerAyrac, kaynakDegil))
                End Select
                ActiveDocumentHost.ActiveMainform1.ActiveChildMDI.ChildEditablePred.Add(If(darmatur & enerjiLayerAyrac & virg & enerjiLayerAyrac & tesis & enerjiLayerAyrac, kaynakDegil))
            End If

            ' The symbol goes 3 units left of and 6 units below the origin, in color index 256.
            Dim insertionpoint As Vector = entdirek.Origin - New Vector(3, 6, 0)
            Dim cns1 As Integer = entdirek.Attributes(kaynakNodu).DefaultValue
            Dim toprakA As String = entdirek.Attributes(ToprakInfo).DefaultValue

            entdirek.direk_topraklama__sembol_ekle(insertionpoint, New Vector(0, 0, CDbl(p)), sembol, cns1, New AciColor(256), toprakA)


            entdirek.regen()
        Else
            ' Removal branch: on visible, unfrozen layers, every LevhaSembol block with the pole's
            ' source number whose name contains ArmaturCB, ArmaturAT or OGOtomasyon is queued,
            ' together with each LevhaSembol text whose Uniqid equals that block's KAYAC_ID.
            Dim RefArr As ArrayList = New ArrayList ' arraylist


            Dim enerjid As Integer = entdirek.Attributes(kaynakNodu).DefaultValue
            For Each lay As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()
                If (lay.IsVisible And Not lay.isFrozen) Then
                    For Each entitycntr In lay.CollectionEntities
                        Dim entitty = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(entitycntr).Target, Entity)
                        Dim basetype As ENTYPE = entitty.Type


                        Select Case basetype
                            Case ENTYPE.BLOCKINSERT

                                If entitty.TypeAlt = ENTALT.LevhaSembol Then

                                    Dim blk As BlockInsert = DirectCast(entitty, BlockInsert)

                                    Dim blokadı As String = blk.blok1.Name
                                    Dim iletkenbas1 As Boolean = False

                                    If blokadı.Contains(ArmaturCB) Or blokadı.Contains(ArmaturAT) Or blokadı.Contains(OGOtomasyon) Then
                                        iletkenbas1 = True

                                    End If
                                    If blk.Attributes.ContainsKey(kaynakNodu) AndAlso (CInt(blk.Attributes(kaynakNodu).DefaultValue) = enerjid And iletkenbas1) Then
                                        RefArr.Add(entitycntr)
                                        If blk.Attributes.ContainsKey(KAYAC_ID) Then
                                            Dim textnodeid As Integer = blk.Attributes(KAYAC_ID).DefaultValue
                                            For Each lay2 As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()
                                                If (lay2.IsVisible And Not lay2.isFrozen) Then
                                                    For Each entitycntr2 In lay2.CollectionEntities
                                                        Dim entitty2 = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(entitycntr2).Target, Entity)
                                                        Dim basetype2 As ENTYPE = entitty2.Type

                                                        Select Case basetype2
                                                            Case ENTYPE.TEXT
                                                                If entitty2.TypeAlt = ENTALT.LevhaSembol Then
                                                                    Dim txtbnode2 As TextObj = DirectCast(entitty2, TextObj)
                                                                    If txtbnode2.Uniqid = textnodeid Then
                                                                        RefArr.Add(entitycntr2)
                                                                    End If
                                                                End If
                                                        End Select

                                                    Next
                                                End If

                                            Next

                                        End If


                                    End If
                                End If
                        End Select

                    Next
                End If
            Next
            For i = 0 To RefArr.Count - 1
                Try

                    ' As in sembolekle, the queued entities are removed from their own layers
                    ' afterwards, and failures are ignored.
                    DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(RefArr(i)).Target, Entity)._Layer.CollectionEntities.Remove(RefArr(i))
                Catch ex As Exception
                End Try
            Next
            RefArr = Nothing


        End If

    End Sub


    ''' <summary>
    ''' Refills ArmatureCombo for the chosen system type and selects its first item, so there is a
    ''' current item whose text armaturekle can split on spaces.
    ''' </summary>
    Private Sub GroupEleman_Enter(sender As Object, e As EventArgs) Handles SystemTypeCombo.SelectedIndexChanged
        ArmatureCombo.Items.Clear()
        Select Case SystemTypeCombo.Text
            Case "Herbiri"
                ArmatureCombo.Items.Add(TOHAT)
                ArmatureCombo.Items.Add(asager)
                ArmatureCombo.Items.Add(asagır)
                ArmatureCombo.Items.Add(asallc3)
                ArmatureCombo.Items.Add(asager2)
                ArmatureCombo.Items.Add(asallc)
                ArmatureCombo.SelectedIndex = 0
            Case "Triplex"
                ArmatureCombo.Items.Add(TriplexGuc1)
                ArmatureCombo.Items.Add(TriplexGuc2)
                ArmatureCombo.Items.Add(TriplexGuc3)
                ArmatureCombo.SelectedIndex = 0
            Case "Dublex"
                ArmatureCombo.Items.Add(DublexGuc1)
                ArmatureCombo.Items.Add(DublexGuc2)
                ArmatureCombo.Items.Add(DublexGuc3)
                ArmatureCombo.Items.Add(DublexGuc4)
                ArmatureCombo.Items.Add(DublexGuc5)
                ArmatureCombo.Items.Add(DublexGuc6)
                ArmatureCombo.Items.Add(DublexGuc7)
                ArmatureCombo.Items.Add(DublexGuc8)
                ArmatureCombo.Items.Add(DublexGuc9)
                ArmatureCombo.Items.Add(DublexGuc10)
                ArmatureCombo.Items.Add(DublexGuc11)
                ArmatureCombo.Items.Add(DublexGuc12)
                ArmatureCombo.Items.Add(DublexGuc13)
                ArmatureCombo.Items.Add(DublexGuc14)
                ArmatureCombo.Items.Add(DublexGuc15)
                ArmatureCombo.SelectedIndex = 0
        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds SpareBlocks from pole blocks that have the node's ID on four power and cable
    ''' layers, and shows their kaynakPropTransformOrani value, writing sifir back into the
    ''' attribute when the value is below 2; 1.5 becomes sifir, for example, while 80 stays 80.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles PoleTree.AfterSelect
        ' Any exception, for example from a node text with no second "|" field, is caught and
        ' ignored, leaving SpareBlocks filled as far as the scan got.
        Try
            Dim bulunannodestr As String = PoleTree.SelectedNode.Text.Split("|")(1)
            CableCalculator.SpareBlocks.Clear()
            For Each lay As Layers In ActiveDocumentHost.ActiveDoc1.ModelSpace.GetOwnerLayers()
                If lay.Name.ToUpper = ConstLar.LinePowerLayerName Or lay.Name.ToUpper = ConstLar.LineLVPowerLayerName Or lay.Name.ToUpper = LineAGPowerLayerName Or lay.Name.ToUpper = LineLVCBName Then
                    For Each ent In lay.CollectionEntities
                        Dim nesne = DirectCast(System.Runtime.InteropServices.GCHandle.FromIntPtr(ent).Target, Entity)
                        If nesne.Type = ENTYPE.BLOCKINSERT AndAlso nesne.TypeAlt = ENTALT.Direk AndAlso nesne.ID = bulunannodestr Then
                            Dim ag As BlockInsert = nesne
                            CableCalculator.SpareBlocks.Add(ag)
                            If ag.Attributes.ContainsKey(kaynakPropTransformOrani) Then
                                Dim ATGuc As String = ag.Attributes(kaynakPropTransformOrani).DefaultValue
                                ' kaynakDegil is read as kablokat first, the same substitution
                                ' that gerilim_hazirla makes.
                                If ATGuc = kaynakDegil Then
                                    ATGuc = kablokat
                                End If
                                If Val(ATGuc) < 2 Then
                                    ' The attribute is read, changed and stored back under the
                                    ' same key.
                                    Dim iatr As AttributeStructureShort = ag.Attributes(kaynakPropTransformOrani)
                                    iatr.DefaultValue = sifir
                                    ag.Attributes(kaynakPropTransformOrani) = iatr
                                    ATGuc = sifir
                                End If
                                DiversityTextBox.Text = ATGuc
                                ' Only the entity loop ends here; later layers are still searched.
                                Exit For

                            End If
                        End If
                    Next

                End If
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Saves this check box with SaveSetting and mirrors it into edsClass, which the Load handler
    ''' reads back.
    ''' </summary>
    Private Sub CheckKilitliNumara_CheckedChanged(sender As Object, e As EventArgs) Handles LockedNumberCheck.CheckedChanged
        SaveSetting(arm_ayargrubu, nesne_degiskenleri, NumarandirmaEtiketlerikorunsun, LockedNumberCheck.Checked)
        edsClass.Numaralandir_kilitli_direk = LockedNumberCheck.Checked

    End Sub

End Class
End Namespace
