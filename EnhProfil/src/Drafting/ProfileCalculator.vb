' Computes profile values from an Enhsablon using lookup helpers keyed by region number and a
' cubic solver. RunAnalysis reads the active document's Enhsablon and a region number from the
' main form, and scales loads by 9.807. For each tabulated entry and each Y step of 5, it solves a
' cubic with SolveCubicRoot and copies one text row per step to the clipboard. A second pass
' repeats this for the entry nearest delta05 and replaces that clipboard text. ComputeBeamPoint
' builds on ComputeTableValues, which passes nine parameter pairs to the Enhsablon's Tn method.
Imports ObjLib

Namespace Drafting
Module ProfileCalculator
    ''' <summary>
    ''' Results leave this Sub only through the clipboard. The main form's DR.le must convert to
    ''' Integer, because CInt is applied to it for every region lookup.
    ''' </summary>
    Public Sub RunAnalysis()
        Dim b As Enhsablon = AppSession.ActiveDoc1.Ld
        Dim d As Object = AppSession.ActiveMainform1.DR.le
        ' f keeps 150 as the height passed to GetAllowableStress, because b1 is reused later to
        ' hold each kA24 entry.
        Dim b1 As Double = 150
        Dim f As Double = b1
        Dim g As Double = 9.807
        Dim h As Integer = 2
        Dim ZM As Double = b.ZM * b.S * g
        Dim k As Double = b.k
        Dim lx As Double = b.S
        Dim IEi As Double = b.IEi * g
        Dim IEs As Double = b.IEs * g
        Dim X As Double
        Dim Y_ As Double
        ' X feeds the (Y - X) terms and Y_ is the upper bound of the Ys loops. For example, region
        ' 2 returns (-15, 45), so Ys runs 5, 10, ..., 45, giving nine rows per table entry. An
        ' unknown region returns (0, 0), and the loops then produce no rows.
        Dim v = GetReferencePoint(CInt(d))
        X = v.X
        Y_ = v.Y
        Dim Y As Double = -5
        Dim P0 As Double = b.P0 * g
        ' This is the seismic factor at z = 100. Region 1 gives 0 here because 100 is not above
        ' 600, so P3 equals P0. Region 2 gives 0.2·√D, for example 0.8 for D = 16, before the g
        ' scaling.
        Dim P2 As Double = GetStressFactor(b, CInt(d), gerilimtip.sismik, 100) * g
        Dim P3 As Double = P0 + P2
        Dim P4 As Double = P0 + 2 * P2
        ' With f = 150, which is below 200, GetAllowableStress omits its K factor, and its limit
        ' value is always 53. For example, D = 10 gives 1.2 · 53 · 10 · 0.001 = 0.636 before
        ' multiplying by g.
        Dim T150 As Double = GetAllowableStress(b, CInt(d), f) * g
        Dim t150net As Double = Math.Sqrt(P0 ^ 2 + T150 ^ 2)

        If h = 5 Then
            Dim A1 As Double = GetCorrectedStress(b, CInt(d), gerilimtip.Vind, f) * g
            A1 = Math.Sqrt((P3 ^ 2) + (A1 ^ 2))
        End If
        Dim ZM24 As Double = ZM / P0
        Dim ZM1pW As Double = ZM / P3
        Dim ZMt150net As Double = ZM / t150net
        Dim ZMt150netp07 As Double = ZM / Math.Sqrt(P0 ^ 2 + (T150 * 0.7) ^ 2)
        Dim ZMt150netp04 As Double = ZM / Math.Sqrt(P0 ^ 2 + (T150 * 0.42) ^ 2)

        Y = 5

        Dim delta05 As Double
        delta05 = ZM24 * ZM1pW * Math.Sqrt(24 * k * (Y - X) / (ZM24 ^ 2 - ZMt150net ^ 2))

        Y = -5
        ' This assignment, with Y = -5, sets the delta05 that the kA24 comparisons use. Its
        ' denominator is 0 when P2 is 0 (region 1), which makes the Double result infinite or NaN.
        ' In that case b1 > delta05 is false for every entry, and the nearest-entry search keeps
        ' index 0.
        delta05 = ZM24 * ZM1pW * Math.Sqrt(24 * k * (Y - X) / (ZM24 ^ 2 - ZM1pW ^ 2))

        Dim dtheta05 As Double
        Y = 5
        dtheta05 = 1 / (lx * IEs * k)
        Y = -5
        dtheta05 = 1 / (lx * IEs * k)

        ' Row i of kAp24p07 lists the values paired with kA24(i), and zero cells are skipped by
        ' the t24sak <> 0 tests.
        Dim kA24() As Double = {87.81, 44.24, 149.13, 59.41}
        Dim kAp24p07 As Double(,) = {{76.93, 95.67, 0.0, 0.0, 0.0}, {44.24, 0.0, 0.0, 0.0, 0.0}, {185.82, 133.5, 106.3, 135.32, 0.0}, {59.41, 0.0, 0.0, 0.0, 0.0}}

        Dim IEm As Double = IEi
        Dim WI As Double = 0
        Dim eta_i As Double = 0
        Dim Zr As Integer = -5

        Dim Alternatifenhu24 As New List(Of String)
        ' The first pass covers every kA24 entry, with IEm = IEi.
        For kbt As Integer = 0 To kA24.Count - 1
            b1 = kA24(kbt)
            ' Entries above delta05 use Y = -5 with the larger load P3 and ZM1pW; the rest use Y =
            ' X with P0 and ZM24. For example, with delta05 = 100, the entry 149.13 takes the
            ' first branch and 87.81 takes the second.
            If b1 > delta05 Then
                Y = -5
                WI = P3
                eta_i = ZM1pW
            Else
                Y = X
                WI = P0
                eta_i = ZM24
            End If

            ' Ys steps by 5 up to and including Y_, and Zr is its integer form used in the (Y -
            ' Zr) term.
            For Ys As Double = 5 To Y_ Step 5
                Zr = CInt(Ys)
                Dim betha3 As Double = (1 / P0) * ((lx * IEm * b1 ^ 2 / (24 * eta_i ^ 2)) - (WI * eta_i) - lx * IEm * k * (Y - Zr))
                Dim betha1 As Double = 0
                Dim betha2 As Double = lx * IEm * b1 ^ 2 / (24 * P0)
                ' SolveCubicRoot(A6, A7, a9, ...) solves x³ + A6·x² + A7·x + a9 = 0, so this finds
                ' bt with bt³ + betha3·bt² − betha2 = 0, and btp rescales it by P0. A return of 0
                ' makes each A24 below infinite.
                Dim bt As Double = SolveCubicRoot(betha3, betha1, betha2 * -1, 0)
                Dim btp As Double = bt * P0
                ' Each row holds Delta, Y and t24max, followed by a tsak/A24 pair for each nonzero
                ' value in the entry's kAp24p07 row.
                Dim s As String = ("Delta= ") + CStr(b1) + " Y= " + CStr(Ys) + " t24max= " + CStr(btp)
                For lca_i As Integer = 0 To kAp24p07.GetLength(1) - 1
                    Dim t24sak As Double = kAp24p07(kbt, lca_i)
                    If t24sak <> 0 Then
                        ' As an example, t24sak = 44.24 with bt = 2 gives 1957.18 / 16 ≈ 122.3.
                        Dim A24 As Double = t24sak ^ 2 / (8 * bt)
                        s = s + " tsak= " + CStr(t24sak) + " A24= " + CStr(A24)
                    End If
                Next
                Alternatifenhu24.Add(s)
            Next
        Next
        Dim Alternatifenhu_26 As String() = Alternatifenhu24.ToArray
        ' The rows are joined under a fixed header with a line break after each, and SetText
        ' replaces whatever the clipboard held.
        Dim balt As String = "(SONUCLAR)" + vbCrLf
        For Each t24sak In Alternatifenhu24
            balt = balt + t24sak + Environment.NewLine
        Next
        My.Computer.Clipboard.SetText(balt)
        Alternatifenhu24 = Nothing

        ' The second pass uses IEs in place of IEi and covers only the kA24 entry closest to
        ' delta05.
        IEm = IEs
        ' This is a linear search starting from a large distance, and the strict < keeps the
        ' earlier index on a tie. For example, delta05 = 50 picks 44.24 (index 1, distance 5.76)
        ' over 59.41 (distance 9.41).
        Dim kAp24p07tabdi As Double = 10000000000.0
        Dim kAp24p07tabno As Integer = 0
        For i As Integer = 0 To kA24.Count - 1
            If Math.Abs(kA24(i) - delta05) < kAp24p07tabdi Then
                kAp24p07tabdi = Math.Abs(kA24(i) - delta05)
                kAp24p07tabno = i
            End If

        Next
        Dim Alternatifenhu_24 As New List(Of String)
        b1 = kA24(kAp24p07tabno)

        If b1 > delta05 Then
            Y = -5
            WI = P3
            eta_i = ZM1pW

        Else
            Y = X
            WI = P0

            eta_i = ZM24
        End If
        For Ys As Double = 5 To Y_ Step 5
            Zr = CInt(Ys)
            Dim betha3 As Double = (1 / P0) * ((lx * IEm * b1 ^ 2 / (24 * eta_i ^ 2)) - (WI * eta_i) - lx * IEm * k * (Y - Zr))
            Dim betha1 As Double = 0
            Dim betha2 As Double = lx * IEm * b1 ^ 2 / (24 * P0)
            Dim bt As Double = SolveCubicRoot(betha3, betha1, betha2 * -1, 0)
            Dim btp As Double = bt * P0
            Dim s As String = ("Delta= ") + CStr(b1) + " Y= " + CStr(Ys) + " t24max= " + CStr(btp)
            For lca_i As Integer = 0 To kAp24p07.GetLength(1) - 1
                Dim t24sak As Double = kAp24p07(kAp24p07tabno, lca_i)
                If t24sak <> 0 Then
                    Dim A24 As Double = t24sak ^ 2 / (8 * bt)
                    s = s + " tsak= " + CStr(t24sak) + " A24= " + CStr(A24)
                End If
            Next
            Alternatifenhu_24.Add(s)
        Next

        Dim Alternatifenhu_24arr As String() = Alternatifenhu_24.ToArray
        Dim balt_24 As String = "(SONUCLAR)" + vbCrLf
        For Each t24sak In Alternatifenhu_24
            balt_24 = balt_24 + t24sak + Environment.NewLine
        Next
        ' This overwrites the first pass's text, so after RunAnalysis returns, the clipboard holds
        ' only the nearest-entry rows.
        My.Computer.Clipboard.SetText(balt_24)
        Alternatifenhu_24 = Nothing

    End Sub
    ''' <summary>
    ''' p and q are the coefficients of the depressed cubic after substituting x = t − A6/3, and d
    ''' &gt; 0 means one real root while d &lt; 0 means three. With three roots, the function
    ''' returns the first positive candidate. It returns 0 if no candidate is positive or if d is
    ''' exactly 0. For example, A6 = 0, A7 = −7, a9 = 6 gives d ≈ −3.70, and the first formula
    ''' returns 1.
    ''' </summary>
    Function SolveCubicRoot(ByVal A6 As Double, ByVal A7 As Double, ByVal a9 As Double, ByVal a10 As Double) As Double
        'DEP-Fonksiyon kökünü nümerik olarak bulma
        'Parametreler:
        '   kökü bulunacak denklem katsayıları
        'Dönen Değer:
        '   denklemin kökü

        Dim p, q, d, U, V As Double, r42 As Double
        p = A7 - A6 ^ 2 / 3
        q = 2 * (A6 ^ 3) / 27 - (A6 * A7) / 3 + a9
        d = q ^ 2 / 4 + p ^ 3 / 27
        If d > 0 Then
            U = (-q / 2 + Math.Sqrt(d))
            V = (-q / 2 - Math.Sqrt(d))
            r42 = U ^ (1 / 3) + V ^ (1 / 3) - (A6 / 3)
            Return r42
        End If
        If d < 0 Then
            ' d < 0 forces p < 0, so √(−p) is real in this trigonometric root formula, and each
            ' candidate is shifted back by A6/3.
            r42 = 2 / Math.Sqrt(3) * Math.Sqrt(-p) * Math.Sin(1 / 3 * Math.Asin(3 * Math.Sqrt(3) * q / (2 * Math.Sqrt(-p) ^ 3))) - A6 / 3
            If (r42) > 0 Then
                Return r42
            Else
                'İkinci kökle hesapla
                r42 = -2 / Math.Sqrt(3) * Math.Sqrt(-p) * Math.Sin(1 / 3 * Math.Asin(3 * Math.Sqrt(3) * q / (2 * (Math.Sqrt(-p)) ^ 3)) + Math.PI / 3) - A6 / 3
                If (r42) > 0 Then
                    Return r42
                Else
                    r42 = 2 / Math.Sqrt(3) * Math.Sqrt(-p) * Math.Cos(1 / 3 * Math.Asin(3 * Math.Sqrt(3) * q / (2 * (Math.Sqrt(-p)) ^ 3)) + Math.PI / 6) - A6 / 3
                    If (r42) > 0 Then
                        Return r42
                    End If
                End If
            End If
        End If
        Return 0
    End Function
    ''' <summary>
    ''' The coefficients bc and cc are built from the Object arguments by late-bound arithmetic, and
    ''' the function then solves x³ + bc·x² + cc = 0. With no x term, p = −bc²/3 and q = 2·bc³/27 +
    ''' cc, written here as bc³/13.5.
    ''' </summary>
    Function SolveCubicRootObjects(ByVal A6 As Object, ByVal A7 As Object, ByVal a9 As Object, ByVal a10 As Object, ByVal a18 As Object, ByVal a19 As Object, ByVal a20 As Object, ByVal a21 As Object, ByVal a22 As Object) As Double
        'A-Fonksiyon kökünü nümerik olarak bulma
        'Parametreler:
        '   kökü bulunacak denklem katsayıları
        'Dönen Değer:
        '   denklemin kökü

        Dim p, q, d, U, V As Double, r42 As Double
        Dim bc As Double = CDbl(a21 * a20 * a19 ^ 2 * a9 ^ 2 / 24 / A6 ^ 2 - A6 + a21 * a22 * a20 * (a10 - A7))
        Dim cc As Double = CDbl(-a21 * a20 * a18 ^ 2 * a19 ^ 2 / 24)
        q = bc ^ 3 / 13.5 + cc
        p = -bc ^ 2 / 3
        d = q ^ 2 / 4 + p ^ 3 / 27
        If d > 0 Then
            U = (-q / 2 + Math.Sqrt(d))
            V = (-q / 2 - Math.Sqrt(d))
            ' For a negative U or V, the cube root is taken of the magnitude and then negated,
            ' since -U ^ (1/3) parses as -(U ^ (1/3)). For example, U = −8 becomes −2.
            If U > 0 Then
                U = U ^ (1 / 3)
            Else
                U = -U
                U = -U ^ (1 / 3)
            End If
            If V > 0 Then
                V = V ^ (1 / 3)
            Else
                V = -V
                V = -V ^ (1 / 3)
            End If
            r42 = U + V - (bc / 3)
            Return r42
        Else
            ' When d ≤ 0, Atan(xi / √(1 − xi²)) equals Asin(xi) for |xi| < 1, and the root comes
            ' from the cosine formula shifted by bc/3.
            Dim xi As Double = -(13.5 * cc / bc ^ 3 + 1)
            Dim teta As Double = (-Math.Atan(xi / Math.Sqrt(-xi ^ 2 + 1)) + 1.5707795) / 3
            r42 = 2 * Math.Sqrt(-(p / 3)) * Math.Cos(teta) - bc / 3
            Return r42
        End If
    End Function
    ''' <summary>
    ''' The same region lookups as RunAnalysis are used, but load1 = 1, so nothing is scaled by g.
    ''' The returned X is the first ComputeTableValues result.
    ''' </summary>
    Function ComputeBeamPoint(ByVal z As Double, ByVal ENH As Enhsablon) As Vector
        Dim bolgeno As Integer = ENH.bolgeno
        Dim a_ort As Double = ENH.a_ort
        Dim load1 As Double = 1
        Dim h As Integer = 2
        Dim station As Double
        Dim ZM24 As Double = ENH.ZM * ENH.S * load1
        Dim K As Double = ENH.k
        Dim lx As Double = ENH.S
        Dim IEi As Double = ENH.IEi
        Dim IEs As Double = ENH.IEs * load1

        Dim v As Vector = GetReferencePoint(bolgeno)

        station = -5
        Dim p0 As Double = ENH.P0 * load1

        Dim p2_100sismik As Double = GetStressFactor(ENH, bolgeno, gerilimtip.sismik, 100) * load1

        Dim p2_130 As Double = GetAllowableStress(ENH, bolgeno, z) * load1

        Dim p3_100 As Double = p0 + p2_100sismik
        Dim p4_150 As Double = Math.Sqrt((p0 ^ 2) + (p2_130 ^ 2))

        Dim ZM08Tmax As Double = ZM24 / p0

        If h = 5 Then

            Dim ZM08Tmaxp07plusV As Double = GetCorrectedStress(ENH, bolgeno, gerilimtip.Vind, z) * load1
            ZM08Tmaxp07plusV = Math.Sqrt((p3_100 ^ 2) + (ZM08Tmaxp07plusV ^ 2))
        End If

        Dim ZM08Tmaxp07 As Double = ZM24 / Math.Sqrt(p0 ^ 2 + (p2_130 * 0.7) ^ 2)
        Dim ZM08Tmaxp07p042 As Double = ZM24 / Math.Sqrt(p0 ^ 2 + (p2_130 * 0.42) ^ 2)

        Dim ZM08Tmaxp07plusW As Double = ZM24 / (p3_100)
        Dim ZM08Tmaxp07plusW4 As Double = ZM24 / (p4_150)

        ' Only element 0 is used here, which comes from Tn with WIfirst = -5 and Get_Pn column 4.
        Dim WA As Double = ComputeTableValues(ENH)(0)

        Dim dtheta15 As Double
        Dim WI As Double

        ' Evaluation runs left to right: 1 / (lx·IEs·K), times ZM08Tmaxp07plusW, times
        ' p2_100sismik, then station (±5) is added. For region 1 the seismic factor at z = 100 is
        ' 0, so dtheta15 is exactly 5.
        If bolgeno = 1 Then
            station = 5
            dtheta15 = 1 / (lx * IEs * K) * ZM08Tmaxp07plusW * p2_100sismik + station
        Else
            station = -5
            dtheta15 = 1 / (lx * IEs * K) * ZM08Tmaxp07plusW * p2_100sismik + station
        End If

        Return New Vector(WA, dtheta15, 0)
    End Function
    ''' <summary>
    ''' Returns nine values in a fixed order, one per Wifirstarray position. Each value comes from
    ''' ENH.Tn with the same Tmax, Zr, W, a_ort, IEs, S and k, and a varying WIfirst/WI pair.
    ''' ComputeBeamPoint depends on this order.
    ''' </summary>
    Function ComputeTableValues(ByVal ENH As Enhsablon) As List(Of Double)
        Dim bolgeno As Integer = ENH.bolgeno
        Dim load1 As Double = 1
        Dim h As Integer = 2
        Dim ZM24 As Double = ENH.ZM * ENH.S * load1
        Dim K As Double = ENH.k
        Dim lx As Double = ENH.S
        Dim IEi As Double = ENH.IEi
        Dim IEs As Double = ENH.IEs

        Dim v As Vector = GetReferencePoint(bolgeno)
        Dim P0 As Double = ENH.P0 * load1
        Dim P2_100sismik As Double = GetStressFactor(ENH, bolgeno, gerilimtip.sismik, 100) * load1

        Dim P3_100sismik As Double = P0 + P2_100sismik

        Dim ye As Double = ENH.a_ort
        Dim p2_ye As Double = GetAllowableStress(ENH, bolgeno, ye) * load1
        Dim p4_150 As Double = Math.Sqrt((P0 ^ 2) + (p2_ye ^ 2))

        Dim ZM08Tmax As Double = ZM24 / P0

        If h = 5 Then

            Dim ZM08Tmaxp07plusV As Double = GetCorrectedStress(ENH, bolgeno, gerilimtip.Vind, ye) * load1
            ZM08Tmaxp07plusV = Math.Sqrt((P3_100sismik ^ 2) + (ZM08Tmaxp07plusV ^ 2))
        End If

        Dim ZM08Tmaxp07 As Double = ZM24 / Math.Sqrt(P0 ^ 2 + (p2_ye * 0.7) ^ 2)
        Dim ZM08Tmaxp07p042 As Double = ZM24 / Math.Sqrt(P0 ^ 2 + (p2_ye * 0.42) ^ 2)
        Dim ZM1pW As Double = ZM24 / (P0 + P2_100sismik)
        Dim ZMT150net As Double = ZM24 / (p4_150)

        Dim Tmax As Double = ENH.tmax
        ' Region 1 replaces ENH.tmax with S · ZM_1bolge, and the next lines also give it Zr = +5
        ' instead of −5.
        If bolgeno = 1 Then Tmax = ENH.S * ENH.ZM_1bolge
        Dim IEs_k As Double = ENH.IEs
        Dim a_ort_k As Double = ENH.a_ort
        Dim W As Double = P0 + P2_100sismik

        Dim WI As Double = 0
        Dim Zr As Double = 5
        If bolgeno <> 1 Then Zr = -5
        Dim WIk As Double = v.X
        Dim Zrk As Double = v.Y

        ' Positions 2, 6 and 7 come from the region's reference point. The Select below pairs
        ' positions 0 through 8 with Get_Pn columns 4, 5, 0, 0, 1, 2, 3, 0, 0, using row bolgeno −
        ' 1.
        Dim Wifirstarray() As Double = {-5, -5, WIk, 5, 5, 5, Zrk, Zrk, 15}
        Dim Sonucical As New List(Of Double)
        For i As Integer = 0 To Wifirstarray.Count - 1
            Dim WIfirst As Double = Wifirstarray(i)
            Select Case i
                Case 0
                    WI = ENH.Get_Pn(ENH, bolgeno - 1, 4)
                Case 1
                    WI = ENH.Get_Pn(ENH, bolgeno - 1, 5)
                Case 2
                    WI = ENH.Get_Pn(ENH, bolgeno - 1, 0)
                Case 3
                    WI = ENH.Get_Pn(ENH, bolgeno - 1, 0)
                Case 4
                    WI = ENH.Get_Pn(ENH, bolgeno - 1, 1)
                Case 5
                    WI = ENH.Get_Pn(ENH, bolgeno - 1, 2)
                Case 6
                    WI = ENH.Get_Pn(ENH, bolgeno - 1, 3)
                Case 7
                    WI = ENH.Get_Pn(ENH, bolgeno - 1, 0)
                Case 8
                    WI = ENH.Get_Pn(ENH, bolgeno - 1, 0)
            End Select
            ' Tn returns an Object, and CDbl throws if the result cannot convert.
            Dim Tn As Object = ENH.Tn(Tmax, Zr, W, WIfirst, WI, a_ort_k, IEs_k, lx, K)
            Sonucical.Add(CDbl(Tn))

        Next
        Return Sonucical
    End Function
    ''' <summary>
    ''' Multiplies √D by a factor that depends on the region, and z matters only for regions 1 to 3,
    ''' through strict thresholds of 600, 900 and 1800. Regions outside 1 to 5 return 0. For
    ''' example, D = 16, region 3 and z = 2000 give 0.5 · 4 = 2.
    ''' </summary>
    Function GetStressFactor(ByVal ENH As Enhsablon, ByVal bolgeno As Integer, ByVal x As gerilimtip, ByVal z As Double) As Double
        Dim At As Double
        Dim Di As Double = ENH.D
        Select Case bolgeno
            Case 1
                If x = gerilimtip.Vind Then
                    At = 0.2 * Math.Sqrt(Di)
                ElseIf z > 600 Then
                    At = 0.2 * Math.Sqrt(Di)
                Else
                    At = 0
                End If
            Case 2
                If z > 900 Then
                    At = 0.3 * Math.Sqrt(Di)
                Else
                    At = 0.2 * Math.Sqrt(Di)
                End If
            Case 3
                If z > 1800 Then
                    At = 0.5 * Math.Sqrt(Di)
                Else
                    At = 0.3 * Math.Sqrt(Di)
                End If
            Case 4
                At = 0.5 * Math.Sqrt(Di)
            Case 5
                At = 1.2 * Math.Sqrt(Di)
            Case Else
                At = 0
        End Select
        Return At
    End Function

    ''' <summary>
    ''' Tperm = pi · P · D · 0.001, multiplied by K only when h1 ≥ 200. P is always 53 because H =
    ''' 20 is passed. For example, h1 = 400 and D = 20 give K = 0.8, pi = 1, and a result of 0.848.
    ''' </summary>
    Function GetAllowableStress(ByVal ENH As Enhsablon, ByVal bolgeno As Integer, ByVal h1 As Double) As Double
        Dim Tperm As Double = 0

        Dim Di As Double = ENH.D
        Dim K As Double
        ' K is computed before the h1 test, so for h1 = 0 it is infinite but goes unused.
        K = 0.6 + (80 / (h1))
        Dim pi As Double = GetMaterialFactor(7, Di)
        Dim P As Double = GetLimitValue(1, 20, h1)
        If h1 < 200 Then
            Tperm = pi * P * Di * 0.001
        Else
            Tperm = K * pi * P * Di * 0.001
        End If
        Return Tperm
    End Function
    ''' <summary>
    ''' Only selector 7 depends on d, with inclusive bounds: d = 12.5 gives 1.2 and d = 15.8 gives
    ''' 1.1. Unknown selectors give 0.
    ''' </summary>
    Function GetMaterialFactor(ByVal o As Integer, Optional ByVal d As Double = 0) As Double
        Select Case o
            Case 1
                Return 1.6
            Case 2
                Return 2.8
            Case 3
                Return 1.2
            Case 4
                Return 2.1
            Case 5
                Return 0.7
            Case 6
                Return 1
            Case 7 '(d/s)
                If d <= 12.5 Then
                    Return 1.2
                ElseIf d <= 15.8 Then
                    Return 1.1
                Else
                    Return 1
                End If
            Case Else
                Return 0
        End Select
    End Function
    ''' <summary>
    ''' Ranges are tested in order, so a shared bound such as 15 falls in the lower band. H outside
    ''' 0 to 200, or y other than 0 or 1, falls through to 0.
    ''' </summary>
    Function GetLimitValue(ByVal y As Integer, ByVal H As Double, ByVal f As Double) As Double
        Select Case y
            Case 0
                Select Case H
                    Case 0 To 15
                        Return 55
                    Case 15 To 40
                        Return 70
                    Case 40 To 100
                        Return 90
                    Case 100 To 150
                        Return 115
                    Case 150 To 200
                        Return 125
                End Select
            Case 1
                Select Case H
                    Case 0 To 15
                        If f < 200 Then
                            Return 44
                        Else
                            Return 53
                        End If
                    Case 15 To 40
                        Return 53
                    Case 40 To 100
                        Return 68
                    Case 100 To 150
                        Return 86
                    Case 150 To 200
                        Return 95
                End Select
        End Select
        Return 0
    End Function
    ''' <summary>
    ''' For Vind, the result is GetAllowableStress for the same region and z.
    ''' </summary>
    Function GetCorrectedStress(ByVal ENH As Enhsablon, ByVal bolgeno As Integer, ByVal env As gerilimtip, ByVal z As Double) As Double
        If env <> gerilimtip.Vind Then Return 0
        Dim Tf As Double
        Dim Di As Double = ENH.D
        Select Case bolgeno
            Case 2
                Tf = Math.Sqrt((Di ^ 2) + (424 * Math.Sqrt(Di)))
            Case 3
                Tf = Math.Sqrt((Di ^ 2) + (637 * Math.Sqrt(Di)))
            Case 4
                Tf = Math.Sqrt((Di ^ 2) + (1061 * Math.Sqrt(Di)))
            Case 5
                Tf = Math.Sqrt((Di ^ 2) + (2547 * Math.Sqrt(Di)))
            Case 1
        End Select
        Return GetAllowableStress(ENH, bolgeno, z)
    End Function


    ''' <summary>
    ''' Regions 4 and 5 share one point, and any other value gives the origin.
    ''' </summary>
    Function GetReferencePoint(ByVal o As Integer) As Vector
        Select Case o
            Case 1
                Return New Vector(-10, 50, 0)
            Case 2
                Return New Vector(-15, 45, 0)
            Case 3
                Return New Vector(-25, 40, 0)
            Case 4
                Return New Vector(-30, 40, 0)
            Case 5
                Return New Vector(-30, 40, 0)
            Case Else
                Return New Vector(0, 0, 0)
        End Select
    End Function
End Module

End Namespace
