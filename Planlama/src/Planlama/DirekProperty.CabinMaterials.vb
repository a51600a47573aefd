' On form load, makes sure a unit price book is selected and puts the grid and the combo boxes
' back to their first entries. KabinMalzemeEkle rebuilds the cabin material rows in
' TraversListView from a text file. It first removes earlier cabin rows, then reads the folder
' path saved by GetSetting. It picks the file matching the cabin number and LengthCombo, maps each
' row's code to a display name, and adds the row or merges its quantity into an identical one.
Imports System.IO
Imports ObjLib
Imports Localization

Namespace Planlama
Partial Public Class DirekProperty
    Inherits Form

    Private Sub ResetDefaults(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The book is loaded only when none is selected yet, so a book chosen earlier stays in
        ' place on later loads.
        If classplanlama.SecilenBirimFiyatKitabi Is Nothing Then
            ' Reading the prices comes before the assignment, so the book is filled before it
            ' becomes the selection.
            classplanlama.bf_tedas_2021.ReadBirimFiyat()
            classplanlama.SecilenBirimFiyatKitabi = classplanlama.bf_tedas_2021
        End If
        GrideisleReset()
        ' Setting index 0 needs each of these combos to hold at least one item.
        MaterialCategoryCombo.SelectedIndex = 0
        ComboMalzAdet.SelectedIndex = 0
        ComboMalzTesisDurumu.SelectedIndex = 0
    End Sub
    Public Sub KabinMalzemeEkle()
        Dim kabinNo As Integer = 0
        ' kabinNo stays 0 unless the type text has the cabin tag. Otherwise it takes the text
        ' before the first hyphen, which must be numeric, so "3-..." gives 3.
        If DirekKindCombo.Text.Contains(UiStrings.KabinFileTag()) Then kabinNo = DirekKindCombo.Text.Split("-")(0)
        Dim removeItems As New List(Of ListViewItem) 'kabine ait eklemeleri siliyoruz önce
        ' Matches are collected first and removed in a second loop, because removing items while
        ' enumerating the same collection would break the For Each.
        For Each item As ListViewItem In TraversListView.Items
            If Strings.Left(item.Text, 4) = UiStrings.KabinItemPrefixShort() Then removeItems.Add(item)
        Next
        For Each item As ListViewItem In removeItems
            TraversListView.Items.Remove(item)
        Next
        removeItems = Nothing

        ' GetSetting returns DefaultText when the key was never saved.
        Dim folder As String = GetSetting(UiStrings.RegistryAppName(), UiStrings.RegistrySection(), UiStrings.KabinFolderKey(), UiStrings.DefaultText())
        ' The old cabin rows are already gone here, so a missing folder leaves the list with no
        ' cabin rows at all.
        If Not Directory.Exists(folder) Then
            MsgBox(UiStrings.KabinFolderMissingMessage())
            Return
        End If
        Dim files As String() = Directory.GetFiles(folder)
        For i As Integer = 0 To files.Length - 1
            Dim filePath As String = files(i)
            If filePath.Contains(UiStrings.KabinFileTag()) Then
                Dim fileName As String = Path.GetFileNameWithoutExtension(filePath)
                ' Both tests must hold: the number before the name's first hyphen must equal
                ' kabinNo, and the whole name must equal LengthCombo's text. For example, "3-x"
                ' needs kabinNo 3 and LengthCombo "3-x".
                If CDbl(fileName.Split("-")(0)) = kabinNo AndAlso fileName = LengthCombo.Text Then
                    ' The path is rebuilt from the combo text rather than taken from filePath, so
                    ' the matched file must carry KabinFileExtension.
                    Dim rows As List(Of String()) = ReadTextRows(folder & UiStrings.PathSeparator() & LengthCombo.Text & UiStrings.KabinFileExtension())
                    For r As Integer = 0 To rows.Count - 1
                        Dim code As String = rows(r)(0)
                        ' Quantity comes from the eighth column, so each row needs at least eight
                        ' fields, and that field must convert to Integer.
                        Dim quantity As Integer = rows(r)(7)
                        Dim secondColumn As String = UiStrings.DefaultText()
                        Dim newItem As New ListViewItem
                        ' The cabin number is the fallback name when the code prefix matches no
                        ' case below.
                        Dim itemName As String = CStr(kabinNo)
                        Dim total As Double
                        Dim existing As ListViewItem
                        Dim codePrefix As String = code.Split("-")(0)
                        ' The part of the code before its first hyphen picks the display name, and
                        ' some groups of three codes share one name.
                        Select Case codePrefix
                            Case UiStrings.KabinCode01()
                                itemName = UiStrings.KabinName01()
                            Case UiStrings.KabinCode02()
                                itemName = UiStrings.KabinName02()
                            Case UiStrings.KabinCode03()
                                itemName = UiStrings.KabinName03()
                            Case UiStrings.KabinCode04()
                                itemName = UiStrings.KabinName04()
                            Case UiStrings.KabinCode05()
                                itemName = UiStrings.KabinName05()
                            Case UiStrings.KabinCode06()
                                itemName = UiStrings.KabinName06()
                            Case UiStrings.KabinCode07()
                                itemName = UiStrings.KabinName07()
                            Case UiStrings.KabinCode08()
                                itemName = UiStrings.KabinName08()
                            Case UiStrings.KabinCode09()
                                itemName = UiStrings.KabinName09()
                            Case UiStrings.KabinCode10()
                                itemName = UiStrings.KabinName10()
                            Case UiStrings.KabinCode11()
                                itemName = UiStrings.KabinName11()
                            Case UiStrings.KabinCode12()
                                itemName = UiStrings.KabinName12()
                            Case UiStrings.KabinCode13()
                                itemName = UiStrings.KabinName13()
                            Case UiStrings.KabinCode14()
                                itemName = UiStrings.KabinName14()
                            Case UiStrings.KabinCode15()
                                itemName = UiStrings.KabinName15()
                            Case UiStrings.KabinCode16(), UiStrings.KabinCode17(), UiStrings.KabinCode18()
                                itemName = UiStrings.KabinName16()
                            Case UiStrings.KabinCode19(), UiStrings.KabinCode20(), UiStrings.KabinCode21()
                                itemName = UiStrings.KabinName17()
                            Case UiStrings.KabinCode22(), UiStrings.KabinCode23(), UiStrings.KabinCode24()
                                itemName = UiStrings.KabinName18()
                            Case UiStrings.KabinCode25(), UiStrings.KabinCode26(), UiStrings.KabinCode27()
                                itemName = UiStrings.KabinName19()
                            Case UiStrings.KabinCode28()
                                itemName = UiStrings.KabinName20()
                            Case UiStrings.KabinCode29()
                                itemName = UiStrings.KabinName21()
                            Case UiStrings.KabinCode30()
                                itemName = UiStrings.KabinName22()
                            Case UiStrings.KabinCode31()
                                itemName = UiStrings.KabinName23()
                            Case UiStrings.KabinCode32()
                                itemName = UiStrings.KabinName24()
                            Case UiStrings.KabinCode33()
                                itemName = UiStrings.KabinName25()
                        End Select
                        newItem.Text = UiStrings.KabinItemPrefix() & itemName
                        newItem.SubItems.Add(code)
                        newItem.SubItems.Add(secondColumn)
                        newItem.SubItems.Add(quantity)
                        ' The fifth column stores the facility combo's selected index, not its
                        ' text.
                        newItem.SubItems.Add(FacilityCombo.SelectedIndex)
                        total = quantity
                        existing = Nothing
                        For Each other As ListViewItem In TraversListView.Items
                            ' A row counts as the same when its text, code and second column all
                            ' match. Only the first match is updated: an existing 2 plus 3 from
                            ' the file becomes 5, and newItem is dropped.
                            If other.Text = newItem.Text And other.SubItems(1).Text = newItem.SubItems(1).Text And other.SubItems(2).Text = newItem.SubItems(2).Text Then
                                total += other.SubItems(3).Text
                                other.SubItems(3).Text = total
                                existing = other
                                Exit For
                            End If
                        Next
                        If existing Is Nothing Then
                            TraversListView.Items.Add(newItem)
                        End If

                    Next

                    ' Only the first matching file is used, and any later files are not looked at.
                    Return
                End If
            End If
        Next

    End Sub

End Class
End Namespace
