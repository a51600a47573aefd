' Handles toolbar and menu events on the PlanlamaTab form: opening a map document with fixed layer
' colours, picking and storing a region code, starting the data import dialog, and loading a LAS
' point cloud into shared vertex and colour buffers. iletkenKomutBaslat prepares line drawing from
' an iletken_history_type. It saves the user's choices with SaveSetting, rewrites the tertip text,
' puts the active document into Cizgi drawing on the matching layer, and fills
' MalzemeAttributeList and MalzemeAttributeList_og_ag with material entries. It also sets
' tesistipi. Most handlers read DocumentHost.ActiveDoc1 and ActiveMainform1 without first checking
' them for Nothing.
Imports OBJLib
Imports System.Math
Imports System.Drawing.Imaging
Imports System.IO
Imports Tao.OpenGl
Imports System.Runtime.InteropServices
Imports SharpKml
Imports System.Data.OleDb
Imports ObjLib.Structures
Imports Localization
Namespace Planlama
Partial Public Class PlanlamaTab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only when the product name is EviKur or VeriKur and an active document exists. It adds
    ''' a document, applies the same layer colours and alpha before and after wgs84_ayar, refreshes
    ''' toolbars and layer links, then runs a command by name. Any exception is shown in a message
    ''' box.
    ''' </summary>
    Private Sub ToggleMapView(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripYerlerim.Click

        ' While the main form is still waiting on an opening, the handler shows an info message
        ' and does nothing else.
        If DocumentHost.ActiveMainform1.IsUnderOpeningWait Then
            App.Symbols.EntityExporter.ShowInfoMessage()
            Exit Sub
        End If

        Try

            Dim productName As String = My.Application.Info.ProductName
            If productName = "EviKur" OrElse productName = "VeriKur" Then
                If Not DocumentHost.ActiveDoc1 Is Nothing Then
                    DocumentHost.ActiveMainform1.Document.AddNewDoc()

                    DocumentHost.ActiveDoc1.LayerBackColor = 9817914
                    DocumentHost.ActiveDoc1.LayerForeColor = 6536849
                    DocumentHost.ActiveDoc1.LayerAlpha = 16

                    wgs84_ayar()

                    DocumentHost.ActiveMainform1.Document.LayerBackColor = 9817914
                    DocumentHost.ActiveMainform1.Document.LayerForeColor = 6536849
                    DocumentHost.ActiveMainform1.Document.LayerAlpha = 16
                    DocumentHost.ActiveMainform1.Document.UpdateToolbars()
                    DocumentHost.ActiveMainform1.Document.SetAllDocuments()
                    DocumentHost.ActiveMainform1.Document.UpdateLayerDependences()
                    ' The button text is set first because the next line passes this same
                    ' localized text to ExecuteCommand as the command name.
                    ToolButtonHarita.Text = UiStrings.InfoSehirPlani()

                    DocumentHost.ActiveMainform1.Document.ExecuteCommand(ToolButtonHarita.Text, islemyapma)
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' The dialog is modal, so RegionCode is read only after it closes, and it is read however the
    ''' dialog was closed.
    ''' </summary>
    Private Sub PickLoadRegion(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim bolgeForm As New BuzYukuBolge
        bolgeForm.StartPosition = FormStartPosition.CenterScreen
        bolgeForm.ShowDialog()
        ComboBox1.Text = bolgeForm.RegionCode
    End Sub

    Private Sub SaveLoadRegion(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The picked region reaches classplanlama.BuzyukuBolge only through this button; choosing
        ' it in the dialog alone does not change the stored value.
        classplanlama.BuzyukuBolge = ComboBox1.Text
    End Sub

    ''' <summary>
    ''' This sub has no Handles clause here. It clears all entities and switches drawing to
    ''' GoruntuAktarma.
    ''' </summary>
    Private Sub ResetActiveDrawing(ByVal sender As Object, ByVal e As System.EventArgs)
        DocumentHost.ActiveDoc1.RemoveAllEntities(UiStrings.TrueText())
        DocumentHost.ActiveDoc1.DrawType = DrawType.GoruntuAktarma
    End Sub

    Private Sub ImportDataForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExternalReferenceMenuItem.Click

        layerleriekle()

        ' Layers are added first. A height type of 0 stops the import with a message, and any
        ' other value is passed to the form as CizimalaniEpsg.
        If DocumentHost.ActiveDoc1.getOrthometricHeightType = 0 Then
            MsgBox(UiStrings.YukseklikBilgi())
            Exit Sub
        End If

        Dim importForm As New VeriimportForm
        importForm.CizimalaniEpsg = DocumentHost.ActiveDoc1.getOrthometricHeightType
        importForm.StartPosition = FormStartPosition.CenterScreen
        importForm.Text = UiStrings.VeriImport()
        importForm.ButtonAcSakla.Image = App.Symbols.ResourceAccessor.Image111()
        importForm.ButtonAcSakla.Text = UiStrings.YeniVeriImport()
        importForm.ShowDialog()

    End Sub

    Private Sub OnLeftEdgeClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButtonIletken.MouseUp
        ' Only a mouse release within the first 50 pixels of the button opens the form.
        If e.Location.X < 50 Then Call iletkenformshow()
    End Sub


    Sub iletkenKomutBaslat(ByVal iletkenstr As iletken_history_type)

        aktif_iletkenbilgi = iletkenstr
        GevsekBag = iletkenstr.CheckGevsekBag

        ' Cleared so that an AG2 value from an earlier command does not carry over; it is set
        ' again below only when AG2 is not Bos.
        iletken_kesit_og_ag = UiStrings.Bos()

        ' All eight choices are written under the same Iletkenler/Layers section, so they can be
        ' read back later.
        SaveSetting(UiStrings.Iletkenler(), UiStrings.Layers(), UiStrings.SebekeTuru(), iletkenstr.ComboSebekeTuru)
        SaveSetting(UiStrings.Iletkenler(), UiStrings.Layers(), UiStrings.DosemeSekli(), iletkenstr.DosemeSekli)
        SaveSetting(UiStrings.Iletkenler(), UiStrings.Layers(), UiStrings.Gerilim(), CStr(iletkenstr.ComboGerilim))
        SaveSetting(UiStrings.Iletkenler(), UiStrings.Layers(), UiStrings.Cinsi(), iletkenstr.ComboCinsi)
        SaveSetting(UiStrings.Iletkenler(), UiStrings.Layers(), UiStrings.KabloTipi(), iletkenstr.ComboKabloTipi)
        SaveSetting(UiStrings.Iletkenler(), UiStrings.Layers(), UiStrings.KabloAdedi(), CStr(iletkenstr.ComboKabloAdedi))
        SaveSetting(UiStrings.Iletkenler(), UiStrings.Layers(), UiStrings.Devre(), CStr(iletkenstr.ComboDevreAdedi_))
        SaveSetting(UiStrings.Iletkenler(), UiStrings.Layers(), UiStrings.Tertip(), iletkenstr.ComboIletkenTertibi)

        Dim kabloCinsi As String
        kabloCinsi = UiStrings.Bos()
        ' For Havai, kabloCinsi is the ComboKabloTipi text before the first tab; otherwise it
        ' keeps the Bos value.
        If iletkenstr.DosemeSekli = UiStrings.Havai() Then kabloCinsi = iletkenstr.ComboKabloTipi.Split(Chr(9))(0)

        Dim degiskenn As String
        degiskenn = iletkenstr.ComboIletkenTertibi
        If kabloCinsi.Contains(UiStrings.Nyy()) Or kabloCinsi.Contains(UiStrings.Xlpe()) Then
            ' When the tertip contains Arti, only the trimmed text before the first "/" goes to
            ' get_Kesit_poz_bilgi, so "A / B" becomes "A".
            If degiskenn.Contains(UiStrings.Arti()) Then
                degiskenn = degiskenn.Split("/")(0).Trim
            End If
            degiskenn = get_Kesit_poz_bilgi(iletkenstr.ComboKabloTipi, kabloCinsi, degiskenn, iletkenstr.ComboGerilim, 0)
            If iletkenstr.ComboSebekeTuru = UiStrings.AltYapi() Then
                If iletkenstr.CheckToprak = True Then
                    ' For AltYapi with CheckToprak set, the ArtiToprak marker and the toprak kesit
                    ' are added to the end of the resolved text.
                    degiskenn = degiskenn & UiStrings.ArtiToprak() & iletkenstr.CheckToprakKesit
                End If
            End If
        End If
        ' Only aktif_iletkenbilgi receives the rewritten tertip; the code below still reads
        ' iletkenstr.ComboIletkenTertibi.
        aktif_iletkenbilgi.ComboIletkenTertibi = degiskenn

        ' Entities are cleared and Cizgi drawing is turned on before the layers are ensured. The
        ' active layer is then chosen from the sebeke, doseme and tesis values.
        DocumentHost.ActiveDoc1.RemoveAllEntities(UiStrings.TrueText())
        DocumentHost.ActiveDoc1.DrawType = EntityType.Cizgi
        DocumentHost.ActiveDoc1.AlanCizgiActive = True
        DocumentHost.ActiveDoc1.SpecialDrawType = EntityType.Cizgi
        layerleriekle()
        aktiflayeryap(getLayerTipi_iletken(iletkenstr.ComboSebekeTuru, iletkenstr.DosemeSekli, iletkenstr.ComboTesisDurumu))

        ' Both lists are cleared so entries from the previous command do not build up.
        MalzemeAttributeList.Clear()
        MalzemeAttributeList_og_ag.Clear()

        ' Havai produces a single comma-joined entry. For AltYapi, the toprak flag and kesit are
        ' added after MerkezDegisti, separated by Tab.
        If iletkenstr.DosemeSekli = UiStrings.Havai() Then

            If Not iletkenstr.ComboSebekeTuru = UiStrings.AltYapi() Then
                MalzemeAttributeList.Add(iletkenstr.ComboKabloTipi.Split(Chr(9))(0) & UiStrings.Virgul() & iletkenstr.ComboIletkenTertibi _
                                       & UiStrings.Virgul() & CStr(iletkenstr.ComboKabloAdedi) & UiStrings.Virgul() & CStr(iletkenstr.ComboGerilim) _
                                       & UiStrings.Virgul() & iletkenstr.ComboCinsi & UiStrings.Virgul() & iletkenstr.ComboSebekeTuru _
                                       & UiStrings.Virgul() & CStr(iletkenstr.ComboDevreAdedi_))
            Else
                MalzemeAttributeList.Add(iletkenstr.ComboKabloTipi.Split(Chr(9))(0) & UiStrings.Virgul() & iletkenstr.ComboIletkenTertibi _
                                       & UiStrings.Virgul() & CStr(iletkenstr.ComboKabloAdedi) & UiStrings.Virgul() & CStr(iletkenstr.ComboGerilim) _
                                       & UiStrings.Virgul() & iletkenstr.ComboCinsi & UiStrings.Virgul() & iletkenstr.ComboSebekeTuru _
                                       & UiStrings.Virgul() & CStr(iletkenstr.ComboDevreAdedi_) & UiStrings.MerkezDegisti() _
                                       & CStr(iletkenstr.CheckToprak) & UiStrings.Tab() & iletkenstr.CheckToprakKesit)
            End If

        Else
            Dim strdizisi() As String = pozlariayikla(iletkenstr.ComboIletkenTertibi, CStr(iletkenstr.ComboKabloAdedi), CStr(iletkenstr.ComboDevreAdedi_), iletkenstr.DosemeSekli, iletkenstr.ComboSebekeTuru).Split(Chr(9))
            ' pozlariayikla returns tab-separated text, and the loop stops at Count - 2, dropping
            ' the last piece: "a<tab>b<tab>" splits into three parts and adds only a and b.
            For i As Integer = 0 To strdizisi.Count - 2
                MalzemeAttributeList.Add(strdizisi(i))
            Next
            If iletkenstr.AG2 <> UiStrings.Bos() Then
                iletken_kesit_og_ag = iletkenstr.AG2
                Dim strkesitaf() As String = pozlariayikla(iletkenstr.AG2, CStr(iletkenstr.ComboKabloAdedi), CStr(iletkenstr.ComboDevreAdedi_), iletkenstr.DosemeSekli, iletkenstr.ComboSebekeTuru).Split(Chr(9))
                ' With no tab in the result there is only one piece, so nothing is added.
                If strkesitaf.Count > 1 Then
                    For i As Integer = 0 To strkesitaf.Count - 2
                        MalzemeAttributeList_og_ag.Add(strkesitaf(i))
                    Next
                End If

            End If

        End If
        tesistipi = iletkenstr.ComboTesisDurumu
        ' When DragArea is 0 and any layer whose name contains IkinciPlan holds entities,
        ' tesistipi is overridden to HesaplaTipi.ApFaz; the search stops at the first such layer.
        If DocumentHost.ActiveMainform1.Document.DragArea = 0 Then
            Dim ikinciplanvarmi As Boolean = False
            For Each reader2 As ObjLib.Layers In DocumentHost.ActiveDoc1.Drawing.LayerCollection.AllLayers
                If reader2.Name.Contains(UiStrings.IkinciPlan()) Then
                    If reader2.CollectionEntities.Count > 0 Then
                        ikinciplanvarmi = True
                        Exit For
                    End If
                End If
            Next
            If ikinciplanvarmi Then
                tesistipi = HesaplaTipi.ApFaz
            End If
        End If

    End Sub

    Sub iletkenformshow()
        showiletkenForm(UiStrings.Bos(), UiStrings.Bos())
    End Sub

    Private Sub OnConductorFormRequested(ByVal sender As Object, ByVal e As System.EventArgs) Handles DirectConductorSettingMenuItem.Click
        iletkenformshow()
    End Sub


    Private Sub LoadLasFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles PointCloudMenuItem.Click
        ' The wait cursor covers the whole load. The outer Finally turns it off after a cancel, a
        ' success or an exception, and the inner Finally closes the reader.
        Application.UseWaitCursor = True
        Dim dialog As New OpenFileDialog
        Try
        dialog.Title = UiStrings.Las()
        dialog.InitialDirectory = Directory.GetCurrentDirectory
        dialog.Filter = UiStrings.LasDosyası()
        If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Las_reader_file_name = dialog.FileName
            DocumentHost.ActiveDoc1.IsLasImport = True
            Dim ok1 As New LasReader(Las_reader_file_name)
            Try

            Dim pn As LasPoint

            Dim vertex_say As Integer = ok1.NumberOfPoints
            ' Loading is capped at 20,000,000 points at three floats each. With 25,000,000 points,
            ' the arrays get room for 60,000,000 values and the loop ends after the 20,000,000th
            ' point.
            If vertex_say > 20000000 Then vertex_say = 20000000
            Las_reader_vertex_data = New Single(vertex_say * 3) {}
            Las_reader_color_data = New Single(vertex_say * 3) {}
            Las_reader_vertex_size = vertex_say
            Dim vertex_ay As Double = 0
            While ok1.MoveToNextPoint()
                pn = ok1.CurrentPoint
                Las_reader_vertex_data(vertex_ay) = pn.X
                Las_reader_vertex_data(vertex_ay + 1) = pn.Y
                Las_reader_vertex_data(vertex_ay + 2) = pn.Z

                Las_reader_color_data(vertex_ay) = pn.color.X
                Las_reader_color_data(vertex_ay + 1) = pn.color.Y
                Las_reader_color_data(vertex_ay + 2) = pn.color.Z

                vertex_ay += 3
                ' This check stops the read once the capped count has been stored, even if the
                ' reader has more points.
                If vertex_ay >= vertex_say * 3 Then Exit While
            End While

            ' The centre is the midpoint of the reader's Min/Max values, not of the stored points,
            ' so it covers the whole extent even when loading was capped.
            Las_reader_Center = New Vector((ok1.MinX + ok1.MaxX) / 2.0, (ok1.MinY + ok1.MaxY) / 2.0, (ok1.MinZ + ok1.MaxZ) / 2.0)

            Finally
            ok1.Close()
            End Try

        End If

        Finally
        Application.UseWaitCursor = False
        End Try

        dialog = Nothing
    End Sub


End Class
End Namespace
