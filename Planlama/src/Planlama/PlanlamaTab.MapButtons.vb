' Holds the planning tab's map toolbar handlers: a map toggle, an underlay toggle, a button that
' opens the main map tab, and a KML export of background map layers. The map toggle runs from
' OnUpdateWgsButton into wgsbuttonguncelle, which flips the button and the first map layer's
' data-control flags, then calls mapcheckstatus to set the icon and refresh the views. These
' methods rely on ActiveDoc1 and ActiveMainform1 being set, though only mapcheckstatus and the
' underlay handler test ActiveDoc1 for Nothing. savekml_OTHER writes one file per qualifying layer
' into a given folder.
Imports System.IO
Imports ObjLib
Imports ObjLib.DocumentHost
Imports App.Symbols

Namespace Planlama
Partial Public Class PlanlamaTab
    Inherits Form

    Friend WithEvents Tr10504KvMenuItem As ToolStripMenuItem
    Friend WithEvents Tr6304KvMenuItem As ToolStripMenuItem
    Friend WithEvents FirstSeparator As ToolStripSeparator
    Friend WithEvents SecondSeparator As ToolStripSeparator
    Friend WithEvents MapDropDownButton As ToolStripDropDownButton
    Friend WithEvents NewMenuItem As ToolStripMenuItem
    Friend WithEvents ExistingMenuItem As ToolStripMenuItem
    Friend WithEvents DwgMenuItem As ToolStripMenuItem
    Friend WithEvents MenuItemThirtyOne As ToolStripMenuItem
    Friend WithEvents MenuItemThirtyTwo As ToolStripMenuItem
    Friend WithEvents ThirdSeparator As ToolStripSeparator
    Public WithEvents ToolimarAltlik As ToolStripButton
    Friend WithEvents ToolButtonThree As ToolStripButton

    ''' <summary>
    ''' Clicking the map button and choosing any item from the ToolStripEngel drop-down both run the
    ''' same toggle, so picking a drop-down item also flips the map state.
    ''' </summary>
    Private Sub OnUpdateWgsButton(sender As System.Object, e As System.EventArgs) Handles ToolHaritaCheckButton.Click, ToolStripEngel.DropDownItemClicked
        wgsbuttonguncelle()
    End Sub
    ''' <summary>
    ''' Branches on the coordinate system. With 4326, MasterScale is forced to 2 and UseMasterScale
    ''' is turned on in both directions, and the main map refreshes each time. Any other nonzero
    ''' system flips only UseMasterOID. With 0, the button and flags stay unchanged, but the status
    ''' and refresh steps below still run.
    ''' </summary>
    Public Sub wgsbuttonguncelle()
        ' Layers are added on every call, even when the coordinate system is 0 and nothing is
        ' toggled.
        classplanlama.layerleriekle()
        If ActiveDoc1.CoordinateSystem = 4326 Then
            If ToolHaritaCheckButton.Checked = True Then
                ToolHaritaCheckButton.Checked = False
                ActiveDoc1.Map.FirstMapLayer.MapDataCtrl.UseMasterOID = False
                ActiveDoc1.Map.FirstMapLayer.MapDataCtrl.MasterScale = 2
                ActiveDoc1.Map.FirstMapLayer.MapDataCtrl.UseMasterScale = True
            Else
                ToolHaritaCheckButton.Checked = True
                ActiveDoc1.Map.FirstMapLayer.MapDataCtrl.UseMasterOID = True
                ActiveDoc1.Map.FirstMapLayer.MapDataCtrl.UseMasterScale = True
                ActiveDoc1.Map.FirstMapLayer.MapDataCtrl.MasterScale = 2
                ' The main map tab is opened only when turning the map on, passing the current
                ' islemyapma value.
                ActiveMainform1.AnaHaritaSekmesi(ToolButtonHarita.Text, classplanlama.islemyapma)
            End If
            ActiveMainform1.RefreshMainMap()
            ActiveMainform1.mapyenileme()
        ElseIf ActiveDoc1.CoordinateSystem <> 0 And ActiveDoc1.CoordinateSystem <> 4326 Then
            If ToolHaritaCheckButton.Checked = True Then
                ToolHaritaCheckButton.Checked = False
                ActiveDoc1.Map.FirstMapLayer.MapDataCtrl.UseMasterOID = False
            Else
                ToolHaritaCheckButton.Checked = True
                ActiveDoc1.Map.FirstMapLayer.MapDataCtrl.UseMasterOID = True
                ' As in the 4326 branch, the map tab is opened and refreshed only on the turn-on
                ' path.
                ActiveMainform1.AnaHaritaSekmesi(ToolButtonHarita.Text, classplanlama.islemyapma)
                ActiveMainform1.mapyenileme()
            End If
        End If
        ' Runs after the flags change so the icon reflects the new UseMasterOID value. Views are
        ' synced and refreshed both inside mapcheckstatus and again on the following lines.
        mapcheckstatus()
        ActiveDoc1.SyncViews(False)
        ActiveDoc1.RefreshMainMap()
        ActiveDoc1.RefreshDrawing()
    End Sub
    ''' <summary>
    ''' Chooses the icon from UseMasterOID rather than from the button's Checked state. False gives
    ''' Image013 and applies the "MasterImagej" imagery parameters, True gives Image012, and
    ''' MasterScale becomes 2 either way. Any exception is swallowed, so a failure leaves the icon
    ''' as it was.
    ''' </summary>
    Public Sub mapcheckstatus()
        If ActiveDoc1 Is Nothing = False Then
            Try
                If ActiveDoc1.Map.FirstMapLayer.MapDataCtrl.UseMasterOID = False Then
                    ToolHaritaCheckButton.Image = ResourceAccessor.Image013()
                    ActiveDoc1.MasterScale = 2
                    ActiveDoc1.SetImageryParams("MasterImagej")
                Else
                    ToolHaritaCheckButton.Image = ResourceAccessor.Image012()
                    ActiveDoc1.MasterScale = 2
                End If
                ActiveDoc1.SyncViews(False)
                ActiveDoc1.RefreshMainMap()
                ActiveDoc1.RefreshDrawing()
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' The underlay toggle beside the map toggle: the button's checked state shows or hides the
    ''' drawing's underlays (the locked layers that images are loaded on, see openecwfile), and the
    ''' icon follows it as the map toggle's does.
    ''' </summary>
    Private Sub OnUnderlayToggleClick(sender As System.Object, e As System.EventArgs) Handles ToolimarAltlik.Click
        ToolimarAltlik.Checked = Not ToolimarAltlik.Checked
        If ActiveDoc1 IsNot Nothing Then
            ' Only locked layers change visibility, and unlocked layers keep their own state. The
            ' redraw happens only when a document exists, while the icon update below runs
            ' regardless.
            For Each altlik As Layers In ActiveDoc1.Layers.Values
                If altlik.IsLocked Then altlik.IsVisible = ToolimarAltlik.Checked
            Next
            ActiveDoc1.Redraw()
        End If
        If ToolimarAltlik.Checked Then
            ToolimarAltlik.Image = ResourceAccessor.Image013()
        Else
            ToolimarAltlik.Image = ResourceAccessor.Image012()
        End If
    End Sub
    ''' <summary>
    ''' Fires on mouse-up of ToolStripButtonIletken and opens the main map tab only while
    ''' classplanlama.islemyapma is False; any error is ignored.
    ''' </summary>
    Private Sub OnMapToolClick(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonIletken.MouseUp
        If classplanlama.islemyapma = False Then
            Try
                ActiveMainform1.AnaHaritaSekmesi(ToolButtonHarita.Text, classplanlama.islemyapma)
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Exports each background map layer that is visible, not frozen and whose name lacks "Proje"
    ''' to path1\&lt;name&gt;.kml. An existing .kml is first copied to .xml, replacing any older
    ''' .xml, and then deleted, so one earlier export survives. Example: for layer "Hat" with
    ''' Hat.kml present, Hat.xml is overwritten and a fresh Hat.kml is written.
    ''' </summary>
    Public Sub savekml_OTHER(ByVal path1 As String)
        For Each mapLayer As Layers In ActiveDoc1.Map.BackgroundMapLayers
            Dim d As String = mapLayer.Name
            If mapLayer.IsVisible = True And mapLayer.isFrozen = False And mapLayer.Name.Contains("Proje") = False Then
                If File.Exists(path1 & "\" & d & ".kml") = True Then
                    If File.Exists(path1 & "\" & d & ".xml") = True Then
                        File.Delete(path1 & "\" & d & ".xml")
                    End If
                    File.Copy(path1 & "\" & d & ".kml", path1 & "\" & d & ".xml")
                    File.Delete(path1 & "\" & d & ".kml")
                End If
                ' Opened in append mode, but any earlier .kml was just deleted, so the file always
                ' starts empty.
                Dim objWriter As New System.IO.StreamWriter(path1 & "\" & d & ".kml", True)
                objWriter.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
                objWriter.WriteLine("<kml xmlns=""http://earth.google.com/kml/2.1"">")
                objWriter.WriteLine("<Document>")
                ' Escaping the layer name keeps characters such as & or < from breaking the XML.
                objWriter.WriteLine("<name>" & System.Security.SecurityElement.Escape(d) & ".kml" & "</name>")
                objWriter.WriteLine("  " & "<StyleMap id=""msn_ylw-pushpin"">")
                objWriter.WriteLine("    " & "<Pair>")
                objWriter.WriteLine("      " & "<key>normal</key>")
                objWriter.WriteLine("      " & "<styleUrl>#sn_ylw-pushpin</styleUrl>")
                objWriter.WriteLine("    " & "</Pair>")
                objWriter.WriteLine("    " & "<Pair>")
                objWriter.WriteLine("      " & "<key>highlight</key>")
                objWriter.WriteLine("      " & "<styleUrl>#sh_ylw-pushpin</styleUrl>")
                objWriter.WriteLine("    " & "</Pair>")
                objWriter.WriteLine("  " & "</StyleMap>")
                objWriter.WriteLine("  " & "<Style id=""sh_ylw-pushpin"">")
                objWriter.WriteLine("    " & "<IconStyle>")
                objWriter.WriteLine("      " & "<scale>1.2</scale>")
                objWriter.WriteLine("    " & "</IconStyle>")
                objWriter.WriteLine("  " & "</Style>")
                objWriter.WriteLine("<Folder>")
                objWriter.WriteLine("<name>" & System.Security.SecurityElement.Escape(d) & "</name>")
                objWriter.WriteLine("<open>1</open>")
                ' The normal-state style the StyleMap points to is defined inside the Folder,
                ' while the highlight style sits at document level.
                objWriter.WriteLine("  " & "<Style id=""sn_ylw-pushpin"">")
                objWriter.WriteLine("    " & "<IconStyle>")
                objWriter.WriteLine("      " & "<scale>1.1</scale>")
                objWriter.WriteLine("    " & "</IconStyle>")
                objWriter.WriteLine("  " & "</Style>")
                objWriter.WriteLine("")
                ' The layer's coordinate content is written through the same open writer, between
                ' the folder header and the closing tags.
                classplanlama.SaveMapCoordtoKML(objWriter, mapLayer)
                objWriter.WriteLine("</Folder>")
                objWriter.WriteLine("</Document>")
                objWriter.WriteLine("</kml>")
                ' Closing flushes the buffered text to the file before the next layer is handled.
                objWriter.Close()
            End If
        Next
    End Sub
End Class
End Namespace
