' Draws a title-block sheet as a frame of rectangles, a grid of lines and text labels filled from
' profile.ProjeBilgi and TextResources. DrawTitleBlock first looks up a text style, a line type
' and layers in the active document through late-bound calls. It then sets the module field
' _horizontalScale to -400, which DrawRectangle and DrawLine add to the x of every point they
' scale. It draws the frame, grid and labels and resets the field to 0 in Finally. Any other
' caller of DrawRectangle or DrawLine gets this same shift while the field is non-zero.
Imports System.Math
Imports EnhProfil
Imports ObjLib
Imports ProjectText

Namespace Drafting
Partial Module ProfileDrawer

    Public Sub DrawTitleBlock(ByVal profile As ENH_profil)

        ' Each lookup reads a collection from the active document by member name, then calls that
        ' collection's lookup member with a style or line-type name. These calls run before the
        ' Try and before _horizontalScale is changed, so a failing lookup leaves the shift
        ' untouched.
        Dim tstil As Object = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.TextStylesMember(), CallType.Get), TextResources.LookupMember(), CallType.Get, TextResources.TextStyleName())
        Dim cizgitip As Object = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LineTypesMember(), CallType.Get), TextResources.LineTypeLookupMember(), CallType.Get, TextResources.LineTypeName())

        ' One colour instance is shared by every label below. Each rectangle and line builds its
        ' own AciColor(256) instead.
        Dim aci4 As ObjLib.AciColor = New ObjLib.AciColor(256)
        Dim qq As Object = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember(), CallType.Get), TextResources.LayersMember(), CallType.Get), TextResources.LookupMember(), CallType.Get, TextResources.TextLayerName())
        ' wl is passed as the layer to every rectangle, line and label in this method. It is an
        ' Object, so each call converts it to Layers at run time.
        Dim wl As Object = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LayerOwnerMember(), CallType.Get), TextResources.LayersMember(), CallType.Get), TextResources.LookupMember(), CallType.Get, TextResources.FrameLayerName())
        ' The rectangle and line coordinates below are multiplied by p. For example, the sheet
        ' corner (21, 29.7) becomes (210, 297) before the shift is applied.
        Dim p As Double = 10
        ' This shift is added to x by DrawRectangle and DrawLine. With p = 10 the sheet spans x
        ' from 0 - 400 = -400 to 210 - 400 = -190.
        _horizontalScale = -400
        Try
        ' This is the outer sheet outline. Every other rectangle and line lies inside it.
        Call DrawRectangle(p, New Vector(0, 0, 0), New Vector(21, 29.7, 0), wl, New ObjLib.AciColor(256), cizgitip) 'Paftayı çiz A4 paftasının boyutları kullanıldı

        'Ana çerçeve çizildi
        Call DrawRectangle(p, New Vector(1.2983, 0.75, 0.0), New Vector(19.7017, 28.95, 0.0), wl, New ObjLib.AciColor(256), cizgitip)
        ' This is the bottom panel, y 0.8506 to 4.4887, which the horizontal and vertical lines
        ' below divide into a grid.
        Call DrawRectangle(p, New Vector(1.3989, 0.8506, 0.0), New Vector(19.6011, 4.4887, 0.0), wl, New ObjLib.AciColor(256), cizgitip)
        Call DrawRectangle(p, New Vector(1.3989, 4.5891, 0.0), New Vector(19.6011, 8.3223, 0.0), wl, New ObjLib.AciColor(256), cizgitip)
        ' This band, y 8.423 to 12.3288, is split into a left box ending near x 13.26 and two
        ' stacked boxes on the right that start near x 13.35.
        Call DrawRectangle(p, New Vector(1.3989, 8.423, 0.0), New Vector(13.2569, 12.3288, 0.0), wl, New ObjLib.AciColor(256), cizgitip)
        Call DrawRectangle(p, New Vector(13.3567, 8.423, 0.0), New Vector(19.6011, 9.6788, 0.0), wl, New ObjLib.AciColor(256), cizgitip)
        Call DrawRectangle(p, New Vector(13.3541, 9.7794, 0.0), New Vector(19.6011, 12.3288, 0.0), wl, New ObjLib.AciColor(256), cizgitip)
        Call DrawRectangle(p, New Vector(1.3989, 12.4294, 0.0), New Vector(13.2573, 18.2218, 0.0), wl, New ObjLib.AciColor(256), cizgitip)
        Call DrawRectangle(p, New Vector(13.3545, 12.4294, 0.0), New Vector(19.6011, 18.2218, 0.0), wl, New ObjLib.AciColor(256), cizgitip)
        Call DrawRectangle(p, New Vector(1.3989, 18.3224, 0.0), New Vector(19.6011, 28.8494, 0.0), wl, New ObjLib.AciColor(256), cizgitip)

        '3 ana yatay çizgi
        Call DrawLine(p, New Vector(1.3989, 1.6965, 0.0), New Vector(17.1302, 1.6965, 0.0), wl, New ObjLib.AciColor(256), cizgitip)
        Call DrawLine(p, New Vector(1.3989, 2.5424, 0.0), New Vector(17.1302, 2.5424, 0.0), wl, New ObjLib.AciColor(256), cizgitip)
        Call DrawLine(p, New Vector(1.3989, 3.33, 0.0), New Vector(19.6011, 3.33, 0.0), wl, New ObjLib.AciColor(256), cizgitip)
        '5 ana dikey çizgi
        Call DrawLine(p, New Vector(4.5557, 4.4887, 0.0), New Vector(4.5557, 0.8506, 0.0), wl, New ObjLib.AciColor(256), cizgitip)
        Call DrawLine(p, New Vector(8.9022, 4.4887, 0.0), New Vector(8.9022, 0.8506, 0.0), wl, New ObjLib.AciColor(256), cizgitip)
        Call DrawLine(p, New Vector(13.2487, 4.4887, 0.0), New Vector(13.2487, 0.8506, 0.0), wl, New ObjLib.AciColor(256), cizgitip)
        Call DrawLine(p, New Vector(15.1341, 4.4887, 0.0), New Vector(15.1341, 0.8506, 0.0), wl, New ObjLib.AciColor(256), cizgitip)
        Call DrawLine(p, New Vector(17.1302, 4.4887, 0.0), New Vector(17.1302, 0.8506, 0.0), wl, New ObjLib.AciColor(256), cizgitip)

        'Onaylayan Kurum ünvanını yazma
        Call DrawScaledLabel(profile.ProjeBilgi.OnaylayanKurum, 105, 279, 4, 0, 1, wl, aci4, cizgitip, tstil)
        'Onaylayan Kurumun Birimini yazma
        Call DrawScaledLabel(profile.ProjeBilgi.OnaylayanKurumBirim, 105, 273, 4, 0, 1, wl, aci4, cizgitip, tstil)
        'Kontrolü yapan Kurumu yazma
        Call DrawScaledLabel(profile.ProjeBilgi.KontrolKurum, 73.28, 175, 3, 0, 1, wl, aci4, cizgitip, tstil)
        'Kontrolü yapan Kurumun Birimini yazma
        Call DrawScaledLabel(profile.ProjeBilgi.KontrolKurumBirim, 73.28, 169, 3, 0, 1, wl, aci4, cizgitip, tstil)
        'Hazırlayan
        Call DrawScaledLabel(TextResources.PreparedByLabel(), 164.77, 175, 3, 0, 1, wl, aci4, cizgitip, tstil)
        'Firma adı
        Call DrawScaledLabel(profile.ProjeBilgi.firmaAdi, 164.77, 169, 2, 0, 1, wl, aci4, cizgitip, tstil)
        'Firma Adresini yaz
        If profile.ProjeBilgi.firmaAdresi.Length < 40 Then
            ' An address shorter than 40 characters is drawn as one line at y 163.
            Call DrawLabel(profile.ProjeBilgi.firmaAdresi, 140, 163, 1.5, 0, wl, aci4, cizgitip, tstil)
        Else
            ' Longer addresses are cut into 41-character pieces, each drawn 3 units lower than the
            ' one before. For example, length 90 gives Ceiling(90/41) = 3 pieces, starting at
            ' characters 1, 42 and 83, drawn at y 163, 160 and 157. A 40-character address takes
            ' this branch but yields a single piece.
            For w As Integer = 0 To CInt(Math.Ceiling(profile.ProjeBilgi.firmaAdresi.Length / 41)) - 1
                Call DrawLabel(Mid(profile.ProjeBilgi.firmaAdresi, w * 41 + 1, 41), 140, 163 - w * 3, 1.5, 0, wl, aci4, cizgitip, tstil)
            Next
        End If
        'Firma iletişim bilgileri
        Call DrawLabel(profile.ProjeBilgi.firmailetisim, 140, 145, 2, 0, wl, aci4, cizgitip, tstil)
        'Firma vergi numarası
        Call DrawLabel(profile.ProjeBilgi.firmaVergiNo, 140, 141, 2, 0, wl, aci4, cizgitip, tstil)
        'Firma vergi dairesi
        Call DrawLabel(profile.ProjeBilgi.firmaVergiDairesi, 140, 137, 2, 0, wl, aci4, cizgitip, tstil)
        'Proje adı yazısı
        Call DrawLabel(TextResources.ProjectNameLabel(), 17, 118, 2.5, 0, wl, aci4, cizgitip, tstil)
        ' The project name uses its own colour, built from three float components, instead of the
        ' shared aci4.
        Call DrawLabel(profile.ProjeBilgi.ProjeAdi, 35, 118, 2, 0, wl, New AciColor(1.0F, 0.0F, 0.0F), cizgitip, tstil)
        'Paftanın amacı
        Call DrawLabel(TextResources.PurposeLabel(), 17, 87, 2.5, 0, wl, aci4, cizgitip, tstil)

        ' The purpose text sits at x 39 rather than 35, leaving room for its longer caption at x
        ' 17.
        Call DrawLabel(profile.ProjeBilgi.aciklama, 39, 87, 2, 0, wl, New AciColor(1.0F, 0.0F, 0.0F), cizgitip, tstil)
        'Proje İli
        Call DrawLabel(TextResources.ProvinceLabel(), 136, 118, 2.5, 0, wl, aci4, cizgitip, tstil)
        ' Location values are drawn at x 158, to the right of their captions at x 136. Each row
        ' shares its caption's y.
        Call DrawLabel(profile.ProjeBilgi.ili, 158, 118, 2, 0, wl, aci4, cizgitip, tstil)
        'Proje ilçesi
        Call DrawLabel(TextResources.DistrictLabel(), 136, 112, 2.5, 0, wl, aci4, cizgitip, tstil)
        Call DrawLabel(profile.ProjeBilgi.ilcesi, 158, 112, 2, 0, wl, aci4, cizgitip, tstil)
        'Proje mahallesi
        Call DrawLabel(TextResources.NeighbourhoodLabel(), 136, 106, 2.5, 0, wl, aci4, cizgitip, tstil)
        Call DrawLabel(profile.ProjeBilgi.mahalle, 158, 106, 2, 0, wl, aci4, cizgitip, tstil)
        'Proje NO
        Call DrawLabel(TextResources.ProjectNoLabel(), 136, 90, 2.5, 0, wl, aci4, cizgitip, tstil)
        Call DrawLabel(profile.ProjeBilgi.ProjeNo, 158, 90, 2, 0, wl, aci4, cizgitip, tstil)
        'Ölçek altı cetvel yazısı için
        Call DrawScaledLabel(TextResources.ScaleLabel(), 53, 76, 3, 0, 1, wl, aci4, cizgitip, tstil)

        ' These are the column headers of the signature table at y 38. Each row below uses the
        ' same y for its caption and all of its fields.
        Call DrawScaledLabel(TextResources.NameHeader(), 68, 38, 2.5, 0, 1, wl, aci4, cizgitip, tstil)
        Call DrawScaledLabel(TextResources.TitleHeader(), 111, 38, 2.5, 0, 1, wl, aci4, cizgitip, tstil)
        Call DrawScaledLabel(TextResources.ChamberNoHeader(), 142, 38, 2.5, 0, 1, wl, aci4, cizgitip, tstil)
        Call DrawScaledLabel(TextResources.CertificateNoHeader(), 160, 38, 2.5, 0, 1, wl, aci4, cizgitip, tstil)
        Call DrawScaledLabel(TextResources.DateHeader(), 184, 38, 2.5, 0, 1, wl, aci4, cizgitip, tstil)
        ' The three row captions sit at y 28, 20 and 12. The matching name, title, chamber-number
        ' and certificate fields are drawn at x 49, 92, 137 and 156.
        Call DrawLabel(TextResources.DrawnByLabel(), 17, 28, 2.5, 0, wl, aci4, cizgitip, tstil)
        Call DrawLabel(TextResources.ElectricalEngineerLabel(), 17, 20, 2.5, 0, wl, aci4, cizgitip, tstil)
        Call DrawLabel(TextResources.SurveyEngineerLabel(), 17, 12, 2.5, 0, wl, aci4, cizgitip, tstil)

        'Çizen Kişi Bilgileri
        Call DrawLabel(profile.ProjeBilgi.CizenAdi, 49, 28, 2.5, 0, wl, aci4, cizgitip, tstil)
        Call DrawLabel(profile.ProjeBilgi.CizenUnvani, 92, 28, 2.5, 0, wl, aci4, cizgitip, tstil)
        Call DrawLabel(profile.ProjeBilgi.CizenOdaNo, 137, 28, 2.5, 0, wl, aci4, cizgitip, tstil)
        Call DrawLabel(profile.ProjeBilgi.CizenSMMNo, 156, 28, 2.5, 0, wl, aci4, cizgitip, tstil)
        'Elektrik Mühendisi Bilgileri
        Call DrawLabel(profile.ProjeBilgi.ElkMuhAdi, 49, 20, 2.5, 0, wl, aci4, cizgitip, tstil)
        Call DrawLabel(profile.ProjeBilgi.ElkMuhUnvani, 92, 20, 2.5, 0, wl, aci4, cizgitip, tstil)
        Call DrawLabel(profile.ProjeBilgi.ElkMuhOdaNo, 137, 20, 2.5, 0, wl, aci4, cizgitip, tstil)
        Call DrawLabel(profile.ProjeBilgi.ElkMuhSMMNo, 156, 20, 2.5, 0, wl, aci4, cizgitip, tstil)
        'Harita Mühendisi Bilgileri
        Call DrawLabel(profile.ProjeBilgi.HarMuhAdi, 49, 12, 2.5, 0, wl, aci4, cizgitip, tstil)
        Call DrawLabel(profile.ProjeBilgi.HarMuhUnvani, 92, 12, 2.5, 0, wl, aci4, cizgitip, tstil)
        Call DrawLabel(profile.ProjeBilgi.HarMuhOdaNo, 137, 12, 2.5, 0, wl, aci4, cizgitip, tstil)
        Call DrawLabel(profile.ProjeBilgi.HarMuhSMMNo, 156, 12, 2.5, 0, wl, aci4, cizgitip, tstil)

        'Proje yapım tarihi
        Call DrawScaledLabel(profile.ProjeBilgi.ProjeTarih, 182, 21, 2.5, 0, 1, wl, aci4, cizgitip, tstil)
        Finally
        ' Reset so that later DrawRectangle and DrawLine calls are not shifted, even if a draw
        ' call above throws.
        _horizontalScale = 0
        End Try
    End Sub

    ''' <summary>
    ''' Builds a four-vertex polyline in the order corner1, (corner2.X, corner1.Y), corner2,
    ''' (corner1.X, corner2.Y). Each vertex is scaled and then shifted in x by _horizontalScale. For
    ''' example, corner1 (1.2983, 0.75) with scale 10 and shift -400 becomes (-387.017, 7.5, 0).
    ''' </summary>
    Public Sub DrawRectangle(ByVal scale As Double, ByVal corner1 As Vector, ByVal corner2 As Vector, ByVal layer As Layers, ByVal color As AciColor, ByVal lineType As CizgiTipi)
        Dim A1 As List(Of PolylineVertex) = New List(Of PolylineVertex)
        Dim v1 As PolylineVertex = New PolylineVertex
        ' Z is forced to 0 before scaling, so any Z in the corners is ignored.
        v1.Location = (New Vector(corner1.X, corner1.Y, 0.0)) * scale + New Vector(_horizontalScale, 0, 0)
        A1.Add(v1)
        v1 = New PolylineVertex
        v1.Location = (New Vector(corner2.X, corner1.Y, 0.0)) * scale + New Vector(_horizontalScale, 0, 0)
        A1.Add(v1)
        v1 = New PolylineVertex
        v1.Location = (New Vector(corner2.X, corner2.Y, 0.0)) * scale + New Vector(_horizontalScale, 0, 0)
        A1.Add(v1)
        v1 = New PolylineVertex
        v1.Location = (New Vector(corner1.X, corner2.Y, 0.0)) * scale + New Vector(_horizontalScale, 0, 0)
        A1.Add(v1)
        ' Each call takes a new id from AppSession.GetGlID(). The polyline then has its bounding
        ' box updated before regen.
        Dim obj1 As PolyLineObj = New PolyLineObj(0, AppSession.GetGlID(), A1.ToArray, True, layer, color, False, lineType, LineWeight.ByLayer)
        obj1.BBoxupdate()
        obj1.regen()
        A1 = Nothing
    End Sub

    ''' <summary>
    ''' Unlike DrawRectangle, this scales the whole vectors, Z included, so a non-zero input Z
    ''' becomes Z × scale.
    ''' </summary>
    Public Sub DrawLine(ByVal scale As Double, ByVal startPoint As Vector, ByVal endPoint As Vector, ByVal layer As Layers, ByVal color As AciColor, ByVal lineType As CizgiTipi)
        Dim Ln1 As ObjLib.Line = New ObjLib.Line(startPoint * scale + New Vector(_horizontalScale, 0, 0), endPoint * scale + New Vector(_horizontalScale, 0, 0), _
                            0, AppSession.GetGlID(), layer, color, lineType, LineWeight.ByLayer)
        ' Here regen runs before BBoxupdate, the reverse of DrawRectangle.
        Ln1.regen()
        Ln1.BBoxupdate()

    End Sub

End Module
End Namespace
