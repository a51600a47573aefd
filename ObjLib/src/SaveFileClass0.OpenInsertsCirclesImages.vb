' Rebuilds drawing entities (multiline text, block inserts, circles and images) from records read
' with FileGet on an already opened file number, one entity per call. Each reader pulls a record
' structure, often after first reading a length that sizes the structure's byte or point arrays.
' It then resolves layer, line type and text style by the string form of the record's numeric key
' in the shared collections, falling back to item 1 when the key is absent. An entity with a
' negative owner gets ID 0 and has its handle added to that block's Objects; any other entity
' keeps the ID returned by GetGlID. These collections must be filled before any reader runs, and
' each method's read order must match the file layout exactly, since every FileGet continues from
' where the previous one stopped.
#Region "Imports"

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Tao.OpenGl

#End Region

Partial Public Class SaveFileClass0
    ''' <summary>
    ''' Text styles keyed by the string form of a record's TextStyle number; item 1 is used when the
    ''' key is missing (the code below spells it BtFonts, which VB treats as the same name).
    ''' </summary>
    Private btFonts As Collection
    ''' <summary>
    ''' Line types keyed by the string form of a record's LineType number, with item 1 as the
    ''' fallback.
    ''' </summary>
    Private Cizgitipleri As Collection
    Private ObjectList As Collection
    ''' <summary>
    ''' Maps stored image names to the image path handed to the Images constructor.
    ''' </summary>
    Private ImageList As Collection
    ''' <summary>
    ''' Layers keyed by the string form of a record's Layer number, with item 1 as the fallback.
    ''' </summary>
    Private Layers As Collection
    ''' <summary>
    ''' Blocks keyed by the positive form of a negative owner number; the item is cast to Block and
    ''' its Objects receives entity handles.
    ''' </summary>
    Private Blocks As Collection
    ''' <summary>
    ''' Strings keyed by the string form of an ID, read here for attribute names.
    ''' </summary>
    Private TextsList As Collection
    Private ExtraList As Collection
    ''' <summary>
    ''' Holds the insert most recently built by open_entities_insert2; each call overwrites it.
    ''' </summary>
    Private kesilecekGlobalEntityleristek As Entity

#Region "FileLoad_eski"
    ''' <summary>
    ''' Reads a length prefix, then a Ver1Text record whose textStr was sized from it, and builds an
    ''' Mtext whose text is the UTF-8 decoding of textStr with surrounding whitespace trimmed.
    ''' </summary>
    Public Sub open_entities_mtext(ByVal Fileno As Integer)
        Dim Col As New AciColor(256)
        Dim ObjID As Integer = GetGlID()

        Dim myText As Ver1Text = New Ver1Text
        Dim StrLen As Integer
        FileGet(Fileno, StrLen)
        ' ReDim to a bound n gives n+1 bytes (indices 0 to n); the array is sized before FileGet
        ' fills the structure.
        ReDim myText.textStr(BoundedLength(Fileno, StrLen))
        FileGet(Fileno, myText)

#Region "Color"
        ' T selects true color, built from R, G and B; otherwise i is used as an index. The
        ' default built above is replaced on both paths.
        If myText.Color.T Then
            Col = New AciColor(myText.Color.R, myText.Color.G, myText.Color.B)
        Else
            Col = New AciColor(myText.Color.i)
        End If
#End Region
        Dim loclay As Layers = Nothing
        ' A record naming a layer that was not loaded takes item 1, the first entry of the 1-based
        ' Collection, instead of failing.
        If Layers.Contains(myText.Layer.ToString) = True Then
            loclay = Layers(myText.Layer.ToString)
        Else
            loclay = Layers(1)
        End If
        Dim loclt As CizgiTipi = Nothing
        If Cizgitipleri.Contains(myText.LineType.ToString) = True Then
            loclt = Cizgitipleri(myText.LineType.ToString)
        Else
            loclt = Cizgitipleri(1)
        End If
        Dim locTextStyle As TextStylesInfo = Nothing
        If BtFonts.Contains(myText.TextStyle.ToString) Then
            locTextStyle = BtFonts(myText.TextStyle.ToString)
        Else
            locTextStyle = BtFonts(1)
        End If

        Dim LocStr As String = System.Text.Encoding.UTF8.GetString(myText.textStr).Trim
        Dim _AttachmentPoint As Integer = myText.AttachmentPoint

        ' A negative owner marks an entity stored inside a block; ID 0 flags it for registration
        ' at the end. For example, owner -3 adds the handle to the block keyed "3".
        If myText.owner < 0 Then
            ObjID = 0
        End If
        Dim Mtx As Mtext = New Mtext(myText.Origin, ObjID, loclay, Col, loclt, myText.LineWeight, locTextStyle, myText.FontSize, LocStr.Trim, myText.Angle, myText.MLineWidth, myText.MlineSpacing, _AttachmentPoint)
        Mtx.TypeAlt = myText.TypeAlt
        Mtx._LineTypeScale = myText.LineTypeScale
        Mtx.kalinlik = myText.kalinlik
        Mtx._Filled = myText.Filled
        If myText.Fillcolor.T Then
            Mtx._Fillcolor = New AciColor(myText.Fillcolor.R, myText.Fillcolor.G, myText.Fillcolor.B)
        Else
            Mtx._Fillcolor = New AciColor(myText.Fillcolor.i)
        End If
        Mtx._Border = myText.Border
        Mtx.Scale = myText.Scale
        ' Every property, fill and scale included, is assigned before regen and BBoxupdate, so
        ' both run on the final values.
        Mtx.regen()

        Mtx.BBoxupdate()

        ' The name is looked up only when the ID differs from its type's default value (zero for a
        ' number); the lookup uses the ID's string form, and a key missing from the Collection
        ' raises an error.
        If myText.AttributeNameID <> Nothing Then
            Mtx.AttributeName = CType(Me.TextsList(CType(myText.AttributeNameID, String)), String)
        End If

        If ObjID = 0 Then DirectCast(Me.Blocks.Item((-myText.owner).ToString), Block).Objects.Add(Mtx.Handle)
    End Sub
    ''' <summary>
    ''' Layout: name length, Ver1Insert record, attribute count, then for each attribute its
    ''' insertion point, name length and bytes, default-value length and bytes, and type. Any
    ''' failure shows a message and is rethrown, so the caller still sees the error.
    ''' </summary>
    Public Sub open_entities_insert(ByVal Fileno As Integer)

        Try
            Dim Col As New AciColor(256)
            Dim ObjID As Integer = GetGlID()

#Region "InsertCodes"
            Dim myInsert As Ver1Insert = New Ver1Insert
            Dim StrLen As Integer
            FileGet(Fileno, StrLen)
            ReDim myInsert.BlockName(BoundedLength(Fileno, StrLen))
            FileGet(Fileno, myInsert)

            If myInsert.Color.T Then
                Col = New AciColor(myInsert.Color.R, myInsert.Color.G, myInsert.Color.B)
            Else
                Col = New AciColor(myInsert.Color.i)
            End If
            Dim loclay As Layers = Nothing
            If Layers.Contains(myInsert.Layer.ToString) = True Then
                loclay = Layers(myInsert.Layer.ToString)
            Else
                loclay = Layers(1)
            End If
            Dim loclt As CizgiTipi = Nothing
            If Cizgitipleri.Contains(myInsert.LineType.ToString) = True Then
                loclt = Cizgitipleri(myInsert.LineType.ToString)
            Else
                loclt = Cizgitipleri(1)
            End If

            ' Same owner rule as the other readers: ID 0 here leads to the block registration
            ' further down.
            If myInsert.owner < 0 Then
                ObjID = 0
            End If
            Dim LocStr As String = System.Text.Encoding.UTF8.GetString(myInsert.BlockName).Trim
            Dim Ins = New BlockInsert(myInsert.Origin, myInsert.Scale, myInsert.Angle, LocStr, ObjID, loclay, Col, loclt, myInsert.LineWeight)
            Ins.TypeAlt = myInsert.TypeAlt
            Ins._LineTypeScale = myInsert.LineTypeScale
            Ins.kalinlik = myInsert.kalinlik

            Dim Bytecount As Integer = 0
            Dim stringvalue As Integer = 0

            ' Attribute count; zero or less leaves the loop below empty.
            FileGet(Fileno, stringvalue)
            stringvalue = BoundedLength(Fileno, stringvalue)

            For i As Integer = 1 To stringvalue
                Dim attribute As New AttributeStructureShort
                FileGet(Fileno, attribute.InsertPt)

                ' Each string is read as a length, a byte array sized from it, then the bytes,
                ' decoded as UTF-8 and trimmed.
                Dim name() As Byte = Nothing
                FileGet(Fileno, Bytecount)
                ReDim name(BoundedLength(Fileno, Bytecount))
                FileGet(Fileno, name)
                attribute.Name = System.Text.Encoding.UTF8.GetString(name).Trim

                Dim Defaultvalue() As Byte = Nothing
                FileGet(Fileno, Bytecount)
                ReDim Defaultvalue(BoundedLength(Fileno, Bytecount))
                FileGet(Fileno, Defaultvalue)
                attribute.DefaultValue = System.Text.Encoding.UTF8.GetString(Defaultvalue).Trim

                ' The type is read last, and it must stay last to keep the next attribute aligned
                ' in the file.
                FileGet(Fileno, attribute.Type)
                Ins.AddAttribute(attribute)
                attribute = Nothing
            Next
            ' The label is shown only when at least one attribute was read.
            If stringvalue > 0 Then Ins.ShowLabel = True
            ' Here the handle is registered before regen and BBoxupdate, while text and circles
            ' register after them.
            If ObjID = 0 Then DirectCast(Me.Blocks.Item((-myInsert.owner).ToString), Block).Objects.Add(Ins.Handle)
            Ins.regen()
            Ins.BBoxupdate()
            Ins = Nothing

            myInsert = Nothing
#End Region
        Catch E As Exception
            MsgBox(Language.Mesaj.hataolustu & E.Message())
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Reads the same leading fields as open_entities_insert through Ver1Insert2, but no attribute
    ''' list is read afterwards. Errors are shown in a message box and not rethrown, so the caller
    ''' goes on reading from wherever the failure left the file position.
    ''' </summary>
    Public Sub open_entities_insert2(ByVal Fileno As Integer)
        Try
            Dim Col As New AciColor(256)
            Dim ObjID As Integer = GetGlID()
#Region "InsertCodes"
            Dim myInsert As Ver1Insert2 = New Ver1Insert2
            Dim StrLen As Integer
            FileGet(Fileno, StrLen)
            ReDim myInsert.BlockName(BoundedLength(Fileno, StrLen))
            FileGet(Fileno, myInsert)

            If myInsert.Color.T Then
                Col = New AciColor(myInsert.Color.R, myInsert.Color.G, myInsert.Color.B)
            Else
                Col = New AciColor(myInsert.Color.i)
            End If
            Dim loclay As Layers = Nothing
            If Layers.Contains(myInsert.Layer.ToString) = True Then
                loclay = Layers(myInsert.Layer.ToString)
            Else
                loclay = Layers(1)
            End If
            Dim loclt As CizgiTipi = Nothing
            If Cizgitipleri.Contains(myInsert.LineType.ToString) = True Then
                loclt = Cizgitipleri(myInsert.LineType.ToString)
            Else
                loclt = Cizgitipleri(1)
            End If

            If myInsert.owner < 0 Then
                ObjID = 0
            End If
            Dim LocStr As String = System.Text.Encoding.UTF8.GetString(myInsert.BlockName).Trim
            Dim Ins = New BlockInsert(myInsert.Origin, myInsert.Scale, myInsert.Angle, LocStr, ObjID, loclay, Col, loclt, myInsert.LineWeight)
            Ins.TypeAlt = myInsert.TypeAlt
            Ins._LineTypeScale = myInsert.LineTypeScale
            Ins.kalinlik = myInsert.kalinlik

            If ObjID = 0 Then DirectCast(Me.Blocks.Item((-myInsert.owner).ToString), Block).Objects.Add(Ins.Handle)
            Ins.regen()
            Ins.BBoxupdate()
            ' The new insert is kept in the shared field before the local reference is dropped.
            Me.kesilecekGlobalEntityleristek = Ins
            Ins = Nothing
            myInsert = Nothing
#End Region
        Catch E As Exception
            MsgBox(Language.Mesaj.hataolustu & E.Message())
        End Try
    End Sub
    ''' <summary>
    ''' Reads a Ver1Circle record with no length prefix before it, then builds a Circle with center,
    ''' radius, fill color and border from it.
    ''' </summary>
    Public Sub open_entities_circle(ByVal Fileno As Integer)

        Dim Col As New AciColor(256)
        Dim ObjID As Integer = GetGlID()

#Region "CIRCLE"
        Dim myCircle As Ver1Circle = New Ver1Circle
        FileGet(Fileno, myCircle)

#Region "Color"
        If myCircle.Color.T Then
            Col = New AciColor(myCircle.Color.R, myCircle.Color.G, myCircle.Color.B)
        Else
            Col = New AciColor(myCircle.Color.i)
        End If
#End Region
        Dim loclay As Layers = Nothing
        If Layers.Contains(myCircle.Layer.ToString) = True Then
            loclay = Layers(myCircle.Layer.ToString)
        Else
            loclay = Layers(1)
        End If
        Dim loclt As CizgiTipi = Nothing
        If Cizgitipleri.Contains(myCircle.LineType.ToString) = True Then
            loclt = Cizgitipleri(myCircle.LineType.ToString)
        Else
            loclt = Cizgitipleri(1)
        End If

        ' With a negative owner, ID 0 sends the handle to the block keyed by the owner's positive
        ' value once the circle is built.
        If myCircle.owner < 0 Then
            ObjID = 0
        End If
        Dim Cir As New Circle(4, ObjID, myCircle.Center, myCircle.Radius, loclay, Col, loclt, myCircle.LineWeight)
        Cir.TypeAlt = myCircle.TypeAlt
        Cir._LineTypeScale = myCircle.LineTypeScale
        Cir.kalinlik = myCircle.kalinlik
        Cir._Filled = myCircle.Filled
        If myCircle.Fillcolor.T Then
            Cir._Fillcolor = New AciColor(myCircle.Fillcolor.R, myCircle.Fillcolor.G, myCircle.Fillcolor.B)
        Else
            Cir._Fillcolor = New AciColor(myCircle.Fillcolor.i)
        End If
        Cir._Border = myCircle.Border
        Cir.regen()

        Cir.BBoxupdate()

        If ObjID = 0 Then DirectCast(Me.Blocks.Item((-myCircle.owner).ToString), Block).Objects.Add(Cir.Handle)

        Cir = Nothing
        myCircle = Nothing
#End Region

    End Sub
    ''' <summary>
    ''' Matches open_entities_circle except that the Ver1Circle2 record also carries alpha, which is
    ''' copied to _alpha before regen.
    ''' </summary>
    Public Sub open_entities_circle2(ByVal Fileno As Integer)

        Dim Col As New AciColor(256)
        Dim ObjID As Integer = GetGlID()

#Region "CIRCLE2"
        Dim myCircle As Ver1Circle2 = New Ver1Circle2

        FileGet(Fileno, myCircle)

#Region "Color"
        If myCircle.Color.T Then
            Col = New AciColor(myCircle.Color.R, myCircle.Color.G, myCircle.Color.B)
        Else
            Col = New AciColor(myCircle.Color.i)
        End If
#End Region
        Dim loclay As Layers = Nothing
        If Layers.Contains(myCircle.Layer.ToString) = True Then
            loclay = Layers(myCircle.Layer.ToString)
        Else
            loclay = Layers(1)
        End If
        Dim loclt As CizgiTipi = Nothing
        If Cizgitipleri.Contains(myCircle.LineType.ToString) = True Then
            loclt = Cizgitipleri(myCircle.LineType.ToString)
        Else
            loclt = Cizgitipleri(1)
        End If

        If myCircle.owner < 0 Then
            ObjID = 0
        End If
        Dim Cir As New Circle(4, ObjID, myCircle.Center, myCircle.Radius, loclay, Col, loclt, myCircle.LineWeight)
        Cir.TypeAlt = myCircle.TypeAlt
        Cir._LineTypeScale = myCircle.LineTypeScale
        Cir.kalinlik = myCircle.kalinlik
        Cir._Filled = myCircle.Filled
        If myCircle.Fillcolor.T Then
            Cir._Fillcolor = New AciColor(myCircle.Fillcolor.R, myCircle.Fillcolor.G, myCircle.Fillcolor.B)
        Else
            Cir._Fillcolor = New AciColor(myCircle.Fillcolor.i)
        End If
        Cir._Border = myCircle.Border
        Cir._alpha = myCircle.alpha

        Cir.regen()
        Cir.BBoxupdate()
        If ObjID = 0 Then DirectCast(Me.Blocks.Item((-myCircle.owner).ToString), Block).Objects.Add(Cir.Handle)

        Cir = Nothing

        myCircle = Nothing
#End Region

    End Sub
    ''' <summary>
    ''' Layout: outline length, a Ver1Images record whose Points and TextCoordinate were both sized
    ''' from it, a contour count, then for each contour its length and a Ver1ContourStruc record.
    ''' One bound n gives n+1 points and n+1 texture coordinates.
    ''' </summary>
    Public Sub open_entities_image(ByVal Fileno As Integer)
        Dim Col As New AciColor(256)
        Dim ObjID As Integer = GetGlID()
#Region "Image"
        Dim myImage As Ver1Images = New Ver1Images
        Dim contourleng As Integer
        FileGet(Fileno, contourleng)
        contourleng = BoundedLength(Fileno, contourleng)
        ReDim myImage.Points(contourleng)
        ReDim myImage.TextCoordinate(contourleng)
        FileGet(Fileno, myImage)
#Region "Color"
        If myImage.Color.T Then
            Col = New AciColor(myImage.Color.R, myImage.Color.G, myImage.Color.B)
        Else
            Col = New AciColor(myImage.Color.i)
        End If
#End Region
        Dim loclay As Layers = Nothing
        If Layers.Contains(myImage.Layer.ToString) = True Then
            loclay = Layers(myImage.Layer.ToString)
        Else
            loclay = Layers(1)
        End If
        Dim loclt As CizgiTipi = Nothing
        If Cizgitipleri.Contains(myImage.LineType.ToString) = True Then
            loclt = Cizgitipleri(myImage.LineType.ToString)
        Else
            loclt = Cizgitipleri(1)
        End If

        ' When ImageName is not a key in ImageList, the path stays the system temp directory.
        Dim ImageNomresi As String = My.Computer.FileSystem.SpecialDirectories.Temp
        If ImageList.Contains(myImage.ImageName) Then
            ImageNomresi = ImageList(myImage.ImageName.ToString)
        End If

        If myImage.owner < 0 Then
            ObjID = 0
        End If
        Dim Img As New Images(ObjID, myImage.origin, myImage.Points, myImage.TextCoordinate, loclay, 1.0, ImageNomresi, Col, loclt, myImage.LineWeight)
        Img._LineTypeScale = myImage.LineTypeScale
        Img.kalinlik = myImage.kalinlik
        Img._border = myImage.Border
        Img._Rotation = myImage.Rotation
        Img._ImageScaleX = myImage.ImageScaleX
        Img._ImageScaley = myImage.ImageScaley

        Dim contourcount As Integer
        FileGet(Fileno, contourcount)
        contourcount = BoundedLength(Fileno, contourcount)
        ' contourleng is reused for each contour's own length; with n read, n+1 points become
        ' Vectors built from each point's Location.
        For i As Integer = 1 To contourcount
            FileGet(Fileno, contourleng)
            contourleng = BoundedLength(Fileno, contourleng)
            Dim contorbakalım As New Ver1ContourStruc
            ReDim contorbakalım.Points(contourleng)
            ReDim contorbakalım.TextCoordinate(contourleng)
            FileGet(Fileno, contorbakalım)
            Dim _contval(contourleng) As Vector
            For a As Integer = 0 To contourleng
                _contval(a) = New Vector(contorbakalım.Points(a).Location.X, contorbakalım.Points(a).Location.Y, contorbakalım.Points(a).Location.Z)
            Next
            Img.addContour(_contval)
            ' Count - 1 picks the last entry of contours, so the texture coordinates read with
            ' this contour are attached right after its points are added.
            Img.contours(Img.Contours.Count - 1).TextCoordinate = contorbakalım.TextCoordinate
        Next
        ' Triangulation is regenerated only after every contour is in, then regen and BBoxupdate
        ' follow.
        Img.RegenTriangulate()

        Img.regen()

        Img.BBoxupdate()
        If ObjID = 0 Then DirectCast(Me.Blocks.Item((-myImage.owner).ToString), Block).Objects.Add(Img.Handle)
        Img = Nothing
        myImage = Nothing
#End Region

    End Sub
    ''' <summary>
    ''' Differs from open_entities_image in how the image name is stored: Ver1Images2 holds it as
    ''' bytes.
    ''' </summary>
    Public Sub open_entities_image2(ByVal Fileno As Integer)
        Dim Col As New AciColor(256)
        Dim ObjID As Integer = GetGlID()
#Region "Image2"
        Dim myImage As Ver1Images2 = New Ver1Images2
        Dim contourleng As Integer
        FileGet(Fileno, contourleng)
        contourleng = BoundedLength(Fileno, contourleng)
        ReDim myImage.Points(contourleng)
        ReDim myImage.TextCoordinate(contourleng)
        FileGet(Fileno, myImage)
        If myImage.Color.T Then
            Col = New AciColor(myImage.Color.R, myImage.Color.G, myImage.Color.B)
        Else
            Col = New AciColor(myImage.Color.i)
        End If
        Dim loclay As Layers = Nothing
        If Layers.Contains(myImage.Layer.ToString) = True Then
            loclay = Layers(myImage.Layer.ToString)
        Else
            loclay = Layers(1)
        End If
        Dim loclt As CizgiTipi = Nothing
        If Cizgitipleri.Contains(myImage.LineType.ToString) = True Then
            loclt = Cizgitipleri(myImage.LineType.ToString)
        Else
            loclt = Cizgitipleri(1)
        End If

        ' The name is decoded as UTF-8 and trimmed; if it is not a key in ImageList, the decoded
        ' name itself is passed on, where open_entities_image falls back to the temp directory.
        Dim ImageNomresi As String = System.Text.Encoding.UTF8.GetString(myImage.ImageName).Trim
        If ImageList.Contains(ImageNomresi) = True Then
            ImageNomresi = ImageList(ImageNomresi)
        End If

        If myImage.owner < 0 Then
            ObjID = 0
        End If
        Dim Img As New Images(ObjID, myImage.origin, myImage.Points, myImage.TextCoordinate, loclay, 1.0, ImageNomresi, Col, loclt, myImage.LineWeight)
        Img._LineTypeScale = myImage.LineTypeScale
        Img.kalinlik = myImage.kalinlik
        Img._border = myImage.Border
        Img._Rotation = myImage.Rotation
        Img._ImageScaleX = myImage.ImageScaleX
        Img._ImageScaley = myImage.ImageScaley
        Dim contourcount As Integer
        FileGet(Fileno, contourcount)
        contourcount = BoundedLength(Fileno, contourcount)
        ' Same contour layout as open_entities_image: each contour's length is read, bounded, and
        ' used to size both arrays before its record is read.
        For i As Integer = 1 To contourcount
            FileGet(Fileno, contourleng)
            contourleng = BoundedLength(Fileno, contourleng)
            Dim contorbakalım As New Ver1ContourStruc
            ReDim contorbakalım.Points(contourleng)
            ReDim contorbakalım.TextCoordinate(contourleng)
            FileGet(Fileno, contorbakalım)
            Dim _contval(contourleng) As Vector
            For a As Integer = 0 To contourleng
                _contval(a) = New Vector(contorbakalım.Points(a).Location.X, contorbakalım.Points(a).Location.Y, contorbakalım.Points(a).Location.Z)
            Next
            Img.addContour(_contval)
            Img.contours(Img.Contours.Count - 1).TextCoordinate = contorbakalım.TextCoordinate
        Next
        Img.RegenTriangulate()

        Img.regen()

        Img.BBoxupdate()
        ' A block-owned image is registered last, after its triangulation, regen and bounding box
        ' are done.
        If ObjID = 0 Then DirectCast(Me.Blocks.Item((-myImage.owner).ToString), Block).Objects.Add(Img.Handle)
        Img = Nothing
        myImage = Nothing
#End Region


    End Sub


#End Region

End Class
