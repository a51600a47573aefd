' Writes three sections of text output, one line per WriteLine, to a StreamWriter: one record per
' text style; three fixed records plus one record per block; and the block definitions with their
' entities. Every line comes either from StringTable or from objects reached through late-bound
' CallByName property gets on _document, so the order of the calls is the output format. Handles
' come from NextSequence and are stored back onto the styles and blocks, which changes the
' document's objects. dxfsaveClasses_BLOCKS_RECORD must run before dxfsaveBlocks, because
' dxfsaveBlocks reads each block's Handledxf as its record handle and then overwrites it.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports App.Text
Imports ObjLib

Namespace DxfLib
Partial Public Class DxfSave2007

    ''' <summary>
    ''' Writes a header, then one record per style, then a closing pair. The styles come from two
    ''' chained late-bound property gets on _document. Each style's handle field is overwritten, so
    ''' every call gives the styles new handles.
    ''' </summary>
    Public Sub dxfsaveClasses_STYLE(ByVal file As IO.StreamWriter)
        ' These twelve header lines are written before any style and do not depend on the
        ' document.
        file.WriteLine(StringTable.GetString207()) : file.WriteLine(StringTable.GetString98()) : file.WriteLine(StringTable.GetString208()) : file.WriteLine(StringTable.GetString105())
        file.WriteLine(StringTable.GetString365()) : file.WriteLine(StringTable.GetString523()) : file.WriteLine(StringTable.GetString553()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString555()) : file.WriteLine(StringTable.GetString220()) : file.WriteLine(StringTable.GetString310())

        '------------------------------------------
        For Each OH As TextStylesInfo In CallByName(CallByName(_document, StringTable.GetString24(), CallType.Get), StringTable.GetString648(), CallType.Get)
            ' Each style record is emitted in exactly this order, so inserting or moving a
            ' WriteLine shifts every later line of the record.
            file.WriteLine(StringTable.GetString207()) : file.WriteLine(StringTable.GetString105()) : file.WriteLine(StringTable.GetString365())
            ' Each style draws a fresh value from NextSequence and keeps it on the object, so
            ' handles follow the collection's enumeration order; the value is written on the next
            ' line.
            OH.handle = NextSequence()
            file.WriteLine(OH.handle) : file.WriteLine(StringTable.GetString553()) : file.WriteLine(StringTable.GetString523()) 'STYLE handle
            file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString557()) : file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString693())
            file.WriteLine(StringTable.GetString208()) : file.WriteLine(OH.Name) : file.WriteLine(StringTable.GetString220()) 'style name

            ' Only isVertical chooses between these two values. The backward and upside-down flags
            ' are written separately further down.
            If OH.isVertical = True Then
                file.WriteLine(StringTable.GetString338())
            Else
                file.WriteLine(StringTable.GetString238()) 'flag
            End If

            file.WriteLine(StringTable.GetString244())
            ' ToString formats with the current culture, so Replace swaps one table substring for
            ' another in the number's text before it is written; the width factor and oblique
            ' angle below get the same treatment.
            file.WriteLine(Replace(OH.FontSize.ToString, StringTable.GetString95(), StringTable.GetString94())) ' font size
            file.WriteLine(StringTable.GetString603())
            file.WriteLine(Replace(OH.widthFactor.ToString, StringTable.GetString95(), StringTable.GetString94())) ' width factor
            file.WriteLine(StringTable.GetString359())
            file.WriteLine(Replace(OH.obliqueAngle.ToString, StringTable.GetString95(), StringTable.GetString94())) ' oblique angle
            file.WriteLine(StringTable.GetString609())

            ' isBackward is tested first, so a style with both isBackward and isUpsideDown set
            ' writes only the backward value; with neither set, the same default value as the
            ' earlier flag is written.
            If OH.isBackward = True Then
                file.WriteLine(StringTable.GetString310())
            ElseIf OH.isUpsideDown = True Then
                file.WriteLine(StringTable.GetString338())
            Else
                file.WriteLine(StringTable.GetString238()) 'flag
            End If

            file.WriteLine(StringTable.GetString605())
            file.WriteLine(StringTable.GetString226()) : file.WriteLine(StringTable.GetString222())

            ' Two font names listed in the table map to one fixed output line; any other name is
            ' written with a fixed suffix appended.
            Select Case OH.FontName
                Case StringTable.GetString200(), StringTable.GetString49()

                    file.WriteLine(StringTable.GetString694())
                Case Else
                    file.WriteLine(OH.FontName & StringTable.GetString695())
            End Select

            file.WriteLine(StringTable.GetString696())
            file.WriteLine(StringTable.GetString4())
        Next
        ' Closing pair for the style section, written once after the loop even when the collection
        ' is empty.
        file.WriteLine(StringTable.GetString207()) : file.WriteLine(StringTable.GetString112())
    End Sub
    ''' <summary>
    ''' Writes a header, three fixed records whose handles and names come straight from the table,
    ''' then one record per document block except five reserved names. Each block written here gets
    ''' its Handledxf, which dxfsaveBlocks later reads as the owning record handle.
    ''' </summary>
    Public Sub dxfsaveClasses_BLOCKS_RECORD(ByVal file As IO.StreamWriter)
        file.WriteLine(StringTable.GetString207()) : file.WriteLine(StringTable.GetString98()) : file.WriteLine(StringTable.GetString208()) : file.WriteLine(StringTable.GetString101())
        file.WriteLine(StringTable.GetString365()) : file.WriteLine(StringTable.GetString520()) : file.WriteLine(StringTable.GetString553()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString555()) : file.WriteLine(StringTable.GetString220()) : file.WriteLine(StringTable.GetString240())

        ' First fixed record. The string in its handle position (GetString697) and its name
        ' (GetString108) reappear in the first fixed block pair written by dxfsaveBlocks, so the
        ' two places must change together.
        file.WriteLine(StringTable.GetString207()) : file.WriteLine(StringTable.GetString101()) : file.WriteLine(StringTable.GetString365())
        file.WriteLine(StringTable.GetString697()) : file.WriteLine(StringTable.GetString661()) : file.WriteLine(StringTable.GetString662()) : file.WriteLine(StringTable.GetString663())
        file.WriteLine(StringTable.GetString698()) : file.WriteLine(StringTable.GetString661()) : file.WriteLine(StringTable.GetString665()) : file.WriteLine(StringTable.GetString553())
        file.WriteLine(StringTable.GetString520()) : file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString557()) : file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString699())
        file.WriteLine(StringTable.GetString208()) : file.WriteLine(StringTable.GetString108())
        file.WriteLine(StringTable.GetString674()) : file.WriteLine(StringTable.GetString700())
        file.WriteLine(StringTable.GetString220()) 'flag
        file.WriteLine(StringTable.GetString238()) : file.WriteLine(StringTable.GetString431())
        file.WriteLine(StringTable.GetString240())
        file.WriteLine(StringTable.GetString503()) : file.WriteLine(StringTable.GetString238())

        ' Second fixed record; GetString701 in the handle position and the name GetString164 are
        ' reused by the second fixed block pair in dxfsaveBlocks.
        file.WriteLine(StringTable.GetString207()) : file.WriteLine(StringTable.GetString101()) : file.WriteLine(StringTable.GetString365())
        file.WriteLine(StringTable.GetString701()) : file.WriteLine(StringTable.GetString553()) : file.WriteLine(StringTable.GetString520()) : file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString557()) : file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString699())
        file.WriteLine(StringTable.GetString208()) : file.WriteLine(StringTable.GetString164())
        file.WriteLine(StringTable.GetString674()) : file.WriteLine(StringTable.GetString702())
        file.WriteLine(StringTable.GetString220()) 'flag
        file.WriteLine(StringTable.GetString238()) : file.WriteLine(StringTable.GetString431())
        file.WriteLine(StringTable.GetString240())
        file.WriteLine(StringTable.GetString503()) : file.WriteLine(StringTable.GetString238())

        ' Third fixed record; GetString703 in the handle position and the name GetString704 are
        ' reused by the third fixed block pair in dxfsaveBlocks.
        file.WriteLine(StringTable.GetString207()) : file.WriteLine(StringTable.GetString101()) : file.WriteLine(StringTable.GetString365())
        file.WriteLine(StringTable.GetString703()) : file.WriteLine(StringTable.GetString553()) : file.WriteLine(StringTable.GetString520()) : file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString557()) : file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString699())
        file.WriteLine(StringTable.GetString208()) : file.WriteLine(StringTable.GetString704())
        file.WriteLine(StringTable.GetString674()) : file.WriteLine(StringTable.GetString705())
        file.WriteLine(StringTable.GetString220()) 'flag
        file.WriteLine(StringTable.GetString238()) : file.WriteLine(StringTable.GetString431())
        file.WriteLine(StringTable.GetString240())
        file.WriteLine(StringTable.GetString503()) : file.WriteLine(StringTable.GetString238())

        ' The blocks come from a late-bound property get on _document; dxfsaveBlocks walks the
        ' same collection and relies on the Handledxf values set in this loop.
        For Each OH As Block In CallByName(_document, StringTable.GetString21(), CallType.Get)
            ' Five names are excluded by string inequality, which is case-sensitive unless Option
            ' Compare Text is in effect. And evaluates every comparison rather than stopping at
            ' the first mismatch.
            If OH.Name <> StringTable.GetString196() And OH.Name <> StringTable.GetString706() And OH.Name <> StringTable.GetString707() And OH.Name <> StringTable.GetString708() And OH.Name <> StringTable.GetString709() Then
                ' Only blocks that pass the filter get a new Handledxf here; it is written as this
                ' record's handle and read back by dxfsaveBlocks as recordHandle.
                OH.Handledxf = NextSequence()
                file.WriteLine(StringTable.GetString20()) : file.WriteLine(StringTable.GetString101()) : file.WriteLine(StringTable.GetString572()) : file.WriteLine(OH.Handledxf) 'Block handle

                file.WriteLine(StringTable.GetString553()) : file.WriteLine(StringTable.GetString520()) : file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString557()) : file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString699())
                file.WriteLine(StringTable.GetString119())
                file.WriteLine(OH.Name)  ' block name
                file.WriteLine(StringTable.GetString674()) : file.WriteLine(StringTable.GetString20())
                file.WriteLine(StringTable.GetString575()) : file.WriteLine(StringTable.GetString20())
                file.WriteLine(StringTable.GetString431()) : file.WriteLine(StringTable.GetString520()) : file.WriteLine(StringTable.GetString503()) : file.WriteLine(StringTable.GetString20())
            End If
        Next
        ' Closing pair for the block-record section.
        file.WriteLine(StringTable.GetString207()) : file.WriteLine(StringTable.GetString112())
    End Sub
    ''' <summary>
    ''' Writes a header, three fixed begin/end pairs, then, for each document block, a begin record,
    ''' its entities and an end record. It reads the Handledxf values set by
    ''' dxfsaveClasses_BLOCKS_RECORD and replaces each with the begin record's handle, so after this
    ''' call Handledxf no longer holds the record handle.
    ''' </summary>
    Public Sub dxfsaveBlocks(ByVal file As IO.StreamWriter)

        ' Each of the three fixed begin records that follow writes, right after GetString553 (the
        ' slot where the loop below writes the owner handle), one of GetString697, GetString701 or
        ' GetString703, the fixed handles of the records in dxfsaveClasses_BLOCKS_RECORD, and
        ' repeats their names.
        file.WriteLine(StringTable.GetString207()) : file.WriteLine(StringTable.GetString33()) : file.WriteLine(StringTable.GetString208()) : file.WriteLine(StringTable.GetString37())
        '__________________
        file.WriteLine(StringTable.GetString207()) : file.WriteLine(StringTable.GetString163()) : file.WriteLine(StringTable.GetString365())
        '-----------------------------------------------------------------------------
        file.WriteLine(StringTable.GetString710()) : file.WriteLine(StringTable.GetString553()) : file.WriteLine(StringTable.GetString697()) : file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString711()) : file.WriteLine(StringTable.GetString249())
        file.WriteLine(StringTable.GetString20()) : file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString712())

        file.WriteLine(StringTable.GetString208()) : file.WriteLine(StringTable.GetString108())
        file.WriteLine(StringTable.GetString220()) : file.WriteLine(StringTable.GetString238())
        file.WriteLine(StringTable.GetString225()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString227()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString228()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString222()) : file.WriteLine(StringTable.GetString108())
        file.WriteLine(StringTable.GetString217())
        file.WriteLine(StringTable.GetString4())
        '________
        file.WriteLine(StringTable.GetString207()) : file.WriteLine(StringTable.GetString165())
        ' End record of the first fixed pair; each fixed begin record is closed by its own end
        ' record before the next pair starts.
        file.WriteLine(StringTable.GetString365())
        file.WriteLine(StringTable.GetString713()) : file.WriteLine(StringTable.GetString553()) : file.WriteLine(StringTable.GetString697()) : file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString711()) : file.WriteLine(StringTable.GetString249())
        file.WriteLine(StringTable.GetString20()) : file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString714())


        '_____________________________________________
        file.WriteLine(StringTable.GetString207()) : file.WriteLine(StringTable.GetString163()) : file.WriteLine(StringTable.GetString365())
        ' Second fixed pair, tied to GetString701 and the name GetString164.
        file.WriteLine(StringTable.GetString715()) : file.WriteLine(StringTable.GetString553()) : file.WriteLine(StringTable.GetString701())
        file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString711())
        file.WriteLine(StringTable.GetString716()) : file.WriteLine(StringTable.GetString240()) : file.WriteLine(StringTable.GetString249())
        file.WriteLine(StringTable.GetString20()) : file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString712()) : file.WriteLine(StringTable.GetString208())
        file.WriteLine(StringTable.GetString164()) : file.WriteLine(StringTable.GetString220())
        file.WriteLine(StringTable.GetString238()) : file.WriteLine(StringTable.GetString225())
        file.WriteLine(StringTable.GetString226()) : file.WriteLine(StringTable.GetString227())
        file.WriteLine(StringTable.GetString226()) : file.WriteLine(StringTable.GetString228())
        file.WriteLine(StringTable.GetString226()) : file.WriteLine(StringTable.GetString222())
        file.WriteLine(StringTable.GetString164()) : file.WriteLine(StringTable.GetString217())
        file.WriteLine(StringTable.GetString4())
        file.WriteLine(StringTable.GetString207()) : file.WriteLine(StringTable.GetString165())
        file.WriteLine(StringTable.GetString365())
        file.WriteLine(StringTable.GetString717()) : file.WriteLine(StringTable.GetString553()) : file.WriteLine(StringTable.GetString701())
        file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString711())
        file.WriteLine(StringTable.GetString716()) : file.WriteLine(StringTable.GetString240()) : file.WriteLine(StringTable.GetString249())
        file.WriteLine(StringTable.GetString20()) : file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString714())

        '_____________________________________________
        file.WriteLine(StringTable.GetString207()) : file.WriteLine(StringTable.GetString163()) : file.WriteLine(StringTable.GetString365())
        ' Third fixed pair, tied to GetString703 and the name GetString704.
        file.WriteLine(StringTable.GetString718()) : file.WriteLine(StringTable.GetString553()) : file.WriteLine(StringTable.GetString703())
        file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString711())
        file.WriteLine(StringTable.GetString716()) : file.WriteLine(StringTable.GetString240()) : file.WriteLine(StringTable.GetString249())
        file.WriteLine(StringTable.GetString20()) : file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString712()) : file.WriteLine(StringTable.GetString208())
        file.WriteLine(StringTable.GetString704()) : file.WriteLine(StringTable.GetString220())
        file.WriteLine(StringTable.GetString238()) : file.WriteLine(StringTable.GetString225())
        file.WriteLine(StringTable.GetString226()) : file.WriteLine(StringTable.GetString227())
        file.WriteLine(StringTable.GetString226()) : file.WriteLine(StringTable.GetString228())
        file.WriteLine(StringTable.GetString226()) : file.WriteLine(StringTable.GetString222())
        file.WriteLine(StringTable.GetString704()) : file.WriteLine(StringTable.GetString217())
        file.WriteLine(StringTable.GetString4())
        file.WriteLine(StringTable.GetString207()) : file.WriteLine(StringTable.GetString165())
        file.WriteLine(StringTable.GetString365())
        file.WriteLine(StringTable.GetString719()) : file.WriteLine(StringTable.GetString553()) : file.WriteLine(StringTable.GetString703())
        file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString711())
        file.WriteLine(StringTable.GetString716()) : file.WriteLine(StringTable.GetString240()) : file.WriteLine(StringTable.GetString249())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString714())
        '-------------------------------------------------------------------------------------------------
        For Each OH As Block In CallByName(_document, StringTable.GetString21(), CallType.Get)
            ' The begin record's handle is drawn before any of this block's entities are written
            ' and is kept as a String.
            Dim str_value As String = NextSequence() : file.WriteLine(StringTable.GetString207())
            file.WriteLine(StringTable.GetString163()) : file.WriteLine(StringTable.GetString365())
            file.WriteLine(str_value) 'block handle
            ' Handledxf still holds the value written by dxfsaveClasses_BLOCKS_RECORD, so it is
            ' captured here before being overwritten; it becomes the owner on the next line and
            ' the owner of the end record.
            Dim recordHandle = OH.Handledxf
            file.WriteLine(StringTable.GetString553()) : file.WriteLine(OH.Handledxf) 'Block handle ref
            ' From here on, Handledxf holds the begin record's handle. Calling this method a
            ' second time without rerunning the record writer would therefore use begin-record
            ' handles as owners.
            OH.Handledxf = str_value
            file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString711()) : file.WriteLine(StringTable.GetString580())
            file.WriteLine(StringTable.GetString20()) : file.WriteLine(StringTable.GetString554())
            file.WriteLine(StringTable.GetString712()) : file.WriteLine(StringTable.GetString119()) : file.WriteLine(OH.Name)
            file.WriteLine(StringTable.GetString575())
            file.WriteLine(StringTable.GetString20())
            ' Origin X, Y and Z go out in that order, each preceded by its own table line, with
            ' the same culture-text Replace as the style numbers.
            file.WriteLine(StringTable.GetString225()) : file.WriteLine(Replace(OH.Origin.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString227()) : file.WriteLine(Replace(OH.Origin.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString228()) : file.WriteLine(Replace(OH.Origin.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))
            ' The block name is written a second time here, once after GetString119 and again
            ' after GetString523.
            file.WriteLine(StringTable.GetString523()) : file.WriteLine(OH.Name) ' Origin X,Y,Z , Block name
            file.WriteLine(StringTable.GetString520())
            file.WriteLine(StringTable.GetString4())
            '  "Objects"  Start__________________________________________
            _ownerHandle = recordHandle

            ' _ownerHandle and SkipDocOffset are class state, not parameters, so whatever the
            ' entity writers called below read from them during this loop reflects the current
            ' block; SkipDocOffset returns to False after the loop.
            SkipDocOffset = True

            ' OH.Objects holds IntPtr values made from GCHandles; each is turned back into its
            ' handle only to reach the Entity, and the handle is not freed.
            For Each value In OH.Objects
                ' GCHandle.FromIntPtr throws InvalidOperationException for IntPtr.Zero, and Target
                ' is narrowed to Entity by assignment, so every stored pointer must come from a
                ' live, allocated handle whose target is an Entity.
                Dim objectHandle = Runtime.InteropServices.GCHandle.FromIntPtr(value)
                Dim objEnt As Entity = objectHandle.Target

                ' Dispatch on the entity's Type. There is no Case Else, so an EntityType not
                ' listed below is skipped and nothing is written for it.
                Select Case objEnt.Type


                    Case EntityType.Line
                        dxfsaveEntities_LINE(file, objEnt)
                    Case EntityType.PolyLine
                        dxfsaveEntities_LWPOLYLINE(file, objEnt)
                    Case EntityType.Arc
                        dxfsaveEntities_ARC(file, objEnt)
                    Case EntityType.Circle
                        dxfsaveEntities_CIRCLE(file, objEnt)
                    Case EntityType.Ellipse
                        dxfsaveEntities_ELLIPSE(file, objEnt)
                    Case EntityType.Point
                        dxfsaveEntities_POINT(file, objEnt)
                    Case EntityType.Spline
                        dxfsaveEntities_SPLINE(file, objEnt)
                    Case EntityType.MultiLine
                        dxfsaveEntities_MLINE(file, objEnt)
                    Case EntityType.Text
                        dxfsaveEntities_TEXT(file, objEnt)
                    Case EntityType.MText
                        dxfsaveEntities_MTEXT(file, objEnt)
                    Case EntityType.Ray
                        dxfsaveEntities_RAY(file, objEnt)
                    Case EntityType.XLine
                        dxfsaveEntities_XLINE(file, objEnt)
                    Case EntityType.Insert
                        dxfsaveEntities_INSERT(file, objEnt)
                    Case EntityType.Hatch
                        dxfsaveEntities_HATCH(file, objEnt)

                    ' Leaders are split by TypeAlt: only 0 goes to the leader writer, and any
                    ' other value, for example 1, is written by the dimension writer instead.
                    Case EntityType.Leader
                        If DirectCast(objEnt, Leader).TypeAlt = 0 Then
                            dxfsaveEntities_LEADER(file, objEnt)
                        Else
                            dxfsaveEntities_DIMENSION(file, objEnt)
                        End If
                    ' The To range matches every EntityType whose underlying value lies between
                    ' DimentionAligned and DimentionAngular inclusive, so inserting or reordering
                    ' enum members changes which types reach the dimension writer.
                    Case EntityType.DimentionLinear, EntityType.DimentionAligned To EntityType.DimentionAngular
                        dxfsaveEntities_DIMENSION(file, objEnt)
                End Select
            Next
            '  "Objects"  End  _________________________

            SkipDocOffset = False
            ' End record for this block, written after all its entities. Its handle is drawn only
            ' now, so it comes after any sequence values used while the entities were written.
            file.WriteLine(StringTable.GetString20()) : file.WriteLine(StringTable.GetString165())
            file.WriteLine(StringTable.GetString365()) 'New handle
            file.WriteLine(NextSequence())
            file.WriteLine(StringTable.GetString553()) 'Owner
            ' The owner is the captured record handle, not Handledxf, which now holds the begin
            ' record's handle.
            file.WriteLine(recordHandle)
            file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString711()) : file.WriteLine(StringTable.GetString580())
            file.WriteLine(StringTable.GetString20()) : file.WriteLine(StringTable.GetString554())
            file.WriteLine(StringTable.GetString714())

        Next
        ' Closing pair for the blocks section, written once after the loop.
        file.WriteLine(StringTable.GetString207()) : file.WriteLine(StringTable.GetString32())
    End Sub


End Class
End Namespace
