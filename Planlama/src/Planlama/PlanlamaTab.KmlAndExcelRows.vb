' Exports the active document's visible, unfrozen drawing layers to KML text, makes a named layer
' the active one, and fills spreadsheet rows from pipe-separated label records. The document's
' layer table and active layer are reached through chained late-bound CallByName lookups whose
' member names come from Localization.UiStrings, and entities are recovered from GCHandle
' pointers. Both KML routines work the same way: the first matching layer opens the output file
' and writes the header and style block, every matching layer's coordinates are then appended
' through classplanlama.SaveMapCoordtoKML, and the footer is written only when a writer was
' opened. The row writers take the row index i ByRef, so consecutive calls continue on the sheet
' where the previous call stopped.
Imports System.IO
Imports System.ComponentModel
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Collections
Imports ObjLib
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Namespace Planlama
Partial Public Class PlanlamaTab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Collects every visible, unfrozen layer whose name contains LineLayerFilter but not
    ''' ExcludedLayerFilter into one shared file named LineFileName, whatever each layer's own name
    ''' is. If no layer matches, no file is created, moved or deleted.
    ''' </summary>
    Public Sub savekml_oghat(ByVal path1 As String)

        Dim writer As StreamWriter = Nothing

        For Each layer As Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocLayersMember(), CallType.Get), Localization.UiStrings.LayerTableMember(), CallType.Get), Localization.UiStrings.LayerListMember(), CallType.Get)
            Dim layername As String = layer.Name
            ' The conditions are joined with And rather than AndAlso, so every one of them is
            ' evaluated for each layer. layername is then overwritten, so all matches share one
            ' file and one style name.
            If layer.IsVisible And Not layer.isFrozen And layer.Name.Contains(Localization.UiStrings.LineLayerFilter()) And Not layer.Name.Contains(Localization.UiStrings.ExcludedLayerFilter()) Then
                layername = Localization.UiStrings.LineFileName()
                ' The writer is Nothing only for the first matching layer, so the header and style
                ' block are written once per call.
                If writer Is Nothing Then
                    ' A work file left by an earlier call is promoted to the KML name, replacing
                    ' any older KML, and then removed. The writer opened below in append mode
                    ' therefore starts on an empty file instead of adding a second header after
                    ' old content.
                    If File.Exists(path1 & Localization.UiStrings.PathSeparator() & layername & Localization.UiStrings.WorkFileExtension()) = True Then
                        If File.Exists(path1 & Localization.UiStrings.PathSeparator() & layername & Localization.UiStrings.KmlFileExtension()) = True Then
                            File.Delete(path1 & Localization.UiStrings.PathSeparator() & layername & Localization.UiStrings.KmlFileExtension())
                        End If
                        File.Copy(path1 & Localization.UiStrings.PathSeparator() & layername & Localization.UiStrings.WorkFileExtension(), path1 & Localization.UiStrings.PathSeparator() & layername & Localization.UiStrings.KmlFileExtension())
                        File.Delete(path1 & Localization.UiStrings.PathSeparator() & layername & Localization.UiStrings.WorkFileExtension())
                    End If
                    ' The new content goes to the work-extension file. It gets the KML name only
                    ' when a later call finds it and performs the copy above.
                    writer = New StreamWriter(path1 & Localization.UiStrings.PathSeparator() & layername & Localization.UiStrings.WorkFileExtension(), True)
                    writer.WriteLine(Localization.UiStrings.KmlHeaderLine1())
                    writer.WriteLine(Localization.UiStrings.KmlHeaderLine2())
                    writer.WriteLine(Localization.UiStrings.KmlHeaderLine3())
                    ' The layer name is placed between the name markers, so the document title
                    ' matches the output file name.
                    writer.WriteLine(Localization.UiStrings.KmlNameStart() & layername & Localization.UiStrings.KmlNameEnd())
                    writer.WriteLine(Localization.UiStrings.KmlHeaderLine4())
                    ' The style block is named after the same layername, giving one style for all
                    ' layers exported into this file.
                    writer.WriteLine(Localization.UiStrings.KmlStyleStart() & layername & Localization.UiStrings.KmlStyleEnd())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine1())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine2())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine3())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine4())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine5())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine6())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine7())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine8())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine9())

                End If
                ' Reached only after the block above has run for the first match, so writer is
                ' always open here.
                classplanlama.SaveMapCoordtoKML(writer, layer)
            End If
        Next
        ' The footer and Close run only when at least one layer matched. Closing flushes the
        ' appended text to disk.
        If Not writer Is Nothing Then
            writer.WriteLine(Localization.UiStrings.KmlFooter())
            writer.Close()
        End If
    End Sub
    ''' <summary>
    ''' Follows the same steps as savekml_oghat with three differences: layers match when their name
    ''' contains LineFileName, no exclusion filter applies, and output goes to GeneralFileName using
    ''' KmlStyleLine3General as the third style line.
    ''' </summary>
    Public Sub savekml_oghat_yeni(ByVal path1 As String)

        Dim writer As StreamWriter = Nothing

        For Each layer As Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocLayersMember(), CallType.Get), Localization.UiStrings.LayerTableMember(), CallType.Get), Localization.UiStrings.LayerListMember(), CallType.Get)
            Dim layername As String = layer.Name
            If layer.IsVisible And Not layer.isFrozen And layer.Name.Contains(Localization.UiStrings.LineFileName()) Then
                layername = Localization.UiStrings.GeneralFileName()
                If writer Is Nothing Then
                    If File.Exists(path1 & Localization.UiStrings.PathSeparator() & layername & Localization.UiStrings.WorkFileExtension()) = True Then
                        If File.Exists(path1 & Localization.UiStrings.PathSeparator() & layername & Localization.UiStrings.KmlFileExtension()) = True Then
                            File.Delete(path1 & Localization.UiStrings.PathSeparator() & layername & Localization.UiStrings.KmlFileExtension())
                        End If
                        File.Copy(path1 & Localization.UiStrings.PathSeparator() & layername & Localization.UiStrings.WorkFileExtension(), path1 & Localization.UiStrings.PathSeparator() & layername & Localization.UiStrings.KmlFileExtension())
                        File.Delete(path1 & Localization.UiStrings.PathSeparator() & layername & Localization.UiStrings.WorkFileExtension())
                    End If
                    writer = New StreamWriter(path1 & Localization.UiStrings.PathSeparator() & layername & Localization.UiStrings.WorkFileExtension(), True)
                    writer.WriteLine(Localization.UiStrings.KmlHeaderLine1())
                    writer.WriteLine(Localization.UiStrings.KmlHeaderLine2())
                    writer.WriteLine(Localization.UiStrings.KmlHeaderLine3())
                    writer.WriteLine(Localization.UiStrings.KmlNameStart() & layername & Localization.UiStrings.KmlNameEnd())
                    writer.WriteLine(Localization.UiStrings.KmlHeaderLine4())
                    writer.WriteLine(Localization.UiStrings.KmlStyleStart() & layername & Localization.UiStrings.KmlStyleEnd())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine1())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine2())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine3General())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine4())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine5())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine6())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine7())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine8())
                    writer.WriteLine(Localization.UiStrings.KmlStyleLine9())

                End If
                classplanlama.SaveMapCoordtoKML(writer, layer)
            End If
        Next
        If Not writer Is Nothing Then
            writer.WriteLine(Localization.UiStrings.KmlFooter())
            writer.Close()
        End If
    End Sub
    ''' <summary>
    ''' Does nothing when there is no active document or the layer table reports no layer named
    ''' layername. Otherwise it makes that layer active and visible, then takes its first entity's
    ''' attributes into classplanlama.aktifattribute.
    ''' </summary>
    Public Sub aktiflayeryap(ByVal layername As String)
        If Not ObjLib.DocumentHost.ActiveDoc1 Is Nothing Then
            ' The name is passed as the argument of the late-bound exists member, and its result
            ' is used directly as the If condition.
            If CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocLayersMember(), CallType.Get), Localization.UiStrings.LayerTableMember(), CallType.Get), Localization.UiStrings.LayerExistsMember(), CallType.Get, layername) Then
                Dim layer As Layers = CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocLayersMember(), CallType.Get), Localization.UiStrings.LayerTableMember(), CallType.Get), Localization.UiStrings.GetLayerMember(), CallType.Get, layername)
                ' CallType.Let assigns the active-layer property instead of reading it.
                CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocLayersMember(), CallType.Get), Localization.UiStrings.ActiveLayerMember(), CallType.Let, layer)
                ' An active layer is forced visible so that work done on it can be seen.
                If Not layer.IsVisible Then
                    layer.IsVisible = True
                End If
                ' Guards the index-0 lookup below. On an empty layer, aktifattribute keeps
                ' whatever value it had before.
                If CallByName(CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocLayersMember(), CallType.Get), Localization.UiStrings.ActiveLayerMember(), CallType.Get), Localization.UiStrings.EntitiesMember(), CallType.Get), Localization.UiStrings.CountMember(), CallType.Get) > 0 Then
                    ' The entity collection returns a pointer-sized handle. GCHandle.FromIntPtr
                    ' turns it back into a handle, and Target yields the managed entity.
                    Dim vh = CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocLayersMember(), CallType.Get), Localization.UiStrings.ActiveLayerMember(), CallType.Get), Localization.UiStrings.EntitiesMember(), CallType.Get, 0)
                    Dim gch As GCHandle = GCHandle.FromIntPtr(vh)
                    Dim ent As ObjLib.Entity = DirectCast(gch.Target, ObjLib.Entity)
                    ' Only polylines and block inserts copy their attributes. Any other
                    ' first-entity type leaves aktifattribute unchanged.
                    Select Case ent.Type
                        Case EntityType.PolyLine
                            Dim ent2 = DirectCast(ent, PolyLineObj)
                            classplanlama.aktifattribute = ent2.Attributes
                        Case EntityType.Insert
                            Dim ent2 = DirectCast(ent, ObjLib.BlockInsert)
                            classplanlama.aktifattribute = ent2.Attributes
                    End Select
                End If


            End If
        End If

    End Sub
    ''' <summary>
    ''' Writes HAVAI in column A, then one B/C row per distinct label key, then a total row. Records
    ''' look like group|f1|f2|key|length, and a record adds its key only when its group is
    ''' LinkedLabelGroup, f1 equals OGAG and f2 equals HAVAI. Any record in that group needs at
    ''' least five fields, and rangePoz at least two slots.
    ''' </summary>
    Sub excelsatiryaz(ByVal HAVAI As String, ByVal OGAG As String, ByVal rangePoz() As Object, ByVal objSheet As Object, ByVal eklenenetiketler As System.Collections.Generic.List(Of String), ByRef i As Integer)
        rangePoz(0) = CallByName(objSheet, Localization.UiStrings.RangeMember(), CallType.Get, Localization.UiStrings.ColumnA() & CStr(i), System.Reflection.Missing.Value)
        CallByName(rangePoz(0), Localization.UiStrings.ValueMember(), CallType.Let, HAVAI)
        i = i + 1
        Dim etiketagr2 As List(Of String) = New List(Of String)
        For Each r As String In eklenenetiketler
            Dim parcala2() As String = r.Split("|"c)
            If parcala2(0) = Localization.UiStrings.LinkedLabelGroup() AndAlso (parcala2(1) = OGAG And parcala2(2) = HAVAI) Then
                ' Keeps each key once, in first-seen order, so repeated records produce a single
                ' row per key.
                If Not etiketagr2.Contains(parcala2(3)) Then
                    etiketagr2.Add(parcala2(3))
                End If
            End If
        Next
        Dim toplamuzunkur2 As Double = 0
        ' For each key, the lengths are summed over every LinkedLabelGroup record carrying it.
        ' Example starting at i=5 with H1|O1 records K1 12.5, K2 7 and K1 2.5: A5=H1, B6=K1 C6=15,
        ' B7=K2 C7=7, row 8 holds the total 22, and i ends at 9.
        For Each s As String In etiketagr2
            Dim ilek As Double = 0
            For Each r As String In eklenenetiketler
                Dim parcala2() As String = r.Split("|"c)
                If parcala2(0) = Localization.UiStrings.LinkedLabelGroup() AndAlso parcala2(3) = s Then
                    ' CDbl parses with the current culture and throws on a non-numeric length
                    ' field.
                    ilek = ilek + CDbl(parcala2(4))
                End If
            Next
            ' A key whose lengths sum to zero gets no row and leaves the running total unchanged.
            If ilek <> 0 Then
                rangePoz(0) = CallByName(objSheet, Localization.UiStrings.RangeMember(), CallType.Get, Localization.UiStrings.ColumnB() & CStr(i), System.Reflection.Missing.Value)
                rangePoz(1) = CallByName(objSheet, Localization.UiStrings.RangeMember(), CallType.Get, Localization.UiStrings.ColumnC() & CStr(i), System.Reflection.Missing.Value)
                CallByName(rangePoz(0), Localization.UiStrings.ValueMember(), CallType.Let, s)
                CallByName(rangePoz(1), Localization.UiStrings.ValueMember(), CallType.Let, ilek)
                toplamuzunkur2 = toplamuzunkur2 + ilek
                i = i + 1
            End If
        Next
        ' The total row is always written, even when no key qualified. In that case it shows 0
        ' directly under the HAVAI row.
        rangePoz(0) = CallByName(objSheet, Localization.UiStrings.RangeMember(), CallType.Get, Localization.UiStrings.ColumnB() & CStr(i), System.Reflection.Missing.Value)
        rangePoz(1) = CallByName(objSheet, Localization.UiStrings.RangeMember(), CallType.Get, Localization.UiStrings.ColumnC() & CStr(i), System.Reflection.Missing.Value)
        CallByName(rangePoz(0), Localization.UiStrings.ValueMember(), CallType.Let, Localization.UiStrings.TotalLabelLength())
        CallByName(rangePoz(1), Localization.UiStrings.ValueMember(), CallType.Let, toplamuzunkur2)
        ' Builds a range from column A and the current row number, then sets the flag member of
        ' its Format object to True, marking the total row.
        CallByName(CallByName(CallByName(objSheet, Localization.UiStrings.RangeMember(), CallType.Get, Localization.UiStrings.ColumnA() & CStr(i) & Localization.UiStrings.RangeSeparator() & CStr(i)), Localization.UiStrings.FormatMember(), CallType.Get), Localization.UiStrings.FlagMember(), CallType.Let, True)
        i = i + 1
        ' Only the local reference is cleared. The list's contents have no effect beyond this
        ' call.
        etiketagr2 = Nothing
    End Sub
    ''' <summary>
    ''' Writes a three-title header row, then one row per InsulatorGroup record with field 2 in A,
    ''' field 1 in B and field 3 in C. Matching records need at least four fields, and rangePoz
    ''' needs three slots. Duplicate records each get their own row, in list order.
    ''' </summary>
    Sub excelsatiryaz_trafo(ByVal TRAFO_DIREK As String, ByVal rangePoz() As Object, ByVal objSheet As Object, ByVal eklenenetiketler As System.Collections.Generic.List(Of String), ByRef i As Integer)

        CallByName(CallByName(objSheet, Localization.UiStrings.RangeMember(), CallType.Get, Localization.UiStrings.ColumnA() & CStr(i)), Localization.UiStrings.ValueMember(), CallType.Let, Localization.UiStrings.PoleHeader())
        CallByName(CallByName(objSheet, Localization.UiStrings.RangeMember(), CallType.Get, Localization.UiStrings.ColumnB() & CStr(i)), Localization.UiStrings.ValueMember(), CallType.Let, Localization.UiStrings.CarriedHeader())
        CallByName(CallByName(objSheet, Localization.UiStrings.RangeMember(), CallType.Get, Localization.UiStrings.ColumnC() & CStr(i)), Localization.UiStrings.ValueMember(), CallType.Let, Localization.UiStrings.ReasonHeader())
        i = i + 1
        For Each b As String In eklenenetiketler
            Dim parcax() As String = b.Split("|"c)
            If parcax(0) = Localization.UiStrings.InsulatorGroup() Then
                rangePoz(0) = CallByName(objSheet, Localization.UiStrings.RangeMember(), CallType.Get, Localization.UiStrings.ColumnA() & CStr(i), System.Reflection.Missing.Value)
                rangePoz(1) = CallByName(objSheet, Localization.UiStrings.RangeMember(), CallType.Get, Localization.UiStrings.ColumnB() & CStr(i), System.Reflection.Missing.Value)
                rangePoz(2) = CallByName(objSheet, Localization.UiStrings.RangeMember(), CallType.Get, Localization.UiStrings.ColumnC() & CStr(i), System.Reflection.Missing.Value)
                CallByName(rangePoz(0), Localization.UiStrings.ValueMember(), CallType.Let, parcax(2))
                CallByName(rangePoz(1), Localization.UiStrings.ValueMember(), CallType.Let, parcax(1))
                CallByName(rangePoz(2), Localization.UiStrings.ValueMember(), CallType.Let, parcax(3))
                i = i + 1
            End If
        Next
        ' Leaves one blank row after the block. Example: starting at i=10 with two matching
        ' records, rows 10–12 are filled, row 13 stays empty, and i ends at 14.
        i = i + 1
    End Sub

    ''' <summary>
    ''' Visits every entity on visible, unfrozen layers. For polylines, it reads the
    ''' CoordinateAttribute default value, substitutes DefaultMarkValue when that value equals
    ''' ZeroValue, and compares the result with arananozellik.
    ''' </summary>
    Public Sub MarkEntitiesByAttribute(ByVal arananozellik As String, ByVal deger As Integer)
        For Each layer As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocLayersMember(), CallType.Get), Localization.UiStrings.LayerTableMember(), CallType.Get), Localization.UiStrings.LayerListMember(), CallType.Get)
            If layer.IsVisible And Not layer.isFrozen Then
                ' Each entry is a pointer-sized handle, resolved through GCHandle like in
                ' aktiflayeryap.
                For Each objadres In layer.CollectionEntities
                    Dim gch As GCHandle = GCHandle.FromIntPtr(objadres)
                    Dim ent As ObjLib.Entity = DirectCast(gch.Target, ObjLib.Entity)
                    ' The reset happens before the type switch, so every entity type on the
                    ' visited layers gets cizilebilir = 0, including those without attributes.
                    ent.cizilebilir = 0
                    Select Case ent.Type
                        Case EntityType.PolyLine
                            Dim ent2 As PolyLineObj = DirectCast(ent, PolyLineObj)
                            ' Entities without an attribute dictionary, or without the coordinate
                            ' key, are skipped after the reset.
                            If ent2.Attributes IsNot Nothing Then
                                If ent2.Attributes.ContainsKey(Localization.UiStrings.CoordinateAttribute()) Then
                                    Dim dd As Object = ent2.Attributes.Item(Localization.UiStrings.CoordinateAttribute()).DefaultValue
                                    ' dd is typed Object, so this comparison and the one below are
                                    ' resolved at run time.
                                    If dd = Localization.UiStrings.ZeroValue() Then
                                        dd = Localization.UiStrings.DefaultMarkValue()
                                    End If
                                    If dd = arananozellik Then

                                    End If
                                End If
                            End If
                        Case EntityType.Insert
                            Dim ent2 As BlockInsert = DirectCast(ent, BlockInsert)
                            If ent2.Attributes IsNot Nothing Then
                                If ent2.Attributes.ContainsKey(Localization.UiStrings.CoordinateAttribute()) Then
                                    If ent2.Attributes(Localization.UiStrings.CoordinateAttribute()).DefaultValue = Localization.UiStrings.ZeroValue() Then
                                        Dim dd As Object = Localization.UiStrings.DefaultMarkValue()
                                    End If
                                End If
                            End If
                    End Select
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Bound to SelectedIndexChanged of TooLComboCoordinat. The body is empty, so changing the
    ''' selection runs no code here.
    ''' </summary>
    Private Sub HandleFormEvent(ByVal sender As Object, ByVal e As EventArgs) Handles TooLComboCoordinat.SelectedIndexChanged

    End Sub
End Class
End Namespace
