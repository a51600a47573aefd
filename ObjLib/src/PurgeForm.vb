' Removes unused definitions and degenerate entities from the active drawing, working from a
' dialog. ButtonPurge_Click runs the purge routine for each checked box in a fixed order. Each
' routine reads entities through GCHandle pointers held in every layer's collection and every
' block, then collects candidate names and can ask about each one through MessageBoxEx. It then
' drops names still used inside blocks, removes the rest and appends a count line to sonuc.
' silinsin and sonuc are form-level state that all routines share during one click, and a Retry
' answer in any prompt turns off asking for everything that follows.
Imports System.Runtime.InteropServices

Public Class PurgeForm
    ''' <summary>
    ''' Copied from CheckBoxAsk at the start of each purge; while True, each unused candidate needs
    ''' confirming in a prompt, and a Retry answer sets it False for the rest of that click.
    ''' </summary>
    Dim silinsin As Boolean
    ''' <summary>
    ''' Report text built up during one click, one line per routine that ran, and shown afterwards
    ''' only if it is not empty.
    ''' </summary>
    Dim sonuc As String
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Opens a new PurgeForm modally, centred on its parent, rather than showing the instance it is
    ''' called on; it returns once that dialog closes.
    ''' </summary>
    Public Sub showd()
        Dim a As New PurgeForm
        a.StartPosition = FormStartPosition.CenterParent
        a.ShowDialog()
    End Sub

    Private Sub ButtonPurge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPurge.Click
        sonuc = ""
        silinsin = CheckBoxAsk.Checked
        Cursor = Cursors.AppStarting
        ' Routines run in this order, each finishing its removals before the next starts, so a
        ' later routine scans what the earlier ones left.
        If CheckPurgeLayer.Checked Then PurgeLayer()
        If CheckPurgeBlock.Checked Then PurgeBlock()
        If CheckPurgeDimension.Checked Then PurgeDimension()
        If CheckPurgeLinetype.Checked Then PurgeLinetype()
        ' The multiline style box runs PurgeTextstyle, which removes multiline styles; text styles
        ' are handled by PurgeTextstyle11 on the next line.
        If CheckPurgeMlinestyle.Checked Then PurgeTextstyle()
        If CheckPurgeTextstyle.Checked Then PurgeTextstyle11()
        ' Degenerate entities are removed last, after all the table purges.
        If CheckZeroLenght.Checked Then purgezeroentity()
        ' The current layer is reset to layer "0", which PurgeLayer never removes; this lookup
        ' needs a "0" key in the layer table.
        ActiveDoc1.Layers.Current = ActiveDoc1.Layers.Items.Item("0")
        ' These document updates run after every click, even when no box was checked.
        ActiveDoc1.Regen(False)
        ActiveDoc1.DefaultConfiguration()
        ActiveDoc1.CleanLinetypes()
        Cursor = Cursors.Arrow
        ' Each routine that ran adds a line even when its count is 0, so the box appears whenever
        ' at least one purge was selected.
        If sonuc <> "" Then MsgBox(sonuc, CType(131072, MsgBoxStyle), "Purge")
    End Sub
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Close()
    End Sub
    ''' <summary>
    ''' Works in two passes: it collects the pointers of degenerate entities from every layer
    ''' collection and every block definition, then deletes them, so no collection changes while it
    ''' is being enumerated.
    ''' </summary>
    Sub purgezeroentity()
        Dim silinecekentities As New List(Of IntPtr)
        Dim x As Dictionary(Of String, Layers) = ActiveDoc1.Layers.Items
        For Each layer As Layers In x.Values
            For Each ent1 As IntPtr In layer.CollectionEntities
                Dim e = GCHandle.FromIntPtr(ent1).Target
                purgezeroentity_alt(e, silinecekentities)
            Next
        Next
        For Each block As Block In ActiveDoc1.Blocks
            For Each ent1 As IntPtr In block.Objects
                Dim e = GCHandle.FromIntPtr(ent1).Target
                purgezeroentity_alt(e, silinecekentities)
            Next
        Next
        ' The count covers every collected pointer, including any whose handle target turns out to
        ' be Nothing below and is skipped.
        sonuc &= CStr(silinecekentities.Count) & " deleted empty entity" & Environment.NewLine
        For Each entaddress As IntPtr In silinecekentities
            Dim ent = GCHandle.FromIntPtr(entaddress)
            Dim e As Object = ent.Target
            If e IsNot Nothing Then
                ' Removal goes through the entity's own _Layer collection, so an entity found in a
                ' block's Objects is taken out of its layer's collection, not out of the block.
                e._Layer.CollectionEntities.Remove(entaddress)
                ' The handle is freed only after its pointer has left the layer collection, and
                ' the pointer must not be dereferenced after this.
                ent.Free()
            End If
        Next
        silinecekentities = Nothing
    End Sub
    ''' <summary>
    ''' Late-bound because ent1 is Object; it lists the entity's EntityPtr when the entity is
    ''' degenerate for its type. For example, a line with p1 equal to p2 gives a difference of
    ''' length 0 and is listed, and so is a circle with radius 0 or -1. Types not named in any case
    ''' are kept.
    ''' </summary>
    Sub purgezeroentity_alt(ent1 As Object, ByVal silinecekentities As List(Of IntPtr))
        Select Case ent1.Type
            Case EntityType.Line, EntityType.Ray, EntityType.XLine
                If (ent1.p1 - ent1.p2).Length = 0 Then
                    silinecekentities.Add(ent1.EntityPtr)
                    Return
                End If
            Case EntityType.PolyLine, EntityType.Spline, EntityType.MultiLine
                If ent1.Vertices.Count = 0 Then
                    silinecekentities.Add(ent1.EntityPtr)
                    Return
                End If
            Case EntityType.Arc, EntityType.Circle
                If ent1.Radius <= 0 Then
                    silinecekentities.Add(ent1.EntityPtr)
                    Return
                End If
            Case EntityType.Insert
                If ent1.Block Is Nothing Then
                    silinecekentities.Add(ent1.EntityPtr)
                    Return
                End If
            ' Hatches and images are matched here so that they are never listed.
            Case EntityType.Hatch, EntityType.Image
            ' Text and MText are listed only when CheckEmtyText is ticked and their Text is
            ' exactly an empty string.
            Case EntityType.Text, EntityType.MText
                If CheckEmtyText.Checked = True Then
                    If ent1.Text = "" Then silinecekentities.Add(ent1.EntityPtr)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Candidates are layers other than "0" whose own collection holds no entities. Approved names
    ''' are then taken back if any block entity sits on that layer, and the rest are removed from
    ''' Items by name.
    ''' </summary>
    Sub PurgeLayer()
        Dim lst As New List(Of String)
        Dim lyr As Dictionary(Of String, Layers) = ActiveDoc1.Layers.Items
        For Each ly As Layers In lyr.Values
            If ly.Name <> "0" Then
                If ly.CollectionEntities.Count = 0 Then
                    Dim ok As Boolean = True
                    If silinsin Then
                        ok = False
                        Dim mm As New MessageBoxEx
                        mm.PurgeName = "Layer"
                        mm.PurgeItem = ly.Name
                        mm.ShowDialog()
                        Select Case mm.Result
                            ' Cancel leaves the layer loop; names approved before it stay on the
                            ' list and are still removed.
                            Case MsgBoxResult.Cancel : Exit For
                            Case MsgBoxResult.Ok : ok = True
                            ' Retry approves this item and switches prompting off for the
                            ' remaining items and for the routines that run later in the same
                            ' click.
                            Case MsgBoxResult.Retry : silinsin = False : ok = True
                            Case MsgBoxResult.Ignore : ok = False
                        End Select
                        mm.Dispose()
                    End If
                    If ok Then lst.Add(ly.Name)
                End If
            End If
        Next
        ' A layer used only by entities inside block definitions has an empty collection and so
        ' can be a candidate; this pass keeps such layers even after approval.
        For Each blok1 As Block In Class1.ActiveDoc1.Blocks
            For Each ent1 As IntPtr In blok1.Objects
                Dim en = GCHandle.FromIntPtr(ent1)
                Dim en2 = CType(en.Target, Entity)
                If lst.Contains(en2._Layer.Name) Then lst.Remove(en2._Layer.Name)
            Next
        Next
        sonuc &= CStr(lst.Count) & " deleted layer" & Environment.NewLine
        For Each nm In lst
            lyr.Remove(nm)
        Next
        lst = Nothing
    End Sub
    ''' <summary>
    ''' Standard and OBJDS are never candidates. A style counts as used when any dimension entity in
    ''' a layer collection has a MyDimStyle with the same name.
    ''' </summary>
    Sub PurgeDimension()
        Dim lst As New List(Of String)
        Dim ly As Dictionary(Of String, Layers) = ActiveDoc1.Layers.Items
        Dim ts As Dictionary(Of String, DimensionStyle) = ActiveDoc1.DimensionStyles
        For Each ds As DimensionStyle In ts.Values
            If ds.name <> "Standard" And ds.name <> "OBJDS" Then
                Dim ok As Boolean = True
                For Each ly1 As Layers In ly.Values
                    For Each en1 As IntPtr In ly1.CollectionEntities
                        Dim en = GCHandle.FromIntPtr(en1)
                        Dim e = en.Target
                        Select Case e.Type
                            Case EntityType.DimentionAligned, EntityType.DimentionAngular, EntityType.DimentionDiameter, EntityType.DimentionLinear, EntityType.DimentionRadius
                                ' Exit For leaves only the current layer's entity loop; the other
                                ' layers are still scanned, but ok stays False.
                                If e.MyDimStyle.name = ds.name Then ok = False : Exit For
                        End Select
                    Next
                Next
                ' Only styles found unused are offered in the prompt; styles in use are kept
                ' without asking.
                If silinsin And ok Then
                    ok = False
                    Dim mm As New MessageBoxEx
                    mm.PurgeName = "Dimension Style"
                    mm.PurgeItem = ds.name
                    mm.ShowDialog()
                    Select Case mm.Result
                        Case MsgBoxResult.Cancel : Exit For
                        Case MsgBoxResult.Ok : ok = True
                        Case MsgBoxResult.Retry : silinsin = False : ok = True
                        Case MsgBoxResult.Ignore : ok = False
                    End Select
                    mm.Dispose()
                End If
                If ok Then lst.Add(ds.name)
            End If
        Next
        ' Styles used inside block definitions are kept even after approval. Every entity of each
        ' block is looked at, so a block using several approved styles takes back all of them.
        For Each blok1 As Block In Class1.ActiveDoc1.Blocks
            For Each ent1 As IntPtr In blok1.Objects
                Dim en = GCHandle.FromIntPtr(ent1)
                Dim e = en.Target
                Select Case e.Type
                    Case EntityType.DimentionAligned, EntityType.DimentionAngular, EntityType.DimentionDiameter, EntityType.DimentionLinear, EntityType.DimentionRadius
                        If lst.Contains(e.MyDimStyle.name) Then lst.Remove(e.MyDimStyle.name)
                End Select
            Next
        Next
        ' Removal by name happens after all scanning, so the DimensionStyles dictionary is not
        ' changed while it is enumerated.
        sonuc &= CStr(lst.Count) & " deleted dimensionstyle" & Environment.NewLine
        For Each nm In lst
            ts.Remove(nm)
        Next
        lst = Nothing
    End Sub
    ''' <summary>
    ''' PLOT_, CONTINUOUS and BYLAYER are never candidates. Every entity type is tested through
    ''' MyLineType, so any entity in a layer collection whose linetype name matches keeps that
    ''' linetype.
    ''' </summary>
    Sub PurgeLinetype()
        Dim lst As New List(Of String)
        Dim ly As Dictionary(Of String, Layers) = ActiveDoc1.Layers.Items
        ' The document's tables are read late-bound (For Each, Remove by name), whatever their type.
        Dim lt As Object = ActiveDoc1.LineTypes
        For Each ds As CizgiTipi In lt
            If ds.name <> "PLOT_" And ds.name <> "CONTINUOUS" And ds.name <> "BYLAYER" Then
                Dim ok As Boolean = True
                For Each ly1 As Layers In ly.Values
                    For Each en1 As IntPtr In ly1.CollectionEntities
                        Dim en = GCHandle.FromIntPtr(en1)
                        Dim e = CType(en.Target, Entity)
                        If e.MyLineType.name = ds.name Then ok = False : Exit For
                    Next
                Next
                If silinsin And ok Then
                    ok = False
                    Dim mm As New MessageBoxEx
                    mm.PurgeName = "Linetype"
                    mm.PurgeItem = ds.name
                    mm.ShowDialog()
                    Select Case mm.Result
                        Case MsgBoxResult.Cancel : Exit For
                        Case MsgBoxResult.Ok : ok = True
                        Case MsgBoxResult.Retry : silinsin = False : ok = True
                        Case MsgBoxResult.Ignore : ok = False
                    End Select
                    mm.Dispose()
                End If
                If ok Then lst.Add(ds.name)
            End If
        Next
        For Each blok1 As Block In Class1.ActiveDoc1.Blocks
            For Each ent1 As IntPtr In blok1.Objects
                Dim en = GCHandle.FromIntPtr(ent1)
                Dim e = en.Target
                ' Every block entity is checked here, whatever its type, through its MyLineType
                ' name.
                If lst.Contains(e.MyLineType.name) Then lst.Remove(e.MyLineType.name)
            Next
        Next
        sonuc &= CStr(lst.Count) & " deleted linetype" & Environment.NewLine
        For Each nm In lst
            lt.Remove(nm)
        Next
        lst = Nothing
    End Sub
    ''' <summary>
    ''' Removes multiline styles other than Standard that no MultiLine entity uses through mlStyle,
    ''' in layer collections or in blocks. It uses the same prompt, block pass and count line as the
    ''' other routines.
    ''' </summary>
    Sub PurgeTextstyle()
        Dim lst As New List(Of String)
        Dim ly As Dictionary(Of String, Layers) = ActiveDoc1.Layers.Items
        Dim mlstyle As Object = ActiveDoc1.MultilineStyle
        For Each ds As MultilineStructure In mlstyle
            If ds.Name <> "Standard" Then
                Dim ok As Boolean = True
                For Each ly1 As Layers In ly.Values
                    For Each en1 As IntPtr In ly1.CollectionEntities
                        Dim en = GCHandle.FromIntPtr(en1)
                        Dim e = en.Target
                        If e.Type = EntityType.MultiLine Then
                            If e.mlStyle.name = ds.Name Then ok = False : Exit For
                        End If
                    Next
                Next
                If silinsin And ok Then
                    ok = False
                    Dim mm As New MessageBoxEx
                    mm.PurgeName = "Multiline Style"
                    mm.PurgeItem = ds.Name
                    mm.ShowDialog()
                    Select Case mm.Result
                        Case MsgBoxResult.Cancel : Exit For
                        Case MsgBoxResult.Ok : ok = True
                        Case MsgBoxResult.Retry : silinsin = False : ok = True
                        Case MsgBoxResult.Ignore : ok = False
                    End Select
                    mm.Dispose()
                End If
                If ok Then lst.Add(ds.Name)
            End If
        Next
        For Each blok1 As Block In Class1.ActiveDoc1.Blocks
            For Each ent1 As IntPtr In blok1.Objects
                Dim en = GCHandle.FromIntPtr(ent1)
                Dim e = en.Target
                ' AndAlso keeps mlStyle from being read on entities that are not multilines.
                If e.Type = EntityType.MultiLine AndAlso lst.Contains(e.mlStyle.name) Then lst.Remove(e.mlStyle.name)
            Next
        Next
        sonuc &= CStr(lst.Count) & " deleted multilinestyle" & Environment.NewLine
        For Each nm In lst
            mlstyle.Remove(nm)
        Next
        lst = Nothing
    End Sub
    ''' <summary>
    ''' A text style other than Standard counts as used if a Text or MText names it directly, if a
    ''' dimension or leader names it through its dimension style's TextStyle, or if an attribute
    ''' definition in attdeflist names it.
    ''' </summary>
    Sub PurgeTextstyle11()
        Dim lst As New List(Of String)
        Dim ly As Dictionary(Of String, Layers) = ActiveDoc1.Layers.Items
        Dim ts As Dictionary(Of String, TextStylesInfo) = ActiveDoc1.TextStyles
        For Each ds As TextStylesInfo In ts.Values
            If ds.Name <> "Standard" Then
                Dim ok As Boolean = True
                For Each ly1 As Layers In ly.Values
                    For Each en1 As IntPtr In ly1.CollectionEntities
                        Dim en = GCHandle.FromIntPtr(en1)
                        Dim e = en.Target
                        Select Case e.Type
                            Case EntityType.Text
                                If CType(e, TextObj).TextStyle.Name = ds.Name Then ok = False : Exit For
                            Case EntityType.MText
                                If CType(e, Mtext).TextStyle.Name = ds.Name Then ok = False : Exit For
                            Case EntityType.DimentionAligned, EntityType.DimentionAngular, EntityType.DimentionDiameter, EntityType.DimentionLinear, EntityType.DimentionRadius, EntityType.Leader
                                If e.MyDimStyle.TextStyle.Name = ds.Name Then ok = False : Exit For
                        End Select
                    Next
                Next
                ' Attribute definitions whose TextStyle is Nothing are skipped; a match jumps to
                ' devam with ok False, past the remaining definitions.
                For Each ds1 As AttributeStructure In Class1.ActiveDoc1.attdeflist
                    If Not ds1.TextStyle Is Nothing Then
                        If ds1.TextStyle.Name = ds.Name Then ok = False : GoTo devam
                    End If
                Next
devam:          If silinsin And ok Then
                    ok = False
                    Dim mm As New MessageBoxEx
                    mm.PurgeName = "Text Style"
                    mm.PurgeItem = ds.Name
                    mm.ShowDialog()
                    Select Case mm.Result
                        Case MsgBoxResult.Cancel : Exit For
                        Case MsgBoxResult.Ok : ok = True
                        Case MsgBoxResult.Retry : silinsin = False : ok = True
                        Case MsgBoxResult.Ignore : ok = False
                    End Select
                    mm.Dispose()
                End If
                If ok Then lst.Add(ds.Name)
            End If
        Next
        ' Block contents are checked with the same three rules as the layer entities; attribute
        ' definitions are not checked again here.
        For Each blok1 As Block In Class1.ActiveDoc1.Blocks
            For Each ent1 As IntPtr In blok1.Objects
                Dim en = GCHandle.FromIntPtr(ent1)
                Dim e = en.Target
                Select Case e.Type
                    Case EntityType.Text
                        Dim x1 = CType(e, TextObj)
                        If lst.Contains(x1.TextStyle.Name) Then lst.Remove(x1.TextStyle.Name)
                    Case EntityType.MText
                        Dim x1 = CType(e, Mtext)
                        If lst.Contains(x1.TextStyle.Name) Then lst.Remove(x1.TextStyle.Name)
                    Case EntityType.DimentionAligned, EntityType.DimentionAngular, EntityType.DimentionDiameter, EntityType.DimentionLinear, EntityType.DimentionRadius, EntityType.Leader
                        If lst.Contains(e.MyDimStyle.TextStyle.Name) Then lst.Remove(e.MyDimStyle.TextStyle.Name)
                End Select
            Next
        Next
        sonuc &= CStr(lst.Count) & " deleted linetype" & Environment.NewLine
        For Each nm In lst
            ts.Remove(nm)
        Next
        lst = Nothing
    End Sub
    ''' <summary>
    ''' Every block is a candidate. A block counts as used when an Insert in any layer collection,
    ''' or in any block definition including its own, refers to it by name through blok1.
    ''' </summary>
    Sub PurgeBlock()
        Dim lst As New List(Of String)
        Dim ly As Dictionary(Of String, Layers) = ActiveDoc1.Layers.Items
        For Each blk1 As Block In ActiveDoc1.Blocks
            Dim ok As Boolean = True
            For Each ly1 As Layers In ly.Values
                For Each en1 As IntPtr In ly1.CollectionEntities
                    Dim en = GCHandle.FromIntPtr(en1)
                    Dim e = CType(en.Target, Entity)
                    ' Insert entities in layer collections count as uses of a block, and so do
                    ' inserts inside block definitions (the loop after this one).
                    If e.Type = EntityType.Insert Then
                        Dim e1 = CType(e, BlockInsert)
                        If e1.blok1.Name = blk1.Name Then ok = False : Exit For
                    End If
                Next
            Next
            ' The search covers all blocks, the candidate included, so a block that holds an
            ' insert of itself counts as used.
            For Each blk2 As Block In ActiveDoc1.Blocks
                For Each en1 As IntPtr In blk2.Objects
                    Dim e = CType(GCHandle.FromIntPtr(en1).Target, Entity)
                    If e.Type = EntityType.Insert AndAlso CType(e, BlockInsert).blok1.Name = blk1.Name Then ok = False : Exit For
                Next
            Next
            If silinsin And ok Then
                ok = False
                Dim mm As New MessageBoxEx
                mm.PurgeName = "Block"
                mm.PurgeItem = blk1.Name
                mm.ShowDialog()
                Select Case mm.Result
                    Case MsgBoxResult.Ok : ok = True
                    Case MsgBoxResult.Retry : silinsin = False : ok = True
                    Case MsgBoxResult.Ignore : ok = False
                    ' Cancel jumps to iptal, so no block is removed and no count line is added,
                    ' even for blocks approved earlier.
                    Case MsgBoxResult.Cancel : GoTo iptal
                End Select
                mm.Dispose()
            End If
            If ok Then
                ' The Contains check keeps a name from being listed twice, so Remove is called
                ' once per name.
                If Not lst.Contains(blk1.Name) Then lst.Add(blk1.Name)
            End If
        Next
        sonuc &= lst.Count & " block erased from block collection" & Environment.NewLine
        For Each blk In lst
            ' Blocks are removed by name only after every block has been scanned, so the
            ' collection is not changed while it is enumerated.
            ActiveDoc1.Blocks.Remove(blk)
        Next
iptal:
        lst = Nothing
    End Sub

    ''' <summary>
    ''' Restores six checkbox states from the user's settings under ObjLib/Purge. With no saved
    ''' value, blocks, layers and linetypes default to True and the rest to False; CheckBoxAsk,
    ''' CheckZeroLenght and CheckEmtyText are not restored.
    ''' </summary>
    Private Sub PurgeForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CheckPurgeBlock.Checked = CBool(GetSetting("ObjLib", "Purge", "CheckPurgeBlock", True))
        CheckPurgeDimension.Checked = CBool(GetSetting("ObjLib", "Purge", "CheckPurgeDimension", False))
        CheckPurgeLayer.Checked = CBool(GetSetting("ObjLib", "Purge", "CheckPurgeLayer", True))
        CheckPurgeLinetype.Checked = CBool(GetSetting("ObjLib", "Purge", "CheckPurgeLinetype", True))
        CheckPurgeMlinestyle.Checked = CBool(GetSetting("ObjLib", "Purge", "CheckPurgeMlinestyle", False))
        CheckPurgeTextstyle.Checked = CBool(GetSetting("ObjLib", "Purge", "CheckPurgeTextstyle", False))
    End Sub

    ''' <summary>
    ''' Saves the same six checkbox states whenever the form closes, so the next load finds them.
    ''' </summary>
    Private Sub PurgeForm_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        SaveSetting("ObjLib", "Purge", "CheckPurgeBlock", CheckPurgeBlock.Checked)
        SaveSetting("ObjLib", "Purge", "CheckPurgeDimension", CheckPurgeDimension.Checked)
        SaveSetting("ObjLib", "Purge", "CheckPurgeLayer", CheckPurgeLayer.Checked)
        SaveSetting("ObjLib", "Purge", "CheckPurgeLinetype", CheckPurgeLinetype.Checked)
        SaveSetting("ObjLib", "Purge", "CheckPurgeMlinestyle", CheckPurgeMlinestyle.Checked)
        SaveSetting("ObjLib", "Purge", "CheckPurgeTextstyle", CheckPurgeTextstyle.Checked)
    End Sub
End Class
