' Menu handlers for the EnhTab form act on the active document's profile. Each handler reads
' AppSession state at click time and passes the work to other classes. Most handlers wrap this in
' Try and show any exception message in a MsgBox instead of letting it propagate. The export
' handler shows a progress form, copies a report to the clipboard, and flattens loaded tables into
' rows for df_ds_excel. The auto-placement handler asks for confirmation before changing the
' document.
Imports ObjLib
Imports ProjectText

Namespace EnhProfil
Partial Public Class EnhTab
    Inherits System.Windows.Forms.Form

    Private Sub OnDrawButtonClick(ByVal v As Object, ByVal w As EventArgs) Handles SehimCetveliToolStripMenuItem.Click
        Try
            ' Dr must convert to ENH_profil, and a failed cast is caught like any other exception.
            Dim ENH As ENH_profil = AppSession.ActiveDoc1.Dr
            Dim list As New EnhMontajListesi
            list.iletken_hesapla_yeniden(ENH)
            list.Drawalt_explode(350, -262, ENH)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub OnProcessClick(ByVal v As Object, ByVal w As EventArgs) Handles AkrToolStripMenuItem.Click
        Try
            Dim ENH As ENH_profil = AppSession.ActiveDoc1.Dr
            Drafting.ProfileDrawer.BuildDirectionRows(ENH)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub OnComputeClick(ByVal v As Object, ByVal w As EventArgs) Handles DirekKoordinatListesiToolStripMenuItem.Click
        Try
            Dim ENH As ENH_profil = AppSession.ActiveDoc1.Dr
            Drafting.ProfileDrawer.BuildPoleRows(ENH)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub OnExportClick(ByVal v As Object, ByVal w As EventArgs) Handles AmaxDfdsHesaplariToolStripMenuItem.Click
        AppSession.ActiveMainform1.Cursor = Cursors.WaitCursor
        Dim onizleme As New FormOnizleme
        onizleme.Show(AppSession.ActiveMainform1)
        onizleme.ProgressBarControl.Maximum = 100
        onizleme.ProgressBarControl.Value = 0
        onizleme.StatusLabel.Text = "Kontrol Rapor verileri bilgisayar panosuna atılıyor. Lütfen bekleyiniz..."
        Try
            ' The report is copied first, and the progress value moves to 10 only after the copy
            ' succeeds.
            Clipboard.SetText(Kontrolraporu(-1))

            onizleme.ProgressBarControl.Value = 10
            onizleme.StatusLabel.Text = "Excel yapısı oluşturuluyor."

            Dim kontrolraporu_List As List(Of String())
            kontrolraporu_List = New List(Of String())
            For Each kont In _loadedTables
                ' Each table is read as 59 rows of 31 cells, and a new array per row keeps the
                ' list entries independent.
                For i As Integer = 0 To 58
                    Dim s(30) As String
                    For j As Integer = 0 To 30
                        s(j) = kont(i, j)
                    Next
                    kontrolraporu_List.Add(s)
                Next
            Next

            df_ds_excel(kontrolraporu_List, onizleme)
            kontrolraporu_List = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' These lines sit outside the Try, so they run even after a caught exception.
        onizleme.Close()
        AppSession.ActiveMainform1.Cursor = Cursors.Default
    End Sub

    Private Sub OnShowInfoClick(ByVal v As Object, ByVal w As EventArgs) Handles ToolStripLabel11.Click
        MsgBox(TextResources.Column_1_n12 & Environment.NewLine & TextResources.Column_2_n12 & Environment.NewLine & TextResources.Column_3_3_n12 & Environment.NewLine & TextResources.Column_4_n12 & Environment.NewLine, MsgBoxStyle.Question Or MsgBoxStyle.OkOnly, TextResources.Temel_tasarim_rapor_baslik)
    End Sub

    Private Sub OnAutoAddClick(ByVal v As Object, ByVal w As EventArgs) Handles OtomatikDirekYerlestirToolStripMenuItem.Click
        ' DefaultButton2 makes No the default, and answering No exits before any document change.
        Dim result As MsgBoxResult = MsgBox(TextResources.Raporueklensin, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, TextResources.Raporueklensin_baslik)
        If result = MsgBoxResult.No Then
            Exit Sub
        End If
        otomatik_direk_ekle()
        ' rasgel runs only when Dr exists, while the three calls below always run, in this order.
        If AppSession.ActiveDoc1.Dr IsNot Nothing Then

            AppSession.ActiveDoc1.Dr.rasgel()

        End If

        AppSession.ActiveDoc1.display_enh(False)

        AppSession.ActiveDoc1.explode()
        AppSession.ActiveDoc1.linetypegeneration()

    End Sub

End Class
End Namespace
