' Reads polyline, leader, spline, multiline and text records from an open VB file number and
' rebuilds drawing objects from them. Most readers follow the same path. For variable-length
' records they first read an Integer bound and check it against the file length with
' DiziBoyutunuDogrula, then size the record's byte array and read the whole structure with
' FileGet. The record's T flag picks RGB or indexed color, and layer, line type and text style are
' looked up by the string form of the record's number, with item 1 as the fallback. A negative
' owner gives the object ID 0 and puts its handle into the block stored under the negated owner
' key. Every read advances the shared file position, so calls must follow the file's record layout
' exactly.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms
Imports ObjLib.SaveFileClass0

Partial Public Class SaveFileClass0


    ''' <summary>
    ''' Collection searched by the string form of a text record's AttributeNameID; the property
    ''' named by ama.amq.Br() is then read from the found item late-bound.
    ''' </summary>
    Private E As Collection
    Private eCollection As Collection

    ''' <summary>
    ''' Checks a byte-array upper bound read from the file before it reaches ReDim. A bound of -1 is
    ''' allowed and gives an empty array, and the bound must be below the file length from LOF, so
    ''' the array never holds more bytes than the whole file. Example: for a 500-byte file, 499
    ''' passes (500 elements) and 500 throws InvalidDataException.
    ''' </summary>
    Private Shared Sub DiziBoyutunuDogrula(ByVal Fileno As Integer, ByVal ustIndis As Integer)
        If ustIndis < -1 OrElse ustIndis >= LOF(Fileno) Then
            Throw New System.IO.InvalidDataException()
        End If
    End Sub

    ''' <summary>
    ''' Reads one bound-prefixed polyline record and creates a PolyLineObj from it. Despite its
    ''' name, the Integer read first is the upper bound of the label byte array, not a point count.
    ''' A record with no points is dropped only after it has been fully read.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811")> Public Sub open_entities_polyline3(ByVal Fileno As Integer)
        Dim cizgiRengi As New AciColor(256)
        Dim ID As Integer = GetGlID()
        Dim Entity As New Ver1Polyline3
        Dim noktano As Integer
        FileGet(Fileno, noktano)


        DiziBoyutunuDogrula(Fileno, noktano)
        ' The label array is sized before the structure read, so FileGet has noktano + 1 bytes to
        ' fill; a bound of -1 leaves it empty.
        ReDim Entity.Etiket(noktano)
        FileGet(Fileno, Entity)
        ' The early exit comes after the whole record has been consumed, so the file position is
        ' already at the next record.
        If Entity.Points.Count = 0 Then Exit Sub

        ' With T set the record carries explicit R, G, B values; otherwise i is used as a color
        ' index. The initial AciColor(256) is replaced on both branches.
        If Entity.Color.T = True Then
            cizgiRengi = New AciColor(Entity.Color.R, Entity.Color.G, Entity.Color.B)
        Else
            cizgiRengi = New AciColor(Entity.Color.i)
        End If

        Dim katman As Layers = Nothing

            ' The layer is matched by the string form of its number; an unknown number falls back
            ' to c(1) instead of failing.
            If c.Contains(Entity.Layer.ToString) Then
                katman = c(Entity.Layer.ToString)
            Else
                katman = c(1)
            End If

            Dim cizgiTipi As CizgiTipi = Nothing

            ' Same rule for the line type, with a(1) as the fallback.
            If a.Contains(Entity.LineType.ToString) Then
                cizgiTipi = a(Entity.LineType.ToString)
            Else
                cizgiTipi = a(1)
            End If

            ' A negative owner marks a record that belongs to a block: the object gets ID 0, and
            ' after regen its handle is added to that block.
            If Entity.owner < 0 Then ID = 0
            Dim plv As PolyLineObj = New PolyLineObj(3, ID, Entity.Points, Entity.Closed, katman, cizgiRengi, False, cizgiTipi, Entity.LineWeight)

            plv.TypeAlt = Entity.TypeAlt
            plv._LineTypeScale = Entity.LineTypeScale
            plv.kalinlik = Entity.kalinlik
            plv._Filled = Entity.Filled
            If Entity.Fillcolor.T = True Then
                plv._Fillcolor = New AciColor(Entity.Fillcolor.R, Entity.Fillcolor.G, Entity.Fillcolor.B)
            Else
                plv._Fillcolor = New AciColor(Entity.Fillcolor.i)
            End If
            plv._alpha = Entity.alpha
            plv._Closed = Entity.Closed
            plv._Border = Entity.Border
            ' Label bytes are decoded as UTF-8 and trimmed of surrounding white space before being
            ' stored.
            plv.Etiket = Encoding.UTF8.GetString(Entity.Etiket).Trim

            ' regen and BBoxupdate run only after all properties are copied, so both see the final
            ' settings.
            plv.regen()
            plv.BBoxupdate()
            If ID = 0 Then
                ' The owner is negated to form the block key: owner -5 gives key "5". The cast
                ' requires that item to be a Block.
                CType(d.Item((0 - Entity.owner).ToString), Block).Objects.Add(plv.Handle)
            End If
            plv = Nothing
            Entity = Nothing
    End Sub


    ''' <summary>
    ''' Reads the same record layout as open_entities_polyline3, then an attribute list that follows
    ''' it in the file. That list is a count, then for each attribute an insert point, a name and a
    ''' default value (each a bound-prefixed UTF-8 byte array), and a type.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811")> Public Sub open_entities_polyline4(ByVal Fileno As Integer)
        Dim cizgiRengi As New AciColor(256)
        Dim ID As Integer = GetGlID()
        Dim Entity As New Ver1Polyline3
        Dim noktano As Integer
        FileGet(Fileno, noktano)

        DiziBoyutunuDogrula(Fileno, noktano)
        ReDim Entity.Etiket(noktano)
        FileGet(Fileno, Entity)
        If Entity.Points.Count = 0 Then Exit Sub


        If Entity.Color.T = True Then
            cizgiRengi = New AciColor(Entity.Color.R, Entity.Color.G, Entity.Color.B)
        Else
            cizgiRengi = New AciColor(Entity.Color.i)
        End If
        Dim katman As Layers = Nothing

            If c.Contains(Entity.Layer.ToString) Then
                katman = c(Entity.Layer.ToString)
            Else
                katman = c(1)
            End If

            Dim cizgiTipi As CizgiTipi = Nothing

            If a.Contains(Entity.LineType.ToString) Then
                cizgiTipi = a(Entity.LineType.ToString)
            Else
                cizgiTipi = a(1)
            End If

            If Entity.owner < 0 Then ID = 0

        Dim plv As PolyLineObj = New PolyLineObj(3, ID, Entity.Points, Entity.Closed, katman, cizgiRengi, False, cizgiTipi, Entity.LineWeight)
        plv.TypeAlt = Entity.TypeAlt
        plv._LineTypeScale = Entity.LineTypeScale
        plv.kalinlik = Entity.kalinlik
        plv._Filled = Entity.Filled
        If Entity.Fillcolor.T = True Then
            plv._Fillcolor = New AciColor(Entity.Fillcolor.R, Entity.Fillcolor.G, Entity.Fillcolor.B)
        Else
            plv._Fillcolor = New AciColor(Entity.Fillcolor.i)
        End If
        plv._alpha = Entity.alpha
        plv._Closed = Entity.Closed
        plv._Border = Entity.Border
        plv.Etiket = Encoding.UTF8.GetString(Entity.Etiket).Trim
        ' A label that differs from the value returned by ama.amq.BH() turns label display on; an
        ' equal label leaves _showlabel as the constructor set it.
        If plv.Etiket <> ama.amq.BH() Then
            plv._showlabel = True
        End If

        ' Objects whose TypeAlt is EntityType.iletken get one extra attribute, named by
        ' ama.amq.aEL() and with no default value. It is added before any attributes read from the
        ' file.
        If plv.TypeAlt = EntityType.iletken Then
            Dim nitem As New AttributeStructureShort
            nitem.Name = ama.amq.aEL()
            nitem.DefaultValue = Nothing
            plv.AddAttribute(nitem)
        End If

        plv.regen()
            plv.BBoxupdate()
            If ID = 0 Then
                CType(d.Item((0 - Entity.owner).ToString), Block).Objects.Add(plv.Handle)
            End If

        Dim baslik As Integer = 0
        Dim say As Integer = 0
        ' The attribute count comes straight after the polyline record; a count of 0 or less skips
        ' the loop and reads nothing more.
        FileGet(Fileno, say)
        For j = 1 To say
            Dim nitem As New AttributeStructureShort
            FileGet(Fileno, nitem.InsertPt)
            ' Each string is stored as an array upper bound followed by its bytes, so a bound of 3
            ' reads 4 bytes. The bound is checked before ReDim, as the label bound is.
            FileGet(Fileno, baslik)
            Dim pat1() As Byte
            DiziBoyutunuDogrula(Fileno, baslik)
            ReDim pat1(baslik)
            ' pat1 is a plain byte array, so FileGet reads as many bytes as the array currently
            ' holds.
            FileGet(Fileno, pat1)
            nitem.Name = Encoding.UTF8.GetString(pat1).Trim
            FileGet(Fileno, baslik)
            Dim pat2() As Byte
            DiziBoyutunuDogrula(Fileno, baslik)
            ReDim pat2(baslik)
            FileGet(Fileno, pat2)
            nitem.DefaultValue = Encoding.UTF8.GetString(pat2).Trim
            ' Type is the last field of an attribute entry; the next iteration starts at the
            ' following entry's insert point.
            FileGet(Fileno, nitem.Type)
            ' Attributes are added in file order, each one only after all of its fields are
            ' filled.
            plv.AddAttribute(nitem)
            nitem = Nothing
        Next

        plv = Nothing
        Entity = Nothing
    End Sub

    ''' <summary>
    ''' Same reading and construction as open_entities_polyline3; the only difference is that the
    ''' finished polyline is also kept in cjk.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811")> Public Sub open_entities_polyline5(ByVal Fileno As Integer)
        Dim cizgiRengi As New AciColor(256)
        Dim ID As Integer = GetGlID()
        Dim Entity As New Ver1Polyline3
        Dim noktano As Integer
        FileGet(Fileno, noktano)


        DiziBoyutunuDogrula(Fileno, noktano)
        ReDim Entity.Etiket(noktano)
        FileGet(Fileno, Entity)
        If Entity.Points.Count = 0 Then Exit Sub

        If Entity.Color.T = True Then
            cizgiRengi = New AciColor(Entity.Color.R, Entity.Color.G, Entity.Color.B)
        Else
            cizgiRengi = New AciColor(Entity.Color.i)
        End If

        Dim katman As Layers = Nothing

            If c.Contains(Entity.Layer.ToString) Then
                katman = c(Entity.Layer.ToString)
            Else
                katman = c(1)
            End If

            Dim cizgiTipi As CizgiTipi = Nothing

            If a.Contains(Entity.LineType.ToString) Then
                cizgiTipi = a(Entity.LineType.ToString)
            Else
                cizgiTipi = a(1)
            End If

            If Entity.owner < 0 Then ID = 0
            Dim plv As PolyLineObj = New PolyLineObj(3, ID, Entity.Points, Entity.Closed, katman, cizgiRengi, False, cizgiTipi, Entity.LineWeight)


            plv.TypeAlt = Entity.TypeAlt
            plv._LineTypeScale = Entity.LineTypeScale
            plv.kalinlik = Entity.kalinlik
            plv._Filled = Entity.Filled
            If Entity.Fillcolor.T = True Then
                plv._Fillcolor = New AciColor(Entity.Fillcolor.R, Entity.Fillcolor.G, Entity.Fillcolor.B)
            Else
                plv._Fillcolor = New AciColor(Entity.Fillcolor.i)
            End If
            plv._alpha = Entity.alpha
            plv._Closed = Entity.Closed
            plv._Border = Entity.Border
            plv.Etiket = Encoding.UTF8.GetString(Entity.Etiket).Trim
            plv.regen()
            plv.BBoxupdate()
            If ID = 0 Then
                CType(d.Item((0 - Entity.owner).ToString), Block).Objects.Add(plv.Handle)
            End If
            ' cjk keeps a reference to the new polyline after the local is cleared, so the last
            ' polyline read by this method stays reachable there.
            cjk = plv
            plv = Nothing
            Entity = Nothing
    End Sub

    ''' <summary>
    ''' Reads a Ver1Polyline4 record, which carries OzelMesafe besides the fields the earlier
    ''' polyline readers use. The value is copied into OzelMetre, and the result is left in cjk as
    ''' open_entities_polyline5 does.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811")> Public Sub open_entities_polyline6(ByVal Fileno As Integer)
        Dim cizgiRengi As New AciColor(256)
        Dim ID As Integer = GetGlID()
        Dim Entity As New Ver1Polyline4
        Dim noktano As Integer
        FileGet(Fileno, noktano)

        DiziBoyutunuDogrula(Fileno, noktano)
        ReDim Entity.Etiket(noktano)
        FileGet(Fileno, Entity)
        If Entity.Points.Count = 0 Then Exit Sub


        If Entity.Color.T = True Then
            cizgiRengi = New AciColor(Entity.Color.R, Entity.Color.G, Entity.Color.B)
        Else
            cizgiRengi = New AciColor(Entity.Color.i)
        End If
        Dim katman As Layers = Nothing

            If c.Contains(Entity.Layer.ToString) Then
                katman = c(Entity.Layer.ToString)
            Else
                katman = c(1)
            End If

            Dim cizgiTipi As CizgiTipi = Nothing

            If a.Contains(Entity.LineType.ToString) Then
                cizgiTipi = a(Entity.LineType.ToString)
            Else
                cizgiTipi = a(1)
            End If

            If Entity.owner < 0 Then ID = 0

        Dim plv As PolyLineObj = New PolyLineObj(3, ID, Entity.Points, Entity.Closed, katman, cizgiRengi, False, cizgiTipi, Entity.LineWeight)
        plv.TypeAlt = Entity.TypeAlt
        plv._LineTypeScale = Entity.LineTypeScale
        plv.kalinlik = Entity.kalinlik
        plv._Filled = Entity.Filled
        If Entity.Fillcolor.T = True Then
            plv._Fillcolor = New AciColor(Entity.Fillcolor.R, Entity.Fillcolor.G, Entity.Fillcolor.B)
        Else
            plv._Fillcolor = New AciColor(Entity.Fillcolor.i)
        End If
        plv._alpha = Entity.alpha
        plv._Closed = Entity.Closed
        plv._Border = Entity.Border
        plv.Etiket = Encoding.UTF8.GetString(Entity.Etiket).Trim
        plv.OzelMetre = Entity.OzelMesafe
        plv.regen()
            plv.BBoxupdate()
            If ID = 0 Then
                CType(d.Item((0 - Entity.owner).ToString), Block).Objects.Add(plv.Handle)
            End If
            cjk = plv
            plv = Nothing
            Entity = Nothing
    End Sub

    ''' <summary>
    ''' Reads a leader record whose leading Integer bounds the DimText byte array, then builds a
    ''' Leader from its points and decoded text. TypeAlt does not come from a record field. It is
    ''' taken from the third point's Y when that point's X holds one exact value, and is 0
    ''' otherwise.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811")> Public Sub open_entities_Leader(ByVal Fileno As Integer)
        Dim cizgiRengi As New AciColor(256)
        Dim ID As Integer = GetGlID()
        Dim Entity As New Ver1Leader
        Dim noktano As Integer
        FileGet(Fileno, noktano)
        DiziBoyutunuDogrula(Fileno, noktano)
        ReDim Entity.DimText(noktano)

        FileGet(Fileno, Entity)
        If Entity.points.Count = 0 Then Exit Sub
        Dim Ok As Integer = 0
        ' When Points(2) has exactly this X, its Y is converted with CInt into the leader's
        ' TypeAlt (2.6 gives 3), and the point is moved onto Points(1) so that value does not
        ' remain in the geometry.
        If Entity.Points(2).Location.X = -9.9009976E+07 Then
            Ok = CInt(Entity.Points(2).Location.Y)
            Entity.Points(2).Location = Entity.Points(1).Location
        End If

        If Entity.Color.T = True Then
            cizgiRengi = New AciColor(Entity.Color.R, Entity.Color.G, Entity.Color.B)
        Else
            cizgiRengi = New AciColor(Entity.Color.i)
        End If
        Dim katman As Layers = Nothing

            If c.Contains(Entity.Layer.ToString) Then
                katman = c(Entity.Layer.ToString)
            Else
                katman = c(1)
            End If

            Dim cizgiTipi As CizgiTipi = Nothing

            If a.Contains(Entity.LineType.ToString) Then
                cizgiTipi = a(Entity.LineType.ToString)
            Else
                cizgiTipi = a(1)
            End If

            ' DimText is decoded as UTF-8 and trimmed before it is passed to the constructor.
            Dim etiket As String = Encoding.UTF8.GetString(Entity.DimText).Trim
            If Entity.owner < 0 Then ID = 0
            Dim leader As Leader = New Leader(18, ID, Entity.points, etiket, katman, cizgiRengi, False, cizgiTipi, Entity.LineWeight)
            leader._LineTypeScale = Entity.LineTypeScale
            leader.kalinlik = Entity.kalinlik
            leader.TypeAlt = Ok
            ' DimDataUpdate runs first, and BBoxupdate is called both before and after regen, so
            ' the stored box is refreshed once more after regeneration.
            leader.DimDataUpdate()
            leader.BBoxupdate()
            leader.regen()
            leader.BBoxupdate()
            If ID = 0 Then
                CType(d.Item((0 - Entity.owner).ToString), Block).Objects.Add(leader.Handle)
            End If
            leader = Nothing
            Entity = Nothing
    End Sub

    ''' <summary>
    ''' Reads a fixed Ver1Polyline record with no leading bound and builds a Spline. This reader has
    ''' no empty-points check, so a record without points still becomes an object.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811")> Public Sub open_entities_Spline(ByVal Fileno As Integer)
        Dim cizgiRengi As New AciColor(256)
        Dim ID As Integer = GetGlID()
        Dim Entity As New Ver1Polyline
        FileGet(Fileno, Entity)
        If Entity.Color.T = True Then
            cizgiRengi = New AciColor(Entity.Color.R, Entity.Color.G, Entity.Color.B)
        Else
            cizgiRengi = New AciColor(Entity.Color.i)
        End If

        Dim katman As Layers = Nothing

            If c.Contains(Entity.Layer.ToString) Then
                katman = c(Entity.Layer.ToString)
            Else
                katman = c(1)
            End If

            Dim cizgiTipi As CizgiTipi = Nothing

            If a.Contains(Entity.LineType.ToString) Then
                cizgiTipi = a(Entity.LineType.ToString)
            Else
                cizgiTipi = a(1)
            End If

            If Entity.owner < 0 Then ID = 0

        Dim spline As Spline = New Spline(14, ID, Entity.Points, Entity.Closed, katman, cizgiRengi, False, cizgiTipi, _
                                          Entity.LineWeight)
        spline.TypeAlt = Entity.TypeAlt
        spline._LineTypeScale = Entity.LineTypeScale
        spline.kalinlik = Entity.kalinlik
        spline._Filled = Entity.Filled
        If Entity.Fillcolor.T = True Then
            spline._Fillcolor = New AciColor(Entity.Fillcolor.R, Entity.Fillcolor.G, Entity.Fillcolor.B)
        Else
            spline._Fillcolor = New AciColor(Entity.Fillcolor.i)
        End If
        spline._Closed = Entity.Closed

        spline._Border = Entity.Border
        ' regenVertex is called before regen, so regen runs on the spline's regenerated vertices.
        spline.regenVertex()

        spline.regen()
        spline.BBoxupdate()
        If ID = 0 Then
            CType(d.Item((0 - Entity.owner).ToString), Block).Objects.Add(spline.Handle)
        End If
        spline = Nothing

        Entity = Nothing
    End Sub

    ''' <summary>
    ''' Reads a Ver1Multiline record without a leading bound and builds a MultiLine. Its style is
    ''' taken from B by the string form of mlStyle and cast to MultilineStructure. Unlike the layer
    ''' and line type, this lookup has no Contains check or fallback.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811")> Public Sub open_entities_multiline(ByVal Fileno As Integer)
        Dim cizgiRengi As New AciColor(256)
        Dim ID As Integer = GetGlID()
        Dim Entity As New Ver1Multiline
        FileGet(Fileno, Entity)
        If Entity.Color.T = True Then
            cizgiRengi = New AciColor(Entity.Color.R, Entity.Color.G, Entity.Color.B)
        Else
            cizgiRengi = New AciColor(Entity.Color.i)
        End If

        Dim katman As Layers = Nothing

            If c.Contains(Entity.Layer.ToString) Then
                katman = c(Entity.Layer.ToString)
            Else
                katman = c(1)
            End If

            Dim cizgiTipi As CizgiTipi = Nothing

            If a.Contains(Entity.LineType.ToString) Then
                cizgiTipi = a(Entity.LineType.ToString)
            Else
                cizgiTipi = a(1)
            End If

            If Entity.owner < 0 Then ID = 0

        Dim multiline As MultiLine = New MultiLine(3, ID, Entity.Points, Entity.Closed, katman, cizgiRengi, False, cizgiTipi, _
                                          Entity.LineWeight)
        multiline.TypeAlt = Entity.TypeAlt
        multiline._LineTypeScale = Entity.LineTypeScale
        multiline.kalinlik = Entity.kalinlik
        multiline._Filled = Entity.Filled
        If Entity.Fillcolor.T = True Then
            multiline._Fillcolor = New AciColor(Entity.Fillcolor.R, Entity.Fillcolor.G, Entity.Fillcolor.B)
        Else
            multiline._Fillcolor = New AciColor(Entity.Fillcolor.i)
        End If
        multiline._closed = Entity.Closed
        multiline._Border = Entity.Border
        multiline.mlStyle = CType(B(Entity.mlStyle.ToString), MultilineStructure)
        multiline.regen()
        multiline.BBoxupdate()
        If ID = 0 Then
            CType(d.Item((0 - Entity.owner).ToString), Block).Objects.Add(multiline.Handle)
        End If
        multiline = Nothing

        Entity = Nothing
    End Sub

    ''' <summary>
    ''' Reads a text record whose leading Integer bounds textStr, then builds a TextObj. Reading
    ''' happens outside the Try, so read failures, including a rejected bound, reach the caller. Any
    ''' exception while building the object is caught and ignored, and the rest of that entity's
    ''' setup is skipped.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811")> Public Sub open_entities_text(ByVal Fileno As Integer)
        Dim cizgiRengi As New AciColor(256)
        Dim ID As Integer = GetGlID()
        Dim Entity As New Ver1Text
        Dim noktano As Integer
        FileGet(Fileno, noktano)


        DiziBoyutunuDogrula(Fileno, noktano)
        ReDim Entity.textStr(noktano)
        FileGet(Fileno, Entity)
        Try
            If Entity.Color.T = True Then
                cizgiRengi = New AciColor(Entity.Color.R, Entity.Color.G, Entity.Color.B)
            Else
                cizgiRengi = New AciColor(Entity.Color.i)
            End If

            Dim katman As Layers = Nothing

                If c.Contains(Entity.Layer.ToString) Then
                    katman = c(Entity.Layer.ToString)
                Else
                    katman = c(1)
                End If

                Dim cizgiTipi As CizgiTipi = Nothing

                If a.Contains(Entity.LineType.ToString) Then
                    cizgiTipi = a(Entity.LineType.ToString)
                Else
                    cizgiTipi = a(1)
                End If

                Dim textstil As TextStylesInfo = Nothing

                ' Text style uses the same key-or-first-item rule as layer and line type, applied
                ' to cjb.
                If cjb.Contains(Entity.TextStyle.ToString) Then
                    textstil = cjb(Entity.TextStyle.ToString)
                Else
                    textstil = cjb(1)
                End If
                Dim metin As String = Encoding.UTF8.GetString(Entity.textStr).Trim
                If Entity.owner < 0 Then ID = 0
                Dim yazi As TextObj = New TextObj(Entity.Origin, 7, ID, katman, cizgiRengi, cizgiTipi, _
                                                    Entity.LineWeight, textstil, Entity.FontSize, metin, Entity.Angle, False)
                yazi.TypeAlt = Entity.TypeAlt
                yazi._LineTypeScale = Entity.LineTypeScale
                yazi.kalinlik = Entity.kalinlik
                yazi._Filled = Entity.Filled
                If Entity.Fillcolor.T = True Then
                    yazi._Fillcolor = New AciColor(Entity.Fillcolor.R, Entity.Fillcolor.G, Entity.Fillcolor.B)
                Else
                    yazi._Fillcolor = New AciColor(Entity.Fillcolor.i)
                End If
                yazi._Border = Entity.Border
                yazi.Scale = Entity.Scale

                yazi.regen()
                yazi.BBoxupdate()
                ' A nonzero AttributeNameID selects an entry of E by its string key, and the
                ' property whose name ama.amq.Br() returns is read from it late-bound with
                ' CallByName; 0 leaves AttributeName unset. A missing key throws, is absorbed by
                ' the Catch, and also skips adding the text to its block.
                If Entity.AttributeNameID <> 0 Then yazi.AttributeName = CStr(CallByName(E(Entity.AttributeNameID.ToString), ama.amq.Br(), CallType.Get))
                If ID = 0 Then
                    CType(d.Item((0 - Entity.owner).ToString), Block).Objects.Add(yazi.Handle)
                End If
            Catch ex As Exception
            End Try
    End Sub

    ''' <summary>
    ''' Same as open_entities_text for a Ver2Text record, which also supplies Uniqid and EtiketTipi;
    ''' both are copied before regen.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811")> Public Sub open_entities_text2(ByVal Fileno As Integer)
        Dim cizgiRengi As New AciColor(256)
        Dim ID As Integer = GetGlID()
        Dim Entity As New Ver2Text
        Dim noktano As Integer
        FileGet(Fileno, noktano)
        DiziBoyutunuDogrula(Fileno, noktano)
        ReDim Entity.textStr(noktano)
        FileGet(Fileno, Entity)

        ' As in open_entities_text, only the building steps sit inside the Try, and the file reads
        ' stay outside it.
        Try
            If Entity.Color.T = True Then
                cizgiRengi = New AciColor(Entity.Color.R, Entity.Color.G, Entity.Color.B)
            Else
                cizgiRengi = New AciColor(Entity.Color.i)
            End If

            Dim katman As Layers = Nothing

                If c.Contains(Entity.Layer.ToString) Then
                    katman = c(Entity.Layer.ToString)
                Else
                    katman = c(1)
                End If

                Dim cizgiTipi As CizgiTipi = Nothing

                If a.Contains(Entity.LineType.ToString) Then
                    cizgiTipi = a(Entity.LineType.ToString)
                Else
                    cizgiTipi = a(1)
                End If

                Dim textstil As TextStylesInfo = Nothing

                If cjb.Contains(Entity.TextStyle.ToString) Then
                    textstil = cjb(Entity.TextStyle.ToString)
                Else
                    textstil = cjb(1)
                End If
                Dim metin As String = Encoding.UTF8.GetString(Entity.textStr).Trim
                If Entity.owner < 0 Then ID = 0
            Dim yazi As TextObj = New TextObj(Entity.Origin, 7, ID, katman, cizgiRengi, cizgiTipi, _
                                                Entity.LineWeight, textstil, Entity.FontSize, metin, Entity.Angle, False)

            yazi.TypeAlt = Entity.TypeAlt
            yazi._LineTypeScale = Entity.LineTypeScale
            yazi.kalinlik = Entity.kalinlik
            yazi._Filled = Entity.Filled
            If Entity.Fillcolor.T = True Then
                yazi._Fillcolor = New AciColor(Entity.Fillcolor.R, Entity.Fillcolor.G, Entity.Fillcolor.B)
            Else
                yazi._Fillcolor = New AciColor(Entity.Fillcolor.i)
            End If
            yazi._Border = Entity.Border
            yazi.Scale = Entity.Scale
            yazi.Uniqid = Entity.Uniqid
            yazi.EtiketTipi = Entity.EtiketTipi
            yazi.regen()
            yazi.BBoxupdate()
            If Entity.AttributeNameID <> 0 Then yazi.AttributeName = CStr(CallByName(E(Entity.AttributeNameID.ToString), ama.amq.Br(), CallType.Get))
            If ID = 0 Then
                CType(d.Item((0 - Entity.owner).ToString), Block).Objects.Add(yazi.Handle)
            End If
            Catch ex As Exception

            End Try

    End Sub

End Class
