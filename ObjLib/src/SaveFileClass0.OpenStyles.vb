' Reads the style, image and attribute sections of a drawing file opened for VB file I/O, turns
' each record into an object in a collection keyed by its id text, and then merges those objects
' into the document. Every section follows one pattern: a leading integer, then records that each
' begin with a length, and a zero length that ends the section before one more integer is read.
' Text styles must be loaded before attributes, and LType1 must hold line types before multiline
' styles are read, because later sections look those ids up. CheckedLength tests each length
' against the bytes left in the file before an array is sized.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Drawing
Imports System.Runtime.InteropServices.Marshal

Partial Public Class SaveFileClass0

    Dim TextStyles As Collection 'Of SizeAndIndex
    ''' <summary>
    ''' Line types keyed by id text; open_multilinestyles resolves each element's line type here,
    ''' and a missing key throws.
    ''' </summary>
    Dim LType1 As Collection
    Dim MultiLineStyles As Collection
    Dim ImageCollection As Collection
    Dim AttributeCollection As Collection
    Dim BlockCollection As Collection
    ''' <summary>
    ''' When True, the loaded text styles are not written to the document and the blocks are not
    ''' cleared before attributes are added.
    ''' </summary>
    Dim IsAutoLoad As Boolean

#Region "OPENER"

    Sub open_textstyles(ByVal Fileno As Integer, ByVal doc As Object)
        Dim siz As Integer
        siz = 5

        Dim incr = 0
        FileGet(Fileno, incr)

        ' siz starts nonzero only so the loop runs; the first length read replaces it.
        Do Until siz = 0
            Dim ts As New TextStylesInfo
            With ts
                FileGet(Fileno, siz)
                If siz = 0 Then
                    FileGet(Fileno, incr)
                    Exit Do
                End If
                ' An array declared 0 To siz holds siz + 1 bytes, so siz = 4 reads 5 bytes and siz
                ' = -1 reads none.
                Dim b(0 To CheckedLength(Fileno, siz)) As Byte
                FileGet(Fileno, b)
                .Name = System.Text.Encoding.UTF8.GetString(b).Trim
                FileGet(Fileno, siz)
                ReDim b(0 To CheckedLength(Fileno, siz))
                FileGet(Fileno, b)
                .FontName = System.Text.Encoding.UTF8.GetString(b).Trim
                ' The length read before each fixed-size field is discarded; only the value after
                ' it is kept.
                FileGet(Fileno, siz)
                FileGet(Fileno, .id)

                FileGet(Fileno, siz)
                FileGet(Fileno, .FontSize)

                FileGet(Fileno, siz)
                FileGet(Fileno, .isBackward)

                FileGet(Fileno, siz)
                FileGet(Fileno, .isUpsideDown)

                FileGet(Fileno, siz)
                FileGet(Fileno, .isVertical)

                FileGet(Fileno, siz)
                FileGet(Fileno, .obliqueAngle)

                FileGet(Fileno, siz)
                FileGet(Fileno, .widthFactor)
            End With

            ' If the file's font is not loaded, DefaultFont is used, and FallbackFont is used only
            ' when DefaultFont is also missing.
            If FontCollections.Contains(ts.FontName) Then
                ts.SetCadFont = FontCollections(ts.FontName)
            ElseIf Not FontCollections.Contains("DefaultFont") Then
                ts.SetCadFont = FontCollections.Item("FallbackFont")
            Else
                ts.SetCadFont = FontCollections.Item("DefaultFont")
            End If
            ' A repeated id in the file makes Add throw, because collection keys must be unique.
            TextStyles.Add(ts, ts.id.ToString)
        Loop

        'Write to doc

        If Not IsAutoLoad Then
            doc.TextStyles.Clear()
            For Each ttyp As TextStylesInfo In TextStyles
                doc.TextStyles.Edit(ttyp.Name, ttyp)
            Next
        End If


    End Sub

    Sub open_multilinestyles(ByVal Fileno As Integer, ByVal doc As Object)
        Dim siz As Integer
        Dim mlay As Ver1MultilineStructure

        MultiLineStyles = New Collection
        siz = 11
        Dim incr = 0
        FileGet(Fileno, incr)
        Do Until siz = 0


            Dim ts As New MultilineStructure


            FileGet(Fileno, siz)
            If siz = 0 Then
                FileGet(Fileno, incr)
                Exit Do
            End If
            ' The name array is sized before the structure is read so that the read fills that
            ' many name bytes.
            ReDim mlay.Name(0 To CheckedLength(Fileno, siz))

            FileGet(Fileno, mlay)
            With mlay
                ts.Name = System.Text.Encoding.UTF8.GetString(mlay.Name).Trim
                ts.id = .id

                ts.Scale = .Scale

                ts.Justification = .Justification

                ts.Caps_Line_Start = .Caps_Line_Start

                ts.Caps_Line_End = .Caps_Line_End

                ts.Caps_Arc_Start = .Caps_Arc_Start

                ts.Caps_Arc_End = .Caps_Arc_End

                ts.DisplayJoints = .DisplayJoints

                ReDim ts.Elements(0 To .Elements.Count - 1)

                For inc = 0 To .Elements.Count - 1
                    With ts.Elements(inc)
                        .offset = mlay.Elements(inc).offset
                        .LineType = LType1.Item(mlay.Elements(inc).LineType.ToString)
                        ' The T flag picks an RGB color; otherwise the stored index gives the
                        ' color.
                        If mlay.Elements(inc).Color.T Then
                            .Color = New AciColor(mlay.Elements(inc).Color.R,
                                                  mlay.Elements(inc).Color.G,
                                                  mlay.Elements(inc).Color.B)
                        Else
                            .Color = New AciColor(mlay.Elements(inc).Color.i)
                        End If
                    End With
                Next
                MultiLineStyles.Add(ts, ts.id.ToString)
            End With

        Loop
        ' Unlike text styles, multiline styles replace the document's set even when IsAutoLoad is
        ' True.
        doc.MultiLineStyles.Clear()
        For Each ttyp As MultilineStructure In MultiLineStyles
            doc.MultiLineStyles.Edit(ttyp, ttyp.Name)
        Next

    End Sub

    Sub open_image_styles(ByVal FileNo As Integer, ByVal doc As Object)
        Dim siz As Integer
        Dim str() As Byte
        ImageCollection = New Collection
        siz = 12
        Dim incr = 0


        FileGet(FileNo, incr)

        Do Until siz = 0
            Dim ims As New InstalledImageStructure
            FileGet(FileNo, siz)

            If siz = 0 Then
                FileGet(FileNo, incr)
                Exit Do
            End If
            ReDim str(0 To CheckedLength(FileNo, siz))
            FileGet(FileNo, str)
            ims.imageName = System.Text.Encoding.UTF8.GetString(str).Trim
            FileGet(FileNo, ims.ID)
            FileGet(FileNo, ims.MapImage)
            FileGet(FileNo, ims.zoom)
            FileGet(FileNo, ims.PixelCoordX)
            FileGet(FileNo, ims.PixelCoordY)
            FileGet(FileNo, ims.TileWidth)
            FileGet(FileNo, ims.TileHeight)
            FileGet(FileNo, ims.MapProvider)
            FileGet(FileNo, ims.MapType)
            ' A second length gives the size of the encoded image bytes that follow the fixed
            ' fields.
            FileGet(FileNo, siz)

            ReDim str(0 To CheckedLength(FileNo, siz))
            FileGet(FileNo, str)
            ' Only arrays longer than 2 bytes are decoded, so siz values of -1, 0 and 1 leave the
            ' image empty.
            If str.Length > 2 Then
                Dim str1 As New System.IO.MemoryStream(str, 0, str.Length)
                ims.image = Image.FromStream(str1, True)
            End If
            ImageCollection.Add(ims, ims.ID.ToString)
        Loop

        For Each tmp As InstalledImageStructure In ImageCollection
            ' Only images whose name is not already in the document are added, and each one gets a
            ' new texture id. The id read from the file is used only as the collection key.
            If doc.Images.getimagebyName(tmp.imageName) = False Then
                tmp.ID = GetTextureID()
                doc.Images.Add(tmp, tmp.imageName)
                If tmp.image IsNot Nothing Then ImageForm.LoadTexture(tmp.image, tmp.ID)
            End If
        Next


    End Sub

    Sub open_attributes(ByVal FileNo As Integer)

        Dim siz As Integer
        Dim str() As Byte
        AttributeCollection = New Collection
        siz = 15
        Dim incr = 0
        FileGet(FileNo, incr)

        Dim x = 0
        Do Until siz = 0
            FileGet(FileNo, siz)
            If siz = 0 Then
                FileGet(FileNo, incr)
                Exit Do
            End If
            x += 1
            Dim tmp_attrib As New Ver1AttributeYapi
            ' The three lengths for the name, default value and prompt are read first and size
            ' their arrays, so the single structure read at the end fills them.
            ReDim tmp_attrib.Name(0 To CheckedLength(FileNo, siz))
            FileGet(FileNo, siz)
            ReDim tmp_attrib.DefaultValue(0 To CheckedLength(FileNo, siz))
            FileGet(FileNo, siz)
            ReDim tmp_attrib.Promt(0 To CheckedLength(FileNo, siz))

            FileGet(FileNo, siz)
            ' The text style name bytes are read here to move past them. The style itself is
            ' resolved later from the structure's TextStyle id.
            ReDim str(0 To CheckedLength(FileNo, siz))
            FileGet(FileNo, str)
            Dim TextStyleName As String = System.Text.Encoding.UTF8.GetString(str).Trim

            FileGet(FileNo, tmp_attrib)

            Dim tmp1 As New AttributeStructure
            With tmp_attrib
                tmp1.Type = .Type1
                tmp1.InsertPt = .InsertPt
                tmp1.Name = System.Text.Encoding.UTF8.GetString(.Name).Trim
                tmp1.DefaultValue = System.Text.Encoding.UTF8.GetString(.DefaultValue).Trim
                tmp1.Promt = System.Text.Encoding.UTF8.GetString(.Promt).Trim
                ' TextStyles must already hold this id from open_textstyles; otherwise Item
                ' throws.
                tmp1.TextStyle = Me.TextStyles.Item(.TextStyle.ToString)
                tmp1.TextJustification = .TextJustification
                tmp1.TextHeight = .TextHeight
                tmp1.TextRotation = .TextRotation
                tmp1.Invisible = .Invisible
                tmp1.Verify = .Verify
                tmp1.Lock = .Lock
                tmp1.Constant = .Constant
                tmp1.ID = .ID
            End With
            AttributeCollection.Add(tmp1, tmp1.ID.ToString)

        Loop

        'Write to doc
        If Not IsAutoLoad Then ActiveDoc1.Blocks.clear_blocks()
        For Each ttyp As AttributeStructure In AttributeCollection
            ' Attributes are added by name, and a name that is already present is skipped.
            If ActiveDoc1.Blocks.getblock(ttyp.Name) = False Then ActiveDoc1.Blocks.Add(ttyp, ttyp.Name)
        Next


    End Sub

    Private Shared Function CheckedLength(ByVal FileNo As Integer, ByVal siz As Integer) As Integer
        ' Seek is 1-based, so LOF - Seek + 1 counts the bytes left. With a 100-byte file and Seek
        ' at 91, any siz above 10 or below -1 throws.
        If siz < -1 OrElse CLng(siz) > LOF(FileNo) - Seek(FileNo) + 1 Then
            Throw New System.IO.InvalidDataException("Invalid length in drawing file.")
        End If
        Return siz
    End Function


#End Region

End Class
