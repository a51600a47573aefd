' Rebuilds block inserts, circles and images from a binary drawing file read with FileGet, with
' one reader for each record layout; each reads a fixed structure and, where the layout has them,
' length-prefixed tails. Every reader resolves style the same way: a color whose T flag is set is
' built from R, G and B, otherwise from the index i, and layer and line type are looked up by the
' string form of the stored id, falling back to item 1. Layerler, CizgiTipleri, BlockNames and
' ImageNames must be filled before any reader runs. A negative owner marks a block member: the
' entity is created with id 0 and its handle is appended to the block keyed by the owner's
' absolute value. CountInFile checks each count read from the file before an array is sized from
' it.
Option Strict Off

Imports System.Xml.Serialization
Imports System.Runtime.InteropServices

Partial Public Class SaveFileClass1


    ''' <summary>
    ''' Lookup tables used by the readers below, keyed by the string form of ids stored in the
    ''' records. Layerler and CizgiTipleri must hold at least one item, because item 1 of these
    ''' 1-based collections is the fallback for an unknown key.
    ''' </summary>
    Dim CizgiTipleri As Collection
    Dim ImageNames As Collection
    ''' <summary>
    ''' Blocks keyed by block number as text; a record with owner -3 is appended to the block stored
    ''' under key "3".
    ''' </summary>
    Dim BlockNames As Collection
    Dim Layerler As Collection
    Dim Yaziciayari As Collection
    Dim GrupTablosu As Collection

    ''' <summary>
    ''' Set by open_entities_insert2 and open_entities_insert_yeni to the insert they just built.
    ''' open_entities_insert leaves it unchanged, so after an oldest-layout record it still holds
    ''' whatever an earlier reader put there.
    ''' </summary>
    Dim FlowEntity As Entity

    ''' <summary>
    ''' Reads one block-insert record in the oldest layout, which is followed by its attributes.
    ''' Errors are shown in a message box. One raised before the whole record is read is then
    ''' rethrown, because the file position is no longer at a record boundary.
    ''' </summary>
    Sub open_entities_insert(ByVal Fileno As Integer)
        ' Set once the whole record has been consumed. In this layout that happens only after the
        ' attribute loop, later than in the other two insert readers.
        Dim kayitOkundu As Boolean = False
        Try
            Dim NewColor = New AciColor(256)
            Dim GlID = Class1.GetGlID
            Dim InsertIn As New Ver1Insert
            Dim lon As Integer
            'type with variable array length
            'fileget variable type with string array
            '-------------------
            FileGet(Fileno, lon)
            ' The file gives an upper bound, so BlockName gets lon + 1 bytes (lon = 9 gives 10).
            ' It must be sized before FileGet so that the structure read takes exactly that many
            ' name bytes.
            ReDim InsertIn.BlockName(CountInFile(Fileno, lon))
            FileGet(Fileno, InsertIn)
            If InsertIn.Color.T = True Then
                NewColor = New AciColor(InsertIn.Color.R, InsertIn.Color.G, InsertIn.Color.B)
            Else
                NewColor = New AciColor(InsertIn.Color.i)
            End If
            Dim Newlayer As Layers = Nothing
            ' An unknown layer id falls back to the first layer instead of failing; the line type
            ' lookup below works the same way.
            If Layerler.Contains(InsertIn.Layer.ToString) Then
                Newlayer = Layerler(InsertIn.Layer.ToString)
            Else
                Newlayer = Layerler(1)
            End If

            Dim newLinetype As CizgiTipi = Nothing
            If CizgiTipleri.Contains(InsertIn.LineType.ToString) Then
                newLinetype = CizgiTipleri(InsertIn.LineType.ToString)
            Else
                newLinetype = CizgiTipleri(1)
            End If
            ' A negative owner means the insert belongs to a block definition, so it gets id 0
            ' instead of the id from GetGlID.
            If InsertIn.owner < 0 Then GlID = 0
            ' Encoding.UTF8 is reached through ASCIIEncoding, so the name bytes are decoded as
            ' UTF-8, and Trim strips any padding.
            Dim BlockToInsert = System.Text.ASCIIEncoding.UTF8.GetString(InsertIn.BlockName).Trim
            Dim basinsert As New BlockInsert(InsertIn.Origin, InsertIn.Scale, InsertIn.Angle, BlockToInsert, GlID, Newlayer, NewColor, newLinetype, InsertIn.LineWeight)
            basinsert.TypeAlt = InsertIn.TypeAlt
            basinsert._LineTypeScale = InsertIn.LineTypeScale
            basinsert.kalinlik = InsertIn.kalinlik
            'attributes 
            Dim lenAtt As Integer = 0
            Dim AttributeCount As Integer
            ' Attribute section: a count, then for each attribute the insertion point, a
            ' length-prefixed name, a length-prefixed default value and the type, read in exactly
            ' this order.
            FileGet(Fileno, AttributeCount)
            For i = 1 To CountInFile(Fileno, AttributeCount)
                Dim attr As New AttributeStructureShort

                FileGet(Fileno, attr.InsertPt)
                FileGet(Fileno, lenAtt)
                ' As with the block name, lenAtt is an upper bound, so the array holds lenAtt + 1
                ' bytes. lenAtt is reused for the value length.
                Dim nameBytes(CountInFile(Fileno, lenAtt)) As Byte
                FileGet(Fileno, nameBytes)
                attr.Name = System.Text.ASCIIEncoding.UTF8.GetString(nameBytes).Trim
                FileGet(Fileno, lenAtt)
                Dim valueBytes(CountInFile(Fileno, lenAtt)) As Byte
                FileGet(Fileno, valueBytes)
                attr.DefaultValue = System.Text.ASCIIEncoding.UTF8.GetString(valueBytes).Trim
                FileGet(Fileno, attr.Type)
                basinsert.AddAttribute(attr)
                attr = Nothing
            Next
            kayitOkundu = True
            ' Labels are switched on only when at least one attribute was read. With a count of 0
            ' the loop body never runs.
            If AttributeCount > 0 Then basinsert.ShowLabel = True

            ' This runs after kayitOkundu is set, so a block key missing from BlockNames raises an
            ' error that is shown but not rethrown, and the caller goes on to the next record.
            If GlID = 0 Then DirectCast(BlockNames((-InsertIn.owner).ToString), Block).Objects.Add(basinsert.Handle)
            basinsert.regen()
            basinsert.BBoxupdate()
            basinsert = Nothing
            InsertIn = Nothing
        Catch ex As Exception
            MsgBox(Language.Items.cError & ex.Message)
            If Not kayitOkundu Then Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads the second insert layout: the same name-length prefix and structure read as the oldest
    ''' layout, but no attributes are read after it.
    ''' </summary>
    Sub open_entities_insert2(ByVal Fileno As Integer)
        Dim kayitOkundu As Boolean = False
        Try
            Dim NewColor = New AciColor(256)
            Dim GlID = Class1.GetGlID

            Dim InsertIn As New Ver1Insert2
            Dim lon As Integer
            'type with variable array length
            'fileget variable type with string array
            '-------------------
            FileGet(Fileno, lon)
            ReDim InsertIn.BlockName(CountInFile(Fileno, lon))
            FileGet(Fileno, InsertIn)
            ' The structure is the last thing read, so the flag is set at once. Errors after this
            ' point are shown and swallowed; errors before it are shown and rethrown.
            kayitOkundu = True
            If InsertIn.Color.T = True Then
                NewColor = New AciColor(InsertIn.Color.R, InsertIn.Color.G, InsertIn.Color.B)
            Else
                NewColor = New AciColor(InsertIn.Color.i)
            End If
            Dim Newlayer As Layers = Nothing
            If Layerler.Contains(InsertIn.Layer.ToString) Then
                Newlayer = Layerler(InsertIn.Layer.ToString)
            Else
                Newlayer = Layerler(1)
            End If

            Dim newLinetype As CizgiTipi = Nothing
            If CizgiTipleri.Contains(InsertIn.LineType.ToString) Then
                newLinetype = CizgiTipleri(InsertIn.LineType.ToString)
            Else
                newLinetype = CizgiTipleri(1)
            End If
            If InsertIn.owner < 0 Then GlID = 0

            Dim BlockToInsert = System.Text.ASCIIEncoding.UTF8.GetString(InsertIn.BlockName).Trim

            Dim basinsert As New BlockInsert(InsertIn.Origin, InsertIn.Scale, InsertIn.Angle, BlockToInsert, GlID, Newlayer, NewColor, newLinetype, InsertIn.LineWeight)
            basinsert.TypeAlt = InsertIn.TypeAlt
            basinsert._LineTypeScale = InsertIn.LineTypeScale
            basinsert.kalinlik = InsertIn.kalinlik

            ' Here the block gets the handle before regen and BBoxupdate run, while the circle
            ' readers add it afterwards.
            If GlID = 0 Then DirectCast(BlockNames((-InsertIn.owner).ToString), Block).Objects.Add(basinsert.Handle)
            basinsert.regen()
            basinsert.BBoxupdate()
            FlowEntity = basinsert 'to use in flow
            basinsert = Nothing
            InsertIn = Nothing
        Catch ex As Exception
            MsgBox(Language.Items.cError & ex.Message)
            If Not kayitOkundu Then Throw
        End Try
    End Sub

    ''' <summary>
    ''' Newest insert layout. It is read like open_entities_insert2 and also takes GroupNo from
    ''' Ver1Insert4.
    ''' </summary>
    Sub open_entities_insert_yeni(ByVal Fileno As Integer)
        Dim kayitOkundu As Boolean = False
        Try
            Dim NewColor = New AciColor(256)
            Dim GlID = Class1.GetGlID

            Dim InsertIn As New Ver1Insert4
            Dim lon As Integer
            'type with variable array length
            'fileget variable type with string array
            '-------------------
            FileGet(Fileno, lon)
            ReDim InsertIn.BlockName(CountInFile(Fileno, lon))
            FileGet(Fileno, InsertIn)
            kayitOkundu = True
            If InsertIn.Color.T = True Then
                NewColor = New AciColor(InsertIn.Color.R, InsertIn.Color.G, InsertIn.Color.B)
            Else
                NewColor = New AciColor(InsertIn.Color.i)
            End If
            Dim Newlayer As Layers = Nothing
            If Layerler.Contains(InsertIn.Layer.ToString) Then
                Newlayer = Layerler(InsertIn.Layer.ToString)
            Else
                Newlayer = Layerler(1)
            End If

            Dim newLinetype As CizgiTipi = Nothing
            If CizgiTipleri.Contains(InsertIn.LineType.ToString) Then
                newLinetype = CizgiTipleri(InsertIn.LineType.ToString)
            Else
                newLinetype = CizgiTipleri(1)
            End If
            If InsertIn.owner < 0 Then GlID = 0

            Dim BlockToInsert = System.Text.ASCIIEncoding.UTF8.GetString(InsertIn.BlockName).Trim

            Dim basinsert As New BlockInsert(InsertIn.Origin, InsertIn.Scale, InsertIn.Angle, BlockToInsert, GlID, Newlayer, NewColor, newLinetype, InsertIn.LineWeight)
            basinsert.TypeAlt = InsertIn.TypeAlt
            basinsert._LineTypeScale = InsertIn.LineTypeScale
            basinsert.kalinlik = InsertIn.kalinlik
            ' Only this insert layout carries GroupNo; the older insert readers leave it at
            ' whatever BlockInsert sets by default.
            basinsert.GroupNo = InsertIn.GroupNo

            If GlID = 0 Then DirectCast(BlockNames((-InsertIn.owner).ToString), Block).Objects.Add(basinsert.Handle)
            basinsert.regen()
            basinsert.BBoxupdate()
            FlowEntity = basinsert 'to use in flow
            basinsert = Nothing
            InsertIn = Nothing
        Catch ex As Exception
            MsgBox(Language.Items.cError & ex.Message)
            If Not kayitOkundu Then Throw
        End Try
    End Sub


    ''' <summary>
    ''' Reads a fixed-size circle record with no length-prefixed parts, so CountInFile is not used.
    ''' There is no Try here, so any error goes straight to the caller without a message box.
    ''' </summary>
    Sub open_entities_circle(ByVal Fileno As Integer)
        Dim NewColor = New AciColor(256)
        Dim GlID = Class1.GetGlID

        Dim CircleIn As New Ver1Circle

        ' Only the fixed structure is read; nothing follows it in this layout.
        FileGet(Fileno, CircleIn)
        If CircleIn.Color.T = True Then
            NewColor = New AciColor(CircleIn.Color.R, CircleIn.Color.G, CircleIn.Color.B)
        Else
            NewColor = New AciColor(CircleIn.Color.i)
        End If
        Dim Newlayer As Layers = Nothing
        If Layerler.Contains(CircleIn.Layer.ToString) Then
            Newlayer = Layerler(CircleIn.Layer.ToString)
        Else
            Newlayer = Layerler(1)
        End If

        Dim newLinetype As CizgiTipi = Nothing
        If CizgiTipleri.Contains(CircleIn.LineType.ToString) Then
            newLinetype = CizgiTipleri(CircleIn.LineType.ToString)
        Else
            newLinetype = CizgiTipleri(1)
        End If
        If CircleIn.owner < 0 Then GlID = 0
        Dim newcircle As New Circle(4, GlID, CircleIn.Center, CircleIn.Radius, Newlayer, NewColor, newLinetype, CircleIn.LineWeight)
        newcircle.TypeAlt = CircleIn.TypeAlt
        newcircle._LineTypeScale = CircleIn.LineTypeScale
        newcircle.kalinlik = CircleIn.kalinlik
        newcircle._Filled = CircleIn.Filled
        ' The fill color follows the same rule as the stroke color: true color when T is set,
        ' otherwise the index i.
        If CircleIn.Fillcolor.T = True Then
            newcircle._Fillcolor = New AciColor(CircleIn.Fillcolor.R, CircleIn.Fillcolor.G, CircleIn.Fillcolor.B)
        Else
            newcircle._Fillcolor = New AciColor(CircleIn.Fillcolor.i)
        End If
        newcircle._Border = CircleIn.Border

        newcircle.regen()
        newcircle.BBoxupdate()

        ' The circle is regenerated and its box updated first, and only then is its handle added
        ' to the owning block.
        If GlID = 0 Then DirectCast(BlockNames((-CircleIn.owner).ToString), Block).Objects.Add(newcircle.Handle)
        newcircle = Nothing
        CircleIn = Nothing
    End Sub
    ''' <summary>
    ''' Second circle layout, read like the first but with an alpha value copied onto the circle.
    ''' </summary>
    Sub open_entities_circle2(ByVal Fileno As Integer)
        Dim NewColor = New AciColor(256)
        Dim GlID = Class1.GetGlID

        Dim CircleIn As New Ver1Circle2

        FileGet(Fileno, CircleIn)
        If CircleIn.Color.T = True Then
            NewColor = New AciColor(CircleIn.Color.R, CircleIn.Color.G, CircleIn.Color.B)
        Else
            NewColor = New AciColor(CircleIn.Color.i)
        End If
        Dim Newlayer As Layers = Nothing
        If Layerler.Contains(CircleIn.Layer.ToString) Then
            Newlayer = Layerler(CircleIn.Layer.ToString)
        Else
            Newlayer = Layerler(1)
        End If

        Dim newLinetype As CizgiTipi = Nothing
        If CizgiTipleri.Contains(CircleIn.LineType.ToString) Then
            newLinetype = CizgiTipleri(CircleIn.LineType.ToString)
        Else
            newLinetype = CizgiTipleri(1)
        End If
        If CircleIn.owner < 0 Then GlID = 0
        Dim newcircle As New Circle(4, GlID, CircleIn.Center, CircleIn.Radius, Newlayer, NewColor, newLinetype, CircleIn.LineWeight)
        newcircle.TypeAlt = CircleIn.TypeAlt
        newcircle._LineTypeScale = CircleIn.LineTypeScale
        newcircle.kalinlik = CircleIn.kalinlik
        newcircle._Filled = CircleIn.Filled
        If CircleIn.Fillcolor.T = True Then
            newcircle._Fillcolor = New AciColor(CircleIn.Fillcolor.R, CircleIn.Fillcolor.G, CircleIn.Fillcolor.B)
        Else
            newcircle._Fillcolor = New AciColor(CircleIn.Fillcolor.i)
        End If
        newcircle._Border = CircleIn.Border
        ' The only field that differs from open_entities_circle.
        newcircle._alpha = CircleIn.alpha

        newcircle.regen()
        newcircle.BBoxupdate()

        If GlID = 0 Then DirectCast(BlockNames((-CircleIn.owner).ToString), Block).Objects.Add(newcircle.Handle)
        newcircle = Nothing
        CircleIn = Nothing
    End Sub

    ''' <summary>
    ''' Newest circle layout, adding GroupNo on top of the alpha from the second layout.
    ''' </summary>
    Sub open_entities_circle_yeni(ByVal Fileno As Integer)
        Dim NewColor = New AciColor(256)
        Dim GlID = Class1.GetGlID

        Dim CircleIn As New Ver1Circle3

        FileGet(Fileno, CircleIn)
        If CircleIn.Color.T = True Then
            NewColor = New AciColor(CircleIn.Color.R, CircleIn.Color.G, CircleIn.Color.B)
        Else
            NewColor = New AciColor(CircleIn.Color.i)
        End If
        Dim Newlayer As Layers = Nothing
        If Layerler.Contains(CircleIn.Layer.ToString) Then
            Newlayer = Layerler(CircleIn.Layer.ToString)
        Else
            Newlayer = Layerler(1)
        End If

        Dim newLinetype As CizgiTipi = Nothing
        If CizgiTipleri.Contains(CircleIn.LineType.ToString) Then
            newLinetype = CizgiTipleri(CircleIn.LineType.ToString)
        Else
            newLinetype = CizgiTipleri(1)
        End If
        If CircleIn.owner < 0 Then GlID = 0
        Dim newcircle As New Circle(4, GlID, CircleIn.Center, CircleIn.Radius, Newlayer, NewColor, newLinetype, CircleIn.LineWeight)
        newcircle.TypeAlt = CircleIn.TypeAlt
        newcircle._LineTypeScale = CircleIn.LineTypeScale
        newcircle.kalinlik = CircleIn.kalinlik
        newcircle._Filled = CircleIn.Filled
        If CircleIn.Fillcolor.T = True Then
            newcircle._Fillcolor = New AciColor(CircleIn.Fillcolor.R, CircleIn.Fillcolor.G, CircleIn.Fillcolor.B)
        Else
            newcircle._Fillcolor = New AciColor(CircleIn.Fillcolor.i)
        End If
        newcircle._Border = CircleIn.Border
        newcircle._alpha = CircleIn.alpha
        newcircle.GroupNo = CircleIn.GroupNo

        newcircle.regen()
        newcircle.BBoxupdate()

        If GlID = 0 Then DirectCast(BlockNames((-CircleIn.owner).ToString), Block).Objects.Add(newcircle.Handle)
        newcircle = Nothing
        CircleIn = Nothing
    End Sub

    ''' <summary>
    ''' Reads an image record: a point count, the fixed structure with its points and texture
    ''' coordinates, then a contour count followed by each contour with its own point count.
    ''' </summary>
    Sub open_entities_image(ByVal Fileno As Integer)
        Dim NewColor = New AciColor(256)
        Dim GlID = Class1.GetGlID


        Dim imageIn As New Ver1Images

        Dim ContourCount As Integer

        FileGet(Fileno, ContourCount)
        ' Points is sized from the checked count, and TextCoordinate gets the same upper bound, so
        ' both hold ContourCount + 1 entries (3 gives 4). Both must be sized before the structure
        ' read.
        ReDim imageIn.Points(CountInFile(Fileno, ContourCount))
        ReDim imageIn.TextCoordinate(ContourCount)

        FileGet(Fileno, imageIn)

        If imageIn.Color.T = True Then
            NewColor = New AciColor(imageIn.Color.R, imageIn.Color.G, imageIn.Color.B)
        Else
            NewColor = New AciColor(imageIn.Color.i)
        End If
        Dim Newlayer As Layers = Nothing
        If Layerler.Contains(imageIn.Layer.ToString) Then
            Newlayer = Layerler(imageIn.Layer.ToString)
        Else
            Newlayer = Layerler(1)
        End If

        Dim newLinetype As CizgiTipi = Nothing
        If CizgiTipleri.Contains(imageIn.LineType.ToString) Then
            newLinetype = CizgiTipleri(imageIn.LineType.ToString)
        Else
            newLinetype = CizgiTipleri(1)
        End If

        ' The default image source is the application folder. It is replaced by DataBA() of the
        ' matching ImageNames entry when the name is found.
        Dim newimage As String = My.Application.Info.DirectoryPath
        ' In this oldest layout, ImageName is used as the key directly; the later readers first
        ' decode it from bytes.
        If ImageNames.Contains(imageIn.ImageName) Then
            newimage = ImageNames(imageIn.ImageName.ToString).DataBA()
        End If
        If imageIn.owner < 0 Then GlID = 0

        ' Outline points and texture coordinates come from the main structure; holes or extra
        ' outlines are added below as contours.
        Dim NewImageX As New Images(GlID, imageIn.origin, imageIn.Points, imageIn.TextCoordinate, Newlayer, 1, newimage, NewColor, newLinetype, imageIn.LineWeight)
        NewImageX._LineTypeScale = imageIn.LineTypeScale
        NewImageX.kalinlik = imageIn.kalinlik
        NewImageX._border = imageIn.Border
        NewImageX._Rotation = imageIn.Rotation
        NewImageX._ImageScaleX = imageIn.ImageScaleX
        NewImageX._ImageScaley = imageIn.ImageScaley

        'contours
        Dim ContourCount2 As Integer
        ' ContourCount2 is the number of contours that follow. ContourCount is reused inside the
        ' loop for each contour's own point count.
        FileGet(Fileno, ContourCount2)

        Dim ctrIn As New Ver1ContourStruc
        For j = 1 To CountInFile(Fileno, ContourCount2)


            FileGet(Fileno, ContourCount)
            ' Each contour repeats the pattern: its count, then arrays sized to count + 1, then
            ' the structure read. With ContourCount2 = 0 the loop does not run.
            ReDim ctrIn.Points(CountInFile(Fileno, ContourCount))
            ReDim ctrIn.TextCoordinate(ContourCount)

            FileGet(Fileno, ctrIn)
            Dim prec(ContourCount) As Vector
            ' Only X, Y and Z of each point's Location are copied into the Vector array passed to
            ' addContour.
            For k = 0 To ContourCount
                prec(k) = New Vector(ctrIn.Points(k).Location.X, ctrIn.Points(k).Location.Y, ctrIn.Points(k).Location.Z)
            Next

            NewImageX.addContour(prec)
            ' This relies on addContour appending the new contour at the end of Contours, so the
            ' last item receives this contour's texture coordinates.
            NewImageX.Contours(NewImageX.Contours.Count - 1).TextCoordinate = ctrIn.TextCoordinate
            ctrIn = Nothing
        Next

        ' Triangulation is rebuilt once, after all contours are added and before regen and
        ' BBoxupdate.
        NewImageX.RegenTriangulate()
        NewImageX.regen()
        NewImageX.BBoxupdate()


        If GlID = 0 Then DirectCast(BlockNames((-imageIn.owner).ToString), Block).Objects.Add(NewImageX.Handle)
        NewImageX = Nothing
        imageIn = Nothing
    End Sub

    ''' <summary>
    ''' Second image layout. ImageName is a byte array that is decoded as UTF-8 and trimmed before
    ''' the ImageNames lookup.
    ''' </summary>
    Sub open_entities_image2(ByVal Fileno As Integer)
        Dim NewColor = New AciColor(256)
        Dim GlID = Class1.GetGlID


        Dim imageIn As New Ver1Images2

        Dim ContourCount As Integer

        FileGet(Fileno, ContourCount)
        ReDim imageIn.Points(CountInFile(Fileno, ContourCount))
        ReDim imageIn.TextCoordinate(ContourCount)

        FileGet(Fileno, imageIn)

        If imageIn.Color.T = True Then
            NewColor = New AciColor(imageIn.Color.R, imageIn.Color.G, imageIn.Color.B)
        Else
            NewColor = New AciColor(imageIn.Color.i)
        End If
        Dim Newlayer As Layers = Nothing
        If Layerler.Contains(imageIn.Layer.ToString) Then
            Newlayer = Layerler(imageIn.Layer.ToString)
        Else
            Newlayer = Layerler(1)
        End If

        Dim newLinetype As CizgiTipi = Nothing
        If CizgiTipleri.Contains(imageIn.LineType.ToString) Then
            newLinetype = CizgiTipleri(imageIn.LineType.ToString)
        Else
            newLinetype = CizgiTipleri(1)
        End If

        Dim newimage As String = (System.Text.ASCIIEncoding.UTF8.GetString(imageIn.ImageName)).Trim
        ' If the decoded name is not in ImageNames, the name itself becomes the image source,
        ' unlike the oldest layout, which falls back to the application folder.
        If ImageNames.Contains(newimage) Then
            newimage = ImageNames(newimage).DataBA()
        End If
        If imageIn.owner < 0 Then GlID = 0

        Dim NewImageX As New Images(GlID, imageIn.origin, imageIn.Points, imageIn.TextCoordinate, Newlayer, 1, newimage, NewColor, newLinetype, imageIn.LineWeight)
        NewImageX._LineTypeScale = imageIn.LineTypeScale
        NewImageX.kalinlik = imageIn.kalinlik
        NewImageX._border = imageIn.Border
        NewImageX._Rotation = imageIn.Rotation
        NewImageX._ImageScaleX = imageIn.ImageScaleX
        NewImageX._ImageScaley = imageIn.ImageScaley

        'contours
        Dim ContourCount2 As Integer
        FileGet(Fileno, ContourCount2)

        Dim ctrIn As New Ver1ContourStruc
        ' Contours are read exactly as in open_entities_image: a count for each contour, sized
        ' arrays, then the structure.
        For j = 1 To CountInFile(Fileno, ContourCount2)


            FileGet(Fileno, ContourCount)
            ReDim ctrIn.Points(CountInFile(Fileno, ContourCount))
            ReDim ctrIn.TextCoordinate(ContourCount)

            FileGet(Fileno, ctrIn)
            Dim prec(ContourCount) As Vector
            For k = 0 To ContourCount
                prec(k) = New Vector(ctrIn.Points(k).Location.X, ctrIn.Points(k).Location.Y, ctrIn.Points(k).Location.Z)
            Next
            NewImageX.addContour(prec)
            ' The new contour is taken to be the last item of Contours.
            NewImageX.Contours(NewImageX.Contours.Count - 1).TextCoordinate = ctrIn.TextCoordinate
            ctrIn = Nothing
        Next
        NewImageX.RegenTriangulate()
        NewImageX.regen()
        NewImageX.BBoxupdate()

        If GlID = 0 Then DirectCast(BlockNames((-imageIn.owner).ToString), Block).Objects.Add(NewImageX.Handle)
        NewImageX = Nothing
        imageIn = Nothing
    End Sub

    ''' <summary>
    ''' Newest image layout, read as in open_entities_image2 and also taking GroupNo from
    ''' Ver1Images4.
    ''' </summary>
    Sub open_entities_image_yeni(ByVal Fileno As Integer)
        Dim NewColor = New AciColor(256)
        Dim GlID = Class1.GetGlID


        Dim imageIn As New Ver1Images4

        Dim ContourCount As Integer

        FileGet(Fileno, ContourCount)
        ReDim imageIn.Points(CountInFile(Fileno, ContourCount))
        ReDim imageIn.TextCoordinate(ContourCount)

        FileGet(Fileno, imageIn)

        If imageIn.Color.T = True Then
            NewColor = New AciColor(imageIn.Color.R, imageIn.Color.G, imageIn.Color.B)
        Else
            NewColor = New AciColor(imageIn.Color.i)
        End If
        Dim Newlayer As Layers = Nothing
        If Layerler.Contains(imageIn.Layer.ToString) Then
            Newlayer = Layerler(imageIn.Layer.ToString)
        Else
            Newlayer = Layerler(1)
        End If

        Dim newLinetype As CizgiTipi = Nothing
        If CizgiTipleri.Contains(imageIn.LineType.ToString) Then
            newLinetype = CizgiTipleri(imageIn.LineType.ToString)
        Else
            newLinetype = CizgiTipleri(1)
        End If

        Dim newimage As String = (System.Text.ASCIIEncoding.UTF8.GetString(imageIn.ImageName)).Trim
        If ImageNames.Contains(newimage) Then
            newimage = ImageNames(newimage).DataBA()
        End If
        If imageIn.owner < 0 Then GlID = 0

        Dim NewImageX As New Images(GlID, imageIn.origin, imageIn.Points, imageIn.TextCoordinate, Newlayer,
                                   1, newimage, NewColor, newLinetype, imageIn.LineWeight)
        NewImageX._LineTypeScale = imageIn.LineTypeScale
        NewImageX.kalinlik = imageIn.kalinlik
        NewImageX._border = imageIn.Border
        NewImageX._Rotation = imageIn.Rotation
        NewImageX._ImageScaleX = imageIn.ImageScaleX
        NewImageX._ImageScaley = imageIn.ImageScaley
        ' Only this image layout carries GroupNo.
        NewImageX.GroupNo = imageIn.GroupNo

        'contours
        Dim ContourCount2 As Integer
        FileGet(Fileno, ContourCount2)

        Dim ctrIn As New Ver1ContourStruc
        ' The same contour tail as in the older image layouts.
        For j = 1 To CountInFile(Fileno, ContourCount2)


            FileGet(Fileno, ContourCount)
            ReDim ctrIn.Points(CountInFile(Fileno, ContourCount))
            ReDim ctrIn.TextCoordinate(ContourCount)

            FileGet(Fileno, ctrIn)
            Dim prec(ContourCount) As Vector
            For k = 0 To ContourCount
                prec(k) = New Vector(ctrIn.Points(k).Location.X, ctrIn.Points(k).Location.Y, ctrIn.Points(k).Location.Z)
            Next
            NewImageX.addContour(prec)
            NewImageX.Contours(NewImageX.Contours.Count - 1).TextCoordinate = ctrIn.TextCoordinate
            ctrIn = Nothing
        Next
        ' All three steps run after the contour loop, in the same order as in the other image
        ' readers.
        NewImageX.RegenTriangulate()
        NewImageX.regen()
        NewImageX.BBoxupdate()


        If GlID = 0 Then DirectCast(BlockNames((-imageIn.owner).ToString), Block).Objects.Add(NewImageX.Handle)
        NewImageX = Nothing
        imageIn = Nothing
    End Sub

    ''' <summary>
    ''' Rejects a count read from the file when it exceeds the bytes left (LOF minus Loc), throwing
    ''' InvalidDataException before any array is sized from it. The comparison is in bytes, whatever
    ''' the element size of the array being sized. With 100 bytes left, a count of 150 throws and a
    ''' count of 40 is returned unchanged.
    ''' </summary>
    Private Function CountInFile(ByVal Fileno As Integer, ByVal count As Integer) As Integer
        If count > LOF(Fileno) - Loc(Fileno) Then
            Throw New System.IO.InvalidDataException()
        End If
        Return count
    End Function


End Class
