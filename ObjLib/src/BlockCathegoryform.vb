' Lets the user add and delete entries in the shared BlockCathegories collection. Every change
' rebuilds ListBox1 from that collection, placing a fixed blkonbir row first, and relabels the
' controls through GetStr.
Imports System.Windows.Forms

Public Class BlockCathegoryform
    ' Text constants whose value is not in the repository hold their own name.
    Private Const blkonbir As String = "blkonbir"
    Private Const blkekle As String = "blkekle"
    Private Const blkSil As String = "blkSil"
    Private Const blkyenicategory As String = "blkyenicategory"
    Private Const blkCathegoryelle As String = "blkCathegoryelle"

    Private Sub ButtonAdd_Click(sender As Object, e As EventArgs) Handles ButtonAdd.Click
        If TextBox1.Text <> "" Then
            If Not BlockCathegories.Contains(TextBox1.Text) Then
                ' The text is both the item and its key, so the Contains check above keeps
                ' duplicate entries out.
                BlockCathegories.Add(TextBox1.Text, TextBox1.Text)
                CategorycomboboxGuncelle()
                TextBox1.Text = ""

            End If

        End If

    End Sub

    Sub CategorycomboboxGuncelle()

        ListBox1.Items.Clear()
        ' This fixed row sits at index 0 and is not in BlockCathegories.
        ListBox1.Items.Add(blkonbir)

        For Each sub_str As String In BlockCathegories
            ListBox1.Items.Add(sub_str)
        Next


        ' Captions are set again on every rebuild, not only on Load.
        ButtonOK.Text = GetStr("ButtonOK")
        ButtonAdd.Text = GetStr(blkekle)
        ButtonDelete.Text = GetStr(blkSil)
        LabelNewCathegory.Text = GetStr(blkyenicategory)
        Text = GetStr(blkCathegoryelle)

    End Sub

    Private Sub BlockCathegoryform_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        CategorycomboboxGuncelle()

    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click

        Me.Close()

    End Sub

    Private Sub ButtonDelete_Click(sender As Object, e As EventArgs) Handles ButtonDelete.Click

        ' A value of 1 or more skips the fixed row at index 0 and the -1 that means nothing is
        ' selected.
        If ListBox1.SelectedIndex >= 1 Then
            Dim str As String = ListBox1.SelectedItem
            BlockCathegories.Remove(str)
            CategorycomboboxGuncelle()

        End If

    End Sub

End Class
