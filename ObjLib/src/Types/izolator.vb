''' <summary>
''' Insulator kinds as the text stored in a pole's insulator fields; the values are not in the
''' repository, so each holds its own name.
''' </summary>
Public Class izolator
    Public Const RailPinTek As String = "RailPinTek"
    Public Const RailPinCiftli As String = "RailPinCiftli"
    Public Const PostaPiramit As String = "PostaPiramit"
    Public Const PostaPiramitTek As String = "PostaPiramitTek"
    Public Const PostaPiramitCiftli As String = "PostaPiramitCiftli"
    Public Const PostaPiramitUclu As String = "PostaPiramitUclu"
    Public Const Pullu As String = "Pullu"
    Public Const Asagiyonlu As String = "Asagiyonlu"
    Public Const Kuluncka As String = "Kuluncka"
    Public Const DusekYer As String = "DusekYer"
    Public Const RailPinTekli As String = "RailPinTekli"
End Class
