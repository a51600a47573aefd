' Gathers 2D and 3D polylines from layers whose names match a resource filter and looks up a block
' insert for each by a numeric id read from the polyline. It sums their lengths per pair of a
' block-supplied row label and a polyline-supplied column key. It then builds a text table of
' per-cell length and trapezoid-area-times-length values with row, column and grand totals, copies
' it to the clipboard and drives a late-bound COM object. A nested closure class handles
' context-menu clicks that rewrite the tags of the CustomPanel controls on a tab page and resize
' them.
Imports System.Runtime.InteropServices
Imports ObjLib

Namespace galneza
Partial Public Class tabedasform
    Inherits System.Windows.Forms.Form

    Private Sub CopyVolumeReport(sender As Object, e As System.EventArgs) Handles ButtonTwentyTwo.Click
        Dim lines As New List(Of PolyLineObj)
        Dim lineIds As New List(Of String)
        ' Layers come from three chained late-bound property gets on the active document, and only
        ' layers whose upper-cased name contains the resource string are scanned.
        For Each l As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, My.Resources.DocMemberA, CallType.Get), My.Resources.DocMemberB, CallType.Get), My.Resources.LayersMember, CallType.Get)
            If l.Name.ToUpper.Contains(My.Resources.METRAJCİZGİSİLEAYNIATTRIBUTE) Then
                For Each elehandle In l.CollectionEntities
                    ' Each layer entity is stored as the IntPtr of a GCHandle, so the handle is
                    ' rebuilt from the pointer and its Target is the entity object.
                    Dim tempelement As GCHandle = GCHandle.FromIntPtr(elehandle)
                    Dim templine As ObjLib.Entity = tempelement.Target
                    If templine.Type = ObjLib.EntityType.Polyline AndAlso (templine.TypeAlt = PolyLineTypesAlt.POLYLINE_2D Or templine.TypeAlt = PolyLineTypesAlt.POLYLINE_3D) Then
                        Dim line As ObjLib.PolyLineObj = templine
                        ' The first attribute key containing Bitir is only recorded inside the
                        ' loop and removed afterwards, so the Keys collection is never changed
                        ' while it is being enumerated; any exception here is swallowed and the
                        ' polyline is still processed.
                        Dim keytodelete As String = My.Resources.Bos
                        Try
                            For Each k As String In line.Attributes.Keys
                                If k.Contains(My.Resources.Bitir) Then
                                    keytodelete = k
                                    Exit For
                                End If
                            Next
                            If (Not keytodelete = My.Resources.Bos) Then
                                line.Attributes.Remove(keytodelete)
                            End If
                        Catch ex As Exception
                        End Try
                        ' A method named by resource is called late-bound on a member of the main
                        ' form with the polyline, and returns a list of strings. Only its first
                        ' string is used: it must split on "|" into more than 9 fields, and field
                        ' 8 becomes the id. lines and lineIds are only appended together, so index
                        ' i refers to the same polyline in both.
                        Dim llst As List(Of String) = CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, My.Resources.MainFormMember, CallType.Get), My.Resources.ReadLineAttrMember, CallType.Method, line)
                        If llst.Count > 0 Then
                            Dim sp() As String = llst(0).Split("|")
                            If sp.Count > 9 Then
                                lineIds.Add(sp(8))
                                lines.Add(line)
                            End If
                        End If
                    End If
                Next
            End If
        Next
        Dim wolist1 As New List(Of String)
        If lineIds.Count > 0 Then
            For i As Integer = 0 To lineIds.Count - 1
                ' CInt throws if field 8 is not numeric, which ends the whole handler before
                ' anything reaches the clipboard.
                Dim handident As Integer = CInt(lineIds(i))
                Dim kesit As String = My.Resources.KesitTag_MetrajiStringi
                ' The row label defaults to the resource text and is replaced by the block's
                ' attribute value only when a block with that attribute is found.
                Dim blk As BlockInsert = FindBlockInsert(handident)
                If Not blk Is Nothing AndAlso blk.Attributes.ContainsKey(My.Resources.KesitTagi) Then
                    kesit = blk.Attributes(My.Resources.KesitTagi).DefaultValue
                End If
                Dim l As PolyLineObj = lines(i)
                Dim txt1 As String = My.Resources.Bos
                Dim txt2 As String = My.Resources.Bos
                If Not blk Is Nothing AndAlso blk.Attributes.ContainsKey(My.Resources.KesitTagi) Then
                    kesit = blk.Attributes(My.Resources.KesitTagi).DefaultValue
                End If
                If l.Attributes.ContainsKey(My.Resources.Yapıalnı) Then
                    txt1 = l.Attributes(My.Resources.Yapıalnı).DefaultValue
                End If
                If l.Attributes.ContainsKey(My.Resources.Kesitsahibi) Then
                    txt2 = l.Attributes(My.Resources.Kesitsahibi).DefaultValue
                End If
                ' Later steps split each entry on "|" and read fields 0 to 3, using field 0 as the
                ' row key, field 1 as the column key, field 2 as comma-separated dimensions and
                ' field 3 as a number, so this concatenation must produce that layout.
                wolist1.Add(kesit & My.Resources.Cizgi & handident & My.Resources.VE & txt1 & My.Resources.Bitir & txt2 & My.Resources.Bitir & l.Lenght)
            Next
        End If
        Dim Wolist2 As New List(Of String)
        Dim Wolist3 As New List(Of String)
        ' Wolist3 and Wolist2 collect distinct row keys and column keys in first-seen order, and
        ' that order fixes the row and column order of the table.
        For Each wo In wolist1
            Dim blokparse() As String = wo.Split("|"c)
            If Not Wolist2.Contains(blokparse(1)) Then
                Wolist2.Add(blokparse(1))
            End If
            If Not Wolist3.Contains(blokparse(0)) Then
                Wolist3.Add(blokparse(0))
            End If
        Next
        Dim Wolist4 As New List(Of String)

        ' Every row and column pair gets an entry, even when nothing matches; such a pair has a
        ' total of 0 and empty dimension text. When several entries match, the lengths are summed
        ' and the dimension text of the last one is kept.
        For Each wop1 In Wolist3
            For Each wop2 In Wolist2
                Dim tptal As Double = 0
                Dim timdent As String = My.Resources.Bos
                For Each wo In wolist1
                    Dim blockparse() As String = wo.Split("|"c)
                    If wop2 = blockparse(1) And blockparse(0) = wop1 Then
                        tptal = tptal + CDbl(blockparse(3))
                        timdent = blockparse(2)
                    End If
                Next
                Wolist4.Add(wop1 & My.Resources.Bitir & wop2 & My.Resources.Bitir & timdent & My.Resources.Bitir & tptal)
            Next
        Next
        'wo4 table stands

        Dim wolist6 As New List(Of String())
        For Each wop1 In Wolist3

            ' A VB array bound is inclusive, so alb has Wolist2.Count + 1 slots: slot 0 holds the
            ' row key, and slots 1 onward follow the Wolist2 order.
            Dim alb(Wolist2.Count) As String
            alb(0) = wop1
            Dim o As Integer = 1
            For Each wop2 In Wolist2
                For Each wn As String In Wolist4
                    Dim wosp() As String = wn.Split("|"c)
                    If wosp(0) = wop1 And wosp(1) = wop2 Then

                        ' The dimension text and the total are joined with Bitir here and split on
                        ' "|" again further down, so the two separators must agree.
                        alb(o) = wosp(2) & My.Resources.Bitir & wosp(3)
                    End If
                Next
                o = o + 1
            Next

            wolist6.Add(alb)
        Next

        ' The first output line lists the column keys as headers.
        Dim altı As String = My.Resources.HucreAyrac
        For Each wo As String In Wolist2
            altı = altı & wo & My.Resources.BaslikAyrac
        Next
        altı = altı & System.Environment.NewLine
        altı = altı & My.Resources.TBodyStart
        For Each wo As String In Wolist2
            Dim tnat As String = My.Resources.Bos
            ' The dimension text for the area line comes from the first Wolist4 entry in that
            ' column, whatever its row.
            For o As Integer = 0 To Wolist4.Count - 1
                Dim pr() As String = Wolist4(o).Split("|"c)
                If pr(1) = wo Then
                    tnat = pr(2)
                    Exit For
                End If
            Next
            ' Empty or short dimension text splits into fewer than three parts, which leaves the
            ' area at 0. For example, "300,200,150" becomes (3 + 2) × 1.5 / 2 = 3.75.
            Dim tat() As String = tnat.Split(","c)
            Dim tpl As Double = 0
            If tat.Count > 2 Then
                tpl = ((CDbl(tat(0)) / 100 + CDbl(tat(1)) / 100) * (CDbl(tat(2)) / 100)) / 2 'trapez formülü alan hesabı
            End If
            altı = altı & Math.Round(tpl, 2) & My.Resources.BaslikAyrac
        Next
        altı = altı & System.Environment.NewLine
        altı = altı & My.Resources.TBodyMid
        For Each wo As String In Wolist2
            altı = altı & My.Resources.TBodyTdSat
        Next
        altı = altı & My.Resources.TliMid & System.Environment.NewLine
        Dim sbt As Double = 0
        For Each tst() As String In wolist6


            ' Each data row writes its key and then a length and a value for every column, ends
            ' with the row sum, and adds that sum to the grand total sbt.
            altı = altı & tst(0) & My.Resources.HucreAyrac
            Dim somet As Double = 0
            For o As Integer = 1 To tst.Count - 1
                ' Field 0 holds the comma-separated dimensions and field 1 the summed length. For
                ' example, "200,100,150" with length 10 gives ((2 + 1) × 1.5 / 2) × 10 = 22.5.
                Dim split2() As String = tst(o).Split("|"c)(0).Split(","c)
                Dim lenght As Double = CDbl(tst(o).Split("|"c)(1))

                Dim pldr As Double = 0
                If split2.Count > 2 Then
                    Dim r As Double = CDbl(split2(0)) / 100
                    Dim w As Double = CDbl(split2(1)) / 100
                    Dim d As Double = CDbl(split2(2)) / 100
                    pldr = (((r + w) * (d)) / 2) * lenght
                End If
                altı = altı & Math.Round(lenght, 2).ToString & My.Resources.HucreAyrac & Math.Round(pldr, 2).ToString & My.Resources.HucreAyrac
                somet = somet + pldr
            Next
            altı = altı & My.Resources.HucreAyrac & Math.Round(somet, 2) & System.Environment.NewLine
            sbt = sbt + somet
        Next
        ' The footer line gives each column's total length, summed over all rows from Wolist4
        ' field 3.
        For Each wo As String In Wolist2
            Dim sott As Double = 0
            For o As Integer = 0 To Wolist4.Count - 1

                Dim spl() As String = Wolist4(o).Split("|"c)
                If spl(1) = wo Then
                    sott = sott + CDbl(spl(3))
                End If
            Next
            altı = altı & My.Resources.HucreAyrac & Math.Round(sott, 2) & My.Resources.HucreAyrac
        Next
        'satır toplam yaz
        altı = altı & System.Environment.NewLine & My.Resources.TfootMid & Math.Round(sbt, 2)
        ' The table text goes to the clipboard before the COM automation below starts.
        Clipboard.SetText(altı)
        lines = Nothing
        lineIds = Nothing
        Wolist2 = Nothing
        Dim xlsap As Object, wbss As Object
        ' A COM object is created late-bound from the ProgID held in resources. Its first item is
        ' reached through three chained gets, two properties are set to 1, a method is invoked on
        ' an item looked up by the resource name, another method is invoked, and two flags are set
        ' to True.
        xlsap = CreateObject(My.Resources.EXCELLBekleme, My.Resources.Bos)
        wbss = CallByName(CallByName(CallByName(xlsap, My.Resources.ExcelMemberA, CallType.Get), My.Resources.ExcelMemberB, CallType.Get), My.Resources.ExcelMemberC, CallType.Get)(1)
        CallByName(CallByName(xlsap, My.Resources.ExcelMemberD, CallType.Get), My.Resources.ExcelMemberE, CallType.Let, 1)
        CallByName(CallByName(xlsap, My.Resources.ExcelMemberD, CallType.Get), My.Resources.ExcelMemberF, CallType.Let, 1)
        CallByName(CallByName(wbss, My.Resources.ExcelMemberG, CallType.Get, My.Resources.METRAJTAKİP), My.Resources.ExcelMemberH, CallType.Method)
        CallByName(CallByName(xlsap, My.Resources.ExcelMemberI, CallType.Get), My.Resources.ExcelMemberJ, CallType.Method)
        CallByName(xlsap, My.Resources.ExcelMemberK, CallType.Let, True)
        CallByName(xlsap, My.Resources.ExcelMemberL, CallType.Let, True)
        wbss = Nothing
        xlsap = Nothing
    End Sub

    ''' <summary>
    ''' Scans layers whose names contain a different resource string for block inserts whose
    ''' registration attribute, read through Val, equals hh, and returns the first one found or
    ''' Nothing. Val returns 0 for text with no leading digits, so an id of 0 can match such a
    ''' block.
    ''' </summary>
    Private Function FindBlockInsert(hh As Integer) As BlockInsert
        For Each l As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, My.Resources.DocMemberA, CallType.Get), My.Resources.DocMemberB, CallType.Get), My.Resources.LayersMember, CallType.Get)
            If l.Name.ToUpper.Contains(My.Resources.METRAJBLOKULAMAALANI) Then
                For Each elehandle In l.CollectionEntities
                    Dim tempelement As GCHandle = GCHandle.FromIntPtr(elehandle)
                    Dim tempblock As ObjLib.Entity = tempelement.Target
                    If tempblock.Type = ObjLib.EntityType.Block AndAlso tempblock.TypeAlt = BlockTypeAlt.BLOCK_INSERT Then
                        Dim insb As BlockInsert = tempblock
                        If Not insb.Attributes Is Nothing AndAlso insb.Attributes.ContainsKey(My.Resources.BLOKTAGKAYITISMİ) Then
                            Dim v As Integer = Val(insb.Attributes(My.Resources.BLOKTAGKAYITISMİ).DefaultValue)
                            If hh = v Then
                                Return insb
                            End If
                        End If
                    End If
                Next

            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Holds the tab page and owner form that the ToolStrip ItemClicked handler works on. The copy
    ''' constructor takes only HostTab, so OwnerForm stays Nothing until it is assigned.
    ''' </summary>
    Friend NotInheritable Class ContextMenuClosure
        Public HostTab As TabPage
        Public OwnerForm As tabedasform
        Public Sub New(other As ContextMenuClosure)
            If Not other Is Nothing Then
                HostTab = other.HostTab
            End If
        End Sub
        'Şekilde MPanelAdi+Parent Panel Adı
        'Şekil Pos ve Size de AParent üzerindeki Pos Size olmalı
        Friend Sub OnToolStripItemClicked(sender As Object, e As ToolStripItemClickedEventArgs)
            ' One reserved item tag resets every CustomPanel on the host tab, and any other tag is
            ' matched against a single panel's name.
            Dim clickedmi As ToolStripMenuItem = e.ClickedItem
            If e.ClickedItem.Tag = My.Resources.KucugeBoyutlandirI Then
                For Each k As Control In Me.HostTab.Controls
                    If k.GetType = GetType(CustomPanel) Then
                        Dim pk As CustomPanel = k
                        ' The panel tag is read as ";"-separated text with the panel name in field
                        ' 1, and the tag is rebuilt around that name.
                        Dim mtk As String = pk.Tag.ToString.Split(";")(1) 'PanelAdı belirliyor
                        pk.Tag = My.Resources.Formtag + mtk + My.Resources.Formtag2
                        If Not pk.ReferansForm Is Nothing Then 'Referansform nothingden farklı ise
                            Dim ts As ToolStrip = Nothing
                            ' The first ToolStrip on the attached form whose tag differs from the
                            ' global marker is moved onto the panel. A WinForms control has only
                            ' one parent, so adding it to pk.Controls takes it off the form.
                            For Each c As Control In CallByName(pk.ReferansForm, My.Resources.ControlsMember, CallType.Get)
                                If c.GetType = GetType(ToolStrip) AndAlso c.Tag <> My.Resources.ToolStripGLobal Then
                                    ts = c
                                    Exit For
                                End If
                            Next
                            ts.Dock = DockStyle.None
                            ts.AutoSize = False
                            ts.Left = 0
                            ts.Width = 1000
                            pk.Controls.Add(ts)
                            ts.Visible = True
                            ts.BringToFront()
                            CallByName(pk.ReferansForm, My.Resources.ToolStripResetMember, CallType.Method)
                            ' Clearing ReferansForm makes later clicks read the panel's own Tag at
                            ' the Else branch instead of querying a form.
                            pk.ReferansForm = Nothing
                        End If
                    End If
                Next
                ' Panels are resized on the owner form's EdsTabPage rather than HostTab, so
                ' OwnerForm must be set before this branch runs.
                ObjLib.ActiveDocumentHost.panellerResize(OwnerForm.EdsTabPage)
            Else
                For Each k As Control In Me.HostTab.Controls
                    If k.GetType = GetType(CustomPanel) Then
                        Dim ckl As CustomPanel = k
                        Dim tgs As String = My.Resources.Bos
                        If ckl.ReferansForm Is Nothing Then
                            tgs = ckl.Tag
                        Else
                            tgs = CallByName(ckl.ReferansForm, My.Resources.CanvWorPoMember, CallType.Get)
                        End If
                        ' The tag, or the text read from the attached form's property, must hold
                        ' at least four ";"-separated fields with integers in fields 0, 2 and 3,
                        ' or CInt and indexing throw.
                        Dim pars() As String = tgs.Split(";")
                        Dim st As Integer = CInt(pars(0))
                        Dim PanelAdi As String = pars(1)
                        Dim lef As Integer = CInt(pars(2))
                        Dim tpk As Integer = CInt(pars(3))
                        If clickedmi.Tag = PanelAdi Then
                            'parçala
                            If st Then
                                tgs = My.Resources.FormPanelTag + PanelAdi + My.Resources.TagAyrac + CStr(lef) + My.Resources.TagAyrac + CStr(tpk)
                            Else
                                tgs = My.Resources.Formtag + PanelAdi + My.Resources.TagAyrac + CStr(lef) + My.Resources.TagAyrac + CStr(tpk)
                            End If
                            ckl.Tag = tgs
                            If Not ckl.ReferansForm Is Nothing Then
                                ' The rebuilt tag is written both to the panel and to the attached
                                ' form, so the two stay in step, and the loop stops after the
                                ' first matching panel.
                                CallByName(ckl.ReferansForm, My.Resources.CanvWorPoMember, CallType.Let, tgs)
                            End If
                            ObjLib.ActiveDocumentHost.panellerResize(Me.HostTab)
                            Exit For
                        End If
                    End If
                Next
            End If

        End Sub
    End Class

End Class
End Namespace
