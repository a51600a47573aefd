' Reads the entity section of a binary save file through VB file-number I/O with FileGet.
' open_entities reads a leading Integer, then a stream of Integer type codes, and each code sends
' control to a reader that must consume that record's payload. A 0 code ends the section and is
' followed by one more Integer. Code 772 passes the record to open_entities_xdata, which attaches
' named attributes to the entity held in the shared activeXData field; that field is then cleared.
' Byte-string lengths go through ReadByteBufferUpperBound, so a bad length raises
' EndOfStreamException, which open_entities reports before it stops reading.
Imports System.Text

Partial Public Class SaveFileClass1
    ''' <summary>
    ''' When True, an incoming attribute named StringTable.aSWOwnershipName takes its value from
    ''' block_yanyana_handle instead of from the file; it is only read in this code.
    ''' </summary>
    Dim block_yanyana As Boolean
    ''' <summary>
    ''' open_entities_xdata splits this on '|' and uses element 1, so it must contain at least one
    ''' '|' whenever block_yanyana is True.
    ''' </summary>
    Dim block_yanyana_handle As String
    ''' <summary>
    ''' Target entity for the next 772 xdata record; open_entities clears it after each such record.
    ''' If it is Nothing, the record is still read in full and then discarded.
    ''' </summary>
    Dim activeXData As Entity

    ''' <summary>
    ''' Reads records until a 0 type code or the first exception. Each branch must consume exactly
    ''' its own record's bytes, because the next Integer read is taken as the next type code. Codes
    ''' with no matching Case, and 700 and 750, read nothing more.
    ''' </summary>
    Public Sub open_entities(ByVal Fileno As Integer)

        Dim value_ As Integer
        ' Any nonzero start value lets the Do Until test pass on first entry; the real code comes
        ' from the file inside the loop.
        value_ = 100

        Dim object_counts As Integer
        object_counts = 0
        ' Leading Integer of the section; it moves the file position forward but does not limit
        ' the loop.
        FileGet(Fileno, object_counts)

        Do Until value_ = 0

            Try

                FileGet(Fileno, value_)

                If value_ = 0 Then
                    ' A trailing Integer follows the 0 terminator and is consumed here, so the
                    ' next read after this method starts past the section.
                    FileGet(Fileno, object_counts)
                    Exit Do
                Else

                End If


                Select Case value_

                    Case 1
                        open_entities_line(Fileno)
                    Case 111901
                        open_entities_line_yeni(Fileno)
                    Case 3
                        open_entities_polyline(Fileno)
                    Case 3303
                        open_entities_polyline2(Fileno)
                    Case 3304
                        open_entities_polyline3(Fileno)
                    Case 3305
                        open_entities_polyline4(Fileno)
                    Case 3306
                        open_entities_polyline5(Fileno)
                    Case 3307
                        open_entities_polyline6(Fileno)
                    Case 111907
                        open_entities_polyline_yeni(Fileno)
                    Case 4
                        open_entities_circle(Fileno)
                    Case 4404
                        open_entities_circle2(Fileno)
                    Case 111911
                        open_entities_circle_yeni(Fileno)
                    Case 44
                        open_entities_arc(Fileno)
                    Case 111917
                        open_entities_arc_yeni(Fileno)
                    Case 7
                        open_entities_text(Fileno)
                    Case 7777
                        open_entities_text2(Fileno)
                    Case 111905
                        open_entities_text_yeni(Fileno)
                    Case 8
                        open_entities_mtext(Fileno)
                    Case 111906
                        open_entities_mtext_yeni(Fileno)
                    Case 13
                        open_entities_multiline(Fileno)
                    Case 111910
                        open_entities_multiline_yeni(Fileno)
                    Case 14
                        open_entities_Spline(Fileno)
                    Case 111909
                        open_entities_Spline_yeni(Fileno)
                    Case 45
                        open_entities_ellipse(Fileno)
                    Case 111916
                        open_entities_ellipse_yeni(Fileno)
                    Case 40
                        open_entities_image(Fileno)
                    Case 400
                        open_entities_image2(Fileno)
                    Case 111912
                        open_entities_image_yeni(Fileno)
                    Case 2
                        open_entities_point(Fileno)
                    Case 22
                        open_entities_point2(Fileno)
                    Case 23
                        open_entities_point3(Fileno)
                    Case 111904
                        open_entities_point_yeni(Fileno)
                    Case 10
                        open_entities_Hatch(Fileno)
                    Case 100
                        open_entities_Hatch2(Fileno)
                    Case 101
                        open_entities_Hatch3(Fileno)
                    Case 111915
                        open_entities_Hatch_yeni(Fileno)
                    Case 9
                        open_entities_insert(Fileno)
                    Case 9404
                        open_entities_insert2(Fileno)
                    Case 111913
                        open_entities_insert_yeni(Fileno)
                    Case 19
                        open_entities_dimention(Fileno)
                    Case 190
                        open_entities_dimention2(Fileno)
                    Case 111914
                        open_entities_dimention_yeni(Fileno)
                    Case 18
                        open_entities_Leader(Fileno)
                    Case 111908
                        open_entities_Leader_yeni(Fileno)
                    Case 41
                        open_entities_Ray(Fileno)
                    Case 111902
                        open_entities_Ray_yeni(Fileno)
                    Case 42
                        open_entities_ConsRay(Fileno)
                    Case 111903
                        open_entities_ConsRay_yeni(Fileno)
                    Case 46
                        ' The enhanced-profile reader runs only when initEnhancedProfiles has been
                        ' set on the main form.
                        If ActiveMainform1.initEnhancedProfiles IsNot Nothing Then
                            open_entities_enh_profile(Fileno)
                        End If
                    Case 772
                        ' Attributes go onto whatever entity activeXData references at this
                        ' moment. Clearing it afterwards means a further 772 record, with no new
                        ' entity in between, is read and discarded.
                        open_entities_xdata(Fileno, activeXData)
                        activeXData = Nothing

                    Case 700
                        'Do nothing

                    Case 750

                End Select
            Catch ex As Exception
                ' Any read or conversion error shows the message and abandons the rest of the
                ' section. This includes EndOfStreamException from ReadByteBufferUpperBound and
                ' bad values parsed in open_entities_xdata.
                MsgBox(StringTable.dosya_hatasi & ex.Message)
                Exit Do
            End Try

        Loop
    End Sub

    ''' <summary>
    ''' Reads a VB array upper bound, which is the element count minus one, so -1 means an empty
    ''' array. It then checks that upper+1 bytes remain between Seek and LOF. Example: with LOF 100
    ''' and Seek 91, 10 bytes remain, so 9 passes and 10 throws. CLng keeps upper+1 from overflowing
    ''' at Integer.MaxValue.
    ''' </summary>
    Private Function ReadByteBufferUpperBound(Fileno As Integer) As Integer
        Dim upper As Integer = 0
        FileGet(Fileno, upper)
        If upper < -1 OrElse CLng(upper) + 1 > LOF(Fileno) - Seek(Fileno) + 1 Then
            Throw New IO.EndOfStreamException()
        End If
        Return upper
    End Function

    Public Sub open_entities_xdata(Fileno As Integer, activeEntity As Entity)
        Dim xn As Integer
        xn = 0
        Dim xda As Integer
        xda = 0
        ' Attribute count; a count of zero or less skips the loop.
        FileGet(Fileno, xda)
        ' Each attribute is InsertPt, then a name byte string, a value byte string and Type, read
        ' in that order. All of it is read whether or not activeEntity is set, so the file
        ' position stays aligned.
        For xx = 1 To xda
            Dim asXD As New AttributeStructureShort

            FileGet(Fileno, asXD.InsertPt)
            xn = ReadByteBufferUpperBound(Fileno)
            ' Dim with upper bound xn gives xn+1 bytes, exactly what FileGet then fills; xn = -1
            ' gives an empty array.
            Dim temizmetin(xn) As Byte
            FileGet(Fileno, temizmetin)
            asXD.Name = UTF8Encoding.UTF8.GetString(temizmetin).Trim()
            xn = ReadByteBufferUpperBound(Fileno)
            Dim temizmetin_d(xn) As Byte
            ' For the location attribute the value is a 'key:value;key:value' string, rebuilt here
            ' into an EdsHatBagliBilgi object; every other attribute keeps the plain trimmed
            ' string.
            If asXD.Name.Trim.ToLower <> StringTable.locationRayonName Then
                FileGet(Fileno, temizmetin_d)
                asXD.DefaultValue = UTF8Encoding.UTF8.GetString(temizmetin_d).Trim()
            Else
                FileGet(Fileno, temizmetin_d)

                Dim o_cemaslist() As String
                o_cemaslist = UTF8Encoding.UTF8.GetString(temizmetin_d).Trim().Split(";")
                Dim o_jeneratoru As New EdsHatBagliBilgi
                For zj = 0 To o_cemaslist.Count - 1
                    Dim o_cemp() As String
                    ' Keys with no matching Case are ignored. A matching key with no ':' part, or
                    ' a value CType cannot convert, throws out of this method to the caller's
                    ' handler.
                    o_cemp = o_cemaslist(zj).Split(":")
                    Select Case o_cemp(0)
                        Case StringTable.j_BagliHatID_int_bagli
                            o_jeneratoru.BagliDirekNo = CType(o_cemp(1), Integer)
                        Case StringTable.j_BagliHatIDler_string_bagli_virgullu
                            o_jeneratoru.BagliHatIDler = o_cemp(1)
                        Case StringTable.j_BagliTrID_int_bagli
                            o_jeneratoru.BagliTrID = CType(o_cemp(1), Integer)
                        Case StringTable.j_EnerjiAldigiHatID_int_bagli
                            o_jeneratoru.EnerjiAldigiHatID = CType(o_cemp(1), Integer)
                        Case StringTable.j_Enerjili_boolean
                            o_jeneratoru.Enerjili = CType(o_cemp(1), Boolean)
                        Case StringTable.j_faktoru_cift_bool
                            o_jeneratoru.jfaktoru_cift = CType(o_cemp(1), Boolean)
                        Case StringTable.j_faktoru_gelismislik_bool
                            o_jeneratoru.jfaktoru_gelismislik = CType(o_cemp(1), Integer)
                        Case StringTable.j_faktoru_sag_str
                            o_jeneratoru.jfaktoru_sag = CType(o_cemp(1), String)
                        Case StringTable.j_faktoru_sol_str
                            o_jeneratoru.jfaktoru_sol = CType(o_cemp(1), String)
                        Case StringTable.j_faktoru_toplam_double
                            o_jeneratoru.jfaktoru_toplam = CType(o_cemp(1), Double)
                        Case StringTable.j_TopluYuk_diversite_double
                            o_jeneratoru.TopluYuk_diversite = CType(o_cemp(1), Double)
                        Case StringTable.j_TopluYuk_Faz_int
                            o_jeneratoru.TopluYuk_Faz = CType(o_cemp(1), Integer)
                        Case StringTable.j_TopluYuk_P_double
                            o_jeneratoru.TopluYuk_P = CType(o_cemp(1), Double)
                        Case StringTable.j_TopluYuk_R_double
                            o_jeneratoru.TopluYuk_R = CType(o_cemp(1), Double)
                        Case StringTable.j_TopluYuk_tarifetipi_int
                            o_jeneratoru.TopluYuk_tarifetipi = CType(o_cemp(1), Integer)
                        Case StringTable.j_renk_vektör
                            Dim lzp() As String
                            ' Colour is three '/'-separated numbers; for example '1/0.5/0' becomes
                            ' Vector(1, 0.5, 0).
                            lzp = o_cemp(1).Split("/")
                            o_jeneratoru.jrenk = New Vector(CType(lzp(0), Double), CType(lzp(1), Double), CType(lzp(2), Double))
                    End Select
                Next
                ' The parsed object, not the raw string, becomes DefaultValue, so code that reads
                ' this attribute gets an EdsHatBagliBilgi.
                asXD.DefaultValue = o_jeneratoru
            End If
            FileGet(Fileno, asXD.Type)

            If activeEntity IsNot Nothing Then
                If activeEntity.Attributes Is Nothing Then
                    activeEntity.Attributes = New Dictionary(Of String, AttributeStructureShort)
                End If
                ' When a name repeats, the first occurrence is kept and later ones are dropped.
                If Not activeEntity.Attributes.ContainsKey(asXD.Name) Then
                    If block_yanyana Then
                        If asXD.Name = StringTable.aSWOwnershipName Then
                            Dim oldblacsls() As String
                            ' Only the piece after the first '|' is used: for 'a|b|c' the value
                            ' becomes 'b'.
                            oldblacsls = block_yanyana_handle.Split("|")
                            Dim yaninlist As String
                            yaninlist = oldblacsls(1)
                            asXD.DefaultValue = yaninlist
                        End If
                    End If
                    ' The attribute named by StringTable.idstr is read from the file but never
                    ' stored.
                    If asXD.Name <> StringTable.idstr Then
                        activeEntity.Attributes.Add(asXD.Name, asXD)
                    End If
                End If
            End If
            asXD = Nothing
        Next
        If activeEntity IsNot Nothing Then
            ' Cable entities carry ten boolean attributes, which are folded here into one
            ' DirekOzellikFlag value stored under cableZoneName.
            If activeEntity.Attributes IsNot Nothing AndAlso activeEntity.Attributes.ContainsKey(StringTable.cableAttributeFlag) Then
                ' Every listed key must exist. A missing one makes the dictionary indexer throw
                ' before any Remove runs, and the empty Catch then leaves the attributes exactly
                ' as loaded.
                Try
                    ' Starts at the enum's zero value. Each True attribute adds its flag once; for
                    ' example, if only Cable_Channel1 and Cable_ShortName are True, the result is
                    ' hideFirstChannel + HideShortName.
                    Dim cableFlag As DirekOzellikFlag
                    If CType(activeEntity.Attributes(StringTable.Cable_Channel1).DefaultValue, Boolean) Then
                        cableFlag = cableFlag + DirekOzellikFlag.hideFirstChannel
                    End If

                    If CType(activeEntity.Attributes(StringTable.cableAttributeFlag).DefaultValue, Boolean) Then
                        cableFlag = cableFlag + DirekOzellikFlag.ShowAttributeFlag

                    End If

                    If CType(activeEntity.Attributes(StringTable.Cable_Channel1Switch).DefaultValue, Boolean) Then
                        cableFlag = cableFlag + DirekOzellikFlag.hideChannel1Switch
                    End If

                    If CType(activeEntity.Attributes(StringTable.Cable_Channel2).DefaultValue, Boolean) Then
                        cableFlag = cableFlag + DirekOzellikFlag.hideSecondChannel
                    End If

                    If CType(activeEntity.Attributes(StringTable.Cable_Channel2Switch).DefaultValue, Boolean) Then
                        cableFlag = cableFlag + DirekOzellikFlag.hideChannel2Switch
                    End If

                    If CType(activeEntity.Attributes(StringTable.Cable_Channel1Cubicle).DefaultValue, Boolean) Then
                        cableFlag = cableFlag + DirekOzellikFlag.NoCubicle_Channel1
                    End If

                    If CType(activeEntity.Attributes(StringTable.Cable_Channel2Cubicle).DefaultValue, Boolean) Then
                        cableFlag = cableFlag + DirekOzellikFlag.NoCubicle_Channel2
                    End If

                    If CType(activeEntity.Attributes(StringTable.Cable_InCubicle).DefaultValue, Boolean) Then
                        cableFlag = cableFlag + DirekOzellikFlag.showInCubicles
                    End If

                    If CType(activeEntity.Attributes(StringTable.Cable_ShortName).DefaultValue, Boolean) Then
                        cableFlag = cableFlag + DirekOzellikFlag.HideShortName
                    End If

                    If CType(activeEntity.Attributes(StringTable.Chanel_2_Mirrored).DefaultValue, Boolean) Then
                        cableFlag = cableFlag + DirekOzellikFlag.Channel_2_Mirrored
                    End If

                    ' The source booleans are removed once folded, so they are not kept alongside
                    ' the combined flag.
                    activeEntity.Attributes.Remove(StringTable.Cable_Channel1)
                    activeEntity.Attributes.Remove(StringTable.cableAttributeFlag)
                    activeEntity.Attributes.Remove(StringTable.Cable_Channel1Switch)
                    activeEntity.Attributes.Remove(StringTable.Cable_Channel2)
                    activeEntity.Attributes.Remove(StringTable.Cable_Channel2Switch)
                    activeEntity.Attributes.Remove(StringTable.Cable_Channel1Cubicle)
                    activeEntity.Attributes.Remove(StringTable.Cable_Channel2Cubicle)
                    activeEntity.Attributes.Remove(StringTable.Cable_InCubicle)
                    activeEntity.Attributes.Remove(StringTable.Cable_ShortName)
                    activeEntity.Attributes.Remove(StringTable.Chanel_2_Mirrored)

                    ' Removing any existing cableZoneName first lets the Add below succeed without
                    ' a duplicate-key exception.
                    If activeEntity.Attributes.ContainsKey(StringTable.cableZoneName) Then
                        activeEntity.Attributes.Remove(StringTable.cableZoneName)
                    End If
                    Dim ashrt As AttributeStructureShort
                    ' Missing c2i and c2chanel attributes get their StringTable defaults; existing
                    ' ones keep their loaded values.
                    If Not activeEntity.Attributes.ContainsKey(StringTable.c2i_name) Then
                        ashrt = New AttributeStructureShort
                        ashrt.Name = StringTable.c2i_name
                        ashrt.DefaultValue = StringTable.c2i_default_value
                        activeEntity.Attributes.Add(StringTable.c2i_name, ashrt)
                    End If
                    If Not activeEntity.Attributes.ContainsKey(StringTable.c2chanel_name) Then
                        ashrt = New AttributeStructureShort
                        ashrt.Name = StringTable.c2chanel_name
                        ashrt.DefaultValue = StringTable.c2channel_default_value
                        activeEntity.Attributes.Add(StringTable.c2chanel_name, ashrt)
                    End If

                    ashrt = New AttributeStructureShort
                    ashrt.DefaultValue = cableFlag
                    ashrt.Name = StringTable.cableZoneName
                    ashrt.DefaultValue = cableFlag

                    activeEntity.Attributes.Add(StringTable.cableZoneName, ashrt)

                Catch ex As Exception

                End Try
            End If
        End If
    End Sub
End Class
