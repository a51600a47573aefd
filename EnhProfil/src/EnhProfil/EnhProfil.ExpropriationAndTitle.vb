Option Compare Text

Imports ObjLib

Namespace EnhProfil
Partial Public Class EnhProfil

    ''' <summary>
    ''' Side of the square expropriated for a pole's foundation, in metres. The row is the pole
    ''' height minus 10 (10 m to 20 m), the column the enhZeminTip value of the soil (enhNormal,
    ''' enhAgir, enhYumusak). Each value is the plan side of the foundation that the type
    ''' project's foundation tables give for that height and soil: for a suspension pole the
    ''' widest of its rows (its foundation also depends on the wind span), on soft soil the wider
    ''' lower step. Heights between two table heights take the taller one.
    ''' </summary>
    Public Shared istimlakdata_tasiyici(,) As Double = {{0.9, 0.9, 2}, {1, 1.1, 2}, {1, 1.1, 2}, {1.3, 1.2, 2}, {1.3, 1.2, 2}, {1.3, 1.3, 2},
        {1.3, 1.3, 2}, {1.5, 1.4, 2}, {1.5, 1.4, 2}, {1.6, 1.5, 2}, {1.6, 1.5, 2}}
    Public Shared istimlakdata_durdurucu(,) As Double = {{1.1, 1, 2}, {1.2, 1.1, 2}, {1.2, 1.1, 2}, {1.3, 1.2, 2}, {1.3, 1.2, 2}, {1.4, 1.3, 2.1},
        {1.4, 1.3, 2.1}, {1.5, 1.4, 2.2}, {1.5, 1.4, 2.2}, {1.6, 1.5, 2.3}, {1.6, 1.5, 2.3}}
    Public Shared istimlakdata_nihayet(,) As Double = {{1.2, 1.2, 2}, {1.4, 1.3, 2.1}, {1.4, 1.3, 2.1}, {1.5, 1.5, 2.1}, {1.5, 1.5, 2.1}, {1.6, 1.6, 2.4},
        {1.6, 1.6, 2.4}, {1.8, 1.7, 2.5}, {1.8, 1.7, 2.5}, {1.8, 1.8, 2.6}, {1.8, 1.8, 2.6}}
    Public Shared istimlakdata_zaviye(,) As Double = {{1.5, 1.4, 2.2}, {1.6, 1.6, 2.4}, {1.6, 1.6, 2.4}, {1.8, 1.7, 2.6}, {1.8, 1.7, 2.6}, {2, 1.9, 2.7},
        {2, 1.9, 2.7}, {2, 2, 2.9}, {2, 2, 2.9}, {2, 2.1, 3}, {2, 2.1, 3}}

    ''' <summary>
    ''' The title step every profile command needs: while the profile holds no project info the
    ''' title dialog is shown, and once the info is there the commands are switched on. Without a
    ''' profile nothing happens.
    ''' </summary>
    Public Shared Sub baslik_tikla()
        If AppSession.ActiveDoc1.Dr Is Nothing Then Exit Sub
        If AppSession.ActiveDoc1.Dr.DS Is Nothing Then
            Dim form As New BaslikForm
            form.ShowDialog()
        End If
        If AppSession.ActiveDoc1.Dr.DS IsNot Nothing Then Komutlariaktiveet()
    End Sub

End Class
End Namespace
