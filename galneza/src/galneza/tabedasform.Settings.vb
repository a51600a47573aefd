' Handles the facility-check button by showing the settings dialog modally and then resetting the
' toolbar buttons from the current drawing's layers. The metraj tool is enabled only when a layer
' whose name contains "EDAŞ_" holds entities, and the check mode is switched to the new-facility
' one.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports MySql.Data.MySqlClient
Imports Tao.OpenGl
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports ObjLib


Namespace galneza
Partial Public Class tabedasform
    Inherits System.Windows.Forms.Form


    Private Sub ShowSettingsAndRefresh(ByVal sender As Object, ByVal e As EventArgs) Handles CheckFacilityStatusButton.Click
        ' ShowDialog blocks until the dialog closes, so the layer scan below sees any changes made
        ' in the settings.
        Using settingsForm As New FormAyarlar
            settingsForm.ShowDialog()
        End Using

        ButtonNine.Enabled = True
        ButtonTen.Enabled = True
        ToolStripEdsMetraj.Enabled = False
        ' Stops at the first matching layer that has any entities. Empty matching layers do not
        ' count.
        Dim found As Boolean = False
        For Each layer As Layers In ActiveDocumentHost.ActiveDoc1.Layers.ci
            If layer.Name.Contains("EDAŞ_") Then
                If layer.CollectionEntities.Count > 0 Then
                    found = True
                    Exit For
                End If

            End If

        Next

        If found = True AndAlso CheckFacilityStatusButton.Text = "Mevcut Tesis Kontrol Ediliyor" Then
            CheckFacilityStatusButton.Text = "Yeni Tesis Kontrol Ediliyor"
        End If
        If found = True And CheckFacilityStatusButton.Text = "Yeni Tesis Kontrol Ediliyor" Then
            ButtonNine.Enabled = True
            ButtonTen.Enabled = True
            ToolStripEdsMetraj.Enabled = True

        End If


        ' Any exception from DevamEt is discarded, so the button states set above stay as they
        ' are.
        Try
            ActiveDocumentHost.ActiveMainform1.RibbonControl1.DevamEt()
        Catch ex As Exception
        End Try
    End Sub


End Class
End Namespace
