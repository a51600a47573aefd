' Writes the symbol tables of the drawing held in _document to an already-open StreamWriter, one
' method per table. Each method writes a fixed header, then its records, then a closing pair of
' lines. Every line comes from StringTable except the document's own values and the values
' returned by NextSequence. The line-type writer also changes the document before writing: a layer
' whose line type is missing from _document.LineTypes is switched to the entry keyed by
' StringTable.GetString12, and a text segment without a style is given one from
' DocumentHost.ActiveDoc1. Calling dxfsaveClasses_LTYPE before dxfsaveClasses_LAYER therefore
' means every line-type name written for a layer is a key of LineTypes.
Imports System.IO
Imports ObjLib
Imports App.Text
Namespace DxfLib
Partial Public Class DxfSave2007
    ''' <summary>
    ''' Writes the line-type table: three fixed records whose name lines come from GetString14,
    ''' GetString12 and GetString15, then one record for each document line type from position 4
    ''' onward, other than the one named GetString121, and finally the closing pair.
    ''' </summary>
    Public Sub dxfsaveClasses_LTYPE(ByVal file As StreamWriter)

        ' The header lines up to the first fixed record are written once per call and carry no
        ' document data.
        file.WriteLine(StringTable.GetString207())
        file.WriteLine(StringTable.GetString98())
        file.WriteLine(StringTable.GetString208())
        file.WriteLine(StringTable.GetString102())
        file.WriteLine(StringTable.GetString365())
        file.WriteLine(StringTable.GetString572())
        file.WriteLine(StringTable.GetString553())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString555())
        file.WriteLine(StringTable.GetString220())
        file.WriteLine(StringTable.GetString240())
        ' Every record, fixed or taken from the document, has the same line layout; only the
        ' NextSequence value, the name line and the description line differ. A change to the
        ' layout must therefore be made in all four record blocks.
        file.WriteLine(StringTable.GetString207())
        file.WriteLine(StringTable.GetString102())
        file.WriteLine(StringTable.GetString365())
        ' NextSequence is called once per record, so each record receives whatever value the
        ' sequence yields next, and the table header itself takes none.
        file.WriteLine(NextSequence())
        file.WriteLine(StringTable.GetString553())
        file.WriteLine(StringTable.GetString572())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString557())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString645())
        file.WriteLine(StringTable.GetString208())
        file.WriteLine(StringTable.GetString14())
        file.WriteLine(StringTable.GetString220())
        file.WriteLine(StringTable.GetString238())
        file.WriteLine(StringTable.GetString222())
        file.WriteLine(StringTable.GetString4())
        file.WriteLine(StringTable.GetString610())
        file.WriteLine(StringTable.GetString646())
        file.WriteLine(StringTable.GetString612())
        file.WriteLine(StringTable.GetString238())
        file.WriteLine(StringTable.GetString244())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString207())
        file.WriteLine(StringTable.GetString102())
        file.WriteLine(StringTable.GetString365())
        file.WriteLine(NextSequence())
        file.WriteLine(StringTable.GetString553())
        file.WriteLine(StringTable.GetString572())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString557())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString645())
        file.WriteLine(StringTable.GetString208())
        file.WriteLine(StringTable.GetString12())
        file.WriteLine(StringTable.GetString220())
        file.WriteLine(StringTable.GetString238())
        file.WriteLine(StringTable.GetString222())
        file.WriteLine(StringTable.GetString4())
        file.WriteLine(StringTable.GetString610())
        file.WriteLine(StringTable.GetString646())
        file.WriteLine(StringTable.GetString612())
        file.WriteLine(StringTable.GetString238())
        file.WriteLine(StringTable.GetString244())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString207())
        file.WriteLine(StringTable.GetString102())
        file.WriteLine(StringTable.GetString365())
        file.WriteLine(NextSequence())
        file.WriteLine(StringTable.GetString553())
        file.WriteLine(StringTable.GetString572())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString557())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString645())
        file.WriteLine(StringTable.GetString208())
        file.WriteLine(StringTable.GetString15())
        file.WriteLine(StringTable.GetString220())
        file.WriteLine(StringTable.GetString238())
        file.WriteLine(StringTable.GetString222())
        ' This record has the same layout as the two above, except that its description line is
        ' GetString647 where they write GetString4.
        file.WriteLine(StringTable.GetString647())
        file.WriteLine(StringTable.GetString610())
        file.WriteLine(StringTable.GetString646())
        file.WriteLine(StringTable.GetString612())
        file.WriteLine(StringTable.GetString238())
        file.WriteLine(StringTable.GetString244())
        file.WriteLine(StringTable.GetString226())

        ' This loop runs before any document record is written and edits the layers themselves. A
        ' layer whose line-type name is not a key of LineTypes is given the line type keyed by
        ' GetString12, which is also the name of the second fixed record. A later
        ' dxfsaveClasses_LAYER call then writes only names that exist.
        For Each item As ObjLib.Layers In _document.Layers.Items.Values
            If _document.LineTypes.Contains(item.LineType.name) = False Then
                item.LineType = CType(_document.LineTypes.Item(StringTable.GetString12()), ObjLib.CizgiTipi)
            End If
        Next
        Dim i
        ' The bounds 4 to Count inclusive treat LineTypes as 1-based and leave out its first three
        ' entries. With five line types, only positions 4 and 5 produce records; with three or
        ' fewer, the loop body never runs and only the fixed records appear.
        For i = 4 To _document.LineTypes.Count
            Dim ltp As ObjLib.CizgiTipi = CType(_document.LineTypes(i), ObjLib.CizgiTipi)
            ' A line type named GetString121 produces no record at all, wherever it sits from
            ' position 4 onward.
            If (Not ltp.name = StringTable.GetString121()) Then
                Dim s As String = StringTable.GetString4()
                If ltp.segments IsNot Nothing Then
                    ' Segments are walked by 1-based position so the last one can be told apart
                    ' from the rest; both branches read the same segment fields.
                    For index = 1 To ltp.segments.Count
                        Dim seg As ObjLib.CizgiTipiSegType = CType(ltp.segments.Item(index), ObjLib.CizgiTipiSegType)
                        If Not index = ltp.segments.Count Then
                            ' A segment with type 1 is handled through its length alone; any other
                            ' type is treated as a text segment and reads its text, style,
                            ' rotation and offset.
                            If seg.type = 1 Then
                                s = s & Replace(Trim(seg.length), StringTable.GetString95(), StringTable.GetString94()) & StringTable.GetString649()
                            Else
                                ' A text segment with no style is given the style keyed
                                ' GetString49 from DocumentHost.ActiveDoc1. The assignment remains
                                ' on the segment after the save, so its TextStyle is no longer
                                ' Nothing afterwards.
                                If seg.TextStyle Is Nothing Then seg.TextStyle = DocumentHost.ActiveDoc1.TextStyles(StringTable.GetString49())
                                s = s & StringTable.GetString650() & seg.text & StringTable.GetString651() & seg.TextStyle.Name & StringTable.GetString652() & Replace(seg.TextStyle.FontSize.ToString, StringTable.GetString95(), StringTable.GetString94()) & StringTable.GetString653() & Replace(seg.rotation, StringTable.GetString95(), StringTable.GetString94()) & StringTable.GetString654() & Replace(seg.offset.X, StringTable.GetString95(), StringTable.GetString94()) & StringTable.GetString655() & Replace(seg.offset.Y, StringTable.GetString95(), StringTable.GetString94()) & StringTable.GetString656()
                            End If
                        Else
                            If seg.type = 1 Then
                                s = s & Replace(Trim(seg.length), StringTable.GetString95(), StringTable.GetString94())
                            Else
                                ' This is the same default-style assignment as in the non-last
                                ' branch, so the last segment is covered too.
                                If seg.TextStyle Is Nothing Then seg.TextStyle = DocumentHost.ActiveDoc1.TextStyles(StringTable.GetString49())
                                s = s & StringTable.GetString650() & seg.text & StringTable.GetString651() & seg.TextStyle.Name & StringTable.GetString652() & Replace(seg.TextStyle.FontSize.ToString, StringTable.GetString95(), StringTable.GetString94()) & StringTable.GetString653() & Replace(seg.rotation, StringTable.GetString95(), StringTable.GetString94()) & StringTable.GetString654() & Replace(seg.offset.X, StringTable.GetString95(), StringTable.GetString94()) & StringTable.GetString655() & Replace(seg.offset.Y, StringTable.GetString95(), StringTable.GetString94()) & StringTable.GetString657()
                            End If
                        End If
                    Next
                End If
                If s = StringTable.GetString4() Then s = StringTable.GetString658()
                file.WriteLine(StringTable.GetString207())
                file.WriteLine(StringTable.GetString102())
                file.WriteLine(StringTable.GetString365())
                file.WriteLine(NextSequence())
                file.WriteLine(StringTable.GetString553())
                file.WriteLine(StringTable.GetString572())
                file.WriteLine(StringTable.GetString554())
                file.WriteLine(StringTable.GetString557())
                file.WriteLine(StringTable.GetString554())
                file.WriteLine(StringTable.GetString645())
                file.WriteLine(StringTable.GetString208())
                file.WriteLine(ltp.name)
                file.WriteLine(StringTable.GetString220())
                file.WriteLine(StringTable.GetString238())
                file.WriteLine(StringTable.GetString222())
                file.WriteLine(ltp.description)
                file.WriteLine(StringTable.GetString610())
                file.WriteLine(StringTable.GetString646())
                file.WriteLine(StringTable.GetString612())
                ' The count written here is segments.Count (0 when there are no segments), and the
                ' loop below writes exactly four lines per segment, so the declared count matches
                ' the number of groups that follow.
                file.WriteLine(StringTable.GetString659() & CStr(If(ltp.segments Is Nothing, 0, ltp.segments.Count)))
                file.WriteLine(StringTable.GetString244())
                ' The line type's overall Lenght is written once, before the per-segment groups,
                ' and passes through the same GetString95-to-GetString94 replacement as every
                ' other number in this file.
                file.WriteLine(Replace(ltp.Lenght.ToString, StringTable.GetString95(), StringTable.GetString94()))
                If ltp.segments IsNot Nothing Then
                    ' Each group holds only the segment's length, for text segments as well as for
                    ' type 1 segments; text, style, rotation and offset are not written here.
                    For Each seg As ObjLib.CizgiTipiSegType In ltp.segments
                        file.WriteLine(StringTable.GetString660())
                        file.WriteLine(Replace(seg.length.ToString, StringTable.GetString95(), StringTable.GetString94()))
                        file.WriteLine(StringTable.GetString613())
                        file.WriteLine(StringTable.GetString238())
                    Next
                End If
            End If
        Next
        ' This closing pair ends the table. Every table method here writes GetString112 last; all
        ' except the dimension-style writer put GetString207 before it.
        file.WriteLine(StringTable.GetString207())
        file.WriteLine(StringTable.GetString112())

    End Sub
    ''' <summary>
    ''' Writes the layer table. It writes a header containing the layer count, then one record per
    ''' entry of _document.Layers.Items in that collection's enumeration order, then the closing
    ''' pair.
    ''' </summary>
    Public Sub dxfsaveClasses_LAYER(ByVal file As StreamWriter)
        file.WriteLine(StringTable.GetString207())
        file.WriteLine(StringTable.GetString98())
        file.WriteLine(StringTable.GetString208())
        file.WriteLine(StringTable.GetString103())
        file.WriteLine(StringTable.GetString365())
        file.WriteLine(StringTable.GetString119())
        file.WriteLine(StringTable.GetString661())
        file.WriteLine(StringTable.GetString662())
        file.WriteLine(StringTable.GetString663())
        file.WriteLine(StringTable.GetString664())
        file.WriteLine(StringTable.GetString661())
        file.WriteLine(StringTable.GetString665())
        file.WriteLine(StringTable.GetString553())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString555())
        file.WriteLine(StringTable.GetString220())
        ' The count comes from the same Items collection the loop walks, so it equals the number
        ' of records written below. An empty collection gives a count of 0 and no records.
        file.WriteLine(StringTable.GetString659() & _document.Layers.Items.Count)
        For Each item As ObjLib.Layers In _document.Layers.Items.Values
            file.WriteLine(StringTable.GetString207())
            file.WriteLine(StringTable.GetString103())
            file.WriteLine(StringTable.GetString365())
            ' NextSequence is called twice for each layer, here and four lines further down, so
            ' each layer consumes two values from the sequence.
            file.WriteLine(NextSequence())
            file.WriteLine(StringTable.GetString661())
            file.WriteLine(StringTable.GetString662())
            file.WriteLine(StringTable.GetString663())
            file.WriteLine(NextSequence())
            file.WriteLine(StringTable.GetString661())
            file.WriteLine(StringTable.GetString665())
            file.WriteLine(StringTable.GetString553())
            file.WriteLine(StringTable.GetString119())
            file.WriteLine(StringTable.GetString554())
            file.WriteLine(StringTable.GetString557())
            file.WriteLine(StringTable.GetString554())
            file.WriteLine(StringTable.GetString666())
            file.WriteLine(StringTable.GetString208())
            file.WriteLine(item.Name.ToString)
            file.WriteLine(StringTable.GetString220())
            file.WriteLine(StringTable.GetString238())
            file.WriteLine(StringTable.GetString251())
            ' The color index is always written; the packed true-color value below is added only
            ' when UseTrueColor is set.
            file.WriteLine(CInt(item.color.Index))
            If item.color.UseTrueColor = True Then
                file.WriteLine(StringTable.GetString667())
                ' Color.FromArgb receives B as its red argument and R as its blue argument, and
                ' ToWin32 packs red low and blue high. The result is therefore R in the high byte
                ' and B in the low byte. For example, R=255, G=128, B=0 becomes
                ' FromArgb(0,128,255), and ToWin32 gives 0 + 128*256 + 255*65536 = 16744448, which
                ' is 0xFF8000.
                file.WriteLine(System.Drawing.ColorTranslator.ToWin32(System.Drawing.Color.FromArgb(CInt(item.color.B), CInt(item.color.G), CInt(item.color.R))))
            End If
            file.WriteLine(StringTable.GetString250())
            ' The name is written as stored on the layer. It is guaranteed to be a key of
            ' LineTypes only if dxfsaveClasses_LTYPE has already run its repair loop on these
            ' layers.
            file.WriteLine(item.LineType.name)
            file.WriteLine(StringTable.GetString428())
            ' The line weight is written as its integer value via CInt.
            file.WriteLine(CInt(item._LineWeight))
            file.WriteLine(StringTable.GetString668())
            file.WriteLine(StringTable.GetString669())
            ' The layer name is compared in lower case against GetString670 and in upper case
            ' against GetString671. Only a layer matching either one gets the extra pair of lines
            ' below; every other layer ends after the two lines above.
            If item.Name.ToLower = StringTable.GetString670() Or item.Name.ToUpper = StringTable.GetString671() Then
                file.WriteLine(StringTable.GetString433())
                file.WriteLine(StringTable.GetString238())

            End If
        Next
        file.WriteLine(StringTable.GetString207())
        file.WriteLine(StringTable.GetString112())

    End Sub
    ''' <summary>
    ''' Writes the dimension-style table. It writes a header, a fixed record for the style named
    ''' GetString49, then one record for every other style in _document.DimensionStyles, and finally
    ''' the closing pair.
    ''' </summary>
    Public Sub dxfsaveClasses_DIMSTYLE(ByVal file As StreamWriter)
        file.WriteLine(StringTable.GetString207())
        file.WriteLine(StringTable.GetString98())
        file.WriteLine(StringTable.GetString119())
        file.WriteLine(StringTable.GetString100())
        file.WriteLine(StringTable.GetString365())
        ' The NextSequence value taken for the table header is kept in s and written again inside
        ' every style record at the GetString553 position. Each record therefore repeats the
        ' table's value instead of drawing a new one there.
        Dim s As String = NextSequence()
        file.WriteLine(s)
        file.WriteLine(StringTable.GetString553())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString555())
        file.WriteLine(StringTable.GetString575())
        file.WriteLine(StringTable.GetString523())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString672())
        file.WriteLine(StringTable.GetString673())
        file.WriteLine(StringTable.GetString119())
        file.WriteLine(StringTable.GetString674())
        file.WriteLine(StringTable.GetString675())
        file.WriteLine(StringTable.GetString674())
        file.WriteLine(StringTable.GetString676())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString100())
        file.WriteLine(StringTable.GetString677())
        file.WriteLine(StringTable.GetString678())

      
        ' The fixed record for the style named GetString49 writes no document values; this is why
        ' the loop below leaves out a document style of that name and the name appears only once.
        file.WriteLine(StringTable.GetString553())
        file.WriteLine(StringTable.GetString679())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString557())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString680())
        file.WriteLine(StringTable.GetString119())
        file.WriteLine(StringTable.GetString49())
        file.WriteLine(StringTable.GetString575())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString674())
        file.WriteLine(StringTable.GetString49())
        For Each item As ObjLib.DimensionStyle In _document.DimensionStyles.Values
            ' A document style whose name equals GetString49 is skipped, so its properties are
            ' never written, even if they differ from the fixed record.
            If item.name <> StringTable.GetString49() Then
                file.WriteLine(StringTable.GetString20())
                file.WriteLine(StringTable.GetString100())
                file.WriteLine(StringTable.GetString677())
                ' A new NextSequence value is taken for each style record, while s is repeated a
                ' few lines later.
                file.WriteLine(NextSequence())
                file.WriteLine(StringTable.GetString553())
                file.WriteLine(s)
                file.WriteLine(StringTable.GetString554())
                file.WriteLine(StringTable.GetString557())
                file.WriteLine(StringTable.GetString554())
                file.WriteLine(StringTable.GetString680())
                file.WriteLine(StringTable.GetString119())
                file.WriteLine(item.name)
                file.WriteLine(StringTable.GetString575())
                file.WriteLine(StringTable.GetString20())
                file.WriteLine(StringTable.GetString681())
                ' Each numeric property is formatted with ToString and then has GetString95
                ' replaced by GetString94 before it is written, as elsewhere in this file.
                file.WriteLine(Replace(item.DimScaleOverall.ToString, StringTable.GetString95(), StringTable.GetString94()))
                file.WriteLine(StringTable.GetString682())
                file.WriteLine(Replace(item.ArrowSize.ToString, StringTable.GetString95(), StringTable.GetString94()))
                file.WriteLine(StringTable.GetString683())
                file.WriteLine(Replace(item.ExtLineOffset.ToString, StringTable.GetString95(), StringTable.GetString94()))
                file.WriteLine(StringTable.GetString684())
                file.WriteLine(Replace(item.BaseLineSpacing.ToString, StringTable.GetString95(), StringTable.GetString94()))
                file.WriteLine(StringTable.GetString685())
                file.WriteLine(Replace(item.ExtLineExtend.ToString, StringTable.GetString95(), StringTable.GetString94()))
                file.WriteLine(StringTable.GetString686())
                file.WriteLine(Replace(item.DimRoundoff.ToString, StringTable.GetString95(), StringTable.GetString94()))
                file.WriteLine(StringTable.GetString687())
                file.WriteLine(Replace(item.ExtLineExtend.ToString, StringTable.GetString95(), StringTable.GetString94()))
                file.WriteLine(StringTable.GetString688())
                file.WriteLine(Replace(item.TextHeight.ToString, StringTable.GetString95(), StringTable.GetString94()))
                file.WriteLine(StringTable.GetString637())
                file.WriteLine(Replace(item.CenterMarkSize.ToString, StringTable.GetString95(), StringTable.GetString94()))
                file.WriteLine(StringTable.GetString689())
                file.WriteLine(Replace(item.DimScaleLinear.ToString, StringTable.GetString95(), StringTable.GetString94()))
                file.WriteLine(StringTable.GetString690())
                file.WriteLine(Replace(item.TextOffset.ToString, StringTable.GetString95(), StringTable.GetString94()))
                file.WriteLine(StringTable.GetString674())
                ' Every style other than GetString49 must have a non-Nothing TextStyle; otherwise
                ' reading handle here throws and the table is left unfinished in the stream.
                file.WriteLine(item.TextStyle.handle)
            End If
        Next
        ' Unlike the other tables here, this closing pair starts with GetString20 rather than
        ' GetString207.
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString112())
    End Sub
    ''' <summary>
    ''' Writes a table that has only a header and the closing pair and no records. Where other
    ''' tables put a NextSequence value, it writes the fixed GetString691, so it uses no value from
    ''' the sequence.
    ''' </summary>
    Public Sub dxfsaveClasses_VIEV(ByVal file As StreamWriter)
        file.WriteLine(StringTable.GetString207())
        file.WriteLine(StringTable.GetString98())
        file.WriteLine(StringTable.GetString208())
        file.WriteLine(StringTable.GetString106())
        file.WriteLine(StringTable.GetString365())
        file.WriteLine(StringTable.GetString691())
        file.WriteLine(StringTable.GetString553())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString555())
        file.WriteLine(StringTable.GetString220())
        file.WriteLine(StringTable.GetString238())
        file.WriteLine(StringTable.GetString207())
        file.WriteLine(StringTable.GetString112())
    End Sub
    ''' <summary>
    ''' Like the view writer, this writes only a header and the closing pair. The fixed GetString692
    ''' appears where other tables put a sequence value, and no document data is read.
    ''' </summary>
    Public Sub dxfsaveClasses_UCS(ByVal file As StreamWriter)

        file.WriteLine(StringTable.GetString207())
        file.WriteLine(StringTable.GetString98())
        file.WriteLine(StringTable.GetString208())
        file.WriteLine(StringTable.GetString107())
        file.WriteLine(StringTable.GetString365())
        file.WriteLine(StringTable.GetString692())
        file.WriteLine(StringTable.GetString553())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString555())
        file.WriteLine(StringTable.GetString220())
        file.WriteLine(StringTable.GetString238())
        file.WriteLine(StringTable.GetString207())
        file.WriteLine(StringTable.GetString112())
    End Sub
End Class
End Namespace
