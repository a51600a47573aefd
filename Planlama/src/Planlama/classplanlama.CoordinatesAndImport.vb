' Converts coordinates between EPSG systems and the scaled world space of the active drawing, and
' imports georeferenced data into it. Points on screen are divided by ActiveMainform1.比例尺x/比例尺y,
' offset by 屏幕中心世界座标 and divided by 100000000 before conversion with coord_ozel.ConvertCoord.
' GetConvertedCoords reverses these steps when the target is EPSG 4326. The file-import entry
' points open a FormCBS preview dialog for KML and MIF, but only when ActiveDoc1 already holds
' objects. KMZ import is delegated to the entity exporter.
Imports ObjLib
Imports ObjLib.DocumentHost
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml
Imports Tao.OpenGl
Imports WeifenLuo.WinFormsUI.Docking


Namespace Planlama
Partial Public Class classplanlama

    ''' <summary>
    ''' Each point is rewritten in place. For example, X=200 with 比例尺x=2 and a centre X of
    ''' 2900000000 gives (100+2900000000)/100000000 ≈ 29. That value is converted, then has 世界原点
    ''' subtracted.
    ''' </summary>
    Public Sub mapwgskoorddonusum(ByVal imagee As Images, ByVal srcEpsg As Integer, ByVal trgEpsg As Integer)
        Dim merkez As Object = ActiveDoc1.世界原点
        Dim hndl As GCHandle
        For e As Integer = 0 To imagee.Points.Count - 1

            imagee.Points(e).X = imagee.Points(e).X / ActiveMainform1.比例尺x
            imagee.Points(e).Y = imagee.Points(e).Y / ActiveMainform1.比例尺y
            imagee.Points(e) = (imagee.Points(e) + ActiveMainform1.屏幕中心世界座标) / 100000000
            Dim sonuc() As Double = coord_ozel.ConvertCoord(srcEpsg, trgEpsg, New Double() {imagee.Points(e).X, imagee.Points(e).Y}, New Double(0) {})
            imagee.Points(e).X = sonuc(0) - merkez.X
            imagee.Points(e).Y = sonuc(1) - merkez.Y
        Next
        ' A GCHandle is allocated so the image can be referenced by an IntPtr. That pointer is
        ' what the layer's CollectionEntities stores, and it is only added when GetGlID returned a
        ' positive ID.
        imagee.ID = GetGlID()
        hndl = New GCHandle
        hndl = GCHandle.Alloc(imagee)
        imagee.Handle = GCHandle.ToIntPtr(hndl)
        Dim Ctipi As CizgiTipi = ActiveDoc1.线型管理(1)
        Dim lyrnm$ = ActiveDoc1.当前层.图层名称
        ' The current layer is created on demand with white colour, weight 070 and the document's
        ' line type at index 1. The layer is then locked, so the imported image sits on a locked
        ' layer.
        If ActiveDoc1.图层管理.是否具有(lyrnm) = False Then addLayer(lyrnm, New AciColor(1.0F, 1.0F, 1.0F), LineWeight.LineWeight070, Ctipi)
        Dim lyr1 As Layers = ActiveDoc1.图层管理.获取(lyrnm)
        lyr1.IsLocked = True
        imagee._Layer = lyr1
        If imagee.ID > 0 Then imagee._Layer.CollectionEntities.Add(GCHandle.ToIntPtr(hndl))
        hndl = Nothing
        imagee.BBoxupdate()
        imagee.regen()
        imagee = Nothing
    End Sub
    ''' <summary>
    ''' When the source is 4326, input points are mapped from screen space as in mapwgskoorddonusum.
    ''' Otherwise the offset vp is added. Either way, each point is converted with its Z passed as
    ''' height, and only X and Y are kept.
    ''' </summary>
    Function GetConvertedCoords(points As List(Of Vector), KaynakEpsg As Integer, HedefEpgs As Integer, vp As Vector) As List(Of Vector)
        Dim merkez As Object = ActiveMainform1.屏幕中心世界座标
        Dim olx As Object = ActiveMainform1.比例尺x
        Dim oly As Object = ActiveMainform1.比例尺y
        Dim vppf As New List(Of Vector)
        For x As Integer = 0 To points.Count - 1

            Dim pt As Vector = points(x)
            Dim sonuc As Double()
            Dim sonuc1 As Double()
            Dim sonuc2 As Vector
            If KaynakEpsg = 4326 Then
                pt.X /= ActiveMainform1.比例尺x
                pt.Y /= ActiveMainform1.比例尺y
                pt = (pt + ActiveMainform1.屏幕中心世界座标) / 100000000
            Else
                pt += vp
            End If
            sonuc1 = {pt.X, pt.Y}


            sonuc = {pt.Z}



            sonuc = coord_ozel.ConvertCoord(KaynakEpsg, HedefEpgs, sonuc1, sonuc)

            sonuc2 = New Vector(sonuc(0), sonuc(1), 0)
            ' For a 4326 target, the Y scale is chosen by latitude band. For example, a result Y
            ' of 45 falls in the "> 44" case, giving oly 0.0012. For Y of 20 or below, no case
            ' matches and oly stays at ActiveMainform1.比例尺y. The X scale is always 比例尺x.
            If HedefEpgs = 4326 Then
                Select Case sonuc2.Y
                    Case Is > 48
                        oly = 0.0013
                    Case Is > 46
                        oly = 0.00125
                    Case Is > 44
                        oly = 0.0012
                    Case Is > 42
                        oly = 0.00111144744
                    Case Is > 40
                        oly = 0.001111447408627534
                    Case Is > 38
                        oly = 0.001080723704313767
                    Case Is > 36
                        oly = 0.001050183850824416
                    Case Is > 20
                        oly = 0.00105
                End Select
                ' This is the inverse of the screen-to-geographic mapping: multiply by 100000000,
                ' subtract the screen centre, then apply the scales.
                Dim vz As Vector = New Vector(sonuc2.X, sonuc2.Y, 0) * 100000000
                sonuc2 = vz - merkez
                sonuc2.X *= olx
                sonuc2.Y *= oly
                sonuc2.Z = 0
            End If
            ' The vp offset is removed only when converting from 4326 to another system. Input
            ' from other systems had vp added before conversion instead.
            If (KaynakEpsg = 4326 And HedefEpgs <> 4326) Then
                sonuc2 -= vp
            End If
            vppf.Add(New Vector(sonuc2.X, sonuc2.Y, 0))
        Next
        Return vppf

    End Function
    Function WorldToScreen(ByVal world_x As Double,
                           ByVal world_y As Double, ByVal world_z As Double) As Vector
        Dim screenLoc As New Vector
        Dim viewport(3) As Integer
        Dim mvmatrix(15) As Double
        Dim projmatrix(15) As Double
        Dim screen_x As Integer
        Dim screen_y As Integer
        Dim screen_z As Integer

        ' retrieve matrices and viewport info
        Gl.glGetIntegerv(Gl.GL_VIEWPORT, viewport)
        ' These calls read whatever matrices and viewport are current, so they need a current GL
        ' context set up for the view being projected.
        Gl.glGetDoublev(Gl.GL_MODELVIEW_MATRIX, mvmatrix)
        Gl.glGetDoublev(Gl.GL_PROJECTION_MATRIX, projmatrix)
        ' using gluProject
        ' - world_x->screen_x
        ' - world_y->screen_y
        ' - world_z->screen_z
        Glu.gluProject(world_x, world_y, world_z, mvmatrix, projmatrix, viewport, _
                        screen_x, screen_y, screen_z)
        ' Subtract screen_y from the screen size because screen coords
        ' start at the upper-left corner, NOT the lower-left corner.
        screenLoc.X = screen_x
        screenLoc.Y = viewport(3) - screen_y
        'You can use the screen coords now 
        Return screenLoc
    End Function
    Public Function mapConvert_LatLon_to_Utm(ByVal srcEpsg As Integer, ByVal trgEpsg As Integer, ByVal pt As Vector, ByVal vpan As Vector)
        ' The input is passed as (pt.Y, pt.X), the reverse of the order used elsewhere. The vpan
        ' offset is subtracted from the result.
        Dim sonuc() As Double = coord_ozel.ConvertCoord(srcEpsg, trgEpsg, New Double() {pt.Y, pt.X}, New Double(0) {})
        Return New Vector(sonuc(0) - vpan.X, sonuc(1) - vpan.Y, 0)
    End Function
    Public Function coordDonustur(ByVal kaynak_epgs, ByVal hedef_epgs, ByVal x, ByVal y, ByVal z) As Vector
        Dim srcCoords = New Double() {x, y}
        Dim heightCoords = New Double() {z}
        Dim sonuc() As Double = coord_ozel.ConvertCoord(kaynak_epgs, hedef_epgs, srcCoords, heightCoords)
        ' Z is sent to the conversion as height, but the returned vector keeps the original z, not
        ' a converted one.
        Return New Vector(sonuc(0), sonuc(1), z)
    End Function
    Public Sub PlanlamaProjeBaslat()

        ' The default value "DosyaYolu" marks an unset folder. The chosen path is saved only if it
        ' is non-empty and differs from that marker. If the dialog is cancelled, nothing is saved
        ' and the prompt returns next time.
        If GetSetting("PLANLAMA", "DosyaYolu", "DosyaYolu", "DosyaYolu") = "DosyaYolu" Then
            MsgBox("LÜTFEN PROJELERİNİZİN KAYDEDİLECEĞİ KLASÖRÜ SEÇİNİZ!")

            Dim folderBrowser = New System.Windows.Forms.FolderBrowserDialog()
            folderBrowser.ShowDialog() ' Show the FolderBrowserDialog.

            If folderBrowser.SelectedPath <> "DosyaYolu" AndAlso folderBrowser.SelectedPath <> "" Then SaveSetting("PLANLAMA", "DosyaYolu", "DosyaYolu", folderBrowser.SelectedPath)

        End If

        ' A fresh folder form is created on every call and docked on the left of the main form's
        ' docking panel.
        PlanFolderForm = Nothing
        PlanFolderForm = New PlanlamaKlasorForm
        ActiveDoc1.设置文档标题("DosyaYolu")
        PlanFolderForm.Show(ActiveMainform1.停靠管理面板, DockState.DockLeft)

    End Sub
    Public Sub ddosya_aca_gonder_kmz(ByVal PATH1 As String, ByVal kaynak_epgs As Integer, ByVal hedef_epgs As Integer)
        App.Symbols.EntityExporter.ImportKmz(PATH1, kaynak_epgs, hedef_epgs)
    End Sub
    Public Sub ddosya_aca_gonder_kml(ByVal PATH1 As String, ByVal kaynak_epgs As Integer, ByVal hedef_epgs As Integer)

        ' Layers are added before the object count check, so they are added even when the import
        ' is refused.
        layerleriekle()

        If ActiveDoc1.获取物体数() = 0 Then
            MsgBox("ÇİZİM DOSYASI AÇINIZ!")
            Exit Sub
        End If


        Dim frmcbs As New FormCBS
        frmcbs.PATH1 = PATH1
        frmcbs.HedefEpgs = hedef_epgs
        frmcbs.KaynakEpsg = kaynak_epgs
        frmcbs.Label2.Text = PATH1

        ' The file is first read as code page 1254. If its text contains "UTF-8", for example in
        ' the XML declaration, it is read again as UTF-8 before being parsed.
        Dim coder = System.Text.Encoding.GetEncoding(1254)
        If My.Computer.FileSystem.ReadAllText(PATH1, System.Text.Encoding.GetEncoding(1254)).Contains("UTF-8") Then
            coder = Text.Encoding.UTF8
        End If
        Using x = New StreamReader(PATH1, coder)
            Dim xstr = x.ReadToEnd()
            Dim elemHandle As XmlDocument = New XmlDocument
            elemHandle.LoadXml(xstr)
            ' The parsed document is handed to the form for preview before the dialog opens
            ' modally.
            frmcbs.onizlemekml(elemHandle)
        End Using

        frmcbs.ShowDialog()

    End Sub
    Public Sub ddosya_aca_gonder_mif(ByVal PATH1 As String, ByVal kaynak_epgs As Integer, ByVal hedef_epgs As Integer)
        layerleriekle()
        If ActiveDoc1.获取物体数() = 0 Then
            MsgBox("ÇİZİM DOSYASI AÇINIZ!")
            Exit Sub
        End If
        Dim frmCBS As New FormCBS
        frmCBS.PATH1 = PATH1
        frmCBS.HedefEpgs = hedef_epgs
        frmCBS.KaynakEpsg = kaynak_epgs
        frmCBS.Label2.Text = PATH1
        ' Unlike KML, no file is read here; the form builds the MIF preview from PATH1 itself.
        frmCBS.onizlememif()
        frmCBS.ShowDialog()
    End Sub

End Class
End Namespace
