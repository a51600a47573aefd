' Finds planning nodes and branches in the network held by NetworkPlanner, either by scanning the
' full lists or through a shared 2D bucket grid. The grid functions turn a point into slice
' indices using the public origin and cell sizes, so those fields and the NodeGrid/BranchGrid
' arrays must be filled before any grid lookup. Most list results come back as Nothing when empty
' rather than as an empty list.
Imports ObjLib
Namespace App.Drawing
    Module PlanningNodeLookup
        ''' <summary>
        ''' The origin starts far positive and the private maxima start far negative until code sets
        ''' them.
        ''' </summary>
        Public GridOriginX As Double = 10000000000.0
        Public GridOriginY As Double = 10000000000.0
        Private GridMaxX As Double = -10000000000.0
        Private GridMaxY As Double = -10000000000.0
        Public CellWidth As Double
        Public CellHeight As Double
        Public NodeGrid(,) As List(Of PlanlamaNodes)
        Public BranchGrid(,) As List(Of PlanlamaOgHat)

        ''' <summary>
        ''' Returns the first node in list order that is strictly closer than tolerance, which is
        ''' not always the nearest one.
        ''' </summary>
        Public Function FindNodeNear(ByVal point As Vector, ByVal tolerance As Double) As PlanlamaNodes
            For Each node As PlanlamaNodes In NetworkPlanner.Nodes
                If (node.ScreenCoord - point).Lenght() < tolerance Then
                    Return node
                End If
            Next
            Return Nothing
        End Function
        Public Function FindNodeById(ByVal nodeId As Integer) As PlanlamaNodes

            For Each node As PlanlamaNodes In NetworkPlanner.Nodes
                If node.ID = nodeId Then
                    Return node
                End If
            Next
            Return Nothing
        End Function
        Public Function FindNodeInCell(ByVal point As Vector, ByVal tolerance As Double) As PlanlamaNodes
            ' Slice = |floor((X − originX)·100 / CellWidth)|. Example: originX 0, CellWidth 500, X
            ' 250 gives 50. Because of Abs, a point 0.3 units left of the origin gives
            ' floor(−0.06) = −1, which becomes slice 1.
            Dim dilimX As Integer = Math.Abs(Math.Floor((point.X - GridOriginX) * 100.0 / CellWidth))
            Dim dilimY As Integer = Math.Abs(Math.Floor((point.Y - GridOriginY) * 100.0 / CellHeight))
            ' Only the single cell containing the point is searched, so a node across a cell
            ' border is missed. The cell list must not be Nothing, or For Each throws.
            For Each node As PlanlamaNodes In NodeGrid(dilimX, dilimY)
                If (node.ScreenCoord - point).Lenght() < tolerance Then
                    Return node
                End If
            Next
            Return Nothing
        End Function
        ''' <summary>
        ''' Uses each node's stored dilimx/dilimy instead of the grid, so it still scans every node.
        ''' </summary>
        Public Function FindNodeInSlice(ByVal point As Vector, ByVal tolerance As Double, ByVal sliceX As Integer, ByVal sliceY As Integer) As PlanlamaNodes
            For Each node As PlanlamaNodes In NetworkPlanner.Nodes
                If node.dilimx = sliceX Then
                    If node.dilimy = sliceY Then
                        If (node.ScreenCoord - point).Lenght() < tolerance Then
                            Return node
                        End If
                    End If

                End If

            Next
            Return Nothing
        End Function
        Public Function GetBranchesForNode(ByVal nodeId As Integer) As List(Of PlanlamaOgHat)
            Dim result As New List(Of PlanlamaOgHat)
            For Each branch As PlanlamaOgHat In NetworkPlanner.Branches
                ' With ElseIf, a branch whose two ends are both this node is added only once.
                If branch.BagliNode1.ID = nodeId Then
                    result.Add(branch)

                ElseIf branch.BagliNode2.ID = nodeId Then
                    result.Add(branch)
                End If
            Next
            If result.Count > 0 Then
                Return result
            Else
                ' Callers must check for Nothing, not for an empty list.
                Return Nothing
            End If

        End Function
        Public Function GetBranchesInCell(ByVal point As Vector, ByVal nodeId As Integer) As List(Of PlanlamaOgHat)
            Dim dilimX As Integer = Math.Abs(Math.Floor((point.X - GridOriginX) * 100.0 / CellWidth))
            Dim dilimY As Integer = Math.Abs(Math.Floor((point.Y - GridOriginY) * 100.0 / CellHeight))
            Dim result As New List(Of PlanlamaOgHat)
            For Each branch As PlanlamaOgHat In BranchGrid(dilimX, dilimY)
                If branch.BagliNode1.ID = nodeId Then
                    result.Add(branch)

                ElseIf branch.BagliNode2.ID = nodeId Then
                    result.Add(branch)
                End If
            Next
            If result.Count > 0 Then
                Return result
            Else
                Return Nothing
            End If
        End Function
        Public Function GetBranchesInArea(ByVal point As Vector, ByVal rangeX As Integer, ByVal rangeY As Integer) As List(Of PlanlamaOgHat)
            Dim dilimX As Integer = Math.Abs(Math.Floor((point.X - GridOriginX) * 100.0 / CellWidth))
            Dim dilimY As Integer = Math.Abs(Math.Floor((point.Y - GridOriginY) * 100.0 / CellHeight))
            Dim reslt As New List(Of PlanlamaOgHat)

            ' The window extends the requested range by two extra slices on each side, clamped to
            ' 0..100. Example: dilimX 99 with rangeX 1 gives 96..102, which is clamped to 96..100.
            Dim kucuk_x As Integer = dilimX - rangeX - 2
            Dim buyuk_x As Integer = dilimX + rangeX + 2
            Dim kucuk_y As Integer = dilimY - rangeY - 2
            Dim buyuk_y As Integer = dilimY + rangeY + 2
            If kucuk_x < 0 Then
                kucuk_x = 0
            End If
            If kucuk_y < 0 Then
                kucuk_y = 0
            End If
            If buyuk_x > 100 Then
                buyuk_x = 100
            End If
            If buyuk_y > 100 Then
                buyuk_y = 100
            End If
            For m As Integer = kucuk_x To buyuk_x
                For k As Integer = kucuk_y To buyuk_y
                    For Each t As PlanlamaOgHat In BranchGrid(m, k)
                        ' No duplicates are removed, so a branch stored in several visited cells
                        ' is returned once per cell.
                        reslt.Add(t)
                    Next
                Next
            Next
            If reslt.Count > 0 Then
                Return reslt
            Else
                Return Nothing
            End If
        End Function
        Public Function FindBranchNear(ByVal point As Vector, ByVal tolerance As Double) As PlanlamaOgHat

            For Each branch As PlanlamaOgHat In NetworkPlanner.Branches
                ' Only the branch's second end node is compared with the point; the first end and
                ' the segment between them are not tested.
                If (branch.BagliNode2.ScreenCoord - point).Lenght() < tolerance Then
                    Return branch
                End If
            Next
            Return Nothing
        End Function
    End Module
End Namespace
