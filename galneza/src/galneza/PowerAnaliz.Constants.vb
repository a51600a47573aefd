' Placeholder constants: a key or text whose value is not in the repository holds its own name; a value that the
' name spells or the use fixes is noted beside it.
Namespace galneza
Partial Public Class PowerAnaliz
    Private Const msg_bus5000 As String = "msg_bus5000"
    Private Const msg_no_slack As String = "msg_no_slack"

    ' The xData keys that bus and branch elements keep their load-flow values under.
    Private NotInheritable Class Bus
        Public NotInheritable Class Prp
            Public Const no As String = "no"
            Public Const Name As String = "Name"
            Public Const BusType As String = "BusType"
            Public Const FinalV As String = "FinalV"
            Public Const FinalAngle As String = "FinalAngle"
            Public Const MaxVar As String = "MaxVar"
            Public Const MinVar As String = "MinVar"
            Public Const ShG As String = "ShG"
            Public Const ShB As String = "ShB"
        End Class
    End Class

    Private NotInheritable Class Branch
        Public NotInheritable Class Prp
            Public Const bus1 As String = "bus1"
            Public Const bus2 As String = "bus2"
            Public Const Status As String = "Status"
            Public Const R As String = "R"
            Public Const X As String = "X"
            Public Const B As String = "B"
            Public Const Ratio As String = "Ratio"
        End Class
    End Class
End Class
End Namespace
