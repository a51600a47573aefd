' Writes the selected entities of the active drawing to a pair of text files for one export part
' name. ExportEntities first reads the main form's view and the document origin through late-bound
' property chains. It then branches on parcaAdi: it deletes and reopens a coordinate file and a
' row file, writes a fixed header to the first, and walks every visible, unfrozen layer. Each
' selected entity of the kind that part expects adds coordinate lines to the first file, each
' point passed through TransformCoordinate with yatay and dusey, and one field row built from its
' attributes to the second. Both writers are closed in a Finally block, and any other parcaAdi
' returns without creating files.
Imports System.Runtime.InteropServices
Imports System.Text
Imports Localization
Imports ObjLib

Namespace App.Symbols
Partial Module EntityExporter

    ''' <summary>
    ''' dosyaYolu and parcaAdi are joined with AYM_SPLITTER to form both output paths, and parcaAdi
    ''' also selects the entity kind, header and row layout. yatay and dusey are not used here
    ''' except to be passed unchanged to every TransformCoordinate call. The method returns nothing
    ''' and reports failures only by letting exceptions propagate after the Finally blocks close the
    ''' files.
    ''' </summary>
    Public Sub ExportEntities(ByVal dosyaYolu As String, parcaAdi As String, yatay As Integer, dusey As Integer)
        ' The view object is fetched once through late binding and reused as the first
        ' TransformCoordinate argument for every exported point, so all coordinates in one call
        ' share the same view.
        Dim activeMain = CallByName(DocumentHost.ActiveMainform1, UiStrings.MainFormViewMember, CallType.Get)
        ' The origin is read through a three-step late-bound property chain on the active document
        ' before any branch runs, so every point in the export is transformed against this one
        ' captured value.
        Dim originValue = CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.DocOriginPart1, CallType.Get), UiStrings.DocOriginPart2, CallType.Get), UiStrings.DocOriginPart3, CallType.Get)
        ' These three late-bound reads on the view discard their results. They run for every
        ' parcaAdi, including names that fall to Case Else, and before any file is deleted or
        ' opened.
        CallByName(CallByName(DocumentHost.ActiveMainform1, UiStrings.MainFormViewMember, CallType.Get), UiStrings.ViewMember1, CallType.Get)
        CallByName(CallByName(DocumentHost.ActiveMainform1, UiStrings.MainFormViewMember, CallType.Get), UiStrings.ViewMember2, CallType.Get)
        CallByName(CallByName(DocumentHost.ActiveMainform1, UiStrings.MainFormViewMember, CallType.Get), UiStrings.ViewMember3, CallType.Get)
        ' parcaAdi is compared as a plain string against each case constant; a name that matches
        ' none of them reaches Case Else and no file is touched.
        Select Case parcaAdi

            ' Block branch: only planlama_direk inserts whose part code equals
            ' CONST_AYM_Pa_D_Manyetikpolyester_U_Kapama are exported.
            Case CONST_AYM_PARCA_MALZEMELERI

                ' The parts are concatenated as they are, with no separator inserted or trimmed,
                ' so the caller's dosyaYolu decides whether the result is a usable path.
                Dim xmlFilePath As String = dosyaYolu & AYM_SPLITTER & parcaAdi & CONST_AYM_XML_FILE_FORMAT
                ' Removing an existing file first means the output holds only text written by this
                ' run.
                If IO.File.Exists(xmlFilePath) Then IO.File.Delete(xmlFilePath)
                ' Opened with append False and the code page 1254 encoding. This writer is created
                ' outside the Try, so a failure to open it leaves nothing for the Finally to
                ' close, while any failure after this line still reaches the Finally.
                Dim writer = My.Computer.FileSystem.OpenTextFileWriter(xmlFilePath, False, Encoding.GetEncoding(1254))
                ' Starts as Nothing so the Finally can tell whether the second file was ever
                ' opened; an exception while building or deleting its path leaves it Nothing.
                Dim writer2 As IO.StreamWriter = Nothing
                Try
                ' The row file shares the same base name as the coordinate file and differs only
                ' by CONST_AYM_XML_INFO2_FILE_FORMAT.
                Dim xmlFilePath2 As String = dosyaYolu & AYM_SPLITTER & parcaAdi & CONST_AYM_XML_INFO2_FILE_FORMAT
                If IO.File.Exists(xmlFilePath2) Then IO.File.Delete(xmlFilePath2)
                ' Opened inside the Try, so a failure here still closes the first writer in the
                ' Finally.
                writer2 = My.Computer.FileSystem.OpenTextFileWriter(xmlFilePath2, False, Encoding.GetEncoding(1254))
                ' The header is a fixed sequence of lines whose order is the file layout. The
                ' first five lines are common to all three branches and the body after them is
                ' specific to this part. XmlLine04, XmlLine13 and XmlLine15 each appear twice
                ' here, so removing an apparent duplicate changes the layout.
                writer.WriteLine(CONST_AYM_XML_FILE_SABIT_BASLANGIC)
                writer.WriteLine(UiStrings.XmlLine01)
                writer.WriteLine(CONST_AYM_XML_NAME_SPACE)
                writer.WriteLine(UiStrings.XmlLine02)
                writer.WriteLine(CONST_AYM_NIRENGI_VARMI)
                writer.WriteLine(UiStrings.XmlLine03)
                writer.WriteLine(UiStrings.XmlLine04)
                writer.WriteLine(UiStrings.XmlLine05)
                writer.WriteLine(UiStrings.XmlLine06)
                writer.WriteLine(UiStrings.XmlLine07)
                writer.WriteLine(UiStrings.XmlLine08)
                writer.WriteLine(UiStrings.XmlLine09)
                writer.WriteLine(UiStrings.XmlLine10)
                writer.WriteLine(UiStrings.XmlLine11)
                writer.WriteLine(UiStrings.XmlLine12)
                writer.WriteLine(UiStrings.XmlLine13)
                writer.WriteLine(UiStrings.XmlLine14)
                writer.WriteLine(UiStrings.XmlLine15)
                writer.WriteLine(UiStrings.XmlLine16)
                writer.WriteLine(UiStrings.XmlLine17)
                writer.WriteLine(UiStrings.XmlLine18)
                writer.WriteLine(UiStrings.XmlLine19)
                writer.WriteLine(UiStrings.XmlLine20)
                writer.WriteLine(UiStrings.XmlLine21)
                writer.WriteLine(UiStrings.XmlLine22)
                writer.WriteLine(UiStrings.XmlLine23)
                writer.WriteLine(UiStrings.XmlLine04)
                writer.WriteLine(UiStrings.XmlLine24)
                writer.WriteLine(UiStrings.XmlLine25)
                writer.WriteLine(UiStrings.XmlLine26)
                writer.WriteLine(UiStrings.XmlLine27)
                writer.WriteLine(UiStrings.XmlLine28)
                writer.WriteLine(UiStrings.XmlLine29)
                writer.WriteLine(UiStrings.XmlLine30)
                writer.WriteLine(UiStrings.XmlLine31)
                writer.WriteLine(UiStrings.XmlLine32)
                writer.WriteLine(UiStrings.XmlLine13)
                writer.WriteLine(UiStrings.XmlLine15)
                writer.WriteLine(UiStrings.XmlLine33)
                ' In every branch, XmlLine33 followed by an empty line closes the header, and the
                ' coordinate lines for each exported entity are appended after it.
                writer.WriteLine(UiStrings.BlankText)

                ' The layer list comes from a three-step late-bound chain on the active document,
                ' and the For Each casts each element to Layers.
                For Each layer As Layers In CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.DocLayersPart1, CallType.Get), UiStrings.DocLayersPart2, CallType.Get), UiStrings.DocLayersPart3, CallType.Get)
                    ' Hidden or frozen layers are skipped entirely, so a selected entity on such a
                    ' layer is not exported; And evaluates both properties for each layer.
                    If layer.IsVisible And Not layer.isFrozen Then
                        ' Entities are stored as IntPtr values of GCHandles. Each is resolved to
                        ' its managed object below, and the handle is only read here, never freed.
                        For Each etNativePtr As IntPtr In layer.CollectionEntities

                            ' GCHandle.FromIntPtr turns the stored pointer back into a handle, and
                            ' Target yields the object it refers to; the CType to Entity throws if
                            ' that object is of another type.
                            Dim et = CType(GCHandle.FromIntPtr(etNativePtr).Target, Entity)
                            ' Only entities currently selected in the drawing are exported, and
                            ' the selection state is read at export time.
                            If et.Selected Then

                                Select Case et.Type

                                    Case EntityType.Insert
                                        ' Inserts are narrowed further by TypeAlt; other insert
                                        ' kinds and all non-insert entity types fall through the
                                        ' Select without output.
                                        If et.TypeAlt = EntityType.planlama_direk Then 'eğer blocks ise
                                            ' The CType to BlockInsert depends on Type having been
                                            ' checked as Insert just above, and every attribute
                                            ' read below goes through this reference.
                                            Dim insertelmasExist = CType(et, BlockInsert)
                                            ' An insert without the UiStrings.PartKeyAttribute
                                            ' entry is skipped; the code itself is then taken from
                                            ' the UiStrings.PartCodeAttribute entry.
                                            If insertelmasExist.Attributes.ContainsKey(UiStrings.PartKeyAttribute) Then
                                                Dim PARCAKODU As String = insertelmasExist.Attributes(UiStrings.PartCodeAttribute).DefaultValue
                                                ' Only one exact part code is exported by this
                                                ' branch; any difference in the stored text makes
                                                ' the block skip.
                                                If PARCAKODU = CONST_AYM_Pa_D_Manyetikpolyester_U_Kapama Then
                                                    ' Z is forced to 0, so only the plan position of the
                                                    ' insert affects the transformed point.
                                                    Dim blockOrigin = New Vector(insertelmasExist.Origin.X, insertelmasExist.Origin.Y, 0)
                                                    Dim transformed = TransformCoordinate(activeMain, originValue, New Vector(blockOrigin.X, blockOrigin.Y, blockOrigin.Z), yatay, dusey)
                                                    ' Decimal commas are replaced with dots in each
                                                    ' number before VIRGUL joins them, so the separator
                                                    ' itself is untouched. On a culture that uses a
                                                    ' comma, an X of 412345,67 is written as 412345.67.
                                                    writer.WriteLine(UiStrings.CoordinatePrefix & transformed.X.ToString.Replace(",", ".") & VIRGUL & transformed.Y.ToString.Replace(",", "."))
                                                    ' Each exported block gives two lines in the first
                                                    ' file, the coordinate and the suffix, and one row
                                                    ' in the second file. Both are written in the same
                                                    ' entity order, which keeps the two files aligned.
                                                    writer.WriteLine(UiStrings.CoordinateSuffixLine)
                                                    ' Each row is built by appending FieldOpen, value
                                                    ' and FieldClose groups and prebuilt UiStrings
                                                    ' fields. The order of the appends is the column
                                                    ' order of the record, so adding or moving a field
                                                    ' shifts every later column.
                                                    Dim row As String = UiStrings.BlankText
                                                    ' The calculation type is taken from the attribute's
                                                    ' DefaultValue and converted to HesaplaTipi.
                                                    Dim calcType As HesaplaTipi = CType(insertelmasExist.Attributes(UiStrings.CalcTypeKey).DefaultValue, HesaplaTipi)
                                                    Dim calcText As String = UiStrings.CalcTypeDefaultText
                                                    ' This mapping is used throughout the method: Mevcut
                                                    ' and any value outside the listed cases give
                                                    ' CalcTypeDefaultText, MalzemeMontaj gives
                                                    ' CalcTypeZeroText and DemontajdanMontaj gives
                                                    ' CalcTypeTwoText. For example, a DemontajdanMontaj
                                                    ' block writes CalcTypeTwoText in each column that
                                                    ' uses calcText.
                                                    Select Case calcType
                                                        Case HesaplaTipi.Mevcut
                                                            calcText = UiStrings.CalcTypeDefaultText
                                                        Case HesaplaTipi.MalzemeMontaj
                                                            calcText = UiStrings.CalcTypeZeroText
                                                        Case HesaplaTipi.DemontajdanMontaj
                                                            calcText = UiStrings.CalcTypeTwoText
                                                        Case Else
                                                            calcText = UiStrings.CalcTypeDefaultText
                                                    End Select
                                                    ' The same calcText fills two leading columns; the
                                                    ' second is closed with FieldCloseAlt instead of
                                                    ' FieldClose.
                                                    row = row & UiStrings.FieldOpen & calcText & UiStrings.FieldClose
                                                    row = row & UiStrings.FieldOpen & calcText & UiStrings.FieldCloseAlt
                                                    row &= UiStrings.FixedField1
                                                    row &= UiStrings.FixedField2
                                                    row &= UiStrings.FixedField3
                                                    row &= UiStrings.FixedField4
                                                    ' connCalcType starts at MalzemeMontaj. A block with
                                                    ' no connections entry, or with no connection
                                                    ' containing ConnectionMarker, therefore writes
                                                    ' CalcTypeZeroText in this column, not the default
                                                    ' text.
                                                    Dim connCalcText As String = UiStrings.CalcTypeDefaultText
                                                    Dim connCalcType As HesaplaTipi = HesaplaTipi.MalzemeMontaj
                                                    If insertelmasExist.Attributes.ContainsKey(UiStrings.ConnectionsKey) Then
                                                        ' Split is called late-bound on the stored value
                                                        ' with UiStrings.ListSeparator, and the result is
                                                        ' enumerated as strings.
                                                        Dim connections = CallByName(insertelmasExist.Attributes(UiStrings.ConnectionsKey).DefaultValue, UiStrings.SplitMember, CallType.Get, UiStrings.ListSeparator)
                                                        For Each connection As String In connections
                                                            ' The first connection that contains
                                                            ' ConnectionMarker decides the value, and Exit For
                                                            ' ignores any later ones.
                                                            If connection.Contains(UiStrings.ConnectionMarker) Then
                                                                ' The fifth semicolon-separated field, index 4, is
                                                                ' converted to HesaplaTipi; in "a;b;c;d;2" it is
                                                                ' "2". A matching connection with fewer than five
                                                                ' fields throws IndexOutOfRangeException, which ends
                                                                ' the whole export once the Finally has closed both
                                                                ' files.
                                                                connCalcType = CType(connection.Split(";"c)(4), HesaplaTipi)
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Select Case connCalcType
                                                        Case HesaplaTipi.Mevcut
                                                            connCalcText = UiStrings.CalcTypeDefaultText
                                                        Case HesaplaTipi.MalzemeMontaj
                                                            connCalcText = UiStrings.CalcTypeZeroText
                                                        Case HesaplaTipi.DemontajdanMontaj
                                                            connCalcText = UiStrings.CalcTypeTwoText
                                                        Case Else
                                                            connCalcText = UiStrings.CalcTypeDefaultText
                                                    End Select
                                                    row = row & UiStrings.FieldOpen & connCalcText & UiStrings.FieldClose
                                                    ' Attribute values are copied in column order;
                                                    ' value4 is reused further down, so it appears twice
                                                    ' in the row.
                                                    Dim value1 As String = insertelmasExist.Attributes(UiStrings.BlockAttrKey1).DefaultValue
                                                    row = row & UiStrings.FieldOpen & value1 & UiStrings.FieldClose
                                                    Dim value2 As String = insertelmasExist.Attributes(UiStrings.BlockAttrKey2).DefaultValue
                                                    row = row & UiStrings.FieldOpen & value2 & UiStrings.FieldClose
                                                    Dim value3 As String = insertelmasExist.Attributes(UiStrings.BlockAttrKey3).DefaultValue
                                                    row = row & UiStrings.FieldOpen & value3 & UiStrings.FieldClose
                                                    Dim value4 As String = insertelmasExist.Attributes(UiStrings.BlockAttrKey4).DefaultValue
                                                    row = row & UiStrings.FieldOpen & value4 & UiStrings.FieldClose
                                                    Dim value5 As String = insertelmasExist.Attributes(UiStrings.BlockAttrKey5).DefaultValue
                                                    row = row & UiStrings.FieldOpen & value5 & UiStrings.FieldClose
                                                    ' An empty column separates value5 from value6.
                                                    row &= UiStrings.EmptyField
                                                    Dim value6 As String = insertelmasExist.Attributes(UiStrings.BlockAttrKey6).DefaultValue
                                                    row = row & UiStrings.FieldOpen & value6 & UiStrings.FieldClose
                                                    row &= UiStrings.FixedField5
                                                    ' value4 is written a second time here, followed by
                                                    ' the part code, so these two columns repeat data
                                                    ' already in the row.
                                                    row = row & UiStrings.FieldOpen & value4 & UiStrings.FieldClose
                                                    row = row & UiStrings.FieldOpen & PARCAKODU & UiStrings.FieldClose
                                                    Dim value7 As String = insertelmasExist.Attributes(UiStrings.BlockAttrKey7).DefaultValue
                                                    row = row & UiStrings.FieldOpen & value7 & UiStrings.FieldClose
                                                    Dim value8 As String = insertelmasExist.Attributes(UiStrings.BlockAttrKey8).DefaultValue
                                                    row = row & UiStrings.FieldOpen & value8 & UiStrings.FieldClose
                                                    Dim value9 As String = insertelmasExist.Attributes(UiStrings.BlockAttrKey9).DefaultValue
                                                    row = row & UiStrings.FieldOpen & value9 & UiStrings.FieldClose
                                                    ' calcText, from the block's own calculation type,
                                                    ' appears once more after the three trailing
                                                    ' attribute values.
                                                    row = row & UiStrings.FieldOpen & calcText & UiStrings.FieldClose
                                                    row &= UiStrings.EmptyField
                                                    ' The row ends with a fixed pattern, the same for
                                                    ' every block this branch exports: two TrueField and
                                                    ' four FalseField flags, two empty columns,
                                                    ' FixedField6 and RowEnd.
                                                    row &= UiStrings.TrueField
                                                    row &= UiStrings.TrueField
                                                    row &= UiStrings.FalseField
                                                    row &= UiStrings.FalseField
                                                    row &= UiStrings.FalseField
                                                    row &= UiStrings.FalseField
                                                    row &= UiStrings.EmptyField
                                                    row &= UiStrings.EmptyField
                                                    row &= UiStrings.FixedField6
                                                    row &= UiStrings.RowEnd
                                                    ' The row is written only after every column has
                                                    ' been appended. An exception while reading an
                                                    ' attribute leaves no partial row for this block,
                                                    ' although its two coordinate lines are already in
                                                    ' the first file.
                                                    writer2.WriteLine(row)
                                                End If
                                            End If
                                        End If

                                End Select
                            End If
                        Next
                    End If
                Next
                Finally
                ' Closing flushes the buffered text and releases the files, both on success and
                ' when an exception has left the loop.
                writer.Close()
                If writer2 IsNot Nothing Then writer2.Close()
                End Try
                ' Return leaves the method directly once this branch's files are closed.
                Return

            ' Pole branch: the same file pair and layer walk as above, with a different header and
            ' a row layout built for five accepted pole codes.
            Case UiStrings.PolePartName

                Dim xmlFilePath As String = dosyaYolu & AYM_SPLITTER & parcaAdi & CONST_AYM_XML_FILE_FORMAT
                If IO.File.Exists(xmlFilePath) Then IO.File.Delete(xmlFilePath)
                Dim writer = My.Computer.FileSystem.OpenTextFileWriter(xmlFilePath, False, Encoding.GetEncoding(1254))
                Dim writer2 As IO.StreamWriter = Nothing
                Try
                Dim xmlFilePath2 As String = dosyaYolu & AYM_SPLITTER & parcaAdi & CONST_AYM_XML_INFO2_FILE_FORMAT
                If IO.File.Exists(xmlFilePath2) Then IO.File.Delete(xmlFilePath2)
                writer2 = My.Computer.FileSystem.OpenTextFileWriter(xmlFilePath2, False, Encoding.GetEncoding(1254))
                writer.WriteLine(CONST_AYM_XML_FILE_SABIT_BASLANGIC)
                writer.WriteLine(UiStrings.XmlLine01)
                writer.WriteLine(CONST_AYM_XML_NAME_SPACE)
                writer.WriteLine(UiStrings.XmlLine02)
                writer.WriteLine(CONST_AYM_NIRENGI_VARMI)
                ' From here the header differs from the block branch. XmlLine34 takes the place of
                ' XmlLine03 through XmlLine19, and XmlLine35 to XmlLine44 follow the shared run
                ' that ends with XmlLine13 and XmlLine15.
                writer.WriteLine(UiStrings.XmlLine34)
                writer.WriteLine(UiStrings.XmlLine20)
                writer.WriteLine(UiStrings.XmlLine21)
                writer.WriteLine(UiStrings.XmlLine22)
                writer.WriteLine(UiStrings.XmlLine23)
                writer.WriteLine(UiStrings.XmlLine04)
                writer.WriteLine(UiStrings.XmlLine24)
                writer.WriteLine(UiStrings.XmlLine25)
                writer.WriteLine(UiStrings.XmlLine26)
                writer.WriteLine(UiStrings.XmlLine27)
                writer.WriteLine(UiStrings.XmlLine28)
                writer.WriteLine(UiStrings.XmlLine29)
                writer.WriteLine(UiStrings.XmlLine30)
                writer.WriteLine(UiStrings.XmlLine31)
                writer.WriteLine(UiStrings.XmlLine32)
                writer.WriteLine(UiStrings.XmlLine13)
                writer.WriteLine(UiStrings.XmlLine15)
                writer.WriteLine(UiStrings.XmlLine35)
                writer.WriteLine(UiStrings.XmlLine36)
                writer.WriteLine(UiStrings.XmlLine37)
                writer.WriteLine(UiStrings.XmlLine38)
                writer.WriteLine(UiStrings.XmlLine39)
                writer.WriteLine(UiStrings.XmlLine40)
                writer.WriteLine(UiStrings.XmlLine41)
                writer.WriteLine(UiStrings.XmlLine42)
                writer.WriteLine(UiStrings.XmlLine43)
                writer.WriteLine(UiStrings.XmlLine44)
                writer.WriteLine(UiStrings.XmlLine33)
                writer.WriteLine(UiStrings.BlankText)

                For Each layer As Layers In CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.DocLayersPart1, CallType.Get), UiStrings.DocLayersPart2, CallType.Get), UiStrings.DocLayersPart3, CallType.Get)
                    If layer.IsVisible And Not layer.isFrozen Then
                        For Each etNativePtr As IntPtr In layer.CollectionEntities

                            Dim et = CType(GCHandle.FromIntPtr(etNativePtr).Target, Entity)
                            If et.Selected Then

                                Select Case et.Type

                                    Case EntityType.Insert
                                        If et.TypeAlt = EntityType.planlama_direk Then 'eğer blocks ise
                                            Dim insertelmasExist = CType(et, BlockInsert)
                                            If insertelmasExist.Attributes.ContainsKey(UiStrings.PartKeyAttribute) Then
                                                Dim PARCAKODU As String = insertelmasExist.Attributes(UiStrings.PartCodeAttribute).DefaultValue
                                                ' Five codes, PoleCodeA through PoleCodeE, are
                                                ' accepted; any other code on a planlama_direk
                                                ' insert is skipped.
                                                If PARCAKODU = UiStrings.PoleCodeA OrElse PARCAKODU = UiStrings.PoleCodeB OrElse PARCAKODU = UiStrings.PoleCodeC OrElse PARCAKODU = UiStrings.PoleCodeD OrElse PARCAKODU = UiStrings.PoleCodeE Then
                                                    ' As in the block branch, Z is dropped before the
                                                    ' transform.
                                                    Dim blockOrigin = New Vector(insertelmasExist.Origin.X, insertelmasExist.Origin.Y, 0)
                                                    Dim transformed = TransformCoordinate(activeMain, originValue, New Vector(blockOrigin.X, blockOrigin.Y, blockOrigin.Z), yatay, dusey)
                                                    writer.WriteLine(UiStrings.CoordinatePrefix & transformed.X.ToString.Replace(",", ".") & VIRGUL & transformed.Y.ToString.Replace(",", "."))
                                                    writer.WriteLine(UiStrings.CoordinateSuffixLine)
                                                    Dim row As String = UiStrings.BlankText
                                                    ' The part code is the first column here, unlike the
                                                    ' block branch, where it sits near the middle of the
                                                    ' row.
                                                    row = row & UiStrings.FieldOpen & PARCAKODU & UiStrings.FieldClose
                                                    ' material is overwritten with a normalized value.
                                                    ' Text containing MaterialMatchA gives
                                                    ' MaterialTextA; otherwise text containing
                                                    ' MaterialMatchB gives MaterialTextB; anything else
                                                    ' also gives MaterialTextA. MatchA is tested first,
                                                    ' so a value that contains both becomes
                                                    ' MaterialTextA.
                                                    Dim material As String = insertelmasExist.Attributes(UiStrings.BlockAttrKey7).DefaultValue
                                                    If material.Contains(UiStrings.MaterialMatchA) Then
                                                        material = UiStrings.MaterialTextA
                                                    ElseIf material.Contains(UiStrings.MaterialMatchB) Then
                                                        material = UiStrings.MaterialTextB
                                                    Else
                                                        material = UiStrings.MaterialTextA
                                                    End If
                                                    row = row & UiStrings.FieldOpen & material & UiStrings.FieldClose
                                                    ' size is kept raw because it is tested again below
                                                    ' against the twelve MatchText values.
                                                    Dim size As String = insertelmasExist.Attributes(UiStrings.BlockAttrKey8).DefaultValue
                                                    row = row & UiStrings.FieldOpen & size & UiStrings.FieldClose
                                                    Dim sizeDetail As String = insertelmasExist.Attributes(UiStrings.BlockAttrKey9).DefaultValue
                                                    row = row & UiStrings.FieldOpen & sizeDetail & UiStrings.FieldClose
                                                    ' calcType is mapped by the same rule as in the
                                                    ' block branch and is followed by one empty column.
                                                    Dim calcType As HesaplaTipi = CType(insertelmasExist.Attributes(UiStrings.CalcTypeKey).DefaultValue, HesaplaTipi)
                                                    Dim calcText As String = UiStrings.CalcTypeDefaultText
                                                    Select Case calcType
                                                        Case HesaplaTipi.Mevcut
                                                            calcText = UiStrings.CalcTypeDefaultText
                                                        Case HesaplaTipi.MalzemeMontaj
                                                            calcText = UiStrings.CalcTypeZeroText
                                                        Case HesaplaTipi.DemontajdanMontaj
                                                            calcText = UiStrings.CalcTypeTwoText
                                                        Case Else
                                                            calcText = UiStrings.CalcTypeDefaultText
                                                    End Select
                                                    row = row & UiStrings.FieldOpen & calcText & UiStrings.FieldClose
                                                    row &= UiStrings.EmptyField
                                                    ' poleFlags holds a combination of DirekOzellikFlag
                                                    ' bits. Each HasFlag test below writes one true or
                                                    ' false column, so a value with both Uclunokta and
                                                    ' rack set writes TrueField twice here.
                                                    Dim poleFlags As DirekOzellikFlag = CType(insertelmasExist.Attributes(UiStrings.PoleFlagsKey).DefaultValue, DirekOzellikFlag)
                                                    If poleFlags.HasFlag(DirekOzellikFlag.Uclunokta) Then
                                                        row &= UiStrings.TrueField
                                                    Else
                                                        row &= UiStrings.FalseField
                                                    End If
                                                    If poleFlags.HasFlag(DirekOzellikFlag.rack) Then
                                                        row &= UiStrings.TrueField
                                                    Else
                                                        row &= UiStrings.FalseField
                                                    End If
                                                    ' This test uses the normalized material,
                                                    ' MaterialTextA or MaterialTextB, not the raw
                                                    ' attribute text. The column is TrueField only when
                                                    ' that text contains MaterialMatchC and size
                                                    ' contains at least one of the twelve MatchText
                                                    ' values; Or evaluates all twelve Contains calls.
                                                    If material.Contains(UiStrings.MaterialMatchC) Then
                                                        If size.Contains(UiStrings.MatchText01) Or size.Contains(UiStrings.MatchText02) Or size.Contains(UiStrings.MatchText03) Or size.Contains(UiStrings.MatchText04) Or size.Contains(UiStrings.MatchText05) Or size.Contains(UiStrings.MatchText06) Or size.Contains(UiStrings.MatchText07) Or size.Contains(UiStrings.MatchText08) Or size.Contains(UiStrings.MatchText09) Or size.Contains(UiStrings.MatchText10) Or size.Contains(UiStrings.MatchText11) Or size.Contains(UiStrings.MatchText12) Then
                                                            row &= UiStrings.TrueField
                                                        Else
                                                            row &= UiStrings.FalseField
                                                        End If
                                                    Else
                                                        row &= UiStrings.FalseField
                                                    End If
                                                    ' A constant FalseField column sits between the
                                                    ' material-and-size flag and the code-dependent
                                                    ' flag.
                                                    row &= UiStrings.FalseField
                                                    ' What this column reflects depends on the code:
                                                    ' Kilitli for PoleCodeB or PoleCodeC, and
                                                    ' iç_çoklu_direk for the other three accepted codes.
                                                    ' A PoleCodeB pole with only iç_çoklu_direk set
                                                    ' therefore writes FalseField.
                                                    If PARCAKODU = UiStrings.PoleCodeB Or PARCAKODU = UiStrings.PoleCodeC Then
                                                        If poleFlags.HasFlag(DirekOzellikFlag.Kilitli) Then
                                                            row &= UiStrings.TrueField
                                                        Else
                                                            row &= UiStrings.FalseField
                                                        End If
                                                    ElseIf poleFlags.HasFlag(DirekOzellikFlag.iç_çoklu_direk) Then
                                                        row &= UiStrings.TrueField
                                                    Else
                                                        row &= UiStrings.FalseField
                                                    End If
                                                    ' Kilit drives two columns: this true/false flag,
                                                    ' then either the PoleFlagValueKey value or an empty
                                                    ' column. The column count is the same whether or
                                                    ' not the flag is set.
                                                    If poleFlags.HasFlag(DirekOzellikFlag.Kilit) Then
                                                        row &= UiStrings.TrueField
                                                    Else
                                                        row &= UiStrings.FalseField
                                                    End If
                                                    If poleFlags.HasFlag(DirekOzellikFlag.Kilit) Then
                                                        ' PoleFlagValueKey is read only when Kilit is set,
                                                        ' so poles without that flag never touch this
                                                        ' attribute.
                                                        Dim poleValue As DirekOzellikFlag = CType(insertelmasExist.Attributes(UiStrings.PoleFlagValueKey).DefaultValue, DirekOzellikFlag)
                                                        row = row & UiStrings.FieldOpen & poleValue & UiStrings.FieldClose
                                                    Else
                                                        row &= UiStrings.EmptyField
                                                    End If
                                                    ' Dim x(0) creates one-element arrays, which
                                                    ' CalculateBlockTotals fills from the insert. The
                                                    ' later reads of totalTexts(1) and totalTexts(2)
                                                    ' require that call to leave totalTexts with at
                                                    ' least three elements.
                                                    Dim totals(0) As String
                                                    Dim totalTexts(0) As String
                                                    CalculateBlockTotals(insertelmasExist, totals, totalTexts)
                                                    ' The first total is written with a dot as the
                                                    ' decimal separator; for example, 12,5 on a comma
                                                    ' culture becomes 12.5.
                                                    row = row & UiStrings.FieldOpen & totals(0).ToString.Replace(",", ".") & UiStrings.FieldClose
                                                    ' RowEnd here is followed by more columns, so the
                                                    ' record goes on past it within the same written
                                                    ' line.
                                                    row &= UiStrings.FixedField7
                                                    row &= UiStrings.RowEnd
                                                    Dim totalKind As String = UiStrings.BlankText
                                                    ' totalKind depends on which match text
                                                    ' totalTexts(0) contains, tested in the order A, B,
                                                    ' C with the first hit winning; when none is found,
                                                    ' the column is blank.
                                                    If totalTexts(0).Contains(UiStrings.TotalMatchA) Then
                                                        totalKind = UiStrings.TotalTextA
                                                    ElseIf totalTexts(0).Contains(UiStrings.TotalMatchB) Then
                                                        totalKind = UiStrings.TotalTextB
                                                    ElseIf totalTexts(0).Contains(UiStrings.TotalMatchC) Then
                                                        totalKind = UiStrings.TotalMatchC
                                                    End If
                                                    row = row & UiStrings.FieldOpen & totalKind & UiStrings.FieldClose
                                                    ' Int takes the floor of the numeric value of
                                                    ' totalTexts(1), so 3.9 becomes 3 and -3.9 becomes
                                                    ' -4.
                                                    row &= UiStrings.FieldOpen & Int(totalTexts(1)) & UiStrings.FieldOpen & ","
                                                    row = row & UiStrings.FieldOpen & totalTexts(2) & UiStrings.FieldClose
                                                    row &= UiStrings.FixedField8
                                                    ' The connections value is read without a
                                                    ' ContainsKey check and is split on "|" only when it
                                                    ' differs from BlankText.
                                                    Dim connections As String = insertelmasExist.Attributes(UiStrings.ConnectionsKey).DefaultValue
                                                    If connections <> UiStrings.BlankText Then
                                                        For Each segment As String In connections.Split("|"c)
                                                            If segment.Contains(UiStrings.SegmentMarker) Then
                                                                segment.Split(";"c)
                                                            End If
                                                        Next
                                                    End If
                                                    row &= UiStrings.FixedField8
                                                    row &= UiStrings.EmptyField
                                                    ' segmentName and segmentCount keep BlankText and 0
                                                    ' when there is no matching segment.
                                                    Dim segmentName As String = UiStrings.BlankText
                                                    Dim segmentCount As Integer = 0
                                                    If connections <> UiStrings.BlankText Then
                                                        ' There is no Exit For here, so every segment
                                                        ' containing SegmentMarker overwrites the values and
                                                        ' the last match wins. This differs from the
                                                        ' first-match rule in the block branch.
                                                        For Each segment As String In connections.Split("|"c)
                                                            If segment.Contains(UiStrings.SegmentMarker) Then
                                                                Dim fields = segment.Split(";"c)
                                                                ' The third field, index 2, is cut at the first "("
                                                                ' and has SegmentTrim removed. For "p;q;Name(x);4"
                                                                ' this gives "Name" (minus any SegmentTrim text),
                                                                ' and the count comes from "4".
                                                                segmentName = fields(2).Split("("c)(0).Replace(UiStrings.SegmentTrim, UiStrings.BlankText)
                                                                ' CInt on a non-numeric fourth field throws, and a
                                                                ' matching segment with fewer than four fields
                                                                ' raises IndexOutOfRangeException; either one ends
                                                                ' the export through the Finally.
                                                                segmentCount = CInt(fields(3))
                                                            End If
                                                        Next
                                                    End If
                                                    row = row & UiStrings.FieldOpen & segmentName & UiStrings.FieldClose
                                                    ' segmentCount is concatenated as its decimal text,
                                                    ' which is 0 when nothing matched.
                                                    row = row & UiStrings.FieldOpen & segmentCount & UiStrings.FieldClose
                                                    row &= UiStrings.FixedField8
                                                    row &= UiStrings.EmptyField
                                                    ' As in the block branch, one row per accepted pole
                                                    ' is written after that pole's coordinate lines.
                                                    writer2.WriteLine(row)
                                                End If
                                            End If
                                        End If

                                End Select
                            End If
                        Next
                    End If
                Next
                Finally
                ' Both files are closed here whether the loop finished or threw.
                writer.Close()
                If writer2 IsNot Nothing Then writer2.Close()
                End Try
                Return

            ' Line branch: exports selected polylines whose TypeAlt is iletken, writing every
            ' vertex instead of a single insertion point.
            Case UiStrings.LinePartName

                Dim xmlFilePath As String = dosyaYolu & AYM_SPLITTER & parcaAdi & CONST_AYM_XML_FILE_FORMAT
                If IO.File.Exists(xmlFilePath) Then IO.File.Delete(xmlFilePath)
                Dim writer = My.Computer.FileSystem.OpenTextFileWriter(xmlFilePath, False, Encoding.GetEncoding(1254))
                Dim writer2 As IO.StreamWriter = Nothing
                Try
                Dim xmlFilePath2 As String = dosyaYolu & AYM_SPLITTER & parcaAdi & CONST_AYM_XML_INFO2_FILE_FORMAT
                If IO.File.Exists(xmlFilePath2) Then IO.File.Delete(xmlFilePath2)
                writer2 = My.Computer.FileSystem.OpenTextFileWriter(xmlFilePath2, False, Encoding.GetEncoding(1254))
                writer.WriteLine(CONST_AYM_XML_FILE_SABIT_BASLANGIC)
                writer.WriteLine(UiStrings.XmlLine01)
                writer.WriteLine(CONST_AYM_XML_NAME_SPACE)
                writer.WriteLine(UiStrings.XmlLine02)
                writer.WriteLine(CONST_AYM_NIRENGI_VARMI)
                ' From XmlLine45 onward the header differs from both block branches, sharing only
                ' XmlLine20, XmlLine15 and the closing XmlLine33 with them.
                writer.WriteLine(UiStrings.XmlLine45)
                writer.WriteLine(UiStrings.XmlLine46)
                writer.WriteLine(UiStrings.XmlLine20)
                writer.WriteLine(UiStrings.XmlLine47)
                writer.WriteLine(UiStrings.XmlLine48)
                writer.WriteLine(UiStrings.XmlLine49)
                writer.WriteLine(UiStrings.XmlLine50)
                writer.WriteLine(UiStrings.XmlLine51)
                writer.WriteLine(UiStrings.XmlLine52)
                writer.WriteLine(UiStrings.XmlLine53)
                writer.WriteLine(UiStrings.XmlLine54)
                writer.WriteLine(UiStrings.XmlLine55)
                writer.WriteLine(UiStrings.XmlLine56)
                writer.WriteLine(UiStrings.XmlLine57)
                writer.WriteLine(UiStrings.XmlLine58)
                writer.WriteLine(UiStrings.XmlLine59)
                writer.WriteLine(UiStrings.XmlLine60)
                writer.WriteLine(UiStrings.XmlLine61)
                writer.WriteLine(UiStrings.XmlLine62)
                writer.WriteLine(UiStrings.XmlLine15)
                writer.WriteLine(UiStrings.XmlLine63)
                writer.WriteLine(UiStrings.XmlLine64)
                writer.WriteLine(UiStrings.XmlLine65)
                writer.WriteLine(UiStrings.XmlLine66)
                writer.WriteLine(UiStrings.XmlLine67)
                writer.WriteLine(UiStrings.XmlLine68)
                writer.WriteLine(UiStrings.XmlLine69)
                writer.WriteLine(UiStrings.XmlLine70)
                writer.WriteLine(UiStrings.XmlLine71)
                writer.WriteLine(UiStrings.XmlLine72)
                writer.WriteLine(UiStrings.XmlLine33)
                writer.WriteLine(UiStrings.BlankText)

                For Each layer As Layers In CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.DocLayersPart1, CallType.Get), UiStrings.DocLayersPart2, CallType.Get), UiStrings.DocLayersPart3, CallType.Get)
                    If layer.IsVisible And Not layer.isFrozen Then
                        For Each etNativePtr As IntPtr In layer.CollectionEntities

                            Dim et = CType(GCHandle.FromIntPtr(etNativePtr).Target, Entity)
                            If et.Selected Then

                                Select Case et.Type

                                    ' Only PolyLine entities are handled in this branch, so
                                    ' selected inserts produce no output here.
                                    Case EntityType.PolyLine
                                        If et.TypeAlt = EntityType.iletken Then
                                            Dim pl2 = CType(et, PolyLineObj)
                                            ' Each polyline starts with an "n:" count line
                                            ' followed by one X,Y line per vertex, so a
                                            ' three-point line writes "n:3" and then three
                                            ' coordinate lines. Unlike blocks, no prefix or suffix
                                            ' line is added.
                                            writer.WriteLine("n:" & pl2.Points.Count)

                                            For vSira As Integer = 0 To pl2.Points.Count - 1
                                                Dim v_ = pl2.Points(vSira).Location

                                                ' Vertices keep their Z when transformed, unlike
                                                ' block origins, whose Z is zeroed.
                                                Dim vertex = TransformCoordinate(activeMain, originValue, New Vector(v_.X, v_.Y, v_.Z), yatay, dusey)

                                                writer.WriteLine(vertex.X.ToString.Replace(",", ".") & VIRGUL & vertex.Y.ToString.Replace(",", "."))

                                            Next

                                            ' lineCode comes from the same PartKeyAttribute entry
                                            ' that the block branches only test for presence.
                                            Dim lineType As String = pl2.Attributes(UiStrings.LineTypeKey).DefaultValue
                                            Dim lineCode As String = pl2.Attributes(UiStrings.PartKeyAttribute).DefaultValue
                                            Dim calcType As HesaplaTipi = CType(pl2.Attributes(UiStrings.CalcTypeKey).DefaultValue, HesaplaTipi)
                                            Dim cable As String = pl2.Attributes(UiStrings.LineCableKey).DefaultValue
                                            ' Six CableStrip values and VIRGUL are removed from
                                            ' the cable text before Trim. CableStrip7 is removed
                                            ' after trimming, so any spaces next to it remain.
                                            cable = cable.Replace(UiStrings.CableStrip1, UiStrings.BlankText).Replace(UiStrings.CableStrip2, UiStrings.BlankText).Replace(UiStrings.CableStrip3, UiStrings.BlankText).Replace(UiStrings.CableStrip4, UiStrings.BlankText).Replace(UiStrings.CableStrip5, UiStrings.BlankText).Replace(UiStrings.CableStrip6, UiStrings.BlankText).Replace(VIRGUL, UiStrings.BlankText).Trim
                                            cable = cable.Replace(UiStrings.CableStrip7, UiStrings.BlankText)
                                            ' When the ListSeparator text is present, only the
                                            ' part before the first "|", and then before the first
                                            ' space, is kept; "X 50|Y 35" becomes "X".
                                            If cable.Contains(UiStrings.ListSeparator) Then
                                                cable = cable.Split("|"c)(0).Split(" "c)(0)
                                            End If
                                            ' lineFlag is DefaultFlagText only when lineCode
                                            ' equals LineCodeMatch; any other code, including a
                                            ' blank one, gives AltFlagText.
                                            Dim lineFlag As String = UiStrings.DefaultFlagText
                                            If lineCode <> UiStrings.LineCodeMatch Then
                                                lineFlag = UiStrings.AltFlagText
                                            End If
                                            Dim row As String = UiStrings.BlankText
                                            row = row & UiStrings.FieldOpen & lineFlag & UiStrings.FieldClose
                                            ' With AltFlagText, a lineType outside PoleCodeA, B,
                                            ' C, D and F is replaced by PoleCodeE, so an unknown
                                            ' text ends up as PoleCodeE. With DefaultFlagText,
                                            ' lineType is written unchanged.
                                            If lineFlag = UiStrings.AltFlagText AndAlso lineType <> UiStrings.PoleCodeA AndAlso lineType <> UiStrings.PoleCodeB AndAlso lineType <> UiStrings.PoleCodeC AndAlso lineType <> UiStrings.PoleCodeD AndAlso lineType <> UiStrings.PoleCodeF Then
                                                lineType = UiStrings.PoleCodeE
                                            End If
                                            row = row & UiStrings.FieldOpen & lineType & UiStrings.FieldClose
                                            Dim firstCable As String = UiStrings.BlankText
                                            Dim secondCable As String = UiStrings.BlankText
                                            ' The cable goes in the first of two columns for
                                            ' PoleCodeB and PoleCodeC and in the second for every
                                            ' other type, and the unused column is left blank. The
                                            ' same B/C test later places the calculation text, and
                                            ' because lineType may have been rewritten above, the
                                            ' rewritten value decides both.
                                            If lineType = UiStrings.PoleCodeB Or lineType = UiStrings.PoleCodeC Then
                                                firstCable = cable
                                            Else
                                                secondCable = cable
                                            End If
                                            row = row & UiStrings.FieldOpen & firstCable & UiStrings.FieldClose
                                            row = row & UiStrings.FieldOpen & secondCable & UiStrings.FieldClose
                                            ' This column is AltFlagText for every line, whatever
                                            ' lineFlag is.
                                            Dim fixedFlag As String = UiStrings.AltFlagText
                                            row = row & UiStrings.FieldOpen & fixedFlag & UiStrings.FieldClose
                                            ' Without a non-Nothing LineInfoKey entry, the three
                                            ' j-factor columns stay JFactorEmpty and the total
                                            ' stays DefaultFlagText. AndAlso keeps the value from
                                            ' being read when the key is missing.
                                            Dim jFactorLeft As String = UiStrings.JFactorEmpty
                                            Dim jFactorRight As String = UiStrings.JFactorEmpty
                                            Dim jFactorDouble As String = UiStrings.JFactorEmpty
                                            Dim jFactorTotal As String = UiStrings.DefaultFlagText
                                            If pl2.Attributes.ContainsKey(UiStrings.LineInfoKey) AndAlso pl2.Attributes(UiStrings.LineInfoKey).DefaultValue IsNot Nothing Then
                                                Dim lineInfo As EdsHatBagliBilgi = CType(pl2.Attributes(UiStrings.LineInfoKey).DefaultValue, EdsHatBagliBilgi)
                                                ' When jfaktoru_cift is set, jfaktoru_sol goes in
                                                ' the third j-factor column and the left and right
                                                ' columns are empty. Otherwise jfaktoru_sol and
                                                ' jfaktoru_sag fill the left and right columns and
                                                ' the third is empty. In both cases the total is
                                                ' jfaktoru_toplam.
                                                If lineInfo.jfaktoru_cift Then
                                                    jFactorLeft = UiStrings.JFactorEmpty
                                                    jFactorRight = UiStrings.JFactorEmpty
                                                    jFactorDouble = lineInfo.jfaktoru_sol
                                                    jFactorTotal = CStr(lineInfo.jfaktoru_toplam)
                                                Else
                                                    jFactorLeft = lineInfo.jfaktoru_sol
                                                    jFactorRight = lineInfo.jfaktoru_sag
                                                    jFactorDouble = UiStrings.JFactorEmpty
                                                    jFactorTotal = CStr(lineInfo.jfaktoru_toplam)
                                                End If
                                            End If
                                            row = row & UiStrings.FieldOpen & jFactorLeft & UiStrings.FieldClose
                                            row = row & UiStrings.FieldOpen & jFactorRight & UiStrings.FieldClose
                                            row = row & UiStrings.FieldOpen & jFactorDouble & UiStrings.FieldClose
                                            row = row & UiStrings.FieldOpen & jFactorTotal & UiStrings.FieldClose
                                            row &= UiStrings.EmptyField
                                            row &= UiStrings.EmptyField
                                            ' The calculation text goes in the same column
                                            ' position as the cable: first for PoleCodeB and
                                            ' PoleCodeC, second otherwise, with
                                            ' CalcTypeDefaultText in the other column. A PoleCodeD
                                            ' line with MalzemeMontaj therefore writes
                                            ' CalcTypeDefaultText, then CalcTypeZeroText.
                                            Dim firstCalcText As String = UiStrings.BlankText
                                            Dim secondCalcText As String = UiStrings.BlankText
                                            If lineType = UiStrings.PoleCodeB Or lineType = UiStrings.PoleCodeC Then
                                                secondCalcText = UiStrings.CalcTypeDefaultText
                                                Select Case calcType
                                                    Case HesaplaTipi.Mevcut
                                                        firstCalcText = UiStrings.CalcTypeDefaultText
                                                    Case HesaplaTipi.MalzemeMontaj
                                                        firstCalcText = UiStrings.CalcTypeZeroText
                                                    Case HesaplaTipi.DemontajdanMontaj
                                                        firstCalcText = UiStrings.CalcTypeTwoText
                                                    Case Else
                                                        firstCalcText = UiStrings.CalcTypeDefaultText
                                                End Select
                                            Else
                                                firstCalcText = UiStrings.CalcTypeDefaultText
                                                Select Case calcType
                                                    Case HesaplaTipi.Mevcut
                                                        secondCalcText = UiStrings.CalcTypeDefaultText
                                                    Case HesaplaTipi.MalzemeMontaj
                                                        secondCalcText = UiStrings.CalcTypeZeroText
                                                    Case HesaplaTipi.DemontajdanMontaj
                                                        secondCalcText = UiStrings.CalcTypeTwoText
                                                    Case Else
                                                        secondCalcText = UiStrings.CalcTypeDefaultText
                                                End Select
                                            End If
                                            row = row & UiStrings.FieldOpen & firstCalcText & UiStrings.FieldClose
                                            row = row & UiStrings.FieldOpen & secondCalcText & UiStrings.FieldClose
                                            ' From here up to the coordinates the row carries
                                            ' fixed values, in this order: 0, blank, the length,
                                            ' 0, 0, 100, FixedLineValue and two DefaultFlagText
                                            ' columns. Only the length depends on the polyline.
                                            Dim zeroValue As Integer = 0
                                            row = row & UiStrings.FieldOpen & zeroValue & UiStrings.FieldClose
                                            Dim blankValue As String = UiStrings.BlankText
                                            row = row & UiStrings.FieldOpen & blankValue & UiStrings.FieldClose
                                            ' Int drops the fraction of the polyline's Lenght, so
                                            ' 57.8 is written as 57.
                                            Dim lengthText As String = Int(pl2.Lenght).ToString.Replace(",", ".")
                                            row = row & UiStrings.FieldOpen & lengthText & UiStrings.FieldClose
                                            Dim firstCount As Integer = 0
                                            row = row & UiStrings.FieldOpen & firstCount & UiStrings.FieldClose
                                            Dim secondCount As Integer = 0
                                            row = row & UiStrings.FieldOpen & secondCount & UiStrings.FieldClose
                                            Dim percentValue As Integer = 100
                                            row = row & UiStrings.FieldOpen & percentValue & UiStrings.FieldClose
                                            Dim fixedLineValue As String = UiStrings.FixedLineValue
                                            row = row & UiStrings.FieldOpen & fixedLineValue & UiStrings.FieldClose
                                            Dim firstDefault As String = UiStrings.DefaultFlagText
                                            row = row & UiStrings.FieldOpen & firstDefault & UiStrings.FieldClose
                                            Dim secondDefault As String = UiStrings.DefaultFlagText
                                            row = row & UiStrings.FieldOpen & secondDefault & UiStrings.FieldClose
                                            ' lineKind switches to LineKindAlt only for PoleCodeB,
                                            ' not for PoleCodeC, and fills two identical columns.
                                            Dim lineKind As String = UiStrings.LineKindDefault
                                            If lineType = UiStrings.PoleCodeB Then
                                                lineKind = UiStrings.LineKindAlt
                                            End If
                                            row = row & UiStrings.FieldOpen & lineKind & UiStrings.FieldClose
                                            row = row & UiStrings.FieldOpen & lineKind & UiStrings.FieldClose
                                            ' Start and end use the first and last vertex,
                                            ' transformed the same way as the vertex lines; a
                                            ' one-point line gives equal start and end values.
                                            Dim startPoint = TransformCoordinate(activeMain, originValue, pl2.Points(0).Location, yatay, dusey)
                                            ' Rounding to three decimals happens before the dot
                                            ' replacement, so 4512.34567 becomes 4512.346. This
                                            ' rounding applies only to these four columns, not to
                                            ' the vertex lines in the first file.
                                            Dim startX As String = Math.Round(startPoint.X, 3).ToString.Replace(",", ".")
                                            row = row & UiStrings.FieldOpen & startX & UiStrings.FieldClose
                                            Dim startY As String = Math.Round(startPoint.Y, 3).ToString.Replace(",", ".")
                                            row = row & UiStrings.FieldOpen & startY & UiStrings.FieldClose
                                            Dim endPoint = TransformCoordinate(activeMain, originValue, pl2.Points(pl2.Points.Count - 1).Location, yatay, dusey)
                                            Dim endX As String = Math.Round(endPoint.X, 3).ToString.Replace(",", ".")
                                            row = row & UiStrings.FieldOpen & endX & UiStrings.FieldClose
                                            Dim endY As String = Math.Round(endPoint.Y, 3).ToString.Replace(",", ".")
                                            row = row & UiStrings.FieldOpen & endY & UiStrings.FieldClose
                                            Dim lastDefault As String = UiStrings.DefaultFlagText
                                            row = row & UiStrings.FieldOpen & lastDefault & UiStrings.FieldOpen
                                            ' One row is written per exported polyline, matching
                                            ' its "n:" and vertex lines in the first file.
                                            writer2.WriteLine(row)
                                        End If

                                End Select
                            End If
                        Next
                    End If
                Next
                Finally
                ' This is the last matched case, so after the files are closed the method leaves
                ' the Select and ends.
                writer.Close()
                If writer2 IsNot Nothing Then writer2.Close()
                End Try
            ' Unrecognized part names return here, but only after the view and origin reads at the
            ' start of the method have already run.
            Case Else
                Return
        End Select

    End Sub

End Module
End Namespace
