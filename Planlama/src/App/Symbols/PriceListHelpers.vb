' Fills two controls from the price book selected in classplanlama: a toolbar combo gets the
' material category entries, and a TreeView gets a price tree for a position code. Both routines
' point the shared module field db at that book first. Tree nodes are sorted by the part of their
' text before "-" against classplanlama headings, and their children are loaded from the book.
Imports Planlama

Namespace App.Symbols
    Module PriceListHelpers
        Sub FillMaterialCombo(KHText As ToolStripComboBox)
            ' islemyapma is True while the list is rebuilt and is cleared before SelectedIndex is
            ' set, so the selection change happens with the flag already False.
            classplanlama.islemyapma = True
            KHText.Items.Clear()
            db = classplanlama.SecilenBirimFiyatKitabi
            Dim kategori As MalzemeKategoriTip
            ' The loop starts at index 1 and stops at Count - 1.
            For sira = 1 To db.Kategoriler.Count - 1
                kategori = db.Kategoriler(sira)
                ' Books dated after 2024 keep only codes whose third dot part is "00", so
                ' "15.100.00" is listed and "15.100.1001" is not; these codes must have at least
                ' three dot parts.
                If Val(db.Tarih) > 2024 Then
                    If kategori.Pozno.Split(".")(2) = "00" Then
                        KHText.Items.Add(kategori.Pozno & "/" & kategori.Pozadi)
                    End If
                ElseIf kategori.Pozno.Contains("L") = False And kategori.Pozno.Contains("/") = False Then
                    ' Val reads the leading number, so "04.001" gives 4.001 and is kept, while a
                    ' code without a leading positive number is dropped.
                    If Val(kategori.Pozno) > 0 Then
                        KHText.Items.Add(kategori.Pozno & "/" & kategori.Pozadi)
                    End If
                End If
            Next
            classplanlama.islemyapma = False
            KHText.SelectedIndex = 0
        End Sub

        Private db As Object
        Sub FillPriceTree(ByVal anaid As String, ByVal tree As TreeView)
            tree.Nodes.Clear()

            db = classplanlama.SecilenBirimFiyatKitabi

            classplanlama.SecilenBirimFiyatKitabi.Birimfiyatlistesi.goster()
            classplanlama.SecilenBirimFiyatKitabi.Kaynaklistesi.goster()

            ' Only the part of anaid before "-" is used, with its dot-part count as the level, so
            ' "15.100-x" passes "15.100" and 2.
            classplanlama.SecilenBirimFiyatKitabi.treeyeozellikekleme(anaid.Split("-")(0), Nothing, Linq.Enumerable.Count(anaid.Split("-")(0).Split(".")), tree)


            ' If a top node has a child headed PozBaslik or YevmiyeBaslik, only that child is
            ' reloaded; otherwise the top node's own heading decides what it gets.
            For Each anaNode As TreeNode In tree.Nodes
                Dim tamamdata As Boolean = False
                For Each altNode As TreeNode In anaNode.Nodes
                    Select Case altNode.Text.Split("-")(0)
                        Case classplanlama.PozBaslik

                            altNode.Nodes.Clear()

                            classplanlama.SecilenBirimFiyatKitabi.TeybleriGetir(altNode)

                            tamamdata = True
                        Case classplanlama.YevmiyeBaslik

                            altNode.Nodes.Clear()

                            classplanlama.SecilenBirimFiyatKitabi.YevmiyeleriGetir(altNode)

                            tamamdata = True

                    End Select
                Next


                If tamamdata = False Then

                    Select Case anaNode.Text.Split("-")(0)
                        Case classplanlama.PozBaslik

                            anaNode.Nodes.Clear()

                            classplanlama.SecilenBirimFiyatKitabi.TeybleriGetir(anaNode)
                            tamamdata = True
                        ' A sertleri node is emptied and gets no children back.
                        Case classplanlama.sertleri

                            anaNode.Nodes.Clear()
                            tamamdata = True
                        Case classplanlama.AsilListeBalik

                            anaNode.Nodes.Clear()

                            classplanlama.SecilenBirimFiyatKitabi.alttakileriGetir(anaNode)
                            tamamdata = True

                        Case classplanlama.YevmiyeBaslik

                            anaNode.Nodes.Clear()

                            classplanlama.SecilenBirimFiyatKitabi.YevmiyeleriGetir(anaNode)
                            tamamdata = True

                    End Select
                End If
            Next
        End Sub
    End Module
End Namespace
