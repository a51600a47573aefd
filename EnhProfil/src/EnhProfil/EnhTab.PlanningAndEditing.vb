' Event handlers for the profile editing form, all working on the active document and its active
' profile through AppSession. Picking a function type refills the pole-length list from the pole
' library. The planning buttons either delete the poles and re-import them from planning, or send
' them to planning. The scale button regenerates and re-exports the profile drawing, and the
' report buttons show template and control results. Most handlers end with the same steps: disable
' view updating, rearrange tabs, then refresh the document. Option Compare Text makes the string
' comparisons and Select Case matches below case-insensitive.
Option Compare Text

Imports ObjLib

Namespace EnhProfil
Partial Public Class EnhTab
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Maps the function combo text to a direktasimatip value and asks the pole library for
    ''' matching standards at the active profile's pole length. It fills the length combo with them
    ''' and records the type on the profile panel for later edits.
    ''' </summary>
    Private Sub LoadDirections(ByVal v As Object, ByVal w As System.EventArgs) Handles ToolStripFonksiyon.SelectedIndexChanged
        Try

            ' With no active profile, one is taken from the template list by the template combo's
            ' text, so that DirekBoyu below has an object to read from.
            If ObjLib.AppSession.ActiveDoc1.activeProfil Is Nothing Then
                ObjLib.AppSession.ActiveDoc1.activeProfil = ObjLib.AppSession.ActiveMainform1.SablonPaneli.SablonListesi.ProfilSablonuSec(ToolStripComboSablon.Text)
            End If

            ' Text that matches no Case keeps Standart. Because of Option Compare Text, "fan"
            ' matches "Fan" too.
            Dim fonksiyon_tip As direktasimatip = direktasimatip.Standart
            Select Case ToolStripFonksiyon.Text
                Case "Support"
                    fonksiyon_tip = direktasimatip.Standart
                Case "Fan"
                    fonksiyon_tip = ObjLib.direktasimatip.Fan
                Case "Rope winch"
                    fonksiyon_tip = ObjLib.direktasimatip.RopeWinch
                Case "Rope support"
                    fonksiyon_tip = ObjLib.direktasimatip.RopeSupport
                Case "Direk support"
                    fonksiyon_tip = ObjLib.direktasimatip.DirekSupport
                Case "Gust support"
                    fonksiyon_tip = ObjLib.direktasimatip.Rufhalter
            End Select


            Dim direk_listesi As List(Of String) = ObjLib.AppSession.ActiveMainform1.ProfilPaneli.DirekKutuphanesi.Direk_Standartlari_Getir(fonksiyon_tip, False, ObjLib.AppSession.ActiveDoc1.activeProfil.DirekBoyu, ObjLib.TraversTertipTip.Standart)
            ToolStripDirekBoy.Items.Clear()
            For i As Integer = 0 To direk_listesi.Count - 1
                ToolStripDirekBoy.Items.Add(direk_listesi(i))
            Next
            Dim profil_boyu As String = CStr(ObjLib.AppSession.ActiveDoc1.activeProfil.DirekBoyu)
            ' The profile's own length is shown first. If the library list does not contain it,
            ' the first list entry is selected instead, which replaces the text. If the list is
            ' empty, SelectedIndex = 0 throws, and the Catch below reports it.
            ToolStripDirekBoy.Text = profil_boyu
            If ToolStripDirekBoy.Items.Contains(profil_boyu) Then
                ToolStripDirekBoy.Text = profil_boyu
            Else
                ToolStripDirekBoy.SelectedIndex = 0
            End If

            ' Reached only when the list was filled without an exception, so a failed lookup
            ' leaves the panel's previous type in place.
            ObjLib.AppSession.ActiveMainform1.ProfilPaneli.direktipi_duzenle = fonksiyon_tip
        Catch tx As Exception
            MsgBox(tx.Message)
        End Try
    End Sub

#Region "Planlama İşlemleri"

    ''' <summary>
    ''' Demo builds stop here. Otherwise the current poles are deleted before the planning poles are
    ''' imported, so the two sets are not mixed.
    ''' </summary>
    Private Sub ResetFromPlanning(ByVal v As Object, ByVal w As System.EventArgs) Handles ToolStripButtonDirekAl.Click
        If ObjLib.AppSession.ActiveMainform1.DemoSurum Then
            DemoMessage()
            Exit Sub
        End If
        direklerisil()
        direkleri_Planlamadan_Getir()
        ' Captured after the import. Whatever RebuildProfileMap and selectAll do to the active
        ' viewport, it is set back afterwards.
        Dim viewport As ObjLib.ViewPortStructure = ObjLib.AppSession.ActiveDoc1.Gorunum.ActiveViewPort
        Drafting.ProfileDrawer.RebuildProfileMap()
        If ObjLib.AppSession.ActiveDoc1.ActiveProfil IsNot Nothing Then
            ObjLib.AppSession.ActiveDoc1.ActiveProfil.selectAll()
        End If
        ObjLib.AppSession.ActiveDoc1.Gorunum.ActiveViewPort = viewport
        ' The shared closing sequence: view updating off, tabs rearranged, document refreshed.
        ObjLib.AppSession.ActiveDoc1.ViewupdateEnable(False)
        ObjLib.AppSession.ActiveDoc1.ReArrangeTabs()
        ObjLib.AppSession.ActiveDoc1.Refresh()
    End Sub

    ''' <summary>
    ''' Unlike the import, this has no demo check. The profile panel sends its poles first, then
    ''' this form sends its own, and the saved viewport is restored both before and after.
    ''' </summary>
    Private Sub SendToPlanning(ByVal v As Object, ByVal w As System.EventArgs) Handles ToolStripGotur.Click
        Dim viewport As ObjLib.ViewPortStructure = ObjLib.AppSession.ActiveDoc1.Gorunum.ActiveViewPort
        If ObjLib.AppSession.ActiveDoc1.ActiveProfil IsNot Nothing Then
            ObjLib.AppSession.ActiveDoc1.ActiveProfil.selectAll()
        End If
        ObjLib.AppSession.ActiveDoc1.Gorunum.ActiveViewPort = viewport

        ObjLib.AppSession.ActiveMainform1.ProfilPaneli.direkleri_Planlamaya_Gonder()
        direkleri_Planlamaya_Gonder()
        ObjLib.AppSession.ActiveDoc1.Gorunum.ActiveViewPort = viewport
        ObjLib.AppSession.ActiveDoc1.ViewupdateEnable(False)
        ObjLib.AppSession.ActiveDoc1.ReArrangeTabs()
        ObjLib.AppSession.ActiveDoc1.Refresh()

    End Sub

    ''' <summary>
    ''' The confirmation box defaults to its second button (No), so pressing Enter cancels the
    ''' delete.
    ''' </summary>
    Private Sub DeleteDirections(ByVal v As Object, ByVal w As System.EventArgs) Handles ToolStripSil.Click
        If MsgBox(language.evet_istiyor_musunuz, vbYesNo + vbDefaultButton2, language.onayla) = vbNo Then
            Exit Sub
        End If
        direklerisil()
        If ObjLib.AppSession.ActiveDoc1.ActiveProfil IsNot Nothing Then
            ObjLib.AppSession.ActiveDoc1.ActiveProfil.selectAll()
        End If
        ObjLib.AppSession.ActiveDoc1.ViewupdateEnable(False)
        ObjLib.AppSession.ActiveDoc1.ReArrangeTabs()
        ObjLib.AppSession.ActiveDoc1.Refresh()

    End Sub

#End Region


#Region "Profil Düzenleme"
    ''' <summary>
    ''' Copies the panel's horizontal and vertical scales into the active profile, regenerates it
    ''' and exports the drawing. It then switches to the second tab and disables the refresh button
    ''' until something re-enables it.
    ''' </summary>
    Private Sub ApplyScales(ByVal v As Object, ByVal w As System.EventArgs) Handles ToolStripYenile.Click
        If ObjLib.AppSession.ActiveMainform1.DemoSurum Then
            DemoMessage()
            Exit Sub
        End If
        Try
            ' If there is no active profile, the assignments below throw, and the Catch reports
            ' it.
            Dim activeprofil As ENH_profil = ObjLib.AppSession.ActiveDoc1.ActiveProfil

            activeprofil.YatayOlcek = ObjLib.AppSession.ActiveMainform1.ProfilPaneli.OlcekYatay
            activeprofil.DikeyOlcek = ObjLib.AppSession.ActiveMainform1.ProfilPaneli.OlcekDikey

            activeprofil.regen()

            ' ProfileDrawer holds routes, points and obstacles as shared members. They are
            ' reloaded from the active document each time, before ExportProfile runs.
            Drafting.ProfileDrawer.Routes = ObjLib.AppSession.ActiveDoc1.GuzergahListesi
            Drafting.ProfileDrawer.PointsByName = ObjLib.AppSession.ActiveDoc1.EnhMapNoktalar
            Drafting.ProfileDrawer.Obstacles = ObjLib.AppSession.ActiveDoc1.EngelListesi
            ObjLib.AppSession.ActiveDoc1.harita_ayarla(True)
            Drafting.ProfileDrawer.ExportProfile(activeprofil)

            ' Index 1 is the second tab page. Fewer than two pages throws, and the Catch reports
            ' it.
            Dim sayfa As Object = ObjLib.AppSession.ActiveMainform1.ActiveBinaryeTabSayfa.TabPages(1)
            ObjLib.AppSession.ActiveMainform1.ActiveBinaryeTabSayfa.SelectedTab = sayfa

            ObjLib.AppSession.ActiveDoc1.ViewupdateEnable(False)
            ObjLib.AppSession.ActiveDoc1.ReArrangeTabs()
            ObjLib.AppSession.ActiveDoc1.Refresh()
            GetRefreshButton().Enabled = False

        Catch tx As Exception
            MsgBox(tx.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Reads the region number and a_ort from the template curve of the pole at index 1, computes
    ''' its table values, and lists them in a multiline text box. The text box sits in a modeless
    ''' tool window owned by the main form.
    ''' </summary>
    Private Sub ShowTemplateReport(ByVal v As Object, ByVal w As System.EventArgs) Handles TnToolStripMenuItem.Click
        Try
            Dim direk1 = CType(ObjLib.AppSession.ActiveDoc1.ActiveProfil, ENH_profil).Direkler(1)
            Dim bolgeno = direk1.SablonEgrisi.bolgeno
            Dim Eort = direk1.SablonEgrisi.a_ort
            Dim savlar = Drafting.ProfileCalculator.ComputeTableValues(direk1.SablonEgrisi)
            Dim f As New System.Windows.Forms.Form
            Dim t As New System.Windows.Forms.TextBox
            t.Multiline = True
            t.Dock = DockStyle.Fill
            t.Text += language.direk_no & " : " & Environment.NewLine
            t.Text += language.elektrik_alan_siddeti & " : " & Environment.NewLine
            t.Text += language.bolge_no & " : " & Environment.NewLine
            t.Text += language.elektrik_alan_siddeti & " : " & Environment.NewLine
            t.Text += bolgeno & language.bolge_sinifina_kadar_yuklenecek & Environment.NewLine
            t.Text += language.ortalama_saha_siddeti_kv_m & " : " & Eort & language.satir_sonu_savlar


            ' Each value is rounded to two decimals and followed by " m", for example 12.3456
            ' gives "12.35 m". No separator is placed between values.
            For Each sav In savlar
                t.Text += Math.Round(sav, 2) & " m"
            Next
            f.Text = language.statik_hesap_bilgileri
            f.Controls.Add(t)
            f.StartPosition = FormStartPosition.CenterParent
            f.Width = 800
            f.FormBorderStyle = FormBorderStyle.SizableToolWindow
            f.Show(ObjLib.AppSession.ActiveMainform1)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the profile checks and shows the report only when it differs from the "no problem
    ''' found" text, comparing case-insensitively. It then copies the control report to the
    ''' clipboard and shows _profileList in a new window.
    ''' </summary>
    Private Sub CopyControlReport(ByVal v As Object, ByVal w As System.EventArgs) Handles ToolStripButton1.Click
        Try
            Dim raporu As String = ObjLib.AppSession.ActiveDoc1.ActiveProfil.Bazi_Profil_Kontrolleri_Yap
            If raporu <> language.profil_ytetmedi_hic_bir_sorun_tespit_edilmedi Then
                MsgBox(language.profil_sorunlari & Environment.NewLine & raporu)
            End If
            ' Clipboard.SetText throws on an empty or Nothing string, which the Catch reports.
            Clipboard.SetText(Kontrolraporu(-1))

            Dim f As New Form With {.Text = language.kalite_kontrol}
            ' A WinForms control has one parent, so adding _profileList here moves it out of any
            ' container it was in before.
            f.Controls.Add(_profileList)
            f.StartPosition = FormStartPosition.CenterParent
            f.Width = 900
            f.Height = 600
            f.FormBorderStyle = FormBorderStyle.SizableToolWindow
            f.Show(ObjLib.AppSession.ActiveMainform1)
            f.Text += language.proje_burada_gosteriliyor
        Catch tx As Exception
            MsgBox(tx.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as ResetFromPlanning, but guarded by a Yes/No confirmation instead of the demo
    ''' check. It has no Handles clause.
    ''' </summary>
    Private Sub ConfirmResetFromPlanning(ByVal v As Object, ByVal w As System.EventArgs)
        If MsgBox(language.evet_istiyor_musunuz, vbYesNo + vbDefaultButton2, language.onayla) = vbNo Then
            Exit Sub
        End If
        direklerisil()
        direkleri_Planlamadan_Getir()
        Dim viewport As ObjLib.ViewPortStructure = ObjLib.AppSession.ActiveDoc1.Gorunum.ActiveViewPort
        Drafting.ProfileDrawer.RebuildProfileMap()
        If ObjLib.AppSession.ActiveDoc1.ActiveProfil IsNot Nothing Then
            ObjLib.AppSession.ActiveDoc1.ActiveProfil.selectAll()
        End If
        ObjLib.AppSession.ActiveDoc1.Gorunum.ActiveViewPort = viewport
        ObjLib.AppSession.ActiveDoc1.ViewupdateEnable(False)
        ObjLib.AppSession.ActiveDoc1.ReArrangeTabs()
        ObjLib.AppSession.ActiveDoc1.Refresh()

    End Sub

#End Region

#Region "Excel Çıktısı"
    ''' <summary>
    ''' Both the export button and the menu item land here. With no active profile nothing happens;
    ''' otherwise the main form shows a wait cursor while the list is built.
    ''' </summary>
    Private Sub ExportExcelList(ByVal v As Object, ByVal w As System.EventArgs) Handles ToolStripExport.Click, DirekDagitimListesiToolStripMenuItem.Click
        If ObjLib.AppSession.ActiveDoc1.ActiveProfil IsNot Nothing Then
            ObjLib.AppSession.ActiveMainform1.Cursor = System.Windows.Forms.Cursors.WaitCursor
            excel_direk_tevzi_listesi_yeni()
            ObjLib.AppSession.ActiveMainform1.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub
#End Region

End Class
End Namespace
