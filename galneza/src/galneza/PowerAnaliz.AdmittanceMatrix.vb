' Builds per-unit bus and branch tables and the bus admittance matrix from the active document's
' entities. UpdateLineData only stores three caller arrays. PrepareData reads buses into the
' 1-based Buss array and AC-line or two-winding-transformer branches into PowerLine, fills Trafo
' from TrafoData333, links each bus to its branches and then assembles Ybus. Ybus is a flat array
' addressed through i_get, and off-diagonal terms locate buses through BusIndex, so both rely on
' nodeCount and Buss already being set within the same PrepareData call.
Imports ObjLib
Imports System.Numerics

Namespace galneza
Partial Public Class PowerAnaliz

    ''' <summary>
    ''' Only replaces the three stored arrays; nothing derived from them is recomputed until
    ''' PrepareData runs.
    ''' </summary>
    Public Sub UpdateLineData(ByVal _Busdata333(,) As String,
                              ByVal _LineData333(,) As Double,
                              ByVal _BusCoord333(,) As Double)

        Busdata333 = _Busdata333
        LineData333 = _LineData333
        BusCoord333 = _BusCoord333
    End Sub

    Public Sub PrepareData()
        Try
            ' Leaves TempVector as an empty array (upper bound -1), so no values from an earlier
            ' run remain.
            ReDim TempVector(-1)

            nodeCount = ActiveDocumentHost.ActiveDoc1.GetEntities.Buses.Count
            ' Above 5000 buses the routine stops after the message, leaving Buss, PowerLine and
            ' Ybus as they were.
            If nodeCount > 5000 Then
                MsgBox(msg_bus5000)
                Exit Sub
            End If

            ' Buss is used from index 1 to nodeCount, and element 0 stays unused.
            ReDim Buss(CInt(nodeCount))
            Dim li = 0, lc = 0
            For Each bs As TransmissionObj In ActiveDocumentHost.ActiveDoc1.GetEntities.Buses
                li += 1

                Buss(li) = New BusYapi

                Buss(li).Number = bs.xDataNew(Bus.Prp.no)
                Buss(li).Name = bs.xDataNew(Bus.Prp.Name)
                Buss(li).LfArea = 1
                Buss(li).LossZone = 1
                Buss(li).Type = bs.xDataNew(Bus.Prp.BusType)
                Buss(li).FinalV = bs.xDataNew(Bus.Prp.FinalV)
                Buss(li).FinalAngle = bs.xDataNew(Bus.Prp.FinalAngle)

                If TrafoYukProfili Is Nothing = False Then
                    ' With a load profile, each bus gets one PQ, PV and S slot per profile step,
                    ' sized from the first profile entry's point count; otherwise it gets a single
                    ' slot.
                    ReDim Buss(li).PQ(TrafoYukProfili.Values(0).p.Count - 1)
                    ReDim Buss(li).PV(TrafoYukProfili.Values(0).p.Count - 1)
                    ReDim Buss(li).S(TrafoYukProfili.Values(0).p.Count - 1)
                Else
                    ReDim Buss(li).PQ(0)
                    ReDim Buss(li).PV(0)
                    ReDim Buss(li).S(0)
                End If

                ' Reactive limits and shunt G and B are converted to per unit by dividing by
                ' sbase, and G takes the opposite sign of the stored ShG.
                Buss(li).MaxVar = bs.xDataNew(Bus.Prp.MaxVar) / sbase
                Buss(li).MinVar = bs.xDataNew(Bus.Prp.MinVar) / sbase
                Buss(li).G = -bs.xDataNew(Bus.Prp.ShG) / sbase
                Buss(li).B = bs.xDataNew(Bus.Prp.ShB) / sbase
                ' Only step 0 of S is set here, as PV minus PQ plus the shunt term G + jB.
                Buss(li).S(0) = Buss(li).PV(0) - Buss(li).PQ(0) + (New Complex(Buss(li).G, Buss(li).B))
                Buss(li).Theta = 0
                Buss(li).V_iteration = New ArrayList
                Buss(li).ConnectedLines = New ArrayList
                Buss(li).ConnectedBuses = New ArrayList

            Next


            Dim linecount = 0

            ' This first pass only counts qualifying branches so PowerLine can be sized. Its
            ' filter must match the second pass exactly or the indices would not line up.
            For Each tr As TransmissionObj In ActiveDocumentHost.ActiveDoc1.GetEntities.Branches
                If tr.TypeAlt = entType.ACLINE Or tr.TypeAlt = entType.TRAFO2 Then
                    If tr.xDataNew(Branch.Prp.bus1) <> 0 And tr.xDataNew(Branch.Prp.bus2) <> 0 Then
                        linecount += 1
                    End If
                End If
            Next


            ReDim PowerLine(linecount)
            li = 0
            For Each ln As TransmissionObj In ActiveDocumentHost.ActiveDoc1.GetEntities.Branches
                If ln.TypeAlt = entType.ACLINE Or ln.TypeAlt = entType.TRAFO2 Then
                    Dim bus1 = ln.xDataNew(Branch.Prp.bus1), bus2 = ln.xDataNew(Branch.Prp.bus2), status = ln.xDataNew(Branch.Prp.Status)
                    If bus1 <> 0 And bus2 <> 0 Then
                        li += 1
                        PowerLine(li) = New LineYapi

                        PowerLine(li).Bus1 = ln.xDataNew(Branch.Prp.bus1)
                        PowerLine(li).Bus2 = ln.xDataNew(Branch.Prp.bus2)
                        PowerLine(li).LfArea = 1
                        PowerLine(li).LossZone = 1
                        PowerLine(li).Circuit = 1
                        PowerLine(li).Type = LineType.FixedTap

                        If ln.xDataNew(Branch.Prp.Status) = True Then
                            PowerLine(li).R = ln.xDataNew(Branch.Prp.R)
                            PowerLine(li).X = ln.xDataNew(Branch.Prp.X)
                            PowerLine(li).B_half = ln.xDataNew(Branch.Prp.B) / 2
                        Else
                            ' An out-of-service branch keeps its slot but gets R = X = 1e12, so
                            ' its series admittance 1/(1e12 + j1e12) is about 5e-13 - j5e-13,
                            ' which is effectively zero, and it has no charging.
                            PowerLine(li).R = 1.0E+12
                            PowerLine(li).X = 1.0E+12
                            PowerLine(li).B_half = 0
                        End If

                        PowerLine(li).LineMVArating1 = 0
                        PowerLine(li).LineMVArating2 = 0
                        PowerLine(li).LineMVArating3 = 0
                        PowerLine(li).ControlBusNumber = 0
                        PowerLine(li).Side = 0

                        If ln.TypeAlt = entType.TRAFO2 Then
                            PowerLine(li).TransformerTurnRatio = ln.xDataNew(Branch.Prp.Ratio)
                        End If

                        ' AC lines, and transformers with no ratio, end up with a tap of 1, so the
                        ' tap divisions below leave their admittance unchanged.
                        If PowerLine(li).TransformerTurnRatio = 0 Then PowerLine(li).TransformerTurnRatio = 1
                        PowerLine(li).Transformerfinalangle = 0
                        PowerLine(li).MinTap = 1
                        PowerLine(li).MaxTap = 3
                        PowerLine(li).StepSize = 1
                        PowerLine(li).MinVoltage = 0
                        PowerLine(li).MaxVoltage = 0
                    End If
                End If
            Next

            Dim n, i As Integer

            ' Each row of the transformer table (TrafoData333) becomes one Trafo entry at index
            ' row + 1. Columns 1 to 4 hold Bus1, Bus2, R and X.
            n = UBound(TrafoData333) + 1
            ReDim Trafo(n)
            For i = 1 To n
                Trafo(i) = New TrafoYapi
                Trafo(i).Bus1 = TrafoData333(i - 1, 1)
                Trafo(i).Bus2 = TrafoData333(i - 1, 2)
                Trafo(i).R = TrafoData333(i - 1, 3)
                Trafo(i).X = TrafoData333(i - 1, 4)
            Next

            Dim Slack_Index As Integer = 0 'SLACK barasının indeksi tutuluyor

            ' If several buses are Slack, the last one in order is kept. ConnectedLines stores
            ' PowerLine indices, matched on the bus number at either end.
            For d As Integer = 1 To nodeCount
                Dim BN As Integer = Buss(d).Number
                If Buss(d).Type = BusType.Slack Then Slack_Index = d

                For iL = 1 To linecount
                    If PowerLine(iL).Bus1 = BN Or PowerLine(iL).Bus2 = BN Then
                        Buss(d).ConnectedLines.Add(iL)
                    End If
                Next
            Next

            ' A missing slack bus only produces a warning, and the admittance matrix is still
            ' built.
            If Slack_Index = 0 Then MsgBox(msg_no_slack)

            ' Entries 1 to nodeCount*nodeCount are reached through i_get, and index 0 is unused.
            ReDim Ybus((nodeCount * nodeCount))
            Dim SeriAdmitance(linecount) As Complex

            For iL = 1 To linecount
                ' Series admittance is y = 1/(R + jX); for example, R = 0 and X = 0.1 give y =
                ' -j10.
                SeriAdmitance(iL) = 1 / New Complex(PowerLine(iL).R, PowerLine(iL).X)
            Next

            For iL = 1 To linecount

                Dim Origin As Integer = BusIndex(PowerLine(iL).Bus1)
                Dim Destination As Integer = BusIndex(PowerLine(iL).Bus2)
                Dim TapOrani As Double = PowerLine(iL).TransformerTurnRatio
                If (Origin <> Destination) Then
                    ' The off-diagonal term is -y/t. Adding it at (Origin, Destination) and then
                    ' copying it to the mirror keeps both entries equal, so parallel branches
                    ' accumulate whichever direction they run. Branches with both ends on the same
                    ' bus are skipped.
                    Ybus(i_get(Origin, Destination)) += -SeriAdmitance(iL) / TapOrani
                    Ybus(i_get(Destination, Origin)) = Ybus(i_get(Origin, Destination))
                End If

            Next

            For bs = 1 To nodeCount
                For iL = 1 To linecount
                    Dim Origin As Integer = PowerLine(iL).Bus1
                    Dim Destination As Integer = PowerLine(iL).Bus2
                    Dim TapOrani As Double = PowerLine(iL).TransformerTurnRatio

                    ' Only the from side sees the tap: it adds y/t² + jB/2, while the to side adds
                    ' y + jB/2. With y = -j10 and t = 1.05, the from bus gets about -j9.07 + jB/2.
                    ' A branch whose two ends are the same bus takes only the first case.
                    If Origin = Buss(bs).Number Then
                        Ybus(i_get(bs, bs)) += SeriAdmitance(iL) / (TapOrani ^ 2) + New Complex(0, PowerLine(iL).B_half)
                    ElseIf Destination = Buss(bs).Number Then
                        Ybus(i_get(bs, bs)) += SeriAdmitance(iL) + New Complex(0, PowerLine(iL).B_half)
                    End If
                Next
            Next

        Catch ex As Exception
            ' Any exception ends the routine after the message, and the arrays may be left partly
            ' filled.
            MsgBox(ex.Message)
        End Try
    End Sub
    Function i_get(ByVal satir As Integer, ByVal kolon As Integer) As Integer
        ' Flattens the matrix in 1-based column-major order; with nodeCount = 3, row 2 and column
        ' 3 give (3-1)*3+2 = 8.
        i_get = (kolon - 1) * nodeCount + satir
    End Function

    Private Function BusIndex(ByVal number As Integer) As Integer
        For d As Integer = 1 To nodeCount
            ' Linear search over the Buss positions; returns 0 when no bus has that number.
            If Buss(d).Number = number Then Return d
        Next
        Return 0
    End Function

End Class
End Namespace
