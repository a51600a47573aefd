Imports TreeViewExplorer
Imports System.Windows.Forms
Imports System.Drawing.Design
Imports PropertyGridEx
Imports ObjLib.KimlikBilgileriClass

Partial Public Class SaveFileClass1

    ''' <summary>
    ''' Reads leader, spline, multiline, text and multi-line text records from an open file number
    ''' and rebuilds each one as a drawing object. Each reader fetches a fixed structure with
    ''' FileGet; leader and text records are first preceded by an Integer upper bound that sizes
    ''' their byte array. It then picks the colour by the T flag and resolves layer, line type and
    ''' text style through shared Collections keyed by the stored number as a string, most with item
    ''' 1 as the fallback. Finally it builds the object, regenerates it and updates its bounds. A
    ''' negative owner makes the object a block member, filed under the block keyed by the positive
    ''' owner. The collections must be filled before any reader runs, and the caller must pick the
    ''' reader whose layout matches the next record, because nothing here checks it.
    ''' </summary>
    Dim CizgiTipileri As Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Looked up directly by the stored multiline style number, with no fallback, so every style
    ''' number a multiline record names must be present as a key.
    ''' </summary>
    Dim mlStyles As Microsoft.VisualBasic.Collection
    Dim LayerList As Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Keyed by the positive block number as a string. Entries are cast to Block, and block members
    ''' add their Handle to its Objects.
    ''' </summary>
    Dim blocks As Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Read through each entry's Br member when a text record carries a nonzero AttributeNameID. An
    ''' ID of zero means the text has no attribute name.
    ''' </summary>
    Dim AttributeName As Microsoft.VisualBasic.Collection
    Dim ExtraList1 As Microsoft.VisualBasic.Collection
    Dim ExtraList2 As Microsoft.VisualBasic.Collection


#Region "Obje İşlemleri"

    ''' <summary>
    ''' Layout: an Integer DimText upper bound, then a Ver1Leader3 record. The steps follow
    ''' open_entities_Leader, except that GroupNo is also copied and the length is used as read.
    ''' </summary>
    Sub open_entities_Leader_yeni(ByVal Fileno As Integer)
        Dim _Layercolor As New AciColor(256)
        Dim _Owner As Integer = GetGlID()
        Dim n As Integer

        ' FileGet reads records only into value types, so Nothing here yields a default structure,
        ' not a null reference, and DimText can be sized right away.
        Dim Vobj2 As Ver1Leader3 = Nothing
        FileGet(Fileno, n)
        ' The array must be sized before the record read, which fills it at its current size. An n
        ' of 4 gives 5 bytes, and -1 gives an empty array.
        ReDim Vobj2.DimText(n)
        FileGet(Fileno, Vobj2)

        ' An empty point list leaves the record consumed but builds nothing. Any other record is
        ' indexed at points(2), so it must hold at least three points.
        If Vobj2.points.Count <> 0 Then
            Dim Style As Integer = 0
            ' When the X at index 2 equals -99009976, its Y carries the style, and the point is
            ' then moved onto the location at index 1. Assigning the Double Y to the Integer
            ' rounds half to even, so 2.5 becomes 2.
            If Vobj2.points(2).Location.X = -99009976 Then
                Style = Vobj2.points(2).Location.Y
                Vobj2.points(2).Location = Vobj2.points(1).Location
            End If

            ' A nonzero style stored in the record overrides any style taken from the point.
            If Not Vobj2.style = 0 Then
                Style = Vobj2.style
            End If

            If Vobj2.Color.T Then
                _Layercolor = New AciColor(Vobj2.Color.R, Vobj2.Color.G, Vobj2.Color.B)
            Else
                _Layercolor = New AciColor(Vobj2.Color.i)
            End If
            Dim _Layer As Layers = Nothing
            ' An unknown layer or line type number falls back to item 1, so both collections need
            ' at least one entry before this runs.
            If LayerList.Contains(Vobj2.Layer.ToString) Then _Layer = LayerList(Vobj2.Layer.ToString) Else _Layer = LayerList(1)
            Dim CizgiTipi As CizgiTipi = Nothing
            If CizgiTipileri.Contains(Vobj2.LineType.ToString) Then CizgiTipi = CizgiTipileri(Vobj2.LineType.ToString) Else CizgiTipi = CizgiTipileri(1)

            ' DimText holds UTF-8 bytes. Trim drops surrounding whitespace, so a text of spaces
            ' only becomes empty.
            Dim _Text2 As String = System.Text.Encoding.UTF8.GetString(Vobj2.DimText).Trim

            ' Id 0 marks a block member. For example, owner -5 files the handle under block "5".
            ' An owner of zero or above keeps the id from GetGlID.
            If Vobj2.owner < 0 Then
                _Owner = 0
            End If

            Dim LeaderObj As Leader = New Leader(18, _Owner, Vobj2.points, _Text2, _Layer, _Layercolor, False, CizgiTipi, Vobj2.LineWeight)
            LeaderObj._LineTypeScale = Vobj2.LineTypeScale
            LeaderObj.kalinlik = Vobj2.kalinlik
            LeaderObj.GroupNo = Vobj2.GroupNo
            LeaderObj.TypeAlt = Style
            ' DimDataUpdate runs before the first bounds update. The bounds are updated again
            ' after regen, so they follow the regenerated geometry.
            LeaderObj.DimDataUpdate()
            LeaderObj.BBoxupdate()
            LeaderObj.regen()
            LeaderObj.BBoxupdate()
            If _Owner = 0 Then
                ' A missing block key makes the Collection throw after the Leader has already been
                ' built and regenerated.
                DirectCast(blocks((-Vobj2.owner).ToString), Block).Objects.Add(LeaderObj.Handle)
            End If
            LeaderObj = Nothing

            Vobj2 = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Reads a whole Ver1Polyline record in one call, with no length prefix, and builds a Spline
    ''' with type code 14. Unlike the polyline readers, an empty point list is not skipped here.
    ''' </summary>
    Sub open_entities_Spline(ByVal Fileno As Integer)
        Dim _Layercolor As New AciColor(256)
        Dim _Owner As Integer = GetGlID()
        Dim Vobj2 As New Ver1Polyline()
        FileGet(Fileno, Vobj2)

        If Vobj2.Color.T Then
            _Layercolor = New AciColor(Vobj2.Color.R, Vobj2.Color.G, Vobj2.Color.B)
        Else
            _Layercolor = New AciColor(Vobj2.Color.i)
        End If
        Dim _Layer As Layers = Nothing
        If LayerList.Contains(Vobj2.Layer.ToString) Then _Layer = LayerList(Vobj2.Layer.ToString) Else _Layer = LayerList(1)
        Dim CizgiTipi As CizgiTipi = Nothing
        If CizgiTipileri.Contains(Vobj2.LineType.ToString) Then CizgiTipi = CizgiTipileri(Vobj2.LineType.ToString) Else CizgiTipi = CizgiTipileri(1)

        If Vobj2.owner < 0 Then
            _Owner = 0
        End If

        ' Closed goes to the constructor and is then set again through _Closed, after the fill
        ' settings.
        Dim PolylineObj As Spline = New Spline(14, _Owner, Vobj2.Points, Vobj2.Closed, _Layer, _Layercolor, False, CizgiTipi, Vobj2.LineWeight)
        PolylineObj.TypeAlt = Vobj2.TypeAlt
        PolylineObj._LineTypeScale = Vobj2.LineTypeScale
        PolylineObj.kalinlik = Vobj2.kalinlik

        PolylineObj._Filled = Vobj2.Filled
        If Vobj2.Fillcolor.T Then
            PolylineObj._Fillcolor = New AciColor(Vobj2.Fillcolor.R, Vobj2.Fillcolor.G, Vobj2.Fillcolor.B)
        Else
            PolylineObj._Fillcolor = New AciColor(Vobj2.Fillcolor.i)
        End If
        PolylineObj._Closed = Vobj2.Closed
        PolylineObj._Border = Vobj2.Border
        ' regenVertex runs before regen, and BBoxupdate runs last. Keeping this order means the
        ' bounds are taken after both regenerations.
        PolylineObj.regenVertex()
        PolylineObj.regen()
        PolylineObj.BBoxupdate()
        If _Owner = 0 Then
            DirectCast(blocks((-Vobj2.owner).ToString), Block).Objects.Add(PolylineObj.Handle)
        End If
        PolylineObj = Nothing

        Vobj2 = Nothing
    End Sub

    ''' <summary>
    ''' Reads a Ver1Polyline5 record in one call, with no length read first. It builds the same
    ''' Spline as open_entities_Spline and copies GroupNo as well.
    ''' </summary>
    Sub open_entities_Spline_yeni(ByVal Fileno As Integer)
        Dim _Layercolor As New AciColor(256)
        Dim _Owner As Integer = GetGlID()
        Dim Vobj2 As New Ver1Polyline5()
        FileGet(Fileno, Vobj2)

        If Vobj2.Color.T Then
            _Layercolor = New AciColor(Vobj2.Color.R, Vobj2.Color.G, Vobj2.Color.B)
        Else
            _Layercolor = New AciColor(Vobj2.Color.i)
        End If
        Dim _Layer As Layers = Nothing
        If LayerList.Contains(Vobj2.Layer.ToString) Then _Layer = LayerList(Vobj2.Layer.ToString) Else _Layer = LayerList(1)
        Dim CizgiTipi As CizgiTipi = Nothing
        If CizgiTipileri.Contains(Vobj2.LineType.ToString) Then CizgiTipi = CizgiTipileri(Vobj2.LineType.ToString) Else CizgiTipi = CizgiTipileri(1)

        If Vobj2.owner < 0 Then
            _Owner = 0
        End If

        Dim PolylineObj As Spline = New Spline(14, _Owner, Vobj2.Points, Vobj2.Closed, _Layer, _Layercolor, False, CizgiTipi, Vobj2.LineWeight)
        PolylineObj.TypeAlt = Vobj2.TypeAlt
        PolylineObj._LineTypeScale = Vobj2.LineTypeScale
        PolylineObj.kalinlik = Vobj2.kalinlik

        PolylineObj._Filled = Vobj2.Filled
        If Vobj2.Fillcolor.T Then
            PolylineObj._Fillcolor = New AciColor(Vobj2.Fillcolor.R, Vobj2.Fillcolor.G, Vobj2.Fillcolor.B)
        Else
            PolylineObj._Fillcolor = New AciColor(Vobj2.Fillcolor.i)
        End If
        PolylineObj._Closed = Vobj2.Closed
        PolylineObj._Border = Vobj2.Border
        PolylineObj.GroupNo = Vobj2.GroupNo
        PolylineObj.regenVertex()
        PolylineObj.regen()
        PolylineObj.BBoxupdate()


        If _Owner = 0 Then
            DirectCast(blocks((-Vobj2.owner).ToString), Block).Objects.Add(PolylineObj.Handle)
        End If
        PolylineObj = Nothing

        Vobj2 = Nothing
    End Sub


    ''' <summary>
    ''' Reads a whole Ver1Multiline record in one call and builds a MultiLine with type code 3.
    ''' Layer and line type fall back to item 1, but the multiline style does not.
    ''' </summary>
    Sub open_entities_multiline(ByVal Fileno As Integer)
        Dim _Layercolor As New AciColor(256)
        Dim _Owner As Integer = GetGlID()
        Dim Vobj2 As New Ver1Multiline()
        FileGet(Fileno, Vobj2)

        If Vobj2.Color.T Then
            _Layercolor = New AciColor(Vobj2.Color.R, Vobj2.Color.G, Vobj2.Color.B)
        Else
            _Layercolor = New AciColor(Vobj2.Color.i)
        End If
        Dim _Layer As Layers = Nothing
        If LayerList.Contains(Vobj2.Layer.ToString) Then _Layer = LayerList(Vobj2.Layer.ToString) Else _Layer = LayerList(1)
        Dim CizgiTipi As CizgiTipi = Nothing
        If CizgiTipileri.Contains(Vobj2.LineType.ToString) Then CizgiTipi = CizgiTipileri(Vobj2.LineType.ToString) Else CizgiTipi = CizgiTipileri(1)

        If Vobj2.owner < 0 Then
            _Owner = 0
        End If

        Dim PolylineObj As MultiLine = New MultiLine(3, _Owner, Vobj2.Points, Vobj2.Closed, _Layer, _Layercolor, False, CizgiTipi, Vobj2.LineWeight)
        PolylineObj.TypeAlt = Vobj2.TypeAlt
        PolylineObj._LineTypeScale = Vobj2.LineTypeScale
        PolylineObj.kalinlik = Vobj2.kalinlik

        PolylineObj._Filled = Vobj2.Filled
        If Vobj2.Fillcolor.T Then
            PolylineObj._Fillcolor = New AciColor(Vobj2.Fillcolor.R, Vobj2.Fillcolor.G, Vobj2.Fillcolor.B)
        Else
            PolylineObj._Fillcolor = New AciColor(Vobj2.Fillcolor.i)
        End If
        PolylineObj._closed = Vobj2.Closed
        PolylineObj._Border = Vobj2.Border
        ' The style number is looked up in mlStyles with no Contains check. A missing key makes
        ' the Collection throw after the MultiLine is created, but before regen and before any
        ' block entry.
        PolylineObj.mlStyle = mlStyles(Vobj2.mlStyle.ToString)

        PolylineObj.regen()
        PolylineObj.BBoxupdate()

        If _Owner = 0 Then
            DirectCast(blocks((-Vobj2.owner).ToString), Block).Objects.Add(PolylineObj.Handle)
        End If

        PolylineObj = Nothing

        Vobj2 = Nothing
    End Sub

    ''' <summary>
    ''' Same steps as open_entities_multiline, using a Ver1Multiline2 record and also copying
    ''' GroupNo.
    ''' </summary>
    Sub open_entities_multiline_yeni(ByVal Fileno As Integer)
        Dim _Layercolor As New AciColor(256)
        Dim _Owner As Integer = GetGlID()
        Dim Vobj2 As New Ver1Multiline2()
        FileGet(Fileno, Vobj2)

        If Vobj2.Color.T Then
            _Layercolor = New AciColor(Vobj2.Color.R, Vobj2.Color.G, Vobj2.Color.B)
        Else
            _Layercolor = New AciColor(Vobj2.Color.i)
        End If
        Dim _Layer As Layers = Nothing
        If LayerList.Contains(Vobj2.Layer.ToString) Then _Layer = LayerList(Vobj2.Layer.ToString) Else _Layer = LayerList(1)
        Dim CizgiTipi As CizgiTipi = Nothing
        If CizgiTipileri.Contains(Vobj2.LineType.ToString) Then CizgiTipi = CizgiTipileri(Vobj2.LineType.ToString) Else CizgiTipi = CizgiTipileri(1)

        If Vobj2.owner < 0 Then
            _Owner = 0
        End If

        Dim PolylineObj As MultiLine = New MultiLine(3, _Owner, Vobj2.Points, Vobj2.Closed, _Layer, _Layercolor, False, CizgiTipi, Vobj2.LineWeight)
        PolylineObj.TypeAlt = Vobj2.TypeAlt
        PolylineObj._LineTypeScale = Vobj2.LineTypeScale
        PolylineObj.kalinlik = Vobj2.kalinlik

        PolylineObj._Filled = Vobj2.Filled
        If Vobj2.Fillcolor.T Then
            PolylineObj._Fillcolor = New AciColor(Vobj2.Fillcolor.R, Vobj2.Fillcolor.G, Vobj2.Fillcolor.B)
        Else
            PolylineObj._Fillcolor = New AciColor(Vobj2.Fillcolor.i)
        End If
        PolylineObj._closed = Vobj2.Closed
        PolylineObj._Border = Vobj2.Border
        PolylineObj.GroupNo = Vobj2.GroupNo
        PolylineObj.mlStyle = mlStyles(Vobj2.mlStyle.ToString)

        PolylineObj.regen()
        PolylineObj.BBoxupdate()

        If _Owner = 0 Then
            DirectCast(blocks((-Vobj2.owner).ToString), Block).Objects.Add(PolylineObj.Handle)
        End If

        PolylineObj = Nothing

        Vobj2 = Nothing
    End Sub

    ''' <summary>
    ''' Layout: an Integer textStr upper bound, then a Ver1Text record. Both reads happen before the
    ''' Try, so a read failure reaches the caller. Any failure while building the object is traced
    ''' and swallowed. Because the record is already consumed by then, the next record still starts
    ''' at the right position.
    ''' </summary>
    Sub open_entities_text(ByVal Fileno As Integer)
        Dim _Layercolor As New AciColor(256)
        Dim _Owner As Integer = GetGlID()
        Dim Vobj2 As New Ver1Text()
        Dim l As Integer
        FileGet(Fileno, l)
        ' An l of 3 allocates 4 bytes, and -1 allocates none, which gives an empty text.
        ReDim Vobj2.textStr(l)
        FileGet(Fileno, Vobj2)
        Try

            If Vobj2.Color.T Then
                _Layercolor = New AciColor(Vobj2.Color.R, Vobj2.Color.G, Vobj2.Color.B)
            Else
                _Layercolor = New AciColor(Vobj2.Color.i)
            End If
            Dim _Layer As Layers = Nothing
            If LayerList.Contains(Vobj2.Layer.ToString) Then _Layer = LayerList(Vobj2.Layer.ToString) Else _Layer = LayerList(1)
            Dim CizgiTipi As CizgiTipi = Nothing
            If CizgiTipileri.Contains(Vobj2.LineType.ToString) Then CizgiTipi = CizgiTipileri(Vobj2.LineType.ToString) Else CizgiTipi = CizgiTipileri(1)

            Dim TextStyle As TextStylesInfo = Nothing
            ' An unknown text style falls back to item 1, as layers and line types do.
            If TextStyles.Contains(Vobj2.TextStyle.ToString) Then TextStyle = TextStyles(Vobj2.TextStyle.ToString) Else TextStyle = TextStyles(1)

            Dim _Text2 As String = System.Text.Encoding.UTF8.GetString(Vobj2.textStr).Trim

            If Vobj2.owner < 0 Then
                _Owner = 0
            End If

            ' Builds a TextObj with type code 7 at the stored origin, using the stored font size
            ' and angle.
            Dim TextObj As TextObj = New TextObj(Vobj2.Origin, 7, _Owner, _Layer, _Layercolor, CizgiTipi, Vobj2.LineWeight, TextStyle, Vobj2.FontSize, _Text2, Vobj2.Angle, False)
            TextObj.TypeAlt = Vobj2.TypeAlt
            TextObj._LineTypeScale = Vobj2.LineTypeScale
            TextObj.kalinlik = Vobj2.kalinlik
            TextObj._Filled = Vobj2.Filled
            If Vobj2.Fillcolor.T Then
                TextObj._Fillcolor = New AciColor(Vobj2.Fillcolor.R, Vobj2.Fillcolor.G, Vobj2.Fillcolor.B)
            Else
                TextObj._Fillcolor = New AciColor(Vobj2.Fillcolor.i)
            End If
            TextObj._Border = Vobj2.Border
            TextObj.Scale = Vobj2.Scale
            TextObj.regen()
            TextObj.BBoxupdate()

            ' AttributeName is set after regen and the bounds update. A nonzero ID missing from
            ' AttributeName throws into the Catch below, so the block entry that follows is
            ' skipped for that text.
            If Vobj2.AttributeNameID <> 0 Then
                TextObj.AttributeName = AttributeName(Vobj2.AttributeNameID.ToString).Br
            End If
            If _Owner = 0 Then
                DirectCast(blocks((-Vobj2.owner).ToString), Block).Objects.Add(TextObj.Handle)
            End If

        Catch ex As Exception
            ' The trace names this method and the full exception, and loading goes on with the
            ' next record.
            System.Diagnostics.Trace.TraceError("open_entities_text: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as open_entities_text for a Ver2Text record, which adds Uniqid and EtiketTipi;
    ''' both are copied before regen.
    ''' </summary>
    Sub open_entities_text2(ByVal Fileno As Integer)
        Dim _Layercolor As New AciColor(256)
        Dim _Owner As Integer = GetGlID()
        Dim Vobj2 As New Ver2Text()
        Dim l As Integer
        FileGet(Fileno, l)
        ReDim Vobj2.textStr(l)
        FileGet(Fileno, Vobj2)
        Try

            If Vobj2.Color.T Then
                _Layercolor = New AciColor(Vobj2.Color.R, Vobj2.Color.G, Vobj2.Color.B)
            Else
                _Layercolor = New AciColor(Vobj2.Color.i)
            End If
            Dim _Layer As Layers = Nothing
            If LayerList.Contains(Vobj2.Layer.ToString) Then _Layer = LayerList(Vobj2.Layer.ToString) Else _Layer = LayerList(1)
            Dim CizgiTipi As CizgiTipi = Nothing
            If CizgiTipileri.Contains(Vobj2.LineType.ToString) Then CizgiTipi = CizgiTipileri(Vobj2.LineType.ToString) Else CizgiTipi = CizgiTipileri(1)

            Dim TextStyle As TextStylesInfo = Nothing
            If TextStyles.Contains(Vobj2.TextStyle.ToString) Then TextStyle = TextStyles(Vobj2.TextStyle.ToString) Else TextStyle = TextStyles(1)

            Dim _Text2 As String = System.Text.Encoding.UTF8.GetString(Vobj2.textStr).Trim

            If Vobj2.owner < 0 Then
                _Owner = 0
            End If

            Dim TextObj As TextObj = New TextObj(Vobj2.Origin, 7, _Owner, _Layer, _Layercolor, CizgiTipi, Vobj2.LineWeight, TextStyle, Vobj2.FontSize, _Text2, Vobj2.Angle, False)
            TextObj.TypeAlt = Vobj2.TypeAlt
            TextObj._LineTypeScale = Vobj2.LineTypeScale
            TextObj.kalinlik = Vobj2.kalinlik
            TextObj._Filled = Vobj2.Filled
            If Vobj2.Fillcolor.T Then
                TextObj._Fillcolor = New AciColor(Vobj2.Fillcolor.R, Vobj2.Fillcolor.G, Vobj2.Fillcolor.B)
            Else
                TextObj._Fillcolor = New AciColor(Vobj2.Fillcolor.i)
            End If
            TextObj._Border = Vobj2.Border
            TextObj.Scale = Vobj2.Scale
            TextObj.Uniqid = Vobj2.Uniqid
            TextObj.EtiketTipi = Vobj2.EtiketTipi

            TextObj.regen()
            TextObj.BBoxupdate()

            If Vobj2.AttributeNameID <> 0 Then
                TextObj.AttributeName = AttributeName(Vobj2.AttributeNameID.ToString).Br
            End If
            If _Owner = 0 Then
                DirectCast(blocks((-Vobj2.owner).ToString), Block).Objects.Add(TextObj.Handle)
            End If

        Catch ex As Exception
            System.Diagnostics.Trace.TraceError("open_entities_text2: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as open_entities_text2 for a Ver2Text3 record, which adds GroupNo on top of
    ''' Uniqid and EtiketTipi.
    ''' </summary>
    Sub open_entities_text_yeni(ByVal Fileno As Integer)
        Dim _Layercolor As New AciColor(256)
        Dim _Owner As Integer = GetGlID()
        Dim Vobj2 As New Ver2Text3()
        Dim l As Integer
        FileGet(Fileno, l)
        ReDim Vobj2.textStr(l)
        FileGet(Fileno, Vobj2)
        Try

            If Vobj2.Color.T Then
                _Layercolor = New AciColor(Vobj2.Color.R, Vobj2.Color.G, Vobj2.Color.B)
            Else
                _Layercolor = New AciColor(Vobj2.Color.i)
            End If
            Dim _Layer As Layers = Nothing
            If LayerList.Contains(Vobj2.Layer.ToString) Then _Layer = LayerList(Vobj2.Layer.ToString) Else _Layer = LayerList(1)
            Dim CizgiTipi As CizgiTipi = Nothing
            If CizgiTipileri.Contains(Vobj2.LineType.ToString) Then CizgiTipi = CizgiTipileri(Vobj2.LineType.ToString) Else CizgiTipi = CizgiTipileri(1)

            Dim TextStyle As TextStylesInfo = Nothing
            If TextStyles.Contains(Vobj2.TextStyle.ToString) Then TextStyle = TextStyles(Vobj2.TextStyle.ToString) Else TextStyle = TextStyles(1)

            Dim _Text2 As String = System.Text.Encoding.UTF8.GetString(Vobj2.textStr).Trim

            If Vobj2.owner < 0 Then
                _Owner = 0
            End If

            Dim TextObj As TextObj = New TextObj(Vobj2.Origin, 7, _Owner, _Layer, _Layercolor, CizgiTipi, Vobj2.LineWeight, TextStyle, Vobj2.FontSize, _Text2, Vobj2.Angle, False)
            TextObj.TypeAlt = Vobj2.TypeAlt
            TextObj._LineTypeScale = Vobj2.LineTypeScale
            TextObj.kalinlik = Vobj2.kalinlik
            TextObj._Filled = Vobj2.Filled
            If Vobj2.Fillcolor.T Then
                TextObj._Fillcolor = New AciColor(Vobj2.Fillcolor.R, Vobj2.Fillcolor.G, Vobj2.Fillcolor.B)
            Else
                TextObj._Fillcolor = New AciColor(Vobj2.Fillcolor.i)
            End If
            TextObj._Border = Vobj2.Border
            TextObj.Scale = Vobj2.Scale
            TextObj.Uniqid = Vobj2.Uniqid
            TextObj.EtiketTipi = Vobj2.EtiketTipi
            TextObj.GroupNo = Vobj2.GroupNo

            TextObj.regen()
            TextObj.BBoxupdate()

            If Vobj2.AttributeNameID <> 0 Then
                TextObj.AttributeName = AttributeName(Vobj2.AttributeNameID.ToString).Br
            End If
            If _Owner = 0 Then
                DirectCast(blocks((-Vobj2.owner).ToString), Block).Objects.Add(TextObj.Handle)
            End If

        Catch ex As Exception
            System.Diagnostics.Trace.TraceError("open_entities_text_yeni: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same prefix and Ver1Text record as open_entities_text, but builds an Mtext using the stored
    ''' line width, line spacing and attachment point. There is no Try, so any lookup failure, such
    ''' as a missing attribute name or block key, reaches the caller.
    ''' </summary>
    Sub open_entities_mtext(ByVal Fileno As Integer)
        Dim _Layercolor As New AciColor(256)
        Dim _Owner As Integer = GetGlID()
        Dim Vobj2 As New Ver1Text()
        Dim l As Integer
        FileGet(Fileno, l)
        ReDim Vobj2.textStr(l)
        FileGet(Fileno, Vobj2)

        If Vobj2.Color.T Then
            _Layercolor = New AciColor(Vobj2.Color.R, Vobj2.Color.G, Vobj2.Color.B)
        Else
            _Layercolor = New AciColor(Vobj2.Color.i)
        End If
        Dim _Layer As Layers = Nothing
        If LayerList.Contains(Vobj2.Layer.ToString) Then _Layer = LayerList(Vobj2.Layer.ToString) Else _Layer = LayerList(1)
        Dim CizgiTipi As CizgiTipi = Nothing
        If CizgiTipileri.Contains(Vobj2.LineType.ToString) Then CizgiTipi = CizgiTipileri(Vobj2.LineType.ToString) Else CizgiTipi = CizgiTipileri(1)
        Dim TextStyle As TextStylesInfo = Nothing
        ' The condition is inverted from the text readers, but the result is the same: a known
        ' style is used, and an unknown one falls back to item 1.
        If Not TextStyles.Contains(Vobj2.TextStyle.ToString) Then TextStyle = TextStyles(1) Else TextStyle = TextStyles(Vobj2.TextStyle.ToString)

        Dim _Text2 As String = System.Text.Encoding.UTF8.GetString(Vobj2.textStr).Trim

        If Vobj2.owner < 0 Then
            _Owner = 0
        End If

        ' _Text2 is already trimmed, so the second Trim leaves it unchanged.
        Dim TextObj As Mtext = New Mtext(Vobj2.Origin, _Owner, _Layer, _Layercolor, CizgiTipi, Vobj2.LineWeight, TextStyle, Vobj2.FontSize, _Text2.Trim, Vobj2.Angle, Vobj2.MLineWidth, Vobj2.MlineSpacing, Vobj2.AttachmentPoint)
        TextObj.TypeAlt = Vobj2.TypeAlt
        TextObj._LineTypeScale = Vobj2.LineTypeScale
        TextObj.kalinlik = Vobj2.kalinlik
        TextObj._Filled = Vobj2.Filled
        If Vobj2.Fillcolor.T Then
            TextObj._Fillcolor = New AciColor(Vobj2.Fillcolor.R, Vobj2.Fillcolor.G, Vobj2.Fillcolor.B)
        Else
            TextObj._Fillcolor = New AciColor(Vobj2.Fillcolor.i)
        End If
        TextObj._Border = Vobj2.Border
        TextObj.Scale = Vobj2.Scale
        TextObj.regen()
        TextObj.BBoxupdate()

        If Vobj2.AttributeNameID <> 0 Then
            TextObj.AttributeName = AttributeName(Vobj2.AttributeNameID.ToString).Br
        End If
        If _Owner = 0 Then
            DirectCast(blocks((-Vobj2.owner).ToString), Block).Objects.Add(TextObj.Handle)
        End If

    End Sub

    ''' <summary>
    ''' Reads the full Ver2Text3 record, as open_entities_text_yeni does, so the file stays aligned.
    ''' Of the fields that record adds, only GroupNo is copied to the Mtext.
    ''' </summary>
    Sub open_entities_mtext_yeni(ByVal Fileno As Integer)
        Dim _Layercolor As New AciColor(256)
        Dim _Owner As Integer = GetGlID()
        Dim Vobj2 As New Ver2Text3()
        Dim l As Integer
        FileGet(Fileno, l)
        ReDim Vobj2.textStr(l)
        FileGet(Fileno, Vobj2)

        If Vobj2.Color.T Then
            _Layercolor = New AciColor(Vobj2.Color.R, Vobj2.Color.G, Vobj2.Color.B)
        Else
            _Layercolor = New AciColor(Vobj2.Color.i)
        End If
        Dim _Layer As Layers = Nothing
        If LayerList.Contains(Vobj2.Layer.ToString) Then _Layer = LayerList(Vobj2.Layer.ToString) Else _Layer = LayerList(1)
        Dim CizgiTipi As CizgiTipi = Nothing
        If CizgiTipileri.Contains(Vobj2.LineType.ToString) Then CizgiTipi = CizgiTipileri(Vobj2.LineType.ToString) Else CizgiTipi = CizgiTipileri(1)
        Dim TextStyle As TextStylesInfo = Nothing
        If Not TextStyles.Contains(Vobj2.TextStyle.ToString) Then TextStyle = TextStyles(1) Else TextStyle = TextStyles(Vobj2.TextStyle.ToString)

        Dim _Text2 As String = System.Text.Encoding.UTF8.GetString(Vobj2.textStr).Trim

        If Vobj2.owner < 0 Then
            _Owner = 0
        End If

        Dim TextObj As Mtext = New Mtext(Vobj2.Origin, _Owner, _Layer, _Layercolor, CizgiTipi, Vobj2.LineWeight, TextStyle, Vobj2.FontSize, _Text2.Trim, Vobj2.Angle, Vobj2.MLineWidth, Vobj2.MlineSpacing, Vobj2.AttachmentPoint)
        TextObj.TypeAlt = Vobj2.TypeAlt
        TextObj._LineTypeScale = Vobj2.LineTypeScale
        TextObj.kalinlik = Vobj2.kalinlik
        TextObj._Filled = Vobj2.Filled
        If Vobj2.Fillcolor.T Then
            TextObj._Fillcolor = New AciColor(Vobj2.Fillcolor.R, Vobj2.Fillcolor.G, Vobj2.Fillcolor.B)
        Else
            TextObj._Fillcolor = New AciColor(Vobj2.Fillcolor.i)
        End If
        TextObj._Border = Vobj2.Border
        TextObj.Scale = Vobj2.Scale
        TextObj.GroupNo = Vobj2.GroupNo
        TextObj.regen()
        TextObj.BBoxupdate()

        ' As in the text readers, an ID of zero leaves AttributeName unset. Here a missing nonzero
        ' ID throws straight to the caller.
        If Vobj2.AttributeNameID <> 0 Then
            TextObj.AttributeName = AttributeName(Vobj2.AttributeNameID.ToString).Br
        End If
        If _Owner = 0 Then
            DirectCast(blocks((-Vobj2.owner).ToString), Block).Objects.Add(TextObj.Handle)
        End If

    End Sub


#End Region

End Class
