' Turns setting strings and drawing blocks near a point into numeric quantities. ParseSettingValue
' splits a semicolon-separated value and either reads a numbered setting through GetSetting or
' takes the leading number of its third field. AccumulateMaterialOffsets and FindBlockQuantity
' both walk the active document's layers through chained late-bound CallByName gets. They resolve
' each entity from a GCHandle pointer and keep planlama_direk insert blocks whose origin lies
' within half their bounding-box width of the point. The first sums values into X and a
' contribution count into Z; the second totals length times count from the first matching block
' and records each entry it uses in CalculationLog.
Imports System.Runtime.InteropServices
Imports App2
Imports ObjLib

Namespace App.Drawing
    Partial Friend Module CableCalculator

        ''' <summary>
        ''' Needs at least three semicolon-separated fields: field 1 picks the case and field 2 is
        ''' the fallback source, so a shorter value throws an index error.
        ''' </summary>
        Public Function ParseSettingValue(value As String) As Double
            Dim parts() As String = value.Split(";")
            Dim result As Double = 0
            Dim settingIndex As Integer = 0
            ' Each Case maps a pair of keys to one setting index from 1 to 15; a key matching no
            ' Case leaves settingIndex at 0 and sends control to the fallback.
            Select Case parts(1)
                Case AttributeKeys.pr, AttributeKeys.pS
                    settingIndex = 1
                Case AttributeKeys.ps, AttributeKeys.pT
                    settingIndex = 2
                Case AttributeKeys.pt, AttributeKeys.pU
                    settingIndex = 3
                Case AttributeKeys.pu, AttributeKeys.pV
                    settingIndex = 4
                Case AttributeKeys.pv, AttributeKeys.pW
                    settingIndex = 5
                Case AttributeKeys.pw, AttributeKeys.pX
                    settingIndex = 6
                Case AttributeKeys.px, AttributeKeys.pY
                    settingIndex = 7
                Case AttributeKeys.py, AttributeKeys.pZ
                    settingIndex = 8
                Case AttributeKeys.pz, AttributeKeys.QA
                    settingIndex = 9
                Case AttributeKeys.Qa, AttributeKeys.QB
                    settingIndex = 10
                Case AttributeKeys.Qb, AttributeKeys.QC
                    settingIndex = 11
                Case AttributeKeys.Qc, AttributeKeys.QD
                    settingIndex = 12
                Case AttributeKeys.Qd, AttributeKeys.QE
                    settingIndex = 13
                Case AttributeKeys.Qe, AttributeKeys.QF
                    settingIndex = 14
                Case AttributeKeys.Qf, AttributeKeys.QG
                    settingIndex = 15
            End Select
            If settingIndex > 0 Then
                result = GetSetting(AttributeKeys.cF, AttributeKeys.Hs, settingIndex, 0)
            Else
                ' Removes AttributeKeys.pp, keeps the text before the first space and converts it
                ' implicitly to Double, so a third field of "35 abc" yields 35 and a non-numeric
                ' start throws.
                result = parts(2).Replace(AttributeKeys.pp, AttributeKeys.ai).Split(" ")(0)
            End If
            Return result
        End Function

        ''' <summary>
        ''' Pairs a found flag with the polyline or block found and an index.
        ''' </summary>
        Public Structure SearchResult
            Public PolyLine As PolyLineObj
            Public Block As BlockInsert
            Public IsFound As Boolean
            Public Index As Integer
        End Structure

        ''' <summary>
        ''' Axis-aligned rectangle given by its minimum and maximum corners.
        ''' </summary>
        Public Structure Bounds
            Public MinX As Double
            Public MinY As Double
            Public MaxX As Double
            Public MaxY As Double
        End Structure

        ''' <summary>
        ''' X holds the running sum of values and Z the number of values added; Y is never written
        ''' here.
        ''' </summary>
        Public Function AccumulateMaterialOffsets(point As Vector) As Vector
            Dim total As New Vector
            ' Only layers whose upper-cased name contains AttributeKeys.an are scanned.
            For Each layer1 As Layers In CallByName(CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, AttributeKeys.aM, CallType.Get), AttributeKeys.am, CallType.Get), AttributeKeys.aN, CallType.Get)
                If layer1.Name.ToUpper.Contains(AttributeKeys.an) Then
                    For Each ptr As IntPtr In layer1.CollectionEntities
                        ' Entities are stored as GCHandle pointers; the handle is only read for
                        ' its Target here and is not freed.
                        Dim H1 As GCHandle = GCHandle.FromIntPtr(ptr)
                        Dim E1 As Entity = H1.Target
                        If E1.Type = EntityType.Insert Then
                            If E1.TypeAlt = EntityType.planlama_direk Then
                                Dim AK1 As BlockInsert = E1
                                ' Every block within half its bounding-box width counts, not just
                                ' the first: with width 4, a point 1.5 away passes and one 2 away
                                ' fails.
                                If (AK1.Origin - point).Lenght < E1.BOundingBox.Width / 2 Then
                                    Dim yeni As String = AttributeKeys.ai
                                    ' yeni keeps AttributeKeys.ai unless the block has the By
                                    ' attribute, and its value decides which branch, if any, adds
                                    ' to the total.
                                    If E1.Attributes.ContainsKey(AttributeKeys.By) Then
                                        yeni = E1.Attributes(AttributeKeys.By).DefaultValue
                                    End If
                                    If yeni = AttributeKeys.bJ Then
                                        If E1.Attributes.ContainsKey(AttributeKeys.Qg) Then
                                            ' The attribute text is converted implicitly to
                                            ' Double, so a non-numeric value throws.
                                            Dim ttelAlanim As Double = E1.Attributes(AttributeKeys.Qg).DefaultValue
                                            total.X += ttelAlanim
                                            total.Z += 1
                                        End If
                                    ElseIf yeni = AttributeKeys.hR OrElse yeni = AttributeKeys.db OrElse yeni = AttributeKeys.pf Then
                                        If E1.Attributes.ContainsKey(AttributeKeys.Qg) Then
                                            Dim ttelAlanim As Double = E1.Attributes(AttributeKeys.Qg).DefaultValue
                                            total.X += ttelAlanim
                                            total.Z += 1
                                        End If
                                        If E1.Attributes.ContainsKey(AttributeKeys.HQ) Then
                                            ' The HQ text is split by a late-bound call taking
                                            ' AttributeKeys.bC; each non-blank entry is
                                            ' semicolon-separated with the code to look up in
                                            ' field 1.
                                            For Each a1 As String In CallByName(E1.Attributes(AttributeKeys.HQ).DefaultValue, AttributeKeys.hC, CallType.Get, AttributeKeys.bC)
                                                If a1 <> AttributeKeys.ai Then
                                                    Dim b1() As String = a1.Split(";")
                                                    Dim ttelMi As String = b1(1)
                                                    Dim ttelmiKontrol As Boolean = False
                                                    If ttelMi <> AttributeKeys.ai Then
                                                        ' Any one of these four substrings marks the code
                                                        ' for a material lookup.
                                                        If ttelMi.Contains(AttributeKeys.QH) Then
                                                            ttelmiKontrol = True
                                                        ElseIf ttelMi.Contains(AttributeKeys.Qh) Then
                                                            ttelmiKontrol = True
                                                        ElseIf ttelMi.Contains(AttributeKeys.QI) Then
                                                            ttelmiKontrol = True
                                                        ElseIf ttelMi.Contains(AttributeKeys.Qi) Then
                                                            ttelmiKontrol = True
                                                        End If
                                                        If ttelmiKontrol Then
                                                            ' Linear scan of the material list reached from the
                                                            ' main form; Exit For stops at the first matching
                                                            ' pozno, so a duplicate entry is counted once.
                                                            For Each m1 As malzeme In CallByName(CallByName(CallByName(ActiveDocumentHost.ActiveMainform1, AttributeKeys.CH, CallType.Get), AttributeKeys.CV, CallType.Get), AttributeKeys.QJ, CallType.Get)
                                                                If m1.pozno = ttelMi Then
                                                                    ' Strips AttributeKeys.CU, keeps the text before the
                                                                    ' first space and reads it with Val, so "25 xx"
                                                                    ' gives 25 and non-numeric text gives 0 while still
                                                                    ' raising the count in Z.
                                                                    Dim ttel As Double = Val(m1.Malzemeadi.Trim.Replace(AttributeKeys.CU, AttributeKeys.ai).Replace(AttributeKeys.CU, AttributeKeys.ai).Replace(AttributeKeys.CU, AttributeKeys.ai).Replace(AttributeKeys.CU, AttributeKeys.ai).Replace(AttributeKeys.CU, AttributeKeys.ai).Replace(AttributeKeys.CU, AttributeKeys.ai).Replace(AttributeKeys.CU, AttributeKeys.ai).Replace(AttributeKeys.CU, AttributeKeys.ai).Replace(AttributeKeys.CU, AttributeKeys.ai).Replace(AttributeKeys.CU, AttributeKeys.ai).Split(" ")(0))
                                                                    total.X += ttel
                                                                    total.Z += 1
                                                                    Exit For
                                                                End If
                                                            Next
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            Return total
        End Function

        ''' <summary>
        ''' Returns 0 when no block is near the point or the block lacks usable HQ entries; only the
        ''' first nearby block is used.
        ''' </summary>
        Public Function FindBlockQuantity(point As Vector) As Double
            Dim TopBlock As BlockInsert = Nothing
            ' Unlike AccumulateMaterialOffsets, no layer-name filter is applied here.
            For Each layer1 As Layers In CallByName(CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, AttributeKeys.aM, CallType.Get), AttributeKeys.am, CallType.Get), AttributeKeys.aN, CallType.Get)
                For Each ptr As IntPtr In layer1.CollectionEntities
                    Dim H1 As GCHandle = GCHandle.FromIntPtr(ptr)
                    Dim E1 As Entity = H1.Target
                    If E1.Type = EntityType.Insert Then
                        If E1.TypeAlt = EntityType.planlama_direk Then
                            Dim AK1 As BlockInsert = E1
                            If (AK1.Origin - point).Lenght < E1.BOundingBox.Width / 2 Then
                                TopBlock = AK1
                                ' This only leaves the entity loop; the check after it ends the
                                ' layer loop as well.
                                Exit For
                            End If
                        End If
                    End If
                Next
                If TopBlock IsNot Nothing Then Exit For
            Next
            Dim ttel As Double = 0
            If Not TopBlock Is Nothing Then
                If TopBlock.Attributes.ContainsKey(AttributeKeys.HQ) Then
                    Dim gg As String = TopBlock.Attributes(AttributeKeys.HQ).DefaultValue
                    ' Entries are read only when the HQ text contains AttributeKeys.bC, and are
                    ' then split on the pipe character.
                    If gg.Contains(AttributeKeys.bC) Then
                        For Each a1 As String In gg.Split("|")
                            Dim g1() As String = a1.Split(";")
                            ' Only entries whose field 0 contains AttributeKeys.Gx contribute;
                            ' field 2 holds the length and field 3 the count.
                            If g1(0).Contains(AttributeKeys.Gx) Then
                                Dim blokAdet As Integer = g1(3)
                                ' A count of zero or less is treated as one block, so fields "2500
                                ' x" and "0" add 2500 * 1 / 1000 = 2.5.
                                If blokAdet < 1 Then blokAdet = 1
                                Dim blokBoy As Double = g1(2).Split(" ")(0)
                                ttel += blokBoy * blokAdet / 1000
                                ' The raw entry is appended to CalculationLog, which this method
                                ' never clears, so entries pile up across calls.
                                CalculationLog.Add(a1)
                            End If
                        Next
                    End If
                End If
            End If
            Return ttel
        End Function
    End Module
End Namespace
