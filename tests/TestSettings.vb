' The tests share Class1's document and main-window holders, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Kultur
    ''' <summary>Runs is1 under the culture named ad (the program runs under tr-TR, see start.sh).</summary>
    Friend Sub KulturIle(ad As String, is1 As Action)
        Dim eski = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(ad)
        Try
            is1()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = eski
        End Try
    End Sub
End Module
