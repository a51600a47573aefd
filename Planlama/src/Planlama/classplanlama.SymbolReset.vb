' Rebinds block inserts found among the children of visible, undeleted entities on the active
' layout to what the document's block table gives for the same name, then regenerates each one.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports ObjLib

Namespace Planlama
Partial Public Class classplanlama

#Region "EKLENTİ FONKSİYONLARI"

    Public Shared Sub layer_sembol_sifirla()
        Try
            ' Runs before the scan, so inserts are rebound to the block table as it stands after
            ' this call.
            layer_sembol_yap()
            Dim x = DocumentHost.ActiveDoc1.Entities.ActiveLayout.Entities
            For Each ent In x
                If ent.Visible And ent.IsDeleted = False Then
                    For Each adres In ent.GetChildItems

                        ' Each child item is a GCHandle pointer; FromIntPtr recovers the handle so
                        ' Target yields the managed entity.
                        Dim ihandle As GCHandle = GCHandle.FromIntPtr(adres)
                        Dim nsnesne As Entity = ihandle.Target

                        Select Case nsnesne.Type
                            Case ObjLib.EntityType.BlockInsert
                                Dim nblockinsert As ObjLib.BlockInsert = nsnesne

                                ' Inserts without a block, or whose block name no longer exists in
                                ' the document, are left unchanged.
                                If Not nblockinsert.blok1 Is Nothing Then
                                    If DocumentHost.ActiveDoc1.Blocks.BlockExists(nblockinsert.blok1.Name) Then
                                        nblockinsert.blok1 = DocumentHost.ActiveDoc1.Blocks.BlockAdd(nblockinsert.blok1.Name)
                                        nsnesne.regen()
                                    End If
                                End If

                        End Select


                    Next
                End If

            Next
        Catch ex As Exception
            ' Any failure ends the whole scan; inserts already processed keep their new block.
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

End Class
End Namespace
