' Turns the line polylines of the active drawing into a node-and-branch graph, marks which
' branches are energized from each source block, colours them, and packs bus and line data for a
' late-bound power-flow object. BuildNetworkGraph fills Nodes, Branches and the PlanningNodeLookup
' cell grids, and every later step finds nodes through that lookup, so it must run first.
' ApplyBreakerStates then writes switch and breaker positions onto nodes, and a position of 0
' stops every walk. The colouring methods are breadth-first walks that share the module-level
' currentFrontier and previousFrontier collections, and each caller seeds currentFrontier before
' starting one. RunAnalysis gives the required order of calls, while the tree, path and OpenGL
' drawing methods read the flags and feeder handles the walks leave on the branches.
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports ObjLib
Imports Tao.OpenGl
Imports System.Math
Imports galneza
Imports App2

Namespace App.Drawing
    Module NetworkPlanner

        Public Cabinets As New List(Of cbsKabin)
        ''' <summary>
        ''' Source blocks found by CollectSourceBlocks; HighlightSourceConnections and RunAnalysis
        ''' start one walk per entry, using the block's Handle as the TM_ID stamped on every branch
        ''' that walk energizes.
        ''' </summary>
        Public SourceBlocks As New List(Of BlockInsert)

        ''' <summary>
        ''' One dmler per block accepted by CollectFeederConnections, with fiderid set to the ai key
        ''' and ID set to the block's df attribute text; the list is rebuilt on each call.
        ''' </summary>
        Public FeederConnections As New List(Of dmler)
        ''' <summary>
        ''' Rows written by ProcessConnectedBranches: the source block's BR value, a line's df value
        ''' and that df value again, joined by the bC key. PopulateFeederTree splits each row on
        ''' '|', reads three fields and groups rows by the first.
        ''' </summary>
        Public CableSummaries As New List(Of String)
        Public CableLabels As New List(Of String)

        ''' <summary>
        ''' Cleared by ApplyBreakerStates; the positions it reads are kept on the nodes instead, in
        ''' KesiciPos and AyiriciPos.
        ''' </summary>
        Public Breakers As New List(Of PlanlamaKesiciAyirici)
        ''' <summary>
        ''' Graph nodes made by BuildNetworkGraph; each ID equals the list count after adding, so
        ''' IDs run 1, 2, 3 in creation order and serve as Collection keys through CStr.
        ''' </summary>
        Public Nodes As New List(Of PlanlamaNodes)
        ''' <summary>
        ''' Graph branches, one per iletken polyline; ID holds the polyline's handle, which the
        ''' walks turn back into the polyline with GCHandle.FromIntPtr, and Enerjili, TM_ID,
        ''' FIDER_ID and islemgordu are the state the walks leave behind.
        ''' </summary>
        Public Branches As New List(Of PlanlamaOgHat)
        Public Busbars As New List(Of PlanlamaBara)
        ''' <summary>
        ''' Polylines that matched the key in the last HighlightPathsByKey call.
        ''' </summary>
        Public SelectedLines As New List(Of PolyLineObj)
        ''' <summary>
        ''' These exist only while PopulateFeederTree runs: AddBranchNodes reads the first and
        ''' appends to the second, and both are set to Nothing at the end, so AddBranchNodes must be
        ''' called from inside that method.
        ''' </summary>
        Private feederSwitchBlocks, listedSwitchBlocks As List(Of BlockInsert)
        Public AllBlocks As New List(Of BlockInsert)
        Public PowerAnalyzer As PowerAnaliz
        ''' <summary>
        ''' Passed to the power-flow object as Date1 and Date2 by RunPowerFlowAnalysis.
        ''' </summary>
        Public StartTime, EndTime As DateTime
        ''' <summary>
        ''' Passed to the power-flow object as FiderID and analizorid by RunPowerFlowAnalysis.
        ''' </summary>
        Public IterationCount, WarningCount As Integer

        ''' <summary>
        ''' Rebuilds CableCalculator.SpareBlocks from inserts on the layers whose upper-cased name
        ''' equals the Br or BS key. An insert is kept when its By attribute value is in the list
        ''' chosen from layerKey, its block definition name contains one of five keys and its
        ''' TypeAlt is planlama_direk. When layerKey contains none of the tested keys the list stays
        ''' empty, and SpareBlocks ends up empty.
        ''' </summary>
        Public Sub CollectDistributionBlocks(ByVal layerKey As String)
            Dim liste = New List(Of String)
            ' The first test wins, so a layerKey containing both a first-branch key and the lC key
            ' gets the four-value list.
            If layerKey.Contains(AttributeKeys.Qj()) Or layerKey.Contains(AttributeKeys.bD()) Or layerKey.Contains(AttributeKeys.bd()) Or layerKey.Contains(AttributeKeys.bE()) Then
                liste.AddRange({AttributeKeys.bJ(), AttributeKeys.hR(), AttributeKeys.QK(), AttributeKeys.db()})
            ElseIf layerKey.Contains(AttributeKeys.lC()) Then
                liste.AddRange({AttributeKeys.hr()})
            End If
            ' Cleared before the scan so the list holds only this call's matches.
            CableCalculator.SpareBlocks.Clear()
            For Each katman As Layers In ActiveDocumentHost.ActiveDoc1.Document.ActiveModelSpace.Layers
                If katman.Name.ToUpper = AttributeKeys.Br() Or katman.Name.ToUpper = AttributeKeys.BS() Then
                    For Each entityPtr As IntPtr In katman.CollectionEntities
                        ' Each layer stores GCHandle pointers; the handle's Target is the entity
                        ' object itself.
                        Dim entityHandle = GCHandle.FromIntPtr(entityPtr)
                        Dim entityObj = CType(entityHandle.Target, Entity)
                        If entityObj.Type = EntityType.Insert Then
                            Dim blok As BlockInsert = CType(entityObj, BlockInsert)

                            'FİDER ENTERRUPTERLERİ BURADA EKLENİYOR
                            If (blok.Attributes IsNot Nothing AndAlso blok.Attributes.ContainsKey(AttributeKeys.By())) Then
                                ' The attribute value is compared as a string against the chosen
                                ' list.
                                Dim tipDegeri = blok.Attributes(AttributeKeys.By()).DefaultValue
                                If (liste.Contains(CType(tipDegeri, String)) AndAlso (blok.blok1.Name.Contains(AttributeKeys.Qk()) Or blok.blok1.Name.Contains(AttributeKeys.Ci()) Or blok.blok1.Name.Contains(AttributeKeys.lA()) Or blok.blok1.Name.Contains(AttributeKeys.QL()) Or blok.blok1.Name.Contains(AttributeKeys.bF()))) Then
                                    If (blok.Attributes IsNot Nothing AndAlso entityObj.TypeAlt = EntityType.planlama_direk) Then
                                        CableCalculator.SpareBlocks.Add(blok)                                            'FİDER BAĞLANTISI
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End Sub

        ''' <summary>
        ''' Same scan as CollectDistributionBlocks with wider inputs: the Br, BS, bh and bH layers
        ''' are read, and an lC key adds hr to the four values of the other list. Unlike that
        ''' method, the first branch tests only the Qj and bD keys. The result replaces
        ''' CableCalculator.SpareBlocks.
        ''' </summary>
        Public Sub CollectAllDistributionBlocks(ByVal layerKey As String)
            Dim liste = New List(Of String)
            If layerKey.Contains(AttributeKeys.Qj()) Or layerKey.Contains(AttributeKeys.bD()) Then
                liste.AddRange({AttributeKeys.bJ(), AttributeKeys.hR(), AttributeKeys.QK(), AttributeKeys.db()})
            ElseIf layerKey.Contains(AttributeKeys.lC()) Then
                liste.AddRange({AttributeKeys.hr(), AttributeKeys.bJ(), AttributeKeys.hR(), AttributeKeys.QK(), AttributeKeys.db()})
            End If
            CableCalculator.SpareBlocks.Clear()
            For Each katman As Layers In ActiveDocumentHost.ActiveDoc1.Document.ActiveModelSpace.Layers
                If katman.Name.ToUpper = AttributeKeys.Br() Or katman.Name.ToUpper = AttributeKeys.BS() Or katman.Name.ToUpper = AttributeKeys.bh() Or katman.Name.ToUpper = AttributeKeys.bH() Then
                    For Each entityPtr As IntPtr In katman.CollectionEntities
                        Dim entityHandle = GCHandle.FromIntPtr(entityPtr)
                        Dim entityObj = CType(entityHandle.Target, Entity)
                        If entityObj.Type = EntityType.Insert Then
                            Dim blok As BlockInsert = CType(entityObj, BlockInsert)

                            'FİDER ENTERRUPTERLERİ BURADA EKLENİYOR
                            If (blok.Attributes IsNot Nothing AndAlso blok.Attributes.ContainsKey(AttributeKeys.By())) Then
                                Dim tipDegeri = blok.Attributes(AttributeKeys.By()).DefaultValue
                                If (liste.Contains(CType(tipDegeri, String)) AndAlso (blok.blok1.Name.Contains(AttributeKeys.Qk()) Or blok.blok1.Name.Contains(AttributeKeys.Ci()) Or blok.blok1.Name.Contains(AttributeKeys.lA()) Or blok.blok1.Name.Contains(AttributeKeys.QL()) Or blok.blok1.Name.Contains(AttributeKeys.bF()))) Then
                                    If (blok.Attributes IsNot Nothing AndAlso entityObj.TypeAlt = EntityType.planlama_direk) Then
                                        CableCalculator.SpareBlocks.Add(blok)                                            'FİDER BAĞLANTISI
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End Sub

        ''' <summary>
        ''' Empties the graph and gives both lookups fresh 101 by 101 arrays whose cells are
        ''' Nothing; only BuildNetworkGraph puts a list in each cell, so anything that adds to a
        ''' cell must run after it.
        ''' </summary>
        Public Sub ResetNetworkGrids()
            Nodes.Clear()
            Branches.Clear()
            PlanningNodeLookup.NodeGrid = New List(Of PlanlamaNodes)(100, 100) {} 'yeni yönteme göre
            PlanningNodeLookup.BranchGrid = New List(Of PlanlamaOgHat)(100, 100) {} 'yeni yönteme göre
        End Sub

        ''' <summary>
        ''' Matching distance in drawing units. Node lookups through PlanningNodeLookup use twice
        ''' this value (0.02), while AddBranchNodes compares X and Y separately against the value
        ''' itself.
        ''' </summary>
        Public Tolerance As Double = 0.01

        ''' <summary>
        ''' Builds the graph in three passes over the layers whose names contain the Ql or QM key,
        ''' looking only at polylines whose TypeAlt is iletken. The first pass finds the bounding
        ''' box of the line endpoints for the cell grid, the second makes sure each line carries a
        ''' df attribute and counts the lines, and the third creates or reuses a node for each
        ''' endpoint and adds one branch per line. Interior vertices never become nodes.
        ''' </summary>
        Public Sub BuildNetworkGraph(ByVal layerKey As String, ByVal progress As ProgressBar)
            Nodes.Clear()
            Branches.Clear()
            PlanningNodeLookup.NodeGrid = New List(Of PlanlamaNodes)(100, 100) {} 'yeni yönteme göre
            ' Bounds of 100 give 101 cells per axis, indices 0 to 100, matching the range of the
            ' cell index formula used below; each cell gets its own empty list.
            For i As Integer = 0 To 100
                For j As Integer = 0 To 100
                    PlanningNodeLookup.NodeGrid(i, j) = New List(Of PlanlamaNodes)
                Next
            Next
            PlanningNodeLookup.BranchGrid = New List(Of PlanlamaOgHat)(100, 100) {} 'yeni yönteme göre
            For i As Integer = 0 To 100
                For j As Integer = 0 To 100
                    PlanningNodeLookup.BranchGrid(i, j) = New List(Of PlanlamaOgHat)
                Next
            Next
            ' The origin starts far above and the maximum far below any real coordinate, so the
            ' first endpoint seen replaces both.
            PlanningNodeLookup.GridOriginX = 10000000000.0
            PlanningNodeLookup.GridOriginY = 10000000000.0
            Dim maxX As Double = -10000000000.0
            Dim maxY As Double = -10000000000.0
            For Each katman As Layers In ActiveDocumentHost.ActiveDoc1.Document.ActiveModelSpace.Layers
                If katman.Name.Contains(AttributeKeys.Ql()) Or katman.Name.Contains(AttributeKeys.QM()) Then
                    For Each entityPtr As IntPtr In katman.CollectionEntities
                        Dim entityHandle = GCHandle.FromIntPtr(entityPtr)
                        Dim entityObj = CType(entityHandle.Target, Entity)
                        If entityObj.Type = EntityType.PolyLine AndAlso entityObj.TypeAlt = EntityType.iletken Then
                            Dim hat As PolyLineObj = CType(entityObj, PolyLineObj)

                            ' Only the first and last vertices count toward the extent, the same
                            ' points that become nodes.
                            Dim ilkNokta As Vector = hat.Points(0).Location
                            Dim sonNokta As Vector = hat.Points(hat.Points.Count - 1).Location
                            If ilkNokta.X < PlanningNodeLookup.GridOriginX Then PlanningNodeLookup.GridOriginX = ilkNokta.X
                            If ilkNokta.Y < PlanningNodeLookup.GridOriginY Then PlanningNodeLookup.GridOriginY = ilkNokta.Y
                            If ilkNokta.X > maxX Then maxX = ilkNokta.X
                            If ilkNokta.Y > maxY Then maxY = ilkNokta.Y
                            If sonNokta.X < PlanningNodeLookup.GridOriginX Then PlanningNodeLookup.GridOriginX = sonNokta.X
                            If sonNokta.Y < PlanningNodeLookup.GridOriginY Then PlanningNodeLookup.GridOriginY = sonNokta.Y
                            If sonNokta.X > maxX Then maxX = sonNokta.X
                            If sonNokta.Y > maxY Then maxY = sonNokta.Y

                        End If
                    Next
                End If
            Next
            ' CellWidth and CellHeight hold the whole extent, not the size of one cell. The cell
            ' index is floor((x - GridOriginX) * 100 / CellWidth), which runs from 0 to 100 across
            ' the box. Example: origin 0 and extent 500 put x = 250 in cell 50 and x = 500 in cell
            ' 100, the last one. If all endpoints share one X or one Y, the extent is 0 and is
            ' replaced by 1, so every point falls in cell 0 on that axis.
            PlanningNodeLookup.CellWidth = maxX - PlanningNodeLookup.GridOriginX
            PlanningNodeLookup.CellHeight = maxY - PlanningNodeLookup.GridOriginY
            If PlanningNodeLookup.CellWidth = 0 Then PlanningNodeLookup.CellWidth = 1
            If PlanningNodeLookup.CellHeight = 0 Then PlanningNodeLookup.CellHeight = 1

            progress.Maximum = 100
            progress.Minimum = 0
            progress.Value = 0
            Dim islenenHat As Integer = 0
            Dim toplamHat As Integer = 0
            ' Endpoints within 0.02 of an existing node join it, which is how lines that meet
            ' become connected.
            Dim aramaMesafesi As Double = 2 * Tolerance

            For Each katman As Layers In ActiveDocumentHost.ActiveDoc1.Document.ActiveModelSpace.Layers
                If katman.Name.Contains(AttributeKeys.Ql()) Or katman.Name.Contains(AttributeKeys.QM()) Then
                    For Each entityPtr As IntPtr In katman.CollectionEntities
                        Dim entityHandle = GCHandle.FromIntPtr(entityPtr)
                        Dim entityObj = CType(entityHandle.Target, Entity)
                        If entityObj.Type = EntityType.PolyLine AndAlso entityObj.TypeAlt = EntityType.iletken Then
                            ' A df value that Val reads as 0, which includes empty or non-numeric
                            ' text, is replaced with the Qm attribute value; a line without df
                            ' gets one copied from BR. Removing and re-adding stores the attribute
                            ' under its own Name.
                            If entityObj.Attributes.ContainsKey(AttributeKeys.df()) Then
                                Dim attroldstructure424 = entityObj.Attributes(AttributeKeys.df())
                                If Val(attroldstructure424.DefaultValue) = 0 Then
                                    Dim defvalue As Object = entityObj.Attributes(AttributeKeys.Qm()).DefaultValue
                                    attroldstructure424.DefaultValue = defvalue
                                    entityObj.Attributes.Remove(AttributeKeys.df())
                                    entityObj.Attributes.Add(attroldstructure424.Name, attroldstructure424)
                                End If
                            Else
                                CType(entityObj, PolyLineObj).AddAttribute(New AttributeStructureShort With {.Name = AttributeKeys.df(), .DefaultValue = entityObj.Attributes(AttributeKeys.BR()).DefaultValue})
                            End If
                            ' Counted here so the third pass can report progress as a percentage.
                            toplamHat += 1
                        End If
                    Next
                End If
            Next
            For Each katman As Layers In ActiveDocumentHost.ActiveDoc1.Document.ActiveModelSpace.Layers
                If katman.Name.Contains(AttributeKeys.Ql()) Or katman.Name.Contains(AttributeKeys.QM()) Then
                    For Each entityPtr As IntPtr In katman.CollectionEntities
                        Dim entityHandle = GCHandle.FromIntPtr(entityPtr)
                        Dim entityObj = CType(entityHandle.Target, Entity)

                        If entityObj.Type = EntityType.PolyLine AndAlso entityObj.TypeAlt = EntityType.iletken Then
                            Dim hat As PolyLineObj = CType(entityObj, PolyLineObj)

                            ' The percentage is taken before the count goes up, so four lines
                            ' report 0, 25, 50 and 75; the bar is redrawn and messages pumped only
                            ' when the value rises, so at most about 100 times.
                            Dim yuzde = CInt(islenenHat / toplamHat * 100)
                            islenenHat += 1
                            If (yuzde > progress.Value) Then
                                progress.Value = yuzde
                                Application.DoEvents()
                            End If

                            Dim ilkNokta As Vector = hat.Points(0).Location
                            Dim sonNokta As Vector = hat.Points(hat.Points.Count - 1).Location
                            ' Nodes are matched and stored in the plane, with Z set to 0.
                            ilkNokta.Z = 0
                            sonNokta.Z = 0
                            Dim hucreX1, hucreY1 As Integer
                            ' The node and the branch are filed in the cell of this endpoint,
                            ' found with the formula described above for CellWidth.
                            hucreX1 = Math.Abs(Math.Floor((ilkNokta.X - PlanningNodeLookup.GridOriginX) * 100 / PlanningNodeLookup.CellWidth))
                            hucreY1 = Math.Abs(Math.Floor((ilkNokta.Y - PlanningNodeLookup.GridOriginY) * 100 / PlanningNodeLookup.CellHeight))
                            Dim ilkNode As PlanlamaNodes = Nothing
                            Dim bulundu As Boolean = False
                            ' A node already within the search radius is reused, so two lines
                            ' ending at the same point share one node.
                            Dim adayNode1 As PlanlamaNodes = PlanningNodeLookup.FindNodeInCell(ilkNokta, aramaMesafesi)
                            If adayNode1 IsNot Nothing Then
                                bulundu = True
                                ilkNode = adayNode1
                            End If
                            If bulundu = False Then
                                Dim yeniNode As New PlanlamaNodes()
                                ' ID is the count after adding, starting at 1; FindNodeById and
                                ' every Collection key depend on these IDs being unique.
                                yeniNode.ID = Nodes.Count + 1
                                yeniNode.ScreenCoord = ilkNokta
                                ' -1 means no breaker or switch was found at this point;
                                ' ApplyBreakerStates may overwrite it, and only 0 stops the walks.
                                yeniNode.KesiciPos = -1
                                yeniNode.AyiriciPos = -1
                                ilkNode = yeniNode
                                Nodes.Add(yeniNode)
                                PlanningNodeLookup.NodeGrid(hucreX1, hucreY1).Add(yeniNode)
                            End If

                            Dim hucreX2, hucreY2 As Integer
                            hucreX2 = Math.Abs(Math.Floor((sonNokta.X - PlanningNodeLookup.GridOriginX) * 100 / PlanningNodeLookup.CellWidth))
                            hucreY2 = Math.Abs(Math.Floor((sonNokta.Y - PlanningNodeLookup.GridOriginY) * 100 / PlanningNodeLookup.CellHeight))
                            Dim sonNode As PlanlamaNodes = Nothing
                            bulundu = False
                            Dim adayNode2 As PlanlamaNodes = PlanningNodeLookup.FindNodeInCell(sonNokta, aramaMesafesi)
                            If adayNode2 IsNot Nothing Then
                                bulundu = True
                                sonNode = adayNode2
                            End If
                            If bulundu = False Then
                                Dim yeniNode As New PlanlamaNodes()
                                yeniNode.ID = Nodes.Count + 1
                                yeniNode.ScreenCoord = sonNokta
                                yeniNode.KesiciPos = -1
                                yeniNode.AyiriciPos = -1
                                sonNode = yeniNode
                                Nodes.Add(yeniNode)
                                PlanningNodeLookup.NodeGrid(hucreX2, hucreY2).Add(yeniNode)
                            End If

                            Dim ogHat As New PlanlamaOgHat()
                            With ogHat
                                ' The polyline's handle becomes the branch ID; the walks use it to
                                ' reach and recolour the polyline.
                                .ID = hat.Handle
                                .BagliNode1 = ilkNode
                                .BagliNode2 = sonNode
                                ' Kesit stays Nothing when the line has no CQ attribute. When the
                                ' value contains the bC key, only the text before the first '|' is
                                ' kept, so 'A|B' becomes 'A'.
                                If hat.Attributes.ContainsKey(AttributeKeys.CQ()) Then
                                    Dim kesitAttr As AttributeStructureShort = hat.Attributes(AttributeKeys.CQ())
                                    .Kesit = CType(kesitAttr.DefaultValue, String)

                                    If .Kesit.Contains(AttributeKeys.bC()) Then
                                        .Kesit = .Kesit.Split("|"c)(0)
                                    End If

                                End If
                            End With
                            Branches.Add(ogHat)

                            ' The branch is filed in the start endpoint's cell, and in the end's
                            ' cell only when both its X and Y cell indices differ; ends in cells
                            ' (3,4) and (3,9) leave it in (3,4) alone.
                            PlanningNodeLookup.BranchGrid(hucreX1, hucreY1).Add(ogHat)
                            If (Not hucreX2 = hucreX1) And (Not hucreY2 = hucreY1) Then
                                PlanningNodeLookup.BranchGrid(hucreX2, hucreY2).Add(ogHat)
                            End If
                        End If
                    Next
                End If
            Next
        End Sub

        ''' <summary>
        ''' Reads breaker inserts from the layer whose upper-cased name equals the dq key and switch
        ''' inserts from the dp layer, copying each insert's position value onto the node within
        ''' 0.02 of its origin as KesiciPos or AyiriciPos. Each insert's block definition is also
        ''' set from that value: 0 selects the QN or Qn block, any other value the dq or dp block.
        ''' Inserts away from every node change no node. It must run after BuildNetworkGraph, since
        ''' it finds nodes through the grid that method fills.
        ''' </summary>
        Public Sub ApplyBreakerStates()
            Breakers.Clear()
            Dim feederTree As Object = ActiveDocumentHost.ActiveMainform1.FeederPanel.TreeView1
            Dim feederList As Object = ActiveDocumentHost.ActiveMainform1.FeederPanel.ListBox2
            Dim feederText As Object = ActiveDocumentHost.ActiveMainform1.FeederPanel.TextBox17
            For Each katman As Layers In ActiveDocumentHost.ActiveDoc1.Document.ActiveModelSpace.Layers
                If katman.Name.ToUpper = AttributeKeys.dq() Then
                    For Each entityPtr As IntPtr In katman.CollectionEntities
                        Dim entityHandle = GCHandle.FromIntPtr(entityPtr)
                        Dim entityObj = CType(entityHandle.Target, Entity)
                        If entityObj.Type = EntityType.Insert Then
                            Dim blok As BlockInsert = CType(entityObj, BlockInsert)
                            Dim konum As Vector = blok.Origin
                            ' The MK attribute value is converted with CType, so it must be
                            ' readable as an integer.
                            Dim enterpoid As Integer = CType(CType(entityObj, BlockInsert).Attributes(AttributeKeys.MK()).DefaultValue, Integer)
                            blok.blok1 = ActiveDocumentHost.ActiveDoc1.Blocks.Item(AttributeKeys.dq())
                            If enterpoid = 0 Then
                                blok.blok1 = ActiveDocumentHost.ActiveDoc1.Blocks.Item(AttributeKeys.QN())

                            End If
                            Dim konumNode As PlanlamaNodes = PlanningNodeLookup.FindNodeInCell(konum, Tolerance * 2)
                            If konumNode IsNot Nothing Then
                                ' A value of 0 here makes every walk stop at this node.
                                konumNode.KesiciPos = enterpoid
                            End If
                        End If

                    Next
                End If
            Next

            For Each katman As Layers In ActiveDocumentHost.ActiveDoc1.Document.ActiveModelSpace.Layers
                If katman.Name.ToUpper = AttributeKeys.dp() Then
                    For Each entityPtr As IntPtr In katman.CollectionEntities
                        Dim entityHandle = GCHandle.FromIntPtr(entityPtr)
                        Dim entityObj = CType(entityHandle.Target, Entity)
                        If entityObj.Type = EntityType.Insert Then
                            Dim blok As BlockInsert = CType(entityObj, BlockInsert)

                            Dim konum As Vector = blok.Origin
                            ' The switch layer reads the Mk attribute, a different key from the MK
                            ' used for breakers.
                            Dim ayiricipoid As Integer = CType(CType(entityObj, BlockInsert).Attributes(AttributeKeys.Mk()).DefaultValue, Integer)
                            blok.blok1 = ActiveDocumentHost.ActiveDoc1.Blocks.Item(AttributeKeys.dp())
                            If ayiricipoid = 0 Then
                                blok.blok1 = ActiveDocumentHost.ActiveDoc1.Blocks.Item(AttributeKeys.Qn())

                            End If
                            Dim konumNode As PlanlamaNodes = PlanningNodeLookup.FindNodeInCell(konum, Tolerance * 2)
                            If konumNode IsNot Nothing Then
                                konumNode.AyiriciPos = ayiricipoid
                            End If
                        End If

                    Next
                End If
            Next

        End Sub

        ''' <summary>
        ''' Rebuilds SourceBlocks from inserts on layers whose name contains the an key, with
        ''' TypeAlt planlama_direk and a By attribute whose value matches the db key. Each accepted
        ''' block gets a usable df attribute, repaired from BR when Val reads it as 0 or added from
        ''' BR when missing. The pf, hr, QO and hv values are matched and left without action.
        ''' </summary>
        Public Sub CollectSourceBlocks()
            SourceBlocks.Clear()

            For Each katman As Layers In ActiveDocumentHost.ActiveDoc1.Document.ActiveModelSpace.Layers
                If katman.Name.Contains(AttributeKeys.an()) Then
                    For Each entityPtr As IntPtr In katman.CollectionEntities
                        Dim entityHandle = GCHandle.FromIntPtr(entityPtr)
                        Dim entityObj = CType(entityHandle.Target, Entity)

                        If entityObj.Type = EntityType.Insert AndAlso entityObj.TypeAlt = EntityType.planlama_direk Then
                            Dim blok As BlockInsert = CType(entityObj, BlockInsert)

                            If (blok.Attributes IsNot Nothing AndAlso blok.Attributes.ContainsKey(AttributeKeys.By())) Then
                                Dim tipAttr As AttributeStructureShort = blok.Attributes(AttributeKeys.By())
                                ' Selecting on the attribute's Name means a block whose By entry
                                ' is stored under another Name is skipped.
                                Select Case tipAttr.Name
                                    Case AttributeKeys.By()
                                        Dim temir = tipAttr.DefaultValue

                                        Select Case temir

                                            Case AttributeKeys.db()
                                                If entityObj.Attributes.ContainsKey(AttributeKeys.df()) Then
                                                    Dim attroldstructure424 = entityObj.Attributes(AttributeKeys.df())
                                                    If Val(attroldstructure424.DefaultValue) = 0 Then
                                                        Dim defvalue As Object = entityObj.Attributes(AttributeKeys.BR()).DefaultValue
                                                        attroldstructure424.DefaultValue = defvalue
                                                        entityObj.Attributes.Remove(AttributeKeys.df())
                                                        entityObj.Attributes.Add(attroldstructure424.Name, attroldstructure424)
                                                    End If
                                                Else
                                                    CType(entityObj, BlockInsert).AddAttribute(New AttributeStructureShort With {.Name = AttributeKeys.df(), .DefaultValue = entityObj.Attributes(AttributeKeys.BR()).DefaultValue})
                                                End If
                                                SourceBlocks.Add(blok)
                                            Case AttributeKeys.pf()
                                            Case AttributeKeys.hr()
                                            Case AttributeKeys.QO()
                                            Case AttributeKeys.hv()
                                        End Select
                                End Select
                            End If
                        End If
                    Next
                End If
            Next
        End Sub
        ''' <summary>
        ''' Frontiers of the breadth-first walks, holding BeslemeNoktasi items keyed by CStr of the
        ''' node ID. currentFrontier is the level being expanded and previousFrontier the level
        ''' before it; a node in either is not queued again, and branches already marked Enerjili
        ''' are not walked again. Each walk seeds currentFrontier before it starts.
        ''' </summary>
        Private currentFrontier As New Collection
        Private previousFrontier As New Collection

        ''' <summary>
        ''' Rebuilds FeederConnections from inserts on layers whose name contains the an key, with
        ''' TypeAlt planlama_direk and a By value among db, pf, QO, hv, hR and bJ. The hr case comes
        ''' first and does nothing, so a value matching it is skipped even if a later case would
        ''' also match. For each accepted block the df attribute is repaired from BR, and a de value
        ''' equal to the ai key is rebuilt from the bJ key and df.
        ''' </summary>
        Public Sub CollectFeederConnections()
            FeederConnections.Clear()

            For Each katman As Layers In ActiveDocumentHost.ActiveDoc1.Document.ActiveModelSpace.Layers
                If katman.Name.Contains(AttributeKeys.an()) Then
                    For Each entityPtr As IntPtr In katman.CollectionEntities
                        Dim entityHandle = GCHandle.FromIntPtr(entityPtr)
                        Dim entityObj = CType(entityHandle.Target, Entity)
                        If entityObj.Type = EntityType.Insert AndAlso entityObj.TypeAlt = EntityType.planlama_direk Then
                            Dim blok As BlockInsert = CType(entityObj, BlockInsert)

                            If (blok.Attributes IsNot Nothing AndAlso blok.Attributes.ContainsKey(AttributeKeys.By())) Then
                                Dim tipAttr As AttributeStructureShort = blok.Attributes(AttributeKeys.By())
                                Select Case tipAttr.Name
                                    Case AttributeKeys.By()
                                        Dim temir = tipAttr.DefaultValue

                                        Select Case temir

                                            Case AttributeKeys.hr()
                                            Case AttributeKeys.db(), AttributeKeys.pf(), AttributeKeys.QO(), AttributeKeys.hv(), AttributeKeys.hR(), AttributeKeys.bJ()

                                                If entityObj.Attributes.ContainsKey(AttributeKeys.df()) Then
                                                    Dim attroldstructure424 = entityObj.Attributes(AttributeKeys.df())
                                                    If Val(attroldstructure424.DefaultValue) = 0 Then
                                                        Dim defvalue As Object = entityObj.Attributes(AttributeKeys.BR()).DefaultValue
                                                        attroldstructure424.DefaultValue = defvalue
                                                        entityObj.Attributes.Remove(AttributeKeys.df())
                                                        entityObj.Attributes.Add(attroldstructure424.Name, attroldstructure424)
                                                    End If
                                                    Dim ayiriciAdiAttr = entityObj.Attributes(AttributeKeys.de())
                                                    If ayiriciAdiAttr.DefaultValue = AttributeKeys.ai() Then
                                                        Dim kaynakDeger As Object = entityObj.Attributes(AttributeKeys.BR()).DefaultValue

                                                        ' For example, a df value of 17 makes de the bJ key
                                                        ' followed by 17.
                                                        ayiriciAdiAttr.DefaultValue = AttributeKeys.bJ() & entityObj.Attributes(AttributeKeys.df()).DefaultValue
                                                        entityObj.Attributes.Remove(AttributeKeys.de())
                                                        entityObj.Attributes.Add(ayiriciAdiAttr.Name, ayiriciAdiAttr)
                                                    End If
                                                Else
                                                    CType(entityObj, BlockInsert).AddAttribute(New AttributeStructureShort With {.Name = AttributeKeys.df(), .DefaultValue = entityObj.Attributes(AttributeKeys.BR()).DefaultValue})
                                                End If

                                                ' Each entry links the block to its df text; fiderid
                                                ' starts as the ai key.
                                                Dim dmlerstruct As New dmler
                                                dmlerstruct.block = blok
                                                dmlerstruct.fiderid = AttributeKeys.ai()

                                                dmlerstruct.ID = CType(blok.Attributes(AttributeKeys.df()).DefaultValue, String)
                                                FeederConnections.Add(dmlerstruct)

                                        End Select
                                End Select
                            End If
                        End If
                    Next
                End If
            Next
        End Sub

        ''' <summary>
        ''' For each source block found at a graph node, runs the three walk phases from that node
        ''' with the block's Handle as TM_ID: ColorConnectedBranches spreads through Lo-section
        ''' branches in colour 3, ProcessConnectedBranches steps from their ends into other sections
        ''' and records summary rows, and ColorBranchesFromNode spreads from those entry branches in
        ''' colour 2. Sources with no node within 0.02 are skipped.
        ''' </summary>
        Public Sub HighlightSourceConnections()
            ' Cleared once here; ProcessConnectedBranches records rows only while the list is
            ' still empty at its start, so rows come from the first source that produces any.
            CableSummaries.Clear()
            For Each kaynakBlok As BlockInsert In SourceBlocks

                Dim kaynakNode As PlanlamaNodes = PlanningNodeLookup.FindNodeNear(kaynakBlok.Origin, Tolerance * 2)

                If kaynakNode IsNot Nothing Then
                    currentFrontier.Clear()
                    Dim TBeslemeNoktasi As New galneza.BeslemeNoktasi
                    TBeslemeNoktasi.Node = kaynakNode
                    TBeslemeNoktasi.FiderID = Nothing
                    TBeslemeNoktasi.KabinID = kaynakBlok.Handle
                    ' The seed carries no feeder; the feeder handle is taken later from the first
                    ' branches of other sections.
                    currentFrontier.Add(TBeslemeNoktasi, CStr(kaynakNode.ID))

                    ColorConnectedBranches(kaynakBlok.Handle, AttributeKeys.Lo(), New AciColor(3S))
                    ProcessConnectedBranches(kaynakBlok.Handle, AttributeKeys.Lo(), New AciColor(1S))
                    ColorBranchesFromNode(kaynakBlok.Handle, AttributeKeys.Lo(), New AciColor(2S))

                End If
            Next

        End Sub
        ''' <summary>
        ''' Clears the selection, the selected flag of every entity on the layer whose name equals
        ''' the hR key, and the fill of every polyline there, then selects and fills in red the
        ''' polylines whose QP attribute equals anahtar. Each polyline is regenerated so its changed
        ''' fill shows, then the view is zoomed to extents and redrawn. The name test here is
        ''' case-sensitive, unlike the upper-cased tests elsewhere.
        ''' </summary>
        Public Sub HighlightPathsByKey(ByVal anahtar As String)

            ActiveDocumentHost.ActiveMainform1.Cursor = Cursors.WaitCursor
            SelectedLines.Clear()

            ActiveDocumentHost.ActiveDoc1.Document.Selection.Clear()
            For Each katman As Layers In ActiveDocumentHost.ActiveDoc1.Document.ActiveModelSpace.Layers
                If katman.Name = AttributeKeys.hR() Then
                    For Each entityPtr As IntPtr In katman.CollectionEntities
                        Dim entityHandle = GCHandle.FromIntPtr(entityPtr)
                        Dim entityObj = CType(entityHandle.Target, Entity)
                        entityObj.Selected = False
                        If entityObj.Type = EntityType.PolyLine Then
                            Dim hat As PolyLineObj = CType(entityObj, PolyLineObj)
                            hat._Filled = False

                            If (hat.Attributes IsNot Nothing AndAlso hat.Attributes.ContainsKey(AttributeKeys.QP())) AndAlso (hat.Attributes(AttributeKeys.QP()).DefaultValue = anahtar) Then
                                SelectedLines.Add(hat)

                                hat.Selected = True
                                hat._Filled = True
                                ' Alpha 0.85 leaves the filled line slightly transparent.
                                hat._alpha = 0.85
                                hat._Fillcolor = New AciColor(1.0F, 0, 0)
                                ActiveDocumentHost.ActiveDoc1.Document.Selection.Add(hat.Handle)
                            End If
                            hat.regen()
                        End If
                    Next
                End If
            Next

            For i As Integer = 1 To 100
                Dim rastgeleRenk As New AciColor(Math.Abs(Rnd() * 255) / 255, Math.Abs(Rnd() * 255) / 255, Math.Abs(Rnd() * 255) / 255)

            Next
            ActiveDocumentHost.ActiveMainform1.Cursor = Cursors.Default
            ActiveDocumentHost.ActiveDoc1.ZoomExtents(False)
            ActiveDocumentHost.ActiveDoc1.Refresh()
            ActiveDocumentHost.ActiveDoc1.Redraw()

        End Sub
        ''' <summary>
        ''' Draws a red circle around the pole block whose df attribute equals edsClass.secilenID,
        ''' using immediate-mode OpenGL, so it must be called while a GL context is current during
        ''' drawing. Exit For leaves only the entity loop, so a match in a later layer replaces an
        ''' earlier one.
        ''' </summary>
        Public Sub DrawSelectedCircle()

            Dim secilenBlok As BlockInsert = Nothing
            For Each katman As Layers In ActiveDocumentHost.ActiveDoc1.Document.ActiveModelSpace.Layers
                If katman.Name.ToUpper.Contains(AttributeKeys.an()) Then
                    For Each entityPtr As IntPtr In katman.CollectionEntities
                        Dim entityHandle = GCHandle.FromIntPtr(entityPtr)
                        Dim entityObj = CType(entityHandle.Target, Entity)
                        If entityObj.Type = EntityType.Insert AndAlso entityObj.TypeAlt = EntityType.planlama_direk Then
                            Dim blok As BlockInsert = CType(entityObj, BlockInsert)
                            If blok.Attributes.ContainsKey(AttributeKeys.df()) AndAlso ((blok.Attributes(AttributeKeys.df()).DefaultValue = edsClass.secilenID)) Then
                                secilenBlok = blok
                                Exit For
                            End If
                        End If
                    Next
                End If

            Next

            If secilenBlok IsNot Nothing Then

                Gl.glColor3f(1.0F, 0, 0)
                Gl.glLineWidth(3.0F)


                Dim centerPoint As Vector = secilenBlok.Origin
                ' Dividing by the viewport scale keeps the on-screen size steady: at scale 2 the
                ' radius is 15 drawing units.
                Dim radius = 30 / ActiveDocumentHost.ActiveDoc1.Document.ActiveLayout.ActiveViewPort.ViewportScale
                Gl.glBegin(Gl.GL_LINE_STRIP)
                Dim angle As Double
                ' Steps of 0.1 radians give 63 vertices, from 0 to 6.2.
                For angle = 0 To 2 * PI Step 0.1
                    Dim x = centerPoint.X + radius * Cos(angle)
                    Dim y = centerPoint.Y + radius * Sin(angle)
                    Gl.glVertex2f(x, y)
                Next
                Gl.glEnd()

            End If

        End Sub

        ''' <summary>
        ''' Fills the feeder panel controls. It first gathers pole inserts whose By value matches
        ''' the bJ key and writes one text line per block from its de, df and dg attributes. It then
        ''' builds the tree from CableSummaries under a root labelled with the db key, one child per
        ''' source and one grandchild per summary row, and lets AddBranchNodes attach the switches
        ''' feeding each row. Switches that AddBranchNodes placed nowhere are listed in ListBox1.
        ''' HighlightSourceConnections or RunAnalysis must run first, since the tree comes only from
        ''' CableSummaries.
        ''' </summary>
        Public Sub PopulateFeederTree(ByVal TreeView1 As TreeView, ByVal ListBox1 As ListBox, ByVal TextBox1 As TextBox)

            feederSwitchBlocks = New List(Of BlockInsert)
            listedSwitchBlocks = New List(Of BlockInsert)
            TreeView1.Nodes.Clear()

            feederSwitchBlocks.Clear()
            For Each katman As Layers In ActiveDocumentHost.ActiveDoc1.Document.ActiveModelSpace.Layers
                If katman.Name.ToUpper.Contains(AttributeKeys.an()) Then
                    For Each entityPtr As IntPtr In katman.CollectionEntities
                        Dim entityHandle = GCHandle.FromIntPtr(entityPtr)
                        Dim entityObj = CType(entityHandle.Target, Entity)
                        If entityObj.Type = EntityType.Insert AndAlso entityObj.TypeAlt = EntityType.planlama_direk Then
                            Dim ayiriciBlok As BlockInsert = CType(entityObj, BlockInsert)
                            If ayiriciBlok.Attributes.ContainsKey(AttributeKeys.By()) AndAlso (ayiriciBlok.Attributes(AttributeKeys.By()).DefaultValue = AttributeKeys.bJ()) Then
                                feederSwitchBlocks.Add(ayiriciBlok)
                            End If
                        End If
                    Next
                End If
            Next
            Dim beslenecekAyirici As String = AttributeKeys.ai()
            For Each ayirici As BlockInsert In feederSwitchBlocks
                beslenecekAyirici &= ayirici.Attributes(AttributeKeys.de()).DefaultValue & AttributeKeys.dF() & ayirici.Attributes(AttributeKeys.df()).DefaultValue & AttributeKeys.dG() & ayirici.Attributes(AttributeKeys.dg()).DefaultValue & Environment.NewLine
            Next
            TextBox1.Text = beslenecekAyirici


            Dim kokNode As TreeNode = New TreeNode(AttributeKeys.db())
            TreeView1.Nodes.Add(kokNode)

            Dim oncekiKabin As String = AttributeKeys.ai()
            Dim kabinIndex As Integer = -1
            ' A new source node starts whenever the first field differs from the previous row's,
            ' so rows must arrive grouped: rows for A, A, B, A give three child nodes, with A
            ' appearing twice.
            For Each satir As String In CableSummaries
                ' Each row must have at least three '|'-separated fields, or the indexing throws.
                Dim kabin = satir.Split("|"c)(0)
                Dim hatAdi = satir.Split("|"c)(1)
                Dim hatDegeri = satir.Split("|"c)(2)
                If Not oncekiKabin = kabin Then
                    kabinIndex += 1
                    TreeView1.Nodes(0).Nodes.Add(New TreeNode(kabin))
                    Dim node As New TreeNode(hatAdi + AttributeKeys.Qq() + hatDegeri + AttributeKeys.Cs())
                    node.Tag = AttributeKeys.dd()
                    TreeView1.Nodes(0).Nodes(kabinIndex).Nodes.Add(node)
                    AddBranchNodes(hatAdi, node)

                Else
                    Dim node As New TreeNode(hatAdi + AttributeKeys.Qq() + hatDegeri + AttributeKeys.Cs())
                    node.Tag = AttributeKeys.dd()
                    TreeView1.Nodes(0).Nodes(kabinIndex).Nodes.Add(node)
                    AddBranchNodes(hatAdi, node)
                End If
                oncekiKabin = kabin
            Next

            ListBox1.Items.Clear()
            For Each ayirici As BlockInsert In feederSwitchBlocks
                Dim listelendi As Boolean = False

                ' Blocks are compared by ID to find those already placed in the tree.
                For Each listelenen As BlockInsert In listedSwitchBlocks
                    If ayirici.ID = listelenen.ID Then
                        listelendi = True
                        Exit For
                    End If

                Next

                If listelendi = False Then
                    Dim satirMetni = ayirici.Attributes(AttributeKeys.de()).DefaultValue & AttributeKeys.bC() & ayirici.Attributes(AttributeKeys.df()).DefaultValue
                    ListBox1.Items.Add(satirMetni)
                End If
            Next
            listedSwitchBlocks = Nothing
            feederSwitchBlocks = Nothing

        End Sub


        ''' <summary>
        ''' Adds under TreeNode101 one child per feeder switch whose node touches a branch of the
        ''' feeder named ayrckName. The feeder is the first FIDER_ID whose polyline has that df
        ''' value; the names passed in come from the second field of CableSummaries, which is such a
        ''' df value. When no branch carries that feeder a message is shown and nothing is added,
        ''' and a switch with no node within Tolerance on both axes also raises a message. Each
        ''' placed switch goes to listedSwitchBlocks so PopulateFeederTree leaves it out of the list
        ''' box.
        ''' </summary>
        Public Sub AddBranchNodes(
                    ByVal ayrckName As String,
                    ByVal TreeNode101 As TreeNode)
            Dim ayiriciNode As PlanlamaNodes

            Dim FiderID1 As New IntPtr()                  'BURADA FİDER ID ÇEKİLİYOR
            For Each ogHat As PlanlamaOgHat In Branches
                ' Comparing an IntPtr with Nothing compares it with zero, so branches with no
                ' feeder are passed over.
                If Not ogHat.FIDER_ID = Nothing Then
                    Dim fiderHandle = GCHandle.FromIntPtr(ogHat.FIDER_ID)
                    If CType(fiderHandle.Target, PolyLineObj).Attributes(AttributeKeys.df()).DefaultValue = ayrckName Then
                        FiderID1 = ogHat.FIDER_ID
                        Exit For
                    End If
                End If

            Next
            If FiderID1 = Nothing Then
                MsgBox(AttributeKeys.QR())
                Exit Sub

            End If
            For Each ayiriciBlok As BlockInsert In feederSwitchBlocks
                ayiriciNode = Nothing
                For Each kesisimNoktasi As PlanlamaNodes In Nodes
                    ' This is a linear scan with a square window of Tolerance per axis, not the
                    ' grid lookup used elsewhere.
                    If Math.Abs(ayiriciBlok.Origin.X - kesisimNoktasi.ScreenCoord.X) < Tolerance AndAlso Math.Abs(ayiriciBlok.Origin.Y - kesisimNoktasi.ScreenCoord.Y) < Tolerance Then
                        ayiriciNode = kesisimNoktasi
                        Exit For
                    End If
                Next
                If ayiriciNode IsNot Nothing Then
                    For Each ogHat As PlanlamaOgHat In Branches

                        ' Only the first branch at the switch node that belongs to the feeder is
                        ' used, so each switch appears at most once per row.
                        If ogHat.BagliNode1.ID = ayiriciNode.ID Or ogHat.BagliNode2.ID = ayiriciNode.ID Then
                            If ogHat.FIDER_ID = FiderID1 Then

                                Dim fiderHandle = GCHandle.FromIntPtr(ogHat.FIDER_ID)
                                Dim fiderHat As PolyLineObj = CType(fiderHandle.Target, PolyLineObj)

                                Dim dalNode As New TreeNode(CStr(ayiriciBlok.Attributes(AttributeKeys.de()).DefaultValue & AttributeKeys.dF() & ayiriciBlok.Attributes(AttributeKeys.df()).DefaultValue & AttributeKeys.Qr() & fiderHat.Attributes(AttributeKeys.df()).DefaultValue & AttributeKeys.dG() & ayiriciBlok.Attributes(AttributeKeys.dg()).DefaultValue))
                                dalNode.Tag = AttributeKeys.dE()
                                TreeNode101.Nodes.Add(dalNode)

                                listedSwitchBlocks.Add(ayiriciBlok)

                                Exit For
                            End If
                        End If

                    Next
                Else
                    MsgBox(ayiriciBlok.Attributes(AttributeKeys.de()).DefaultValue & AttributeKeys.QS())
                End If
            Next
        End Sub

        ''' <summary>
        ''' Returns the first unvisited branch whose BagliNode2 is node and marks it visited. The
        ''' walks reorient branches so BagliNode1 is the end they came from, so repeated calls that
        ''' move to BagliNode1 climb back toward the source. The mark means each branch is returned
        ''' once until the flags are reset, which ends the callers' loops.
        ''' </summary>
        Public Function FindNextBranch(ByVal node As PlanlamaNodes) As PlanlamaOgHat
            For Each hatTopology As PlanlamaOgHat In Branches
                If Not hatTopology.islemgordu Then
                    If hatTopology.BagliNode2.ID = node.ID Then
                        hatTopology.islemgordu = True
                        Return hatTopology
                    End If
                End If

            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Runs one more wave outward from source ID. It takes the energized, unvisited branches of
        ''' this source whose section is not Lo, marks them visited, and keeps those with an
        ''' unenergized Lo branch at either end. Both ends of each kept branch become seeds carrying
        ''' its feeder and source, and from each seed the three walk phases run again, Lo branches
        ''' in colour 4 and the rest in aColor. It returns False when no seed is found, which ends
        ''' the loop in RunAnalysis.
        ''' </summary>
        Public Function ColorDownstreamPaths(ByVal ID As IntPtr, ByVal aColor As AciColor) As Boolean
            Dim newcollection = New Collection()
            Dim collection = New List(Of PlanlamaOgHat)
            For Each ogHat As PlanlamaOgHat In Branches

                ' Marking the branch now keeps it out of the next call, so each call works only on
                ' branches energized since the last one.
                If (ogHat.TM_ID = ID AndAlso ogHat.Enerjili = True AndAlso ogHat.islemgordu = False AndAlso Not ogHat.Kesit = AttributeKeys.Lo()) Then
                    collection.Add(ogHat)
                    ogHat.islemgordu = True

                End If
            Next

            For Each satir As PlanlamaOgHat In collection
                Dim bagliogahatvarmi As Boolean = False
                Dim enterrupter1 As Vector = satir.BagliNode1.ScreenCoord
                Dim satirlar101 = Branches
                If Not satirlar101 Is Nothing Then
                    ' An unenergized Lo branch at either end shows a place the Lo walk has not
                    ' reached yet, which is where a new wave can start.
                    For Each satiro In satirlar101
                        If satiro.Kesit = AttributeKeys.Lo() AndAlso Not satiro.Enerjili Then
                            If satiro.BagliNode2.ID = satir.BagliNode1.ID Or satiro.BagliNode1.ID = satir.BagliNode1.ID Then
                                bagliogahatvarmi = True
                            End If
                            If satiro.BagliNode2.ID = satir.BagliNode2.ID Or satiro.BagliNode1.ID = satir.BagliNode2.ID Then
                                bagliogahatvarmi = True
                            End If
                        End If
                    Next
                End If

                If (bagliogahatvarmi = False) Then
                    Dim enterrupter2 As Vector = satir.BagliNode2.ScreenCoord

                    Dim satirlar = Branches
                    If Not satirlar Is Nothing Then
                        For Each satiro In satirlar
                            If satiro.Kesit = AttributeKeys.Lo() AndAlso Not satiro.Enerjili Then
                                If satiro.BagliNode2.ID = satir.BagliNode1.ID Or satiro.BagliNode1.ID = satir.BagliNode1.ID Then
                                    bagliogahatvarmi = True
                                End If
                                If satiro.BagliNode2.ID = satir.BagliNode2.ID Or satiro.BagliNode1.ID = satir.BagliNode2.ID Then
                                    bagliogahatvarmi = True
                                End If
                            End If
                        Next
                    End If
                End If
                ' The Contains checks prevent a duplicate key, which Collection.Add rejects with
                ' an exception, and keep the walk from turning back into the previous level.
                If bagliogahatvarmi = True Then
                    If (Not newcollection.Contains(CStr(satir.BagliNode2.ID))) And (Not previousFrontier.Contains(CStr(satir.BagliNode2.ID))) Then
                        Dim BeslmeNode As New galneza.BeslemeNoktasi
                        BeslmeNode.FiderID = satir.FIDER_ID
                        BeslmeNode.KabinID = satir.TM_ID
                        BeslmeNode.Node = satir.BagliNode2
                        newcollection.Add(BeslmeNode, CStr(satir.BagliNode2.ID))
                    End If
                    If (Not newcollection.Contains(CStr(satir.BagliNode1.ID))) And (Not previousFrontier.Contains(CStr(satir.BagliNode1.ID))) Then
                        Dim BeslmeNode As New galneza.BeslemeNoktasi
                        BeslmeNode.FiderID = satir.FIDER_ID
                        BeslmeNode.Node = satir.BagliNode1
                        BeslmeNode.KabinID = satir.TM_ID
                        newcollection.Add(BeslmeNode, CStr(satir.BagliNode1.ID))
                    End If
                End If
            Next
            collection = Nothing        'belleği kurtarmak için..
            If newcollection.Count = 0 Then Return False

            For Each databesle As Object In newcollection
                Dim T1BeslemeNoktasi As galneza.BeslemeNoktasi

                T1BeslemeNoktasi = CType(databesle, galneza.BeslemeNoktasi)

                ' Each seed restarts the walk on its own, so currentFrontier is reset to that
                ' single point.
                currentFrontier.Clear()


                currentFrontier.Add(T1BeslemeNoktasi, CStr(T1BeslemeNoktasi.Node.ID))

                ColorConnectedBranches(ID, AttributeKeys.Lo(), New AciColor(4S))
                ProcessConnectedBranches(ID, AttributeKeys.Lo(), aColor)

                ColorBranchesFromNode(ID, AttributeKeys.Lo(), aColor)
            Next
            newcollection = Nothing
            Return True
        End Function

        ''' <summary>
        ''' Spreads one breadth-first level at a time through unenergized branches whose Kesit
        ''' equals ayrckname and that touch a node of currentFrontier, then calls itself with the
        ''' new level until none is found. Every reached branch is energized, stamped with source ID
        ''' and the frontier point's feeder, and recoloured. The recursion depth grows by one per
        ''' level of the network.
        ''' </summary>
        Public Sub ColorConnectedBranches(ByVal ID As IntPtr, ByVal ayrckname As String, ByVal aColor As AciColor)                         'Kesici ayırıcı ID kısmını alsın
            Dim newcollection = New Collection()

            For Each databesle As Object In currentFrontier
                Dim T1BeslemeNoktasi As galneza.BeslemeNoktasi
                T1BeslemeNoktasi = CType(databesle, galneza.BeslemeNoktasi)
                Dim scpoint As Vector = T1BeslemeNoktasi.Node.ScreenCoord
                If Not Branches Is Nothing Then
                    For Each ogHat As PlanlamaOgHat In Branches
                        If Not ogHat.Enerjili AndAlso ogHat.Kesit = ayrckname AndAlso (ogHat.BagliNode1.ID = T1BeslemeNoktasi.Node.ID Or ogHat.BagliNode2.ID = T1BeslemeNoktasi.Node.ID) Then
                            ' The branch is turned so BagliNode1 is the node the walk came from;
                            ' FindNextBranch relies on this orientation to climb back toward the
                            ' source.
                            If ogHat.BagliNode2.ID = T1BeslemeNoktasi.Node.ID Then
                                Dim jt As PlanlamaNodes = ogHat.BagliNode1
                                ogHat.BagliNode1 = T1BeslemeNoktasi.Node
                                ogHat.BagliNode2 = jt
                            End If
                            If ogHat.BagliNode1.ID = T1BeslemeNoktasi.Node.ID Then      'b1 noktasına bağlı ogahat bulundu
                                If (Not newcollection.Contains(CStr(ogHat.BagliNode2.ID))) And (Not previousFrontier.Contains(CStr(ogHat.BagliNode2.ID))) Then
                                    Dim ayiricivarmi As Boolean
                                    ayiricivarmi = False

                                    ' A far node with a switch or breaker at 0 is not queued, so
                                    ' the walk stops there, but the branch leading to it is still
                                    ' energized and coloured. For example, a branch from node 1 to
                                    ' node 5 is coloured either way, and node 5 joins the next
                                    ' level only if neither of its positions is 0.
                                    If (ogHat.BagliNode2.AyiriciPos = 0) Or (ogHat.BagliNode2.KesiciPos = 0) Then
                                        ayiricivarmi = True
                                    End If

                                    If Not ayiricivarmi Then
                                        Dim T1BeslemeNoktasi2 As New galneza.BeslemeNoktasi
                                        T1BeslemeNoktasi2.FiderID = T1BeslemeNoktasi.FiderID

                                        T1BeslemeNoktasi2.Node = ogHat.BagliNode2
                                        newcollection.Add(T1BeslemeNoktasi2, CStr(ogHat.BagliNode2.ID))
                                    End If
                                End If
                            ElseIf ogHat.BagliNode2.ID = T1BeslemeNoktasi.Node.ID Then      'b2 noktasına bağlı ogahat bulundu
                                If (Not newcollection.Contains(CStr(ogHat.BagliNode1.ID))) And (Not previousFrontier.Contains(CStr(ogHat.BagliNode1.ID))) Then
                                    Dim ayiricivarmi As Boolean
                                    ayiricivarmi = False
                                    If (ogHat.BagliNode1.AyiriciPos = 0) Or ogHat.BagliNode1.KesiciPos = 0 Then
                                        ayiricivarmi = True
                                    End If

                                    If Not ayiricivarmi Then
                                        Dim T1BeslemeNoktasi2 As New galneza.BeslemeNoktasi
                                        T1BeslemeNoktasi2.FiderID = T1BeslemeNoktasi.FiderID

                                        T1BeslemeNoktasi2.Node = ogHat.BagliNode1
                                        newcollection.Add(T1BeslemeNoktasi2, CStr(ogHat.BagliNode1.ID))
                                    End If
                                End If

                            End If
                            ' Stamping happens for every matched branch, including ones whose far
                            ' end was already queued or stopped.
                            ogHat.TM_ID = ID
                            ogHat.FIDER_ID = T1BeslemeNoktasi.FiderID 'fiderin enerjilenmesini saglayacak
                            ogHat.Enerjili = True   'Enerjili Kontrolü İçin
                            Dim hatHandle = GCHandle.FromIntPtr(ogHat.ID)
                            CType(hatHandle.Target, PolyLineObj)._Color = aColor
                        End If
                    Next
                End If

            Next

            ' The level just expanded becomes previousFrontier, so only one level back is checked;
            ' older nodes are kept out by the Enerjili test instead.
            If Not newcollection.Count = 0 Then
                previousFrontier = currentFrontier
                currentFrontier = newcollection
                newcollection = Nothing        'belleği kurtarmak için..
                ColorConnectedBranches(ID, ayrckname, aColor)
            End If

        End Sub

        ''' <summary>
        ''' Moves from the Lo-section branches just energized for source ID into branches of other
        ''' sections. It clears currentFrontier and propagatedBranches, then takes each unvisited
        ''' energized branch with Kesit equal to ayrckname and TM_ID equal to ID, marks it visited
        ''' and collects its ends as feed points unless a switch or breaker there is at 0. Every
        ''' unenergized branch of another section touching a feed point is reoriented, energized and
        ''' added to propagatedBranches; ColorBranchesFromNode continues from there.
        ''' </summary>
        Public Sub ProcessConnectedBranches(ByVal ID As IntPtr, ByVal ayrckname As String, ByVal aColor As AciColor)                         'Kesici ayırıcı ID kısmını alsın
            ' Collection indexes start at 1, so this reads the first point; the frontier must not
            ' be empty here.
            Dim T1BeslemeNoktasi As galneza.BeslemeNoktasi = CType(currentFrontier(1), galneza.BeslemeNoktasi)
            Dim scpoint As Vector = T1BeslemeNoktasi.Node.ScreenCoord
            currentFrontier.Clear()
            propagatedBranches.Clear()

            Dim BeslenenKabin As BlockInsert
            ' ID is a GCHandle pointer to the source BlockInsert, whose BR value starts each
            ' summary row.
            Dim kabinHandle = GCHandle.FromIntPtr(ID)
            BeslenenKabin = CType(kabinHandle.Target, BlockInsert)
            Dim gezildimi As Boolean = False

            ' Rows are written only if CableSummaries was empty on entry, so a later source adds
            ' none once an earlier one has written rows.
            If CableSummaries.Count = 0 Then gezildimi = True
            Dim BeslemeNoktalarıCollection As New Collection

            If Not Branches Is Nothing Then
                For Each ogHat As PlanlamaOgHat In Branches

                    If (Not ogHat.islemgordu) And ogHat.Enerjili And ogHat.Kesit = ayrckname And ogHat.TM_ID = ID Then
                        ogHat.islemgordu = True
                        If (Not BeslemeNoktalarıCollection.Contains(CStr(ogHat.BagliNode1.ID))) Then 'b1 noktasına bağlı ogahat bulundu
                            Dim ayiricivarmi As Boolean = False

                            If (ogHat.BagliNode1.AyiriciPos = 0) Or (ogHat.BagliNode1.KesiciPos = 0) Then
                                ayiricivarmi = True
                            End If

                            If ayiricivarmi = False Then
                                Dim T1BeslemeNoktasi2 As New galneza.BeslemeNoktasi
                                T1BeslemeNoktasi2.FiderID = ogHat.FIDER_ID
                                ' A branch with no feeder hands its own handle on as the feeder,
                                ' so everything beyond it is grouped under that line.
                                If ogHat.FIDER_ID = Nothing Then
                                    T1BeslemeNoktasi2.FiderID = ogHat.ID
                                End If
                                T1BeslemeNoktasi2.Node = ogHat.BagliNode1
                                BeslemeNoktalarıCollection.Add(T1BeslemeNoktasi2, CStr(ogHat.BagliNode1.ID))
                            End If
                        End If

                        If (Not BeslemeNoktalarıCollection.Contains(CStr(ogHat.BagliNode2.ID))) Then      'b2 noktasına bağlı ogahat bulundu
                            Dim ayiricivarmi As Boolean = False

                            If (ogHat.BagliNode2.AyiriciPos = 0) Or (ogHat.BagliNode2.KesiciPos = 0) Then
                                ayiricivarmi = True
                            End If

                            If ayiricivarmi = False Then
                                Dim T1BeslemeNoktasi2 As New galneza.BeslemeNoktasi
                                T1BeslemeNoktasi2.FiderID = ogHat.FIDER_ID

                                T1BeslemeNoktasi2.Node = ogHat.BagliNode2
                                BeslemeNoktalarıCollection.Add(T1BeslemeNoktasi2, CStr(ogHat.BagliNode2.ID))
                            End If

                        End If
                    End If

                Next

            End If

            Dim metreyazdir As String = CType(BeslenenKabin.Attributes(AttributeKeys.BR()).DefaultValue, String)

            For Each databesle As Object In BeslemeNoktalarıCollection
                Dim T1BeslemeNoktasi2 As galneza.BeslemeNoktasi = CType(databesle, galneza.BeslemeNoktasi)
                If Not Branches Is Nothing Then
                    For Each ogHat As PlanlamaOgHat In Branches
                        ' Branches touching a feed point are turned to start at it and energized,
                        ' but not recoloured in this method.
                        If Not ogHat.Enerjili And Not ogHat.Kesit = ayrckname AndAlso (ogHat.BagliNode1.ID = T1BeslemeNoktasi2.Node.ID Or ogHat.BagliNode2.ID = T1BeslemeNoktasi2.Node.ID) Then
                            If ogHat.BagliNode2.ID = T1BeslemeNoktasi2.Node.ID Then
                                Dim jt As PlanlamaNodes = ogHat.BagliNode1
                                ogHat.BagliNode1 = T1BeslemeNoktasi2.Node
                                ogHat.BagliNode2 = jt
                            End If
                            ogHat.TM_ID = ID
                            ogHat.FIDER_ID = T1BeslemeNoktasi2.FiderID 'fiderin enerjilenmesini saglayacak
                            ' Same fallback: a branch still without a feeder becomes its own
                            ' feeder.
                            If ogHat.FIDER_ID = Nothing Then
                                ogHat.FIDER_ID = ogHat.ID
                            End If
                            ogHat.Enerjili = True

                            propagatedBranches.Add(ogHat)


                            Dim hatHandle = GCHandle.FromIntPtr(ogHat.ID)

                            Dim hatAttr As AttributeStructureShort = CType(hatHandle.Target, PolyLineObj).Attributes(AttributeKeys.df())
                            If gezildimi Then
                                ' For example, BR value 7 and line df value 12 give the fields 7,
                                ' 12 and 12 joined by the bC key.
                                CableSummaries.Add(CStr(metreyazdir & AttributeKeys.bC() & hatAttr.DefaultValue & AttributeKeys.bC() & hatAttr.DefaultValue))
                            End If
                        End If
                    Next
                End If
            Next

        End Sub

        ''' <summary>
        ''' Entry branches filled by ProcessConnectedBranches and read by ColorBranchesFromNode for
        ''' the same source.
        ''' </summary>
        Private propagatedBranches As New List(Of PlanlamaOgHat)
        ''' <summary>
        ''' Starts one ColorPropagatedBranches walk per entry branch, seeded with the branch's
        ''' BagliNode2, which after reorientation is its far end, and with the branch's feeder or,
        ''' lacking one, its own handle. Both frontiers are cleared for each entry, so earlier walks
        ''' are held back only by their branches already being Enerjili.
        ''' </summary>
        Public Sub ColorBranchesFromNode(ByVal ID As IntPtr, ByVal ayrckname As String, ByVal aColor As AciColor)

            Dim belge1 As New List(Of Long)
            For Each ayrmaogahat As PlanlamaOgHat In propagatedBranches
                currentFrontier.Clear()
                previousFrontier.Clear()
                Dim BeslmeNode As New galneza.BeslemeNoktasi
                BeslmeNode.FiderID = ayrmaogahat.FIDER_ID
                If ayrmaogahat.FIDER_ID = Nothing Then
                    BeslmeNode.FiderID = ayrmaogahat.ID
                End If
                BeslmeNode.Node = ayrmaogahat.BagliNode2
                currentFrontier.Add(BeslmeNode, CStr(ayrmaogahat.BagliNode2.ID))

                Dim hatHandle = GCHandle.FromIntPtr(ayrmaogahat.ID)
                Dim hatObj As PolyLineObj = CType(hatHandle.Target, PolyLineObj)

                ColorPropagatedBranches(ID, AttributeKeys.Lo(), aColor)
            Next
        End Sub

        ''' <summary>
        ''' Same level-by-level recursion as ColorConnectedBranches, but it follows branches whose
        ''' Kesit differs from ayrckname; ColorBranchesFromNode passes the Lo key, so Lo branches
        ''' bound the walk. Each frontier point's feeder is copied to the next level, so a whole
        ''' subtree inherits the feeder of its entry branch.
        ''' </summary>
        Public Sub ColorPropagatedBranches(ByVal ID As IntPtr, ByVal ayrckname As String, ByVal aColor As AciColor)
            Dim newcollection = New Collection()
            For Each databesle As Object In currentFrontier
                Dim T1BeslemeNoktasi As galneza.BeslemeNoktasi
                T1BeslemeNoktasi = CType(databesle, galneza.BeslemeNoktasi)
                Dim b1 As Long = T1BeslemeNoktasi.Node.ID
                Dim scpoint As Vector = T1BeslemeNoktasi.Node.ScreenCoord
                If Not Branches Is Nothing Then
                    For Each ogHat As PlanlamaOgHat In Branches
                        If Not ogHat.Enerjili AndAlso Not ogHat.Kesit = ayrckname AndAlso (ogHat.BagliNode1.ID = T1BeslemeNoktasi.Node.ID Or ogHat.BagliNode2.ID = T1BeslemeNoktasi.Node.ID) Then
                            If ogHat.BagliNode2.ID = T1BeslemeNoktasi.Node.ID Then
                                Dim p As PlanlamaNodes = ogHat.BagliNode1
                                ogHat.BagliNode1 = T1BeslemeNoktasi.Node
                                ogHat.BagliNode2 = p


                            End If
                            If ogHat.BagliNode1.ID = T1BeslemeNoktasi.Node.ID Then      'b1 noktasına bağlı ogahat bulundu
                                If (Not newcollection.Contains(CStr(ogHat.BagliNode2.ID))) And (Not previousFrontier.Contains(CStr(ogHat.BagliNode2.ID))) Then
                                    Dim ayiricivarmi As Boolean
                                    ayiricivarmi = False


                                    If (ogHat.BagliNode2.AyiriciPos = 0) Or (ogHat.BagliNode2.KesiciPos = 0) Then
                                        ayiricivarmi = True
                                    End If

                                    If Not ayiricivarmi Then
                                        Dim T1BeslemeNoktasi2 As New galneza.BeslemeNoktasi
                                        T1BeslemeNoktasi2.FiderID = T1BeslemeNoktasi.FiderID

                                        T1BeslemeNoktasi2.Node = ogHat.BagliNode2
                                        newcollection.Add(T1BeslemeNoktasi2, CStr(ogHat.BagliNode2.ID))
                                    End If
                                End If
                            ElseIf ogHat.BagliNode2.ID = T1BeslemeNoktasi.Node.ID Then      'b2 noktasına bağlı ogahat bulundu
                                If (Not newcollection.Contains(CStr(ogHat.BagliNode1.ID))) And (Not previousFrontier.Contains(CStr(ogHat.BagliNode1.ID))) Then
                                    Dim ayiricivarmi As Boolean
                                    ayiricivarmi = False
                                    If (ogHat.BagliNode1.AyiriciPos = 0) Or ogHat.BagliNode1.KesiciPos = 0 Then
                                        ayiricivarmi = True
                                    End If

                                    If Not ayiricivarmi Then
                                        Dim T1BeslemeNoktasi2 As New galneza.BeslemeNoktasi
                                        T1BeslemeNoktasi2.FiderID = T1BeslemeNoktasi.FiderID

                                        T1BeslemeNoktasi2.Node = ogHat.BagliNode1
                                        newcollection.Add(T1BeslemeNoktasi2, CStr(ogHat.BagliNode1.ID))
                                    End If
                                End If

                            End If

                            ogHat.TM_ID = ID
                            ogHat.FIDER_ID = T1BeslemeNoktasi.FiderID
                            ogHat.Enerjili = True
                            Dim hatHandle = GCHandle.FromIntPtr(ogHat.ID)
                            CType(hatHandle.Target, PolyLineObj)._Color = aColor
                        End If
                    Next
                End If
            Next
            ' Recursion continues while a new level was found; previousFrontier holds only the
            ' level just expanded.
            If Not newcollection.Count = 0 Then
                previousFrontier = currentFrontier
                currentFrontier = newcollection
                newcollection = Nothing
                ColorPropagatedBranches(ID, ayrckname, aColor)


            End If
        End Sub

        ''' <summary>
        ''' Returns the first insert on a layer whose upper-cased name contains the an key with a df
        ''' attribute equal to entityID, or Nothing when no model space is active or nothing
        ''' matches. Unlike the other scans it accepts an insert of any TypeAlt.
        ''' </summary>
        Public Function FindBlockById(ByVal entityID As Integer) As BlockInsert
            If ActiveDocumentHost.ActiveDoc1.Document.ActiveModelSpace Is Nothing Then Return Nothing
            For Each katman As Layers In ActiveDocumentHost.ActiveDoc1.Document.ActiveModelSpace.Layers
                If katman.Name.ToUpper.Contains(AttributeKeys.an()) Then
                    For Each entityPtr As IntPtr In katman.CollectionEntities
                        Dim entityHandle = GCHandle.FromIntPtr(entityPtr)
                        Dim entityObj = CType(entityHandle.Target, Entity)
                        If (entityObj.Type = EntityType.Insert) Then
                            Dim ayirici As BlockInsert = CType(entityObj, BlockInsert)
                            If ((ayirici.Attributes.ContainsKey(AttributeKeys.df()) AndAlso (entityID = ayirici.Attributes(AttributeKeys.df()).DefaultValue))) Then
                                Return ayirici
                            End If
                        End If
                    Next
                End If

            Next
            Return Nothing

        End Function

        ''' <summary>
        ''' Draws, with immediate-mode OpenGL, the branch at the block selected by
        ''' edsClass.secilenID and then the chain of branches reached by repeated FindNextBranch
        ''' calls, which climbs toward the source along the orientation the walks left. Visited
        ''' flags on all nodes and branches are reset first so the climb can reuse every branch. It
        ''' must run while a GL context is current, and it draws nothing if the block or its node is
        ''' not found.
        ''' </summary>
        Public Sub HighlightSelectedPath()

            For Each node As PlanlamaNodes In Nodes
                node.islemgordu = False
            Next

            For Each ogHat As PlanlamaOgHat In Branches
                ogHat.islemgordu = False
            Next
            Dim trafoname As String = edsClass.SecilenTrafoAdi

            Dim secilenAyirici As BlockInsert = Nothing
            If Not ActiveDocumentHost.ActiveDoc1.Document.ActiveModelSpace Is Nothing Then
                For Each katman As Layers In ActiveDocumentHost.ActiveDoc1.Document.ActiveModelSpace.Layers
                    ' Blocks are searched on layers whose lower-cased name contains the Qs key; a
                    ' match in a later layer replaces an earlier one because Exit For leaves only
                    ' the entity loop.
                    If katman.Name.ToLower.Contains(AttributeKeys.Qs()) Then
                        For Each entityPtr As IntPtr In katman.CollectionEntities
                            Dim entityHandle = GCHandle.FromIntPtr(entityPtr)
                            Dim entityObj = CType(entityHandle.Target, Entity)
                            If entityObj.Type = EntityType.Insert Then
                                Dim ayirici As BlockInsert = CType(entityObj, BlockInsert)
                                If ((ayirici.Attributes.ContainsKey(AttributeKeys.df()) AndAlso (ayirici.Attributes(AttributeKeys.df()).DefaultValue = edsClass.secilenID))) Then
                                    secilenAyirici = ayirici
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                Next
                If Not secilenAyirici Is Nothing Then
                    Dim plakanodeindoc As PlanlamaNodes = Nothing
                    ' The block's node is the one within 0.02 of its origin.
                    Dim knode As PlanlamaNodes = PlanningNodeLookup.FindNodeNear(secilenAyirici.Origin, Tolerance * 2)
                    If Not knode Is Nothing Then
                        plakanodeindoc = knode
                    End If
                    If Not plakanodeindoc Is Nothing Then
                        Dim hatpoly As PlanlamaOgHat = Nothing

                        ' The first branch touching the node is taken, energized or not, so with
                        ' several branches the drawn start depends on list order.
                        For Each hatte As PlanlamaOgHat In Branches
                            If hatte.BagliNode1.ID = plakanodeindoc.ID Or hatte.BagliNode2.ID = plakanodeindoc.ID Then
                                hatpoly = hatte
                                Exit For
                            End If
                        Next
                        Gl.glEnable(Gl.GL_BLEND)
                        Gl.glLineWidth(8.0F)

                        ' The alpha of 0.7 takes effect through the blending enabled just above.
                        Gl.glColor4f(1, 0.0F, 1, 0.7F)
                        If Not hatpoly Is Nothing AndAlso Not hatpoly.BagliNode1 Is Nothing Then
                            hatpoly.islemgordu = True
                            ' secime kadar hatları islemgordusunu true yap
                            Dim hatHandle = GCHandle.FromIntPtr(hatpoly.ID)
                            Dim Pl As PolyLineObj = CType(hatHandle.Target, PolyLineObj)
                            If Not Pl Is Nothing Then
                                Gl.glBegin(Gl.GL_LINE_STRIP)
                                Dim sonIndeks As Integer = Pl.Points.Count - 1
                                For i As Integer = 0 To sonIndeks
                                    Gl.glVertex2f(CSng(Pl.Points(i).Location.X), CSng(Pl.Points(i).Location.Y))
                                Next
                                Gl.glEnd()
                            End If
                            Dim mynode As PlanlamaNodes = Nothing
                            mynode = hatpoly.BagliNode1
                            Dim mypoly As PlanlamaOgHat
                            ' Ends when no unvisited branch has mynode as its BagliNode2; since
                            ' each returned branch is marked, the loop runs at most once per
                            ' branch.
                            While True
                                mynode.islemgordu = True
                                mypoly = FindNextBranch(mynode)
                                If mypoly Is Nothing Then Exit While
                                If mypoly.BagliNode1 Is Nothing Then Exit While
                                Dim yolHandle = GCHandle.FromIntPtr(mypoly.ID)
                                Dim yolHat As PolyLineObj = CType(yolHandle.Target, PolyLineObj)
                                If Not yolHat Is Nothing Then
                                    Gl.glBegin(Gl.GL_LINE_STRIP)
                                    Dim sonIndeks As Integer = yolHat.Points.Count - 1
                                    For i As Integer = 0 To sonIndeks
                                        Gl.glVertex2f(CSng(yolHat.Points(i).Location.X), CSng(yolHat.Points(i).Location.Y))
                                    Next
                                    Gl.glEnd()
                                End If
                                mypoly.islemgordu = True

                                mynode = mypoly.BagliNode1
                            End While
                        End If
                    End If
                End If

            End If

        End Sub
        ''' <summary>
        ''' Collects the node chain from entity's node back toward the source, using the first
        ''' energized branch at that node and repeated FindNextBranch calls, then records bus marks
        ''' and the path in edsClass for RunPowerFlowAnalysis. The block's df value becomes
        ''' edsClass.secilenID. Marking and path storing happen only for blocks whose By value
        ''' matches the bJ key.
        ''' </summary>
        Public Sub BuildTransformerPath(ByVal entity As BlockInsert)

            For Each node As PlanlamaNodes In Nodes
                node.islemgordu = False
            Next

            For Each ogHat As PlanlamaOgHat In Branches
                ogHat.islemgordu = False
            Next

            Dim bekleyelennodelar As New List(Of PlanlamaNodes)
            Dim secilenAyirici As BlockInsert = entity
            If Not secilenAyirici Is Nothing Then
                Dim plakanodeindoc As PlanlamaNodes = Nothing
                Dim knode As PlanlamaNodes = PlanningNodeLookup.FindNodeNear(secilenAyirici.Origin, Tolerance * 2)
                If Not knode Is Nothing Then
                    plakanodeindoc = knode
                End If
                If Not plakanodeindoc Is Nothing Then
                    ' The block's own node comes first, so index 0 is the start and the last entry
                    ' is the node where the climb stopped.
                    bekleyelennodelar.Add(plakanodeindoc)
                    Dim hatpoly As PlanlamaOgHat = Nothing

                    ' Only energized branches are considered here, unlike HighlightSelectedPath,
                    ' so the climb starts on a line the walks reached.
                    For Each hatte As PlanlamaOgHat In Branches
                        If hatte.Enerjili AndAlso (hatte.BagliNode1.ID = plakanodeindoc.ID Or hatte.BagliNode2.ID = plakanodeindoc.ID) Then
                            hatpoly = hatte
                            Exit For
                        End If
                    Next


                    If Not hatpoly Is Nothing Then
                        If Not hatpoly.BagliNode1 Is Nothing Then
                            hatpoly.islemgordu = True
                            Dim mynode As PlanlamaNodes = Nothing
                            mynode = hatpoly.BagliNode1
                            Dim mypoly As PlanlamaOgHat
                            While True
                                bekleyelennodelar.Add(mynode)
                                mynode.islemgordu = True
                                mypoly = FindNextBranch(mynode)
                                If mypoly Is Nothing Then Exit While
                                If mypoly.BagliNode1 Is Nothing Then Exit While
                                mypoly.islemgordu = True
                                mynode = mypoly.BagliNode1
                            End While
                        End If
                    End If
                End If
            End If
            ' Nothing is recorded when the block has no node or no df attribute.
            If bekleyelennodelar.Count > 0 AndAlso entity.Attributes.ContainsKey(AttributeKeys.df()) Then
                Dim plakascpoint As Vector = bekleyelennodelar(0).ScreenCoord

                edsClass.secilenID = CType(entity.Attributes(AttributeKeys.df()).DefaultValue, String)

                If entity.Attributes(AttributeKeys.By()).DefaultValue = AttributeKeys.bJ() Then
                    Dim blockid As Object = entity.Attributes(AttributeKeys.df()).DefaultValue

                    Dim linegrafik As PlanlamaOgHat = Nothing

                    ' Each consecutive pair of nodes is joined by looking up a branch with those
                    ' two ends in either order.
                    For i As Integer = 1 To bekleyelennodelar.Count - 1
                        Dim onceki As PlanlamaNodes = bekleyelennodelar(i - 1)
                        Dim sonraki As PlanlamaNodes = bekleyelennodelar(i)
                        Dim realline As PlanlamaOgHat = Nothing
                        For Each hatte As PlanlamaOgHat In Branches
                            If (hatte.BagliNode1.ID = onceki.ID Or hatte.BagliNode1.ID = sonraki.ID) AndAlso (hatte.BagliNode2.ID = onceki.ID Or hatte.BagliNode2.ID = sonraki.ID) Then
                                realline = hatte
                                Exit For
                            End If
                        Next

                        If Not linegrafik Is Nothing Then

                            ' The earlier node of the pair is marked as a bus where the section
                            ' changes between two consecutive non-Lo lines. For nodes a, b and c
                            ' with line a-b of section X and b-c of section Y, the pair b, c marks
                            ' b.
                            If ((Not realline.BagliNode1 Is Nothing) And (Not linegrafik.BagliNode1 Is Nothing)) AndAlso ((Not realline.Kesit = AttributeKeys.Lo()) And (Not realline.Kesit = linegrafik.Kesit)) AndAlso Not edsClass.Baraisaretleri.Contains(onceki) Then
                                edsClass.Baraisaretleri.Add(onceki)
                            End If

                        End If
                        ' A node reached by a non-Lo line whose BagliHatSayisi is above 2 is
                        ' marked too.
                        If (Not realline.Kesit = AttributeKeys.Lo()) And sonraki.BagliHatSayisi > 2 Then
                            If Not edsClass.Baraisaretleri.Contains(sonraki) Then
                                edsClass.Baraisaretleri.Add(sonraki)
                            End If
                        End If

                        linegrafik = realline
                    Next

                    ' The path is stored only when the climb ended at
                    ' edsClass.HesaplanacakFiderBasiNode; the end node is then marked and the list
                    ' of node IDs kept under the block's df text, with an existing entry for that
                    ' text left as it is.
                    If bekleyelennodelar(bekleyelennodelar.Count - 1).ID = edsClass.HesaplanacakFiderBasiNode.ID Then
                        Dim lastnode As PlanlamaNodes = bekleyelennodelar(bekleyelennodelar.Count - 1)
                        If Not edsClass.Baraisaretleri.Contains(lastnode) Then
                            edsClass.Baraisaretleri.Add(lastnode)
                        End If

                        Dim trafoBeslemeIdListesi As New List(Of Integer)
                        For Each node As PlanlamaNodes In bekleyelennodelar
                            trafoBeslemeIdListesi.Add(CInt(node.ID))
                        Next

                        If Not edsClass.TrafoBeslemeYollari.ContainsKey(CType(blockid, String)) Then
                            edsClass.TrafoBeslemeYollari.Add(CStr(blockid), trafoBeslemeIdListesi)
                        End If
                        trafoBeslemeIdListesi = Nothing

                    End If
                End If


            End If
            bekleyelennodelar = Nothing
        End Sub
        ''' <summary>
        ''' Turns the bus-to-bus node chains in edsClass.YenibaraArasiHatCollection into line rows
        ''' with resistance and reactance, numbers the marked buses, and hands three matrices plus
        ''' load profiles, nodes, dates and counters to the late-bound edsClass.PowerFlowObj. Buses
        ''' and paths must have been recorded by BuildTransformerPath first; without a stored path
        ''' no bus rows are made and every line row is dropped.
        ''' </summary>
        Public Sub RunPowerFlowAnalysis()
            Dim toplamuzunluk As Double = 0.0

            For Each idpoly As PlanlamaOgHat In Branches
                If idpoly.FIDER_ID <> IntPtr.Zero And idpoly.Enerjili Then
                    Dim fiderHandle = GCHandle.FromIntPtr(idpoly.FIDER_ID)

                    Dim fiderEntity As Entity = CType(fiderHandle.Target, Entity)
                    If Not fiderEntity Is Nothing Then
                        Dim PlObj As PolyLineObj = CType(fiderEntity, PolyLineObj)
                        If (Not PlObj.Attributes.ContainsKey(AttributeKeys.CQ())) OrElse (PlObj.Attributes(AttributeKeys.CQ()).DefaultValue <> AttributeKeys.Lo()) Then
                            toplamuzunluk = toplamuzunluk + PlObj.Lenght
                        End If
                    End If

                End If

            Next

            Dim pointindex As Double = 0
            Dim BeslemeNoktasibaraözellikleri As Dictionary(Of String, String)

            BeslemeNoktasibaraözellikleri = New Dictionary(Of String, String)

            Dim baslangicNode As PlanlamaNodes
            Dim bitisNode As PlanlamaNodes
            ' Each chain runs from one bus node to another; its section is taken from the branch
            ' joining its first two nodes.
            For Each BaraBarakollection In edsClass.YenibaraArasiHatCollection
                baslangicNode = BaraBarakollection(0)
                bitisNode = BaraBarakollection(BaraBarakollection.Count - 1)

                Dim ikinciNode As PlanlamaNodes = BaraBarakollection(1)


                Dim hatKesiti As String = AttributeKeys.ai()
                For Each OgHat As PlanlamaOgHat In Branches
                    If OgHat.BagliNode1.ID = baslangicNode.ID Or OgHat.BagliNode2.ID = baslangicNode.ID Then
                        If Not ikinciNode Is Nothing Then
                            If OgHat.BagliNode1.ID = ikinciNode.ID Or OgHat.BagliNode2.ID = ikinciNode.ID Then
                                hatKesiti = OgHat.Kesit
                                Exit For
                            End If
                        End If
                    End If

                Next
                Dim uzunluk As Double = 0
                ' Remove drops the first Nothing entry if any, after the second node was already
                ' read; the length is the sum of straight distances between consecutive nodes, so
                ' nodes at (0,0), (3,4) and (3,10) give 5 + 6 = 11.
                BaraBarakollection.Remove(Nothing)
                For i As Integer = 1 To BaraBarakollection.Count - 1
                    Dim vertexİ As Vector = BaraBarakollection(i).ScreenCoord
                    Dim verteximinbir As Vector = BaraBarakollection(i - 1).ScreenCoord
                    uzunluk = uzunluk + (verteximinbir - vertexİ).Lenght()
                Next
                Dim tek1, tek2 As String

                ' Keys in both directions make a chain between the same two buses count once,
                ' whichever end it starts from.
                tek1 = CStr(baslangicNode.ID) + AttributeKeys.hb() + CStr(bitisNode.ID)
                tek2 = CStr(bitisNode.ID) + AttributeKeys.hb() + CStr(baslangicNode.ID)

                If Not BeslemeNoktasibaraözellikleri.ContainsKey(tek1) And Not BeslemeNoktasibaraözellikleri.ContainsKey(tek2) Then
                    Dim kabloR1, kablox1, kabloc1 As Double

                    If hatKesiti Is Nothing Then hatKesiti = AttributeKeys.ai()
                    ' Named sections get values from CalculateConductorParameters for a length of
                    ' 1000; any other section is read from edsClass.KesitDirencBilgileri, falling
                    ' back to the mC entry when the section is not listed.
                    Select Case hatKesiti.ToLower
                        Case AttributeKeys.QT()
                            CalculateConductorParameters(IletkenType.Essential_1X25, 1000, True, 135, True, kabloR1, kablox1, kabloc1)
                        Case AttributeKeys.Qt()
                            CalculateConductorParameters(IletkenType.Steel_Aluminyum_Kablo, 1000, True, 135, True, kabloR1, kablox1, kabloc1)
                        Case AttributeKeys.QU()
                            CalculateConductorParameters(IletkenType.Yalıtımli_Ethylen_Propilen_Kablosu, 1000, True, 135, True, kabloR1, kablox1, kabloc1)
                        Case AttributeKeys.Qu()
                            CalculateConductorParameters(IletkenType.Yalıtımlı_Kablo, 1000, True, 135, True, kabloR1, kablox1, kabloc1)
                        Case AttributeKeys.QV()
                            CalculateConductorParameters(IletkenType.Izole_KisaPlastikIletken, 1000, True, 135, True, kabloR1, kablox1, kabloc1)
                        Case AttributeKeys.mg()
                            CalculateConductorParameters(IletkenType.Izole_EthylenPropylenIletken, 1000, True, 135, True, kabloR1, kablox1, kabloc1)
                        Case AttributeKeys.mL()
                            CalculateConductorParameters(IletkenType.BasicALproip, 1000, True, 135, True, kabloR1, kablox1, kabloc1)
                        Case AttributeKeys.mp()
                            CalculateConductorParameters(IletkenType.bakir50, 1000, True, 135, True, kabloR1, kablox1, kabloc1)
                        Case AttributeKeys.mU()
                            CalculateConductorParameters(IletkenType.bakir95, 1000, True, 135, True, kabloR1, kablox1, kabloc1)
                        Case Else
                            If Not edsClass.KesitDirencBilgileri.ContainsKey(hatKesiti) Then hatKesiti = AttributeKeys.mC()
                            Dim kablokesitbigileri = edsClass.KesitDirencBilgileri(hatKesiti)
                            kabloR1 = kablokesitbigileri.Direnc
                            kablox1 = kablokesitbigileri.Reactance
                    End Select

                    ' Values per 1000 units are scaled to the chain length: R1 of 0.5 and a length
                    ' of 250 give 0.125.
                    kabloR1 = kabloR1 * uzunluk / 1000
                    kablox1 = kablox1 * uzunluk / 1000

                    ' In the numbers' text the hD key is replaced with the ak key before
                    ' concatenation; the parsing below reverses this.
                    BeslemeNoktasibaraözellikleri.Add(tek1, CStr(baslangicNode.ID) + AttributeKeys.hD() + CStr(bitisNode.ID) + AttributeKeys.Qv() + kabloR1.ToString.Replace(AttributeKeys.hD(), AttributeKeys.ak()) + AttributeKeys.hD() + kablox1.ToString.Replace(AttributeKeys.hD(), AttributeKeys.ak()) + AttributeKeys.QW())
                    pointindex += uzunluk
                End If
            Next

            Dim trafoYollari = edsClass.TrafoBeslemeYollari

            Dim beslemedekiTrafolar = New Dictionary(Of Integer, String)
            Dim trafoNodeID = 0
            ' The last node of the first stored path becomes the first bus, with 3 in the field
            ' where other marked buses get 0. Skipping its ID in the loop keeps the dictionary
            ' from receiving it twice, and Baraisaretleri is kept free of duplicates by its
            ' Contains checks.
            If edsClass.TrafoBeslemeYollari.Count > 0 Then

                Dim ilkYol As List(Of Integer) = edsClass.TrafoBeslemeYollari.Values(0)
                trafoNodeID = ilkYol(ilkYol.Count - 1)
                beslemedekiTrafolar.Add(trafoNodeID, AttributeKeys.Qw() + CStr(trafoNodeID) + AttributeKeys.QX() + CStr(3) + AttributeKeys.Qx() + CStr(0) + AttributeKeys.QY() + CStr(0) + AttributeKeys.Qy())
                For Each baraNode As PlanlamaNodes In edsClass.Baraisaretleri
                    If baraNode.ID <> trafoNodeID Then
                        beslemedekiTrafolar.Add(CInt(baraNode.ID), AttributeKeys.Qw() + CStr(baraNode.ID) + AttributeKeys.QX() + CStr(0) + AttributeKeys.QZ() + CStr(0) + AttributeKeys.QY() + CStr(0) + AttributeKeys.Qz())
                    End If
                Next
            End If


            Dim koordinatSatiri = AttributeKeys.ai()
            Dim sayac = 0
            Dim dicpointid As New Dictionary(Of String, Integer)
            Dim linelist As New List(Of String)
            ' Buses are numbered 1, 2, 3 in dictionary order, and dicpointid maps each node ID
            ' text to that number.
            For Each kayit As KeyValuePair(Of Integer, String) In beslemedekiTrafolar
                sayac += 1
                dicpointid.Add(CStr(kayit.Key), sayac)
                linelist.Add(CStr(sayac) + AttributeKeys.hD() + kayit.Value)
            Next


            Dim hatSatirlari As New List(Of String)
            For Each hatDegeri As String In BeslemeNoktasibaraözellikleri.Values
                Dim llists As String() = hatDegeri.Split(","c)
                Dim qqq As Double() = New Double(llists.Count - 1) {}

                ' Rows are kept only when both ends are numbered buses, and their end IDs are
                ' replaced: with node 42 as bus 1 and node 57 as bus 2, a row from 42 to 57
                ' becomes 1 to 2.
                If dicpointid.ContainsKey(llists(0)) And dicpointid.ContainsKey(llists(1)) Then
                    llists(0) = CStr(dicpointid.Item(llists(0)))
                    llists(1) = CStr(dicpointid.Item(llists(1)))

                    Dim dbly As String = AttributeKeys.ai()
                    ' A separator follows every field, so the row ends with one.
                    For i As Integer = 0 To llists.Count - 1
                        dbly = dbly + llists(i) + AttributeKeys.hD()
                    Next
                    hatSatirlari.Add(dbly)

                End If
            Next

            For Each node As PlanlamaNodes In Nodes
                node.islemgordu = False
            Next

            Dim linelist3 = New List(Of String)
            ' Bus coordinate rows follow the order of beslemedekiTrafolar; a bus whose node
            ' FindNodeById does not return gets no row.
            For Each trafoKaydi In beslemedekiTrafolar
                Dim topnode1 As PlanlamaNodes = PlanningNodeLookup.FindNodeById(trafoKaydi.Key)
                If Not topnode1 Is Nothing Then
                    koordinatSatiri = topnode1.ScreenCoord.X.ToString.Replace(AttributeKeys.hD(), AttributeKeys.ak()) + AttributeKeys.hD() + topnode1.ScreenCoord.Y.ToString.Replace(AttributeKeys.hD(), AttributeKeys.ak()) + AttributeKeys.qA()
                    linelist3.Add(koordinatSatiri)

                End If

            Next

            ' Bus rows may hold up to 21 fields; fields equal to the ai key become 0.
            Dim metatrix(linelist.Count - 1, 20) As String
            Dim strng As String()

            For i As Integer = 0 To linelist.Count - 1
                strng = linelist(i).Split(","c)
                For i83 As Integer = 0 To strng.Count - 1
                    If strng(i83) = AttributeKeys.ai() Then
                        strng(i83) = CStr(0)
                    End If
                    metatrix(i, i83) = strng(i83)

                Next

            Next


            ' Line rows hold up to 22 numeric fields, parsed with Double.Parse under the current
            ' culture after the ak key is turned back into the hD key.
            Dim metatrix1(hatSatirlari.Count - 1, 21) As Double


            For i As Integer = 0 To hatSatirlari.Count - 1
                strng = hatSatirlari(i).Split(","c)
                For i83 As Integer = 0 To strng.Count - 1
                    If strng(i83) = AttributeKeys.ai() Then
                        strng(i83) = CStr(0)
                    End If
                    metatrix1(i, i83) = Double.Parse(strng(i83).Replace(AttributeKeys.ak(), AttributeKeys.hD()))

                Next

            Next

            ' Coordinate rows hold up to 3 numbers.
            Dim metatrix2(linelist3.Count - 1, 2) As Double
            For i As Integer = 0 To linelist3.Count - 1
                strng = linelist3(i).Split(","c)
                For i83 As Integer = 0 To strng.Count - 1
                    If strng(i83) = AttributeKeys.ai() Then
                        strng(i83) = CStr(0)
                    End If
                    metatrix2(i, i83) = Double.Parse(strng(i83).Replace(AttributeKeys.ak(), AttributeKeys.hD()))

                Next

            Next

            ' PowerFlowObj is used late-bound, so the member names below are resolved at run time
            ' and a missing member throws then.
            Dim trfstring As Object = edsClass.PowerFlowObj

            trfstring.UpdateLineData(metatrix, metatrix1, metatrix2)
            trfstring.TrafoYukProfili = edsClass.TrafoYukProfili
            trfstring.AnalizorYukProfili = edsClass.AnalizorYukProfili
            trfstring.Nodeler = Nodes
            trfstring.Date1 = StartTime
            trfstring.Date2 = EndTime
            trfstring.FiderID = IterationCount
            trfstring.analizorid = WarningCount
            linelist = Nothing
            hatSatirlari = Nothing
            linelist3 = Nothing
            BeslemeNoktasibaraözellikleri = Nothing
            beslemedekiTrafolar = Nothing
            dicpointid = Nothing

        End Sub


        ''' <summary>
        ''' Returns resistance and reactance for a conductor type and length. Resistance is ALenght
        ''' / (factor × Abare), with factor 35 when ASelfLenght is set and 56 otherwise; for
        ''' Essential_1X25 at 1000 with 35 this is 1000 / 739.9 ≈ 1.3515. A type outside the nine
        ''' cases leaves Abare at 0, so the resistance comes back as positive infinity.
        ''' </summary>
        Public Sub CalculateConductorParameters(ByVal ABasla As IletkenType,
                     ByVal ALenght As Double,
                     ByVal ASelfLenght As Boolean,
                     ByVal ABase As Double,
                     ByVal ASelfBase As Boolean,
                     ByRef kabloR As Double,
                     ByRef kabloX As Double,
                     ByRef kabloc As Double)

            Dim aCurrentFactor, Abare As Double
            Dim Adiriyac As Double = 0.0
            Dim aDiriyarı As Double = 0.0

            If ASelfLenght Then
                aCurrentFactor = 35
            Else : aCurrentFactor = 56
            End If
            Select Case ABasla
                Case IletkenType.Essential_1X25
                    Abare = 21.14
                    Adiriyac = 5.88
                    aDiriyarı = 1.177
                Case IletkenType.Steel_Aluminyum_Kablo
                    Abare = 42.49
                    Adiriyac = 8.34
                    aDiriyarı = 1.3218
                Case IletkenType.Yalıtımli_Ethylen_Propilen_Kablosu
                    Abare = 53.48
                    Adiriyac = 9.36
                    aDiriyarı = 1.8745
                Case IletkenType.Yalıtımlı_Kablo
                    Abare = 67.14
                    Adiriyac = 10.5
                    aDiriyarı = 2.1028
                Case IletkenType.Izole_KisaPlastikIletken
                    Abare = 26.69
                    Adiriyac = 7.14
                    aDiriyarı = 1.5386
                Case IletkenType.Izole_EthylenPropylenIletken
                    Abare = 53.52
                    Adiriyac = 10.11
                    aDiriyarı = 2.1786
                Case IletkenType.BasicALproip
                    Abare = 85.12
                    Adiriyac = 12.75
                    aDiriyarı = 2.7476
                Case IletkenType.bakir50
                    Abare = 134.87
                    Adiriyac = 16.28
                    aDiriyarı = 6.6068
                Case IletkenType.bakir95
                    Abare = 241.65
                    Adiriyac = 21.77
                    aDiriyarı = 8.846
            End Select
            kabloR = ALenght / (aCurrentFactor * Abare)                               ' kablo aktif direnci bulundu
            Dim AklcxYACaddiUzunluk As Double

            AklcxYACaddiUzunluk = ABase
            Dim e_GMD As Double = 0.0
            ' aDiriyarı is divided by 1000 before it enters the log ratio with the spacing.
            aDiriyarı = aDiriyarı / 1000
            ' With ASelfBase the three spacings are a, a and 2a, giving a GMD of a times the cube
            ' root of 2; ABase 135 gives about 170.1, then 1.701 after dividing by 100. Otherwise
            ' all three spacings are a and the GMD is a / 100, here 1.35.
            If ASelfBase Then                                                       'kablo yatay simetrik mi ? evet gmd hesabı
                Dim AsırkxYACa = AklcxYACaddiUzunluk
                Dim Asrkc As Double = AklcxYACaddiUzunluk
                Dim Ayata As Double = 2 * AklcxYACaddiUzunluk

                e_GMD = Math.Pow(AsırkxYACa * Asrkc * Ayata, 1 / 3)  'Yatay simetrik olma
                e_GMD = e_GMD / 100                                           'gmd cm ? santimetreden metreye cevir (/100)
            Else                                                                    'eşitkenar üçgene göre gmd
                Dim AeşitkenardirekX = AklcxYACaddiUzunluk
                Dim AeşitkenardirekY = AklcxYACaddiUzunluk
                Dim AeşitkenardirekZ = AklcxYACaddiUzunluk
                e_GMD = Math.Pow(AeşitkenardirekX * AeşitkenardirekY * AeşitkenardirekZ, 1 / 3) 'eşitkenar üçgene göre gmd
                e_GMD = e_GMD / 100                                             'gmd cm ? santimetreden metreye cevir (/100)
            End If


            Dim worksheetfrekans = 50
            ' Continuing the Essential_1X25 example: 1.701 / 0.001177 ≈ 1445, log10 ≈ 3.160, so
            ' wDGMR ≈ 0.001454 and kabloX = 0.001 × 1000 × 2π × 50 × 0.001454 ≈ 0.457.
            Dim wDGMR As Double = 4.6 * Log10(e_GMD / aDiriyarı) * 0.0001        'DGMR eşitliği kullanıldı
            kabloX = 0.001 * ALenght * 2 * PI * worksheetfrekans * wDGMR

            Dim daDiriyac = Adiriyac / 1000 / 2

            Dim cdeğeri1 As Double = 0.0242 / Log10(e_GMD / daDiriyac)
            kabloc = 0
        End Sub

        ''' <summary>
        ''' Runs the whole analysis in the order the steps depend on: the graph, then breaker and
        ''' switch positions on its nodes, then the source and feeder blocks, then the first wave
        ''' from each source. Visited flags are then reset so ColorDownstreamPaths sees every
        ''' energized branch, and for each source it is called with a random colour until it reports
        ''' no new seeds or 10000 calls have run. The layer key given to BuildNetworkGraph is the qe
        ''' key.
        ''' </summary>
        Public Sub RunAnalysis(ByVal pg As ProgressBar)
            ActiveDocumentHost.ActiveMainform1.Cursor = Cursors.WaitCursor
            BuildNetworkGraph(AttributeKeys.qe(), pg)
            ApplyBreakerStates()
            CollectSourceBlocks()
            CollectFeederConnections()
            HighlightSourceConnections()

            For Each node As PlanlamaNodes In Nodes
                node.islemgordu = False
            Next

            For Each ogHat As PlanlamaOgHat In Branches
                ogHat.islemgordu = False
            Next

            For Each kaynakBlok As BlockInsert In SourceBlocks

                For ii As Integer = 1 To 10000
                    Dim colora As New AciColor(Math.Abs(Rnd() * 255) / 255, Math.Abs(Rnd() * 255) / 255, Math.Abs(Rnd() * 255) / 255)
                    If Not ColorDownstreamPaths(kaynakBlok.Handle, colora) Then
                        Exit For
                    End If
                    ' Refreshing and pumping messages after each wave lets the drawing show
                    ' progress and keeps the window responsive.
                    ActiveDocumentHost.ActiveDoc1.Refresh()
                    Application.DoEvents()
                Next

            Next
            ActiveDocumentHost.ActiveMainform1.Cursor = Cursors.Default
        End Sub

    End Module
End Namespace
