' Writes multiline, image, attribute and dimension styles to a file opened by VB file number, and
' reads layer records back from such a file. Each save routine opens its section with an integer
' tag, writes a length prefix per item and then a fixed record structure, and closes the section
' with 0 followed by the tag again. Each length prefix is an array upper bound, which is the byte
' count minus one. Strings are stored as UTF-8 bytes with IrregularCharacter appended. The layer
' readers size the byte arrays from prefixes checked by ReadableLength before FileGet fills the
' record. Loaded layers collect in c, and then each one is attached to a SayfaStructure's
' LayerCollection and given a GlID and a GCHandle pointer.
Imports System.Text
Imports ObjLib.ObjectManager
Imports ObjLib.AciColor
Imports System.Runtime.CompilerServices
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Drawing.Imaging
Imports System.Data.OleDb
Imports OpenTK
Imports System.Threading.Thread
Imports System.Math
Imports OpenTK.Graphics.OpenGL4

Partial Public Class SaveFileClass1
    ''' <summary>
    ''' The layer readers look up line types here by the string form of a saved id. Item 1, taken by
    ''' position, is the fallback when that key is absent.
    ''' </summary>
    Private a As Collection
    ''' <summary>
    ''' save_multilinestyles rebuilds this on each call, keyed by style name.
    ''' </summary>
    Private B As Collection
    ''' <summary>
    ''' Receives every loaded layer keyed by its saved ID text. The readers here never clear it.
    ''' </summary>
    Private c As Collection
    ''' <summary>
    ''' Maps a layer's Owner string to the SayfaStructure whose LayerCollection receives the layer.
    ''' </summary>
    Private D As Collection
    Private G As Collection
    ''' <summary>
    ''' When False, layers go to the entry found in D by Owner. When True, open_layers2 uses the
    ''' current page and open_layers attaches none.
    ''' </summary>
    Private cjv As Boolean

    Sub save_multilinestyles(ByVal FileNo As Integer, ByVal doc As Object)
        B = New Collection
        ' Section tag. The same value is written again after the closing 0.
        FilePut(FileNo, CInt(11))

        ' The count is written ahead of the records, so it must match the number of items the loop
        ' below writes.
        Dim olength As Integer = doc.GetMultiLine_Style.Count
        FilePut(FileNo, olength)

        Dim i As Integer

        For Each ml As MultilineStructure In doc.GetMultiLine_Style
            i += 1
            ' Ids are renumbered 1..n in enumeration order and written back to the live style, so
            ' anything saved later that references these styles sees the new numbers.
            ml.id = i
            Dim gecici() As Byte = System.Text.Encoding.UTF8.GetBytes(ml.Name & IrregularCharacter)
            ' Upper bound rather than length. A reader does ReDim Name(tLen0) to get exactly
            ' gecici.Count bytes.
            Dim tLen0 As Integer = gecici.Count - 1

            Dim SaveClass As New Ver1MultilineStructure

            SaveClass.Name = gecici
            SaveClass.id = ml.id
            SaveClass.Scale = ml.Scale
            SaveClass.Justification = ml.Justification
            SaveClass.Caps_Line_Start = ml.Caps_Line_Start
            SaveClass.Caps_Line_End = ml.Caps_Line_End
            SaveClass.Caps_Arc_Start = ml.Caps_Arc_Start
            SaveClass.Caps_Arc_End = ml.Caps_Arc_End
            SaveClass.DisplayJoints = ml.DisplayJoints
            ' With zero elements this is ReDim (-1), which gives an empty array.
            ReDim SaveClass.Elements(ml.Elements.Count - 1)
            For ii As Integer = 0 To ml.Elements.Count - 1
                With SaveClass.Elements(ii)
                    .offset = ml.Elements(ii).offset
                    ' Only the line type's id is stored, so line types must have current ids when
                    ' this runs.
                    .LineType = ml.Elements(ii).LineType.id
                    With .Color
                        .R = ml.Elements(ii).Color.R
                        .G = ml.Elements(ii).Color.G
                        .B = ml.Elements(ii).Color.B
                        ' Both the RGB values and the ACI index are kept. On load, T=False
                        ' rebuilds the colour from the index and T=True rebuilds it from the RGB
                        ' values.
                        .i = ml.Elements(ii).Color.Index
                        .T = ml.Elements(ii).Color.UseTrueColor
                    End With
                End With
            Next

            FilePut(FileNo, tLen0)
            FilePut(FileNo, SaveClass)

            ' A duplicate style name makes Collection.Add throw, which stops the save partway
            ' through the section.
            B.Add(SaveClass, ml.Name)

        Next

        FilePut(FileNo, CInt(0))
        FilePut(FileNo, CInt(11))
    End Sub


    Sub save_image_styles(ByVal FileNo As Integer)
        FilePut(FileNo, CInt(12))
        FilePut(FileNo, CInt(1)) 'Extra1
        Dim i As Integer
        For Each im As InstalledImageStructure In ActiveDoc1.getImageStyles
            i += 1
            im.ID = i

            Dim gecici() As Byte = System.Text.Encoding.UTF8.GetBytes(im.imageName & IrregularCharacter)
            Dim tLen0 As Integer = gecici.Count - 1

            Dim stream As New MemoryStream

            ' Only non-map images whose last four name characters, lower-cased, differ from
            ' GeoTiff get PNG bytes. Map and GeoTiff images leave the stream empty.
            If im.MapImage = False And Right(im.imageName, 4).ToLower <> GeoTiff Then
                im.image.Save(stream, System.Drawing.Imaging.ImageFormat.Png)
            End If

            Dim gecici2() As Byte = stream.ToArray
            Dim tLen As Integer = gecici2.Count - 1

            ' An empty stream gives tLen = -1. It is replaced by two zero bytes with tLen = 1, so
            ' the written bound is never negative.
            If tLen < 0 Then
                ReDim gecici2(1)
                tLen = gecici2.Count - 1
            End If

            FilePut(FileNo, tLen0)
            FilePut(FileNo, gecici)
            ' ID has just been renumbered from 1 in enumeration order.
            FilePut(FileNo, im.ID)
            FilePut(FileNo, im.MapImage)
            FilePut(FileNo, im.zoom)
            FilePut(FileNo, im.PixelCoordX)
            FilePut(FileNo, im.PixelCoordY)
            FilePut(FileNo, im.TileWidth)
            FilePut(FileNo, im.TileHeight)
            FilePut(FileNo, im.MapProvider)
            FilePut(FileNo, im.MapType)

            FilePut(FileNo, tLen)
            FilePut(FileNo, gecici2)
        Next

        FilePut(FileNo, CInt(0))
        FilePut(FileNo, CInt(12))
    End Sub

    Sub save_textures(ByVal FileNo As Integer)
    End Sub

    Sub save_attributes(ByVal FileNo As Integer, ByVal doc As Object)
        FilePut(FileNo, CInt(15))
        FilePut(FileNo, CInt(1)) 'Extra
        Dim i As Integer
        Dim coll As Collection = New Collection
        ' The attribute list is rebuilt into coll, keyed by name, while the attributes are
        ' renumbered. A duplicate name throws before the list is replaced.
        For Each attib As AttributeStructure In doc.GetAttributeList
            i += 1
            attib.ID = i

            coll.Add(attib, attib.Name)

            Dim Ex_Attr As New Ver1AttributeYapi
            ' The fixed five-character marker is written with its own length prefix before each
            ' record.
            Dim Attib_Efa() As Byte = System.Text.Encoding.UTF8.GetBytes("*****")
            Ex_Attr.Type1 = attib.Type
            Ex_Attr.InsertPt = attib.InsertPt
            Ex_Attr.Name = System.Text.Encoding.UTF8.GetBytes(attib.Name & IrregularCharacter)
            Ex_Attr.DefaultValue = System.Text.Encoding.UTF8.GetBytes(attib.DefaultValue &
                                                                        IrregularCharacter)
            Ex_Attr.Promt = System.Text.Encoding.UTF8.GetBytes(attib.Promt & IrregularCharacter)
            If attib.TextStyle Is Nothing Then
                ' A missing text style is replaced on the live attribute itself, not just in the
                ' saved record, so the document changes as a side effect of saving.
                attib.TextStyle = doc.GetTextStyleList.Item(DefaultStyleName)
            End If
            Ex_Attr.TextStyle = attib.TextStyle.id
            Ex_Attr.TextJustification = attib.TextJustification
            Ex_Attr.TextHeight = attib.TextHeight
            Ex_Attr.TextRotation = attib.TextRotation
            Ex_Attr.Invisible = attib.Invisible
            Ex_Attr.Verify = attib.Verify
            Ex_Attr.Lock = attib.Lock
            Ex_Attr.Constant = attib.Constant
            Ex_Attr.ID = attib.ID

            ' Four upper bounds are written in a fixed order (name, default value, prompt,
            ' marker), and a reader must size its arrays in the same order.
            FilePut(FileNo, Ex_Attr.Name.Count - 1)
            FilePut(FileNo, Ex_Attr.DefaultValue.Count - 1)
            FilePut(FileNo, Ex_Attr.Promt.Count - 1)
            FilePut(FileNo, Attib_Efa.Count - 1)
            FilePut(FileNo, Attib_Efa)
            FilePut(FileNo, Ex_Attr)
            Ex_Attr = Nothing
        Next
        ' Late-bound property set that replaces the document's attribute list with the renumbered
        ' collection.
        doc.GetAttributeList = coll
        coll = Nothing

        FilePut(FileNo, CInt(0))
        FilePut(FileNo, CInt(15))
    End Sub

    Sub save_dimention_styles(ByVal FileNo As Integer)

        Dim CPN As Integer, Len1 As Integer, Len2 As Integer, Len3 As Integer, Len4 As Integer

        FilePut(FileNo, CInt(13))

        Dim DimStlColl As Dictionary(Of String, DimensionStyle) = ActiveDoc1.getDimensionStyles
        ' CPN first holds the style count for the header. It is reused below for the
        ' decimal-separator bound.
        CPN = DimStlColl.Count
        FilePut(FileNo, CPN)

        For Each Dimstyle As DimensionStyle In DimStlColl.Values

            Dim gecici() As Byte = System.Text.Encoding.UTF8.GetBytes(Dimstyle.name & IrregularCharacter)
            Len1 = gecici.Count - 1

            Dim Save1 As New Ver1DimensionStyle

            Save1.name = gecici
            ' Unlike the multiline and image styles, dimension-style ids are saved as they are,
            ' without renumbering.
            Save1.id = Dimstyle.id

            With Save1.DimLineColor
                .R = Dimstyle.DimLineColor.R
                .G = Dimstyle.DimLineColor.G
                .B = Dimstyle.DimLineColor.B
                .i = Dimstyle.DimLineColor.Index
                .T = Dimstyle.DimLineColor.UseTrueColor
            End With

            Save1.DimLineLineweight = Dimstyle.DimLineLineweight
            Save1._DimLineKalinlik = Dimstyle._DimLineKalinlik
            Save1.BaseLineSpacing = Dimstyle.BaseLineSpacing

            With Save1.ExtLineColor
                .R = Dimstyle.ExtLineColor.R
                .G = Dimstyle.ExtLineColor.G
                .B = Dimstyle.ExtLineColor.B
                .i = Dimstyle.ExtLineColor.Index
                .T = Dimstyle.ExtLineColor.UseTrueColor
            End With

            Save1.ExtLineLineweight = Dimstyle.ExtLineLineweight
            Save1._ExtLineKalinlik = Dimstyle._ExtLineKalinlik
            Save1.ExtLineOffset = Dimstyle.ExtLineOffset
            Save1.ExtLineExtend = Dimstyle.ExtLineExtend
            Save1.ArrowSize = Dimstyle.ArrowSize
            Save1.CenterMarkSize = Dimstyle.CenterMarkSize
            Save1.MarkerType = Dimstyle.MarkerType
            ' Arrows and the text style are stored by ID, so those objects must carry current ids
            ' before this runs.
            Save1.LeaderArrow = Dimstyle.LeaderArrow.ID
            Save1.DimArrow1 = Dimstyle.DimArrow1.ID
            Save1.DimArrow2 = Dimstyle.DimArrow2.ID
            Save1.TextStyle = Dimstyle.TextStyle.id
            With Save1.TextColor
                .R = Dimstyle.TextColor.R
                .G = Dimstyle.TextColor.G
                .B = Dimstyle.TextColor.B
                .i = Dimstyle.TextColor.Index
                .T = Dimstyle.TextColor.UseTrueColor
            End With
            Save1.TextHeight = Dimstyle.TextHeight
            Save1.DIMJUST = Dimstyle.DIMJUST
            Save1.DIMTAD = Dimstyle.DIMTAD
            Save1.TextOffset = Dimstyle.TextOffset
            Save1.DimScaleOverall = Dimstyle.DimScaleOverall
            Save1.DIMTIH = Dimstyle.DIMTIH
            Save1.DIMTOH = Dimstyle.DIMTOH
            Save1.prefix = System.Text.Encoding.UTF8.GetBytes(Dimstyle.prefix & IrregularCharacter)
            Len2 = Save1.prefix.Count - 1
            Save1.suffix = System.Text.Encoding.UTF8.GetBytes(Dimstyle.suffix & IrregularCharacter)
            Len3 = Save1.suffix.Count - 1
            Save1.AngularPrecision = Dimstyle.AngularPrecision
            Save1.LengthPrecision = Dimstyle.LengthPrecision
            Save1.m_dimpost = System.Text.Encoding.UTF8.GetBytes(Dimstyle.m_dimpost & IrregularCharacter)
            Len4 = Save1.m_dimpost.Count - 1
            Save1.DecimalSeparator = System.Text.Encoding.UTF8.GetBytes(Dimstyle.DecimalSeparator & IrregularCharacter)
            ' Example: a separator "." plus IrregularCharacter encoding to 2 bytes gives CPN = 1.
            CPN = Save1.DecimalSeparator.Count - 1
            Save1.DimScaleLinear = Dimstyle.DimScaleLinear
            Save1.DimLengthUnits = Dimstyle.DimLengthUnits
            Save1.DimAngularUnits = Dimstyle.DimAngularUnits
            Save1.FractionalType = Dimstyle.FractionalType
            Save1.suppressLinearLeadingZeros = Dimstyle.suppressLinearLeadingZeros
            Save1.suppressLinearTrailingZeros = Dimstyle.suppressLinearTrailingZeros
            Save1.suppressAngularLeadingZeros = Dimstyle.suppressAngularLeadingZeros
            Save1.suppressAngularTrailingZeros = Dimstyle.suppressAngularTrailingZeros
            Save1.suppressZeroFeet = Dimstyle.suppressZeroFeet
            Save1.suppressZeroInches = Dimstyle.suppressZeroInches
            Save1.DimRoundoff = Dimstyle.DimRoundoff

            ' The prefixes are written in this order: name, prefix, suffix, decimal separator,
            ' dimpost. The decimal separator comes fourth even though it is computed last, and a
            ' reader must follow this order.
            FilePut(FileNo, Len1)
            FilePut(FileNo, Len2)
            FilePut(FileNo, Len3)
            FilePut(FileNo, CPN)
            FilePut(FileNo, Len4)
            FilePut(FileNo, Save1)
            Save1 = Nothing

        Next

        FilePut(FileNo, CInt(0))
        FilePut(FileNo, CInt(13))
    End Sub


    Sub open_layers(ByVal Fileno As Integer)
        Dim Terminator As Integer = 20, Layer_Count As Integer = 0, OtherLength As Integer
        ' The value read here is overwritten by the read after the closing 0 and is not otherwise
        ' used.
        FileGet(Fileno, Layer_Count)
        Do While Terminator <> 0
            ' Each record begins with its name's upper bound. A value of 0 ends the list instead
            ' of starting a record.
            FileGet(Fileno, Terminator)
            If Terminator = 0 Then
                FileGet(Fileno, Layer_Count)
                Exit Do
            Else
                OtherLength = ReadableLength(Fileno, Terminator)
                Dim yeniKat As New Ver1Layers
                ' The bound sizes the Name array so that FileGet reads exactly that many name
                ' bytes into the structure.
                ReDim yeniKat.Name(OtherLength)
                FileGet(Fileno, yeniKat)

                Dim Yeni As New Layers
                With Yeni
                    .Name = System.Text.Encoding.UTF8.GetString(yeniKat.Name).Trim
                    Yeni.Name = Yeni.Name.Replace(Ayirac, Degistirici)
                    If yeniKat.color.T = False Then
                        .color = New AciColor(yeniKat.color.i)
                    Else
                        .color = New AciColor(yeniKat.color.R, yeniKat.color.G, yeniKat.color.B)
                    End If
                    .isFrozen = yeniKat.isFrozen
                    .IsLocked = yeniKat.IsLocked
                    .IsVisible = yeniKat.IsVisible

                    ' The integer id is converted to a string key for Contains. The fallback a(1)
                    ' uses an integer, so it selects by position, not by key.
                    If a.Contains(yeniKat.LineType) Then
                        .LineType = a(CStr(yeniKat.LineType))
                    Else
                        .LineType = a(1)
                    End If
                    ._LineWeight = yeniKat.LineWeight
                    .Kalinlik = yeniKat.Kalinlik
                    .Plot = yeniKat.Plot
                    .Transparency = yeniKat.Transparency
                    .IsShowScale = yeniKat.IsShowScale
                    .Owner = CStr(yeniKat.owner)

                End With
                ' The key is the saved ID text, so two records with the same ID make
                ' Collection.Add throw.
                c.Add(Yeni, yeniKat.ID.ToString)
            End If
        Loop
        If cjv = False Then
            For Each lay As Layers In c
                ' Collection lookup by Owner string. A missing owner key throws.
                Dim Sayfa1 As SayfaStructure = D(lay.Owner)

                ActiveDoc1.LayerNo += 1
                lay.GlID = ActiveDoc1.LayerNo

                ' Dictionary.Add throws when the page already has a layer with this name, unlike
                ' open_layers2, which checks first.
                Sayfa1.LayerCollection.Add(lay.Name, lay)
                Dim gch1 As GCHandle = New GCHandle
                ' GCHandle.Alloc creates a normal handle that keeps the layer reachable until the
                ' handle is freed. Only its IntPtr is kept on the layer.
                gch1 = GCHandle.Alloc(lay)
                lay.Handle = GCHandle.ToIntPtr(gch1)
                ' Resetting the local structure does not free the handle. The allocation is still
                ' held through lay.Handle.
                gch1 = Nothing
            Next
        End If
    End Sub

    Sub open_layers2(ByVal Fileno As Integer, ByVal doc As Object)
        Dim CPN As Integer = 0
        Dim NameLen As Integer, DescLen As Integer
        Dim SayfaX As SayfaStructure
        FileGet(Fileno, CPN)
        For i1 = 1 To CPN
            NameLen = 0 : DescLen = 0
            FileGet(Fileno, NameLen)
            FileGet(Fileno, DescLen)
            ' Both bounds are checked against the bytes left in the file before they size any
            ' arrays.
            NameLen = ReadableLength(Fileno, NameLen)
            DescLen = ReadableLength(Fileno, DescLen)

            Dim yeniKat As New Ver1Layers2
            ReDim yeniKat.Name(NameLen)
            ReDim yeniKat.Description(DescLen)
            FileGet(Fileno, yeniKat)
            Dim Yeni As New Layers
            With Yeni
                .Name = System.Text.Encoding.UTF8.GetString(yeniKat.Name).Trim
                Yeni.Name = Yeni.Name.Replace(Ayirac, Degistirici)
                .Description = System.Text.Encoding.UTF8.GetString(yeniKat.Description).Trim
                If yeniKat.color.T = False Then
                    .color = New AciColor(yeniKat.color.i)
                Else
                    .color = New AciColor(yeniKat.color.R, yeniKat.color.G, yeniKat.color.B)
                End If
                .isFrozen = yeniKat.isFrozen
                .IsLocked = yeniKat.IsLocked
                .IsVisible = yeniKat.IsVisible

                If a.Contains(yeniKat.LineType) Then
                    .LineType = a(CStr(yeniKat.LineType))
                Else
                    .LineType = a(1)
                End If
                ._LineWeight = yeniKat.LineWeight
                .Kalinlik = yeniKat.Kalinlik
                .Plot = yeniKat.Plot
                .Transparency = yeniKat.Transparency
                .IsShowScale = yeniKat.IsShowScale
                .Owner = CStr(yeniKat.owner)
            End With
            ' Layers from this call are added to c alongside any entries already in it.
            c.Add(Yeni, yeniKat.ID.ToString)
        Next


        SayfaX = Nothing
        ' The loop covers every entry currently in c, including entries added before this call.
        For Each lay As Layers In c
            If cjv = False Then
                SayfaX = D(lay.Owner)
            Else
                SayfaX = ActiveDoc1.GetCurrentPage
            End If


            ' A page that already has a layer with this name keeps its existing layer. The new one
            ' gets no GlID and no handle and stays only in c.
            If Not SayfaX.LayerCollection.ContainsKey(lay.Name) Then
                ' doc.LayerNo is a running counter. For example, if it is 4, the next new layer
                ' gets GlID 5.
                doc.LayerNo += 1
                lay.GlID = doc.LayerNo
                SayfaX.LayerCollection.Add(lay.Name, lay)

                Dim gch1 As GCHandle = New GCHandle
                gch1 = GCHandle.Alloc(lay)
                lay.Handle = GCHandle.ToIntPtr(gch1)
                gch1 = Nothing
            End If
        Next
        Dim Terminator As Integer = 0
        ' Two trailing integers are read and discarded so the file position moves past the end of
        ' the layer section.
        FileGet(Fileno, Terminator)
        FileGet(Fileno, Terminator)
    End Sub

    Private Shared Function ReadableLength(ByVal Fileno As Integer, ByVal Length As Integer) As Integer
        ' Seek gives the 1-based position of the next read, so LOF - Seek + 1 is the number of
        ' bytes left. For example, with LOF 100 and Seek 91, accepted values run from -1 to 10. A
        ' value of -1 is allowed because ReDim x(-1) gives an empty array.
        If Length < -1 OrElse CLng(Length) > LOF(Fileno) - Seek(Fileno) + 1 Then
            Throw New InvalidDataException()
        End If
        Return Length
    End Function
End Class
