' Reads cable data from the shared CableTable, turns a cable record into per-length impedance
' factors, and totals the loads that meet at one junction point of the active drawing.
' LookupCableVector maps a cable name to two table columns. ComputeImpedance returns three factors
' and also writes the module-level CarryingCurrent. FindPolyLine, FindBlockInsert and
' SumLoadsAtPoint walk every layer's entity handles in the active document. SumLoadsAtPoint also
' rewrites CalculationLog and marks touched load polylines as energised, so calling it changes the
' drawing as well as returning totals.
Imports ObjLib
Imports Vector = ObjLib.Vector

Namespace App.Drawing
Partial Module CableCalculator

    ''' <summary>
    ''' Returns columns 7 and 8 of the first CableTable row whose column 0 matches cableName,
    ''' ignoring case. If none matches, the name without spaces is retried as a
    ''' "(MULTIBLOK)" name. When that also fails, a message box is shown and (0, 0, 0) is returned,
    ''' so callers get zeros rather than an error.
    ''' </summary>
    Function LookupCableVector(cableName As String, index As Integer, appendSuffix As Boolean, code As String, description As String, lengthValue As Double) As Vector
        ' First pass: an exact, case-insensitive match on the name as given, before any spaces,
        ' "+" or "-" are removed.
        Dim lastRow = UBound(CableTable, 1)
        For row = 0 To lastRow
            If cableName.ToUpper = CableTable(row, 0).ToUpper Then
                Return New Vector(CableTable(row, 7), CableTable(row, 8), 0)
            End If
        Next
        ' Only ChrW(32) spaces are removed, and baseName is taken here, so it keeps "+" and "-".
        ' For example "1x 10-Y-A" becomes "1x10-Y-A", which the Select Case below can still match.
        cableName = cableName.Replace(ChrW(32), "").Trim '  boşlukları kaldır
        Dim baseName = cableName
        cableName = cableName.Replace("+", "")
        cableName = cableName.Replace("-", "")
        Dim section As String
        section = cableName
        Dim suggestion As String
        suggestion = ""
        ' Worked example for the "(4x" branch: "A(4x16/10)" splits on "(" to "4x16/10)", then
        ' after "x" to "16/10)", then before "/" to "16". The "(3x" branch reads the third "("
        ' piece, so it needs two "(" characters in the name. The last branch needs an "x" in the
        ' name, or the index 1 lookup throws before any message box appears.
        If cableName.Contains("(3x") Then
            section = cableName.Split("(")(2).Split("x")(1).Split("/")(0).Trim
        ElseIf cableName.Contains("(4x") Then
            section = cableName.Split("(")(1).Split("x")(1).Split("/")(0).Trim
        Else
            section = cableName.ToLower.Split("/")(0).Split("x")(1).Trim
        End If
        ' Only these exact space-free spellings of baseName get a "(MULTIBLOK)" suggestion without
        ' appendSuffix. Any other name gets one only when appendSuffix is True.
        Select Case baseName
            Case "1x10-Y-A"
                suggestion = "1x10-Y-A(MULTIBLOK)"
            Case "1x16-Y-A"
                suggestion = "1x16-Y-A(MULTIBLOK)"
            Case "1x25-Y-A"
                suggestion = "1x25-Y-A(MULTIBLOK)"
            Case "1x35-Y-A"
                suggestion = "1x35-Y-A(MULTIBLOK)"
            Case "1x50-Y-A"
                suggestion = "1x50-Y-A(MULTIBLOK)"
            Case "1x70-K-A"
                suggestion = "1x70-K-A(MULTIBLOK)"
            Case "1x95-K-A"
                suggestion = "1x95-K-A(MULTIBLOK)"
            Case "1x120-K-A"
                suggestion = "1x120-K-A(MULTIBLOK)"
            Case "1x150-K-A"
                suggestion = "1x150-K-A(MULTIBLOK)"
            Case "1x185-K-A"
                suggestion = "1x185-K-A(MULTIBLOK)"
            Case "1x240-K-A"
                suggestion = "1x240-K-A(MULTIBLOK)"
            Case "1x300-K-A"
                suggestion = "1x300-K-A(MULTIBLOK)"
            Case "1x400-K-A"
                suggestion = "1x400-K-A(MULTIBLOK)"
            Case Else
        End Select
        ' With appendSuffix True, any name outside the list is retried as its own space-free form
        ' plus "(MULTIBLOK)". For example "1x6-Y-A" becomes "1x6-Y-A(MULTIBLOK)".
        If appendSuffix = True AndAlso suggestion = "" Then suggestion = baseName & "(MULTIBLOK)"

        If suggestion <> "" Then
            cableName = suggestion.ToUpper.Trim
            ' Second pass: both sides are uppercased and trimmed, and the first matching row wins,
            ' as in the first pass.
            For row = 0 To lastRow
                Dim tableName = CableTable(row, 0).ToUpper.Trim
                If cableName = tableName Then
                    Return New Vector(CableTable(row, 7), CableTable(row, 8), 0)
                Else
                    ' A table row written with "(BEDA)" is also tried as "(BEDA.)", so a requested
                    ' name spelled with the dot still finds it.
                    tableName = CableTable(row, 0).ToUpper.Trim.Replace("(BEDA)", "(BEDA.)")
                    If cableName = tableName Then
                        Return New Vector(CableTable(row, 7), CableTable(row, 8), 0)
                    End If
                End If
            Next
        End If
        ' When a suggestion was made, cableName here is the uppercased suggestion, not the
        ' caller's original name.
        MsgBox(cableName & " - kablosu listede bulunamadı")
        Return New Vector(0, 0, 0)
    End Function

    ''' <summary>
    ''' Returns (resistance factor, reactance factor, line resistance) for one cable record. As a
    ''' side effect it sets CarryingCurrent to the air rating when the name contains "(BEDA.)", and
    ''' otherwise to the ground rating chosen by groupCount.
    ''' </summary>
    Function ComputeImpedance(cable As kablotipleri, cableName As String, index As Integer, flag As Boolean, code As String, description As String, lengthMeters As Double, ByVal groupCount As Integer) As Vector

        Dim conductivity As Double = 35
        Dim crossSection As Double = 1 ' mm2
        ' CarryingCurrent is shared module state. It is cleared first, so a record with no
        ' matching rating leaves zero rather than the previous cable's value.
        CarryingCurrent = 0  ' toprak iletkeninde kullanılacak
        CarryingCurrent = 0  ' toprak iletkeninde kullanılacak
        ' The "(BEDA.)" test is made on the name as passed in, before the marker is stripped
        ' below, so the air rating wins over the groupCount selection.
        Dim airLaid As Boolean = cableName.Contains("(BEDA.)")
        If airLaid Then
            Dim resistance = cable.Direnc20_derece * lengthMeters / 1000
            CarryingCurrent = cable.AkimTasimaHava.X
        End If
        cableName = cableName.Replace("(BEDA.)", "").Trim  ' sağlamak için (beda) (bedasız)

        cableName = cableName.Replace("ALP", "ALP.").Trim

        ' Cross-section comes from the record. Conductivity is 56 unless CuAl equals 1, in which
        ' case it is 35; the initial values of 35 and 1 are always overwritten.
        crossSection = cable.Kesit
        conductivity = 56
        If cable.CuAl = 1 Then
            conductivity = 35
        End If


        ' groupCount 1 takes AkimTasimaToprak.X and 2 takes Y. Any other value, including 0 or
        ' negative, takes Z. This runs only for cables not marked "(BEDA.)", which keep their air
        ' rating.
        If Not airLaid Then
        Select Case groupCount
            Case 1
                CarryingCurrent = cable.AkimTasimaToprak.X
            Case 2
                CarryingCurrent = cable.AkimTasimaToprak.Y
            Case Else
                CarryingCurrent = cable.AkimTasimaToprak.Z
        End Select
        End If
        ' voltage is an Integer, but "^" yields a Double, so voltage ^ 2 = 144400 is computed in
        ' floating point without integer overflow.
        Dim voltage = 380
        Dim resistanceFactor As Double
        ' Worked example with conductivity 56 and a cross-section of 16: 144400 × 56 × 16 =
        ' 129,382,400, and 100 / 129,382,400 ≈ 7.73e-7. The form 100/(U²·κ·A) lets a caller that
        ' multiplies by a power and a length get a percentage.
        resistanceFactor = 100 / (voltage ^ 2 * conductivity * crossSection)
        ' "^" binds before "/", so this is (100 × X / 1000) / 144400. With Enduktans.X = 0.08 that
        ' gives 0.008 / 144400 ≈ 5.54e-8.
        Dim reactanceFactor = 100 * cable.Enduktans.X / 1000 / voltage ^ 2

        ' The record value is scaled by metres / 1000. For example 1.15 × 250 / 1000 = 0.2875.
        Dim lineResistance = cable.Direnc20_derece * lengthMeters / 1000
        ' X and Y are per-unit factors that still need a load and a length. Z already includes
        ' this cable's length.
        Return New Vector(resistanceFactor, reactanceFactor, lineResistance)
    End Function

    ''' <summary>
    ''' Scans every layer in collection order and returns the first PolyLine whose TypeAlt is
    ''' iletken and whose ID matches. It returns Nothing when none does. With duplicate IDs, layer
    ''' order decides which one is returned.
    ''' </summary>
    Function FindPolyLine(id As Integer) As PolyLineObj
        For Each layerItem In ActiveDocumentHost.ActiveDoc1.Document.Layers.CollectionLayers
            Dim layer As Layers = DirectCast(layerItem, Layers)
            For Each handlePtr In layer.CollectionEntities
                ' The layer stores entities as GCHandle pointers, so each pointer is turned back
                ' into its handle, and the handle's Target is the Entity object.
                Dim handle = Runtime.InteropServices.GCHandle.FromIntPtr(handlePtr)
                Dim drawingEntity As Entity = DirectCast(handle.Target, Entity)
                If drawingEntity.Type = EntityType.PolyLine Then
                    If drawingEntity.TypeAlt = EntityType.iletken Then
                        If drawingEntity.ID = id Then
                            Return DirectCast(drawingEntity, PolyLineObj)
                        End If
                    End If
                End If
            Next
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Same scan as FindPolyLine, but for Insert entities with TypeAlt planlama_direk. The first
    ''' one with a matching ID is returned, or Nothing.
    ''' </summary>
    Public Function FindBlockInsert(id As Integer) As BlockInsert
        For Each layerItem In ActiveDocumentHost.ActiveDoc1.Document.Layers.CollectionLayers
            Dim layer As Layers = DirectCast(layerItem, Layers)
            For Each handlePtr In layer.CollectionEntities
                Dim handle = Runtime.InteropServices.GCHandle.FromIntPtr(handlePtr)
                Dim drawingEntity As Entity = DirectCast(handle.Target, Entity)
                If drawingEntity.Type = EntityType.Insert Then
                    If drawingEntity.TypeAlt = EntityType.planlama_direk Then ' JUNCTİON BOX
                        If drawingEntity.ID = id Then
                            Return DirectCast(drawingEntity, BlockInsert)
                        End If
                    End If
                End If
            Next
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Finds the junction block at junctionPoint and totals four kinds of load into a Bounds used
    ''' purely as four accumulators. Three sources are summed: the block's own attributes, meter
    ''' panels with the same AG_DB_ID on the block's layer, and lumped-load polylines that start at
    ''' the point.
    ''' </summary>
    Function SumLoadsAtPoint(junctionPoint As Vector) As Bounds
        ' The log is rebuilt on every call. Each counted meter entry adds a
        ' "name|watts|quantity|group" line.
        CalculationLog.Clear()
        Dim area As RectangleF : area = New RectangleF
        Dim junctionBox As BlockInsert = Nothing
        For Each layerItem In ActiveDocumentHost.ActiveDoc1.Document.Layers.CollectionLayers
            Dim layer As Layers = DirectCast(layerItem, Layers)
            For Each handlePtr In layer.CollectionEntities
                Dim handle = Runtime.InteropServices.GCHandle.FromIntPtr(handlePtr)
                Dim drawingEntity As Entity = DirectCast(handle.Target, Entity)
                If drawingEntity.Type = EntityType.Insert Then
                    If drawingEntity.TypeAlt = EntityType.planlama_direk Then ' JUNCTİON BOX
                        Dim block As BlockInsert = DirectCast(drawingEntity, BlockInsert)
                        Dim offset = block.Origin - junctionPoint
                        ' A block counts as the junction box when its origin lies within half its
                        ' bounding-box width of the point. For example, with width 2 the origin
                        ' must be closer than 1 unit. The first such block in layer order is
                        ' taken.
                        If offset.Lenght < block.BOundingBox.Width / 2 Then
                            junctionBox = block
                            area = block.BOundingBox
                            Exit For
                        End If
                    End If
                End If
            Next
            ' The inner Exit For leaves only the entity loop, so this check stops the layer loop
            ' as well.
            If junctionBox IsNot Nothing Then Exit For
        Next
        ' Accumulator use in this method: MaxY holds EDS load, MinX holds lumped power ×
        ' diversity, MinY holds lumped R × diversity, and MaxX holds meter load in kW. If no box
        ' is found, all stay at their initial values and area stays an empty rectangle.
        Dim result As Bounds : result = New Bounds
        If junctionBox IsNot Nothing Then
            'junction box siyah noktadır. kaçıcı hattı taranır.
            If junctionBox.Type = EntityType.Insert Then
                If junctionBox.TypeAlt = EntityType.planlama_direk Then ' JUNCTİON BOX
                    Dim box = junctionBox
                    If box.Attributes.ContainsKey("TİPİ") Then
                        Dim boxType As String = box.Attributes("TİPİ").DefaultValue
                        ' The type strings must match exactly, including the Turkish dotted "İ" in
                        ' the "TİPİ" key. Other types add nothing here.
                        If boxType = "EDS" Then
                            If box.Attributes.ContainsKey("YUK") Then
                                Dim load As Double = box.Attributes("YUK").DefaultValue
                                result.MaxY += load
                            End If
                        ElseIf boxType = "Toplu Yük" Then
                            If box.Attributes.ContainsKey("YUK P(kW)") Then
                                Dim power As Double = box.Attributes("YUK P(kW)").DefaultValue
                                If box.Attributes.ContainsKey("DIVERSITY") Then
                                    Dim diversity As Double = box.Attributes("DIVERSITY").DefaultValue
                                    power = power * diversity
                                End If
                                result.MinX += power
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' Pano blocl nameden ağımızda bulunan sayaç panoları bulunacak

        If junctionBox IsNot Nothing Then ' siyah noktayı buluyoruz junctionboxı
            ' Blok_adı holds "|"-separated entries, each with ";"-separated fields: category,
            ' name, power text, quantity and group. A value without any "|" is ignored, even if it
            ' holds a single entry.
            If junctionBox.Attributes.ContainsKey("Blok_adı") Then
                Dim blockName As String
                blockName = junctionBox.Attributes("Blok_adı").DefaultValue
                If blockName.Contains("|") Then
                    Dim entries = blockName.Split("|")
                    For Each entry In entries ' JUNCTİON BOX CSV SPLİT
                        Dim fields = entry.Split(";")
                        If fields(0).Contains("HAFİF TİCARİ B1") Then
                            Dim quantity As Integer = fields(3)
                            ' A quantity of zero or below is counted as one.
                            If quantity < 1 Then quantity = 1
                            ' Worked example: the entry "HAFİF TİCARİ B1;Shop;5000 W;2;1" gives
                            ' watts 5000 and quantity 2, adds 5000 × 2 / 1000 = 10 to MaxX, and
                            ' logs "Shop|5000|2|1". This block has no Try, so an entry with fewer
                            ' than five fields or non-numeric text throws to the caller.
                            Dim watts As Double = fields(2).Replace(" W", "").Split(" ")(0)
                            result.MaxX += watts * quantity / 1000
                            Dim groupNo As Integer = fields(4)
                            CalculationLog.Add(fields(1) & "|" & watts & "|" & quantity & "|" & groupNo)
                        End If
                    Next
                End If
            End If

        End If

        ' Second source: panel-table inserts linked to the box by the same AG_DB_ID, searched only
        ' on visible, unfrozen layers that share the box layer's name.
        If junctionBox IsNot Nothing Then ' siyah noktayı buluyoruz junctionboxı
            If junctionBox.Attributes.ContainsKey("AG_DB_ID") Then
                Dim boxDbId As Integer
                boxDbId = junctionBox.Attributes("AG_DB_ID").DefaultValue
                Dim panelList As New ArrayList
                For Each layerItem In ActiveDocumentHost.ActiveDoc1.Document.Layers.CollectionLayers
                    Dim layer As Layers = DirectCast(layerItem, Layers)
                    If layer.IsVisible And Not layer.isFrozen Then
                        If layer.Name = junctionBox._Layer.Name Then

                            For Each handlePtr In layer.CollectionEntities
                                Dim handle = Runtime.InteropServices.GCHandle.FromIntPtr(handlePtr)
                                Dim drawingEntity As Entity = DirectCast(handle.Target, Entity)
                                If drawingEntity IsNot Nothing Then
                                    Dim entityType = drawingEntity.Type
                                    If entityType = ObjLib.EntityType.Insert Then
                                        If drawingEntity.TypeAlt = ObjLib.EntityType.planlama_text_etiket Then ' pano tablo
                                            Dim panel As BlockInsert = DirectCast(drawingEntity, BlockInsert)
                                            If panel.Attributes.ContainsKey("AG_DB_ID") Then
                                                Dim panelDbId As Integer = panel.Attributes("AG_DB_ID").DefaultValue
                                                If boxDbId = panelDbId Then ' okunan db id ile seçilen db uyuyor
                                                    If panel.Attributes.ContainsKey("Blok_adı") Then ' pano çıkış bağlantısı varmı diye bakıyoruz 
                                                        Dim rawValue = panel.Attributes("Blok_adı").DefaultValue
                                                        Dim panelText As String
                                                        panelText = panel.Attributes("Blok_adı").DefaultValue
                                                        If panelText.Contains("|") Then
                                                            Dim entries = panelText.Split("|")

                                                            For Each entry In entries ' JUNCTİON BOX CSV SPLİT
                                                                Dim fields = entry.Split(";")
                                                                If entry.Contains("EV (40A, 52A, 63A") Then
                                                                    If fields(1).Contains("Ekmek1") = False And fields(1).Contains("Pan2") = False Then


                                                                        Dim quantity As Integer = fields(3)
                                                                        Try

                                                                            Dim watts As Double = fields(2).Replace(" W", "").Split(" ")(0)
                                                                            Dim groupNo As Integer = fields(4)
                                                                        Catch ex As Exception

                                                                        End Try



                                                                    Else
                                                                        Dim quantity As Integer = fields(3)
                                                                        Try

                                                                            If fields(2).Contains("(4x") Then
                                                                                Dim watts As Double = fields(2).Split("(")(1).Split(" ")(0)
                                                                                Dim groupNo As Integer = fields(4)
                                                                            End If
                                                                        Catch ex As Exception

                                                                        End Try

                                                                    End If
                                                                End If
                                                                ' Only entries containing one of these two category
                                                                ' texts are added to the totals.
                                                                If entry.Contains("HAFİF TİCARİ B1") Or entry.Contains("EV (40A, 52A, 63A") Then
                                                                    ' Names without "Ekmek1" or "Pan2" take watts from
                                                                    ' the leading number of the power text. Names with
                                                                    ' either take watts from the text between the first
                                                                    ' "(" and the next space, but only when the power
                                                                    ' text contains "(4x".
                                                                    If fields(1).Contains("Ekmek1") = False And fields(1).Contains("Pan2") = False Then


                                                                        ' The quantity conversion sits outside the Try, so a
                                                                        ' bad quantity still throws. A failed watts or group
                                                                        ' conversion inside the Try only skips that entry.
                                                                        Dim quantity As Integer = fields(3)
                                                                        If quantity < 1 Then quantity = 1
                                                                        Try

                                                                            Dim watts As Double = fields(2).Replace(" W", "").Split(" ")(0)
                                                                            Dim groupNo As Integer = fields(4)
                                                                            result.MaxX += watts * quantity / 1000
                                                                            CalculationLog.Add(fields(1) & "|" & watts & "|" & quantity & "|" & groupNo)
                                                                        Catch ex As Exception

                                                                        End Try

                                                                    Else
                                                                        Dim quantity As Integer = fields(3)
                                                                        If quantity < 1 Then quantity = 1
                                                                        Try

                                                                            If fields(2).Contains("(4x") Then
                                                                                Dim watts As Double = fields(2).Split("(")(1).Split(" ")(0)
                                                                                Dim groupNo As Integer = fields(4)
                                                                                result.MaxX += watts * quantity / 1000
                                                                                CalculationLog.Add(fields(1) & "|" & watts & "|" & quantity & "|" & groupNo)
                                                                            End If
                                                                        Catch ex As Exception

                                                                        End Try

                                                                    End If
                                                                End If
                                                            Next
                                                        End If
                                                    End If


                                                End If
                                            End If

                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        End If
        ' Third source: lumped-load polylines in any layer. When no box was found, area is empty
        ' and contains no point, so this pass adds nothing.
        For Each layerItem In ActiveDocumentHost.ActiveDoc1.Document.Layers.CollectionLayers
            Dim layer As Layers = DirectCast(layerItem, Layers)
            For Each handlePtr In layer.CollectionEntities
                Dim handle = Runtime.InteropServices.GCHandle.FromIntPtr(handlePtr)
                Dim drawingEntity As Entity = DirectCast(handle.Target, Entity)
                ' toplu yükler kenarda
                If drawingEntity.Type = EntityType.PolyLine Then
                    If drawingEntity.TypeAlt = EntityType.planlama_load Then '  "TOPLU_YUKLER"
                        Dim loadLine As PolyLineObj = DirectCast(drawingEntity, PolyLineObj)
                        Dim startPoint = loadLine.Points(0).Location
                        '   noktayı buluyoruz toplu yük  başlangıç noktasını
                        Dim endPoint = loadLine.Points(loadLine.Points.Count - 1).Location ' bitiş noktasını
                        Dim touches As Boolean : touches = False
                        If area.Contains(New PointF(startPoint.X, startPoint.Y)) Then touches = True
                        If area.Contains(New PointF(endPoint.X, endPoint.Y)) Then touches = True
                        If touches = True Then
                            ' Even if the end point falls inside the box, the load is added only
                            ' when the start point lies within 0.01 of junctionPoint on both axes.
                            If Math.Abs(junctionPoint.X - startPoint.X) < 0.01 And Math.Abs(junctionPoint.Y - startPoint.Y) < 0.01 Then ' kaçıcı hattın başlangıç noktası tarafında toplu yük varsa
                                If loadLine.Attributes IsNot Nothing Then
                                    If loadLine.Attributes.ContainsKey("TOPLU_YUKLER") Then
                                        Dim loadAttribute = loadLine.Attributes("TOPLU_YUKLER")
                                        Dim loadInfo As EdsHatBagliBilgi = CType(loadAttribute.DefaultValue, EdsHatBagliBilgi)
                                        ' Power and R are each scaled by the line's diversity
                                        ' before being added.
                                        result.MinX += loadInfo.TopluYuk_P * loadInfo.TopluYuk_diversite
                                        result.MinY += loadInfo.TopluYuk_R * loadInfo.TopluYuk_diversite
                                        ' The attribute value and then the attribute are written
                                        ' back, so that the energised flag persists on the stored
                                        ' entry. The line is then recoloured and regenerated.
                                        loadInfo.Enerjili = True
                                        loadAttribute.DefaultValue = loadInfo
                                        loadLine.Attributes("TOPLU_YUKLER") = loadAttribute
                                        loadLine._Color = New AciColor(256)
                                        loadLine.regen()
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Next
        ' The caller receives the four totals. CalculationLog and the touched polylines keep this
        ' call's changes.
        Return result
    End Function

End Module
End Namespace
