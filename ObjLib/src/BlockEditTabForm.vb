' Handles closing block-edit mode. It redraws the edited block and updates its bounding box, then
' walks every entity on every layer, deselecting each one and regenerating any insert of that
' block. Finally it redraws the document, and any exception appears in a message box.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Class BlockEditTabForm
    Private Sub BlockEditClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BlockEditClose.Click
        Try
            Dim block As Block = ActiveDoc1.BlockTable.Item(ActiveDoc1.BlockEdit)
            block.Draw()
            ' The block's bounds are refreshed before the inserts below rebuild from it.
            block.bboxupdate()
            For Each layer As Object In ActiveDoc1.LayerTable.Layers.Values
                For Each ptr As IntPtr In layer.EntTable
                    ' Layers store entities as GCHandle pointers, so each is turned back into its
                    ' object, and a null target is skipped.
                    Dim handle As GCHandle = GCHandle.FromIntPtr(ptr)
                    Dim entity As Entity = CType(handle.Target, Entity)
                    If entity IsNot Nothing Then
                        entity.Selected = False
                        Select Case entity.Type
                            Case EntityType.Insert
                                Dim iblock As BlockInsert = CType(entity, BlockInsert)
                                ' Inserts are matched by block name, so every insert of the edited
                                ' block gets its new geometry.
                                If iblock.blok1.Name = block.Name Then
                                    iblock.regen()
                                    iblock.BBoxupdate()
                                End If
                        End Select
                    End If
                Next
            Next

            ActiveDoc1.Redraw("BlockEditClose1")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub
End Class
