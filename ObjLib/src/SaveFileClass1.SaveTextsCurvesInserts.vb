' Serializes drawing entities (text, multiline text, polylines, leaders, splines, multilines,
' circles, images and block inserts) into an open file with FilePut, one method per kind, each
' taking the entity, the owner id to stamp into the record and the file number. Every method
' copies the entity's properties into a record structure and writes an integer tag naming the
' record kind, from 111905 to 111913. Records with a variable-length string or point list then get
' an integer upper index, and every record ends with the structure itself followed by
' SaveEntExtData1 for the entity's extended data. Strings are stored as UTF-8 byte arrays with
' DXFString.Second appended. Layers, line types, text styles and blocks are referenced by id, not
' by name.
Imports Tao.OpenGl
Imports DotSpatial.Projections
Imports System.Drawing.Imaging
Imports Tao.Platform.Windows
Imports System.Collections.ObjectModel
Imports System.Text
Imports System.Management
Imports ObjLib.ObjLib
Imports ObjLib.FastClipper
Partial Public Class SaveFileClass1
    Dim e As Collection
    Dim f As Collection
    ''' <summary>
    ''' Writes a single-line text as record 111905. A text whose string equals DXFString.First
    ''' produces no output at all, not even the tag.
    ''' </summary>
    Public Sub save_entities_Text(objee1 As Entity, ownerid As Integer, Fileno As Integer)
        Dim obje As TextObj = CType(objee1, TextObj)
        Dim mystrlen As Integer = 1
        If Not obje.textStr = DXFString.First Then
            Dim mytxt As New Ver2Text3
            mytxt.Origin = obje.Origin
            ' Layer and line type are stored as ids (GlID and id), so the record holds only a
            ' reference to them.
            mytxt.Layer = obje._Layer.GlID
            mytxt.LineType = obje.MyLineType.id
            ' The color is copied field by field: the RGB components, the ACI index, and the flag
            ' that picks true color over the index.
            With mytxt.Color
                .R = obje._Color.R
                .G = obje._Color.G
                .B = obje._Color.B
                .i = obje._Color.Index
                .T = obje._Color.UseTrueColor
            End With

            mytxt.LineWeight = obje._LineWeight
            mytxt.TypeAlt = obje.TypeAlt
            mytxt.owner = ownerid
            mytxt.LineTypeScale = obje._LineTypeScale
            mytxt.kalinlik = obje.kalinlik
            mytxt.Border = obje._Border
            mytxt.Filled = obje._Filled
            ' A missing fill color is replaced on the entity itself with AciColor(0, 0, 0) so the
            ' With block below can read it. The entity keeps that color after saving.
            If obje._Fillcolor Is Nothing Then obje._Fillcolor = New AciColor(0, 0, 0)
            With mytxt.Fillcolor
                .R = obje._Fillcolor.R
                .G = obje._Fillcolor.G
                .B = obje._Fillcolor.B
                .i = obje._Fillcolor.Index
                .T = obje._Fillcolor.UseTrueColor
            End With
            mytxt.TextStyle = obje.TextStyle.id
            mytxt.FontSize = obje.FontSize
            ' The value written ahead of the structure is the highest index of this byte array,
            ' not its length. For example, 6 encoded bytes give 5. Non-ASCII characters take
            ' several bytes in UTF-8, so this number can exceed the character count.
            Dim bytes = System.Text.Encoding.UTF8.GetBytes(obje.textStr + DXFString.Second)
            mystrlen = bytes.Count - 1          'bytes.Length EN SONUNDA NULL VAR.
            mytxt.textStr = bytes
            mytxt.Uniqid = obje.Uniqid
            mytxt.EtiketTipi = obje.EtiketTipi
            mytxt.Angle = obje.Angle
            mytxt.Scale = obje.Scale

            ' The attribute name is saved as the Id of the block definition with that name. If no
            ' such definition exists, AttributeNameID keeps the structure's default.
            If Not obje.AttributeName = DXFString.First Then
                If ActiveDoc1.HasBlockDef(obje.AttributeName) Then
                    mytxt.AttributeNameID = ActiveDoc1.GetBlockDef(obje.AttributeName).Id
                End If

            End If
            mytxt.GroupNo = objee1.GroupNo
            ' The order is tag, string upper index, structure. The reader can only tell the record
            ' kind and the size of textStr in this order.
            FilePut(Fileno, 111905)
            FilePut(Fileno, mystrlen)
            FilePut(Fileno, mytxt)
            ' Extended data follows the main record, so it is written only when the text itself
            ' was written.
            SaveEntExtData1(obje, Fileno)
            mytxt = New Ver2Text3
        End If
    End Sub
    ''' <summary>
    ''' Writes multiline text as record 111906 using the same Ver2Text3 structure as plain text.
    ''' MText is set to True, and width, line spacing and attachment point are added. Uniqid and
    ''' EtiketTipi are not copied here.
    ''' </summary>
    Public Sub save_entities_MText(objee1 As Entity, ownerid As Integer, Fileno As Integer)
        Dim obje As Mtext = CType(objee1, Mtext)
        Dim mystrlen As Integer = 1
        If Not obje.textStr = DXFString.First Then
            Dim mytxt As New Ver2Text3
            ' This flag is what separates multiline text from plain text inside the shared
            ' structure.
            mytxt.MText = True
            mytxt.Origin = obje.Origin
            mytxt.Layer = obje._Layer.GlID
            mytxt.LineType = obje.MyLineType.id
            With mytxt.Color
                .R = obje._Color.R
                .G = obje._Color.G
                .B = obje._Color.B
                .i = obje._Color.Index
                .T = obje._Color.UseTrueColor
            End With

            mytxt.LineWeight = obje._LineWeight
            mytxt.TypeAlt = obje.TypeAlt
            mytxt.owner = ownerid
            mytxt.LineTypeScale = obje._LineTypeScale
            mytxt.kalinlik = obje.kalinlik
            mytxt.Border = obje._Border
            mytxt.Filled = obje._Filled
            If obje._Fillcolor Is Nothing Then obje._Fillcolor = New AciColor(0, 0, 0)
            With mytxt.Fillcolor
                .R = obje._Fillcolor.R
                .G = obje._Fillcolor.G
                .B = obje._Fillcolor.B
                .i = obje._Fillcolor.Index
                .T = obje._Fillcolor.UseTrueColor
            End With
            mytxt.TextStyle = obje.TextStyle.id
            mytxt.FontSize = obje.FontSize

            ' The same encoding and highest-index rule as plain text applies. The index is written
            ' just before the structure.
            Dim bytes = System.Text.Encoding.UTF8.GetBytes(obje.textStr + DXFString.Second)
            mystrlen = bytes.Count - 1          'bytes.Length EN SONUNDA NULL VAR.
            mytxt.textStr = bytes
            mytxt.Angle = obje.Angle
            mytxt.Scale = obje.Scale


            If Not obje.AttributeName = DXFString.First Then
                If ActiveDoc1.HasBlockDef(obje.AttributeName) Then
                    mytxt.AttributeNameID = ActiveDoc1.GetBlockDef(obje.AttributeName).Id
                End If

            End If
            ' These three fields are filled only for multiline text; plain text leaves them at
            ' their defaults.
            mytxt.MLineWidth = obje.MLineWidth
            mytxt.MlineSpacing = obje.MlineSpacing
            mytxt.AttachmentPoint = obje.AttachmentPoint
            mytxt.GroupNo = objee1.GroupNo
            FilePut(Fileno, 111906)
            FilePut(Fileno, mystrlen)
            FilePut(Fileno, mytxt)
            SaveEntExtData1(obje, Fileno)
            mytxt = New Ver2Text3
        End If
    End Sub
    ''' <summary>
    ''' Writes a polyline as record 111907 with its points, closed flag, fill, transparency and
    ''' label. _Fillcolor is read directly with no fallback, so it must already be set on the
    ''' entity.
    ''' </summary>
    Public Sub save_entities_Polyline(ByVal objee1 As Entity, ownerid As Integer, ByVal Fileno As Integer)
        Dim newpoly = CType(objee1, PolyLineObj)
        Dim mycount As Integer = Nothing
        Dim mypl5 As New Ver1Polyline5
        mypl5.Points = newpoly.Points
        mypl5.Layer = newpoly._Layer.GlID
        mypl5.LineType = newpoly.MyLineType.id
        With mypl5.Color
            .R = newpoly._Color.R
            .G = newpoly._Color.G
            .B = newpoly._Color.B
            .i = newpoly._Color.Index
            .T = newpoly._Color.UseTrueColor
        End With
        mypl5.LineWeight = newpoly._LineWeight
        mypl5.TypeAlt = newpoly.TypeAlt
        mypl5.owner = ownerid
        mypl5.LineTypeScale = newpoly._LineTypeScale
        mypl5.kalinlik = newpoly.kalinlik
        mypl5.Closed = newpoly._Closed
        mypl5.Border = newpoly._Border
        mypl5.Filled = newpoly._Filled
        With mypl5.Fillcolor
            .R = newpoly._Fillcolor.R
            .G = newpoly._Fillcolor.G
            .B = newpoly._Fillcolor.B
            .i = newpoly._Fillcolor.Index
            .T = newpoly._Fillcolor.UseTrueColor
        End With
        mypl5.alpha = newpoly._alpha
        ' The label is encoded like text strings. mycount holds its highest byte index and is
        ' written between the tag and the structure.
        Dim bytes = System.Text.Encoding.UTF8.GetBytes(newpoly.Etiket & DXFString.Second)
        mycount = bytes.Count - 1        'bytes.Length EN SON NULL VAR.
        mypl5.Etiket = bytes
        mypl5.OzelMesafe = newpoly.OzelMetre
        mypl5.GroupNo = objee1.GroupNo
        ' Layout: tag, label upper index, structure, extended data.
        FilePut(Fileno, 111907)
        FilePut(Fileno, mycount)
        FilePut(Fileno, mypl5)
        SaveEntExtData1(newpoly, Fileno)
        mypl5 = New Ver1Polyline5
    End Sub
    ''' <summary>
    ''' Writes a leader as record 111908, prefixed with the highest byte index of its encoded
    ''' DimText. Leaders with more than four vertices are written with a marker in their third
    ''' point.
    ''' </summary>
    Public Sub save_entities_Leader(ByVal objee1 As Entity, ownerid As Integer, ByVal Fileno As Integer)
        Dim newlead = CType(objee1, Leader)
        Dim mycount As Integer = 0
        Dim myleader3 As New Ver1Leader3
        ' Holds the third point's real location while the marker is in place. It is only assigned
        ' when the marker is applied.
        Dim eski_koordinat As Vector = Nothing
        ' Past four vertices the third point is overwritten with a marker vector that carries
        ' TypeAlt in Y, and its location is put back once the record is written. This needs at
        ' least three points.
        If newlead.vertexler.Count > 4 Then
            eski_koordinat = newlead.points(2).Location
            newlead.points(2).Location = New Vector(-99009976, newlead.TypeAlt, 0)
        End If
        myleader3.points = newlead.points
        ' mycount comes from the encoded array itself, so it includes every byte of DimText plus
        ' the suffix, minus one.
        myleader3.DimText = System.Text.Encoding.UTF8.GetBytes(newlead.DimText + DXFString.Second)
        mycount = CInt(myleader3.DimText.Count) - 1        'bytes.Length EN SON NULL VAR.
        myleader3.Layer = newlead._Layer.GlID
        myleader3.LineType = newlead.MyLineType.id
        With myleader3.Color
            .R = newlead._Color.R
            .G = newlead._Color.G
            .B = newlead._Color.B
            .i = newlead._Color.Index
            .T = newlead._Color.UseTrueColor
        End With


        myleader3.LineWeight = newlead._LineWeight
        myleader3.owner = ownerid
        myleader3.LineTypeScale = newlead._LineTypeScale
        myleader3.kalinlik = newlead.kalinlik
        ' TypeAlt is stored as the leader style. For long leaders it also travels in the marker's
        ' Y value.
        myleader3.style = objee1.TypeAlt
        myleader3.GroupNo = objee1.GroupNo
        FilePut(Fileno, 111908)
        FilePut(Fileno, mycount)
        FilePut(Fileno, myleader3)
        ' The location is restored only after the structure is written, so the file carries the
        ' marker. The entity and its extended data then see the real coordinate. The same
        ' vertex-count test decides both the change and the restore.
        If newlead.vertexler.Count > 4 Then newlead.points(2).Location = eski_koordinat
        SaveEntExtData1(newlead, Fileno)
        myleader3 = New Ver1Leader3
    End Sub
    ''' <summary>
    ''' Writes a spline as record 111909 using the polyline record structure. Etiket is left unset,
    ''' so no string index precedes the structure; the tag alone separates it from a polyline.
    ''' </summary>
    Public Sub save_entities_Spline(ByVal objee1 As Entity, ownerid As Integer, ByVal Fileno As Integer)
        Dim newspline = CType(objee1, Spline)
        Dim mypl5 As New Ver1Polyline5
        mypl5.Points = newspline.Points
        mypl5.Layer = newspline._Layer.GlID
        mypl5.LineType = newspline.MyLineType.id
        With mypl5.Color
            .R = newspline._Color.R
            .G = newspline._Color.G
            .B = newspline._Color.B
            .i = newspline._Color.Index
            .T = newspline._Color.UseTrueColor
        End With

        mypl5.LineWeight = newspline._LineWeight
        mypl5.TypeAlt = newspline.TypeAlt
        mypl5.owner = ownerid
        mypl5.LineTypeScale = newspline._LineTypeScale
        mypl5.kalinlik = newspline.kalinlik
        mypl5.Closed = newspline._Closed
        mypl5.Border = newspline._Border
        mypl5.Filled = newspline._Filled
        With mypl5.Fillcolor
            .R = newspline._Fillcolor.R
            .G = newspline._Fillcolor.G
            .B = newspline._Fillcolor.B
            .i = newspline._Fillcolor.Index
            .T = newspline._Fillcolor.UseTrueColor
        End With
        ' Only the spline's points are stored, in the same Points field the polyline uses.
        mypl5.GroupNo = objee1.GroupNo
        FilePut(Fileno, 111909)
        FilePut(Fileno, mypl5)
        SaveEntExtData1(newspline, Fileno)
        mypl5 = New Ver1Polyline5
    End Sub
    ''' <summary>
    ''' Writes a multiline as record 111910. It has no variable string, so the structure follows the
    ''' tag directly.
    ''' </summary>
    Public Sub save_entities_Multiline(ByVal objee1 As Entity, ownerid As Integer, ByVal Fileno As Integer)
        Dim newmline = CType(objee1, MultiLine)
        Dim myml2 As New Ver1Multiline2
        myml2.Points = newmline.Points
        myml2.Layer = newmline._Layer.GlID
        myml2.LineType = newmline.MyLineType.id
        With myml2.Color
            .R = newmline._Color.R
            .G = newmline._Color.G
            .B = newmline._Color.B
            .i = newmline._Color.Index
            .T = newmline._Color.UseTrueColor
        End With
        myml2.LineWeight = newmline._LineWeight
        myml2.TypeAlt = newmline.TypeAlt
        myml2.owner = ownerid
        myml2.LineTypeScale = newmline._LineTypeScale
        myml2.kalinlik = newmline.kalinlik
        myml2.Closed = newmline._closed
        myml2.Border = newmline._Border
        myml2.Filled = newmline._Filled
        With myml2.Fillcolor
            .R = newmline._Fillcolor.R
            .G = newmline._Fillcolor.G
            .B = newmline._Fillcolor.B
            .i = newmline._Fillcolor.Index
            .T = newmline._Fillcolor.UseTrueColor
        End With
        ' The style is written as an Id looked up by the style's name, not as the name itself.
        myml2.mlStyle = B(newmline.mlStyle.Name).Id
        myml2.GroupNo = objee1.GroupNo
        FilePut(Fileno, 111910)
        FilePut(Fileno, myml2)
        SaveEntExtData1(newmline, Fileno)
        myml2 = New Ver1Multiline2
    End Sub
    ''' <summary>
    ''' Writes a circle as record 111911 with center, radius, fill and transparency. It has no
    ''' string field, so no length integer is written.
    ''' </summary>
    Public Sub save_entities_Circle(ByVal objee1 As Entity, ownerid As Integer, ByVal Fileno As Integer)
        Dim newcir = CType(objee1, Circle)
        Dim mycir3 As New Ver1Circle3
        mycir3.Center = newcir.Center
        mycir3.Radius = newcir._radius
        mycir3.Layer = newcir._Layer.GlID
        mycir3.LineType = newcir.MyLineType.id
        With mycir3.Color
            .R = newcir._Color.R
            .G = newcir._Color.G
            .B = newcir._Color.B
            .i = newcir._Color.Index
            .T = newcir._Color.UseTrueColor
        End With

        mycir3.LineWeight = newcir._LineWeight
        mycir3.TypeAlt = newcir.TypeAlt
        mycir3.owner = ownerid
        mycir3.LineTypeScale = newcir._LineTypeScale
        mycir3.kalinlik = newcir.kalinlik
        mycir3.Border = newcir._Border
        mycir3.Filled = newcir._Filled
        mycir3.alpha = newcir._alpha
        With mycir3.Fillcolor
            .R = newcir._Fillcolor.R
            .G = newcir._Fillcolor.G
            .B = newcir._Fillcolor.B
            .i = newcir._Fillcolor.Index
            .T = newcir._Fillcolor.UseTrueColor
        End With
        mycir3.GroupNo = objee1.GroupNo
        FilePut(Fileno, 111911)
        FilePut(Fileno, mycir3)
        SaveEntExtData1(newcir, Fileno)
        mycir3 = New Ver1Circle3
    End Sub
    ''' <summary>
    ''' Writes an image as record 111912. The structure is followed by a contour count and then one
    ''' point-count and contour record per contour written.
    ''' </summary>
    Public Sub save_entities_Image(ByVal objee1 As Entity, ownerid As Integer, ByVal Fileno As Integer)
        Dim myimages As Images = CType(objee1, Images)
        Dim myimage4 As New Ver1Images4
        ' The stored name comes from the installed image entry found by the entity's _ImageName,
        ' not from the entity.
        Dim myimage As InstalledImageStructure = ActiveDoc1.GetInstalledImage(myimages._ImageName)
        myimage4.ImageName = System.Text.Encoding.UTF8.GetBytes(myimage.imageName + DXFString.Second)
        myimage4.Points = myimages.Points
        myimage4.TextCoordinate = myimages.TextCoordinate
        myimage4.ImageScaleX = myimages._ImageScaleX
        myimage4.ImageScaley = myimages._ImageScaley
        myimage4.Rotation = myimages._Rotation
        myimage4.origin = myimages._origin
        myimage4.Layer = myimages._Layer.GlID
        myimage4.LineType = myimages.MyLineType.id
        With myimage4.Color
            .R = myimages._Color.R
            .G = myimages._Color.G
            .B = myimages._Color.B
            .i = myimages._Color.Index
            .T = myimages._Color.UseTrueColor
        End With
        myimage4.LineWeight = myimages._LineWeight
        myimage4.owner = ownerid
        myimage4.LineTypeScale = myimages._LineTypeScale
        myimage4.kalinlik = myimages.kalinlik
        myimage4.Border = myimages._border
        myimage4.GroupNo = objee1.GroupNo
        ' Holds the contour count minus one, which equals how many times the loop below runs. For
        ' example, 3 contours give 2. An empty list gives -1, and then no contour records follow.
        Dim contourno As Integer = CInt(myimages.Contours.Count) - 1
        FilePut(Fileno, 111912)
        ' The highest index of the image's point list, written ahead of the structure.
        FilePut(Fileno, CInt(myimages.Points.Count) - 1)
        FilePut(Fileno, myimage4)
        FilePut(Fileno, contourno)
        ' Each contour is written as its points' highest index followed by a Ver1ContourStruc with
        ' its points and texture coordinates. The loop runs from 1 to Count - 1.
        For i As Integer = 1 To CInt(myimages.Contours.Count -1)
            Dim mycontour As New Ver1ContourStruc
            mycontour.Points = myimages.Contours(i).Points
            mycontour.TextCoordinate = myimages.Contours(i).TextCoordinate
            FilePut(Fileno, CInt(myimages.Contours(i).Points.Count) - 1)
            FilePut(Fileno, mycontour)
            mycontour = New Ver1ContourStruc
        Next
        ' Extended data comes after all contour records, so a reader must consume the contours
        ' first.
        SaveEntExtData1(myimages, Fileno)
        myimage4 = New Ver1Images4
    End Sub
    ''' <summary>
    ''' Writes a block reference as record 111913 with the block name, origin, scale, angle and
    ''' fixscale.
    ''' </summary>
    Public Sub save_entities_insert(ByVal objee1 As Entity, ownerid As Integer, ByVal Fileno As Integer)
        Dim newinsert = CType(objee1, BlockInsert)
        ' An insert whose block is missing or has no objects writes nothing, not even the tag.
        If newinsert.blok1 Is Nothing OrElse newinsert.blok1.Objects.Count = 0 Then Exit Sub

        If Not newinsert.blok1 Is Nothing Then
            Dim myinsert4 As New Ver1Insert4
            Try
                myinsert4.BlockName = System.Text.Encoding.UTF8.GetBytes(newinsert.BlockName + DXFString.Second)
                myinsert4.Origin = newinsert.Origin
                myinsert4.Scale = newinsert.Scale
                myinsert4.Angle = newinsert.Angle
                myinsert4.fixscale = newinsert.fixscale
                myinsert4.Layer = newinsert._Layer.GlID
                myinsert4.LineType = newinsert.MyLineType.id
                With myinsert4.Color
                    .R = newinsert._Color.R
                    .G = newinsert._Color.G
                    .B = newinsert._Color.B
                    .i = newinsert._Color.Index
                    .T = newinsert._Color.UseTrueColor
                End With
                myinsert4.LineWeight = newinsert._LineWeight
                myinsert4.owner = ownerid
                myinsert4.LineTypeScale = newinsert._LineTypeScale
                myinsert4.kalinlik = newinsert.kalinlik
                myinsert4.TypeAlt = newinsert.TypeAlt
                myinsert4.GroupNo = objee1.GroupNo
                FilePut(Fileno, 111913)
                ' The highest index of the encoded block name is written between the tag and the
                ' structure.
                FilePut(Fileno, CInt(myinsert4.BlockName.Count) - 1)
                FilePut(Fileno, myinsert4)
                SaveEntExtData1(newinsert, Fileno)
            Catch ex As Exception
                MsgBox(Form1.RM.GetString("prmtrlen") + ex.Message)
            End Try
            myinsert4 = New Ver1Insert4
        End If
    End Sub

End Class
