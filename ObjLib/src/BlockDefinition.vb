' Defines a block from the current selection, or updates an existing block, using a base point, a
' fixed-scale flag, a category and a mode for what happens to the source entities. The dialog
' stores all of these in Shared fields, so they survive the form closing and are restored the next
' time it loads. OK calls secileniBlokEkle directly. The pick-point and select-object buttons
' instead save state and hand control to a drawing toggle. When the name combo is disabled, the
' form works on the block already named in it and takes that block's origin as the base point.
Imports System.Math
Imports System.Runtime.InteropServices
Public Class BlockDefinition
    ''' <summary>
    ''' Shared base point. The TryParse calls write straight into its X, Y and Z, and a failed parse
    ''' leaves that coordinate at 0.
    ''' </summary>
    Public Shared BasePt As New Vector(0.0, 0.0, 0.0)
    Public Shared BlkScale As Double
    Public Shared BlkAngle As Double
    Public Shared BlockName As String
    Public Shared Fixscale As Boolean
    ''' <summary>
    ''' 0 adds clones and leaves the originals. 1 and 2 both move the originals into the block and
    ''' remove them from their layer and the event list.
    ''' </summary>
    Public Shared RetainMode As Integer = 1
    Public Shared BlockCathegory As String
    ''' <summary>
    ''' Validation runs only when the name combo is enabled. Nothing may proceed without a
    ''' selection, a non-blank name and a name not already in use.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        BlockName = ComboBlockName.Text
        BlockCathegory = ComboBoxCathegory.SelectedItem

        If ComboBlockName.Enabled = True Then
            'Seçilmiş nesne Varsa Blok oluştur
            If ActiveDoc1.Doc.CollectionEntitiesSelection.Count = 0 Then
                MsgBox(GetStr(StrCls.SecilmiNesneYokBlockEkleme))
                Exit Sub
            End If
            If Trim(BlockName) = "" Then
                MsgBox(GetStr(StrCls.BlokAdiAlanininBosOlamayacagi))
                ComboBlockName.Focus()
                Exit Sub
            End If
            If ActiveDoc1.Blocks.OneNameExist(BlockName) = True Then
                MsgBox(GetStr(StrCls.BlokAdiMevcut))
                Exit Sub
            End If
        End If
        Fixscale = False
        If CheckBoxFixScale.Checked Then
            Fixscale = True
        End If

        ' Unlike ButtonSelectObject_Click, these parses do not swap the separator first. Text in
        ' the other format can fail and give 0.
        Double.TryParse(TextBoxX.Text, BasePt.X)
        Double.TryParse(TextBoxY.Text, BasePt.Y)
        Double.TryParse(TextBoxZ.Text, BasePt.Z)
        ' The radio buttons are exclusive, so at most one of these three checks assigns
        ' RetainMode.
        If RadioButtonRetain.Checked Then
            RetainMode = 0
        End If
        If RadioButtonConvertBlock.Checked Then
            RetainMode = 1
        End If
        If RadioButtonDelete.Checked Then
            RetainMode = 2
        End If
        ' secileniBlokEkle reads only the Shared fields, so every field must be set before this
        ' call.
        secileniBlokEkle()
        ' The Shared name is cleared so the next Load shows an empty combo. The insert form
        ' therefore takes the combo text rather than BlockName.
        BlockName = ""

        ActiveDoc1.InsertScale = 0
        BlockInsertForm.BlockName = ComboBlockName.Text
        ActiveDoc1.Block(BasePt)
        Me.Close()
    End Sub
    Private Sub BlockDefinition_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Restores the checkbox from the Shared flag left by the previous use of the dialog.
        CheckBoxFixScale.Checked = False
        If Fixscale Then
            CheckBoxFixScale.Checked = True
        End If

        If ComboBlockName.Enabled = True Then
            ComboBlockName.Items.Clear()
            For Each Blk As Block In ActiveDoc1.Blocks
                ' Skips any block whose name contains one of the four Xref markers, so those never
                ' appear as choices.
                If Not (Blk.Name.Contains(StrCls.Xref) Or Blk.Name.Contains(StrCls.XrefR) Or Blk.Name.Contains(StrCls.XrefS) Or Blk.Name.Contains(StrCls.XrefP)) Then
                    ComboBlockName.Items.Add(Blk.Name)
                End If
            Next
            ComboBlockName.Text = BlockName
            ' Both branches write the same count text. Only the picture's visibility depends on
            ' whether anything is selected.
            If ActiveDoc1.Doc.CollectionEntitiesSelection.Count > 0 Then
                PictureBoxSelectedObj.Visible = False
                LabelSelectedObj.Text = ActiveDoc1.Doc.CollectionEntitiesSelection.Count & " " & GetStr(StrCls.ObjeSecildi)
            Else
                LabelSelectedObj.Text = ActiveDoc1.Doc.CollectionEntitiesSelection.Count & " " & GetStr(StrCls.ObjeSecildi)
                PictureBoxSelectedObj.Visible = True
            End If

            ' Restores the last mode. A value outside 0 to 2 leaves the radio buttons as designed.
            Select Case RetainMode
                Case 0
                    RadioButtonRetain.Checked = True
                Case 1
                    RadioButtonConvertBlock.Checked = True
                Case 2
                    RadioButtonDelete.Checked = True
            End Select
        Else
            ' Disabled-combo path: the base point comes from the named block's origin instead of
            ' the Shared value.
            BlockName = ComboBlockName.Text
            Dim BlokEkleBlock As Block = ActiveDoc1.Blocks.Item(BlockName)
            BasePt = BlokEkleBlock.Origin
        End If
        ' Shown rounded to four decimals, so 12.345678 appears as 12.3457. The stored value keeps
        ' full precision until the text is parsed back.
        TextBoxX.Text = Math.Round(BasePt.X, 4)
        TextBoxY.Text = Math.Round(BasePt.Y, 4)
        TextBoxZ.Text = Math.Round(BasePt.Z, 4)

        CategorycomboboxGuncelle()
        ' Index 0 is the StrCls.Hicbri entry that CategorycomboboxGuncelle always adds first.
        ComboBoxCathegory.SelectedIndex = 0

        LabelBlockName.Text = GetStr(StrCls.BlokAdi)
        GroupBoxBasePoint.Text = GetStr(StrCls.TabanNoktasi)
        GroupBoxObject.Text = GetStr(StrCls.Nesneler)
        RadioButtonRetain.Text = GetStr(StrCls.ChkNesneTut1)
        RadioButtonConvertBlock.Text = GetStr(StrCls.ChkBlokla)
        RadioButtonDelete.Text = GetStr(StrCls.SilinsinBloklanirken)
        GroupBoxCathegory.Text = GetStr(StrCls.Kategori)
        ButtonOK.Text = GetStr(StrCls.Ok)
        ButtonCancel.Text = GetStr(StrCls.Iptal)
        Me.Text = GetStr(StrCls.BlokOlustur)
    End Sub

    ''' <summary>
    ''' Saves the dialog state into the Shared fields before closing, because the Block toggle runs
    ''' after this form is gone.
    ''' </summary>
    Private Sub ButtonPickPoint_Click(sender As Object, e As EventArgs) Handles ButtonPickPoint.Click
        BlockName = ComboBlockName.Text

        Fixscale = False
        If CheckBoxFixScale.Checked Then
            Fixscale = True
        End If

        Double.TryParse(TextBoxX.Text, BasePt.X)
        Double.TryParse(TextBoxY.Text, BasePt.Y)
        Double.TryParse(TextBoxZ.Text, BasePt.Z)

        If RadioButtonRetain.Checked Then
            RetainMode = 0
        End If
        If RadioButtonConvertBlock.Checked Then
            RetainMode = 1
        End If
        If RadioButtonDelete.Checked Then
            RetainMode = 2
        End If
        ' With the combo disabled, the block name and a flag are parked on ActiveDoc1. Cancel,
        ' Escape and the existing-block path of secileniBlokEkle clear them again.
        If ComboBlockName.Enabled = False Then
            ActiveDoc1.entity_NotBlock_Name_Temp = ComboBlockName.Text
            ActiveDoc1.entity_NotBlock_Temp = True
        End If
        ActiveDoc1.setToggle(Toggles.Block)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Clears the parked name and flag so a cancelled dialog leaves no pending block state.
    ''' </summary>
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        ActiveDoc1.entity_NotBlock_Name_Temp = ""
        ActiveDoc1.entity_NotBlock_Temp = False
        Me.Close()
    End Sub

    'kullanıcı X gibi kapattığında Esc yada ALt damgaları gib
    Private Sub blockDefinition_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape behaves exactly like Cancel.
        If e.KeyCode = Keys.Escape Then
            ActiveDoc1.entity_NotBlock_Name_Temp = ""
            ActiveDoc1.entity_NotBlock_Temp = False
            Me.Close()
        End If
    End Sub

    Private Sub ButtonSelectObject_Click(sender As Object, e As EventArgs) Handles ButtonSelectObject.Click
        BlockName = ComboBlockName.Text

        Fixscale = False
        If CheckBoxFixScale.Checked Then
            Fixscale = True
        End If
        ' This path swaps the separator before converting the string with TryParse.
        Double.TryParse(Replace(TextBoxX.Text, StrCls.StrboxNoktaninAyrac, StrCls.Ayrac), BasePt.X)
        Double.TryParse(Replace(TextBoxY.Text, StrCls.StrboxNoktaninAyrac, StrCls.Ayrac), BasePt.Y)
        Double.TryParse(Replace(TextBoxZ.Text, StrCls.StrboxNoktaninAyrac, StrCls.Ayrac), BasePt.Z)

        If RadioButtonRetain.Checked Then
            RetainMode = 0
        End If
        If RadioButtonConvertBlock.Checked Then
            RetainMode = 1
        End If
        If RadioButtonDelete.Checked Then
            RetainMode = 2
        End If
        ' Unlike the pick-point path, this one does not park the block name on ActiveDoc1.
        ActiveDoc1.setToggle(Toggles.BlockPickPoint)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the list with StrCls.Hicbri first and then BlockCathegories in order, so combo
    ''' index n matches category n-1.
    ''' </summary>
    Sub CategorycomboboxGuncelle()
        ComboBoxCathegory.Items.Clear()
        ComboBoxCathegory.Items.Add(StrCls.Hicbri)
        For Each str As String In BlockCathegories
            ComboBoxCathegory.Items.Add(str)
        Next
    End Sub
    ''' <summary>
    ''' Two paths. An existing name only gets its scale settings, a zero origin and a redraw, and
    ''' the selection is not added to it. A new name gets a block built from the selected entities.
    ''' </summary>
    Public Shared Sub secileniBlokEkle()
        Dim Block As Block = Nothing
        If ActiveDoc1.Blocks.Contains(BlockName) Then
            Block = ActiveDoc1.Blocks.Item(BlockName)
            If Fixscale = True Then
                Block.Fixscale = True
                Block.FixsHeight = ActiveDoc1.Doc.DrawSize.UDrawSizeScale.Height
            End If

            ' The origin is zeroed here as well, matching the new-block path.
            Block.Origin = New Vector(0.0, 0.0, 0.0)
            Block.Draw()
            Block.bboxupdate()
            ActiveDoc1.entity_NotBlock_Name_Temp = ""
            ActiveDoc1.entity_NotBlock_Temp = False
        Else
            'Blok yok ise
            Block = New Block
            Block.Name = BlockName
            Block.Origin = New Vector(0.0, 0.0, 0.0)
            ' Each selection entry is a GCHandle pointer whose Target is cast back to the Entity.
            For Each obj_ptr As IntPtr In ActiveDoc1.Doc.CollectionEntitiesSelection
                Dim obj_handle As GCHandle = GCHandle.FromIntPtr(obj_ptr)
                Dim objcls As Entity = CType(obj_handle.Target, Entity)
                'Eğer obje seçiliyse blok'a ekle
                If objcls.Selected Then
                    Select Case RetainMode
                        Case 0
                            ' The clone gets its own GCHandle, and that pointer becomes its
                            ' Handle, as the selection entries expect.
                            Dim clone As Entity = Nothing
                            objcls.Clone(clone)

                            Dim obj_pointer As GCHandle
                            obj_pointer = GCHandle.Alloc(clone)
                            clone.Handle = GCHandle.ToIntPtr(obj_pointer)
                            clone.Selected = False
                            ' Entities are shifted by the negated base point, so the base point
                            ' becomes the block's zero. For example, base (2,1,0) gives
                            ' MoveEnd(-2,-1,0).
                            clone.MoveEnd(-BasePt.X, -BasePt.Y, -BasePt.Z)
                            clone.regen()
                            clone.BBoxupdate()
                            Block.AddEntity(clone, BasePt)
                        Case 1
                            objcls.Selected = False
                            objcls.MoveEnd(-BasePt.X, -BasePt.Y, -BasePt.Z)
                            objcls.regen()
                            objcls.BBoxupdate()
                            Block.AddEntity(objcls, BasePt)

                            'objeyi sil'de
                            objcls._Layer.CollectionEntities.Remove(objcls.Handle)
                            'Eventlist'de varsa sil de 
                            For Each Event1 As EventItem In ActiveDoc1.Doc.EventList.Values
                                ' Exit For stops after the first matching event. It also ends the
                                ' loop before the dictionary being enumerated is iterated again
                                ' after a removal.
                                If Event1.ObjeID = objcls.Handle Then
                                    ActiveDoc1.Doc.EventList.Remove(Event1.index.ToString)
                                    Exit For
                                End If
                            Next
                        Case 2
                            objcls.Selected = False
                            objcls.MoveEnd(-BasePt.X, -BasePt.Y, -BasePt.Z)
                            objcls.regen()
                            objcls.BBoxupdate()
                            Block.AddEntity(objcls, BasePt)

                            'objeyi sil'de
                            objcls._Layer.CollectionEntities.Remove(objcls.Handle)
                            'Eventlist'de varsa sil de 
                            For Each Event1 As EventItem In ActiveDoc1.Doc.EventList.Values
                                If Event1.ObjeID = objcls.Handle Then
                                    ActiveDoc1.Doc.EventList.Remove(Event1.index.ToString)
                                    Exit For
                                End If
                            Next
                    End Select
                End If
            Next
            ' FixsHeight copies the drawing's current scale height at the moment the block is
            ' made.
            If Fixscale = True Then
                Block.Fixscale = True
                Block.FixsHeight = ActiveDoc1.Doc.DrawSize.UDrawSizeScale.Height
            End If
            Dim id = GetGlID()
            Block.ID = id
            Block.Cathegory = BlockCathegory
            Block.Draw()
            Block.bboxupdate()
            ' The block is keyed by its name, which is what Contains and Item look up on the next
            ' call.
            ActiveDoc1.Blocks.Add(Block, Block.Name)
            ActiveDoc1.Doc.CollectionEntitiesSelection.Clear()
        End If

        ' Both paths end by clearing the selection and refreshing the drawing.
        ActiveDoc1.ClearSelection(False)
        ActiveDoc1.DrawRefresh()
    End Sub

    Private Sub ComboBoxCathegory_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub LabelCategory_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' After the category dialog, the list is rebuilt and its last item selected. With 3 categories
    ''' the combo holds 4 items, and index 3 is the last.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim BlockCathegoryform As New BlockCathegoryform
        BlockCathegoryform.ShowDialog()
        CategorycomboboxGuncelle()
        ComboBoxCathegory.SelectedIndex = BlockCathegories.Count
    End Sub
End Class
