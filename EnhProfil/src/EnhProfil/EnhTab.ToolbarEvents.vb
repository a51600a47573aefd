' Handles the toolbar and menu events of the EnhTab form and adds two route helpers. Choosing a
' template refills the function combo. Recalculation clears each pole's flag and rebuilds the
' profile while keeping the viewport. The pole combo stores either a number or a looked-up value.
' One routine removes entities of one type from every layer, and another finds the nearest point
' on a route. Option Compare Text makes every string "=" here ignore case, including the
' template-name matching and the combo-item matching.
Option Compare Text
Imports System.Runtime.InteropServices
Imports Drafting
Imports ObjLib
Imports ProjectText

Namespace EnhProfil
Partial Public Class EnhTab
    Inherits System.Windows.Forms.Form

#Region "EnhTabs"
    Private Sub ApplyTemplateAndRefresh(v As Object, w As EventArgs) Handles ToolStripComboSablon.SelectedIndexChanged
        ' Any exception, including SelectedIndex = 0 on an empty function list, ends the handler
        ' and its message is shown.
        Try
            ActiveDoc1.ld = ActiveMainform1.gh.jo.Fy(ToolStripComboSablon.SelectedItem)

            ' The message does not stop the handler, so a zero count goes on and sets
            ' _currentIndex to -1.
            If ActiveDoc1.ld.lE = 0 Then MsgBox(TextResources.QM)

            _currentIndex = ActiveDoc1.ld.lE - 1

            Dim MyProjeBilgi As ProjeBilgiTip = ActiveDoc1.Dr.DS

            ActiveDoc1.Dr.DS = MyProjeBilgi
            ' Returns before TipProjeRegen if DR.dm is Nothing, so the function combo keeps its
            ' old items.
            If ActiveMainform1.DR.dm Is Nothing Then Exit Sub
            TipProjeRegen()

            Dim myGorev As List(Of String) = ActiveMainform1.DR.dm.iJ

            ToolStripFonksiyon.Enabled = True
            ToolStripFonksiyon.Items.Clear()
            ' Each known entry adds its own display text, in the order of the list. Entries that
            ' match none of the branches add nothing, so the combo can hold fewer items than
            ' myGorev.
            For Each myItem As String In myGorev
                If myItem = TextResources.ij Then
                    ToolStripFonksiyon.Items.Add((TextResources.FA))
                ElseIf myItem = TextResources.iN Then
                    ToolStripFonksiyon.Items.Add((TextResources.qC))
                ElseIf myItem = TextResources.iK Then
                    ToolStripFonksiyon.Items.Add((TextResources.fA))
                ElseIf myItem = TextResources.FU Then
                    ToolStripFonksiyon.Items.Add((TextResources.Fa))
                ElseIf myItem = TextResources.ik Then
                    ToolStripFonksiyon.Items.Add((TextResources.FB))
                ElseIf myItem = TextResources.iL Then
                    ToolStripFonksiyon.Items.Add((TextResources.Fb))
                ElseIf myItem = TextResources.iM Then
                    ToolStripFonksiyon.Items.Add((TextResources.fa))
                ElseIf myItem = TextResources.il Then
                    ToolStripFonksiyon.Items.Add((TextResources.mI))
                End If
            Next
            ToolStripFonksiyon.SelectedIndex = 0

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clears DR.qc before the symbol is added, and always adds the same fixed symbol kind.
    ''' </summary>
    Private Sub AddGroundSymbol(v As Object, w As EventArgs)
        ActiveMainform1.DR.qc = Nothing
        Dim MyZeminSembol As ZeminSembolTip = ZeminSembolTip.TransformatorBinası
        sembolekle(MyZeminSembol)

    End Sub
    Private Sub FocusToolstrip2(v As Object, w As EventArgs) Handles ToolstripEnh.Enter
        ToolstripEnh.Focus()
    End Sub


    Private Sub DeleteMarkedEntities(v As Object, w As EventArgs)
        ' DefaultButton2 makes No the default choice, so pressing Enter cancels the deletion.
        If MsgBox(TextResources.qD, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, TextResources.qd) = MsgBoxResult.No Then
            Exit Sub
        End If

        For Each lyr As Layers In ActiveDoc1.Fu.FV.fP
            ' Handles are gathered first and removed in a second loop, so the collection is not
            ' changed while its own For Each is running.
            Dim temp As New ArrayList
            For Each gc As GCHandle In lyr.CollectionEntities
                Dim myEntBase As Entity = gc.Target
                Select Case myEntBase.Type
                    Case EntityType.GOKTURK
                        temp.Add(myEntBase.Handle)
                End Select
            Next
            For i = 0 To temp.Count - 1
                lyr.CollectionEntities.Remove(temp.Item(i))
            Next
            temp = Nothing
        Next

        ' The same three ActiveDoc1 calls end RecalculateRoutes after its entities change.
        ActiveDoc1.ds(False)
        ActiveDoc1.dT()
        ActiveDoc1.dt()
    End Sub
    Private Sub ShowInfoMessage(v As Object, w As EventArgs) Handles ToolStripLabel10.Click
        MsgBox(TextResources.qE)
    End Sub

    Private Sub RecalculateRoutes(v As Object, w As EventArgs) Handles AgawHesabiToolStripMenuItem.Click
        ' In demo mode, only the list of blocked commands is shown and nothing is recalculated.
        If ActiveMainform1.dM Then
            DemoMessage()
            Exit Sub
        End If

        ActiveMainform1.qe = Cursors.WaitCursor

        If Not ActiveDoc1.Dr Is Nothing Then
            Dim direkler As List(Of Direk) = ActiveDoc1.Dr.gH
            ' Clears HesaplamaYapildi on every Direk before the profile is rebuilt and dR runs.
            For i = 0 To direkler.Count - 1
                direkler(i).HesaplamaYapildi = False
            Next
        End If


        ProfileDrawer.ResetProfileEntities()
        ' The viewport is saved here and put back after the rebuild, so the user's view does not
        ' move.
        Dim LastVP As ViewPortStructure = ActiveDoc1.fb.Li
        ProfileDrawer.RebuildProfileMap()
        If Not ActiveDoc1.Dr Is Nothing Then ActiveDoc1.Dr.dR()

        ProfileDrawer.ResetProfileEntities()
        ActiveDoc1.fb.Li = LastVP

        ActiveDoc1.ds(False)
        ActiveDoc1.dT()
        ActiveDoc1.dt()

        ActiveMainform1.qe = Cursors.Default

    End Sub

    Private Sub SaveDirekType(v As Object, w As EventArgs) Handles ToolStripDirekBoy.SelectedIndexChanged
        If ActiveMainform1.DR Is Nothing Then Exit Sub

        ' Numeric text such as "12" goes straight into Qn, and Nd is left unchanged. Any other
        ' text is wrapped in a Direk, passed to dm.gB for the Qn value, and also stored in Nd.
        If IsNumeric(ToolStripDirekBoy.Text) Then
            ActiveMainform1.DR.Qn = ToolStripDirekBoy.Text
            Exit Sub
        End If

        Dim newstr As New Direk
        newstr.DirekTipi = ToolStripDirekBoy.Text

        ActiveMainform1.DR.Qn = ActiveMainform1.DR.dm.gB(newstr)

        ActiveMainform1.DR.Nd = ToolStripDirekBoy.Text
        newstr = Nothing
    End Sub
    Private Sub FocusToolstripOnEvent(v As Object, w As EventArgs) Handles ToolstripEnh.MouseEnter
        ToolstripEnh.Focus()
    End Sub

#End Region

    Sub DemoMessage()
        ' Demo versiyonunda kullanılamayan komut listesi
        Dim cmd As String = TextResources.lB
        ' Splits the command list on "|". Each piece is followed by TextResources.lb, so "A|B"
        ' adds A and B, each with that suffix.
        Dim MyStr() As String = GetStr(cmd).Split("|"c)
        ' Mesaj penceresine yazdırılıyor...
        Dim msg As String = TextResources.dK

        For i = 0 To MyStr.Count - 1
            msg &= MyStr(i) & TextResources.lb
        Next
        msg &= GetStr(TextResources.lC)

        MsgBox(msg, MsgBoxStyle.OkOnly, TextResources.lc)
    End Sub

    Private Sub EditHeaderAndSyncProject(v As Object, w As EventArgs) Handles ToolStripSettings.Click
        ' The header dialog opens only while the project-type combo is enabled.
        If Not ToolStripComboTipProje.Enabled Then
            MsgBox("TİP PROJE Seçilmelidir.")
            Exit Sub
        End If

        baslik_tikla()

        Dim Newform As New BaslikForm
        Newform.ShowDialog()
        Newform.Dispose()
        Dim MyProjeBilgi As ProjeBilgiTip = ActiveDoc1.Dr.DS
        ' Writes to the combos of EnhProfil.ENHTabForm, not Me. The template text is set only if
        ' bolge matches an existing item, ignoring case.
        EnhProfil.ENHTabForm.ToolStripComboTipProje.Text = MyProjeBilgi.TipProjeAdi
        For Each item In EnhProfil.ENHTabForm.ToolStripComboSablon.Items
            If CStr(item) = MyProjeBilgi.bolge Then
                EnhProfil.ENHTabForm.ToolStripComboSablon.Text = MyProjeBilgi.bolge
                Exit For
            End If
        Next

    End Sub

    Private Sub SelectProjectType(v As Object, w As EventArgs) Handles ToolStripComboTipProje.SelectedIndexChanged
        Tipprojesecimi()
    End Sub

    ''' <summary>
    ''' Linear search that returns the first point whose NoktaEnt.ID equals the number in id, or
    ''' Nothing if none does. CDbl throws on text that is not numeric.
    ''' </summary>
    Public Function getPt(id As String, EnhObj As Object) As MapNokta
        For Each nokta As MapNokta In ActiveDoc1.fo.fP
            If nokta.NoktaEnt.ID = CDbl(id) Then
                Return nokta
            End If
        Next
        Return Nothing
    End Function

    Public Function GetClosestSegment(seciliGuzergah As MapGuzergah, pt0 As Vector, ByRef intSecPt As Vector, ByRef enyakinindex As Integer, ByRef enyakin As Double, EnhObj As Object) As Boolean
        Dim origin As Object = ActiveDoc1.Fu.Li.LJ
        ' pt0 is passed ByVal, so the shift by the origin stays local. All segment math and the
        ' returned intSecPt are relative to that origin.
        pt0 = pt0 - CType(origin, Vector)
        enyakin = 100000000000.0
        enyakinindex = 0
        ' The X value is a marker for "no foot found" and is checked at the end. A route with
        ' fewer than two IDs skips the loop and returns False.
        intSecPt.X = -1000000000.0
        For i = 1 To seciliGuzergah.myPtIDs.Count - 1
            Dim startPt As MapNokta = getPt(CStr(seciliGuzergah.myPtIDs(i - 1)), EnhObj)
            Dim endPt As MapNokta = getPt(CStr(seciliGuzergah.myPtIDs(i)), EnhObj)
            If startPt IsNot Nothing And endPt IsNot Nothing Then
                Dim segStart As Vector = New Vector(startPt.utmCoord.X, startPt.utmCoord.Y, 0) - CType(origin, Vector)
                Dim segEnd As Vector = New Vector(endPt.utmCoord.X, endPt.utmCoord.Y, 0) - CType(origin, Vector)
                ' Signed cross product divided by the squared segment length. Moving pt0 by ratio
                ' times the segment's normal gives the perpendicular foot. Example: segment
                ' (0,0)-(10,0) and point (4,3) give ratio -0.3 and foot (4,0).
                Dim ratio As Double = ((segEnd.Y - segStart.Y) * (pt0.X - segStart.X) - (segEnd.X - segStart.X) * (pt0.Y - segStart.Y)) / ((segEnd.Y - segStart.Y) ^ 2 + (segEnd.X - segStart.X) ^ 2)
                Dim footX As Double = pt0.X - ratio * (segEnd.Y - segStart.Y)
                Dim footY As Double = pt0.Y + ratio * (segEnd.X - segStart.X)
                Dim foot As New Vector(footX, footY, 0)
                Dim segLen As Double = (segEnd - segStart).Lenght()
                Dim distStart As Double = (foot - segStart).Lenght()
                Dim distEnd As Double = (foot - segEnd).Lenght()
                ' The foot lies on the segment only when its distances to both ends add up to the
                ' length, within 0.001. For (4,0), 4+6=10 passes. A zero-length segment gives NaN
                ' here, so it is skipped.
                If Math.Abs(segLen - (distStart + distEnd)) < 0.001 Then
                    Dim dist As Double = (pt0 - New Vector(footX, footY, 0)).Lenght()
                    If dist < enyakin Then
                        enyakin = dist
                        ' Stores the index of the segment's end point; the segment runs from i-1
                        ' to i.
                        enyakinindex = i
                        intSecPt = New Vector(footX, footY, 0)
                    End If
                End If
            End If
        Next
        If intSecPt.X = -1000000000.0 Then
            Return False
        Else
            Return True
        End If
    End Function

End Class
End Namespace
