' Shows the active document's blocks as a large-icon list and inserts the block the user
' left-clicks, using the scale and angle typed in the form's text boxes. An OpenGL control's load
' handler sets a flag, and CheckSembolUpdate does nothing until that flag is set. Clicking an item
' copies the block name, the scale and the angle into shared insert settings before asking the
' active document to insert it. Leaving the list switches the document's edit mode off, and
' closing the form hands focus back to the drawing.
Imports Tao.OpenGl
Imports System.Globalization
Public Class Semboller
    Private SimpleOpenGlV_Loaded As Boolean = False
    Private Seperator As String = ama.amq.eE()
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        CheckSembolUpdate()
        ' The current culture's group separator replaces the initial value, so the key filters
        ' below block that culture's separator.
        Seperator = Convert.ToChar(CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)

    End Sub
    Sub CheckSembolUpdate()


        ' Until the GL control has loaded, the list stays as it was.
        If SimpleOpenGlV_Loaded = True Then
            If Class1.ActiveDoc1 IsNot Nothing = True AndAlso CallByName(Class1.ActiveDoc1, ama.amq.ET(), CallType.Get) IsNot Nothing Then
                ' Image thumbnails are rebuilt when there are none, or when the block count minus
                ' four exceeds the image count. For example, 20 blocks against 15 images gives 16
                ' > 15, which triggers a rebuild, while 16 images does not.
                If Class1.ActiveDoc1.BlockImageList.Images.Count = 0 Or CallByName(CallByName(Class1.ActiveDoc1, ama.amq.ET(), CallType.Get), ama.amq.cD(), CallType.Get) - 4 > Class1.ActiveDoc1.BlockImageList.Images.Count Then
                    Class1.BlockImageUpdate(Me.ListView1)
                End If

                Me.ListView1.Items.Clear()
                Dim imageIndex As Integer = 0
                ' The index starts at -1 so the first shown block gets image 0. Skipped blocks use
                ' up no index, so images are matched by the order of shown items and not by each
                ' block's position in the collection.
                imageIndex = -1
                For Each Item As Block In CallByName(Class1.ActiveDoc1, ama.amq.ET(), CallType.Get)
                    ' Any block whose name contains one of these four substrings is left out of
                    ' the list.
                    If (Item.Name.Contains(ama.amq.EV()) = True Or _
                               Item.Name.Contains(ama.amq.Ev()) = True Or _
                               Item.Name.Contains(ama.amq.EW()) = True Or _
                               Item.Name.Contains(ama.amq.Ew()) = True) = True Then
                        Continue For
                    End If

                    Dim txt As String = (Item.Name)
                    Dim li As New ListViewItem(txt, (imageIndex + 1)) : imageIndex = (imageIndex + 1)
                    Me.ListView1.Items.Add(li)

                Next

                Me.ListView1.View = View.LargeIcon
                Me.ListView1.TileSize = New Size(120, 65)
                Me.ListView1.ForeColor = Color.White
                Me.ListView1.BackColor = Color.FromArgb(0, 0, 0)
                ' The list shares the document's image list, so a rebuild done at the top is shown
                ' here.
                Me.ListView1.LargeImageList = Class1.ActiveDoc1.BlockImageList
            End If

        End If
    End Sub
    Public Sub CheckSembolUpdateClear()

            Me.ListView1.Items.Clear()

    End Sub

    ''' <summary>
    ''' This sets up a black clear color, a viewport that covers the whole control and identity
    ''' projection. It then raises the flag that lets CheckSembolUpdate run.
    ''' </summary>
    Private Sub SimpleOpenGlControl1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles SimpleOpenGlControl1.Load

        'Jet siyah arkaplan
        Gl.glClearColor(0, 0, 0, 1)

        Gl.glViewport(0, 0, SimpleOpenGlControl1.Width, SimpleOpenGlControl1.Height)
        Gl.glMatrixMode(Gl.GL_PROJECTION)
        Gl.glLoadIdentity()
        Gl.glMatrixMode(Gl.GL_MODELVIEW)
        SimpleOpenGlV_Loaded = True

    End Sub
    Private Sub ListView1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.MouseHover


    End Sub
    Private m_formwidth As Integer
    Public Property formwidth As Integer
        Get
            Return m_formwidth
        End Get
        Set(ByVal value As Integer)
            m_formwidth = value
        End Set
    End Property
    Private m_formHeight As Integer
    Public Property formHeight As Integer
        Get
            Return m_formHeight
        End Get
        Set(ByVal value As Integer)
            m_formHeight = value
        End Set
    End Property


    Private Sub ToolStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)


    End Sub

    Private Sub ListView1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.Leave


        If Class1.ActiveDoc1 Is Nothing Then Exit Sub
        ' Edit mode is switched off and a method is called by name on a document property once
        ' focus leaves the list.
        Class1.ActiveDoc1.IsEditModeActive = False
        CallByName(CallByName(Class1.ActiveDoc1, ama.amq.[of](), CallType.Get), ama.amq.XO(), CallType.Method)

    End Sub

    Private Sub ListView1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.MouseEnter

        ' Focusing the list when the mouse enters makes sure the Leave handler fires once focus
        ' moves elsewhere.
        ListView1.Focus()

    End Sub

    Private Sub SembolScaleCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SembolScaleCheck.CheckedChanged

        ' When checked, the scale comes from the screen, so the typed value is disabled.
        If SembolScaleCheck.Checked = True Then
            Class1.InsertForm.ScaleScreen = True
            SembolScaleText.Enabled = False

        Else
            Class1.InsertForm.ScaleScreen = False
            SembolScaleText.Enabled = True
        End If

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub SembolAciText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SembolAciText.KeyPress

        ' A typed group separator is swallowed so it never reaches the number text.
        If e.KeyChar = Seperator Then
            e.Handled = True

        End If

    End Sub

    Private Sub SembolScaleText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SembolScaleText.KeyPress

        If e.KeyChar = Seperator Then
            e.Handled = True

        End If

    End Sub

    Private Sub SembolScaleText_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SembolScaleText.KeyUp

        ' The Vector is used only to try parsing the text. On failure a message is shown and focus
        ' returns to the box.
        Dim xyz As New Vector

        If xyz.toDouble(SembolScaleText.Text, xyz.X) = False Then
            MsgBox(Class1.GetStr(ama.amq.mL()))
            SembolScaleText.Focus()

        End If

    End Sub

    Private Sub SembolAngleCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SembolAngleCheck.CheckedChanged

        ' This mirrors the scale check: when checked, the angle comes from the screen and the
        ' angle box is disabled.
        If SembolAngleCheck.Checked = True Then
            Class1.InsertForm.RotationScreen = True
            SembolAciText.Enabled = False

        Else
            Class1.InsertForm.RotationScreen = False
            SembolAciText.Enabled = True

        End If

    End Sub

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Exceptions are swallowed, so closing still succeeds when there is no active document.
        Try
            Class1.ActiveDoc1.SetFocusToDrawing()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub ObjectBlocs_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        Try
            ' Both close events run the same focus hand-back.
            Class1.ActiveDoc1.SetFocusToDrawing()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown

        Dim lvitem As ListViewItem = ListView1.GetItemAt(e.X, e.Y)

        If lvitem IsNot Nothing = True Then

            Dim NameX As String = lvitem.Text

            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' If either box is not numeric, the click is ignored and nothing is inserted.
                If Not IsNumeric(SembolScaleText.Text) OrElse Not IsNumeric(SembolAciText.Text) Then Exit Sub
                BlockInsertForm.BlockName = NameX
                ' Empty or non-numeric text is skipped above. One value feeds X, Y and Z, so scaling
                ' is always uniform.
                Class1.InsertForm.BlkScaleX = CDbl(SembolScaleText.Text)
                Class1.InsertForm.BlkScaleY = CDbl(SembolScaleText.Text)
                Class1.InsertForm.BlkScaleZ = CDbl(SembolScaleText.Text)
                ' The angle is read from the angle box in the same way as the scale.
                Class1.InsertForm.BlkAngle = CDbl(SembolAciText.Text)
                ' Insertion runs only after the name, the three scales and the angle have been
                ' assigned.
                Class1.ActiveDoc1.EftInsertBlock()
            End If
        End If
    End Sub
End Class
