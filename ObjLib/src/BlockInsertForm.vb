' Dialog that lists the document's placed blocks as icons and collects the insertion point, scale
' and rotation for inserting one of them. The OK button and a mouse click on a list item both
' validate the seven number boxes, copy them into the shared BasePt and mBlkScale and into the
' angle, set BlockName, and then call ActiveDoc1.Insert. Because BlockName, BasePt, mBlkScale and
' InsertScreen are Shared, they keep their values between instances of the form. The closing,
' leave and mouse-leave handlers hand control back to ActiveDoc1's editor state.
Imports Tao.OpenGl

Public Class BlockInsertForm

    Public Shared BlockName As String
    Public Shared InsertScreen As Boolean

    Dim mScaleScreen As Boolean
    Dim mRotationScreen As Boolean
    ''' <summary>
    ''' Shared, so a scale typed in one instance reappears the next time the list is rebuilt;
    ''' BlkScaleX, BlkScaleY and BlkScaleZ read and write this vector directly.
    ''' </summary>
    Public Shared mBlkScale As New Vector(1, 1, 1)
    Dim mBlkAngle As Double = 0

    Private blnInit As Boolean = False
    Public BlockInsertTaslak As New BlockInsert

    ''' <summary>
    ''' Overwritten in Load with the culture's digit group separator; the KeyPress handlers reject
    ''' that character.
    ''' </summary>
    Dim SepChar As String = ","

    Public Shared BasePt As New Vector(0.0, 0.0, 0.0)

    Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub BlockInsertForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SepChar = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
        SimpleOpenGlControl1.MakeCurrent()
        ' The image list is rebuilt when it is empty or when it lags the placed blocks by more
        ' than four; e.g. 10 placed blocks and 5 images gives 6 > 5, so it is rebuilt, while 9
        ' blocks and 5 images gives 5 > 5, which is false.
        If ActiveDoc1.BlockImageList.Images.Count = 0 Or ActiveDoc1.PlacedBlocks.Count - 4 > ActiveDoc1.BlockImageList.Images.Count Then
            BlockImageUpdate(ListViewBlocks)
        End If
        BlockListUpdate()
    End Sub


    Public Sub BlockListUpdate()

        If ActiveDoc1.BlockImageList.Images.Count = 0 Or ActiveDoc1.PlacedBlocks.Count - 4 > ActiveDoc1.BlockImageList.Images.Count Then
            BlockImageUpdate(ListViewBlocks)
        End If

        ListViewBlocks.Items.Clear()
        ListViewBlocks.LargeImageList = ActiveDoc1.BlockImageList

        Dim pos As Integer = 0

        pos = -1
        ' Each shown item takes the next image index, starting at 0, and skipped blocks do not
        ' advance it. For the blocks A, HIDx, B, A gets image 0 and B gets image 1.
        For Each Block As Block In ActiveDoc1.PlacedBlocks
            ' Names containing HID, hid, Hid or HId are left out of the list.
            If Block.Name.Contains("HID") Or Block.Name.Contains("hid") Or Block.Name.Contains("Hid") Or Block.Name.Contains("HId") Then Continue For
            Dim BlkName As String = Block.Name
            Dim it = New ListViewItem(BlkName, pos + 1)
            pos += 1
            ListViewBlocks.Items.Add(it)
            it = Nothing
        Next

        ListViewBlocks.View = View.LargeIcon

        ListViewBlocks.TileSize = New Size(24, 24)

        ListViewBlocks.ForeColor = Color.White
        ListViewBlocks.BackColor = Color.FromArgb(0, 0, 0)

        ' Each rebuild resets the shared insertion point to the origin, so the boxes below always
        ' show 0.
        BasePt = New Vector(0.0, 0.0, 0.0)


        InsertScreen = True
        CheckBoxScaleScreen.Checked = mScaleScreen


        mBlkAngle = BlkAngle


        ' The displayed scale is rounded to two places, but mBlkScale keeps full precision until
        ' OK or a click parses the boxes back into it.
        TextBoxScaleX.Text = Math.Round(mBlkScale.X, 2)
        TextBoxScaleY.Text = Math.Round(mBlkScale.Y, 2)
        TextBoxScaleZ.Text = Math.Round(mBlkScale.Z, 2)

        TextBoxInsertX.Text = Math.Round(mBlkScale.X, 2)
        TextBoxInsertY.Text = Math.Round(mBlkScale.Y, 2)
        TextBoxInsertZ.Text = Math.Round(mBlkScale.Z, 2)

        TextBoxInsertX.Text = Math.Round(BasePt.X, 2)
        TextBoxInsertY.Text = Math.Round(BasePt.Y, 2)
        TextBoxInsertZ.Text = Math.Round(BasePt.Z, 2)

        CheckBoxRotationScreen.Checked = mRotationScreen
        ' The angle box is rounded to a whole number, so 12.6 is shown as 13.
        TextBoxRotationAngle.Text = Math.Round(mBlkAngle)

    End Sub


    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' LabelSelectedBlock holds "??" until an item is selected or checked, and in that case
        ' only a localized message is shown.
        If LabelSelectedBlock.Text <> "??" Then
            ' Every box must parse under the current culture. If one does not, it takes the
            ' focus and nothing is inserted.
            If Not BoxesParse() Then Exit Sub
            ' Parse uses the current culture, the same one TryParse used in BoxesParse, so these
            ' calls do not throw once BoxesParse has returned True.
            BlkScaleX = Double.Parse(TextBoxScaleX.Text)
            BlkScaleY = Double.Parse(TextBoxScaleY.Text)
            BlkScaleZ = Double.Parse(TextBoxScaleZ.Text)

            ' With uniform scale on, Y and Z copy X and ignore their own boxes; X=2, Y=5, Z=1
            ' becomes 2, 2, 2.
            If CheckBoxScaleUniform.Checked = True Then
                BlkScaleY = BlkScaleX
                BlkScaleZ = BlkScaleX
            End If

            BlkAngle = Double.Parse(TextBoxRotationAngle.Text)

            BasePt.X = Double.Parse(TextBoxInsertX.Text)
            BasePt.Y = Double.Parse(TextBoxInsertY.Text)
            BasePt.Z = Double.Parse(TextBoxInsertZ.Text)

            BlockName = LabelSelectedBlock.Text

            ' Insert is called only after BlockName and BasePt are set, because both are the
            ' shared values that the insert reads through the form's Shared members.
            ActiveDoc1.Insert()

            Me.Close()
        Else
            MsgBox(GetStr("projcrdsys"))
        End If
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' user pressed cancel, just leave this page.
        Me.Close()
    End Sub

    Private Sub SimpleOpenGlControl1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleOpenGlControl1.Load
        ' The viewport matches the control's size, the projection is set to identity, and the mode
        ' is left as modelview for later drawing.
        Gl.glViewport(0, 0, SimpleOpenGlControl1.Width, SimpleOpenGlControl1.Height)
        Gl.glMatrixMode(Gl.GL_PROJECTION)
        Gl.glLoadIdentity()
        Gl.glMatrixMode(Gl.GL_MODELVIEW)
        blnInit = True
    End Sub

    Private Sub OnPaint(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Paint
        ' Each repaint of the form also repaints the GL control, and any error from it is
        ' swallowed.
        Try
            SimpleOpenGlControl1.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ButtonBlockEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBlockEdit.Click
        Dim _blockSetBuilder As New BlocksManager
        _blockSetBuilder.Show(Me)
    End Sub

    Private Sub TextBoxInsertX_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxInsertX.KeyPress
        ' Typing the group separator is refused in every number box, so a value such as 1,000
        ' cannot be entered under a culture that uses a comma for grouping.
        If e.KeyChar = SepChar Then

            e.Handled = True
        End If
    End Sub

    Private Sub TextBoxInsertY_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxInsertY.KeyPress
        If e.KeyChar = SepChar Then

            e.Handled = True
        End If
    End Sub


    Private Sub TextBoxInsertZ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxInsertZ.KeyPress
        If e.KeyChar = SepChar Then

            e.Handled = True
        End If
    End Sub

    Private Sub TextBoxScaleX_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxScaleX.KeyPress
        If e.KeyChar = SepChar Then

            e.Handled = True
        End If
    End Sub

    Private Sub TextBoxScaleY_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxScaleY.KeyPress
        If e.KeyChar = SepChar Then

            e.Handled = True
        End If
    End Sub

    Private Sub TextBoxScaleZ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxScaleZ.KeyPress
        If e.KeyChar = SepChar Then

            e.Handled = True
        End If
    End Sub

    Private Sub TextBoxRotationAngle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxRotationAngle.KeyPress
        If e.KeyChar = SepChar Then

            e.Handled = True
        End If
    End Sub


    Private Sub CheckBoxRotationScreen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxRotationScreen.CheckedChanged
        ' When the on-screen option is checked the typed angle box is disabled; the RotationScreen
        ' flag is kept for the insert step.
        If CheckBoxRotationScreen.Checked = True Then
            RotationScreen = True
            TextBoxRotationAngle.Enabled = False

        Else
            RotationScreen = False
            TextBoxRotationAngle.Enabled = True
        End If
    End Sub

    Private Sub CheckBoxInsertScreen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxInsertScreen.CheckedChanged
        ' The shared InsertScreen flag follows this box, and the coordinate boxes are editable
        ' only when it is off.
        If CheckBoxInsertScreen.Checked = True Then
            InsertScreen = True
            TextBoxInsertX.Enabled = False
            TextBoxInsertY.Enabled = False
            TextBoxInsertZ.Enabled = False

        Else
            InsertScreen = False
            TextBoxInsertX.Enabled = True
            TextBoxInsertY.Enabled = True
            TextBoxInsertZ.Enabled = True
        End If
    End Sub

    Private Sub CheckBoxScaleScreen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxScaleScreen.CheckedChanged
        If CheckBoxScaleScreen.Checked = True Then
            ScaleScreen = True
            TextBoxScaleX.Enabled = False
            TextBoxScaleY.Enabled = False
            TextBoxScaleZ.Enabled = False

        Else
            ScaleScreen = False
            TextBoxScaleX.Enabled = True
            ' Y and Z are re-enabled only when uniform scale is off, so the uniform check stays in
            ' force after on-screen scaling is turned off.
            If CheckBoxScaleUniform.Checked = False Then
                TextBoxScaleY.Enabled = True
                TextBoxScaleZ.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Y and Z are disabled while uniform scale is on, since OK and a click overwrite them with X
    ''' in that case.
    ''' </summary>
    Private Sub CheckBoxScaleUniform_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxScaleUniform.CheckedChanged
        If CheckBoxScaleUniform.Checked = True Then
            TextBoxScaleY.Enabled = False
            TextBoxScaleZ.Enabled = False

        Else
            TextBoxScaleY.Enabled = True
            TextBoxScaleZ.Enabled = True
        End If
    End Sub

    Private Sub BlockInsertForm_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Errors from handing control back to the document are swallowed so that closing the
            ' form cannot fail.
            ActiveDoc1.GetFromEditor()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BlockInsertForm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        Try
            ActiveDoc1.GetFromEditor()
        Catch ex As Exception

        End Try
    End Sub

    Public Property ScaleScreen() As Boolean
        Get
            Return mScaleScreen
        End Get
        Set(ByVal Value As Boolean)
            mScaleScreen = Value
        End Set
    End Property

    Public Property RotationScreen() As Boolean
        Get
            Return mRotationScreen
        End Get
        Set(ByVal Value As Boolean)
            mRotationScreen = Value
        End Set
    End Property

    Public Property BlkScaleX() As Double
        Get
            Return mBlkScale.X
        End Get
        Set(ByVal Value As Double)
            mBlkScale.X = Value
        End Set
    End Property

    Public Property BlkScaleY() As Double
        Get
            Return mBlkScale.Y
        End Get
        Set(ByVal Value As Double)
            mBlkScale.Y = Value
        End Set
    End Property

    Public Property BlkScaleZ() As Double
        Get
            Return mBlkScale.Z
        End Get
        Set(ByVal Value As Double)
            mBlkScale.Z = Value
        End Set
    End Property

    Public Property BlkAngle() As Double
        Get
            Return mBlkAngle
        End Get
        Set(ByVal Value As Double)
            mBlkAngle = Value
        End Set
    End Property


    Private Sub ListViewBlocks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewBlocks.Leave

        ' Leaving the list clears the document's Get_From_Editor flag; a click on an item does the
        ' same before it inserts.
        ActiveDoc1.Get_From_Editor = False
    End Sub

    Private Sub BlockInsertForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' FormClosing and Closing both restore the document from the editor when the form is
        ' closed; FormClosed then runs GetFromEditor.
        ActiveDoc1.RestoreFromEditor()
    End Sub

    Public Shared Blocklocation As Integer

    ''' <summary>
    ''' Refreshes every caption from the string table; the three on-screen check boxes share the key
    ''' onscrbttn.
    ''' </summary>
    Public Sub LanguageSettings()
        LabelSelected.Text = GetStr("selectedblk")
        GroupBoxInsertionPoint.Text = GetStr("inspt")
        GroupBoxScale.Text = GetStr("scale")
        GroupBoxRotation.Text = GetStr("rot")
        CheckBoxInsertScreen.Text = GetStr("onscrbttn")
        CheckBoxScaleScreen.Text = GetStr("onscrbttn")
        CheckBoxRotationScreen.Text = GetStr("onscrbttn")
        ButtonBlockEdit.Text = GetStr("blkmgr")
        ButtonOK.Text = GetStr("ButtonOK")
        ButtonCancel.Text = GetStr("Clbbttn")
        LabelAngle.Text = GetStr("Angle")
        CheckBoxScaleUniform.Text = GetStr("unislbl")
        Text = GetStr("blkedttl")
    End Sub

    Private Sub ListViewBlocks_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListViewBlocks.ItemChecked
        Try
            ' Checking an item also makes it the selected block shown in the label.
            LabelSelectedBlock.Text = e.Item.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ListViewBlocks_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListViewBlocks.ItemSelectionChanged
        Try
            LabelSelectedBlock.Text = e.Item.Text
        Catch ex As Exception
        End Try
    End Sub


    Private Sub BlockInsertForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' The GL control is disposed first, and then the document's editor is closed and
            ' restored; errors are swallowed so the form still closes.
            SimpleOpenGlControl1.Dispose()
            ActiveDoc1.CloseEditor()
            ActiveDoc1.RestoreFromEditor()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BlockInsertForm_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        Try
            ActiveDoc1.GetFromEditor()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub BlockInsertForm_btnCancel(ByVal sender As Object, ByVal e As System.EventArgs)
        BlockListUpdate()
    End Sub


    Private Sub ListViewBlocks_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewBlocks.MouseDown

        ' GetItemAt returns Nothing when the click lands on empty space, so nothing is inserted in
        ' that case.
        Dim selectedItem As ListViewItem = Me.ListViewBlocks.GetItemAt(e.X, e.Y)

        If Not selectedItem Is Nothing Then
            ' if the user clicks on an empty area of the ListView,
            ' the value of selectedItem will be null, so always check for null values

            If Not BoxesParse() Then Exit Sub
            BlkScaleX = Double.Parse(TextBoxScaleX.Text)
            BlkScaleY = Double.Parse(TextBoxScaleY.Text)
            BlkScaleZ = Double.Parse(TextBoxScaleZ.Text)

            If CheckBoxScaleUniform.Checked = True Then
                BlkScaleY = BlkScaleX
                BlkScaleZ = BlkScaleX
            End If

            BlkAngle = Double.Parse(TextBoxRotationAngle.Text)

            LabelSelectedBlock.Text = selectedItem.Text
            BlockName = LabelSelectedBlock.Text


            BasePt.X = Double.Parse(TextBoxInsertX.Text)
            BasePt.Y = Double.Parse(TextBoxInsertY.Text)
            BasePt.Z = Double.Parse(TextBoxInsertZ.Text)

            ActiveDoc1.Get_From_Editor = False
            ' SelectedBlock and Get_From_Editor are reset before Insert so that the insert starts
            ' from the first block index with the editor flag off.
            ActiveDoc1.SelectedBlock = 0
            ActiveDoc1.Insert()
        End If
    End Sub

    Private Function BoxesParse() As Boolean
        Dim d As Double
        ' The boxes are checked in a fixed order (scale X, Y, Z, angle, insertion X, Y, Z), and
        ' only the first box that fails takes the focus.
        For Each tb As TextBox In New TextBox() {TextBoxScaleX, TextBoxScaleY, TextBoxScaleZ, TextBoxRotationAngle, TextBoxInsertX, TextBoxInsertY, TextBoxInsertZ}
            ' An empty box fails TryParse, so a cleared field also blocks insertion.
            If Not Double.TryParse(tb.Text, d) Then
                tb.Focus()
                Return False
            End If
        Next
        Return True
    End Function
End Class
