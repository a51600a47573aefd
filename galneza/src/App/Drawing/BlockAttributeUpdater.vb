' Holds shared lookup tables and three helpers for drawing work. Most tables are string arrays
' filled once from AttributeKeys getters, plus seven ascending Double size series. ApplyLayer
' reaches the active document only through late-bound CallByName chains. It switches a layer when
' a lookup keyed by g returns True, copies the attributes of the first collection item to the main
' form, and then refreshes the layer view. GetSizeLabels turns one size series into strings, and
' CalculateConductorVector builds a Vector from a conductor type and numeric inputs.
Imports ObjLib
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace App.Drawing
Partial Module BlockAttributeUpdater

    ''' <summary>
    ''' These are module-level fields, so one tree, node and text are shared by all callers and
    ''' persist between calls.
    ''' </summary>
    Public NodeTree As New TreeView
    Public CurrentTreeNode As TreeNode
    Public CurrentTreeText As String
    Public PrimaryLayerNames As String() = {App2.AttributeKeys.qf(), App2.AttributeKeys.qG()}
    Public LayerNameList As String() = {App2.AttributeKeys.im(), App2.AttributeKeys.Is(), App2.AttributeKeys.gM(), App2.AttributeKeys.Jc(), App2.AttributeKeys.It(), App2.AttributeKeys.DN(), App2.AttributeKeys.go(), App2.AttributeKeys.qg(), App2.AttributeKeys.gr(), App2.AttributeKeys.gQ(), App2.AttributeKeys.qH(), App2.AttributeKeys.gR(), App2.AttributeKeys.pL(), App2.AttributeKeys.pl(), App2.AttributeKeys.qh(), App2.AttributeKeys.qI(), App2.AttributeKeys.qi(), App2.AttributeKeys.qJ(), App2.AttributeKeys.qj(), App2.AttributeKeys.qK()}
    Public LinetypeNames As String() = {App2.AttributeKeys.qk(), App2.AttributeKeys.cK(), App2.AttributeKeys.qL(), App2.AttributeKeys.ck(), App2.AttributeKeys.ql()}
    Public TextStyleNames As String() = {App2.AttributeKeys.hA(), App2.AttributeKeys.hz(), App2.AttributeKeys.ha()}
    ''' <summary>
    ''' Each of these 17 keys matches exactly one Case in GetSizeLabels, so every entry selects a
    ''' size series there.
    ''' </summary>
    Public SizeKeyNames As String() = {App2.AttributeKeys.qM(), App2.AttributeKeys.IR(), App2.AttributeKeys.iG(), App2.AttributeKeys.ig(), App2.AttributeKeys.iH(), App2.AttributeKeys.ih(), App2.AttributeKeys.iI(), App2.AttributeKeys.ii(), App2.AttributeKeys.iJ(), App2.AttributeKeys.ij(), App2.AttributeKeys.iK(), App2.AttributeKeys.Ir(), App2.AttributeKeys.ik(), App2.AttributeKeys.iL(), App2.AttributeKeys.il(), App2.AttributeKeys.iM(), App2.AttributeKeys.im()}
    Public HatchNameList As String() = {App2.AttributeKeys.qm(), App2.AttributeKeys.qN(), App2.AttributeKeys.qn(), App2.AttributeKeys.qO(), App2.AttributeKeys.IR(), App2.AttributeKeys.qo(), App2.AttributeKeys.iG(), App2.AttributeKeys.qP(), App2.AttributeKeys.ig(), App2.AttributeKeys.qp()}
    Public BlockNames As String() = {App2.AttributeKeys.IR(), App2.AttributeKeys.iG(), App2.AttributeKeys.ig(), App2.AttributeKeys.iH(), App2.AttributeKeys.ih(), App2.AttributeKeys.iI(), App2.AttributeKeys.ii(), App2.AttributeKeys.iJ(), App2.AttributeKeys.ij(), App2.AttributeKeys.iK(), App2.AttributeKeys.Ir()}
    ''' <summary>
    ''' Built from the same three keys as TextStyleNames but as a separate array, so writing to one
    ''' leaves the other unchanged.
    ''' </summary>
    Public BlockAliases As String() = {App2.AttributeKeys.hA(), App2.AttributeKeys.hz(), App2.AttributeKeys.ha()}
    Public ColorNames As String() = {App2.AttributeKeys.qQ(), App2.AttributeKeys.qq(), App2.AttributeKeys.qR(), App2.AttributeKeys.qr()}
    ''' <summary>
    ''' Same four keys as ColorNames in a separate array instance, so edits to either do not show in
    ''' the other.
    ''' </summary>
    Public ColorNamesCopy As String() = {App2.AttributeKeys.qQ(), App2.AttributeKeys.qq(), App2.AttributeKeys.qR(), App2.AttributeKeys.qr()}
    Public ObjectTypeNames As String() = {App2.AttributeKeys.qS(), App2.AttributeKeys.qs(), App2.AttributeKeys.qT(), App2.AttributeKeys.qt(), App2.AttributeKeys.qU(), App2.AttributeKeys.qu(), App2.AttributeKeys.qV(), App2.AttributeKeys.qv(), App2.AttributeKeys.qW(), App2.AttributeKeys.qw(), App2.AttributeKeys.qX(), App2.AttributeKeys.qx(), App2.AttributeKeys.qY(), App2.AttributeKeys.qy(), App2.AttributeKeys.qZ(), App2.AttributeKeys.qz(), App2.AttributeKeys.RA(), App2.AttributeKeys.Ra(), App2.AttributeKeys.RB(), App2.AttributeKeys.Rb(), App2.AttributeKeys.RC(), App2.AttributeKeys.Rc(), App2.AttributeKeys.RD(), App2.AttributeKeys.Rd(), App2.AttributeKeys.RE(), App2.AttributeKeys.Re(), App2.AttributeKeys.RF(), App2.AttributeKeys.Rf(), App2.AttributeKeys.RG(), App2.AttributeKeys.Rg(), App2.AttributeKeys.RH(), App2.AttributeKeys.Rh(), App2.AttributeKeys.RI(), App2.AttributeKeys.Ri(), App2.AttributeKeys.RJ()}
    ''' <summary>
    ''' Values step by 0.5 up to 4 and by 1 after that. Each later series starts at the same or a
    ''' higher value and ends at the same or a lower one, so series 1 runs from 1.5 to 35 and series
    ''' 7 from 6 to 25.
    ''' </summary>
    Public SizesSeries1 As Double() = {1.5, 2, 2.5, 3, 3.5, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35}
    Public SizesSeries2 As Double() = {2, 2.5, 3, 3.5, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35}
    Public SizesSeries3 As Double() = {2, 2.5, 3, 3.5, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33}
    Public SizesSeries4 As Double() = {3, 3.5, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29, 30}
    Public SizesSeries5 As Double() = {3, 3.5, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26}
    Public SizesSeries6 As Double() = {4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26}
    Public SizesSeries7 As Double() = {6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25}
    Private BasePoint As Vector

    ''' <summary>
    ''' g is passed as the argument to both keyed lookups below. Nothing happens when ActiveDoc1 is
    ''' Nothing.
    ''' </summary>
    Public Sub ApplyLayer(g As String)
        If ActiveDocumentHost.ActiveDoc1 IsNot Nothing Then
            ' The Boolean lookup guards the second lookup, so the Layers object is fetched and
            ' assigned only when the first call reports True for g.
            If CBool(CallByName(CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.aM(), CallType.Get), App2.AttributeKeys.am(), CallType.Get), App2.AttributeKeys.hW(), CallType.Get, g)) Then
                Dim h As Layers = CType(CallByName(CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.aM(), CallType.Get), App2.AttributeKeys.am(), CallType.Get), App2.AttributeKeys.hw(), CallType.Get, g), Layers)
                CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.aM(), CallType.Get), App2.AttributeKeys.hX(), CallType.Let, h)
                ' The collection is read from the object only after the assignment above, and its
                ' count must be above zero before item 0 is taken.
                If CallByName(CallByName(CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.aM(), CallType.Get), App2.AttributeKeys.hX(), CallType.Get), App2.AttributeKeys.eq(), CallType.Get), App2.AttributeKeys.Rj(), CallType.Get) > 0 Then
                    Dim j As Object = CallByName(CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.aM(), CallType.Get), App2.AttributeKeys.hX(), CallType.Get), App2.AttributeKeys.eq(), CallType.Get, 0)
                    ' Item 0 must be an IntPtr made from an allocated GCHandle, because FromIntPtr
                    ' throws on IntPtr.Zero. The handle is not freed here, so its lifetime stays
                    ' with whoever allocated it.
                    Dim handle As GCHandle = GCHandle.FromIntPtr(CType(j, IntPtr))
                    Dim entity As Entity = CType(handle.Target, Entity)
                    ' Only polylines and block inserts pass their Attributes to the main form. Any
                    ' other entity type leaves the form unchanged.
                    Select Case entity.Type
                        Case EntityType.PolyLine
                            Dim k As PolyLineObj = CType(entity, PolyLineObj)
                            CallByName(CallByName(ActiveDocumentHost.ActiveMainform1, App2.AttributeKeys.CH(), CallType.Get), App2.AttributeKeys.RK(), CallType.Let, k.Attributes)
                        Case EntityType.Insert
                            Dim m As BlockInsert = CType(entity, BlockInsert)
                            CallByName(CallByName(ActiveDocumentHost.ActiveMainform1, App2.AttributeKeys.CH(), CallType.Get), App2.AttributeKeys.RK(), CallType.Let, m.Attributes)
                    End Select
                End If
            End If
            ' Runs whenever a document is active, even when the layer check failed or the
            ' collection was empty.
            ActiveDocumentHost.formag.layerupdate()
        End If
    End Sub

    ''' <summary>
    ''' Returns the size series for key h as strings only when g equals the Rk key. Otherwise, or
    ''' when h matches no case, it returns the one-element default array.
    ''' </summary>
    Public Function GetSizeLabels(g As String, h As String) As String()
        Dim i As String() = {App2.AttributeKeys.ai()}
        Dim j As String = g
        Select Case j
            Case App2.AttributeKeys.Rk()
                Dim k As New List(Of String)
                Dim m As Object = Nothing
                Dim n As String = h
                Select Case n
                    Case App2.AttributeKeys.qM(), App2.AttributeKeys.IR(), App2.AttributeKeys.iG()
                        m = SizesSeries1
                    Case App2.AttributeKeys.ig(), App2.AttributeKeys.iH(), App2.AttributeKeys.ih()
                        m = SizesSeries2
                    Case App2.AttributeKeys.iI(), App2.AttributeKeys.ii()
                        m = SizesSeries3
                    Case App2.AttributeKeys.iJ(), App2.AttributeKeys.ij()
                        m = SizesSeries4
                    Case App2.AttributeKeys.iK()
                        m = SizesSeries5
                    Case App2.AttributeKeys.Ir(), App2.AttributeKeys.ik()
                        m = SizesSeries6
                    Case App2.AttributeKeys.iL(), App2.AttributeKeys.il(), App2.AttributeKeys.iM(), App2.AttributeKeys.im()
                        m = SizesSeries7
                End Select
                If m IsNot Nothing Then
                    ' The loop bound is a property of the array read late-bound through the Rs
                    ' key, and m(q) is a late-bound index. For example, h equal to iK() picks
                    ' SizesSeries5 and yields 25 labels, "3", "3.5", "4" and on up to "26".
                    For q As Object = 0 To CallByName(m, App2.AttributeKeys.Rs(), CallType.Get) - 1
                        ' CStr formats with the current culture, so 2.5 can become "2,5" where a
                        ' comma is the decimal separator.
                        k.Add(CStr(m(q)))
                    Next
                    i = k.ToArray()
                End If
        End Select
        Return i
    End Function

    ''' <summary>
    ''' i picks the divisor l, j feeds p and is replaced by 20 when zero, and k switches the
    ''' cube-root formula for q.
    ''' </summary>
    Public Function CalculateConductorVector(g As IletkenType, h As Double, i As Boolean, j As Double, k As Boolean) As Vector
        Dim l As Double = 0.0
        Dim m As Double = 0.0
        Dim n As Double = 0.0
        If i Then
            l = 35
        Else
            l = 56
        End If
        Dim v As Double
        ' A type not listed leaves v, m and n at zero. Then o becomes infinite for a positive h,
        ' and q / n below becomes infinite too.
        Select Case g
            Case IletkenType.Essential_1X25
                v = 21.14
                m = 5.88
                n = 1.177
            Case IletkenType.Steel_Aluminyum_Kablo
                v = 42.49
                m = 8.34
                n = 1.3218
            Case IletkenType.Yalıtımli_Ethylen_Propilen_Kablosu
                v = 53.48
                m = 9.36
                n = 1.8745
            Case IletkenType.Yalıtımlı_Kablo
                v = 67.14
                m = 10.5
                n = 2.1028
            Case IletkenType.Izole_KisaPlastikIletken
                v = 26.69
                m = 7.14
                n = 1.5386
            Case IletkenType.Izole_EthylenPropylenIletken
                v = 53.52
                m = 10.11
                n = 2.1786
            Case IletkenType.BasicALproip
                v = 85.12
                m = 12.75
                n = 2.7476
            Case IletkenType.bakir50
                v = 134.87
                m = 16.28
                n = 6.6068
            Case IletkenType.bakir95
                v = 241.65
                m = 21.77
                n = 8.846
        End Select
        ' i picks the divisor 35 or 56 and v comes from the cable type. Example: h = 1000, i
        ' False, Steel_Aluminyum_Kablo gives 1000 / (56 * 42.49) = 0.4203.
        Dim o As Double = h / (l * v)
        ' Replacing a zero j with 20 keeps q, and so the logarithm's argument, from being zero for
        ' a zero input.
        If j = 0 Then
            j = 20
        End If
        Dim p As Double = j
        Dim q As Double = 0.0
        n /= 1000.0
        ' With k True, q is the cube root of p·p·2p, which is p times the cube root of 2.
        ' Otherwise it is p itself, and either way it is divided by 100. For example, p = 20 gives
        ' q = 0.2, or about 0.252 with k True.
        If k Then
            q = Math.Pow(p * p * (2 * p), 1.0 / 3)
            q /= 100.0
        Else
            q = Math.Pow(p * p * p, 1.0 / 3)
            q /= 100.0
        End If
        Dim r As Integer = 50
        ' Continuing with Steel_Aluminyum_Kablo, p = 20 and k False: n = 0.0013218, q / n ≈ 151.3
        ' and its log10 ≈ 2.180, so s ≈ 0.0010027.
        Dim s As Double = 4.6 * Math.Log10(q / n) * 0.0001
        ' t scales s by h and by 2π times r = 50. In the running example, h = 1000 gives 1 ×
        ' 314.16 × 0.0010027 ≈ 0.315.
        Dim t As Double = 0.001 * h * 2 * Math.PI * r * s
        Dim u As Double = m / 1000.0 / 2
        Dim w As Double = 0.0242 / Math.Log10(q / u)
        Dim x As Double = 0.0
        ' The third component is always 0.0, so only o and t vary. The running example returns
        ' about (0.4203, 0.315, 0).
        Return New Vector(o, t, x)
    End Function

End Module
End Namespace
