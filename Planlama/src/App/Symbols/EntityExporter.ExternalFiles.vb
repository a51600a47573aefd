' Moves point coordinates between plain-text files and the active drawing. ImportCoordinates reads
' label,X,Y,Z rows and converts each X/Y from the source to the target EPSG code. Only after the
' whole file has been parsed does it create one point entity per row, using the current layer,
' colour and line weight. ExportSelectedPoints walks the selected entities on visible, unfrozen
' layers and writes label,x,y,z lines in the same comma-and-dot layout the importer reads.
' ProcessBlockInsertions runs ExportEntities into the chosen file's folder twice, and a third time
' only when a matching symbol insert is selected.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports ObjLib
Namespace App.Symbols
Partial Module EntityExporter

    '''<summary>Dış Dosyadan Eleman-Topu Aktarma Kodları</summary>
    Sub ImportCoordinates(dosyaadi As String, kaynak_epsg As Integer, hedef_epsg As Integer)
        Planlama.classplanlama.layerleriekle()
        Dim mainform1 = DocumentHost.ActiveMainform1.Dm
        Dim activeCurrentElementType As CizgiTipi = DocumentHost.ActiveDoc1.Document.Ct
        ' The colour, line weight and layer are captured once here, so every point created below
        ' shares the same style and layer.
        Dim activeCurrentElementColor As AciColor = DocumentHost.ActiveDoc1.Document.ColorCurrentElement
        Dim activeCurrentElementLineWeigth As LineWeight = DocumentHost.ActiveDoc1.Document.LineWeightCurrentElement
        Dim activeCurrentElementLayer As Layers = DocumentHost.ActiveDoc1.Document.CurrentLayer
        Dim coordconv As New CoordinateConversion()

        ' The centre point and both scales are used only when the target code is 4326, to place
        ' geographic values into drawing space.
        Dim pt0 = DocumentHost.ActiveMainform1.Dm.CenterCoordinates

        Dim uzunluk_olcek = DocumentHost.ActiveMainform1.Dm.LengthScale
        Dim genislik_olcek = DocumentHost.ActiveMainform1.Dm.AerialZoomFactor

        Dim Labels As New List(Of String)


        Dim lineArray() As String
        Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(1254)
        ' The whole file is read once as code page 1254 to pick the encoding. If that text
        ' contains "â", the real read switches to UTF-8.
        If My.Computer.FileSystem.ReadAllText(dosyaadi, System.Text.Encoding.GetEncoding(1254)).Contains("â") Then encoding = System.Text.Encoding.UTF8

        Dim fs As New System.IO.FileStream(dosyaadi, System.IO.FileMode.Open)
        Dim sr As New System.IO.StreamReader(fs, encoding)

        Dim Labels_classy As New List(Of String)
        Dim Coords_classy As New List(Of Vector)

        Try
        ' Every row is parsed and converted before any entity is drawn. A row with fewer than four
        ' fields, or a non-numeric X, Y or Z, throws out of the Sub with no points created, and
        ' the Finally still closes both streams.
        Do While sr.Peek >= 0
            Dim curRow = sr.ReadLine()
            If curRow.Trim() <> "" Then
                ' Spaces and tabs become commas so one Split handles all separators; each run of
                ' spaces and tabs becomes a single comma.
                curRow = System.Text.RegularExpressions.Regex.Replace(curRow, "[ \t]+", ",")
                curRow = curRow.Replace(ChrW(9), ",")
                curRow = curRow.Replace(vbTab, ",")
                curRow = curRow.Replace(vbTab, ",")
                curRow = curRow.Replace(vbTab, ",")
                curRow = curRow.Replace(vbTab, ",")
                curRow = curRow.Replace(vbTab, ",")
                curRow = curRow.Replace(vbTab, ",")
                curRow = curRow.Replace(vbTab, ",")
                curRow = curRow.Replace(vbTab, ",")
                curRow = curRow.Replace(vbTab, ",")
                curRow = curRow.Replace(vbTab, ",")
                curRow = curRow.Replace(vbTab, ",")

                ' A row that begins with whitespace gets an empty first field, because the leading
                ' run becomes a comma. The label is then empty and the real label lands in the X
                ' column.
                lineArray = Split(curRow, ",")


                Labels_classy.Add(lineArray(0))
                ' Values are read with the invariant culture, so a dot is the decimal separator
                ' under any current culture.
                Dim koorx = Double.Parse(lineArray(1), System.Globalization.CultureInfo.InvariantCulture)
                Dim koory = Double.Parse(lineArray(2), System.Globalization.CultureInfo.InvariantCulture)
                Dim koorz = Double.Parse(lineArray(3), System.Globalization.CultureInfo.InvariantCulture)
                Dim Coords_classy_array(1) As Double
                Dim Coords_classy_Z_array(0) As Double
                Coords_classy_array(0) = koorx
                Coords_classy_array(1) = koory
                Coords_classy_Z_array(0) = koorz
                ' Only X and Y go through the conversion. Z is stored as read from the file.
                Dim reportedCoords As Double() = coord_ozel.ConvertCoord(kaynak_epsg, hedef_epsg, Coords_classy_array, Coords_classy_Z_array)
                Coords_classy.Add(New Vector(reportedCoords(0), reportedCoords(1), koorz))

            End If

        Loop
        Finally
            sr.Close()
            fs.Close()
        End Try

        For i = 0 To Coords_classy.Count - 1
            Dim lstr = Labels_classy(i)
            Dim Coords_item = Coords_classy(i)

            ' For target 4326, the Y-scale factor is picked from Y bands. If Y is 20 or less, no
            ' band matches and the factor keeps its earlier value, either the zoom factor or the
            ' previous point's band value.
            If hedef_epsg = 4326 Then
                Dim item_y = Coords_item.Y
                ' Example: Y = 41 fails the 48, 46, 44 and 42 tests and stops at "> 40", giving
                ' 0.001111447408627534.
                If item_y > 48 Then
                    genislik_olcek = 0.0013
                ElseIf item_y > 46 Then
                    genislik_olcek = 0.00125
                ElseIf item_y > 44 Then
                    genislik_olcek = 0.0012
                ElseIf item_y > 42 Then
                    genislik_olcek = 0.00111144744
                ElseIf item_y > 40 Then
                    genislik_olcek = 0.001111447408627534
                ElseIf item_y > 38 Then
                    genislik_olcek = 0.001080723704313767
                ElseIf item_y > 36 Then
                    genislik_olcek = 0.001050183850824416
                ElseIf item_y > 20 Then
                    genislik_olcek = 0.00105
                End If
                ' The geographic values are multiplied by 10^8 and shifted by the view centre. X
                ' is then scaled by LengthScale and Y by the band factor, and Z is restored from
                ' the unscaled vector.
                Coords_item = (New Vector(Coords_item.X, Coords_item.Y, 0) * 10 ^ 8) - CType(pt0, Vector)
                Coords_item.X *= uzunluk_olcek
                Coords_item.Y *= genislik_olcek
                Coords_item.Z = Coords_classy(i).Z

            End If

            ' Each point receives its own identifier from the host before construction.
            Dim gid = DocumentHost.GetGlID()
            Dim pnt = New PointEnt(Coords_item, 0, gid, activeCurrentElementLayer, activeCurrentElementColor, activeCurrentElementLineWeigth)
            pnt.kaynak_epsg = kaynak_epsg
            pnt.hedef_epsg = hedef_epsg
            If hedef_epsg <> 4326 Then 'Proj kütüphanesi dönüşüm yapıyormuş, diğerlerine dönüşümü yapmıyormuş.
                ' When ak_farkli is nonzero, each non-4326 point is shifted by the negated ak_boyl
                ' and yax_boyl offsets.
                If DocumentHost.ActiveDoc1.Host.Mainform1.Origin.ak_farkli <> 0 Then
                    pnt.MoveEnd(-DocumentHost.ActiveDoc1.Host.Mainform1.Origin.ak_boyl, -DocumentHost.ActiveDoc1.Host.Mainform1.Origin.yax_boyl, 0)
                End If
            End If
            pnt.label = lstr
            pnt.BBoxupdate()
            pnt.regen()
            pnt = Nothing
        Next
        fs.Close()
        sr.Close()
        Labels_classy = Nothing
        Coords_classy = Nothing
        If hedef_epsg <> 4326 Then 'Proj kütüphanesi dönüşüm yapıyormuş, diğerlerine dönüşümü yapmıyormuş.
            ' When no origin difference is set, a message is shown once after all points are
            ' created, rather than once per point.
            If DocumentHost.ActiveDoc1.Host.Mainform1.Origin.ak_farkli = 0 Then
                DocumentHost.ActiveDoc1.yvt(Localization.UiStrings.bDZ())
            End If
        End If
    End Sub

    Sub ExportSelectedPoints(dosyaAdi As String, kaynak_epsg As Integer, hedef_epsg As Integer)
        Dim mainform1 = DocumentHost.ActiveMainform1.Dm
        Dim mydoc = DocumentHost.ActiveDoc1.Host.Mainform1.Origin

        Dim pt0 = DocumentHost.ActiveMainform1.Dm.CenterCoordinates

        Dim uzunluk_olcek = DocumentHost.ActiveMainform1.Dm.LengthScale
        Dim genislik_olcek = DocumentHost.ActiveMainform1.Dm.AerialZoomFactor

        ' Any existing file is removed, so the export never appends to older content.
        If File.Exists(dosyaAdi) Then File.Delete(dosyaAdi)
        Dim FileW As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(dosyaAdi, False, System.Text.Encoding.GetEncoding(1254))
        Dim Labels As New List(Of String)
        Dim Coords As New List(Of Vector)
        ' Any selected entity is counted, not only points and polylines. The closing message
        ' therefore appears only when nothing at all is selected.
        Dim selectedEntityCount As Integer = 0
        For Each lay As Layers In DocumentHost.ActiveDoc1.Document.LayerTable.CollectionLayers
            If lay.IsVisible And Not lay.isFrozen Then
                For Each kayitnesne In lay.CollectionEntities

                    Dim e As Entity
                    ' Layer collections hold GCHandle pointers, and Target recovers the managed
                    ' entity object.
                    e = GCHandle.FromIntPtr(kayitnesne).Target
                    If e.Selected Then
                        selectedEntityCount += 1

                        Select Case e.Type
                            Case EntityType.Point
                                Dim ent As PointEnt
                                ent = e
                                Dim vrts = TransformCoordinate(mainform1, mydoc, New Vector(ent._x, ent._y, ent._z), kaynak_epsg, hedef_epsg)
                                ' ToString follows the current culture. Replacing commas with dots
                                ' keeps the decimal separator compatible with the importer's
                                ' invariant-culture parse and with the comma field separator.
                                FileW.WriteLine(ent.Etiket & "," & vrts.X.ToString.Replace(",", ".") & "," & vrts.Y.ToString.Replace(",", ".") & "," & vrts.Z.ToString.Replace(",", "."))
                            Case EntityType.PolyLine

                                Dim polyLine As PolyLineObj = e
                                Dim lpts = polyLine.Points
                                ' Each polyline vertex becomes its own line carrying the
                                ' polyline's label, so a re-import yields one point per vertex.
                                For Each lpt In lpts
                                    Dim vrts = TransformCoordinate(mainform1, mydoc, New Vector(lpt.Location.X, lpt.Location.Y, lpt.Location.Z), kaynak_epsg, hedef_epsg)
                                    FileW.WriteLine(polyLine.Etiket & "," & vrts.X.ToString.Replace(",", ".") & "," & vrts.Y.ToString.Replace(",", ".") & "," & vrts.Z.ToString.Replace(",", "."))
                                Next
                        End Select
                    End If
                Next
            End If

        Next
        FileW.Close()
        ' The message is shown after the writer is closed, so an empty file is still left on disk.
        If selectedEntityCount = 0 Then
            MsgBox(zenrotor.objdxf.My.Resources.MSGBOX_051)
        End If
    End Sub


    Sub ProcessBlockInsertions(dosyaadi As String, kaynak_epsg As Integer, hedef_epsg As Integer)
        ' Only the folder of the chosen path is used. ExportEntities is given a separate name for
        ' each file it writes there.
        Dim dosyaYolu As String = System.IO.Path.GetDirectoryName(dosyaadi)

        ExportEntities(dosyaYolu, zenrotor.objdxf.My.Resources.My_Resources_001, kaynak_epsg, hedef_epsg)
        ExportEntities(dosyaYolu, zenrotor.objdxf.My.Resources.My_Resources_002, kaynak_epsg, hedef_epsg)
        Dim BBuckVarMi As Boolean = False

        ' The scan looks for a selected symbol-type block insert whose attribute value matches a
        ' fixed resource string.
        For Each lay As Layers In DocumentHost.ActiveDoc1.Document.LayerTable.CollectionLayers
            If lay.IsVisible And Not lay.isFrozen Then
                For Each kayitnesne In lay.CollectionEntities
                    Dim e As Entity = GCHandle.FromIntPtr(kayitnesne).Target
                    If e.Selected Then
                        Select Case e.Type
                            Case EntityType.Insert
                                If e.TypeAlt = AltTopoloji.Sembol Then
                                    Dim blok As BlockInsert = e
                                    If blok.Attributes.ContainsKey(zenrotor.objdxf.My.Resources.My_Resources_088) Then
                                        Dim etGrpIdff As String = blok.Attributes(zenrotor.objdxf.My.Resources.My_Resources_089).DefaultValue
                                        If etGrpIdff = zenrotor.objdxf.My.Resources.My_Resources_090 Then
                                            BBuckVarMi = True
                                            ' Exit For leaves only the entity loop, so later
                                            ' layers are still scanned, but the flag can only stay
                                            ' True once set.
                                            Exit For
                                        End If
                                    End If
                                End If
                        End Select
                    End If
                Next
            End If
        Next
        ' The third export runs only when at least one matching insert was found in the scan.
        If BBuckVarMi Then
            ExportEntities(dosyaYolu, zenrotor.objdxf.My.Resources.My_Resources_003, kaynak_epsg, hedef_epsg)
        End If

    End Sub
End Module
End Namespace
