' Walks the spare blocks, keeps those whose type attribute equals one of four type values and
' whose label is not blank, and hands each to BuildEstimate with a running item number. The
' module-level _reportLines list is cleared first, then joined with newlines, copied to the
' clipboard and passed to FormatSheet.
Namespace App.Drawing
Partial Module AngleDimensionTools

    Private _reportLines As New List(Of String)
    Public Sub ExportBlockLabels()
        Dim blocks As New List(Of ObjLib.BlockInsert)
        Dim lines As New List(Of ObjLib.PolyLineObj)
        ' The list lives at module level, so clearing it keeps a second export from repeating
        ' lines left from the previous run.
        _reportLines.Clear()
        Dim s1 As String = App2.AttributeKeys.Blank()
        Dim Item As Integer = 0
        For Each ent As ObjLib.BlockInsert In CableCalculator.SpareBlocks
            If ent.Attributes IsNot Nothing Then
                If ent.Attributes.ContainsKey(App2.AttributeKeys.BlockTypeKey()) Then
                    Dim vl As Object = ent.Attributes.Item(App2.AttributeKeys.BlockTypeKey()).DefaultValue
                    If vl = App2.AttributeKeys.TypeValue1() OrElse vl = App2.AttributeKeys.TypeValue2() OrElse vl = App2.AttributeKeys.TypeValue3() OrElse vl = App2.AttributeKeys.TypeValue4() Then
                        If ent.Attributes.ContainsKey(App2.AttributeKeys.LabelKey()) Then
                            s1 = ent.Attributes.Item(App2.AttributeKeys.LabelKey()).DefaultValue
                            Dim s2 As String = App2.AttributeKeys.Blank()
                            If ent.Attributes.ContainsKey(App2.AttributeKeys.DescriptionKey()) Then s2 = ent.Attributes.Item(App2.AttributeKeys.DescriptionKey()).DefaultValue
                            Dim h0 As Double = 0
                            Dim hm As Double = 1
                            Dim hx As Double = 0.8
                            ' Skipping before the increment keeps numbering consecutive: labels A,
                            ' blank, B become items 1 and 2.
                            If s1 = App2.AttributeKeys.Blank() Then Continue For
                            Item += 1
                            Dim ss As String = BuildEstimate(ent, s2, Item, h0, hm, hx, s1, blocks)
                        End If
                    End If
                End If
            End If
        Next
        ' With no lines, only the message is shown and the clipboard is left untouched.
        If _reportLines.Count = 0 Then
            MsgBox(App2.AttributeKeys.NoItemsMessage())
            Exit Sub
        End If
        Dim ps As String = App2.AttributeKeys.Blank()
        For Each s As String In _reportLines
            ' Each line is prefixed by a newline, so lines A and B give a newline, A, a newline,
            ' then B.
            ps &= Environment.NewLine & s
        Next
        Clipboard.SetText(ps)
        FormatSheet(ps, _reportLines.Count - 1)
    End Sub

End Module
End Namespace
