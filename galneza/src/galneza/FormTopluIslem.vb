' Provides a bulk-edit dialog over the entities of the active drawing, built around chained combo
' boxes and two action buttons. Choosing a category in ComboDirekIletken refills ComboGenel and
' ComboAranan. Their handlers then refill ComboCinsi, ComboEskiDeger and ComboYeniDeger, and the
' ComboYeniDeger handler fills ComboArmaturGucu, so one selection cascades down the form. Button1
' walks the entities of visible, unfrozen, unlocked layers, optionally only the selected ones, and
' rewrites module-list attributes on planned pole blocks before one regeneration pass. Button2
' copies the text of the first selected text entity into ComboEskiDeger. The private fields carry
' selections between handlers: eskiDegerSelected must be written before ComboGenel changes, and
' objectType is set only through ArananOzellik.
Imports ObjLib

Namespace galneza
Public Class FormTopluIslem
    ''' <summary>
    ''' InitializeComponent must run before any handler, because every handler reads and refills
    ''' designer controls that do not exist until it creates them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Chooses how Button1 builds its new value: Int32 takes ComboYeniDeger.SelectedIndex and
    ''' String takes an empty string. It is assigned only by the ArananOzellik setter, so until that
    ''' setter receives a matching value it stays Nothing, neither Button1 case matches, and the new
    ''' value remains a bare Object.
    ''' </summary>
    Private objectType As Type
    ''' <summary>
    ''' Copy of ComboDirekIletken.SelectedIndex. ComboGenel_SelectedIndexChanged reads it to pick
    ''' the ComboCinsi list, so it is written at the top of ComboDirekIletken_SelectedIndexChanged,
    ''' before that handler sets ComboGenel.SelectedIndex.
    ''' </summary>
    Private eskiDegerSelected As Integer = 0
    ''' <summary>
    ''' Holds 0 when ComboGenel shows its first item. Otherwise it holds the integer parsed from the
    ''' ComboGenel text before its first '-'.
    ''' </summary>
    Private cinsSelected As Integer = 0
    ''' <summary>
    ''' Holds -1 when ComboTesis shows its first item. Otherwise it holds the integer parsed from
    ''' the ComboTesis text before its first '-'.
    ''' </summary>
    Private tesisSelected As Integer = -1
    ''' <summary>
    ''' The setter configures the form for the property being searched. The getter ignores all state
    ''' and returns CStr(0), which is the string "0".
    ''' </summary>
    Public Property ArananOzellik() As String
        Set(ByVal Value As String)

            ' The value is matched against resource strings. A value that matches neither case
            ' leaves the combos, ComboAranan's Enabled state and objectType as they were.
            Select Case Value
                Case My.Resources.blocklib_AG_SEBEKE_TRAFOSU_GRUBU_PREDICTIVE
                    Me.ComboAranan.Items.Clear()
                    Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_TUMUNDE_PREDICTIVE)
                    Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_AG_A_PREDICTIVE)
                    Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_AG_B_PREDICTIVE)
                    Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_AG_C_PREDICTIVE)
                    Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_AG_D_PREDICTIVE)
                    Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_OG_A_PREDICTIVE)
                    Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_OG_B_PREDICTIVE)
                    Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_OG_C_PREDICTIVE)
                    ' Disabling ComboAranan fixes the search target at the eight-item list just
                    ' loaded, so the user cannot switch it while the matching ComboYeniDeger list
                    ' is in use.
                    Me.ComboAranan.Enabled = False
                    ' With Int32, Button1 takes ComboYeniDeger.SelectedIndex as the new value.
                    Me.objectType = GetType(Int32)
                    ' ComboYeniDeger gets the same eight items in the same order as ComboAranan.
                    ' Because Button1 uses the selected index as the Int32 value, the first item
                    ' maps to 0 and the last to 7.
                    Me.ComboYeniDeger.Items.Clear()
                    Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_TUMUNDE_PREDICTIVE)
                    Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_AG_A_PREDICTIVE)
                    Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_AG_B_PREDICTIVE)
                    Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_AG_C_PREDICTIVE)
                    Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_AG_D_PREDICTIVE)
                    Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_OG_A_PREDICTIVE)
                    Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_OG_B_PREDICTIVE)
                    Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_OG_C_PREDICTIVE)
                    ' Items.Clear resets the selection, so setting index 0 raises
                    ' ComboYeniDeger_SelectedIndexChanged. That handler empties ComboArmaturGucu,
                    ' because the first item matches none of its cases.
                    Me.ComboYeniDeger.SelectedIndex = 0
                Case My.Resources.blocklib_HAVAI_HATLAR_PREDICTIVE
                    ' Re-enables ComboAranan, which the other case may have disabled.
                    ' ComboYeniDeger is left as it is, and Button1 will build its value as an
                    ' empty string.
                    Me.ComboAranan.Enabled = True
                    Me.objectType = GetType(String)
            End Select
        End Set
        Get
            Return CStr(0)
        End Get
    End Property
    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click

        Close()
    End Sub
    ''' <summary>
    ''' Builds a layer name in two halves joined by My.Settings.DiyalogAyiraci. The left half is a
    ''' group prefix chosen from genel0, followed by the status text tesisstr0. The right half is a
    ''' sub-name, usually followed by tesisstr2. Example: Tesise_Eklenen with the GENEL group and
    ''' direction MUTLAK gives GENEL_ONEK + ILAVE + separator + MEVCUT_ALT + TESIS. The method reads
    ''' no form state, so it depends only on its three arguments.
    ''' </summary>
    Public Function yeniLayer_block_adi(ByVal genel0 As String, ByVal TesisDurumu0 As HesaplaTipi, ByVal DIREKCINSI0 As String) As String
        Dim tesisstr0 As String = ""
        Dim tesisstr2 As String = ""
        Dim cinsstr0 As String = ""
        Dim onekstr0 As String

        ' TumTipler maps exactly like Mevcut. Only Tesise_Eklenen, Mevcutlarla_Cakisanlar,
        ' Mevcutlari_Tesis_Caktiranlar and Tesisten_Cikarilanlar give the two halves different
        ' status texts, each with TESIS on the right. A status with no case leaves both status
        ' texts empty.
        Select Case TesisDurumu0
            Case HesaplaTipi.TumTipler
                tesisstr0 = My.Resources.DORVALIX_LIB_MEVCUT_PREDICTIVE
                tesisstr2 = My.Resources.DORVALIX_LIB_MEVCUT_PREDICTIVE
            Case HesaplaTipi.Mevcut
                tesisstr0 = My.Resources.DORVALIX_LIB_MEVCUT_PREDICTIVE
                tesisstr2 = My.Resources.DORVALIX_LIB_MEVCUT_PREDICTIVE
            Case HesaplaTipi.Planlanan
                tesisstr0 = My.Resources.DORVALIX_LIB_PLAN_PREDICTIVE
                tesisstr2 = My.Resources.DORVALIX_LIB_PLAN_PREDICTIVE
            Case HesaplaTipi.Tesise_Eklenen
                tesisstr0 = My.Resources.DORVALIX_LIB_ILAVE_PREDICTIVE
                tesisstr2 = My.Resources.DORVALIX_LIB_TESIS_PREDICTIVE
            Case HesaplaTipi.Tesis
                tesisstr0 = My.Resources.DORVALIX_LIB_TESIS_PREDICTIVE
                tesisstr2 = My.Resources.DORVALIX_LIB_TESIS_PREDICTIVE
            Case HesaplaTipi.Mevcutlarla_Cakisanlar
                tesisstr0 = My.Resources.DORVALIX_LIB_KONTROL_PREDICTIVE
                tesisstr2 = My.Resources.DORVALIX_LIB_TESIS_PREDICTIVE
            Case HesaplaTipi.Mevcutlari_Tesis_Caktiranlar
                tesisstr0 = My.Resources.DORVALIX_LIB_IPTAL_PREDICTIVE
                tesisstr2 = My.Resources.DORVALIX_LIB_TESIS_PREDICTIVE
            Case HesaplaTipi.Tesisten_Cikarilanlar
                tesisstr0 = My.Resources.DORVALIX_LIB_SOKULEN_PREDICTIVE
                tesisstr2 = My.Resources.DORVALIX_LIB_TESIS_PREDICTIVE
        End Select

        ' Starts the prefix empty, so a genel0 matching no case yields just the status text, the
        ' separator and an empty right half.
        onekstr0 = ""

        ' For the GENEL, OZEL and DIREK groups, a direction of MUTLAK or T selects the MEVCUT_ALT
        ' sub-name and any other direction selects PLAN_ALT. DIREKTIPLERI always uses MEVCUT_ALT
        ' and ignores DIREKCINSI0.
        Select Case genel0
            Case My.Resources.DORVALIX_LIB_GENEL_GRUP_PREDICTIVE
                onekstr0 = My.Resources.DORVALIX_LIB_GENEL_ONEK_PREDICTIVE
                Select Case DIREKCINSI0
                    Case My.Resources.DORVALIX_LIB_MUTLAK_PREDICTIVE, My.Resources.DORVALIX_LIB_T_PREDICTIVE
                        cinsstr0 = My.Resources.DORVALIX_LIB_MEVCUT_ALT_PREDICTIVE + tesisstr2
                    Case Else
                        cinsstr0 = My.Resources.DORVALIX_LIB_PLAN_ALT_PREDICTIVE + tesisstr2
                End Select
            Case My.Resources.DORVALIX_LIB_OZEL_GRUP_PREDICTIVE
                onekstr0 = My.Resources.DORVALIX_LIB_OZEL_KAPSAM_PREDICTIVE
                Select Case DIREKCINSI0
                    Case My.Resources.DORVALIX_LIB_MUTLAK_PREDICTIVE, My.Resources.DORVALIX_LIB_T_PREDICTIVE
                        cinsstr0 = My.Resources.DORVALIX_LIB_MEVCUT_ALT_PREDICTIVE + tesisstr2
                    Case Else
                        cinsstr0 = My.Resources.DORVALIX_LIB_PLAN_ALT_PREDICTIVE + tesisstr2
                End Select
            Case My.Resources.DORVALIX_LIB_DIREKTIPLERI_PREDICTIVE
                onekstr0 = My.Resources.DORVALIX_LIB_DIREKTIPLERI_ONEK_PREDICTIVE
                cinsstr0 = My.Resources.DORVALIX_LIB_MEVCUT_ALT_PREDICTIVE + tesisstr2
            Case My.Resources.DORVALIX_LIB_DIREK_GRUBU_PREDICTIVE
                onekstr0 = My.Resources.DORVALIX_LIB_DIREK_ONEK_PREDICTIVE
                Select Case DIREKCINSI0
                    Case My.Resources.DORVALIX_LIB_MUTLAK_PREDICTIVE, My.Resources.DORVALIX_LIB_T_PREDICTIVE
                        cinsstr0 = My.Resources.DORVALIX_LIB_MEVCUT_ALT_PREDICTIVE + tesisstr2
                    Case Else
                        cinsstr0 = My.Resources.DORVALIX_LIB_PLAN_ALT_PREDICTIVE + tesisstr2
                End Select
            ' KATLI_DIREK and DIREK_ATTACH use their own group text both as the prefix and as the
            ' start of the right half.
            Case My.Resources.DORVALIX_LIB_KATLI_DIREK_PREDICTIVE
                onekstr0 = My.Resources.DORVALIX_LIB_KATLI_DIREK_PREDICTIVE
                cinsstr0 = My.Resources.DORVALIX_LIB_KATLI_DIREK_PREDICTIVE + tesisstr2
            Case My.Resources.DORVALIX_LIB_DIREK_ATTACH_PREDICTIVE
                onekstr0 = My.Resources.DORVALIX_LIB_DIREK_ATTACH_PREDICTIVE
                cinsstr0 = My.Resources.DORVALIX_LIB_DIREK_ATTACH_PREDICTIVE + tesisstr2
            ' This is the only matched group whose right half does not end with tesisstr2, so its
            ' name carries a status only on the left.
            Case My.Resources.DORVALIX_LIB_SOKME_HATTI_PREDICTIVE
                onekstr0 = My.Resources.DORVALIX_LIB_PLANLANAN_PREDICTIVE
                cinsstr0 = My.Resources.DORVALIX_LIB_SOKME_HATTI_PREDICTIVE
            ' The last four groups share the MEVCUT_KATMAN prefix and differ only in the right
            ' half, which is their group text followed by tesisstr2.
            Case My.Resources.DORVALIX_LIB_NH_SIGORTA_PREDICTIVE
                onekstr0 = My.Resources.DORVALIX_LIB_MEVCUT_KATMAN_PREDICTIVE
                cinsstr0 = My.Resources.DORVALIX_LIB_NH_SIGORTA_PREDICTIVE + tesisstr2
            Case My.Resources.DORVALIX_LIB_IZCI_GRUBU_PREDICTIVE
                onekstr0 = My.Resources.DORVALIX_LIB_MEVCUT_KATMAN_PREDICTIVE
                cinsstr0 = My.Resources.DORVALIX_LIB_IZCI_GRUBU_PREDICTIVE + tesisstr2
            Case My.Resources.DORVALIX_LIB_AK_SEBEKE_PREDICTIVE
                onekstr0 = My.Resources.DORVALIX_LIB_MEVCUT_KATMAN_PREDICTIVE
                cinsstr0 = My.Resources.DORVALIX_LIB_AK_SEBEKE_PREDICTIVE + tesisstr2
            Case My.Resources.DORVALIX_LIB_KISA_DEVRE_PREDICTIVE
                onekstr0 = My.Resources.DORVALIX_LIB_MEVCUT_KATMAN_PREDICTIVE
                cinsstr0 = My.Resources.DORVALIX_LIB_KISA_DEVRE_PREDICTIVE + tesisstr2
        End Select

        ' The status text is appended after the group prefix is chosen, so it always sits directly
        ' before the separator.
        onekstr0 += tesisstr0
        Return onekstr0 + My.Settings.DiyalogAyiraci + cinsstr0

    End Function
    '***************************************************************
    'ismini aktif etme işlemini ve gerekli ayarları yapar
    '***************************************************************
    Public Function AktifLayerYap(ByVal layername) As Layers

        ' Makes the named layer active only when it exists and returns it. Otherwise it returns
        ' Nothing and leaves the model's active layer unchanged, so callers must check for
        ' Nothing.
        If ActiveDocumentHost.ActiveDoc1.Model.Layers.ContainLayerName(layername) Then
            Dim lay As Layers = ActiveDocumentHost.ActiveDoc1.Model.Layers.Item(layername)
            ActiveDocumentHost.ActiveDoc1.Model.ActiveLayer = lay
            Return lay
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The first item means no filter and gives -1. For every other item, the text before the first
    ''' '-' must be an integer; for example an item "3-x" gives 3. Non-numeric text makes CInt
    ''' throw.
    ''' </summary>
    Private Sub ComboTesis_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboTesis.SelectedIndexChanged
        If ComboTesis.SelectedIndex = 0 Then
            Me.tesisSelected = -1
        Else
            Me.tesisSelected = CInt(ComboTesis.Text.Split(CChar("-"))(0))
        End If
    End Sub

    ''' <summary>
    ''' Moves one entity to the layer its attributes and the given status imply. Up to four
    ''' attributes are read, and each missing attribute counts as an empty string. ModelManager
    ''' builds the layer name: lines use the two module-list attributes, and block inserts use the
    ''' name and general attributes. The entity handle is then moved between the layers' entity
    ''' collections, and the colour is reset before redrawing.
    ''' </summary>
    Private Sub SecilenObjelerinLayerlarinaYansit(ByVal entt As ObjLib.Entity, ByVal tesisindex As HesaplaTipi)
        Dim map_balock_nameAttribute As String = ""
        If entt.Attributes.ContainsKey(My.Resources.DORVALIX_LIB_MEVCUT_ADI_PREDICTIVE) Then
            map_balock_nameAttribute = CStr(entt.Attributes(My.Resources.DORVALIX_LIB_MEVCUT_ADI_PREDICTIVE).DefaultValue)
        End If
        Dim genelstr3 As String = ""
        If entt.Attributes.ContainsKey(My.Resources.DORVALIX_LIB_GENEL_ATTR_PREDICTIVE) Then
            genelstr3 = CStr(entt.Attributes(My.Resources.DORVALIX_LIB_GENEL_ATTR_PREDICTIVE).DefaultValue)
        End If
        Dim attribut_ForModel_modülListesi_str As String = ""
        If entt.Attributes.ContainsKey(My.Resources.dorvalix_lib_trafo_modul_listeleri_ForModel_PREDICTIVE) Then
            attribut_ForModel_modülListesi_str = CStr(entt.Attributes(My.Resources.dorvalix_lib_trafo_modul_listeleri_ForModel_PREDICTIVE).DefaultValue)
        End If
        Dim attribut_ForModel_ON_modülListesi_str As String = ""
        If entt.Attributes.ContainsKey(My.Resources.dorvalix_lib_trafo_modul_listeleri_ForModel__ON_PREDICTIVE) Then
            attribut_ForModel_ON_modülListesi_str = CStr(entt.Attributes(My.Resources.dorvalix_lib_trafo_modul_listeleri_ForModel__ON_PREDICTIVE).DefaultValue)
        End If
        Dim candidateLayerName As String = ""
        Dim candidateLayer As Layers
        ' Only Line and BlockInsert get a computed layer name; other entity types leave
        ' candidateLayerName at its initial value.
        Select Case entt.Type
            Case EntityType.Line
                candidateLayerName = ActiveDocumentHost.ActiveMainform1.ModelManager.create_model_line_layer_name(attribut_ForModel_ON_modülListesi_str, attribut_ForModel_modülListesi_str, tesisindex)
            Case EntityType.BlockInsert
                candidateLayerName = ActiveDocumentHost.ActiveMainform1.ModelManager.create_model_block_layer_name(map_balock_nameAttribute, genelstr3, tesisindex)
        End Select
        candidateLayer = ActiveDocumentHost.ActiveDoc1.Model.Layers.GetLayer(candidateLayerName)
        ' The old layer is reached through entt._Layer, so the removal must happen before _Layer
        ' is reassigned. Otherwise the handle would stay listed under the old layer as well as the
        ' new one.
        entt._Layer.CollectionEntities.Remove(entt.Handle)
        candidateLayer.CollectionEntities.Add(entt.Handle)
        entt._Layer = candidateLayer
        ' A fresh AciColor with index 256 replaces any colour the entity had, and regen then
        ' redraws it with the new layer and colour.
        entt._Color = New ObjLib.AciColor(256)
        entt.regen()
    End Sub

    ''' <summary>
    ''' Selecting the first category starts the whole cascade, filling ComboGenel, ComboAranan and
    ''' ComboCinsi and resetting ComboTesis, so the form opens with every list populated.
    ''' </summary>
    Private Sub FormTopluIslem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.ComboDirekIletken.SelectedIndex = 0
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' When CheckSeciliObje is ticked only selected entities are processed; otherwise every
        ' entity on an eligible layer is.
        Dim dialogTesisPlan As Boolean = False
        If CheckSeciliObje.Checked = True Then
            dialogTesisPlan = True
        End If

        ' For Int32 the new value is the index chosen in ComboYeniDeger; for String it is an empty
        ' string.
        Dim yenideger As New Object
        Select Case Me.objectType
            Case GetType(Int32)
                yenideger = New Integer
                yenideger = ComboYeniDeger.SelectedIndex
            Case GetType(String)
                yenideger = ""
        End Select
        Dim listblock As New List(Of Entity)
        Dim listlines As New List(Of Integer)
        For Each layr As ObjLib.Layers In ActiveDocumentHost.ActiveDoc1.Model.Layers.GetLayers
            ' Only visible, unfrozen and unlocked layers are scanned. Because VB's And does not
            ' short-circuit, all three properties are read for every layer.
            If layr.IsVisible And Not layr.isFrozen And Not layr.IsLocked Then
                For Each p4 As IntPtr In layr.CollectionEntities
                    ' Layer collections store GCHandle pointers rather than entities, so each
                    ' pointer is turned back into its handle and the handle's Target is cast to
                    ' Entity. SecilenObjelerinLayerlarinaYansit adds entries in the same form
                    ' through entt.Handle.
                    Dim handleTemp As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(p4)
                    Dim ent As ObjLib.Entity = CType((handleTemp.Target), ObjLib.Entity)
                    ' Set to True when the entity should be processed: always in all-entities
                    ' mode, and only when ent.Selected is set in selected-only mode.
                    Dim birakma As Boolean = False
                    If dialogTesisPlan Then
                        If ent.Selected Then
                            birakma = True
                        End If
                    Else
                        birakma = True
                    End If
                    If birakma Then

                        Select Case ent.Type
                            Case EntityType.BlockInsert
                                ' Only block inserts whose sub-type is planlama_direk are touched.
                                ' All other entities pass through the loop unchanged.
                                If ent.TypeAlt = EntityType.planlama_direk Then
                                    Dim trafoblock1 As ObjLib.BlockInsert = CType(ent, ObjLib.BlockInsert)
                                    'burada mod_list_type attribute varmi kontrol et
                                    If ent.Attributes.ContainsKey(My.Resources.DORVALIX_LIB_TRAFO_GRUBU_MODUL_LISTESI_TIPI_PREDICTIVE) Then
                                        ' The attribute value is read into a local variable,
                                        ' edited, and then assigned back to the dictionary under
                                        ' the same key, so the dictionary receives each change
                                        ' explicitly.
                                        Dim attr_cont As ObjLib.AttributeStructureShort = ent.Attributes(My.Resources.DORVALIX_LIB_TRAFO_GRUBU_MODUL_LISTESI_TIPI_PREDICTIVE)
                                        ' The rewrite runs only when the module-list-type value
                                        ' converts to 4. A value CInt cannot convert throws and
                                        ' ends the whole loop.
                                        If CInt(attr_cont.DefaultValue) = 4 Then
                                            ' The status and power attributes are captured before
                                            ' DirekTipiGuncelle and direk_etiket_guncelle run, and
                                            ' written back under their keys once the type is set
                                            ' to Tesis.
                                            Dim temp_clone_tesisparameter As AttributeStructureShort = ent.Attributes(My.Resources.DORVALIX_LIB_TEISIS_DURUMU_PREDICTIVE)
                                            Dim temp_clone_potansboyutrafogucu As AttributeStructureShort = ent.Attributes(My.Resources.DORVALIX_LIB_A_ANAYOL_DONUSUM_GUCU_PREDICTIVE)
                                            ' The type is set to TumTipler only while the two
                                            ' update calls run. Afterwards it is set to Tesis, so
                                            ' a processed block no longer has the value 4 and is
                                            ' skipped by later passes.
                                            attr_cont.DefaultValue = HesaplaTipi.TumTipler
                                            ent.Attributes(My.Resources.DORVALIX_LIB_TRAFO_GRUBU_MODUL_LISTESI_TIPI_PREDICTIVE) = attr_cont
                                            trafoblock1.DirekTipiGuncelle(False)
                                            trafoblock1.direk_etiket_guncelle()
                                            attr_cont.DefaultValue = HesaplaTipi.Tesis
                                            ent.Attributes(My.Resources.DORVALIX_LIB_TRAFO_GRUBU_MODUL_LISTESI_TIPI_PREDICTIVE) = attr_cont
                                            ent.Attributes(My.Resources.DORVALIX_LIB_TEISIS_DURUMU_PREDICTIVE) = temp_clone_tesisparameter
                                            ent.Attributes(My.Resources.DORVALIX_LIB_A_ANAYOL_DONUSUM_GUCU_PREDICTIVE) = temp_clone_potansboyutrafogucu
                                            ' The attached module list is read as entries
                                            ' separated by '|', each with fields separated by ';'.
                                            Dim mod_liste_string As AttributeStructureShort = ent.Attributes(My.Resources.DORVALIX_LIB_TRAFO_ekli_modul_list_PREDICTIVE)
                                            Dim myvalue_modulesstring() As String = mod_liste_string.DefaultValue.ToString.Split(CChar("|"))
                                            Dim myresult_modulestring As String = ""
                                            ' Empty entries, such as the one after a trailing '|',
                                            ' are skipped. Every other entry needs at least four
                                            ' fields, or parcalar(3) throws
                                            ' IndexOutOfRangeException.
                                            For i As Integer = 0 To myvalue_modulesstring.Count - 1
                                                If myvalue_modulesstring(i) <> "" Then
                                                    Dim parcalar() As String = (myvalue_modulesstring(i)).Split(CChar(";"))
                                                    ' Each entry is rewritten from its first four fields
                                                    ' joined with DiyalogAyiraci, with 4 replacing
                                                    ' anything from the fifth field on, and AltAyiraci
                                                    ' closing the entry. For example, "a;b;c;d;9|"
                                                    ' becomes a, b, c, d and 4 joined by DiyalogAyiraci,
                                                    ' followed by AltAyiraci.
                                                    myresult_modulestring += parcalar(0) + My.Settings.DiyalogAyiraci + parcalar(1) + My.Settings.DiyalogAyiraci + parcalar(2) + My.Settings.DiyalogAyiraci + parcalar(3) + My.Settings.DiyalogAyiraci + CStr(4) + My.Settings.AltAyiraci
                                                End If
                                            Next
                                            ' The rebuilt string replaces the old value, so a list
                                            ' with no non-empty entries is stored as an empty
                                            ' string.
                                            mod_liste_string.DefaultValue = myresult_modulestring
                                            ent.Attributes(My.Resources.DORVALIX_LIB_TRAFO_ekli_modul_list_PREDICTIVE) = mod_liste_string
                                        End If
                                    End If
                                End If
                        End Select
                    End If
                Next
            End If
        Next
        ' Returning ComboTesis to its first item lets its handler set tesisSelected back to -1
        ' when the index actually changes.
        ComboTesis.SelectedIndex = 0
        ' The document is regenerated, rehashed and redrawn once after the loop, rather than once
        ' per edited entity.
        ActiveDocumentHost.ActiveDoc1.EntitiesRegen(False)
        ActiveDocumentHost.ActiveDoc1.RehashCollection()
        ActiveDocumentHost.ActiveDoc1.sahneyi_goster()
    End Sub

    Private Sub ComboCinsi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboCinsi.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Refills ComboGenel and ComboAranan for categories 0, 1 and 2; any other index leaves both
    ''' lists as they were. Setting ComboAranan's index inside each case raises
    ''' ComboAranan_SelectedIndexChanged. Setting ComboGenel's index afterwards raises
    ''' ComboGenel_SelectedIndexChanged, which reads the eskiDegerSelected value stored on the first
    ''' line.
    ''' </summary>
    Private Sub ComboDirekIletken_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboDirekIletken.SelectedIndexChanged
        Me.eskiDegerSelected = Me.ComboDirekIletken.SelectedIndex
        Select Case Me.ComboDirekIletken.SelectedIndex
            Case 0
                Me.ComboGenel.Items.Clear()
                Me.ComboGenel.Items.Add(My.Resources.dorvalix_lib_tumu_PREDICTIVE)
                Me.ComboGenel.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_1_PREDICTIVE)
                Me.ComboGenel.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_2_PREDICTIVE)
                Me.ComboGenel.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_3_PREDICTIVE)
                Me.ComboGenel.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_4_PREDICTIVE)
                Me.ComboGenel.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_5_PREDICTIVE)
                Me.ComboGenel.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_6_PREDICTIVE)
                Me.ComboGenel.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_7_PREDICTIVE)
                Me.ComboGenel.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_8_PREDICTIVE)
                Me.ComboGenel.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_9_PREDICTIVE)
                Me.ComboGenel.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_10_PREDICTIVE)
                Me.ComboAranan.Items.Clear()
                Me.ComboAranan.Items.Add(My.Resources.blocklib_MONOFAZE_TRAFO_GRUBU_PREDICTIVE)
                Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_MONOFAZE_TRAFO_ADI_PREDICTIVE)
                Me.ComboAranan.Items.Add(My.Resources.blocklib_TRIFAZE_TRAFO_GRUBU_PREDICTIVE)
                Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_TRIFAZE_TRAFO_ADI_PREDICTIVE)
                Me.ComboAranan.Items.Add(My.Resources.blocklib_AG_SEBEKE_TRAFOSU_GRUBU_PREDICTIVE)
                Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_AG_SEBEKE_TRAFOSU_ADI_PREDICTIVE)
                Me.ComboAranan.Items.Add(My.Resources.dorvalix_lib_Ag_sebeke_trafosu_siyah_ray_PREDICTIVE)
                Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_ROLE_GRUBU_PREDICTIVE)
                Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_ROLE_ADI_PREDICTIVE)
                Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_ENJEKSIYON_SIGORTALARI_GRUBU_PREDICTIVE)
                Me.ComboAranan.Items.Add(My.Resources.blocklib_NH_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE)
                Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_NH_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE)
                Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_GOLGE_ENJEKSIYON_SIGORTASI_GRUBU_PREDICTIVE)
                Me.ComboAranan.Items.Add(My.Resources.blocklib_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE)
                Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_KISA_DEVRELERI_GRUBU_PREDICTIVE)
                ' Category 0 offers fifteen search targets, and the first, the single-phase
                ' transformer group, drives the initial ComboEskiDeger and ComboYeniDeger lists.
                Me.ComboAranan.SelectedIndex = 0
            Case 1
                Me.ComboGenel.Items.Clear()
                Me.ComboGenel.Items.Add(My.Resources.dorvalix_lib_tumu_PREDICTIVE)
                Me.ComboGenel.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_1_PREDICTIVE)
                Me.ComboGenel.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_2_PREDICTIVE)
                Me.ComboGenel.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_3_PREDICTIVE)
                Me.ComboGenel.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_4_PREDICTIVE)
                Me.ComboGenel.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_KATLI_PREDICTIVE)
                Me.ComboAranan.Items.Clear()
                ' Category 1 offers only overhead lines and the AG network transformer group, with
                ' overhead lines preselected.
                Me.ComboAranan.Items.Add(My.Resources.blocklib_HAVAI_HATLAR_PREDICTIVE)
                Me.ComboAranan.Items.Add(My.Resources.blocklib_AG_SEBEKE_TRAFOSU_GRUBU_PREDICTIVE)
                Me.ComboAranan.SelectedIndex = 0
            Case 2
                Me.ComboGenel.Items.Clear()
                Me.ComboGenel.Items.Add(My.Resources.dorvalix_lib_tumu_PREDICTIVE)
                Me.ComboAranan.Items.Clear()
                Me.ComboAranan.Items.Add(My.Resources.blocklib_NH_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE)
                Me.ComboAranan.Items.Add(My.Resources.DORVALIX_LIB_NH_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE)
                Me.ComboAranan.SelectedIndex = 0
        End Select
        ' Items.Clear reset ComboGenel in every handled case, so setting index 0 always raises its
        ' handler and rebuilds ComboCinsi.
        Me.ComboGenel.SelectedIndex = 0
        Me.ComboTesis.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' The leading number of the ComboGenel text goes into cinsSelected, and ComboCinsi is refilled
    ''' for the current category. For example, category 0 with ComboGenel index 3 gives ComboCinsi
    ''' the tumu item plus five choices ending with ADYNAMO.
    ''' </summary>
    Private Sub ComboGenel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboGenel.SelectedIndexChanged
        If ComboGenel.SelectedIndex = 0 Then
            Me.cinsSelected = 0
        Else
            ' As in ComboTesis, every item after the first must begin with an integer followed by
            ' '-'; otherwise CInt throws.
            Me.cinsSelected = CInt(ComboGenel.Text.Split(CChar("-"))(0))
        End If
        ' Category 1 always gets the two KATLI choices whatever ComboGenel shows. Category 2
        ' matches no case, so ComboCinsi keeps the items it already had.
        Select Case Me.eskiDegerSelected
            Case 0
                Select Case ComboGenel.SelectedIndex
                    Case 1, 2
                        Me.ComboCinsi.Items.Clear()
                        Me.ComboCinsi.Items.Add(My.Resources.dorvalix_lib_tumu_PREDICTIVE)
                        Me.ComboCinsi.Items.AddRange(New Object() {My.Resources.DORVALIX_LIB_AYNI_PREDICTIVE, My.Resources.DORVALIX_LIB_MUTLAK_PREDICTIVE, My.Resources.DORVALIX_LIB_T_PREDICTIVE, My.Resources.DORVALIX_LIB_ANDIREK_PREDICTIVE})
                    Case 3
                        Me.ComboCinsi.Items.Clear()
                        Me.ComboCinsi.Items.Add(My.Resources.dorvalix_lib_tumu_PREDICTIVE)
                        Me.ComboCinsi.Items.AddRange(New Object() {My.Resources.DORVALIX_LIB_AYNI_PREDICTIVE, My.Resources.DORVALIX_LIB_MUTLAK_PREDICTIVE, My.Resources.DORVALIX_LIB_T_PREDICTIVE, My.Resources.DORVALIX_LIB_ANDIREK_PREDICTIVE, My.Resources.DORVALIX_LIB_ADYNAMO_PREDICTIVE})
                    Case 4
                        Me.ComboCinsi.Items.Clear()
                        Me.ComboCinsi.Items.Add(My.Resources.dorvalix_lib_tumu_PREDICTIVE)
                        Me.ComboCinsi.Items.AddRange(New Object() {My.Resources.DORVALIX_LIB_AYNI_PREDICTIVE, My.Resources.DORVALIX_LIB_MUTLAK_PREDICTIVE, My.Resources.DORVALIX_LIB_T_PREDICTIVE, My.Resources.DORVALIX_LIB_AKISK_PREDICTIVE, My.Resources.DORVALIX_LIB_AKISKA_PREDICTIVE, My.Resources.DORVALIX_LIB_AKISKE_PREDICTIVE})
                    ' Any other ComboGenel index in category 0, including index 0, leaves only the
                    ' tumu item.
                    Case Else
                        Me.ComboCinsi.Items.Clear()
                        Me.ComboCinsi.Items.Add(My.Resources.dorvalix_lib_tumu_PREDICTIVE)
                End Select
            Case 1
                Me.ComboCinsi.Items.Clear()
                Me.ComboCinsi.Items.Add(My.Resources.dorvalix_lib_tumu_PREDICTIVE)
                Me.ComboCinsi.Items.AddRange(New Object() {My.Resources.DORVALIX_LIB_KATLI_DIREK_GRUBU_PREDICTIVE, My.Resources.DORVALIX_LIB_KATLI_DIREK_GRUBU_ASK_PREDICTIVE})
        End Select
        ' Setting index 0 needs ComboCinsi to hold at least one item; it would throw if ComboCinsi
        ' were empty.
        Me.ComboCinsi.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Each call first hides ComboPotansBoyu and ComboArmaturGucu and shows ComboEskiDeger, so only
    ''' the case that matches can bring them back. A text matching no case leaves both value lists
    ''' unchanged. DropDown style permits free typing; DropDownList restricts the choice to the
    ''' listed items.
    ''' </summary>
    Private Sub ComboAranan_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboAranan.SelectedIndexChanged
        Me.ComboPotansBoyu.Visible = False
        Me.ComboArmaturGucu.Visible = False
        Me.ComboEskiDeger.Visible = True

        Select Case Me.ComboAranan.Text
            Case My.Resources.blocklib_HAVAI_HATLAR_PREDICTIVE
                ' Overhead lines take the old value as typed text. The new value list holds an
                ' empty entry and the take-from-history entry, which triggers the history lookup
                ' in ComboYeniDeger_SelectedIndexChanged.
                Me.ComboEskiDeger.DropDownStyle = ComboBoxStyle.DropDown
                Me.ComboYeniDeger.DropDownStyle = ComboBoxStyle.DropDownList
                '***************************************************************
                'havai hatların iletken tipi otomatik seçilmemelidir
                '***************************************************************
                Me.ComboEskiDeger.Items.Clear()
                Me.ComboEskiDeger.Text = ""
                Me.ComboYeniDeger.Items.Clear()
                Me.ComboYeniDeger.Items.Add("")
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_GECMISTEN_AL_PREDICTIVE)
                Me.ComboYeniDeger.SelectedIndex = 0

            Case My.Resources.blocklib_MONOFAZE_TRAFO_GRUBU_PREDICTIVE
                ' In these list cases ComboEskiDeger carries an extra leading tumu item that
                ' ComboYeniDeger lacks, so equal indexes in the two combos refer to different
                ' items.
                Me.ComboEskiDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboYeniDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboEskiDeger.Items.Clear()
                Me.ComboEskiDeger.Items.Add(My.Resources.dorvalix_lib_tumu_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_TIP_1_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_TIP_2_PREDICTIVE)
                Me.ComboEskiDeger.SelectedIndex = 0
                Me.ComboYeniDeger.Items.Clear()
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_TIP_1_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_TIP_2_PREDICTIVE)
                Me.ComboYeniDeger.SelectedIndex = 0
            Case My.Resources.DORVALIX_LIB_MONOFAZE_TRAFO_ADI_PREDICTIVE
                Me.ComboEskiDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboYeniDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboEskiDeger.Items.Clear()
                Me.ComboEskiDeger.Items.Add(My.Resources.dorvalix_lib_tumu_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_1_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_2_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_3_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_4_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_5_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_6_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_7_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_8_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_9_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_10_PREDICTIVE)
                Me.ComboEskiDeger.SelectedIndex = 0
                Me.ComboYeniDeger.Items.Clear()
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_1_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_2_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_3_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_4_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_5_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_6_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_7_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_8_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_9_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_SECENEK_10_PREDICTIVE)
                Me.ComboYeniDeger.SelectedIndex = 0
            Case My.Resources.DORVALIX_LIB_IZCI_PREDICTIVE
                ' Both combos become free-text boxes with nothing listed and their text cleared.
                Me.ComboEskiDeger.DropDownStyle = ComboBoxStyle.DropDown
                Me.ComboYeniDeger.DropDownStyle = ComboBoxStyle.DropDown
                Me.ComboEskiDeger.Items.Clear()
                Me.ComboYeniDeger.Items.Clear()
                Me.ComboEskiDeger.Text = ""
                Me.ComboYeniDeger.Text = ""
            ' These three targets share one list of layer states. ComboEskiDeger starts with tumu,
            ' and ComboYeniDeger omits it.
            Case My.Resources.blocklib_AG_SEBEKE_TRAFOSU_GRUBU_PREDICTIVE, My.Resources.DORVALIX_LIB_AG_SEBEKE_TRAFOSU_ADI_PREDICTIVE, My.Resources.DORVALIX_LIB_NH_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE
                Me.ComboEskiDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboYeniDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboEskiDeger.Items.Clear()
                Me.ComboEskiDeger.Items.Add(My.Resources.dorvalix_lib_tumu_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_MEVCUT_LAYERINDA_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_PLANLANAN_LAYERINDAKI_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_TESISSE_EKLENEN_LAYERINDAKI_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_TESISTEN_CIKARILIP_LAYER_TESIS_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_MEVCUT_ADINA_ZATEN_SOKULENLER_LAYER_MEVCUT_PREDICTIVE)
                Me.ComboEskiDeger.SelectedIndex = 0
                Me.ComboYeniDeger.Items.Clear()
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_MEVCUT_LAYERINDA_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_PLANLANAN_LAYERINDAKI_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_TESISSE_EKLENEN_LAYERINDAKI_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_TESISTEN_CIKARILIP_LAYER_TESIS_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_MEVCUT_ADINA_ZATEN_SOKULENLER_LAYER_MEVCUT_PREDICTIVE)
                Me.ComboYeniDeger.SelectedIndex = 0
            Case My.Resources.dorvalix_lib_Ag_sebeke_trafosu_siyah_ray_PREDICTIVE
                Me.ComboEskiDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboYeniDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboEskiDeger.Items.Clear()
                Me.ComboEskiDeger.Items.Add(My.Resources.dorvalix_lib_tumu_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_PM_1_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_XT_TK2_TM2_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_PM_3_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_XT_TK2_TM2_3_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_PM_4_PREDICTIVE)
                Me.ComboEskiDeger.SelectedIndex = 0
                Me.ComboYeniDeger.Items.Clear()
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_PM_1_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_XT_TK2_TM2_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_PM_3_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_XT_TK2_TM2_3_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_PM_4_PREDICTIVE)
                Me.ComboYeniDeger.SelectedIndex = 0
            Case My.Resources.DORVALIX_LIB_ROLE_GRUBU_PREDICTIVE
                Me.ComboEskiDeger.DropDownStyle = ComboBoxStyle.DropDown
                Me.ComboYeniDeger.DropDownStyle = ComboBoxStyle.DropDown
                Me.ComboEskiDeger.Items.Clear()
                Me.ComboYeniDeger.Items.Clear()
            Case My.Resources.DORVALIX_LIB_ROLE_ADI_PREDICTIVE
                Me.ComboEskiDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboYeniDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboEskiDeger.Items.Clear()
                Me.ComboEskiDeger.Items.Add(My.Resources.dorvalix_lib_tumu_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_TIP_1_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_TIP_2_PREDICTIVE)
                Me.ComboEskiDeger.SelectedIndex = 0
                Me.ComboYeniDeger.Items.Clear()
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_TIP_1_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_TIP_2_PREDICTIVE)
                Me.ComboYeniDeger.SelectedIndex = 0
                ' Only the ROLE_ADI case shows ComboPotansBoyu and selects its first item, so
                ' ComboPotansBoyu must already hold items.
                Me.ComboPotansBoyu.Visible = True
                Me.ComboPotansBoyu.Enabled = True
                Me.ComboPotansBoyu.SelectedIndex = 0
            Case My.Resources.DORVALIX_LIB_MONOFAZE_TRAFO_PREDICTIVE
                Me.ComboEskiDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboYeniDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboEskiDeger.Items.Clear()
                Me.ComboEskiDeger.Items.Add(My.Resources.dorvalix_lib_tumu_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_TIP_1_PREDICTIVE)
                Me.ComboEskiDeger.Items.Add(My.Resources.DORVALIX_LIB_TIP_2_PREDICTIVE)
                Me.ComboEskiDeger.SelectedIndex = 0
                Me.ComboYeniDeger.Items.Clear()
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_TIP_1_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_TIP_2_PREDICTIVE)
                Me.ComboYeniDeger.SelectedIndex = 0
            Case My.Resources.DORVALIX_LIB_ENJEKSIYON_SIGORTALARI_GRUBU_PREDICTIVE
                Me.ComboEskiDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboYeniDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboEskiDeger.Items.Clear()
                ' The old-value combo is hidden here and in the cases below, because these targets
                ' choose only a new value.
                Me.ComboEskiDeger.Visible = False
                Me.ComboYeniDeger.Items.Clear()
                Me.ComboYeniDeger.Items.Add(My.Resources.dorvalix_lib_OZEL_ZAMANLI_PREDICTIVEForSearchModifyIletken)
                Me.ComboYeniDeger.Items.Add(My.Resources.dorvalix_lib_OZEL_SURELI_PREDICTIVEForSearchModifyIletken)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_PLANLANAN_PREDICTIVEForSearchModifyIletken)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_EK_MESAFELI_ARMATUR_PREDICTIVE)
                ' The default index 3 selects the EK_MESAFELI item, whose handler case fills
                ' ComboArmaturGucu with fifteen entries, ARMATUR_10 through ARMATUR_24.
                Me.ComboYeniDeger.SelectedIndex = 3
                Me.ComboArmaturGucu.Visible = True
            Case My.Resources.blocklib_NH_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE
                Me.ComboEskiDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboYeniDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboEskiDeger.Visible = False
                Me.ComboYeniDeger.Items.Clear()
                Me.ComboYeniDeger.Items.Add(My.Resources.dorvalix_lib_OZEL_SURELI_PREDICTIVEForSearchModifyIletken)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_PLANLANAN_PREDICTIVEForSearchModifyIletken)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_EK_MESAFELI_ARMATUR_PREDICTIVE)
                ' Index 0 selects the OZEL_SURELI item, so ComboArmaturGucu gets ARMATUR_1 through
                ' ARMATUR_6.
                Me.ComboYeniDeger.SelectedIndex = 0
                Me.ComboArmaturGucu.Visible = True
            Case My.Resources.DORVALIX_LIB_GOLGE_ENJEKSIYON_SIGORTASI_GRUBU_PREDICTIVE, My.Resources.blocklib_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE, My.Resources.DORVALIX_LIB_KISA_DEVRELERI_GRUBU_PREDICTIVE
                Me.ComboEskiDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboYeniDeger.DropDownStyle = ComboBoxStyle.DropDownList
                Me.ComboEskiDeger.Visible = False
                Me.ComboYeniDeger.Items.Clear()
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_TIP_1_PREDICTIVE)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_TIP_2_PREDICTIVE)
                Me.ComboYeniDeger.SelectedIndex = 0
        End Select

    End Sub

    Private Sub ComboYeniDeger_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboYeniDeger.SelectedIndexChanged

        ' ComboArmaturGucu is cleared on every change, so each new value starts from an empty
        ' list. Values matching no case, and the OZEL_ZAMANLI case with its empty body, leave it
        ' empty; VB Select Case never falls through to the next case.
        Me.ComboArmaturGucu.Items.Clear()
        Select Case Me.ComboYeniDeger.Text
            Case My.Resources.DORVALIX_LIB_GECMISTEN_AL_PREDICTIVE
                ' The last conductor recorded by ModelManager is the source. When it is empty,
                ' nothing changes apart from ComboArmaturGucu having been cleared.
                Dim sonIletken As String = CStr(ActiveDocumentHost.ActiveMainform1.ModelManager.SonIletken)
                If sonIletken = "" Then
                    Exit Select
                End If
                ' The raw conductor text is kept in ComboYeniDeger.Tag, because the visible item
                ' list is replaced just below.
                Me.ComboYeniDeger.Tag = sonIletken
                Dim iletkenTipi As String = My.Resources.DORVALIX_LIB_KATLI_DIREK_GRUBU_PREDICTIVE
                ' The KATLI type is kept only when the conductor text contains it; every other
                ' conductor is treated as the ASK variant.
                If Not sonIletken.Contains(My.Resources.DORVALIX_LIB_KATLI_DIREK_GRUBU_PREDICTIVE) Then
                    iletkenTipi = My.Resources.DORVALIX_LIB_KATLI_DIREK_GRUBU_ASK_PREDICTIVE
                End If
                Dim gecmis As iletken_history_type = ActiveDocumentHost.ActiveMainform1.ModelManager.IletkenGecmisi
                ' For the KATLI type, the history's laying form is passed as the second argument
                ' of the layer-name builder. Otherwise the chosen conductor type is passed
                ' instead.
                If iletkenTipi = My.Resources.DORVALIX_LIB_KATLI_DIREK_GRUBU_PREDICTIVE Then
                    Dim dosemeSekli As String = gecmis.DosemeSekli
                    Dim sebekeTuru As String = gecmis.ComboSebekeTuru
                    Dim katmanAdi As String = ActiveDocumentHost.ActiveMainform1.ModelManager.create_model_line_layer_name(sebekeTuru, dosemeSekli, HesaplaTipi.TumTipler)
                Else
                    Dim sebekeTuru As String = gecmis.ComboSebekeTuru
                    Dim katmanAdi As String = ActiveDocumentHost.ActiveMainform1.ModelManager.create_model_line_layer_name(sebekeTuru, iletkenTipi, HesaplaTipi.TumTipler)
                End If
                ' The list becomes the remembered conductor arrangement plus the take-from-history
                ' entry, so the user can run the lookup again. Selecting index 0 re-enters this
                ' handler with the arrangement text.
                Me.ComboYeniDeger.Items.Clear()
                Me.ComboYeniDeger.Items.Add(gecmis.ComboIletkenTertibi)
                Me.ComboYeniDeger.Items.Add(My.Resources.DORVALIX_LIB_GECMISTEN_AL_PREDICTIVE)
                Me.ComboYeniDeger.SelectedIndex = 0
            Case My.Resources.dorvalix_lib_OZEL_ZAMANLI_PREDICTIVEForSearchModifyIletken
            ' These six power entries are offered only for the OZEL_SURELI value.
            Case My.Resources.dorvalix_lib_OZEL_SURELI_PREDICTIVEForSearchModifyIletken
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_1_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_2_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_3_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_4_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_5_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_6_PREDICTIVE)
                Me.ComboArmaturGucu.SelectedIndex = 0
            ' The planned type offers three power entries, ARMATUR_7 to ARMATUR_9.
            Case My.Resources.DORVALIX_LIB_PLANLANAN_PREDICTIVEForSearchModifyIletken
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_7_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_8_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_9_PREDICTIVE)
                Me.ComboArmaturGucu.SelectedIndex = 0
            Case My.Resources.DORVALIX_LIB_EK_MESAFELI_ARMATUR_PREDICTIVE
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_10_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_11_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_12_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_13_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_14_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_15_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_16_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_17_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_18_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_19_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_20_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_21_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_22_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_23_PREDICTIVE)
                Me.ComboArmaturGucu.Items.Add(My.Resources.DORVALIX_LIB_ARMATUR_24_PREDICTIVE)
                Me.ComboArmaturGucu.SelectedIndex = 0
        End Select


    End Sub

    ''' <summary>
    ''' Finds the first selected text entity on a visible, unfrozen, unlocked layer, in GetLayers
    ''' order and then collection order. Its text, with four resource-defined fragments removed,
    ''' becomes the old value, and Exit Sub stops the search there. When no text entity is selected,
    ''' ComboEskiDeger is left unchanged.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        For Each layr As ObjLib.Layers In ActiveDocumentHost.ActiveDoc1.Model.Layers.GetLayers

            If layr.IsVisible And Not layr.isFrozen And Not layr.IsLocked Then
                For Each p4 As IntPtr In layr.CollectionEntities

                    ' The pointers are resolved through GCHandle exactly as in Button1, because
                    ' the layer collections hold handle pointers rather than entities.
                    Dim handleTemp As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(p4)
                    Dim ent As ObjLib.Entity = CType((handleTemp.Target), ObjLib.Entity)
                    If ent.Selected Then
                        Select Case ent.Type
                            Case EntityType.Text
                                Dim ent0 As ObjLib.TextObj = CType((ent), ObjLib.TextObj)
                                ' The fragments are removed in the order written. The text stays
                                ' editable as typed only while ComboEskiDeger uses DropDown style,
                                ' as set for HAVAI_HATLAR, IZCI and ROLE_GRUBU.
                                Me.ComboEskiDeger.Text = ent0.textStr.Replace(My.Resources.DORVALIX_LIB_BRKTA_S_BR_PREDICTIVE, "").Replace(My.Resources.DORVALIX_LIB_BRKTA_KUCUK_S_BR_PREDICTIVE, "").Replace(My.Resources.DORVALIX_LIB_SPACEAF_PREDICTIVE, "").Replace(My.Resources.DORVALIX_LIB_SPACEAF_s_PREDICTIVE, "")
                                Exit Sub
                        End Select
                    End If
                Next
            End If
        Next
    End Sub
End Class
End Namespace
