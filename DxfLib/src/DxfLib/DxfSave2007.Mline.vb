Imports ObjLib
Imports App.Text
Imports AppHelpers
Imports System.Globalization

Namespace DxfLib
Partial Public Class DxfSave2007

    ''' <summary>
    ''' Writes a multiline as an MLINE entity: style name and handle (the handle dxfsaveEntities
    ''' gave the style), scale, justification, flags, vertex and element counts, start point and
    ''' extrusion, then per vertex its position, segment direction, miter direction and, per
    ''' element, two parameters (the distance along the miter at which MultiLine.regenVertex draws
    ''' the element, and 0 along the segment) and no area fill. Points are shifted and projected as
    ''' dxfsaveEntities_LINE does.
    ''' </summary>
    Public Sub dxfsaveEntities_MLINE(ByVal file As System.IO.StreamWriter, ByVal Ent1 As ObjLib.Entity)
        Dim ml As ObjLib.MultiLine = Ent1
        Dim n As Integer = ml.Points.Count
        If n = 0 Then Exit Sub
        Dim st As MultilineStructure = ml.mlStyle
        Dim styles As Collection = CallByName(_document, StringTable.GetString765(), CallType.Get)
        Dim styleHandle As String = CType(styles(st.Name), MultilineStructure).handle

        Dim Vect4 As New ObjLib.Vector
        If Me.SkipDocOffset = False Then
            Vect4 = CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get)
        End If
        Dim pts(n - 1) As Vector
        For j As Integer = 0 To n - 1
            pts(j) = ml.Points(j).Location + Vect4
            If Me.SkipDocOffset = False AndAlso CoordinateTransform.IsCustomProjection = True Then
                pts(j) = CoordinateTransform.TransformCoordinate(pts(j))
            End If
        Next
        ' Offsets as regenVertex measures them: Justification 1 puts the last element on the
        ' points, -1 the first, 0 keeps the stored offsets (DXF bottom, top and zero).
        Dim offsetStart As Double = 0
        If st.Justification = 1 Then offsetStart = st.Elements(st.Elements.Count - 1).offset
        If st.Justification = -1 Then offsetStart = st.Elements(0).offset

        dxfSaveEntities_common(file, Ent1, "MLINE")
        WriteGroup(file, 100, "AcDbMline")
        WriteGroup(file, 2, UCase(st.Name))
        WriteGroup(file, 340, styleHandle)
        WriteGroup(file, 40, 1.0)
        WriteGroup(file, 70, st.Justification + 1)
        WriteGroup(file, 71, If(ml._closed, 3, 1))
        WriteGroup(file, 72, n)
        WriteGroup(file, 73, st.Elements.Count)
        WritePoint(file, 10, pts(0))
        WritePoint(file, 210, New Vector(0, 0, 1))
        For j As Integer = 0 To n - 1
            ' Direction of the segment leaving the vertex (the last vertex of an open multiline
            ' keeps the direction of the segment arriving at it).
            Dim nextIdx As Integer = If(j < n - 1, j + 1, If(ml._closed, 0, j))
            Dim dirOut As Vector = If(nextIdx <> j, (pts(nextIdx) - pts(j)).norm(), (pts(j) - pts(j - 1)).norm())
            Dim prevIdx As Integer = If(j > 0, j - 1, If(ml._closed, n - 1, j))
            Dim dirIn As Vector = If(prevIdx <> j, (pts(j) - pts(prevIdx)).norm(), dirOut)
            ' The miter bisects the left-hand normals of both segments.
            Dim nIn As New Vector(-dirIn.Y, dirIn.X, 0)
            Dim nOut As New Vector(-dirOut.Y, dirOut.X, 0)
            Dim miter As Vector = (nIn + nOut).norm()
            Dim miterScale As Double = miter.X * nOut.X + miter.Y * nOut.Y
            WritePoint(file, 11, pts(j))
            WritePoint(file, 12, dirOut)
            WritePoint(file, 13, miter)
            For Each el As MultiLineElement In st.Elements
                WriteGroup(file, 74, 2)
                WriteGroup(file, 41, (el.offset - offsetStart) / miterScale)
                WriteGroup(file, 41, 0.0)
                WriteGroup(file, 75, 0)
            Next
        Next
    End Sub

    ' One group: its code line, then its value line (numbers with a decimal point).
    Private Sub WriteGroup(ByVal file As System.IO.StreamWriter, ByVal code As Integer, ByVal value As Object)
        file.WriteLine(code.ToString())
        file.WriteLine(Convert.ToString(value, CultureInfo.InvariantCulture))
    End Sub

    ' A point as the three groups code, code + 10 and code + 20.
    Private Sub WritePoint(ByVal file As System.IO.StreamWriter, ByVal code As Integer, ByVal p As Vector)
        WriteGroup(file, code, p.X)
        WriteGroup(file, code + 10, p.Y)
        WriteGroup(file, code + 20, p.Z)
    End Sub

End Class
End Namespace
