Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Partial Public Class SaveFileClass1
    ''' <summary>
    ''' open_attributes and open_dim_styles look up text styles here by the stored style id turned
    ''' into a string, so the keys must be in place before either of them runs.
    ''' </summary>
    Dim textStyles As Collection
    ''' <summary>
    ''' open_multilinestyles resolves each element's line type here by its id string, so this must
    ''' be filled before that call.
    ''' </summary>
    Dim lineTypes As Collection ' line styles
    Dim multilineStyles As Collection 'multiline Styles
    Dim imageStyles As Collection 'image Style
    ''' <summary>
    ''' open_dim_styles adds to this collection but never creates or resets it, so it must already
    ''' be assigned, and it keeps entries from earlier calls.
    ''' </summary>
    Dim dimensionStyles As Collection 'Dimstyles
    Dim attributeStyles As Collection 'Attributen
    Dim auxCollection1 As Collection
    Dim auxCollection2 As Collection
    ''' <summary>
    ''' When False, open_attributes and open_dim_styles clear the active document's collection
    ''' before filling it.
    ''' </summary>
    Dim appendToDocument As Boolean
    ''' <summary>
    ''' Reads a section laid out as one skipped integer, then repeated pairs of name length and
    ''' record, ended by a zero length and one more integer; it then replaces the document's
    ''' multiline styles with what was read.
    ''' </summary>
    Public Sub open_multilinestyles(ByVal Fileno As Integer, ByVal doc As Object)
        Dim NewMultilineStruct As New Ver1MultilineStructure
        multilineStyles = New Collection
        ' Starts nonzero only so the Do Until test lets the first pass run; the first read
        ' overwrites it.
        Dim NameLenght As Integer = 11
        Dim ZeroLenght As Integer = 0
        FileGet(Fileno, ZeroLenght) ' pass 0 lenght
        Dim aa As MultilineStructure, bc As Ver1MultilineStructure
        Do Until NameLenght = 0
            aa = New MultilineStructure
            FileGet(Fileno, NameLenght) ' which multiline name's lenght
            ' A zero length ends the section; the integer after it is consumed so the file
            ' position lands at the start of the next section.
            If NameLenght = 0 Then
                FileGet(Fileno, ZeroLenght) ' pass 0 lenght
                Exit Do
            End If
            ' Sizing Name before the structure read sets how many name bytes that read takes; a
            ' length of 5 gives indices 0 to 5, six bytes, and BoundedLength rejects lengths that
            ' run past the end of the file.
            ReDim NewMultilineStruct.Name(BoundedLength(Fileno, NameLenght))
            FileGet(Fileno, NewMultilineStruct)
            bc = NewMultilineStruct

            aa.Name = OkunanMetin(bc.Name)
            aa.id = bc.id
            aa.Scale = bc.Scale
            aa.Justification = bc.Justification
            aa.Caps_Line_Start = bc.Caps_Line_Start
            aa.Caps_Line_End = bc.Caps_Line_End
            aa.Caps_Arc_Start = bc.Caps_Arc_Start
            aa.Caps_Arc_End = bc.Caps_Arc_End
            aa.DisplayJoints = bc.DisplayJoints
            ' The target array matches the source element count; a count of zero gives ReDim(-1),
            ' an empty array.
            ReDim aa.Elements(bc.Elements.Count - 1)
            For i1 As Integer = 0 To bc.Elements.Count - 1
                With aa.Elements(i1)
                    .offset = bc.Elements(i1).offset
                    ' The element's line type id is turned into a string key; a key not in
                    ' lineTypes makes the Collection indexer throw.
                    .LineType = lineTypes(bc.Elements(i1).LineType.ToString)
                    ' The T flag chooses between an RGB color and an indexed color for the
                    ' element.
                    If bc.Elements(i1).Color.T Then
                        .Color = New AciColor(bc.Elements(i1).Color.R, bc.Elements(i1).Color.G, bc.Elements(i1).Color.B)
                    Else
                        .Color = New AciColor(bc.Elements(i1).Color.i)
                    End If
                End With
            Next


            ' Keyed by id string; a second record with the same id makes Collection.Add throw and
            ' ends the load.
            multilineStyles.Add(aa, aa.id.ToString)
        Loop
        ' doc is late-bound, so MultiLineStyles is resolved at run time; its styles are replaced
        ' in full and re-keyed by name.
        doc.MultiLineStyles.Clear()
        For Each multilinestruc As MultilineStructure In multilineStyles
            doc.MultiLineStyles.Add(multilinestruc, multilinestruc.Name)
        Next


    End Sub

    ''' <summary>
    ''' Uses the same framing as the multiline section, but each record is name bytes, then fixed
    ''' fields read one at a time, then a length-prefixed block of image bytes.
    ''' </summary>
    Public Sub open_image_styles(ByVal FileNo As Integer, ByVal doc As Object)
        imageStyles = New Collection()
        ' Nonzero start value only lets the loop body run once before the first real read.
        Dim imageNameLenght As Integer = 12
        Dim ZeroLenght As Integer = 0
        Dim newImageStyleData As InstalledImageStructure
        FileGet(FileNo, ZeroLenght) ' pass 0 lenght
        Do Until imageNameLenght = 0
            newImageStyleData = New InstalledImageStructure
            FileGet(FileNo, imageNameLenght)
            If imageNameLenght = 0 Then
                FileGet(FileNo, ZeroLenght) ' pass 0 lenght
                Exit Do
            End If
            ' ReDim with the stated length gives length plus one bytes, so the name read takes one
            ' byte more than the stored number.
            Dim imagename(BoundedLength(FileNo, imageNameLenght)) As Byte
            FileGet(FileNo, imagename)
            ' Trim removes spaces left around the name after UTF-8 decoding.
            newImageStyleData.imageName = System.Text.Encoding.UTF8.GetString(imagename).Trim
            Dim imageBytes() As Byte
            ' These fields must be read in exactly this order, since each FileGet takes the next
            ' bytes of the record by the field's type.
            FileGet(FileNo, newImageStyleData.ID)
            FileGet(FileNo, newImageStyleData.MapImage)
            FileGet(FileNo, newImageStyleData.zoom)
            FileGet(FileNo, newImageStyleData.PixelCoordX)
            FileGet(FileNo, newImageStyleData.PixelCoordY)
            FileGet(FileNo, newImageStyleData.TileWidth)
            FileGet(FileNo, newImageStyleData.TileHeight)
            FileGet(FileNo, newImageStyleData.MapProvider)
            FileGet(FileNo, newImageStyleData.MapType)

            ' The same variable is reused for the byte count of the image data that follows.
            FileGet(FileNo, imageNameLenght) ' get image lenght
            ReDim imageBytes(BoundedLength(FileNo, imageNameLenght))
            FileGet(FileNo, imageBytes)
            ' Arrays of two bytes or fewer are not decoded, so image stays Nothing; the
            ' MemoryStream is kept open because Image.FromStream needs its stream for the life of
            ' the image.
            If imageBytes.Length > 2 Then
                Dim ms As New MemoryStream(imageBytes, 0, imageBytes.Length)
                newImageStyleData.image = Image.FromStream(ms, True)
            End If
            ' Keyed by the stored ID string; a duplicate ID makes Add throw.
            imageStyles.Add(newImageStyleData, newImageStyleData.ID.ToString)


        Loop
        ' Only images whose name the document does not already have are added; each gets a fresh
        ' texture id from GetTextureID in place of the stored one, and a texture is loaded only
        ' when bitmap data was decoded.
        For Each installed_image As InstalledImageStructure In imageStyles
            If doc.Bh.Contain(installed_image.imageName) = False Then
                installed_image.ID = GetTextureID()
                doc.Bh.Add(installed_image, installed_image.imageName)
                If Not installed_image.image Is Nothing Then
                    ImageForm.LoadTexture(installed_image.image, installed_image.ID)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reads attribute definitions: per record, lengths for name, default value and prompt, a
    ''' length-prefixed line type name, then the fixed record, until a zero length; results go into
    ''' ActiveDoc1 rather than a passed document.
    ''' </summary>
    Public Sub open_attributes(ByVal FileNo As Integer)
        attributeStyles = New Collection
        Dim AttributeLenght As Integer
        Dim NameLenght As Integer
        ' Nonzero start value only so the loop runs; it then holds each length as it is read.
        Dim ZeroLenght As Integer = 15
        Dim AttributeYapi As Ver1AttributeYapi
        Dim a2 As AttributeStructure
        FileGet(FileNo, AttributeLenght) ' pass 0 lenght
        Dim counter As Integer = 0
        Dim cc As Ver1AttributeYapi
        Do Until ZeroLenght = 0
            FileGet(FileNo, ZeroLenght)
            If ZeroLenght = 0 Then
                FileGet(FileNo, AttributeLenght) ' pass 0 lenght
                Exit Do
            End If
            counter += 1

            AttributeYapi = New Ver1AttributeYapi
            ' The three lengths are read one after another, and each sizes its array before the
            ' structure read at the end fills them all.
            ReDim AttributeYapi.Name(BoundedLength(FileNo, ZeroLenght))
            FileGet(FileNo, ZeroLenght)
            ReDim AttributeYapi.DefaultValue(BoundedLength(FileNo, ZeroLenght))
            FileGet(FileNo, ZeroLenght)
            ReDim AttributeYapi.Promt(BoundedLength(FileNo, ZeroLenght))
            FileGet(FileNo, ZeroLenght)
            Dim cizgi_name(BoundedLength(FileNo, ZeroLenght)) As Byte
            FileGet(FileNo, cizgi_name)
            Dim cizgi_tipi_name As String = System.Text.Encoding.UTF8.GetString(cizgi_name).Trim
            FileGet(FileNo, AttributeYapi)
            cc = AttributeYapi
            a2 = New AttributeStructure

            a2.Type = cc.Type1
            a2.InsertPt = cc.InsertPt
            a2.Name = System.Text.Encoding.UTF8.GetString(cc.Name).Trim
            a2.DefaultValue = System.Text.Encoding.UTF8.GetString(cc.DefaultValue).Trim
            a2.Promt = System.Text.Encoding.UTF8.GetString(cc.Promt).Trim
            ' The text style id must exist in textStyles or the indexer throws; there is no
            ' fallback here, unlike the dimension style reader.
            a2.TextStyle = textStyles(cc.TextStyle.ToString)
            a2.TextJustification = cc.TextJustification
            a2.TextHeight = cc.TextHeight
            a2.TextRotation = cc.TextRotation
            a2.Invisible = cc.Invisible
            a2.Verify = cc.Verify
            a2.Lock = cc.Lock
            a2.Constant = cc.Constant
            a2.ID = cc.ID

            ' A duplicate ID makes Add throw.
            attributeStyles.Add(a2, a2.ID.ToString())

        Loop
        ' With append off the document's attributes are cleared first; either way a name already
        ' in the document is skipped, so the first attribute with a given name wins.
        If appendToDocument = False Then
            ActiveDoc1.Attributs.Clear()
        End If
        For Each attributeS As AttributeStructure In attributeStyles
            If ActiveDoc1.Attributs.Contain(attributeS.Name) = False Then

                ActiveDoc1.Attributs.Add(attributeS, attributeS.Name)

            End If

        Next

    End Sub
    ''' <summary>
    ''' Reads dimension styles: per record, a nonzero marker, four lengths for prefix, suffix,
    ''' decimal separator and post text, then the fixed record, until a zero marker.
    ''' </summary>
    Public Sub open_dim_styles(ByVal FileNo As Integer)

        Dim DimensionStyleLenght As Integer = 0
        Dim NameLenght As Integer
        Dim PrefixLenght As Integer
        Dim SuffixLenght As Integer
        Dim DecimalSeparatorLenght As Integer
        Dim DimPostLenght As Integer
        ' Nonzero start value only lets the loop run; the marker read is only tested for zero.
        Dim ZeroLenght As Integer = 13
        Dim DimStyles As Ver1DimensionStyle
        Dim DS As DimensionStyle

        FileGet(FileNo, DimensionStyleLenght) ' pass 0 lenght
        Do Until ZeroLenght = 0
            DimStyles = New Ver1DimensionStyle
            FileGet(FileNo, ZeroLenght) ' kaç kez okunacak
            If ZeroLenght = 0 Then
                FileGet(FileNo, ZeroLenght) ' pass 0 lenght
                Exit Do
            End If
            ' NameLenght is never read in this method, so it stays 0 and name gets a single
            ' element.
            ReDim DimStyles.name(NameLenght)
            ' The four lengths are read in this order, and each sizes its array before the
            ' structure read fills them.
            FileGet(FileNo, PrefixLenght) ' dimension information part 0
            ReDim DimStyles.prefix(BoundedLength(FileNo, PrefixLenght))
            FileGet(FileNo, SuffixLenght) ' dimension information part 0
            ReDim DimStyles.suffix(BoundedLength(FileNo, SuffixLenght))
            FileGet(FileNo, DecimalSeparatorLenght) ' dimension information part 0
            ReDim DimStyles.DecimalSeparator(BoundedLength(FileNo, DecimalSeparatorLenght))
            FileGet(FileNo, DimPostLenght) ' dimension information part 0
            ReDim DimStyles.m_dimpost(BoundedLength(FileNo, DimPostLenght))
            FileGet(FileNo, DimStyles) ' dimension information part 1
            DS = New DimensionStyle
            DS.name = OkunanMetin(DimStyles.name)
            DS.id = DimStyles.id
            If DimStyles.DimLineColor.T Then
                DS.DimLineColor = New AciColor(DimStyles.DimLineColor.R, DimStyles.DimLineColor.G, DimStyles.DimLineColor.B)
            Else
                DS.DimLineColor = New AciColor(DimStyles.DimLineColor.i)
            End If
            DS.DimLineLineweight = DimStyles.DimLineLineweight
            DS._DimLineKalinlik = DimStyles._DimLineKalinlik
            DS.BaseLineSpacing = DimStyles.BaseLineSpacing
            If DimStyles.ExtLineColor.T Then
                DS.ExtLineColor = New AciColor(DimStyles.ExtLineColor.R, DimStyles.ExtLineColor.G, DimStyles.ExtLineColor.B)
            Else
                DS.ExtLineColor = New AciColor(DimStyles.ExtLineColor.i)
            End If
            DS.ExtLineLineweight = DimStyles.ExtLineLineweight
            DS._ExtLineKalinlik = DimStyles._ExtLineKalinlik
            DS.ExtLineOffset = DimStyles.ExtLineOffset
            DS.ExtLineExtend = DimStyles.ExtLineExtend
            DS.ArrowSize = DimStyles.ArrowSize
            DS.CenterMarkSize = DimStyles.CenterMarkSize
            DS.MarkerType = DimStyles.MarkerType
            ' Makes sure the arrow table is filled before the lookup below.
            If DimArrows.ContainsKey(ok2) = False Then
                CreateDimArrows()
            End If
            Dim AkOk As String = ok2
            ' Maps stored leader arrow codes to arrow table keys; any other code keeps the ok2
            ' default, and the same arrow is used for the leader and both dimension ends.
            Select Case DimStyles.LeaderArrow

                Case -34009004
                    AkOk = ok0
                Case -34009003
                    AkOk = ok1
                Case -34009002
                    AkOk = ok3
                Case -34009001
                    AkOk = ok2
            End Select
            DS.LeaderArrow = DimArrows(AkOk)
            DS.DimArrow1 = DimArrows(AkOk)
            DS.DimArrow2 = DimArrows(AkOk)
            ' A text style id missing from textStyles falls back to the first entry, since
            ' Collection indexes start at 1.
            If textStyles.Contains(DimStyles.TextStyle.ToString) Then
                DS.TextStyle = textStyles(DimStyles.TextStyle.ToString)
            Else
                DS.TextStyle = textStyles(1)
            End If
            If DimStyles.TextColor.T Then
                DS.TextColor = New AciColor(DimStyles.TextColor.R, DimStyles.TextColor.G, DimStyles.TextColor.B)
            Else
                DS.TextColor = New AciColor(DimStyles.TextColor.i)
            End If
            DS.TextHeight = DimStyles.TextHeight
            DS.DIMJUST = DimStyles.DIMJUST
            DS.DIMTAD = DimStyles.DIMTAD
            DS.TextOffset = DimStyles.TextOffset
            DS.DimScaleOverall = DimStyles.DimScaleOverall
            DS.DIMTIH = DimStyles.DIMTIH
            DS.DIMTOH = DimStyles.DIMTOH
            DS.prefix = OkunanMetin(DimStyles.prefix)
            DS.suffix = OkunanMetin(DimStyles.suffix)
            DS.AngularPrecision = DimStyles.AngularPrecision
            DS.LengthPrecision = DimStyles.LengthPrecision
            DS.m_dimpost = OkunanMetin(DimStyles.m_dimpost)
            DS.DecimalSeparator = CChar(System.Text.Encoding.UTF8.GetString(DimStyles.DecimalSeparator).Trim)
            DS.DimScaleLinear = DimStyles.DimScaleLinear
            DS.DimLengthUnits = DimStyles.DimLengthUnits
            DS.DimAngularUnits = DimStyles.DimAngularUnits
            DS.FractionalType = DimStyles.FractionalType
            DS.suppressLinearLeadingZeros = DimStyles.suppressLinearLeadingZeros
            DS.suppressLinearTrailingZeros = DimStyles.suppressLinearTrailingZeros
            DS.suppressAngularLeadingZeros = DimStyles.suppressAngularLeadingZeros
            DS.suppressAngularTrailingZeros = DimStyles.suppressAngularTrailingZeros
            DS.suppressZeroFeet = DimStyles.suppressZeroFeet
            DS.suppressZeroInches = DimStyles.suppressZeroInches
            DS.DimRoundoff = DimStyles.DimRoundoff
            ' On an id clash a new id is Count plus a random 0 to 9999; with Count 3 and Rnd 0.42
            ' that is 3 + 4200 = 4203, and if that also clashes the style is not added.
            If dimensionStyles.Contains(DS.id.ToString()) Then
                DS.id = CInt(dimensionStyles.Count + Math.Abs(Int(Rnd() * 10000)))
            End If
            If Not dimensionStyles.Contains(DS.id.ToString()) Then
                dimensionStyles.Add(DS, DS.id.ToString())

            End If
        Loop
        ' Only in replace mode are the document's dimension styles cleared, the arrows rebuilt and
        ' the styles copied in by name; in append mode nothing reaches the document here.
        If appendToDocument = False Then
            ActiveDoc1.Dimstyles.Clear()
            CreateDimArrows()
            For Each ff As DimensionStyle In dimensionStyles
                ActiveDoc1.Dimstyles.Add(ff.name, ff)
            Next

        End If


    End Sub
    ''' <summary>
    ''' Checks a length against the bytes left in the file: Seek is 1-based, so with LOF 100 and
    ''' Seek 91 ten bytes remain, 10 passes and 11 throws; -1 is allowed and gives an empty array
    ''' when used in ReDim.
    ''' </summary>
    Private Shared Function BoundedLength(ByVal fileNo As Integer, ByVal length As Integer) As Integer
        If length < -1 OrElse length > LOF(fileNo) - Seek(fileNo) + 1 Then
            Throw New InvalidDataException()
        End If
        Return length
    End Function
    ''' <summary>
    ''' Returns a cached font entry when there is one, otherwise deserializes it from a file under
    ''' the startup folder; a result read from file is not added to the cache, and any exception
    ''' gives Nothing.
    ''' </summary>
    Function FontAl(ByVal fontName As String) As FontConnectionInfo
        Try
            If FontCollections.Contains(fontName) Then
                Return FontCollections(fontName)
            Else
                Dim filename As String = System.Windows.Forms.Application.StartupPath
                Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                Dim stream As New System.IO.FileStream(filename & AppStrings.FontPathPrefix() & fontName & AppStrings.FontFileExtension(), System.IO.FileMode.Open)
                Dim Canavar As FontConnectionInfo = formatter.Deserialize(stream)
                stream.Close()
                Return Canavar

            End If
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

End Class
