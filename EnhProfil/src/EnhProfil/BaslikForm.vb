' Edits a project's header details (institutions, location, company, logo, engineers, drawing
' scales) for the active drawing document. On load it fills the province list from a table of
' underscore-joined strings. It then fills the fields from the document's project-info object,
' reached by late-bound CallByName calls, or from saved user settings when that object is absent.
' Changing the province rebuilds the district list. Save writes every field into an
' ObjLib.ProjeBilgiTip, persists most of them with SaveSetting, stores the object on the document,
' refreshes the drawing and closes. Option Compare Text makes every string = and <> test in this
' file case-insensitive.
Option Compare Text

Imports System.IO
Imports ProjectText

Namespace EnhProfil
Public Class BaslikForm
    ''' <summary>
    ''' Each entry is split on "_" in two places: the first part becomes a province item and the
    ''' remaining parts are its districts. For example, an entry "A_B_C" gives province "A" with
    ''' districts "B" and "C". The array order is the order of ProvinceCombo items.
    ''' </summary>
    Dim tipbaglantilarisi() As String = { _
    TextResources.BA(), _
    TextResources.Ba(), _
    TextResources.BB(), _
    TextResources.Bb(), _
    TextResources.BC(), _
    TextResources.Bc(), _
    TextResources.BD(), _
    TextResources.Bd(), _
    TextResources.BE(), _
    TextResources.Be(), _
    TextResources.BF(), _
    TextResources.Bf(), _
    TextResources.BG(), _
    TextResources.Bg(), _
    TextResources.BH(), _
    TextResources.Bh(), _
    TextResources.BI(), _
    TextResources.Bi(), _
    TextResources.BJ(), _
    TextResources.Bj(), _
    TextResources.BK(), _
    TextResources.Bk(), _
    TextResources.BL(), _
    TextResources.Bl(), _
    TextResources.BM(), _
    TextResources.Bm(), _
    TextResources.BN(), _
    TextResources.Bn(), _
    TextResources.BO(), _
    TextResources.Bo(), _
    TextResources.BP(), _
    TextResources.Bp(), _
    TextResources.BQ(), _
    TextResources.Bq(), _
    TextResources.BR(), _
    TextResources.Br(), _
    TextResources.BS(), _
    TextResources.Bs(), _
    TextResources.BT(), _
    TextResources.Bt(), _
    TextResources.BU(), _
    TextResources.Bu(), _
    TextResources.BV(), _
    TextResources.Bv(), _
    TextResources.BW(), _
    TextResources.Bw(), _
    TextResources.BX(), _
    TextResources.Bx(), _
    TextResources.BY(), _
    TextResources.By(), _
    TextResources.BZ(), _
    TextResources.Bz(), _
    TextResources.bA(), _
    TextResources.ba(), _
    TextResources.bB(), _
    TextResources.bb(), _
    TextResources.bC(), _
    TextResources.bc(), _
    TextResources.bD(), _
    TextResources.bd(), _
    TextResources.bE(), _
    TextResources.be(), _
    TextResources.bF(), _
    TextResources.bf(), _
    TextResources.bG(), _
    TextResources.bg(), _
    TextResources.bH(), _
    TextResources.bh(), _
    TextResources.bI(), _
    TextResources.bi(), _
    TextResources.bJ(), _
    TextResources.bj(), _
    TextResources.bK(), _
    TextResources.bk(), _
    TextResources.bL(), _
    TextResources.bl(), _
    TextResources.bM(), _
    TextResources.bm(), _
    TextResources.bN(), _
    TextResources.bn(), _
    TextResources.bO()}
    ''' <summary>
    ''' Gate for ProvinceCombo_SelectedIndexChanged: while False, the handler does nothing, so
    ''' adding province items during load does not touch the district list.
    ''' </summary>
    Dim iliguncelleniyor As Boolean

    ''' <summary>
    ''' Fills the province list first. It then loads values from the document's info object if one
    ''' exists, or from saved settings if it does not, and finally restricts the project-type list
    ''' when the main form asks for it. Nothing is loaded when the document-level property checked
    ''' below is Nothing.
    ''' </summary>
    Private Sub BaslikForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iliguncelleniyor = False
        ' Only the province part of each entry is added here; districts are added later by the
        ' selection handler.
        For s = 0 To tipbaglantilarisi.Count - 1
            Dim tmp() As String
            tmp = tipbaglantilarisi(s).Split(CChar("_"))
            ProvinceCombo.Items.Add(tmp(0))
        Next
        ' The gate is opened before index 0 is chosen, so that selection fires the handler and
        ' fills DistrictCombo with the first province's districts.
        iliguncelleniyor = True
        ProvinceCombo.SelectedIndex = 0
        ''kurum
        If CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get) Is Nothing = False Then
            ' The Else branch further down belongs to the inner test. Settings are used only when
            ' this document property exists but its info object, or that object's first field, is
            ' Nothing.
            If CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get) Is Nothing = False Then
                If CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.DS(), CallType.Get) Is Nothing = False AndAlso CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.DS(), CallType.Get), TextResources.Ds(), CallType.Get) Is Nothing = False Then
                    'kurum bilgileri yazdir
                    Dim projeKurumbilgi = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.DS(), CallType.Get)
                    ' The same resource strings serve as property names on the info object here
                    ' and as setting keys in the fallback branch and in SaveButton_Click. Changing
                    ' one of them affects every path.
                    ProjectTypeCombo.Text = CStr(CallByName(projeKurumbilgi, TextResources.Ds(), CallType.Get))
                    RegionTemplateCombo.Text = CStr(CallByName(projeKurumbilgi, TextResources.DT(), CallType.Get))
                    ' Val turns non-numeric text into 0, so a missing or unreadable stored value
                    ' selects the first insulator item.
                    InsulatorMaterialCombo.SelectedIndex = CInt(Val(CallByName(projeKurumbilgi, TextResources.Dt(), CallType.Get)))
                    ApproverInstitutionCombo.Text = CStr(CallByName(projeKurumbilgi, TextResources.DU(), CallType.Get))
                    ApproverUnitTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.Du(), CallType.Get))
                    ControlInstitutionCombo.Text = CStr(CallByName(projeKurumbilgi, TextResources.DV(), CallType.Get))
                    ControlUnitTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.Dv(), CallType.Get))
                    ProjectNameTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.DW(), CallType.Get))
                    NoteTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.Dw(), CallType.Get))
                    ' Province is set before district, so if this text change selects an item and
                    ' fires the handler, the district list is rebuilt before the stored district
                    ' is written.
                    ProvinceCombo.Text = CStr(CallByName(projeKurumbilgi, TextResources.DX(), CallType.Get))
                    DistrictCombo.Text = CStr(CallByName(projeKurumbilgi, TextResources.Dx(), CallType.Get))
                    NeighborhoodTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.DY(), CallType.Get))
                    CompanyTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.Dy(), CallType.Get))
                    CompanyAddressTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.DZ(), CallType.Get))
                    CompanyContactTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.Dz(), CallType.Get))
                    CompanyTaxNoTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.dA(), CallType.Get))
                    CompanyTaxOfficeTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.da(), CallType.Get))
                    'logo
                    LogoPictureBox.Tag = CallByName(projeKurumbilgi, TextResources.dB(), CallType.Get)
                    ' The bare file name is tried first, resolved against the current directory.
                    ' The full stored path is used only when no such file exists there. If neither
                    ' exists, the picture stays empty but Tag still holds the path.
                    Dim logoname As String = Path.GetFileName(CStr(CallByName(projeKurumbilgi, TextResources.dB(), CallType.Get)))
                    If File.Exists(logoname) Then
                        LogoPictureBox.Image = Bitmap.FromFile(logoname)
                    ElseIf File.Exists(CStr(CallByName(projeKurumbilgi, TextResources.dB(), CallType.Get))) Then
                        LogoPictureBox.Image = Bitmap.FromFile(CStr(CallByName(projeKurumbilgi, TextResources.dB(), CallType.Get)))
                    End If
                    ProjectNoTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.db(), CallType.Get))
                    YearTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.dC(), CallType.Get))
                    DesignerNameTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.dc(), CallType.Get))
                    DesignerTitleTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.dD(), CallType.Get))
                    DesignerRoomNoTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.dd(), CallType.Get))
                    DesignerChamberNoTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.dE(), CallType.Get))
                    ElectricalEngineerNameTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.de(), CallType.Get))
                    ElectricalEngineerTitleTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.dF(), CallType.Get))
                    ElectricalEngineerRoomNoTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.df(), CallType.Get))
                    ElectricalEngineerChamberNoTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.dG(), CallType.Get))
                    MapEngineerNameTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.dg(), CallType.Get))
                    MapEngineerTitleTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.dH(), CallType.Get))
                    MapEngineerRoomNoTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.dh(), CallType.Get))
                    MapEngineerChamberNoTextBox.Text = CStr(CallByName(projeKurumbilgi, TextResources.dI(), CallType.Get))

                    ' The stored scale factor v is shown as the prefix di followed by 1/v*1000.
                    ' For example, a stored 0.5 shows as prefix & "2000", and the parse in
                    ' SaveButton_Click turns "2000" back into 0.5.
                    HorizontalScaleCombo.Text = CStr(TextResources.di() & 1 / CallByName(projeKurumbilgi, TextResources.dJ(), CallType.Get) * 1000)

                    VerticalScaleCombo.Text = CStr(TextResources.di() & 1 / CallByName(projeKurumbilgi, TextResources.dj(), CallType.Get) * 1000)
                    ' A scale text equal to the resource dK is replaced by the default ([Do] for
                    ' horizontal, DL for vertical).
                    If HorizontalScaleCombo.Text = TextResources.dK() Then
                        HorizontalScaleCombo.Text = TextResources.[Do]()
                    End If
                    If VerticalScaleCombo.Text = TextResources.dK() Then
                        VerticalScaleCombo.Text = TextResources.DL()
                    End If
                    ' A stored value equal to dK leaves the checkbox cleared. Any other value goes
                    ' through CBool, so it must be convertible to Boolean.
                    If CallByName(projeKurumbilgi, TextResources.dk(), CallType.Get) = TextResources.dK() Then
                        GalvanizedSteelCheckBox.Checked = False
                    Else
                        GalvanizedSteelCheckBox.Checked = CBool(CallByName(projeKurumbilgi, TextResources.dk(), CallType.Get))
                    End If
                    projeKurumbilgi = Nothing
                Else
                    ' Fallback when the document has no info object. Each field comes from the
                    ' application/section pair dL/dl, with dK as the default. Project name, note,
                    ' insulator index, project number, year and the scales are never written to
                    ' settings, so they are not restored here.
                    ProjectTypeCombo.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.Ds(), TextResources.dK())
                    RegionTemplateCombo.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.DT(), TextResources.dK())
                    ApproverInstitutionCombo.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.DU(), TextResources.dK())
                    ApproverUnitTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.Du(), TextResources.dK())
                    ControlInstitutionCombo.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.DV(), TextResources.dK())
                    ControlUnitTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.Dv(), TextResources.dK())
                    ProvinceCombo.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.DX(), TextResources.dK())
                    DistrictCombo.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.Dx(), TextResources.dK())
                    NeighborhoodTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.DY(), TextResources.dK())
                    CompanyTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.Dy(), TextResources.dK())
                    CompanyAddressTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.DZ(), TextResources.dK())
                    CompanyContactTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.Dz(), TextResources.dK())
                    CompanyTaxNoTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.dA(), TextResources.dK())
                    CompanyTaxOfficeTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.da(), TextResources.dK())
                    'logo
                    Dim logoyol As String = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.dB(), TextResources.dK())
                    If logoyol <> TextResources.dK() Then
                        If File.Exists(logoyol) Then
                            Dim bm As New Bitmap(logoyol)
                            If IsNothing(LogoPictureBox.Image) = False Then
                                LogoPictureBox.Image.Dispose()
                            End If
                            LogoPictureBox.Image = bm
                            LogoPictureBox.Tag = logoyol
                        End If
                    End If

                    DesignerNameTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.dc(), TextResources.dK())
                    DesignerTitleTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.dD(), TextResources.dK())
                    DesignerRoomNoTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.dd(), TextResources.dK())
                    DesignerChamberNoTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.dE(), TextResources.dK())
                    ElectricalEngineerNameTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.de(), TextResources.dK())
                    ElectricalEngineerTitleTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.dF(), TextResources.dK())
                    ElectricalEngineerRoomNoTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.df(), TextResources.dK())
                    ElectricalEngineerChamberNoTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.dG(), TextResources.dK())
                    MapEngineerNameTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.dg(), TextResources.dK())
                    MapEngineerTitleTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.dH(), TextResources.dK())
                    MapEngineerRoomNoTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.dh(), TextResources.dK())
                    MapEngineerChamberNoTextBox.Text = GetSetting(TextResources.dL(), TextResources.dl(), TextResources.dI(), TextResources.dK())


                    ' The scale combos are not assigned in this branch, so these tests only swap a
                    ' designer value equal to dK for the defaults.
                    If HorizontalScaleCombo.Text = TextResources.dK() Then
                        HorizontalScaleCombo.Text = TextResources.[Do]()
                    End If
                    If VerticalScaleCombo.Text = TextResources.dK() Then
                        VerticalScaleCombo.Text = TextResources.DL()
                    End If


                End If

            End If

            ' This runs whenever the main-form property exists, whichever load branch was taken.
            ' When the flag is True, the project-type choices shrink to the single item Da.
            If CBool(CallByName(AppSession.ActiveMainform1, TextResources.dM(), CallType.Get)) = True Then
                ProjectTypeCombo.Items.Clear()
                ProjectTypeCombo.Items.Add(TextResources.Da())
            End If
        End If

    End Sub



    ''' <summary>
    ''' Finds the entry whose province part equals the selected text, case-insensitively, and
    ''' replaces the district list with that entry's remaining parts. The loop does not stop on a
    ''' match, so with duplicate provinces the last matching entry wins. With no match, the old
    ''' districts stay. Index 0 is then selected, which expects the list to hold at least one item.
    ''' </summary>
    Private Sub ProvinceCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProvinceCombo.SelectedIndexChanged
        Dim tmp() As String

        If iliguncelleniyor = True Then
            For s = 0 To tipbaglantilarisi.Count - 1
                tmp = tipbaglantilarisi(s).Split(CChar("_"))
                If tmp(0) = ProvinceCombo.Text Then
                    DistrictCombo.Items.Clear()
                    For p = 1 To tmp.Count - 1
                        DistrictCombo.Items.Add(tmp(p))
                    Next
                End If
            Next
            DistrictCombo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Refuses to close while the main form's dm object is Nothing, showing message dN instead.
    ''' Otherwise it closes without writing anything to the document or to settings.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Dim mcsekil = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.DS(), CallType.Get)
        Dim m As ObjLib.ProjeBilgiTip
        If mcsekil Is Nothing Then m = New ObjLib.ProjeBilgiTip Else m = mcsekil
        If CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.dm(), CallType.Get) Is Nothing = True Then
            MsgBox(TextResources.dN())
            Return
        End If
        Close()
    End Sub

    ''' <summary>
    ''' Applies the form to the document. It stops with message dN when the main form's dm object is
    ''' Nothing; that guard also keeps the four dm reads below from running on Nothing. If the
    ''' document already has an info object, that object is filled; otherwise a new ProjeBilgiTip is
    ''' filled.
    ''' </summary>
    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click

        Dim mcsekil = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.DS(), CallType.Get)
        Dim m As ObjLib.ProjeBilgiTip
        If mcsekil Is Nothing Then m = New ObjLib.ProjeBilgiTip Else m = mcsekil
        If CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.dm(), CallType.Get) Is Nothing = True Then
            MsgBox(TextResources.dN())
            Return
        End If
        ''kurum
        m.TipProjeAdi = ProjectTypeCombo.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.Ds(), ProjectTypeCombo.Text)
        m.bolge = RegionTemplateCombo.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.DT(), RegionTemplateCombo.Text)
        m.Gerilimindex = InsulatorMaterialCombo.SelectedIndex
        ' These values are copied from the main form's dm object rather than from this form's
        ' controls. ToString requires each property to return a non-Nothing value.
        m.projeiletkenstr = CallByName(CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.dm(), CallType.Get), TextResources.dn(), CallType.Get).ToString()
        m.projeizolatorstr = CallByName(CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.dm(), CallType.Get), TextResources.[dO](), CallType.Get).ToString()
        m.projeGerilimstr = CallByName(CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.dm(), CallType.Get), TextResources.[do](), CallType.Get).ToString()
        m.devresay = CallByName(CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.dm(), CallType.Get), TextResources.dP(), CallType.Get).ToString()
        m.projeGerilimstr = TextResources.dp()
        m.OnaylayanKurum = ApproverInstitutionCombo.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.DU(), ApproverInstitutionCombo.Text)
        m.OnaylayanKurumBirim = ApproverUnitTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.Du(), ApproverUnitTextBox.Text)
        m.KontrolKurum = ControlInstitutionCombo.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.DV(), ControlInstitutionCombo.Text)
        m.KontrolKurumBirim = ControlUnitTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.Dv(), ControlUnitTextBox.Text)
        ' Project name and note go only into the info object, with no SaveSetting, matching the
        ' fallback load, which does not read them.
        m.ProjeAdi = ProjectNameTextBox.Text
        m.aciklama = NoteTextBox.Text
        m.ili = ProvinceCombo.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.DX(), ProvinceCombo.Text)
        m.ilcesi = DistrictCombo.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.Dx(), DistrictCombo.Text)
        m.mahalle = NeighborhoodTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.DY(), NeighborhoodTextBox.Text)
        m.firmaAdi = CompanyTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.Dy(), CompanyTextBox.Text)
        m.firmaAdresi = CompanyAddressTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.DZ(), CompanyAddressTextBox.Text)
        m.firmailetisim = CompanyContactTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.Dz(), CompanyContactTextBox.Text)
        m.firmaVergiNo = CompanyTaxNoTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.dA(), CompanyTaxNoTextBox.Text)
        m.firmaVergiDairesi = CompanyTaxOfficeTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.da(), CompanyTaxOfficeTextBox.Text)
        ' Tag is Nothing until a logo has been loaded. In that case the setting is left as it was,
        ' so the previously saved logo path survives.
        m.ProjeLogo = LogoPictureBox.Tag
        If IsNothing(LogoPictureBox.Tag) = False Then
            SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.dB(), LogoPictureBox.Tag)
        End If
        'cizen
        m.ProjeNo = ProjectNoTextBox.Text
        m.ProjeTarih = YearTextBox.Text
        m.CizenAdi = DesignerNameTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.dc(), DesignerNameTextBox.Text)
        m.CizenUnvani = DesignerTitleTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.dD(), DesignerTitleTextBox.Text)
        m.CizenOdaNo = DesignerRoomNoTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.dd(), DesignerRoomNoTextBox.Text)
        m.CizenSMMNo = DesignerChamberNoTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.dE(), DesignerChamberNoTextBox.Text)
        m.ElkMuhAdi = ElectricalEngineerNameTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.de(), ElectricalEngineerNameTextBox.Text)
        m.ElkMuhUnvani = ElectricalEngineerTitleTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.dF(), ElectricalEngineerTitleTextBox.Text)
        m.ElkMuhOdaNo = ElectricalEngineerRoomNoTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.df(), ElectricalEngineerRoomNoTextBox.Text)
        m.ElkMuhSMMNo = ElectricalEngineerChamberNoTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.dG(), ElectricalEngineerChamberNoTextBox.Text)
        m.HarMuhAdi = MapEngineerNameTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.dg(), MapEngineerNameTextBox.Text)
        m.HarMuhUnvani = MapEngineerTitleTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.dH(), MapEngineerTitleTextBox.Text)
        m.HarMuhOdaNo = MapEngineerRoomNoTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.dh(), MapEngineerRoomNoTextBox.Text)
        m.HarMuhSMMNo = MapEngineerChamberNoTextBox.Text
        SaveSetting(TextResources.dL(), TextResources.dl(), TextResources.dI(), MapEngineerChamberNoTextBox.Text)
        Dim txx() As String
        ' The scale text must contain the dQ separator, because element 1 of the split is read
        ' unconditionally. The value after it gives 1/n*1000; for example, "2000" gives 0.5. A
        ' part equal to dq stores exactly 1.
        txx = Split(HorizontalScaleCombo.Text, TextResources.dQ(), , CompareMethod.Text)
        If txx(1) = TextResources.dq() Then
            m.yatayolcek = 1
        Else
            m.yatayolcek = (CType(1, Double) / Val(txx(1))) * 1000
        End If
        ' The same parse as the horizontal scale, for the vertical factor.
        txx = Split(VerticalScaleCombo.Text, TextResources.dQ(), , CompareMethod.Text)
        If txx(1) = TextResources.dq() Then
            m.dikeyolcek = 1
        Else
            m.dikeyolcek = (CType(1, Double) / Val(txx(1))) * 1000
        End If
        ' Stores the checkbox state as the direct-type value.
        m.projeDirekTipstr = GalvanizedSteelCheckBox.Checked


        ' The filled object is assigned back to the document before the global voltage, the
        ' drawer's scale strings, the profile map and the document calls that follow are updated.
        CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.DS(), CallType.Let, m)
        ' The voltage is set to the fixed 33000 value, whatever is chosen on the form.
        EnhProfil.gerilim = ObjLib.gerilimtip._33000
        ' The drawer receives the raw combo texts, not the numeric factors computed above.
        Drafting.ProfileDrawer.ApplyRateStrings(HorizontalScaleCombo.Text, VerticalScaleCombo.Text)
        Drafting.ProfileDrawer.RebuildProfileMap()
        CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.dR(), CallType.Method)
        CallByName(AppSession.ActiveDoc1, TextResources.dr(), CallType.Method, TextResources.dS())
        CallByName(AppSession.ActiveDoc1, TextResources.ds(), CallType.Method, False)
        CallByName(AppSession.ActiveDoc1, TextResources.dT(), CallType.Method)
        CallByName(AppSession.ActiveDoc1, TextResources.dt(), CallType.Method)

        Close()
    End Sub

    ''' <summary>
    ''' Lets the user pick a logo image. Cancel leaves everything as it was. The old image is
    ''' disposed only after the new Bitmap has loaded, so a file that cannot be read as an image
    ''' shows message du and keeps the current logo and Tag. The Using block disposes the dialog on
    ''' every path.
    ''' </summary>
    Private Sub BrowseLogoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseLogoButton.Click
        Using dialog As New OpenFileDialog()
        dialog.Filter = TextResources.dU()
        If dialog.ShowDialog() = DialogResult.Cancel Then
            Return
        End If
        Try
            Dim bm As New Bitmap(dialog.FileName)
            If IsNothing(LogoPictureBox.Image) = False Then
                LogoPictureBox.Image.Dispose()
            End If
            LogoPictureBox.Image = bm
            LogoPictureBox.Tag = dialog.FileName
        Catch ex As Exception
            MsgBox(TextResources.du())
        End Try
        End Using
    End Sub

    ''' <summary>
    ''' Rebuilds the region-template list for the chosen project type through
    ''' ProfileDrawer.ApplyCommand. It selects the first template whose text contains a main-form
    ''' value followed by dW. The galvanized-steel option is shown only for project types containing
    ''' dw. Finally the vertical scale is reset from EnhProfil.DikeyOlcek.
    ''' </summary>
    Private Sub ProjectTypeCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProjectTypeCombo.SelectedIndexChanged
        RegionTemplateCombo.Items.Clear()
        Drafting.ProfileDrawer.ApplyCommand(ProjectTypeCombo.Text, RegionTemplateCombo)
        ' Only the first matching template is selected. With no match, the selection is left to
        ' whatever ApplyCommand set.
        For Each dictt As String In RegionTemplateCombo.Items
            If dictt.Contains(CStr(CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.dv(), CallType.Get) & TextResources.dW())) Then
                RegionTemplateCombo.SelectedItem = dictt
                Exit For
            End If
        Next
        GalvanizedSteelCheckBox.Visible = False
        If ProjectTypeCombo.Text.Contains(TextResources.dw()) Then
            GalvanizedSteelCheckBox.Visible = True
            GalvanizedSteelCheckBox.Enabled = True
        End If
        ' Unlike the load path, no *1000 factor is applied here. For example, DikeyOlcek 0.002
        ' shows as prefix & "500".
        VerticalScaleCombo.Text = TextResources.di() & CStr(1 / EnhProfil.DikeyOlcek)


    End Sub
End Class
End Namespace
