''' <summary>
''' Edits the fillet settings shared through Class1: the mode, the radius and the multiple-selection
''' flag, and it removes its own tab page when closed. The toolbar buttons work as a radio group,
''' each writing FilletMode 0, 1 or 2 and checking only itself. Captions are loaded from string keys
''' through Class1.GetStr by LanguageSettings.
''' </summary>
Public Class FilletTabForm

    Private Sub FilletTabForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Both radius captions use key "36", so they always show the same text.
    ''' </summary>
    Public Sub LanguageSettings()
        ButtonTrim.Text = Class1.GetStr("7")
        ButtonNoTrim.Text = Class1.GetStr("5")
        ButtonPolyline.Text = Class1.GetStr("6")
        Labelmode.Text = Class1.GetStr("8")
        ToolStripLabelRadius.Text = Class1.GetStr("36")
        LabelRadius.Text = Class1.GetStr("36")
        FilletCheckMultiple.Text = Class1.GetStr("10")
        LabelMultiple.Text = Class1.GetStr("9")
        FilletClose.Text = Class1.GetStr("12")
    End Sub

    Private Sub AddTrimToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Class1.FilletMode = 1
    End Sub

    Private Sub AddNoTrimToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Class1.FilletMode = 2
    End Sub

    Private Sub FilletClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilletClose.Click
        Class1.FilletTabPageRemove(TabFillet)
    End Sub

    Private Sub FilletTextRadius_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilletTextRadius.TextChanged
        ' Val reads the leading number and ignores the rest, so "2.5mm" gives 2.5, while empty or
        ' non-numeric text gives 0.
        Class1.FilletRadius = Val(FilletTextRadius.Text)
        ' Only zero is replaced, and the text box is not reset. A negative entry such as "-3" is
        ' stored as -3.
        If Class1.FilletRadius = 0 Then
            MsgBox(Class1.GetStr("37"))
            Class1.FilletRadius = 1
        End If
    End Sub

    Private Sub ButtonTrim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTrim.Click
        Class1.FilletMode = 0
        ButtonTrim.Checked = True
        ButtonNoTrim.Checked = False
        ButtonPolyline.Checked = False
    End Sub

    Private Sub ButtonNoTrim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNoTrim.Click
        Class1.FilletMode = 1
        ButtonTrim.Checked = False
        ButtonNoTrim.Checked = True
        ButtonPolyline.Checked = False
    End Sub

    Private Sub ButtonPolyline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPolyline.Click
        Class1.FilletMode = 2
        ButtonTrim.Checked = False
        ButtonNoTrim.Checked = False
        ButtonPolyline.Checked = True
    End Sub

    Private Sub FilletCheckMultiple_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilletCheckMultiple.Click
        ' Copies the box's current checked state into the shared flag.
        Class1.FilletMultiple = FilletCheckMultiple.Checked

    End Sub

End Class
