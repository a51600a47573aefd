' A Windows Forms dialog that lists blocks in a ListView and previews the selected one in an
' OpenGL control. It has two modes. In document mode, BlockListUpdate fills the list from
' ActiveDoc1.Blocks and Paint draws through BlockRenderer. In import mode, BlockListOku loads
' ActiveBlockList and sets gridvisibilititGlobal; blockListele or blockListelePrev then fill a
' checkbox list, Paint draws through BlockdrawPrev, and saveimportblocks copies the checked blocks
' into the document. selectedBlockName carries the chosen block between the list, Paint, Edit and
' Delete, and holds BlockAttributeNameString when nothing is chosen.
Imports Tao.OpenGl
Imports DotNetCoords
Imports System.Math
Public Class BlocksManager
    ''' <summary>
    ''' Returns the fixed header text used for the first column of the import-mode list.
    ''' </summary>
    Private Shared Function imported() As String
        Return "imported"
    End Function
    ' Text constants whose value is not in the repository hold their own name.
    Private Const BlockAttributeNameString As String = "BlockAttributeNameString"
    Private Const BlocksDeleted As String = "BlocksDeleted"
    Private Const WarningDeleteBlock As String = "WarningDeleteBlock"
    Private Const MessageTitleString As String = "MessageTitleString"
    Private Const ErrorDeleteBlock As String = "ErrorDeleteBlock"
    Private Const commandascii As String = "commandascii"
    Private Const BlocksSaveSuccessful As String = "BlocksSaveSuccessful"
    Private Const BlockCountString As String = "BlockCountString"
    Private Const CustomString As String = "CustomString"
    Private Const BlockScript As String = "BlockScript"
    Private Const BlockListBlockList As String = "BlockListBlockList"
    Private Const Delete As String = "Delete"
    Private Const SelectOK As String = "SelectOK"
    Private Const AttributeEditFormClose As String = "AttributeEditFormClose"
    Private Const BlockName As String = "BlockName"
    Private Const DIMENSIONSTYLE As String = "DIMENSIONSTYLE"
    Private Const DIMENSIONStyleString As String = "DIMENSIONStyleString"
    Private Const TextStyleString As String = "TextStyleString"
    Private Const TEXTSTYLE As String = "TEXTSTYLE"
    ''' <summary>
    ''' Set to True at the end of the GL control's Load handler, after the viewport and matrices are
    ''' initialised.
    ''' </summary>
    Private SimpleOpenGlControl1Ready As Boolean = False
    ''' <summary>
    ''' Holds BlockAttributeNameString as the "no selection" value; Paint, ButtonEdit_Click and
    ''' ButtonDelete_Click compare against it before using the name as a key.
    ''' </summary>
    Public selectedBlockName As String = BlockAttributeNameString
    ''' <summary>
    ''' True while the dialog shows blocks read from a file, which makes Paint use BlockdrawPrev.
    ''' BlockListOku sets it, and both ButtonClose_Click and the Closing handler clear it.
    ''' </summary>
    Private gridvisibilititGlobal As Boolean = False
    ''' <summary>
    ''' Blocks read by BlockListOku, looked up by block name. It is Nothing until a file is read and
    ''' after ButtonClose_Click.
    ''' </summary>
    Private ActiveBlockList As Collection


    Public Sub New()
        ' This call is required by the Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Leaves the modelview matrix current, so the glLoadIdentity in Paint and the glOrtho in
    ''' BlockdrawPrev both act on modelview rather than projection.
    ''' </summary>
    Private Sub SimpleOpenGlControl1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleOpenGlControl1.Load
        Gl.glClearColor(0.0F, 0.0F, 0.0F, 1.0F)
        Gl.glViewport(0, 0, SimpleOpenGlControl1.Width, SimpleOpenGlControl1.Height)
        Gl.glMatrixMode(Gl.GL_PROJECTION)
        Gl.glLoadIdentity()
        Gl.glMatrixMode(Gl.GL_MODELVIEW)
        SimpleOpenGlControl1Ready = True
    End Sub
    Private Sub BlocksManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        BlockListUpdate()
        If ListView1.Items.Count > 0 Then
            Dim f = ListView1.Items(0)
            f.Selected = True
            ' ListView1_SelectedIndexChanged is empty, so selecting the row does not set the name;
            ' it is copied here explicitly before the repaint.
            selectedBlockName = ListView1.Items.Item(0).Text
            SimpleOpenGlControl1.Invalidate()
            ListView1.Focus()
        End If
        LabelView.Text = GetStr(BlockListBlockList)
        ButtonDelete.Text = GetStr(Delete)
        ButtonEdit.Text = GetStr(SelectOK)
        ButtonClose.Text = GetStr(AttributeEditFormClose)
    End Sub
    ''' <summary>
    ''' Rebuilds the columns and rows on each call. The columns are name, object count, count of
    ''' TextObj entities whose attribute name differs from the sentinel, and the isignored value.
    ''' </summary>
    Public Sub BlockListUpdate()
        ListView1.View = View.Details
        ListView1.LabelEdit = True
        ListView1.AllowColumnReorder = True
        ListView1.FullRowSelect = True
        ' Because sorting is ascending, row 0 after filling is the alphabetically first block,
        ' which is the one the Load handler selects.
        ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
        ListView1.Columns.Clear()
        ListView1.Columns.Add(GetStr(BlockName), 100, HorizontalAlignment.Left)
        ListView1.Columns.Add(BlockCountString, 60, HorizontalAlignment.Left)
        ListView1.Columns.Add(CustomString, 60, HorizontalAlignment.Left)
        ListView1.Columns.Add((BlockScript), 80, HorizontalAlignment.Center)
        ListView1.Items.Clear()
        For Each blk As Block In ActiveDoc1.Blocks
            ' Or evaluates all four Contains calls. String.Contains is a case-sensitive substring
            ' test, so any block whose name includes one of these style markers is left out of the
            ' list.
            If Not (blk.Name.Contains(DIMENSIONSTYLE) Or
                    blk.Name.Contains(DIMENSIONStyleString) Or
                    blk.Name.Contains(TextStyleString) Or blk.Name.Contains(TEXTSTYLE)) Then
                Dim lvi As New ListViewItem(blk.Name, 0)
                Dim CustomCount As Integer = 0
                For Each Objh As IntPtr In blk.Objects
                    ' Each entry in blk.Objects is the IntPtr of a GCHandle. FromIntPtr recovers
                    ' the handle without freeing it, and Target gives the Entity.
                    Dim gch As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(Objh)
                    Dim llent1 As Entity = gch.Target
                    ' AndAlso keeps the TextObj cast from running on non-text entities. Example: 5
                    ' objects, of which two are TextObj with attribute names and one is TextObj
                    ' with the sentinel name, gives a count column of 5 and a custom column of 2.
                    If llent1.Type = EntTypes.TextObj AndAlso CType(llent1, TextObj).AttributeName <> BlockAttributeNameString Then
                        CustomCount += 1
                    End If
                Next
                ' ButtonDelete_Click treats a nonzero value from isignored as "cannot delete".
                Dim f As Integer = ActiveDoc1.isignored(blk.Name)
                lvi.SubItems.Add(blk.Objects.Count)
                lvi.SubItems.Add(CustomCount)
                lvi.SubItems.Add(f)
                ListView1.Items.Add(lvi)
                lvi = Nothing
            End If
        Next
    End Sub
    ''' <summary>
    ''' Only clears the buffer when the sentinel is selected. In import mode, it draws only if
    ''' ActiveBlockList has the name; otherwise it draws the document block through BlockRenderer.
    ''' SwapBuffers presents the result in every case.
    ''' </summary>
    Private Sub SimpleOpenGlControl1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SimpleOpenGlControl1.Paint
        Dim aspect As Double = SimpleOpenGlControl1.Width / SimpleOpenGlControl1.Height
        ' Resets modelview each repaint so the glOrtho applied by BlockdrawPrev does not compound
        ' over successive paints.
        Gl.glLoadIdentity()
        Gl.glClear(Gl.GL_COLOR_BUFFER_BIT Or Gl.GL_DEPTH_BUFFER_BIT)
        If selectedBlockName <> BlockAttributeNameString Then
            If gridvisibilititGlobal = False Then
                ' Collection lookup by key; this throws if the name is not in the document, which
                ' is why Delete resets the selection before removing a block.
                Dim blok As Block = ActiveDoc1.Blocks.Item(selectedBlockName)
                Global.Rendering.BlockRenderer.drawBlock(blok)
            End If
            If gridvisibilititGlobal = True AndAlso ActiveBlockList IsNot Nothing AndAlso ActiveBlockList.Contains(selectedBlockName) Then
                Dim prevBlock As Block = ActiveBlockList(selectedBlockName)
                BlockdrawPrev(prevBlock)
            End If
        End If
        SimpleOpenGlControl1.SwapBuffers()
    End Sub
    ''' <summary>
    ''' Expects the identity matrix from Paint. Fits an ortho window to BBox1/BBoxGen, draws a red
    ''' cross at the world origin, then draws each entity of the block.
    ''' </summary>
    Public Sub BlockdrawPrev(ByVal Mainblok As Block)
        Gl.glViewport(0, 0, SimpleOpenGlControl1.Width, SimpleOpenGlControl1.Height)
        ' The shorter axis is stretched so both axes of the ortho window span the same number
        ' of units. For BBoxGen 200 x 50, X runs from BBox1.X-20 to BBox1.X+220
        ' and Y from BBox1.Y-20 to BBox1.Y+220, a 240-unit span on both.
        Gl.glScaled(1, 1, 1)
        Dim linelong As Double = 0
        If Mainblok.BBoxGen.X > Mainblok.BBoxGen.Y Then
            Gl.glOrtho(Mainblok.BBox1.X - Mainblok.BBoxGen.X * 0.1, Mainblok.BBox1.X + Mainblok.BBoxGen.X * 1.1, Mainblok.BBox1.Y - Mainblok.BBoxGen.X * 0.1, Mainblok.BBox1.Y + Mainblok.BBoxGen.X * 1.1, -100000, 100000)
            ' Each cross arm is a tenth of the larger bounding-box side; for 200 x 50, the lines
            ' run from -20 to 20 on each axis.
            linelong = Mainblok.BBoxGen.X / 10
        Else
            ' For a tall block the X span is widened instead. For 50 x 200, X
            ' runs from BBox1.X-5 to BBox1.X+220 and Y from BBox1.Y-5 to BBox1.Y+220.
            Gl.glOrtho(Mainblok.BBox1.X - Mainblok.BBoxGen.X * 0.1, Mainblok.BBox1.X + Mainblok.BBoxGen.Y * 1.1, Mainblok.BBox1.Y - Mainblok.BBoxGen.X * 0.1, Mainblok.BBox1.Y + Mainblok.BBoxGen.Y * 1.1, -100000, 100000)
            linelong = Mainblok.BBoxGen.Y / 10
        End If
        Gl.glLineWidth(1)
        Gl.glColor3f(1.0F, 0.0F, 0.0F)
        Gl.glBegin(Gl.GL_LINES)
        Gl.glVertex3f(-linelong, 0, 0)
        Gl.glVertex3f(linelong, 0, 0)
        Gl.glVertex3f(0, -linelong, 0)
        Gl.glVertex3f(0, linelong, 0)
        Gl.glEnd()
        Gl.glLineWidth(1)
        ' End preparing Objects
        Gl.glPushMatrix()
        For Each Objh As IntPtr In Mainblok.Objects
            Dim AlObj1 As Entity
            Dim gcIi As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(Objh)
            AlObj1 = (gcIi.Target)
            Gl.glColor3f(AlObj1._Layer.color.gl_r, AlObj1._Layer.color.gl_g, AlObj1._Layer.color.gl_b)
            Dim CoVal As Integer
            CoVal = AlObj1.Type
            ' Only the listed entity types and BlockInsert are drawn; an entity of any other type
            ' is skipped.
            Select Case CoVal
                Case EntTypes.Line, EntTypes.Polyline, EntTypes.Arc, EntTypes.Circle, EntTypes.Dimension, EntTypes.DimStyle, EntTypes.Leader, EntTypes.MLine,
                EntTypes.Spline, EntTypes.TextObj, EntTypes.TextStyle, EntTypes.TraceObj, EntTypes.Face
                    Gl.glPushMatrix()
                    ' Shifting by minus the block origin places the block's origin on the world
                    ' origin, where the red cross is drawn.
                    Gl.glTranslated(-Mainblok.Origin.X, -Mainblok.Origin.Y, -Mainblok.Origin.Z)
                    AlObj1.drawalt()
                    Gl.glPopMatrix()
                Case EntTypes.BlockInsert
                    Dim BlockObj = CType(AlObj1, BlockInsert)
                    Gl.glPushMatrix()
                    ' The inserted block's display list is replayed in this order: rotated about
                    ' Z, then Y, then X, then scaled, then translated by minus the insert's
                    ' Origin, since OpenGL applies the last-specified transform to vertices first.
                    Gl.glTranslated(-BlockObj.Origin.X, -BlockObj.Origin.Y, -BlockObj.Origin.Z)
                    ' A nonzero fixscale gives a uniform factor of fixscale / DefaultBlock.BBox2.X
                    ' on all axes; with fixscale 10 and BBox2.X 5, everything is scaled by 2.
                    ' Otherwise, per-axis Scale is used.
                    If BlockObj.fixscale <> 0 Then
                        Gl.glScalef(BlockObj.fixscale / ActiveDoc1.Options.DefaultBlock.BBox2.X,
                                    BlockObj.fixscale / ActiveDoc1.Options.DefaultBlock.BBox2.X,
                                    BlockObj.fixscale / ActiveDoc1.Options.DefaultBlock.BBox2.X)
                    Else
                        Gl.glScalef(CSng(BlockObj.Scale.X), CSng(BlockObj.Scale.Y), CSng(BlockObj.Scale.Z))
                    End If
                    Gl.glRotated(BlockObj.Angle.X, 1, 0, 0)
                    Gl.glRotated(BlockObj.Angle.Y, 0, 1, 0)
                    Gl.glRotated(BlockObj.Angle.Z, 0, 0, 1)
                    Gl.glCallList(AlObj1.ID)
                    Gl.glPopMatrix()
            End Select
        Next
        Gl.glPopMatrix()
    End Sub
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Asks for confirmation with No as the default button. Removes selected blocks whose isignored
    ''' value is 0 and reports the others by name, then rebuilds the list and repaints.
    ''' </summary>
    Private Sub ButtonDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        Dim strCurrVals As ListView.SelectedListViewItemCollection = ListView1.SelectedItems
        If MsgBox(strCurrVals.Count & BlocksDeleted & GetStr(WarningDeleteBlock),
                  MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, MessageTitleString) = MsgBoxResult.Yes Then
            ' Blocks are removed from ActiveDoc1.Blocks, not from the ListView, which is rebuilt
            ' only after the loop, so the selected-items collection is not changed while it is
            ' being iterated.
            For Each f In strCurrVals
                If CInt(ActiveDoc1.isignored(f.Text)) = 0 Then
                    ' Resets the selection to the sentinel before removal so the following repaint
                    ' does not look up a missing key.
                    If CStr(f.Text) = selectedBlockName Then selectedBlockName = BlockAttributeNameString
                    ActiveDoc1.Blocks.Remove(f.Text)
                Else
                    MsgBox(f.Text & BlocksDeleted &
                        GetStr(ErrorDeleteBlock))
                End If
            Next
            BlockListUpdate()
            SimpleOpenGlControl1.Invalidate()
        End If
    End Sub
    ''' <summary>
    ''' The DefaultBlock origin is saved into BlockEditorOriginalDefaultBlockOrigin before being
    ''' zeroed. The editor is then generated, both forms are closed, and only then is the -BLOCKEDIT
    ''' command sent to the document.
    ''' </summary>
    Private Sub ButtonEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonEdit.Click
        If selectedBlockName <> BlockAttributeNameString Then
            ActiveDoc1.BlockEditorBlockName = selectedBlockName
            ActiveDoc1.BlockEditEnabled = True
            ActiveDoc1.BlockEditorOriginalDefaultBlockOrigin = ActiveDoc1.Options.DefaultBlock.Origin
            ActiveDoc1.Options.DefaultBlock.Origin = New Vector(0, 0, 0)
            ActiveDoc1.GenerateBlockEditor(False)
            ActiveDoc1.AddBlockEditSymbol()
            InsertForm.Close()
            Me.Close()
            ActiveDoc1.commandinput1(commandascii & "-BLOCKEDIT")
        End If
    End Sub
    ''' <summary>
    ''' Clears import-mode state so the next time the dialog is opened it starts in document mode.
    ''' </summary>
    Private Sub ButtonClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        gridvisibilititGlobal = False
        ActiveBlockList = Nothing
        ButtonDelete.Visible = True
        ButtonEdit.Visible = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' For each checked row, registers missing attribute definitions and adds the block only if no
    ''' block of that name exists. Example: with 3 checked rows and 1 name already present, the
    ''' message reports 2.
    ''' </summary>
    Public Sub saveimportblocks()
        Dim sonuc As Integer = 0
        Dim gchBlocks As System.Runtime.InteropServices.GCHandle
        gchBlocks = New System.Runtime.InteropServices.GCHandle
        Dim strCurrVals As ListView.SelectedListViewItemCollection = ListView1.SelectedItems
        For Each f In ListView1.Items
            If f.Checked Then
                ' The document receives the block returned by Clone rather than the entry held in
                ' ActiveBlockList, which the Closing handler clears.
                Dim blk As Block = CType(ActiveBlockList(f.Text), Block).Clone()
                For Each Objh As IntPtr In blk.Objects
                    gchBlocks = System.Runtime.InteropServices.GCHandle.FromIntPtr(Objh)
                    Dim llentx As Entity = (gchBlocks.Target)
                    If llentx.Type = EntTypes.TextObj Then
                        Dim llent1 As TextObj = CType(llentx, TextObj)
                        If llent1.AttributeName <> BlockAttributeNameString Then
                            ' An attribute name is added once; later texts with the same name find
                            ' it and are skipped.
                            If ActiveDoc1.Attributes.Contains(llent1.AttributeName) = False Then
                                Dim newval = ReadBlockList.MyAttributeCollection(llent1.AttributeName)
                                ActiveDoc1.Attributes.AddRow(newval, newval.Lock)
                            End If
                        End If
                    End If
                Next
                If ActiveDoc1.Blocks.Contains(blk.Name) = False Then
                    Dim blid As Integer
                    ' The block gets a fresh GL id before Draw and bboxupdate run on it and before
                    ' it is added under its name.
                    blid = GetGlID()
                    blk.ID = blid
                    blk.Draw()    ' draw block
                    blk.bboxupdate()
                    ActiveDoc1.Blocks.Add(blk, blk.Name)
                    sonuc += 1
                End If
            End If
        Next
        MsgBox(sonuc & BlocksSaveSuccessful)
    End Sub
    ''' <summary>
    ''' Switches the list to checkbox rows for ActiveBlockList and replaces the columns. The
    ''' sub-items are the fixed texts 0, 1 and 0 rather than computed counts.
    ''' </summary>
    Public Sub blockListele()
        ListView1.Items.Clear()
        ListView1.CheckBoxes = True
        ListView1.Columns.Clear()
        ListView1.Columns.Add(imported(), 100, HorizontalAlignment.Left)
        ListView1.Columns.Add(BlockCountString, 40, HorizontalAlignment.Left)
        ListView1.Columns.Add(CustomString, 40, HorizontalAlignment.Left)
        ListView1.Columns.Add(BlockScript, 60, HorizontalAlignment.Center)
        For Each blk As Block In ActiveBlockList
            Dim lvi As New ListViewItem(blk.Name, 0)
            lvi.SubItems.Add("0")
            lvi.SubItems.Add("1")
            lvi.SubItems.Add("0")
            ListView1.Items.Add(lvi)
            lvi = Nothing
        Next
    End Sub
    ''' <summary>
    ''' Fills the same rows but keeps the existing columns. Calls bboxupdate on each block first,
    ''' because BlockdrawPrev builds its view window from the bounding box.
    ''' </summary>
    Public Sub blockListelePrev()
        ListView1.Items.Clear()
        ListView1.CheckBoxes = True
        For Each blk As Block In ActiveBlockList
            blk.bboxupdate()
            Dim lvi As New ListViewItem(blk.Name, 0)
            lvi.SubItems.Add("0")
            lvi.SubItems.Add("1")
            lvi.SubItems.Add("0")
            ListView1.Items.Add(lvi)
            lvi = Nothing
        Next
    End Sub
    ''' <summary>
    ''' Enters import mode and loads the blocks, showing a busy cursor during the read; the caller
    ''' then fills the list with blockListele or blockListelePrev.
    ''' </summary>
    Public Sub BlockListOku(ByVal filename As String)
        gridvisibilititGlobal = True
        Me.Cursor = Cursors.AppStarting
        ActiveBlockList = ReadBlockList.opendxfBlocks(filename)
        Me.Cursor = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' Returns to document mode, clears the imported blocks and ReadBlockList's collection,
    ''' disposes the GL control, and deletes then unselects the document selection. Any exception is
    ''' swallowed so closing goes ahead.
    ''' </summary>
    Private Sub BlocksManager_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            gridvisibilititGlobal = False
            ButtonDelete.Visible = True
            ButtonEdit.Visible = True
            If ActiveBlockList IsNot Nothing Then
                ActiveBlockList.Clear()
            End If
            ReadBlockList.clearCollection()
            SimpleOpenGlControl1.Dispose()
            ActiveDoc1.DeleteSelected()
            ActiveDoc1.UnSelectAll()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Values come in consecutive pairs: each even value is a base entry and the next odd value is
    ''' its Tr partner.
    ''' </summary>
    Private Enum BlocksManagerLanguageInputs As Integer
        BlocksName = 0
        BlocksNameTr = 1
        BlocksUpdate = 2
        BlocksUpdateTr = 3
        BlocksSelect = 4
        BlocksSelectTr = 5
        BlocksNewSelect = 6
        BlocksNewSelectTr = 7
        BlocksNew = 8
        BlocksNewTr = 9
        Blocks1 = 10
        Blocks1Tr = 11
        Blocks2 = 12
        Blocks2Tr = 13
        BlocksBakan = 14
        BlocksBakanTr = 15
        Blocks3 = 16
        Blocks3Tr = 17
        Blocks4 = 18
        Blocks4Tr = 19
        Blocks5 = 20
        Blocks5Tr = 21
        Blocks6 = 22
        Blocks6Tr = 23
        Blocks7 = 24
        Blocks7Tr = 25
        Blocks8 = 26
        Blocks8Tr = 27
    End Enum
End Class
