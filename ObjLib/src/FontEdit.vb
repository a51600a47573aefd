''' <summary>
''' A text-entry dialog gathers a string, a style, a height and a rotation, writes them into the
''' active document's LastTextStyle record, issues a command and closes. Load fills the style list
''' from the document's styles plus one extra entry, offers preset heights and angles, and restores
''' the last height and rotation from saved settings. Closing saves them again. OK, or Enter in a
''' non-empty text box, runs yaziok, which does nothing while the box still holds the prompt text.
''' </summary>
Public Class FontEdit
    Public TextStyle As String = vbDcmdYazitipiST
    Public TextFontAngle As Double = 0.0#
    Public TextFontHeight As Double = 12
    Public textinsertPt As Vector
    Public FontEditCheckHeight1 As Boolean = False
    Public FontEditCheckRotation1 As Boolean = False
    Public TaslakText As New TextObj
    Public FontEdit3D As Boolean
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        yaziok()
    End Sub
    Public Sub yaziok()

        ' Both the prompt text and the placeholder count as no input. The prompt is put back and
        ' nothing is sent.
        If FontEditText.Text.Trim = vbDcmdYazitipiST Or _
           FontEditText.Text = GetStr("2564") Then
            FontEditText.Text = GetStr("2564")
            Exit Sub
        End If

        TextStyle = FontEditTextStyle.SelectedItem
        ' The Double is filled by implicit conversion from the box text, so a typed 45,5 arrives
        ' as 45.5.
        TextFontAngle = FontEditRotation.Text.Replace(vbDcmdComma, vbDcmdNokta)


        textinsertPt = New Vector(0, 0, 0)

        FontEdit3D = FontEditCheck3D.Checked


        ' The style record is looked up by the selected item before the document's current style
        ' is set from the box text.
        Dim StyleInfo As TextStylesInfo = ActiveDoc1.TextStyles(TextStyle)
        ActiveDoc1.TextStyle = FontEditTextStyle.Text

        If FontEditHeight.Text = "0" Then
            FontEditHeight.Text = "1"
        End If

        ActiveDoc1.LastTextStyle.StyID = StyleInfo
        ActiveDoc1.LastTextStyle.textStr = FontEditText.Text
        ActiveDoc1.LastTextStyle.FontSize = FontEditHeight.Text.Replace(vbDcmdComma, vbDcmdNokta)
        ActiveDoc1.LastTextStyle.Angle = TextFontAngle
        If ActiveDoc1.LastTextStyle.FontSize = 0 Then
            ActiveDoc1.LastTextStyle.FontSize = 1
        End If
        ' The command is issued only after every LastTextStyle field has been set. Closing then
        ' saves the height and rotation.
        ActiveDoc1.cmd(vbDcmdCmdModeIcinOk)
        Me.Close()
    End Sub
    Public Sub updateDegerler()

        FontEditHeight.Text = TextFontHeight
        FontEditRotation.Text = TextFontAngle
    End Sub
    Private Sub FontEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If any step of Load fails, it is skipped and the remaining steps still run.
        On Error Resume Next
        Me.ForeColor = Color.Black

        FontEditTextStyle.Items.Clear()
        For Each TextStyle As Object In ActiveDoc1.TextStyles
            FontEditTextStyle.Items.Add(TextStyle.styname)
        Next
        FontEditText.Focus()
        ' The extra entry is added after the document's styles, so it is always last. The
        ' selection handler recognises it by its text.
        FontEditTextStyle.Items.Add(GetStr("2565"))
        If ActiveDoc1.TextStyle = vbDcmdYazitipiST Then
            ActiveDoc1.TextStyle = vbDcmdpusulaST
        End If
        FontEditTextStyle.Text = ActiveDoc1.TextStyle


        FontEditText.Text = TaslakText.textStr
        If FontEditText.Text = vbDcmdYazitipiST Then
            FontEditText.Text = "2564"
        End If


        FontEditHeight.Items.Clear()
        ' The first height choice is the draft size rounded to two places, so 12.345 shows as
        ' 12.35. Then come 1 to 30, and 40 to 100 in steps of 10.
        FontEditHeight.Items.Add(Math.Round(TaslakText.FontSize, 2))


        For I As Integer = 1 To 30
            FontEditHeight.Items.Add(I)
        Next
        For I As Integer = 40 To 100 Step 10
            FontEditHeight.Items.Add(I)
        Next
        ' The saved height uses the same section and key that Closing writes, and TextFontHeight
        ' is the default. Val reads the leading number, so "12.5" gives 12.5.
        FontEditHeight.Text = GetSetting(vbDcmdProjectName, "2566", "2567", CStr(TextFontHeight))
        TaslakText.FontSize = Val(FontEditHeight.Text)


        FontEditRotation.Items.Clear()
        FontEditRotation.Items.Add(Math.Round(TextFontAngle, 2))
        ' This adds 0, 45, up to 360: nine angles after the current one.
        For I As Integer = 0 To 360 Step 45
            FontEditRotation.Items.Add(I)
        Next
        FontEditRotation.Text = GetSetting(vbDcmdProjectName, "2566", "2568", "0")
        TaslakText.Angle.Z = Val(FontEditRotation.Text)

        LabelTextStyle.Text = GetStr("2569")
        LabelHeight.Text = GetStr("2570")
        LabelRottaion.Text = GetStr("2571")

        Me.Text = GetStr("2572")

        ' The prompt replaces whatever text was set above. The Enter handler swaps it out when the
        ' box gains focus.
        FontEditText.Text = (GetStr("2564"))
    End Sub

    Private Sub FontEditTextStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontEditTextStyle.SelectedIndexChanged

        ' Any exception from the lookup or the style dialog is caught and ignored.
        Try

            ' Choosing a real style copies that style's font size into the height box.
            If FontEditTextStyle.Text <> GetStr("2565") Then

                Dim LastTextStyle1 As TextStylesInfo

                LastTextStyle1 = CType(ActiveDoc1.TextStyles.TextStyle(FontEditTextStyle.SelectedItem), TextStylesInfo)

                FontEditHeight.Text = LastTextStyle1.FontSize
            Else
                Global.Dialogs.Utils.createDlgTextStyle()
                FontEditTextStyle.Items.Clear()
                For Each TextStyle As Object In ActiveDoc1.TextStyles
                    FontEditTextStyle.Items.Add(TextStyle.styname)
                Next
                FontEditTextStyle.Items.Add(GetStr("2565"))

                ' After the list is rebuilt, index Count-1 selects the last document style, just
                ' before the extra entry. That raises this handler again for that style.
                FontEditTextStyle.SelectedIndex = ActiveDoc1.TextStyles.Count - 1
            End If


        Catch ex As Exception

        End Try

    End Sub

    Private Sub FontEditText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FontEditText.KeyDown
        ' Enter in an empty box does nothing.
        If Len(FontEditText.Text) > 0 And e.KeyCode = Keys.Enter Then
            yaziok()
        End If
    End Sub

    Private Sub FontEditText_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FontEditText.Enter
        ' The prompt is replaced by the placeholder, which yaziok also treats as no input.
        If FontEditText.Text = GetStr("2564") Then
            FontEditText.Text = vbDcmdYazitipiST
        End If
    End Sub

    Private Sub FontEditHeight_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontEditHeight.SelectedIndexChanged
    End Sub
    Private Sub FontEdit_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' A vertical gradient runs from white at the top to light grey at the bottom of the form.
        Using Brush1 As New System.Drawing.Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(0, Me.Height), Color.FromArgb(255, 255, 255, 255), Color.FromArgb(255, 200, 200, 200))
            e.Graphics.FillRectangle(Brush1, 0, 0, Me.Width, Me.Height)
        End Using
    End Sub

    Private Sub FontEdit_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        FontEditText.Focus()
    End Sub

    Private Sub FontEdit_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' These are saved on every close, whether or not OK was used.
        SaveSetting(vbDcmdProjectName, "2566", "2567", FontEditHeight.Text)
        SaveSetting(vbDcmdProjectName, "2566", "2568", FontEditRotation.Text)
    End Sub
#Region "Sabitler"
    ' The decimal comma typed in the boxes is turned into the dot that the conversion to Double reads.
    Private Const vbDcmdComma As String = ","
    Private Const vbDcmdNokta As String = "."
    ' Placeholders: each holds its own name.
    Private Const vbDcmdYazitipiST As String = "vbDcmdYazitipiST"
    Private Const vbDcmdpusulaST As String = "vbDcmdpusulaST"
    Private Const vbDcmdProjectName As String = "vbDcmdProjectName"
    Private Const vbDcmdCmdModeIcinOk As String = "vbDcmdCmdModeIcinOk"
#End Region
End Class
