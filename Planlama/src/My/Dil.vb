Namespace My.Resources

    ' Placeholder holder: the text behind these names is not in the repository. Each name
    ' returns its own name as a key (the hidden-string placeholder rule).
    Friend Module Dil
        Friend Const MsgDirekSayisi As String = "MsgDirekSayisi"
        Friend Const IpLcRepresenterDm As String = "IpLcRepresenterDm"
        Friend Const KpRepresenterDm As String = "KpRepresenterDm"
        Friend Const AgacDm As String = "AgacDm"
        Friend Const BetonDm As String = "BetonDm"
        Friend Const CelikDm As String = "CelikDm"
        Friend Const KompozitDm As String = "KompozitDm"
        Friend Const ConstDelimiter As String = "ConstDelimiter"
        Friend Const Bos As String = ""
        Friend Const CelikKafesDm As String = "CelikKafesDm"
        Friend Const IzolSysTipiDelimiter As String = "IzolSysTipiDelimiter"
        Friend Const MrtDm As String = "MrtDm"
        Friend Const BetonKoseDm As String = "BetonKoseDm"
        Friend Const AgacKoseDm As String = "AgacKoseDm"
        Friend Const BetonHatDm As String = "BetonHatDm"
        Friend Const AgacHatDm As String = "AgacHatDm"
        Friend Const ProjedeEksikSembol As String = "ProjedeEksikSembol"
        Friend Const ProjeAttribute As String = "ProjeAttribute"
    End Module
End Namespace
