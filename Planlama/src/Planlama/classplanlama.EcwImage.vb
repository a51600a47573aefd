' Opens an ECW raster as a new layer. It copies the file under a cleaned upper-case name, reads
' its header through DocumentHost and registers it in ActiveDoc1.InstalledImages. It then converts
' the four corners from the image's EPSG code to the active one and builds an Images object on a
' new layer placed first in LayerManager.Childs. A shared routine checks locally stored
' registration values and a server reply against month limits, resetting key dates when a limit
' has passed. A nested handler class sends dropdown choices to the drawing screen or the map
' screen, depending on the active EPSG code.
Imports System.IO
Imports ObjLib

Namespace Planlama
Partial Public Class classplanlama

    Public Sub openecwfile(filename As String)

        Dim layerismi As String = IO.Path.GetFileNameWithoutExtension(filename)

        ' The layer name is the original file name without its extension. Refusing an existing
        ' name here is what keeps the dal.Add calls below from meeting a duplicate key.
        If ActiveDoc1.LayerManager.Childs.ContainsKey(layerismi) Then MsgBox("") : Exit Sub

        Dim newECW_aux As IntPtr

        Dim newECW_info As NCSFileViewFileInfo

        Dim yenidosyaadi, newfullpath As String

        Dim Epsg As Integer

        newECW_aux = New IntPtr()
        newECW_info = New NCSFileViewFileInfo()

        yenidosyaadi = IO.Path.GetFileName(filename)
        Dim dizin As String = IO.Path.GetDirectoryName(filename)

        ' GetFileName keeps the extension, so "tile.ecw" becomes "TILE.ECW" and the copy path ends
        ' in "TILE.ECW.ECW". The characters held in the named constants become "-", or K and C for
        ' turkceK and turkceC.
        yenidosyaadi = yenidosyaadi.ToUpper.Replace(kapali_parantez, "-").Replace(bosluk, "-").Replace(turkceK, "K").Replace(turkceC, "C")
        yenidosyaadi = yenidosyaadi.Replace(ApostropF, "-").Replace(NoktaliVirgullu, "-")

        newfullpath = dizin & backslash & yenidosyaadi & ".ECW"


        ' Any earlier copy under the cleaned name is deleted first, because File.Copy without the
        ' overwrite flag throws if the target exists.
        If File.Exists(newfullpath) Then File.Delete(newfullpath)
        File.Copy(filename, newfullpath)

        filename = newfullpath
        If Not File.Exists(filename) Then MsgBox("Görünce dosyasını bulamıyorum") : Exit Sub
        DocumentHost.OpenEcwFileInit()
        ' Every newECW_info value read below (datum, projection, origin, sizes, cell increments)
        ' comes from this call, so OpenEcwFileInit must run before it.
        DocumentHost.OpenEcwFile(filename, 0, 0, 0, 0, 0, 0, newECW_aux, newECW_info)

        Epsg = DocumentHost.GetEPSGCode(newECW_info.szDatum, newECW_info.szProjection)

        Dim newImage As New InstalledImageStructure
        newImage.imageName = filename
        newImage.ID = GetTextureID()

        newImage.Ecw_aux = newECW_aux
        newImage.Ecw_info = newECW_info

        ' InstalledImages is keyed by the copied path, so a second open of the same file keeps the
        ' first entry.
        If ActiveDoc1.InstalledImages.Contains(newImage.imageName) = False Then

            ActiveDoc1.InstalledImages.Add(newImage, newImage.imageName)
        End If


        ' The first image opened in a projected document sets the vector layer's reference point
        ' to its top-left corner, in the image's own coordinates; later points are stored relative
        ' to it.
        If ActiveDoc1.LayerManager.Vektorel.Koordinat1.Length = 0 AndAlso ActiveDoc1.ActiveEPSG <> 4326 Then
            ActiveDoc1.LayerManager.Vektorel.Koordinat1 = New Vector(newECW_info.fOriginX, newECW_info.fOriginY + newECW_info.nSizeY * newECW_info.fCellIncrementY)
        End If


        Dim KoordinatToEkle As Vector = ActiveDoc1.LayerManager.Vektorel.Koordinat1


        Dim metrikKoordinat As Vector

        Dim YeniKoordinats(3) As Vector
        ' Corners are ordered top-left, top-right, bottom-right, bottom-left. With origin (500000,
        ' 4000000), 1000 by 2000 cells and increments of 0.5, the top-left is (500000, 4001000)
        ' and the bottom-right is (500500, 4000000).
        Dim KoordinatsOrg As New Vector(newECW_info.fOriginX, newECW_info.fOriginY + newECW_info.nSizeY * newECW_info.fCellIncrementY)
        YeniKoordinats(0) = KoordinatsOrg
        YeniKoordinats(1) = KoordinatsOrg + New Vector(newECW_info.nSizeX * newECW_info.fCellIncrementX, 0)
        YeniKoordinats(2) = KoordinatsOrg + New Vector(newECW_info.nSizeX * newECW_info.fCellIncrementX, -newECW_info.nSizeY * newECW_info.fCellIncrementY)
        YeniKoordinats(3) = KoordinatsOrg + New Vector(0, -newECW_info.nSizeY * newECW_info.fCellIncrementY)
        Dim aktifEPSG As Object = ActiveDoc1.ActiveEPSG


        For a As Integer = 0 To 3
            Dim p As Double() = {YeniKoordinats(a).X, YeniKoordinats(a).Y}
            Dim z(0) As Double
            ' Each corner is reprojected from the image's EPSG code to the document's active one,
            ' with a single zero height.
            Dim KOORDINATS = coord_ozel.ConvertCoord(Epsg, aktifEPSG, p, z)
            metrikKoordinat = New Vector(KOORDINATS(0), KOORDINATS(1))

            ' For EPSG 4326 the degrees are scaled by 100000000, shifted by the map screen's
            ' mtrgircoordinat and multiplied by its per-axis ratios. Degree 29.5 becomes
            ' 2950000000 before the shift.
            If aktifEPSG = 4326 Then
                Dim tekYeniKoordinat As Vector = New Vector(metrikKoordinat.X, metrikKoordinat.Y) * 100000000


                Dim Koordinatah As Vector = tekYeniKoordinat - CType(ActiveMainform1.HaritaEkrani.mtrgircoordinat, Vector)

                Koordinatah.X = Koordinatah.X * ActiveMainform1.HaritaEkrani.ekranDogruluOraniX
                Koordinatah.Y = Koordinatah.Y * ActiveMainform1.HaritaEkrani.ekranDogruluOraniY

                YeniKoordinats(a).X = Koordinatah.X
                YeniKoordinats(a).Y = Koordinatah.Y

            Else


                ' Projected coordinates are stored as offsets from the vector layer's reference
                ' point, not as absolute metres.
                YeniKoordinats(a).X = metrikKoordinat.X - KoordinatToEkle.X
                YeniKoordinats(a).Y = metrikKoordinat.Y - KoordinatToEkle.Y

            End If

        Next
        ' The anchor passed to Images is the converted top-left corner, not the raw header origin.
        KoordinatsOrg = YeniKoordinats(0)

        ' Only the local reference is dropped; the structure added to InstalledImages stays there.
        newImage = Nothing



        ' Unit-square coordinates, matched corner by corner to YeniKoordinats in the same order.
        Dim KordinatZero(3) As Vector

        KordinatZero(0) = New Vector(0, 0)
        KordinatZero(1) = New Vector(1, 0)
        KordinatZero(2) = New Vector(1, 1)
        KordinatZero(3) = New Vector(0, 1)

        Dim cizgici As CizgiTipi = ActiveDoc1.CizgiTipleri.CizgiTipiGetir("Continious")


        Dim openLayer As New Layers(layerismi, New AciColor(7S), False, False, True, cizgici, LineWeight.Default, True)
        ' LayerIDCount is incremented before use, so each layer's GlID is one above the previous
        ' highest.
        ActiveDoc1.LayerIDCount += 1

        openLayer.GlID = ActiveDoc1.LayerIDCount
        openLayer.Owner = ActiveDoc1.LayerManager.CurrentOwner

        ' Childs is rebuilt with the new layer added before every existing layer rather than
        ' appended.
        Dim dal As New Dictionary(Of String, Layers)
        dal.Add(openLayer.Name, openLayer)

        For Each ly As Layers In ActiveDoc1.LayerManager.Childs.Values
            dal.Add(ly.Name, ly)
        Next

        ActiveDoc1.LayerManager.Childs = dal
        dal = Nothing

        openLayer.LineKalinlikAyarla(openLayer._LineWeight)
        openLayer.IsLocked = False


        ' Images receives the converted anchor, the four corners and the unit square, and is built
        ' on the unlocked new layer.
        Dim imagenesne As New Images(GetGlID, KoordinatsOrg, YeniKoordinats, KordinatZero, openLayer, 1, filename, _
                              New AciColor(256S), ActiveDoc1.CizgiTipleri.Item("Acik_Zemin"), LineWeight.ByLayer)

        imagenesne.BBoxupdate()
        imagenesne.regen()
        formag.layerupdate()
    End Sub

    Public Sub RegenKesitBilgi(Obje As PolyLineObj)


    End Sub

    ''' <summary>
    ''' Returns True only when stored registration values pass the local month and count checks and
    ''' any dates parsed from the server reply stay within their month limit.
    ''' </summary>
    Private Shared Function CheckRegistration() As Boolean



        Dim tarihsonuc As Boolean
        Dim kontrolsonuclari As ArrayList
        Dim tarihkontroltoplam As Boolean
        Dim kayitliKGS As String

        tarihkontroltoplam = False

        kontrolsonuclari = DocumentHost.RegisterForm.GetRegisterInfo

        ' With no stored entry, the evaluation collection is reset to one all-"No_Entry" record
        ' and the saved count is zeroed. Because index 0 stays "No_Entry", the test below then
        ' returns False.
        If kontrolsonuclari(0) = "No_Entry" Then

            kontrolsonuclari(0) = "No_Entry"

            Dim ccc As New EvaluationStructure

            ccc.UrunAdi = "No_Entry"
            ccc.user_PC = "No_Entry"
            ccc.DemoStartDate = New DateTime(1900, 1, 1)
            ccc.DemoLastCheckDate = Now
            ccc.DemoCheckCount = 0
            ccc.KeyStr = "No_Entry"
            ccc.UrunAdi = "No_Entry"
            ccc.user_GUID = "No_Entry"
            ccc.user_PC = "No_Entry"
            ccc.reg_date = New DateTime(1900, 1, 1)

            DocumentHost.EvaluationStructureCollection.Clear()
            DocumentHost.EvaluationStructureCollection.Add(ccc)

            ccc = Nothing

            SaveSetting("TorteTor", "CheckCount", "Count", 0)

            SaveSetting("TorteTor", "LastCheck", "UrunAdi", "No_Entry")

        Else

            ' A stored product name that differs from this application's name fails at once.
            If Application.ProductName <> kontrolsonuclari(0) Then
                tarihkontroltoplam = False
                Return tarihkontroltoplam
            End If

        End If

        ' Indexes 0 to 2 must be filled and index 4 must be below 10; otherwise the result is
        ' False without contacting the server.
        If kontrolsonuclari(0) <> "No_Entry" And kontrolsonuclari(1) <> "No_Entry" And kontrolsonuclari(2) <> "No_Entry" And kontrolsonuclari(4) < 10 Then


            tarihkontroltoplam = True

            Dim nowSystem As Date
            Dim lastser As Date

            Dim lastserlimitDate As Date

            nowSystem = Now

            lastser = kontrolsonuclari(5)

            Dim aa As Object = kontrolsonuclari(6)

            ' Index 6 is a month count added to the date at index 5. With 3, the limit is three
            ' months later, and once today is past it DateDiff is negative.
            lastserlimitDate = DateAdd(DateInterval.Month, aa, lastser)

            tarihkontroltoplam = True

            If DateDiff(DateInterval.Day, nowSystem, lastserlimitDate) < 0 Then
                tarihkontroltoplam = False

                DocumentHost.RegisterForm.RESETkeyDates()

            End If


        Else
            tarihkontroltoplam = False

            Return tarihkontroltoplam
        End If


        kayitliKGS = DocumentHost.RegisterForm.GetLicenceDateFromServer(kontrolsonuclari)

        ' Exit Function returns the Boolean default, False.
        If kayitliKGS.Trim = "No_Entry" Then
            tarihsonuc = False
            Exit Function
        End If


        ' A reply with a registration date but no last-check marker resets key dates; one without
        ' "CheckCount" only sets the count. In both cases the result comes from the local date
        ' check above.
        If Not kayitliKGS.Contains("LAST_SERVER_CHECK ") And kayitliKGS.Contains("Reg. Date") Then
            DocumentHost.RegisterForm.RESETkeyDates()

        ElseIf Not kayitliKGS.Contains("CheckCount") Then
            DocumentHost.RegisterForm.SetCheckCount()
        Else
            DocumentHost.RegisterForm.ResetCheckCount()
            DocumentHost.RegisterForm.SetCheckDate()


            ' The markers are stripped so the reply splits on "R" into three parts: the last
            ' server date and the registration date, each as year-month-day, then a month count.
            kayitliKGS = kayitliKGS.Replace("LAST_SERVER_CHECK ", "No_Entry")

            kayitliKGS = kayitliKGS.Replace("CheckCount", vbNullString)
            kayitliKGS = kayitliKGS.Replace("Reg. Date", "No_Entry").Trim


            Dim ay2 As String() = kayitliKGS.Split("R")
            Dim TarihLastSer As Date = New Date(CInt(ay2(0).Trim.Split("-")(0)), CInt(ay2(0).Trim.Split("-")(1)), CInt(ay2(0).Trim.Split("-")(2)))

            Dim RegDate As Date = New Date(CInt(ay2(1).Trim.Split("-")(0)), CInt(ay2(1).Trim.Split("-")(1)), CInt(ay2(1).Trim.Split("-")(2)))

            ' The registration date plus the month count gives the limit. If the last server date
            ' is later than that, key dates are reset and the result is False.
            Dim siradakiDate As Date = DateAdd(DateInterval.Month, Int(ay2(2).Trim), RegDate)

            DocumentHost.RegisterForm.SetRegDate(RegDate)
            tarihkontroltoplam = True
            If DateDiff(DateInterval.Day, TarihLastSer, siradakiDate) < 0 Then

                DocumentHost.RegisterForm.RESETkeyDates()
                tarihkontroltoplam = False

            End If

        End If

        If tarihkontroltoplam = False Then
            tarihsonuc = False
        Else
            tarihsonuc = True
        End If

        Return tarihsonuc
    End Function

    <Serializable()>
    Friend NotInheritable Class DropDownHandlers

        ''' <summary>
        ''' Created once in the shared constructor, so every caller gets the same handler object.
        ''' </summary>
        Public Shared ReadOnly Instance As DropDownHandlers

        Public Shared ToolItemClickedHandler As ToolStripItemClickedEventHandler

        Public Sub New()
        End Sub

        Shared Sub New()
            Instance = New DropDownHandlers()
        End Sub

        ''' <summary>
        ''' Shows the chosen item's text on the map tool button and passes it to one screen.
        ''' Projected EPSG codes, meaning neither 4326 nor 0, go to CizimEkrani, which also
        ''' refreshes its layers. Otherwise the text goes to HaritaEkrani.
        ''' </summary>
        Friend Sub HandleToolItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs)


            PlanlamaTab.ToolButtonHarita.Text = e.ClickedItem.Text

            If ActiveDoc1.ActiveEPSG <> 4326 And ActiveDoc1.ActiveEPSG <> 0 Then

                ActiveMainform1.CizimEkrani.TxTzoomstr(PlanlamaTab.ToolButtonHarita.Text, islemyapma)
                ActiveMainform1.CizimEkrani.TxtPutboxreg()
                ActiveMainform1.CizimEkrani.ztsrc1()
                ActiveMainform1.CizimEkrani.layerupdate()

            Else
                ActiveMainform1.HaritaEkrani.TxTzoomstr(PlanlamaTab.ToolButtonHarita.Text, islemyapma)
                ActiveMainform1.HaritaEkrani.TxtPutboxreg()
            End If

        End Sub

    End Class

End Class
End Namespace
