' Writes drawing tables (layers, multiline styles, images, attributes and dimension styles) into a
' binary file through VB FilePut, and reads the layer table back through FileGet, on a file number
' the caller has already opened. Each save routine writes a section number, one header integer, a
' series of records, then a zero and the section number again. Most records put a byte count
' before their data so a reader can size the structure's byte arrays before filling them.
' open_layers reads records until it meets the zero, gathers the layers in c, and then attaches
' them to their pages unless cji is set.
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class SaveFileClass0

    'layers functions
    Public Sub save_camera(ByVal Fileno As Integer)

        Dim countlay As Integer
        ' The header count comes from the active camera collection, while the loop writes the
        ' layers of every page; open_layers stops at the zero terminator and does not use this
        ' count as a loop bound.
        countlay = ActiveDoc1.ActiveLayOut.ActiveCamera.Count
        FilePut(Fileno, 20)
        FilePut(Fileno, countlay)

        ' Each layer records its page id as owner, so open_layers can look the page up in D and
        ' add the layer back to it.
        For Each pg As SayfaStructure In ActiveDoc1.aEN
            For Each lay As Layers In pg.LayerCollection.Values
                Dim bcolor As New Ver1AciColor
                bcolor.R = lay.color.R
                bcolor.G = lay.color.G
                bcolor.B = lay.color.B
                bcolor.i = lay.color.Index
                bcolor.T = lay.color.UseTrueColor

                Dim bb As New Ver1Layers
                bb.color = bcolor
                bb.isFrozen = lay.isFrozen
                bb.IsLocked = lay.IsLocked
                bb.IsVisible = lay.IsVisible
                bb.Plot = lay.Plot
                ' The line type is stored as the numeric id taken from Cy; open_layers turns it
                ' back into an object through a.
                bb.LineType = ActiveDoc1.Cy(lay.LineType).id
                bb.LineWeight = lay._LineWeight
                bb.Kalinlik = lay.Kalinlik
                bb.Transparency = lay.Transparency
                bb.IsShowScale = lay.IsShowScale
                ' The name is UTF-8 with a trailing null, so "Walls" gives 6 bytes and 6 is
                ' written before the record.
                bb.Name = System.Text.Encoding.UTF8.GetBytes(lay.Name + vbNullChar)


                ' GlID is saved as ID; open_layers keys c by this value and then gives the layer a
                ' new GlID.
                bb.ID = lay.GlID
                bb.owner = pg.id

                bcolor = Nothing
                Dim count As Integer = bb.Name.Count
                FilePut(Fileno, count)
                FilePut(Fileno, bb)

                bb = Nothing
            Next

        Next
        ' The zero marks the end of the records and the repeated 20 closes the section;
        ' open_layers reads both.
        FilePut(Fileno, 0)
        FilePut(Fileno, 20)
    End Sub

    Public Sub open_layers(ByVal Fileno As Integer)


        ' Starts at a nonzero value only so the While loop is entered; the first read replaces it.
        Dim kimlikno As Integer = 20
        Dim GenelBilgiler_ As Integer = 0
        Dim sekilsayisi_ As Integer = 0
        ' The first integer of the section is read into GenelBilgiler_ and does not control the
        ' loop.
        FileGet(Fileno, GenelBilgiler_)
        While kimlikno <> 0
            FileGet(Fileno, kimlikno)
            ' A zero length ends the records, and the extra read takes the closing section number,
            ' so the next reader starts after this section.
            If kimlikno = 0 Then
                'çıkış kimlik
                FileGet(Fileno, GenelBilgiler_)
                Exit While
            End If
            sekilsayisi_ = kimlikno
            ' LOF minus the 1-based Seek position plus one is the number of bytes left; with LOF
            ' 1000 and Seek 991, 10 bytes remain, so a length of 11 or a negative one throws.
            If sekilsayisi_ < 0 OrElse sekilsayisi_ > LOF(Fileno) - Seek(Fileno) + 1 Then
                Throw New InvalidDataException("Invalid layer name length.")
            End If
            Dim lay As New Ver1Layers
            ' ReDim with bound n gives n+1 elements. FileGet fills the array at its current size,
            ' so it must be sized before the read.
            ReDim lay.Name(sekilsayisi_)
            ' The structure is boxed so the ValueType overload of FileGet can fill it. Copying it
            ' back with CType is needed, or lay keeps the empty values.
            Dim ff As System.ValueType = lay
            FileGet(Fileno, ff)
            lay = CType(ff, Ver1Layers)
            Dim bb As New Layers
            With bb

                ' Trim and the Replace remove the null terminator and any null padding that the
                ' fixed-size byte array adds to the decoded string.
                .Name = System.Text.Encoding.UTF8.GetString(lay.Name).Trim
                bb.Name = bb.Name.Replace(vbNullChar, "")

                ' T false means an indexed color built from i; T true means a true color built
                ' from R, G and B.
                If Not lay.color.T Then
                    .color = New AciColor(lay.color.i)
                Else
                    .color = New AciColor(lay.color.R, lay.color.G, lay.color.B)
                End If

                .isFrozen = lay.isFrozen
                .IsLocked = lay.IsLocked
                .IsVisible = lay.IsVisible
                ' a is keyed by the line type id as a string; an id that is not found falls back
                ' to the item at index 1.
                If a.Contains(lay.LineType) Then
                    .LineType = a.Item(CStr(lay.LineType))
                Else
                    .LineType = a.Item(1)
                End If
                ._LineWeight = lay.LineWeight
                .Kalinlik = lay.Kalinlik
                .Plot = lay.Plot
                .Transparency = lay.Transparency
                .IsShowScale = lay.IsShowScale
                .Owner = lay.owner

            End With
            ' Layers are only gathered here, keyed by their stored ID, and are attached to pages
            ' after the whole section has been read.
            c.Add(bb, lay.ID.ToString)
        End While
        ' Each layer gets the next value of the document counter qD as its GlID, is added to its
        ' owner page by name, and gets a GCHandle whose pointer is kept in Handle.
        If Not cji Then
            For Each lay2 As Layers In c
                Dim pg As SayfaStructure = D.Item(lay2.Owner)
                ActiveDoc1.qD += 1
                lay2.GlID = ActiveDoc1.qD
                pg.LayerCollection.Add(lay2.Name, lay2)
                Dim gch As New System.Runtime.InteropServices.GCHandle
                gch = GCHandle.Alloc(lay2)
                lay2.Handle = GCHandle.ToIntPtr(gch)
                ' Clearing the local structure does not release the handle; the allocation stays
                ' until GCHandle.Free is called on it.
                gch = Nothing
            Next
        End If
    End Sub

    'Multilinestyle functions
    Public Sub save_multilinestyles(ByVal FileNo As Integer, ByVal doc As Object)

        '11 multilinestyles id bloğudur
        'içinde multilinestyles
        '0 devam etmz

        B = New Collection

        ' B has just been replaced with a new collection, and each written style is added to it by
        ' name.
        FilePut(FileNo, 11)  ' önce yazmak için
        Dim count As Integer = doc.GI.count
        FilePut(FileNo, count)
        Dim yy As Integer = 0

        ' Ids are given again from 1 in iteration order and stored on the live items, so a style's
        ' id can change on every save.
        For Each itm As MultilineStructure In doc.GI
            yy += 1
            itm.id = yy
            Dim bytes1 As Byte() = System.Text.Encoding.UTF8.GetBytes(itm.Name & vbNullChar)
            ' The bound is the byte count minus one, which a reader passes to ReDim: "Std" plus
            ' null is 4 bytes, so 3 is written.
            Dim count1 As Integer = bytes1.Count - 1
            Dim mlstyle As New Ver1MultilineStructure
            mlstyle.Name = bytes1
            mlstyle.id = itm.id
            mlstyle.Scale = itm.Scale
            mlstyle.Justification = itm.Justification
            mlstyle.Caps_Line_Start = itm.Caps_Line_Start
            mlstyle.Caps_Line_End = itm.Caps_Line_End
            mlstyle.Caps_Arc_Start = itm.Caps_Arc_Start
            mlstyle.Caps_Arc_End = itm.Caps_Arc_End
            mlstyle.DisplayJoints = itm.DisplayJoints
            ' A style with no elements gives ReDim with bound -1, which is an empty array.
            ReDim mlstyle.Elements(itm.Elements.Count - 1)
            For i As Integer = 0 To itm.Elements.Count - 1
                With mlstyle.Elements(i)
                    .offset = itm.Elements(i).offset
                    ' Each element stores its line type id and its color as plain fields, in the
                    ' same form as layer colors.
                    .LineType = itm.Elements(i).LineType.id
                    With .Color
                        .R = itm.Elements(i).Color.R
                        .G = itm.Elements(i).Color.G
                        .B = itm.Elements(i).Color.B
                        .i = itm.Elements(i).Color.Index
                        .T = itm.Elements(i).Color.UseTrueColor
                    End With
                End With
            Next
            FilePut(FileNo, count1)
            FilePut(FileNo, mlstyle)
            ' Collection.Add raises an error if two styles share a name, which stops the save
            ' partway through the section.
            B.Add(mlstyle, itm.Name)
        Next

        FilePut(FileNo, 0)
        FilePut(FileNo, 11)
    End Sub


    'imagestyle
    Public Sub save_image_styles(ByVal FileNo As Integer)
        ' The header integer here is the constant 1, not a record count; the records end at the
        ' zero terminator.
        FilePut(FileNo, 12)
        FilePut(FileNo, 1)
        Dim yy As Integer = 0
        For Each itm As InstalledImageStructure In ActiveDoc1.Bh

            yy += 1
            ' Image ids are given from 1 in iteration order and written back to the items.
            itm.ID = yy
            Dim bytes1 As Byte() = System.Text.Encoding.UTF8.GetBytes(itm.imageName & vbNullChar)

            Dim count1 As Integer = bytes1.Count - 1

            Dim ms As New MemoryStream
            ' Pixel data is saved as PNG only for non-map images whose name does not end in ".glf"
            ' (compared case-insensitively); otherwise the stream stays empty.
            If itm.MapImage = False And Right(itm.imageName, 4).ToLower <> ".glf" Then
                itm.image.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
            End If

            Dim bytesimage As Byte() = ms.ToArray
            Dim countimage As Integer = bytesimage.Count - 1

            ' An empty image is written as two zero bytes with bound 1, so every record carries a
            ' non-negative bound and some data.
            If countimage < 0 Then
                ReDim bytesimage(1)
                countimage = bytesimage.Count - 1
            End If

            FilePut(FileNo, (count1))
            ' Passing False writes only the raw bytes, with no array header; the bound written
            ' just before it tells a reader how many bytes follow.
            FilePut(FileNo, (bytes1), , False)

            ' These fields have no length prefix and follow in a fixed order that a reader has to
            ' match exactly.
            FilePut(FileNo, itm.ID)
            FilePut(FileNo, itm.MapImage)
            FilePut(FileNo, itm.zoom)
            FilePut(FileNo, itm.PixelCoordX)
            FilePut(FileNo, itm.PixelCoordY)
            FilePut(FileNo, itm.TileWidth)
            FilePut(FileNo, itm.TileHeight)
            FilePut(FileNo, itm.MapProvider)
            FilePut(FileNo, itm.MapType)

            FilePut(FileNo, (countimage))
            FilePut(FileNo, bytesimage, , False)

        Next

        FilePut(FileNo, 0)
        FilePut(FileNo, 12)
    End Sub


    'Textures
    Public Sub save_textures(ByVal FileNo As Integer)

    End Sub

    'attributes
    Public Sub save_attributes(ByVal FileNo As Integer, ByVal doc As Object)

        ' As with images, the header integer is the constant 1 and the zero terminator ends the
        ' records.
        FilePut(FileNo, 15)
        FilePut(FileNo, 1)
        Dim yy As Integer = 0
        Dim coll As New Collection
        For Each itm As AttributeStructure In doc.dl
            yy += 1
            itm.ID = yy
            ' coll is keyed by name, so a duplicate attribute name raises an error, and the
            ' renumbered items replace doc.dl after the loop.
            coll.Add(itm, itm.Name)
            Dim bczyaz As New Ver1AttributeYapi
            ' A fixed three-byte block, with its own bound, is written before every attribute
            ' record.
            Dim buff As Byte() = System.Text.Encoding.UTF8.GetBytes("aEO")
            bczyaz.Type1 = itm.Type
            bczyaz.InsertPt = itm.InsertPt
            bczyaz.Name = System.Text.Encoding.UTF8.GetBytes(itm.Name & vbNullChar)
            bczyaz.DefaultValue = System.Text.Encoding.UTF8.GetBytes(itm.DefaultValue & vbNullChar)
            bczyaz.Promt = System.Text.Encoding.UTF8.GetBytes(itm.Promt & vbNullChar)
            ' An attribute without a text style gets the style from doc.Cj.cH("Ge") and keeps it,
            ' because the record needs a style id.
            If itm.TextStyle Is Nothing Then
                itm.TextStyle = doc.Cj.cH("Ge")
            End If
            bczyaz.TextStyle = itm.TextStyle.id
            bczyaz.TextJustification = itm.TextJustification
            bczyaz.TextHeight = itm.TextHeight
            bczyaz.TextRotation = itm.TextRotation
            bczyaz.Invisible = itm.Invisible
            bczyaz.Verify = itm.Verify
            bczyaz.Lock = itm.Lock
            bczyaz.Constant = itm.Constant
            bczyaz.ID = itm.ID
            ' Bounds for Name, DefaultValue and Promt are written in this order so a reader can
            ' size the three arrays before reading the structure.
            FilePut(FileNo, bczyaz.Name.Count - 1)
            FilePut(FileNo, bczyaz.DefaultValue.Count - 1)
            FilePut(FileNo, bczyaz.Promt.Count - 1)
            FilePut(FileNo, (buff.Count - 1)) 'count of inname
            FilePut(FileNo, buff, , False)
            FilePut(FileNo, bczyaz)
            bczyaz = Nothing
        Next
        ' doc.dl is replaced by the new collection, keyed by name and in the new id order.
        doc.dl = coll
        coll = Nothing

        FilePut(FileNo, 0)
        FilePut(FileNo, 15)
    End Sub
    'dimstyle
    Public Sub save_dimention_styles(ByVal FileNo As Integer)

        FilePut(FileNo, 13)
        Dim coll As Dictionary(Of String, DimensionStyle) = ActiveDoc1.Cl
        ' Unlike layers and images, this header is the real number of dimension styles.
        Dim count As Integer = coll.Count
        FilePut(FileNo, count)
        For Each plstyle As DimensionStyle In coll.Values
            Dim bytes1 As Byte() = System.Text.Encoding.UTF8.GetBytes(plstyle.name & vbNullChar)
            Dim count1 As Integer = bytes1.Count - 1
            Dim bcizgiyazma As New Ver1DimensionStyle

            bcizgiyazma.name = bytes1
            bcizgiyazma.id = plstyle.id
            With bcizgiyazma.DimLineColor
                .R = plstyle.DimLineColor.R
                .G = plstyle.DimLineColor.G
                .B = plstyle.DimLineColor.B
                .i = plstyle.DimLineColor.Index
                .T = plstyle.DimLineColor.UseTrueColor
            End With
            bcizgiyazma.DimLineLineweight = plstyle.DimLineLineweight
            bcizgiyazma._DimLineKalinlik = plstyle._DimLineKalinlik
            bcizgiyazma.BaseLineSpacing = plstyle.BaseLineSpacing
            With bcizgiyazma.ExtLineColor
                .R = plstyle.ExtLineColor.R
                .G = plstyle.ExtLineColor.G
                .B = plstyle.ExtLineColor.B
                .i = plstyle.ExtLineColor.Index
                .T = plstyle.ExtLineColor.UseTrueColor
            End With
            bcizgiyazma.ExtLineLineweight = plstyle.ExtLineLineweight
            bcizgiyazma._ExtLineKalinlik = plstyle._ExtLineKalinlik
            bcizgiyazma.ExtLineOffset = plstyle.ExtLineOffset
            bcizgiyazma.ExtLineExtend = plstyle.ExtLineExtend
            bcizgiyazma.ArrowSize = plstyle.ArrowSize
            bcizgiyazma.CenterMarkSize = plstyle.CenterMarkSize
            bcizgiyazma.MarkerType = plstyle.MarkerType
            ' Arrows and the text style are stored by id, so each of these must be set or the save
            ' fails here.
            bcizgiyazma.LeaderArrow = plstyle.LeaderArrow.ID
            bcizgiyazma.DimArrow1 = plstyle.DimArrow1.ID
            bcizgiyazma.DimArrow2 = plstyle.DimArrow2.ID
            bcizgiyazma.TextStyle = plstyle.TextStyle.id
            With bcizgiyazma.TextColor
                .R = plstyle.TextColor.R
                .G = plstyle.TextColor.G
                .B = plstyle.TextColor.B
                .i = plstyle.TextColor.Index
                .T = plstyle.TextColor.UseTrueColor
            End With
            bcizgiyazma.TextHeight = plstyle.TextHeight
            bcizgiyazma.DIMJUST = plstyle.DIMJUST
            bcizgiyazma.DIMTAD = plstyle.DIMTAD
            bcizgiyazma.TextOffset = plstyle.TextOffset
            bcizgiyazma.DimScaleOverall = plstyle.DimScaleOverall
            bcizgiyazma.DIMTIH = plstyle.DIMTIH
            bcizgiyazma.DIMTOH = plstyle.DIMTOH
            bcizgiyazma.prefix = System.Text.Encoding.UTF8.GetBytes(plstyle.prefix & vbNullChar)
            Dim prefixcount As Integer = bcizgiyazma.prefix.Count - 1
            bcizgiyazma.suffix = System.Text.Encoding.UTF8.GetBytes(plstyle.suffix & vbNullChar)
            Dim suffixcount As Integer = bcizgiyazma.suffix.Count - 1
            bcizgiyazma.AngularPrecision = plstyle.AngularPrecision
            bcizgiyazma.LengthPrecision = plstyle.LengthPrecision
            bcizgiyazma.m_dimpost = System.Text.Encoding.UTF8.GetBytes(plstyle.m_dimpost & vbNullChar)
            Dim m_dimpostcount As Integer = bcizgiyazma.m_dimpost.Count - 1
            bcizgiyazma.DecimalSeparator = System.Text.Encoding.UTF8.GetBytes(plstyle.DecimalSeparator & vbNullChar)
            Dim DecimalSeparatorcount As Integer = bcizgiyazma.DecimalSeparator.Count - 1
            bcizgiyazma.DimScaleLinear = plstyle.DimScaleLinear
            bcizgiyazma.DimLengthUnits = plstyle.DimLengthUnits
            bcizgiyazma.DimAngularUnits = plstyle.DimAngularUnits
            bcizgiyazma.FractionalType = plstyle.FractionalType
            bcizgiyazma.suppressLinearLeadingZeros = plstyle.suppressLinearLeadingZeros
            bcizgiyazma.suppressLinearTrailingZeros = plstyle.suppressLinearTrailingZeros
            bcizgiyazma.suppressAngularLeadingZeros = plstyle.suppressAngularLeadingZeros
            bcizgiyazma.suppressAngularTrailingZeros = plstyle.suppressAngularTrailingZeros
            bcizgiyazma.suppressZeroFeet = plstyle.suppressZeroFeet
            bcizgiyazma.suppressZeroInches = plstyle.suppressZeroInches
            bcizgiyazma.DimRoundoff = plstyle.DimRoundoff

            ' The bounds are written as name, prefix, suffix, DecimalSeparator, m_dimpost;
            ' DecimalSeparator comes before m_dimpost here even though it is assigned after it,
            ' and a reader must follow this written order.
            FilePut(FileNo, count1)
            FilePut(FileNo, prefixcount)
            FilePut(FileNo, suffixcount)
            FilePut(FileNo, DecimalSeparatorcount)
            FilePut(FileNo, m_dimpostcount)
            FilePut(FileNo, bcizgiyazma)
            bcizgiyazma = Nothing
        Next
        ' The zero and the repeated 13 close the dimension style section, following the same
        ' pattern as the other sections.
        FilePut(FileNo, 0)
        FilePut(FileNo, 13)
    End Sub

End Class
