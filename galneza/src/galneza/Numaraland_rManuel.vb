' Collects the settings for manual numbering and arms the active document for it. On load, the two
' checkboxes take their state from the shared edsClass flags. Each toggle writes that flag back to
' edsClass and saves it with SaveSetting, so the choice carries over to the next session. Start
' copies the flags once more and switches the active document to the numbering pick-point mode
' through late-bound property sets. It then stores the starting label built from the two combo
' boxes and closes the form.
Imports ObjLib

Namespace galneza
Public Class NumaralandırManuel

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()

    End Sub

    Private Sub ButtonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStart.Click
        ' These flags are copied again even though the CheckedChanged handlers already mirror
        ' them, so edsClass still matches the boxes when Start is pressed.
        If CheckKilitliNumara.Checked = True Then
            edsClass.Numaralandir_kilitli_direk = True
        Else
            edsClass.Numaralandir_kilitli_direk = False
        End If

        If CheckMevcutDirekNumara.Checked = True Then
            edsClass.Numaralandir_mevcut_direk = True
        Else
            edsClass.Numaralandir_mevcut_direk = False
        End If

        ' CallByName with CallType.Set assigns NumaralandirPickPoint to the property whose name
        ' each key call returns, all on the active document.
        CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.GR(), CallType.Set, DrawType.NumaralandirPickPoint)
        CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.Gr(), CallType.Set, DrawType.NumaralandirPickPoint)
        CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.JX(), CallType.Set, DrawType.NumaralandirPickPoint)
        ' The start label joins the letter text, a separator from App2.AttributeKeys.hb() and the
        ' count text, so letter "A" and count "1" give "A", the separator, then "1".
        edsClass.NumaraBaslangic = Me.ComboHarf.Text & App2.AttributeKeys.hb() & Me.ComboBoxSay.Text

        Me.Close()
    End Sub

    ''' <summary>
    ''' Setting Checked here raises CheckedChanged only when the value differs from the designer
    ''' default, so loading can also call SaveSetting.
    ''' </summary>
    Private Sub NumaralandırManuel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.ComboBoxSay.SelectedIndex = 0

        Me.CheckKilitliNumara.Checked = edsClass.Numaralandir_kilitli_direk
        Me.CheckMevcutDirekNumara.Checked = edsClass.Numaralandir_mevcut_direk
    End Sub

    Private Sub CheckMevcutDirekNumara_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckMevcutDirekNumara.CheckedChanged
        Dim str1 As String = App2.AttributeKeys.cF()
        Dim str2 As String = App2.AttributeKeys.cf()


        SaveSetting(str1, str2, App2.AttributeKeys.cG(), CheckMevcutDirekNumara.Checked)
        edsClass.Numaralandir_mevcut_direk = CheckMevcutDirekNumara.Checked


    End Sub

    Private Sub CheckKilitliNumara_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckKilitliNumara.CheckedChanged
        Dim str1 As String = App2.AttributeKeys.cF()
        Dim str2 As String = App2.AttributeKeys.cf()


        SaveSetting(str1, str2, App2.AttributeKeys.Dn(), CheckKilitliNumara.Checked)
        edsClass.Numaralandir_kilitli_direk = CheckKilitliNumara.Checked


    End Sub

    Private Sub ComboHarf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboHarf.SelectedIndexChanged
        Try

            ' Picking a letter resets the count combo to its first entry, and any exception this
            ' raises is ignored.
            ComboBoxSay.SelectedIndex = 0
        Catch ex As Exception

        End Try
    End Sub
End Class
End Namespace
