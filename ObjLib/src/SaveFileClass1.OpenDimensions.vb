' Rebuilds dimension entities from records read with FileGet, one record per call, and three
' readers handle three record layouts: Ver1Dimenion with no text, Ver1Dimenion3 preceded by an
' Integer array bound for UTF-8 user text, and Ver1Dimenion4, which also carries a group number.
' Each reader turns the stored color, layer, linetype and style into objects from the class-level
' collections layerlist, linetypes and dimensionStyles, falling back to a default when the stored
' key is absent. It then picks the concrete dimension class from dimensionType, copies the stored
' points onto it, calls regen and then BBoxupdate, and files the handle in Blocks when the record
' belongs to a block. The caller must have the file positioned at the start of a record and must
' choose the reader that matches the layout written there.
Imports Tao.OpenGl
Imports ObjLib.ObjectsManagement
Imports ObjLib.ShapeFile_Header_Class
Imports ObjLib.ShapeFile_Records
Imports OpenTK
Imports OpenTK.Input
Imports DotNetCoords

Partial Public Class SaveFileClass1
    Dim multileaderStyles As Collection
#Region "Dımention"
    ''' <summary>
    ''' Reads one record in the oldest layout, which has no user text, so the next FileGet starts
    ''' directly on the structure. Bl starts as GetGlID and is replaced by 0 only for records whose
    ''' owner is negative, and that value is passed to the entity constructor.
    ''' </summary>
    Sub open_entities_dimention(ByVal Fileno As Integer)
        Dim entcolor As New AciColor(256), Bl As Integer = GetGlID
        Dim dim1 As New Ver1Dimenion

        ' FileGet fills every field of the structure in declared order from the current position,
        ' so the structure's layout must match the bytes the writer put there or every later field
        ' is misread.
        FileGet(Fileno, dim1)
        ' Uses the RGB triple when the T flag is set and the indexed value i otherwise. This
        ' layout has no separate branch for a negative index, unlike the newer readers.
        If dim1.Color.T Then : entcolor = New AciColor(dim1.Color.R, dim1.Color.G, dim1.Color.B) : Else : entcolor = New AciColor(dim1.Color.i) : End If
        Dim entlayer As Layers = Nothing

        ' Layers are looked up by the string form of the stored layer value. When that key is
        ' missing, for example a stored layer 7 with no "7" key, the item at index 1 is used, so
        ' layerlist must hold at least one layer before any dimension is read.
        If layerlist.Contains(dim1.Layer.ToString) Then
            entlayer = layerlist(dim1.Layer.ToString)
        Else
            entlayer = layerlist(1)
        End If
        Dim entlinetype As CizgiTipi = Nothing
        ' Same lookup-or-fallback rule as the layer, applied to linetypes by the stored LineType
        ' key with index 1 as the default.
        If linetypes.Contains(dim1.LineType.ToString) Then
            entlinetype = linetypes(dim1.LineType.ToString)
        Else
            entlinetype = linetypes(1)
        End If
        ' A negative owner marks a dimension that belongs to a block: Bl becomes 0 and the block
        ' key is the negated owner, so owner -3 later looks up Blocks("3"). Zero or positive
        ' owners keep the GetGlID value and are not added to any block.
        If dim1.owner < 0 Then : Bl = 0 : End If
        ' The new DimensionStyle is always replaced by one of the two branches. A stored style key
        ' that is not in dimensionStyles falls back to the active document's active dimension
        ' style.
        Dim tempDimStyle As New DimensionStyle
        If dimensionStyles.Contains(dim1.style.ToString) Then
            tempDimStyle = dimensionStyles(dim1.style.ToString)
        Else
            tempDimStyle = ActiveDoc1.Get_dimensionstyles.Item(ActiveDoc1.Get_activeDimstyle)
        End If
        ' Only the five listed types build an entity. Any other dimensionType value still consumes
        ' the record but creates nothing and registers nothing.
        Select Case dim1.dimensionType
            Case DimensionType.Linear
                ' The constructor receives the reference points, but definitionPoint,
                ' attachmentPoint and the style are set only afterwards, so every copy must stay
                ' above regen for it to take effect there.
                Dim tmpdim As New DimentionLinear(dim1.firstreferencepoint, dim1.secondreferencepoint, dim1.dimensionType, dim1.midTextPoint, dim1.Rotation, Bl, entlayer, entcolor, entlinetype, dim1.LineWeight)
                tmpdim.definitionPoint = dim1.definitionPoint
                tmpdim.firstreferencepoint = dim1.firstreferencepoint
                tmpdim.secondreferencepoint = dim1.secondreferencepoint

                tmpdim.midTextPoint = dim1.midTextPoint
                tmpdim.dimensionType = dim1.dimensionType
                tmpdim.attachmentPoint = dim1.attachmentPoint
                tmpdim.MyDimStyle = tempDimStyle
                ' regen runs after all stored values and MyDimStyle are assigned, and BBoxupdate
                ' follows it. Keep any new property assignment above this pair.
                tmpdim.regen()

                tmpdim.BBoxupdate()
                If Bl = 0 Then
                    ' The block must already exist under the key built from the negated owner and
                    ' must be a Block. Otherwise the lookup or the DirectCast throws, so blocks
                    ' have to be loaded before the dimensions they own.
                    DirectCast(Blocks((-dim1.owner).ToString), Block).Objects.Add(tmpdim.Handle)
                End If
                ' Clearing tmpdim only drops this local reference. The entity itself was handed
                ' its layer, color and Bl through the constructor.
                tmpdim = Nothing
            Case DimensionType.Aligned

                ' Aligned follows the same path as Linear and likewise copies no extension line
                ' start or end points.
                Dim tmpdim As New DimentionAligned(dim1.firstreferencepoint, dim1.secondreferencepoint, dim1.dimensionType, dim1.midTextPoint, dim1.Rotation, Bl, entlayer, entcolor, entlinetype, dim1.LineWeight)
                tmpdim.definitionPoint = dim1.definitionPoint
                tmpdim.firstreferencepoint = dim1.firstreferencepoint
                tmpdim.secondreferencepoint = dim1.secondreferencepoint

                tmpdim.midTextPoint = dim1.midTextPoint
                tmpdim.dimensionType = dim1.dimensionType
                tmpdim.attachmentPoint = dim1.attachmentPoint
                tmpdim.MyDimStyle = tempDimStyle
                tmpdim.regen()

                tmpdim.BBoxupdate()
                If Bl = 0 Then
                    DirectCast(Blocks((-dim1.owner).ToString), Block).Objects.Add(tmpdim.Handle)
                End If
                tmpdim = Nothing


            Case DimensionType.Radius

                ' Radius, Diameter and Angular records also carry the start and end points of two
                ' lines, and those four points are copied here in addition to the common set.
                Dim tmpdim As New DimentionRadius(dim1.firstreferencepoint, dim1.secondreferencepoint, dim1.dimensionType, dim1.midTextPoint, dim1.Rotation, Bl, entlayer, entcolor, entlinetype, dim1.LineWeight)
                tmpdim.definitionPoint = dim1.definitionPoint
                tmpdim.FirstLineStrtPt = dim1.FirstLineStrtPt
                tmpdim.FirstLineEndPt = dim1.FirstLineEndPt
                tmpdim.SecondLineStrtPt = dim1.SecondLineStrtPt
                tmpdim.SecondLineEndPt = dim1.SecondLineEndPt
                tmpdim.firstreferencepoint = dim1.firstreferencepoint
                tmpdim.secondreferencepoint = dim1.secondreferencepoint

                tmpdim.midTextPoint = dim1.midTextPoint
                tmpdim.dimensionType = dim1.dimensionType
                tmpdim.attachmentPoint = dim1.attachmentPoint
                tmpdim.MyDimStyle = tempDimStyle
                tmpdim.regen()

                tmpdim.BBoxupdate()
                If Bl = 0 Then
                    DirectCast(Blocks((-dim1.owner).ToString), Block).Objects.Add(tmpdim.Handle)
                End If
                tmpdim = Nothing
            Case DimensionType.Diameter


                ' The Diameter branch copies exactly the same fields as Radius and differs only in
                ' the class constructed.
                Dim tmpdim As New DimentionDiameter(dim1.firstreferencepoint, dim1.secondreferencepoint, dim1.dimensionType, dim1.midTextPoint, dim1.Rotation, Bl, entlayer, entcolor, entlinetype, dim1.LineWeight)
                tmpdim.definitionPoint = dim1.definitionPoint
                tmpdim.FirstLineStrtPt = dim1.FirstLineStrtPt
                tmpdim.FirstLineEndPt = dim1.FirstLineEndPt
                tmpdim.SecondLineStrtPt = dim1.SecondLineStrtPt
                tmpdim.SecondLineEndPt = dim1.SecondLineEndPt
                tmpdim.firstreferencepoint = dim1.firstreferencepoint
                tmpdim.secondreferencepoint = dim1.secondreferencepoint

                tmpdim.midTextPoint = dim1.midTextPoint
                tmpdim.dimensionType = dim1.dimensionType
                tmpdim.attachmentPoint = dim1.attachmentPoint
                tmpdim.MyDimStyle = tempDimStyle
                tmpdim.regen()

                tmpdim.BBoxupdate()
                If Bl = 0 Then
                    DirectCast(Blocks((-dim1.owner).ToString), Block).Objects.Add(tmpdim.Handle)
                End If
                tmpdim = Nothing


            Case DimensionType.Angular


                ' The Angular branch copies the same two line segments plus the reference points
                ' before regen.
                Dim tmpdim As New DimentionAngular(dim1.firstreferencepoint, dim1.secondreferencepoint, dim1.dimensionType, dim1.midTextPoint, dim1.Rotation, Bl, entlayer, entcolor, entlinetype, dim1.LineWeight)
                tmpdim.definitionPoint = dim1.definitionPoint
                tmpdim.FirstLineStrtPt = dim1.FirstLineStrtPt
                tmpdim.FirstLineEndPt = dim1.FirstLineEndPt
                tmpdim.SecondLineStrtPt = dim1.SecondLineStrtPt
                tmpdim.SecondLineEndPt = dim1.SecondLineEndPt
                tmpdim.firstreferencepoint = dim1.firstreferencepoint
                tmpdim.secondreferencepoint = dim1.secondreferencepoint

                tmpdim.midTextPoint = dim1.midTextPoint
                tmpdim.dimensionType = dim1.dimensionType
                tmpdim.attachmentPoint = dim1.attachmentPoint
                tmpdim.MyDimStyle = tempDimStyle
                tmpdim.regen()

                tmpdim.BBoxupdate()
                If Bl = 0 Then
                    DirectCast(Blocks((-dim1.owner).ToString), Block).Objects.Add(tmpdim.Handle)

                End If
                tmpdim = Nothing

        End Select
        ' Clears the local record only. Nothing is returned, and the results are whatever the
        ' entity constructors and the Blocks registration produced.
        dim1 = Nothing
    End Sub
    ''' <summary>
    ''' Reads the text-carrying layout: an Integer array bound comes first, then a Ver1Dimenion3
    ''' whose Usertext array must be sized from that bound before the structure is read. The rest of
    ''' the path matches the first reader, with the decoded text added to each entity.
    ''' </summary>
    Sub open_entities_dimention2(ByVal Fileno As Integer)
        Dim entcolor As New AciColor(256), Bl As Integer = GetGlID
        Dim dim1 As New Ver1Dimenion3
        Dim userTextBound As Integer
        Try
            ' If this read fails, the message is shown and the exception is passed on, so no
            ' record is read.
            FileGet(Fileno, userTextBound)
        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try
        ' userTextBound is an upper array bound, not a count, so -1 is the smallest valid value and means
        ' no text. A value that is not smaller than the file length cannot fit in the file, so it
        ' is rejected before any allocation.
        If userTextBound < -1 OrElse CLng(userTextBound) >= LOF(Fileno) Then
            Throw New System.IO.InvalidDataException("Invalid dimension user text length.")
        End If
        ' ReDim to the bound gives bound + 1 bytes, so a bound of 9 reads 10 text bytes and a
        ' bound of -1 gives an empty array and no text bytes.
        ReDim dim1.Usertext(userTextBound)
        ' This read consumes the rest of the record, including exactly as many text bytes as
        ' Usertext now holds.
        FileGet(Fileno, dim1)
        ' The bytes are decoded as UTF-8 and white space is trimmed from both ends. An empty array
        ' yields an empty string.
        Dim Usercomment As String = System.Text.Encoding.UTF8.GetString(dim1.Usertext).Trim
        ' Three-way color choice: RGB when T is set, the index when it is zero or more, and
        ' AciColor(256) when the index is negative, so i = -1 ends in the last branch.
        If dim1.Color.T Then : entcolor = New AciColor(dim1.Color.R, dim1.Color.G, dim1.Color.B)
        ElseIf dim1.Color.i > -1 Then : entcolor = New AciColor(dim1.Color.i)
        Else : entcolor = New AciColor(256)
        End If
        Dim entlayer As Layers = Nothing

        If layerlist.Contains(dim1.Layer.ToString) Then
            entlayer = layerlist(dim1.Layer.ToString)
        Else
            entlayer = layerlist(1)
        End If
        Dim entlinetype As CizgiTipi = Nothing
        If linetypes.Contains(dim1.LineType.ToString) Then
            entlinetype = linetypes(dim1.LineType.ToString)
        Else
            entlinetype = linetypes(1)
        End If
        ' Same owner rule as in the first reader: a negative owner sends the handle to the block
        ' keyed by its negation.
        If dim1.owner < 0 Then : Bl = 0 : End If
        Dim tempDimStyle As New DimensionStyle
        If dimensionStyles.Contains(dim1.style.ToString) Then
            tempDimStyle = dimensionStyles(dim1.style.ToString)
        Else
            tempDimStyle = ActiveDoc1.Get_dimensionstyles.Item(ActiveDoc1.Get_activeDimstyle)
        End If
        ' The branches repeat the first reader's copies and add userText. Any type outside the
        ' five cases consumes the record without creating an entity.
        Select Case dim1.dimensionType
            Case DimensionType.Linear
                Dim tmpdim As New DimentionLinear(dim1.firstreferencepoint, dim1.secondreferencepoint, dim1.dimensionType, dim1.midTextPoint, dim1.Rotation, Bl, entlayer, entcolor, entlinetype, dim1.LineWeight)
                tmpdim.definitionPoint = dim1.definitionPoint
                tmpdim.firstreferencepoint = dim1.firstreferencepoint
                tmpdim.secondreferencepoint = dim1.secondreferencepoint
                tmpdim.midTextPoint = dim1.midTextPoint
                tmpdim.dimensionType = dim1.dimensionType
                tmpdim.attachmentPoint = dim1.attachmentPoint
                ' userText is set before MyDimStyle and regen, so regen runs with the stored text
                ' already in place.
                tmpdim.userText = Usercomment
                tmpdim.MyDimStyle = tempDimStyle
                tmpdim.regen()
                tmpdim.BBoxupdate()
                If Bl = 0 Then
                    DirectCast(Blocks((-dim1.owner).ToString), Block).Objects.Add(tmpdim.Handle)
                End If
                tmpdim = Nothing
            Case DimensionType.Aligned

                Dim tmpdim As New DimentionAligned(dim1.firstreferencepoint, dim1.secondreferencepoint, dim1.dimensionType, dim1.midTextPoint, dim1.Rotation, Bl, entlayer, entcolor, entlinetype, dim1.LineWeight)
                tmpdim.definitionPoint = dim1.definitionPoint
                tmpdim.firstreferencepoint = dim1.firstreferencepoint
                tmpdim.secondreferencepoint = dim1.secondreferencepoint
                tmpdim.midTextPoint = dim1.midTextPoint
                tmpdim.dimensionType = dim1.dimensionType
                tmpdim.attachmentPoint = dim1.attachmentPoint
                tmpdim.userText = Usercomment
                tmpdim.MyDimStyle = tempDimStyle
                tmpdim.regen()
                tmpdim.BBoxupdate()
                If Bl = 0 Then
                    DirectCast(Blocks((-dim1.owner).ToString), Block).Objects.Add(tmpdim.Handle)
                End If
                tmpdim = Nothing
            Case DimensionType.Radius
                ' As in the first reader, Radius, Diameter and Angular also copy the two line
                ' segments' start and end points.
                Dim tmpdim As New DimentionRadius(dim1.firstreferencepoint, dim1.secondreferencepoint, dim1.dimensionType, dim1.midTextPoint, dim1.Rotation, Bl, entlayer, entcolor, entlinetype, dim1.LineWeight)
                tmpdim.definitionPoint = dim1.definitionPoint
                tmpdim.FirstLineStrtPt = dim1.FirstLineStrtPt
                tmpdim.FirstLineEndPt = dim1.FirstLineEndPt
                tmpdim.SecondLineStrtPt = dim1.SecondLineStrtPt
                tmpdim.SecondLineEndPt = dim1.SecondLineEndPt
                tmpdim.firstreferencepoint = dim1.firstreferencepoint
                tmpdim.secondreferencepoint = dim1.secondreferencepoint

                tmpdim.midTextPoint = dim1.midTextPoint
                tmpdim.dimensionType = dim1.dimensionType
                tmpdim.attachmentPoint = dim1.attachmentPoint
                tmpdim.userText = Usercomment
                tmpdim.MyDimStyle = tempDimStyle
                tmpdim.regen()
                tmpdim.BBoxupdate()
                If Bl = 0 Then
                    DirectCast(Blocks((-dim1.owner).ToString), Block).Objects.Add(tmpdim.Handle)
                End If
                tmpdim = Nothing
            Case DimensionType.Diameter
                Dim tmpdim As New DimentionDiameter(dim1.firstreferencepoint, dim1.secondreferencepoint, dim1.dimensionType, dim1.midTextPoint, dim1.Rotation, Bl, entlayer, entcolor, entlinetype, dim1.LineWeight)
                tmpdim.definitionPoint = dim1.definitionPoint
                tmpdim.FirstLineStrtPt = dim1.FirstLineStrtPt
                tmpdim.FirstLineEndPt = dim1.FirstLineEndPt
                tmpdim.SecondLineStrtPt = dim1.SecondLineStrtPt
                tmpdim.SecondLineEndPt = dim1.SecondLineEndPt
                tmpdim.firstreferencepoint = dim1.firstreferencepoint
                tmpdim.secondreferencepoint = dim1.secondreferencepoint

                tmpdim.midTextPoint = dim1.midTextPoint
                tmpdim.dimensionType = dim1.dimensionType
                tmpdim.attachmentPoint = dim1.attachmentPoint
                tmpdim.userText = Usercomment
                tmpdim.MyDimStyle = tempDimStyle
                tmpdim.regen()
                tmpdim.BBoxupdate()
                If Bl = 0 Then
                    DirectCast(Blocks((-dim1.owner).ToString), Block).Objects.Add(tmpdim.Handle)
                End If
                tmpdim = Nothing
            Case DimensionType.Angular
                Dim tmpdim As New DimentionAngular(dim1.firstreferencepoint, dim1.secondreferencepoint, dim1.dimensionType, dim1.midTextPoint, dim1.Rotation, Bl, entlayer, entcolor, entlinetype, dim1.LineWeight)
                tmpdim.definitionPoint = dim1.definitionPoint
                tmpdim.FirstLineStrtPt = dim1.FirstLineStrtPt
                tmpdim.FirstLineEndPt = dim1.FirstLineEndPt
                tmpdim.SecondLineStrtPt = dim1.SecondLineStrtPt
                tmpdim.SecondLineEndPt = dim1.SecondLineEndPt
                tmpdim.firstreferencepoint = dim1.firstreferencepoint
                tmpdim.secondreferencepoint = dim1.secondreferencepoint
                tmpdim.midTextPoint = dim1.midTextPoint
                tmpdim.dimensionType = dim1.dimensionType
                tmpdim.attachmentPoint = dim1.attachmentPoint
                tmpdim.userText = Usercomment
                tmpdim.MyDimStyle = tempDimStyle
                tmpdim.regen()
                tmpdim.BBoxupdate()
                If Bl = 0 Then
                    DirectCast(Blocks((-dim1.owner).ToString), Block).Objects.Add(tmpdim.Handle)
                End If
                tmpdim = Nothing
        End Select
        ' Only the local record is cleared, and the decoded text lives on in the userText of the
        ' built entity.
        dim1 = Nothing
    End Sub
    ''' <summary>
    ''' Reads the newest layout, Ver1Dimenion4. Its order is the same as the text-carrying reader's
    ''' (Integer bound, sized Usertext, structure), and it also copies GroupNo onto every entity it
    ''' builds.
    ''' </summary>
    Sub open_entities_dimention_yeni(ByVal Fileno As Integer)
        Dim entcolor As New AciColor(256), Bl As Integer = GetGlID
        Dim dim1 As New Ver1Dimenion4
        Dim userTextBound As Integer
        Try
            ' As in the second layout, a failed read is reported and the exception is passed on.
            FileGet(Fileno, userTextBound)
        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try
        ' Same bound rule as the text-carrying reader. With a file length of 500, a bound of 499
        ' passes, while 500 or -2 throws before any array is allocated.
        If userTextBound < -1 OrElse CLng(userTextBound) >= LOF(Fileno) Then
            Throw New System.IO.InvalidDataException("Invalid dimension user text length.")
        End If
        ' Sizing Usertext here fixes how many text bytes the following FileGet reads, userTextBound + 1 in
        ' all.
        ReDim dim1.Usertext(userTextBound)
        FileGet(Fileno, dim1)
        ' Decoded and trimmed exactly as in the text-carrying reader, so an empty Usertext gives
        ' an empty userText.
        Dim Usercomment As String = System.Text.Encoding.UTF8.GetString(dim1.Usertext).Trim
        ' Color falls back to AciColor(256) when neither the RGB flag nor a non-negative index
        ' applies.
        If dim1.Color.T Then : entcolor = New AciColor(dim1.Color.R, dim1.Color.G, dim1.Color.B)
        ElseIf dim1.Color.i > -1 Then : entcolor = New AciColor(dim1.Color.i)
        Else : entcolor = New AciColor(256)
        End If
        Dim entlayer As Layers = Nothing

        If layerlist.Contains(dim1.Layer.ToString) Then
            entlayer = layerlist(dim1.Layer.ToString)
        Else
            entlayer = layerlist(1)
        End If
        Dim entlinetype As CizgiTipi = Nothing
        If linetypes.Contains(dim1.LineType.ToString) Then
            entlinetype = linetypes(dim1.LineType.ToString)
        Else
            entlinetype = linetypes(1)
        End If
        ' Records with a negative owner get Bl = 0 and are later added to Blocks under the negated
        ' owner.
        If dim1.owner < 0 Then : Bl = 0 : End If
        Dim tempDimStyle As New DimensionStyle
        If dimensionStyles.Contains(dim1.style.ToString) Then
            tempDimStyle = dimensionStyles(dim1.style.ToString)
        Else
            tempDimStyle = ActiveDoc1.Get_dimensionstyles.Item(ActiveDoc1.Get_activeDimstyle)
        End If
        ' The five branches differ from the text-carrying reader only by the GroupNo copy. An
        ' unlisted type still reads the record and builds nothing.
        Select Case dim1.dimensionType
            Case DimensionType.Linear
                Dim tmpdim As New DimentionLinear(dim1.firstreferencepoint, dim1.secondreferencepoint, dim1.dimensionType, dim1.midTextPoint, dim1.Rotation, Bl, entlayer, entcolor, entlinetype, dim1.LineWeight)
                tmpdim.definitionPoint = dim1.definitionPoint
                tmpdim.firstreferencepoint = dim1.firstreferencepoint
                tmpdim.secondreferencepoint = dim1.secondreferencepoint
                tmpdim.midTextPoint = dim1.midTextPoint
                tmpdim.dimensionType = dim1.dimensionType
                tmpdim.attachmentPoint = dim1.attachmentPoint
                tmpdim.userText = Usercomment
                ' GroupNo comes only from this layout. Entities from the two older readers are
                ' never given a value here.
                tmpdim.GroupNo = dim1.GroupNo
                tmpdim.MyDimStyle = tempDimStyle
                tmpdim.regen()
                tmpdim.BBoxupdate()
                If Bl = 0 Then
                    DirectCast(Blocks((-dim1.owner).ToString), Block).Objects.Add(tmpdim.Handle)
                End If
                tmpdim = Nothing
            Case DimensionType.Aligned

                Dim tmpdim As New DimentionAligned(dim1.firstreferencepoint, dim1.secondreferencepoint, dim1.dimensionType, dim1.midTextPoint, dim1.Rotation, Bl, entlayer, entcolor, entlinetype, dim1.LineWeight)
                tmpdim.definitionPoint = dim1.definitionPoint
                tmpdim.firstreferencepoint = dim1.firstreferencepoint
                tmpdim.secondreferencepoint = dim1.secondreferencepoint
                tmpdim.midTextPoint = dim1.midTextPoint
                tmpdim.dimensionType = dim1.dimensionType
                tmpdim.attachmentPoint = dim1.attachmentPoint
                tmpdim.userText = Usercomment
                tmpdim.GroupNo = dim1.GroupNo

                tmpdim.MyDimStyle = tempDimStyle
                tmpdim.regen()
                tmpdim.BBoxupdate()
                If Bl = 0 Then
                    DirectCast(Blocks((-dim1.owner).ToString), Block).Objects.Add(tmpdim.Handle)
                End If
                tmpdim = Nothing
            Case DimensionType.Radius
                ' Radius adds the two line segments' start and end points to the common copies,
                ' and GroupNo is set before regen like the other fields.
                Dim tmpdim As New DimentionRadius(dim1.firstreferencepoint, dim1.secondreferencepoint, dim1.dimensionType, dim1.midTextPoint, dim1.Rotation, Bl, entlayer, entcolor, entlinetype, dim1.LineWeight)
                tmpdim.definitionPoint = dim1.definitionPoint
                tmpdim.FirstLineStrtPt = dim1.FirstLineStrtPt
                tmpdim.FirstLineEndPt = dim1.FirstLineEndPt
                tmpdim.SecondLineStrtPt = dim1.SecondLineStrtPt
                tmpdim.SecondLineEndPt = dim1.SecondLineEndPt
                tmpdim.firstreferencepoint = dim1.firstreferencepoint
                tmpdim.secondreferencepoint = dim1.secondreferencepoint

                tmpdim.midTextPoint = dim1.midTextPoint
                tmpdim.dimensionType = dim1.dimensionType
                tmpdim.attachmentPoint = dim1.attachmentPoint
                tmpdim.userText = Usercomment
                tmpdim.GroupNo = dim1.GroupNo
                tmpdim.MyDimStyle = tempDimStyle
                tmpdim.regen()
                tmpdim.BBoxupdate()
                If Bl = 0 Then
                    DirectCast(Blocks((-dim1.owner).ToString), Block).Objects.Add(tmpdim.Handle)
                End If
                tmpdim = Nothing
            Case DimensionType.Diameter
                ' The Diameter branch mirrors Radius field for field, including userText and
                ' GroupNo.
                Dim tmpdim As New DimentionDiameter(dim1.firstreferencepoint, dim1.secondreferencepoint, dim1.dimensionType, dim1.midTextPoint, dim1.Rotation, Bl, entlayer, entcolor, entlinetype, dim1.LineWeight)
                tmpdim.definitionPoint = dim1.definitionPoint
                tmpdim.FirstLineStrtPt = dim1.FirstLineStrtPt
                tmpdim.FirstLineEndPt = dim1.FirstLineEndPt
                tmpdim.SecondLineStrtPt = dim1.SecondLineStrtPt
                tmpdim.SecondLineEndPt = dim1.SecondLineEndPt
                tmpdim.firstreferencepoint = dim1.firstreferencepoint
                tmpdim.secondreferencepoint = dim1.secondreferencepoint

                tmpdim.midTextPoint = dim1.midTextPoint
                tmpdim.dimensionType = dim1.dimensionType
                tmpdim.attachmentPoint = dim1.attachmentPoint
                tmpdim.userText = Usercomment
                tmpdim.GroupNo = dim1.GroupNo
                tmpdim.MyDimStyle = tempDimStyle
                tmpdim.regen()
                tmpdim.BBoxupdate()
                If Bl = 0 Then
                    DirectCast(Blocks((-dim1.owner).ToString), Block).Objects.Add(tmpdim.Handle)
                End If
                tmpdim = Nothing
            Case DimensionType.Angular
                ' The Angular branch copies both line segments, the text and the group number,
                ' then regenerates and updates the bounds.
                Dim tmpdim As New DimentionAngular(dim1.firstreferencepoint, dim1.secondreferencepoint, dim1.dimensionType, dim1.midTextPoint, dim1.Rotation, Bl, entlayer, entcolor, entlinetype, dim1.LineWeight)
                tmpdim.definitionPoint = dim1.definitionPoint
                tmpdim.FirstLineStrtPt = dim1.FirstLineStrtPt
                tmpdim.FirstLineEndPt = dim1.FirstLineEndPt
                tmpdim.SecondLineStrtPt = dim1.SecondLineStrtPt
                tmpdim.SecondLineEndPt = dim1.SecondLineEndPt
                tmpdim.firstreferencepoint = dim1.firstreferencepoint
                tmpdim.secondreferencepoint = dim1.secondreferencepoint
                tmpdim.midTextPoint = dim1.midTextPoint
                tmpdim.dimensionType = dim1.dimensionType
                tmpdim.attachmentPoint = dim1.attachmentPoint
                tmpdim.userText = Usercomment
                tmpdim.GroupNo = dim1.GroupNo
                tmpdim.MyDimStyle = tempDimStyle
                tmpdim.regen()
                tmpdim.BBoxupdate()
                ' As in every branch, a block-owned dimension needs its block already present in
                ' Blocks, or this cast or lookup throws.
                If Bl = 0 Then
                    DirectCast(Blocks((-dim1.owner).ToString), Block).Objects.Add(tmpdim.Handle)
                End If
                tmpdim = Nothing
        End Select
        ' Clears the local record, and the file position is now just past this record, ready for
        ' the next read.
        dim1 = Nothing
    End Sub
#End Region
End Class
