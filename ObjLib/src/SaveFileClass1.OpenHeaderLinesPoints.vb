' Rebuilds drawing state and entities from a binary file opened for FileGet. open_header2 reads
' tagged header values and, unless AciLayer is set, copies them onto the active document and form.
' The open_entities_* readers each read one fixed-layout record. They resolve its color, layer and
' line type through the shared lookup collections, then build the entity and regenerate it, and
' they also attach it to a block when its owner field is negative. attOku and open_entities_point2
' read length-prefixed byte strings, and CheckStoredUpperBound checks each length against the
' bytes left before any buffer is allocated.
Partial Public Class SaveFileClass1
    ''' <summary>
    ''' Layers keyed by the record's layer id as a string; items are taken by key, with item 1
    ''' (Collection indexes start at 1) as the fallback when a key is absent.
    ''' </summary>
    Dim Layertable As Collection
    ''' <summary>
    ''' Line types keyed like Layertable, again falling back to item 1 for an unknown id.
    ''' </summary>
    Dim linetypetable As Collection
    Dim ColorTable As Collection
    ''' <summary>
    ''' Blocks keyed by the positive block id as a string; a record whose owner is -n is added to
    ''' the block stored under "n".
    ''' </summary>
    Dim Blockstable As Collection
    Dim StyleTable As Collection
    Dim AktifGroup1 As Vector
    Dim AktifEleman As Vector
    Dim AktifGroup2 As Vector
    ''' <summary>
    ''' When True, open_header2 still consumes every header value but does not push cursor position,
    ''' transparency color, block scale mode, layer, line type, weight or ltscale onto the active
    ''' document or form.
    ''' </summary>
    Dim AciLayer As Boolean

    ''' <summary>
    ''' Reads a version Integer, then tag/value pairs where each tag picks the type and meaning of
    ''' the value after it, until a tag of 0, after which one more Integer is read. Header starts at
    ''' 20 only so the loop body runs. An unknown nonzero tag reads no value, so the next Integer
    ''' read is taken as the following tag. Collected values are applied after the loop.
    ''' </summary>
    Public Sub open_header2(fileno As Integer)
        Dim Header As Integer = 20

        Dim version As Integer
        ' The version is read to advance past it and is not used to choose a layout.
        FileGet(fileno, version)
        Dim DrawProps As New DrawingProperties
        DrawProps.BackColor = New AciColor
        Dim aktifcizgitipo As Integer = 0
        Dim aktifrenk_ACI As Integer = 0
        Dim aktifyukseklik As Integer = 0
        Dim aktifkalinlik As Integer = 0
        Dim R As Byte
        Dim endof As Integer
        Do Until Header = 0
            FileGet(fileno, Header)
            If Header <> 0 Then
                Select Case Header
                    Case 991 ' ltscale
                        FileGet(fileno, DrawProps.DrawingUnits_LTscale)
                    Case 992 ' BackR
                        ' The three background channel bytes are each read into R to keep the
                        ' stream aligned; DrawProps.BackColor stays the new AciColor set above.
                        FileGet(fileno, R)
                    Case 993 ' BackG
                        FileGet(fileno, R)
                    Case 994 ' BackB
                        FileGet(fileno, R)
                    Case 995 ' isometrik
                        FileGet(fileno, DrawProps.DrawingUnits_iso)
                        ' Only an iso value greater than 1 calls Class1.OpenHatchTypes; 0 and 1
                        ' leave it uncalled.
                        If DrawProps.DrawingUnits_iso > 1 Then
                            Class1.OpenHatchTypes()
                        End If
                    Case 996 ' aktifcizgi_ACI
                        ' Tag 996 fills aktifcizgitipo, which later becomes cizgitipi_index and
                        ' also gates tag 1007 below.
                        FileGet(fileno, aktifcizgitipo)
                    ' Tag 997 reads no value, so the next Integer is treated as the next tag.
                    Case 997 ' aktifcizgitipo
                    Case 998 ' aktifrenk_ACI
                        FileGet(fileno, aktifrenk_ACI)
                    Case 999 ' aktifyukseklik
                        FileGet(fileno, aktifyukseklik)
                    Case 1000 ' aktifkalinlik
                        FileGet(fileno, aktifkalinlik)

                    Case 1001 ' aktifeleman
                        ' These three Vector tags are stored in the class fields rather than
                        ' locals, so they stay available to other members after the header is
                        ' read.
                        FileGet(fileno, AktifEleman)
                    Case 1002 ' aktifgroup1
                        FileGet(fileno, AktifGroup1)
                    Case 1003 ' aktifgroup2
                        FileGet(fileno, AktifGroup2)

                    Case 1004 ' Lposx
                        Dim lpozx As Double
                        FileGet(fileno, lpozx)
                        ' Cursor X and Y and the transparency color go straight to the active MDI
                        ' child while reading, and only when one exists; otherwise the value is
                        ' consumed and dropped.
                        If Not AciLayer AndAlso Class1.ActiveMainform1.ActiveMdiChild IsNot Nothing Then
                            Class1.ActiveMainform1.ActiveMdiChild.CurrentX = lpozx
                        End If


                    Case 1005 ' Lposy
                        Dim lpozy As Double
                        FileGet(fileno, lpozy)
                        If Not AciLayer AndAlso Class1.ActiveMainform1.ActiveMdiChild IsNot Nothing Then
                            Class1.ActiveMainform1.ActiveMdiChild.CurrentY = lpozy
                        End If

                    Case 1006 ' Ltranspcolor
                        Dim lptranspcolor As Integer
                        FileGet(fileno, lptranspcolor)
                        If Not AciLayer AndAlso Class1.ActiveMainform1.ActiveMdiChild IsNot Nothing Then
                            Class1.ActiveMainform1.ActiveMdiChild.transpcolor = lptranspcolor
                        End If
                    Case 1007 ' Lblockscale
                        Dim blockscale As Integer = 0
                        FileGet(fileno, blockscale)
                        ' Because aktifcizgitipo is only set by tag 996, a 1007 tag seen before
                        ' any nonzero 996 value is read and ignored; tag order in the file matters
                        ' here.
                        If aktifcizgitipo <> 0 AndAlso Not AciLayer Then
                            ' Values 0 to 7 map in order to the eight modes; anything else, for
                            ' example 12 or -1, falls back to ActiveSize, the same as 0.
                            Select Case (blockscale)
                                Case 0
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.ActiveSize
                                Case 1
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.InsertionEngage
                                Case 2
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.InsertionEngage2
                                Case 3
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.StandartScale
                                Case 4
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.TextEngage
                                Case 5
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.TextHeight
                                Case 6
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.ZeroSize
                                Case 7
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.ZeroSize2
                                Case Else
                                    Class1.ActiveDoc1.dynamicblockscaleMode = DynamicBlockScaleMode.ActiveSize
                            End Select
                        End If
                    Case 1008 ' drawingUnits_AngleFormat
                        Dim val As Boolean = False
                        FileGet(fileno, val)
                        ' Unlike the other document settings, the angle format is applied even
                        ' when AciLayer is True.
                        Class1.ActiveDoc1.drawingUnits_AngleFormat = val
                End Select
            Else
                ' The Integer after the terminating 0 tag is consumed so the file position sits
                ' past the header block.
                FileGet(fileno, endof)
                Exit Do
            End If
        Loop
        If Not AciLayer Then
            ' The document's layerindex receives the value read under tag 998, and elemankalinligi
            ' receives tag 1000; tag 999 is read into aktifyukseklik but not applied here.
            Class1.ActiveDoc1.layerindex = aktifrenk_ACI
            Class1.ActiveDoc1.cizgitipi_index = aktifcizgitipo
            Class1.ActiveDoc1.elemankalinligi = aktifkalinlik
            Class1.globalltscale = DrawProps.DrawingUnits_LTscale
        End If

    End Sub
    ''' <summary>
    ''' Throws InvalidDataException when a stored length cannot fit in what is left of the file.
    ''' Callers allocate len + 1 bytes (Dim c(len) gives upper bound len), hence the + 1; len = -1
    ''' means an empty array and anything below -1 is rejected. Seek is 1-based, so the remaining
    ''' bytes are LOF - Seek + 1: with LOF 100 and Seek 91 there are 10 left, len 9 passes and len
    ''' 10 throws. CLng keeps len + 1 from overflowing at Integer.MaxValue.
    ''' </summary>
    Private Shared Sub CheckStoredUpperBound(fileno As Integer, len As Integer)
        If len < -1 OrElse CLng(len) + 1 > LOF(fileno) - Seek(fileno) + 1 Then
            Throw New System.IO.InvalidDataException()
        End If
    End Sub
    ''' <summary>
    ''' Reads an insertion point followed by two length-prefixed UTF-8 strings, name then default
    ''' value. Each length is checked before the buffer is created, and the byte array is sized by
    ''' it so FileGet reads exactly len + 1 bytes. Trim strips surrounding whitespace from the
    ''' decoded text.
    ''' </summary>
    Public Function attOku(fileno As Integer) As AttributeStructureShort
        Dim a As AttributeStructureShort
        a = New AttributeStructureShort
        FileGet(fileno, a.InsertPt)
        Dim len As Integer = 0
        FileGet(fileno, len)
        CheckStoredUpperBound(fileno, len)
        Dim c(len) As Byte
        FileGet(fileno, c)
        a.Name = System.Text.Encoding.UTF8.GetString(c).Trim()
        FileGet(fileno, len)
        CheckStoredUpperBound(fileno, len)
        Dim c1(len) As Byte
        FileGet(fileno, c1)
        a.DefaultValue = System.Text.Encoding.UTF8.GetString(c1).Trim()

        Return a
    End Function
    ''' <summary>
    ''' Reads one Ver1Line record and creates a Line from it. The owner defaults to a new id from
    ''' Class1.GetGlID. A negative record owner turns it into 0 and files the line's handle into the
    ''' matching block, if that block exists.
    ''' </summary>
    Public Sub open_entities_line(fileno As Integer)
        Dim elemancolor As New AciColor(CType(256, Short))
        Dim linevar As Ver1Line
        Dim Owner As Integer = Class1.GetGlID()
        linevar = New Ver1Line
        FileGet(fileno, linevar)
        ' Color.T selects a true color built from R, G and B; otherwise the indexed color i is
        ' used. Both branches replace the 256 default set above.
        If linevar.Color.T = True Then
            elemancolor = New AciColor(linevar.Color.R, linevar.Color.G, linevar.Color.B)
        Else
            elemancolor = New AciColor(linevar.Color.i)
        End If
        Dim elemanlayer As Layers = Nothing
        If Layertable.Contains(linevar.Layer.ToString) = True Then
            elemanlayer = CType(Layertable(linevar.Layer.ToString), Layers)
        Else
            ' An unknown layer id falls back to the first layer in the collection instead of
            ' failing.
            elemanlayer = CType(Layertable(1), Layers)
        End If
        Dim ent_type As CizgiTipi = Nothing
        If linetypetable.Contains(linevar.LineType.ToString) = True Then
            ent_type = CType(linetypetable(linevar.LineType.ToString), CizgiTipi)
        Else
            ent_type = CType(linetypetable(1), CizgiTipi)
        End If
        ' Only the sign of the record's owner is used here; its magnitude is the block key below,
        ' for example owner -7 looks up block "7".
        If linevar.owner < 0 Then
            Owner = 0
        End If
        Dim newline As New Line(linevar.StartPt, linevar.EndPt, 1, Owner, elemanlayer, elemancolor, ent_type, linevar.LineWeight)
        newline.TypeAlt = linevar.TypeAlt
        newline._LineTypeScale = linevar.LineTypeScale
        newline.kalinlik = linevar.kalinlik
        ' regen and then BBoxupdate run on every entity read in this file, in that order, after
        ' all properties are assigned.
        newline.regen()
        newline.BBoxupdate()
        If Owner = 0 Then 'Block
            ' If no block has that key the line is still created but is not added to any block's
            ' Objects.
            If Blockstable.Contains((-linevar.owner).ToString()) Then
                CType(Blockstable.Item((-linevar.owner).ToString()), Block).Objects.Add(newline.Handle)
            End If
        End If
        newline = Nothing

        linevar = Nothing
    End Sub
    ''' <summary>
    ''' Same as open_entities_line but reads the larger Ver1Line2 record, which also carries
    ''' GroupNo; the two readers are not interchangeable because the record sizes differ and the
    ''' stream would go out of step.
    ''' </summary>
    Public Sub open_entities_line_yeni(fileno As Integer)
        Dim elemancolor As New AciColor(CType(256, Short))
        Dim linevar As Ver1Line2
        Dim Owner As Integer = Class1.GetGlID()
        linevar = New Ver1Line2
        FileGet(fileno, linevar)
        If linevar.Color.T = True Then
            elemancolor = New AciColor(linevar.Color.R, linevar.Color.G, linevar.Color.B)
        Else
            elemancolor = New AciColor(linevar.Color.i)
        End If
        Dim elemanlayer As Layers = Nothing
        If Layertable.Contains(linevar.Layer.ToString) = True Then
            elemanlayer = CType(Layertable(linevar.Layer.ToString), Layers)
        Else
            elemanlayer = CType(Layertable(1), Layers)
        End If
        Dim ent_type As CizgiTipi = Nothing
        If linetypetable.Contains(linevar.LineType.ToString) = True Then
            ent_type = CType(linetypetable(linevar.LineType.ToString), CizgiTipi)
        Else
            ent_type = CType(linetypetable(1), CizgiTipi)
        End If
        If linevar.owner < 0 Then
            Owner = 0
        End If
        Dim newline As New Line(linevar.StartPt, linevar.EndPt, 1, Owner, elemanlayer, elemancolor, ent_type, linevar.LineWeight)
        newline.TypeAlt = linevar.TypeAlt
        newline._LineTypeScale = linevar.LineTypeScale
        newline.kalinlik = linevar.kalinlik
        ' GroupNo is stored on the entity as text, so a numeric 3 becomes "3".
        newline.GroupNo = CStr(linevar.GroupNo)
        newline.regen()
        newline.BBoxupdate()
        If Owner = 0 Then 'Block
            If Blockstable.Contains((-linevar.owner).ToString()) Then
                CType(Blockstable.Item((-linevar.owner).ToString()), Block).Objects.Add(newline.Handle)
            End If
        End If
        newline = Nothing

        linevar = Nothing
    End Sub
    ''' <summary>
    ''' Reads a Ver1Line record exactly like open_entities_line, but builds a RayLine from the two
    ''' points.
    ''' </summary>
    Public Sub open_entities_Ray(fileno As Integer)
        Dim elemancolor As New AciColor(CType(256, Short))
        Dim linevar As Ver1Line
        Dim Owner As Integer = Class1.GetGlID()
        linevar = New Ver1Line
        FileGet(fileno, linevar)
        If linevar.Color.T = True Then
            elemancolor = New AciColor(linevar.Color.R, linevar.Color.G, linevar.Color.B)
        Else
            elemancolor = New AciColor(linevar.Color.i)
        End If
        Dim elemanlayer As Layers = Nothing
        If Layertable.Contains(linevar.Layer.ToString) = True Then
            elemanlayer = CType(Layertable(linevar.Layer.ToString), Layers)
        Else
            elemanlayer = CType(Layertable(1), Layers)
        End If
        Dim ent_type As CizgiTipi = Nothing
        If linetypetable.Contains(linevar.LineType.ToString) = True Then
            ent_type = CType(linetypetable(linevar.LineType.ToString), CizgiTipi)
        Else
            ent_type = CType(linetypetable(1), CizgiTipi)
        End If
        If linevar.owner < 0 Then
            Owner = 0
        End If
        Dim newline As New RayLine(linevar.StartPt, linevar.EndPt, 1, Owner, elemanlayer, elemancolor, ent_type, linevar.LineWeight)
        newline.TypeAlt = linevar.TypeAlt
        newline._LineTypeScale = linevar.LineTypeScale
        newline.kalinlik = linevar.kalinlik
        newline.regen()
        newline.BBoxupdate()
        If Owner = 0 Then 'Block
            If Blockstable.Contains((-linevar.owner).ToString()) Then
                CType(Blockstable.Item((-linevar.owner).ToString()), Block).Objects.Add(newline.Handle)
            End If
        End If
        newline = Nothing

        linevar = Nothing
    End Sub
    ''' <summary>
    ''' Ver1Line2 variant of open_entities_Ray, adding GroupNo as text.
    ''' </summary>
    Public Sub open_entities_Ray_yeni(fileno As Integer)
        Dim elemancolor As New AciColor(CType(256, Short))
        Dim linevar As Ver1Line2
        Dim Owner As Integer = Class1.GetGlID()
        linevar = New Ver1Line2
        FileGet(fileno, linevar)
        If linevar.Color.T = True Then
            elemancolor = New AciColor(linevar.Color.R, linevar.Color.G, linevar.Color.B)
        Else
            elemancolor = New AciColor(linevar.Color.i)
        End If
        Dim elemanlayer As Layers = Nothing
        If Layertable.Contains(linevar.Layer.ToString) = True Then
            elemanlayer = CType(Layertable(linevar.Layer.ToString), Layers)
        Else
            elemanlayer = CType(Layertable(1), Layers)
        End If
        Dim ent_type As CizgiTipi = Nothing
        If linetypetable.Contains(linevar.LineType.ToString) = True Then
            ent_type = CType(linetypetable(linevar.LineType.ToString), CizgiTipi)
        Else
            ent_type = CType(linetypetable(1), CizgiTipi)
        End If
        If linevar.owner < 0 Then
            Owner = 0
        End If
        Dim newline As New RayLine(linevar.StartPt, linevar.EndPt, 1, Owner, elemanlayer, elemancolor, ent_type, linevar.LineWeight)
        newline.TypeAlt = linevar.TypeAlt
        newline._LineTypeScale = linevar.LineTypeScale
        newline.kalinlik = linevar.kalinlik
        newline.GroupNo = CStr(linevar.GroupNo)
        newline.regen()
        newline.BBoxupdate()
        If Owner = 0 Then 'Block
            If Blockstable.Contains((-linevar.owner).ToString()) Then
                CType(Blockstable.Item((-linevar.owner).ToString()), Block).Objects.Add(newline.Handle)
            End If
        End If
        newline = Nothing

        linevar = Nothing
    End Sub

    ''' <summary>
    ''' Reads a Ver1Line record and builds a ConstLine; layer, line type, color and block handling
    ''' match the line reader.
    ''' </summary>
    Public Sub open_entities_ConsRay(fileno As Integer)
        Dim elemancolor As New AciColor(CType(256, Short))
        Dim linevar As Ver1Line
        Dim Owner As Integer = Class1.GetGlID()
        linevar = New Ver1Line
        FileGet(fileno, linevar)
        If linevar.Color.T = True Then
            elemancolor = New AciColor(linevar.Color.R, linevar.Color.G, linevar.Color.B)
        Else
            elemancolor = New AciColor(linevar.Color.i)
        End If
        Dim elemanlayer As Layers = Nothing
        If Layertable.Contains(linevar.Layer.ToString) = True Then
            elemanlayer = CType(Layertable(linevar.Layer.ToString), Layers)
        Else
            elemanlayer = CType(Layertable(1), Layers)
        End If
        Dim ent_type As CizgiTipi = Nothing
        If linetypetable.Contains(linevar.LineType.ToString) = True Then
            ent_type = CType(linetypetable(linevar.LineType.ToString), CizgiTipi)
        Else
            ent_type = CType(linetypetable(1), CizgiTipi)
        End If
        If linevar.owner < 0 Then
            Owner = 0
        End If
        Dim newline As New ConstLine(linevar.StartPt, linevar.EndPt, 1, Owner, elemanlayer, elemancolor, ent_type, linevar.LineWeight)
        newline.TypeAlt = linevar.TypeAlt
        newline._LineTypeScale = linevar.LineTypeScale
        newline.kalinlik = linevar.kalinlik
        newline.regen()
        newline.BBoxupdate()
        If Owner = 0 Then 'Block
            If Blockstable.Contains((-linevar.owner).ToString()) Then
                CType(Blockstable.Item((-linevar.owner).ToString()), Block).Objects.Add(newline.Handle)
            End If
        End If
        newline = Nothing

        linevar = Nothing
    End Sub
    ''' <summary>
    ''' Ver1Line2 variant of open_entities_ConsRay, adding GroupNo as text.
    ''' </summary>
    Public Sub open_entities_ConsRay_yeni(fileno As Integer)
        Dim elemancolor As New AciColor(CType(256, Short))
        Dim linevar As Ver1Line2
        Dim Owner As Integer = Class1.GetGlID()
        linevar = New Ver1Line2
        FileGet(fileno, linevar)
        If linevar.Color.T = True Then
            elemancolor = New AciColor(linevar.Color.R, linevar.Color.G, linevar.Color.B)
        Else
            elemancolor = New AciColor(linevar.Color.i)
        End If
        Dim elemanlayer As Layers = Nothing
        If Layertable.Contains(linevar.Layer.ToString) = True Then
            elemanlayer = CType(Layertable(linevar.Layer.ToString), Layers)
        Else
            elemanlayer = CType(Layertable(1), Layers)
        End If
        Dim ent_type As CizgiTipi = Nothing
        If linetypetable.Contains(linevar.LineType.ToString) = True Then
            ent_type = CType(linetypetable(linevar.LineType.ToString), CizgiTipi)
        Else
            ent_type = CType(linetypetable(1), CizgiTipi)
        End If
        If linevar.owner < 0 Then
            Owner = 0
        End If
        Dim newline As New ConstLine(linevar.StartPt, linevar.EndPt, 1, Owner, elemanlayer, elemancolor, ent_type, linevar.LineWeight)
        newline.TypeAlt = linevar.TypeAlt
        newline._LineTypeScale = linevar.LineTypeScale
        newline.kalinlik = linevar.kalinlik
        newline.GroupNo = CStr(linevar.GroupNo)
        newline.regen()
        newline.BBoxupdate()
        If Owner = 0 Then 'Block
            If Blockstable.Contains((-linevar.owner).ToString()) Then
                CType(Blockstable.Item((-linevar.owner).ToString()), Block).Objects.Add(newline.Handle)
            End If
        End If
        newline = Nothing

        linevar = Nothing
    End Sub

    ''' <summary>
    ''' Reads one Ver1Point record and builds a PointEnt at its x, y, z. Points carry no line type
    ''' lookup, and the record's LineWeight is converted to Integer for the constructor.
    ''' </summary>
    Public Sub open_entities_point(fileno As Integer)
        Dim elemancolor As New AciColor(CType(256, Short))
        Dim Pointvar As Ver1Point
        Dim Owner As Integer = Class1.GetGlID()
        Pointvar = New Ver1Point
        FileGet(fileno, Pointvar)
        If Pointvar.Color.T = True Then
            elemancolor = New AciColor(Pointvar.Color.R, Pointvar.Color.G, Pointvar.Color.B)
        Else
            elemancolor = New AciColor(Pointvar.Color.i)
        End If
        Dim elemanlayer As Layers = Nothing
        If Layertable.Contains(Pointvar.Layer.ToString) = True Then
            elemanlayer = CType(Layertable(Pointvar.Layer.ToString), Layers)
        Else
            elemanlayer = CType(Layertable(1), Layers)
        End If
        If Pointvar.owner < 0 Then
            Owner = 0
        End If
        Dim newPoint As New PointEnt(New Vector(Pointvar.x, Pointvar.y, Pointvar.z), 2, Owner, elemanlayer, elemancolor, CType(Pointvar.LineWeight, Integer))
        newPoint.TypeAlt = Pointvar.TypeAlt
        newPoint._LineTypeScale = Pointvar.LineTypeScale
        newPoint.kalinlik = Pointvar.kalinlik
        newPoint.regen()
        newPoint.BBoxupdate()
        ' Here the block is taken straight from Blockstable by key, with no Contains check before
        ' the handle is added.
        If Owner = 0 Then 'Block
            CType(Blockstable.Item((-Pointvar.owner).ToString()), Block).Objects.Add(newPoint.Handle)
        End If
        newPoint = Nothing
        Pointvar = Nothing
    End Sub

    ''' <summary>
    ''' Reads a point record whose label bytes come first as a length: the length is read and
    ''' checked, and label is resized to len + 1 bytes before the Ver1Point2 record itself is read
    ''' into it.
    ''' </summary>
    Public Sub open_entities_point2(fileno As Integer)
        Dim elemancolor As New AciColor(CType(256, Short))
        Dim Pointvar2 As Ver1Point2
        Dim Owner As Integer = Class1.GetGlID()
        Pointvar2 = New Ver1Point2
        Dim len As Integer
        FileGet(fileno, len)
        CheckStoredUpperBound(fileno, len)
        ' The array must be sized before FileGet so the record read takes that many label bytes;
        ' for example, len 4 gives a 5-byte label.
        ReDim Pointvar2.label(len)
        FileGet(fileno, Pointvar2)
        If Pointvar2.Color.T = True Then
            elemancolor = New AciColor(Pointvar2.Color.R, Pointvar2.Color.G, Pointvar2.Color.B)
        Else
            elemancolor = New AciColor(Pointvar2.Color.i)
        End If
        Dim elemanlayer As Layers = Nothing
        If Layertable.Contains(Pointvar2.Layer.ToString) = True Then
            elemanlayer = CType(Layertable(Pointvar2.Layer.ToString), Layers)
        Else
            elemanlayer = CType(Layertable(1), Layers)
        End If
        If Pointvar2.owner < 0 Then
            Owner = 0
        End If
        Dim newPoint As New PointEnt(New Vector(Pointvar2.x, Pointvar2.y, Pointvar2.z), 2, Owner, elemanlayer, elemancolor, CType(Pointvar2.LineWeight, Integer))
        newPoint.TypeAlt = Pointvar2.TypeAlt
        newPoint._LineTypeScale = Pointvar2.LineTypeScale
        newPoint.kalinlik = Pointvar2.kalinlik
        ' The label bytes are decoded as UTF-8 and trimmed of surrounding whitespace, matching how
        ' attOku decodes its strings.
        newPoint.label = System.Text.Encoding.UTF8.GetString(Pointvar2.label).Trim()
        newPoint.regen()
        newPoint.BBoxupdate()
        If Owner = 0 Then 'Block
            CType(Blockstable.Item((-Pointvar2.owner).ToString()), Block).Objects.Add(newPoint.Handle)
        End If
        newPoint = Nothing
        Pointvar2 = Nothing
    End Sub


End Class
