' Fills the template and length toolstrip combos from the active document's stored type number,
' records a picked symbol's preset text and size in the main form's recently used symbol, and
' redraws the document. Tipprojesecimi rebuilds the template combo through
' ProfileDrawer.ApplyCommand. It then selects the entry matching the document's value, rebuilds
' the length list from the symbol string list, and ends by calling TipProjeRegen. TipEslesir is
' the shared matcher: it accepts a number-plus-separator key only where no digit comes just before
' it.
Option Compare Text

Imports ObjLib
Imports ObjLib.AppSession

Namespace EnhProfil
Partial Public Class EnhTab
    Inherits Form

    ''' <summary>
    ''' Saves the index as the last used symbol, then sets a preset text and tiptxt for it: 305 and
    ''' 314 get ratio texts with tiptxt 3, the profile indexes get larger tiptxt values, and the
    ''' rest get 0.2. Both template fields are zeroed before dr is called with qA1, so that call
    ''' sees a symbol with no template.
    ''' </summary>
    Sub sembolekle(index As Integer)


        ActiveMainform1.RecentlyUsedSymbol.Lastindex = index
        Select Case index
            Case 305
                ActiveMainform1.RecentlyUsedSymbol.tiptxt = 3
                ActiveMainform1.RecentlyUsedSymbol.Txt = "1:2"

            Case 314
                ActiveMainform1.RecentlyUsedSymbol.tiptxt = 3
                ActiveMainform1.RecentlyUsedSymbol.Txt = "1:1"


            Case 308
                ActiveMainform1.RecentlyUsedSymbol.tiptxt = 12
                ActiveMainform1.RecentlyUsedSymbol.Txt = "60"

            Case 311
                ActiveMainform1.RecentlyUsedSymbol.tiptxt = 10
                ActiveMainform1.RecentlyUsedSymbol.Txt = "a60x40x5"
            Case 306
                ActiveMainform1.RecentlyUsedSymbol.tiptxt = 6
                ActiveMainform1.RecentlyUsedSymbol.Txt = "I80"
            Case 307
                ActiveMainform1.RecentlyUsedSymbol.tiptxt = 7
                ActiveMainform1.RecentlyUsedSymbol.Txt = "IPE80"

            Case 312
                ActiveMainform1.RecentlyUsedSymbol.Txt = "100"
                ActiveMainform1.RecentlyUsedSymbol.tiptxt = 0.2

            Case 304
                ActiveMainform1.RecentlyUsedSymbol.Txt = "A"
                ActiveMainform1.RecentlyUsedSymbol.tiptxt = 0.2

            Case 313
                ActiveMainform1.RecentlyUsedSymbol.Txt = "A"
                ActiveMainform1.RecentlyUsedSymbol.tiptxt = 0.2
            Case 309
                ActiveMainform1.RecentlyUsedSymbol.Txt = "A"
                ActiveMainform1.RecentlyUsedSymbol.tiptxt = 0.2
            Case 310
                ActiveMainform1.RecentlyUsedSymbol.Txt = "A"
                ActiveMainform1.RecentlyUsedSymbol.tiptxt = 0.2

            Case 302
                ActiveMainform1.RecentlyUsedSymbol.Txt = "100"
                ActiveMainform1.RecentlyUsedSymbol.tiptxt = 0.2
            Case 301
                ActiveMainform1.RecentlyUsedSymbol.Txt = "A"
                ActiveMainform1.RecentlyUsedSymbol.tiptxt = 0.2
            Case 303
                ActiveMainform1.RecentlyUsedSymbol.Txt = "A"
                ActiveMainform1.RecentlyUsedSymbol.tiptxt = 0.2
            Case 319
                ActiveMainform1.RecentlyUsedSymbol.Txt = "A"
                ActiveMainform1.RecentlyUsedSymbol.tiptxt = 0.2


            ' Unlisted indexes keep whatever Txt the previous symbol left; only tiptxt is reset.
            Case Else
                ActiveMainform1.RecentlyUsedSymbol.tiptxt = 0.2
        End Select
        ActiveMainform1.RecentlyUsedSymbol.sablonIcerigi = 0
        ActiveMainform1.RecentlyUsedSymbol.sablonIndex = 0
        ActiveDoc1.dr(EnhSablon.qA1)


    End Sub
    ''' <summary>
    ''' Event handler that passes any document action on to dr with qa; sender and arguments are not
    ''' used.
    ''' </summary>
    Private Sub OnDocumentAction(sender As Object, e As EventArgs)
        ActiveDoc1.dr(EnhSablon.qa)
    End Sub
    Public Sub Tipprojesecimi()
        'Regene etmeden önce
        If ActiveDoc1.Dw().DX().DY() Is Nothing Then
            ' With no value, the header click handler runs instead, and none of the combos below
            ' are touched.
            baslik_tikla()
            Exit Sub
        Else
            If ActiveDoc1.Dw().DX().DY = Nothing Then ActiveDoc1.Dw().DX().DY = EnhSablon.Pk
        End If
        ' The first element returned by bT for the separator becomes an Integer, and that number
        ' plus the separator is the key matched against each template entry.
        Dim currenttip As Integer = ActiveDoc1.Dw().DX().DY().bT(EnhSablon.sJ())(0)
        ToolStripComboSablon.Items.Clear()
        Drafting.ProfileDrawer.ApplyCommand(ToolStripComboTipProje.Text, ToolStripComboSablon)
        ' Only the first matching entry sets kk, and only while lH is positive; with no match, kk
        ' keeps its earlier value.
        For Each it As String In ToolStripComboSablon.Items
            ' Matches only where the number is not preceded by a digit, so 4 followed by the
            ' separator does not match 14 followed by the separator.
            If TipEslesir(it, currenttip & EnhSablon.sJ()) AndAlso ActiveMainform1.xproje.ayarlar.lH > 0 Then
                ActiveDoc1.kk = ActiveMainform1.xproje.ayarlar.Fy(it)
                Exit For
            End If
        Next
        If ActiveDoc1.Dw().DX().DY() = EnhSablon.dK Then ActiveDoc1.Dw().DX().DY()

        ' Val reads only the leading number, so a value such as 14A gives 14 and the key becomes
        ' 14 plus the separator; a value with no leading number gives 0.
        Dim dbh As Integer = Val(ActiveDoc1.Dw().DX().DY)
        ' The first entry matching the key becomes the selection; with no match, the combo keeps
        ' its previous selection.
        If ToolStripComboSablon.Items.Count > 0 Then
            If _currentIndex < ToolStripComboSablon.Items.Count Then
                For i = 0 To ToolStripComboSablon.Items.Count - 1
                    If TipEslesir(ToolStripComboSablon.Items(i), CStr(dbh) & EnhSablon.sJ()) Then
                        ToolStripComboSablon.SelectedIndex = i
                        Exit For
                    End If
                Next
            Else
                For i = 0 To ToolStripComboSablon.Items.Count - 1
                    If TipEslesir(ToolStripComboSablon.Items(i), CStr(dbh) & EnhSablon.sJ()) Then
                        ToolStripComboSablon.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If

        End If
            ToolStripComboSablon.Enabled = True
            GetDirectFetchButton().Enabled = True
            GetToolStripSil().Enabled = True
            GetToolStripGotur().Enabled = True
            GetToolStripExport().Enabled = True
            ToolStripDirekBoy.Enabled = True
            ToolStripDirekBoy.Items.Clear()
        ' The length list is rebuilt on each call from Liste, using the position just after
        ' _currentIndex.
        Dim sonindex As Integer = _currentIndex + 1
        Dim ımlst As List(Of String) = ActiveMainform1.RecentlyUsedSymbol.SymbolStrLIst.Liste(direktasimatip.BoyListesi, False, sonindex, TraversTertipTip.Olculistesi)
        For i = 0 To ımlst.Count - 1
            ToolStripDirekBoy.Items.Add(ımlst(i))
        Next
        ' Setting Text to 12 selects an item only if one reads exactly 12; otherwise SelectedIndex
        ' stays -1, and the next check falls back to the first item containing qB1.
        If ToolStripDirekBoy.SelectedIndex = -1 Then
            ToolStripDirekBoy.Text = 12
        End If
        If ToolStripDirekBoy.SelectedIndex = -1 Then
            For Each strvalue As String In ToolStripDirekBoy.Items
                If strvalue.Contains(EnhSablon.qB1) Then
                    ToolStripDirekBoy.Text = strvalue
                    Exit For
                End If
            Next
        End If
        TipProjeRegen()
    End Sub
    ''' <summary>
    ''' With no Dw, dr is called with qb and nothing else runs; otherwise CiftGozleme runs first,
    ''' then dz(False), EI and dJ in that order.
    ''' </summary>
    Public Sub TipProjeRegen()
        If ActiveDoc1.Dw() Is Nothing Then
            ActiveDoc1.dr(EnhSablon.qb)
            Exit Sub
        Else
            If ActiveDoc1.Dw() IsNot Nothing Then
                ActiveDoc1.Dw().CiftGozleme()
            End If

        End If
        ActiveDoc1.dz(False)
        ActiveDoc1.EI()
        ActiveDoc1.dJ()

    End Sub

    ''' <summary>
    ''' Uses ordinal search, so Option Compare Text does not make it case-insensitive. Each
    ''' occurrence is tried in turn: key 4- in A14-B4- is rejected at position 2, where the digit 1
    ''' comes before it, and accepted at position 5, where B comes before it.
    ''' </summary>
    Private Shared Function TipEslesir(it As String, anahtar As String) As Boolean
        Dim p As Integer = it.IndexOf(anahtar, StringComparison.Ordinal)
        While p >= 0
            If p = 0 OrElse Not Char.IsDigit(it(p - 1)) Then Return True
            p = it.IndexOf(anahtar, p + 1, StringComparison.Ordinal)
        End While
        Return False
    End Function

End Class


End Namespace
