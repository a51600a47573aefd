' Runs the array command's toolbar tab, which previews and then builds rectangular or polar copies
' of the selected entities in an OpenGL view. The edit boxes' KeyUp handlers write into the public
' fields, and each change recompiles a preview display list from them. That list replays a second
' list, holding the current selection, at every copy position. The create button reads every box
' back into the fields, builds the real copies as new entities, removes the tab and disposes the
' shared Arrayform instance; the cancel button does the same teardown without making copies.
Imports System.Runtime.InteropServices
Imports Tao.OpenGl

Public Class ArrayTabForm

    Public Vs2010TabControl1 As TabControl
    ''' <summary>
    ''' 0 selects the rectangular layout and 1 the polar layout; PanelVisibleUpdate, ArrayPreview
    ''' and ArrayBitir all branch on this value.
    ''' </summary>
    Public Property ArrayMode As Integer = 0
    Public ArrayPickMode As Boolean = False
    ''' <summary>
    ''' The rectangular counts are Doubles, so the preview and build loops on them run over Double
    ''' counters.
    ''' </summary>
    Public Rectangular_Row_count As Double = 4
    Public Rectangular_col_count As Double = 4
    Public Rectangular_Row_offset As Double = 30
    Public Rectangular_Col_offset As Double = 30
    Public Rectangular_angle_of_array As Double = 0.0
    Public PolarCenterPoint As New Vector(0, 0, 0)
    Public PolarNumberofItems As Integer = 8
    Public PolarAngtoFill As Integer = 360
    Public AngBetwItems As Integer = 45
    ''' <summary>
    ''' Display list number recompiled by ArrayPreview on every change and deleted when the tab
    ''' closes.
    ''' </summary>
    Public ArrayPreview_glno As Integer
    ''' <summary>
    ''' Display list holding the selected entities, compiled by secimListYap and called once for
    ''' each copy position in the preview.
    ''' </summary>
    Public SecimList_glno As Integer

    Sub TabArrayGuncelle()

        ' The bitmap is as wide as the primary screen, so the gradient still covers the strip when
        ' the window is widened; it is painted once and set as the strip's background.
        Dim resimAlan As New Bitmap(Screen.PrimaryScreen.Bounds.Width, Me.ToolArrayStrip.Height, Imaging.PixelFormat.Format32bppArgb)
        Dim cizimAlani As New Rectangle(0, 0, Screen.PrimaryScreen.Bounds.Width, Me.Height)
        Dim b As New Drawing2D.LinearGradientBrush(cizimAlani, Color.FromArgb(80, 80, 80), Color.FromArgb(70, 70, 70), Drawing2D.LinearGradientMode.Vertical)
        Dim g As Graphics = Graphics.FromImage(resimAlan)
        g.FillRectangle(b, cizimAlani)
        g.Dispose()
        b.Dispose()
        ToolArrayStrip.BackgroundImage = resimAlan
        ToolArrayStrip.Renderer = Class1.ColorClass
        ' Leads into PanelVisibleUpdate, which fills the boxes and builds the first preview.
        PanelVisibleUpdate()
    End Sub

    Private Sub ArrayRadioButtonRectangular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrayRadioButtonRectangular.Click
        ' Clicking the button that is already checked returns early, so the fields and the preview
        ' are not rebuilt.
        If Me.ArrayRadioButtonRectangular.Checked = True Then Exit Sub
        Me.ArrayRadioButtonRectangular.Checked = True
        Me.ArrayRadioButtonPolar.Checked = False
        Me.ArrayMode = 0
        Me.PanelVisibleUpdate()
    End Sub

    Public Sub PanelVisibleUpdate()
        ' Layout is suspended while many items change visibility, so the strip lays out only once,
        ' at ResumeLayout.
        ToolArrayStrip.SuspendLayout()

        ' Every item is shown first and the mode then hides one group; a mode other than 0 or 1
        ' would leave both groups visible.
        ArrayToolStripSeparator1.Visible = True
        ArrayToolStripLabelRows.Visible = True
        ArrayToolStripLabelColumn.Visible = True
        ArrayToolStripTextBoxRow.Visible = True
        ArrayToolStripTextBoxColumn.Visible = True
        ArrayToolStripSeparator2.Visible = True
        ArrayToolStripLabelRowOfs.Visible = True
        ArrayToolStripLabelColOf.Visible = True
        ArrayToolStripTextBoxRowOffset.Visible = True
        ArrayToolStripTextBoxColumnOffset.Visible = True
        ArrayToolStripSeparator3.Visible = True
        ArrayToolStripLabelX.Visible = True
        ArrayToolStripLabely.Visible = True
        ArrayToolStripTextBoxX.Visible = True
        ArrayToolStripTextBoxY.Visible = True
        ArrayToolStripButtonPick.Visible = True
        ArrayToolStripSeparator4.Visible = True
        ArrayToolStripLabelNumberitems.Visible = True
        ArrayToolStripLabelAngBetwItem.Visible = True
        ArrayToolStripLabelangletofill.Visible = True
        ArrayToolStripTextBoxNumbItems.Visible = True
        ArrayToolStripTextBoxAngtoFill.Visible = True
        ArrayToolStripTextBoxAngBetwItems.Visible = True
        ArrayToolStripSeparator5.Visible = True
        ArrayToolStripButtonCreate.Visible = True


        Select Case Me.ArrayMode

            Case 0
                ' Rectangular mode hides the polar group: centre X/Y, pick button, item count and
                ' both angle boxes.
                ArrayToolStripSeparator3.Visible = False
                ArrayToolStripLabelX.Visible = False
                ArrayToolStripLabely.Visible = False
                ArrayToolStripTextBoxX.Visible = False
                ArrayToolStripTextBoxY.Visible = False
                ArrayToolStripButtonPick.Visible = False
                ArrayToolStripSeparator4.Visible = False
                ArrayToolStripLabelNumberitems.Visible = False
                ArrayToolStripLabelAngBetwItem.Visible = False
                ArrayToolStripLabelangletofill.Visible = False
                ArrayToolStripTextBoxNumbItems.Visible = False
                ArrayToolStripTextBoxAngtoFill.Visible = False
                ArrayToolStripTextBoxAngBetwItems.Visible = False

            Case 1
                ' Polar mode hides the row, column and offset boxes.
                ArrayToolStripSeparator1.Visible = False
                ArrayToolStripLabelRows.Visible = False
                ArrayToolStripLabelColumn.Visible = False
                ArrayToolStripTextBoxRow.Visible = False
                ArrayToolStripTextBoxColumn.Visible = False
                ArrayToolStripSeparator2.Visible = False
                ArrayToolStripLabelRowOfs.Visible = False
                ArrayToolStripLabelColOf.Visible = False
                ArrayToolStripTextBoxRowOffset.Visible = False
                ArrayToolStripTextBoxColumnOffset.Visible = False

        End Select

        ' The boxes are refilled from the fields on each call, so switching modes shows the last
        ' values kept for both layouts.
        ArrayToolStripTextBoxRow.Text = Me.Rectangular_Row_count
        ArrayToolStripTextBoxColumn.Text = Me.Rectangular_col_count
        ArrayToolStripTextBoxRowOffset.Text = Me.Rectangular_Row_offset
        ArrayToolStripTextBoxColumnOffset.Text = Me.Rectangular_Col_offset

        ArrayToolStripTextBoxX.Text = Me.PolarCenterPoint.X
        ArrayToolStripTextBoxY.Text = Me.PolarCenterPoint.Y
        ArrayToolStripTextBoxNumbItems.Text = Me.PolarNumberofItems
        ArrayToolStripTextBoxAngtoFill.Text = Me.PolarAngtoFill
        ArrayToolStripTextBoxAngBetwItems.Text = Me.AngBetwItems
        ToolArrayStrip.ResumeLayout()
        Me.ArrayPreview()
    End Sub

    Private Sub ArrayRadioButtonPolar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrayRadioButtonPolar.Click
        If Me.ArrayRadioButtonPolar.Checked = True Then Exit Sub
        Me.ArrayRadioButtonPolar.Checked = True
        Me.ArrayRadioButtonRectangular.Checked = False
        Me.ArrayMode = 1
        Me.PanelVisibleUpdate()
    End Sub

    Sub ArrayPreview()
        If ActiveDoc1 Is Nothing Then Exit Sub
        Dim Xnoktasi As Double = Me.PolarCenterPoint.X
        Dim Ynoktasi As Double = Me.PolarCenterPoint.Y
        ' The centre boxes are rewritten from PolarCenterPoint on every preview, so a centre set
        ' by picking appears in them too.
        Me.ArrayToolStripTextBoxX.Text = Xnoktasi
        Me.ArrayToolStripTextBoxY.Text = Ynoktasi
        Dim merkez2 As New Vector(0, 0, 0)
        ' The list number is reused: the old contents are freed and the same number is compiled
        ' again, so the view keeps calling one list.
        Gl.glDeleteLists(Me.ArrayPreview_glno, 1)
        Gl.glNewList(Me.ArrayPreview_glno, Gl.GL_COMPILE)
        Select Case Me.ArrayMode
            Case 0

                For j = 0 To Me.Rectangular_Row_count - 1
                    For i = 0 To Me.Rectangular_col_count - 1
                        ' Cell (0,0) is skipped because the originals already sit there; 4 rows by
                        ' 4 columns preview 15 copies.
                        If j = 0 And i = 0 Then

                        Else
                            Gl.glPushMatrix()
                            ' The row index moves along X by the row offset, and the column index
                            ' moves along Y by the column offset.
                            Gl.glTranslated(Me.Rectangular_Row_offset * j, Me.Rectangular_Col_offset * i, 0)
                            Gl.glCallList(Me.SecimList_glno)
                            Gl.glPopMatrix()
                        End If
                    Next
                Next

            Case 1

                ' The extents start at ±10000000, so the first entity's bounding box replaces
                ' them; the box covers every entity in the document, not only the selection.
                Dim xmin As Double = 10000000
                Dim xmax As Double = -10000000
                Dim ymin As Double = 10000000
                Dim ymax As Double = -10000000

                For Each item In ActiveDoc1.ObjIDs.ToArray
                    Dim gc As GCHandle = GCHandle.FromIntPtr(item)
                    Dim Entity1 As Entity = gc.Target
                    If Entity1.BOundingBox.X < xmin Then xmin = Entity1.BOundingBox.X
                    If Entity1.BOundingBox.X + Entity1.BOundingBox.Width > xmax Then xmax = Entity1.BOundingBox.X + Entity1.BOundingBox.Width
                    If Entity1.BOundingBox.Y < ymin Then ymin = Entity1.BOundingBox.Y
                    If Entity1.BOundingBox.Y + Entity1.BOundingBox.Height > ymax Then ymax = Entity1.BOundingBox.Y + Entity1.BOundingBox.Height
                Next
                Dim dx As Double = Math.Abs(xmin - xmax)
                Dim dy As Double = Math.Abs(ymin - ymax)

                Dim toplamaci As Double = Me.PolarAngtoFill * Math.PI / 180
                ' A fill angle of zero or less is treated as a full turn.
                If toplamaci <= 0 Then toplamaci = 2 * Math.PI

                ' The loop starts at 0, so the first preview copy lies on the originals; with 360
                ' degrees and 8 items the step is π/4.
                For i = 0 To toplamaci Step toplamaci / Me.PolarNumberofItems
                    ' Rotating the selection by i about the origin and then moving it by R(0 − c)
                    ' + c equals rotating it by i about the centre c, since R(p − c) + c = R·p +
                    ' R(−c) + c.
                    Dim yenikonum As Vector = RotateVectorAxis(New Vector(0, 0, 0) - Me.PolarCenterPoint, New Vector(0, 0, 1), i) + Me.PolarCenterPoint
                    Gl.glPushMatrix()
                    Gl.glTranslated(yenikonum.X, yenikonum.Y, 0)
                    Gl.glRotated(i * 180 / Math.PI, 0, 0, 1)
                    Gl.glCallList(Me.SecimList_glno)
                    Gl.glPopMatrix()
                Next
                Gl.glColor3f(1, 1, 1)
                ' The polar centre is marked with a 9-pixel point, and the point size is set back
                ' to 1 afterwards.
                Gl.glPointSize(9)
                Gl.glBegin(Gl.GL_POINTS)
                Gl.glVertex3f(Me.PolarCenterPoint.X, Me.PolarCenterPoint.Y, 0)
                Gl.glEnd()
                Gl.glPointSize(1)
                Dim MerkezFark As Vector = Me.PolarCenterPoint - New Vector(xmin + dx / 2, ymin + dy / 2, 0)
                ' The dashed guide circle's radius is the distance from the polar centre to the
                ' middle of the entities' bounding box.
                Dim Dairecap As Double = MerkezFark.norm2
                Gl.glLineStipple(4, &HAAAA)
                Gl.glEnable(Gl.GL_LINE_STIPPLE)
                Gl.glBegin(Gl.GL_LINE_LOOP)
                ' A step of 2π/64 gives about 64 vertices for the closed dashed loop.
                For t = 0 To 2 * Math.PI Step 0.09817477042468103
                    Dim Dairenoktasi As Vector = Me.PolarCenterPoint + New Vector(Dairecap * Math.Cos(t), Dairecap * Math.Sin(t), 0)
                    Gl.glVertex3f(Dairenoktasi.X, Dairenoktasi.Y, 0)
                Next
                Gl.glEnd()
                Gl.glDisable(Gl.GL_LINE_STIPPLE)

        End Select
        Gl.glEndList()
        ' After the list is rebuilt the view is fitted and drawn again, so each keystroke that
        ' changes a value updates the picture.
        ActiveDoc1.zoom_all_fast2(False)
        ActiveDoc1.redraw()
        ActiveDoc1.draw()
    End Sub

    Private Sub ArrayToolStripButtonPick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrayToolStripButtonPick.Click
        ' Pick mode is flagged on both the form and the document; the document then handles the
        ' next click, and the form only shows the prompt.
        Me.ArrayPickMode = True
        ActiveDoc1.ArrayPickMode = 1506
        ActiveDoc1.UserText("select object")
    End Sub

    Private Sub ArrayToolStripButtonCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrayToolStripButtonCreate.Click
        arraybitirButton()
    End Sub
    Sub arraybitirButton()
        ' The box texts are converted to the fields through implicit conversions here, so values
        ' typed without a KeyUp still reach the build.
        Me.Rectangular_Row_count = ArrayToolStripTextBoxRow.Text
        Me.Rectangular_col_count = ArrayToolStripTextBoxColumn.Text
        Me.Rectangular_Row_offset = ArrayToolStripTextBoxRowOffset.Text
        Me.Rectangular_Col_offset = ArrayToolStripTextBoxColumnOffset.Text
        ' Double.Parse throws on text it cannot read, and nothing in this method catches it.
        Me.PolarCenterPoint.X = Double.Parse(ArrayToolStripTextBoxX.Text)
        Me.PolarCenterPoint.Y = Double.Parse(ArrayToolStripTextBoxY.Text)
        Me.PolarNumberofItems = ArrayToolStripTextBoxNumbItems.Text
        Me.PolarAngtoFill = ArrayToolStripTextBoxAngtoFill.Text
        Me.AngBetwItems = ArrayToolStripTextBoxAngBetwItems.Text

        ' Exit For right after Remove is required, because continuing a For Each over a collection
        ' that has just changed would throw.
        For Each item As TabPage In Vs2010TabControl1.TabPages
            If item.Name = "TabArray" Then
                Vs2010TabControl1.TabPages.Remove(item)
                ' Tab index 1 is selected in place of the removed array tab, which assumes at
                ' least two pages remain.
                Vs2010TabControl1.SelectedTab = Vs2010TabControl1.TabPages.Item(1)
                item = Nothing
                Exit For
            End If
        Next

        ' The preview list is freed before the real copies are built and the view is redrawn.
        Gl.glDeleteLists(Me.ArrayPreview_glno, 1)
        ArrayBitir()
        If ActiveDoc1 IsNot Nothing Then ActiveDoc1.ArrayPickMode = 0
        ' Arrayform is the shared instance of this form, so it is disposed and set to Nothing as
        ' the last step; nothing may use it after this.
        Arrayform.Dispose()
        Arrayform = Nothing
    End Sub

    ''' <summary>
    ''' Builds the array the preview shows: every selected entity is cloned, each clone gets its
    ''' own GL list and handle and goes on the original's layer. Rectangular copies are moved by the
    ''' row offset along X and the column offset along Y, skipping the (0,0) cell of the originals.
    ''' Polar copies are turned about PolarCenterPoint in steps of the fill angle divided by the
    ''' number of items; a copy a whole turn round would lie on the originals and is not made.
    ''' </summary>
    Private Sub ArrayBitir()
        ' The selection is gathered once up front; copies are created unselected, so they never
        ' join the list being arrayed.
        If ActiveDoc1 Is Nothing Then Exit Sub
        Dim secilenler As New List(Of Entity)
        For Each ObjID As IntPtr In ActiveDoc1.ObjIDs.ToArray
            Dim ent As Entity = GCHandle.FromIntPtr(ObjID).Target
            If ent.Selected Then secilenler.Add(ent)
        Next
        Select Case Me.ArrayMode
            Case 0
                ' Same cell walk as the preview: j moves along X by the row offset and i along Y
                ' by the column offset, and (0,0) is skipped.
                For j = 0 To Me.Rectangular_Row_count - 1
                    For i = 0 To Me.Rectangular_col_count - 1
                        If Not (j = 0 And i = 0) Then
                            For Each ent As Entity In secilenler
                                Dim kopya As Entity = KopyaEkle(ent)
                                kopya.MoveEnd(Me.Rectangular_Row_offset * j, Me.Rectangular_Col_offset * i, 0)
                                kopya.regen()
                                kopya.BBoxupdate()
                            Next
                        End If
                    Next
                Next
            Case 1
                Dim toplamaci As Double = Me.PolarAngtoFill * Math.PI / 180
                If toplamaci <= 0 Then toplamaci = 2 * Math.PI
                ' Example: 180 degrees and 4 items give a step of π/4, so copies are placed at 45,
                ' 90, 135 and 180 degrees.
                Dim adim As Double = toplamaci / Me.PolarNumberofItems
                For k = 1 To Me.PolarNumberofItems
                    ' A copy one full turn round would lie on the originals: 360 degrees and 8
                    ' items stop at k = 8, which leaves 7 copies.
                    If Math.Abs(k * adim - 2 * Math.PI) < 0.000001 Then Exit For
                    For Each ent As Entity In secilenler
                        Dim kopya As Entity = KopyaEkle(ent)
                        kopya.RotateEnd(Me.PolarCenterPoint, New Vector(0, 0, 1), k * adim)
                        kopya.regen()
                        kopya.BBoxupdate()
                    Next
                Next
        End Select
        ' The originals are deselected once the copies exist.
        For Each ent As Entity In secilenler
            ent.Selected = False
        Next
        ActiveDoc1.redraw()
        ActiveDoc1.draw()
    End Sub

    ''' <summary>
    ''' Clones the entity onto its layer with a new GL list and handle, and returns the clone for
    ''' the caller to move and regenerate.
    ''' </summary>
    Private Function KopyaEkle(ByVal ent As Entity) As Entity
        Dim kopya As Entity = Nothing
        ' Clone fills kopya through its ByRef argument; the clone is forced unselected so it stays
        ' out of any later selection-based step.
        ent.Clone(kopya)
        kopya.ID = GetGlID()
        kopya.Selected = False
        RegisterEntity(kopya)
        Return kopya
    End Function

    ''' <summary>
    ''' Placeholder for the hidden numbered string table: returns the number as its key.
    ''' </summary>
    Private Shared Function Txt(ByVal n As Integer) As String
        Return CStr(n)
    End Function

    Private Sub ArrayToolStripButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrayToolStripButtonCancel.Click
        ' Cancel path: the tab is removed and the preview discarded, and no entities are created.
        arrayclosebutton()
    End Sub
    Sub arrayclosebutton()
        ' Same tab removal as on create; Exit For keeps the loop from continuing over the changed
        ' collection.
        For Each item As TabPage In Vs2010TabControl1.TabPages
            If item.Name = "TabArray" Then
                Vs2010TabControl1.TabPages.Remove(item)
                Vs2010TabControl1.SelectedTab = Vs2010TabControl1.TabPages.Item(1)
                item = Nothing
                Exit For
            End If
        Next

        If ActiveDoc1 IsNot Nothing Then
            Gl.glDeleteLists(Me.ArrayPreview_glno, 1)
            ActiveDoc1.CalismaDizlemi(Txt(592))
            ActiveDoc1.ArrayPickMode = 0
            ' The full zoom_all is used on close, while the preview uses zoom_all_fast2.
            ActiveDoc1.zoom_all(False)
            ActiveDoc1.redraw()
            ActiveDoc1.draw()
        End If

        ' As on create, the shared form is disposed last.
        Arrayform.Dispose()
        Arrayform = Nothing
    End Sub


    Sub secimListYap()
        ' Rebuilds the selection list that ArrayPreview replays, so it must run with the current
        ' selection before a preview shows it.
        Gl.glDeleteLists(Me.SecimList_glno, 1)
        Gl.glNewList(Me.SecimList_glno, Gl.GL_COMPILE)

        For Each ObjID As IntPtr In ActiveDoc1.ObjIDs.ToArray
            Dim gc As GCHandle = GCHandle.FromIntPtr(ObjID)
            ' The entity is held as Object, so Secili, lColor, oLayer and draw are resolved at run
            ' time.
            Dim mEntity As Object = gc.Target
            If mEntity.Secili Then

                ' Colour set to ByLayer takes the layer's line colour; any other colour uses the
                ' entity's own RGB.
                If mEntity.lColor.ColorName = ColorName.ByLayer Then
                    Gl.glColor3f(mEntity.oLayer.cizgiRengi.R, _
                                 mEntity.oLayer.cizgiRengi.G, _
                                 mEntity.oLayer.cizgiRengi.B)
                Else
                    Gl.glColor3f(mEntity.lColor.R, _
                                 mEntity.lColor.G, _
                                 mEntity.lColor.B)
                End If
                ' Line width and point size are reset so each entity is compiled at 1 pixel,
                ' whatever the previous entity left set.
                Gl.glLineWidth(1)
                Gl.glPointSize(1)
                ' Each entity is drawn at zero offset; the preview applies the offsets through the
                ' matrix around each list call.
                mEntity.draw(0, 0, 0)

            End If

        Next

        Gl.glEndList()
    End Sub

    Sub ArrayTabEkle(ByVal Vs2010TabControl1 As Object)
        ' The tab control is kept so both the create and cancel paths can later remove the page
        ' from it.
        Me.Vs2010TabControl1 = Vs2010TabControl1
        ' Works on the shared Arrayform instance rather than Me, painting the strip and building
        ' the first preview before the page is shown.
        Arrayform.TabArrayGuncelle()
        Dim objTab As TabPage
        objTab = Arrayform.TabArray
        objTab.Text = GetStr("973")
        Vs2010TabControl1.TabPages.Add(objTab)
        ' The page is found by name to select it, rather than assuming its index in the control.
        For i = 0 To Vs2010TabControl1.TabPages.Count - 1
            If Vs2010TabControl1.TabPages(i).Name = "TabArray" Then
                Vs2010TabControl1.SelectedTab = Vs2010TabControl1.TabPages(i)
                Exit For
            End If
        Next

        ActiveDoc1.MainView.Refresh()
    End Sub

    Private Sub ArrayToolStripTextBoxX_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ArrayToolStripTextBoxX.KeyUp
        Try
            ' Text ending in a comma is skipped so a half-typed decimal is not parsed; a parse
            ' failure is swallowed, and the last good centre stays in use.
            If ArrayToolStripTextBoxX.Text <> "X:" Then
                If Microsoft.VisualBasic.Right(ArrayToolStripTextBoxX.Text, 1) <> "," Then
                    Me.PolarCenterPoint.X = Double.Parse(ArrayToolStripTextBoxX.Text)
                    ArrayPreview()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ArrayToolStripTextBoxY_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ArrayToolStripTextBoxY.KeyUp
        Try
            ' Same as the X box: a trailing comma waits for more input, and bad text leaves the
            ' previous Y unchanged.
            If ArrayToolStripTextBoxY.Text <> "X:" Then
                If Microsoft.VisualBasic.Right(ArrayToolStripTextBoxY.Text, 1) <> "," Then
                    Me.PolarCenterPoint.Y = Double.Parse(ArrayToolStripTextBoxY.Text)
                    ArrayPreview()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ArrayToolStrip_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolArrayStrip.Enter
        ' Focus moves to the strip itself whenever it is entered.
        ToolArrayStrip.Focus()
    End Sub

    Private Sub ArrayToolStripTextBoxNumbItems_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ArrayToolStripTextBoxNumbItems.KeyUp
        Try
            ' Val reads the leading number and yields 0 for text without one; the angle box is
            ' then set to fill angle divided by count, so 360 and 8 show 45.
            Me.PolarNumberofItems = Val(ArrayToolStripTextBoxNumbItems.Text)
            Dim Sonuc As Double = Me.PolarAngtoFill
            ' Only the text box is rewritten; the AngBetwItems field changes only when that box
            ' gets its own KeyUp or on create.
            ArrayToolStripTextBoxAngBetwItems.Text = Math.Round(Sonuc / PolarNumberofItems, 2)
            ArrayPreview()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ArrayToolStripTextBoxAngtoFill_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ArrayToolStripTextBoxAngtoFill.KeyUp
        Try
            ' The fill angle field is an Integer, so the Double from Val is converted on
            ' assignment.
            Me.PolarAngtoFill = Val(ArrayToolStripTextBoxAngtoFill.Text)
            ArrayPreview()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ArrayToolStripTextBoxAngBetwItems_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ArrayToolStripTextBoxAngBetwItems.KeyUp
        Try
            ' The item count is derived as the whole part of fill angle divided by spacing, so 360
            ' and 45 give 8, and 360 and 50 give 7.
            Me.AngBetwItems = Val(ArrayToolStripTextBoxAngBetwItems.Text)
            Dim sonuc As Double = Me.PolarAngtoFill
            ' Only the count box is rewritten; PolarNumberofItems takes the new count when the
            ' create button reads the boxes.
            ArrayToolStripTextBoxNumbItems.Text = Int(Me.PolarAngtoFill / Me.AngBetwItems)
            ArrayPreview()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ArrayToolStripTextBoxRowOffset_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ArrayToolStripTextBoxRowOffset.KeyUp
        Try
            ' Each offset or count box writes its field straight away and rebuilds the preview;
            ' Val gives 0 for empty text, so an emptied box previews with zero.
            Me.Rectangular_Row_offset = Val(ArrayToolStripTextBoxRowOffset.Text)
            ArrayPreview()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ArrayToolStripTextBoxColumnOffset_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ArrayToolStripTextBoxColumnOffset.KeyUp
        Try
            Me.Rectangular_Col_offset = Val(ArrayToolStripTextBoxColumnOffset.Text)
            ArrayPreview()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ArrayToolStripTextBoxRow_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ArrayToolStripTextBoxRow.KeyUp
        Try
            ' A row count of 0 or 1 leaves only the j = 0 row, so the rectangular preview keeps
            ' the single column of copies along Y.
            Me.Rectangular_Row_count = Val(ArrayToolStripTextBoxRow.Text)
            ArrayPreview()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ArrayToolStripTextBoxColumn_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ArrayToolStripTextBoxColumn.KeyUp
        Try
            ' A column count of 0 or 1 likewise leaves only i = 0, so copies run along X alone.
            Me.Rectangular_col_count = Val(ArrayToolStripTextBoxColumn.Text)
            ArrayPreview()
        Catch ex As Exception

        End Try
    End Sub

End Class
