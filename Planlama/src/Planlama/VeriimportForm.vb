' Dialog that reads or writes geodata files while converting coordinates between a projection
' picked by the user and the drawing's own EPSG code. It works in two modes, decided by whether
' the action button's text equals UiStrings.open. Picking a projection in the combo runs
' konum_sec, which turns the choice into an EPSG code, sets KaynakEpsg and HedefEpgs in the
' direction the mode needs, shows both definitions and enables the action button. Clicking that
' button runs AcSakla, which chooses a file filter from the form title, calls the open or save
' dialog with those codes, then refreshes the active document and closes the form.
Imports System.IO
Imports App.Symbols
Imports Localization
Imports ObjLib
Imports ObjLib.coord_ozel

Namespace Planlama
Public Class VeriimportForm

    ''' <summary>
    ''' EPSG code of the drawing area. It must be set before konum_sec runs, since a value of 0
    ''' (Nothing for Integer) stops konum_sec with a message.
    ''' </summary>
    Public CizimalaniEpsg As Integer

    ''' <summary>
    ''' Target and source codes filled by konum_sec and passed unchanged to every import or export
    ''' call.
    ''' </summary>
    Public HedefEpgs As Integer
    Public KaynakEpsg As Integer

    Private Sub konumSec(sender As Object, e As EventArgs) Handles ComboProjection.SelectedIndexChanged
        konum_sec()
    End Sub

    Private Sub ShowHelpImage(sender As Object, e As EventArgs) Handles Labelepsg.Click

        Dim helpForm As New Form With {.Size = New System.Drawing.Size(800, 640)}
        Dim helpPicture As New PictureBox

        helpPicture.Image = ResourceAccessor.Image022
        helpPicture.SizeMode = PictureBoxSizeMode.StretchImage
        helpForm.Controls.Add(helpPicture)
        helpPicture.Dock = DockStyle.Fill
        helpForm.StartPosition = FormStartPosition.CenterScreen
        helpForm.Location = System.Windows.Forms.Cursor.Position
        helpForm.ShowDialog()

    End Sub

    ''' <summary>
    ''' The vector-area KML settings are saved before the file dialog and written back afterwards,
    ''' so values the import or export changes do not persist.
    ''' </summary>
    Private Sub AcSakla(sender As Object, e As EventArgs) Handles ButtonAcSakla.Click

        classplanlama.tesistipi = HesaplaTipi.Hat

        Dim vektoralancizildi As Boolean = False
        Dim slidervalue As Integer = 0
        Dim slidervalue2 As Integer = 0

        If DocumentHost.ActiveDoc1.proje.config.vektoralanacik Then
            vektoralancizildi = DocumentHost.ActiveDoc1.proje.config.vektoralankmlyap
            slidervalue = DocumentHost.ActiveDoc1.proje.config.vektorkmldegiskenserit_deger
            slidervalue2 = DocumentHost.ActiveDoc1.vektorkmldegiskenserit2_deger
        End If


        Dim dialogform As String

        ' The first matching title wins. The z check compares the title as typed, while the others
        ' compare its upper-case form. A title matching none of them keeps the combined filter.
        dialogform = UiStrings.kmllerall
        If Text.ToUpper().Contains(UiStrings.kmlyukle) Then
            dialogform = UiStrings.kmlfilters
        ElseIf Text.ToUpper().Contains(UiStrings.shpyukle) Then
            dialogform = UiStrings.shpfilters
        ElseIf Text.ToUpper().Contains(UiStrings.gpxyukle) Then
            dialogform = UiStrings.gpxfilters
        ElseIf Text.Contains(UiStrings.zyukle) Then
            dialogform = UiStrings.zfilters
        ElseIf Text.ToUpper().Contains(UiStrings.osmyukle) Then
            dialogform = UiStrings.osmfilters
        ElseIf Text.ToUpper().Contains(UiStrings.tmlyukle) Then
            dialogform = UiStrings.tmlfilters
        End If

        If ButtonAcSakla.Text = UiStrings.open Then
            dosyaacdialog(dialogform)
        Else
            dosyaSakladialog(dialogform)
        End If

        '***** KML Import kontrol değerlerini değiştir

        If DocumentHost.ActiveDoc1.proje.config.vektoralanacik Then
            DocumentHost.ActiveDoc1.proje.config.vektoralankmlyap = vektoralancizildi
            DocumentHost.ActiveDoc1.proje.config.vektorkmldegiskenserit_deger = slidervalue
            DocumentHost.ActiveDoc1.vektorkmldegiskenserit2_deger = slidervalue2
        End If

        DocumentHost.ActiveDoc1.zoomfull(False)
        DocumentHost.ActiveDoc1.Refresh()
        DocumentHost.ActiveDoc1.Focus()

        ' Runs after the zoom and refresh so the average is taken from the document as it stands
        ' after the import.
        DocumentHost.ActiveMainform1.arazinin_ortalama_degeri()

        Close()

    End Sub

    Private Sub CancelButtonClick(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Open counterpart of dosyaSakladialog: each chosen file is read from KaynakEpsg into the
    ''' drawing's HedefEpgs. A KML file goes to the GIS import (preview and field mapping); any
    ''' other file is read as a point list (label, x, y, z per row).
    ''' </summary>
    Sub dosyaacdialog(ByVal dosyaformat As String)
        Application.UseWaitCursor = True
        Dim OFD As New OpenFileDialog
        Try
        OFD.InitialDirectory = Directory.GetCurrentDirectory
        OFD.Filter = dosyaformat
        OFD.Multiselect = True
        If (OFD.ShowDialog(Me) = DialogResult.OK) Then
            For Each Dosya As String In OFD.FileNames
                ' Each file moves the process's current directory to its folder, so the next
                ' dialog opens where the last file was.
                Directory.SetCurrentDirectory(System.IO.Path.GetDirectoryName(Dosya))
                ' Only the last three characters of the lower-cased path decide the reader, so any
                ' extension other than the KML one goes to the point-list import.
                Select Case Strings.Right(Dosya.ToLower(), 3)
                    Case UiStrings.kmlformat
                        Call (New classplanlama).ddosya_aca_gonder_kml(Dosya, KaynakEpsg, HedefEpgs)
                    Case Else
                        EntityExporter.ImportCoordinates(Dosya, KaynakEpsg, HedefEpgs)
                End Select
            Next
        End If
        Finally
            ' Finally clears the wait cursor even when an import throws. The exception still
            ' reaches the caller, because there is no Catch here.
            Application.UseWaitCursor = False
        End Try
        OFD = Nothing
    End Sub

    Sub dosyaSakladialog(ByVal dosyaformat As String)


        Application.UseWaitCursor = True

        Dim OFD As New SaveFileDialog

        Try

        OFD.Title = UiStrings.saveproject

        OFD.InitialDirectory = Directory.GetCurrentDirectory

        OFD.Filter = dosyaformat

        If (OFD.ShowDialog(Me) = DialogResult.OK) Then

            ' A SaveFileDialog yields a single name here. An extension that matches none of the
            ' cases below writes nothing.
            For Each Dosya As String In OFD.FileNames

                Directory.SetCurrentDirectory(System.IO.Path.GetDirectoryName(Dosya))

                Select Case Strings.Right(Dosya.ToString.ToLower(), 3)

                    Case UiStrings.kmlformat

                        EntityExporter.ExportSelectedPoints(Dosya, KaynakEpsg, HedefEpgs)

                    Case UiStrings.osmformat

                        EntityExporter.ExportSelection(Dosya, KaynakEpsg, HedefEpgs)

                    Case UiStrings.tmlformat

                        DocumentHost.ActiveDoc1.ExportTML(Dosya, KaynakEpsg, HedefEpgs)

                    Case UiStrings.shpformat

                        DocumentHost.ActiveDoc1.ExportSHP(Dosya, KaynakEpsg, HedefEpgs)

                    Case UiStrings.gpxformat

                        EntityExporter.ProcessBlockInsertions(Dosya, KaynakEpsg, HedefEpgs)

                End Select

            Next

        End If

        Finally
            Application.UseWaitCursor = False
        End Try

        OFD = Nothing

    End Sub

    Sub konum_sec()

        Try

            Dim utm_zone As Integer = DocumentHost.ActiveDoc1.UTMZone()

            Dim utm_geometri As Vector = DocumentHost.ActiveDoc1.proje.config.proje_matris

            Dim combo_sel As String = ComboProjection.Text

            Dim kaynak_epsg_txt As String
            Dim hedef_epsg_txt As String

            ' Geographic coordinates need no zone, so the picker is shown only for the projected
            ' choices. A picker result of 0 aborts before any code is derived.
            If combo_sel = UiStrings.geographic_coordinates Then

            Else

                Call CableTools.ShowPickerDialog()

                If CableTools.SelectedNominal = 0 Then
                    MsgBox(UiStrings.zonecalculatingerror)
                    Exit Sub
                End If

            End If

            Dim EPSG_OLC As Integer = 0

            ' Here we will be using EPSG CODES To Choose the Zones

            Select Case combo_sel
                Case UiStrings.geographic_coordinates
                    EPSG_OLC = 4326
                Case UiStrings.utm_zones
                    ' Example: with SelectedNominal 33, Int(6)/6 is 1, giving 23036.
                    EPSG_OLC = 23035 + Math.Floor(Int(CableTools.SelectedNominal - 27) / 6)
                Case UiStrings.itm
                    ' The division is floating point and the result is rounded on assignment to
                    ' Integer. Nominal 30 gives 5253 + 1 = 5254; nominal 28 gives 5253.33, stored
                    ' as 5253; nominal 29 gives 5253.67, stored as 5254. The line below uses the
                    ' same rule.
                    EPSG_OLC = 5253 + Int(CableTools.SelectedNominal - 27) / 3
                Case UiStrings.irtm
                    EPSG_OLC = 2319 + Int(CableTools.SelectedNominal - 27) / 3
            End Select

            Labelepsg.Text = EPSG_OLC

            ' The code table is loaded once, on first use, and then shared by every later call.
            If coord_ozel.epsgCodeCollection.Count = 0 Then
                coord_ozel.ReadEpgsCodes()
            End If


            TextBoxEpsgCodes.Clear()
            TextBoxEpsgCodes.ScrollBars = ScrollBars.Vertical

            If CizimalaniEpsg = Nothing Then
                MsgBox(UiStrings.missingepsgcodeimporter)
                Exit Sub
            End If

            If ButtonAcSakla.Text = UiStrings.open Then

                ' Import direction: the file's coordinates are in the chosen projection and are
                ' converted into the drawing's system.
                KaynakEpsg = EPSG_OLC
                HedefEpgs = Me.CizimalaniEpsg

                ' Or evaluates both sides, and either code being 0 shows both values with the
                ' error text.
                If HedefEpgs = Nothing Or KaynakEpsg = Nothing Then
                    MsgBox(UiStrings.fromepsgcode & KaynakEpsg &
                            Environment.NewLine & UiStrings.toepsgcode & HedefEpgs & Environment.NewLine & UiStrings.elseepgserror)
                    Exit Sub
                End If

                ' Any exception from here on is reported by the Catch. The action button is
                ' enabled only on the last line, so a failed lookup leaves it disabled.
                kaynak_epsg_txt = coord_ozel.epsgCodeCollection(KaynakEpsg)
                hedef_epsg_txt = coord_ozel.epsgCodeCollection(HedefEpgs)

            Else
                ' Export direction is the reverse: drawing coordinates are written out in the
                ' chosen projection.
                KaynakEpsg = Me.CizimalaniEpsg
                HedefEpgs = EPSG_OLC
                If HedefEpgs = Nothing Or KaynakEpsg = Nothing Then
                    MsgBox(UiStrings.fromepsgcode & KaynakEpsg &
                           Environment.NewLine & UiStrings.toepsgcode & HedefEpgs & Environment.NewLine & UiStrings.elseepgserror)
                    Exit Sub
                End If
                kaynak_epsg_txt = coord_ozel.epsgCodeCollection(KaynakEpsg)
                hedef_epsg_txt = coord_ozel.epsgCodeCollection(HedefEpgs)
            End If

            ' Each table entry holds at least two fields separated by "|": field 0 is shown as the
            ' code and field 1 as the projection text. An entry with fewer fields throws, and the
            ' Catch reports it.
            TextBoxEpsgCodes.AppendText(UiStrings.sourcecode + kaynak_epsg_txt.Split("|")(0))
            TextBoxEpsgCodes.AppendText(Environment.NewLine)
            TextBoxEpsgCodes.AppendText(UiStrings.targetcode + hedef_epsg_txt.Split("|")(0))
            TextBoxEpsgCodes.AppendText(Environment.NewLine)

            TextBoxEpsgCodes.AppendText(UiStrings.sourceproj + kaynak_epsg_txt.Split("|")(1))
            TextBoxEpsgCodes.AppendText(Environment.NewLine)
            TextBoxEpsgCodes.AppendText(UiStrings.targetproj + hedef_epsg_txt.Split("|")(1))

            TextBoxEpsgCodes.SelectionStart = 0
            TextBoxEpsgCodes.ScrollToCaret()
            TextBoxEpsgCodes.Focus()

            ' Reached only when both lookups and the display succeed, so a failure leaves the
            ' button in whatever state it had before.
            ButtonAcSakla.Enabled = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub LoadDialog(sender As Object, e As EventArgs) Handles MyBase.Load

        If ButtonAcSakla.Text = UiStrings.open Then
            ButtonAcSakla.Image = ResourceAccessor.Image060
        Else
            ButtonAcSakla.Image = ResourceAccessor.Image033
        End If

        ' For the KML-save and TML titles the projection is fixed to the first entry. Setting
        ' SelectedIndex raises SelectedIndexChanged when the index changes, which runs konum_sec
        ' right away.
        If Me.Text.Contains(UiStrings.textkmlsave) Or Me.Text.Contains(UiStrings.tmls) Then

            ComboProjection.SelectedIndex = 0

            ComboProjection.Enabled = False

        End If

    End Sub



End Class
End Namespace
