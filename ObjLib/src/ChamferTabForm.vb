Public Class ChamferTabForm
    Private Sub ChamferTabForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Sub LanguageSettings()

        ' Fills the length boxes from the shared chamfer lengths, so the form shows whatever the
        ' KeyUp handlers below last stored.
        ChamferTextRadius.Text = ChamferLenght1
        ChamferTextRadius2.Text = ChamferLenght2

        ChamferRadioTrim.Text = GetStr(-1)
        ChamferRadioTrimNo.Text = GetStr(-1)
        ChamferRadioPoly.Text = GetStr(-1)
        LabelMode.Text = GetStr(-1)

        ChamferLabelRad.Text = GetStr(-1) & " 1"
        ChamferLabelRad2.Text = GetStr(-1) & " 2"
        LabelDistance.Text = GetStr(-1)

        ChamferCheckMultiple.Text = GetStr(-1)
        LabelMultiple.Text = GetStr(-1)

        ChamferClose.Text = GetStr(-1)
    End Sub
    Private Sub ChamferClose_Click(sender As Object, e As EventArgs) Handles ChamferClose.Click

        ' Closing removes the chamfer tab page rather than disposing the form here.
        ChamferTabPageRemove(TabChamfer)
    End Sub

    Private Sub Chamfer_CheckedChanged(sender As Object, e As EventArgs) Handles ChamferCheckMultiple.CheckedChanged
        ' Keeps the shared flag in step with the check box on every toggle.
        ChamferMultiple = ChamferCheckMultiple.Checked
    End Sub

    Private Sub RadioTrim_Click(sender As Object, e As EventArgs) Handles ChamferRadioTrim.Click
        ' Modes 0, 1 and 2 match the three radio buttons; each click handler sets the mode and all
        ' three Checked values itself, so exactly one button stays checked.
        ChamferMode = 0
        ChamferRadioTrim.Checked = True
        ChamferRadioTrimNo.Checked = False
        ChamferRadioPoly.Checked = False
    End Sub

    Private Sub RadioTrimNo_Click(sender As Object, e As EventArgs) Handles ChamferRadioTrimNo.Click
        ChamferMode = 1
        ChamferRadioTrim.Checked = False
        ChamferRadioTrimNo.Checked = True
        ChamferRadioPoly.Checked = False
    End Sub

    Private Sub RadioPoly_Click(sender As Object, e As EventArgs) Handles ChamferRadioPoly.Click
        ChamferMode = 2
        ChamferRadioTrim.Checked = False
        ChamferRadioTrimNo.Checked = False
        ChamferRadioPoly.Checked = True
    End Sub

    Private Sub ChamferTextRadius_KeyUp(sender As Object, e As KeyEventArgs) Handles ChamferTextRadius.KeyUp
        ' Val reads the leading number and ignores the rest, so "2.5mm" gives 2.5, while empty or
        ' non-numeric text gives 0, which becomes 1; negative values pass through unchanged.
        ChamferLenght1 = Val(ChamferTextRadius.Text)
        If ChamferLenght1 = 0 Then ChamferLenght1 = 1
    End Sub

    Private Sub ChamferTextRadius2_KeyUp(sender As Object, e As KeyEventArgs) Handles ChamferTextRadius2.KeyUp
        ' Same rule for the second length: a zero result becomes 1.
        ChamferLenght2 = Val(ChamferTextRadius2.Text)
        If ChamferLenght2 = 0 Then ChamferLenght2 = 1
    End Sub
End Class
