' Stand-in for the outside map services that the web map (TalnoDex.setcadmapclass) calls: it answers on
' this machine, from the request and from the small elevation grid beside it. Nothing here is the services'
' own code.
Imports System.Threading

Namespace MapServer

    ''' <summary>
    ''' Runs the stand-in server until the process is stopped: MapServer.exe [port] [grid file].
    ''' </summary>
    Public Module Program

        Public Sub Main(ByVal args As String())
            Dim port As Integer = If(args.Length > 0, CInt(args(0)), HaritaSunucusu.VarsayilanPort)
            Dim izgara As String = If(args.Length > 1, args(1), HaritaSunucusu.VarsayilanIzgara)
            Dim sunucu As New HaritaSunucusu(port, izgara)
            sunucu.Baslat()
            Console.WriteLine("MapServer: http://127.0.0.1:" & port & "/")
            Thread.Sleep(Timeout.Infinite)
        End Sub

    End Module

End Namespace
