' Writes block inserts with their attributes, and points, as line-by-line records to a
' StreamWriter, each value preceded by a fixed string taken from StringTable. Both entity writers
' first call dxfSaveEntities_common, which emits the shared header: type, a fresh handle from
' NextSequence, owner, layer and, for most types, color, linetype and line weight. They then
' append their own coordinates. Positions get the active document's offset, read through
' late-bound CallByName, and an optional custom projection, both only when SkipDocOffset is False;
' SkipDocOffset also chooses between a fixed owner string and the _ownerHandle field. Number text
' passes through the same Replace substitution before it is written.
Imports ObjLib
Imports AppHelpers
Imports App.Text
Namespace DxfLib
Partial Public Class DxfSave2007

#Region "SaveEnts"
#Region "GraphicalObjects"

    ''' <summary>
    ''' The common header is written first, so the insert's handle comes from NextSequence before
    ''' any attribute handles. Block name, position, scale, rotation and three fixed pairs follow,
    ''' then one attribute record for each attribute the document also knows by name.
    ''' </summary>
    Public Sub dxfsaveEntities_INSERT(ByVal file As System.IO.StreamWriter, ByVal Ent1 As ObjLib.Entity)
        dxfSaveEntities_common(file, Ent1, StringTable.GetString148())
        Dim blkins1 As ObjLib.BlockInsert = Ent1
        Dim modelviewTrans As New ObjLib.Vector
        If SkipDocOffset = False Then
            ' Three chained late-bound property reads, named by StringTable entries, yield the
            ' document offset; it is read only when SkipDocOffset is False.
            modelviewTrans = CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get)
        End If

        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString978())
        file.WriteLine(StringTable.GetString119())

        file.WriteLine(blkins1.BlockName)


        ' Example: origin (10, 20, 0) with offset (100, 50, 0) gives (110, 70, 0). That point is
        ' reprojected only if SkipDocOffset is False and a custom projection is active.
        Dim Trans As ObjLib.Vector = blkins1.Origin + modelviewTrans
        If SkipDocOffset = False Then
            If CoordinateTransform.IsCustomProjection Then
                Trans = CoordinateTransform.TransformCoordinate(Trans)
            End If
        End If
        Dim Scalef As Double = 1
        file.WriteLine(StringTable.GetString225())

        file.WriteLine(Replace(Trans.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString227())

        file.WriteLine(Replace(Trans.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString228())

        file.WriteLine(Replace(Trans.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))

        Dim Scaletemp As Vector = blkins1.Scale


        ' When the block's name lacks the first StringTable marker but contains the second, X
        ' scale is overwritten by Y, so a scale of (2, 3, 1) is written as 3, 3, 1. A missing
        ' blok1 leaves the scale as it is.
        If blkins1.blok1 IsNot Nothing Then
            If blkins1.blok1.Name.Contains(StringTable.GetString979()) = False Then
                If blkins1.blok1.Name.Contains(StringTable.GetString980()) = True Then
                    Scaletemp.X = Scaletemp.Y
                End If
            End If
        End If

        file.WriteLine(StringTable.GetString682())

        ' Scalef stays 1, so each written value equals the scale component; only X and Y go
        ' through the multiplication, and Z is written directly.
        file.WriteLine(Replace(Scaletemp.X * Scalef.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString683())

        file.WriteLine(Replace(Scaletemp.Y * Scalef.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString684())

        file.WriteLine(Replace(Scaletemp.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))

        file.WriteLine(StringTable.GetString748())
        ' Only the Z component of Angle is written as rotation; X and Y angles are not saved.
        file.WriteLine(Replace(blkins1.Angle.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))

        ' Three fixed pairs follow that carry no per-entity data.
        file.WriteLine(StringTable.GetString770())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString771())
        file.WriteLine(StringTable.GetString226())


        file.WriteLine(StringTable.GetString772())
        file.WriteLine(StringTable.GetString247())

        ' Attributes are emitted only if the active document's late-bound member exists and the
        ' insert has attributes. For each one, a late-bound call taking the attribute's name is
        ' tested as a Boolean, and only then is the matching AttributeStructure fetched.
        If CallByName(DocumentHost.ActiveDoc1, StringTable.GetString22(), CallType.Get) IsNot Nothing Then
            If blkins1.Attributes IsNot Nothing Then
                For Each att1 As AttributeStructureShort In blkins1.Attributes.Values

                    If CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString22(), CallType.Get), StringTable.GetString118(), CallType.Get, att1.Name) Then
                        Dim att2 As ObjLib.AttributeStructure = CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString22(), CallType.Get), StringTable.GetString41(), CallType.Get, att1.Name)
                        ' A zero text height is written as 2.5; other heights pass through
                        ' unchanged.
                        If att2.TextHeight = 0 Then
                            att2.TextHeight = 2.5
                        End If
                        file.WriteLine(StringTable.GetString20())
                        file.WriteLine(StringTable.GetString192())
                        file.WriteLine(StringTable.GetString572())
                        ' Each attribute takes a fresh handle from NextSequence and stores it in
                        ' Ent1.dxfhandle, so after the loop that field holds the last attribute's
                        ' handle rather than the insert's.
                        Ent1.dxfhandle = NextSequence()
                        file.WriteLine(Ent1.dxfhandle)
                        file.WriteLine(StringTable.GetString553())
                        ' Same owner choice as in dxfSaveEntities_common.
                        If SkipDocOffset = False Then
                            file.WriteLine(StringTable.GetString697())
                        Else
                            file.WriteLine(_ownerHandle)
                        End If
                        file.WriteLine(StringTable.GetString554())
                        file.WriteLine(StringTable.GetString711())



                        file.WriteLine(StringTable.GetString580())
                        ' The attribute record takes the insert's layer.
                        file.WriteLine(Ent1._Layer.Name)
                        file.WriteLine(StringTable.GetString554())
                        file.WriteLine(StringTable.GetString873())


                        ' Example: origin (10, 20, 0), attribute offset (1, 2, 0) and document
                        ' offset (100, 0, 0) give (111, 22, 0); only X and Y of the result are
                        ' written.
                        Dim inspt1 As Vector = att2.InsertPt
                        Dim attPt As ObjLib.Vector = blkins1.Origin + inspt1 + modelviewTrans
                        If SkipDocOffset = False Then
                            If CoordinateTransform.IsCustomProjection Then
                                attPt = CoordinateTransform.TransformCoordinate(attPt)
                            End If
                        End If
                        file.WriteLine(StringTable.GetString729())

                        ' The attribute position is block origin plus attribute offset, with the
                        ' same document offset and projection as the insert. No scale or
                        ' rotation is applied here.
                        file.WriteLine(Replace((attPt.X).ToString, StringTable.GetString95(), StringTable.GetString94()))
                        file.WriteLine(StringTable.GetString710())

                        file.WriteLine(Replace((attPt.Y).ToString, StringTable.GetString95(), StringTable.GetString94()))
                        file.WriteLine(StringTable.GetString732())
                        file.WriteLine(StringTable.GetString226())
                        file.WriteLine(StringTable.GetString681())

                        file.WriteLine(Replace((att2.TextHeight).ToString, StringTable.GetString95(), StringTable.GetString94()))
                        file.WriteLine(StringTable.GetString682())

                        file.WriteLine(Replace((att2.WidtFactor).ToString, StringTable.GetString95(), StringTable.GetString94()))
                        file.WriteLine(StringTable.GetString748())

                        file.WriteLine(Replace((att2.TextRotation).ToString, StringTable.GetString95(), StringTable.GetString94()))
                        file.WriteLine(StringTable.GetString217())

                        ' The value comes from the insert's own attribute entry, while prompt and
                        ' name come from the document's definition att2.
                        file.WriteLine(att1.DefaultValue)
                        file.WriteLine(StringTable.GetString554())
                        file.WriteLine(StringTable.GetString874())
                        file.WriteLine(StringTable.GetString222())

                        file.WriteLine(att2.Promt)
                        file.WriteLine(StringTable.GetString208())

                        file.WriteLine(att2.Name)
                        file.WriteLine(StringTable.GetString220())
                        file.WriteLine(StringTable.GetString238())

                    End If
                Next
            End If

        End If

    End Sub
    ''' <summary>
    ''' When the label differs from the StringTable sentinel, a separate text entity is written
    ''' first, at the point's raw coordinates with height 2.5 and zero rotation, on the point's
    ''' layer and color. The label therefore precedes the point in the output; the point's header
    ''' and position follow.
    ''' </summary>
    Public Sub dxfsaveEntities_POINT(ByVal file As System.IO.StreamWriter, ByVal Ent1 As ObjLib.Entity)

        Dim point As PointEnt = Ent1

        If point.label <> StringTable.GetString4() Then
            Dim OK As New TextObj
            OK._Layer = Ent1._Layer
            OK._Color = Ent1._Color
            OK.textStr = point.label
            OK.Origin = New Vector(point._x, point._y, point._z)
            OK.Angle.Z = 0
            OK.FontSize = 2.5
            dxfsaveEntities_TEXT(file, OK)
        End If
        dxfSaveEntities_common(file, Ent1, StringTable.GetString149())
        Dim modelviewTrans As New ObjLib.Vector
        If SkipDocOffset = False Then
            modelviewTrans = CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get)
        End If
        ' The position uses the same offset-then-projection sequence as the insert origin, and all
        ' three coordinates are written.
        Dim ent_temp As New ObjLib.Vector(point._x, point._y, point._z)
        Dim trans As ObjLib.Vector = ent_temp + modelviewTrans
        If SkipDocOffset = False Then
            If CoordinateTransform.IsCustomProjection Then
                trans = CoordinateTransform.TransformCoordinate(trans)
            End If
        End If


        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString981())
        file.WriteLine(StringTable.GetString225())
        file.WriteLine(Replace(trans.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString227())

        file.WriteLine(Replace(trans.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString228())

        file.WriteLine(Replace(trans.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))

    End Sub


    ''' <summary>
    ''' Writes the header that starts every entity record and stores a fresh NextSequence handle in
    ''' Ent1.dxfhandle, which callers may overwrite later.
    ''' </summary>
    Public Sub dxfSaveEntities_common(ByVal file As System.IO.StreamWriter, ByVal Ent1 As ObjLib.Entity, ByVal EntType As String)

        file.WriteLine(StringTable.GetString20())
        file.WriteLine(EntType)
        file.WriteLine(StringTable.GetString572())
        Ent1.dxfhandle = NextSequence()
        file.WriteLine(Ent1.dxfhandle)
        ' Only the type string used by the insert writer triggers the BlockInsert cast, so any
        ' entity passed with that type must be a BlockInsert. A clipped insert writes an extra
        ' group with its own handle, consuming a second sequence number.
        If EntType = StringTable.GetString148() Then
            If CType(Ent1, BlockInsert).clipregionvar Then
                file.WriteLine(StringTable.GetString661())
                file.WriteLine(StringTable.GetString662())
                file.WriteLine(StringTable.GetString663())
                file.WriteLine(NextSequence())
                file.WriteLine(StringTable.GetString661())
                file.WriteLine(StringTable.GetString665())
            End If
        End If


        file.WriteLine(StringTable.GetString553())
        ' With SkipDocOffset False the owner is a fixed StringTable value; otherwise the
        ' _ownerHandle field is written as it stands.
        If SkipDocOffset = False Then
            file.WriteLine(StringTable.GetString697())
        Else
            file.WriteLine(_ownerHandle)
        End If
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString711())
        file.WriteLine(StringTable.GetString580())
        file.WriteLine(Ent1._Layer.Name)

        ' Entities whose type equals StringTable entry 969 stop after the layer name. All other
        ' types get a color index, an optional linetype, a line weight and a closing fixed pair.
        If EntType <> StringTable.GetString969() Then

            '##################3 color index
            file.WriteLine(StringTable.GetString723())
            file.WriteLine(Ent1._Color.Index.ToString)


            ' The linetype pair is omitted when MyLineType is Nothing.
            If Ent1.MyLineType IsNot Nothing Then
                file.WriteLine(StringTable.GetString691())
                file.WriteLine(Ent1.MyLineType.name)
            End If


            '################## linewidth
            file.WriteLine(StringTable.GetString428())
            ' Bylayer is rewritten to LnWtByLayer on the entity itself before writing, so the
            ' entity keeps the converted value after saving.
            If Ent1._LineWeight = LineWeight.Bylayer Then Ent1._LineWeight = LineWeight.LnWtByLayer
            file.WriteLine(Ent1._LineWeight)


            file.WriteLine(StringTable.GetString726())
            file.WriteLine(StringTable.GetString247())
        End If

    End Sub


#End Region
#End Region
End Class
End Namespace
