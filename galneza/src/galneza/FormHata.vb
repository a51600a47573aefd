' Deletes chosen drawing entities from a list view and reports the result in the status bar. For
' each selected row whose fifth column matches a key, the polyline in the row's Tag is removed
' from its layer. Every text label on a visible, unfrozen layer whose Uniqid equals that
' polyline's BR attribute value is removed too. The document is then refreshed, zoomed and
' redrawn, and the list is rebuilt through BlockAttributeUpdater.FillListView.
Imports System.ComponentModel
Imports ObjLib
Namespace galneza
Public Class FormHata

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click

        If ListView1.SelectedItems.Count > 0 Then
            Dim EraseObj As New ArrayList
            Dim CntEraseObj As Integer = 0
            Dim ccItem As ListViewItem
            For Each ccItem In ListView1.SelectedItems
                ' Only rows whose sub-item at index 4 equals the EW key are erased; other selected
                ' rows are skipped.
                If ccItem.SubItems(4).Text = App2.AttributeKeys.EW Then
                    Dim obj1 As PolyLineObj = ccItem.Tag
                    obj1._Layer.CollectionEntities.Remove(obj1.Handle)
                    CntEraseObj += 1
                    ' This value links the polyline to its labels: texts whose Uniqid equals it
                    ' are deleted with it.
                    Dim IdName As Long = obj1.Attributes(App2.AttributeKeys.BR).DefaultValue
                    ' The layer set is reached through three late-bound property gets on the
                    ' active document. Hidden and frozen layers keep their matching texts.
                    For Each kance As Layers In CallByName(CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.aM, CallType.Get), App2.AttributeKeys.am, CallType.Get), App2.AttributeKeys.ci, CallType.Get)
                        If kance.IsVisible And Not kance.isFrozen Then
                            For Each iObjptr As IntPtr In kance.CollectionEntities
                                ' Layers store entities as GCHandle pointers, so each pointer is
                                ' turned back into the object to inspect its type.
                                Dim h As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(iObjptr)
                                Dim obj As Entity = h.Target
                                Select Case obj.Type
                                    Case EntityType.Text
                                        Select Case obj.TypeAlt
                                            Case EntityType.planlama_text_etiket ' TextObj
                                                Dim objTxt As TextObj = obj
                                                If objTxt.Uniqid = IdName Then
                                                    ' Matches are gathered first and removed after the
                                                    ' scan, so no layer collection changes while it is
                                                    ' being enumerated.
                                                    EraseObj.Add(iObjptr)
                                                End If

                                        End Select
                                End Select
                            Next
                        End If
                    Next
                    For i2 As Integer = 0 To EraseObj.Count - 1
                        Dim objtext = EraseObj(i2)
                        Dim h As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(objtext)
                        Dim obj As Entity = h.Target
                        obj._Layer.CollectionEntities.Remove(objtext)
                    Next
                    ' The list is emptied so the next selected row starts with no leftover
                    ' pointers.
                    EraseObj.Clear()
                End If
            Next
            If CntEraseObj > 0 Then
                ToolStripStatusLabel1.Text = CntEraseObj & App2.AttributeKeys.Ew
            Else
                ' If no row matched the key, the status shows the selected count instead.
                ToolStripStatusLabel1.Text = ListView1.SelectedItems.Count & App2.AttributeKeys.EX
            End If
        End If

        ActiveDocumentHost.ActiveDoc1.Refresh(False)
        ActiveDocumentHost.ActiveDoc1.ZoomExtent()
        ActiveDocumentHost.ActiveDoc1.DrawScreen()

        ' This rebuild runs even when nothing was selected, so the list matches the drawing.
        App.Drawing.BlockAttributeUpdater.FillListView(Me)

    End Sub


    Private Sub ToolStripButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        App.Drawing.BlockAttributeUpdater.FillListView(Me)
        ' Reloads the list and shows how many rows it now holds.
        ToolStripStatusLabel1.Text = ListView1.Items.Count & App2.AttributeKeys.Ex
    End Sub

    Private Sub ToolStrip1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStrip1.MouseEnter
        ToolStrip1.Focus()
    End Sub
End Class
End Namespace
