' Builds and refreshes the planning tab's toolbar state from the active document. BuildEngelMenu
' fills a dropdown with numbered commands, and bfGuncelle switches and reloads the unit-price book
' chosen in a combo box, then clears the conductor history that depends on it. The two epsg
' routines keep the datum and coordinate combo boxes, and the map buttons, in step with the
' document's EPSG code. layerleriekle builds layer symbols when the document lacks some layers.
' Most routines first check for a shared PlanlamaTab or active document and return early when it
' is missing.
Imports ObjLib.EXPLORER1
Imports SharpKml.Dom
Imports WeifenLuo.WinFormsUI.Docking
Imports ObjLib
Imports Tao.OpenGl
Imports System.Math
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb


Namespace Planlama
Partial Public Class classplanlama


    ''' <summary>
    ''' Clears the dropdown first, so calling this again rebuilds the menu instead of adding
    ''' duplicates. It then adds 21 items and 4 separators. Each item carries a numeric Tag from 301
    ''' to 326 that identifies its command. Items are added in display order, not tag order, so a
    ''' new entry must keep its own unique tag wherever it is placed.
    ''' </summary>
    Private Shared Sub BuildEngelMenu()
        PlanlamaTab.ToolStripEngel.DropDownItems.Clear()
        With PlanlamaTab.ToolStripEngel.DropDownItems
            Dim menuItem As ToolStripMenuItem = New ToolStripMenuItem
            Dim separator As ToolStripSeparator
            menuItem.Text = Localization.UiStrings.cN
            menuItem.Tag = 302
            .Add(menuItem)
            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cn
            menuItem.Tag = 320
            .Add(menuItem)

            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cO
            menuItem.Tag = 310
            .Add(menuItem)

            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.co
            menuItem.Tag = 316
            .Add(menuItem)

            ' ToolStripSeparator draws only a line, so the Text set here and at the other
            ' separators is not displayed.
            separator = New ToolStripSeparator
            separator.Text = Localization.UiStrings.Bx
            .Add(separator)
            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cP
            menuItem.Tag = 301
            .Add(menuItem)



            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cp
            menuItem.Tag = 321
            .Add(menuItem)
            separator = New ToolStripSeparator
            separator.Text = Localization.UiStrings.Bx
            .Add(separator)

            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cQ
            menuItem.Tag = 303
            .Add(menuItem)
            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cq
            menuItem.Tag = 304
            .Add(menuItem)
            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cR
            menuItem.Tag = 313
            .Add(menuItem)

            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cr
            menuItem.Tag = 312
            .Add(menuItem)
            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cS
            menuItem.Tag = 309
            .Add(menuItem)

            separator = New ToolStripSeparator
            separator.Text = Localization.UiStrings.Bx
            .Add(separator)
            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cs
            menuItem.Tag = 305
            .Add(menuItem)
            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cT
            menuItem.Tag = 306
            .Add(menuItem)
            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.ct
            menuItem.Tag = 307
            .Add(menuItem)

            separator = New ToolStripSeparator
            separator.Text = Localization.UiStrings.Bx
            .Add(separator)
            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cU
            menuItem.Tag = 311
            .Add(menuItem)

            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cu
            menuItem.Tag = 322
            .Add(menuItem)

            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cV
            menuItem.Tag = 308
            .Add(menuItem)

            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cv
            menuItem.Tag = 323
            .Add(menuItem)

            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cW
            menuItem.Tag = 324
            .Add(menuItem)

            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cw
            menuItem.Tag = 325
            .Add(menuItem)

            menuItem = New ToolStripMenuItem
            menuItem.Text = Localization.UiStrings.cX
            menuItem.Tag = 326
            .Add(menuItem)
        End With
    End Sub

    ''' <summary>
    ''' Returns a new w by h ARGB bitmap filled with one flat light grey. Both gradient stops are
    ''' (240,240,240), so the vertical gradient has no visible change. The brush and Graphics are
    ''' disposed before returning, and the caller owns the bitmap. Zero or negative sizes make the
    ''' Bitmap constructor throw.
    ''' </summary>
    Public Shared Function GetToolStripImage(ByVal w As Integer, ByVal h As Integer) As Image
        Dim bitmap As Bitmap = New Bitmap(w, h, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim r As Rectangle = New Rectangle(0, 0, w, h)
        Dim br As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(r, Drawing.Color.FromArgb(240, 240, 240), Drawing.Color.FromArgb(240, 240, 240), Drawing2D.LinearGradientMode.Vertical)
        Dim g As Drawing.Graphics = Drawing.Graphics.FromImage(bitmap)
        g.FillRectangle(br, r)
        g.Dispose()
        br.Dispose()
        Return bitmap

    End Function
    ''' <summary>
    ''' Reloads the unit-price book named by the combo text, then clears everything tied to the
    ''' previous book. It does nothing when no document is active.
    ''' </summary>
    Public Shared Sub bfGuncelle(ByVal combotext As Object)
        If DocumentHost.ActiveDoc1 Is Nothing Then Exit Sub

        If combotext = Localization.UiStrings.Bx Then
            combotext = Localization.UiStrings.cx
        End If


        Dim strParaArray()


        Dim ref_year As String
        Dim strArray(), cbNew As String
        cbNew = combotext
        strParaArray = New String() {Localization.UiStrings.Bx}

        ' Text containing cY is normalised by replacing bz with cy and split on underscores, and
        ' the kind becomes cY. Any other text is split on spaces, so "X 2021" gives kind "X" and
        ' year "2021". Both branches read element 1, so the text needs at least two parts or an
        ' IndexOutOfRangeException is thrown.
        If cbNew.ToUpper.Contains(Localization.UiStrings.cY) Then
            cbNew = cbNew.Replace(Localization.UiStrings.bz, Localization.UiStrings.cy)
            strArray = cbNew.Split("_")
            cbNew = Localization.UiStrings.cY
            ref_year = strArray(1)

        Else
            strArray = cbNew.Split(" ")
            cbNew = strArray(0)
            ref_year = strArray(1)

        End If
        ' Walks the layers reached through three late-bound property reads and stops at the first
        ' layer that has entities.
        For Each l As ObjLib.Layers In CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.cZ, CallType.Get), Localization.UiStrings.cz, CallType.Get), Localization.UiStrings.DA, CallType.Get)
            If l.CollectionEntities.Count > 0 Then
                Exit For
            End If
        Next



        If cbNew = Localization.UiStrings.CJ Then
            SecilenBirimFiyatKitabi = classplanlama.bf_tedas_2021
        End If


        ' If the selected book is Nothing or fails to read, bf_tedas_2021 becomes the selection
        ' and is read instead. An exception from that fallback read is not caught and leaves this
        ' method before the history is cleared.
        Try 'yüklenmemişse
            If SecilenBirimFiyatKitabi IsNot Nothing Then
                SecilenBirimFiyatKitabi.birimfiyatoku()
            Else
                SecilenBirimFiyatKitabi = classplanlama.bf_tedas_2021
                SecilenBirimFiyatKitabi.birimfiyatoku()
            End If

        Catch ex As Exception
            SecilenBirimFiyatKitabi = classplanlama.bf_tedas_2021
            SecilenBirimFiyatKitabi.birimfiyatoku()
        End Try
        ' Conductor history belongs to the previous price book. The in-memory list and the nine
        ' saved slots (keys DC & 1 to DC & 9) are both cleared before the history menu is rebuilt,
        ' so the menu shows the empty state.
        iletken_history.Clear()
        For i = 1 To 9
            SaveSetting(Localization.UiStrings.DB, Localization.UiStrings.Db, Localization.UiStrings.DC & i, Localization.UiStrings.Bx)
        Next
        App.Symbols.CableTools.RebuildHistoryMenu()

        PlanlamaTab.ToolStripButtonIletken.DropDownItems.Clear()
        ' Persists the chosen book's CL and BIRIM_VERILER values with SaveSetting, so later reads
        ' of these settings pick up the current book.
        SaveSetting(Localization.UiStrings.bv, Localization.UiStrings.CI, Localization.UiStrings.Ci, SecilenBirimFiyatKitabi.CL)
        SaveSetting(Localization.UiStrings.bv, Localization.UiStrings.CI, Localization.UiStrings.Cj, SecilenBirimFiyatKitabi.BIRIM_VERILER)
    End Sub

    ' epsg koda göre datum değiştirme
    Public Shared Sub epsg_kode_guncelle()

        ' An EPSG code of 0 means no projection is set. The datum combo is then the only control
        ' enabled, and the map buttons stay off. Any nonzero code locks the datum combo, enables
        ' the map buttons and refreshes the map check state.
        Dim epsg As Integer = DocumentHost.ActiveDoc1.epsg_kod
        If epsg = 0 Then
            PlanlamaTab.ToolStripComboDatum.Enabled = True
            PlanlamaTab.ToolStripButton3.Enabled = False
            PlanlamaTab.ToolButtonHarita.Enabled = False
            PlanlamaTab.ToolHaritaCheckButton.Enabled = False
        Else
            PlanlamaTab.ToolStripComboDatum.Enabled = False
            PlanlamaTab.ToolStripButton3.Enabled = False
            PlanlamaTab.ToolButtonHarita.Enabled = True
            PlanlamaTab.ToolHaritaCheckButton.Enabled = True
            PlanlamaTab.mapcheckstatus()
        End If
        Dim idx As Integer = 0
        ' Disabled for every code here, and re-enabled only in Case 0, so the datum can be picked
        ' only while the code is 0.
        PlanlamaTab.ToolStripComboDatum.Enabled = False
        ' Each code sets idx, its position in the coordinate combo, and a coarser datum combo
        ' index shared by a consecutive run of codes: 23035 to 23038 use 2, 5253 to 5259 use 3,
        ' and 2319 to 2325 use 4. For example, 23037 gives idx 4 and datum index 2. A code not
        ' listed leaves the datum selection unchanged and sets the coordinate combo to 0.
        Select Case epsg
            Case 0
                idx = 0

                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 0
                PlanlamaTab.ToolStripComboDatum.Enabled = True
            Case 4326
                idx = 1
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 1
            Case 23035
                idx = 2
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 2
            Case 23036
                idx = 3
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 2
            Case 23037
                idx = 4
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 2
            Case 23038
                idx = 5
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 2
            Case 5253
                idx = 6
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 3
            Case 5254
                idx = 7
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 3
            Case 5255
                idx = 8
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 3
            Case 5256
                idx = 9
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 3
            Case 5257
                idx = 10
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 3
            Case 5258
                idx = 11
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 3
            Case 5259
                idx = 12
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 3
            Case 2319
                idx = 13
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 4
            Case 2320
                idx = 14
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 4
            Case 2321
                idx = 15
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 4
            Case 2322
                idx = 16
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 4
            Case 2323
                idx = 17
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 4
            Case 2324
                idx = 18
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 4
            Case 2325
                idx = 19
                PlanlamaTab.ToolStripComboDatum.SelectedIndex = 4
        End Select
        PlanlamaTab.TooLComboCoordinat.SelectedIndex = idx

    End Sub
    ''' <summary>
    ''' Puts both combos back to their first entry. When the document's code is 0, it applies the
    ''' same enable pattern as epsg_kode_guncelle. For any other code, control enablement is left as
    ''' it was. It returns without changes when the planning tab does not exist.
    ''' </summary>
    Public Shared Sub epsg_kode_guncelle_reset()
        If PlanlamaTab Is Nothing Then
            Exit Sub
        End If

        Dim epsg As Integer = DocumentHost.ActiveDoc1.epsg_kod
        If epsg = 0 Then
            PlanlamaTab.ToolStripComboDatum.Enabled = True
            PlanlamaTab.ToolStripButton3.Enabled = False
            PlanlamaTab.ToolButtonHarita.Enabled = False
            PlanlamaTab.ToolHaritaCheckButton.Enabled = False
        End If

        PlanlamaTab.TooLComboCoordinat.SelectedIndex = 0

        PlanlamaTab.ToolStripComboDatum.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Builds layer symbols and refreshes the layer view only when a document is active and at
    ''' least one of the late-bound DE lookups returns False.
    ''' </summary>
    Public Shared Sub layerleriekle()
        If Not DocumentHost.ActiveDoc1 Is Nothing Then
            ' Every term reads the same three-step property chain and calls DE with a different
            ' argument. VB And does not short-circuit, so all seven lookups run before CBool and
            ' Not decide the result.
            If Not CBool(CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.cZ, CallType.Get), Localization.UiStrings.cz, CallType.Get), Localization.UiStrings.DE, CallType.Get, Localization.UiStrings.De) And
                         CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.cZ, CallType.Get), Localization.UiStrings.cz, CallType.Get), Localization.UiStrings.DE, CallType.Get, Localization.UiStrings.DF) And
                         CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.cZ, CallType.Get), Localization.UiStrings.cz, CallType.Get), Localization.UiStrings.DE, CallType.Get, Localization.UiStrings.Df) And
                         CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.cZ, CallType.Get), Localization.UiStrings.cz, CallType.Get), Localization.UiStrings.DE, CallType.Get, Localization.UiStrings.DF) And
                         CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.cZ, CallType.Get), Localization.UiStrings.cz, CallType.Get), Localization.UiStrings.DE, CallType.Get, Localization.UiStrings.DG) And
                         CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.cZ, CallType.Get), Localization.UiStrings.cz, CallType.Get), Localization.UiStrings.DE, CallType.Get, Localization.UiStrings.Dg) And
                         CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.cZ, CallType.Get), Localization.UiStrings.cz, CallType.Get), Localization.UiStrings.DE, CallType.Get, Localization.UiStrings.DH)) Then

                Dim gorunur As Boolean = CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.cZ, CallType.Get), Localization.UiStrings.cz, CallType.Get), Localization.UiStrings.DE, CallType.Get, Localization.UiStrings.Dh)
                classplanlama.layer_sembol_yap()
                DocumentHost.formag.layerupdate()
            End If
        End If
    End Sub

End Class
End Namespace
