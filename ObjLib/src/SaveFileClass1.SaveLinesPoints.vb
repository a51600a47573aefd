' Writes drawing entities and their attached attributes to a file opened with a VB file number,
' using FilePut. Lines, rays, construction lines and points each go out as a numeric tag, then a
' fixed record structure, then an attribute block from SaveEntExtData1. Each attribute record has
' the same layout: an insert vector, a length, UTF-8 name bytes ending in "ı", a length, and UTF-8
' value bytes ending in "ı". SaveEntExtData1 adds a type after each record, while attkaydet writes
' a zero vector and no type. save_entities_enh_profile writes a profile block from the document's
' isplanno_xref object as 39 attkaydet records, and a reader must follow this same order of tags,
' counts and records.
Imports Microsoft.Win32
Imports System.Drawing.Imaging
Imports System.Text
Imports System.Collections.ObjectModel
Imports DotSpatial.Projections

Partial Public Class SaveFileClass1
    Dim totalcnt As Microsoft.VisualBasic.Collection
    Dim tmparr As Collection
    Dim flist As Collection

    Public Sub save_entities_enh_profile(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer)
        Dim ata As Object
        ' Nothing at all is written when the xref has no id, so a reader sees no block rather than
        ' an empty one.
        If ActiveDoc1.StarthistId.isplanno_xref.id Is Nothing Then Exit Sub

        ' Header: tag 46, a zero vector, marker 772, then 39, which equals the number of attkaydet
        ' calls below; adding or removing an attribute line means changing this count to match.
        FilePut(Fileno, 46)
        FilePut(Fileno, New Vector(0, 0, 0))
        FilePut(Fileno, 772)
        FilePut(Fileno, 39)

        ' ata is typed Object, so every property read below is late bound and a missing property
        ' fails only at run time.
        ata = ActiveDoc1.StarthistId.isplanno_xref
        attkaydet(Fileno, "id", ata.id)
        attkaydet(Fileno, "isPreReleased", ata.isPreReleased)
        attkaydet(Fileno, "TedarikciID", ata.TedarikciID)
        attkaydet(Fileno, "Tedarikci", ata.Tedarikci)
        attkaydet(Fileno, "KalemID", ata.KalemID)
        attkaydet(Fileno, "Kalem", ata.Kalem)
        attkaydet(Fileno, "TeknikID", ata.TeknikID)
        attkaydet(Fileno, "FileKoor", ata.FileKoor)
        attkaydet(Fileno, "KoorID", ata.KoorID)
        attkaydet(Fileno, "Koordinat_Tipi", ata.Koordinat_Tipi)
        attkaydet(Fileno, "Koordinat_Ref", ata.Koordinat_Ref)
        attkaydet(Fileno, "Genislik", ata.Genislik)
        attkaydet(Fileno, "Yukseklik", ata.Yukseklik)
        attkaydet(Fileno, "Ofset", ata.Ofset)
        attkaydet(Fileno, "AyrazCapi", ata.AyrazCapi)
        attkaydet(Fileno, "En", ata.En)
        attkaydet(Fileno, "UzunlukBirimi", ata.UzunlukBirimi)
        attkaydet(Fileno, "Boy", ata.Boy)
        attkaydet(Fileno, "Kalinlik", ata.Kalinlik)
        attkaydet(Fileno, "AgirlikBirimi", ata.AgirlikBirimi)
        attkaydet(Fileno, "Agirlik", ata.Agirlik)
        attkaydet(Fileno, "AlanBirimi", ata.AlanBirimi)
        attkaydet(Fileno, "Alan", ata.Alan)
        attkaydet(Fileno, "YatayulasimBirimi", ata.YatayulasimBirimi)
        attkaydet(Fileno, "YatayUlasim", ata.YatayUlasim)
        attkaydet(Fileno, "DikeyUlasimBirimi", ata.DikeyUlasimBirimi)
        attkaydet(Fileno, "DikeyUlasim", ata.DikeyUlasim)
        attkaydet(Fileno, "Iletken", ata.Iletken)
        attkaydet(Fileno, "Direncleri", ata.Direncleri)
        attkaydet(Fileno, "IletkenDirenciBirimi", ata.IletkenDirenciBirimi)
        attkaydet(Fileno, "Amp_Tasima_Kapasitesi_Birimi", ata.Amp_Tasima_Kapasitesi_Birimi)
        attkaydet(Fileno, "Amp_Tasima_Kapasitesi", ata.Amp_Tasima_Kapasitesi)
        attkaydet(Fileno, "Reaktans", ata.Reaktans)
        attkaydet(Fileno, "Mesafe", ata.Mesafe)
        attkaydet(Fileno, "Coplanar", ata.Coplanar)
        attkaydet(Fileno, "Konsol_Tipi", ata.Konsol_Tipi)
        attkaydet(Fileno, "Konsol_Kalinlik", ata.Konsol_Kalinlik)
        attkaydet(Fileno, "Konsol_Yapildigi_Malzeme", ata.Konsol_Yapildigi_Malzeme)
        attkaydet(Fileno, "Yatay_Konsol_Genisligi", ata.Yatay_Konsol_Genisligi)

        ata = Nothing
    End Sub
    ''' <summary>
    ''' Writes marker 772, a record count, then one record per attribute; when ent is Nothing
    ''' nothing is written, not even the marker.
    ''' </summary>
    Private Sub SaveEntExtData1(ByVal ent As Entity, ByVal Fileno As Integer)
        If ent IsNot Nothing Then
            Dim xi As Integer = 0

            If ent.Attributes IsNot Nothing Then
                ' Starts from the full attribute count and subtracts the entries the write loop
                ' below skips, so the written count matches the records that follow.
                xi = ent.Attributes.Values.Count
                If ent.Attributes.ContainsKey("EdsHatBagliBilgi") Then
                    Dim ebb As EdsHatBagliBilgi = ent.Attributes("EdsHatBagliBilgi").DefaultValue
                    ' This test must stay identical to the one in the loop; And and Or evaluate
                    ' both sides. An EdsHatBagliBilgi with neither both j-factors set nor a
                    ' nonzero TopluYuk is left out of the count.
                    If ebb.jfaktoru_sol IsNot Nothing And ebb.jfaktoru_sag IsNot Nothing Then

                    ElseIf ebb.TopluYuk_P <> 0 Or ebb.TopluYuk_R <> 0 Then

                    Else
                        xi = xi - 1
                    End If
                End If

                ' AreForna is never written, so it is always removed from the count.
                If ent.Attributes.ContainsKey("AreForna") Then
                    xi = xi - 1
                End If
            End If

            FilePut(Fileno, 772)
            FilePut(Fileno, xi) 'entity icin bagli context data
            ' Also guards the case where Attributes is Nothing, since xi then stays 0 and the loop
            ' never touches the collection.
            If xi > 0 Then
                For j As Integer = 0 To ent.Attributes.Values.Count - 1
                    Dim ithalbr As AttributeStructureShort = ent.Attributes.Values(j)
                    If ithalbr.Name = "AreForna" Then Continue For
                    If ithalbr.Name = "EdsHatBagliBilgi" Then

                        Dim ebb As EdsHatBagliBilgi = ithalbr.DefaultValue

                        Dim agc As Boolean = False
                        If ebb.jfaktoru_sol IsNot Nothing And ebb.jfaktoru_sag IsNot Nothing Then
                            agc = True
                        ElseIf ebb.TopluYuk_P <> 0 Or ebb.TopluYuk_R <> 0 Then
                            agc = True

                        End If
                        If agc = True Then
                            Dim strabc1 As String

                            ' Packs the structure into one value string: each field name is
                            ' followed directly by its value, fields are separated by "ı", and the
                            ' colour is written as X, Y and Z joined by "x", for example
                            ' "ıColor1x2x3".
                            strabc1 = "BagliDirekNo" & ebb.BagliDirekNo & "ıBagliHatIDler" & ebb.BagliHatIDler & "ıBagliTrID" & ebb.BagliTrID & "ıEnerjiAldigiHatID" & ebb.EnerjiAldigiHatID & "ıEnerjili" & ebb.Enerjili & "ıjfaktoru_cift" & ebb.jfaktoru_cift & "ıjfaktoru_gelismislik" & ebb.jfaktoru_gelismislik & "ıjfaktoru_sag" & ebb.jfaktoru_sag & "ıjfaktoru_sol" & ebb.jfaktoru_sol & "ıjfaktoru_toplam" & ebb.jfaktoru_toplam & "ıTopluYuk_diversite" & ebb.TopluYuk_diversite & "ıTopluYuk_Faz" & ebb.TopluYuk_Faz & "ıTopluYuk_P" & ebb.TopluYuk_P & "ıTopluYuk_R" & ebb.TopluYuk_R & "ıTopluYuk_tarifetipi" & ebb.TopluYuk_tarifetipi & "ıColor" & ebb.jrenk.X & "x" & ebb.jrenk.Y & "x" & ebb.jrenk.Z

                            Dim yazbuf As Byte()
                            yazbuf = System.Text.Encoding.UTF8.GetBytes(ithalbr.Name & "ı")
                            Dim yazbuf2 As Byte()
                            yazbuf2 = System.Text.Encoding.UTF8.GetBytes(strabc1 & "ı")
                            ' Record order: insert point, name length, name bytes, value length,
                            ' value bytes, type; the same order is used in the Else branch.
                            FilePut(Fileno, ithalbr.InsertPt)
                            FilePut(Fileno, yazbuf.Count - 1)
                            FilePut(Fileno, yazbuf)
                            FilePut(Fileno, yazbuf2.Count - 1)
                            FilePut(Fileno, yazbuf2)
                            FilePut(Fileno, ithalbr.Type)
                        End If
                    Else
                        Dim yazbuf As Byte()
                        yazbuf = System.Text.Encoding.UTF8.GetBytes(ithalbr.Name & "ı")
                        Dim yazbuf2 As Byte()
                        ' DefaultValue is joined with the string through string conversion, so
                        ' non-string values are stored as their text form.
                        yazbuf2 = System.Text.Encoding.UTF8.GetBytes(ithalbr.DefaultValue & "ı")
                        FilePut(Fileno, ithalbr.InsertPt)
                        FilePut(Fileno, yazbuf.Count - 1)
                        FilePut(Fileno, yazbuf)
                        FilePut(Fileno, yazbuf2.Count - 1)
                        FilePut(Fileno, yazbuf2)
                        FilePut(Fileno, ithalbr.Type)
                    End If
                Next
            End If
        End If

    End Sub
    ''' <summary>
    ''' Writes one name/value pair in the attribute record layout, with a zero insert vector and no
    ''' type field.
    ''' </summary>
    Public Sub attkaydet(ByVal Fileno As Integer, ByVal adi As String, ByVal deger As Object)

        ' Nothing is stored as the text "_null_" so that the value field always has content.
        If deger Is Nothing Then deger = "_null_"

        Dim yazbuf As Byte()
        yazbuf = System.Text.Encoding.UTF8.GetBytes(adi & "ı")
        Dim yazbuf2 As Byte()
        yazbuf2 = System.Text.Encoding.UTF8.GetBytes(deger & "ı")
        FilePut(Fileno, New Vector(0, 0, 0))
        ' The length written is the byte count minus one; "ı" is two UTF-8 bytes, so the name "id"
        ' gives 4 bytes and 3 is written.
        FilePut(Fileno, yazbuf.Count - 1)
        FilePut(Fileno, yazbuf)
        FilePut(Fileno, yazbuf2.Count - 1)

        FilePut(Fileno, yazbuf2)
    End Sub
    ''' <summary>
    ''' Copies a Line's geometry, layer id, line type id, colour, weight and group into a Ver1Line2,
    ''' then writes tag 111901, the record and its attribute block.
    ''' </summary>
    Public Sub save_entities_line(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer)
        Dim objee As Line
        ' Implicit narrowing conversion: an Entity that is not a Line throws InvalidCastException
        ' here, before anything is written.
        objee = objee1
        Dim oku As New Ver1Line2

        oku.ID = objee1.ID
        oku.StartPt = objee.StartPt
        oku.EndPt = objee.EndPt
        oku.Layer = objee._Layer.GlID
        oku.LineType = objee.MyLineType.id
        ' Colour is stored as RGB plus palette index and a flag for whether the true colour is
        ' used.
        With oku.Color
            .R = objee._Color.R
            .G = objee._Color.G
            .B = objee._Color.B
            .i = objee._Color.Index
            .T = objee._Color.UseTrueColor
        End With
        oku.LineWeight = objee._LineWeight
        oku.TypeAlt = objee.TypeAlt
        oku.owner = ownerid
        oku.LineTypeScale = objee._LineTypeScale
        oku.kalinlik = objee.kalinlik
        oku.GroupNo = objee1.GroupNo

        FilePut(Fileno, 111901)
        FilePut(Fileno, oku)

        ' The attribute block comes directly after the record, so a reader reads it right after
        ' each tagged structure.
        SaveEntExtData1(objee, Fileno)
        oku = Nothing
    End Sub

    ''' <summary>
    ''' Same layout as save_entities_line, but the source is a RayLine and the tag is 111902.
    ''' </summary>
    Public Sub save_entities_Ray(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer)
        Dim objee As RayLine
        objee = objee1
        Dim oku As New Ver1Line2
        With oku
            .ID = objee1.ID
            .StartPt = objee.StartPt
            .EndPt = objee.EndPt

            .Layer = objee._Layer.GlID
            .LineType = objee.MyLineType.id
            With oku.Color
                .R = objee._Color.R
                .G = objee._Color.G
                .B = objee._Color.B
                .i = objee._Color.Index
                .T = objee._Color.UseTrueColor
            End With
            .LineWeight = objee._LineWeight
            .TypeAlt = objee.TypeAlt
            .owner = ownerid
            .LineTypeScale = objee._LineTypeScale
            .kalinlik = objee.kalinlik
            .GroupNo = objee1.GroupNo
        End With
        FilePut(Fileno, 111902)
        FilePut(Fileno, oku)
        SaveEntExtData1(objee, Fileno)
        oku = Nothing
    End Sub

    ''' <summary>
    ''' Same layout again for a ConstLine, with tag 111903.
    ''' </summary>
    Public Sub save_entities_ConsRay(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer)
        Dim objee As ConstLine
        objee = objee1
        Dim oku As New Ver1Line2
        With oku
            .ID = objee1.ID
            .StartPt = objee.StartPt
            .EndPt = objee.EndPt

            .Layer = objee._Layer.GlID
            .LineType = objee.MyLineType.id
            With oku.Color
                .R = objee._Color.R
                .G = objee._Color.G
                .B = objee._Color.B
                .i = objee._Color.Index
                .T = objee._Color.UseTrueColor
            End With
            .LineWeight = objee._LineWeight
            .TypeAlt = objee.TypeAlt
            .owner = ownerid
            .LineTypeScale = objee._LineTypeScale
            .kalinlik = objee.kalinlik
            .GroupNo = objee1.GroupNo
        End With
        FilePut(Fileno, 111903)
        FilePut(Fileno, oku)
        SaveEntExtData1(objee, Fileno)
        oku = Nothing
    End Sub
    ''' <summary>
    ''' Writes a point as tag 111904, the label length, a Ver1Point4 record holding coordinates,
    ''' attributes, EPSG codes and label bytes, then the attribute block.
    ''' </summary>
    Public Sub save_entities_point(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer)
        Dim objee As PointEnt
        objee = objee1
        Dim neold As Byte()
        ' The label is terminated with "ı" in the same way as attribute strings; a label "P1"
        ' gives 4 bytes, so lng is 3.
        neold = System.Text.Encoding.UTF8.GetBytes(objee.label & "ı")
        Dim lng As Integer
        lng = neold.Count - 1
        Dim oku As New Ver1Point4
        With oku
            .x = objee._x
            .y = objee._y
            .z = objee._z
            .Layer = objee._Layer.GlID
            .LineType = objee.MyLineType.id
            With oku.Color
                .R = objee._Color.R
                .G = objee._Color.G
                .B = objee._Color.B
                .i = objee._Color.Index
                .T = objee._Color.UseTrueColor
            End With
            .LineWeight = objee._LineWeight
            .TypeAlt = objee.TypeAlt
            .owner = ownerid
            .LineTypeScale = objee._LineTypeScale
            .kalinlik = objee.kalinlik

            ' Source and target EPSG codes are stored along with the point.
            .kaynak_epsg = objee.kaynak_epsg
            .hedef_epsg = objee.hedef_epsg
            .label = neold
            .GroupNo = objee1.GroupNo
        End With

        FilePut(Fileno, 111904)
        ' The length is written before the record so the reader knows the size of the label bytes
        ' inside it.
        FilePut(Fileno, lng)

        FilePut(Fileno, oku)
        SaveEntExtData1(objee, Fileno)
        oku = Nothing
    End Sub
End Class
