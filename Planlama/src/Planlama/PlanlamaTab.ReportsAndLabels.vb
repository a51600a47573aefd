' Runs the tab's menu and toolbar commands for reports, labels and point elevations, all working
' on the active drawing reached through ObjLib.DocumentHost. Most handlers read document and
' main-form members with CallByName, using member names returned by Localization.UiStrings. They
' then walk the layers that are visible and not frozen, turning each GCHandle pointer in a layer's
' entity collection back into its ObjLib.Entity. The report counts blocks and styled texts and
' sums line lengths per layer; the label toggles write a check state into entity attributes and
' redraw; the elevation command sends selected points out for lookup and writes back the Z values
' it receives.
Imports App.Symbols

Namespace Planlama
Partial Public Class PlanlamaTab
    Inherits Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses on the MouseEnter handlers below can bind to
    ''' these strips.
    ''' </summary>
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStrip2 As ToolStrip
    Friend WithEvents ToolStrip3 As ToolStrip
    Friend WithEvents ToolStrip4 As ToolStrip
    Friend WithEvents ToolStrip5 As ToolStrip

    Private Sub OpenCbsForm(ByVal sender As Object, ByVal e As EventArgs) Handles KmzMenuItem.Click
        ' Called on every click, before the check below decides whether the dialog opens at all.
        classplanlama.layerleriekle()
        ' A zero from this document property stops the command with a message, so FormCBS is never
        ' opened with a zero target code.
        If CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.Dd(), CallType.Get) = 0 Then
            MsgBox(Localization.UiStrings.buu())
        Else
            Dim cbs As New FormCBS
            cbs.PATH1 = Localization.UiStrings.Bx()
            ' The target code is read again from the document; the source is fixed at EPSG 4326
            ' (WGS 84), so the form converts from WGS 84 into the drawing's system.
            cbs.HedefEpgs = CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.Dd(), CallType.Get)
            cbs.KaynakEpsg = 4326
            cbs.ShowDialog()
        End If
    End Sub

    Private Sub ShowEntityReport(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem43.Click
        ' When this main-form flag is true the report is not built; only the exporter's info
        ' message is shown.
        If CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.gE(), CallType.Get) Then
            EntityExporter.ShowInfoMessage()
            Exit Sub
        End If

        ' Header row: three column titles padded with spaces to widths of 50, 30 and 15 characters
        ' so the per-layer rows line up in a fixed-width view.
        Dim textStr As String = Localization.UiStrings.bVi() & Space(50 - Localization.UiStrings.bVi().Length) & Localization.UiStrings.bVJ() & Space(30 - Localization.UiStrings.bVj().Length) & Localization.UiStrings.bVK() & Space(15 - Localization.UiStrings.bVk().Length) & System.Environment.NewLine
        ' unsur_sayi counts every entity on the scanned layers, whatever its type; blok_sayi
        ' counts only block inserts. Both run across all layers and appear in the footer.
        Dim unsur_sayi As Integer = 0
        Dim blok_sayi As Integer = 0
        For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.cZ(), CallType.Get), Localization.UiStrings.cz(), CallType.Get), Localization.UiStrings.DA(), CallType.Get)
            If lay.IsVisible = True And lay.isFrozen = False Then
                ' Per-layer tally keyed by block name, or by a prefixed text string; created fresh
                ' for each layer so counts never carry over between layers.
                Dim blok_isimleri As New Dictionary(Of String, Integer)
                Dim uzunluk As Double = 0
                For Each ent1 In lay.CollectionEntities
                    unsur_sayi = unsur_sayi + 1
                    ' Each collection entry is a GCHandle pointer; Target recovers the managed
                    ' entity it refers to.
                    Dim gch As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(ent1)
                    Dim ent As ObjLib.Entity = gch.Target
                    Select Case ent.Type
                        Case ObjLib.EntityType.Blok
                            blok_sayi = blok_sayi + 1
                            Dim b As ObjLib.BlockInsert = ent
                            Dim sayac As Integer = 1
                            ' Increment by remove and re-add: a name seen once holds 1, and its
                            ' second occurrence replaces that with 2.
                            If blok_isimleri.ContainsKey(b.blok1.Name) Then

                                sayac = blok_isimleri(b.blok1.Name)
                                blok_isimleri.Remove(b.blok1.Name)
                                sayac = sayac + 1
                                blok_isimleri.Add(b.blok1.Name, sayac)

                            Else
                                blok_isimleri.Add(b.blok1.Name, sayac)
                            End If
                        Case ObjLib.EntityType.Text
                            Dim b As ObjLib.TextObj = ent
                            ' Only texts whose style name matches this value are counted; others
                            ' are ignored.
                            If b.TextStyle.Name = Localization.UiStrings.bVL() Then
                                Dim sayac As Integer = 1
                                ' The prefix keeps text keys apart from block names in the same
                                ' dictionary, so a text and a block with the same string do not
                                ' share a counter.
                                If blok_isimleri.ContainsKey(Localization.UiStrings.bVl() & b.textStr) Then

                                    sayac = blok_isimleri(Localization.UiStrings.bVl() & b.textStr)
                                    blok_isimleri.Remove(Localization.UiStrings.bVl() & b.textStr)
                                    sayac = sayac + 1
                                    blok_isimleri.Add(Localization.UiStrings.bVl() & b.textStr, sayac)

                                Else
                                    blok_isimleri.Add(Localization.UiStrings.bVl() & b.textStr, sayac)
                                End If
                            End If
                        Case ObjLib.EntityType.Polyline
                            Dim b As ObjLib.PolyLineObj = ent
                            ' Polyline and line lengths add into one per-layer total; other entity
                            ' types only raise unsur_sayi.
                            uzunluk += b.Lenght
                        Case ObjLib.EntityType.Line
                            Dim b As ObjLib.Line = ent
                            uzunluk += b.Lenght
                    End Select
                Next
                ' A layer appears in the report only if it has some length or at least one counted
                ' block or text.
                If uzunluk <> 0 Or blok_isimleri.Count > 0 Then
                    ' With no length, the length column shows the sum of the counts instead: a
                    ' layer with 3 inserts of one block and 2 matching texts prints 5.
                    If uzunluk = 0 Then
                        For Each itm In blok_isimleri

                            uzunluk += itm.Value
                        Next
                    End If

                    ' Rounded to two decimals, so a total of 12.3456 prints as 12.35.
                    Dim len As Double = System.Math.Round(uzunluk, 2)
                    ' Math.Max keeps the padding from going negative, so a layer name of 50 or
                    ' more characters gets no padding instead of raising an error from Space.
                    Dim texts = lay.Name & Space(System.Math.Max(0, 50 - lay.Name.Length)) & Localization.UiStrings.Ix() & len & Space(40 - len.ToString.Length) & System.Environment.NewLine
                    textStr += texts
                    ' Each block or text key follows its layer row with its own count.
                    For Each itm In blok_isimleri
                        texts = Localization.UiStrings.bVM() & itm.Key & Localization.UiStrings.Ix() & itm.Value & System.Environment.NewLine
                        textStr += texts
                    Next
                End If
                blok_isimleri = Nothing
            End If
        Next
        ' Footer lines carry the overall entity and block-insert totals.
        textStr += Localization.UiStrings.bVm() & System.Environment.NewLine & Localization.UiStrings.bVN() & unsur_sayi & Localization.UiStrings.bVn() & blok_sayi


        ' The report is shown in a modal, resizable text window built in code.
        Dim textfrm As New Form
        textfrm.FormBorderStyle = FormBorderStyle.SizableToolWindow
        textfrm.Size = New Size(500, 400)
        textfrm.StartPosition = FormStartPosition.CenterScreen
        Dim txt_son As New TextBox
        txt_son.Multiline = True
        txt_son.Dock = DockStyle.Fill
        txt_son.Text = textStr
        textfrm.Controls.Add(txt_son)
        Dim menu_son = New MenuStrip
        Dim mnu_son = New ToolStripButton
        mnu_son.Text = Localization.UiStrings.akq()
        menu_son.Items.Add(mnu_son)
        textfrm.Controls.Add(menu_son)
        ' The menu button copies the full report text to the clipboard.
        AddHandler mnu_son.Click, Sub() Clipboard.SetText(txt_son.Text)
        ' Docked controls lay out in reverse z-order; bringing the Fill text box to the front
        ' docks it last, so it takes the space left below the menu strip instead of lying under
        ' it.
        txt_son.BringToFront()
        textfrm.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        textfrm.Dispose()
    End Sub

    Private Sub ToggleLineLabels(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem3.Click
        ' The main form's cursor is set to wait for the scan and reset to default at the end.
        CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.bVO(), CallType.Set, Cursors.WaitCursor)
        Dim goster As Boolean = False
        ' Each click flips the menu check; goster takes the new checked state and is written to
        ' every matching entity.
        If ToolStripMenuItem3.Checked = True Then
            ToolStripMenuItem3.Checked = False
            goster = False
        Else
            ToolStripMenuItem3.Checked = True
            goster = True
        End If
        For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.cZ(), CallType.Get), Localization.UiStrings.cz(), CallType.Get), Localization.UiStrings.eY(), CallType.Get)
            If lay.IsVisible = True And lay.isFrozen = False Then
                For Each ent1 In lay.CollectionEntities
                    Dim gch As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(ent1)
                    Dim ent As ObjLib.Entity = gch.Target
                    Select Case ent.Type
                        Case ObjLib.EntityType.Polyline
                            ' Only polylines of this sub-type are labelled; other polylines are
                            ' left as they are.
                            If ent.TypeAlt = ObjLib.DocumentHost.ObjectEnumAlt.Arazi Then
                                ' When the first attribute is missing, both label attributes are
                                ' created with a starting value before being set. If only the
                                ' first exists, the second is not created and is skipped by the
                                ' check below.
                                If ent.Attributes.ContainsKey(Localization.UiStrings.bfo()) = False Then
                                    EntityExporter.AddAttributeToEntity(Localization.UiStrings.bfo(), Localization.UiStrings.bEz(), ent)
                                    EntityExporter.AddAttributeToEntity(Localization.UiStrings.bfP(), Localization.UiStrings.bEz(), ent)
                                End If
                                If ent.Attributes.ContainsKey(Localization.UiStrings.bfo()) Then
                                    ' The value is stored as the Boolean's string form, "True" or
                                    ' "False".
                                    EntityExporter.UpdateAttributeValue(Localization.UiStrings.bfo(), goster.ToString, ent)
                                End If
                                If ent.Attributes.ContainsKey(Localization.UiStrings.bfP()) Then
                                    EntityExporter.UpdateAttributeValue(Localization.UiStrings.bfP(), goster.ToString, ent)
                                End If
                                ' The label is refreshed from the new attribute values, then the
                                ' entity is regenerated so the drawing shows the change.
                                CType(ent, ObjLib.PolyLineObj).direk_etiket_guncelle()
                                ent.regen()
                            End If
                    End Select
                Next
            End If
        Next
        CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.bVO(), CallType.Set, Cursors.Default)
    End Sub

    ''' <summary>
    ''' Same flow as the line-label toggle, applied to block inserts of the symbol sub-type and
    ''' driven by its own menu check.
    ''' </summary>
    Private Sub ToggleBlockLabels(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem4.Click
        CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.bVO(), CallType.Set, Cursors.WaitCursor)
        Dim goster As Boolean = False
        If ToolStripMenuItem4.Checked = True Then
            ToolStripMenuItem4.Checked = False
            goster = False
        Else
            ToolStripMenuItem4.Checked = True
            goster = True
        End If
        For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.cZ(), CallType.Get), Localization.UiStrings.cz(), CallType.Get), Localization.UiStrings.eY(), CallType.Get)
            If lay.IsVisible = True And lay.isFrozen = False Then
                For Each ent1 In lay.CollectionEntities
                    Dim gch As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(ent1)
                    Dim ent As ObjLib.Entity = gch.Target
                    Select Case ent.Type
                        Case ObjLib.EntityType.Blok
                            If ent.TypeAlt = ObjLib.DocumentHost.ObjectEnumAlt.Sembol Then
                                If ent.Attributes.ContainsKey(Localization.UiStrings.bfo()) = False Then
                                    EntityExporter.AddAttributeToEntity(Localization.UiStrings.bfo(), Localization.UiStrings.bEz(), ent)
                                    EntityExporter.AddAttributeToEntity(Localization.UiStrings.bfP(), Localization.UiStrings.bEz(), ent)
                                End If
                                If ent.Attributes.ContainsKey(Localization.UiStrings.bfo()) Then
                                    EntityExporter.UpdateAttributeValue(Localization.UiStrings.bfo(), goster.ToString, ent)
                                End If
                                If ent.Attributes.ContainsKey(Localization.UiStrings.bfP()) Then
                                    EntityExporter.UpdateAttributeValue(Localization.UiStrings.bfP(), goster.ToString, ent)
                                End If
                                Dim b As ObjLib.BlockInsert = ent
                                ' The labels are refreshed after both attributes are written, then
                                ' the insert is regenerated.
                                b.direk_etiket_guncelle()
                                b.regen()

                            End If
                    End Select

                Next
            End If
        Next
        CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.bVO(), CallType.Set, Cursors.Default)
    End Sub

    Private Sub OpenLatestReportFile(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton21.Click
        Try

            ' Lists files in the application startup folder that match this pattern; nothing
            ' happens when none match.
            Dim dir() As String = System.IO.Directory.GetFiles(Application.StartupPath, Localization.UiStrings.bVo())
            If dir.Count > 0 Then
                Dim i = New Process()
                ' The last entry of the returned array is the one opened.
                Dim j = New ProcessStartInfo(dir(dir.Count - 1))
                ' The file is opened through the shell with this verb rather than run by the
                ' application itself.
                j.Verb = Localization.UiStrings.bVP()
                i.StartInfo = j
                i.Start()
            End If
        Catch ex As Exception
            ' Any failure while listing or starting the file is shown as a message instead of
            ' being thrown.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub AssignPointElevations(ByVal sender As Object, ByVal e As EventArgs) Handles PointMenuItem.Click
        ' Reads the main-form objects used for the lookup; olcek_X, olcek_Y and north come from
        ' the GPSS object and feed the formula used when the document code is 4326.
        Dim f As Object = CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.fq(), CallType.Get)
        Dim GPSS As Object = CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.fR(), CallType.Get)
        Dim olcek_X = CallByName(GPSS, Localization.UiStrings.fr(), CallType.Get)
        Dim olcek_Y = CallByName(GPSS, Localization.UiStrings.fS(), CallType.Get)
        Dim north = CallByName(GPSS, Localization.UiStrings.fs(), CallType.Get)
        Dim epsgg As Object = CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.bT(), CallType.Get), Localization.UiStrings.bt(), CallType.Get), Localization.UiStrings.fT(), CallType.Get)
        ' If this GPSS member is not yet set, the method is called with files taken from the main
        ' form to set it up first; a failure there shows the message and ends the command before
        ' any point is read.
        If CallByName(GPSS, Localization.UiStrings.ft(), CallType.Get) Is Nothing Then
            Try
                Dim FILES As Object = CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.bu(), CallType.Get), Localization.UiStrings.fU(), CallType.Get, 1), Localization.UiStrings.by(), CallType.Get)
                CallByName(GPSS, Localization.UiStrings.fu(), CallType.Method, FILES, False)
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try
        End If
        ' The two lists are filled in step: each selected point adds one entry to each, so index i
        ' of the lookup result belongs to index i of the point list.
        Dim list_vec_take As New List(Of ObjLib.Vector)
        Dim list_zet_give As New List(Of ObjLib.PointEnt)
        For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.cZ(), CallType.Get), Localization.UiStrings.cz(), CallType.Get), Localization.UiStrings.DA(), CallType.Get)
            If lay.IsVisible = True And lay.isFrozen = False Then
                For Each ent1 In lay.CollectionEntities
                    Dim gch As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(ent1)
                    Dim ent As ObjLib.Entity = gch.Target
                    ' Only selected Point entities on visible, unfrozen layers are processed.
                    If ent.Selected Then
                        Select Case ent.Type
                            Case ObjLib.EntityType.Point
                                Dim b As ObjLib.PointEnt = ent
                                list_zet_give.Add(b)
                                ' When the document code is 4326 the lookup coordinate comes from
                                ' the formula using the GPSS values; otherwise the point is offset
                                ' by epsgg and converted from the document's code to 4326.
                                If CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.Dd(), CallType.Get) = 4326 Then
                                    Dim x = (b._x / olcek_Y + CallByName(olcek_X, Localization.UiStrings.Fd(), CallType.Get)) / 100000000
                                    Dim y = (b._y / north + CallByName(olcek_X, Localization.UiStrings.fV(), CallType.Get)) / 100000000
                                    list_vec_take.Add(New ObjLib.Vector(x, y, 0))
                                Else
                                    Dim dd As Object = CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.Dd(), CallType.Get)
                                    Dim L = 4326
                                    Dim xc = b._x + CallByName(epsgg, Localization.UiStrings.Fd(), CallType.Get)
                                    Dim yc = b._y + CallByName(epsgg, Localization.UiStrings.fV(), CallType.Get)
                                    Dim zc = 0
                                    Dim vek() As Double = {xc, yc}
                                    Dim zk() As Double = {zc}
                                    Dim VV() As Double = ObjLib.coord_ozel.ConvertCoord(dd, L, vek, zk)
                                    ' The vector takes the converted array's second element as X
                                    ' and its first as Y.
                                    Dim vv_son As New ObjLib.Vector(VV(1), VV(0), zc)
                                    list_vec_take.Add(vv_son)
                                End If
                        End Select
                    End If
                Next
            End If
        Next
        ' The whole coordinate array is passed as the index of a GPSS property, which returns one
        ' vector per input; Nothing means no result and ends the command with a message, leaving
        ' every point's Z unchanged.
        Dim vval() As ObjLib.Vector = CallByName(GPSS, Localization.UiStrings.fv(), CallType.Get, New Object() {list_vec_take.ToArray})
        If vval Is Nothing Then
            MsgBox(Localization.UiStrings.bVp())
            Exit Sub
        End If
        Dim i As Integer = 0
        For Each pnt In list_zet_give
            ' Only Z is written back; each point's X and Y are kept.
            pnt.Z = vval(i).Z
            i = i + 1
        Next

        ' The closing message joins a value read from the loaded GPSS member with the number of
        ' points updated.
        MsgBox(CallByName(CallByName(GPSS, Localization.UiStrings.ft(), CallType.Get), Localization.UiStrings.avL(), CallType.Get) & Localization.UiStrings.bVQ() & list_zet_give.Count & Localization.UiStrings.bVq())

    End Sub

    Private Sub FocusBlockLabelMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStrip1.MouseEnter
        ' Each of these MouseEnter handlers moves keyboard focus to the strip under the pointer
        ' without waiting for a click.
        ToolStrip1.Focus()
    End Sub

    Private Sub FocusOpenFileMenu(sender As Object, e As EventArgs) Handles ToolStrip2.MouseEnter
        ToolStrip2.Focus()
    End Sub

    Private Sub FocusAuxiliaryMenu(sender As Object, e As EventArgs) Handles ToolStrip5.MouseEnter
        ToolStrip5.Focus()
    End Sub

    Private Sub FocusReportMenu(sender As Object, e As EventArgs) Handles ToolStrip4.MouseEnter
        ToolStrip4.Focus()
    End Sub

    Private Sub FocusElevationMenu(sender As Object, e As EventArgs) Handles ToolStrip3.MouseEnter
        ToolStrip3.Focus()
    End Sub

    Private Sub OpenSettings(sender As Object, e As EventArgs)
        Dim cls As New FormSettings
        cls.ShowDialog()

    End Sub

    ''' <summary>
    ''' The WGS84 point item: pasted points in a chosen EPSG, converted to the document's system
    ''' and added as labelled points (FormNoktaEkle).
    ''' </summary>
    Private Sub OpenPointForm(sender As Object, e As EventArgs) Handles Wgs84PointMenuItem.Click
        Dim frm As New FormNoktaEkle
        frm.ShowDialog()
    End Sub

End Class
End Namespace
