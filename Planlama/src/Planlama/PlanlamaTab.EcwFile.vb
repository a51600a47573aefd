' Imports an ECW raster into the active document as a locked, textured image on a layer of its
' own, and copies a point into the main form. openecwfile rejects a base name already used as a
' layer and opens the file for its header. It builds four corners relative to the shared offset
' PA.oK, reprojects them when the document uses EPSG 4326, then registers the image, rebuilds the
' layer dictionary and creates the Images entity. The menu handler copies bum's coordinates into
' nenobje.
Imports System.Math
Imports System.Windows.Forms
Imports System.IO
Imports WeifenLuo.WinFormsUI.Docking
Imports ObjLib

Namespace Planlama
Partial Public Class PlanlamaTab
    Inherits System.Windows.Forms.Form

    'Open ecw file
    Public Sub openecwfile(ByVal filename As String)
        ' The base name becomes the layer name, so files with equal base names in different
        ' folders collide.
        Dim imageName As String = IO.Path.GetFileNameWithoutExtension(filename)

        ' cz is keyed by layer name (see the rebuild below), so an existing layer with this name
        ' stops the import before anything is opened.
        Dim errorM As Object = ObjLib.DocumentHost.ActiveDoc1.DrawingObjects.cz.ContainsKey(imageName)
        If errorM Then
            MsgBox(ObjLib.DocumentHost.ActiveDoc1.MZ.Oh, vbOKOnly)
            Exit Sub
        End If

        Dim pAux As IntPtr
        Dim pInfo As New ObjLib.NCSFileViewFileInfo

        ' OpenEcwFileInit runs before OpenEcwFile; pAux and pInfo are read afterwards and kept
        ' with the image.
        ObjLib.DocumentHost.OpenEcwFileInit()
        ObjLib.DocumentHost.OpenEcwFile(filename, 0, 0, 0, 0, 0, 0, pAux, pInfo)

        ' Get the EPSG code from the datum and projection
        Dim espgCode As Integer = ObjLib.DocumentHost.GetEPSGCode(CStr(pInfo.szDatum), CStr(pInfo.szProjection))
        ' A zero code only warns; the import continues.
        If espgCode = 0 Then 'bulunamadı
            MsgBox(ObjLib.DocumentHost.LanguageManager.GetLangResStr("UndefinedEpsgValue1") & CStr(pInfo.szDatum) & ObjLib.DocumentHost.LanguageManager.GetLangResStr("UndefinedEpsgValue2") & _
            CStr(pInfo.szProjection) & ObjLib.DocumentHost.LanguageManager.GetLangResStr("UndefinedEpsgValue3"))
        End If

        ' 5253 is used only when the document is in 4326. Cancelling or typing non-numeric text
        ' makes Val return 0, which aborts.
        Dim projEpsg As Integer = 5253
        If ObjLib.DocumentHost.ActiveDoc1.EPSGCode = 4326 Then
            projEpsg = CInt(Val(InputBox(ObjLib.DocumentHost.LanguageManager.GetLangResStr("InputTransformationEPSG"), _
                             "", CStr(5253))))
            If projEpsg = 0 Then
                MsgBox(ObjLib.DocumentHost.LanguageManager.GetLangResStr("ImagesNotProjected"), vbOKOnly)
                Exit Sub
            End If
        End If


        Dim kInstalledImage As New ObjLib.InstalledImageStructure
        kInstalledImage.imageName = filename

        kInstalledImage.ID = ObjLib.DocumentHost.GetTextureID

        kInstalledImage.Ecw_aux = pAux
        kInstalledImage.Ecw_info = pInfo

        ' Image records are keyed by the full path and added once.
        If ObjLib.DocumentHost.ActiveDoc1.cJ.dK(kInstalledImage.imageName) = False Then
            ObjLib.DocumentHost.ActiveDoc1.cJ.Ub(kInstalledImage, kInstalledImage.imageName)
        End If

        ' While oK.X is still 0 and the document is not 4326, the first image's top-left corner
        ' becomes the shared offset, so later coordinates stay small.
        If ObjLib.DocumentHost.ActiveDoc1.DrawingObjects.PA.oK.X = 0 Then
            If ObjLib.DocumentHost.ActiveDoc1.EPSGCode <> 4326 Then
                ObjLib.DocumentHost.ActiveDoc1.DrawingObjects.PA.oK = New ObjLib.Vector(pInfo.fOriginX, pInfo.fOriginY + pInfo.nSizeY * pInfo.fCellIncrementY, 0)
            End If
        End If

        Dim vecSculp As Vector
        vecSculp = ObjLib.DocumentHost.ActiveDoc1.DrawingObjects.PA.oK

        'Four vertices anticlockwise
        Dim KFaces(3) As Vector
        Dim Orig As Vector

        ' Example: origin (1000,2000), nSizeX 200, nSizeY 100, increments 0.5 and offset
        ' (1000,2050) give corners (0,0), (100,0), (100,-50), (0,-50).
        Orig = New Vector(pInfo.fOriginX - vecSculp.X, (pInfo.fOriginY + pInfo.nSizeY * pInfo.fCellIncrementY) - vecSculp.Y, 0)
        KFaces(0) = Orig
        KFaces(1) = Orig + New ObjLib.Vector(pInfo.nSizeX * pInfo.fCellIncrementX, 0, 0)
        KFaces(2) = Orig + New ObjLib.Vector(pInfo.nSizeX * pInfo.fCellIncrementX, -pInfo.nSizeY * pInfo.fCellIncrementY, 0)
        KFaces(3) = Orig + New ObjLib.Vector(0, -pInfo.nSizeY * pInfo.fCellIncrementY, 0)

        ' transform to coordinates
        If ObjLib.DocumentHost.ActiveDoc1.EPSGCode = 4326 Then
            Dim _i As Integer
            ' Each corner goes from projEpsg to 4326, is scaled by 100000000, has DKobj.ol
            ' subtracted, then X and Y are scaled by olarm and oSarm.
            For _i = 0 To 3
                Dim _tmpVec As Double()
                _tmpVec = ObjLib.coord_ozel.ConvertCoord(projEpsg, 4326, New Double() {KFaces(_i).X, KFaces(_i).Y}, New Double(0) {})
                KFaces(_i).X = _tmpVec(0)
                KFaces(_i).Y = _tmpVec(1)
                KFaces(_i) = New ObjLib.Vector(KFaces(_i).X, KFaces(_i).Y, 0) * 100000000 - CType(ObjLib.DocumentHost.ActiveMainform1.DKobj.ol, Vector)
                KFaces(_i).X *= ObjLib.DocumentHost.ActiveMainform1.DKobj.olarm
                KFaces(_i).Y *= ObjLib.DocumentHost.ActiveMainform1.DKobj.oSarm
            Next
            ' Orig follows the transformed first corner so the entity's origin matches its
            ' vertices.
            Orig = KFaces(0)
        End If

        kInstalledImage = Nothing

        Dim vTCoords(3) As ObjLib.Vector

        ' Texture coordinates pair with corners 0 to 3 in the same order.
        vTCoords(0) = New Vector(0, 0, 0)
        vTCoords(1) = New Vector(1, 0, 0)
        vTCoords(2) = New Vector(1, 1, 0)
        vTCoords(3) = New Vector(0, 1, 0)


        Dim tis As ObjLib.CizgiTipi = ObjLib.DocumentHost.ActiveDoc1.oJ.fA(ObjLib.DocumentHost.LanguageManager.GetLangResStr("Thick"))
        Dim layercm As New ObjLib.Layers(imageName, _
                            New ObjLib.AciColor(7), False, False, True, tis, -3, True)


        ' Nq is incremented and used as the new layer's GlID.
        ObjLib.DocumentHost.ActiveDoc1.Nq += 1 : layercm.GlID = ObjLib.DocumentHost.ActiveDoc1.Nq : layercm.Owner = CStr(ObjLib.DocumentHost.ActiveDoc1.DrawingObjects.Op)

        ''Creating and initializing the dictionary
        Dim dictCambiosKommands As New Dictionary(Of String, ObjLib.Layers)
        ' The new layer is added before the existing ones, and the earlier name check keeps Add
        ' from meeting a duplicate key.
        dictCambiosKommands.Add(layercm.Name, layercm)
        For Each _yazmnataban As Layers In ObjLib.DocumentHost.ActiveDoc1.DrawingObjects.cz.DA
            dictCambiosKommands.Add(_yazmnataban.Name, _yazmnataban)
        Next
        'Passing the layer dictionary to the dictionary variable
        ObjLib.DocumentHost.ActiveDoc1.DrawingObjects.cz = dictCambiosKommands
        dictCambiosKommands = Nothing
        layercm.LineKalinlikAyarla(-3)
        layercm.IsLocked = True
        Dim img As New ObjLib.Images(ObjLib.DocumentHost.GetGlID, Orig, KFaces, vTCoords, layercm,
                                     1, filename, New ObjLib.AciColor(256), ObjLib.DocumentHost.ActiveDoc1.oJ.fa(ObjLib.DocumentHost.LanguageManager.GetLangResStr("LayerThick default")), -1)
        img.BBoxupdate()
        img.regen()
        ' arp becomes the negated midpoint of the top edge; with corners (0,0) and (100,0) that is
        ' (-50,0).
        ObjLib.DocumentHost.ActiveDoc1.DrawingObjects.PA.arp = -1.0 * (KFaces(0) + KFaces(1)) / 2
        ' In projected documents the top edge is level, so this difference is 0 and arp.Y is
        ' unchanged.
        Dim byukluk = (KFaces(0)).Y - (KFaces(1)).Y
        ObjLib.DocumentHost.ActiveDoc1.DrawingObjects.PA.arp = New Vector(ObjLib.DocumentHost.ActiveDoc1.DrawingObjects.PA.arp.X, ObjLib.DocumentHost.ActiveDoc1.DrawingObjects.PA.arp.Y - byukluk, 0)
        ObjLib.DocumentHost.formag.layerupdate()
    End Sub

    Private Sub SyncSelectionToMainform(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem2.Click
        ' Merkez is late-bound, so X and Y are resolved at run time.
        Dim Merkez As Object = ObjLib.DocumentHost.ActiveDoc1.cZ.bKJ.bum
        ObjLib.DocumentHost.ActiveMainform1.nenobje.nuazif = Merkez.Y
        ObjLib.DocumentHost.ActiveMainform1.nenobje.nuylat = Merkez.X
        ' Y and X are swapped here and each scaled by 100000000, the factor used for 4326 corners
        ' above.
        ObjLib.DocumentHost.ActiveMainform1.nenobje.ol = New Vector(Merkez.Y * 100000000, Merkez.X * 100000000, 0)
        ObjLib.DocumentHost.ActiveMainform1.nenobje.nuhgt = Merkez
    End Sub

End Class
End Namespace
