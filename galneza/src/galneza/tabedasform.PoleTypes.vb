' Menu handlers for tabedasform. One updates the type and label of matching pole block inserts
' across the active drawing, and the other opens PoleVoltageForm set up for voltage work. Both
' reach the drawing and main form through ActiveDocumentHost, and the bulk update stops on the
' heryer() gate before touching anything.
Imports Tao.OpenGl.Gl
Imports Tao.OpenGl
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports ObjLib
Imports System.Runtime.InteropServices
Namespace galneza
Partial Public Class tabedasform
    Inherits Form

    Private Sub DemoCheckHandler(ByVal am As Object, ByVal an As EventArgs)
        If ActiveDocumentHost.ActiveMainform1.heryer() Then DemoMessage()
    End Sub

    Private Sub DemoCheckClickHandler(ByVal am As Object, ByVal an As EventArgs)
        If ActiveDocumentHost.ActiveMainform1.heryer() Then
            DemoMessage()
        End If
    End Sub

    Private Sub UpdateBlockInserts(ByVal am As Object, ByVal an As EventArgs) Handles UpdateDirectTypesMenuItem.Click
        ' Exits before any prompt or change when the gate fires, unlike the two handlers above,
        ' which only show the message.
        If ActiveDocumentHost.ActiveMainform1.heryer() Then
            DemoMessage()
            Exit Sub
        End If
        ' DefaultButton2 makes No the default, so only an explicit Yes continues.
        If MsgBox("Do you want to detach the TL lines that do not contain any poles and do not have a continuation sign on them?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.No Then
            Dim extend_line_list As New List(Of BlockInsert)

            ' Layers whose name contains "Kaçak" are skipped. On the other layers, only
            ' planlama_direk entities whose YG_DIREK_ETIKET_TANIM_GRUBU value equals one of the
            ' three AG pole constants are collected.
            For Each layer As Layers In ActiveDocumentHost.ActiveDoc1.Drawing.Layers.Values
                If Not layer.Name.Contains("Kaçak") Then
                    For Each entityHandle As IntPtr In layer.CollectionEntities
                        ' Layer entries are GCHandle pointers, so the object is recovered through
                        ' FromIntPtr before its type is checked.
                        Dim ent As Entity = CType(GCHandle.FromIntPtr(entityHandle).Target, Entity)
                        If ent.TypeAlt = EntityType.planlama_direk Then
                            Dim blk As BlockInsert = CType(ent, BlockInsert)
                            If blk.Attributes IsNot Nothing Then
                                If blk.Attributes.ContainsKey(YG_DIREK_ETIKET_TANIM_GRUBU) Then
                                    Dim poleType = CType(blk.Attributes(YG_DIREK_ETIKET_TANIM_GRUBU).DefaultValue, String)
                                    If poleType = AG_DIREK_L_TIPI OrElse poleType = AG_GERME_DIREK OrElse poleType = AG_KOSE_DIREK Then
                                        extend_line_list.Add(blk)
                                    End If
                                End If

                            End If
                        End If
                    Next

                End If
            Next
            ' Poles are gathered first and updated afterwards, so the type and label updates run
            ' outside the layer enumeration.
            For Each pole In extend_line_list
                pole.DirekTipiGuncelle(False)
                pole.direk_etiket_guncelle()
            Next
            MsgBox(extend_line_list.Count & " Poles were changed to L streamlined.")
            ' Layers are unfrozen and the drawing is regenerated and rebuilt only after every pole
            ' has been updated.
            ActiveDocumentHost.ActiveDoc1.UnFreezeLayers(False)
            ActiveDocumentHost.ActiveDoc1.RegenerateDrawing()
            ActiveDocumentHost.ActiveDoc1.CadTekraraOlustur()

        End If
    End Sub

    Private Sub ShowDorvalixForm(ByVal am As Object, ByVal an As EventArgs) Handles OgVoltageDropMenuItem.Click
        ' Ends any running CAD command first, then shows the form modeless and owned by the main
        ' form.
        ActiveDocumentHost.ActiveMainform1.CadControl.EndCommand()
        Dim frm As New PoleVoltageForm
        frm.ButtonGerilim.Visible = True
        frm.ButtonNumaralandirma.Visible = False
        frm.VoltageExcelButton.Visible = True
        frm.Text = ""
        frm.Show(CType(ActiveDocumentHost.ActiveMainform1, IWin32Window))
    End Sub
End Class
End Namespace
