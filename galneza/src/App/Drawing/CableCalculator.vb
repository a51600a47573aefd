' Holds module-wide drawing state for the cable calculation and rebuilds it from the active
' drawing. RegenerateDrawing and RefreshActiveDoc each empty the block, primary line, secondary
' line and private label lists and repopulate them: RegenerateDrawing resets block values and
' calls LoadNetwork, while RefreshActiveDoc calls CollectConnectionData. Both then link polylines
' to blocks, and a linking failure shows a message and ends the method. On success
' RegenerateDrawing redraws blocks and primary lines, while RefreshActiveDoc invokes three
' late-bound methods on the active document. Because the lists are shared fields of a partial
' module, every part of the module and every caller works on the same instances.
Imports ObjLib

Namespace App.Drawing
Partial Module CableCalculator
    Public CarryingCurrent As Double
    ''' <summary>
    ''' Blocks, PrimaryLines and SecondaryLines are emptied at the start of both refresh methods, so
    ''' their contents last only until the next refresh. SpareBlocks is cleared by neither method,
    ''' so its entries carry over.
    ''' </summary>
    Public Blocks As New List(Of BlockInsert)
    Public PrimaryLines As New List(Of PolyLineObj)
    Public SecondaryLines As New List(Of PolyLineObj)
    Public SpareBlocks As New List(Of BlockInsert)
    ''' <summary>
    ''' Labels is private to the module and cleared together with the lists above, whereas the
    ''' public Labels2 is left untouched by both refresh methods.
    ''' </summary>
    Private Labels As New List(Of String)
    Public Labels2 As New List(Of String)
    Public CalculationLog As New List(Of String)
    Public ConnectionRecords As New List(Of String)
    Public ChainRecords As New List(Of String)
    Public Grids As New List(Of String(,))
    Public Notes As New List(Of String)


#Region "DB  for TORROZA"

    ''' <summary>
    ''' Twenty-five keys, each produced by one AttributeKeys call while the module is initialized,
    ''' kept in an Object array so they can be handed to late-bound code without conversion.
    ''' </summary>
    Public LookupKeys() As Object = {App2.AttributeKeys.Mp(), App2.AttributeKeys.MQ(), App2.AttributeKeys.Mq(), App2.AttributeKeys.MR(), App2.AttributeKeys.Mr(), App2.AttributeKeys.MS(), App2.AttributeKeys.Ms(), App2.AttributeKeys.MT(), App2.AttributeKeys.Mt(), App2.AttributeKeys.MU(), App2.AttributeKeys.Mu(), App2.AttributeKeys.MV(), App2.AttributeKeys.Mv(), App2.AttributeKeys.MW(), App2.AttributeKeys.Mw(), App2.AttributeKeys.MX(), App2.AttributeKeys.Mx(), App2.AttributeKeys.MY(), App2.AttributeKeys.My(), App2.AttributeKeys.MZ(), App2.AttributeKeys.Mz(), App2.AttributeKeys.mA(), App2.AttributeKeys.ma(), App2.AttributeKeys.mB(), App2.AttributeKeys.mb()}

    ''' <summary>
    ''' A two-dimensional string table whose rows each hold nine AttributeKeys values, filled once
    ''' at module initialization in declaration order. Several keys occur in more than one cell or
    ''' more than once in a row, so a lookup by cell value can match several positions.
    ''' </summary>
    Private CableTable(,) As String = New String(,) {
        {App2.AttributeKeys.mC(), App2.AttributeKeys.mc(), App2.AttributeKeys.mD(), App2.AttributeKeys.md(), App2.AttributeKeys.mE(), App2.AttributeKeys.[me](), App2.AttributeKeys.mF(), App2.AttributeKeys.mf(), App2.AttributeKeys.mG()},
        {App2.AttributeKeys.mg(), App2.AttributeKeys.mH(), App2.AttributeKeys.mh(), App2.AttributeKeys.mI(), App2.AttributeKeys.mi(), App2.AttributeKeys.mJ(), App2.AttributeKeys.mj(), App2.AttributeKeys.mK(), App2.AttributeKeys.mk()},
        {App2.AttributeKeys.mL(), App2.AttributeKeys.ml(), App2.AttributeKeys.mM(), App2.AttributeKeys.mm(), App2.AttributeKeys.mN(), App2.AttributeKeys.mn(), App2.AttributeKeys.mO(), App2.AttributeKeys.mo(), App2.AttributeKeys.mP()},
        {App2.AttributeKeys.mp(), App2.AttributeKeys.mQ(), App2.AttributeKeys.mq(), App2.AttributeKeys.mR(), App2.AttributeKeys.mr(), App2.AttributeKeys.mS(), App2.AttributeKeys.ms(), App2.AttributeKeys.mT(), App2.AttributeKeys.mt()},
        {App2.AttributeKeys.mU(), App2.AttributeKeys.mu(), App2.AttributeKeys.mV(), App2.AttributeKeys.mv(), App2.AttributeKeys.mW(), App2.AttributeKeys.mw(), App2.AttributeKeys.mX(), App2.AttributeKeys.mx(), App2.AttributeKeys.mY()},
        {App2.AttributeKeys.my(), App2.AttributeKeys.mZ(), App2.AttributeKeys.mz(), App2.AttributeKeys.NA(), App2.AttributeKeys.Na(), App2.AttributeKeys.NB(), App2.AttributeKeys.Nb(), App2.AttributeKeys.NC(), App2.AttributeKeys.Nc()},
        {App2.AttributeKeys.ND(), App2.AttributeKeys.Nd(), App2.AttributeKeys.NE(), App2.AttributeKeys.Ne(), App2.AttributeKeys.mZ(), App2.AttributeKeys.NF(), App2.AttributeKeys.Nf(), App2.AttributeKeys.mW(), App2.AttributeKeys.NG()},
        {App2.AttributeKeys.Ng(), App2.AttributeKeys.mX(), App2.AttributeKeys.mX(), App2.AttributeKeys.mY(), App2.AttributeKeys.NH(), App2.AttributeKeys.Nh(), App2.AttributeKeys.Nh(), App2.AttributeKeys.NI(), App2.AttributeKeys.NI()},
        {App2.AttributeKeys.Ni(), App2.AttributeKeys.NJ(), App2.AttributeKeys.NI(), App2.AttributeKeys.Nj(), App2.AttributeKeys.NK(), App2.AttributeKeys.Nk(), App2.AttributeKeys.NL(), App2.AttributeKeys.Nl(), App2.AttributeKeys.NM()},
        {App2.AttributeKeys.Nm(), App2.AttributeKeys.NN(), App2.AttributeKeys.mD(), App2.AttributeKeys.Nn(), App2.AttributeKeys.mE(), App2.AttributeKeys.NO(), App2.AttributeKeys.mF(), App2.AttributeKeys.No(), App2.AttributeKeys.mG()},
        {App2.AttributeKeys.NP(), App2.AttributeKeys.Np(), App2.AttributeKeys.mh(), App2.AttributeKeys.NQ(), App2.AttributeKeys.mi(), App2.AttributeKeys.Nq(), App2.AttributeKeys.mj(), App2.AttributeKeys.NR(), App2.AttributeKeys.mk()},
        {App2.AttributeKeys.Nr(), App2.AttributeKeys.NS(), App2.AttributeKeys.mM(), App2.AttributeKeys.Ns(), App2.AttributeKeys.mN(), App2.AttributeKeys.mq(), App2.AttributeKeys.mO(), App2.AttributeKeys.NT(), App2.AttributeKeys.mP()},
        {App2.AttributeKeys.Nt(), App2.AttributeKeys.NU(), App2.AttributeKeys.mq(), App2.AttributeKeys.Nu(), App2.AttributeKeys.mr(), App2.AttributeKeys.NV(), App2.AttributeKeys.ms(), App2.AttributeKeys.Nv(), App2.AttributeKeys.mt()},
        {App2.AttributeKeys.NW(), App2.AttributeKeys.Nw(), App2.AttributeKeys.mV(), App2.AttributeKeys.NX(), App2.AttributeKeys.mW(), App2.AttributeKeys.Nx(), App2.AttributeKeys.mX(), App2.AttributeKeys.NY(), App2.AttributeKeys.mY()},
        {App2.AttributeKeys.Ny(), App2.AttributeKeys.NZ(), App2.AttributeKeys.Nz(), App2.AttributeKeys.nA(), App2.AttributeKeys.na(), App2.AttributeKeys.nB(), App2.AttributeKeys.nb(), App2.AttributeKeys.nC(), App2.AttributeKeys.nc()},
        {App2.AttributeKeys.nD(), App2.AttributeKeys.NZ(), App2.AttributeKeys.Nz(), App2.AttributeKeys.nA(), App2.AttributeKeys.na(), App2.AttributeKeys.nB(), App2.AttributeKeys.nb(), App2.AttributeKeys.nC(), App2.AttributeKeys.nd()},
        {App2.AttributeKeys.nE(), App2.AttributeKeys.ne(), App2.AttributeKeys.nF(), App2.AttributeKeys.nf(), App2.AttributeKeys.nG(), App2.AttributeKeys.ng(), App2.AttributeKeys.nH(), App2.AttributeKeys.nh(), App2.AttributeKeys.nI()},
        {App2.AttributeKeys.ni(), App2.AttributeKeys.nJ(), App2.AttributeKeys.mz(), App2.AttributeKeys.nj(), App2.AttributeKeys.Na(), App2.AttributeKeys.nK(), App2.AttributeKeys.Nb(), App2.AttributeKeys.nk(), App2.AttributeKeys.Nc()},
        {App2.AttributeKeys.nL(), App2.AttributeKeys.nl(), App2.AttributeKeys.NE(), App2.AttributeKeys.NR(), App2.AttributeKeys.mZ(), App2.AttributeKeys.Ns(), App2.AttributeKeys.Nf(), App2.AttributeKeys.nM(), App2.AttributeKeys.NG()},
        {App2.AttributeKeys.nm(), App2.AttributeKeys.nN(), App2.AttributeKeys.nn(), App2.AttributeKeys.nO(), App2.AttributeKeys.no(), App2.AttributeKeys.nP(), App2.AttributeKeys.np(), App2.AttributeKeys.nQ(), App2.AttributeKeys.nq()},
        {App2.AttributeKeys.nR(), App2.AttributeKeys.nr(), App2.AttributeKeys.nS(), App2.AttributeKeys.ns(), App2.AttributeKeys.nT(), App2.AttributeKeys.nt(), App2.AttributeKeys.nU(), App2.AttributeKeys.nu(), App2.AttributeKeys.nV()},
        {App2.AttributeKeys.nv(), App2.AttributeKeys.nW(), App2.AttributeKeys.mX(), App2.AttributeKeys.nw(), App2.AttributeKeys.NH(), App2.AttributeKeys.Nw(), App2.AttributeKeys.Nh(), App2.AttributeKeys.nX(), App2.AttributeKeys.NI()},
        {App2.AttributeKeys.nx(), App2.AttributeKeys.nY(), App2.AttributeKeys.NI(), App2.AttributeKeys.ny(), App2.AttributeKeys.NK(), App2.AttributeKeys.nZ(), App2.AttributeKeys.NL(), App2.AttributeKeys.nz(), App2.AttributeKeys.NM()},
        {App2.AttributeKeys.OA(), App2.AttributeKeys.Nf(), App2.AttributeKeys.Oa(), App2.AttributeKeys.OB(), App2.AttributeKeys.Ob(), App2.AttributeKeys.nz(), App2.AttributeKeys.OC(), App2.AttributeKeys.Oc(), App2.AttributeKeys.OD()},
        {App2.AttributeKeys.Od(), App2.AttributeKeys.OB(), App2.AttributeKeys.OE(), App2.AttributeKeys.nz(), App2.AttributeKeys.Oe(), App2.AttributeKeys.mV(), App2.AttributeKeys.[OF](), App2.AttributeKeys.[Of](), App2.AttributeKeys.OG()},
        {App2.AttributeKeys.Og(), App2.AttributeKeys.OH(), App2.AttributeKeys.nc(), App2.AttributeKeys.Oc(), App2.AttributeKeys.Oh(), App2.AttributeKeys.[Of](), App2.AttributeKeys.OI(), App2.AttributeKeys.Oi(), App2.AttributeKeys.OJ()},
        {App2.AttributeKeys.Oj(), App2.AttributeKeys.Oc(), App2.AttributeKeys.OK(), App2.AttributeKeys.[Of](), App2.AttributeKeys.Ok(), App2.AttributeKeys.OL(), App2.AttributeKeys.Ol(), App2.AttributeKeys.OM(), App2.AttributeKeys.Om()},
        {App2.AttributeKeys.[ON](), App2.AttributeKeys.[On](), App2.AttributeKeys.OO(), App2.AttributeKeys.Oo(), App2.AttributeKeys.OP(), App2.AttributeKeys.Op(), App2.AttributeKeys.OQ(), App2.AttributeKeys.Oq(), App2.AttributeKeys.[OR]()},
        {App2.AttributeKeys.[Or](), App2.AttributeKeys.OS(), App2.AttributeKeys.mj(), App2.AttributeKeys.Os(), App2.AttributeKeys.OT(), App2.AttributeKeys.Ot(), App2.AttributeKeys.OU(), App2.AttributeKeys.Ou(), App2.AttributeKeys.OV()},
        {App2.AttributeKeys.Ov(), App2.AttributeKeys.OW(), App2.AttributeKeys.Ow(), App2.AttributeKeys.OX(), App2.AttributeKeys.Ox(), App2.AttributeKeys.OY(), App2.AttributeKeys.Oy(), App2.AttributeKeys.OZ(), App2.AttributeKeys.Oz()},
        {App2.AttributeKeys.oA(), App2.AttributeKeys.oa(), App2.AttributeKeys.mx(), App2.AttributeKeys.oB(), App2.AttributeKeys.ob(), App2.AttributeKeys.NR(), App2.AttributeKeys.oC(), App2.AttributeKeys.oc(), App2.AttributeKeys.oD()},
        {App2.AttributeKeys.od(), App2.AttributeKeys.NV(), App2.AttributeKeys.oE(), App2.AttributeKeys.nN(), App2.AttributeKeys.oe(), App2.AttributeKeys.nO(), App2.AttributeKeys.[oF](), App2.AttributeKeys.[of](), App2.AttributeKeys.oG()},
        {App2.AttributeKeys.og(), App2.AttributeKeys.Ns(), App2.AttributeKeys.Nw(), App2.AttributeKeys.oH(), App2.AttributeKeys.NX(), App2.AttributeKeys.mr(), App2.AttributeKeys.oh(), App2.AttributeKeys.ms(), App2.AttributeKeys.NY()},
        {App2.AttributeKeys.oI(), App2.AttributeKeys.ns(), App2.AttributeKeys.oi(), App2.AttributeKeys.nt(), App2.AttributeKeys.oJ(), App2.AttributeKeys.oj(), App2.AttributeKeys.oK(), App2.AttributeKeys.ok(), App2.AttributeKeys.oL()},
        {App2.AttributeKeys.ol(), App2.AttributeKeys.oM(), App2.AttributeKeys.OL(), App2.AttributeKeys.om(), App2.AttributeKeys.[oN](), App2.AttributeKeys.NG(), App2.AttributeKeys.[on](), App2.AttributeKeys.mZ(), App2.AttributeKeys.oO()},
        {App2.AttributeKeys.oo(), App2.AttributeKeys.oG(), App2.AttributeKeys.Nj(), App2.AttributeKeys.oP(), App2.AttributeKeys.op(), App2.AttributeKeys.oQ(), App2.AttributeKeys.oq(), App2.AttributeKeys.NF(), App2.AttributeKeys.Oa()},
        {App2.AttributeKeys.[oR](), App2.AttributeKeys.no(), App2.AttributeKeys.[or](), App2.AttributeKeys.oi(), App2.AttributeKeys.oS(), App2.AttributeKeys.os(), App2.AttributeKeys.oT(), App2.AttributeKeys.ot(), App2.AttributeKeys.oU()},
        {App2.AttributeKeys.ou(), App2.AttributeKeys.NY(), App2.AttributeKeys.OE(), App2.AttributeKeys.oV(), App2.AttributeKeys.Oe(), App2.AttributeKeys.ov(), App2.AttributeKeys.[OF](), App2.AttributeKeys.nV(), App2.AttributeKeys.OG()},
        {App2.AttributeKeys.oW(), App2.AttributeKeys.oc(), App2.AttributeKeys.mj(), App2.AttributeKeys.mq(), App2.AttributeKeys.OT(), App2.AttributeKeys.ow(), App2.AttributeKeys.OU(), App2.AttributeKeys.oX(), App2.AttributeKeys.OV()},
        {App2.AttributeKeys.ox(), App2.AttributeKeys.oY(), App2.AttributeKeys.Ow(), App2.AttributeKeys.oy(), App2.AttributeKeys.Ox(), App2.AttributeKeys.nn(), App2.AttributeKeys.Oy(), App2.AttributeKeys.oZ(), App2.AttributeKeys.Oz()},
        {App2.AttributeKeys.oz(), App2.AttributeKeys.PA(), App2.AttributeKeys.mx(), App2.AttributeKeys.Nd(), App2.AttributeKeys.ob(), App2.AttributeKeys.Ne(), App2.AttributeKeys.oC(), App2.AttributeKeys.NF(), App2.AttributeKeys.oD()},
        {App2.AttributeKeys.Pa(), App2.AttributeKeys.oh(), App2.AttributeKeys.oE(), App2.AttributeKeys.nS(), App2.AttributeKeys.oe(), App2.AttributeKeys.oV(), App2.AttributeKeys.[oF](), App2.AttributeKeys.ov(), App2.AttributeKeys.oG()},
        {App2.AttributeKeys.PB(), App2.AttributeKeys.NF(), App2.AttributeKeys.Nw(), App2.AttributeKeys.Pb(), App2.AttributeKeys.NX(), App2.AttributeKeys.PC(), App2.AttributeKeys.oh(), App2.AttributeKeys.NH(), App2.AttributeKeys.NY()},
        {App2.AttributeKeys.Pc(), App2.AttributeKeys.OL(), App2.AttributeKeys.oi(), App2.AttributeKeys.[oN](), App2.AttributeKeys.oJ(), App2.AttributeKeys.[on](), App2.AttributeKeys.oK(), App2.AttributeKeys.oO(), App2.AttributeKeys.oL()},
        {App2.AttributeKeys.PD(), App2.AttributeKeys.Pd(), App2.AttributeKeys.OL(), App2.AttributeKeys.PE(), App2.AttributeKeys.[oN](), App2.AttributeKeys.Pe(), App2.AttributeKeys.[on](), App2.AttributeKeys.PF(), App2.AttributeKeys.oO()},
        {App2.AttributeKeys.Pf(), App2.AttributeKeys.PG(), App2.AttributeKeys.Nj(), App2.AttributeKeys.op(), App2.AttributeKeys.op(), App2.AttributeKeys.oq(), App2.AttributeKeys.oq(), App2.AttributeKeys.Pg(), App2.AttributeKeys.Oa()},
        {App2.AttributeKeys.PH(), App2.AttributeKeys.Ph(), App2.AttributeKeys.PG(), App2.AttributeKeys.PI(), App2.AttributeKeys.oS(), App2.AttributeKeys.NM(), App2.AttributeKeys.oT(), App2.AttributeKeys.Pi(), App2.AttributeKeys.oU()},
        {App2.AttributeKeys.PJ(), App2.AttributeKeys.NL(), App2.AttributeKeys.OE(), App2.AttributeKeys.NM(), App2.AttributeKeys.Oe(), App2.AttributeKeys.Pj(), App2.AttributeKeys.[OF](), App2.AttributeKeys.OE(), App2.AttributeKeys.OG()}}

#End Region


    ''' <summary>
    ''' Rebuilds the network for the drawing at drawingIndex and redraws it. The clears must run
    ''' before LoadNetwork so entries left over from a previous drawing do not remain in the lists
    ''' that LinkPolyLinesToBlocks and the regen loops walk.
    ''' </summary>
    Public Sub RegenerateDrawing(ByVal drawingIndex As Integer)
        Blocks.Clear()
        PrimaryLines.Clear()
        SecondaryLines.Clear()
        Labels.Clear()
        ' Block values are reset for the same index before the network is loaded, so the loaded
        ' data starts from reset values rather than from the previous run's.
        BlockAttributeUpdater.ResetBlockValues(drawingIndex)
        LoadNetwork(drawingIndex)

        ' Any exception from linking is shown to the user and the method returns at once, so
        ' neither blocks nor lines are regenerated against a partially linked network.
        Try
            LinkPolyLinesToBlocks()
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        ' Collects each distinct non-zero conductor id found on the blocks' primary labels, in the
        ' order first met.
        Dim list As New List(Of Integer)

        For Each bi As BlockInsert In Blocks
            Dim conductorsstr As String = ReadPrimaryLabel(bi)
            ' Labels equal to the AttributeKeys.ai value are skipped entirely. Any other value
            ' must be a "|" separated list of integers; for example "3|0|3" yields 3, 0 and 3,
            ' where 0 is ignored and the second 3 is already present, so only 3 is added.
            If conductorsstr <> App2.AttributeKeys.ai() Then
                Dim ss() As String = conductorsstr.Split("|"c)
                For Each str As String In ss
                    ' CInt throws on a piece that is not numeric, including the empty piece
                    ' produced by "3||4". That exception is outside the Try above, so it leaves
                    ' the method partway through the block loop.
                    Dim id As Integer = CInt(str)
                    If id <> 0 Then
                        If Not list.Contains(id) Then
                            list.Add(id)
                        End If
                    End If
                Next
            End If
            ' Late-bound read: the property named by CH is taken from the main form, then the
            ' property named by PK is read from that result and converted to Boolean. It is
            ' evaluated again for every block, so a block is regenerated only while that flag
            ' reads true.
            If CBool(CallByName(CallByName(ActiveDocumentHost.ActiveMainform1, App2.AttributeKeys.CH(), CallType.Get), App2.AttributeKeys.PK(), CallType.Get)) Then
                bi.regen()
            End If


        Next
        ' Primary lines are regenerated unconditionally after the block loop, whatever the flag
        ' above returned. Secondary lines are not regenerated here.
        For Each line As PolyLineObj In PrimaryLines
            line.regen()

        Next
    End Sub

    ''' <summary>
    ''' Refreshes the module's state from the active document without resetting block values or
    ''' calling LoadNetwork. It uses CollectConnectionData to repopulate, and it shares the
    ''' clear-then-link sequence with RegenerateDrawing.
    ''' </summary>
    Public Sub RefreshActiveDoc()
        Blocks.Clear()
        PrimaryLines.Clear()
        SecondaryLines.Clear()
        Labels.Clear()
        CollectConnectionData()
        ' If linking fails, the message is shown and the three document calls below are skipped,
        ' leaving the document as it was before this method ran.
        Try
            LinkPolyLinesToBlocks()
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        ' Three late-bound methods on the active document are invoked in this order, the first
        ' with the single argument False. CallByName throws at run time if a named member does not
        ' exist on the object.
        CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.BX(), CallType.Method, False)
        CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.Bx(), CallType.Method)
        CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.BY(), CallType.Method)
    End Sub



    ''' <summary>
    ''' Linear search over Blocks as last filled by a refresh, with a cost that grows with the
    ''' number of blocks. Blocks are compared by ID in list order, so when IDs repeat the earliest
    ''' entry is returned.
    ''' </summary>
    Public Function FindBlockById(ByVal id As Integer) As BlockInsert
        For Each bi As BlockInsert In Blocks
            If bi.ID = id Then
                Return bi
            End If
        Next
        ' Reached when no block has the given ID, including when Blocks is empty, so callers must
        ' handle a Nothing result.
        Return Nothing
    End Function

End Module

End Namespace
