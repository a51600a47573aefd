' Collects a planning pole (kind, type, height, ice load region, zone) and up to seven conductor
' specifications. It then builds template entities for the active drawing and hands control to the
' document through late-bound CallByName calls. Choosing a pole kind refills the type list, and
' the type change refills the height list, so the index set in FormLoad starts that cascade.
' Conductor rows come from the shared modal selection form and are kept in two parallel lists plus
' the counter count, which also fixes each row's position. The add button resolves the pole's
' block and layer through the two gbblocktipiboy overloads, stores the templates in classplanlama
' and hides the form.
Namespace Planlama
Public Class FormDireki_letken

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Number of the next conductor row, always one more than the rows currently shown. It starts
    ''' at 1 and sets each new row's vertical position. Both add paths refuse a new row once it
    ''' exceeds 7, so at most seven rows exist. FormLoad, the reset button and the right-click
    ''' removal each set or adjust it so that it stays in step with the row lists.
    ''' </summary>
    Dim count As Integer = 1


    Private Sub CheckBoxOrta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Closes the dialog without building anything; no template or setting in classplanlama is
    ''' changed on this path.
    ''' </summary>
    Private Sub buttoniptal_Click(sender As Object, e As EventArgs) Handles SecondaryButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the template pole and the template conductors from the current selections and row
    ''' specs. The pole template is stored in classplanlama before the conductor rows are checked.
    ''' With no rows, the pole template is therefore still replaced, but the warning stops the
    ''' method before the document commands and the Hide call. Each conductor's spec is read back
    ''' from its row label's Tag.
    ''' </summary>
    Private Sub btndegerkaydet_Click(sender As Object, e As EventArgs) Handles AddButton.Click



        classplanlama.layerleriekle()

        ' Reads property cZ of the active document, then cz, then DK with fB as argument. The
        ' resulting layer is given to the pole insert at construction and to every conductor
        ' polyline.
        Dim silinecekdirekblok As ObjLib.Layers = CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.cZ, CallType.Get), Localization.UiStrings.cz, CallType.Get), Localization.UiStrings.DK, CallType.Get, Localization.UiStrings.fB)

        ' Item 1 of the document's DI member is the line type shared by the pole insert and all
        ' conductor polylines built below.
        Dim minicesdb22cizgitipi As ObjLib.CizgiTipi = CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DI, CallType.Get, 1)


        ' Collects the kind, type, height and region texts and the zone index into one pole
        ' description. The Function overload compares GenelDirekTipi and DirekCinsi with the same
        ' Localization strings the kind and type lists are filled from, so those combos must hold
        ' those exact texts. TesisDurumu receives ZoneCombo.SelectedIndex and is later passed
        ' where an ObjLib.HesaplaTipi is expected, so the zone list's item order must follow that
        ' enumeration's values.
        Dim DirekSecimi3 As New ObjLib.DirekProp
        DirekSecimi3.GenelDirekTipi = PoleKindCombo.Text
        DirekSecimi3.DirekCinsi = PoleTypeCombo.Text
        DirekSecimi3.DirekTipiAdi = HeightCombo.Text
        DirekSecimi3.Bolge = IceLoadRegionCombo.Text
        DirekSecimi3.TesisDurumu = ZoneCombo.SelectedIndex


        ' Creates the pole insert at the origin with unit scale and zero rotation. The name Bx and
        ' the layer silinecekdirekblok given here stay only if the lookups in the Sub overload of
        ' gbblocktipiboy fail. When those lookups succeed, that overload replaces the block
        ' reference, BlockName and layer.
        Dim taslakdirekblock As New ObjLib.BlockInsert(New ObjLib.Vector(0, 0, 0), New ObjLib.Vector(1, 1, 1), New ObjLib.Vector(0, 0, 0), Localization.UiStrings.Bx, 0, silinecekdirekblok, New ObjLib.AciColor(256), minicesdb22cizgitipi, ObjLib.LineWeight.ByLayer)
        taslakdirekblock.BBoxupdate()
        Dim setlayerdirektaslak As ObjLib.Entity = taslakdirekblock
        ' TypeAlt is set through the Entity reference. It marks the insert as a planning pole,
        ' which is the same mark the Function overload counts among the drawing's inserts.
        setlayerdirektaslak.TypeAlt = EntityType.planlama_direk
        taslakdirekblock.Scale = New ObjLib.Vector(1, 1, 1)
        ' The Function overload's returned string is discarded. It is called for its side effects:
        ' the pole count limit, the possible switch of the zone to ProWeakEstb, and the assignment
        ' of ObjLib.BlockInsertForm.BlockName. Even when its limit check fires and it returns Bx
        ' early, this method carries on. It runs before the next call, which reads
        ' DirekSecimi3.TesisDurumu again after the function has had the chance to set it.
        gbblocktipiboy(DirekSecimi3, DirekSecimi3.TesisDurumu)
        ' The Sub overload takes the insert ByRef. The kind and type texts choose the block
        ' prefix, and the zone chooses the suffix for both the block and the layer name.
        gbblocktipiboy(taslakdirekblock, DirekSecimi3.GenelDirekTipi, DirekSecimi3.DirekCinsi, DirekSecimi3.TesisDurumu)

        ' InitializeAttributes runs on the insert before UpdatePoleBlock receives both the
        ' description and the insert. Both calls happen after the block name and layer are
        ' settled, so they see the resolved block.
        App.Symbols.EntityExporter.InitializeAttributes(taslakdirekblock)
        App.Symbols.EntityExporter.UpdatePoleBlock(DirekSecimi3, taslakdirekblock)


        ' Only one template pole is kept; each click replaces the one stored before.
        classplanlama.TemplateTaslakdirek = taslakdirekblock

        '*****************************iletken taslak******************************

        If classplanlama.TemplateTaslakiletken Is Nothing Then classplanlama.TemplateTaslakiletken = New List(Of ObjLib.PolyLineObj)

        ' With no conductor rows the user gets the arB message and the method ends. The form stays
        ' open, no conductor template is built, and the document commands are not issued.
        If Label_iletken_list.Count = 0 Then
            MsgBox(Localization.UiStrings.arB, MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' Each row yields one template polyline. Any exception inside the Try drops only that row
        ' and the loop goes on with the next one. Such an exception can come from a Tag that does
        ' not convert to iletken_history_type or from a failure in pozlariayikla.
        For Each label1 As Label In Label_iletken_list
            Try

                Dim kablokesit As ObjLib.iletken_history_type

                ' The Tag holds the spec stored by yeniiletkensatiriekle, or the replacement
                ' written when the row was edited through its button.
                kablokesit = label1.Tag

                ' GevsekBag and iletken_kesit_og_ag live in classplanlama and are overwritten per
                ' row, so after the loop they hold the values of the last row that reached them.
                classplanlama.GevsekBag = kablokesit.CheckGevsekBag

                classplanlama.iletken_kesit_og_ag = Localization.UiStrings.Bx

                ' SaveSetting writes to the Visual Basic application settings under application bv
                ' and section mn. Every row writes the same eight keys, so the stored values that
                ' remain are those of the last row to reach this point.
                SaveSetting(Localization.UiStrings.bv, Localization.UiStrings.mn, Localization.UiStrings.mO, kablokesit.ComboSebekeTuru)
                SaveSetting(Localization.UiStrings.bv, Localization.UiStrings.mn, Localization.UiStrings.mo, kablokesit.DosemeSekli)
                SaveSetting(Localization.UiStrings.bv, Localization.UiStrings.mn, Localization.UiStrings.arb, kablokesit.ComboGerilim)
                SaveSetting(Localization.UiStrings.bv, Localization.UiStrings.mn, Localization.UiStrings.arC, kablokesit.ComboCinsi)
                SaveSetting(Localization.UiStrings.bv, Localization.UiStrings.mn, Localization.UiStrings.arc, kablokesit.ComboKabloTipi)
                SaveSetting(Localization.UiStrings.bv, Localization.UiStrings.mn, Localization.UiStrings.arD, kablokesit.ComboKabloAdedi)
                SaveSetting(Localization.UiStrings.bv, Localization.UiStrings.mn, Localization.UiStrings.ard, kablokesit.ComboDevreAdedi_)
                SaveSetting(Localization.UiStrings.bv, Localization.UiStrings.mn, Localization.UiStrings.arE, kablokesit.ComboIletkenTertibi)

                Dim iletkenpozlap() As String

                ' pozlariayikla builds a tab-separated string from the row's ComboIletkenTertibi,
                ' ComboKabloAdedi, ComboDevreAdedi_, DosemeSekli and ComboSebekeTuru. The string
                ' is split on the tab character.
                iletkenpozlap = classplanlama.pozlariayikla(kablokesit.ComboIletkenTertibi, kablokesit.ComboKabloAdedi, kablokesit.ComboDevreAdedi_, kablokesit.DosemeSekli, kablokesit.ComboSebekeTuru).Split(CChar(vbTab))

                ' The loop stops at Count - 2, so the last piece of the split is never added. For
                ' example, a result that splits into three pieces adds pieces 0 and 1 only.
                ' MalzemeAttributeList is only appended to in this method, so entries from every
                ' row and every click build up in it.
                For i As Integer = 0 To iletkenpozlap.Count - 2
                    classplanlama.MalzemeAttributeList.Add(iletkenpozlap(i))
                Next

                ' The polyline starts with two default vertices and shares the pole's layer and
                ' line type. No point coordinates are set for it in this method.
                Dim newiletken As New ObjLib.PolyLineObj(3, 0, {New ObjLib.PolylineVertex, New ObjLib.PolylineVertex}, False, _
                                                      silinecekdirekblok, New ObjLib.AciColor(256), False, _
                                                      minicesdb22cizgitipi, ObjLib.LineWeight.ByLayer)

                Select Case kablokesit.DosemeSekli
                    Case Localization.UiStrings.Hg

                    Case Else

                End Select

                ' The conductor mark is set before ApplyConductorAttributes receives the polyline.
                newiletken.TypeAlt = EntityType.iletken
                App.Symbols.EntityExporter.ApplyConductorAttributes(newiletken)

                ' This method only creates the list when it is Nothing and never clears it.
                ' Templates stored by earlier clicks therefore stay ahead of the ones added here.
                classplanlama.TemplateTaslakiletken.Add(newiletken)

            Catch ex As Exception

            End Try
        Next

        ' These four late-bound calls on the active document run once, after all rows are done.
        ' First the member named by are is called as a method with argument arF. Then properties
        ' gP and arG are set to EntityType.iletken, and arf is set to True.
        CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.are, CallType.Method, Localization.UiStrings.arF)
        CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.gP, CallType.Let, ObjLib.EntityType.iletken)
        CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.arf, CallType.Let, True)
        CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.arG, CallType.Let, ObjLib.EntityType.iletken)

        ' Hide keeps this instance, its selections and its conductor rows. The Load handler, which
        ' resets the row list, runs only before a form is first shown, so showing this instance
        ' again keeps the rows.
        Me.Hide()

        Exit Sub

    End Sub


    ''' <summary>
    ''' Resolves the drawing block and the layer for the pole insert from the zone, the pole kind
    ''' and the pole type. The zone picks the suffix mimikdirektipi, the kind picks the layer
    ''' prefix, and the kind together with the type picks the block prefix. The block name is block
    ''' prefix plus suffix, and the layer name is layer prefix plus suffix. For example,
    ''' ProUndergroundEstb with kind gI and type gk gives block eQ &amp; gH and layer gK &amp; gH. A
    ''' missing block or layer only shows a message.
    ''' </summary>
    Private Sub gbblocktipiboy(ByRef getdireksecimi As ObjLib.BlockInsert, _
                    ByVal getGdirekadi As String, _
                           ByVal getdireksecimi1 As String, _
                               ByVal getprimersecondary As ObjLib.HesaplaTipi)


        Dim mimikdirekblocktmp As String

        Dim tesisdurumu As String

        Dim mimikdirektipi As String


        ' Both names start as Bx. A zone outside the eight cases leaves the suffix at Bx, and a
        ' kind outside the listed cases leaves the block name and the layer prefix at Bx. The
        ' lookups below then search with those defaults.
        mimikdirekblocktmp = Localization.UiStrings.Bx

        mimikdirektipi = Localization.UiStrings.Bx


        Dim tesisdurumu1 As ObjLib.HesaplaTipi = getprimersecondary


        ' Maps the zone to the suffix. AreaRelatedPrimarySecondaryEstb and ProPrimarySecondaryEstb
        ' both give fC.
        Select Case tesisdurumu1

            Case ObjLib.HesaplaTipi.AreaRelatedPrimarySecondaryEstb
                mimikdirektipi = Localization.UiStrings.fC
            Case ObjLib.HesaplaTipi.ProPrimarySecondaryEstb
                mimikdirektipi = Localization.UiStrings.fC
            Case ObjLib.HesaplaTipi.ProSecondaryEstb
                mimikdirektipi = Localization.UiStrings.fc
            Case ObjLib.HesaplaTipi.ProSecondaryEstbWithParallelRing
                mimikdirektipi = Localization.UiStrings.gg
            Case ObjLib.HesaplaTipi.ProWeakEstb
                mimikdirektipi = Localization.UiStrings.fb
            Case ObjLib.HesaplaTipi.ProUndergroundEstb
                mimikdirektipi = Localization.UiStrings.gH
            Case ObjLib.HesaplaTipi.ProDistributionEstb
                mimikdirektipi = Localization.UiStrings.fk
            Case ObjLib.HesaplaTipi.ProMeasurementEstb
                mimikdirektipi = Localization.UiStrings.gh

        End Select

        tesisdurumu = Localization.UiStrings.Bx

        ' For kinds gI, gi and gj, the type decides the block prefix: gk or gL give eQ, and any
        ' other type gives eq. Kind gJ always uses eQ. Kinds er, eR, et and BP use their own text
        ' as the block prefix. Kinds eR, et and BP share the layer prefix gN.
        Select Case getGdirekadi
            Case Localization.UiStrings.gI

                tesisdurumu = Localization.UiStrings.gK


                Select Case getdireksecimi1

                    Case Localization.UiStrings.gk, Localization.UiStrings.gL
                        mimikdirekblocktmp = Localization.UiStrings.eQ & mimikdirektipi
                    Case Else
                        mimikdirekblocktmp = Localization.UiStrings.eq & mimikdirektipi
                End Select


            Case Localization.UiStrings.gi

                tesisdurumu = Localization.UiStrings.gl


                Select Case getdireksecimi1

                    Case Localization.UiStrings.gk, Localization.UiStrings.gL
                        mimikdirekblocktmp = Localization.UiStrings.eQ & mimikdirektipi
                    Case Else
                        mimikdirekblocktmp = Localization.UiStrings.eq & mimikdirektipi
                End Select


            Case Localization.UiStrings.gJ

                tesisdurumu = Localization.UiStrings.gM
                mimikdirekblocktmp = Localization.UiStrings.eQ & mimikdirektipi
            Case Localization.UiStrings.gj

                tesisdurumu = Localization.UiStrings.gm
                Select Case getdireksecimi1

                    Case Localization.UiStrings.gk, Localization.UiStrings.gL
                        mimikdirekblocktmp = Localization.UiStrings.eQ & mimikdirektipi
                    Case Else
                        mimikdirekblocktmp = Localization.UiStrings.eq & mimikdirektipi
                End Select

            Case Localization.UiStrings.er

                ' For er, the kind text itself is both the layer prefix and the block prefix.
                tesisdurumu = Localization.UiStrings.er
                mimikdirekblocktmp = Localization.UiStrings.er & mimikdirektipi

            Case Localization.UiStrings.eS

                ' Kind eS uses one fixed block name with no zone suffix, while its layer name
                ' below still gets mimikdirektipi appended.
                tesisdurumu = Localization.UiStrings.eS
                mimikdirekblocktmp = Localization.UiStrings.eS

            Case Localization.UiStrings.eR

                tesisdurumu = Localization.UiStrings.gN
                mimikdirekblocktmp = Localization.UiStrings.eR & mimikdirektipi

            Case Localization.UiStrings.et

                tesisdurumu = Localization.UiStrings.gN
                mimikdirekblocktmp = Localization.UiStrings.et & mimikdirektipi

            Case Localization.UiStrings.BP

                tesisdurumu = Localization.UiStrings.gN
                mimikdirekblocktmp = Localization.UiStrings.BP & mimikdirektipi

        End Select

        ' The block collection is reached through property FA, and its Di member is called with
        ' the name. When that returns True, DK fetches the block, and BlockName is copied from the
        ' fetched block's Name so that the two agree exactly.
        If CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.FA, CallType.Get), Localization.UiStrings.Di, CallType.Get, mimikdirekblocktmp) Then
            getdireksecimi.blok1 = CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.FA, CallType.Get), Localization.UiStrings.DK, CallType.Get, mimikdirekblocktmp)
            getdireksecimi.BlockName = getdireksecimi.blok1.Name
        Else
            ' On a missing block, the message shows the full name including the suffix. blok1 and
            ' BlockName keep what they had before, which is Bx from construction.
            MsgBox(mimikdirekblocktmp & Localization.UiStrings.arg, MsgBoxStyle.OkOnly)
        End If

        ' The layer is looked up under prefix plus suffix, for example gM & fc for kind gJ with
        ' zone ProSecondaryEstb. Exit Sub skips the warning below, so the warning is reached only
        ' when that layer was not found, and _Layer then keeps the layer given at construction.
        If CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.cZ, CallType.Get), Localization.UiStrings.cz, CallType.Get), Localization.UiStrings.arH, CallType.Get, tesisdurumu & mimikdirektipi) Then
            getdireksecimi._Layer = CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.cZ, CallType.Get), Localization.UiStrings.cz, CallType.Get), Localization.UiStrings.fa, CallType.Get, tesisdurumu & mimikdirektipi)
            Exit Sub
        End If

        ' The message names only the layer prefix, without the zone suffix that was actually
        ' searched for.
        MsgBox(tesisdurumu & Localization.UiStrings.arh, MsgBoxStyle.OkOnly)

    End Sub

    ''' <summary>
    ''' Runs the pre-checks for a new pole and returns the layer name it expects. As a side effect
    ''' it sets ObjLib.BlockInsertForm.BlockName. Unlike the Sub overload, the block name here uses
    ''' the conductor suffix mimikiletkentipi instead of the pole suffix. For ProUndergroundEstb,
    ''' kind gI and type gk, it sets BlockName to eQ &amp; fb and returns gK &amp; gH, with gn
    ''' appended when the last check applies. When the count limit fires, it returns Bx before any
    ''' BlockName is set.
    ''' </summary>
    Private Function gbblocktipiboy(ByVal getdireksecimi As ObjLib.DirekProp,
                               ByVal getprimersecondary As ObjLib.HesaplaTipi) As String


        Dim mimikdirektipi As String
        Dim mimikiletkentipi As String

        Dim tesisdurumu As String

        Dim direkcinsi As String


        ' The pole count runs only when the main form's gE property is True. Every entity on every
        ' layer of the eY collection is visited, and inserts whose TypeAlt is planlama_direk are
        ' counted.
        If CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.gE, CallType.Get) Then
            Dim taslakdirekadedi As Integer = 0
            For Each la As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.cZ, CallType.Get), Localization.UiStrings.cz, CallType.Get), Localization.UiStrings.eY, CallType.Get)
                If la.CollectionEntities.Count > 0 Then
                    For Each entityptr As IntPtr In la.CollectionEntities
                        ' Each stored pointer is a GCHandle pointer. FromIntPtr turns it back into
                        ' the handle, and Target yields the entity object; the handle itself is
                        ' left allocated.
                        Dim entityhandle As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(entityptr)
                        Dim ent As ObjLib.Entity = DirectCast(entityhandle.Target, ObjLib.Entity)
                        Select Case ent.Type
                            Case EntityType.Insert
                                If DirectCast(ent, ObjLib.BlockInsert).TypeAlt = EntityType.planlama_direk Then
                                    taslakdirekadedi += 1
                                End If
                        End Select
                    Next
                End If
            Next
            ' Only poles already in the drawing are counted, not the one being built here. With 11
            ' present, 11 > 10 stops the method with the ge message and ShowInfoMessage; with 10
            ' present, it continues.
            If taslakdirekadedi > 10 Then
                MsgBox(Localization.UiStrings.ge, MsgBoxStyle.OkOnly)
                App.Symbols.EntityExporter.ShowInfoMessage()
                Return Localization.UiStrings.Bx
            End If
        End If

        ' Applies when the zone is AreaRelatedPrimarySecondaryEstb and any layer whose name
        ' contains gG already holds entities. In that case the zone becomes ProWeakEstb, and the
        ' search stops at the first such layer.
        If getprimersecondary = ObjLib.HesaplaTipi.AreaRelatedPrimarySecondaryEstb Then
            Dim dasvarmi As Boolean = False
            For Each la As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.cZ, CallType.Get), Localization.UiStrings.cz, CallType.Get), Localization.UiStrings.eY, CallType.Get)
                If la.Name.Contains(Localization.UiStrings.gG) AndAlso la.CollectionEntities.Count > 0 Then
                    dasvarmi = True
                    Exit For
                End If
            Next
            If dasvarmi Then
                getprimersecondary = ObjLib.HesaplaTipi.ProWeakEstb
                ' Both the parameter and the description's property are set. The Select below
                ' works from the parameter.
                getdireksecimi.TesisDurumu = ObjLib.HesaplaTipi.ProWeakEstb
            End If
        End If

        mimikdirektipi = Localization.UiStrings.Bx
        mimikiletkentipi = Localization.UiStrings.Bx


        Dim tesisdurumu1 As ObjLib.HesaplaTipi = getprimersecondary

        ' The pole suffix and the conductor suffix agree for four zones:
        ' AreaRelatedPrimarySecondaryEstb, ProPrimarySecondaryEstb, ProSecondaryEstb and
        ' ProWeakEstb. For ProSecondaryEstbWithParallelRing, ProUndergroundEstb,
        ' ProDistributionEstb and ProMeasurementEstb, the conductor suffix is fb while the pole
        ' suffix differs.
        Select Case tesisdurumu1

            Case ObjLib.HesaplaTipi.AreaRelatedPrimarySecondaryEstb
                mimikdirektipi = Localization.UiStrings.fC
                mimikiletkentipi = Localization.UiStrings.fC
            Case ObjLib.HesaplaTipi.ProPrimarySecondaryEstb
                mimikdirektipi = Localization.UiStrings.fC
                mimikiletkentipi = Localization.UiStrings.fC
            Case ObjLib.HesaplaTipi.ProSecondaryEstb
                mimikdirektipi = Localization.UiStrings.fc
                mimikiletkentipi = Localization.UiStrings.fc
            Case ObjLib.HesaplaTipi.ProSecondaryEstbWithParallelRing
                mimikdirektipi = Localization.UiStrings.gg
                mimikiletkentipi = Localization.UiStrings.fb
            Case ObjLib.HesaplaTipi.ProWeakEstb
                mimikdirektipi = Localization.UiStrings.fb
                mimikiletkentipi = Localization.UiStrings.fb
            Case ObjLib.HesaplaTipi.ProUndergroundEstb
                mimikdirektipi = Localization.UiStrings.gH
                mimikiletkentipi = Localization.UiStrings.fb
            Case ObjLib.HesaplaTipi.ProDistributionEstb
                mimikdirektipi = Localization.UiStrings.fk
                mimikiletkentipi = Localization.UiStrings.fb
            Case ObjLib.HesaplaTipi.ProMeasurementEstb
                mimikdirektipi = Localization.UiStrings.gh
                mimikiletkentipi = Localization.UiStrings.fb

        End Select

        tesisdurumu = Localization.UiStrings.Bx
        ' Covers the kinds of the Sub overload plus eu and aD. For kind eS the layer prefix here
        ' is hj, whereas the Sub overload uses eS.
        direkcinsi = getdireksecimi.DirekCinsi

        Select Case getdireksecimi.GenelDirekTipi
            Case Localization.UiStrings.gI

                tesisdurumu = Localization.UiStrings.gK


                Select Case direkcinsi

                    Case Localization.UiStrings.gk, Localization.UiStrings.gL
                        ' BlockName is assigned through the type name ObjLib.BlockInsertForm, not
                        ' through an instance. The last value written stays there for later
                        ' readers of that member.
                        ObjLib.BlockInsertForm.BlockName = Localization.UiStrings.eQ & mimikiletkentipi
                    Case Else
                        ObjLib.BlockInsertForm.BlockName = Localization.UiStrings.eq & mimikiletkentipi
                End Select


            Case Localization.UiStrings.gi

                tesisdurumu = Localization.UiStrings.gl


                Select Case direkcinsi

                    Case Localization.UiStrings.gk, Localization.UiStrings.gL
                        ObjLib.BlockInsertForm.BlockName = Localization.UiStrings.eQ & mimikiletkentipi
                    Case Else
                        ObjLib.BlockInsertForm.BlockName = Localization.UiStrings.eq & mimikiletkentipi
                End Select


            Case Localization.UiStrings.gJ

                tesisdurumu = Localization.UiStrings.gM
                ObjLib.BlockInsertForm.BlockName = Localization.UiStrings.eQ & mimikiletkentipi
            Case Localization.UiStrings.gj

                tesisdurumu = Localization.UiStrings.gm
                Select Case direkcinsi

                    Case Localization.UiStrings.gk, Localization.UiStrings.gL
                        ObjLib.BlockInsertForm.BlockName = Localization.UiStrings.eQ & mimikiletkentipi
                    Case Else
                        ObjLib.BlockInsertForm.BlockName = Localization.UiStrings.eq & mimikiletkentipi
                End Select

            Case Localization.UiStrings.er

                tesisdurumu = Localization.UiStrings.er
                ObjLib.BlockInsertForm.BlockName = Localization.UiStrings.er & mimikiletkentipi
            Case Localization.UiStrings.eu

                tesisdurumu = Localization.UiStrings.eu
                ObjLib.BlockInsertForm.BlockName = Localization.UiStrings.eu & mimikiletkentipi

            Case Localization.UiStrings.eS

                tesisdurumu = Localization.UiStrings.hj
                ObjLib.BlockInsertForm.BlockName = Localization.UiStrings.eS

            Case Localization.UiStrings.eR

                tesisdurumu = Localization.UiStrings.gN
                ObjLib.BlockInsertForm.BlockName = Localization.UiStrings.eR & mimikiletkentipi

            Case Localization.UiStrings.et

                tesisdurumu = Localization.UiStrings.gN
                ObjLib.BlockInsertForm.BlockName = Localization.UiStrings.et & mimikiletkentipi

            Case Localization.UiStrings.BP

                tesisdurumu = Localization.UiStrings.gN
                ObjLib.BlockInsertForm.BlockName = Localization.UiStrings.BP & mimikiletkentipi

            Case Localization.UiStrings.aD

                tesisdurumu = Localization.UiStrings.gN
                ObjLib.BlockInsertForm.BlockName = Localization.UiStrings.aD & mimikiletkentipi

        End Select

        ' The returned name has the same prefix-plus-pole-suffix form the Sub overload searches
        ' for. For example, kind gI with zone ProPrimarySecondaryEstb gives gK & fC.
        tesisdurumu = tesisdurumu & mimikdirektipi

        ' Applies when classplanlama.ProjeSebekeTesisDurumu is 0 and some layer whose name
        ' contains gG holds entities. Then gn is appended, so the example above becomes gK & fC &
        ' gn.
        If classplanlama.ProjeSebekeTesisDurumu = 0 Then
            Dim dasgismi As Boolean = False
            For Each la As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.cZ, CallType.Get), Localization.UiStrings.cz, CallType.Get), Localization.UiStrings.eY, CallType.Get)
                If la.Name.Contains(Localization.UiStrings.gG) AndAlso la.CollectionEntities.Count > 0 Then
                    dasgismi = True
                    Exit For
                End If
            Next
            If dasgismi Then
                tesisdurumu = tesisdurumu & Localization.UiStrings.gn
            End If
        End If

        Return tesisdurumu

    End Function

    ''' <summary>
    ''' Refills the type list for the chosen kind. Setting PoleTypeCombo.SelectedIndex raises that
    ''' combo's SelectedIndexChanged, which rebuilds HeightCombo, so one kind change updates both
    ''' lists. For kind er the default is index 3, the fourth of seven entries (aNF). Every other
    ''' listed kind starts at index 0, and a kind not listed leaves the type list empty.
    ''' </summary>
    Private Sub newComboDirekTipi_SelectedIndexChanged(ByVal sender As System.Object,
                                                       ByVal e As System.EventArgs) Handles PoleKindCombo.SelectedIndexChanged


        ' Clearing first keeps the new kind's types from mixing with those of the previous kind.
        PoleTypeCombo.Items.Clear()
        Select Case PoleKindCombo.Text
            Case Localization.UiStrings.gI


                PoleTypeCombo.Items.Clear()

                PoleTypeCombo.Items.AddRange(New Object() {Localization.UiStrings.JJ,
                                                                Localization.UiStrings.gk,
                                                                Localization.UiStrings.gL,
                                                                Localization.UiStrings.jK})

                PoleTypeCombo.SelectedIndex = 0

            Case Localization.UiStrings.gi


                PoleTypeCombo.Items.Clear()

                PoleTypeCombo.Items.AddRange(New Object() {Localization.UiStrings.JJ,
                                                                Localization.UiStrings.gk,
                                                                Localization.UiStrings.gL,
                                                                Localization.UiStrings.jK})
                PoleTypeCombo.SelectedIndex = 0

            Case Localization.UiStrings.gJ


                PoleTypeCombo.Items.Clear()

                PoleTypeCombo.Items.AddRange(New Object() {Localization.UiStrings.gk,
                                                                Localization.UiStrings.aNc,
                                                                Localization.UiStrings.aLO,
                                                                Localization.UiStrings.aND})

                PoleTypeCombo.SelectedIndex = 0

            Case Localization.UiStrings.gj

                PoleTypeCombo.Items.Clear()
                PoleTypeCombo.Items.Clear()

                PoleTypeCombo.Items.AddRange(New Object() {Localization.UiStrings.JJ,
                                                                Localization.UiStrings.gk,
                                                                Localization.UiStrings.gL,
                                                                Localization.UiStrings.jk})
                PoleTypeCombo.SelectedIndex = 0

            Case Localization.UiStrings.er

                PoleTypeCombo.Items.Clear()
                PoleTypeCombo.Items.AddRange(New Object() {Localization.UiStrings.aNd,
                                                               Localization.UiStrings.aNE,
                                                               Localization.UiStrings.aNe,
                                                               Localization.UiStrings.aNF,
                                                               Localization.UiStrings.aNf,
                                                               Localization.UiStrings.aNG,
                                                                Localization.UiStrings.aNg})

                PoleTypeCombo.SelectedIndex = 3


        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the height list from the current kind and type. Concrete types generate entries in
    ''' loops, steel types filter the shared Direk_travers_tipleri collections, and the remaining
    ''' types add fixed lists. A default entry is then chosen. For kinds gI and gi, a minimum from
    ''' classplanlama may then replace that default by setting Text.
    ''' </summary>
    Private Sub comboDirekCinsi_SelectedIndexChanged(ByVal sender As System.Object, _
                                                      ByVal e As System.EventArgs) Handles PoleTypeCombo.SelectedIndexChanged


        ' Every branch below only adds, so the clear is what keeps entries from a previous type
        ' out of the list.
        HeightCombo.Items.Clear()

        Dim DireklerHesapList() As Double = {1.5, 2.0, 2.5, 3.0, 3.5}
        Dim selecteddirekancretype1 As String
        Dim selecteddirekcins As String

        selecteddirekancretype1 = PoleKindCombo.Text


        Select Case selecteddirekancretype1

            Case Localization.UiStrings.gI

                selecteddirekcins = PoleTypeCombo.Text

                Select Case selecteddirekcins

                    Case Localization.UiStrings.gk

                        ' Each pole height from 9 to 25 is tried against the cases, and a height
                        ' that matches no case adds nothing. Each value i / 100 is a Double: 150
                        ' gives 1.5 and 400 gives 4. Its text uses the current culture's decimal
                        ' separator.
                        For gbetondirekboy As Integer = 9 To 25

                            Select Case gbetondirekboy
                                ' Height 9 alone uses the akx prefix without the number. The
                                ' values 150 to 350 step 50 give five entries (1.5 to 3.5), and
                                ' 400 to 3500 step 100 give thirty-two (4 to 35), 37 entries in
                                ' all.
                                Case 9

                                    For i As Integer = 150 To 350 Step 50
                                        HeightCombo.Items.Add(Localization.UiStrings.akx & i / 100)
                                    Next

                                    For i As Integer = 400 To 3500 Step 100
                                        HeightCombo.Items.Add(Localization.UiStrings.akx & i / 100)
                                    Next

                                ' Heights 10 and 11 get the same 37 values, each entry written as
                                ' height & FD & value, for example 10 & FD & 1.5.
                                Case 10, 11

                                    For i As Integer = 150 To 350 Step 50
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next

                                    For i As Integer = 400 To 3500 Step 100
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next

                                ' These cases compare the integer height with Localization
                                ' strings, so each string is converted to a number for the
                                ' comparison. Here 200 to 350 gives four values and 400 to 3500
                                ' gives thirty-two, 36 entries per matching height.
                                Case Localization.UiStrings.pv, Localization.UiStrings.pW, Localization.UiStrings.pw

                                    For i As Integer = 200 To 350 Step 50
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next
                                    For i As Integer = 400 To 3500 Step 100
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next

                                Case Localization.UiStrings.pX, Localization.UiStrings.px

                                    For i As Integer = 200 To 350 Step 50
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next
                                    For i As Integer = 400 To 3300 Step 100
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next

                                ' Ranges shrink from case to case. Here 300 to 350 gives 3 and
                                ' 3.5, and 400 to 3000 gives 4 to 30, 2 + 27 = 29 entries per
                                ' matching height.
                                Case Localization.UiStrings.pY, Localization.UiStrings.py

                                    For i As Integer = 300 To 350 Step 50
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next
                                    For i As Integer = 400 To 3000 Step 100
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next

                                Case Localization.UiStrings.pZ

                                    For i As Integer = 300 To 350 Step 50
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next
                                    For i As Integer = 400 To 2600 Step 100
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next

                                ' No half values below 4 for these heights; 400 to 2600 gives 23
                                ' entries, 4 to 26.
                                Case Localization.UiStrings.ol, Localization.UiStrings.pz
                                    For i As Integer = 400 To 2600 Step 100
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next

                                ' 600 to 2500 step 100 gives 20 entries, 6 to 25, again with no
                                ' half values.
                                Case Localization.UiStrings.QA, Localization.UiStrings.Qa, Localization.UiStrings.QB, Localization.UiStrings.nf
                                    For i As Integer = 600 To 2500 Step 100
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next

                            End Select

                        Next

                    Case Localization.UiStrings.JJ

                        Select Case PoleKindCombo.Text

                            Case Localization.UiStrings.gI

                                ' Under kind gI this list is added whole, with no region or
                                ' duplicate filtering.
                                HeightCombo.Items.AddRange(Direk_travers_tipleri.ag_demir_direklist)

                            Case Localization.UiStrings.gi

                                HeightCombo.Items.AddRange(Direk_travers_tipleri.ag_og_demir_direklist)

                            Case Else

                                Dim secilenbolge As Integer = IceLoadRegionCombo.Text
                                If secilenbolge > 3 Then secilenbolge = 3

                                For Each demirdirek As Direk_travers_tipleri.DirekTipleri In Direk_travers_tipleri.DemirdirekTipleriCollection

                                    If demirdirek.Bolge = 0 Or demirdirek.Bolge = secilenbolge Then

                                        If demirdirek.Gerilim = Localization.UiStrings.gI And _
                                            demirdirek.Tipi = Localization.UiStrings.JJ Then

                                            If demirdirek.poz.Contains(Localization.UiStrings.aNt) = True Then
                                                If HeightCombo.Items.Contains(demirdirek.ADI) = False Then

                                                    HeightCombo.Items.Add(demirdirek.ADI)

                                                End If
                                            End If
                                        End If

                                    End If

                                Next

                        End Select

                    Case Localization.UiStrings.jK

                        Select Case PoleKindCombo.Text

                            Case Localization.UiStrings.gI

                                ' The galvanized list for kind gI is likewise added whole, without
                                ' filtering.
                                HeightCombo.Items.AddRange(Direk_travers_tipleri.ag_galvaniz_direklist)

                            Case Localization.UiStrings.gi

                                HeightCombo.Items.AddRange(Direk_travers_tipleri.ag_og_galvaniz_direklist)

                            Case Else

                                For Each demirdirek As Direk_travers_tipleri.DirekTipleri In Direk_travers_tipleri.DemirdirekTipleriCollection

                                    If demirdirek.Bolge = 0 Or demirdirek.Bolge = IceLoadRegionCombo.Text Then

                                        If demirdirek.Gerilim = Localization.UiStrings.gI And _
                                            demirdirek.Tipi = Localization.UiStrings.jK Then
                                            If demirdirek.poz.Contains(Localization.UiStrings.aNU) = True Then
                                                If HeightCombo.Items.Contains(demirdirek.ADI) = False Then

                                                    HeightCombo.Items.Add(demirdirek.ADI)

                                                End If
                                            End If

                                        End If
                                    End If
                                Next

                        End Select

                    Case Localization.UiStrings.gL

                        ' A fixed list of thirty entries, identical to the gL list used under kind
                        ' gi.
                        HeightCombo.Items.AddRange(New Object() {Localization.UiStrings.aNu,
                                                                    Localization.UiStrings.aNV,
                                                                    Localization.UiStrings.aNv,
                                                                    Localization.UiStrings.aNW,
                                                                    Localization.UiStrings.aNw,
                                                                    Localization.UiStrings.aNX,
                                                                    Localization.UiStrings.aNx,
                                                                    Localization.UiStrings.aNY,
                                                                    Localization.UiStrings.bB,
                                                                    Localization.UiStrings.aNy,
                                                                    Localization.UiStrings.aNZ,
                                                                    Localization.UiStrings.aNz,
                                                                    Localization.UiStrings.anA,
                                                                    Localization.UiStrings.ana,
                                                                    Localization.UiStrings.anB,
                                                                    Localization.UiStrings.anb,
                                                                    Localization.UiStrings.anC,
                                                                    Localization.UiStrings.anc,
                                                                    Localization.UiStrings.anD,
                                                                    Localization.UiStrings.[and],
                                                                    Localization.UiStrings.bb,
                                                                    Localization.UiStrings.anE,
                                                                    Localization.UiStrings.ane,
                                                                    Localization.UiStrings.anF,
                                                                    Localization.UiStrings.anf,
                                                                    Localization.UiStrings.anG,
                                                                    Localization.UiStrings.ang,
                                                                    Localization.UiStrings.anH,
                                                                    Localization.UiStrings.anh,
                                                                    Localization.UiStrings.anI})

                End Select

            Case Localization.UiStrings.gi

                Select Case PoleTypeCombo.Text

                    Case Localization.UiStrings.gk

                        ' Under kind gi the heights run 10 to 25. Heights 10 and 11 start at 200
                        ' (2) instead of 150, so they get 4 + 32 = 36 entries instead of the 37
                        ' they get under gI.
                        For gbetondirekboy As Integer = 10 To 25

                            Select Case gbetondirekboy
                                Case 9
                                    For i As Integer = 150 To 350 Step 50
                                        HeightCombo.Items.Add(Localization.UiStrings.akx & i / 100)
                                    Next
                                    For i As Integer = 400 To 3500 Step 100
                                        HeightCombo.Items.Add(Localization.UiStrings.akx & i / 100)
                                    Next

                                Case 10, 11
                                    For i As Integer = 200 To 350 Step 50
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next
                                    For i As Integer = 400 To 3500 Step 100
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next

                                Case Localization.UiStrings.pv, Localization.UiStrings.pW, Localization.UiStrings.pw

                                    For i As Integer = 200 To 350 Step 50
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next
                                    For i As Integer = 400 To 3500 Step 100
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next

                                Case Localization.UiStrings.pX, Localization.UiStrings.px

                                    For i As Integer = 200 To 350 Step 50
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next
                                    For i As Integer = 400 To 3300 Step 100
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next

                                Case Localization.UiStrings.pY, Localization.UiStrings.py

                                    For i As Integer = 300 To 350 Step 50
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next
                                    For i As Integer = 400 To 3000 Step 100
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next

                                Case Localization.UiStrings.pZ

                                    For i As Integer = 300 To 350 Step 50
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next
                                    For i As Integer = 400 To 2600 Step 100
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next

                                Case Localization.UiStrings.ol, Localization.UiStrings.pz

                                    For i As Integer = 400 To 2600 Step 100
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next

                                Case Localization.UiStrings.QA, Localization.UiStrings.Qa, Localization.UiStrings.QB, Localization.UiStrings.nf

                                    For i As Integer = 600 To 2500 Step 100
                                        HeightCombo.Items.Add(gbetondirekboy & Localization.UiStrings.FD & i / 100)
                                    Next

                            End Select

                        Next

                    Case Localization.UiStrings.JJ

                        Select Case PoleKindCombo.Text
                            Case Localization.UiStrings.gi

                                ' Keeps an item when all of these hold: Bolge is 0 or equals the
                                ' ice load region text, Gerilim is gi, Tipi is JJ, and poz
                                ' contains aNt. The Contains test on ADI prevents duplicate names.
                                ' Or and And evaluate both sides, so the region text is converted
                                ' for every item.
                                For Each demirdirek2 As Direk_travers_tipleri.DirekTipleri In Direk_travers_tipleri.DemirdirekTipleriCollection

                                    If demirdirek2.Bolge = 0 Or demirdirek2.Bolge = IceLoadRegionCombo.Text Then

                                        If demirdirek2.Gerilim = Localization.UiStrings.gi And _
                                            demirdirek2.Tipi = Localization.UiStrings.JJ Then
                                            If demirdirek2.poz.Contains(Localization.UiStrings.aNt) = True Then
                                                If HeightCombo.Items.Contains(demirdirek2.ADI) = False Then

                                                    HeightCombo.Items.Add(demirdirek2.ADI)

                                                End If
                                            End If

                                        End If
                                    End If
                                Next

                        End Select

                    Case Localization.UiStrings.jK

                        Select Case PoleKindCombo.Text
                            Case Localization.UiStrings.gi

                                For Each demirdirek2 As Direk_travers_tipleri.DirekTipleri In Direk_travers_tipleri.DemirdirekTipleriCollection

                                    ' Before filtering, an item whose ADI contains akW and whose
                                    ' poz contains aNU gets Tipi set to jK, so it passes the Tipi
                                    ' test just below in the same pass. The filter then accepts
                                    ' poz containing aNt or aNU and also requires ADI to contain
                                    ' akW.
                                    If demirdirek2.ADI.Contains(Localization.UiStrings.akW) And demirdirek2.poz.Contains(Localization.UiStrings.aNU) Then
                                        demirdirek2.Tipi = Localization.UiStrings.jK

                                    End If


                                    If demirdirek2.Bolge = 0 Or demirdirek2.Bolge = IceLoadRegionCombo.Text Then

                                        If demirdirek2.Gerilim = Localization.UiStrings.gi And demirdirek2.Tipi = Localization.UiStrings.jK Then
                                            If demirdirek2.poz.Contains(Localization.UiStrings.aNt) = True Or demirdirek2.poz.Contains(Localization.UiStrings.aNU) = True Then
                                                If HeightCombo.Items.Contains(demirdirek2.ADI) = False And demirdirek2.ADI.Contains(Localization.UiStrings.akW) Then

                                                    HeightCombo.Items.Add(demirdirek2.ADI)

                                                End If
                                            End If
                                        End If
                                    End If

                                Next

                        End Select

                    Case Localization.UiStrings.gL

                        HeightCombo.Items.AddRange(New Object() {Localization.UiStrings.aNu,
                                                                   Localization.UiStrings.aNV,
                                                                   Localization.UiStrings.aNv,
                                                                   Localization.UiStrings.aNW,
                                                                   Localization.UiStrings.aNw,
                                                                   Localization.UiStrings.aNX,
                                                                   Localization.UiStrings.aNx,
                                                                   Localization.UiStrings.aNY,
                                                                   Localization.UiStrings.bB,
                                                                   Localization.UiStrings.aNy,
                                                                   Localization.UiStrings.aNZ,
                                                                   Localization.UiStrings.aNz,
                                                                   Localization.UiStrings.anA,
                                                                   Localization.UiStrings.ana,
                                                                   Localization.UiStrings.anB,
                                                                   Localization.UiStrings.anb,
                                                                   Localization.UiStrings.anC,
                                                                   Localization.UiStrings.anc,
                                                                   Localization.UiStrings.anD,
                                                                   Localization.UiStrings.[and],
                                                                   Localization.UiStrings.bb,
                                                                   Localization.UiStrings.anE,
                                                                   Localization.UiStrings.ane,
                                                                   Localization.UiStrings.anF,
                                                                   Localization.UiStrings.anf,
                                                                   Localization.UiStrings.anG,
                                                                   Localization.UiStrings.ang,
                                                                   Localization.UiStrings.anH,
                                                                   Localization.UiStrings.anh,
                                                                   Localization.UiStrings.anI})

                End Select

            Case Localization.UiStrings.gJ

                Select Case PoleTypeCombo.Text

                    Case Localization.UiStrings.gk

                        ' Both concrete lists are added in turn, with the first list's entries
                        ' placed ahead of the second's.
                        HeightCombo.Items.AddRange(Direk_travers_tipleri.ayd_beton_I_list)
                        HeightCombo.Items.AddRange(Direk_travers_tipleri.ayd_beton_II_list)

                    Case Localization.UiStrings.aND

                        HeightCombo.Items.AddRange(New Object() {Localization.UiStrings.anN,
                                                                   Localization.UiStrings.ann,
                                                                   Localization.UiStrings.anO,
                                                                   Localization.UiStrings.ano,
                                                                   Localization.UiStrings.anP,
                                                                   Localization.UiStrings.anp,
                                                                   Localization.UiStrings.anQ,
                                                                   Localization.UiStrings.anq,
                                                                   Localization.UiStrings.anR,
                                                                   Localization.UiStrings.anr,
                                                                   Localization.UiStrings.anS})

                    Case Localization.UiStrings.aNc

                        ' The single and the double galvanized lists are added in that order.
                        HeightCombo.Items.AddRange(Direk_travers_tipleri.ayd_galv_sac_listesi)
                        HeightCombo.Items.AddRange(Direk_travers_tipleri.ayd_galv_sac_cift_listesi)

                    Case Localization.UiStrings.aLO

                        ' Entries are built as prefix & number & suffix. Prefix ans gets all five
                        ' suffixes for every number from 50 to 150 in steps of 10, which gives 11
                        ' × 5 = 55 entries.
                        For i As Integer = 50 To 150 Step 10
                            HeightCombo.Items.Add(Localization.UiStrings.ans & i & Localization.UiStrings.anT)
                            HeightCombo.Items.Add(Localization.UiStrings.ans & i & Localization.UiStrings.ant)
                            HeightCombo.Items.Add(Localization.UiStrings.ans & i & Localization.UiStrings.anU)
                            HeightCombo.Items.Add(Localization.UiStrings.ans & i & Localization.UiStrings.anu)
                            HeightCombo.Items.Add(Localization.UiStrings.ans & i & Localization.UiStrings.anV)
                        Next

                        ' Prefixes anv, anW and anw each get three suffixes for 50 and 60, four
                        ' for 70 and 80, and five for 90 to 150. That gives 6 + 8 + 35 = 49
                        ' entries per prefix, and 55 + 3 × 49 = 202 entries for type aLO in all.
                        For i As Integer = 50 To 60 Step 10
                            HeightCombo.Items.Add(Localization.UiStrings.anv & i & Localization.UiStrings.anT)
                            HeightCombo.Items.Add(Localization.UiStrings.anv & i & Localization.UiStrings.ant)
                            HeightCombo.Items.Add(Localization.UiStrings.anv & i & Localization.UiStrings.anU)
                        Next

                        For i As Integer = 70 To 80 Step 10
                            HeightCombo.Items.Add(Localization.UiStrings.anv & i & Localization.UiStrings.anT)
                            HeightCombo.Items.Add(Localization.UiStrings.anv & i & Localization.UiStrings.ant)
                            HeightCombo.Items.Add(Localization.UiStrings.anv & i & Localization.UiStrings.anU)
                            HeightCombo.Items.Add(Localization.UiStrings.anv & i & Localization.UiStrings.anu)
                        Next

                        For i As Integer = 90 To 150 Step 10
                            HeightCombo.Items.Add(Localization.UiStrings.anv & i & Localization.UiStrings.anT)
                            HeightCombo.Items.Add(Localization.UiStrings.anv & i & Localization.UiStrings.ant)
                            HeightCombo.Items.Add(Localization.UiStrings.anv & i & Localization.UiStrings.anU)
                            HeightCombo.Items.Add(Localization.UiStrings.anv & i & Localization.UiStrings.anu)
                            HeightCombo.Items.Add(Localization.UiStrings.anv & i & Localization.UiStrings.anV)
                        Next

                        For i As Integer = 50 To 60 Step 10
                            HeightCombo.Items.Add(Localization.UiStrings.anW & i & Localization.UiStrings.anT)
                            HeightCombo.Items.Add(Localization.UiStrings.anW & i & Localization.UiStrings.ant)
                            HeightCombo.Items.Add(Localization.UiStrings.anW & i & Localization.UiStrings.anU)
                        Next

                        For i As Integer = 70 To 80 Step 10
                            HeightCombo.Items.Add(Localization.UiStrings.anW & i & Localization.UiStrings.anT)
                            HeightCombo.Items.Add(Localization.UiStrings.anW & i & Localization.UiStrings.ant)
                            HeightCombo.Items.Add(Localization.UiStrings.anW & i & Localization.UiStrings.anU)
                            HeightCombo.Items.Add(Localization.UiStrings.anW & i & Localization.UiStrings.anu)
                        Next

                        For i As Integer = 90 To 150 Step 10
                            HeightCombo.Items.Add(Localization.UiStrings.anW & i & Localization.UiStrings.anT)
                            HeightCombo.Items.Add(Localization.UiStrings.anW & i & Localization.UiStrings.ant)
                            HeightCombo.Items.Add(Localization.UiStrings.anW & i & Localization.UiStrings.anU)
                            HeightCombo.Items.Add(Localization.UiStrings.anW & i & Localization.UiStrings.anu)
                            HeightCombo.Items.Add(Localization.UiStrings.anW & i & Localization.UiStrings.anV)
                        Next

                        For i As Integer = 50 To 60 Step 10
                            HeightCombo.Items.Add(Localization.UiStrings.anw & i & Localization.UiStrings.anT)
                            HeightCombo.Items.Add(Localization.UiStrings.anw & i & Localization.UiStrings.ant)
                            HeightCombo.Items.Add(Localization.UiStrings.anw & i & Localization.UiStrings.anU)
                        Next

                        For i As Integer = 70 To 80 Step 10
                            HeightCombo.Items.Add(Localization.UiStrings.anw & i & Localization.UiStrings.anT)
                            HeightCombo.Items.Add(Localization.UiStrings.anw & i & Localization.UiStrings.ant)
                            HeightCombo.Items.Add(Localization.UiStrings.anw & i & Localization.UiStrings.anU)
                            HeightCombo.Items.Add(Localization.UiStrings.anw & i & Localization.UiStrings.anu)
                        Next

                        For i As Integer = 90 To 150 Step 10
                            HeightCombo.Items.Add(Localization.UiStrings.anw & i & Localization.UiStrings.anT)
                            HeightCombo.Items.Add(Localization.UiStrings.anw & i & Localization.UiStrings.ant)
                            HeightCombo.Items.Add(Localization.UiStrings.anw & i & Localization.UiStrings.anU)
                            HeightCombo.Items.Add(Localization.UiStrings.anw & i & Localization.UiStrings.anu)
                            HeightCombo.Items.Add(Localization.UiStrings.anw & i & Localization.UiStrings.anV)
                        Next

                End Select

            Case Localization.UiStrings.er

                Select Case PoleTypeCombo.Text

                    ' Kind er maps each type to a fixed set of entries. Only type aNF preselects
                    ' one: index 4, the fifth of its five entries (aOa).
                    Case Localization.UiStrings.aNd
                        HeightCombo.Items.Add(Localization.UiStrings.aNd)

                    Case Localization.UiStrings.aNE
                        HeightCombo.Items.Add(Localization.UiStrings.anX)

                    Case Localization.UiStrings.aNe
                        HeightCombo.Items.Add(Localization.UiStrings.anx)
                        HeightCombo.Items.Add(Localization.UiStrings.anY)

                    Case Localization.UiStrings.aNF
                        HeightCombo.Items.Add(Localization.UiStrings.any)
                        HeightCombo.Items.Add(Localization.UiStrings.anZ)
                        HeightCombo.Items.Add(Localization.UiStrings.anz)
                        HeightCombo.Items.Add(Localization.UiStrings.aOA)
                        HeightCombo.Items.Add(Localization.UiStrings.aOa)
                        HeightCombo.SelectedIndex = 4

                    Case Localization.UiStrings.aNf
                        HeightCombo.Items.Add(Localization.UiStrings.any)
                        HeightCombo.Items.Add(Localization.UiStrings.aOA)
                        HeightCombo.Items.Add(Localization.UiStrings.aOa)

                    Case Localization.UiStrings.aNG
                        HeightCombo.Items.Add(Localization.UiStrings.aOB)
                        HeightCombo.Items.Add(Localization.UiStrings.aOb)
                        HeightCombo.Items.Add(Localization.UiStrings.aOC)
                        HeightCombo.Items.Add(Localization.UiStrings.aOc)
                        HeightCombo.Items.Add(Localization.UiStrings.aOD)
                        HeightCombo.Items.Add(Localization.UiStrings.aOd)
                        HeightCombo.Items.Add(Localization.UiStrings.aOE)
                        HeightCombo.Items.Add(Localization.UiStrings.aOe)
                        HeightCombo.Items.Add(Localization.UiStrings.aOF)

                    Case Localization.UiStrings.aNg
                        HeightCombo.Items.Add(Localization.UiStrings.aOB)
                        HeightCombo.Items.Add(Localization.UiStrings.aOb)
                        HeightCombo.Items.Add(Localization.UiStrings.aOC)
                        HeightCombo.Items.Add(Localization.UiStrings.aOc)
                        HeightCombo.Items.Add(Localization.UiStrings.aOD)
                        HeightCombo.Items.Add(Localization.UiStrings.aOd)
                        HeightCombo.Items.Add(Localization.UiStrings.aOE)

                End Select
        End Select

        ' This runs after every branch and picks the first entry only when no branch chose an
        ' index. The Text assignments below can then replace it for kinds gI and gi.
        If HeightCombo.Items.Count > 0 AndAlso HeightCombo.SelectedIndex < 0 Then HeightCombo.SelectedIndex = 0


        ' For kind gI, the first of akv, akw, akX or akY found in the type text sets a preferred
        ' height through Text. For example, a type containing akX gets akx &
        ' classplanlama.MinimumBetonDirekTepe. The ElseIf order decides the result when a type
        ' text contains more than one of these strings.
        If PoleKindCombo.Text = Localization.UiStrings.gI Then
            'Ozel boy secimi

            If PoleTypeCombo.Text.Contains(Localization.UiStrings.akv) Then

                HeightCombo.Text = Localization.UiStrings.akW & classplanlama.MinAgDemirDirek

            ElseIf PoleTypeCombo.Text.Contains(Localization.UiStrings.akw) Then

                HeightCombo.Text = classplanlama.MinAgDemirDirek

            ElseIf PoleTypeCombo.Text.Contains(Localization.UiStrings.akX) Then

                HeightCombo.Text = Localization.UiStrings.akx & classplanlama.MinimumBetonDirekTepe

            ElseIf PoleTypeCombo.Text.Contains(Localization.UiStrings.akY) Then

                HeightCombo.Text = Localization.UiStrings.anA

            End If

        End If


        ' Kind gi uses the same tests with the gi minimums. For akX the text is
        ' DirekOgMinDirekBoyu & FD & MinimumBetonDirekTepeOG, which matches the height & FD &
        ' value form the loops above produce.
        If PoleKindCombo.Text = Localization.UiStrings.gi Then
            'Ozel boy secimi

            If PoleTypeCombo.Text.Contains(Localization.UiStrings.akv) Then

                HeightCombo.Text = Localization.UiStrings.akW & classplanlama.MinOgDemirDirek

            ElseIf PoleTypeCombo.Text.Contains(Localization.UiStrings.akw) Then

                HeightCombo.Text = classplanlama.MinOgDemirDirek

            ElseIf PoleTypeCombo.Text.Contains(Localization.UiStrings.akX) Then

                HeightCombo.Text = classplanlama.DirekOgMinDirekBoyu & Localization.UiStrings.FD & classplanlama.MinimumBetonDirekTepeOG

            ElseIf PoleTypeCombo.Text.Contains(Localization.UiStrings.akY) Then

                HeightCombo.Text = Localization.UiStrings.anf

            End If

        End If

    End Sub


    ''' <summary>
    ''' Seeds the region text and the zone index from classplanlama, then selects the first pole
    ''' kind, which starts the type and height cascade. The row list and count are reset as well.
    ''' </summary>
    Private Sub FormLoad(sender As Object, e As EventArgs) Handles MyBase.Load

        IceLoadRegionCombo.Text = classplanlama.BuzyukuBolge
        ' tesistipi has to be a valid index into ZoneCombo's items, because an out-of-range
        ' SelectedIndex throws.
        ZoneCombo.SelectedIndex = classplanlama.tesistipi

        PoleKindCombo.SelectedIndex = 0

        ' Clearing the list drops only the references; any controls already inside ConductorGroup
        ' are not removed here.
        Label_iletken_list.Clear()
        count = 1

    End Sub

    ''' <summary>
    ''' A count above 7 means seven rows already exist, so an eighth is refused before the selection
    ''' dialog opens. Otherwise the dialog is opened for ConductorLabel.
    ''' </summary>
    Private Sub Buttoniletken_Click(sender As Object, e As EventArgs) Handles ConductorButton.Click

        If count > 7 Then
            MsgBox(Localization.UiStrings.arI)
            Exit Sub
        End If

        iletkenformac(ConductorLabel)


    End Sub

    ''' <summary>
    ''' Opens the shared conductor selection form modally and turns its first result into an
    ''' iletken_history_type. The form is created once and kept in classplanlama.iletkenform. Its
    ''' result list is cleared before showing so an earlier choice cannot be picked up again. Its
    ''' button shows HD while open and mN afterwards. If the user adds nothing, label1 is left
    ''' untouched.
    ''' </summary>
    Public Sub iletkenformac(label1 As Label)

        If classplanlama.iletkenform Is Nothing Then classplanlama.iletkenform = New iletkensecimi
        classplanlama.iletkenform.EklenenKesitList.Clear()
        classplanlama.iletkenform.ButtonDraw.Text = Localization.UiStrings.HD
        classplanlama.iletkenform.Width = 310
        ' ShowDialog blocks until the selection form closes, so the result list is read only after
        ' the user has finished.
        classplanlama.iletkenform.ShowDialog()
        classplanlama.iletkenform.ButtonDraw.Text = Localization.UiStrings.mN


        If classplanlama.iletkenform.EklenenKesitList.Count <> 0 Then

            ' Only item 0 is used, even if the form added more. The record is split on ';' into
            ' thirteen fields, indices 0 to 12, in the order the assignments below read them.
            ' Fewer fields raise an index error. Fields 1 and 2 must be Boolean text, and fields
            ' 5, 6, 7 and 12 must be integer text, or the conversions throw.
            Dim biraraya As String = classplanlama.iletkenform.EklenenKesitList.Item(0)

            Dim bolunmusagstr() As String = biraraya.Split(CChar(";"))
            Dim newkablotipi As New ObjLib.iletken_history_type

            newkablotipi.AG2 = bolunmusagstr(0)
            newkablotipi.CheckGevsekBag = CBool(bolunmusagstr(1))
            newkablotipi.CheckToprak = CBool(bolunmusagstr(2))
            newkablotipi.CheckToprakKesit = CStr(bolunmusagstr(3))
            newkablotipi.ComboCinsi = CStr(bolunmusagstr(4))
            newkablotipi.ComboKabloAdedi = CInt(bolunmusagstr(5))
            newkablotipi.ComboGerilim = CInt(bolunmusagstr(6))
            newkablotipi.ComboTesisDurumu = CInt(bolunmusagstr(7))
            newkablotipi.ComboIletkenTertibi = CStr((bolunmusagstr(8)))
            newkablotipi.ComboKabloTipi = CStr(bolunmusagstr(9))
            newkablotipi.ComboSebekeTuru = CStr(bolunmusagstr(10))
            newkablotipi.DosemeSekli = CStr(bolunmusagstr(11))
            newkablotipi.ComboDevreAdedi_ = CInt(bolunmusagstr(12))

            ' The label text joins ComboIletkenTertibi, ComboSebekeTuru, DosemeSekli and
            ' ComboTesisDurumu with ari, arJ and arJ, and ends with HM. This runs before the
            ' branch below, so ConductorLabel itself also shows the most recently chosen spec.
            label1.Text = newkablotipi.ComboIletkenTertibi & Localization.UiStrings.ari & newkablotipi.ComboSebekeTuru & Localization.UiStrings.arJ & newkablotipi.DosemeSekli & Localization.UiStrings.arJ & newkablotipi.ComboTesisDurumu.ToString & Localization.UiStrings.HM

            ' A new row is added only when this method is called for ConductorLabel. When it is
            ' called from an existing row's button, that row gets the new text and spec.
            If label1 Is ConductorLabel Then
                yeniiletkensatiriekle(newkablotipi)
            Else
                label1.Tag = newkablotipi
            End If

        End If


    End Sub


    ''' <summary>
    ''' Adds one conductor row: a gray label whose Tag holds the spec, and a small button to its
    ''' right whose Tag is that label. Row n, added while count is n, places the label at Top 22 +
    ''' 24n and the button 2 pixels higher. For example, the first row sits at 46 and 44, the
    ''' seventh at 190 and 188. Both controls are appended to their lists together, which keeps
    ''' index i of each list on the same row.
    ''' </summary>
    Public Sub yeniiletkensatiriekle(ByVal soniletken As ObjLib.iletken_history_type)

        ' This repeats the check in Buttoniletken_Click.
        If count > 7 Then
            MsgBox(Localization.UiStrings.arI)
            Exit Sub
        End If


        Dim Label_iletken1 As New Label

        Label_iletken1.AutoSize = False
        ' Width 296 from Left 6 ends at 302, which leaves a 6-pixel gap before the button at Left
        ' 308.
        Label_iletken1.Width = 296
        Label_iletken1.Left = 6
        Label_iletken1.Top = 22 + count * 24
        Label_iletken1.Visible = True
        Label_iletken1.Tag = soniletken
        Label_iletken1.BackColor = Color.FromArgb(224, 224, 224)
        ConductorGroup.Controls.Add(Label_iletken1)
        Label_iletken_list.Add(Label_iletken1)


        Dim Buttoniletkenmodify1 As New Button
        Buttoniletkenmodify1.Width = 21
        Buttoniletkenmodify1.Left = 308
        Buttoniletkenmodify1.Top = 20 + count * 24
        Buttoniletkenmodify1.Visible = True
        Buttoniletkenmodify1.Text = Localization.UiStrings.amX
        Buttoniletkenmodify1.Tag = Label_iletken1
        Buttoniletkenmodify1.BackColor = Color.FromArgb(255, 255, 255)
        ConductorGroup.Controls.Add(Buttoniletkenmodify1)
        Buttoniletkenmodify_list.Add(Buttoniletkenmodify1)

        ' A left click sends this row's label, read back from the button's Tag, to iletkenformac.
        AddHandler Buttoniletkenmodify1.Click,
            Sub()

                iletkenformac(Buttoniletkenmodify1.Tag)

            End Sub

        ' A right-click removes the row's label and button and decrements count. The remaining
        ' rows are moved up to close the gap.
        AddHandler Buttoniletkenmodify1.MouseDown,
            Sub(sender As Object, e As System.Windows.Forms.MouseEventArgs)


                ' MouseDown fires for every button, but only the right button removes the row;
                ' left clicks reach the Click handler above.
                If e.Button = MouseButtons.Right Then

                    ConductorGroup.Controls.Remove(Label_iletken1)
                    ConductorGroup.Controls.Remove(Buttoniletkenmodify1)

                    ' Both lists are edited together, so the shared indexing the re-layout loop
                    ' below relies on is kept.
                    Label_iletken_list.Remove(Label_iletken1)
                    Buttoniletkenmodify_list.Remove(Buttoniletkenmodify1)

                    Label_iletken1 = Nothing
                    Buttoniletkenmodify1 = Nothing

                    ' After the decrement, the next added row lands right below the last remaining
                    ' one. For example, with two rows left count is 3, and the next label goes to
                    ' Top 94.
                    count -= 1

                    ' Rows are repositioned from list position, counting from 1. For example, with
                    ' rows at 46, 70 and 94, removing the middle one moves the last row up to 70.
                    For i As Integer = 0 To Label_iletken_list.Count - 1
                        Label_iletken_list(i).Top = 22 + (i + 1) * 24
                        Buttoniletkenmodify_list(i).Top = 20 + (i + 1) * 24
                    Next

                End If
            End Sub

        ' The increment comes after the row is placed, so the new row used the old value for its
        ' position.
        count += 1

    End Sub


    ''' <summary>
    ''' Parallel lists of the rows' labels and edit buttons, where the same index belongs to the
    ''' same row. The add button reads each conductor spec from the Tags in the first list.
    ''' </summary>
    Dim Label_iletken_list As New List(Of Label)
    Dim Buttoniletkenmodify_list As New List(Of Button)


    ''' <summary>
    ''' Removes every conductor row and resets count to 1, so the next row is placed at the top
    ''' position again. ConductorLabel's text and any templates already stored in classplanlama are
    ''' not changed.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles ResetButton.Click

        For Each label1 As Label In Label_iletken_list
            ConductorGroup.Controls.Remove(label1)
            label1 = Nothing
        Next

        For Each button1 As Button In Buttoniletkenmodify_list
            ConductorGroup.Controls.Remove(button1)
            button1 = Nothing
        Next


        Label_iletken_list.Clear()
        Buttoniletkenmodify_list.Clear()
        count = 1

    End Sub

End Class
End Namespace
