Option Compare Text

Imports ObjLib
Imports ProjectText

Namespace EnhProfil
Partial Public Class EnhTab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the profile's check report: the profile's own point check (numbered points with no
    ''' pole), then the findings the type-project checks left in each pole's Logdata, one line per
    ''' finding led by the pole number. direkIndex -1 takes every pole, another value only the pole
    ''' at that index. The findings also fill the list view the quality-control window shows.
    ''' </summary>
    Function Kontrolraporu(ByVal direkIndex As Integer) As String
        Dim profil As ENH_profil = ActiveDoc1.Dr
        _profileList = New ListView With {.View = View.Details, .FullRowSelect = True, .Dock = DockStyle.Fill}
        _profileList.Columns.Add(language.direk_no, 80)
        _profileList.Columns.Add(language.profil_sorunlari, 760)
        If profil Is Nothing Then Return TextResources.dK

        Dim rapor As String = profil.DirekSomeControl()
        For i = 0 To profil.Direkler.Count - 1
            If direkIndex > -1 AndAlso i <> direkIndex Then Continue For
            Dim direk As Direk = profil.Direkler(i)
            For Each bulgu As String In direk.Logdata
                rapor &= direk.DirekNo & " : " & bulgu & Environment.NewLine
                _profileList.Items.Add(New ListViewItem(New String() {CStr(direk.DirekNo), bulgu}))
            Next
        Next
        Return rapor
    End Function

    ''' <summary>
    ''' Writes the rows into the first sheet of a new workbook, one record per row from row 1,
    ''' moving the progress bar from 10 to 100 as the rows go in, then shows the workbook. The
    ''' automation is late-bound through the same members as the part's other workbook export.
    ''' </summary>
    Private Sub df_ds_excel(ByVal satirlar As List(Of String()), ByVal onizleme As FormOnizleme)
        Dim oExcel As Object = CreateObject(TextResources.AppProgId(), TextResources.DefaultText())
        Dim oSheet As Object = CallByName(CallByName(CallByName(oExcel, TextResources.AppBooksMember(), CallType.Get), TextResources.BooksAddMember(), CallType.Get), TextResources.BookSheetsMember(), CallType.Get)(1)
        For i As Integer = 0 To satirlar.Count - 1
            Dim satir As String() = satirlar(i)
            CallByName(CallByName(oSheet, TextResources.SheetRangeMember(), CallType.Get, CallByName(oSheet, TextResources.SheetCellsMember(), CallType.Get, i + 1, 1), CallByName(oSheet, TextResources.SheetCellsMember(), CallType.Get, i + 1, satir.Length)), TextResources.RangeSelectMember(), CallType.Method)
            ' Wrapped in Object() so the whole row goes in as one value spread over its cells.
            CallByName(CallByName(oExcel, TextResources.AppSelectionMember(), CallType.Get), TextResources.SelectionValueMember(), CallType.Let, New Object() {satir})
            onizleme.ProgressBarControl.Value = 10 + CInt(90 * (i + 1) / satirlar.Count)
        Next
        CallByName(oExcel, TextResources.VisibleMember(), CallType.Let, True)
        CallByName(oExcel, TextResources.UserControlMember(), CallType.Let, True)
    End Sub

    ''' <summary>
    ''' Places poles along the profile. Walking the ground points from the start, a pole goes on
    ''' the last point that keeps the span from the previous pole within the average span (a_ort)
    ''' of the active template; the first and the last point always get one, as end poles, the
    ''' others as standard poles. Points that already carry a pole are left as they are. A new pole
    ''' takes the active template, the length in the length box and the current layer settings.
    ''' </summary>
    Private Sub otomatik_direk_ekle()
        Dim profil As ENH_profil = ActiveDoc1.Dr
        Dim sablon As Enhsablon = ActiveDoc1.ld
        If profil Is Nothing OrElse sablon Is Nothing OrElse profil.KotPtler Is Nothing Then Exit Sub
        Dim noktalar As KotPtStructure() = profil.KotPtler
        If noktalar.Length < 2 OrElse sablon.a_ort <= 0 Then Exit Sub

        Dim secilen As New List(Of Integer) From {0}
        For i = 1 To noktalar.Length - 1
            ' The span to point i is too long, so the pole goes on the point before it.
            If noktalar(i).BastanMesafe - noktalar(secilen.Last).BastanMesafe > sablon.a_ort AndAlso i - 1 > secilen.Last Then
                secilen.Add(i - 1)
            End If
        Next
        If secilen.Last <> noktalar.Length - 1 Then secilen.Add(noktalar.Length - 1)

        Dim katman As Layers = Nothing
        Dim renk As AciColor = Nothing
        Dim cizgi As CizgiTipi = Nothing
        Dim kalinlik As LineWeight = LineWeight.ByLayer
        LayerAyarla(katman, renk, cizgi, kalinlik)
        For Each i In secilen
            Dim nokta As KotPtStructure = noktalar(i)
            If profil.Direkler.Exists(Function(d) Math.Abs(d.DirekBastanMesafe - nokta.BastanMesafe) < 0.01) Then Continue For
            Dim yer As New Vector(nokta.BastanMesafe * profil.YatayOlcek, 0, 0)
            Dim direk As New Direk(GetGlID(), yer, yer, sablon, Val(ToolStripDirekBoy.Text), ToolStripDirekBoy.Text, katman, renk, cizgi, kalinlik)
            direk.SomeNokta = nokta
            direk.DirekBastanMesafe = nokta.BastanMesafe
            direk.Direktasiyicitip = If(i = 0 OrElse i = noktalar.Length - 1, direktasimatip.enhNihayetDirek, direktasimatip.enhPStandartDirek)
            Dim zemin As Vector = direk.KotBul(direk.StartPt.X)
            If zemin.Z > -1 Then
                direk.StartPt.X = zemin.X
                direk.StartPt.Y = zemin.Y
            End If
            direk.regen()
        Next
    End Sub

End Class
End Namespace
