Imports System.Drawing.Printing
Imports DotNetCoords

Partial Public Class setcadmapclass

    ''' <summary>
    ''' Text constants whose value is not in the repository hold their own name.
    ''' </summary>
    Friend Const MAP_LAYER As String = "MAP_LAYER"
    Private Const MapServerAddress As String = "MapServerAddress"
    Private Const MapNone As String = "MapNone"
    Private Const MapGoogleEngHybrid As String = "MapGoogleEngHybrid"
    Private Const MapNear As String = "MapNear"
    Private Const DoubleDot As String = "DoubleDot"
    Private Const VirgulPng As String = "VirgulPng"
    Private Const Ayrac As String = "Ayrac"

    ''' <summary>
    ''' True when the document holds a layer of that name.
    ''' </summary>
    Private Shared Function LayerExists(doc As Object, name As String) As Boolean
        For Each lay As Layers In doc.layers.collect
            If lay.Name = name Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The UTM zone of the map centre as "zone band ", the prefix that CoordinateConversion.utm2LatLon_
    ''' expects before "easting,northing".
    ''' </summary>
    Private Shared Function utmzone() As String
        Dim u As UTMRef = New LatLng(centerLatLng.X, centerLatLng.Y).ToUtmRef()
        Return u.LngZone & " " & u.LatZone & " "
    End Function

    ''' <summary>
    ''' The coordinate windows share _toolStrip and _addressBox; entering a window's tool strip points
    ''' them at that window, so its buttons act on its own text.
    ''' </summary>
    Private Shared Sub ConvertPolylineToMapCoordstMouseEnter(sender As Object, e As EventArgs)
        _toolStrip = CType(sender, ToolStrip)
        For Each c As Control In _toolStrip.Parent.Controls
            If TypeOf c Is TextBox Then _addressBox = CType(c, TextBox)
        Next
    End Sub

    ''' <summary>
    ''' "Kopyala": copies the coordinate list to the clipboard.
    ''' </summary>
    Private Shared Sub c2(sender As Object, e As EventArgs)
        Clipboard.SetText(_addressBox.Text)
    End Sub

    ''' <summary>
    ''' "Print": prints the coordinate list, one line per row, over as many pages as it needs.
    ''' </summary>
    Private Shared Sub c2copy(sender As Object, e As EventArgs)
        Dim lines As String() = _addressBox.Lines
        Dim font As Font = _addressBox.Font
        Dim nextLine As Integer = 0
        Using doc As New PrintDocument, dlg As New PrintDialog
            AddHandler doc.PrintPage,
                Sub(s As Object, pe As PrintPageEventArgs)
                    Dim y As Single = pe.MarginBounds.Top
                    Dim h As Single = font.GetHeight(pe.Graphics)
                    While nextLine < lines.Length AndAlso y + h <= pe.MarginBounds.Bottom
                        pe.Graphics.DrawString(lines(nextLine), font, Brushes.Black, pe.MarginBounds.Left, y)
                        y += h
                        nextLine += 1
                    End While
                    pe.HasMorePages = nextLine < lines.Length
                End Sub
            dlg.Document = doc
            dlg.UseEXDialog = True
            If dlg.ShowDialog(_addressBox.FindForm()) = DialogResult.OK Then doc.Print()
        End Using
    End Sub

    ''' <summary>
    ''' The place-search window's text box: Enter runs the search and fills the result grid; Enter
    ''' on the grid goes to the current result.
    ''' </summary>
    Private Class SearchBoxHandlers
        Public _searchBox As TextBox

        Public Sub OnSearchKeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                mapsearchstart(True, _searchBox.Text)
            End If
        End Sub

        Public Sub OnResultKeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Enter AndAlso _resultGrid.CurrentRow IsNot Nothing Then
                e.Handled = True
                MapEventHandlers.Instance.OnResultCellClick(_resultGrid, New DataGridViewCellEventArgs(0, _resultGrid.CurrentRow.Index))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' A click on a search result centres the map on it. mapsearchstart writes each result as
    ''' name, CachedText254, longitude, CachedText255, latitude.
    ''' </summary>
    Private Class MapEventHandlers
        Public Shared ReadOnly Instance As New MapEventHandlers

        Public Sub OnResultCellClick(sender As Object, e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 Then Exit Sub
            Dim text As String = CStr(_resultGrid.Rows(e.RowIndex).Cells(1).Value)
            Dim lonMark As String = Resources.StringTable.CachedText254()
            Dim latMark As String = Resources.StringTable.CachedText255()
            Dim latAt As Integer = text.LastIndexOf(latMark)
            Dim lonAt As Integer = text.LastIndexOf(lonMark, latAt)
            Dim lon As Double = text.Substring(lonAt + lonMark.Length, latAt - lonAt - lonMark.Length).Replace(Resources.StringTable.CachedText19(), Resources.StringTable.CachedText18())
            Dim lat As Double = text.Substring(latAt + latMark.Length).Replace(Resources.StringTable.CachedText19(), Resources.StringTable.CachedText18())

            Dim pixelX, pixelY As Long
            LatLongToPixelXY(lat, lon, zoom, pixelX, pixelY)
            panx = pixelX
            pany = pixelY - 256
            map_mouse_pan()
            map_mouse_up(Nothing)
        End Sub
    End Class

End Class
