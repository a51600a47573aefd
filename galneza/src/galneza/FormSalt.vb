' Builds a three-level symbol tree from edsClass.primerMalz when the form loads. A click on a tree
' node sets the drawing's current layer from TargetCombo, maps the node's first word to a block
' name and an index, and starts an insert command on the active document. Separately, a
' BlockInsert handed in through Grideisle waits in secilenSembol until UpdateButton moves it to
' the layer chosen in TargetCombo, after which the field is cleared. In both paths, TargetCombo
' indexes 0, 1 and 2 stand for the layer keys Fb, FC and Fc.
Imports ObjLib
Namespace galneza
Public Class FormSalt
    ''' <summary>
    ''' Holds the block passed to Grideisle until UpdateButton_Click acts on it; every click of the
    ''' button resets it to Nothing, so another Grideisle call is needed before the next move.
    ''' </summary>
    Public secilenSembol As BlockInsert
    ''' <summary>
    ''' Clears and rebuilds the tree on each load. The prefix of each entry sets its depth and is
    ''' removed from the label: a match with key FA gives level three, a match with key Fa gives
    ''' level two, and anything else is a root. FA is tested first, so an entry that matches both is
    ''' placed at level three.
    ''' </summary>
    Private Sub FormSalt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SymbolTree.Nodes.Clear()

        ' Depth of the current entry, 1 to 3, which chooses where its node is attached below.
        Dim sayac As Integer = 0
        ' node and childNode keep the last root and last child across iterations. Each child
        ' therefore attaches to the most recent root and each grandchild to the most recent child,
        ' so primerMalz must list entries in that parent-before-child order.
        Dim node As TreeNode = Nothing
        Dim childNode As TreeNode = Nothing
        For Each item In edsClass.primerMalz
            Dim isimparca As String = item
            If Strings.Left(item, 3) = App2.AttributeKeys.FA Then
                sayac = 3
                ' Strips the three-character prefix. For example, a ten-character entry keeps its
                ' last seven characters as the label.
                isimparca = Strings.Right(item, item.Length - 3)
            ElseIf Strings.Left(item, 2) = App2.AttributeKeys.Fa Then
                sayac = 2
                isimparca = Strings.Right(item, item.Length - 2)
            Else
                sayac = 1
                ' Root entries lose exactly one leading character, whatever it is.
                isimparca = Strings.Right(item, item.Length - 1)
            End If

            ' Every occurrence of key cc in the label is replaced by CO, at all three levels.
            isimparca = isimparca.Replace(App2.AttributeKeys.cc, App2.AttributeKeys.CO)

            If sayac = 1 Then
                node = New TreeNode(isimparca)
                SymbolTree.Nodes.Add(node)
            End If
            If sayac = 2 Then
                childNode = New TreeNode(isimparca)
                node.Nodes.Add(childNode)
            End If

            If sayac = 3 Then
                ' Grandchildren are added by text alone; no reference is kept because nothing is
                ' ever attached below them.
                childNode.Nodes.Add(isimparca)
            End If
        Next
        ' Starts with the first target layer selected, so TargetCombo must hold at least one item
        ' when the form loads.
        TargetCombo.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Does nothing unless a tree node is selected. sembolName starts as key ai and acts as the
    ''' no-match marker. If the node's first word fits no Case, the name stays ai and no insert
    ''' happens, but the redo call and the layer change below have already run.
    ''' </summary>
    Public Sub sembolal()
        Dim sembolName As String = App2.AttributeKeys.ai
        If Not (SymbolTree.SelectedNode Is Nothing) Then
            ' Late-bound call: reads the member named by key CH on the main form and invokes
            ' SingleRedo_Click on the result. This runs for every selected node, before the layer
            ' is switched.
            CallByName(ActiveDocumentHost.ActiveMainform1, App2.AttributeKeys.CH, CallType.Get).SingleRedo_Click()
            Dim komutSayac As Integer
            ' Index 0, 1 or 2 applies layer Fb, FC or Fc. Any other index leaves the current layer
            ' unchanged.
            Select Case TargetCombo.SelectedIndex
                Case 0
                    App.Drawing.BlockAttributeUpdater.ApplyLayer(App2.AttributeKeys.Fb)
                Case 1
                    App.Drawing.BlockAttributeUpdater.ApplyLayer(App2.AttributeKeys.FC)
                Case 2
                    App.Drawing.BlockAttributeUpdater.ApplyLayer(App2.AttributeKeys.Fc)
            End Select
            ' Reset to 0. Every Case up to Fj leaves it at 0, so those symbols insert with index
            ' 0.
            komutSayac = 0
            ' Only the text before the first space is compared; a label "A B" is matched as "A". A
            ' string Select Case takes the first Case that matches, so if two keys held the same
            ' value, the earlier one would win.
            Select Case SymbolTree.SelectedNode.Text.Split(" "c)(0)
                Case App2.AttributeKeys.FD
                    sembolName = App2.AttributeKeys.Gb
                Case App2.AttributeKeys.Fd
                    sembolName = App2.AttributeKeys.GC
                Case App2.AttributeKeys.FE
                    sembolName = App2.AttributeKeys.Gc
                Case App2.AttributeKeys.Fe
                    sembolName = App2.AttributeKeys.GD
                Case App2.AttributeKeys.FF
                    sembolName = App2.AttributeKeys.Gd
                Case App2.AttributeKeys.Ff
                    sembolName = App2.AttributeKeys.GE
                Case App2.AttributeKeys.FG
                    sembolName = App2.AttributeKeys.Ge
                Case App2.AttributeKeys.Fg
                    sembolName = App2.AttributeKeys.GF
                Case App2.AttributeKeys.FH
                    sembolName = App2.AttributeKeys.Gf
                Case App2.AttributeKeys.Fh
                    sembolName = App2.AttributeKeys.GG
                Case App2.AttributeKeys.FI
                    sembolName = App2.AttributeKeys.Gg
                Case App2.AttributeKeys.Fi
                    sembolName = App2.AttributeKeys.GH
                Case App2.AttributeKeys.FJ
                    sembolName = App2.AttributeKeys.Gh
                Case App2.AttributeKeys.aJ
                    sembolName = App2.AttributeKeys.GI
                Case App2.AttributeKeys.Fj
                    sembolName = App2.AttributeKeys.Gi
                ' From here on, runs of entries share one block name and take consecutive indexes
                ' from 0, which become NextObjectType on insert. For example, Fl gives GJ with
                ' index 3. Inside a run the name can change (Fm and FN give Gj, then Fn returns to
                ' GJ with 7), so the index counts entries in the run, not entries per block name.
                Case App2.AttributeKeys.FK
                    komutSayac = 0
                    sembolName = App2.AttributeKeys.GJ
                Case App2.AttributeKeys.Fk
                    komutSayac = 1
                    sembolName = App2.AttributeKeys.GJ
                Case App2.AttributeKeys.FL
                    komutSayac = 2
                    sembolName = App2.AttributeKeys.GJ
                Case App2.AttributeKeys.Fl
                    komutSayac = 3
                    sembolName = App2.AttributeKeys.GJ
                Case App2.AttributeKeys.FM
                    komutSayac = 4
                    sembolName = App2.AttributeKeys.GJ
                Case App2.AttributeKeys.Fm
                    komutSayac = 5
                    sembolName = App2.AttributeKeys.Gj
                Case App2.AttributeKeys.FN
                    komutSayac = 6
                    sembolName = App2.AttributeKeys.Gj
                Case App2.AttributeKeys.Fn
                    komutSayac = 7
                    sembolName = App2.AttributeKeys.GJ
                Case App2.AttributeKeys.FO
                    komutSayac = 0
                    sembolName = App2.AttributeKeys.GK
                Case App2.AttributeKeys.Fo
                    komutSayac = 1
                    sembolName = App2.AttributeKeys.GK
                Case App2.AttributeKeys.FP
                    komutSayac = 2
                    sembolName = App2.AttributeKeys.GK
                Case App2.AttributeKeys.Fp
                    komutSayac = 3
                    sembolName = App2.AttributeKeys.GK
                Case App2.AttributeKeys.FQ
                    komutSayac = 4
                    sembolName = App2.AttributeKeys.GK
                Case App2.AttributeKeys.Fq
                    komutSayac = 5
                    sembolName = App2.AttributeKeys.Gk
                Case App2.AttributeKeys.FR
                    komutSayac = 6
                    sembolName = App2.AttributeKeys.Gk
                Case App2.AttributeKeys.Fr
                    komutSayac = 7
                    sembolName = App2.AttributeKeys.Gk
                Case App2.AttributeKeys.FS
                    komutSayac = 8
                    sembolName = App2.AttributeKeys.Gk
                Case App2.AttributeKeys.Fs
                    komutSayac = 9
                    sembolName = App2.AttributeKeys.Gk
                ' In this run the index goes from 0 to 4 while the block name alternates among GL,
                ' Gl, GM, Gm and GM again.
                Case App2.AttributeKeys.FT
                    komutSayac = 0
                    sembolName = App2.AttributeKeys.GL
                Case App2.AttributeKeys.Ft
                    komutSayac = 1
                    sembolName = App2.AttributeKeys.Gl
                Case App2.AttributeKeys.FU
                    komutSayac = 2
                    sembolName = App2.AttributeKeys.GM
                Case App2.AttributeKeys.Fu
                    komutSayac = 3
                    sembolName = App2.AttributeKeys.Gm
                Case App2.AttributeKeys.FV
                    komutSayac = 4
                    sembolName = App2.AttributeKeys.GM
                Case App2.AttributeKeys.Fv
                    komutSayac = 0
                    sembolName = App2.AttributeKeys.GN
                Case App2.AttributeKeys.FW
                    komutSayac = 1
                    sembolName = App2.AttributeKeys.GN
                Case App2.AttributeKeys.Fw
                    komutSayac = 2
                    sembolName = App2.AttributeKeys.GN
                Case App2.AttributeKeys.FX
                    komutSayac = 0
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.Fx
                    komutSayac = 1
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.FY
                    komutSayac = 2
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.Fy
                    komutSayac = 3
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.FZ
                    komutSayac = 4
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.Fz
                    komutSayac = 5
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.fA
                    komutSayac = 6
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.fa
                    komutSayac = 7
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.fB
                    komutSayac = 8
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.fb
                    komutSayac = 9
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.fC
                    komutSayac = 10
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.fc
                    komutSayac = 11
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.fD
                    komutSayac = 12
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.fd
                    komutSayac = 13
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.fE
                    komutSayac = 14
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.fe
                    komutSayac = 15
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.fF
                    komutSayac = 16
                    sembolName = App2.AttributeKeys.Gn
                Case App2.AttributeKeys.ff
                    komutSayac = 0
                    sembolName = App2.AttributeKeys.GO
                Case App2.AttributeKeys.fG
                    komutSayac = 1
                    sembolName = App2.AttributeKeys.GO
                Case App2.AttributeKeys.fg
                    komutSayac = 0
                    sembolName = App2.AttributeKeys.Go
                Case App2.AttributeKeys.fH
                    komutSayac = 0
                    sembolName = App2.AttributeKeys.GP
                Case App2.AttributeKeys.fh
                    komutSayac = 1
                    sembolName = App2.AttributeKeys.GP
                Case App2.AttributeKeys.fI
                    komutSayac = 2
                    sembolName = App2.AttributeKeys.GP
                Case App2.AttributeKeys.fi
                    komutSayac = 3
                    sembolName = App2.AttributeKeys.GP
                Case App2.AttributeKeys.fJ
                    komutSayac = 4
                    sembolName = App2.AttributeKeys.GP
                Case App2.AttributeKeys.fj
                    komutSayac = 5
                    sembolName = App2.AttributeKeys.GP
                Case App2.AttributeKeys.fK
                    komutSayac = 6
                    sembolName = App2.AttributeKeys.GP
                Case App2.AttributeKeys.fk
                    komutSayac = 7
                    sembolName = App2.AttributeKeys.GP
                Case App2.AttributeKeys.fL
                    komutSayac = 8
                    sembolName = App2.AttributeKeys.GP
                Case App2.AttributeKeys.fl
                    komutSayac = 9
                    sembolName = App2.AttributeKeys.GP
                Case App2.AttributeKeys.fM
                    komutSayac = 10
                    sembolName = App2.AttributeKeys.GP
                Case App2.AttributeKeys.fm
                    komutSayac = 11
                    sembolName = App2.AttributeKeys.GP
                Case App2.AttributeKeys.fN
                    komutSayac = 0
                    sembolName = App2.AttributeKeys.Gp
                Case App2.AttributeKeys.fn
                    komutSayac = 1
                    sembolName = App2.AttributeKeys.Gp
                Case App2.AttributeKeys.fO
                    komutSayac = 2
                    sembolName = App2.AttributeKeys.Gp
                Case App2.AttributeKeys.fo
                    komutSayac = 0
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fP
                    komutSayac = 1
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fp
                    komutSayac = 2
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fQ
                    komutSayac = 3
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fq
                    komutSayac = 4
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fR
                    komutSayac = 5
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fr
                    komutSayac = 6
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fS
                    komutSayac = 7
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fs
                    komutSayac = 8
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fT
                    komutSayac = 9
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.ft
                    komutSayac = 10
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fU
                    komutSayac = 11
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fu
                    komutSayac = 12
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fV
                    komutSayac = 13
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fv
                    komutSayac = 14
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fW
                    komutSayac = 15
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fw
                    komutSayac = 16
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fX
                    komutSayac = 17
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fx
                    komutSayac = 18
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fY
                    komutSayac = 19
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fy
                    komutSayac = 20
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fZ
                    komutSayac = 21
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.fz
                    komutSayac = 22
                    sembolName = App2.AttributeKeys.GQ
                ' GA, Ga and GB finish the GQ run, which has 26 entries with indexes 0 to 25,
                ' starting at fo.
                Case App2.AttributeKeys.GA
                    komutSayac = 23
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.Ga
                    komutSayac = 24
                    sembolName = App2.AttributeKeys.GQ
                Case App2.AttributeKeys.GB
                    komutSayac = 25
                    sembolName = App2.AttributeKeys.GQ
            End Select
            ' Gi, reached only through Fj, is not inserted as a block. It starts a polyline draw
            ' typed Salt_icmal_tablosu and returns before the block path, so komutSayac and
            ' BlockInsertForm are not touched.
            If sembolName = App2.AttributeKeys.Gi Then
                ActiveDocumentHost.ActiveDoc1.IsBlocksAttributesAreFixed = False
                ActiveDocumentHost.ActiveDoc1.ActiveDrawObject = DrawType.Polyline
                ActiveDocumentHost.ActiveDoc1.NextObjectType = EntityType.Salt_icmal_tablosu
                ActiveDocumentHost.ActiveMainform1.BtnAddEntites()
                Exit Sub
            End If

            ' Every other matched name goes through the block path. Name, unit scale, attribute
            ' flag, F8 call, draw object and NextObjectType are all set before BtnAddEntites,
            ' which is the last call in both branches.
            If Not sembolName = App2.AttributeKeys.ai Then
                BlockInsertForm.BlockName = sembolName
                ' The scale is reset to 1,1,1 on every insert, so a scale left from an earlier
                ' insert does not carry over.
                BlockInsertForm.mBlkScale = New Vector(1, 1, 1)
                ActiveDocumentHost.ActiveDoc1.IsBlocksAttributesAreFixed = False
                ' FunctionKeyF8 is called on each block insert but not on the Gi polyline path.
                ActiveDocumentHost.ActiveDoc1.FunctionKeyF8()
                ActiveDocumentHost.ActiveDoc1.ActiveDrawObject = EntityType.Insert
                ' The same NextObjectType property receives a plain index here and an EntityType
                ' value in the Gi branch.
                ActiveDocumentHost.ActiveDoc1.NextObjectType = komutSayac
                ActiveDocumentHost.ActiveMainform1.BtnAddEntites()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Receives the block that UpdateButton will act on. A Nothing argument only disables the
    ''' button; the field keeps whatever it held before.
    ''' </summary>
    Public Sub Grideisle(ByVal blok1 As BlockInsert)
        If Not blok1 Is Nothing Then
            secilenSembol = blok1
            UpdateButton.Enabled = True
        Else
            UpdateButton.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Picks the branch by testing whether the block's layer name contains key cj, then GT, then
    ''' cK. The first match decides, and GoTo skips the later tests. TargetCombo then chooses the
    ''' destination. For cj: 1 gives FC, 2 gives Fc, and 0 does nothing. For GT: 0 gives Fb, 2 gives
    ''' Fc, and 1 does nothing. For cK: 0 gives Fb, 1 gives FC, and 2 does nothing. A layer name
    ''' that contains none of the keys, or a Nothing field, falls straight to basaDon.
    ''' </summary>
    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        If Not secilenSembol Is Nothing Then
            ' String.Contains is an ordinal, case-sensitive substring test, so a key can match
            ' anywhere inside a longer layer name.
            Dim katman = secilenSembol._Layer.Name
            If katman.Contains(App2.AttributeKeys.cj) Then
                Select Case TargetCombo.SelectedIndex
                    Case 0
                    Case 1
                        ' A move takes three steps: remove the handle from the old layer's
                        ' CollectionEntities, add it to the new layer, then point _Layer at the
                        ' new layer. The removal goes through the old _Layer, so the reassignment
                        ' must come last, or the handle would be removed from the wrong layer.
                        secilenSembol._Layer.CollectionEntities.Remove(secilenSembol.Handle)
                        ' The target layer is looked up by key in the active document's
                        ' CollectionLayers, which is the same key ApplyLayer uses for this
                        ' TargetCombo index in sembolal.
                        Dim aebkatman As Layers = ActiveDocumentHost.ActiveDoc1.TabContainer.CollectionLayers.Item(App2.AttributeKeys.FC)
                        aebkatman.CollectionEntities.Add(secilenSembol.Handle)
                        secilenSembol._Layer = aebkatman
                    Case 2
                        secilenSembol._Layer.CollectionEntities.Remove(secilenSembol.Handle)
                        Dim mcckatman As Layers = ActiveDocumentHost.ActiveDoc1.TabContainer.CollectionLayers.Item(App2.AttributeKeys.Fc)
                        mcckatman.CollectionEntities.Add(secilenSembol.Handle)
                        secilenSembol._Layer = mcckatman
                    Case Else

                End Select
                ' Leaves after the first matching key, so a layer name containing several keys is
                ' moved at most once.
                GoTo basaDon
            End If
            ' Reached only when the name does not contain cj.
            If katman.Contains(App2.AttributeKeys.GT) Then
                Select Case TargetCombo.SelectedIndex
                    Case 0
                        secilenSembol._Layer.CollectionEntities.Remove(secilenSembol.Handle)
                        Dim aehkatman As Layers = ActiveDocumentHost.ActiveDoc1.TabContainer.CollectionLayers.Item(App2.AttributeKeys.Fb)
                        aehkatman.CollectionEntities.Add(secilenSembol.Handle)
                        secilenSembol._Layer = aehkatman
                    Case 1
                    Case 2
                        secilenSembol._Layer.CollectionEntities.Remove(secilenSembol.Handle)
                        Dim mchkatman As Layers = ActiveDocumentHost.ActiveDoc1.TabContainer.CollectionLayers.Item(App2.AttributeKeys.Fc)
                        mchkatman.CollectionEntities.Add(secilenSembol.Handle)
                        secilenSembol._Layer = mchkatman

                    Case Else

                End Select
                GoTo basaDon
            End If
            ' Reached only when the name contains neither cj nor GT. Index 2 reaches Case Else and
            ' leaves the block where it is.
            If katman.Contains(App2.AttributeKeys.cK) Then
                Select Case TargetCombo.SelectedIndex
                    Case 0
                        secilenSembol._Layer.CollectionEntities.Remove(secilenSembol.Handle)
                        Dim aeckatman As Layers = ActiveDocumentHost.ActiveDoc1.TabContainer.CollectionLayers.Item(App2.AttributeKeys.Fb)
                        aeckatman.CollectionEntities.Add(secilenSembol.Handle)
                        secilenSembol._Layer = aeckatman
                    Case 1
                        secilenSembol._Layer.CollectionEntities.Remove(secilenSembol.Handle)
                        Dim mcc2katman As Layers = ActiveDocumentHost.ActiveDoc1.TabContainer.CollectionLayers.Item(App2.AttributeKeys.FC)
                        mcc2katman.CollectionEntities.Add(secilenSembol.Handle)
                        secilenSembol._Layer = mcc2katman
                    Case Else

                End Select
                GoTo basaDon
            End If
        End If
' Every path through the handler ends here, whether the block was moved or not. The field is
' cleared and the button disabled until Grideisle supplies a new block.
basaDon:
        secilenSembol = Nothing
        UpdateButton.Enabled = False
    End Sub
    ''' <summary>
    ''' Gives the tool strip keyboard focus as soon as the pointer enters it, without a click.
    ''' </summary>
    Private Sub ToolStrip_MouseEnter(sender As Object, e As EventArgs) Handles ToolStrip.MouseEnter
        ToolStrip.Focus()
    End Sub
    ''' <summary>
    ''' Gives the tree keyboard focus as soon as the pointer enters it, without a click.
    ''' </summary>
    Private Sub SymbolTree_MouseEnter(sender As Object, e As EventArgs) Handles SymbolTree.MouseEnter
        SymbolTree.Focus()
    End Sub

    ''' <summary>
    ''' Selects the node under the pointer and runs sembolal at once, on mouse down. GetNodeAt
    ''' returns Nothing over empty space, and sembolal then does nothing. Root and child nodes are
    ''' matched like any other node. The selection is cleared afterwards, so SelectedNode is set
    ''' only while sembolal runs.
    ''' </summary>
    Private Sub SymbolTree_MouseDown(sender As Object, e As MouseEventArgs) Handles SymbolTree.MouseDown
        SymbolTree.Focus()
        SymbolTree.SelectedNode = SymbolTree.GetNodeAt(e.X, e.Y)
        sembolal()
        SymbolTree.SelectedNode = Nothing
    End Sub

End Class
End Namespace
