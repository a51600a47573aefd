' Runs a Newton-Raphson load flow for one hour index over the network held in Buss, PowerLine and
' Ybus, then turns the solved bus voltages into per-line flow and loss figures. newtonRaphson
' loads that hour's transformer demand and generation into the buses and builds each bus's
' neighbour list. It then repeats a cycle of mismatch, Jacobian and correction until the largest
' mismatch is within PowerMisMachFactor or ten passes are done. YukAkisi reads the V and Theta
' values newtonRaphson leaves on each bus, writes a report into YukAkisiText and totals into
' LossReport, then calls Yukakisi_trafo.
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports ObjLib.ActiveDocumentHost
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Math
Imports Tao.OpenGl.Gl
Imports System.Drawing.Imaging
Imports ObjLib
Imports System.Numerics
Imports Vector = ObjLib.Vector
Imports MySql.Data.MySqlClient
Namespace galneza
Partial Public Class PowerAnaliz
    ''' <summary>
    ''' Solves bus voltage magnitudes and angles for hour saatindex. Loops start at 1, so Buss(0)
    ''' takes no part. kV_Bara is the starting voltage given to the matching buses, and sbase
    ''' divides every power into per-unit terms. Any exception shows a message and skips writing
    ''' LossReport.MinMaxV.
    ''' </summary>
    Sub newtonRaphson(ByVal saatindex As Integer, ByVal kV_Bara As Double, ByVal sbase As Double)
        Try
            Dim nBuss As Integer = Buss.Count - 1
            For bara = 1 To Buss.Count - 1
                ' Only buses whose name contains the dil.dilOku.SahHane text receive load data.
                ' The text between the first and second hyphen is read as a 1-based node number,
                ' so a name like "X-5" maps to Nodeler(4).
                If Buss(bara).Name.Contains(dil.dilOku.SahHane) Then
                    Dim _nodes = Nodeler(Buss(bara).Name.Split("-")(1) - 1)
                    If _nodes.Bagli_tr_cbs_Kodlari IsNot Nothing Then
                        For Each trCbskodu In _nodes.Bagli_tr_cbs_Kodlari
                            If TrafoYukProfili.ContainsKey(trCbskodu) Then
                                Dim transformerLoadProfile As YukProfili = TrafoYukProfili(trCbskodu)
                                ' Profile values are divided by 1000 and then by sbase; for
                                ' example p = 250 with sbase = 0.5 adds 0.5 to the real part. Both
                                ' sums build on whatever PQ and PV already hold for this hour.
                                Buss(bara).PQ(saatindex) += New Complex(transformerLoadProfile.p(saatindex) / 1000 / sbase, transformerLoadProfile.q(saatindex) / 1000 / sbase)
                                Buss(bara).PV(saatindex) += New Complex(transformerLoadProfile.p_uretim(saatindex) / 1000 / sbase, transformerLoadProfile.q_uretim(saatindex) / 1000 / sbase)
                            End If
                        Next
                        ' Net injection is generation minus load plus the bus's G + jB term. It is
                        ' recomputed only when the node has transformer codes; otherwise S keeps
                        ' its earlier value.
                        Buss(bara).S(saatindex) = Buss(bara).PV(saatindex) - Buss(bara).PQ(saatindex) + New Complex(Buss(bara).G, Buss(bara).B)
                    End If
                    ' Every matching bus restarts from the flat voltage kV_Bara, which becomes the
                    ' first guess for the iteration below.
                    Buss(bara).BaseV = 0
                    Buss(bara).V = kV_Bara
                End If
            Next
            solvedIterationNo = 1
            Dim BusTypes1 As New ArrayList
            Dim BusTypes2 As New ArrayList
            Dim nPQ As Integer = 0
            Dim nPV As Integer = 0
            Dim bus1 As Integer = 0
            ' Each bus's neighbour list starts with the bus itself, followed by the far end of
            ' each connected line, with repeats skipped, so parallel lines add a neighbour only
            ' once. The power sums and Jacobian below walk these lists instead of a full Ybus row.
            For bus0 = 1 To nBuss
                Buss(bus0).ConnectedBuses.Clear()
                Buss(bus0).ConnectedBuses.Add(bus0)
                For l = 0 To Buss(bus0).ConnectedLines.Count - 1
                    Dim j As Integer = Buss(bus0).ConnectedLines.Item(l)
                    If BusIndex(PowerLine(j).Bus1) <> bus0 Then
                        bus1 = BusIndex(PowerLine(j).Bus1)
                    Else
                        bus1 = BusIndex(PowerLine(j).Bus2)
                    End If
                    If Not Buss(bus0).ConnectedBuses.Contains(bus1) Then
                        Buss(bus0).ConnectedBuses.Add(bus1)
                    End If
                Next
            Next
            ' BusTypes1 collects PV and load buses, whose angles are unknown; BusTypes2 collects
            ' only load buses, whose magnitudes are also unknown. nPQ counts BusTypes1 and nPV
            ' counts BusTypes2. Any other type, the reference bus included, lands in neither list.
            For bus1 = 1 To nBuss
                If Buss(bus1).Type = BusType.PVBus Then
                    If Not BusTypes1.Contains(bus1) Then
                        nPQ = nPQ + 1
                        BusTypes1.Add(bus1)
                    End If
                ElseIf Buss(bus1).Type = BusType.LoadBus Then
                    If Not BusTypes1.Contains(bus1) Then
                        nPQ = nPQ + 1
                        BusTypes1.Add(bus1)
                    End If
                    If Not BusTypes2.Contains(bus1) Then
                        nPV = nPV + 1
                        BusTypes2.Add(bus1)
                    End If
                End If
            Next
            ' VB array bounds are inclusive, so ndef = nPQ + nPV - 1 gives a square Jacobian with
            ' nPQ + nPV rows. With one PV bus and two load buses, nPQ = 3, nPV = 2, ndef = 4, and
            ' dU runs from 0 to 4.
            Dim ndef As Integer = nPQ + nPV - 1
            Dim dU(,) As Double = New Double(0, 0) {}
            Dim mult As Integer = 1
            Dim dP() As Double = New Double(nBuss) {}
            Dim dQ() As Double = New Double(nBuss) {}
            Dim minmax(,) As Double = New Double(0, 0) {}
            Dim Pp As Double = 0
            Dim Pq As Double = 0
            Dim PTot As Double = 0
            ' solvedIterationNo starts at 1 and is raised at the top of each pass, and the loop
            ' quits once it exceeds 10, so at most ten passes run.
            Dim maxiterations As Integer = 10
            ' minV and maxV start far outside any voltage and are never reset inside the loop, so
            ' they track extremes across all passes.
            Dim minV As Double = 100000000
            Dim maxV As Double = -100000000
            ' PTot stays zero until a pass finds its largest mismatch within PowerMisMachFactor;
            ' the exit test after the update then ends the loop.
            Do While PTot < PowerMisMachFactor
                solvedIterationNo += 1
                Pp = 0
                Pq = 0
                dP = New Double(nBuss) {}
                dQ = New Double(nBuss) {}
                ' Pp and Pq are the computed real and reactive injections at bus i. Each starts
                ' from a diagonal term, V²·|Yii| times the cos or −sin of Yii's angle. Each
                ' neighbour then adds Vi·Vj·|Yij| times the cos or −sin of (angle of Yij − Theta_i
                ' + Theta_j).
                For i = 1 To nBuss
                    Dim VV As Double = Buss(i).V
                    Dim TT As Double = Ybus(i_get(i, i)).Phase
                    Pp = VV ^ 2 * Ybus(i_get(i, i)).Magnitude * Cos(TT)
                    Pq = -VV ^ 2 * Ybus(i_get(i, i)).Magnitude * Sin(TT)
                    For l = 0 To Buss(i).ConnectedBuses.Count - 1
                        Dim j As Integer = Buss(i).ConnectedBuses.Item(l)
                        If j <> i Then
                            Dim VV1 As Double = Buss(j).V
                            TT = Ybus(i_get(i, j)).Phase - Buss(i).Theta + Buss(j).Theta
                            Pp += VV * VV1 * Ybus(i_get(i, j)).Magnitude * Cos(TT)
                            Pq += -VV * VV1 * Ybus(i_get(i, j)).Magnitude * Sin(TT)
                        End If
                    Next
                    ' Load buses get both real and reactive mismatches and PV buses only real
                    ' ones; other buses keep the zeros of the freshly allocated arrays.
                    Select Case Buss(i).Type
                        Case BusType.LoadBus
                            dP(i) = Buss(i).S(saatindex).Real - Pp
                            dQ(i) = Buss(i).S(saatindex).Imaginary - Pq
                        Case BusType.PVBus
                            dP(i) = Buss(i).S(saatindex).Real - Pp
                    End Select
                    If False AndAlso solvedIterationNo > 1 Then
                        Select Case Buss(i).Type
                            Case BusType.PVBus
                                If Pq > Buss(i).MaxVar Then
                                    Buss(i).V -= 0.01
                                End If
                                If Pq < Buss(i).MinVar Then
                                    Buss(i).V += 0.01
                                End If
                        End Select
                    End If
                Next
                ' ReDim zeroes the Jacobian on each pass. Rows 0 to nPQ-1 hold the dP equations of
                ' BusTypes1, and rows from nPQ on hold the dQ equations of BusTypes2. Columns
                ' follow the same split, for angle and then magnitude corrections.
                ReDim dU(ndef, ndef)
                ' dP/dTheta block. On a diagonal entry every neighbour adds Vi·Vk·|Y|·sin(...). On
                ' an off-diagonal entry only the neighbour equal to b2 contributes, with mult = -1
                ' flipping its sign; if b2 is not a neighbour, the entry stays zero.
                For i = 1 To nPQ
                    Dim b1 As Object = BusTypes1(i - 1)
                    For j = 1 To nPQ
                        Dim b2 As Object = BusTypes1(j - 1)
                        Dim toplam As Double = 0
                        For l = 0 To Buss(b1).ConnectedBuses.Count - 1
                            Dim b0 As Object = Buss(b1).ConnectedBuses.Item(l)
                            If b1 <> b0 AndAlso (b1 = b2 Or b2 = b0) Then
                                mult = 1
                                If b0 = b2 Then
                                    mult = -1
                                End If
                                toplam += mult * Buss(b1).V * Buss(b0).V * Ybus(i_get(b1, b0)).Magnitude * Sin(Ybus(i_get(b1, b0)).Phase - Buss(b1).Theta + Buss(b0).Theta)
                            End If
                        Next
                        dU(i - 1, j - 1) = toplam
                    Next
                Next
                ' dP/dV block, placed in columns offset by nPQ. The b0 = b1 branch supplies the
                ' diagonal's 2·V·|Yii|·cos term of Yii's angle.
                For i = 1 To nPQ
                    Dim B1 As Object = BusTypes1(i - 1)
                    For j = 1 To nPV
                        Dim b2 As Object = BusTypes2(j - 1)
                        Dim toplam As Double = 0
                        For l = 0 To Buss(B1).ConnectedBuses.Count - 1
                            Dim b0 As Object = Buss(B1).ConnectedBuses.Item(l)
                            If b1 = b2 Or b2 = b0 Then
                                If b1 <> b0 Then
                                    ' dP/dV of a neighbour's voltage takes this bus's own
                                    ' voltage; the diagonal entry sums the neighbours'.
                                    toplam += Buss(If(b1 = b2, b0, b1)).V * Ybus(i_get(b1, b0)).Magnitude * Cos(Ybus(i_get(b1, b0)).Phase - Buss(b1).Theta + Buss(b0).Theta)
                                Else
                                    toplam += 2 * Buss(b1).V * Ybus(i_get(b1, b1)).Magnitude * Cos(Ybus(i_get(b1, b1)).Phase)
                                End If
                            End If
                        Next
                        Dim raw As Integer = i - 1
                        Dim col As Integer = j - 1 + nPQ
                        dU(raw, col) = toplam
                    Next
                Next
                ' dQ/dTheta block, with rows offset by nPQ. It uses cos in place of sin, and mult
                ' is -1 on the b2 neighbour, as in the first block.
                For i = 1 To nPV
                    Dim b1 As Object = BusTypes2(i - 1)
                    For j = 1 To nPQ
                        Dim b2 As Object = BusTypes1(j - 1)
                        Dim toplam As Double = 0
                        For l = 0 To Buss(b1).ConnectedBuses.Count - 1
                            Dim b0 As Object = Buss(b1).ConnectedBuses.Item(l)

                            If b1 <> b0 AndAlso (b1 = b2 Or b2 = b0) Then
                                mult = 1
                                If b2 = b0 Then
                                    mult = -1
                                End If
                                toplam += mult * Buss(b1).V * Buss(b0).V * Ybus(i_get(b1, b0)).Magnitude * Cos(Ybus(i_get(b1, b0)).Phase - Buss(b1).Theta + Buss(b0).Theta)
                            End If
                        Next
                        dU(i - 1 + nPQ, j - 1) = toplam
                    Next
                Next
                ' dQ/dV block in the lower right. The own-bus branch supplies −2·V·|Yii|·sin of
                ' Yii's angle.
                For i = 1 To nPV
                    Dim b1 As Object = BusTypes2(i - 1)
                    For j = 1 To nPV
                        Dim b2 As Object = BusTypes2(j - 1)
                        Dim toplam As Double = 0
                        For l = 0 To Buss(b1).ConnectedBuses.Count - 1
                            Dim b0 As Object = Buss(b1).ConnectedBuses.Item(l)
                            If b1 = b2 Or b2 = b0 Then
                                If b1 <> b0 Then
                                    ' dQ/dV of a neighbour's voltage takes this bus's own
                                    ' voltage; the diagonal entry sums the neighbours'.
                                    toplam += -Buss(If(b1 = b2, b0, b1)).V * Ybus(i_get(b1, b0)).Magnitude * Sin(Ybus(i_get(b1, b0)).Phase - Buss(b1).Theta + Buss(b0).Theta)
                                Else
                                    toplam += -2 * Buss(b1).V * Ybus(i_get(b1, b1)).Magnitude * Sin(Ybus(i_get(b1, b0)).Phase)
                                End If
                            End If
                        Next
                        Dim raw As Integer = i - 1 + nPQ
                        Dim col As Integer = j - 1 + nPQ
                        dU(raw, col) = toplam
                    Next
                Next
                ' Mismatch column in the same order as the Jacobian rows: dP for BusTypes1, then
                ' dQ for BusTypes2, each looked up by bus number.
                minmax = New Double(BusTypes1.Count - 1 + BusTypes2.Count, 0) {}
                Dim pointer As Integer = 0
                For i As Integer = 0 To BusTypes1.Count - 1
                    minmax(pointer, 0) = dP(BusTypes1(i))
                    pointer += 1
                Next
                For i As Integer = 0 To BusTypes2.Count - 1
                    minmax(pointer, 0) = dQ(BusTypes2(i))
                    pointer += 1
                Next
                ' The Newton step multiplies the inverse Jacobian by the mismatch column. AA's
                ' first nPQ rows are angle corrections and the remaining rows are voltage
                ' corrections, in list order.
                Dim AA(,) As Double = MatLib.Multiply(MatLib.Inv(dU), minmax)
                For i As Integer = 0 To BusTypes1.Count - 1
                    Dim bus As Integer = BusTypes1(i)
                    If Buss(bus).Type <> BusType.RefBus Then
                        Buss(bus).Theta += AA(i, 0)
                    End If
                Next

                ' Voltage corrections start after the angle rows, and row i belongs to BusTypes2(i
                ' − nPQ). Minv and Maxv receive the running extremes at that moment, so a bus
                ' visited early can hold narrower bounds than one visited later.
                For i = BusTypes1.Count To UBound(AA)
                    Dim bus As Integer = BusTypes2(i - BusTypes1.Count)
                    If Buss(bus).Type = BusType.LoadBus Then
                        Buss(bus).V += AA(i, 0)
                    End If
                    If Buss(bus).V < minV Then
                        minV = Buss(bus).V
                    End If
                    If Buss(bus).V > maxV Then
                        maxV = Buss(bus).V
                    End If
                    Buss(bus).Minv = minV
                    Buss(bus).Maxv = maxV
                Next
                ' mdp becomes the largest absolute mismatch of this pass, measured before the
                ' correction just applied.
                Dim mdp As Double = -1000000000000.0
                For i = 0 To UBound(minmax)
                    If Abs(minmax(i, 0)) > mdp Then
                        mdp = Abs(minmax(i, 0))
                    End If
                Next
                ' Convergence is recorded only by copying mdp into PTot. A largest mismatch of
                ' exactly zero leaves PTot at zero, and then only the iteration cap ends the loop.
                If mdp <= PowerMisMachFactor Then
                    PTot = mdp
                End If
                If solvedIterationNo > maxiterations Or PTot <> 0 Then ' limit of iteration is reached
                    Exit Do
                End If
            Loop
            ' The voltage extremes are stored as the first two components of a Vector for this
            ' hour.
            LossReport.MinMaxV(saatindex) = New Vector(minV, maxV, 0)
        Catch ex As Exception
            MsgBox(dil.dilOku.hatasahsim)
        End Try
    End Sub
    ''' <summary>
    ''' Turns the solved bus phasors into per-line powers and losses for hour saatindex.
    ''' Yukakisi_trafo runs after the Try block even when an exception was shown. A cancelled run
    ''' never reaches it, because Exit Sub returns first.
    ''' </summary>
    Public Sub YukAkisi(ByVal saatindex As Integer)
        Try
            If PowerAnalizCancelled Then Exit Sub
            nodeCount = ActiveDoc1.KapasitorOlustur.LineEuCount
            YukAkisiText = dil.dilOku.Akimhesabidevamediyor
            ' Both arrays are indexed by bus position in Buss, from 1 to nodeCount.
            Dim dS(,) As Complex = New Complex(nodeCount, nodeCount) {}
            ' ReDim discards earlier contents, so only entries written below for this hour are
            ' non-zero. A bus index above nodeCount throws, and the Catch reports it.
            ReDim LoadFlowS(nodeCount, nodeCount)
            Dim loadflowtotal As Double
            Dim loadflowcu As Double
            Dim loadfkowxl As Double
            ' Each line is visited from both of its ends, so LoadFlowS and dS get entries in both
            ' directions. The far end is whichever of Bus1 and Bus2 does not map to bar1.
            For bar1 As Integer = 1 To Buss.Count - 1
                For s As Integer = 0 To Buss(bar1).ConnectedLines.Count - 1
                    Dim j As Integer = Buss(bar1).ConnectedLines.Item(s)
                    Dim bar2 As Integer = 0
                    If BusIndex(PowerLine(j).Bus1) <> bar1 Then
                        bar2 = BusIndex(PowerLine(j).Bus1)
                    Else
                        bar2 = BusIndex(PowerLine(j).Bus2)
                    End If
                    ' Polar V and Theta become rectangular phasors, and LoadFlowS is
                    ' Vsender·(Vsender − Vreceiver)·Y scaled by sbase.
                    Dim VSender As New Complex(Buss(bar1).V * Cos(Buss(bar1).Theta), Buss(bar1).V * Sin(Buss(bar1).Theta))
                    Dim VReceiver As New Complex(Buss(bar2).V * Cos(Buss(bar2).Theta), Buss(bar2).V * Sin(Buss(bar2).Theta))
                    LoadFlowS(bar1, bar2) = VSender * (VSender - VReceiver) * Ybus(i_get(bar1, bar2)) * sbase
                    Dim Z As Double
                    ' dS takes the magnitude of the voltage difference times the admittance,
                    ' squares it, and multiplies by 1/Y, sbase and 3. For |ΔV·Y| = 0.1, Y = 1 and
                    ' sbase = 10, this gives 0.01·1·10·3 = 0.3.
                    Dim deltaV As Complex = (VReceiver - VSender) * Ybus(i_get(bar2, bar1))
                    Z = deltaV.Magnitude
                    dS(bar1, bar2) = 1 / (Ybus(i_get(bar2, bar1))) * Z ^ 2 * sbase * 3
                Next
            Next
            ' The report header is built by joining dil.dilOku strings before any rows are added.
            YukAkisiText = YukAkisiText & dil.dilOku.UcGosterge
            YukAkisiText = YukAkisiText & dil.dilOku.YanaYaz
            YukAkisiText = YukAkisiText & dil.dilOku.UkGosterge
            YukAkisiText = YukAkisiText & dil.dilOku.YanaYaz
            YukAkisiText = YukAkisiText & dil.dilOku.YukAkisiBaslik

            ' A row is written only when LoadFlowS(i, j) has a negative real part. It is paired
            ' with dS(j, i), the loss computed when j was the sending end. Each row shows the
            ' flow's magnitude, negated real part and imaginary part, then the loss's negated
            ' magnitude, real part and imaginary part.
            For i = 1 To nodeCount
                For j = 1 To nodeCount
                    If (i <> j AndAlso LoadFlowS(i, j).Real < 0 AndAlso LoadFlowS(i, j).Magnitude <> 0) Then
                        loadfkowxl += dS(j, i).Real
                        loadflowcu += dS(j, i).Imaginary
                        ' loadflowtotal adds negated magnitudes, so it ends at zero or below,
                        ' while the real and imaginary sums keep their own signs.
                        loadflowtotal += -dS(j, i).Magnitude
                        YukAkisiText = YukAkisiText & dil.dilOku.YanaYaz & i & dil.dilOku.OUmitad & j & dil.dilOku.artand &
                            Math.Round(LoadFlowS(i, j).Magnitude, 2) & dil.dilOku.artand &
                            Math.Round(LoadFlowS(i, j).Real * -1, 2) & dil.dilOku.artand &
                            Math.Round(LoadFlowS(i, j).Imaginary, 2) & dil.dilOku.artand &
                            Math.Round(dS(j, i).Magnitude * -1, 4) & dil.dilOku.artand &
                            Math.Round(dS(j, i).Real, 4) & dil.dilOku.artand &
                            Math.Round(dS(j, i).Imaginary, 4)
                    End If
                Next
            Next
            YukAkisiText = YukAkisiText & dil.dilOku.UcGosterge
            YukAkisiText = YukAkisiText & dil.dilOku.UkGosterge
            YukAkisiText = YukAkisiText & dil.dilOku.topF
            YukAkisiText = YukAkisiText & dil.dilOku.topFBaslik
            ' Rounding affects only the text; LossReport below receives the unrounded sums.
            YukAkisiText += dil.dilOku.Toplamkayip & Math.Round(loadflowtotal, 4) & dil.dilOku.kvar & Math.Round(loadfkowxl, 4) & dil.dilOku.kvar & Math.Round(loadflowcu, 4) & dil.dilOku.kvar

            ' Totals are stored in the order total, real-part sum, imaginary-part sum.
            LossReport.LineLoss(saatindex) = New Vector(loadflowtotal, loadfkowxl, loadflowcu)
        Catch ex As Exception
            ' On error only the message is shown, and LossReport.LineLoss is left unchanged for
            ' this hour.
            MsgBox(ex.Message)
        End Try
        Yukakisi_trafo(saatindex)
    End Sub

End Class
End Namespace
